' Paints the sundial drawing in picMéridienne by mapping each stored model point to pixels as x =
' dx + x·Coef and y = Ybi − (dy + y·Coef), which flips the vertical axis so that larger model y
' values appear higher on screen. The paint draws a fixed series of layers, each gated by a shared
' flag: background lines, an optional frame and grid, then either the hour and distance layers or
' the minute layers, then the mean-time meridian, the date circles and the anniversaries. When
' flagDessinerMinutes is set, three GoTo jumps (to MinutesMM, Epilogue and FinalNonSolution)
' replace the hour-related layers with the minute layers and skip the anniversaries. The paint
' ends by drawing a cross marked "SD", updating lblCadranType, enabling mnuImprimeEpure and
' disposing the shared pens, brushes and fonts through LibérerTout.
Partial Public Class frmDessinerInaccessible
    Inherits Form

    ''' <summary>
    ''' Runs on each repaint of picMéridienne. It reads coordinate arrays, their upper bounds and
    ''' the display flags from state that other code fills. Nothing here computes geometry; the
    ''' method only transforms the stored points and draws them.
    ''' </summary>
    Private Sub picMéridienne_Paint(sender As Object, e As PaintEventArgs) Handles picMéridienne.Paint
        Dim f As Integer
        Dim DecalH, x1f, y1f, x2f, y2f As Single
        ' The northern palette is indexed by curve number f = 2..8 and runs from (0,0,255) at f =
        ' 2 to (255,0,0) at f = 8. The brushes below use the same seven colours for filled discs.
        Dim pJauneF As New Pen(Color.FromArgb(0, 0, 255), 1)
        Dim pJauneClairF As New Pen(Color.FromArgb(59, 175, 255), 1)
        Dim pTurquoiseF As New Pen(Color.FromArgb(116, 255, 226), 1)
        Dim pTurquoiseClairF As New Pen(Color.FromArgb(168, 255, 173), 1)
        Dim pVertF As New Pen(Color.FromArgb(225, 255, 114), 1)
        Dim pViolacéFC As New Pen(Color.FromArgb(255, 166, 56), 1)
        Dim pViolétRF As New Pen(Color.FromArgb(255, 0, 0), 1)
        Dim bJauneF As New SolidBrush(Color.FromArgb(0, 0, 255))
        Dim bJauneClairF As New SolidBrush(Color.FromArgb(59, 175, 255))
        Dim bTurquoiseF As New SolidBrush(Color.FromArgb(116, 255, 226))
        Dim bTurquoiseClairF As New SolidBrush(Color.FromArgb(168, 255, 173))
        Dim bVertF As New SolidBrush(Color.FromArgb(225, 255, 114))
        Dim bViolacéFC As New SolidBrush(Color.FromArgb(255, 166, 56))
        Dim bViolétRF As New SolidBrush(Color.FromArgb(255, 0, 0))

        ' The southern palette runs in reverse, from red at f = 2 to blue at f = 8, so that a
        ' given curve index gets the opposite colour in each hemisphere.
        Dim PenRF As New Pen(Color.FromArgb(255, 0, 0), 1)
        Dim PenFC As New Pen(Color.FromArgb(255, 175, 59), 1)
        Dim PenVF As New Pen(Color.FromArgb(226, 255, 116), 1)
        Dim PenTCF As New Pen(Color.FromArgb(173, 255, 168), 1)
        Dim PenTF As New Pen(Color.FromArgb(114, 255, 225), 1)
        Dim PenJCF As New Pen(Color.FromArgb(56, 166, 255), 1)
        Dim PenJF As New Pen(Color.FromArgb(0, 0, 255), 1)
        ' A second set of brushes with the same colours as the northern brushes, used in reverse
        ' order for southern fills.
        Dim bJauneFF As New SolidBrush(Color.FromArgb(0, 0, 255))
        Dim bJauneClairFF As New SolidBrush(Color.FromArgb(59, 175, 255))
        Dim bTurquoiseFF As New SolidBrush(Color.FromArgb(116, 255, 226))
        Dim bTurquoiseClairFF As New SolidBrush(Color.FromArgb(168, 255, 173))
        Dim bVertFF As New SolidBrush(Color.FromArgb(225, 255, 114))
        Dim bViolacéFCF As New SolidBrush(Color.FromArgb(255, 166, 56))
        Dim bVioletRF As New SolidBrush(Color.FromArgb(255, 0, 0))
        ' The three grey widths (0.5, 2 and 3) and the white pen are chosen by LgMinMer(j).ep
        ' values 1, 2, 3 and 0. Any other ep value draws nothing.
        Dim StylodeCadran As New Pen(Color.Gray, 0.5)
        Dim StylodeCadranII As New Pen(Color.Gray, 2)
        Dim StylodeCadranIII As New Pen(Color.Gray, 3)
        Dim StylodeTrame As New Pen(Color.White, 1)
        Dim LgN As Single
        ' These pens draw the half-minute curves DMinA..DMinG. PenJ..PenR are the northern set in
        ' blue-to-red order, and PenRC..PenJJ are the southern set in the mirrored order.
        Dim PenJ As New Pen(Color.FromArgb(0, 0, 255), 1)
        Dim PenJC As New Pen(Color.FromArgb(59, 175, 255), 1)
        Dim PenT As New Pen(Color.FromArgb(116, 255, 226), 1)
        Dim PenTC As New Pen(Color.FromArgb(168, 255, 173), 1)
        Dim PenV As New Pen(Color.FromArgb(225, 255, 114), 1)
        Dim PenF As New Pen(Color.FromArgb(255, 166, 56), 1)
        Dim PenR As New Pen(Color.FromArgb(255, 0, 0), 1)
        Dim PenRC As New Pen(Color.FromArgb(255, 0, 0), 1)
        Dim PenFF As New Pen(Color.FromArgb(255, 175, 59), 1)
        Dim PenVC As New Pen(Color.FromArgb(226, 255, 116), 1)
        Dim PenTCC As New Pen(Color.FromArgb(173, 255, 168), 1)
        Dim PenTT As New Pen(Color.FromArgb(114, 255, 225), 1)
        Dim PenJCC As New Pen(Color.FromArgb(56, 166, 255), 1)
        Dim PenJJ As New Pen(Color.FromArgb(0, 0, 255), 1)
        ' The Graphics object comes from the event arguments, which own it. For that reason it is
        ' not passed to LibérerTout with the other drawing objects.
        Dim g As Graphics
        Dim PenB As New Pen(Color.White, 2)
        Dim j, f1 As Integer
        Dim pt1, pt2 As PointF
        ' The three fonts are shared by every label drawn here and are released at the end of the
        ' method.
        Dim fArial12 As New Font("Arial", 12)
        Dim fArial8 As New Font("Arial", 8)
        Dim fArial10 As New Font("Arial", 10)
        g = e.Graphics
        'Dessiner les trames 
        For j = 0 To upDssTB
            ' This is the same transform used throughout the method. For example, with dx = 10, dy
            ' = 5, Coef = 2 and Ybi = 400, the model point (3, 4) becomes pixel (16, 387), because
            ' 400 − (5 + 8) = 387.
            pt1 = New PointF(dx + DssTB(j).x1 * Coef, Ybi - (dy + DssTB(j).y1 * Coef))
            pt2 = New PointF(dx + DssTB(j).x2 * Coef, Ybi - (dy + DssTB(j).y2 * Coef))
            g.DrawLine(PenB, pt1, pt2)
        Next j
        'Dessiner le CADRE 
        If flagCadreTrame = True Then
            ' The frame and grid are drawn in thin grey, underneath everything drawn later.
            Dim PenNoirMinCad As New Pen(Color.Gray, 1)
            ' The frame always has exactly five segments, so DssCad must hold at least indices 0
            ' to 4. Entries 0, 1 and 3 are read again later to place the meridian line.
            For j = 0 To 4
                pt1 = New PointF(dx + DssCad(j).x1 * Coef, Ybi - (dy + DssCad(j).y1 * Coef))
                pt2 = New PointF(dx + DssCad(j).x2 * Coef, Ybi - (dy + DssCad(j).y2 * Coef))
                g.DrawLine(PenNoirMinCad, pt1, pt2)
            Next j
            ' Each grid entry is a segment from (Ax, Ay) to (Bx, By), transformed the same way as
            ' the frame.
            For j = 0 To upTrame
                x1f = dx + Trame(j).Ax * Coef

                y1f = Ybi - (dy + Trame(j).Ay * Coef)
                x2f = dx + Trame(j).Bx * Coef
                y2f = Ybi - (dy + Trame(j).By * Coef)
                Dim pta As New PointF(x1f, y1f)
                Dim ptb As New PointF(x2f, y2f)
                g.DrawLine(PenNoirMinCad, pta, ptb)
            Next j
        End If
        ' In minute mode the method skips the distance circles, the discs, the chords and the hour
        ' lines, and goes straight to the minute layers.
        If flagDessinerMinutes = True Then GoTo MinutesMM
        'Les distances 
        'Dessiner les CERCLES si demandés sans Pastilles 
        If flagBaCercles = False Then
            For j = 0 To upDcliXY

                ' One red pen is created for each row j and disposed once all seven columns of
                ' that row are done.
                Dim p2 = New Pen(Color.Red, 1)

                ' Columns 2 to 8 hold the points of the seven curves, and column 1 holds the
                ' radius R shared by the whole row. An X of exactly 0 marks an empty slot and is
                ' skipped.
                For f = 2 To 8
                    If DcliXY(j, f).X <> 0 Then
                        x1f = dx + DcliXY(j, f).X * Coef

                        y1f = Ybi - (dy + DcliXY(j, f).Y * Coef)
                        ' The transformed point becomes the rectangle's top-left corner, so the
                        ' circle extends right and down from it. For example, R = 1.5 with Coef =
                        ' 4 gives a circle 6 pixels across.
                        x2f = DcliXY(j, 1).R * Coef
                        y2f = DcliXY(j, 1).R * Coef
                        Dim rect As New RectangleF(x1f, y1f, x2f, y2f)
                        ' Without colour variation every circle is red. With colour variation the
                        ' hemisphere flags choose the palette. If both hemisphere flags are set,
                        ' both outlines are drawn; if neither is set, nothing is drawn.
                        If flagColorVar = False Then g.DrawEllipse(p2, rect)

                        If flagColorVar = True Then
                            If FlagHemiNord = True Then
                                If f = 2 Then g.DrawEllipse(pJauneF, rect)
                                If f = 3 Then g.DrawEllipse(pJauneClairF, rect)
                                If f = 4 Then g.DrawEllipse(pTurquoiseF, rect)
                                If f = 5 Then g.DrawEllipse(pTurquoiseClairF, rect)
                                If f = 6 Then g.DrawEllipse(pVertF, rect)
                                If f = 7 Then g.DrawEllipse(pViolacéFC, rect)
                                If f = 8 Then g.DrawEllipse(pViolétRF, rect)
                            End If
                            If FlagHemiSud = True Then
                                If f = 2 Then g.DrawEllipse(PenRF, rect)
                                If f = 3 Then g.DrawEllipse(PenFC, rect)
                                If f = 4 Then g.DrawEllipse(PenVF, rect)
                                If f = 5 Then g.DrawEllipse(PenTCF, rect)
                                If f = 6 Then g.DrawEllipse(PenTF, rect)
                                If f = 7 Then g.DrawEllipse(PenJCF, rect)
                                If f = 8 Then g.DrawEllipse(PenJF, rect)
                            End If
                        End If
                    End If
                Next f
                p2.Dispose()
            Next j
        End If
        'Dessiner les PASTILLES si demandées 
        If flagPastilles = True Then
            ' The discs use the same row and column layout and the same top-left placement as the
            ' circles, but are filled instead of outlined.
            For j = 0 To upDcliXY
                For f = 2 To 8
                    ' The red brush is created and disposed once for each (j, f) cell, even when
                    ' that cell is empty.
                    Dim p4 = New SolidBrush(Color.Red)
                    If DcliXY(j, f).X <> 0 Then
                        x1f = dx + DcliXY(j, f).X * Coef

                        y1f = Ybi - (dy + DcliXY(j, f).Y * Coef)
                        x2f = DcliXY(j, 1).R * Coef
                        y2f = DcliXY(j, 1).R * Coef
                        If flagColorVar = False Then g.FillEllipse(p4, New RectangleF(x1f, y1f, x2f, y2f))

                        If flagColorVar = True Then
                            If FlagHemiNord = True Then
                                If f = 2 Then g.FillEllipse(bJauneF, New RectangleF(x1f, y1f, x2f, y2f))
                                If f = 3 Then g.FillEllipse(bJauneClairF, New RectangleF(x1f, y1f, x2f, y2f))
                                If f = 4 Then g.FillEllipse(bTurquoiseF, New RectangleF(x1f, y1f, x2f, y2f))
                                If f = 5 Then g.FillEllipse(bTurquoiseClairF, New RectangleF(x1f, y1f, x2f, y2f))
                                If f = 6 Then g.FillEllipse(bVertF, New RectangleF(x1f, y1f, x2f, y2f))
                                If f = 7 Then g.FillEllipse(bViolacéFC, New RectangleF(x1f, y1f, x2f, y2f))
                                If f = 8 Then g.FillEllipse(bViolétRF, New RectangleF(x1f, y1f, x2f, y2f))
                            End If

                            ' Southern fills use the reversed order: red for column 2 through to
                            ' blue for column 8.
                            If FlagHemiSud = True Then
                                If f = 2 Then g.FillEllipse(bVioletRF, New RectangleF(x1f, y1f, x2f, y2f))
                                If f = 3 Then g.FillEllipse(bViolacéFCF, New RectangleF(x1f, y1f, x2f, y2f))
                                If f = 4 Then g.FillEllipse(bVertFF, New RectangleF(x1f, y1f, x2f, y2f))
                                If f = 5 Then g.FillEllipse(bTurquoiseClairFF, New RectangleF(x1f, y1f, x2f, y2f))
                                If f = 6 Then g.FillEllipse(bTurquoiseFF, New RectangleF(x1f, y1f, x2f, y2f))
                                If f = 7 Then g.FillEllipse(bJauneClairFF, New RectangleF(x1f, y1f, x2f, y2f))
                                If f = 8 Then g.FillEllipse(bJauneFF, New RectangleF(x1f, y1f, x2f, y2f))
                            End If
                        End If
                    End If
                    p4.Dispose()
                Next f
            Next j
        End If
        'Dessiner les CHORDES si demandées ,sans cercle ni pastille 
        'Tracer les TA - 1 
        If flagBaCercles = True Then
            ' Each chord series connects consecutive points of one curve as a polyline. TA to TG
            ' use the same colours as circle columns 2 to 8.
            Dim PenRougeMin As New Pen(Color.Red, 1)
            Dim xa, ya, xb, yb As Single
            Dim ptTA1, ptTA2, ptTB1, ptTB2, ptTC1, ptTC2, ptTD1, ptTD2, ptTE1, ptTE2, ptTF1, ptTF2, ptTG1, ptTG2 As PointF

            ' Segments join point j − 1 to point j for j from 1 to upTA − 1, so points 0 to upTA −
            ' 1 are used. With upTA = 5, four segments join points 0 to 4. If upTA is 1 or less,
            ' nothing is drawn.
            For j = 1 To upTA - 1
                xa = dx + TA(j - 1).X * Coef
                ya = Ybi - (dy + TA(j - 1).Y * Coef)
                xb = dx + TA(j).X * Coef
                yb = Ybi - (dy + TA(j).Y * Coef)
                ptTA1 = New PointF(xa, ya)
                ptTA2 = New PointF(xb, yb)
                If flagColorVar = False Then g.DrawLine(PenRougeMin, ptTA1, ptTA2)
                If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(pJauneF, ptTA1, ptTA2)
                If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(PenRF, ptTA1, ptTA2)
            Next j

            'Tracer les TB - 1 
            For j = 1 To upTB - 1
                ' TB follows the TA pattern and takes the colour of circle column 3.
                xa = dx + TB(j - 1).X * Coef
                ya = Ybi - (dy + TB(j - 1).Y * Coef)
                xb = dx + TB(j).X * Coef
                yb = Ybi - (dy + TB(j).Y * Coef)
                ptTB1 = New PointF(xa, ya)
                ptTB2 = New PointF(xb, yb)
                If flagColorVar = False Then g.DrawLine(PenRougeMin, ptTB1, ptTB2)
                If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(pJauneClairF, ptTB1, ptTB2)
                If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(PenFC, ptTB1, ptTB2)
            Next j

            'Tracer les TC - 1 
            For j = 1 To upTC - 1
                ' TC follows the TA pattern and takes the colour of circle column 4.
                xa = dx + TC(j - 1).X * Coef
                ya = Ybi - (dy + TC(j - 1).Y * Coef)
                xb = dx + TC(j).X * Coef
                yb = Ybi - (dy + TC(j).Y * Coef)
                ptTC1 = New PointF(xa, ya)
                ptTC2 = New PointF(xb, yb)
                If flagColorVar = False Then g.DrawLine(PenRougeMin, ptTC1, ptTC2)
                If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(pTurquoiseF, ptTC1, ptTC2)
                If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(PenVF, ptTC1, ptTC2)
            Next j

            'Tracer les TD - 1 
            For j = 1 To upTD - 1
                xa = dx + TD(j - 1).X * Coef
                ya = Ybi - (dy + TD(j - 1).Y * Coef)
                xb = dx + TD(j).X * Coef
                yb = Ybi - (dy + TD(j).Y * Coef)
                ptTD1 = New PointF(xa, ya)
                ptTD2 = New PointF(xb, yb)
                If flagColorVar = False Then g.DrawLine(PenRougeMin, ptTD1, ptTD2)
                If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(pTurquoiseClairF, ptTD1, ptTD2)
                If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(PenTCF, ptTD1, ptTD2)
            Next j

            'Tracer les TE - 1 
            For j = 1 To upTE - 1
                xa = dx + TE(j - 1).X * Coef
                ya = Ybi - (dy + TE(j - 1).Y * Coef)
                xb = dx + TE(j).X * Coef
                yb = Ybi - (dy + TE(j).Y * Coef)
                ptTE1 = New PointF(xa, ya)
                ptTE2 = New PointF(xb, yb)
                If flagColorVar = False Then g.DrawLine(PenRougeMin, ptTE1, ptTE2)
                If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(pVertF, ptTE1, ptTE2)
                If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(PenTF, ptTE1, ptTE2)
            Next j

            'Tracer les TF - 1 
            For j = 1 To upTF - 1
                xa = dx + TF(j - 1).X * Coef
                ya = Ybi - (dy + TF(j - 1).Y * Coef)
                xb = dx + TF(j).X * Coef
                yb = Ybi - (dy + TF(j).Y * Coef)
                ptTF1 = New PointF(xa, ya)
                ptTF2 = New PointF(xb, yb)
                If flagColorVar = False Then g.DrawLine(PenRougeMin, ptTF1, ptTF2)
                If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(pViolacéFC, ptTF1, ptTF2)
                If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(PenJCF, ptTF1, ptTF2)
            Next j

            'Tracer les TG - 1 
            For j = 1 To upTG - 1
                ' TG follows the TA pattern and takes the last palette colour, matching circle
                ' column 8.
                xa = dx + TG(j - 1).X * Coef
                ya = Ybi - (dy + TG(j - 1).Y * Coef)
                xb = dx + TG(j).X * Coef
                yb = Ybi - (dy + TG(j).Y * Coef)
                ptTG1 = New PointF(xa, ya)
                ptTG2 = New PointF(xb, yb)
                If flagColorVar = False Then g.DrawLine(PenRougeMin, ptTG1, ptTG2)
                If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(pViolétRF, ptTG1, ptTG2)
                If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(PenJF, ptTG1, ptTG2)
            Next j
        End If
        'Dessiner les lignes des heures = 
        Dim pta1, ptb1 As PointF
        ' Hour lines are white. Each one is a segment from (x1, y1) to (x2, y2), with its label
        ' anchored at (x3, y3).
        Dim PenBlanc9 As New Pen(Color.White, 1)
        For j = 0 To upHeureXY
            ' The label is shifted left by 7 pixels per character. For example, "12" gives DecalH
            ' = −14.
            f1 = Len(HeureXY(j).Heure)
            DecalH = -7 * f1
            x1f = dx + (HeureXY(j).x1) * Coef

            y1f = Ybi - (dy + HeureXY(j).y1 * Coef)
            x2f = dx + (HeureXY(j).x2) * Coef
            y2f = Ybi - (dy + HeureXY(j).y2 * Coef)
            ' HrX and HrY are not declared in this method, so the last label position is left in
            ' state outside the handler.
            HrX = dx + (HeureXY(j).x3) * Coef
            HrY = Ybi - (dy + HeureXY(j).y3 * Coef)
            pta1 = New PointF(x1f, y1f)
            ptb1 = New PointF(x2f, y2f)
            ' Once this statement has run, it stays in force for the rest of the procedure. Any
            ' later runtime error skips the failing statement instead of stopping the paint.
            On Error Resume Next
            g.DrawLine(PenBlanc9, pta1, ptb1)
            g.DrawString(HeureXY(j).Heure, fArial12, Brushes.White, New PointF(HrX + DecalH, HrY))

        Next j
' This label is reached either by falling through after the hour lines or by the jump taken in
' minute mode. The block below only runs in minute mode.
MinutesMM:

        If flagDessinerMinutes = True Then
            'Dessiner les Lignes des heures au Méridien 
            For j = 1 To upLgMM
                ' The minute lines are indexed from 1, so LgMinMer(0) is never drawn.
                x1f = dx + LgMinMer(j).x1 * Coef

                y1f = Ybi - (dy + LgMinMer(j).y1 * Coef)
                x2f = dx + LgMinMer(j).x2 * Coef
                y2f = Ybi - (dy + LgMinMer(j).y2 * Coef)

                pta1 = New PointF(x1f, y1f)
                ptb1 = New PointF(x2f, y2f)
                ' A segment is drawn only when both x1 and y1 are non-zero. A start point lying on
                ' either model axis is treated as empty.
                If Not LgMinMer(j).x1 = 0 And Not LgMinMer(j).y1 = 0 Then
                    If LgMinMer(j).ep = 1 Then g.DrawLine(StylodeCadran, pta1, ptb1)
                    If LgMinMer(j).ep = 2 Then g.DrawLine(StylodeCadranII, pta1, ptb1)
                    If LgMinMer(j).ep = 3 Then g.DrawLine(StylodeCadranIII, pta1, ptb1)
                    If LgMinMer(j).ep = 0 Then g.DrawLine(StylodeTrame, pta1, ptb1)
                End If
            Next j

            ' Labels are shifted left in proportion to their length: 9 pixels per character for
            ' the 12-point "M" and 4 pixels per character otherwise. For example, "15" moves 8
            ' pixels left.
            For j = 1 To upnMM
                x1f = dx + nMM(j).x * Coef

                y1f = Ybi - (dy + nMM(j).y * Coef)
                LgN = Len(nMM(j).N)
                If nMM(j).N = "M" Then
                    ' The noon mark "M" is drawn only when the local-time option is checked on
                    ' FrmCentreInaccessible. Every other label is always drawn.
                    If FrmCentreInaccessible.optHeureLocale.Checked = True Then g.DrawString("M", fArial12, Brushes.Cyan, New PointF(x1f - LgN * 9, y1f))
                Else
                    g.DrawString(nMM(j).N, fArial8, Brushes.Cyan, New PointF(x1f - LgN * 4, y1f))
                End If
            Next j
            'Dessiner les demi-minutes Amplitude =
            Dim px, py As PointF

            ' Each curve joins point j to point j + 1 for j from 1 to upDMInA − 2. With upDMInA =
            ' 10, segments run from 1–2 up to 8–9, so indices 0 and 10 are not drawn.
            For j = 1 To upDMInA - 2
                x1f = dx + DMinA(j).X * Coef

                y1f = Ybi - (dy + DMinA(j).Y * Coef)
                On Error Resume Next
                x2f = dx + DMinA(j + 1).X * Coef
                y2f = Ybi - (dy + DMinA(j + 1).Y * Coef)
                On Error Resume Next
                px = New PointF(x1f, y1f)
                py = New PointF(x2f, y2f)
                ' The hemisphere flags select mirrored colours. If both are set, the southern pen
                ' draws over the northern one.
                If FlagHemiNord = True Then g.DrawLine(PenJ, px, py)
                If FlagHemiSud = True Then g.DrawLine(PenRC, px, py)
            Next j
            ' DMinB to DMinG repeat the DMinA pattern, each with the next colour pair in its
            ' palette.
            For j = 1 To upDMInB - 2
                x1f = dx + DMinB(j).X * Coef

                y1f = Ybi - (dy + DMinB(j).Y * Coef)
                x2f = dx + DMinB(j + 1).X * Coef
                y2f = Ybi - (dy + DMinB(j + 1).Y * Coef)
                Dim PJC1, PJC2 As PointF
                PJC1 = New PointF(x1f, y1f)
                PJC2 = New PointF(x2f, y2f)
                If FlagHemiNord = True Then g.DrawLine(PenJC, PJC1, PJC2)
                If FlagHemiSud = True Then g.DrawLine(PenFF, PJC1, PJC2)
            Next j
            For j = 1 To upDMInC - 2
                x1f = dx + DMinC(j).X * Coef

                y1f = Ybi - (dy + DMinC(j).Y * Coef)
                x2f = dx + DMinC(j + 1).X * Coef
                y2f = Ybi - (dy + DMinC(j + 1).Y * Coef)
                Dim pTu1, pTu2 As PointF
                pTu1 = New PointF(x1f, y1f)
                pTu2 = New PointF(x2f, y2f)
                If FlagHemiNord = True Then g.DrawLine(PenT, pTu1, pTu2)
                If FlagHemiSud = True Then g.DrawLine(PenVC, pTu1, pTu2)
            Next j
            For j = 1 To upDMInD - 2
                x1f = dx + DMinD(j).X * Coef

                y1f = Ybi - (dy + DMinD(j).Y * Coef)
                x2f = dx + DMinD(j + 1).X * Coef
                y2f = Ybi - (dy + DMinD(j + 1).Y * Coef)
                Dim PTC1, PTC2 As PointF
                PTC1 = New PointF(x1f, y1f)
                PTC2 = New PointF(x2f, y2f)
                If FlagHemiNord = True Then g.DrawLine(PenTC, PTC1, PTC2)
                If FlagHemiSud = True Then g.DrawLine(PenTCC, PTC1, PTC2)
            Next j
            For j = 1 To upDMInE - 2
                x1f = dx + DMinE(j).X * Coef

                y1f = Ybi - (dy + DMinE(j).Y * Coef)
                x2f = dx + DMinE(j + 1).X * Coef
                y2f = Ybi - (dy + DMinE(j + 1).Y * Coef)
                Dim PTT1, PTT2 As PointF
                PTT1 = New PointF(x1f, y1f)
                PTT2 = New PointF(x2f, y2f)
                If FlagHemiNord = True Then g.DrawLine(PenV, PTT1, PTT2)
                If FlagHemiSud = True Then g.DrawLine(PenTT, PTT1, PTT2)
            Next j
            For j = 1 To upDMInF - 2
                x1f = dx + DMinF(j).X * Coef

                y1f = Ybi - (dy + DMinF(j).Y * Coef)
                x2f = dx + DMinF(j + 1).X * Coef
                y2f = Ybi - (dy + DMinF(j + 1).Y * Coef)
                Dim PJC1, PJC2 As PointF
                PJC1 = New PointF(x1f, y1f)
                PJC2 = New PointF(x2f, y2f)
                If FlagHemiNord = True Then g.DrawLine(PenF, PJC1, PJC2)
                If FlagHemiSud = True Then g.DrawLine(PenJCC, PJC1, PJC2)
            Next j
            For j = 1 To upDMInG - 2
                x1f = dx + DMinG(j).X * Coef

                y1f = Ybi - (dy + DMinG(j).Y * Coef)
                x2f = dx + DMinG(j + 1).X * Coef
                y2f = Ybi - (dy + DMinG(j + 1).Y * Coef)
                Dim pJ1, pJ2 As PointF
                pJ1 = New PointF(x1f, y1f)
                pJ2 = New PointF(x2f, y2f)
                If FlagHemiNord = True Then g.DrawLine(PenR, pJ1, pJ2)
                If FlagHemiSud = True Then g.DrawLine(PenJJ, pJ1, pJ2)
            Next j


        End If
        'Dessiner les Heures Temporaires et Heures Italiques  
        If flagDessinerMinutes = True Then GoTo Epilogue
        'Dessiner les lignes des heures = 
        If flagHeurestemporaires = True Then
            'Dessiner les lignes =  jusqu'à 0 heure 
            If ValLATITUDE <= 58 Then
                ' At latitudes of 58 or less, each of the 13 temporary hours is one straight
                ' segment. It starts at (x1, y1) of column 0 and ends at (x2, y2) of column 1.
                For j = 0 To 12

                    Dim pTempo As New Pen(Color.Gold)
                    x1f = dx + (HTempo(j, 0).x1) * Coef

                    y1f = Ybi - (dy + HTempo(j, 0).y1 * Coef)
                    x2f = dx + (HTempo(j, 1).x2) * Coef
                    y2f = Ybi - (dy + HTempo(j, 1).y2 * Coef)
                    pta1 = New PointF(x1f, y1f)
                    ptb1 = New PointF(x2f, y2f)
                    g.DrawLine(pTempo, pta1, ptb1)
                Next j
                ' The label text comes from column 0, while its position (Nx, Ny) comes from
                ' column 1.
                For j = 0 To 12

                    x1f = dx + (HTempo(j, 1).Nx) * Coef

                    y1f = Ybi - (dy + HTempo(j, 1).Ny * Coef)
                    g.DrawString(HTempo(j, 0).NH, fArial8, Brushes.Gold, New PointF(x1f, y1f))
                Next j
            End If

            'Tracer les lignes des heures TEMPORAIRES supérieures à 0 heure 
            If ValLATITUDE > 58 Then
                'Tracer les lignes de l'heure commençant par 1 
                For j = 0 To 12

                    ' Above latitude 58, each hour is a polyline through columns 0 to 188. Because
                    ' f + 1 reaches 188, HTempo needs at least 189 columns. A segment is drawn
                    ' only when the current x1 and the next y1 are both non-zero.
                    For f = 0 To 187
                        If Not HTempo(j, f).x1 = 0 Then
                            If HTempo(j, f + 1).y1 <> 0 Then
                                Dim pTempG As New Pen(Color.Gold)
                                x1f = dx + (HTempo(j, f).x1) * Coef

                                y1f = Ybi - (dy + HTempo(j, f).y1 * Coef)
                                x2f = dx + (HTempo(j, f + 1).x1) * Coef
                                y2f = Ybi - (dy + HTempo(j, f + 1).y1 * Coef)
                                pta1 = New PointF(x1f, y1f)
                                ptb1 = New PointF(x2f, y2f)
                                g.DrawLine(pTempG, pta1, ptb1)
                                pTempG.Dispose()
                            End If
                        End If
                    Next f
                Next j
                'Nommer les lignes des heures 1 à 12 
                For j = 0 To 12
                    ' If the final point is filled, the label goes at its (Nx, Ny). Otherwise the
                    ' scan labels every point that is followed by an empty one. For example, if
                    ' points 0 to 120 are filled, the label sits at point 120. The text is always
                    ' taken from column 188.
                    If Not HTempo(j, 188).x1 = 0 Then
                        'Le point 188 est occupé il sera donc toujours Affiché 
                        x1f = dx + (HTempo(j, 188).Nx) * Coef

                        y1f = Ybi - (dy + HTempo(j, 188).Ny * Coef)
                        g.DrawString(HTempo(j, 188).NH, fArial8, Brushes.Gold, New PointF(x1f, y1f))
                    Else

                        For f = 1 To 188

                            If HTempo(j, f).x1 = 0 And HTempo(j, f - 1).y1 <> 0 Then
                                x1f = dx + (HTempo(j, f - 1).x1) * Coef

                                y1f = Ybi - (dy + HTempo(j, f - 1).y1 * Coef)
                                g.DrawString(HTempo(j, 188).NH, fArial8, Brushes.Gold, New PointF(x1f, y1f))
                            End If
                        Next f
                    End If
                Next j

            End If

            'Dessiner Les Heures Temporaires 
        End If

        'Dessiner les lignes des heures =  Babyloniques 
        If flagHeuresBabyloniques = True Then
            ' The Babylonian hours draw 26 turquoise segments (rows 0 to 25) from column 0's start
            ' point to column 1's end point, then label rows 0 to 24.
            For j = 0 To 25

                Dim pBabylo As New Pen(Color.Turquoise)
                x1f = dx + (HBabylo(j, 0).x1) * Coef

                y1f = Ybi - (dy + HBabylo(j, 0).y1 * Coef)
                x2f = dx + (HBabylo(j, 1).x2) * Coef
                y2f = Ybi - (dy + HBabylo(j, 1).y2 * Coef)
                pta1 = New PointF(x1f, y1f)
                ptb1 = New PointF(x2f, y2f)
                g.DrawLine(pBabylo, pta1, ptb1)
            Next j
            For j = 0 To 24

                x1f = dx + (HBabylo(j, 0).Nx) * Coef

                y1f = Ybi - (dy + HBabylo(j, 0).Ny * Coef)
                g.DrawString(HBabylo(j, 0).NH, fArial8, Brushes.Turquoise, New PointF(x1f, y1f))
            Next j
        End If
        'Dessiner les lignes des heures =  ITALIQUES 
        If flagHeuresItaliques = True Then
            ' The italic hours follow the same layout as the Babylonian ones, drawn in magenta.
            For j = 0 To 25

                Dim PenItal As New Pen(Color.Magenta)
                x1f = dx + (HItaliq(j, 0).x1) * Coef

                y1f = Ybi - (dy + HItaliq(j, 0).y1 * Coef)
                x2f = dx + (HItaliq(j, 1).x2) * Coef
                y2f = Ybi - (dy + HItaliq(j, 1).y2 * Coef)
                pta1 = New PointF(x1f, y1f)
                ptb1 = New PointF(x2f, y2f)
                g.DrawLine(PenItal, pta1, ptb1)
            Next j
            For j = 0 To 24

                x1f = dx + (HItaliq(j, 0).Nx) * Coef

                y1f = Ybi - (dy + HItaliq(j, 0).Ny * Coef)
                g.DrawString(HItaliq(j, 0).NH, fArial8, Brushes.Magenta, New PointF(x1f, y1f))
            Next j
        End If
' This label is reached both by falling through and by the minute-mode jump, so the meridian and
' date layers are drawn in either mode.
Epilogue:


        'Tracer la méridienne de TM 
        If flagMéridienneTMFait = True And FlagEffacerMéridienneTM = False Then
            ' Every segment takes its colour from the R, V and B fields of its starting point.
            ' These values must lie between 0 and 255 for Color.FromArgb to accept them.
            Dim PJuneMer As Pen
            Dim Ro, VF, BL As Integer
            'Tracer les méridiennes Est et Ouest 
            For j = 1 To upMHP - 1
                ' A segment is drawn only when both of its end points have a non-zero Y. A zero-Y
                ' point therefore splits the curve into separate pieces. The loop's last segment
                ' ends at index upMHP.
                If MHP(j).Y <> 0 And MHP(j + 1).Y <> 0 Then
                    Ro = MHP(j).R
                    VF = MHP(j).V
                    BL = MHP(j).B
                    Dim px2, py2 As PointF
                    ' Each segment gets its own 3-pixel pen, which is disposed right after
                    ' drawing.
                    PJuneMer = New Pen(Color.FromArgb(Ro, VF, BL), 3)
                    x1f = dx + MHP(j).X * Coef
                    y1f = Ybi - (dy + MHP(j).Y * Coef)
                    x2f = dx + MHP(j + 1).X * Coef
                    y2f = Ybi - (dy + MHP(j + 1).Y * Coef)
                    px2 = New PointF(x1f, y1f)
                    py2 = New PointF(x2f, y2f)
                    g.DrawLine(PJuneMer, px2, py2)
                    PJuneMer.Dispose()


                End If
            Next j
            'Tracer les méridiennes Est et Ouest 
            For j = 1 To upMEA - 1
                ' The second branch, MEA, uses the same zero-Y splitting and per-point colour as
                ' MHP.
                If MEA(j).Y <> 0 And MEA(j + 1).Y <> 0 Then

                    Ro = MEA(j).R
                    VF = MEA(j).V
                    BL = MEA(j).B
                    Dim pt3, pt4 As PointF
                    PJuneMer = New Pen(Color.FromArgb(Ro, VF, BL), 3)
                    x1f = dx + (MEA(j).X) * Coef
                    y1f = Ybi - (dy + (MEA(j).Y * Coef))
                    x2f = dx + (MEA(j + 1).X) * Coef
                    y2f = Ybi - (dy + (MEA(j + 1).Y * Coef))
                    pt3 = New PointF(x1f, y1f)
                    pt4 = New PointF(x2f, y2f)
                    g.DrawLine(PJuneMer, pt3, pt4)
                    PJuneMer.Dispose()

                End If
            Next j
            'Fermer les extrémités est et ouest (C'Est - à - dire tracer le segment AE et BH ) 
            If FlagHemiNord = True Then
                ' In the northern case the two branches are joined end to start with a blue
                ' segment from MEA(upMEA) to MHP(1). A red segment from MEA(1) to MHP(182) is
                ' added only when index 182 is filled in both arrays, so both arrays need at least
                ' 183 elements.
                Dim PJumeE As New Pen(Color.FromArgb(0, 0, 255), 3)
                x1f = dx + (MEA(upMEA).X) * Coef
                y1f = Ybi - (dy + (MEA(upMEA).Y * Coef))
                x2f = dx + (MHP(1).X) * Coef
                y2f = Ybi - (dy + (MHP(1).Y * Coef))
                Dim pt5, pt6 As PointF
                pt5 = New PointF(x1f, y1f)
                pt6 = New PointF(x2f, y2f)
                g.DrawLine(PJumeE, pt5, pt6)
                If MHP(182).Y <> 0 And MEA(182).Y <> 0 Then
                    Dim PJRouge As New Pen(Color.FromArgb(255, 0, 0), 3)
                    x1f = dx + (MEA(1).X) * Coef
                    y1f = Ybi - (dy + (MEA(1).Y * Coef))
                    x2f = dx + (MHP(182).X) * Coef
                    y2f = Ybi - (dy + (MHP(182).Y * Coef))
                    Dim pt7, Pt8 As PointF
                    pt7 = New PointF(x1f, y1f)
                    Pt8 = New PointF(x2f, y2f)
                    g.DrawLine(PJRouge, pt7, Pt8)
                End If

            End If
            ' In the southern case the joins are mirrored: blue runs from MEA(1) to MHP(upMHP −
            ' 1), and red runs from MEA(upMEA − 1) to MHP(1), under the same index-182 condition.
            If FlagHemiSud = True Then
                Dim PJumeE As New Pen(Color.FromArgb(0, 0, 255), 3)
                x1f = dx + (MEA(1).X) * Coef
                y1f = Ybi - (dy + (MEA(1).Y * Coef))
                x2f = dx + (MHP(upMHP - 1).X) * Coef
                y2f = Ybi - (dy + (MHP(upMHP - 1).Y * Coef))
                Dim pt5, pt6 As PointF
                pt5 = New PointF(x1f, y1f)
                pt6 = New PointF(x2f, y2f)
                g.DrawLine(PJumeE, pt5, pt6)
                If MHP(182).Y <> 0 And MEA(182).Y <> 0 Then
                    Dim PJRouge As New Pen(Color.FromArgb(255, 0, 0), 3)
                    x1f = dx + (MEA(upMEA - 1).X) * Coef
                    y1f = Ybi - (dy + (MEA(upMEA - 1).Y * Coef))
                    x2f = dx + (MHP(1).X) * Coef
                    y2f = Ybi - (dy + (MHP(1).Y * Coef))
                    Dim pt7, Pt8 As PointF
                    pt7 = New PointF(x1f, y1f)
                    Pt8 = New PointF(x2f, y2f)
                    g.DrawLine(PJRouge, pt7, Pt8)
                End If
            End If
            'Tracer les Dates pour chaque Degré 
            Dim Pblanc As New Pen(Color.White, 1)
            Dim LgDate As Single
            ' LgDate is 4, the length of "0/00". Labels go 4 pixels to the right of the point or
            ' 28 pixels (4 × 7) to its left.
            LgDate = Len("0/00")
            'Ecrire les Chiffres des Dates 
            For j = 0 To upDCMéri
                x1f = dx + (DCMéri(j).Xe * Coef)

                y1f = Ybi - (dy + (DCMéri(j).Ye * Coef))
                ' Points whose P is below JP_Pi are labelled on the right, and all others on the
                ' left, so that labels on the two branches do not overlap.
                If DCMéri(j).P < JP_Pi Then g.DrawString(DCMéri(j).D, fArial8, Brushes.LightGray, New PointF(x1f + LgDate, y1f))
                If DCMéri(j).P >= JP_Pi Then g.DrawString(DCMéri(j).D, fArial8, Brushes.LightGray, New PointF(x1f - LgDate * 7, y1f))


                'Dessiner les Cercles 
                x1f = dx + ((DCMéri(j).X - DCMéri(j).R / 2) * Coef)
                ' Subtracting R/2 from X and adding R/2 to Y, before the vertical flip, centres
                ' each circle on (X, Y). For example, X = 10, Y = 20, R = 2 gives a model top-left
                ' of (9, 21).
                y1f = Ybi - (dy + ((DCMéri(j).Y + DCMéri(j).R / 2) * Coef))
                x2f = DCMéri(j).R * Coef
                y2f = DCMéri(j).R * Coef
                Dim rect As New RectangleF(x1f, y1f, x2f, y2f)
                g.DrawEllipse(Pblanc, rect)
            Next j
            'Dessiner le Méridien de TM 
            If FrmCentreInaccessible.optHeureGreenwich.Checked = True Then flagBaMéridien = True
            ' The Greenwich option sets flagBaMéridien but nothing here clears it, so once set the
            ' line keeps appearing on later paints.
            If flagBaMéridien = True Then
                ' The vertical meridian is drawn only when XcentreINAC lies strictly between the
                ' x1 values of frame segments 0 and 3. It spans from the y1 of segment 1 to the y1
                ' of segment 3.
                If XcentreINAC > DssCad(0).x1 And XcentreINAC < DssCad(3).x1 Then
                    Dim PdeBaMéridien As New Pen(Color.DodgerBlue)

                    x1f = dx + (XcentreINAC * Coef)

                    y1f = Ybi - (dy + DssCad(1).y1 * Coef)
                    x2f = dx + (XcentreINAC * Coef)

                    y2f = Ybi - (dy + DssCad(3).y1 * Coef)
                    Dim pt9, pt10 As PointF
                    pt9 = New PointF(x1f, y1f)
                    pt10 = New PointF(x2f, y2f)
                    g.DrawLine(PdeBaMéridien, pt9, pt10)
                    ' The "M" is placed 9 pixels left of the line and 100 pixels above the
                    ' transformed YMMin.
                    y2f = Ybi - (dy + YMMin * Coef)
                    g.DrawString("M", fArial12, Brushes.DodgerBlue, New PointF(x2f - 9, y2f - 100))
                End If
            End If

        End If
        'Dessiner les Anniversaires si crées 
        If flagDessinerMinutes = True Then GoTo FinalNonSolution
        ' Each anniversary is drawn as a square outline. Its top-left corner is row j's column 1
        ' point, and its side is column 0's R.
        If flagAnniversaireOK = True Then
            Dim PRoyalBlue As New Pen(Color.RoyalBlue, 1)
            For j = 0 To upDCAni
                ' Rows with R = 0 are treated as empty and skipped.
                If DCAni(j, 0).R <> 0 Then
                    x1f = dx + (DCAni(j, 1).X) * Coef
                    y1f = Ybi - (dy + (DCAni(j, 1).Y) * Coef)
                    x2f = DCAni(j, 0).R * Coef
                    y2f = DCAni(j, 0).R * Coef
                    ' The Integer Rectangle constructor receives the Single pixel values, which
                    ' are rounded to whole pixels.
                    Dim myRectangle As New System.Drawing.Rectangle(x1f, y1f, x2f, y2f)
                    g.DrawRectangle(PRoyalBlue, myRectangle)
                End If
            Next j
        End If

' Every mode reaches this label, including minute mode through its final jump.
FinalNonSolution:
        Dim PenBC As New Pen(Color.White)
        Dim pa, pb, pc, pd As PointF
        ' The cross is 16 pixels wide and 16 pixels tall, centred on (XSdC, YSdC), with "SD"
        ' written 15 pixels above its centre.
        pa = New PointF(dx + (XSdC * Coef) - 8, Ybi - (dy + (YSdC * Coef)))
        pb = New PointF(dx + (XSdC * Coef) + 8, Ybi - (dy + (YSdC * Coef)))
        pc = New PointF(dx + (XSdC * Coef), (Ybi - (dy + YSdC * Coef) - 8))
        pd = New PointF(dx + (XSdC * Coef), (Ybi - (dy + YSdC * Coef) + 8))
        g.DrawLine(PenBC, pa, pb)
        g.DrawLine(PenBC, pc, pd)
        g.DrawString("SD", fArial10, Brushes.White, New PointF(dx + (XSdC * Coef), Ybi - (dy + YSdC * Coef) - 15))
        lblCadranType.Text = "Focus sur la méridienne de temps moyen"
        ' This centres the label horizontally on the form. For example, a form 800 wide and a
        ' label with PreferredWidth 240 gives Left = 400 − 120 = 280.
        lblCadranType.Left = CInt(Me.Size.Width / 2) - lblCadranType.PreferredWidth / 2
        lblCadranType.ForeColor = Color.Aquamarine
        lblCadranType.Enabled = True
        lblCadranType.Visible = True
        mnuImprimeEpure.Enabled = True
        ' This must stay after the last drawing call. Every object passed must exist, because
        ' Dispose is called on each one.
        LibérerTout(pJauneF, pJauneClairF, pTurquoiseF, pTurquoiseClairF, pVertF, pViolacéFC, pViolétRF,
                    bJauneF, bJauneClairF, bTurquoiseF, bTurquoiseClairF, bVertF, bViolacéFC, bViolétRF,
                    PenRF, PenFC, PenVF, PenTCF, PenTF, PenJCF, PenJF,
                    bJauneFF, bJauneClairFF, bTurquoiseFF, bTurquoiseClairFF, bVertFF, bViolacéFCF, bVioletRF,
                    StylodeCadran, StylodeCadranII, StylodeCadranIII, StylodeTrame,
                    PenJ, PenJC, PenT, PenTC, PenV, PenF, PenR, PenRC, PenFF, PenVC, PenTCC, PenTT, PenJCC, PenJJ,
                    PenB, fArial12, fArial8, fArial10)
    End Sub

    ''' <summary>
    ''' Disposes any number of objects in the order given. An empty argument list does nothing, and
    ''' a Nothing element would throw on its Dispose call.
    ''' </summary>
    Private Shared Sub LibérerTout(ParamArray objets() As IDisposable)
        For Each o As IDisposable In objets
            o.Dispose()
        Next
    End Sub
End Class
