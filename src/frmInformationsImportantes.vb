''' <summary>
''' Shows a help dialog and prints a fixed instruction sheet about dials whose centre falls outside
''' the frame, followed by a worked demonstration for a west-facing dial on A4 paper. Loading the
''' form centres it on its parent. The print button lets the user pick a printer through pdlImprim,
''' builds a PrintDocument from the chosen printer settings, and hooks pd_ImprimeLaPage to its
''' PrintPage event. That handler draws every line of the sheet at fixed positions on a single page.
''' The quit button closes Form.ActiveForm, not Me.
''' </summary>
Public Class frmInformationsImportantes

    Private Sub frmInformationsImportantes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToParent()
    End Sub

    Private Sub cmdImprimer_Click(sender As Object, e As EventArgs) Handles cmdImprimer.Click
        ' Requests the newer Windows-style print dialog instead of the older one.
        pdlImprim.UseEXDialog = True
        ' Cancelling or closing the dialog returns without creating a document, so nothing is
        ' printed.
        If pdlImprim.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim pd As New Drawing.Printing.PrintDocument
        ' Copies the user's choice into the document so the output goes to the selected printer
        ' and not to the system default.
        pd.PrinterSettings = pdlImprim.PrinterSettings
        ' DefaultPageSettings returns the document's own PageSettings object, so the two
        ' assignments below change the page that will actually print: portrait, black and white.
        Dim settings As Drawing.Printing.PageSettings = pd.DefaultPageSettings
        settings.Landscape = False
        settings.Color = False
        ' Clears only the local variable; the document keeps the portrait and no-colour settings
        ' already applied.
        settings = Nothing
        Try
            Try
                ' The handler must be attached before Print, because Print raises PrintPage and
                ' the page is drawn only by that handler. The handler never sets HasMorePages, so
                ' exactly one page comes out.
                AddHandler pd.PrintPage, AddressOf pd_ImprimeLaPage 'Quand il y a une page à imprimer
                ' Print runs the whole job before returning, so any error from the printer or from
                ' the drawing code reaches the Catch below.
                pd.Print() 'On imprime
            Finally
            End Try
        Catch ex As Exception
            ' Reports the failure in a message box instead of letting the exception end the click
            ' handler.
            MessageBox.Show(ex.Message) 'On affiche l’éventuelle erreur
        End Try
    End Sub

    Private Sub cmdQuitter_Click(sender As Object, e As EventArgs) Handles cmdQuitter.Click
        ' Closes whichever form is active at the moment of the click, which is this dialog when
        ' its own button was pressed.
        Form.ActiveForm.Close()
    End Sub

    ''' <summary>
    ''' Draws the whole sheet in one pass. Each line is placed at x = tMarge plus an optional indent
    ''' and y = lMarge plus a row number times lineHeight, so rows left out of the sequence print as
    ''' blank lines.
    ''' </summary>
    Private Sub pd_ImprimeLaPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim paperLine As Drawing.Graphics = ev.Graphics
        ' tMarge holds the left margin and is used as the horizontal origin. lMarge holds the top
        ' margin and is used as the vertical origin.
        Dim tMarge As Single = ev.MarginBounds.Left
        Dim lMarge As Single = ev.MarginBounds.Top
        Dim texteLu As String = Nothing
        Dim texFntBIG As New Drawing.Font("Arial", 10, FontStyle.Bold)  ' and text font for big
        Dim texFntMID As New Drawing.Font("Arial", 8, FontStyle.Bold)
        Dim texFnt As New Drawing.Font("Arial", 8)   ' and text font
        ' Every row is spaced by the height of the regular 8-point font measured on the printer's
        ' Graphics, even rows drawn in the larger bold font. If the height came to 13, row 3 would
        ' sit 39 units below the top margin.
        Dim lineHeight As Single = texFnt.GetHeight(paperLine)
        Dim solidBrush As New Drawing.SolidBrush(Drawing.Color.Black) ' and text color
        Dim solidBrushBl As New Drawing.SolidBrush(Drawing.Color.Blue) ' and text color
        ' Title in bold 10-point, indented 85 units. Rows 1 and 2 are skipped to leave a gap under
        ' it.
        texteLu = "CADRAN à CENTRE INACCESSIBLE, ORIENTAL et OCCIDENTAL."
        paperLine.DrawString(texteLu, texFntBIG, solidBrush, tMarge + 85, lMarge, New System.Drawing.StringFormat())
        ' DrawString given only a starting point does not wrap text, so each paragraph is split
        ' into lines here by hand. The first line of a paragraph is indented 20 units and the
        ' continuation lines start at the margin.
        texteLu = "Si au calcul, le STYLE DROIT devient petit par rapport à la longueur du STYLE, il faut augmenter la hauteur du STYLE "
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge + 20, lMarge + 3 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "DROIT, Dans ce cas, le CENTRE du cadran 'C' est rejeté en dehors du cadre (cas du CADRAN à CENTRE INACCESSIBLE),"
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 4 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "alors l'utilisation des coordonnées polaires n'est plus possible, il faut utiliser une autre méthode."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 5 * lineHeight, New System.Drawing.StringFormat())
        ' A blue bold subheading on row 7, with row 6 left empty above it.
        texteLu = "Procédure pour le calcul et le dessin."
        paperLine.DrawString(texteLu, texFntMID, solidBrushBl, tMarge, lMarge + 7 * lineHeight, New System.Drawing.StringFormat())
        ' The second paragraph starts on row 8 and runs line by line through row 15.
        texteLu = "Dessiner un cadre à 2.oo cm. du bord de la table et vérifier la perpendicularité des côtés par les diagonales  (Voir les"
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge + 20, lMarge + 8 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "calculs de la définition du cadre à droite de la feuille). L'origine des coordonnées rectangulaires  x=0, y=0  est l'angle"
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 9 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "inférieur gauche du cadre. Les droites horaires sont définies par leurs points A et B à l'intersection avec le cadre. Sur une"
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 10 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "droite AB la position des points de déclinaisons est toujours relative au point A. Si on reporte tous les points A et B de 5"
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 11 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "en 5 minutes pour une même heure, une fois les droites dessinées, la procédure est très rapide pour reporter les points en"
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 12 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "déclinaison. Si les courbes de déclinaisons dessinées présentent un petit défaut il faut soupçonner localement une faute de"
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 13 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "report. Afficher l'épure > Le cadran > Les données brutes du cadran > Effacer le cadre et la trame > Dessiner le cadre et la"
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 14 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "trame. "
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 15 * lineHeight, New System.Drawing.StringFormat())
        ' The demonstration heading is indented 191 units on row 17, after a blank row 16.
        texteLu = "DEMO -- CADRAN OCCIDENTAL"
        paperLine.DrawString(texteLu, texFntBIG, solidBrush, tMarge + 191, lMarge + 17 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "Calculer et dessiner rapidement un cadran sur une feuille d'imprimante au format A4."
        paperLine.DrawString(texteLu, texFnt, solidBrushBl, tMarge, lMarge + 19 * lineHeight, New System.Drawing.StringFormat())
        ' The step 1 lines list the values to type into the main window. They are printed exactly
        ' as written, spacing included.
        texteLu = "1)__Latitude:         46  57  46  Nord"
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 20 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "1)__Longitude:        3  25  59  Est"
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 21 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "1)__Déclinaison:   90              Ouest (les zones de textes minutes et secondes restent vides)."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 22 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "1)__Longueur du style:  0.50 (avec point décimal)."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 23 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "1)__Valeur pour le report des tangentes;  0.40 (avec point décimal)."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 24 * lineHeight, New System.Drawing.StringFormat())
        ' Lines drawn with the blue brush mark what the program shows or where the user returns,
        ' as opposed to the black action lines.
        texteLu = "Message: 'Cas du cadran à CENTRE INACCESSIBLE'   > OK."
        paperLine.DrawString(texteLu, texFnt, solidBrushBl, tMarge, lMarge + 25 * lineHeight, New System.Drawing.StringFormat())
        ' Step 2 opens the table settings, and step 3 lists the table dimensions to enter there.
        texteLu = "2)__Cliquer sur:  -Paramètrer la table du cadran-."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 26 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "3)__Largeur de la table:  0.21 (avec point décimal)."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 27 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "3)__Hauteur de la table:  0.297 (avec point décimal)."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 28 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "3)__Distance du STYLE DROIT au bord GAUCHE de la table:  0.179 (avec point décimal)."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 29 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "3)__Distance du STYLE DROIT au bord HAUT de la table:       0.031 (avec point décimal)."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 30 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "3)__Cliquer sur: -Calculer > Fermer-."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 31 * lineHeight, New System.Drawing.StringFormat())
        ' Row 32 is blue because it marks the return to the main window before step 4.
        texteLu = "Retour à la fenêtre principale."
        paperLine.DrawString(texteLu, texFnt, solidBrushBl, tMarge, lMarge + 32 * lineHeight, New System.Drawing.StringFormat())
        ' The step 4 rows (33 to 40) describe the calculation, printing and drawing commands in
        ' the order they are clicked.
        texteLu = "4)__Option: Style conique."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 33 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "4)__Hauteur du style droit:  0.033 (avec point décimal)."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 34 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "4)__Cliquer sur: -Calculer les lignes horaires et les courbes de déclinaison-."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 35 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "4)__Cliquer sur: -Imprimer le tableau-."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 36 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "4)__Cliquer sur: -Epure-."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 37 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "4)__Cliquer sur:  -Le cadran > Dessiner les données brutes-."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 38 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "4)__Cliquer sur:                    > Remplacer les cercles par les courbes de déclinaisons."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 39 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "4)__Cliquer sur:     -Fichiers > Imprimer l'épure et > Fermer le dessin-."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 40 * lineHeight, New System.Drawing.StringFormat())
        ' A bold section heading indented 265 units on row 42, with blank rows 41 and 43 around
        ' it.
        texteLu = "DESSINER"
        paperLine.DrawString(texteLu, texFntMID, solidBrush, tMarge + 265, lMarge + 42 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "5)__Sur une feuille A4, dessiner un cadre à 2.oo cm. du bord."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 44 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "5)__Fixer le style droit avec ses coordonnées."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 45 * lineHeight, New System.Drawing.StringFormat())
        ' A blue sub-heading giving the hour range covered by the drawing steps that follow.
        texteLu = "Dessiner de 14h à 15h"
        paperLine.DrawString(texteLu, texFnt, solidBrushBl, tMarge, lMarge + 46 * lineHeight, New System.Drawing.StringFormat())
        ' The frame coordinates printed here belong to the demonstration values listed earlier on
        ' the sheet.
        texteLu = "5)__Fixer les 'y' de tous les points 'A' sur le bord droit  x=0.1700  du cadre."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 47 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "5)__Fixer les 'x' de tous les points 'B' sur le bord supérieur  y=0.2570  du cadre."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 48 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "5)__Tracer les droites AB."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 49 * lineHeight, New System.Drawing.StringFormat())
        texteLu = "5)__Sur chaque droite, porter les distances relatives au point 'A'."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 50 * lineHeight, New System.Drawing.StringFormat())
        ' Row 51 is the last row. Any row added after it must still fit inside the margins of this
        ' single page, because no further page is requested.
        texteLu = "5)__Dessiner les courbes de déclinaison."
        paperLine.DrawString(texteLu, texFnt, solidBrush, tMarge, lMarge + 51 * lineHeight, New System.Drawing.StringFormat())
    End Sub

End Class
