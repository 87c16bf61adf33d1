' Prints three kinds of sundial tables from this form's fields and computed arrays, each as a
' PrintPage handler that draws directly onto the page's Graphics. Every handler first draws the
' same header block, taking place and coordinate text from frmParamCadran and sizes and style data
' from this form's own text boxes. pd_ImprimeMéridienne prints the dated table in MTMinac and can
' span several pages. It keeps its place between calls in the class fields LigneTab (next row) and
' NbPages (page counter), and resets both to 0 when it finishes. The two minute handlers print the
' rows of MinMerInac on a single page each, and both set NbPages back to 0 at the end.
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints one page of the dated table each time it is called, resuming at row LigneTab and
    ''' setting HasMorePages until the rows of MTMinac up to upMTMinac - 1 are used up. Before the
    ''' first page, LigneTab must hold the first row to print, normally 0.
    ''' </summary>
    Private Sub pd_ImprimeMéridienne(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        'Impression de la table des temps moyens & de la correction.
        Dim i As Integer
        Dim g As Graphics = ev.Graphics
        Dim ylines As Single
        Dim yNew As Single
        ' Every position is an offset from the margin rectangle's top-left corner, in the printer
        ' Graphics' units.
        Dim xLeft As Single = ev.MarginBounds.Left
        Dim yTop As Single = ev.MarginBounds.Top
        Dim line As String = Nothing
        Dim Fonte As Font = New Font("Arial", 8)
        Dim FontGras As Font = New Font("Arial", 8, FontStyle.Bold)
        ' All vertical positions are whole multiples of this line height, measured for the 8-point
        ' regular font on this Graphics.
        Dim LineHeight As Single = Fonte.GetHeight(g)
        Dim FontTitre As Font = New Font("Arial", 11)
        Dim myBrushN As New SolidBrush(Color.Black)
        Dim myBrushB As New SolidBrush(Color.Blue)
        Dim nbK As Integer = 0
        Dim Nbr As String
        Dim Nbr2 As String
        Dim Nbr3 As String

        ' ylines is how many 8-point lines fit in the margin height. For example, a height of 900
        ' with a line height of 12.5 gives 72.
        ylines = ev.MarginBounds.Height / LineHeight
        ' NbPages is a class field, so it keeps counting across the PrintPage calls of one job
        ' until it is reset at the end.
        NbPages = NbPages + 1
        ' Nbr takes the Integer page count through an implicit conversion to text.
        Nbr = NbPages

        ' The run of spaces only pushes "Page N" toward the right of the title line; it is not
        ' aligned to any column.
        line = "Méridienne de temps moyen.                                                                        Page " + Nbr
        g.DrawString(line, FontTitre, myBrushN, xLeft, yTop, New StringFormat)

        line = frmParamCadran.txtLieuDit.Text
        g.DrawString(line, FontGras, myBrushN, xLeft, yTop + 2 * LineHeight, New StringFormat)

        ' The latitude, longitude and declination fields are printed exactly as typed on
        ' frmParamCadran, with degree, minute and second marks added between them.
        Nbr = "Latitude: " + frmParamCadran.txtLatDeg.Text + "°" + frmParamCadran.txtLatMin.Text + "'" + frmParamCadran.txtLatSec.Text + "'' " + frmParamCadran.lblNordSud.Text
        Nbr2 = "Longitude: " + frmParamCadran.txtLongDeg.Text + "°" + frmParamCadran.txtLongMin.Text + "'" + frmParamCadran.txtLongSec.Text + "'' " + frmParamCadran.lblEstOuest.Text
        Nbr3 = "Déclinaison: " + frmParamCadran.txtDécliDeg.Text + "°" + frmParamCadran.txtDécliMin.Text + "'" + frmParamCadran.txtDécliSec.Text + "'' " + frmParamCadran.lblWE.Text
        line = Nbr + "      " + Nbr2 + "      " + Nbr3


        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 3 * LineHeight, New StringFormat)

        Nbr = "Largeur de la table: " + txtLargeurTable.Text
        Nbr2 = "Hauteur de la table: " + txtHauteurTable.Text
        line = Nbr + "   " + Nbr2
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 4 * LineHeight, New StringFormat)

        Nbr = "Largeur du cadre: " + txtLargeurCadre.Text
        Nbr2 = "Hauteur du cadre: " + txtHauteurCadre.Text
        Nbr3 = "Diagonale: " + txtDiagonale.Text
        line = Nbr + "   " + Nbr2 + "   " + Nbr3
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 5 * LineHeight, New StringFormat)

        ' The three tests are independent, so if several were checked the last one would set the
        ' text. If none is checked, Nbr keeps the frame text built above and that is printed here
        ' instead.
        If optStyleDroit.Checked = True Then Nbr = "Style conique.   "
        If optStyleTronqué.Checked = True Then Nbr = "Style tronqué.   "
        If optStyleMaxi.Checked = True Then Nbr = "Style de grande largeur.   "
        g.DrawString(Nbr, Fonte, myBrushN, xLeft, yTop + 6 * LineHeight, New StringFormat)

        Nbr = Nbr + "Longueur du style: " + txtDimStyle.Text + "   "
        Nbr2 = "Longueur de la sous stylaire: " + txtDimSousStylaire.Text + "   "
        Nbr3 = "Hauteur du style droit: " + txtDimStyleDroit.Text
        line = Nbr + Nbr2 + Nbr3
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 7 * LineHeight, New StringFormat)

        Nbr = "Hauteur du style côté NORD:  " + txtDimCotéNord.Text + "      "
        Nbr2 = "Hauteur du style côté SUD: " + txtDimCotéSud.Text
        line = Nbr + Nbr2
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 8 * LineHeight, New StringFormat)

        Nbr = "Style P. Nord:  X= " + txtCooPointNordX.Text + "  Y= " + txtCooPointNordY.Text + "       "
        Nbr2 = "Style droit:  X= " + txtCooStyleDroitX.Text + "  Y= " + txtCooStyleDroitY.Text + "       "
        Nbr3 = "Style P. Sud:  X= " + txtCooPointsudX.Text + "  Y= " + txtCooPointSudY.Text
        line = Nbr + Nbr2 + Nbr3
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 9 * LineHeight, New StringFormat)

        line = "La correction est calculée à MIDI (TU) pour l'année en cours."
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 10 * LineHeight, New StringFormat)

        line = "La colonne <Point> est la distance au point A sur la droite AB."
        g.DrawString(line, Fonte, myBrushB, xLeft, yTop + 11 * LineHeight, New StringFormat)

        line = "|o|_La droite sort du cadre,    >|+|<_Le point calculé est en dehors de la table."
        g.DrawString(line, Fonte, myBrushB, xLeft, yTop + 12 * LineHeight, New StringFormat)

        ' Column titles use their own fixed x offsets, which differ slightly from the data offsets
        ' in the loop below (Ax is at +272 here, +260 there). Moving a column means changing both
        ' places.
        line = "Date"
        g.DrawString(line, FontGras, myBrushN, xLeft, yTop + 15 * LineHeight, New StringFormat)
        line = "Correction"
        g.DrawString(line, FontGras, myBrushN, xLeft + 84, yTop + 15 * LineHeight, New StringFormat)
        line = "L.horaire."
        g.DrawString(line, FontGras, myBrushN, xLeft + 171, yTop + 15 * LineHeight, New StringFormat)
        line = "Ax"
        g.DrawString(line, FontGras, myBrushN, xLeft + 272, yTop + 15 * LineHeight, New StringFormat)
        line = "Ay"
        g.DrawString(line, FontGras, myBrushN, xLeft + 317, yTop + 15 * LineHeight, New StringFormat)
        line = "Bx"
        g.DrawString(line, FontGras, myBrushN, xLeft + 376, yTop + 15 * LineHeight, New StringFormat)
        line = "By"
        g.DrawString(line, FontGras, myBrushN, xLeft + 418, yTop + 15 * LineHeight, New StringFormat)
        line = "Point"
        g.DrawString(line, FontGras, myBrushN, xLeft + 462, yTop + 15 * LineHeight, New StringFormat)
        ' yNew starts on the title row, and each data row first moves down one line, so the first
        ' row lands directly under the titles.
        yNew = yTop + 15 * LineHeight

        ' The loop runs from the saved row LigneTab to upMTMinac - 1. Rows past the page capacity
        ' end the loop early through Exit For.
        For i = LigneTab To upMTMinac - 1
            ' Page capacity is ylines - 12 rows. With ylines = 72, rows print while nbK runs from
            ' 0 to 59, so each page holds 60 rows.
            If nbK < ylines - 12 Then
                ' One line per row, with no gaps inside the dated table.
                yNew = yNew + 1 * LineHeight
                'Date
                Nbr = MTMinac(i).EqDate
                g.DrawString(Nbr, Fonte, myBrushN, xLeft, yNew, New StringFormat)
                'correction
                Nbr = MTMinac(i).EqCorrection
                g.DrawString(Nbr, Fonte, myBrushN, xLeft + 85, yNew, New StringFormat)
                'L.hor.
                Nbr = MTMinac(i).MTMHeure
                g.DrawString(Nbr, Fonte, myBrushN, xLeft + 170, yNew, New StringFormat)
                'Ax
                Nbr = MTMinac(i).Ax
                g.DrawString(Nbr, Fonte, myBrushN, xLeft + 260, yNew, New StringFormat)
                'Ay
                Nbr = MTMinac(i).Ay
                g.DrawString(Nbr, Fonte, myBrushN, xLeft + 305, yNew, New StringFormat)
                'Bx
                Nbr = MTMinac(i).Bx
                g.DrawString(Nbr, Fonte, myBrushN, xLeft + 364, yNew, New StringFormat)
                'By
                Nbr = MTMinac(i).By
                g.DrawString(Nbr, Fonte, myBrushN, xLeft + 406, yNew, New StringFormat)
                'Point
                Nbr = MTMinac(i).dAPi
                g.DrawString(Nbr, Fonte, myBrushN, xLeft + 462, yNew, New StringFormat)
                ' nbK counts only the rows drawn on this page. It starts at 0 on every call, so
                ' each page gets the same capacity.
                nbK = nbK + 1
            Else
                ' Saving the index of the first row not drawn lets the next PrintPage call start
                ' there, so no row is repeated or skipped.
                LigneTab = i
                Exit For
            End If
        Next i
        ' After Exit For, i still holds the unprinted row. After a full pass, the For loop leaves
        ' i at upMTMinac, which fails this test. For example, with upMTMinac = 100 and 60 rows a
        ' page, page 1 stops at i = 60 and asks for more. Page 2 prints rows 60 to 99 and ends
        ' with i = 100.
        If i <= upMTMinac - 1 Then
            ev.HasMorePages = True
        Else
            ' The closing note is drawn only on the last page, two lines below its last row.
            line = "Le <Point> est la distance relative au point A sur la droite AB."
            g.DrawString(line, Fonte, myBrushB, xLeft, yNew + 2 * LineHeight, New StringFormat)
            ev.HasMorePages = False
            ' Both shared counters go back to 0, so the next print job starts at page 1 and row 0.
            NbPages = 0
            LigneTab = 0
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Prints the first minute page. It draws every row of MinMerInac from LigneTab through
    ''' upMinMerInac inclusive on one page, in groups separated by blank lines. It never sets
    ''' HasMorePages, so the job stays at a single page, and it does not advance LigneTab.
    ''' </summary>
    Private Sub pd_ImprimeMinutesMéridienne1(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim i As Integer
        Dim g As Graphics = ev.Graphics
        Dim ylines As Single
        Dim yNew As Single
        Dim xLeft As Single = ev.MarginBounds.Left
        Dim yTop As Single = ev.MarginBounds.Top
        Dim line As String = Nothing
        Dim Fonte As Font = New Font("Arial", 8)
        Dim FontGras As Font = New Font("Arial", 8, FontStyle.Bold)
        Dim LineHeight As Single = Fonte.GetHeight(g)
        Dim FontTitre As Font = New Font("Arial", 11)
        Dim myBrushN As New SolidBrush(Color.Black)
        Dim myBrushB As New SolidBrush(Color.Blue)
        Dim nbK As Integer = 0
        Dim Nbr As String
        Dim Nbr2 As String
        Dim Nbr3 As String

        ylines = ev.MarginBounds.Height / LineHeight
        ' NbPages is incremented here and set back to 0 at the end of this one-page job, so the
        ' next table job starts at page 1.
        NbPages = NbPages + 1
        Nbr = NbPages

        '1ère page du tracé des minutes.
        line = "Méridienne de temps moyen."
        g.DrawString(line, FontGras, myBrushN, xLeft, yTop, New StringFormat)
        line = "Droites horaires de MIDI moins 20 minutes à MIDI plus 20 minutes."
        g.DrawString(line, FontGras, myBrushB, xLeft + 170, yTop, New StringFormat)

        line = frmParamCadran.txtLieuDit.Text
        g.DrawString(line, FontGras, myBrushN, xLeft, yTop + 1 * LineHeight, New StringFormat)
        g.DrawString(line, FontGras, myBrushN, xLeft, yTop + 1 * LineHeight, New StringFormat)

        Nbr = "Latitude: " + frmParamCadran.txtLatDeg.Text + "°" + frmParamCadran.txtLatMin.Text + "'" + frmParamCadran.txtLatSec.Text + "'' " + frmParamCadran.lblNordSud.Text
        Nbr2 = "Longitude: " + frmParamCadran.txtLongDeg.Text + "°" + frmParamCadran.txtLongMin.Text + "'" + frmParamCadran.txtLongSec.Text + "'' " + frmParamCadran.lblEstOuest.Text
        Nbr3 = "Déclinaison: " + frmParamCadran.txtDécliDeg.Text + "°" + frmParamCadran.txtDécliMin.Text + "'" + frmParamCadran.txtDécliSec.Text + "'' " + frmParamCadran.lblWE.Text
        line = Nbr + "      " + Nbr2 + "      " + Nbr3
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 2 * LineHeight, New StringFormat)

        Nbr = "Largeur de la table: " + txtLargeurTable.Text
        Nbr2 = "Hauteur de la table: " + txtHauteurTable.Text
        line = Nbr + "   " + Nbr2
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 3 * LineHeight, New StringFormat)

        Nbr = "Largeur du cadre: " + txtLargeurCadre.Text
        Nbr2 = "Hauteur du cadre: " + txtHauteurCadre.Text
        Nbr3 = "Diagonale: " + txtDiagonale.Text
        line = Nbr + "   " + Nbr2 + "   " + Nbr3
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 4 * LineHeight, New StringFormat)

        ' This header line shows the Greenwich or local solar time option, then the first and last
        ' hour labels with their values.
        If flagGreenwich = False Then Nbr = "Option: heure solaire locale."
        If flagGreenwich = True Then Nbr = "Option: heure solaire de Greenwich."
        line = Nbr + "     " + lblPremièreHeure.Text + "  " + txtPremièreHeure.Text + "      " + lblDernièreHeure.Text + "  " + txtDernièreHeure.Text
        If optStyleDroit.Checked = True Then Nbr = "Style conique.   "
        If optStyleTronqué.Checked = True Then Nbr = "Style tronqué.   "
        If optStyleMaxi.Checked = True Then Nbr = "Style de grande largeur.   "
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 5 * LineHeight, New StringFormat)

        Nbr = Nbr + "Longueur du style: " + txtDimStyle.Text + "   "
        Nbr2 = "Longueur de la sous stylaire: " + txtDimSousStylaire.Text + "   "
        Nbr3 = "Hauteur du style droit: " + txtDimStyleDroit.Text
        line = Nbr + Nbr2 + Nbr3
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 6 * LineHeight, New StringFormat)

        Nbr = "Hauteur du style côté NORD:  " + txtDimCotéNord.Text + "      "
        Nbr2 = "Hauteur du style côté SUD: " + txtDimCotéSud.Text
        line = Nbr + Nbr2
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 7 * LineHeight, New StringFormat)

        Nbr = "Style P. Nord:  X= " + txtCooPointNordX.Text + "  Y= " + txtCooPointNordY.Text + "       "
        Nbr2 = "Style droit:  X= " + txtCooStyleDroitX.Text + "  Y= " + txtCooStyleDroitY.Text + "       "
        Nbr3 = "Style P. Sud:  X= " + txtCooPointsudX.Text + "  Y= " + txtCooPointSudY.Text
        line = Nbr + Nbr2 + Nbr3
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 8 * LineHeight, New StringFormat)

        line = "Les lignes des minutes sont définies par les points A (Ax,Ay,) et B (Bx,By sur les côtés du cadre."
        g.DrawString(line, Fonte, myBrushB, xLeft, yTop + 9 * LineHeight, New StringFormat)

        line = "1ère page."
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 11 * LineHeight, New StringFormat)
        line = "Dessiner les droites horaires."
        g.DrawString(line, FontGras, myBrushB, xLeft, yTop + 12 * LineHeight, New StringFormat)

        ' Title x offsets are set apart from the data offsets in the loop (Ax at +75 here, +62
        ' there), so both must change together.
        line = "Heure"
        g.DrawString(line, FontGras, myBrushN, xLeft, yTop + 13 * LineHeight, New StringFormat)
        line = "Ax"
        g.DrawString(line, FontGras, myBrushN, xLeft + 75, yTop + 13 * LineHeight, New StringFormat)
        line = "Ay"
        g.DrawString(line, FontGras, myBrushN, xLeft + 120, yTop + 13 * LineHeight, New StringFormat)

        line = "Bx"
        g.DrawString(line, FontGras, myBrushN, xLeft + 179, yTop + 13 * LineHeight, New StringFormat)
        line = "By"
        g.DrawString(line, FontGras, myBrushN, xLeft + 221, yTop + 13 * LineHeight, New StringFormat)

        line = "1er point"
        g.DrawString(line, FontGras, myBrushN, xLeft + 274, yTop + 13 * LineHeight, New StringFormat)
        line = "2me point."
        g.DrawString(line, FontGras, myBrushN, xLeft + 360, yTop + 13 * LineHeight, New StringFormat)

        ' This bracket spans the two distance columns, 1er point and 2me point, both measured from
        ' point A.
        line = "|<-------------------------------------->| Distances relatives au point 'A'."
        g.DrawString(line, Fonte, myBrushB, xLeft + 264, yTop + 14 * LineHeight, New StringFormat)

        ' yNew starts on the title row and is advanced before each row is drawn.
        yNew = yTop + 13 * LineHeight

        ' The upper bound is inclusive here, unlike the dated table's upMTMinac - 1. No
        ' page-capacity check is made, so every row goes onto this one page.
        For i = LigneTab To upMinMerInac
            ' An extra line before rows 6, 11, 16, 21, 22, 26, 31 and 36 breaks the list into
            ' blocks. Starting from 0, the blocks are 0–5, 6–10, 11–15, 16–20, row 21 alone,
            ' 22–25, 26–30, 31–35, then 36 onward.
            If i = 6 Or i = 11 Or i = 16 Then yNew = yNew + 1 * LineHeight
            ' i - 1 = 21 is true when i = 22. Together with i = 21, this puts a blank line both
            ' before and after row 21.
            If i = 21 Or i - 1 = 21 Then yNew = yNew + 1 * LineHeight
            If i = 26 Or i = 31 Or i = 36 Then yNew = yNew + 1 * LineHeight
            ' This is the normal one-line step for each row, added after any block gap.
            yNew = yNew + 1 * LineHeight
            'L.hor.
            Nbr = MinMerInac(i).MTMHeure
            g.DrawString(Nbr, Fonte, myBrushN, xLeft, yNew, New StringFormat)
            '*
            Nbr = "*"
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 46, yNew, New StringFormat)
            'Ax
            Nbr = MinMerInac(i).Ax
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 62, yNew, New StringFormat)
            'Ay
            Nbr = MinMerInac(i).Ay
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 107, yNew, New StringFormat)
            '*
            Nbr = "*"
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 150, yNew, New StringFormat)
            'Bx
            Nbr = MinMerInac(i).Bx
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 166, yNew, New StringFormat)
            'By
            Nbr = MinMerInac(i).By
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 208, yNew, New StringFormat)
            '*
            Nbr = "*"
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 250, yNew, New StringFormat)
            'AP1
            Nbr = MinMerInac(i).AP1
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 284, yNew, New StringFormat)
            'AP2
            Nbr = MinMerInac(i).AP2
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 370, yNew, New StringFormat)
        Next i
        ' The marker note is placed two lines below the last row, wherever the grouped rows end.
        yNew = yNew + 2 * LineHeight
        line = "|o|_La droite sort du cadre."
        g.DrawString(line, Fonte, myBrushB, xLeft, yNew, New StringFormat)
        NbPages = 0


    End Sub

    ''' <summary>
    ''' Prints the second minute page. It uses the same header and the same row grouping as the
    ''' first, but after the A and B coordinates it prints one distance column per date pair instead
    ''' of two point distances. The loop runs from LigneTab to upMinMer over MinMerInac on a single
    ''' page.
    ''' </summary>
    Private Sub pd_ImprimeMinutesMéridienne2(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim i As Integer
        Dim g As Graphics = ev.Graphics
        Dim ylines As Single
        Dim yNew As Single
        Dim xLeft As Single = ev.MarginBounds.Left
        Dim yTop As Single = ev.MarginBounds.Top
        Dim line As String = Nothing
        Dim Fonte As Font = New Font("Arial", 8)
        Dim FontGras As Font = New Font("Arial", 8, FontStyle.Bold)
        Dim LineHeight As Single = Fonte.GetHeight(g)
        Dim FontTitre As Font = New Font("Arial", 11)
        Dim myBrushN As New SolidBrush(Color.Black)
        Dim myBrushB As New SolidBrush(Color.Blue)
        Dim nbK As Integer = 0
        Dim Nbr As String
        Dim Nbr2 As String
        Dim Nbr3 As String

        ylines = ev.MarginBounds.Height / LineHeight
        NbPages = NbPages + 1
        Nbr = NbPages

        '2me page du tracé des minutes.
        line = "Méridienne de temps moyen."
        g.DrawString(line, FontGras, myBrushN, xLeft, yTop, New StringFormat)
        line = "Droites horaires de MIDI moins 20 minutes à MIDI plus 20 minutes."
        g.DrawString(line, FontGras, myBrushB, xLeft + 170, yTop, New StringFormat)

        line = frmParamCadran.txtLieuDit.Text
        g.DrawString(line, FontGras, myBrushN, xLeft, yTop + 1 * LineHeight, New StringFormat)
        g.DrawString(line, FontGras, myBrushN, xLeft, yTop + 1 * LineHeight, New StringFormat)

        Nbr = "Latitude: " + frmParamCadran.txtLatDeg.Text + "°" + frmParamCadran.txtLatMin.Text + "'" + frmParamCadran.txtLatSec.Text + "'' " + frmParamCadran.lblNordSud.Text
        Nbr2 = "Longitude: " + frmParamCadran.txtLongDeg.Text + "°" + frmParamCadran.txtLongMin.Text + "'" + frmParamCadran.txtLongSec.Text + "'' " + frmParamCadran.lblEstOuest.Text
        Nbr3 = "Déclinaison: " + frmParamCadran.txtDécliDeg.Text + "°" + frmParamCadran.txtDécliMin.Text + "'" + frmParamCadran.txtDécliSec.Text + "'' " + frmParamCadran.lblWE.Text
        line = Nbr + "      " + Nbr2 + "      " + Nbr3
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 2 * LineHeight, New StringFormat)

        Nbr = "Largeur de la table: " + txtLargeurTable.Text
        Nbr2 = "Hauteur de la table: " + txtHauteurTable.Text
        line = Nbr + "   " + Nbr2
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 3 * LineHeight, New StringFormat)

        Nbr = "Largeur du cadre: " + txtLargeurCadre.Text
        Nbr2 = "Hauteur du cadre: " + txtHauteurCadre.Text
        Nbr3 = "Diagonale: " + txtDiagonale.Text
        line = Nbr + "   " + Nbr2 + "   " + Nbr3
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 4 * LineHeight, New StringFormat)

        ' This builds the same option and hour line as the first minute page. The style name again
        ' goes only into the line that follows.
        If flagGreenwich = False Then Nbr = "Option: heure solaire locale."
        If flagGreenwich = True Then Nbr = "Option: heure solaire de Greenwich."
        line = Nbr + "     " + lblPremièreHeure.Text + "  " + txtPremièreHeure.Text + "      " + lblDernièreHeure.Text + "  " + txtDernièreHeure.Text
        If optStyleDroit.Checked = True Then Nbr = "Style conique.   "
        If optStyleTronqué.Checked = True Then Nbr = "Style tronqué.   "
        If optStyleMaxi.Checked = True Then Nbr = "Style de grande largeur.   "
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 5 * LineHeight, New StringFormat)

        Nbr = Nbr + "Longueur du style: " + txtDimStyle.Text + "   "
        Nbr2 = "Longueur de la sous stylaire: " + txtDimSousStylaire.Text + "   "
        Nbr3 = "Hauteur du style droit: " + txtDimStyleDroit.Text
        line = Nbr + Nbr2 + Nbr3
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 6 * LineHeight, New StringFormat)

        Nbr = "Hauteur du style côté NORD:  " + txtDimCotéNord.Text + "      "
        Nbr2 = "Hauteur du style côté SUD: " + txtDimCotéSud.Text
        line = Nbr + Nbr2
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 7 * LineHeight, New StringFormat)

        Nbr = "Style P. Nord:  X= " + txtCooPointNordX.Text + "  Y= " + txtCooPointNordY.Text + "       "
        Nbr2 = "Style droit:  X= " + txtCooStyleDroitX.Text + "  Y= " + txtCooStyleDroitY.Text + "       "
        Nbr3 = "Style P. Sud:  X= " + txtCooPointsudX.Text + "  Y= " + txtCooPointSudY.Text
        line = Nbr + Nbr2 + Nbr3
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 8 * LineHeight, New StringFormat)

        line = "Les lignes des minutes sont définies par les points A (Ax,Ay,) et B (Bx,By sur les côtés du cadre."
        g.DrawString(line, Fonte, myBrushB, xLeft, yTop + 9 * LineHeight, New StringFormat)

        line = "(2me page.)"
        g.DrawString(line, Fonte, myBrushN, xLeft, yTop + 11 * LineHeight, New StringFormat)
        line = "Dessiner les courbes de déclinaisons."
        g.DrawString(line, FontGras, myBrushB, xLeft, yTop + 12 * LineHeight, New StringFormat)

        ' The date titles take two rows. This top row runs from 21Dec to 21Juin, and the second
        ' row puts a paired date under the same x offsets, from 22Nov under 21Jan to 22Juil under
        ' 22Mai. Each middle column therefore serves two dates, while 21Dec and 21Juin stand
        ' alone.
        line = "21Dec."
        g.DrawString(line, FontGras, myBrushN, xLeft + 264, yTop + 14 * LineHeight, New StringFormat)
        line = "21Jan."
        g.DrawString(line, FontGras, myBrushN, xLeft + 314, yTop + 14 * LineHeight, New StringFormat)
        line = "21Fev."
        g.DrawString(line, FontGras, myBrushN, xLeft + 365, yTop + 14 * LineHeight, New StringFormat)
        line = "20Mars"
        g.DrawString(line, FontGras, myBrushN, xLeft + 416, yTop + 14 * LineHeight, New StringFormat)
        line = "21Avr."
        g.DrawString(line, FontGras, myBrushN, xLeft + 467, yTop + 14 * LineHeight, New StringFormat)
        line = "22Mai"
        g.DrawString(line, FontGras, myBrushN, xLeft + 516, yTop + 14 * LineHeight, New StringFormat)
        line = "21Juin"
        g.DrawString(line, FontGras, myBrushN, xLeft + 567, yTop + 14 * LineHeight, New StringFormat)

        line = "Heure"
        g.DrawString(line, FontGras, myBrushN, xLeft, yTop + 15 * LineHeight, New StringFormat)
        line = "Ax"
        g.DrawString(line, FontGras, myBrushN, xLeft + 75, yTop + 15 * LineHeight, New StringFormat)
        line = "Ay"
        g.DrawString(line, FontGras, myBrushN, xLeft + 120, yTop + 15 * LineHeight, New StringFormat)

        line = "Bx"
        g.DrawString(line, FontGras, myBrushN, xLeft + 179, yTop + 15 * LineHeight, New StringFormat)
        line = "By"
        g.DrawString(line, FontGras, myBrushN, xLeft + 221, yTop + 15 * LineHeight, New StringFormat)

        line = "22Nov."
        g.DrawString(line, FontGras, myBrushN, xLeft + 314, yTop + 15 * LineHeight, New StringFormat)
        line = "21Oct."
        g.DrawString(line, FontGras, myBrushN, xLeft + 365, yTop + 15 * LineHeight, New StringFormat)
        line = "22sept."
        g.DrawString(line, FontGras, myBrushN, xLeft + 416, yTop + 15 * LineHeight, New StringFormat)
        line = "22Août"
        g.DrawString(line, FontGras, myBrushN, xLeft + 467, yTop + 15 * LineHeight, New StringFormat)
        line = "22Juil."
        g.DrawString(line, FontGras, myBrushN, xLeft + 516, yTop + 15 * LineHeight, New StringFormat)

        ' The bracket spans all seven date columns, each a distance measured from point A.
        line = "|<-----------------------Distances relatives au point 'A'----------------------->|"
        g.DrawString(line, Fonte, myBrushB, xLeft + 264, yTop + 16 * LineHeight, New StringFormat)

        yNew = yTop + 15 * LineHeight

        ' Rows are read from MinMerInac, with the same block gaps as the first minute page.
        For i = LigneTab To upMinMer
            If i = 6 Or i = 11 Or i = 16 Then yNew = yNew + 1 * LineHeight
            If i = 21 Or i - 1 = 21 Then yNew = yNew + 1 * LineHeight
            If i = 26 Or i = 31 Or i = 36 Then yNew = yNew + 1 * LineHeight
            yNew = yNew + 1 * LineHeight
            'L.hor.
            Nbr = MinMerInac(i).MTMHeure
            g.DrawString(Nbr, Fonte, myBrushN, xLeft, yNew, New StringFormat)
            '*
            Nbr = "*"
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 46, yNew, New StringFormat)
            'Ax
            Nbr = MinMerInac(i).Ax
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 62, yNew, New StringFormat)
            'Ay
            Nbr = MinMerInac(i).Ay
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 107, yNew, New StringFormat)
            '*
            Nbr = "*"
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 150, yNew, New StringFormat)
            'Bx
            Nbr = MinMerInac(i).Bx
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 166, yNew, New StringFormat)
            'By
            Nbr = MinMerInac(i).By
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 208, yNew, New StringFormat)
            '*
            Nbr = "*"
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 250, yNew, New StringFormat)

            '21Dec.------------
            Nbr = MinMerInac(i).Dec22
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 264, yNew, New StringFormat)
            '21jan

            Nbr = MinMerInac(i).Jan21Nov
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 314, yNew, New StringFormat)
            '21Fev
            Nbr = MinMerInac(i).Fev21Oct
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 365, yNew, New StringFormat)
            '20Mar
            Nbr = MinMerInac(i).Mar21Sep
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 416, yNew, New StringFormat)
            '21Avr
            Nbr = MinMerInac(i).Avr21Aou
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 467, yNew, New StringFormat)
            '22Mai
            Nbr = MinMerInac(i).Mai21Jui
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 516, yNew, New StringFormat)
            '21Juin
            Nbr = MinMerInac(i).Juin21
            g.DrawString(Nbr, Fonte, myBrushN, xLeft + 567, yNew, New StringFormat)

        Next i
        ' The closing marker note is printed two lines below the last row, as on the first minute
        ' page.
        yNew = yNew + 2 * LineHeight
        line = "|o|_La droite sort du cadre,    >|+|<_Le point calculé est en dehors de la table."
        g.DrawString(line, Fonte, myBrushB, xLeft, yNew, New StringFormat)
        ' As on the first minute page, the count goes back to 0 for the next job.
        NbPages = 0

    End Sub

End Class
