Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Globalization.CultureInfo
Imports System.Math


Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Print handler that draws one landscape page of raw dial data. Every model point goes through
    ''' the same steps: shift by (xc, cY), scale by A4 with Y negated, rotate by −π/2, then add
    ''' (offsetX, offsetY). ev.HasMorePages is never set, so the output is always a single page.
    ''' </summary>
    Private Sub pd_ImprimeDonnéesBrutesPaysage(sender As System.Object, ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim g As Graphics = ev.Graphics
        ' h and k are loop indices reused by every section; no section relies on their value after
        ' its loop ends.
        Dim h, k As Integer
        Dim ptX1, ptY1, ptX2, ptY2, cX1, cY1, cX2, cY2 As Single

        ' nbt and nbheures serve two roles: the width and height of the circle rectangles, and in
        ' the hour-line section the label length and its vertical shift.
        Dim nbt, nbheures As Single
        ' Colour components read from the curve tables. Color.FromArgb throws ArgumentException if
        ' any of them is outside 0–255.
        Dim red, green, blue As Integer

        'Déclaration des couleurs, nettes ou ombrées, en fonction de la partie du calendrier
        Dim Bleu As New Pen(Color.FromArgb(0, 0, 255), 1)
        Dim BleuCiel As New Pen(Color.FromArgb(59, 175, 255), 1)
        Dim Cyan As New Pen(Color.FromArgb(116, 255, 226), 1)
        Dim Vert As New Pen(Color.FromArgb(168, 255, 173), 1)
        Dim Citron As New Pen(Color.FromArgb(225, 255, 114), 1)
        Dim Orange As New Pen(Color.FromArgb(255, 166, 56), 1)
        Dim Rouge As New Pen(Color.FromArgb(255, 0, 0), 1)

        ' Together with the pens above, these are indexed by circle column k = 2..8 in the
        ' northern hemisphere, blue at k = 2 through red at k = 8.
        Dim brsBleu As New SolidBrush(Color.FromArgb(0, 0, 255))
        Dim brsBleuCiel As New SolidBrush(Color.FromArgb(59, 175, 255))
        Dim brsCyan As New SolidBrush(Color.FromArgb(116, 255, 226))
        Dim brsVert As New SolidBrush(Color.FromArgb(168, 255, 173))
        Dim brsCitron As New SolidBrush(Color.FromArgb(225, 255, 114))
        Dim brsOrange As New SolidBrush(Color.FromArgb(255, 166, 56))
        Dim brsRouge As New SolidBrush(Color.FromArgb(255, 0, 0))

        ' The proj pens run the same gradient in reverse, from red for proj0 to blue for proj270.
        ' They colour southern-hemisphere circles and curves, so there k = 2 is red.
        Dim proj0 As New Pen(Color.FromArgb(255, 0, 0), 1)
        Dim proj45 As New Pen(Color.FromArgb(255, 175, 59), 1)
        Dim proj90 As New Pen(Color.FromArgb(226, 255, 116), 1)
        Dim proj135 As New Pen(Color.FromArgb(173, 255, 168), 1)
        Dim proj180 As New Pen(Color.FromArgb(114, 255, 225), 1)
        Dim proj225 As New Pen(Color.FromArgb(56, 166, 255), 1)
        Dim proj270 As New Pen(Color.FromArgb(0, 0, 255), 1)

        ' These brushes carry the northern gradient under the proj names: brsProj0 is blue and
        ' brsProj270 is red. The southern fills below therefore pick brsProj270 at k = 2, so fills
        ' and outlines both run from red to blue.
        Dim brsProj0 As New SolidBrush(Color.FromArgb(0, 0, 255))
        Dim brsProj45 As New SolidBrush(Color.FromArgb(59, 175, 255))
        Dim brsProj90 As New SolidBrush(Color.FromArgb(116, 255, 226))
        Dim brsProj135 As New SolidBrush(Color.FromArgb(168, 255, 173))
        Dim brsProj180 As New SolidBrush(Color.FromArgb(225, 255, 114))
        Dim brsProj225 As New SolidBrush(Color.FromArgb(255, 166, 56))
        Dim brsProj270 As New SolidBrush(Color.FromArgb(255, 0, 0))

        Dim WidthOfPaper, HeightOfPaper As Single
        ' The scale and centring below are built from the paper size alone, not from the printable
        ' margins.
        WidthOfPaper = ev.PageSettings.PaperSize.Width
        HeightOfPaper = ev.PageSettings.PaperSize.Height

        Dim fnt As New Font("Arial", 8)
        Dim interligne, DemiPageY As Single
        Dim offsetX, offsetY, xc, cY As Single

        ' Height of one line of 8-point Arial in the printer Graphics' units. It sets the margin
        ' and the spacing of the title columns.
        interligne = fnt.GetHeight(g)

        'Facteur d'échelle pour faire tenir le cadran sur le format A4 (ou autre)
        DemiPageY = interligne * 10
        ' Scale in page units per model unit. It is the paper width minus a margin of ten lines,
        ' times H/W, divided by the model span in X. For example, W = 827, H = 1169 and a line of
        ' 13 give a margin of 130; with maxX − minX = 100 the scale is 697 × 1.4135 / 100 ≈ 9.85.
        ' maxX must differ from minX, otherwise the divisor is zero. A4 is not declared in this
        ' method, so the value outlives the page.
        A4 = (WidthOfPaper - DemiPageY) / ((maxX - minX) / (HeightOfPaper / WidthOfPaper))

        'Décalage en X pour centrer le cadran horizontalement et pour la symétrie verticale (flip)
        offsetX = (WidthOfPaper / 2) - ((maxY + minY) / 2 * A4)
        'Décalage en Y pour centrer le cadran verticalement et pour la symétrie verticale (flip)
        offsetY = (HeightOfPaper / 2) - ((maxX - minX) / 2 * A4)

        'Sous jacent Dcircx et Dcircy dans Module 1 avant d'effectuer les déplacements
        xc = xCe - minX
        ' After the rotation, page X grows with model Y and page Y with model X. That is why
        ' offsetX is built from the Y extent and offsetY from the X extent.
        cY = yCe - maxY

        ' Morning-and-evening dials drawn as a single range get a wider margin of 25 lines, which
        ' lowers A4. They also keep yCe without subtracting maxY. Both offsets are recomputed
        ' because they depend on A4.
        If flagMatinSoir = True And flag2plagesOK = False Then
            DemiPageY = interligne * 25        'Parce que sinon on voit des cercles qui dépassent de la zone de dessin
            A4 = (WidthOfPaper - DemiPageY) / ((maxX - minX) / (HeightOfPaper / WidthOfPaper))
            'Décalage en X pour centrer le cadran horizontalement et pour la symétrie verticale (flip)
            offsetX = (WidthOfPaper / 2) - ((maxY + minY) / 2 * A4)
            'Décalage en Y pour centrer le cadran verticalement et pour la symétrie verticale (flip)
            offsetY = (HeightOfPaper / 2) - ((maxX - minX) / 2 * A4)

            'Sous jacent Dcircx et Dcircy dans Module 1 avant d'effectuer les déplacements
            xc = xCe - minX
            cY = yCe
        End If

        ' This runs after the block above and takes precedence. Any two-range, northern or
        ' southern dial uses yCe as the vertical shift, whatever the earlier branch set.
        If flag2plagesOK Or flagSeptentrional Or flagAustral Then
            cY = yCe
        End If


        Dim Press As New Pen(Color.Gray, 0.5)
        Dim Press15 As New Pen(Color.Gray, 1)
        Dim Press2 As New Pen(Color.Gray, 2)
        Dim Noir05 As New Pen(Color.Black, 0.5)
        Dim Noir10 As New Pen(Color.Black, 1)
        Dim Noir25 As New Pen(Color.Black, 2.5)
        Dim CrOrange05 As New Pen(Color.Orange, 0.5)
        Dim CrRouge05 As New Pen(Color.Red, 0.5)
        Dim CrRouge10 As New Pen(Color.Red, 1)
        Dim Vert10 As New Pen(Color.Lime, 1)
        Dim CrBlFB05 As New Pen(Color.DodgerBlue, 0.5)
        Dim CrBlFB10 As New Pen(Color.DodgerBlue, 1)
        Dim Bleu05 As New Pen(Color.Turquoise, 0.5)
        Dim Violet05 As New Pen(Color.Magenta, 0.5)

        Dim SbrsRouge As New SolidBrush(Color.Red)
        Dim SbrsNoir As New SolidBrush(Color.Black)
        Dim SbrsBlFB As New SolidBrush(Color.DodgerBlue)

        ' DirectionVertical turns every string drawn with Ecr by 90°, so all text on the page
        ' reads top to bottom, in line with the rotated drawing.
        Dim Ecr As New StringFormat
        Ecr.FormatFlags = StringFormatFlags.DirectionVertical

        'Titre imprimé
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, WidthOfPaper - (interligne * 3), interligne * 2, Ecr)
        ' The title block sits in columns at the right edge, one line apart: the place name at 3
        ' lines from the edge, the coordinates at 4, the style at 5 and the time mode at 6. All
        ' start 2 lines from the top.
        g.DrawString(lblLatitude.Text + "     " + lblLongitude.Text + "     " + lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, WidthOfPaper - (interligne * 4), interligne * 2, Ecr)
        g.DrawString(lblStyle.Text, New Font("Arial", 8), Brushes.Black, WidthOfPaper - (interligne * 5), interligne * 2, Ecr)

        ' Both time-mode captions use column 6; if neither option is checked, that column stays
        ' empty.
        If frmParamCadran.optHeureLocale.Checked = True Then
            g.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue, WidthOfPaper - (interligne * 6), interligne * 2, Ecr)
        End If

        If frmParamCadran.optHeureGreenwich.Checked = True Then
            g.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue, WidthOfPaper - (interligne * 6), interligne * 2, Ecr)
        End If

        'Cercles distanceur
        If flagDéclinaisonFait = True Then
            'Lignes guide de la portion de couronne pour les inclinés
            'tous les 15°
            If flagBaRapporteur = False Then
                ' The guide lines every 15° are grey segments from (x1, y1) to (x2, y2) for
                ' entries 0 to upDRap. They are skipped when flagBaRapporteur is set.
                For h = 0 To upDRap
                    ptX1 = DRap(h).x1 + xc
                    ptY1 = DRap(h).y1 + cY
                    'Flip et Rotation -90°:
                    cX1 = ptX1 * A4
                    cY1 = ptY1 * -A4
                    ' Page X follows model Y and page Y follows model X, because cos(−π/2) is
                    ' about 0 and sin(−π/2) is −1. For example, with A4 = 10 the model point (2,
                    ' 3) gives cX = 20 and cY1 = −30, so ptX = 30 and ptY = 20 before the offsets.
                    ' The cosine terms leave only a tiny rounding residue.
                    ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                    ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX1 = ptX1 + offsetX
                    ptY1 = ptY1 + offsetY
                    Dim pt1 As New PointF(ptX1, ptY1)
                    ptX2 = DRap(h).x2 + xc
                    ptY2 = DRap(h).y2 + cY
                    'Flip et Rotation -90°:
                    cX2 = ptX2 * A4
                    cY2 = ptY2 * -A4
                    ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                    ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX2 = ptX2 + offsetX
                    ptY2 = ptY2 + offsetY
                    Dim pt2 As New PointF(ptX2, ptY2)
                    g.DrawLine(Press, pt1, pt2)
                Next h
            End If

            'Distanceur méridien
            If flagBaMéridien = False Then
                ' The meridian runs at model x = xCe from YcadMax to YcadMin.
                ptX1 = xCe + xc
                ptY1 = YcadMax + cY
                'Flip et Rotation -90°:
                cX1 = ptX1 * A4
                cY1 = ptY1 * -A4
                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX1 = ptX1 + offsetX
                ptY1 = ptY1 + offsetY
                Dim pt1 As New PointF(ptX1, ptY1)
                ptX2 = xCe + xc
                ptY2 = YcadMin + cY
                'Flip et Rotation -90°:
                cX2 = ptX2 * A4
                cY2 = ptY2 * -A4
                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX2 = ptX2 + offsetX
                ptY2 = ptY2 + offsetY
                Dim pt2 As New PointF(ptX2, ptY2)
                g.DrawLine(CrBlFB05, pt1, pt2)
                ' This end is transformed again to the same value as pt2, only to place the "M"
                ' label 15 units right of and 6 units above the YcadMin end.
                ptX2 = xCe + xc
                ptY2 = YcadMin + cY
                'Flip et Rotation -90°:
                cX2 = ptX2 * A4
                cY2 = ptY2 * -A4
                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX2 = ptX2 + offsetX
                ptY2 = ptY2 + offsetY
                g.DrawString("M", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(ptX2 + 15, ptY2 - 6), Ecr)
            End If

            'Cercles
            If flagBaCercles = False Then
                ' Each row h of DcliXY is one set of circles: column 1 holds the radius shared by
                ' the row, and columns 2 to 8 hold the centres. A centre whose X is exactly 0
                ' counts as absent and is skipped, so a centre lying at X = 0 is left out as well.
                For h = 0 To upDcliXY
                    For k = 2 To 8
                        If DcliXY(h, k).X <> 0 Then
                            ptX1 = DcliXY(h, k).X + xc
                            ptY1 = DcliXY(h, k).Y + cY
                            'Flip et Rotation -90°:
                            cX1 = ptX1 * A4
                            cY1 = ptY1 * -A4
                            ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                            ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX1 = ptX1 + offsetX
                            ptY1 = ptY1 + offsetY
                            ' Only the radius is scaled; it gets no shift or offset. After the
                            ' rotation terms the width comes out as about −R × A4 and the height
                            ' as R × A4. For example, R = 2 and A4 = 10 give a width near −20 and
                            ' a height of 20, with the rectangle's corner at the transformed
                            ' centre.
                            nbt = DcliXY(h, 1).R * A4
                            nbheures = DcliXY(h, 1).R * A4
                            'Flip et Rotation - 90°
                            nbt = nbt * Cos(-JP_90) + nbheures * Sin(-JP_90)
                            nbheures = nbheures
                            Dim Rect As New RectangleF(ptX1, ptY1, nbt, nbheures)
                            ' A black outline is drawn whenever any of the temporary, Babylonian
                            ' or Italian hour systems is on.
                            If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                                g.DrawEllipse(Noir05, Rect)
                            End If
                            ' This test is true only when no hour system is on. So each circle is
                            ' drawn once, in black or in colour.
                            If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                                ' Without varying colours every circle is red. With them, the
                                ' colour comes from column k and the hemisphere; if neither
                                ' hemisphere flag is set, no coloured circle is drawn.
                                If flagColorVar = False Then
                                    g.DrawEllipse(CrRouge05, Rect)
                                End If
                                If flagColorVar = True Then
                                    If FlagHemiNord = True Then
                                        If k = 2 Then g.DrawEllipse(Bleu, Rect)
                                        If k = 3 Then g.DrawEllipse(BleuCiel, Rect)
                                        If k = 4 Then g.DrawEllipse(Cyan, Rect)
                                        If k = 5 Then g.DrawEllipse(Vert, Rect)
                                        If k = 6 Then g.DrawEllipse(Citron, Rect)
                                        If k = 7 Then g.DrawEllipse(Orange, Rect)
                                        If k = 8 Then g.DrawEllipse(Rouge, Rect)
                                    End If
                                    If FlagHemiSud = True Then
                                        If k = 2 Then g.DrawEllipse(proj0, Rect)
                                        If k = 3 Then g.DrawEllipse(proj45, Rect)
                                        If k = 4 Then g.DrawEllipse(proj90, Rect)
                                        If k = 5 Then g.DrawEllipse(proj135, Rect)
                                        If k = 6 Then g.DrawEllipse(proj180, Rect)
                                        If k = 7 Then g.DrawEllipse(proj225, Rect)
                                        If k = 8 Then g.DrawEllipse(proj270, Rect)
                                    End If
                                End If
                            End If
                        End If
                    Next k
                Next h
            End If

            ' Filled discs use the same geometry and the same absent-centre rule as the outlines,
            ' and are painted after them.
            If flagPastilles = True Then
                For h = 0 To upDcliXY
                    For k = 2 To 8
                        If DcliXY(h, k).X <> 0 Then
                            ptX1 = DcliXY(h, k).X + xc
                            ptY1 = DcliXY(h, k).Y + cY
                            cX1 = ptX1 * A4
                            cY1 = ptY1 * -A4
                            ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                            ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX1 = ptX1 + offsetX
                            ptY1 = ptY1 + offsetY
                            nbt = DcliXY(h, 1).R * A4
                            nbheures = DcliXY(h, 1).R * A4
                            'Flip et Rotation - 90°
                            nbt = nbt * Cos(-JP_90) + nbheures * Sin(-JP_90)
                            nbheures = nbheures
                            Dim Rect As New RectangleF(ptX1, ptY1, nbt, nbheures)
                            If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                                g.FillEllipse(SbrsNoir, Rect)
                            End If
                            If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                                If flagColorVar = False Then
                                    g.FillEllipse(SbrsRouge, Rect)
                                End If
                                If flagColorVar = True Then
                                    If FlagHemiNord = True Then
                                        If k = 2 Then g.FillEllipse(brsBleu, Rect)
                                        If k = 3 Then g.FillEllipse(brsBleuCiel, Rect)
                                        If k = 4 Then g.FillEllipse(brsCyan, Rect)
                                        If k = 5 Then g.FillEllipse(brsVert, Rect)
                                        If k = 6 Then g.FillEllipse(brsCitron, Rect)
                                        If k = 7 Then g.FillEllipse(brsOrange, Rect)
                                        If k = 8 Then g.FillEllipse(brsRouge, Rect)
                                    End If
                                    If FlagHemiSud = True Then
                                        ' Southern fills pick the brushes by name in reverse,
                                        ' which gives red at k = 2 through blue at k = 8, in step
                                        ' with the proj outline pens.
                                        If k = 2 Then g.FillEllipse(brsProj270, Rect)
                                        If k = 3 Then g.FillEllipse(brsProj225, Rect)
                                        If k = 4 Then g.FillEllipse(brsProj180, Rect)
                                        If k = 5 Then g.FillEllipse(brsProj135, Rect)
                                        If k = 6 Then g.FillEllipse(brsProj90, Rect)
                                        If k = 7 Then g.FillEllipse(brsProj45, Rect)
                                        If k = 8 Then g.FillEllipse(brsProj0, Rect)
                                    End If
                                End If
                            End If
                        End If
                    Next k
                Next h
            End If

            ' When the circles themselves are hidden, the seven curves TA to TG are drawn in their
            ' place. Each curve takes the colour of a circle column in the same order, from TA
            ' with k = 2 up to TG with k = 8.
            If flagDessin2Plages = False Then
                If flagBaCercles = True Then
                    'T droite
                    For h = 1 To upTA - 1
                        ' Segments join points h − 1 and h for h up to upTA − 1, so the last point
                        ' joined has index upTA − 1. An upper bound of 1 or less draws nothing.
                        ptX1 = TA(h - 1).X + xc
                        ptY1 = TA(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TA(h).X + xc
                        ptY2 = TA(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Bleu, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj0, pt1, pt2)
                        End If
                    Next h

                    'T gauche
                    For h = 1 To upTB - 1
                        ptX1 = TB(h - 1).X + xc
                        ptY1 = TB(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TB(h).X + xc
                        ptY2 = TB(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(BleuCiel, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj45, pt1, pt2)
                        End If
                    Next h

                    'T haut
                    For h = 1 To upTC - 1
                        ptX1 = TC(h - 1).X + xc
                        ptY1 = TC(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TC(h).X + xc
                        ptY2 = TC(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Cyan, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj90, pt1, pt2)
                        End If
                    Next h

                    'T bas
                    For h = 1 To upTD - 1
                        ptX1 = TD(h - 1).X + xc
                        ptY1 = TD(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TD(h).X + xc
                        ptY2 = TD(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Vert, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj135, pt1, pt2)
                        End If
                    Next h

                    'T G
                    For h = 1 To upTE - 1
                        ptX1 = TE(h - 1).X + xc
                        ptY1 = TE(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TE(h).X + xc
                        ptY2 = TE(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Citron, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj180, pt1, pt2)
                        End If
                    Next h

                    'T D
                    For h = 1 To upTF - 1
                        ptX1 = TF(h - 1).X + xc
                        ptY1 = TF(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TF(h).X + xc
                        ptY2 = TF(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Orange, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj225, pt1, pt2)
                        End If
                    Next h

                    'T E
                    For h = 1 To upTG - 1
                        ptX1 = TG(h - 1).X + xc
                        ptY1 = TG(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TG(h).X + xc
                        ptY2 = TG(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Rouge, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj270, pt1, pt2)
                        End If
                    Next h
                End If
            End If

            ' Two-range dials draw the first range exactly as above, then the second range from
            ' the arrays suffixed 2 in the same colours.
            If flagDessin2Plages = True Then
                If flagBaCercles = True Then
                    Dim proj04512Rouge As New Pen(Color.Red, 1)

                    'T droite
                    For h = 1 To upTA - 1
                        ptX1 = TA(h - 1).X + xc
                        ptY1 = TA(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TA(h).X + xc
                        ptY2 = TA(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Bleu, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj0, pt1, pt2)
                        End If
                    Next h

                    'T gauche
                    For h = 1 To upTB - 1
                        ptX1 = TB(h - 1).X + xc
                        ptY1 = TB(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TB(h).X + xc
                        ptY2 = TB(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(BleuCiel, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj45, pt1, pt2)
                        End If
                    Next h

                    'T haut
                    For h = 1 To upTC - 1
                        ptX1 = TC(h - 1).X + xc
                        ptY1 = TC(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TC(h).X + xc
                        ptY2 = TC(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Cyan, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj90, pt1, pt2)
                        End If
                    Next h

                    'T bas
                    For h = 1 To upTD - 1
                        ptX1 = TD(h - 1).X + xc
                        ptY1 = TD(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TD(h).X + xc
                        ptY2 = TD(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Vert, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj135, pt1, pt2)
                        End If
                    Next h

                    'T G
                    For h = 1 To upTE - 1
                        ptX1 = TE(h - 1).X + xc
                        ptY1 = TE(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TE(h).X + xc
                        ptY2 = TE(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Citron, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj180, pt1, pt2)
                        End If
                    Next h

                    'T D
                    For h = 1 To upTF - 1
                        ptX1 = TF(h - 1).X + xc
                        ptY1 = TF(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TF(h).X + xc
                        ptY2 = TF(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Orange, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj225, pt1, pt2)
                        End If
                    Next h

                    'T E
                    For h = 1 To upTG - 1
                        ptX1 = TG(h - 1).X + xc
                        ptY1 = TG(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TG(h).X + xc
                        ptY2 = TG(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Rouge, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj270, pt1, pt2)
                        End If
                    Next h
                    '*************************************************************************
                    'Deuxième plage
                    'T droite
                    For h = 1 To upTA2 - 1
                        ' The second range is bounded by its own counts, upTA2 to upTG2, which
                        ' need not match the first range.
                        ptX1 = TA2(h - 1).X + xc
                        ptY1 = TA2(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TA2(h).X + xc
                        ptY2 = TA2(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Bleu, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj0, pt1, pt2)
                        End If
                    Next h

                    'T gauche
                    For h = 1 To upTB2 - 1
                        ptX1 = TB2(h - 1).X + xc
                        ptY1 = TB2(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TB2(h).X + xc
                        ptY2 = TB2(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(BleuCiel, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj45, pt1, pt2)
                        End If
                    Next h

                    'T haut
                    For h = 1 To upTC2 - 1
                        ptX1 = TC2(h - 1).X + xc
                        ptY1 = TC2(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TC2(h).X + xc
                        ptY2 = TC2(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Cyan, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj90, pt1, pt2)
                        End If
                    Next h

                    'T bas
                    For h = 1 To upTD2 - 1
                        ptX1 = TD2(h - 1).X + xc
                        ptY1 = TD2(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TD2(h).X + xc
                        ptY2 = TD2(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Vert, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj135, pt1, pt2)
                        End If
                    Next h

                    'T G
                    For h = 1 To upTE2 - 1
                        ptX1 = TE2(h - 1).X + xc
                        ptY1 = TE2(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TE2(h).X + xc
                        ptY2 = TE2(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Citron, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj180, pt1, pt2)
                        End If
                    Next h

                    'T D
                    For h = 1 To upTF2 - 1
                        ptX1 = TF2(h - 1).X + xc
                        ptY1 = TF2(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TF2(h).X + xc
                        ptY2 = TF2(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Orange, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj225, pt1, pt2)
                        End If
                    Next h

                    'T E
                    For h = 1 To upTG2 - 1
                        ptX1 = TG2(h - 1).X + xc
                        ptY1 = TG2(h - 1).Y + cY
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = TG2(h).X + xc
                        ptY2 = TG2(h).Y + cY
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                            g.DrawLine(Noir05, pt1, pt2)
                        End If
                        If Not flagHeuresTemporaires And Not flagHeuresBabyloniques And Not flagHeuresItaliques Then
                            If flagColorVar = False Then
                                g.DrawLine(CrRouge05, pt1, pt2)
                            End If
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(Rouge, pt1, pt2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(proj270, pt1, pt2)
                        End If
                    Next h
                End If
            End If

            'Cadrans inclinés à déclinaison est ou ouest
            For h = 0 To upHeureXY
                ' The label is vertical, so it is moved up the page by 7 units per character. For
                ' example, "11" has length 2 and moves up by 14 units.
                nbt = Len(HeureXY(h).Heure)
                nbheures = -7 * nbt
                'Coordonnées des points de la droite dure des lignes horaires
                ptX1 = HeureXY(h).x1 + xc
                ' Each hour line runs from (x1, y1) to (x2, y2); its label sits at (x3, y3), moved
                ' 20 units left.
                ptY1 = HeureXY(h).y1 + cY
                'Flip et Rotation -90°:
                cX1 = ptX1 * A4
                cY1 = ptY1 * -A4
                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX1 = ptX1 + offsetX
                ptY1 = ptY1 + offsetY
                Dim pt1 As New PointF(ptX1, ptY1)
                ptX2 = HeureXY(h).x2 + xc
                ptY2 = HeureXY(h).y2 + cY
                'Flip et Rotation -90°:
                cX2 = ptX2 * A4
                cY2 = ptY2 * -A4
                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX2 = ptX2 + offsetX
                ptY2 = ptY2 + offsetY
                Dim pt2 As New PointF(ptX2, ptY2)
                g.DrawLine(Noir10, pt1, pt2)

                'Valeurs à imprimer aux extrémités des lignes horaires
                ptX2 = HeureXY(h).x3 + xc
                ptY2 = HeureXY(h).y3 + cY
                'Flip et Rotation -90°:
                cX2 = ptX2 * A4
                cY2 = ptY2 * -A4
                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX2 = ptX2 + offsetX
                ptY2 = ptY2 + offsetY
                ' The "0" hour label is drawn in white; every other label is drawn in black.
                If HeureXY(h).Heure = "0" Then g.DrawString(HeureXY(h).Heure, New Font("Arial", 12), Brushes.White, ptX2 - 20, ptY2 + nbheures, Ecr)
                If HeureXY(h).Heure <> "0" Then g.DrawString(HeureXY(h).Heure, New Font("Arial", 12), Brushes.Black, ptX2 - 20, ptY2 + nbheures, Ecr)
            Next h
        End If

        'Heures temporaires
        If flagHeuresTemporaires = True Then
            'Cas par exemple de Genève ou Strasbourg.
            If RécupLat * JP_RDD <= 58 Then
                'On boucle seulement pour les NH au solstice d'été
                For h = 0 To 12
                    ' RécupLat is in radians, and JP_RDD is 180/π. Up to 58° of
                    ' latitude (for example 0.8 rad ≈ 45.8°), each of the 13 temporary hours is
                    ' one straight segment from column 0 (x1, y1) to column 1 (x2, y2). Exactly
                    ' 58° still falls in this branch.
                    ptX1 = HTempo(h, 0).x1 + xc
                    ptY1 = HTempo(h, 0).y1 + cY
                    'Flip et Rotation -90°:
                    cX1 = ptX1 * A4
                    cY1 = ptY1 * -A4
                    ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                    ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX1 = ptX1 + offsetX
                    ptY1 = ptY1 + offsetY
                    Dim pt1 As New PointF(ptX1, ptY1)
                    ptX2 = HTempo(h, 1).x2 + xc
                    ptY2 = HTempo(h, 1).y2 + cY
                    'Flip et Rotation -90°:
                    cX2 = ptX2 * A4
                    cY2 = ptY2 * -A4
                    ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                    ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX2 = ptX2 + offsetX
                    ptY2 = ptY2 + offsetY
                    Dim pt2 As New PointF(ptX2, ptY2)
                    g.DrawLine(CrOrange05, pt1, pt2)
                Next h
                ' Labels take their text from column 0 and their position from column 1, moved 15
                ' units left.
                For h = 0 To 12
                    ptX1 = HTempo(h, 1).Nx + xc
                    ptY1 = HTempo(h, 1).Ny + cY
                    'Flip et Rotation -90°:
                    cX1 = ptX1 * A4
                    cY1 = ptY1 * -A4
                    ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                    ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX1 = ptX1 + offsetX
                    ptY1 = ptY1 + offsetY
                    g.DrawString(HTempo(h, 0).NH, New Font("Arial", 8), Brushes.Orange, New PointF(ptX1 - 15, ptY1), Ecr)
                Next h
            End If

            'Tous les autres cas
            If RécupLat * JP_RDD > 58 Then
                'Cas pour le 21 mai, la veille du solstice d'été ou le jour suivant
                'Pour toutes les boucles on balaie les 13 solstices (-5 à 7)
                If flagMatinSoir = False Then
                    ' Above 58° the temporary hours are polylines along columns 0 to 188 of each
                    ' row. A point counts as present when its NH text is not empty.
                    For h = 0 To 12
                        'Tant qu'on est sur une NH (signifie que c'est le signe dièse qui est placé juste à droite )
                        'L'incrémentation de 1 sert à placer le "pointeur" sur le signe dièse
                        For k = 1 To 188
                            ' In single-range mode the curve stops at the first empty NH, so
                            ' points after a gap are never joined. VB string equality treats
                            ' Nothing and "" alike, so either one ends the curve. Column 188 is
                            ' read, so each row must reach index 188.
                            If HTempo(h, k).NH = vbNullString Then Exit For
                            ptX1 = HTempo(h, k - 1).x1 + xc
                            ptY1 = HTempo(h, k - 1).y1 + cY
                            'Flip et Rotation -90°:
                            cX1 = ptX1 * A4
                            cY1 = ptY1 * -A4
                            ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                            ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                            ptX1 = ptX1 + offsetX
                            ptY1 = ptY1 + offsetY
                            Dim pt1 As New PointF(ptX1, ptY1)
                            ptX2 = HTempo(h, k).x1 + xc
                            ptY2 = HTempo(h, k).y1 + cY
                            'Flip et Rotation -90°:
                            cX2 = ptX2 * A4
                            cY2 = ptY2 * -A4
                            ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                            ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX2 = ptX2 + offsetX
                            ptY2 = ptY2 + offsetY
                            Dim pt2 As New PointF(ptX2, ptY2)
                            g.DrawLine(CrOrange05, pt1, pt2)
                        Next k
                    Next h
                End If

                'Lignes courbes matin ET soir selon la situation (midi au NordC :
                If flagMatinSoir = True Then
                    ' With morning and evening parts, gaps are skipped instead of ending the
                    ' curve. Each present point k is joined to k + 1, up to column 188. Only point
                    ' k is tested, so a segment still reaches k + 1 when that point's NH text is
                    ' empty.
                    For h = 0 To 12
                        'Tant qu'on est sur une NH (signifie que c'est le signe dièse qui est placé juste à droite )
                        'L'incrémentation de 1 sert à placer le "pointeur" sur le signe dièse
                        For k = 1 To 187
                            If Not HTempo(h, k).NH = vbNullString Then
                                ptX1 = HTempo(h, k).x1 + xc
                                ptY1 = HTempo(h, k).y1 + cY
                                'Flip et Rotation -90°:
                                cX1 = ptX1 * A4
                                cY1 = ptY1 * -A4
                                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                                ptX1 = ptX1 + offsetX
                                ptY1 = ptY1 + offsetY
                                Dim pt1 As New PointF(ptX1, ptY1)
                                ptX2 = HTempo(h, k + 1).x1 + xc
                                ptY2 = HTempo(h, k + 1).y1 + cY
                                'Flip et Rotation -90°:
                                cX2 = ptX2 * A4
                                cY2 = ptY2 * -A4
                                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                                ptX2 = ptX2 + offsetX
                                ptY2 = ptY2 + offsetY
                                Dim pt2 As New PointF(ptX2, ptY2)
                                g.DrawLine(CrOrange05, pt1, pt2)
                            End If
                        Next k
                    Next h
                End If

                'Lignes droites matin ET soir selon la situation
                If flagSeptentrional = True Or flagAustral = True Then
                    ' Northern or southern dials get the same joins as the morning-and-evening
                    ' case. When that flag is also set, these lines are drawn a second time.
                    For h = 0 To 12
                        'Tant qu'on est sur une NH (signifie que c'est le signe dièse qui est placé juste à droite )
                        'L'incrémentation de 1 sert à placer le "pointeur" sur le signe dièse
                        For k = 1 To 187
                            If Not HTempo(h, k).NH = vbNullString Then
                                ptX1 = HTempo(h, k).x1 + xc
                                ptY1 = HTempo(h, k).y1 + cY
                                'Flip et Rotation -90°:
                                cX1 = ptX1 * A4
                                cY1 = ptY1 * -A4
                                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                                ptX1 = ptX1 + offsetX
                                ptY1 = ptY1 + offsetY
                                Dim pt1 As New PointF(ptX1, ptY1)
                                ptX2 = HTempo(h, k + 1).x1 + xc       'Les ( + 1 ) pour avoir une ligne
                                ptY2 = HTempo(h, k + 1).y1 + cY
                                'Flip et Rotation -90°:
                                cX2 = ptX2 * A4
                                cY2 = ptY2 * -A4
                                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                                ptX2 = ptX2 + offsetX
                                ptY2 = ptY2 + offsetY
                                Dim pt2 As New PointF(ptX2, ptY2)
                                g.DrawLine(CrOrange05, pt1, pt2)
                            End If
                        Next k
                    Next h
                End If

                ' Column 188 carries each row's main label. Further labels go at every point k
                ' that is present while k + 1 is empty, i.e. the last point of each run, and they
                ' use the text of column 0.
                For h = 0 To 12
                    ptX1 = HTempo(h, 188).Nx + xc
                    ptY1 = HTempo(h, 188).Ny + cY
                    'Flip et Rotation -90°:
                    cX1 = ptX1 * A4
                    cY1 = ptY1 * -A4
                    ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                    ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX1 = ptX1 + offsetX
                    ptY1 = ptY1 + offsetY
                    g.DrawString(HTempo(h, 188).NH, New Font("Arial", 8), Brushes.Orange, New PointF(ptX1 - 15, ptY1), Ecr)
                    'Si la NH est placée sur la 188 alors on boucle de 1 à 187 pour inscrire les heures apparaissant à la limite de la Nh > 1 d
                    For k = 1 To 187
                        'Si le contenu d'un ： est vide alors la ligne est supposée inexistante et ne pas imprimer son heure
                        'Si la ligne existe on teste si elle n'est pas voisine d'une ligne non existante
                        If Not HTempo(h, k).NH = vbNullString And HTempo(h, k + 1).NH = vbNullString Then
                            ptX1 = HTempo(h, k).Nx + xc
                            ptY1 = HTempo(h, k).Ny + cY
                            'Flip et Rotation -90°:
                            cX1 = ptX1 * A4
                            cY1 = ptY1 * -A4
                            ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                            ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX1 = ptX1 + offsetX
                            ptY1 = ptY1 + offsetY
                            g.DrawString(HTempo(h, 0).NH, New Font("Arial", 8), Brushes.Orange, New PointF(ptX1 - 15, ptY1), Ecr)
                        End If
                    Next k
                Next h
            End If
        End If

        'Heures babyloniques
        If flagHeuresBabyloniques = True Then
            ' 26 Babylonian lines, indices 0 to 25, each from column 0 (x1, y1) to column 1 (x2,
            ' y2).
            For h = 0 To 25
                ptX1 = HBabylo(h, 0).x1 + xc
                ptY1 = HBabylo(h, 0).y1 + cY
                'Flip et Rotation -90°:
                cX1 = ptX1 * A4
                cY1 = ptY1 * -A4
                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX1 = ptX1 + offsetX
                ptY1 = ptY1 + offsetY
                Dim pt1 As New PointF(ptX1, ptY1)
                ptX2 = HBabylo(h, 1).x2 + xc
                ptY2 = HBabylo(h, 1).y2 + cY
                'Flip et Rotation -90°:
                cX2 = ptX2 * A4
                cY2 = ptY2 * -A4
                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX2 = ptX2 + offsetX
                ptY2 = ptY2 + offsetY
                Dim pt2 As New PointF(ptX2, ptY2)
                g.DrawLine(Bleu05, pt1, pt2)
            Next h
            'Impression des printemps pour les lignes normales Babyloniques
            For h = 0 To 24
                ptX1 = HBabylo(h, 0).Nx + xc
                ptY1 = HBabylo(h, 0).Ny + cY
                'Flip et Rotation -90°:
                cX1 = ptX1 * A4
                cY1 = ptY1 * -A4
                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX1 = ptX1 + offsetX
                ptY1 = ptY1 + offsetY
                g.DrawString(HBabylo(h, 0).NH, New Font("Arial", 8), Brushes.Turquoise, New PointF(ptX1 - 15, ptY1), Ecr)
            Next h
        End If

        'Heures italiques
        If flagHeuresItaliques = True Then
            ' Italian hours follow the Babylonian layout, 26 lines and 25 labels, in magenta
            ' instead of turquoise.
            For h = 0 To 25
                ptX1 = HItaliq(h, 0).x1 + xc
                ptY1 = HItaliq(h, 0).y1 + cY
                'Flip et Rotation -90°:
                cX1 = ptX1 * A4
                cY1 = ptY1 * -A4
                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX1 = ptX1 + offsetX
                ptY1 = ptY1 + offsetY
                Dim pt1 As New PointF(ptX1, ptY1)
                ptX2 = HItaliq(h, 1).x2 + xc
                ptY2 = HItaliq(h, 1).y2 + cY
                'Flip et Rotation -90°:
                cX2 = ptX2 * A4
                cY2 = ptY2 * -A4
                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX2 = ptX2 + offsetX
                ptY2 = ptY2 + offsetY
                Dim pt2 As New PointF(ptX2, ptY2)
                g.DrawLine(Violet05, pt1, pt2)
            Next h
            'Impression des printemps pour les lignes normales Italiques
            For h = 0 To 24
                ptX1 = HItaliq(h, 0).Nx + xc
                ptY1 = HItaliq(h, 0).Ny + cY
                'Flip et Rotation -90°:
                cX1 = ptX1 * A4
                cY1 = ptY1 * -A4
                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX1 = ptX1 + offsetX
                ptY1 = ptY1 + offsetY
                g.DrawString(HItaliq(h, 0).NH, New Font("Arial", 8), Brushes.Magenta, New PointF(ptX1 - 15, ptY1), Ecr)
            Next h
        End If

        'Méridienne TM
        If flagMéridienneTMFait = True And FlagEffacerMéridienneTM = False Then
            'Heures probables
            For h = 1 To upMHP - 1
                ' A point whose Y is exactly 0 counts as missing, which breaks the curve there; a
                ' segment needs both ends present. Index h + 1 is read up to upMHP, and each
                ' segment takes the colour stored with its start point.
                If MHP(h).Y <> 0 And MHP(h + 1).Y <> 0 Then
                    red = MHP(h).R
                    green = MHP(h).V
                    blue = MHP(h).B
                    ' A new pen for each segment, 1.5 units wide, in the colour stored with the
                    ' start point.
                    Dim haa As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1.5)
                    ptX1 = MHP(h).X + xc
                    ptY1 = MHP(h).Y + cY
                    'Flip et Rotation -90°:
                    cX1 = ptX1 * A4
                    cY1 = ptY1 * -A4
                    ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                    ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX1 = ptX1 + offsetX
                    ptY1 = ptY1 + offsetY

                    Dim pt1 As New PointF(ptX1, ptY1)
                    ptX2 = MHP(h + 1).X + xc
                    ptY2 = MHP(h + 1).Y + cY
                    'Flip et Rotation -90°:
                    cX2 = ptX2 * A4
                    cY2 = ptY2 * -A4
                    ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                    ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX2 = ptX2 + offsetX
                    ptY2 = ptY2 + offsetY
                    Dim pt2 As New PointF(ptX2, ptY2)
                    g.DrawLine(haa, pt1, pt2)
                End If
            Next h

            'Heures exactes
            For h = 1 To upMEA - 1
                ' MEA follows the same rules as MHP: Y = 0 marks a missing point, and each segment
                ' takes the colour of its start point.
                If MEA(h).Y <> 0 And MEA(h + 1).Y <> 0 Then
                    red = MEA(h).R
                    green = MEA(h).V
                    blue = MEA(h).B
                    Dim hee As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1.5)
                    ptX1 = MEA(h).X + xc
                    ptY1 = MEA(h).Y + cY
                    'Flip et Rotation -90°:
                    cX1 = ptX1 * A4
                    cY1 = ptY1 * -A4
                    ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                    ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX1 = ptX1 + offsetX
                    ptY1 = ptY1 + offsetY
                    Dim pt1 As New PointF(ptX1, ptY1)
                    ptX2 = MEA(h + 1).X + xc
                    ptY2 = MEA(h + 1).Y + cY
                    'Flip et Rotation -90°:
                    cX2 = ptX2 * A4
                    cY2 = ptY2 * -A4
                    ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                    ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX2 = ptX2 + offsetX
                    ptY2 = ptY2 + offsetY
                    Dim pt2 As New PointF(ptX2, ptY2)
                    g.DrawLine(hee, pt1, pt2)
                End If
            Next h

            'Ligne bleue et rouge
            If FlagHemiNord = True Then
                ' Northern hemisphere: a blue line joins MEA's last point to MHP's first. The red
                ' closing line needs index 182 to be non-zero in both tables, so both arrays must
                ' reach index 182.
                Dim bleu15 As New Pen(System.Drawing.Color.FromArgb(0, 0, 255), 1.5)
                ptX1 = MEA(upMEA).X + xc
                ptY1 = MEA(upMEA).Y + cY
                'Flip et Rotation -90°:
                cX1 = ptX1 * A4
                cY1 = ptY1 * -A4
                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX1 = ptX1 + offsetX
                ptY1 = ptY1 + offsetY
                Dim pt1 As New PointF(ptX1, ptY1)
                ptX2 = MHP(1).X + xc
                ptY2 = MHP(1).Y + cY
                'Flip et Rotation -90°:
                cX2 = ptX2 * A4
                cY2 = ptY2 * -A4
                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX2 = ptX2 + offsetX
                ptY2 = ptY2 + offsetY
                Dim pt2 As New PointF(ptX2, ptY2)
                g.DrawLine(bleu15, pt1, pt2)
                If MHP(182).Y <> 0 And MEA(182).Y <> 0 Then
                    Dim rouge15 As New Pen(System.Drawing.Color.FromArgb(255, 0, 0), 1.5)
                    ptX1 = MEA(1).X + xc
                    ptY1 = MEA(1).Y + cY
                    'Flip et Rotation -90°:
                    cX1 = ptX1 * A4
                    cY1 = ptY1 * -A4
                    ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                    ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX1 = ptX1 + offsetX
                    ptY1 = ptY1 + offsetY
                    Dim pt3 As New PointF(ptX1, ptY1)
                    ptX2 = MHP(182).X + xc
                    ptY2 = MHP(182).Y + cY
                    'Flip et Rotation -90°:
                    cX2 = ptX2 * A4
                    cY2 = ptY2 * -A4
                    ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                    ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX2 = ptX2 + offsetX
                    ptY2 = ptY2 + offsetY
                    Dim pt4 As New PointF(ptX2, ptY2)
                    g.DrawLine(rouge15, pt3, pt4)
                End If
            End If
            ' The southern hemisphere swaps the two colours and uses upMHP − 1 and upMEA − 1 as
            ' the far ends instead of upMHP and upMEA. The same index-182 test gates the second
            ' line.
            If FlagHemiSud = True Then
                Dim rouge15 As New Pen(System.Drawing.Color.FromArgb(255, 0, 0), 1.5)
                ptX1 = MEA(1).X + xc
                ptY1 = MEA(1).Y + cY
                'Flip et Rotation -90°:
                cX1 = ptX1 * A4
                cY1 = ptY1 * -A4
                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX1 = ptX1 + offsetX
                ptY1 = ptY1 + offsetY
                Dim pt1 As New PointF(ptX1, ptY1)
                ptX2 = MHP(upMHP - 1).X + xc
                ptY2 = MHP(upMHP - 1).Y + cY
                'Flip et Rotation -90°:
                cX2 = ptX2 * A4
                cY2 = ptY2 * -A4
                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX2 = ptX2 + offsetX
                ptY2 = ptY2 + offsetY
                Dim pt2 As New PointF(ptX2, ptY2)
                g.DrawLine(rouge15, pt1, pt2)
                If MHP(182).Y <> 0 And MEA(182).Y <> 0 Then
                    Dim bleu15 As New Pen(System.Drawing.Color.FromArgb(0, 0, 255), 1.5)
                    ptX1 = MEA(upMEA - 1).X + xc
                    ptY1 = MEA(upMEA - 1).Y + cY
                    'Flip et Rotation -90°:
                    cX1 = ptX1 * A4
                    cY1 = ptY1 * -A4
                    ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                    ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX1 = ptX1 + offsetX
                    ptY1 = ptY1 + offsetY
                    Dim pt3 As New PointF(ptX1, ptY1)
                    ptX2 = MHP(1).X + xc
                    ptY2 = MHP(1).Y + cY
                    'Flip et Rotation -90°:
                    cX2 = ptX2 * A4
                    cY2 = ptY2 * -A4
                    ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                    ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX2 = ptX2 + offsetX
                    ptY2 = ptY2 + offsetY
                    Dim pt4 As New PointF(ptX2, ptY2)
                    g.DrawLine(bleu15, pt3, pt4)
                End If
            End If

            'Cercles distanceurs
            For h = 0 To upDCMéri
                ' A negative X marks the summer-solstice circle, whose label is moved one line
                ' left and one line up. Otherwise the label is moved one line left only.
                If DCMéri(h).X < 0 Then  'Date du solstice d'été.
                    ptX1 = DCMéri(h).Xe + xc
                    ptY1 = DCMéri(h).Ye + cY
                    'Flip et Rotation -90°:
                    cX1 = ptX1 * A4
                    cY1 = ptY1 * -A4
                    ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                    ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                    ptX1 = ptX1 + offsetX
                    ptY1 = ptY1 + offsetY
                    g.DrawString(DCMéri(h).D, New Font("Arial", 8), Brushes.Gray, New PointF(ptX1 - interligne, ptY1 - interligne), Ecr)
                End If
                If DCMéri(h).X >= 0 Then  'Cercle des équinoxes.
                    ptX1 = DCMéri(h).Xe + xc
                    ptY1 = DCMéri(h).Ye + cY
                    'Flip et Rotation -90°:
                    cX1 = ptX1 * A4
                    cY1 = ptY1 * -A4
                    ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                    ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                    ptX1 = ptX1 + offsetX
                    ptY1 = ptY1 + offsetY
                    g.DrawString(DCMéri(h).D, New Font("Arial", 8), Brushes.Gray, New PointF(ptX1 - interligne, ptY1), Ecr)
                End If
                ptX1 = DCMéri(h).X + xc
                ptY1 = DCMéri(h).Y + cY
                'Flip et Rotation -90°:
                cX1 = ptX1 * A4
                cY1 = ptY1 * -A4
                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                ptX1 = ptX1 + offsetX
                ptY1 = ptY1 + offsetY
                ' Same rectangle rule as the distance circles: about −R × A4 wide and R × A4 high.
                nbt = DCMéri(h).R * A4
                nbheures = DCMéri(h).R * A4
                'Flip et Rotation - 90°
                nbt = nbt * Cos(-JP_90) + nbheures * Sin(-JP_90)
                nbheures = nbheures
                Dim Rect As New RectangleF(ptX1, ptY1, nbt, nbheures)
                g.DrawEllipse(Noir10, Rect)
            Next h

            'Mérid de Greenwich
            If frmParamCadran.optHeureGreenwich.Checked = True Then flagBaMéridien = False

            'Croix pour repérage des points pour le tracé de la méridienne TM
            If flagBaMéridien = False Then
                ' The Greenwich option has just forced flagBaMéridien off. The flag is not
                ' declared here, so it stays off after printing. The earlier meridian block on
                ' this same page has already run with the previous value.
                Dim crMéridien As New Pen(Color.DodgerBlue)
                'Distanceur sud
                ptX1 = xCe + xc
                ptY1 = YcadMax + cY
                'Flip et Rotation -90°:
                cX1 = ptX1 * A4
                cY1 = ptY1 * -A4
                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX1 = ptX1 + offsetX
                ptY1 = ptY1 + offsetY
                Dim pt1 As New PointF(ptX1, ptY1)
                'Distanceur nord
                ptX2 = xCe + xc
                ptY2 = YcadMin + cY
                'Flip et Rotation -90°:
                cX2 = ptX2 * A4
                cY2 = ptY2 * -A4
                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX2 = ptX2 + offsetX
                ptY2 = ptY2 + offsetY
                Dim pt2 As New PointF(ptX2, ptY2)
                g.DrawLine(crMéridien, pt1, pt2)
                ' The "M" goes at the YcadMin end, with the same offsets as the first meridian
                ' label.
                g.DrawString("M", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(ptX2 + 15, ptY2 - 6), Ecr)
            End If
        End If

        'Heures légales
        If flagHeuresLégalesFait = True Then
            ' With FlagEffacerHeureLégale set, both season curves and both sets of circles are
            ' drawn regardless of the season flags. When it is clear, each season is drawn only if
            ' its own flag is set.
            If FlagEffacerHeureLégale = True Then
                For h = 1 To upLgHP - 1
                    ' Same missing-point rule as the mean-time meridian: if either end has Y = 0,
                    ' the segment is skipped.
                    If LgHP(h).Y <> 0 And LgHP(h + 1).Y <> 0 Then
                        red = LgHP(h).R
                        green = LgHP(h).V
                        blue = LgHP(h).B
                        Dim hiver_printemps As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1.5)
                        ptX1 = LgHP(h).X + xc
                        ptY1 = LgHP(h).Y + cY
                        'Flip et Rotation -90°:
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = LgHP(h + 1).X + xc
                        ptY2 = LgHP(h + 1).Y + cY
                        'Flip et Rotation -90°:
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        g.DrawLine(hiver_printemps, pt1, pt2)
                    End If
                Next h
                For h = 1 To upLgEA - 1
                    If lgEA(h).Y <> 0 And lgEA(h + 1).Y <> 0 Then
                        red = lgEA(h).R
                        green = lgEA(h).V
                        blue = lgEA(h).B
                        Dim été_automne As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1.5)
                        ptX1 = lgEA(h).X + xc
                        ptY1 = lgEA(h).Y + cY
                        'Flip et Rotation -90°:
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = lgEA(h + 1).X + xc
                        ptY2 = lgEA(h + 1).Y + cY
                        'Flip et Rotation -90°:
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        g.DrawLine(été_automne, pt1, pt2)
                    End If
                Next h
                'Cercles distanceurs
                For h = 1 To 6
                    ' Circle tables are read at indices 1 to 6 only; index 0 is never drawn.
                    ptX1 = DCHlegHP(h).X + xc
                    ptY1 = DCHlegHP(h).Y + cY
                    'Flip et Rotation -90°:
                    cX1 = ptX1 * A4
                    cY1 = ptY1 * -A4
                    ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                    ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                    ptX1 = ptX1 + offsetX
                    ptY1 = ptY1 + offsetY
                    nbt = DCHlegHP(h).R * A4
                    nbheures = DCHlegHP(h).R * A4
                    'Flip et Rotation - 90°
                    nbt = nbt * Cos(-JP_90) + nbheures * Sin(-JP_90)
                    nbheures = nbheures
                    Dim Rect As New RectangleF(ptX1, ptY1, nbt, nbheures)
                    g.DrawEllipse(Noir10, Rect)
                Next h
                For h = 1 To 6
                    ptX1 = DCHlegEA(h).X + xc
                    ptY1 = DCHlegEA(h).Y + cY
                    'Flip et Rotation -90°:
                    cX1 = ptX1 * A4
                    cY1 = ptY1 * -A4
                    ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                    ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                    ptX1 = ptX1 + offsetX
                    ptY1 = ptY1 + offsetY
                    nbt = DCHlegEA(h).R * A4
                    nbheures = DCHlegEA(h).R * A4
                    'Flip et Rotation - 90°
                    nbt = nbt * Cos(-JP_90) + nbheures * Sin(-JP_90)
                    nbheures = nbheures
                    Dim Rect As New RectangleF(ptX1, ptY1, nbt, nbheures)
                    g.DrawEllipse(Noir10, Rect)
                Next h
            End If

            'Heures légales
            If FlagEffacerHeureLégale = False Then
                If flagLégalHiverPrintemps = True Then
                    For h = 1 To upLgHP - 1
                        If LgHP(h).Y <> 0 And LgHP(h + 1).Y <> 0 Then
                            red = LgHP(h).R
                            green = LgHP(h).V
                            blue = LgHP(h).B
                            Dim hiver_printemps As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1.5)
                            ptX1 = LgHP(h).X + xc
                            ptY1 = LgHP(h).Y + cY
                            'Flip et Rotation -90°:
                            cX1 = ptX1 * A4
                            cY1 = ptY1 * -A4
                            ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                            ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX1 = ptX1 + offsetX
                            ptY1 = ptY1 + offsetY
                            Dim pt1 As New PointF(ptX1, ptY1)
                            ptX2 = LgHP(h + 1).X + xc
                            ptY2 = LgHP(h + 1).Y + cY
                            'Flip et Rotation -90°:
                            cX2 = ptX2 * A4
                            cY2 = ptY2 * -A4
                            ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                            ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX2 = ptX2 + offsetX
                            ptY2 = ptY2 + offsetY
                            Dim pt2 As New PointF(ptX2, ptY2)
                            g.DrawLine(hiver_printemps, pt1, pt2)
                        End If
                    Next h
                    'Cercles distanceurs
                    For h = 1 To 6
                        ptX1 = DCHlegHP(h).X + xc
                        ptY1 = DCHlegHP(h).Y + cY
                        'Flip et Rotation -90°:
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        nbt = DCHlegHP(h).R * A4
                        nbheures = DCHlegHP(h).R * A4
                        'Flip et Rotation - 90°
                        nbt = nbt * Cos(-JP_90) + nbheures * Sin(-JP_90)
                        nbheures = nbheures
                        Dim Rect As New RectangleF(ptX1, ptY1, nbt, nbheures)
                        g.DrawEllipse(Noir10, Rect)
                    Next h
                End If
                If flagLégalEtéAutomne = True Then
                    For h = 1 To upLgEA - 1
                        If lgEA(h).Y <> 0 And lgEA(h + 1).Y <> 0 Then
                            red = lgEA(h).R
                            green = lgEA(h).V
                            blue = lgEA(h).B
                            Dim été_automne As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1.5)
                            ptX1 = lgEA(h).X + xc
                            ptY1 = lgEA(h).Y + cY
                            'Flip et Rotation -90°:
                            cX1 = ptX1 * A4
                            cY1 = ptY1 * -A4
                            ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                            ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX1 = ptX1 + offsetX
                            ptY1 = ptY1 + offsetY
                            Dim pt1 As New PointF(ptX1, ptY1)
                            ptX2 = lgEA(h + 1).X + xc
                            ptY2 = lgEA(h + 1).Y + cY
                            'Flip et Rotation -90°:
                            cX2 = ptX2 * A4
                            cY2 = ptY2 * -A4
                            ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                            ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX2 = ptX2 + offsetX
                            ptY2 = ptY2 + offsetY
                            Dim pt2 As New PointF(ptX2, ptY2)
                            g.DrawLine(été_automne, pt1, pt2)
                        End If
                    Next h
                    'Cercles distanceurs
                    For h = 1 To 6
                        ptX1 = DCHlegEA(h).X + xc
                        ptY1 = DCHlegEA(h).Y + cY
                        'Flip et Rotation -90°:
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        nbt = DCHlegEA(h).R * A4
                        nbheures = DCHlegEA(h).R * A4
                        'Flip et Rotation - 90°
                        nbt = nbt * Cos(-JP_90) + nbheures * Sin(-JP_90)
                        nbheures = nbheures
                        Dim Rect As New RectangleF(ptX1, ptY1, nbt, nbheures)
                        g.DrawEllipse(Noir10, Rect)
                    Next h
                End If
            End If
        End If

        'Anniversaire
        If flagAnniversaireOK = True And FlagEffacerAnniversaire = False Then
            For h = 0 To upDCAni
                ' Column 0 holds the radius and column 1 the centre. A zero radius marks an unused
                ' row, which is skipped.
                If DCAni(h, 0).R <> 0 Then
                    ptX1 = DCAni(h, 1).X + xc
                    ptY1 = DCAni(h, 1).Y + cY
                    'Flip et Rotation -90°:
                    cX1 = ptX1 * A4
                    cY1 = ptY1 * -A4
                    ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                    ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                    'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                    ptX1 = ptX1 + offsetX
                    ptY1 = ptY1 + offsetY
                    nbt = DCAni(h, 0).R * A4
                    nbheures = DCAni(h, 0).R * A4
                    'Flip et Rotation - 90°
                    nbt = nbt * Cos(-JP_90) + nbheures * Sin(-JP_90)
                    nbheures = nbheures
                    Dim Rect As New RectangleF(ptX1, ptY1, nbt, nbheures)
                    g.DrawEllipse(CrBlFB05, Rect)
                End If
            Next h
        End If

        'Chenillards annuels, ils sont toujours complets meme si seules coexistent les polaires de la ligne shce Cs Cd et 1
        'hiver printemps situés au dessus de la ligne shce (ou en dessous pour des ascendantes, mais c'est toujours le cas des
        'heures polaires de hiver
        If flagAC = True Then
            ' Rows run from 1 to NbHeures; row 0 is never drawn. Winter-spring rows are read at k
            ' + 1 up to index 48 and summer-autumn rows up to index 49, so those tables must reach
            ' these indices.
            For h = 1 To NbHeures
                'Idem HP mais sinusoidal
                For k = 1 To 47
                    If Not LgHPbr(h, k).Y = 0 And Not LgHPbr(h, k + 1).Y = 0 Then
                        red = LgHPbr(h, k).R
                        green = LgHPbr(h, k).V
                        blue = LgHPbr(h, k).B
                        Dim hiver_printemps As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1.5)
                        ptX1 = LgHPbr(h, k).X + xc
                        ptY1 = LgHPbr(h, k).Y + cY
                        'Flip et Rotation -90°:
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = LgHPbr(h, k + 1).X + xc
                        ptY2 = LgHPbr(h, k + 1).Y + cY
                        'Flip et Rotation -90°:
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        g.DrawLine(hiver_printemps, pt1, pt2)
                    End If
                Next k
            Next h
            'Idem été automne mais sinusoidal
            For h = 1 To NbHeures
                For k = 1 To 48
                    If Not lgEAbr(h, k).Y = 0 And Not lgEAbr(h, k + 1).Y = 0 Then
                        red = lgEAbr(h, k).R
                        green = lgEAbr(h, k).V
                        blue = lgEAbr(h, k).B
                        Dim été_automne As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1.5)
                        ptX1 = lgEAbr(h, k).X + xc
                        ptY1 = lgEAbr(h, k).Y + cY
                        'Flip et Rotation -90°:
                        cX1 = ptX1 * A4
                        cY1 = ptY1 * -A4
                        ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                        ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                        'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                        ptX1 = ptX1 + offsetX
                        ptY1 = ptY1 + offsetY
                        Dim pt1 As New PointF(ptX1, ptY1)
                        ptX2 = lgEAbr(h, k + 1).X + xc
                        ptY2 = lgEAbr(h, k + 1).Y + cY
                        'Flip et Rotation -90°:
                        cX2 = ptX2 * A4
                        cY2 = ptY2 * -A4
                        ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                        ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                        'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                        ptX2 = ptX2 + offsetX
                        ptY2 = ptY2 + offsetY
                        Dim pt2 As New PointF(ptX2, ptY2)
                        g.DrawLine(été_automne, pt1, pt2)
                    End If
                Next k
            Next h
        End If

        'Heures polaires
        If flagHP = True Then
            ' Polar hours use the winter-spring table in the north and the summer-autumn table in
            ' the south. They use a 1-unit pen instead of the 1.5 of the annual curves.
            For h = 1 To NbHeures
                'Idem HP mais sinusoidal
                If FlagHemiNord = True Then
                    For k = 1 To 47
                        If Not LgHPbr(h, k).Y = 0 And Not LgHPbr(h, k + 1).Y = 0 Then
                            red = LgHPbr(h, k).R
                            green = LgHPbr(h, k).V
                            blue = LgHPbr(h, k).B
                            Dim hiver_printemps As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1)
                            ptX1 = LgHPbr(h, k).X + xc
                            ptY1 = LgHPbr(h, k).Y + cY
                            'Flip et Rotation -90°:
                            cX1 = ptX1 * A4
                            cY1 = ptY1 * -A4
                            ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                            ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX1 = ptX1 + offsetX
                            ptY1 = ptY1 + offsetY
                            Dim pt1 As New PointF(ptX1, ptY1)
                            ptX2 = LgHPbr(h, k + 1).X + xc
                            ptY2 = LgHPbr(h, k + 1).Y + cY
                            'Flip et Rotation -90°:
                            cX2 = ptX2 * A4
                            cY2 = ptY2 * -A4
                            ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                            ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX2 = ptX2 + offsetX
                            ptY2 = ptY2 + offsetY
                            Dim pt2 As New PointF(ptX2, ptY2)
                            g.DrawLine(hiver_printemps, pt1, pt2)
                        End If
                    Next k
                End If
                If FlagHemiSud = True Then
                    For k = 1 To 48
                        If Not lgEAbr(h, k).Y = 0 And Not lgEAbr(h, k + 1).Y = 0 Then
                            red = lgEAbr(h, k).R
                            green = lgEAbr(h, k).V
                            blue = lgEAbr(h, k).B
                            Dim été_automne As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1)
                            ptX1 = lgEAbr(h, k).X + xc
                            ptY1 = lgEAbr(h, k).Y + cY
                            'Flip et Rotation -90°:
                            cX1 = ptX1 * A4
                            cY1 = ptY1 * -A4
                            ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                            ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX1 = ptX1 + offsetX
                            ptY1 = ptY1 + offsetY
                            Dim pt1 As New PointF(ptX1, ptY1)
                            ptX2 = lgEAbr(h, k + 1).X + xc
                            ptY2 = lgEAbr(h, k + 1).Y + cY
                            'Flip et Rotation -90°:
                            cX2 = ptX2 * A4
                            cY2 = ptY2 * -A4
                            ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                            ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX2 = ptX2 + offsetX
                            ptY2 = ptY2 + offsetY
                            Dim pt2 As New PointF(ptX2, ptY2)
                            g.DrawLine(été_automne, pt1, pt2)
                        End If
                    Next k
                End If
            Next h
        End If

        'Heures équatoriales
        If flagEA = True Then
            ' Equatorial hours use the opposite pairing: summer-autumn in the north and
            ' winter-spring in the south.
            For h = 1 To NbHeures
                'Idem HE mais sinusoidal
                If FlagHemiNord = True Then
                    For k = 1 To 48
                        If Not lgEAbr(h, k).Y = 0 And Not lgEAbr(h, k + 1).Y = 0 Then
                            red = lgEAbr(h, k).R
                            green = lgEAbr(h, k).V
                            blue = lgEAbr(h, k).B
                            Dim été_automne As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1)
                            ptX1 = lgEAbr(h, k).X + xc
                            ptY1 = lgEAbr(h, k).Y + cY
                            'Flip et Rotation -90°:
                            cX1 = ptX1 * A4
                            cY1 = ptY1 * -A4
                            ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                            ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX1 = ptX1 + offsetX
                            ptY1 = ptY1 + offsetY
                            Dim pt1 As New PointF(ptX1, ptY1)
                            ptX2 = lgEAbr(h, k + 1).X + xc
                            ptY2 = lgEAbr(h, k + 1).Y + cY
                            'Flip et Rotation -90°:
                            cX2 = ptX2 * A4
                            cY2 = ptY2 * -A4
                            ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                            ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX2 = ptX2 + offsetX
                            ptY2 = ptY2 + offsetY
                            Dim pt2 As New PointF(ptX2, ptY2)
                            g.DrawLine(été_automne, pt1, pt2)
                        End If
                    Next k
                End If
                If FlagHemiSud = True Then
                    For k = 1 To 47
                        If Not LgHPbr(h, k).Y = 0 And Not LgHPbr(h, k + 1).Y = 0 Then
                            red = LgHPbr(h, k).R
                            green = LgHPbr(h, k).V
                            blue = LgHPbr(h, k).B
                            Dim hiver_printemps As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1)
                            ptX1 = LgHPbr(h, k).X + xc
                            ptY1 = LgHPbr(h, k).Y + cY
                            'Flip et Rotation -90°:
                            cX1 = ptX1 * A4
                            cY1 = ptY1 * -A4
                            ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                            ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX1 = ptX1 + offsetX
                            ptY1 = ptY1 + offsetY
                            Dim pt1 As New PointF(ptX1, ptY1)
                            ptX2 = LgHPbr(h, k + 1).X + xc
                            ptY2 = LgHPbr(h, k + 1).Y + cY
                            'Flip et Rotation -90°:
                            cX2 = ptX2 * A4
                            cY2 = ptY2 * -A4
                            ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                            ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX2 = ptX2 + offsetX
                            ptY2 = ptY2 + offsetY
                            Dim pt2 As New PointF(ptX2, ptY2)
                            g.DrawLine(hiver_printemps, pt1, pt2)
                        End If
                    Next k
                End If
            Next h
        End If

        'Pour récupérer les heures des cadrans matin soir
        If flagDessin2Plages = True Or flagSeptentrional = True Or flagAustral = True Then       'Prévu pour du deux plages ou un cadran au NordC ou SudC.
            'Idem mais sinusoidal pour les heures chenillard de la 2e plage
            If flagAC = True Then
                ' The second-range curves repeat the three blocks above, using the tables suffixed
                ' 2 and rows 1 to NbHeures2. They are drawn for two-range, northern or southern
                ' dials only.
                For h = 1 To NbHeures2
                    For k = 1 To 47
                        If Not LgHPbr2(h, k).Y = 0 And Not LgHPbr2(h, k + 1).Y = 0 Then
                            red = LgHPbr2(h, k).R
                            green = LgHPbr2(h, k).V
                            blue = LgHPbr2(h, k).B
                            Dim hiver_printemps As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1.5)
                            ptX1 = LgHPbr2(h, k).X + xc
                            ptY1 = LgHPbr2(h, k).Y + cY
                            'Flip et Rotation -90°:
                            cX1 = ptX1 * A4
                            cY1 = ptY1 * -A4
                            ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                            ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX1 = ptX1 + offsetX
                            ptY1 = ptY1 + offsetY
                            Dim pt1 As New PointF(ptX1, ptY1)
                            ptX2 = LgHPbr2(h, k + 1).X + xc
                            ptY2 = LgHPbr2(h, k + 1).Y + cY
                            'Flip et Rotation -90°:
                            cX2 = ptX2 * A4
                            cY2 = ptY2 * -A4
                            ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                            ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX2 = ptX2 + offsetX
                            ptY2 = ptY2 + offsetY
                            Dim pt2 As New PointF(ptX2, ptY2)
                            g.DrawLine(hiver_printemps, pt1, pt2)
                        End If
                    Next k
                Next h
                'Idem mais sinusoidal
                For h = 1 To NbHeures2
                    For k = 1 To 48
                        If Not lgEAbr2(h, k).Y = 0 And Not lgEAbr2(h, k + 1).Y = 0 Then
                            red = lgEAbr2(h, k).R
                            green = lgEAbr2(h, k).V
                            blue = lgEAbr2(h, k).B
                            Dim été_automne As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1.5)
                            ptX1 = lgEAbr2(h, k).X + xc
                            ptY1 = lgEAbr2(h, k).Y + cY
                            'Flip et Rotation -90°:
                            cX1 = ptX1 * A4
                            cY1 = ptY1 * -A4
                            ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                            ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX1 = ptX1 + offsetX
                            ptY1 = ptY1 + offsetY
                            Dim pt1 As New PointF(ptX1, ptY1)
                            ptX2 = lgEAbr2(h, k + 1).X + xc
                            ptY2 = lgEAbr2(h, k + 1).Y + cY
                            'Flip et Rotation -90°:
                            cX2 = ptX2 * A4
                            cY2 = ptY2 * -A4
                            ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                            ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                            ptX2 = ptX2 + offsetX
                            ptY2 = ptY2 + offsetY
                            Dim pt2 As New PointF(ptX2, ptY2)
                            g.DrawLine(été_automne, pt1, pt2)
                        End If
                    Next k
                Next h
            End If

            'Heures polaires
            If flagHP = True Then
                ' Same hemisphere pairing as the first-range polar hours: winter-spring in the
                ' north, summer-autumn in the south.
                For h = 1 To NbHeures2
                    'Idem HP mais sinusoidal
                    If FlagHemiNord = True Then
                        For k = 1 To 47
                            If Not LgHPbr2(h, k).Y = 0 And Not LgHPbr2(h, k + 1).Y = 0 Then
                                red = LgHPbr2(h, k).R
                                green = LgHPbr2(h, k).V
                                blue = LgHPbr2(h, k).B
                                Dim hiver_printemps As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1)
                                ptX1 = LgHPbr2(h, k).X + xc
                                ptY1 = LgHPbr2(h, k).Y + cY
                                'Flip et Rotation -90°:
                                cX1 = ptX1 * A4
                                cY1 = ptY1 * -A4
                                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                                ptX1 = ptX1 + offsetX
                                ptY1 = ptY1 + offsetY
                                Dim pt1 As New PointF(ptX1, ptY1)
                                ptX2 = LgHPbr2(h, k + 1).X + xc
                                ptY2 = LgHPbr2(h, k + 1).Y + cY
                                'Flip et Rotation -90°:
                                cX2 = ptX2 * A4
                                cY2 = ptY2 * -A4
                                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                                ptX2 = ptX2 + offsetX
                                ptY2 = ptY2 + offsetY
                                Dim pt2 As New PointF(ptX2, ptY2)
                                g.DrawLine(hiver_printemps, pt1, pt2)
                            End If
                        Next k
                    End If
                    If FlagHemiSud = True Then
                        For k = 1 To 48
                            If Not lgEAbr2(h, k).Y = 0 And Not lgEAbr2(h, k + 1).Y = 0 Then
                                red = lgEAbr2(h, k).R
                                green = lgEAbr2(h, k).V
                                blue = lgEAbr2(h, k).B
                                Dim été_automne As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1)
                                ptX1 = lgEAbr2(h, k).X + xc
                                ptY1 = lgEAbr2(h, k).Y + cY
                                'Flip et Rotation -90°:
                                cX1 = ptX1 * A4
                                cY1 = ptY1 * -A4
                                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                                ptX1 = ptX1 + offsetX
                                ptY1 = ptY1 + offsetY
                                Dim pt1 As New PointF(ptX1, ptY1)
                                ptX2 = lgEAbr2(h, k + 1).X + xc
                                ptY2 = lgEAbr2(h, k + 1).Y + cY
                                'Flip et Rotation -90°:
                                cX2 = ptX2 * A4
                                cY2 = ptY2 * -A4
                                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                                ptX2 = ptX2 + offsetX
                                ptY2 = ptY2 + offsetY
                                Dim pt2 As New PointF(ptX2, ptY2)
                                g.DrawLine(été_automne, pt1, pt2)
                            End If
                        Next k
                    End If
                Next h
            End If

            'Heures équatoriales
            If flagEA = True Then
                ' Same pairing as the first-range equatorial hours: summer-autumn in the north,
                ' winter-spring in the south.
                For h = 1 To NbHeures2
                    'Idem HE mais sinusoidal
                    If FlagHemiNord = True Then
                        For k = 1 To 48
                            If Not lgEAbr2(h, k).Y = 0 And Not lgEAbr2(h, k + 1).Y = 0 Then
                                red = lgEAbr2(h, k).R
                                green = lgEAbr2(h, k).V
                                blue = lgEAbr2(h, k).B
                                Dim été_automne As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1)
                                ptX1 = lgEAbr2(h, k).X + xc
                                ptY1 = lgEAbr2(h, k).Y + cY
                                'Flip et Rotation -90°:
                                cX1 = ptX1 * A4
                                cY1 = ptY1 * -A4
                                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                                ptX1 = ptX1 + offsetX
                                ptY1 = ptY1 + offsetY
                                Dim pt1 As New PointF(ptX1, ptY1)
                                ptX2 = lgEAbr2(h, k + 1).X + xc
                                ptY2 = lgEAbr2(h, k + 1).Y + cY
                                'Flip et Rotation -90°:
                                cX2 = ptX2 * A4
                                cY2 = ptY2 * -A4
                                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                                ptX2 = ptX2 + offsetX
                                ptY2 = ptY2 + offsetY
                                Dim pt2 As New PointF(ptX2, ptY2)
                                g.DrawLine(été_automne, pt1, pt2)
                            End If
                        Next k
                    End If
                    If FlagHemiSud = True Then
                        For k = 1 To 47
                            If Not LgHPbr2(h, k).Y = 0 And Not LgHPbr2(h, k + 1).Y = 0 Then
                                red = LgHPbr2(h, k).R
                                green = LgHPbr2(h, k).V
                                blue = LgHPbr2(h, k).B
                                Dim hiver_printemps As New Pen(System.Drawing.Color.FromArgb(red, green, blue), 1)
                                ptX1 = LgHPbr2(h, k).X + xc
                                ptY1 = LgHPbr2(h, k).Y + cY
                                'Flip et Rotation -90°:
                                cX1 = ptX1 * A4
                                cY1 = ptY1 * -A4
                                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                                ptX1 = ptX1 + offsetX
                                ptY1 = ptY1 + offsetY
                                Dim pt1 As New PointF(ptX1, ptY1)
                                ptX2 = LgHPbr2(h, k + 1).X + xc
                                ptY2 = LgHPbr2(h, k + 1).Y + cY
                                'Flip et Rotation -90°:
                                cX2 = ptX2 * A4
                                cY2 = ptY2 * -A4
                                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                                ptX2 = ptX2 + offsetX
                                ptY2 = ptY2 + offsetY
                                Dim pt2 As New PointF(ptX2, ptY2)
                                g.DrawLine(hiver_printemps, pt1, pt2)
                            End If
                        Next k
                    End If
                Next h
            End If
        End If

        'Dessin à l'échelle, tracé au crayon avant "point par point" à partir nombre de pixels par mètre l'équinoxe,
        'puis à l'ordinateur (X, Y)
        If flagTableOK = True And flagTableDessin = True Then
            ' The table drawing starts at index 1, so index 0 is never drawn. Its lines use the
            ' 2-unit grey pen.
            For h = 1 To upDssTabH
                ptX1 = DssTabH(h).x1 + xc
                ptY1 = DssTabH(h).y1 + cY
                'Flip et Rotation -90°:
                cX1 = ptX1 * A4
                cY1 = ptY1 * -A4
                ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
                ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX1 = ptX1 + offsetX
                ptY1 = ptY1 + offsetY
                Dim pt1 As New PointF(ptX1, ptY1)
                ptX2 = DssTabH(h).x2 + xc
                ptY2 = DssTabH(h).y2 + cY
                'Flip et Rotation -90°:
                cX2 = ptX2 * A4
                cY2 = ptY2 * -A4
                ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
                ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
                'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
                ptX2 = ptX2 + offsetX
                ptY2 = ptY2 + offsetY
                Dim pt2 As New PointF(ptX2, ptY2)
                g.DrawLine(Press2, pt1, pt2)
            Next h
        End If

        ' The style is always drawn, with no flag, for indices 1 to upDssSty.
        For h = 1 To upDssSty
            ptX1 = DssSty(h).x1 + xc
            ptY1 = DssSty(h).y1 + cY
            'Flip et Rotation -90°:
            cX1 = ptX1 * A4
            cY1 = ptY1 * -A4
            ptX1 = cX1 * Cos(-JP_90) + cY1 * Sin(-JP_90)
            ptY1 = -cX1 * Sin(-JP_90) + cY1 * Cos(-JP_90)
            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
            ptX1 = ptX1 + offsetX
            ptY1 = ptY1 + offsetY
            ' The transformed ends are kept because the crosses and labels below are placed from
            ' them.
            Dim ConservePtX1, ConservePtY1 As Single
            ConservePtX1 = ptX1
            ConservePtY1 = ptY1
            Dim pt1 As New PointF(ptX1, ptY1)
            ptX2 = DssSty(h).x2 + xc
            ptY2 = DssSty(h).y2 + cY
            'Flip et Rotation -90°:
            cX2 = ptX2 * A4
            cY2 = ptY2 * -A4
            ptX2 = cX2 * Cos(-JP_90) + cY2 * Sin(-JP_90)
            ptY2 = -cX2 * Sin(-JP_90) + cY2 * Cos(-JP_90)
            'Translation pour centrer sur la dimension du papier et pour ne pas rester collé contre le bord:
            ptX2 = ptX2 + offsetX
            ptY2 = ptY2 + offsetY
            Dim ConservePtX2, ConservePtY2 As Single
            ConservePtX2 = ptX2
            ConservePtY2 = ptY2
            Dim pt2 As New PointF(ptX2, ptY2)
            g.DrawLine(Vert10, pt1, pt2)
            'Croix éventuelle en repère des points de l'échelle
            Dim p1 As New PointF(ConservePtX1 - 5, ConservePtY1)     'Droite du 1er point
            Dim p2 As New PointF(ConservePtX1 + 5, ConservePtY1)   'Gauche du point
            Dim p3 As New PointF(ConservePtX1, ConservePtY1 - 5)    'Au dessus du point
            Dim p4 As New PointF(ConservePtX1, ConservePtY1 + 5)    'En dessous du point
            Dim p5 As New PointF(ConservePtX2 - 5, ConservePtY2)     'Droite du 2e point
            Dim p6 As New PointF(ConservePtX2 + 5, ConservePtY2)   'Gauche du point
            Dim p7 As New PointF(ConservePtX2, ConservePtY2 - 5)    'Au dessus du point
            Dim p8 As New PointF(ConservePtX2, ConservePtY2 + 5)    'En dessous du point
            g.DrawLine(Noir10, p1, p2)
            g.DrawLine(Noir10, p3, p4)
            g.DrawLine(Noir10, p5, p6)
            g.DrawLine(Noir10, p7, p8)
            ' Ce is printed 15 units left of the first end; Sd is printed at the second end.
            g.DrawString(DssSty(h).Ce, New Font("Arial", 8), Brushes.Black, ConservePtX1 - 15, ConservePtY1, Ecr)   'Imprimer "Cd"
            g.DrawString(DssSty(h).Sd, New Font("Arial", 8), Brushes.Black, ConservePtX2, ConservePtY2, Ecr) ' imprimer les valeurs Shce Sd
        Next h

        ' The footer column sits 4 lines from the left edge. The table captions go at one line
        ' plus 3 units, and only once a table exists.
        g.DrawString("Données brutes", New Font("Arial", 8), Brushes.Black, interligne * 4, interligne * 2, Ecr)
        If flagTableOK = True Then
            g.DrawString(lblTable.Text + "               " + lblDistances.Text, New Font("Arial", 8), Brushes.Black, interligne + 3, interligne * 2, Ecr)
        End If

        ' After printing, focus goes back to picBase and this form is brought to the front.
        picBase.Focus()
        Me.BringToFront()
    End Sub
End Class
