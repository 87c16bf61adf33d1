' Computes, for hour indices 0 to 24, the start, end and midpoint of each BABYLONIQUES hour line,
' stores them in the shared HBabylo table, then passes the table to TrimBABYLO. Each of the four
' procedures loops over the hour index and, inside it, sweeps 189 declination steps; the first
' step whose projected point passes that procedure's filters becomes the start in column 0, and
' later steps keep overwriting the end in column 1 until an exit test fires. The procedures differ
' in how they derive the bearing Gisement, the sign of the declination term and which filters they
' apply. They read the geometry from class state (latitude, style and sub-style values, CosLat,
' SinDec, LGminRad, LGmaxRad, the dial centre) and also write shared fields such as Horizon, Atab,
' Gisement, CotAnHo and HBabylo, which each call rebuilds from scratch.
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    'LIGNES BABYLONIQUES:
    Private Sub SUDestHeuresBABYLONIQUES()
        Dim RAZero As Double
        Dim TrueAtab As Double
        'variables de la procedure:
        Dim Lat As Double = RécupLat
        ' Latitudes inside this narrow band are pulled down to its lower edge before the tangent
        ' is taken; values outside it pass unchanged.
        If Lat > 1.16064395257623 And Lat <= 1.16122572899356 Then Lat = 1.16064395257623
        Dim LatTan As Double = Math.Tan(Lat) 'tangente de latitude de SA
        ' The sweep runs from -Epsilon to +Epsilon, both scaled by pi/200, climbing from this
        ' lower end in steps of 0.25*JP_DDR.
        Dim DéclinstartRad As Double = -Epsilon * (JP_Pi / 200)
        Dim DeclinSState As Double
        Dim Deltat As Double
        Dim SinSAz, TanSAz As Double
        Dim Options As Integer
        Dim DeclHeure As Integer
        Dim A, B, SX, SX2, SY, Ssenot, N As Double
        Dim DiffAgisement As Integer
        Dim Øpos As Single
        Dim POP As Boolean
        Dim NoHeureS As Integer
        Dim STylStyleHeure As Double
        Dim Landmark As Single
        Dim TestYHorizon As Boolean = False
        Dim DeclinSStart As Double
        Dim TanSAzT As Double
        Dim DécalST As Double
        Dim Asinus As Double
        Dim CosinusDH As Double
        Dim CosAnHost As Double
        Dim SinusDH As Double
        Dim DiffYH As Double
        Dim testpos As Boolean
        Dim OrigineDuGisement As Double
        Dim TAZ As Double
        Dim DeclBabylo, NOReelBAB As Integer
        Dim ASin As Double
        Dim DCosinus As Double
        Dim CosHangle As Double
        Dim CosAnHoB As Double
        Dim DiffCosAng As Double
        Dim DiffCos As Double
        Dim TAZB As Double
        Dim SinusB As Double
        Dim X3 As Double
        Dim x4 As Single

        ' The sub-style angle is taken with reversed sign, so TAZ below is -AtSst - Atab.
        DécalST = -AtSst

        RAZero = 360 - RécupPosStyle
        ' Horizon is a class field holding the absolute projection of SousStyleinac on the AtSst
        ' direction; Landmark is tested against it below.
        Horizon = Math.Abs(SousStyleinac * Math.Cos(AtSst))
        ' ReDim without Preserve makes a fresh 26-by-3 table (upper bounds are inclusive), so
        ' nothing from an earlier call survives; only hours 0 to 24 and columns 0 and 1 are
        ' filled.
        ReDim HBabylo(25, 2)
        For DeclBabylo = 0 To 24
            ' Reset per hour: False means no start point has been accepted yet for this hour line.
            TestYHorizon = False
            For i = 0 To 188
                DeclinSState = DéclinstartRad + (0.25 * JP_DDR * i)
                ' The last step is pinned to exactly the positive end, whatever the accumulated
                ' 0.25 increments would give.
                If i = 188 Then DeclinSState = Epsilon * (JP_Pi / 200)
                ' CosAnho = tan(lat)*tan(declination); A is its arccosine converted with JP_RDD
                ' and B is 360 minus A, so A and B are symmetric about 180. Math.Acos returns NaN
                ' when CosAnho lies outside -1..1.
                CosAnho = LatTan * Math.Tan(DeclinSState)
                A = Math.Acos(CosAnho) * JP_RDD
                B = 360 - Math.Acos(CosAnho) * JP_RDD
                Deltat = 15
                ' Whole 15-unit steps between A and B, truncated by Fix. Example: CosAnho = 0
                ' gives acos = pi/2; if JP_RDD turns that into 90, then A = 90, B = 270 and
                ' NoHeureS = 12, so hour indices above 12 are rejected at that declination.
                NoHeureS = CInt(Fix((B - A) / Deltat))

                SX2 = ((A + B) / 2) * JP_DDR
                ' The hour line angle starts at A and advances 15 units per hour index before
                ' conversion with JP_DDR; index 3 with A = 90 gives 135.
                SX = (A * JP_DDR) + (Deltat * DeclBabylo * JP_DDR)
                Ssenot = 1 / Math.Tan(SX2)
                ' This pair runs before CotAnHo is refreshed on the next line, so TrueAtab is the
                ' angle for the CotAnHo left by the previous step or by whatever last set the
                ' field; the Atab < TrueAtab filter compares against it.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                TrueAtab = Math.Atan(TanAtab)
                CotAnHo = 1 / Math.Tan(SX)
                ' TanAtab = CosLat / (CosDec*cot(SX) + SinDec*SinLat); Math.Atan folds the result
                ' into -pi/2..pi/2.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)
                ' Origine comes from class state and is combined with Atab*JP_RDD before
                ' converting back with JP_DDR, so it must be in the same units as Atab*JP_RDD.
                Gisement = ((Origine - (Atab * JP_RDD)) * JP_DDR)
                ' Minimum accepted distance along the bearing: DeltaHorizon stretched by
                ' 1/cos(Atab), less BordBas; as Atab nears pi/2 the limit grows large and the
                ' DiffYH < LimiteHorizon test rejects more points.
                LimiteHorizon = (Math.Abs(DeltaHorizon / Math.Cos(Atab))) - BordBas
                TAZ = DécalST - Atab
                ' SinusB and CosinusDH split SousStyleinac into parts across and along TAZ; Asinus
                ' joins the across part with StyleDroitinac as a hypotenuse.
                SinusB = SousStyleinac * Math.Sin(TAZ)
                CosinusDH = SousStyleinac * Math.Cos(TAZ)
                Asinus = Math.Sqrt((Math.Abs(SinusB) ^ 2) + StyleDroitinac ^ 2)
                ' DCosinus lies in 0..pi/2; a zero CosinusDH gives an infinite ratio and Atan
                ' returns pi/2. When Gisement is at least a quarter turn from RAZero, the next
                ' line takes the supplement pi - DCosinus.
                DCosinus = Math.Abs(Math.Atan(Asinus / CosinusDH))
                If Math.Abs((RAZero * JP_DDR) - Gisement) >= JP_Pi / 2 Then DCosinus = JP_Pi - DCosinus
                ' Declination is added here; DiffYH = Asinus*tan(angle) + CosinusDH is the
                ' distance along the bearing, and its x and y parts are DiffYH times sin and cos
                ' of Gisement.
                CosHangle = DCosinus + DeclinSState
                DiffYH = ((Asinus * Math.Tan(CosHangle)) + CosinusDH)
                ' Landmark is the y part held as Single, so it is rounded to single precision
                ' before the Horizon comparisons.
                Landmark = DiffYH * Math.Cos(Gisement)
                ' Start filters run only until a start is accepted; any rejection clears column 0
                ' and leaves the flag False so the next step tries again. A point is rejected
                ' below LimiteHorizon, with y beyond Horizon by over 0.001, with DiffYH +
                ' CosinusDH negative, with hour index above NoHeureS, or with hour above 11,
                ' Gisement past pi and Atab below TrueAtab.
                If TestYHorizon = False Then
                    If DiffYH < LimiteHorizon Then
                        HBabylo(DeclBabylo, 0).NH = Nothing
                        HBabylo(DeclBabylo, 0).x1 = Nothing
                        HBabylo(DeclBabylo, 0).y1 = Nothing
                    Else
                        If Landmark > Horizon + 0.001 Then
                            HBabylo(DeclBabylo, 0).NH = Nothing
                            HBabylo(DeclBabylo, 0).x1 = Nothing
                            HBabylo(DeclBabylo, 0).y1 = Nothing
                            TestYHorizon = False
                        Else
                            If DiffYH + CosinusDH < 0 Then
                                HBabylo(DeclBabylo, 0).NH = Nothing
                                HBabylo(DeclBabylo, 0).x1 = Nothing
                                HBabylo(DeclBabylo, 0).y1 = Nothing
                            Else
                                If DeclBabylo > NoHeureS Then
                                    HBabylo(DeclBabylo, 0).NH = Nothing
                                    HBabylo(DeclBabylo, 0).x1 = Nothing
                                    HBabylo(DeclBabylo, 0).y1 = Nothing
                                Else
                                    If DeclBabylo > 11 And Gisement > JP_Pi And Atab < TrueAtab Then
                                        HBabylo(DeclBabylo, 0).NH = Nothing
                                        HBabylo(DeclBabylo, 0).x1 = Nothing
                                        HBabylo(DeclBabylo, 0).y1 = Nothing
                                    Else
                                        ' The flag set here also lets the column-1 block run in
                                        ' this same step, so the end starts equal to the start
                                        ' unless one of its exit tests fires.
                                        HBabylo(DeclBabylo, 0).NH = DeclBabylo
                                        HBabylo(DeclBabylo, 0).x1 = DiffYH * Math.Sin(Gisement)
                                        HBabylo(DeclBabylo, 0).y1 = DiffYH * Math.Cos(Gisement)
                                        If TestYHorizon = False Then TestYHorizon = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' Each later step passing these tests overwrites column 1, so the end is the last
                ' point before the first failing step or the sweep's end; Exit For leaves only the
                ' declination loop.
                If TestYHorizon = True Then
                    If DeclBabylo > NoHeureS Then Exit For
                    If DiffYH < LimiteHorizon Then Exit For
                    If Landmark > Horizon + 0.001 Then Exit For
                    If DiffYH < 0 Then Exit For
                    HBabylo(DeclBabylo, 1).NH = DeclBabylo
                    HBabylo(DeclBabylo, 1).x2 = DiffYH * Math.Sin(Gisement)
                    HBabylo(DeclBabylo, 1).y2 = DiffYH * Math.Cos(Gisement)
                End If
            Next
        Next
        ' Accepted lines move to form coordinates: x is mirrored and shifted by XcentreINAC, y
        ' shifted by YcentreINAC, and Nx, Ny get the midpoint. Example: x1 = 10 and x2 = 30 give
        ' Nx = 10 + 20/2 = 20.
        For DeclBabylo = 0 To 24
            ' Nothing compares as NH's default value, so cleared entries are skipped and their
            ' column-1 values stay unconverted.
            If HBabylo(DeclBabylo, 0).NH <> Nothing Then
                HBabylo(DeclBabylo, 0).x1 = -HBabylo(DeclBabylo, 0).x1 + XcentreINAC
                HBabylo(DeclBabylo, 0).y1 = HBabylo(DeclBabylo, 0).y1 + YcentreINAC
                HBabylo(DeclBabylo, 1).x2 = -HBabylo(DeclBabylo, 1).x2 + XcentreINAC
                HBabylo(DeclBabylo, 1).y2 = HBabylo(DeclBabylo, 1).y2 + YcentreINAC
                HBabylo(DeclBabylo, 0).Nx = HBabylo(DeclBabylo, 0).x1 + (HBabylo(DeclBabylo, 1).x2 - HBabylo(DeclBabylo, 0).x1) / 2
                HBabylo(DeclBabylo, 0).Ny = HBabylo(DeclBabylo, 0).y1 + (HBabylo(DeclBabylo, 1).y2 - HBabylo(DeclBabylo, 0).y1) / 2
            End If
        Next
        TrimBABYLO()
    End Sub
    ''' <summary>
    ''' Variant that picks the bearing's quadrant from Atab and SX, subtracts the declination, and
    ''' bounds the hour count by the LGminRad..LGmaxRad span.
    ''' </summary>
    Private Sub SUDestHeuresBABYLONIQUESest()
        Dim RAZero As Double
        Dim TrueAtab As Double
        'variables de la procedure:
        Dim Lat As Double = RécupLat
        ' SUDouestHeuresBABYLONIQUES and SUDouestHeuresBABYLONIQUESouest take RécupLat without
        ' this clamp.
        If Lat > 1.16064395257623 And Lat <= 1.16122572899356 Then Lat = 1.16064395257623
        Dim LatTan As Double = Math.Tan(Lat) 'tangente de latitude de SA
        Dim DéclinstartRad As Double = -Epsilon * (JP_Pi / 200)
        Dim DeclinSState As Double
        Dim Deltat As Double
        Dim SinSAz, TanSAz As Double
        Dim Options As Integer
        Dim DeclHeure As Integer
        Dim A, B, SX, SX2, SY, ssen0t, N As Double
        Dim DiffAgisement As Integer
        Dim Øpos As Single
        Dim POP As Boolean
        Dim NoHeureS As Integer
        Dim STylStyleHeure As Double
        Dim Landmark As Single
        Dim TestYHorizon As Boolean
        Dim DeclinSStart As Double
        Dim TanSAzT As Double
        Dim DécalST As Double
        Dim Asinus As Double
        Dim CosinusDH As Double
        Dim CosAnHost As Double
        Dim SinusDH As Double
        Dim DiffYH As Double
        Dim testpos As Boolean
        Dim OrigineDuGisement As Double
        Dim TAZ As Double
        Dim DeclBabylo, NOReelBAB As Integer
        Dim ASin As Double
        Dim DCosinus As Double
        Dim CosHangle As Double
        Dim CosAnHoB As Double
        Dim DiffCosAng As Double
        Dim DiffCos As Double
        Dim TAZB As Double
        Dim SinusB As Double
        Dim X3 As Double
        Dim x4 As Single

        RAZero = 360 - RécupPosStyle
        Horizon = Math.Abs(SousStyleinac * Math.Cos(AtSst))
        ' Origine is reset here and chosen per step below, so this procedure does not depend on a
        ' value left in the field.
        Origine = 0
        ReDim HBabylo(25, 2)
        For DeclBabylo = 0 To 24
            testpos = False
            For i = 0 To 188
                DeclinSState = DéclinstartRad + (0.25 * JP_DDR * i)
                If i = 188 Then DeclinSState = Epsilon * (JP_Pi / 200)
                CosAnho = LatTan * Math.Tan(DeclinSState)
                A = Math.Acos(CosAnho) * JP_RDD
                B = 360 - Math.Acos(CosAnho) * JP_RDD
                Deltat = 15
                ' Hour count from the fixed LGminRad..LGmaxRad span, the same at every declination
                ' step; if the span converts to 180, NoHeureS = 12.
                NoHeureS = CInt(Fix((LGmaxRad - LGminRad) * JP_RDD / Deltat))

                SX = (A * JP_DDR) + (Deltat * DeclBabylo * JP_DDR)

                CotAnHo = 1 / Math.Tan(SX)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)
                ' Origine is 0 for a non-negative Atab and pi for a negative one or when SX is
                ' past pi with Atab positive. Example: Atab = -0.3 gives Gisement = pi - 0.3.
                If Atab >= 0 Then Origine = 0
                If Atab < 0 Then Origine = JP_Pi
                If SX > JP_Pi And Atab > 0 Then Origine = JP_Pi

                Gisement = Origine + Atab
                ' A negative Atab gains pi and lands in pi/2..pi because Atan never returns below
                ' -pi/2, so the next line can only shift an Atab that was positive from the start.
                If Atab < 0 Then Atab = Atab + JP_Pi

                If SX > JP_Pi And Atab > 0 And Atab < JP_Pi / 2 Then Atab = Atab + JP_Pi
                ' TAZ here uses +AtSst, and the declination is subtracted at CosHangle.
                TAZ = AtSst - Atab
                SinusB = SousStyleinac * Math.Sin(TAZ)
                CosinusDH = SousStyleinac * Math.Cos(TAZ)

                Asinus = Math.Sqrt((Math.Abs(SinusB) ^ 2) + StyleDroitinac ^ 2)
                DCosinus = Math.Abs(Math.Atan(Asinus / CosinusDH))
                If Math.Abs((RAZero * JP_DDR) - Gisement) >= JP_Pi / 2 Then DCosinus = JP_Pi - DCosinus
                CosHangle = DCosinus - DeclinSState
                DiffYH = (Asinus * Math.Tan(CosHangle)) + CosinusDH
                Landmark = (DiffYH * Math.Cos(Gisement))
                ' The start is written first, then cleared by whichever of the three tests fail;
                ' each test runs on its own, so several may clear it in one step.
                If testpos = False Then
                    HBabylo(DeclBabylo, 0).NH = DeclBabylo
                    HBabylo(DeclBabylo, 0).x1 = DiffYH * Math.Sin(Gisement)
                    HBabylo(DeclBabylo, 0).y1 = DiffYH * Math.Cos(Gisement)
                    If testpos = False Then testpos = True
                    If DiffYH + CosinusDH < 0 Then
                        HBabylo(DeclBabylo, 0).NH = Nothing
                        HBabylo(DeclBabylo, 0).x1 = Nothing
                        HBabylo(DeclBabylo, 0).y1 = Nothing
                        testpos = False
                    End If
                    If Landmark > Horizon + 0.001 Then
                        HBabylo(DeclBabylo, 0).NH = Nothing
                        HBabylo(DeclBabylo, 0).x1 = Nothing
                        HBabylo(DeclBabylo, 0).y1 = Nothing
                        testpos = False
                    End If
                    If DeclBabylo > NoHeureS Then
                        HBabylo(DeclBabylo, 0).NH = Nothing
                        HBabylo(DeclBabylo, 0).x1 = Nothing
                        HBabylo(DeclBabylo, 0).y1 = Nothing
                        testpos = False
                    End If
                End If

                ' Column 1 keeps the latest point until DiffYH turns negative or the sweep ends.
                If testpos = True Then
                    If DeclBabylo > NoHeureS Then Exit For
                    If DiffYH < 0 Then Exit For

                    HBabylo(DeclBabylo, 1).NH = DeclBabylo
                    HBabylo(DeclBabylo, 1).x2 = DiffYH * Math.Sin(Gisement)
                    HBabylo(DeclBabylo, 1).y2 = DiffYH * Math.Cos(Gisement)
                End If
            Next
        Next
        For DeclBabylo = 0 To 24
            If HBabylo(DeclBabylo, 0).NH <> Nothing Then
                HBabylo(DeclBabylo, 0).x1 = -HBabylo(DeclBabylo, 0).x1 + XcentreINAC
                HBabylo(DeclBabylo, 0).y1 = HBabylo(DeclBabylo, 0).y1 + YcentreINAC
                HBabylo(DeclBabylo, 1).x2 = -HBabylo(DeclBabylo, 1).x2 + XcentreINAC
                HBabylo(DeclBabylo, 1).y2 = HBabylo(DeclBabylo, 1).y2 + YcentreINAC
                HBabylo(DeclBabylo, 0).Nx = HBabylo(DeclBabylo, 0).x1 + (HBabylo(DeclBabylo, 1).x2 - HBabylo(DeclBabylo, 0).x1) / 2
                HBabylo(DeclBabylo, 0).Ny = HBabylo(DeclBabylo, 0).y1 + (HBabylo(DeclBabylo, 1).y2 - HBabylo(DeclBabylo, 0).y1) / 2
            End If
        Next
        TrimBABYLO()
    End Sub
    Private Sub SUDouestHeuresBABYLONIQUES()
        Dim RAZero As Double
        Dim TrueAtab As Double
        'variables de la procedure:
        Dim Lat As Double = RécupLat
        ' RécupLat is used as is, with no band clamp.
        Dim LatTan As Double = Math.Tan(Lat) 'tangente de latitude de SA
        Dim DéclinstartRad As Double = -Epsilon * (JP_Pi / 200)
        Dim DeclinSState As Double
        Dim Deltat As Double
        Dim SinSAz, TanSAz As Double
        Dim Options As Integer
        Dim DeclHeure As Integer
        Dim A, B, SX, SX2, SY, Ssenot, N As Double
        Dim DiffAgisement As Integer
        Dim Øpos As Single
        Dim POP As Boolean
        Dim NoHeureS As Integer
        Dim STylStyleHeure As Double
        Dim Landmarex, Landmarey, Landmarex2, Landmarey2, Landmarey3 As Single
        Dim TestYHorizon As Boolean = False
        Dim DeclinSStart As Double
        Dim TanSAzT As Double
        Dim DécalST As Double
        Dim Asinus As Double
        Dim CosinusDH As Double
        Dim CosAnHost As Double
        Dim SinusDH As Double
        Dim DiffYH As Double
        Dim testpos As Boolean
        Dim OrigineDuGisement As Double
        Dim TAZ As Double
        Dim DeclBabylo, NOReelBAB As Integer
        Dim ASin As Double
        Dim DCosinus As Double
        Dim CosHangle As Double
        Dim CosAnHoB As Double
        Dim DiffCosAng As Double
        Dim DiffCos As Double
        Dim TAZB As Double
        Dim SinusB As Double
        Dim X3 As Double
        Dim x4 As Single, y4 As Single
        Dim TestContact As Boolean = False
        Dim DeclBAbylost1 As Single
        Dim DeclBAbylost2 As Single


        DécalST = -AtSst
        RAZero = 360 - RécupPosStyle
        ' Cos is even, so cos(DécalST) equals cos(AtSst) and Horizon matches the other procedures.
        Horizon = Math.Abs(SousStyleinac * Math.Cos(DécalST))

        ReDim HBabylo(25, 2)

        For DeclBabylo = 0 To 24
            testpos = False
            For i = 0 To 188
                DeclinSState = DéclinstartRad + (0.25 * JP_DDR * i)
                If i = 188 Then DeclinSState = Epsilon * (JP_Pi / 200)
                CosAnho = LatTan * Math.Tan(DeclinSState)
                A = Math.Acos(CosAnho) * JP_RDD
                B = 360 - Math.Acos(CosAnho) * JP_RDD
                Deltat = 15
                ' NoHeureS varies with the declination step; the value from the last step run is
                ' the one the clean-up pass below uses.
                NoHeureS = CInt(Fix((B - A) / Deltat))
                SX2 = 200
                SX = (A * JP_DDR) + (Deltat * DeclBabylo * JP_DDR)

                Ssenot = 1 / Math.Tan(SX2)
                ' As in SUDestHeuresBABYLONIQUES, TrueAtab uses the CotAnHo left by the previous
                ' step.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                TrueAtab = Math.Atan(TanAtab)
                CotAnHo = 1 / Math.Tan(SX)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)
                Gisement = ((Origine - (Atab * JP_RDD)) * JP_DDR)
                TAZ = DécalST - Atab

                SinusB = SousStyleinac * Math.Sin(TAZ)
                CosinusDH = SousStyleinac * Math.Cos(TAZ)

                Asinus = Math.Sqrt((Math.Abs(SinusB) ^ 2) + StyleDroitinac ^ 2)
                DCosinus = Math.Abs(Math.Atan(Asinus / CosinusDH))
                If Math.Abs((RAZero * JP_DDR) - Gisement) >= JP_Pi / 2 Then DCosinus = JP_Pi - DCosinus
                CosHangle = DCosinus + DeclinSState

                DiffYH = (Asinus * Math.Tan(CosHangle)) + CosinusDH

                X3 = DiffYH * Math.Sin(Gisement)

                ' x4 is the absolute y part as Single; a start is rejected when x4 falls below
                ' Horizon.
                x4 = Math.Abs(DiffYH * Math.Cos(Gisement))
                If testpos = False Then
                    HBabylo(DeclBabylo, 0).NH = DeclBabylo
                    HBabylo(DeclBabylo, 0).x1 = DiffYH * Math.Sin(Gisement)
                    HBabylo(DeclBabylo, 0).y1 = DiffYH * Math.Cos(Gisement)
                    ' Landmarex2 and Landmarey2 hold the last stored point for the stop test
                    ' below.
                    Landmarex2 = HBabylo(DeclBabylo, 0).x1
                    Landmarey2 = HBabylo(DeclBabylo, 0).y1
                    If testpos = False Then testpos = True
                    If DiffYH + CosinusDH < 0 Then
                        HBabylo(DeclBabylo, 0).NH = Nothing
                        HBabylo(DeclBabylo, 0).x1 = Nothing
                        HBabylo(DeclBabylo, 0).y1 = Nothing
                        testpos = False
                    End If
                    ' At latitudes up to 56 after JP_RDD, with Atab below TrueAtab, hours 0 to 3
                    ' with Gisement under pi are rejected; hours above 6 with Gisement past pi are
                    ' rejected at any latitude.
                    If Atab < TrueAtab And Lat * JP_RDD <= 56 Then
                        If Gisement < JP_Pi And DeclBabylo < 4 Then
                            HBabylo(DeclBabylo, 0).NH = Nothing
                            HBabylo(DeclBabylo, 0).x1 = Nothing
                            HBabylo(DeclBabylo, 0).y1 = Nothing
                            testpos = False
                        End If
                    End If
                    If DeclBabylo > 6 And Gisement > JP_Pi Then
                        HBabylo(DeclBabylo, 0).NH = Nothing
                        HBabylo(DeclBabylo, 0).x1 = Nothing
                        HBabylo(DeclBabylo, 0).y1 = Nothing
                        testpos = False
                    End If
                    If x4 < Horizon Then
                        HBabylo(DeclBabylo, 0).NH = Nothing
                        HBabylo(DeclBabylo, 0).x1 = Nothing
                        HBabylo(DeclBabylo, 0).y1 = Nothing
                        testpos = False
                    End If
                    If DeclBabylo > NoHeureS Then
                        HBabylo(DeclBabylo, 0).NH = Nothing
                        HBabylo(DeclBabylo, 0).x1 = Nothing
                        HBabylo(DeclBabylo, 0).y1 = Nothing
                        testpos = False
                    End If
                End If

                If testpos = True Then
                    If DeclBabylo > NoHeureS Then Exit For
                    If DiffYH < 0 Then Exit For
                    HBabylo(DeclBabylo, 1).x2 = DiffYH * Math.Sin(Gisement)
                    HBabylo(DeclBabylo, 1).y2 = DiffYH * Math.Cos(Gisement)
                    ' If the new point has both x and y larger than the last stored one, the end
                    ' is frozen at that last point and the sweep stops. Example: last (4, 5) and
                    ' new (6, 7) keep (4, 5); new (6, 3) is accepted.
                    If HBabylo(DeclBabylo, 1).x2 > Landmarex2 And HBabylo(DeclBabylo, 1).y2 > Landmarey2 Then
                        HBabylo(DeclBabylo, 1).NH = DeclBabylo
                        HBabylo(DeclBabylo, 1).x2 = Landmarex2
                        HBabylo(DeclBabylo, 1).y2 = Landmarey2
                        Exit For
                    End If
                    HBabylo(DeclBabylo, 1).NH = DeclBabylo
                    HBabylo(DeclBabylo, 1).x2 = DiffYH * Math.Sin(Gisement)
                    HBabylo(DeclBabylo, 1).y2 = DiffYH * Math.Cos(Gisement)
                    Landmarex2 = HBabylo(DeclBabylo, 1).x2
                    Landmarey2 = HBabylo(DeclBabylo, 1).y2
                    ' Below this very small latitude, hour 0 is marked empty in both columns
                    ' whichever hour is being swept.
                    If Lat < 4.84813681109535E-06 Then
                        HBabylo(0, 0).NH = Nothing
                        HBabylo(0, 1).NH = Nothing
                    End If
                End If
            Next
        Next
        ' For each hour from CInt(NoHeureS/2) to NoHeureS, the first earlier hour with exactly the
        ' same end x is cleared in both columns. CInt rounds halves to even, so 13 and 11 both
        ' give 6. Hours whose column 1 was never written share the default x2 and match each other
        ' too.
        For DeclBabylo = CInt(NoHeureS / 2) To NoHeureS
            For i = 0 To CInt(NoHeureS / 2) - 1
                If HBabylo(i, 1).x2 = HBabylo(DeclBabylo, 1).x2 Then
                    HBabylo(i, 0).NH = Nothing
                    HBabylo(i, 0).x1 = Nothing
                    HBabylo(i, 0).y1 = Nothing

                    HBabylo(i, 1).NH = Nothing
                    HBabylo(i, 1).x2 = Nothing
                    HBabylo(i, 1).y2 = Nothing
                    Exit For
                End If
            Next
        Next
        For DeclBabylo = 0 To 24
            If HBabylo(DeclBabylo, 0).NH <> Nothing Then
                HBabylo(DeclBabylo, 0).x1 = -HBabylo(DeclBabylo, 0).x1 + XcentreINAC
                HBabylo(DeclBabylo, 0).y1 = HBabylo(DeclBabylo, 0).y1 + YcentreINAC
                HBabylo(DeclBabylo, 1).x2 = -HBabylo(DeclBabylo, 1).x2 + XcentreINAC
                HBabylo(DeclBabylo, 1).y2 = HBabylo(DeclBabylo, 1).y2 + YcentreINAC
                HBabylo(DeclBabylo, 0).Nx = HBabylo(DeclBabylo, 0).x1 + (HBabylo(DeclBabylo, 1).x2 - HBabylo(DeclBabylo, 0).x1) / 2
                HBabylo(DeclBabylo, 0).Ny = HBabylo(DeclBabylo, 0).y1 + (HBabylo(DeclBabylo, 1).y2 - HBabylo(DeclBabylo, 0).y1) / 2
            End If
        Next
        TrimBABYLO()
    End Sub
    ''' <summary>
    ''' Variant that limits start points to SX between LGminRad and LGmaxRad and remaps Atab around
    ''' pi.
    ''' </summary>
    Private Sub SUDouestHeuresBABYLONIQUESouest()
        Dim RAZero As Double
        Dim TrueAtab As Double
        'variables de la procedure:
        Dim Lat As Double = RécupLat
        Dim LatTan As Double = Math.Tan(Lat) 'tangente de latitude de SA
        Dim DéclinstartRad As Double = -Epsilon * (JP_Pi / 200)
        Dim DeclinSState As Double
        Dim Deltat As Double
        Dim SinSAz, TanSAz As Double
        Dim Options As Integer
        Dim DeclHeure As Integer
        Dim A, B, SX, SX2, SY, Ssenot, N As Double
        Dim DiffAgisement As Integer
        Dim Øpos As Single
        Dim POP As Boolean
        Dim NoHeureS As Integer
        Dim STylStyleHeure As Double
        Dim Landmark As Single
        Dim TestYHorizon As Boolean = False
        Dim DeclinSStart As Double
        Dim TanSAzT As Double
        Dim DécalST As Double
        Dim Asinus As Double
        Dim CosinusDH As Double
        Dim CosAnHost As Double
        Dim SinusDH As Double
        Dim DiffYH As Double
        Dim testpos As Boolean
        Dim OrigineDuGisement As Double
        Dim TAZ As Double
        Dim DeclBabylo, NOReelBAB As Integer
        Dim ASin As Double
        Dim DCosinus As Double
        Dim CosHangle As Double
        Dim CosAnHoB As Double
        Dim DiffCosAng As Double
        Dim DiffCos As Double
        Dim TAZB As Double
        Dim SinusB As Double
        Dim X3 As Double
        Dim x4 As Single

        RAZero = 360 - RécupPosStyle
        Horizon = Math.Abs(SousStyleinac * Math.Cos(AtSst))
        ' Origine starts at pi and is reset per step below.
        Origine = JP_Pi
        ReDim HBabylo(25, 2)
        For DeclBabylo = 0 To 24
            testpos = False
            For i = 0 To 188
                DeclinSState = DéclinstartRad + (0.25 * JP_DDR * i)
                If i = 188 Then DeclinSState = Epsilon * (JP_Pi / 200)
                CosAnho = LatTan * Math.Tan(DeclinSState)
                A = Math.Acos(CosAnho) * JP_RDD
                B = 360 - Math.Acos(CosAnho) * JP_RDD
                Deltat = 15
                NoHeureS = CInt(Fix((LGmaxRad - LGminRad) * JP_RDD / Deltat))
                SX = (A * JP_DDR) + (Deltat * DeclBabylo * JP_DDR)
                CotAnHo = 1 / Math.Tan((SX))
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

                Atab = Math.Atan(TanAtab)
                ' At SX exactly pi, Atab is nudged by 0.0003 and later gains an extra pi.
                If SX = JP_Pi Then
                    Atab += 0.0003
                    Origine = JP_Pi
                End If
                ' Origine is pi for a non-negative Atab or a negative one with SX below pi, and
                ' 2*pi for a negative Atab with SX past pi; Atab = -0.2 there gives Gisement =
                ' 2*pi - 0.2.
                If SX < JP_Pi And Atab < 0 Then Origine = JP_Pi
                If SX > JP_Pi And Atab < 0 Then Origine = JP_Pi + JP_Pi
                If Atab >= 0 Then Origine = JP_Pi

                Gisement = Origine + Atab
                ' A positive Atab becomes Atab - pi, and with SX at most pi a negative value gains
                ' pi back. Example: 0.4 with SX below pi goes to 0.4 - pi and back to 0.4; with SX
                ' past pi it stays 0.4 - pi.
                If Atab > 0 Then Atab = -(JP_Pi - Atab)
                If SX <= JP_Pi And Atab < 0 Then Atab = Atab + JP_Pi
                If SX = JP_Pi Then Atab = Atab + JP_Pi

                TAZ = AtSst - Atab
                SinusB = SousStyleinac * Math.Sin(TAZ)
                CosinusDH = SousStyleinac * Math.Cos(TAZ)
                Asinus = Math.Sqrt((Math.Abs(SinusB) ^ 2) + StyleDroitinac ^ 2)
                DCosinus = Math.Abs(Math.Atan(Asinus / CosinusDH))
                If Math.Abs((RAZero * JP_DDR) - Gisement) >= JP_Pi / 2 Then DCosinus = JP_Pi - DCosinus
                CosHangle = DCosinus - DeclinSState

                DiffYH = (Asinus * Math.Tan(CosHangle)) + CosinusDH
                Landmark = DiffYH * Math.Cos(Gisement)

                If testpos = False Then
                    HBabylo(DeclBabylo, 0).NH = DeclBabylo
                    HBabylo(DeclBabylo, 0).x1 = DiffYH * Math.Sin(Gisement)
                    HBabylo(DeclBabylo, 0).y1 = DiffYH * Math.Cos(Gisement)
                    If testpos = False Then testpos = True
                    ' SX is compared directly with LGminRad and LGmaxRad, so those bounds must
                    ' share its units.
                    If SX < LGminRad Then
                        HBabylo(DeclBabylo, 0).NH = Nothing
                        HBabylo(DeclBabylo, 0).x1 = Nothing
                        HBabylo(DeclBabylo, 0).y1 = Nothing
                        testpos = False
                    End If
                    If SX > LGmaxRad Then
                        HBabylo(DeclBabylo, 0).NH = Nothing
                        HBabylo(DeclBabylo, 0).x1 = Nothing
                        HBabylo(DeclBabylo, 0).y1 = Nothing
                        testpos = False
                    End If
                    If DiffYH < 0 Then
                        HBabylo(DeclBabylo, 0).NH = Nothing
                        HBabylo(DeclBabylo, 0).x1 = Nothing
                        HBabylo(DeclBabylo, 0).y1 = Nothing
                        testpos = False
                    End If

                    If DiffYH + CosinusDH < 0 Then
                        HBabylo(DeclBabylo, 0).NH = Nothing
                        HBabylo(DeclBabylo, 0).x1 = Nothing
                        HBabylo(DeclBabylo, 0).y1 = Nothing
                        testpos = False
                    End If
                    If Landmark > Horizon + 0.001 Then
                        HBabylo(DeclBabylo, 0).NH = Nothing
                        HBabylo(DeclBabylo, 0).x1 = Nothing
                        HBabylo(DeclBabylo, 0).y1 = Nothing
                        testpos = False
                    End If
                End If

                ' The SX range is tested only for the start; column 1 follows the sweep until
                ' DiffYH turns negative.
                If testpos = True Then
                    If DiffYH < 0 Then Exit For
                    HBabylo(DeclBabylo, 1).NH = DeclBabylo
                    HBabylo(DeclBabylo, 1).x2 = DiffYH * Math.Sin(Gisement)
                    HBabylo(DeclBabylo, 1).y2 = DiffYH * Math.Cos(Gisement)
                    If Lat < 4.84813681109535E-06 Then
                        HBabylo(0, 0).NH = Nothing
                        HBabylo(0, 1).NH = Nothing
                    End If
                End If
            Next
        Next
        For DeclBabylo = 0 To 24
            If HBabylo(DeclBabylo, 0).NH <> Nothing Then
                HBabylo(DeclBabylo, 0).x1 = -HBabylo(DeclBabylo, 0).x1 + XcentreINAC
                HBabylo(DeclBabylo, 0).y1 = HBabylo(DeclBabylo, 0).y1 + YcentreINAC
                HBabylo(DeclBabylo, 1).x2 = -HBabylo(DeclBabylo, 1).x2 + XcentreINAC
                HBabylo(DeclBabylo, 1).y2 = HBabylo(DeclBabylo, 1).y2 + YcentreINAC
                HBabylo(DeclBabylo, 0).Nx = HBabylo(DeclBabylo, 0).x1 + (HBabylo(DeclBabylo, 1).x2 - HBabylo(DeclBabylo, 0).x1) / 2
                HBabylo(DeclBabylo, 0).Ny = HBabylo(DeclBabylo, 0).y1 + (HBabylo(DeclBabylo, 1).y2 - HBabylo(DeclBabylo, 0).y1) / 2
            End If
        Next
        TrimBABYLO()
    End Sub
End Class
