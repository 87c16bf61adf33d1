' Paints picBaseInaccessible from coordinate arrays and flags that are kept outside this method,
' drawing in layers: base segments, an optional frame and grid, point circles or joined curves,
' hour lines with labels, optional hour families, a colour-graded curve with date circles,
' seasonal and per-hour curves, a style line and a centre cross. Every world point goes through
' the same mapping, x = dx + x*Coef and y = Ybi - (dy + y*Coef), so the world y axis points up on
' screen. Shared flags choose which layers appear and which palette is used. Later layers paint
' over earlier ones. The method ends by retitling lblCadranType and enabling mnuImprimeEpure.
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form


    Private Sub picBaseinaccessible_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint

        ' L, M and d are reused: d first holds a label length, then L, M and d carry the red,
        ' green and blue parts of each point's own colour.
        Dim n As Integer, i As Integer, j As Integer, L As Integer, M As Integer, d As Integer

        Dim xa As Single, ya As Single, xb As Single, yb As Single

        ' Negative horizontal shift, 7 pixels per character, that moves each hour label to the
        ' left of its anchor.
        Dim LongNHeure As Single

        ' Set once to Len("0/00"), which is 4, and used as a pixel offset for the date labels.
        Dim u As Single

        ' Northern palette: point index j = 2 to 8 runs from blue through the greens and orange to
        ' red. These pens and brushes are created on every paint and disposed at the end of the
        ' method.
        Dim PenAzur As New Pen(Color.FromArgb(0, 0, 255), 1)
        Dim PenBleuCiel As New Pen(Color.FromArgb(59, 175, 255), 1)
        Dim PenVertEau As New Pen(Color.FromArgb(116, 255, 226), 1)
        Dim PenVertMer As New Pen(Color.FromArgb(168, 255, 173), 1)
        Dim PenVertPomme As New Pen(Color.FromArgb(225, 255, 114), 1)
        Dim PenOrangeCit As New Pen(Color.FromArgb(255, 166, 56), 1)
        Dim PenRouge As New Pen(Color.FromArgb(255, 0, 0), 1)

        Dim BrushAzur As New Drawing.SolidBrush(Color.FromArgb(0, 0, 255))

        Dim BrushBleuCiel As New Drawing.SolidBrush(Color.FromArgb(59, 175, 255))
        Dim BrushVertEau As New Drawing.SolidBrush(Color.FromArgb(116, 255, 226))

        Dim BrushVertMer As New Drawing.SolidBrush(Color.FromArgb(168, 255, 173))

        Dim BrushVertPomme As New Drawing.SolidBrush(Color.FromArgb(225, 255, 114))

        Dim BrushOrangeCit As New Drawing.SolidBrush(Color.FromArgb(255, 166, 56))

        Dim BrushRouge As New Drawing.SolidBrush(Color.FromArgb(255, 0, 0))

        ' Southern palette runs the other way, from red at j = 2 to blue at j = 8, so the same
        ' index gets the mirrored colour.
        Dim PenRougeSud As New Pen(Color.FromArgb(255, 0, 0), 1)
        Dim PenOrangeSud As New Pen(Color.FromArgb(255, 175, 59), 1)
        Dim PenJauneVertSud As New Pen(Color.FromArgb(226, 255, 116), 1)
        Dim PenVertMerSud As New Pen(Color.FromArgb(173, 255, 168), 1)
        Dim PenVertEauSud As New Pen(Color.FromArgb(114, 255, 225), 1)
        Dim PenBleuCielSud As New Pen(Color.FromArgb(56, 166, 255), 1)
        Dim PenAzurSud As New Pen(Color.FromArgb(0, 0, 255), 1)

        ' The southern brushes hold the same colours as the northern ones; the mirrored order
        ' comes from which brush each j picks further down.
        Dim BrushAzurSud As New Drawing.SolidBrush(Color.FromArgb(0, 0, 255))

        Dim BrushBleuCielSud As New Drawing.SolidBrush(Color.FromArgb(59, 175, 255))
        Dim BrushVertEauSud As New Drawing.SolidBrush(Color.FromArgb(116, 255, 226))

        Dim BrushVertMerSud As New Drawing.SolidBrush(Color.FromArgb(168, 255, 173))

        Dim BrushVertPommeSud As New Drawing.SolidBrush(Color.FromArgb(225, 255, 114))

        Dim BrushOrangeCitSud As New Drawing.SolidBrush(Color.FromArgb(255, 166, 56))

        Dim BrushRougeSud As New Drawing.SolidBrush(Color.FromArgb(255, 0, 0))


        ' e.Graphics belongs to the paint event, so it is drawn on here but never disposed.
        Dim Grph As Graphics = e.Graphics

        ' Width-2 white pen for the DssTB base segments, released at the very end.
        Dim Crayon As Pen = New Pen(Color.White, 2)

        Dim CrayonBlanc As Pen

        ' P1/P2 and P3/P4 are scratch points; each block overwrites them before it draws.
        Dim P1 As PointF, P2 As PointF, Cadre As Pen

        Dim P3 As PointF, P4 As PointF

        ' Each DssTB entry is one segment from (x1,y1) to (x2,y2). Worked mapping with dx = 10, dy
        ' = 10, Coef = 2 and Ybi = 400: world (5, 5) lands at screen (20, 380).
        For n = 0 To upDssTB

            P1 = New PointF(dx + DssTB(n).x1 * Coef, Ybi - (dy + DssTB(n).y1 * Coef))
            P2 = New PointF(dx + DssTB(n).x2 * Coef, Ybi - (dy + DssTB(n).y2 * Coef))

            Grph.DrawLine(Crayon, P1, P2)

        Next n

        '5) Cadre trame -------------------------------------------------------
        If flagCadreTrame = True Then

            ' One grey pen serves both the frame and the grid and is disposed before the block
            ' ends.
            Cadre = New Pen(Color.Gray, 1)

            ' The frame is exactly five segments, DssCad(0) to DssCad(4). Entries 0, 1 and 3 are
            ' read again later to bound the meridian line.
            For n = 0 To 4

                P1 = New PointF(dx + DssCad(n).x1 * Coef, Ybi - (dy + DssCad(n).y1 * Coef))
                P2 = New PointF(dx + DssCad(n).x2 * Coef, Ybi - (dy + DssCad(n).y2 * Coef))

                Grph.DrawLine(Cadre, P1, P2)


            Next n

            ' Grid lines run from (Ax,Ay) to (Bx,By) for entries 0 to upTrame.
            For n = 0 To upTrame

                xa = dx + Trame(n).Ax * Coef
                ya = Ybi - (dy + Trame(n).Ay * Coef)

                xb = dx + Trame(n).Bx * Coef
                yb = Ybi - (dy + Trame(n).By * Coef)

                P3 = New PointF(xa, ya)
                P4 = New PointF(xb, yb)

                Grph.DrawLine(Cadre, P3, P4)

            Next n
            Cadre.Dispose()
        End If


        'Rayons et points------------------------------------------
        If flagBaCercles = False Then

            ' Outline circles appear only while flagBaCercles is False; when it is True the TA to
            ' TG curves are drawn in their place.
            For n = 0 To upDcliXY

                ' A red pen for row n, disposed after the j loop. It is only used when
                ' flagColorVar is False.
                CrayonBlanc = New Pen(Color.Red, 1)

                ' Columns 2 to 8 are the seven points of row n; column 1 only supplies the size R
                ' that the whole row shares.
                For j = 2 To 8

                    ' X = 0 marks an empty slot. GoTo Suite skips the drawing but still reaches
                    ' Next j, so the remaining points of the row are processed.
                    If DcliXY(n, j).X = 0 Then GoTo Suite

                    ' (xa, ya) is the top-left corner of the ellipse's bounding box, not its
                    ' centre, so each circle sits to the right of and below its point.
                    xa = dx + DcliXY(n, j).X * Coef
                    ya = Ybi - (dy + DcliXY(n, j).Y * Coef)

                    ' Width and height are both R*Coef, which gives a circle. For example, R = 1.5
                    ' with Coef = 4 gives a 6-pixel circle.
                    xb = DcliXY(n, 1).R * Coef

                    yb = DcliXY(n, 1).R * Coef

                    If flagColorVar = False Then Grph.DrawEllipse(CrayonBlanc, xa, ya, xb, yb)


                    ' With flagColorVar set, the colour follows j. The two hemisphere tests are
                    ' separate Ifs: if both flags are True the point is drawn twice with the
                    ' southern colour on top, and if neither is True nothing is drawn.
                    If flagColorVar = True Then

                        If FlagHemiNord = True Then

                            If j = 2 Then Grph.DrawEllipse(PenAzur, xa, ya, xb, yb)
                            If j = 3 Then Grph.DrawEllipse(PenBleuCiel, xa, ya, xb, yb)
                            If j = 4 Then Grph.DrawEllipse(PenVertEau, xa, ya, xb, yb)
                            If j = 5 Then Grph.DrawEllipse(PenVertMer, xa, ya, xb, yb)
                            If j = 6 Then Grph.DrawEllipse(PenVertPomme, xa, ya, xb, yb)
                            If j = 7 Then Grph.DrawEllipse(PenOrangeCit, xa, ya, xb, yb)
                            If j = 8 Then Grph.DrawEllipse(PenRouge, xa, ya, xb, yb)

                        End If

                        ' The southern mapping mirrors the northern one: j = 2 takes red and j = 8
                        ' takes blue.
                        If FlagHemiSud = True Then
                            If j = 2 Then Grph.DrawEllipse(PenRougeSud, xa, ya, xb, yb)
                            If j = 3 Then Grph.DrawEllipse(PenOrangeSud, xa, ya, xb, yb)
                            If j = 4 Then Grph.DrawEllipse(PenJauneVertSud, xa, ya, xb, yb)
                            If j = 5 Then Grph.DrawEllipse(PenVertMerSud, xa, ya, xb, yb)
                            If j = 6 Then Grph.DrawEllipse(PenVertEauSud, xa, ya, xb, yb)
                            If j = 7 Then Grph.DrawEllipse(PenBleuCielSud, xa, ya, xb, yb)
                            If j = 8 Then Grph.DrawEllipse(PenAzurSud, xa, ya, xb, yb)

                        End If

                    End If

