' Prints two paginated tables of horizontal coordinates from data held in the form. One table has
' a column for each height curve, taken from TBHt, and a row for each azimuth. The other has a
' column for each azimuth line, taken from TBAzi, and a row for each height. Each method is a
' PrintPage handler that runs once per page: it draws a fixed header block from form labels, text
' boxes and numeric fields of the class, then as many table rows as fit inside the margins.
' Between calls, the class fields NbPages and LigneTab carry the page number and the next row to
' print, and both handlers read and write these same two fields.
Imports System.Drawing.Printing

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

#Region "Impression"
    ''' <summary>
    ''' Has the PrintPage event signature and draws one page per call: the header block, three
    ''' heading lines, then rows of TBHt starting at LigneTab. It stops when the page is full and
    ''' uses HasMorePages to tell the printing framework whether to call again.
    ''' </summary>
    Private Sub pd_ImprimerCourbesHt(sender As Object, ev As PrintPageEventArgs)
        'Impression des Coordonnées Horizontales par courbes de hauteurs sur papier A4 format PORTRAIT.

        Dim g As Graphics = ev.Graphics
        Dim ChaineAimprimer As String = Nothing

        ' Margins are in the page's units, hundredths of an inch by default when printing, and
        ' every x and y offset below is added in those same units.
        Dim marginLeft As Single = ev.MarginBounds.Left
        Dim marginTop As Single = ev.MarginBounds.Top

        Dim PrintFont As New Font("Arial", 8)
        Dim PrintFontBold As New Font("Arial", 8, FontStyle.Bold)
        ' Despite its name, this holds the height of one 8-point line in page units. Every
        ' vertical position is marginTop plus a whole number of these lines, so the header and the
        ' table share one line grid.
        Dim linesPerInch As Single = PrintFont.GetHeight(g)

        Dim PrintFont11 As New Font("Arial", 11)

        ' Black is used for titles and data, and blue for the origin note and the legend.
        Dim Brush As New SolidBrush(Color.Black)
        Dim BrushB As New SolidBrush(Color.Blue)

        Dim NLigneMax As Single

        Dim iRow As Integer
        ' Counts only the table rows drawn on this page and restarts at 0 on each call, whatever
        ' LigneTab holds.
        iRow = 0

        '---------------------------------------------------------------------------------------------
        'Dimension de la page.
        NLigneMax = ev.MarginBounds.Height / linesPerInch

        ' NbPages is class state kept between calls, so it grows by one for each page of the same
        ' job and goes back to 0 only after the last page.
        NbPages = NbPages + 1
        ' The numeric page count is turned into text by implicit conversion, so it can be joined
        ' to the title.
        Dim NumPage As String = NbPages
        '**************************************** Titre
        ChaineAimprimer = "Coordonnées horizontales: Courbes de hauteurs." & Space(59) & "Page " & NumPage
        ' Space(59) pads the title to push "Page n" to the right. With the proportional Arial
        ' font, where it lands depends on glyph widths, not on a character count.
        g.DrawString(ChaineAimprimer, PrintFont11, Brush, marginLeft, marginTop, New StringFormat())
        '*********************
        '*********Lieu-dit
        ChaineAimprimer = frmParamCadran.txtLieuDit.Text
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft, marginTop + 2 * linesPerInch, New StringFormat())
        '*********
        '********* Position géographique
        Dim aLat, aLong, aDecl, aStyle, aSousStylaire, aStyleDroit As String
        ' Header values are copied from the labels exactly as shown on screen, so the printout
        ' repeats their text and units unchanged.
        aLat = lblLatitude.Text
        aLong = lblLongitude.Text
        aDecl = lblDéclinaison.Text
        aStyle = lblStyle.Text
        aSousStylaire = lblSousStylaire.Text
        aStyleDroit = lblStyleDroit.Text
        '
        ChaineAimprimer = aLat & "      " & aLong & "      " & aDecl
        g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft, marginTop + 3 * linesPerInch, New StringFormat())
        '*********
        '********* Situation du Style
        ChaineAimprimer = aStyle & "      " & aSousStylaire & "      " & aStyleDroit
        g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft, marginTop + 4 * linesPerInch, New StringFormat())
        '********* Largeur et Hauteur de la table
        Dim aLargTbl, aHautTbl As String
        ' "#0.000" keeps at least one integer digit and exactly three decimals; for example, 12.5
        ' prints as 12.500 and 0.25 as 0.250. The decimal separator follows the current culture.
        aLargTbl = "Largeur de la table: " & Format$(LargeurTable, "#0.000")
        aHautTbl = "Hauteur de la table: " & Format$(HauteurTable, "#0.000")
        '
        ChaineAimprimer = aLargTbl & Space(10) & aHautTbl
        g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft, marginTop + 5 * linesPerInch, New StringFormat())
        '
        '*********
        '********* Origine selon le style droit ou le centre du cadran.
        Dim aSDG, aSDH, aCG, aCH As String
        Dim aTextG, aTextH As String
        '
        aSDG = "X=0, Y=0 sur le style droit (SD)."
        aSDH = "X=0, Y=0 sur le centre du cadran (C)."
        '
        If optXYStyleDroit.Checked = True Then
            ChaineAimprimer = aSDG
            g.DrawString(ChaineAimprimer, PrintFont, BrushB, marginLeft, marginTop + 6 * linesPerInch, New StringFormat())
        End If
        If optXYCentre.Checked = True Then
            ChaineAimprimer = aSDH
            g.DrawString(ChaineAimprimer, PrintFont, BrushB, marginLeft, marginTop + 6 * linesPerInch, New StringFormat())
        End If
        '----
        aTextG = Format$(SDbG, "#0.000")
        ' The style-droit distances SDbG and SDbH are the default. The block below replaces both
        ' with CbG and CbH only when the centre option is checked, so with neither option checked
        ' the SD values print without an origin note.
        aTextH = Format$(SDbH, "#0.000")

        If optXYCentre.Checked = True Then
            aTextG = Format$(CbG, "#0.000")
            aTextH = Format$(CbH, "#0.000")
        End If

        aCG = "Distance de l'origine des coordonnées au bord GAUCHE de la table: " & aTextG
        ChaineAimprimer = aCG
        g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft, marginTop + 7 * linesPerInch, New StringFormat())

        aCH = "Distance de l'origine des coordonnées au bord HAUT de la table: " & aTextH
        ChaineAimprimer = aCH
        g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft, marginTop + 8 * linesPerInch, New StringFormat())
        '----
        Dim aLd As String

        ' The azimuth limits and the height range are printed exactly as typed in their text
        ' boxes, with no parsing or formatting.
        aLd = "Limites du calcul en azimut: " & txtLimitAzi.Text
        ChaineAimprimer = aLd
        g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft, marginTop + 9 * linesPerInch, New StringFormat())

        Dim aHT As String

        aHT = "Plage de calcul en Hauteur: " & txtLimitHt.Text
        ChaineAimprimer = aHT
        g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft, marginTop + 10 * linesPerInch, New StringFormat())


        Dim aText As String
        aText = "( -- ) -> Points calculés sur la table mais hors limites des solstices."
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFont, BrushB, marginLeft + 245, marginTop + 10 * linesPerInch, New StringFormat())
        '****************************************************************************
        '****************************************************************************
        '*********************  Affichage en colonne , nombre de lignes
        '****************************************************************************
        '****************************************************************************
        Dim PosVerticale As Single

        PosVerticale = marginTop + 12 * linesPerInch
        '******************************************************
        aText = "Courbes  >"
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft, PosVerticale, New StringFormat())
        aText = "*"
        ChaineAimprimer = aText
        ' The "*" at x + 112 marks the border between the azimuth/X part and the curve columns. It
        ' is repeated on every heading and data line so it reads as a vertical rule.
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 112, PosVerticale, New StringFormat())
        '
        aText = TBHt(1, 1).Hteur
        ChaineAimprimer = aText
        ' Curve labels come from TBHt(1, k).Hteur for k = 1 to 9 and are placed at x = 129 + 58 ×
        ' (k - 1), that is 129, 187, … 593, the same x as the Y values of curve k in the rows
        ' below.
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 129, PosVerticale, New StringFormat())

        aText = TBHt(1, 2).Hteur
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 187, PosVerticale, New StringFormat())

        aText = TBHt(1, 3).Hteur
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 245, PosVerticale, New StringFormat())

        aText = TBHt(1, 4).Hteur
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 303, PosVerticale, New StringFormat())

        aText = TBHt(1, 5).Hteur
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 361, PosVerticale, New StringFormat())

        aText = TBHt(1, 6).Hteur
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 419, PosVerticale, New StringFormat())

        aText = TBHt(1, 7).Hteur
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 477, PosVerticale, New StringFormat())

        aText = TBHt(1, 8).Hteur
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 535, PosVerticale, New StringFormat())

        aText = TBHt(1, 9).Hteur
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 593, PosVerticale, New StringFormat())

        PosVerticale = marginTop + 13 * linesPerInch
        aText = "      *"
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft, PosVerticale, New StringFormat())
        aText = "*"
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 112, PosVerticale, New StringFormat())
        '******************************************************
        PosVerticale = marginTop + 14 * linesPerInch
        '
        aText = "Azimuts"
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft, PosVerticale, New StringFormat())
        '
        aText = "     X"
        ChaineAimprimer = aText
        ' The X heading sits at offset 65, above the HtX values printed in each row.
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 65, PosVerticale, New StringFormat())
        '
        aText = "*"
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 112, PosVerticale, New StringFormat())
        '- - - -
        aText = "      Y"
        ' A curve whose label TBHt(1, k).Hteur is empty gets a blank Y heading. The same test is
        ' made for each of the nine columns, each at its own x.
        If TBHt(1, 1).Hteur = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 129, PosVerticale, New StringFormat())
        '- - - -
        aText = "      Y"
        If TBHt(1, 2).Hteur = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 187, PosVerticale, New StringFormat())
        '- - - -
        aText = "      Y"
        If TBHt(1, 3).Hteur = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 245, PosVerticale, New StringFormat())
        '- - - -
        aText = "      Y"
        If TBHt(1, 4).Hteur = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 303, PosVerticale, New StringFormat())
        '- - - -
        aText = "      Y"
        If TBHt(1, 5).Hteur = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 361, PosVerticale, New StringFormat())
        '- - - -
        aText = "      Y"
        If TBHt(1, 6).Hteur = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 419, PosVerticale, New StringFormat())
        '- - - -
        aText = "      Y"
        If TBHt(1, 7).Hteur = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 477, PosVerticale, New StringFormat())
        '- - - -
        aText = "      Y"
        If TBHt(1, 8).Hteur = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 535, PosVerticale, New StringFormat())
        '- - - -
        aText = "      Y"
        If TBHt(1, 9).Hteur = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 593, PosVerticale, New StringFormat())
        '- - - -
        PosVerticale = PosVerticale + 1 * linesPerInch
        '- - - -
        Dim Ligne As Integer
        ' Resumes at LigneTab, the first row not yet printed, so each page carries on where the
        ' previous call stopped. upTBHt is the last row index and is printed too.
        For Ligne = LigneTab To upTBHt
            ' Page-full test. The row that fails it is not drawn on this page and becomes the
            ' first row of the next one.
            If iRow < NLigneMax - 16 Then
                '--
                aText = TBHt(1, Ligne).Azi
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft, PosVerticale, New StringFormat())
                '
                aText = TBHt(1, Ligne).HtX
                ChaineAimprimer = aText
                ' Values use the regular font; only the azimuth in the first column is bold, like
                ' the headings.
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 65, PosVerticale, New StringFormat())
                '
                aText = "*"
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 112, PosVerticale, New StringFormat())
                '
                aText = TBHt(1, Ligne).HtY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 129, PosVerticale, New StringFormat())
                '--
                aText = TBHt(2, Ligne).HtY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 187, PosVerticale, New StringFormat())
                '--
                aText = TBHt(3, Ligne).HtY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 245, PosVerticale, New StringFormat())
                '--
                aText = TBHt(4, Ligne).HtY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 303, PosVerticale, New StringFormat())
                '--
                aText = TBHt(5, Ligne).HtY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 361, PosVerticale, New StringFormat())
                '--
                aText = TBHt(6, Ligne).HtY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 419, PosVerticale, New StringFormat())
                '--
                aText = TBHt(7, Ligne).HtY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 477, PosVerticale, New StringFormat())
                '--
                aText = TBHt(8, Ligne).HtY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 535, PosVerticale, New StringFormat())
                '--
                aText = TBHt(9, Ligne).HtY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 593, PosVerticale, New StringFormat())
                '--
                PosVerticale = PosVerticale + 1 * linesPerInch

                ' Only rows actually drawn are counted; this is what the page-full test checks.
                iRow = iRow + 1
            Else
                ' Saving Ligne before leaving lets the next call start here. Without it, the next
                ' page would start again from the old LigneTab and print the same rows again.
                LigneTab = Ligne
                Exit For
            End If
        Next
        ' The fonts and brushes are created for each page, so they are freed at the end of each
        ' page, after the last DrawString call that uses them.
        PrintFont.Dispose()
        PrintFontBold.Dispose()
        PrintFont11.Dispose()
        Brush.Dispose()
        BrushB.Dispose()

        ' A loop that runs to the end leaves Ligne at upTBHt + 1, and the job stops. After Exit
        ' For, Ligne is the first row not yet printed, and it is already saved in LigneTab for the
        ' next call.
        If Ligne <= upTBHt Then
            ' True makes the framework call this handler again, and the next call begins at the
            ' LigneTab saved in the loop.
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
            ' Clearing both fields means the next print job starts at page 1 and at row 0.
            NbPages = 0
            LigneTab = 0
        End If
    End Sub

    ''' <summary>
    ''' Draws one page of the azimuth-line table: nine azimuth columns from TBAzi, each headed by
    ''' its azimuth and its X, with a row for each height below. It pages through the same NbPages
    ''' and LigneTab fields as pd_ImprimerCourbesHt.
    ''' </summary>
    Private Sub pd_ImprimerDroitesAziInaccessible(sender As Object, ev As PrintPageEventArgs)
        'Impression des Coordonnées Horizontales par droites d'azimuts INACCESSIBLE sur papier A4 format PORTRAIT.

        Dim g As Graphics = ev.Graphics
        Dim ChaineAimprimer As String = Nothing

        Dim marginLeft As Single = ev.MarginBounds.Left
        Dim marginTop As Single = ev.MarginBounds.Top

        Dim PrintFont As New Font("Arial", 8)
        Dim PrintFontBold As New Font("Arial", 8, FontStyle.Bold)
        Dim linesPerInch As Single = PrintFont.GetHeight(g)

        Dim PrintFont11 As New Font("Arial", 11)

        Dim Brush As New SolidBrush(Color.Black)
        Dim BrushB As New SolidBrush(Color.Blue)
        ' Red is used only for the X row under the azimuth labels, to set it apart from the Y
        ' values.
        Dim BrushR As New SolidBrush(Color.Red)

        Dim NLigneMax As Single

        Dim iRow As Integer
        iRow = 0

        ' FlagCouper, a class field, is set from NColAzi and is True when there are more than nine
        ' azimuth columns, while this page lays out columns 1 to 9 only.
        If NColAzi > 9 Then FlagCouper = True Else FlagCouper = False

        '---------------------------------------------------------------------------------------------
        'Dimension de la page.
        NLigneMax = ev.MarginBounds.Height / linesPerInch

        NbPages = NbPages + 1
        Dim NumPage As String = NbPages
        '**************************************** Titre
        ChaineAimprimer = "Coordonnées horizontales: Droites d'azimuts." & Space(60) & "Page " & NumPage
        ' Space(60) pushes "Page n" to the right, as on the curve page; where it lands depends on
        ' Arial's glyph widths.
        g.DrawString(ChaineAimprimer, PrintFont11, Brush, marginLeft, marginTop, New StringFormat())
        '*********************
        '*********Lieu-dit
        ChaineAimprimer = frmParamCadran.txtLieuDit.Text
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft, marginTop + 2 * linesPerInch, New StringFormat())
        '*********
        '********* Position géographique
        Dim aLat, aLong, aDecl, aStyleDroit As String
        aLat = lblLatitude.Text
        aLong = lblLongitude.Text
        aDecl = lblDéclinaison.Text
        ' Only the style-droit label is taken here; the style and sous-stylaire lines of the curve
        ' page are left out.
        aStyleDroit = lblStyleDroit.Text
        '
        ChaineAimprimer = aLat & "      " & aLong & "      " & aDecl
        g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft, marginTop + 3 * linesPerInch, New StringFormat())
        '*********


        ChaineAimprimer = aStyleDroit
        g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft, marginTop + 4 * linesPerInch, New StringFormat())

        Dim aText As String
        aText = "X=0, Y=0 sur le style droit (SD)."
        ChaineAimprimer = aText
        ' Here the origin is always the style droit, so unlike the curve page there is no option
        ' test, and the distances below come from DistBG and DistBH.
        g.DrawString(ChaineAimprimer, PrintFont, BrushB, marginLeft + 120, marginTop + 4 * linesPerInch, New StringFormat())

        '********* Largeur et Hauteur de la table
        Dim aLargTbl, aHautTbl As String
        aLargTbl = "Largeur de la table: " & Format$(LargeurTable, "#0.000")
        aHautTbl = "Hauteur de la table: " & Format$(HauteurTable, "#0.000")
        '
        ChaineAimprimer = aLargTbl & Space(10) & aHautTbl
        g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft, marginTop + 5 * linesPerInch, New StringFormat())
        '*********
        Dim aCG As String
        Dim aCH As String
        '----
        aCG = "Distance de l'origine des coordonnées au bord GAUCHE de la table: " & Format$(DistBG, "#0.000")
        ChaineAimprimer = aCG
        g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft, marginTop + 6 * linesPerInch, New StringFormat())
        '
        aCH = "Distance de l'origine des coordonnées au bord HAUT de la table: " & Format$(DistBH, "#0.000")
        ChaineAimprimer = aCH
        g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft, marginTop + 7 * linesPerInch, New StringFormat())
        '----
        Dim aLd As String

        aLd = "Limites du calcul en azimut: " & txtLimitAzi.Text
        ChaineAimprimer = aLd
        g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft, marginTop + 8 * linesPerInch, New StringFormat())

        Dim aHT As String

        aHT = "Plage de calcul en Hauteur: " & txtLimitHt.Text
        ChaineAimprimer = aHT
        g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft, marginTop + 9 * linesPerInch, New StringFormat())

        Dim aText2 As String
        aText2 = "( -- ) -> Points calculés sur la table mais hors limites des solstices."
        ChaineAimprimer = aText2
        g.DrawString(ChaineAimprimer, PrintFont, BrushB, marginLeft + 250, marginTop + 9 * linesPerInch, New StringFormat())
        '****************************************************************************
        '****************************************************************************
        '*********************  Affichage en colonne , nombre de lignes
        '****************************************************************************
        '****************************************************************************
        Dim PosVerticale As Single

        PosVerticale = marginTop + 11 * linesPerInch
        '******************************************************
        ChaineAimprimer = TBAzi(1, 1).Azi
        ' Row 1 of TBAzi holds each column's azimuth label. Columns sit at x = 55 + 65 × (c - 1),
        ' that is 55, 120, … 575, the same x as their Y values below.
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 55, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(2, 1).Azi
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 120, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(3, 1).Azi
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 185, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(4, 1).Azi
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 250, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(5, 1).Azi
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 315, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(6, 1).Azi
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 380, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(7, 1).Azi
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 445, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(8, 1).Azi
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 510, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(9, 1).Azi
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 575, PosVerticale, New StringFormat())

        PosVerticale = marginTop + 12 * linesPerInch
        ChaineAimprimer = TBAzi(1, 2).AziX
        g.DrawString(ChaineAimprimer, PrintFont, BrushR, marginLeft + 55, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(2, 2).AziX
        g.DrawString(ChaineAimprimer, PrintFont, BrushR, marginLeft + 120, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(3, 2).AziX
        g.DrawString(ChaineAimprimer, PrintFont, BrushR, marginLeft + 185, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(4, 2).AziX
        g.DrawString(ChaineAimprimer, PrintFont, BrushR, marginLeft + 250, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(5, 2).AziX
        g.DrawString(ChaineAimprimer, PrintFont, BrushR, marginLeft + 315, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(6, 2).AziX
        g.DrawString(ChaineAimprimer, PrintFont, BrushR, marginLeft + 380, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(7, 2).AziX
        g.DrawString(ChaineAimprimer, PrintFont, BrushR, marginLeft + 445, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(8, 2).AziX
        g.DrawString(ChaineAimprimer, PrintFont, BrushR, marginLeft + 510, PosVerticale, New StringFormat())
        ChaineAimprimer = TBAzi(9, 2).AziX
        g.DrawString(ChaineAimprimer, PrintFont, BrushR, marginLeft + 575, PosVerticale, New StringFormat())

        PosVerticale = marginTop + 13 * linesPerInch
        aText = "Hauteur    "
        ChaineAimprimer = aText
        ' "Hauteur" heads the left-hand column, where the height number of each row is drawn 20
        ' units further right.
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft, PosVerticale, New StringFormat())
        '----------
        aText = "      Y"
        ' The two tests cannot both match. An empty azimuth leaves the heading blank, and the axis
        ' column, whose azimuth text is exactly "     *     ", repeats that marker instead of "Y".
        If TBAzi(1, 1).Azi = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        If TBAzi(1, 1).Azi = "     *     " Then aText = "     *     " ' Garder l'axe
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 55, PosVerticale, New StringFormat())
        '----
        aText = "      Y"
        If TBAzi(2, 1).Azi = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        If TBAzi(2, 1).Azi = "     *     " Then aText = "     *     " ' Garder l'axe
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 120, PosVerticale, New StringFormat())
        '----
        aText = "      Y"
        If TBAzi(3, 1).Azi = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        If TBAzi(3, 1).Azi = "     *     " Then aText = "     *     " ' Garder l'axe
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 185, PosVerticale, New StringFormat())
        '----
        aText = "      Y"
        If TBAzi(4, 1).Azi = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        If TBAzi(4, 1).Azi = "     *     " Then aText = "     *     " ' Garder l'axe
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 250, PosVerticale, New StringFormat())
        '----
        aText = "      Y"
        If TBAzi(5, 1).Azi = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        If TBAzi(5, 1).Azi = "     *     " Then aText = "     *     " ' Garder l'axe
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 315, PosVerticale, New StringFormat())
        '----
        aText = "      Y"
        If TBAzi(6, 1).Azi = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        If TBAzi(6, 1).Azi = "     *     " Then aText = "     *     " ' Garder l'axe
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 380, PosVerticale, New StringFormat())
        '----
        aText = "      Y"
        If TBAzi(7, 1).Azi = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        If TBAzi(7, 1).Azi = "     *     " Then aText = "     *     " ' Garder l'axe
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 445, PosVerticale, New StringFormat())
        '----
        aText = "      Y"
        If TBAzi(8, 1).Azi = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        If TBAzi(8, 1).Azi = "     *     " Then aText = "     *     " ' Garder l'axe
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 510, PosVerticale, New StringFormat())
        '----
        aText = "      Y"
        If TBAzi(9, 1).Azi = "" Then aText = "" ' Evite de sortir une Colonne d'azimuts identiques.
        If TBAzi(9, 1).Azi = "     *     " Then aText = "     *     " ' Garder l'axe
        ChaineAimprimer = aText
        g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 575, PosVerticale, New StringFormat())

        PosVerticale = PosVerticale + 1 * linesPerInch
        '- - - -
        Dim Ligne As Integer
        ' Rows run from LigneTab to upTBAzi - 4, and row Ligne reads TBAzi index Ligne + 3, so
        ' header rows 1 and 2 are never read as data and the highest index read is upTBAzi - 1.
        ' For example, with upTBAzi = 94, Ligne stops at 90 and the last index read is 93.
        For Ligne = LigneTab To upTBAzi - 4
            If iRow < NLigneMax - 16 Then

                ' The row number itself is printed as the height in degrees. For example, Ligne =
                ' 10 prints "10°", with the Y values taken from index 13.
                aText = CStr(Ligne) & "°    "
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFontBold, Brush, marginLeft + 20, PosVerticale, New StringFormat())
                '
                aText = TBAzi(1, Ligne + 3).AziY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 55, PosVerticale, New StringFormat())
                '-----------
                aText = TBAzi(2, Ligne + 3).AziY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 120, PosVerticale, New StringFormat())

                aText = TBAzi(3, Ligne + 3).AziY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 185, PosVerticale, New StringFormat())

                aText = TBAzi(4, Ligne + 3).AziY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 250, PosVerticale, New StringFormat())

                aText = TBAzi(5, Ligne + 3).AziY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 315, PosVerticale, New StringFormat())

                aText = TBAzi(6, Ligne + 3).AziY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 380, PosVerticale, New StringFormat())

                aText = TBAzi(7, Ligne + 3).AziY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 445, PosVerticale, New StringFormat())

                aText = TBAzi(8, Ligne + 3).AziY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 510, PosVerticale, New StringFormat())
                aText = TBAzi(9, Ligne + 3).AziY
                ChaineAimprimer = aText
                g.DrawString(ChaineAimprimer, PrintFont, Brush, marginLeft + 575, PosVerticale, New StringFormat())
                '-----------
                PosVerticale = PosVerticale + 1 * linesPerInch

                ' Counts the drawn rows for the page-full test, exactly as on the curve page.
                iRow = iRow + 1
            Else
                ' The row that did not fit is saved so the next call starts with it; this is the
                ' only place LigneTab moves forward during a job.
                LigneTab = Ligne
                Exit For
            End If
        Next
        ' The red brush is freed along with the others, since it too is created for each page.
        PrintFont.Dispose()
        PrintFontBold.Dispose()
        PrintFont11.Dispose()
        Brush.Dispose()
        BrushB.Dispose()
        BrushR.Dispose()

        ' The end test matches the loop bound. After Exit For, Ligne is at most upTBAzi - 4; after
        ' a full loop it is upTBAzi - 3, which ends the job.
        If Ligne <= upTBAzi - 4 Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
            ' The page count and the start row go back to 0 only here, once the last height row
            ' has been printed.
            NbPages = 0
            LigneTab = 0
        End If

    End Sub
#End Region

End Class
