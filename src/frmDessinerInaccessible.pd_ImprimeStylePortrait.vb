' Prints one portrait page of the sundial style template for a dial with an inaccessible centre.
' It writes a header, then draws whichever style kind flagStyleConique, flagStyleTronqué or
' flagStyleGrandeLargeur selects. Every shape comes from the form-level StStSt array, whose x1,
' y1, x2, y2 are drawing units mapped to the page through one scale A4 and the offsets O and Y0,
' all derived from minX, maxX, minY and maxY. For text entries, x1 and y1 are the anchor and x2 is
' the number printed. The array, the bounds and the flags must be filled before printing starts,
' and each style kind reads its own layout of indices.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports System.Drawing.Printing

Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    Private Sub pd_ImprimeStylePortrait(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim i As Integer, x1 As Single, y1 As Single, x2 As Single, y2 As Single, lg As Single
        Dim g As Graphics = ev.Graphics
        ' PaperSize gives hundredths of an inch, the same unit as the printer Graphics by default.
        ' Width and height are taken as stored, whatever the orientation, so the layout assumes a
        ' portrait sheet.
        Dim wPage As Single = ev.PageSettings.PaperSize.Width
        Dim hPage As Single = ev.PageSettings.PaperSize.Height
        Dim fontPrint As New Font("Arial", 8)
        Dim HauteurChaine As Single = fontPrint.GetHeight(g)
        ' One line of 8 pt Arial is measured on the printer Graphics. Eleven such lines are kept
        ' free of drawing for the header and footer text.
        Dim hauteurTexte As Single = HauteurChaine * 11
        ' A4 is a class-level field, not a local, so it is overwritten on every printed page. The
        ' vertical range is fitted into the height left after text, corrected by the page aspect
        ' ratio. Example: hPage 1169, wPage 827, hauteurTexte 143 and range 100 give 1026 / (100 ×
        ' 1.4135) ≈ 7.258. A zero range makes this a Single division by zero, giving Infinity or
        ' NaN rather than an exception.
        A4 = (hPage - hauteurTexte) / ((maxY - minY) * (hPage / wPage))
        ' Maps the horizontal midpoint of the drawing to the page centre. Example: minX −40 and
        ' maxX 60 with A4 7.258 give O = 413.5 − 10 × 7.258 ≈ 340.9, so x = 10 lands at 413.5.
        Dim O As Single = wPage / 2 - (maxX + minX) / 2 * A4
        ' Puts drawing y = 0 a quarter of the vertical range above the bottom edge. Continuing the
        ' example, Y0 = 1169 − 25 × 7.258 ≈ 987.6.
        Dim Y0 As Single = hPage - ((maxY - minY) / 4) * A4
        Dim StylePen As Pen = New Pen(Color.Black, 1.0F)
        Dim StylePen2 As Pen = New Pen(Color.Black, 2.0F)
        Dim StylePen3 As Pen = New Pen(Color.Blue)   'crée un stylo bleu
        Dim StylePen4 As Pen = New Pen(Color.Red, 3) 'crée un stylo rouge
        Dim StylePen5 As Pen = New Pen(Color.Orange, 1) 'crée un stylo orange
        Dim stringFormat As New StringFormat
        ' Vertical text is used for the labels laid along vertical lines. With it, the y passed to
        ' DrawString is where the text starts running downward.
        stringFormat.FormatFlags = StringFormatFlags.DirectionVertical
        ' Header rows sit at 3, 4 and 5 line heights from the top, with a margin of two line
        ' heights. The place name is read from a text box on frmParamCadran.
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, HauteurChaine * 2, HauteurChaine * 3)
        g.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, HauteurChaine * 2, HauteurChaine * 4)
        ' The three style captions share row 5, so more than one set flag would print them on top
        ' of each other.
        If flagStyleConique Then g.DrawString("Cadran à centre inaccessible __ Style conique.", New Font("Arial", 8), Brushes.Black, HauteurChaine * 2, HauteurChaine * 5)
        If flagStyleTronqué Then g.DrawString("Cadran à centre inaccessible __ Style tronqué.", New Font("Arial", 8), Brushes.Black, HauteurChaine * 2, HauteurChaine * 5)
        If flagStyleGrandeLargeur Then g.DrawString("Cadran à centre inaccessible __ Style de grande largeur.", New Font("Arial", 8), Brushes.Black, HauteurChaine * 2, HauteurChaine * 5)

        'Tracé Style
        'Si style conique parabolique ou normal
        If flagStyleConique Then
            ' Conical layout of StStSt: 0–3 red 3 px, 4–21 black, 22–30 blue, and 31–43 orange, so
            ' the array needs at least 44 entries. Entries 0–3 get +2 on y, placing them 2 page
            ' units lower than the plain transform would.
            For i = 0 To 3
                x1 = StStSt(i).x1
                y1 = StStSt(i).y1
                x1 = x1 * A4 + O
                y1 = y1 * -A4 + Y0 + 2
                Dim p1_i18 As New PointF(x1, y1)
                x2 = StStSt(i).x2
                y2 = StStSt(i).y2
                x2 = x2 * A4 + O
                y2 = y2 * -A4 + Y0 + 2
                Dim p2_i18 As New PointF(x2, y2)
                g.DrawLine(StylePen4, p1_i18, p2_i18)
            Next 'Lignes style droit
            'Si style conique parabolique ou normal
            For i = 4 To 21
                x1 = StStSt(i).x1
                y1 = StStSt(i).y1
                ' Transform used throughout: page x = x × A4 + O, and page y = y × −A4 + Y0,
                ' flipped because page y grows downward. With the example values, point (10, 20)
                ' maps to (413.5, 842.4).
                x1 = x1 * A4 + O
                y1 = y1 * -A4 + Y0
                Dim p1_i18 As New PointF(x1, y1)
                x2 = StStSt(i).x2
                y2 = StStSt(i).y2
                x2 = x2 * A4 + O
                y2 = y2 * -A4 + Y0
                Dim p2_i18 As New PointF(x2, y2)
                g.DrawLine(StylePen, p1_i18, p2_i18)
            Next 'Lignes style_table
            'Si style conique parabolique ou normal
            For i = 22 To 30
                ' Entries 22–30 are drawn with the 1 px default-width blue pen.
                x1 = StStSt(i).x1
                y1 = StStSt(i).y1
                x1 = x1 * A4 + O
                y1 = y1 * -A4 + Y0
                Dim p1_i18 As New PointF(x1, y1)
                x2 = StStSt(i).x2
                y2 = StStSt(i).y2
                x2 = x2 * A4 + O
                y2 = y2 * -A4 + Y0
                Dim p2_i18 As New PointF(x2, y2)
                g.DrawLine(StylePen3, p1_i18, p2_i18)
            Next 'Lignes style_sous_stylaire
            'Si style conique parabolique ou normal
            For i = 31 To 34
                ' Entries 31–34 use the 1 px orange pen.
                x1 = StStSt(i).x1
                y1 = StStSt(i).y1
                x1 = x1 * A4 + O
                y1 = y1 * -A4 + Y0
                Dim p1_i18 As New PointF(x1, y1)
                x2 = StStSt(i).x2
                y2 = StStSt(i).y2
                x2 = x2 * A4 + O
                y2 = y2 * -A4 + Y0
                Dim p2_i18 As New PointF(x2, y2)
                g.DrawLine(StylePen5, p1_i18, p2_i18)
            Next 'Droite polaire
            'Si style conique parabolique ou normal
            For i = 35 To 38
                ' Entries 35–38 use the same orange pen.
                x1 = StStSt(i).x1
                y1 = StStSt(i).y1
                x1 = x1 * A4 + O
                y1 = y1 * -A4 + Y0
                Dim p1_i18 As New PointF(x1, y1)
                x2 = StStSt(i).x2
                y2 = StStSt(i).y2
                x2 = x2 * A4 + O
                y2 = y2 * -A4 + Y0
                Dim p2_i18 As New PointF(x2, y2)
                g.DrawLine(StylePen5, p1_i18, p2_i18)
            Next 'Segments du style droit
            'Si style conique parabolique ou normal
            For i = 31 To 43
                ' Entries 39–43 are drawn only by this loop.
                x1 = StStSt(i).x1
                y1 = StStSt(i).y1
                x1 = x1 * A4 + O
                y1 = y1 * -A4 + Y0
                Dim p1_i18 As New PointF(x1, y1)
                x2 = StStSt(i).x2
                y2 = StStSt(i).y2
                x2 = x2 * A4 + O
                y2 = y2 * -A4 + Y0
                Dim p2_i18 As New PointF(x2, y2)
                g.DrawLine(StylePen5, p1_i18, p2_i18)
            Next 'Points de style
            ' These labels use fixed drawing coordinates rather than array entries. They pass
            ' through the same transform, so they scale with A4 but do not follow the array
            ' contents.
            x1 = 15
            y1 = 16
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            g.DrawString("Table", New Font("Arial", 8), Brushes.Red, x1, y1)
            ' lg counts characters, here 31. The vertical text start is then raised by lg × 3 = 93
            ' page units, an estimate from character count, not a measured width.
            lg = Len("Hauteur du style droit = 0.0000")
            x1 = 68
            y1 = 58
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0 + 2
            ' The extra +2 matches the shift of the red entries 0–3.
            g.DrawString("Hauteur du style droit = " & Format(StyleDroitinac, "0.0000"), New Font("Arial", 8), Brushes.Blue, x1, y1 - (lg * 3), stringFormat)
            'Affichage Table & latitude Distance & longitude -----------------------------------------------------------
            g.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, HauteurChaine * 2, hPage - HauteurChaine * 4)
            'Affichage commentaires
            x1 = 4
            ' The instruction lines step 1.5 drawing units apart (24, 22.5, 21, 19.5). Their
            ' spacing therefore scales with A4, not with font height: about 10.9 page units at A4
            ' 7.258.
            y1 = 24
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            g.DrawString("Avec un compas à pointe sèche centré sur le point SD,", New Font("Arial", 8), Brushes.Black, x1, y1)
            x1 = 4
            y1 = 22.5
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            g.DrawString("faire une gravure légère sur la table pour l'ajustement", New Font("Arial", 8), Brushes.Black, x1, y1)
            x1 = 4
            y1 = 21
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            g.DrawString("du STYLE DROIT après perçage.", New Font("Arial", 8), Brushes.Black, x1, y1)
            x1 = 4
            y1 = 19.5
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            g.DrawString("Diamètre gravure = diamètre style + 1mm.", New Font("Arial", 8), Brushes.Black, x1, y1)
            x1 = 6
            ' The second note block uses the same 1.5-unit step, from 7.5 down to 6.
            y1 = 7.5
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            g.DrawString("Perçage de la table = diamètre du style + 1mm", New Font("Arial", 8), Brushes.Black, x1, y1)
            x1 = 6
            y1 = 6
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            g.DrawString("pour ajustement.", New Font("Arial", 8), Brushes.Black, x1, y1)
        End If 'Si style conique
        'Si style tronqué
        If flagStyleTronqué Then
            'Partie verticale---------------------------------------------
            x1 = StStSt(0).x1
            ' Truncated layout: 0 red (+3 on y), 1–4 black, 5 the Table anchor, 6 side label, 7
            ' straight-style label, 8 style label, 9 sub-stylar label. The end point of entry 3 is
            ' SD. At least 10 entries are needed.
            y1 = StStSt(0).y1
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0 + 3
            Dim p1_i1 As New PointF(x1, y1)
            x2 = StStSt(0).x2
            y2 = StStSt(0).y2
            x2 = x2 * A4 + O
            y2 = y2 * -A4 + Y0 + 3
            Dim p2_i1 As New PointF(x2, y2)
            g.DrawLine(StylePen4, p1_i1, p2_i1)
            ' Entries 1–4 use the 1 px black pen.
            For i = 1 To 4
                x1 = StStSt(i).x1
                y1 = StStSt(i).y1
                x1 = x1 * A4 + O
                y1 = y1 * -A4 + Y0
                Dim p1_i18 As New PointF(x1, y1)
                x2 = StStSt(i).x2
                y2 = StStSt(i).y2
                x2 = x2 * A4 + O
                y2 = y2 * -A4 + Y0
                Dim p2_i18 As New PointF(x2, y2)
                g.DrawLine(StylePen, p1_i18, p2_i18)
            Next 'Lignes style droit
            ' The Table caption is drawn 5 page units below its anchor.
            x1 = StStSt(5).x1
            y1 = StStSt(5).y1
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            g.DrawString("Table", New Font("Arial", 8), Brushes.Red, x1, y1 + 5)
            ' Entry 6 is labelled nord when FlagHemiNord is set and flagMatinSoir is false, or
            ' when FlagHemiSud is set and flagMatinSoir is true; otherwise it is labelled sud. The
            ' printed value is always StStSt(6).x2, and +5 on x moves the label right of its
            ' anchor.
            If FlagHemiNord Then
                x1 = StStSt(6).x1
                y1 = StStSt(6).y1
                x1 = x1 * A4 + O + 5
                y1 = y1 * -A4 + Y0
                ' The raise is 18 × 3 = 54 units for the nord text and 17 × 3 = 51 for the sud
                ' text.
                lg = Len("Côté nord = 0.0000")
                If (flagMatinSoir = False) Then g.DrawString("Côté nord = " & Format(StStSt(6).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - (lg * 3), stringFormat)
                lg = Len("Côté sud = 0.0000")
                If flagMatinSoir Then g.DrawString("Côté sud = " & Format(StStSt(6).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - (lg * 3), stringFormat)
                ' x1 and y1 are reloaded here from entry 7 for the straight-style label below. If
                ' neither hemisphere flag is set, that label is drawn at the Table anchor computed
                ' earlier.
                x1 = StStSt(7).x1
                y1 = StStSt(7).y1
                x1 = x1 * A4 + O + 5
                y1 = y1 * -A4 + Y0
            End If
            If FlagHemiSud Then
                x1 = StStSt(6).x1
                y1 = StStSt(6).y1
                x1 = x1 * A4 + O + 5
                y1 = y1 * -A4 + Y0
                lg = Len("Côté sud = 0.0000")
                If (flagMatinSoir = False) Then g.DrawString("Côté sud = " & Format(StStSt(6).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - (lg * 3), stringFormat)
                lg = Len("Côté nord = 0.0000")
                If flagMatinSoir Then g.DrawString("Côté nord = " & Format(StStSt(6).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - (lg * 3), stringFormat)
                x1 = StStSt(7).x1
                y1 = StStSt(7).y1
                x1 = x1 * A4 + O + 5
                y1 = y1 * -A4 + Y0
            End If
            ' Twenty characters raise the vertical label by 60 page units.
            lg = Len("Style droit = 0.0000")
            g.DrawString("Style droit = " & Format(StStSt(7).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - (lg * 3), stringFormat)
            ' A horizontal label: 14 characters shift it 42 units left, and +5 on y moves it down.
            x1 = StStSt(8).x1
            y1 = StStSt(8).y1
            x1 = x1 * A4 + O + 5
            y1 = y1 * -A4 + Y0 + 5
            lg = Len("Style = 0.0000")
            g.DrawString("Style = " & Format(StStSt(8).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1 - (lg * 3), y1)
            ' Twenty-two characters shift the label 66 units left, and it is raised by one line
            ' height.
            x1 = StStSt(9).x1
            y1 = StStSt(9).y1
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            lg = Len("Sous stylaire = 0.0000")
            g.DrawString("Sous stylaire = " & Format(StStSt(9).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1 - (lg * 3), y1 - HauteurChaine)
            'Point SD
            x1 = StStSt(3).x2
            ' The SD mark is a cross with 12-unit arms in the 2 px pen, centred on the end point
            ' of entry 3. Its caption starts 3 units below the centre.
            y1 = StStSt(3).y2
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            Dim p_SD3 As New PointF(x1 - 12, y1)
            Dim p_SD4 As New PointF(x1 + 12, y1)
            Dim p_SD5 As New PointF(x1, y1 - 12)
            Dim p_SD6 As New PointF(x1, y1 + 12)
            g.DrawLine(StylePen2, p_SD3, p_SD4)
            g.DrawLine(StylePen2, p_SD5, p_SD6)
            g.DrawString("SD", New Font("Arial", 8), Brushes.Black, x1, y1 + 3)
            ' The footer sits 4 line heights above the bottom edge, inside the reserved text band.
            ' It is drawn the same way in all three style kinds.
            g.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, HauteurChaine * 2, hPage - HauteurChaine * 4)
        End If
        'Si style grande largeur
        If flagStyleGrandeLargeur Then
            'Partie verticale---------------------------------------------
            x1 = StStSt(0).x1
            ' Wide layout: 0 red and 6 orange (both +3 on y), 1–4 black, 5 Table, 7–8 side labels,
            ' 9 style, 10 sub-stylar, 11 straight style, 12–15 frame values, 16–19 notch lines, 20
            ' the notch caption. At least 21 entries are needed.
            y1 = StStSt(0).y1
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0 + 3
            Dim p1_i1 As New PointF(x1, y1)
            x2 = StStSt(0).x2
            y2 = StStSt(0).y2
            x2 = x2 * A4 + O
            y2 = y2 * -A4 + Y0 + 3
            Dim p2_i1 As New PointF(x2, y2)
            g.DrawLine(StylePen4, p1_i1, p2_i1)
            For i = 1 To 4
                x1 = StStSt(i).x1
                y1 = StStSt(i).y1
                x1 = x1 * A4 + O
                y1 = y1 * -A4 + Y0
                Dim p1_i18 As New PointF(x1, y1)
                x2 = StStSt(i).x2
                y2 = StStSt(i).y2
                x2 = x2 * A4 + O
                y2 = y2 * -A4 + Y0
                Dim p2_i18 As New PointF(x2, y2)
                g.DrawLine(StylePen, p1_i18, p2_i18)
            Next 'Lignes style droit
            ' The SD cross later uses this entry's start point without the +3, so the cross sits 3
            ' units above where the orange line starts.
            x1 = StStSt(6).x1
            y1 = StStSt(6).y1
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0 + 3
            Dim p1_i6 As New PointF(x1, y1)
            x2 = StStSt(6).x2
            y2 = StStSt(6).y2
            x2 = x2 * A4 + O
            y2 = y2 * -A4 + Y0 + 3
            Dim p2_i6 As New PointF(x2, y2)
            g.DrawLine(StylePen5, p1_i6, p2_i6)
            x1 = StStSt(5).x1
            y1 = StStSt(5).y1
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            g.DrawString("Table", New Font("Arial", 8), Brushes.Red, x1, y1 + 5)
            ' Entry 7 is labelled nord, and entry 8 sud, when FlagHemiNord is set and
            ' flagMatinSoir is false, or when FlagHemiSud is set and flagMatinSoir is true.
            ' Otherwise the names swap. The values come from x2 of entries 7 and 8.
            If FlagHemiNord Then
                If flagMatinSoir = False Then
                    x1 = StStSt(7).x1
                    y1 = StStSt(7).y1
                    x1 = x1 * A4 + O + 5
                    y1 = y1 * -A4 + Y0
                    lg = Len("Côté nord = 0.0000")
                    g.DrawString("Côté nord = " & Format(StStSt(7).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - (lg * 3), stringFormat)
                    x1 = StStSt(8).x1
                    y1 = StStSt(8).y1
                    x1 = x1 * A4 + O + 5
                    y1 = y1 * -A4 + Y0
                    lg = Len("Côté sud = 0.0000")
                    g.DrawString("Côté sud = " & Format(StStSt(8).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - (lg * 3), stringFormat)
                End If
                If flagMatinSoir Then
                    x1 = StStSt(7).x1
                    y1 = StStSt(7).y1
                    x1 = x1 * A4 + O + 5
                    y1 = y1 * -A4 + Y0
                    lg = Len("Côté sud = 0.0000")
                    g.DrawString("Côté sud = " & Format(StStSt(7).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - (lg * 3), stringFormat)
                    x1 = StStSt(8).x1
                    y1 = StStSt(8).y1
                    x1 = x1 * A4 + O + 5
                    y1 = y1 * -A4 + Y0
                    lg = Len("Côté nord = 0.0000")
                    g.DrawString("Côté nord = " & Format(StStSt(8).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - (lg * 3), stringFormat)
                End If
            End If
            If FlagHemiSud Then
                If flagMatinSoir = False Then
                    x1 = StStSt(7).x1
                    y1 = StStSt(7).y1
                    x1 = x1 * A4 + O + 5
                    y1 = y1 * -A4 + Y0
                    lg = Len("Côté sud = 0.0000")
                    g.DrawString("Côté sud = " & Format(StStSt(7).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - (lg * 3), stringFormat)
                    x1 = StStSt(8).x1
                    y1 = StStSt(8).y1
                    x1 = x1 * A4 + O + 5
                    y1 = y1 * -A4 + Y0
                    lg = Len("Côté nord = 0.0000")
                    g.DrawString("Côté nord = " & Format(StStSt(8).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - (lg * 3), stringFormat)
                End If
                If flagMatinSoir Then
                    x1 = StStSt(7).x1
                    y1 = StStSt(7).y1
                    x1 = x1 * A4 + O + 5
                    y1 = y1 * -A4 + Y0
                    lg = Len("Côté nord = 0.0000")
                    g.DrawString("Côté nord = " & Format(StStSt(7).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - (lg * 3), stringFormat)
                    x1 = StStSt(8).x1
                    y1 = StStSt(8).y1
                    x1 = x1 * A4 + O + 5
                    y1 = y1 * -A4 + Y0
                    lg = Len("Côté sud = 0.0000")
                    g.DrawString("Côté sud = " & Format(StStSt(8).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - (lg * 3), stringFormat)
                End If
            End If
            ' The label moves 5 units up and then a further 1.3 line heights. Its 14 characters
            ' shift it 42 units left.
            x1 = StStSt(9).x1
            y1 = StStSt(9).y1
            x1 = x1 * A4 + O + 5
            y1 = y1 * -A4 + Y0 - 5
            lg = Len("Style = 0.0000")
            g.DrawString("Style = " & Format(StStSt(9).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1 - (lg * 3), y1 - CSng(HauteurChaine * 1.3))
            ' Twenty-two characters shift the sub-stylar label 66 units left.
            x1 = StStSt(10).x1
            y1 = StStSt(10).y1
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            lg = Len("Sous stylaire = 0.0000")
            g.DrawString("Sous stylaire = " & Format(StStSt(10).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1 - (lg * 3), y1 - CSng(HauteurChaine * 1.3))
            ' lg is not recomputed, so it still holds 22 from the sub-stylar label. The vertical
            ' orange label is therefore raised by 66 units.
            x1 = StStSt(11).x1
            y1 = StStSt(11).y1
            x1 = x1 * A4 + O + 5
            y1 = y1 * -A4 + Y0
            g.DrawString("Style droit = " & Format(StStSt(11).x2, "0.0000"), New Font("Arial", 8), Brushes.Orange, x1, y1 - (lg * 3), stringFormat)
            'Points cadre
            x1 = StStSt(12).x1
            ' Frame values are shifted 18 units left (6 characters). Entries 12 and 13 print 2.5
            ' line heights above their anchor, and 14 and 15 print one line height below.
            y1 = StStSt(12).y1
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            lg = Len("0.0000")
            g.DrawString(Format(StStSt(12).x2, "0.0000"), New Font("Arial", 8), Brushes.Orange, x1 - (lg * 3), y1 - CSng(HauteurChaine * 2.5))
            x1 = StStSt(13).x1
            y1 = StStSt(13).y1
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            lg = Len("0.0000")
            g.DrawString(Format(StStSt(13).x2, "0.0000"), New Font("Arial", 8), Brushes.Orange, x1 - (lg * 3), y1 - CSng(HauteurChaine * 2.5))
            x1 = StStSt(14).x1
            y1 = StStSt(14).y1
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            lg = Len("0.0000")
            g.DrawString(Format(StStSt(14).x2, "0.0000"), New Font("Arial", 8), Brushes.Orange, x1 - (lg * 3), y1 + HauteurChaine)
            x1 = StStSt(15).x1
            y1 = StStSt(15).y1
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            lg = Len("0.0000")
            g.DrawString(Format(StStSt(15).x2, "0.0000"), New Font("Arial", 8), Brushes.Orange, x1 - (lg * 3), y1 + HauteurChaine)
            'Echancrure
            For i = 16 To 19
                ' The notch outline uses entries 16–19 with the 1 px black pen.
                x1 = StStSt(i).x1
                y1 = StStSt(i).y1
                x1 = x1 * A4 + O
                y1 = y1 * -A4 + Y0
                Dim p1_i18 As New PointF(x1, y1)
                x2 = StStSt(i).x2
                y2 = StStSt(i).y2
                x2 = x2 * A4 + O
                y2 = y2 * -A4 + Y0
                Dim p2_i18 As New PointF(x2, y2)
                g.DrawLine(StylePen, p1_i18, p2_i18)
            Next
            ' The vertical lime caption starts 1.5 line heights left of the entry 20 anchor.
            x1 = StStSt(20).x1
            y1 = StStSt(20).y1
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            g.DrawString("Echancrure", New Font("Arial", 8), Brushes.Lime, x1 - CSng(HauteurChaine * 1.5), y1, stringFormat)
            'Point SD
            x1 = StStSt(6).x1
            ' Here the SD cross is centred on the start point of entry 6, not on an end point as
            ' in the truncated layout.
            y1 = StStSt(6).y1
            x1 = x1 * A4 + O
            y1 = y1 * -A4 + Y0
            Dim p_SD3 As New PointF(x1 - 12, y1)
            Dim p_SD4 As New PointF(x1 + 12, y1)
            Dim p_SD5 As New PointF(x1, y1 - 12)
            Dim p_SD6 As New PointF(x1, y1 + 12)
            g.DrawLine(StylePen2, p_SD3, p_SD4)
            g.DrawLine(StylePen2, p_SD5, p_SD6)
            g.DrawString("SD", New Font("Arial", 8), Brushes.Black, x1, y1 + 3)
            g.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, HauteurChaine * 2, hPage - HauteurChaine * 4)
        End If
        ' Runs after every printed page, whichever style kind was drawn. HasMorePages is never
        ' set, so printing stops after this one page.
        picStyle.Focus()
        Me.BringToFront()
    End Sub

End Class
