#Region "Imports"
Imports RenbeFen.Module1
Imports RenbeFen.Module2
#End Region

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Module haut NORD Sud Est cas5"
    Private Sub NORDSudEst_HAUTEUR_cas5()

        Dim i, j As Integer
        Dim Ht As String
        Dim Deg As String
        Dim azLieu As String

        Ht = "Ht. = "
        Deg = "°"

        ' Angle runs from azG down to azG - nD + 1 in whole degrees; for azG = 60 and azD = 40, nD
        ' = 101 and the last angle is -40.
        nD = CInt(azG + azD) + 1
        i = 0

        ' One height column per 10°, starting at 0°; LHtMax = 65 gives 7 columns, for 0° to 60°.
        NColHaut = Fix(LHtMax / 10.0) + 1

        LimiteHt = HauteurTable - DistBH
        ' Repère visuel placé le long des graduations.
        ' ont leur abscicce toujours coHérente avec les 4 bords (XminPlage)
        upTBHt = nD - 1

        '     La 1ère colonne est la col. des repères  (j = 0)
        ReDim TBHt(NColHaut + 1, upTBHt)
        Dim Y, X As Double
        For j = 1 To NColHaut
            TBHt(1, j).Hteur = Ht & ((j - 1) * 10) & Deg
        Next j
        For i = 0 To upTBHt

            '         Il faut remplir une feuille de 9  colonnes (1cà8 cà)
            Angle = CInt(azG - i)
            If Angle > 0 Then
                azLieu = "° Est"
                TBHt(1, i).Azi = Angle & azLieu
                TBHt(1, i).Aa = Angle
            End If
            If Angle = 0 Then
                azLieu = "° Sud"
                TBHt(1, i).Azi = Angle & azLieu
                TBHt(1, i).Aa = Angle
            End If
            If Angle < 0 Then
                azLieu = "° Ouest"
                TBHt(1, i).Azi = -Angle & azLieu
                TBHt(1, i).Aa = -Angle
            End If


            'Calcul de l'hauteur du soleil
            X = -(Math.Tan(Angle * JP_DDR + angleDécli) * Sd)
            ' Coté is the slanted distance Sd / cos(azimuth + declination), used as the base of
            ' the height tangent. The clamp on b and C in the limits routine keeps the azimuth
            ' range away from 90°, where the cosine reaches 0.
            TBHt(1, i).Coté = Sd / Math.Cos(Angle * JP_DDR + angleDécli)


            ' Only the centre option adds Dltx to X here; the filter adds Dltx and Dlty back for
            ' the straight-style option, so both options are tested against the same profile
            ' coordinates.
            If optXYCentre.Checked Then
                X += (Dltx)
            End If
            TBHt(1, i).CooX = CSng(X)
            TBHt(1, i).HtX = Format(X, "#0.0000")

            If optXYStyleDroit.Checked Then
                If TBHt(1, i).CooX >= CSng(DistBD) Or TBHt(1, i).CooX <= CSng(-DistBG) Then
                    TBHt(1, i).Azi = Nothing
                    TBHt(1, i).Aa = 0
                    TBHt(1, i).Coté = 0
                    TBHt(1, i).CooX = 0
                    ' The text "     --     " is the only marker of a hidden point; every later
                    ' pass, the label search and the drawing step compare HtY with exactly this
                    ' text, so it must stay identical everywhere.
                    TBHt(1, i).HtX = "     --     "
                End If
            End If

            If optXYCentre.Checked Then
                ' X already includes Dltx in this mode, so the right edge is moved by Dltx as
                ' well.
                If TBHt(1, i).CooX >= CSng(DistBD + Dltx) Or TBHt(1, i).CooX <= CSng(-DistBG) Then
                    TBHt(1, i).Azi = Nothing
                    TBHt(1, i).Aa = 0
                    TBHt(1, i).Coté = 0
                    TBHt(1, i).CooX = 0
                    TBHt(1, i).HtX = "     --     "
                End If
            End If

        Next i

        '         Le calcul de Y se fait sur la col des repères (id = 1)
        For j = 1 To NColHaut
            For i = 0 To upTBHt
                ' Y is the drop below the origin for a height of (j - 1) * 10 degrees, for example
                ' Coté = 10 at 20° gives Y = -10 * 0.364 = -3.64.
                Y = TBHt(1, i).Coté * (-Math.Tan((j - 1) * 10 * JP_DDR))
                If optXYCentre.Checked Then
                    Y += (Dlty)
                End If

                TBHt(j, i).CooY = CSng(Y)
                TBHt(j, i).HtY = Format(Y, "#0.0000")
                If TBHt(1, i).Azi = Nothing Then TBHt(j, i).HtY = "     --     "
                ' Nothing assigned to a Single gives 0, so a point below the table bottom gets the
                ' same CooY as a point hidden by the filter.
                If Y < -LimiteHt Then
                    TBHt(j, i).CooY = Nothing
                    TBHt(j, i).HtY = "     --     "
                End If
            Next i
        Next j

        ' The filter has to run after every Y is computed and before the label search, which reads
        ' the markers it sets.
        Call NORDSudEst_HAUTEURfiltre_cas5()

        'ajouté le 02/02/2016 : on garde en mémoire que la courbe right inverser  * * * * * * *  * * * * * *
        FlagCourbeInverse = True

        '     Déclaration du titre de la Hauteur pour seulement 1 jour (Juin par identification)

        upTiDHaut = NColHaut
        ReDim TiDHaut(3, upTiDHaut)

        Dim Rang1, Rang2, j0, jN, djN As Integer
        ' Starts at 2 because column 1 is the 0° height, which gets no label.
        For j = 2 To NColHaut
            Rang1 = 0
            Rang2 = 0

            j0 = 0

            jN = 0
            djN = 0

            '       Recherche du premier point
            For i = 1 To upTBHt
                ' The search starts at index 1, so Rang1 = 0 reliably means that no visible point
                ' was found.
                If TBHt(j, i).HtY <> "     --     " Then
                    Rang1 = i
                    j0 = i + 1
                    Exit For
                End If
            Next i
            '       Recherche du 2ème point
            For i = j0 To upTBHt
                If Rang1 <> 0 Then
                    If i = upTBHt And TBHt(j, i).HtY <> "     --     " Then
                        Rang2 = upTBHt
                        Exit For
                    End If
                    ' Rang2 is the last point of the first visible run, the one followed by a
                    ' blank; at i = upTBHt the point is blank here, so i + 1 is never read.
                    If TBHt(j, i).HtY <> "     --     " AndAlso TBHt(j, i + 1).HtY = "     --     " Then
                        Rang2 = i
                        j0 = i + 1
                        Exit For
                    End If
                End If
            Next i

            If Rang2 <> 0 Then
                For i = j0 To upTBHt
                    '                            !!!!!!!!!!!!!!!!!!!!!!!!!!!!!
                    If TBHt(j, i).HtY <> "     --     " And TBHt(j, i - 1).HtY = "     --     " Then
                        ' jN is the first point of a second visible run after the gap.
                        jN = i
                        j0 = i + 1
                        Exit For
                    End If
                Next i
                For i = j0 To upTBHt
                    If i = upTBHt And TBHt(j, i).HtY <> "     --     " Then
                        djN = upTBHt
                        Exit For
                    End If
                    If jN <> 0 Then
                        If TBHt(j, i).HtY = "     --     " And TBHt(j, i - 1).HtY <> "     --     " Then
                            djN = i - 1
                            Exit For
                        End If
                    End If
                Next i
            End If

            If Rang1 <> 0 And Rang2 <> 0 Then
                ' The Double result is rounded into an Integer with banker's rounding, for example
                ' Rang1 = 3 and Rang2 = 8 gives 5.5, so i = 6.
                i = ((Rang1 + Rang2) / 2)
                TiDHaut(1, j).Titre = "+ " & ((j - 1) * 10) & "°"   '  "+10"   j_1 = "Min"
                TiDHaut(1, j).X = TBHt(1, i).CooX
                If Y < -LimiteHt Then Y *= 2
                TiDHaut(1, j).Y = TBHt(j, i).CooY
            End If
            If jN <> 0 And djN <> 0 Then
                ' Picks a point three quarters along the second run, for example jN = 10 and djN =
                ' 18 gives 10 + 4 + 2 = 16.
                i = jN + ((djN - jN) / 2) + ((djN - jN) / 4)
                TiDHaut(2, j).Titre = "+ " & ((j - 1) * 10) & "°"   '  "+10"   j_1 = "Min"
                TiDHaut(2, j).X = TBHt(1, i).CooX
                If Y < -LimiteHt Then Y *= 2
                TiDHaut(2, j).Y = TBHt(j, i).CooY
            End If
        Next j

        ' These flags are set before GrilleHauteur and the drawing step run.
        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False
        flagAzi_HT_Calculfait = True
        Call GrilleHauteur()

        Call NORDSudEst_HAUTEURdessin_cas5()
    End Sub

    ''' <summary>
    ''' Hides points by setting CooY to 0 and HtY to the marker, first against the right profile TA,
    ''' then against the left profile TG, then removes stray points, then hides points beyond
    ''' LimRDec. No pass ever restores a point, and the cleanup reads the markers left by the
    ''' earlier passes.
    ''' </summary>
    Private Sub NORDSudEst_HAUTEURfiltre_cas5()

        '       ****************************************************
        '       *  MODULE DE SELECTION DES HAUTEURS FILTRE HAUTEUR
        '       *    VERSION OUEST          2 PLAGES
        '       *      Filtre des ombres propres
        '                     1/ Talus droit
        '                     2/ Talus gauche
        '                     3/ Déclinaison
        '        !!!!!!!!!!
        '         le filtre lune sera géré comme un soleil car on tient compte
        '         de la déclinaison (2 plages)
        '
        '       * ****************************************************************
        Dim a, i, j As Integer
        Dim Ax0, Ay0, Ax1, Ay1 As Single
        Dim Bx, By As Single

        '###############################################
        '       Le filtre taludes se calcule sur la hauteur

        '========================================================================
        '           ****   Talus droit    ****
        '========================================================================
        Dim pente, penteahaN As Double
        If upTA = 0 Then GoTo Gauche
        For a = 0 To upTA - 1
            Ax0 = TA(a).X
            Ay0 = TA(a).Y
            Ax1 = TA(a + 1).X
            Ay1 = TA(a + 1).Y
            ' A vertex at (0,0) is read as the end of the profile.
            If Ax1 = 0 And Ay1 = 0 Then GoTo Gauche
            ' The right profile masks points only at or below this latitude; above it this pass
            ' hides nothing.
            If Latitude <= 1.1170107212763698 Then
                For i = 0 To upTBHt
                    For j = 1 To NColHaut
                        If optXYStyleDroit.Checked = True Then
                            Bx = TBHt(1, i).CooX + CSng(Dltx)
                            By = TBHt(j, i).CooY + CSng(Dlty)
                        End If
                        If optXYCentre.Checked = True Then
                            Bx = TBHt(1, i).CooX
                            By = TBHt(j, i).CooY
                        End If
                        If Bx >= xDécembre And Bx <= DécembreX Then
                            If Bx >= Ax0 And Bx <= Ax1 Then
                                If Ay0 >= Ay1 Then
                                    If By > Ay0 Then
                                        TBHt(j, i).CooY = 0
                                        TBHt(j, i).HtY = "     --     "
                                    End If
                                    If By <= Ay0 And By >= Ay1 Then 'les coins de la case bt à droite sont gérés en bas
                                        ' A point is hidden when it lies above the segment line,
                                        ' for example segment (0,10)-(10,0) and point (5,6) give
                                        ' pente = 45° and penteahaN = 50.2°. When Bx = Ax1, the
                                        ' division gives an infinity, so Atan returns ±90°, or NaN
                                        ' when By = Ay1 too, and a NaN comparison is false, so the
                                        ' point stays.
                                        pente = Math.Atan((Ay0 - Ay1) / (Ax1 - Ax0))
                                        penteahaN = Math.Atan((By - Ay1) / (Ax1 - Bx))
                                        If penteahaN > pente Then
                                            TBHt(j, i).CooY = 0
                                            TBHt(j, i).HtY = "     --     "
                                        End If
                                    End If
                                End If   'Ay0 >= Ay1 Then
                                If Ay0 < Ay1 Then
                                    If By > Ay1 Then
                                        TBHt(j, i).CooY = 0
                                        TBHt(j, i).HtY = "     --     "
                                    End If
                                    If By >= Ay0 And By <= Ay1 Then
                                        pente = Math.Atan((Ay1 - Ay0) / (Ax1 - Ax0))
                                        penteahaN = Math.Atan((By - Ay0) / (Bx - Ax0))
                                        If penteahaN > pente Then
                                            TBHt(j, i).CooY = 0
                                            TBHt(j, i).HtY = "     --     "
                                        End If
                                    End If
                                End If   'If Ay0 < Ay1 Then
                            End If    'If Bx >= Ax0 And Bx <= Ax1 Then
                        End If   ' If x >= xDécembre and x <= DécembreX Then
                        ' Beyond DécembreX, the line from TA(upTA - 2) to the December end point
                        ' acts as the boundary, so upTA must be at least 2 here.
                        If Bx > DécembreX Then
                            If DécembreY < yDécembre - (Sd / 17.0) Then
                                If By >= DécembreY Then
                                    TBHt(j, i).CooY = 0
                                    TBHt(j, i).HtY = "     --     "
                                End If
                                If By < DécembreY Then
                                    pente = Math.Atan((TA(upTA - 2).Y - DécembreY) / (DécembreX - TA(upTA - 2).X))
                                    penteahaN = Math.Atan((By - DécembreY) / (DécembreX - Bx))
                                    If penteahaN < pente Then
                                        TBHt(j, i).CooY = 0
                                        TBHt(j, i).HtY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                    Next j
                Next i
            End If
        Next a

        '===================================================================================
        '               ****   Talus gauche   ****
        '===================================================================================
