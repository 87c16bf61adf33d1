' Builds the hour-line table for a dial face whose centre lies off the table, one row per
' five-minute step of hour angle. A first pass scans the range LgMinTrans–LgMaxTrans and trims it
' where the table angle jumps by more than 90°. It then applies an optional Greenwich shift and
' shows the first and last hours. A second pass fills one AABB row per step with a label, an
' angle, the A/B end points and seven date points, each either measured or marked. Each step reads
' form-level geometry and calls an abCENTREposition routine chosen by CentrePosition before
' reading xPA, yPA, xPB, yPB. The four filters run only if no step is refused.
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

#Region "Chap 09__Déclis Nord, pos lumineuse inaccessible__04 - SUDLignesHorairesFaceNORD"


    Private Sub SUDLignesHorairesFaceNORD()

        ' Legend for the marker strings written into AABB cells below: " o " when the sun is under
        ' the horizon, "|o|" when the line leaves the frame, and the bracketed cross when the
        ' point falls off the table.
        lblAvertissement.Text = " o_ Le soleil est sous l'horizon.         |o|_La droite sort du cadre.         >|+|<_Le point calculé est en dehors de la table."
        Dim LgMin, LgMax As Double
        Dim iANG, ANGIH, H, DepH As Double
        Dim i, iMin, iMax As Long, A1 As Boolean
        Dim n As Integer
        ' Hour angles are held in hundredths of a degree, so each step of 125 is 1.25°, which is
        ' five minutes of time.
        LgMin = LgMinTrans
        LgMax = LgMaxTrans
        ' First sizing, one slot per step; AABB is sized again below once the range has been
        ' trimmed.
        upAABB = CInt((LgMax - LgMin) / 125)
        ReDim AABB(upAABB)
        iMin = CLng(LgMin)
        iMax = CLng(LgMax)

        ' DepH carries the previous step's Atab; starting at 0 means the first step can never
        ' trigger the jump test, since Atan stays within ±90°.
        DepH = 0
        Dim Mi As Long
        ' Mi is about the middle of the range; it decides whether a jump trims the low end or the
        ' high end.
        Mi = Int((LgMax + LgMin) / 2) / 125 * 125
        For i = LgMin To LgMax Step 125
            iANG = i / 100

            ' Rounds down to a whole minute of time (0.25°) inside its 15° hour: 91.30 gives
            ' Int(91.3/15)=6 → 90, then Int(1.3*4)=5 → 1.25, so ANGIH = 91.25.
            ANGIH = Int(((iANG - Int(iANG / 15) * 15) * 4)) * 0.25 + Int(iANG / 15) * 15

            CotAnHo = 1 / Math.Tan(ANGIH * JP_DDR)
            ' Atan only returns ±90°, so when the denominator changes sign the result flips from
            ' near +90 to near −90, a jump close to 180° between neighbouring steps.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * JP_RDD

            ' A jump above 90° marks where the tangent formula changes branch; the range is cut so
            ' that it stays on one side of it.
            If Math.Abs(DepH - Atab) > 90 Then
                If i < Mi Then
                    ' At 9125 (91.25°, 6h05m) the start is set one step before the jump instead of
                    ' one after, and A1 is raised.
                    If i = 9125 Then
                        iMin = i - 125
                        A1 = True
                    End If
                    If i <> 9125 Then iMin = i + 125
                ElseIf i > Mi Then
                    iMax = i - 125
                End If
            End If

            DepH = Atab
        Next

        If flagGreenwich = False Then
            LgMin = iMin
            LgMax = iMax
        End If

        ' Shifts the displayed range by lgCorrection degrees, rounded down to whole steps:
        ' lgCorrection 2.6 gives Int(260/125)=2 steps = 250, i.e. 2.5° or ten minutes, subtracted
        ' for Est and added for Ouest.
        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                LgMin = iMin - (Int((lgCorrection) * 100 / 125)) * 125
                LgMax = iMax - (Int((lgCorrection) * 100 / 125)) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                LgMin = iMin + (Int((lgCorrection) * 100 / 125)) * 125
                LgMax = iMax + (Int((lgCorrection) * 100 / 125)) * 125
            End If
        End If


        ' First hour: ANGIH 91.25 gives Tx1 6 and Tx2 Int(1.25*4)=5, so PremH = 365 minutes and
        ' the text reads "6h.5m.".
        iANG = LgMin / 100
        ANGIH = Int(((iANG - Int(iANG / 15) * 15) * 4)) * 0.25 + Int(iANG / 15) * 15
        Tx1 = Int(ANGIH / 15)
        Tx2 = Int(((ANGIH - Val(Tx1) * 15) * 4))
        PremH = Val(Tx1) * 60 + Val(Tx2)
        txtPremièreHeure.Text = Tx1 + "h." + Tx2 + "m."

        ' Same conversion for the last hour, giving DerH in minutes.
        iANG = LgMax / 100
        ANGIH = Int(((iANG - Int(iANG / 15) * 15) * 4)) * 0.25 + Int(iANG / 15) * 15
        Tx1 = Int(ANGIH / 15)
        Tx2 = Int(((ANGIH - Val(Tx1) * 15) * 4))
        DerH = Val(Tx1) * 60 + Val(Tx2)
        txtDernièreHeure.Text = Tx1 + "h." + Tx2 + "m."


        ' The shift is a whole number of steps, so the row count depends only on the range width;
        ' the +2 leaves spare rows past the last step.
        upAABB = CInt((LgMax - LgMin) / 125 + 2)
        ReDim AABB(upAABB)

        ' Rows are computed on the unshifted range; the Greenwich shift affects only the labels
        ' and H.
        LgMin = iMin
        LgMax = iMax
        n = 0
        For i = LgMin To LgMax Step 125
            iANG = i / 100

            ANGIH = Int(((iANG - Int(iANG / 15) * 15) * 4)) * 0.25 + Int(iANG / 15) * 15

            ' Hour value of the unshifted angle; replaced by the shifted value when flagGreenwich
            ' is set.
            AABB(n).H = ANGIH / 15

            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    ' Shifted angle in the same hundredths units, then rounded to the minute like
                    ' ANGIH.
                    H = (i - Int((lgCorrection) * 100 / 125) * 125) / 100
                    H = Int(((H - Int(H / 15) * 15) * 4)) * 0.25 + Int(H / 15) * 15
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    H = (i + Int((lgCorrection) * 100 / 125) * 125) / 100
                    H = Int(((H - Int(H / 15) * 15) * 4)) * 0.25 + Int(H / 15) * 15
                End If
                Tx1 = Int(H / 15)
                Tx2 = Int(((H - Val(Tx1) * 15) * 4))
                ' A whole hour gets the short label "6h" and flagHeure True; otherwise "6h5m" and
                ' flagHeure False.
                If Int(((H - Val(Tx1) * 15) * 4)) = 0 Then
                    AABB(n).Heure = Tx1 + "h"
                    AABB(n).flagHeure = True
                Else
                    AABB(n).Heure = Tx1 + "h" + Tx2 + "m"
                    AABB(n).flagHeure = False
                End If
                AABB(n).H = H / 15
            End If

            If flagGreenwich = False Then
                Tx1 = Int(ANGIH / 15)
                Tx2 = Int(((ANGIH - Val(Tx1) * 15) * 4))
                If Int(((ANGIH - Val(Tx1) * 15) * 4)) = 0 Then
                    AABB(n).Heure = Tx1 + "h"
                    AABB(n).flagHeure = True
                Else
                    AABB(n).Heure = Tx1 + "h" + Tx2 + "m"
                    AABB(n).flagHeure = False
                End If
            End If


            ' EpsiGrw is added in radians for Est and subtracted for Ouest, moving the line's
            ' angle without changing its label.
            CotAnHo = 1 / Math.Tan(ANGIH * JP_DDR)
            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then CotAnHo = 1 / Math.Tan(ANGIH * JP_DDR + EpsiGrw)
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Math.Tan(ANGIH * JP_DDR - EpsiGrw)
            End If
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            ' Unlike the first pass, Atab stays in radians here and is negated; Azimuth is its
            ' supplement from Pi.
            Atab = -Math.Atan(TanAtab)
            Azimuth = (JP_Pi - Atab)
            Dim Étranglemt, GtÉtranglemt, Htr, DLh, DELT As Double
            Étranglemt = AtSst - Atab
            ' SousStyleinac is split along the angle between AtSst and this hour line:
            ' GtÉtranglemt across it, DLh along it.
            GtÉtranglemt = SousStyleinac * Math.Sin(Étranglemt)
            DLh = SousStyleinac * Math.Cos(Étranglemt)
            ' Htr joins the cross component with StyleDroitinac as the hypotenuse of a right
            ' triangle.
            Htr = Math.Sqrt((Math.Abs(GtÉtranglemt) ^ 2) + (StyleDroitinac ^ 2))
            ' DELT lies in 0..Pi/2; a zero DLh with nonzero Htr yields Infinity in the division
            ' and so Pi/2.
            DELT = Math.Abs(Math.Atan(Htr / DLh))

            ' When Azimuth is a quarter turn or more away from PosStyleRécup, the supplementary
            ' angle is used.
            If Math.Abs(PosStyleRécup - Azimuth) >= JP_Pi / 2 Then DELT = JP_Pi - DELT

            ' CentrePosition picks one of eight routines; any value outside 1–8 calls none.
            If CentrePosition = 1 Then abCENTREposition1()
            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()
            ' A refusal leaves at once: later rows stay unfilled, flagLigneDeclinaison is not set
            ' and the filters do not run.
            If flagCalculRefusé = True Then Exit Sub

            '  Distance du centre au style  : Ds


            Dim Ep, ANGLSTOGNOMON, ComplmtGn, DROITEHORAIRE, xP, yP As Double
            ' Ep is the distance from the centre to point A; subtracting it makes each date
            ' distance count from A.
            Ep = Math.Sqrt(((Math.Abs(XcentreINAC - xPA)) ^ 2) + ((Math.Abs(YcentreINAC - yPA)) ^ 2))

            ' A and B are stored as strings with four decimals alongside the numeric date points.
            AABB(n).Ax = Format(xPA, "#0.0000")
            AABB(n).Ay = Format(yPA, "#0.0000")
            AABB(n).Bx = Format(xPB, "#0.0000")
            AABB(n).By = Format(yPB, "#0.0000")
            ' Both x values at zero mark the line as leaving the frame, shown with "|o|".
            If xPA = 0 And xPB = 0 Then
                AABB(n).Ax = "   |o|   "
                AABB(n).Ay = "   |o|   "
                AABB(n).Bx = "   |o|   "
                AABB(n).By = "   |o|   "

                AABB(n).Dec22 = "  >|x|<  "
                AABB(n).Jan21Nov = "  >|x|<  "
                AABB(n).Fev21Oct = "  >|x|<  "
                AABB(n).Mar21Sep = "  >|x|<  "
                AABB(n).Avr21Aou = "  >|x|<  "
                AABB(n).Mai21Jui = "  >|x|<  "
                AABB(n).Juin21 = "  >|x|<  "
            End If

            ' 22 décembre
            ANGLSTOGNOMON = DELT + JP_DECE * -1 * (JP_Pi / 200)
            ' Distance along the hour line from the centre to where the date's shadow falls: Htr
            ' times the tangent of the shifted gnomon angle, plus DLh.
            ComplmtGn = Htr * Math.Tan(ANGLSTOGNOMON) + DLh
            DROITEHORAIRE = ComplmtGn - Ep
            ' The point is placed from the centre in the direction Atab, with y decreasing as
            ' ComplmtGn grows while cos Atab is positive.
            xP = XcentreINAC + ComplmtGn * Math.Sin(Atab)
            yP = YcentreINAC - ComplmtGn * Math.Cos(Atab)
            ' A 0.02 margin applies on both sides: with LargeurCadre 40, xP −0.01 is kept and
            ' 40.02 is rejected; rejected points are stored as 0,0.
            If (xP <= (0 - 0.02)) Or (xP >= (LargeurCadre + 0.02)) Then
                AABB(n).Dec22 = "  >|x|<  "
                AABB(n).xPA = 0
                AABB(n).yPA = 0
            End If

            ' Inside the frame the distance is stored, then three y tests override it in order,
            ' the last true one winning: with YSdC 30, HauteurTable 25 and yP 32, " o " is written
            ' and then replaced by the cross.
            If (xP > (0 - 0.02)) And (xP < (LargeurCadre + 0.02)) Then
                AABB(n).Dec22 = Format(DROITEHORAIRE, "#0.0000")
                ' P records the line angle; every in-frame date writes the same Atab.
                AABB(n).P = Atab
                AABB(n).xPA = xP
                AABB(n).yPA = yP
                If yP > YSdC Then
                    AABB(n).Dec22 = "    o    "
                    AABB(n).xPA = 0
                    AABB(n).yPA = 0
                End If
                If yP < 0 Then
                    AABB(n).Dec22 = "  >|x|<  "
                    AABB(n).xPA = 0
                    AABB(n).yPA = 0
                End If
                If yP > HauteurTable Then
                    AABB(n).Dec22 = "  >|x|<  "
                    AABB(n).xPA = 0
                    AABB(n).yPA = 0
                End If
            End If


            ' 21 novembre
            ANGLSTOGNOMON = DELT + JP_JAN_NOV * -1 * (JP_Pi / 200)
            ' Same steps for JP_JAN_NOV, into Jan21Nov and point B; the seven date blocks differ
            ' only in constant and target fields, so a change must be made in all of them.
            ComplmtGn = Htr * Math.Tan(ANGLSTOGNOMON) + DLh
            DROITEHORAIRE = ComplmtGn - Ep
            xP = XcentreINAC + ComplmtGn * Math.Sin(Atab)
            yP = YcentreINAC - ComplmtGn * Math.Cos(Atab)
            If (xP <= (0 - 0.02)) Or (xP >= (LargeurCadre + 0.02)) Then
                AABB(n).Jan21Nov = "  >|x|<  "
                AABB(n).xPB = 0
                AABB(n).yPB = 0
            End If

            If (xP > (0 - 0.02)) And (xP < (LargeurCadre + 0.02)) Then
                AABB(n).Jan21Nov = Format(DROITEHORAIRE, "#0.0000")
                AABB(n).P = Atab
                AABB(n).xPB = xP
                AABB(n).yPB = yP
                If yP > YSdC Then
                    AABB(n).Jan21Nov = "    o    "
                    AABB(n).xPB = 0
                    AABB(n).yPB = 0
                End If
                If yP < 0 Then
                    AABB(n).Jan21Nov = "  >|x|<  "
                    AABB(n).xPB = 0
                    AABB(n).yPB = 0
                End If
                If yP > HauteurTable Then
                    AABB(n).Jan21Nov = "  >|x|<  "
                    AABB(n).xPB = 0
                    AABB(n).yPB = 0
                End If
            End If


            ' 21 février  21 octobre
            ANGLSTOGNOMON = DELT + JP_FEV_OCT * -1 * (JP_Pi / 200)
            ' Same steps for JP_FEV_OCT, into Fev21Oct and point C.
            ComplmtGn = Htr * Math.Tan(ANGLSTOGNOMON) + DLh
            DROITEHORAIRE = ComplmtGn - Ep
            xP = XcentreINAC + ComplmtGn * Math.Sin(Atab)
            yP = YcentreINAC - ComplmtGn * Math.Cos(Atab)
            If (xP <= (0 - 0.02)) Or (xP >= (LargeurCadre + 0.02)) Then
                AABB(n).Fev21Oct = "  >|x|<  "
                AABB(n).xPC = 0
                AABB(n).yPC = 0
            End If

            If (xP > (0 - 0.02)) And (xP < (LargeurCadre + 0.02)) Then
                AABB(n).Fev21Oct = Format(DROITEHORAIRE, "#0.0000")
                AABB(n).P = Atab
                AABB(n).xPC = xP
                AABB(n).yPC = yP
                If yP > YSdC Then
                    AABB(n).Fev21Oct = "    o    "
                    AABB(n).xPC = 0
                    AABB(n).yPC = 0
                End If
                If yP < 0 Then
                    AABB(n).Fev21Oct = "  >|x|<  "
                    AABB(n).xPC = 0
                    AABB(n).yPC = 0
                End If
                If yP > HauteurTable Then
                    AABB(n).Fev21Oct = "  >|x|<  "
                    AABB(n).xPC = 0
                    AABB(n).yPC = 0
                End If
            End If


            ' 21 mars  21 septembre
            ANGLSTOGNOMON = DELT + JP_MAR_SEP * -1 * (JP_Pi / 200)
            ' Same steps for JP_MAR_SEP, into Mar21Sep and point D.
            ComplmtGn = Htr * Math.Tan(ANGLSTOGNOMON) + DLh
            DROITEHORAIRE = ComplmtGn - Ep
            xP = XcentreINAC + ComplmtGn * Math.Sin(Atab)
            yP = YcentreINAC - ComplmtGn * Math.Cos(Atab)
            If (xP <= (0 - 0.02)) Or (xP >= (LargeurCadre + 0.02)) Then
                AABB(n).Mar21Sep = "  >|x|<  "
                AABB(n).xPD = 0
                AABB(n).yPD = 0
            End If

            If (xP > (0 - 0.02)) And (xP < (LargeurCadre + 0.02)) Then
                AABB(n).Mar21Sep = Format(DROITEHORAIRE, "#0.0000")
                AABB(n).P = Atab
                AABB(n).xPD = xP
                AABB(n).yPD = yP
                If yP > YSdC Then
                    AABB(n).Mar21Sep = "    o    "
                    AABB(n).xPD = 0
                    AABB(n).yPD = 0
                End If
                If yP < 0 Then
                    AABB(n).Mar21Sep = "  >|x|<  "
                    AABB(n).xPD = 0
                    AABB(n).yPD = 0
                End If
                If yP > HauteurTable Then
                    AABB(n).Mar21Sep = "  >|x|<  "
                    AABB(n).xPD = 0
                    AABB(n).yPD = 0
                End If
            End If


            ' 21 avril 21 août
            ANGLSTOGNOMON = DELT + JP_AVR_AOU * -1 * (JP_Pi / 200)
            ' Same steps for JP_AVR_AOU, into Avr21Aou and point E.
            ComplmtGn = Htr * Math.Tan(ANGLSTOGNOMON) + DLh
            DROITEHORAIRE = ComplmtGn - Ep
            xP = XcentreINAC + ComplmtGn * Math.Sin(Atab)
            yP = YcentreINAC - ComplmtGn * Math.Cos(Atab)
            If (xP <= (0 - 0.02)) Or (xP >= (LargeurCadre + 0.02)) Then
                AABB(n).Avr21Aou = "  >|x|<  "
                AABB(n).xPE = 0
                AABB(n).yPE = 0
            End If

            If (xP > (0 - 0.02)) And (xP < (LargeurCadre + 0.02)) Then
                AABB(n).Avr21Aou = Format(DROITEHORAIRE, "#0.0000")
                AABB(n).P = Atab
                AABB(n).xPE = xP
                AABB(n).yPE = yP
                If yP > YSdC Then
                    AABB(n).Avr21Aou = "    o    "
                    AABB(n).xPE = 0
                    AABB(n).yPE = 0
                End If
                If yP < 0 Then
                    AABB(n).Avr21Aou = "  >|x|<  "
                    AABB(n).xPE = 0
                    AABB(n).yPE = 0
                End If
                If yP > HauteurTable Then
                    AABB(n).Avr21Aou = "  >|x|<  "
                    AABB(n).xPE = 0
                    AABB(n).yPE = 0
                End If
            End If


            ' 21 mai  21 juillet
            ANGLSTOGNOMON = DELT + JP_MAI_JUIL * -1 * (JP_Pi / 200)
            ' Same steps for JP_MAI_JUIL, into Mai21Jui and point F.
            ComplmtGn = Htr * Math.Tan(ANGLSTOGNOMON) + DLh
            DROITEHORAIRE = ComplmtGn - Ep
            xP = XcentreINAC + ComplmtGn * Math.Sin(Atab)
            yP = YcentreINAC - ComplmtGn * Math.Cos(Atab)
            If (xP <= (0 - 0.02)) Or (xP >= (LargeurCadre + 0.02)) Then
                AABB(n).Mai21Jui = "  >|x|<  "
                AABB(n).xPF = 0
                AABB(n).yPF = 0
            End If

            If (xP > (0 - 0.02)) And (xP < (LargeurCadre + 0.02)) Then
                AABB(n).Mai21Jui = Format(DROITEHORAIRE, "#0.0000")
                AABB(n).P = Atab
                AABB(n).xPF = xP
                AABB(n).yPF = yP
                If yP > YSdC Then
                    AABB(n).Mai21Jui = "    o    "
                    AABB(n).xPF = 0
                    AABB(n).yPF = 0
                End If
                If yP < 0 Then
                    AABB(n).Mai21Jui = "  >|x|<  "
                    AABB(n).xPF = 0
                    AABB(n).yPF = 0
                End If
                If yP > HauteurTable Then
                    AABB(n).Mai21Jui = "  >|x|<  "
                    AABB(n).xPF = 0
                    AABB(n).yPF = 0
                End If
            End If


            ' 21 juin
            ANGLSTOGNOMON = DELT + JP_JUIN * -1 * (JP_Pi / 200)
            ' Same steps for JP_JUIN, into Juin21 and point G.
            ComplmtGn = Htr * Math.Tan(ANGLSTOGNOMON) + DLh
            DROITEHORAIRE = ComplmtGn - Ep
            xP = XcentreINAC + ComplmtGn * Math.Sin(Atab)
            yP = YcentreINAC - ComplmtGn * Math.Cos(Atab)
            If (xP <= (0 - 0.02)) Or (xP >= (LargeurCadre + 0.02)) Then
                AABB(n).Juin21 = "  >|x|<  "
                AABB(n).xPG = 0
                AABB(n).yPG = 0
            End If

            If (xP > (0 - 0.02)) And (xP < (LargeurCadre + 0.02)) Then
                AABB(n).Juin21 = Format(DROITEHORAIRE, "#0.0000")
                AABB(n).P = Atab
                AABB(n).xPG = xP
                AABB(n).yPG = yP
                If yP > YSdC Then
                    AABB(n).Juin21 = "    o    "
                    AABB(n).xPG = 0
                    AABB(n).yPG = 0
                End If
                If yP < 0 Then
                    AABB(n).Juin21 = "  >|x|<  "
                    AABB(n).xPG = 0
                    AABB(n).yPG = 0
                End If
                If yP > HauteurTable Then
                    AABB(n).Juin21 = "  >|x|<  "
                    AABB(n).xPG = 0
                    AABB(n).yPG = 0
                End If
            End If

            ' One row per step, so row n holds step iMin + 125·n.
            n = n + 1

        Next

        ' Reached only when no step was refused.
        flagLigneDeclinaison = True    ' ligne de Déclinaison calculée

        ' The four filters then run in this order on the filled AABB.
        FiltreHeureDécli()
        FiltreDroitesHORAIRES()
        SUDNORDFiltreLimitesDroitesHORAIRES()
        TrimDROITEHORAIRE()


    End Sub
#End Region
End Class
