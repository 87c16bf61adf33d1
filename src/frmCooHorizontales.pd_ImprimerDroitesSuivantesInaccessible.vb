' Two PrintPage handlers each draw one page of a calculated table and tell the print system
' whether another page follows. Both draw the same header block first: place name, latitude,
' longitude and declination labels, the straight style, table size, origin distances and
' calculation limits. Under it they draw as many grid rows as fit. The first handler reads columns
' 10 to 18 of TBAzi and the second reads curves 1 to 9 of TBHt. Progress between pages is kept in
' class-level fields: LigneTab holds the first row of the next page and NbPages the running page
' number, and each handler sets both to zero after its last row, so a job expects them at zero
' when its first page is drawn.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Public Class frmCooHorizontales
	Inherits System.Windows.Forms.Form

	'==================================================================
	' Déclaration des variables générales à la classe
	'==================================================================

    ' Procédures pour Impression des coordonnées horizontales
    ' Impression des Droites des valeurs calculées (si inaccessibles)
    Private Sub pd_ImprimerDroitesSuivantesInaccessible(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        ' Fonts and brushes are created for each page and disposed before the handler returns, so
        ' only LigneTab and NbPages carry over from one PrintPage call to the next.
        Dim g As Graphics = ev.Graphics
        Dim LCrlf, plineY As Single
        Dim xLine As Single = ev.MarginBounds.Left
        Dim yLine As Single = ev.MarginBounds.Top
        Dim Cadran As String = Nothing
        Dim FonteAp8 As New Font("Arial", 8)
        Dim FonteAp8G As New Font("Arial", 8, FontStyle.Bold)
        ' The height of the 8-point font, in the page's graphics units, is the step for every
        ' header line and grid row; header lines sit at whole multiples of it below the top
        ' margin.
        Dim LigneHeight As Single = FonteAp8.GetHeight(g)
        Dim FonteAp11 As New Font("Arial", 11)
        Dim Noir As New SolidBrush(Color.Black)
        Dim Bleu As New SolidBrush(Color.Blue)
        Dim Rouge As New SolidBrush(Color.Red)
        Dim Chaine As String
        Dim X1 As Integer
        Dim Lg As String
        Dim ChaineTmp As String
        Dim CompteurLigneA As Integer = 0


        ' FlagCouper faux, si le nombre de colonnes azimutales tient sur une page A4.
        FlagCouper = False
        ' FlagCouper is true only when there are more than nine azimuth columns, that is when the
        ' grid is wider than one page; this handler prints columns 10 to 18 whatever its value.
        If NColAzi > 9 Then FlagCouper = True Else FlagCouper = False

        'Calculer place à imprimer
        LCrlf = ev.MarginBounds.Height / LigneHeight
        'Imprimer le droit (1 page)

        NbPages = NbPages + 1

        ' Titre
        Dim N_Pages As String = CStr(NbPages)
        ' The title row holds three texts on one baseline: the title at the margin, the blue
        ' continuation note 420 units right and the page number 570 units right. NbPages was
        ' already incremented, so the first page of a job shows "Page1", with no space because the
        ' label is joined directly.
        Dim Ent As String = "Coordonnées horizontales: Droites d'azimuts."
        Cadran = Ent
        g.DrawString(Cadran, FonteAp11, Noir, xLine, yLine,
                            New StringFormat())
        Ent = "(côté droit de la grille: suite)"
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8, Bleu, xLine + 420, yLine,
                            New StringFormat())
        N_Pages = "Page" & N_Pages
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp11, Noir, xLine + 570, yLine,
                            New StringFormat())

        ' Lieu-Dit
        Lg = frmParamCadran.txtLieuDit.Text
        ' The place name comes from the parameters form and is drawn two line heights down,
        ' leaving one blank line under the title.
        g.DrawString(Lg, FonteAp8G, Noir, xLine, yLine + 2 * LigneHeight,
                                New StringFormat())

        ' Latitude, longitude, déclinaison
        Cadran = lblLatitude.Text
        ChaineTmp = lblLongitude.Text
        Lg = lblDéclinaison.Text
        ' Latitude, longitude and declination labels are joined with six spaces into a single line
        ' at three line heights.
        Cadran = Cadran & "      " & ChaineTmp & "      " & Lg
        g.DrawString(Cadran, FonteAp8, Noir, xLine, yLine + 3 * LigneHeight,
                                New StringFormat())

        ' Style vertical
        Ent = lblStyleDroit.Text
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8, Noir, xLine, yLine + 4 * LigneHeight,
                            New StringFormat())
        ENT = "X=0, Y=0 sur le style droit (SD)."
        Cadran = Ent
        ' The origin note shares the style line, offset 120 units right, so a style text wider
        ' than that runs under it.
        g.DrawString(Cadran, FonteAp8, Bleu, xLine + 120, yLine + 4 * LigneHeight,
                            New StringFormat())

        'Largeur et hauteur de la table
        Ent = "Largeur de la table: " & Format(LargeurTable, "#0.000")
        ' Format "#0.000" keeps at least one integer digit and three decimals: 12.5 prints as
        ' 12.500 and 0.25 as 0.250. DistBG and DistBH below use the same pattern.
        ChaineTmp = "Hauteur de la table: " & Format(HauteurTable, "#0.000")
        Cadran = Ent & "          " & ChaineTmp
        g.DrawString(Cadran, FonteAp8, Noir, xLine, yLine + 5 * LigneHeight,
                            New StringFormat())

        'Distance / origine sur le bord gauche de la table: DistBG.
        Ent = "Distance de l'origine des coordonnées au bord GAUCHE de la table: " & Format(DistBG, "#0.000")
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8, Noir, xLine, yLine + 6 * LigneHeight, New StringFormat())

        'Distance / origine sur le bord haut de la table: DistBH.
        ENT = "Distance de l'origine des coordonnées au bord HAUT de la table: " & Format(DistBH, "#0.000")
        Cadran = ENT
        g.DrawString(Cadran, FonteAp8, Noir, xLine, yLine + 7 * LigneHeight, New StringFormat())

        'Limites de calcul en azimut
        Ent = "Limites du calcul en azimut: " & txtLimitAzi.Text
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8, Noir, xLine, yLine + 8 * LigneHeight, New StringFormat())

        'Limites de calcul en hauteur
        Ent = "Plage de calcul en Hauteur: " & txtLimitHt.Text
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8, Noir, xLine, yLine + 9 * LigneHeight, New StringFormat())

        'Commentaire
        ChaineTmp = "( -- ) -> Points calculés sur la table mais hors limites des solstices."
        Cadran = ChaineTmp
        ' The blue legend shares the height-range line, 250 units to the right, explaining the "(
        ' -- )" cells of the grid.
        g.DrawString(Cadran, FonteAp8, Bleu, xLine + 250, yLine + 9 * LigneHeight, New StringFormat())

        ' Impression des azimuts au niveau de l'origine sur les 9 styles
        yLine = ev.MarginBounds.Top + 11 * LigneHeight
        Ent = TBAzi(10, 1).Azi
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 55, yLine, New StringFormat())
        Ent = TBAzi(11, 1).Azi
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 120, yLine, New StringFormat())
        Ent = TBAzi(12, 1).Azi
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 185, yLine, New StringFormat())
        Ent = TBAzi(13, 1).Azi
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 250, yLine, New StringFormat())
        Ent = TBAzi(14, 1).Azi
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 315, yLine, New StringFormat())
        Ent = TBAzi(15, 1).Azi
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 380, yLine, New StringFormat())
        Ent = TBAzi(16, 1).Azi
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 445, yLine, New StringFormat())
        Ent = TBAzi(17, 1).Azi
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 510, yLine, New StringFormat())
        Ent = TBAzi(18, 1).Azi
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 575, yLine, New StringFormat())

        ' Impression des X
        yLine = yLine + LigneHeight
        ' Row 2 of each TBAzi column holds its X value, drawn in red one line lower at the same
        ' offsets, so each X lines up under its azimuth.
        ChaineTmp = TBAzi(10, 2).AziX
        Cadran = ChaineTmp
        g.DrawString(Cadran, FonteAp8, Rouge, xLine + 55, yLine, New StringFormat())
        ChaineTmp = TBAzi(11, 2).AziX
        Cadran = ChaineTmp
        g.DrawString(Cadran, FonteAp8, Rouge, xLine + 120, yLine, New StringFormat())
        ChaineTmp = TBAzi(12, 2).AziX
        Cadran = ChaineTmp
        g.DrawString(Cadran, FonteAp8, Rouge, xLine + 185, yLine, New StringFormat())
        ChaineTmp = TBAzi(13, 2).AziX
        Cadran = ChaineTmp
        g.DrawString(Cadran, FonteAp8, Rouge, xLine + 250, yLine, New StringFormat())
        ChaineTmp = TBAzi(14, 2).AziX
        Cadran = ChaineTmp
        g.DrawString(Cadran, FonteAp8, Rouge, xLine + 315, yLine, New StringFormat())
        ChaineTmp = TBAzi(15, 2).AziX
        Cadran = ChaineTmp
        g.DrawString(Cadran, FonteAp8, Rouge, xLine + 380, yLine, New StringFormat())
        ChaineTmp = TBAzi(16, 2).AziX
        Cadran = ChaineTmp
        g.DrawString(Cadran, FonteAp8, Rouge, xLine + 445, yLine, New StringFormat())
        ChaineTmp = TBAzi(17, 2).AziX
        Cadran = ChaineTmp
        g.DrawString(Cadran, FonteAp8, Rouge, xLine + 510, yLine, New StringFormat())
        ChaineTmp = TBAzi(18, 2).AziX
        Cadran = ChaineTmp
        g.DrawString(Cadran, FonteAp8, Rouge, xLine + 575, yLine, New StringFormat())

        ' Titre des colonnes
        yLine = yLine + LigneHeight
        Ent = "Hauteur    "
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine, yLine, New StringFormat())
        Ent = "      Y"
        ' Each column heading is "Y" unless the azimuth label is empty, which leaves the column
        ' untitled, or is the exact "     *     " marker, which is repeated instead; any other
        ' label text keeps "Y".
        If TBAzi(10, 1).Azi = "" Then Ent = ""
        If TBAzi(10, 1).Azi = "     *     " Then Ent = "     *     "
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 55, yLine, New StringFormat())
        Ent = "      Y"
        If TBAzi(11, 1).Azi = "" Then Ent = ""
        If TBAzi(11, 1).Azi = "     *     " Then Ent = "     *     "
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 120, yLine, New StringFormat())
        Ent = "      Y"
        If TBAzi(12, 1).Azi = "" Then Ent = ""
        If TBAzi(12, 1).Azi = "     *     " Then Ent = "     *     "
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 185, yLine, New StringFormat())
        Ent = "      Y"
        If TBAzi(13, 1).Azi = "" Then Ent = ""
        If TBAzi(13, 1).Azi = "     *     " Then Ent = "     *     "
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 250, yLine, New StringFormat())
        Ent = "      Y"
        If TBAzi(14, 1).Azi = "" Then Ent = ""
        If TBAzi(14, 1).Azi = "     *     " Then Ent = "     *     "
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 315, yLine, New StringFormat())
        Ent = "      Y"
        If TBAzi(15, 1).Azi = "" Then Ent = ""
        If TBAzi(15, 1).Azi = "     *     " Then Ent = "     *     "
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 380, yLine, New StringFormat())
        Ent = "      Y"
        If TBAzi(16, 1).Azi = "" Then Ent = ""
        If TBAzi(16, 1).Azi = "     *     " Then Ent = "     *     "
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 445, yLine, New StringFormat())
        Ent = "      Y"
        If TBAzi(17, 1).Azi = "" Then Ent = ""
        If TBAzi(17, 1).Azi = "     *     " Then Ent = "     *     "
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 510, yLine, New StringFormat())
        Ent = "      Y"
        If TBAzi(18, 1).Azi = "" Then Ent = ""
        If TBAzi(18, 1).Azi = "     *     " Then Ent = "     *     "
        Cadran = Ent
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 575, yLine, New StringFormat())

        'Imprimer autant de lignes que possible
        'Limites des tableaux upTBHt / upTBAzi en test en fin d'impression.
        yLine = yLine + LigneHeight
        ' Rows run from LigneTab, saved by the previous page, to upTBAzi - 4. Y values for height
        ' X1 are in row X1 + 3 because rows 1 and 2 hold the label and X: X1 = 0 reads row 3, and
        ' the last X1, upTBAzi - 4, reads row upTBAzi - 1.
        For X1 = LigneTab To upTBAzi - 4
            ' LCrlf is how many line heights fit between the margins; 16 are kept back because the
            ' header block fills the first 14 lines. Example: margin height 1000 and line height
            ' 12.5 give LCrlf = 80, so rows stop when the counter reaches 64. Exit For leaves X1
            ' on the first unprinted row, which becomes LigneTab for the next page.
            If CompteurLigneA >= LCrlf - 16 Then
                LigneTab = X1
                Exit For
            End If
            ' The row label is the loop index followed by a degree sign, drawn bold at xLine+20,
            ' left of the nine Y columns.
            ChaineTmp = CStr(X1) & "°    "
            Cadran = ChaineTmp
            g.DrawString(Cadran, FonteAp8G, Noir, xLine + 20, yLine, New StringFormat())
            ChaineTmp = TBAzi(10, X1 + 3).AziY
            Cadran = ChaineTmp
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 55, yLine, New StringFormat())
            ChaineTmp = TBAzi(11, X1 + 3).AziY
            Cadran = ChaineTmp
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 120, yLine, New StringFormat())
            ChaineTmp = TBAzi(12, X1 + 3).AziY
            Cadran = ChaineTmp
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 185, yLine, New StringFormat())
            ChaineTmp = TBAzi(13, X1 + 3).AziY
            Cadran = ChaineTmp
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 250, yLine, New StringFormat())
            ChaineTmp = TBAzi(14, X1 + 3).AziY
            Cadran = ChaineTmp
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 315, yLine, New StringFormat())
            ChaineTmp = TBAzi(15, X1 + 3).AziY
            Cadran = ChaineTmp
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 380, yLine, New StringFormat())
            ChaineTmp = TBAzi(16, X1 + 3).AziY
            Cadran = ChaineTmp
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 445, yLine, New StringFormat())
            ChaineTmp = TBAzi(17, X1 + 3).AziY
            Cadran = ChaineTmp
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 510, yLine, New StringFormat())
            ChaineTmp = TBAzi(18, X1 + 3).AziY
            Cadran = ChaineTmp
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 575, yLine, New StringFormat())
            ' yLine and the counter advance together; the counter starts at zero on every call, so
            ' it counts only this page's rows.
            yLine = yLine + 1 * LigneHeight
            CompteurLigneA = CompteurLigneA + 1
        Next
        'Fin de l'impression des Azimuts
        FonteAp8.Dispose()
        FonteAp8G.Dispose()
        FonteAp11.Dispose()
        Noir.Dispose()
        Bleu.Dispose()
        Rouge.Dispose()

        ' After Exit For, X1 equals the saved LigneTab and is within the bound, so another page is
        ' requested. After a full loop, VB leaves X1 one past the bound: with upTBAzi = 100 the
        ' loop ends with X1 = 97, more than 96, so the job ends and both counters reset. If
        ' LigneTab is already past the bound on entry, no row prints and this page ends the job.
        If X1 <= upTBAzi - 4 Then
            ev.HasMorePages = True
            Exit Sub
        Else
            ev.HasMorePages = False
            NbPages = 0
            LigneTab = 0
        End If

    End Sub


    ' Impression des Courbes des valeurs calculées (Déclin, azimuts, style donné)
    '     qui sont sur la table mais hors limites des solstices
    Private Sub pd_ImprimerCourbesHtInaccessible(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        ' Same per-page setup as the azimuth pages. Here the grid has an azimuth column at the
        ' margin, an X column at +65, a "*" separator at +112 and nine curve columns from +129
        ' every 58 units to +593.
        Dim g As Graphics = ev.Graphics
        Dim LCrlf, plineY As Single
        Dim xLine As Single = ev.MarginBounds.Left
        Dim yLine As Single = ev.MarginBounds.Top
        Dim Cadran As String = Nothing
        Dim FonteAp8 As New Font("Arial", 8)
        Dim FonteAp8G As New Font("Arial", 8, FontStyle.Bold)
        Dim LigneHeight As Single = FonteAp8.GetHeight(g)
        Dim FonteAp11 As New Font("Arial", 11)
        Dim Noir As New SolidBrush(Color.Black)
        Dim Bleu As New SolidBrush(Color.Blue)
        Dim Chaine As String
        Dim X1 As Integer
        Dim Lg As String
        Dim CompteurLig As Integer = 0

        'Calculer place à imprimer
        LCrlf = ev.MarginBounds.Height / LigneHeight
        'Imprimer le droit (1 page)

        NbPages = NbPages + 1
        ' Titre
        Dim N_Pages As String = CStr(NbPages)
        ' Title and page number form one string, padded with spaces, so the number's position
        ' depends on the font width rather than a fixed offset as on the azimuth pages.
        Cadran = "Coordonnées horizontales: Courbes de hauteurs.                                                           Page " & N_Pages
        g.DrawString(Cadran, FonteAp11, Noir, xLine, yLine,
                            New StringFormat())

        ' Lieu-Dit
        Cadran = frmParamCadran.txtLieuDit.Text
        g.DrawString(Cadran, FonteAp8G, Noir, xLine, yLine + 2 * LigneHeight,
                                New StringFormat())
        ' Latitude, longitude, déclinaison
        N_Pages = lblLatitude.Text
        ' From here N_Pages is only scratch text for the header lines, not a page number.
        Lg = lblLongitude.Text
        Dim Chaine4 As String = lblDéclinaison.Text
        Cadran = N_Pages & "      " & Lg & "      " & Chaine4
        g.DrawString(Cadran, FonteAp8, Noir, xLine, yLine + 3 * LigneHeight,
                                New StringFormat())

        ' Style vertical
        N_Pages = lblStyleDroit.Text
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp8, Noir, xLine, yLine + 4 * LigneHeight,
                            New StringFormat())
        Lg = "X=0, Y=0 sur le style droit (SD)."
        Cadran = Lg
        g.DrawString(Cadran, FonteAp8, Bleu, xLine + 120, yLine + 4 * LigneHeight,
                            New StringFormat())

        'Largeur et hauteur de la table
        N_Pages = "Largeur de la table: " & Format(LargeurTable, "#0.000")
        Lg = "Hauteur de la table: " & Format(HauteurTable, "#0.000")
        Cadran = N_Pages & "          " & Lg
        g.DrawString(Cadran, FonteAp8, Noir, xLine, yLine + 5 * LigneHeight, New StringFormat())

        'Distance / origine sur le bord gauche de la table: DistBG.
        N_Pages = "Distance de l'origine des coordonnées au bord GAUCHE de la table: " & Format(DistBG, "#0.000")
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp8, Noir, xLine, yLine + 6 * LigneHeight, New StringFormat())
        'Distance / origine sur le bord haut de la table: DistBH.
        Lg = "Distance de l'origine des coordonnées au bord HAUT de la table: " & Format(DistBH, "#0.000")
        Cadran = Lg
        g.DrawString(Cadran, FonteAp8, Noir, xLine, yLine + 7 * LigneHeight, New StringFormat())

        'Limites de calcul en azimut
        N_Pages = "Limites du calcul en azimut: " & txtLimitAzi.Text
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp8, Noir, xLine, yLine + 8 * LigneHeight, New StringFormat())

        'Limites de calcul en hauteur
        Lg = "Plage de calcul en Hauteur: " & txtLimitHt.Text
        Cadran = Lg
        g.DrawString(Cadran, FonteAp8, Noir, xLine, yLine + 9 * LigneHeight, New StringFormat())

        'Commentaire
        Chaine4 = "( -- ) -> Points calculés sur la table mais hors limites des solstices."
        Cadran = Chaine4
        ' The legend here is offset 245 units, five fewer than on the azimuth pages.
        g.DrawString(Cadran, FonteAp8, Bleu, xLine + 245, yLine + 9 * LigneHeight, New StringFormat())

        ' Impression des hauteurs des 9 courbes
        yLine = ev.MarginBounds.Top + 11 * LigneHeight
        ' The first heading row holds "Courbes  >" and, after the separator, the height of each
        ' curve, read from TBHt(1, 1) through TBHt(1, 9).
        N_Pages = "Courbes  >"
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp8G, Noir, xLine, yLine, New StringFormat())

        N_Pages = "*"
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 112, yLine, New StringFormat())
        N_Pages = TBHt(1, 1).Hteur
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 129, yLine, New StringFormat())
        N_Pages = TBHt(1, 2).Hteur
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 187, yLine, New StringFormat())
        N_Pages = TBHt(1, 3).Hteur
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 245, yLine, New StringFormat())
        N_Pages = TBHt(1, 4).Hteur
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 303, yLine, New StringFormat())
        N_Pages = TBHt(1, 5).Hteur
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 361, yLine, New StringFormat())
        N_Pages = TBHt(1, 6).Hteur
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 419, yLine, New StringFormat())
        N_Pages = TBHt(1, 7).Hteur
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 477, yLine, New StringFormat())
        N_Pages = TBHt(1, 8).Hteur
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 535, yLine, New StringFormat())
        N_Pages = TBHt(1, 9).Hteur
        Cadran = N_Pages
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 593, yLine, New StringFormat())

        ' Suite des titres des colonnes
        yLine = ev.MarginBounds.Top + 12 * LigneHeight
        ' The second heading line carries only the star markers, keeping the separator column
        ' continuous down the header.
        Chaine4 = "      *"
        Cadran = Chaine4
        g.DrawString(Cadran, FonteAp8G, Noir, xLine, yLine, New StringFormat())
        Chaine4 = "*"
        Cadran = Chaine4
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 112, yLine, New StringFormat())
        ' Titres des courbes (azimuts)
        yLine = ev.MarginBounds.Top + 13 * LigneHeight
        ' The third heading line labels the azimuth and X columns that every data row takes from
        ' TBHt(1, X1).
        Chaine4 = "Azimuts"
        Cadran = Chaine4
        g.DrawString(Cadran, FonteAp8G, Noir, xLine, yLine, New StringFormat())
        Chaine4 = "     X"
        Cadran = Chaine4
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 65, yLine, New StringFormat())
        Chaine4 = "*"
        Cadran = Chaine4
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 112, yLine, New StringFormat())
        Chaine4 = "      Y"
        ' A curve whose height heading is empty gets no "Y" title, so an unused curve column stays
        ' blank from top to bottom.
        If TBHt(1, 1).Hteur = "" Then Chaine4 = ""
        Cadran = Chaine4
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 129, yLine, New StringFormat())
        Chaine4 = "      Y"
        If TBHt(1, 2).Hteur = "" Then Chaine4 = ""
        Cadran = Chaine4
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 187, yLine, New StringFormat())
        Chaine4 = "      Y"
        If TBHt(1, 3).Hteur = "" Then Chaine4 = ""
        Cadran = Chaine4
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 245, yLine, New StringFormat())
        Chaine4 = "      Y"
        If TBHt(1, 4).Hteur = "" Then Chaine4 = ""
        Cadran = Chaine4
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 303, yLine, New StringFormat())
        Chaine4 = "      Y"
        If TBHt(1, 5).Hteur = "" Then Chaine4 = ""
        Cadran = Chaine4
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 361, yLine, New StringFormat())
        Chaine4 = "      Y"
        If TBHt(1, 6).Hteur = "" Then Chaine4 = ""
        Cadran = Chaine4
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 419, yLine, New StringFormat())
        Chaine4 = "      Y"
        If TBHt(1, 7).Hteur = "" Then Chaine4 = ""
        Cadran = Chaine4
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 477, yLine, New StringFormat())
        Chaine4 = "      Y"
        If TBHt(1, 8).Hteur = "" Then Chaine4 = ""
        Cadran = Chaine4
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 535, yLine, New StringFormat())
        Chaine4 = "      Y"
        If TBHt(1, 9).Hteur = "" Then Chaine4 = ""
        Cadran = Chaine4
        g.DrawString(Cadran, FonteAp8G, Noir, xLine + 593, yLine, New StringFormat())

        'Imprimer autant de lignes que possible
        yLine = yLine + LigneHeight
        ' Unlike the azimuth pages, rows are read directly by index up to upTBHt inclusive, since
        ' the headings come from the Hteur fields rather than reserved rows. On a job's first page
        ' LigneTab is zero, so row 0 is the first one read.
        For X1 = LigneTab To upTBHt
            ' Same page budget as the azimuth pages: 16 line heights are kept back for the 14-line
            ' header, and the first unprinted row is saved in LigneTab.
            If CompteurLig >= LCrlf - 16 Then
                LigneTab = X1
                Exit For
            End If
            ' Azimuth and X come from curve 1 only; each curve column then shows its own Y for the
            ' same azimuth row.
            Chaine4 = TBHt(1, X1).Azi
            Cadran = Chaine4
            g.DrawString(Cadran, FonteAp8G, Noir, xLine, yLine, New StringFormat())
            Chaine4 = TBHt(1, X1).HtX
            Cadran = Chaine4
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 65, yLine, New StringFormat())
            Chaine4 = "*"
            Cadran = Chaine4
            g.DrawString(Cadran, FonteAp8G, Noir, xLine + 112, yLine, New StringFormat())
            Chaine4 = TBHt(1, X1).HtY
            Cadran = Chaine4
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 129, yLine, New StringFormat())
            Chaine4 = TBHt(2, X1).HtY
            Cadran = Chaine4
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 187, yLine, New StringFormat())
            Chaine4 = TBHt(3, X1).HtY
            Cadran = Chaine4
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 245, yLine, New StringFormat())
            Chaine4 = TBHt(4, X1).HtY
            Cadran = Chaine4
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 303, yLine, New StringFormat())
            Chaine4 = TBHt(5, X1).HtY
            Cadran = Chaine4
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 361, yLine, New StringFormat())
            Chaine4 = TBHt(6, X1).HtY
            Cadran = Chaine4
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 419, yLine, New StringFormat())
            Chaine4 = TBHt(7, X1).HtY
            Cadran = Chaine4
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 477, yLine, New StringFormat())
            Chaine4 = TBHt(8, X1).HtY
            Cadran = Chaine4
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 535, yLine, New StringFormat())
            Chaine4 = TBHt(9, X1).HtY
            Cadran = Chaine4
            g.DrawString(Cadran, FonteAp8, Noir, xLine + 593, yLine, New StringFormat())
            yLine = yLine + 1 * LigneHeight

            ' The counter is local and starts at zero, so each page is limited to LCrlf - 16 rows
            ' whatever row it starts from.
            CompteurLig = CompteurLig + 1
        Next X1
        'Fin de l'impression des hauteurs
        FonteAp8.Dispose()
        FonteAp8G.Dispose()
        FonteAp11.Dispose()
        Noir.Dispose()
        Bleu.Dispose()
        ' As on the azimuth pages, a full loop leaves X1 at upTBHt + 1: with upTBHt = 180 it ends
        ' at 181, which stops the job and resets NbPages and LigneTab for the next one.
        If X1 <= upTBHt Then
            ev.HasMorePages = True
            Exit Sub
        Else
            ev.HasMorePages = False
            NbPages = 0
            LigneTab = 0
        End If
    End Sub


End Class
