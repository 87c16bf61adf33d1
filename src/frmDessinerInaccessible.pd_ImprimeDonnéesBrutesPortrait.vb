' Prints one portrait page of the sundial layout from geometry that is already computed and held
' in the form's shared arrays and flags. The handler first picks a scale A4 and an origin Xc, Yc
' so that the table's bounding box fits the paper. It then maps every stored point with x*A4+Xc
' and y*-A4+Yc, which flips y so that larger values go up the page. Drawing order sets the
' layering: header, table, frame and grid, spots or hour-angle curves, hour lines, special hour
' systems, mean-time and legal-time curves, raw data, style, SD marker and footer. Each optional
' layer has its own flag, and several layers take their colours from the hemisphere flags.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PrintPage handler that draws the whole sheet on ev.Graphics. ev.HasMorePages stays False, so
    ''' the job ends after this one page. A4, HrX and HrY are not declared here, so the scale and
    ''' the last hour-label position computed during printing remain in those shared fields
    ''' afterwards.
    ''' </summary>
    Private Sub pd_ImprimeDonnéesBrutesPortrait(sender As Object, ev As PrintPageEventArgs)
        ' The printer Graphics uses hundredths of an inch by default, the same unit as PaperSize,
        ' so paper dimensions, offsets such as Height and mapped coordinates can be added together
        ' directly.
        Dim g As Graphics = ev.Graphics
        '==============================================================
        Dim Nbc, Nbl, Nbb, a, b, c, ix, jx, LgT, v, w As Single
        Dim Ax, Ay, Bx, By, Cx, Dx, Ex, Fx As Single
        Dim LX, LgSTxt, m, n, Unitn As Integer
        Dim ref As Single
        '---------------------------------------------------------------------------------------------------------
        Dim Gris05 As New Pen(Color.FromArgb(0, 0, 255), 1)
        ' Together with Gris05 above, these seven outline pens serve columns j = 2 to 8 of DcliXY
        ' in the northern hemisphere. They run from blue at j = 2 through light blue, cyan-green,
        ' green, yellow and orange to red at j = 8.
        Dim Gris1 As New Pen(Color.FromArgb(59, 175, 255), 1)
        Dim Gris15 As New Pen(Color.FromArgb(116, 255, 226), 1)
        Dim Gris2 As New Pen(Color.FromArgb(168, 255, 173), 1)
        Dim Gris25 As New Pen(Color.FromArgb(225, 255, 114), 1)
        Dim Gris3 As New Pen(Color.FromArgb(255, 166, 56), 1)
        Dim Gris4 As New Pen(Color.FromArgb(255, 0, 0), 1)
        ' Fill brushes for the northern spots, matching the seven pens above colour for colour and
        ' in the same order.
        Dim B_Gris05 As New SolidBrush(Color.FromArgb(0, 0, 255))
        Dim B_Gris1 As New SolidBrush(Color.FromArgb(59, 175, 255))
        Dim B_Gris15 As New SolidBrush(Color.FromArgb(116, 255, 226))
        Dim B_Gris2 As New SolidBrush(Color.FromArgb(168, 255, 173))
        Dim B_Gris25 As New SolidBrush(Color.FromArgb(225, 255, 114))
        Dim B_Gris3 As New SolidBrush(Color.FromArgb(255, 166, 56))
        Dim B_Gris4 As New SolidBrush(Color.FromArgb(255, 0, 0))
        '---------------------------------------------------------------------------------------------------------
        Dim r05 As New Pen(Color.FromArgb(255, 0, 0), 1)
        ' Together with r05 above, these southern outline pens run the opposite way, from red at j
        ' = 2 to blue at j = 8.
        Dim r1 As New Pen(Color.FromArgb(255, 175, 59), 1)
        Dim r15 As New Pen(Color.FromArgb(226, 255, 116), 1)
        Dim r2 As New Pen(Color.FromArgb(173, 255, 168), 1)
        Dim r25 As New Pen(Color.FromArgb(114, 255, 225), 1)
        Dim r3 As New Pen(Color.FromArgb(56, 166, 255), 1)
        Dim r4 As New Pen(Color.FromArgb(0, 0, 255), 1)
        ' The Br brushes repeat the northern blue-to-red order. The southern fill code therefore
        ' reads them from Br4 down to Br05 to match the red-to-blue order of the r pens.
        Dim Br05 As New SolidBrush(Color.FromArgb(0, 0, 255))
        Dim Br1 As New SolidBrush(Color.FromArgb(59, 175, 255))
        Dim Br15 As New SolidBrush(Color.FromArgb(116, 255, 226))
        Dim Br2 As New SolidBrush(Color.FromArgb(168, 255, 173))
        Dim Br25 As New SolidBrush(Color.FromArgb(225, 255, 114))
        Dim Br3 As New SolidBrush(Color.FromArgb(255, 166, 56))
        Dim Br4 As New SolidBrush(Color.FromArgb(255, 0, 0))
        '--------------Proportion du cadran dans la page----------------------------------------------------
        Dim Lg_Papier As Single = ev.PageSettings.PaperSize.Width
        ' Paper size in the same units as the drawing surface. Every placement below is relative
        ' to these two values and to the table's own extent.
        Dim Ht_Papier As Single = ev.PageSettings.PaperSize.Height
        Dim Font As New Font("Arial", 8)
        ' Line height of Arial 8 on the printer surface. It is the unit for the header line
        ' spacing, the left margin (two heights), the leftward shift of the whole layout, the
        ' caption gap and the footer position.
        Dim Height As Single = Font.GetHeight(g)
        ' Rap1 is the table's width-to-height ratio and Rap2 the paper's. Comparing them tells
        ' whether height or width limits the scale. Rap3 and Rap4 are used only in the wide-table
        ' branch, where LargeurTable * Rap4 equals Rap1 / Rap2. Rap3 is positive only for paper
        ' taller than wide.
        Dim Rap1 As Single = LargeurTable / HauteurTable
        Dim Rap2 As Single = Lg_Papier / Ht_Papier
        Dim Rap3 As Single = 3 / (Ht_Papier / Lg_Papier - 1)
        Dim Rap4 As Single = Ht_Papier / Lg_Papier / HauteurTable
        Dim Xc, Yc As Single
        ' Narrow table: the scale is set by height, with a fifth of the table height added as
        ' margin. Example on 827 × 1169 paper with a 50 × 100 table: Rap1 = 0.5 ≤ Rap2 ≈ 0.707, so
        ' A4 = 1169 / 120 ≈ 9.74 and the table prints about 487 wide and 974 tall. Xc and Yc place
        ' the centre of the minX..maxX, minY..maxY box at the page centre, shifted left by one
        ' line height. Yc adds the centre term because y is negated when mapped.
        If Rap1 <= 1 And Rap1 <= Rap2 Then
            A4 = Ht_Papier / (HauteurTable + HauteurTable / 5)
            Xc = Lg_Papier / 2 - (maxX + minX) / 2 * A4 - Height
            Yc = Ht_Papier / 2 + (maxY + minY) / 2 * A4
        End If
        ' Wide table: the margin divisor is Espace = 5 - (Rap1/Rap2 - 1) * Rap3, so the wider the
        ' table relative to the paper, the larger its vertical margin. Example on 827 × 1169 paper
        ' with an 80 × 100 table: Rap1/Rap2 ≈ 1.131 and Rap3 ≈ 7.25, so Espace ≈ 4.05 and A4 =
        ' 1169 / (100 + 24.7) ≈ 9.37. With portrait paper (Rap2 below 1), this branch and the one
        ' above are complementary, so exactly one of them sets A4, Xc and Yc.
        If Rap1 > Rap2 Then
            Dim Espace As Single = 5 - (LargeurTable * Rap4 - 1) * Rap3
            A4 = Ht_Papier / (HauteurTable + HauteurTable / Espace)
            ' A width-based scale (a fifth of the width as margin) replaces the height-based one
            ' when the height-based scale is smaller, or when the table would overrun the paper
            ' width. In the example, 827 / 96 ≈ 8.61 is below 9.37 and 80 × 9.37 ≈ 750 fits within
            ' 827, so 9.37 is kept.
            If A4 < Lg_Papier / (LargeurTable + LargeurTable / 5) Or LargeurTable * A4 > Lg_Papier Then A4 = Lg_Papier / (LargeurTable + LargeurTable / 5)
            Xc = Lg_Papier / 2 - (maxX + minX) / 2 * A4 - Height
            Yc = Ht_Papier / 2 + (maxY + minY) / 2 * A4
        End If
        '-------------------------------------------------------------------------------------------
        Dim Gris05T As New Pen(Color.Gray, 0.5)
        ' Fixed-colour pens and brushes for the table, frame, grid, hour lines, special hour
        ' systems, style and markers. Widths are in page units, so 0.5 gives the finest lines and
        ' 2.5 the table edge.
        Dim Gris1T As New Pen(Color.Gray, 1)
        Dim Gris25T As New Pen(Color.Gray, 2)
        Dim noir05T As New Pen(Color.Black, 0.5)
        Dim noir1T As New Pen(Color.Black, 1)
        Dim noir25T As New Pen(Color.Black, 2.5)
        ' Orange pen for the temporary-hour lines; their labels use the matching orange system
        ' brush.
        Dim Couleur_Réflexion As New Pen(Color.Orange, 0.5)
        Dim Rouge05T As New Pen(Color.Red, 0.5)
        Dim Rouge1T As New Pen(Color.Red, 1)
        Dim MontagneT As New Pen(Color.Lime, 1)
        Dim Bleu05T As New Pen(Color.DodgerBlue, 0.5)
        Dim Bleu1T As New Pen(Color.DodgerBlue, 1)
        Dim Turquoise05T As New Pen(Color.Turquoise, 0.5)
        Dim Rose05T As New Pen(Color.Magenta, 0.5)
        Dim Rouge1B As New SolidBrush(Color.Red)
        Dim NoirB As New SolidBrush(Color.Black)
        Dim BleuB As New SolidBrush(Color.DodgerBlue)
        '-------------------------------------------------------------------------------------------
        Dim largeurDC, hauteurDC As Single
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, Height * 2, Height)
        g.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, Height * 2, Height * 2)
        If FrmCentreInaccessible.optStyleDroit.Checked Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: " & "Style conique", New Font("Arial", 8), Brushes.Black, Height * 2, Height * 3)
        If FrmCentreInaccessible.optStyleTronqué.Checked Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: " & "Style tronqué", New Font("Arial", 8), Brushes.Black, Height * 2, Height * 3)
        If FrmCentreInaccessible.optStyleMaxi.Checked Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: " & "Style grande largeur", New Font("Arial", 8), Brushes.Black, Height * 2, Height * 3)
        If FrmCentreInaccessible.optHeureLocale.Checked Then g.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue, Height * 2, Height * 4)
        If FrmCentreInaccessible.optHeureGreenwich.Checked Then g.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue, Height * 2, Height * 4)
        '------------------------Affichage de la table-----------------------------------------------
        For i = 0 To upDssTB
            ' Table outline: each DssTB entry is a segment x1,y1 → x2,y2 in layout units, mapped
            ' and drawn 2.5 wide in black. Example with A4 = 9.37, Xc = 400, Yc = 600: the point
            ' (10, 20) lands at (493.7, 412.6), and a larger y moves it higher on the page.
            ax = DssTB(i).x1
            ay = DssTB(i).y1
            ax = ax * A4 + Xc
            ay = ay * -A4 + Yc
            Dim P1 As New PointF(ax, ay)
            bx = DssTB(i).x2
            by = DssTB(i).y2
            bx = bx * A4 + Xc
            by = by * -A4 + Yc
            Dim P2 As New PointF(bx, by)
            g.DrawLine(noir25T, P1, P2)                 'Lignes de la table
        Next


        '------------------------ Affichage du cadre et de la Trame---------------------------------------
        If flagCadreTrame = True Then
            ' Frame and grid are drawn only with flagCadreTrame set. The frame is the five DssCad
            ' segments 0 to 4; the grid is every Trame segment from 0 to upTrame. Both use thin
            ' grey.
            For i = 0 To 4
                ax = DssCad(i).x1
                ay = DssCad(i).y1
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                Dim P1 As New PointF(ax, ay)
                bx = DssCad(i).x2
                by = DssCad(i).y2
                bx = bx * A4 + Xc
                by = by * -A4 + Yc
                Dim P2 As New PointF(bx, by)
                g.DrawLine(Gris05T, P1, P2)
            Next
            ' VB evaluates a For loop's end value once, so the grid loop covers the Trame entries
            ' counted when this line runs.
            Dim finTrame As Integer = upTrame
            For i = 0 To finTrame
                ax = Trame(i).Ax
                ay = Trame(i).Ay
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                Dim P1 As New PointF(ax, ay)
                bx = Trame(i).Bx
                by = Trame(i).By
                bx = bx * A4 + Xc
                by = by * -A4 + Yc
                Dim P2 As New PointF(bx, by)
                g.DrawLine(Gris05T, P1, P2)
            Next
        End If
        '------------------------ Affichage des Pastilles---------------------------------------
        If flagBaCercles = False Then
            ' Outline mode (flagBaCercles False). Each DcliXY row i keeps its spot radius in
            ' column 1 and up to seven spot positions in columns 2 to 8. An X of 0 marks an empty
            ' slot, which is skipped. The stored X,Y becomes the top-left corner of a square of
            ' side R*A4, so the circle lies right of and below that point. Example: R = 2 at A4 =
            ' 9.37 gives a circle about 18.7 units across.
            For i = 0 To upDcliXY
                For j = 2 To 8
                    If DcliXY(i, j).X <> 0 Then
                        ax = DcliXY(i, j).X
                        ay = DcliXY(i, j).Y
                        ax = ax * A4 + Xc
                        ay = ay * -A4 + Yc
                        bx = DcliXY(i, 1).R * A4
                        by = DcliXY(i, 1).R * A4
                        Dim Rect As New RectangleF(ax, ay, bx, by)
                        ' When any of the three special hour systems is on, every spot is outlined
                        ' in thin black. The colour cases below are then skipped, because their
                        ' condition needs all three flags off.
                        If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawEllipse(noir05T, Rect)                            'Cercles non remplis
                        End If
                        If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            ' Without flagColorVar every spot is red. With it, the column j alone
                            ' picks the colour, so spots in the same column share one colour
                            ' across all rows. The northern and southern hemispheres use opposite
                            ' colour orders.
                            If flagColorVar = False Then
                                g.DrawEllipse(Rouge05T, Rect)                            'Cercles non remplis
                            End If
                            If flagColorVar = True And FlagHemiNord = True Then
                                If j = 2 Then g.DrawEllipse(Gris05, Rect)
                                If j = 3 Then g.DrawEllipse(Gris1, Rect)
                                If j = 4 Then g.DrawEllipse(Gris15, Rect)
                                If j = 5 Then g.DrawEllipse(Gris2, Rect)
                                If j = 6 Then g.DrawEllipse(Gris25, Rect)
                                If j = 7 Then g.DrawEllipse(Gris3, Rect)
                                If j = 8 Then g.DrawEllipse(Gris4, Rect)
                            End If
                            If flagColorVar = True And FlagHemiSud = True Then
                                If j = 2 Then g.DrawEllipse(r05, Rect)
                                If j = 3 Then g.DrawEllipse(r1, Rect)
                                If j = 4 Then g.DrawEllipse(r15, Rect)
                                If j = 5 Then g.DrawEllipse(r2, Rect)
                                If j = 6 Then g.DrawEllipse(r25, Rect)
                                If j = 7 Then g.DrawEllipse(r3, Rect)
                                If j = 8 Then g.DrawEllipse(r4, Rect)
                            End If
                        End If
                    End If
                Next
            Next
        End If
        ' Filled spots are independent of the outline choice. With flagPastilles set, they are
        ' painted over whatever the outline or hour-angle mode drew, using the same skip,
        ' position, size and colour rules, with brushes instead of pens.
        If flagPastilles = True Then
            For i = 0 To upDcliXY
                For j = 2 To 8
                    If DcliXY(i, j).X <> 0 Then
                        ax = DcliXY(i, j).X
                        ay = DcliXY(i, j).Y
                        ax = ax * A4 + Xc
                        ay = ay * -A4 + Yc
                        bx = DcliXY(i, 1).R * A4
                        by = DcliXY(i, 1).R * A4
                        '----------------------------------------------------------------------------------------
                        If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            ' This FillEllipse overload takes x, y, width and height directly.
                            ' Those values equal the outline rectangle above, so a fill exactly
                            ' covers its outline.
                            g.FillEllipse(NoirB, ax, ay, bx, by)
                        End If
                        If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then
                                g.FillEllipse(Rouge1B, ax, ay, bx, by)
                            End If
                            If flagColorVar = True And FlagHemiNord = True Then
                                If j = 2 Then g.FillEllipse(B_Gris05, ax, ay, bx, by)
                                If j = 3 Then g.FillEllipse(B_Gris1, ax, ay, bx, by)
                                If j = 4 Then g.FillEllipse(B_Gris15, ax, ay, bx, by)
                                If j = 5 Then g.FillEllipse(B_Gris2, ax, ay, bx, by)
                                If j = 6 Then g.FillEllipse(B_Gris25, ax, ay, bx, by)
                                If j = 7 Then g.FillEllipse(B_Gris3, ax, ay, bx, by)
                                If j = 8 Then g.FillEllipse(B_Gris4, ax, ay, bx, by)
                            End If
                            If flagColorVar = True And FlagHemiSud = True Then
                                ' Br4 is red and Br05 blue, so this reversed pick paints j = 2 red
                                ' through j = 8 blue, matching the southern outline order of r05
                                ' to r4.
                                If j = 2 Then g.FillEllipse(Br4, ax, ay, bx, by)
                                If j = 3 Then g.FillEllipse(Br3, ax, ay, bx, by)
                                If j = 4 Then g.FillEllipse(Br25, ax, ay, bx, by)
                                If j = 5 Then g.FillEllipse(Br2, ax, ay, bx, by)
                                If j = 6 Then g.FillEllipse(Br15, ax, ay, bx, by)
                                If j = 7 Then g.FillEllipse(Br1, ax, ay, bx, by)
                                If j = 8 Then g.FillEllipse(Br05, ax, ay, bx, by)
                            End If
                        End If
                        '---------------------------------------------------------------------------------------------------------------------------------------------------------
                    End If
                Next
            Next
        End If
        '------------------------Affichage des Angles horaires---------------------------------------
        If flagBaCercles = True Then
            ' Hour-angle mode (flagBaCercles True) replaces spot outlines with seven point series,
            ' TA to TG. Each series is drawn as a polyline joining consecutive points from index 0
            ' to upTA - 1 (likewise for the others). No zero check is made, so every point in that
            ' range is joined. Colour follows the spot rules, with TA taking the j = 2 colour and
            ' TG the j = 8 colour.
            For i = 1 To upTA - 1
                ax = TA(i - 1).X
                ay = TA(i - 1).Y
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                Dim P1 As New PointF(ax, ay)
                bx = TA(i).X
                by = TA(i).Y
                bx = bx * A4 + Xc
                by = by * -A4 + Yc
                Dim P2 As New PointF(bx, by)
                If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                    g.DrawLine(noir05T, P1, P2)
                End If
                ' In colour mode each hour-angle series uses one fixed colour for all its
                ' segments, because the column index that varies for spots is fixed per series
                ' here.
                If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                    If flagColorVar = False Then
                        g.DrawLine(Rouge05T, P1, P2)
                    End If
                    If FlagHemiNord = True And flagColorVar = True Then
                        g.DrawLine(Gris05, P1, P2)
                    End If
                    If FlagHemiSud = True And flagColorVar = True Then
                        g.DrawLine(r05, P1, P2)
                    End If
                End If
            Next
            ' Same polyline scheme as TA. From TB to TG only the series and its colour step
            ' change, ending with red or blue for TG depending on hemisphere.
            For i = 1 To upTB - 1
                ax = TB(i - 1).X
                ay = TB(i - 1).Y
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                Dim P1 As New PointF(ax, ay)
                bx = TB(i).X
                by = TB(i).Y
                bx = bx * A4 + Xc
                by = by * -A4 + Yc
                Dim P2 As New PointF(bx, by)
                If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                    g.DrawLine(noir05T, P1, P2)
                End If
                If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                    If flagColorVar = False Then
                        g.DrawLine(Rouge05T, P1, P2)
                    End If
                    If FlagHemiNord = True And flagColorVar = True Then
                        g.DrawLine(Gris1, P1, P2)
                    End If
                    If FlagHemiSud = True And flagColorVar = True Then
                        g.DrawLine(r1, P1, P2)
                    End If
                End If
            Next
            For i = 1 To upTC - 1
                ax = TC(i - 1).X
                ay = TC(i - 1).Y
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                Dim P1 As New PointF(ax, ay)
                bx = TC(i).X
                by = TC(i).Y
                bx = bx * A4 + Xc
                by = by * -A4 + Yc
                Dim P2 As New PointF(bx, by)
                If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                    g.DrawLine(noir05T, P1, P2)
                End If
                If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                    If flagColorVar = False Then
                        g.DrawLine(Rouge05T, P1, P2)
                    End If
                    If FlagHemiNord = True And flagColorVar = True Then
                        g.DrawLine(Gris15, P1, P2)
                    End If
                    If FlagHemiSud = True And flagColorVar = True Then
                        g.DrawLine(r15, P1, P2)
                    End If
                End If
            Next
            For i = 1 To upTD - 1
                ax = TD(i - 1).X
                ay = TD(i - 1).Y
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                Dim P1 As New PointF(ax, ay)
                bx = TD(i).X
                by = TD(i).Y
                bx = bx * A4 + Xc
                by = by * -A4 + Yc
                Dim P2 As New PointF(bx, by)
                If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                    g.DrawLine(noir05T, P1, P2)
                End If
                If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                    If flagColorVar = False Then
                        g.DrawLine(Rouge05T, P1, P2)
                    End If
                    If FlagHemiNord = True And flagColorVar = True Then
                        g.DrawLine(Gris2, P1, P2)
                    End If
                    If FlagHemiSud = True And flagColorVar = True Then
                        g.DrawLine(r2, P1, P2)
                    End If
                End If
            Next
            For i = 1 To upTE - 1
                ax = TE(i - 1).X
                ay = TE(i - 1).Y
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                Dim P1 As New PointF(ax, ay)
                bx = TE(i).X
                by = TE(i).Y
                bx = bx * A4 + Xc
                by = by * -A4 + Yc
                Dim P2 As New PointF(bx, by)
                If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                    g.DrawLine(noir05T, P1, P2)
                End If
                If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                    If flagColorVar = False Then
                        g.DrawLine(Rouge05T, P1, P2)
                    End If
                    If FlagHemiNord = True And flagColorVar = True Then
                        g.DrawLine(Gris25, P1, P2)
                    End If
                    If FlagHemiSud = True And flagColorVar = True Then
                        g.DrawLine(r25, P1, P2)
                    End If
                End If
            Next
            For i = 1 To upTF - 1
                ax = TF(i - 1).X
                ay = TF(i - 1).Y
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                Dim P1 As New PointF(ax, ay)
                bx = TF(i).X
                by = TF(i).Y
                bx = bx * A4 + Xc
                by = by * -A4 + Yc
                Dim P2 As New PointF(bx, by)
                If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                    g.DrawLine(noir05T, P1, P2)
                End If
                If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                    If flagColorVar = False Then
                        g.DrawLine(Rouge05T, P1, P2)
                    End If
                    If FlagHemiNord = True And flagColorVar = True Then
                        g.DrawLine(Gris3, P1, P2)
                    End If
                    If FlagHemiSud = True And flagColorVar = True Then
                        g.DrawLine(r3, P1, P2)
                    End If
                End If
            Next
            For i = 1 To upTG - 1
                ax = TG(i - 1).X
                ay = TG(i - 1).Y
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                Dim P1 As New PointF(ax, ay)
                bx = TG(i).X
                by = TG(i).Y
                bx = bx * A4 + Xc
                by = by * -A4 + Yc
                Dim P2 As New PointF(bx, by)
                If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                    g.DrawLine(noir05T, P1, P2)
                End If
                If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                    If flagColorVar = False Then
                        g.DrawLine(Rouge05T, P1, P2)
                    End If
                    If FlagHemiNord = True And flagColorVar = True Then
                        g.DrawLine(Gris4, P1, P2)
                    End If
                    If FlagHemiSud = True And flagColorVar = True Then
                        g.DrawLine(r4, P1, P2)
                    End If
                End If
            Next
        End If
        '------------------------Affichage des Heures---------------------------------------------
        For i = 0 To upHeureXY
            ' Hour lines: each HeureXY entry holds a line from x1,y1 to x2,y2 and a label anchor
            ' x3,y3. The label is shifted left 7 page units per character of its text. For
            ' example, "12" (LX = 2) moves 14 units left of the anchor.
            LX = Len(HeureXY(i).Heure)                          'LX largeur du texte à écrire
            v = -7 * LX
            ax = HeureXY(i).x1
            ay = HeureXY(i).y1
            ax = ax * A4 + Xc
            ay = ay * -A4 + Yc
            Dim P1 As New PointF(ax, ay)
            bx = HeureXY(i).x2
            by = HeureXY(i).y2
            bx = bx * A4 + Xc
            by = by * -A4 + Yc
            Dim P2 As New PointF(bx, by)
            HrX = HeureXY(i).x3
            HrY = HeureXY(i).y3
            HrX = HrX * A4 + Xc
            HrY = HrY * -A4 + Yc
            ' From this statement to the end of the procedure, On Error Resume Next is in force.
            ' Any statement that raises an error is skipped and execution carries on with the next
            ' one, so a failing item in any later layer is left out rather than stopping the page.
            On Error Resume Next
            g.DrawLine(noir1T, P1, P2)
            Dim FontHeure As New Font("Arial", 12)
            ' DrawString places the text's top-left corner at the shifted anchor, so the label
            ' extends right and down from HrX + v, HrY. A new 12-point font is created and
            ' disposed on every pass.
            g.DrawString(HeureXY(i).Heure, FontHeure, Brushes.Black, New PointF(HrX + v, HrY))
            FontHeure.Dispose()
        Next
        If flagHeurestemporaires = True Then
            ' Temporary hours at latitudes up to 58: each of the 13 lines (i = 0 to 12) is one
            ' straight segment, from HTempo(i, 0).x1,y1 to HTempo(i, 1).x2,y2. Its label is the
            ' text of column 0 placed at column 1's Nx,Ny.
            If ValLATITUDE <= 58 Then
                For i = 0 To 12
                    ax = HTempo(i, 0).x1
                    ay = HTempo(i, 0).y1
                    ax = ax * A4 + Xc
                    ay = ay * -A4 + Yc
                    Dim P1 As New PointF(ax, ay)
                    bx = HTempo(i, 1).x2
                    by = HTempo(i, 1).y2
                    bx = bx * A4 + Xc
                    by = by * -A4 + Yc
                    Dim P2 As New PointF(bx, by)
                    g.DrawLine(Couleur_Réflexion, P1, P2)
                Next
                For i = 0 To 12
                    ax = HTempo(i, 1).Nx
                    ay = HTempo(i, 1).Ny
                    ax = ax * A4 + Xc
                    ay = ay * -A4 + Yc
                    g.DrawString(HTempo(i, 0).NH, Font, Brushes.Orange, New PointF(ax, ay))
                Next
            End If
            ' Above 58, each temporary-hour line is a polyline over columns 0 to 188. A segment is
            ' drawn only when its start x1 and the next point's y1 are both non-zero, so zero
            ' entries split a line into separate runs. At j = 187 the step reaches column 188, the
            ' last column used.
            If ValLATITUDE > 58 Then
                For i = 0 To 12
                    For j = 0 To 187
                        If HTempo(i, j).x1 <> 0 Then
                            If HTempo(i, j + 1).y1 <> 0 Then
                                ax = HTempo(i, j).x1
                                ay = HTempo(i, j).y1
                                ax = ax * A4 + Xc
                                ay = ay * -A4 + Yc
                                Dim P1 As New PointF(ax, ay)
                                bx = HTempo(i, j + 1).x1
                                by = HTempo(i, j + 1).y1
                                bx = bx * A4 + Xc
                                by = by * -A4 + Yc
                                Dim P2 As New PointF(bx, by)
                                g.DrawLine(Couleur_Réflexion, P1, P2)
                            End If
                        End If
                    Next
                Next
                ' Label placement above 58: if column 188 holds a point, the label goes at its
                ' Nx,Ny. Otherwise a label is placed at the end of every run, found where x1 turns
                ' 0 right after a non-zero y1. A line broken into two runs therefore gets two
                ' labels, both showing the text stored in column 188.
                For i = 0 To 12
                    If HTempo(i, 188).x1 <> 0 Then
                        ax = HTempo(i, 188).Nx
                        ay = HTempo(i, 188).Ny
                        ax = ax * A4 + Xc
                        ay = ay * -A4 + Yc
                        g.DrawString(HTempo(i, 188).NH, Font, Brushes.Orange, New PointF(ax, ay))
                    Else
                        For j = 1 To 188
                            If HTempo(i, j).x1 = 0 And HTempo(i, j - 1).y1 <> 0 Then
                                ax = HTempo(i, j - 1).x1
                                ay = HTempo(i, j - 1).y1
                                ax = ax * A4 + Xc
                                ay = ay * -A4 + Yc
                                g.DrawString(HTempo(i, 188).NH, Font, Brushes.Orange, New PointF(ax, ay))
                            End If
                        Next
                    End If
                Next
            End If
        End If
        ' Babylonian hours: 26 straight turquoise segments (i = 0 to 25) but 25 labels (i = 0 to
        ' 24). The labels sit at column 0's Nx,Ny, whereas the low-latitude temporary-hour labels
        ' use column 1.
        If flagHeuresBabyloniques = True Then
            For i = 0 To 25
                ax = HBabylo(i, 0).x1
                ay = HBabylo(i, 0).y1
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                Dim P1 As New PointF(ax, ay)
                bx = HBabylo(i, 1).x2
                by = HBabylo(i, 1).y2
                bx = bx * A4 + Xc
                by = by * -A4 + Yc
                Dim P2 As New PointF(bx, by)
                g.DrawLine(Turquoise05T, P1, P2)
            Next
            For i = 0 To 24
                ax = HBabylo(i, 0).Nx
                ay = HBabylo(i, 0).Ny
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                g.DrawString(HBabylo(i, 0).NH, Font, Brushes.Turquoise, New PointF(ax, ay))
            Next
        End If
        ' Italic hours follow the Babylonian layout in magenta, with 26 segments and 25 labels
        ' taken from column 0.
        If flagHeuresItaliques = True Then
            For i = 0 To 25
                ax = HItaliq(i, 0).x1
                ay = HItaliq(i, 0).y1
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                Dim P1 As New PointF(ax, ay)
                bx = HItaliq(i, 1).x2
                by = HItaliq(i, 1).y2
                bx = bx * A4 + Xc
                by = by * -A4 + Yc
                Dim P2 As New PointF(bx, by)
                g.DrawLine(Rose05T, P1, P2)
            Next
            For i = 0 To 24
                ax = HItaliq(i, 0).Nx
                ay = HItaliq(i, 0).Ny
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                g.DrawString(HItaliq(i, 0).NH, Font, Brushes.Magenta, New PointF(ax, ay))
            Next
        End If
        '------------------------Affichage des Angles horaires du temps moyen ---------------------------------------------
        If flagMéridienneTMFait = True And FlagEffacerMéridienneTM = False Then
            ' Mean-time curves are drawn only when computed and not hidden. MHP and MEA are
            ' polylines whose points carry their own R, V and B colour, and each segment takes the
            ' colour of its starting point. A zero Y at either end skips the segment.
            ' Color.FromArgb requires each component in 0 to 255. A pen is created per segment and
            ' disposed at once.
            For i = 1 To upMHP - 1
                If MHP(i).Y <> 0 And MHP(i + 1).Y <> 0 Then
                    m = MHP(i).R
                    n = MHP(i).V
                    Unitn = MHP(i).B
                    Dim Couleur As New Pen(Color.FromArgb(m, n, Unitn), 1.5)
                    ax = MHP(i).X
                    ay = MHP(i).Y
                    ax = ax * A4 + Xc
                    ay = ay * -A4 + Yc
                    Dim P1 As New PointF(ax, ay)
                    bx = MHP(i + 1).X
                    by = MHP(i + 1).Y
                    bx = bx * A4 + Xc
                    by = by * -A4 + Yc
                    Dim P2 As New PointF(bx, by)
                    g.DrawLine(Couleur, P1, P2)
                    Couleur.Dispose()
                End If
            Next
            For i = 1 To upMEA - 1
                If MEA(i).Y <> 0 And MEA(i + 1).Y <> 0 Then
                    m = MEA(i).R
                    n = MEA(i).V
                    Unitn = MEA(i).B
                    Dim Couleur As New Pen(Color.FromArgb(m, n, Unitn), 1.5)
                    ax = MEA(i).X
                    ay = MEA(i).Y
                    ax = ax * A4 + Xc
                    ay = ay * -A4 + Yc
                    Dim P1 As New PointF(ax, ay)
                    bx = MEA(i + 1).X
                    by = MEA(i + 1).Y
                    bx = bx * A4 + Xc
                    by = by * -A4 + Yc
                    Dim P2 As New PointF(bx, by)
                    g.DrawLine(Couleur, P1, P2)
                    Couleur.Dispose()
                End If
            Next
            '------------------------Jointure  du crépuscule matin et soir ---------------------------------------------
            If FlagHemiNord = True Then
                ' Northern hemisphere: a blue link joins the last MEA point to the first MHP
                ' point. When both series have a non-zero Y at index 182, a red link also joins
                ' MEA(1) to MHP(182).
                Dim Couleur As New Pen(Color.FromArgb(0, 0, 255), 1.5)
                ax = MEA(upMEA).X
                ay = MEA(upMEA).Y
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                Dim P1 As New PointF(ax, ay)
                bx = MHP(1).X
                by = MHP(1).Y
                bx = bx * A4 + Xc
                by = by * -A4 + Yc
                Dim P2 As New PointF(bx, by)
                g.DrawLine(Couleur, P1, P2)
                If MHP(182).Y <> 0 And MEA(182).Y <> 0 Then
                    Dim r04 As New Pen(Color.FromArgb(255, 0, 0), 1.5)
                    ax = MEA(1).X
                    ay = MEA(1).Y
                    ax = ax * A4 + Xc
                    ay = ay * -A4 + Yc
                    Dim P10 As New PointF(ax, ay)
                    bx = MHP(182).X
                    by = MHP(182).Y
                    bx = bx * A4 + Xc
                    by = by * -A4 + Yc
                    Dim P20 As New PointF(bx, by)
                    g.DrawLine(r04, P10, P20)
                End If
            End If
            ' Southern hemisphere joins other ends. Blue runs from MEA(1) to MHP(upMHP - 1). When
            ' index 182 is filled in both series, red runs from MEA(upMEA - 1) to MHP(1).
            If FlagHemiSud = True Then
                Dim Couleur As New Pen(Color.FromArgb(0, 0, 255), 1.5)
                ax = MEA(1).X
                ay = MEA(1).Y
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                Dim P1 As New PointF(ax, ay)
                bx = MHP(upMHP - 1).X
                by = MHP(upMHP - 1).Y
                bx = bx * A4 + Xc
                by = by * -A4 + Yc
                Dim P2 As New PointF(bx, by)
                g.DrawLine(Couleur, P1, P2)
                If MHP(182).Y <> 0 And MEA(182).Y <> 0 Then
                    Dim r04 As New Pen(Color.FromArgb(255, 0, 0), 1.5)
                    ax = MEA(upMEA - 1).X
                    ay = MEA(upMEA - 1).Y
                    ax = ax * A4 + Xc
                    ay = ay * -A4 + Yc
                    Dim P10 As New PointF(ax, ay)
                    bx = MHP(1).X
                    by = MHP(1).Y
                    bx = bx * A4 + Xc
                    by = by * -A4 + Yc
                    Dim P20 As New PointF(bx, by)
                    g.DrawLine(r04, P10, P20)
                End If
            End If
            '------------------------Affichage des Diamètres médiens ---------------------------------------------
            Dim dia As New Pen(Color.Black, 1)
            ' Circles on the meridian curve. a = 4, the length of "0/00". Text D sits 4 units
            ' right of the mapped Xe,Ye when P is below JP_Pi, and 28 units (a * 7) left of it
            ' otherwise. Each circle has diameter R*A4 and is centred on X,Y. The corner is X -
            ' R/2, Y + R/2 because y grows upward before mapping.
            a = Len("0/00")
            For i = 0 To upDCMéri
                bx = DCMéri(i).Xe
                by = DCMéri(i).Ye
                bx = bx * A4 + Xc
                by = by * -A4 + Yc
                If DCMéri(i).P < JP_Pi Then
                    g.DrawString(DCMéri(i).D, Font, Brushes.Gray, New PointF(bx + a, by))
                End If
                If DCMéri(i).P >= JP_Pi Then
                    g.DrawString(DCMéri(i).D, Font, Brushes.Gray, New PointF(bx - a * 7, by))
                End If
                ax = DCMéri(i).X - DCMéri(i).R / 2
                ay = DCMéri(i).Y + DCMéri(i).R / 2
                ax = ax * A4 + Xc
                ay = ay * -A4 + Yc
                bx = DCMéri(i).R * A4
                by = DCMéri(i).R * A4
                Dim Rect As New RectangleF(ax, ay, bx, by)
                g.DrawEllipse(dia, Rect)
            Next
            ' Choosing Greenwich time sets the shared flagBaMéridien, which then stays True after
            ' printing. The blue meridian appears only inside the mean-time block, and only when
            ' XcentreINAC lies strictly between DssCad(0).x1 and DssCad(3).x1. It runs vertically
            ' from DssCad(1)'s y to DssCad(3)'s y. An "M" is placed 6 units left and two line
            ' heights above that second end.
            If FrmCentreInaccessible.optHeureGreenwich.Checked Then flagBaMéridien = True
            If flagBaMéridien = True Then
                If XcentreINAC > DssCad(0).x1 And XcentreINAC < DssCad(3).x1 Then
                    Dim pen As New Pen(Color.DodgerBlue)
                    ax = XcentreINAC
                    ay = DssCad(1).y1
                    ax = ax * A4 + Xc
                    ay = ay * -A4 + Yc
                    bx = XcentreINAC
                    by = DssCad(3).y1
                    bx = bx * A4 + Xc
                    by = by * -A4 + Yc
                    Dim P1 As New PointF(ax, ay)
                    Dim P2 As New PointF(bx, by)
                    g.DrawLine(pen, P1, P2)
                    bx = XcentreINAC
                    by = DssCad(3).y1
                    bx = bx * A4 + Xc
                    by = by * -A4 + Yc
                    g.DrawString("M", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(bx - 6, by - Height * 2))
                End If
            End If
        End If
        ' Legal-time curves. When flagEffacerHeureLégale is True, both the LgHP and lgEA curves
        ' and their six circles each are drawn, whatever the season flags say. When it is False,
        ' each set appears only if its own season flag is set, so both, one or neither may print.
        ' Segments follow the mean-time rules: colour from the starting point and skipping on zero
        ' Y.
        If flagHeuresLégalesFait Then
            If flagEffacerHeureLégale Then
                For i = 1 To upLgHP - 1
                    If LgHP(i).Y <> 0 And LgHP(i + 1).Y <> 0 Then
                        m = LgHP(i).R
                        n = LgHP(i).V
                        Unitn = LgHP(i).B
                        Dim Couleur As New Pen(Color.FromArgb(m, n, Unitn), 1.5)
                        ax = LgHP(i).X
                        ay = LgHP(i).Y
                        ax = ax * A4 + Xc
                        ay = ay * -A4 + Yc
                        Dim P1 As New PointF(ax, ay)
                        bx = LgHP(i + 1).X
                        by = LgHP(i + 1).Y
                        bx = bx * A4 + Xc
                        by = by * -A4 + Yc
                        Dim P2 As New PointF(bx, by)
                        g.DrawLine(Couleur, P1, P2)
                        Couleur.Dispose()
                    End If
                Next
                For i = 1 To upLgEA - 1
                    If lgEA(i).Y <> 0 And lgEA(i + 1).Y <> 0 Then
                        m = lgEA(i).R
                        n = lgEA(i).V
                        Unitn = lgEA(i).B
                        Dim Couleur As New Pen(Color.FromArgb(m, n, Unitn), 1.5)
                        ax = lgEA(i).X
                        ay = lgEA(i).Y
                        ax = ax * A4 + Xc
                        ay = ay * -A4 + Yc
                        Dim P1 As New PointF(ax, ay)
                        bx = lgEA(i + 1).X
                        by = lgEA(i + 1).Y
                        bx = bx * A4 + Xc
                        by = by * -A4 + Yc
                        Dim P2 As New PointF(bx, by)
                        g.DrawLine(Couleur, P1, P2)
                        Couleur.Dispose()
                    End If
                Next
                ' Six circles per set, indexes 1 to 6. Here X,Y is the top-left corner of the
                ' square, unlike the centred meridian circles.
                For i = 1 To 6
                    ax = DCHlegHP(i).X
                    ay = DCHlegHP(i).Y
                    ax = ax * A4 + Xc
                    ay = ay * -A4 + Yc
                    bx = DCHlegHP(i).R * A4
                    by = DCHlegHP(i).R * A4
                    Dim Rect As New RectangleF(ax, ay, bx, by)
                    g.DrawEllipse(noir1T, Rect)
                Next
                For i = 1 To 6
                    ax = DCHlegEA(i).X
                    ay = DCHlegEA(i).Y
                    ax = ax * A4 + Xc
                    ay = ay * -A4 + Yc
                    bx = DCHlegEA(i).R * A4
                    by = DCHlegEA(i).R * A4
                    Dim Rect As New RectangleF(ax, ay, bx, by)
                    g.DrawEllipse(noir1T, Rect)
                Next
            End If
            If flagEffacerHeureLégale = False Then
                If flagLégalHiverPrintemps = True Then
                    For i = 1 To upLgHP - 1
                        If LgHP(i).Y <> 0 And LgHP(i + 1).Y <> 0 Then
                            m = LgHP(i).R
                            n = LgHP(i).V
                            Unitn = LgHP(i).B
                            Dim Couleur As New Pen(Color.FromArgb(m, n, Unitn), 1.5)
                            ax = LgHP(i).X
                            ay = LgHP(i).Y
                            ax = ax * A4 + Xc
                            ay = ay * -A4 + Yc
                            Dim P1 As New PointF(ax, ay)
                            bx = LgHP(i + 1).X
                            by = LgHP(i + 1).Y
                            bx = bx * A4 + Xc
                            by = by * -A4 + Yc
                            Dim P2 As New PointF(bx, by)
                            g.DrawLine(Couleur, P1, P2)
                            Couleur.Dispose()
                        End If
                    Next
                    For i = 1 To 6
                        ax = DCHlegHP(i).X
                        ay = DCHlegHP(i).Y
                        ax = ax * A4 + Xc
                        ay = ay * -A4 + Yc
                        bx = DCHlegHP(i).R * A4
                        by = DCHlegHP(i).R * A4
                        Dim Rect As New RectangleF(ax, ay, bx, by)
                        g.DrawEllipse(noir1T, Rect)
                    Next
                End If
                If flagLégalEtéAutomne = True Then
                    For i = 1 To upLgEA - 1
                        If lgEA(i).Y <> 0 And lgEA(i + 1).Y <> 0 Then
                            m = lgEA(i).R
                            n = lgEA(i).V
                            Unitn = lgEA(i).B
                            Dim Couleur As New Pen(Color.FromArgb(m, n, Unitn), 1.5)
                            ax = lgEA(i).X
                            ay = lgEA(i).Y
                            ax = ax * A4 + Xc
                            ay = ay * -A4 + Yc
                            Dim P1 As New PointF(ax, ay)
                            bx = lgEA(i + 1).X
                            by = lgEA(i + 1).Y
                            bx = bx * A4 + Xc
                            by = by * -A4 + Yc
                            Dim P2 As New PointF(bx, by)
                            g.DrawLine(Couleur, P1, P2)
                            Couleur.Dispose()
                        End If
                    Next
                    For i = 1 To 6
                        ax = DCHlegEA(i).X
                        ay = DCHlegEA(i).Y
                        ax = ax * A4 + Xc
                        ay = ay * -A4 + Yc
                        bx = DCHlegEA(i).R * A4
                        by = DCHlegEA(i).R * A4
                        Dim Rect As New RectangleF(ax, ay, bx, by)
                        g.DrawEllipse(noir1T, Rect)
                    Next
                End If
            End If
        End If
        '------------------------Affichage de anniversaire ---------------------------------------------
        If flagAnniversaireOK = True And FlagEffacerAnniversaire = False Then
            ' Anniversary marks are drawn only in spot-outline mode. Each DCAni row with a
            ' non-zero size in column 0 gets a blue square of side R*A4, with its top-left corner
            ' at column 1's X,Y. CInt rounds the mapped values to whole units, sending halves to
            ' the even integer, so 412.5 becomes 412.
            If flagBaCercles = False Then
                For i = 0 To upDCAni
                    If DCAni(i, 0).R <> 0 Then
                        ax = DCAni(i, 1).X
                        ay = DCAni(i, 1).Y
                        ax = ax * A4 + Xc
                        ay = ay * -A4 + Yc
                        bx = DCAni(i, 0).R * A4
                        by = DCAni(i, 0).R * A4
                        Dim Rect As New Rectangle(CInt(ax), CInt(ay), CInt(bx), CInt(by))
                        g.DrawRectangle(Bleu05T, Rect)
                    End If
                Next
            End If
        End If
        '------------------------Affichage des données brutes ---------------------------------------------
        If flagAnDB = True Then
            ' All raw data (flagAnDB): for each hour from 1 to NbHeures, both polylines are drawn
            ' 1.5 wide with per-point colours. LgHPbr is walked up to column 48 (j + 1 at j = 47)
            ' and lgEAbr up to column 49 (j + 1 at j = 48).
            For i = 1 To NbHeures
                For j = 1 To 47
                    If LgHPbr(i, j).Y <> 0 And LgHPbr(i, j + 1).Y <> 0 Then
                        m = LgHPbr(i, j).R
                        n = LgHPbr(i, j).V
                        Unitn = LgHPbr(i, j).B
                        Dim Couleur As New Pen(Color.FromArgb(m, n, Unitn), 1.5)
                        ax = LgHPbr(i, j).X
                        ay = LgHPbr(i, j).Y
                        ax = ax * A4 + Xc
                        ay = ay * -A4 + Yc
                        Dim P1 As New PointF(ax, ay)
                        bx = LgHPbr(i, j + 1).X
                        by = LgHPbr(i, j + 1).Y
                        bx = bx * A4 + Xc
                        by = by * -A4 + Yc
                        Dim P2 As New PointF(bx, by)
                        g.DrawLine(Couleur, P1, P2)
                        Couleur.Dispose()
                    End If
                Next
            Next
            For i = 1 To NbHeures
                For j = 1 To 48
                    If lgEAbr(i, j).Y <> 0 And lgEAbr(i, j + 1).Y <> 0 Then
                        m = lgEAbr(i, j).R
                        n = lgEAbr(i, j).V
                        Unitn = lgEAbr(i, j).B
                        Dim Couleur As New Pen(Color.FromArgb(m, n, Unitn), 1.5)
                        ax = lgEAbr(i, j).X
                        ay = lgEAbr(i, j).Y
                        ax = ax * A4 + Xc
                        ay = ay * -A4 + Yc
                        Dim P1 As New PointF(ax, ay)
                        bx = lgEAbr(i, j + 1).X
                        by = lgEAbr(i, j + 1).Y
                        bx = bx * A4 + Xc
                        by = by * -A4 + Yc
                        Dim P2 As New PointF(bx, by)
                        g.DrawLine(Couleur, P1, P2)
                        Couleur.Dispose()
                    End If
                Next
            Next
        End If
        ' Raw data for one curve set (flagHPDB) draws 1 wide. The array depends on the hemisphere:
        ' LgHPbr in the north, lgEAbr in the south.
        If flagHPDB = True Then
            For i = 1 To NbHeures
                If FlagHemiNord = True Then
                    For j = 1 To 47
                        If LgHPbr(i, j).Y <> 0 And LgHPbr(i, j + 1).Y <> 0 Then
                            m = LgHPbr(i, j).R
                            n = LgHPbr(i, j).V
                            Unitn = LgHPbr(i, j).B
                            Dim Couleur As New Pen(Color.FromArgb(m, n, Unitn), 1)
                            ax = LgHPbr(i, j).X
                            ay = LgHPbr(i, j).Y
                            ax = ax * A4 + Xc
                            ay = ay * -A4 + Yc
                            Dim P1 As New PointF(ax, ay)
                            bx = LgHPbr(i, j + 1).X
                            by = LgHPbr(i, j + 1).Y
                            bx = bx * A4 + Xc
                            by = by * -A4 + Yc
                            Dim P2 As New PointF(bx, by)
                            g.DrawLine(Couleur, P1, P2)
                            Couleur.Dispose()
                        End If
                    Next
                End If
                If FlagHemiSud = True Then
                    For j = 1 To 48
                        If lgEAbr(i, j).Y <> 0 And lgEAbr(i, j + 1).Y <> 0 Then
                            m = lgEAbr(i, j).R
                            n = lgEAbr(i, j).V
                            Unitn = lgEAbr(i, j).B
                            Dim Couleur As New Pen(Color.FromArgb(m, n, Unitn), 1)
                            ax = lgEAbr(i, j).X
                            ay = lgEAbr(i, j).Y
                            ax = ax * A4 + Xc
                            ay = ay * -A4 + Yc
                            Dim P1 As New PointF(ax, ay)
                            bx = lgEAbr(i, j + 1).X
                            by = lgEAbr(i, j + 1).Y
                            bx = bx * A4 + Xc
                            by = by * -A4 + Yc
                            Dim P2 As New PointF(bx, by)
                            g.DrawLine(Couleur, P1, P2)
                            Couleur.Dispose()
                        End If
                    Next
                End If
            Next
        End If
        ' flagEADB mirrors flagHPDB: lgEAbr in the north and LgHPbr in the south. The column
        ' limits stay at 48 for lgEAbr and 47 for LgHPbr.
        If flagEADB = True Then
            For i = 1 To NbHeures
                If FlagHemiNord = True Then
                    For j = 1 To 48
                        If lgEAbr(i, j).Y <> 0 And lgEAbr(i, j + 1).Y <> 0 Then
                            m = lgEAbr(i, j).R
                            n = lgEAbr(i, j).V
                            Unitn = lgEAbr(i, j).B
                            Dim Couleur As New Pen(Color.FromArgb(m, n, Unitn), 1)
                            ax = lgEAbr(i, j).X
                            ay = lgEAbr(i, j).Y
                            ax = ax * A4 + Xc
                            ay = ay * -A4 + Yc
                            Dim P1 As New PointF(ax, ay)
                            bx = lgEAbr(i, j + 1).X
                            by = lgEAbr(i, j + 1).Y
                            bx = bx * A4 + Xc
                            by = by * -A4 + Yc
                            Dim P2 As New PointF(bx, by)
                            g.DrawLine(Couleur, P1, P2)
                            Couleur.Dispose()
                        End If
                    Next
                End If
                If FlagHemiSud = True Then
                    For j = 1 To 47
                        If LgHPbr(i, j).Y <> 0 And LgHPbr(i, j + 1).Y <> 0 Then
                            m = LgHPbr(i, j).R
                            n = LgHPbr(i, j).V
                            Unitn = LgHPbr(i, j).B
                            Dim Couleur As New Pen(Color.FromArgb(m, n, Unitn), 1)
                            ax = LgHPbr(i, j).X
                            ay = LgHPbr(i, j).Y
                            ax = ax * A4 + Xc
                            ay = ay * -A4 + Yc
                            Dim P1 As New PointF(ax, ay)
                            bx = LgHPbr(i, j + 1).X
                            by = LgHPbr(i, j + 1).Y
                            bx = bx * A4 + Xc
                            by = by * -A4 + Yc
                            Dim P2 As New PointF(bx, by)
                            g.DrawLine(Couleur, P1, P2)
                            Couleur.Dispose()
                        End If
                    Next
                End If
            Next
        End If
        '------------------------Affichage style---------------------------------------------
        ax = DssSty(0).x1
        ' Style: a lime segment from DssSty(0) to DssSty(1). The Su text of DssSty(2) and the No
        ' text of DssSty(3) are then written at their own mapped points.
        ay = DssSty(0).y1
        ax = ax * A4 + Xc
        ay = ay * -A4 + Yc
        Dim P11 As New PointF(ax, ay)
        bx = DssSty(1).x1
        by = DssSty(1).y1
        bx = bx * A4 + Xc
        by = by * -A4 + Yc
        Dim P21 As New PointF(bx, by)
        g.DrawLine(MontagneT, P11, P21)
        ax = DssSty(2).x1
        ay = DssSty(2).y1
        ax = ax * A4 + Xc
        ay = ay * -A4 + Yc
        g.DrawString(DssSty(2).Su, New Font("Arial", 8), Brushes.Lime, New PointF(ax, ay))
        bx = DssSty(3).x1
        by = DssSty(3).y1
        bx = bx * A4 + Xc
        by = by * -A4 + Yc
        g.DrawString(DssSty(3).No, New Font("Arial", 8), Brushes.Lime, New PointF(bx, by))
        '------------------Affichage Shepherd DC--------------------------------------
        ax = XSdC : ay = YSdC
        ' SD marker: a cross 16 units wide and tall, centred on the mapped XSdC,YSdC, with its
        ' label starting at the centre x and 15 units above it.
        ax = ax * A4 + Xc
        ay = ay * -A4 + Yc
        Dim P3 As New PointF(ax - 8, ay) : Dim P4 As New PointF(ax + 8, ay)
        Dim P5 As New PointF(ax, ay - 8) : Dim P6 As New PointF(ax, ay + 8)
        g.DrawLine(noir1T, P3, P4)
        g.DrawLine(noir1T, P5, P6)
        g.DrawString("SD", New Font("Arial", 8), Brushes.Black, New PointF(ax, ay - 15))

        ' Caption under the layout: a = 7 (half of 14 characters), and 7 × 5.8 ≈ 40.6 units are
        ' taken off the bounding-box centre x to roughly centre the text. It sits one line height
        ' below the mapped minY, which is the lowest edge of the layout on the page.
        a = Len("Données brutes") / 2
        ax = (maxX + minX) / 2
        ay = minY
        ax = ax * A4 + Xc
        ay = ay * -A4 + Yc
        g.DrawString("Données brutes", New Font("Arial", 8), Brushes.Black, ax - a * 5.8, ay + Height)
        ' Footer with the table and distance labels, at the header's left margin and four line
        ' heights above the bottom edge of the paper.
        g.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, Height * 2, Ht_Papier - Height * 4)

        ' After drawing, focus returns to picBaseInaccessible and the form is brought to the
        ' front.
        picBaseInaccessible.Focus()
        Me.BringToFront()
    End Sub
End Class
