' Builds the hour-line table for a dial with one row per 1.25° step of hour angle (5 minutes of
' time), with each row computed around the centre point XcentreINAC/YcentreINAC. For each step it
' turns the hour angle into the line's angle on the face from the shared CosLat, SinLat, CosDec
' and SinDec values, and lets the routine picked by CentrePosition fill the shared points A and B.
' It then places the line's point for each of seven date constants, JP_DECE through JP_JUIN.
' Results go into the shared AABB array as formatted distances, coordinates, or the symbol strings
' described by the warning label. After the loop, flagLigneDeclinaison is set and four filter
' routines run in a fixed order; a refused calculation exits first and skips both.
Imports System.Math

Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form


    Private Sub NORDLignesHorairesFaceNORDEST()

        ' Legend for the symbol strings written into AABB below: "o" for sun below the horizon,
        ' "|o|" for a line leaving the frame, ">|x|<" for a point outside the table.
        lblAvertissement.Text =
        " o_ Le soleil est sous l'horizon." +
        "         |o|_La droite sort du cadre." +
        "         >|+|<_Le point calculé est en dehors de la table."

        Const PI As Double = JP_Pi
        Const DegRad As Double = JP_DDR

        Dim Ah As Integer, n As Double, HrcDegré, y As Double
        '
        Dim Ligne As Long
        Dim LgMinTransAffichage, LgMaxTransAffichage As Double
        Dim deg, sec As Double
        Dim LgCentrePA As Double, LgStyleSonde As Double, PremAngle As Double, RéelAtabAngle As Double, g As Double
        Dim Angleinac, SOUSstyle, SOUSplancher, hypoténuse As Double
        Dim Lg1, Lg2 As Long

        LgMinTransAffichage = LgMinTrans
        LgMaxTransAffichage = LgMaxTrans
        ' Sizes AABB once from the raw range; it is sized again below, before the loop fills it.
        upAABB = CInt((LgMaxTransAffichage - LgMinTransAffichage) / 125)
        ReDim AABB(upAABB)

        ' Steps are in hundredths of a degree, so 125 is 1.25°; Lg1 and Lg2 drop one step at each
        ' end of the range.
        Lg1 = CLng(LgMinTransAffichage) + 125
        Lg2 = CLng(LgMaxTransAffichage) - 125

        If flagGreenwich = False Then
            LgMinTransAffichage = Lg1
            LgMaxTransAffichage = Lg2
        End If

        If flagGreenwich Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                ' The Greenwich shift is rounded down to whole 125 steps, so displayed times stay
                ' on the 5-minute grid; for example lgCorrection 2.6 gives Int(2.08)=2, a shift of
                ' 250 (2.5°, ten minutes).
                LgMinTransAffichage = Lg1 - Int(lgCorrection * 100 / 125) * 125
                LgMaxTransAffichage = Lg2 - Int(lgCorrection * 100 / 125) * 125
            End If

            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                LgMinTransAffichage = Lg1 + Int(lgCorrection * 100 / 125) * 125
                LgMaxTransAffichage = Lg2 + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        '------pour l'affichage Première heure-----------------dernière heure
        y = (LgMinTransAffichage / 100)
        ' Rounds y down to a quarter degree. Example: 4625 gives y=46.25, Int(46.25/15)·15=45 and
        ' Int(1.25·4)·0.25=1.25, so 46.25.
        HrcDegré = Int(((y) - Int((y) / 15) * 15) * 4) * 0.25D + Int((y) / 15) * 15.0!
        '---
        Tx1 = CStr(Int(HrcDegré / 15))
        ' Tx1 is whole hours (15° each) and Tx2 is minutes (4 per degree), so 46.25° gives 3 and
        ' 5, shown as "3h.5m.".
        Tx2 = CStr(Int((HrcDegré - (Val(Tx1) * 15)) * 4))
        '---
        PremH = Val(Tx1) * 60.0! + Val(Tx2)
        txtPremièreHeure.Text = Tx1 + "h." + Tx2 + "m."

        y = (LgMaxTransAffichage / 100)
        HrcDegré = Int(((y) - Int((y) / 15) * 15) * 4) * 0.25D + Int((y) / 15) * 15.0!
        '---
        Tx1 = CStr(Int(HrcDegré / 15))
        Tx2 = CStr(Int((HrcDegré - (Val(Tx1) * 15)) * 4))
        '---
        DerH = Val(Tx1) * 60.0! + Val(Tx2)
        txtDernièreHeure.Text = Tx1 + "h." + Tx2 + "m."
        '------------------------------------------------------------------

        upAABB = CInt(((LgMaxTransAffichage - LgMinTransAffichage) / 125) + 2)
        ReDim AABB(upAABB)
        ' The loop always runs over the unshifted range, so the Greenwich shift changes only the
        ' labels, not which angles are computed.
        LgMinTransAffichage = Lg1
        LgMaxTransAffichage = Lg2

        Ah = 0

        For Ligne = CLng(LgMinTransAffichage) To CLng(LgMaxTransAffichage) Step 125
            y = Ligne / 100
            ' Same quarter-degree rounding as above. Because Int floors, a negative y of -1.25
            ' gives -15+13.75 = -1.25, later labeled "-1h55m".
            HrcDegré = Int(((y) - Int((y) / 15) * 15) * 4) * 0.25D + Int((y) / 15) * 15.0!

            AABB(Ah).HrcRad = HrcDegré * DegRad
            AABB(Ah).H = HrcDegré / 15

            ' With the Greenwich correction, the label and H come from the shifted angle n, while
            ' HrcRad keeps the unshifted angle.
            If flagGreenwich Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    n = (Ligne - Int(lgCorrection * 100 / 125) * 125) / 100
                    n = Int(((n) - Int((n) / 15) * 15) * 4) * 0.25D + Int((n) / 15) * 15.0!
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    n = (Ligne + Int(lgCorrection * 100 / 125) * 125) / 100
                    n = Int(((n) - Int((n) / 15) * 15) * 4) * 0.25D + Int((n) / 15) * 15.0!
                End If

                '---
                Tx1 = CStr(Int(n / 15))
                Tx2 = CStr(Int((n - (Val(Tx1) * 15)) * 4))
                '---
                If Int((n - (Val(Tx1) * 15)) * 4) = 0 Then
                    AABB(Ah).Heure = Tx1 + "h"
                    AABB(Ah).flagHeure = True
                Else
                    AABB(Ah).Heure = Tx1 + "h" + Tx2 + "m"
                    AABB(Ah).flagHeure = False
                End If
                AABB(Ah).H = n / 15
            End If

            If Not flagGreenwich Then
                Tx1 = CStr(Int(HrcDegré / 15))
                Tx2 = CStr(Int((HrcDegré - (Val(Tx1) * 15)) * 4))
                '-------------------
                If Int((HrcDegré - (Val(Tx1) * 15)) * 4) = 0 Then
                    AABB(Ah).Heure = Tx1 + "h"
                    AABB(Ah).flagHeure = True
                Else
                    AABB(Ah).Heure = Tx1 + "h" + Tx2 + "m"
                    AABB(Ah).flagHeure = False
                End If
            End If
            '------------------------------------------------------------------
            CotAnHo = 1 / Tan(HrcDegré * DegRad)
            If flagGreenwich Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    CotAnHo = 1 / Tan(HrcDegré * DegRad + EpsiGrw)
                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1 / Tan(HrcDegré * DegRad - EpsiGrw)
                End If
            End If


            ' Angle of the hour line on the face from latitude and declination terms. At HrcDegré
            ' 0, Tan is 0 and CotAnHo becomes infinite in Double, so TanAtab goes to 0.
            TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
            Atab = Atan(TanAtab)

            ' Atan gives a value in (-π/2, π/2); negative results move up by π, and Azimuth then
            ' lies between 3π/2 and 2π. When Atab is exactly 0, neither branch runs and Azimuth
            ' keeps its previous value.
            If Atab < 0 Then
                Atab = Atab + PI
                Azimuth = PI + Atab
            End If
            If Atab > 0 Then
                Azimuth = Atab
            End If

            ' Angle between the hour line and the direction AtSst, used to split SousStyleinac
            ' into a part across the line and a part along it.
            Angleinac = AtSst - Atab

            SOUSstyle = SousStyleinac * Sin(Angleinac)
            SOUSplancher = SousStyleinac * Cos(Angleinac)
            ' Hypotenuse of the across part and the StyleDroitinac height; it is used with
            ' SOUSplancher for every date below.
            hypoténuse = Sqrt(Pow(Abs(SOUSstyle), 2) + Pow(StyleDroitinac, 2))

            ' Angle seen from the hour line. If SOUSplancher is 0, the division gives infinity and
            ' Atan returns π/2.
            PremAngle = Abs(Atan(hypoténuse / SOUSplancher))

            ' When the line's Azimuth is a right angle or more away from PosStyleRécup, the
            ' supplement of the angle is used.
            If Abs(PosStyleRécup - Azimuth) >= PI / 2 Then PremAngle = PI - PremAngle

            ' Only the routine matching CentrePosition 1 to 8 runs; with any other value, the
            ' shared points keep their previous contents.
            If CentrePosition = 1 Then abCENTREposition1()
            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()

            ' A refusal leaves the whole method, so the rows already filled stay, while
            ' flagLigneDeclinaison and the filters are skipped.
            If flagCalculRefusé Then Exit Sub

            ' Distance from the centre to point A; the date columns below store distances measured
            ' from A, not from the centre.
            LgCentrePA = Sqrt(Pow(Abs(XcentreINAC - xPA), 2) + Pow(Abs(YcentreINAC - yPA), 2))

            AABB(Ah).Ax = Format(xPA, "#0.0000")
            AABB(Ah).Ay = Format(yPA, "#0.0000")
            AABB(Ah).Bx = Format(xPB, "#0.0000")
            AABB(Ah).By = Format(yPB, "#0.0000")

            ' Reads the shared xPA and xPB, not the row's fields. When both are 0, the row is
            ' first filled with the out-of-frame and out-of-table markers.
            If xPA = 0 And xPB = 0 Then
                AABB(Ah).Ax = "   |o|   "
                AABB(Ah).Ay = "   |o|   "
                AABB(Ah).Bx = "   |o|   "
                AABB(Ah).By = "   |o|   "
                AABB(Ah).Dec22 = "  >|x|<  "
                AABB(Ah).Jan21Nov = "  >|x|<  "
                AABB(Ah).Fev21Oct = "  >|x|<  "
                AABB(Ah).Mar21Sep = "  >|x|<  "
                AABB(Ah).Avr21Aou = "  >|x|<  "
                AABB(Ah).Mai21Jui = "  >|x|<  "
                AABB(Ah).Juin21 = "  >|x|<  "
            End If

            ' Reduces the angle by the date constant times 0.01·π/2 radians; for example, a
            ' constant of 10 removes 0.157 rad.
            RéelAtabAngle = PremAngle - (JP_DECE * (0.01 * PI / 2))
            ' Distance from the centre along the hour line to this date's point: the foot offset
            ' SOUSplancher plus hypoténuse times the tangent.
            LgStyleSonde = (hypoténuse * Tan(RéelAtabAngle)) + SOUSplancher
            g = LgStyleSonde - LgCentrePA
            ' deg and sec hold the point's x and y. The line runs from the centre with sin(Atab)
            ' on x and cos(Atab) on y.
            deg = XcentreINAC + (LgStyleSonde * Sin(Atab))       'formule
            sec = YcentreINAC + (LgStyleSonde * Cos(Atab))

            ' x beyond the frame width, with a 0.02 margin on each side, marks the point as
            ' outside the table and zeros its stored coordinates.
            If deg <= -0.02 Or deg >= LargeurCadre + 0.02 Then
                AABB(Ah).Dec22 = "  >|x|<  "
                AABB(Ah).xPA = 0
                AABB(Ah).yPA = 0
            End If

            ' Inside the frame, the distance from A, the line angle P and the point are kept,
            ' unless the y checks below reject it.
            If deg > -0.02 And deg < LargeurCadre + 0.02 Then
                AABB(Ah).Dec22 = Format(g, "#0.0000")
                AABB(Ah).P = CSng(Atab)
                AABB(Ah).xPA = CSng(deg)
                AABB(Ah).yPA = CSng(sec)

                ' y above YSdC gets the "o" marker of the legend, and y below 0 gets the
                ' outside-table marker; both zero the point.
                If sec > YSdC Then
                    AABB(Ah).Dec22 = "    o    "
                    AABB(Ah).xPA = 0
                    AABB(Ah).yPA = 0
                End If

                If sec < 0 Then
                    AABB(Ah).Dec22 = "  >|x|<  "
                    AABB(Ah).xPA = 0
                    AABB(Ah).yPA = 0
                End If

            End If
            '-------------------------------------------------
            RéelAtabAngle = PremAngle - (JP_JAN_NOV * (0.01 * PI / 2))
            LgStyleSonde = (hypoténuse * Tan(RéelAtabAngle)) + SOUSplancher
            g = LgStyleSonde - LgCentrePA
            deg = XcentreINAC + (LgStyleSonde * Sin(Atab))
            sec = YcentreINAC + (LgStyleSonde * Cos(Atab))
            If deg <= -0.02 Or deg >= LargeurCadre + 0.02 Then
                AABB(Ah).Jan21Nov = "  >|x|<  "
                AABB(Ah).xPB = 0
                AABB(Ah).yPB = 0
            End If

            If deg > -0.02 And deg < LargeurCadre + 0.02 Then
                AABB(Ah).Jan21Nov = Format(g, "#0.0000")
                AABB(Ah).P = CSng(Atab)
                AABB(Ah).xPB = CSng(deg)
                AABB(Ah).yPB = CSng(sec)

                If sec > YSdC Then
                    AABB(Ah).Jan21Nov = "    o    "
                    AABB(Ah).xPB = 0
                    AABB(Ah).yPB = 0
                End If

                If sec < 0 Then
                    AABB(Ah).Jan21Nov = "  >|x|<  "
                    AABB(Ah).xPB = 0
                    AABB(Ah).yPB = 0
                End If

            End If
            '-------------------------------------------------
            RéelAtabAngle = PremAngle - (JP_FEV_OCT * (0.01 * PI / 2))
            LgStyleSonde = (hypoténuse * Tan(RéelAtabAngle)) + SOUSplancher
            g = LgStyleSonde - LgCentrePA
            deg = XcentreINAC + (LgStyleSonde * Sin(Atab))
            sec = YcentreINAC + (LgStyleSonde * Cos(Atab))
            If deg <= -0.02 Or deg >= LargeurCadre + 0.02 Then
                AABB(Ah).Fev21Oct = "  >|x|<  "
                AABB(Ah).xPC = 0
                AABB(Ah).yPC = 0
            End If

            If deg > -0.02 And deg < LargeurCadre + 0.02 Then
                AABB(Ah).Fev21Oct = Format(g, "#0.0000")
                AABB(Ah).P = CSng(Atab)
                AABB(Ah).xPC = CSng(deg)
                AABB(Ah).yPC = CSng(sec)

                If sec > YSdC Then
                    AABB(Ah).Fev21Oct = "    o    "
                    AABB(Ah).xPC = 0
                    AABB(Ah).yPC = 0
                End If

                If sec < 0 Then
                    AABB(Ah).Fev21Oct = "  >|x|<  "
                    AABB(Ah).xPC = 0
                    AABB(Ah).yPC = 0
                End If

            End If
            '-------------------------------------------------
            RéelAtabAngle = PremAngle - (JP_MAR_SEP * (0.01 * PI / 2))
            LgStyleSonde = (hypoténuse * Tan(RéelAtabAngle)) + SOUSplancher
            g = LgStyleSonde - LgCentrePA
            deg = XcentreINAC + (LgStyleSonde * Sin(Atab))
            sec = YcentreINAC + (LgStyleSonde * Cos(Atab))
            If deg <= -0.02 Or deg >= LargeurCadre + 0.02 Then
                AABB(Ah).Mar21Sep = "  >|x|<  "
                AABB(Ah).xPD = 0
                AABB(Ah).yPD = 0
            End If

            If deg > -0.02 And deg < LargeurCadre + 0.02 Then
                AABB(Ah).Mar21Sep = Format(g, "#0.0000")
                AABB(Ah).P = CSng(Atab)
                AABB(Ah).xPD = CSng(deg)
                AABB(Ah).yPD = CSng(sec)

                If sec > YSdC Then
                    AABB(Ah).Mar21Sep = "    o    "
                    AABB(Ah).xPD = 0
                    AABB(Ah).yPD = 0
                End If

                If sec < 0 Then
                    AABB(Ah).Mar21Sep = "  >|x|<  "
                    AABB(Ah).xPD = 0
                    AABB(Ah).yPD = 0
                End If

            End If
            '-------------------------------------------------
            RéelAtabAngle = PremAngle - (JP_AVR_AOU * (0.01 * PI / 2))
            LgStyleSonde = (hypoténuse * Tan(RéelAtabAngle)) + SOUSplancher
            g = LgStyleSonde - LgCentrePA
            deg = XcentreINAC + (LgStyleSonde * Sin(Atab))
            sec = YcentreINAC + (LgStyleSonde * Cos(Atab))
            If deg <= -0.02 Or deg >= LargeurCadre + 0.02 Then
                AABB(Ah).Avr21Aou = "  >|x|<  "
                AABB(Ah).xPE = 0
                AABB(Ah).yPE = 0
            End If

            If deg > -0.02 And deg < LargeurCadre + 0.02 Then
                AABB(Ah).Avr21Aou = Format(g, "#0.0000")
                AABB(Ah).P = CSng(Atab)
                AABB(Ah).xPE = CSng(deg)
                AABB(Ah).yPE = CSng(sec)

                If sec > YSdC Then
                    AABB(Ah).Avr21Aou = "    o    "
                    AABB(Ah).xPE = 0
                    AABB(Ah).yPE = 0
                End If

                If sec < 0 Then
                    AABB(Ah).Avr21Aou = "  >|x|<  "
                    AABB(Ah).xPE = 0
                    AABB(Ah).yPE = 0
                End If

            End If
            '-------------------------------------------------
            RéelAtabAngle = PremAngle - (JP_MAI_JUIL * (0.01 * PI / 2))
            LgStyleSonde = (hypoténuse * Tan(RéelAtabAngle)) + SOUSplancher
            g = LgStyleSonde - LgCentrePA
            deg = XcentreINAC + (LgStyleSonde * Sin(Atab))
            sec = YcentreINAC + (LgStyleSonde * Cos(Atab))
            If deg <= -0.02 Or deg >= LargeurCadre + 0.02 Then
                AABB(Ah).Mai21Jui = "  >|x|<  "
                AABB(Ah).xPF = 0
                AABB(Ah).yPF = 0
            End If

            If deg > -0.02 And deg < LargeurCadre + 0.02 Then
                AABB(Ah).Mai21Jui = Format(g, "#0.0000")
                AABB(Ah).P = CSng(Atab)
                AABB(Ah).xPF = CSng(deg)
                AABB(Ah).yPF = CSng(sec)

                If sec > YSdC Then
                    AABB(Ah).Mai21Jui = "    o    "
                    AABB(Ah).xPF = 0
                    AABB(Ah).yPF = 0
                End If

                If sec < 0 Then
                    AABB(Ah).Mai21Jui = "  >|x|<  "
                    AABB(Ah).xPF = 0
                    AABB(Ah).yPF = 0
                End If

            End If
            '-------------------------------------------------
            RéelAtabAngle = PremAngle - (JP_JUIN * (0.01 * PI / 2))
            LgStyleSonde = (hypoténuse * Tan(RéelAtabAngle)) + SOUSplancher
            g = LgStyleSonde - LgCentrePA
            deg = XcentreINAC + (LgStyleSonde * Sin(Atab))
            sec = YcentreINAC + (LgStyleSonde * Cos(Atab))
            If deg <= -0.02 Or deg >= LargeurCadre + 0.02 Then
                AABB(Ah).Juin21 = "  >|x|<  "
                AABB(Ah).xPG = 0
                AABB(Ah).yPG = 0
            End If

            If deg > -0.02 And deg < LargeurCadre + 0.02 Then
                AABB(Ah).Juin21 = Format(g, "#0.0000")
                AABB(Ah).P = CSng(Atab)
                AABB(Ah).xPG = CSng(deg)
                AABB(Ah).yPG = CSng(sec)

                If sec > YSdC Then
                    AABB(Ah).Juin21 = "    o    "
                    AABB(Ah).xPG = 0
                    AABB(Ah).yPG = 0
                End If

                If sec < 0 Then
                    AABB(Ah).Juin21 = "  >|x|<  "
                    AABB(Ah).xPG = 0
                    AABB(Ah).yPG = 0
                End If

            End If
            ' Ah counts the filled rows; it stays within AABB because the array has two spare rows
            ' beyond the step count.
            Ah = Ah + 1
        Next Ligne
        ' Set only after every step has been computed without refusal.
        flagLigneDeclinaison = True

        ' The filters run in this order on the completed AABB rows.
        FiltreHeureDécli()
        FiltreDroitesHORAIRES()
        NORDESTFiltreLimitesDroitesHORAIRES()
        TrimDROITEHORAIRE()

    End Sub

End Class