Suite:
                Next j
                CrayonBlanc.Dispose()

            Next n


        End If

        'Pastilles---------------------------------------------------
        If flagPastilles = True Then

            ' Pastilles fill the same boxes that the outlines use, with the same j-to-colour rule.
            ' They are drawn whether or not flagBaCercles is set.
            For n = 0 To upDcliXY

                For j = 2 To 8

                    ' A new red brush for each point. Its Dispose sits after the Suite2 label, so
                    ' it also runs when the point is skipped.
                    Dim BrushPastille As New Drawing.SolidBrush(Color.Red)

                    If DcliXY(n, j).X = 0 Then GoTo Suite2

                    xa = dx + DcliXY(n, j).X * Coef
                    ya = Ybi - (dy + DcliXY(n, j).Y * Coef)

                    xb = DcliXY(n, 1).R * Coef

                    yb = DcliXY(n, 1).R * Coef

                    ' Without flagColorVar, every pastille is filled red.
                    If flagColorVar = False Then Grph.FillEllipse(BrushPastille, xa, ya, xb, yb)


                    If flagColorVar = True Then

                        If FlagHemiNord = True Then

                            If j = 2 Then Grph.FillEllipse(BrushAzur, xa, ya, xb, yb)
                            If j = 3 Then Grph.FillEllipse(BrushBleuCiel, xa, ya, xb, yb)
                            If j = 4 Then Grph.FillEllipse(BrushVertEau, xa, ya, xb, yb)
                            If j = 5 Then Grph.FillEllipse(BrushVertMer, xa, ya, xb, yb)
                            If j = 6 Then Grph.FillEllipse(BrushVertPomme, xa, ya, xb, yb)
                            If j = 7 Then Grph.FillEllipse(BrushOrangeCit, xa, ya, xb, yb)
                            If j = 8 Then Grph.FillEllipse(BrushRouge, xa, ya, xb, yb)

                        End If

                        If FlagHemiSud = True Then
                            If j = 2 Then Grph.FillEllipse(BrushRougeSud, xa, ya, xb, yb)
                            If j = 3 Then Grph.FillEllipse(BrushOrangeCitSud, xa, ya, xb, yb)
                            If j = 4 Then Grph.FillEllipse(BrushVertPommeSud, xa, ya, xb, yb)
                            If j = 5 Then Grph.FillEllipse(BrushVertMerSud, xa, ya, xb, yb)
                            If j = 6 Then Grph.FillEllipse(BrushVertEauSud, xa, ya, xb, yb)
                            If j = 7 Then Grph.FillEllipse(BrushBleuCielSud, xa, ya, xb, yb)
                            If j = 8 Then Grph.FillEllipse(BrushAzurSud, xa, ya, xb, yb)

                        End If

                    End If

