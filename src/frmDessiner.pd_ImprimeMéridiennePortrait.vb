' Prints one portrait page of a sundial plan titled as a mean-time meridian, drawn from curves,
' points, bounds and flags that other code has already stored in class-level fields. Every world
' point goes through the same transform, page X = X * A4 + BaseGnMm and page Y = -Y * A4 + BaseA4,
' which fits the figure's height between a five-line header band and an eleven-line bottom band,
' centres it horizontally and makes world Y point up. The flags choose the layers: a noon line,
' hour lines with date marks or date curves, minute lines with their curves, the
' flagHeuresTemporaires, flagHeuresBabyloniques and flagHeuresItaliques hour layers, the focused
' meridian and anniversary marks. The handler writes the shared fields A4, HrX and HrY, may clear
' flagBaMéridien, and ends by handing focus back to the meridian picture.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Drawing.Drawing2D
Partial Public Class frmDessiner
#Disable Warning IDE1006 ' Styles d'affectation de noms
    Inherits System.Windows.Forms.Form
#Enable Warning IDE1006 ' Styles d'affectation de noms

    ''' <summary>
    ''' Draws the whole sheet into ev.Graphics for one PrintPage event. HasMorePages is never set,
    ''' so it keeps its default of false and printing ends after this page. Every array, bound
    ''' (minX, maxX, minY, maxY, YcadMin, YcadMax, YMMin) and flag is read as it stands, so it must
    ''' be filled before printing starts; nothing here recomputes it.
    ''' </summary>
    Private Sub pd_ImprimeMéridiennePortrait(sender As Object, ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim g As Graphics = ev.Graphics
        Dim i As Integer
        Dim t As Integer
        Dim ii As Integer
        ' These scratch coordinates are shared by every section below. Each section must assign X,
        ' Y, Xo and Yo (or X1 and Y1) before it applies the page transform.
        Dim X As Single
        Dim Y As Single
        Dim X1 As Single
        Dim Y1 As Single
        Dim Xo As Single
        Dim Yo As Single

        ' Colour channels read from each MHP or MEA point to build that segment's pen.
        Dim R1 As Integer
        Dim v1 As Integer
        Dim b1 As Integer

        'Crayon Polaris
        Dim PenD As New Pen(Color.FromArgb(0, 0, 255), 1!)
        'Crayon Vega
        Dim PenE As New Pen(Color.FromArgb(59, 175, 255), 1!)
        'Crayon Sirius
        Dim PenF As New Pen(Color.FromArgb(116, 255, 226), 1!)
        'Crayon Capella
        Dim PenG As New Pen(Color.FromArgb(168, 255, 173), 1!)
        'Crayon Arcturus
        Dim PenH As New Pen(Color.FromArgb(225, 255, 114), 1!)
        'Crayon Aldébaran
        Dim PenI As New Pen(Color.FromArgb(255, 166, 56), 1!)
        'Crayon Bételgeuse
        Dim PenJ As New Pen(Color.FromArgb(255, 0, 0), 1!)

        'Pinceau Polaris
        Dim brushD As New SolidBrush(Color.FromArgb(0, 0, 255))
        'Pinceau Vega
        Dim brushE As New SolidBrush(Color.FromArgb(59, 175, 255))
        'Pinceau Sirius
        Dim brushF As New SolidBrush(Color.FromArgb(116, 255, 226))
        'Pinceau Capella
        Dim brushG As New SolidBrush(Color.FromArgb(168, 255, 173))
        'Pinceau Arcturus
        Dim brushH As New SolidBrush(Color.FromArgb(225, 255, 114))
        'Pinceau Aldébaran
        Dim brushI As New SolidBrush(Color.FromArgb(255, 166, 56))
        'Pinceau Bételgeuse
        Dim brushJ As New SolidBrush(Color.FromArgb(255, 0, 0))
        'Pen Sud
        Dim PenS As Pen
        ' The south pens and the south-only brushes start here. Each south outline pen (PenS, then
        ' PenE1 to PenJ1) is the matching north colour with its red and blue channels exchanged.
        ' For example, PenE (59,175,255) becomes PenE1 (255,175,59), and PenD blue becomes PenS
        ' red.
        PenS = New Pen(Color.FromArgb(255, 0, 0), 1!)
        'Crayon Vega
        Dim PenE1 As New Pen(Color.FromArgb(255, 175, 59), 1!)
        'Crayon Sirius
        Dim PenF1 As New Pen(Color.FromArgb(226, 255, 116), 1!)
        'Crayon Capella
        Dim PenG1 As New Pen(Color.FromArgb(173, 255, 168), 1!)
        'Crayon Arcturus
        Dim PenH1 As New Pen(Color.FromArgb(114, 255, 225), 1!)
        'Crayon Aldébaran
        Dim PenI1 As New Pen(Color.FromArgb(56, 166, 255), 1!)
        'Crayon Bételgeuse
        Dim PenJ1 As New Pen(Color.FromArgb(0, 0, 255), 1!)

        'Pinceau Vega
        Dim brushE1 As New SolidBrush(Color.FromArgb(0, 0, 255))
        'Pinceau Sirius
        Dim brushF1 As New SolidBrush(Color.FromArgb(59, 175, 255))
        'Pinceau Capella
        Dim brushG1 As New SolidBrush(Color.FromArgb(116, 255, 226))
        'Pinceau Arcturus
        Dim brushH1 As New SolidBrush(Color.FromArgb(168, 255, 173))
        'Pinceau Aldébaran
        Dim brushI1 As New SolidBrush(Color.FromArgb(225, 255, 114))
        'Pinceau Bételgeuse
        Dim brushJ1 As New SolidBrush(Color.FromArgb(255, 166, 56))
        'Pinceau Sud
        Dim brushS1 As SolidBrush
        ' brushE1 to brushJ1 hold the north brush colours shifted by one: brushE1 is the brushD
        ' blue and brushJ1 is the brushI orange. Used with brushS1 in the order S1, J1, I1 … E1
        ' for columns 2 to 8, they paint the north palette in reverse, red first and blue last.
        brushS1 = New SolidBrush(Color.FromArgb(255, 0, 0))

        ' Gray pens chosen by a minute line's ep weight: 1 gives a 0.5-unit pen, 2 a 1-unit pen
        ' and 3 a 2-unit pen.
        Dim PenP As New Pen(Color.Gray, 0.5!)
        Dim PenQ As New Pen(Color.Gray, 1!)
        Dim PenR As New Pen(Color.Gray, 2!)

        ' Horizontal label shift. For hour labels it is a page-unit offset; for minute labels and
        ' the M label it holds a character count that is then multiplied.
        Dim WL As Single

        'crayons Plu-Moins
        Dim PenDP As New Pen(Color.FromArgb(0, 0, 255), 1)
        Dim PenEP As New Pen(Color.FromArgb(59, 175, 255), 1)
        Dim PenFP As New Pen(Color.FromArgb(116, 255, 226), 1)
        Dim PenGP As New Pen(Color.FromArgb(168, 255, 173), 1)
        Dim PenHP As New Pen(Color.FromArgb(225, 255, 114), 1)
        Dim PenIP As New Pen(Color.FromArgb(255, 166, 56), 1)
        Dim PenJP As New Pen(Color.FromArgb(255, 0, 0), 1)
        ' The …S pens for the southern minute curves are the …P colours with red and blue
        ' exchanged, in the same order. DMinA is therefore blue in the north and red in the south.
        Dim PenDS As New Pen(Color.FromArgb(255, 0, 0), 1)
        Dim PenES As New Pen(Color.FromArgb(255, 175, 59), 1)
        Dim PenFS As New Pen(Color.FromArgb(226, 255, 116), 1)
        Dim PenGS As New Pen(Color.FromArgb(173, 255, 168), 1)
        Dim PenHS As New Pen(Color.FromArgb(114, 255, 225), 1)
        Dim PenIS As New Pen(Color.FromArgb(56, 166, 255), 1)
        Dim PenJS As New Pen(Color.FromArgb(0, 0, 255), 1)

        ' PaperSize is given in hundredths of an inch. The raw paper size, not the printable
        ' margins, is what the figure is fitted to.
        Dim largeur As Single = ev.PageSettings.PaperSize.Width
        Dim hauteur As Single = ev.PageSettings.PaperSize.Height
        Dim H As Single
        Dim LgR As Single
        Dim LgV As Single
        Dim Hourra As Single

        ' The line height of this 8-point font is the unit for placing the header and for sizing
        ' the reserved bands.
        Dim StFnt As New Font("Arial", 8)
        Dim FntHauteur As Single = StFnt.GetHeight(g)
        ' Sixteen font lines are kept free of the figure: five above it for the header (see
        ' BaseA4) and eleven below it.
        Dim CumulHauteurs As Single = FntHauteur * 16

        ' A4 is the shared world-to-page scale: the free height divided by the world height.
        ' Example: hauteur 1169, FntHauteur 12 and world Y from -50 to 50 give (1169 - 192) / 100
        ' = 9.77 page units per world unit. maxY must exceed minY for the scale to be finite.
        A4 = (hauteur - CumulHauteurs) / (maxY - minY)

        Dim BaseGnMm As Single
        ' Offset that centres the world X range on the page: half the paper width minus the scaled
        ' midpoint of minX and maxX. With largeur 827, A4 9.77, minX -30 and maxX 50, the midpoint
        ' term is (488.5 - 293.1) / 2 = 97.7. So BaseGnMm = 413.5 - 97.7 = 315.8, and world X = 10
        ' lands on the page centre, 413.5.
        BaseGnMm = (largeur / 2) - ((maxX * A4 + (minX * A4)) / 2)

        Dim BaseA4 As Single
        ' Vertical offset, used with the negated scale so that world maxY lands five font lines
        ' from the top. With the numbers above, BaseA4 = 488.5 + 60 = 548.5. Y = 50 maps to 60 and
        ' Y = -50 maps to 1037, which leaves 132 units, eleven lines, below the figure.
        BaseA4 = (maxY * A4 + (FntHauteur * 5))

        ' Black pens: the 0.5 pen outlines marks and curves while an hour layer is on, the 1 pen
        ' draws hour lines and DCMéri circles, and Pen2PtCadran draws minute lines of weight 0.
        Dim PenPCadran As New Pen(Color.Black, 0.5!)
        Dim Pen1PtCadran As New Pen(Color.Black, 1!)
        Dim Pen2PtCadran As New Pen(Color.Black, 2!)
        Dim Pen2PtCadran1 As New Pen(Color.Black, 2.5!)

        Dim PenOrangeCadran As New Pen(Color.Orange, 0.5!)
        Dim PenRougeCadran As New Pen(Color.Red, 0.5!)
        Dim PenRouge1PtCadran As New Pen(Color.Red, 1!)

        Dim PenDéclinaison As New Pen(Color.Lime, 1!)

        ' The 0.5 pens for anniversary squares (PenDir), HBabylo lines (PenDri) and HItaliq lines
        ' (PenPl).
        Dim PenDir As New Pen(Color.DodgerBlue, 0.5!)       'DirectionAaMidi
        Dim PenDri As New Pen(Color.Turquoise, 0.5!)        'DirectionAaMidiBaby
        Dim PenPl As New Pen(Color.Magenta, 0.5!)        'DirectionAaMidiItal

        ' Black fill used for marks while any of the three hour layers is on.
        Dim BrushnMM As New SolidBrush(Color.Black)

        ' Header block of up to five text lines, placed at multiples of the font height and
        ' indented two font heights, inside the band kept free by BaseA4. The place name comes
        ' from frmParamCadran and the coordinate and style text from this form's labels, so they
        ' print exactly as last displayed.
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, FntHauteur * 2, FntHauteur)
        g.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, FntHauteur * 2, FntHauteur * 2)
        g.DrawString(lblStyle.Text, New Font("Arial", 8), Brushes.Black, FntHauteur * 2, FntHauteur * 3)
        g.DrawString("Méridienne de temps moyen", New Font("Arial", 8), Brushes.DodgerBlue, FntHauteur * 2, FntHauteur * 4)
        ' The fifth header line names the time basis. If neither option is checked, that line
        ' stays blank.
        If frmParamCadran.optHeureLocale.Checked = True Then
            g.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue, FntHauteur * 2, FntHauteur * 5)
        End If
        If frmParamCadran.optHeureGreenwich.Checked = True Then
            g.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue, FntHauteur * 2, FntHauteur * 5)
        End If

        ' The hour-line section runs only once flagDéclinaisonFait is set. The minute section
        ' further down lies outside this test and does not depend on it.
        If flagDéclinaisonFait Then
            ' Vertical noon line at world X = 0, from YcadMax to YcadMin, skipped while
            ' flagBaMéridien is set. With BaseGnMm 315.8 it prints at page x 315.8. The
            ' flagFocusMéri section can draw the same line again.
            If Not flagBaMéridien Then
                Dim PenDA As New Pen(Color.DodgerBlue)
                X = 0
                Y = YcadMax
                X = (X * A4) + (BaseGnMm)
                Y = Y * (-A4) + (BaseA4)
                Xo = 0
                Yo = YcadMin
                Xo = (Xo * A4) + (BaseGnMm)
                Yo = Yo * (-A4) + (BaseA4)
                Dim ptDa As New PointF(X, Y)
                Dim ptDa1 As New PointF(Xo, Yo)
                g.DrawLine(PenDA, ptDa, ptDa1)

            End If

            ' Hour-line layout only. When flagDesMinutes is set, the minute layout below is
            ' printed instead.
            If flagDesMinutes = False Then
                ' Circle outlines for the date marks are drawn only while the date curves
                ' (flagBaCercles) are off, so exactly one of the two forms appears.
                If Not flagBaCercles Then
                    Dim PenPolaris As Pen
                    ' DcliXY rows t run from 0 to upDcliXY. Columns 2 to 8 are the seven mark
                    ' positions, and column 1 holds the row's mark size in Ro.
                    For t = 0 To upDcliXY
                        PenPolaris = New Pen(Color.Red, 1!)
                        For i = 2 To 8
                            ' A zero X means no mark in that column. The GoTo jumps to Next i, so
                            ' only that column is skipped, not the row.
                            If DcliXY(t, i).X = 0 Then GoTo ProchainPastille
                            X = DcliXY(t, i).Xo
                            Y = DcliXY(t, i).Yo
                            X = (X * A4) + (BaseGnMm)
                            Y = Y * (-A4) + (BaseA4)
                            LgR = DcliXY(t, 1).Ro : LgV = DcliXY(t, 1).Ro
                            ' Only sizes 8, 12 and 16 are handled. H takes the size and the corner
                            ' moves back by half of it, so the mark is centred on the point: Ro 12
                            ' at page (300, 400) gives the square (294, 394, 12, 12). These sizes
                            ' are page units and do not follow A4. Any other size leaves H at its
                            ' previous value (zero before the first match) and the corner
                            ' unshifted.
                            If LgR = 8 Then H = LgR : X -= 4 : Y -= 4
                            If LgR = 12 Then H = LgR : X -= 6 : Y -= 6
                            If LgR = 16 Then H = LgR : X -= 8 : Y -= 8
                            Dim RectXY1 As New RectangleF(X, Y, H, H)       'XYLgHt
                            ' While any of the three hour layers is on, marks are drawn as thin
                            ' black outlines instead of coloured ones.
                            If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then g.DrawEllipse(PenPCadran, RectXY1)
                            ' This condition is true only when no hour system is on, so the
                            ' coloured mark and the thin black outline are never both drawn.
                            If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                                If flagColorVar = False Then g.DrawEllipse(PenPolaris, RectXY1)
                                ' With flagColorVar, each column gets its own colour. In the
                                ' north, columns 2 to 8 run from blue to red; in the south, the
                                ' pens are those colours with red and blue exchanged.
                                If flagColorVar = True Then
                                    If flagHemiNord = True Then
                                        If i = 2 Then g.DrawEllipse(PenD, RectXY1)
                                        If i = 3 Then g.DrawEllipse(PenE, RectXY1)
                                        If i = 4 Then g.DrawEllipse(PenF, RectXY1)
                                        If i = 5 Then g.DrawEllipse(PenG, RectXY1)
                                        If i = 6 Then g.DrawEllipse(PenH, RectXY1)
                                        If i = 7 Then g.DrawEllipse(PenI, RectXY1)
                                        If i = 8 Then g.DrawEllipse(PenJ, RectXY1)
                                    End If
                                    If flagHemiSud = True Then
                                        If i = 2 Then g.DrawEllipse(PenS, RectXY1)
                                        If i = 3 Then g.DrawEllipse(PenE1, RectXY1)
                                        If i = 4 Then g.DrawEllipse(PenF1, RectXY1)
                                        If i = 5 Then g.DrawEllipse(PenG1, RectXY1)
                                        If i = 6 Then g.DrawEllipse(PenH1, RectXY1)
                                        If i = 7 Then g.DrawEllipse(PenI1, RectXY1)
                                        If i = 8 Then g.DrawEllipse(PenJ1, RectXY1)
                                    End If
                                End If
                            End If

