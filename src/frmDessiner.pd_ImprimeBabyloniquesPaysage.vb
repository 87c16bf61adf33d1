' Prints one page of a Babylonian-hours table laid out sideways on the sheet. The handler reads
' point and segment arrays filled elsewhere in the form (DssTabH, TabDec, TabHeure, TabBabylo,
' TAtab, TGtab, TA2tab, TG2tab, DssSty, NumTabBabylo) and the table's extent and centre. It picks
' one scale A4 and two page offsets, then sends every point through the same scale, y-flip and
' quarter-turn before drawing it. Captions come from labels on this form and controls on
' frmParamCadran, and flags on the form decide which layers print; the TabBabylo lines, the DssSty
' segments and the closing caption print whatever the flags.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Graphics

Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

#Region "Déclarations"

#End Region

#Region "Impression Table à heures Babyloniques"


    ''' <summary>
    ''' Handles a PrintPage event; it never sets ev.HasMorePages, so the print job ends after this
    ''' one page.
    ''' </summary>
    Private Sub pd_ImprimeBabyloniquesPaysage(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim page As Graphics = ev.Graphics

        Dim dimX As Integer
        Dim dimY As Integer
        Dim Longueur As Integer

        Dim x1, y1, x2, y2, x1TE, y1TE, x2TE, y2TE As Single
        Dim Pta As Integer
        Dim Ptx, Pty As Single
        Dim LabelX, LabelY As Single
        Dim x1SSTY, y1SSTY, x2SSTY, y2SSTY As Single
        Dim LongueurTrameH As Single

        ' PaperSize gives the whole sheet in hundredths of an inch, not the printable area, so the
        ' centring below is against the full paper and ignores margins.
        Dim PageWidth As Single = ev.PageSettings.PaperSize.Width
        Dim PageHeight As Single = ev.PageSettings.PaperSize.Height

        Dim fontTitre As New Font("Arial", 8)
        ' The title font's line height is the unit for spacing the caption columns along the edges
        ' and for lifting the table by one line.
        Dim fontheightTitre As Single = fontTitre.GetHeight(page)

        ' ratio1 is the table's height over its width and ratio2 the page's width over its height;
        ' comparing them chooses the scale formula below.
        Dim ratio1 As Single = HauteurTable / LargeurTable
        Dim ratio2 As Single = PageWidth / PageHeight
        Dim ratio3 As Single = PageHeight / PageWidth
        Dim ratio3b As Single = (PageHeight / PageWidth) / HauteurTable

        Dim centreX_table_mm As Single
        Dim centreY_table_mm As Single

        centreX_table_mm = xCe

        centreY_table_mm = yCe

        If flagMatin Or flagSoir Or flag2plagesOK Or flagSeptentrional Or flagAustral Then
            centreY_table_mm = yCe
        End If

        Dim A1t As Single
        Dim decalageXmm As Single
        Dim decalageYmm As Single

        ' The tests here (ratio1 >= ratio2) and below (ratio1 < ratio2) exclude each other, so at
        ' most one runs; when ratio1 > 1 and ratio1 >= ratio2 neither runs, A4 (not declared in
        ' this method) keeps its previous value and both offsets stay 0.
        If ratio1 <= 1 And ratio1 >= ratio2 Then

            A1t = 4 / 3

            ' The page height is shared between the table height and that height over 1.3, about
            ' 1.77 table heights in all. Example: page height 1100 and table height 100 give A4 =
            ' 1100 / 176.9, about 6.22.
            A4 = PageHeight / (HauteurTable + HauteurTable / 1.3)

            ' Because the quarter-turn below sends table y to page x and table x to page y, the
            ' horizontal offset centres the minY..maxY range and the vertical offset centres the
            ' minX..maxX range, then raises the drawing by one title line.
            decalageXmm = (PageWidth / 2) - ((maxY + minY) / 2) * A4
            decalageYmm = (PageHeight / 2) - ((maxX + minX) / 2) * A4 - fontheightTitre

        End If

        If ratio1 < ratio2 Then

            ' A smaller ratio1 gives a smaller Z3 and so a smaller A4. Example: a page 800 by 1100
            ' gives ratio2 about 0.727 and A1t about 2.10; a table 100 high and 200 wide gives
            ' ratio1 = 0.5, Z3 = 0.3 + 0.25 * 2.10, about 0.82, and A4 = 1100 / (100 + 121.4),
            ' about 4.97.
            A1t = 1 / (ratio2 - 0.25)

            Dim Z3 As Single = 0.3 + (ratio1 - 0.25) * A1t

            A4 = PageHeight / (HauteurTable + HauteurTable / Z3)

            decalageXmm = (PageWidth / 2) - ((maxY + minY) / 2) * A4
            decalageYmm = (PageHeight / 2) - ((maxX + minX) / 2) * A4 - fontheightTitre

        End If

        Dim PenGray05 As New Pen(Color.Gray, 0.5)
        Dim PenGray As New Pen(Color.Gray, 1)
        Dim PenBlack05 As New Pen(Color.Black, 1)
        Dim PenBlack As New Pen(Color.Black, 2.5)
        Dim PenTurquoise As New Pen(Color.Turquoise)
        Dim PenRed As New Pen(Color.Red, 1)
        Dim PenLime As New Pen(Color.Lime, 1)

        ' Every string is drawn with this vertical format so it reads along the rotated table.
        Dim vertical As New StringFormat
        vertical.FormatFlags = StringFormatFlags.DirectionVertical

        ' Caption columns sit 3, 4, 5 and 6 title-line heights in from the right edge, each
        ' starting two line heights from the top; the table and distances caption sits one line
        ' height in from the left edge.
        page.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, PageWidth - fontheightTitre * 3, fontheightTitre * 2, vertical)
        page.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, PageWidth - fontheightTitre * 4, fontheightTitre * 2, vertical)

        page.DrawString(lblStyle.Text, New Font("Arial", 8), Brushes.Black, PageWidth - fontheightTitre * 5, fontheightTitre * 2, vertical)

        ' Each time caption prints only if its option is checked, and both use the same sixth
        ' column.
        If frmParamCadran.optHeureLocale.Checked Then
            page.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue, PageWidth - fontheightTitre * 6, fontheightTitre * 2, vertical)
        End If

        If frmParamCadran.optHeureGreenwich.Checked Then
            page.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue, PageWidth - fontheightTitre * 6, fontheightTitre * 2, vertical)
        End If

        page.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, fontheightTitre, fontheightTitre * 2, vertical)

        ' DssTabH is read from index 1 and drawn with the thickest pen.
        If flagTablesTBI Then
            For Pta = 1 To upDssTabH
                ' Every point in this method takes the same path: add the table centre (xCe, yCe),
                ' scale by A4 with y negated, rotate by -90 degrees, then add the offsets. With
                ' cos(-pi/2) about 0 and sin(-pi/2) = -1 this reduces to Ptx = y * A4 +
                ' decalageXmm and Pty = x * A4 + decalageYmm; a centred point (10, 5) with A4 = 2
                ' lands at (10 + decalageXmm, 20 + decalageYmm).
                x1 = DssTabH(Pta).x1 + centreX_table_mm
                y1 = DssTabH(Pta).y1 + centreY_table_mm
                x1TE = (x1 * A4)
                y1TE = (y1 * -A4)
                Ptx = x1TE * Math.Cos(-Math.PI / 2) + y1TE * Math.Sin(-Math.PI / 2) + decalageXmm
                Pty = -x1TE * Math.Sin(-Math.PI / 2) + y1TE * Math.Cos(-Math.PI / 2) + decalageYmm

                Dim p1 As New PointF(Ptx, Pty)
                x2 = DssTabH(Pta).x2 + centreX_table_mm
                y2 = DssTabH(Pta).y2 + centreY_table_mm
                x2TE = (x2 * A4)
                y2TE = (y2 * -A4)
                Ptx = x2TE * Math.Cos(-Math.PI / 2) + y2TE * Math.Sin(-Math.PI / 2) + decalageXmm
                Pty = -x2TE * Math.Sin(-Math.PI / 2) + y2TE * Math.Cos(-Math.PI / 2) + decalageYmm
                Dim p2 As New PointF(Ptx, Pty)
                page.DrawLine(PenBlack, p1, p2)
            Next Pta
        End If
        If flagTrameBabyloniques Then

            ' TabDec is read from index 0. The transformed point becomes the rectangle's top-left
            ' corner, and the rectangle's size comes from the radius R scaled by A4 and passed
            ' through the rotation factors.
            For Pta = 0 To upTabDec
                x1 = TabDec(Pta).X + centreX_table_mm
                y1 = TabDec(Pta).Y + centreY_table_mm
                x1TE = (x1 * A4)
                y1TE = (y1 * -A4)
                Ptx = x1TE * Math.Cos(-Math.PI / 2) + y1TE * Math.Sin(-Math.PI / 2) + decalageXmm
                Pty = -x1TE * Math.Sin(-Math.PI / 2) + y1TE * Math.Cos(-Math.PI / 2) + decalageYmm
                x2 = TabDec(Pta).R * A4
                y2 = TabDec(Pta).R * A4
                x2 = x2 * Math.Cos(-Math.PI / 2) + y2 * Math.Sin(-Math.PI / 2)
                y2 = y2
                Dim R As New RectangleF(Ptx, Pty, x2, y2)
                page.DrawEllipse(PenGray05, R)
            Next Pta

            For Pta = 0 To upTabHeure
                ' The hour label is lifted 7 units per character of its text so the vertical
                ' string ends near its anchor; "12" moves it up 14.
                Longueur = Len(TabHeure(Pta).Heure)
                LongueurTrameH = -7 * Longueur
                x1 = TabHeure(Pta).x1 + centreX_table_mm
                y1 = TabHeure(Pta).y1 + centreY_table_mm
                x1TE = (x1 * A4)
                y1TE = (y1 * -A4)
                Ptx = x1TE * Math.Cos(-Math.PI / 2) + y1TE * Math.Sin(-Math.PI / 2) + decalageXmm
                Pty = -x1TE * Math.Sin(-Math.PI / 2) + y1TE * Math.Cos(-Math.PI / 2) + decalageYmm
                Dim p1 As New PointF(Ptx, Pty)
                x2 = TabHeure(Pta).x2 + centreX_table_mm
                y2 = TabHeure(Pta).y2 + centreY_table_mm
                x2TE = (x2 * A4)
                y2TE = (y2 * -A4)
                Ptx = x2TE * Math.Cos(-Math.PI / 2) + y2TE * Math.Sin(-Math.PI / 2) + decalageXmm
                Pty = -x2TE * Math.Sin(-Math.PI / 2) + y2TE * Math.Cos(-Math.PI / 2) + decalageYmm
                Dim p2 As New PointF(Ptx, Pty)
                page.DrawLine(PenGray, p1, p2)
                ' The label anchor is a third point (x3, y3), transformed like the line ends and
                ' then moved 20 units left.
                x1 = TabHeure(Pta).x3 + centreX_table_mm
                y1 = TabHeure(Pta).y3 + centreY_table_mm
                x1TE = (x1 * A4)
                y1TE = (y1 * -A4)
                Ptx = x1TE * Math.Cos(-Math.PI / 2) + y1TE * Math.Sin(-Math.PI / 2) + decalageXmm
                Pty = -x1TE * Math.Sin(-Math.PI / 2) + y1TE * Math.Cos(-Math.PI / 2) + decalageYmm
                x1TE = Ptx
                y1TE = Pty
                page.DrawString(TabHeure(Pta).Heure, New Font("Arial", 12), Brushes.Gray, x1TE - 20, y1TE + LongueurTrameH, vertical)

            Next Pta
        End If

        ' For each line the label goes at the midpoint of its two transformed ends, 15 units to
        ' the left, with text from NumTabBabylo at the same index, so NumTabBabylo needs at least
        ' upTabBabylo + 1 entries.
        For Pta = 0 To upTabBabylo
            x1 = TabBabylo(Pta).x1 + centreX_table_mm
            y1 = TabBabylo(Pta).y1 + centreY_table_mm
            x1TE = (x1 * A4)
            y1TE = (y1 * -A4)
            Ptx = x1TE * Math.Cos(-Math.PI / 2) + y1TE * Math.Sin(-Math.PI / 2) + decalageXmm
            Pty = -x1TE * Math.Sin(-Math.PI / 2) + y1TE * Math.Cos(-Math.PI / 2) + decalageYmm
            LabelX = Ptx
            LabelY = Pty
            Dim p1 As New PointF(Ptx, Pty)
            x2 = TabBabylo(Pta).x2 + centreX_table_mm
            y2 = TabBabylo(Pta).y2 + centreY_table_mm
            x2TE = (x2 * A4)
            y2TE = (y2 * -A4)
            Ptx = x2TE * Math.Cos(-Math.PI / 2) + y2TE * Math.Sin(-Math.PI / 2) + decalageXmm
            Pty = -x2TE * Math.Sin(-Math.PI / 2) + y2TE * Math.Cos(-Math.PI / 2) + decalageYmm
            LabelX = (LabelX + Ptx) / 2
            LabelY = (LabelY + Pty) / 2
            Dim p2 As New PointF(Ptx, Pty)
            page.DrawLine(PenTurquoise, p1, p2)
            page.DrawString(NumTabBabylo(Pta).H, New Font("Arial", 9), Brushes.Black, New PointF(LabelX - 15, LabelY), vertical)
        Next Pta

        ' Each curve is a point list drawn as segments from point Pta - 1 to point Pta; with Pta
        ' running from 1 to upTAtab - 1 this joins points 0 through upTAtab - 1, and an upper
        ' bound below 2 draws nothing.
        If flagCleanSolsticesBabyloniques Then
            For Pta = 1 To upTAtab - 1
                x1 = TAtab(Pta - 1).X + centreX_table_mm
                y1 = TAtab(Pta - 1).Y + centreY_table_mm
                x1TE = (x1 * A4)
                y1TE = (y1 * -A4)
                Ptx = x1TE * Math.Cos(-Math.PI / 2) + y1TE * Math.Sin(-Math.PI / 2) + decalageXmm
                Pty = -x1TE * Math.Sin(-Math.PI / 2) + y1TE * Math.Cos(-Math.PI / 2) + decalageYmm
                Dim p1 As New PointF(Ptx, Pty)
                x2 = TAtab(Pta).X + centreX_table_mm
                y2 = TAtab(Pta).Y + centreY_table_mm
                x2TE = (x2 * A4)
                y2TE = (y2 * -A4)
                Ptx = x2TE * Math.Cos(-Math.PI / 2) + y2TE * Math.Sin(-Math.PI / 2) + decalageXmm
                Pty = -x2TE * Math.Sin(-Math.PI / 2) + y2TE * Math.Cos(-Math.PI / 2) + decalageYmm
                Dim p2 As New PointF(Ptx, Pty)
                page.DrawLine(PenGray05, p1, p2)
            Next Pta
            For Pta = 1 To upTGtab - 1
                x1 = TGtab(Pta - 1).X + centreX_table_mm
                y1 = TGtab(Pta - 1).Y + centreY_table_mm
                x1TE = (x1 * A4)
                y1TE = (y1 * -A4)
                Ptx = x1TE * Math.Cos(-Math.PI / 2) + y1TE * Math.Sin(-Math.PI / 2) + decalageXmm
                Pty = -x1TE * Math.Sin(-Math.PI / 2) + y1TE * Math.Cos(-Math.PI / 2) + decalageYmm
                Dim p1 As New PointF(Ptx, Pty)
                x2 = TGtab(Pta).X + centreX_table_mm
                y2 = TGtab(Pta).Y + centreY_table_mm
                x2TE = (x2 * A4)
                y2TE = (y2 * -A4)
                Ptx = x2TE * Math.Cos(-Math.PI / 2) + y2TE * Math.Sin(-Math.PI / 2) + decalageXmm
                Pty = -x2TE * Math.Sin(-Math.PI / 2) + y2TE * Math.Cos(-Math.PI / 2) + decalageYmm
                Dim p2 As New PointF(Ptx, Pty)
                page.DrawLine(PenGray05, p1, p2)
            Next Pta

            ' The second pair of curves prints only when one of these three flags is set, and only
            ' inside the flagCleanSolsticesBabyloniques block.
            If flag2plagesOK = True Or flagAustral = True Or flagSeptentrional = True Then
                For Pta = 1 To upTA2tab - 1
                    x1 = TA2tab(Pta - 1).X + centreX_table_mm
                    y1 = TA2tab(Pta - 1).Y + centreY_table_mm
                    x1TE = (x1 * A4)
                    y1TE = (y1 * -A4)
                    Ptx = x1TE * Math.Cos(-Math.PI / 2) + y1TE * Math.Sin(-Math.PI / 2) + decalageXmm
                    Pty = -x1TE * Math.Sin(-Math.PI / 2) + y1TE * Math.Cos(-Math.PI / 2) + decalageYmm
                    Dim p1 As New PointF(Ptx, Pty)
                    x2 = TA2tab(Pta).X + centreX_table_mm
                    y2 = TA2tab(Pta).Y + centreY_table_mm
                    x2TE = (x2 * A4)
                    y2TE = (y2 * -A4)
                    Ptx = x2TE * Math.Cos(-Math.PI / 2) + y2TE * Math.Sin(-Math.PI / 2) + decalageXmm
                    Pty = -x2TE * Math.Sin(-Math.PI / 2) + y2TE * Math.Cos(-Math.PI / 2) + decalageYmm
                    Dim p2 As New PointF(Ptx, Pty)
                    page.DrawLine(PenGray05, p1, p2)
                Next Pta
                For Pta = 1 To upTG2tab - 1
                    x1 = TG2tab(Pta - 1).X + centreX_table_mm
                    y1 = TG2tab(Pta - 1).Y + centreY_table_mm
                    x1TE = (x1 * A4)
                    y1TE = (y1 * -A4)
                    Ptx = x1TE * Math.Cos(-Math.PI / 2) + y1TE * Math.Sin(-Math.PI / 2) + decalageXmm
                    Pty = -x1TE * Math.Sin(-Math.PI / 2) + y1TE * Math.Cos(-Math.PI / 2) + decalageYmm
                    Dim p1 As New PointF(Ptx, Pty)
                    x2 = TG2tab(Pta).X + centreX_table_mm
                    y2 = TG2tab(Pta).Y + centreY_table_mm
                    x2TE = (x2 * A4)
                    y2TE = (y2 * -A4)
                    Ptx = x2TE * Math.Cos(-Math.PI / 2) + y2TE * Math.Sin(-Math.PI / 2) + decalageXmm
                    Pty = -x2TE * Math.Sin(-Math.PI / 2) + y2TE * Math.Cos(-Math.PI / 2) + decalageYmm
                    Dim p2 As New PointF(Ptx, Pty)
                    page.DrawLine(PenGray05, p1, p2)
                Next Pta
            End If
        End If

        ' DssSty is read from index 1. After each lime segment both ends get a black cross 10
        ' units wide and 10 high; the Ce text is placed 15 units left of the first end and the Sd
        ' text at the second end.
        For Pta = 1 To upDssSty
            x1 = DssSty(Pta).x1 + centreX_table_mm
            y1 = DssSty(Pta).y1 + centreY_table_mm
            x1TE = (x1 * A4)
            y1TE = (y1 * -A4)
            Ptx = x1TE * Math.Cos(-Math.PI / 2) + y1TE * Math.Sin(-Math.PI / 2) + decalageXmm
            Pty = -x1TE * Math.Sin(-Math.PI / 2) + y1TE * Math.Cos(-Math.PI / 2) + decalageYmm
            x1SSTY = Ptx
            y1SSTY = Pty
            Dim p1 As New PointF(Ptx, Pty)
            x2 = DssSty(Pta).x2 + centreX_table_mm
            y2 = DssSty(Pta).y2 + centreY_table_mm
            x2TE = (x2 * A4)
            y2TE = (y2 * -A4)
            Ptx = x2TE * Math.Cos(-Math.PI / 2) + y2TE * Math.Sin(-Math.PI / 2) + decalageXmm
            Pty = -x2TE * Math.Sin(-Math.PI / 2) + y2TE * Math.Cos(-Math.PI / 2) + decalageYmm
            x2SSTY = Ptx
            y2SSTY = Pty
            Dim p2 As New PointF(Ptx, Pty)
            page.DrawLine(PenLime, p1, p2)

            Dim pa1, pa2, pa3, pa4, pa5, pa6, pa7, pa8 As PointF
            pa1 = New PointF(x1SSTY - 5, y1SSTY)
            pa2 = New PointF(x1SSTY + 5, y1SSTY)
            pa3 = New PointF(x1SSTY, y1SSTY - 5)
            pa4 = New PointF(x1SSTY, y1SSTY + 5)
            pa5 = New PointF(x2SSTY - 5, y2SSTY)
            pa6 = New PointF(x2SSTY + 5, y2SSTY)
            pa7 = New PointF(x2SSTY, y2SSTY - 5)
            pa8 = New PointF(x2SSTY, y2SSTY + 5)
            page.DrawLine(PenBlack05, pa1, pa2)
            page.DrawLine(PenBlack05, pa3, pa4)
            page.DrawLine(PenBlack05, pa5, pa6)
            page.DrawLine(PenBlack05, pa7, pa8)
            page.DrawString(DssSty(Pta).Ce, New Font("Arial", 8), Brushes.Black, x1SSTY - 15, y1SSTY, vertical)
            page.DrawString(DssSty(Pta).Sd, New Font("Arial", 8), Brushes.Black, x2SSTY, y2SSTY, vertical)
        Next Pta

        Dim Lignes As Single

        ' The closing caption is anchored to the midpoint of DssTabH(4), read even when
        ' flagTablesTBI is off, so DssTabH needs an entry at index 4 for this handler to finish.
        x1 = DssTabH(4).x1 + centreX_table_mm
        y1 = DssTabH(4).y1 + centreY_table_mm
        x1TE = (x1 * A4)
        y1TE = (y1 * -A4)
        Ptx = x1TE * Math.Cos(-Math.PI / 2) + y1TE * Math.Sin(-Math.PI / 2) + decalageXmm
        Pty = -x1TE * Math.Sin(-Math.PI / 2) + y1TE * Math.Cos(-Math.PI / 2) + decalageYmm
        LabelX = Ptx
        LabelY = Pty
        x2 = DssTabH(4).x2 + centreX_table_mm
        y2 = DssTabH(4).y2 + centreY_table_mm
        x2TE = (x2 * A4)
        y2TE = (y2 * -A4)
        Ptx = x2TE * Math.Cos(-Math.PI / 2) + y2TE * Math.Sin(-Math.PI / 2) + decalageXmm
        Pty = -x2TE * Math.Sin(-Math.PI / 2) + y2TE * Math.Cos(-Math.PI / 2) + decalageYmm
        LabelX = (LabelX + Ptx) / 2
        LabelY = (LabelY + Pty) / 2
        ' Half the 19-character caption gives 9.5; times 5.8 lifts the vertical text about 55
        ' units so it sits roughly centred on that midpoint, and it also moves two title-line
        ' heights left.
        Lignes = Len("Heures babyloniques") / 2

        page.DrawString("Heures babyloniques", New Font("Arial", 8), Brushes.Turquoise, LabelX - fontheightTitre * 2, LabelY - Lignes * 5.8, vertical)



        ' Once the page is drawn, focus goes to picBabyloniques and the form comes to the front.
        picBabyloniques.Focus()

        BringToFront()

    End Sub
#End Region

End Class
