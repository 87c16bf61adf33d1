' Presents the table of sidereal hour lines in two ways: INACGrilleSidérales2 fills the on-screen
' grid dgSidérales2 with the first twelve DS entries, and pd_ImprimerLesGrilles prints one page
' holding the dial parameters and two tables. Each DS entry describes one hour line by the frame
' side where it starts (Origine) and where it ends (Fin), with an optional meridian value My. Both
' methods turn these into one text cell per frame side, using the same side codes. The printed
' page lists DS(12) up to upDS - 1 in its first table and DS(0) to DS(11) in its second, and the
' season titles swap with the hemisphere flags. The frame and style-foot fields below are only
' read here, so they must be set before printing.
Option Strict Off
Option Explicit On
Partial Public Class frmHeuresSidérales
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblCooC As System.Windows.Forms.Label
    Friend WithEvents lblCooSD As System.Windows.Forms.Label

    ''' <summary>
    ''' Position of the foot of the straight style; the print handler subtracts tBx from SDx and SDy
    ''' from tBy to get its distances to the table's left and top edges.
    ''' </summary>
    Private SDx, SDy As Double
    ''' <summary>
    ''' Reference point paired with SDx/SDy in those subtractions; e.g. SDx = 12.5 and tBx = 2.0
    ''' print a left-edge distance of 10.5000.
    ''' </summary>
    Private tBx, tBy As Double
    Private LargeurCadre As Double
    Private HauteurCadre As Double
    Private DiagoSidérales As Double
    ''' <summary>
    ''' Rebuilds the grid from scratch: setting ColumnCount and RowCount to 0 first keeps a repeated
    ''' call from appending to the old content. Column headers are hidden because the first three
    ''' data rows serve as headers.
    ''' </summary>
    Private Sub INACGrilleSidérales2()
        Dim i As Integer
        Dim GS, GI, Mer, CI, ID As String
        With dgSidérales2.DefaultCellStyle
            .BackColor = Color.FromArgb(224, 224, 224)
            .ForeColor = Color.Black
            .SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgSidérales2
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False

            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgSidérales2
            ' Six columns must exist before Rows.Add, since each added row supplies six values:
            ' hour, left, top, meridian, right and bottom side.
            .ColumnCount = 6
        End With
        'Remplir le tableau
        With dgSidérales2.Rows
            .Add(New Object() {" Heure ", " Côté gauche ", " Côté supérieur ", " Méridienne ", " Côté droit  ", " Côté inférieur "})
            ' Second header row gives the fixed coordinate of each frame side: the left side lies
            ' at x = 0, the top at y = BBy, the right at x = CCx and the bottom at y = DDy; the
            ' meridian cell carries no value here.
            .Add(New Object() {"", "x= 0.0000", "y= " & Format(BBy, "#0.0000"), "x= /", "x= " & Format(CCx, "#0.0000"), "y= " & Format(DDy, "#0.0000")})
            ' Third header row names the coordinate listed below it: Y along the vertical sides
            ' and the meridian, X along the horizontal sides.
            .Add(New Object() {"*", "Y", "X", "Y", "Y", "X"})
            ' Only the first twelve DS entries appear in this grid; the print handler lists the
            ' rest in its first table.
            For i = 0 To 11
                ' Each cell starts as a dash and is overwritten only when the line touches that
                ' side.
                GS = "--"
                GI = "--"
                ID = "--"
                CI = "--"
                Mer = "--"
                ' Origine selects the side where the line starts and Fin the side where it ends.
                ' Fin is tested after Origine, so when both name the same side (both "Ci", say)
                ' the end coordinate Dx2 replaces Dx1 in that cell.
                If DS(i).Origine = "Cg" Then GS = "y= " & DS(i).Dy1
                If DS(i).Origine = "Ci" Then CI = "x= " & DS(i).Dx1
                If DS(i).Origine = "Cs" Then GI = "x= " & DS(i).Dx1
                If DS(i).Fin = "Cd" Then ID = "y= " & DS(i).Dy2
                If DS(i).Fin = "Ci" Then CI = "x= " & DS(i).Dx2
                If DS(i).Fin = "Cs" Then GI = "x= " & DS(i).Dx2
                ' An empty My leaves the meridian cell as a dash.
                If DS(i).My <> "" Then Mer = "y= " & DS(i).My
                ' A row is added when neither end is "Out", or as an all-dash row when both are.
                ' An entry with exactly one "Out" end adds no row, so the grid can hold fewer than
                ' twelve hour rows.
                If DS(i).Origine <> "Out" And DS(i).Fin <> "Out" Then
                    .Add(New Object() {DS(i).Heure & " h.", GS, GI, Mer, ID, CI})
                End If
                If DS(i).Origine = "Out" And DS(i).Fin = "Out" Then
                    .Add(New Object() {DS(i).Heure & " h.", "--", "--", "--", "--", "--"})
                End If
            Next
        End With

    End Sub
    ''' <summary>
    ''' PrintPage handler that lays the page out on fixed text lines. Each item's Y is the top
    ''' margin plus a multiple of the Arial 8 line height. Each X is the left margin plus a constant
    ''' offset in the printer Graphics' page units, which default to hundredths of an inch.
    ''' </summary>
    Private Sub pd_ImprimerLesGrilles(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim gdi As Graphics = ev.Graphics

        Dim lMargeGauche As Single = ev.MarginBounds.Left
        Dim lMargeHaute As Single = ev.MarginBounds.Top
        Dim sText As String = vbNullString

        Dim FontNormal8 As Font = New Font("Arial", 8)
        Dim FontGras8 As Font = New Font("Arial", 8, FontStyle.Bold)
        ' Line height of the normal 8-point font on this Graphics; every vertical position on the
        ' page is a multiple of it.
        Dim lCharHeight As Single = FontNormal8.GetHeight(gdi)
        Dim FontTitre As Font = New Font("Arial", 11)

        Dim cBrush As SolidBrush = New SolidBrush(Color.Black)
        Dim bBrush As SolidBrush = New SolidBrush(Color.Blue)
        Dim rBrush As SolidBrush = New SolidBrush(Color.Red)

        Dim cpt, i As Integer
        Dim lLinesPerPage As Single = 0
        Dim Ypos As Single
        Dim Texte1, Texte2, Texte3, Texte5 As String

        ' Number of 8-point lines that fit inside the margins; e.g. a 900-unit-tall margin box
        ' with a 13-unit line height gives about 69 lines.
        lLinesPerPage = ev.MarginBounds.Height / lCharHeight
        ' Counted for the current job and set back to 0 at the end of the handler.
        NbPages += 1

        Dim GS, GI, Mer, CI, ID As String
        Dim tBgcm, tBhcm As Double
        Dim CooCx, CooCy As Double

        ' Distances from the centre to the table's left and top edges, printed with three
        ' decimals.
        tBgcm = CbG
        tBhcm = CbH
        ' Distances of the straight style's foot from the table's left and top edges, printed with
        ' four decimals at 8 and 9 line heights down.
        CooCx = SDx - tBx
        CooCy = tBy - SDy
        'Impression des grilles
        '{Impression Preimière grille ou grille Hiver ou Eté}-----------------------------------------
        'Titre
        sText = "Heures sidérales"
        ' Header block: the title sits at the top margin with one blank line under it. The
        ' remaining items each print one line height lower than the one before.
        gdi.DrawString(sText, FontTitre, cBrush, lMargeGauche, lMargeHaute, New StringFormat())
        '---
        Texte1 = frmParamCadran.txtLieuDit.Text
        sText = Texte1
        gdi.DrawString(sText, FontGras8, cBrush, lMargeGauche, lMargeHaute + 2 * lCharHeight, New StringFormat())
        '---
        Texte1 = lblLatitude.Text
        Texte2 = lblLongitude.Text
        Texte3 = lblDéclinaison.Text
        sText = Texte1 & "      " & Texte2 & "      " & Texte3
        gdi.DrawString(sText, FontNormal8, cBrush, lMargeGauche, lMargeHaute + 3 * lCharHeight, New StringFormat())
        '---
        Texte1 = lblStyle.Text
        Texte2 = lblSousStylaire.Text
        Texte3 = lblStyleDroit.Text
        sText = Texte1 & "      " & Texte2 & "      " & Texte3
        gdi.DrawString(sText, FontNormal8, cBrush, lMargeGauche, lMargeHaute + 4 * lCharHeight, New StringFormat())
        '---
        Texte1 = "Largeur de la table: " & Format(LargeurTable, "#0.000")
        Texte2 = "Hauteur de la table: " & Format(HauteurTable, "#0.000")
        sText = Texte1 & "          " & Texte2
        gdi.DrawString(sText, FontNormal8, cBrush, lMargeGauche, lMargeHaute + 5 * lCharHeight, New StringFormat())
        '---
        Texte1 = "Distance du CENTRE au bord GAUCHE de la table: " & Format(tBgcm, "#0.000")
        sText = Texte1
        gdi.DrawString(sText, FontNormal8, cBrush, lMargeGauche, lMargeHaute + 6 * lCharHeight, New StringFormat())
        '---
        Texte1 = "Distance du CENTRE au bord HAUT de la table:       " & Format(tBhcm, "#0.000")
        sText = Texte1
        gdi.DrawString(sText, FontNormal8, cBrush, lMargeGauche, lMargeHaute + 7 * lCharHeight, New StringFormat())
        '---
        Texte1 = "Distance du STYLE DROIT au bord GAUCHE de la table: " & Format(CooCx, "#0.0000")
        sText = Texte1
        gdi.DrawString(sText, FontNormal8, cBrush, lMargeGauche, lMargeHaute + 8 * lCharHeight, New StringFormat())
        '---
        Texte1 = "Distance du STYLE DROIT au bord HAUT de la table:       " & Format(CooCy, "#0.0000")
        sText = Texte1
        gdi.DrawString(sText, FontNormal8, cBrush, lMargeGauche, lMargeHaute + 9 * lCharHeight, New StringFormat())
        '---
        Texte1 = lblCooC.Text
        sText = Texte1
        gdi.DrawString(sText, FontNormal8, cBrush, lMargeGauche, lMargeHaute + 10 * lCharHeight, New StringFormat())
        '---
        Texte1 = lblCooSD.Text
        sText = Texte1
        gdi.DrawString(sText, FontNormal8, cBrush, lMargeGauche, lMargeHaute + 11 * lCharHeight, New StringFormat())
        '---
        Texte1 = "Largeur du cadre: " & Format(LargeurCadre, "#0.0000")
        Texte2 = "Hauteur du cadre: " & Format(HauteurCadre, "#0.0000")
        Texte3 = "Diagonale du cadre: " & Format(DiagoSidérales, "#0.0000")
        sText = Texte1 & "          " & Texte2 & "          " & Texte3
        gdi.DrawString(sText, FontNormal8, bBrush, lMargeGauche, lMargeHaute + 12 * lCharHeight, New StringFormat())
        '---
        If FlagHemiNord Then Texte1 = "Hiver et Printemps."
        If FlagHemiSud Then Texte1 = "Eté et Automne."
        sText = Texte1
        gdi.DrawString(sText, FontGras8, bBrush, (lMargeGauche + 60), lMargeHaute + 17 * lCharHeight, New StringFormat())
        ' Column headings one line below the title. The X offsets here and below line up headings,
        ' fixed side values, axis letters and data in the same six columns for both tables.
        Ypos = lMargeHaute + 18 * lCharHeight
        '---
        Texte1 = "Heure"
        sText = Texte1
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 60), Ypos, New StringFormat())
        '---
        Texte1 = "Côté gauche"
        sText = Texte1
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 120), Ypos, New StringFormat())
        '---
        Texte1 = "Côté supérieur"
        sText = Texte1
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 205), Ypos, New StringFormat())
        '---
        Texte1 = "Méridienne"
        sText = Texte1
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 303), Ypos, New StringFormat())
        '---
        Texte1 = "Côté droit"
        sText = Texte1
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 383), Ypos, New StringFormat())
        '---
        Texte1 = "Côté inférieur"
        sText = Texte1
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 457), Ypos, New StringFormat())
        '---
        Ypos = lMargeHaute + 19 * lCharHeight
        '---
        Texte2 = "x= 0.0000"
        sText = Texte2
        gdi.DrawString(sText, FontNormal8, rBrush, (lMargeGauche + 130), Ypos, New StringFormat())
        '---
        Texte2 = "y= " & Format(BBy, "#0.0000")
        sText = Texte2
        gdi.DrawString(sText, FontNormal8, rBrush, (lMargeGauche + 217), Ypos, New StringFormat())
        '---
        Texte2 = "x= " & Format(CEx, "#0.0000")
        sText = Texte2
        gdi.DrawString(sText, FontNormal8, rBrush, (lMargeGauche + 308), Ypos, New StringFormat())
        '---
        Texte2 = "x= " & Format(CCx, "#0.0000")
        sText = Texte2
        gdi.DrawString(sText, FontNormal8, rBrush, (lMargeGauche + 384), Ypos, New StringFormat())
        '---
        Texte2 = "y= " & Format(DDy, "#0.0000")
        sText = Texte2
        gdi.DrawString(sText, FontNormal8, rBrush, (lMargeGauche + 466), Ypos, New StringFormat())
        '---
        Ypos = lMargeHaute + 20 * lCharHeight
        '---
        Texte3 = "*"
        sText = Texte3
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 72), Ypos, New StringFormat())
        '---
        Texte3 = "Y"
        sText = Texte3
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 150), Ypos, New StringFormat())
        '---
        Texte3 = "X"
        sText = Texte3
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 237), Ypos, New StringFormat())
        '---
        Texte3 = "Y"
        sText = Texte3
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 327), Ypos, New StringFormat())
        '---
        Texte3 = "Y"
        sText = Texte3
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 404), Ypos, New StringFormat())
        '---
        Texte3 = "X"
        sText = Texte3
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 486), Ypos, New StringFormat())
        '---Corps du tableau
        Ypos += 1 * lCharHeight
        ' Entries from index 12 up to upDS - 1 fill this table; if upDS is 12 or less the loop
        ' body never runs and only the headings print.
        For i = 12 To upDS - 1
            ' Placeholder padded with spaces so it sits near the middle of its column. The
            ' side-code mapping below is the same as in INACGrilleSidérales2.
            GS = "      ---"
            GI = "      ---"
            ID = "      ---"
            CI = "      ---"
            Mer = "      ---"
            If DS(i).Origine = "Cg" Then GS = "y= " & DS(i).Dy1
            If DS(i).Origine = "Ci" Then CI = "x= " & DS(i).Dx1
            If DS(i).Origine = "Cs" Then GI = "x= " & DS(i).Dx1
            If DS(i).Fin = "Cd" Then ID = "y= " & DS(i).Dy2
            If DS(i).Fin = "Ci" Then CI = "x= " & DS(i).Dx2
            If DS(i).Fin = "Cs" Then GI = "x= " & DS(i).Dx2
            If DS(i).My <> "" Then Mer = "y= " & DS(i).My
            ' cpt counts rows printed on this page and is not reset before the second table, so
            ' both tables share one limit of lLinesPerPage - 16 rows; with about 69 lines that is
            ' 53 rows.
            If cpt < lLinesPerPage - 16 Then
                Texte5 = DS(i).Heure & " h."
                sText = Texte5
                gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 67), Ypos, New StringFormat())
                '---
                sText = GS
                gdi.DrawString(sText, FontNormal8, cBrush, (lMargeGauche + 130), Ypos, New StringFormat())
                '---
                sText = GI
                gdi.DrawString(sText, FontNormal8, cBrush, (lMargeGauche + 217), Ypos, New StringFormat())
                '---
                sText = Mer
                gdi.DrawString(sText, FontNormal8, cBrush, (lMargeGauche + 307), Ypos, New StringFormat())
                '---
                sText = ID
                gdi.DrawString(sText, FontNormal8, cBrush, (lMargeGauche + 384), Ypos, New StringFormat())
                '---
                sText = CI
                gdi.DrawString(sText, FontNormal8, cBrush, (lMargeGauche + 466), Ypos, New StringFormat())
                '---
                Ypos += 1 * lCharHeight
                cpt += 1
            Else
                ' When the limit is reached, the index of the first unprinted entry is kept in
                ' LigneTab and this table stops.
                LigneTab = i
                Exit For
            End If
        Next

        '---
        If FlagHemiNord Then Texte1 = "Eté et Automne."
        If FlagHemiSud Then Texte1 = "Hiver et printemps."
        sText = Texte1
        gdi.DrawString(sText, FontGras8, bBrush, (lMargeGauche + 60), lMargeHaute + 37 * lCharHeight, New StringFormat())
        Ypos = lMargeHaute + 38 * lCharHeight
        '---
        Texte1 = "Heure"
        sText = Texte1
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 60), Ypos, New StringFormat())
        '---
        Texte1 = "Côté gauche"
        sText = Texte1
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 120), Ypos, New StringFormat())
        '---
        Texte1 = "Côté supérieur"
        sText = Texte1
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 205), Ypos, New StringFormat())
        '---
        Texte1 = "Méridienne"
        sText = Texte1
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 303), Ypos, New StringFormat())
        '---
        Texte1 = "Côté droit"
        sText = Texte1
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 383), Ypos, New StringFormat())
        '---
        Texte1 = "Côté inférieur"
        sText = Texte1
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 457), Ypos, New StringFormat())
        '---
        Ypos = lMargeHaute + 39 * lCharHeight
        '---
        Texte2 = "x= 0.0000"
        sText = Texte2
        gdi.DrawString(sText, FontNormal8, rBrush, (lMargeGauche + 130), Ypos, New StringFormat())
        '---
        Texte2 = "y= " & Format(BBy, "#0.0000")
        sText = Texte2
        gdi.DrawString(sText, FontNormal8, rBrush, (lMargeGauche + 217), Ypos, New StringFormat())
        '---
        Texte2 = "x= " & Format(CEx, "#0.0000")
        sText = Texte2
        gdi.DrawString(sText, FontNormal8, rBrush, (lMargeGauche + 308), Ypos, New StringFormat())
        '---
        Texte2 = "x= " & Format(CCx, "#0.0000")
        sText = Texte2
        gdi.DrawString(sText, FontNormal8, rBrush, (lMargeGauche + 384), Ypos, New StringFormat())
        '---
        Texte2 = "y= " & Format(DDy, "#0.0000")
        sText = Texte2
        gdi.DrawString(sText, FontNormal8, rBrush, (lMargeGauche + 466), Ypos, New StringFormat())
        '---
        Ypos = lMargeHaute + 40 * lCharHeight
        '---
        Texte3 = "*"
        sText = Texte3
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 72), Ypos, New StringFormat())
        '---
        Texte3 = "Y"
        sText = Texte3
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 150), Ypos, New StringFormat())
        '---
        Texte3 = "X"
        sText = Texte3
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 237), Ypos, New StringFormat())
        '---
        Texte3 = "Y"
        sText = Texte3
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 327), Ypos, New StringFormat())
        '---
        Texte3 = "Y"
        sText = Texte3
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 404), Ypos, New StringFormat())
        '---
        Texte3 = "X"
        sText = Texte3
        gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 486), Ypos, New StringFormat())
        '---Corps du tableau
        Ypos += 1 * lCharHeight
        ' Unlike the grid, this loop gives a row to each of the twelve entries, including those
        ' with one "Out" end, whose cells show whatever their side codes set.
        For i = 0 To 11
            GS = "      ---"
            GI = "      ---"
            ID = "      ---"
            CI = "      ---"
            Mer = "      ---"
            If DS(i).Origine = "Cg" Then GS = "y= " & DS(i).Dy1
            If DS(i).Origine = "Ci" Then CI = "x= " & DS(i).Dx1
            If DS(i).Origine = "Cs" Then GI = "x= " & DS(i).Dx1
            If DS(i).Fin = "Cd" Then ID = "y= " & DS(i).Dy2
            If DS(i).Fin = "Ci" Then CI = "x= " & DS(i).Dx2
            If DS(i).Fin = "Cs" Then GI = "x= " & DS(i).Dx2
            If DS(i).My <> "" Then Mer = "y= " & DS(i).My
            If cpt < lLinesPerPage - 16 Then
                Texte5 = DS(i).Heure & " h."
                sText = Texte5
                gdi.DrawString(sText, FontGras8, cBrush, (lMargeGauche + 67), Ypos, New StringFormat())
                '---
                sText = GS
                gdi.DrawString(sText, FontNormal8, cBrush, (lMargeGauche + 130), Ypos, New StringFormat())
                '---
                sText = GI
                gdi.DrawString(sText, FontNormal8, cBrush, (lMargeGauche + 217), Ypos, New StringFormat())
                '---
                sText = Mer
                gdi.DrawString(sText, FontNormal8, cBrush, (lMargeGauche + 307), Ypos, New StringFormat())
                '---
                sText = ID
                gdi.DrawString(sText, FontNormal8, cBrush, (lMargeGauche + 384), Ypos, New StringFormat())
                '---
                sText = CI
                gdi.DrawString(sText, FontNormal8, cBrush, (lMargeGauche + 466), Ypos, New StringFormat())
                '---
                Ypos += 1 * lCharHeight
                cpt += 1
            Else
                LigneTab = i
                Exit For
            End If
        Next
        'Remarques---
        Ypos = lMargeHaute + 59 * lCharHeight
        Texte1 = "Les coordonnées rectangulaires sont calculées sur les bords d'un CADRE à l'intersection des droites sidérales."
        sText = Texte1
        gdi.DrawString(sText, FontNormal8, bBrush, (lMargeGauche), Ypos, New StringFormat())
        '---
        Texte2 = "Définition du CADRE: Le côté gauche, le côté inférieur et le côté droit sont parallèles à 2cm. au bord de la TABLE."
        Ypos += 1 * lCharHeight
        sText = Texte2
        gdi.DrawString(sText, FontNormal8, bBrush, (lMargeGauche), Ypos, New StringFormat())
        '---
        Texte3 = "                     Le côté supérieur est la projection de l'horizon et passe par le pied du STYLE DROIT."
        Ypos += 1 * lCharHeight
        sText = Texte3
        gdi.DrawString(sText, FontNormal8, bBrush, (lMargeGauche + 44), Ypos, New StringFormat())
        '---
        Texte5 = "                     X=0, Y=0 sont les coordonnées de l'angle inférieur gauche du CADRE."
        Ypos += 1 * lCharHeight
        sText = Texte5
        gdi.DrawString(sText, FontNormal8, bBrush, (lMargeGauche + 44), Ypos, New StringFormat())
        '---
        Dim Texte6 As String
        Texte6 = "                     X= -0.02, Y= -0.02 sont les coordonnées de l'angle inférieur gauche de la TABLE."
        Ypos += 1 * lCharHeight
        sText = Texte6
        gdi.DrawString(sText, FontNormal8, bBrush, (lMargeGauche + 44), Ypos, New StringFormat())
        '---
        ev.HasMorePages = False         ' False tels QU'Excel <> Word <> Access, on modifie à True si cest pas fini!
        ' HasMorePages is always False here, so each print job ends after this page. The page
        ' counter and saved row index are cleared so the next job starts from zero.
        NbPages = 0
        LigneTab = 0
    End Sub

End Class
