' Builds the table of italic hour lines, HItaliq, for three variants: a general
' northern-hemisphere case and two variants that use a LGminRad..LGmaxRad window and their own
' Origine rules. Every variant loops over hour indices 0 to 24. For each hour it sweeps
' EpsilonRad1 in 189 steps and turns each step into a bearing (Gisement) and a radial distance
' (distancergyDBR). The first accepted point goes to column 0 (x1, y1), each later accepted point
' overwrites column 1 (x2, y2), and Nx, Ny hold the midpoint. Cleanup passes then blank degenerate
' or duplicated rows, and TrimITALIQUES runs only when FlagCalculTableOk is True. The methods
' share form-level fields such as HItaliq, Origine, Gisement, Atab, CosAnho, TanAtab and CotAnHo,
' and they overwrite these fields on every step.
Partial Public Class frmParamCadran
    Inherits Form

    Private Sub HeuresItaliquesHEMINORD()

        Dim AngAnho1, AngAnho2 As Double
        Dim anglehorizon, anglehorizon2 As Double
        Dim aSSTx, BSSTy, cSSTz, angleAbsAPK, distancergyDBR As Double

        ' RécupLat goes straight into Math.Tan, which takes radians, so tangente is the tangent of
        ' the latitude as RécupLat holds it.
        Dim AngleLatitude As Double = RécupLat
        Dim tangente As Double = Math.Tan(AngleLatitude)
        Dim EpsilonRad1, EpsilonRad01 As Double
        Dim angleAnho As Double

        ' Lower end of the sweep. The loop starts here, rises by 0.25° per step and is forced to
        ' the positive counterpart Epsilon*(JP_Pi/200) at step 188.
        EpsilonRad01 = (-Epsilon * (JP_Pi / 200))
        EpsilonRad1 = EpsilonRad01

        ' VB array bounds are upper indices, so this allocates 26 x 3 entries; only rows 0..24 and
        ' columns 0 (start) and 1 (end) are used.
        HItaliq = New NEWItaliques(25, 2) {}

        ' Each hour index gets the label NH = 24 - index, so index 0 is labelled 24 and index 24
        ' is labelled 0, and its line end is 15° per index below AngAnho2.
        For HeureItali As Integer = 0 To 24

            ' DébutTrouvé is reset for each hour, so every hour looks for its own start point and
            ' then extends its end point.
            Dim DébutTrouvé, PointTrouve As Boolean
            Dim GisementGlobal As Double
            Dim IncrementEpsil As Double
            Dim Increm, NombreItalique As Integer
            Dim anglehoraire, angledepart, incrementangle, anglefin, PtSstY As Double
            DébutTrouvé = False

            For Increm = 0 To 188

                ' Step k is 0.25°·k above the lower end, so step 187 sits 46.75° above it; step
                ' 188 is replaced by the fixed upper bound instead.
                EpsilonRad1 = EpsilonRad01 + (0.25 * (JP_Pi / 180)) * Increm
                If Increm = 188 Then
                    EpsilonRad1 = (Epsilon * (JP_Pi / 200))
                End If

                ' AngAnho1 lies in 0..180° and AngAnho2 = 360 - AngAnho1, so the two are symmetric
                ' about 180°. Math.Acos returns NaN when |CosAnho| exceeds 1. Example: CosAnho = 0
                ' gives 90° and 270°.
                CosAnho = tangente * Math.Tan(EpsilonRad1)
                AngAnho1 = Math.Acos(CosAnho) * (180 / JP_Pi)
                AngAnho2 = 360 - (Math.Acos(CosAnho) * (180 / JP_Pi))

                incrementangle = 15
                ' Counts the whole 15° steps between AngAnho1 and AngAnho2; hour indices above
                ' this count are rejected below. Example: 90° and 270° give Fix(180/15) = 12.
                NombreItalique = CInt(Fix((AngAnho2 - AngAnho1) / incrementangle))
                ' angledepart starts at the midpoint of the two angles (180° in the example), and
                ' anglefin walks back from AngAnho2 by 15° per hour. Example: AngAnho2 = 270° and
                ' hour 2 give 240°.
                angledepart = ((AngAnho1 + AngAnho2) / 2) * (JP_Pi / 180)
                anglefin = (AngAnho2 * (JP_Pi / 180)) - (incrementangle * HeureItali * (JP_Pi / 180))

                'calcul de Aa
                anglehoraire = 1 / Math.Tan(angledepart)
                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
                angledepart = Math.Atan(TanAtab)

                'calcul de Atab
                CotAnHo = 1 / Math.Tan(anglefin)
                ' Atab comes from Math.Atan, so it lies in (-π/2, π/2). A zero denominator gives
                ' an infinite TanAtab and Atab = ±π/2.
                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
                Atab = Math.Atan(TanAtab)

                ' Origine is read in degrees here: Atab is converted to degrees, subtracted, and
                ' the result converted back to radians. Example: Origine 180 and Atab 0.5 rad
                ' (28.65°) give 151.35°, or 2.6416 rad.
                Gisement = ((Origine - (Atab * (180 / JP_Pi))) * (JP_Pi / 180))

                ' Projects Sst onto the direction rotated by anglehorizon: BSSTy is the component
                ' along it, aSSTx the component across it.
                anglehorizon = AtSst - Atab
                aSSTx = Sst * Math.Sin(anglehorizon)
                BSSTy = Sst * Math.Cos(anglehorizon)
                ' cSSTz is the hypotenuse of the cross component and Sd.
                cSSTz = Math.Sqrt(Math.Abs(aSSTx) ^ 2 + Sd ^ 2)

                'Calcul de l'angle AngleAbsAPK:
                angleAbsAPK = Math.Abs(Math.Atan(cSSTz / BSSTy))

                ' angleAbsAPK from Atan is in [0, π/2]. It is replaced by its supplement when
                ' Gisement is at least JP_90 away from the style position RécupPosStyle (converted
                ' from degrees).
                If Math.Abs((RécupPosStyle * (JP_Pi / 180)) - Gisement) >= JP_90 Then
                    angleAbsAPK = JP_Pi - angleAbsAPK
                End If


                ' This variant adds EpsilonRad1; the EST and OUEST variants subtract it. PtSstY is
                ' the y coordinate of the point, equal to the y1/y2 that would be stored.
                IncrementEpsil = angleAbsAPK + EpsilonRad1
                distancergyDBR = (cSSTz * (Math.Tan(IncrementEpsil))) + BSSTy
                PtSstY = distancergyDBR * Math.Cos(Gisement)

                ' The two Déclinaison blocks are not exclusive. At exactly 0 both run in the same
                ' step, and the second sees DébutTrouvé as the first left it.
                If Déclinaison <= 0 Then

                    If DébutTrouvé = False Then

                        ' A step is accepted when its y is below ySd plus a 1e-6 tolerance; it
                        ' then becomes this hour's start point.
                        If PtSstY < ySd + 0.000001 Then
                            HItaliq(HeureItali, 0).NH = 24 - HeureItali
                            HItaliq(HeureItali, 0).x1 = distancergyDBR * Math.Sin(Gisement)
                            HItaliq(HeureItali, 0).y1 = distancergyDBR * Math.Cos(Gisement)
                            DébutTrouvé = True
                        End If

                        ' These checks run after the acceptance in the same step, so a
                        ' just-accepted start is wiped (fields set to their defaults) when the
                        ' distance is beyond LimRDec, the distance plus BSSTy is negative, an hour
                        ' above 12 has Gisement < JP_Pi, or the hour exceeds NombreItalique.
                        If distancergyDBR > LimRDec Then
                            HItaliq(HeureItali, 0).NH = Nothing
                            HItaliq(HeureItali, 0).x1 = Nothing
                            HItaliq(HeureItali, 0).y1 = Nothing
                            DébutTrouvé = False
                        End If

                        If distancergyDBR + BSSTy < 0 Then
                            HItaliq(HeureItali, 0).NH = Nothing
                            HItaliq(HeureItali, 0).x1 = Nothing
                            HItaliq(HeureItali, 0).y1 = Nothing
                            DébutTrouvé = False
                        End If

                        If HeureItali > 12 And Gisement < JP_Pi Then
                            HItaliq(HeureItali, 0).NH = Nothing
                            HItaliq(HeureItali, 0).x1 = Nothing
                            HItaliq(HeureItali, 0).y1 = Nothing
                            DébutTrouvé = False
                        End If

                        If HeureItali > NombreItalique Then
                            HItaliq(HeureItali, 0).NH = Nothing
                            HItaliq(HeureItali, 0).x1 = Nothing
                            HItaliq(HeureItali, 0).y1 = Nothing
                            DébutTrouvé = False
                        End If

                    End If

                    ' Reached in the same step that found the start, so column 1 first receives
                    ' the start point itself. This is why the cleanup below drops rows whose two
                    ' ends coincide.
                    If DébutTrouvé = True Then

                        ' After a start is found, any of these conditions ends this hour's sweep
                        ' for good, keeping whatever end point was stored last.
                        If HeureItali > NombreItalique Then
                            Exit For
                        End If

                        If distancergyDBR > LimRDec Then
                            Exit For
                        End If

                        If distancergyDBR < 0 Then
                            Exit For
                        End If

                        If PtSstY < ySd + 0.000001 Then
                            HItaliq(HeureItali, 1).NH = 24 - HeureItali
                            HItaliq(HeureItali, 1).x2 = distancergyDBR * Math.Sin(Gisement)
                            HItaliq(HeureItali, 1).y2 = distancergyDBR * Math.Cos(Gisement)
                            ' Nx, Ny are the midpoint of the segment, for example x1 = 2 and x2 =
                            ' 6 give Nx = 4. They are refreshed whenever the end moves.
                            HItaliq(HeureItali, 0).Nx = HItaliq(HeureItali, 0).x1 + ((HItaliq(HeureItali, 1).x2 - HItaliq(HeureItali, 0).x1) / 2)
                            HItaliq(HeureItali, 0).Ny = HItaliq(HeureItali, 0).y1 + ((HItaliq(HeureItali, 1).y2 - HItaliq(HeureItali, 0).y1) / 2)
                        End If

                    End If


                End If

                If Déclinaison >= 0 Then

                    If DébutTrouvé = False Then

                        If PtSstY < ySd + 0.000001 Then
                            HItaliq(HeureItali, 0).NH = 24 - HeureItali
                            HItaliq(HeureItali, 0).x1 = distancergyDBR * Math.Sin(Gisement)
                            HItaliq(HeureItali, 0).y1 = distancergyDBR * Math.Cos(Gisement)
                            DébutTrouvé = True
                        End If

                        If distancergyDBR > LimRDec Then
                            HItaliq(HeureItali, 0).NH = Nothing
                            HItaliq(HeureItali, 0).x1 = Nothing
                            HItaliq(HeureItali, 0).y1 = Nothing
                            DébutTrouvé = False
                        End If

                        If distancergyDBR + BSSTy < 0 Then
                            HItaliq(HeureItali, 0).NH = Nothing
                            HItaliq(HeureItali, 0).x1 = Nothing
                            HItaliq(HeureItali, 0).y1 = Nothing
                            DébutTrouvé = False
                        End If

                        ' Instead of the hour-above-12 test, this branch rejects a start after
                        ' step 6 when Gisement < JP_Pi and Atab exceeds angledepart.
                        If Increm > 6 And Gisement < JP_Pi Then
                            If Atab > angledepart Then
                                HItaliq(HeureItali, 0).NH = Nothing
                                HItaliq(HeureItali, 0).x1 = Nothing
                                HItaliq(HeureItali, 0).y1 = Nothing
                                DébutTrouvé = False
                            End If
                        End If

                        If HeureItali > NombreItalique Then
                            HItaliq(HeureItali, 0).NH = Nothing
                            HItaliq(HeureItali, 0).x1 = Nothing
                            HItaliq(HeureItali, 0).y1 = Nothing
                            DébutTrouvé = False
                        End If

                    End If

                    If DébutTrouvé = True Then

                        If HeureItali > NombreItalique Then
                            Exit For
                        End If

                        If distancergyDBR > LimRDec Then
                            Exit For
                        End If

                        If distancergyDBR < 0 Then
                            Exit For
                        End If

                        If PtSstY < ySd + 0.000001 Then
                            HItaliq(HeureItali, 1).NH = 24 - HeureItali
                            HItaliq(HeureItali, 1).x2 = distancergyDBR * Math.Sin(Gisement)
                            HItaliq(HeureItali, 1).y2 = distancergyDBR * Math.Cos(Gisement)
                            HItaliq(HeureItali, 0).Nx = HItaliq(HeureItali, 0).x1 + ((HItaliq(HeureItali, 1).x2 - HItaliq(HeureItali, 0).x1) / 2)
                            HItaliq(HeureItali, 0).Ny = HItaliq(HeureItali, 0).y1 + ((HItaliq(HeureItali, 1).y2 - HItaliq(HeureItali, 0).y1) / 2)
                        End If

                    End If

                End If


            Next

        Next

        For HeureItali As Integer = 0 To 24

            ' A row whose start y is above ySd plus the tolerance loses both ends.
            If HItaliq(HeureItali, 0).y1 > ySd + 0.000001 Then
                HItaliq(HeureItali, 0).NH = Nothing
                HItaliq(HeureItali, 0).x1 = Nothing
                HItaliq(HeureItali, 0).y1 = Nothing
                HItaliq(HeureItali, 1).NH = Nothing
                HItaliq(HeureItali, 1).x2 = Nothing
                HItaliq(HeureItali, 1).y2 = Nothing
            End If

            ' Equal ends mean a zero-length line: rows never written (both ends default) or rows
            ' where only the start step was accepted.
            If (HItaliq(HeureItali, 0).x1 = HItaliq(HeureItali, 1).x2) And (HItaliq(HeureItali, 0).y1 = HItaliq(HeureItali, 1).y2) Then
                HItaliq(HeureItali, 0).NH = Nothing
                HItaliq(HeureItali, 0).x1 = Nothing
                HItaliq(HeureItali, 0).y1 = Nothing
                HItaliq(HeureItali, 1).NH = Nothing
                HItaliq(HeureItali, 1).x2 = Nothing
                HItaliq(HeureItali, 1).y2 = Nothing
            End If

        Next

        If Déclinaison <= 0 Then

            ' Scans rows from 0 and stops at the first row whose label is Nothing. Example: if
            ' rows 3 and 7 share x1, row 3 is blanked and row 7 kept.
            For ExamAlignement As Integer = 0 To 23
                If HItaliq(ExamAlignement, 0).NH = Nothing Then Exit For
                For j As Integer = ExamAlignement + 1 To 24
                    If HItaliq(j, 0).x1 = HItaliq(ExamAlignement, 0).x1 Then
                        HItaliq(ExamAlignement, 0).NH = Nothing
                        HItaliq(ExamAlignement, 0).x1 = Nothing
                        HItaliq(ExamAlignement, 0).y1 = Nothing
                        HItaliq(ExamAlignement, 1).NH = Nothing
                        HItaliq(ExamAlignement, 1).x2 = Nothing
                        HItaliq(ExamAlignement, 1).y2 = Nothing
                    End If
                Next
            Next

            'EFFACEMENT des derniers NH=12 ou NH = 24 != Nothing !!
            If HItaliq(0, 0).NH = "24" Then
                ' Applies only to row 0 (label 24): it is blanked when it runs from positive x to
                ' negative x, or starts at negative x.
                If HItaliq(0, 0).x1 > 0 And HItaliq(0, 1).x2 < 0 Then
                    HItaliq(0, 0).NH = Nothing
                    HItaliq(0, 0).x1 = Nothing
                    HItaliq(0, 0).y1 = Nothing
                    HItaliq(0, 1).NH = Nothing
                    HItaliq(0, 1).x2 = Nothing
                    HItaliq(0, 1).y2 = Nothing
                End If

                If HItaliq(0, 0).x1 < 0 Then
                    HItaliq(0, 0).NH = Nothing
                    HItaliq(0, 0).x1 = Nothing
                    HItaliq(0, 0).y1 = Nothing
                    HItaliq(0, 1).NH = Nothing
                    HItaliq(0, 1).x2 = Nothing
                    HItaliq(0, 1).y2 = Nothing
                End If

            End If

        End If

        If Déclinaison >= 0 Then

            For ExamAlignement As Integer = 0 To 23
                If HItaliq(ExamAlignement, 0).NH = Nothing Then Exit For
                For j As Integer = ExamAlignement + 1 To 24
                    ' This branch matches on end points x2 and blanks the later row j instead of
                    ' the earlier one. At Déclinaison = 0 both duplicate passes run.
                    If HItaliq(j, 1).x2 = HItaliq(ExamAlignement, 1).x2 Then
                        HItaliq(j, 0).NH = Nothing
                        HItaliq(j, 0).x1 = Nothing
                        HItaliq(j, 0).y1 = Nothing
                        HItaliq(j, 1).NH = Nothing
                        HItaliq(j, 1).x2 = Nothing
                        HItaliq(j, 1).y2 = Nothing
                    End If
                Next
            Next

            'EFFACEMENT des derniers NH=12 ou NH = 24 != Nothing !!
            If HItaliq(0, 0).NH = "24" Then
                If HItaliq(0, 0).x1 > 0 And HItaliq(0, 1).x2 < 0 Then
                    HItaliq(0, 0).NH = Nothing
                    HItaliq(0, 0).x1 = Nothing
                    HItaliq(0, 0).y1 = Nothing
                    HItaliq(0, 1).NH = Nothing
                    HItaliq(0, 1).x2 = Nothing
                    HItaliq(0, 1).y2 = Nothing
                End If
            End If

        End If

        ' The trim step runs only after every row is final, and only when FlagCalculTableOk is
        ' True.
        If FlagCalculTableOk = True Then TrimITALIQUES()

    End Sub

    Private Sub HeuresItaliquesHEMINORDEST()

        Dim AngAnho1, AngAnho2 As Double
        Dim anglehorizon, anglehorizon2 As Double
        Dim aSSTx, BSSTy, cSSTz, angleAbsAPK, distancergyDBR As Double

        Dim AngleLatitude As Double = RécupLat
        Dim tangente As Double = Math.Tan(AngleLatitude)
        Dim EpsilonRad1, EpsilonRad01 As Double
        EpsilonRad01 = (-Epsilon * (JP_Pi / 200))

        ' Origine holds radians in this variant (0 or JP_Pi) and is added to Atab, not converted
        ' from degrees.
        Origine = 0

        HItaliq = New NEWItaliques(25, 2) {}

        For HeureItali As Integer = 0 To 24

            Dim DébutTrouvé, PointTrouve As Boolean
            Dim IncrementEpsil As Double


            DébutTrouvé = False
            Dim Increm, NombreItalique As Integer
            Dim anglehoraire, angledepart, incrementangle, anglefin, PtSstY As Double

            For Increm = 0 To 188

                EpsilonRad1 = EpsilonRad01 + (0.25 * (JP_Pi / 180)) * Increm
                If Increm = 188 Then
                    EpsilonRad1 = (Epsilon * (JP_Pi / 200))
                End If

                CosAnho = tangente * Math.Tan(EpsilonRad1)
                AngAnho1 = Math.Acos(CosAnho) * (180 / JP_Pi)
                AngAnho2 = 360 - (Math.Acos(CosAnho) * (180 / JP_Pi))

                incrementangle = 15
                ' The hour count comes from the LGminRad..LGmaxRad span rather than the AngAnho
                ' pair. Example: a 90° span gives 6.
                NombreItalique = CInt(Fix(((LGmaxRad - LGminRad) * (180 / JP_Pi)) / incrementangle))
                anglefin = (AngAnho2 * (JP_Pi / 180)) - (incrementangle * HeureItali * (JP_Pi / 180))

                CotAnHo = 1 / Math.Tan(anglefin)
                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
                Atab = Math.Atan(TanAtab)

                'correction angles hemisphere Nord
                If Atab >= 0 Then Origine = 0
                ' Picks the half-plane for the bearing, because Math.Atan alone only gives (-π/2,
                ' π/2). Example: Atab = -0.3 with anglefin below π gives Origine = π and Gisement
                ' = 2.8416.
                If Atab < 0 Then Origine = JP_Pi
                If anglefin > JP_Pi And Atab > 0 Then Origine = JP_Pi

                Gisement = (Origine + Atab)

                ' Each of these two shifts tests the value the previous one left. A negative Atab
                ' with anglefin > π is shifted twice, for example -0.3 → 2.8416 → 5.9832.
                If Atab < 0 Then
                    Atab = Atab + JP_Pi
                End If

                If anglefin > JP_Pi And Atab > 0 Then

                    Atab = Atab + JP_Pi

                End If

                anglehorizon = AtSst - Atab
                aSSTx = Sst * Math.Sin(anglehorizon)
                BSSTy = Sst * Math.Cos(anglehorizon)
                cSSTz = Math.Sqrt(Math.Abs(aSSTx) ^ 2 + Sd ^ 2)

                'Calcul de l'angle AngleAbsAPK:
                angleAbsAPK = Math.Abs(Math.Atan(cSSTz / BSSTy))

                If Math.Abs((RécupPosStyle * (JP_Pi / 180)) - Gisement) >= JP_90 Then
                    angleAbsAPK = JP_Pi - angleAbsAPK
                End If

                ' Subtracts EpsilonRad1, unlike the general variant, and the distance and y follow
                ' from it.
                IncrementEpsil = angleAbsAPK - EpsilonRad1
                distancergyDBR = (cSSTz * (Math.Tan(IncrementEpsil))) + BSSTy
                PtSstY = distancergyDBR * Math.Cos(Gisement)


                ' A start is rejected when anglefin lies outside the LGminRad..LGmaxRad window,
                ' when the distance plus BSSTy is negative, or when the distance is beyond
                ' LimRDec.
                If DébutTrouvé = False Then
                    If PtSstY < ySd + 0.000001 Then
                        HItaliq(HeureItali, 0).NH = 24 - HeureItali
                        HItaliq(HeureItali, 0).x1 = distancergyDBR * Math.Sin(Gisement)
                        HItaliq(HeureItali, 0).y1 = distancergyDBR * Math.Cos(Gisement)
                        DébutTrouvé = True
                    End If

                    If (anglefin < LGminRad) Then
                        HItaliq(HeureItali, 0).NH = Nothing
                        HItaliq(HeureItali, 0).x1 = Nothing
                        HItaliq(HeureItali, 0).y1 = Nothing
                        DébutTrouvé = False
                    End If

                    If anglefin > LGmaxRad Then
                        HItaliq(HeureItali, 0).NH = Nothing
                        HItaliq(HeureItali, 0).x1 = Nothing
                        HItaliq(HeureItali, 0).y1 = Nothing
                        DébutTrouvé = False
                    End If


                    If distancergyDBR + BSSTy < 0 Then
                        HItaliq(HeureItali, 0).NH = Nothing
                        HItaliq(HeureItali, 0).x1 = Nothing
                        HItaliq(HeureItali, 0).y1 = Nothing
                        DébutTrouvé = False
                    End If

                    If distancergyDBR > LimRDec Then
                        HItaliq(HeureItali, 0).NH = Nothing
                        HItaliq(HeureItali, 0).x1 = Nothing
                        HItaliq(HeureItali, 0).y1 = Nothing
                        DébutTrouvé = False
                    End If

                End If

                If DébutTrouvé = True Then

                    ' In this variant only a distance beyond LimRDec ends the sweep once a start
                    ' exists.
                    If distancergyDBR > LimRDec Then Exit For
                    If PtSstY < ySd + 0.000001 Then
                        ' The label is rewritten on column 0 while the end point goes to column 1.
                        HItaliq(HeureItali, 0).NH = 24 - HeureItali
                        HItaliq(HeureItali, 1).x2 = distancergyDBR * Math.Sin(Gisement)
                        HItaliq(HeureItali, 1).y2 = distancergyDBR * Math.Cos(Gisement)
                        HItaliq(HeureItali, 0).Nx = HItaliq(HeureItali, 0).x1 + ((HItaliq(HeureItali, 1).x2 - HItaliq(HeureItali, 0).x1) / 2)
                        HItaliq(HeureItali, 0).Ny = HItaliq(HeureItali, 0).y1 + ((HItaliq(HeureItali, 1).y2 - HItaliq(HeureItali, 0).y1) / 2)
                    End If

                End If

            Next

        Next

        ' Same zero-length rule as the general variant, applied to every row.
        For HeureItali As Integer = 0 To 24

            If (HItaliq(HeureItali, 0).x1 = HItaliq(HeureItali, 1).x2) And (HItaliq(HeureItali, 0).y1 = HItaliq(HeureItali, 1).y2) Then
                HItaliq(HeureItali, 0).NH = Nothing
                HItaliq(HeureItali, 0).x1 = Nothing
                HItaliq(HeureItali, 0).y1 = Nothing
                HItaliq(HeureItali, 1).NH = Nothing
                HItaliq(HeureItali, 1).x2 = Nothing
                HItaliq(HeureItali, 1).y2 = Nothing
            End If

            If HItaliq(HeureItali, 0).y1 = 0 And HItaliq(HeureItali, 0).y2 = 0 Then
                HItaliq(HeureItali, 0).NH = Nothing
                HItaliq(HeureItali, 0).x1 = Nothing
                HItaliq(HeureItali, 0).y1 = Nothing
                HItaliq(HeureItali, 1).NH = Nothing
                HItaliq(HeureItali, 1).x2 = Nothing
                HItaliq(HeureItali, 1).y2 = Nothing
            End If


        Next

        ' Trims the finished table only when FlagCalculTableOk is True.
        If FlagCalculTableOk = True Then TrimITALIQUES()

    End Sub

    Private Sub HeuresItaliquesHEMINORDOUEST()

        Dim AngAnho1, AngAnho2 As Double
        Dim anglehorizon, anglehorizon2 As Double
        Dim aSSTx, BSSTy, cSSTz, angleAbsAPK, distancergyDBR As Double

        Dim AngleLatitude As Double = RécupLat
        Dim tangente As Double = Math.Tan(AngleLatitude)
        Dim EpsilonRad1, EpsilonRad01 As Double

        EpsilonRad01 = (-Epsilon * (JP_Pi / 200))
        ' Starting Origine for this variant; each step below chooses it again from anglefin and
        ' Atab.
        Origine = JP_Pi

        HItaliq = New NEWItaliques(25, 2) {}

        For HeureItali As Integer = 0 To 24

            Dim DébutTrouvé, PointTrouve As Boolean
            Dim GisementGlobal As Double
            Dim IncrementEpsil As Double
            DébutTrouvé = False
            Dim Increm, NombreItalique As Integer
            Dim anglehoraire, angledepart, incrementangle, anglefin, PtSstY As Double

            For Increm = 0 To 188

                EpsilonRad1 = EpsilonRad01 + (0.25 * (JP_Pi / 180)) * Increm
                If Increm = 188 Then
                    EpsilonRad1 = (Epsilon * (JP_Pi / 200))
                End If

                CosAnho = tangente * Math.Tan(EpsilonRad1)
                AngAnho1 = Math.Acos(CosAnho) * (180 / JP_Pi)
                AngAnho2 = 360 - (Math.Acos(CosAnho) * (180 / JP_Pi))

                incrementangle = 15
                NombreItalique = CInt(Fix(((LGmaxRad - LGminRad) * (180 / JP_Pi)) / incrementangle))

                anglefin = (AngAnho2 * (JP_Pi / 180)) - (incrementangle * HeureItali * (JP_Pi / 180))

                CotAnHo = 1 / Math.Tan(anglefin)
                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
                Atab = Math.Atan(TanAtab)

                ' When anglefin equals JP_Pi exactly, Atab is offset by 0.0003 and Origine fixed
                ' at JP_Pi before the general rules.
                If anglefin = JP_Pi Then

                    Atab = Atab + 0.0003
                    Origine = JP_Pi

                End If

                ' For a negative Atab, Origine is π before the half-turn and 2π after it. Example:
                ' Atab = -0.4 with anglefin = 4 rad gives Gisement = 2π - 0.4 = 5.883.
                If anglefin < JP_Pi And Atab < 0 Then
                    Origine = JP_Pi
                End If


                If anglefin > JP_Pi And Atab < 0 Then
                    Origine = 2 * JP_Pi
                End If


                ' Runs last, so any non-negative Atab gets Origine = JP_Pi whatever the earlier
                ' rules chose.
                If Atab >= 0 Then Origine = JP_Pi  'Pemet de corriger le gisement pour les horaires superieures à 6h

                Gisement = (Origine + Atab)


                ' Remaps Atab in steps, each testing the updated value. Example: 0.5 becomes
                ' -2.6416, then returns to 0.5 when anglefin ≤ π, or stays negative when anglefin
                ' > π.
                If Atab > 0 Then
                    Atab = -(JP_Pi - Atab)
                End If

                If anglefin <= JP_Pi And Atab < 0 Then
                    Atab = Atab + JP_Pi
                End If

                If anglefin = JP_Pi Then

                    Atab = Atab + JP_Pi
                End If

                ' LimiteHorizon uses the remapped Atab; a zero cosine makes the double division
                ' infinite.
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))
                anglehorizon = AtSst - Atab
                aSSTx = Sst * Math.Sin(anglehorizon)
                BSSTy = Sst * Math.Cos(anglehorizon)
                cSSTz = Math.Sqrt(Math.Abs(aSSTx) ^ 2 + Sd ^ 2)

                'Calcul de l'angle AngleAbsAPK:
                angleAbsAPK = Math.Abs(Math.Atan(cSSTz / BSSTy))

                If Math.Abs((RécupPosStyle * (JP_Pi / 180)) - Gisement) >= JP_90 Then
                    angleAbsAPK = JP_Pi - angleAbsAPK
                End If

                ' Subtracts EpsilonRad1 as the EST variant does.
                IncrementEpsil = angleAbsAPK - EpsilonRad1
                distancergyDBR = (cSSTz * (Math.Tan(IncrementEpsil))) + BSSTy
                PtSstY = distancergyDBR * Math.Cos(Gisement)


                If DébutTrouvé = False Then

                    If PtSstY < ySd + 0.000001 Then
                        HItaliq(HeureItali, 0).NH = 24 - HeureItali
                        HItaliq(HeureItali, 0).x1 = distancergyDBR * Math.Sin(Gisement)
                        HItaliq(HeureItali, 0).y1 = distancergyDBR * Math.Cos(Gisement)
                        DébutTrouvé = True
                    End If

                    If (anglefin < LGminRad) Then
                        HItaliq(HeureItali, 0).NH = Nothing
                        HItaliq(HeureItali, 0).x1 = Nothing
                        HItaliq(HeureItali, 0).y1 = Nothing
                        DébutTrouvé = False
                    End If

                    If anglefin > LGmaxRad Then
                        HItaliq(HeureItali, 0).NH = Nothing
                        HItaliq(HeureItali, 0).x1 = Nothing
                        HItaliq(HeureItali, 0).y1 = Nothing
                        DébutTrouvé = False
                    End If

                    ' This variant also rejects a start whose distance is negative, besides the
                    ' window, LimRDec and distance-plus-BSSTy checks.
                    If distancergyDBR < 0 Then
                        HItaliq(HeureItali, 0).NH = Nothing
                        HItaliq(HeureItali, 0).x1 = Nothing
                        HItaliq(HeureItali, 0).y1 = Nothing
                        DébutTrouvé = False
                    End If

                    If distancergyDBR > LimRDec Then
                        HItaliq(HeureItali, 0).NH = Nothing
                        HItaliq(HeureItali, 0).x1 = Nothing
                        HItaliq(HeureItali, 0).y1 = Nothing
                        DébutTrouvé = False
                    End If

                    If distancergyDBR + BSSTy < 0 Then
                        HItaliq(HeureItali, 0).NH = Nothing
                        HItaliq(HeureItali, 0).x1 = Nothing
                        HItaliq(HeureItali, 0).y1 = Nothing
                        DébutTrouvé = False
                    End If


                End If

                If DébutTrouvé = True Then

                    ' Only a distance beyond LimRDec stops the sweep after the start; every later
                    ' accepted step moves the end and midpoint.
                    If distancergyDBR > LimRDec Then
                        Exit For
                    End If

                    If PtSstY < ySd + 0.000001 Then
                        HItaliq(HeureItali, 1).NH = 24 - HeureItali
                        HItaliq(HeureItali, 1).x2 = distancergyDBR * Math.Sin(Gisement)
                        HItaliq(HeureItali, 1).y2 = distancergyDBR * Math.Cos(Gisement)
                        HItaliq(HeureItali, 0).Nx = HItaliq(HeureItali, 0).x1 + ((HItaliq(HeureItali, 1).x2 - HItaliq(HeureItali, 0).x1) / 2)
                        HItaliq(HeureItali, 0).Ny = HItaliq(HeureItali, 0).y1 + ((HItaliq(HeureItali, 1).y2 - HItaliq(HeureItali, 0).y1) / 2)
                    End If

                End If

            Next

        Next

        ' Blanks rows whose two ends coincide, including rows never filled.
        For HeureItali As Integer = 0 To 24

            If (HItaliq(HeureItali, 0).x1 = HItaliq(HeureItali, 1).x2) And (HItaliq(HeureItali, 0).y1 = HItaliq(HeureItali, 1).y2) Then
                HItaliq(HeureItali, 0).NH = Nothing
                HItaliq(HeureItali, 0).x1 = Nothing
                HItaliq(HeureItali, 0).y1 = Nothing
                HItaliq(HeureItali, 1).NH = Nothing
                HItaliq(HeureItali, 1).x2 = Nothing
                HItaliq(HeureItali, 1).y2 = Nothing
            End If

        Next

        ' Trims the finished table only when FlagCalculTableOk is True.
        If FlagCalculTableOk = True Then TrimITALIQUES()

    End Sub

End Class
