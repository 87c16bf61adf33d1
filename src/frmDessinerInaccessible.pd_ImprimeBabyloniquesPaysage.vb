' Handles a PrintPage event by drawing the Babylonian-hours sundial in landscape on a single
' sheet. It picks a scale A4 and two offsets from the table size and the paper size. Every model
' point then goes through the same mapping: scale it, flip the sign of y, turn it a quarter turn
' and add the offsets, so model x runs down the page and model y runs across it. Text uses
' vertical direction so it reads in the turned orientation, and the header columns step in from
' the right edge one font height apart. The drawing order is table outline, optional hour grid,
' the 26 Babylonian hour lines, optional season curves, the style and its foot, and then the
' titles, all read from arrays, bounds and flags filled before printing.
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

#Region "Impression"

#Region "Cadran - Paysage"
    Private Sub pd_ImprimeBabyloniquesPaysage(ByVal sender As Object,
    ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Const FirstMargin As Integer = 60

        'variables pour le nombre de digit de la ligne
        Dim Nlength As Integer
        Dim realx As Single
        Dim realy As Single
        Dim x1, y1, x2, y2 As Single
        'Declarations
        Dim toGraphic As Graphics = ev.Graphics
        Const Rad = Math.PI / 180
        Const Deg = 180 / Math.PI
        Dim x, y As Single
        Dim toAngle As Single
        Dim Heure1, Heure2 As Single
        Dim R1, R2 As Single
        Dim Span1 As Single
        Dim minx1, miny1, maxx1, maxy1 As Single
        Dim ScaleA, ScaleB As Single
        Dim typefont As New Font("Arial", 8)
        Dim HeightFont As Single
        ' The height of the 8-point Arial font on the printer graphics sets the spacing of the
        ' text columns and is also subtracted from the vertical offset below.
        HeightFont = typefont.GetHeight(toGraphic)
        Dim deltaX, deltaY As Single
        Dim Heights As Single
        Dim Larges As Single
        Dim AspectRatio As Single
        ' The table's height-to-width ratio is compared with the paper's width-to-height ratio to
        ' choose how much of the sheet the dial may use.
        AspectRatio = HauteurTable / LargeurTable
        Dim AspectRatioPage As Single
        Dim IAspectRatioPage As Single
        Dim AspectRatioPage1 As Single
        Dim AspectRatioPage2 As Single
        Dim unitCadran As Single
        Dim cadran As Single
        Dim ajoutY As Single = 0
        Dim ajoutX As Single = 0

        ' PaperSize dimensions are in hundredths of an inch, which matches the default unit of a
        ' printing Graphics, so the values below are used directly as drawing coordinates.
        Dim A4ImprX As Single = ev.PageSettings.PaperSize.Width
        Dim A4ImprY As Single = ev.PageSettings.PaperSize.Height

        AspectRatioPage = A4ImprX / A4ImprY
        IAspectRatioPage = A4ImprY / A4ImprX
        unitCadran = A4ImprY / A4ImprX / HauteurTable

        ' Case for AspectRatio at or above the paper's width/height ratio: A4 = A4ImprY / (H ×
        ' (1 + 1/1.3)). For example, A4ImprY 1169 and HauteurTable 100 give 1169 / 176.9 ≈ 6.61
        ' page units per model unit.
        If AspectRatio >= AspectRatioPage Then
            cadran = 1.3333334
            A4 = A4ImprY / (HauteurTable + (HauteurTable / 1.3))
            ' After the quarter turn, model y becomes page x, so ajoutY centres the scaled y
            ' midpoint on half the paper width. ajoutX centres the x midpoint on half the paper
            ' height and raises it by one font height.
            ajoutY = A4ImprX / 2 - (maxY + minY) / 2 * A4
            ajoutX = A4ImprY / 2 - (maxX + minX) / 2 * A4 - HeightFont
        End If
        ' For narrower tables, the divisor shrinks as the ratio falls. With paper 827×1169 (ratio
        ' ≈0.707) and AspectRatio 0.5, cadran = 0.3 + 0.25/0.457 ≈ 0.847, so A4 = 1169/(100+118.1)
        ' ≈ 5.36 for HauteurTable 100. At AspectRatio equal to the paper ratio, cadran is exactly
        ' 1.3, which matches the branch above.
        If AspectRatio < AspectRatioPage Then
            AspectRatioPage1 = 1 / (AspectRatioPage - 0.25)
            cadran = 0.3 + (AspectRatio - 0.25) * AspectRatioPage1
            A4 = A4ImprY / (HauteurTable + (HauteurTable / cadran))
            ajoutY = A4ImprX / 2 - (maxY + minY) / 2 * A4
            ajoutX = A4ImprY / 2 - (maxX + minX) / 2 * A4 - HeightFont
        End If

        Dim GreyPen As New Pen(Color.Gray, 0.5F)
        Dim Grey1Pen As New Pen(Color.Gray, 1.0F)
        Dim BlackPen As New Pen(Color.Black, 1.0F)
        Dim Black2Pen As New Pen(Color.Black, 2.5F)
        Dim bluePen As New Pen(Color.Turquoise, 1.0F)
        Dim redPen As New Pen(Color.Red, 1.0F)
        Dim limePen As New Pen(Color.Lime, 1.0F)
        Dim formatVertical As New System.Drawing.StringFormat
        formatVertical.FormatFlags = StringFormatFlags.DirectionVertical
        ' Header lines are vertical columns near the right edge. The place name sits 3 font
        ' heights in, the coordinates 4, the style option 5 and the time basis 6, all starting two
        ' font heights from the top.
        toGraphic.DrawString(
            frmParamCadran.txtLieuDit.Text,
            New Font("Arial", 9),
            Brushes.Black,
            A4ImprX - HeightFont * 3, HeightFont * 2,
            formatVertical
        )

        toGraphic.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text,
               New Font("Arial", 8),
               Brushes.Black,
               A4ImprX - HeightFont * 4, HeightFont * 2,
               formatVertical
               )
        ' The three style options write to the same column, so only one text is expected to be
        ' present.
        If frmCentreInaccessible.optStyleDroit.Checked Then
            toGraphic.DrawString("Hauteur du style droit:  " & frmCentreInaccessible.txtDimStyleDroit.Text &
                                 "  __  Option: Style conique", New Font("Arial", 8), Brushes.Black,
                         A4ImprX - HeightFont * 5, HeightFont * 2, formatVertical)
        End If

        If frmCentreInaccessible.optStyleTronqué.Checked Then
            toGraphic.DrawString("Hauteur du style droit:  " & frmCentreInaccessible.txtDimStyleDroit.Text &
                                 "  __  Option: Style tronqué", New Font("Arial", 8), Brushes.Black,
                         A4ImprX - HeightFont * 5, HeightFont * 2, formatVertical)
        End If

        If frmCentreInaccessible.optStyleMaxi.Checked Then
            toGraphic.DrawString("Hauteur du style droit:  " & frmCentreInaccessible.txtDimStyleDroit.Text &
                                 "  __  Option: Style grande largeur", New Font("Arial", 8), Brushes.Black,
                         A4ImprX - HeightFont * 5, HeightFont * 2, formatVertical)
        End If

        If frmCentreInaccessible.optHeureLocale.Checked Then
            toGraphic.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue,
                     A4ImprX - HeightFont * 6, HeightFont * 2, formatVertical)
        End If
        If frmCentreInaccessible.optHeureGreenwich.Checked Then
            toGraphic.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue,
                         A4ImprX - HeightFont * 6, HeightFont * 2, formatVertical)
        End If

        x1 = 0
        y1 = 0
        x2 = 0
        y2 = 0
        Dim i As Integer
        ' Table outline: each DssTB entry from 0 to upDssTB inclusive is one segment drawn with
        ' the thick black pen.
        For i = 0 To upDssTB
            x1 = DssTB(i).x1
            y1 = DssTB(i).y1
            realx = x1 * A4
            realy = y1 * -A4
            ' With cos(−π/2) ≈ 0 and sin(−π/2) = −1, this reduces to page x = model y × A4 +
            ' ajoutY and page y = model x × A4 + ajoutX. For example, the model point (10, 5) with
            ' A4 6.61 lands at (33.05 + ajoutY, 66.1 + ajoutX). Every later point repeats this
            ' same mapping.
            x = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
            y = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX
            Dim pt1 As New PointF(x, y)

            x2 = DssTB(i).x2
            y2 = DssTB(i).y2
            realx = x2 * A4
            realy = y2 * -A4
            x = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
            y = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX
            Dim pt2 As New PointF(x, y)
            toGraphic.DrawLine(Black2Pen, pt1, pt2)

        Next i

        If flagTrameBabyloniques = True Then

            'Heures cales
            For i = 0 To upDcliXY
                For j As Integer = 2 To 8
                    ' A Single used as a condition is True when non-zero, so an entry with either
                    ' coordinate at 0 is treated as empty and skipped.
                    If DcliXY(i, j).X Then
                        If DcliXY(i, j).Y Then
                            Dim xx, yy, ww, hh As Single
                            x1 = DcliXY(i, j).X
                            y1 = DcliXY(i, j).Y
                            realx = x1 * A4
                            realy = y1 * -A4
                            xx = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
                            yy = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX
                            ' The circle size for every column of row i comes from column 1's R,
                            ' scaled by A4, and the rectangle's corner is placed at the mapped
                            ' point.
                            ww = DcliXY(i, 1).R * A4
                            hh = DcliXY(i, 1).R * A4
                            ww = ww * Math.Cos(-Math.PI / 2) + hh * Math.Sin(-Math.PI / 2)
                            hh = hh
                            Dim mkCircle As New RectangleF(xx, yy, ww, hh)
                            toGraphic.DrawEllipse(GreyPen, mkCircle)
                        End If
                    End If
                Next
            Next i

            Dim HeureTaille As Single
            For i = 0 To upHeureXY
                Nlength = Len(HeureXY(i).Heure)
                ' The label is moved up 7 units per character, so a two-character hour such as
                ' "12" starts 14 units higher, and it is moved 20 units left of the mapped x3/y3
                ' point.
                HeureTaille = -7 * Nlength
                x1 = HeureXY(i).x1
                y1 = HeureXY(i).y1
                realx = x1 * A4
                realy = y1 * -A4
                x = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
                y = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX
                Dim pt1 As New PointF(x, y)

                x2 = HeureXY(i).x2
                y2 = HeureXY(i).y2
                realx = x2 * A4
                realy = y2 * -A4
                x = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
                y = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX
                Dim pt2 As New PointF(x, y)

                HrX = HeureXY(i).x3
                HrY = HeureXY(i).y3

                realx = HrX * A4
                realy = HrY * -A4
                HrX = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
                HrY = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX

                ' Once this line runs, it stays in effect until the end of the procedure, so
                ' errors in every later drawing call, not only in this loop, are passed over
                ' silently.
                On Error Resume Next
                toGraphic.DrawLine(Grey1Pen, pt1, pt2)
                toGraphic.DrawString(HeureXY(i).Heure,
                                     New Font("Arial", 12),
                                     Brushes.Gray,
                                     New PointF(HrX - 20, HrY + HeureTaille), formatVertical)

            Next i
        End If

        '****************************************
        'Heures Babylo
        '****************************************

        For i = 0 To 25
            ' Exactly 26 Babylonian hour lines, indices 0 to 25, are drawn whatever the array
            ' holds, so HBabylo must have at least that many rows.
            Dim xx, yy, XX1, YY1 As Single
            ' The start point is read from column 0 and the end point from column 1 of the same
            ' row.
            x1 = HBabylo(i, 0).x1
            y1 = HBabylo(i, 0).y1
            realx = x1 * A4
            realy = y1 * -A4
            xx = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
            yy = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX
            Dim pt1 As New PointF(xx, yy)

            x2 = HBabylo(i, 1).x2
            y2 = HBabylo(i, 1).y2
            realx = x2 * A4
            realy = y2 * -A4
            XX1 = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
            YY1 = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX

            Dim pt2 As New PointF(XX1, YY1)
            toGraphic.DrawLine(bluePen, pt1, pt2)

            ' The label point is the model midpoint. Taking it before mapping gives the same
            ' result as after, because the mapping is only a scale, a turn and a shift.
            HrX = (x1 + x2) / 2
            HrY = (y1 + y2) / 2

            realx = HrX * A4
            realy = HrY * -A4
            HrX = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
            HrY = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX

            toGraphic.DrawString(
                     HBabylo(i, 0).NH,
                     New Font("Arial", 9),
                     Brushes.Black,
                     New PointF(HrX - 15, HrY), formatVertical)

        Next i

        ' Season curves are polylines, each segment joining point i−1 to point i.
        If flagCleanSolsticesBabyloniques Then
            Dim xx, yy, XX1, YY1 As Single
            Dim pt2 As PointF

            'Trait de saisons: TA
            For i = 1 To upTA - 1
                ' The loop joins points 0 through upTA−1, so fewer than two points draws nothing.
                x1 = TA(i - 1).X
                y1 = TA(i - 1).Y
                realx = x1 * A4
                realy = y1 * -A4
                xx = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
                yy = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX
                Dim pt1 As New PointF(xx, yy)

                x2 = TA(i).X
                y2 = TA(i).Y
                realx = x2 * A4
                realy = y2 * -A4
                XX1 = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
                YY1 = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX
                pt2 = New PointF(XX1, YY1)
                toGraphic.DrawLine(GreyPen, pt1, pt2)
            Next i


            'Trait de saisons: TG
            For i = 1 To upTG - 1
                ' The same polyline scheme applies to TG, using points 0 through upTG−1.
                x1 = TG(i - 1).X
                y1 = TG(i - 1).Y
                realx = x1 * A4
                realy = y1 * -A4
                xx = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
                yy = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX
                Dim pt1 As New PointF(xx, yy)

                x2 = TG(i).X
                y2 = TG(i).Y
                realx = x2 * A4
                realy = y2 * -A4
                XX1 = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
                YY1 = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX

                pt2 = New PointF(XX1, YY1)
                toGraphic.DrawLine(GreyPen, pt1, pt2)
            Next i
        End If

        ' TRACE DES STYLES
        x1 = DssSty(0).x1
        ' DssSty(0) and DssSty(1) are the two ends of the style line, drawn in lime.
        y1 = DssSty(0).y1
        realx = x1 * A4
        realy = y1 * -A4
        x = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
        y = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX
        Dim pt11 As New PointF(x, y)

        x2 = DssSty(1).x1
        y2 = DssSty(1).y1
        realx = x2 * A4
        realy = y2 * -A4
        x = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
        y = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX
        Dim pt22 As New PointF(x, y)
        toGraphic.DrawLine(limePen, pt11, pt22)

        ' Entries 2 and 3 only hold label positions, with the texts in Su and No, each placed 12
        ' units left of its mapped point.
        x1 = DssSty(2).x1
        y1 = DssSty(2).y1
        realx = x1 * A4
        realy = y1 * -A4
        x = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
        y = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX
        toGraphic.DrawString(DssSty(2).Su,
                                         New Font("Arial", 8),
                                             Brushes.Lime,
                                            x - 12, y, formatVertical)

        x1 = DssSty(3).x1
        y1 = DssSty(3).y1
        realx = x1 * A4
        realy = y1 * -A4
        x = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
        y = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX
        toGraphic.DrawString(DssSty(3).No,
                                        New Font("Arial", 8),
                                            Brushes.Lime,
                                           x - 12, y, formatVertical)
        'base du style
        x1 = XSdC
        ' The foot of the style is marked by a 16-unit cross centred on the mapped XSdC/YSdC point
        ' and labelled "SD".
        y1 = YSdC
        realx = x1 * A4
        realy = y1 * -A4
        x = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
        y = CSng(-realx * Math.Sin(-Math.PI / 2) + realy * Math.Cos(-Math.PI / 2)) + ajoutX
        Dim pt111 As New PointF(x - 8, y)
        Dim pt222 As New PointF(x + 8, y)
        Dim pt1111 As New PointF(x, y - 8)
        Dim pt2222 As New PointF(x, y + 8)
        toGraphic.DrawLine(BlackPen, pt111, pt222)
        toGraphic.DrawLine(BlackPen, pt1111, pt2222)

        toGraphic.DrawString("SD", New Font("Arial", 8), Brushes.Black,
                                           New PointF(x, y), formatVertical)
        'centre de la table
        x1 = A4ImprX / 2
        y1 = minY
        realx = x1 * A4
        realy = y1 * -A4
        ' Because the cosine term is about zero, x here depends only on minY, so the title column
        ' sits 1.5 font heights left of the page x where the table's minimum y lands.
        x = CSng(realx * Math.Cos(-Math.PI / 2) + realy * Math.Sin(-Math.PI / 2)) + ajoutY
        ' x1 is reused as half the paper height. Starting 3 units up per character roughly centres
        ' the title, so 19 characters start 57 units above the middle. Nlength2 is taken from
        ' textToPrintTitre, so keep that string equal to the printed literal.
        x1 = A4ImprY / 2
        Dim textToPrintTitre As String = "Heures babyloniques"
        Dim Nlength2 As Single = Len(textToPrintTitre)
        toGraphic.DrawString("Heures babyloniques",
                             New Font("Arial", 8),
                             Brushes.Turquoise,
                             x - HeightFont * 1.5, x1 - Nlength2 * 3,
                            formatVertical)

        ' The table and distance information runs down the left edge, just over one font height
        ' in.
        toGraphic.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8),
                             Brushes.Black, HeightFont + 3, HeightFont * 2,
             formatVertical)

        ' HasMorePages is not set, so it keeps its default of False and printing ends after this
        ' page. The form then takes focus back from the print dialog.
        picBabyloniques.Focus()
        Me.BringToFront()


    End Sub

#End Region

#End Region

End Class
