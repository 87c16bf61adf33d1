Partial Public Class FrmCentreInaccessible
    Inherits Form

#Region " NORD HEURES LÉGALES FACE NORD ET OUEST "

    ''' <summary>
    ''' Fills LgHPhh and LgHPbr from EqTpHL rows 1 to 48, lgEAhh and lgEAbr from rows 48 to 96, and
    ''' NHH with one hour-number point per legal hour. The hh and br arrays receive identical values
    ''' here.
    ''' </summary>
    Private Sub NORDHeuresLégalesFaceNORDOUESThh()

        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim DLH As Long
        Dim FLH As Long
        Dim HeureCorrigée As Double
        Dim TotSst As Double
        Dim XCSs As Double
        Dim ssom As Double
        Dim YCSs As Double
        Dim ATots As Double
        Dim ATRbr As Double

        Dim TxDcl As String = ""
        Dim TxDcl2 As String = ""
        Dim TxMin As String = ""

        ' EqTpHL is read only after these two calls, so they must stay first.
        TableauHeuresLégales()
        MiseAjourDuTableauHeuresLégales()

        LGmin = LgMinTrans
        LGmax = LgMaxTrans

        Dim Heth As Double
        Dim Dcl As Double
        Dim Valeurnégative As Boolean
        Dim Cor As Double
        Dim HeureLégDeg As Double


        '        Calcul du nombre de lignes Horaires et des extremitees
        '        de la premiere et derniere heures legales

        Dim LGminArrondi As Double = Fix(LGmin / 1500) * 1500
        ' LGmin is raised to the next multiple of 1500 unless it is already on one: 3700 gives
        ' 4500 and 3000 stays 3000. Fix truncates toward zero, which for negatives is already at
        ' or above, so -3700 gives -3000.
        If LGminArrondi < LGmin Then LGmin = Fix(LGmin / 1500) * 1500 + 1500
        If LGminArrondi >= LGmin Then LGmin = Fix(LGmin / 1500) * 1500
        Dim LGmaxArrondi As Double = Fix(LGmax / 1500) * 1500
        If LGmaxArrondi < LGmax Then LGmax = Fix(LGmax / 1500) * 1500
        If LGmaxArrondi >= LGmax Then LGmax = Fix(LGmax / 1500) * 1500 + 1500

        '        Longitude de la premiere heure legales
        DLH = LGmin
        '        Longitude de la derniere heures Legales
        FLH = LGmax


        ' Both bounds are multiples of 1500, so the count is exact: 4500 to 9000 gives 4 lines.
        NbHeures = (LGmax - LGmin) / 1500 + 1

        ' The loops start at index 1, so row 0 and column 0 stay unused.
        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)

        Dim KCsAg As Double
        Dim rrrSommet As Double
        Dim xhhh As Double
        Dim yhhh As Double

        ' HeureDemandée is the hour times 15 degrees. For example, DLH 4500 and c = 2 give (6000 /
        ' 1500) * 15 = 60, which is hour 4.
        For c = 1 To NbHeures
            '            Calcul des declinaisons et heures limites
            '            des lignes Horaires des heures legales

            HeureDemandée = ((DLH + 1500 * (c - 1)) / 1500) * 15
            '        Correction du Temps Moyen en longitude reelle
            Cor = LgCor * (180 / JP_Pi)
            For b = 1 To 48

                '        Calcul de l'Hauteur d'Heures
                If Len(EqTpHL(b).EqCorrection) = 6 Then
                    TxDcl2 = Mid$(EqTpHL(b).EqCorrection, 1, 2)
                    TxMin = Mid$(EqTpHL(b).EqCorrection, 4, 2)
                End If

                If Len(EqTpHL(b).EqCorrection) = 7 Then
                    TxDcl2 = Mid$(EqTpHL(b).EqCorrection, 1, 3)
                    TxMin = Mid$(EqTpHL(b).EqCorrection, 5, 2)
                End If
                Tx2 = TxDcl2
                Tx3 = TxMin

                If Val(Tx2) >= 0 Then
                    Valeurnégative = False
                End If
                If Val(Tx2) < 0 Then
                    Valeurnégative = True
                End If

                ' Val("-0") is 0, so the sign tests above cannot see a negative first field below
                ' one unit. This string test restores the sign.
                If Tx2 = "-0" Then Valeurnégative = True
                ' Both fields are time units turned into degrees at 15 per hour. For example, 14
                ' and 20 give 14/60*15 + 20/60*15/60 = 3.5 + 0.0833 = 3.5833. The sign is applied
                ' afterwards from Valeurnégative.
                Heth = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs((Val(Tx3) / 60 * 15) / 60)
                If Valeurnégative = True Then
                    Heth = -Heth
                    Valeurnégative = False
                End If

                ' 0.17453292519943278 is 10 degrees in radians. Within 10 degrees of longitude the
                ' LgCor correction, turned to degrees by 180 / PI, is added to Heth; beyond that
                ' only Heth is subtracted.
                If Math.Abs(Longitude) <= 0.17453292519943278 Then
                    HeureLégDeg = Heth + Cor
                    HeureCorrigée = HeureDemandée - HeureLégDeg
                End If
                If Math.Abs(Longitude) > 0.17453292519943278 Then HeureCorrigée = HeureDemandée - Heth

                '        Calcul de la Declinaison
                If Len(EqTpHL(b).EqDeclinaison) = 6 Then
                    TxDcl = Mid$(EqTpHL(b).EqDeclinaison, 1, 2)
                    TxDcl2 = Mid$(EqTpHL(b).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(b).EqDeclinaison) = 7 Then
                    TxDcl = Mid$(EqTpHL(b).EqDeclinaison, 1, 3)
                    TxDcl2 = Mid$(EqTpHL(b).EqDeclinaison, 5, 2)
                End If

                Tx1 = TxDcl
                Tx2 = TxDcl2
                If Val(Tx1) < 0 Then
                    ' Degrees and minutes of arc share the sign of the degree field, so "-12" with
                    ' 30 gives -12.5.
                    Dcl = Val(Tx1) - (Val(Tx2) / 60)
                End If

                If Val(Tx1) >= 0 Then
                    Dcl = Val(Tx1) + (Val(Tx2) / 60)
                End If

                If Tx1 = "-0" Then
                    Dcl = -(Val(Tx1) + (Val(Tx2) / 60))
                End If

                Dcl = Dcl * cMaE

                '        Calculs des Coordonnees des extremites des heures legales
                CotAnHo = 1 / Math.Tan(HeureCorrigée * JP_DDR)
                TanAtab = (CosLat) / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)

                ' Math.Atan returns a value in (-π/2, π/2), and a positive result is moved down by
                ' π, so Atab never ends positive. For example, 0.5 becomes -2.6416 and Azimuth
                ' 5.7832.
                If Atab > 0 Then
                    Atab = -(JP_Pi - Atab)
                    Azimuth = JP_Pi - Atab
                End If
                If Atab > 0 Then Azimuth = Atab

                TotSst = AtSst - Atab

                XCSs = SousStyleinac * Math.Sin(TotSst)
                YCSs = SousStyleinac * Math.Cos(TotSst)

                ' ssom is the hypotenuse of the XCSs offset and StyleDroitinac. A positive ssom
                ' over a zero YCSs gives Infinity and ATots π/2, not an exception.
                ssom = CDbl(Math.Sqrt(Math.Pow(Math.Abs(XCSs), 2) + Math.Pow(StyleDroitinac, 2)))
                ATots = Math.Abs(Math.Atan(ssom / YCSs))

                ' ATots lies in [0, π/2] after Abs. When Azimuth is a quarter turn or more from
                ' PosStyleRécup, it is reflected to π - ATots.
                If Math.Abs(PosStyleRécup - Azimuth) >= JP_Pi / 2 Then ATots = JP_Pi - ATots
                '        Calculs du Nouveau Centre du Cartouche
                '         dans la Nouvelle Position

                If CentrePosition = 2 Then Call abCENTREposition2() 'uniquement si le style est valide
                If CentrePosition = 3 Then Call abCENTREposition3() 'uniquement si le style est valide
                If CentrePosition = 4 Then Call abCENTREposition4() 'uniquement si le style est valide
                If CentrePosition = 5 Then Call abCENTREposition5() 'uniquement si le style est valide
                If CentrePosition = 6 Then Call abCENTREPosition6() 'uniquement si le style est valide
                If CentrePosition = 7 Then Call abCENTREposition7() 'uniquement si le style est valide
                If CentrePosition = 8 Then Call abCENTREposition8() 'uniquement si le style est valide

                ' A refusal ends the whole sub at once, leaving rows not yet reached at their
                ' ReDim zero values. This sub never clears the flag, so a True left from an
                ' earlier call stops it at the first row.
                If flagCalculRefusé = True Then
                    Exit Sub

                End If
                KCsAg = Math.Sqrt(Math.Pow(Math.Abs(XcentreINAC - xPA), 2) + Math.Pow(Math.Abs(YcentreINAC - yPA), 2))

                ' 2 * (PI / 360) turns the scaled declination from degrees into radians before it
                ' is taken from ATots.
                ATRbr = ATots - (Dcl) * (2 * (JP_Pi / 360))

                '        Calcul long de l'ombre du Style sur la ligne
                '        en fonction de l'heure de l'iteration(r et z)
                rrrSommet = (ssom * Math.Tan(ATRbr)) + (YCSs)

                ' The point is measured from XcentreINAC and YcentreINAC along the angle Atab. As
                ' ATRbr nears π/2 the tangent grows without bound and the point lands far outside,
                ' where the frame test below drops it.
                xhhh = XcentreINAC + (rrrSommet * Math.Sin(Atab))
                yhhh = YcentreINAC + (rrrSommet * Math.Cos(Atab))

                ' The 0.02 of slack lets points just past either edge of the frame count as
                ' inside. A rejected entry is marked by X = 0 and Y = 0 only; its colour fields
                ' keep the ReDim defaults, so readers must treat (0, 0) as empty.
                If xhhh <= -0.02 Or xhhh >= LargeurCadre + 0.02 Then
                    '        Rejet des valeurs hors limites
                    LgHPhh(c, b).X = 0
                    LgHPhh(c, b).Y = 0

                    LgHPbr(c, b).X = 0
                    LgHPbr(c, b).Y = 0
                End If

                If xhhh > -0.02 And xhhh < LargeurCadre + 0.02 Then
                    '        Stockage des valeurs des Lignes Horaires
                    '        avec la Couleur des Hachures correspondantes
                    LgHPhh(c, b).X = xhhh
                    LgHPhh(c, b).Y = yhhh
                    LgHPhh(c, b).R = EqTpHL(b).R
                    LgHPhh(c, b).V = EqTpHL(b).V
                    LgHPhh(c, b).B = EqTpHL(b).B

                    '        Stockage BRUT des valeurs des Lignes Horaires
                    LgHPbr(c, b).X = xhhh
                    LgHPbr(c, b).Y = yhhh
                    LgHPbr(c, b).R = EqTpHL(b).R
                    LgHPbr(c, b).V = EqTpHL(b).V
                    LgHPbr(c, b).B = EqTpHL(b).B

                    ' These three tests zero X and Y but leave R, V and B set, so the colour alone
                    ' does not show whether a point was kept.
                    If yhhh > YSdC Then

                        LgHPhh(c, b).X = 0
                        LgHPhh(c, b).Y = 0

                        LgHPbr(c, b).X = 0
                        LgHPbr(c, b).Y = 0

                    End If

                    If yhhh > HauteurTable Then

                        LgHPhh(c, b).X = 0
                        LgHPhh(c, b).Y = 0

                        LgHPbr(c, b).X = 0
                        LgHPbr(c, b).Y = 0

                    End If

                    If yhhh < 0 Then

                        LgHPhh(c, b).X = 0
                        LgHPhh(c, b).Y = 0

                        LgHPbr(c, b).X = 0
                        LgHPbr(c, b).Y = 0

                    End If


                End If

            Next b
        Next c

        '     Calcul des Coordonnees des Extremites des Chiffres des Lignes Horaires

        a = 1

        ' The second dimension is 49 because b runs from 48 to 96, which is 49 rows stored at a =
        ' 1 to 49. Row 48 is also read by the first loop.
        ReDim lgEAbr(NbHeures, 49)
        ReDim lgEAhh(NbHeures, 49)

        For c = 1 To NbHeures
            '        Calcul des declinaisons et heures limites
            '        des lignes horaires des heures Legales
            HeureDemandée = ((DLH + 1500 * (c - 1)) / 1500) * 15

            '        Correction du Temps Moyen en longitude reelle
            Cor = LgCor * (180 / JP_Pi)
            ' EqTpHL must reach index 96.
            For b = 48 To 96

                '           Calcul de l'Hauteur d'Heures
                If Len(EqTpHL(b).EqCorrection) = 6 Then
                    TxDcl2 = Mid$(EqTpHL(b).EqCorrection, 1, 2)
                    TxMin = Mid$(EqTpHL(b).EqCorrection, 4, 2)
                End If

                If Len(EqTpHL(b).EqCorrection) = 7 Then
                    TxDcl2 = Mid$(EqTpHL(b).EqCorrection, 1, 3)
                    TxMin = Mid$(EqTpHL(b).EqCorrection, 5, 2)
                End If
                Tx2 = TxDcl2
                Tx3 = TxMin

                If Val(Tx2) >= 0 Then
                    Valeurnégative = False
                End If

                If Val(Tx2) < 0 Then
                    Valeurnégative = True
                End If

                If Tx2 = "-0" Then Valeurnégative = True
                Heth = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs((Val(Tx3) / 60 * 15) / 60)

                If Valeurnégative = True Then
                    Heth = -Heth
                    Valeurnégative = False
                End If

                If Math.Abs(Longitude) <= 0.17453292519943278 Then

                    ' POUR LES PARAMETRES ENTIERS
                    ' on applique la correction du Siècle Temps Moyen ET
                    ' le Temps Degrés du paramètre EQUATION du
                    ' Temps Moyen oour avoir le TEMPS MOYEN

                    HeureLégDeg = Heth + Cor 'TEMPS MOYEN

                    HeureCorrigée = HeureDemandée - HeureLégDeg

                End If
                If Math.Abs(Longitude) > 0.17453292519943278 Then HeureCorrigée = HeureDemandée - Heth

                '        Calcul de la Declinaison
                If Len(EqTpHL(b).EqDeclinaison) = 6 Then
                    TxDcl = Mid$(EqTpHL(b).EqDeclinaison, 1, 2)
                    TxDcl2 = Mid$(EqTpHL(b).EqDeclinaison, 4, 2)
                End If

                If Len(EqTpHL(b).EqDeclinaison) = 7 Then
                    TxDcl = Mid$(EqTpHL(b).EqDeclinaison, 1, 3)
                    TxDcl2 = Mid$(EqTpHL(b).EqDeclinaison, 5, 2)
                End If
                Tx1 = TxDcl
                Tx2 = TxDcl2
                If Val(Tx1) < 0 Then
                    Dcl = Val(Tx1) - (Val(Tx2) / 60)
                End If
                If Val(Tx1) >= 0 Then
                    Dcl = Val(Tx1) + (Val(Tx2) / 60)
                End If
                If Tx1 = "-0" Then
                    Dcl = -(Val(Tx1) + (Val(Tx2) / 60))
                End If

                Dcl = Dcl * cMaE

                '        Calculs des Coordonnees des extremites des heures legales
                CotAnHo = 1 / Math.Tan(HeureCorrigée * JP_DDR)
                TanAtab = (CosLat) / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)

                If Atab > 0 Then
                    Atab = -(JP_Pi - Atab)
                    Azimuth = JP_Pi - Atab
                End If
                If Atab > 0 Then Azimuth = Atab

                TotSst = AtSst - Atab

                XCSs = SousStyleinac * Math.Sin(TotSst)
                YCSs = SousStyleinac * Math.Cos(TotSst)

                ssom = CDbl(Math.Sqrt(Math.Pow(Math.Abs(XCSs), 2) + Math.Pow(StyleDroitinac, 2)))
                ATots = Math.Abs(Math.Atan(ssom / YCSs))

                If Math.Abs(PosStyleRécup - Azimuth) >= JP_Pi / 2 Then ATots = JP_Pi - ATots

                If CentrePosition = 2 Then Call abCENTREposition2() 'uniquement si le style est valide
                If CentrePosition = 3 Then Call abCENTREposition3() 'uniquement si le style est valide
                If CentrePosition = 4 Then Call abCENTREposition4() 'uniquement si le style est valide
                If CentrePosition = 5 Then Call abCENTREposition5() 'uniquement si le style est valide
                If CentrePosition = 6 Then Call abCENTREPosition6() 'uniquement si le style est valide
                If CentrePosition = 7 Then Call abCENTREposition7() 'uniquement si le style est valide
                If CentrePosition = 8 Then Call abCENTREposition8() 'uniquement si le style est valide

                If flagCalculRefusé = True Then
                    Exit Sub

                End If

                KCsAg = Math.Sqrt(Math.Pow(Math.Abs(XcentreINAC - xPA), 2) + Math.Pow(Math.Abs(YcentreINAC - yPA), 2))

                ATRbr = ATots - (Dcl) * (2 * (JP_Pi / 360))

                '        Calcul long de l'ombre du Style sur la ligne
                '        en fonction de l'heure de l'iteration(r et z)
                rrrSommet = (ssom * Math.Tan(ATRbr)) + (YCSs)
                xhhh = XcentreINAC + (rrrSommet * Math.Sin(Atab))
                yhhh = YcentreINAC + (rrrSommet * Math.Cos(Atab))

                If xhhh <= -0.02 Or xhhh >= LargeurCadre + 0.02 Then
                    '        Rejet des valeurs hors limites
                    lgEAhh(c, a).X = 0
                    lgEAhh(c, a).Y = 0
                    lgEAbr(c, a).X = 0
                    lgEAbr(c, a).Y = 0
                End If

                If xhhh > -0.02 And xhhh < LargeurCadre + 0.02 Then
                    '        Stockage des valeurs des Extremites des Chiffres
                    '        des Lignes Horaires avec la Couleur des Hachures
                    '        correspondantes
                    lgEAhh(c, a).X = xhhh
                    lgEAhh(c, a).Y = yhhh
                    lgEAhh(c, a).R = EqTpHL(b).R
                    lgEAhh(c, a).V = EqTpHL(b).V
                    lgEAhh(c, a).B = EqTpHL(b).B


                    '         Stockage BRUT des valeurs des Lignes Horaires
                    lgEAbr(c, a).X = xhhh
                    lgEAbr(c, a).Y = yhhh
                    lgEAbr(c, a).R = EqTpHL(b).R
                    lgEAbr(c, a).V = EqTpHL(b).V
                    lgEAbr(c, a).B = EqTpHL(b).B

                    If yhhh > YSdC Then

                        lgEAhh(c, a).X = 0
                        lgEAhh(c, a).Y = 0

                        lgEAbr(c, a).X = 0
                        lgEAbr(c, a).Y = 0

                    End If

                    If yhhh > HauteurTable Then

                        lgEAhh(c, a).X = 0
                        lgEAhh(c, a).Y = 0

                        lgEAbr(c, a).X = 0
                        lgEAbr(c, a).Y = 0

                    End If

                    If yhhh < 0 Then

                        lgEAhh(c, a).X = 0
                        lgEAhh(c, a).Y = 0

                        lgEAbr(c, a).X = 0
                        lgEAbr(c, a).Y = 0

                    End If

                End If

                ' a follows b at an offset of 47, so b = 48 gives a = 1, and it is reset to 1
                ' before the next hour.
                a = a + 1

            Next b
            a = 1
        Next c

        '    Calcul des Coordonnees des Chiffres des lignes Horaires
        '    Sur le cartouche pour les Lignes normales
        upNHH = NbHeures
        ReDim NHH(upNHH)

        '        Calcul des coordonnees des extremites des chiffres
        '        des heures legales
        '"""""""""""""""""""""""""""""""""""""(PARTIE FINALE)"""""

        Dcl = JP_MAR_SEP * cMaE

        ' Every hour number here uses the single declination JP_MAR_SEP * cMaE set above. Heth is
        ' not recomputed in this loop; it keeps the value from row 96 of the previous loop, so
        ' that loop must run first.
        For c = 1 To NbHeures
            '        Correction du Temps Moyen en longitude reelle
            '        (Lg)
            HeureDemandée = ((DLH + 1500 * (c - 1)) / 1500) * 15

            Cor = LgCor * (180 / JP_Pi)

            If Math.Abs(Longitude) <= 0.17453292519943278 Then

                ' POUR LES PARAMETRES ENTIERS
                ' on applique la correction du Siècle Temps Moyen ET
                ' le Temps Degrés du paramètre EQUATION du
                ' Temps Moyen oour avoir le TEMPS MOYEN

                HeureLégDeg = Heth + Cor 'TEMPS MOYEN
                HeureCorrigée = HeureDemandée - HeureLégDeg

            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then HeureCorrigée = HeureDemandée - Heth

            '        Calcul de l'Hauteur d'Heures
            '        Calculs des Coordonnees des extremites des heures legales
            CotAnHo = 1 / Math.Tan(HeureCorrigée * JP_DDR)
            TanAtab = (CosLat) / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab)

            If Atab > 0 Then
                Atab = -(JP_Pi - Atab)
                Azimuth = JP_Pi - Atab
            End If
            If Atab > 0 Then Azimuth = Atab

            TotSst = AtSst - Atab

            XCSs = SousStyleinac * Math.Sin(TotSst)
            YCSs = SousStyleinac * Math.Cos(TotSst)

            ssom = CDbl(Math.Sqrt(Math.Pow(Math.Abs(XCSs), 2) + Math.Pow(StyleDroitinac, 2)))
            ATots = Math.Abs(Math.Atan(ssom / YCSs))

            If Math.Abs(PosStyleRécup - Azimuth) >= JP_Pi / 2 Then ATots = JP_Pi - ATots

            If CentrePosition = 2 Then Call abCENTREposition2() 'uniquement si le style est valide
            If CentrePosition = 3 Then Call abCENTREposition3() 'uniquement si le style est valide
            If CentrePosition = 4 Then Call abCENTREposition4() 'uniquement si le style est valide
            If CentrePosition = 5 Then Call abCENTREposition5() 'uniquement si le style est valide
            If CentrePosition = 6 Then Call abCENTREPosition6() 'uniquement si le style est valide
            If CentrePosition = 7 Then Call abCENTREposition7() 'uniquement si le style est valide
            If CentrePosition = 8 Then Call abCENTREposition8() 'uniquement si le style est valide

            If flagCalculRefusé = True Then Exit Sub

            KCsAg = CDbl(Math.Sqrt(Math.Pow(Math.Abs(XcentreINAC - xPA), 2) + (Math.Pow(Math.Abs(YcentreINAC - yPA), 2))))

            ATRbr = ATots - (Dcl) * (2 * (JP_Pi / 360))

            rrrSommet = (ssom * Math.Tan(ATRbr)) + (YCSs)

            xhhh = XcentreINAC + (rrrSommet * Math.Sin(Atab))
            yhhh = YcentreINAC + (rrrSommet * Math.Cos(Atab))

            '        Rejet des valeurs hors limites

            If xhhh <= -0.02 Or xhhh >= LargeurCadre + 0.02 Then

                NHH(c).x = 0
                NHH(c).y = 0

            End If
            If xhhh > -0.02 And xhhh < LargeurCadre + 0.02 Then
                ' CStr(HeureDemandée / 15) gives the hour as text, so 60 gives "4". Entries
                ' rejected on X keep Heure unset, and the Y tests set it to Nothing.
                NHH(c).Heure = CStr(HeureDemandée / 15)

                NHH(c).x = xhhh
                NHH(c).y = yhhh

                If yhhh > YSdC Then

                    NHH(c).Heure = Nothing
                    NHH(c).x = 0
                    NHH(c).y = 0

                End If

                If yhhh > HauteurTable Then

                    NHH(c).Heure = Nothing
                    NHH(c).x = 0
                    NHH(c).y = 0

                End If

                If yhhh < 0 Then

                    NHH(c).Heure = Nothing
                    NHH(c).x = 0
                    NHH(c).y = 0

                End If

            End If

        Next c

    End Sub

#End Region

End Class
