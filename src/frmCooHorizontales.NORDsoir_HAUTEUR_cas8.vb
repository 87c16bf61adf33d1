Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form


    Private Sub NORDsoir_HAUTEUR_cas8()
        '---------------------------------

        'affichage des Hauteurs en mode COURBES pour NORD Soir HAUTEUR cas 11
        '--------------------------------------------------------------------
        ' à n Plages d'affichage et 1 ou 2 heures avant partie ombragée
        '--------------------------------------------------------------

        Dim Ch As String = "Ht. = ", Deg As String = "°"
        Dim azLieu As String
        Dim i As Integer, j As Integer, k As Integer, d As Integer
        Dim f As Integer 'calcul
        Dim Y As Double, X As Double 'calcul

        'boolean
        Dim flag As Boolean


        '/// Calculs \\\
        nD = CInt(azD - azG) + 1
        k = 0
        ' LHtMax=45 gives 5 curves: 0°, 10°, 20°, 30° and 40°.
        NColHaut = CInt(Fix(LHtMax / 10)) + 1
        LimiteHt = HauteurTable - DistBH 'MODIF 03/02/2014

        'Dimensionnement du tableau
        upTBHt = nD - 1
        ' The first index is the height curve and the second is the azimuth step. Row 1 also holds
        ' each step's azimuth data: Azi, Aa, Coté and CooX. With azG=120 and azD=150, nD is 31 and
        ' the steps run from 0 to 30.
        ReDim TBHt(NColHaut + 1, upTBHt)

        'Titre colonne
        For i = 1 To NColHaut
            TBHt(1, i).Hteur = Ch & (i - 1) * 10 & Deg
        Next

        'Titre ligne
        For j = 0 To upTBHt
            Angle = CInt(Math.Abs(azG) + j)
            azLieu = "° Ouest"
            TBHt(1, j).Azi = Angle & azLieu
            If Angle = 180 Then azLieu = "° Nord" : TBHt(1, j).Azi = (360 - Angle) & azLieu
            ' Values above 180 are shown as east angles, so 200 becomes "160° Est".
            If Angle > 180 Then azLieu = "° Est" : TBHt(1, j).Azi = (360 - Angle) & azLieu
            TBHt(1, j).Aa = Angle

            ' Here 0.01745... is π/180. X is the offset along the table at distance Sd. Coté is
            ' the slant length from the style foot, and each height's Y is Coté times -tan(h). For
            ' example, Sd=10 and a zero angle give X=0 and Coté=10, and then 10° gives Y=-1.763.
            X = Math.Tan((Angle * JP_DDR) - angleDécli) * Sd
            TBHt(1, j).Coté = Sd / Math.Cos((Angle * JP_DDR) - angleDécli)
            If optXYCentre.Checked Then X = X - Dltx
            TBHt(1, j).CooX = CSng(X)
            TBHt(1, j).HtX = Format(X, "#0.0000")

            'données hors STYLE DROIT
            If optXYStyleDroit.Checked Then
                If TBHt(1, j).CooX > CSng(DistBD) _
                    Or TBHt(1, j).CooX < CSng(-DistBG) _
                Then
                    TBHt(1, j).Azi = Nothing : TBHt(1, j).Aa = Nothing
                    TBHt(1, j).Coté = Nothing
                    TBHt(1, j).CooX = Nothing : TBHt(1, j).HtX = "     --     "
                End If
            End If
            'données hors AXES
            If optXYCentre.Checked Then
                ' In this mode a point exactly on an edge is dropped, while the style-droit test
                ' above keeps it.
                If TBHt(1, j).CooX >= CSng(DistBD - Dltx) _
                    Or TBHt(1, j).CooX <= CSng(-DistBG - Dltx) _
                Then
                    TBHt(1, j).Azi = Nothing : TBHt(1, j).Aa = Nothing
                    TBHt(1, j).Coté = Nothing
                    TBHt(1, j).CooX = Nothing : TBHt(1, j).HtX = "     --     "
                End If
            End If
        Next

        'Récup des valeurs
        For i = 1 To NColHaut
            For j = 0 To upTBHt
                ' k runs in step with i - 1, so curve i is the height (i-1)*10°. k is reused
                ' later, so it must be reset to 0 before this loop.
                Y = TBHt(1, j).Coté * -Math.Tan((k * 10) * JP_DDR)
                If optXYCentre.Checked Then Y = Y - Dlty 'MODIF 03/02/2014

                TBHt(i, j).CooY = CSng(Y)
                TBHt(i, j).HtY = Format(Y, "#0.0000")
                If TBHt(1, j).Azi = Nothing Then TBHt(i, j).HtY = "     --     "
                'données hors STYLE DROIT
                If optXYStyleDroit.Checked And ((Y - Dlty) < YminPlage) Then
                    TBHt(i, j).CooY = Nothing : TBHt(i, j).HtY = "     --     "
                End If

                'données hors AXES   MODIF 03/02/2014
                If optXYCentre.Checked And Y < YminPlage Then
                    TBHt(i, j).CooY = Nothing : TBHt(i, j).HtY = "     --     "
                End If
                ' LimiteHt is the table height minus DistBH. A Y below -LimiteHt lies past the
                ' lower table edge.
                If Y < -LimiteHt Then
                    TBHt(i, j).CooY = Nothing : TBHt(i, j).HtY = "     --     "
                End If

            Next
            k = k + 1
        Next

        '----- AzDbis -----
        If azD < azGbis Then
            ' Only curve 1 (0°) is blanked here. The other curves keep their values.
            For j = CInt(AzDbis - azG) + 1 To upTBHt
                TBHt(1, j).HtY = "     --     "
            Next
        End If


        '/// FILTRE \\\
        NORDsoir_HAUTEURfiltre_cas8()


        '/// DessinTitreHaut \\\
        If FlagCourbeInverse = False Then
            upTiDHaut = NColHaut
            ReDim TiDHaut(1, upTiDHaut)
            ' Curve 1 (0°) never receives a title.
            For i = 2 To NColHaut
                d = 0 : f = 0
                'Sélection des valeurs pour le titre
                For j = 0 To upTBHt
                    If TBHt(i, j).HtY <> "     --     " Then d = j : Exit For
                Next
                For j = upTBHt To 0 Step -1
                    If TBHt(i, j).HtY <> "     --     " Then f = j : Exit For
                Next
                ' This also triggers when only one point is visible. Exit For stops the loop, so
                ' this curve and every higher curve get no title.
                If d = f Then Exit For 'MODIF 23/12/2014
                'j/2 le titre dans la courbe
                j = CInt((f + d) / 2 - (f - d) / 3)

                ' The index above puts the title one third of the span to the left of the middle.
                ' With d=4 and f=22 it gives 13 - 6 = 7. CInt rounds .5 to the even value.
                TiDHaut(1, i).Titre = "+ " & (i - 1) * 10 & "°"
                TiDHaut(1, i).X = TBHt(1, j).CooX
                Y = TBHt(i, j).CooY
                'données hors courbe
                If Y = 0 Then TiDHaut(1, i).Titre = Nothing
                'données inverses
                If Y < -LimiteHt Then Y = Y * 2 'MODIF 03/02/2014
                ' A removed point reads back as 0, which is why a title with Y = 0 is dropped. A Y
                ' below -LimiteHt is doubled, so -12 becomes -24.
                TiDHaut(1, i).Y = CSng(Y)
            Next
        End If
        If FlagCourbeInverse Then
            upTiDHaut = NColHaut
            ReDim TiDHaut(2, upTiDHaut)
            For i = 2 To NColHaut
                'récup des valeurs Partie INVERSE au-dessus
                For j = 0 To upTBHt
                    ' flag is declared once for the whole routine. An upper part that runs to the
                    ' last step is closed just after this loop, so no curve starts with flag set.
                    If flag = False Then
                        ' Adding 1 to j inside the For loop skips the next step, so the end search
                        ' cannot start on the first visible point.
                        If TBHt(i, j).HtY <> "     --     " Then d = j : j = j + 1 : flag = True ' j/2
                    End If
                    If flag = True AndAlso j <= upTBHt Then
                        ' k keeps the step where the upper part ended. The backward search for the
                        ' lower part stops at k, so the two titles never take their points from
                        ' the same stretch.
                        If TBHt(i, j).HtY = "     --     " And TBHt(i, j - 1).HtY <> "     --     " Then f = j - 1 : flag = False : k = j : Exit For 'MODIF 05/01/2019
                    End If
                Next
                If flag Then f = upTBHt : k = upTBHt + 1 : flag = False

                'titre Partie INVERSE au-dessus j/2 dans la courbe
                j = CInt((f + d) / 2)

                TiDHaut(1, i).Titre = "+ " & (i - 1) * 10 & "°"
                TiDHaut(1, i).X = TBHt(1, j).CooX
                Y = TBHt(i, j).CooY
                'données hors courbe
                If Y = 0 Then TiDHaut(1, i).Titre = Nothing
                'données inverses
                If Y < -LimiteHt Then Y = Y * 2 'MODIF 03/02/2014
                TiDHaut(1, i).Y = CSng(Y)

                'récup des valeurs Partie Normale en-dessous
                For j = upTBHt To k Step -1
                    If flag = False Then
                        If TBHt(i, j).HtY <> "     --     " Then f = j : j = j - 1 : flag = True ' j/2
                    End If
                    If flag = True AndAlso j < upTBHt Then
                        If TBHt(i, j).HtY = "     --     " And TBHt(i, j + 1).HtY <> "     --     " Then d = j + 1 : flag = False : Exit For
                    End If
                Next

                'titre Partie Normale en-dessous j/2 dans la courbe
                j = CInt((f + d) / 2)

                TiDHaut(2, i).Titre = "+ " & (i - 1) * 10 & "°"
                TiDHaut(2, i).X = TBHt(1, j).CooX
                Y = TBHt(i, j).CooY
                'données hors courbe
                If Y = 0 Then TiDHaut(2, i).Titre = Nothing
                'données inverses
                If Y < -LimiteHt Then Y = Y * 2 'MODIF 03/02/2014
                TiDHaut(2, i).Y = CSng(Y)

                ' The second title is dropped if the lower part shrank to one step, or if it lands
                ' on the same X as the first title.
                If f = d Then TiDHaut(2, i).Titre = Nothing
                If TiDHaut(1, i).X = TiDHaut(2, i).X Then TiDHaut(2, i).Titre = Nothing

            Next
        End If


        '/// Flag noms de points \\\
        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False
        ' The calculation routine resets this flag to False, and it is set to True only after the
        ' tables have been built.
        flagAzi_HT_Calculfait = True


        '/// Dessin grille \\\
        GrilleHauteur()


        '/// Dessin Courbes \\\
        NORDsoir_HAUTEURdessin_cas8()

    End Sub
    Private Sub NORDsoir_HAUTEURfiltre_cas8()
        '-------------------------------------

        'filtre courbes pour affichage des Hauteurs en mode COURBES pour NORD
        'Soir HAUTEUR cas 11 Partie à calculer et dessin
        '-----------------------------------------------
        'inversion - filtre mur Est (à partir de 1 à 2 heures avant - voir TG - )
        '------------------------------------------------------------------------

        'Partie Hauteur seulement (filtre "pour Azimuth" dans une sub à part)


        Dim d As Integer, e As Integer, k As Integer
        Dim i As Integer, j As Integer
        Dim h As Double
        Dim d1 As Single, f1 As Single, e1 As Single, g1 As Single
        Dim xPt As Single, yPt As Single
        Dim angleG1 As Double, angleD1 As Double


        '/// NORMAL \\\
        For k = 0 To upTA - 1

            ' TA is read as consecutive point pairs. A pair whose second point is (0,0) ends the
            ' list.
            d1 = TA(k).X
            e1 = TA(k).Y
            f1 = TA(k + 1).X
            g1 = TA(k + 1).Y
            '--- arrêt si point sans coordonnées
            If f1 = 0 And g1 = 0 Then
                Exit For
            End If

            '--- OK texte non inversé----------------------------------------------------------
            If e1 <= g1 Then   '--- si pas inversion (si pas de Palier)
                If d1 <= f1 Then   '--- pas utile si point 1 (départ) Est et point 2 (arrivée) Ouest
                    'Boucles sur les valeurs du tableau
                    For d = upTBHt To 0 Step -1
                        'Boucles sur les courbes (i)
                        For e = 1 To NColHaut

                            ' In style-droit mode, Dltx and Dlty are subtracted so that the points
                            ' can be compared with TA and TG in the same frame.
                            If optXYStyleDroit.Checked Then xPt = TBHt(1, d).CooX - CSng(Dltx) : yPt = TBHt(e, d).CooY - CSng(Dlty)
                            If optXYCentre.Checked Then xPt = TBHt(1, d).CooX : yPt = TBHt(e, d).CooY

                            '-ON enlève les valeurs à droite à partir de PtsHtx
                            If yPt >= e1 And yPt <= g1 Then
                                If xPt <= f1 Then  '--- on borne l'exclusion de <= d1
                                    ' Both angles are measured from the vertical as atan(dx/dy).
                                    ' If yPt equals e1, the quotient is infinite and Atan gives
                                    ' ±π/2. If the quotient is 0/0, it is NaN, every comparison
                                    ' with NaN is false, and the point is kept.
                                    angleG1 = Math.Atan((f1 - d1) / (g1 - e1))  '---x/y del 2 pts
                                    angleD1 = Math.Atan((xPt - d1) / (yPt - e1)) '-- Pt2 en Y par rapport Pt 1
                                    If angleD1 < angleG1 Then TBHt(e, d).CooY = Nothing : TBHt(e, d).HtY = "     --     "
                                    ' Points west of DécembreX are blanked as well.
                                    If xPt < DécembreX Then TBHt(e, d).CooY = Nothing : TBHt(e, d).HtY = "     --     "
                                End If
                            End If

                            '= = Enlève partie inversée (YMIN)
                            If xPt < DécembreX And yPt > DécembreY Then TBHt(e, d).CooY = Nothing : TBHt(e, d).HtY = "     --     "

                        Next
                    Next
                End If
            End If

        Next

        '/// INVERSIONs \\\
        '------- Teste s'il y a inversion des courbes
        FlagCourbeInverse = False

        ' An inversion is a dip in TG, where point k+1 is lower than both point k and point k+2.
        ' InversionETEx takes the X of point k, the point before the dip.
        For k = 0 To upTG - 1

            e1 = TG(k).Y
            f1 = TG(k + 1).X
            g1 = TG(k + 1).Y

            If f1 = 0 And g1 = 0 Then
                Exit For
            End If

            If g1 < e1 Then
                If TG(k + 2).Y > g1 Then
                    InversionETEx = TG(k).X : FlagCourbeInverse = True
                    Exit For
                End If
            End If
        Next


        '/// FILTRES INVERSIONs \\\
        '-----------------------------
        'a) -filtre des heures aprés inversion (Ouest et Est)-------------------------------------
        'b) -filtre des heures tot avant sur courbe partie normale (ouest) après inversion (Ouest)--
        'c) -filtre des heures tot avant sur courbe partie normale (ouest) avant inversion (Est)-----

        '----- Teste s'il y a inversion des courbes
        If FlagCourbeInverse Then

            For k = 0 To upTG - 1

                d1 = TG(k).X : e1 = TG(k).Y
                f1 = TG(k + 1).X : g1 = TG(k + 1).Y

                If f1 = 0 And g1 = 0 Then
                    Exit For
                End If

                For d = upTBHt To 0 Step -1
                    For e = 1 To NColHaut

                        If optXYStyleDroit.Checked Then xPt = TBHt(1, d).CooX - CSng(Dltx) : yPt = TBHt(e, d).CooY - CSng(Dlty)
                        If optXYCentre.Checked Then xPt = TBHt(1, d).CooX : yPt = TBHt(e, d).CooY

                        '------a) -Filtre partie après l'inversion Ouest et Est
                        If e1 >= g1 Then   '--- si inversion (si Palier)
                            If xPt >= InversionETEx Then
                                If yPt <= e1 And yPt >= g1 Then   '--- on sélectionne y entre >= d1 et <= f1 (bande) 
                                    '---Partie Ouest 
                                    If d1 >= f1 Then  '--- pas utile si point 1 (départ) Est et point 2 (arrivée) Ouest
                                        If xPt <= d1 Then '--- inférieur y = bande dans le triangle à gauche
                                            angleG1 = Math.Atan((d1 - f1) / (e1 - g1))   '---x/y del 2 pts
                                            angleD1 = Math.Atan((d1 - xPt) / (e1 - yPt))  '-- Pt 1 en Y par rapport Pt 2
                                            If angleD1 > angleG1 Then TBHt(e, d).CooY = Nothing : TBHt(e, d).HtY = "     --     "
                                        End If
                                    End If
                                End If
                                '----------------------------------
                                If yPt > yJuin Then TBHt(e, d).CooY = Nothing : TBHt(e, d).HtY = "     --     "
                            End If
                        End If

                        '------  -Filtre partie avant l'inversion Ouest et Est
                        If e1 <= g1 Then   '--- si pas inversion ou pas de Palier
                            If xPt <= InversionETEx Then
                                If yPt < g1 And yPt >= e1 Then   '--- on sélectionne y entre >= d1 et < f1 (bande) 
                                    '---Partie Ouest 
                                    If d1 < f1 Then  '--- pas utile si point 1 (départ) Est et point 2 (arrivée) Ouest
                                        If xPt >= d1 Then '--- supérieur y = bande dans le triangle à droite
                                            angleG1 = Math.Atan((f1 - d1) / (g1 - e1))   '---x/y del 2 pts
                                            angleD1 = Math.Atan((xPt - d1) / (yPt - e1)) '-- Pt2 en Y par rapport Pt 1
                                            If angleD1 > angleG1 Then TBHt(e, d).CooY = Nothing : TBHt(e, d).HtY = "     --     "
                                        End If
                                    End If
                                    '---Partie Est
                                    If d1 >= f1 Then  '--- pas utile si point 1 (départ) Est et point 2 (arrivée) Ouest
                                        If xPt >= f1 Then '--- inférieur y = bande dans le triangle à gauche
                                            angleG1 = Math.Atan((d1 - f1) / (g1 - e1))   '---x/y del 2 pts
                                            angleD1 = Math.Atan((d1 - xPt) / (yPt - e1))  '-- Pt 1 en Y par rapport Pt 2
                                            If angleD1 < angleG1 Then TBHt(e, d).CooY = Nothing : TBHt(e, d).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        '-------b) 
                        If xPt > JuinX And yPt >= JuinY Then TBHt(e, d).CooY = Nothing : TBHt(e, d).HtY = "     --     "
                    Next
                Next
            Next
        End If

        '-------Si pas inversion - filtre avant et après inversion Rampes normale-------------------
        'c) -filtre des heures Est tot avant sur courbe partie normale ouest avant inversion --------
        '------------------------------------------------------------------------------------

        If Not FlagCourbeInverse Then
            For k = 0 To upTG - 1

                d1 = TG(k).X : e1 = TG(k).Y
                f1 = TG(k + 1).X : g1 = TG(k + 1).Y

                If f1 = 0 And g1 = 0 Then
                    Exit For
                End If

                For d = upTBHt To 0 Step -1
                    For e = 1 To NColHaut

                        If optXYStyleDroit.Checked Then xPt = TBHt(1, d).CooX - CSng(Dltx) : yPt = TBHt(e, d).CooY - CSng(Dlty)
                        If optXYCentre.Checked Then xPt = TBHt(1, d).CooX : yPt = TBHt(e, d).CooY

                        If yPt >= e1 And yPt < g1 Then   '--- on sélectionne y entre >= d1 et < f1 (bande) 

                            '---Partie Ouest 
                            If d1 < f1 Then  '--- pas utile si point 1 (départ) Est et point 2 (arrivée) Ouest
                                If xPt >= d1 Then '--- supérieur y = bande dans le triangle à droite
                                    angleG1 = Math.Atan((f1 - d1) / (g1 - e1))   '---x/y del 2 pts
                                    angleD1 = Math.Atan((xPt - d1) / (yPt - e1)) '-- Pt2 en Y par rapport Pt 1
                                    If angleD1 > angleG1 Then TBHt(e, d).CooY = Nothing : TBHt(e, d).HtY = "     --     "
                                End If
                            End If
                            '---Partie Est
                            If d1 >= f1 Then  '--- pas utile si point 1 (départ) Est et point 2 (arrivée) Ouest
                                If xPt >= f1 Then '--- inférieur y = bande dans le triangle à gauche
                                    angleG1 = Math.Atan((d1 - f1) / (g1 - e1))   '---x/y del 2 pts
                                    angleD1 = Math.Atan((d1 - xPt) / (yPt - e1))  '-- Pt 1 en Y par rapport Pt 2
                                    If angleD1 < angleG1 Then TBHt(e, d).CooY = Nothing : TBHt(e, d).HtY = "     --     "
                                End If
                            End If
                        End If
                        '-------b) -filtre partie avant l'inversion partie normale ouest
                        If xPt > JuinX And yPt >= JuinY Then TBHt(e, d).CooY = Nothing : TBHt(e, d).HtY = "     --     "

                        '-------c) -filtre partie avant l'inversion partie normale ouest et Est
                        'on enlève le triangle Ouest 1
                        If xPt > xJuin And yPt < yJuin Then TBHt(e, d).CooY = Nothing : TBHt(e, d).HtY = "     --     "

                    Next
                Next
            Next
        End If

        '/// FILTRE MURs inverse et NORMAL \\\
        '------------------------------------------------------------------------------------
        '- enlève toute plage lorsqu'il rencontre le premier LimiteHt
        '- le premier résultat dans le Tableau
        '- avant, le résultat le plus proche du palier dans le tableau
        '----------------------------------------------------------------------------------------
        For j = 1 To NColHaut
            For i = 0 To 2
                ' This parses as (CooY = Nothing) = False, and Nothing is 0 for a Single, so it
                ' means "the first point of the curve is not 0". Only the first three steps are
                ' checked. The point just before the first blank one among steps 1 to 3 is
                ' blanked, and the loop then stops.
                If TBHt(j, 0).CooY = Nothing = False And TBHt(j, i + 1).HtY = "     --     " Then 'NE PAS TRAITER au-dessus du MUR
                    TBHt(j, i).HtY = "     --     "
                    Exit For
                End If

            Next

            For i = 0 To upTBHt - 2
                ' This removes a single visible point lying between two blank ones. Only the first
                ' such point on each curve is removed, because of Exit For.
                If TBHt(j, i).HtY = "     --     " = True And TBHt(j, i + 1).CooY = Nothing = False Then 'MODIF 3/10/2015
                    If TBHt(j, i + 2).HtY = "     --     " = True Then
                        TBHt(j, i + 1).CooY = Nothing : TBHt(j, i + 1).HtY = "     --     "
                        Exit For
                    End If
                End If
            Next

        Next


        For k = 0 To upTBHt
            For j = 1 To NColHaut

                If optXYStyleDroit.Checked Then xPt = TBHt(1, k).CooX - CSng(Dltx) : yPt = TBHt(j, k).CooY - CSng(Dlty)
                If optXYCentre.Checked Then xPt = TBHt(1, k).CooX : yPt = TBHt(j, k).CooY


                ' h is the distance from the origin, so xPt=3 and yPt=-4 give h=5. Any point
                ' farther than LimRDec is removed.
                h = Math.Sqrt(Math.Abs(xPt ^ 2) + Math.Abs(yPt ^ 2))

                If h > LimRDec Then TBHt(j, k).CooY = Nothing : TBHt(j, k).HtY = "     --     "
            Next
        Next

    End Sub
    Private Sub NORDsoir_HAUTEURdessin_cas8()
        '------------------------------

        'dessin Courbes pour affichage des Hauteurs en mode COURBES pour NORD Soir HAUTEUR cas 11
        '----------------------------------------------------------------------------------

        Dim i As Integer, j As Integer, k As Integer, Lg As Integer
        Dim LatAbs As Double = Math.Abs(Latitude) * JP_RDD
        Dim Delta2 As Single
        Dim Rx As Single, Ry As Single
        Dim NGtfx As Single

        Rx = uTCx * 2
        Ry = uTCx * 4
        NGtfx = uTCx * 5

        '----- dimensionnement des tableaux
        upDHaut = upTBHt
        ' k starts at 1 and the loops stop at upTBHt-1, so DHaut is filled from index 1 up to
        ' upDHaut. The last step of TBHt is not drawn.
        ReDim DHaut(NColHaut, upDHaut)

        k = 1
        flag1plage = True : flag2plages = False

        '/// Dessin courbes \\\
        '--------------------
        If optXYStyleDroit.Checked Then
            For i = 0 To upTBHt - 1
                For j = 1 To NColHaut
                    If TBHt(j, i).HtY <> "     --     " Then
                        ' Each marker is shifted by half its size on both axes around the point.
                        DHaut(j, k).R = Rx : DHaut(j, k).X = TBHt(1, i).CooX - Rx / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + Rx / 2
                        ' Aa/10 has a fractional part of 0.5 when Aa ends in 5 (135 gives 13.5)
                        ' and 0 when Aa is a multiple of 10. These get the Ry and NGtfx markers;
                        ' all other steps get Rx.
                        If ((TBHt(1, i).Aa / 10) - Math.Truncate(TBHt(1, i).Aa / 10)) = 0.5 Then
                            DHaut(j, k).R = Ry : DHaut(j, k).X = TBHt(1, i).CooX - Ry / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + Ry / 2
                        End If
                        If ((TBHt(1, i).Aa / 10) - Math.Truncate(TBHt(1, i).Aa / 10)) = 0 Then
                            DHaut(j, k).R = NGtfx : DHaut(j, k).X = TBHt(1, i).CooX - NGtfx / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + NGtfx / 2
                        End If
                        ' A point at xCe gets a marker of size 0 at (0,0), so it is not drawn.
                        If TBHt(1, i).CooX = CSng(xCe) Then DHaut(j, k).R = 0 : DHaut(j, k).X = 0 : DHaut(j, k).Y = 0

                    End If
                Next
                k = k + 1
            Next
        End If
        If optXYCentre.Checked Then
            For i = 0 To upTBHt - 1
                For j = 1 To NColHaut 'utilisé dans Dessin Grille

                    If TBHt(j, i).HtY <> "     --     " Then
                        DHaut(j, k).R = Rx : DHaut(j, k).X = TBHt(1, i).CooX - Rx / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + Rx / 2
                        If ((TBHt(1, i).Aa / 10) - Math.Truncate(TBHt(1, i).Aa / 10)) = 0.5 Then
                            DHaut(j, k).R = Ry : DHaut(j, k).X = TBHt(1, i).CooX - Ry / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + Ry / 2
                        End If
                        If ((TBHt(1, i).Aa / 10) - Math.Truncate(TBHt(1, i).Aa / 10)) = 0 Then
                            DHaut(j, k).R = NGtfx : DHaut(j, k).X = TBHt(1, i).CooX - NGtfx / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + NGtfx / 2
                        End If
                        If TBHt(1, i).CooX = CSng(xCe) Then DHaut(j, k).R = 0 : DHaut(j, k).X = 0 : DHaut(j, k).Y = 0
                        If TBHt(1, i).CooX = CSng(xSd) Then DHaut(j, k).R = 0 : DHaut(j, k).X = 0 : DHaut(j, k).Y = 0

                    End If
                Next
                k = k + 1
            Next
        End If


        '/// Dessin Textes et Titres \\\
        '--------------------------------

        If FlagCourbeInverse = False Then
            For i = 1 To upTiDHaut
                ' Len(Nothing) is 0, so a dropped title is not shifted. "+ 30°" has 5 characters
                ' and moves 2.5*9 = 22.5 uTCx to the left.
                Lg = Len(TiDHaut(1, i).Titre) : Delta2 = Lg
                'tte latitude supérieur à 23° N ou S
                If LatAbs >= 23 Then
                    'Dessin des titres
                    TiDHaut(1, i).X = TiDHaut(1, i).X - Delta2 / 2 * 9 * uTCx
                    TiDHaut(1, i).Y = TiDHaut(1, i).Y + 9 * (uTCx + uTCy) / 2
                End If
                'tte latitude inférieur à 23° N ou S
                If LatAbs < 23 Then
                    'Dessin des titres
                    TiDHaut(1, i).X = TiDHaut(1, i).X - Delta2 / 2 * 12 * uTCx
                    TiDHaut(1, i).Y = TiDHaut(1, i).Y + 12 * (uTCx + uTCy) / 2
                End If
            Next
        End If
        If FlagCourbeInverse Then
            For i = 1 To upTiDHaut
                Lg = Len(TiDHaut(1, i).Titre) : Delta2 = Lg
                'Dessin des titres
                TiDHaut(1, i).X = TiDHaut(1, i).X - Delta2 / 2 * 12 * uTCx
                TiDHaut(1, i).Y = TiDHaut(1, i).Y + 16 * (uTCx + uTCy) / 2
            Next
            For i = 1 To upTiDHaut
                Lg = Len(TiDHaut(2, i).Titre) : Delta2 = Lg
                'Dessin des Titres
                TiDHaut(2, i).X = TiDHaut(2, i).X + Delta2 / 2 * 3 * uTCx
                TiDHaut(2, i).Y = TiDHaut(2, i).Y + 12 * (uTCx + uTCy) / 2
            Next
        End If


    End Sub


    '/// 2 PLAGES Azimuth \\\
    '=========================

    Private Sub NORDmatin_2Plages_LimitesAziHt_cas9()
        '-------------------------------------------


        'Calcul des azimuths de lever et coucher pour NORD soir HAUTEUR cas 11
        '---------------------------------------------------------------

        'Limites

        'Les variables suivantes NE SONT PAS À RECALCULER EN CAS D'AFFICHAGE
        'd'azimuth seul car dépendent seulement de la place du style et de la longueure du SD !!!
        '----------------------------------------------------------------------------------


        Dim b1 As Double
        Dim b2 As Double
        Dim valeur As Double

        'OPTiONS pour DSTGauche (DstDroite est identique dans les deux cas)
        '----------------------
        'a) Dans le cas du Style Droit DstGauche = DistBG - 0¸.01
        'b) Dans le cas des Axes       DstGauche = DistBG + Dltx - 0.01
        '--------------------------------------------

        flagAzi_HT_Calculfait = False

        ' When this check fails, the form closes and everything in the Else branch is skipped. The
        ' azimuths and txtLimitAzi keep their previous values.
        If SDbG + St / 2 > LargeurTable Then
            Tx1 = "La distance au bord gauche de la table est trop grande." & vbCrLf & vbCrLf

            Tx1 += "Afficher l'épure:" & vbCrLf
            Tx1 += "<Dessiner la table>" & vbCrLf
            Tx1 += "<Modifier les paramètres de la table>" & vbCrLf & vbCrLf
            Tx1 += "Diminuer la distance au bord gauche ou diminuer" & vbCrLf
            Tx1 += "la longueur du style et relancer le calcul." & vbCrLf

            MsgBox(Tx1, MsgBoxStyle.Critical, "Revoir la position ou la longueur du style.")

            Close()

        Else

            '--------- Calcul des azimuths Hauteur ---------------------------------------

            angleDécli = -RécupDécli

            Dim density As Double
            ' density is RécupDécli in degrees, while angleDécli holds its negation in radians.
            density = RécupDécli * JP_RDD

            Phi = Math.Abs(RécupLat) 'MODIF 31/01/2019
            DécliSol = JP_JUIN * JP_GR

            ' If the argument falls outside [-1, 1], Asin returns NaN and azGbis becomes NaN.
            ' Otherwise, a result of 0.2 rad gives 11.46 + 1 + 90 = 102.46, which rounds to 102.
            Angle = Math.Asin(Math.Sin(Phi + DécliSol) - Math.Cos(Phi + DécliSol) * Math.Tan(Phi))
            Angle = (Angle * JP_RDD) + 1
            Angle = 90 + Angle
            azGbis = Math.Round(Angle) 'Azimuth pour palier lumineux

            '------------------------------------------------------------------------

            'Institution de Variables pour Format Dessin 2 plages
            If optXYStyleDroit.Checked Then DistBD = LargeurTable - DistBG : DstGauche = DistBG - 0.01 : DstDroite = DistBD - 0.01
            ' In centre mode Dltx is part of the left distance. The 0.01 margin keeps both limits
            ' just inside the table edges.
            If optXYCentre.Checked Then DistBD = LargeurTable - (DistBG + Dltx) : DstGauche = DistBG + Dltx - 0.01 : DstDroite = DistBD - 0.01

            ' b1 and b2 are offsets from the style foot xSd, each widened by 0.01 beyond the range
            ' and then clamped to the table.
            b1 = XminPlage - 0.01 - xSd 'utilisé pour le calcul de l'Azimuth Minimum offset
            b2 = XmaxPlage + 0.01 - xSd 'utilisé pour le calcul de l'Azimuth Maxi offset

            'Pour ne pas dépasser la limite de table vers la gauche - MODIF - F6 dernière plage
            If b1 < -DstGauche Then
                b1 = -DstGauche
            End If

            'Pour ne pas dépasser la limite de table vers la droite - MODIF - F11 dernière plage
            If b2 > +DstDroite Then
                b2 = DstDroite
            End If

            ' With b1=-5 and Sd=10, aG is -26.57°. With density at 150, azG is 176.57, which
            ' rounds to 177.
            aG = Math.Atan(b1 / Sd) * JP_RDD 'Angle variable offset horaire pour calcul de l'Azimuth Minimum offset
            aD = Math.Atan(b2 / Sd) * JP_RDD 'Angle variable offset horaire pour calcul de l'Azimuth Maxi offset

            'matin (-) à Droite et soir (+)) à Gauche
            ' il faut rajouter l'angle du SUD au signe -/+
            '****************************************
            azG = density - aG
            azD = density - aD

            'arrondir la valeur la plus proche
            azG = Math.Round(azG)
            azD = Math.Round(azD)

            Tx1 = CStr(azD)
            Tx2 = CStr(azG)
            Tx3 = "°Est"
            If azG = 180 Then Tx3 = "°Nord"

            'idem Ouest
            valeur = XminPlage2 - 0.01 - xSd
            If valeur < -DstGauche Then valeur = -DstGauche
            b1 = valeur 'utilisé pour le calcul de l'Azimuth Minimum offset
            valeur = XmaxPlage2 + 0.01 - xSd
            If valeur > DstDroite Then valeur = DstDroite
            b2 = valeur 'utilisé pour le calcul de l'Azimuth Maxi offset

            aG2 = Math.Atan(b1 / Sd) * JP_RDD
            aD2 = Math.Atan(b2 / Sd) * JP_RDD

            'idem OUEST il faut enlever l'angle du SUD au signe -/+
            '****************************************
            azG2 = 360 - (density - aG2)
            azD2 = 360 - (density - aD2)

            'arrondir la valeur la plus proche
            azG2 = Math.Round(azG2)
            azD2 = Math.Round(azD2)

            Tx4 = CStr(azG2)
            Tx5 = CStr(azD2)

            '-------------------------------
            'modif 17/4
            txtLimitAzi.Text = "De " & Tx1 & "°Est à " & Tx2 & Tx3 & "  <et>  " & Tx5 & "°Ouest à " & Tx4 & "°Ouest"
            ' When azG is past 180, the range crosses north. azG=190 is shown as 180°Nord and then
            ' 170°Ouest.
            If azG > 180 Then txtLimitAzi.Text = "De " & Tx1 & "°Est à 180°Nord et " & Int(360 - azG) & "°Ouest" & "  <et>  " & Tx5 & "°Ouest à " & Tx4 & "°Ouest"

            ' An empty second range is shown as "0 x 0". Each later assignment overwrites the
            ' earlier text.
            If azG2 = azD2 Then
                txtLimitAzi.Text = "De " & Tx1 & "°Est à " & Tx2 & Tx3 & "  <et>  0 x 0"
                If azG > 180 Then txtLimitAzi.Text = "De " & Tx1 & "°Est à 180°Nord et " & Int(360 - azG) & "°Ouest" & "  <et>  0 x 0"
            End If
            ' When all the June and December coordinates of the second range are 0, the second
            ' range is shown as empty.
            If xJuin2 = 0 And Juin2X = 0 And xDécembre2 = 0 And Décembre2X = 0 Then
                txtLimitAzi.Text = "De " & Tx1 & "°Est à " & Tx2 & Tx3 & "  <et>  0 x 0"
                If azG > 180 Then txtLimitAzi.Text = "De " & Tx1 & "°Est à 180°Nord et " & Int(360 - azG) & "°Ouest" & "  <et>  0 x 0"
            End If


            ' This is reached only when the style fits on the table, so the azimuth routine always
            ' runs with the limits just computed.
            NORDmatin_2Plages_AZIMUTH_cas9()

        End If

    End Sub

End Class