Suite2:
                    BrushPastille.Dispose()
                Next j

            Next n

        End If

        ' TA---------------------------------------------------------
        If flagBaCercles = True Then

            ' One red pen serves all seven curves when flagColorVar is False. Otherwise each curve
            ' takes the palette colour of the matching j: TA uses the j = 2 colour and TG the j =
            ' 8 colour.
            Dim CrayonRouge As Pen = New Pen(Color.Red, 1)

            ' Each pass joins point n-1 to point n. With upTA = 4 the segments are 0-1, 1-2 and
            ' 2-3, and when upTA is 1 or less nothing is drawn.
            For n = 1 To upTA - 1

                xa = dx + TA(n - 1).X * Coef
                ya = Ybi - (dy + TA(n - 1).Y * Coef)
                xb = dx + TA(n).X * Coef
                yb = Ybi - (dy + TA(n).Y * Coef)

                P3 = New PointF(xa, ya)
                P4 = New PointF(xb, yb)

                If flagColorVar = False Then Grph.DrawLine(CrayonRouge, P3, P4)
                ' The hemisphere pens are tested independently here too, so with both flags True
                ' the segment is drawn twice and the second colour ends up on top.
                If FlagHemiNord = True And flagColorVar = True Then Grph.DrawLine(PenAzur, P3, P4)
                If FlagHemiSud = True And flagColorVar = True Then Grph.DrawLine(PenRougeSud, P3, P4)

            Next n

            ' The same pattern is used for TB through TG; only the array and the pair of palette
            ' pens change.
            For n = 1 To upTB - 1

                xa = dx + TB(n - 1).X * Coef
                ya = Ybi - (dy + TB(n - 1).Y * Coef)
                xb = dx + TB(n).X * Coef
                yb = Ybi - (dy + TB(n).Y * Coef)

                P3 = New PointF(xa, ya)
                P4 = New PointF(xb, yb)

                If flagColorVar = False Then Grph.DrawLine(CrayonRouge, P3, P4)
                If FlagHemiNord = True And flagColorVar = True Then Grph.DrawLine(PenBleuCiel, P3, P4)
                If FlagHemiSud = True And flagColorVar = True Then Grph.DrawLine(PenOrangeSud, P3, P4)

            Next n

            For n = 1 To upTC - 1

                xa = dx + TC(n - 1).X * Coef
                ya = Ybi - (dy + TC(n - 1).Y * Coef)
                xb = dx + TC(n).X * Coef
                yb = Ybi - (dy + TC(n).Y * Coef)

                P3 = New PointF(xa, ya)
                P4 = New PointF(xb, yb)

                If flagColorVar = False Then Grph.DrawLine(CrayonRouge, P3, P4)
                If FlagHemiNord = True And flagColorVar = True Then Grph.DrawLine(PenVertEau, P3, P4)
                If FlagHemiSud = True And flagColorVar = True Then Grph.DrawLine(PenJauneVertSud, P3, P4)

            Next n

            For n = 1 To upTD - 1

                xa = dx + TD(n - 1).X * Coef
                ya = Ybi - (dy + TD(n - 1).Y * Coef)
                xb = dx + TD(n).X * Coef
                yb = Ybi - (dy + TD(n).Y * Coef)

                P3 = New PointF(xa, ya)
                P4 = New PointF(xb, yb)

                If flagColorVar = False Then Grph.DrawLine(CrayonRouge, P3, P4)
                If FlagHemiNord = True And flagColorVar = True Then Grph.DrawLine(PenVertMer, P3, P4)
                If FlagHemiSud = True And flagColorVar = True Then Grph.DrawLine(PenVertMerSud, P3, P4)

            Next n

            For n = 1 To upTE - 1

                xa = dx + TE(n - 1).X * Coef
                ya = Ybi - (dy + TE(n - 1).Y * Coef)
                xb = dx + TE(n).X * Coef
                yb = Ybi - (dy + TE(n).Y * Coef)

                P3 = New PointF(xa, ya)
                P4 = New PointF(xb, yb)

                If flagColorVar = False Then Grph.DrawLine(CrayonRouge, P3, P4)
                If FlagHemiNord = True And flagColorVar = True Then Grph.DrawLine(PenVertPomme, P3, P4)
                If FlagHemiSud = True And flagColorVar = True Then Grph.DrawLine(PenVertEauSud, P3, P4)

            Next n

            For n = 1 To upTF - 1

                xa = dx + TF(n - 1).X * Coef
                ya = Ybi - (dy + TF(n - 1).Y * Coef)
                xb = dx + TF(n).X * Coef
                yb = Ybi - (dy + TF(n).Y * Coef)

                P3 = New PointF(xa, ya)
                P4 = New PointF(xb, yb)

                If flagColorVar = False Then Grph.DrawLine(CrayonRouge, P3, P4)
                If FlagHemiNord = True And flagColorVar = True Then Grph.DrawLine(PenOrangeCit, P3, P4)
                If FlagHemiSud = True And flagColorVar = True Then Grph.DrawLine(PenBleuCielSud, P3, P4)
            Next n

            For n = 1 To upTG - 1

                xa = dx + TG(n - 1).X * Coef
                ya = Ybi - (dy + TG(n - 1).Y * Coef)
                xb = dx + TG(n).X * Coef
                yb = Ybi - (dy + TG(n).Y * Coef)

                P3 = New PointF(xa, ya)
                P4 = New PointF(xb, yb)

                If flagColorVar = False Then Grph.DrawLine(CrayonRouge, P3, P4)
                If FlagHemiNord = True And flagColorVar = True Then Grph.DrawLine(PenRouge, P3, P4)
                If FlagHemiSud = True And flagColorVar = True Then Grph.DrawLine(PenAzurSud, P3, P4)

            Next n
            CrayonRouge.Dispose()

        End If

        'Heures Solstices --------------------------------------------------
        Dim CrayonBlank As Pen = New Pen(Color.White, 1)

        ' Hour lines are drawn on every paint, with no flag. Each line runs from (x1,y1) to
        ' (x2,y2), and its label is anchored at (x3,y3).
        For n = 0 To upHeureXY

            ' Label length in characters. Len of Nothing is 0, so a missing label gets no shift.
            d = Len(HeureXY(n).Heure)

            ' For example, a three-character label gives -21 and starts 21 pixels left of its
            ' anchor.
            LongNHeure = -7 * d

            xa = dx + HeureXY(n).x1 * Coef
            ya = Ybi - (dy + HeureXY(n).y1 * Coef)

            xb = dx + HeureXY(n).x2 * Coef
            yb = Ybi - (dy + HeureXY(n).y2 * Coef)

            ' HrX and HrY are not declared in this method, so they keep the last label's position
            ' after it returns.
            HrX = dx + HeureXY(n).x3 * Coef
            HrY = Ybi - (dy + HeureXY(n).y3 * Coef)

            P1 = New PointF(xa, ya)
            P2 = New PointF(xb, yb)

            ' Once this line has run (only when upHeureXY >= 0), any runtime error in the rest of
            ' the method skips the failing statement and carries on. This covers every later layer
            ' as well.
            On Error Resume Next

            Grph.DrawLine(CrayonBlank, P1, P2)

            Grph.DrawString(HeureXY(n).Heure, policeArial12, Brushes.White, New PointF(HrX + LongNHeure, HrY))

        Next n

        CrayonBlank.Dispose()

        'Heures temporaires-----------------------------------------------
        Dim CrayonHrTempo As Pen

        If flagHeurestemporaires = True Then

            ' Latitude picks the data layout. At 58 or below, each of the 13 lines uses just two
            ' entries; above 58, each line is a polyline of up to 189 points.
            If ValLATITUDE <= 58 Then

                For n = 0 To 12

                    CrayonHrTempo = New Pen(Color.Gold)

                    ' The start point comes from column 0's (x1,y1) and the end point from column
                    ' 1's (x2,y2).
                    xa = dx + HTempo(n, 0).x1 * Coef
                    ya = Ybi - (dy + HTempo(n, 0).y1 * Coef)

                    xb = dx + HTempo(n, 1).x2 * Coef
                    yb = Ybi - (dy + HTempo(n, 1).y2 * Coef)

                    P1 = New PointF(xa, ya)
                    P2 = New PointF(xb, yb)

                    Grph.DrawLine(CrayonHrTempo, P1, P2)
                    CrayonHrTempo.Dispose()

                Next n

                ' Labels are placed at column 1's (Nx,Ny), but their text comes from column 0's
                ' NH.
                For n = 0 To 12

                    xa = dx + HTempo(n, 1).Nx * Coef
                    ya = Ybi - (dy + HTempo(n, 1).Ny * Coef)

                    Grph.DrawString(HTempo(n, 0).NH, policeArial8, Brushes.Gold, New PointF(xa, ya))

                Next n
            End If
            '-----
            If ValLATITUDE > 58 Then

                For n = 0 To 12

                    ' Joins point i to i+1 for i = 0 to 187, reading (x1,y1) of both. A segment is
                    ' skipped when the start's x1 or the end's y1 is 0, so gaps in the data break
                    ' the line.
                    For i = 0 To 187

                        If HTempo(n, i).x1 = 0 Then GoTo SautTmp

                        If HTempo(n, i + 1).y1 = 0 Then GoTo SautTmp

                        ' The pen is created after the skip tests, so Dispose only runs on a pen
                        ' that exists.
                        CrayonHrTempo = New Pen(Color.Gold)

                        xa = dx + HTempo(n, i).x1 * Coef
                        ya = Ybi - (dy + HTempo(n, i).y1 * Coef)

                        xb = dx + HTempo(n, i + 1).x1 * Coef
                        yb = Ybi - (dy + HTempo(n, i + 1).y1 * Coef)
                        P1 = New PointF(xa, ya)

                        P2 = New PointF(xb, yb)

                        Grph.DrawLine(CrayonHrTempo, P1, P2)
                        CrayonHrTempo.Dispose()
