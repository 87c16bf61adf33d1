' Prints one landscape page showing a sundial's hour table. The table geometry is read from
' members filled elsewhere on the form and module: hour segments, protractor lines, season curves,
' hour-line polylines for one or two time ranges, hour labels and style segments. Every point goes
' through the same steps. It is offset by (cx0, cy0), scaled by A4, flipped vertically, rotated by
' -JP_90 and shifted by (B, A). The first block must set A4, A and B before any of this drawing
' runs. A series of flag-gated passes then draws the table, with later passes painted over earlier
' ones. The captions in vertical text come first and the style markers come last.
Option Strict Off
Option Explicit On
Partial Public Class frmDessiner
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' The signature fits a PrintDocument.PrintPage handler, and all output happens in this single
	''' call. ev.HasMorePages is never set and keeps its default of False, so the print job ends
	''' after this page.
	''' </summary>
	Private Sub pd_ImprimeHTU_HMLPaysage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        ' Every coordinate below is in g's page units. For a printer graphics object these are
        ' hundredths of an inch by default, which matches the PaperSize values read just below.
        Dim g As Graphics = ev.Graphics
        'Début impression tables heures, déclinaison, style et latitude du cadran
        'Impression feuille actuelle CaSo en mode paysage
        'Une table
        Dim i, L As Integer
        ' Most of these are scratch values reused in every pass. m1 and m2 hold the scaled point
        ' before rotation, and xPtr and yPtr hold the rotated point on the page. m3 to m8 are
        ' reused for label anchors and caption lengths, so their values do not survive from one
        ' block to the next.
        Dim x1, y1, x2, y2, xH1, m1, m2, m3, m4, m5, m6, m7, m8, xPtr, yPtr As Single
        Dim RR, VV, BB As Integer
        'Pour créer une marge
        Dim largeurpapier As Single = ev.PageSettings.PaperSize.Width
        Dim longueurpapier As Single = ev.PageSettings.PaperSize.Height
        Dim policepourcalculvariable As New Font("Arial", 8)
        ' The line height of an 8-point Arial font on this graphics object serves as the spacing
        ' unit. It sets the caption columns, the left title position and the upward shift of the
        ' table.
        Dim Hpolice = policepourcalculvariable.GetHeight(g)
        'Pour dessiner la table
        Dim rapgeomt As Single = HauteurTable / LargeurTable
        ' This is the paper's width-to-height ratio. With an 850 × 1100 size it is about 0.773,
        ' and a table whose ratio is at or above it is scaled by the first branch.
        Dim rappapier As Single = (largeurpapier / longueurpapier)
        Dim rapinv As Single = longueurpapier / largeurpapier
        Dim rapl As Single = longueurpapier / largeurpapier / HauteurTable
        Dim A, B As Single
        Dim rd1, cx0, cy0 As Single
        ' Every table coordinate is shifted by (xCe, yCe) before scaling, so the whole table is
        ' translated by that amount in table units.
        cx0 = xCe : cy0 = yCe
        If flagMatin Or flagSoir Or flag2plagesOK Or flagSeptentrional Or flagAustral Then
            cy0 = yCe
        End If

        ' Si la table imprimée avec une échelle de 1.33 (page entière) a une largeur inférieure à la largeur de la page et une hauteur inférieure à la hauteur de la page.
        If rapgeomt <= 1 And rapgeomt >= rappapier Then
            rd1 = 4 / 3
            ' This scale fits the table height plus an extra HauteurTable / 1.3 into the paper
            ' height. Example: paper height 1100 and table height 200 give 1100 / (200 + 153.8) ≈
            ' 3.11 page units per table unit.
            A4 = CSng(longueurpapier / (HauteurTable + HauteurTable / 1.3))
            ' B centres the midpoint of the table's Y extent on half the paper width. The Y extent
            ' is paired with the width here, and the X extent with the height on the next line,
            ' because the rotation below places table Y across the page.
            B = CSng(largeurpapier / 2 - (maxY + minY) / 2 * A4)
            ' A centres the midpoint of the table's X extent on half the paper height, then lifts
            ' the whole drawing by one font line. If rapgeomt is above 1, neither branch runs, so
            ' A and B stay at zero and A4 keeps whatever value it already held.
            A = CSng(longueurpapier / 2 - (maxX + minX) / 2 * A4) - Hpolice
        End If

        ' This branch is exclusive with the one above. A ratio exactly equal to rappapier takes
        ' the first branch, and only flatter tables reach this one.
        If rapgeomt < rappapier Then
            ' rd1 maps rapgeomt from 0.25 up to rappapier onto a coefficient running from 0.3 to
            ' 1.3. coeff stays positive only while rapgeomt is above 0.25 - 0.3 / rd1, which is
            ' about 0.093 on an 850 × 1100 paper size.
            rd1 = CSng(1 / (rappapier - 0.25))
            Dim coeff = CSng(0.3 + ((rapgeomt - 0.25) * rd1))
            ' coeff grows linearly with rapgeomt and reaches exactly 1.3 when rapgeomt equals
            ' rappapier. That matches the divisor of the branch above, so the scale does not jump
            ' at the boundary. Example with an 850 × 1100 paper size: rappapier = 0.773 and rd1 =
            ' 1.913. A table 200 high with rapgeomt = 0.5 gives coeff = 0.778 and A4 = 1100 / (200
            ' + 257.1) ≈ 2.41.
            A4 = CSng(longueurpapier / (HauteurTable + HauteurTable / coeff))
            ' The centring uses the same formulas as the first branch, with the scale just
            ' computed.
            B = CSng(largeurpapier / 2 - (maxY + minY) / 2 * A4)
            A = CSng(longueurpapier / 2 - (maxX + minX) / 2 * A4) - Hpolice
        End If

        ' Pens are chosen by role. Gray is for protractor and season lines, thick black for the
        ' hour table, red for the time-line hours, lime for the style segments and blue for the
        ' marker line. Hour curves instead get one pen per segment, coloured from their own data.
        Dim Pgris As New Pen(Color.Gray, 0.5)
        Dim PNoir As New Pen(Color.Black, 0.5)
        Dim PNoir1 As New Pen(Color.Black, 1)
        Dim PNoir2 As New Pen(Color.Black, 2.5)
        Dim PRouge As New Pen(Color.Red, 0.5)
        Dim PVert As New Pen(Color.Lime, 1)
        Dim PBleuciel As New Pen(Color.DodgerBlue, 0.5)
        Dim PBleu5 As New Pen(Color.DodgerBlue, 1)
        ' Texte tournée : quatre lignes verticales à gauche page
        Dim Fmt As New StringFormat
        ' DirectionVertical makes every string drawn with Fmt run down the page. The captions
        ' therefore form columns, and each later label offset is measured along that rotated text.
        Fmt.FormatFlags = StringFormatFlags.DirectionVertical
        ' The right-hand captions sit in columns 3, 4, 5 and 6 font lines in from the paper width,
        ' all starting two lines from the top.
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, largeurpapier - Hpolice * 3, Hpolice * 2, Fmt)
        g.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, largeurpapier - Hpolice * 4, Hpolice * 2, Fmt)
        g.DrawString(lblStyle.Text, New Font("Arial", 8), Brushes.Black, largeurpapier - Hpolice * 5, Hpolice * 2, Fmt)
        ' These three tests pick the time caption. If the absolute value of Module1.Longitude is
        ' within the fixed threshold and Longitude is non-zero, the caption reads universal time.
        ' Otherwise it reads local mean time. The same three-way choice is repeated for every
        ' green caption further down.
        If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Longitude <> 0 Then g.DrawString("Heures en temps universel.", New Font("Arial", 8), Brushes.DodgerBlue, largeurpapier - Hpolice * 6, Hpolice * 2, Fmt)
        If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Longitude = 0 Then g.DrawString("Heures moyennes locales.", New Font("Arial", 8), Brushes.DodgerBlue, largeurpapier - Hpolice * 6, Hpolice * 2, Fmt)
        If Math.Abs(Module1.Longitude) > 0.17453292519943278 Then g.DrawString("Heures moyennes locales.", New Font("Arial", 8), Brushes.DodgerBlue, largeurpapier - Hpolice * 6, Hpolice * 2, Fmt)
        ' Les titres des tables horizontales
        g.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, Hpolice, Hpolice * 2, Fmt)
        'Pour dessiner les heures saison pour les heures francaises
        Dim pt1, pt2 As PointF
        ' Entries run from index 1 to upDssTabH, so index 0 of DssTabH is never drawn. Each entry
        ' is one thick segment from (x1, y1) to (x2, y2).
        For i = 1 To upDssTabH
            x1 = DssTabH(i).x1 + cx0 : y1 = DssTabH(i).y1 + cy0
            ' The Y value is negated because page Y grows downward while table Y grows upward.
            ' Example with A4 = 2: a point at (10, 5) after the offset gives m1 = 20 and m2 = -10.
            m1 = x1 * A4 : m2 = y1 * -A4
            ' This is a plane rotation of (m1, m2) by the angle -JP_90, followed by the page
            ' offsets. With a zero angle, the example point (20, -10) would land at (20 + B, -10 +
            ' A). The same four-line transform is repeated for every point in this method.
            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
            pt1 = New PointF(xPtr, yPtr)
            x2 = DssTabH(i).x2 + cx0 : y2 = DssTabH(i).y2 + cy0
            m1 = x2 * A4 : m2 = y2 * -A4
            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
            pt2 = New PointF(xPtr, yPtr)
            g.DrawLine(PNoir2, pt1, pt2)
        Next i
        'Pour dessiner les rapporteurs des heures non instancié
        If flagBaRapporteur = False Then
            ' The protractor lines are drawn only while flagBaRapporteur is False. Unlike DssTabH,
            ' the loop starts at index 0.
            For i = 0 To upDRap
                Dim pt3, pt4 As PointF
                x1 = DRap(i).x1 + cx0 : y1 = DRap(i).y1 + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                pt3 = New PointF(xPtr, yPtr)
                x2 = DRap(i).x2 + cx0 : y2 = DRap(i).y2 + cy0
                m1 = x2 * A4 : m2 = y2 * -A4
                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                pt4 = New PointF(xPtr, yPtr)
                g.DrawLine(Pgris, pt3, pt4)
            Next i
        End If
        Dim pt5, pt6 As PointF
        ' The marker line runs at the table X position xCe + cx0. Since cx0 was set to xCe, that
        ' is twice xCe. It spans the Y range of DssTabH entry 1, so that entry must exist when
        ' flagMéT is set.
        If flagMéT = True Then
            x1 = xCe + cx0 : y1 = DssTabH(1).y2 + cy0
            m1 = x1 * A4 : m2 = y1 * -A4
            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
            pt5 = New PointF(xPtr, yPtr)
            x2 = xCe + cx0 : y2 = DssTabH(1).y1 + cy0
            m1 = x2 * A4 : m2 = y2 * -A4
            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
            pt6 = New PointF(xPtr, yPtr)
            g.DrawLine(PBleu5, pt5, pt6)
            ' The "M" label is placed relative to pt6, the end built from DssTabH(1).y1, shifted
            ' 15 units right and 6 up.
            g.DrawString("M", New Font("Arial", 12), Brushes.DodgerBlue, New PointF(xPtr + 15, yPtr - 6), Fmt)
        End If
        'Pour dessiner l'heure sur la directrice de temps
        Dim pt7, pt8 As PointF
        If flagDhT = True Then
            For i = 0 To upTabHeure
                ' Each label is shifted by 7 page units per character, against the direction the
                ' vertical text runs. For example, a five-character hour string gives xH1 = -35.
                L = Len(TabHeure(i).Heure)
                xH1 = -7 * L
                ' Each TabHeure entry carries two points for its red tick and a third point, (x3,
                ' y3), that anchors the hour text.
                x1 = TabHeure(i).x1 + cx0 : y1 = TabHeure(i).y1 + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                pt7 = New PointF(xPtr, yPtr)
                x2 = TabHeure(i).x2 + cx0 : y2 = TabHeure(i).y2 + cy0
                m1 = x2 * A4 : m2 = y2 * -A4
                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                pt8 = New PointF(xPtr, yPtr)
                x1 = TabHeure(i).x3 + cx0 : y1 = TabHeure(i).y3 + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                ' HrX and HrY are not declared in this method, so the label position is written
                ' into members that persist after printing.
                HrX = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                HrY = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                ' Once this runs, it stays in effect for the rest of the method. Any later runtime
                ' error, such as a bad colour or index, is skipped silently, but only if this
                ' branch executed at least once.
                On Error Resume Next
                g.DrawLine(PRouge, pt7, pt8)
                'Impression de l'heure
                g.DrawString(TabHeure(i).Heure, New Font("Arial", 10), Brushes.Red, HrX - 20, HrY + xH1, Fmt)
            Next i
        End If
        'Pour dessiner les lignes azimutales de saison
        Dim pt9, pt10 As PointF
        ' The season curves are drawn only when flagSoT is False. Each TAtab and TGtab array is a
        ' polyline of consecutive points.
        If flagSoT = False Then
            ' Each pass joins point i - 1 to point i, so the segments cover indices 0 through
            ' upTAtab - 1. If upTAtab is below 2, the loop draws nothing.
            For i = 1 To upTAtab - 1
                x1 = TAtab(i - 1).X + cx0 : y1 = TAtab(i - 1).Y + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                pt9 = New PointF(xPtr, yPtr)
                x2 = TAtab(i).X + cx0 : y2 = TAtab(i).Y + cy0
                m1 = x2 * A4 : m2 = y2 * -A4
                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                pt10 = New PointF(xPtr, yPtr)
                g.DrawLine(Pgris, pt9, pt10)
            Next i
            ' TGtab is traced the same way as TAtab, using its own upper bound, upTGtab.
            For i = 1 To upTGtab - 1
                x1 = TGtab(i - 1).X + cx0 : y1 = TGtab(i - 1).Y + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                pt9 = New PointF(xPtr, yPtr)
                x2 = TGtab(i).X + cx0 : y2 = TGtab(i).Y + cy0
                m1 = x2 * A4 : m2 = y2 * -A4
                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                pt10 = New PointF(xPtr, yPtr)
                g.DrawLine(Pgris, pt9, pt10)
            Next i
            ' The second pair of curves is drawn only for the two-range or hemisphere modes. These
            ' are the same flags that the cy0 test near the top checks.
            If flag2plagesOK = True Or flagAustral = True Or flagSeptentrional = True Then
                For i = 1 To upTA2tab - 1
                    x1 = TA2tab(i - 1).X + cx0 : y1 = TA2tab(i - 1).Y + cy0
                    m1 = x1 * A4 : m2 = y1 * -A4
                    xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    pt9 = New PointF(xPtr, yPtr)
                    x2 = TA2tab(i).X + cx0 : y2 = TA2tab(i).Y + cy0
                    m1 = x2 * A4 : m2 = y2 * -A4
                    xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    pt10 = New PointF(xPtr, yPtr)
                    g.DrawLine(Pgris, pt9, pt10)
                Next i
                For i = 1 To upTG2tab - 1
                    x1 = TG2tab(i - 1).X + cx0 : y1 = TG2tab(i - 1).Y + cy0
                    m1 = x1 * A4 : m2 = y1 * -A4
                    xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    pt9 = New PointF(xPtr, yPtr)
                    x2 = TG2tab(i).X + cx0 : y2 = TG2tab(i).Y + cy0
                    m1 = x2 * A4 : m2 = y2 * -A4
                    xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    pt10 = New PointF(xPtr, yPtr)
                    g.DrawLine(Pgris, pt9, pt10)
                Next i
            End If
        End If
        'Pour dessiner l'analemmatique et les heures 'annuelle' ( été et hiver)
        'Pour dessiner les lignes horaires ou déclinantes 6h... h_
        Dim pt11, pt12 As PointF
        Dim couleur12 As Pen
        ' When flagAnT is set, both families of hour polylines are drawn with 1.5-wide pens,
        ' followed by the hour numbers and a centred caption.
        If flagAnT = True Then
            For L = 1 To NbHeures
                ' Points 1 to 48 of each LgHPhh row are joined, 47 segments in all. lgEAhh below
                ' runs one point further, to index 49.
                For i = 1 To 47
                    ' A Y value of exactly zero marks an unused point, so any segment touching one
                    ' is skipped. As a result, a real point lying on table Y = 0 is also never
                    ' drawn.
                    If LgHPhh(L, i).Y <> 0 And LgHPhh(L, i + 1).Y <> 0 Then
                        RR = LgHPhh(L, i).R
                        VV = LgHPhh(L, i).V
                        BB = LgHPhh(L, i).B
                        ' Each segment takes its colour from the R, V and B fields of its start
                        ' point, and a new pen is made for it. Color.FromArgb throws if any
                        ' component is outside 0 to 255.
                        couleur12 = New Pen(Color.FromArgb(RR, VV, BB), 1.5)
                        x1 = LgHPhh(L, i).X + cx0 : y1 = LgHPhh(L, i).Y + cy0
                        m1 = x1 * A4 : m2 = y1 * -A4
                        xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                        yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                        pt11 = New PointF(xPtr, yPtr)
                        x2 = LgHPhh(L, i + 1).X + cx0 : y2 = LgHPhh(L, i + 1).Y + cy0
                        m1 = x2 * A4 : m2 = y2 * -A4
                        xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                        yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                        pt12 = New PointF(xPtr, yPtr)
                        g.DrawLine(couleur12, pt11, pt12)
                    End If
                Next i
            Next L
            For L = 1 To NbHeures
                ' This loop joins points 1 through 49 of each lgEAhh row, 48 segments, skipping
                ' the same zero-Y gaps.
                For i = 1 To 48
                    If lgEAhh(L, i).Y <> 0 And lgEAhh(L, i + 1).Y <> 0 Then
                        RR = lgEAhh(L, i).R
                        VV = lgEAhh(L, i).V
                        BB = lgEAhh(L, i).B
                        Dim couleur22 = New Pen(Color.FromArgb(RR, VV, BB), 1.5)
                        x1 = lgEAhh(L, i).X + cx0 : y1 = lgEAhh(L, i).Y + cy0
                        m1 = x1 * A4 : m2 = y1 * -A4
                        xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                        yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                        Dim Pt21 = New PointF(xPtr, yPtr)
                        x2 = lgEAhh(L, i + 1).X + cx0 : y2 = lgEAhh(L, i + 1).Y + cy0
                        m1 = x2 * A4 : m2 = y2 * -A4
                        xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                        yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                        Dim Pt22 = New PointF(xPtr, yPtr)
                        g.DrawLine(couleur22, Pt21, Pt22)
                    End If
                Next i
            Next L
            For L = 1 To NbHeures
                ' One label per hour line is drawn at the position stored in NHH(L), shifted 15
                ' units left.
                x1 = NHH(L).x + cx0 : y1 = NHH(L).y + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                HrX = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                HrY = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                g.DrawString(NHH(L).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), Fmt)
            Next L
            If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                ' Half the caption length in characters is used to centre the vertical text.
                ' "Heures en temps universel" has 25 characters, giving 12.5, so the text starts
                ' 12.5 × 5.8 = 72.5 units before the anchor.
                m4 = Len("Heures en temps universel") / 2
                ' The caption anchor is the middle of the table's X extent at its lowest Y, sent
                ' through the same page transform as the geometry.
                x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                ' The text is moved 1.5 font lines to the left of the anchor and back by half its
                ' estimated length. The 5.8 factor acts as an approximate per-character advance.
                g.DrawString("Heures en temps universel", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
            End If
            If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                ' "Heures moyennes locales" has 23 characters, so m4 = 11.5 and the text starts
                ' 66.7 units before the anchor.
                m4 = Len("Heures moyennes locales") / 2
                x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                g.DrawString("Heures moyennes locales", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
            End If
            If Math.Abs(Module1.Longitude) > 0.17453292519943278 Then
                m4 = Len("Heures moyennes locales") / 2
                x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                g.DrawString("Heures moyennes locales", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
            End If

        End If

        'Graduation des lignes horaire  6h, 7h,... 11h_ en hiver et printemps (HPT)
        Dim pt13, pt14 As PointF
        Dim couleur14 As Pen
        ' The HPT pass draws 1-wide curves. Which array it uses depends on the hemisphere flag,
        ' and the next lines show the exact choice.
        If flagHPT = True Then
            For L = 1 To NbHeures
                ' In the north this pass draws LgHPhh, and in the south it draws lgEAhh. The EAT
                ' pass further down uses the opposite array for each hemisphere. If both flags are
                ' set, both arrays are drawn; if neither is set, only the labels appear.
                If FlagHemiNord Then
                    For i = 1 To 47
                        If LgHPhh(L, i).Y <> 0 And LgHPhh(L, i + 1).Y <> 0 Then
                            RR = LgHPhh(L, i).R
                            VV = LgHPhh(L, i).V
                            BB = LgHPhh(L, i).B
                            couleur14 = New Pen(Color.FromArgb(RR, VV, BB), 1)
                            x1 = LgHPhh(L, i).X + cx0 : y1 = LgHPhh(L, i).Y + cy0
                            m1 = x1 * A4 : m2 = y1 * -A4
                            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                            pt13 = New PointF(xPtr, yPtr)
                            x2 = LgHPhh(L, i + 1).X + cx0 : y2 = LgHPhh(L, i + 1).Y + cy0
                            m1 = x2 * A4 : m2 = y2 * -A4
                            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                            pt14 = New PointF(xPtr, yPtr)
                            g.DrawLine(couleur14, pt13, pt14)
                        End If
                    Next i
                End If
                If FlagHemiSud Then
                    For i = 1 To 48
                        If lgEAhh(L, i).Y <> 0 And lgEAhh(L, i + 1).Y <> 0 Then
                            RR = lgEAhh(L, i).R
                            VV = lgEAhh(L, i).V
                            BB = lgEAhh(L, i).B
                            Dim couleur24 = New Pen(Color.FromArgb(RR, VV, BB), 1)
                            x1 = lgEAhh(L, i).X + cx0 : y1 = lgEAhh(L, i).Y + cy0
                            m1 = x1 * A4 : m2 = y1 * -A4
                            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                            Dim Pt23 = New PointF(xPtr, yPtr)
                            x2 = lgEAhh(L, i + 1).X + cx0 : y2 = lgEAhh(L, i + 1).Y + cy0
                            m1 = x2 * A4 : m2 = y2 * -A4
                            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                            Dim Pt24 = New PointF(xPtr, yPtr)
                            g.DrawLine(couleur24, Pt23, Pt24)
                        End If
                    Next i
                End If
            Next L
            'Dessin valeurs des lignes  6 heures etc.. sur la directrice de temps (suite)
            For L = 1 To NbHeures
                x1 = NHH(L).x + cx0 : y1 = NHH(L).y + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                HrX = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                HrY = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                g.DrawString(NHH(L).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), Fmt)
            Next L
            If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                ' The longer caption has 46 characters, so m4 = 23 and the text starts 23 × 5.8 =
                ' 133.4 units before the anchor.
                m4 = Len("Hiver et printemps _ Heures en temps universel") / 2
                x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                g.DrawString("Hiver et printemps _ Heures en temps universel", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
            End If
            If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                ' "Hiver et printemps _ Heures moyennes locales" has 44 characters, giving m4 = 22
                ' and an offset of 127.6.
                m4 = Len("Hiver et printemps _ Heures moyennes locales") / 2
                x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                g.DrawString("Hiver et printemps _ Heures moyennes locales", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
            End If
            If Math.Abs(Module1.Longitude) > 0.17453292519943278 Then
                m4 = Len("Hiver et printemps _ Heures moyennes locales") / 2
                x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                g.DrawString("Hiver et printemps _ Heures moyennes locales", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
            End If
        End If
        'Graduation des lignes horaire  6h, 7h,... 11h_ en été  et automne (EAT)
        Dim pt15, pt16 As PointF
        Dim couleur16 As Pen
        ' This pass mirrors HPT: lgEAhh in the north and LgHPhh in the south, with the same loop
        ' bounds and zero-Y gaps as before.
        If flagEAT = True Then
            For L = 1 To NbHeures
                If FlagHemiNord Then
                    For i = 1 To 48
                        If lgEAhh(L, i).Y <> 0 And lgEAhh(L, i + 1).Y <> 0 Then
                            RR = lgEAhh(L, i).R
                            VV = lgEAhh(L, i).V
                            BB = lgEAhh(L, i).B
                            couleur16 = New Pen(Color.FromArgb(RR, VV, BB), 1)
                            x1 = lgEAhh(L, i).X + cx0 : y1 = lgEAhh(L, i).Y + cy0
                            m1 = x1 * A4 : m2 = y1 * -A4
                            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                            pt15 = New PointF(xPtr, yPtr)
                            x2 = lgEAhh(L, i + 1).X + cx0 : y2 = lgEAhh(L, i + 1).Y + cy0
                            m1 = x2 * A4 : m2 = y2 * -A4
                            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                            pt16 = New PointF(xPtr, yPtr)
                            g.DrawLine(couleur16, pt15, pt16)
                        End If
                    Next i
                End If
                If FlagHemiSud Then
                    For i = 1 To 47
                        If LgHPhh(L, i).Y <> 0 And LgHPhh(L, i + 1).Y <> 0 Then
                            RR = LgHPhh(L, i).R
                            VV = LgHPhh(L, i).V
                            BB = LgHPhh(L, i).B
                            Dim couleur26 = New Pen(Color.FromArgb(RR, VV, BB), 1)
                            x1 = LgHPhh(L, i).X + cx0 : y1 = LgHPhh(L, i).Y + cy0
                            m1 = x1 * A4 : m2 = y1 * -A4
                            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                            Dim Pt25 = New PointF(xPtr, yPtr)
                            x2 = LgHPhh(L, i + 1).X + cx0 : y2 = LgHPhh(L, i + 1).Y + cy0
                            m1 = x2 * A4 : m2 = y2 * -A4
                            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                            Dim Pt26 = New PointF(xPtr, yPtr)
                            g.DrawLine(couleur26, Pt25, Pt26)
                        End If
                    Next i
                End If
            Next L
            'Dessin valeurs des lignes  6 heures etc.. sur la directrice de temps (suite)
            For L = 1 To NbHeures
                ' The hour numbers come from the same NHH positions as in the other passes. If
                ' several passes are enabled together, the same labels are printed over one
                ' another.
                x1 = NHH(L).x + cx0 : y1 = NHH(L).y + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                HrX = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                HrY = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                g.DrawString(NHH(L).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), Fmt)
            Next L
            If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                ' This caption has 42 characters, so m4 = 21 and the text starts 121.8 units
                ' before the anchor. The local-time variant below has 40 characters, giving 116.
                m4 = Len("Eté et automne _ Heures en temps universel") / 2
                x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                g.DrawString("Eté et automne _ Heures en temps universel", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
            End If
            If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                m4 = Len("Eté et automne _ Heures moyennes locales") / 2
                x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                g.DrawString("Eté et automne _ Heures moyennes locales", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
            End If
            If Math.Abs(Module1.Longitude) > 0.17453292519943278 Then
                m4 = Len("Eté et automne _ Heures moyennes locales") / 2
                x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                m1 = x1 * A4 : m2 = y1 * -A4
                m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                g.DrawString("Eté et automne _ Heures moyennes locales", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
            End If
        End If
        'Graduation lignes horaire sur analemmatique et directrice de temps (HPT ou EAT) 
        Dim pt17, pt18 As PointF
        Dim couleur18 As Pen
        ' The second time range is gated by flagDessin2Plages, not by flag2plagesOK as tested
        ' above. Inside, the same three passes repeat using the arrays and counts whose names end
        ' in 2.
        If flagDessin2Plages Or flagSeptentrional Or flagAustral Then
            If flagAnT = True Then
                ' NbHeures2 bounds the rows of LgHPhh2 and lgEAhh2 and the NHH2 labels,
                ' independently of NbHeures for the first range.
                For L = 1 To NbHeures2
                    'Graduation lignes horaire sur analemmatique (2 plages)
                    For i = 1 To 47
                        If LgHPhh2(L, i).Y <> 0 And LgHPhh2(L, i + 1).Y <> 0 Then
                            RR = LgHPhh2(L, i).R
                            VV = LgHPhh2(L, i).V
                            BB = LgHPhh2(L, i).B
                            couleur18 = New Pen(Color.FromArgb(RR, VV, BB), 1.5)
                            x1 = LgHPhh2(L, i).X + cx0 : y1 = LgHPhh2(L, i).Y + cy0
                            m1 = x1 * A4 : m2 = y1 * -A4
                            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                            pt17 = New PointF(xPtr, yPtr)
                            x2 = LgHPhh2(L, i + 1).X + cx0 : y2 = LgHPhh2(L, i + 1).Y + cy0
                            m1 = x2 * A4 : m2 = y2 * -A4
                            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                            pt18 = New PointF(xPtr, yPtr)
                            g.DrawLine(couleur18, pt17, pt18)
                        End If
                    Next i
                Next L
                For L = 1 To NbHeures2
                    For i = 1 To 48
                        If lgEAhh2(L, i).Y <> 0 And lgEAhh2(L, i + 1).Y <> 0 Then
                            RR = lgEAhh2(L, i).R
                            VV = lgEAhh2(L, i).V
                            BB = lgEAhh2(L, i).B
                            Dim couleur28 = New Pen(Color.FromArgb(RR, VV, BB), 1.5)
                            x1 = lgEAhh2(L, i).X + cx0 : y1 = lgEAhh2(L, i).Y + cy0
                            m1 = x1 * A4 : m2 = y1 * -A4
                            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                            Dim Pt27 = New PointF(xPtr, yPtr)
                            x2 = lgEAhh2(L, i + 1).X + cx0 : y2 = lgEAhh2(L, i + 1).Y + cy0
                            m1 = x2 * A4 : m2 = y2 * -A4
                            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                            Dim Pt28 = New PointF(xPtr, yPtr)
                            g.DrawLine(couleur28, Pt27, Pt28)
                        End If
                    Next i
                Next L
                For L = 1 To NbHeures2
                    ' These labels use NHH2, so the second range's hours are printed at their own
                    ' stored positions.
                    x1 = NHH2(L).x + cx0 : y1 = NHH2(L).y + cy0
                    m1 = x1 * A4 : m2 = y1 * -A4
                    HrX = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    HrY = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    g.DrawString(NHH2(L).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), Fmt)
                Next L
                If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                    ' The caption is anchored at the same mid-X, lowest-Y point as the first
                    ' range, so it lands exactly on top of any first-range caption printed
                    ' earlier.
                    m4 = Len("Heures en temps universel") / 2
                    x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                    m1 = x1 * A4 : m2 = y1 * -A4
                    m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    g.DrawString("Heures en temps universel", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
                End If
                If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                    m4 = Len("Heures moyennes locales") / 2
                    x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                    m1 = x1 * A4 : m2 = y1 * -A4
                    m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    g.DrawString("Heures moyennes locales", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
                End If
                If Math.Abs(Module1.Longitude) > 0.17453292519943278 Then
                    m4 = Len("Heures moyennes locales") / 2
                    x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                    m1 = x1 * A4 : m2 = y1 * -A4
                    m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    g.DrawString("Heures moyennes locales", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
                End If
            End If
            'Graduation des lignes horaire 6h, 7h... 11h_ en hiver et printemps (HPT)
            Dim pt19, pt20 As PointF
            Dim couleur20 As Pen
            ' The hemisphere swap is the same as in the first-range HPT pass: LgHPhh2 in the north
            ' and lgEAhh2 in the south.
            If flagHPT = True Then
                For L = 1 To NbHeures2
                    If FlagHemiNord Then
                        For i = 1 To 47
                            If LgHPhh2(L, i).Y <> 0 And LgHPhh2(L, i + 1).Y <> 0 Then
                                RR = LgHPhh2(L, i).R
                                VV = LgHPhh2(L, i).V
                                BB = LgHPhh2(L, i).B
                                couleur20 = New Pen(Color.FromArgb(RR, VV, BB), 1)
                                x1 = LgHPhh2(L, i).X + cx0 : y1 = LgHPhh2(L, i).Y + cy0
                                m1 = x1 * A4 : m2 = y1 * -A4
                                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                                pt19 = New PointF(xPtr, yPtr)
                                x2 = LgHPhh2(L, i + 1).X + cx0 : y2 = LgHPhh2(L, i + 1).Y + cy0
                                m1 = x2 * A4 : m2 = y2 * -A4
                                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                                pt20 = New PointF(xPtr, yPtr)
                                g.DrawLine(couleur20, pt19, pt20)
                            End If
                        Next i
                    End If
                    If FlagHemiSud Then
                        For i = 1 To 48
                            If lgEAhh2(L, i).Y <> 0 And lgEAhh2(L, i + 1).Y <> 0 Then
                                RR = lgEAhh2(L, i).R
                                VV = lgEAhh2(L, i).V
                                BB = lgEAhh2(L, i).B
                                Dim couleur29 = New Pen(Color.FromArgb(RR, VV, BB), 1)
                                x1 = lgEAhh2(L, i).X + cx0 : y1 = lgEAhh2(L, i).Y + cy0
                                m1 = x1 * A4 : m2 = y1 * -A4
                                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                                Dim Pt29 = New PointF(xPtr, yPtr)
                                x2 = lgEAhh2(L, i + 1).X + cx0 : y2 = lgEAhh2(L, i + 1).Y + cy0
                                m1 = x2 * A4 : m2 = y2 * -A4
                                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                                Dim Pt30 = New PointF(xPtr, yPtr)
                                g.DrawLine(couleur29, Pt29, Pt30)
                            End If
                        Next i
                    End If
                Next L
                'Dessin valeurs des lignes  6 heures etc.. sur la directrice de temps (suite)
                For L = 1 To NbHeures2
                    x1 = NHH2(L).x + cx0 : y1 = NHH2(L).y + cy0
                    m1 = x1 * A4 : m2 = y1 * -A4
                    HrX = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    HrY = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    g.DrawString(NHH2(L).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), Fmt)
                Next L
                If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                    m4 = Len("Hiver et printemps _ Heures en temps universel") / 2
                    x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                    m1 = x1 * A4 : m2 = y1 * -A4
                    m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    g.DrawString("Hiver et printemps _ Heures en temps universel", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
                End If
                If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                    m4 = Len("Hiver et printemps _ Heures moyennes locales") / 2
                    x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                    m1 = x1 * A4 : m2 = y1 * -A4
                    m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    g.DrawString("Hiver et printemps _ Heures moyennes locales", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
                End If
                If Math.Abs(Module1.Longitude) > 0.17453292519943278 Then
                    m4 = Len("Hiver et printemps _ Heures moyennes locales") / 2
                    x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                    m1 = x1 * A4 : m2 = y1 * -A4
                    m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    g.DrawString("Hiver et printemps _ Heures moyennes locales", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
                End If
            End If
            'Graduation des lignes horaire 6h, 7h... 11h_ en eté et automne (EAT)
            Dim pt21, pt22 As PointF
            Dim couleur22 As Pen
            ' The EAT pass for the second range uses lgEAhh2 in the north and LgHPhh2 in the
            ' south, with 1-wide pens.
            If flagEAT = True Then
                For L = 1 To NbHeures2
                    If FlagHemiNord Then
                        For i = 1 To 48
                            If lgEAhh2(L, i).Y <> 0 And lgEAhh2(L, i + 1).Y <> 0 Then
                                RR = lgEAhh2(L, i).R
                                VV = lgEAhh2(L, i).V
                                BB = lgEAhh2(L, i).B
                                couleur22 = New Pen(Color.FromArgb(RR, VV, BB), 1)
                                x1 = lgEAhh2(L, i).X + cx0 : y1 = lgEAhh2(L, i).Y + cy0
                                m1 = x1 * A4 : m2 = y1 * -A4
                                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                                pt21 = New PointF(xPtr, yPtr)
                                x2 = lgEAhh2(L, i + 1).X + cx0 : y2 = lgEAhh2(L, i + 1).Y + cy0
                                m1 = x2 * A4 : m2 = y2 * -A4
                                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                                pt22 = New PointF(xPtr, yPtr)
                                g.DrawLine(couleur22, pt21, pt22)
                            End If
                        Next i
                    End If
                    If FlagHemiSud Then
                        For i = 1 To 47
                            If LgHPhh2(L, i).Y <> 0 And LgHPhh2(L, i + 1).Y <> 0 Then
                                RR = LgHPhh2(L, i).R
                                VV = LgHPhh2(L, i).V
                                BB = LgHPhh2(L, i).B
                                Dim couleur27 = New Pen(Color.FromArgb(RR, VV, BB), 1)
                                x1 = LgHPhh2(L, i).X + cx0 : y1 = LgHPhh2(L, i).Y + cy0
                                m1 = x1 * A4 : m2 = y1 * -A4
                                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                                Dim Pt27 = New PointF(xPtr, yPtr)
                                x2 = LgHPhh2(L, i + 1).X + cx0 : y2 = LgHPhh2(L, i + 1).Y + cy0
                                m1 = x2 * A4 : m2 = y2 * -A4
                                xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                                yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                                Dim Pt28 = New PointF(xPtr, yPtr)
                                g.DrawLine(couleur27, Pt27, Pt28)
                            End If
                        Next i
                    End If
                Next L
                For L = 1 To NbHeures2
                    x1 = NHH2(L).x + cx0 : y1 = NHH2(L).y + cy0
                    m1 = x1 * A4 : m2 = y1 * -A4
                    HrX = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    HrY = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    g.DrawString(NHH2(L).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), Fmt)
                Next L
                If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                    m4 = Len("Eté et automne _ Heures en temps universel") / 2
                    x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                    m1 = x1 * A4 : m2 = y1 * -A4
                    m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    g.DrawString("Eté et automne _ Heures en temps universel", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
                End If
                If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                    m4 = Len("Eté et automne _ Heures moyennes locales") / 2
                    x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                    m1 = x1 * A4 : m2 = y1 * -A4
                    m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    g.DrawString("Eté et automne _ Heures moyennes locales", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
                End If
                If Math.Abs(Module1.Longitude) > 0.17453292519943278 Then
                    m4 = Len("Eté et automne _ Heures moyennes locales") / 2
                    x1 = (maxX + minX) / 2 + cx0 : y1 = minY + cy0
                    m1 = x1 * A4 : m2 = y1 * -A4
                    m7 = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
                    m8 = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
                    g.DrawString("Eté et automne _ Heures moyennes locales", New Font("Arial", 8), Brushes.Lime, m7 - Hpolice * 1.5, m8 - m4 * 5.8, Fmt)
                End If
            End If
        End If
        'Graduation analemmatique et directrice de temps par les styles des rapporteurs
        For i = 1 To upDssSty
            ' Each style is a green segment between its Ce end (x1, y1) and its Sd end (x2, y2).
            ' Both ends are transformed exactly like the rest of the table, so the markers line up
            ' with the curves.
            x1 = DssSty(i).x1 + cx0 : y1 = DssSty(i).y1 + cy0
            m1 = x1 * A4 : m2 = y1 * -A4
            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
            'En pixels les coordonnées du point coïncudent avec le point génératrice du style noté Ce pour la dénomination des lignes verticales sur le tableau analemmatique
            m5 = xPtr : m6 = yPtr
            ' m5 and m6 keep the page position of the Ce end, because xPtr and yPtr are
            ' overwritten when the other end is transformed.
            Dim pt50 = New PointF(xPtr, yPtr)
            x2 = DssSty(i).x2 + cx0 : y2 = DssSty(i).y2 + cy0
            m1 = x2 * A4 : m2 = y2 * -A4
            xPtr = (m1 * Math.Cos(-JP_90) + m2 * Math.Sin(-JP_90)) + B
            yPtr = (-m1 * Math.Sin(-JP_90) + m2 * Math.Cos(-JP_90)) + A
            ' m3 and m4 keep the page position of the Sd end. This overwrites the caption
            ' half-length that m4 held earlier.
            m3 = xPtr : m4 = yPtr
            Dim pt51 = New PointF(xPtr, yPtr)
            g.DrawLine(PVert, pt50, pt51)
            'Graduation Ce du style
            Dim pt80 = New PointF(m5 - 5, m6)
            Dim pt81 = New PointF(m5 + 5, m6)
            Dim pt82 = New PointF(m5, m6 - 5)
            Dim pt83 = New PointF(m5, m6 + 5)
            ' Each end gets a small cross 10 units wide and 10 units tall, centred on the end
            ' point and drawn with the 1-wide black pen.
            g.DrawLine(PNoir1, pt80, pt81)
            g.DrawLine(PNoir1, pt82, pt83)
            'Graduation Sd du style
            Dim pt84 = New PointF(m3 - 5, m4)
            Dim pt85 = New PointF(m3 + 5, m4)
            Dim pt86 = New PointF(m3, m4 - 5)
            Dim pt87 = New PointF(m3, m4 + 5)
            g.DrawLine(PNoir1, pt84, pt85)
            g.DrawLine(PNoir1, pt86, pt87)
            'Dénomination des droites en Ce et Sd des styles par les sommets
            g.DrawString(DssSty(i).Ce, New Font("Arial", 8), Brushes.Black, New PointF(m5 - 15, m6), Fmt)
            ' The Ce name is drawn 15 units left of its end, and the Sd name is drawn at its end
            ' point with no offset.
            g.DrawString(DssSty(i).Sd, New Font("Arial", 8), Brushes.Black, New PointF(m3, m4), Fmt)
        Next i
        'la table étant dessinée on bloque le focus sur le Picturebox Impresssion...
        picHTU_HML.Focus()
        ' After the page is drawn, focus goes to the picHTU_HML picture box and the form is raised
        ' above other windows.
        Me.BringToFront()
    End Sub
End Class