ProchainPastille:
                        Next i
                    Next t
                End If

                ' Filled marks use the same positions, skip rule and size rule as the outlines.
                ' They do not depend on flagBaCercles, so they are painted over either the
                ' outlines or the curves.
                If flagPastilles = True Then
                    For t = 0 To upDcliXY
                        Dim MyBrush As New SolidBrush(Color.Red)
                        For i = 2 To 8
                            If DcliXY(t, i).X = 0 Then GoTo LigneSuivante
                            X = DcliXY(t, i).Xo
                            Y = DcliXY(t, i).Yo
                            X = (X * A4) + (BaseGnMm)
                            Y = Y * (-A4) + (BaseA4)
                            LgR = DcliXY(t, 1).Ro : LgV = DcliXY(t, 1).Ro
                            If LgR = 8 Then H = LgR : X -= 4 : Y -= 4
                            If LgR = 12 Then H = LgR : X -= 6 : Y -= 6
                            If LgR = 16 Then H = LgR : X -= 8 : Y -= 8
                            If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then
                                ' The black fill is sized from LgR and LgV, which both equal Ro;
                                ' for sizes 8, 12 and 16 this is the same as H.
                                g.FillEllipse(BrushnMM, New RectangleF(X, Y, LgR, LgV))
                            End If
                            If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                                If flagColorVar = False Then g.FillEllipse(MyBrush, New RectangleF(X, Y, H, H))
                                If flagColorVar = True Then
                                    If flagHemiNord = True Then
                                        If i = 2 Then g.FillEllipse(brushD, New RectangleF(X, Y, H, H))
                                        If i = 3 Then g.FillEllipse(brushE, New RectangleF(X, Y, H, H))
                                        If i = 4 Then g.FillEllipse(brushF, New RectangleF(X, Y, H, H))
                                        If i = 5 Then g.FillEllipse(brushG, New RectangleF(X, Y, H, H))
                                        If i = 6 Then g.FillEllipse(brushH, New RectangleF(X, Y, H, H))
                                        If i = 7 Then g.FillEllipse(brushI, New RectangleF(X, Y, H, H))
                                        If i = 8 Then g.FillEllipse(brushJ, New RectangleF(X, Y, H, H))
                                    End If
                                    ' South fills use brushS1 and then brushJ1 down to brushE1,
                                    ' which gives the north sequence reversed: red for column 2
                                    ' through blue for column 8.
                                    If flagHemiSud = True Then
                                        If i = 2 Then g.FillEllipse(brushS1, New RectangleF(X, Y, H, H))
                                        If i = 3 Then g.FillEllipse(brushJ1, New RectangleF(X, Y, H, H))
                                        If i = 4 Then g.FillEllipse(brushI1, New RectangleF(X, Y, H, H))
                                        If i = 5 Then g.FillEllipse(brushH1, New RectangleF(X, Y, H, H))
                                        If i = 6 Then g.FillEllipse(brushG1, New RectangleF(X, Y, H, H))
                                        If i = 7 Then g.FillEllipse(brushF1, New RectangleF(X, Y, H, H))
                                        If i = 8 Then g.FillEllipse(brushE1, New RectangleF(X, Y, H, H))
                                    End If
                                End If
                            End If

