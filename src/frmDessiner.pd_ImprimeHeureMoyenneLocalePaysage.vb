' Prints one landscape page of a dial layout from point tables already held by the form, using
' GDI+. It first works out a scale (A4) and a page origin (Xoo, Yoo) from the paper size and the
' model bounds minX, maxX, minY and maxY. Each table point drawn afterwards goes through one
' shift, scale and quarter-turn rotation using those values, so the bounds and tables must be
' filled before printing starts. Form-level flags choose which layers appear and in which colours:
' the meridian, hour-point circles or coloured curves, hour lines with labels, the HTempo, HBabylo
' and HItaliq hour lines, legal-time curves with date markers, and anniversary squares. The layers
' are drawn in that order, so later ones sit on top of earlier ones.
Option Explicit On

Imports System.Math
Imports System.Drawing.Printing

Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

#Region " IMPRIME HEURE MOYENNE LOCALE cadran Paysage "

    ''' <summary>
    ''' Handles one PrintPage event and draws everything on that single page. ev.HasMorePages is
    ''' left at its default of False, so the job ends after this page, and sender is not read.
    ''' Nothing here recomputes the tables, flags or bounds it reads, so they must already hold the
    ''' current results when printing starts.
    ''' </summary>
    Private Sub pd_ImprimeHeureMoyenneLocalePaysage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)  ', @2018DH'SH

        Dim g As Graphics = ev.Graphics

        ''cerles lignesHoraires
        Dim iiO As Integer, j As Integer, LnHor As Single
        Dim x1 As Single, y1 As Single
        Dim llXo As Single, llYo As Single, llX1 As Single, llY1 As Single, llX2 As Single, llY2 As Single
        Dim i As Integer
        ' Every plotted point passes through the same stages held in these variables. Do_ and dmm
        ' are the model coordinates after the offset shift, Xmm and Ymm are the same after scaling
        ' by A4 (Ymm with its sign flipped), and Xo and Yo are the rotated page position. rmm is a
        ' marker diameter in page units and keeps its last value from one marker to the next.
        Dim Roo As Single, Do_ As Single, Doo As Single
        Dim dmm As Single, rmm As Single

        ' Colour components read from the current legal-time point. They are passed to
        ' Color.FromArgb as red, green and blue in that order, so each must lie in 0..255;
        ' otherwise FromArgb throws an ArgumentException and the page is not completed.
        Dim l2R As Integer, l2V As Integer, l2B As Integer

        Dim nblig As Integer
        Dim Rayon As Single

        'pens                                                                                           ', @Cdran@Crayons

        Dim cr2R As New Pen(Color.FromArgb(0, 0, 255), 1.0F)                                            ', @Cdran@CrayonsRoses@2101
        ' Together with cr2R above, these seven 1-unit pens form a ramp from pure blue (0,0,255)
        ' through cyan, green, yellow and orange to pure red (255,0,0). In the northern colour
        ' mode, column or series index 2 takes the first pen and index 8 takes the last.
        Dim cr2B As New Pen(Color.FromArgb(59, 175, 255), 1.0F)                                         ', @Cdran@CrayonsRoses@2102
        Dim cr2C As New Pen(Color.FromArgb(116, 255, 226), 1.0F)                                        ', @Cdran@CrayonsRoses@2103
        Dim cr2V As New Pen(Color.FromArgb(168, 255, 173), 1.0F)                                        ', @Cdran@CrayonsRoses@2104
        Dim cr2J As New Pen(Color.FromArgb(225, 255, 114), 1.0F)                                        ', @Cdran@CrayonsRoses@2105
        Dim cr2O As New Pen(Color.FromArgb(255, 166, 56), 1.0F)                                         ', @Cdran@CrayonsRoses@2106
        Dim cr2G As New Pen(Color.FromArgb(255, 0, 0), 1.0F)                                            ', @Cdran@CrayonsRoses@2107

        ' Solid brushes with the same seven colours as the cr2 pens, in the same order. They fill
        ' the markers in the northern colour mode, with blue for column 2 and red for column 8.
        Dim crH2R As New SolidBrush(Color.FromArgb(0, 0, 255))                                          ', @Cdran@CrayonsRoses@2201
        Dim crH2B As New SolidBrush(Color.FromArgb(59, 175, 255))                                       ', @Cdran@CrayonsRoses@2202
        Dim crH2C As New SolidBrush(Color.FromArgb(116, 255, 226))                                      ', @Cdran@CrayonsRoses@2203
        Dim crH2V As New SolidBrush(Color.FromArgb(168, 255, 173))                                      ', @Cdran@CrayonsRoses@2204
        Dim crH2J As New SolidBrush(Color.FromArgb(225, 255, 114))                                      ', @Cdran@CrayonsRoses@2205
        Dim crH2O As New SolidBrush(Color.FromArgb(255, 166, 56))                                       ', @Cdran@CrayonsRoses@2206
        Dim crH2G As New SolidBrush(Color.FromArgb(255, 0, 0))                                          ', @Cdran@CrayonsRoses@2207

        ' Southern outline pens. Each triple is the matching cr2 colour with its red and blue
        ' channels swapped; for example, (59,175,255) becomes (255,175,59). As a result, index 2
        ' draws red and index 8 draws blue, which reverses the northern ramp.
        Dim cr2rR As New Pen(Color.FromArgb(255, 0, 0), 1.0F)                                           ', @Cdran@CrayonsRosesMinutes@2301
        Dim cr2rB As New Pen(Color.FromArgb(255, 175, 59), 1.0F)                                        ', @Cdran@CrayonsRosesMinutes@2302
        Dim cr2rC As New Pen(Color.FromArgb(226, 255, 116), 1.0F)                                       ', @Cdran@CrayonsRosesMinutes@2303
        Dim cr2rV As New Pen(Color.FromArgb(173, 255, 168), 1.0F)                                       ', @Cdran@CrayonsRosesMinutes@2304
        Dim cr2rJ As New Pen(Color.FromArgb(114, 255, 225), 1.0F)                                       ', @Cdran@CrayonsRosesMinutes@2305
        Dim cr2rO As New Pen(Color.FromArgb(56, 166, 255), 1.0F)                                        ', @Cdran@CrayonsRosesMinutes@2306
        Dim cr2rG As New Pen(Color.FromArgb(0, 0, 255), 1.0F)                                           ', @Cdran@CrayonsRosesMinutes@2307

        ' These brushes repeat the crH2 colours exactly. The southern fill below takes them from
        ' crr2G down to crr2R, so column 2 is filled red and column 8 blue.
        Dim crr2R As New SolidBrush(Color.FromArgb(0, 0, 255))                                          ', @Cdran@CrayonsRosesMinutes@2401
        Dim crr2B As New SolidBrush(Color.FromArgb(59, 175, 255))                                       ', @Cdran@CrayonsRosesMinutes@2402
        Dim crr2C As New SolidBrush(Color.FromArgb(116, 255, 226))                                      ', @Cdran@CrayonsRosesMinutes@2403
        Dim crr2V As New SolidBrush(Color.FromArgb(168, 255, 173))                                      ', @Cdran@CrayonsRosesMinutes@2404
        Dim crr2J As New SolidBrush(Color.FromArgb(225, 255, 114))                                      ', @Cdran@CrayonsRosesMinutes@2405
        Dim crr2O As New SolidBrush(Color.FromArgb(255, 166, 56))                                       ', @Cdran@CrayonsRosesMinutes@2406
        Dim crr2G As New SolidBrush(Color.FromArgb(255, 0, 0))                                          ', @Cdran@CrayonsRosesMinutes@2407

        Dim cgrisMinc As New Pen(Color.Gray, 0.5F)                                                      ', @Crayon30rose
        Dim cgrisMoy As New Pen(Color.Gray, 1.0F)                                                       ', @Crayon30rose
        Dim cgrisMaxi As New Pen(Color.Gray, 2.0F)                                                      ', @Crayon30rose

        Dim cr2minsR As New Pen(Color.FromArgb(0, 0, 255), 1.0F)                                    ', @CrayonsRosesMinutes
        Dim cr2minsB As New Pen(Color.FromArgb(59, 175, 255), 1.0F)                                 ', @CrayonsRosesMinutes
        Dim cr2minsC As New Pen(Color.FromArgb(116, 255, 226), 1.0F)                                ', @CrayonsRosesMinutes
        Dim cr2minsV As New Pen(Color.FromArgb(168, 255, 173), 1.0F)                                ', @CrayonsRosesMinutes
        Dim cr2minsJ As New Pen(Color.FromArgb(225, 255, 114), 1.0F)                                ', @CrayonsRosesMinutes
        Dim cr2minsO As New Pen(Color.FromArgb(255, 166, 56), 1.0F)                                 ', @CrayonsRosesMinutes
        Dim cr2minsG As New Pen(Color.FromArgb(255, 0, 0), 1.0F)                                    ', @CrayonsRosesMinutes
        Dim cr2minsRAz As New Pen(Color.FromArgb(255, 0, 0), 1.0F)                                  ', @CrayonsRosesMinutes
        Dim cr2minsBAz As New Pen(Color.FromArgb(255, 175, 59), 1.0F)                               ', @CrayonsRosesMinutes
        Dim cr2minsCAz As New Pen(Color.FromArgb(226, 255, 116), 1.0F)                              ', @CrayonsRosesMinutes
        Dim cr2minsVAz As New Pen(Color.FromArgb(173, 255, 168), 1.0F)                              ', @CrayonsRosesMinutes
        Dim cr2minsJAz As New Pen(Color.FromArgb(114, 255, 225), 1.0F)                              ', @CrayonsRosesMinutes
        Dim cr2minsOAz As New Pen(Color.FromArgb(56, 166, 255), 1.0F)                               ', @CrayonsRosesMinutes
        Dim cr2minsGAz As New Pen(Color.FromArgb(0, 0, 255), 1.0F)                                  ', @CrayonsRosesMinutes

        ' Every page measurement comes from the paper size itself (PaperSize.Width and Height, in
        ' hundredths of an inch), not from margins or the printable area. Rayon, the paper width,
        ' sets the right edge used by the header columns and, together with the height, the scale
        ' below.
        Rayon = ev.PageSettings.PaperSize.Width
        Dim szChar As Single                                                                                            ' hauteur du caractère pour la lettre moyen
        ' szChar is the line height of 8-point Arial measured on this page's Graphics. It is the
        ' spacing unit for the header columns, the legal-time text offsets and the reserved strip
        ' below.
        szChar = (New Font("Arial", 8)).GetHeight(g)
        Dim lgLg As Single
        ' Reserves 26 line heights of the width for the header text; for example, with szChar = 10
        ' it takes 260 units off the width available to the drawing.
        lgLg = 26 * szChar
        ' A4 rearranges to (Rayon - lgLg) * (Height / Rayon) / (maxX - minX). The model's x extent
        ' therefore fills the same fraction of the page height as (Rayon - lgLg) is of the width.
        ' Example: Rayon = 800, lgLg = 260, Height = 1000 and maxX - minX = 200 give A4 = 540 /
        ' (200 / 1.25) = 3.375, so the x extent prints 675 units tall. A4 is declared outside this
        ' method, so the value computed here stays on the form after printing.
        A4 = (Rayon - lgLg) / ((maxX - minX) / ((ev.PageSettings.PaperSize.Height / Rayon)))
        Dim Xmm As Single
        Dim Ymm As Single
        Dim Xo As Single, Xoo As Single
        Dim Yo As Single, Yoo As Single
        ' Model y runs across the page, so Xoo is half the width plus half the scaled y extent.
        ' The point with y = maxY lands at Xoo, and y = minY lands the same distance left of
        ' centre. With Rayon = 800, A4 = 3.375 and maxY - minY = 100, Xoo = 400 + 168.75 = 568.75.
        Xoo = Rayon / 2 + (maxY - minY) / 2 * A4
        ' Model x runs down the page, so Yoo is half the height minus half the scaled x extent,
        ' which is where x = minX lands. With Height = 1000 and the 675-unit extent from the A4
        ' example, Yoo = 500 - 337.5 = 162.5 and x = maxX reaches 837.5, centring the drawing
        ' vertically.
        Yoo = ev.PageSettings.PaperSize.Height / 2 - (maxX - minX) / 2 * A4
        Dim xoff As Single, yoff As Single
        ' The offsets make minX and maxY the zero point before scaling, so the only translation
        ' left after the rotation is Xoo and Yoo.
        xoff = -minX
        yoff = -maxY

        'Couleurs noir et blanc
        Dim crDivisions As New Pen(Color.Black, 0.5F)                                   ' Cadran Noir et blanc
        ' crDemiDiv (1 unit, black) draws the hour lines and the legal-time marker circles.
        ' crDivisions (0.5 unit) is the black pen used for the circle and curve layers whenever
        ' one of the three hour-system flags is on.
        Dim crDemiDiv As New Pen(Color.Black, 1.0F)                                     ' Cadran Noir et blanc
        Dim crLigne0Med As New Pen(Color.Black, 2.5F)                                   ' Cadran Noir et blanc
        ' crTempOr draws the HTempo paths, crTempRg the single-colour curves, crBaItaliq1 the
        ' HBabylo lines, crTempMg the HItaliq lines, and crBaByl1 the anniversary squares.
        Dim crTempOr As New Pen(Color.Orange, 0.5F)
        Dim crTempRg As New Pen(Color.Red, 0.5F)
        Dim crTempRgGros As New Pen(Color.Red, 1.0F)
        Dim crLgHPr As New Pen(Color.Lime, 1.0F)
        Dim crBaByl1 As New Pen(Color.DodgerBlue, 0.5F)
        Dim crBaByl2 As New Pen(Color.DodgerBlue, 1.0F)
        Dim crBaItaliq1 As New Pen(Color.Turquoise, 0.5F)
        Dim crTempMg As New Pen(Color.Magenta, 0.5F)
        Dim crPastilleNoire As New SolidBrush(Color.Black)                              ' Cadran Noir et blanc

        ''''''''''''''''''''''''''''''''''''''''''''''Cadran en blanc et noir

        'Stringformat pour les durées caps et indicatif des heures
        Dim pa As New StringFormat()
        ' Every string on this page is drawn with pa, so all text is laid out vertically, matching
        ' the quarter turn applied to the geometry. A text's x is the column it occupies and its y
        ' is where it starts before running down the page.
        pa.FormatFlags = StringFormatFlags.DirectionVertical

        'Affichage des informations générales en haut à droite de la page
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, Rayon - (szChar * 3), szChar * 2, pa)
        ' With the place name above at Rayon minus 3 line heights, the headers stack as vertical
        ' columns: coordinates at 4, style at 5 and the legal-time heading (later) at 6. All of
        ' them start 2 line heights from the top, so adding a header line means moving the later
        ' offsets too.
        g.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, Rayon - (szChar * 4), szChar * 2, pa)
        g.DrawString(lblStyle.Text, New Font("Arial", 8), Brushes.Black, Rayon - (szChar * 5), szChar * 2, pa)


        ' flagDéclinaisonFait gates only the meridian and the circle or curve layers. The hour
        ' lines and every later layer are drawn whether or not it is set.
        If flagDéclinaisonFait = True Then

            'Ligne représentant le MERIDIEN heure de 12h 00m 00s en bleu dodger
            If frmParamCadran.optHeureLocale.Checked = True Then
                ' The meridian is drawn only in local-time mode and when flagBaMéridien is False.
                ' It joins two model points with x = 0 and y at YcadMax and YcadMin. Because model
                ' x maps to page height, both ends share one page y, and the line comes out
                ' horizontal on paper.
                If flagBaMéridien = False Then
                    Dim crMer As New Pen(Color.DodgerBlue)
                    '------point1 maxi
                    Do_ = 0 + (xoff)
                    dmm = YcadMax + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    ' With cos = 0 and sin = -1, the -PI/2 rotation reduces to Xo = Xoo + dmm * A4
                    ' and Yo = Yoo + Do_ * A4; cos(-PI/2) is about 6E-17, so a negligible trace of
                    ' the other axis remains. Model y becomes page x and model x becomes page y.
                    ' Example: with A4 = 3.375 and Xoo = 568.75, a point with y = maxY - 40 lands
                    ' at Xo = 568.75 - 135 = 433.75. The same five steps recur for every point in
                    ' this method.
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                    Dim pointmaxi = New PointF(Xo, Yo)
                    '------point2 mini
                    Do_ = 0 + (xoff)
                    dmm = YcadMin + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                    Dim pointmini = New PointF(Xo, Yo)
                    'Ligne du méridien heure de 12h 00m 00s
                    g.DrawLine(crMer, pointmaxi, pointmini)
                End If
            End If

            ''Ajout 2018-02-19: petite amélioration
            If flagDesMinutes = False Then

                ''dessine un cercle pour chaque ligne horaire
                If flagBaCercles = False Then

                    ' Rows 0 to upDcliXY inclusive are visited. Columns 2 to 8 of each row hold up
                    ' to seven marker positions, column 1 holds the row's marker size, and column
                    ' 0 is not read here.
                    For iiO = 0 To upDcliXY
                        Dim crBisCercle As New Pen(Color.Red, 1.0F)                                                 ', @Cercles
                        For j = 2 To 8
                            ' A cell whose x is exactly 0 counts as empty and is skipped, so a
                            ' point at model x = 0 in these columns gets no circle. The test reads
                            ' x, while the position itself comes from xo and yo.
                            If DcliXY(iiO, j).x <> 0 Then
                                'Cadran

                                '---Point Origne
                                Do_ = DcliXY(iiO, j).xo + (xoff)
                                dmm = DcliXY(iiO, j).yo + (yoff)
                                Xmm = Do_ * A4
                                Ymm = dmm * (-A4)
                                Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                                Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo

                                ' The size comes from column 1 of the same row, so every marker in
                                ' a row uses that row's size.
                                Roo = DcliXY(iiO, 1).ro
                                Doo = DcliXY(iiO, 1).ro

                                ' Only sizes 8, 12 and 16 are handled. Each one sets rmm to the
                                ' size and moves the corner up and left by half of it, so the
                                ' circle is centred on the point; size 12, for example, puts the
                                ' corner at Xo - 6, Yo - 6 with a 12 by 12 box. Any other size
                                ' leaves rmm at its previous value (0 before the first match) and
                                ' does not shift the corner.
                                If Roo = 8 Then
                                    rmm = Roo
                                    Xo = Xo - 4
                                    Yo = Yo - 4
                                End If
                                If Roo = 12 Then
                                    rmm = Roo
                                    Xo = Xo - 6
                                    Yo = Yo - 6
                                End If
                                If Roo = 16 Then
                                    rmm = Roo
                                    Xo = Xo - 8
                                    Yo = Yo - 8
                                End If

                                Roo = Roo * Cos(-PI / 2) + Doo * Sin(-PI / 2)
                                Doo = Doo

                                'Trace du PETIT cercle
                                Dim ellipse As RectangleF = New RectangleF(Xo, Yo, rmm, rmm)                        ', Données: cercle
                                'Afficher la grille NOIR ET BLANC seulement
                                If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawEllipse(crDivisions, ellipse)

                                'Afficher la grille COULEURS SAUF pour les heures  TEMPORAIRES , BALBYLONIQUES & ITALIQUES
                                If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                                    'Cadran Coul ou Noir et blanc
                                    If flagColorVar = False Then g.DrawEllipse(crBisCercle, ellipse)

                                    'Afficher la grille en couleurs
                                    If flagColorVar = True Then
                                        ' This branch is reached only when none of the three
                                        ' hour-system flags is set and colour mode is on. With any
                                        ' of those flags set, the circle was drawn above as a thin
                                        ' black outline, and with flagColorVar False it was drawn
                                        ' in red. Here the pen follows j, with 2 taking the first
                                        ' ramp colour and 8 the last.
                                        If FlagHemiNord = True Then
                                            If j = 2 Then g.DrawEllipse(cr2R, ellipse)                              ', @Cercles@CouleursRoses
                                            If j = 3 Then g.DrawEllipse(cr2B, ellipse)                              ', @Cercles@CouleursRoses
                                            If j = 4 Then g.DrawEllipse(cr2C, ellipse)                              ', @Cercles@CouleursRoses
                                            If j = 5 Then g.DrawEllipse(cr2V, ellipse)                              ', @Cercles@CouleursRoses
                                            If j = 6 Then g.DrawEllipse(cr2J, ellipse)                              ', @Cercles@CouleursRoses
                                            If j = 7 Then g.DrawEllipse(cr2O, ellipse)                              ', @Cercles@CouleursRoses
                                            If j = 8 Then g.DrawEllipse(cr2G, ellipse)                              ', @Cercles@CouleursRoses
                                        End If
                                        ' The south uses the swapped-channel pens, so the same j
                                        ' gives the mirrored colour: j = 2 is red here and blue in
                                        ' the north.
                                        If FlagHemiSud = True Then
                                            If j = 2 Then g.DrawEllipse(cr2rR, ellipse)                             ', @CrayonsRosesMinutesAzimut
                                            If j = 3 Then g.DrawEllipse(cr2rB, ellipse)                             ', @CrayonsRosesMinutesAzimut
                                            If j = 4 Then g.DrawEllipse(cr2rC, ellipse)                             ', @CrayonsRosesMinutesAzimut
                                            If j = 5 Then g.DrawEllipse(cr2rV, ellipse)                             ', @CrayonsRosesMinutesAzimut
                                            If j = 6 Then g.DrawEllipse(cr2rJ, ellipse)                             ', @CrayonsRosesMinutesAzimut
                                            If j = 7 Then g.DrawEllipse(cr2rO, ellipse)                             ', @CrayonsRosesMinutesAzimut
                                            If j = 8 Then g.DrawEllipse(cr2rG, ellipse)                             ', @CrayonsRosesMinutesAzimut
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                End If

                'dessine du rouge à l'intérieur du cercle pour chaque ligne horaire
                If flagPastilles = True Then
                    ' The fill pass uses the same rows, columns, emptiness test and size rules as
                    ' the outline pass. It runs whenever flagPastilles is True, regardless of
                    ' flagBaCercles, so fills can appear with either the circles or the curves.
                    ' Because it is drawn after the outlines, the fills sit on top of them.
                    For iiO = 0 To upDcliXY
                        Dim crBisFillCercle As New SolidBrush(Color.Red)
                        For j = 2 To 8
                            If DcliXY(iiO, j).x <> 0 Then
                                'Cadran

                                '---origine
                                Do_ = DcliXY(iiO, j).xo + (xoff)
                                dmm = DcliXY(iiO, j).yo + (yoff)
                                Xmm = Do_ * A4
                                Ymm = dmm * (-A4)
                                Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                                Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo

                                Roo = DcliXY(iiO, 1).ro
                                Doo = DcliXY(iiO, 1).ro

                                If Roo = 8 Then
                                    rmm = Roo
                                    Xo = Xo - 4
                                    Yo = Yo - 4
                                End If
                                If Roo = 12 Then
                                    rmm = Roo
                                    Xo = Xo - 6
                                    Yo = Yo - 6
                                End If
                                If Roo = 16 Then
                                    rmm = Roo
                                    Xo = Xo - 8
                                    Yo = Yo - 8
                                End If

                                Roo = Roo * Cos(-PI / 2) + Doo * Sin(-PI / 2)
                                Doo = Doo

                                'Trace du cercle plein
                                Dim ehhh As RectangleF = New RectangleF(Xo, Yo, rmm, rmm)                           ', Données: la plaque, pastille
                                'Afficher la grille NOIR ET BLANC seulement
                                If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.FillEllipse(crPastilleNoire, New RectangleF(Xo, Yo, rmm, rmm))

                                'Afficher la grille COULEURS SAUF pour les heures  TEMPORAIRES & BALBYLONIQUES
                                If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                                    'Cadran Coul ou Noir et blanc
                                    If flagColorVar = False Then g.FillEllipse(crBisFillCercle, New RectangleF(Xo, Yo, rmm, rmm))

                                    'Afficher la grille en couleurs
                                    If flagColorVar = True Then
                                        ' The northern fill follows j from crH2R (blue) at column
                                        ' 2 to crH2G (red) at column 8, the same ramp as the
                                        ' outline pens.
                                        If FlagHemiNord = True Then
                                            If j = 2 Then g.FillEllipse(crH2R, New RectangleF(Xo, Yo, rmm, rmm))    ', @Cercles@CouleursRoses
                                            If j = 3 Then g.FillEllipse(crH2B, New RectangleF(Xo, Yo, rmm, rmm))    ', @Cercles@CouleursRoses
                                            If j = 4 Then g.FillEllipse(crH2C, New RectangleF(Xo, Yo, rmm, rmm))    ', @Cercles@CouleursRoses
                                            If j = 5 Then g.FillEllipse(crH2V, New RectangleF(Xo, Yo, rmm, rmm))    ', @Cercles@CouleursRoses
                                            If j = 6 Then g.FillEllipse(crH2J, New RectangleF(Xo, Yo, rmm, rmm))    ', @Cercles@CouleursRoses
                                            If j = 7 Then g.FillEllipse(crH2O, New RectangleF(Xo, Yo, rmm, rmm))    ', @Cercles@CouleursRoses
                                            If j = 8 Then g.FillEllipse(crH2G, New RectangleF(Xo, Yo, rmm, rmm))    ', @Cercles@CouleursRoses
                                        End If
                                        ' The southern fill walks the crr2 brushes backwards, so
                                        ' it is red at column 2 and blue at column 8. These are
                                        ' the northern colours reversed, which differ slightly
                                        ' from the swapped-channel outline colours: the column 3
                                        ' outline is (255,175,59), but its fill is (255,166,56).
                                        If FlagHemiSud = True Then
                                            If j = 2 Then g.FillEllipse(crr2G, New RectangleF(Xo, Yo, rmm, rmm))    ', @Cercles@CouleursRoses ', @CrayonsRosesMinutesAzimut
                                            If j = 3 Then g.FillEllipse(crr2O, New RectangleF(Xo, Yo, rmm, rmm))    ', @Cercles@CouleursRoses ', @CrayonsRosesMinutesAzimut
                                            If j = 4 Then g.FillEllipse(crr2J, New RectangleF(Xo, Yo, rmm, rmm))    ', @Cercles@CouleursRoses ', @CrayonsRosesMinutesAzimut
                                            If j = 5 Then g.FillEllipse(crr2V, New RectangleF(Xo, Yo, rmm, rmm))    ', @Cercles@CouleursRoses ', @CrayonsRosesMinutesAzimut
                                            If j = 6 Then g.FillEllipse(crr2C, New RectangleF(Xo, Yo, rmm, rmm))    ', @Cercles@CouleursRoses ', @CrayonsRosesMinutesAzimut
                                            If j = 7 Then g.FillEllipse(crr2B, New RectangleF(Xo, Yo, rmm, rmm))    ', @Cercles@CouleursRoses ', @CrayonsRosesMinutesAzimut
                                            If j = 8 Then g.FillEllipse(crr2R, New RectangleF(Xo, Yo, rmm, rmm))    ', @Cercles@CouleursRoses ', @CrayonsRosesMinutesAzimut
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                End If

                ''Cadran
                If flagBaCercles = True Then
                    ' Curve mode draws each of the seven series TA to TG as a polyline joining
                    ' consecutive points, instead of drawing circles. With i from 1 to upTA - 1,
                    ' segments run from point i - 1 to point i; for upTA = 4 that gives 0-1, 1-2
                    ' and 2-3, and element 4 is not used. With upTA of 1 or less, nothing is
                    ' drawn. There is no emptiness test, so every point in that range is joined.
                    For i = 1 To upTA - 1
                        '-origine
                        Do_ = TA(i - 1).x + (xoff)
                        dmm = TA(i - 1).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim pointlgHora1 = New PointF(Xo, Yo)
                        '---maxi
                        Do_ = TA(i).x + (xoff)
                        dmm = TA(i).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim pointlgHora2 = New PointF(Xo, Yo)
                        'Ligne horaire dans le Cadran
                        'Cadran
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(crDivisions, pointlgHora1, pointlgHora2)
                        ' The line colour follows the same rule as the circles: the 0.5 black pen
                        ' when an hour-system flag is on, the 0.5 red crTempRg in single-colour
                        ' mode, and otherwise the series' ramp colour, with TA taking the first.
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(crTempRg, pointlgHora1, pointlgHora2)
                            If flagColorVar = True And FlagHemiNord = True Then g.DrawLine(cr2R, pointlgHora1, pointlgHora2)
                            If flagColorVar = True And FlagHemiSud = True Then g.DrawLine(cr2rR, pointlgHora1, pointlgHora2)
                        End If
                    Next

                    ' TB takes the second ramp colour (cr2B in the north, cr2rB in the south);
                    ' otherwise it is identical to the TA loop.
                    For i = 1 To upTB - 1
                        '-origine
                        Do_ = TB(i - 1).x + (xoff)
                        dmm = TB(i - 1).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim pointlgHora1 = New PointF(Xo, Yo)
                        '---maxi
                        Do_ = TB(i).x + (xoff)
                        dmm = TB(i).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim pointlgHora2 = New PointF(Xo, Yo)
                        'Ligne horaire dans le Cadran
                        'Cadran
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(crDivisions, pointlgHora1, pointlgHora2)
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(crTempRg, pointlgHora1, pointlgHora2)
                            If flagColorVar = True And FlagHemiNord = True Then g.DrawLine(cr2B, pointlgHora1, pointlgHora2)
                            If flagColorVar = True And FlagHemiSud = True Then g.DrawLine(cr2rB, pointlgHora1, pointlgHora2)
                        End If
                    Next

                    ' TC takes the third ramp colour; the rest matches the TA loop.
                    For i = 1 To upTC - 1
                        '-origine
                        Do_ = TC(i - 1).x + (xoff)
                        dmm = TC(i - 1).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim pointlgHora1 = New PointF(Xo, Yo)
                        '---maxi
                        Do_ = TC(i).x + (xoff)
                        dmm = TC(i).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim pointlgHora2 = New PointF(Xo, Yo)
                        'Ligne horaire dans le Cadran
                        'Cadran
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(crDivisions, pointlgHora1, pointlgHora2)
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(crTempRg, pointlgHora1, pointlgHora2)
                            If flagColorVar = True And FlagHemiNord = True Then g.DrawLine(cr2C, pointlgHora1, pointlgHora2)
                            If flagColorVar = True And FlagHemiSud = True Then g.DrawLine(cr2rC, pointlgHora1, pointlgHora2)
                        End If
                    Next

                    ' TD takes the fourth ramp colour.
                    For i = 1 To upTD - 1
                        '-origine
                        Do_ = TD(i - 1).x + (xoff)
                        dmm = TD(i - 1).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim pointlgHora1 = New PointF(Xo, Yo)
                        '---maxi
                        Do_ = TD(i).x + (xoff)
                        dmm = TD(i).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim pointlgHora2 = New PointF(Xo, Yo)
                        'Ligne horaire dans le Cadran
                        'Cadran
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(crDivisions, pointlgHora1, pointlgHora2)
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(crTempRg, pointlgHora1, pointlgHora2)
                            If flagColorVar = True And FlagHemiNord = True Then g.DrawLine(cr2V, pointlgHora1, pointlgHora2)
                            If flagColorVar = True And FlagHemiSud = True Then g.DrawLine(cr2rV, pointlgHora1, pointlgHora2)
                        End If
                    Next

                    ' TE takes the fifth ramp colour.
                    For i = 1 To upTE - 1
                        '-origine
                        Do_ = TE(i - 1).x + (xoff)
                        dmm = TE(i - 1).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim pointlgHora1 = New PointF(Xo, Yo)
                        '---maxi
                        Do_ = TE(i).x + (xoff)
                        dmm = TE(i).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim pointlgHora2 = New PointF(Xo, Yo)
                        'Ligne horaire dans le Cadran
                        'Cadran
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(crDivisions, pointlgHora1, pointlgHora2)
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(crTempRg, pointlgHora1, pointlgHora2)
                            If flagColorVar = True And FlagHemiNord = True Then g.DrawLine(cr2J, pointlgHora1, pointlgHora2)
                            If flagColorVar = True And FlagHemiSud = True Then g.DrawLine(cr2rJ, pointlgHora1, pointlgHora2)
                        End If
                    Next

                    ' TF takes the sixth ramp colour.
                    For i = 1 To upTF - 1
                        '-origine
                        Do_ = TF(i - 1).x + (xoff)
                        dmm = TF(i - 1).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim pointlgHora1 = New PointF(Xo, Yo)
                        '---maxi
                        Do_ = TF(i).x + (xoff)
                        dmm = TF(i).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim pointlgHora2 = New PointF(Xo, Yo)
                        'Ligne horaire dans le Cadran
                        'Cadran
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(crDivisions, pointlgHora1, pointlgHora2)
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(crTempRg, pointlgHora1, pointlgHora2)
                            If flagColorVar = True And FlagHemiNord = True Then g.DrawLine(cr2O, pointlgHora1, pointlgHora2)
                            If flagColorVar = True And FlagHemiSud = True Then g.DrawLine(cr2rO, pointlgHora1, pointlgHora2)
                        End If
                    Next

                    ' TG takes the last ramp colour: pure red in the north and pure blue in the
                    ' south.
                    For i = 1 To upTG - 1
                        '-origine
                        Do_ = TG(i - 1).x + (xoff)
                        dmm = TG(i - 1).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim pointlgHora1 = New PointF(Xo, Yo)
                        '---maxi
                        Do_ = TG(i).x + (xoff)
                        dmm = TG(i).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim pointlgHora2 = New PointF(Xo, Yo)
                        'Ligne horaire dans le Cadran
                        'Cadran
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(crDivisions, pointlgHora1, pointlgHora2)
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(crTempRg, pointlgHora1, pointlgHora2)
                            If flagColorVar = True And FlagHemiNord = True Then g.DrawLine(cr2G, pointlgHora1, pointlgHora2)
                            If flagColorVar = True And FlagHemiSud = True Then g.DrawLine(cr2rG, pointlgHora1, pointlgHora2)
                        End If
                    Next
                End If
            End If
        End If

        'Affichage des lignes HORAIRES
        For iiO = 0 To upHeureXY

            ' Hour lines are drawn for every entry from 0 to upHeureXY, with no flag or emptiness
            ' check, so each entry in that range must hold usable points and a label.
            nblig = Len(HeureXY(iiO).Heure)                                                         ' nombre de caractère dans la chaine de texte à afficher
            ' Because the vertical label runs downward from its start, LnHor moves that start up
            ' by 7 units per character; a 5-character label, for example, starts 35 units above
            ' the anchor. The column is also shifted 20 units left when the string is drawn.
            LnHor = -(nblig * 7)

            '---Point 1 
            Do_ = HeureXY(iiO).x1 + (xoff)
            dmm = HeureXY(iiO).y1 + (yoff)
            Xmm = Do_ * A4
            Ymm = dmm * (-A4)
            Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
            Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
            Dim pointlgHora1 = New PointF(Xo, Yo)
            '---Point 2 
            Do_ = HeureXY(iiO).x2 + (xoff)
            dmm = HeureXY(iiO).y2 + (yoff)
            Xmm = Do_ * A4
            Ymm = dmm * (-A4)
            Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
            Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
            Dim pointlgHora2 = New PointF(Xo, Yo)
            'Dessiner la ligne 
            g.DrawLine(crDemiDiv, pointlgHora1, pointlgHora2)

            '---Point 3 placer le Texte des heures 
            Do_ = HeureXY(iiO).x3 + (xoff)
            ' The label anchor is a third point (x3, y3), separate from the two ends of the line.
            dmm = HeureXY(iiO).y3 + (yoff)
            Xmm = Do_ * A4
            Ymm = dmm * (-A4)
            Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
            Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo

            llXo = Xo
            llYo = Yo

            'Afficher les heures sur les cadrans
            g.DrawString(HeureXY(iiO).Heure, New Font("Arial", 12), Brushes.Black, llXo - 20, llYo + LnHor, pa)

        Next

        'Affichage des pointillés horaires temporaires       '@2018DhT
        If flagHeuresTemporaires = True Then

            ' RécupLat is converted from radians with 180 / PI and split at 58 degrees. At 58 or
            ' below, each hour is one straight line between two points; above 58, each hour is a
            ' path through many points. The test uses the signed value, so any negative latitude
            ' takes this first branch.
            If RécupLat * (180 / PI) <= 58 Then
                'Calcul de la caractéristique du point
                'Points horaires
                For i = 0 To 12
                    '---Point 1 
                    Do_ = HTempo(i, 0).x1 + (xoff)
                    ' Thirteen lines are drawn, for i = 0 to 12. Each runs from (x1, y1) of column
                    ' 0 to (x2, y2) of column 1, so the start and end are read from different
                    ' fields in different columns.
                    dmm = HTempo(i, 0).y1 + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                    x1 = Xo
                    y1 = Yo
                    Dim ptDbHor1 = New PointF(Xo, Yo)
                    '---Point 2 
                    Do_ = HTempo(i, 1).x2 + (xoff)
                    dmm = HTempo(i, 1).y2 + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                    x1 = (x1 + Xo) / 2
                    y1 = (y1 + Yo) / 2
                    Dim ptDbHor2 = New PointF(Xo, Yo)
                    'Dessiner la ligne 
                    g.DrawLine(crTempOr, ptDbHor1, ptDbHor2)
                Next

                'Affichage indicatif des heures temporaires        '@2018DhT
                For i = 0 To 12
                    ' The label position comes from Nx and Ny of column 1 and the text from NH of
                    ' column 0, drawn 15 units left of the point in orange.
                    Do_ = HTempo(i, 1).Nx + (xoff)
                    dmm = HTempo(i, 1).Ny + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                    x1 = Xo
                    y1 = Yo
                    g.DrawString(HTempo(i, 0).NH, New Font("Arial", 8), Brushes.Orange, New PointF(x1 - 15, y1), pa)
                Next

            End If

            ' Above 58 degrees, each hour is a path through entries in columns 0 to 188. The flags
            ' below choose how entries are joined, and more than one joining pass can run for the
            ' same page.
            If RécupLat * (180 / PI) > 58 Then

                ' With flagMatinSoir False, the path is continuous from column 0: segment j joins
                ' j - 1 to j, and the walk stops at the first j whose NH compares equal to
                ' Nothing. Example: NH set on columns 1 to 40 and unset on 41 draws segments 0-1
                ' through 39-40. Only x1 and y1 are read for both ends.
                If flagMatinSoir = False Then
                    'Calcul de la caractéristique du point
                    'Points horaires
                    For i = 0 To 12
                        For j = 1 To 188
                            If HTempo(i, j).NH = Nothing Then Exit For                      ' les heures ne sont pas parfaitement alignées alors...'2018-02-17

                            '---Point 1 
                            Do_ = HTempo(i, j - 1).x1 + (xoff)
                            dmm = HTempo(i, j - 1).y1 + (yoff)
                            Xmm = Do_ * A4
                            Ymm = dmm * (-A4)
                            Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                            Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                            x1 = Xo
                            y1 = Yo
                            Dim ptDbHor1 = New PointF(Xo, Yo)                               ', Données: $ la plaque, Décl -> ptDbHor1
                            '---Point 2 
                            Do_ = HTempo(i, j).x1 + (xoff)
                            dmm = HTempo(i, j).y1 + (yoff)
                            Xmm = Do_ * A4
                            Ymm = dmm * (-A4)
                            Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                            Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                            x1 = (x1 + Xo) / 2
                            y1 = (y1 + Yo) / 2
                            Dim ptDbHor2 = New PointF(Xo, Yo)
                            'Dessiner la ligne 
                            g.DrawLine(crTempOr, ptDbHor1, ptDbHor2)
                        Next
                    Next
                End If

                'Affichage des pointillés horaires temporaires '@2018DhT
                If flagMatinSoir = True Then
                    ' With flagMatinSoir True, the walk does not stop at gaps. Each column j from
                    ' 1 to 187 whose NH is set starts a segment to column j + 1, so separate runs
                    ' of set entries are each drawn, and column 0 is never a start point. The end
                    ' column is not tested, so the last set entry of a run is still joined to the
                    ' entry after it, and the final segment can end at column 188.
                    For i = 0 To 12
                        'Calcul de la caractéristique du point
                        'Points horaires
                        For j = 1 To 187
                            If HTempo(i, j).NH <> Nothing Then
                                '---Point 1 
                                Do_ = HTempo(i, j).x1 + (xoff)
                                dmm = HTempo(i, j).y1 + (yoff)
                                Xmm = Do_ * A4
                                Ymm = dmm * (-A4)
                                Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                                Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                                x1 = Xo
                                y1 = Yo
                                Dim ptDbHor1 = New PointF(Xo, Yo)
                                '---Point 2 
                                Do_ = HTempo(i, j + 1).x1 + (xoff)
                                dmm = HTempo(i, j + 1).y1 + (yoff)
                                Xmm = Do_ * A4
                                Ymm = dmm * (-A4)
                                Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                                Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                                x1 = (x1 + Xo) / 2
                                y1 = (y1 + Yo) / 2
                                Dim ptDbHor2 = New PointF(Xo, Yo)
                                'Dessiner la ligne 
                                g.DrawLine(crTempOr, ptDbHor1, ptDbHor2)
                            End If
                        Next
                    Next
                End If

                'Affichage des pointillés horaires temporaires '@2018DhT
                If flagSeptentrional = True Or flagAustral = True Then
                    ' The same joining pass runs again when flagSeptentrional or flagAustral is
                    ' True, whatever flagMatinSoir holds.
                    For i = 0 To 12
                        'Calcul de la caractéristique du point
                        'Points horaires
                        For j = 1 To 187
                            If HTempo(i, j).NH <> Nothing Then
                                '---Point 1 
                                Do_ = HTempo(i, j).x1 + (xoff)
                                dmm = HTempo(i, j).y1 + (yoff)
                                Xmm = Do_ * A4
                                Ymm = dmm * (-A4)
                                Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                                Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                                x1 = Xo
                                y1 = Yo
                                Dim ptDbHor1 = New PointF(Xo, Yo)
                                '---Point 2 
                                Do_ = HTempo(i, j + 1).x1 + (xoff)
                                dmm = HTempo(i, j + 1).y1 + (yoff)
                                Xmm = Do_ * A4
                                Ymm = dmm * (-A4)
                                Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                                Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                                x1 = (x1 + Xo) / 2
                                y1 = (y1 + Yo) / 2
                                Dim ptDbHor2 = New PointF(Xo, Yo)
                                'Dessiner la ligne 
                                g.DrawLine(crTempOr, ptDbHor1, ptDbHor2)
                            End If
                        Next
                    Next
                End If

                'Affichage indicatif des heures temporaires '@2018DhT
                For i = 0 To 12
                    ' This label pass runs whatever the joining flags are. Each hour gets its main
                    ' label, TabHTL(i, 188).heure, at the Nx and Ny of column 188 in 9-point type,
                    ' followed by smaller labels at the end of each run inside the path.
                    Do_ = HTempo(i, 188).Nx + (xoff)
                    dmm = HTempo(i, 188).Ny + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                    x1 = Xo
                    y1 = Yo
                    g.DrawString(TabHTL(i, 188).heure, New Font("Arial", 9), Brushes.Orange, New PointF(x1 - 15, y1), pa)

                    ' A run ends where column j is set and j + 1 is not, and its last entry gets
                    ' the 8-point NH label. Example: set columns 1 to 40 and 95 to 130 give labels
                    ' at 40 and 130. A run still set at column 188 gets no end label from this
                    ' loop.
                    For j = 1 To 187
                        If HTempo(i, j).NH <> Nothing And HTempo(i, j + 1).NH = Nothing Then
                            Do_ = HTempo(i, j).Nx + (xoff)
                            dmm = HTempo(i, j).Ny + (yoff)
                            Xmm = Do_ * A4
                            Ymm = dmm * (-A4)
                            Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                            Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                            x1 = Xo
                            y1 = Yo
                            g.DrawString(HTempo(i, j).NH, New Font("Arial", 8), Brushes.Orange, New PointF(x1 - 15, y1), pa)
                        End If
                    Next
                Next

            End If

        End If

        'affichage ligne horaire Babylonique
        If flagHeuresBabyloniques = True Then

            ' Twenty-six lines are drawn, for index 0 to 25. Each runs from (x1, y1) of column 0
            ' to (x2, y2) of column 1 in the thin turquoise pen.
            For i = 0 To 25
                '---Point 1 
                Do_ = HBabylo(i, 0).x1 + (xoff)
                dmm = HBabylo(i, 0).y1 + (yoff)
                Xmm = Do_ * A4
                Ymm = dmm * (-A4)
                Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                llX1 = Xo
                llY1 = Yo
                Dim pBabylo1 = New PointF(Xo, Yo)
                '---Point 2 
                Do_ = HBabylo(i, 1).x2 + (xoff)
                dmm = HBabylo(i, 1).y2 + (yoff)
                Xmm = Do_ * A4
                Ymm = dmm * (-A4)
                Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                llX1 = (llX1 + Xo) / 2
                llY1 = (llY1 + Yo) / 2
                Dim pBabylo2 = New PointF(Xo, Yo)
                'Dessiner la ligne 
                g.DrawLine(crBaItaliq1, pBabylo1, pBabylo2)
            Next

            'Affichage indicatif des lignes horaires Babyloniques
            For i = 0 To 24
                ' Labels are drawn only for index 0 to 24, so the line at index 25 has none. Each
                ' label uses column 0's Nx, Ny and NH and is placed 15 units left of the point.
                Do_ = HBabylo(i, 0).Nx + (xoff)
                dmm = HBabylo(i, 0).Ny + (yoff)
                Xmm = Do_ * A4
                Ymm = dmm * (-A4)
                Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                llX1 = Xo
                llY1 = Yo
                g.DrawString(HBabylo(i, 0).NH, New Font("Arial", 8), Brushes.Turquoise, New PointF(llX1 - 15, llY1), pa)
            Next
        End If

        'Affichage ligne horaire Italique '@2018DhT
        If flagHeuresItaliques = True Then

            ' This block has the same layout as the HBabylo block, using the HItaliq table and the
            ' magenta pen: 26 lines, index 0 to 25.
            For i = 0 To 25
                '---Point 1 
                Do_ = HItaliq(i, 0).x1 + (xoff)
                dmm = HItaliq(i, 0).y1 + (yoff)
                Xmm = Do_ * A4
                Ymm = dmm * (-A4)
                Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                llX2 = Xo
                llY2 = Yo
                Dim pItaliq1 = New PointF(Xo, Yo)
                '---Point 2 
                Do_ = HItaliq(i, 1).x2 + (xoff)
                dmm = HItaliq(i, 1).y2 + (yoff)
                Xmm = Do_ * A4
                Ymm = dmm * (-A4)
                Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                llX2 = (llX2 + Xo) / 2
                llY2 = (llY2 + Yo) / 2
                Dim pItaliq2 = New PointF(Xo, Yo)
                'Dessiner la ligne 
                g.DrawLine(crTempMg, pItaliq1, pItaliq2)
            Next

            'Affichage indicatif des lignes horaires italiques
            For i = 0 To 24
                ' As with HBabylo, labels stop at index 24, leaving index 25 unlabelled.
                Do_ = HItaliq(i, 0).Nx + (xoff)
                dmm = HItaliq(i, 0).Ny + (yoff)
                Xmm = Do_ * A4
                Ymm = dmm * (-A4)
                Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                llX2 = Xo
                llY2 = Yo
                g.DrawString(HItaliq(i, 0).NH, New Font("Arial", 8), Brushes.Magenta, New PointF(llX2 - 15, llY2), pa)
            Next
        End If

        Dim clang As Single = Len("0/00")

        'Affichage de la ligne Heure Legal Hiver-printemps et été-automne
        If flagFocusLégal = True Then
            'Hiver et Printemps
            If flagLégalHiverPrintemps = False And flagLégalEtéAutomne = False Then
                ' In the default legal-time view, with neither season flag set, both the LgHP and
                ' lgEA curves are drawn, with both sets of date markers and the heading without a
                ' season prefix. Segments join i to i + 1 for i from 1 to upLgHP - 1, so index 0
                ' is not used and the last segment ends at index upLgHP.
                For i = 1 To upLgHP - 1
                    ' A y of exactly 0 at either end drops that segment, so a zero y acts as a
                    ' break in the curve. A point lying exactly on model y = 0 breaks it the same
                    ' way.
                    If LgHP(i).y <> 0 And LgHP(i + 1).y <> 0 Then
                        l2R = LgHP(i).r
                        l2V = LgHP(i).v
                        l2B = LgHP(i).b

                        ' Each segment gets its own 3-unit pen coloured from its start point's r,
                        ' v and b, so the colour can change from one segment to the next along the
                        ' curve.
                        Dim crLgHP0 As New Pen(Color.FromArgb(l2R, l2V, l2B), 3.0F)         'Ajouté pour les couleurs RVB---------

                        '---Point Lg-HP 1
                        Do_ = LgHP(i).x + (xoff)
                        dmm = LgHP(i).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim ptLgHP1 = New PointF(Xo, Yo)
                        '---Point LG-HP 2
                        Do_ = LgHP(i + 1).x + (xoff)
                        dmm = LgHP(i + 1).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim ptLgHP2 = New PointF(Xo, Yo)
                        'Dessiner la ligne 
                        g.DrawLine(crLgHP0, ptLgHP1, ptLgHP2)
                    End If
                Next
                'Eté et Automne
                For i = 1 To upLgEA - 1
                    ' The second curve follows the same rules with lgEA, indexes 1 to upLgEA, and
                    ' the same zero-y breaks.
                    If lgEA(i).y <> 0 And lgEA(i + 1).y <> 0 Then
                        l2R = lgEA(i).r
                        l2V = lgEA(i).v
                        l2B = lgEA(i).b

                        Dim crLgHP0 As New Pen(Color.FromArgb(l2R, l2V, l2B), 3.0F)         'Ajouté pour les couleurs RVB---------

                        '---Point Lg-EA 1
                        Do_ = lgEA(i).x + (xoff)
                        dmm = lgEA(i).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim ptLgEA1 = New PointF(Xo, Yo)
                        '---Point LG-EA 2
                        Do_ = lgEA(i + 1).x + (xoff)
                        dmm = lgEA(i + 1).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim ptLgEA2 = New PointF(Xo, Yo)
                        'Dessiner la ligne 
                        g.DrawLine(crLgHP0, ptLgEA1, ptLgEA2)
                    End If
                Next

                ' Six date markers are drawn, indexes 1 to 6 of DCHlegHP, and index 0 is not read.
                ' An mp of 1 or 2 places the text d half a line height left of the point and three
                ' line heights above it. Any other mp draws the circle but no text.
                For i = 1 To 6
                    '---Point 1 
                    Do_ = DCHlegHP(i).x + (xoff)
                    dmm = DCHlegHP(i).y + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo

                    If DCHlegHP(i).mp = 1 Then g.DrawString(DCHlegHP(i).d, New Font("Arial", 8), Brushes.Black, New PointF(Xo - CSng(szChar * 0.5), Yo - (szChar * 3)), pa)
                    If DCHlegHP(i).mp = 2 Then g.DrawString(DCHlegHP(i).d, New Font("Arial", 8), Brushes.Black, New PointF(Xo - CSng(szChar * 0.5), Yo - (szChar * 3)), pa)

                    '---Point 2
                    Do_ = DCHlegHP(i).x + (xoff)
                    dmm = DCHlegHP(i).y + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                    ' The marker circle uses 4 units, with its corner rather than its centre on
                    ' the point. Roo combines both sides through the -PI/2 rotation: 4 *
                    ' cos(-PI/2) + 4 * sin(-PI/2) is about 0 - 4 = -4. The rectangle is therefore
                    ' passed with a width of about -4 and a height of 4.
                    rmm = 4
                    Roo = rmm
                    Doo = rmm
                    Roo = Roo * Cos(-PI / 2) + Doo * Sin(-PI / 2)
                    Doo = Doo

                    Dim ellipse3 As RectangleF = New RectangleF(Xo, Yo, Roo, Doo)
                    g.DrawEllipse(crDemiDiv, ellipse3)                                  ', Données: cadran NB Bea
                Next

                For i = 1 To 6
                    '---Point 1 
                    Do_ = DCHlegEA(i).x + (xoff)
                    dmm = DCHlegEA(i).y + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo

                    ' The DCHlegEA markers differ from DCHlegHP only here. An mp of 1 starts the
                    ' text at the point's own height, running down from it, while an mp of 2
                    ' places it three line heights above, as for the other curve.
                    If DCHlegEA(i).mp = 1 Then g.DrawString(DCHlegEA(i).d, New Font("Arial", 8), Brushes.Black, New PointF(Xo - CSng(szChar * 0.5), Yo), pa)
                    If DCHlegEA(i).mp = 2 Then g.DrawString(DCHlegEA(i).d, New Font("Arial", 8), Brushes.Black, New PointF(Xo - CSng(szChar * 0.5), Yo - (szChar * 3)), pa)

                    '---Point 2
                    Do_ = DCHlegEA(i).x + (xoff)
                    dmm = DCHlegEA(i).y + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                    rmm = 4
                    Roo = rmm
                    Doo = rmm
                    Roo = Roo * Cos(-PI / 2) + Doo * Sin(-PI / 2)
                    Doo = Doo

                    Dim ellipse3 As RectangleF = New RectangleF(Xo, Yo, Roo, Doo)
                    g.DrawEllipse(crDemiDiv, ellipse3)                                  ', Données: cadran NB Bea
                Next

                'Affichage de l'heure légale
                If Math.Abs(Longitude) <= (PI / 180 * 10) And Math.Abs(Longitude) <> 0 Then
                    ' The heading depends on Longitude, compared in radians with 10 degrees. A
                    ' magnitude above 0 and up to 10 degrees prints the Temps Universel wording;
                    ' exactly 0, or above 10 degrees, prints the Heure moyenne locale wording. For
                    ' any ordinary value exactly one of the three tests passes, and the text goes
                    ' in the header column at Rayon minus 6 line heights.
                    g.DrawString("Heure en Temps Universel:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, Rayon - (szChar * 6), szChar * 2, pa)
                End If

                'Affichage de l'heure légale
                If Math.Abs(Longitude) <= (PI / 180 * 10) And Math.Abs(Longitude) = 0 Then
                    g.DrawString("Heure moyenne locale:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, Rayon - (szChar * 6), szChar * 2, pa)
                End If

                ' This is the third case of the same choice: beyond 10 degrees either way, the
                ' local mean time wording is used.
                If Math.Abs(Longitude) > (PI / 180 * 10) Then
                    g.DrawString("Heure moyenne locale:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, Rayon - (szChar * 6), szChar * 2, pa)
                End If

            End If

            'Hiver et Printemps
            If flagLégalHiverPrintemps = True Then
                ' With flagLégalHiverPrintemps set, only the LgHP curve and its markers are drawn,
                ' using the same segment and colour rules as the default view, and the heading
                ' starts with "Hiver et printemps _".
                For i = 1 To upLgHP - 1
                    If LgHP(i).y <> 0 And LgHP(i + 1).y <> 0 Then
                        l2R = LgHP(i).r
                        l2V = LgHP(i).v
                        l2B = LgHP(i).b

                        Dim crLgHP0 As New Pen(Color.FromArgb(l2R, l2V, l2B), 3.0F)         'Ajouté pour les couleurs RVB---------

                        '---Point Lg-HP 1
                        Do_ = LgHP(i).x + (xoff)
                        dmm = LgHP(i).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim ptLgHP1 = New PointF(Xo, Yo)
                        '---Point LG-HP 2
                        Do_ = LgHP(i + 1).x + (xoff)
                        dmm = LgHP(i + 1).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim ptLgHP2 = New PointF(Xo, Yo)
                        'Dessiner la ligne 
                        g.DrawLine(crLgHP0, ptLgHP1, ptLgHP2)
                    End If
                Next

                For i = 1 To 6
                    '---Point 1 
                    Do_ = DCHlegHP(i).x + (xoff)
                    dmm = DCHlegHP(i).y + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                    ' In this view the date text sits on the point itself, with no offset and
                    ' whatever mp holds, and the 4-unit circle is then drawn with its corner at
                    ' the same spot.
                    g.DrawString(DCHlegHP(i).d, New Font("Arial", 8), Brushes.Black, New PointF(Xo, Yo), pa)
                    '---Point 2
                    Do_ = DCHlegHP(i).x + (xoff)
                    dmm = DCHlegHP(i).y + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                    rmm = 4
                    Roo = rmm
                    Doo = rmm
                    Roo = Roo * Cos(-PI / 2) + Doo * Sin(-PI / 2)
                    Doo = Doo

                    Dim ellipse3 As RectangleF = New RectangleF(Xo, Yo, Roo, Doo)
                    g.DrawEllipse(crDemiDiv, ellipse3)                                  ', Données: cadran NB Bea
                Next
                'Affichage de l'heure légale
                If Math.Abs(Longitude) <= (PI / 180 * 10) And Math.Abs(Longitude) <> 0 Then
                    ' This is the same three-way Longitude choice as the default view, now with
                    ' the season prefix, in the same header column.
                    g.DrawString("Hiver et printemps _ Heure en Temps Universel:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, Rayon - (szChar * 6), szChar * 2, pa)
                End If
                'Affichage de l'heure légale
                If Math.Abs(Longitude) <= (PI / 180 * 10) And Math.Abs(Longitude) = 0 Then
                    g.DrawString("Hiver et printemps _ Heure moyenne locale:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, Rayon - (szChar * 6), szChar * 2, pa)
                End If

                If Math.Abs(Longitude) > (PI / 180 * 10) Then
                    g.DrawString("Hiver et printemps _ Heure moyenne locale:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, Rayon - (szChar * 6), szChar * 2, pa)
                End If
            End If

            'Eté et Automne
            If flagLégalEtéAutomne = True Then
                ' flagLégalEtéAutomne draws only the lgEA curve and its markers. It is tested
                ' separately from the winter-spring flag, so setting both runs both blocks.
                For i = 1 To upLgEA - 1
                    If lgEA(i).y <> 0 And lgEA(i + 1).y <> 0 Then
                        l2R = lgEA(i).r
                        l2V = lgEA(i).v
                        l2B = lgEA(i).b

                        Dim crLgHP0 As New Pen(Color.FromArgb(l2R, l2V, l2B), 3.0F)         'Ajouté pour les couleurs RVB---------

                        '---Point Lg-HP 1
                        Do_ = lgEA(i).x + (xoff)
                        dmm = lgEA(i).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim ptLgHP1 = New PointF(Xo, Yo)
                        '---Point LG-HP 2
                        Do_ = lgEA(i + 1).x + (xoff)
                        dmm = lgEA(i + 1).y + (yoff)
                        Xmm = Do_ * A4
                        Ymm = dmm * (-A4)
                        Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                        Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                        Dim ptLgHP2 = New PointF(Xo, Yo)
                        'Dessiner la ligne 
                        g.DrawLine(crLgHP0, ptLgHP1, ptLgHP2)
                    End If
                Next

                For i = 1 To 6
                    '---Point 1 
                    Do_ = DCHlegEA(i).x + (xoff)
                    dmm = DCHlegEA(i).y + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                    ' As in the winter-spring view, the text is placed on the point whatever mp
                    ' holds.
                    g.DrawString(DCHlegEA(i).d, New Font("Arial", 8), Brushes.Black, New PointF(Xo, Yo), pa)
                    '---Point 2
                    Do_ = DCHlegEA(i).x + (xoff)
                    dmm = DCHlegEA(i).y + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                    rmm = 4
                    Roo = rmm
                    Doo = rmm
                    Roo = Roo * Cos(-PI / 2) + Doo * Sin(-PI / 2)
                    Doo = Doo

                    Dim ellipse3 As RectangleF = New RectangleF(Xo, Yo, Roo, Doo)
                    g.DrawEllipse(crDemiDiv, ellipse3)                                  ', Données: cadran NB Bea
                Next
                'Affichage de l'heure légale
                If Math.Abs(Longitude) <= (PI / 180 * 10) And Math.Abs(Longitude) <> 0 Then
                    g.DrawString("Eté et automne _ Heure en Temps Universel:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, Rayon - (szChar * 6), szChar * 2, pa)
                End If
                'Affichage de l'heure légale
                If Math.Abs(Longitude) <= (PI / 180 * 10) And Math.Abs(Longitude) = 0 Then
                    g.DrawString("Eté et automne _ Heure moyenne locale:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, Rayon - (szChar * 6), szChar * 2, pa)
                End If

                If Math.Abs(Longitude) > (PI / 180 * 10) Then
                    g.DrawString("Eté et automne _ Heure moyenne locale:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, Rayon - (szChar * 6), szChar * 2, pa)
                End If
            End If

        End If


        'Tracé du cadre de dessin des anniversaires

        If flagAnniversaireOK = True And FlagEffacerAnniversaire = False Then
            'Afficher zones surlignées
            For i = 0 To upDCAni
                ' Anniversary squares are drawn only when flagAnniversaireOK is True and
                ' FlagEffacerAnniversaire is False. Rows 0 to upDCAni are visited, and a row whose
                ' column 0 r is 0 is skipped; column 0 supplies the size and column 1 the
                ' position.
                If DCAni(i, 0).r <> 0 Then
                    '---origine
                    Do_ = DCAni(i, 1).xo + (xoff)
                    dmm = DCAni(i, 1).yo + (yoff)
                    Xmm = Do_ * A4
                    Ymm = dmm * (-A4)
                    Xo = CSng(Xmm * Cos(-PI / 2) + Ymm * Sin(-PI / 2)) + Xoo
                    Yo = CSng(-Xmm * Sin(-PI / 2) + Ymm * Cos(-PI / 2)) + Yoo
                    ' Size handling matches the circles: sizes 8, 12 and 16 centre the square. Any
                    ' other size keeps the previous rmm, which is 4 if the legal-time markers were
                    ' drawn earlier on this page.
                    Roo = DCAni(i, 0).ro
                    Doo = DCAni(i, 0).ro

                    If Roo = 8 Then
                        rmm = Roo
                        Xo = Xo - 4
                        Yo = Yo - 4
                    End If
                    If Roo = 12 Then
                        rmm = Roo
                        Xo = Xo - 6
                        Yo = Yo - 6
                    End If
                    If Roo = 16 Then
                        rmm = Roo
                        Xo = Xo - 8
                        Yo = Yo - 8
                    End If

                    ' Rectangle takes Integer arguments, so the Single values are narrowed by
                    ' rounding to the nearest integer, with ties going to even. This compiles only
                    ' with Option Strict Off, and the square may sit up to half a unit away from
                    ' the centred position.
                    Dim myRectangle As New Rectangle(Xo, Yo, rmm, rmm)

                    ' Only the outline is drawn, in the thin DodgerBlue pen, so whatever lies
                    ' underneath stays visible inside the square.
                    g.DrawRectangle(crBaByl1, myRectangle)


                End If
            Next
        End If
        '-----------------------------
        ' After the page is drawn, focus and the form are brought back, so the dial window stays
        ' in front once the print is done.
        picFocus.Focus()
        Me.BringToFront()

    End Sub

#End Region

End Class
