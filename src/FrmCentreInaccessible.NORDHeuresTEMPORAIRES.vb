' Traces thirteen curves, numbered 0 to 12, on a frame whose lines all start from a centre at
' (XcentreINAC, YcentreINAC); each of the three methods handles one case and refills the shared
' array HTempo. For every curve, the angle Ht is swept in 189 steps from -Epsilon to +Epsilon,
' both converted with pi/200. At each step, the arc given by Math.Acos is cut into twelve equal
' parts to choose Lt, which sets a direction from the centre (Atab, Gisement) and a distance Pas
' along it. At 58 or below, only each curve's first and last in-frame points are kept, in columns
' 0 and 1; above 58, every step keeps its own point in column H, and column 188 also holds the
' curve number and end point. Each ReDim discards the previous contents, so only the last method
' called leaves its result; all three read form fields set elsewhere and write shared fields such
' as Atab, Gisement, Origine and LimiteHorizon.
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds each curve by scanning Ht upward. At 58 or below, the first point that passes the
    ''' frame tests becomes the start, and every later passing point overwrites the end, so the pair
    ''' spans the in-frame part of the curve. Above 58, each step is stored separately.
    ''' </summary>
    Private Sub NORDestHeuresTEMPORAIRESest()

        Dim Lat As Double
        Dim TanLat As Double
        Dim DecliRad As Double
        Dim Hmax As Double
        Dim Hmin As Double
        Dim Lt, Ht As Double
        Dim Diff As Double
        Dim ChainA As Double
        Dim ChainB As Double
        Dim ChainC As Double
        Dim ChainD As Double
        Dim ChainE As Double
        Dim H As Integer
        Dim Dec As Integer
        Dim L6 As Double
        Dim Pas As Double
        Dim XP, YP As Double
        Dim APM As Boolean

        '******************************************************************
        '***********************  EST   ***********************************
        '******************************************************************
        Lat = RécupLat
        TanLat = Math.Tan(Lat)
        ' Start of the sweep: Epsilon is negated and converted with pi/200. Each step H adds
        ' HOEnt/60 converted by JP_DDR.
        DecliRad = -Epsilon * (JP_Pi / 200)

        If ValLATITUDE <= 58 Then

            ' ReDim without Preserve discards earlier HTempo contents; this branch writes only
            ' columns 0 (start) and 1 (end) of rows 0 to 12.
            ReDim HTempo(13, 2)

            For Dec = 0 To 12

                ' APM stays False until a start point has been accepted for this curve; it chooses
                ' which of the two blocks below stores the point.
                APM = False

                For H = 0 To 188

                    Ht = DecliRad + (HOEnt / 60) * JP_DDR * H
                    ' Forcing the last step to exactly +Epsilon makes the sweep end on that bound
                    ' even when 188 steps of HOEnt/60 do not add up to it.
                    If H = 188 Then
                        Ht = Epsilon * (JP_Pi / 200)
                    End If

                    ' CosAnho is tan(Lat)·tan(Ht); when its magnitude exceeds 1, Math.Acos returns
                    ' NaN, and that NaN carries through every later value for this step.
                    CosAnho = TanLat * Math.Tan(Ht)

                    ' Hmax is the arccosine in degrees (0 to 180) and Hmin is its complement to
                    ' 360, so Hmin is never below Hmax. For an arccosine of 100°, Hmin is 260°,
                    ' Diff is 13.33°, and Dec 3 gives Lt = 140°, converted back to radians. Dec 6
                    ' always lands on the midpoint, 180°.
                    Hmax = Math.Acos(CosAnho) * JP_RDD
                    Hmin = 360 - Math.Acos(CosAnho) * JP_RDD

                    Diff = (Math.Abs(Hmin - Hmax) / 12)

                    Lt = (Hmax * JP_DDR + Diff * Dec * JP_DDR)

                    ' On this side, a curve's sweep stops at the first step whose Lt passes
                    ' LGmaxRad, keeping whatever start and end were already stored.
                    If Lt > LGmaxRad Then Exit For

                    CotAnHo = 1 / Math.Tan(Lt)

                    ' The denominator uses the shared CosDec, SinDec, SinLat and CosLat; Math.Atan
                    ' folds the result into -pi/2..pi/2, which the next lines unfold.
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)

                    ' Origine is 0 for a non-negative Atab and pi otherwise, and also pi once Lt
                    ' passes pi. Traced case by case, Atab ends equal to Gisement: Atab -0.3 gives
                    ' Gisement pi-0.3 and Atab pi-0.3, while Atab 0.4 with Lt over pi gives pi+0.4
                    ' for both.
                    If Atab >= 0 Then Origine = 0
                    If Atab < 0 Then Origine = JP_Pi
                    If Lt > JP_Pi And Atab > 0 Then Origine = JP_Pi
                    Gisement = Origine + Atab
                    If Atab < 0 Then Atab += JP_Pi

                    If Lt > JP_Pi And Atab > 0 And Atab < JP_Pi / 2 Then Atab += JP_Pi

                    ' ChainA is the angle between AtSst and this line. ChainD is SousStyleinac
                    ' projected along the line and ChainB its part across it; ChainC combines
                    ' ChainB with StyleDroitinac as the two sides of a right angle.
                    ChainA = AtSst - Atab
                    ChainB = SousStyleinac * Math.Sin(ChainA)
                    ChainD = SousStyleinac * Math.Cos(ChainA)
                    ChainC = Math.Sqrt(Math.Abs(ChainB) ^ 2 + StyleDroitinac ^ 2)
                    ' Atab with Abs keeps ChainE within 0..pi/2. When Gisement lies a right angle
                    ' or more from RécupPosStyle, the next line replaces ChainE by its supplement,
                    ' so 0.4 becomes pi-0.4 = 2.74.
                    ChainE = Math.Abs(Math.Atan(ChainC / ChainD))

                    If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= JP_Pi / 2 Then ChainE = JP_Pi - ChainE

                    ' Here Ht is subtracted; NORDouestHeuresTEMPORAIRES adds it instead.
                    L6 = ChainE - Ht

                    ' Pas is the distance from the centre along the line: ChainD plus
                    ' ChainC·tan(L6). For example, ChainC 10, ChainD 5 and L6 = 45° give 15. A
                    ' negative Pas points to the opposite side of the centre.
                    Pas = ChainC * Math.Tan(L6) + ChainD

                    ' XP feeds only the left and right frame tests. The stored points are rebuilt
                    ' from Gisement, with the Y term added to YcentreINAC.
                    XP = XcentreINAC + Pas * Math.Sin(Atab)
                    YP = YcentreINAC - Pas * Math.Cos(Atab)

                    ' Start block: the point is stored and APM is set first. Any failed test then
                    ' clears the point and sets APM back to False, so the next step tries again.
                    If APM = False Then

                        HTempo(Dec, 0).NH = Dec
                        HTempo(Dec, 0).x1 = Pas * Math.Sin(Gisement) + XcentreINAC
                        HTempo(Dec, 0).y1 = Pas * Math.Cos(Gisement) + YcentreINAC

                        If APM = False Then APM = True

                        If XP <= 0 - BordGauche Or XP >= LargeurCadre + BordDroitCadre Then
                            HTempo(Dec, 0).NH = Nothing
                            HTempo(Dec, 0).x1 = Nothing
                            HTempo(Dec, 0).y1 = Nothing
                            APM = False
                        End If

                        ' CSng rounds to Single before the comparison with -BordBas; the end block
                        ' below has no such bottom test.
                        If CSng(Pas * Math.Cos(Gisement) + YcentreINAC) < 0 - BordBas Then
                            HTempo(Dec, 0).NH = Nothing
                            HTempo(Dec, 0).x1 = Nothing
                            HTempo(Dec, 0).y1 = Nothing
                            APM = False
                        End If

                        ' A negative Pas, or a negative Pas + ChainD, also wipes column 1,
                        ' clearing both ends of the curve.
                        If Pas < 0 Or Pas + ChainD < 0 Then
                            HTempo(Dec, 0).NH = Nothing
                            HTempo(Dec, 0).x1 = Nothing
                            HTempo(Dec, 0).y1 = Nothing
                            HTempo(Dec, 1).NH = Nothing
                            HTempo(Dec, 1).x1 = Nothing
                            HTempo(Dec, 1).y1 = Nothing
                            APM = False
                        End If

                    End If

                    ' This block also runs in the step that accepted the start, so an accepted
                    ' start always gets a matching end. Later steps keep moving the end until Pas
                    ' turns negative or XP leaves the frame, which ends this curve's sweep.
                    If APM = True Then

                        If Pas < 0 Then Exit For
                        If XP <= 0 - BordGauche Or XP >= LargeurCadre + BordDroitCadre Then Exit For

                        HTempo(Dec, 1).NH = Dec
                        HTempo(Dec, 1).x2 = Pas * Math.Sin(Gisement) + XcentreINAC
                        HTempo(Dec, 1).y2 = Pas * Math.Cos(Gisement) + YcentreINAC
                        HTempo(Dec, 1).Nx = HTempo(Dec, 1).x2
                        HTempo(Dec, 1).Ny = HTempo(Dec, 1).y2

                    End If

                Next H

            Next Dec

            ' A curve whose start and end coincide (a single accepted point, or none at all with
            ' both left at defaults) is cleared so that no zero-length segment remains.
            For Dec = 0 To 12
                If HTempo(Dec, 0).x1 = HTempo(Dec, 1).x2 And HTempo(Dec, 0).y1 = HTempo(Dec, 1).y2 Then
                    HTempo(Dec, 0).NH = Nothing
                    HTempo(Dec, 0).x1 = Nothing
                    HTempo(Dec, 0).y1 = Nothing
                    HTempo(Dec, 1).NH = Nothing
                    HTempo(Dec, 1).x2 = Nothing
                    HTempo(Dec, 1).y2 = Nothing
                End If
            Next
        End If

        If ValLATITUDE > 58 Then

            ' Above 58, every step H gets its own column, so index H can reach 188; Nothing resets
            ' a field to its type's default.
            ReDim HTempo(13, 189)

            For Dec = 0 To 12

                For H = 0 To 188

                    Ht = DecliRad + (HOEnt / 60) * JP_DDR * H
                    If H = 188 Then
                        Ht = Epsilon * (JP_Pi / 200)
                    End If

                    CosAnho = TanLat * Math.Tan(Ht)

                    Hmax = Math.Acos(CosAnho) * JP_RDD
                    Hmin = 360 - Math.Acos(CosAnho) * JP_RDD

                    Diff = (Math.Abs(Hmin - Hmax) / 12)

                    Lt = (Hmax * JP_DDR + Diff * Dec * JP_DDR)

                    CotAnHo = 1 / Math.Tan(Lt)

                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)

                    If Atab >= 0 Then Origine = 0
                    If Atab < 0 Then Origine = JP_Pi
                    If Lt > JP_Pi And Atab > 0 Then Origine = JP_Pi
                    Gisement = Origine + Atab
                    If Atab < 0 Then Atab += JP_Pi

                    If Lt > JP_Pi And Atab > 0 And Atab < JP_Pi / 2 Then Atab += JP_Pi

                    ChainA = AtSst - Atab
                    ChainB = SousStyleinac * Math.Sin(ChainA)
                    ChainD = SousStyleinac * Math.Cos(ChainA)
                    ChainC = Math.Sqrt(Math.Abs(ChainB) ^ 2 + StyleDroitinac ^ 2)
                    ChainE = Math.Abs(Math.Atan(ChainC / ChainD))

                    If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= JP_Pi / 2 Then ChainE = JP_Pi - ChainE

                    L6 = ChainE - Ht

                    Pas = ChainC * Math.Tan(L6) + ChainD

                    XP = XcentreINAC + Pas * Math.Sin(Atab)
                    YP = YcentreINAC - Pas * Math.Cos(Atab)

                    ' NH is written only in column 188. Nx/Ny there are overwritten at each step
                    ' and end as the last computed point. This branch has no LGmaxRad cut, so each
                    ' curve runs all 189 steps.
                    HTempo(Dec, 188).NH = Dec
                    HTempo(Dec, H).x1 = Pas * Math.Sin(Gisement) + XcentreINAC
                    HTempo(Dec, H).y1 = Pas * Math.Cos(Gisement) + YcentreINAC
                    HTempo(Dec, 188).Nx = Pas * Math.Sin(Gisement) + XcentreINAC
                    HTempo(Dec, 188).Ny = Pas * Math.Cos(Gisement) + YcentreINAC

                    ' Each failing test zeroes only this step's point, leaving a gap rather than
                    ' ending the curve; the end point in column 188 is not cleared.
                    If CSng(Pas * Math.Cos(Gisement) + YcentreINAC) < 0 - BordBas Then
                        HTempo(Dec, H).x1 = Nothing
                        HTempo(Dec, H).y1 = Nothing
                    End If

                    If Pas + ChainD < 0 Then
                        HTempo(Dec, H).x1 = Nothing
                        HTempo(Dec, H).y1 = Nothing
                    End If

                    If XP <= 0 - BordGauche Or XP >= LargeurCadre + BordDroitCadre Then
                        HTempo(Dec, H).x1 = Nothing
                        HTempo(Dec, H).y1 = Nothing
                    End If

                Next H

            Next Dec

        End If

    End Sub

    ''' <summary>
    ''' Same sweep as the east case, with three differences: L6 adds Ht, the sweep is cut by
    ''' LGminRad at any step and by LGmaxRad once started, and start points must also clear a
    ''' horizon distance and a vertical limit.
    ''' </summary>
    Private Sub NORDouestHeuresTEMPORAIRES()

        Dim Lat As Double
        Dim TanLat As Double
        Dim DecliRad As Double
        Dim Hmax As Double
        Dim Hmin As Double
        Dim Lt, Ht As Double
        Dim Diff As Double
        Dim ChainA As Double
        Dim ChainB As Double
        Dim ChainC As Double
        Dim ChainD As Double
        Dim ChainE As Double
        Dim H As Integer
        Dim Dec As Integer
        Dim L6 As Double
        Dim Pas As Double
        Dim XP, YP As Double
        Dim Test As Single
        Dim APM As Boolean

        '*****************************************************************
        '**************  NORD OUEST 1  Lat < 58   ************************
        '*****************************************************************

        Lat = RécupLat
        TanLat = Math.Tan(Lat)
        DecliRad = -Epsilon * (JP_Pi / 200)

        If ValLATITUDE <= 58 Then

            ReDim HTempo(13, 2)

            For Dec = 0 To 12

                APM = False

                For H = 0 To 188

                    Ht = DecliRad + (HOEnt / 60) * JP_DDR * H
                    If H = 188 Then
                        Ht = Epsilon * (JP_Pi / 200)
                    End If

                    CosAnho = TanLat * Math.Tan(Ht)

                    Hmax = Math.Acos(CosAnho) * JP_RDD
                    Hmin = 360 - Math.Acos(CosAnho) * JP_RDD

                    Diff = (Math.Abs(Hmin - Hmax) / 12)

                    Lt = (Hmax * JP_DDR + Diff * Dec * JP_DDR)

                    ' Lt below LGminRad ends the curve's sweep at once, whether or not a start was
                    ' found.
                    If Lt < LGminRad Then Exit For

                    CotAnHo = 1 / Math.Tan(Lt)

                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)

                    ' Origine is not set in this method, so its current shared value is used; it
                    ' is read as degrees here, because Atab is converted to degrees before the
                    ' subtraction and the result is converted back.
                    Gisement = (Origine - (Atab * JP_RDD)) * JP_DDR
                    ' LimiteHorizon is the distance along the line needed to span DeltaHorizon at
                    ' angle Atab, less BordBas: DeltaHorizon 50 at Atab = 60° gives 100 - BordBas.
                    ' A shorter Pas is rejected.
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab)) - BordBas

                    ChainA = AtSst - Atab
                    ChainB = SousStyleinac * Math.Sin(ChainA)
                    ChainD = SousStyleinac * Math.Cos(ChainA)
                    ChainC = Math.Sqrt(Math.Abs(ChainB) ^ 2 + StyleDroitinac ^ 2)
                    ChainE = Math.Abs(Math.Atan(ChainC / ChainD))

                    If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= JP_Pi / 2 Then ChainE = JP_Pi - ChainE

                    L6 = ChainE + Ht

                    Pas = ChainC * Math.Tan(L6) + ChainD

                    XP = XcentreINAC + Pas * Math.Sin(Atab)
                    YP = YcentreINAC - Pas * Math.Cos(Atab)
                    ' Test is the size of the vertical offset from the centre as a Single,
                    ' regardless of sign; with a centre Y of 200, an offset of -250 gives 250 and
                    ' fails the check.
                    Test = Math.Abs(CSng(Pas * Math.Cos(Gisement)))

                    If APM = False Then

                        ' The checks run as an ElseIf chain, so only the first failure is acted
                        ' on; the point is stored and APM set only when every check passes.
                        If Pas < LimiteHorizon Then

                            HTempo(Dec, 0).NH = Nothing
                            HTempo(Dec, 0).x1 = Nothing
                            HTempo(Dec, 0).y1 = Nothing

                        ElseIf XP <= 0 - BordGauche Or XP >= LargeurCadre Then
                            HTempo(Dec, 0).NH = Nothing
                            HTempo(Dec, 0).x1 = Nothing
                            HTempo(Dec, 0).y1 = Nothing

                        ElseIf Test > CSng(YcentreINAC) Then
                            HTempo(Dec, 0).NH = Nothing
                            HTempo(Dec, 0).x1 = Nothing
                            HTempo(Dec, 0).y1 = Nothing

                        ElseIf Pas < 0 Or Pas + ChainD < 0 Then
                            HTempo(Dec, 0).NH = Nothing
                            HTempo(Dec, 0).x1 = Nothing
                            HTempo(Dec, 0).y1 = Nothing

                        Else

                            HTempo(Dec, 0).NH = Dec
                            HTempo(Dec, 0).x1 = Pas * Math.Sin(Gisement) + XcentreINAC
                            HTempo(Dec, 0).y1 = Pas * Math.Cos(Gisement) + YcentreINAC

                            If APM = False Then APM = True

                        End If

                    End If

                    If APM Then

                        ' Once started, any failed check ends the sweep instead of skipping the
                        ' step, so column 1 keeps the last point that passed.
                        If Lt > LGmaxRad Then Exit For

                        If Pas < LimiteHorizon Then Exit For

                        ' The right limit here is LargeurCadre alone, as in the start test.
                        If XP <= 0 - BordGauche Or XP >= LargeurCadre Then Exit For

                        If Test > CSng(YcentreINAC) Then Exit For

                        If Pas < 0 Then Exit For

                        HTempo(Dec, 1).NH = Dec
                        HTempo(Dec, 1).x2 = Pas * Math.Sin(Gisement) + XcentreINAC
                        HTempo(Dec, 1).y2 = Pas * Math.Cos(Gisement) + YcentreINAC
                        HTempo(Dec, 1).Nx = HTempo(Dec, 1).x2
                        HTempo(Dec, 1).Ny = HTempo(Dec, 1).y2

                    End If

                Next H

            Next Dec

            For Dec = 0 To 12
                If HTempo(Dec, 0).x1 = HTempo(Dec, 1).x2 And HTempo(Dec, 0).y1 = HTempo(Dec, 1).y2 Then
                    HTempo(Dec, 0).NH = Nothing
                    HTempo(Dec, 0).x1 = Nothing
                    HTempo(Dec, 0).y1 = Nothing
                    HTempo(Dec, 1).NH = Nothing
                    HTempo(Dec, 1).x2 = Nothing
                    HTempo(Dec, 1).y2 = Nothing
                End If
            Next
        End If

        '*******************************************************************************************
        '*********************************** Lat > 58 **********************************************
        '*******************************************************************************************

        If ValLATITUDE > 58 Then ' mode Polaire mais pas de soleil à minuit

            ' Polar branch: each step is stored in its own column, a failing test zeroes that
            ' point, and column 188 tracks the curve number and latest end.
            ReDim HTempo(13, 189)

            For Dec = 0 To 12

                APM = False

                For H = 0 To 188

                    Ht = DecliRad + (HOEnt / 60) * JP_DDR * H
                    If H = 188 Then
                        Ht = Epsilon * (JP_Pi / 200)
                    End If

                    CosAnho = TanLat * Math.Tan(Ht)

                    Hmax = Math.Acos(CosAnho) * JP_RDD
                    Hmin = 360 - Math.Acos(CosAnho) * JP_RDD

                    Diff = (Math.Abs(Hmin - Hmax) / 12)

                    Lt = (Hmax * JP_DDR + Diff * Dec * JP_DDR)

                    ' LGminRad still ends the sweep here, unlike the polar branch of
                    ' NORDestHeuresTEMPORAIRESest, which has no Lt cut.
                    If Lt < LGminRad Then Exit For

                    CotAnHo = 1 / Math.Tan(Lt)

                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)

                    Gisement = (Origine - (Atab * JP_RDD)) * JP_DDR
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab)) - BordBas

                    ChainA = AtSst - Atab
                    ChainB = SousStyleinac * Math.Sin(ChainA)
                    ChainD = SousStyleinac * Math.Cos(ChainA)
                    ChainC = Math.Sqrt(Math.Abs(ChainB) ^ 2 + StyleDroitinac ^ 2)
                    ChainE = Math.Abs(Math.Atan(ChainC / ChainD))

                    If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= JP_Pi / 2 Then ChainE = JP_Pi - ChainE

                    L6 = ChainE + Ht

                    Pas = ChainC * Math.Tan(L6) + ChainD

                    XP = XcentreINAC + Pas * Math.Sin(Atab)
                    YP = YcentreINAC - Pas * Math.Cos(Atab)
                    Test = Math.Abs(CSng(Pas * Math.Cos(Gisement)))

                    HTempo(Dec, 188).NH = Dec
                    HTempo(Dec, 188).Nx = Pas * Math.Sin(Gisement) + XcentreINAC
                    HTempo(Dec, 188).Ny = Pas * Math.Cos(Gisement) + YcentreINAC
                    HTempo(Dec, H).x1 = Pas * Math.Sin(Gisement) + XcentreINAC
                    HTempo(Dec, H).y1 = Pas * Math.Cos(Gisement) + YcentreINAC

                    If Pas < LimiteHorizon Then
                        HTempo(Dec, H).x1 = Nothing
                        HTempo(Dec, H).y1 = Nothing
                    End If

                    If Test > CSng(YcentreINAC) Then
                        HTempo(Dec, H).x1 = Nothing
                        HTempo(Dec, H).y1 = Nothing
                    End If

                    If Pas + ChainD < 0 Then
                        HTempo(Dec, H).x1 = Nothing
                        HTempo(Dec, H).y1 = Nothing
                    End If

                    If XP <= 0 - BordGauche Or XP >= LargeurCadre Then
                        HTempo(Dec, H).x1 = Nothing
                        HTempo(Dec, H).y1 = Nothing
                    End If

                    ' Correction des astronomiques tronquées
                    If Dec = 12 And H > 0 And XP >= LargeurCadre Then
                        ' For the last curve only, the first step past the right edge copies the
                        ' previous step's point (which may itself be zeroed) into this column and
                        ' column 188, then ends the sweep.
                        HTempo(Dec, H).x1 = HTempo(Dec, H - 1).x1
                        HTempo(Dec, H).y1 = HTempo(Dec, H - 1).y1
                        HTempo(Dec, 188).Nx = HTempo(Dec, H).x1
                        HTempo(Dec, 188).Ny = HTempo(Dec, H).y1
                        Exit For
                    End If

                Next H

            Next Dec

        End If

    End Sub

    ''' <summary>
    ''' Counterpart of the east method for the other side. Origine is reset here before use, L6
    ''' subtracts Ht, and the 58 threshold is tested on RécupLat converted to degrees rather than on
    ''' ValLATITUDE.
    ''' </summary>
    Private Sub NORDouestHeuresTEMPORAIRESouest()

        Dim Lat As Double
        Dim TanLat As Double
        Dim DecliRad As Double
        Dim Hmax As Double
        Dim Hmin As Double
        Dim Lt, Ht As Double
        Dim Diff As Double
        Dim ChainA As Double
        Dim ChainB As Double
        Dim ChainC As Double
        Dim ChainD As Double
        Dim ChainE As Double
        Dim H As Integer
        Dim Dec As Integer
        Dim L6 As Double
        Dim Pas As Double
        Dim X, Y As Double
        Dim APM As Boolean

        '****************************************************************
        '** NON ET Lat < 58 ** HEURES TEMPORAIRES   ***********************
        '****************************************************************
        Lat = RécupLat
        TanLat = Math.Tan(Lat)
        DecliRad = -Epsilon * (JP_Pi / 200)
        ' Starting Origine at pi gives it a defined value for any step that matches none of the
        ' quadrant rules below.
        Origine = JP_Pi
        '***************************************************************************************************
        If Lat * JP_RDD <= 58 Then

            ReDim HTempo(13, 2)

            For Dec = 0 To 12

                APM = False

                For H = 0 To 188

                    Ht = DecliRad + (HOEnt / 60) * JP_DDR * H
                    If H = 188 Then
                        Ht = Epsilon * (JP_Pi / 200)
                    End If

                    CosAnho = TanLat * Math.Tan(Ht)

                    Hmax = Math.Acos(CosAnho) * JP_RDD
                    Hmin = 360 - Math.Acos(CosAnho) * JP_RDD

                    Diff = (Math.Abs(Hmin - Hmax) / 12)

                    Lt = (Hmax * JP_DDR + Diff * Dec * JP_DDR)

                    ' Dec 6 puts Lt at the 180° midpoint (100 + 6·13.33 in the earlier example).
                    ' There tan is near zero, and the Lt < pi and Lt > pi tests below would depend
                    ' on rounding; adding 0.00001 always sends Lt to the Lt > pi side.
                    If Dec = 6 Then Lt = Lt + 0.00001

                    CotAnHo = 1 / Math.Tan(Lt)

                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)

                    ' A non-negative Atab takes Origine pi; a negative one takes pi before 180°
                    ' and 2pi after. Lt exactly pi with a negative Atab leaves Origine unchanged.
                    If Lt < JP_Pi And Atab < 0 Then Origine = JP_Pi
                    If Lt > JP_Pi And Atab < 0 Then Origine = 2 * JP_Pi
                    If Atab >= 0 Then Origine = JP_Pi

                    Gisement = Origine + Atab

                    ' For Lt up to pi, a positive Atab ends unchanged (0.5 → -2.64 → 0.5) and a
                    ' negative one is raised by pi. Past pi, a positive Atab drops by pi and a
                    ' negative one is kept.
                    If Atab > 0 Then Atab = -(JP_Pi - Atab)
                    If Lt <= JP_Pi And Atab < 0 Then Atab += JP_Pi

                    ' This limit uses Gisement rather than Atab and does not subtract BordBas.
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Gisement))

                    ChainA = AtSst - Atab
                    ChainB = SousStyleinac * Math.Sin(ChainA)
                    ChainD = SousStyleinac * Math.Cos(ChainA)
                    ChainC = Math.Sqrt(Math.Abs(ChainB) ^ 2 + StyleDroitinac ^ 2)
                    ChainE = Math.Abs(Math.Atan(ChainC / ChainD))

                    If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= JP_Pi / 2 Then ChainE = JP_Pi - ChainE

                    L6 = ChainE - Ht

                    Pas = ChainC * Math.Tan(L6) + ChainD

                    ' X is the same value later stored as x1, so the frame test checks the stored
                    ' point; the right limit includes BordDroitCadre.
                    X = XcentreINAC + Pas * Math.Sin(Gisement)
                    Y = YcentreINAC - Pas * Math.Cos(Gisement)

                    If APM = False Then

                        If Pas < LimiteHorizon Then

                            HTempo(Dec, 0).NH = Nothing
                            HTempo(Dec, 0).x1 = Nothing
                            HTempo(Dec, 0).y1 = Nothing


                        ElseIf X <= 0 - BordGauche Or X >= LargeurCadre + BordDroitCadre Then
                            HTempo(Dec, 0).NH = Nothing
                            HTempo(Dec, 0).x1 = Nothing
                            HTempo(Dec, 0).y1 = Nothing

                        ElseIf CSng(Pas * Math.Cos(Gisement) + YcentreINAC) < 0 - BordBas Then
                            HTempo(Dec, 0).NH = Nothing
                            HTempo(Dec, 0).x1 = Nothing
                            HTempo(Dec, 0).y1 = Nothing

                        ElseIf Pas + ChainD < 0 Then
                            HTempo(Dec, 0).NH = Nothing
                            HTempo(Dec, 0).x1 = Nothing
                            HTempo(Dec, 0).y1 = Nothing

                        Else

                            HTempo(Dec, 0).NH = Dec
                            HTempo(Dec, 0).x1 = Pas * Math.Sin(Gisement) + XcentreINAC
                            HTempo(Dec, 0).y1 = Pas * Math.Cos(Gisement) + YcentreINAC

                            If APM = False Then APM = True

                        End If

                    End If

                    ' The start step also reaches this block and becomes the first end. After
                    ' that, any failed check ends the sweep, leaving column 1 at the last passing
                    ' point.
                    If APM Then

                        If Pas < LimiteHorizon Then Exit For


                        If X <= 0 - BordGauche Or X >= LargeurCadre + BordDroitCadre Then Exit For

                        If CSng(Pas * Math.Cos(Gisement) + YcentreINAC) < 0 - BordBas Then Exit For

                        If Pas < 0 Then Exit For


                        HTempo(Dec, 1).NH = Dec
                        HTempo(Dec, 1).x2 = Pas * Math.Sin(Gisement) + XcentreINAC
                        HTempo(Dec, 1).y2 = Pas * Math.Cos(Gisement) + YcentreINAC
                        HTempo(Dec, 1).Nx = HTempo(Dec, 1).x2
                        HTempo(Dec, 1).Ny = HTempo(Dec, 1).y2

                    End If

                Next H

            Next Dec

            For Dec = 0 To 12
                If HTempo(Dec, 0).x1 = HTempo(Dec, 1).x2 And HTempo(Dec, 0).y1 = HTempo(Dec, 1).y2 Then
                    HTempo(Dec, 0).NH = Nothing
                    HTempo(Dec, 0).x1 = Nothing
                    HTempo(Dec, 0).y1 = Nothing
                    HTempo(Dec, 1).NH = Nothing
                    HTempo(Dec, 1).x2 = Nothing
                    HTempo(Dec, 1).y2 = Nothing
                End If
            Next
        End If

        '**********************************************************************************************
        '** NON ET Lat > 58*******************************************************************************
        '**********************************************************************************************

        If Lat * JP_RDD > 58 Then ' mode Polaire mais pas de soleil à minuit

            ' Polar branch for this side: there is no LGminRad or LGmaxRad cut, so each curve runs
            ' all 189 steps, with failing points zeroed one by one.
            ReDim HTempo(13, 189)

            For Dec = 0 To 12

                APM = False

                For H = 0 To 188

                    Ht = DecliRad + (HOEnt / 60) * JP_DDR * H
                    If H = 188 Then
                        Ht = Epsilon * (JP_Pi / 200)
                    End If

                    CosAnho = TanLat * Math.Tan(Ht)

                    Hmax = Math.Acos(CosAnho) * JP_RDD
                    Hmin = 360 - Math.Acos(CosAnho) * JP_RDD

                    Diff = (Math.Abs(Hmin - Hmax) / 12)

                    Lt = (Hmax * JP_DDR + Diff * Dec * JP_DDR)
                    ' The same nudge past 180° as in the branch above, for curve 6.
                    If Dec = 6 Then Lt = Lt + 0.00001

                    CotAnHo = 1 / Math.Tan(Lt)

                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)

                    If Lt < JP_Pi And Atab < 0 Then Origine = JP_Pi
                    If Lt > JP_Pi And Atab < 0 Then Origine = 2 * JP_Pi
                    If Atab >= 0 Then Origine = JP_Pi

                    Gisement = Origine + Atab

                    If Atab > 0 Then Atab = -(JP_Pi - Atab)
                    If Lt <= JP_Pi And Atab < 0 Then Atab += JP_Pi

                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Gisement))

                    ChainA = AtSst - Atab
                    ChainB = SousStyleinac * Math.Sin(ChainA)
                    ChainD = SousStyleinac * Math.Cos(ChainA)
                    ChainC = Math.Sqrt(Math.Abs(ChainB) ^ 2 + StyleDroitinac ^ 2)
                    ChainE = Math.Abs(Math.Atan(ChainC / ChainD))

                    If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= JP_Pi / 2 Then ChainE = JP_Pi - ChainE

                    L6 = ChainE - Ht

                    Pas = ChainC * Math.Tan(L6) + ChainD

                    X = XcentreINAC + Pas * Math.Sin(Gisement)
                    Y = YcentreINAC - Pas * Math.Cos(Gisement)

                    ' The end point in column 188 is overwritten at each step; the tests below do
                    ' not clear it, only the Dec < 4 rule does.
                    HTempo(Dec, 188).NH = Dec
                    HTempo(Dec, 188).Nx = Pas * Math.Sin(Gisement) + XcentreINAC
                    HTempo(Dec, 188).Ny = Pas * Math.Cos(Gisement) + YcentreINAC
                    HTempo(Dec, H).x1 = Pas * Math.Sin(Gisement) + XcentreINAC
                    HTempo(Dec, H).y1 = Pas * Math.Cos(Gisement) + YcentreINAC


                    If CSng(Pas * Math.Cos(Gisement) + YcentreINAC) < 0 - BordBas Then
                        HTempo(Dec, H).x1 = Nothing
                        HTempo(Dec, H).y1 = Nothing
                    End If

                    If Pas + ChainD < 0 Then
                        HTempo(Dec, H).x1 = Nothing
                        HTempo(Dec, H).y1 = Nothing
                    End If

                    ' The right limit here is LargeurCadre alone, without BordDroitCadre.
                    If X <= 0 - BordGauche Or X >= LargeurCadre Then
                        HTempo(Dec, H).x1 = Nothing
                        HTempo(Dec, H).y1 = Nothing
                    End If

                    ' Correction des astronomiques tronquées
                    If Dec < 4 Then
                        ' Curves 0 to 3 lose their column 188 markers and every point, so only
                        ' curves 4 to 12 remain in this branch.
                        HTempo(Dec, 188).NH = Nothing
                        HTempo(Dec, 188).Nx = Nothing
                        HTempo(Dec, 188).Ny = Nothing
                        HTempo(Dec, H).x1 = Nothing
                        HTempo(Dec, H).y1 = Nothing
                    End If

                Next H

            Next Dec

        End If
    End Sub

End Class
