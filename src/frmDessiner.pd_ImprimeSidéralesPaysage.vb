' Prints one page of the sidereal-hour dial drawing, laid out sideways on the sheet. The PrintPage
' handler picks a scale A4 from the paper size and the table's proportions, then maps every stored
' segment through the same steps: add the centre offset xCe, yCe, scale by A4, turn a quarter
' turn, and shift by xHS, yHS so the figure sits mid-page. It draws, in order, the header texts,
' the table outline, optional solstice curves, frame and meridian, the style segments with end
' crosses, the hour lines chosen by hemisphere and epure flags, and a caption. All geometry and
' flags come from state shared with the rest of the program, which must be filled before printing
' starts.
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

#Region "EMMA - Impression des Heures Sidérales"
#Region "Heures sidérales PAYSAGE"
    ''' <summary>
    ''' Handler for a PrintDocument's PrintPage event. It draws the whole dial in one call and
    ''' leaves ev.HasMorePages at its default False, so the print job ends after this page.
    ''' </summary>
    Private Sub pd_ImprimeSidéralesPaysage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim _graphic As Graphics = ev.Graphics
        Dim k, n As Integer
        ' Offsets added to every hour label, moving it 9 units left and 8 up from the midpoint of
        ' its hour line so the text does not sit on the line.
        Dim xHSdx As Single = -9
        Dim yHSdx As Single = -8
        Dim x1, y1, x2, y2 As Single
        Dim xHS, yHS As Single
        Dim xHA, yHA As Single
        Dim xIm, yIm As Single
        Dim nX1, nY1, nX2, nY2 As Single

        Dim XPageWidth As Single
        Dim YPageWidth As Single

        ' PaperSize is given in hundredths of an inch; Width is used for every horizontal
        ' placement below and Height for every vertical one.
        XPageWidth = ev.PageSettings.PaperSize.Width
        YPageWidth = ev.PageSettings.PaperSize.Height

        Dim mif As New Font("Arial", 8) 'taille des caractères
        Dim HauteurCaractères As Single
        ' Line height of the 8-point font on the printer graphics. It is the unit for the header
        ' columns, the left margin, the caption offset and the upward shift of the figure.
        HauteurCaractères = mif.GetHeight(_graphic)

        Dim RapHauteurLargeur As Single
        Dim RapLargeurHauteur As Single
        Dim FacteurEchelle As Single
        Dim RapHauteurLargeurPageEnPaysage As Single
        Dim Trois_Quart_PageVerticale As Single 'trouver la taille verticale égale au 3/4 de la page A4 quand imprimée en mode portrait
        Dim Facteur_A4LargeurEtHauteur As Single 'Trouver la valeur d'en coeur à attribuer à FacteurAxesEnAxes
        Dim xCe, yCe As Single 'coordonnées de la valeur centrale
        Dim HauteurImprimée As Double

        ' Proportion of the dial table, compared with the paper's width-to-height ratio to choose
        ' the sizing case. For example, a 20 × 40 table gives 0.5, and paper 827 × 1169 gives
        ' RapLargeurHauteur ≈ 0.707, so case 2 runs.
        RapHauteurLargeur = HauteurTable / LargeurTable
        RapLargeurHauteur = XPageWidth / YPageWidth
        RapHauteurLargeurPageEnPaysage = YPageWidth / XPageWidth
        Trois_Quart_PageVerticale = (YPageWidth / XPageWidth) / HauteurTable
        ' Centre offsets copied from Module1; they are added to every point before scaling.
        xCe = Module1.xCe
        yCe = Module1.yCe
        If flagMatin Or flagSoir Or flag2plagesOK Or flagSeptentrional Or flagAustral Then yCe = Module1.yCe
        '-----------------------------------------------------------
        'Le cadran n'est QUE LUI-MEME (il n'y a pas le style ou les coins).
        '-----------------------------------------------------------
        '1°CAS
        '-----
        If RapHauteurLargeur <= 1 And RapHauteurLargeur >= RapLargeurHauteur Then

            ' Case 1 uses A4 = page height / (HauteurTable * 2.3 / 1.3). For example, HauteurTable
            ' = 20 gives HauteurImprimée ≈ 35.38, so a page 1169 high gives A4 ≈ 33.0 page units per drawing
            ' unit.
            FacteurEchelle = 4 / 3
            ' Case 1 covers a table no taller than wide whose proportion is not below the paper's,
            ' that is RapLargeurHauteur ≤ RapHauteurLargeur ≤ 1.
            HauteurImprimée = (HauteurTable + (HauteurTable / 1.3))
            A4 = YPageWidth / HauteurImprimée
            ' Centres the figure on the page. Because of the quarter turn applied to each point,
            ' the drawing's y range lies along the page width and its x range along the page
            ' height, hence maxY, minY here and maxX, minX for yHS. For example, minY = -10, maxY
            ' = 30 and A4 = 10 on a page 827 wide give xHS = 413.5 - 100 = 313.5.
            xHS = (XPageWidth / 2) - ((maxY + minY) / 2 * A4)
            ' One text line height is subtracted, lifting the figure a little above the page
            ' centre.
            yHS = (YPageWidth / 2) - ((maxX + minX) / 2 * A4) - HauteurCaractères
        End If
        '2°CAS
        '-----
        If RapHauteurLargeur < RapLargeurHauteur Then
            ' In case 2 the divisor follows the table's own proportion. For example,
            ' RapLargeurHauteur = 0.707 and RapHauteurLargeur = 0.5 give Facteur ≈ 2.188,
            ' FacteurEchelleEnCoeur ≈ 0.847 and HauteurImprimée ≈ 2.18 × HauteurTable. A RapLargeurHauteur of
            ' exactly 0.25 makes the factor infinite.
            Facteur_A4LargeurEtHauteur = 1 / (RapLargeurHauteur - (1 / 4))
            Dim FacteurEchelleEnCoeur As Single
            ' At RapHauteurLargeur = 0.25 the factor is exactly 0.3, so the printed height is
            ' HauteurTable × (1 + 1/0.3) ≈ 4.33 × HauteurTable. As RapHauteurLargeur rises towards
            ' RapLargeurHauteur the factor tends to 1.3, the fixed divisor of case 1, so the two
            ' cases meet without a jump.
            FacteurEchelleEnCoeur = 0.3 + ((RapHauteurLargeur - (1 / 4)) * Facteur_A4LargeurEtHauteur)
            HauteurImprimée = (HauteurTable + (HauteurTable / FacteurEchelleEnCoeur))
            ' A4 is not declared in this method, so the scale chosen here stays set after the page
            ' is printed.
            A4 = YPageWidth / HauteurImprimée
            xHS = (XPageWidth / 2) - ((maxY + minY) / 2 * A4)
            yHS = (YPageWidth / 2) - ((maxX + minX) / 2 * A4) - HauteurCaractères
        End If
        '---------------------------
        ' Déclaration dse stylos
        '---------------------------
        Dim blackdot As New Pen(Color.Gray, 0.5)
        ' Pens by role: blackpen for the style end crosses, heavyBlackpen for the table outline,
        ' lime for the style, blue for the meridian, gold for one half of the hour lines and
        ' OrangeRed for the other; the grey blackdot pen draws the solstice curves and the frame.
        Dim blackpen As New Pen(Color.Black, 1)
        Dim heavyBlackpen As New Pen(Color.Black, 2.5)
        Dim MDlimePen As New Pen(Color.Lime, 1)
        Dim MDbluePen As New Pen(Color.DodgerBlue, 1)
        Dim MDorangePen As New Pen(Color.Gold, 1)
        Dim MDredPen As New Pen(Color.OrangeRed, 1)
        '---------------------------
        ' Déclaration de la police SVP
        '---------------------------
        Dim strForm As New StringFormat()
        ' Vertical direction turns every string drawn with strForm a quarter turn, so all texts
        ' read along the sideways figure.
        strForm.FormatFlags = StringFormatFlags.DirectionVertical

        Dim miff As New Font("Arial", 9) 'taille des caractères

        ' Header columns run down the right edge, one line height apart: place name three line
        ' heights in from the edge, coordinates four, style five, each starting two line heights
        ' from the top.
        _graphic.DrawString(frmParamCadran.txtLieuDit.Text, miff, Brushes.Black, _
                       XPageWidth - (HauteurCaractères * 3), HauteurCaractères * 2, strForm) 'nom du Lieu
        _graphic.DrawString(lblLatitude.Text + "     " + lblLongitude.Text + "     " + lblDéclinaison.Text, mif, Brushes.Black, _
                       XPageWidth - (HauteurCaractères * 4), HauteurCaractères * 2, strForm) 'Latitude Longitude Déclinaison
        _graphic.DrawString(lblStyle.Text, mif, Brushes.Black, _
                       XPageWidth - (HauteurCaractères * 5), HauteurCaractères * 2, strForm) 'Style

        ' Table and distance labels form a single column at the left margin.
        _graphic.DrawString(lblTable.Text + "               " + lblDistances.Text, mif, Brushes.Black, _
                        HauteurCaractères, HauteurCaractères * 2, strForm) 'Table


        '----------------------
        ' HEURES SIDÉRALE
        '----------------------
        'ligne équinoxiale
        'ligne verticale

        'DRAWING Temps Siderales:
        For n = 1 To upDssTabH
            ' Table outline, from 1-based entries up to upDssTabH. Unlike the frame and hour
            ' lines, these points are not shifted by HSvDx, HSvDy.
            x1 = DssTabH(n).x1 + xCe
            y1 = DssTabH(n).y1 + yCe
            ' Every point is scaled by A4 alone. When the table ratio is above 1 and not below the
            ' paper ratio, neither sizing case runs: A4 keeps the value it already held and xHS,
            ' yHS remain 0.
            Dim x1r As Single = x1 * A4
            Dim y1r As Single = y1 * -A4
            ' Rotation by -π/2 after negating y: cos is about 0 and sin is -1, so nX = y × A4 +
            ' xHS and nY = x × A4 + yHS, a swap of the drawing axes. For example, x = 2, y = 3, A4
            ' = 10 give x1r = 20, y1r = -30, nX = 30 + xHS and nY = 20 + yHS. Every block below
            ' repeats this mapping and must change with it.
            nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
            nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS
            Dim p1 As New PointF(nX1, nY1)
            x2 = DssTabH(n).x2 + xCe
            y2 = DssTabH(n).y2 + yCe
            Dim x2r As Single = x2 * A4
            Dim y2r As Single = y2 * -A4
            nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
            nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
            Dim p2 As New PointF(nX2, nY2)
            ' The 2.5-wide pen makes the table edge stand out from the thinner lines drawn over it
            ' afterwards.
            _graphic.DrawLine(heavyBlackpen, p1, p2)
        Next

        'DRAWING THE HOUR LINES TO FILL
        If flagHSEffacerSolstices = True Then

            'Estival Winter Start
            Dim p1, p2 As PointF
            ' Runs only when flagHSEffacerSolstices is True. Each pass joins point k-1 to point k,
            ' so entries 0 to upTAtab-1 form one open polyline; with upTAtab of 1 or less nothing
            ' is drawn.
            For k = 1 To upTAtab - 1
                x1 = TAtab(k - 1).X + xCe
                y1 = TAtab(k - 1).Y + yCe
                Dim x1r As Single = x1 * A4
                Dim y1r As Single = y1 * -A4
                nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
                nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS
                p1 = New PointF(nX1, nY1)
                x2 = TAtab(k).X + xCe
                y2 = TAtab(k).Y + yCe
                Dim x2r As Single = x2 * A4
                Dim y2r As Single = y2 * -A4
                nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
                nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
                p2 = New PointF(nX2, nY2)
                _graphic.DrawLine(blackdot, p1, p2)
            Next

            ' Second curve, traced the same way from TGtab entries 0 to upTGtab-1.
            For k = 1 To upTGtab - 1
                x1 = TGtab(k - 1).X + xCe
                y1 = TGtab(k - 1).Y + yCe
                Dim x1r As Single = x1 * A4
                Dim y1r As Single = y1 * -A4
                nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
                nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS
                p1 = New PointF(nX1, nY1)
                x2 = TGtab(k).X + xCe
                y2 = TGtab(k).Y + yCe
                Dim x2r As Single = x2 * A4
                Dim y2r As Single = y2 * -A4
                nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
                nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
                p2 = New PointF(nX2, nY2)
                _graphic.DrawLine(blackdot, p1, p2)
            Next

            ' The TA2tab and TG2tab curves are added only for the two-range case or when
            ' flagAustral or flagSeptentrional is set, and still only inside the solstice
            ' condition.
            If flag2plagesOK Or flagAustral Or flagSeptentrional Then
                'Estival Winter Start
                Dim q1, q2 As PointF
                For k = 1 To upTA2tab - 1
                    x1 = TA2tab(k - 1).X + xCe
                    y1 = TA2tab(k - 1).Y + yCe
                    Dim x1r As Single = x1 * A4
                    Dim y1r As Single = y1 * -A4
                    nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
                    nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS
                    q1 = New PointF(nX1, nY1)
                    x2 = TA2tab(k).X + xCe
                    y2 = TA2tab(k).Y + yCe
                    Dim x2r As Single = x2 * A4
                    Dim y2r As Single = y2 * -A4
                    nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
                    nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
                    q2 = New PointF(nX2, nY2)
                    _graphic.DrawLine(blackdot, q1, q2)
                Next

                For k = 1 To upTG2tab - 1
                    x1 = TG2tab(k - 1).X + xCe
                    y1 = TG2tab(k - 1).Y + yCe
                    Dim x1r As Single = x1 * A4
                    Dim y1r As Single = y1 * -A4
                    nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
                    nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS
                    q1 = New PointF(nX1, nY1)
                    x2 = TG2tab(k).X + xCe
                    y2 = TG2tab(k).Y + yCe
                    Dim x2r As Single = x2 * A4
                    Dim y2r As Single = y2 * -A4
                    nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
                    nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
                    q2 = New PointF(nX2, nY2)
                    _graphic.DrawLine(blackdot, q1, q2)
                Next
            End If
        End If

        '----------------------
        ' Effacer le cadre
        '----------------------
        If flagHSEffacerCadre = False Then
            ' Four frame sides, DssCad(1) to DssCad(4), drawn while flagHSEffacerCadre is False.
            ' HSvDx and HSvDy are subtracted exactly as for the hour lines, so the frame and hour
            ' lines move together.
            For k = 1 To 4
                x1 = DssCad(k).x1 - HSvDx + xCe
                y1 = DssCad(k).y1 - HSvDy + yCe
                Dim x1r As Single = x1 * A4
                Dim y1r As Single = y1 * -A4
                nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
                nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS
                Dim p1 As New PointF(nX1, nY1)
                x2 = DssCad(k).x2 - HSvDx + xCe
                y2 = DssCad(k).y2 - HSvDy + yCe
                Dim x2r As Single = x2 * A4
                Dim y2r As Single = y2 * -A4
                nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
                nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
                Dim p2 As New PointF(nX2, nY2)
                _graphic.DrawLine(blackdot, p1, p2)
            Next
        End If

        '----------------------
        ' Effacer la méridienne
        '----------------------
        If flagHSEffacerMéridienne = False Then
            ' Drawn while flagHSEffacerMéridienne is False. Both ends keep the drawing x of
            ' DssSty(1).x1, which after the axis swap is a single page y, so the meridian prints
            ' as a horizontal page line running to the y1 of DssTabH(1).
            x1 = DssSty(1).x1 + xCe
            y1 = DssSty(1).y1 + yCe
            Dim x1r As Single = x1 * A4
            Dim y1r As Single = y1 * -A4
            nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
            nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS
            Dim p1 As New PointF(nX1, nY1)
            x2 = DssSty(1).x1 + xCe
            y2 = DssTabH(1).y1 + yCe
            Dim x2r As Single = x2 * A4
            Dim y2r As Single = y2 * -A4
            nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
            nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
            Dim p2 = New PointF(nX2, nY2)
            _graphic.DrawLine(MDbluePen, p1, p2)
            ' The M mark is placed 15 units right of and 6 units above the meridian's end on the
            ' table.
            _graphic.DrawString("M", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(nX2 + 15, nY2 - 6), strForm)
        End If

        '---------------------------------------------
        ' Loop through and draw each point in the Gn
        ' Les prints sont prêts, la boucle de dessin est lancée
        '---------------------------------------------
        For n = 1 To upDssSty
            ' Each style segment, from 1-based entries up to upDssSty, is drawn in lime with a
            ' cross at both ends and its Ce and Sd texts beside them.
            x1 = DssSty(n).x1 + xCe
            y1 = DssSty(n).y1 + yCe
            Dim x1r As Single = x1 * A4
            Dim y1r As Single = y1 * -A4
            nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
            nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS
            Dim p1 As New PointF(nX1, nY1)
            x2 = DssSty(n).x2 + xCe
            y2 = DssSty(n).y2 + yCe
            Dim x2r As Single = x2 * A4
            Dim y2r As Single = y2 * -A4
            nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
            nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
            Dim p2 As New PointF(nX2, nY2)

            'NOUVELLEMENT 
            '------------
            xIm = nX1
            ' The start point is kept as (xIm, yIm) and the end point as (xHA, yHA) for the
            ' crosses and labels.
            yIm = nY1
            xHA = nX2
            yHA = nY2
            _graphic.DrawLine(MDlimePen, p1, p2)

            ' Cross arms reach 5 units each way from the point, so each cross is 10 units wide and
            ' tall whatever A4 is.
            Dim Im As PointF = New PointF(xIm - 5, yIm)
            Dim Ip As PointF = New PointF(xIm + 5, yIm)
            Dim Jm As PointF = New PointF(xIm, yIm - 5)
            Dim Jp As PointF = New PointF(xIm, yIm + 5)

            Dim HAm As PointF = New PointF(xHA - 5, yHA)
            Dim HAp As PointF = New PointF(xHA + 5, yHA)
            Dim JAm As PointF = New PointF(xHA, yHA - 5)
            Dim JAp As PointF = New PointF(xHA, yHA + 5)
            _graphic.DrawLine(blackpen, Im, Ip)
            _graphic.DrawLine(blackpen, Jm, Jp)
            _graphic.DrawLine(blackpen, HAm, HAp)
            _graphic.DrawLine(blackpen, JAm, JAp)
            ' Ce is written 15 units left of the start cross; Sd starts at the end point itself.
            _graphic.DrawString(DssSty(n).Ce, mif, Brushes.Black, xIm - 15, yIm, strForm)
            _graphic.DrawString(DssSty(n).Sd, mif, Brushes.Black, xHA, yHA, strForm)

        Next

        '---------------------------------------------
        'NOUVELLEMENT NOUVELLEMENT- les Heures Sidérales
        'PURE NORD
        '---------------------------------------------
        If FlagHemiNord = True Then
            ' Northern hemisphere: epure 1 draws DssS entries 12 to upDS-1 in gold, epure 2 draws
            ' entries 0 to 11 in OrangeRed, and epure 3 draws both halves. DssS is read from index
            ' 0, unlike the tables above. If neither hemisphere flag is True, no hour lines print.
            If flagHSEpure1 = True Then
                Dim q1, q2, m1, m2 As Single
                ' With upDS of 12 or less this loop does not run.
                For n = 12 To upDS - 1

                    ' An entry with Flag 0 misses the table and is not drawn.
                    If DssS(n).Flag = 0 Then
                        Continue For
                    End If

                    ' Hour lines are shifted by HSvDx, HSvDy before the common mapping, like the
                    ' frame.
                    x1 = DssS(n).x1 - HSvDx + xCe
                    y1 = DssS(n).y1 - HSvDy + yCe
                    Dim x1r As Single = x1 * A4
                    Dim y1r As Single = y1 * -A4

                    nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
                    nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS
                    q1 = nX1
                    m1 = nY1
                    x2 = DssS(n).x2 - HSvDx + xCe
                    y2 = DssS(n).y2 - HSvDy + yCe
                    Dim x2r As Single = x2 * A4
                    Dim y2r As Single = y2 * -A4
                    nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
                    nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
                    q2 = nX2
                    m2 = nY2

                    ' The midpoint of the printed segment anchors the label. For example, ends at
                    ' (100, 200) and (140, 260) give (120, 230), and with xHSdx = -9, yHSdx = -8
                    ' the hour text starts at (111, 222).
                    q1 = (q1 + q2) / 2
                    m1 = (m1 + m2) / 2
                    Dim T1 As New PointF(nX1, nY1)
                    Dim T2 As New PointF(nX2, nY2)
                    _graphic.DrawLine(MDorangePen, T1, T2)
                    ' The hour text is written vertically with strForm from the offset midpoint,
                    ' so it reads along the sideways figure.
                    _graphic.DrawString(DssS(n).Heure, mif, Brushes.Black, New PointF(q1 + xHSdx, m1 + yHSdx), strForm)
                Next
            End If
            If flagHSEpure2 = True Then
                Dim q1, q2, m1, m2 As Single
                ' Entries 0 to 11 form the other half of the table and use the OrangeRed pen.
                For n = 0 To 11
                    If DssS(n).Flag = 0 Then
                        Continue For
                    End If
                    x1 = DssS(n).x1 - HSvDx + xCe
                    y1 = DssS(n).y1 - HSvDy + yCe
                    Dim x1r As Single = x1 * A4
                    Dim y1r As Single = y1 * -A4
                    nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
                    nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS
                    q1 = nX1
                    m1 = nY1
                    x2 = DssS(n).x2 - HSvDx + xCe
                    y2 = DssS(n).y2 - HSvDy + yCe
                    Dim x2r As Single = x2 * A4
                    Dim y2r As Single = y2 * -A4
                    nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
                    nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
                    q2 = nX2
                    m2 = nY2
                    q1 = (q1 + q2) / 2
                    m1 = (m1 + m2) / 2
                    Dim T1 As New PointF(nX1, nY1)
                    Dim T2 As New PointF(nX2, nY2)
                    _graphic.DrawLine(MDredPen, T1, T2)
                    _graphic.DrawString(DssS(n).Heure, mif, Brushes.Black, New PointF(q1 + xHSdx, m1 + yHSdx), strForm)
                Next
            End If

            ' Epure 3 prints both halves, each in the same colour it has in epures 1 and 2.
            If flagHSEpure3 = True Then
                Dim q1, q2, m1, m2 As Single
                For n = 12 To upDS - 1
                    If DssS(n).Flag = 0 Then
                        Continue For
                    End If
                    x1 = DssS(n).x1 - HSvDx + xCe
                    y1 = DssS(n).y1 - HSvDy + yCe
                    Dim x1r As Single = x1 * A4
                    Dim y1r As Single = y1 * -A4
                    nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
                    nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS
                    q1 = nX1
                    m1 = nY1
                    x2 = DssS(n).x2 - HSvDx + xCe
                    y2 = DssS(n).y2 - HSvDy + yCe
                    Dim x2r As Single = x2 * A4
                    Dim y2r As Single = y2 * -A4
                    nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
                    nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
                    q2 = nX2
                    m2 = nY2
                    q1 = (q1 + q2) / 2
                    m1 = (m1 + m2) / 2
                    Dim T1 As New PointF(nX1, nY1)
                    Dim T2 As New PointF(nX2, nY2)
                    _graphic.DrawLine(MDorangePen, T1, T2)
                    _graphic.DrawString(DssS(n).Heure, mif, Brushes.Black, New PointF(q1 + xHSdx, m1 + yHSdx), strForm)

                Next
                For n = 0 To 11
                    If DssS(n).Flag = 0 Then
                        Continue For
                    End If
                    x1 = DssS(n).x1 - HSvDx + xCe
                    y1 = DssS(n).y1 - HSvDy + yCe
                    Dim x1r As Single = x1 * A4
                    Dim y1r As Single = y1 * -A4

                    nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
                    nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS

                    q1 = nX1
                    m1 = nY1
                    x2 = DssS(n).x2 - HSvDx + xCe
                    y2 = DssS(n).y2 - HSvDy + yCe
                    Dim x2r As Single = x2 * A4
                    Dim y2r As Single = y2 * -A4

                    nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
                    nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS

                    q2 = nX2
                    m2 = nY2
                    q1 = (q1 + q2) / 2
                    m1 = (m1 + m2) / 2
                    Dim T1 As New PointF(nX1, nY1)
                    Dim T2 As New PointF(nX2, nY2)
                    _graphic.DrawLine(MDredPen, T1, T2)
                    _graphic.DrawString(DssS(n).Heure, mif, Brushes.Black, New PointF(q1 + xHSdx, m1 + yHSdx), strForm)
                Next
            End If
        End If
        '---------------------------------------------
        'NOUVELLEMENT NOUVELLEMENT- les Heures Sidérales
        'PURE SUD
        '---------------------------------------------
        If FlagHemiSud = True Then
            ' Southern hemisphere swaps the halves: epure 1 now takes entries 0 to 11 in OrangeRed
            ' and epure 2 entries 12 to upDS-1 in gold. The colour stays tied to the index range,
            ' not to the epure.
            If flagHSEpure1 = True Then
                Dim q1, q2, m1, m2 As Single
                For n = 0 To 11

                    If DssS(n).Flag = 0 Then
                        Continue For
                    End If

                    x1 = DssS(n).x1 - HSvDx + xCe
                    y1 = DssS(n).y1 - HSvDy + yCe
                    Dim x1r As Single = x1 * A4
                    Dim y1r As Single = y1 * -A4
                    nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
                    nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS

                    q1 = nX1
                    m1 = nY1
                    x2 = DssS(n).x2 - HSvDx + xCe
                    y2 = DssS(n).y2 - HSvDy + yCe
                    Dim x2r As Single = x2 * A4
                    Dim y2r As Single = y2 * -A4
                    nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
                    nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
                    q2 = nX2
                    m2 = nY2

                    q1 = (q1 + q2) / 2
                    m1 = (m1 + m2) / 2
                    Dim T1 As New PointF(nX1, nY1)
                    Dim T2 As New PointF(nX2, nY2)
                    _graphic.DrawLine(MDredPen, T1, T2)
                    _graphic.DrawString(DssS(n).Heure, mif, Brushes.Black, New PointF(q1 + xHSdx, m1 + yHSdx), strForm)
                Next
            End If

            If flagHSEpure2 = True Then
                Dim q1, q2, m1, m2 As Single
                For n = 12 To upDS - 1
                    If DssS(n).Flag = 0 Then
                        Continue For
                    End If
                    x1 = DssS(n).x1 - HSvDx + xCe
                    y1 = DssS(n).y1 - HSvDy + yCe
                    Dim x1r As Single = x1 * A4
                    Dim y1r As Single = y1 * -A4
                    nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
                    nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS
                    q1 = nX1
                    m1 = nY1
                    x2 = DssS(n).x2 - HSvDx + xCe
                    y2 = DssS(n).y2 - HSvDy + yCe
                    Dim x2r As Single = x2 * A4
                    Dim y2r As Single = y2 * -A4
                    nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
                    nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
                    q2 = nX2
                    m2 = nY2
                    q1 = (q1 + q2) / 2
                    m1 = (m1 + m2) / 2
                    Dim T1 As New PointF(nX1, nY1)
                    Dim T2 As New PointF(nX2, nY2)
                    _graphic.DrawLine(MDorangePen, T1, T2)
                    _graphic.DrawString(DssS(n).Heure, mif, Brushes.Black, New PointF(q1 + xHSdx, m1 + yHSdx), strForm)
                Next
            End If
            ' Same drawing as the northern epure 3, so the hemisphere makes no difference when
            ' both halves are shown.
            If flagHSEpure3 = True Then
                Dim q1, q2, m1, m2 As Single
                For n = 12 To upDS - 1
                    If DssS(n).Flag = 0 Then
                        Continue For
                    End If
                    x1 = DssS(n).x1 - HSvDx + xCe
                    y1 = DssS(n).y1 - HSvDy + yCe
                    Dim x1r As Single = x1 * A4
                    Dim y1r As Single = y1 * -A4
                    nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
                    nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS
                    q1 = nX1
                    m1 = nY1
                    x2 = DssS(n).x2 - HSvDx + xCe
                    y2 = DssS(n).y2 - HSvDy + yCe
                    Dim x2r As Single = x2 * A4
                    Dim y2r As Single = y2 * -A4
                    nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
                    nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
                    q2 = nX2
                    m2 = nY2
                    q1 = (q1 + q2) / 2
                    m1 = (m1 + m2) / 2
                    Dim T1 As New PointF(nX1, nY1)
                    Dim T2 As New PointF(nX2, nY2)
                    _graphic.DrawLine(MDorangePen, T1, T2)
                    _graphic.DrawString(DssS(n).Heure, mif, Brushes.Black, New PointF(q1 + xHSdx, m1 + yHSdx), strForm)
                Next
                For n = 0 To 11
                    If DssS(n).Flag = 0 Then
                        Continue For
                    End If
                    x1 = DssS(n).x1 - HSvDx + xCe
                    y1 = DssS(n).y1 - HSvDy + yCe
                    Dim x1r As Single = x1 * A4
                    Dim y1r As Single = y1 * -A4
                    nX1 = CSng(x1r * Math.Cos(-Math.PI / 2) + y1r * Math.Sin(-Math.PI / 2)) + xHS
                    nY1 = CSng(-x1r * Math.Sin(-Math.PI / 2) + y1r * Math.Cos(-Math.PI / 2)) + yHS
                    q1 = nX1
                    m1 = nY1
                    x2 = DssS(n).x2 - HSvDx + xCe
                    y2 = DssS(n).y2 - HSvDy + yCe
                    Dim x2r As Single = x2 * A4
                    Dim y2r As Single = y2 * -A4
                    nX2 = CSng(x2r * Math.Cos(-Math.PI / 2) + y2r * Math.Sin(-Math.PI / 2)) + xHS
                    nY2 = CSng(-x2r * Math.Sin(-Math.PI / 2) + y2r * Math.Cos(-Math.PI / 2)) + yHS
                    q2 = nX2
                    m2 = nY2
                    q1 = (q1 + q2) / 2
                    m1 = (m1 + m2) / 2

                    Dim T1 As New PointF(nX1, nY1)
                    Dim T2 As New PointF(nX2, nY2)

                    _graphic.DrawLine(MDredPen, T1, T2)
                    _graphic.DrawString(DssS(n).Heure, mif, Brushes.Black, New PointF(q1 + xHSdx, m1 + yHSdx), strForm)
                Next
            End If
        End If
        '---------------------------------------------
        ' Caption des avant dernières lignes le printemps ou l'automne
        '---------------------------------------------


        x1 = DssTabH(4).x1 + xCe
        ' The caption anchor is the midpoint of the fourth table side, DssTabH(4), passed through
        ' the same mapping; u1 and r1 end up holding that midpoint.
        y1 = DssTabH(4).y1 + yCe
        Dim x3r As Single = x1 * A4
        Dim y3r As Single = y1 * -A4
        nX1 = CSng(x3r * Math.Cos(-Math.PI / 2) + y3r * Math.Sin(-Math.PI / 2)) + xHS
        nY1 = CSng(-x3r * Math.Sin(-Math.PI / 2) + y3r * Math.Cos(-Math.PI / 2)) + yHS

        Dim u1, u2, r1, r2 As Single
        u1 = nX1
        r1 = nY1

        x2 = DssTabH(4).x2 + xCe
        y2 = DssTabH(4).y2 + yCe
        Dim x4r As Single = x2 * A4
        Dim y4r As Single = y2 * -A4
        nX2 = CSng(x4r * Math.Cos(-Math.PI / 2) + y4r * Math.Sin(-Math.PI / 2)) + xHS
        nY2 = CSng(-x4r * Math.Sin(-Math.PI / 2) + y4r * Math.Cos(-Math.PI / 2)) + yHS

        u2 = nX2
        r2 = nY2
        Dim DemiLongueurTitre As Single
        ' For example, ends at (300, 500) and (300, 900) put the anchor at (300, 700), and the
        ' caption starts two line heights left of it.
        u1 = (u1 + u2) / 2
        r1 = (r1 + r2) / 2
        If flagHSEpure1 = True Then
            ' Len / 2 is half the character count, and about 5.8 units per character pulls the
            ' vertical text up so it is roughly centred. For example, "Heures sidérales." has 17
            ' characters, giving DemiLongueurTitre = 8.5 and a rise of 49.3. If more than one Epure flag is set,
            ' their captions print at the same place.
            DemiLongueurTitre = Len("Heures sidérales: hiver et printemps.") / 2
            ' This caption has 37 characters, so DemiLongueurTitre = 18.5 and the text starts
            ' 107.3 units above the anchor.
            _graphic.DrawString("Heures sidérales: hiver et printemps.", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(u1 - (HauteurCaractères * 2), r1 - (DemiLongueurTitre * 5.8)), strForm)
        End If
        If flagHSEpure2 = True Then
            ' DemiLongueurTitre is recomputed for each caption, so each text is centred on its own
            ' length: this one has 33 characters, giving 16.5 and a rise of 95.7.
            DemiLongueurTitre = Len("Heures sidérales: été et automne.") / 2
            _graphic.DrawString("Heures sidérales: été et automne.", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(u1 - (HauteurCaractères * 2), r1 - (DemiLongueurTitre * 5.8)), strForm)
        End If
        If flagHSEpure3 = True Then
            DemiLongueurTitre = Len("Heures sidérales.") / 2
            _graphic.DrawString("Heures sidérales.", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(u1 - (HauteurCaractères * 2), r1 - (DemiLongueurTitre * 5.8)), strForm)
        End If
        ' After the page is drawn, focus goes back to picHS and the form is raised above other
        ' windows.
        Me.picHS.Focus()
        Me.BringToFront()
    End Sub
#End Region
#End Region
End Class