LigneSuivante:
                        Next i
                    Next t
                End If
                ' Date curves TA to TG, one per mark column. Each curve joins consecutive points
                ' in pairs (0,1) through (up-2, up-1), where up is that curve's upTA … upTG; an up
                ' value of 1 or less draws nothing.
                If flagBaCercles = True Then
                    For t = 1 To (upTA - 1)
                        X = TA(t - 1).X
                        Y = TA(t - 1).Y
                        X1 = TA(t).X
                        Y1 = TA(t).Y

                        X = (X * A4) + (BaseGnMm)
                        Y = Y * (-A4) + (BaseA4)
                        X1 = (X1 * A4) + (BaseGnMm)
                        Y1 = Y1 * (-A4) + (BaseA4)
                        Dim PtCadran2 As New PointF(X, Y)
                        Dim PtCadran3 As New PointF(X1, Y1)

                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then g.DrawLine(PenPCadran, PtCadran2, PtCadran3)

                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(PenRougeCadran, PtCadran2, PtCadran3)
                            ' With flagColorVar, each curve takes the colour of its mark column:
                            ' TA uses PenD or PenS, TB uses PenE or PenE1, and so on up to TG with
                            ' PenJ or PenJ1.
                            If flagHemiNord = True And flagColorVar = True Then g.DrawLine(PenD, PtCadran2, PtCadran3)
                            If flagHemiSud = True And flagColorVar = True Then g.DrawLine(PenS, PtCadran2, PtCadran3)
                        End If
                    Next t
                    For t = 1 To (upTB - 1)
                        X = TB(t - 1).X
                        Y = TB(t - 1).Y
                        X1 = TB(t).X
                        Y1 = TB(t).Y
                        X = (X * A4) + (BaseGnMm)
                        Y = Y * (-A4) + (BaseA4)
                        X1 = (X1 * A4) + (BaseGnMm)
                        Y1 = Y1 * (-A4) + (BaseA4)
                        Dim PtCadran2 As New PointF(X, Y)
                        Dim PtCadran3 As New PointF(X1, Y1)

                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then g.DrawLine(PenPCadran, PtCadran2, PtCadran3)

                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(PenRougeCadran, PtCadran2, PtCadran3)
                            If flagHemiNord = True And flagColorVar = True Then g.DrawLine(PenE, PtCadran2, PtCadran3)
                            If flagHemiSud = True And flagColorVar = True Then g.DrawLine(PenE1, PtCadran2, PtCadran3)
                        End If
                    Next t
                    For t = 1 To (upTC - 1)
                        X = TC(t - 1).X
                        Y = TC(t - 1).Y
                        X1 = TC(t).X
                        Y1 = TC(t).Y
                        X = (X * A4) + (BaseGnMm)
                        Y = Y * (-A4) + (BaseA4)
                        X1 = (X1 * A4) + (BaseGnMm)
                        Y1 = Y1 * (-A4) + (BaseA4)
                        Dim PtCadran2 As New PointF(X, Y)
                        Dim PtCadran3 As New PointF(X1, Y1)

                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then g.DrawLine(PenPCadran, PtCadran2, PtCadran3)

                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(PenRougeCadran, PtCadran2, PtCadran3)
                            If flagHemiNord = True And flagColorVar = True Then g.DrawLine(PenF, PtCadran2, PtCadran3)
                            If flagHemiSud = True And flagColorVar = True Then g.DrawLine(PenF1, PtCadran2, PtCadran3)
                        End If
                    Next t
                    For t = 1 To (upTD - 1)
                        X = TD(t - 1).X
                        Y = TD(t - 1).Y
                        X1 = TD(t).X
                        Y1 = TD(t).Y
                        X = (X * A4) + (BaseGnMm)
                        Y = Y * (-A4) + (BaseA4)
                        X1 = (X1 * A4) + (BaseGnMm)
                        Y1 = Y1 * (-A4) + (BaseA4)
                        Dim PtCadran2 As New PointF(X, Y)
                        Dim PtCadran3 As New PointF(X1, Y1)

                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then g.DrawLine(PenPCadran, PtCadran2, PtCadran3)

                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(PenRougeCadran, PtCadran2, PtCadran3)
                            If flagHemiNord = True And flagColorVar = True Then g.DrawLine(PenG, PtCadran2, PtCadran3)
                            If flagHemiSud = True And flagColorVar = True Then g.DrawLine(PenG1, PtCadran2, PtCadran3)
                        End If
                    Next t
                    For t = 1 To (upTE - 1)
                        X = TE(t - 1).X
                        Y = TE(t - 1).Y
                        X1 = TE(t).X
                        Y1 = TE(t).Y
                        X = (X * A4) + (BaseGnMm)
                        Y = Y * (-A4) + (BaseA4)
                        X1 = (X1 * A4) + (BaseGnMm)
                        Y1 = Y1 * (-A4) + (BaseA4)
                        Dim PtCadran2 As New PointF(X, Y)
                        Dim PtCadran3 As New PointF(X1, Y1)

                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then g.DrawLine(PenPCadran, PtCadran2, PtCadran3)

                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(PenRougeCadran, PtCadran2, PtCadran3)
                            If flagHemiNord = True And flagColorVar = True Then g.DrawLine(PenH, PtCadran2, PtCadran3)
                            If flagHemiSud = True And flagColorVar = True Then g.DrawLine(PenH1, PtCadran2, PtCadran3)
                        End If
                    Next t
                    For t = 1 To (upTF - 1)
                        X = TF(t - 1).X
                        Y = TF(t - 1).Y
                        X1 = TF(t).X
                        Y1 = TF(t).Y
                        X = (X * A4) + (BaseGnMm)
                        Y = Y * (-A4) + (BaseA4)
                        X1 = (X1 * A4) + (BaseGnMm)
                        Y1 = Y1 * (-A4) + (BaseA4)
                        Dim PtCadran2 As New PointF(X, Y)
                        Dim PtCadran3 As New PointF(X1, Y1)

                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then g.DrawLine(PenPCadran, PtCadran2, PtCadran3)

                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(PenRougeCadran, PtCadran2, PtCadran3)
                            If flagHemiNord = True And flagColorVar = True Then g.DrawLine(PenI, PtCadran2, PtCadran3)
                            If flagHemiSud = True And flagColorVar = True Then g.DrawLine(PenI1, PtCadran2, PtCadran3)
                        End If
                    Next t
                    For t = 1 To (upTG - 1)
                        X = TG(t - 1).X
                        Y = TG(t - 1).Y
                        X1 = TG(t).X
                        Y1 = TG(t).Y
                        X = (X * A4) + (BaseGnMm)
                        Y = Y * (-A4) + (BaseA4)
                        X1 = (X1 * A4) + (BaseGnMm)
                        Y1 = Y1 * (-A4) + (BaseA4)
                        Dim PtCadran2 As New PointF(X, Y)
                        Dim PtCadran3 As New PointF(X1, Y1)

                        If flagHeuresTemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques Then g.DrawLine(PenPCadran, PtCadran2, PtCadran3)

                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(PenRougeCadran, PtCadran2, PtCadran3)
                            If flagHemiNord = True And flagColorVar = True Then g.DrawLine(PenJ, PtCadran2, PtCadran3)
                            If flagHemiSud = True And flagColorVar = True Then g.DrawLine(PenJ1, PtCadran2, PtCadran3)
                        End If
                    Next t
                End If ' flagBaCercles = True

                ' Hour lines: each HeureXY entry is one segment from (x1, y1) to (x2, y2),
                ' labelled with its Heure text in 12-point Arial at the (x2, y2) end.
                For i = 0 To upHeureXY
                    ii = Microsoft.VisualBasic.Len(HeureXY(i).Heure)
                    ' The label moves 7 page units left per character, so "12" gives WL = -14 and
                    ' "9" gives -7.
                    WL = -7 * ii

                    X = HeureXY(i).x1 : Y = HeureXY(i).y1
                    Xo = HeureXY(i).x2 : Yo = HeureXY(i).y2

                    X = (X * A4) + (BaseGnMm)
                    Y = Y * (-A4) + (BaseA4)
                    Xo = (Xo * A4) + (BaseGnMm)
                    Yo = Yo * (-A4) + (BaseA4)

                    ' HrX and HrY are not declared in this method, so they are class-level fields
                    ' and keep the last label position after the handler returns.
                    HrX = HeureXY(i).x2 : HrY = HeureXY(i).y2
                    HrX = (HrX * A4) + (BaseGnMm)
                    HrY = HrY * (-A4) + (BaseA4)
                    If HeureXY(i).Heure = "12" Then Hourra = HrX

                    Dim HPt As New PointF(X, Y)
                    Dim HPt1 As New PointF(Xo, Yo)
                    g.DrawLine(Pen1PtCadran, HPt, HPt1)
                    g.DrawString(HeureXY(i).Heure, New Font("Arial", 12), Brushes.Black, New PointF(HrX + WL, HrY))

                Next i
            End If  'flagDesMinutes 
        End If

        ' Minute layout, drawn whenever flagDesMinutes is set, whether or not flagDéclinaisonFait
        ' is.
        If flagDesMinutes Then
            ' LgMinMer is read from index 1 to upLgMM. Its ep field picks the stroke, and 0 means
            ' the 2-unit black pen.
            For t = 1 To upLgMM
                X = LgMinMer(t).x1 : Y = LgMinMer(t).y1
                Xo = LgMinMer(t).x2 : Yo = LgMinMer(t).y2

                X = (X * A4) + (BaseGnMm)
                Y = Y * (-A4) + (BaseA4)
                Xo = (Xo * A4) + (BaseGnMm)
                Yo = Yo * (-A4) + (BaseA4)

                Dim ptlM As New PointF(X, Y)
                Dim ptlM1 As New PointF(Xo, Yo)
                ' A segment is drawn only when both x1 and y1 are non-zero. A start point lying on
                ' either world axis is treated as empty.
                If (LgMinMer(t).x1 <> 0 And LgMinMer(t).y1 <> 0) Then
                    If LgMinMer(t).ep = 1 Then g.DrawLine(PenP, ptlM, ptlM1)
                    If LgMinMer(t).ep = 2 Then g.DrawLine(PenQ, ptlM, ptlM1)
                    If LgMinMer(t).ep = 3 Then g.DrawLine(PenR, ptlM, ptlM1)
                    If LgMinMer(t).ep = 0 Then g.DrawLine(Pen2PtCadran, ptlM, ptlM1)
                End If
            Next t

            ' Cyan minute labels from nMM. The label M is printed only in local-time mode, in
            ' 12-point Arial shifted 9 units left per character. Every other label is 8-point and
            ' shifted 4 units per character, so "15" moves 8 units left.
            For t = 1 To upnMM
                X = nMM(t).x : Y = nMM(t).y
                X = (X * A4) + (BaseGnMm)
                Y = Y * (-A4) + (BaseA4)

                WL = (Microsoft.VisualBasic.Len(nMM(t).N))
                If nMM(t).N = "M" Then
                    If frmParamCadran.optHeureLocale.Checked = True Then g.DrawString("M", New Font("Arial", 12), Brushes.Cyan, New PointF(X - (WL * 9), Y))
                Else
                    g.DrawString(nMM(t).N, New Font("Arial", 8), Brushes.Cyan, New PointF(X - (WL * 4), Y))
                End If

            Next t

            ' From this statement on, On Error Resume Next stays active until this loop ends.
            ' A runtime error in the loop is skipped, and execution continues with the next
            ' statement.
            For t = 1 To upDMInA - 2
                X = DMinA(t).X : Y = DMinA(t).Y
                On Error Resume Next
                X1 = DMinA(t + 1).X : Y1 = DMinA(t + 1).Y
                On Error Resume Next
                X = (X * A4) + (BaseGnMm)
                Y = Y * (-A4) + (BaseA4)
                X1 = (X1 * A4) + (BaseGnMm)
                Y1 = Y1 * (-A4) + (BaseA4)

                Dim PtA As New PointF(X, Y)
                Dim PtA1 As New PointF(X1, Y1)
                ' FlagHemiNord and FlagHemiSud are the same variables as flagHemiNord and
                ' flagHemiSud above, since Visual Basic names ignore case.
                If FlagHemiNord = True Then g.DrawLine(PenDP, PtA, PtA1)
                If FlagHemiSud = True Then g.DrawLine(PenDS, PtA, PtA1)
            Next t
            On Error GoTo 0

            ' DMinB to DMinG are joined the same way as DMinA: pairs (t, t+1) for t from 1 to
            ' up-2, which links points 1 through up-1. Each curve has its own P pen for the north
            ' and S pen for the south.
            For t = 1 To upDMInB - 2
                X = DMinB(t).X : Y = DMinB(t).Y
                X1 = DMinB(t + 1).X : Y1 = DMinB(t + 1).Y

                X = (X * A4) + (BaseGnMm)
                Y = Y * (-A4) + (BaseA4)
                X1 = (X1 * A4) + (BaseGnMm)
                Y1 = Y1 * (-A4) + (BaseA4)
                Dim PtB As New PointF(X, Y)
                Dim PtB1 As New PointF(X1, Y1)
                If FlagHemiNord = True Then g.DrawLine(PenEP, PtB, PtB1)
                If FlagHemiSud = True Then g.DrawLine(PenES, PtB, PtB1)
            Next t
            For t = 1 To upDMInC - 2
                X = DMinC(t).X : Y = DMinC(t).Y
                X1 = DMinC(t + 1).X : Y1 = DMinC(t + 1).Y

                X = (X * A4) + (BaseGnMm)
                Y = Y * (-A4) + (BaseA4)
                X1 = (X1 * A4) + (BaseGnMm)
                Y1 = Y1 * (-A4) + (BaseA4)
                Dim PtC As New PointF(X, Y)
                Dim PtC1 As New PointF(X1, Y1)
                If FlagHemiNord = True Then g.DrawLine(PenFP, PtC, PtC1)
                If FlagHemiSud = True Then g.DrawLine(PenFS, PtC, PtC1)
            Next t
            For t = 1 To upDMInD - 2
                X = DMinD(t).X : Y = DMinD(t).Y
                X1 = DMinD(t + 1).X : Y1 = DMinD(t + 1).Y
                X = (X * A4) + (BaseGnMm)
                Y = Y * (-A4) + (BaseA4)
                X1 = (X1 * A4) + (BaseGnMm)
                Y1 = Y1 * (-A4) + (BaseA4)
                Dim PtD As New PointF(X, Y)
                Dim PtD1 As New PointF(X1, Y1)
                If FlagHemiNord = True Then g.DrawLine(PenGP, PtD, PtD1)
                If FlagHemiSud = True Then g.DrawLine(PenGS, PtD, PtD1)
            Next t
            For t = 1 To upDMInE - 2
                X = DMinE(t).X : Y = DMinE(t).Y
                X1 = DMinE(t + 1).X : Y1 = DMinE(t + 1).Y
                X = (X * A4) + (BaseGnMm)
                Y = Y * (-A4) + (BaseA4)
                X1 = (X1 * A4) + (BaseGnMm)
                Y1 = Y1 * (-A4) + (BaseA4)
                Dim PtE As New PointF(X, Y)
                Dim PtE1 As New PointF(X1, Y1)
                If FlagHemiNord = True Then g.DrawLine(PenHP, PtE, PtE1)
                If FlagHemiSud = True Then g.DrawLine(PenHS, PtE, PtE1)
            Next t
            For t = 1 To upDMInF - 2
                X = DMinF(t).X : Y = DMinF(t).Y
                X1 = DMinF(t + 1).X : Y1 = DMinF(t + 1).Y
                X = (X * A4) + (BaseGnMm)
                Y = Y * (-A4) + (BaseA4)
                X1 = (X1 * A4) + (BaseGnMm)
                Y1 = Y1 * (-A4) + (BaseA4)
                Dim PtF As New PointF(X, Y)
                Dim PtF1 As New PointF(X1, Y1)
                If FlagHemiNord = True Then g.DrawLine(PenIP, PtF, PtF1)
                If FlagHemiSud = True Then g.DrawLine(PenIS, PtF, PtF1)
            Next t
            For t = 1 To upDMInG - 2
                X = DMinG(t).X : Y = DMinG(t).Y
                X1 = DMinG(t + 1).X : Y1 = DMinG(t + 1).Y
                X = (X * A4) + (BaseGnMm)
                Y = Y * (-A4) + (BaseA4)
                X1 = (X1 * A4) + (BaseGnMm)
                Y1 = Y1 * (-A4) + (BaseA4)
                Dim PtG As New PointF(X, Y)
                Dim PtG1 As New PointF(X1, Y1)
                If FlagHemiNord = True Then g.DrawLine(PenJP, PtG, PtG1)
                If FlagHemiSud = True Then g.DrawLine(PenJS, PtG, PtG1)
            Next t
        End If

        ' The three extra hour layers are drawn only outside minute mode, and any combination of
        ' them can be printed together.
        If flagDesMinutes = False Then
            If flagHeuresTemporaires = True Then
                ' RécupLat is in radians, and multiplying by 180/π gives degrees; 0.7854 gives 45,
                ' which takes this branch. Up to 58 degrees, each of the 13 lines is one segment
                ' from the HTempo(t, 0) start to the HTempo(t, 1) end. Its label is placed at
                ' HTempo(t, 1).Nx, Ny, with the text taken from column 0.
                If RécupLat * (180 / Math.PI) <= 58 Then
                    For t = 0 To 12
                        X = HTempo(t, 0).x1 : Y = HTempo(t, 0).y1
                        Xo = HTempo(t, 1).x2 : Yo = HTempo(t, 1).y2
                        X = (X * A4) + (BaseGnMm)
                        Y = Y * (-A4) + (BaseA4)
                        Xo = (Xo * A4) + (BaseGnMm)
                        Yo = Yo * (-A4) + (BaseA4)
                        Dim exH As New PointF(X, Y)
                        Dim exH1 As New PointF(Xo, Yo)
                        g.DrawLine(PenOrangeCadran, exH, exH1)

                    Next t
                    For t = 0 To 12
                        X = HTempo(t, 1).Nx : Y = HTempo(t, 1).Ny
                        X = (X * A4) + (BaseGnMm)
                        Y = Y * (-A4) + (BaseA4)
                        g.DrawString(HTempo(t, 0).NH, New Font("Arial", 8), Brushes.Orange, New PointF(X, Y))
                    Next t
                End If
                ' Above 58 degrees, each line is a polyline through columns 0 to 188 of HTempo,
                ' using the x1 and y1 fields, and it stops at the first column whose NH is empty.
                If RécupLat * (180 / Math.PI) > 58 Then
                    For t = 0 To 12
                        For i = 1 To 188
                            ' A Visual Basic string compared with Nothing also tests equal when it
                            ' is empty, so an empty NH ends the line too. The GoTo lands just
                            ' before Next t, leaving the inner loop for the next line. Example: NH
                            ' filled in columns 0 to 50 draws segments 0–1 through 49–50 and stops
                            ' at 51.
                            If HTempo(t, i).NH = Nothing Then GoTo sHTbillet
                            ' Both ends of a segment use x1 and y1, whereas the straight-line
                            ' branch takes its end from x2 and y2.
                            X = HTempo(t, i - 1).x1 : Y = HTempo(t, i - 1).y1
                            Xo = HTempo(t, i).x1 : Yo = HTempo(t, i).y1
                            X = (X * A4) + (BaseGnMm)
                            Y = Y * (-A4) + (BaseA4)
                            Xo = (Xo * A4) + (BaseGnMm)
                            Yo = Yo * (-A4) + (BaseA4)
                            Dim exH As New PointF(X, Y)
                            Dim exH1 As New PointF(Xo, Yo)

                            g.DrawLine(PenOrangeCadran, exH, exH1)
                        Next i
