Partial Public Class FrmCentreInaccessible
    Inherits Form

    'Déclaration des variables

    'Déclaration des sous-programmes et fonctions


    Private Sub NORDHeuresLégalesFaceSUDhh()

        'nouveau sous-programme resserrement sur LgMinTrans et LgMaxTrans
        'déclaration de variables locales
        Dim Nbligne, i, j, nbcol, nréel As Integer
        Dim indexruban As Long         'oblige car tableau trop grand pour Integer
        Dim LGminhhRDF As Long         'Largeur minimum du ruban HH avec démarrage RDF
        Dim LGmaxhhRDF As Long         'Largeur maximum du ruban HH avec démarrage RDF
        Dim heurehh As Double
        Dim BetabisEnRadiansINAC As Double
        Dim DECdoubleNORMALEheureEtéminutes As Double

        Dim txt1, txt2, txt3 As String
        txt1 = ""
        txt2 = ""
        txt3 = ""

        Call TableauHeuresLégales()
        Call MiseAjourDuTableauHeuresLégales()

        'validation des résultats
        LGmin = LgMinTrans
        LGmax = LgMaxTrans

        Dim AtHoSst As Double
        Dim LgCorDegrés As Double
        Dim négatif As Boolean
        Dim Dsst As Double
        'début du resserrement sur le multiple de 1500m immédiatement inférieur pour LGmin
        Dim Puis As Double = Math.Truncate(LGmin / 1500) * 1500       'Puissance ex. 20.5/5=4,1 ->au rang inf int=4 donc Puis=4 
        ' This rounds LGmin up to a multiple of 1500. For example, 4100 gives Puis 3000 and then
        ' 4500, while an exact 4500 stays 4500 through the second test.
        If Puis < LGmin Then
            LGmin = Math.Truncate(LGmin / 1500) * 1500 + 1500
        End If
        If Puis >= LGmin Then
            LGmin = Math.Truncate(LGmin / 1500) * 1500
        End If
        'end

        'début du resserrement sur le multiple de 1500m immédiatement supérieur pour LGmax
        Dim Puis1 As Double = Math.Truncate(LGmax / 1500) * 1500       'Puissance ex. 20,5/5=4,1 ->au rang inf int=4 donc Puis=4 
        ' Both tests run in turn, and once the first fires LGmax equals Puis1, so the second fires
        ' too. For example, 4100 gives 3000 and then 4500, and an exact 4500 gives 6000, one step
        ' past itself.
        If Puis1 < LGmax Then
            LGmax = Math.Truncate(LGmax / 1500) * 1500
        End If
        If Puis1 >= LGmax Then
            LGmax = Math.Truncate(LGmax / 1500) * 1500 + 1500
        End If
        'end

        LGminhhRDF = LGmin
        LGmaxhhRDF = LGmax

        'nombre d'heures légales 
        NbHeures = ((LGmax - LGmin) / 1500) + 1

        ' NbHeures counts both ends, so LGmin 4500 and LGmax 9000 give 4 hours. Row and column 0
        ' of both arrays are never written, and ReDim drops any earlier content.
        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)

        For i = 1 To NbHeures
            ' 1500 units stand for one hour, and HeureDemandée is in degrees. For example,
            ' LGminhhRDF 12000 with i = 1 gives 8 hours, 120 degrees.
            HeureDemandée = ((LGminhhRDF + (1500 * (i - 1))) / 1500) * 15

            LgCorDegrés = LgCor * (180 / JP_Pi)
            nréel = 1

            Do
                ' Only strings of 6 or 7 characters are parsed. Any other length leaves txt2 and
                ' txt3 from the previous entry, or empty on the first one, which Val reads as 0.
                If Len(EqTpHL(nréel).EqCorrection) = 6 Then
                    txt2 = Mid(EqTpHL(nréel).EqCorrection, 1, 2)
                    txt3 = Mid(EqTpHL(nréel).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(nréel).EqCorrection) = 7 Then
                    txt2 = Mid(EqTpHL(nréel).EqCorrection, 1, 3)
                    txt3 = Mid(EqTpHL(nréel).EqCorrection, 5, 2)
                End If

                Tx2 = txt2
                Tx3 = txt3

                'conversion string en double
                If Val(Tx2) >= 0 Then
                    négatif = False
                End If
                If Val(Tx2) < 0 Then
                    négatif = True
                End If
                ' Val("-0") returns 0, so this string test is what keeps the negative sign when
                ' the first field is zero.
                If Tx2 = "-0" Then
                    négatif = True
                End If

                'conversion de la correction en heures du temps vrai en multipliant par 15 le résultat
                Dsst = Math.Abs(((Val(Tx2) / 60) * 15)) + Math.Abs(((Val(Tx3) / 60) * 15) / 60)

                'retour à la valeur négative si besoin est
                If négatif = True Then
                    ' Example: a first field of -7 and a second field of 30 give 7/60*15 +
                    ' 30/60*15/60 = 1.75 + 0.125, then -1.875 degrees.
                    Dsst = -Dsst
                    négatif = False
                End If

                'correction en temps si longitude <10°
                If Math.Abs(Longitude) <= 10 / 180 * JP_Pi Then
                    ' Longitude is in radians here. Only within 10 degrees, bound included, is
                    ' LgCor added; beyond that the correction is Dsst alone.
                    AtHoSst = Dsst + LgCorDegrés
                    'conversion en heures du temps faux
                    heurehh = HeureDemandée - AtHoSst
                End If

                'heure si longitude >10°
                If Math.Abs(Longitude) > 10 / 180 * JP_Pi Then
                    'conversion en heures du temps faux
                    heurehh = HeureDemandée - Dsst
                End If

                'conversion de la déclinaison en double
                If Len(EqTpHL(nréel).EqDeclinaison) = 6 Then
                    txt1 = Mid(EqTpHL(nréel).EqDeclinaison, 1, 2)
                    txt2 = Mid(EqTpHL(nréel).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(nréel).EqDeclinaison) = 7 Then
                    txt1 = Mid(EqTpHL(nréel).EqDeclinaison, 1, 3)
                    txt2 = Mid(EqTpHL(nréel).EqDeclinaison, 5, 2)
                End If

                Tx1 = txt1
                Tx2 = txt2

                If Val(Tx1) < 0 Then
                    DECdoubleNORMALEheureEtéminutes = Val(Tx1) - (Val(Tx2) / 60)
                End If
                If Val(Tx1) >= 0 Then
                    DECdoubleNORMALEheureEtéminutes = Val(Tx1) + (Val(Tx2) / 60)
                End If
                ' This overrides the positive value the test above gave for "-0". For example,
                ' "-0" with 30 gives -0.5.
                If Tx1 = "-0" Then
                    DECdoubleNORMALEheureEtéminutes = -(Val(Tx1) + (Val(Tx2) / 60))
                End If

                DECdoubleNORMALEheureEtéminutes *= cMaE

                'calcul de l'angle d'incidence du rayon solaire i avec le style
                CotAnHo = 1 / Math.Tan(heurehh * (JP_Pi / 180))
                ' When heurehh is a multiple of 180, the tangent is 0 or nearly 0 and CotAnHo
                ' becomes infinite or very large. Double arithmetic does not throw, and TanAtab
                ' then tends to 0.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                ' Math.Atan returns only -PI/2 to PI/2, so Atab carries no quadrant. The test on
                ' Différence below restores it by replacing beta with PI - beta.
                Atab = Math.Atan(TanAtab)

                'calcul de l'azimuth du soleil Az
                Azimuth = JP_Pi - Atab

                'calcul de l'angle entre la sous-style Atab et le sstAtSst
                Dim DifferenceAzimuth As Double = AtSst - Atab

                'détermination de la sous-style XsdS, YsdS
                Dim xST As Double = SousStyleinac * Math.Sin(DifferenceAzimuth)
                ' When yST is 0, lgTS / yST below is infinite and Math.Atan returns PI/2 without
                ' throwing.
                Dim yST As Double = SousStyleinac * Math.Cos(DifferenceAzimuth)

                'calcul de la longueur du style LgSt
                Dim lgTS As Double = Math.Sqrt(Math.Abs(xST) ^ 2 + StyleDroitinac ^ 2)

                'calcul de l'angle beta en radians
                BetabisEnRadiansINAC = Math.Abs(Math.Atan(lgTS / yST))

                'recherche du signe de l'angle Beta en cas de Z > 90° donc Beta négatif
                Dim Différence As Double = PosStyleRécup - Azimuth
                ' A difference of exactly PI/2 also counts as the far side and flips beta.
                If Math.Abs(Différence) >= JP_Pi / 2 Then
                    BetabisEnRadiansINAC = JP_Pi - BetabisEnRadiansINAC
                End If

                ' Only values 2 to 8 run a routine. Any other CentrePosition calls nothing, and
                ' the centre and P coordinates below are used as they stand.
                If CentrePosition = 2 Then abCENTREposition2()
                If CentrePosition = 3 Then abCENTREposition3()
                If CentrePosition = 4 Then abCENTREposition4()
                If CentrePosition = 5 Then abCENTREposition5()
                If CentrePosition = 6 Then abCENTREPosition6()
                If CentrePosition = 7 Then abCENTREposition7()
                If CentrePosition = 8 Then abCENTREposition8()

                ' Leaving here stops all three passes. Entries not yet reached keep the defaults
                ' from ReDim.
                If flagCalculRefusé Then Exit Sub

                'calcul de la longueur De entre le nouveau point P et le nouveau centre C"
                Dim De As Double = Math.Sqrt((Math.Abs(XcentreINAC - xPA)) ^ 2 + (Math.Abs(YcentreINAC - yPA)) ^ 2)

                'calcul des coordonnées du point L'
                Dim ALionINACSvers As Double = BetabisEnRadiansINAC + DECdoubleNORMALEheureEtéminutes * (JP_Pi / 180)
                Dim xPLbis As Double
                ' An ALionINACSvers near PI/2 sends Math.Tan, and so xPLbis, towards infinity. The
                ' frame test below is what removes those points.
                xPLbis = lgTS * Math.Tan(ALionINACSvers) + yST
                Dim xL As Double
                ' L lies on the line from the centre at angle Atab, at distance xPLbis along it.
                ' Because y is subtracted, a positive xPLbis with a small Atab moves L down.
                xL = XcentreINAC + xPLbis * Math.Sin(Atab)
                Dim yL As Double
                yL = YcentreINAC - xPLbis * Math.Cos(Atab)

                'ajouter pour éviter les points à l'infini des fins de modules Module2
                If xL <= -0.02 Or xL >= LargeurCadre + 0.02 Then
                    ' A cleared point has only X and Y reset; R, V and B are not written.
                    LgHPhh(i, nréel).X = Nothing
                    LgHPhh(i, nréel).Y = Nothing
                    LgHPbr(i, nréel).X = Nothing
                    LgHPbr(i, nréel).Y = Nothing
                End If
                ' The 0.02 margin keeps points just outside the frame, but an xL of exactly -0.02
                ' or LargeurCadre + 0.02 is cleared. A NaN xL fails both tests, so its entry keeps
                ' its ReDim default.
                If xL > -0.02 And xL < LargeurCadre + 0.02 Then
                    LgHPhh(i, nréel).X = xL
                    LgHPhh(i, nréel).Y = yL
                    LgHPhh(i, nréel).R = EqTpHL(nréel).R
                    LgHPhh(i, nréel).V = EqTpHL(nréel).V
                    LgHPhh(i, nréel).B = EqTpHL(nréel).B

                    LgHPbr(i, nréel).X = xL
                    LgHPbr(i, nréel).Y = yL
                    LgHPbr(i, nréel).R = EqTpHL(nréel).R
                    LgHPbr(i, nréel).V = EqTpHL(nréel).V
                    LgHPbr(i, nréel).B = EqTpHL(nréel).B

                    'correction position style récupéré yL supérieur à YSdC ou à HauteurTable
                    If yL > YSdC Then
                        ' Any one of these three tests clears the point, while a yL equal to 0,
                        ' YSdC or HauteurTable is kept. R, V and B stay set on a cleared point.
                        LgHPhh(i, nréel).X = Nothing
                        LgHPhh(i, nréel).Y = Nothing
                        LgHPbr(i, nréel).X = Nothing
                        LgHPbr(i, nréel).Y = Nothing
                    End If
                    If yL > HauteurTable Then
                        LgHPhh(i, nréel).X = Nothing
                        LgHPhh(i, nréel).Y = Nothing
                        LgHPbr(i, nréel).X = Nothing
                        LgHPbr(i, nréel).Y = Nothing
                    End If
                    If yL < 0 Then
                        LgHPhh(i, nréel).X = Nothing
                        LgHPhh(i, nréel).Y = Nothing
                        LgHPbr(i, nréel).X = Nothing
                        LgHPbr(i, nréel).Y = Nothing
                    End If
                End If
                'fin ajoumodule2

                nréel = nréel + 1
            Loop Until nréel > 48
        Next


        'Eqas Azimutales


        j = 1

        ' Columns 1 to 49 receive one point per entry from 48 to 96.
        ReDim lgEAbr(NbHeures, 49)
        ReDim lgEAhh(NbHeures, 49)

        For i = 1 To NbHeures

            HeureDemandée = ((LGminhhRDF + (1500 * (i - 1))) / 1500) * 15

            LgCorDegrés = LgCor * (180 / JP_Pi)
            ' Entry 48 is read here again; it was also the last point of each hour line above.
            ' EqTpHL must reach index 96.
            nréel = 48

            Do
                If Len(EqTpHL(nréel).EqCorrection) = 6 Then
                    txt2 = Mid(EqTpHL(nréel).EqCorrection, 1, 2)
                    txt3 = Mid(EqTpHL(nréel).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(nréel).EqCorrection) = 7 Then
                    txt2 = Mid(EqTpHL(nréel).EqCorrection, 1, 3)
                    txt3 = Mid(EqTpHL(nréel).EqCorrection, 5, 2)
                End If
                Tx2 = txt2
                Tx3 = txt3

                If Val(Tx2) >= 0 Then
                    négatif = False
                End If

                If Val(Tx2) < 0 Then
                    négatif = True
                End If

                If Tx2 = "-0" Then
                    négatif = True
                End If

                Dsst = Math.Abs(((Val(Tx2) / 60) * 15)) + Math.Abs(((Val(Tx3) / 60) * 15) / 60)
                'conversion de la correction en heures du temps vrai en multipliant par 15 le résultat

                'retour à la valeur négative si besoin est
                If négatif = True Then
                    Dsst = -Dsst
                    négatif = False
                End If

                'correction en temps si longitude <10°
                If Math.Abs(Longitude) <= 10 / 180 * JP_Pi Then
                    AtHoSst = Dsst + LgCorDegrés
                    'conversion en heures du temps faux
                    heurehh = HeureDemandée - AtHoSst
                End If

                'heure si longitude >10°
                If Math.Abs(Longitude) > 10 / 180 * JP_Pi Then
                    'conversion en heures du temps faux
                    heurehh = HeureDemandée - Dsst
                End If

                'conversion de la déclinaison en double
                If Len(EqTpHL(nréel).EqDeclinaison) = 6 Then
                    txt1 = Mid(EqTpHL(nréel).EqDeclinaison, 1, 2)
                    txt2 = Mid(EqTpHL(nréel).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(nréel).EqDeclinaison) = 7 Then
                    txt1 = Mid(EqTpHL(nréel).EqDeclinaison, 1, 3)
                    txt2 = Mid(EqTpHL(nréel).EqDeclinaison, 5, 2)
                End If
                Tx1 = txt1
                Tx2 = txt2

                If Val(Tx1) < 0 Then
                    DECdoubleNORMALEheureEtéminutes = Val(Tx1) - (Val(Tx2) / 60)
                End If
                If Val(Tx1) >= 0 Then
                    DECdoubleNORMALEheureEtéminutes = Val(Tx1) + (Val(Tx2) / 60)
                End If
                If Tx1 = "-0" Then
                    DECdoubleNORMALEheureEtéminutes = -(Val(Tx1) + (Val(Tx2) / 60))
                End If
                DECdoubleNORMALEheureEtéminutes *= cMaE

                'calcul de l'angle d'incidence du rayon solaire i avec le style
                CotAnHo = 1 / Math.Tan(heurehh * (JP_Pi / 180))
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)

                'calcul de l'azimuth du soleil Az
                Azimuth = JP_Pi - Atab

                'calcul de l'angle entre la sous-style Atab et le sstAtSst
                Dim DifferenceAzimuth As Double = AtSst - Atab

                'détermination de la sous-style XsdS, YsdS
                Dim xST As Double = SousStyleinac * Math.Sin(DifferenceAzimuth)
                Dim yST As Double = SousStyleinac * Math.Cos(DifferenceAzimuth)

                'calcul de la longueur du style LgSt
                Dim lgTS As Double = Math.Sqrt(Math.Abs(xST) ^ 2 + StyleDroitinac ^ 2)

                'calcul de l'angle beta en radians
                BetabisEnRadiansINAC = Math.Abs(Math.Atan(lgTS / yST))

                'recherche du signe de l'angle Beta en cas de Z > 90° donc Beta négatif
                Dim Différence As Double = PosStyleRécup - Azimuth
                If Math.Abs(Différence) >= JP_Pi / 2 Then
                    BetabisEnRadiansINAC = JP_Pi - BetabisEnRadiansINAC
                End If

                If CentrePosition = 2 Then abCENTREposition2()
                If CentrePosition = 3 Then abCENTREposition3()
                If CentrePosition = 4 Then abCENTREposition4()
                If CentrePosition = 5 Then abCENTREposition5()
                If CentrePosition = 6 Then abCENTREPosition6()
                If CentrePosition = 7 Then abCENTREposition7()
                If CentrePosition = 8 Then abCENTREposition8()

                If flagCalculRefusé Then Exit Sub

                'calcul de la longueur De entre le nouveau point P et le nouveau centre C"
                Dim De As Double = Math.Sqrt((Math.Abs(XcentreINAC - xPA)) ^ 2 + (Math.Abs(YcentreINAC - yPA)) ^ 2)

                'calcul des coordonnées du point L'
                Dim ALionINACSvers As Double = BetabisEnRadiansINAC + DECdoubleNORMALEheureEtéminutes * (JP_Pi / 180)
                Dim xPLbis As Double
                xPLbis = lgTS * Math.Tan(ALionINACSvers) + yST
                Dim xL As Double
                xL = XcentreINAC + xPLbis * Math.Sin(Atab)
                Dim yL As Double
                yL = YcentreINAC - xPLbis * Math.Cos(Atab)

                'ajouter pour éviter les points à l'infini des fins de modules Module3
                If xL <= -0.02 Or xL >= LargeurCadre + 0.02 Then
                    lgEAhh(i, j).X = Nothing
                    lgEAhh(i, j).Y = Nothing
                    lgEAbr(i, j).X = Nothing
                    lgEAbr(i, j).Y = Nothing
                End If

                If xL > -0.02 And xL < LargeurCadre + 0.02 Then
                    lgEAhh(i, j).X = xL
                    lgEAhh(i, j).Y = yL
                    lgEAhh(i, j).R = EqTpHL(nréel).R
                    lgEAhh(i, j).V = EqTpHL(nréel).V
                    lgEAhh(i, j).B = EqTpHL(nréel).B

                    lgEAbr(i, j).X = xL
                    lgEAbr(i, j).Y = yL
                    lgEAbr(i, j).R = EqTpHL(nréel).R
                    lgEAbr(i, j).V = EqTpHL(nréel).V
                    lgEAbr(i, j).B = EqTpHL(nréel).B

                    'correction position style récupéré yL supérieur à YSdC ou à HauteurTable
                    If yL > YSdC Then
                        lgEAhh(i, j).X = Nothing
                        lgEAhh(i, j).Y = Nothing
                        lgEAbr(i, j).X = Nothing
                        lgEAbr(i, j).Y = Nothing
                    End If
                    If yL > HauteurTable Then
                        lgEAhh(i, j).X = Nothing
                        lgEAhh(i, j).Y = Nothing
                        lgEAbr(i, j).X = Nothing
                        lgEAbr(i, j).Y = Nothing
                    End If
                    If yL < 0 Then
                        lgEAhh(i, j).X = Nothing
                        lgEAhh(i, j).Y = Nothing
                        lgEAbr(i, j).X = Nothing
                        lgEAbr(i, j).Y = Nothing
                    End If
                End If
                'end ajoumodule3

                j = j + 1
                nréel = nréel + 1
            Loop Until nréel > 96

            ' j restarts at 1 so each hour fills its own row from column 1.
            j = 1
        Next

        'tracé des numéros d'heures légales hh
        upNHH = NbHeures
        ' NHH is filled from index 1 to NbHeures; index 0 stays empty.
        ReDim NHH(upNHH)

        'correction pour MDS et MDF
        DECdoubleNORMALEheureEtéminutes = JP_MAR_SEP * cMaE

        ' Dsst is not recomputed in this loop. It still holds the correction of entry 96 from the
        ' azimuthal loop, so that loop must run before this one. The declination is also the same
        ' for every hour here, JP_MAR_SEP times cMaE.
        For i = 1 To NbHeures
            HeureDemandée = ((LGminhhRDF + (1500 * (i - 1))) / 1500) * 15

            LgCorDegrés = LgCor * (180 / JP_Pi)

            If Math.Abs(Longitude) <= 10 / 180 * JP_Pi Then
                AtHoSst = Dsst + LgCorDegrés
                heurehh = HeureDemandée - AtHoSst
            End If
            If Math.Abs(Longitude) > 10 / 180 * JP_Pi Then
                heurehh = HeureDemandée - Dsst
            End If

            'calcul de l'angle d'incidence du rayon solaire i avec le style
            CotAnHo = 1 / Math.Tan(heurehh * (JP_Pi / 180))
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab)

            'calcul de l'azimuth du soleil Az
            Azimuth = JP_Pi - Atab

            'calcul de l'angle entre la sous-style Atab et le sstAtSst
            Dim DifferenceAzimuth As Double = AtSst - Atab

            'détermination de la sous-style XsdS, YsdS
            Dim xST As Double = SousStyleinac * Math.Sin(DifferenceAzimuth)
            Dim yST As Double = SousStyleinac * Math.Cos(DifferenceAzimuth)

            'calcul de la longueur du style LgSt
            Dim lgTS As Double = Math.Sqrt(Math.Abs(xST) ^ 2 + StyleDroitinac ^ 2)

            'calcul de l'angle beta en radians
            BetabisEnRadiansINAC = Math.Abs(Math.Atan(lgTS / yST))

            'recherche du signe de l'angle Beta en cas de Z > 90° donc Beta négatif
            Dim Différence As Double = PosStyleRécup - Azimuth
            If Math.Abs(Différence) >= JP_Pi / 2 Then
                BetabisEnRadiansINAC = JP_Pi - BetabisEnRadiansINAC
            End If

            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()

            If flagCalculRefusé Then Exit Sub

            'calcul de la longueur De entre le nouveau point P et le nouveau centre C"
            Dim De As Double = Math.Sqrt((Math.Abs(XcentreINAC - xPA)) ^ 2 + (Math.Abs(YcentreINAC - yPA)) ^ 2)

            'calcul des coordonnées du point L'
            Dim ALionINACSvers As Double = BetabisEnRadiansINAC + DECdoubleNORMALEheureEtéminutes * (JP_Pi / 180)
            Dim xPLbis As Double
            xPLbis = lgTS * Math.Tan(ALionINACSvers) + yST
            Dim xL As Double
            xL = XcentreINAC + xPLbis * Math.Sin(Atab)
            Dim yL As Double
            yL = YcentreINAC - xPLbis * Math.Cos(Atab)

            'ajoumodule4
            If xL <= -0.02 Or xL >= LargeurCadre + 0.02 Then
                NHH(i).x = Nothing
                NHH(i).y = Nothing
            End If

            ' An hour number outside the frame keeps the Heure left by ReDim. Inside the frame,
            ' Heure is cleared together with x and y.
            If xL > -0.02 And xL < LargeurCadre + 0.02 Then
                ' Start and step are multiples of 1500, so HeureDemandée / 15 is a whole number
                ' and CStr gives, for example, "8" with no decimals.
                NHH(i).Heure = CStr(HeureDemandée / 15)
                NHH(i).x = xL
                NHH(i).y = yL

                'correction position style récupéré yL supérieur à YSdC ou à HauteurTable
                If yL > YSdC Then
                    NHH(i).Heure = Nothing
                    NHH(i).x = Nothing
                    NHH(i).y = Nothing
                End If
                If yL > HauteurTable Then
                    NHH(i).Heure = Nothing
                    NHH(i).x = Nothing
                    NHH(i).y = Nothing
                End If
                If yL < 0 Then
                    NHH(i).Heure = Nothing
                    NHH(i).x = Nothing
                    NHH(i).y = Nothing
                End If
            End If
        Next
    End Sub

End Class