Gauche:
        'ici on commence par trouver quelle est le point le plus bas pour la courbe gauche
        Dim abaisse As Single
        ' abaisse takes the Y of the first vertex where the left profile turns back (Ax0 > Ax1).
        ' It stays 0 when the profile never turns, which selects the single-range tests below.
        For a = 0 To upTG - 1
            abaisse = 0
            Ax0 = TG(a).X
            Ay0 = TG(a).Y
            Ax1 = TG(a + 1).X
            Ay1 = TG(a + 1).Y
            If Ax1 = 0 And Ay1 = 0 Then Exit For
            If Ax0 > Ax1 Then
                abaisse = TG(a).Y
                Exit For
            End If
        Next a

        If upTG = 0 Then GoTo Sortie
        For a = 0 To upTG - 1
            Ax0 = TG(a).X
            Ay0 = TG(a).Y
            Ax1 = TG(a + 1).X
            Ay1 = TG(a + 1).Y
            If Ax1 = 0 And Ay1 = 0 Then Exit For
            If xJuin <= JuinX Then
                ' algo classique sert à calculer le filtre des azimuths droit
                '* * * * *   tracé des courbes venant de la formule polaire.
                ' si on veut une courbe dàlimitation qui descend verticalement avant de monter à 45° verticement,
                ' il suffit de mettre x0 >= 0
                ' idem à droite de la direction Est et Ouest, abaisseOuest = 0 et abaisseEst = 0

                If Ax0 <= Ax1 Then       ' * * * * * Calcul des azimuths OUEST * * * * *   Limite
                    For i = 0 To upTBHt
                        For j = 1 To NColHaut
                            If optXYStyleDroit.Checked = True Then
                                Bx = TBHt(1, i).CooX + CSng(Dltx)
                                By = TBHt(j, i).CooY + CSng(Dlty)
                            End If
                            If optXYCentre.Checked = True Then
                                Bx = TBHt(1, i).CooX
                                By = TBHt(j, i).CooY
                            End If

                            ' X = -tan(...) * Sd, so Bx >= 0 holds the west azimuths and Bx < 0
                            ' the east ones.
                            If Bx >= 0 Then        '.. * * * *  Bx >= 0
                                If Bx >= Ax0 And Bx <= Ax1 Then
                                    If abaisse = 0 Then
                                        If Bx < xJuin And By < yJuin Then
                                            TBHt(j, i).CooY = 0
                                            TBHt(j, i).HtY = "     --     "
                                        End If
                                        If By < Ay1 Then
                                            TBHt(j, i).CooY = 0
                                            TBHt(j, i).HtY = "     --     "
                                        End If
                                    End If
                                    If abaisse <> 0 Then
                                        If Bx > xJuin And By < abaisse Then
                                            TBHt(j, i).CooY = 0
                                            TBHt(j, i).HtY = "     --     "
                                        End If
                                        If By < Ay1 And By >= abaisse Then
                                            TBHt(j, i).CooY = 0
                                            TBHt(j, i).HtY = "     --     "
                                        End If
                                    End If
                                    If By <= Ay0 And By >= Ay1 Then
                                        pente = Math.Atan((Ay0 - Ay1) / (Ax1 - Ax0))
                                        penteahaN = Math.Atan((Ay0 - By) / (Bx - Ax0))
                                        If penteahaN > pente Then
                                            TBHt(j, i).CooY = 0
                                            TBHt(j, i).HtY = "     --     "
                                        End If
                                    End If
                                End If   'If Bx >= Ax0 And Bx <= Ax1 Then
                                If abaisse = 0 Then
                                    If Bx > JuinX And By < JuinY Then
                                        ' Uses TG(upTG - 2), so the left profile needs at least
                                        ' two segments.
                                        pente = Math.Atan((TG(upTG - 2).Y - JuinY) / (JuinX - TG(upTG - 2).X))
                                        penteahaN = Math.Atan((JuinY - By) / (Bx - JuinX))
                                        If penteahaN > pente Then
                                            TBHt(j, i).CooY = 0
                                            TBHt(j, i).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If  '.. * * * *  Bx >= 0

                            If Bx < 0 Then       '###########################################
                                ' dans cette partie b<0 on gère tout l'azi Est
                                'le cas droit est valable autant à gauche
                                'avec const = -cste
                                If Ay0 > Ay1 Then
                                    If Bx >= Ax0 And Bx <= Ax1 Then
                                        If abaisse = 0 Then
                                            If By < Ay1 Then
                                                TBHt(j, i).CooY = 0
                                                TBHt(j, i).HtY = "     --     "
                                            End If
                                        End If
                                        If abaisse <> 0 Then
                                            If By < Ay1 And By >= abaisse Then
                                                'le bord inférieur de la piscine engendre pas cet lignes
                                                TBHt(j, i).CooY = 0
                                                TBHt(j, i).HtY = "     --     "
                                            End If
                                        End If

                                        If By <= Ay0 And By >= Ay1 Then
                                            pente = Math.Atan((Ay0 - Ay1) / (Ax1 - Ax0))
                                            penteahaN = Math.Atan((Ay0 - By) / (Bx - Ax0))
                                            If penteahaN > pente Then
                                                TBHt(j, i).CooY = 0
                                                TBHt(j, i).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If

                                If Ay0 <= Ay1 Then   '  * * * si la courbe est décroissante dans le sens de l'algo
                                    ' Il n'y a pas besoin de gérer  à gauche
                                    'l'extremité droite qui elle est chevauchée par la courbe  'right
                                    If Bx >= Ax0 And Bx <= Ax1 Then
                                        If By < Ay0 Then
                                            TBHt(j, i).CooY = 0
                                            TBHt(j, i).HtY = "     --     "
                                        End If
                                        If By >= Ay0 And By <= Ay1 Then
                                            pente = Math.Atan((Ay1 - Ay0) / (Ax1 - Ax0))
                                            penteahaN = Math.Atan((By - Ay0) / (Bx - Ax0))
                                            If penteahaN < pente Then
                                                TBHt(j, i).CooY = 0
                                                TBHt(j, i).HtY = "     --     "
                                            End If
                                        End If
                                    End If   '       If bx >= ax0 and bx <= ax1 then
                                End If '        If Ay0 <= Ay1 then
                                If Bx < xJuin And By < yJuin Then
                                    TBHt(j, i).CooY = 0
                                    TBHt(j, i).HtY = "     --     "
                                End If
                            End If    '########################### right Bx < 0
                        Next j
                    Next i
                End If   '       If ax0 <= ax1 then
                '###############################################
                '------------------------------------------------------------------------------------
                '          POUR le filtre hauteur, il y a 3 plages
                '                           le milieu est de même hauteur qùà l'extremité gauche
                '####################    abaisse <> 0
                '------------------------------------------------------------------------------------
                If Ax0 > Ax1 Then       ' * * * * * Calcul des azimuths OUEST * * * * *   Limite
                    For i = 0 To upTBHt
                        For j = 1 To NColHaut
                            If optXYStyleDroit.Checked = True Then
                                Bx = TBHt(1, i).CooX + CSng(Dltx)
                                By = TBHt(j, i).CooY + CSng(Dlty)
                            End If
                            If optXYCentre.Checked = True Then
                                Bx = TBHt(1, i).CooX
                                By = TBHt(j, i).CooY
                            End If
                            ' When the profile turns back, everything left of JuinX at or below
                            ' abaisse is hidden.
                            If Bx < JuinX And By <= abaisse Then
                                TBHt(j, i).CooY = 0
                                TBHt(j, i).HtY = "     --     "
                            End If
                            If Bx <= Ax0 And Bx >= Ax1 Then
                                If By > Ay0 And By < abaisse Then
                                    TBHt(j, i).CooY = 0
                                    TBHt(j, i).HtY = "     --     "
                                End If
                                If By <= Ay0 Then
                                    pente = Math.Atan((Ay0 - Ay1) / (Ax0 - Ax1))
                                    penteahaN = Math.Atan((Ay0 - By) / (Ax0 - Bx))
                                    If penteahaN < pente Then
                                        TBHt(j, i).CooY = 0
                                        TBHt(j, i).HtY = "     --     "
                                    End If
                                End If
                            End If
                        Next j
                    Next i
                End If

            End If

            '#########################################################################
            '                   xJuin > JuinX
            '#########################################################################
            If xJuin > JuinX Then
                For i = 0 To upTBHt
                    For j = 1 To NColHaut
                        If optXYStyleDroit.Checked = True Then
                            Bx = TBHt(1, i).CooX + CSng(Dltx)
                            By = TBHt(j, i).CooY + CSng(Dlty)
                        End If
                        If optXYCentre.Checked = True Then
                            Bx = TBHt(1, i).CooX
                            By = TBHt(j, i).CooY
                        End If
                        If Bx < xJuin And By >= abaisse Then
                            TBHt(j, i).CooY = 0
                            TBHt(j, i).HtY = "     --     "
                        End If

                        'Elseif width : Ax0 <= Ax1
                        If Ax0 <= Ax1 Then
                            If Bx >= Ax0 And Bx <= Ax1 Then
                                If By < Ay1 And By >= abaisse Then
                                    TBHt(j, i).CooY = 0
                                    TBHt(j, i).HtY = "     --     "
                                End If
                                If By <= Ay0 And By >= Ay1 Then
                                    pente = Math.Atan((Ay0 - Ay1) / (Ax1 - Ax0))
                                    penteahaN = Math.Atan((Ay0 - By) / (Bx - Ax0))
                                    If penteahaN > pente Then
                                        TBHt(j, i).CooY = 0
                                        TBHt(j, i).HtY = "     --     "
                                    End If
                                End If
                            End If
                        End If


                        'Elseif width : Ax0 > Ax1
                        If Ax0 > Ax1 Then
                            If Bx <= Ax0 And Bx >= Ax1 Then
                                If By <= Ay0 Then
                                    pente = Math.Atan((Ay0 - Ay1) / (Ax0 - Ax1))
                                    penteahaN = Math.Atan((Ay0 - By) / (Ax0 - Bx))
                                    If penteahaN < pente Then
                                        TBHt(j, i).CooY = 0
                                        TBHt(j, i).HtY = "     --     "
                                    End If
                                End If
                            End If

                            If Bx < Ax1 Then                            'ici quand Ax0 > Ax1
                                If By < abaisse And By >= Ay1 Then
                                    TBHt(j, i).CooY = 0
                                    TBHt(j, i).HtY = "     --     "
                                End If
                            End If

                        End If

                    Next j
                Next i
            End If

        Next a

