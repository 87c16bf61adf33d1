Imports System.Math
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    Private Sub NORDmatin_LimitesAziHt_cas7()

        ' The flag is cleared first, so the early exit below leaves it False.
        flagAzi_HT_Calculfait = False

        'vérifier sdbg+st/2<largeur de la table
        If SDbG + (St / 2) > LargeurTable Then
            Tx1 = "La distance au bord gauche de la table est trop grande." & vbCrLf & vbCrLf
            Tx1 &= "Afficher l'épure:" & vbCrLf
            Tx1 &= "<Dessiner la table>" & vbCrLf
            Tx1 &= "<Modifier les paramètres de la table>" & vbCrLf & vbCrLf
            Tx1 &= "Diminuer la distance au bord gauche ou diminuer" & vbCrLf
            Tx1 &= "la longueur du style et relancer le calcul." & vbCrLf
            MsgBox(Tx1, MsgBoxStyle.Critical, "Revoir la position ou la longueur du style.")
            Close()
            Exit Sub
        End If

        'déclinaison en degrés
        Dim dDeg As Double = RécupDécli * (180 / PI)           '48.6881379183011°
        angleDécli = -RécupDécli                            '-0.849865302537468 rad

        'détermination des distances gauche et droite auxquelles on va exclure(masquer) les azimuts éloignés
        If optXYStyleDroit.Checked Then
            ' The 0.01 margin excludes points that lie exactly on a table edge. If neither option
            ' is checked, the three distances keep their previous values.
            DistBD = LargeurTable - DistBG
            DstGauche = DistBG - 0.01
            DstDroite = DistBD - 0.01
        End If

        If optXYCentre.Checked Then
            DistBD = LargeurTable - (DistBG + Dltx)
            DstGauche = DistBG + Dltx - 0.01
            DstDroite = DistBD - 0.01
        End If
        ' The play-area edges are made relative to xSd and widened by 0.01, then clamped to the
        ' table distances. G is negative on the left.
        Dim G As Double = XminPlage - 0.01 - xSd
        Dim D As Double = XmaxPlage + 0.01 - xSd
        If G < -DstGauche Then G = -DstGauche
        If D > DstDroite Then D = DstDroite
        'angles limites (Est)     cf triangle rectangle dont un angle vaut l'angle inconnu----> Etude trigonométrique triangle rectangle
        aG = Atan(G / Sd) * (180 / PI)
        aD = Atan(D / Sd) * (180 / PI)

        'angles limites (Ouest)  cf triangle scalène dont un angle vaut l'angle inconnu----> Etude trigonométrique d'un triangle quelconque
        ' let me define θ=|Phi| =Angle polaire = latitude = angle du style à l'horizontale
        Phi = Abs(RécupLat)

        ' The PI/200 factor reads JP_JUIN in grads. Example: 26 grads ≈ 0.408 rad ≈ 23.4°.
        DécliSol = JP_JUIN * (PI / 200)

        ' If the Asin argument leaves [-1, 1], the result is NaN, and azGbis becomes NaN.
        Angle = Asin(Sin(Phi + DécliSol) - Cos(Phi + DécliSol) * Tan(Phi))    'angle inconnu du premier jour d'été   69.7154666017753 rad
        Angle = Angle * (180 / PI) + 1                        'en degrés +1°
        'angle du style sur le cadran +90 (=azimut : angle horizontal solaire)
        Angle = 90 + Angle                               'angle du style +90°
        azGbis = Round(Angle)

        'déclinaison en degrés + angle limite (Ouest)
        'azimut1: azG = 90 + d - aG   [90° =<angle du style+90° >=180°]
        'azimut2:      si   azG > 180° alors    celui-ci ne sera pas pris en compte -> on le soustrait à 180° pour (re)cadrer sur la table vers l'Ouest
        azG = (dDeg) - aG
        azD = (dDeg) - aD      'angle limite (Est)
        azG = Round(azG)
        azD = Round(azD)
        Tx1 = azD
        Tx2 = "° Est"

        Tx3 = azG
        Tx4 = "° Est"
        If azG = 180 Then
            Tx3 = azG
            Tx4 = "° Nord"
        End If

        'azimut2:      si   azG > 180° alors    celui-ci ne sera pas pris en compte -> on le soustrait à 180° pour (re)cadrer sur la table vers l'Ouest
        If azG > 180 Then
            Tx3 = " 180° Nord  et  " & 360 - azG
            Tx4 = "° Ouest"
        End If
        txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à " & Tx3 & Tx4
        ' This call reads azG, azD and azGbis, so it must follow their computation.
        NORDmatin_AZIMUTH_cas7()
    End Sub

    Private Sub NORDmatin_AZIMUTH_cas7()
        LimiteHt = HauteurTable - DistBH
        Dim x As Double
        Dim y As Double
        Dim j As Integer
        Dim cpt As Integer = 3                                    '3 1ères lignes pour le style(0,1) et la colonne des angles horaires(2)
        Dim nColAzDéb As Integer
        ' CInt and Round both round halves to even. With azG 94 and azD 19, this gives 7.5 → 8 and
        ' nD = Round(1.9)*10 = 20, so NColAzi is 9 and the columns are 20°, 30°, …, 100°.
        nColAzDéb = CInt((azG - azD) / 10)
        nD = CInt(Round(azD / 10) * 10)                            '-0.849865302537468 rad => 48.6881379183011°  => -50  par défaut
        NColAzi = nColAzDéb + 1                                             '0.849865302537468 rad => 48.6881379183011°  => -50  par défaut
        'angle du style +90°         donne l'angle horaire +12°  donne la position du style sur le cadran  vers 13h

        'Az =est en degré,
        'AziX= string de X avec 4 réels
        'AziY= string de Y avec 4 réels
        'Coté0= longueur à prendre en compte - Problème avec la formule d'où le n'importe quoi dans la feuille Matlab, doit normalement être égale à la longueur du style.
        'Pour avoir les azimuts suivants, il faut chercher dans Internet des tables horaires avec les azimuts.
        Dim Az As String
        Dim Tx As String
        Dim m As Integer

        upTBAzi = LHtMax + 4       '4 premières lignes 0 à 3
        ' The first dimension is fixed at 19, so NColAzi must stay at 19 or below, or the column
        ' loops index past the array. Row 3 holds Coté, row 4 holds CooX, and rows from 3 up also
        ' hold one CooY per degree of altitude.
        ReDim TBAzi(19, upTBAzi)
        ReDim TDAzi(19, 1)
        'cette valeur est ajustable...
        'Minutes.Minutes = 4 minutes pour 1° de longitude -> 120 minutes pour 120° d'amplitude (selon latitude, en très haute latitude lumière toute la journée(alors mettre la pour éviter un for infini
        Angle = nD   '-50
        For m = 1 To NColAzi
            TBAzi(m, 1).Aa = Angle         'exemple 48.6881379183011°
            Az = "° Est"
            Tx = "°E."
            TBAzi(m, 1).Azi = Angle & Az
            TDAzi(m, 1).Titre = Angle & Tx
            ' As in the range text, 180 is labelled North, and angles above 180 are labelled West
            ' as 360 - Angle, so 200 becomes 160° Ouest.
            If Angle = 180 Then
                Az = "° Nord"
                Tx = "°N."
                TBAzi(m, 1).Azi = (360 - Angle) & Az
                TDAzi(m, 1).Titre = (360 - Angle) & Tx
            End If
            'azimut2:      si   azG > 180° alors    celui-ci ne sera pas pris en compte -> on le soustrait à 180° pour (re)cadrer sur la table vers l'Ouest
            If Angle > 180 Then
                Az = "° Ouest"
                Tx = "°O."
                TBAzi(m, 1).Azi = (360 - Angle) & Az
                TDAzi(m, 1).Titre = (360 - Angle) & Tx
            End If
            'X à l'estime
            x = (-(Tan(Angle * (PI / 180) + angleDécli) * Sd))
            TBAzi(m, 3).Coté = (Sd / Cos(Angle * (PI / 180) + angleDécli))
            If optXYCentre.Checked Then x = x + Dltx
            TBAzi(m, 4).CooX = x
            TBAzi(m, 2).AziX = "x= " & Format(x, "#0.0000")
            If optXYStyleDroit.Checked Then
                ' Clearing Coté to 0 makes every y of that column 0 in the next loop, and the
                ' empty Azi turns its text into "--". In style-right mode the edges are strict. In
                ' centre mode they are inclusive and shifted by Dltx.
                If TBAzi(m, 4).CooX > CSng(DistBD) Or TBAzi(m, 4).CooX < CSng(-DistBG) Then 'pour le style D (if condition pour n'avoir que des valeurs entre G(xMin/2ème échéance) et D(xMax)
                    TBAzi(m, 1).Azi = vbNullString
                    TDAzi(m, 1).Titre = vbNullString
                    TBAzi(m, 3).Coté = 0
                    TBAzi(m, 4).CooX = 0
                    TBAzi(m, 2).AziX = "     --     "         '11.7881293987276" exactement.. pour la table par défaout donc > DistBD garder la valeur de DistBD sinon 10.46..
                End If
            End If
            If optXYCentre.Checked Then
                If TBAzi(m, 4).CooX >= CSng(DistBD + Dltx) Or TBAzi(m, 4).CooX <= CSng(-DistBG + Dltx) Then 'pour le style C
                    TBAzi(m, 1).Azi = vbNullString
                    TDAzi(m, 1).Titre = vbNullString
                    TBAzi(m, 3).Coté = 0
                    TBAzi(m, 4).CooX = 0
                    TBAzi(m, 2).AziX = "     --     "         '11.7881293987276" exactement.. pour la table par défaout donc > DistBD garder la valeur de DistBD sinon 10.46..
                End If
            End If
            Angle = Angle + 10
        Next
        'Y à l'estime
        For j = 1 To upTBAzi - 3        '60-3=57
            Lim = 0                   'Lim            somme
            TBAzi(1, j).Aa = j        'TBAzi(1, j).Aa fait le lien avec TBHt()(à partir de 52 °Est par défaut et SD standard avec hauteur=LHt)
            For m = 1 To NColAzi
                ' The altitude in degrees is cpt-3, which is j-1. Example: with Coté 10 at 10°, y
                ' = -1.763.
                y = TBAzi(m, 3).Coté * -Tan((cpt - 3) * (PI / 180))
                If optXYCentre.Checked Then y = y - Dlty
                TBAzi(m, cpt).CooY = y
                TBAzi(m, cpt).AziY = Format(y, "#0.0000")
                If TBAzi(m, 1).Azi = vbNullString Then
                    TBAzi(m, cpt).AziY = "     --     "
                End If
                ' Hidden points are set to y = 0 before they are added to Lim, so only visible
                ' points count in the row sum.
                If optXYStyleDroit.Checked And y - Dlty < YminPlage Then
                    y = 0
                    TBAzi(m, cpt).CooY = 0
                    TBAzi(m, cpt).AziY = "     --     "
                End If
                If optXYCentre.Checked And y < YminPlage Then
                    y = 0
                    TBAzi(m, cpt).CooY = 0
                    TBAzi(m, cpt).AziY = "     --     "
                End If
                If y < -LimiteHt Then
                    y = 0
                    TBAzi(m, cpt).CooY = 0
                    TBAzi(m, cpt).AziY = "     --     "
                End If
                If TBAzi(m, cpt).AziY <> "     --     " Then Lim = Lim + y
            Next
            ' Trimming starts only after row 4. If all visible y values at one altitude sum to
            ' zero, no column shows a point there, so higher altitudes are dropped.
            If j > 4 Then
                If Lim = 0 Then
                    upTBAzi = j + 2
                    ' ReDim Preserve can only resize the last dimension, so the table keeps its 20
                    ' columns and loses every altitude row after j+2. Every later loop bound reads
                    ' the reduced upTBAzi.
                    ReDim Preserve TBAzi(19, upTBAzi)
                    Exit For
                End If
            End If
            cpt += 1
        Next

        For m = Max(1, CInt((azG - azGbis) / 10) + 2) To NColAzi
            TBAzi(m, 3).CooY = 0
            TBAzi(m, 3).AziY = "     --     "
        Next

        ' The filter reads x from row 4. Only afterwards does row 3 get its x, so row 3 ends up
        ' holding a complete point.
        NORDmatin_AZIMUTHfiltre_cas7()

        For m = 1 To NColAzi
            TBAzi(m, 3).CooX = TBAzi(m, 4).CooX
        Next

        flagAzimut = True
        GrilleAzimut()
        NORDmatin_AZIMUTHdessin_cas7()
    End Sub

    Private Sub NORDmatin_AZIMUTHfiltre_cas7()
        Dim nHt As Integer
        Dim nAz As Integer
        Dim a As Integer
        Dim XAzi As Single
        Dim YAzi As Single

        Dim x0 As Single
        Dim y0 As Single
        Dim x1 As Single
        Dim y1 As Single
        Dim yHt As Double
        Dim a1 As Double
        Dim a2 As Double

        '*******************************Traitement si courbe en U ou en M******************************************************

        flagCourbeInverse = False
        If upTA Then
            For a = 0 To upTA - 1
                '*******************************Points de la courbe********************************************************
                x0 = TA(a).X
                y0 = TA(a).Y
                x1 = TA(a + 1).X
                y1 = TA(a + 1).Y
                '********Condition avec point Haut(Zénith) ou point bas(azimut minuit incluses(''facilite la lecture''),
                'and point(maxabo/max hauteur) sommet selon G(-) ou D(+), car Azimuts prioritaires à l'ombre(Azi=0 ⤸)*****************
                If (x1 = 0 And y1 = 0) Then Exit For
                For nHt = 0 To upTBAzi
                    For nAz = 1 To NColAzi
                        ' flagCourbeInverse is reset before this pass and recomputed further
                        ' down.
                        If Not flagCourbeInverse Then
                            If optXYStyleDroit.Checked Then
                                ' In style-right mode the table coordinates are shifted by Dltx
                                ' and Dlty to match the curve coordinates. In centre mode they
                                ' already match.
                                XAzi = TBAzi(nAz, 4).CooX + CSng(Dltx)
                                YAzi = TBAzi(nAz, nHt).CooY - CSng(Dlty)
                            End If
                            If optXYCentre.Checked Then
                                XAzi = TBAzi(nAz, 4).CooX
                                YAzi = TBAzi(nAz, nHt).CooY
                            End If
                            If YAzi <= y0 And YAzi >= y1 Then
                                If XAzi >= x0 Then

                                    'toujours bon (RUBANT)
                                    a1 = Atan((x1 - x0) / (y0 - y1))
                                    a2 = Atan((XAzi - x0) / (y0 - YAzi))
                                    If a2 > a1 Then
                                        TBAzi(nAz, nHt).CooY = 0
                                        TBAzi(nAz, nHt).AziY = "     --     "
                                    End If
                                End If
                            End If
                            ' Points to the right of and above the December point are always
                            ' hidden.
                            If XAzi > xDécembre And YAzi > yDécembre Then
                                TBAzi(nAz, nHt).CooY = 0
                                TBAzi(nAz, nHt).AziY = "     --     "
                            End If
                        End If
                    Next
                Next
            Next
        End If

        '*********************************************************************************************
        'Année courte --> Azimut MINMINI 23h56mn obtenu bien avant celui du milieu du Jour Minuit
        '*********************************************************************************************
        'Les courbes du style droit et du style centré se font toutes les 2
        '**********************************************************************************************

        flagCourbeInverse = False                                'sert de flag dans le filtrage des azimuts(pour matérialiser le passage de l'été)
        ' This finds the first segment of TG where y rises, which is the lowest point of the
        ' curve, and keeps its x in InversionETEx. If y never rises, the flag stays False and the
        ' non-inverted pass below runs instead.
        For a = 0 To upTG - 1  '601  Tant qu'on est pas au dernier point
            '*******************************Points de la courbe lue à l'envers donc haut/bas inversés et G/D inversé********************************************************
            y0 = TG(a).Y
            x1 = TG(a + 1).X
            y1 = TG(a + 1).Y
            If x1 = 0 And y1 = 0 Then Exit For
            If y1 > y0 Then
                InversionETEx = TG(a).X             '-0.223067804709766 au point le plus bas de la parabole
                flagCourbeInverse = True
                Exit For
            End If
        Next
        '******************Condition avec point Haut(Zénith) ou point bas(azimut minuit incluses(''facilite la lecture''),
        'and point(maxabo/max hauteur) sommet selon G(-) ou D(+), car Azimuts prioritaires à l'ombre(Azi=0 ⤸)*****************

        If flagCourbeInverse Then
            For a = 0 To upTG - 1
                x0 = TG(a).X
                y0 = TG(a).Y                                '3 4 5 haut/bas/haut
                x1 = TG(a + 1).X
                y1 = TG(a + 1).Y
                If x1 = 0 And y1 = 0 Then Exit For

                For nHt = upTBAzi To 0 Step -1
                    For nAz = 1 To NColAzi

                        If optXYStyleDroit.Checked Then
                            XAzi = TBAzi(nAz, 4).CooX + CSng(Dltx)
                            YAzi = TBAzi(nAz, nHt).CooY - CSng(Dlty)
                        End If
                        If optXYCentre.Checked Then
                            XAzi = TBAzi(nAz, 4).CooX
                            YAzi = TBAzi(nAz, nHt).CooY
                        End If

                        ' Descending segments are tested only to the right of InversionETEx, and
                        ' rising segments only to its left, so each half of the curve masks its
                        ' own side.
                        If y0 >= y1 Then 'si y0=150 et y1=29 voir si 0>=29 donc point haut vers point haut avant bas
                            If XAzi >= InversionETEx Then
                                If YAzi <= y0 And YAzi >= y1 Then
                                    If x0 < x1 Then
                                        If XAzi <= x1 Then
                                            a1 = Atan((x1 - x0) / (y0 - y1))
                                            a2 = Atan((XAzi - x0) / (y0 - YAzi))
                                            If a2 < a1 Then
                                                TBAzi(nAz, nHt).CooY = 0
                                                TBAzi(nAz, nHt).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                    If x0 >= x1 Then
                                        If XAzi <= x0 Then
                                            a1 = Atan((x0 - x1) / (y0 - y1))
                                            a2 = Atan((x0 - XAzi) / (y0 - YAzi))
                                            If a2 > a1 Then
                                                TBAzi(nAz, nHt).CooY = 0
                                                TBAzi(nAz, nHt).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                                If XAzi <= xJuin And YAzi > yJuin Then
                                    TBAzi(nAz, nHt).CooY = 0
                                    TBAzi(nAz, nHt).AziY = "     --     "
                                End If
                            End If
                        End If
                        If y0 < y1 Then                                             'si y0=54.5 et y1=150 voir si 54.5<150 donc soit point bas vers point haut et point bas vers point bas
                            If XAzi <= InversionETEx Then
                                If YAzi >= y0 And YAzi < y1 Then
                                    If x0 >= x1 Then
                                        If XAzi >= x1 Then
                                            a1 = Atan((y1 - y0) / (x0 - x1))
                                            a2 = Atan((YAzi - y0) / (x0 - XAzi))
                                            If a2 < a1 Then
                                                TBAzi(nAz, nHt).CooY = 0
                                                TBAzi(nAz, nHt).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                    If x0 < x1 Then
                                        If XAzi >= x0 Then
                                            a1 = Atan((x1 - x0) / (y1 - y0))
                                            a2 = Atan((XAzi - x0) / (YAzi - y0))
                                            If a2 < a1 Then
                                                TBAzi(nAz, nHt).CooY = 0
                                                TBAzi(nAz, nHt).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                                If YAzi > JuinY Then
                                    TBAzi(nAz, nHt).CooY = 0
                                    TBAzi(nAz, nHt).AziY = "     --     "
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        End If

        '*************************************************************************************************************************
        'Année longue --> 'MINI' 23h56mn vers 00h04mn vers 0 h06mn passage vers l'Est jusqu'à 19h54mn voir 20 h06mn - Azimuts de Minuit toute l'année
        '*************************************************************************************************************************
        'Toutes les courbes se font toutes les unes...

        If Not flagCourbeInverse Then
            For a = 0 To upTG - 1
                x0 = TG(a).X
                y0 = TG(a).Y    '3 2 1 haut/bas/haut
                x1 = TG(a + 1).X
                y1 = TG(a + 1).Y
                If x1 = 0 And y1 = 0 Then Exit For

                For nHt = upTBAzi To 0 Step -1
                    For nAz = 1 To NColAzi         'pour les points des azimuts à calculer en X et Y 
                        If optXYStyleDroit.Checked Then
                            XAzi = TBAzi(nAz, 4).CooX + CSng(Dltx)
                            YAzi = TBAzi(nAz, nHt).CooY - CSng(Dlty)
                        End If
                        If optXYCentre.Checked Then
                            XAzi = TBAzi(nAz, 4).CooX
                            YAzi = TBAzi(nAz, nHt).CooY
                        End If
                        If YAzi <= y0 And YAzi >= y1 Then
                            If x0 < x1 Then
                                If XAzi <= x1 Then
                                    a1 = Atan((x1 - x0) / (y0 - y1))
                                    a2 = Atan((XAzi - x0) / (y0 - YAzi))
                                    If a2 < a1 Then
                                        TBAzi(nAz, nHt).CooY = 0
                                        TBAzi(nAz, nHt).AziY = "     --     "
                                    End If
                                End If
                            End If
                            If x0 >= x1 Then
                                If XAzi <= x0 Then
                                    a1 = Atan((x0 - x1) / (y0 - y1))
                                    a2 = Atan((x0 - XAzi) / (y0 - YAzi))
                                    If a2 > a1 Then
                                        TBAzi(nAz, nHt).CooY = 0
                                        TBAzi(nAz, nHt).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If

                        If XAzi <= xJuin And YAzi > yJuin Then
                            TBAzi(nAz, nHt).CooY = 0
                            TBAzi(nAz, nHt).AziY = "     --     "
                        End If                                              '''Pour ne pas écrire dans la partie en dessous Ht basse car le style si Long peut franchir TG
                        ' Points to the left of and below the June point are hidden as well, in
                        ' addition to those above it.
                        If XAzi < JuinX And YAzi < JuinY Then
                            TBAzi(nAz, nHt).CooY = 0
                            TBAzi(nAz, nHt).AziY = "     --     "
                        End If

                    Next
                Next
            Next
        End If

        '''dans les années longues quand on a que 'No Value  dans la courbe (ie derniers points + infinis) le "point hauts BAS"" ne sont plus highlight afficher "--" dans les colonnes jusqu'aux points hauts pour cacher restes fauds azimuts.
        For nAz = 1 To NColAzi                          'boucles pour les points des azimuts à calculer en X et Y
            For nHt = 0 To 2                         'boucles pour avoir tous les "NoValue" values
                ' This branch is taken only when row 0 has a nonzero CooY. At most one dash is
                ' copied one row down per column.
                If TBAzi(nAz, 0).CooY Then
                    If TBAzi(nAz, nHt + 1).AziY = "     --     " Then
                        TBAzi(nAz, nHt).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next
            ' The bound stops at upTBAzi-2 so that nHt+2 stays inside the array. A single visible
            ' point between two hidden ones is hidden too, at most once per column.
            For nHt = 0 To upTBAzi - 2           'enlève les erreurs dues au étoiles des haut/bas non marquées par highlight (?haut fixe, haut=transition(bas avant haut ou haut avant bas, bas)
                If TBAzi(nAz, nHt).AziY = "     --     " Then
                    If Not TBAzi(nAz, nHt + 1).CooY = 0 Then
                        If TBAzi(nAz, nHt + 2).AziY = "     --     " Then
                            TBAzi(nAz, nHt + 1).CooY = 0
                            TBAzi(nAz, nHt + 1).AziY = "     --     "
                            Exit For
                        End If
                    End If
                End If
            Next
        Next
        '******************Condition sur les limites******************************************************

        For nHt = 0 To upTBAzi
            For nAz = 1 To NColAzi
                If optXYStyleDroit.Checked Then
                    XAzi = TBAzi(nAz, 4).CooX + CSng(Dltx)
                    YAzi = TBAzi(nAz, nHt).CooY - CSng(Dlty)
                End If
                If optXYCentre.Checked Then
                    XAzi = TBAzi(nAz, 4).CooX
                    YAzi = TBAzi(nAz, nHt).CooY
                End If
                ' This runs last, so the radius limit LimRDec applies after all curve masking.
                ' Every point farther than LimRDec from the origin is hidden.
                yHt = Sqrt(Abs(XAzi ^ 2) + Abs(YAzi ^ 2))
                If yHt > LimRDec Then
                    TBAzi(nAz, nHt).CooY = 0
                    TBAzi(nAz, nHt).AziY = "     --     "
                End If
            Next
        Next
    End Sub
    Private Sub NORDmatin_AZIMUTHdessin_cas7()
        Dim m As Integer
        Dim n As Integer
        Dim i As Integer
        Dim YMoy As Single

        'dessin et positonnement des lignes d'Azimut.
        Dim h1 As Single = uTCx * 2
        Dim h2 As Single = uTCx * 4
        Dim h3 As Single = uTCx * 5

        'Dessin des lignes d'azimut
        upDAzi = upTBAzi
        ' i runs from 1 to upDAzi-2, so DAzi row i holds table row i+2.
        ReDim DAzi(NColAzi, upDAzi)
        i = 1
        Dim AuSD As Integer
        Dim TitleLength As Single
        If optXYStyleDroit.Checked Then
            For n = 3 To upDAzi
                For m = 1 To NColAzi
                    'Azimut(m,n) ayant au moins une valeur c'est à dire que ça marche ... donc faire cote pour l'affichage de ligne d'azimut différent du pour celui des points ci-dessous.
                    DAzi(m, i).R = h1
                    DAzi(m, i).X = TBAzi(m, 4).CooX - (h1 / 2)
                    DAzi(m, i).Y = TBAzi(m, n).CooY + (h1 / 2)

                    If TBAzi(m, n).CooY = 0 Or TBAzi(m, n).CooY = 0 Then
                        ' Hidden markers are not removed. They are moved three table widths off
                        ' the drawing.
                        DAzi(m, i).X = -LargeurTable * 3
                    End If


                    ' For n of 4 or more, row n-3 holds Aa = n-3, which is the altitude of row n.
                    ' Example: Aa 15 gives a fractional part of 0.5 and the medium marker h2. Aa
                    ' 20 gives 0 and the large marker h3. Any other altitude keeps the small
                    ' marker h1.
                    If TBAzi(1, n - 3).Aa / 10 - Truncate(TBAzi(1, n - 3).Aa / 10) = 0.5 Then
                        DAzi(m, i).R = h2
                        DAzi(m, i).X = TBAzi(m, 4).CooX - (h2 / 2)
                        DAzi(m, i).Y = TBAzi(m, n).CooY + (h2 / 2)

                        If TBAzi(m, n).CooY = 0 Then
                            DAzi(m, i).Y = -HauteurTable * 3
                        End If
                    End If

                    If (TBAzi(1, n - 3).Aa / 10 - Truncate(TBAzi(1, n - 3).Aa / 10) = 0) Then
                        DAzi(m, i).R = h3
                        DAzi(m, i).X = TBAzi(m, 4).CooX - (h3 / 2)
                        DAzi(m, i).Y = TBAzi(m, n).CooY + (h3 / 2)

                        If TBAzi(m, n).CooY = 0 And (n > 3 Or TBAzi(m, 4).CooY = 0) Then
                            DAzi(m, i).Y = -HauteurTable * 3
                        End If
                    End If
                Next
                i = i + 1
            Next

            ' The label is centred on the column and placed 20 uTCy above its first visible point.
            ' Example: "40°E." has 5 characters and is shifted 10 uTCx to the left.
            For m = 1 To NColAzi
                For n = 3 To upDAzi
                    If Not TBAzi(m, n).CooY = 0 Then
                        AuSD = Len(TDAzi(m, 1).Titre)
                        TitleLength = AuSD
                        TDAzi(m, 1).pAzX = TBAzi(m, 4).CooX - ((TitleLength / 2) * 4 * uTCx)
                        TDAzi(m, 1).pAzY = TBAzi(m, n).CooY + (20 * uTCy)
                        Exit For
                    End If
                Next
            Next

            'pour effacer les textes des colonnes peu '' sur '' la table dans les années cours
            For m = 1 To NColAzi    'boucle entre chaque lignes Azimut
                YMoy = 0
                For n = 3 To upDAzi
                    YMoy += TBAzi(m, n).CooY
                Next
                ' A column whose y values sum to zero has nothing on the table, so its title and
                ' position are cleared.
                If YMoy = 0 Then
                    TDAzi(m, 1).Titre = vbNullString
                    TDAzi(m, 1).pAzX = 0
                    TDAzi(m, 1).pAzY = 0
                End If
            Next
        End If

        If optXYCentre.Checked Then
            For n = 3 To upDAzi
                For m = 1 To NColAzi
                    'Azimut(m,n) ayant au moins une valeur c'est à dire que ça marche ... donc faire cote pour l'affichage de ligne d'azimut différent du pour celui des points ci-dessous.
                    DAzi(m, i).R = h1
                    DAzi(m, i).X = TBAzi(m, 4).CooX - (h1 / 2)
                    DAzi(m, i).Y = TBAzi(m, n).CooY + (h1 / 2)

                    If TBAzi(m, n).AziY = "     --     " Then
                        DAzi(m, i).X = -LargeurTable * 3
                    End If


                    If TBAzi(1, n - 3).Aa / 10 - Truncate(TBAzi(1, n - 3).Aa / 10) = 0.5 Then
                        DAzi(m, i).R = h2
                        DAzi(m, i).X = TBAzi(m, 4).CooX - (h2 / 2)
                        DAzi(m, i).Y = TBAzi(m, n).CooY + (h2 / 2)

                        If TBAzi(m, n).AziY = "     --     " Then
                            DAzi(m, i).X = -LargeurTable * 3
                        End If
                    End If

                    If (TBAzi(1, n - 3).Aa / 10 - Truncate(TBAzi(1, n - 3).Aa / 10) = 0) Then
                        DAzi(m, i).R = h3
                        DAzi(m, i).X = TBAzi(m, 4).CooX - (h3 / 2)
                        DAzi(m, i).Y = TBAzi(m, n).CooY + (h3 / 2)

                        If TBAzi(m, n).AziY = "     --     " Then
                            DAzi(m, i).X = -LargeurTable * 3
                        End If
                    End If
                Next
                i = i + 1
            Next

            For m = 1 To NColAzi
                For n = 3 To upDAzi
                    If Not TBAzi(m, n).CooY = 0 Then
                        AuSD = Len(TDAzi(m, 1).Titre)
                        TitleLength = AuSD
                        TDAzi(m, 1).pAzX = TBAzi(m, 4).CooX - ((TitleLength / 2) * 4 * uTCx)
                        TDAzi(m, 1).pAzY = TBAzi(m, n).CooY + (20 * uTCy)
                        Exit For
                    End If
                Next
            Next

            'pour effacer les textes des colonnes peu '' sur '' la table dans les années cours
            For m = 1 To NColAzi    'boucle entre chaque lignes Azimut
                YMoy = 0
                For n = 3 To upDAzi
                    YMoy += TBAzi(m, n).CooY
                Next
                If YMoy = 0 Then
                    TDAzi(m, 1).Titre = vbNullString
                    TDAzi(m, 1).pAzX = 0
                    TDAzi(m, 1).pAzY = 0
                End If
            Next
        End If

        flagCHAzi = True
        ' flagAzimutHauteur is set only when the height table is already done.
        If flagCHHauteur Then flagAzimutHauteur = True
    End Sub
End Class
