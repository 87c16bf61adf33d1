' Draws a complete dial onto one printed page from arrays and flags declared outside the method.
' It prints the header text, then the meridian line, then either circles, dots or polylines with
' the HeureXY labels, or, in minute mode, the minute divisions and curves. After that come the
' seasonal-hour lines, the mean-time curve with its date markers, and the anniversary boxes. Every
' model point goes through one chain: add OffX and OffY, multiply by A4 with Y negated, rotate by
' -JP_90, then add the page origin bzX, bzY. A4 and the origin are computed first from the paper
' size, a reserved text band and the model extents minX, maxX, minY and maxY, so those extents
' must be valid before printing starts. Layers are drawn in a fixed order, so later ones paint
' over earlier ones; HasMorePages is never set, so printing ends after this page.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmDessiner
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' PrintPage handler that ignores sender and draws only through ev.Graphics. Besides the form's
    ''' own fields it reads controls on frmParamCadran and on this form's labels, so those must hold
    ''' their final values before printing is triggered.
    ''' </summary>
    Private Sub pd_ImprimeMéridiennePaysage(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim Gr As Graphics = ev.Graphics
        ' c and d are loop counters reused by every block below, and sLen holds the length of the
        ' current HeureXY label.
        Dim c, d, sLen As Integer
        ' X1/Y1 and X2/Y2 hold shifted model points, Xr/Yr the scaled values and Xp/Yp the page
        ' position. They are shared by every block, and one later block reads X2 left over from
        ' the line drawn just before it, so the order of statements there matters.
        Dim SpacePix, X1, Y1, X2, Y2, Taille, Xr, Yr, Xp, Yp, Xt, Yt As Single
        Dim Rx, Ry As Single
        Dim R, V, B As Integer
        ' Seven outline pens, one per colour step. Suffixes H12 down to H6 pair with DcliXY
        ' columns 2 to 8 and with the arrays TA to TG in that order.
        Dim CLRiM_H12RT, CLRiM_H11RT, CLRiM_H10RT, CLRiM_H9RT, CLRiM_H8RT, CLRiM_H7RT, CLRiM_H6RT As System.Drawing.Pen
        ' Solid brushes with the same seven colours as the RT pens, used when circles are filled
        ' instead of outlined.
        Dim CLRiM_H12RP, CLRiM_H11RP, CLRiM_H10RP, CLRiM_H9RP, CLRiM_H8RP, CLRiM_H7RP, CLRiM_H6RP As System.Drawing.SolidBrush
        ' The RTS pens are the RT colours with the red and blue components swapped; for example,
        ' H11 (59,175,255) becomes (255,175,59), and H12 pure blue becomes pure red.
        Dim CLRiM_H12RTS, CLRiM_H11RTS, CLRiM_H10RTS, CLRiM_H9RTS, CLRiM_H8RTS, CLRiM_H7RTS, CLRiM_H6RTS As System.Drawing.Pen
        ' The RPS brushes carry exactly the same colours as the RP brushes; the southern branch
        ' differs only in which column is given which brush.
        Dim CLRiM_H12RPS, CLRiM_H11RPS, CLRiM_H10RPS, CLRiM_H9RPS, CLRiM_H8RPS, CLRiM_H7RPS, CLRiM_H6RPS As System.Drawing.SolidBrush
        ' Gray pens 0.5, 1 and 2 units wide, selected by the ep values 1, 2 and 3 of LgMinMer.
        Dim VGris05, VGris10, VGris20 As System.Drawing.Pen
        Dim LongTexte As Single
        ' The CLRiN pens repeat the RT colours and the CLRiS pens repeat the RTS colours; only the
        ' minute curves DMinA to DMinG use them.
        Dim CLRiN_H12, CLRiN_H11, CLRiN_H10, CLRiN_H9, CLRiN_H8, CLRiN_H7, CLRiN_H6 As System.Drawing.Pen
        Dim CLRiS_H12, CLRiS_H11, CLRiS_H10, CLRiS_H9, CLRiS_H8, CLRiS_H7, CLRiS_H6 As System.Drawing.Pen
        ' Sheet extents read from PaperSize, which are in hundredths of an inch; margins are not
        ' subtracted.
        Dim PaperHautPage, PaperLargPage As Single
        Dim GRarial8 As Font
        ' breakChar is the line height of Arial 8 and serves as the layout unit for the header
        ' columns and label offsets; CharHeight is the band width kept free of the drawing.
        Dim breakChar, CharHeight As Single
        ' bzX and bzY are the page position of the transformed model origin; OffX and OffY are
        ' added to every model coordinate before scaling.
        Dim bzX, bzY, OffX, OffY As Single
        ' PenTrait is recreated for each coloured segment; PenRond and BrPastille are recreated
        ' once per DcliXY row.
        Dim PenTrait As System.Drawing.Pen
        Dim PenRond As System.Drawing.Pen
        Dim BrPastille As System.Drawing.SolidBrush

        ' Colour tables: every pen is 1 unit wide, and each set runs from blue for H12 to red for
        ' H6.
        CLRiM_H12RT = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(0, System.Byte), CType(255, System.Byte)), 1)
        CLRiM_H11RT = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(59, System.Byte), CType(175, System.Byte), CType(255, System.Byte)), 1)
        CLRiM_H10RT = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(116, System.Byte), CType(255, System.Byte), CType(226, System.Byte)), 1)
        CLRiM_H9RT = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(168, System.Byte), CType(255, System.Byte), CType(173, System.Byte)), 1)
        CLRiM_H8RT = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(225, System.Byte), CType(255, System.Byte), CType(114, System.Byte)), 1)
        CLRiM_H7RT = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(166, System.Byte), CType(56, System.Byte)), 1)
        CLRiM_H6RT = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(0, System.Byte), CType(0, System.Byte)), 1)
        CLRiM_H12RP = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(0, System.Byte), CType(255, System.Byte)))
        CLRiM_H11RP = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(59, System.Byte), CType(175, System.Byte), CType(255, System.Byte)))
        CLRiM_H10RP = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(116, System.Byte), CType(255, System.Byte), CType(226, System.Byte)))
        CLRiM_H9RP = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(168, System.Byte), CType(255, System.Byte), CType(173, System.Byte)))
        CLRiM_H8RP = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(225, System.Byte), CType(255, System.Byte), CType(114, System.Byte)))
        CLRiM_H7RP = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(166, System.Byte), CType(56, System.Byte)))
        CLRiM_H6RP = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(0, System.Byte), CType(0, System.Byte)))

        ' Southern outline pens, which run from red for H12 to blue for H6, mirroring the northern
        ' set.
        CLRiM_H12RTS = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(0, System.Byte), CType(0, System.Byte)), 1)
        CLRiM_H11RTS = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(175, System.Byte), CType(59, System.Byte)), 1)
        CLRiM_H10RTS = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(226, System.Byte), CType(255, System.Byte), CType(116, System.Byte)), 1)
        CLRiM_H9RTS = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(173, System.Byte), CType(255, System.Byte), CType(168, System.Byte)), 1)
        CLRiM_H8RTS = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(114, System.Byte), CType(255, System.Byte), CType(225, System.Byte)), 1)
        CLRiM_H7RTS = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(56, System.Byte), CType(166, System.Byte), CType(255, System.Byte)), 1)
        CLRiM_H6RTS = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(0, System.Byte), CType(255, System.Byte)), 1)
        ' Brushes for filled dots in the southern branch; the colours repeat the northern RP
        ' brushes.
        CLRiM_H12RPS = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(0, System.Byte), CType(255, System.Byte)))
        CLRiM_H11RPS = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(59, System.Byte), CType(175, System.Byte), CType(255, System.Byte)))
        CLRiM_H10RPS = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(116, System.Byte), CType(255, System.Byte), CType(226, System.Byte)))
        CLRiM_H9RPS = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(168, System.Byte), CType(255, System.Byte), CType(173, System.Byte)))
        CLRiM_H8RPS = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(225, System.Byte), CType(255, System.Byte), CType(114, System.Byte)))
        CLRiM_H7RPS = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(166, System.Byte), CType(56, System.Byte)))
        CLRiM_H6RPS = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(0, System.Byte), CType(0, System.Byte)))

        VGris05 = New System.Drawing.Pen(System.Drawing.Color.Gray, 0.5)
        VGris10 = New System.Drawing.Pen(System.Drawing.Color.Gray, 1)
        VGris20 = New System.Drawing.Pen(System.Drawing.Color.Gray, 2)

        ' Pens for the minute curves in the northern branch.
        CLRiN_H12 = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(0, System.Byte), CType(255, System.Byte)), 1)
        CLRiN_H11 = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(59, System.Byte), CType(175, System.Byte), CType(255, System.Byte)), 1)
        CLRiN_H10 = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(116, System.Byte), CType(255, System.Byte), CType(226, System.Byte)), 1)
        CLRiN_H9 = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(168, System.Byte), CType(255, System.Byte), CType(173, System.Byte)), 1)
        CLRiN_H8 = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(225, System.Byte), CType(255, System.Byte), CType(114, System.Byte)), 1)
        CLRiN_H7 = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(166, System.Byte), CType(56, System.Byte)), 1)
        CLRiN_H6 = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(0, System.Byte), CType(0, System.Byte)), 1)

        ' Pens for the minute curves in the southern branch.
        CLRiS_H12 = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(0, System.Byte), CType(0, System.Byte)), 1)
        CLRiS_H11 = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(175, System.Byte), CType(59, System.Byte)), 1)
        CLRiS_H10 = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(226, System.Byte), CType(255, System.Byte), CType(116, System.Byte)), 1)
        CLRiS_H9 = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(173, System.Byte), CType(255, System.Byte), CType(168, System.Byte)), 1)
        CLRiS_H8 = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(114, System.Byte), CType(255, System.Byte), CType(225, System.Byte)), 1)
        CLRiS_H7 = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(56, System.Byte), CType(166, System.Byte), CType(255, System.Byte)), 1)
        CLRiS_H6 = New System.Drawing.Pen(System.Drawing.Color.FromArgb(CType(0, System.Byte), CType(0, System.Byte), CType(255, System.Byte)), 1)

        ' Width is later used as the horizontal page extent and the height/width ratio enters the
        ' scale.
        PaperLargPage = ev.PageSettings.PaperSize.Width
        PaperHautPage = ev.PageSettings.PaperSize.Height

        ' This font is only measured here; labels below create their own Arial fonts.
        GRarial8 = New System.Drawing.Font("Arial", 8)

        ' GetHeight(Gr) returns the line spacing in Gr's current unit, so every breakChar offset
        ' follows the printer graphics' page unit.
        breakChar = GRarial8.GetHeight(Gr)
        ' Ten line heights are reserved. The scale computed next equals (PaperLargPage -
        ' CharHeight) * PaperHautPage / PaperLargPage divided by the X span. Example: breakChar 12
        ' gives CharHeight 120; with paper 827 by 1169 and maxX - minX = 300, A4 = 707 / (300 /
        ' 1.4135) ≈ 3.331, and the span maps to about 999 units.
        CharHeight = breakChar * 10

        ' ATTENTION      A4 est l'échelle
        A4 = (PaperLargPage - CharHeight) / ((maxX - minX) / (PaperHautPage / PaperLargPage))

        ' bzX places the scaled midpoint of minY..maxY at mid-width. bzY subtracts half the scaled
        ' X span from mid-height. With the figures above, bzY = 584.5 - 499.7 ≈ 84.8.
        bzX = PaperLargPage / 2 - (maxY + minY) / 2 * A4
        bzY = PaperHautPage / 2 - (maxX - minX) / 2 * A4
        ' Subtracting minX here means model X values are measured from minX before scaling; minX
        ' enters nowhere else except the span.
        OffX = xCe - minX
        OffY = yCe

        ' With this flag pair the band grows from 10 to 25 line heights, and A4, bzX and bzY are
        ' recomputed from the same formulas. With the example above (breakChar 12), CharHeight
        ' becomes 300 and A4 drops from about 3.33 to 527 / 212.23 ≈ 2.48, shrinking the whole
        ' drawing.
        If flagMatinSoir And Not flag2plagesOK Then
            'Pour inclure les 2 heures dans le FIT
            CharHeight = breakChar * 25
            A4 = (PaperLargPage - CharHeight) / ((maxX - minX) / (PaperHautPage / PaperLargPage))
            bzX = PaperLargPage / 2 - (maxY + minY) / 2 * A4
            bzY = PaperHautPage / 2 - (maxX - minX) / 2 * A4
            OffX = xCe - minX
            OffY = yCe
        End If

        ' OffY already holds yCe from the assignments above, so for these flags it keeps that
        ' value.
        If flag2plagesOK Or flagSeptentrional Or flagAustral Then
            OffY = yCe
        End If

        ' Fixed pens and brushes for the layers below; widths are in Gr's units.
        Dim PenNoir05 As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, 0.5)
        Dim PenNoir1 As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, 1)
        Dim PenNoir2 As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, 2)
        Dim PenNoir25 As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, 2.5)
        Dim PenOrange05 As System.Drawing.Pen = New System.Drawing.Pen(Color.Orange, 0.5)
        Dim PenRouge05 As System.Drawing.Pen = New System.Drawing.Pen(Color.Red, 0.5)
        Dim PenRouge1 As System.Drawing.Pen = New System.Drawing.Pen(Color.Red, 1)
        Dim PenVert1 As System.Drawing.Pen = New System.Drawing.Pen(Color.Lime, 1)
        Dim PenBleu05 As System.Drawing.Pen = New System.Drawing.Pen(Color.DodgerBlue, 0.5)
        Dim PenBleu1 As System.Drawing.Pen = New System.Drawing.Pen(Color.DodgerBlue, 1)
        Dim PenTurquoise05 As System.Drawing.Pen = New System.Drawing.Pen(Color.Turquoise, 0.5)
        Dim PenMagenta05 As System.Drawing.Pen = New System.Drawing.Pen(Color.Magenta, 0.5)
        Dim BrRouge As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(Color.Red)
        Dim BrNoir As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(Color.Black)
        Dim BrBleu As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(Color.DodgerBlue)
        ' Every string in this method is drawn with this format, so text runs downward from its
        ' anchor. X offsets therefore move a label sideways, and Y offsets move it along its
        ' reading direction.
        Dim StY3 As StringFormat = New StringFormat()
        StY3.FormatFlags = StringFormatFlags.DirectionVertical

        'ON ECRIT LES RENSEIGNEMENTS DU CADRAN
        Gr.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, PaperLargPage - breakChar * 3, breakChar * 2, StY3)
        Gr.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, PaperLargPage - breakChar * 4, breakChar * 2, StY3)
        Gr.DrawString(lblStyle.Text, New Font("Arial", 8), Brushes.Black, PaperLargPage - breakChar * 5, breakChar * 2, StY3)
        Gr.DrawString("Méridienne de temps moyen", New Font("Arial", 8), Brushes.DodgerBlue, PaperLargPage - breakChar * 6, breakChar * 2, StY3)
        ' Both time-basis captions use the same column, so only the checked option's text should
        ' appear there.
        If frmParamCadran.optHeureLocale.Checked Then
            Gr.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue, PaperLargPage - breakChar * 7, breakChar * 2, StY3)
        End If
        If frmParamCadran.optHeureGreenwich.Checked Then
            Gr.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue, PaperLargPage - breakChar * 7, breakChar * 2, StY3)
        End If

        ' Everything up to the matching End If needs flagDéclinaisonFait; the minute layer further
        ' down is outside this block and is drawn without it.
        If flagDéclinaisonFait Then
            If frmParamCadran.optHeureLocale.Checked Then
                ' Under local time, and unless flagBaMéridien is set, a blue line is drawn at
                ' model X = 0 from YcadMax to YcadMin. The mean-time block near the end draws the
                ' same line again under its own conditions.
                If flagBaMéridien = False Then
                    Dim PenMéri As System.Drawing.Pen = New System.Drawing.Pen(Color.DodgerBlue)
                    ' Transform used throughout. The shifted point is scaled by A4 with Y negated,
                    ' then rotated by -JP_90 and moved by bzX, bzY. Example: X1 = 10, Y1 = 20, A4
                    ' = 3 gives Xr = 30, Yr = -60. The rotation keeps the distance sqrt(30² + 60²)
                    ' ≈ 67.1 from bzX, bzY.
                    X1 = 0 + OffX
                    Y1 = YcadMax + OffY
                    Xr = X1 * A4
                    ' Y is negated because page coordinates grow downward while the model's Y
                    ' grows upward.
                    Yr = Y1 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim P1 As System.Drawing.PointF = New PointF(Xp, Yp)
                    X2 = 0 + OffX
                    Y2 = YcadMin + OffY
                    Xr = X2 * A4
                    Yr = Y2 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim P2 As System.Drawing.PointF = New PointF(Xp, Yp)
                    Gr.DrawLine(PenMéri, P1, P2)
                End If
            End If

            ' Hour mode. Circles, dots or polylines and the hour ticks and labels are drawn only
            ' when flagDesMinutes is False; minute mode is handled after this block.
            If flagDesMinutes = False Then

                'ON TRACE LES RONDS
                If flagBaCercles = False Then
                    ' Each DcliXY row gives up to seven circles in columns 2 to 8, all with the
                    ' radius stored in column 1 of that row. Rows run from 0 to upDcliXY
                    ' inclusive.
                    For d = 0 To upDcliXY
                        PenRond = New System.Drawing.Pen(Color.Red, 1)
                        For c = 2 To 8
                            ' A column whose X is exactly 0 counts as empty and gets no circle, so
                            ' a genuine point lying on model X = 0 is skipped too.
                            If DcliXY(d, c).X <> 0 Then
                                X1 = DcliXY(d, c).X + OffX
                                Y1 = DcliXY(d, c).Y + OffY
                                Xr = X1 * A4
                                Yr = Y1 * -A4
                                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY

                                ' The radius is scaled by A4 and passed through the X row of the
                                ' same rotation, while Ry stays the scaled radius. With both equal
                                ' to r, Rx becomes r * (cos(-JP_90) + sin(-JP_90)).
                                Rx = DcliXY(d, 1).R * A4
                                Ry = DcliXY(d, 1).R * A4
                                Rx = CSng(Rx * Math.Cos(-JP_90) + Ry * Math.Sin(-JP_90))
                                Ry = Ry

                                ' The transformed point becomes the rectangle's top-left corner
                                ' and Rx, Ry its size, so with positive sizes the ellipse lies
                                ' right of and below the point rather than centred on it.
                                Dim RECT1 As RectangleF = New RectangleF(Xp, Yp, Rx, Ry)

                                If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                                    Gr.DrawEllipse(PenNoir05, RECT1)
                                End If

                                ' This condition is true only when no seasonal-hour flag is set.
                                ' With any of them set, only the black outline is drawn.
                                ' With none set, only the coloured branch runs.
                                If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                                    ' Without colour variation every circle in every row uses the
                                    ' same 1-unit red pen.
                                    If flagColorVar = False Then
                                        Gr.DrawEllipse(PenRond, RECT1)
                                    End If

                                    ' Column picks the colour: c = 2 uses H12 and each step down
                                    ' to c = 8 uses H6. If both hemisphere flags are set, both
                                    ' colours are drawn and the southern one lands on top.
                                    If flagColorVar = True Then
                                        If FlagHemiNord Then
                                            If c = 2 Then Gr.DrawEllipse(CLRiM_H12RT, RECT1)
                                            If c = 3 Then Gr.DrawEllipse(CLRiM_H11RT, RECT1)
                                            If c = 4 Then Gr.DrawEllipse(CLRiM_H10RT, RECT1)
                                            If c = 5 Then Gr.DrawEllipse(CLRiM_H9RT, RECT1)
                                            If c = 6 Then Gr.DrawEllipse(CLRiM_H8RT, RECT1)
                                            If c = 7 Then Gr.DrawEllipse(CLRiM_H7RT, RECT1)
                                            If c = 8 Then Gr.DrawEllipse(CLRiM_H6RT, RECT1)
                                        End If
                                        If FlagHemiSud Then
                                            If c = 2 Then Gr.DrawEllipse(CLRiM_H12RTS, RECT1)
                                            If c = 3 Then Gr.DrawEllipse(CLRiM_H11RTS, RECT1)
                                            If c = 4 Then Gr.DrawEllipse(CLRiM_H10RTS, RECT1)
                                            If c = 5 Then Gr.DrawEllipse(CLRiM_H9RTS, RECT1)
                                            If c = 6 Then Gr.DrawEllipse(CLRiM_H8RTS, RECT1)
                                            If c = 7 Then Gr.DrawEllipse(CLRiM_H7RTS, RECT1)
                                            If c = 8 Then Gr.DrawEllipse(CLRiM_H6RTS, RECT1)
                                        End If
                                    End If
                                End If
                            End If
                        Next c
                    Next d
                End If

                'Draw ellipse using pastels
                If flagPastilles Then
                    ' Filled counterpart of the circle loop, with the same positions, sizes and
                    ' empty-column rule. It runs whether or not flagBaCercles is set; after
                    ' outlines have been drawn, the fills cover them.
                    For d = 0 To upDcliXY
                        BrPastille = New System.Drawing.SolidBrush(Color.Red)
                        For c = 2 To 8
                            If DcliXY(d, c).X <> 0 Then
                                X1 = DcliXY(d, c).X + OffX
                                Y1 = DcliXY(d, c).Y + OffY
                                Xr = X1 * A4
                                Yr = Y1 * -A4
                                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY

                                Rx = DcliXY(d, 1).R * A4
                                Ry = DcliXY(d, 1).R * A4
                                Rx = CSng(Rx * Math.Cos(-JP_90) + Ry * Math.Sin(-JP_90))
                                Ry = Ry

                                ' With any seasonal-hour flag set, every dot is filled black.
                                If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                                    Gr.FillEllipse(BrNoir, New RectangleF(Xp, Yp, Rx, Ry))
                                End If

                                If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                                    If flagColorVar = False Then
                                        Gr.FillEllipse(BrPastille, New RectangleF(Xp, Yp, Rx, Ry))
                                    End If

                                    If flagColorVar = True Then
                                        ' Northern fills follow the outline order: c = 2 gets
                                        ' H12RP through c = 8 H6RP.
                                        If FlagHemiNord Then
                                            If c = 2 Then Gr.FillEllipse(CLRiM_H12RP, New RectangleF(Xp, Yp, Rx, Ry))
                                            If c = 3 Then Gr.FillEllipse(CLRiM_H11RP, New RectangleF(Xp, Yp, Rx, Ry))
                                            If c = 4 Then Gr.FillEllipse(CLRiM_H10RP, New RectangleF(Xp, Yp, Rx, Ry))
                                            If c = 5 Then Gr.FillEllipse(CLRiM_H9RP, New RectangleF(Xp, Yp, Rx, Ry))
                                            If c = 6 Then Gr.FillEllipse(CLRiM_H8RP, New RectangleF(Xp, Yp, Rx, Ry))
                                            If c = 7 Then Gr.FillEllipse(CLRiM_H7RP, New RectangleF(Xp, Yp, Rx, Ry))
                                            If c = 8 Then Gr.FillEllipse(CLRiM_H6RP, New RectangleF(Xp, Yp, Rx, Ry))
                                        End If
                                        ' Southern fills run in the opposite order, H6RPS for c =
                                        ' 2 up to H12RPS for c = 8. Since the RPS colours equal
                                        ' the RP colours, column 2 here gets the colour column 8
                                        ' gets in the north.
                                        If FlagHemiSud Then
                                            If c = 2 Then Gr.FillEllipse(CLRiM_H6RPS, New RectangleF(Xp, Yp, Rx, Ry))
                                            If c = 3 Then Gr.FillEllipse(CLRiM_H7RPS, New RectangleF(Xp, Yp, Rx, Ry))
                                            If c = 4 Then Gr.FillEllipse(CLRiM_H8RPS, New RectangleF(Xp, Yp, Rx, Ry))
                                            If c = 5 Then Gr.FillEllipse(CLRiM_H9RPS, New RectangleF(Xp, Yp, Rx, Ry))
                                            If c = 6 Then Gr.FillEllipse(CLRiM_H10RPS, New RectangleF(Xp, Yp, Rx, Ry))
                                            If c = 7 Then Gr.FillEllipse(CLRiM_H11RPS, New RectangleF(Xp, Yp, Rx, Ry))
                                            If c = 8 Then Gr.FillEllipse(CLRiM_H12RPS, New RectangleF(Xp, Yp, Rx, Ry))
                                        End If
                                    End If
                                End If
                            End If
                        Next c
                    Next d
                End If

                'ON TRACE LES DROITES ORIGINE TA TB TC TD TE TF TG
                If flagBaCercles Then
                    ' With flagBaCercles set, consecutive points of TA are joined by segments
                    ' instead of drawing circles. Index d - 1 is joined to d, so entries 0 to upTA
                    ' - 1 are used; for example, upTA = 5 gives segments 0-1, 1-2, 2-3 and 3-4,
                    ' and upTA of 1 or less draws nothing.
                    For d = 1 To upTA - 1
                        X1 = TA(d - 1).X + OffX
                        Y1 = TA(d - 1).Y + OffY
                        Xr = X1 * A4
                        Yr = Y1 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim P1 As System.Drawing.PointF = New PointF(Xp, Yp)

                        X2 = TA(d).X + OffX
                        Y2 = TA(d).Y + OffY
                        Xr = X2 * A4
                        Yr = Y2 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim P2 As System.Drawing.PointF = New PointF(Xp, Yp)

                        ' Seasonal-hour flags switch every TA segment to thin black, matching the
                        ' circle and dot rules above.
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            Gr.DrawLine(PenNoir05, P1, P2)
                        End If

                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                Gr.DrawLine(PenRouge05, P1, P2)
                            End If
                            ' TA takes the H12 colour, and the following arrays step down one
                            ' colour each: TB H11, TC H10, TD H9, TE H8, TF H7, TG H6, matching
                            ' DcliXY columns 2 to 8.
                            If FlagHemiNord And flagColorVar Then
                                Gr.DrawLine(CLRiM_H12RT, P1, P2)
                            End If
                            If FlagHemiSud And flagColorVar Then
                                Gr.DrawLine(CLRiM_H12RTS, P1, P2)
                            End If
                        End If
                    Next

                    ' Same segment walk for TB, with entries 0 to upTB - 1 and H11 colours.
                    For d = 1 To upTB - 1
                        X1 = TB(d - 1).X + OffX
                        Y1 = TB(d - 1).Y + OffY
                        Xr = X1 * A4
                        Yr = Y1 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim P2 As System.Drawing.PointF = New PointF(Xp, Yp)

                        X2 = TB(d).X + OffX
                        Y2 = TB(d).Y + OffY
                        Xr = X2 * A4
                        Yr = Y2 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim p3 As System.Drawing.PointF = New PointF(Xp, Yp)

                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            Gr.DrawLine(PenNoir05, P2, p3)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                Gr.DrawLine(PenRouge05, P2, p3)
                            End If
                            If FlagHemiNord And flagColorVar Then
                                Gr.DrawLine(CLRiM_H11RT, P2, p3)
                            End If
                            If FlagHemiSud And flagColorVar Then
                                Gr.DrawLine(CLRiM_H11RTS, P2, p3)
                            End If
                        End If
                    Next

                    ' Same walk for TC with H10 colours.
                    For d = 1 To upTC - 1
                        X1 = TC(d - 1).X + OffX
                        Y1 = TC(d - 1).Y + OffY
                        Xr = X1 * A4
                        Yr = Y1 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim P4 As System.Drawing.PointF = New PointF(Xp, Yp)

                        X2 = TC(d).X + OffX
                        Y2 = TC(d).Y + OffY
                        Xr = X2 * A4
                        Yr = Y2 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim p5 As System.Drawing.PointF = New PointF(Xp, Yp)

                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            Gr.DrawLine(PenNoir05, P4, p5)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                Gr.DrawLine(PenRouge05, P4, p5)
                            End If
                            If FlagHemiNord And flagColorVar Then
                                Gr.DrawLine(CLRiM_H10RT, P4, p5)
                            End If
                            If FlagHemiSud And flagColorVar Then
                                Gr.DrawLine(CLRiM_H10RTS, P4, p5)
                            End If
                        End If
                    Next

                    ' Same walk for TD with H9 colours.
                    For d = 1 To upTD - 1
                        X1 = TD(d - 1).X + OffX
                        Y1 = TD(d - 1).Y + OffY
                        Xr = X1 * A4
                        Yr = Y1 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim p6 As System.Drawing.PointF = New PointF(Xp, Yp)

                        X2 = TD(d).X + OffX
                        Y2 = TD(d).Y + OffY
                        Xr = X2 * A4
                        Yr = Y2 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim p7 As System.Drawing.PointF = New PointF(Xp, Yp)

                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            Gr.DrawLine(PenNoir05, p6, p7)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                Gr.DrawLine(PenRouge05, p6, p7)
                            End If
                            If FlagHemiNord And flagColorVar Then
                                Gr.DrawLine(CLRiM_H9RT, p6, p7)
                            End If
                            If FlagHemiSud And flagColorVar Then
                                Gr.DrawLine(CLRiM_H9RTS, p6, p7)
                            End If
                        End If
                    Next

                    ' Same walk for TE with H8 colours.
                    For d = 1 To upTE - 1
                        X1 = TE(d - 1).X + OffX
                        Y1 = TE(d - 1).Y + OffY
                        Xr = X1 * A4
                        Yr = Y1 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim p8 As System.Drawing.PointF = New PointF(Xp, Yp)

                        X2 = TE(d).X + OffX
                        Y2 = TE(d).Y + OffY
                        Xr = X2 * A4
                        Yr = Y2 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim p9 As System.Drawing.PointF = New PointF(Xp, Yp)

                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            Gr.DrawLine(PenNoir05, p8, p9)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                Gr.DrawLine(PenRouge05, p8, p9)
                            End If
                            If FlagHemiNord And flagColorVar Then
                                Gr.DrawLine(CLRiM_H8RT, p8, p9)
                            End If
                            If FlagHemiSud And flagColorVar Then
                                Gr.DrawLine(CLRiM_H8RTS, p8, p9)
                            End If
                        End If
                    Next

                    ' Same walk for TF with H7 colours.
                    For d = 1 To upTF - 1
                        X1 = TF(d - 1).X + OffX
                        Y1 = TF(d - 1).Y + OffY
                        Xr = X1 * A4
                        Yr = Y1 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim p10 As System.Drawing.PointF = New PointF(Xp, Yp)

                        X2 = TF(d).X + OffX
                        Y2 = TF(d).Y + OffY
                        Xr = X2 * A4
                        Yr = Y2 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim p11 As System.Drawing.PointF = New PointF(Xp, Yp)

                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            Gr.DrawLine(PenNoir05, p10, p11)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                Gr.DrawLine(PenRouge05, p10, p11)
                            End If
                            If FlagHemiNord And flagColorVar Then
                                Gr.DrawLine(CLRiM_H7RT, p10, p11)
                            End If
                            If FlagHemiSud And flagColorVar Then
                                Gr.DrawLine(CLRiM_H7RTS, p10, p11)
                            End If
                        End If
                    Next

                    ' Same walk for TG with H6 colours.
                    For d = 1 To upTG - 1
                        X1 = TG(d - 1).X + OffX
                        Y1 = TG(d - 1).Y + OffY
                        Xr = X1 * A4
                        Yr = Y1 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim p12 As System.Drawing.PointF = New PointF(Xp, Yp)

                        X2 = TG(d).X + OffX
                        Y2 = TG(d).Y + OffY
                        Xr = X2 * A4
                        Yr = Y2 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim p13 As System.Drawing.PointF = New PointF(Xp, Yp)

                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            Gr.DrawLine(PenNoir05, p12, p13)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                Gr.DrawLine(PenRouge05, p12, p13)
                            End If
                            If FlagHemiNord And flagColorVar Then
                                Gr.DrawLine(CLRiM_H6RT, p12, p13)
                            End If
                            If FlagHemiSud And flagColorVar Then
                                Gr.DrawLine(CLRiM_H6RTS, p12, p13)
                            End If
                        End If
                    Next
                End If

                'ON TRACE LES HEURES
                For d = 0 To upHeureXY

                    ' Each HeureXY entry gives a black tick from (x1,y1) to (x2,y2) and its Heure
                    ' text anchored at (x3,y3). Entries run from 0 to upHeureXY inclusive.
                    sLen = Len(HeureXY(d).Heure)
                    ' The label is moved 7 units against its reading direction per character; a
                    ' 3-character label starts 21 units above its anchor.
                    SpacePix = -7 * sLen

                    X1 = HeureXY(d).x1 + OffX
                    Y1 = HeureXY(d).y1 + OffY
                    Xr = X1 * A4
                    Yr = Y1 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                    X2 = HeureXY(d).x2 + OffX
                    Y2 = HeureXY(d).y2 + OffY
                    Xr = X2 * A4
                    Yr = Y2 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                    ' Ticks are drawn in black whatever the colour and seasonal flags are.
                    Gr.DrawLine(PenNoir1, p1, p2)

                    X1 = HeureXY(d).x3 + OffX
                    Y1 = HeureXY(d).y3 + OffY
                    Xr = X1 * A4
                    Yr = Y1 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY

                    Xt = Xp
                    Yt = Yp

                    ' The label goes 20 units left of the transformed (x3,y3) point, in Arial 12.
                    Gr.DrawString(HeureXY(d).Heure, New Font("Arial", 12), Brushes.Black, Xt - 20, Yt + SpacePix, StY3)

                Next
            End If
        End If

        'ON TRACE LES DIVISIONS DE MINUTES(UNITE)
        If flagDesMinutes Then

            ' Minute mode. LgMinMer segments are read from index 1 to upLgMM; index 0 is not used.
            For d = 1 To upLgMM
                X1 = LgMinMer(d).x1 + OffX
                Y1 = LgMinMer(d).y1 + OffY
                Xr = X1 * A4
                Yr = Y1 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                X2 = LgMinMer(d).x2 + OffX
                Y2 = LgMinMer(d).y2 + OffY
                Xr = X2 * A4
                Yr = Y2 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                ' A segment is drawn only when both x1 and y1 are nonzero, so an entry with either
                ' coordinate at 0 is treated as empty. The transform above runs anyway but its
                ' result is then ignored.
                If LgMinMer(d).x1 <> 0 And LgMinMer(d).y1 <> 0 Then
                    ' ep chooses the pen: 1, 2 and 3 give gray at 0.5, 1 and 2 units, and 0 gives
                    ' black at 2 units. Any other value draws nothing.
                    If LgMinMer(d).ep = 1 Then
                        Gr.DrawLine(VGris05, p1, p2)
                    End If
                    If LgMinMer(d).ep = 2 Then
                        Gr.DrawLine(VGris10, p1, p2)
                    End If
                    If LgMinMer(d).ep = 3 Then
                        Gr.DrawLine(VGris20, p1, p2)
                    End If
                    If LgMinMer(d).ep = 0 Then
                        Gr.DrawLine(PenNoir2, p1, p2)
                    End If
                End If

            Next 'D

            ' Minute-number labels in cyan, read from index 1 to upnMM.
            For d = 1 To upnMM
                X1 = nMM(d).x + OffX
                Y1 = nMM(d).y + OffY
                Xr = X1 * A4
                Yr = Y1 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY

                LongTexte = Len(nMM(d).N)

                ' An "M" entry is written in Arial 12, and only under local time; under Greenwich
                ' it is left out. Other labels use Arial 8.
                If nMM(d).N = "M" Then
                    If frmParamCadran.optHeureLocale.Checked Then
                        ' The text is pulled back 9 units per character for Arial 12 and 4 per
                        ' character for Arial 8 below. A two-character label such as "45" starts 8
                        ' units above its point.
                        Gr.DrawString("M", New Font("Arial", 12), Brushes.Cyan, New PointF(Xp, Yp - LongTexte * 9), StY3)
                    End If
                Else
                    Gr.DrawString(nMM(d).N, New Font("Arial", 8), Brushes.Cyan, New PointF(Xp, Yp - LongTexte * 4), StY3)
                End If

            Next 'D

            'ON TRACE LES MINUTES
            For d = 1 To upDMInA - 2
                ' Consecutive DMinA points d and d + 1 are joined for d from 1 to upDMInA - 2, so
                ' the last pair read is (upDMInA - 2, upDMInA - 1). For example, upDMInA = 10
                ' gives eight segments, 1-2 through 8-9; index 0 is not read.
                X1 = DMinA(d).X + OffX
                Y1 = DMinA(d).Y + OffY
                ' Once this line runs, On Error Resume Next stays in force until this loop ends.
                ' Any run-time error in the loop then skips its statement silently instead of
                ' raising, such as an index past an array bound. It is
                ' switched on only in minute mode, and only if this loop runs at least once.
                On Error Resume Next
                Xr = X1 * A4
                Yr = Y1 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                X2 = DMinA(d + 1).X + OffX
                Y2 = DMinA(d + 1).Y + OffY
                On Error Resume Next
                Xr = X2 * A4
                Yr = Y2 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                ' The pen follows the hemisphere flag; with both set, both are drawn and the
                ' southern colour lands on top.
                If FlagHemiNord Then
                    Gr.DrawLine(CLRiN_H12, p1, p2)
                End If
                If FlagHemiSud Then
                    Gr.DrawLine(CLRiS_H12, p1, p2)
                End If
            Next 'D
            ' Restores normal error raising, so the DMinB to DMinG loops below stop on errors
            ' instead of skipping them.
            On Error GoTo 0

            ' Same walk for DMinB, with H11 colours.
            For d = 1 To upDMInB - 2
                X1 = DMinB(d).X + OffX
                Y1 = DMinB(d).Y + OffY
                Xr = X1 * A4
                Yr = Y1 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                X2 = DMinB(d + 1).X + OffX
                Y2 = DMinB(d + 1).Y + OffY
                Xr = X2 * A4
                Yr = Y2 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                If FlagHemiNord Then
                    Gr.DrawLine(CLRiN_H11, p1, p2)
                End If
                If FlagHemiSud Then
                    Gr.DrawLine(CLRiS_H11, p1, p2)
                End If
            Next 'D

            ' Same walk for DMinC, with H10 colours.
            For d = 1 To upDMInC - 2
                X1 = DMinC(d).X + OffX
                Y1 = DMinC(d).Y + OffY
                Xr = X1 * A4
                Yr = Y1 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                X2 = DMinC(d + 1).X + OffX
                Y2 = DMinC(d + 1).Y + OffY
                Xr = X2 * A4
                Yr = Y2 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                If FlagHemiNord Then
                    Gr.DrawLine(CLRiN_H10, p1, p2)
                End If
                If FlagHemiSud Then
                    Gr.DrawLine(CLRiS_H10, p1, p2)
                End If
            Next 'D

            ' Same walk for DMinD, with H9 colours.
            For d = 1 To upDMInD - 2
                X1 = DMinD(d).X + OffX
                Y1 = DMinD(d).Y + OffY
                Xr = X1 * A4
                Yr = Y1 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                X2 = DMinD(d + 1).X + OffX
                Y2 = DMinD(d + 1).Y + OffY
                Xr = X2 * A4
                Yr = Y2 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                If FlagHemiNord Then
                    Gr.DrawLine(CLRiN_H9, p1, p2)
                End If
                If FlagHemiSud Then
                    Gr.DrawLine(CLRiS_H9, p1, p2)
                End If
            Next 'D

            ' Same walk for DMinE, with H8 colours.
            For d = 1 To upDMInE - 2
                X1 = DMinE(d).X + OffX
                Y1 = DMinE(d).Y + OffY
                Xr = X1 * A4
                Yr = Y1 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                X2 = DMinE(d + 1).X + OffX
                Y2 = DMinE(d + 1).Y + OffY
                Xr = X2 * A4
                Yr = Y2 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                If FlagHemiNord Then
                    Gr.DrawLine(CLRiN_H8, p1, p2)
                End If
                If FlagHemiSud Then
                    Gr.DrawLine(CLRiS_H8, p1, p2)
                End If
            Next 'D

            ' Same walk for DMinF, with H7 colours.
            For d = 1 To upDMInF - 2
                X1 = DMinF(d).X + OffX
                Y1 = DMinF(d).Y + OffY
                Xr = X1 * A4
                Yr = Y1 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                X2 = DMinF(d + 1).X + OffX
                Y2 = DMinF(d + 1).Y + OffY
                Xr = X2 * A4
                Yr = Y2 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                If FlagHemiNord Then
                    Gr.DrawLine(CLRiN_H7, p1, p2)
                End If
                If FlagHemiSud Then
                    Gr.DrawLine(CLRiS_H7, p1, p2)
                End If
            Next 'D

            ' Same walk for DMinG, with H6 colours.
            For d = 1 To upDMInG - 2
                X1 = DMinG(d).X + OffX
                Y1 = DMinG(d).Y + OffY
                Xr = X1 * A4
                Yr = Y1 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                X2 = DMinG(d + 1).X + OffX
                Y2 = DMinG(d + 1).Y + OffY
                Xr = X2 * A4
                Yr = Y2 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                If FlagHemiNord Then
                    Gr.DrawLine(CLRiN_H6, p1, p2)
                End If
                If FlagHemiSud Then
                    Gr.DrawLine(CLRiS_H6, p1, p2)
                End If
            Next 'D

        End If

        ' Seasonal-hour layers appear only in hour mode and come after the hour layers, so they
        ' paint over them.
        If flagDesMinutes = False Then
            If flagHeuresTemporaires Then

                'AJOUT DES HEURES
                If RécupLat * JP_RDD <= 58 Then
                    ' Values of RécupLat * JP_RDD up to 58, inclusive, take this branch: each of
                    ' the 13 rows (0 to 12) gets one straight orange line from column 0's (x1,y1)
                    ' to column 1's (x2,y2).
                    For d = 0 To 12
                        X1 = HTempo(d, 0).x1 + OffX
                        Y1 = HTempo(d, 0).y1 + OffY
                        Xr = X1 * A4
                        Yr = Y1 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                        X2 = HTempo(d, 1).x2 + OffX
                        Y2 = HTempo(d, 1).y2 + OffY
                        Xr = X2 * A4
                        Yr = Y2 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                        Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                        Gr.DrawLine(PenOrange05, p1, p2)
                    Next 'D

                    ' Labels use the name stored in column 0 but the position stored in column 1,
                    ' shifted 15 units left.
                    For d = 0 To 12
                        X1 = HTempo(d, 1).Nx + OffX
                        Y1 = HTempo(d, 1).Ny + OffY
                        Xr = X1 * A4
                        Yr = Y1 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY

                        Gr.DrawString(HTempo(d, 0).NH, New Font("Arial", 8), Brushes.Orange, New PointF(Xp - 15, Yp), StY3)
                    Next 'D
                End If

                ' Above 58 each of the 13 rows is drawn as a polyline through the (x1,y1) of its
                ' columns instead of a single straight line.
                If RécupLat * JP_RDD > 58 Then
                    For d = 0 To 12
                        ' Columns 1 to 188 are walked, and the row stops at the first column whose
                        ' NH is Nothing. VB string comparison treats Nothing and "" as equal, so
                        ' an empty name also ends the row. Exit For leaves only the column loop.
                        For c = 1 To 188
                            If HTempo(d, c).NH = Nothing Then Exit For
                            ' Each step joins column c - 1 to column c, so a row with names in
                            ' columns 0 to 40 draws 40 segments.
                            X1 = HTempo(d, c - 1).x1 + OffX
                            Y1 = HTempo(d, c - 1).y1 + OffY
                            Xr = X1 * A4
                            Yr = Y1 * -A4
                            Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                            Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                            Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                            X2 = HTempo(d, c).x1 + OffX
                            Y2 = HTempo(d, c).y1 + OffY
                            Xr = X2 * A4
                            Yr = Y2 * -A4
                            Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                            Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                            Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                            Gr.DrawLine(PenOrange05, p1, p2)
                        Next 'c
                    Next 'D

                    'NOM HEURE
                    For d = 0 To 12
                        ' Column 188 always gets a label from its own NH, at its own Nx and Ny.
                        X1 = HTempo(d, 188).Nx + OffX
                        Y1 = HTempo(d, 188).Ny + OffY
                        Xr = X1 * A4
                        Yr = Y1 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY

                        Gr.DrawString(HTempo(d, 188).NH, New Font("Arial", 8), Brushes.Orange, New PointF(Xp - 15, Yp), StY3)

                        ' A second label goes at each column whose NH is set while the next one is
                        ' empty, using column 0's name. With names in columns 0 to 40 it lands at
                        ' column 40; c stops at 187 because c + 1 is read.
                        For c = 1 To 187
                            If HTempo(d, c).NH <> Nothing And HTempo(d, c + 1).NH = Nothing Then
                                X1 = HTempo(d, c).Nx + OffX
                                Y1 = HTempo(d, c).Ny + OffY
                                Xr = X1 * A4
                                Yr = Y1 * -A4
                                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY

                                Gr.DrawString(HTempo(d, 0).NH, New Font("Arial", 8), Brushes.Orange, New PointF(Xp - 15, Yp), StY3)
                            End If
                        Next 'c
                    Next 'D
                End If
            End If

            ' Rows 0 to 25 give 26 turquoise lines, each from column 0's (x1,y1) to column 1's
            ' (x2,y2).
            If flagHeuresBabyloniques Then
                For d = 0 To 25
                    X1 = HBabylo(d, 0).x1 + OffX
                    Y1 = HBabylo(d, 0).y1 + OffY
                    Xr = X1 * A4
                    Yr = Y1 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                    X2 = HBabylo(d, 1).x2 + OffX
                    Y2 = HBabylo(d, 1).y2 + OffY
                    Xr = X2 * A4
                    Yr = Y2 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                    Gr.DrawLine(PenTurquoise05, p1, p2)
                Next 'D

                'NOM HEURE
                For d = 0 To 24
                    ' Labels cover rows 0 to 24 only, so the line of row 25 is drawn without a
                    ' name.
                    X1 = HBabylo(d, 0).Nx + OffX
                    Y1 = HBabylo(d, 0).Ny + OffY
                    Xr = X1 * A4
                    Yr = Y1 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Gr.DrawString(HBabylo(d, 0).NH, New Font("Arial", 8), Brushes.Turquoise, New PointF(Xp - 15, Yp), StY3)
                Next 'D
            End If

            ' Same layout as the block above, in magenta and from HItaliq: 26 lines and 25 labels.
            If flagHeuresItaliques Then
                For d = 0 To 25
                    X1 = HItaliq(d, 0).x1 + OffX
                    Y1 = HItaliq(d, 0).y1 + OffY
                    Xr = X1 * A4
                    Yr = Y1 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                    X2 = HItaliq(d, 1).x2 + OffX
                    Y2 = HItaliq(d, 1).y2 + OffY
                    Xr = X2 * A4
                    Yr = Y2 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                    Gr.DrawLine(PenMagenta05, p1, p2)
                Next 'D

                'NOM HEURE
                For d = 0 To 24
                    X1 = HItaliq(d, 0).Nx + OffX
                    Y1 = HItaliq(d, 0).Ny + OffY
                    Xr = X1 * A4
                    Yr = Y1 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Gr.DrawString(HItaliq(d, 0).NH, New Font("Arial", 8), Brushes.Magenta, New PointF(Xp - 15, Yp), StY3)
                Next 'D
            End If

        End If

        'ON TRACE LA MERIDIENNE EN TEMPS MOYEN
        If flagMéridienneTMFait And Not FlagEffacerMéridienneTM Then

            ' MHP points d and d + 1 are joined for d from 1 to upMHP - 1, so MHP(upMHP) is read
            ' as the last end point. A pair is skipped when either Y is exactly 0.
            For d = 1 To upMHP - 1
                If MHP(d).Y <> 0 And MHP(d + 1).Y <> 0 Then

                    ' Colour comes from the starting point of each segment. Color.FromArgb throws
                    ' ArgumentException if any of these integers lies outside 0 to 255.
                    R = MHP(d).R
                    V = MHP(d).V
                    B = MHP(d).B

                    ' Each segment gets a fresh 3-unit pen, which is disposed right after its
                    ' single DrawLine.
                    PenTrait = New Pen(Color.FromArgb(R, V, B), 3)

                    X1 = MHP(d).X + OffX
                    Y1 = MHP(d).Y + OffY
                    Xr = X1 * A4
                    Yr = Y1 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                    X2 = MHP(d + 1).X + OffX
                    Y2 = MHP(d + 1).Y + OffY
                    Xr = X2 * A4
                    Yr = Y2 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                    Gr.DrawLine(PenTrait, p1, p2)
                    PenTrait.Dispose()

                End If
            Next 'D

            ' Same walk for MEA, up to MEA(upMEA), with the same zero-Y skip and per-point
            ' colours.
            For d = 1 To upMEA - 1
                If MEA(d).Y <> 0 And MEA(d + 1).Y <> 0 Then

                    R = MEA(d).R
                    V = MEA(d).V
                    B = MEA(d).B

                    PenTrait = New Pen(Color.FromArgb(R, V, B), 3)

                    X1 = MEA(d).X + OffX
                    Y1 = MEA(d).Y + OffY
                    Xr = X1 * A4
                    Yr = Y1 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                    X2 = MEA(d + 1).X + OffX
                    Y2 = MEA(d + 1).Y + OffY
                    Xr = X2 * A4
                    Yr = Y2 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                    Gr.DrawLine(PenTrait, p1, p2)
                    PenTrait.Dispose()
                End If
            Next 'D

            ' In the north the two curves are joined end to start in blue: MEA(upMEA) to MHP(1).
            If FlagHemiNord Then
                PenTrait = New Pen(Color.FromArgb(0, 0, 255), 3)

                X1 = MEA(upMEA).X + OffX
                Y1 = MEA(upMEA).Y + OffY
                Xr = X1 * A4
                Yr = Y1 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                X2 = MHP(1).X + OffX
                Y2 = MHP(1).Y + OffY
                Xr = X2 * A4
                Yr = Y2 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                Gr.DrawLine(PenTrait, p1, p2)

                ' A second, red join from MEA(1) to MHP(182) is drawn only when both arrays have a
                ' nonzero Y at the fixed index 182, so both must extend at least that far.
                If MHP(182).Y <> 0 And MEA(182).Y <> 0 Then
                    PenTrait = New Pen(Color.FromArgb(255, 0, 0), 3)

                    X1 = MEA(1).X + OffX
                    Y1 = MEA(1).Y + OffY
                    Xr = X1 * A4
                    Yr = Y1 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim p3 As System.Drawing.PointF = New PointF(Xp, Yp)

                    X2 = MHP(182).X + OffX
                    Y2 = MHP(182).Y + OffY
                    Xr = X2 * A4
                    Yr = Y2 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim p4 As System.Drawing.PointF = New PointF(Xp, Yp)

                    Gr.DrawLine(PenTrait, p3, p4)
                End If

            End If 'HEMI NORD

            ' In the south the red join runs from MEA(1) to MHP(upMHP - 1), using the next-to-last
            ' index rather than the last.
            If FlagHemiSud Then
                PenTrait = New Pen(Color.FromArgb(255, 0, 0), 3)

                X1 = MEA(1).X + OffX
                Y1 = MEA(1).Y + OffY
                Xr = X1 * A4
                Yr = Y1 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                X2 = MHP(upMHP - 1).X + OffX
                Y2 = MHP(upMHP - 1).Y + OffY
                Xr = X2 * A4
                Yr = Y2 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                Gr.DrawLine(PenTrait, p1, p2)

                ' The blue join, from MEA(upMEA - 1) to MHP(1), depends on the same index-182 test
                ' as in the north.
                If MHP(182).Y <> 0 And MEA(182).Y <> 0 Then
                    PenTrait = New Pen(Color.FromArgb(0, 0, 255), 3)

                    X1 = MEA(upMEA - 1).X + OffX
                    Y1 = MEA(upMEA - 1).Y + OffY
                    Xr = X1 * A4
                    Yr = Y1 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim p3 As System.Drawing.PointF = New PointF(Xp, Yp)

                    X2 = MHP(1).X + OffX
                    Y2 = MHP(1).Y + OffY
                    Xr = X2 * A4
                    Yr = Y2 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Dim p4 As System.Drawing.PointF = New PointF(Xp, Yp)

                    Gr.DrawLine(PenTrait, p3, p4)
                End If
            End If 'HEMI SUD

            ' Each DCMéri entry, from 0 to upDCMéri, gets its D text at (Xe,Ye) and a small ring
            ' at (X,Y).
            For d = 0 To upDCMéri
                ' X is tested before OffX is added. A negative X pulls the label back 2 line
                ' heights, and X at or above 0 leaves it at the point; both cases move it half a
                ' line height left. With breakChar 12 that is 6 left and, for negative X, 24 up.
                If DCMéri(d).X < 0 Then
                    X2 = DCMéri(d).Xe + OffX
                    Y2 = DCMéri(d).Ye + OffY
                    Xr = X2 * A4
                    Yr = Y2 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Gr.DrawString(DCMéri(d).D, New Font("Arial", 8), Brushes.Black, New PointF(Xp - breakChar * 0.5F, Yp - breakChar * 2), StY3)
                End If

                If DCMéri(d).X >= 0 Then
                    X2 = DCMéri(d).Xe + OffX
                    Y2 = DCMéri(d).Ye + OffY
                    Xr = X2 * A4
                    Yr = Y2 * -A4
                    Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                    Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                    Gr.DrawString(DCMéri(d).D, New Font("Arial", 8), Brushes.Black, New PointF(Xp - breakChar * 0.5F, Yp), StY3)
                End If

                X1 = DCMéri(d).X + OffX
                Y1 = DCMéri(d).Y + OffY
                Xr = X1 * A4
                Yr = Y1 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY

                'ON TRACE LES RONDS
                Taille = 4

                ' The ring size of 4 is in page units and is not multiplied by A4, so the marker
                ' keeps the same size at any scale; only Rx goes through the rotation.
                Rx = Taille
                Ry = Taille

                Rx = CSng(Rx * Math.Cos(-JP_90) + Ry * Math.Sin(-JP_90))
                Ry = Ry

                Dim RECT1 As RectangleF = New RectangleF(Xp, Yp, Rx, Ry)
                Gr.DrawEllipse(PenNoir1, RECT1) 'Méridienne

            Next 'D

            ' Greenwich time clears flagBaMéridien, a field outside this method, so it stays False
            ' after printing and changes what later drawing or printing does.
            If frmParamCadran.optHeureGreenwich.Checked = True Then
                flagBaMéridien = False
            End If

            ' Draws the same blue line at model X = 0 as the block near the top. Under local time
            ' with flagDéclinaisonFait set, it is drawn twice in the same place.
            If flagBaMéridien = False Then
                PenTrait = New Pen(Color.DodgerBlue)

                X1 = 0 + OffX
                Y1 = YcadMax + OffY
                Xr = X1 * A4
                Yr = Y1 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p1 As System.Drawing.PointF = New PointF(Xp, Yp)

                X2 = 0 + OffX
                Y2 = YcadMin + OffY
                Xr = X2 * A4
                Yr = Y2 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY
                Dim p2 As System.Drawing.PointF = New PointF(Xp, Yp)

                Gr.DrawLine(PenTrait, p1, p2)

                ' Only Y2 is replaced; X2 still holds 0 + OffX from the line just drawn, so the
                ' "M" sits on that line at YMMin.
                Y2 = YMMin + OffY
                Xr = X2 * A4
                Yr = Y2 * -A4
                Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY

                ' One character, so the "M" is pulled back 9 units, the same rule used for minute
                ' labels.
                LongTexte = Len("M")

                'ON ECRIT UNE LETTRE OU MOT
                Gr.DrawString("M", New Font("Arial", 12), Brushes.DodgerBlue, New PointF(Xp, Yp - LongTexte * 9), StY3)

            End If

        End If

        'ON TRACE LES CERCLES D'ANNIVERSAIRES
        If flagDesMinutes = False Then
            ' Anniversary boxes appear only in hour mode and while FlagEffacerAnniversaire is not
            ' set.
            If flagAnniversaireOK And Not FlagEffacerAnniversaire Then

                For d = 0 To upDCAni
                    ' A row is drawn only if the R in column 0 is nonzero; the position comes from
                    ' column 1.
                    If DCAni(d, 0).R <> 0 Then

                        X1 = DCAni(d, 1).X + OffX
                        Y1 = DCAni(d, 1).Y + OffY
                        Xr = X1 * A4
                        Yr = Y1 * -A4
                        Xp = CSng(Xr * Math.Cos(-JP_90) + Yr * Math.Sin(-JP_90)) + bzX
                        Yp = CSng(-Xr * Math.Sin(-JP_90) + Yr * Math.Cos(-JP_90)) + bzY

                        ' Radius handling matches the circle loop: scaled by A4, Rx rotated, Ry
                        ' kept.
                        Rx = DCAni(d, 0).R * A4
                        Ry = DCAni(d, 0).R * A4

                        Rx = CSng(Rx * Math.Cos(-JP_90) + Ry * Math.Sin(-JP_90))
                        Ry = Ry

                        ' CInt rounds to the nearest integer, with halves going to the even value.
                        ' The box starts at Xp + Rx with width -Rx; for Rx = -20 at Xp = 100, it
                        ' spans x = 80 to 100.
                        Dim MyReversibleRectangle As Rectangle = New Rectangle(CInt(Xp + Rx), CInt(Yp), CInt(-Rx), CInt(Ry))

                        Gr.DrawRectangle(PenBleu05, MyReversibleRectangle)
                    End If

                Next 'D
            End If
        End If


        ' After the page is drawn, focus returns to picMéridienne and the form is brought to the
        ' front. This runs for every page printed.
        picMéridienne.Focus()

        Me.BringToFront()

    End Sub

End Class
