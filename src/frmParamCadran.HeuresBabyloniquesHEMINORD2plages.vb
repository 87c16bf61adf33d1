Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single-range north-west dial. For each hour 0–24 it sweeps solar declination and keeps the
    ''' first and last on-face shadow points as the ends of the hour line.
    ''' </summary>
    Private Sub HeuresbabyloniquesHEMINORDOUEST()

        Dim COSHAauLEVER As Double
        Dim COSHAauCOUCHER As Double
        Dim DecliRad As Double = RécupLat
        Dim TanDec As Double = Math.Tan(DecliRad)

        Dim DecSOL As Double = -Epsilon * JP_GR

        Origine = 180 * JP_DDR
        ' ReDim without Preserve clears earlier results. Rows 0–24 hold one hour each: slot 0 has
        ' the start plus the label midpoint, and slot 1 has the end.
        ReDim HBabylo(25, 2)

        For IndexHeure As Integer = 0 To 24

            Dim FlagCadransVides = False

            For IndexDéclinaison As Integer = 0 To 188

                ' The sweep takes 189 quarter-degree steps starting at DecSOL. Index 188, which is
                ' 47° above the start, is overwritten with the positive bound, so the sweep always
                ' ends exactly on it whatever the span.
                Dim DeclinaisonSOLrad As Double = DecSOL + (IndexDéclinaison * 0.25 * JP_DDR)
                If IndexDéclinaison = 188 Then DeclinaisonSOLrad = Epsilon * JP_GR
                CosAnho = TanDec * Math.Tan(DeclinaisonSOLrad)

                ' Math.Acos gives 0–180°, or NaN when CosAnho is outside −1..1. A NaN angle fails
                ' every comparison below, so that declination step records nothing.
                COSHAauLEVER = Math.Acos(CosAnho) * JP_RDD
                COSHAauCOUCHER = 360 - (Math.Acos(CosAnho) * JP_RDD)

                Dim IntervalleHeures As Double = 15
                Dim NbrHeures As Integer = CInt(Fix((LGmaxRad - LGminRad) * JP_RDD / IntervalleHeures))
                ' Babylonian hours advance 15° of hour angle from the sunrise angle. For example,
                ' a sunrise angle of 110° gives 155° for IndexHeure 3. Angles past 360° are not
                ' wrapped.
                Dim AHaPrendre As Double = (COSHAauLEVER * JP_DDR) + (IntervalleHeures * IndexHeure * JP_DDR)

                CotAnHo = 1 / Math.Tan(AHaPrendre)
                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
                Atab = Math.Atan(TanAtab)

                ' At exactly 180° the cotangent is huge and Atab collapses to about zero, so its
                ' sign cannot pick a quadrant. The 0.0003 rad nudge makes it positive. Only exact
                ' equality with Math.PI reaches this.
                If AHaPrendre = Math.PI Then
                    Atab = Atab + 0.0003
                    Origine = Math.PI
                End If

                ' Math.Atan only gives −90°..90°. Origine adds the half or full turn that puts the
                ' bearing in the right quadrant, depending on whether the hour angle is before or
                ' after 180°.
                If AHaPrendre < Math.PI And Atab < 0 Then Origine = 180 * JP_DDR
                If AHaPrendre > Math.PI And Atab < 0 Then Origine = 360 * JP_DDR
                If Atab >= 0 Then Origine = 180 * JP_DDR

                ' Gisement is the drawing bearing, measured from the y axis towards x (x = R·sin,
                ' y = R·cos). It must be taken before Atab is refolded below, because the refolded
                ' Atab only feeds the style geometry.
                Gisement = Origine + Atab

                If Atab > 0 Then Atab = -(180 * JP_DDR - Atab)
                If AHaPrendre <= Math.PI And Atab < 0 Then Atab = Atab + 180 * JP_DDR
                If AHaPrendre = Math.PI Then Atab = Atab + (180 * JP_DDR)
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))

                ' x9 and y8 split the Sst offset into parts along and across the direction Atab,
                ' and x10 combines the across part with Sd. For example, Sst = 2 and x8 = 30° give
                ' y8 = 1 and x9 ≈ 1.732; with Sd = 3, x10 = √10 ≈ 3.162.
                Dim x8 As Double = AtSst - Atab
                Dim y8 As Double = Sst * Math.Sin(x8)
                Dim x9 As Double = Sst * Math.Cos(x8)
                Dim x10 As Double = Math.Sqrt(Math.Abs(y8) ^ 2 + Sd ^ 2)
                Dim Az As Double = Math.Abs(Math.Atan(x10 / x9))
                ' Az from Math.Atan lies in 0–90°. When the hour line bearing is 90° or more from
                ' the style position, the supplement is used instead.
                If Math.Abs((RécupPosStyle * JP_DDR) - Gisement) >= (90 * JP_DDR) Then Az = (180 * JP_DDR) - Az
                Dim Atst As Double = Az - DeclinaisonSOLrad
                ' This is the distance from the origin along the hour line to the shadow point for
                ' this declination. For example, x10 = 3.162 and Atst = 20° (tan ≈ 0.364) with x9
                ' = 1.732 give about 2.88.
                Dim Rdecr = (x10 * Math.Tan(Atst)) + x9
                Dim OmbreProjY As Double = Rdecr * Math.Cos(Gisement)

                If FlagCadransVides = False Then
                    ' The first point of the sweep whose shadow y is not above ySd (with 1e-6
                    ' slack for rounding) becomes the start of the line. The checks below run in
                    ' the same iteration and can cancel it, leaving the flag False so the next
                    ' declination step tries again.
                    If OmbreProjY < ySd + 0.000001 Then
                        HBabylo(IndexHeure, 0).NH = IndexHeure
                        HBabylo(IndexHeure, 0).x1 = Rdecr * Math.Sin(Gisement)
                        HBabylo(IndexHeure, 0).y1 = Rdecr * Math.Cos(Gisement)
                        FlagCadransVides = True
                    End If
                    ' The start is discarded when the hour angle lies outside LGminRad..LGmaxRad,
                    ' when Rdecr is negative or beyond LimRDec, or when Rdecr + x9 is negative.
                    If AHaPrendre < LGminRad Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If

                    If AHaPrendre > LGmaxRad Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If

                    If Rdecr < 0 Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If
                    If Rdecr > LimRDec Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If

                    If Rdecr + x9 < 0 Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If

                End If

                If FlagCadransVides = True Then

                    ' The sweep stops once the shadow runs past LimRDec, so the end is the last
                    ' point inside the limit. Exit For leaves only the declination loop, and the
                    ' next hour starts with a fresh flag.
                    If Rdecr > LimRDec Then Exit For
                    ' Each later on-face point overwrites the end, so slot 1 holds the last one.
                    ' The label midpoint Nx, Ny in slot 0 is recomputed with it each time.
                    If OmbreProjY < ySd + 0.000001 Then
                        HBabylo(IndexHeure, 1).NH = IndexHeure
                        HBabylo(IndexHeure, 1).x2 = Rdecr * Math.Sin(Gisement)
                        HBabylo(IndexHeure, 1).y2 = Rdecr * Math.Cos(Gisement)
                        HBabylo(IndexHeure, 0).Nx = HBabylo(IndexHeure, 0).x1 + ((HBabylo(IndexHeure, 1).x2 - HBabylo(IndexHeure, 0).x1) / 2)
                        HBabylo(IndexHeure, 0).Ny = HBabylo(IndexHeure, 0).y1 + ((HBabylo(IndexHeure, 1).y2 - HBabylo(IndexHeure, 0).y1) / 2)
                    End If
                    ' With DecliRad under about 4.85e-6 rad, or negative, only the hour number of
                    ' row 0 is cleared in both slots. Its coordinates stay.
                    If DecliRad < 4.84813681109535E-06 Then
                        HBabylo(0, 0).NH = Nothing
                        HBabylo(0, 1).NH = Nothing
                    End If

                End If

            Next
        Next


        For IndexHeu As Integer = 0 To 24


            ' A line whose start equals its end has no length and is cleared. This covers a single
            ' captured point and a row never set, where both ends are zero. The test uses exact
            ' Double equality.
            If HBabylo(IndexHeu, 0).x1 = HBabylo(IndexHeu, 1).x2 And HBabylo(IndexHeu, 0).y1 = HBabylo(IndexHeu, 1).y2 Then
                HBabylo(IndexHeu, 0).NH = Nothing
                HBabylo(IndexHeu, 0).x1 = 0
                HBabylo(IndexHeu, 0).y1 = 0
                HBabylo(IndexHeu, 1).NH = Nothing
                HBabylo(IndexHeu, 1).x2 = 0
                HBabylo(IndexHeu, 1).y2 = 0
            End If
        Next

        ' TrimBABYLONIQUES runs only when FlagCalculTableOk is set.
        If FlagCalculTableOk Then TrimBABYLONIQUES()
    End Sub
    ''' <summary>
    ''' Two-range north-east dial. Hour angles outside both ranges, or in the gap between them,
    ''' discard the start point.
    ''' </summary>
    Private Sub HeuresBabyloniquesHEMINORDEST2plages()


        Dim COSHAauLEVER As Double
        Dim COSHAauCOUCHER As Double
        Dim DecliRad As Double = RécupLat
        Dim TanDec As Double = Math.Tan(DecliRad)

        Dim DecSOL As Double = -Epsilon * JP_GR

        Origine = 0 * JP_DDR

        Dim DeclinaisonSOLrad As Double
        Dim Atst As Double
        Dim OmbreProjY As Double

        Dim IntervalleHeures As Double = 15

        ' Range bounds move to the next quarter degree strictly above the entered value, then
        ' convert to radians. For example, 37.3 splits into 30 + 7.3, Int(7.3 * 4) = 29, and (29 +
        ' 1) * 0.25 = 7.5, which gives 37.5°. A value already on a quarter, such as 37.25, also
        ' becomes 37.5°.
        Dim Heure1erepdeb As Double = (((Int((Plage1PremHeure - (Int(Plage1PremHeure / 15) * 15)) * 4) + 1) * 0.25) + (Int(Plage1PremHeure / 15) * 15)) * JP_DDR
        Dim Heure1erepfin As Double = (((Int((Plage1DerHeure - (Int(Plage1DerHeure / 15) * 15)) * 4) + 1) * 0.25) + (Int(Plage1DerHeure / 15) * 15)) * JP_DDR
        Dim Heure2eplgdeb As Double = (((Int((Plage2PremHeure - (Int(Plage2PremHeure / 15) * 15)) * 4) + 1) * 0.25) + (Int(Plage2PremHeure / 15) * 15)) * JP_DDR
        Dim Heure2eplgfin As Double = (((Int((Plage2DerHeure - (Int(Plage2DerHeure / 15) * 15)) * 4) + 1) * 0.25) + (Int(Plage2DerHeure / 15) * 15)) * JP_DDR


        ReDim HBabylo(25, 2)

        Dim AHaPrendre As Double
        Dim Rdecr As Double


        Dim FlagCadransVides As Boolean

        For IndexHeure As Integer = 0 To 24
            FlagCadransVides = False

            For IndexDéclinaison As Integer = 0 To 188

                DeclinaisonSOLrad = DecSOL + (IndexDéclinaison * 0.25 * JP_DDR)
                If IndexDéclinaison = 188 Then DeclinaisonSOLrad = Epsilon * JP_GR
                CosAnho = TanDec * Math.Tan(DeclinaisonSOLrad)

                COSHAauLEVER = Math.Acos(CosAnho) * JP_RDD
                COSHAauCOUCHER = 360 - (Math.Acos(CosAnho) * JP_RDD)


                AHaPrendre = (COSHAauLEVER * JP_DDR) + (IntervalleHeures * IndexHeure * JP_DDR)

                CotAnHo = 1 / Math.Tan(AHaPrendre)
                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
                Atab = Math.Atan(TanAtab)

                If Atab >= 0 Then Origine = 0
                If Atab < 0 Then Origine = 180 * JP_DDR
                If AHaPrendre > Math.PI And Atab > 0 Then Origine = 180 * JP_DDR

                If AHaPrendre > Math.PI And Atab < 0 Then Origine = 360 * JP_DDR

                Gisement = Origine + Atab

                If AHaPrendre < Math.PI And Atab < 0 Then Atab = Atab + (180 * JP_DDR)
                If AHaPrendre > Math.PI And Atab > 0 Then Atab = Atab + (180 * JP_DDR)
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))

                Dim x8 As Double = AtSst - Atab
                Dim y8 As Double = Sst * Math.Sin(x8)
                Dim x9 As Double = Sst * Math.Cos(x8)
                Dim x10 As Double = Math.Sqrt(Math.Abs(y8) ^ 2 + Sd ^ 2)

                Dim Az As Double = Math.Abs(Math.Atan(x10 / x9))
                ' A raw difference of 270° or more is under 90° the other way round the circle, so
                ' Az is not flipped then.
                If Math.Abs(Gisement - (RécupPosStyle * JP_DDR)) < 270 * JP_DDR Then
                    If Math.Abs((RécupPosStyle * JP_DDR) - Gisement) >= (90 * JP_DDR) Then Az = (180 * JP_DDR) - Az
                End If

                Atst = Az - DeclinaisonSOLrad
                Rdecr = (x10 * Math.Tan(Atst)) + x9
                OmbreProjY = Rdecr * Math.Cos(Gisement)

                If FlagCadransVides = False Then
                    If OmbreProjY < ySd + 0.000001 Then

                        HBabylo(IndexHeure, 0).NH = IndexHeure
                        HBabylo(IndexHeure, 0).x1 = Rdecr * Math.Sin(Gisement)
                        HBabylo(IndexHeure, 0).y1 = Rdecr * Math.Cos(Gisement)
                        FlagCadransVides = True

                    End If
                    If AHaPrendre < Heure1erepdeb Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If

                    ' The gap test assumes range 1 ends before range 2 starts. If Heure1erepfin is
                    ' not below Heure2eplgdeb, no angle satisfies it and nothing between the
                    ' ranges is dropped.
                    If AHaPrendre > Heure1erepfin And AHaPrendre < Heure2eplgdeb Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If

                    If AHaPrendre > Heure2eplgfin Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If


                    If Rdecr > LimRDec Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If

                    If Rdecr + x9 < 0 Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If
                End If

                If FlagCadransVides = True Then

                    If Rdecr > LimRDec Then Exit For
                    ' In this variant a negative distance ends the sweep for the hour rather than
                    ' discarding the start.
                    If Rdecr < 0 Then Exit For

                    If OmbreProjY < ySd + 0.000001 Then
                        HBabylo(IndexHeure, 1).NH = IndexHeure
                        HBabylo(IndexHeure, 1).x2 = Rdecr * Math.Sin(Gisement)
                        HBabylo(IndexHeure, 1).y2 = Rdecr * Math.Cos(Gisement)
                        HBabylo(IndexHeure, 0).Nx = HBabylo(IndexHeure, 0).x1 + ((HBabylo(IndexHeure, 1).x2 - HBabylo(IndexHeure, 0).x1) / 2)
                        HBabylo(IndexHeure, 0).Ny = HBabylo(IndexHeure, 0).y1 + ((HBabylo(IndexHeure, 1).y2 - HBabylo(IndexHeure, 0).y1) / 2)
                    End If

                End If
            Next
        Next

        For IndexHeu As Integer = 0 To 24
            ' Drops a line whose start lies above ySd, clearing both slots of the row.
            If HBabylo(IndexHeu, 0).y1 > ySd + 0.000001 Then
                HBabylo(IndexHeu, 0).NH = Nothing
                HBabylo(IndexHeu, 0).x1 = 0
                HBabylo(IndexHeu, 0).y1 = 0
                HBabylo(IndexHeu, 1).NH = Nothing
                HBabylo(IndexHeu, 1).x2 = 0
                HBabylo(IndexHeu, 1).y2 = 0
            End If
            If HBabylo(IndexHeu, 0).x1 = HBabylo(IndexHeu, 1).x2 And HBabylo(IndexHeu, 0).y1 = HBabylo(IndexHeu, 1).y2 Then
                HBabylo(IndexHeu, 0).NH = Nothing
                HBabylo(IndexHeu, 0).x1 = 0
                HBabylo(IndexHeu, 0).y1 = 0
                HBabylo(IndexHeu, 1).NH = Nothing
                HBabylo(IndexHeu, 1).x2 = 0
                HBabylo(IndexHeu, 1).y2 = 0
            End If
        Next


        If FlagCalculTableOk Then TrimBABYLONIQUES()

    End Sub
    ''' <summary>
    ''' Two-range north-west dial. Angles below 180° and angles from 180° up take separate quadrant
    ''' and flip rules.
    ''' </summary>
    Private Sub HeuresBabyloniquesHEMINORDOUEST2plages()


        Dim COSHAauLEVER As Double
        Dim COSHAauCOUCHER As Double
        Dim DecliRad As Double = RécupLat
        Dim TanDec As Double = Math.Tan(DecliRad)

        Dim DecSOL As Double = -Epsilon * JP_GR

        Origine = 0 * JP_DDR

        Dim DeclinaisonSOLrad As Double
        Dim Atst As Double
        Dim OmbreProjY As Double


        Dim AHaPrendre As Double
        Dim Rdecr As Double
        Dim IntervalleHeures As Double = 15

        ' Same quarter-degree rounding as the east version: 52.1 becomes 45 + (Int(28.4) + 1) *
        ' 0.25 = 52.25°, and 52.25 becomes 52.5°.
        Dim Heure1erepdeb As Double = (((Int((Plage1PremHeure - (Int(Plage1PremHeure / 15) * 15)) * 4) + 1) * 0.25) + (Int(Plage1PremHeure / 15) * 15)) * JP_DDR
        Dim Heure1erepfin As Double = (((Int((Plage1DerHeure - (Int(Plage1DerHeure / 15) * 15)) * 4) + 1) * 0.25) + (Int(Plage1DerHeure / 15) * 15)) * JP_DDR
        Dim Heure2eplgdeb As Double = (((Int((Plage2PremHeure - (Int(Plage2PremHeure / 15) * 15)) * 4) + 1) * 0.25) + (Int(Plage2PremHeure / 15) * 15)) * JP_DDR
        Dim Heure2eplgfin As Double = (((Int((Plage2DerHeure - (Int(Plage2DerHeure / 15) * 15)) * 4) + 1) * 0.25) + (Int(Plage2DerHeure / 15) * 15)) * JP_DDR


        ReDim HBabylo(25, 2)

        Dim FlagCadransVides As Boolean

        For IndexHeure As Integer = 0 To 24
            FlagCadransVides = False

            For IndexDéclinaison As Integer = 0 To 188

                DeclinaisonSOLrad = DecSOL + (IndexDéclinaison * 0.25 * JP_DDR)
                If IndexDéclinaison = 188 Then DeclinaisonSOLrad = Epsilon * JP_GR
                CosAnho = TanDec * Math.Tan(DeclinaisonSOLrad)

                COSHAauLEVER = Math.Acos(CosAnho) * JP_RDD
                COSHAauCOUCHER = 360 - (Math.Acos(CosAnho) * JP_RDD)


                AHaPrendre = (COSHAauLEVER * JP_DDR) + (IntervalleHeures * IndexHeure * JP_DDR)

                CotAnHo = 1 / Math.Tan(AHaPrendre)
                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
                Atab = Math.Atan(TanAtab)

                ' Branch for angles before 180°.
                If AHaPrendre < Math.PI Then

                    If Atab > 0 Then Origine = 0
                    If Atab < 0 Then Origine = 180 * JP_DDR
                    If AHaPrendre > Math.PI And Atab > 0 Then Origine = 180 * JP_DDR

                    Gisement = Origine + Atab

                    If Atab < 0 Then Atab = Atab + (180 * JP_DDR)
                    If AHaPrendre > Math.PI And Atab > 0 And Atab < (90 * JP_DDR) Then Atab = Atab + (180 * JP_DDR)
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))


                End If

                ' Branch for angles of 180° and above.
                If AHaPrendre >= Math.PI Then

                    If AHaPrendre = Math.PI Then
                        Atab = Atab + 0.0003
                        Origine = Math.PI
                    End If

                    If AHaPrendre < Math.PI And Atab < 0 Then Origine = 180 * JP_DDR
                    If AHaPrendre > Math.PI And Atab < 0 Then Origine = 360 * JP_DDR
                    If Atab >= 0 Then Origine = 180 * JP_DDR
                    Gisement = Origine + Atab
                    If Atab > 0 Then Atab = -(180 * JP_DDR - Atab)
                    If AHaPrendre <= Math.PI And Atab < 0 Then Atab = Atab + 180 * JP_DDR
                    If AHaPrendre = Math.PI Then Atab = Atab + (180 * JP_DDR)
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))

                End If


                Dim x8 As Double = AtSst - Atab
                Dim y8 As Double = Sst * Math.Sin(x8)
                Dim x9 As Double = Sst * Math.Cos(x8)
                Dim x10 As Double = Math.Sqrt(Math.Abs(y8) ^ 2 + Sd ^ 2)
                Dim Az As Double = Math.Abs(Math.Atan(x10 / x9))

                ' An angle of exactly 180° takes neither flip branch, so Az stays unflipped.
                If AHaPrendre < Math.PI Then
                    If Math.Abs(Gisement - (RécupPosStyle * JP_DDR)) < 270 * JP_DDR Then
                        If Math.Abs((RécupPosStyle * JP_DDR) - Gisement) >= (90 * JP_DDR) Then Az = (180 * JP_DDR) - Az
                    End If
                End If

                If AHaPrendre > Math.PI Then
                    If Math.Abs((RécupPosStyle * JP_DDR) - Gisement) >= (90 * JP_DDR) Then Az = (180 * JP_DDR) - Az
                End If

                Atst = Az - DeclinaisonSOLrad
                Rdecr = (x10 * Math.Tan(Atst)) + x9
                OmbreProjY = Rdecr * Math.Cos(Gisement)

                If FlagCadransVides = False Then


                    If OmbreProjY < ySd + 0.000001 Then

                        HBabylo(IndexHeure, 0).NH = IndexHeure
                        HBabylo(IndexHeure, 0).x1 = Rdecr * Math.Sin(Gisement)
                        HBabylo(IndexHeure, 0).y1 = Rdecr * Math.Cos(Gisement)
                        FlagCadransVides = True

                    End If
                    If AHaPrendre < Heure1erepdeb Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If

                    ' Relies on range 1 ending before range 2 starts, as in the east version.
                    If AHaPrendre > Heure1erepfin And AHaPrendre < Heure2eplgdeb Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If

                    If AHaPrendre > Heure2eplgfin Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If

                    If Rdecr < 0 Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If
                    If Rdecr > LimRDec Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If
                    If Rdecr + x9 < 0 Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If

                End If

                If FlagCadransVides = True Then

                    If Rdecr > LimRDec Then Exit For

                    If OmbreProjY < ySd + 0.000001 Then
                        HBabylo(IndexHeure, 1).NH = IndexHeure
                        HBabylo(IndexHeure, 1).x2 = Rdecr * Math.Sin(Gisement)
                        HBabylo(IndexHeure, 1).y2 = Rdecr * Math.Cos(Gisement)
                        HBabylo(IndexHeure, 0).Nx = HBabylo(IndexHeure, 0).x1 + ((HBabylo(IndexHeure, 1).x2 - HBabylo(IndexHeure, 0).x1) / 2)
                        HBabylo(IndexHeure, 0).Ny = HBabylo(IndexHeure, 0).y1 + ((HBabylo(IndexHeure, 1).y2 - HBabylo(IndexHeure, 0).y1) / 2)
                    End If

                End If
            Next
        Next

        For IndexHeu As Integer = 0 To 24
            If HBabylo(IndexHeu, 0).y1 > ySd + 0.000001 Then
                HBabylo(IndexHeu, 0).NH = Nothing
                HBabylo(IndexHeu, 0).x1 = 0
                HBabylo(IndexHeu, 0).y1 = 0
                HBabylo(IndexHeu, 1).NH = Nothing
                HBabylo(IndexHeu, 1).x2 = 0
                HBabylo(IndexHeu, 1).y2 = 0
            End If
            If HBabylo(IndexHeu, 0).x1 = HBabylo(IndexHeu, 1).x2 And HBabylo(IndexHeu, 0).y1 = HBabylo(IndexHeu, 1).y2 Then
                HBabylo(IndexHeu, 0).NH = Nothing
                HBabylo(IndexHeu, 0).x1 = 0
                HBabylo(IndexHeu, 0).y1 = 0
                HBabylo(IndexHeu, 1).NH = Nothing
                HBabylo(IndexHeu, 1).x2 = 0
                HBabylo(IndexHeu, 1).y2 = 0
            End If
        Next

        If FlagCalculTableOk Then TrimBABYLONIQUES()

    End Sub

    ''' <summary>
    ''' North dial with no hour range. After the sweep it also removes rows past NbrHeures that
    ''' repeat an earlier line.
    ''' </summary>
    Private Sub HeuresBabyloniquesSEPTENTRIONAL()

        Dim COSHAauLEVER As Double
        Dim COSHAauCOUCHER As Double
        Dim DecliRad As Double = RécupLat
        Dim TanDec As Double = Math.Tan(DecliRad)

        Dim DecSOL As Double = -Epsilon * JP_GR

        Origine = 0 * JP_DDR

        Dim DeclinaisonSOLrad As Double
        Dim Atst As Double
        Dim OmbreProjY As Double

        Dim AHaPrendre As Double
        Dim Rdecr As Double
        Dim IntervalleHeures As Double = 15
        Dim NbrHeures As Integer

        ReDim HBabylo(25, 2)

        For IndexHeure As Integer = 0 To 24

            Dim FlagCadransVides = False

            For IndexDéclinaison As Integer = 0 To 188

                DeclinaisonSOLrad = DecSOL + (IndexDéclinaison * 0.25 * JP_DDR)
                If IndexDéclinaison = 188 Then DeclinaisonSOLrad = Epsilon * JP_GR
                CosAnho = TanDec * Math.Tan(DeclinaisonSOLrad)

                COSHAauLEVER = Math.Acos(CosAnho) * JP_RDD
                COSHAauCOUCHER = 360 - (Math.Acos(CosAnho) * JP_RDD)

                ' NbrHeures keeps the value from the last inner iteration that ran, and the
                ' duplicate pass below uses it. For example, sunrise 110° and sunset 250° give 140
                ' / 15 = 9.33, which Fix truncates to 9.
                NbrHeures = CInt(Fix((COSHAauCOUCHER - COSHAauLEVER) / IntervalleHeures))
                AHaPrendre = (COSHAauLEVER * JP_DDR) + (IntervalleHeures * IndexHeure * JP_DDR)

                CotAnHo = 1 / Math.Tan(AHaPrendre)

                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))

                Atab = Math.Atan(TanAtab)

                If Atab >= 0 Then Origine = 0
                If Atab < 0 Then Origine = 180 * JP_DDR
                If AHaPrendre > Math.PI And Atab > 0 Then Origine = 180 * JP_DDR
                If AHaPrendre > Math.PI And Atab < 0 Then Origine = 360 * JP_DDR


                Gisement = Origine + Atab

                If AHaPrendre < Math.PI And Atab < 0 Then Atab = Atab + (180 * JP_DDR)

                If AHaPrendre > Math.PI And Atab > 0 Then Atab = Atab + (180 * JP_DDR)

                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))

                Dim x8 As Double = AtSst - Atab
                Dim y8 As Double = Sst * Math.Sin(x8)
                Dim x9 As Double = Sst * Math.Cos(x8)
                Dim x10 As Double = Math.Sqrt(Math.Abs(y8) ^ 2 + Sd ^ 2)

                Dim Az As Double = Math.Abs(Math.Atan(x10 / x9))

                If Math.Abs(Gisement - (RécupPosStyle * JP_DDR)) < 270 * JP_DDR Then
                    If Math.Abs((RécupPosStyle * JP_DDR) - Gisement) >= (90 * JP_DDR) Then Az = (180 * JP_DDR) - Az
                End If

                Atst = Az - DeclinaisonSOLrad
                Rdecr = (x10 * Math.Tan(Atst)) + x9
                OmbreProjY = Rdecr * Math.Cos(Gisement)

                If FlagCadransVides = False Then
                    If OmbreProjY < ySd + 0.000001 Then

                        HBabylo(IndexHeure, 0).NH = IndexHeure
                        HBabylo(IndexHeure, 0).x1 = Rdecr * Math.Sin(Gisement)
                        HBabylo(IndexHeure, 0).y1 = Rdecr * Math.Cos(Gisement)
                        FlagCadransVides = True

                    End If

                    If Rdecr > LimRDec Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If

                    If Rdecr + x9 < 0 Then
                        HBabylo(IndexHeure, 0).NH = Nothing
                        HBabylo(IndexHeure, 0).x1 = 0
                        HBabylo(IndexHeure, 0).y1 = 0
                        FlagCadransVides = False
                    End If

                End If

                If FlagCadransVides = True Then

                    If Rdecr > LimRDec Then Exit For
                    If Rdecr < 0 Then Exit For

                    If OmbreProjY < ySd + 0.000001 Then
                        HBabylo(IndexHeure, 1).NH = IndexHeure
                        HBabylo(IndexHeure, 1).x2 = Rdecr * Math.Sin(Gisement)
                        HBabylo(IndexHeure, 1).y2 = Rdecr * Math.Cos(Gisement)
                        HBabylo(IndexHeure, 0).Nx = HBabylo(IndexHeure, 0).x1 + ((HBabylo(IndexHeure, 1).x2 - HBabylo(IndexHeure, 0).x1) / 2)
                        HBabylo(IndexHeure, 0).Ny = HBabylo(IndexHeure, 0).y1 + ((HBabylo(IndexHeure, 1).y2 - HBabylo(IndexHeure, 0).y1) / 2)
                    End If

                End If
            Next
        Next

        For IndexHeu As Integer = 0 To 24
            If HBabylo(IndexHeu, 0).y1 > ySd + 0.000001 Then
                HBabylo(IndexHeu, 0).NH = Nothing
                HBabylo(IndexHeu, 0).x1 = 0
                HBabylo(IndexHeu, 0).y1 = 0
                HBabylo(IndexHeu, 1).NH = Nothing
                HBabylo(IndexHeu, 1).x2 = 0
                HBabylo(IndexHeu, 1).y2 = 0
            End If
            If HBabylo(IndexHeu, 0).x1 = HBabylo(IndexHeu, 1).x2 And HBabylo(IndexHeu, 0).y1 = HBabylo(IndexHeu, 1).y2 Then
                HBabylo(IndexHeu, 0).NH = Nothing
                HBabylo(IndexHeu, 0).x1 = 0
                HBabylo(IndexHeu, 0).y1 = 0
                HBabylo(IndexHeu, 1).NH = Nothing
                HBabylo(IndexHeu, 1).x2 = 0
                HBabylo(IndexHeu, 1).y2 = 0
            End If
        Next

        ' Rows above NbrHeures whose start x matches one of rows 0..NbrHeures are cleared, using
        ' exact Double comparison. If NbrHeures is 24 or more, the inner loop runs zero times.
        For indexheureparheure As Integer = 0 To NbrHeures

            For indexparcadran As Integer = NbrHeures + 1 To 24
                If HBabylo(indexheureparheure, 0).x1 = HBabylo(indexparcadran, 0).x1 Then
                    HBabylo(indexparcadran, 0).NH = Nothing
                    HBabylo(indexparcadran, 0).x1 = 0
                    HBabylo(indexparcadran, 0).y1 = 0
                    HBabylo(indexparcadran, 1).NH = Nothing
                    HBabylo(indexparcadran, 1).x2 = 0
                    HBabylo(indexparcadran, 1).y2 = 0
                End If
            Next
        Next

        If FlagCalculTableOk Then TrimBABYLONIQUES()

    End Sub

End Class