sHTbillet:
                    Next t
                    ' Column 188 is labelled unconditionally. A label is also placed at the last
                    ' filled column before an empty one (column 50 in the example above), which
                    ' marks where a shortened line ends.
                    For t = 0 To 12
                        X = HTempo(t, 188).Nx : Y = HTempo(t, 188).Ny
                        X = (X * A4) + (BaseGnMm)
                        Y = Y * (-A4) + (BaseA4)
                        g.DrawString(HTempo(t, 188).NH, New Font("Arial", 8), Brushes.Orange, New PointF(X, Y))
                        For i = 1 To 187
                            ' i stops at 187 so that the i + 1 lookup stays within column 188.
                            If HTempo(t, i).NH <> Nothing And HTempo(t, i + 1).NH = Nothing Then
                                X = HTempo(t, i).Nx : Y = HTempo(t, i).Ny
                                X = (X * A4) + (BaseGnMm)
                                Y = Y * (-A4) + (BaseA4)
                                g.DrawString(HTempo(t, i).NH, New Font("Arial", 8), Brushes.Orange, New PointF(X, Y))
                            End If
                        Next i
                    Next t
                End If
            End If

            If flagHeuresBabyloniques = True Then
                For t = 0 To 25
                    X = HBabylo(t, 0).x1 : Y = HBabylo(t, 0).y1
                    Xo = HBabylo(t, 1).x2 : Yo = HBabylo(t, 1).y2
                    X = (X * A4) + (BaseGnMm)
                    Y = Y * (-A4) + (BaseA4)
                    Xo = (Xo * A4) + (BaseGnMm)
                    Yo = Yo * (-A4) + (BaseA4)
                    Dim exhB As New PointF(X, Y)
                    Dim exhB1 As New PointF(Xo, Yo)
                    g.DrawLine(PenDri, exhB, exhB1)

                Next t

                For t = 0 To 24
                    X = HBabylo(t, 0).Nx : Y = HBabylo(t, 0).Ny
                    X = (X * A4) + (BaseGnMm)
                    Y = Y * (-A4) + (BaseA4)
                    g.DrawString(HBabylo(t, 0).NH, New Font("Arial", 8), Brushes.Turquoise, New PointF(X, Y))
                Next
            End If

            ' Same layout as the HBabylo layer, read from HItaliq and drawn in magenta.
            If flagHeuresItaliques = True Then
                For t = 0 To 25
                    X = HItaliq(t, 0).x1 : Y = HItaliq(t, 0).y1
                    Xo = HItaliq(t, 1).x2 : Yo = HItaliq(t, 1).y2
                    X = (X * A4) + (BaseGnMm)
                    Y = Y * (-A4) + (BaseA4)
                    Xo = (Xo * A4) + (BaseGnMm)
                    Yo = Yo * (-A4) + (BaseA4)
                    Dim exhB As New PointF(X, Y)
                    Dim exhB1 As New PointF(Xo, Yo)
                    g.DrawLine(PenPl, exhB, exhB1)
                Next t

                For t = 0 To 24
                    X = HItaliq(t, 0).Nx : Y = HItaliq(t, 0).Ny
                    X = (X * A4) + (BaseGnMm)
                    Y = Y * (-A4) + (BaseA4)
                    g.DrawString(HItaliq(t, 0).NH, New Font("Arial", 8), Brushes.Magenta, New PointF(X, Y))
                Next
            End If

        End If

        Dim hauteurChaine_zeroPourMille As Single
        hauteurChaine_zeroPourMille = VB.Len("0/00")

        ' Focused meridian: MHP and MEA are two curves drawn with 3-unit pens coloured from each
        ' point's R, V and B fields. These must lie in 0 to 255, or Color.FromArgb throws. A
        ' segment takes the colour of its first point.
        If flagFocusMéri = True Then
            For t = 1 To upMHP - 1
                ' A segment is skipped when either end has Y = 0, which marks an unset point. A
                ' real point lying exactly on world Y = 0 is skipped as well.
                If MHP(t).Y = 0 Or MHP(t + 1).Y = 0 Then GoTo ProchainMHP
                R1 = MHP(t).R : v1 = MHP(t).V : b1 = MHP(t).B
                Dim PtenM As New Pen(Color.FromArgb(R1, v1, b1), 3.0!)
                X = MHP(t).X : Y = MHP(t).Y
                X = (X * A4) + (BaseGnMm)
                Y = (Y * (-A4)) + (BaseA4)
                Dim PtM As New PointF(X, Y)
                Xo = MHP(t + 1).X : Yo = MHP(t + 1).Y
                Xo = (Xo * A4) + (BaseGnMm)
                Yo = Yo * (-A4) + (BaseA4)
                Dim PtM1 As New PointF(Xo, Yo)
                g.DrawLine(PtenM, PtM, PtM1)