Sortie:
        '===============================================================================================
        '       Effacer la courbe qui est collée à l'horizon (b <  0 )
        '       et à droite du Solstice de Juin
        For j = 1 To NColHaut

            ' Among the first three columns, a leading point followed by a blank is blanked, so a
            ' row does not start with a detached dot.
            i = 0
            Do
                If TBHt(j, 0).CooY <> 0 And TBHt(j, i + 1).HtY = "     --     " Then
                    TBHt(j, i).HtY = "     --     "
                    Exit Do
                End If
                i += 1
            Loop While i <= 2
            ' Only the first single point lying between two blanks is removed; the bound upTBHt -
            ' 2 keeps i + 2 in range.
            For i = 0 To upTBHt - 2

                If TBHt(j, i).HtY = "     --     " And TBHt(j, i + 1).CooY <> 0 Then
                    If TBHt(j, i + 2).HtY = "     --     " Then
                        TBHt(j, i + 1).CooY = 0
                        TBHt(j, i + 1).HtY = "     --     "
                        Exit For
                    End If
                End If
            Next i

            ' Only the label marker is set here and CooY is kept. This range needs upTBHt to be at
            ' least 3.
            For i = upTBHt - 3 To upTBHt - 1
                If TBHt(j, i).HtY = "     --     " And TBHt(j, i + 1).CooY <> 0 Then
                    TBHt(j, i + 1).HtY = "     --     "
                    Exit For
                End If
            Next i


            'L'effacement de la courbe ne continue pas jusqu'à cette point car elle peut être éparse
            'le juin par identification l'est et la courbe effacée confine avec les coubes limites.

        Next j
        '####################################################################################################
        '    FIN DU FILTRE AZI DES COURBES DU HT
        '####################################################################################################
        ' filtre des hauteurs dues à la profondeur
        Dim aH As Double   ' angle lié aux bassins
        For i = 0 To upTBHt
            For j = 1 To NColHaut
                If optXYStyleDroit.Checked = True Then
                    Bx = TBHt(1, i).CooX + CSng(Dltx)
                    By = TBHt(j, i).CooY + CSng(Dlty)
                End If
                If optXYCentre.Checked = True Then
                    Bx = TBHt(1, i).CooX
                    By = TBHt(j, i).CooY
                End If
                'mérci à Pythagore
                aH = Math.Sqrt(Math.Abs((Bx ^ 2)) + Math.Abs((By ^ 2)))
                ' The distance from the origin limits reach, for example Bx = 3 and By = -4 give
                ' 5, which is hidden when LimRDec < 5.
                If aH > LimRDec Then
                    TBHt(j, i).CooY = 0
                    TBHt(j, i).HtY = "     --     "
                End If
            Next j
        Next i


    End Sub

    Private Sub NORDSudEst_HAUTEURdessin_cas5()

        '       ****************************************************
        '       * MODULE DE dessin DES COURBES du HAUT en COORDONEES TERRESTRES
        '       *   une plage à l'ouest ou à l'est
        '       *
        '       *     Effacement à droite de la courbe Left si utile
        '       *     Effacement à droite de la courbe right si utile
        '       *
        '       *
        '       *****************************************************************

        Dim i, j, L As Integer

        Dim R1, R2, R3 As Single
        R1 = uTCx * 2         ' points colorés   les effacants
        R2 = uTCx * 4        'tirets jaune + vert + rouge
        R3 = uTCx * 5         ' points noirs   barré du 0

        upDHaut = upTBHt
        ReDim DHaut(NColHaut, upDHaut)

        '==================================================================================================
        '   Dessins de la courbe Left + droit de la plage à droite de la Table
        '   Toute la 1ère colonne sera remplie2d + 1     ce sont les 1ers points 'left de chaque line (courbe horizontale).

        L = 1

        flag1plage = True
        flag2plages = False

        If optXYStyleDroit.Checked Then

            ' In this routine the first TBHt index i is the height column and j is the azimuth,
            ' the reverse of the names used in the routines above.
            For j = 0 To upTBHt - 1
                For i = 1 To NColHaut        '   CooX + i)
                    If TBHt(i, j).HtY <> "     --     " Then
                        DHaut(i, L).R = R1         'ce sont les 1ers points 'left de chaque line (courbe horizontale).
                        DHaut(i, L).X = TBHt(1, j).CooX - R1 / 2
                        DHaut(i, L).Y = TBHt(i, j).CooY + R1 / 2

                        ' Azimuths ending in 5 (5, 15, 25...) get the R2 marker; 25 / 10 = 2.5
                        ' leaves 0.5.
                        If TBHt(1, j).Aa / 10 - Math.Truncate(TBHt(1, j).Aa / 10) = 0.5 Then
                            DHaut(i, L).R = R2     ' points coles rouge,jaune,vert et bleu
                            DHaut(i, L).X = TBHt(1, j).CooX - R2 / 2
                            DHaut(i, L).Y = TBHt(i, j).CooY + R2 / 2
                        End If
                        ' Multiples of 10, 0 included, get the largest marker R3, and all other
                        ' degrees get R1.
                        If TBHt(1, j).Aa / 10 - Math.Truncate(TBHt(1, j).Aa / 10) = 0 Then
                            DHaut(i, L).R = R3     ' points noir
                            DHaut(i, L).X = TBHt(1, j).CooX - R3 / 2
                            DHaut(i, L).Y = TBHt(i, j).CooY + R3 / 2
                        End If
                    End If
                Next i
                ' L = j + 1, and j stops at upTBHt - 1, so L ends at upTBHt, the upper bound of
                ' DHaut.
                L += 1
            Next j

            '###############################################################
            '   On remplit le tableau de titre avec les titres de menu HAUT
            '================================================================================================
            Dim ii, lng As Integer
            Dim LongTitle As Single    'longueur du titre

            '           TiDHaut(1,0) : titre ; TiDHaut(1,1) : x ; TiDHaut(1,2) : y

            '    Réglage pour les titres en COOR HT Pour la courbe HT left
            For ii = 1 To upTiDHaut
                lng = Len(TiDHaut(1, ii).Titre)
                LongTitle = lng

                If TiDHaut(1, ii).X <= 0 Then
                    ' A label left of the origin is moved left by 9 uTCx per half character, for
                    ' example "+ 30°" has 5 characters and moves by -22.5 uTCx.
                    TiDHaut(1, ii).X += ((-LongTitle / 2) * 9 * uTCx)
                End If

                If TiDHaut(1, ii).X > 0 Then
                    TiDHaut(1, ii).X += ((-LongTitle / 2) * 2 * uTCx)
                End If

                ' Left labels are raised by 13 and right labels by 12 times the mean of uTCx and
                ' uTCy.
                TiDHaut(1, ii).Y += 13 * ((uTCx + uTCy) / 2)
            Next ii

            '    Réglage pour les titres en COOR HT Pour la courbe HT droite
            For ii = 1 To upTiDHaut
                lng = Len(TiDHaut(2, ii).Titre)
                LongTitle = lng

                TiDHaut(2, ii).X += ((-LongTitle / 2) * uTCx)

                TiDHaut(2, ii).Y += 12 * ((uTCx + uTCy) / 2)
            Next ii


        End If

        If optXYCentre.Checked Then

            For j = 0 To upTBHt - 1
                For i = 1 To NColHaut        '   CooX + i)
                    If TBHt(i, j).HtY <> "     --     " Then
                        DHaut(i, L).R = R1         'ce sont les 1ers points 'left de chaque line (courbe horizontale).
                        DHaut(i, L).X = TBHt(1, j).CooX - R1 / 2
                        DHaut(i, L).Y = TBHt(i, j).CooY + R1 / 2

                        If TBHt(1, j).Aa / 10 - Math.Truncate(TBHt(1, j).Aa / 10) = 0.5 Then
                            DHaut(i, L).R = R2     ' points coles rouge,jaune,vert et bleu
                            DHaut(i, L).X = TBHt(1, j).CooX - R2 / 2
                            DHaut(i, L).Y = TBHt(i, j).CooY + R2 / 2
                        End If
                        If TBHt(1, j).Aa / 10 - Math.Truncate(TBHt(1, j).Aa / 10) = 0 Then
                            DHaut(i, L).R = R3     ' points noir
                            DHaut(i, L).X = TBHt(1, j).CooX - R3 / 2
                            DHaut(i, L).Y = TBHt(i, j).CooY + R3 / 2
                        End If
                    End If
                Next i
                L += 1
            Next j

            '###############################################################
            '   On remplit le tableau de titre avec les titres de menu HAUT
            '================================================================================================
            Dim ii, lng As Integer
            Dim LongTitle As Single    'longueur du titre

            '           TiDHaut(1,0) : titre ; TiDHaut(1,1) : x ; TiDHaut(1,2) : y

            '    Réglage pour les titres en COOR HT Pour la courbe HT left
            For ii = 1 To upTiDHaut
                lng = Len(TiDHaut(1, ii).Titre)
                LongTitle = lng

                ' X already includes Dltx in centre mode, so the side test removes it first.
                If TiDHaut(1, ii).X - Dltx <= 0 Then      'si Dl > 0
                    TiDHaut(1, ii).X += ((-LongTitle / 2) * 9 * uTCx)

                End If

                If TiDHaut(1, ii).X - Dltx > 0 Then         'si Dl > 0
                    TiDHaut(1, ii).X += ((-LongTitle / 2) * uTCx)

                End If

                TiDHaut(1, ii).Y += 13 * ((uTCx + uTCy) / 2)
            Next ii

            '    Réglage pour les titres en COOR HT Pour la courbe HT droite
            For ii = 1 To upTiDHaut
                lng = Len(TiDHaut(2, ii).Titre)
                LongTitle = lng

                TiDHaut(2, ii).X += ((-LongTitle / 2) * uTCx)

                TiDHaut(2, ii).Y += 12 * ((uTCx + uTCy) / 2)
            Next ii


        End If

    End Sub
