Option Explicit On

Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form


    Private Sub NORDHeuresLégalesFaceNORDOUEST()

        Dim ii As Integer
        Dim AngleHoraire, ou02, sa, sab, ouDD, ouOD As Double
        Dim AngleHoraire2Local As Double
        Dim DéclinaisonJour As Double
        Dim OubDetermin As Double
        Dim Tauxalpha As Double
        Dim TxHeurs As String = ""
        Dim TxHeurs2 As String = ""
        Dim TxCorrec As String = ""

        Call MiseAjourDuTableauHeuresLégales()
        lblAvertissement.Text = " o_ Le soleil est sous l'horizon.         |o|_La droite sort du cadre.         >|+|<_Le point calculé est en dehors de la table."

        upHleg = upEqTpHL
        ' ReDim without Preserve clears HLeg; it is sized to the table, which is read from index
        ' 1.
        ReDim HLeg(upHleg)

        ' Converts the requested hour from radians to degrees in place, so the field stays in
        ' degrees after this call.
        HeureDemandée = HeureDemandée * JP_RDD

        Dim LgCorDeg As Double

        Dim CorPostiveOu As Boolean

        LgCorDeg = LgCor * JP_RDD

        For ii = 1 To upEqTpHL
            ' EqCorrection is read as minutes then seconds. Length 6 puts the minutes in
            ' characters 1-2 and the seconds in 4-5. Length 7 has a sign, so the minutes are in
            ' 1-3 and the seconds in 5-6. Any other length keeps the previous date's values.
            If Len(EqTpHL(ii).EqCorrection) = 6 Then
                TxHeurs2 = Mid(EqTpHL(ii).EqCorrection, 1, 2)
                TxCorrec = Mid(EqTpHL(ii).EqCorrection, 4, 2)
            End If
            If Len(EqTpHL(ii).EqCorrection) = 7 Then
                TxHeurs2 = Mid(EqTpHL(ii).EqCorrection, 1, 3)
                TxCorrec = Mid(EqTpHL(ii).EqCorrection, 5, 2)
            End If
            Tx2 = TxHeurs2
            Tx3 = TxCorrec

            If Val(Tx2) >= 0 Then
                CorPostiveOu = False
                ' mp is 2 for a positive or zero correction and 1 for a negative one.
                HLeg(ii).mp = 2
            End If

            If Val(Tx2) < 0 Then
                CorPostiveOu = True
                HLeg(ii).mp = 1
            End If


            ' Val("-0") is 0, so a negative correction under one minute would pass as positive;
            ' this restores its sign.
            If Tx2 = "-0" Then
                CorPostiveOu = True
                HLeg(ii).mp = 1
            End If

            ' Time becomes arc at 15° per hour. For example, 12m 34s gives 12*15/60 = 3.0 plus
            ' 34*15/3600 = 0.1417, so 3.1417°.
            OubDetermin = ((Math.Abs(Val(Tx2) / 60 * 15))) + ((Math.Abs(Val(Tx3) / 60 * 15 / 60)))


            If CorPostiveOu = True Then
                OubDetermin = -OubDetermin
                CorPostiveOu = False
            End If

            '------------------------------------------------------------------------------
            '------------------------------------------------------------------------------

            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                AngleHoraire2Local = OubDetermin + LgCorDeg
                AngleHoraire = HeureDemandée - AngleHoraire2Local
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                AngleHoraire = HeureDemandée - OubDetermin
            End If

            '------------------------------------------------------------------------------
            'convertion de l'angle horaire (heures en arc) en heures en temps
            '------------------------------------------------------------------------------

            'convertion de Ah en heures en temps
            Tx1 = (Int(AngleHoraire / 15))
            Tx2 = (Int((AngleHoraire - Val(Tx1) * 15) * 4))                                                         'h
            Tx3 = ((AngleHoraire - Val(Tx1) * 15) * 60 - (Val(Tx2) * 15)) * 4 + 0.00000001                          'mn

            'convertion de Mid(Ab) en heures en temps
            Tx4 = (Int(Tx3))
            EqTpHL(ii).EqHeure = Tx1 + "h " + Tx2 + "m " + Tx4 + "s"

            'convertion de lheure demandée en radians en heures en Temps
            '---------------------------------------------------------------------------------------------------
            If AngleHoraire2Local > 0 Then
                Tx1 = (Int(AngleHoraire2Local / 15))
                Tx2 = (Int((AngleHoraire2Local - Val(Tx1) * 15) * 4))
                ' For example, 3.1417° gives Int(3.1417*4) = 12 m, then (188.5 - 180)*4 = 34 s.
                ' The 1e-8 keeps Int from dropping a whole second when the result is just under an
                ' integer.
                Tx3 = ((AngleHoraire2Local - Val(Tx1) * 15) * 60 - (Val(Tx2) * 15)) * 4 + 0.00000001
                Tx4 = (Int(Tx3))
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(ii).EqCorrection = "+ " + Tx2 + "m " + Tx4 + "s"
            End If

            If AngleHoraire2Local < 0 Then
                ouDD = -AngleHoraire2Local

                Tx1 = (Int(ouDD / 15))
                Tx2 = (Int((ouDD - Val(Tx1) * 15) * 4))
                Tx3 = ((ouDD - Val(Tx1) * 15) * 60 - (Val(Tx2) * 15)) * 4 + 0.00000001
                Tx4 = (Int(Tx3))
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(ii).EqCorrection = "- " + Tx2 + "m " + Tx4 + "s"
            End If
            '---------------------------------------------------------------------------------------------------

            If Len(EqTpHL(ii).EqDeclinaison) = 6 Then
                TxHeurs = Mid(EqTpHL(ii).EqDeclinaison, 1, 2)
                TxHeurs2 = Mid(EqTpHL(ii).EqDeclinaison, 4, 2)
            End If
            If Len(EqTpHL(ii).EqDeclinaison) = 7 Then
                TxHeurs = Mid(EqTpHL(ii).EqDeclinaison, 1, 3)
                TxHeurs2 = Mid(EqTpHL(ii).EqDeclinaison, 5, 2)
            End If
            Tx1 = TxHeurs
            Tx2 = TxHeurs2

            'Transformation de la déclinaison en radians
            If Val(Tx1) < 0 Then
                DéclinaisonJour = Val(Tx1) - Val(Tx2) / 60
            End If
            If Val(Tx1) >= 0 Then
                DéclinaisonJour = Val(Tx1) + Val(Tx2) / 60
            End If

            'Déclinaison < 0
            If Tx1 = "-0" Then
                ' The same "-0" case as above, here for a southern declination under one degree.
                DéclinaisonJour = -(Val(Tx1) + Val(Tx2) / 60)
            End If

            'Déclinaison en radians
            DéclinaisonJour = DéclinaisonJour * cMaE

            'A partir de la loxodromique n°5, calcul des composantes du gnomon

            ' Calcul du coefficient de directionS ( LmEp/ LmAp =Pab ) de la tangeante au point Tab
            CotAnHo = 1 / Math.Tan(AngleHoraire * JP_DDR)
            ' At an hour angle of 0, CotAnHo is infinite and TanAtab becomes 0, so the noon line
            ' gets Atab = 0.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab)

            ' Atan returns a value in (-π/2, π/2). A positive result is moved half a turn down, so
            ' Atab ends in (-π, 0].
            If Atab > 0 Then
                Atab = -(JP_Pi - Atab)
            End If

            If Atab >= 0 Then
                Azimuth = JP_Pi + Atab
            Else
                Azimuth = 2 * JP_Pi + Atab
            End If

            'Azimuth TaBord
            HLeg(ii).P = Atab
            'Azimuth TaBord

            ou02 = AtSst - Atab
            sa = SousStyleinac * Math.Sin(ou02)                     'Sa (Sous Style actuel)
            ouOD = SousStyleinac * Math.Cos(ou02)                   'OD angle Bord du cadre Style oD (la longueur Sous Style doit être uniquement la partie sur le cadre)
            sab = Math.Sqrt((Math.Abs(sa) ^ 2) + (StyleDroitinac ^ 2))        'Sab (Style actuel dessus le cadre)
            ' When ouOD is 0, sab/ouOD is infinite and ouDD becomes π/2.
            ouDD = Math.Abs(Math.Atan(sab / ouOD))                  'Bab angle Tab du style


            'fausse position du point D

            '-----------
            If Math.Abs(PosStyleRécup - Azimuth) >= JP_90 Then
                ouDD = JP_Pi - ouDD
            End If
            '-----------


            If CentrePosition = 1 Then
                Call abCENTREposition1()
            End If
            If CentrePosition = 2 Then
                Call abCENTREposition2()
            End If
            If CentrePosition = 3 Then
                Call abCENTREposition3()
            End If
            If CentrePosition = 4 Then
                Call abCENTREposition4()
            End If
            If CentrePosition = 5 Then
                Call abCENTREposition5()
            End If
            If CentrePosition = 6 Then
                Call abCENTREPosition6()
            End If
            If CentrePosition = 7 Then
                Call abCENTREposition7()
            End If
            If CentrePosition = 8 Then
                Call abCENTREposition8()
            End If

            ' A refusal stops the whole method: later dates are not computed and the final filter
            ' is not run.
            If flagCalculRefusé = True Then
                Exit Sub
            End If

            Dim mnOP, st, Ste As Double
            ' Distance from the inaccessible centre to point A, subtracted from st so the
            ' intersection is measured from A.
            mnOP = (Math.Sqrt((Math.Abs(XcentreINAC - xPA) ^ 2) + (Math.Abs(YcentreINAC - yPA) ^ 2)))


            EqTpHL(ii).Ax = Format(xPA, "#0.0000")
            EqTpHL(ii).Ay = Format(yPA, "#0.0000")
            EqTpHL(ii).Bx = Format(xPB, "#0.0000")
            EqTpHL(ii).By = Format(yPB, "#0.0000")

            ' Both x at 0 is shown with the |o| marker, "the line leaves the frame".
            If xPA = 0 And xPB = 0 Then
                EqTpHL(ii).Ax = "   |o|   "
                EqTpHL(ii).Ay = "   |o|   "
                EqTpHL(ii).Bx = "   |o|   "
                EqTpHL(ii).By = "   |o|   "
                EqTpHL(ii).XPi = 0
                EqTpHL(ii).YPi = 0
            End If

            Tauxalpha = ouDD - (DéclinaisonJour * JP_DDR)
            st = (sab * (Math.Tan(Tauxalpha))) + (ouOD)   'voir Cahier n°6 page 44
            Ste = st - mnOP   'longueur mnSt

            'calcul des coordonnées du point St
            Dim Xst, Yst As Double
            ' Atab is measured from the y axis, hence Sin for x and Cos for y.
            Xst = (XcentreINAC) + (st * (Math.Sin(Atab)))                  'DA
            Yst = (YcentreINAC) + (st * (Math.Cos(Atab)))                  'je multiplie par cos car lorsque Pab est positif le cosAtab est positif

            '---->juste une petite chose à retenir
            '       l'intersection déborde un peu à gauche du cadre si Xst <= 0 mais > -0.02
            '       l'intersection déborde un peu à doite du cadre si Xst >= Largeur du Cadre mais < Largeur du cadre + 0.02
            '       l'intersection déborde trop à gauche du cadre si Xst <  -0.02
            '       l'intersection déborde trop à droite du cadre si Xst >  Largeur du cadre +0.02
            If Xst <= -0.02 Or Xst >= (LargeurCadre + 0.02) Then
                EqTpHL(ii).EqIntersection = "  >|x|<  "                'l'intersection déborde trop à gauche du cadre si Xst <  -0.02 alors Pas d'affichage dans le tableau
                EqTpHL(ii).XPi = 0
                EqTpHL(ii).YPi = 0
                EqTpHL(ii).S = 0

            End If

            ' Inside the widened frame, the checks below run in order and a later one overwrites
            ' an earlier marker. Each sets XPi, YPi and S back to 0.
            If Xst > -0.02 And Xst < (LargeurCadre + 0.02) Then

                EqTpHL(ii).EqIntersection = Format(st - mnOP, "#0.0000")
                EqTpHL(ii).XPi = Xst
                EqTpHL(ii).YPi = Yst
                EqTpHL(ii).S = st
                ' Above YSdC the sun is under the horizon, marked "o".
                If Yst > YSdC Then
                    EqTpHL(ii).EqIntersection = "    o    "
                    EqTpHL(ii).XPi = 0
                    EqTpHL(ii).YPi = 0
                    EqTpHL(ii).S = 0
                End If

                If Yst < 0 Then
                    EqTpHL(ii).EqIntersection = "  >|x|<  "
                    EqTpHL(ii).XPi = 0
                    EqTpHL(ii).YPi = 0
                    EqTpHL(ii).S = 0
                End If

                If Yst > HauteurTable Then
                    EqTpHL(ii).EqIntersection = "  >|x|<  "
                    EqTpHL(ii).XPi = 0
                    EqTpHL(ii).YPi = 0
                    EqTpHL(ii).S = 0
                End If
            End If

        Next

        ' Runs only after every date has been computed without a refusal.
        NORDFiltreHeuresLégalesNORDOUEST()

    End Sub
End Class
