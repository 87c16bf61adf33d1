' Prints one landscape page of the sundial drawing with its raw data. It takes the print-page
' event arguments, fits the drawing to the sheet and paints it layer by layer, writing all text
' vertically. The geometry comes from arrays, bounds and flags filled elsewhere (DssTB, DcliXY, TA
' to TG, HeureXY, HTempo, MHP, MEA, DssSty and others), which this method only reads. The
' exceptions are A4, HrX, HrY and flagBaMéridien, which it writes. A4, DecalX and DecalY must be
' set before any drawing, because every point goes through the same scale, y-flip, quarter turn
' and shift. Layers print in a fixed order, so later ones cover earlier ones: header text, table,
' frame and grid, rings or analemma bands, discs, hour lines, special hours, meridian, legal
' hours, anniversaries, day bands, styles and closing captions.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.IO.StreamWriter
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    '******************************************************************************************************************************
    '************************************************PARTIE INACCESSIBLE CADRAN SOLAIRE********************************************
    '**********************                                                                     ***********************************
    '******************************************************************************************************************************
    Private Sub pd_ImprimeDonnéesBrutesPaysage(ByVal sender As System.Object, ByVal ev As PrintPageEventArgs)
        ' Every drawing call goes to this page's Graphics. The default print page unit is
        ' hundredths of an inch, the same unit PaperSize reports, so sheet sizes, font heights and
        ' drawing positions can be mixed in one sum.
        Dim g As Graphics = ev.Graphics
        ' i and j are loop indexes reused by every section below. ok holds the character count of
        ' the current hour label.
        Dim i, j, k, ok As Integer
        ' x1,y1 and x2,y2 hold a segment's drawing coordinates, xx/yy the scaled values and
        ' xCor/yCor the final page positions. Every section reuses them, so each one sets them
        ' again before drawing.
        Dim x1, y1, x2, y2, xx1, yy1, xx2, yy2, xCor1, yCor1, xCor2, yCor2 As Single
        ' R1, R2 and R3 carry the red, green and blue parts read from per-point colour fields. R3
        ' is also reused as the vertical shift of hour labels, and R5 as a string length.
        Dim R1, R2, R3, R4, R5 As Integer
        'Définition des couleurs des heures
        'Cadran participatif
        Dim Bleu07 As New Pen(Color.FromArgb(0, 0, 255), 1)
        ' Northern palette for ring columns 2 to 8. It runs from pure blue through blue-cyan,
        ' cyan-green, green and yellow tones to orange, and ends at pure red in MauveDeux7.
        Dim ind7Jaune07 As New Pen(Color.FromArgb(59, 175, 255), 1)
        Dim ind7Vert07 As New Pen(Color.FromArgb(116, 255, 226), 1)
        Dim ind7Rouge07 As New Pen(Color.FromArgb(168, 255, 173), 1)
        Dim ind7Rose07 As New Pen(Color.FromArgb(225, 255, 114), 1)
        Dim ind7MauveUn07 As New Pen(Color.FromArgb(255, 166, 56), 1)
        Dim MauveDeux7 As New Pen(Color.FromArgb(255, 0, 0), 1)
        ' Brushes with the same seven colours in the same order as the northern pens. They fill
        ' the discs when colour mode is on in the north.
        Dim Bleu07Br As New System.Drawing.SolidBrush(Color.FromArgb(0, 0, 255))
        Dim ind7Jaune07Br As New System.Drawing.SolidBrush(Color.FromArgb(59, 175, 255))
        Dim ind7Vert07Br As New System.Drawing.SolidBrush(Color.FromArgb(116, 255, 226))
        Dim ind7Rouge07Br As New System.Drawing.SolidBrush(Color.FromArgb(168, 255, 173))
        Dim ind7Rose07Br As New System.Drawing.SolidBrush(Color.FromArgb(225, 255, 114))
        Dim ind7MauveUn07Br As New System.Drawing.SolidBrush(Color.FromArgb(255, 166, 56))
        Dim MauveDeux7Br As New System.Drawing.SolidBrush(Color.FromArgb(255, 0, 0))
        'Cadran participatif heures temporaires ou locales
        Dim C1 As New Pen(Color.FromArgb(255, 0, 0), 1)
        ' Southern pens run the opposite way, from red at C1 to blue at C7. Ring column 2 is
        ' therefore red in the south and blue in the north.
        Dim C2 As New Pen(Color.FromArgb(255, 175, 59), 1)
        Dim C3 As New Pen(Color.FromArgb(226, 255, 116), 1)
        Dim C4 As New Pen(Color.FromArgb(173, 255, 168), 1)
        Dim C5 As New Pen(Color.FromArgb(114, 255, 225), 1)
        Dim C6 As New Pen(Color.FromArgb(56, 166, 255), 1)
        Dim C7 As New Pen(Color.FromArgb(0, 0, 255), 1)
        ' F1 to F7 run blue to red, like the northern brushes. The southern disc code uses them
        ' reversed, F7 for column 2 down to F1 for column 8, so filled discs follow the
        ' red-to-blue order of C1 to C7.
        Dim F1 As New SolidBrush(Color.FromArgb(0, 0, 255))
        Dim F2 As New SolidBrush(Color.FromArgb(59, 175, 255))
        Dim F3 As New SolidBrush(Color.FromArgb(116, 255, 226))
        Dim F4 As New SolidBrush(Color.FromArgb(168, 255, 173))
        Dim F5 As New SolidBrush(Color.FromArgb(225, 255, 114))
        Dim F6 As New SolidBrush(Color.FromArgb(255, 166, 56))
        Dim F7 As New SolidBrush(Color.FromArgb(255, 0, 0))
        'Récupération des infos d'impression
        Dim largpaysheet, hautpaysheet, hautligne, Coeff, Coeff2, Facteurreduc, rapporAB As Single
        Dim DecalX, DecalY As Single
        ' PaperSize gives the sheet's own width and height, not swapped for landscape. For an A4
        ' sheet of 827 by 1169 hundredths of an inch, rapporAB therefore comes out near 0.707.
        largpaysheet = ev.PageSettings.PaperSize.Width
        hautpaysheet = ev.PageSettings.PaperSize.Height
        Dim police As Font = New Font("Arial", 8)
        ' Height of one 8-point Arial line on this Graphics. It is the spacing of the header
        ' columns, the extra lift in DecalY and the offset of several labels.
        hautligne = police.GetHeight(g)
        ' Height-to-width ratio of the table. Comparing it with the sheet ratio picks one of the
        ' two scale formulas below.
        Coeff = HauteurTable / LargeurTable
        rapporAB = largpaysheet / hautpaysheet 'si marge normales :rapporA4P = 210 / 297 = 0.707
        Dim rapporR As Single = hautpaysheet / largpaysheet
        Dim RapporDessinAB As Single = hautpaysheet / largpaysheet / HauteurTable
        ' A table at or above the sheet ratio gets A4 = hautpaysheet /
        ' (2.3077·HauteurTable). Example: hautpaysheet 1169 and HauteurTable 100 give A4 ≈ 5.07.
        ' Every Coeff falls in exactly one of the two blocks, so A4, DecalX and DecalY are
        ' always set for this page.
        If Coeff >= rapporAB Then
            Facteurreduc = 4 / 3
            A4 = hautpaysheet / (HauteurTable + (HauteurTable / 1.3))
            ' After the quarter turn applied to every point, a drawing y lands at page x = y·A4 +
            ' DecalX, so this centres minY..maxY on the sheet width. Example: minY −20, maxY 60,
            ' A4 5, width 827 give DecalX = 413.5 − 100 = 313.5.
            DecalX = largpaysheet / 2 - ((maxY + minY) / 2) * A4
            ' A drawing x lands at page y = x·A4 + DecalY, so the middle of minX..maxX sits at
            ' mid-height, lifted by one text line.
            DecalY = (hautpaysheet / 2 - (maxX + minX) / 2 * A4) - hautligne
        End If
        If Coeff < rapporAB Then
            ' For wider tables the denominator depends on Coeff. Coeff2 rises linearly from 0.3 at
            ' Coeff 0.25 to exactly 1.3 at Coeff = rapporAB. That meets the fixed 1.3 of the other
            ' branch, so A4 has no jump at the switch.
            Facteurreduc = 1 / (rapporAB - 1 / 4)
            Coeff2 = 3 / 10 + ((Coeff - 1 / 4) * Facteurreduc)
            ' Example with a sheet of 827 by 1169, HauteurTable 100 and Coeff 0.5. Facteurreduc ≈
            ' 2.186 and Coeff2 ≈ 0.847, so A4 ≈ 1169 / (100 + 118.1) ≈ 5.36, slightly larger than
            ' the 5.07 the other branch gives.
            A4 = hautpaysheet / (HauteurTable + HauteurTable / Coeff2)
            ' Same centring rule as the first branch, applied with this branch's A4.
            DecalX = largpaysheet / 2 - ((maxY + minY) / 2) * A4
            DecalY = (hautpaysheet / 2 - (maxX + minX) / 2 * A4) - hautligne
        End If
        'Déclaration des crayons et pinceaux
        Dim CrGris05 As New Pen(Color.Gray, 0.5!)
        Dim CrGris1 As New Pen(Color.Gray, 1)
        Dim CrGris2 As New Pen(Color.Gray, 2)
        Dim CrNoir05 As New Pen(Color.Black, 0.5!)
        Dim CrNoir1 As New Pen(Color.Black, 1)
        Dim CrNoir2 As New Pen(Color.Black, 2.5!)
        ' Orange, turquoise and magenta thin pens are used only for temporal, Babylonian and
        ' Italic hour lines. Their labels use brushes of the same named colours.
        Dim CrOrange05 As New Pen(Color.Orange, 0.5!)
        Dim CrRouge05 As New Pen(Color.Red, 0.5!)
        Dim CrRouge1 As New Pen(Color.Red, 1)
        Dim CrVert1 As New Pen(Color.Lime, 1)
        Dim CrBleuCiel05 As New Pen(Color.DodgerBlue, 0.5!)
        Dim CrBleuCiel1 As New Pen(Color.DodgerBlue, 1)
        Dim CrTurquoise05 As New Pen(Color.Turquoise, 0.5!)
        Dim CrMagenta05 As New Pen(Color.Magenta, 0.5!)
        ' pbRouge fills discs in single-colour mode and pbNoir fills them whenever one of the
        ' special hour types is shown.
        Dim pbRouge As New SolidBrush(Color.Red)
        Dim pbNoir As New SolidBrush(Color.Black)
        Dim pbBleuCiel As New SolidBrush(Color.DodgerBlue)
        'Ecriture du Lieu-dit, Lat-Long-Decl, table, longueur du style droit
        Dim SF As New StringFormat
        ' Vertical direction turns each string so it runs along the turned drawing. Every
        ' DrawString in this procedure passes this same format object.
        SF.FormatFlags = StringFormatFlags.DirectionVertical
        ' Header columns stand at the right edge, one line height apart, each starting two lines
        ' from the top. The place name is three lines in, the coordinates four, the style text
        ' five and the hour type six.
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, largpaysheet - hautligne * 3, hautligne * 2, SF)
        g.DrawString(Me.lblLatitude.Text & "     " & Me.lblLongitude.Text & "     " & Me.lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, largpaysheet - hautligne * 4, hautligne * 2, SF)

        ' Each style option writes the style height into the fifth column with its own wording.
        ' The three tests are independent, so each checked option prints its own line in that
        ' column.
        If frmCentreInaccessible.optStyleDroit.Checked Then
            g.DrawString("Hauteur du style droit:  " & frmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style conique", New Font("Arial", 8), Brushes.Black, largpaysheet - hautligne * 5, hautligne * 2, SF)
        End If
        If frmCentreInaccessible.optStyleTronqué.Checked Then
            g.DrawString("Hauteur du style droit:  " & frmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style tronqué", New Font("Arial", 8), Brushes.Black, largpaysheet - hautligne * 5, hautligne * 2, SF)
        End If
        If frmCentreInaccessible.optStyleMaxi.Checked Then
            g.DrawString("Hauteur du style droit:  " & frmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style grande largeur", New Font("Arial", 8), Brushes.Black, largpaysheet - hautligne * 5, hautligne * 2, SF)
        End If
        ' The hour-type caption goes into the sixth column in blue. With neither option checked,
        ' that column stays blank.
        If frmCentreInaccessible.optHeureLocale.Checked Then
            g.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue, largpaysheet - hautligne * 6, hautligne * 2, SF)
        End If
        If frmCentreInaccessible.optHeureGreenwich.Checked Then
            g.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue, largpaysheet - hautligne * 6, hautligne * 2, SF)
        End If

        'Trace du dessin en "mode" vectoriel

        'Table Inaccessible
        For j = 0 To upDssTB : x1 = DssTB(j).x1 : y1 = DssTB(j).y1
            ' Every point in this procedure is placed the same way: scale by A4 with y negated,
            ' then turn by −JP_Pi/2 and add the offsets. With JP_Pi at π the cosine terms vanish
            ' and the sine is −1, so page x = y·A4 + DecalX and page y = x·A4 + DecalY. Example:
            ' drawing point (10, 20) with A4 5, DecalX 300 and DecalY 50 prints at (400, 100).
            xx1 = x1 * A4
            yy1 = y1 * -A4
            xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
            yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
            Dim pt1Table As New PointF(xCor1, yCor1)
            x2 = DssTB(j).x2 : y2 = DssTB(j).y2
            xx2 = x2 * A4
            yy2 = y2 * -A4
            xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
            yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
            Dim pt2Table As New PointF(xCor2, yCor2)
            ' Table segments cover indexes 0 through upDssTB inclusive, in the 2.5-wide black pen.
            ' They are the heaviest lines on the page.
            g.DrawLine(CrNoir2, pt1Table, pt2Table)
        Next


        'Trace du cadre
        If FlagCadreTrame = True Then
            ' The frame uses exactly five records, DssCad(0) to DssCad(4), in thin grey. It is
            ' printed only together with the grid, when FlagCadreTrame is True.
            For j = 0 To 4 : x1 = DssCad(j).x1 : y1 = DssCad(j).y1
                xx1 = x1 * A4
                yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim pt1 As New PointF(xCor1, yCor1)
                x2 = DssCad(j).x2 : y2 = DssCad(j).y2
                xx2 = x2 * A4
                yy2 = y2 * -A4
                xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim pt2 As New PointF(xCor2, yCor2)
                g.DrawLine(CrGris05, pt1, pt2)
            Next
            'Trace de la Trame de la mire
            For j = 0 To upTrame : x1 = Trame(j).Ax : y1 = Trame(j).Ay
                ' Grid segments run from Ax,Ay to Bx,By for indexes 0 through upTrame, in the same
                ' thin grey as the frame.
                xx1 = x1 * A4
                yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim AA1 As New PointF(xCor1, yCor1)
                x2 = Trame(j).Bx : y2 = Trame(j).By
                xx2 = x2 * A4
                yy2 = y2 * -A4
                xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim BB1 As New PointF(xCor2, yCor2)
                g.DrawLine(CrGris05, AA1, BB1)
            Next
        End If

        ' flagBaCercles chooses between rings, drawn here when it is False, and the analemma
        ' polylines further down when it is True. The disc block in between does not test this
        ' flag.
        If Not (flagBaCercles) Then
            'Trace des cercles d'heures
            For j = 0 To upDcliXY
                For i = 2 To 8
                    ' Columns 2 to 8 of each DcliXY row hold ring positions, and column 1 holds
                    ' the shared radius in R. An X of exactly 0 marks an empty slot and skips it,
                    ' so any point with X = 0 is not drawn.
                    If DcliXY(j, i).X <> 0 Then
                        x1 = DcliXY(j, i).X : y1 = DcliXY(j, i).Y
                        xx1 = x1 * A4 : yy1 = y1 * -A4
                        xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                        yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                        ' The ring's point becomes the rectangle's top-left corner, not its
                        ' centre. Width and height both start at R·A4, but the width also passes
                        ' through the rotation terms. With JP_Pi at π it comes out near −R·A4
                        ' while the height stays R·A4: R 2 and A4 5 give a width of about −10 and
                        ' a height of 10.
                        x2 = DcliXY(j, 1).R * A4
                        y2 = DcliXY(j, 1).R * A4
                        xx2 = ((x2 * Math.Cos(-JP_Pi / 2) + y2 * Math.Sin(-JP_Pi / 2)))
                        yy2 = y2
                        Dim RectCercle As New RectangleF(xCor1, yCor1, xx2, yy2)
                        ' Black when any hour flag is True, colour only when all three are False.
                        If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawEllipse(CrNoir05, RectCercle)
                        If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            ' In single-colour mode every ring is red. In colour mode the column
                            ' index picks the palette entry: northern pens run blue to red and
                            ' southern pens red to blue.
                            If flagColorVar = False Then
                                g.DrawEllipse(CrRouge05, RectCercle)
                            End If
                            If (flagColorVar = True) And FlagHemiNord Then
                                If i = 2 Then g.DrawEllipse(Bleu07, RectCercle)
                                If i = 3 Then g.DrawEllipse(ind7Jaune07, RectCercle)
                                If i = 4 Then g.DrawEllipse(ind7Vert07, RectCercle)
                                If i = 5 Then g.DrawEllipse(ind7Rouge07, RectCercle)
                                If i = 6 Then g.DrawEllipse(ind7Rose07, RectCercle)
                                If i = 7 Then g.DrawEllipse(ind7MauveUn07, RectCercle)
                                If i = 8 Then g.DrawEllipse(MauveDeux7, RectCercle)
                            End If
                            If (flagColorVar = True) And FlagHemiSud Then
                                If i = 2 Then g.DrawEllipse(C1, RectCercle)
                                If i = 3 Then g.DrawEllipse(C2, RectCercle)
                                If i = 4 Then g.DrawEllipse(C3, RectCercle)
                                If i = 5 Then g.DrawEllipse(C4, RectCercle)
                                If i = 6 Then g.DrawEllipse(C5, RectCercle)
                                If i = 7 Then g.DrawEllipse(C6, RectCercle)
                                If i = 8 Then g.DrawEllipse(C7, RectCercle)
                            End If

                        End If
                    End If
                Next
            Next

        End If

        'Trace des pastilles
        If flagPastilles Then
            ' Discs use the same points, corners and sizes as the rings but are filled. They are
            ' drawn whenever flagPastilles is set, after the rings, so they cover them.
            For j = 0 To upDcliXY
                For i = 2 To 8
                    If DcliXY(j, i).X <> 0 Then
                        x1 = DcliXY(j, i).X : y1 = DcliXY(j, i).Y
                        xx1 = x1 * A4 : yy1 = y1 * -A4
                        xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                        yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                        x2 = DcliXY(j, 1).R * A4
                        y2 = DcliXY(j, 1).R * A4
                        xx2 = ((x2 * Math.Cos(-JP_Pi / 2) + y2 * Math.Sin(-JP_Pi / 2)))
                        yy2 = y2

                        If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.FillEllipse(pbNoir, New RectangleF(xCor1, yCor1, xx2, yy2))
                        End If
                        If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then

                            ' Single-colour discs are red, like single-colour rings. The column
                            ' index matters only in colour mode.
                            If flagColorVar = False Then
                                g.FillEllipse(pbRouge, New RectangleF(xCor1, yCor1, xx2, yy2))
                            End If
                            If (flagColorVar = True) And FlagHemiNord Then
                                If i = 2 Then g.FillEllipse(Bleu07Br, New RectangleF(xCor1, yCor1, xx2, yy2))
                                If i = 3 Then g.FillEllipse(ind7Jaune07Br, New RectangleF(xCor1, yCor1, xx2, yy2))
                                If i = 4 Then g.FillEllipse(ind7Vert07Br, New RectangleF(xCor1, yCor1, xx2, yy2))
                                If i = 5 Then g.FillEllipse(ind7Rouge07Br, New RectangleF(xCor1, yCor1, xx2, yy2))
                                If i = 6 Then g.FillEllipse(ind7Rose07Br, New RectangleF(xCor1, yCor1, xx2, yy2))
                                If i = 7 Then g.FillEllipse(ind7MauveUn07Br, New RectangleF(xCor1, yCor1, xx2, yy2))
                                If i = 8 Then g.FillEllipse(MauveDeux7Br, New RectangleF(xCor1, yCor1, xx2, yy2))
                            End If
                            If (flagColorVar = True) And FlagHemiSud Then
                                ' Southern discs take F7 for column 2 down to F1 for column 8,
                                ' giving the same red-to-blue order as the C pens.
                                If i = 2 Then g.FillEllipse(F7, New RectangleF(xCor1, yCor1, xx2, yy2))
                                If i = 3 Then g.FillEllipse(F6, New RectangleF(xCor1, yCor1, xx2, yy2))
                                If i = 4 Then g.FillEllipse(F5, New RectangleF(xCor1, yCor1, xx2, yy2))
                                If i = 5 Then g.FillEllipse(F4, New RectangleF(xCor1, yCor1, xx2, yy2))
                                If i = 6 Then g.FillEllipse(F3, New RectangleF(xCor1, yCor1, xx2, yy2))
                                If i = 7 Then g.FillEllipse(F2, New RectangleF(xCor1, yCor1, xx2, yy2))
                                If i = 8 Then g.FillEllipse(F1, New RectangleF(xCor1, yCor1, xx2, yy2))
                            End If

                        End If
                    End If
                Next
            Next

        End If

        'Trace des tranches de temps de l'Analemme
        If flagBaCercles Then
            'Trace des tracés horaires entre les points
            'Trace des lignes de saisons TA - TB
            For j = 1 To upTA - 1 : x1 = TA(j - 1).X : y1 = TA(j - 1).Y
                ' Seven point series, TA to TG, print as open polylines, one per ring column. Each
                ' segment joins point j−1 to point j for j = 1 to upTA − 1, so the last point read
                ' is upTA − 1. Example: upTA 4 joins points 0-1, 1-2 and 2-3.
                xx1 = x1 * A4 : yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim Pt1 As New PointF(xCor1, yCor1)
                x2 = TA(j).X : y2 = TA(j).Y
                xx2 = x2 * A4 : yy2 = y2 * -A4
                xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim Pt2 As New PointF(xCor2, yCor2)
                ' The same black-or-colour rule as for the rings applies.
                If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(CrNoir05, Pt1, Pt2)
                If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                    If flagColorVar = False Then g.DrawLine(CrRouge05, Pt1, Pt2)
                    ' In colour mode TA takes the ring column 2 colour: blue in the north, C1 red
                    ' in the south. TB to TG follow columns 3 to 8 in order.
                    If FlagHemiNord And flagColorVar Then g.DrawLine(Bleu07, Pt1, Pt2)
                    If FlagHemiSud And flagColorVar Then g.DrawLine(C1, Pt1, Pt2)
                End If
            Next

            ' TB uses the ring column 3 colours: the light blue pen in the north, C2 in the south.
            For j = 1 To upTB - 1 : x1 = TB(j - 1).X : y1 = TB(j - 1).Y
                xx1 = x1 * A4 : yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim Pt1 As New PointF(xCor1, yCor1)
                x2 = TB(j).X : y2 = TB(j).Y
                xx2 = x2 * A4 : yy2 = y2 * -A4
                xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim Pt2 As New PointF(xCor2, yCor2)
                If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(CrNoir05, Pt1, Pt2)
                If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                    If flagColorVar = False Then g.DrawLine(CrRouge05, Pt1, Pt2)
                    If FlagHemiNord And flagColorVar Then g.DrawLine(ind7Jaune07, Pt1, Pt2)
                    If FlagHemiSud And flagColorVar Then g.DrawLine(C2, Pt1, Pt2)
                End If
            Next

            ' TC uses the ring column 4 colours, ind7Vert07 in the north and C3 in the south. The
            ' segment rule is unchanged.
            For j = 1 To upTC - 1 : x1 = TC(j - 1).X : y1 = TC(j - 1).Y
                xx1 = x1 * A4 : yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim Pt1 As New PointF(xCor1, yCor1)
                x2 = TC(j).X : y2 = TC(j).Y
                xx2 = x2 * A4 : yy2 = y2 * -A4
                xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim Pt2 As New PointF(xCor2, yCor2)
                If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(CrNoir05, Pt1, Pt2)
                If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                    If flagColorVar = False Then g.DrawLine(CrRouge05, Pt1, Pt2)
                    If FlagHemiNord And flagColorVar Then g.DrawLine(ind7Vert07, Pt1, Pt2)
                    If FlagHemiSud And flagColorVar Then g.DrawLine(C3, Pt1, Pt2)
                End If
            Next
            ' TD uses the ring column 5 colours, ind7Rouge07 in the north and C4 in the south.
            For j = 1 To upTD - 1 : x1 = TD(j - 1).X : y1 = TD(j - 1).Y
                xx1 = x1 * A4 : yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim Pt1 As New PointF(xCor1, yCor1)
                x2 = TD(j).X : y2 = TD(j).Y
                xx2 = x2 * A4 : yy2 = y2 * -A4
                xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim Pt2 As New PointF(xCor2, yCor2)
                If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(CrNoir05, Pt1, Pt2)
                If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                    If flagColorVar = False Then g.DrawLine(CrRouge05, Pt1, Pt2)
                    If FlagHemiNord And flagColorVar Then g.DrawLine(ind7Rouge07, Pt1, Pt2)
                    If FlagHemiSud And flagColorVar Then g.DrawLine(C4, Pt1, Pt2)
                End If
            Next
            ' TE uses the ring column 6 colours, ind7Rose07 in the north and C5 in the south.
            For j = 1 To upTE - 1 : x1 = TE(j - 1).X : y1 = TE(j - 1).Y
                xx1 = x1 * A4 : yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim Pt1 As New PointF(xCor1, yCor1)
                x2 = TE(j).X : y2 = TE(j).Y
                xx2 = x2 * A4 : yy2 = y2 * -A4
                xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim Pt2 As New PointF(xCor2, yCor2)
                If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(CrNoir05, Pt1, Pt2)
                If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                    If flagColorVar = False Then g.DrawLine(CrRouge05, Pt1, Pt2)
                    If FlagHemiNord And flagColorVar Then g.DrawLine(ind7Rose07, Pt1, Pt2)
                    If FlagHemiSud And flagColorVar Then g.DrawLine(C5, Pt1, Pt2)
                End If
            Next
            ' TF uses the ring column 7 colours, ind7MauveUn07 in the north and C6 in the south.
            For j = 1 To upTF - 1 : x1 = TF(j - 1).X : y1 = TF(j - 1).Y
                xx1 = x1 * A4 : yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim Pt1 As New PointF(xCor1, yCor1)
                x2 = TF(j).X : y2 = TF(j).Y
                xx2 = x2 * A4 : yy2 = y2 * -A4
                xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim Pt2 As New PointF(xCor2, yCor2)
                If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(CrNoir05, Pt1, Pt2)
                If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                    If flagColorVar = False Then g.DrawLine(CrRouge05, Pt1, Pt2)
                    If FlagHemiNord And flagColorVar Then g.DrawLine(ind7MauveUn07, Pt1, Pt2)
                    If FlagHemiSud And flagColorVar Then g.DrawLine(C6, Pt1, Pt2)
                End If
            Next
            ' TG uses the ring column 8 colours, pure red MauveDeux7 in the north and pure blue C7
            ' in the south, closing the seven bands.
            For j = 1 To upTG - 1 : x1 = TG(j - 1).X : y1 = TG(j - 1).Y
                xx1 = x1 * A4 : yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim Pt1 As New PointF(xCor1, yCor1)
                x2 = TG(j).X : y2 = TG(j).Y
                xx2 = x2 * A4 : yy2 = y2 * -A4
                xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim Pt2 As New PointF(xCor2, yCor2)
                If flagHeurestemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(CrNoir05, Pt1, Pt2)
                If flagHeurestemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                    If flagColorVar = False Then g.DrawLine(CrRouge05, Pt1, Pt2)
                    If FlagHemiNord And flagColorVar Then g.DrawLine(MauveDeux7, Pt1, Pt2)
                    If FlagHemiSud And flagColorVar Then g.DrawLine(C7, Pt1, Pt2)
                End If
            Next
        End If
        'Trace des lignes horaires
        For j = 0 To upHeureXY
            ' Hour lines cover indexes 0 through upHeureXY whatever the flags. Each label is
            ' lifted 7 units per character, so a three-character label gets R3 = −21 and starts 21
            ' units above its anchor.
            ok = Len(HeureXY(j).Heure)
            R3 = -7 * ok
            x1 = HeureXY(j).x1 : y1 = HeureXY(j).y1
            xx1 = x1 * A4 : yy1 = y1 * -A4
            xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
            yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
            Dim pt1 As New PointF(xCor1, yCor1)
            x2 = HeureXY(j).x2 : y2 = HeureXY(j).y2
            xx2 = x2 * A4 : yy2 = y2 * -A4
            xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
            yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
            Dim pt2 As New PointF(xCor2, yCor2)
            ' HrX and HrY are not local. This loop overwrites them with the page position of the
            ' label anchor x3,y3, so any other code reading them afterwards sees page values.
            HrX = HeureXY(j).x3 : HrY = HeureXY(j).y3
            xx1 = HrX * A4 : yy1 = HrY * -A4
            HrX = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
            HrY = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
            ' From the first pass onward, any runtime error in the rest of this procedure is
            ' passed over and execution resumes at the next statement. A failing draw call
            ' therefore leaves a gap instead of ending the print.
            On Error Resume Next
            g.DrawLine(CrNoir1, pt1, pt2)
            ' Labels are drawn 20 units left of the anchor in 12-point Arial, the largest type on
            ' the page.
            g.DrawString(HeureXY(j).Heure, New Font("Arial", 12), Brushes.Black, New PointF(HrX - 20, HrY + R3), SF)
        Next
        If flagHeurestemporaires = True Then
            If ValLATITUDE <= 58 Then
                For j = 0 To 12
                    ' Each straight line starts at column 0's x1,y1 and ends at column 1's x2,y2
                    ' of the same row.
                    x1 = HTempo(j, 0).x1 : y1 = HTempo(j, 0).y1
                    xx1 = x1 * A4
                    yy1 = y1 * -A4
                    xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                    Dim pthtempo1 As New PointF(xCor1, yCor1)
                    x2 = HTempo(j, 1).x2 : y2 = HTempo(j, 1).y2
                    xx2 = x2 * A4
                    yy2 = y2 * -A4
                    xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                    Dim pthtempo2 As New PointF(xCor2, yCor2)
                    g.DrawLine(CrOrange05, pthtempo1, pthtempo2)
                Next
                For j = 0 To 12
                    ' Labels are placed at the Nx,Ny stored in column 1 but take their text from
                    ' column 0's NH.
                    x1 = HTempo(j, 1).Nx : y1 = HTempo(j, 1).Ny
                    xx1 = x1 * A4
                    yy1 = y1 * -A4
                    xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                    g.DrawString(HTempo(j, 0).NH, New Font("Arial", 8), Brushes.Orange, New PointF(xCor1, yCor1), SF)
                Next
            End If
            If ValLATITUDE > 58 Then
                For j = 0 To 12
                    For i = 0 To 187 'JusquÀ 12 heures officiellement (théorique avec une tranche de 15 minutes.)
                        ' A segment is drawn only when its start has a non-zero x1 and the next
                        ' point a non-zero y1. Since i + 1 reaches 188, each row must hold at
                        ' least 189 points.
                        If HTempo(j, i).x1 <> 0 Then
                            If HTempo(j, i + 1).y1 <> 0 Then
                                x1 = HTempo(j, i).x1 : y1 = HTempo(j, i).y1
                                xx1 = x1 * A4
                                yy1 = y1 * -A4
                                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                                Dim pthtempo1 As New PointF(xCor1, yCor1)
                                x2 = HTempo(j, i + 1).x1 : y2 = HTempo(j, i + 1).y1
                                xx2 = x2 * A4
                                yy2 = y2 * -A4
                                xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                                yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                                Dim pthtempo2 As New PointF(xCor2, yCor2)
                                g.DrawLine(CrOrange05, pthtempo1, pthtempo2)
                            End If
                        End If
                    Next
                Next
                For j = 0 To 12
                    ' If point 188 is filled, the label goes at its Nx,Ny. Otherwise it goes on
                    ' every point whose y1 is non-zero and whose successor has x1 = 0, so a chain
                    ' broken in several places gets several labels. The text always comes from
                    ' point 188's NH.
                    x1 = HTempo(j, 188).x1 : y1 = HTempo(j, 188).y1
                    If x1 <> 0 Then
                        x1 = HTempo(j, 188).Nx : y1 = HTempo(j, 188).Ny
                        xx1 = x1 * A4
                        yy1 = y1 * -A4
                        xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                        yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                        g.DrawString(HTempo(j, 188).NH, New Font("Arial", 8), Brushes.Orange, New PointF(xCor1, yCor1), SF)
                    Else
                        For i = 1 To 188
                            If HTempo(j, i).x1 = 0 And HTempo(j, i - 1).y1 <> 0 Then
                                x1 = HTempo(j, i - 1).x1 : y1 = HTempo(j, i - 1).y1
                                xx1 = x1 * A4
                                yy1 = y1 * -A4
                                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                                g.DrawString(HTempo(j, 188).NH, New Font("Arial", 8), Brushes.Orange, New PointF(xCor1, yCor1), SF)
                            End If
                        Next
                    End If
                Next
            End If
        End If
        If flagHeuresBabyloniques = True Then
            ' Babylonian hours: 26 straight turquoise lines, 0 to 25, from column 0's start to
            ' column 1's end, but only 25 labels, 0 to 24, taken from column 0.
            For j = 0 To 25
                x1 = HBabylo(j, 0).x1 : y1 = HBabylo(j, 0).y1
                xx1 = x1 * A4
                yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim pt1 As New PointF(xCor1, yCor1)
                x2 = HBabylo(j, 1).x2 : y2 = HBabylo(j, 1).y2
                xx2 = x2 * A4
                yy2 = y2 * -A4
                xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim pt2 As New PointF(xCor2, yCor2)
                g.DrawLine(CrTurquoise05, pt1, pt2)
            Next
            For j = 0 To 24
                x1 = HBabylo(j, 0).Nx : y1 = HBabylo(j, 0).Ny
                xx1 = x1 * A4
                yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                g.DrawString(HBabylo(j, 0).NH, New Font("Arial", 8), Brushes.Turquoise, New PointF(xCor1, yCor1), SF)
            Next
        End If
        'Heures italiques
        If flagHeuresItaliques = True Then
            ' Italic hours follow the Babylonian layout exactly, in magenta: 26 lines, labels for
            ' 0 to 24 only.
            For j = 0 To 25
                x1 = HItaliq(j, 0).x1 : y1 = HItaliq(j, 0).y1
                xx1 = x1 * A4
                yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim pt1 As New PointF(xCor1, yCor1)
                x2 = HItaliq(j, 1).x2 : y2 = HItaliq(j, 1).y2
                xx2 = x2 * A4
                yy2 = y2 * -A4
                xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim pt2 As New PointF(xCor2, yCor2)
                g.DrawLine(CrMagenta05, pt1, pt2)
            Next
            For j = 0 To 24
                x1 = HItaliq(j, 0).Nx : y1 = HItaliq(j, 0).Ny
                xx1 = x1 * A4
                yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                g.DrawString(HItaliq(j, 0).NH, New Font("Arial", 8), Brushes.Magenta, New PointF(xCor1, yCor1), SF)
            Next
        End If
        'Trace de la méridienne
        If (flagMéridienneTMFait = True) And (Not (FlagEffacerMéridienneTM)) Then
            'Trace de la méridienne Metz
            For j = 1 To upMHP - 1
                ' Each curve is drawn segment by segment from point j to j+1 for j = 1 to upMHP −
                ' 1, so index 0 is never read. A zero Y at either end skips that segment and
                ' leaves a gap. The pen colour comes from the start point's R, V and B fields.
                If (MHP(j).Y <> 0) And (MHP(j + 1).Y <> 0) Then
                    R1 = MHP(j).R
                    R2 = MHP(j).V
                    R3 = MHP(j).B
                    ' A new 1.5-wide pen for each segment lets the colour change along the curve
                    ' from point to point.
                    Dim Crayon As New Pen(Color.FromArgb(R1, R2, R3), 1.5)
                    x1 = MHP(j).X : y1 = MHP(j).Y
                    xx1 = x1 * A4 : yy1 = y1 * -A4
                    xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                    Dim pt1Hp As New PointF(xCor1, yCor1)
                    x2 = MHP(j + 1).X : y2 = MHP(j + 1).Y
                    xx2 = x2 * A4 : yy2 = y2 * -A4
                    xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                    Dim pt2Hp As New PointF(xCor2, yCor2)
                    g.DrawLine(Crayon, pt1Hp, pt2Hp)
                End If
            Next
            'Trace de la méridienne Corsica
            For j = 1 To upMEA - 1
                ' The second curve follows the same segment and colour rules over MEA and its own
                ' bound upMEA.
                If (MEA(j).Y <> 0) And (MEA(j + 1).Y <> 0) Then
                    R1 = MEA(j).R
                    R2 = MEA(j).V
                    R3 = MEA(j).B
                    Dim crayon As New Pen(Color.FromArgb(R1, R2, R3), 1.5)
                    x1 = MEA(j).X : y1 = MEA(j).Y
                    xx1 = x1 * A4 : yy1 = y1 * -A4
                    xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                    Dim pt1Ea As New PointF(xCor1, yCor1)
                    x2 = MEA(j + 1).X : y2 = MEA(j + 1).Y
                    xx2 = x2 * A4 : yy2 = y2 * -A4
                    xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                    Dim pt2Ea As New PointF(xCor2, yCor2)
                    g.DrawLine(crayon, pt1Ea, pt2Ea)
                End If
            Next
            'Trace de la  méridienne Côte NORD merid Metz heure locale
            If FlagHemiNord Then
                ' Northern closing joins: the last MEA point to the first MHP point in blue. When
                ' both arrays have a non-zero Y at index 182, the first MEA point is also joined
                ' to MHP(182) in red.
                Dim Crayon As New Pen(Color.FromArgb(0, 0, 255), 1.5)
                x1 = MEA(upMEA).X : y1 = MEA(upMEA).Y
                xx1 = x1 * A4 : yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim pt1Hp As New PointF(xCor1, yCor1)
                x2 = MHP(1).X : y2 = MHP(1).Y
                xx2 = x2 * A4 : yy2 = y2 * -A4
                xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim pt2Hp As New PointF(xCor2, yCor2)
                g.DrawLine(Crayon, pt1Hp, pt2Hp)
                If MHP(182).Y <> 0 And MEA(182).Y <> 0 Then
                    Dim Crayon03 As New Pen(Color.FromArgb(255, 0, 0), 1.5)
                    x1 = MEA(1).X : y1 = MEA(1).Y
                    xx1 = x1 * A4 : yy1 = y1 * -A4
                    xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                    Dim pt3Hp As New PointF(xCor1, yCor1)
                    x2 = MHP(182).X : y2 = MHP(182).Y
                    xx2 = x2 * A4 : yy2 = y2 * -A4
                    xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                    Dim pt4Hp As New PointF(xCor2, yCor2)
                    g.DrawLine(Crayon03, pt3Hp, pt4Hp)
                End If
            End If
            'Trace de la  méridienne SUD merid Metz heure locale
            If FlagHemiSud Then
                ' Southern closing joins swap the ends: the first MEA point to MHP(upMHP − 1) in
                ' blue. Under the same index-182 test, MEA(upMEA − 1) is joined to the first MHP
                ' point in red.
                Dim Crayon As New Pen(Color.FromArgb(0, 0, 255), 1.5)
                x1 = MEA(1).X : y1 = MEA(1).Y
                xx1 = x1 * A4 : yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim pt1 As New PointF(xCor1, yCor1)
                x2 = MHP(upMHP - 1).X : y2 = MHP(upMHP - 1).Y
                xx2 = x2 * A4 : yy2 = y2 * -A4
                xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                Dim pt2 As New PointF(xCor2, yCor2)
                g.DrawLine(Crayon, pt1, pt2)
                If MHP(182).Y <> 0 And MEA(182).Y <> 0 Then
                    Dim Crayon02 As New Pen(Color.FromArgb(255, 0, 0), 1.5)
                    x1 = MEA(upMEA - 1).X : y1 = MEA(upMEA - 1).Y
                    xx1 = x1 * A4 : yy1 = y1 * -A4
                    xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                    Dim pt1Ea As New PointF(xCor1, yCor1)
                    x2 = MHP(1).X : y2 = MHP(1).Y
                    xx2 = x2 * A4 : yy2 = y2 * -A4
                    xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                    Dim pt2Ea As New PointF(xCor2, yCor2)
                    g.DrawLine(Crayon02, pt1Ea, pt2Ea)
                End If
            End If
            'Trace des dates Cordonnées polaires heure locale
            Dim CrNoir01 As New Pen(Color.Black, 1)
            R5 = Len("0/00")
            ' Each DCMéri record gives a label anchor Xe,Ye and text D, a ring at X,Y sized by R,
            ' and an angle P that sets the label's side. Records 0 through upDCMéri are all
            ' printed.
            For j = 0 To upDCMéri
                xx1 = DCMéri(j).Xe : yy1 = DCMéri(j).Ye
                xx1 = xx1 * A4 : yy1 = yy1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                ' P below JP_Pi puts the label half a line left of its anchor. P at or above JP_Pi
                ' moves it the same half line and also lifts it two lines.
                If DCMéri(j).P < JP_Pi Then
                    g.DrawString(DCMéri(j).D, New Font("Arial", 8), Brushes.Gray, New PointF(xCor1 - hautligne * 0.5, yCor1), SF) 'Impression date vers hémipshère Inférieur
                End If
                If DCMéri(j).P >= JP_Pi Then
                    g.DrawString(DCMéri(j).D, New Font("Arial", 8), Brushes.Gray, New PointF(xCor1 - hautligne * 0.5, yCor1 - hautligne * 2), SF) 'Impression date vers hémipsphère Supérieur
                End If
                ' The ring's corner is shifted by R/2 from X,Y on both axes before the transform,
                ' unlike the hour rings, which use their point directly as the corner.
                x1 = DCMéri(j).X - DCMéri(j).R / 2 : y1 = DCMéri(j).Y + DCMéri(j).R / 2
                xx1 = x1 * A4 : yy1 = y1 * -A4
                xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                x2 = DCMéri(j).R * A4
                y2 = DCMéri(j).R * A4
                xx2 = ((x2 * Math.Cos(-JP_Pi / 2) + y2 * Math.Sin(-JP_Pi / 2)))
                yy2 = y2
                Dim Rect30Met As New RectangleF(xCor1, yCor1, xx2, yy2)
                g.DrawEllipse(CrNoir01, Rect30Met)
            Next

            'Trace du méridien de Greenwich
            If frmCentreInaccessible.optHeureGreenwich.Checked Then flagBaMéridien = True
            If flagBaMéridien Then
                ' The vertical line is drawn only when XcentreINAC lies strictly between the x1 of
                ' frame records 0 and 3. It runs at that x from frame record 1's y1 to record 3's
                ' y1, and the whole block sits inside the meridian condition.
                If XcentreINAC > DssCad(0).x1 And XcentreINAC < DssCad(3).x1 Then
                    Dim CrLgITrame As New Pen(Color.DodgerBlue)
                    x1 = XcentreINAC : y1 = DssCad(1).y1
                    xx1 = x1 * A4 : yy1 = y1 * -A4
                    xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                    Dim pt5 As New PointF(xCor1, yCor1)
                    x2 = XcentreINAC : y2 = DssCad(3).y1
                    xx2 = x2 * A4 : yy2 = y2 * -A4
                    xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                    Dim pt6 As New PointF(xCor2, yCor2)
                    g.DrawLine(CrLgITrame, pt5, pt6)
                    y2 = DssCad(3).y1
                    xx2 = x2 * A4 : yy2 = y2 * -A4
                    xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                    ' The M label sits 15 units right of and 6 units above the line's second end.
                    g.DrawString("M", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(xCor2 + 15, yCor2 - 6), SF)
                End If
            End If
        End If

        'Trace des heures légales heure locale
        If flagHeuresLégalesFait = True Then
            ' When flagEffacerHeureLégale is True, both legal-hour curves and both sets of six
            ' change-day rings are drawn together. When it is False, each curve and its rings
            ' follow their own season flag further down.
            If flagEffacerHeureLégale Then
                'Trace de la Heure légale Printemps/Hiver
                For j = 1 To upLgHP - 1
                    ' Same segment rule as the meridian: j = 1 to upLgHP − 1, both Y values
                    ' non-zero, colour taken from the start point.
                    If (LgHP(j).Y <> 0) And (LgHP(j + 1).Y <> 0) Then
                        R1 = LgHP(j).R
                        R2 = LgHP(j).V
                        R3 = LgHP(j).B
                        Dim Cray3Hlh As New Pen(Color.FromArgb(R1, R2, R3), 1.5)
                        x1 = LgHP(j).X : y1 = LgHP(j).Y
                        xx1 = x1 * A4 : yy1 = y1 * -A4
                        xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                        yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                        Dim pt1Hlp As New PointF(xCor1, yCor1)
                        x2 = LgHP(j + 1).X : y2 = LgHP(j + 1).Y
                        xx2 = x2 * A4 : yy2 = y2 * -A4
                        xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                        yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                        Dim pt2Hlp As New PointF(xCor2, yCor2)
                        g.DrawLine(Cray3Hlh, pt1Hlp, pt2Hlp)
                    End If
                Next

                'Trace de la Heure légale Et/Automne
                For j = 1 To upLgEA - 1
                    ' The summer/autumn curve follows the same rule over lgEA and upLgEA, with its
                    ' own per-point colours.
                    If (lgEA(j).Y <> 0) And (lgEA(j + 1).Y <> 0) Then
                        R1 = lgEA(j).R
                        R2 = lgEA(j).V
                        R3 = lgEA(j).B
                        Dim cray4er As New Pen(Color.FromArgb(R1, R2, R3), 1.5)
                        x1 = lgEA(j).X : y1 = lgEA(j).Y
                        xx1 = x1 * A4 : yy1 = y1 * -A4
                        xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                        yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                        Dim pt1Ea As New PointF(xCor1, yCor1)
                        x2 = lgEA(j + 1).X : y2 = lgEA(j + 1).Y
                        xx2 = x2 * A4 : yy2 = y2 * -A4
                        xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                        yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                        Dim pt2Ea As New PointF(xCor2, yCor2)
                        g.DrawLine(cray4er, pt1Ea, pt2Ea)
                    End If
                Next
                'Trace des cercles des jours des changements heure légale Metz
                For j = 1 To 6
                    ' Six change-day rings, indexes 1 to 6, are positioned and sized like the hour
                    ' rings, with the point as corner, in 1-wide black.
                    x1 = DCHlegHP(j).X : y1 = DCHlegHP(j).Y
                    xx1 = x1 * A4 : yy1 = y1 * -A4
                    xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                    x2 = DCHlegHP(j).R * A4
                    y2 = DCHlegHP(j).R * A4
                    xx2 = ((x2 * Math.Cos(-JP_Pi / 2) + y2 * Math.Sin(-JP_Pi / 2)))
                    yy2 = y2
                    Dim Rect1Met As New RectangleF(xCor1, yCor1, xx2, yy2)
                    g.DrawEllipse(CrNoir1, Rect1Met)
                Next

                For j = 1 To 6
                    ' The second set of six change-day rings comes from DCHlegEA with the same
                    ' layout and pen.
                    x1 = DCHlegEA(j).X : y1 = DCHlegEA(j).Y
                    xx1 = x1 * A4 : yy1 = y1 * -A4
                    xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                    x2 = DCHlegEA(j).R * A4
                    y2 = DCHlegEA(j).R * A4
                    xx2 = ((x2 * Math.Cos(-JP_Pi / 2) + y2 * Math.Sin(-JP_Pi / 2)))
                    yy2 = y2
                    Dim Rect1Met As New RectangleF(xCor1, yCor1, xx2, yy2)
                    g.DrawEllipse(CrNoir1, Rect1Met)
                Next
            End If
            If (Not (flagEffacerHeureLégale)) Then
                ' Only the winter/spring curve and its rings print when this flag is set. Both
                ' season flags together give the same output as the True branch above.
                If flagLégalHiverPrintemps Then
                    'Trace de la Heure légale Printemps/Hiver
                    For j = 1 To upLgHP - 1
                        If (LgHP(j).Y <> 0) And (LgHP(j + 1).Y <> 0) Then
                            R1 = LgHP(j).R
                            R2 = LgHP(j).V
                            R3 = LgHP(j).B
                            Dim cray3Hl As New Pen(Color.FromArgb(R1, R2, R3), 1.5)
                            x1 = LgHP(j).X : y1 = LgHP(j).Y
                            xx1 = x1 * A4 : yy1 = y1 * -A4
                            xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                            yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                            Dim pt1Hlp As New PointF(xCor1, yCor1)
                            x2 = LgHP(j + 1).X : y2 = LgHP(j + 1).Y
                            xx2 = x2 * A4 : yy2 = y2 * -A4
                            xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                            yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                            Dim pt2Hlp As New PointF(xCor2, yCor2)
                            g.DrawLine(cray3Hl, pt1Hlp, pt2Hlp)
                        End If
                    Next
                    'Trace des cercles des jours des changements heure légale Metz
                    For j = 1 To 6
                        x1 = DCHlegHP(j).X : y1 = DCHlegHP(j).Y
                        xx1 = x1 * A4 : yy1 = y1 * -A4
                        xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                        yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                        x2 = DCHlegHP(j).R * A4
                        y2 = DCHlegHP(j).R * A4
                        xx2 = ((x2 * Math.Cos(-JP_Pi / 2) + y2 * Math.Sin(-JP_Pi / 2)))
                        yy2 = y2
                        Dim Rect1Met As New RectangleF(xCor1, yCor1, xx2, yy2)
                        g.DrawEllipse(CrNoir1, Rect1Met)
                    Next
                End If
                ' The summer/autumn curve and its six rings follow their own flag, independent of
                ' the winter/spring one.
                If flagLégalEtéAutomne Then
                    'Trace de la Heure légale Et/Automne
                    For j = 1 To upLgEA - 1
                        If (lgEA(j).Y <> 0) And (lgEA(j + 1).Y <> 0) Then
                            R1 = lgEA(j).R
                            R2 = lgEA(j).V
                            R3 = lgEA(j).B
                            Dim cray4 As New Pen(Color.FromArgb(R1, R2, R3), 1.5)
                            x1 = lgEA(j).X : y1 = lgEA(j).Y
                            xx1 = x1 * A4 : yy1 = y1 * -A4
                            xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                            yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                            Dim pt1Ea As New PointF(xCor1, yCor1)
                            x2 = lgEA(j + 1).X : y2 = lgEA(j + 1).Y
                            xx2 = x2 * A4 : yy2 = y2 * -A4
                            xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                            yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                            Dim pt2Ea As New PointF(xCor2, yCor2)
                            g.DrawLine(cray4, pt1Ea, pt2Ea)
                        End If
                    Next
                    'Trace des cercles des jours des changements heure légale Metz
                    For j = 1 To 6
                        x1 = DCHlegEA(j).X : y1 = DCHlegEA(j).Y
                        xx1 = x1 * A4 : yy1 = y1 * -A4
                        xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                        yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                        x2 = DCHlegEA(j).R * A4
                        y2 = DCHlegEA(j).R * A4
                        xx2 = ((x2 * Math.Cos(-JP_Pi / 2) + y2 * Math.Sin(-JP_Pi / 2)))
                        yy2 = y2
                        Dim Rect1Met As New RectangleF(xCor1, yCor1, xx2, yy2)
                        g.DrawEllipse(CrNoir1, Rect1Met)
                    Next
                End If
            End If
        End If
        'Trace des anniversaires
        If (flagAnniversaireOK = True) And (Not (FlagEffacerAnniversaire)) Then
            For j = 0 To upDCAni
                ' Only rows with a non-zero column-0 R are drawn. The position comes from column 1
                ' and the radius from column 0, in thin sky blue.
                If DCAni(j, 0).R <> 0 Then 'Solstice été
                    x1 = DCAni(j, 1).X : y1 = DCAni(j, 1).Y
                    xx1 = x1 * A4 : yy1 = y1 * -A4
                    xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                    yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                    x2 = DCAni(j, 0).R * A4
                    y2 = DCAni(j, 0).R * A4
                    xx2 = ((x2 * Math.Cos(-JP_Pi / 2) + y2 * Math.Sin(-JP_Pi / 2)))
                    yy2 = y2
                    Dim RectEtéAni As New RectangleF(xCor1, yCor1, xx2, yy2)
                    g.DrawEllipse(CrBleuCiel05, RectEtéAni)
                End If
            Next
        End If

        ' Trace des anniversaires tranne de temps tropiques
        Dim Nh1, Jour, NN2 As Integer
        ' CrayonBA is replaced by a new pen for each segment drawn in the three day-band blocks
        ' below.
        Dim CrayonBA As Pen
        'Trace de la lg heure DB
        If (flagAnDB = True) Then
            ' flagAnDB draws both band arrays for days 1 to NbHeures in 1.5-wide pens. LgHPbr
            ' segments j = 1 to 47 read points up to 48, and lgEAbr segments j = 1 to 48 read
            ' points up to 49. A zero Y at either end skips the segment.
            Nh1 = NbHeures
            'Trace des colonnes d'info sauf la premiere
            For Jour = 1 To Nh1
                For j = 1 To 47
                    If (LgHPbr(Jour, j).Y <> 0) And (LgHPbr(Jour, j + 1).Y <> 0) Then
                        R1 = LgHPbr(Jour, j).R
                        R2 = LgHPbr(Jour, j).V
                        R3 = LgHPbr(Jour, j).B
                        CrayonBA = New Pen(Color.FromArgb(R1, R2, R3), 1.5)
                        x1 = LgHPbr(Jour, j).X : y1 = LgHPbr(Jour, j).Y
                        xx1 = x1 * A4 : yy1 = y1 * -A4
                        xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                        yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                        Dim pt1Seg As New PointF(xCor1, yCor1)
                        x2 = LgHPbr(Jour, j + 1).X : y2 = LgHPbr(Jour, j + 1).Y
                        xx2 = x2 * A4 : yy2 = y2 * -A4
                        xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                        yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                        Dim pt2Seg As New PointF(xCor2, yCor2)
                        g.DrawLine(CrayonBA, pt1Seg, pt2Seg)
                    End If
                Next
            Next
            'Trace de la lg heure TB
            Nh1 = NbHeures
            For Jour = 1 To Nh1
                For j = 1 To 48
                    If (lgEAbr(Jour, j).Y <> 0) And (lgEAbr(Jour, j + 1).Y <> 0) Then
                        R1 = lgEAbr(Jour, j).R
                        R2 = lgEAbr(Jour, j).V
                        R3 = lgEAbr(Jour, j).B
                        CrayonBA = New Pen(Color.FromArgb(R1, R2, R3), 1.5)
                        x1 = lgEAbr(Jour, j).X : y1 = lgEAbr(Jour, j).Y
                        xx1 = x1 * A4 : yy1 = y1 * -A4
                        xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                        yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                        Dim pt1 As New PointF(xCor1, yCor1)
                        x2 = lgEAbr(Jour, j + 1).X : y2 = lgEAbr(Jour, j + 1).Y
                        xx2 = x2 * A4 : yy2 = y2 * -A4
                        xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                        yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                        Dim pt2 As New PointF(xCor2, yCor2)
                        g.DrawLine(CrayonBA, pt1, pt2)
                    End If
                Next
            Next
        End If

        'Trace des heures légales DB
        If (flagHPDB = True) Then
            ' flagHPDB picks one array per hemisphere, with a 1-wide pen: LgHPbr in the north,
            ' lgEAbr in the south. The flagEADB block below makes the opposite choice.
            Nh1 = NbHeures
            'Trace des colonnes d'info sauf la premiere
            For Jour = 1 To Nh1
                'Trace des Hiver Printemps
                If FlagHemiNord Then
                    For j = 1 To 47
                        If (LgHPbr(Jour, j).Y <> 0) And (LgHPbr(Jour, j + 1).Y <> 0) Then
                            R1 = LgHPbr(Jour, j).R
                            R2 = LgHPbr(Jour, j).V
                            R3 = LgHPbr(Jour, j).B
                            CrayonBA = New Pen(Color.FromArgb(R1, R2, R3), 1)
                            x1 = LgHPbr(Jour, j).X : y1 = LgHPbr(Jour, j).Y
                            xx1 = x1 * A4 : yy1 = y1 * -A4
                            xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                            yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                            Dim pt1Seg As New PointF(xCor1, yCor1)
                            x2 = LgHPbr(Jour, j + 1).X : y2 = LgHPbr(Jour, j + 1).Y
                            xx2 = x2 * A4 : yy2 = y2 * -A4
                            xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                            yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                            Dim pt2Seg As New PointF(xCor2, yCor2)
                            g.DrawLine(CrayonBA, pt1Seg, pt2Seg)
                        End If
                    Next
                End If
                If FlagHemiSud Then
                    For j = 1 To 48
                        If (lgEAbr(Jour, j).Y <> 0) And (lgEAbr(Jour, j + 1).Y <> 0) Then
                            R1 = lgEAbr(Jour, j).R
                            R2 = lgEAbr(Jour, j).V
                            R3 = lgEAbr(Jour, j).B
                            CrayonBA = New Pen(Color.FromArgb(R1, R2, R3), 1)
                            x1 = lgEAbr(Jour, j).X : y1 = lgEAbr(Jour, j).Y
                            xx1 = x1 * A4 : yy1 = y1 * -A4
                            xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                            yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                            Dim pt1 As New PointF(xCor1, yCor1)
                            x2 = lgEAbr(Jour, j + 1).X : y2 = lgEAbr(Jour, j + 1).Y
                            xx2 = x2 * A4 : yy2 = y2 * -A4
                            xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                            yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                            Dim pt2 As New PointF(xCor2, yCor2)
                            g.DrawLine(CrayonBA, pt1, pt2)
                        End If
                    Next
                End If
            Next
        End If

        'Trace des heures légales DB
        If (flagEADB = True) Then
            ' flagEADB uses lgEAbr in the north and LgHPbr in the south. The three day-band flags
            ' are tested independently, so several can print over one another.
            Nh1 = NbHeures
            'Trace des colonnes d'info sauf la premiere
            For Jour = 1 To Nh1
                'Trace des Ete Automne
                If FlagHemiNord Then
                    For j = 1 To 48
                        If (lgEAbr(Jour, j).Y <> 0) And (lgEAbr(Jour, j + 1).Y <> 0) Then
                            R1 = lgEAbr(Jour, j).R
                            R2 = lgEAbr(Jour, j).V
                            R3 = lgEAbr(Jour, j).B
                            CrayonBA = New Pen(Color.FromArgb(R1, R2, R3), 1)
                            x1 = lgEAbr(Jour, j).X : y1 = lgEAbr(Jour, j).Y
                            xx1 = x1 * A4 : yy1 = y1 * -A4
                            xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                            yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                            Dim pt1Seg As New PointF(xCor1, yCor1)
                            x2 = lgEAbr(Jour, j + 1).X : y2 = lgEAbr(Jour, j + 1).Y
                            xx2 = x2 * A4 : yy2 = y2 * -A4
                            xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                            yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                            Dim pt2Seg As New PointF(xCor2, yCor2)
                            g.DrawLine(CrayonBA, pt1Seg, pt2Seg)
                        End If
                    Next
                End If
                'Trace des Hiver Printemps
                If FlagHemiSud Then
                    For j = 1 To 47
                        If (LgHPbr(Jour, j).Y <> 0) And (LgHPbr(Jour, j + 1).Y <> 0) Then
                            R1 = LgHPbr(Jour, j).R
                            R2 = LgHPbr(Jour, j).V
                            R3 = LgHPbr(Jour, j).B
                            CrayonBA = New Pen(Color.FromArgb(R1, R2, R3), 1)
                            x1 = LgHPbr(Jour, j).X : y1 = LgHPbr(Jour, j).Y
                            xx1 = x1 * A4 : yy1 = y1 * -A4
                            xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
                            yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
                            Dim pt1Seg As New PointF(xCor1, yCor1)
                            x2 = LgHPbr(Jour, j + 1).X : y2 = LgHPbr(Jour, j + 1).Y
                            xx2 = x2 * A4 : yy2 = y2 * -A4
                            xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
                            yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
                            Dim pt2Seg As New PointF(xCor2, yCor2)
                            g.DrawLine(CrayonBA, pt1Seg, pt2Seg)
                        End If
                    Next
                End If
            Next

        End If

        '****************************************************************************
        ' Tracé des styles
        '****************************************************************************

        'tracepoint pour le Style droit 
        x1 = DssSty(0).x1 : y1 = DssSty(0).y1
        ' The style base line runs from DssSty(0) to DssSty(1) in lime and is printed whatever the
        ' flags.
        xx1 = x1 * A4 : yy1 = y1 * -A4
        xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
        yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
        Dim pt10, pt11 As PointF
        pt10 = New PointF(xCor1, yCor1)
        x2 = DssSty(1).x1 : y2 = DssSty(1).y1
        xx2 = x2 * A4 : yy2 = y2 * -A4
        xCor2 = ((xx2 * Math.Cos(-JP_Pi / 2) + yy2 * Math.Sin(-JP_Pi / 2))) + DecalX
        yCor2 = (-xx2 * Math.Sin(-JP_Pi / 2) + yy2 * Math.Cos(-JP_Pi / 2)) + DecalY
        pt11 = New PointF(xCor2, yCor2)
        g.DrawLine(CrVert1, pt10, pt11)
        'tracepoint pour le Sud 
        x1 = DssSty(2).x1 : y1 = DssSty(2).y1
        ' The Su and No texts are written at DssSty(2) and DssSty(3), each 12 units left of its
        ' transformed point.
        xx1 = x1 * A4 : yy1 = y1 * -A4
        xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
        yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
        g.DrawString(DssSty(2).Su, New Font("Arial", 8), Brushes.Lime, xCor1 - 12, yCor1, SF) '12 cadrage pour écrire dans le cadran
        'tracepoint pour le Nord
        x1 = DssSty(3).x1 : y1 = DssSty(3).y1
        xx1 = x1 * A4 : yy1 = y1 * -A4
        xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
        yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
        g.DrawString(DssSty(3).No, New Font("Arial", 8), Brushes.Lime, xCor1 - 12, yCor1, SF) '12 cadrage pour écrire dans le cadran
        ' The cross at XSdC,YSdC is two 16-unit strokes centred on the transformed point, with SD
        ' written from that centre.
        x1 = XSdC : y1 = YSdC
        xx1 = x1 * A4 : yy1 = y1 * -A4
        xCor1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
        yCor1 = (-xx1 * Math.Sin(-JP_Pi / 2) + yy1 * Math.Cos(-JP_Pi / 2)) + DecalY
        Dim pt30A, pt31A As PointF
        Dim pt30B, pt31B As PointF
        pt30A = New PointF(xCor1 - 8, yCor1)
        pt31A = New PointF(xCor1 + 8, yCor1)
        pt30B = New PointF(xCor1, yCor1 - 8)
        pt31B = New PointF(xCor1, yCor1 + 8)
        g.DrawLine(CrNoir1, pt30A, pt31A)
        g.DrawLine(CrNoir1, pt30B, pt31B)
        g.DrawString("SD", New Font("Arial", 8), Brushes.Black, xCor1, yCor1, SF)


        'Ecriture par dessus le dessin
        'Ecriture des données brutes

        x1 = largpaysheet / 2 : y1 = minY
        ' largpaysheet/2 is fed in as a drawing x, but that term is multiplied by the near-zero
        ' cosine. Page x therefore ends up about minY·A4 + DecalX, the drawing's left edge, and
        ' the title sits 1.5 lines left of it.
        xx1 = x1 * A4 : yy1 = y1 * -A4
        x1 = ((xx1 * Math.Cos(-JP_Pi / 2) + yy1 * Math.Sin(-JP_Pi / 2))) + DecalX
        y1 = hautpaysheet / 2
        ' The title starts 3 units above mid-height per character. "Données brutes" has 14
        ' characters, so it starts 42 units above the middle.
        R5 = Len("Données brutes")
        g.DrawString("Données brutes", New Font("Arial", 8), Brushes.Black, x1 - hautligne * 1.5, y1 - R5 * 3, SF)
        'Ecriture des données du bas
        g.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, hautligne + 3, hautligne * 2, SF)

        ' ev.HasMorePages is left False, so the job ends after this page.
        picBaseInaccessible.Focus()
        ' After the table and distance captions go into the first left-hand column, focus returns
        ' to the picture box and the form is raised at the end of every printed page.
        Me.BringToFront()

    End Sub

End Class