ProchainMHP:
            Next t


            For t = 1 To upMEA - 1
                If MEA(t).Y = 0 Or MEA(t + 1).Y = 0 Then GoTo ProchainMEA
                R1 = MEA(t).R : v1 = MEA(t).V : b1 = MEA(t).B
                Dim PtenM As New Pen(Color.FromArgb(R1, v1, b1), 3.0!)
                X = MEA(t).X : Y = MEA(t).Y
                X = (X * A4) + (BaseGnMm)
                Y = (Y * (-A4)) + (BaseA4)
                Dim PtM As New PointF(X, Y)
                Xo = MEA(t + 1).X : Yo = MEA(t + 1).Y
                Xo = (Xo * A4) + (BaseGnMm)
                Yo = Yo * (-A4) + (BaseA4)
                Dim PtM1 As New PointF(Xo, Yo)
                g.DrawLine(PtenM, PtM, PtM1)
ProchainMEA:
            Next t

            ' Closing segments join the ends of the two curves. In the north, a blue segment runs
            ' from the last MEA point to MHP(1). When point 182 is set in both curves, a red
            ' segment runs from MEA(1) to MHP(182).
            If FlagHemiNord = True Then
                Dim PtenM As New Pen(Color.FromArgb(0, 0, 255), 3.0!)
                X = MEA(upMEA).X : Y = MEA(upMEA).Y
                X = (X * A4) + (BaseGnMm)
                Y = (Y * (-A4)) + (BaseA4)
                Dim PtM As New PointF(X, Y)
                Xo = MHP(1).X : Yo = MHP(1).Y
                Xo = (Xo * A4) + (BaseGnMm)
                Yo = Yo * (-A4) + (BaseA4)
                Dim PtM1 As New PointF(Xo, Yo)
                g.DrawLine(PtenM, PtM, PtM1)

                ' The GoTo skips only the red segment; the blue one is already drawn.
                If MHP(182).Y = 0 Or MEA(182).Y = 0 Then GoTo fin
                Dim PtenM1 As New Pen(Color.FromArgb(255, 0, 0), 3.0!)
                X = MEA(1).X : Y = MEA(1).Y
                X = (X * A4) + (BaseGnMm)
                Y = (Y * (-A4)) + (BaseA4)
                Dim PtM2 As New PointF(X, Y)
                Xo = MHP(182).X : Yo = MHP(182).Y
                Xo = (Xo * A4) + (BaseGnMm)
                Yo = Yo * (-A4) + (BaseA4)
                Dim PtM3 As New PointF(Xo, Yo)
                g.DrawLine(PtenM1, PtM2, PtM3)