SautTmp:
                    Next i

                Next n


                For n = 0 To 12

                    ' If the last point (188) is filled, the label goes at its (Nx,Ny) and GoTo
                    ' Plusloin skips the fallback search.
                    If HTempo(n, 188).x1 = 0 Then GoTo SautTmp2

                    xa = dx + HTempo(n, 188).Nx * Coef
                    ya = Ybi - (dy + HTempo(n, 188).Ny * Coef)

                    Grph.DrawString(HTempo(n, 188).NH, policeArial8, Brushes.Gold, New PointF(xa, ya))

                    GoTo Plusloin

SautTmp2:

                    ' Fallback: every filled point that is followed by an empty one gets the
                    ' label, placed at that filled point's (x1,y1). A line broken into several
                    ' runs can therefore get several labels. The text always comes from entry 188.
                    For i = 1 To 188

                        If HTempo(n, i).x1 = 0 And HTempo(n, i - 1).y1 <> 0 Then

                            xa = dx + HTempo(n, i - 1).x1 * Coef
                            ya = Ybi - (dy + HTempo(n, i - 1).y1 * Coef)
                            Grph.DrawString(HTempo(n, 188).NH, policeArial8, Brushes.Gold, New PointF(xa, ya))

                        End If

                    Next i
Plusloin:
                Next n

            End If

        End If

        'Heures babyloniques-----------------------------------------------
        If flagHeuresBabyloniques = True Then

            Dim CrayonHrBaby As Pen

            ' 26 lines (0 to 25) but only 25 labels (0 to 24), so the line at index 25 has no
            ' text.
            For n = 0 To 25

                CrayonHrBaby = New Pen(Color.Turquoise)

                ' Same two-entry layout as the low-latitude temporary hours: start from column 0's
                ' (x1,y1), end from column 1's (x2,y2).
                xa = dx + HBabylo(n, 0).x1 * Coef
                ya = Ybi - (dy + HBabylo(n, 0).y1 * Coef)

                xb = dx + HBabylo(n, 1).x2 * Coef
                yb = Ybi - (dy + HBabylo(n, 1).y2 * Coef)

                P1 = New PointF(xa, ya)
                P2 = New PointF(xb, yb)

                Grph.DrawLine(CrayonHrBaby, P1, P2)
                CrayonHrBaby.Dispose()

            Next n

            For n = 0 To 24

                xa = dx + HBabylo(n, 0).Nx * Coef
                ya = Ybi - (dy + HBabylo(n, 0).Ny * Coef)

                Grph.DrawString(HBabylo(n, 0).NH, policeArial8, Brushes.Turquoise, New PointF(xa, ya))

            Next n

        End If

        'Heures italiques------------------------------------------------
        If flagHeuresItaliques = True Then

            Dim CrayonHrItali As Pen

            ' Same layout and counts as the Babylonian block, drawn in magenta instead of
            ' turquoise.
            For n = 0 To 25

                CrayonHrItali = New Pen(Color.Magenta)

                xa = dx + HItaliq(n, 0).x1 * Coef
                ya = Ybi - (dy + HItaliq(n, 0).y1 * Coef)

                xb = dx + HItaliq(n, 1).x2 * Coef
                yb = Ybi - (dy + HItaliq(n, 1).y2 * Coef)

                P1 = New PointF(xa, ya)
                P2 = New PointF(xb, yb)

                Grph.DrawLine(CrayonHrItali, P1, P2)
                CrayonHrItali.Dispose()

            Next n

            For n = 0 To 24

                xa = dx + HItaliq(n, 0).Nx * Coef
                ya = Ybi - (dy + HItaliq(n, 0).Ny * Coef)

                Grph.DrawString(HItaliq(n, 0).NH, policeArial8, Brushes.Magenta, New PointF(xa, ya))

            Next n

        End If

        '  Méridienne du temps moyen

        If flagMéridienneTMFait = True And FlagEffacerMéridienneTM = False Then

            ' Joins point n to n+1 for n = 1 to upMHP-1, so indices 1 to upMHP are used and index
            ' 0 never is. A Y of 0 at either end skips the segment.
            For n = 1 To upMHP - 1

                If MHP(n).Y = 0 Then GoTo Suivant

                If MHP(n + 1).Y = 0 Then GoTo Suivant

                ' Each point carries its own colour as R, V and B. Color.FromArgb throws unless
                ' each value is between 0 and 255.
                L = MHP(n).R : M = MHP(n).V : d = MHP(n).B

                ' A 1.5-pixel pen for each segment, disposed right after drawing.
                Dim crayonIVMéri As Pen = New Pen(Color.FromArgb(L, M, d), 1.5)

                xa = dx + MHP(n).X * Coef
                ya = Ybi - (dy + MHP(n).Y * Coef)

                xb = dx + MHP(n + 1).X * Coef
                yb = Ybi - (dy + MHP(n + 1).Y * Coef)

                P1 = New PointF(xa, ya)
                P2 = New PointF(xb, yb)

                Grph.DrawLine(crayonIVMéri, P1, P2)
                crayonIVMéri.Dispose()
