Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This stretches an end segment of TG out to the frame edge. The last two points are used for
    ''' East and morning, the first two for West and evening, with hemisphere and side choosing
    ''' which marker transition in AABB must exist first.
    ''' </summary>
    Private Sub JuinTG()
        ' Ajout d'un point TG extrême pour pouvoir tracer TangenteEstOuest ou TangenteOuestEst qui fera 2 segments, par exemple Sud-Sud-Est puis Sud
        ' Sud-Ouest-Ouest
        Dim a As Integer
        Dim flagLeverSoleilSud As Boolean
        Dim pxA As Double, pyA As Double, pxB As Double, pyB As Double
        '_____________________________________________________________________________
        If FlagHemiNord Then
            ' jamais question d'inversion d'étés si hémisphère nord
            '-----------------------------------------------------------------------------------------
            If flagSud And frmParamCadran.lblWE.Text = "Est" Then
                ' Two points are needed to give the direction A-B. This Exit Sub, like every other
                ' one here, also skips all later blocks, including the flagMatin and flagSoir
                ' extensions.
                If upTG <= 1 Then Exit Sub
                '____________________________________________________________________
                ' le nouveau point plaqué sur le bord est forcément dans la zone "Sud" donc à gauche du 21Juin
                ' DONC
                '        - lever et coucher et NON INVERSION
                '  si flagLeverSoleilSud à vrai
                '  ÉCRIT la ligne SUD et le nouveau point plaqué sur le bord Est sera le premier du lever du soleil
                ' SINON
                '   déplacer les points avant l'arrivée en "Sud" de la constellation
                '  puis
                '       - coucher seul
                '____________________________________________________________________
                For a = 1 To upAABB
                    ' This finds the first row where Juin21 turns into the marker. If there is
                    ' none, including when upAABB = 0, the sub exits and no later block runs.
                    If AABB(a - 1).Juin21 <> "  >|x|<  " And AABB(a).Juin21 = "  >|x|<  " Then
                        flagLeverSoleilSud = True
                        Exit For
                    End If
                Next
                If Not flagLeverSoleilSud Then Exit Sub
                If flagLeverSoleilSud Then
                    ' Séquence AB incluant le nouveau point plaqué Est en A
                    pxA = TG(upTG - 2).X
                    pyA = TG(upTG - 2).Y
                    pxB = TG(upTG - 1).X
                    pyB = TG(upTG - 1).Y
                    '________________________________________________________________________________
                    MadamZo(pxB - pxA, pyB - pyA)
                    ProlongerDéclinaisons(pxA, pyA)
                    '_____________________________________________
                    ReDim Preserve TG(upTG + 1)
                    ' TG holds Single values, so the Double result is narrowed here and loses
                    ' precision.
                    TG(upTG - 1).X = CSng(NewX) ' reconnaissance dx double - single
                    TG(upTG - 1).Y = CSng(NewY) ' reconnaissance dx double - single
                End If
            End If
            '-----------------------------------------------------------------------------------------
            If flagMatin Then
                If upTG <= 1 Then Exit Sub
                pxA = TG(upTG - 2).X
                pyA = TG(upTG - 2).Y
                pxB = TG(upTG - 1).X
                pyB = TG(upTG - 1).Y
                '________________________________________________________________________________
                MadamZo(pxB - pxA, pyB - pyA)
                ProlongerDéclinaisons(pxA, pyA)
                '_____________________________________________
                ReDim Preserve TG(upTG + 1)
                TG(upTG - 1).X = CSng(NewX) ' reconnaissance dx double - single
                TG(upTG - 1).Y = CSng(NewY) ' reconnaissance dx double - single
            End If
            '-----------------------------------------------------------------------------------------
            If flagSud And frmParamCadran.lblWE.Text = "Ouest" Then
                If upTG <= 1 Then Exit Sub
                '____________________________________________________________________
                ' le nouveau point plaqué sur le bord ouest forcément dans la zone "Sud" donc à droite du 21Juin
                ' DONC 
                '        -Coucher puis Lever avec INVERSION
                '  si flagLeverSoleilSud à vrai
                '  ÉCRIT la ligne SUD et la première ligne SUD du lever doit être modifiée
                ' SINON
                '   déplacer les points avant l'arrivée en "Sud" de la constellation
                '  puis
                '       ;Coucher seul
                '____________________________________________________________________
                For a = 0 To upAABB - 1
                    ' This side looks for the first row where Juin21 leaves the marker, not where
                    ' it enters it.
                    If AABB(a).Juin21 = "  >|x|<  " And AABB(a + 1).Juin21 <> "  >|x|<  " Then
                        flagLeverSoleilSud = True
                        Exit For
                    End If
                Next
                If Not flagLeverSoleilSud Then Exit Sub
                If flagLeverSoleilSud Then
                    ' Séquence AB incluant le nouveau point plaqué Ouest en A
                    pxA = TG(1).X
                    pyA = TG(1).Y
                    pxB = TG(0).X
                    pyB = TG(0).Y
                    '________________________________________________________________________________
                    MadamZo(pxB - pxA, pyB - pyA)
                    ProlongerDéclinaisons(pxA, pyA)
                    '_____________________________________________
                    TG(0).X = CSng(NewX) ' reconnaissance dx double - single
                    TG(0).Y = CSng(NewY) ' reconnaissance dx double - single
                End If
            End If
            '-----------------------------------------------------------------------------------------
            If flagSoir Then
                If upTG <= 1 Then Exit Sub
                pxA = TG(1).X
                pyA = TG(1).Y
                pxB = TG(0).X
                pyB = TG(0).Y
                '________________________________________________________________________________
                MadamZo(pxB - pxA, pyB - pyA)
                ProlongerDéclinaisons(pxA, pyA)
                '_____________________________________________
                TG(0).X = CSng(NewX) ' reconnaissance dx double - single
                TG(0).Y = CSng(NewY) ' reconnaissance dx double - single
            End If
        End If
        '____________________________________________________________________________________________
        If FlagHemiSud Then
            'inversions possibles d'étés si hémisphère Sud
            '-----------------------------------------------------------------------------------------
            If flagSud And frmParamCadran.lblWE.Text = "Est" Then
                If upTG <= 1 Then Exit Sub
                '____________________________________________________________________
                ' le nouveau point plaqué sur le bord est est soit dans la zone "Sud" donc à gauche du 21Juin ou sur l'autre zone donc à gauche du 21Juin
                ' si dans la zone "Sud" donc à gauche du 21Juin
                ' DONC
                '        - lever et coucher et NON INVERSION
                '  si flagLeverSoleilSud à vrai
                '  ÉCRIT la ligne SUD et le nouveau point plaqué sur le bord Est sera le premier du lever du soleil
                ' SINON
                '   déplacer les points avant l'arrivée en "Sud" de la constellation
                '  puis
                '       - coucher seul
                ' si dans la zone "Sud" donc à droite du 21Juin alors
                ' DONC 
                '        -Coucher puis Lever avec INVERSION
                '  si flagLeverSoleilSud à vrai
                '  ÉCRIT la ligne SUD et la première ligne SUD du lever doit être modifiée
                ' SINON
                '   déplacer les points avant l'arrivée en "Sud" de la constellation
                '  puis
                '       ;Coucher seul
                '____________________________________________________________________
                For a = 1 To upAABB
                    If AABB(a - 1).Juin21 <> "  >|x|<  " And AABB(a).Juin21 = "  >|x|<  " Then
                        ' TEST a-2 (passage en hémisphère Sud)
                        If a - 2 > 0 AndAlso AABB(a - 2).Juin21 = "    o    " Then
                            Exit For
                        Else
                            flagLeverSoleilSud = True
                            Exit For
                        End If
                    End If
                Next
                If Not flagLeverSoleilSud Then Exit Sub
                If flagLeverSoleilSud Then
                    ' Séquence AB incluant le nouveau point plaqué Est en A
                    pxA = TG(upTG - 2).X
                    pyA = TG(upTG - 2).Y
                    pxB = TG(upTG - 1).X
                    pyB = TG(upTG - 1).Y
                    '________________________________________________________________________________
                    MadamZo(pxB - pxA, pyB - pyA)
                    ProlongerDéclinaisons(pxA, pyA)
                    '_____________________________________________
                    ReDim Preserve TG(upTG + 1)
                    TG(upTG - 1).X = CSng(NewX) ' reconnaissance dx double - single
                    TG(upTG - 1).Y = CSng(NewY) ' reconnaissance dx double - single
                End If
            End If
            '-----------------------------------------------------------------------------------------
            If flagMatin Then
                If upTG <= 1 Then Exit Sub
                pxA = TG(upTG - 2).X
                pyA = TG(upTG - 2).Y
                pxB = TG(upTG - 1).X
                pyB = TG(upTG - 1).Y
                '________________________________________________________________________________
                MadamZo(pxB - pxA, pyB - pyA)
                ProlongerDéclinaisons(pxA, pyA)
                '_____________________________________________
                ReDim Preserve TG(upTG + 1)
                TG(upTG - 1).X = CSng(NewX) ' reconnaissance dx double - single
                TG(upTG - 1).Y = CSng(NewY) ' reconnaissance dx double - single
            End If
            '-----------------------------------------------------------------------------------------
            If flagSud And frmParamCadran.lblWE.Text = "Ouest" Then
                If upTG <= 1 Then Exit Sub
                '____________________________________________________________________
                ' le nouveau point plaqué sur le bord ouest est est soit dans la zone "Sud" donc à gauche du 21Juin ou sur l'autre zone donc à gauche du 21Juin
                ' si dans la zone "Sud" donc à gauche du 21Juin
                ' DONC 
                '        -Coucher puis Lever avec INVERSION
                '  si flagLeverSoleilSud à vrai
                '  ÉCRIT la ligne SUD et la première ligne SUD du lever doit être modifiée
                ' SINON
                '   déplacer les points avant l'arrivée en "Sud" de la constellation
                '  puis
                '       ;Coucher seul
                ' si dans la zone "Sud" donc à gauche du 21Juin
                ' DONC
                '        - lever et coucher et NON INVERSION
                '  si flagLeverSoleilSud à vrai
                '  ÉCRIT la ligne SUD et le nouveau point plaqué sur le bord Est sera le premier du lever du soleil
                ' SINON
                '   déplacer les points avant l'arrivée en "Sud" de la constellation
                '  puis
                '       - coucher seul
                '____________________________________________________________________
                For a = 0 To upAABB - 1
                    If AABB(a).Juin21 = "  >|x|<  " And AABB(a + 1).Juin21 <> "  >|x|<  " Then
                        flagLeverSoleilSud = True
                        Exit For
                    End If
                Next
                If Not flagLeverSoleilSud Then Exit Sub
                If flagLeverSoleilSud Then
                    ' Séquence AB incluant le nouveau point plaqué Est en A
                    pxA = TG(1).X
                    pyA = TG(1).Y
                    pxB = TG(0).X
                    pyB = TG(0).Y
                    '________________________________________________________________________________
                    MadamZo(pxB - pxA, pyB - pyA)
                    ProlongerDéclinaisons(pxA, pyA)
                    '_____________________________________________
                    TG(0).X = CSng(NewX) ' reconnaissance dx double - single
                    TG(0).Y = CSng(NewY) ' reconnaissance dx double - single
                End If
            End If
            '-----------------------------------------------------------------------------------------
            If flagSoir Then
                If upTG <= 1 Then Exit Sub
                pxA = TG(1).X
                pyA = TG(1).Y
                pxB = TG(0).X
                pyB = TG(0).Y
                '________________________________________________________________________________
                MadamZo(pxB - pxA, pyB - pyA)
                ProlongerDéclinaisons(pxA, pyA)
                '_____________________________________________
                TG(0).X = CSng(NewX) ' reconnaissance dx double - single
                TG(0).Y = CSng(NewY) ' reconnaissance dx double - single
            End If
        End If

    End Sub
    Private Sub ProlongerDéclinaisons(xA As Double, yA As Double) ' coordonnées du point A
        Dim pxP As Double, pyP As Double
        ' si Gisement plus petit que 180° prolonger jusqu'à la droite verticale du 12h ; sera ensuite prolongée jusqu'aux Heures Légales de Lever et Coucher
        If Gisem <= JP_Pi Then
            pxP = DssTB(3).x1 - xA
            pyP = yA - DssTB(3).y1
            ' conversion avec coordonnées physiques - double  (pxP et pyP peuvent être négatifs)
            NewY = yA + pxP * Math.Tan(JP_90 - Gisem)
            If NewY >= DssTB(3).y1 Then
                NewX = DssTB(3).x1
            End If
            If NewY < DssTB(3).y1 Then
                NewX = xA + pyP * Math.Tan(JP_Pi - Gisem)
                NewY = DssTB(3).y1
            End If
        End If
        '......................................................
        If Gisem > JP_Pi Then ' donc entre 180 et 360°
            pxP = DssTB(0).x1 - xA
            pyP = DssTB(0).y1 - yA
            NewY = yA + pxP * Math.Tan(jp_270 - Gisem)
            If NewY >= DssTB(0).y1 Then
                NewX = DssTB(0).x1
            End If
            If NewY < DssTB(0).y1 Then
                NewX = xA + pyP * Math.Tan(Gisem - JP_Pi)
                NewY = DssTB(0).y1
            End If
        End If

    End Sub
    Private Sub MadamZo(dx As Double, dy As Double)
        '(l'horizontale exprimée en x est à l'envers dans le sens des x croissants )
        If dx >= 0 And dy >= 0 Then
            ' premier cadrant
            If dy >= dx Then Gisem = Math.Atan(dx / dy)
            If dy < dx Then Gisem = JP_90 - Math.Atan(dy / dx)
        End If

        If dx >= 0 And dy <= 0 Then
            ' deuxième cadrant
            If Math.Abs(dy) <= dx Then Gisem = JP_90 - Math.Atan(dy / dx)
            If Math.Abs(dy) > dx Then Gisem = JP_Pi + Math.Atan(dx / dy)
        End If
        If dx <= 0 And dy <= 0 Then
            ' troisième cadrant
            If dy <= dx Then Gisem = JP_Pi + Math.Atan(dx / dy)
            If dy > dx Then Gisem = jp_270 - Math.Atan(dy / dx)
        End If
        If dx <= 0 And dy >= 0 Then
            ' Quatrième cadrant
            If dy <= -dx Then Gisem = jp_270 - Math.Atan(dy / dx)
            ' The quadrant tests overlap on the axes, so the last matching block wins. With dx = 0
            ' and dy > 0 the result is 2π, not the 0 set by the first block.
            If dy > -dx Then Gisem = jp_360 + Math.Atan(dx / dy)
        End If
    End Sub
    Private Sub TrimAGauche(Px As Double, Py As Double) ' Px<0  ; Py>0   Point de départ sur l'extérieur du cadre  à gauche et en haut
        ' This meets the left edge x = 0. For example, Azimuth = 5π/4, Px = -2 and Py = 3 give
        ' yPti = 3 + 2 / 1 = 5. At Azimuth = π the tangent is 0 and yPti becomes infinite.
        xPti = 0
        ' TAngente en bas à gauche ou en haut à droite. Pas besoin de tester Px<>0
        yPti = Py + (-Px / Math.Tan(Azimuth - JP_Pi))
    End Sub
    Private Sub TrimEnBas(Px As Double, Py As Double) ' Px<LargeurCadre  ; Py<0   Point de départ sur l'extérieur du cadre  en bas et à gauche
        ' Py peut aussi être égal à 0 sur une TAngente à intérieur du cadre
        yPti = 0
        ' This meets the bottom edge y = 0. Both formulas give Px at Azimuth = π, so the overlap
        ' there is harmless. For example, with Px = 5 and Py = -2, Azimuth = 3π/4 gives 3 and
        ' Azimuth = 5π/4 gives 7.
        If Azimuth <= JP_Pi Then xPti = Px - -Py * Math.Tan(JP_Pi - Azimuth)
        If Azimuth >= JP_Pi Then xPti = Px + -Py * Math.Tan(Azimuth - JP_Pi)
    End Sub
    Private Sub TrimADROITE(Px As Double, Py As Double) ' Px>LargeurCadre ; Py>0   Point de départ sur l'extérieur du cadre à droite et en bas
        ' Px peut aussi être = à LargeurCadre sur une TAngente à intérieur du cadre
        xPti = LargeurCadre
        ' This meets the right edge x = LargeurCadre. For example, LargeurCadre = 10, Px = 12, Py
        ' = 1 and Azimuth = 3π/4 give yPti = 1 + 2 / 1 = 3.
        yPti = Py + ((Px - LargeurCadre) / Math.Tan(JP_Pi - Azimuth))
    End Sub
    ''' <summary>
    ''' This fills dgwGrille with the A and B points and the per-date positions for each hour. The
    ''' tangent points are added when the style is truncated or wide.
    ''' </summary>
    Private Sub GrilleDéclinaison()
        Dim a As Integer
        ' Première ligne d'entête
        ' puis éventuellement deuxième ligne d'entête.
        ' La section des données
        Dim cellule As DataGridViewCellStyle
        ' Définir un style par défaut pour la grille.
        cellule = dgwGrille.DefaultCellStyle
        cellule.BackColor = Color.FromArgb(224, 224, 224)
        cellule.ForeColor = Color.Black
        cellule.SelectionBackColor = Color.FromArgb(255, 192, 255)
        With dgwGrille
            .ColumnCount = 0 ' OBLIGATOIREMENT LES COLONNES AVANT LES LIGNES  SINON PLANTE AU DEBUGAGE
            ' With ColumnCount already at 0, this leaves the grid empty before the new column
            ' count is set.
            .RowCount = 0
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgwGrille
            ' There are fifteen columns, one for each value of the header row below. dgwTcol uses
            ' the same count and the same header row.
            .ColumnCount = 15
        End With
        With dgwGrille.Rows
            .Add("     Heure     ", " * ",
            "          Ax          ", "          Ay          ", " * ",
            "          Bx          ", "          By       ", " * ",
        "      21Dec.     ", "21Jan./22Nov.", "21Fév./21Oct.", " 20Mars/22Sep.", "21Avr./22Août", " 22Mai/22Juil.", "      21Juin      ")
            For a = 0 To upAABB
                .Add(AABB(a).Heure, " * ", AABB(a).Ax, AABB(a).Ay, " * ", AABB(a).Bx, AABB(a).By, " * ", AABB(a).Dec22, AABB(a).Jan21Nov, AABB(a).Fev21Oct, AABB(a).Mar21Sep, AABB(a).Avr21Aou, AABB(a).Mai21Jui, AABB(a).Juin21)
            Next
            If flagStyleTronqué Or flagStyleGrandeLargeur Then
                For a = 0 To upHeureXY ' Convert Single en String pour afficher le point de tangence utilisé avec le cadran tronqué
                    ' A point with x1 = 0 gets no text here. The listing below skips any hour
                    ' whose strX1 is Nothing or empty.
                    If HeureXY(a).x1 <> 0 Then
                        HeureXY(a).strX1 = "x1= " & Format(HeureXY(a).x1, "#0.0000")
                        HeureXY(a).strY1 = "y1= " & Format(HeureXY(a).y1, "#0.0000")
                        HeureXY(a).strX2 = "x2= " & Format(HeureXY(a).x2, "#0.0000")
                        HeureXY(a).strY2 = "y2= " & Format(HeureXY(a).y2, "#0.0000")
                    End If
                Next
                ' Rows given fewer values than there are columns leave the remaining cells empty.
                If flagStyleTronqué Then .Add("STYLE", " * ", "tronqué")
                If flagStyleGrandeLargeur Then .Add("STYLE", " * ", "grande", "largeur")
                For a = 0 To upHeureXY
                    If HeureXY(a).strX1 <> Nothing Then .Add(HeureXY(a).Heure & "H.", " * ", HeureXY(a).strX1, HeureXY(a).strY1, " * ", HeureXY(a).strX2, HeureXY(a).strY2, " * ")
                Next
            End If
            ' This is a closing separator row.
            .Add("", " * ", "", "", " * ", "", "", " * ")
        End With

        ' dgwTcol receives only the header row, identical to the first row of dgwGrille.
        With dgwTcol
            .ColumnCount = 15
            .RowCount = 0
        End With
        With dgwTcol.Rows
            .Add("     Heure     ", " * ", "          Ax          ", "          Ay          ", " * ", "          Bx          ", "          By       ", " * ", "      21Dec.     ", "21Jan./22Nov.", "21Fév./21Oct.", " 20Mars/22Sep.", "21Avr./22Août", " 22Mai/22Juil.", "      21Juin      ")
        End With
        ' Définir le style
        lblAvertissement.BackColor = Color.Silver
        lblAvertissement.ForeColor = Color.FromArgb(0, 0, 192)
        lblAvertissement.Enabled = True
        lblAvertissement.Text = " o_ Le soleil est sous l'horizon.         |o|_La droite sort du cadre.         >|+|<_Le point calculé est en dehors de la table."
        ' The button is set back to the first of its three steps each time this table is built.
        cmdTemBabIta.Text = "Calculer les heures temporaires, babyloniques, italiques.     (1/3)"
        cmdTemBabIta.BackColor = Color.FromArgb(255, 128, 255)
        ' These flags record which table is shown. Every Grille routine sets all seven; this one
        ' marks the declination table and clears the temporary-hour steps.
        flagGrilleDéclinaison = True
        flagGrilleMéridienne = False
        flagGrilleHeuresLégales = False
        flagTableauINACTemBabItaFait = False
        flagGrilleTemBabItaFait1 = False
        flagGrilleTemBabItaFait2 = False
        flagGrilleTemBabItaFait3 = False
    End Sub
    Private Sub GrilleHeuresLégales()
        Dim a As Integer
        ' Première ligne d'entête
        ' puis éventuellement deuxième ligne d'entête.
        ' La section des données
        Dim cellule As DataGridViewCellStyle
        cellule = dgwGrille.DefaultCellStyle
        cellule.BackColor = Color.FromArgb(224, 224, 224)
        cellule.ForeColor = Color.Black
        cellule.SelectionBackColor = Color.FromArgb(255, 192, 255)
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgwGrille
            .ColumnCount = 11
        End With
        With dgwGrille.Rows
            .Add("         Date         ", " * ", "Correction", "", "          Ax          ", "          Ay          ", " * ", "          Bx          ", "          By       ", " * ", "  Intersection  ")
            ' EqTpHL is read from index 1, so index 0 is not listed.
            For a = 1 To upEqTpHL
                .Add(EqTpHL(a).EqDate, " * ", EqTpHL(a).EqCorrection, " * ", EqTpHL(a).Ax, EqTpHL(a).Ay, " * ", EqTpHL(a).Bx, EqTpHL(a).By, " * ", EqTpHL(a).EqIntersection)
            Next
        End With

        With dgwTcol
            .ColumnCount = 11
            .RowCount = 0
        End With
        With dgwTcol.Rows
            .Add("         Date         ", " * ", "Correction", " * ", "          Ax          ", "          Ay          ", " * ", "          Bx          ", "          By       ", " * ", "  Intersection  ")
        End With
        flagGrilleDéclinaison = False
        flagGrilleMéridienne = False
        flagGrilleHeuresLégales = True
        flagTableauINACTemBabItaFait = False
        flagGrilleTemBabItaFait1 = False
        flagGrilleTemBabItaFait2 = False
        flagGrilleTemBabItaFait3 = False
    End Sub
    Private Sub GrilleMéridienne()
        Dim a As Integer
        ' Première ligne d'entête
        ' puis éventuellement deuxième ligne d'entête.
        ' La section des données
        Dim cellule As DataGridViewCellStyle
        cellule = dgwGrille.DefaultCellStyle
        cellule.BackColor = Color.FromArgb(224, 224, 224)
        cellule.ForeColor = Color.Black
        cellule.SelectionBackColor = Color.FromArgb(255, 192, 255)
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgwGrille
            .ColumnCount = 11
        End With
        With dgwGrille.Rows
            .Add("         Date         ", "Correction 12h(TU)", "    Ligne horaire    ", " * ", "          Ax          ", "          Ay          ", " * ", "          Bx          ", "          By          ", " * ", "  Intersection  ")
            For a = 1 To upEqTp - 1  ' déjà rajouté 1 pendant l'affichage pour calculer les Equinoxes  et ... rajouter le post-XXème siècle uniquement si dateA20èmeYY lundi 2017_01_16
                .Add(MTMinac(a).EqDate, MTMinac(a).EqCorrection, MTMinac(a).MTMHeure, " * ", MTMinac(a).Ax, MTMinac(a).Ay, " * ", MTMinac(a).Bx, MTMinac(a).By, " * ", MTMinac(a).dAPi)
            Next

        End With

        With dgwTcol
            .ColumnCount = 11
            .RowCount = 0
        End With
        With dgwTcol.Rows
            .Add("         Date         ", "Correction 12h(TU)", "    Ligne horaire    ", " * ", "          Ax          ", "          Ay          ", " * ", "          Bx          ", "          By          ", " * ", "  Intersection  ")
        End With
        flagGrilleDéclinaison = False
        flagGrilleMéridienne = True
        flagGrilleHeuresLégales = False
        flagTableauINACTemBabItaFait = False
        flagGrilleTemBabItaFait1 = False
        flagGrilleTemBabItaFait2 = False
        flagGrilleTemBabItaFait3 = False
    End Sub
    Private Sub GrilleTemBabIta1()
        Dim a As Integer
        ' Première ligne d'entête
        ' puis éventuellement deuxième ligne d'entête.
        ' La section des données
        Dim cellule As DataGridViewCellStyle
        cellule = dgwGrille.DefaultCellStyle
        cellule.BackColor = Color.FromArgb(224, 224, 224)
        cellule.ForeColor = Color.Black
        cellule.SelectionBackColor = Color.FromArgb(255, 192, 255)
        With dgwGrille
            .ColumnCount = 0 ' OBLIGATOIREMENT LES COLONNES AVANT LES LIGNES SINON PLANTE AU DEBUGAGE
            .RowCount = 0
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgwGrille
            .ColumnCount = 6
        End With
        With dgwGrille.Rows
            .Add("           Date          ", " Déclinaison ", "        Lever        ", "     Coucher     ", "      Heure      ", "Heures temporaires ")
            ' TBi is listed from index 0 through upTBi.
            For a = 0 To upTBi
                .Add(TBi(a).TeDate, TBi(a).TeDeclinaison, TBi(a).TeLever, TBi(a).TeCoucher, TBi(a).TeHeure, TBi(a).TeHTemp)
            Next
        End With

        With dgwTcol
            .ColumnCount = 6
            .RowCount = 0
        End With
        With dgwTcol.Rows
            .Add("           Date          ", " Déclinaison ", "        Lever        ", "     Coucher     ", "      Heure      ", "Heures temporaires ")
        End With
        flagGrilleDéclinaison = False
        flagGrilleMéridienne = False
        flagGrilleHeuresLégales = False
        ' Unlike the other tables, this one marks the temporary-hour table as done and step 1 as
        ' reached.
        flagTableauINACTemBabItaFait = True
        flagGrilleTemBabItaFait1 = True
        flagGrilleTemBabItaFait2 = False
        flagGrilleTemBabItaFait3 = False
    End Sub

End Class