fin:
            End If

            ' In the south the colours swap: red from MEA(1) to MHP(upMHP - 1), then, under the
            ' same point-182 test, blue from MEA(upMEA - 1) to MHP(1).
            If FlagHemiSud = True Then
                Dim PtenM As New Pen(Color.FromArgb(255, 0, 0), 3.0!)
                X = MEA(1).X : Y = MEA(1).Y
                X = (X * A4) + (BaseGnMm)
                Y = (Y * (-A4)) + (BaseA4)
                Dim PtM As New PointF(X, Y)
                Xo = MHP(upMHP - 1).X : Yo = MHP(upMHP - 1).Y
                Xo = (Xo * A4) + (BaseGnMm)
                Yo = Yo * (-A4) + (BaseA4)
                Dim PtM1 As New PointF(Xo, Yo)
                g.DrawLine(PtenM, PtM, PtM1)

                If MHP(182).Y = 0 Or MEA(182).Y = 0 Then GoTo fin2
                Dim PtenM1 As New Pen(Color.FromArgb(0, 0, 255), 3.0!)
                X = MEA(upMEA - 1).X : Y = MEA(upMEA - 1).Y
                X = (X * A4) + (BaseGnMm)
                Y = (Y * (-A4)) + (BaseA4)
                Dim PtM2 As New PointF(X, Y)
                Xo = MHP(1).X : Yo = MHP(1).Y
                Xo = (Xo * A4) + (BaseGnMm)
                Yo = Yo * (-A4) + (BaseA4)
                Dim PtM3 As New PointF(Xo, Yo)
                g.DrawLine(PtenM1, PtM2, PtM3)
