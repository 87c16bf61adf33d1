' Prints a single portrait page of the horizontal-coordinate plot held in this form's drawing
' tables. First a scale A4 and offsets vX, vY are derived from the paper size and the table's
' width, height and min/max extents. Every model point then goes through the same mapping, x*A4+vX
' and y*-A4+vY, so model y rises up the page. Header and footer text come from labels on this form
' and a text box on frmParamCadran. The outline, captions, solstice curves, meridian, axes,
' azimuth and height labels and dots, and finally the styles are drawn in that order, so later
' items paint over earlier ones.
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles a PrintPage event. ev.HasMorePages is never set and so stays False, which makes each
    ''' print job exactly this one page.
    ''' </summary>
    Private Sub pd_ImprimeHorizontalesPortrait(sender As Object, ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim RG As Graphics
        RG = ev.Graphics

        Dim i, i2, j, k As Integer
        Dim x, x2, y, y2, w, h, vX, vY As Single
        Dim a As Single

        ' PaperSize Width and Height are in hundredths of an inch, the printer Graphics' default
        ' unit, so every page position below uses that unit. A4 paper gives about 827 by 1169.
        w = ev.PageSettings.PaperSize.Width
        h = ev.PageSettings.PaperSize.Height
        Dim fontHoSty As New Font("Arial", 8)
        ' Line height of the 8-point font on this printer; it spaces the header lines, shifts the
        ' plot left and sets the gap under the captions.
        Dim hauteurFontHoSty As Single = fontHoSty.GetHeight(RG)

        ' These width-to-height ratios of the table and of the paper choose which scaling case
        ' applies below.
        Dim RapporthÀLa1erPage As Single = LargeurTable / HauteurTable
        Dim RapportdeLaPage As Single = w / h
        ' uCcm5 and coeffCCm only feed diviseurdeh in the wide-table case. On A4 paper h/w ≈
        ' 1.4135, so uCcm5 ≈ 3/0.4135 ≈ 7.26.
        Dim uCcm5 As Single = 3 / (h / w - 1)
        Dim coeffCCm As Single = h / w / HauteurTable
        Dim diviseurdeh As Single
        Dim ch As Single = CbH

        vX = 0 : vY = 0
        ' Narrow table: the height fits the page with a fifth of HauteurTable as margin. Example
        ' with h = 1169, HauteurTable = 100 and LargeurTable = 60 (ratio 0.6 ≤ 0.707): A4 =
        ' 1169/120 ≈ 9.74. vX puts the midpoint of minX..maxX one font height left of the page
        ' centre, and vY puts the midpoint of minY..maxY at mid-height.
        If RapporthÀLa1erPage <= 1 And RapporthÀLa1erPage <= RapportdeLaPage Then
            A4 = h / (HauteurTable + HauteurTable / 5)
            vX = w / 2 - (maxX + minX) / 2 * A4 - hauteurFontHoSty
            vY = h / 2 + (maxY + minY) / 2 * A4
        End If
        ' Wide table: the margin divisor shrinks as the table widens, so A4 gets smaller. At
        ' LargeurTable = HauteurTable·w/h the product LargeurTable·coeffCCm is 1 and diviseurdeh
        ' is 5, matching the narrow case. Example on A4 with HauteurTable = 100 and LargeurTable =
        ' 80: product ≈ 1.131, diviseurdeh ≈ 5 − 0.131·7.26 ≈ 4.05, A4 ≈ 1169/124.7 ≈ 9.37. If
        ' neither test holds (a table wider than tall on paper wider still), A4 keeps its earlier
        ' value and vX, vY stay 0.
        If RapporthÀLa1erPage > RapportdeLaPage Then
            diviseurdeh = 5 - (LargeurTable * coeffCCm - 1) * uCcm5
            A4 = h / (HauteurTable + HauteurTable / diviseurdeh)
            vX = w / 2 - (maxX + minX) / 2 * A4 - hauteurFontHoSty
            vY = h / 2 + (maxY + minY) / 2 * A4
        End If

        ' Widths are in page units: 0.5 for reference lines, 1 for dots, ticks and style lines,
        ' and 2.5 for the outline.
        Dim PenGris As New Pen(Color.Gray, 0.5)
        Dim PenNoir As New Pen(Color.Black, 1)
        Dim PenNoir3 As New Pen(Color.Black, 2.5)
        Dim PenAqua As New Pen(Color.Aquamarine, 1)
        Dim PenRouge0 As New Pen(Color.Red, 0.5)
        Dim PenLime As New Pen(Color.Lime, 1)
        Dim PenDBlue0 As New Pen(Color.DodgerBlue, 0.5)
        Dim PenYAVG As New Pen(Color.YellowGreen, 1)
        Dim PenAquaM As New Pen(Color.Aqua, 1)

        ' Header lines start two font heights from the left edge, one font height apart from one
        ' height down. The table and distances line sits three font heights above the bottom of
        ' the paper.
        RG.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, hauteurFontHoSty * 2, hauteurFontHoSty)
        RG.DrawString(lblLatitude.Text + "     " + lblLongitude.Text + "     " + lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, hauteurFontHoSty * 2, hauteurFontHoSty * 2)
        RG.DrawString(lblStyle.Text, New Font("Arial", 8), Brushes.Black, hauteurFontHoSty * 2, hauteurFontHoSty * 3)
        RG.DrawString(lblTable.Text + "               " + lblDistances.Text, New Font("Arial", 8), Brushes.Black, hauteurFontHoSty * 2, h - hauteurFontHoSty * 3)

        'DessinContHorB
        i = upDssTabH
        ' Each DssTabH entry from 1 to upDssTabH is an independent outline segment, drawn with the
        ' 2.5-wide black pen.
        For j = 1 To i
            x = DssTabH(j).x1
            y = DssTabH(j).y1
            x = x * A4 + vX
            y = y * -A4 + vY
            x2 = DssTabH(j).x2
            y2 = DssTabH(j).y2
            x2 = x2 * A4 + vX
            y2 = y2 * -A4 + vY
            Dim point1 As New PointF(x, y)
            Dim point2 As New PointF(x2, y2)
            RG.DrawLine(PenNoir3, point1, point2)
        Next

        If flagAzimutHauteur Then
            ' Centres the caption under the plot: a is half the character count and 5.8
            ' approximates one character's width. For this 25-character text the start moves 72.5
            ' units left of centre. Because y is flipped, minY maps to the lowest point of the
            ' plot, and the caption sits one font height below it.
            a = Len("Coordonnées horizontales.") / 2
            x = (maxX + minX) / 2
            y = minY
            x = x * A4 + vX
            y = y * -A4 + vY + hauteurFontHoSty
            RG.DrawString("Coordonnées horizontales.", New Font("Arial", 8), Brushes.Aquamarine, x - a * 5.8, y)
        End If

        If flagCHAzi Then
            ' Same centring for a 44-character text, a shift of 127.6 units.
            a = Len("Coordonnées horizontales: droites d'azimuts.") / 2
            x = (maxX + minX) / 2
            y = minY
            x = x * A4 + vX
            y = y * -A4 + vY + hauteurFontHoSty
            RG.DrawString("Coordonnées horizontales: droites d'azimuts.", New Font("Arial", 8), Brushes.Aquamarine, x - a * 5.8, y)
        End If

        If flagCHHauteur Then
            ' Same centring for a 46-character text, a shift of 133.4 units.
            a = Len("Coordonnées horizontales: courbes de hauteurs.") / 2
            x = (maxX + minX) / 2
            y = minY
            x = x * A4 + vX
            y = y * -A4 + vY + hauteurFontHoSty
            RG.DrawString("Coordonnées horizontales: courbes de hauteurs.", New Font("Arial", 8), Brushes.Aquamarine, x - a * 5.8, y)
        End If

        ' Solstice curves are drawn only when both computation flags are set and
        ' flagCHEffacerSolstices is set as well.
        If flagAzimutHauteurFait And flagAzi_HT_Calculfait Then
            If flagCHEffacerSolstices Then
                'solstices
                i = upTAtab - 1
                ' TAtab is a polyline: each pass joins point j−1 to point j, so points 0 through
                ' upTAtab−1 are connected. With fewer than two points the loop does not run.
                For j = 1 To i
                    x = TAtab(j - 1).X
                    y = TAtab(j - 1).Y
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    x2 = TAtab(j).X
                    y2 = TAtab(j).Y
                    x2 = x2 * A4 + vX
                    y2 = y2 * -A4 + vY
                    Dim point1 As New PointF(x, y)
                    Dim point2 As New PointF(x2, y2)
                    RG.DrawLine(PenGris, point1, point2)
                Next
                ' TGtab is joined the same way, from index 0.
                i = upTGtab - 1
                For j = 1 To i
                    x = TGtab(j - 1).X
                    y = TGtab(j - 1).Y
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    x2 = TGtab(j).X
                    y2 = TGtab(j).Y
                    x2 = x2 * A4 + vX
                    y2 = y2 * -A4 + vY
                    Dim point1 As New PointF(x, y)
                    Dim point2 As New PointF(x2, y2)
                    RG.DrawLine(PenGris, point1, point2)
                Next

                ' The second pair of curves, TA2tab and TG2tab, is added when any one of these
                ' three flags is set.
                If flag2plagesOK Or flagAustral Or flagSeptentrional Then

                    i = upTA2tab - 1
                    For j = 1 To i
                        x = TA2tab(j - 1).X
                        y = TA2tab(j - 1).Y
                        x = x * A4 + vX
                        y = y * -A4 + vY
                        x2 = TA2tab(j).X
                        y2 = TA2tab(j).Y
                        x2 = x2 * A4 + vX
                        y2 = y2 * -A4 + vY
                        Dim point1 As New PointF(x, y)
                        Dim point2 As New PointF(x2, y2)
                        RG.DrawLine(PenGris, point1, point2)
                    Next
                    i = upTG2tab - 1
                    For j = 1 To i
                        x = TG2tab(j - 1).X
                        y = TG2tab(j - 1).Y
                        x = x * A4 + vX
                        y = y * -A4 + vY
                        x2 = TG2tab(j).X
                        y2 = TG2tab(j).Y
                        x2 = x2 * A4 + vX
                        y2 = y2 * -A4 + vY
                        Dim point1 As New PointF(x, y)
                        Dim point2 As New PointF(x2, y2)
                        RG.DrawLine(PenGris, point1, point2)
                    Next

                End If

            End If
        End If

        ' Meridian: a vertical line at the x of the first style's start, running from the y of
        ' outline entry 3 to that of entry 1. It is labelled M two font heights above its end, 6
        ' units to the left.
        If Not flagCHEffacerMéridien Then
            'meridien
            x = DssSty(1).x1
            y = DssTabH(3).y1
            x = x * A4 + vX
            y = y * -A4 + vY
            x2 = DssSty(1).x1
            y2 = DssTabH(1).y1
            x2 = x2 * A4 + vX
            y2 = y2 * -A4 + vY
            ' Each variable in a Dim with As New gets its own new PointF, so PTS keeps the start
            ' and PTE is then replaced by the end point.
            Dim PTS, PTE As New PointF(x, y)
            PTE = New PointF(x2, y2)
            RG.DrawLine(PenDBlue0, PTS, PTE)
            RG.DrawString("M", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(x2 - 6, y2 - hauteurFontHoSty * 2))
        End If

        If flagTracerAxes Then
            ' Axes through the first style's start point: a vertical one between the y values of
            ' outline entries 3 and 1, and a horizontal one between their x values.
            If flagXYCentre Then
                x = DssSty(1).x1
                y = DssTabH(3).y1
                x = x * A4 + vX
                y = y * -A4 + vY
                x2 = DssSty(1).x1
                y2 = DssTabH(1).y1
                x2 = x2 * A4 + vX
                y2 = y2 * -A4 + vY
                Dim PTS0 As New PointF(x, y)
                Dim PTE0 As New PointF(x2, y2)
                RG.DrawLine(PenRouge0, PTS0, PTE0)
                x = DssTabH(1).x1
                y = DssSty(1).y1
                x = x * A4 + vX
                y = y * -A4 + vY
                x2 = DssTabH(3).x1
                y2 = DssSty(1).y1
                x2 = x2 * A4 + vX
                y2 = y2 * -A4 + vY
                Dim PTS1 As New PointF(x, y)
                Dim PTE1 As New PointF(x2, y2)
                RG.DrawLine(PenRouge0, PTS1, PTE1)
            End If

            ' The same pair of axes, drawn through the first style's end point instead.
            If flagXYStyleDroit Then
                x = DssSty(1).x2
                y = DssTabH(3).y1
                x = x * A4 + vX
                y = y * -A4 + vY
                x2 = DssSty(1).x2
                y2 = DssTabH(1).y1
                x2 = x2 * A4 + vX
                y2 = y2 * -A4 + vY
                Dim PTS0, PTE0 As New PointF(x, y)
                PTE0 = New PointF(x2, y2)
                RG.DrawLine(PenRouge0, PTS0, PTE0)
                x = DssTabH(1).x1
                y = DssSty(1).y2
                x = x * A4 + vX
                y = y * -A4 + vY
                x2 = DssTabH(3).x1
                y2 = DssSty(1).y2
                x2 = x2 * A4 + vX
                y2 = y2 * -A4 + vY
                Dim PTS1, PTE1 As New PointF(x, y)
                PTE1 = New PointF(x2, y2)
                RG.DrawLine(PenRouge0, PTS1, PTE1)
            End If
        End If

        'azimuts--------------------
        If flagAzimutHauteur Then

            ' Azimuth labels come from column 1 of TDAzi. CHvDx and CHvDy shift every azimuth and
            ' height item in model units before scaling, so the shift grows with A4.
            i = NColAzi
            For j = 1 To i
                x = TDAzi(j, 1).pAzX + CHvDx
                y = TDAzi(j, 1).pAzY + CHvDy
                x = x * A4 + vX
                y = y * -A4 + vY
                RG.DrawString(TDAzi(j, 1).Titre, New Font("Arial", 8), Brushes.YellowGreen, New PointF(x, y))
            Next
            'DessinDroiteAzimuts sur une largeur de 180°
            i = upDAzi
            ' Grid of azimuth dots, with k over upDAzi rows and j over NColAzi columns. RectangleF
            ' takes the top-left corner, so each dot's box starts at the point and extends right
            ' and down by R·A4. Every column of row k takes its size from column 1.
            For k = 1 To i
                i2 = NColAzi
                For j = 1 To i2
                    x = DAzi(j, k).X + CHvDx
                    y = DAzi(j, k).Y + CHvDy
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    x2 = (DAzi(1, k).R * A4)
                    y2 = (DAzi(1, k).R * A4)
                    Dim rect As New RectangleF(x, y, x2, y2)
                    RG.DrawEllipse(PenLime, rect)
                Next
            Next

            'hauteurs------------------
            If flag1plage Then
                ' With one range, row 1 of TiDHaut is labelled, plus row 2 when FlagCourbeInverse
                ' is True. Each label sits 5 units below its point.
                If FlagCourbeInverse = False Then
                    i = upTiDHaut
                    For j = 1 To i
                        x = TiDHaut(1, j).X + CHvDx
                        y = TiDHaut(1, j).Y + CHvDy
                        x = x * A4 + vX
                        y = y * -A4 + vY
                        RG.DrawString(TiDHaut(1, j).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x, y + 5))
                    Next
                End If
                If FlagCourbeInverse = True Then
                    i = upTiDHaut
                    For j = 1 To i
                        x = TiDHaut(1, j).X + CHvDx
                        y = TiDHaut(1, j).Y + CHvDy
                        x = x * A4 + vX
                        y = y * -A4 + vY
                        RG.DrawString(TiDHaut(1, j).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x, y + 5))
                        x = TiDHaut(2, j).X + CHvDx
                        y = TiDHaut(2, j).Y + CHvDy
                        x = x * A4 + vX
                        y = y * -A4 + vY
                        RG.DrawString(TiDHaut(2, j).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x, y + 5))
                    Next
                End If
            End If

            ' With two ranges, rows 1 to 3 of TiDHaut are labelled for each j.
            If flag2plages Then
                i = upTiDHaut
                For j = 1 To i
                    x = TiDHaut(1, j).X + CHvDx
                    y = TiDHaut(1, j).Y + CHvDy
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    RG.DrawString(TiDHaut(1, j).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x, y + 5))
                    x = TiDHaut(2, j).X + CHvDx
                    y = TiDHaut(2, j).Y + CHvDy
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    RG.DrawString(TiDHaut(2, j).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x, y + 5))
                    x = TiDHaut(3, j).X + CHvDx
                    y = TiDHaut(3, j).Y + CHvDy
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    RG.DrawString(TiDHaut(3, j).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x, y + 5))
                Next
            End If

            'DessinDroiteHauteur sur une largeur de 180°
            i = upDHaut
            ' Height dots, each sized from its own entry's R and placed by its top-left corner
            ' like the azimuth dots.
            For k = 1 To i
                i2 = NColHaut
                For j = 1 To i2
                    x = DHaut(j, k).X + CHvDx
                    y = DHaut(j, k).Y + CHvDy
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    x2 = (DHaut(j, k).R * A4)
                    y2 = (DHaut(j, k).R * A4)
                    Dim rect As New RectangleF(x, y, x2, y2)
                    RG.DrawEllipse(PenAqua, rect)
                Next
            Next
        End If

        'azimuts--------------------
        If flagCHAzi Then
            ' Azimuth-only mode draws the same labels and dots as the combined mode.
            i = NColAzi
            For j = 1 To i
                x = TDAzi(j, 1).pAzX + CHvDx
                y = TDAzi(j, 1).pAzY + CHvDy
                x = x * A4 + vX
                y = y * -A4 + vY
                RG.DrawString(TDAzi(j, 1).Titre, New Font("Arial", 8), Brushes.YellowGreen, New PointF(x, y))
            Next
            'DessinDroiteAzimuts sur une largeur de 180°
            i = upDAzi
            For k = 1 To i
                i2 = NColAzi
                For j = 1 To i2
                    x = DAzi(j, k).X + CHvDx
                    y = DAzi(j, k).Y + CHvDy
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    x2 = (DAzi(1, k).R * A4)
                    y2 = (DAzi(1, k).R * A4)
                    Dim rect As New RectangleF(x, y, x2, y2)
                    RG.DrawEllipse(PenLime, rect)
                Next
            Next
        End If

        'hauteurs------------------
        If flagCHHauteur Then
            ' Height-only mode labels row 1, or rows 1 and 2, for each j as in the combined mode.
            ' When flag2plages is also set, a second pass labels rows 1 to 3.
            i = upTiDHaut

            For j = 1 To i
                If FlagCourbeInverse = False Then
                    x = TiDHaut(1, j).X + CHvDx
                    y = TiDHaut(1, j).Y + CHvDy
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    RG.DrawString(TiDHaut(1, j).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x, y + 5))
                End If
                If FlagCourbeInverse = True Then
                    x = TiDHaut(1, j).X + CHvDx
                    y = TiDHaut(1, j).Y + CHvDy
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    RG.DrawString(TiDHaut(1, j).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x, y + 5))
                    x = TiDHaut(2, j).X + CHvDx
                    y = TiDHaut(2, j).Y + CHvDy
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    RG.DrawString(TiDHaut(2, j).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x, y + 5))
                End If
            Next
            If flag2plages Then
                i = upTiDHaut
                For j = 1 To i
                    x = TiDHaut(1, j).X + CHvDx
                    y = TiDHaut(1, j).Y + CHvDy
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    RG.DrawString(TiDHaut(1, j).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x, y + 5))
                    x = TiDHaut(2, j).X + CHvDx
                    y = TiDHaut(2, j).Y + CHvDy
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    RG.DrawString(TiDHaut(2, j).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x, y + 5))
                    x = TiDHaut(3, j).X + CHvDx
                    y = TiDHaut(3, j).Y + CHvDy
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    RG.DrawString(TiDHaut(3, j).Titre, New Font("Arial", 8), Brushes.Aqua, New PointF(x, y + 5))
                Next
            End If
            'DessinDroiteHauteur sur une largeur de 180°
            i = upDHaut
            ' Height dots drawn exactly as in the combined mode.
            For k = 1 To i
                i2 = NColHaut
                For j = 1 To i2
                    x = DHaut(j, k).X + CHvDx
                    y = DHaut(j, k).Y + CHvDy
                    x = x * A4 + vX
                    y = y * -A4 + vY
                    x2 = (DHaut(j, k).R * A4)
                    y2 = (DHaut(j, k).R * A4)
                    Dim rect As New RectangleF(x, y, x2, y2)
                    RG.DrawEllipse(PenAqua, rect)
                Next
            Next
        End If

        'styles
        i = upDssSty
        ' Styles come last so they lie over the curves and dots. Each one is a lime line from (x1,
        ' y1) to (x2, y2), with its name Ce at the start and its distance text Sd 20 units left of
        ' and 13 above the end.
        For j = 1 To i
            x = DssSty(j).x1
            y = DssSty(j).y1
            x = x * A4 + vX
            y = y * -A4 + vY
            x2 = DssSty(j).x2
            y2 = DssSty(j).y2
            x2 = x2 * A4 + vX
            y2 = y2 * -A4 + vY
            Dim PTS, PTE As New PointF(x, y)
            PTE = New PointF(x2, y2)
            'nom du style
            RG.DrawString(DssSty(j).Ce, New Font("Arial", 8), Brushes.Black, New PointF(x, y))

            'distances
            RG.DrawString(DssSty(j).Sd, New Font("Arial", 8), Brushes.Black, New PointF(x2 - 20, y2 - 13))
            '---------
            x = DssSty(j).x1 : y = DssSty(j).y1
            ' Small black crosses mark both ends. At the start, a horizontal tick runs from 4 left
            ' to 5 right and a vertical one from 4 above to 5 below. At the end, the vertical tick
            ' runs from 5 above to 4 below.
            x = x * A4 + vX - 4 : y = y * -A4 + vY
            x2 = DssSty(j).x1 : y2 = DssSty(j).y1
            x2 = x2 * A4 + vX + 5 : y2 = y2 * -A4 + vY
            Dim PTS1, PTE1 As New PointF(x, y)
            PTE1 = New PointF(x2, y2)
            x = DssSty(j).x1 : y = DssSty(j).y1
            x = x * A4 + vX : y = y * -A4 + vY - 4
            x2 = DssSty(j).x1 : y2 = DssSty(j).y1
            x2 = x2 * A4 + vX : y2 = y2 * -A4 + vY + 5
            Dim PTS2, PTE2 As New PointF(x, y)
            PTE2 = New PointF(x2, y2)
            x = DssSty(j).x2 : y = DssSty(j).y2
            x = x * A4 + vX - 4 : y = y * -A4 + vY
            x2 = DssSty(j).x2 : y2 = DssSty(j).y2
            x2 = x2 * A4 + vX + 5 : y2 = y2 * -A4 + vY
            Dim PTS3, PTE3 As New PointF(x, y)
            PTE3 = New PointF(x2, y2)
            x = DssSty(j).x2 : y = DssSty(j).y2
            x = x * A4 + vX : y = y * -A4 + vY - 5
            x2 = DssSty(j).x2 : y2 = DssSty(j).y2
            x2 = x2 * A4 + vX : y2 = y2 * -A4 + vY + 4
            Dim PTS4, PTE4 As New PointF(x, y)
            PTE4 = New PointF(x2, y2)

            ' The lime line is drawn before the crosses so the black ticks stay visible over its
            ' ends.
            RG.DrawLine(PenLime, PTS, PTE)
            RG.DrawLine(PenNoir, PTS1, PTE1)
            RG.DrawLine(PenNoir, PTS2, PTE2)
            RG.DrawLine(PenNoir, PTS3, PTE3)
            RG.DrawLine(PenNoir, PTS4, PTE4)
        Next

        '-----------------
        picCH.Focus()
        ' Once the page is drawn, focus goes back to picCH and this form is raised above other
        ' windows.
        Me.BringToFront()

    End Sub

End Class
