' Builds the HTempo table of plotted points for 13 hour lines, xmic 0 to 12, in an EST and an
' OUEST variant. Each routine sweeps AngleHoraireAzimut over 189 steps, xmorc 0 to 188, derives an
' azimuth Gisement and a radius y2 at each step, and keeps or clears the point by testing it
' against ySd, LimRDec and y2 + x2. Up to 58 of latitude, at most two points per hour are kept;
' above it, every step has its own entry. Shared members such as Origine, Gisement, Atab and
' CosAnho are overwritten at every step, and the finished table goes to TrimTEMPORAIRES when
' FlagCalculTableOk is set.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Fills HTempo for the EST layout. The latitude from RécupLat, scaled by JP_RDD, picks one of
    ''' two mutually exclusive branches split at 58. If that value is NaN, neither branch runs and
    ''' HTempo keeps whatever it held before.
    ''' </summary>
    Private Sub HeuresTemporairesHEMISUDEST2plages()
        Dim Ah1 As Double
        Dim Ah2 As Double
        Dim LatInRADIAN As Double = RécupLat
        Dim TanLat As Double = Math.Tan(LatInRADIAN)
        ' Eps is the negative of Epsilon * (JP_Pi / 200). The sweep starts here and its last step
        ' is pinned to the positive value, so the angle runs from -E to +E.
        Dim Eps As Double = -Epsilon * (JP_Pi / 200)
        Dim AngleHoraireAzimut As Double
        Dim xmorc As Integer
        Dim xmic As Integer, intervA, AxeHtempo, SousRadical, CotAngHor, AngZal, GisementEnRadian As Double
        Dim x0, x1, x2, x3, y1, y2 As Double
        ' Records, for the current hour only, whether a first point has been accepted. It is reset
        ' before each hour's sweep.
        Dim HNoncompleteEnYsd As Boolean
        ' Overwritten at every step, so the clipping pass after the loops uses the value from the
        ' last step run for hour 12.
        Dim Limite2plageH As Integer
        '===================================
        '===================================
        Dim PosHivDansTrig As Double = 360.0 - RécupPosStyle
        ' PosHivDansTrig, declared just above, mirrors RécupPosStyle against 360 and is scaled by
        ' JP_DDR wherever it is compared with Gisement.
        Origine = 0
        If LatInRADIAN * JP_RDD <= 58.0 Then

            ' ReDim without Preserve discards the earlier table. In this branch, slot 0 holds the
            ' first accepted point of an hour and slot 1 holds the latest one.
            ReDim HTempo(13, 2)
            xmic = 0
            Do While xmic <= 12


                HNoncompleteEnYsd = False

                xmorc = 0
                ' An Exit Do below leaves only this inner sweep, so the outer loop still moves on
                ' to the next hour.
                Do While xmorc <= 188 'voir le 2pi /360 PLUTOT 188 pour solution

                    ' Each step adds a fixed increment to Eps, so the angle grows linearly with
                    ' xmorc.
                    AngleHoraireAzimut = Eps + 0.0043633231299858195 * xmorc


                    ' The final step is set exactly to +Epsilon * (JP_Pi / 200) instead of the
                    ' linear value, so the sweep always ends on the opposite of its start.
                    If xmorc = 188 Then AngleHoraireAzimut = Epsilon * (JP_Pi / 200)



                    ' When the absolute value of CosAnho exceeds 1, Math.Acos returns NaN. Every
                    ' value derived from it at this step is then NaN, and all the comparisons
                    ' below are False, so nothing is stored.
                    CosAnho = TanLat * Math.Tan(AngleHoraireAzimut)
                    Ah1 = Math.Acos(CosAnho) * JP_RDD 'Lever soleil
                    ' Ah1 + Ah2 is always 360, so the two values sit symmetrically around 180.
                    Ah2 = 360.0 - Math.Acos(CosAnho) * JP_RDD ' Coucher du soleil

                    ' intervA is one twelfth of the span. The next line divides the span by that,
                    ' which gives 12 times the sign of Ah2 - Ah1, so it is 12 whenever Ah2 exceeds
                    ' Ah1.
                    intervA = Math.Abs(Ah2 - Ah1) / 12
                    Limite2plageH = CInt(Fix((Ah2 - Ah1) / intervA))

                    ' Hour xmic lies xmic twelfths of the way from Ah1 to Ah2 before scaling by
                    ' JP_DDR. For example, Ah1 = 60 and Ah2 = 300 give intervA = 20, so xmic 3
                    ' sits at 120; xmic 6 always lands on the midpoint 180.
                    AxeHtempo = Ah1 * JP_DDR + intervA * xmic * JP_DDR
                    Module1.CotAnHo = 1 / Math.Tan(AxeHtempo)
                    ' Math.Atan returns a value strictly between -pi/2 and pi/2. The code below
                    ' therefore uses the sign of Atab, and the side of JP_Pi on which AxeHtempo
                    ' falls, to place the azimuth in its quadrant.
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)
                    '=======================================
                    If Atab >= 0 Then Origine = 0
                    ' Origine is 0 for Atab >= 0 and JP_Pi for Atab < 0 while AxeHtempo is below
                    ' JP_Pi, and JP_Pi or 2 * JP_Pi beyond it. When AxeHtempo equals JP_Pi
                    ' exactly, only the sign rule applies. Example: AxeHtempo below JP_Pi with
                    ' Atab = -0.4 gives Gisement = JP_Pi - 0.4.
                    If Atab < 0 Then Origine = JP_Pi
                    If AxeHtempo > JP_Pi And Atab > 0 Then Origine = JP_Pi
                    If AxeHtempo > JP_Pi And Atab < 0 Then Origine = JP_Pi * 2
                    Gisement = Origine + Atab
                    ' After Gisement is fixed, Atab itself is shifted by JP_Pi in the two mixed
                    ' cases so that LimiteHorizon and x0 use the same quadrant. In the example
                    ' above, Atab becomes JP_Pi - 0.4. AxeHtempo beyond JP_Pi with Atab = -0.3
                    ' keeps -0.3 and gives Gisement = 2 * JP_Pi - 0.3.
                    If AxeHtempo < JP_Pi And Atab < 0 Then Atab = Atab + JP_Pi
                    If AxeHtempo > JP_Pi And Atab > 0 Then Atab = Atab + JP_Pi
                    '=====================================================
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))
                    ' x1 and x2 are the sine and cosine components of Sst at the angle AtSst -
                    ' Atab. x3 then combines x1 with Sd.
                    x0 = AtSst - Atab
                    x1 = Sst * Math.Sin(x0)
                    x2 = Sst * Math.Cos(x0)
                    SousRadical = Math.Abs(x1) ^ 2 + Sd ^ 2
                    x3 = Math.Sqrt(SousRadical)
                    ' If x2 is 0 and x3 is not, the Double division gives an infinity, whose
                    ' Math.Atan is ±pi/2. AngZal then becomes pi/2 rather than raising an error,
                    ' and it always lies between 0 and pi/2 here.
                    CotAngHor = x3 / x2
                    AngZal = Math.Abs(Math.Atan(CotAngHor))
                    '********************************************
                    If Math.Abs(Gisement - PosHivDansTrig * JP_DDR) < 3 * JP_90 Then
                        If Math.Abs(PosHivDansTrig * JP_DDR - Gisement) >= JP_90 Then AngZal = JP_Pi - AngZal
                    End If
                    '****************************************************************
                    GisementEnRadian = AngZal - AngleHoraireAzimut
                    ' The radius uses AngZal less the swept angle, so each xmorc step changes y2
                    ' for the same hour while Gisement is set by the hour alone.
                    y2 = x3 * Math.Tan(GisementEnRadian) + x2
                    ' Stored points convert (y2, Gisement) to x = -y2 sin Gisement and y = y2 cos
                    ' Gisement, so the stored y equals y1.
                    y1 = y2 * Math.Cos(Gisement)

                    ' A point with y1 under ySd plus a tolerance of 0.000001 is taken into slot 0.
                    ' Later tests in the same step can clear it again and reset the flag, and the
                    ' search then continues with the next step.
                    If HNoncompleteEnYsd = False Then
                        If y1 < ySd + 0.000001 Then
                            HTempo(xmic, 0).NH = xmic
                            HTempo(xmic, 0).x1 = -(y2 * Math.Sin(Gisement))
                            HTempo(xmic, 0).y1 = y2 * Math.Cos(Gisement)
                            HNoncompleteEnYsd = True
                        End If
                        If y2 > LimRDec Then
                            HTempo(xmic, 0).NH = Nothing
                            HTempo(xmic, 0).x1 = Nothing
                            HTempo(xmic, 0).y1 = Nothing
                            HNoncompleteEnYsd = False
                        End If
                        If y2 + x2 < 0 Then
                            HTempo(xmic, 0).NH = Nothing
                            HTempo(xmic, 0).x1 = Nothing
                            HTempo(xmic, 0).y1 = Nothing
                            HNoncompleteEnYsd = False
                        End If
                        ' For hour 6 above 35 of latitude, the flag is cleared in the same step
                        ' that set it. Slot 1 is therefore never written for that hour, and slot 0
                        ' ends empty.
                        If xmic = 6 And LatInRADIAN * JP_RDD > 35 Then
                            HTempo(xmic, 0).NH = Nothing
                            HTempo(xmic, 0).x1 = Nothing
                            HTempo(xmic, 0).y1 = Nothing
                            HNoncompleteEnYsd = False
                        End If
                    End If


                    ' This block also runs in the step that set the flag, so slot 1 first receives
                    ' the same point as slot 0, unless y2 is negative, which ends the sweep first.
                    ' Every later qualifying step overwrites it until y2 leaves the range 0 to
                    ' LimRDec.
                    If HNoncompleteEnYsd = True Then
                        If y2 > LimRDec Then Exit Do
                        If y2 < 0 Then Exit Do
                        If y1 < ySd + 0.000001 Then
                            HTempo(xmic, 1).NH = xmic
                            HTempo(xmic, 1).x2 = -(y2 * Math.Sin(Gisement))
                            HTempo(xmic, 1).y2 = y2 * Math.Cos(Gisement)
                            ' Nx and Ny keep a copy of the latest slot 1 point. The smoothing pass
                            ' below does not clear them.
                            HTempo(xmic, 1).Nx = HTempo(xmic, 1).x2
                            HTempo(xmic, 1).Ny = HTempo(xmic, 1).y2
                        End If
                    End If


                    xmorc = xmorc + 1
                Loop
                xmic = xmic + 1
            Loop
            'lissage
            xmic = 0
            ' The smoothing pass removes an hour whole when its first point lies above ySd plus
            ' the tolerance, when both slots hold the same point, or when xmic exceeds
            ' Limite2plageH. Assigning Nothing resets each field to the default of its type.
            Do While xmic <= 12
                If HTempo(xmic, 0).y1 > ySd + 0.000001 Then

                    HTempo(xmic, 0).NH = Nothing
                    HTempo(xmic, 0).x1 = Nothing
                    HTempo(xmic, 0).y1 = Nothing

                    HTempo(xmic, 1).NH = Nothing
                    HTempo(xmic, 1).x2 = Nothing
                    HTempo(xmic, 1).y2 = Nothing
                End If
                ' Equal start and end points mean that no qualifying step moved slot 1 past the
                ' point copied into it from slot 0.
                If HTempo(xmic, 0).x1 = HTempo(xmic, 1).x2 And HTempo(xmic, 0).y1 = HTempo(xmic, 1).y2 Then

                    HTempo(xmic, 0).NH = Nothing
                    HTempo(xmic, 0).x1 = Nothing
                    HTempo(xmic, 0).y1 = Nothing

                    HTempo(xmic, 1).NH = Nothing
                    HTempo(xmic, 1).x2 = Nothing
                    HTempo(xmic, 1).y2 = Nothing
                End If
                If xmic > Limite2plageH Then
                    HTempo(xmic, 0).NH = Nothing
                    HTempo(xmic, 0).x1 = Nothing
                    HTempo(xmic, 0).y1 = Nothing

                    HTempo(xmic, 1).NH = Nothing
                    HTempo(xmic, 1).x2 = Nothing
                    HTempo(xmic, 1).y2 = Nothing
                End If
                xmic = xmic + 1
            Loop

        End If

        '***************************************************************************
        '*
        '*
        '***************************************************************************
        If LatInRADIAN * JP_RDD > 58 Then

            ' Above 58, each step gets its own entry, so the table has 189 columns and the sweep
            ' writes every xmorc index.
            ReDim HTempo(13, 189)
            xmic = 0
            Do While xmic <= 12

                ' Here the flag means a first point has been stored. From then on, every step is
                ' stored without the range tests, and this branch has no Exit Do, so all 189 steps
                ' always run.
                HNoncompleteEnYsd = False
                xmorc = 0
                Do While xmorc <= 188 'voir le 2pi /360 PLUTOT 188 pour solution

                    AngleHoraireAzimut = Eps + 0.0043633231299858195 * xmorc

                    If xmorc = 188 Then AngleHoraireAzimut = Epsilon * (JP_Pi / 200)
                    CosAnho = TanLat * Math.Tan(AngleHoraireAzimut)
                    Ah1 = Math.Acos(CosAnho) * JP_RDD 'Lever soleil
                    Ah2 = 360.0 - Math.Acos(CosAnho) * JP_RDD ' Coucher du soleil

                    intervA = Math.Abs(Ah2 - Ah1) / 12
                    Limite2plageH = CInt(Fix((Ah2 - Ah1) / intervA))

                    AxeHtempo = Ah1 * JP_DDR + intervA * xmic * JP_DDR
                    Module1.CotAnHo = 1 / Math.Tan(AxeHtempo)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)
                    '=======================================
                    If Atab >= 0 Then Origine = 0
                    ' Same quadrant rules as in the lower-latitude branch above.
                    If Atab < 0 Then Origine = JP_Pi
                    If AxeHtempo > JP_Pi And Atab > 0 Then Origine = JP_Pi
                    If AxeHtempo > JP_Pi And Atab < 0 Then Origine = JP_Pi * 2
                    Gisement = Origine + Atab
                    If AxeHtempo < JP_Pi And Atab < 0 Then Atab = Atab + JP_Pi
                    If AxeHtempo > JP_Pi And Atab > 0 Then Atab = Atab + JP_Pi
                    ' *****************************************************
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))
                    x0 = AtSst - Atab
                    x1 = Sst * Math.Sin(x0)
                    x2 = Sst * Math.Cos(x0)
                    SousRadical = Math.Abs(x1) ^ 2 + Sd ^ 2
                    x3 = Math.Sqrt(SousRadical)
                    CotAngHor = x3 / x2
                    AngZal = Math.Abs(Math.Atan(CotAngHor))

                    '*****************************************************************
                    If Math.Abs(Gisement - PosHivDansTrig * JP_DDR) < 3 * JP_90 Then
                        If Math.Abs(PosHivDansTrig * JP_DDR - Gisement) >= JP_90 Then AngZal = JP_Pi - AngZal
                    End If

                    '******************************************************************

                    GisementEnRadian = AngZal - AngleHoraireAzimut

                    y2 = x3 * Math.Tan(GisementEnRadian) + x2
                    y1 = y2 * Math.Cos(Gisement)

                    ' Until a first point is found, a step is cleared when y1 is above ySd plus
                    ' the tolerance, y2 exceeds LimRDec, y2 + x2 is negative, or the hour is 6,
                    ' which this branch drops at any latitude. The first step that passes all four
                    ' tests is stored, with Nx and Ny set to the point.
                    If HNoncompleteEnYsd = False Then
                        If y1 > ySd + 0.000001 Then
                            HTempo(xmic, xmorc).NH = Nothing
                            HTempo(xmic, xmorc).x1 = Nothing
                            HTempo(xmic, xmorc).y1 = Nothing
                        ElseIf y2 > LimRDec Then
                            HTempo(xmic, xmorc).NH = Nothing
                            HTempo(xmic, xmorc).x1 = Nothing
                            HTempo(xmic, xmorc).y1 = Nothing
                        ElseIf y2 + x2 < 0 Then
                            HTempo(xmic, xmorc).NH = Nothing
                            HTempo(xmic, xmorc).x1 = Nothing
                            HTempo(xmic, xmorc).y1 = Nothing
                        ElseIf xmic = 6 Then
                            HTempo(xmic, xmorc).NH = Nothing
                            HTempo(xmic, xmorc).x1 = Nothing
                            HTempo(xmic, xmorc).y1 = Nothing
                        Else
                            HTempo(xmic, xmorc).NH = xmic
                            HTempo(xmic, xmorc).x1 = -(y2 * Math.Sin(Gisement))
                            HTempo(xmic, xmorc).y1 = y2 * Math.Cos(Gisement)
                            HTempo(xmic, xmorc).Nx = HTempo(xmic, xmorc).x1
                            HTempo(xmic, xmorc).Ny = HTempo(xmic, xmorc).y1

                            ' The flag-true block below runs in this same step and rewrites the
                            ' point with Nx and Ny set to 0. Only the entry at xmorc 188 keeps Nx
                            ' and Ny equal to its point.
                            If HNoncompleteEnYsd = False Then HNoncompleteEnYsd = True

                        End If
                    End If

                    If HNoncompleteEnYsd = True Then
                        '*************************************************
                        HTempo(xmic, xmorc).NH = xmic
                        HTempo(xmic, xmorc).x1 = -(y2 * Math.Sin(Gisement))
                        HTempo(xmic, xmorc).y1 = y2 * Math.Cos(Gisement)
                        HTempo(xmic, xmorc).Nx = 0
                        HTempo(xmic, xmorc).Ny = 0

                        If xmorc = 188 Then 'Si 188 alors on sé que LatX > 58°, et, en toute logique Nx et Ny ne sont pas nulles
                            HTempo(xmic, 188).Nx = -(y2 * Math.Sin(Gisement))
                            HTempo(xmic, 188).Ny = y2 * Math.Cos(Gisement)
                        End If

                    End If

                    xmorc = xmorc + 1
                Loop

                xmic = xmic + 1
            Loop
            'fin analyse
            xmic = 0
            ' The final pass clears NH, x1 and y1 wherever y1 lies above ySd plus the tolerance,
            ' which includes untested steps stored after the first point. It also clears hours
            ' beyond Limite2plageH. Nx and Ny are not touched, so the xmorc 188 values survive.
            Do While xmic <= 12
                xmorc = 0
                Do While xmorc <= 188
                    If HTempo(xmic, xmorc).y1 > ySd + 0.000001 Then
                        HTempo(xmic, xmorc).NH = Nothing
                        HTempo(xmic, xmorc).x1 = Nothing
                        HTempo(xmic, xmorc).y1 = Nothing
                    End If
                    If xmic > Limite2plageH Then
                        HTempo(xmic, xmorc).NH = Nothing
                        HTempo(xmic, xmorc).x1 = Nothing
                        HTempo(xmic, xmorc).y1 = Nothing
                    End If
                    xmorc = xmorc + 1
                Loop
                xmic = xmic + 1
            Loop


        End If


        ' TrimTEMPORAIRES runs on the table only when FlagCalculTableOk is set; otherwise HTempo
        ' stays as built here.
        If FlagCalculTableOk Then TrimTEMPORAIRES()

    End Sub

    ''' <summary>
    ''' Uses the same sweep and storage scheme as the EST routine. It differs in how the quadrant is
    ''' chosen once AxeHtempo reaches JP_Pi, in having no hour-6 rejection, and in clipping low hour
    ''' numbers instead of high ones.
    ''' </summary>
    Private Sub HeuresTemporairesHEMISUDOUEST2plages()
        Dim Ah1 As Double
        Dim Ah2 As Double
        Dim LatInRADIAN As Double = RécupLat
        Dim TanLat As Double = Math.Tan(LatInRADIAN)
        Dim Eps As Double = -Epsilon * (JP_Pi / 200)
        Dim AngleHoraireAzimut As Double
        Dim xmorc As Integer
        Dim xmic As Integer, intervA, AxeHtempo, SousRadical, CotAngHor, AngZal, GisementEnRadian As Double
        Dim x0, x1, x2, x3, y1, y2 As Double
        Dim HNoncompleteEnYsd As Boolean
        Dim Limite2plageH As Integer
        '===================================
        '===================================
        Dim PosHivDansTrig As Double = 360.0 - RécupPosStyle
        ' Origine carries over between steps. When Atab is exactly 0 while AxeHtempo is below
        ' JP_Pi, no rule below assigns it, so Gisement uses the previous step's Origine, or this 0
        ' on the first step.
        Origine = 0
        If LatInRADIAN * JP_RDD <= 58.0 Then

            ReDim HTempo(13, 2)
            xmic = 0
            Do While xmic <= 12


                HNoncompleteEnYsd = False

                xmorc = 0
                Do While xmorc <= 188 'voir le 2pi /360 PLUTOT 188 pour solution

                    AngleHoraireAzimut = Eps + 0.0043633231299858195 * xmorc


                    If xmorc = 188 Then AngleHoraireAzimut = Epsilon * (JP_Pi / 200)



                    CosAnho = TanLat * Math.Tan(AngleHoraireAzimut)
                    Ah1 = Math.Acos(CosAnho) * JP_RDD 'Lever soleil
                    Ah2 = 360.0 - Math.Acos(CosAnho) * JP_RDD ' Coucher du soleil

                    intervA = Math.Abs(Ah2 - Ah1) / 12
                    Limite2plageH = CInt(Fix((Ah2 - Ah1) / intervA))

                    AxeHtempo = Ah1 * JP_DDR + intervA * xmic * JP_DDR
                    Module1.CotAnHo = 1 / Math.Tan(AxeHtempo)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)
                    '*************************************************************
                    If AxeHtempo < JP_Pi Then
                        ' Below JP_Pi, Origine is 0 for positive Atab and JP_Pi for negative Atab.
                        ' A negative Atab is then shifted by JP_Pi for the horizon and x0 terms.
                        If Atab > 0 Then Origine = 0
                        If Atab < 0 Then Origine = JP_Pi
                        If AxeHtempo > JP_Pi And Atab > 0 Then Origine = JP_Pi

                        Gisement = Origine + Atab
                        If Atab < 0 Then Atab = Atab + JP_Pi
                        If AxeHtempo > JP_Pi And Atab > 0 And Atab < JP_90 Then Atab = Atab + JP_Pi

                        LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))
                    End If
                    '****************************************************************

                    If AxeHtempo >= JP_Pi Then
                        ' From JP_Pi on, a nonnegative Atab takes Origine JP_Pi and a positive one
                        ' becomes Atab - JP_Pi, while a negative one takes 2 * JP_Pi and stays as
                        ' it is. At exactly JP_Pi, Atab is first raised by 0.0003: tracing Atab =
                        ' 0.2 gives 0.2003 and Gisement = JP_Pi + 0.2003, then Atab becomes 0.2003
                        ' - JP_Pi, 0.2003 and finally JP_Pi + 0.2003. The shift also moves a
                        ' slightly negative Atab onto the nonnegative path.
                        If AxeHtempo = JP_Pi Then
                            Atab = Atab + 0.0003
                            Origine = JP_Pi
                        End If

                        If AxeHtempo < JP_Pi And Atab < 0 Then Origine = JP_Pi
                        If AxeHtempo > JP_Pi And Atab < 0 Then Origine = JP_Pi * 2


                        If Atab >= 0 Then Origine = JP_Pi
                        Gisement = Origine + Atab

                        If Atab > 0 Then Atab = -(JP_Pi - Atab)
                        If AxeHtempo <= JP_Pi And Atab < 0 Then Atab = Atab + JP_Pi
                        If AxeHtempo = JP_Pi Then Atab = Atab + JP_Pi

                        LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))
                    End If


                    ' *****************************************************
                    x0 = AtSst - Atab 'HTsup_par_Ahorizon - Angle_horaire_soleil_entre_Horizon_sup_Soleil
                    x1 = Sst * Math.Sin(x0)
                    x2 = Sst * Math.Cos(x0)
                    SousRadical = Math.Abs(x1) ^ 2 + Sd ^ 2
                    x3 = Math.Sqrt(SousRadical) 'Segment HD hypoténuse du triangle rectangle SD,Sd,SIN(x0)*Sst
                    CotAngHor = x3 / x2
                    AngZal = Math.Abs(Math.Atan(CotAngHor))
                    ' ********************************************
                    If AxeHtempo < JP_Pi Then
                        ' Below JP_Pi, AngZal is reflected using the same two-sided window as in
                        ' the EST routine.
                        If Math.Abs(Gisement - PosHivDansTrig * JP_DDR) < 3 * JP_90 Then
                            If Math.Abs(PosHivDansTrig * JP_DDR - Gisement) >= JP_90 Then AngZal = JP_Pi - AngZal
                        End If
                    End If

                    '****************************************************************
                    If AxeHtempo >= JP_Pi Then
                        ' From JP_Pi on, AngZal is flipped for any gap of JP_90 or more, with no
                        ' upper bound. For example, a gap of 3.5 * JP_90 flips here but would not
                        ' flip below JP_Pi.
                        If Math.Abs(PosHivDansTrig * JP_DDR - Gisement) >= JP_90 Then AngZal = JP_Pi - AngZal
                    End If

                    GisementEnRadian = AngZal - AngleHoraireAzimut
                    y2 = x3 * Math.Tan(GisementEnRadian) + x2
                    y1 = y2 * Math.Cos(Gisement)


                    ' Runs the same first-point search as the EST routine, but has no hour-6 rule,
                    ' so hour 6 can be kept in this branch.
                    If HNoncompleteEnYsd = False Then
                        If y1 < ySd + 0.000001 Then
                            HTempo(xmic, 0).NH = xmic
                            HTempo(xmic, 0).x1 = -(y2 * Math.Sin(Gisement))
                            HTempo(xmic, 0).y1 = y2 * Math.Cos(Gisement)
                            HNoncompleteEnYsd = True
                        End If
                        If y2 > LimRDec Then
                            HTempo(xmic, 0).NH = Nothing
                            HTempo(xmic, 0).x1 = Nothing
                            HTempo(xmic, 0).y1 = Nothing
                            HNoncompleteEnYsd = False
                        End If
                        If y2 + x2 < 0 Then
                            HTempo(xmic, 0).NH = Nothing
                            HTempo(xmic, 0).x1 = Nothing
                            HTempo(xmic, 0).y1 = Nothing
                            HNoncompleteEnYsd = False
                        End If

                    End If


                    ' Slot 1 tracking and the early exit work as in the EST routine.
                    If HNoncompleteEnYsd = True Then
                        If y2 > LimRDec Then Exit Do
                        If y2 < 0 Then Exit Do
                        If y1 < ySd + 0.000001 Then
                            HTempo(xmic, 1).NH = xmic
                            HTempo(xmic, 1).x2 = -(y2 * Math.Sin(Gisement))
                            HTempo(xmic, 1).y2 = y2 * Math.Cos(Gisement)
                            HTempo(xmic, 1).Nx = HTempo(xmic, 1).x2
                            HTempo(xmic, 1).Ny = HTempo(xmic, 1).y2
                        End If
                    End If


                    xmorc = xmorc + 1
                Loop
                xmic = xmic + 1
            Loop
            'lissage
            xmic = 0
            Do While xmic <= 12
                If HTempo(xmic, 0).y1 > ySd + 0.000001 Then

                    HTempo(xmic, 0).NH = Nothing
                    HTempo(xmic, 0).x1 = Nothing
                    HTempo(xmic, 0).y1 = Nothing

                    HTempo(xmic, 1).NH = Nothing
                    HTempo(xmic, 1).x2 = Nothing
                    HTempo(xmic, 1).y2 = Nothing
                End If
                If HTempo(xmic, 0).x1 = HTempo(xmic, 1).x2 And HTempo(xmic, 0).y1 = HTempo(xmic, 1).y2 Then

                    HTempo(xmic, 0).NH = Nothing
                    HTempo(xmic, 0).x1 = Nothing
                    HTempo(xmic, 0).y1 = Nothing

                    HTempo(xmic, 1).NH = Nothing
                    HTempo(xmic, 1).x2 = Nothing
                    HTempo(xmic, 1).y2 = Nothing
                End If
                ' Clipping works from the low end, mirroring the EST test xmic > Limite2plageH,
                ' and removes the first 12 - Limite2plageH hours. With Limite2plageH = 12, the
                ' bound is 0 and nothing is removed.
                If xmic < (12 - Limite2plageH) Then
                    HTempo(xmic, 0).NH = Nothing
                    HTempo(xmic, 0).x1 = Nothing
                    HTempo(xmic, 0).y1 = Nothing

                    HTempo(xmic, 1).NH = Nothing
                    HTempo(xmic, 1).x2 = Nothing
                    HTempo(xmic, 1).y2 = Nothing
                End If
                xmic = xmic + 1
            Loop

        End If

        '***************************************************************************
        '*
        '*
        '***************************************************************************
        If LatInRADIAN * JP_RDD > 58 Then

            ' Above 58, the one-entry-per-step layout of the EST routine is used.
            ReDim HTempo(13, 189)
            xmic = 0
            Do While xmic <= 12

                HNoncompleteEnYsd = False
                xmorc = 0
                Do While xmorc <= 188 'voir le 2pi /360 PLUTOT 188 pour solution

                    AngleHoraireAzimut = Eps + 0.0043633231299858195 * xmorc

                    If xmorc = 188 Then AngleHoraireAzimut = Epsilon * (JP_Pi / 200)
                    CosAnho = TanLat * Math.Tan(AngleHoraireAzimut)
                    Ah1 = Math.Acos(CosAnho) * JP_RDD 'Lever soleil
                    Ah2 = 360.0 - Math.Acos(CosAnho) * JP_RDD ' Coucher du soleil

                    intervA = Math.Abs(Ah2 - Ah1) / 12
                    Limite2plageH = CInt(Fix((Ah2 - Ah1) / intervA))

                    AxeHtempo = Ah1 * JP_DDR + intervA * xmic * JP_DDR
                    Module1.CotAnHo = 1 / Math.Tan(AxeHtempo)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)
                    '*************************************************************
                    If AxeHtempo < JP_Pi Then
                        If Atab > 0 Then Origine = 0
                        If Atab < 0 Then Origine = JP_Pi
                        If AxeHtempo > JP_Pi And Atab > 0 Then Origine = JP_Pi

                        Gisement = Origine + Atab
                        If Atab < 0 Then Atab = Atab + JP_Pi
                        If AxeHtempo > JP_Pi And Atab > 0 And Atab < JP_90 Then Atab = Atab + JP_Pi

                        LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))
                    End If
                    '****************************************************************

                    If AxeHtempo >= JP_Pi Then
                        If AxeHtempo = JP_Pi Then
                            Atab = Atab + 0.0003
                            Origine = JP_Pi
                        End If

                        If AxeHtempo < JP_Pi And Atab < 0 Then Origine = JP_Pi
                        If AxeHtempo > JP_Pi And Atab < 0 Then Origine = JP_Pi * 2


                        If Atab >= 0 Then Origine = JP_Pi
                        Gisement = Origine + Atab

                        If Atab > 0 Then Atab = -(JP_Pi - Atab)
                        If AxeHtempo <= JP_Pi And Atab < 0 Then Atab = Atab + JP_Pi
                        If AxeHtempo = JP_Pi Then Atab = Atab + JP_Pi

                        LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))
                    End If
                    ' *****************************************************

                    x0 = AtSst - Atab
                    x1 = Sst * Math.Sin(x0)
                    x2 = Sst * Math.Cos(x0)
                    SousRadical = Math.Abs(x1) ^ 2 + Sd ^ 2
                    x3 = Math.Sqrt(SousRadical)
                    CotAngHor = x3 / x2
                    AngZal = Math.Abs(Math.Atan(CotAngHor))

                    ' Unlike the lower-latitude OUEST branch, the unbounded flip further down
                    ' needs AxeHtempo strictly above JP_Pi. An AxeHtempo of exactly JP_Pi
                    ' therefore gets no reflection of AngZal here.
                    If AxeHtempo < JP_Pi Then
                        '*****************************************************************
                        If Math.Abs(Gisement - PosHivDansTrig * JP_DDR) < 3 * JP_90 Then
                            If Math.Abs(PosHivDansTrig * JP_DDR - Gisement) >= JP_90 Then AngZal = JP_Pi - AngZal
                        End If

                    End If

                    If AxeHtempo > JP_Pi Then

                        '******************************************************************
                        If Math.Abs(PosHivDansTrig * JP_DDR - Gisement) >= JP_90 Then AngZal = JP_Pi - AngZal
                    End If

                    GisementEnRadian = AngZal - AngleHoraireAzimut

                    y2 = x3 * Math.Tan(GisementEnRadian) + x2
                    y1 = y2 * Math.Cos(Gisement)

                    ' Uses the same test chain as the EST routine without the hour-6 case. The
                    ' flag-true block then also zeroes Nx and Ny of the step just stored.
                    If HNoncompleteEnYsd = False Then
                        If y1 > ySd + 0.000001 Then
                            HTempo(xmic, xmorc).NH = Nothing
                            HTempo(xmic, xmorc).x1 = Nothing
                            HTempo(xmic, xmorc).y1 = Nothing
                        ElseIf y2 > LimRDec Then
                            HTempo(xmic, xmorc).NH = Nothing
                            HTempo(xmic, xmorc).x1 = Nothing
                            HTempo(xmic, xmorc).y1 = Nothing
                        ElseIf y2 + x2 < 0 Then
                            HTempo(xmic, xmorc).NH = Nothing
                            HTempo(xmic, xmorc).x1 = Nothing
                            HTempo(xmic, xmorc).y1 = Nothing

                        Else
                            HTempo(xmic, xmorc).NH = xmic
                            HTempo(xmic, xmorc).x1 = -(y2 * Math.Sin(Gisement))
                            HTempo(xmic, xmorc).y1 = y2 * Math.Cos(Gisement)
                            HTempo(xmic, xmorc).Nx = HTempo(xmic, xmorc).x1
                            HTempo(xmic, xmorc).Ny = HTempo(xmic, xmorc).y1

                            If HNoncompleteEnYsd = False Then HNoncompleteEnYsd = True

                        End If
                    End If

                    If HNoncompleteEnYsd = True Then
                        '*************************************************
                        HTempo(xmic, xmorc).NH = xmic
                        HTempo(xmic, xmorc).x1 = -(y2 * Math.Sin(Gisement))
                        HTempo(xmic, xmorc).y1 = y2 * Math.Cos(Gisement)
                        HTempo(xmic, xmorc).Nx = 0
                        HTempo(xmic, xmorc).Ny = 0

                        If xmorc = 188 Then 'Si 188 alors on sé que LatX > 58°, et, en toute logique Nx et Ny ne sont pas nulles
                            HTempo(xmic, 188).Nx = -(y2 * Math.Sin(Gisement))
                            HTempo(xmic, 188).Ny = y2 * Math.Cos(Gisement)
                        End If

                    End If

                    xmorc = xmorc + 1
                Loop

                xmic = xmic + 1
            Loop
            'fin analyse
            xmic = 0
            ' Clears NH, x1 and y1 above ySd plus the tolerance, and for hours below 12 -
            ' Limite2plageH, leaving Nx and Ny untouched.
            Do While xmic <= 12
                xmorc = 0
                Do While xmorc <= 188
                    If HTempo(xmic, xmorc).y1 > ySd + 0.000001 Then
                        HTempo(xmic, xmorc).NH = Nothing
                        HTempo(xmic, xmorc).x1 = Nothing
                        HTempo(xmic, xmorc).y1 = Nothing
                    End If
                    If xmic < (12 - Limite2plageH) Then
                        HTempo(xmic, xmorc).NH = Nothing
                        HTempo(xmic, xmorc).x1 = Nothing
                        HTempo(xmic, xmorc).y1 = Nothing
                    End If
                    xmorc = xmorc + 1
                Loop
                xmic = xmic + 1
            Loop


        End If


        ' Called under the same FlagCalculTableOk condition as in the EST routine.
        If FlagCalculTableOk Then TrimTEMPORAIRES()
    End Sub


End Class
