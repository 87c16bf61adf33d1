' Renders the current mean-time meridian dial drawing onto one printed page as a PrintPage
' handler. It first derives a scale A4 and an origin from the paper size and the drawing extents
' minX..maxY, then maps every world point with x*A4 + xCentre and y*-A4 + yCentre. Drawing follows
' a fixed order: header text, outer frame, optional frame and grid, then either hour markers and
' lines or minute lines, the optional temporary, Babylonian and Italian hour lines, the meridian
' curve, birthday markers, style and dial centre. Later items therefore paint over earlier ones.
' All geometry comes from arrays and up* bounds held outside the method, which must be filled
' before printing, while shared flags choose which sections run and which colours they use. After
' drawing, the method updates lblCadranType and the focus of the form itself.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmDessinerInaccessible
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Handles one PrintPage event. ev.HasMorePages is never set, so it keeps its default of False
    ''' and the document ends after this single page. Nothing is returned; all output goes through
    ''' ev.Graphics.
    ''' </summary>
    Private Sub pd_ImprimeMéridiennePortrait(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        ' Every drawing call below goes through this page surface, so any coordinate passed to it
        ' must already be converted from world units with the A4 scale and the xCentre/yCentre
        ' origin.
        Dim g As System.Drawing.Graphics = ev.Graphics

        ' p0, p1 and p2 are loop indexes. p8 walks the hour lines, and p9 holds the character
        ' count of an hour label, which sets how far that label is pulled left.
        Dim p0, p1, p2, p8, p9 As Integer
        ' j and k usually hold the first point of a segment or a label position after conversion.
        ' i holds the marker diameter in page units, and LgChName holds a label's character count
        ' used to shift text left.
        Dim j, k, i, LgChName As Single
        ' Horizontal text offset for hour labels, computed as -7 page units per character so that
        ' longer labels start further left of their anchor.
        Dim xx As Single
        ' Red, green and blue components read from each meridian curve point. Color.FromArgb
        ' raises an error unless each one lies in 0..255.
        Dim r1, v1, b1 As Integer

        ' First colour ramp, running blue to red. It is used for circle outlines in the northern
        ' hemisphere and indexed by column p1 = 2..8 of DcliXY.
        Dim PenBleu As New Pen(Color.FromArgb(0, 0, 255), 1)
        Dim PenCyan As New Pen(Color.FromArgb(59, 175, 255), 1)
        Dim PenTurquo As New Pen(Color.FromArgb(116, 255, 226), 1)
        Dim PenLime As New Pen(Color.FromArgb(168, 255, 173), 1)
        Dim PenJaune As New Pen(Color.FromArgb(225, 255, 114), 1)
        Dim PenOrange As New Pen(Color.FromArgb(255, 166, 56), 1)
        Dim PenRouge As New Pen(Color.FromArgb(255, 0, 0), 1)

        ' Filled counterparts of the ramp above. They fill markers in the northern hemisphere, and
        ' the southern branch uses the same brushes in reverse order.
        Dim BrushBleu As New SolidBrush(Color.FromArgb(0, 0, 255))
        Dim BrushCyan As New SolidBrush(Color.FromArgb(59, 175, 255))
        Dim BrushTurquo As New SolidBrush(Color.FromArgb(116, 255, 226))
        Dim BrushLime As New SolidBrush(Color.FromArgb(168, 255, 173))
        Dim BrushJaune As New SolidBrush(Color.FromArgb(225, 255, 114))
        Dim BrushOrange As New SolidBrush(Color.FromArgb(255, 166, 56))
        Dim BrushRouge As New SolidBrush(Color.FromArgb(255, 0, 0))

        ' Ramp ordered red to blue. Only the Orange2, Jaune2, Lime2, Turquo2, Cyan2 and Bleu2 pens
        ' are picked below, for the TB..TG curves in the northern hemisphere.
        Dim PenRouge2 As New Pen(Color.FromArgb(255, 0, 0), 1)
        Dim PenOrange2 As New Pen(Color.FromArgb(255, 175, 59), 1)
        Dim PenJaune2 As New Pen(Color.FromArgb(226, 255, 116), 1)
        Dim PenLime2 As New Pen(Color.FromArgb(173, 255, 168), 1)
        Dim PenTurquo2 As New Pen(Color.FromArgb(114, 255, 225), 1)
        Dim PenCyan2 As New Pen(Color.FromArgb(56, 166, 255), 1)
        Dim PenBleu2 As New Pen(Color.FromArgb(0, 0, 255), 1)

        ' Second set of filled brushes with the same colours as the first. The code below always
        ' fills with the first set.
        Dim BrushBleu2 As New SolidBrush(Color.FromArgb(0, 0, 255))
        Dim BrushCyan2 As New SolidBrush(Color.FromArgb(59, 175, 255))
        Dim BrushTurquo2 As New SolidBrush(Color.FromArgb(116, 255, 226))
        Dim BrushLime2 As New SolidBrush(Color.FromArgb(168, 255, 173))
        Dim BrushJaune2 As New SolidBrush(Color.FromArgb(225, 255, 114))
        Dim BrushOrange2 As New SolidBrush(Color.FromArgb(255, 166, 56))
        Dim BrushRouge2 As New SolidBrush(Color.FromArgb(255, 0, 0))

        ' Pens for the highlighted minute curves DMinA..DMinG. Each curve takes a different entry
        ' depending on the hemisphere flag.
        Dim PenBleu3 As New Pen(Color.FromArgb(0, 0, 255), 1)
        Dim PenCyan3 As New Pen(Color.FromArgb(59, 175, 255), 1)
        Dim PenTurquo3 As New Pen(Color.FromArgb(116, 255, 226), 1)
        Dim PenLime3 As New Pen(Color.FromArgb(168, 255, 173), 1)
        Dim PenJaune3 As New Pen(Color.FromArgb(225, 255, 114), 1)
        Dim PenOrange3 As New Pen(Color.FromArgb(255, 166, 56), 1)
        Dim PenRouge3 As New Pen(Color.FromArgb(255, 0, 0), 1)

        ' Reversed ramp for the southern hemisphere, used both for circle outlines and for the
        ' TB..TG curves.
        Dim PenRouge4 As New Pen(Color.FromArgb(255, 0, 0), 1)
        Dim PenOrange4 As New Pen(Color.FromArgb(255, 175, 59), 1)
        Dim PenJaune4 As New Pen(Color.FromArgb(226, 255, 116), 1)
        Dim PenLime4 As New Pen(Color.FromArgb(173, 255, 168), 1)
        Dim PenTurquo4 As New Pen(Color.FromArgb(114, 255, 225), 1)
        Dim PenCyan4 As New Pen(Color.FromArgb(56, 166, 255), 1)
        Dim PenBleu4 As New Pen(Color.FromArgb(0, 0, 255), 1)

        ' Grey pens of widths 0.5, 1 and 2. The minute lines choose among them by the value of
        ' LgMinMer(...).ep.
        Dim PenGris05 As New Pen(System.Drawing.Color.Gray, 0.5)
        Dim PenGris1 As New Pen(System.Drawing.Color.Gray, 1)
        Dim PenGris2 As New Pen(System.Drawing.Color.Gray, 2)

        ' Black pens. Width 2.5 outlines DssTB, width 2 draws minute lines with ep = 0, and width
        ' 1 draws the centre cross and the small circles beside the meridian labels.
        Dim PenNoir05 As New Pen(System.Drawing.Color.Black, 0.5)
        Dim PenNoir1 As New Pen(System.Drawing.Color.Black, 1)
        Dim PenNoir2 As New Pen(System.Drawing.Color.Black, 2)
        Dim PenNoir25 As New Pen(System.Drawing.Color.Black, 2.5)

        ' Half-width pens. Red 0.5 draws the TA..TG curves when colour variation is off.
        Dim PenOrange05 As New Pen(Color.Orange, 0.5)
        Dim PenRouge05 As New Pen(System.Drawing.Color.Red, 0.5)
        Dim PenRouge1 As New Pen(System.Drawing.Color.Red, 1)

        ' Lime pen for the style line built from DssSty(0) and DssSty(1).
        Dim PenLime1 As New Pen(System.Drawing.Color.Lime, 1)

        ' DodgerBlue half-width pen that outlines the birthday marker squares.
        Dim PenBleu05 As New Pen(System.Drawing.Color.DodgerBlue, 0.5)
        Dim PenTurquoise05 As New Pen(System.Drawing.Color.Turquoise, 0.5)
        Dim PenMagenta05 As New Pen(System.Drawing.Color.Magenta, 0.5)

        ' Shared solid brushes. BrushNoir fills the point markers whenever one of the temporary,
        ' Babylonian or Italian hour options is on.
        Dim BrushCyc As New SolidBrush(Color.Red)
        Dim BrushNoir As New SolidBrush(System.Drawing.Color.Black)
        Dim BrushBleuClair As New SolidBrush(Color.DodgerBlue)

        ' X and Y usually hold the second point of a segment after conversion, or the raw marker
        ' size Ro before a marker is drawn.
        Dim X, Y As Single
        ' Upper loop bound copied from one of the shared up* counters before each loop. Every loop
        ' reads it inclusively.
        Dim rDL As Integer

        ' PaperSize reports its width and height in hundredths of an inch. They are read as Single
        ' so the scale arithmetic below is done in floating point.
        Dim paperWidth As Single = ev.PageSettings.PaperSize.Width
        Dim paperheight As Single = ev.PageSettings.PaperSize.Height

        ' The 8 pt Arial line height measured on this page surface is the unit for every margin
        ' and header row, so the layout follows the printer's resolution.
        Dim f As New Font("Arial", 8)
        Dim hauteurLigne As Single
        hauteurLigne = f.GetHeight(g)
        ' Sixteen line heights are kept free of drawing: the mapping below places the top of the
        ' drawing 5 lines down and its bottom 11 lines above the paper's lower edge.
        Dim hauteurTotale As Single = hauteurLigne * 16

        ' Scale from world units to page units, chosen so the drawing's full height fills the
        ' paper minus the reserved lines; maxY must exceed minY for a finite positive scale. For
        ' example, paperheight 1169, line height 13 and minY..maxY of -100..100 give (1169 - 208)
        ' / 200 = 4.805.
        A4 = (paperheight - hauteurTotale) / (maxY - minY)

        ' Puts the midpoint of minX..maxX at the centre of the paper. With paperWidth 827 and
        ' minX..maxX of -80..80, the subtracted term is 0 and xCentre = 413.5.
        Dim xCentre As Single = paperWidth / 2 - (maxX * A4 + minX * A4) / 2
        ' Y is negated on the page because page y grows downward, so maxY lands exactly 5 line
        ' heights from the top. With A4 4.805, maxY 100 and line height 13: yCentre = 480.5 + 65 =
        ' 545.5, so world y = 100 maps to -480.5 + 545.5 = 65 and world y = -100 maps to 1026.
        Dim yCentre As Single = maxY * A4 + (hauteurLigne * 5)

        'zone adresse
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, X:=hauteurLigne * 2, Y:=hauteurLigne * 1)
        ' Header rows are stacked at 1 to 5 line heights from the top and indented by 2 line
        ' heights. This row joins the latitude, longitude and declination labels from the form.
        g.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, X:=hauteurLigne * 2, Y:=hauteurLigne * 2)
        ' The three style options each write to header row 3 independently, so when more than one
        ' is checked their texts overprint on the same row.
        If FrmCentreInaccessible.optStyleDroit.Checked = True Then
            g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  " & "Option: Style conique", New Font("Arial", 8), Brushes.Black, X:=hauteurLigne * 2, Y:=hauteurLigne * 3)
        End If
        If FrmCentreInaccessible.optStyleTronqué.Checked = True Then
            g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  " & "Option: Style tronqué", New Font("Arial", 8), Brushes.Black, X:=hauteurLigne * 2, Y:=hauteurLigne * 3)
        End If
        If FrmCentreInaccessible.optStyleMaxi.Checked = True Then
            g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  " & "Option: Style grande largeur", New Font("Arial", 8), Brushes.Black, X:=hauteurLigne * 2, Y:=hauteurLigne * 3)
        End If
        ' Row 4 is always written. Row 5 then names the hour reference only when the local or the
        ' Greenwich option on FrmCentreInaccessible is checked.
        g.DrawString("Méridienne de temps moyen", New Font("Arial", 8), Brushes.DodgerBlue, X:=hauteurLigne * 2, Y:=hauteurLigne * 4)
        If FrmCentreInaccessible.optHeureLocale.Checked = True Then
            g.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue, X:=hauteurLigne * 2, Y:=hauteurLigne * 5)
        End If
        If FrmCentreInaccessible.optHeureGreenwich.Checked = True Then
            g.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue, X:=hauteurLigne * 2, Y:=hauteurLigne * 5)
        End If

        'CADRE / TRAME
        ' DssTB
        For p0 = 0 To upDssTB Step 1
            ' Every DssTB segment, index 0 through upDssTB, is always drawn with the thick black
            ' pen, whatever the flags say. Each end point goes through the same world-to-page
            ' conversion.
            j = DssTB(p0).x1
            k = DssTB(p0).y1
            'convert to pagegeometry unit
            j = j * A4 + xCentre
            k = k * -A4 + yCentre
            Dim A As New PointF(j, k)
            X = DssTB(p0).x2
            Y = DssTB(p0).y2
            'convert to pagegeometry unit
            X = X * A4 + xCentre
            Y = Y * -A4 + yCentre
            Dim B As New PointF(X, Y)
            g.DrawLine(PenNoir25, A, B)
        Next p0

        'DessCad
        'CADRE
        If flagCadreTrame = True Then

            ' Runs only when flagCadreTrame is set. It draws exactly five frame segments,
            ' DssCad(0) to DssCad(4), then every grid segment Trame(0..upTrame), all in thin grey.
            For p0 = 0 To 4 Step 1
                j = DssCad(p0).x1
                k = DssCad(p0).y1
                'convert to pagegeometry unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre

                Dim A As New PointF(j, k)
                X = DssCad(p0).x2
                Y = DssCad(p0).y2
                'convert to pagegeometry unit
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                Dim B As New PointF(X, Y)
                g.DrawLine(PenGris1, A, B)
            Next p0
            ' TRAME
            rDL = upTrame
            For p0 = 0 To rDL Step 1
                j = Trame(p0).Ax
                k = Trame(p0).Ay
                'convert to pagegeometry unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                Dim A As New PointF(j, k)
                X = Trame(p0).Bx
                Y = Trame(p0).By
                'convert to pagegeometry unit
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                Dim B As New PointF(X, Y)
                g.DrawLine(PenGris1, A, B)
            Next p0
        End If

        ' The page shows either the hour view (markers, hour curves and hour lines) or the minute
        ' view (minute lines, numbers and highlighted curves), never both. flagDessinerMinutes
        ' selects which.
        If flagDessinerMinutes = False Then

            ' GRAPHISMES
            ' CERCLES CLIs

            If flagBaCercles = False Then

                ' Outline circles are drawn only when flagBaCercles is off. When it is on, the
                ' TA..TG curves further down are drawn instead.
                rDL = upDcliXY
                For p0 = 0 To rDL Step 1
                    Dim PenRouge1H As New Pen(System.Drawing.Color.Red, 1)
                    ' Columns 2..8 of each DcliXY row hold the marker centres, and column 1 holds
                    ' only the marker size Ro that all of them share. Any column whose X is 0 is
                    ' skipped.
                    For p1 = 2 To 8 Step 1

                        If DcliXY(p0, p1).X = 0 Then
                        Else
                            j = DcliXY(p0, p1).Xo
                            k = DcliXY(p0, p1).Yo
                            'convert to Pt unit
                            j = j * A4 + xCentre
                            k = k * -A4 + yCentre
                            ' Only Ro values of 8, 12 and 16 set the diameter i and shift the box
                            ' by half of it so the circle is centred. For example, with Ro 12 and
                            ' a centre at (300, 400), the box is (294, 394, 12, 12). Any other Ro
                            ' leaves j and k unshifted and i at whatever it last held.
                            X = DcliXY(p0, 1).Ro
                            Y = DcliXY(p0, 1).Ro
                            If X = 8 Then
                                i = X
                                j = j - 4
                                k = k - 4
                            End If
                            If X = 12 Then
                                i = X
                                j = j - 6
                                k = k - 6
                            End If
                            If X = 16 Then
                                i = X
                                j = j - 8
                                k = k - 8
                            End If
                            Dim RepèreRectangle As New RectangleF(j, k, i, i)
                            ' When any of the temporary, Babylonian or Italian hour options is on,
                            ' markers turn neutral grey so the coloured hour lines drawn later
                            ' stand out.
                            If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = True Then
                                g.DrawEllipse(PenGris1, RepèreRectangle)
                            End If
                            If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = False Then

                                ' With colour variation off, every circle is red. With it on, the
                                ' colour comes from the column: in the north it runs blue at
                                ' column 2 to red at column 8, and in the south the order is
                                ' reversed, red to blue.
                                If flagColorVar = False Then
                                    g.DrawEllipse(PenRouge1H, RepèreRectangle)
                                End If
                                If flagColorVar = True Then
                                    If FlagHemiNord = True Then
                                        If p1 = 2 Then ' LEGENDE 
                                            g.DrawEllipse(PenBleu, RepèreRectangle)
                                        End If
                                        If p1 = 3 Then ' LEGENDE 
                                            g.DrawEllipse(PenCyan, RepèreRectangle)
                                        End If
                                        If p1 = 4 Then ' LEGENDE 
                                            g.DrawEllipse(PenTurquo, RepèreRectangle)
                                        End If
                                        If p1 = 5 Then ' LEGENDE 
                                            g.DrawEllipse(PenLime, RepèreRectangle)
                                        End If
                                        If p1 = 6 Then ' LEGENDE 
                                            g.DrawEllipse(PenJaune, RepèreRectangle)
                                        End If
                                        If p1 = 7 Then ' LEGENDE 
                                            g.DrawEllipse(PenOrange, RepèreRectangle)
                                        End If
                                        If p1 = 8 Then ' LEGENDE 
                                            g.DrawEllipse(PenRouge1H, RepèreRectangle)
                                        End If
                                    End If
                                    If FlagHemiSud = True Then
                                        If p1 = 2 Then ' LEGENDE 
                                            g.DrawEllipse(PenRouge1H, RepèreRectangle)
                                        End If
                                        If p1 = 3 Then ' LEGENDE 
                                            g.DrawEllipse(PenOrange4, RepèreRectangle)
                                        End If
                                        If p1 = 4 Then ' LEGENDE 
                                            g.DrawEllipse(PenJaune4, RepèreRectangle)
                                        End If
                                        If p1 = 5 Then ' LEGENDE 
                                            g.DrawEllipse(PenLime4, RepèreRectangle)
                                        End If
                                        If p1 = 6 Then ' LEGENDE 
                                            g.DrawEllipse(PenTurquo4, RepèreRectangle)
                                        End If
                                        If p1 = 7 Then ' LEGENDE 
                                            g.DrawEllipse(PenCyan4, RepèreRectangle)
                                        End If
                                        If p1 = 8 Then ' LEGENDE 
                                            g.DrawEllipse(PenBleu4, RepèreRectangle)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next p1
                Next p0

            End If

            ' PASTILLES CLIs---------------------------------------------------
            If flagPastilles = True Then

                ' Filled markers use the same skip rule, centring and colour scheme as the outline
                ' circles, but their size comes straight from Ro (X and Y), not from i.
                rDL = upDcliXY
                For p0 = 0 To rDL Step 1
                    For p1 = 2 To 8 Step 1
                        Dim RepèreRempli As New System.Drawing.SolidBrush(Color.Red)
                        If DcliXY(p0, p1).X = 0 Then
                        Else
                            j = DcliXY(p0, p1).Xo
                            k = DcliXY(p0, p1).Yo
                            'convert to pagegeometry unit
                            j = j * A4 + xCentre
                            k = k * -A4 + yCentre
                            X = DcliXY(p0, 1).Ro
                            Y = DcliXY(p0, 1).Ro
                            If X = 8 Then
                                i = X
                                j = j - 4
                                k = k - 4
                            End If
                            If X = 12 Then
                                i = X
                                j = j - 6
                                k = k - 6
                            End If
                            If X = 16 Then
                                i = X
                                j = j - 8
                                k = k - 8
                            End If

                            ' Solid black fill replaces the colour scheme whenever any of the
                            ' extra hour options is on.
                            If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = True Then
                                g.FillEllipse(BrushNoir, New RectangleF(j, k, X, Y))
                            End If
                            If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = False Then
                                If flagColorVar = False Then
                                    g.FillEllipse(RepèreRempli, New RectangleF(j, k, X, Y))
                                End If
                                If flagColorVar = True Then
                                    If FlagHemiNord = True Then
                                        If p1 = 2 Then ' LEGENDE 
                                            g.FillEllipse(BrushBleu, New RectangleF(j, k, X, Y))
                                        End If
                                        If p1 = 3 Then ' LEGENDE 
                                            g.FillEllipse(BrushCyan, New RectangleF(j, k, X, Y))
                                        End If
                                        If p1 = 4 Then ' LEGENDE 
                                            g.FillEllipse(BrushTurquo, New RectangleF(j, k, X, Y))
                                        End If
                                        If p1 = 5 Then ' LEGENDE 
                                            g.FillEllipse(BrushLime, New RectangleF(j, k, X, Y))
                                        End If
                                        If p1 = 6 Then ' LEGENDE 
                                            g.FillEllipse(BrushJaune, New RectangleF(j, k, X, Y))
                                        End If
                                        If p1 = 7 Then ' LEGENDE 
                                            g.FillEllipse(BrushOrange, New RectangleF(j, k, X, Y))
                                        End If
                                        If p1 = 8 Then ' LEGENDE 
                                            g.FillEllipse(BrushRouge, New RectangleF(j, k, X, Y))
                                        End If
                                    End If
                                    If FlagHemiSud = True Then
                                        If p1 = 2 Then ' LEGENDE 
                                            g.FillEllipse(BrushRouge, New RectangleF(j, k, X, Y))
                                        End If
                                        If p1 = 3 Then ' LEGENDE 
                                            g.FillEllipse(BrushOrange, New RectangleF(j, k, X, Y))
                                        End If
                                        If p1 = 4 Then ' LEGENDE 
                                            g.FillEllipse(BrushJaune, New RectangleF(j, k, X, Y))
                                        End If
                                        If p1 = 5 Then ' LEGENDE 
                                            g.FillEllipse(BrushLime, New RectangleF(j, k, X, Y))
                                        End If
                                        If p1 = 6 Then ' LEGENDE 
                                            g.FillEllipse(BrushTurquo, New RectangleF(j, k, X, Y))
                                        End If
                                        If p1 = 7 Then ' LEGENDE 
                                            g.FillEllipse(BrushCyan, New RectangleF(j, k, X, Y))
                                        End If
                                        If p1 = 8 Then ' LEGENDE 
                                            g.FillEllipse(BrushBleu, New RectangleF(j, k, X, Y))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next p1
                Next p0
            End If

            ' TRAITS BA ---------------------------------------------------------------------------------
            If flagBaCercles = True Then

                ' TA
                Dim RepèreRouge1H As New Pen(System.Drawing.Color.Red, 1)

                ' Each curve TA..TG is a polyline. Pairing index p0 - 1 with p0 for p0 = 1..upTA -
                ' 1 joins stored points 0 through upTA - 1. A bound below 2 draws nothing.
                rDL = upTA - 1
                For p0 = 1 To rDL Step 1
                    j = TA(p0 - 1).X
                    k = TA(p0 - 1).Y
                    'convert to Pt unit
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    Dim A As New PointF(j, k)
                    X = TA(p0).X
                    Y = TA(p0).Y
                    'convert to Pt unit
                    X = X * A4 + xCentre
                    Y = Y * -A4 + yCentre
                    Dim B As New PointF(X, Y)
                    ' Each TA..TG curve follows the same three-way colour choice: grey when an
                    ' extra hour option is on, otherwise red at half width without colour
                    ' variation, otherwise a colour set by the curve and the hemisphere.
                    If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = True Then
                        g.DrawLine(PenGris1, A, B)
                    End If
                    If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = False Then

                        If flagColorVar = False Then
                            g.DrawLine(PenRouge05, A, B)
                        End If
                        If (FlagHemiNord = True) And (flagColorVar = True) Then
                            g.DrawLine(PenBleu, A, B)
                        End If
                        If (FlagHemiSud = True) And (flagColorVar = True) Then
                            g.DrawLine(RepèreRouge1H, A, B)
                        End If
                    End If
                Next p0

                'TB
                rDL = upTB - 1
                ' TB uses orange in both hemispheres, with the slightly different orange of the
                ' second or fourth ramp.
                For p0 = 1 To rDL Step 1

                    j = TB(p0 - 1).X
                    k = TB(p0 - 1).Y
                    'convert to Pt unit
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    Dim A As New PointF(j, k)
                    X = TB(p0).X
                    Y = TB(p0).Y
                    'convert to Pt unit
                    X = X * A4 + xCentre
                    Y = Y * -A4 + yCentre
                    Dim B As New PointF(X, Y)
                    If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = True Then
                        g.DrawLine(PenGris1, A, B)
                    End If
                    If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = False Then

                        If flagColorVar = False Then
                            g.DrawLine(PenRouge05, A, B)
                        End If
                        If (FlagHemiNord = True) And (flagColorVar = True) Then
                            g.DrawLine(PenOrange2, A, B)
                        End If
                        If (FlagHemiSud = True) And (flagColorVar = True) Then
                            g.DrawLine(PenOrange4, A, B)
                        End If
                    End If
                Next p0

                'TC
                rDL = upTC - 1
                ' TC follows the same pattern with the yellow pens.
                For p0 = 1 To rDL Step 1
                    j = TC(p0 - 1).X
                    k = TC(p0 - 1).Y
                    'convert to Pt unit
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    Dim A As New PointF(j, k)
                    X = TC(p0).X
                    Y = TC(p0).Y
                    'convert to Pt unit
                    X = X * A4 + xCentre
                    Y = Y * -A4 + yCentre
                    Dim B As New PointF(X, Y)
                    If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = True Then
                        g.DrawLine(PenGris1, A, B)
                    End If
                    If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = False Then
                        If flagColorVar = False Then
                            g.DrawLine(PenRouge05, A, B)
                        End If
                        If (FlagHemiNord = True) And (flagColorVar = True) Then
                            g.DrawLine(PenJaune2, A, B)
                        End If
                        If (FlagHemiSud = True) And (flagColorVar = True) Then
                            g.DrawLine(PenJaune4, A, B)
                        End If
                    End If
                Next p0

                ' TD
                rDL = upTD - 1
                ' TD follows the same pattern with the lime pens.
                For p0 = 1 To rDL Step 1
                    j = TD(p0 - 1).X
                    k = TD(p0 - 1).Y
                    'convert to Pt unit
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    Dim A As New PointF(j, k)
                    X = TD(p0).X
                    Y = TD(p0).Y
                    'convert to Pt unit
                    X = X * A4 + xCentre
                    Y = Y * -A4 + yCentre
                    Dim B As New PointF(X, Y)
                    If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = True Then
                        g.DrawLine(PenGris1, A, B)
                    End If
                    If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = False Then
                        If flagColorVar = False Then
                            g.DrawLine(PenRouge05, A, B)
                        End If

                        If (FlagHemiNord = True) And (flagColorVar = True) Then
                            g.DrawLine(PenLime2, A, B)
                        End If
                        If (FlagHemiSud = True) And (flagColorVar = True) Then
                            g.DrawLine(PenLime4, A, B)
                        End If
                    End If
                Next p0

                ' TE
                rDL = upTE - 1
                ' TE follows the same pattern with the turquoise pens.
                For p0 = 1 To rDL Step 1
                    j = TE(p0 - 1).X
                    k = TE(p0 - 1).Y
                    'convert to Pt unit
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    Dim A As New PointF(j, k)
                    X = TE(p0).X
                    Y = TE(p0).Y
                    'convert to Pt unit
                    X = X * A4 + xCentre
                    Y = Y * -A4 + yCentre
                    Dim B As New PointF(X, Y)
                    If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = True Then
                        g.DrawLine(PenGris1, A, B)
                    End If
                    If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = False Then
                        If flagColorVar = False Then
                            g.DrawLine(PenRouge05, A, B)
                        End If
                        If (FlagHemiNord = True) And (flagColorVar = True) Then
                            g.DrawLine(PenTurquo2, A, B)
                        End If
                        If (FlagHemiSud = True) And (flagColorVar = True) Then
                            g.DrawLine(PenTurquo4, A, B)
                        End If
                    End If
                Next p0

                ' TF
                rDL = upTF - 1
                ' TF follows the same pattern with the cyan pens.
                For p0 = 1 To rDL Step 1
                    j = TF(p0 - 1).X
                    k = TF(p0 - 1).Y
                    'convert to Pt unit
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    Dim A As New PointF(j, k)
                    X = TF(p0).X
                    Y = TF(p0).Y
                    'convert to Pt unit
                    X = X * A4 + xCentre
                    Y = Y * -A4 + yCentre
                    Dim B As New PointF(X, Y)
                    If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = True Then
                        g.DrawLine(PenGris1, A, B)
                    End If
                    If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = False Then

                        If flagColorVar = False Then
                            g.DrawLine(PenRouge05, A, B)
                        End If
                        If (FlagHemiNord = True) And (flagColorVar = True) Then
                            g.DrawLine(PenCyan2, A, B)
                        End If
                        If (FlagHemiSud = True) And (flagColorVar = True) Then
                            g.DrawLine(PenCyan4, A, B)
                        End If
                    End If
                Next p0

                ' TG
                rDL = upTG - 1
                ' TG is blue in both hemispheres, taken from the second or the fourth ramp.
                For p0 = 1 To rDL Step 1
                    j = TG(p0 - 1).X
                    k = TG(p0 - 1).Y
                    'convert to Pt unit
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    Dim A As New PointF(j, k)
                    X = TG(p0).X
                    Y = TG(p0).Y
                    'convert to Pt unit
                    X = X * A4 + xCentre
                    Y = Y * -A4 + yCentre
                    Dim B As New PointF(X, Y)
                    If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = True Then
                        g.DrawLine(PenGris1, A, B)
                    End If
                    If (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques) = False Then

                        If flagColorVar = False Then
                            g.DrawLine(PenRouge05, A, B)
                        End If
                        If (FlagHemiNord = True) And (flagColorVar = True) Then
                            g.DrawLine(PenBleu2, A, B)
                        End If
                        If (FlagHemiSud = True) And (flagColorVar = True) Then
                            g.DrawLine(PenBleu4, A, B)
                        End If
                    End If
                Next p0


            End If


            ' HEURES XY----------------------------------------------------------

            Dim PenNoir1H As New Pen(System.Drawing.Color.Black, 1)

            ' Each hour line runs from (x1, y1) to (x2, y2). Its text is drawn in 12 pt at (x3,
            ' y3), converted into the variables HrX and HrY that are declared outside this method.
            rDL = upHeureXY
            For p8 = 0 To rDL Step 1

                p9 = VB.Len(HeureXY(p8).Heure)
                ' Moves the label left by 7 page units per character. A two-character hour such as
                ' "12" starts 14 units left of its anchor.
                xx = -7 * p9
                j = HeureXY(p8).x1
                k = HeureXY(p8).y1
                'convert to pagegeometry unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                Dim A As New PointF(j, k)
                X = HeureXY(p8).x2
                Y = HeureXY(p8).y2
                'convert to pagegeometry unit
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                Dim B As New PointF(X, Y)

                HrX = HeureXY(p8).x3
                HrY = HeureXY(p8).y3
                'convert to pagegeometry unit
                HrX = HrX * A4 + xCentre
                HrY = HrY * -A4 + yCentre

                ' Once this statement runs, any runtime error later in the method skips to the
                ' next statement instead of ending the print, so a bad entry leaves a gap in the
                ' page rather than an exception.
                On Error Resume Next
                g.DrawLine(PenNoir1H, A, B)
                g.DrawString(HeureXY(p8).Heure, New Font("Arial", 12), Brushes.Black, X:=HrX + xx, Y:=HrY)

            Next p8
        End If

        If flagDessinerMinutes = True Then
            ' dessiner les lignes
            rDL = upLgMM
            ' Minute lines start at index 1. A line whose first point is exactly (0, 0) is
            ' skipped. The ep field picks the pen: 1, 2 and 3 give grey of width 0.5, 1 and 2, 0
            ' gives black of width 2, and any other value draws nothing.
            For p1 = 1 To rDL Step 1
                j = LgMinMer(p1).x1
                k = LgMinMer(p1).y1
                'convert to pagegeometry unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                X = LgMinMer(p1).x2
                Y = LgMinMer(p1).y2
                'convert to pagegeometry unit
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                Dim A As New PointF(j, k)
                Dim B As New PointF(X, Y)
                If (LgMinMer(p1).x1 = 0) And (LgMinMer(p1).y1 = 0) Then
                Else
                  If LgMinMer(p1).ep = 1 Then
                            g.DrawLine(PenGris05, A, B)
                        End If
                        If LgMinMer(p1).ep = 2 Then
                            g.DrawLine(PenGris1, A, B)
                        End If
                        If LgMinMer(p1).ep = 3 Then
                            g.DrawLine(PenGris2, A, B)
                        End If
                        If LgMinMer(p1).ep = 0 Then
                            g.DrawLine(PenNoir2, A, B)
                        End If
                End If
            Next p1

            ' dessiner les nombres des heures

            rDL = upnMM
            ' Number labels are also read from index 1 and pulled left by a multiple of their
            ' length so they sit roughly centred on their anchor.
            For p1 = 1 To rDL Step 1
                j = nMM(p1).x
                k = nMM(p1).y
                'convert to pagegeometry unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                LgChName = VB.Len(nMM(p1).N)
                ' The "M" label is printed in 12 pt only when local solar time is chosen; with
                ' other options it is omitted. Other labels use 8 pt and 4 units per character, so
                ' "45" shifts 8 units left.
                If nMM(p1).N = "M" Then
                    If FrmCentreInaccessible.optHeureLocale.Checked = True Then
                        g.DrawString("M", New Font("Arial", 12), Brushes.Cyan, X:=j - (LgChName * 9), Y:=k)
                    End If
                Else
                    g.DrawString(nMM(p1).N, New Font("Arial", 8), Brushes.Cyan, X:=j - (LgChName * 4), Y:=k)
                End If
            Next p1


            ' HEURES SURBRILLANCES

            ' DMInA surbrillance
            For p1 = 1 To upDMInA - 2 Step 1
                ' Each highlighted minute curve DMinA..DMinG joins point p1 to p1 + 1 for p1 =
                ' 1..upDMIn? - 2, so it covers stored points 1 through upDMIn? - 1. Each curve
                ' takes one pen from the third ramp for the north and another for the south.
                j = DMinA(p1).X
                k = DMinA(p1).Y
                On Error Resume Next
                'convert to Pt unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                X = DMinA(p1 + 1).X
                Y = DMinA(p1 + 1).Y
                'convert to Pt unit
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                On Error Resume Next
                Dim A As New PointF(j, k)
                Dim B As New PointF(X, Y)
                'trace de surbrillance
                If FlagHemiNord = True Then
                    ' Both hemisphere tests are independent Ifs, so if both flags were set, the
                    ' second colour would be drawn over the first.
                    g.DrawLine(PenBleu3, A, B)
                End If
                If FlagHemiSud = True Then
                    g.DrawLine(PenRouge3, A, B)
                End If
            Next p1

            'DMInB surbrillance
            For p1 = 1 To upDMInB - 2 Step 1
                ' DMinB uses cyan in the north and orange in the south.
                j = DMinB(p1).X
                k = DMinB(p1).Y
                'convert to Pt unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                X = DMinB(p1 + 1).X
                Y = DMinB(p1 + 1).Y
                'convert to Pt unit
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                Dim A As New PointF(j, k)
                Dim B As New PointF(X, Y)
                If FlagHemiNord = True Then
                    g.DrawLine(PenCyan3, A, B)
                End If
                If FlagHemiSud = True Then
                    g.DrawLine(PenOrange3, A, B)
                End If
            Next p1

            ' DMInC surbrillance
            For p1 = 1 To upDMInC - 2 Step 1
                ' DMinC uses turquoise in the north and yellow in the south.
                j = DMinC(p1).X
                k = DMinC(p1).Y
                'convert to Pt unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                X = DMinC(p1 + 1).X
                Y = DMinC(p1 + 1).Y
                'convert to Pt unit
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                Dim A As New PointF(j, k)
                Dim B As New PointF(X, Y)
                If FlagHemiNord = True Then
                    g.DrawLine(PenTurquo3, A, B)
                End If
                If FlagHemiSud = True Then
                    g.DrawLine(PenJaune3, A, B)
                End If
            Next p1

            ' DMInD surbrillance 
            For p1 = 1 To upDMInD - 2 Step 1
                ' DMinD uses lime in the north and turquoise in the south.
                j = DMinD(p1).X
                k = DMinD(p1).Y
                'convert to Pt unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                X = DMinD(p1 + 1).X
                Y = DMinD(p1 + 1).Y
                'convert to Pt unit
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                Dim A As New PointF(j, k)
                Dim B As New PointF(X, Y)
                If FlagHemiNord = True Then
                    g.DrawLine(PenLime3, A, B)
                End If
                If FlagHemiSud = True Then
                    g.DrawLine(PenTurquo3, A, B)
                End If
            Next p1

            'DMinE surbrillance 
            For p1 = 1 To upDMInE - 2 Step 1
                ' DMinE uses yellow in the north and cyan in the south.
                j = DMinE(p1).X
                k = DMinE(p1).Y
                'convert to Pt unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                X = DMinE(p1 + 1).X
                Y = DMinE(p1 + 1).Y
                'convert to Pt unit
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                Dim A As New PointF(j, k)
                Dim B As New PointF(X, Y)
                If FlagHemiNord = True Then
                    g.DrawLine(PenJaune3, A, B)
                End If
                If FlagHemiSud = True Then
                    g.DrawLine(PenCyan3, A, B)
                End If
            Next p1

            'DMInF surbrillance 
            For p1 = 1 To upDMInF - 2 Step 1
                ' DMinF uses orange in the north and blue in the south.
                j = DMinF(p1).X
                k = DMinF(p1).Y
                'convert to Pt unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                X = DMinF(p1 + 1).X
                Y = DMinF(p1 + 1).Y
                'convert to Pt unit
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                Dim A As New PointF(j, k)
                Dim B As New PointF(X, Y)
                If FlagHemiNord = True Then
                    g.DrawLine(PenOrange3, A, B)
                End If
                If FlagHemiSud = True Then
                    g.DrawLine(PenBleu3, A, B)
                End If
            Next p1

            'DMinG surbrillance
            For p1 = 1 To upDMInG - 2 Step 1
                ' DMinG uses red in the north and orange in the south.
                j = DMinG(p1).X
                k = DMinG(p1).Y
                'convert to Pt unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                X = DMinG(p1 + 1).X
                Y = DMinG(p1 + 1).Y
                'convert to Pt unit
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                Dim A As New PointF(j, k)
                Dim B As New PointF(X, Y)
                If FlagHemiNord = True Then
                    g.DrawLine(PenRouge3, A, B)
                End If
                If FlagHemiSud = True Then
                    g.DrawLine(PenOrange3, A, B)
                End If
            Next p1

        End If

        'HEURES TEMPORAIRES
        If flagHeurestemporaires = True Then
            ' The storage layout of HTempo depends on ValLATITUDE. Up to 58, each of the 13 rows
            ' is one straight line from column 0's (x1, y1) to column 1's (x2, y2). Above 58, each
            ' row is a polyline through columns 0 to 188.
            If ValLATITUDE <= 58 Then
                For p1 = 0 To 12 Step 1
                    Dim PenOr As New Pen(Color.Gold)
                    j = HTempo(p1, 0).x1
                    k = HTempo(p1, 0).y1
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    ' Point takes integer coordinates, so the converted Single values are rounded
                    ' by the implicit conversion that Option Strict Off permits. These gold lines
                    ' can therefore sit up to half a unit from exact.
                    Dim A As New Point(j, k)
                    X = HTempo(p1, 1).x2
                    Y = HTempo(p1, 1).y2
                    X = X * A4 + xCentre
                    Y = Y * -A4 + yCentre
                    Dim B As New Point(X, Y)
                    g.DrawLine(PenOr, A, B)
                Next p1
                ' Labels are placed at column 1's Nx/Ny, but the text comes from column 0's NH.
                For p1 = 0 To 12 Step 1
                    j = HTempo(p1, 1).Nx
                    k = HTempo(p1, 1).Ny
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    g.DrawString(HTempo(p1, 0).NH, New Font("Arial", 8), Brushes.Gold, X:=j, Y:=k)
                Next p1
            End If

            If ValLATITUDE > 58 Then
                For p1 = 0 To 12 Step 1
                    ' Joins each column p2 to p2 + 1, skipping a segment when its start has x1 = 0
                    ' or its end has y1 = 0. Zero entries thus break a row into separate pieces,
                    ' and column 188 is the last end point reachable.
                    For p2 = 0 To 187 Step 1
                        If HTempo(p1, p2).x1 = 0 Then
                        Else
                            If HTempo(p1, p2 + 1).y1 = 0 Then
                            Else
                                Dim PenOr As New Pen(Color.Gold)
                                j = HTempo(p1, p2).x1
                                k = HTempo(p1, p2).y1
                                j = j * A4 + xCentre
                                k = k * -A4 + yCentre
                                Dim A As New Point(j, k)
                                X = HTempo(p1, p2 + 1).x1
                                Y = HTempo(p1, p2 + 1).y1
                                X = X * A4 + xCentre
                                Y = Y * -A4 + yCentre
                                Dim B As New Point(X, Y)
                                g.DrawLine(PenOr, A, B)
                            End If
                        End If
                    Next p2
                Next p1
                For p1 = 0 To 12 Step 1
                    ' When column 188 of a row is empty, a label is written at the end of every
                    ' drawn run, meaning each point whose next column has x1 = 0. Otherwise a
                    ' single label goes at column 188's Nx/Ny. The text always comes from column
                    ' 188's NH.
                    If HTempo(p1, 188).x1 = 0 Then
                        For p2 = 1 To 188 Step 1
                            If (HTempo(p1, p2).x1 = 0) And (HTempo(p1, p2 - 1).y1 <> 0) Then
                                j = HTempo(p1, p2 - 1).x1
                                k = HTempo(p1, p2 - 1).y1
                                j = j * A4 + xCentre
                                k = k * -A4 + yCentre
                                g.DrawString(HTempo(p1, 188).NH, New Font("Arial", 8), Brushes.Gold, X:=j, Y:=k)
                            End If
                        Next p2
                    Else
                        j = HTempo(p1, 188).Nx
                        k = HTempo(p1, 188).Ny
                        j = j * A4 + xCentre
                        k = k * -A4 + yCentre
                        g.DrawString(HTempo(p1, 188).NH, New Font("Arial", 8), Brushes.Gold, X:=j, Y:=k)
                    End If

                Next p1
            End If

        End If

        'HEURES BABYLONIQUES
        If flagHeuresBabyloniques = True Then

            ' Draws 26 turquoise Babylonian lines, rows 0..25, each from column 0's (x1, y1) to
            ' column 1's (x2, y2) and rounded to integer points. Only rows 0..24 get a label.
            For p1 = 0 To 25 Step 1
                Dim PenTurquoise As New Pen(Color.Turquoise)
                j = HBabylo(p1, 0).x1
                k = HBabylo(p1, 0).y1
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                Dim A As New Point(j, k)
                X = HBabylo(p1, 1).x2
                Y = HBabylo(p1, 1).y2
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                Dim B As New Point(X, Y)
                g.DrawLine(PenTurquoise, A, B)
            Next p1
            ' Both the position and the text of each label come from column 0 of its row.
            For p1 = 0 To 24 Step 1
                j = HBabylo(p1, 0).Nx
                k = HBabylo(p1, 0).Ny
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                g.DrawString(HBabylo(p1, 0).NH, New Font("Arial", 8), Brushes.Turquoise, X:=j, Y:=k)
            Next p1

        End If

        'HEURES ITALIQUES
        If flagHeuresItaliques = True Then
            ' Italian hours use the same layout as the Babylonian ones, 26 lines and 25 labels,
            ' drawn in magenta.
            For p1 = 0 To 25 Step 1
                Dim PenMagenta As New Pen(Color.Magenta)
                j = HItaliq(p1, 0).x1
                k = HItaliq(p1, 0).y1
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                Dim A As New Point(j, k)
                X = HItaliq(p1, 1).x2
                Y = HItaliq(p1, 1).y2
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                Dim B As New Point(X, Y)
                g.DrawLine(PenMagenta, A, B)
            Next p1
            For p1 = 0 To 24 Step 1
                j = HItaliq(p1, 0).Nx
                k = HItaliq(p1, 0).Ny
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                g.DrawString(HItaliq(p1, 0).NH, New Font("Arial", 8), Brushes.Magenta, X:=j, Y:=k)
            Next p1
        End If


        ' tracé de la méridienne solaire---------------------------------------------
        If (flagMéridienneTMFait = True) And (FlagEffacerMéridienneTM = False) Then

            ' Runs only if the meridian has been computed and not erased. MHP is drawn from index
            ' 1, one segment between each pair of neighbours. Any pair with a point at Y = 0 is
            ' skipped, and each segment is 3 wide in the colour stored on its first point.
            For p1 = 1 To upMHP - 1

                If (MHP(p1).Y <> 0) And (MHP(p1 + 1).Y <> 0) Then

                    r1 = MHP(p1).R
                    v1 = MHP(p1).V
                    b1 = MHP(p1).B
                    ' A new pen is built for each segment because the colour can change from point
                    ' to point along the curve.
                    Dim PenJour As New Pen(Color.FromArgb(r1, v1, b1), 3)
                    j = MHP(p1).X
                    k = MHP(p1).Y
                    'convert to Pt unit
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    Dim A As New PointF(j, k)
                    X = MHP(p1 + 1).X
                    Y = MHP(p1 + 1).Y
                    'convert to Pt unit
                    X = X * A4 + xCentre
                    Y = Y * -A4 + yCentre
                    Dim B As New PointF(X, Y)

                    g.DrawLine(PenJour, A, B)

                End If
            Next p1


            '' recupération de la méridienne pour l'appliquer à l'azimut astro

            For p1 = 1 To upMEA - 1

                ' MEA is drawn the same way as MHP, with per-point colours and the same Y = 0
                ' gaps.
                If (MEA(p1).Y <> 0) And (MEA(p1 + 1).Y <> 0) Then

                    r1 = MEA(p1).R
                    v1 = MEA(p1).V
                    b1 = MEA(p1).B
                    Dim PenJour As New Pen(Color.FromArgb(r1, v1, b1), 3)

                    j = MEA(p1).X
                    k = MEA(p1).Y
                    'convert to Pt unit
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    Dim A As New PointF(j, k)
                    X = MEA(p1 + 1).X
                    Y = MEA(p1 + 1).Y
                    'convert to Pt unit
                    X = X * A4 + xCentre
                    Y = Y * -A4 + yCentre
                    Dim B As New PointF(X, Y)

                    g.DrawLine(PenJour, A, B)

                End If

            Next p1

            '----NORD-----------------------------------------------------------

            If FlagHemiNord = True Then
                ' In the north, a blue 3-wide line joins the last MEA point to the first MHP
                ' point. When both curves have a nonzero Y at index 182, a red line also joins
                ' MEA(1) to MHP(182).
                Dim PenNoir3 As New Pen(Color.FromArgb(0, 0, 255), 3)

                j = MEA(upMEA).X
                k = MEA(upMEA).Y

                'convert to Pt unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                Dim A As New PointF(j, k)
                X = MHP(1).X
                Y = MHP(1).Y
                'convert to Pt unit
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                Dim B As New PointF(X, Y)

                g.DrawLine(PenNoir3, A, B)
                If (MHP(182).Y <> 0) And (MEA(182).Y <> 0) Then
                    Dim PenRougeNord As New Pen(Color.FromArgb(255, 0, 0), 3)

                    j = MEA(1).X
                    k = MEA(1).Y
                    'convert to Pt unit
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    Dim D As New PointF(j, k)
                    X = MHP(182).X
                    Y = MHP(182).Y
                    'convert to Pt unit
                    X = X * A4 + xCentre
                    Y = Y * -A4 + yCentre
                    Dim C As New PointF(X, Y)

                    g.DrawLine(PenRougeNord, D, C)
                End If
            End If

            '------sud -------------------------------------------------------------------------------------------

            If FlagHemiSud = True Then
                ' In the south, the joins are mirrored: blue from MEA(1) to MHP(upMHP - 1), and,
                ' when both index-182 points have a nonzero Y, red from MEA(upMEA - 1) to MHP(1).
                Dim PenNoir4 As New Pen(Color.FromArgb(0, 0, 255), 3)

                j = MEA(1).X
                k = MEA(1).Y
                'convert to Pt unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre
                Dim A As New PointF(j, k)
                X = MHP(upMHP - 1).X
                Y = MHP(upMHP - 1).Y
                'convert to Pt unit
                X = X * A4 + xCentre
                Y = Y * -A4 + yCentre
                Dim B As New PointF(X, Y)

                g.DrawLine(PenNoir4, A, B)
                If (MHP(182).Y <> 0) And (MEA(182).Y <> 0) Then
                    Dim PenRougeSud As New Pen(Color.FromArgb(255, 0, 0), 3)

                    j = MEA(upMEA - 1).X
                    k = MEA(upMEA - 1).Y
                    'convert to Pt unit
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    Dim C As New PointF(j, k)
                    X = MHP(1).X
                    Y = MHP(1).Y
                    'convert to Pt unit
                    X = X * A4 + xCentre
                    Y = Y * -A4 + yCentre
                    Dim D As New PointF(X, Y)

                    g.DrawLine(PenRougeSud, C, D)
                End If
            End If

            ''''----Rouleaux------------------------------------------------------------------------------"

            rDL = upDCMéri
            ' Each DCMéri entry gets a text label and a small circle. Its P value compared with
            ' JP_Pi decides the side for the label: 2.3 line heights to the left when P is at
            ' least JP_Pi, half a line height to the right otherwise.
            For p0 = 0 To rDL Step 1
                If DCMéri(p0).P >= JP_Pi Then
                    j = DCMéri(p0).X
                    k = DCMéri(p0).Y
                    'convert to Pt unit
                    j = j * A4 + xCentre - (hauteurLigne * 2.3)
                    k = k * -A4 + yCentre
                End If
                If DCMéri(p0).P < JP_Pi Then
                    j = DCMéri(p0).X
                    k = DCMéri(p0).Y
                    'convert to Pt unit
                    j = j * A4 + xCentre + (hauteurLigne * 0.5)
                    k = k * -A4 + yCentre
                End If
                g.DrawString(DCMéri(p0).D, New Font("Arial", 8), Brushes.Black, X:=j, Y:=k)
                ' The circle's box corner is offset by half of R in world units before conversion,
                ' but its size is a fixed 4 page units whatever the scale.
                j = DCMéri(p0).X - DCMéri(p0).R / 2
                k = DCMéri(p0).Y + DCMéri(p0).R / 2

                'convert to Pt unit
                j = j * A4 + xCentre
                k = k * -A4 + yCentre

                i = 4

                Dim RepèreRectangle As New RectangleF(j, k, i, i)
                g.DrawEllipse(PenNoir1, RepèreRectangle)
            Next p0

            ' Choosing Greenwich time sets the shared flagBaMéridien to True, and nothing here
            ' sets it back, so it stays on for later pages and screen draws.
            If FrmCentreInaccessible.optHeureGreenwich.Checked = True Then flagBaMéridien = True
            If flagBaMéridien = True Then
                ' The vertical meridian is drawn only when XcentreINAC lies strictly between
                ' DssCad(0).x1 and DssCad(3).x1. The line runs from DssCad(1).y1 to DssCad(3).y1
                ' at that x.
                If (XcentreINAC > DssCad(0).x1) And (XcentreINAC < DssCad(3).x1) Then
                    Dim PenBleuMéridien As New Pen(System.Drawing.Color.DodgerBlue)

                    X = XcentreINAC
                    Y = DssCad(1).y1
                    X = X * A4 + xCentre
                    Y = Y * -A4 + yCentre
                    Dim A As New Point(X, Y)
                    j = XcentreINAC
                    k = DssCad(3).y1
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    Dim B As New Point(j, k)
                    g.DrawLine(PenBleuMéridien, A, B)

                    ' The "M" marker is placed horizontally from X, 9 units left, and vertically 8
                    ' line heights above YMMin converted to page units.
                    k = YMMin
                    j = j * A4 + xCentre
                    k = k * -A4 + yCentre
                    LgChName = VB.Len("M")
                    g.DrawString("M", New Font("Arial", 12), Brushes.DodgerBlue, X:=X - LgChName * 9, Y:=k - hauteurLigne * 8)
                End If
            End If
        End If

        '-------------------------------------
        ' repère anniversaire
        If flagDessinerMinutes = False Then
            ' Birthday markers appear only in the hour view, when they have been computed and not
            ' erased. A row is drawn only if column 0 has a nonzero R.
            If (flagAnniversaireOK = True) And (FlagEffacerAnniversaire = False) Then
                rDL = upDCAni

                For p0 = 0 To rDL Step 1

                    If DCAni(p0, 0).R <> 0 Then

                        j = DCAni(p0, 1).Xo
                        k = DCAni(p0, 1).Yo
                        'convert to Pt
                        j = j * A4 + xCentre
                        k = k * -A4 + yCentre

                        ' The size Ro comes from column 0 and the centre from column 1. The same
                        ' 8, 12 and 16 centring rule as the point markers applies, and the result
                        ' is drawn as a DodgerBlue square outline.
                        X = DCAni(p0, 0).Ro
                        Y = DCAni(p0, 0).Ro

                        If X = 8 Then
                            i = X
                            j = j - 4
                            k = k - 4
                        End If
                        If X = 12 Then
                            i = X
                            j = j - 6
                            k = k - 6
                        End If
                        If X = 16 Then
                            i = X
                            j = j - 8
                            k = k - 8
                        End If
                        ' Rectangle takes integers, so the position and size are rounded by the
                        ' implicit conversion.
                        Dim RepèreRecRVB As New Rectangle(j, k, i, i)
                        g.DrawRectangle(PenBleu05, RepèreRecRVB)
                    End If
                Next p0
            End If
        End If


        ' The style is always drawn as a lime line from DssSty(0) to DssSty(1). Entry 2 holds the
        ' position of its Su label and entry 3 the position of its No label.
        j = DssSty(0).x1
        k = DssSty(0).y1
        j = j * A4 + xCentre
        k = k * -A4 + yCentre
        Dim A1 As New PointF(j, k)
        X = DssSty(1).x1
        Y = DssSty(1).y1
        X = X * A4 + xCentre
        Y = Y * -A4 + yCentre
        Dim B1F As New PointF(X, Y)
        g.DrawLine(PenLime1, A1, B1F)

        j = DssSty(2).x1
        k = DssSty(2).y1
        j = j * A4 + xCentre
        k = k * -A4 + yCentre
        g.DrawString(DssSty(2).Su, New Font("Arial", 8), Brushes.Lime, X:=j, Y:=k)
        X = DssSty(3).x1
        Y = DssSty(3).y1
        X = X * A4 + xCentre
        Y = Y * -A4 + yCentre
        g.DrawString(DssSty(3).No, New Font("Arial", 8), Brushes.Lime, X:=X, Y:=Y)

        ' centre du cadran

        j = XSdC
        k = YSdC
        'convert to pagegeometry unit
        j = j * A4 + xCentre
        k = k * -A4 + yCentre
        ' Marks the dial centre (XSdC, YSdC) with a 16-unit cross and writes "SD" 15 units above
        ' it.
        Dim A2 As New PointF(j - 8, k)
        Dim B2 As New PointF(j + 8, k)
        Dim A3 As New PointF(j, k - 8)
        Dim B3 As New PointF(j, k + 8)

        g.DrawLine(PenNoir1, A2, B2)
        g.DrawLine(PenNoir1, A3, B3)
        g.DrawString("SD", New Font("Arial", 8), Brushes.Black, X:=j, Y:=k - 15)

        ' After drawing, the handler sets the form's status label. Because it runs for each
        ' printed page, the label reflects the last print.
        lblCadranType.Text = "Focus sur la méridienne de temps moyen"
        ' Centres the label on the form's width: with a width of 1000 and a preferred width of
        ' 240, Left becomes 500 - 120 = 380.
        lblCadranType.Left = Size.Width / 2 - lblCadranType.PreferredWidth / 2
        lblCadranType.ForeColor = Color.Aquamarine
        lblCadranType.Enabled = True
        lblCadranType.Visible = True

        ' Returns focus to the picMéridienne picture box and raises this form above other windows
        ' once printing has drawn the page.
        picMéridienne.Focus()
        Me.BringToFront()

    End Sub

End Class
