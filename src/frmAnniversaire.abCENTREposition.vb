Option Strict Off
Option Explicit On

Partial Public Class frmAnniversaire
    Inherits System.Windows.Forms.Form
    '
    '
    
    ''' <summary>
    ''' Lays out the hour lines of the dial from a quarter-hour grid of local hours and, for each
    ''' one, works out where it crosses the frame and where it meets the date line set by DécliAni.
    ''' One entry of Ani is filled per hour, in loop order, with blank markers in place of points
    ''' that fall outside.
    ''' </summary>
    Private Sub SUDLignesHorairesFaceSUDOUEST()

        ' Stepped by 125 from the trimmed lower bound, so with a lower bound of 9125 the values
        ' run 9125, 9250, 9375 and so on.
        Dim IncrHeures As Long
        ' These locals shadow the Module1 fields of the same names, which is why those fields are
        ' read with the Module1 prefix below. The trimming and shifting that follows changes only
        ' these copies.
        Dim AniHmin As Double
        Dim AniHmax As Double

        ' Hloc is the loop value in degrees, and tHloc is the same value cut to whole minutes of
        ' time. HlocGrw is the Greenwich-shifted value, used only for the label and H.
        Dim Hloc As Double
        Dim tHloc As Double
        Dim HlocGrw As Double
        Dim Hsst As Double
        Dim GisSst As Double
        Dim BSssT As Double
        Dim DSSsT As Double

        ' EnregDeclinaison is OuvAzimut plus DécliAni in radians. BXsT is the distance from the
        ' centre along the hour line that results from it.
        Dim EnregDeclinaison As Double
        Dim DistCentre As Double
        '
        Dim BXsT As Double
        Dim CXsT As Double
        Dim OuvAzimut As Double

        Dim ItAn As Integer
        '
        '
        AniHmin = Module1.AniHmin
        AniHmax = Module1.AniHMax
        '
        PosStyleRécup = RécupPosStyle * (JP_Pi / 180)
        xCST = XcentreINAC
        yCST = YcentreINAC

        ' The frame is 0.04 narrower and lower than the table, and the 0.02 tolerance used further
        ' down is half of that margin.
        LargeurCadre = LargeurTable - 0.04
        HauteurCadre = HauteurTable - 0.04

        ' Frame corners: A bottom-left (0,0), B top-left (0,H), C top-right (W,H), D bottom-right
        ' (W,0).
        xAx = 0
        yAy = 0
        xBx = 0
        ' B and C sit at HauteurCadre, but the vertical rejection in the loop uses HauteurTable. A
        ' point above the frame can therefore still be kept.
        yBy = HauteurCadre
        xCx = LargeurCadre
        yCy = HauteurCadre
        xDx = LargeurCadre
        yDy = 0

        ' Gisem is read straight after each call, so each call must stay paired with the
        ' assignment that follows it.
        MadamZo(xAx - XcentreINAC, yAy - YcentreINAC)
        ' The four GisCentre bearings are the thresholds every abCENTRE routine compares Azimuth
        ' against to choose the edges a ray enters and leaves by.
        GisCentreA = Gisem
        MadamZo(xBx - XcentreINAC, yBy - YcentreINAC)
        GisCentreB = Gisem
        MadamZo(xCx - XcentreINAC, yCy - YcentreINAC)
        GisCentreC = Gisem
        MadamZo(xDx - XcentreINAC, yDy - YcentreINAC)
        GisCentreD = Gisem

        '
        If XcentreINAC <= xAx Then
            ' Example: a centre at (-0.10, 0.30) with a frame height of 0.56 has X <= 0 and 0 < Y
            ' < 0.56, so CentrePosition = 2.
            If YcentreINAC <= yAy Then CentrePosition = 1
            If YcentreINAC > yAy And YcentreINAC < yBy Then CentrePosition = 2
            If YcentreINAC >= yBy Then CentrePosition = 3
        End If
        ' In the middle column a Y equal to 0 or to HauteurCadre matches neither test, just like a
        ' Y between them, and CentrePosition is left as it was.
        If XcentreINAC > xAx And XcentreINAC < xDx Then
            If YcentreINAC > yBy Then CentrePosition = 4
            If YcentreINAC < yAy Then CentrePosition = 8
        End If
        ' Equality cases go to the outer columns: X = 0 lands in regions 1 to 3, and X =
        ' LargeurCadre lands in regions 5 to 7.
        If XcentreINAC >= xDx Then
            If YcentreINAC >= yCy Then CentrePosition = 5
            If YcentreINAC > yDy And YcentreINAC < yCy Then CentrePosition = 6
            If YcentreINAC <= yDy Then CentrePosition = 7
        End If
        '
        upAni = CInt((AniHmax - AniHmin) / 125)
        ReDim Ani(upAni)
        '
        Dim AniH15min As Long
        Dim AniH15max As Long
        ' The hour range is trimmed by 125 (one 1.25° step, which is 5 minutes of time) at each
        ' end.
        AniH15min = CLng(AniHmin) + 125 '-250
        AniH15max = CLng(AniHmax) - 125 ' + 250
        ' Without Greenwich the trimmed bounds are used as they are. The shifted pair computed
        ' under Greenwich serves only to size Ani.
        If Not flagGreenwich Then AniHmin = AniH15min
        If Not flagGreenwich Then AniHmax = AniH15max
        If flagGreenwich Then
            ' Only the exact texts Est and Ouest shift the bounds. With any other text both bounds
            ' stay at the untrimmed Module1 values, which gives a larger array than the loop
            ' fills.
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                ' The longitude correction is floored to a whole number of 1.25° steps, in
                ' hundredths of a degree. For example, lgCorrection 4.0 gives Int(3.2)*125 = 375,
                ' a shift of 3.75°.
                AniHmin = AniH15min - Int(lgCorrection * 100 / 125) * 125
                AniHmax = AniH15max - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                AniHmin = AniH15min + Int(lgCorrection * 100 / 125) * 125
                AniHmax = AniH15max + Int(lgCorrection * 100 / 125) * 125
            End If
        End If
        ' Both ends move by the same amount, so the width matches the unshifted loop. The +2
        ' leaves room beyond the (width/125 + 1) iterations.
        upAni = CInt((AniHmax - AniHmin) / 125 + 2)
        ' Example: Module1 bounds of 9000 and 27000 trim to 9125 and 26875, so upAni = 17750/125 +
        ' 2 = 144. That gives 145 slots for 143 passes.
        ReDim Ani(upAni)
        ' The loop always runs over the unshifted range. The Greenwich shift is applied to each
        ' hour's label and H only.
        AniHmin = AniH15min
        AniHmax = AniH15max

        '
        ItAn = 0
        ' The For bounds are evaluated once on entry. If the trimmed maximum is below the minimum,
        ' the body never runs, Ani keeps its default entries, and FiltrerLaCourbeInacc is still
        ' called.
        For IncrHeures = CLng(AniHmin) To CLng(AniHmax) Step 125

            Hloc = IncrHeures / 100
            '
            tHloc = Int((Hloc - (Int(Hloc / 15) * 15)) * 4) * 0.25 + (Int(Hloc / 15) * 15)

            ' Example: tHloc 91.25 gives H = 6.0833 hours, stored as Single.
            Ani(ItAn).H = CSng(tHloc / 15)
            If flagGreenwich Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    ' Example: lgCorrection 4 gives a step of 375, so IncrHeures 9125 becomes
                    ' 87.5°. That is 5 whole hours and (87.5 − 75) × 4 = 50 minutes, labelled
                    ' "5h50m".
                    HlocGrw = (IncrHeures - Int(lgCorrection * 100 / 125) * 125) / 100
                    HlocGrw = Int((HlocGrw - (Int(HlocGrw / 15) * 15)) * 4) * 0.25 + (Int(HlocGrw / 15) * 15)
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    HlocGrw = (IncrHeures + Int(lgCorrection * 100 / 125) * 125) / 100
                    HlocGrw = Int((HlocGrw - (Int(HlocGrw / 15) * 15)) * 4) * 0.25 + (Int(HlocGrw / 15) * 15)
                End If
                Tx1 = CStr(Int(HlocGrw / 15))
                ' Minutes are the remaining degrees times 4, since 1° equals 4 minutes.
                Tx2 = CStr(Int((HlocGrw - Val(Tx1) * 15) * 4))
                ' The test repeats the Tx2 expression, so the label drops minutes exactly when Tx2
                ' is zero. For example, 195° gives "13h" and True, while 193.75° gives "12h55m"
                ' and False.
                If Int((HlocGrw - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(ItAn).Heure = Tx1 & "h"
                    Ani(ItAn).flagHeure = True
                Else
                    Ani(ItAn).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(ItAn).flagHeure = False
                End If
                ' Under Greenwich, H is overwritten with the shifted hours so that it matches the
                ' label rather than tHloc. Without Greenwich it keeps the tHloc value set above.
                Ani(ItAn).H = CSng(HlocGrw / 15)
            End If
            If Not flagGreenwich Then
                Tx1 = CStr(Int(tHloc / 15))
                Tx2 = CStr(Int((tHloc - Val(Tx1) * 15) * 4))
                If Int((tHloc - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(ItAn).Heure = Tx1 & "h"
                    Ani(ItAn).flagHeure = True
                Else
                    Ani(ItAn).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(ItAn).flagHeure = False
                End If
            End If
            '
            CotAnHo = 1 / Math.Tan(tHloc * (JP_Pi / 180))
            If flagGreenwich Then
                ' Est adds EpsiGrw to the angle, whereas the Est label shift above subtracts its
                ' step. The two shifts come from separate quantities, EpsiGrw and lgCorrection.
                If frmParamCadran.lblEstOuest.Text = "Est" Then CotAnHo = 1 / Math.Tan(tHloc * (JP_Pi / 180) + EpsiGrw)
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Math.Tan(tHloc * (JP_Pi / 180) - EpsiGrw)
            End If
            '
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Math.Atan(TanAtab)
            ' At noon Atab is about zero. The small offset and the forced π origin keep the noon
            ' line on a definite side of the comparisons that follow.
            If Hloc = 180 Then
                Atab = Atab + (0.000005)
                Origine = JP_Pi
            End If
            ' At Hloc = 180 the offset above makes Atab positive in practice, this test gives π
            ' again, and the next three tests cannot match, so noon keeps Origine = π. Hloc is
            ' exactly 180 only when the grid hits 18000.
            If Hloc <= 180 And Atab > 0 Then Origine = JP_Pi
            If Hloc < 180 And Atab <= 0 Then Origine = jp_360
            If Hloc > 180 And Atab < 0 Then Origine = JP_Pi
            If Hloc > 180 And Atab >= 0 Then Origine = 0
            '
            Azimuth = Origine + Atab
            Atab = -Atab
            '
            AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
            ' Folds Atab so that it is positive before noon and negative after, matching the side
            ' tests on Hloc.
            If Hloc = 180 Then Atab = Atab + JP_Pi
            ' Example: after noon, Hloc 200 with Atab 0.4 becomes −(π − 0.4) ≈ −2.74. Before noon,
            ' Hloc 100 with Atab −0.4 becomes 2.74. At noon the small negative Atab plus π lands
            ' just under π.
            If Hloc > 180 And Atab > 0 Then Atab = -(JP_Pi - Atab)
            If Hloc <= 180 And Atab < 0 Then Atab = Atab + JP_Pi

            GisSst = AtSst - Atab

            ' Hsst and BSssT split SousStyleinac into its sine and cosine parts relative to the
            ' hour line, and DSSsT combines Hsst with StyleDroitinac. Example: GisSst = 0 gives
            ' Hsst = 0, BSssT = SousStyleinac and DSSsT = StyleDroitinac.
            Hsst = SousStyleinac * Math.Sin(GisSst)

            BSssT = SousStyleinac * Math.Cos(GisSst)
            DSSsT = Math.Sqrt(Math.Pow(Math.Abs(Hsst), 2) + Math.Pow(StyleDroitinac, 2))
            ' A zero BSssT gives an infinite Double quotient, so Atan returns π/2 instead of
            ' throwing.
            OuvAzimut = Math.Abs(Math.Atan(DSSsT / BSssT))

            ' An hour line pointing more than 90° away from the style takes the supplementary
            ' opening angle.
            If Math.Abs(PosStyleRécup - Azimuth) >= JP_Pi / 2 Then OuvAzimut = JP_Pi - OuvAzimut
            '
            If CentrePosition = 1 Then abCENTREposition1()
            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()
            '
            DistCentre = Math.Sqrt(Math.Pow(Math.Abs(XcentreINAC - xPA), 2) + Math.Pow(Math.Abs(YcentreINAC - yPA), 2))
            '
            Ani(ItAn).Ax = Format(xPA, "#0.0000")
            Ani(ItAn).Ay = Format(yPA, "#0.0000")
            Ani(ItAn).Bx = Format(xPB, "#0.0000")
            Ani(ItAn).By = Format(yPB, "#0.0000")
            ' The abCENTRE routines leave all four values at zero when the line misses the frame.
            If xPA = 0 And xPB = 0 Then
                Ani(ItAn).Ax = "   |o|   "
                Ani(ItAn).Ay = "   |o|   "
                Ani(ItAn).Bx = "   |o|   "
                Ani(ItAn).By = "   |o|   "
                Ani(ItAn).PAni = "  >|x|<  "
            End If
            '
            EnregDeclinaison = OuvAzimut + DécliAni * (JP_Pi / 180)
            '
            BXsT = DSSsT * Math.Tan(EnregDeclinaison) + BSssT
            '
            CXsT = BXsT - DistCentre
            '
            '
            Dim PositiX As Double
            Dim PositiY As Double

            ' Angles are measured from the vertical, so x uses the sine and y the cosine.
            PositiX = (XcentreINAC + BXsT * Math.Sin(-Atab))
            ' Example: with Atab = 0 the point lies straight up from the centre, at (XcentreINAC,
            ' YcentreINAC + BXsT).
            PositiY = (YcentreINAC + BXsT * Math.Cos(-Atab))
            ' The values are stored as Single, but the range tests below use the Double PositiX
            ' and PositiY.
            Ani(ItAn).XPi = CSng(PositiX)
            Ani(ItAn).YPi = CSng(PositiY)
            Ani(ItAn).A = CSng(BXsT)

            ' The position test is two-sided with the same 0.02 tolerance. The Else branch covers
            ' the same range the inner If tests again.
            If PositiX <= -0.02 Or PositiX >= LargeurCadre + 0.02 Then
                Ani(ItAn).PAni = "  >|x|<  "
                Ani(ItAn).XPi = 0
                Ani(ItAn).YPi = 0
                Ani(ItAn).A = 0
            Else
                If PositiX > -0.02 And PositiX < LargeurCadre + 0.02 Then
                    Ani(ItAn).PAni = Format(CXsT, "#0.0000")
                    Ani(ItAn).XPi = CSng(PositiX)
                    Ani(ItAn).YPi = CSng(PositiY)
                    Ani(ItAn).A = CSng(BXsT)
                    '---------------------
                    If PositiY > YSdC Then
                        Ani(ItAn).PAni = "    o    "
                        Ani(ItAn).XPi = 0
                        Ani(ItAn).YPi = 0
                        Ani(ItAn).A = 0
                    End If
                    If PositiY < 0 Then
                        Ani(ItAn).PAni = "  >|x|<  "
                        Ani(ItAn).XPi = 0
                        Ani(ItAn).YPi = 0
                        Ani(ItAn).A = 0
                    End If
                    If PositiY > HauteurTable Then
                        Ani(ItAn).PAni = "  >|x|<  "
                        Ani(ItAn).XPi = 0
                        Ani(ItAn).YPi = 0
                        Ani(ItAn).A = 0
                    End If
                    '---------------
                End If
            End If
            ' ItAn advances on every pass, accepted or rejected, so entry k always belongs to the
            ' k-th hour of the grid. Rejected entries carry zero coordinates.
            ItAn = ItAn + 1

        Next IncrHeures
        flagLigneDeclinaison = True

        ' Runs only after every entry of Ani has been filled and the flag set.
        FiltrerLaCourbeInacc()

    End Sub

    ''' <summary>
    ''' Centre below-left of the frame. The ray enters through the left edge (bearing between B and
    ''' A) or the bottom edge (between A and D), and leaves through the top edge (up to C) or the
    ''' right edge. Bearings outside B..D miss the frame and give the zero marker.
    ''' </summary>
    Private Sub abCENTREposition1()

        ' The formulas here match a bearing measured clockwise from +y. A ray meets the line y = c
        ' at x = XcentreINAC + (c − YcentreINAC)·tan(Azimuth), and the line x = c at y =
        ' YcentreINAC + (c − XcentreINAC)·tan(π/2 − Azimuth). Bearings equal to GisCentreB or
        ' GisCentreD are also rejected.
        If Azimuth <= GisCentreB Or Azimuth >= GisCentreD Then
            '----------------------------------
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
            '----------------
            Exit Sub
        End If
        '
        '-----------------------------
        If Azimuth > GisCentreB And Azimuth <= GisCentreA Then
            xPA = 0
            ' This is the x = c formula with c = xAx = 0.
            yPA = YcentreINAC + (xAx - XcentreINAC) * Math.Tan((JP_Pi / 2) - Azimuth)
            '
            If Azimuth <= GisCentreC Then
                xPB = XcentreINAC + (yBy - YcentreINAC) * Math.Tan(Azimuth)
                yPB = yBy
            End If
            ' Past C the ray leaves through the right edge; up to C it leaves through the top.
            If Azimuth > GisCentreC Then
                xPB = xDx
                yPB = YcentreINAC + (xDx - XcentreINAC) * Math.Tan((JP_Pi / 2) - Azimuth)
            End If
        End If
        '----------------------------------------
        If Azimuth > GisCentreA And Azimuth < GisCentreD Then
            '
            xPA = XcentreINAC + -YcentreINAC * Math.Tan(Azimuth)
            ' This is the y = c formula with c = 0: XcentreINAC − YcentreINAC·tan(Azimuth),
            ' written with a unary minus.
            yPA = 0
            If Azimuth <= GisCentreC Then
                xPB = XcentreINAC + (yBy - YcentreINAC) * Math.Tan(Azimuth)
                yPB = yBy
            End If
            If Azimuth > GisCentreC Then
                xPB = xDx
                yPB = YcentreINAC + (xDx - XcentreINAC) * Math.Tan((JP_Pi / 2) - Azimuth)
            End If
        End If
        '
    End Sub
    '
    Private Sub abCENTREposition2()

        ' The centre lies left of the frame, level with it. Only bearings strictly between those
        ' of B and A reach the frame, and every accepted ray enters through the left edge at x =
        ' 0.
        If Azimuth <= GisCentreB Or Azimuth >= GisCentreA Then
            '----------------------------------
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
            '----------------
            Exit Sub
        End If
        '
        '-----------------------------
        If Azimuth > GisCentreB And Azimuth <= GisCentreC Then
            xPA = 0
            yPA = YcentreINAC + (xAx - XcentreINAC) * Math.Tan((JP_Pi / 2) - Azimuth)
            xPB = XcentreINAC + (yBy - YcentreINAC) * Math.Tan(Azimuth)
            yPB = yBy
        End If
        '
        If Azimuth > GisCentreC And Azimuth <= GisCentreD Then
            ' The two branches measure the angle on either side of due right, keeping each tangent
            ' argument within 0..π/2.
            If Azimuth <= JP_Pi / 2 Then
                '
                xPA = 0
                ' With xAx = 0 this is the same left-edge point as in the first branch.
                yPA = YcentreINAC + -XcentreINAC * Math.Tan((JP_Pi / 2) - Azimuth)
                '
                xPB = xDx
                yPB = YcentreINAC + (xCx - XcentreINAC) * Math.Tan((JP_Pi / 2) - Azimuth)
            End If
            '
            If Azimuth > JP_Pi / 2 Then
                xPA = 0
                ' The double minus reads YcentreINAC + XcentreINAC·tan(Azimuth − π/2), the same
                ' left-edge crossing written with the angle measured past π/2.
                yPA = YcentreINAC - -XcentreINAC * Math.Tan(Azimuth - (JP_Pi / 2))
                '
                xPB = xDx
                yPB = YcentreINAC - (xCx - XcentreINAC) * Math.Tan(Azimuth - (JP_Pi / 2))
            End If
        End If
        '----------------------------------------
        If Azimuth > GisCentreD And Azimuth < GisCentreA Then

            xPA = 0
            yPA = YcentreINAC - -XcentreINAC * Math.Tan(Azimuth - (JP_Pi / 2))
            ' tan(π − Azimuth) = −tan(Azimuth), so this is the bottom-edge form XcentreINAC −
            ' YcentreINAC·tan(Azimuth).
            xPB = XcentreINAC + YcentreINAC * Math.Tan(JP_Pi - Azimuth)
            yPB = 0
            '
        End If
        '
    End Sub
    '
    Private Sub abCENTREposition3()

        ' The centre lies above and left of the frame. Bearings in (C, B] enter through the top
        ' edge and bearings in (B, A) through the left edge. Both leave through the right edge up
        ' to D and through the bottom past it.
        If Azimuth <= GisCentreC Or Azimuth >= GisCentreA Then
            '----------------------------------
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
            '----------------
            Exit Sub
        End If
        '
        '-----------------------------
        If Azimuth <= GisCentreB And Azimuth > GisCentreC Then
            ' This is the top-edge crossing, with the sign folded into tan(π − Azimuth).
            xPA = XcentreINAC + (YcentreINAC - yBy) * Math.Tan(JP_Pi - Azimuth)
            yPA = yBy
            '
            If Azimuth <= GisCentreD Then
                xPB = xDx
                yPB = YcentreINAC - (xDx - XcentreINAC) * Math.Tan(Azimuth - (JP_Pi / 2))
            End If

            If Azimuth > GisCentreD Then
                xPB = XcentreINAC + YcentreINAC * Math.Tan(JP_Pi - Azimuth)
                yPB = 0
            End If
            '----------
        End If
        '
        '
        '----------------------------------------
        If Azimuth > GisCentreB And Azimuth < GisCentreA Then
            xPA = 0
            yPA = YcentreINAC - -XcentreINAC * Math.Tan(Azimuth - (JP_Pi / 2))
            '
            If Azimuth <= GisCentreD Then
                xPB = xDx
                yPB = YcentreINAC - (xDx - XcentreINAC) * Math.Tan(Azimuth - (JP_Pi / 2))
            End If

            If Azimuth > GisCentreD Then
                xPB = XcentreINAC + YcentreINAC * Math.Tan(JP_Pi - Azimuth)
                yPB = 0
            End If
            '
        End If
        '
    End Sub
    '
    Private Sub abCENTREposition4()

        ' The centre lies above the frame, within its width. Every accepted ray enters through the
        ' top edge at HauteurCadre, and leaves through the right edge, the bottom or the left edge
        ' depending on the span it falls in.
        If Azimuth <= GisCentreC Or Azimuth >= GisCentreB Then
            '----------------------------------
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
            '----------------
            Exit Sub
        End If
        '
        '-----------------------------
        If Azimuth > GisCentreC And Azimuth <= GisCentreD Then
            xPA = XcentreINAC + (YcentreINAC - yCy) * Math.Tan(JP_Pi - Azimuth)
            yPA = yCy
            '
            xPB = xCx
            yPB = YcentreINAC - (xCx - XcentreINAC) * Math.Tan(Azimuth - (JP_Pi / 2))
            '----------
        End If
        '
        '
        '----------------------------------------
        If Azimuth > GisCentreD And Azimuth <= GisCentreA Then
            ' The split at π keeps each tangent argument non-negative on either side of straight
            ' down.
            If Azimuth <= JP_Pi Then
                ' This branch uses yCy and the branch past π uses yBy. Both equal HauteurCadre, so
                ' the entry edge is the same.
                xPA = XcentreINAC + (YcentreINAC - yCy) * Math.Tan(JP_Pi - Azimuth)
                yPA = yCy
                xPB = XcentreINAC + YcentreINAC * Math.Tan(JP_Pi - Azimuth)
                yPB = 0
                '----------
            End If
            '
            If Azimuth > JP_Pi Then
                xPA = XcentreINAC - (YcentreINAC - yBy) * Math.Tan(Azimuth - JP_Pi)
                yPA = yBy
                '
                xPB = XcentreINAC - YcentreINAC * Math.Tan(Azimuth - JP_Pi)
                yPB = 0
                '----------
            End If
        End If
        '
        '
        If Azimuth > GisCentreA And Azimuth < GisCentreB Then
            xPA = XcentreINAC - (YcentreINAC - yBy) * Math.Tan(Azimuth - JP_Pi)
            yPA = yBy
            xPB = 0
            ' tan has period π, so 3π/2 − Azimuth gives the same left-edge crossing as the π/2 −
            ' Azimuth form.
            yPB = YcentreINAC - XcentreINAC * Math.Tan(((3 * JP_Pi) / 2) - Azimuth)
            '----------
        End If
        '
    End Sub
    '
    Private Sub abCENTREposition5()

        ' The centre lies above and right of the frame. Bearings in [C, B) enter through the top
        ' and bearings in (D, C) through the right edge. They leave through the left edge or the
        ' bottom, split at the bearing of A.
        If Azimuth <= GisCentreD Or Azimuth >= GisCentreB Then
            '----------------------------------
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
            '----------------
            Exit Sub
        End If
        '
        '-----------------------------
        If Azimuth < GisCentreB And Azimuth >= GisCentreC Then
            xPA = XcentreINAC - (YcentreINAC - yCy) * Math.Tan(Azimuth - JP_Pi)
            yPA = yCy
            '
            If Azimuth >= GisCentreA Then
                xPB = 0
                yPB = YcentreINAC - XcentreINAC * Math.Tan(((3 * JP_Pi) / 2) - Azimuth)
            End If

            ' At a bearing exactly equal to GisCentreA this branch uses the left edge and the
            ' branch below uses the bottom. Both formulas give the corner point (0, 0).
            If Azimuth < GisCentreA Then
                xPB = XcentreINAC - YcentreINAC * Math.Tan(Azimuth - JP_Pi)
                yPB = 0
            End If
            '----------
        End If
        '
        '
        '----------------------------------------
        If Azimuth < GisCentreC And Azimuth > GisCentreD Then
            xPA = xDx
            yPA = YcentreINAC - (XcentreINAC - xDx) * Math.Tan(((3 * JP_Pi) / 2) - Azimuth)
            '
            If Azimuth <= GisCentreA Then
                xPB = XcentreINAC - YcentreINAC * Math.Tan(Azimuth - JP_Pi)
                yPB = 0
            End If
            '
            If Azimuth > GisCentreA Then
                xPB = 0
                yPB = YcentreINAC - XcentreINAC * Math.Tan(((3 * JP_Pi) / 2) - Azimuth)
            End If

        End If
        '
    End Sub
    '
    Private Sub abCENTREPosition6()

        ' The centre lies right of the frame, level with it. Every accepted ray enters through the
        ' right edge at xDx and leaves through the top, the left edge or the bottom.
        If Azimuth <= GisCentreD Or Azimuth >= GisCentreC Then
            '----------------------------------
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
            '----------------
            Exit Sub
        End If
        '
        '-----------------------------
        If Azimuth < GisCentreC And Azimuth >= GisCentreB Then
            xPA = xDx
            ' tan(Azimuth − 3π/2) equals tan(Azimuth − π/2), so this is the x = c formula with c =
            ' xDx and its sign folded in.
            yPA = YcentreINAC + (XcentreINAC - xDx) * Math.Tan(Azimuth - ((3 * JP_Pi) / 2))
            '
            xPB = XcentreINAC - (yCy - YcentreINAC) * Math.Tan((2 * JP_Pi) - Azimuth)
            yPB = yCy
            '----------
        End If
        '
        '
        '----------------------------------------
        If Azimuth >= GisCentreA And Azimuth < GisCentreB Then
            ' The split at 3π/2 separates rays above and below due left.
            If Azimuth >= 3 * JP_Pi / 2 Then
                ' At or past 3π/2 the argument is Azimuth − 3π/2; below it, 3π/2 − Azimuth is used
                ' with the sign reversed. Since tan is odd, both give the same crossing formula.
                xPA = xDx
                yPA = YcentreINAC + (XcentreINAC - xDx) * Math.Tan(Azimuth - ((3 * JP_Pi) / 2))
                xPB = 0
                yPB = YcentreINAC + XcentreINAC * Math.Tan(Azimuth - ((3 * JP_Pi) / 2))
            End If
            If Azimuth < 3 * JP_Pi / 2 Then
                xPA = xDx
                yPA = YcentreINAC - (XcentreINAC - xDx) * Math.Tan(((3 * JP_Pi) / 2) - Azimuth)
                '
                xPB = 0
                yPB = YcentreINAC - XcentreINAC * Math.Tan(((3 * JP_Pi) / 2) - Azimuth)
            End If
            '----------
        End If
        '
        '
        If Azimuth < GisCentreA And Azimuth > GisCentreD Then
            xPA = xDx
            yPA = YcentreINAC - (XcentreINAC - xDx) * Math.Tan(((3 * JP_Pi) / 2) - Azimuth)

            '
            xPB = XcentreINAC - YcentreINAC * Math.Tan(Azimuth - JP_Pi)
            yPB = 0
            '----------
        End If
        '
    End Sub
    '
    Private Sub abCENTREposition7()

        ' The centre lies below and right of the frame. Bearings in [D, C) enter through the right
        ' edge and bearings in (A, D) through the bottom. They leave through the top or the left
        ' edge, split at the bearing of B.
        If Azimuth <= GisCentreA Or Azimuth >= GisCentreC Then
            '----------------------------------
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
            '----------------
            Exit Sub
        End If
        '
        '-----------------------------
        If Azimuth < GisCentreC And Azimuth >= GisCentreD Then
            xPA = xDx
            yPA = YcentreINAC + (XcentreINAC - xDx) * Math.Tan(Azimuth - ((3 * JP_Pi) / 2))
            '
            If Azimuth >= GisCentreB Then
                xPB = XcentreINAC - (yCy - YcentreINAC) * Math.Tan((2 * JP_Pi) - Azimuth)
                yPB = yCy
            End If

            If Azimuth < GisCentreB Then
                xPB = 0
                yPB = YcentreINAC + XcentreINAC * Math.Tan(Azimuth - ((3 * JP_Pi) / 2))
            End If
            '----------
        End If
        '
        '
        '----------------------------------------
        If Azimuth < GisCentreD And Azimuth > GisCentreA Then
            ' The double minus reads XcentreINAC + YcentreINAC·tan(2π − Azimuth), which equals the
            ' bottom-edge form XcentreINAC − YcentreINAC·tan(Azimuth).
            xPA = XcentreINAC - -YcentreINAC * Math.Tan((2 * JP_Pi) - Azimuth)
            yPA = 0
            '
            If Azimuth <= GisCentreB Then
                xPB = 0
                yPB = YcentreINAC + XcentreINAC * Math.Tan(Azimuth - ((3 * JP_Pi) / 2))
            End If

            If Azimuth > GisCentreB Then
                xPB = XcentreINAC - (yBy - YcentreINAC) * Math.Tan((2 * JP_Pi) - Azimuth)
                yPB = yBy
            End If
            '
        End If
        '
    End Sub
    '
    Private Sub abCENTREposition8()

        ' The centre lies below the frame, within its width. Every accepted ray enters through the
        ' bottom edge at y = 0.
        If Azimuth <= GisCentreA Or Azimuth >= GisCentreD Then
            '----------------------------------
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
            '----------------
            Exit Sub
        End If
        '
        '-----------------------------
        If Azimuth < GisCentreD And Azimuth >= GisCentreC Then
            ' Bearings between C and D leave through the right edge at xDx.
            xPA = XcentreINAC + -YcentreINAC * Math.Tan(Azimuth)
            yPA = 0
            '
            xPB = xDx
            yPB = YcentreINAC + (xDx - XcentreINAC) * Math.Tan((JP_Pi / 2) - Azimuth)
            '----------
        End If
        '
        '
        '----------------------------------------
        If Azimuth >= GisCentreB And Azimuth < GisCentreC Then
            If Azimuth >= 0 And Azimuth < GisCentreC Then
                xPA = XcentreINAC + -YcentreINAC * Math.Tan(Azimuth)
                yPA = 0
                xPB = XcentreINAC + (xCx - XcentreINAC) * Math.Tan(Azimuth)
                yPB = yCy
            End If
            If Azimuth > GisCentreB And Azimuth > 3 * JP_Pi / 2 Then
                xPA = XcentreINAC - -YcentreINAC * Math.Tan((2 * JP_Pi) - Azimuth)
                yPA = 0
                xPB = XcentreINAC - (yBy - YcentreINAC) * Math.Tan((2 * JP_Pi) - Azimuth)
                yPB = yBy
            End If
            '----------
        End If
        '
        '
        If Azimuth > GisCentreA And Azimuth < GisCentreB Then
            ' Bearings between A and B leave through the left edge at x = 0.
            xPA = XcentreINAC - -YcentreINAC * Math.Tan((2 * JP_Pi) - Azimuth)
            yPA = 0
            xPB = 0
            yPB = YcentreINAC + XcentreINAC * Math.Tan(Azimuth - ((3 * JP_Pi) / 2))
            '----------
        End If
        '
    End Sub

End Class