Suivant:
            Next n

            ' MEA follows the same pairing and Y = 0 skip rule as MHP.
            For n = 1 To upMEA - 1

                If MEA(n).Y = 0 Then GoTo Suivant2

                If MEA(n + 1).Y = 0 Then GoTo Suivant2

                L = MEA(n).R : M = MEA(n).V : d = MEA(n).B

                Dim CrayonIIIMéri As Pen = New Pen(Color.FromArgb(L, M, d), 1.5)

                xa = dx + MEA(n).X * Coef
                ya = Ybi - (dy + MEA(n).Y * Coef)

                xb = dx + MEA(n + 1).X * Coef
                yb = Ybi - (dy + MEA(n + 1).Y * Coef)

                P1 = New PointF(xa, ya)
                P2 = New PointF(xb, yb)

                Grph.DrawLine(CrayonIIIMéri, P1, P2)
                CrayonIIIMéri.Dispose()
Suivant2:
            Next n

            ' Northern closing segments: blue from the last MEA point to MHP(1), and red from
            ' MEA(1) to MHP(182) when both index-182 points have a nonzero Y.
            If FlagHemiNord = True Then

                Dim crayonIBMéri As Pen = New Pen(Color.FromArgb(0, 0, 255), 1.5)

                xa = dx + MEA(upMEA).X * Coef
                ya = Ybi - (dy + MEA(upMEA).Y * Coef)

                xb = dx + MHP(1).X * Coef
                yb = Ybi - (dy + MHP(1).Y * Coef)

                P1 = New PointF(xa, ya)
                P2 = New PointF(xb, yb)

                Grph.DrawLine(crayonIBMéri, P1, P2)
                crayonIBMéri.Dispose()

                ' Not binds more loosely than =, so this reads as both Y values being nonzero.
                ' Index 182 is fixed, so both arrays need at least 183 elements.
                If Not MHP(182).Y = 0 And Not MEA(182).Y = 0 Then

                    Dim crayonIIBMéri As Pen = New Pen(Color.FromArgb(255, 0, 0), 1.5)

                    xa = dx + MEA(1).X * Coef
                    ya = Ybi - (dy + MEA(1).Y * Coef)

                    xb = dx + MHP(182).X * Coef
                    yb = Ybi - (dy + MHP(182).Y * Coef)

                    P1 = New PointF(xa, ya)
                    P2 = New PointF(xb, yb)

                    Grph.DrawLine(crayonIIBMéri, P1, P2)
                    crayonIIBMéri.Dispose()

                End If

            End If

            ' Southern closing segments join the other ends: blue from MEA(1) to MHP(upMHP-1), and
            ' red from MEA(upMEA-1) to MHP(1) under the same index-182 test.
            If FlagHemiSud = True Then

                Dim crayonIBMéri As Pen = New Pen(Color.FromArgb(0, 0, 255), 1.5)

                xa = dx + MEA(1).X * Coef
                ya = Ybi - (dy + MEA(1).Y * Coef)

                xb = dx + MHP(upMHP - 1).X * Coef
                yb = Ybi - (dy + MHP(upMHP - 1).Y * Coef)

                P1 = New PointF(xa, ya)
                P2 = New PointF(xb, yb)

                Grph.DrawLine(crayonIBMéri, P1, P2)
                crayonIBMéri.Dispose()

                If Not MHP(182).Y = 0 And Not MEA(182).Y = 0 Then

                    Dim crayonIIBMéri As Pen = New Pen(Color.FromArgb(255, 0, 0), 1.5)

                    xa = dx + MEA(upMEA - 1).X * Coef
                    ya = Ybi - (dy + MEA(upMEA - 1).Y * Coef)

                    xb = dx + MHP(1).X * Coef
                    yb = Ybi - (dy + MHP(1).Y * Coef)

                    P1 = New PointF(xa, ya)
                    P2 = New PointF(xb, yb)

                    Grph.DrawLine(crayonIIBMéri, P1, P2)
                    crayonIIBMéri.Dispose()

                End If

            End If

            Dim crayonMER As Pen = New Pen(Color.White, 1)

            ' With u = 4, a label moves 4 pixels right of its anchor when P < JP_Pi and 28 pixels
            ' (u * 7) left of it otherwise.
            u = Len("0/00")

            For n = 0 To upDCMéri

                xb = dx + DCMéri(n).Xe * Coef
                yb = Ybi - (dy + DCMéri(n).Ye * Coef)

                If DCMéri(n).P < JP_Pi Then

                    Grph.DrawString(DCMéri(n).D, policeArial8, Brushes.LightGray, New PointF(xb + u, yb))

                End If

                If DCMéri(n).P >= JP_Pi Then

                    Grph.DrawString(DCMéri(n).D, policeArial8, Brushes.LightGray, New PointF(xb - u * 7, yb))

                End If

                ' Unlike the point circles above, these circles are centred. The box's world left
                ' edge is X - R/2, and because y is flipped its top is Y + R/2. For example, X =
                ' 10, Y = 5 and R = 2 give a box starting at world (9, 6) with a side of 2*Coef
                ' pixels.
                xa = dx + (DCMéri(n).X - (DCMéri(n).R / 2)) * Coef
                ya = Ybi - (dy + (DCMéri(n).Y + (DCMéri(n).R / 2)) * Coef)

                xb = DCMéri(n).R * Coef
                yb = DCMéri(n).R * Coef

                Dim CRayonDCMéri As New Drawing.RectangleF(xa, ya, xb, yb)

                Grph.DrawEllipse(crayonMER, CRayonDCMéri)

            Next n
            crayonMER.Dispose()

            ' This only ever sets flagBaMéridien to True. Nothing in this method clears it, so the
            ' line keeps being drawn once the option has been checked.
            If FrmCentreInaccessible.optHeureGreenwich.Checked = True Then flagBaMéridien = True

            Dim CrayonMéridien As Pen

            If flagBaMéridien = True Then

                ' The vertical line is drawn only when XcentreINAC lies strictly between the x1 of
                ' frame segments 0 and 3. It runs from DssCad(3).y1 to DssCad(1).y1.
                If XcentreINAC > DssCad(0).x1 And XcentreINAC < DssCad(3).x1 Then

                    CrayonMéridien = New Pen(Color.DodgerBlue)

                    xb = dx + XcentreINAC * Coef
                    yb = Ybi - (dy + DssCad(1).y1 * Coef)

                    xa = dx + XcentreINAC * Coef
                    ya = Ybi - (dy + DssCad(3).y1 * Coef)

                    P1 = New PointF(xa, ya)
                    P2 = New PointF(xb, yb)

                    Grph.DrawLine(CrayonMéridien, P1, P2)
                    CrayonMéridien.Dispose()

                    ' ya is recomputed to the same DssCad(3).y1 end. The "M" is placed 9 pixels
                    ' left of the line and 40 pixels above that end.
                    ya = Ybi - (dy + DssCad(3).y1 * Coef)

                    Grph.DrawString("M", policeArial12, Brushes.DodgerBlue, New PointF(xb - 9, ya - 40))

                End If

            End If

        End If

        '20) Heures légales ------------------------------------------
        If flagHeuresLégalesFait = True Then

            ' With flagEffacerHeureLégale True, both seasonal curves and both sets of circles are
            ' drawn together. When it is False, each set is drawn only if its own flag is set.
            If flagEffacerHeureLégale = True Then

                ' Same pairing and Y = 0 skip rule as the MHP curve: points 1 to upLgHP are joined
                ' and index 0 is unused.
                For n = 1 To upLgHP - 1

                    If LgHP(n).Y = 0 Then GoTo SautHiverPrintps

                    If LgHP(n + 1).Y = 0 Then GoTo SautHiverPrintps

                    L = LgHP(n).R : M = LgHP(n).V : d = LgHP(n).B

                    Dim CrayonIV As Pen = New Pen(Color.FromArgb(L, M, d), 1.5)

                    xa = dx + LgHP(n).X * Coef
                    ya = Ybi - (dy + LgHP(n).Y * Coef)

                    xb = dx + LgHP(n + 1).X * Coef
                    yb = Ybi - (dy + LgHP(n + 1).Y * Coef)

                    P1 = New PointF(xa, ya)
                    P2 = New PointF(xb, yb)

                    Grph.DrawLine(CrayonIV, P1, P2)
                    CrayonIV.Dispose()

