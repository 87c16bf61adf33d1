' Draws one printed page summarising a vertical declining sundial with an inaccessible centre: the
' place name and today's date, then latitude, longitude and declination, table and frame sizes,
' the chosen style with its dimensions and coordinates, the hour limits, the time options and a
' closing note on the frame. The handler takes a PrintPageEventArgs and reads everything from the
' form's text boxes, labels, option buttons and Boolean flags, plus SDbG, SDbH and Obliquité, so
' these must be filled in before printing starts. A single vertical cursor moves down the page
' line by line. HasMorePages is never set, so all the output goes on one page, and
' flagImpStyleFait is set once drawing ends.
Imports System.Drawing
Imports System.Drawing.Printing
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Print-page handler for the style report. Every line is placed by adding a multiple of
    ''' LineHeight to ychain, so removing or reordering a block moves everything below it.
    ''' </summary>
    Private Sub pd_ImprimeStyle(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        ' Pieces of the conic-style line, joined into one string only in the optStyleDroit branch.
        Dim chBloc, chStylaire, chDroit, chMeridi As String
        ' Running vertical position of the next line, in the page units of g. It starts two lines
        ' below the top margin.
        Dim ychain As Single
        ' Déclaration de l'objet Graphics.
        Dim g As Graphics = ev.Graphics
        ' The margin bounds are used only for the header and the footer notes. The body text is
        ' drawn at fixed x positions (150, 200, 286, 352) that do not depend on the margins.
        Dim xleft As Single = ev.MarginBounds.Left
        ' Top margin. The header line sits here and everything else is measured down from it.
        Dim ytop As Single = ev.MarginBounds.Top
        ' Déclaration des polices normale, grasse et grande.
        Dim MaFontG As New Font("Arial", 12, FontStyle.Bold)
        ' 10-point font for section titles ("Option du style.", "Heures limites du calcul." and
        ' the time-option line).
        Dim MaFontX As New Font("Arial", 10)
        ' MaFont and MaFontP are both Arial 8. MaFont is used for body lines and MaFontP for the
        ' footer notes.
        Dim MaFont As New Font("Arial", 8)
        Dim MaFontP As New Font("Arial", 8)
        ' Déclaration de la hauteur de la ligne et des pinceaux de dessins
        Dim LineHeight As Single = MaFontP.GetHeight(g)
        ' Black is used for most text. Blue marks the frame block, the style-option titles and the
        ' footer notes.
        Dim Noir As New SolidBrush(Color.Black)
        Dim Bleu As New SolidBrush(Color.Blue)
        Dim MessageEnTete As String
        Dim MessageAffiche As String
        ' Déssin du Texte en positionnant les lignes une à une.
        ' Données géographiques de DT
        MessageEnTete = frmParamCadran.txtLieuDit.Text
        ' The place name comes from another form, frmParamCadran, not from this one.
        g.DrawString(MessageEnTete, MaFontG, Noir, xleft, ytop, New StringFormat)
        ' Format with "D" gives the current date in the long date pattern of the current culture.
        MessageEnTete = Format(Now, "D")
        ' The date is printed on the same baseline as the place name, 500 units to the right of
        ' the left margin.
        g.DrawString(MessageEnTete, MaFont, Noir, xleft + 500, ytop, New StringFormat)
        ychain = ytop + 2 * LineHeight
        MessageAffiche = "Cadran solaire vertical déclinant à centre inaccessible."
        ' Centre-aligned titles are not used; section titles are simply started further left (x =
        ' 150) than their body lines (x = 200).
        g.DrawString(MessageAffiche, MaFontX, Noir, New PointF(150, ychain))
        ychain = ychain + 2 * LineHeight
        ' The spaces inside the literal captions line up the values in columns, because the text
        ' is drawn with a proportional font and no tab stops.
        MessageAffiche = "latitude:              " & txtLati.Text
        g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
        ' The companion label (lblLati) is drawn at x = 352 on the same line as the value, not on
        ' a new line. The same holds for longitude and declination below.
        g.DrawString(lblLati.Text, MaFont, Noir, New PointF(352, ychain))
        ychain = ychain + LineHeight
        MessageAffiche = "Longitude:          " & txtLongi.Text
        g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
        g.DrawString(lblLongi.Text, MaFont, Noir, New PointF(352, ychain))
        ychain = ychain + LineHeight
        MessageAffiche = "Déclinaison:       " & txtDécli.Text
        g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
        g.DrawString(lblDécli.Text, MaFont, Noir, New PointF(352, ychain))
        ychain = ychain + LineHeight
        MessageAffiche = "Style droit:          " & txtDimStyleDroit.Text
        g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
        '**********************************************************************************
        ' données géographiques de la table et résultats du cadran solaire
        ychain = ychain + 2 * LineHeight
        ' Width and height are printed exactly as typed in the text boxes, without reformatting.
        MessageAffiche = "La table:             largeur = " & txtLargeurTable.Text & "      hauteur = " & txtHauteurTable.Text
        g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
        ychain = ychain + LineHeight
        ' "#0.000" always gives three decimals and at least one integer digit. For example, SDbG =
        ' 0.4567 prints as "0.457".
        MessageAffiche = "Distance du style droit au bord gauche de la table:    " & Format(SDbG, "#0.000")
        g.DrawString(MessageAffiche, MaFont, Noir, New PointF(286, ychain))
        ychain = ychain + LineHeight
        MessageAffiche = "Distance du style droit au bord supérieur de la table: " & Format(SDbH, "#0.000")
        g.DrawString(MessageAffiche, MaFont, Noir, New PointF(286, ychain))
        '**********************************************************************************
        ' données géographiques du cadre de la TABLE
        ychain = ychain + 2 * LineHeight
        ' The frame block is drawn in blue to set it apart from the table data above it.
        MessageAffiche = "Le cadre:            largeur = " & txtLargeurCadre.Text & "    hauteur = " & txtHauteurCadre.Text & "    diagonale = " & txtDiagonale.Text
        g.DrawString(MessageAffiche, MaFont, Bleu, New PointF(200, ychain))
        ychain = ychain + LineHeight
        MessageAffiche = "Bord gauche:     " & txtBordGauche.Text & "    Bord droit:           " & txtBordDroit.Text
        g.DrawString(MessageAffiche, MaFont, Bleu, New PointF(286, ychain))
        ychain = ychain + LineHeight
        MessageAffiche = "Bord inférieur:    " & txtBordInférieur.Text & "    Bord supérieur:   " & txtBordSupérieur.Text
        g.DrawString(MessageAffiche, MaFont, Bleu, New PointF(286, ychain))
        ychain = ychain + LineHeight
        ' The frame distances are the table distances minus a fixed 0.02, the offset between table
        ' and frame that the footer note describes. Tracing the example: 0.4567 - 0.02 = 0.4367,
        ' which prints as "0.437".
        MessageAffiche = "Distance du style droit au bord gauche du cadre:    " & Format(SDbG - 0.02, "#0.000")
        g.DrawString(MessageAffiche, MaFont, Bleu, New PointF(286, ychain))
        ychain = ychain + LineHeight
        MessageAffiche = "Distance du style droit au bord supérieur du cadre: " & Format(SDbH - 0.02, "#0.000")
        g.DrawString(MessageAffiche, MaFont, Bleu, New PointF(286, ychain))
        ychain = ychain + 2 * LineHeight
        MessageAffiche = "Option du style."
        g.DrawString(MessageAffiche, MaFontX, Noir, New PointF(150, ychain))

        ' The three style options are tested with separate If blocks, not ElseIf. Each checked
        ' option prints its own section, and if none is checked the page goes straight to the hour
        ' limits.
        If optStyleDroit.Checked = True Then
            ychain = ychain + 2 * LineHeight
            chBloc = "Style conique."
            ' Conic style: one line gives the straight-style height h and its x, y coordinates,
            ' all taken from the text boxes.
            chStylaire = "    h= " & txtDimStyleDroit.Text
            chDroit = "    x= " & txtCooStyleDroitX.Text
            chMeridi = "    y= " & txtCooStyleDroitY.Text
            MessageAffiche = chBloc & chStylaire & chDroit & chMeridi
            g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))

        End If
        ' Truncated style: after the blue title, each hemisphere flag (flagHemiNord, flagHemiSud)
        ' is combined with each orientation flag (flagSud, flagMatinSoir). Each of the four
        ' combinations that is true adds four lines.
        If optStyleTronqué.Checked = True Then
            ychain = ychain + 2 * LineHeight
            MessageAffiche = "Style tronqué."
            g.DrawString(MessageAffiche, MaFont, Bleu, New PointF(200, ychain))

            ' And evaluates both operands, which changes nothing here because both are plain
            ' Boolean fields.
            If flagHemiNord = True And flagSud = True Then
                ychain = ychain + LineHeight
                MessageAffiche = "Style:                 " & txtDimStyle.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Sous stylaire:    " & txtDimSousStylaire.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Style droit:         " & txtDimStyleDroit.Text & "    x= " & txtCooStyleDroitX.Text & "    y= " & txtCooStyleDroitY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                ' In the northern south-facing case, only the north side is printed, using the
                ' north-side boxes and the north-point coordinates.
                MessageAffiche = "Côté nord:          " & txtDimCotéNord.Text & "    x= " & txtCooPointNordX.Text & "    y= " & txtCooPointNordY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
            End If

            ' In the northern morning/evening case, only the south side is printed, from the
            ' south-side boxes.
            If flagHemiNord = True And flagMatinSoir = True Then
                ychain = ychain + LineHeight
                MessageAffiche = "Style:                 " & txtDimStyle.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Sous stylaire:    " & txtDimSousStylaire.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Style droit:        " & txtDimStyleDroit.Text & "    x= " & txtCooStyleDroitX.Text & "    y= " & txtCooStyleDroitY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Côté sud:          " & txtDimCotéSud.Text & "    x= " & txtCooPointsudX.Text & "    y= " & txtCooPointSudY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
            End If

            ' In the southern hemisphere the captions are swapped: this line reads the north-side
            ' boxes (txtDimCotéNord, txtCooPointNordX/Y) but prints them as "Côté sud".
            If flagHemiSud = True And flagSud = True Then
                ychain = ychain + LineHeight
                MessageAffiche = "Style:                 " & txtDimStyle.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Sous stylaire:    " & txtDimSousStylaire.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Style droit:         " & txtDimStyleDroit.Text & "    x= " & txtCooStyleDroitX.Text & "    y= " & txtCooStyleDroitY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Côté sud:          " & txtDimCotéNord.Text & "    x= " & txtCooPointNordX.Text & "    y= " & txtCooPointNordY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
            End If

            ' Southern morning/evening: the south-side boxes are printed under the caption "Côté
            ' nord", mirroring the swap in the previous block.
            If flagHemiSud = True And flagMatinSoir = True Then
                ychain = ychain + LineHeight
                MessageAffiche = "Style:                 " & txtDimStyle.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Sous stylaire:    " & txtDimSousStylaire.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Style droit:        " & txtDimStyleDroit.Text & "    x= " & txtCooStyleDroitX.Text & "    y= " & txtCooStyleDroitY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Côté nord:          " & txtDimCotéSud.Text & "    x= " & txtCooPointsudX.Text & "    y= " & txtCooPointSudY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
            End If
        End If
        ' Wide style: the same four flag combinations as the truncated style, but each one prints
        ' both sides, so a matching combination adds five lines.
        If optStyleMaxi.Checked = True Then
            ychain = ychain + 2 * LineHeight
            MessageAffiche = "Style grande largeur."
            g.DrawString(MessageAffiche, MaFont, Bleu, New PointF(200, ychain))

            ' In the northern hemisphere each caption matches its boxes: "Côté nord" shows the
            ' north-side values and "Côté sud" shows the south-side values.
            If flagHemiNord = True And flagSud = True Then
                ychain = ychain + LineHeight
                MessageAffiche = "Style:                 " & txtDimStyle.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Sous stylaire:    " & txtDimSousStylaire.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Style droit:         " & txtDimStyleDroit.Text & "    x= " & txtCooStyleDroitX.Text & "    y= " & txtCooStyleDroitY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Côté nord:         " & txtDimCotéNord.Text & "    x= " & txtCooPointNordX.Text & "    y= " & txtCooPointNordY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Côté sud:          " & txtDimCotéSud.Text & "    x= " & txtCooPointsudX.Text & "    y= " & txtCooPointSudY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
            End If

            If flagHemiNord = True And flagMatinSoir = True Then
                ychain = ychain + LineHeight
                MessageAffiche = "Style:                 " & txtDimStyle.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Sous stylaire:    " & txtDimSousStylaire.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Style droit:        " & txtDimStyleDroit.Text & "    x= " & txtCooStyleDroitX.Text & "    y= " & txtCooStyleDroitY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Côté nord:         " & txtDimCotéNord.Text & "    x= " & txtCooPointNordX.Text & "    y= " & txtCooPointNordY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Côté sud:          " & txtDimCotéSud.Text & "    x= " & txtCooPointsudX.Text & "    y= " & txtCooPointSudY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
            End If

            ' In the southern hemisphere the north-side values are printed first, captioned "Côté
            ' sud", and the south-side values second, captioned "Côté nord".
            If flagHemiSud = True And flagSud = True Then
                ychain = ychain + LineHeight
                MessageAffiche = "Style:                 " & txtDimStyle.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Sous stylaire:    " & txtDimSousStylaire.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Style droit:         " & txtDimStyleDroit.Text & "    x= " & txtCooStyleDroitX.Text & "    y= " & txtCooStyleDroitY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Côté sud:           " & txtDimCotéNord.Text & "    x= " & txtCooPointNordX.Text & "    y= " & txtCooPointNordY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Côté nord:          " & txtDimCotéSud.Text & "    x= " & txtCooPointsudX.Text & "    y= " & txtCooPointSudY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
            End If

            ' Southern morning/evening lists the south-side boxes first (as "Côté nord") and then
            ' the north-side boxes (as "Côté sud"), the reverse order of the block above.
            If flagHemiSud = True And flagMatinSoir = True Then
                ychain = ychain + LineHeight
                MessageAffiche = "Style:                 " & txtDimStyle.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Sous stylaire:    " & txtDimSousStylaire.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Style droit:        " & txtDimStyleDroit.Text & "    x= " & txtCooStyleDroitX.Text & "    y= " & txtCooStyleDroitY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Côté nord:          " & txtDimCotéSud.Text & "    x= " & txtCooPointsudX.Text & "    y= " & txtCooPointSudY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
                ychain = ychain + LineHeight
                MessageAffiche = "Côté sud:           " & txtDimCotéNord.Text & "    x= " & txtCooPointNordX.Text & "    y= " & txtCooPointNordY.Text
                g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
            End If
        End If

        ychain = ychain + 2 * LineHeight
        MessageAffiche = "Heures limites du calcul."
        g.DrawString(MessageAffiche, MaFontX, Noir, New PointF(150, ychain))
        ychain = ychain + 2 * LineHeight
        ' The captions for the first and last hours come from the form's labels, so the printed
        ' wording follows whatever those labels currently show.
        MessageAffiche = lblPremièreHeure.Text & ":       " & txtPremièreHeure.Text
        g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
        ychain = ychain + LineHeight
        MessageAffiche = lblDernièreHeure.Text & ":        " & txtDernièreHeure.Text
        g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
        '**********************************************************************************
        ' options diverses
        ychain = ychain + 2 * LineHeight
        ' The two single-line Ifs cover both values of flagGreenwich, so MessageAffiche is always
        ' replaced before it is drawn.
        If flagGreenwich = False Then MessageAffiche = "Option: heure solaire locale."
        If flagGreenwich = True Then MessageAffiche = "Option: heure solaire de Greenwich."
        g.DrawString(MessageAffiche, MaFontX, Noir, New PointF(150, ychain))
        ychain = ychain + 2 * LineHeight
        ' The same text box, txtCorlong, is printed in both cases; only its caption changes with
        ' the time option.
        If flagGreenwich = False Then MessageAffiche = "Valeur temps de la longitude:      " & txtCorlong.Text
        If flagGreenwich = True Then MessageAffiche = "longitude  >    décalage horaire:      " & txtCorlong.Text
        g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))
        ychain = ychain + 2 * LineHeight
        ' Obliquité is printed as it stands on its own line; its content is produced elsewhere in
        ' the class.
        MessageAffiche = Obliquité
        g.DrawString(MessageAffiche, MaFont, Noir, New PointF(200, ychain))

        ychain = ychain + 2 * LineHeight
        ' The footer notes start at the left margin (xleft) in blue, and the leading spaces indent
        ' the second and third notes under the text of the first.
        MessageAffiche = "Définition du CADRE: Les côtés du CADRE sont parallèles à 2cm. au bord de la TABLE."
        g.DrawString(MessageAffiche, MaFontP, Bleu, xleft, ychain, New StringFormat)
        ychain = ychain + LineHeight
        MessageAffiche = "                                   X=0, Y=0 sont les coordonnées de l'angle inférieur gauche du CADRE."
        g.DrawString(MessageAffiche, MaFontP, Bleu, xleft, ychain, New StringFormat)
        ychain = ychain + LineHeight
        MessageAffiche = "                                   Les coordonnées rectangulaires des lignes horaires sont calculées sur les bords du CADRE."
        g.DrawString(MessageAffiche, MaFontP, Bleu, xleft, ychain, New StringFormat)
        ' Set only after every line has been drawn, so an exception during drawing leaves the flag
        ' unchanged.
        flagImpStyleFait = True
    End Sub

End Class
