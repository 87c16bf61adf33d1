Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    Private Sub SUDHeuresLégalesFaceNORDhh()
        '****************************************************
        '*     CADRAN SOLAIRE D'HEURES LEGALES              *
        '* DOMAINE  MERIDIONAL    MUR EXPOSE AU NORD / S.NE *
        '*     Nouvelle formule utilisee                    *
        '* SUPPORT      VERTICAL     S.W  N.E                *
        '* INCLINAISON DU STYLE PAR RAPPORT AU PLAN         *
        '*       DELTA            PAR DECLINAISON DU STYLE  *
        '****************************************************
        Dim Ii As Integer
        Dim l As Integer
        Dim IndexEq As Integer
        Dim i As Long
        Dim j As Long
        Dim HA As Double
        Dim Ap As Double
        Dim h As Double
        Dim LgCorDeg As Double
        Dim GA As Double
        Dim AngleOmbre As Double
        Dim Ax As Double
        Dim R As Double
        Dim D0 As Double
        Dim D0a As Double
        Dim Dec As Double
        Dim Xh As Double
        Dim Yh As Double
        Dim EstNeg As Boolean 'Ajout pour correction DECEMBRE 2023 (-0° 0' pas possible)

        Dim Correct1 As Double
        Dim Correct2 As Double
        Dim sTx1 As String
        Dim sTx2 As String
        Dim sTx3 As String

        'GENERATION DU TABLEAU D'HEURES LEGALES
        sTx1 = ""
        sTx2 = ""
        sTx3 = ""

        TableauHeuresLégales()


        'Largeur horizontale max de la table est 20deg d'où 5 h légales
        'que 4 écartées donc: LgMinTrans satisfaisante à exploiter Xls

        MiseAjourDuTableauHeuresLégales() 'Imposée ici Juin 2023 à la place de SUDHeureGA
        ' LgMinTrans and LgMaxTrans are read only after both table calls above have run. They are
        ' in the same units as below, 1500 per hour.
        LGmin = LgMinTrans ' est en pas de 5 min
        LGmax = LgMaxTrans   'pas de 5min

        Dim dMinute As Double
        dMinute = Math.Truncate(LGmin / (25 * 60)) * 1500 ' car inclus 1 pas de 25 min !
        If dMinute < LGmin Then
            ' LGmin is rounded up to a whole hour of 1500 units. 4000 becomes 4500, while an exact
            ' 3000 stays 3000 through the next line.
            LGmin = Math.Truncate(LGmin / (25 * 60)) * 1500 + 1500
        End If
        If dMinute >= LGmin Then LGmin = Math.Truncate(LGmin / (25 * 60)) * 1500

        Dim dMaxinute As Double
        dMaxinute = Math.Truncate(LGmax / (25 * 60)) * 1500 ' car inclus 1 pas de 25 min !
        If dMaxinute < LGmax Then
            LGmax = Math.Truncate(LGmax / (25 * 60)) * 1500
        End If
        ' After the branch above floors LGmax, dMaxinute always equals it, so this line always
        ' runs. LGmax ends one hour above the floor whatever its start: 9000 and 10000 both become
        ' 10500, which forces the last hour into the range.
        If dMaxinute >= LGmax Then LGmax = Math.Truncate(LGmax / (25 * 60)) * 1500 + 1500 'Pour forcer le calcul de l'ultime Heure

        i = LGmin ' heure min
        j = LGmax ' heure max

        'Calcule du nombre d'heures NbHeure calculées (global)
        NbHeures = (LGmax - LGmin) / (1500) + 1

        ' Rows and columns start at 1; index 0 is left unused.
        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)

        For l = 1 To NbHeures
            ' 1500 units are one hour, and one hour is 15 degrees of hour angle. 18000 gives 12 h,
            ' that is 180 degrees.
            HeureDemandée = (i + 1500 * (l - 1)) / 1500 * 15  'minutes->heures et en degrés

            'Attention: en abTypeCONTINU() il y a S.ASU impossible car #0 car mouvement du sst vers l'ombre pour les
            'heures situées avant le midi solaire(DECALAGE -LE)

            'Modification du 13-09-2011: ajout de la correction 'LgCor'
            LgCorDeg = LgCor * (180 / JP_Pi)


            For IndexEq = 1 To 48
                ' Only 6- and 7-character strings are split, the 7-character form carrying a sign
                ' in the first field. A row of any other length keeps the fields of the previous
                ' row.
                If Len(EqTpHL(IndexEq).EqCorrection) = 6 Then
                    sTx2 = Mid(EqTpHL(IndexEq).EqCorrection, 1, 2)
                    sTx3 = Mid(EqTpHL(IndexEq).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(IndexEq).EqCorrection) = 7 Then
                    sTx2 = Mid(EqTpHL(IndexEq).EqCorrection, 1, 3)
                    sTx3 = Mid(EqTpHL(IndexEq).EqCorrection, 5, 2)
                End If

                Tx2 = sTx2
                Tx3 = sTx3

                'Etude de la valeur et du signe du delta
                If Val(Tx2) >= 0 Then EstNeg = False
                If Val(Tx2) < 0 Then EstNeg = True
                ' Val("-0") is 0, so a correction under one minute with a minus sign would lose
                ' its sign without this test.
                If Tx2 = "-0" Then EstNeg = True 'on tient compte ici d'un "signe" moins - NORMAL pour LE DELTA
                ' Minutes and seconds of time become degrees at 15 degrees per hour. 14 min 12 s
                ' gives 3.5 + 0.05 = 3.55 degrees. The sign is put back just after, taken from the
                ' first field only.
                Correct2 = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
                If EstNeg = True Then
                    Correct2 = -Correct2
                    EstNeg = False
                End If
                ' Longitude is in radians. When its size is 10 degrees or less, LgCor, converted
                ' to degrees, is added to the correction; beyond that only Correct2 applies.
                If Math.Abs(Longitude) <= (10 * (JP_Pi / 180)) Then
                    Correct1 = Correct2 + LgCorDeg  'Modification du 13-09-2011: ajout de la correction'LgCor'
                    HA = (HeureDemandée - Correct1)
                End If
                If Math.Abs(Longitude) > (10 * (JP_Pi / 180)) Then
                    HA = (HeureDemandée - Correct2)
                End If

                'Etude de la valeur et du signe du delta
                If Len(EqTpHL(IndexEq).EqDeclinaison) = 6 Then
                    sTx1 = Mid(EqTpHL(IndexEq).EqDeclinaison, 1, 2)
                    sTx2 = Mid(EqTpHL(IndexEq).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(IndexEq).EqDeclinaison) = 7 Then
                    sTx1 = Mid(EqTpHL(IndexEq).EqDeclinaison, 1, 3)
                    sTx2 = Mid(EqTpHL(IndexEq).EqDeclinaison, 5, 2)
                End If
                Tx1 = sTx1
                Tx2 = sTx2
                If Val(Tx1) < 0 Then
                    Dec = Val(Tx1) - (Val(Tx2) / 60)
                End If
                If Val(Tx1) >= 0 Then
                    Dec = Val(Tx1) + (Val(Tx2) / 60)
                End If
                ' Same "-0" case as for the correction: without it a declination between 0 and -1
                ' degree would come out positive.
                If Tx1 = "-0" Then
                    Dec = -Val(Tx1) - (Val(Tx2) / 60) 'Dec < - signe moins figure
                End If
                Dec = Dec * cMaE

                ' At HA of 0 the tangent is 0 and Double division gives Infinity instead of an
                ' exception, so TanAtab comes out 0 when CosDec is positive.
                CotAnHo = 1 / Math.Tan(HA * (JP_Pi / 180))
                TanAtab = CosLat / (CosDec * CotAnHo + (SinDec * SinLat))

                'Cotangente du complement de l'azimut voulu
                Atab = -Math.Atan(TanAtab)

                ' Azimuth is only used for the test against PosStyleRécup that flips R.
                Azimuth = JP_Pi - Atab 'azimut complementaire

                'Le mur est orientee NNE
                'On utilise Atab

                'le sst est au sud
                'le style tombe Est-Ouest
                'l'ombre pointe au Nord

                Ap = AtSst - Atab 'vaut -3pi/4

                h = SousStyleinac * Math.Sin(Ap)
                D0 = SousStyleinac * Math.Cos(Ap)
                GA = Math.Sqrt(Math.Abs(h) ^ 2 + StyleDroitinac ^ 2)
                ' Atan only returns angles up to pi/2. The test below turns R into its supplement
                ' when the hour direction is a quarter turn or more from PosStyleRécup, so obtuse
                ' shadow angles stay reachable. A D0 of 0 gives Infinity in Double and R = pi/2.
                R = Math.Abs(Math.Atan(GA / D0))

                If (Math.Abs(PosStyleRécup - Azimuth)) >= (JP_Pi / 2) Then
                    R = JP_Pi - R
                End If

                'Calcul subroutine "AZIMUT" (Coordonnées du nouveau centre : XcentreINAC ; YcentreINAC)
                If CentrePosition = 2 Then abCENTREposition2()
                If CentrePosition = 3 Then abCENTREposition3()
                If CentrePosition = 4 Then abCENTREposition4()
                If CentrePosition = 5 Then abCENTREposition5()
                If CentrePosition = 6 Then abCENTREPosition6()
                If CentrePosition = 7 Then abCENTREposition7()
                If CentrePosition = 8 Then abCENTREposition8()
                ' A refused centre ends the whole sub at once. Rows already written stay, and
                ' tables not yet reached are neither resized nor refilled.
                If flagCalculRefusé = True Then
                    Exit Sub
                End If

                'Calcul subroutine "POINT"
                D0a = Math.Sqrt((Math.Abs(XcentreINAC - xPA) ^ 2) + (Math.Abs(YcentreINAC - yPA) ^ 2))

                ' The declination, after cMaE scaling, is subtracted from R in radians, so each
                ' table row tilts the shadow angle by its own amount.
                AngleOmbre = R + (Dec * -1 * (JP_Pi / 180))
                Ax = GA * Math.Tan(AngleOmbre) + D0

                'Coordonnées du point dans le repére xPAyPA
                Xh = XcentreINAC + Ax * Math.Sin((Atab))
                Yh = YcentreINAC - Ax * Math.Cos((Atab))


                ' réaliser figure de base avec cercle droit et heures chaques 5min

                If Xh <= -0.02 Or Xh >= LargeurCadre + 0.02 Then
                    LgHPhh(l, IndexEq).X = 0
                    LgHPhh(l, IndexEq).Y = 0
                    LgHPbr(l, IndexEq).X = 0
                    LgHPbr(l, IndexEq).Y = 0
                End If
                If Xh > -0.02 And Xh < (LargeurCadre + 0.02) Then
                    LgHPhh(l, IndexEq).X = Xh
                    LgHPhh(l, IndexEq).Y = Yh
                    LgHPhh(l, IndexEq).R = EqTpHL(IndexEq).R
                    LgHPhh(l, IndexEq).V = EqTpHL(IndexEq).V
                    LgHPhh(l, IndexEq).B = EqTpHL(IndexEq).B
                    'Les mêmes coordonnées pour LgHPbr -> permet un tracé rapide à l'écran
                    LgHPbr(l, IndexEq).X = Xh
                    LgHPbr(l, IndexEq).Y = Yh
                    LgHPbr(l, IndexEq).R = EqTpHL(IndexEq).R
                    LgHPbr(l, IndexEq).V = EqTpHL(IndexEq).V
                    LgHPbr(l, IndexEq).B = EqTpHL(IndexEq).B


                    ' These three tests are independent, so their order does not matter. A point
                    ' is dropped when Y exceeds the lower of YSdC and HauteurTable or goes below
                    ' 0.
                    If Yh > YSdC Then
                        LgHPhh(l, IndexEq).X = 0
                        LgHPhh(l, IndexEq).Y = 0
                        LgHPbr(l, IndexEq).X = 0
                        LgHPbr(l, IndexEq).Y = 0
                    End If
                    If Yh > HauteurTable Then
                        LgHPhh(l, IndexEq).X = 0
                        LgHPhh(l, IndexEq).Y = 0
                        LgHPbr(l, IndexEq).X = 0
                        LgHPbr(l, IndexEq).Y = 0
                    End If
                    If Yh < 0 Then
                        LgHPhh(l, IndexEq).X = 0
                        LgHPhh(l, IndexEq).Y = 0
                        LgHPbr(l, IndexEq).X = 0
                        LgHPbr(l, IndexEq).Y = 0
                    End If
                End If

            Next IndexEq

        Next l


        'détection du nombre d'heures dans le tableau
        Ii = 1
        ReDim lgEAbr(NbHeures, 49)
        ReDim lgEAhh(NbHeures, 49)


        For l = 1 To NbHeures
            HeureDemandée = (i + 1500 * (l - 1)) / 1500 * 15 'minutes->heures et en degrés

            'Attention: en abTypeCONTINU() il y a S.ASU impossible car #0 car mouvement du sst vers l'ombre pour les
            'heures situées avant le midi solaire(DECALAGE -LE)

            'Modification du 13-09-2011 : ajout de la correction 'LgCor'
            LgCorDeg = LgCor * (180 / JP_Pi)

            ' This range takes row 48 a second time and gives 49 rows. The column Ii therefore
            ' runs 1 to 49, which is why these tables are sized 49 and the first two 48.
            For IndexEq = 48 To 96
                If Len(EqTpHL(IndexEq).EqCorrection) = 6 Then
                    sTx2 = Mid(EqTpHL(IndexEq).EqCorrection, 1, 2)
                    sTx3 = Mid(EqTpHL(IndexEq).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(IndexEq).EqCorrection) = 7 Then
                    sTx2 = Mid(EqTpHL(IndexEq).EqCorrection, 1, 3)
                    sTx3 = Mid(EqTpHL(IndexEq).EqCorrection, 5, 2)
                End If

                Tx2 = sTx2
                Tx3 = sTx3

                'Etude de la valeur et du signe du delta
                If Val(Tx2) >= 0 Then EstNeg = False
                If Val(Tx2) < 0 Then EstNeg = True
                If Tx2 = "-0" Then EstNeg = True 'on tient compte ici d'un "signe" moins - NORMAL pour LE DELTA
                Correct2 = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
                If EstNeg = True Then
                    Correct2 = -Correct2
                    EstNeg = False
                End If
                If Math.Abs(Longitude) <= (10 * (JP_Pi / 180)) Then
                    Correct1 = Correct2 + LgCorDeg  'Modification du 13-09-2011: ajout de la correction'LgCor'
                    HA = (HeureDemandée - Correct1)
                End If
                If Math.Abs(Longitude) > (10 * (JP_Pi / 180)) Then
                    HA = (HeureDemandée - Correct2)
                End If

                'Etude de la valeur et du signe du delta
                If Len(EqTpHL(IndexEq).EqDeclinaison) = 6 Then
                    sTx1 = Mid(EqTpHL(IndexEq).EqDeclinaison, 1, 2)
                    sTx2 = Mid(EqTpHL(IndexEq).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(IndexEq).EqDeclinaison) = 7 Then
                    sTx1 = Mid(EqTpHL(IndexEq).EqDeclinaison, 1, 3)
                    sTx2 = Mid(EqTpHL(IndexEq).EqDeclinaison, 5, 2)
                End If
                Tx1 = sTx1
                Tx2 = sTx2
                If Val(Tx1) < 0 Then
                    Dec = Val(Tx1) - (Val(Tx2) / 60)
                End If
                If Val(Tx1) >= 0 Then
                    Dec = Val(Tx1) + (Val(Tx2) / 60)
                End If
                If Tx1 = "-0" Then
                    Dec = -Val(Tx1) - (Val(Tx2) / 60) 'Dec < - signe moins figure
                End If
                Dec = Dec * cMaE

                CotAnHo = 1 / Math.Tan(HA * (JP_Pi / 180))
                TanAtab = CosLat / (CosDec * CotAnHo + (SinDec * SinLat))

                'Cotangente du complement de l'azimut voulu
                Atab = -Math.Atan(TanAtab)


                Azimuth = JP_Pi - Atab 'azimut complementaire

                'Le mur est orientee NNE
                'On utilise Atab

                'le sst est au sud
                'le style tombe Est-Ouest
                'l'ombre pointe au Nord

                Ap = AtSst - Atab 'vaut -3pi/4

                h = SousStyleinac * Math.Sin(Ap)
                D0 = SousStyleinac * Math.Cos(Ap)
                GA = Math.Sqrt(Math.Abs(h) ^ 2 + StyleDroitinac ^ 2)
                R = Math.Abs(Math.Atan(GA / D0))

                If (Math.Abs(PosStyleRécup - Azimuth)) >= (JP_Pi / 2) Then
                    R = JP_Pi - R
                End If

                'Calcul subroutine "AZIMUT" (Coordonnées du nouveau centre : XcentreINAC ; YcentreINAC)
                If CentrePosition = 2 Then abCENTREposition2()
                If CentrePosition = 3 Then abCENTREposition3()
                If CentrePosition = 4 Then abCENTREposition4()
                If CentrePosition = 5 Then abCENTREposition5()
                If CentrePosition = 6 Then abCENTREPosition6()
                If CentrePosition = 7 Then abCENTREposition7()
                If CentrePosition = 8 Then abCENTREposition8()
                If flagCalculRefusé = True Then
                    Exit Sub
                End If

                'Calcul subroutine "POINT"
                D0a = Math.Sqrt((Math.Abs(XcentreINAC - xPA) ^ 2) + (Math.Abs(YcentreINAC - yPA) ^ 2))

                AngleOmbre = R + (Dec * -1 * (JP_Pi / 180))
                Ax = GA * Math.Tan(AngleOmbre) + D0

                'Coordonnées du point dans le repére xPAyPA
                Xh = XcentreINAC + Ax * Math.Sin((Atab))
                Yh = YcentreINAC - Ax * Math.Cos((Atab))

                ' Same plate limits and same (0, 0) marker as for the first half of the rows.
                If Xh <= -0.02 Or Xh >= LargeurCadre + 0.02 Then
                    lgEAhh(l, Ii).X = 0
                    lgEAhh(l, Ii).Y = 0
                    lgEAbr(l, Ii).X = 0
                    lgEAbr(l, Ii).Y = 0
                End If
                If Xh > -0.02 And Xh < (LargeurCadre + 0.02) Then
                    lgEAhh(l, Ii).X = Xh
                    lgEAhh(l, Ii).Y = Yh
                    lgEAhh(l, Ii).R = EqTpHL(IndexEq).R
                    lgEAhh(l, Ii).V = EqTpHL(IndexEq).V
                    lgEAhh(l, Ii).B = EqTpHL(IndexEq).B
                    'Les mêmes coordonnées pour LgHPbr -> permet un tracé rapide à l'écran
                    lgEAbr(l, Ii).X = Xh
                    lgEAbr(l, Ii).Y = Yh
                    lgEAbr(l, Ii).R = EqTpHL(IndexEq).R
                    lgEAbr(l, Ii).V = EqTpHL(IndexEq).V
                    lgEAbr(l, Ii).B = EqTpHL(IndexEq).B

                    If Yh > YSdC Then
                        lgEAhh(l, Ii).X = 0
                        lgEAhh(l, Ii).Y = 0
                        lgEAbr(l, Ii).X = 0
                        lgEAbr(l, Ii).Y = 0
                    End If
                    If Yh > HauteurTable Then
                        lgEAhh(l, Ii).X = 0
                        lgEAhh(l, Ii).Y = 0
                        lgEAbr(l, Ii).X = 0
                        lgEAbr(l, Ii).Y = 0
                    End If
                    If Yh < 0 Then
                        lgEAhh(l, Ii).X = 0
                        lgEAhh(l, Ii).Y = 0
                        lgEAbr(l, Ii).X = 0
                        lgEAbr(l, Ii).Y = 0
                    End If
                End If

                Ii = Ii + 1
            Next
            ' Ii restarts at column 1 for every hour.
            Ii = 1
        Next l

        'Impression des heures légales
        upNHH = NbHeures
        ReDim NHH(upNHH)


        ' One declination serves all hour numbers, so each hour gets one label position.
        Dec = JP_MAR_SEP * (cMaE)

        'GENERATION DU TABLEAU D'HEURES LEGALES
        For l = 1 To NbHeures
            HeureDemandée = ((i + 1500 * (l - 1)) / 1500 * 15)  'minutes->heures et en degrés

            'Attention: en abTypeCONTINU() il y a S.ASU impossible car #0 car mouvement du sst vers l'ombre pour les
            'heures situées avant le midi solaire(LE)

            'Modification du 13-09-2011 : ajout de la correction 'LgCor'
            LgCorDeg = LgCor * (180 / JP_Pi)
            If Math.Abs(Longitude) <= (10 * (JP_Pi / 180)) Then
                ' Correct2 here is whatever the last row of the loop above left, the row 96
                ' correction. The hour-number positions use it with the single declination set
                ' above, not a per-row value.
                Correct1 = Correct2 + LgCorDeg
                HA = (HeureDemandée - Correct1)
            End If
            If Math.Abs(Longitude) > (10 * (JP_Pi / 180)) Then
                HA = (HeureDemandée - Correct2)
            End If


            CotAnHo = 1 / Math.Tan(HA * (JP_Pi / 180))
            TanAtab = CosLat / (CosDec * CotAnHo + (SinDec * SinLat))

            'Cotangente du complement de l'azimut voulu
            Atab = -Math.Atan(TanAtab)

            Azimuth = JP_Pi - Atab 'azimut complementaire

            'Le mur est orientee NNE
            'On utilise Atab

            'le sst est au sud
            'le style tombe Est-Ouest
            'l'ombre pointe au Nord

            Ap = AtSst - Atab 'vaut -3pi/4

            h = SousStyleinac * Math.Sin(Ap)
            D0 = SousStyleinac * Math.Cos(Ap)
            GA = Math.Sqrt(Math.Abs(h) ^ 2 + StyleDroitinac ^ 2)
            R = Math.Abs(Math.Atan(GA / D0))

            If (Math.Abs(PosStyleRécup - Azimuth)) >= (JP_Pi / 2) Then
                R = JP_Pi - R
            End If

            'Calcul subroutine "AZIMUT" (Coordonnées du nouveau centre : XcentreINAC ; YcentreINAC)
            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()
            If flagCalculRefusé = True Then
                Exit Sub
            End If

            'Calcul subroutine "POINT"
            D0a = Math.Sqrt((Math.Abs(XcentreINAC - xPA) ^ 2) + (Math.Abs(YcentreINAC - yPA) ^ 2))

            AngleOmbre = R + (Dec * -1 * (JP_Pi / 180))
            Ax = GA * Math.Tan(AngleOmbre) + D0

            'Coordonnées du point dans le repére xPAyPA
            Xh = XcentreINAC + Ax * Math.Sin((Atab))
            Yh = YcentreINAC - Ax * Math.Cos((Atab))

            If Xh <= -0.02 Or Xh >= LargeurCadre + 0.02 Then
                NHH(l).x = 0
                NHH(l).y = 0
            End If

            If Xh > -0.02 And Xh < (LargeurCadre + 0.02) Then
                ' Heure is the legal hour itself, HeureDemandée brought back from degrees to
                ' hours.
                NHH(l).Heure = HeureDemandée / 15
                NHH(l).x = Xh
                NHH(l).y = Yh

                ' Same plate limits as for the hour lines. A dropped point also loses its hour
                ' number.
                If Yh > YSdC Then
                    NHH(l).Heure = Nothing
                    NHH(l).x = 0
                    NHH(l).y = 0
                End If
                If Yh > HauteurTable Then
                    NHH(l).Heure = Nothing
                    NHH(l).x = 0
                    NHH(l).y = 0
                End If
                If Yh < 0 Then
                    NHH(l).Heure = Nothing
                    NHH(l).x = 0
                    NHH(l).y = 0
                End If
            End If
        Next l

    End Sub

End Class