SautHiverPrintps:
                Next n

                For n = 1 To upLgEA - 1

                    If lgEA(n).Y = 0 Then GoTo SautEtéAutomne

                    If lgEA(n + 1).Y = 0 Then GoTo SautEtéAutomne

                    L = lgEA(n).R : M = lgEA(n).V : d = lgEA(n).B

                    Dim CrayonIII As Pen = New Pen(Color.FromArgb(L, M, d), 1.5)

                    xa = dx + lgEA(n).X * Coef
                    ya = Ybi - (dy + lgEA(n).Y * Coef)

                    xb = dx + lgEA(n + 1).X * Coef
                    yb = Ybi - (dy + lgEA(n + 1).Y * Coef)

                    P1 = New PointF(xa, ya)
                    P2 = New PointF(xb, yb)

                    Grph.DrawLine(CrayonIII, P1, P2)
                    CrayonIII.Dispose()

SautEtéAutomne:
                Next n

                Dim CrayonEffHrLeg As New Pen(Color.White, 1)

                ' Exactly six circles per set, indices 1 to 6. As with the point circles, (X,Y) is
                ' the box's top-left corner and R*Coef is its size.
                For n = 1 To 6

                    xa = dx + DCHlegHP(n).X * Coef
                    ya = Ybi - (dy + DCHlegHP(n).Y * Coef)

                    xb = DCHlegHP(n).R * Coef
                    yb = DCHlegHP(n).R * Coef

                    Dim CRayonHegHrLeg As New Drawing.RectangleF(xa, ya, xb, yb)

                    Grph.DrawEllipse(CrayonEffHrLeg, CRayonHegHrLeg)

                Next n

                For n = 1 To 6

                    xa = dx + DCHlegEA(n).X * Coef
                    ya = Ybi - (dy + DCHlegEA(n).Y * Coef)

                    xb = DCHlegEA(n).R * Coef
                    yb = DCHlegEA(n).R * Coef

                    Dim CRayonHegHrLeg As New Drawing.RectangleF(xa, ya, xb, yb)

                    Grph.DrawEllipse(CrayonEffHrLeg, CRayonHegHrLeg)

                Next n
                CrayonEffHrLeg.Dispose()

            End If

            If flagEffacerHeureLégale = False Then

                If flagLégalHiverPrintemps = True Then

                    ' Same drawing as in the combined branch, limited to LgHP and DCHlegHP.
                    For n = 1 To upLgHP - 1

                        If LgHP(n).Y = 0 Then GoTo SautLegDateHiver

                        If LgHP(n + 1).Y = 0 Then GoTo SautLegDateHiver

                        L = LgHP(n).R : M = LgHP(n).V : d = LgHP(n).B

                        Dim CrayonIV As Pen = New Pen(Color.FromArgb(L, M, d), 1.5)

                        xa = dx + LgHP(n).X * Coef
                        ya = Ybi - (dy + LgHP(n).Y * Coef)

                        xb = dx + LgHP(n + 1).X * Coef
                        yb = Ybi - (dy + LgHP(n + 1).Y * Coef)

                        P1 = New PointF(xa, ya)
                        P2 = New PointF(xb, yb)

                        Grph.DrawLine(CrayonIV, P1, P2)
                        CrayonIV.Dispose()

SautLegDateHiver:
                    Next n

                    Dim CrayonEffHrLeg As New Pen(Color.White, 1)

                    For n = 1 To 6

                        xa = dx + DCHlegHP(n).X * Coef
                        ya = Ybi - (dy + DCHlegHP(n).Y * Coef)

                        xb = DCHlegHP(n).R * Coef
                        yb = DCHlegHP(n).R * Coef

                        Dim CRayonHegHrLeg As New Drawing.RectangleF(xa, ya, xb, yb)

                        Grph.DrawEllipse(CrayonEffHrLeg, CRayonHegHrLeg)

                    Next n
                    CrayonEffHrLeg.Dispose()
                End If

                '20) Heures légales été automne -----------------
                If flagLégalEtéAutomne = True Then

                    ' Same drawing as in the combined branch, limited to lgEA and DCHlegEA.
                    For n = 1 To upLgEA - 1

                        If lgEA(n).Y = 0 Then GoTo SautLegDateEté

                        If lgEA(n + 1).Y = 0 Then GoTo SautLegDateEté

                        L = lgEA(n).R : M = lgEA(n).V : d = lgEA(n).B

                        Dim CrayonIII As Pen = New Pen(Color.FromArgb(L, M, d), 1.5)

                        xa = dx + lgEA(n).X * Coef
                        ya = Ybi - (dy + lgEA(n).Y * Coef)

                        xb = dx + lgEA(n + 1).X * Coef
                        yb = Ybi - (dy + lgEA(n + 1).Y * Coef)

                        P1 = New PointF(xa, ya)
                        P2 = New PointF(xb, yb)

                        Grph.DrawLine(CrayonIII, P1, P2)
                        CrayonIII.Dispose()