fin2:

            End If
            ' méridiennes polaire et équatoriale
            For i = 0 To upDCMéri
                ' DCMéri labels sit left of points with negative X, starting 2.3 font heights
                ' before the point, and right of all other points by half a font height.
                If DCMéri(i).X < 0 Then
                    Xo = DCMéri(i).X : Yo = DCMéri(i).Y
                    Xo = (Xo * A4) + (BaseGnMm) - (StFnt.GetHeight(g) * 2.3)
                    Yo = Yo * (-A4) + (BaseA4)
                End If
                If DCMéri(i).X >= 0 Then
                    Xo = DCMéri(i).X : Yo = DCMéri(i).Y
                    Xo = (Xo * A4) + (BaseGnMm) + (StFnt.GetHeight(g) * 0.5)
                    Yo = Yo * (-A4) + (BaseA4)
                End If


                g.DrawString(DCMéri(i).D, New Font("Arial", 8), Brushes.Black, New PointF(Xo, Yo))

                ' The circle's corner is offset half of R in world units, left and up (after the
                ' flip, Y + R/2 lies above the point). The circle itself is always 4 page units
                ' across.
                X = DCMéri(i).X - (DCMéri(i).R / 2) : Y = (DCMéri(i).Y + (DCMéri(i).R / 2))
                X = X * A4 + (BaseGnMm) : Y = Y * -A4 + (BaseA4)
                H = 4 : Dim PtXY17 As New RectangleF(X, Y, H, H)
                g.DrawEllipse(Pen1PtCadran, PtXY17)
            Next

            ' Greenwich mode clears the shared flagBaMéridien here, so the noon line below is
            ' drawn and the flag stays cleared after printing.
            If frmParamCadran.optHeureGreenwich.Checked = True Then flagBaMéridien = False

            ' The same noon line as in the hour section, plus a 12-point M label. The label is
            ' shifted 9 units left from world X = 0 for its one character and placed 8 font
            ' heights above world YMMin.
            If flagBaMéridien = False Then
                Dim PenDA As New Pen(Color.DodgerBlue)
                X = 0 : Y = YcadMax
                X = (X * A4) + (BaseGnMm)
                Y = Y * (-A4) + (BaseA4)
                Dim ptDa As New PointF(X, Y)
                Xo = 0 : Yo = YcadMin
                Xo = (Xo * A4) + (BaseGnMm)
                Yo = Yo * (-A4) + (BaseA4)
                Dim ptDa1 As New PointF(Xo, Yo)
                g.DrawLine(PenDA, ptDa, ptDa1)

                Yo = YMMin
                Xo = (Xo * A4) + (BaseGnMm)
                Yo = Yo * (-A4) + (BaseA4)

                WL = (Microsoft.VisualBasic.Len("M"))

                g.DrawString("M", New Font("Arial", 12), Brushes.DodgerBlue, New PointF((X - (WL * 9)), (Yo - (StFnt.GetHeight(g) * 8))))
            End If

        End If

        If flagDesMinutes = False Then
            ' Anniversary squares: rows whose column-0 R is zero are skipped. Column 1 gives the
            ' position and column 0 the size, with the same 8, 12, 16 centring rule as the date
            ' marks.
            If flagAnniversaireOK = True And FlagEffacerAnniversaire = False Then
                For t = 0 To upDCAni
                    If DCAni(t, 0).R = 0 Then GoTo Billeta
                    X = DCAni(t, 1).Xo : Y = DCAni(t, 1).Yo
                    X = (X * A4) + (BaseGnMm)
                    Y = Y * (-A4) + (BaseA4)

                    LgR = DCAni(t, 0).Ro : LgV = DCAni(t, 0).Ro
                    If LgR = 8 Then H = LgR : X -= 4 : Y -= 4
                    If LgR = 12 Then H = LgR : X -= 6 : Y -= 6
                    If LgR = 16 Then H = LgR : X -= 8 : Y -= 8
                    ' Rectangle takes integers, so with Option Strict Off the Single values are
                    ' rounded to the nearest integer, with halves going to even: 294.5 becomes
                    ' 294.
                    Dim PtE1 As New Rectangle(X, Y, H, H)
                    g.DrawRectangle(PenDir, PtE1)
Billeta:
                Next t
            End If


        End If

        ' After drawing, focus goes back to the meridian picture box and the form is brought to
        ' the front.
        picMéridienne.Focus()
        Me.BringToFront()

    End Sub
End Class
