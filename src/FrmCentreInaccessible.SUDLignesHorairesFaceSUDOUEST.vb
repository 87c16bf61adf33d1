Imports System.Drawing.Graphics
Imports System.Math
Imports Microsoft.VisualBasic.FileIO.FileSystem


Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    Private Sub SUDLignesHorairesFaceSUDOUEST()
        lblAvertissement.Text = " o_ Le soleil est sous l'horizon." &
        "         |o|_La droite sort du cadre." &
        "         >|+|<_Le point calculé est en dehors de la table."
        Dim LgHoraire, ht, StyHd, StyHo As Double
        Dim StyleDéclinaison, StyleHorizontal As Double
        Dim Hx As Integer
        Dim Déplacement As Double
        Dim LingtAffich, LongAf, LongAfmG As Long
        Dim LiAfficheG As Double
        Dim LgMin As Double = LgMinTrans
        Dim LgMax As Double = LgMaxTrans

        'Le point calculé
        Dim BétaH As Double
        Dim btaa, xP, yP, RétrograDécli, LgDroiteHoraire As Double

        upAABB = (LgMax - LgMin) / 125

        ReDim AABB(upAABB)

        LongAf = CLng(LgMin) + 125
        LongAfmG = CLng(LgMax) - 125

        If flagGreenwich = False Then
            LgMin = LongAf
            LgMax = LongAfmG
        End If

        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
            LgMin = LongAf - Int(lgCorrection * 100 / 125) * 125
            LgMax = LongAfmG - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
            LgMin = LongAf + Int(lgCorrection * 100 / 125) * 125
            LgMax = LongAfmG + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        Déplacement = LgMin / 100
        ht = Int((Déplacement - (Int(Déplacement / 15)) * 15) * 4) * 1 / 4 + Int(Déplacement / 15) * 15
        Tx1 = Int(ht / 15)
        Tx2 = Int((ht - (Val(Tx1) * 15)) * 4)

        PremH = Val(Tx1) * 60 + Val(Tx2)
        txtPremièreHeure.Text = Tx1 + "h." + Tx2 + "m."

        Déplacement = LgMax / 100
        ht = Int((Déplacement - (Int(Déplacement / 15)) * 15) * 4) * 1 / 4 + Int(Déplacement / 15) * 15
        Tx1 = Int(ht / 15)
        Tx2 = Int((ht - (Val(Tx1) * 15)) * 4)

        DerH = Val(Tx1) * 60 + Val(Tx2)
        txtDernièreHeure.Text = Tx1 + "h." + Tx2 + "m."

        upAABB = ((LgMax - LgMin) / 125) + 2
        ReDim AABB(upAABB)
        LgMin = LongAf
        LgMax = LongAfmG

        Hx = 0
        For LingtAffich = LgMin To LgMax Step 125
            Déplacement = LingtAffich / 100
            ht = Int((Déplacement - (Int(Déplacement / 15)) * 15) * 4) * 1 / 4 + Int(Déplacement / 15) * 15
            AABB(Hx).HrcRad = (ht) * JP_DDR : AABB(Hx).H = ht / 15
            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                LiAfficheG = (LingtAffich - Int(lgCorrection * 100 / 125) * 125) / 100
                LiAfficheG = Int((LiAfficheG - (Int(LiAfficheG / 15)) * 15) * 4) * 1 / 4 + Int(LiAfficheG / 15) * 15
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                LiAfficheG = (LingtAffich + Int(lgCorrection * 100 / 125) * 125) / 100
                LiAfficheG = Int((LiAfficheG - (Int(LiAfficheG / 15)) * 15) * 4) * 1 / 4 + Int(LiAfficheG / 15) * 15
                End If

                Tx1 = Int(LiAfficheG / 15) : Tx2 = Int((LiAfficheG - (Val(Tx1) * 15)) * 4)
                If Int((LiAfficheG - (Val(Tx1) * 15)) * 4) = 0 Then AABB(Hx).Heure = Tx1 + "h" : AABB(Hx).flagHeure = True Else AABB(Hx).Heure = Tx1 + "h" + Tx2 + "m" : AABB(Hx).flagHeure = False
                AABB(Hx).H = LiAfficheG / 15
            End If
            'calcul de heure
            If flagGreenwich = False Then
                Tx1 = Int(ht / 15) : Tx2 = Int((ht - (Val(Tx1) * 15)) * 4)
                If Int((ht - (Val(Tx1) * 15)) * 4) = 0 Then AABB(Hx).Heure = Tx1 + "h" : AABB(Hx).flagHeure = True Else AABB(Hx).Heure = Tx1 + "h" + Tx2 + "m" : AABB(Hx).flagHeure = False
            End If

            CotAnHo = 1 / Tan(ht * JP_DDR)

            If flagGreenwich = True Then
                If (frmParamCadran.lblEstOuest.Text = "Est") Then
                CotAnHo = 1 / Tan(ht * JP_DDR + EpsiGrw)
                End If

                If (frmParamCadran.lblEstOuest.Text = "Ouest") Then
                CotAnHo = 1 / Tan(ht * JP_DDR - EpsiGrw)
                End If
            End If
            TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat)) : Atab = -Atan(TanAtab)

            If Déplacement = 180 Then
                Atab = Atab + 0.000005
                Origine = JP_Pi
            End If
            If Déplacement <= 180 And Atab > 0 Then Origine = JP_Pi
            If Déplacement < 180 And Atab <= 0 Then Origine = jp_360
            If Déplacement > 180 And Atab < 0 Then Origine = JP_Pi
            If Déplacement > 180 And Atab >= 0 Then Origine = 0

            Azimuth = Origine + Atab
            Atab = -Atab
            AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))
            If Déplacement = 180 Then Atab = Atab + JP_Pi
            If Déplacement > 180 And Atab > 0 Then Atab = -(JP_Pi - Atab)
            If Déplacement <= 180 And Atab < 0 Then Atab = Atab + JP_Pi

            StyleDéclinaison = AtSst - Atab
            StyleHorizontal = SousStyleinac * Sin(StyleDéclinaison)
            StyHo = SousStyleinac * Cos(StyleDéclinaison)

            StyHd = Sqrt((Abs(StyleHorizontal) ^ 2) + StyleDroitinac ^ 2)

            btaa = Abs(Atan(StyHd / StyHo))

            If Abs(PosStyleRécup - Azimuth) >= JP_Pi / 2 Then
                btaa = JP_Pi - btaa
            End If


            If CentrePosition = 1 Then abCENTREposition1()
            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()
            If flagCalculRefusé = True Then Exit Sub '**** CENTREposition ****

            LgHoraire = Sqrt((Abs(XcentreINAC - xPA)) ^ 2 + (Abs(YcentreINAC - yPA)) ^ 2)
            AABB(Hx).Ax = Format(xPA, "#0.0000")
            AABB(Hx).Ay = Format(yPA, "#0.0000")
            AABB(Hx).Bx = Format(xPB, "#0.0000")
            AABB(Hx).By = Format(yPB, "#0.0000")
            If xPA = 0 And xPB = 0 Then
                AABB(Hx).Ax = "   |o|   " : AABB(Hx).Ay = "   |o|   "
                AABB(Hx).Bx = "   |o|   " : AABB(Hx).By = "   |o|   "
                AABB(Hx).Dec22 = "  >|x|<  " : AABB(Hx).Jan21Nov = "  >|x|<  " : AABB(Hx).Fev21Oct = "  >|x|<  "
                AABB(Hx).Mar21Sep = "  >|x|<  " : AABB(Hx).Avr21Aou = "  >|x|<  " : AABB(Hx).Mai21Jui = "  >|x|<  "
                AABB(Hx).Juin21 = "  >|x|<  "
            End If
            '***** Calcul des lignes déclinaisons ****
            BétaH = btaa + (JP_DECE * JP_GR)
            LgDroiteHoraire = StyHd * Tan(BétaH) + StyHo
            xP = XcentreINAC + (LgDroiteHoraire * Sin(-Atab))
            yP = YcentreINAC + (LgDroiteHoraire * Cos(-Atab))
            RétrograDécli = LgDroiteHoraire - LgHoraire
            If xP <= (-0.02) Or xP >= LargeurCadre + 0.02 Then AABB(Hx).Dec22 = "  >|x|<  " : AABB(Hx).xPA = 0 : AABB(Hx).yPA = 0
            If xP > -0.02 And xP < (LargeurCadre + 0.02) Then
                AABB(Hx).Dec22 = Format(RétrograDécli, "#0.0000") : AABB(Hx).P = -Atab : AABB(Hx).xPA = xP : AABB(Hx).yPA = yP
                If yP > YSdC Then AABB(Hx).Dec22 = "    o    " : AABB(Hx).xPA = 0 : AABB(Hx).yPA = 0
                If yP < 0 Then AABB(Hx).Dec22 = "  >|x|<  " : AABB(Hx).xPA = 0 : AABB(Hx).yPA = 0
            End If

            BétaH = btaa + (JP_JAN_NOV * JP_GR)
            LgDroiteHoraire = StyHd * Tan(BétaH) + StyHo
            xP = XcentreINAC + (LgDroiteHoraire * Sin(-Atab))
            yP = YcentreINAC + (LgDroiteHoraire * Cos(-Atab))
            RétrograDécli = LgDroiteHoraire - LgHoraire
            If xP <= (-0.02) Or xP >= LargeurCadre + 0.02 Then AABB(Hx).Jan21Nov = "  >|x|<  " : AABB(Hx).xPB = 0 : AABB(Hx).yPB = 0
            If xP > -0.02 And xP < (LargeurCadre + 0.02) Then
                AABB(Hx).Jan21Nov = Format(RétrograDécli, "#0.0000") : AABB(Hx).P = -Atab : AABB(Hx).xPB = xP : AABB(Hx).yPB = yP
                If yP > YSdC Then AABB(Hx).Jan21Nov = "    o    " : AABB(Hx).xPB = 0 : AABB(Hx).yPB = 0
                If yP < 0 Then AABB(Hx).Jan21Nov = "  >|x|<  " : AABB(Hx).xPB = 0 : AABB(Hx).yPB = 0
            End If

            BétaH = btaa + (JP_FEV_OCT * JP_GR)
            LgDroiteHoraire = StyHd * Tan(BétaH) + StyHo
            xP = XcentreINAC + (LgDroiteHoraire * Sin(-Atab))
            yP = YcentreINAC + (LgDroiteHoraire * Cos(-Atab))
            RétrograDécli = LgDroiteHoraire - LgHoraire
            If xP <= (-0.02) Or xP >= LargeurCadre + 0.02 Then AABB(Hx).Fev21Oct = "  >|x|<  " : AABB(Hx).xPC = 0 : AABB(Hx).yPC = 0
            If xP > -0.02 And xP < (LargeurCadre + 0.02) Then
                AABB(Hx).Fev21Oct = Format(RétrograDécli, "#0.0000") : AABB(Hx).P = -Atab : AABB(Hx).xPC = xP : AABB(Hx).yPC = yP
                If yP > YSdC Then AABB(Hx).Fev21Oct = "    o    " : AABB(Hx).xPC = 0 : AABB(Hx).yPC = 0
                If yP < 0 Then AABB(Hx).Fev21Oct = "  >|x|<  " : AABB(Hx).xPC = 0 : AABB(Hx).yPC = 0
            End If

            BétaH = btaa + (JP_MAR_SEP * JP_GR)
            LgDroiteHoraire = StyHd * Tan(BétaH) + StyHo
            xP = XcentreINAC + (LgDroiteHoraire * Sin(-Atab))
            yP = YcentreINAC + (LgDroiteHoraire * Cos(-Atab))
            RétrograDécli = LgDroiteHoraire - LgHoraire
            If xP <= (-0.02) Or xP >= LargeurCadre + 0.02 Then AABB(Hx).Mar21Sep = "  >|x|<  " : AABB(Hx).xPD = 0 : AABB(Hx).yPD = 0
            If xP > -0.02 And xP < (LargeurCadre + 0.02) Then
                AABB(Hx).Mar21Sep = Format(RétrograDécli, "#0.0000") : AABB(Hx).P = -Atab : AABB(Hx).xPD = xP : AABB(Hx).yPD = yP
                If yP > YSdC Then AABB(Hx).Mar21Sep = "    o    " : AABB(Hx).xPD = 0 : AABB(Hx).yPD = 0
                If yP < 0 Then AABB(Hx).Mar21Sep = "  >|x|<  " : AABB(Hx).xPD = 0 : AABB(Hx).yPD = 0
            End If

            BétaH = btaa + (JP_AVR_AOU * JP_GR)
            LgDroiteHoraire = StyHd * Tan(BétaH) + StyHo
            xP = XcentreINAC + (LgDroiteHoraire * Sin(-Atab))
            yP = YcentreINAC + (LgDroiteHoraire * Cos(-Atab))
            RétrograDécli = LgDroiteHoraire - LgHoraire
            If xP <= (-0.02) Or xP >= LargeurCadre + 0.02 Then AABB(Hx).Avr21Aou = "  >|x|<  " : AABB(Hx).xPE = 0 : AABB(Hx).yPE = 0
            If xP > -0.02 And xP < (LargeurCadre + 0.02) Then
                AABB(Hx).Avr21Aou = Format(RétrograDécli, "#0.0000") : AABB(Hx).P = -Atab : AABB(Hx).xPE = xP : AABB(Hx).yPE = yP
                If yP > YSdC Then AABB(Hx).Avr21Aou = "    o    " : AABB(Hx).xPE = 0 : AABB(Hx).yPE = 0
                If yP < 0 Then AABB(Hx).Avr21Aou = "  >|x|<  " : AABB(Hx).xPE = 0 : AABB(Hx).yPE = 0
            End If

            BétaH = btaa + (JP_MAI_JUIL * JP_GR)
            LgDroiteHoraire = StyHd * Tan(BétaH) + StyHo
            xP = XcentreINAC + (LgDroiteHoraire * Sin(-Atab))
            yP = YcentreINAC + (LgDroiteHoraire * Cos(-Atab))
            RétrograDécli = LgDroiteHoraire - LgHoraire
            If xP <= (-0.02) Or xP >= LargeurCadre + 0.02 Then AABB(Hx).Mai21Jui = "  >|x|<  " : AABB(Hx).xPF = 0 : AABB(Hx).yPF = 0
            If xP > -0.02 And xP < (LargeurCadre + 0.02) Then
                AABB(Hx).Mai21Jui = Format(RétrograDécli, "#0.0000") : AABB(Hx).P = -Atab : AABB(Hx).xPF = xP : AABB(Hx).yPF = yP
                If yP > YSdC Then AABB(Hx).Mai21Jui = "    o    " : AABB(Hx).xPF = 0 : AABB(Hx).yPF = 0
                If yP < 0 Then AABB(Hx).Mai21Jui = "  >|x|<  " : AABB(Hx).xPF = 0 : AABB(Hx).yPF = 0
            End If

            BétaH = btaa + (JP_JUIN * JP_GR)
            LgDroiteHoraire = StyHd * Tan(BétaH) + StyHo
            xP = XcentreINAC + (LgDroiteHoraire * Sin(-Atab))
            yP = YcentreINAC + (LgDroiteHoraire * Cos(-Atab))
            RétrograDécli = LgDroiteHoraire - LgHoraire
            If xP <= (-0.02) Or xP >= LargeurCadre + 0.02 Then AABB(Hx).Juin21 = "  >|x|<  " : AABB(Hx).xPG = 0 : AABB(Hx).yPG = 0
            If xP > -0.02 And xP < (LargeurCadre + 0.02) Then
                AABB(Hx).Juin21 = Format(RétrograDécli, "#0.0000") : AABB(Hx).P = -Atab : AABB(Hx).xPG = xP : AABB(Hx).yPG = yP
                If yP > YSdC Then AABB(Hx).Juin21 = "    o    " : AABB(Hx).xPG = 0 : AABB(Hx).yPG = 0
                If yP < 0 Then AABB(Hx).Juin21 = "  >|x|<  " : AABB(Hx).xPG = 0 : AABB(Hx).yPG = 0
            End If
            Hx = Hx + 1
        Next LingtAffich

        flagLigneDeclinaison = True

        FiltreHeureDécli()
        FiltreDroitesHORAIRES()
        SUDOUESTFiltreLimitesDroitesHORAIRES()
        TrimDROITEHORAIRE()
    End Sub

    Private Sub SUDMéridienneTM()
        Dim i As Integer
        Dim HeureMTM, DéclinaisonMTM, MTLarge As Double
        Dim tmStyleDéclinaison, xP, yP, bstm As Double
        Dim MTMBas As Boolean
        Dim LSm As String = ""
        Dim HD As String = ""
        Dim HA As String = ""
        Dim tmStyleDéclinaisonx, tmStyleHorizontal As Double
        Dim stym, bmv, Lgmv, LgMTMinac As Double

        lblAvertissement.Text = "                              |o|_La droite sort du cadre." &
        "         >|+|<_Le point calculé est en dehors de la table."

        For i = 1 To upMTMinac - 1

                If Len(MTMinac(i).EqCorrection) = 6 Then HD = Mid(MTMinac(i).EqCorrection, 1, 2) : HA = Mid(MTMinac(i).EqCorrection, 4, 2)
                If Len(MTMinac(i).EqCorrection) = 7 Then HD = Mid(MTMinac(i).EqCorrection, 1, 3) : HA = Mid(MTMinac(i).EqCorrection, 5, 2)
                Tx2 = HD : Tx3 = HA
                If Val(Tx2) >= 0 Then MTMBas = False
                If Val(Tx2) < 0 Then MTMBas = True
                If Tx2 = "-0" Then MTMBas = True
                MTLarge = Val(Tx2) / 60 * 15 : MTLarge = Abs(MTLarge) + (Abs(Val(Tx3) / 60 * 15) / 60)
                If MTMBas = False Then HeureMTM = 180 - MTLarge
                If MTMBas = True Then HeureMTM = 180 + MTLarge


                Tx1 = Int(HeureMTM / 15)
                Tx2 = Int((HeureMTM - (Val(Tx1) * 15)) * 4)
                Tx3 = ((HeureMTM - (Val(Tx1) * 15)) * 60 - (Val(Tx2) * 15)) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                MTMinac(i).MTMHeure = Tx1 + "h " + Tx2 + "m " + Tx4 + "s"

                If Len(MTMinac(i).EqDeclinaison) = 6 Then LSm = Mid(MTMinac(i).EqDeclinaison, 1, 2) : HD = Mid(MTMinac(i).EqDeclinaison, 4, 2)
                If Len(MTMinac(i).EqDeclinaison) = 7 Then LSm = Mid(MTMinac(i).EqDeclinaison, 1, 3) : HD = Mid(MTMinac(i).EqDeclinaison, 5, 2)
                Tx1 = LSm : Tx2 = HD
                If Val(Tx1) < 0 Then DéclinaisonMTM = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then DéclinaisonMTM = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then DéclinaisonMTM = -(Val(Tx1) + (Val(Tx2) / 60))

                DéclinaisonMTM = DéclinaisonMTM * cMaE

                CotAnHo = 1 / Tan(((HeureMTM) * JP_DDR))
                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat)) : Atab = -Atan(TanAtab)


                'Calcul de Azimuth
                Azimuth = JP_Pi - Atab
                Gisement = Origine - (Atab * JP_RDD)
                MTMinac(i).P = Gisement * JP_DDR
                tmStyleDéclinaison = AtSst - Atab
                tmStyleHorizontal = SousStyleinac * Sin(tmStyleDéclinaison)
                tmStyleDéclinaisonx = SousStyleinac * Cos(tmStyleDéclinaison)

                stym = Sqrt((Abs(tmStyleHorizontal) ^ 2) + StyleDroitinac ^ 2)

                bstm = Abs(Atan(stym / tmStyleDéclinaisonx))

                If CentrePosition = 2 Then abCENTREposition2()
                If CentrePosition = 3 Then abCENTREposition3()
                If CentrePosition = 4 Then abCENTREposition4()
                If CentrePosition = 5 Then abCENTREposition5()
                If CentrePosition = 6 Then abCENTREPosition6()
                If flagCalculRefusé = True Then Exit Sub '**** CENTREposition ****


                LgMTMinac = Sqrt((Abs(XcentreINAC - xPA)) ^ 2 + (Abs(YcentreINAC - yPA)) ^ 2)
                MTMinac(i).Ax = Format(xPA, "#0.0000") : MTMinac(i).Ay = Format(yPA, "#0.0000") : MTMinac(i).Bx = Format(xPB, "#0.0000") : MTMinac(i).By = Format(yPB, "#0.0000")
                If xPA = 0 And xPB = 0 Then
                    MTMinac(i).Ax = "   |o|   " : MTMinac(i).Ay = "   |o|   " : MTMinac(i).Bx = "   |o|   " : MTMinac(i).By = "   |o|   " : MTMinac(i).XPi = 0 : MTMinac(i).YPi = 0
                End If

            bmv = bstm + (DéclinaisonMTM * -1 * JP_DDR)
            Lgmv = stym * Tan(bmv) + tmStyleDéclinaisonx
            xP = XcentreINAC + (Lgmv * Sin(Atab))
            yP = YcentreINAC - (Lgmv * Cos(Atab))

            If xP <= (-0.02) Or xP >= LargeurCadre + 0.02 Then MTMinac(i).dAPi = "  >|x|<  " : MTMinac(i).XPi = 0 : MTMinac(i).YPi = 0 : MTMinac(i).A = 0
            If xP > (-0.02) And xP < (LargeurCadre + 0.02) Then

                MTMinac(i).dAPi = Format(Lgmv - LgMTMinac, "#0.0000") : MTMinac(i).XPi = xP : MTMinac(i).YPi = yP : MTMinac(i).A = 0
                If yP < 0 Then MTMinac(i).dAPi = "  >|x|<  " : MTMinac(i).XPi = 0 : MTMinac(i).YPi = 0 : MTMinac(i).A = 0
                If yP > HauteurTable Then MTMinac(i).dAPi = "  >|x|<  " : MTMinac(i).XPi = 0 : MTMinac(i).YPi = 0 : MTMinac(i).A = 0
            End If
        Next i

        FiltreMéridienneSUD()
    End Sub


End Class
