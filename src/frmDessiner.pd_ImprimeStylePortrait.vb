' Two PrintPage handlers print a style construction sheet for a sundial, one for a plain style and
' one for a conical style. Both size the drawing the same way: the shared field A4 is set from the
' page size and the extents minX, maxX, minY and maxY. Every model point then goes through
' x*A4+TOx and y*-A4+TOy, so larger model y values land higher on the page. The segment tables
' StStSt and StC, the extents, the header labels and the completion flags are only read here, so
' they must be filled before a page is printed. Each handler ends by focusing picStyle and
' bringing the form to the front.
Imports System.Drawing.Printing
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

#Region "HORLOGERIE ANALEMMATIQUE"

    ''' <summary>
    ''' Prints the plain style from StStSt. Entries 0 to 2 are thin black lines and entry 3 is the
    ''' thick red line. Entries 4 to 6 keep a label anchor in x1,y1 and the printed value in x2. The
    ''' start of entry 0 and the end of entry 1 also serve as the C and SD marker points.
    ''' </summary>
    Private Sub pd_ImprimeStylePortrait(sender As Object, ev As Printing.PrintPageEventArgs)

        Dim g As Graphics = ev.Graphics
        Dim I As Integer
        Dim x, y, X2, y2, wss As Single

        ' Largeur d'impression
        Dim LargeurPage As Single = ev.PageSettings.PaperSize.Width
        ' Hauteur d'impression
        Dim HauteurPage As Single = ev.PageSettings.PaperSize.Height

        Dim TailleCarac As Font = New Font("Arial", 8)
        Dim CasH As Single = TailleCarac.GetHeight(g)
        ' Eleven text-line heights are kept for the header and footer, and the drawing is scaled
        ' into the rest of the page height.
        Dim HauteurTextes As Single = CasH * 11
        ' le zoom pour que tout ce qui est dessiné tienne sur une feuille A4

        A4 = (HauteurPage - HauteurTextes) / ((maxY - minY) * (HauteurPage / LargeurPage))
        ' Puts the midpoint of minX..maxX at the horizontal centre of the page.
        Dim TOx As Single = LargeurPage / 2 - (maxX + minX) / 2 * A4  ' axe Oy à droite du centre du papier
        ' Model y=0 sits a quarter of the scaled drawing height above the bottom edge. With the
        ' figures above, 1169-25*7.26 ≈ 987.5.
        Dim TOy As Single = HauteurPage - (maxY - minY) / 4 * A4      ' axe Ox au tiers  supérieur du papier
        Dim penM As New Pen(Color.Black, 1)           ' définition pour le pen
        Dim penF As New Pen(Color.Black, 2)           ' définition pour le pen
        Dim penRouge As New Pen(Color.Red, 3)         ' définition pour le pen
        Dim StrgFmt As New StringFormat()
        ' Only the "Style droit" label uses this vertical format.
        StrgFmt.FormatFlags = StringFormatFlags.DirectionVertical

        ' Caracteristiques de l'impression
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, CasH * 2, CasH * 3)
        g.DrawString(lblLatitude.Text + "     " + lblLongitude.Text + "     " + lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, CasH * 2, CasH * 4)
        g.DrawString(lblStyle.Text, New Font("Arial", 8), Brushes.Black, CasH * 2, CasH * 5)
        ' Both time-mode captions use the same row, CasH*6, and each one is drawn only when its
        ' option is checked.
        If frmParamCadran.optHeureLocale.Checked = True Then ' titre de la page imprimée quand on fait tracer
            g.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue, CasH * 2, CasH * 6)
        End If
        If frmParamCadran.optHeureGreenwich.Checked = True Then ' titre de la page imprimée quand on fait tracer
            g.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue, CasH * 2, CasH * 6)
        End If
        ' And evaluates both flags. The footer with the table and distance labels goes three text
        ' lines above the bottom edge, only when both flags are set.
        If FlagCalculTableOk And FlagOkOk Then          ' les calculs ont été faits dans la table
            g.DrawString(lblTable.Text + "               " + lblDistances.Text, New Font("Arial", 8), Brushes.Black, CasH * 2, HauteurPage - CasH * 3)
        End If

        ' Caracteristiques de l'impression

        x = StStSt(3).x1  ' le trait rouge de raccord entre le point C et Equinoxe
        y = StStSt(3).y1
        x = x * A4 + TOx
        ' The +2 moves the red line two page units below where the black lines are mapped. The
        ' loop below draws without this offset.
        y = y * -A4 + TOy + 2
        X2 = StStSt(3).x2
        y2 = StStSt(3).y2
        X2 = X2 * A4 + TOx
        y2 = y2 * -A4 + TOy + 2
        Dim PStSt(1) As PointF
        PStSt(0) = New PointF(x, y)
        PStSt(1) = New PointF(X2, y2)
        g.DrawLine(penRouge, PStSt(0), PStSt(1))

        ' The first three StStSt entries use the 1-unit pen with no offset.
        For I = 0 To 2

            x = StStSt(I).x1  ' les traits noirs fins
            y = StStSt(I).y1
            x = x * A4 + TOx
            y = y * -A4 + TOy
            X2 = StStSt(I).x2
            y2 = StStSt(I).y2
            X2 = X2 * A4 + TOx
            y2 = y2 * -A4 + TOy
            Dim StrO(1) As PointF
            StrO(0) = New PointF(x, y)
            StrO(1) = New PointF(X2, y2)
            g.DrawLine(penM, StrO(0), StrO(1))

        Next

        ' Valeurs Cadran

        x = StStSt(0).x1  ' point O  et axe ouest
        y = StStSt(0).y1
        x = x * A4 + TOx
        y = y * -A4 + TOy
        Dim StO(1) As PointF
        StO(0) = New PointF(x - 12, y)
        StO(1) = New PointF(x + 12, y)
        Dim StE(1) As PointF
        StE(0) = New PointF(x, y - 12)
        StE(1) = New PointF(x, y + 12)
        g.DrawLine(penF, StO(0), StO(1))
        g.DrawLine(penF, StE(0), StE(1))
        ' These two tests are complementary, so exactly one C label is drawn. Below the threshold
        ' it sits at the point, otherwise 15 units to its left.
        If Math.Abs(Latitude) >= 0.17453292519943278 Then
            g.DrawString("C", New Font("Arial", 8), Brushes.Black, New PointF(x - 15, y + 2))
        End If
        If Math.Abs(Latitude) < 0.17453292519943278 Then
            g.DrawString("C", New Font("Arial", 8), Brushes.Black, New PointF(x, y + 2))
        End If

        ' SD is marked at the end of entry 1, with the same 24-unit cross used for C.
        X2 = StStSt(1).x2  ' point SD
        y2 = StStSt(1).y2
        X2 = X2 * A4 + TOx
        y2 = y2 * -A4 + TOy
        Dim StOs(1) As PointF
        StOs(0) = New PointF(X2 - 12, y2)
        StOs(1) = New PointF(X2 + 12, y2)
        Dim StEs(1) As PointF
        StEs(0) = New PointF(X2, y2 - 12)
        StEs(1) = New PointF(X2, y2 + 12)
        g.DrawLine(penF, StOs(0), StOs(1))
        g.DrawLine(penF, StEs(0), StEs(1))
        g.DrawString("SD", New Font("Arial", 8), Brushes.Black, New PointF(X2, y2 + 2))

        x = StStSt(3).x1
        y = StStSt(3).y1
        x = x * A4 + TOx
        y = y * -A4 + TOy
        ' Same threshold as for C. Below it, "Table" goes 3 units under the start of entry 3,
        ' otherwise one text height above it.
        If Math.Abs(Latitude) < 0.17453292519943278 Then
            g.DrawString("Table", New Font("Arial", 8), Brushes.Red, New PointF(x, y + 3))
        End If
        If Math.Abs(Latitude) >= 0.17453292519943278 Then
            g.DrawString("Table", New Font("Arial", 8), Brushes.Red, New PointF(x, y - CasH))
        End If
        x = StStSt(4).x1
        y = StStSt(4).y1
        x = x * A4 + TOx + 5
        y = y * -A4 + TOy
        ' wss is 14*7.5 = 105, so the text starts about 100 units left of the mapped anchor, after
        ' the +5 shift.
        wss = Len("SSSSSSSSSSSSSS") * 7.5
        g.DrawString("Style = " + Format(StStSt(4).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x - wss, y))
        x = StStSt(5).x1
        y = StStSt(5).y1
        x = x * A4 + TOx
        y = y * -A4 + TOy - CasH
        ' wss is 22*2.75 = 60.5 units of leftward shift, and the anchor is already one text height
        ' higher.
        wss = Len("SSSSSSSSSSSSSSSSSSSSSS") * 2.75
        g.DrawString("Sous stylaire = " + Format(StStSt(5).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x - wss, y))
        x = StStSt(6).x1
        y = StStSt(6).y1
        x = x * A4 + TOx
        y = y * -A4 + TOy
        ' wss is 20*2.75 = 55. The text runs vertically, so this offset moves its start upward
        ' rather than to the left.
        wss = Len("SSSSSSSSSSSSSSSSSSSS") * 2.75
        g.DrawString("Style droit = " + Format(StStSt(6).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x, y - wss, StrgFmt)


        ' Focus and z-order are reset on the form after the page has been drawn.
        picStyle.Focus()
        Me.BringToFront()

    End Sub

    ''' <summary>
    ''' Prints the conical style sheet from StC, grouped by index: 0 to 3 red with the +2 offset, 4
    ''' to 21 thin black, 22 to 30 blue, and 31 to 43 orange. Labels and instruction text use fixed
    ''' model coordinates passed through the same mapping, so their place and spacing scale with A4.
    ''' </summary>
    Private Sub pd_ImprimeStyleConiquePortrait(sender As Object, ev As Printing.PrintPageEventArgs)

        Dim g As Graphics = ev.Graphics
        Dim I As Integer
        Dim x, y, X2, y2, wss As Single

        ' Largeur d'impression
        Dim LargeurPage As Single = ev.PageSettings.PaperSize.Width
        ' Hauteur d'impression
        Dim HauteurPage As Single = ev.PageSettings.PaperSize.Height

        Dim TailleCarac As Font = New Font("Arial", 8)
        Dim CasH As Single = TailleCarac.GetHeight(g)
        Dim HauteurTextes As Single = CasH * 11
        ' le zoom pour que tout ce qui est dessiné tienne sur une feuille A4

        A4 = (HauteurPage - HauteurTextes) / ((maxY - minY) * (HauteurPage / LargeurPage))
        Dim TOx As Single = LargeurPage / 2 - (maxX + minX) / 2 * A4  ' axe Oy à droite du centre du papier
        Dim TOy As Single = HauteurPage - (maxY - minY) / 4 * A4      ' axe Ox au tiers  supérieur du papier

        Dim penM As New Pen(Color.Black, 1)           ' définition pour le pen 
        Dim penF As New Pen(Color.Black, 2)           ' définition pour le pen
        Dim PenBleu As New Pen(Color.Blue)            ' définition pour le pen
        Dim penRouge As New Pen(Color.Red, 3)         ' définition pour le pen
        Dim penFusChainCyan As New Pen(Color.Cyan, 1) ' définition pour le pen
        Dim penFusChainOrange As New Pen(Color.Orange, 1) ' définition pour le pen
        Dim StrgFmt As New StringFormat()
        StrgFmt.FormatFlags = StringFormatFlags.DirectionVertical

        ' Caracteristiques de l'impression
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, CasH * 2, CasH * 3)
        g.DrawString(lblLatitude.Text + "     " + lblLongitude.Text + "     " + lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, CasH * 2, CasH * 4)
        g.DrawString(lblStyle.Text, New Font("Arial", 8), Brushes.Black, CasH * 2, CasH * 5)
        If frmParamCadran.optHeureLocale.Checked = True Then ' titre de la page imprimée quand on fait tracer
            g.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue, CasH * 2, CasH * 6)
        End If
        If frmParamCadran.optHeureGreenwich.Checked = True Then ' titre de la page imprimée quand on fait tracer
            g.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue, CasH * 2, CasH * 6)
        End If
        If FlagCalculTableOk And FlagOkOk Then          ' les calculs ont été faits dans la table
            g.DrawString(lblTable.Text + "               " + lblDistances.Text, New Font("Arial", 8), Brushes.Black, CasH * 2, HauteurPage - CasH * 3)
        End If

        ' Caracteristiques de l'impression

        ' Valeurs Cadran

        x = 15 ' la table
        y = 16
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("Table", New Font("Arial", 8), Brushes.Red, x, y)

        ' The string has 31 characters. Times 3, this starts the vertical text 93 units above the
        ' mapped point.
        wss = Len("Hauteur du style droit = 0.0000")
        x = 68  ' le bas du cadran
        y = 58
        x = x * A4 + TOx
        ' The same +2 downward offset as the red table lines.
        y = y * -A4 + TOy + 2
        g.DrawString("Hauteur du style droit = " + Format(Sd, "0.0000"), New Font("Arial", 8), Brushes.Blue, x, y - wss * 3, StrgFmt)

        ' The engraving instructions step down 1.5 model units per line, from y=24 to 19.5. On the
        ' page the gap is 1.5*A4, about 11 units at A4 ≈ 7.26.
        x = 4 ' le compas avec pointe fine sèche
        y = 24
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("Avec un compas à pointe sèche centré sur le point SD,", New Font("Arial", 8), Brushes.Black, x, y)
        x = 4
        y = 22.5
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("faire une gravure légère sur la table pour l'ajustement", New Font("Arial", 8), Brushes.Black, x, y)
        x = 4
        y = 21
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("du STYLE DROIT après perçage.", New Font("Arial", 8), Brushes.Black, x, y)
        x = 4
        y = 19.5
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("Diamètre gravure = diamètre style + 1mm.", New Font("Arial", 8), Brushes.Black, x, y)
        ' These two lines use the same 1.5-unit step at x=6, starting at y=7.5.
        x = 6 ' le texte
        y = 7.5
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("Perçage de la table = diamètre du style + 1mm", New Font("Arial", 8), Brushes.Black, x, y)
        x = 6
        y = 6
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("pour ajustement.", New Font("Arial", 8), Brushes.Black, x, y)

        ' The list runs from y=90 down to 81 in 1.5-unit steps. An extra 1.5-unit gap before y=78
        ' separates the "in all cases" group.
        x = 4 ' le texte
        y = 90
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("Lorsque les cadrans suivants ne se superposent", New Font("Arial", 8), Brushes.Blue, x, y)
        x = 4
        y = 88.5
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("pas à un cadran normal, utiliser un style conique:", New Font("Arial", 8), Brushes.Blue, x, y)
        x = 4
        y = 87
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("__Cadran à heures temporaires.", New Font("Arial", 8), Brushes.SkyBlue, x, y)
        x = 4
        y = 85.5
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("__Cadran à heures babyloniques.", New Font("Arial", 8), Brushes.SkyBlue, x, y)
        x = 4
        y = 84
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("__Cadran à heures italliques.", New Font("Arial", 8), Brushes.SkyBlue, x, y)
        x = 4
        y = 82.5
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("__Cadran à heures sidérales.", New Font("Arial", 8), Brushes.SkyBlue, x, y)
        x = 4
        y = 81
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("__Cadran à coordonnées horizontales.", New Font("Arial", 8), Brushes.SkyBlue, x, y)
        x = 4
        y = 78
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("Utiliser un style conique dans tous les cas sur:", New Font("Arial", 8), Brushes.Blue, x, y)
        x = 4
        y = 76.5
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("__Cadran à heures en Temps Universel.", New Font("Arial", 8), Brushes.SkyBlue, x, y)
        x = 4
        y = 75
        x = x * A4 + TOx
        y = y * -A4 + TOy
        g.DrawString("__Cadran à heures moyennes locales.", New Font("Arial", 8), Brushes.SkyBlue, x, y)

        ' The red pen is 3 wide, and the +2 offset matches the one used for the height label.
        For I = 0 To 3               ' les traits pour déterminer la gravure de la table
            x = StC(I).x1  ' les traits rouges de la table
            y = StC(I).y1
            x = x * A4 + TOx
            y = y * -A4 + TOy + 2
            Dim StrRO(1) As PointF
            StrRO(0) = New PointF(x, y)
            X2 = StC(I).x2
            y2 = StC(I).y2
            X2 = X2 * A4 + TOx
            y2 = y2 * -A4 + TOy + 2
            StrRO(1) = New PointF(X2, y2)
            g.DrawLine(penRouge, StrRO(0), StrRO(1))
        Next

        ' Entries 4 to 21 have no offset and use the 1-unit pen.
        For I = 4 To 21               ' les traits noirs fins du Cadran
            x = StC(I).x1  ' les traits noirs fins du Cadran
            y = StC(I).y1
            x = x * A4 + TOx
            y = y * -A4 + TOy
            Dim StrO(1) As PointF
            StrO(0) = New PointF(x, y)
            X2 = StC(I).x2
            y2 = StC(I).y2
            X2 = X2 * A4 + TOx
            y2 = y2 * -A4 + TOy
            StrO(1) = New PointF(X2, y2)
            g.DrawLine(penM, StrO(0), StrO(1))
        Next

        ' Entries 22 to 30 use the default 1-width blue pen.
        For I = 22 To 30                           ' les traits bleu limites des cadrans
            x = StC(I).x1  ' les traits des cadrans
            y = StC(I).y1
            x = x * A4 + TOx
            y = y * -A4 + TOy
            Dim StB(1) As PointF
            StB(0) = New PointF(x, y)
            X2 = StC(I).x2
            y2 = StC(I).y2
            X2 = X2 * A4 + TOx
            y2 = y2 * -A4 + TOy
            StB(1) = New PointF(X2, y2)
            g.DrawLine(PenBleu, StB(0), StB(1))
        Next

        ' Entries 31 to 38 are stroked in orange in these two loops, and the loop at index 31 to
        ' 43 covers them again along with 39 to 43.
        For I = 31 To 34     ' les traits de construction vers les limites
            x = StC(I).x1  ' les traits des limites
            y = StC(I).y1
            x = x * A4 + TOx
            y = y * -A4 + TOy
            Dim StrcoCy(1) As PointF
            StrcoCy(0) = New PointF(x, y)
            X2 = StC(I).x2
            y2 = StC(I).y2
            X2 = X2 * A4 + TOx
            y2 = y2 * -A4 + TOy
            StrcoCy(1) = New PointF(X2, y2)
            g.DrawLine(penFusChainOrange, StrcoCy(0), StrcoCy(1))
        Next
        For I = 35 To 38     ' les traits de construction vers les limites
            x = StC(I).x1  ' les traits des limites
            y = StC(I).y1
            x = x * A4 + TOx
            y = y * -A4 + TOy
            Dim StrcoCy(1) As PointF
            StrcoCy(0) = New PointF(x, y)
            X2 = StC(I).x2
            y2 = StC(I).y2
            X2 = X2 * A4 + TOx
            y2 = y2 * -A4 + TOy
            StrcoCy(1) = New PointF(X2, y2)
            g.DrawLine(penFusChainOrange, StrcoCy(0), StrcoCy(1))
        Next
        ' The widest orange range. It ends at StC(43), so StC must hold at least 44 entries.
        For I = 31 To 43     ' les traits de construction vers les limites
            x = StC(I).x1  ' les traits des limites
            y = StC(I).y1
            x = x * A4 + TOx
            y = y * -A4 + TOy
            Dim StrcoCy(1) As PointF
            StrcoCy(0) = New PointF(x, y)
            X2 = StC(I).x2
            y2 = StC(I).y2
            X2 = X2 * A4 + TOx
            y2 = y2 * -A4 + TOy
            StrcoCy(1) = New PointF(X2, y2)
            g.DrawLine(penFusChainOrange, StrcoCy(0), StrcoCy(1))
        Next

        ' Same focus and z-order reset as on the plain style page.
        picStyle.Focus()
        Me.BringToFront()

    End Sub


#End Region


End Class
