' Prints a multi-page table of azimuth lines for a dial face: each page has a header block
' describing the site, style and table, followed by a grid of nine azimuth columns whose rows give
' a Y value for each height in degrees. The two PrintPage handlers draw the same header but
' different column ranges, with columns 1 to 9 in the first and 10 to 18 in the second. Both read
' the form-level table TBAzi and share the page counter NbPages and the resume row LigneTab.
' Pagination works by leaving LigneTab at the first unprinted height and setting HasMorePages. The
' printing engine then calls the same handler again, and both counters return to 0 after the last
' row.
Imports System.Drawing.Printing

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PrintPage handler for the left part of the grid (TBAzi columns 1 to 9); each call draws one
    ''' page and resumes at height LigneTab, so LigneTab must hold the starting height (normally 0)
    ''' before printing begins.
    ''' </summary>
    Private Sub pd_ImprimerDroitesAzi(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        Dim i As Integer
        Dim mg As Graphics = ev.Graphics
        Dim curX As Single
        Dim curY As Single
        ' All positions on the page are offsets from the top-left corner of the margin rectangle,
        ' so changing the printer margins moves the whole layout together.
        Dim MargeGauche As Single = ev.MarginBounds.Left
        Dim MargeHaute As Single = ev.MarginBounds.Top
        Dim texte As String = Nothing 'Texte à imprimer chaine de caratère.
        Dim printFont As Font = New Font("Arial", 8)
        Dim printFontGras As Font = New Font("Arial", 8, FontStyle.Bold)
        ' Vertical layout is counted in multiples of this height, measured on the printer's
        ' Graphics, so header rows and grid rows scale with the 8-point font.
        Dim lineHeight As Single = printFont.GetHeight(mg)
        Dim label As Font = New Font("Arial", 11)
        Dim couleur As SolidBrush = New SolidBrush(Color.Black)
        Dim couleur1 As SolidBrush = New SolidBrush(Color.Blue)
        Dim couleur2 As SolidBrush = New SolidBrush(Color.Red)
        ' Counts the data rows drawn on this page; it is what limits the grid to the space left
        ' under the header.
        Dim Cpt As Integer
        Cpt = 0
        ' FlagCouper is form-level state rewritten on every page, so its value always reflects the
        ' current NColAzi when the page was drawn.
        If NColAzi > 9 Then 'Pour ne pas imprimer au dela du bord D de la feuille.
            FlagCouper = True
        Else
            FlagCouper = False
        End If
        ' Number of text lines the margin area can hold, kept as a Single and not rounded; with a
        ' margin height of 960 and a line height of 12 it is 80, which later allows 64 data rows
        ' per page.
        Dim linesPerPage As Single = (ev.MarginBounds.Height / lineHeight)
        ' NbPages persists between calls, so it numbers the pages of the current print job; it is
        ' reset only after the last row has been printed.
        NbPages = NbPages + 1
        Dim p As String = (NbPages)
        texte = "Coordonnées horizontales: Droites d'azimuts.                                                            Page " & p
        ' The title uses the 11-point font at the top margin; the page number is pushed to the
        ' right by the spaces inside the string rather than by a computed position.
        mg.DrawString(texte, label, couleur, MargeGauche, MargeHaute, New StringFormat)
        ' The place name is read from a text box on frmParamCadran, so that form's control must
        ' exist when printing runs.
        texte = frmParamCadran.txtLieuDit.Text
        ' Header rows sit at fixed multiples of lineHeight (2 to 10), leaving row 1 empty under
        ' the larger title.
        mg.DrawString(texte, printFontGras, couleur, MargeGauche, MargeHaute + (lineHeight * 2), New StringFormat)
        Dim p1 As String = lblLatitude.Text
        Dim p2 As String = lblLongitude.Text
        Dim p3 As String = lblDéclinaison.Text
        texte = p1 & "      " & p2 & "      " & p3
        mg.DrawString(texte, printFont, couleur, MargeGauche, MargeHaute + (lineHeight * 3), New StringFormat)
        p1 = lblStyle.Text
        p2 = lblSousStylaire.Text
        p3 = lblStyleDroit.Text
        texte = p1 & "      " & p2 & "      " & p3
        mg.DrawString(texte, printFont, couleur, MargeGauche, MargeHaute + (lineHeight * 4), New StringFormat)

        ' The "#0.000" pattern always shows three decimals and at least one integer digit, so 0.5
        ' prints as 0.500.
        p1 = "Largeur de la table: " & Format(LargeurTable, "#0.000")
        p2 = "Hauteur de la table: " & Format(HauteurTable, "#0.000")
        texte = p1 & "          " & p2
        mg.DrawString(texte, printFont, couleur, MargeGauche, MargeHaute + (lineHeight * 5), New StringFormat)

        p1 = "X=0, Y=0 sur le style droit (SD)."
        p2 = "X=0, Y=0 sur le centre du cadran (C)."
        ' The origin note is drawn in blue only for the option that is checked; if neither option
        ' is checked, row 6 stays empty.
        If optXYStyleDroit.Checked = True Then
            texte = p1
            mg.DrawString(texte, printFont, couleur1, MargeGauche, MargeHaute + (lineHeight * 6), New StringFormat)
        End If
        If optXYCentre.Checked = True Then
            texte = p2
            mg.DrawString(texte, printFont, couleur1, MargeGauche, MargeHaute + (lineHeight * 6), New StringFormat)
        End If
        ' The printed origin distances default to the SDbG/SDbH pair and switch to CbG/CbH only
        ' when the centre option is checked, matching the note drawn just above.
        Dim p4 As String = Format(SDbG, "#0.000")
        Dim p5 As String = Format(SDbH, "#0.000")
        If optXYCentre.Checked = True Then
            p4 = Format(CbG, "#0.000")
            p5 = Format(CbH, "#0.000")
        End If

        p1 = "Distance de l'origine des coordonnées au bord GAUCHE de la table: " & p4
        texte = p1
        mg.DrawString(texte, printFont, couleur, MargeGauche, MargeHaute + (lineHeight * 7), New StringFormat)
        p2 = "Distance de l'origine des coordonnées au bord HAUT de la table: " & p5
        texte = p2
        mg.DrawString(texte, printFont, couleur, MargeGauche, MargeHaute + (lineHeight * 8), New StringFormat)

        ' The limits are copied verbatim from the form's text boxes, not recomputed, so the page
        ' shows exactly what the user typed.
        p1 = "Limites du calcul en azimut: " + Me.txtLimitAzi.Text
        texte = p1
        mg.DrawString(texte, printFont, couleur, MargeGauche, MargeHaute + (lineHeight * 9), New StringFormat)
        p2 = "Plage de calcul en Hauteur: " + Me.txtLimitHt.Text
        texte = p2
        mg.DrawString(texte, printFont, couleur, MargeGauche, MargeHaute + (lineHeight * 10), New StringFormat)

        ' The legend shares row 10 with the height range but starts 250 units to the right, so a
        ' long height range text could run into it.
        p4 = "( -- ) -> Points calculés sur la table mais hors limites des solstices."
        texte = p4
        mg.DrawString(texte, printFont, couleur1, MargeGauche + 250, MargeHaute + (lineHeight * 10), New StringFormat)

        ' The grid header starts at row 12; the nine columns are placed at 55, 120, 185 and so on
        ' in steps of 65 up to 575, and the same x positions are used for every grid row below.
        curY = MargeHaute + (lineHeight * 12)
        ' Row 1 of TBAzi holds the azimuth heading text of each column, printed in bold as it is
        ' stored.
        p1 = TBAzi(1, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 55, curY, New StringFormat)
        p1 = TBAzi(2, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 120, curY, New StringFormat)
        p1 = TBAzi(3, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 185, curY, New StringFormat)
        p1 = TBAzi(4, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 250, curY, New StringFormat)
        p1 = TBAzi(5, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 315, curY, New StringFormat)
        p1 = TBAzi(6, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 380, curY, New StringFormat)
        p1 = TBAzi(7, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 445, curY, New StringFormat)
        p1 = TBAzi(8, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 510, curY, New StringFormat)
        p1 = TBAzi(9, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 575, curY, New StringFormat)


        ' Row 2 of TBAzi supplies the AziX value of each column, printed in red on the line under
        ' the headings.
        curY = MargeHaute + (lineHeight * 13)
        p2 = TBAzi(1, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 55, curY, New StringFormat)
        p2 = TBAzi(2, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 120, curY, New StringFormat)
        p2 = TBAzi(3, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 185, curY, New StringFormat)
        p2 = TBAzi(4, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 250, curY, New StringFormat)
        p2 = TBAzi(5, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 315, curY, New StringFormat)
        p2 = TBAzi(6, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 380, curY, New StringFormat)
        p2 = TBAzi(7, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 445, curY, New StringFormat)
        p2 = TBAzi(8, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 510, curY, New StringFormat)
        p2 = TBAzi(9, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 575, curY, New StringFormat)

        ' Row 14 labels the height column and puts a bold Y sub-heading over each azimuth column.
        curY = MargeHaute + (lineHeight * 14)
        p3 = "Hauteur    "
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche, curY, New StringFormat)
        p3 = "      Y"
        ' A column whose heading is empty gets no Y, and a column whose heading is the asterisk
        ' marker repeats that marker instead; any other heading gets "      Y". The two tests are
        ' exclusive because they compare against different strings.
        If TBAzi(1, 1).Azi = "" Then p3 = ""
        If TBAzi(1, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 55, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(2, 1).Azi = "" Then p3 = ""
        If TBAzi(2, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 120, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(3, 1).Azi = "" Then p3 = ""
        If TBAzi(3, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 185, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(4, 1).Azi = "" Then p3 = ""
        If TBAzi(4, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 250, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(5, 1).Azi = "" Then p3 = ""
        If TBAzi(5, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 315, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(6, 1).Azi = "" Then p3 = ""
        If TBAzi(6, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 380, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(7, 1).Azi = "" Then p3 = ""
        If TBAzi(7, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 445, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(8, 1).Azi = "" Then p3 = ""
        If TBAzi(8, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 510, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(9, 1).Azi = "" Then p3 = ""
        If TBAzi(9, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 575, curY, New StringFormat)


        ' Data rows start one line below the sub-headings, at row 15 of the page.
        curY += 1 * lineHeight
        ' The loop index is the height in degrees, and its data sits three rows lower in TBAzi, at
        ' i + 3. With LigneTab at 0 the first printed row is height 0, read from row 3, and the
        ' last one read is row upTBAzi - 1.
        For i = LigneTab To (upTBAzi - 4)
            ' Sixteen lines are kept back for the header block and grid headings; once Cpt reaches
            ' linesPerPage - 16 the rest goes to the next page. With linesPerPage 80 that is Cpt 0
            ' to 63.
            If Cpt < (linesPerPage - 16) Then
                ' The row label is the loop index followed by a degree sign, drawn in bold at x
                ' 20, left of the first column.
                p4 = CStr(i) & "°    "
                texte = p4
                mg.DrawString(texte, printFontGras, couleur, MargeGauche + 20, curY, New StringFormat)
                ' Each cell shows the AziY text stored for that column at this height; empty
                ' strings simply leave the cell blank.
                p4 = TBAzi(1, i + 3).AziY
                texte = p4
                mg.DrawString(texte, printFont, couleur, MargeGauche + 55, curY, New StringFormat)
                p4 = TBAzi(2, i + 3).AziY
                texte = p4
                mg.DrawString(texte, printFont, couleur, MargeGauche + 120, curY, New StringFormat)
                p4 = TBAzi(3, i + 3).AziY
                texte = p4
                mg.DrawString(texte, printFont, couleur, MargeGauche + 185, curY, New StringFormat)
                p4 = TBAzi(4, i + 3).AziY
                texte = p4
                mg.DrawString(texte, printFont, couleur, MargeGauche + 250, curY, New StringFormat)
                p4 = TBAzi(5, i + 3).AziY
                texte = p4
                mg.DrawString(texte, printFont, couleur, MargeGauche + 315, curY, New StringFormat)
                p4 = TBAzi(6, i + 3).AziY
                texte = p4
                mg.DrawString(texte, printFont, couleur, MargeGauche + 380, curY, New StringFormat)
                p4 = TBAzi(7, i + 3).AziY
                texte = p4
                mg.DrawString(texte, printFont, couleur, MargeGauche + 445, curY, New StringFormat)
                p4 = TBAzi(8, i + 3).AziY
                texte = p4
                mg.DrawString(texte, printFont, couleur, MargeGauche + 510, curY, New StringFormat)
                p4 = TBAzi(9, i + 3).AziY
                texte = p4
                mg.DrawString(texte, printFont, couleur, MargeGauche + 575, curY, New StringFormat)

                ' Advance one line and count the row, so the test above sees how full the page is.
                curY += 1 * lineHeight
                Cpt += 1
            Else
                ' The current height was not printed, so it is stored as the starting height for
                ' the next page before leaving the loop.
                LigneTab = i
                Exit For
            End If
        Next i
        ' Fonts and brushes are created per page, so they are released at the end of every call.
        printFont.Dispose()
        printFontGras.Dispose()
        label.Dispose()
        couleur.Dispose()
        couleur1.Dispose()
        couleur2.Dispose()
        ' After a normal end of the For loop, i is one past upTBAzi - 4, so this test is true only
        ' when the loop was left early for lack of room. If LigneTab was already past the last
        ' height, the loop never runs, i equals LigneTab and printing stops.
        If i <= (upTBAzi - 4) Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
            ' Resetting both counters on the last page lets the next print job, with either
            ' handler, start at page 1 and height 0.
            NbPages = 0
            LigneTab = 0
        End If
    End Sub
    ''' <summary>
    ''' PrintPage handler for the right part of the grid (TBAzi columns 10 to 18). It follows the
    ''' same layout and pagination as the left part and shares NbPages and LigneTab with it, so it
    ''' relies on those counters being at 0 when its job starts.
    ''' </summary>
    Private Sub pd_ImprimerDroitesSuivantes(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        Dim i As Integer
        Dim mg As Graphics = ev.Graphics
        Dim curX As Single
        Dim curY As Single
        Dim MargeGauche As Single = ev.MarginBounds.Left
        Dim MargeHaute As Single = ev.MarginBounds.Top
        Dim texte As String = Nothing 'Texte à imprimer chaine de caratère.
        Dim printFont As Font = New Font("Arial", 8)
        Dim printFontGras As Font = New Font("Arial", 8, FontStyle.Bold)
        Dim lineHeight As Single = printFont.GetHeight(mg)
        Dim label As Font = New Font("Arial", 11)
        Dim couleur As SolidBrush = New SolidBrush(Color.Black)
        Dim couleur1 As SolidBrush = New SolidBrush(Color.Blue)
        Dim couleur2 As SolidBrush = New SolidBrush(Color.Red)
        Dim Cpt As Integer
        Cpt = 0
        FlagCouper = False
        ' Same rule as the left part: more than nine azimuth columns sets FlagCouper for this
        ' page.
        If NColAzi > 9 Then 'Pour ne pas imprimer au dela du bord D de la feuille.
            FlagCouper = True
        Else
            FlagCouper = False
        End If
        ' Same space calculation as the left part, so both halves of the grid break onto pages at
        ' the same heights.
        Dim linesPerPage As Single = (ev.MarginBounds.Height / lineHeight)
        NbPages = NbPages + 1
        Dim p As String = (NbPages)
        Dim p1 As String
        Dim p2 As String
        ' Here the title, the continuation note and the page number are drawn as three separate
        ' strings at x 0, 420 and 570 on the same line. This differs from the left part, which
        ' pads a single string with spaces.
        p1 = "Coordonnées horizontales: Droites d'azimuts."
        texte = p1
        mg.DrawString(texte, label, couleur, MargeGauche, MargeHaute, New StringFormat)
        p2 = "(côté droit de la grille: suite)"
        texte = p2
        mg.DrawString(texte, printFont, couleur1, MargeGauche + 420, MargeHaute, New StringFormat)
        ' p converts NbPages to a string implicitly and the prefix is added without a space,
        ' giving for example "Page2".
        p = "Page" & p
        texte = p
        mg.DrawString(texte, label, couleur, MargeGauche + 570, MargeHaute, New StringFormat)

        ' The rest of the header block repeats the left part row for row, so both printed halves
        ' carry the same site and table data.
        texte = frmParamCadran.txtLieuDit.Text
        mg.DrawString(texte, printFontGras, couleur, MargeGauche, MargeHaute + (lineHeight * 2), New StringFormat)
        Dim p3 As String = lblLatitude.Text
        Dim p4 As String = lblLongitude.Text
        Dim p5 As String = lblDéclinaison.Text
        texte = p3 & "      " & p4 & "      " & p5
        mg.DrawString(texte, printFont, couleur, MargeGauche, MargeHaute + (lineHeight * 3), New StringFormat)
        p3 = lblStyle.Text
        p4 = lblSousStylaire.Text
        p5 = lblStyleDroit.Text
        texte = p3 & "      " & p4 & "      " & p5
        mg.DrawString(texte, printFont, couleur, MargeGauche, MargeHaute + (lineHeight * 4), New StringFormat)

        p3 = "Largeur de la table: " & Format(LargeurTable, "#0.000")
        p4 = "Hauteur de la table: " & Format(HauteurTable, "#0.000")
        texte = p3 & "          " & p4
        mg.DrawString(texte, printFont, couleur, MargeGauche, MargeHaute + (lineHeight * 5), New StringFormat)


        p1 = "X=0, Y=0 sur le style droit (SD)."
        p2 = "X=0, Y=0 sur le centre du cadran (C)."
        If optXYStyleDroit.Checked = True Then
            texte = p1
            mg.DrawString(texte, printFont, couleur1, MargeGauche, MargeHaute + (lineHeight * 6), New StringFormat)
        End If
        If optXYCentre.Checked = True Then
            texte = p2
            mg.DrawString(texte, printFont, couleur1, MargeGauche, MargeHaute + (lineHeight * 6), New StringFormat)
        End If
        ' The origin distances follow the same choice as the left part: the style-based pair by
        ' default and the centre-based pair when the centre option is checked.
        Dim p6 As String = Format(SDbG, "#0.000")
        Dim p7 As String = Format(SDbH, "#0.000")
        If optXYCentre.Checked = True Then
            p6 = Format(CbG, "#0.000")
            p7 = Format(CbH, "#0.000")
        End If

        p1 = "Distance de l'origine des coordonnées au bord GAUCHE de la table: " & p6
        texte = p1
        mg.DrawString(texte, printFont, couleur, MargeGauche, MargeHaute + (lineHeight * 7), New StringFormat)
        p2 = "Distance de l'origine des coordonnées au bord HAUT de la table: " & p7
        texte = p2
        mg.DrawString(texte, printFont, couleur, MargeGauche, MargeHaute + (lineHeight * 8), New StringFormat)
        p1 = "Limites du calcul en azimut: " + Me.txtLimitAzi.Text
        texte = p1
        mg.DrawString(texte, printFont, couleur, MargeGauche, MargeHaute + (lineHeight * 9), New StringFormat)
        p2 = "Plage de calcul en Hauteur: " + Me.txtLimitHt.Text
        texte = p2
        mg.DrawString(texte, printFont, couleur, MargeGauche, MargeHaute + (lineHeight * 10), New StringFormat)

        ' The legend again sits on row 10, 250 units right of the height range.
        p6 = "( -- ) -> Points calculés sur la table mais hors limites des solstices."
        texte = p6
        mg.DrawString(texte, printFont, couleur1, MargeGauche + 250, MargeHaute + (lineHeight * 10), New StringFormat)

        ' Columns 10 to 18 reuse the x positions 55 to 575 of the left part, so each right-hand
        ' page lines up with its left-hand counterpart.
        curY = MargeHaute + (lineHeight * 12)
        p1 = TBAzi(10, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 55, curY, New StringFormat)
        p1 = TBAzi(11, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 120, curY, New StringFormat)
        p1 = TBAzi(12, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 185, curY, New StringFormat)
        p1 = TBAzi(13, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 250, curY, New StringFormat)
        p1 = TBAzi(14, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 315, curY, New StringFormat)
        p1 = TBAzi(15, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 380, curY, New StringFormat)
        p1 = TBAzi(16, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 445, curY, New StringFormat)
        p1 = TBAzi(17, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 510, curY, New StringFormat)
        p1 = TBAzi(18, 1).Azi
        texte = p1
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 575, curY, New StringFormat)

        ' From here the rows advance relative to curY instead of using absolute multiples, which
        ' gives the same rows 13 and 14 as the left part.
        curY += 1 * lineHeight
        ' Row 2 of TBAzi gives the AziX line in red for columns 10 to 18.
        p2 = TBAzi(10, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 55, curY, New StringFormat)
        p2 = TBAzi(11, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 120, curY, New StringFormat)
        p2 = TBAzi(12, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 185, curY, New StringFormat)
        p2 = TBAzi(13, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 250, curY, New StringFormat)
        p2 = TBAzi(14, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 315, curY, New StringFormat)
        p2 = TBAzi(15, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 380, curY, New StringFormat)
        p2 = TBAzi(16, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 445, curY, New StringFormat)
        p2 = TBAzi(17, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 510, curY, New StringFormat)
        p2 = TBAzi(18, 2).AziX
        texte = p2
        mg.DrawString(texte, printFont, couleur2, MargeGauche + 575, curY, New StringFormat)

        curY += 1 * lineHeight
        p3 = "Hauteur    "
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche, curY, New StringFormat)
        p3 = "      Y"
        ' Same sub-heading rule: blank for an empty heading, the asterisk marker copied as is, Y
        ' otherwise.
        If TBAzi(10, 1).Azi = "" Then p3 = ""
        If TBAzi(10, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 55, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(11, 1).Azi = "" Then p3 = ""
        If TBAzi(11, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 120, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(12, 1).Azi = "" Then p3 = ""
        If TBAzi(12, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 185, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(13, 1).Azi = "" Then p3 = ""
        If TBAzi(13, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 250, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(14, 1).Azi = "" Then p3 = ""
        If TBAzi(14, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 315, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(15, 1).Azi = "" Then p3 = ""
        If TBAzi(15, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 380, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(16, 1).Azi = "" Then p3 = ""
        If TBAzi(16, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 445, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(17, 1).Azi = "" Then p3 = ""
        If TBAzi(17, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 510, curY, New StringFormat)
        p3 = "      Y"
        If TBAzi(18, 1).Azi = "" Then p3 = ""
        If TBAzi(18, 1).Azi = "     *     " Then
            p3 = "     *     "
        End If
        texte = p3
        mg.DrawString(texte, printFontGras, couleur, MargeGauche + 575, curY, New StringFormat)

        ' Data rows begin at row 15, as in the left part.
        curY += 1 * lineHeight
        ' Starts at the shared LigneTab, so this handler continues from the height where its own
        ' previous page stopped; heights still map to TBAzi row i + 3.
        For i = LigneTab To (upTBAzi - 4)
            ' Same 16-line reserve for the header as the left part.
            If Cpt < (linesPerPage - 16) Then
                ' The height label is printed left of the first column, so these pages can be read
                ' on their own.
                p6 = CStr(i) & "°    "
                texte = p6
                mg.DrawString(texte, printFontGras, couleur, MargeGauche + 20, curY, New StringFormat)
                p6 = TBAzi(10, i + 3).AziY
                texte = p6
                mg.DrawString(texte, printFont, couleur, MargeGauche + 55, curY, New StringFormat)
                p6 = TBAzi(11, i + 3).AziY
                texte = p6
                mg.DrawString(texte, printFont, couleur, MargeGauche + 120, curY, New StringFormat)
                p6 = TBAzi(12, i + 3).AziY
                texte = p6
                mg.DrawString(texte, printFont, couleur, MargeGauche + 185, curY, New StringFormat)
                p6 = TBAzi(13, i + 3).AziY
                texte = p6
                mg.DrawString(texte, printFont, couleur, MargeGauche + 250, curY, New StringFormat)
                p6 = TBAzi(14, i + 3).AziY
                texte = p6
                mg.DrawString(texte, printFont, couleur, MargeGauche + 315, curY, New StringFormat)
                p6 = TBAzi(15, i + 3).AziY
                texte = p6
                mg.DrawString(texte, printFont, couleur, MargeGauche + 380, curY, New StringFormat)
                p6 = TBAzi(16, i + 3).AziY
                texte = p6
                mg.DrawString(texte, printFont, couleur, MargeGauche + 445, curY, New StringFormat)
                p6 = TBAzi(17, i + 3).AziY
                texte = p6
                mg.DrawString(texte, printFont, couleur, MargeGauche + 510, curY, New StringFormat)
                p6 = TBAzi(18, i + 3).AziY
                texte = p6
                mg.DrawString(texte, printFont, couleur, MargeGauche + 575, curY, New StringFormat)
                ' Moving down and counting here is what the room test above relies on.
                curY += 1 * lineHeight
                Cpt += 1
            Else
                ' Keeps the first height that did not fit so the next call of this handler resumes
                ' there.
                LigneTab = i
                Exit For
            End If
        Next i
        ' Drawing objects are released on every page, whether or not more pages follow.
        printFont.Dispose()
        printFontGras.Dispose()
        label.Dispose()
        couleur.Dispose()
        couleur1.Dispose()
        couleur2.Dispose()
        ' True only after an early exit from the loop, as in the left part; a completed loop
        ' leaves i one past the last height.
        If i <= (upTBAzi - 4) Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
            ' Both shared counters go back to 0 here, so the page number and starting height are
            ' clean for the next print job.
            NbPages = 0
            LigneTab = 0
        End If
    End Sub

End Class
