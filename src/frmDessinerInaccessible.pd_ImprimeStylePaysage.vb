' Prints one page showing the style drawing of an inaccessible-centre dial, turned a quarter turn
' so that it lies along the paper; it runs as the PrintPage handler of a print job. It first
' derives the scale A4 and the offsets Va and Vb from the drawing extents minX..maxY and the paper
' size. It then maps each needed entry of the StStSt array through the same step (scale, flip,
' rotate, offset) before drawing it. flagStyleTronqué and flagStyleGrandeLargeur choose which
' index layout of StStSt is read, and FlagHemiNord, FlagHemiSud and flagMatinSoir choose which
' side labels go where. StStSt must already hold every index a chosen layout reads, and
' HasMorePages is never set, so a single page is printed.
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    'Impression Style Paysage
    Private Sub pd_ImprimeStylePaysage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim gr As Graphics = ev.Graphics

        'mise en place des feuilles A4
        Dim ii As Integer
        ' X and Y hold a point after scaling by A4 with y flipped; x1, y1, x2 and y2 are first
        ' loaded with drawing coordinates and then overwritten in place with page positions.
        Dim X, Y As Single
        Dim x1, y1, x2, y2 As Single    'coordonnees en cm sur la feuille A4
        Dim Va, Vb As Single

        ' RightMargin and TopMargin hold the full paper width and height from PaperSize, in
        ' hundredths of an inch, not margins; every position below is measured from the page's
        ' top-left corner.
        Dim RightMargin As Single = ev.PageSettings.PaperSize.Width
        Dim TopMargin As Single = ev.PageSettings.PaperSize.Height

        Dim myFont As New Font("Arial", 8)
        ' MyY is one line height of 8-point Arial on the printer graphics. It is the spacing unit
        ' for the header columns, the label offsets and the reserved width computed below.
        Dim MyY As Single = myFont.GetHeight(gr)

        Dim n, m As Single
        ' largeurZoom first holds the width taken off the paper width before the scale is
        ' computed; further down it is reused as a rough text width for placing labels.
        Dim largeurZoom, C8, C7 As Single   'largeurZoom représente la largeur (en cm) du dessin sur la feuille imprimée

        ' m is the drawing's height-to-width ratio and n is the paper's height-to-width ratio;
        ' together they select the band and set the scale below.
        m = (maxY - minY) / (maxX - minX)       'rapport hauteur/largeur du cadran
        n = TopMargin / RightMargin

        ' Two bands set the reserved width, and both give 16 * MyY at m = 0.7071, so the reserve
        ' has no jump at the boundary. When m exceeds 1 neither block runs: A4 keeps the value it
        ' already held, and Va and Vb stay at 0.
        If m <= 1 And m >= 0.7071 Then

            C7 = 34.141346                      'C7=14/(2-Racine(2)) de manière à ce que : largeurZoom(m=1)=0.7071, largeurZoom(m=2)=2
            ' Worked value: at m = 1 the term 34.141346 * 0.2929 is about 10, so largeurZoom is
            ' about 26 * MyY; at m = 0.7071 it is 16 * MyY.
            largeurZoom = MyY * (16 + C7 * (m - 0.7071))
            ' A4 is page units per drawing unit: the paper width less the reserve, times n,
            ' divided by the drawing width. For example, W = 800, H = 1100 (n = 1.375), MyY = 12
            ' and m = 1 give largeurZoom = 312, and a drawing 20 wide then gives A4 = 488 * 1.375
            ' / 20 ≈ 33.6. A4 is not a local, so the new scale outlives this call.
            A4 = (RightMargin - largeurZoom) / ((maxX - minX) / n)

            ' After the rotation below, a drawing y lands at Va + y * A4, so the middle of the y
            ' range, (maxY + minY) / 2, lands at RightMargin / 2 - 0.6 * MyY.
            Va = (RightMargin / 2 - MyY * 0.6 - ((maxY + minY) / 2) * A4)
            ' A drawing x lands at Vb + x * A4, so x running from 0 to (maxX - minX) spans a band
            ' centred at TopMargin / 2 + 4 * MyY.
            Vb = (TopMargin / 2 - ((maxX - minX) / 2) * A4 + (MyY * 4))

        End If

        If m < 0.7071 Then

            C8 = 20.484808                      'C8 = 14 - C7*(2-1.4142)
            ' For flatter drawings the reserve shrinks as m falls: m = 0 gives 16 - 20.484808 *
            ' 0.7071 ≈ 1.52, about 1.5 * MyY, which leaves nearly the full width for the drawing.
            largeurZoom = MyY * (16 - C8 * (0.7071 - m))
            A4 = (RightMargin - largeurZoom) / ((maxX - minX) / n)

            Va = (RightMargin / 2 - MyY * 0.6 - ((maxY + minY) / 2) * A4)
            ' Same horizontal placement as in the band above, but the x band is centred 2 lines
            ' below mid-height instead of 4.
            Vb = (TopMargin / 2 - ((maxX - minX) / 2) * A4 + (MyY * 2))

        End If

        ' Pen3 draws the heavy red segment StStSt(0) in both layouts, PenN the thin segments, PenE
        ' the crosses marking SD, and Pen5 the orange side line of the wide-style layout.
        Dim PenN As New Pen(Color.Black, 1)         'epaisseur du trait de l'aiguille de style
        Dim PenE As New Pen(Color.Black, 2)         'epaisseur des croix de reperes
        Dim Pen3 As New Pen(Color.Red, 3)           'Style tronque
        Dim Pen4 As New Pen(Color.Cyan, 1)
        Dim Pen5 As New Pen(Color.Orange, 1)

        ' DirectionVertical turns text a quarter turn so it runs down the page, parallel to the
        ' rotated drawing; labels drawn without strFormat stay horizontal.
        Dim strFormat As New StringFormat With {
             .FormatFlags = StringFormatFlags.DirectionVertical
         }

        'Nom du lieu dit
        gr.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, RightMargin - (MyY * 3), MyY * 2, strFormat)

        'lbllatitude, lbllongitude, lbldeclinaison
        gr.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, RightMargin - (MyY * 4), MyY * 2, strFormat)

        ' The header lines are vertical columns stepped in from the right edge by 3, 4 and 5 line
        ' heights, all starting 2 lines from the top. If both style flags are set, the two
        ' subtitles are drawn into the same column.
        If flagStyleTronqué = True Then
            gr.DrawString("Cadran à centre inaccessible __ Style tronqué.", New Font("Arial", 8), Brushes.Black, RightMargin - (MyY * 5), MyY * 2, strFormat)
        End If

        If flagStyleGrandeLargeur Then
            gr.DrawString("Cadran à centre inaccessible __ Style de grande largeur.", New Font("Arial", 8), Brushes.Black, RightMargin - (MyY * 5), MyY * 2, strFormat)
        End If

        'Style tronqué

        If flagStyleTronqué Then

            'Grossissement du gros trait rouge = Style tronqué 
            x1 = StStSt(0).x1
            ' Every point goes through the same mapping: scale by A4 with y flipped, then rotate
            ' by -PI/2 and add Va and Vb. Since cos(-PI/2) is about 0 and sin(-PI/2) is -1, this
            ' reduces to page x = Va + y * A4 and page y = Vb + x * A4. For example, with A4 = 10
            ' the point (2, 3) gives X = 20 and Y = -30, so page x = Va + 30 and page y = Vb + 20.
            y1 = StStSt(0).y1
            X = x1 * A4
            Y = y1 * -A4
            ' The extra - 2 shifts this heavy red segment 2 units left of the mapped position; the
            ' thin segments in the loop below get no shift in this layout.
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va - 2
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            Dim p1 As New PointF(x1, y1)
            x2 = StStSt(0).x2
            y2 = StStSt(0).y2
            X = x2 * A4
            Y = y2 * -A4
            x2 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va - 2
            y2 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            Dim p2 As New PointF(x2, y2)
            gr.DrawLine(Pen3, p1, p2)

            ' Segments 1 to 4 are drawn as thin black lines, with both ends mapped the same way.
            For ii = 1 To 4

                x1 = StStSt(ii).x1
                y1 = StStSt(ii).y1
                X = x1 * A4
                Y = y1 * -A4
                x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
                y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                Dim p1b As New PointF(x1, y1)

                x2 = StStSt(ii).x2
                y2 = StStSt(ii).y2
                X = x2 * A4
                Y = y2 * -A4
                x2 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
                y2 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                Dim p2b As New PointF(x2, y2)

                gr.DrawLine(PenN, p1b, p2b)

            Next

            'Texte Table
            x1 = StStSt(5).x1
            ' Index 5 only supplies the anchor for the red Table label, which is drawn vertically
            ' 5 units below the mapped point.
            y1 = StStSt(5).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            gr.DrawString("Table", New Font("Arial", 8), Brushes.Red, x1, y1 + 5, strFormat)

            ' In this layout StStSt(6).x2 is printed as a number and is not mapped: x1 and y1 give
            ' the anchor, and x2 gives the value. The label reads north when flagMatinSoir is
            ' False and south when it is True; the FlagHemiSud block reverses this pair.
            If FlagHemiNord = True Then
                'Côté nord
                x1 = StStSt(6).x1
                y1 = StStSt(6).y1
                X = x1 * A4
                Y = y1 * -A4
                x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va

                y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb

                ' largeurZoom is reused here as a rough text width: 18 characters times 2.75 gives
                ' 49.5 units, so the horizontal label ends near the anchor and sits one line above
                ' it.
                largeurZoom = Len("Côté nord = 0.0000") * 2.75
                If flagMatinSoir = False Then gr.DrawString("Côté nord = " & Format(StStSt(6).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x1 - largeurZoom, y1 - MyY))

                'Côté sud
                largeurZoom = Len("Côté sud = 0.0000") * 2.75
                If flagMatinSoir = True Then gr.DrawString("Côté sud = " & Format(StStSt(6).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x1 - largeurZoom, y1 - MyY))

                'Style droit
                x1 = StStSt(7).x1
                ' Only the anchor of StStSt(7) is mapped here, for the Style droit label drawn
                ' after both hemisphere blocks. If neither hemisphere flag is set, x1 and y1 still
                ' hold the Table anchor from index 5.
                y1 = StStSt(7).y1
                X = x1 * A4
                Y = y1 * -A4
                x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
                y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            End If

            If FlagHemiSud = True Then
                'Côté sud
                x1 = StStSt(6).x1
                y1 = StStSt(6).y1
                X = x1 * A4
                Y = y1 * -A4
                x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
                y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                largeurZoom = Len("Côté sud = 0.0000") * 2.75

                If flagMatinSoir = False Then gr.DrawString("Côté sud = " & Format(StStSt(6).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x1 - largeurZoom, y1 - MyY))

                'Côté nord
                largeurZoom = Len("Côté nord = 0.0000")
                largeurZoom = Len("Côté nord = 0.0000") * 2.75
                If flagMatinSoir = True Then gr.DrawString("Côté nord = " & Format(StStSt(6).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x1 - largeurZoom, y1 - MyY))

                'Style droit
                x1 = StStSt(7).x1
                y1 = StStSt(7).y1
                X = x1 * A4
                Y = y1 * -A4
                x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
                y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb

            End If

            ' 20 characters times 2.75 places the label 55 units left of the index-7 anchor, one
            ' line above it.
            largeurZoom = Len("SSSSSSSSSSSSSSSSSSSS") * 2.75
            gr.DrawString("Style droit = " & Format(StStSt(7).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x1 - largeurZoom, y1 - MyY))

            'Style
            x1 = StStSt(8).x1
            y1 = StStSt(8).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            ' For vertical labels the width estimate is subtracted from y instead: 14 characters
            ' give 38.5 units, so the text starts that far above the anchor and runs down past it.
            largeurZoom = Len("SSSSSSSSSSSSSS") * 2.75
            gr.DrawString("Style = " & Format(StStSt(8).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - largeurZoom, strFormat)

            'Sous stylaire
            x1 = StStSt(9).x1
            y1 = StStSt(9).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            ' 22 characters give 60.5 units, a longer lead-in matching the longer Sous stylaire
            ' prefix.
            largeurZoom = Len("SSSSSSSSSSSSSSSSSSSSSS") * 2.75
            gr.DrawString("Sous stylaire = " & Format(StStSt(9).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - largeurZoom, strFormat)

            'Pied du style
            x2 = StStSt(3).x2
            ' SD is the end point of segment 3. It is marked with a cross of two 24-unit strokes
            ' drawn with the 2-unit pen, and labelled just below.
            y2 = StStSt(3).y2
            X = x2 * A4
            Y = y2 * -A4
            x2 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
            y2 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb

            Dim p5 As New PointF(x2 - 12, y2)
            Dim p6 As New PointF(x2 + 12, y2)
            Dim p7 As New PointF(x2, y2 - 12)
            Dim p8 As New PointF(x2, y2 + 12)
            gr.DrawLine(PenE, p5, p6)
            gr.DrawLine(PenE, p7, p8)

            'texte SD
            gr.DrawString("SD", New Font("Arial", 8), Brushes.Black, x2, y2 + 3, strFormat)

            'lbldistances
            gr.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, MyY, MyY * 2, strFormat)

        End If

        'Style de grande largeur
        If flagStyleGrandeLargeur Then

            'Dessin Heure répère = 12h dans le cas du style de grande largeur
            x1 = StStSt(0).x1
            ' The wide-style layout reads StStSt differently. Index 0 is again the red segment,
            ' 1-4 are thin lines and 5 is the Table anchor. Index 6 gives a side line and the SD
            ' cross, 7 and 8 the two side labels, and 9-11 the Style, Sous stylaire and Style
            ' droit labels. Indices 12-15 are bare orange values, 16-19 the hour columns and 20
            ' the Echancrure anchor.
            y1 = StStSt(0).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va - 2
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            Dim p1 As New PointF(x1, y1)
            x2 = StStSt(0).x2
            y2 = StStSt(0).y2
            X = x2 * A4
            Y = y2 * -A4
            x2 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va - 2
            y2 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            Dim p2 As New PointF(x2, y2)
            gr.DrawLine(Pen3, p1, p2)

            For ii = 1 To 4

                x1 = StStSt(ii).x1
                y1 = StStSt(ii).y1
                X = x1 * A4
                Y = y1 * -A4
                x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
                y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                Dim p1b As New PointF(x1, y1)

                x2 = StStSt(ii).x2
                y2 = StStSt(ii).y2
                X = x2 * A4
                Y = y2 * -A4
                ' Only the end of each thin segment takes the 2-unit left shift here, so its start
                ' and end are offset differently.
                x2 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va - 2
                y2 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                Dim p2b As New PointF(x2, y2)

                gr.DrawLine(PenN, p1b, p2b)

            Next

            'Trait des côtés nord et sud
            x1 = StStSt(6).x1
            ' Unlike the truncated layout, StStSt(6).x2 and y2 are mapped here as a coordinate,
            ' giving the orange side line whose end takes the 2-unit shift.
            y1 = StStSt(6).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            Dim p1c As New PointF(x1, y1)
            x2 = StStSt(6).x2
            y2 = StStSt(6).y2
            X = x2 * A4
            Y = y2 * -A4
            x2 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va - 2
            y2 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            Dim p2c As New PointF(x2, y2)
            gr.DrawLine(Pen5, p1c, p2c)

            'Texte Table
            x1 = StStSt(5).x1
            y1 = StStSt(5).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            gr.DrawString("Table", New Font("Arial", 8), Brushes.Red, x1, y1 + 5, strFormat)

            ' Indices 7 and 8 each carry their own anchor and value. In the northern hemisphere,
            ' flagMatinSoir False labels 7 as north and 8 as south; True swaps the words but keeps
            ' the indices.
            If FlagHemiNord = True Then
                If flagMatinSoir = False Then
                    'Côté nord
                    x1 = StStSt(7).x1
                    y1 = StStSt(7).y1
                    X = x1 * A4
                    Y = y1 * -A4
                    x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
                    y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                    largeurZoom = Len("Côté nord = 0.0000") * 2.75
                    gr.DrawString("Côté nord = " & Format(StStSt(7).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x1 - largeurZoom, y1 - MyY))

                    'Côté sud
                    x1 = StStSt(8).x1
                    y1 = StStSt(8).y1
                    X = x1 * A4
                    Y = y1 * -A4
                    x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
                    y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                    largeurZoom = Len("Côté sud = 0.0000") * 2.75
                    gr.DrawString("Côté sud = " & Format(StStSt(8).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x1 - largeurZoom, y1 - MyY))

                End If

                If flagMatinSoir = True Then
                    'Côté sud
                    x1 = StStSt(7).x1
                    y1 = StStSt(7).y1
                    X = x1 * A4
                    Y = y1 * -A4
                    x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
                    y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                    largeurZoom = Len("Côté sud = 0.0000") * 2.75
                    gr.DrawString("Côté sud = " & Format(StStSt(7).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x1 - largeurZoom, y1 - MyY))

                    'Côté nord
                    x1 = StStSt(8).x1
                    y1 = StStSt(8).y1
                    X = x1 * A4
                    Y = y1 * -A4
                    x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
                    y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                    largeurZoom = Len("Côté nord = 0.0000") * 2.75
                    gr.DrawString("Côté nord = " & Format(StStSt(8).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x1 - largeurZoom, y1 - MyY))
                End If

            End If

            ' Mirrors the northern block with the words reversed: with flagMatinSoir False, index
            ' 7 reads south and 8 reads north.
            If FlagHemiSud = True Then

                If flagMatinSoir = False Then
                    'Côté sud
                    x1 = StStSt(7).x1
                    y1 = StStSt(7).y1
                    X = x1 * A4
                    Y = y1 * -A4
                    x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
                    y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                    largeurZoom = Len("Côté sud = 0.0000") * 2.75
                    gr.DrawString("Côté sud = " & Format(StStSt(7).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x1 - largeurZoom, y1 - MyY))

                    'Côté nord
                    x1 = StStSt(8).x1
                    y1 = StStSt(8).y1
                    X = x1 * A4
                    Y = y1 * -A4
                    x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
                    y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                    largeurZoom = Len("Côté nord = 0.0000") * 2.75
                    gr.DrawString("Côté nord = " & Format(StStSt(8).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x1 - largeurZoom, y1 - MyY))
                End If

                If flagMatinSoir = True Then
                    'Côté nord
                    x1 = StStSt(7).x1
                    y1 = StStSt(7).y1
                    X = x1 * A4
                    Y = y1 * -A4
                    x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
                    y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                    largeurZoom = Len("Côté nord = 0.0000") * 2.75
                    gr.DrawString("Côté nord = " & Format(StStSt(7).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x1 - largeurZoom, y1 - MyY))

                    'Côté sud
                    x1 = StStSt(8).x1
                    y1 = StStSt(8).y1
                    X = x1 * A4
                    Y = y1 * -A4
                    x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
                    y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                    largeurZoom = Len("Côté sud = 0.0000") * 2.75
                    gr.DrawString("Côté sud = " & Format(StStSt(8).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, New PointF(x1 - largeurZoom, y1 - MyY))
                End If

            End If

            'Style
            x1 = StStSt(9).x1
            ' Indices 9 and 10 are drawn vertically, starting 38.5 and 60.5 units above their
            ' anchors, as in the truncated layout; only the indices differ.
            y1 = StStSt(9).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            largeurZoom = Len("SSSSSSSSSSSSSS") * 2.75
            gr.DrawString("Style = " & Format(StStSt(9).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - largeurZoom, strFormat)

            'Sous stylaire
            x1 = StStSt(10).x1
            y1 = StStSt(10).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            largeurZoom = Len("SSSSSSSSSSSSSSSSSSSSSS") * 2.75
            gr.DrawString("Sous stylaire = " & Format(StStSt(10).x2, "0.0000"), New Font("Arial", 8), Brushes.Black, x1, y1 - largeurZoom, strFormat)

            'Style droit
            x1 = StStSt(11).x1
            y1 = StStSt(11).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            ' Style droit is drawn horizontally in orange, 55 units left of its anchor and level
            ' with it rather than one line above.
            largeurZoom = Len("SSSSSSSSSSSSSSSSSSSS") * 2.75
            gr.DrawString("Style droit = " & Format(StStSt(11).x2, "0.0000"), New Font("Arial", 8), Brushes.Orange, New PointF(x1 - largeurZoom, y1))

            'x1-x2 vecteur horizontal SSSnord : gauche vers droite
            x1 = StStSt(12).x1
            y1 = StStSt(12).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            ' Len alone gives 6 here, without the 2.75 factor, so this value sits MyY - 6 units
            ' right of its anchor; the east value below uses the same shift, one line higher.
            largeurZoom = Len("0.0000")
            gr.DrawString(Format(StStSt(12).x2, "0.0000"), New Font("Arial", 8), Brushes.Orange, x1 - largeurZoom + MyY, y1, strFormat)

            'Côté horizontal est 
            x1 = StStSt(13).x1
            y1 = StStSt(13).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            largeurZoom = Len("0.0000")
            gr.DrawString(Format(StStSt(13).x2, "0.0000"), New Font("Arial", 8), Brushes.Orange, x1 - largeurZoom + MyY, y1 - MyY, strFormat)

            'Côté horizontal ouest
            x1 = StStSt(14).x1
            y1 = StStSt(14).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            ' The west value and the index-15 value are placed MyY + 6 units left of their anchors
            ' and one line above, on the opposite side from the index-12 and east values.
            largeurZoom = Len("0.0000")
            gr.DrawString(Format(StStSt(14).x2, "0.0000"), New Font("Arial", 8), Brushes.Orange, x1 - largeurZoom - MyY, y1 - MyY, strFormat)

            'Côté du stylaire le plus grand soit x2-y2
            x1 = StStSt(15).x1
            y1 = StStSt(15).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            largeurZoom = Len("0.0000")
            gr.DrawString(Format(StStSt(15).x2, "0.0000"), New Font("Arial", 8), Brushes.Orange, x1 - largeurZoom - MyY, y1 - MyY, strFormat)

            'Colonnes des heures espacement 1cm
            For ii = 16 To 19

                ' Hour columns 16 to 19 take the 2-unit left shift at both ends, unlike segments
                ' 1-4, whose start is not shifted.
                x1 = StStSt(ii).x1
                y1 = StStSt(ii).y1
                X = x1 * A4
                Y = y1 * -A4
                x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va - 2
                y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                Dim p1a As New PointF(x1, y1)

                x2 = StStSt(ii).x2
                y2 = StStSt(ii).y2
                X = x2 * A4
                Y = y2 * -A4
                x2 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va - 2
                y2 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
                Dim p2a As New PointF(x2, y2)

                gr.DrawLine(PenN, p1a, p2a)
            Next

            'Echancrure espacement 2 cm 
            x1 = StStSt(20).x1
            y1 = StStSt(20).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va - 2
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            ' 10 characters times 6.2 puts the horizontal lime label 62 units left of the index-20
            ' anchor, one line above it.
            largeurZoom = Len("Echancrure") * 6.2
            gr.DrawString("Echancrure", New Font("Arial", 8), Brushes.Lime, x1 - largeurZoom, y1 - MyY)

            'SD
            x1 = StStSt(6).x1
            y1 = StStSt(6).y1
            X = x1 * A4
            Y = y1 * -A4
            x1 = X * Math.Cos(-Math.PI / 2) + Y * Math.Sin(-Math.PI / 2) + Va
            y1 = -X * Math.Sin(-Math.PI / 2) + Y * Math.Cos(-Math.PI / 2) + Vb
            ' The SD cross uses the start point of index 6, where the orange side line begins; its
            ' vertical label is set 1.3 lines to the left.
            Dim p9 As New PointF(x1 - 12, y1)
            Dim p10 As New PointF(x1 + 12, y1)
            Dim p11 As New PointF(x1, y1 - 12)
            Dim p12 As New PointF(x1, y1 + 12)
            gr.DrawLine(PenE, p9, p10)
            gr.DrawLine(PenE, p11, p12)
            gr.DrawString("SD", New Font("Arial", 8), Brushes.Black, x1 - (MyY * 1.3), y1 + 2, strFormat)

            'lbldistances
            gr.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, MyY, MyY * 2, strFormat)

        End If


        'réaffichage de frmDessiner
        picStyle.Focus()
        ' After the page has been drawn, focus is given back to picStyle and the form is brought
        ' to the front again.
        Me.BringToFront()

    End Sub

End Class
