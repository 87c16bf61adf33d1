' Prints one page of a horizontal-coordinates sundial table, with the drawing turned a quarter
' turn so the table lies sideways on the sheet. The handler picks a scale factor (A4) and two
' offsets from the table's height-to-width ratio and the paper size. It then sends every model
' point through the same steps: add the canvas origin, scale, flip the y axis, rotate by -π/2,
' then shift. Form flags decide which layers are drawn: frame, solstice lines, meridian, axes,
' azimuth and height grids, styles and captions. HasMorePages is never set, so it keeps its
' default of False and the document ends after this page.
Imports System.Math

Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

#Region "Impression avec PrintDocument en mode Paysage avec Aperçu"

    ''' <summary>
    ''' PrintPage handler. All geometry comes from form-level arrays and flags (DssTabH, DssSty,
    ''' TAtab, DAzi, DHaut and others), so they must be filled before printing or previewing starts.
    ''' Each visible layer depends only on its own flag. Layers are painted in code order, so later
    ''' ones such as the styles and captions sit on top of earlier ones.
    ''' </summary>
    Private Sub pd_ImprimeHorizontalesPaysage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim gr As Graphics = ev.Graphics

        Dim i, p As Integer
        Dim x1, y1, x2, y2 As Single

        Dim A As Single
        Dim Xmin As Single = -9
        Dim Ymin As Single = -8

        Dim xj, yj, xp, yp As Single
        Dim X, Y As Single
        Dim xc, yc As Single
        Dim x1p, y1p, x2p, y2p As Single ' Coordonnées écran relatives
        Dim x1ps, y1ps, x2ps, y2ps As Single ' Idem  translatées

        Dim xjsp, yjsp, xpsp, ypsp As Single ' Coordonnées écran relatives  translatées
        Dim xcsp, ycsp As Single
        Dim xisp, yisp, xfsp, yfsp As Single
        Dim dSPx, dSPy As Single

        ' PaperSize is given in hundredths of an inch, which is also the default unit of a print
        ' Graphics, so PW and PH can be used directly as drawing coordinates. These are the
        ' paper's own width and height, not margin bounds.
        Dim PW As Single = ev.PageSettings.PaperSize.Width
        Dim PH As Single = ev.PageSettings.PaperSize.Height

        Dim AfficheTexte As Font
        Dim PasP As Single

        Dim AffFont As New Font("Arial", 8)
        ' Height of one 8-point Arial line on this printer surface. It serves as the layout step
        ' for the margin texts and as a small upward shift in DecalV.
        Dim AffTexte = AffFont.GetHeight(gr)


        ' Shape of the table, used below to choose the scale. For example, a table 20 high and 25
        ' wide gives 0.8.
        Dim RatioHL As Single = HauteurTable / LargeurTable
        ' Shape of the paper. For A4 (827 × 1169 hundredths of an inch) this is about 0.707, the
        ' boundary between the two scale branches.
        Dim RatioPH_L As Single = PW / PH
        Dim RatioPL_H As Single = PH / PW

        Dim RatioTaillePH_L As Single = PH / PW / HauteurTable


        ''  Orientation en mode portrait
        ''  Coefficient d'agrandissement
        Dim Cste1 As Single
        Dim Cste2 As Single
        Dim AgrandTaille As Single
        Dim DecalH As Single
        Dim DecalV As Single

        ' Canvas origin. It is added to every model coordinate below before scaling, so the whole
        ' drawing moves with xCe/yCe.
        Dim xCanevasTable As Single = xCe
        Dim yCanevasTable As Single = yCe


        ''  Correction d'origine de la table
        If flagMatin Or flagSoir Or flag2plagesOK _
           Or flagSeptentrional Or flagAustral _
           Then yCanevasTable = yCe




        ' Tables with RatioHL between the paper ratio and 1 use a fixed divisor of 1.3. If RatioHL
        ' is above 1, neither branch runs: A4 keeps the value it already had and DecalH/DecalV
        ' stay at 0.
        If RatioHL <= 1 And RatioHL >= RatioPH_L Then
            Cste1 = 1.3333334
            ' A4 is a form member, not a local, so the scale chosen here stays set after printing.
            ' Example: PH = 1169, HauteurTable = 20 gives 1169 / (20 + 15.38) ≈ 33.0 printer units
            ' per model unit.
            A4 = PH / (HauteurTable + HauteurTable / 1.3)
            ' Centres the drawing. After the quarter turn, model y runs across the page, so the
            ' mid y, (maxY + minY)/2, lands on PW/2. Likewise the mid x lands on PH/2, raised by
            ' one text line.
            DecalH = PW / 2.0 - (maxY + minY) / 2 * A4
            DecalV = PH / 2.0 - (maxX + minX) / 2 * A4 - AffTexte
        End If

        ' Narrower tables get a divisor Cste2 that falls linearly with RatioHL. When RatioHL
        ' equals the paper ratio, Cste2 = 0.3 + 1 = 1.3, matching the other branch, so the scale
        ' has no jump at the boundary. Example with A4 paper and RatioHL = 0.5: Cste1 ≈ 1 / 0.457
        ' ≈ 2.19, Cste2 ≈ 0.3 + 0.25 × 2.19 ≈ 0.85, so A4 ≈ PH / (2.18 × HauteurTable).
        If RatioHL < RatioPH_L Then
            Cste1 = 1 / (RatioPH_L - 0.25)
            Cste2 = 0.3 + (RatioHL - 0.25) * Cste1
            A4 = PH / (HauteurTable + HauteurTable / Cste2)
            DecalH = PW / 2.0 - (maxY + minY) / 2 * A4
            DecalV = PH / 2.0 - (maxX + minX) / 2 * A4 - AffTexte
        End If

        ''Styles de traits
        Dim PisteNoire As New Pen(Color.Gray, 0.5)
        ' Pens for each layer: gray for the solstice lines, black for the style crosses, thick
        ' black for the frame, aquamarine for height curves, red for axes, lime for styles and
        ' azimuth dots, blue for the meridian.
        Dim StyleNoir As New Pen(Color.Black)
        Dim PenCadre As New Pen(Color.Black, 2.5)
        Dim HorizontalesLight As New Pen(Color.Aquamarine, 1)
        Dim haz As New Pen(Color.Red, 0.5)
        Dim P0 As New Pen(Color.Lime, 1)
        Dim Tmr As New Pen(Color.DodgerBlue, 1)
        Dim Thr As New Pen(Color.YellowGreen, 1)

        ' Effacement des horaires
        Dim PenHor As New Pen(Color.Aqua)


        ' Vertical text runs down the page, so labels read along the sideways drawing.
        Dim drawFormat As New StringFormat()
        drawFormat.FormatFlags = _
            StringFormatFlags.DirectionVertical

        ''Inscriptions
        ''GAUCHE
        gr.DrawString( _
            frmParamCadran.txtLieuDit.Text, _
            New Font("Arial", 9), _
            Brushes.Black, _
            CSng(PW - AffTexte * 3), _
            CSng(AffTexte * 2), drawFormat)
        ' The margin texts are stacked one line-height apart, moving left from the right edge:
        ' place name at 3 lines in, coordinates at 4, style at 5. All start two lines from the
        ' top.
        gr.DrawString( _
            lblLatitude.Text & "     " & _
            lblLongitude.Text & "     " & _
            lblDéclinaison.Text, _
            New Font("Arial", 8), _
            Brushes.Black, _
            CSng(PW - AffTexte * 4), _
            CSng(AffTexte * 2), drawFormat)
        ' The bottom label is drawn after this one at x = AffTexte, on the opposite edge.
        gr.DrawString( _
            lblStyle.Text, _
            New Font("Arial", 8), _
            Brushes.Black, _
            CSng(PW - AffTexte * 5), _
            CSng(AffTexte * 2), drawFormat)

        ''BAS


        gr.DrawString( _
            lblTable.Text & "               " & lblDistances.Text, _
            New Font("Arial", 8), _
            Brushes.Black, _
            AffTexte, _
            CSng(AffTexte * 2), drawFormat)


        '' Cadre de la table
        For i = 1 To upDssTabH

            ''Valeurs modifiées
            x1 = DssTabH(i).x1 + xCanevasTable
            y1 = DssTabH(i).y1 + yCanevasTable
            x2 = DssTabH(i).x2 + xCanevasTable
            y2 = DssTabH(i).y2 + yCanevasTable

            ' Tracé du cadre de la table
            X = x1 * A4
            ' Scaling and negating y turns model "up" into screen "up", since screen y grows
            ' downward. Every point below repeats exactly this pattern.
            Y = y1 * -A4 ''inversion de l'axe 

            ' Rotation by -π/2. Cos gives about 6e-17 rather than 0, so the result is, up to
            ' rounding, x' = y·A4 + DecalH and y' = x·A4 + DecalV. Example: model (2, 3) with A4 =
            ' 33, DecalH = 100, DecalV = 50 lands at (199, 116). Model right becomes page down and
            ' model up becomes page right, a clockwise quarter turn.
            x1p = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
            y1p = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

            Dim pt1 As PointF = New PointF(x1p, y1p)

            X = x2 * A4
            Y = y2 * -A4 ''inversion de l'axe 

            x2p = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
            y2p = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

            Dim pt2 As PointF = New PointF(x2p, y2p)

            ' One frame segment per DssTabH entry from 1 to upDssTabH. Entries 1, 3 and 4 are also
            ' read further down, for the meridian, the axes and the caption.
            gr.DrawLine(PenCadre, pt1, pt2)

        Next

        ' Scratch points shared by the solstice, meridian and axis blocks. Each block overwrites
        ' them before use.
        Dim pt1S As PointF
        Dim pt2S As PointF
        Dim pt1I As PointF
        Dim pt2I As PointF
        Dim pt1G As PointF
        Dim pt2G As PointF

        ' Correction des solstices et équinoxe fictifs

        If flagCHEffacerSolstices = True Then

            ' Trait coucher d'été
            For i = 1 To upTAtab - 1

                ' The loop draws a polyline through TAtab(0) … TAtab(upTAtab − 1) by joining each
                ' point to the one before it. With upTAtab of 1 or less, nothing is drawn.
                xjsp = TAtab(i - 1).X + xCanevasTable
                yjsp = TAtab(i - 1).Y + yCanevasTable
                X = xjsp * A4
                Y = yjsp * -A4 ''inversion de l'axe 

                x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                pt1S = New PointF(x1ps, y1ps)

                xjsp = TAtab(i).X + xCanevasTable
                yjsp = TAtab(i).Y + yCanevasTable
                X = xjsp * A4
                Y = yjsp * -A4 ''inversion de l'axe 

                x2ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                y2ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                pt2S = New PointF(x2ps, y2ps)

                gr.DrawLine(PisteNoire, pt1S, pt2S)

            Next i

            ' Trait lever d'été
            For i = 1 To upTGtab - 1

                ' Same polyline pattern for TGtab, covering indexes 0 to upTGtab − 1.
                xjsp = TGtab(i - 1).X + xCanevasTable
                yjsp = TGtab(i - 1).Y + yCanevasTable
                X = xjsp * A4
                Y = yjsp * -A4 ''inversion de l'axe 

                x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                pt1I = New PointF(x1ps, y1ps)

                xjsp = TGtab(i).X + xCanevasTable
                yjsp = TGtab(i).Y + yCanevasTable
                X = xjsp * A4
                Y = yjsp * -A4 ''inversion de l'axe 

                x2ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                y2ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                pt2I = New PointF(x2ps, y2ps)

                gr.DrawLine(PisteNoire, pt1I, pt2I)

            Next i

            ' Autres traits radiaux
            If flag2plagesOK = True Or _
                flagAustral = True Or _
                flagSeptentrional = True Then

                ' Trait coucher d'hiver
                For i = 1 To upTA2tab - 1

                    ' These two extra polylines (TA2tab, TG2tab) are drawn only when one of
                    ' flag2plagesOK, flagAustral or flagSeptentrional is set, and only inside the
                    ' solstice block.
                    xjsp = TA2tab(i - 1).X + xCanevasTable
                    yjsp = TA2tab(i - 1).Y + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    pt1S = New PointF(x1ps, y1ps)

                    xjsp = TA2tab(i).X + xCanevasTable
                    yjsp = TA2tab(i).Y + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x2ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y2ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    pt2S = New PointF(x2ps, y2ps)

                    gr.DrawLine(PisteNoire, pt1S, pt2S)

                Next i

                ' Trait lever d'hiver
                For i = 1 To upTG2tab - 1

                    xjsp = TG2tab(i - 1).X + xCanevasTable
                    yjsp = TG2tab(i - 1).Y + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    pt1I = New PointF(x1ps, y1ps)

                    xjsp = TG2tab(i).X + xCanevasTable
                    yjsp = TG2tab(i).Y + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x2ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y2ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    pt2I = New PointF(x2ps, y2ps)

                    gr.DrawLine(PisteNoire, pt1I, pt2I)

                Next i

            End If

        End If


        ' The meridian line is drawn while its erase flag is False.
        If flagCHEffacerMéridien = False Then

            ' Trait du méridien
            xjsp = DssSty(1).x1 + xCanevasTable
            ' The line runs at the x of the first style's start, between the y of frame segment 3
            ' and the y of frame segment 1. This uses the table's full span, not the style's
            ' length.
            yjsp = DssTabH(3).y1 + yCanevasTable
            X = xjsp * A4
            Y = yjsp * -A4 ''inversion de l'axe 

            x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
            y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

            pt1S = New PointF(x1ps, y1ps)

            xjsp = DssSty(1).x1 + xCanevasTable
            yjsp = DssTabH(1).y1 + yCanevasTable
            X = xjsp * A4
            Y = yjsp * -A4 ''inversion de l'axe 

            x2ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
            y2ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

            pt2S = New PointF(x2ps, y2ps)

            gr.DrawLine(Tmr, pt1S, pt2S)

            ' The "M" label sits 15 units right and 6 up from the segment-1 end of the meridian.
            gr.DrawString("M", New Font("Arial", 8), Brushes.DodgerBlue, _
                    New PointF(x2ps + 15.0, y2ps - 6), drawFormat)


        End If

        ' Trait des axes centraux & Style
        If flagTracerAxes = True Then

            ' The centre axes cross at the first style's start point. The first line repeats the
            ' meridian's geometry, in red.
            If flagXYCentre = True Then

                '' Axe des X
                xjsp = DssSty(1).x1 + xCanevasTable
                yjsp = DssTabH(3).y1 + yCanevasTable
                X = xjsp * A4
                Y = yjsp * -A4 ''inversion de l'axe 

                x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                pt1S = New PointF(x1ps, y1ps)

                xjsp = DssSty(1).x1 + xCanevasTable
                yjsp = DssTabH(1).y1 + yCanevasTable
                X = xjsp * A4
                Y = yjsp * -A4 ''inversion de l'axe 

                x2ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                y2ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                pt2S = New PointF(x2ps, y2ps)

                gr.DrawLine(haz, pt1S, pt2S)


                '' Axe des Y
                xjsp = DssTabH(1).x1 + xCanevasTable
                ' The second axis is a model-horizontal line at the style's y, from frame segment
                ' 1's x to frame segment 3's x.
                yjsp = DssSty(1).y1 + yCanevasTable
                X = xjsp * A4
                Y = yjsp * -A4 ''inversion de l'axe 

                x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                pt1S = New PointF(x1ps, y1ps)

                xjsp = DssTabH(3).x1 + xCanevasTable
                yjsp = DssSty(1).y1 + yCanevasTable
                X = xjsp * A4
                Y = yjsp * -A4 ''inversion de l'axe 

                x2ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                y2ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                pt2S = New PointF(x2ps, y2ps)

                gr.DrawLine(haz, pt1S, pt2S)

            End If


            ' Same pair of axes, but crossing at the first style's end point (x2, y2).
            If flagXYStyleDroit = True Then

                '' Axe des X
                xjsp = DssSty(1).x2 + xCanevasTable
                yjsp = DssTabH(3).y1 + yCanevasTable
                X = xjsp * A4
                Y = yjsp * -A4 ''inversion de l'axe 

                x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                pt1S = New PointF(x1ps, y1ps)

                xjsp = DssSty(1).x2 + xCanevasTable
                yjsp = DssTabH(1).y1 + yCanevasTable
                X = xjsp * A4
                Y = yjsp * -A4 ''inversion de l'axe 

                x2ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                y2ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                pt2S = New PointF(x2ps, y2ps)

                gr.DrawLine(haz, pt1S, pt2S)

                '' Axe des Y
                xjsp = DssTabH(1).x1 + xCanevasTable
                yjsp = DssSty(1).y2 + yCanevasTable
                X = xjsp * A4
                Y = yjsp * -A4 ''inversion de l'axe 

                x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                pt1S = New PointF(x1ps, y1ps)

                xjsp = DssTabH(3).x1 + xCanevasTable
                yjsp = DssSty(1).y2 + yCanevasTable
                X = xjsp * A4
                Y = yjsp * -A4 ''inversion de l'axe 

                x2ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                y2ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                pt2S = New PointF(x2ps, y2ps)

                gr.DrawLine(haz, pt1S, pt2S)

            End If

        End If


        ''TRACÉ DE COURBES 

        ' Tracé des azimuts hors géométries
        If flagAzimutHauteur = True Then

            ' Azimuth grid drawn together with the height grid. The flagCHAzi block further down
            ' repeats the same azimuth drawing on its own.
            Dim V As Integer

            For V = 1 To NColAzi

                ' CHvDx/CHvDy shift every grid point and label, on top of the canvas origin, and
                ' are applied to both azimuth and height data.
                xjsp = TDAzi(V, 1).pAzX + CHvDx + xCanevasTable
                yjsp = TDAzi(V, 1).pAzY + CHvDy + yCanevasTable
                X = xjsp * A4
                Y = yjsp * -A4 ''inversion de l'axe 

                x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                ' Each column's title comes from row 1 of TDAzi, moved 13 units left of its point.
                gr.DrawString(TDAzi(V, 1).Titre, New Font("Arial", 8), Brushes.YellowGreen, New PointF(x1ps - 13, y1ps), drawFormat)

            Next V

            ' DAzi is read as [column V, row i] for V from 1 to NColAzi and i from 1 to upDAzi.
            ' Each cell becomes a small ellipse.
            For i = 1 To upDAzi

                For V = 1 To NColAzi

                    xjsp = DAzi(V, i).X + CHvDx + xCanevasTable
                    yjsp = DAzi(V, i).Y + CHvDy + yCanevasTable

                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    ' xjsp/yjsp are reused here to hold the rotated page position.
                    xjsp = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    yjsp = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    ' The dot size uses column 1's radius for that row, whatever V is.
                    x1ps = DAzi(1, i).R * A4
                    y1ps = DAzi(1, i).R * A4

                    ' Putting the radius through the rotation gives a width of about −R·A4 and a
                    ' height of R·A4. For example, R = 0.1 and A4 = 33 give about −3.3 by 3.3.
                    x2ps = x1ps * Cos(-Math.PI / 2) + y1ps * Sin(-Math.PI / 2)
                    y2ps = y1ps

                    ' DrawEllipse takes the rectangle's corner, not its centre, so the rotated
                    ' point is a corner of the dot's bounding box.
                    gr.DrawEllipse(P0, xjsp, yjsp, x2ps, y2ps)

                Next V
            Next i

            ' Tracé des hauteurs hors géométries

            Dim W As Integer

            ' With one time range, height labels come from TiDHaut row 1. When FlagCourbeInverse
            ' is True, row 2 is added too.
            If flag1plage = True Then
                If FlagCourbeInverse = False Then

                    For i = 1 To upTiDHaut

                        xjsp = TiDHaut(1, i).X + CHvDx + xCanevasTable
                        yjsp = TiDHaut(1, i).Y + CHvDy + yCanevasTable
                        X = xjsp * A4
                        Y = yjsp * -A4 ''inversion de l'axe 

                        x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                        y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                        gr.DrawString(TiDHaut(1, i).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x1ps - 13, y1ps), drawFormat)

                    Next i
                End If

                If FlagCourbeInverse = True Then


                    For i = 1 To upTiDHaut

                        xjsp = TiDHaut(1, i).X + CHvDx + xCanevasTable
                        yjsp = TiDHaut(1, i).Y + CHvDy + yCanevasTable
                        X = xjsp * A4
                        Y = yjsp * -A4 ''inversion de l'axe 

                        x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                        y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                        gr.DrawString(TiDHaut(1, i).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x1ps - 13, y1ps), drawFormat)

                        xjsp = TiDHaut(2, i).X + CHvDx + xCanevasTable
                        yjsp = TiDHaut(2, i).Y + CHvDy + yCanevasTable
                        X = xjsp * A4
                        Y = yjsp * -A4 ''inversion de l'axe 

                        x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                        y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                        gr.DrawString(TiDHaut(2, i).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x1ps - 13, y1ps), drawFormat)


                    Next i


                End If


            End If

            ' With two time ranges, labels from rows 1, 2 and 3 are drawn for each i. This is
            ' tested separately from flag1plage, so both can add labels.
            If flag2plages = True Then


                For i = 1 To upTiDHaut

                    xjsp = TiDHaut(1, i).X + CHvDx + xCanevasTable
                    yjsp = TiDHaut(1, i).Y + CHvDy + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    gr.DrawString(TiDHaut(1, i).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x1ps - 13, y1ps), drawFormat)

                    xjsp = TiDHaut(2, i).X + CHvDx + xCanevasTable
                    yjsp = TiDHaut(2, i).Y + CHvDy + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    gr.DrawString(TiDHaut(2, i).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x1ps - 13, y1ps), drawFormat)


                    xjsp = TiDHaut(3, i).X + CHvDx + xCanevasTable
                    yjsp = TiDHaut(3, i).Y + CHvDy + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    gr.DrawString(TiDHaut(3, i).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x1ps - 13, y1ps), drawFormat)

                Next i


            End If

            ' Height curves are drawn as dots. Unlike the azimuth dots, each cell uses its own
            ' column's radius DHaut(W, i).R.
            For i = 1 To upDHaut

                For W = 1 To NColHaut

                    xjsp = DHaut(W, i).X + CHvDx + xCanevasTable
                    yjsp = DHaut(W, i).Y + CHvDy + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    xjsp = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    yjsp = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    x1ps = DHaut(W, i).R * A4
                    y1ps = DHaut(W, i).R * A4

                    x2ps = x1ps * Cos(-Math.PI / 2) + y1ps * Sin(-Math.PI / 2)
                    y2ps = y1ps

                    gr.DrawEllipse(HorizontalesLight, xjsp, yjsp, x2ps, y2ps)

                Next W
            Next i


        End If

        ' Tracé des azimuts
        If flagCHAzi = True Then

            ' Stand-alone azimuth layer with the same geometry as the combined block above. Here
            ' the page position goes to x1ps/y1ps and the size to x2ps/y2ps.
            Dim V As Integer

            For V = 1 To NColAzi

                xjsp = TDAzi(V, 1).pAzX + CHvDx + xCanevasTable
                yjsp = TDAzi(V, 1).pAzY + CHvDy + yCanevasTable
                X = xjsp * A4
                Y = yjsp * -A4 ''inversion de l'axe 

                x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                gr.DrawString(TDAzi(V, 1).Titre, New Font("Arial", 8), Brushes.YellowGreen, New PointF(x1ps - 13, y1ps), drawFormat)

            Next V


            For i = 1 To upDAzi

                For V = 1 To NColAzi

                    xjsp = DAzi(V, i).X + CHvDx + xCanevasTable
                    yjsp = DAzi(V, i).Y + CHvDy + yCanevasTable

                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    xjsp = DAzi(1, i).R * A4
                    yjsp = DAzi(1, i).R * A4

                    x2ps = xjsp * Cos(-Math.PI / 2) + yjsp * Sin(-Math.PI / 2)
                    y2ps = yjsp

                    ' The dot is drawn with the same corner placement and negative width as in the
                    ' combined block.
                    gr.DrawEllipse(P0, x1ps, y1ps, x2ps, y2ps)

                Next V
            Next i

        End If ' << FlagCHAzi

        ' Tracé des hauteurs
        If flagCHHauteur = True Then


            ' Row-1 labels, plus row-2 labels when FlagCourbeInverse is True, are drawn for every
            ' i whatever the range flags. With flag2plages, the next loop draws rows 1 to 3 again
            ' at the same positions.
            For i = 1 To upTiDHaut
                If FlagCourbeInverse = False Then
                    ' Tracé des hauteurs hors géométries

                    xjsp = TiDHaut(1, i).X + CHvDx + xCanevasTable
                    yjsp = TiDHaut(1, i).Y + CHvDy + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    gr.DrawString(TiDHaut(1, i).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x1ps - 13, y1ps), drawFormat)

                End If

                If FlagCourbeInverse = True Then

                    xjsp = TiDHaut(1, i).X + CHvDx + xCanevasTable
                    yjsp = TiDHaut(1, i).Y + CHvDy + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    gr.DrawString(TiDHaut(1, i).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x1ps - 13, y1ps), drawFormat)

                    xjsp = TiDHaut(2, i).X + CHvDx + xCanevasTable
                    yjsp = TiDHaut(2, i).Y + CHvDy + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    gr.DrawString(TiDHaut(2, i).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x1ps - 13, y1ps), drawFormat)

                End If

            Next i

            If flag2plages = True Then
                For i = 1 To upTiDHaut

                    xjsp = TiDHaut(1, i).X + CHvDx + xCanevasTable
                    yjsp = TiDHaut(1, i).Y + CHvDy + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    gr.DrawString(TiDHaut(1, i).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x1ps - 13, y1ps), drawFormat)

                    xjsp = TiDHaut(2, i).X + CHvDx + xCanevasTable
                    yjsp = TiDHaut(2, i).Y + CHvDy + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    gr.DrawString(TiDHaut(2, i).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x1ps - 13, y1ps), drawFormat)


                    xjsp = TiDHaut(3, i).X + CHvDx + xCanevasTable
                    yjsp = TiDHaut(3, i).Y + CHvDy + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    gr.DrawString(TiDHaut(3, i).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x1ps - 13, y1ps), drawFormat)

                Next i
            End If


            Dim W As Integer

            ' Height dots in light aquamarine, sized by each cell's own radius, as in the combined
            ' block.
            For i = 1 To upDHaut

                For W = 1 To NColHaut

                    xjsp = DHaut(W, i).X + CHvDx + xCanevasTable
                    yjsp = DHaut(W, i).Y + CHvDy + yCanevasTable
                    X = xjsp * A4
                    Y = yjsp * -A4 ''inversion de l'axe 

                    x1ps = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
                    y1ps = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

                    xjsp = DHaut(W, i).R * A4
                    yjsp = DHaut(W, i).R * A4

                    x2ps = xjsp * Cos(-Math.PI / 2) + yjsp * Sin(-Math.PI / 2)
                    y2ps = yjsp

                    gr.DrawEllipse(HorizontalesLight, x1ps, y1ps, x2ps, y2ps)

                Next W
            Next i

        End If


        'Tracés des styles
        For i = 1 To upDssSty

            ' Each style is a segment from (x1, y1) to (x2, y2), transformed like every other
            ' point and drawn in lime.
            x1ps = DssSty(i).x1 + xCanevasTable
            y1ps = DssSty(i).y1 + yCanevasTable
            X = x1ps * A4
            Y = y1ps * -A4 ''inversion de l'axe 

            xjsp = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
            yjsp = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

            ' The transformed start point is kept, because xjsp/yjsp are overwritten when the end
            ' point is computed.
            xisp = xjsp
            yisp = yjsp


            Dim CepreS As PointF = New PointF(xjsp, yjsp)

            x2ps = DssSty(i).x2 + xCanevasTable
            y2ps = DssSty(i).y2 + yCanevasTable
            X = x2ps * A4
            Y = y2ps * -A4 ''inversion de l'axe 

            xjsp = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
            yjsp = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

            xfsp = xjsp
            yfsp = yjsp

            Dim SdepreS As PointF = New PointF(xjsp, yjsp)
            gr.DrawLine(P0, CepreS, SdepreS)

            ' Petite croix
            Dim sgxp1 As PointF = New PointF(xisp - 5, yisp)
            ' Each end gets a plus sign 10 units across (±5 from the point), in printer units, so
            ' its size does not depend on A4.
            Dim sdxp1 As PointF = New PointF(xisp + 5, yisp)
            Dim shxp1 As PointF = New PointF(xisp, yisp - 5)
            Dim sbxp1 As PointF = New PointF(xisp, yisp + 5)

            Dim sgxp2 As PointF = New PointF(xfsp - 5, yfsp)
            Dim sdxp2 As PointF = New PointF(xfsp + 5, yfsp)
            Dim shxp2 As PointF = New PointF(xfsp, yfsp - 5)
            Dim sbxp2 As PointF = New PointF(xfsp, yfsp + 5)

            ' The crosses are drawn after the style line, so they sit on top of it.
            gr.DrawLine(StyleNoir, sgxp1, sdxp1)
            gr.DrawLine(StyleNoir, shxp1, sbxp1)
            gr.DrawLine(StyleNoir, sgxp2, sdxp2)
            gr.DrawLine(StyleNoir, shxp2, sbxp2)

            ' Inscriptions
            gr.DrawString(DssSty(i).Ce, New Font("Arial", 8), Brushes.Black, xisp - 15, yisp, drawFormat)
            ' The Ce text sits 15 units left of the start point, and the Sd text starts right at
            ' the end point.
            gr.DrawString(DssSty(i).Sd, New Font("Arial", 8), Brushes.Black, xfsp, yfsp, drawFormat)


        Next i

        ' Labels
        x1ps = DssTabH(4).x1 + xCanevasTable
        ' The caption is anchored at the midpoint of frame segment 4, after the same transform.
        y1ps = DssTabH(4).y1 + yCanevasTable
        X = x1ps * A4
        Y = y1ps * -A4 ''inversion de l'axe 

        xcsp = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
        ycsp = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

        x2ps = DssTabH(4).x2 + xCanevasTable
        y2ps = DssTabH(4).y2 + yCanevasTable
        X = x2ps * A4
        Y = y2ps * -A4 ''inversion de l'axe 

        xpsp = X * Cos(-Math.PI / 2) + Y * Sin(-Math.PI / 2) + DecalH
        ypsp = -X * Sin(-Math.PI / 2) + Y * Cos(-Math.PI / 2) + DecalV

        ' Page-space midpoint of the two transformed ends of segment 4.
        xcsp = (xcsp + xpsp) / 2
        ycsp = (ycsp + ypsp) / 2

        If flagAzimutHauteur = True Then
            ' To centre the vertical caption along the segment, it is raised by half its character
            ' count times 5.8 units. For example, this 25-character string gives PasP = 12.5, a
            ' shift of 72.5. The caption is also drawn two line-heights left of the midpoint.
            PasP = Len("Coordonnées horizontales.") / 2

            gr.DrawString("Coordonnées horizontales.", New Font("Arial", 8), Brushes.DodgerBlue, _
                        CSng(xcsp - AffTexte * 2), _
                        CSng(ycsp - PasP * 5.8), drawFormat)
        End If


        ' This 44-character caption gives PasP = 22, a shift of about 127.6. If several of these
        ' flags are set, their captions are drawn in the same column.
        If flagCHAzi = True Then
            PasP = Len("Coordonnées horizontales: droites d'azimuts.") / 2

            gr.DrawString("Coordonnées horizontales: droites d'azimuts.", New Font("Arial", 8), Brushes.DodgerBlue, _
                        CSng(xcsp - AffTexte * 2), _
                        CSng(ycsp - PasP * 5.8), drawFormat)
        End If

        If flagCHHauteur = True Then
            PasP = Len("Coordonnées horizontales: courbes de hauteurs.") / 2

            gr.DrawString("Coordonnées horizontales: courbes de hauteurs.", New Font("Arial", 8), Brushes.DodgerBlue, _
                        CSng(xcsp - AffTexte * 2), _
                        CSng(ycsp - PasP * 5.8), drawFormat)
        End If


        ' Thread de contrôle du clavier
        picCH.Focus()

        ' After picCH has been given keyboard focus, the form is brought to the front once the
        ' page has been drawn.
        Me.BringToFront()

    End Sub

#End Region

End Class
