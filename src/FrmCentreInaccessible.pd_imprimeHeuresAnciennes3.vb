' Prints a multi-page report of the temporary, Babylonian and Italic hours as a PrintPage handler.
' Every call draws a heading block with the dial's location, table, frame and style settings, then
' as many rows of the TBi table as fit, starting at index LigneTab. Rows whose TeDate is "*" are
' hour lines for the "Heures temporaires" columns; any other row opens a date block with
' declination, sunrise and sunset. NbPages and LigneTab persist between calls so the next page
' resumes where this one stopped. Once the last row is printed, both are reset to zero so a later
' print job starts again from page 1 and row 0.
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    Private Sub pd_imprimeHeuresAnciennes3(sender As Object, ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim i As Integer
        Dim g As Graphics = ev.Graphics
        Dim linesPerPage As Single
        Dim yPos As Single
        Dim leftMargin As Single = ev.MarginBounds.Left
        Dim topMargin As Single = ev.MarginBounds.Top
        Dim textLine As String = Nothing
        ' Fonts and brushes are created on every page and disposed just before the page result is
        ' set.
        Dim printFont As New Font("Arial", 8)
        Dim printFont2 As New Font("Arial", 8, FontStyle.Bold)
        ' Line height in the page's graphics units. Every vertical position below is the top
        ' margin plus a multiple of this value.
        Dim linePrintFont As Single = printFont.GetHeight(g)
        Dim titleFont As New Font("Arial", 11)
        Dim brush As New SolidBrush(Color.Black)
        Dim brush2 As New SolidBrush(Color.Blue)
        Dim n As Integer = 0
        ' For example, a margin height of 900 with a line height of 13 gives about 69.2 lines.
        ' That leaves a row budget of about 49.2 once 20 is subtracted in the loop.
        linesPerPage = ev.MarginBounds.Height / linePrintFont
        ' NbPages survives between calls, so incrementing it here yields the page number shown in
        ' the title. It reads 1 on the first page because it is reset to 0 after the last page.
        NbPages += 1
        ' The run of spaces pushes the page number toward the right of the title line.
        textLine = "Heures temporaires, babyloniques et italiques.                                                    Page " & CStr(NbPages)
        g.DrawString(textLine, titleFont, brush, leftMargin, topMargin, New StringFormat)
        ' The location values come from the frmParamCadran form, not from this form. Heading lines
        ' sit at fixed line offsets 0, 2, 3 and so on, so inserting a line means shifting every
        ' later offset.
        textLine = frmParamCadran.txtLieuDit.Text
        g.DrawString(textLine, printFont2, brush, leftMargin, topMargin + (2 * linePrintFont), New StringFormat)
        Dim strTmp2 As String = "Latitude: " & frmParamCadran.txtLatDeg.Text & "°" & frmParamCadran.txtLatMin.Text & "'" & frmParamCadran.txtLatSec.Text & "'' " & frmParamCadran.lblNordSud.Text
        Dim strTmp3 As String = "Longitude: " & frmParamCadran.txtLongDeg.Text & "°" & frmParamCadran.txtLongMin.Text & "'" & frmParamCadran.txtLongSec.Text & "'' " & frmParamCadran.lblEstOuest.Text
        Dim strTmp4 As String = "Déclinaison: " & frmParamCadran.txtDécliDeg.Text & "°" & frmParamCadran.txtDécliMin.Text & "'" & frmParamCadran.txtDécliSec.Text & "'' " & frmParamCadran.lblWE.Text
        textLine = strTmp2 & "      " & strTmp3 & "      " & strTmp4
        g.DrawString(textLine, printFont, brush, leftMargin, topMargin + (3 * linePrintFont), New StringFormat)
        strTmp2 = "Largeur de la table: " & txtLargeurTable.Text
        strTmp3 = "Hauteur de la table: " & txtHauteurTable.Text
        textLine = strTmp2 & "   " & strTmp3
        g.DrawString(textLine, printFont, brush, leftMargin, topMargin + (4 * linePrintFont), New StringFormat)
        strTmp2 = "Largeur du cadre: " & txtLargeurCadre.Text
        strTmp3 = "Hauteur du cadre: " & txtHauteurCadre.Text
        strTmp4 = "Diagonale: " & txtDiagonale.Text
        textLine = strTmp2 & "   " & strTmp3 & "   " & strTmp4
        g.DrawString(textLine, printFont, brush, leftMargin, topMargin + (5 * linePrintFont), New StringFormat)
        If optStyleDroit.Checked Then strTmp2 = "Style conique.   "
        If optStyleTronqué.Checked Then strTmp2 = "Style tronqué.   "
        If optStyleMaxi.Checked Then strTmp2 = "Style de grande largeur.   "
        g.DrawString(strTmp2, printFont, brush, leftMargin, topMargin + (6 * linePrintFont), New StringFormat)
        strTmp2 = strTmp2 & "Longueur du style: " & txtDimStyle.Text & "   "
        strTmp3 = "Longueur de la sous stylaire: " & txtDimSousStylaire.Text & "   "
        strTmp4 = "Hauteur du style droit: " & txtDimStyleDroit.Text
        textLine = strTmp2 & strTmp3 & strTmp4
        g.DrawString(textLine, printFont, brush, leftMargin, topMargin + (7 * linePrintFont), New StringFormat)
        strTmp2 = "Hauteur du style côté NORD:  " & txtDimCotéNord.Text & "      "
        strTmp3 = "Hauteur du style côté SUD: " & txtDimCotéSud.Text
        textLine = strTmp2 & strTmp3
        g.DrawString(textLine, printFont, brush, leftMargin, topMargin + (8 * linePrintFont), New StringFormat)
        strTmp2 = "Style P. Nord:  X= " & txtCooPointNordX.Text & "  Y= " & txtCooPointNordY.Text & "       "
        strTmp3 = "Style droit:  X= " & txtCooStyleDroitX.Text & "  Y= " & txtCooStyleDroitY.Text & "       "
        strTmp4 = "Style P. Sud:  X= " & txtCooPointsudX.Text & "  Y= " & txtCooPointSudY.Text
        textLine = strTmp2 & strTmp3 & strTmp4
        g.DrawString(textLine, printFont, brush, leftMargin, topMargin + (9 * linePrintFont), New StringFormat)
        ' Two separate tests on the same Boolean, so exactly one of the two texts is chosen.
        If flagGreenwich = False Then
            strTmp2 = "Option: heure solaire locale."
        End If
        If flagGreenwich = True Then
            strTmp2 = "Option: heure solaire de Greenwich."
        End If
        textLine = strTmp2
        g.DrawString(textLine, printFont2, brush2, leftMargin, topMargin + (10 * linePrintFont), New StringFormat)
        textLine = "( 1/3 ) Lever et coucher du soleil et heures temporaires pour chaque courbe de déclinaison"
        g.DrawString(textLine, printFont, brush2, leftMargin, topMargin + (11 * linePrintFont), New StringFormat)
        textLine = "Pour les heures babyloniques, cumuler les heures à partir du lever du soleil (0h. lever du soleil)."
        g.DrawString(textLine, printFont, brush2, leftMargin, topMargin + (12 * linePrintFont), New StringFormat)
        textLine = "Pour les heures italiques, cumuler les heures à partir du coucher du soleil (0h. coucher du soleil)."
        g.DrawString(textLine, printFont, brush2, leftMargin, topMargin + (13 * linePrintFont), New StringFormat)
        textLine = "Pour les heures temporaires, utiliser les heures ci-dessous."
        g.DrawString(textLine, printFont, brush2, leftMargin, topMargin + (14 * linePrintFont), New StringFormat)
        If flagGreenwich = False Then
            strTmp2 = "Ces 3 types d'heures et l'heure solaire locale doivent s'intersecter sur un même point de l'équinoxiale (vérification à faire)."
            textLine = strTmp2
            g.DrawString(textLine, printFont, brush2, leftMargin, topMargin + (15 * linePrintFont), New StringFormat)

        End If
        If flagGreenwich = True Then
            strTmp2 = "Ces 3 types d'heures doivent s'intersecter sur un même point de l'équinoxiale et sont décalées par rapport à l'heure solaire"
            textLine = strTmp2
            g.DrawString(textLine, printFont, brush2, leftMargin, topMargin + (15 * linePrintFont), New StringFormat)
            strTmp2 = "de Greenwich (vérication à faire, voir l'épure)."
            textLine = strTmp2
            g.DrawString(textLine, printFont, brush2, leftMargin, topMargin + (16 * linePrintFont), New StringFormat)
        End If
        textLine = "Date"
        g.DrawString(textLine, printFont2, brush, leftMargin, topMargin + (17 * linePrintFont), New StringFormat)
        textLine = "Déclinaison"
        ' These x offsets (89, 187, 261, 350) are repeated for the row values in the loop so that
        ' values line up under their headers.
        g.DrawString(textLine, printFont2, brush, leftMargin + 89, topMargin + (17 * linePrintFont), New StringFormat)
        textLine = "Lever"
        g.DrawString(textLine, printFont2, brush, leftMargin + 187, topMargin + (17 * linePrintFont), New StringFormat)
        textLine = "Coucher"
        g.DrawString(textLine, printFont2, brush, leftMargin + 261, topMargin + (17 * linePrintFont), New StringFormat)
        textLine = "Heures temporaires"
        g.DrawString(textLine, printFont2, brush, leftMargin + 350, topMargin + (17 * linePrintFont), New StringFormat)
        ' yPos starts on the header line. Each row adds at least one line before drawing, so no
        ' row overwrites the headers.
        yPos = topMargin + (17 * linePrintFont)
        ' LigneTab is the first row not yet printed; it is 0 on the first page.
        For i = LigneTab To upTBi
            ' n counts the lines used by the table rows on this page. The budget of linesPerPage - 20 leaves
            ' room for the 17 heading lines drawn above.
            If n < linesPerPage - 20 Then


                ' Every row advances one line. A date row advances a second line, leaving a blank
                ' line before each date block, while each hour row gets its own line.
                yPos = yPos + (1 * linePrintFont)

                ' A non-"*" row starts a new date block and fills only the first four columns.
                If Not RTrim(TBi(i).TeDate) = "*" Then
                    yPos = yPos + (1 * linePrintFont)
                    textLine = TBi(i).TeDate
                    g.DrawString(textLine, printFont, brush, leftMargin, yPos, New StringFormat)
                    textLine = TBi(i).TeDeclinaison
                    g.DrawString(textLine, printFont, brush, leftMargin + 89, yPos, New StringFormat)
                    textLine = TBi(i).TeLever
                    g.DrawString(textLine, printFont, brush, leftMargin + 187, yPos, New StringFormat)
                    textLine = TBi(i).TeCoucher
                    g.DrawString(textLine, printFont, brush, leftMargin + 261, yPos, New StringFormat)
                    ' Two lines are consumed, matching the two yPos advances for this row.
                    n += 2
                Else
                    If RTrim(TBi(i).TeDate) = "*" Then
                        ' The hour label and " =" go at 350, with the value beside it at 403, on
                        ' the line just advanced.
                        textLine = TBi(i).TeHeure & " ="
                        g.DrawString(textLine, printFont, brush, leftMargin + 350, yPos, New StringFormat)
                        textLine = TBi(i).TeHTemp
                        g.DrawString(textLine, printFont, brush, leftMargin + 403, yPos, New StringFormat)
                        n += 1
                    End If
                End If
            Else
                ' Row i is not drawn on this page. Storing it makes it the first row of the next
                ' page.
                LigneTab = i
                Exit For
            End If

        Next

        printFont.Dispose()
        printFont2.Dispose()
        titleFont.Dispose()
        brush.Dispose()
        brush2.Dispose()

        ' A loop that runs to the end leaves i at upTBi + 1, so this test is true only after the
        ' early exit. For example, with upTBi = 100 and a stop at row 60, another page is
        ' requested.
        If i <= upTBi Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
            ' Resetting both shared counters here lets the next print job start again at page 1
            ' and row 0.
            NbPages = 0
            LigneTab = 0
            Return
        End If



    End Sub
End Class