#End Region

#Region "azimuth et sa table NORDSudOUEST_LimitesAziHt_cas6"
    ''' <summary>
    ''' Computes the east and west limits azG and azD that size the height grid (nD in the height
    ''' routine).
    ''' </summary>
    Private Sub NORDSudOUEST_LimitesAziHt_cas6()
        ' ici azimuths gauche et droit doivent ếtre calculés et la TBltes HT et la TBltes Azi en même temps
        flagAzi_HT_Calculfait = False  'affirmer que le tableau des HT n'est aps encore calculer

        Dim Decli As Double     ' Récupérer en °
        ' Converts radians to degrees (180 / π).
        Decli = (RécupDécli * JP_RDD)

        angleDécli = RécupDécli 'en rad 'var de module pour le calcul dans ls HT du juin (... + angle décli...)

        If optXYStyleDroit.Checked = True Then
            ' The 0.01 margins keep the limit points just inside both table edges.
            DistBD = LargeurTable - DistBG
            DstGauche = DistBG - 0.01   '5 et 0.01 sont subctige lors des tracés del'axe azimutal
            DstDroite = DistBD - 0.01
        End If
        If optXYCentre.Checked = True Then
            DistBD = LargeurTable - (DistBG + Dltx)
            DstGauche = DistBG + Dltx - 0.01
            DstDroite = DistBD - 0.01
        End If


        '       **************************************************
        '   Gestion des limites
        '....     limite à gauche de -Dst G  et/ou limite à droite de + DstD
        '........ Premièrement cela empêche d'éviter un calcul trigo imprécis (extemum de la fonction arctan)...
        '         Secondemnnt, cela évite d'obtenir des azimuths inacceptables, trop grands

        Dim b, C As Double     ' Calcul de l'azimuth selon la branche à droite ou à gauche

        ' Each limit point is pushed 0.01 outward past the range, then clamped to the edges below.
        b = XminPlage - 0.01 - xSd  'de 10 micromètre en rod
        C = XmaxPlage + 0.01 - xSd

        ' Clamping keeps b / Sd bounded, so the azimuth stays below 90°; for example C = Sd gives
        ' aD = 45°.
        If b < -DstGauche Then b = -DstGauche
        If C > DstDroite Then C = DstDroite


        aG = Math.Atan((b / Sd)) * JP_RDD
        aD = Math.Atan((C / Sd)) * JP_RDD

        '----------------------------------------------------------------
        '    calcul de b'azimuth le plus inférieur

        Phi = Math.Abs(RécupLat)

        DécliSol = (JP_JUIN * JP_GR) ' déclinaison signée : angle positif si combiné
        ' à un ombre Est et vice versa.
        ' Juin est négatif quand la date dépasse le solstice du 22 juin, cela revient à majorer Phi avec un signe (-)
        Angle = Math.Asin((Math.Sin(Phi + DécliSol)) - (Math.Cos(Phi + DécliSol) * Math.Tan(Phi)))

        Angle = Angle * JP_RDD + 1  'vrai iw ya l'arcdecli qui joue
        Angle = 90 + Angle

        azGbis = Math.Round(Angle)

        'On a azG application de arcdecli pour l'azGbis le calcul ne doit pas se faire pour Juin,
        'dans la latitude bat la déclinaison du jour qui rapportée à juin donne 0 si jour = 22 juin

        azG = -(aG) - Decli
        ' The declination moves both limits the same way, for example aG = -40, aD = 30 and Decli
        ' = 5 give azG = 35 and azD = 35.
        azD = aD + Decli


        ' Math.Round uses banker's rounding, so 12.5 becomes 12 and 13.5 becomes 14.
        azG = Math.Round(azG)
        azD = Math.Round(azD)


        ' txtLimitAzi contient txt critér
        Tx1 = azG
        Tx2 = "° Est"
        Tx3 = azD
        Tx4 = "° Ouest"
        txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à  0°Sud  et  " & Tx3 & Tx4

        ' Runs only after azG and azD are set and shown.
        Call NORDSudOUEST_AZIMUTH_cas6()


    End Sub
#End Region

End Class