SautLegDateEté:
                    Next n

                    Dim CrayonEffHrLeg As New Pen(Color.White, 1)

                    For n = 1 To 6

                        xa = dx + DCHlegEA(n).X * Coef
                        ya = Ybi - (dy + DCHlegEA(n).Y * Coef)

                        xb = DCHlegEA(n).R * Coef
                        yb = DCHlegEA(n).R * Coef

                        Dim CRayonHegHrLeg As New Drawing.RectangleF(xa, ya, xb, yb)

                        Grph.DrawEllipse(CrayonEffHrLeg, CRayonHegHrLeg)

                    Next n
                    CrayonEffHrLeg.Dispose()
                End If

            End If

        End If


        If flagAnniversaireOK = True Then

            ' One RoyalBlue pen for every rectangle, disposed after the loop.
            Dim CrayonMéridien As New Pen(Color.RoyalBlue, 1)

            Dim Tail As New Drawing.Rectangle

            For n = 0 To upDCAni

                ' Row n is skipped when column 0's R is 0. Column 0 gives the size and column 1
                ' the top-left position.
                If DCAni(n, 0).R = 0 Then GoTo SautAni

                xa = dx + DCAni(n, 1).X * Coef
                ya = Ybi - (dy + DCAni(n, 1).Y * Coef)

                xb = DCAni(n, 0).R * Coef
                yb = DCAni(n, 0).R * Coef

                ' Rectangle takes Integers, so the Single values are rounded to whole pixels here:
                ' 12.6 becomes 13, and 12.5 becomes 12 because halves round to even.
                Tail = New Rectangle(xa, ya, xb, yb)

                Grph.DrawRectangle(CrayonMéridien, Tail)

SautAni:
            Next n
            CrayonMéridien.Dispose()

        End If


        If flagAnDB = True Then

            ' For each hour from 1 to NbHeures, LgHPbr is joined over points 1 to 48 and lgEAbr
            ' over points 1 to 49, with the usual Y = 0 skip. Both are drawn regardless of
            ' hemisphere.
            For n = 1 To NbHeures

                For i = 1 To 47

                    If LgHPbr(n, i).Y = 0 Then GoTo DBSuivant1

                    If LgHPbr(n, i + 1).Y = 0 Then GoTo DBSuivant1

                    L = LgHPbr(n, i).R : M = LgHPbr(n, i).V : d = LgHPbr(n, i).B

                    Dim CrayonIV As Pen = New Pen(Color.FromArgb(L, M, d), 1.5)

                    xa = dx + LgHPbr(n, i).X * Coef
                    ya = Ybi - (dy + LgHPbr(n, i).Y * Coef)

                    xb = dx + LgHPbr(n, i + 1).X * Coef
                    yb = Ybi - (dy + LgHPbr(n, i + 1).Y * Coef)

                    P1 = New PointF(xa, ya)
                    P2 = New PointF(xb, yb)

                    Grph.DrawLine(CrayonIV, P1, P2)
                    CrayonIV.Dispose()
DBSuivant1:

                Next i

            Next n

            For n = 1 To NbHeures

                For i = 1 To 48

                    If lgEAbr(n, i).Y = 0 Then GoTo DBsuivant2

                    If lgEAbr(n, i + 1).Y = 0 Then GoTo dbSuivant2

                    L = lgEAbr(n, i).R : M = lgEAbr(n, i).V : d = lgEAbr(n, i).B

                    Dim CrayonIII As Pen = New Pen(Color.FromArgb(L, M, d), 1.5)

                    xa = dx + lgEAbr(n, i).X * Coef
                    ya = Ybi - (dy + lgEAbr(n, i).Y * Coef)

                    xb = dx + lgEAbr(n, i + 1).X * Coef
                    yb = Ybi - (dy + lgEAbr(n, i + 1).Y * Coef)

                    P1 = New PointF(xa, ya)
                    P2 = New PointF(xb, yb)

                    Grph.DrawLine(CrayonIII, P1, P2)
                    CrayonIII.Dispose()

dbSuivant2:
                Next i

            Next n

        End If

        ' Like the block above but with 1-pixel pens and one curve per hour: LgHPbr under the
        ' northern flag and lgEAbr under the southern one.
        If flagHPDB = True Then

            For n = 1 To NbHeures

                If FlagHemiNord = True Then

                    For i = 1 To 47

                        If LgHPbr(n, i).Y = 0 Then GoTo SautLgHP1

                        If LgHPbr(n, i + 1).Y = 0 Then GoTo SautLgHP1

                        L = LgHPbr(n, i).R : M = LgHPbr(n, i).V : d = LgHPbr(n, i).B

                        Dim CrayonIV As Pen = New Pen(Color.FromArgb(L, M, d), 1)

                        xa = dx + LgHPbr(n, i).X * Coef
                        ya = Ybi - (dy + LgHPbr(n, i).Y * Coef)

                        xb = dx + LgHPbr(n, i + 1).X * Coef
                        yb = Ybi - (dy + LgHPbr(n, i + 1).Y * Coef)

                        P1 = New PointF(xa, ya)
                        P2 = New PointF(xb, yb)

                        Grph.DrawLine(CrayonIV, P1, P2)
                        CrayonIV.Dispose()

SautLgHP1:
                    Next i

                End If

                If FlagHemiSud = True Then

                    ' The southern curve uses one more point than the northern one, joining up to
                    ' index 49 instead of 48.
                    For i = 1 To 48

                        If lgEAbr(n, i).Y = 0 Then GoTo Sautlga1

                        If lgEAbr(n, i + 1).Y = 0 Then GoTo Sautlga1

                        L = lgEAbr(n, i).R : M = lgEAbr(n, i).V : d = lgEAbr(n, i).B

                        Dim CrayonIII As Pen = New Pen(Color.FromArgb(L, M, d), 1)

                        xa = dx + lgEAbr(n, i).X * Coef
                        ya = Ybi - (dy + lgEAbr(n, i).Y * Coef)

                        xb = dx + lgEAbr(n, i + 1).X * Coef
                        yb = Ybi - (dy + lgEAbr(n, i + 1).Y * Coef)

                        P1 = New PointF(xa, ya)
                        P2 = New PointF(xb, yb)

                        Grph.DrawLine(CrayonIII, P1, P2)
                        CrayonIII.Dispose()

