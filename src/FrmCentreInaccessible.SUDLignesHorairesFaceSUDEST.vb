Imports System.Math

Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    Private Sub SUDLignesHorairesFaceSUDEST()
        lblAvertissement.Text = " o_ Le soleil est sous l'horizon.         |o|_La droite sort du cadre.         >|+|<_Le point calculé est en dehors de la table."
        Dim Latitude1, Heure, Ouest, JR, JPD, CRM, PAD, PRQ, RQ As Double
        Dim LgMinT, LgMaxT As Double
        LgMinT = LgMinTrans
        LgMaxT = LgMaxTrans
        upAABB = CInt(((LgMaxT - LgMinT) / 125))
        AABB = New AaBbLiHo(upAABB) {}
        Dim LMin, LMax As Long
        ' One five-minute step is dropped at each end of the transmitted range.
        LMin = CLng(LgMinT) + 125
        LMax = CLng(LgMaxT) - 125

        'Cas d'une table définie par rapport au Méridien de Greenwich; le changement de longitude est traité ici, dès le départ pour
        'tenir compte de l'entrée en fonction d'un changement de longitude (cochez Méridien de Greenwich):
        If Not flagGreenwich Then
            LgMinT = LMin : LgMaxT = LMax
        End If
        If flagGreenwich Then 'le flag est activé pour les cadrans en deuxième affichage.
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                ' The correction is cut down to a whole number of 125 steps so the shifted bounds
                ' stay on the five-minute grid. With lgCorrection 3.7, Int(370 / 125) = 2 and the
                ' shift is 250.
                LgMinT = LMin - Int((lgCorrection * 100 / 125)) * 125
                LgMaxT = LMax - Int((lgCorrection * 100 / 125)) * 125
            End If

            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                LgMinT = LMin + Int(((lgCorrection * 100) / 125)) * 125
                LgMaxT = LMax + Int(((lgCorrection * 100) / 125)) * 125
            End If
        End If
        Latitude1 = CDbl(LgMinT / 100)
        ' Rounds the degrees down to a quarter degree, one minute of time. 47.3 gives 45 + Int(2.3
        ' * 4) * 0.25 = 47.25, shown as 3h.9m., so PremH = 3 * 60 + 9 = 189 minutes.
        Heure = Int(((Latitude1 - Int((Latitude1 / 15)) * 15) * 4)) * 0.25 + Int((Latitude1 / 15)) * 15

        Tx1 = CStr(Int(Heure / 15))
        Tx2 = CStr(Int(((Heure - Val(Tx1) * 15) * 4)))
        PremH = CDbl(Val(Tx1) * 60 + Val(Tx2))
        txtPremièreHeure.Text = Tx1 & "h." & Tx2 & "m."
        'Affectation de la dernière heure:
        Latitude1 = CDbl(LgMaxT / 100)
        Heure = Int(((Latitude1 - Int((Latitude1 / 15)) * 15) * 4)) * 0.25 + Int((Latitude1 / 15)) * 15
        Tx1 = CStr(Int(Heure / 15))
        Tx2 = CStr(Int(((Heure - Val(Tx1) * 15) * 4)))
        DerH = CDbl(Val(Tx1) * 60 + Val(Tx2))
        txtDernièreHeure.Text = Tx1 & "h." & Tx2 & "m."

        'Préparation pour l'arrondi des longitudes aux 5 minutes:
        upAABB = CInt((((LgMaxT - LgMinT) / 125) + 2))
        ReDim AABB(upAABB)
        ' From here only the labels and EpsiGrw carry the Greenwich shift; the hour angle itself
        ' comes from the unshifted bounds.
        LgMinT = LMin : LgMaxT = LMax
        Dim i As Integer = 0
        Dim DistCentre, LgDroite, Ecart, xDroite, yDroite As Double
        ' Longitudes are kept in hundredths of a degree, so a step of 125 is 1.25°, which is five
        ' minutes of time at 15° per hour. The loop runs over the unshifted bounds reset just
        ' above.
        For LgReduite As Long = CLng(LgMinT) To CLng(LgMaxT) Step 125
            Latitude1 = LgReduite / 100
            Heure = Int(((Latitude1 - Int((Latitude1 / 15)) * 15) * 4)) * 0.25 + Int((Latitude1 / 15)) * 15
            ' 0.0174532925 is π/180.
            AABB(i).HrcRad = Heure * JP_DDR
            AABB(i).H = CSng(Heure / 15) 'Mémorisation pour diviser la table des azimuths
            If flagGreenwich Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    Ouest = (LgReduite - Int((lgCorrection * 100 / 125)) * 125) / 100
                    Ouest = Int(((Ouest - Int((Ouest / 15)) * 15) * 4)) * 0.25 + Int((Ouest / 15)) * 15
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    Ouest = (LgReduite + Int((lgCorrection * 100 / 125)) * 125) / 100
                    Ouest = Int(((Ouest - Int((Ouest / 15)) * 15) * 4)) * 0.25 + Int((Ouest / 15)) * 15
                End If
                Tx1 = CStr(Int(Ouest / 15)) : Tx2 = CStr(Int(((Ouest - Val(Tx1) * 15) * 4)))
                ' A whole hour gets a label without minutes and flagHeure True, as in "3h" against
                ' "3h15m".
                If Int(((Ouest - Val(Tx1) * 15) * 4)) = 0 Then
                    AABB(i).Heure = Tx1 & "h" : AABB(i).flagHeure = True
                Else
                    AABB(i).Heure = Tx1 & "h" & Tx2 & "m" : AABB(i).flagHeure = False
                End If
                AABB(i).H = CSng(Ouest / 15) 'Mémorisation pour diviser la table des azimuths
            End If

            If Not flagGreenwich Then
                Tx1 = CStr(Int(Heure / 15)) : Tx2 = CStr(Int(((Heure - Val(Tx1) * 15) * 4)))
                If Int(((Heure - Val(Tx1) * 15) * 4)) = 0 Then
                    AABB(i).Heure = Tx1 & "h" : AABB(i).flagHeure = True
                Else
                    AABB(i).Heure = Tx1 & "h" & Tx2 & "m" : AABB(i).flagHeure = False
                End If
            End If

            ' Near 0° and 180° the cotangent grows without bound and TanAtab tends to zero.
            CotAnHo = 1 / Tan(Heure * JP_DDR)
            'Cas d'une table définie par rapport au Méridien de Greenwich:
            If flagGreenwich Then
                ' EpsiGrw shifts the hour angle one way for an eastern longitude and the other way
                ' for a western one.
                If frmParamCadran.lblEstOuest.Text = "Est" Then CotAnHo = 1 / Tan(Heure * JP_DDR + EpsiGrw)
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Tan(Heure * JP_DDR - EpsiGrw)
            End If
            TanAtab = (CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat)))
            Atab = (-Atan(TanAtab))
            ' Atan returns only -π/2..π/2, so Origine puts Azimuth back in its quadrant, chosen
            ' from the half turn (below or above 180°) and the sign of Atab.
            If Latitude1 < 180 And Atab < 0 Then Origine = jp_360
            If Latitude1 <= 180 And Atab >= 0 Then Origine = JP_Pi
            If Latitude1 > 180 And Atab < 0 Then Origine = JP_Pi
            If Latitude1 > 180 And Atab >= 0 Then Origine = 0
            Azimuth = Origine + Atab
            'Changement de Repère
            Atab = (-Atab)
            ' Depends only on Déclinaison and Latitude, so it is the same on every pass.
            AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))
            If Atab < 0 Then Atab += JP_Pi
            If Latitude1 > 180 And Atab > 0 Then Atab += JP_Pi
            JR = AtSst - Atab
            RQ = SousStyleinac * Sin(JR)
            JPD = SousStyleinac * Cos(JR)
            CRM = Sqrt(Abs(RQ) ^ 2 + StyleDroitinac ^ 2)
            ' With JPD at zero the quotient is infinite and Atan gives π/2.
            PAD = Abs(Atan(CRM / JPD))
            ' 1.5707963 is π/2. When the azimuth is a quarter turn or more from PosStyleRécup, the
            ' supplement of PAD is used.
            If Abs(PosStyleRécup - Azimuth) >= JP_90 Then PAD = JP_Pi - PAD
            'Identification de la position du centre en fonction de l'orientation:

            If CentrePosition = 1 Then abCENTREposition1()
            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()

            ' A refused calculation leaves at once. The four filter steps below do not run, and
            ' AABB holds only the rows filled before this pass.
            If flagCalculRefusé Then Exit Sub

            'Centre du Cadre Solaire reporté sur le nouvel axe et limité au champ de la table:
            DistCentre = Sqrt(Abs(XcentreINAC - xPA) ^ 2 + Abs(YcentreINAC - yPA) ^ 2)
            AABB(i).Ax = Format(xPA, "#0.0000") : AABB(i).Ay = Format(yPA, "#0.0000")
            AABB(i).Bx = Format(xPB, "#0.0000") : AABB(i).By = Format(yPB, "#0.0000")
            'Rectifications d'erreur d'affichage : supprimer le zéro au lieu du +
            If xPA = 0 And xPB = 0 Then
                AABB(i).Ax = "   |o|   " : AABB(i).Ay = "   |o|   "
                AABB(i).Bx = "   |o|   " : AABB(i).By = "   |o|   "
                AABB(i).Dec22 = "  >|x|<  " : AABB(i).Jan21Nov = "  >|x|<  " : AABB(i).Fev21Oct = "  >|x|<  "
                AABB(i).Mar21Sep = "  >|x|<  " : AABB(i).Avr21Aou = "  >|x|<  " : AABB(i).Mai21Jui = "  >|x|<  " : AABB(i).Juin21 = "  >|x|<  "
            End If
            'Extrémité du Trait Droit représentant la DROITE de Déclinaison
            'le 22 Décembre:
            PRQ = PAD + JP_DECE * JP_GR
            LgDroite = CRM * Tan(PRQ) + JPD
            Ecart = LgDroite - DistCentre
            ' The angle is measured from the y axis, hence sine for x and cosine for y.
            xDroite = XcentreINAC + LgDroite * Sin(-Atab)
            yDroite = YcentreINAC + LgDroite * Cos(-Atab)
            ' A margin of 0.02 is allowed on both sides of the plate width. A point on or beyond
            ' it is marked outside and its coordinates are set to zero.
            If xDroite <= -0.02 Or xDroite >= LargeurCadre + 0.02 Then AABB(i).Dec22 = "  >|x|<  " : AABB(i).xPA = 0 : AABB(i).yPA = 0
            If xDroite > -0.02 And xDroite < LargeurCadre + 0.02 Then
                ' Each date line keeps its own pair in the row (xPA..xPG for December..June),
                ' distinct from the form's xPA and xPB. P gets the same -Atab from every date.
                AABB(i).Dec22 = Format(Ecart, "#0.0000") : AABB(i).P = -Atab : AABB(i).xPA = xDroite : AABB(i).yPA = yDroite
                ' Checked only for points inside the width. Above YSdC the sun is below the
                ' horizon; below zero the point is off the table.
                If yDroite > YSdC Then AABB(i).Dec22 = "    o    " : AABB(i).xPA = 0 : AABB(i).yPA = 0
                If yDroite < 0 Then AABB(i).Dec22 = "  >|x|<  " : AABB(i).xPA = 0 : AABB(i).yPA = 0
            End If
            'le 21 Janvier et le 21 Novembre:
            PRQ = PAD + JP_JAN_NOV * JP_GR
            LgDroite = CRM * Tan(PRQ) + JPD
            Ecart = LgDroite - DistCentre
            xDroite = XcentreINAC + LgDroite * Sin(-Atab)
            yDroite = YcentreINAC + LgDroite * Cos(-Atab)
            If xDroite <= -0.02 Or xDroite >= LargeurCadre + 0.02 Then AABB(i).Jan21Nov = "  >|x|<  " : AABB(i).xPB = 0 : AABB(i).yPB = 0
            If xDroite > -0.02 And xDroite < LargeurCadre + 0.02 Then
                AABB(i).Jan21Nov = Format(Ecart, "#0.0000") : AABB(i).P = -Atab : AABB(i).xPB = xDroite : AABB(i).yPB = yDroite
                If yDroite > YSdC Then AABB(i).Jan21Nov = "    o    " : AABB(i).xPB = 0 : AABB(i).yPB = 0
                If yDroite < 0 Then AABB(i).Jan21Nov = "  >|x|<  " : AABB(i).xPB = 0 : AABB(i).yPB = 0
            End If
            'le 21 Février et le 21 Octobre:
            PRQ = PAD + JP_FEV_OCT * JP_GR
            LgDroite = CRM * Tan(PRQ) + JPD
            Ecart = LgDroite - DistCentre
            xDroite = XcentreINAC + LgDroite * Sin(-Atab)
            yDroite = YcentreINAC + LgDroite * Cos(-Atab)
            If xDroite <= -0.02 Or xDroite >= LargeurCadre + 0.02 Then AABB(i).Fev21Oct = "  >|x|<  " : AABB(i).xPC = 0 : AABB(i).yPC = 0
            If xDroite > -0.02 And xDroite < LargeurCadre + 0.02 Then
                AABB(i).Fev21Oct = Format(Ecart, "#0.0000") : AABB(i).P = -Atab : AABB(i).xPC = xDroite : AABB(i).yPC = yDroite
                If yDroite > YSdC Then AABB(i).Fev21Oct = "    o    " : AABB(i).xPC = 0 : AABB(i).yPC = 0
                If yDroite < 0 Then AABB(i).Fev21Oct = "  >|x|<  " : AABB(i).xPC = 0 : AABB(i).yPC = 0
            End If
            'le 21 Mars et le 21 Septembre:
            PRQ = PAD + JP_MAR_SEP * JP_GR
            LgDroite = CRM * Tan(PRQ) + JPD
            Ecart = LgDroite - DistCentre
            xDroite = XcentreINAC + LgDroite * Sin(-Atab)
            yDroite = YcentreINAC + LgDroite * Cos(-Atab)
            If xDroite <= -0.02 Or xDroite >= LargeurCadre + 0.02 Then AABB(i).Mar21Sep = "  >|x|<  " : AABB(i).xPD = 0 : AABB(i).yPD = 0
            If xDroite > -0.02 And xDroite < LargeurCadre + 0.02 Then
                AABB(i).Mar21Sep = Format(Ecart, "#0.0000") : AABB(i).P = -Atab : AABB(i).xPD = xDroite : AABB(i).yPD = yDroite
                If yDroite > YSdC Then AABB(i).Mar21Sep = "    o    " : AABB(i).xPD = 0 : AABB(i).yPD = 0
                If yDroite < 0 Then AABB(i).Mar21Sep = "  >|x|<  " : AABB(i).xPD = 0 : AABB(i).yPD = 0
            End If
            'le 21 Avril et le 21 Août:
            PRQ = PAD + JP_AVR_AOU * JP_GR
            LgDroite = CRM * Tan(PRQ) + JPD
            Ecart = LgDroite - DistCentre
            xDroite = XcentreINAC + LgDroite * Sin(-Atab)
            yDroite = YcentreINAC + LgDroite * Cos(-Atab)
            If xDroite <= -0.02 Or xDroite >= LargeurCadre + 0.02 Then AABB(i).Avr21Aou = "  >|x|<  " : AABB(i).xPE = 0 : AABB(i).yPE = 0
            If xDroite > -0.02 And xDroite < LargeurCadre + 0.02 Then
                AABB(i).Avr21Aou = Format(Ecart, "#0.0000") : AABB(i).P = -Atab : AABB(i).xPE = xDroite : AABB(i).yPE = yDroite
                If yDroite > YSdC Then AABB(i).Avr21Aou = "    o    " : AABB(i).xPE = 0 : AABB(i).yPE = 0
                If yDroite < 0 Then AABB(i).Avr21Aou = "  >|x|<  " : AABB(i).xPE = 0 : AABB(i).yPE = 0
            End If
            'le 21 Mai et le 21 Juillet:
            PRQ = PAD + JP_MAI_JUIL * JP_GR
            LgDroite = CRM * Tan(PRQ) + JPD
            Ecart = LgDroite - DistCentre
            xDroite = XcentreINAC + LgDroite * Sin(-Atab)
            yDroite = YcentreINAC + LgDroite * Cos(-Atab)
            If xDroite <= -0.02 Or xDroite >= LargeurCadre + 0.02 Then AABB(i).Mai21Jui = "  >|x|<  " : AABB(i).xPF = 0 : AABB(i).yPF = 0
            If xDroite > -0.02 And xDroite < LargeurCadre + 0.02 Then
                AABB(i).Mai21Jui = Format(Ecart, "#0.0000") : AABB(i).P = -Atab : AABB(i).xPF = xDroite : AABB(i).yPF = yDroite
                If yDroite > YSdC Then AABB(i).Mai21Jui = "    o    " : AABB(i).xPF = 0 : AABB(i).yPF = 0
                If yDroite < 0 Then AABB(i).Mai21Jui = "  >|x|<  " : AABB(i).xPF = 0 : AABB(i).yPF = 0
            End If
            'Le 21 Juin:
            PRQ = PAD + JP_JUIN * JP_GR
            LgDroite = CRM * Tan(PRQ) + JPD
            Ecart = LgDroite - DistCentre
            xDroite = XcentreINAC + LgDroite * Sin(-Atab)
            yDroite = YcentreINAC + LgDroite * Cos(-Atab)
            If xDroite <= -0.02 Or xDroite >= LargeurCadre + 0.02 Then AABB(i).Juin21 = "  >|x|<  " : AABB(i).xPG = 0 : AABB(i).yPG = 0
            If xDroite > -0.02 And xDroite < LargeurCadre + 0.02 Then
                AABB(i).Juin21 = Format(Ecart, "#0.0000") : AABB(i).P = -Atab : AABB(i).xPG = xDroite : AABB(i).yPG = yDroite
                If yDroite > YSdC Then AABB(i).Juin21 = "    o    " : AABB(i).xPG = 0 : AABB(i).yPG = 0
                If yDroite < 0 Then AABB(i).Juin21 = "  >|x|<  " : AABB(i).xPG = 0 : AABB(i).yPG = 0
            End If
            i += 1
        Next
        ' Set before the filters, which then run in this order on the filled table.
        flagLigneDeclinaison = True 'fait ensuite.....
        FiltreHeureDécli()
        FiltreDroitesHORAIRES()
        SUDESTFiltreLimitesDroitesHORAIRES()
        TrimDROITEHORAIRE()
    End Sub

End Class
