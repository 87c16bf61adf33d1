' Computes the italic hour lines for a dial whose centre is inaccessible, and where a line through
' that centre meets the drawing edges. Each of the four hour-line routines sweeps the declination
' between −Epsilon·JP_GR and +Epsilon·JP_GR in 189 steps. For each of 25 hours (J = 0..24,
' labelled 24 − J) it derives an hour angle, the line bearing Gisement and the distance Ss0 from
' the centre. It keeps the first point that passes its filters in HItaliq(J, 0) and the last in
' HItaliq(J, 1). The points are then mirrored in x, shifted by XcentreINAC/YcentreINAC and given a
' label midpoint, and TrimITALIQ runs last. The abCENTREposition routines choose edges from the
' band Azimuth falls in between the GisCentre bounds and write xPA, yPA, xPB, yPB.
Option Strict Off
Option Explicit On
Imports System.Math
Partial Public Class FrmCentreInaccessible
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sweeps the declination upward and adds it to the style angle (Dd = L + declination). A start
    ''' is rejected below LimiteHorizon, behind the style (Ss0 + Sh &lt; 0), for J &gt; 12 with a
    ''' bearing under JP_Pi, or past the day's whole hours.
    ''' </summary>
    Private Sub SUDestHeuresITALIQUES()

        Dim N37Rad As Double
        Dim tang39 As Double
        Dim EpsiRad As Double
        Dim DeclBoucleRad As Double
        Dim Zy1 As Double
        Dim Zy2 As Double
        Dim R3 As Double
        Dim Sd As Double
        Dim Se As Double
        Dim Se1 As Double
        Dim Ssd As Double
        Dim Sh As Double
        Dim Dd As Double
        Dim L As Double
        Dim J As Integer
        Dim BoucleUn As Integer
        Dim NbHeures As Integer
        Dim T As Double
        Dim Ss0 As Double
        Dim ZZ1 As Single
        Dim SstRad As Double
        Dim SdRad As Double
        Dim CoderDépart As Boolean
        Dim Az As Double

        N37Rad = RécupLat
        tang39 = Tan(N37Rad)
        EpsiRad = -Epsilon * JP_GR
        DeclBoucleRad = EpsiRad
        SstRad = -AtSst
        Az = 360 - RécupPosStyle
        ' Points are kept only while ZZ1, the ordinate of the point, stays below Horizon + 0.001.
        ' This limit comes from the sub-style length projected by its angle.
        Horizon = Abs(SousStyleinac * Cos(SstRad))
        ' ReDim without Preserve clears the array, so no line from an earlier run survives. Only
        ' rows 0..24 and columns 0 and 1 are filled.
        ReDim HItaliq(25, 2)

        For J = 0 To 24     ' 25 heures
            CoderDépart = False
            For BoucleUn = 0 To 188

                ' 0.0043633231299858195 is a quarter degree in radians, so the 188 steps span 47
                ' degrees from the starting declination.
                DeclBoucleRad = EpsiRad + 0.0043633231299858195 * BoucleUn
                ' The last step is pinned exactly to +Epsilon·JP_GR, so the sweep ends on the
                ' bound whatever the step sum gives.
                If BoucleUn = 188 Then DeclBoucleRad = Epsilon * JP_GR

                ' The product tan(lat)·tan(decl) must stay within [−1, 1] for Acos to return a
                ' real angle. Zy1 and Zy2 are then symmetric about 180 degrees.
                CosAnho = tang39 * Tan(DeclBoucleRad)
                Zy1 = Acos(CosAnho) * JP_RDD
                Zy2 = 360 - Acos(CosAnho) * JP_RDD
                R3 = 15
                ' Whole 15-degree hours between the two angles. For example, Acos = 60° gives Zy1
                ' = 60 and Zy2 = 300, so NbHeures = Fix(240 / 15) = 16.
                NbHeures = CInt(Fix((Zy2 - Zy1) / R3))
                T = (Zy1 + Zy2) / 2 * JP_DDR
                ' Hour angle counted back from Zy2 by 15 degrees per J. With Zy2 = 300 and J = 3,
                ' Sd = 255 degrees, converted to radians.
                Sd = Zy2 * JP_DDR - R3 * J * JP_DDR
                Se1 = 1 / Tan(T)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                T = Atan(TanAtab)
                ' Cotangent of the hour angle feeds the table-angle formula together with the
                ' shared CosLat, CosDec, SinDec and SinLat values.
                CotAnHo = 1 / Tan(Sd)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Atan(TanAtab)
                ' Here Origine is combined with Atab in degrees before converting the result back
                ' to radians.
                Gisement = (Origine - Atab * JP_RDD) * JP_DDR
                ' Distance below which a point counts as under the lower edge. It is DeltaHorizon
                ' stretched by 1/cos(Atab), less BordBas.
                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab)) - BordBas

                ' Angle between the hour line and the sub-style. Ssd and Sh split the sub-style
                ' length across and along the line, and Se adds the right-style height.
                SdRad = SstRad - Atab
                Ssd = SousStyleinac * Sin(SdRad)
                Sh = SousStyleinac * Cos(SdRad)
                Se = Sqrt(Abs(Ssd) ^ 2 + StyleDroitinac ^ 2)
                L = Abs(Atan(Se / Sh))
                ' When the bearing lies 90 degrees or more from the style azimuth Az, the
                ' elevation L is taken from the other side (π − L).
                If Abs(Az * JP_DDR - Gisement) >= JP_90 Then L = JP_Pi - L
                Dd = L + DeclBoucleRad
                ' Distance from the centre along the hour line where the current declination meets
                ' it: Se·tan(L ± declination) plus the along-line offset Sh.
                Ss0 = Se * Tan(Dd) + Sh
                ZZ1 = Ss0 * Cos(Gisement)
                ' While no start is set, each later test can cancel the acceptance made by the
                ' horizon test, so the last failing test wins.
                If CoderDépart = False Then
                    If ZZ1 < Horizon + 0.001 Then
                        HItaliq(J, 0).NH = 24 - J
                        HItaliq(J, 0).x1 = Ss0 * Sin(Gisement)
                        HItaliq(J, 0).y1 = Ss0 * Cos(Gisement)
                        CoderDépart = True
                    End If
                    If Ss0 < LimiteHorizon Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False
                    End If
                    If Ss0 + Sh < 0 Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False
                    End If
                    If J > 12 And Gisement < JP_Pi Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False
                    End If
                    If J > NbHeures Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False
                    End If
                End If
                ' This also runs in the same step that set the start, so a line can begin and end
                ' on one point. Exit For ends the sweep for this hour only.
                If CoderDépart = True Then
                    If J > NbHeures Then
                        Exit For
                    End If
                    If Ss0 < 0 Then Exit For
                    If Ss0 < LimiteHorizon Then Exit For
                    If ZZ1 < Horizon + 0.001 Then
                        HItaliq(J, 1).NH = 24 - J
                        HItaliq(J, 1).x2 = Ss0 * Sin(Gisement)
                        HItaliq(J, 1).y2 = Ss0 * Cos(Gisement)
                    End If
                End If

            Next BoucleUn

        Next J
        ' Converts the kept points to drawing space: x is mirrored and both axes are offset by the
        ' inaccessible centre. Nx/Ny hold the segment midpoint.
        For J = 0 To 24
            ' Nothing is the default value of NH's type and serves as the "no line" marker set by
            ' the rejection tests.
            If HItaliq(J, 0).NH <> Nothing Then
                HItaliq(J, 0).x1 = -HItaliq(J, 0).x1 + CSng(XcentreINAC)
                HItaliq(J, 0).y1 = HItaliq(J, 0).y1 + CSng(YcentreINAC)
                HItaliq(J, 1).x2 = -HItaliq(J, 1).x2 + CSng(XcentreINAC)
                HItaliq(J, 1).y2 = HItaliq(J, 1).y2 + CSng(YcentreINAC)
                HItaliq(J, 0).Nx = HItaliq(J, 0).x1 + (HItaliq(J, 1).x2 - HItaliq(J, 0).x1) / 2
                HItaliq(J, 0).Ny = HItaliq(J, 0).y1 + (HItaliq(J, 1).y2 - HItaliq(J, 0).y1) / 2
            End If
        Next J

        ' Runs after the coordinates are already in drawing space.
        TrimITALIQ()

    End Sub
    ''' <summary>
    ''' Sweeps the declination upward but subtracts it from the style angle. The hour count comes
    ''' from the LGminRad..LGmaxRad span instead of the day length. Starts are kept only while Sd
    ''' lies inside that span and the point is not behind the style.
    ''' </summary>
    Private Sub SUDestHeuresITALIQUESest()

        Dim N37Rad As Double
        Dim tang39 As Double
        Dim EpsiRad As Double
        Dim DeclBoucleRad As Double
        Dim Zy1 As Double
        Dim Zy2 As Double
        Dim R3 As Double
        Dim Sd As Double
        Dim Se As Double
        Dim Ssd As Double
        Dim Sh As Double
        Dim Dd As Double
        Dim L As Double
        Dim J As Integer
        Dim BoucleUn As Integer
        Dim Ss0 As Double
        Dim ZZ1 As Single
        Dim CoderDépart As Boolean
        Dim NbHeures As Integer
        Dim SdRad As Double
        Dim Az As Double

        N37Rad = RécupLat
        tang39 = Tan(N37Rad)
        EpsiRad = -Epsilon * JP_GR
        Az = 360 - RécupPosStyle
        Horizon = Abs(SousStyleinac * Cos(AtSst))
        ' Reset here; it is then reassigned per step from the sign of Atab and the half-turn of
        ' Sd.
        Origine = 0
        ReDim HItaliq(25, 2)

        For J = 0 To 24     ' 25 heures
            CoderDépart = False
            For BoucleUn = 0 To 188

                DeclBoucleRad = EpsiRad + 0.0043633231299858195 * BoucleUn
                If BoucleUn = 188 Then DeclBoucleRad = Epsilon * JP_GR

                CosAnho = tang39 * Tan(DeclBoucleRad)
                Zy1 = Acos(CosAnho) * JP_RDD
                Zy2 = 360 - Acos(CosAnho) * JP_RDD
                R3 = 15
                ' For example, a span of 120 degrees gives Fix(120 / 15) = 8 hours.
                NbHeures = CInt(Fix((LGmaxRad - LGminRad) * JP_RDD / R3))
                Sd = Zy2 * JP_DDR - R3 * J * JP_DDR
                CotAnHo = 1 / Tan(Sd)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Atan(TanAtab)
                ' Atab ≥ 0 takes origin 0 and Atab < 0 takes π. Past the half-turn (Sd > π), a
                ' positive Atab also moves to origin π.
                If Atab >= 0 Then Origine = 0
                If Atab < 0 Then Origine = JP_Pi
                If Sd > JP_Pi And Atab > 0 Then Origine = JP_Pi
                Gisement = Origine + Atab
                ' Atab is brought into the same half-turn as Gisement before the sub-style angle
                ' is taken. For example, −0.3 becomes π − 0.3.
                If Atab < 0 Then Atab = Atab + JP_Pi
                If Sd > JP_Pi And Atab > 0 Then Atab = Atab + JP_Pi
                SdRad = AtSst - Atab
                Ssd = SousStyleinac * Sin(SdRad)
                Sh = SousStyleinac * Cos(SdRad)
                Se = Sqrt(Abs(Ssd) ^ 2 + StyleDroitinac ^ 2)
                L = Abs(Atan(Se / Sh))
                If Abs(Az * JP_DDR - Gisement) >= JP_90 Then L = JP_Pi - L
                Dd = L - DeclBoucleRad
                Ss0 = Se * Tan(Dd) + Sh
                ZZ1 = Ss0 * Cos(Gisement)
                If CoderDépart = False Then
                    If ZZ1 < Horizon + 0.001 Then
                        HItaliq(J, 0).NH = 24 - J
                        HItaliq(J, 0).x1 = Ss0 * Sin(Gisement)
                        HItaliq(J, 0).y1 = Ss0 * Cos(Gisement)
                        CoderDépart = True
                    End If
                    If Sd < LGminRad Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False
                    End If
                    If Sd > LGmaxRad Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False
                    End If
                    If Ss0 + Sh < 0 Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False
                    End If
                End If
                If CoderDépart = True Then
                    If Ss0 < 0 Then Exit For
                    If ZZ1 < Horizon + 0.001 Then
                        HItaliq(J, 0).NH = 24 - J
                        HItaliq(J, 1).x2 = Ss0 * Sin(Gisement)
                        HItaliq(J, 1).y2 = Ss0 * Cos(Gisement)
                        ' The midpoint is recomputed anyway in the final pass once both ends are
                        ' offset.
                        HItaliq(J, 0).Nx = HItaliq(J, 0).x1 + (HItaliq(J, 1).x2 - HItaliq(J, 0).x1) / 2
                        HItaliq(J, 0).Ny = HItaliq(J, 0).y1 + (HItaliq(J, 1).y2 - HItaliq(J, 0).y1) / 2
                    End If


                End If
            Next BoucleUn

        Next J
        For J = 0 To 24
            If HItaliq(J, 0).NH <> Nothing Then
                HItaliq(J, 0).x1 = -HItaliq(J, 0).x1 + CSng(XcentreINAC)
                HItaliq(J, 0).y1 = HItaliq(J, 0).y1 + CSng(YcentreINAC)
                HItaliq(J, 1).x2 = -HItaliq(J, 1).x2 + CSng(XcentreINAC)
                HItaliq(J, 1).y2 = HItaliq(J, 1).y2 + CSng(YcentreINAC)
                HItaliq(J, 0).Nx = HItaliq(J, 0).x1 + (HItaliq(J, 1).x2 - HItaliq(J, 0).x1) / 2
                HItaliq(J, 0).Ny = HItaliq(J, 0).y1 + (HItaliq(J, 1).y2 - HItaliq(J, 0).y1) / 2
            End If
        Next J

        TrimITALIQ()

    End Sub
    ''' <summary>
    ''' Sweeps the declination downward from +Epsilon·JP_GR. It adds filters against the first hour
    ''' LH, early hours with a bearing past JP_Pi, and a table angle growing past T. It also stops a
    ''' line when its end starts moving away in both x and y.
    ''' </summary>
    Private Sub SUDouestHeuresITALIQUES()

        Dim N37Rad As Double
        Dim tang39 As Double
        Dim EpsiRad As Double
        Dim DeclBoucleRad As Double
        Dim Zy1 As Double
        Dim Zy2 As Double
        Dim R3 As Double
        Dim Sd As Double
        Dim Se As Double
        Dim Se1 As Double
        Dim Ssd As Double
        Dim Sh As Double
        Dim Dd As Double
        Dim L As Double
        Dim J As Integer
        Dim BoucleUn As Integer
        Dim NbHeures As Integer
        Dim T As Double
        Dim Ss0 As Double
        Dim ZZ1 As Double
        Dim LH As Double
        Dim X1AVANT As Single
        Dim Y1AVANT As Single
        Dim CoderDépart As Boolean
        Dim SstRad As Double
        Dim SdRad As Double
        Dim Az As Double

        N37Rad = RécupLat
        tang39 = Tan(N37Rad)
        EpsiRad = Epsilon * JP_GR
        DeclBoucleRad = EpsiRad
        SstRad = -AtSst
        Az = (360 - RécupPosStyle)
        Horizon = Abs(SousStyleinac * Cos(SstRad))
        ' Rounds PremiereHeure up to the next quarter degree strictly above it, then converts to
        ' radians. For 37.3: Int(37.3/15)·15 = 30, Int(7.3·4) + 1 = 30, 30·0.25 = 7.5, so LH =
        ' 37.5°. For 37.5 the result is 37.75°.
        LH = ((Int((PremiereHeure - Int(PremiereHeure / 15) * 15) * 4) + 1) * 0.25 + Int(PremiereHeure / 15) * 15) * JP_DDR
        ReDim HItaliq(25, 2)

        For J = 0 To 24     ' 25 heures
            CoderDépart = False
            For BoucleUn = 0 To 188

                ' Steps downward by a quarter degree, so Epsilon·JP_GR is the first declination
                ' and −Epsilon·JP_GR the last.
                DeclBoucleRad = EpsiRad - 0.0043633231299858195 * BoucleUn
                If BoucleUn = 188 Then DeclBoucleRad = -Epsilon * JP_GR

                CosAnho = tang39 * Tan(DeclBoucleRad)
                Zy1 = Acos(CosAnho) * JP_RDD
                Zy2 = 360 - Acos(CosAnho) * JP_RDD
                R3 = 15
                NbHeures = CInt(Fix((Zy2 - Zy1) / R3))
                T = (Zy1 + Zy2) / 2 * JP_DDR
                Sd = Zy2 * JP_DDR - R3 * J * JP_DDR
                Se1 = 1 / Tan(T)
                ' T is taken before CotAnHo is refreshed, so it holds the table angle from the
                ' previous step's cotangent. The filter further down compares against it.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                T = Atan(TanAtab)
                CotAnHo = 1 / Tan(Sd)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Atan(TanAtab)
                Gisement = (Origine - Atab * JP_RDD) * JP_DDR
                SdRad = SstRad - Atab
                Ssd = SousStyleinac * Sin(SdRad)
                Sh = SousStyleinac * Cos(SdRad)
                Se = Sqrt(Abs(Ssd) ^ 2 + StyleDroitinac ^ 2)
                L = Abs(Atan(Se / Sh))
                If Abs(Az * JP_DDR - Gisement) >= JP_90 Then L = JP_Pi - L
                Dd = L + DeclBoucleRad
                Ss0 = Se * Tan(Dd) + Sh
                ZZ1 = Ss0 * Cos(Gisement)
                If CoderDépart = False Then
                    If ZZ1 < Horizon + 0.001 Then
                        HItaliq(J, 0).NH = 24 - J
                        HItaliq(J, 0).x1 = Ss0 * Sin(Gisement)
                        HItaliq(J, 0).y1 = Ss0 * Cos(Gisement)
                        ' The last recorded point, against which the next end point is compared.
                        X1AVANT = HItaliq(J, 0).x1
                        Y1AVANT = HItaliq(J, 0).y1
                        CoderDépart = True
                    End If
                    If Ss0 + Sh < 0 Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False
                    End If
                    ' Hours whose angle falls before LH never start a line.
                    If Sd < LH Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False
                    End If
                    If J < 6 And Gisement > JP_Pi Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False
                    End If
                    ' After the first five steps, a start with a bearing under JP_Pi is dropped if
                    ' its table angle exceeds the value T from the previous step.
                    If BoucleUn > 4 And Gisement < JP_Pi Then
                        If Atab > T Then

                            HItaliq(J, 0).NH = Nothing
                            HItaliq(J, 0).x1 = 0.0
                            HItaliq(J, 0).y1 = 0.0
                            CoderDépart = False
                        End If
                    End If
                    If J > NbHeures Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False
                    End If
                End If
                If CoderDépart = True Then
                    If J > NbHeures Then
                        Exit For
                    End If
                    If Ss0 < 0 Then Exit For

                    If ZZ1 < Horizon + 0.001 Then
                        HItaliq(J, 1).NH = 24 - J
                        HItaliq(J, 1).x2 = Ss0 * Sin(Gisement)
                        HItaliq(J, 1).y2 = Ss0 * Cos(Gisement)
                    End If
                    ' If the new end moved up in both x and y compared with the previous point,
                    ' the line is cut at that previous point and the sweep stops. Otherwise the
                    ' current point becomes the end and the new reference.
                    If HItaliq(J, 1).x2 > X1AVANT And HItaliq(J, 1).y2 > Y1AVANT Then
                        HItaliq(J, 1).NH = 24 - J
                        HItaliq(J, 1).x2 = X1AVANT
                        HItaliq(J, 1).y2 = Y1AVANT
                        Exit For
                    Else

                        HItaliq(J, 1).NH = 24 - J
                        HItaliq(J, 1).x2 = Ss0 * Sin(Gisement)
                        HItaliq(J, 1).y2 = Ss0 * Cos(Gisement)
                        X1AVANT = HItaliq(J, 1).x2
                        Y1AVANT = HItaliq(J, 1).y2

                    End If
                End If
            Next BoucleUn

        Next J
        For J = 0 To 24
            If HItaliq(J, 0).NH <> Nothing Then
                HItaliq(J, 0).x1 = -HItaliq(J, 0).x1 + CSng(XcentreINAC)
                HItaliq(J, 0).y1 = HItaliq(J, 0).y1 + CSng(YcentreINAC)
                HItaliq(J, 1).x2 = -HItaliq(J, 1).x2 + CSng(XcentreINAC)
                HItaliq(J, 1).y2 = HItaliq(J, 1).y2 + CSng(YcentreINAC)
                HItaliq(J, 0).Nx = HItaliq(J, 0).x1 + (HItaliq(J, 1).x2 - HItaliq(J, 0).x1) / 2
                HItaliq(J, 0).Ny = HItaliq(J, 0).y1 + (HItaliq(J, 1).y2 - HItaliq(J, 0).y1) / 2
            End If
        Next J

        TrimITALIQ()

    End Sub
    ''' <summary>
    ''' Sweeps the declination upward and subtracts it from the style angle, with the origin at
    ''' JP_Pi by default. Starts are kept only for Sd within LGminRad..LGmaxRad, a non-negative Ss0
    ''' and a point not behind the style.
    ''' </summary>
    Private Sub SUDouestHeuresITALIQUESouest()

        Dim N37Rad As Double
        Dim tang39 As Double
        Dim EpsiRad As Double
        Dim DeclBoucleRad As Double
        Dim Zy1 As Double
        Dim Zy2 As Double
        Dim R3 As Double
        Dim Sd As Double
        Dim Se As Double
        Dim Ssd As Double
        Dim Sh As Double
        Dim Dd As Double
        Dim L As Double
        Dim J As Integer
        Dim BoucleUn As Integer
        Dim Ss0 As Double
        Dim ZZ1 As Single
        Dim CoderDépart As Boolean
        Dim NbHeures As Integer
        Dim SdRad As Double
        Dim Az As Double

        N37Rad = RécupLat
        tang39 = Tan(N37Rad)
        EpsiRad = -Epsilon * JP_GR
        Az = (360 - RécupPosStyle)

        ' Reassigned per step, from the half-turn of Sd and the sign of Atab.
        Origine = JP_Pi
        ReDim HItaliq(25, 2)

        For J = 0 To 24     ' 25 heures
            CoderDépart = False
            For BoucleUn = 0 To 188

                DeclBoucleRad = EpsiRad + 0.0043633231299858195 * BoucleUn
                If BoucleUn = 188 Then DeclBoucleRad = Epsilon * JP_GR
                CosAnho = tang39 * Tan(DeclBoucleRad)

                Zy1 = Acos(CosAnho) * JP_RDD
                Zy2 = 360 - Acos(CosAnho) * JP_RDD
                R3 = 15
                ' Hour count comes from the LGminRad..LGmaxRad span in 15-degree steps, not from
                ' the day length.
                NbHeures = CInt(Fix((LGmaxRad - LGminRad) * JP_RDD / R3))
                Sd = Zy2 * JP_DDR - R3 * J * JP_DDR
                CotAnHo = 1 / Tan(Sd)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Atan(TanAtab)
                ' At exactly Sd = π, Atab is shifted by 0.0003 rad and π is added to it further
                ' down.
                If Sd = JP_Pi Then
                    Atab = Atab + 0.0003
                    Origine = JP_Pi
                End If
                ' Atab < 0 gives origin π before the half-turn and jp_360 after it. A non-negative
                ' Atab always gives π.
                If Sd < JP_Pi And Atab < 0 Then Origine = JP_Pi
                If Sd > JP_Pi And Atab < 0 Then Origine = jp_360
                If Atab >= 0 Then Origine = JP_Pi
                Gisement = Origine + Atab
                ' For Sd ≤ π, these two steps leave a positive Atab unchanged: 0.4 becomes 0.4 − π
                ' and then 0.4 again. For Sd > π, the value 0.4 − π is kept.
                If Atab > 0 Then Atab = -(JP_Pi - Atab)
                If Sd <= JP_Pi And Atab < 0 Then Atab = Atab + JP_Pi
                If Sd = JP_Pi Then Atab = Atab + JP_Pi

                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))
                SdRad = AtSst - Atab
                Ssd = SousStyleinac * Sin(SdRad)
                Sh = SousStyleinac * Cos(SdRad)
                Se = Sqrt(Abs(Ssd) ^ 2 + StyleDroitinac ^ 2)
                L = Abs(Atan(Se / Sh))
                If Abs(Az * JP_DDR - Gisement) >= JP_90 Then L = JP_Pi - L
                Dd = L - DeclBoucleRad
                Ss0 = Se * Tan(Dd) + Sh
                ZZ1 = Ss0 * Cos(Gisement)
                If CoderDépart = False Then
                    ' Horizon is not assigned in this routine. The value last stored in the shared
                    ' field is used.
                    If ZZ1 < Horizon + 0.001 Then
                        HItaliq(J, 0).NH = 24 - J
                        HItaliq(J, 0).x1 = Ss0 * Sin(Gisement)
                        HItaliq(J, 0).y1 = Ss0 * Cos(Gisement)
                        CoderDépart = True
                    End If
                    If Sd < LGminRad Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False

                    End If
                    If Sd > LGmaxRad Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False
                    End If
                    ' Unlike the other routines, a negative distance cancels a start directly.
                    If Ss0 < 0 Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False
                    End If
                    If Ss0 + Sh < 0 Then
                        HItaliq(J, 0).NH = Nothing
                        HItaliq(J, 0).x1 = 0.0
                        HItaliq(J, 0).y1 = 0.0
                        CoderDépart = False
                    End If


                End If
                If CoderDépart = True Then
                    If Ss0 < 0 Then Exit For
                    If ZZ1 < Horizon + 0.001 Then
                        HItaliq(J, 1).NH = 24 - J
                        HItaliq(J, 1).x2 = Ss0 * Sin(Gisement)
                        HItaliq(J, 1).y2 = Ss0 * Cos(Gisement)
                        HItaliq(J, 0).Nx = HItaliq(J, 0).x1 + (HItaliq(J, 1).x2 - HItaliq(J, 0).x1) / 2
                        HItaliq(J, 0).Ny = HItaliq(J, 0).y1 + (HItaliq(J, 1).y2 - HItaliq(J, 0).y1) / 2
                    End If

                End If

            Next BoucleUn

        Next J
        For J = 0 To 24
            If HItaliq(J, 0).NH <> Nothing Then
                HItaliq(J, 0).x1 = -HItaliq(J, 0).x1 + CSng(XcentreINAC)
                HItaliq(J, 0).y1 = HItaliq(J, 0).y1 + CSng(YcentreINAC)
                HItaliq(J, 1).x2 = -HItaliq(J, 1).x2 + CSng(XcentreINAC)
                HItaliq(J, 1).y2 = HItaliq(J, 1).y2 + CSng(YcentreINAC)
                HItaliq(J, 0).Nx = HItaliq(J, 0).x1 + (HItaliq(J, 1).x2 - HItaliq(J, 0).x1) / 2
                HItaliq(J, 0).Ny = HItaliq(J, 0).y1 + (HItaliq(J, 1).y2 - HItaliq(J, 0).y1) / 2
            End If
        Next J

        TrimITALIQ()

    End Sub
    ''' <summary>
    ''' Picks the drawing edges met by the line from the inaccessible centre at bearing Azimuth. PA
    ''' lands on the x = 0 or y = 0 edge, and PB on the y = yBy or x = xDx edge. A bearing outside
    ''' (GisCentreB, GisCentreD) zeroes all four coordinates.
    ''' </summary>
    Private Sub abCENTREposition1()

        If Azimuth <= GisCentreB Or Azimuth >= GisCentreD Then
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
        Else
            ' Between GisCentreB and GisCentreA, PA sits on x = 0. PB sits on y = yBy up to
            ' GisCentreC and on x = xDx beyond it.
            If Azimuth > GisCentreB And Azimuth <= GisCentreA Then
                xPA = 0
                yPA = YcentreINAC + (xAx - XcentreINAC) * Tan(JP_90 - Azimuth)
                If Azimuth <= GisCentreC Then
                    xPB = XcentreINAC + (yBy - YcentreINAC) * Tan(Azimuth)
                    yPB = yBy
                End If
                If Azimuth > GisCentreC Then

                    xPB = xDx
                    yPB = YcentreINAC + (xDx - XcentreINAC) * Tan(JP_90 - Azimuth)
                End If
            End If
            ' Between GisCentreA and GisCentreD, PA moves to the y = 0 edge. PB uses the same
            ' GisCentreC split.
            If Azimuth > GisCentreA And Azimuth < GisCentreD Then
                xPA = XcentreINAC + (0 - YcentreINAC) * Tan(Azimuth)
                yPA = 0

                If Azimuth <= GisCentreC Then
                    xPB = XcentreINAC + (yBy - YcentreINAC) * Tan(Azimuth)
                    yPB = yBy
                End If
                If Azimuth > GisCentreC Then
                    xPB = xDx
                    yPB = YcentreINAC + (xDx - XcentreINAC) * Tan(JP_90 - Azimuth)
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Same edge search with a different band order: bearings outside (GisCentreB, GisCentreA) give
    ''' all zeros. Results go to the same shared xPA, yPA, xPB, yPB.
    ''' </summary>
    Private Sub abCENTREposition2()

        If Azimuth <= GisCentreB Or Azimuth >= GisCentreA Then
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
        Else
            If Azimuth > GisCentreB And Azimuth <= GisCentreC Then
                xPA = 0
                yPA = YcentreINAC + (xAx - XcentreINAC) * Tan(JP_90 - Azimuth)
                xPB = XcentreINAC + (yBy - YcentreINAC) * Tan(Azimuth)
                yPB = yBy
            End If

            ' Between GisCentreC and GisCentreD, PA is on x = 0 and PB on x = xDx. The slope term
            ' switches at JP_90 from Tan(JP_90 − Azimuth) to the subtracted Tan(Azimuth − JP_90).
            If Azimuth > GisCentreC And Azimuth <= GisCentreD Then

                If Azimuth <= JP_90 Then
                    xPA = 0
                    yPA = YcentreINAC + (0 - XcentreINAC) * Tan(JP_90 - Azimuth)
                    xPB = xDx
                    yPB = YcentreINAC + (xCx - XcentreINAC) * Tan(JP_90 - Azimuth)
                End If
                If Azimuth > JP_90 Then
                    xPA = 0
                    yPA = YcentreINAC - (0 - XcentreINAC) * Tan(Azimuth - JP_90)
                    xPB = xDx
                    yPB = YcentreINAC - (xCx - XcentreINAC) * Tan(Azimuth - JP_90)
                End If
            End If
            ' Between GisCentreD and GisCentreA, PB moves to the y = 0 edge, found through
            ' Tan(JP_Pi − Azimuth).
            If Azimuth > GisCentreD And Azimuth < GisCentreA Then
                xPA = 0
                yPA = YcentreINAC - (0 - XcentreINAC) * Tan(Azimuth - JP_90)
                xPB = XcentreINAC + YcentreINAC * Tan(JP_Pi - Azimuth)
                yPB = 0
            End If

        End If


    End Sub

End Class