Sautlga1:
                    Next i

                End If

            Next n

        End If

        ' The reverse pairing of the previous block: lgEAbr under the northern flag and LgHPbr
        ' under the southern one.
        If flagEADB = True Then


            For n = 1 To NbHeures
                If FlagHemiNord = True Then

                    For i = 1 To 48

                        If lgEAbr(n, i).Y = 0 Then GoTo SautEADB1

                        If lgEAbr(n, i + 1).Y = 0 Then GoTo SautEADB1

                        L = lgEAbr(n, i).R : M = lgEAbr(n, i).V : d = lgEAbr(n, i).B

                        Dim CrayonIII As Pen = New Pen(Color.FromArgb(L, M, d), 1)

                        xa = dx + lgEAbr(n, i).X * Coef
                        ya = Ybi - (dy + lgEAbr(n, i).Y * Coef)

                        xb = dx + lgEAbr(n, i + 1).X * Coef
                        yb = Ybi - (dy + lgEAbr(n, i + 1).Y * Coef)

                        P1 = New PointF(xa, ya)
                        P2 = New PointF(xb, yb)

                        Grph.DrawLine(CrayonIII, P1, P2)
                        CrayonIII.Dispose()

SautEADB1:
                    Next i

                End If

                If FlagHemiSud = True Then

                    For i = 1 To 47

                        If LgHPbr(n, i).Y = 0 Then GoTo SautLgHP3

                        If LgHPbr(n, i + 1).Y = 0 Then GoTo SautLgHP3

                        L = LgHPbr(n, i).R : M = LgHPbr(n, i).V : d = LgHPbr(n, i).B

                        Dim CrayonIV As Pen = New Pen(Color.FromArgb(L, M, d), 1)

                        xa = dx + LgHPbr(n, i).X * Coef
                        ya = Ybi - (dy + LgHPbr(n, i).Y * Coef)

                        xb = dx + LgHPbr(n, i + 1).X * Coef
                        yb = Ybi - (dy + LgHPbr(n, i + 1).Y * Coef)

                        P1 = New PointF(xa, ya)
                        P2 = New PointF(xb, yb)

                        Grph.DrawLine(CrayonIV, P1, P2)
                        CrayonIV.Dispose()
SautLgHP3:
                    Next i

                End If

            Next n

        End If

        '30) Ligne du Style ----------------------------------------------------------

        Dim CrayonLgSty As New Pen(Color.Lime, 1)

        ' DssSty uses four fixed entries: 0 and 1 are the ends of the line, and 2 and 3 anchor the
        ' Su and No texts.
        Dim P5 As New PointF(dx + DssSty(0).x1 * Coef, Ybi - (dy + DssSty(0).y1 * Coef))
        Dim P6 As New PointF(dx + DssSty(1).x1 * Coef, Ybi - (dy + DssSty(1).y1 * Coef))

        Grph.DrawLine(CrayonLgSty, P5, P6)
        CrayonLgSty.Dispose()

        ' The drawn point is the top-left corner of the text, not its centre.
        Grph.DrawString(DssSty(2).Su, policeArial11, Brushes.Lime, New PointF(dx + DssSty(2).x1 * Coef, Ybi - (dy + DssSty(2).y1 * Coef)))

        Grph.DrawString(DssSty(3).No, policeArial11, Brushes.Lime, New PointF(dx + DssSty(3).x1 * Coef, Ybi - (dy + DssSty(3).y1 * Coef)))

        '31) Coeur -------------------------------------------------------------------

        Dim CrayonCoeur As New Pen(Color.White)

        ' A cross with 8-pixel arms centred on (XSdC, YSdC), with "SD" written 15 pixels above it.
        ' The offsets are in pixels, so the mark keeps its size at any Coef.
        Dim CrX As New PointF(dx + XSdC * Coef - 8, Ybi - (dy + YSdC * Coef))
        Dim CrXp As New PointF(dx + XSdC * Coef + 8, Ybi - (dy + YSdC * Coef))
        Dim CrY As New PointF(dx + XSdC * Coef, Ybi - (dy + YSdC * Coef) - 8)
        Dim CrYp As New PointF(dx + XSdC * Coef, Ybi - (dy + YSdC * Coef) + 8)

        Grph.DrawLine(CrayonCoeur, CrX, CrXp)
        Grph.DrawLine(CrayonCoeur, CrY, CrYp)
        CrayonCoeur.Dispose()
        ' 201) Informations -------------------------
        Grph.DrawString("SD", policeArial10, Brushes.White, New PointF(dx + XSdC * Coef, Ybi - (dy + YSdC * Coef) - 15))

        'Text complémentaire---------------------------------------
        lblCadranType.Text = "Données brutes"
        ' Centres the label on the form. For example, with a form width of 800 and a preferred
        ' width of 120, Left becomes 400 - 60 = 340.
        lblCadranType.Left = CInt(CInt(Size.Width / 2) - (lblCadranType.PreferredWidth / 2))
        lblCadranType.ForeColor = Color.White
        lblCadranType.Enabled = True : lblCadranType.Visible = True

        ' Enabled on every paint that gets this far.
        mnuImprimeEpure.Enabled = True

        ' All palette pens and brushes, plus Crayon, are released here. They are created on every
        ' paint, so without this each repaint would leave its GDI objects for the garbage
        ' collector.
        PenAzur.Dispose() : PenBleuCiel.Dispose() : PenVertEau.Dispose() : PenVertMer.Dispose()
        PenVertPomme.Dispose() : PenOrangeCit.Dispose() : PenRouge.Dispose()
        BrushAzur.Dispose() : BrushBleuCiel.Dispose() : BrushVertEau.Dispose() : BrushVertMer.Dispose()
        BrushVertPomme.Dispose() : BrushOrangeCit.Dispose() : BrushRouge.Dispose()
        PenRougeSud.Dispose() : PenOrangeSud.Dispose() : PenJauneVertSud.Dispose() : PenVertMerSud.Dispose()
        PenVertEauSud.Dispose() : PenBleuCielSud.Dispose() : PenAzurSud.Dispose()
        BrushAzurSud.Dispose() : BrushBleuCielSud.Dispose() : BrushVertEauSud.Dispose() : BrushVertMerSud.Dispose()
        BrushVertPommeSud.Dispose() : BrushOrangeCitSud.Dispose() : BrushRougeSud.Dispose()
        Crayon.Dispose()


    End Sub


End Class
