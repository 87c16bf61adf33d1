Partial Public Class FrmCentreInaccessible
    Inherits Form

    ''' <summary>
    ''' Sweeps the declination upward from -Epsilon·π/200 and adds it to the style angle (AtObs =
    ''' NewAlpha + DecReduite); it sets neither Origine nor Horizon, so it uses whatever values
    ''' those shared fields already hold.
    ''' </summary>
    Private Sub NORDestHeuresITALIQUES()

        Dim ConvRADdeg As Double = 180 / JP_Pi 'Coefficient de conversion radians -> degrés
        Dim ConvdegRAD As Double = JP_Pi / 180 'Coefficient de conversion degrés -> radians

        Dim TanFiLat As Double = Math.Tan(RécupLat)
        Dim Declinaison As Double = -Epsilon * (JP_Pi / 200)
        Dim DecReduite As Double = Declinaison
        Dim DTrav As Double
        Dim ArcL As Double
        Dim Pas As Double
        ' Declination step of 0.25° in radians; steps 0..187 add at most 187 × 0.25 = 46.75°, and
        ' step 188 is pinned to +Epsilon·π/200 so every sweep ends exactly on the upper bound.
        Dim PasRad As Double = 0.25 * ConvdegRAD
        Dim TempRad As Double  'Provisoire
        Dim AngleHoraire As Double
        Dim Hginac As Single
        Dim LatInterRad As Double

        ' ReDim without Preserve discards the previous table; only rows 0 to 24 are used, column 0
        ' for the start and label, column 1 for the end.
        ReDim HItaliq(25, 2)

        Pas = 15.0#

        For i1 As Integer = 0 To 24

            ' TrouveH stays False until a start point for this hour has been accepted; after that
            ' only the end point moves.
            Dim TrouveH As Boolean = False

            For i2 As Integer = 0 To 188
                DecReduite = Declinaison + PasRad * i2
                If i2 = 188 Then DecReduite = Epsilon * (JP_Pi / 200)
                ' tan(latitude)·tan(declination) is the cosine of the arc; Math.Acos returns NaN
                ' when its magnitude exceeds 1. Worked number: a product of 0 gives DTrav = 90°,
                ' ArcL = 270° and NbrPasi3 = Fix(180 / 15) = 12, so rows above 12 are cancelled
                ' below.
                CosAnho = TanFiLat * Math.Tan(DecReduite)
                DTrav = Math.Acos(CosAnho) * ConvRADdeg
                ArcL = (360 - Math.Acos(CosAnho) * ConvRADdeg)
                Dim NbrPasi3 As Integer = CInt(Fix((ArcL - DTrav) / Pas))
                TempRad = (DTrav + ArcL) / 2.0# * ConvdegRAD  'Rappel si TempRad >PI/ alors cot < 0 . Si  TempRad <PI / alors cot >0
                ' Hour angle in radians, 15° less per row from ArcL: with ArcL = 270° and i1 = 2
                ' it is 240°, about 4.19 rad.
                AngleHoraire = ArcL * ConvdegRAD - Pas * i1 * ConvdegRAD
                Dim Trouvercot As Double = 1.0# / Math.Tan(TempRad)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                TempRad = Math.Atan(TanAtab)
                ' Only this cotangent feeds the azimuth: TanAtab combines it with the shared
                ' latitude and declination sines and cosines, and Atan keeps Atab within (-π/2,
                ' π/2).
                CotAnHo = 1.0# / Math.Tan(AngleHoraire)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)

                ' Origine is taken in degrees here; Gisement is the angle measured from the y
                ' axis, since points are placed at x = r·sin(Gisement), y = r·cos(Gisement).
                Gisement = (Origine - Atab * ConvRADdeg) * ConvdegRAD
                ' Stored in the shared LimiteHorizon; a start whose LatInterRad falls below it is
                ' cancelled.
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab)) - BordBas

                ' Splits the sub-style length across and along the Atab direction; NewHypo joins
                ' the cross part with StyleDroitinac, and LatInterRad becomes the radial distance
                ' of the point.
                Dim DeltaVert As Double = AtSst - Atab
                Dim GrandV As Double = SousStyleinac * Math.Sin(DeltaVert)
                Dim SmallV As Double = SousStyleinac * Math.Cos(DeltaVert)

                Dim NewHypo As Double = Math.Sqrt(Math.Pow(Math.Abs(GrandV), 2) + Math.Pow(StyleDroitinac, 2))
                Dim NewAlpha As Double = Math.Abs(Math.Atan(NewHypo / SmallV))
                ' When Gisement lies a quarter turn or more from the style position, the angle is
                ' taken from the other side as π − NewAlpha.
                If Math.Abs(RécupPosStyle * ConvdegRAD - Gisement) >= JP_Pi / 2 Then NewAlpha = JP_Pi - NewAlpha
                Dim AtObs As Double = NewAlpha + DecReduite
                LatInterRad = NewHypo * Math.Tan(AtObs) + SmallV

                ' Vertical component of the point, compared with Horizon plus a 0.001 tolerance.
                Hginac = CSng(LatInterRad * Math.Cos(Gisement))
                ' Start search: a point under the horizon is recorded, but each test below can
                ' cancel it in the same iteration by clearing NH and zeroing x1, y1, so the search
                ' resumes at the next declination.
                If Not TrouveH Then
                    If Hginac < Horizon + 0.001 Then
                        ' The label counts down: row 0 is labelled "24" and row 24 "0".
                        HItaliq(i1, 0).NH = CType(24 - i1, String)
                        HItaliq(i1, 0).x1 = CSng(LatInterRad * Math.Sin(Gisement))
                        HItaliq(i1, 0).y1 = CSng(LatInterRad * Math.Cos(Gisement))
                        TrouveH = True
                    End If
                    If LatInterRad < LimiteHorizon Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If

                    If LatInterRad < 0 Or LatInterRad + SmallV < 0 Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If


                    ' Rows past 12 are dropped while Gisement is under π, and rows past NbrPasi3
                    ' are dropped in any direction.
                    If i1 > 12 And Gisement < JP_Pi Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If
                    If i1 > NbrPasi3 Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If
                End If

                ' Also runs in the iteration that accepted the start, so the end first equals the
                ' start and then follows each later point under the horizon; the row's sweep stops
                ' at the first point past NbrPasi3, behind the origin or inside LimiteHorizon.
                If TrouveH Then
                    If i1 > NbrPasi3 Then Exit For
                    If LatInterRad < 0 Then Exit For
                    If LatInterRad < LimiteHorizon Then Exit For
                    If Hginac < Horizon + 0.001 Then
                        HItaliq(i1, 1).NH = CType(24 - i1, String)
                        HItaliq(i1, 1).x2 = CSng(LatInterRad * Math.Sin(Gisement))
                        HItaliq(i1, 1).y2 = CSng(LatInterRad * Math.Cos(Gisement))
                    End If
                End If


            Next
        Next

        ' Only labelled rows are shifted to the dial centre; cancelled rows keep zeros. Nx, Ny sit
        ' halfway between the shifted ends, e.g. x1 = 10 and x2 = 30 give Nx = 20.
        For i1 As Integer = 0 To 24
            If HItaliq(i1, 0).NH <> Nothing Then
                HItaliq(i1, 0).x1 += CSng(XcentreINAC)
                HItaliq(i1, 0).y1 += CSng(YcentreINAC)
                HItaliq(i1, 1).x2 += CSng(XcentreINAC)
                HItaliq(i1, 1).y2 += CSng(YcentreINAC)
                HItaliq(i1, 0).Nx = CSng(HItaliq(i1, 0).x1 + (HItaliq(i1, 1).x2 - HItaliq(i1, 0).x1) / 2)
                HItaliq(i1, 0).Ny = CSng(HItaliq(i1, 0).y1 + (HItaliq(i1, 1).y2 - HItaliq(i1, 0).y1) / 2)
            End If
        Next

        ' Called after translation, so it works on final coordinates.
        TrimITALIQ()
    End Sub

    ''' <summary>
    ''' Unlike NORDestHeuresITALIQUES, resets Horizon and Origine, subtracts the declination, picks
    ''' the half-plane of Gisement from Atab's sign and the hour angle, and limits hours to
    ''' LGminRad..LGmaxRad instead of counting steps.
    ''' </summary>
    Private Sub NORDestHeuresITALIQUESest()

        'HORIZON
        Dim ConvRADdeg As Double = 180 / JP_Pi 'Coefficient de conversion radians -> degrés
        Dim ConvdegRAD As Double = JP_Pi / 180 'Coefficient de conversion degrés -> radians

        Dim TanFiLat As Double = Math.Tan(RécupLat)
        Dim Declinaison As Double = -Epsilon * (JP_Pi / 200)
        Dim DecReduite As Double
        Dim DTrav As Double
        Dim Pas As Double
        Dim PasRad As Double = 0.25 * ConvdegRAD
        Dim TempRad As Double  'Provisoire
        Dim Hginac As Single
        Dim LatInterRad As Double
        ' Horizon is overwritten with |SousStyleinac·cos(AtSst)|, the level under which points are
        ' kept.
        Horizon = Math.Abs(SousStyleinac * Math.Cos(AtSst))
        Origine = 0.0#
        ReDim HItaliq(25, 2)

        Pas = 15.0#

        For i1 As Integer = 0 To 24

            Dim TrouveH As Boolean = False

            For i2 As Integer = 0 To 188
                DecReduite = Declinaison + PasRad * i2
                If i2 = 188 Then DecReduite = Epsilon * (JP_Pi / 200)
                CosAnho = TanFiLat * Math.Tan(DecReduite)
                DTrav = Math.Acos(CosAnho) * ConvRADdeg
                Dim ArcsinL As Double = (360 - Math.Acos(CosAnho) * ConvRADdeg)
                Dim NbrPas As Integer = CInt(Fix((LGmaxRad - LGminRad) * ConvRADdeg / Pas))
                ' TempRad is the hour angle, 15° less per row, and is compared directly with
                ' LGminRad and LGmaxRad below.
                TempRad = ArcsinL * ConvdegRAD - Pas * i1 * ConvdegRAD
                CotAnHo = 1.0# / Math.Tan(TempRad)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)
                ' Atan only gives (−π/2, π/2), so the half-plane comes from Atab's sign and
                ' whether the hour angle passed π. Example: Atab = 0.3 with TempRad = 4 gives
                ' Origine = π, Gisement ≈ 3.44, and Atab ≈ 3.44 after the shift below.
                If Atab >= 0 Then Origine = 0
                If Atab < 0 Then Origine = JP_Pi
                If TempRad > JP_Pi And Atab > 0 Then Origine = JP_Pi
                Gisement = Origine + Atab
                If Atab < 0 Then Atab += JP_Pi
                If TempRad > JP_Pi And Atab > 0 Then Atab += JP_Pi
                Dim DeltaVert As Double = AtSst - Atab
                Dim GrandV As Double = SousStyleinac * Math.Sin(DeltaVert)
                Dim SmallV As Double = SousStyleinac * Math.Cos(DeltaVert)
                Dim NewHypo As Double = Math.Sqrt(Math.Pow(Math.Abs(GrandV), 2) + Math.Pow(StyleDroitinac, 2))
                Dim NewAlpha As Double = Math.Abs(Math.Atan(NewHypo / SmallV))
                If Math.Abs(RécupPosStyle * ConvdegRAD - Gisement) >= JP_Pi / 2 Then NewAlpha = JP_Pi - NewAlpha
                ' Opposite sign to NORDestHeuresITALIQUES: the declination is subtracted from the
                ' style angle.
                Dim AtObs As Double = NewAlpha - DecReduite
                LatInterRad = NewHypo * Math.Tan(AtObs) + SmallV
                Hginac = CSng(LatInterRad * Math.Cos(Gisement))
                If Not TrouveH Then

                    If Hginac < Horizon + 0.001 Then
                        HItaliq(i1, 0).NH = CType(24 - i1, String)
                        HItaliq(i1, 0).x1 = CSng(LatInterRad * Math.Sin(Gisement))
                        HItaliq(i1, 0).y1 = CSng(LatInterRad * Math.Cos(Gisement))
                        TrouveH = True

                    End If
                    ' A start whose hour angle lies outside LGminRad..LGmaxRad is cancelled, so
                    ' the search moves to the next declination.
                    If TempRad < LGminRad Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If
                    If TempRad > LGmaxRad Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If
                    If LatInterRad < 0 Or LatInterRad + SmallV < 0 Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If

                End If


                ' Once the start is set, the sweep ends at the first point behind the origin;
                ' otherwise each point under the horizon moves the end and the label midpoint and
                ' re-sets the row label.
                If TrouveH Then
                    If LatInterRad < 0 Then Exit For
                    If Hginac < Horizon + 0.001 Then
                        HItaliq(i1, 0).NH = CType(24 - i1, String)
                        HItaliq(i1, 1).x2 = CSng(LatInterRad * Math.Sin(Gisement))
                        HItaliq(i1, 1).y2 = CSng(LatInterRad * Math.Cos(Gisement))
                        HItaliq(i1, 0).Nx = CSng(HItaliq(i1, 0).x1 + (HItaliq(i1, 1).x2 - HItaliq(i1, 0).x1) / 2)
                        HItaliq(i1, 0).Ny = CSng(HItaliq(i1, 0).y1 + (HItaliq(i1, 1).y2 - HItaliq(i1, 0).y1) / 2)

                    End If
                End If
            Next
        Next

        ' The midpoint is recomputed here because the one stored during the sweep used
        ' untranslated coordinates.
        For i1 As Integer = 0 To 24
            If HItaliq(i1, 0).NH <> Nothing Then
                HItaliq(i1, 0).x1 += CSng(XcentreINAC)
                HItaliq(i1, 0).y1 += CSng(YcentreINAC)
                HItaliq(i1, 1).x2 += CSng(XcentreINAC)
                HItaliq(i1, 1).y2 += CSng(YcentreINAC)
                HItaliq(i1, 0).Nx = CSng(HItaliq(i1, 0).x1 + (HItaliq(i1, 1).x2 - HItaliq(i1, 0).x1) / 2)
                HItaliq(i1, 0).Ny = CSng(HItaliq(i1, 0).y1 + (HItaliq(i1, 1).y2 - HItaliq(i1, 0).y1) / 2)
            End If
        Next

        TrimITALIQ()
    End Sub


    ''' <summary>
    ''' Sweeps the declination downward from +Epsilon·π/200, adds it to the style angle, drops hours
    ''' before PremiereHeure, and keeps the end point from running past the last accepted point.
    ''' </summary>
    Private Sub NORDouestHeuresITALIQUES()
        'HORIZON
        Dim ConvRADdeg As Double = 180 / JP_Pi 'Coefficient de conversion radians -> degrés
        Dim ConvdegRAD As Double = JP_Pi / 180 'Coefficient de conversion degrés -> radians
        Dim TanFiLat As Double = Math.Tan(RécupLat)
        Dim Declinaison As Double = Epsilon * (JP_Pi / 200)
        Dim DecReduite As Double = Declinaison
        Dim PasRad As Double = 0.25 * ConvdegRAD
        Dim DTrav As Double
        Dim Pas As Double
        Dim Hginac As Double
        Dim LatInterRad As Double
        Dim Phi As Double
        Dim AngleHoraire As Double
        Horizon = Math.Abs(SousStyleinac * Math.Cos(AtSst))
        ' PremiereHeure is taken in degrees and raised to the next quarter degree above its floor:
        ' 100 gives 90 + (Int(10 × 4) + 1) / 4 = 100.25°, and 100.25 gives 100.5°.
        Dim PhiobsRad As Double = (Int((PremiereHeure - Int(PremiereHeure / 15) * 15) * 4) + 1) / 4 + Int(PremiereHeure / 15) * 15
        PhiobsRad = PhiobsRad * ConvdegRAD
        Pas = 15.0#
        ReDim HItaliq(25, 2)

        ' Last point written for the current row, set from the start and from every accepted end.
        Dim Dernierx As Single
        Dim Derniery As Single

        For i1 As Integer = 0 To 24
            Dim TrouveH As Boolean = False

            For i2 As Integer = 0 To 188
                ' Downward sweep: steps 0..187 take at most 46.75° off the upper bound, and step
                ' 188 is pinned to −Epsilon·π/200.
                DecReduite = Declinaison - PasRad * i2
                If i2 = 188 Then DecReduite = -Epsilon * (JP_Pi / 200)

                CosAnho = TanFiLat * Math.Tan(DecReduite)
                DTrav = Math.Acos(CosAnho) * ConvRADdeg

                Dim ArcsinL As Double = (360 - Math.Acos(CosAnho) * ConvRADdeg)
                Dim NbrPas As Integer = CInt(Fix((ArcsinL - DTrav) / Pas))
                Phi = (DTrav + ArcsinL) / 2.0# * ConvdegRAD  'Rappel si TempRad >PI/ alors cot < 0 . Si  TempRad <PI / alors cot >0
                AngleHoraire = (ArcsinL * ConvdegRAD - Pas * i1 * ConvdegRAD)
                Dim Trouvercot = 1 / Math.Tan(Phi)

                ' CotAnHo still holds the previous step's value and the other inputs don't change
                ' in the loop, so Phi equals the previous step's Atab; the i2 > 4 test below
                ' cancels a start whose Atab grew since that step while Gisement is under π.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Phi = Math.Atan(TanAtab)
                CotAnHo = 1.0# / Math.Tan(AngleHoraire)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)
                ' Origine is read from the shared field, in degrees, as in NORDestHeuresITALIQUES.
                Gisement = (Origine - Atab * ConvRADdeg) * ConvdegRAD
                Dim DeltaVert As Double = AtSst - Atab
                Dim GrandV As Double = SousStyleinac * Math.Sin(DeltaVert)
                Dim SmallV As Double = SousStyleinac * Math.Cos(DeltaVert)
                Dim NewHypo As Double = Math.Sqrt(Math.Pow(Math.Abs(GrandV), 2) + Math.Pow(StyleDroitinac, 2))
                Dim NewAlpha As Double = Math.Abs(Math.Atan(NewHypo / SmallV))
                If Math.Abs(RécupPosStyle * ConvdegRAD - Gisement) >= JP_Pi / 2 Then NewAlpha = JP_Pi - NewAlpha
                Dim AtObs As Double = NewAlpha + DecReduite
                LatInterRad = NewHypo * Math.Tan(AtObs) + SmallV
                Hginac = LatInterRad * Math.Cos(Gisement)

                If Not TrouveH Then
                    If Hginac < Horizon + 0.001 Then
                        HItaliq(i1, 0).NH = CType(24 - i1, String)
                        HItaliq(i1, 0).x1 = CSng(LatInterRad * Math.Sin(Gisement))
                        HItaliq(i1, 0).y1 = CSng(LatInterRad * Math.Cos(Gisement))
                        Dernierx = HItaliq(i1, 0).x1
                        Derniery = HItaliq(i1, 0).y1
                        TrouveH = True

                    End If
                    If LatInterRad < 0 Or LatInterRad + SmallV < 0 Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If
                    ' Hours whose angle is still below the rounded PremiereHeure are cancelled.
                    If AngleHoraire < PhiobsRad Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If
                    ' Rows under 6 are dropped when Gisement exceeds π, and rows past NbrPas are
                    ' dropped in any direction.
                    If i1 < 6 And Gisement > JP_Pi Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If

                    If i2 > 4 And Gisement < JP_Pi Then
                        If Atab > Phi Then
                            HItaliq(i1, 0).NH = Nothing
                            HItaliq(i1, 0).x1 = 0
                            HItaliq(i1, 0).y1 = 0
                            TrouveH = False
                        End If
                    End If
                    If i1 > NbrPas Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If
                End If

                ' After the start, the sweep ends at the first row past NbrPas or point behind the
                ' origin. If the end has passed the last point in both x and y, it snaps back to
                ' that point and the sweep stops; otherwise the end becomes the current point,
                ' under the horizon or not, and the new reference.
                If TrouveH Then
                    If i1 > NbrPas Then Exit For
                    If LatInterRad < 0 Then Exit For
                    If Hginac < Horizon + 0.001 Then
                        HItaliq(i1, 1).NH = CType(24 - i1, String)
                        HItaliq(i1, 1).x2 = CSng(LatInterRad * Math.Sin(Gisement))
                        HItaliq(i1, 1).y2 = CSng(LatInterRad * Math.Cos(Gisement))
                    End If
                    If HItaliq(i1, 1).x2 > Dernierx And HItaliq(i1, 1).y2 > Derniery Then
                        HItaliq(i1, 1).NH = CType(24 - i1, String)
                        HItaliq(i1, 1).x2 = Dernierx
                        HItaliq(i1, 1).y2 = Derniery
                        Exit For
                    End If
                    HItaliq(i1, 1).NH = CType(24 - i1, String)
                    HItaliq(i1, 1).x2 = CSng(LatInterRad * Math.Sin(Gisement))
                    HItaliq(i1, 1).y2 = CSng(LatInterRad * Math.Cos(Gisement))
                    Dernierx = HItaliq(i1, 1).x2
                    Derniery = HItaliq(i1, 1).y2


                End If
            Next
        Next

        ' Same translation to the dial centre and label midpoint as in the other variants.
        For i1 As Integer = 0 To 24
            If HItaliq(i1, 0).NH <> Nothing Then
                HItaliq(i1, 0).x1 += CSng(XcentreINAC)
                HItaliq(i1, 0).y1 += CSng(YcentreINAC)
                HItaliq(i1, 1).x2 += CSng(XcentreINAC)
                HItaliq(i1, 1).y2 += CSng(YcentreINAC)
                HItaliq(i1, 0).Nx = CSng(HItaliq(i1, 0).x1 + (HItaliq(i1, 1).x2 - HItaliq(i1, 0).x1) / 2)
                HItaliq(i1, 0).Ny = CSng(HItaliq(i1, 0).y1 + (HItaliq(i1, 1).y2 - HItaliq(i1, 0).y1) / 2)
            End If
        Next

        TrimITALIQ()
    End Sub

    ''' <summary>
    ''' Sweeps upward and subtracts the declination like NORDestHeuresITALIQUESest, but maps Atab
    ''' with its own quadrant rules and uses the Horizon already held in the shared field.
    ''' </summary>
    Private Sub NORDouestHeuresITALIQUESouest()
        'HORIZON
        Dim ConvRADdeg As Double = 180 / JP_Pi 'Coefficient de conversion radians -> degrés
        Dim ConvdegRAD As Double = JP_Pi / 180 'Coefficient de conversion degrés -> radians
        Dim TanFiLat As Double = Math.Tan(RécupLat)
        Dim Declinaison As Double = -Epsilon * (JP_Pi / 200)
        Dim DecReduite As Double
        Dim PasRad As Double = 0.25 * ConvdegRAD
        Dim DTrav As Double
        Dim Pas As Double
        Dim TempRad As Double  'Provisoire
        Dim Hginac As Single
        Dim LatInterRad As Double

        Origine = JP_Pi

        Pas = 15.0#
        ReDim HItaliq(25, 2)

        For i1 As Integer = 0 To 24
            Dim TrouveH As Boolean = False

            For i2 As Integer = 0 To 188
                DecReduite = Declinaison + PasRad * i2
                ' As in the other upward sweeps, the last step is pinned to +Epsilon·π/200.
                If i2 = 188 Then DecReduite = Epsilon * (JP_Pi / 200)
                CosAnho = TanFiLat * Math.Tan(DecReduite)

                DTrav = Math.Acos(CosAnho) * ConvRADdeg

                Dim ArcsinL As Double = (360 - Math.Acos(CosAnho) * ConvRADdeg)
                Dim NbrPas As Integer = CInt(Fix((LGmaxRad - LGminRad) * ConvRADdeg / Pas))
                TempRad = ArcsinL * ConvdegRAD - Pas * i1 * ConvdegRAD
                CotAnHo = 1.0# / Math.Tan(TempRad)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)
                ' At an hour angle exactly equal to JP_Pi, Atab is nudged by 0.0003 rad so it
                ' counts as positive in the checks below, and it later gets an extra π.
                If TempRad = JP_Pi Then
                    Atab += 0.0003
                    Origine = JP_Pi
                End If
                ' Examples: Atab = −0.3 past π gives Origine = 2π, Gisement ≈ 5.98, Atab kept;
                ' Atab = −0.3 before π gives Gisement ≈ 2.84 and Atab ≈ 2.84; Atab = 0.3 gives
                ' Gisement ≈ 3.44, with Atab back to 0.3 before π but ≈ −2.84 past it.
                If TempRad < JP_Pi And Atab < 0 Then Origine = JP_Pi
                If TempRad > JP_Pi And Atab < 0 Then Origine = JP_Pi * 2
                If Atab >= 0 Then Origine = JP_Pi
                Gisement = Origine + Atab
                If Atab > 0 Then Atab = -(JP_Pi - Atab)
                If TempRad <= JP_Pi And Atab < 0 Then Atab += JP_Pi
                If TempRad = JP_Pi Then Atab += JP_Pi
                ' Updates the shared LimiteHorizon without the BordBas offset used in
                ' NORDestHeuresITALIQUES; no test in this variant reads it.
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))
                Dim DeltaVert As Double = AtSst - Atab
                Dim GrandV As Double = SousStyleinac * Math.Sin(DeltaVert)
                Dim SmallV As Double = SousStyleinac * Math.Cos(DeltaVert)
                Dim NewHypo As Double = Math.Sqrt(Math.Pow(Math.Abs(GrandV), 2) + Math.Pow(StyleDroitinac, 2))
                Dim NewAlpha As Double = Math.Abs(Math.Atan(NewHypo / SmallV))
                If Math.Abs(RécupPosStyle * ConvdegRAD - Gisement) >= JP_Pi / 2 Then NewAlpha = JP_Pi - NewAlpha
                Dim AtObs As Double = NewAlpha - DecReduite
                LatInterRad = NewHypo * Math.Tan(AtObs) + SmallV
                ' Vertical component tested against Horizon + 0.001, as in the other variants.
                Hginac = CSng(LatInterRad * Math.Cos(Gisement))
                If Not TrouveH Then

                    If Hginac < Horizon + 0.001 Then
                        HItaliq(i1, 0).NH = CType(24 - i1, String)
                        HItaliq(i1, 0).x1 = CSng(LatInterRad * Math.Sin(Gisement))
                        HItaliq(i1, 0).y1 = CSng(LatInterRad * Math.Cos(Gisement))
                        TrouveH = True
                    End If
                    ' Hours outside LGminRad..LGmaxRad are cancelled, and so are points with
                    ' LatInterRad or LatInterRad + SmallV below zero.
                    If TempRad < LGminRad Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If
                    If TempRad > LGmaxRad Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If

                    If LatInterRad < 0 Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If
                    If LatInterRad + SmallV < 0 Then
                        HItaliq(i1, 0).NH = Nothing
                        HItaliq(i1, 0).x1 = 0
                        HItaliq(i1, 0).y1 = 0
                        TrouveH = False
                    End If
                End If

                ' Same end tracking as NORDestHeuresITALIQUESest: stop at the first point behind
                ' the origin, otherwise follow each point under the horizon.
                If TrouveH Then
                    If LatInterRad < 0 Then Exit For

                    If Hginac < Horizon + 0.001 Then
                        HItaliq(i1, 1).NH = CType(24 - i1, String)
                        HItaliq(i1, 1).x2 = CSng(LatInterRad * Math.Sin(Gisement))
                        HItaliq(i1, 1).y2 = CSng(LatInterRad * Math.Cos(Gisement))
                        HItaliq(i1, 0).Nx = CSng(HItaliq(i1, 0).x1 + (HItaliq(i1, 1).x2 - HItaliq(i1, 0).x1) / 2)
                        HItaliq(i1, 0).Ny = CSng(HItaliq(i1, 0).y1 + (HItaliq(i1, 1).y2 - HItaliq(i1, 0).y1) / 2)
                    End If
                End If
            Next
        Next

        ' Shifts the kept rows by XcentreINAC, YcentreINAC and recomputes the label midpoint on
        ' the final coordinates before TrimITALIQ.
        For i1 As Integer = 0 To 24
            If HItaliq(i1, 0).NH <> Nothing Then
                HItaliq(i1, 0).x1 += CSng(XcentreINAC)
                HItaliq(i1, 0).y1 += CSng(YcentreINAC)
                HItaliq(i1, 1).x2 += CSng(XcentreINAC)
                HItaliq(i1, 1).y2 += CSng(YcentreINAC)
                HItaliq(i1, 0).Nx = CSng(HItaliq(i1, 0).x1 + (HItaliq(i1, 1).x2 - HItaliq(i1, 0).x1) / 2)
                HItaliq(i1, 0).Ny = CSng(HItaliq(i1, 0).y1 + (HItaliq(i1, 1).y2 - HItaliq(i1, 0).y1) / 2)
            End If
        Next

        TrimITALIQ()

    End Sub

End Class
