Imports System.Drawing.Printing

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PrintPage handler for the settings page. It never sets HasMorePages, so the job always ends
    ''' after this single page. Values are printed exactly as the text boxes and labels hold them,
    ''' without being parsed again.
    ''' </summary>
    Private Sub pd_ImprimeStyle(sender As Object, ev As PrintPageEventArgs)

        ' Traitement de l'impression du document.
        Dim XPos As Single
        Dim g As Graphics = ev.Graphics
        Dim lMargin As Single = ev.MarginBounds.Left
        Dim tMargin As Single = ev.MarginBounds.Top
        Dim TxtLine As String
        'Initialise les fontes, les brosses et les stylos.
        Dim printFont As New Font("Arial", 12, FontStyle.Bold)
        Dim editFont As New Font("Arial", 10)
        Dim ligneFont As New Font("Arial", 8)
        Dim ligneBoldFont As New Font("Arial", 8)
        ' Every vertical step on this page uses the 8-point line height, even after the 10- and
        ' 12-point titles.
        Dim ligneHeight As Single = ligneBoldFont.GetHeight(g)
        Dim BlkBrush As New SolidBrush(Color.Black)
        Dim BluBrush As New SolidBrush(Color.Blue)

        ' Saisit le texte à imprimer.
        TxtLine = txtLieuDit.Text
        g.DrawString(TxtLine, printFont, BlkBrush, lMargin, tMargin, New StringFormat)
        ' Long date pattern of the current culture, taken when the page is printed.
        TxtLine = Format(Now(), "D")
        g.DrawString(TxtLine, ligneFont, BlkBrush, lMargin + 500, tMargin, New StringFormat)
        ' XPos is the vertical cursor on this page, and each block adds one or two line heights to
        ' it.
        XPos = tMargin + (2 * ligneHeight)
        TxtLine = "Cadran solaire vertical déclinant."
        g.DrawString(TxtLine, editFont, BlkBrush, New PointF(150, XPos))
        XPos += 2 * ligneHeight
        TxtLine = "Latitude:             " & txtLatDeg.Text & "°" & txtLatMin.Text & "'" & txtLatSec.Text & "''"
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
        TxtLine = lblNordSud.Text
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(352, XPos))
        XPos = XPos + (ligneHeight)
        TxtLine = "Longitude:          " & txtLongDeg.Text & "°" & txtLongMin.Text & "'" & txtLongSec.Text & "''"
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
        TxtLine = lblEstOuest.Text
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(352, XPos))
        XPos = XPos + (ligneHeight)
        TxtLine = "Déclinaison:       " & txtDécliDeg.Text & "°" & txtDécliMin.Text & "'" & txtDécliSec.Text & "''"
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
        Dim sens As String = lblWE.Text
        ' The flags are tested in order, so when several are set the last one wins: Austral over
        ' Septentrional over Méridional. When none is set, the lblWE text is printed.
        If flagMéridional = True Then sens = "Méridional"
        If flagSeptentrional = True Then sens = "Septentrional"
        If flagAustral = True Then sens = "Austral"
        TxtLine = sens
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(352, XPos))
        ' The table block is printed only when both width and height are non-zero. Without it,
        ' everything below moves up by six line heights (2 + 1 + 1 + 1 + 1).
        If LargeurTable <> 0 And HauteurTable <> 0 Then
            XPos = XPos + (2 * ligneHeight)
            TxtLine = "La table:             largeur = " & Format(LargeurTable, "#0.000") & "      hauteur = " & Format(HauteurTable, "#0.000")
            g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
            XPos = XPos + (ligneHeight)
            TxtLine = "Distance du centre au bord gauche de la table:    " & Format(CbG, "#0.000")
            g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(286, XPos))
            XPos = XPos + (ligneHeight)
            TxtLine = "Distance du centre au bord supérieur de la table: " & Format(CbH, "#0.000")
            g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(286, XPos))
            XPos = XPos + (ligneHeight)
            TxtLine = "Distance du style droit au bord gauche de la table:    " & Format(SDbG, "#0.000")
            g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(286, XPos))
            XPos = XPos + (ligneHeight)
            TxtLine = "Distance du style droit au bord supérieur de la table: " & Format(SDbH, "#0.000")
            g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(286, XPos))
        End If
        XPos = XPos + (2 * ligneHeight)
        TxtLine = "Eléments du style."
        g.DrawString(TxtLine, editFont, BlkBrush, New PointF(150, XPos))
        XPos = XPos + (2 * ligneHeight)
        TxtLine = "Style:                 " & txtStyle.Text
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
        XPos = XPos + (ligneHeight)
        TxtLine = "Sous stylaire:    " & txtSousStylaire.Text
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
        XPos = XPos + (ligneHeight)
        TxtLine = "Style droit:         " & txtStyleDroit.Text
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
        XPos = XPos + (ligneHeight)
        TxtLine = "Angle TABULAIRE de la sous stylaire:      " & txtStyleAlpha.Text
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
        XPos = XPos + (ligneHeight)
        TxtLine = "Tangente de l'angle TABULAIRE:              " & txtStyleATabulaire.Text
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
        XPos = XPos + (ligneHeight)
        ' TxtRpt and DiagoString are form fields filled elsewhere; when they are unset they join
        ' the line as empty text.
        TxtLine = "Rapporteur: >      Valeur pour le report de la tangente: " & TxtRpt & "         Diagonale: " & DiagoString
        g.DrawString(TxtLine, ligneFont, BluBrush, New PointF(200, XPos))
        XPos = XPos + (ligneHeight)
        TxtLine = "Report de la tangente:                                " & txtStyleReport.Text & "  " & Label3.Text
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
        XPos = XPos + (ligneHeight)
        TxtLine = "Angle de POSITION de la sous stylaire:     " & txtStyleRapp.Text
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
        XPos = XPos + (2 * ligneHeight)
        TxtLine = "Heures limites du calcul."
        g.DrawString(TxtLine, editFont, BlkBrush, New PointF(150, XPos))
        XPos = XPos + (2 * ligneHeight)
        TxtLine = lblPremièreHeure.Text & ":       " & txtPremièreHeure.Text
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
        XPos = XPos + (ligneHeight)
        TxtLine = lblDernièreHeure.Text & ":        " & txtDernièreHeure.Text
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
        XPos = XPos + (2 * ligneHeight)
        ' The two Ifs cover both values of flagGreenwich, so TxtLine is always replaced here.
        If flagGreenwich = False Then TxtLine = "Option: heure solaire locale."
        If flagGreenwich = True Then TxtLine = "Option: heure solaire de Greenwich."
        g.DrawString(TxtLine, editFont, BlkBrush, New PointF(150, XPos))
        XPos = XPos + (2 * ligneHeight)
        If flagGreenwich = False Then TxtLine = "Valeur temps de la longitude:      " & txtCorlong.Text
        If flagGreenwich = True Then TxtLine = "longitude  >    décalage horaire:      " & txtCorlong.Text
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
        XPos = XPos + (2 * ligneHeight)
        TxtLine = Obliquité
        g.DrawString(TxtLine, ligneFont, BlkBrush, New PointF(200, XPos))
        ' Set only after the whole page has been drawn.
        flagImpStyleFait = True
    End Sub

    ''' <summary>
    ''' PrintPage handler for the hour-line table, called once per page while HasMorePages is True.
    ''' LigneTab and NbPages live outside the method, so each call continues where the previous page
    ''' stopped.
    ''' </summary>
    Private Sub pd_ImprimeLigneDéclinaison(sender As Object, ev As PrintPageEventArgs)
        Dim i As Integer
        Dim YPos As Single
        Dim g As Graphics = ev.Graphics
        Dim lMargin As Single = ev.MarginBounds.Left
        Dim tMargin As Single = ev.MarginBounds.Top
        Dim TxtLine As String = Nothing
        'Initialise les fontes, les brosses et les stylos.
        Dim printFont As New Font("Arial", 8)
        Dim BoldFont As New Font("Arial", 8, FontStyle.Bold)
        Dim ligneHeight As Single = printFont.GetHeight(g)
        Dim editFont As New Font("Arial", 11)
        Dim BlkBrush As New SolidBrush(Color.Black)
        Dim BluBrush As New SolidBrush(Color.Blue)
        Dim nbLignes As Integer = 0
        Dim nligne As Single
        Dim Rpt As Double = Val(txtReport.Text)
        ' Tx1 is shared, not local. Val reads up to the first character it cannot parse and uses
        ' '.' as the decimal sign: "12.5" prints as "12.5000", "12,5" as "12.0000", and an empty
        ' box as "0.0000".
        Tx1 = Format(Rpt, "#0.0000")

        nligne = ev.MarginBounds.Height / ligneHeight

        'Saisit le texte à imprimer.
        NbPages += 1
        ' NbPages goes up on every page event of the job, and the implicit conversion turns it
        ' into the page number shown in the title.
        Dim Txt As String = NbPages
        TxtLine = "Lignes horaires et courbes d'égales déclinaisons.                                               Page " & Txt
        g.DrawString(TxtLine, editFont, BlkBrush, lMargin, tMargin, New StringFormat)
        TxtLine = txtLieuDit.Text
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin, tMargin + (2 * ligneHeight), New StringFormat)
        Dim Lat As String = "Latitude: " & txtLatDeg.Text & "°" & txtLatMin.Text & "'" & txtLatSec.Text & "'' " & lblNordSud.Text
        Dim Longi As String = "Longitude: " & txtLongDeg.Text & "°" & txtLongMin.Text & "'" & txtLongSec.Text & "'' " & lblEstOuest.Text
        Dim Decli As String
        Dim WE_Decli As String = lblWE.Text
        ' Same precedence as on the settings page: the last flag set wins, otherwise lblWE.
        If flagMéridional = True Then WE_Decli = "Méridional"
        If flagSeptentrional = True Then WE_Decli = "Septentrional"
        If flagAustral = True Then WE_Decli = "Austral"
        Decli = "Déclinaison: " & txtDécliDeg.Text & "°" & txtDécliMin.Text & "'" & txtDécliSec.Text & "'' " & WE_Decli
        TxtLine = Lat & "      " & Longi & "      " & Decli
        g.DrawString(TxtLine, printFont, BlkBrush, lMargin, tMargin + (3 * ligneHeight), New StringFormat)
        Dim Style As String = "Style: " & txtStyle.Text
        Dim SStylaire As String = "Sous stylaire: " & txtSousStylaire.Text
        Dim StyleDroit As String = "Style droit: " & txtStyleDroit.Text
        Dim Rapport As String = "A.position sous stylaire: " & txtStyleRapp.Text
        Dim Report As String = "Report: " & txtStyleReport.Text & "  " & Label3.Text
        TxtLine = Style & "   " & SStylaire & "   " & StyleDroit & "         " & Rapport & "    " & Report
        g.DrawString(TxtLine, printFont, BlkBrush, lMargin, tMargin + (4 * ligneHeight), New StringFormat)
        Dim Heures As String = Nothing
        If flagGreenwich = False Then Heures = "Option: heure solaire locale."
        If flagGreenwich = True Then Heures = "Option: heure solaire de Greenwich."
        TxtLine = Heures & "     " & lblPremièreHeure.Text & "  " & txtPremièreHeure.Text & "      " & lblDernièreHeure.Text & "  " & txtDernièreHeure.Text
        g.DrawString(TxtLine, printFont, BlkBrush, lMargin, tMargin + (5 * ligneHeight), New StringFormat)
        If OmbreCoef = 3 Then TxtLine = "<o> le soleil est sous l'horizon, <|> le soleil est derrière le plan du cadran, <x> l'ombre est 3 fois plus longue que le style."
        If OmbreCoef = 4 Then TxtLine = "<o> le soleil est sous l'horizon, <|> le soleil est derrière le plan du cadran, <x> l'ombre est 4 fois plus longue que le style."
        If OmbreCoef = 5 Then TxtLine = "<o> le soleil est sous l'horizon, <|> le soleil est derrière le plan du cadran, <x> l'ombre est 5 fois plus longue que le style."
        g.DrawString(TxtLine, printFont, BluBrush, lMargin, tMargin + (6 * ligneHeight), New StringFormat)
        ' The text is empty when flagOptDegSex is True and "Grades" otherwise, drawn over the
        ' A.position column.
        If flagOptDegSex = True Then TxtLine = ""
        If flagOptDegSex = False Then TxtLine = "Grades"
        g.DrawString(TxtLine, printFont, BluBrush, lMargin + 63, tMargin + (8 * ligneHeight), New StringFormat)
        TxtLine = Tx1
        g.DrawString(TxtLine, BoldFont, BluBrush, lMargin + 132, tMargin + (8 * ligneHeight), New StringFormat)
        ' Each x offset here matches a data column below (213 to 555). The second header row puts
        ' a second date in the same column, so every column except the first is headed by two
        ' dates. Moving a column means changing the header offsets and the data offsets together.
        TxtLine = "21Dec."
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 213, tMargin + (8 * ligneHeight), New StringFormat)
        TxtLine = "21Jan."
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 270, tMargin + (8 * ligneHeight), New StringFormat)
        TxtLine = "21Fev."
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 328, tMargin + (8 * ligneHeight), New StringFormat)
        TxtLine = "20Mars"
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 385, tMargin + (8 * ligneHeight), New StringFormat)
        TxtLine = "21Avr."
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 442, tMargin + (8 * ligneHeight), New StringFormat)
        TxtLine = "22Mai"
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 498, tMargin + (8 * ligneHeight), New StringFormat)
        TxtLine = "21Juin"
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 555, tMargin + (8 * ligneHeight), New StringFormat)

        TxtLine = "Heure"
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin, tMargin + (9 * ligneHeight), New StringFormat)
        TxtLine = "A.position"
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 59, tMargin + (9 * ligneHeight), New StringFormat)
        TxtLine = "Report"
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 132, tMargin + (9 * ligneHeight), New StringFormat)
        TxtLine = "22Nov."
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 270, tMargin + (9 * ligneHeight), New StringFormat)
        TxtLine = "21Oct."
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 328, tMargin + (9 * ligneHeight), New StringFormat)
        TxtLine = "22sept."
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 385, tMargin + (9 * ligneHeight), New StringFormat)
        TxtLine = "22Août"
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 442, tMargin + (9 * ligneHeight), New StringFormat)
        TxtLine = "22Juil."
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 498, tMargin + (9 * ligneHeight), New StringFormat)
        TxtLine = "|<----------------------------Distances relatives au point 'C'---------------------------->|"
        g.DrawString(TxtLine, printFont, BluBrush, lMargin + 213, tMargin + (10 * ligneHeight), New StringFormat)

        'Calcule la position verticale de la première ligne.
        YPos = tMargin + (10 * ligneHeight)
        'Imprime jusqu'à ce que la marge inférieure soit atteinte.
        For i = (LigneTab + 0) To (upLgHr)
            ' nligne is how many 8-point lines fit in the margin height, and 16 of them are kept
            ' for the page header. With a margin height of 900 and ligneHeight 12.8, nligne is
            ' 70.3, so rows print while nbLignes is below 54.3, which gives about 55 lines, a
            ' double-spaced row counting as two.
            If nbLignes < nligne - 16 Then
                ' An Heure value of three characters or fewer after trimming trailing spaces, or
                ' the "********" value, starts a new group and gets a blank line above it. Every
                ' other row follows directly.
                If Len(RTrim(lgHr(i).Heure)) <= 3 Then
                    YPos += (2 * ligneHeight)
                    nbLignes += 1
                ElseIf lgHr(i).Heure = "********" Then
                    YPos += (2 * ligneHeight)
                    nbLignes += 1
                Else
                    YPos += (1 * ligneHeight)
                End If
                TxtLine = lgHr(i).Heure
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin, YPos, New StringFormat)
                TxtLine = lgHr(i).APosition
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 64, YPos, New StringFormat)
                TxtLine = lgHr(i).Rpt
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 125, YPos, New StringFormat)
                TxtLine = lgHr(i).TouC
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 171, YPos, New StringFormat)
                TxtLine = lgHr(i).Dec22
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 213, YPos, New StringFormat)
                TxtLine = lgHr(i).Jan21Nov
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 270, YPos, New StringFormat)
                TxtLine = lgHr(i).Fev21Oct
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 328, YPos, New StringFormat)
                TxtLine = lgHr(i).Mar21Sep
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 385, YPos, New StringFormat)
                TxtLine = lgHr(i).Avr21Aou
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 442, YPos, New StringFormat)
                TxtLine = lgHr(i).Mai21Jui
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 498, YPos, New StringFormat)
                TxtLine = lgHr(i).Juin21
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 555, YPos, New StringFormat)
                nbLignes += 1
            Else
                'Arrête l'impression et mémorise dans LigneTab la ligne à partir de laquelle
                'l'impression continuera à la page suivante.
                LigneTab = i
                ' Storing i in LigneTab lets the next page event restart the loop at this row.
                ' After Exit For, i is still at most upLgHr, while a completed loop leaves it at
                ' upLgHr + 1; the test below tells the two cases apart that way.
                Exit For
            End If
        Next i
        ' Check to see if we are at the end of the lines the control has.
        If (i <= upLgHr) Then
            ' Il reste encore des pages à imprimer. 
            ev.HasMorePages = True
        Else
            ' No more pages.
            ev.HasMorePages = False
            ' Both counters are reset only after the last page, so the next print job starts again
            ' at page 1 and row 0. A job that stops midway leaves them set.
            NbPages = 0
            LigneTab = 0
        End If
    End Sub

    ''' <summary>
    ''' Same paging scheme as pd_ImprimeLigneDéclinaison, applied to the EqTp rows. It shares
    ''' LigneTab and NbPages with that method, so only one of the two tables can be printing at a
    ''' time.
    ''' </summary>
    Private Sub pd_ImprimeMéridienne(sender As Object, ev As PrintPageEventArgs)
        Dim i As Integer
        Dim YPos As Single
        Dim g As Graphics = ev.Graphics
        Dim lMargin As Single = ev.MarginBounds.Left
        Dim tMargin As Single = ev.MarginBounds.Top
        Dim TxtLine As String = Nothing
        'Initialise les fontes, les brosses et les stylos.
        Dim printFont As New Font("Arial", 8)
        Dim BoldFont As New Font("Arial", 8, FontStyle.Bold)
        Dim ligneHeight As Single = printFont.GetHeight(g)
        Dim editFont As New Font("Arial", 11)
        Dim BlkBrush As New SolidBrush(Color.Black)
        Dim BluBrush As New SolidBrush(Color.Blue)
        Dim nbLignes As Integer = 0
        Dim nligne As Single
        Dim Rpt As Double = Val(txtReport.Text)
        Tx1 = Format(Rpt, "#0.0000")

        nligne = ev.MarginBounds.Height / ligneHeight

        'Saisit le texte à imprimer.
        NbPages += 1
        Dim Txt As String = NbPages
        TxtLine = "Méridienne de temps moyen.                                                                        Page " & Txt
        g.DrawString(TxtLine, editFont, BlkBrush, lMargin, tMargin, New StringFormat)
        TxtLine = txtLieuDit.Text
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin, tMargin + (2 * ligneHeight), New StringFormat)
        Dim Lat As String = "Latitude: " & txtLatDeg.Text & "°" & txtLatMin.Text & "'" & txtLatSec.Text & "'' " & lblNordSud.Text
        Dim Longi As String = "Longitude: " & txtLongDeg.Text & "°" & txtLongMin.Text & "'" & txtLongSec.Text & "'' " & lblEstOuest.Text
        Dim Decli As String
        Dim WE_Decli As String = lblWE.Text
        If flagMéridional = True Then WE_Decli = "Méridional"
        If flagSeptentrional = True Then WE_Decli = "Septentrional"
        If flagAustral = True Then WE_Decli = "Austral"
        Decli = "Déclinaison: " & txtDécliDeg.Text & "°" & txtDécliMin.Text & "'" & txtDécliSec.Text & "'' " & WE_Decli
        TxtLine = Lat & "      " & Longi & "      " & Decli
        g.DrawString(TxtLine, printFont, BlkBrush, lMargin, tMargin + (3 * ligneHeight), New StringFormat)
        Dim Style As String = "Style: " & txtStyle.Text
        Dim SStylaire As String = "Sous stylaire: " & txtSousStylaire.Text
        Dim StyleDroit As String = "Style droit: " & txtStyleDroit.Text
        Dim Rapport As String = "A.position sous stylaire: " & txtStyleRapp.Text
        Dim Report As String = "Report: " & txtStyleReport.Text & "  " & Label3.Text
        TxtLine = Style & "   " & SStylaire & "   " & StyleDroit & "       " & Rapport & "    " & Report
        g.DrawString(TxtLine, printFont, BlkBrush, lMargin, tMargin + (4 * ligneHeight), New StringFormat)
        TxtLine = "<|> le soleil est derrière le plan du cadran, <x> l'ombre est 4 fois plus longue que le style."
        g.DrawString(TxtLine, printFont, BluBrush, lMargin, tMargin + (5 * ligneHeight), New StringFormat)
        If flagOptDegSex = True Then TxtLine = ""
        If flagOptDegSex = False Then TxtLine = "Grades"
        g.DrawString(TxtLine, printFont, BluBrush, lMargin + 260, tMargin + (7 * ligneHeight), New StringFormat)
        TxtLine = Tx1
        g.DrawString(TxtLine, printFont, BluBrush, lMargin + 338, tMargin + (7 * ligneHeight), New StringFormat)

        TxtLine = "Date"
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin, tMargin + (8 * ligneHeight), New StringFormat)
        TxtLine = "Correction"
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 84, tMargin + (8 * ligneHeight), New StringFormat)
        TxtLine = "L.horaire."
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 171, tMargin + (8 * ligneHeight), New StringFormat)
        TxtLine = "A.position"
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 260, tMargin + (8 * ligneHeight), New StringFormat)
        TxtLine = "Report"
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 339, tMargin + (8 * ligneHeight), New StringFormat)
        TxtLine = "Point"
        g.DrawString(TxtLine, BoldFont, BlkBrush, lMargin + 420, tMargin + (8 * ligneHeight), New StringFormat)
        TxtLine = "|<----->|Distance relative au point 'C'."
        g.DrawString(TxtLine, printFont, BluBrush, lMargin + 420, tMargin + (9 * ligneHeight), New StringFormat)

        'Calcule la position verticale de la première ligne.
        YPos = tMargin + (8 * ligneHeight)
        'Imprime jusqu'à ce que la marge inférieure soit atteinte.
        For i = (LigneTab + 0) To (upEqTp - 1)
            ' Only 12 lines are kept here because this header is shorter than the hour-line
            ' header.
            If nbLignes < nligne - 12 Then
                YPos += (1 * ligneHeight)
                TxtLine = EqTp(i).EqDate
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin, YPos, New StringFormat)
                TxtLine = EqTp(i).EqCorrection
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 85, YPos, New StringFormat)
                TxtLine = EqTp(i).EqHeure
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 170, YPos, New StringFormat)
                TxtLine = EqTp(i).EqAPosition
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 260, YPos, New StringFormat)
                TxtLine = EqTp(i).EqRpt
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 336, YPos, New StringFormat)
                TxtLine = EqTp(i).EqTouC
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 380, YPos, New StringFormat)
                TxtLine = EqTp(i).EqIntersection
                g.DrawString(TxtLine, printFont, BlkBrush, lMargin + 421, YPos, New StringFormat)
                nbLignes += 1
            Else
                'Arrête l'impression et mémorise dans LigneTab la ligne à partir de laquelle
                'l'impression continuera à la page suivante.
                LigneTab = i
                Exit For
            End If
        Next i
        ' Check to see if we are at the end of the lines the control has.
        If (i <= upEqTp - 1) Then
            ' Il reste encore des pages à imprimer. 
            ev.HasMorePages = True
        Else
            ' No more pages.
            ev.HasMorePages = False
            NbPages = 0
            LigneTab = 0
        End If
    End Sub
End Class
