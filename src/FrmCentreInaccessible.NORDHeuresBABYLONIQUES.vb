Partial Public Class FrmCentreInaccessible
    Inherits Form

    ''' <summary>
    ''' North-east wall. For each of the 25 zones the declination is swept; the first accepted
    ''' sample starts the line and the last one before a limit ends it.
    ''' </summary>
    Private Sub NORDestHeuresBABYLONIQUES()
        Const PI As Double = JP_Pi
        Dim Atabmax As Double
        Dim Atabmin As Double
        Dim Zone As Integer
        Dim NBhr As Integer
        Dim Déclimax As Integer
        Dim Déclimin As Double
        Dim Pas As Double
        Dim BThorizon As Boolean
        Dim lat As Double
        Dim Tg_lat As Double
        Dim deccalc As Double
        Dim LGminRad As Double
        Dim LGmaxRad As Double
        Dim CotanLGmin As Double

        lat = RécupLat
        ' Latitudes in this narrow band are pinned to its lower bound before the tangent is taken.
        If lat > 1.16064395257623 And lat <= 1.16122572899356 Then lat = 1.16064395257623
        Tg_lat = Math.Tan(lat)
        ' The declination sweep runs from -Epsilon*PI/200 up to +Epsilon*PI/200.
        Déclimin = -Epsilon * (PI / 200)
        Horizon = Math.Abs(SousStyleinac * Math.Cos(AtSst))

        ' ReDim without Preserve drops the previous lines. Only indices 0..24 by 0..1 are filled.
        ReDim HBabylo(25, 2)
        For Zone = 0 To 24
            ' Each zone starts with no accepted point, so the first valid sample becomes x1,y1.
            BThorizon = False
            For Déclimax = 0 To 188
                ' Each step is 0.25 degree, so 188 steps cover 47 degrees.
                deccalc = Déclimin + (2.5 * PI / 180) / 10 * Déclimax
                ' The last sample is forced onto the exact upper bound, so the sweep always ends
                ' on +Epsilon whatever the step sum gives.
                If Déclimax = 188 Then deccalc = Epsilon * (PI / 200)

                ' Math.Acos returns NaN when |tan(lat)*tan(dec)| exceeds 1, and every value
                ' derived from it is then NaN.
                CosAnho = Tg_lat * Math.Tan(deccalc)
                Atabmin = Math.Acos(CosAnho) * (180 / PI)
                ' The two limits are symmetric about 180: Atabmin 60 gives Atabmax 300.
                Atabmax = 360 - Math.Acos(CosAnho) * (180 / PI)

                Pas = 360 / 24
                ' This counts whole hours of 15 degrees between the limits. Fix truncates, so
                ' spans of 240 and 250 both give 16.
                NBhr = CInt(Fix((Atabmax - Atabmin) / Pas))
                LGminRad = (Atabmin + Atabmax) / 2 * (PI / 180)
                ' This is the zone's hour angle in radians: Atabmin plus 15 degrees per zone.
                LGmaxRad = Atabmin * (PI / 180) + Pas * Zone * (PI / 180)
                CotanLGmin = 1 / Math.Tan(LGminRad)
                TanAtab = CosLat / (CosDec * CotanLGmin + SinDec * SinLat)
                LGminRad = Math.Atan(TanAtab)

                CotAnHo = 1 / Math.Tan(LGmaxRad)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)
                ' Origine is taken in degrees here, and the difference is converted to radians.
                Gisement = (Origine - Atab * (180 / PI)) * (PI / 180)
                ' The 0.01 margin lowers the limit, so samples lying on it are still accepted.
                LimiteHorizon = Math.Abs(DeltaHorizon / (Math.Cos(Atab))) - BordBas

                Dim DeltaAt As Double
                Dim S0 As Double
                Dim Sx As Double
                Dim S As Double
                Dim Angle0X As Double
                Dim AngleF As Double
                Dim ValH As Double

                DeltaAt = AtSst - Atab
                Sx = SousStyleinac * Math.Sin(DeltaAt)
                S0 = SousStyleinac * Math.Cos(DeltaAt)
                ' Only the magnitude of the sideways offset Sx counts, combined with the style
                ' height.
                S = Math.Sqrt((Math.Abs(Sx) ^ 2) + (StyleDroitinac ^ 2))
                ' When S0 is 0 the ratio is infinite and Atan returns PI/2 instead of failing.
                Angle0X = Math.Abs(Math.Atan(S / S0))
                ' Atan never exceeds PI/2. When the style position and the bearing differ by a
                ' right angle or more, the angle is folded into the other quadrant.
                If Math.Abs(RécupPosStyle * (PI / 180) - Gisement) >= PI / 2 Then Angle0X = PI - Angle0X
                AngleF = Angle0X + deccalc


                ' This is the distance from the centre along the hour line for this declination.
                ValH = S * Math.Tan(AngleF) + S0
                ' Valz is Single, so the product is narrowed before the horizon test.
                Dim Valz As Single

                Valz = ValH * Math.Cos(Gisement)

                ' Each branch rejects the sample and leaves the zone without a start until a later
                ' declination passes every test.
                If BThorizon = False Then
                    If ValH < LimiteHorizon Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0
                    ElseIf Valz > Horizon + 0.001 Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0
                        BThorizon = False

                    ElseIf ValH < 0 Or ValH + S0 < 0 Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0

                    ElseIf Zone > NBhr Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0

                    ElseIf (Zone > 11 And Gisement > PI And Atab < LGminRad) Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0

                    Else
                        HBabylo(Zone, 0).NH = Zone
                        HBabylo(Zone, 0).x1 = ValH * Math.Sin(Gisement)
                        HBabylo(Zone, 0).y1 = ValH * Math.Cos(Gisement)
                        If BThorizon = False Then BThorizon = True
                    End If
                End If
                ' After the start, every sample moves the end point. The first sample outside a
                ' limit stops the sweep, so x2,y2 keep the last inside value.
                If BThorizon = True Then
                    If Zone > NBhr Then Exit For
                    If ValH < LimiteHorizon Then Exit For
                    If Valz > Horizon + 0.001 Then Exit For
                    If ValH < 0 Then Exit For
                    HBabylo(Zone, 1).NH = Zone
                    HBabylo(Zone, 1).x2 = ValH * Math.Sin(Gisement)
                    HBabylo(Zone, 1).y2 = ValH * Math.Cos(Gisement)
                End If
            Next
        Next

        ' The lines move from dial coordinates onto the drawing centre. Zones without a start stay
        ' at zero.
        For Zone = 0 To 24
            If Not HBabylo(Zone, 0).NH = Nothing Then
                HBabylo(Zone, 0).x1 = HBabylo(Zone, 0).x1 + XcentreINAC
                HBabylo(Zone, 0).y1 = HBabylo(Zone, 0).y1 + YcentreINAC
                HBabylo(Zone, 1).x2 = HBabylo(Zone, 1).x2 + XcentreINAC
                HBabylo(Zone, 1).y2 = HBabylo(Zone, 1).y2 + YcentreINAC
                ' The label goes halfway along the line: x1 10 and x2 30 give Nx 20.
                HBabylo(Zone, 0).Nx = HBabylo(Zone, 0).x1 + ((HBabylo(Zone, 1).x2 - HBabylo(Zone, 0).x1) / 2)
                HBabylo(Zone, 0).Ny = HBabylo(Zone, 0).y1 + ((HBabylo(Zone, 1).y2 - HBabylo(Zone, 0).y1) / 2)
            End If
        Next
        TrimBABYLO()
    End Sub

    ''' <summary>
    ''' North-east variant. Bearings are measured from Origine 0 or PI in radians, and the
    ''' declination is subtracted instead of added.
    ''' </summary>
    Private Sub NORDestHeuresBABYLONIQUESest()
        Const PI As Double = JP_Pi
        Dim Atabmax As Double
        Dim Atabmin As Double
        Dim Zone As Integer
        Dim NBhr As Integer
        Dim Déclimax As Integer
        Dim Déclimin As Double
        Dim Pas As Double
        Dim BThorizon As Boolean
        Dim lat As Double
        Dim Tg_lat As Double
        Dim deccalc As Double
        Dim AngleHoraire As Double

        lat = RécupLat
        Tg_lat = Math.Tan(lat)
        Déclimin = -Epsilon * (PI / 200)
        Horizon = Math.Abs(SousStyleinac * Math.Cos(AtSst))
        Origine = 0
        ReDim HBabylo(25, 2)
        For Zone = 0 To 24
            BThorizon = False
            For Déclimax = 0 To 188
                deccalc = Déclimin + (2.5 * PI / 180) / 10 * Déclimax
                If Déclimax = 188 Then deccalc = Epsilon * (PI / 200)

                CosAnho = Tg_lat * Math.Tan(deccalc)
                Atabmin = Math.Acos(CosAnho) * (180 / PI)
                Atabmax = 360 - Math.Acos(CosAnho) * (180 / PI)

                Pas = 360 / 24
                ' The hour count reads the form-level LGminRad and LGmaxRad, which this method
                ' does not set.
                NBhr = CInt(Fix((LGmaxRad - LGminRad) * (180 / PI) / Pas))

                AngleHoraire = Atabmin * (PI / 180) + Pas * Zone * (PI / 180)

                CotAnHo = 1 / Math.Tan(AngleHoraire)

                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

                Atab = Math.Atan(TanAtab)
                ' Atan only covers -PI/2..PI/2, so Origine picks the half-turn for Gisement. Hour
                ' angles past PI with positive Atab are turned by PI.
                If Atab >= 0 Then Origine = 0
                If Atab < 0 Then Origine = PI
                If AngleHoraire > PI And Atab > 0 Then Origine = PI
                Gisement = Origine + Atab

                ' Atab is brought into 0..PI, and afternoon angles below PI/2 into the third
                ' quadrant, before the offset from AtSst is taken.
                If Atab < 0 Then Atab = Atab + PI
                If AngleHoraire > PI And Atab > 0 And Atab < PI / 2 Then Atab = Atab + PI

                Dim DeltaAt As Double
                Dim S0 As Double
                Dim Sx As Double
                Dim S As Double
                Dim Angle0X As Double
                Dim AngleF As Double
                Dim ValH As Double

                DeltaAt = AtSst - Atab
                Sx = SousStyleinac * Math.Sin(DeltaAt)
                S0 = SousStyleinac * Math.Cos(DeltaAt)
                S = Math.Sqrt((Math.Abs(Sx) ^ 2) + (StyleDroitinac ^ 2))
                Angle0X = Math.Abs(Math.Atan(S / S0))
                If Math.Abs(RécupPosStyle * (PI / 180) - Gisement) >= PI / 2 Then Angle0X = PI - Angle0X
                AngleF = Angle0X - deccalc

                ValH = S * Math.Tan(AngleF) + S0
                Dim Valz As Single
                Valz = ValH * Math.Cos(Gisement)
                ' The point is written first and each test below may clear it. Any failing test
                ' leaves the zone without a start for this sample.
                If BThorizon = False Then
                    HBabylo(Zone, 0).NH = Zone
                    HBabylo(Zone, 0).x1 = ValH * Math.Sin(Gisement)
                    HBabylo(Zone, 0).y1 = ValH * Math.Cos(Gisement)
                    If BThorizon = False Then BThorizon = True
                    If ValH < 0 Or ValH + S0 < 0 Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0
                        BThorizon = False
                    End If
                    If Valz > Horizon + 0.001 Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0
                        BThorizon = False
                    End If
                    If Zone > NBhr Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0
                        BThorizon = False
                    End If

                End If
                If BThorizon = True Then
                    If Zone > NBhr Then Exit For
                    If ValH < 0 Then Exit For
                    HBabylo(Zone, 1).NH = Zone
                    HBabylo(Zone, 1).x2 = ValH * Math.Sin(Gisement)
                    HBabylo(Zone, 1).y2 = ValH * Math.Cos(Gisement)
                End If
            Next
        Next

        For Zone = 0 To 24
            If Not HBabylo(Zone, 0).NH = Nothing Then
                HBabylo(Zone, 0).x1 = HBabylo(Zone, 0).x1 + XcentreINAC
                HBabylo(Zone, 0).y1 = HBabylo(Zone, 0).y1 + YcentreINAC
                HBabylo(Zone, 1).x2 = HBabylo(Zone, 1).x2 + XcentreINAC
                HBabylo(Zone, 1).y2 = HBabylo(Zone, 1).y2 + YcentreINAC
                HBabylo(Zone, 0).Nx = HBabylo(Zone, 0).x1 + ((HBabylo(Zone, 1).x2 - HBabylo(Zone, 0).x1) / 2)
                HBabylo(Zone, 0).Ny = HBabylo(Zone, 0).y1 + ((HBabylo(Zone, 1).y2 - HBabylo(Zone, 0).y1) / 2)
            End If
        Next
        TrimBABYLO()
    End Sub

    ''' <summary>
    ''' North-west wall. The sweep matches the north-east method, with extra rules that drop early
    ''' zones and bearings past PI.
    ''' </summary>
    Private Sub NORDouestHeuresBABYLONIQUES()
        Const PI As Double = JP_Pi
        Dim Atabmin As Double
        Dim Atabmax As Double
        Dim Zone As Integer
        Dim NBhr As Integer
        Dim Déclimax As Integer
        Dim Déclimin As Double
        Dim Pas As Double
        Dim BThorizon As Boolean
        Dim LGminRad As Double
        Dim LGmaxRad As Double
        Dim CotanLGmin As Double

        Dim lat As Double
        Dim Tg_lat As Double
        Dim deccalc As Double

        lat = RécupLat
        Tg_lat = Math.Tan(lat)
        Déclimin = -Epsilon * (PI / 200)
        Horizon = Math.Abs(SousStyleinac * Math.Cos(AtSst))
        ReDim HBabylo(25, 2)
        ' This Do loop covers the same zones 0..24 as a For would.
        Zone = 0
        Do
            BThorizon = False
            For Déclimax = 0 To 188
                deccalc = Déclimin + (2.5 * PI / 180) / 10 * Déclimax
                If Déclimax = 188 Then deccalc = Epsilon * (PI / 200)

                CosAnho = Tg_lat * Math.Tan(deccalc)
                Atabmin = Math.Acos(CosAnho) * (180 / PI)
                Atabmax = 360 - Math.Acos(CosAnho) * (180 / PI)

                Pas = 360 / 24
                NBhr = CInt(Fix((Atabmax - Atabmin) / Pas))

                LGminRad = 200

                LGmaxRad = Atabmin * (PI / 180) + Pas * Zone * (PI / 180)

                CotanLGmin = 1 / Math.Tan(LGminRad)
                TanAtab = CosLat / (CosDec * CotanLGmin + SinDec * SinLat)
                LGminRad = Math.Atan(TanAtab)

                CotAnHo = 1 / Math.Tan(LGmaxRad)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)
                Gisement = (Origine - Atab * (180 / PI)) * (PI / 180)

                Dim DeltaAt As Double
                Dim S0 As Double
                Dim Sx As Double
                Dim S As Double
                Dim Angle0X As Double
                Dim AngleF As Double
                Dim ValH As Double

                DeltaAt = AtSst - Atab
                Sx = SousStyleinac * Math.Sin(DeltaAt)
                S0 = SousStyleinac * Math.Cos(DeltaAt)
                S = Math.Sqrt((Math.Abs(Sx) ^ 2) + (StyleDroitinac ^ 2))
                Angle0X = Math.Abs(Math.Atan(S / S0))
                If Math.Abs(RécupPosStyle * (PI / 180) - Gisement) >= PI / 2 Then Angle0X = PI - Angle0X
                AngleF = Angle0X + deccalc

                ValH = S * Math.Tan(AngleF) + S0
                ' In VB, a Dim without initializer inside a loop keeps its value between passes.
                ' x2,y2 therefore still hold the previous end point when the next sample is
                ' tested.
                Dim Valz As Single, x2 As Single, y2 As Single

                ' Abs makes the test independent of the sign of cos(Gisement). Here points nearer
                ' than Horizon are dropped.
                Valz = Math.Abs(CSng(ValH * Math.Cos(Gisement)))
                If BThorizon = False Then
                    HBabylo(Zone, 0).NH = Zone
                    HBabylo(Zone, 0).x1 = ValH * Math.Sin(Gisement)
                    HBabylo(Zone, 0).y1 = ValH * Math.Cos(Gisement)
                    x2 = HBabylo(Zone, 0).x1
                    y2 = HBabylo(Zone, 0).y1
                    If BThorizon = False Then BThorizon = True
                    If ValH < 0 Or ValH + S0 < 0 Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0
                        BThorizon = False
                    End If
                    ' At latitudes of 56 degrees or less, zones 0..3 with a bearing under PI are
                    ' dropped when Atab is below LGminRad.
                    If Atab < LGminRad And lat * (180 / PI) <= 56 Then
                        If Gisement < PI And Zone < 4 Then
                            HBabylo(Zone, 0).NH = Nothing
                            HBabylo(Zone, 0).x1 = 0
                            HBabylo(Zone, 0).y1 = 0
                            BThorizon = False
                        End If
                    End If
                    ' From zone 7 on, bearings beyond PI are dropped.
                    If Zone > 6 And Gisement > PI Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0
                        BThorizon = False
                    End If

                    If Valz < Horizon Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0
                        BThorizon = False
                    End If
                    If Zone > NBhr Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0
                        BThorizon = False
                    End If


                End If
                If BThorizon = True Then
                    If Zone > NBhr Then Exit For
                    If ValH < 0 Then Exit For
                    HBabylo(Zone, 1).x2 = ValH * Math.Sin(Gisement)
                    HBabylo(Zone, 1).y2 = ValH * Math.Cos(Gisement)
                    ' If the new end moves further in both x and y than the previous one, the line
                    ' is turning back. The previous point is kept and the sweep stops.
                    If HBabylo(Zone, 1).x2 > x2 And HBabylo(Zone, 1).y2 > y2 Then
                        HBabylo(Zone, 1).NH = Zone
                        HBabylo(Zone, 1).x2 = x2
                        HBabylo(Zone, 1).y2 = y2
                        Exit For
                    End If
                    HBabylo(Zone, 1).NH = Zone
                    HBabylo(Zone, 1).x2 = ValH * Math.Sin(Gisement)
                    HBabylo(Zone, 1).y2 = ValH * Math.Cos(Gisement)
                    x2 = HBabylo(Zone, 1).x2
                    y2 = HBabylo(Zone, 1).y2
                    ' Below this latitude threshold, zone 0 is always blanked.
                    If lat < 4.84813681109535E-06 Then
                        HBabylo(0, 0).NH = Nothing
                        HBabylo(0, 1).NH = Nothing
                    End If
                End If
            Next
            Zone += 1
        Loop Until Zone > 24

        ' Lower-half zones whose end x exactly equals an upper-half zone's are cleared. NBhr comes
        ' from the last sample. CInt rounds half to even, so NBhr 13 gives 6, and zones 6..13 are
        ' compared with 0..5.
        For Zone = CInt(NBhr / 2) To NBhr
            ' Déclimax is reused here as a zone index.
            For Déclimax = 0 To CInt(NBhr / 2) - 1
                If HBabylo(Déclimax, 1).x2 = HBabylo(Zone, 1).x2 Then
                    HBabylo(Déclimax, 0).NH = Nothing
                    HBabylo(Déclimax, 0).x1 = 0
                    HBabylo(Déclimax, 0).y1 = 0
                    HBabylo(Déclimax, 1).NH = Nothing
                    HBabylo(Déclimax, 1).x2 = 0
                    HBabylo(Déclimax, 1).y2 = 0
                    Exit For
                End If
            Next

        Next

        For Zone = 0 To 24
            If Not HBabylo(Zone, 0).NH = Nothing Then
                HBabylo(Zone, 0).x1 = HBabylo(Zone, 0).x1 + XcentreINAC
                HBabylo(Zone, 0).y1 = HBabylo(Zone, 0).y1 + YcentreINAC
                HBabylo(Zone, 1).x2 = HBabylo(Zone, 1).x2 + XcentreINAC
                HBabylo(Zone, 1).y2 = HBabylo(Zone, 1).y2 + YcentreINAC
                HBabylo(Zone, 0).Nx = HBabylo(Zone, 0).x1 + ((HBabylo(Zone, 1).x2 - HBabylo(Zone, 0).x1) / 2)
                HBabylo(Zone, 0).Ny = HBabylo(Zone, 0).y1 + ((HBabylo(Zone, 1).y2 - HBabylo(Zone, 0).y1) / 2)
            End If
        Next
        TrimBABYLO()
    End Sub

    ''' <summary>
    ''' North-west variant. Bearings are measured from Origine PI in radians, and hour angles
    ''' outside the form-level LGminRad..LGmaxRad are dropped.
    ''' </summary>
    Private Sub NORDouestHeuresBABYLONIQUESouest()
        Const PI As Double = JP_Pi
        Dim Atabmax As Double
        Dim Atabmin As Double
        Dim Zone As Integer
        Dim NBhr As Integer
        Dim Déclimax As Integer
        Dim Déclimin As Double
        Dim Pas As Double
        Dim BThorizon As Boolean
        Dim lat As Double
        Dim Tg_lat As Double
        Dim deccalc As Double
        Dim AngleHoraire As Double

        lat = RécupLat
        Tg_lat = Math.Tan(lat)
        Déclimin = -Epsilon * (PI / 200)
        Horizon = Math.Abs(SousStyleinac * Math.Cos(AtSst))
        Origine = PI
        ReDim HBabylo(25, 2)
        For Zone = 0 To 24
            BThorizon = False
            For Déclimax = 0 To 188
                deccalc = Déclimin + (2.5 * PI / 180) / 10 * Déclimax
                If Déclimax = 188 Then deccalc = Epsilon * (PI / 200)
                CosAnho = Tg_lat * Math.Tan(deccalc)
                Atabmin = Math.Acos(CosAnho) * (180 / PI)
                Atabmax = 360 - Math.Acos(CosAnho) * (180 / PI)
                Pas = 360 / 24
                NBhr = CInt(Fix((LGmaxRad - LGminRad) * (180 / PI) / Pas))
                AngleHoraire = Atabmin * (PI / 180) + Pas * Zone * (PI / 180)
                CotAnHo = 1 / Math.Tan(AngleHoraire)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)
                ' This only holds when Atabmin + 15*Zone lands exactly on 180. Atab is then nudged
                ' by 0.0003 and later turned by PI.
                If AngleHoraire = PI Then
                    Atab = Atab + 0.0003
                    Origine = PI
                End If

                If AngleHoraire < PI And Atab < 0 Then Origine = PI
                If AngleHoraire > PI And Atab < 0 Then Origine = PI * 2
                If Atab >= 0 Then Origine = PI
                Gisement = Origine + Atab

                ' Positive Atab becomes Atab - PI, so 0.3 becomes about -2.84. For hour angles up
                ' to PI, the next test adds PI back.
                If Atab > 0 Then
                    Atab = -(PI - Atab)
                End If


                If AngleHoraire <= PI And Atab < 0 Then Atab = Atab + PI
                If AngleHoraire = PI Then Atab = Atab + PI

                Dim DeltaAt As Double
                Dim S0 As Double
                Dim Sx As Double
                Dim S As Double
                Dim Angle0X As Double
                Dim AngleF As Double
                Dim ValH As Double
                DeltaAt = AtSst - Atab
                Sx = SousStyleinac * Math.Sin(DeltaAt)
                S0 = SousStyleinac * Math.Cos(DeltaAt)
                S = Math.Sqrt((Math.Abs(Sx) ^ 2) + (StyleDroitinac ^ 2))
                Angle0X = Math.Abs(Math.Atan(S / S0))
                If Math.Abs(RécupPosStyle * (PI / 180) - Gisement) >= PI / 2 Then Angle0X = PI - Angle0X
                AngleF = Angle0X - deccalc
                ValH = S * Math.Tan(AngleF) + S0
                Dim Valz As Single
                Valz = ValH * Math.Cos(Gisement)
                If BThorizon = False Then
                    HBabylo(Zone, 0).NH = Zone
                    HBabylo(Zone, 0).x1 = ValH * Math.Sin(Gisement)
                    HBabylo(Zone, 0).y1 = ValH * Math.Cos(Gisement)
                    If BThorizon = False Then BThorizon = True

                    ' The hour angle must lie within the form-level LGminRad..LGmaxRad, otherwise
                    ' there is no start for this sample.
                    If AngleHoraire < LGminRad Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0
                        BThorizon = False
                    End If

                    If AngleHoraire > LGmaxRad Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0
                        BThorizon = False
                    End If

                    If ValH < 0 Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0
                        BThorizon = False
                    End If

                    If ValH + S0 < 0 Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0
                        BThorizon = False
                    End If

                    If Valz > Horizon + 0.001 Then
                        HBabylo(Zone, 0).NH = Nothing
                        HBabylo(Zone, 0).x1 = 0
                        HBabylo(Zone, 0).y1 = 0
                        BThorizon = False
                    End If

                End If
                If BThorizon = True Then
                    If ValH < 0 Then Exit For

                    HBabylo(Zone, 1).NH = Zone
                    HBabylo(Zone, 1).x2 = ValH * Math.Sin(Gisement)
                    HBabylo(Zone, 1).y2 = ValH * Math.Cos(Gisement)

                    If lat < 4.84813681109535E-06 Then
                        HBabylo(0, 0).NH = Nothing
                        HBabylo(0, 1).NH = Nothing
                    End If
                End If
            Next
        Next

        For Zone = 0 To 24
            If Not HBabylo(Zone, 0).NH = Nothing Then
                HBabylo(Zone, 0).x1 = HBabylo(Zone, 0).x1 + XcentreINAC
                HBabylo(Zone, 0).y1 = HBabylo(Zone, 0).y1 + YcentreINAC
                HBabylo(Zone, 1).x2 = HBabylo(Zone, 1).x2 + XcentreINAC
                HBabylo(Zone, 1).y2 = HBabylo(Zone, 1).y2 + YcentreINAC
                HBabylo(Zone, 0).Nx = HBabylo(Zone, 0).x1 + ((HBabylo(Zone, 1).x2 - HBabylo(Zone, 0).x1) / 2)
                HBabylo(Zone, 0).Ny = HBabylo(Zone, 0).y1 + ((HBabylo(Zone, 1).y2 - HBabylo(Zone, 0).y1) / 2)
            End If
        Next
        TrimBABYLO()
    End Sub

End Class
