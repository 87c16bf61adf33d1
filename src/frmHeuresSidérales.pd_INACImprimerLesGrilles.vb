Imports System.Drawing.Printing

Partial Public Class frmHeuresSidérales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints a single sheet of sidereal-hour coordinates. The sheet has a header built from the
    ''' form's labels and the shared table and frame measures, then two hour tables read from DS,
    ''' then fixed notes on the frame's reference corners. Every text item is drawn on ev.Graphics
    ''' at a fixed x offset from the left margin and at a whole multiple of the text line height
    ''' below the top margin. MaLigne counts the hour rows drawn across both tables. Once it reaches
    ''' the page capacity less 16, the current table stops and LigneTab records where. At the end
    ''' HasMorePages is set to False, and NbPages and LigneTab are cleared.
    ''' </summary>
    Private Sub pd_INACImprimerLesGrilles(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim gfx As System.Drawing.Graphics = ev.Graphics
        Dim YposBottom, Ypos As Single
        ' Every position is taken relative to ev.MarginBounds, so the whole layout shifts when the
        ' page margins change.
        Dim XposMarge As Single = ev.MarginBounds.Left
        Dim YposMarge As Single = ev.MarginBounds.Top
        Dim Texte As String = Nothing
        Dim fontTexte As New Font("Arial", 8)
        Dim fontTitre As New Font("Arial", 8, FontStyle.Bold)
        ' This is the line height of the 8-point font on this Graphics. Each vertical position
        ' below is YposMarge plus a multiple of it, so changing fontTexte moves every row and
        ' block together.
        Dim interligneFontTexte As Single = fontTexte.GetHeight(gfx)
        ' fontTitreGras is used only for the main title.
        Dim fontTitreGras As New Font("Arial", 11)
        Dim noir As New SolidBrush(Color.Black)
        Dim bleu As New SolidBrush(Color.Blue)
        Dim rouge As New SolidBrush(Color.Red)
        ' MaLigne is the number of hour rows drawn so far on this page. It is not reset between
        ' the two tables.
        Dim MaLigne As Integer = 0

        ' YposBottom counts how many text lines fit in the margin height; it is not a position.
        ' For example, a height of 1000 with a line height of 12.5 gives 80 lines.
        YposBottom = ev.MarginBounds.Height / interligneFontTexte
        ' NbPages goes up here and is reset to 0 at the end, so each print run starts counting
        ' afresh.
        NbPages += 1

        '.............................................................
        'le texte de cette page

        'le titre
        Dim NomSaison1 As String
        ' The header uses line slots 0 to 9: the title at slot 0, the place at slot 2, then one
        ' slot for each group of values. Slot 1 stays empty.
        Texte = "Heures sidérales"
        gfx.DrawString(Texte, fontTitreGras, noir, XposMarge, YposMarge, New StringFormat())
        'le lieu
        Texte = frmParamCadran.txtLieuDit.Text
        gfx.DrawString(Texte, fontTitre, noir, XposMarge, YposMarge + 2 * interligneFontTexte, New StringFormat())
        'latitude, longitude, déclinaison
        Dim Latitude1, Longitude1, Declination1 As String
        Latitude1 = lblLatitude.Text
        Longitude1 = lblLongitude.Text
        Declination1 = lblDéclinaison.Text
        ' The label texts are joined with runs of spaces rather than placed at fixed x offsets.
        ' Each group therefore shifts with the length of the text before it.
        Texte = Latitude1 + "      " + Longitude1 + "      " + Declination1
        gfx.DrawString(Texte, fontTexte, noir, XposMarge, YposMarge + 3 * interligneFontTexte, New StringFormat())
        'longueur des styles
        Dim Style1, SousStylaire1, StyleDroit1 As String
        Style1 = lblStyle.Text
        SousStylaire1 = lblSousStylaire.Text
        StyleDroit1 = lblStyleDroit.Text
        Texte = Style1 + "      " + SousStylaire1 + "      " + StyleDroit1
        gfx.DrawString(Texte, fontTexte, noir, XposMarge, YposMarge + 4 * interligneFontTexte, New StringFormat())
        'dimensions de la table
        Dim Largeur1, Profondeur1 As String
        ' "#0.000" gives at least one integer digit and exactly three decimals, so 1.5 prints as
        ' "1.500".
        Largeur1 = "Largeur de la table: " + Format(LargeurTable, "#0.000")
        Profondeur1 = "Hauteur de la table: " + Format(HauteurTable, "#0.000")
        Texte = Largeur1 + "          " + Profondeur1
        gfx.DrawString(Texte, fontTexte, noir, XposMarge, YposMarge + 5 * interligneFontTexte, New StringFormat())
        'coordonnées du style droit
        Dim StyleObliqueDx1, StyleObliqueDy1 As String
        ' These distances use four decimals, so 0.25 prints as "0.2500".
        StyleObliqueDx1 = "Distance du STYLE DROIT au bord GAUCHE de la table: " + Format(SDbG, "#0.0000")
        Texte = StyleObliqueDx1
        gfx.DrawString(Texte, fontTexte, noir, XposMarge, YposMarge + 6 * interligneFontTexte, New StringFormat())
        StyleObliqueDy1 = "Distance du STYLE DROIT au bord HAUT de la table:       " + Format(SDbH, "#0.0000")
        Texte = StyleObliqueDy1
        gfx.DrawString(Texte, fontTexte, noir, XposMarge, YposMarge + 7 * interligneFontTexte, New StringFormat())
        Dim CooSD1 As String
        CooSD1 = lblCooSD.Text
        Texte = CooSD1
        gfx.DrawString(Texte, fontTexte, noir, XposMarge, YposMarge + 8 * interligneFontTexte, New StringFormat())
        'dimensions du cadre
        Dim LrgCadre, HtrCadre, Diago As String
        LrgCadre = "Largeur du cadre: " + Format(LargeurCadre, "#0.0000")
        HtrCadre = "Hauteur du cadre: " + Format(HauteurCadre, "#0.0000")
        Diago = "Diagonale du cadre: " + Format(DiagoSidérales, "#0.0000")
        Texte = LrgCadre + "          " + HtrCadre + "          " + Diago
        ' The frame dimensions are drawn in blue, the same colour as the frame notes at the foot
        ' of the page.
        gfx.DrawString(Texte, fontTexte, bleu, XposMarge, YposMarge + 9 * interligneFontTexte, New StringFormat())
        'Heures
        If FlagHemiNord Then NomSaison1 = "Hiver et Printemps."
        If FlagHemiSud Then NomSaison1 = "Eté et Automne."
        Texte = NomSaison1
        gfx.DrawString(Texte, fontTitre, bleu, XposMarge + 60, YposMarge + 16 * interligneFontTexte, New StringFormat())
        ' The first block takes slot 16 for the season label, 17 for headings, 18 for corner
        ' values and 19 for axis letters, and its hour rows start at slot 20. The heading x
        ' offsets (60, 120, 205, 303, 383, 457) sit slightly left of the data offsets used for the
        ' rows below.
        Ypos = YposMarge + 17 * interligneFontTexte
        Texte = "Heure"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 60, Ypos, New StringFormat())
        Texte = "Côté gauche"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 120, Ypos, New StringFormat())
        Texte = "Côté supérieur"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 205, Ypos, New StringFormat())
        Texte = "Méridienne"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 303, Ypos, New StringFormat())
        Texte = "Côté droit"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 383, Ypos, New StringFormat())
        Texte = "Côté inférieur"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 457, Ypos, New StringFormat())
        Ypos = YposMarge + 18 * interligneFontTexte
        ' This red row gives the frame's own corner values under each column. The left side always
        ' starts at x = 0, and the meridian has no fixed x.
        Dim x0 As String
        x0 = "x= 0.0000"
        Texte = x0
        gfx.DrawString(Texte, fontTexte, rouge, XposMarge + 130, Ypos, New StringFormat())
        x0 = "y= " + Format(BBy, "#0.0000")
        Texte = x0
        gfx.DrawString(Texte, fontTexte, rouge, XposMarge + 217, Ypos, New StringFormat())
        x0 = "    x= /"
        Texte = x0
        gfx.DrawString(Texte, fontTexte, rouge, XposMarge + 308, Ypos, New StringFormat())
        x0 = "x= " + Format(CCx, "#0.0000")
        Texte = x0
        gfx.DrawString(Texte, fontTexte, rouge, XposMarge + 384, Ypos, New StringFormat())
        x0 = "y= " + Format(DDy, "#0.0000")
        Texte = x0
        gfx.DrawString(Texte, fontTexte, rouge, XposMarge + 466, Ypos, New StringFormat())
        Ypos = YposMarge + 19 * interligneFontTexte
        ' This axis-letter row tells which coordinate each column holds: Y on the left side, the
        ' meridian and the right side, and X on the top and bottom sides.
        Texte = "*"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 72, Ypos, New StringFormat())
        Texte = "Y"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 150, Ypos, New StringFormat())
        Texte = "X"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 237, Ypos, New StringFormat())
        Texte = "Y"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 327, Ypos, New StringFormat())
        Texte = "Y"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 404, Ypos, New StringFormat())
        Texte = "X"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 486, Ypos, New StringFormat())
        Ypos = Ypos + 1 * interligneFontTexte
        Dim Xgauche, Xsup, Xmer, Xdroit, Xinf As String
        ' The first table prints entries 12 to upDS - 1; the second prints 0 to 11. MaLigne keeps
        ' counting across both tables.
        For j = 12 To upDS - 1
            ' Each column is reset to "---" for every entry, so no value carries over from the
            ' previous hour.
            Xgauche = "      ---"
            Xsup = "      ---"
            Xmer = "      ---"
            Xdroit = "      ---"
            Xinf = "      ---"
            ' Side codes: Cg is left, Cs is top, Ci is bottom and Cd is right. A column with no
            ' matching code keeps the "---" placeholder. When Origine and Fin share a side, the
            ' Fin value overwrites the Origine value.
            If DS(j).Origine = "Cg" Then Xgauche = "y= " + DS(j).Dy1
            ' DS values are appended as stored, with no Format call. For example, Origine "Cg"
            ' with Fin "Cd" fills the left and right columns, and the top and bottom columns keep
            ' "---".
            If DS(j).Origine = "Ci" Then Xinf = "x= " + DS(j).Dx1
            If DS(j).Origine = "Cs" Then Xsup = "x= " + DS(j).Dx1
            If DS(j).Fin = "Cd" Then Xdroit = "y= " + DS(j).Dy2
            If DS(j).Fin = "Ci" Then Xinf = "x= " + DS(j).Dx2
            If DS(j).Fin = "Cs" Then Xsup = "x= " + DS(j).Dx2
            ' The meridian column is filled only when My holds text.
            If DS(j).My <> "" Then Xmer = "y= " + DS(j).My
            ' Rows print only while MaLigne stays 16 lines short of the page capacity. This keeps
            ' room for the header and notes.
            If MaLigne < YposBottom - 16 Then
                'Heure
                Dim Heure As String
                ' The hour text gets " h." appended, so a stored 14 prints as "14 h.".
                Heure = DS(j).Heure + " h."
                Texte = Heure
                gfx.DrawString(Texte, fontTitre, noir, XposMarge + 67, Ypos, New StringFormat())
                'Y1
                Texte = Xgauche
                gfx.DrawString(Texte, fontTexte, noir, XposMarge + 130, Ypos, New StringFormat())
                'X1
                Texte = Xsup
                gfx.DrawString(Texte, fontTexte, noir, XposMarge + 217, Ypos, New StringFormat())
                'merid
                Texte = Xmer
                gfx.DrawString(Texte, fontTexte, noir, XposMarge + 320, Ypos, New StringFormat())
                'Y2
                Texte = Xdroit
                gfx.DrawString(Texte, fontTexte, noir, XposMarge + 384, Ypos, New StringFormat())
                'X2
                Texte = Xinf
                gfx.DrawString(Texte, fontTexte, noir, XposMarge + 466, Ypos, New StringFormat())
                ' Each drawn row moves Ypos down one line height and adds one to MaLigne. The two
                ' must stay together for the capacity test to match the space actually used.
                Ypos = Ypos + 1 * interligneFontTexte
                MaLigne += 1
            Else
                'rupture de page
                LigneTab = j
                Exit For
            End If
        Next
        If FlagHemiNord Then NomSaison1 = "Eté et Automne."
        If FlagHemiSud Then NomSaison1 = "Hiver et printemps."
        Texte = NomSaison1
        ' The second half of the year takes the opposite season label from the first table.
        gfx.DrawString(Texte, fontTitre, bleu, XposMarge + 60, YposMarge + 36 * interligneFontTexte, New StringFormat())
        ' The second block mirrors the first at slots 36 to 39, with rows from slot 40. Its 12
        ' rows end at slot 51, above the notes at slot 58.
        Ypos = YposMarge + 37 * interligneFontTexte
        Texte = "Heure"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 60, Ypos, New StringFormat())
        Texte = "Côté gauche"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 120, Ypos, New StringFormat())
        Texte = "Côté supérieur"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 205, Ypos, New StringFormat())
        Texte = "Méridienne"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 303, Ypos, New StringFormat())
        Texte = "Côté droit"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 383, Ypos, New StringFormat())
        Texte = "Côté inférieur"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 457, Ypos, New StringFormat())
        Ypos = YposMarge + 38 * interligneFontTexte
        Dim x1 As String
        ' The corner-value row repeats the first block's values: BBy, CCx and DDy with four
        ' decimals.
        x1 = "x= 0.0000"
        Texte = x1
        gfx.DrawString(Texte, fontTexte, rouge, XposMarge + 130, Ypos, New StringFormat())
        x1 = "y= " + Format(BBy, "#0.0000")
        Texte = x1
        gfx.DrawString(Texte, fontTexte, rouge, XposMarge + 217, Ypos, New StringFormat())
        x1 = "    x= /"
        Texte = x1
        gfx.DrawString(Texte, fontTexte, rouge, XposMarge + 308, Ypos, New StringFormat())
        x1 = "x= " + Format(CCx, "#0.0000")
        Texte = x1
        gfx.DrawString(Texte, fontTexte, rouge, XposMarge + 384, Ypos, New StringFormat())
        x1 = "y= " + Format(DDy, "#0.0000")
        Texte = x1
        gfx.DrawString(Texte, fontTexte, rouge, XposMarge + 466, Ypos, New StringFormat())
        Ypos = YposMarge + 39 * interligneFontTexte
        Texte = "*"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 72, Ypos, New StringFormat())
        Texte = "Y"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 150, Ypos, New StringFormat())
        Texte = "X"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 237, Ypos, New StringFormat())
        Texte = "Y"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 327, Ypos, New StringFormat())
        Texte = "Y"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 404, Ypos, New StringFormat())
        Texte = "X"
        gfx.DrawString(Texte, fontTitre, noir, XposMarge + 486, Ypos, New StringFormat())
        Ypos = Ypos + 1 * interligneFontTexte
        ' This covers entries 0 to 11, the half of the year not printed above.
        For j = 0 To 11
            Xgauche = "      ---"
            Xsup = "      ---"
            Xmer = "      ---"
            Xdroit = "      ---"
            Xinf = "      ---"
            If DS(j).Origine = "Cg" Then Xgauche = "y= " + DS(j).Dy1
            If DS(j).Origine = "Ci" Then Xinf = "x= " + DS(j).Dx1
            If DS(j).Origine = "Cs" Then Xsup = "x= " + DS(j).Dx1
            If DS(j).Fin = "Cd" Then Xdroit = "y= " + DS(j).Dy2
            If DS(j).Fin = "Ci" Then Xinf = "x= " + DS(j).Dx2
            If DS(j).Fin = "Cs" Then Xsup = "x= " + DS(j).Dx2
            If DS(j).My <> "" Then Xmer = "y= " + DS(j).My
            ' This is the same capacity test as in the first table. Any rows cut here are not
            ' drawn on this page.
            If MaLigne < YposBottom - 16 Then
                'Heure
                Dim Heure As String
                Heure = DS(j).Heure + " h."
                Texte = Heure
                gfx.DrawString(Texte, fontTitre, noir, XposMarge + 67, Ypos, New StringFormat())
                'Y1
                Texte = Xgauche
                gfx.DrawString(Texte, fontTexte, noir, XposMarge + 130, Ypos, New StringFormat())
                'X1
                Texte = Xsup
                gfx.DrawString(Texte, fontTexte, noir, XposMarge + 217, Ypos, New StringFormat())
                'merid
                Texte = Xmer
                gfx.DrawString(Texte, fontTexte, noir, XposMarge + 320, Ypos, New StringFormat())
                'Y2
                Texte = Xdroit
                gfx.DrawString(Texte, fontTexte, noir, XposMarge + 384, Ypos, New StringFormat())
                'X2
                Texte = Xinf
                gfx.DrawString(Texte, fontTexte, noir, XposMarge + 466, Ypos, New StringFormat())
                Ypos = Ypos + 1 * interligneFontTexte
                MaLigne += 1
            Else
                'rupture de page
                LigneTab = j
                Exit For
            End If
        Next
        'Commentaire
        Ypos = YposMarge + 58 * interligneFontTexte
        Dim Cmt1, Cmt2, Cmt31, Cmt32, Cmt4 As String
        Cmt1 = "Les coordonnées rectangulaires sont calculées sur les bords d'un CADRE à l'intersection des droites sidérales."
        Texte = Cmt1
        gfx.DrawString(Texte, fontTexte, bleu, XposMarge, Ypos, New StringFormat())
        Cmt2 = "Définition du CADRE: Le côté gauche, le côté inférieur et le côté droit sont parallèles à 2cm. au bord de la TABLE."
        Ypos = Ypos + 1 * interligneFontTexte
        Texte = Cmt2
        gfx.DrawString(Texte, fontTexte, bleu, XposMarge, Ypos, New StringFormat())
        Cmt31 = "                     Le côté supérieur est la projection de l'horizon et passe par le pied du STYLE DROIT."
        Ypos = Ypos + 1 * interligneFontTexte
        Texte = Cmt31
        ' The continuation lines get an extra 44-unit offset and leading spaces so they line up
        ' under the text that follows the "Définition du CADRE:" prefix.
        gfx.DrawString(Texte, fontTexte, bleu, XposMarge + 44, Ypos, New StringFormat())
        Cmt32 = "                     X=0, Y=0 sont les coordonnées de l'angle inférieur gauche du CADRE."
        Ypos = Ypos + 1 * interligneFontTexte
        Texte = Cmt32
        gfx.DrawString(Texte, fontTexte, bleu, XposMarge + 44, Ypos, New StringFormat())
        ' The table corner at -0.02 matches the 2 cm gap in Cmt2, which shows that coordinates are
        ' in metres.
        Cmt4 = "                     X= -0.02, Y= -0.02 sont les coordonnées de l'angle inférieur gauche de la TABLE."
        Ypos = Ypos + 1 * interligneFontTexte
        Texte = Cmt4
        gfx.DrawString(Texte, fontTexte, bleu, XposMarge + 44, Ypos, New StringFormat())

        ' The output is always a single page. LigneTab and NbPages are cleared so the next print
        ' starts from the first entry.
        ev.HasMorePages = False
        NbPages = 0
        LigneTab = 0

    End Sub

End Class
