' Draws the two style diagrams of the dial construction sheet from the Paint handlers of picStyle
' and PicStyleConique. Both handlers convert model coordinates to pixels in the same way: X = dx +
' x*Coef and Y = Ybi - (dy + y*Coef). The model y axis therefore points up from the baseline Ybi.
' Both read the form-level values dx, dy, Ybi and Coef, plus a segment array (StStSt or StC) that
' must be filled before the picture box repaints. Each handler ends by enabling mnuImprimeEpure
' and centring lblCadranType with its own title, so these controls are reset on every repaint.
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the style line, the three table segments, crosses at points C and SD, and three
    ''' labelled values. StStSt must hold entries 0 to 6, or the array access throws.
    ''' </summary>
    Private Sub picStyle_paint(sender As Object, e As PaintEventArgs) Handles picStyle.Paint
        ' Dessine Style sur la ligne polaire
        ' du schéma de principe et la table du cadran.
        Dim g As System.Drawing.Graphics = e.Graphics
        ' e permet d'accéder à Graphics.
        Dim Penblanc As New System.Drawing.Pen(Color.White, 1)
        Dim PenJaune As New System.Drawing.Pen(Color.Yellow, 2)
        Dim PenCyan As New System.Drawing.Pen(Color.Cyan, 1)
        Dim PenRougeV As New System.Drawing.Pen(Color.Red, 3)

        Dim mystringFormat As New StringFormat()
        ' Format d'affichage vertical.
        mystringFormat.FormatFlags = StringFormatFlags.DirectionVertical
        Dim i As Integer
        Dim pt1 As PointF
        Dim pt2 As PointF
        ' Entry 3 is the style, drawn in thick red. The -2 sits inside the subtracted sum, so the
        ' line is drawn 2 pixels lower on screen than it would be without it.
        pt1 = New PointF(dx + StStSt(3).x1 * Coef, Ybi - (dy - 2 + StStSt(3).y1 * Coef))
        pt2 = New PointF(dx + StStSt(3).x2 * Coef, Ybi - (dy - 2 + StStSt(3).y2 * Coef))
        g.DrawLine(PenRougeV, pt1, pt2)
        ' dessine la table.
        For i = 0 To 2
            ' Entries 0 to 2 are the table outline. For example, with dx 10, dy 20, Ybi 300 and
            ' Coef 4, model point (5, 10) lands at pixel (10 + 20, 300 - (20 + 40)) = (30, 240).
            pt1 = New PointF(dx + StStSt(i).x1 * Coef, Ybi - (dy + StStSt(i).y1 * Coef))
            pt2 = New PointF(dx + StStSt(i).x2 * Coef, Ybi - (dy + StStSt(i).y2 * Coef))
            g.DrawLine(Penblanc, pt1, pt2)
        Next i
        ' Point C
        Dim Xpt, Ypt As Single
        Xpt = StStSt(0).x1
        Ypt = StStSt(0).y1
        Dim Croix1, Croix2, Croix3, Croix4 As System.Drawing.PointF
        ' Yellow cross reaching 12 pixels each way from the start of entry 0. The offsets are
        ' added after scaling, so the cross keeps the same pixel size whatever Coef is.
        Croix1 = New PointF(dx + Xpt * Coef - 12, Ybi - (dy + Ypt * Coef))
        Croix2 = New PointF(dx + Xpt * Coef + 12, Ybi - (dy + Ypt * Coef))
        Croix3 = New PointF(dx + (Xpt * Coef), Ybi - (dy + Ypt * Coef) - 12)
        Croix4 = New PointF(dx + (Xpt * Coef), Ybi - (dy + Ypt * Coef) + 12)
        g.DrawLine(PenJaune, Croix1, Croix2)
        g.DrawLine(PenJaune, Croix3, Croix4)
        g.DrawString("C", New System.Drawing.Font("Arial", 10), Brushes.White, New PointF(dx + Xpt * Coef - 15, Ybi - (dy - 3 + Ypt * Coef)))
        ' Point SD
        Xpt = StStSt(1).x2
        Ypt = StStSt(1).y2
        Dim Croix1b, Croix2b, Croix3b, Croix4b As System.Drawing.PointF
        Croix1b = New PointF(dx + Xpt * Coef - 12, Ybi - (dy + Ypt * Coef))
        Croix2b = New PointF(dx + Xpt * Coef + 12, Ybi - (dy + Ypt * Coef))
        Croix3b = New PointF(dx + (Xpt * Coef), Ybi - (dy + Ypt * Coef) - 12)
        Croix4b = New PointF(dx + (Xpt * Coef), Ybi - (dy + Ypt * Coef) + 12)
        g.DrawLine(PenJaune, Croix1b, Croix2b)
        g.DrawLine(PenJaune, Croix3b, Croix4b)
        g.DrawString("SD", New System.Drawing.Font("Arial", 10), Brushes.White, New PointF(dx + (Xpt * Coef), Ybi - (dy - 3 + Ypt * Coef)))
        Dim X, Y, decalx As Single
        ' pour "Table"
        X = dx + StStSt(3).x1 * Coef
        Y = Ybi - (dy + StStSt(3).y1 * Coef + 15)
        g.DrawString("Table", New System.Drawing.Font("Arial", 9), Brushes.Red, New PointF(X, Y))
        ' point "Style"
        X = dx + (StStSt(4).x1 * Coef + 5)
        Y = Ybi - (dy + StStSt(4).y1 * Coef)
        ' 14 characters times 9 gives a 126 pixel shift to the left, so the text ends near the
        ' anchor rather than starting at it.
        decalx = Len("SSSSSSSSSSSSSS") * 9
        g.DrawString("Style = " & Format(StStSt(4).x2, "0.0000"), New System.Drawing.Font("Arial", 9), Brushes.White, New PointF(X - decalx, Y - 15))
        ' point "Sous stylaire"
        X = dx + StStSt(5).x1 * Coef
        Y = Ybi - (dy + StStSt(5).y1 * Coef + 25)
        ' 22 characters times 2.75 gives a 60.5 pixel shift to the left, and the label is placed
        ' 25 pixels above the anchor.
        decalx = Len("SSSSSSSSSSSSSSSSSSSSSS") * 2.75
        g.DrawString("Sous stylaire = " & Format(StStSt(5).x2, "0.0000"), New System.Drawing.Font("Arial", 9), Brushes.White, New PointF(X - decalx, Y))
        ' point "Style droit"
        X = dx + (StStSt(6).x1 * Coef + 5)
        Y = Ybi - (dy + StStSt(6).y1 * Coef - 15)
        ' Here the 20 times 2.75, that is 55 pixels, is taken from Y instead of X, because this
        ' text is drawn vertically.
        decalx = Len("SSSSSSSSSSSSSSSSSSSS") * 2.75
        g.DrawString("Style droit = " & Format(StStSt(6).x2, "0.0000"), New System.Drawing.Font("Arial", 8), Brushes.White, X, Y - decalx, mystringFormat)
        mnuImprimeEpure.Enabled = True
        lblCadranType.Text = "Style"
        ' Centres the caption on the form width. A form 800 wide with a caption needing 100 pixels
        ' gives Left = 400 - 50 = 350.
        lblCadranType.Left = CInt(Me.Size.Width / 2) - (lblCadranType.PreferredWidth) / 2
        lblCadranType.ForeColor = Color.White
        lblCadranType.Enabled = True
        lblCadranType.Visible = True
    End Sub

    ''' <summary>
    ''' Draws the conical style sheet: 44 segments from StC grouped by index range and colour, then
    ''' captions and assembly instructions at set positions. StC must hold at least 44 entries.
    ''' </summary>
    Private Sub picStyleConique_paint(sender As Object, e As PaintEventArgs) Handles PicStyleConique.Paint
        ' Dessine le style conique sur la ligne polaire
        ' du schéma de principe et la table du cadran.
        Dim g As System.Drawing.Graphics = e.Graphics
        Dim LaFonte As Font = New Font("Arial", 9)
        ' Line height of the 9 point font on this Graphics, used below to stack the list lines one
        ' under another without overlap.
        Dim HauteurTexte As Single = LaFonte.GetHeight(g)
        ' e permet d'accéder à Graphics.
        Dim Penblanc As New System.Drawing.Pen(Color.White, 1)
        Dim PenJaune As New System.Drawing.Pen(Color.Yellow, 1)
        Dim PenCyan As New System.Drawing.Pen(Color.Cyan, 1)
        Dim PenRougeV As New System.Drawing.Pen(Color.Red, 3)
        Dim mystringFormat As New StringFormat()
        ' Format d'affichage vertical.
        mystringFormat.FormatFlags = StringFormatFlags.DirectionVertical
        ' dessine table et Style
        Dim i As Integer
        Dim pt1 As PointF
        Dim pt2 As PointF
        ' The index range decides the pen. Entries 0 to 3 (style) are thick red, 4 to 21 white, 22
        ' to 30 cyan, and 31 to 43 yellow, so moving a segment to another index changes its
        ' colour.
        For i = 0 To 3
            pt1 = New PointF(dx + StC(i).x1 * Coef, Ybi - (dy + StC(i).y1 * Coef))
            pt2 = New PointF(dx + StC(i).x2 * Coef, Ybi - (dy + StC(i).y2 * Coef))
            g.DrawLine(PenRougeV, pt1, pt2)
        Next i
        ' Persp / table.
        For i = 4 To 21
            pt1 = New PointF(dx + StC(i).x1 * Coef, Ybi - (dy + StC(i).y1 * Coef))
            pt2 = New PointF(dx + StC(i).x2 * Coef, Ybi - (dy + StC(i).y2 * Coef))
            g.DrawLine(Penblanc, pt1, pt2)
        Next i
        'Polaire annuelle.
        For i = 22 To 30
            pt1 = New PointF(dx + StC(i).x1 * Coef, Ybi - (dy + StC(i).y1 * Coef))
            pt2 = New PointF(dx + StC(i).x2 * Coef, Ybi - (dy + StC(i).y2 * Coef))
            g.DrawLine(PenCyan, pt1, pt2)
        Next i
        ' ligne des 12 h.
        For i = 31 To 34
            pt1 = New PointF(dx + StC(i).x1 * Coef, Ybi - (dy + StC(i).y1 * Coef))
            pt2 = New PointF(dx + StC(i).x2 * Coef, Ybi - (dy + StC(i).y2 * Coef))
            g.DrawLine(PenJaune, pt1, pt2)
        Next i
        ' Méridienne
        For i = 35 To 38
            pt1 = New PointF(dx + StC(i).x1 * Coef, Ybi - (dy + StC(i).y1 * Coef))
            pt2 = New PointF(dx + StC(i).x2 * Coef, Ybi - (dy + StC(i).y2 * Coef))
            g.DrawLine(PenJaune, pt1, pt2)
        Next i
        ' Aube/ crépuscule
        For i = 39 To 43
            pt1 = New PointF(dx + StC(i).x1 * Coef, Ybi - (dy + StC(i).y1 * Coef))
            pt2 = New PointF(dx + StC(i).x2 * Coef, Ybi - (dy + StC(i).y2 * Coef))
            g.DrawLine(PenJaune, pt1, pt2)
        Next i
        'point table.
        Dim X, Y As Single
        ' Unlike the segments, these captions sit at set model coordinates scaled by Coef, so they
        ' do not follow the values in StC.
        X = dx + 15 * Coef
        Y = Ybi - (dy + 16 * Coef)
        g.DrawString("Table", New System.Drawing.Font("Arial", 9), Brushes.Red, X, Y)
        Dim decalx As Single
        ' The caption with a one-digit value is 31 characters long; times 3, it moves the vertical
        ' text 93 pixels up from its anchor.
        decalx = Len("Hauteur du style droit = 0.0000")
        X = dx + 68 * Coef
        Y = Ybi - (dy + 58 * Coef)
        g.DrawString("Hauteur du style droit = " & Format(Sd, "0.0000"), New System.Drawing.Font("Arial", 9), Brushes.Cyan, X, Y - decalx * 3, mystringFormat)
        ' Montage Table et Style.
        X = dx + 7 * Coef
        Y = Ybi - (dy + 24 * Coef)
        g.DrawString("Avec un compas à pointe sèche centré sur le point SD,", New System.Drawing.Font("Arial", 9), Brushes.Yellow, X, Y)
        Y = Ybi - (dy + 22.5 * Coef)
        g.DrawString("faire une gravure légère sur la table pour l'ajustement", New System.Drawing.Font("Arial", 9), Brushes.Yellow, X, Y)
        Y = Ybi - (dy + 21 * Coef)
        g.DrawString("du STYLE DROIT après perçage.", New System.Drawing.Font("Arial", 9), Brushes.Yellow, X, Y)
        Y = Ybi - (dy + 19.5 * Coef)
        g.DrawString("Diamètre gravure = diamètre style + 1mm.", New System.Drawing.Font("Arial", 9), Brushes.Yellow, X, Y)
        ' Perçage table.
        X = dx + 11 * Coef
        Y = Ybi - (dy + 7.5 * Coef)
        g.DrawString("Perçage de la table = diamètre du style + 1mm", New System.Drawing.Font("Arial", 9), Brushes.Yellow, X, Y)
        Y = Ybi - (dy + 6 * Coef)
        g.DrawString("pour ajustement.", New System.Drawing.Font("Arial", 9), Brushes.Yellow, X, Y)
        ' Cadrans nécessitant un style conique.
        g.DrawString("Lorsque les cadrans suivants ne se superposent", New System.Drawing.Font("Arial", 9, FontStyle.Bold), Brushes.White, dx + (-5 * Coef), Ybi - (dy + 70 * Coef))
        g.DrawString("pas à un cadran normal, utiliser un style conique:", New System.Drawing.Font("Arial", 9, FontStyle.Bold), Brushes.White, dx + (-5 * Coef), Ybi - (dy - HauteurTexte + 70 * Coef))
        g.DrawString("__Cadran à heures temporaires.", New System.Drawing.Font("Arial", 9), Brushes.SkyBlue, dx + (-5 * Coef), Ybi - (dy - HauteurTexte * 2 + 70 * Coef))
        g.DrawString("__Cadran à heures babyloniques.", New System.Drawing.Font("Arial", 9), Brushes.SkyBlue, dx + (-5 * Coef), Ybi - (dy - HauteurTexte * 3 + 70 * Coef))
        g.DrawString("__Cadran à heures italliques.", New System.Drawing.Font("Arial", 9), Brushes.SkyBlue, dx + (-5 * Coef), Ybi - (dy - HauteurTexte * 4 + 70 * Coef))
        g.DrawString("__Cadran à heures sidérales.", New System.Drawing.Font("Arial", 9), Brushes.SkyBlue, dx + (-5 * Coef), Ybi - (dy - HauteurTexte * 5 + 70 * Coef))
        g.DrawString("__Cadran à coordonnées horizontales.", New System.Drawing.Font("Arial", 9), Brushes.SkyBlue, dx + (-5 * Coef), Ybi - (dy - HauteurTexte * 6 + 70 * Coef))

        g.DrawString("Utiliser un style conique dans tous les cas sur:", New System.Drawing.Font("Arial", 9, FontStyle.Bold), Brushes.White, dx + (-5 * Coef), Ybi - (dy - HauteurTexte * 8 + 70 * Coef))
        g.DrawString("__Cadran à heures en Temps Universel.", New System.Drawing.Font("Arial", 9), Brushes.SkyBlue, dx + (-5 * Coef), Ybi - (dy - HauteurTexte * 9 + 70 * Coef))
        g.DrawString("__Cadran à heures moyennes locales.", New System.Drawing.Font("Arial", 9), Brushes.SkyBlue, dx + (-5 * Coef), Ybi - (dy - HauteurTexte * 10 + 70 * Coef))
        mnuImprimeEpure.Enabled = True
        lblCadranType.Text = "Style conique"
        ' Same centring as on the plain style sheet, applied to the longer title.
        lblCadranType.Left = CInt(Me.Size.Width / 2) - (lblCadranType.PreferredWidth) / 2
        lblCadranType.ForeColor = Color.White
        lblCadranType.Enabled = True
        lblCadranType.Visible = True
    End Sub

End Class
