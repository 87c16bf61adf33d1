' Builds the horizontal coordinate tables for a north-facing, two-range case and turns them into
' drawable data. The height routine fills TBHt. One index is the row: each integer azimuth of a
' first block, a separator row, then a second block stepping westwards. The other index is the
' height column in 10° steps. Each cell gets a projected X/Y pair. Rows outside the table limits
' get the "     --     " placeholder. It then calls the filter, which blanks points hidden behind
' the TG/TG2 polylines, the June limits or a radius limit. Next it places height-line labels in
' TiDHaut, and finally it calls GrilleHauteur and the drawing routine. The azimuth routine
' separately turns TBAzi points into circle markers in DAzi and places column titles. All state is
' form-level, and the optXYStyleDroit/optXYCentre options decide how the Dltx/Dlty offsets are
' applied.
Option Strict Off
Option Explicit On
Partial Public Class frmCooHorizontales
	Inherits System.Windows.Forms.Form
	
    '============================================================================================
    Private Sub NORDseptentrional_2Plages_AZIMUTHdessin_cas11()
        '=========================================================
        'LIMITES de la table
        '=========================================================
        Dim f As Integer
        Dim i, col, Lg As Integer
        ' Three marker diameters: small, medium and large circles, chosen per row from the
        ' tenths-of-degree value Aa.
        Dim RONDmed, RONDpet, RONDgd, NbLet As Single
        Dim Somme As Single

        '=======================================================
        RONDpet = uTCx * 2
        ' Diameters scale with uTCx; for example uTCx = 1.5 gives 3, 6 and 7.5.
        RONDmed = uTCx * 4
        RONDgd = uTCx * 5
        '=========================================================
        'CHOIX du MODULE:
        '=========================================================
        '=========================================================
        'Pour la 1ère Colonne: R, X, Y
        '=========================================================

        upDAzi = upTBAzi

        ' ReDim discards any previous DAzi content. The second index is col, which starts at 1 and
        ' advances once per row i from 3 to upDAzi, so it ends at upDAzi - 2.
        ReDim DAzi(NColAzi, upDAzi)
        '---------------------------------------------------------
        col = 1
        ' With the straight style, hidden points are detected by a zero CooY. If neither style
        ' option is checked, DAzi stays zero-filled and only the flags at the end are set.
        If optXYStyleDroit.Checked = True Then
            '==================================================
            'OK en Style droit
            For i = 3 To upDAzi
                ' Every marker of column f takes its X from row 4 of TBAzi, so a column of circles
                ' shares one vertical line. Only Y varies with row i.
                For f = 1 To NColAzi
                    '============================================
                    DAzi(f, col).R = RONDpet
                    ' Subtracting R/2 from X and adding R/2 to Y offsets the circle's bounding box
                    ' by half its diameter, so the circle is centred on the table point.
                    DAzi(f, col).X = TBAzi(f, 4).CooX - DAzi(f, col).R / 2
                    DAzi(f, col).Y = TBAzi(f, i).CooY + DAzi(f, col).R / 2
                    '..............................
                    'TBAzi().Aa   #### en 10e de ° :   xxx0 entier  xxx5 décimal
                    If TBAzi(f, i).CooY = 0 Or TBAzi(f, i).CooY = 0 Then
                        ' A zero Y sends the marker to X = -3 × LargeurTable, well outside the
                        ' drawing, instead of removing the entry.
                        DAzi(f, col).X = -(LargeurTable * 3)
                    End If

                    '#### Valeurs décimales (xxx5)
                    If (TBAzi(1, i - 3).Aa / 10) - Fix(TBAzi(1, i - 3).Aa / 10) = 0.5 Then
                        ' The size test reads row i - 3 of column 1, where Aa is in tenths of a
                        ' degree. Aa = 125 gives 12.5 - 12 = 0.5, a medium circle. Aa = 120 gives
                        ' 0, a large circle. Aa = 123 matches neither test and keeps the small
                        ' circle.
                        DAzi(f, col).R = RONDmed
                        ' X and Y are recomputed for the new diameter, so the off-table X set just
                        ' above is replaced. In this branch a zero Y is instead sent to -3 ×
                        ' HauteurTable.
                        DAzi(f, col).X = TBAzi(f, 4).CooX - DAzi(f, col).R / 2
                        DAzi(f, col).Y = TBAzi(f, i).CooY + DAzi(f, col).R / 2
                        If TBAzi(f, i).CooY = 0 Then
                            DAzi(f, col).Y = -(HauteurTable * 3)
                        End If
                    End If

                    '#### Valeurs entières
                    If (TBAzi(1, i - 3).Aa / 10) - Fix(TBAzi(1, i - 3).Aa / 10) = 0 Then
                        DAzi(f, col).R = RONDgd
                        DAzi(f, col).X = TBAzi(f, 4).CooX - DAzi(f, col).R / 2
                        DAzi(f, col).Y = TBAzi(f, i).CooY + DAzi(f, col).R / 2
                        ' For whole values a zero Y hides the marker, except at row 3 when row 4
                        ' of the same column has a nonzero Y. In that case the marker stays at Y =
                        ' R/2.
                        If TBAzi(f, i).CooY = 0 And (i > 3 Or TBAzi(f, 4).CooY = 0) Then
                            DAzi(f, col).Y = -(HauteurTable * 3)
                        End If
                    End If

                Next f
                ' One DAzi column per TBAzi row, independent of f.
                col = col + 1
            Next i
            '===============================================
            '################ Problème de titre
            '================================
            'Trouver la 1ère valeur de Y pour placer
            'le titre
            '================================
            For f = 1 To NColAzi
                ' The title goes above the first row from 3 that has a nonzero Y. It is centred on
                ' the column's X at 4 × uTCx per letter: a 6-letter title starts 12 × uTCx to the
                ' left, 20 × uTCy above the point. If every Y is zero, the previous title position
                ' is left as it was.
                For i = 3 To upDAzi
                    If TBAzi(f, i).CooY <> 0 Then
                        Lg = Len(TDAzi(f, 1).Titre)
                        NbLet = Lg
                        TDAzi(f, 1).pAzX = TBAzi(f, 4).CooX - ((NbLet / 2) * 4 * uTCx)
                        TDAzi(f, 1).pAzY = TBAzi(f, i).CooY + (20 * uTCy)
                        Exit For
                    End If
                Next i
            Next f

            '===============================================
            '################Il n'y a aucune vlt dans le tableau
            '=====================================================
            For f = 1 To NColAzi
                ' A column whose Y values sum to zero is treated as empty: its title is cleared
                ' and its position reset to the origin.
                Somme = 0
                For i = 3 To upDAzi
                    Somme = Somme + TBAzi(f, i).CooY
                Next i
                If Somme = 0 Then
                    TDAzi(f, 1).Titre = vbNullString
                    TDAzi(f, 1).pAzX = 0
                    TDAzi(f, 1).pAzY = 0
                End If
            Next f

        End If


        ' The centred style recognises hidden points by the AziY placeholder text rather than by a
        ' zero CooY, and it only moves X off the table.
        If optXYCentre.Checked = True Then

            For i = 3 To upDAzi
                For f = 1 To NColAzi
                    '============================================
                    DAzi(f, col).R = RONDpet
                    DAzi(f, col).X = TBAzi(f, 4).CooX - DAzi(f, col).R / 2
                    DAzi(f, col).Y = TBAzi(f, i).CooY + DAzi(f, col).R / 2
                    '..............................

                    If TBAzi(f, i).AziY = "     --     " Then DAzi(f, col).X = -(LargeurTable * 3)

                    '#### Valeurs décimales (xxx5)
                    If (TBAzi(1, i - 3).Aa / 10) - Fix(TBAzi(1, i - 3).Aa / 10) = 0.5 Then
                        DAzi(f, col).R = RONDmed
                        DAzi(f, col).X = TBAzi(f, 4).CooX - DAzi(f, col).R / 2
                        DAzi(f, col).Y = TBAzi(f, i).CooY + DAzi(f, col).R / 2
                        'TBAZI().Aa   #### en 10e de ° :   xxx0 entier  xxx5 décimal
                        If TBAzi(f, i).AziY = "     --     " Then DAzi(f, col).X = -(LargeurTable * 3)
                    End If

                    '#### Valeurs entières
                    If (TBAzi(1, i - 3).Aa / 10) - Fix(TBAzi(1, i - 3).Aa / 10) = 0 Then
                        DAzi(f, col).R = RONDgd
                        DAzi(f, col).X = TBAzi(f, 4).CooX - DAzi(f, col).R / 2
                        DAzi(f, col).Y = TBAzi(f, i).CooY + DAzi(f, col).R / 2
                        If TBAzi(f, i).AziY = "     --     " Then DAzi(f, col).X = -(LargeurTable * 3)
                    End If

                Next f
                col = col + 1
            Next i
            '===============================================
            '################ Problème de titre
            '# Trouver la 1ère valeur de Y pour placer
            '================================
            For f = 1 To NColAzi
                For i = 3 To upDAzi
                    ' Same title placement as in the straight style: first nonzero Y from row 3,
                    ' about 4 × uTCx per letter, 20 × uTCy above.
                    If TBAzi(f, i).CooY <> 0 Then
                        Lg = Len(TDAzi(f, 1).Titre)
                        NbLet = Lg
                        TDAzi(f, 1).pAzX = TBAzi(f, 4).CooX - ((NbLet / 2) * 4 * uTCx)
                        TDAzi(f, 1).pAzY = TBAzi(f, i).CooY + (20 * uTCy)
                        Exit For
                    End If
                Next i
            Next f

            '===============================================
            '################Il n'y a aucune vlt dans le tableau
            '=====================================================
            For f = 1 To NColAzi
                ' Same empty-column rule: a zero sum of Y clears the title and its position.
                Somme = 0
                For i = 3 To upDAzi
                    Somme = Somme + TBAzi(f, i).CooY
                Next i
                If Somme = 0 Then
                    TDAzi(f, 1).Titre = vbNullString
                    TDAzi(f, 1).pAzX = 0
                    TDAzi(f, 1).pAzY = 0
                End If
            Next f

        End If

        ' flagCHAzi records that the azimuth markers exist. The combined flag is raised only if
        ' the height lines were already done.
        flagCHAzi = True
        '===================================
        'Si les Hauteurs ont déjà été dessinées
        '============================================================
        If flagCHHauteur = True Then flagAzimutHauteur = True

    End Sub
    '====================================================================================================


    Private Sub NORDseptentrional_2Plages_HAUTEUR_cas11()
        Dim Dà As Integer
        Dim Dà1 As Integer
        Dim Dà2 As Integer
        Dim DàG2 As Integer
        Dim j As Integer
        Dim i As Integer
        Dim DHt As Integer
        Dim DHaut1, DHaut2 As Integer
        Dim azmax As Integer, azmin As Integer, Ctx As Integer
        Dim pp As String
        Dim Ht As String
        Dim YY As Double
        Dim jp, jg As Integer
        Dim azLieu As String
        Dim Aangle As Double
        Dim CDist As Double
        '==========================================================================================

        Ht = "Ht. = "
        pp = "°"
        '=================================
        Dà = CInt(azD)			    ' valeur entière de azD
        ' CInt rounds half to even, so an azimuth of 170.5 gives 170 and 171.5 gives 172. All four
        ' block limits are integers from here on.
        Dà1 = CInt(azG)
        Dà2 = CInt(azD2)
        DàG2 = CInt(azG2)

        '==================================
        NColHaut = CInt(Fix(LHtMax / 10)) + 1

        ' The row count is the first block width, plus the second block width, plus 4 spare rows.
        ' For example Dà = 170, Dà1 = 200, Dà2 = 20 and DàG2 = 5 give 30 + 15 + 4 = 49. For
        ' NColHaut, LHtMax = 45 gives Fix(4.5) + 1 = 5 height columns, from 0° to 40°.
        upTBHt = CInt(System.Math.Truncate(CDec(Dà1 - Dà)) + CDec(Dà2 - DàG2)) + 4
        '### déc 2010 pb azimut entier
        If (Dà2 - DàG2) < 0 Then
            ' A negative second width means there is no second block, so only the first block and
            ' the spare rows are counted.
            upTBHt = CInt(System.Math.Truncate(CDec(Dà1 - Dà))) + 4
        End If

        '==============================ici le sommet du tableau est ajustable
        '==============================
        ReDim TBHt(NColHaut + 1, upTBHt)

        '=======================================
        'Titre de la gradation en HAUTEUR  (en haut)
        '=======================================================
        For Ctx = 1 To NColHaut
            ' Hteur of each header cell holds the label for height step Ctx; for example Ctx = 3
            ' gives "Ht. = 20°".
            TBHt(1, Ctx).Hteur = Ht & CStr((Ctx - 1) * 10) & pp
        Next Ctx
        '8888888888888888
        '=========================================================================================
        'Table des abscisses en FONCTION de l'azimuth:  TBHt
        'Table des ordonnées en FONCTION de la hauteur: TBAzi
        '=========================================================================================
        DHt = Dà1 - Dà				' long. du 1er bloc

        ' Angle is a form-level value. The first block visits Dà, Dà+1, … up to Dà1, which is DHt
        ' + 1 rows.
        Angle = Dà						'valeur entière
        '==========================================
        '8888888888888888888888888888888888888888888888888888888888888888888888
        'Calcul des ABSCISSES par rapport au méridien dans le 1er bloc
        For j = 1 To DHt + 1
            '##================================
            '## Choix de valeurs entières
            If Angle = 0 Then Exit For
            '##================================
            azLieu = "° Est"
            ' Angles below 180 are labelled East unchanged, 180 is labelled North, and angles
            ' above 180 are mirrored and labelled West, so 200 becomes "160° Ouest". Reaching
            ' angle 0 ends the block early.
            Aangle = Angle
            '==========================================
            '## Choix de valeurs entières
            If Angle = 180 Then
                azLieu = "° Nord"
                Aangle = Angle
            End If
            If Angle > 180 Then
                azLieu = "° Ouest"
                Aangle = 360 - Angle
            End If
            TBHt(1, j).Azi = CStr(Aangle) + azLieu

            '###########
            'Le double sert à stocker des valeurs entières de °
            TBHt(1, j).Aa = CSng(Angle)

            ' The angle is converted to radians and Déclinaison is subtracted directly, so
            ' Déclinaison is in radians. X is the tangent offset scaled by Sd, and Coté is the
            ' signed slant length Sd/cos, which later scales the heights. Example: Angle = 180 and
            ' Déclinaison = 0 give tan(π) = 0, so CDist = 0, and Coté = -Sd/cos(π) = Sd.
            CDist = -(System.Math.Tan((Angle * (JP_Pi / 180)) - Déclinaison) * Sd)
            TBHt(1, j).Coté = -(Sd / System.Math.Cos((Angle * (JP_Pi / 180)) - Déclinaison))

            If flagXYStyleDroit Then
                '=============================================================
                CDist = CDist
            End If
            ' The centred style shifts every X right by Dltx; the straight style keeps the raw
            ' value.
            If optXYCentre.Checked Then
                '=============================================================
                'déplacer à droite
                CDist = CDist + Dltx
            End If
            TBHt(1, j).CooX = CSng(CDist)
            TBHt(1, j).HtX = Format(CDist, "#0.0000")
            ' A point right of DistBD is blanked. Its empty Azi later makes every height cell of
            ' that row show the placeholder, and its Coté of 0 makes those heights compute to 0.
            If optXYStyleDroit.Checked Then
                '================================================================
                'Lecture sur HauteurTable et non sur LargeurTable de l'azimut du pt
                '=================================
                If TBHt(1, j).CooX > DistBD Then
                    TBHt(1, j).Azi = vbNullString
                    TBHt(1, j).Aa = 0
                    TBHt(1, j).Coté = 0
                    TBHt(1, j).CooX = 0
                    TBHt(1, j).HtX = "     --     "
                End If
            End If
            ' X already includes Dltx here, so the limit is shifted by the same amount. This test
            ' uses >= where the straight style uses >.
            If optXYCentre.Checked Then
                '================================================================
                'Lecture sur HauteurTable et non sur LargeurTable de l'azimut du pt
                '=================================
                'déplacer à droite
                If TBHt(1, j).CooX >= DistBD + Dltx Then
                    TBHt(1, j).Azi = vbNullString
                    TBHt(1, j).Aa = 0
                    TBHt(1, j).Coté = 0
                    TBHt(1, j).CooX = 0
                    TBHt(1, j).HtX = "     --     "
                End If

            End If
            ' Prepares the next angle. After a full pass j ends at DHt + 2, which becomes the
            ' separator row.
            Angle = Dà + j
        Next j

        '888888888888888888888888888888888888888888888888888

        'Calcul des ABSCISSES par rapport au méridien dans le 2è bloc

        For jp = j + 1 To upTBHt
            ' The second block starts one row after the separator. If both of its limits are zero
            ' it is skipped entirely.
            If Dà2 = 0 And DàG2 = 0 Then Exit For

            azLieu = "° Ouest"
            ' Angle counts down from Dà2, one degree per row. The label keeps the raw value as
            ' "Ouest", while the projection uses 360 - Angle; for example Dà2 = 20 is projected as
            ' 340°.
            Angle = Dà2
            TBHt(1, jp).Azi = CStr(Angle) + azLieu

            '###########
            'Le double sert à stocker des valeurs entières de °
            TBHt(1, jp).Aa = CSng(Angle)

            CDist = -(System.Math.Tan(((360 - Angle) * (JP_Pi / 180)) - Déclinaison) * Sd)
            TBHt(1, jp).Coté = -(Sd / System.Math.Cos(((360 - Angle) * (JP_Pi / 180)) - Déclinaison))

            If flagXYStyleDroit Then
                '=============================================================
                CDist = CDist
            End If

            If optXYCentre.Checked Then
                '=============================================================
                'déplacer à droite
                CDist = CDist + Dltx
            End If

            TBHt(1, jp).CooX = CSng(CDist)
            TBHt(1, jp).HtX = Format(CDist, "#0.0000")
            ' The second block lies on the other side of the meridian, so it is cut against the
            ' left limit -DistBG.
            If optXYStyleDroit.Checked Then
                '=================================
                'Lecture sur HauteurTable et non sur LargeurTable de l'azimut du pt
                '=================================
                If TBHt(1, jp).CooX < -DistBG Then
                    TBHt(1, jp).Azi = vbNullString
                    TBHt(1, jp).Aa = 0
                    TBHt(1, jp).Coté = 0
                    TBHt(1, jp).CooX = 0
                    TBHt(1, jp).HtX = "     --     "
                End If
            End If
            ' The left limit is shifted by Dltx to match the shifted X, using <=.
            If optXYCentre.Checked Then
                '==================================
                'Lecture sur HauteurTable et non sur LargeurTable de l'azimut du pt
                '=================================
                If TBHt(1, jp).CooX <= -DistBG + Dltx Then
                    TBHt(1, jp).Azi = vbNullString
                    TBHt(1, jp).Aa = 0
                    TBHt(1, jp).Coté = 0
                    TBHt(1, jp).CooX = 0
                    TBHt(1, jp).HtX = "     --     "
                End If
            End If

            ' Only the local copy is decremented; azD2 itself is unchanged.
            Dà2 = Dà2 - 1
        Next jp

        '88888888888888888888888888888888888888888888888
        'Calcul des ORDONNées par rapport au Méridien
        '=================================================
        LimiteHt = HauteurTable - DistBH
        ' i is the height step index: column Ctx is computed for (Ctx - 1) × 10° because i starts
        ' at 0 and advances once per column.
        i = 0

        For Ctx = 1 To NColHaut
            For j = 1 To DHt + 1
                ' Height Y is the slant length times minus the tangent of the height. For example
                ' Coté = 100 at 10° gives about -17.63. Blanked rows have Coté 0 and therefore
                ' give 0, or -Dlty in the centred style.
                YY = TBHt(1, j).Coté * -System.Math.Tan((CDbl(i * 10) * (JP_Pi / 180)))

                If optXYCentre.Checked Then
                    '================================
                    'déplacer en haut
                    YY = YY - Dlty
                End If

                ' CooY keeps the value while HtY is the text form. A row blanked in X shows the
                ' placeholder text but keeps its CooY.
                TBHt(Ctx, j).CooY = CSng(YY)
                Lim = Lim + YY
                TBHt(Ctx, j).HtY = Format(YY, "#0.0000")
                If TBHt(1, j).Azi = vbNullString Then
                    TBHt(Ctx, j).HtY = "     --     "
                End If
                ' Points lower than HauteurTable - DistBH fall below the table and are zeroed and
                ' blanked.
                If YY < -LimiteHt Then
                    TBHt(Ctx, j).CooY = 0
                    TBHt(Ctx, j).HtY = "     --     "
                End If


            Next j

            ' After the first loop j is the separator row between the two blocks, and it is marked
            ' with stars in every height column.
            TBHt(Ctx, j).Azi = "   ***   "
            TBHt(Ctx, j).HtX = "   ***   "
            TBHt(Ctx, j).HtY = "   ***   "

            ' The second block uses the same height formula and the same limits as the first.
            For jg = j + 1 To upTBHt
                YY = TBHt(1, jg).Coté * -System.Math.Tan((CDbl(i * 10) * (JP_Pi / 180)))

                If optXYCentre.Checked Then
                    '================================
                    'déplacer en haut
                    YY = YY - Dlty
                End If

                TBHt(Ctx, jg).CooY = CSng(YY)
                Lim = Lim + YY
                TBHt(Ctx, jg).HtY = Format(YY, "#0.0000")
                If TBHt(1, jg).Azi = vbNullString Then
                    TBHt(Ctx, jg).HtY = "     --     "
                End If
                If YY < -LimiteHt Then
                    TBHt(Ctx, jg).CooY = 0
                    TBHt(Ctx, jg).HtY = "     --     "
                End If
            Next jg

            i = i + 1

        Next Ctx

        '##################################################################
        'Problème d'azimut du pt du tableau gradué inférieur au 1er azimut du dessin
        '##################################################################
        If azD < azGbis Then
            ' If the drawing starts at a larger azimuth than the table, the leading rows of the 0°
            ' column are blanked. For example azGbis = 175.4 and azD = 170 give rows CInt(5.4) + 1
            ' = 6 up to DHt + 1. Only the text is changed; CooY stays as computed.
            azmax = CInt(azGbis - azD) + 1
            azmin = DHt + 1
            For i = azmax To azmin
                TBHt(1, i).HtY = "     --     "
            Next i
        End If

        ' The filter must run after both blocks are filled and before the label search, because
        ' the labels look for cells whose text is not the placeholder.
        NORDseptentrional_2Plages_HAUTEURfiltre_cas11()
        '###############
        '### DILEME      ### Dans cette procédure
        '################################################################
        'MODIF Le 01/09/2004
        'Bidouilles concernant l'axe des abscisses qui n'est pas forci-
        'même toujours droit. Son coefficient de dilatation Dlty
        'déplace carrément les tités en y ????????????
        'Bidouille concernant les titres des lignes à Haut en faisant
        'carrément le contraire, c'est-à-dire qu'il ajoute Dlty pour
        'placer le titre à sa bonne place. Alors que normalement il doit
        'se faire qqpoint  ??????????????
        '#####################################
        'MODIF le 01/09/2004
        'En conclusion, les titres de l'axe des absdisses ne sont pas
        'placés là où ils devraient être placés.
        '=======================================================================
        'Titre pour les lignes à Haut (à droite)
        '**<= positif car se trouve à gauche du Méridien
        'Triche pour avoir une valeur entière le titre
        'tous les 10° d'Altitude
        '=====================================================================
        upTiDHaut = NColHaut
        ' Index 1 holds the left-block labels and index 3 the right-block labels. Index 2 is not
        ' filled here.
        ReDim TiDHaut(3, upTiDHaut)


        ' Labels start at the 10° column; the 0° line gets none.
        For Ctx = 2 To NColHaut
            DHaut1 = 0 : DHaut2 = 0
            ' TBHt is dimensioned from row 0, so the search covers row 0 through the last
            ' first-block row. It finds the first and the last visible cell of this height line.
            For j = 0 To DHt + 1
                If TBHt(Ctx, j).HtY <> "     --     " Then
                    DHaut1 = j
                    Exit For
                End If
            Next j

            For j = DHt + 1 To 0 Step -1
                If TBHt(Ctx, j).HtY <> "     --     " Then
                    DHaut2 = j
                    Exit For
                End If
            Next j

            ' A line with at most one visible cell ends the whole loop, so higher height lines get
            ' no left label either.
            If DHaut1 = DHaut2 Then
                Exit For
            End If

            '##MODIF
            j = CInt((DHaut2 + DHaut1) / 2 - (DHaut2 - DHaut1) / 4)
            'triche GAUCHE
            'Première
            TiDHaut(1, Ctx).Titre = "+ " & CStr((Ctx - 1) * 10) & "°"
            ' The label row is the midpoint pulled back by a quarter of the span. For DHaut1 = 4
            ' and DHaut2 = 24 that gives 14 - 5 = 9. X comes from that row, Y from the same row in
            ' this height column.
            TiDHaut(1, Ctx).X = TBHt(1, j).CooX

            '### je recherche la 1ère valeur non nulle du Y de TBHT
            YY = TBHt(Ctx, j).CooY
            ' A zero Y means the point was filtered out, so the label text is dropped. A Y below
            ' the table limit is doubled to push the label further out.
            If YY = 0 Then
                TiDHaut(1, Ctx).Titre = vbNullString
            End If

            If YY < -LimiteHt Then
                YY = YY * 2
            End If
            TiDHaut(1, Ctx).Y = CSng(YY)

        Next Ctx

        For Ctx = 2 To NColHaut
            ' Searches the second block from its end down to the separator for the last visible
            ' cell, then from DHt + 3 upward for the first one. DHaut2 defaults to DHaut1, so
            ' finding nothing makes them equal and ends the loop.
            For jg = upTBHt To DHt + 2 Step -1
                If TBHt(Ctx, jg).HtY <> "     --     " Then
                    DHaut1 = jg
                    Exit For
                End If
            Next jg

            DHaut2 = DHaut1
            For jg = DHt + 3 To upTBHt
                If TBHt(Ctx, jg).HtY <> "     --     " Then
                    DHaut2 = jg
                    Exit For
                End If
            Next jg

            If DHaut1 = DHaut2 Then
                Exit For
            End If
            '##MODIF
            j = CInt((DHaut2 + DHaut1) / 2 + (DHaut1 - DHaut2) / 4)
            'Triche DROITE
            TiDHaut(3, Ctx).Titre = "+ " & CStr((Ctx - 1) * 10) & "°"
            ' The label row is pushed forward by a quarter of the span. For DHaut1 = 40 and DHaut2
            ' = 30 that gives 35 + 2.5 = 37.5, which CInt rounds to 38.
            TiDHaut(3, Ctx).X = TBHt(1, j).CooX
            '### je recherche la 1ère valeur non nulle du Y de TBHT
            YY = TBHt(Ctx, j).CooY
            If YY = 0 Then
                TiDHaut(3, Ctx).Titre = vbNullString
            End If
            If YY < -LimiteHt Then
                YY = YY * 2
            End If
            TiDHaut(3, Ctx).Y = CSng(YY)

        Next Ctx

        ' These flags mark the height table as computed, for the grid and drawing code that
        ' follows.
        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False
        flagAzi_HT_Calculfait = True
        '============================================================
        'Affichage de la grille SANS le rafraichissement
        'affichage de la table des Hauteurs
        '============================================================
        GrilleHauteur()

        ' The grid is shown first, then the height lines are drawn from the filtered table.
        NORDseptentrional_2Plages_HAUTEURdessin_cas11()
    End Sub

    '=====================================================================================================================================
    '=======================================================================================================================================
    Private Sub NORDseptentrional_2Plages_HAUTEURfiltre_cas11()
        Dim i, j As Integer
        Dim Ctx As Integer
        Dim x1Coté, y1Coté, x2Coté, y2Coté As Single
        Dim xCoté As Single
        Dim yCoté As Single
        '==================================
        Dim tan_xy As Double
        Dim tan_xH As Double
        Dim Horizon As Double
        '==================================
        Plage1 = CInt(azG) - CInt(azD) + 1

        'Filtre zone cache 1
        '=========================================================================================\\\\\\\
        For i = 0 To upTG - 1
            ' TG is read as a polyline, with each pair i, i+1 forming a segment. A second point at
            ' (0, 0) ends the list. Plage1 equals DHt + 1, the last row of the first block.
            x1Coté = TG(i).X
            y1Coté = TG(i).Y
            '========================
            x2Coté = TG(i + 1).X
            y2Coté = TG(i + 1).Y
            If x2Coté = 0 And y2Coté = 0 Then Exit For
            '=====================================
            For Ctx = Plage1 To 0 Step -1
                ' Every first-block row, from Plage1 down to 0, is tested against the current
                ' segment in every height column.
                For j = 1 To NColHaut
                    If optXYStyleDroit.Checked Then
                        ' With the straight style the stored values exclude the offsets, so Dltx
                        ' and Dlty are applied here to compare in the same frame as TG. With the
                        ' centred style the stored values already include them.
                        xCoté = TBHt(1, Ctx).CooX + CSng(Dltx)
                        yCoté = TBHt(j, Ctx).CooY - CSng(Dlty)

                    End If
                    If optXYCentre.Checked Then
                        xCoté = TBHt(1, Ctx).CooX
                        yCoté = TBHt(j, Ctx).CooY
                    End If
                    '==============================
                    If (yCoté <= y1Coté And yCoté >= y2Coté) Then
                        ' Only points whose Y lies between the segment ends are tested. The angle
                        ' from the vertical at (x1, y1) to the point is compared with that of the
                        ' segment. For the segment (0, 0) to (10, -10) that angle is 45°; the
                        ' point (2, -5) gives about 21.8°, so it is blanked.
                        If x1Coté < x2Coté Then
                            If xCoté <= x2Coté Then
                                tan_xy = Math.Atan(CDbl((x2Coté - x1Coté) / (y1Coté - y2Coté)))
                                ' A Single division by zero gives infinity rather than an error,
                                ' so Atan returns ±π/2 when the point is level with the segment
                                ' start.
                                tan_xH = Math.Atan(CDbl((xCoté - x1Coté) / (y1Coté - yCoté)))
                                If (tan_xH < tan_xy) Then
                                    TBHt(j, Ctx).CooY = 0
                                    TBHt(j, Ctx).HtY = "     --     "
                                End If
                            End If
                        End If

                        ' For a segment running the other way the angles are measured from the
                        ' opposite side, so a larger point angle is blanked.
                        If x1Coté >= x2Coté Then
                            '########################
                            'Semble ok
                            '=======================
                            If xCoté <= x1Coté Then
                                tan_xy = Math.Atan(CDbl((x1Coté - x2Coté) / (y1Coté - y2Coté)))
                                tan_xH = Math.Atan(CDbl((x1Coté - xCoté) / (y1Coté - yCoté)))
                                If (tan_xH > tan_xy) Then
                                    TBHt(j, Ctx).CooY = 0
                                    TBHt(j, Ctx).HtY = "     --     "
                                End If
                            End If
                        End If
                    End If
                    '=======================================

                    If xCoté <= xJuin And _
                       yCoté > yJuin Then
                        ' Outside the segment test, the June limits also blank points. A point
                        ' left of xJuin and above yJuin is blanked. The two JuinX tests together
                        ' blank any point below JuinY whose X differs from JuinX.
                        TBHt(j, Ctx).CooY = 0
                        TBHt(j, Ctx).HtY = "     --     "
                    End If
                    If xCoté < JuinX And _
                       yCoté < JuinY Then
                        TBHt(j, Ctx).CooY = 0
                        TBHt(j, Ctx).HtY = "     --     "
                    End If
                    If xCoté > JuinX And _
                       yCoté < JuinY Then
                        TBHt(j, Ctx).CooY = 0
                        TBHt(j, Ctx).HtY = "     --     "
                    End If
                Next j
            Next Ctx
        Next i
        '=========================================================================================\\\
        For i = 0 To upTG2 - 1
            ' The second polyline TG2 filters the second block, starting after the separator row
            ' at Plage1 + 1.
            x1Coté = TG2(i).X
            y1Coté = TG2(i).Y
            '===============================
            x2Coté = TG2(i + 1).X
            y2Coté = TG2(i + 1).Y
            If x2Coté = 0 And y2Coté = 0 Then Exit For
            '==============================================
            For Ctx = Plage1 + 2 To upTBHt
                For j = 1 To NColHaut
                    If optXYStyleDroit.Checked Then
                        '============================
                        'déplacer à droite
                        xCoté = TBHt(1, Ctx).CooX + CSng(Dltx)
                        yCoté = TBHt(j, Ctx).CooY - CSng(Dlty)
                    End If
                    If optXYCentre.Checked Then
                        '==============================
                        xCoté = TBHt(1, Ctx).CooX
                        yCoté = TBHt(j, Ctx).CooY
                    End If
                    '==============================================================================
                    If xJuin2 <= Juin2X Then
                        ' When xJuin2 <= Juin2X, slopes are measured from the horizontal at (x1,
                        ' y1). A point right of x1 and below y2 is blanked if it lies under the
                        ' segment's slope. The June2 limits then blank any point that is above
                        ' Juin2Y, below yJuin2, or right of xJuin2.
                        If xCoté >= x1Coté And yCoté <= y2Coté Then
                            tan_xy = Math.Atan(CDbl((y2Coté - y1Coté) / (x2Coté - x1Coté)))
                            tan_xH = Math.Atan(CDbl((yCoté - y1Coté) / (xCoté - x1Coté)))
                            If tan_xH < tan_xy Then
                                TBHt(j, Ctx).CooY = 0
                                TBHt(j, Ctx).HtY = "     --     "
                            End If
                        End If
                        If xCoté >= Juin2X And yCoté > Juin2Y Then
                            TBHt(j, Ctx).CooY = 0
                            TBHt(j, Ctx).HtY = "     --     "
                        End If
                        If xCoté > xJuin2 And yCoté < yJuin2 Then
                            TBHt(j, Ctx).CooY = 0
                            TBHt(j, Ctx).HtY = "     --     "
                        End If

                        If yCoté < yJuin2 Then
                            TBHt(j, Ctx).CooY = 0
                            TBHt(j, Ctx).HtY = "     --     "
                        End If

                    End If

                    If xJuin2 > Juin2X Then
                        ' In the other orientation, a point right of x2 and above y1 is compared
                        ' against the segment. Everything right of xJuin2 is blanked.
                        If xCoté > x2Coté And yCoté >= y1Coté Then
                            tan_xy = Math.Atan(CDbl((x1Coté - x2Coté) / (y2Coté - y1Coté)))
                            tan_xH = Math.Atan(CDbl((x1Coté - xCoté) / (yCoté - y1Coté)))
                            If tan_xH < tan_xy Then
                                TBHt(j, Ctx).CooY = 0
                                TBHt(j, Ctx).HtY = "     --     "
                            End If
                        End If
                        If xCoté > xJuin2 Then
                            TBHt(j, Ctx).CooY = 0
                            TBHt(j, Ctx).HtY = "     --     "
                        End If

                    End If
                Next j

            Next Ctx

        Next i

        '===========================================================================
        TBHt(1, Plage1 + 1).HtY = "   ***   "
        ' The separator row is starred first. If both the June2 and the December2 markers are all
        ' zero, the whole second block is blanked, including its azimuth and X text.
        If xJuin2 = 0 And Juin2X = 0 Then
            If xDécembre2 = 0 And Décembre2X = 0 Then
                For Ctx = Plage1 + 2 To upTBHt
                    For j = 1 To NColHaut
                        TBHt(j, Ctx).Azi = "     --     "
                        TBHt(j, Ctx).HtX = "     --     "
                        TBHt(j, Ctx).CooY = 0
                        TBHt(j, Ctx).HtY = "     --     "
                    Next j
                Next Ctx
            End If
        End If

        'Filtre suppl horizon
        'élimine les "Ht" de la mer
        '=========================================================================================|||||||||||||

        For j = 1 To NColHaut
            ' Among rows 0 to 2, the first visible point followed by a placeholder loses its text;
            ' CooY is kept.
            For Ctx = 0 To 2
                'On élimine le 1er point à Haut SI à droite, non nul et que
                'la Ht suivante est à "---"
                If TBHt(j, Ctx).CooY <> 0 And TBHt(j, Ctx + 1).HtY = "     --     " Then
                    TBHt(j, Ctx).HtY = "     --     "
                    Exit For
                End If
            Next Ctx
            '"===================================================================================
            'Pas la première mais on élimine les "Ht" qui
            'dépassent l'horizon mais seulement si toutes les cotés
            'suivantes au dessus sont "---". Si une Ht est >
            'que la précédente elle existe alors
            '=================================
            '#### Ancien code 1
            For Ctx = 0 To upTBHt - 2
                ' Only the first isolated visible point, with placeholders just before and after
                ' it, is zeroed and blanked per height column; the loop stops there.
                If TBHt(j, Ctx).HtY = "     --     " And _
                  TBHt(j, Ctx + 1).CooY <> 0 Then
                    If TBHt(j, Ctx + 2).HtY = "     --     " Then
                        TBHt(j, Ctx + 1).CooY = 0
                        TBHt(j, Ctx + 1).HtY = "     --     "
                        Exit For
                    End If
                End If
            Next Ctx
            '"==========================================
        Next j

        '####################################################
        'Altitude inférieure à la Limite: Y<-1900
        'Vertical descendant
        '=================================
        'Pas la première mais on élimine les "Ht" qui
        'dépassent l'horizon mais seulement si toutes les cotés
        'suivantes au dessus sont "---". Si une Ht est >
        'que la précédente elle existe alors
        '=================================
        For Ctx = 0 To upTBHt
            ' A last pass blanks every point farther from the origin than LimRDec. For example
            ' (300, 400) lies 500 away and is removed if LimRDec is below that. The offsets are
            ' applied per style as in the polyline tests.
            For j = 1 To NColHaut
                '====================================================
                If optXYStyleDroit.Checked Then
                    xCoté = TBHt(1, Ctx).CooX + CSng(Dltx)
                    yCoté = TBHt(j, Ctx).CooY - CSng(Dlty)
                End If
                If optXYCentre.Checked Then
                    xCoté = TBHt(1, Ctx).CooX
                    yCoté = TBHt(j, Ctx).CooY
                End If
                '=============================
                Horizon = Math.Sqrt(Math.Abs(CDbl(xCoté) ^ 2) + _
                                       Math.Abs(CDbl(yCoté) ^ 2))
                If Horizon > LimRDec Then
                    TBHt(j, Ctx).CooY = 0
                    TBHt(j, Ctx).HtY = "     --     "
                End If
            Next j
        Next Ctx

    End Sub
End Class
