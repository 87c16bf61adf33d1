' Prints one page holding a sundial drawing, its legends and its hour marks, turned to fit the
' sheet. Every model point takes the same path: it is shifted by xCe/yCe (the style and SD points
' are not), multiplied by A4 with Y negated, rotated by -JP_90, then moved by rzpx and rzpy. A4,
' rzpx and rzpy are therefore set first, from the table's proportions and from the
' minX/maxX/minY/maxY extents, and all later drawing depends on them. Layers then follow in a
' fixed order: header columns, table, optional frame, hour lines, solstice curves, hour curves
' with labels, then the style and the SD cross.
Imports System.Math
Imports System.Drawing.Drawing2D
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

#Region " impression : HTU_HML cadran inaccessible"
    ''' <summary>
    ''' Handles one PrintPage event and never sets ev.HasMorePages, so the print job ends after this
    ''' single page. It reads shared state that must be filled before printing starts: the point
    ''' arrays DssTB, DssCad, HeureXY, TA, TG, LgHPhh, lgEAhh, NHH and DssSty, the display flags,
    ''' Longitude and Déclinaison. It also writes A4, HrX and HrY, which are not local to this
    ''' method.
    ''' </summary>
    Private Sub pd_ImprimeHTU_HMLPaysage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim eg As Graphics = ev.Graphics
        Dim i, ndj, lh As Integer
        Dim compenseU1, x1, y1, x2, y2, lg, vg, xt, yt, dmyps As Single
        Dim dRouge, dVert, dBleu As Integer
        ' PaperSize reports the paper in hundredths of an inch, and these two sizes drive both the
        ' scale factor and the centring offsets below.
        Dim largeurDeLaFeuille As Single = ev.PageSettings.PaperSize.Width
        Dim hauteurDeLaFeuille As Single = ev.PageSettings.PaperSize.Height
        Dim imprPolice As New Font("Arial", 8)
        ' imprHt is the line height of 8-point Arial on this Graphics. It spaces the vertical text
        ' columns along the sheet edges, and it lifts the drawing's centre by one line.
        Dim imprHt As Single = imprPolice.GetHeight(eg)
        ' dfe is the table's height over its width. A zero LargeurTable gives infinity in Single
        ' arithmetic rather than an exception, and then the first scaling case below applies.
        Dim dfe As Single = HauteurTable / LargeurTable
        ' bph is width over height, about 0.707 for an 827 × 1169 sheet. It is the threshold that
        ' picks one of the two scaling cases below.
        Dim bph As Single = largeurDeLaFeuille / hauteurDeLaFeuille
        Dim bpl As Single = hauteurDeLaFeuille / largeurDeLaFeuille
        Dim coefCadran As Single = hauteurDeLaFeuille / largeurDeLaFeuille / HauteurTable
        Dim Ktab, dmcmp, rzpx, rzpy As Single
        Dim xCe As Single = CSng(Module1.xCe)
        Dim yCe As Single = CSng(Module1.yCe)
        If flagMatin Or flagSoir Or flag2plagesOK Or flagSeptentrional Or flagAustral Then yCe = CSng(Module1.yCe)

        ' This case covers a table at or above the sheet's own proportion. Here A4 =
        ' hauteurDeLaFeuille / (HauteurTable × 2.3 / 1.3), about 0.565 × sheet height / table
        ' height. With a height of 1169 and HauteurTable = 100, A4 ≈ 6.61. dfe = bph exactly lands
        ' here only, because the next test is strict.
        If dfe >= bph Then
            Ktab = 4 / 3
            A4 = hauteurDeLaFeuille / (HauteurTable + HauteurTable / 1.3)
            ' rzpx comes from the middle of the Y extent and rzpy from the middle of the X extent,
            ' each scaled by A4 and subtracted from half the sheet. For example, with a width of
            ' 827, minY = -20, maxY = 40 and A4 ≈ 6.61, rzpx = 413.5 − 10 × 6.61 ≈ 347.4.
            rzpx = largeurDeLaFeuille / 2 - (maxY + minY) / 2 * A4
            rzpy = hauteurDeLaFeuille / 2 - (maxX + minX) / 2 * A4 - imprHt
        End If
        ' This case covers a table that is relatively wider than the sheet. dmcmp rises linearly
        ' from 0.3 at dfe = 1/4 with slope Ktab, and it reaches 1.3 as dfe reaches bph, so A4
        ' meets the first case's value without a jump. With bph ≈ 0.7074, Ktab ≈ 2.186. Then dfe =
        ' 0.5 gives dmcmp ≈ 0.847.
        If dfe < bph Then
            Ktab = 1 / (bph - 1 / 4)
            dmcmp = 0.3 + (dfe - 1 / 4) * Ktab
            ' A4 equals sheet height × dmcmp / (HauteurTable × (1 + dmcmp)). With a height of
            ' 1169, HauteurTable = 100 and dmcmp ≈ 0.847, A4 = 1169 / 218.1 ≈ 5.36. dmcmp is zero
            ' when dfe = 1/4 − 0.3/Ktab (about 0.113 for the sheet above), which makes A4 zero,
            ' and a smaller dfe makes dmcmp negative.
            A4 = hauteurDeLaFeuille / (HauteurTable + HauteurTable / dmcmp)
            rzpx = largeurDeLaFeuille / 2 - (maxY + minY) / 2 * A4
            rzpy = hauteurDeLaFeuille / 2 - (maxX + minX) / 2 * A4 - imprHt
        End If
        Dim penGris05 As New Pen(Color.Gray, 0.5)
        Dim penGris As New Pen(Color.Gray, 1)
        Dim penNoir05 As New Pen(Color.Black, 0.5)
        Dim penNoir As New Pen(Color.Black, 1)
        Dim penNoir25 As New Pen(Color.Black, 2.5)
        Dim penRouge05 As New Pen(Color.Red, 0.5)
        Dim penVert As New Pen(Color.Lime, 1)
        Dim penBleu05 As New Pen(Color.DodgerBlue, 0.5)
        Dim penBleu1 As New Pen(Color.DodgerBlue, 1.0)

        Dim imprHVT As New StringFormat()
        ' DirectionVertical makes each string run down the page, so every caption drawn with
        ' imprHVT reads as a column. The x argument picks the column, and imprHt × 2 is the top
        ' margin.
        imprHVT.FormatFlags = StringFormatFlags.DirectionVertical
        ' The right-hand columns step inwards by one text line each: the place name sits 3 ×
        ' imprHt from the edge, the coordinates 4 ×, and the time-system note 5 ×. The table and
        ' distance labels form one column a line in from the left edge.
        eg.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, largeurDeLaFeuille - imprHt * 3, imprHt * 2, imprHVT)
        eg.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, largeurDeLaFeuille - imprHt * 4, imprHt * 2, imprHVT)
        ' Exactly one of these three Longitude tests holds. A non-zero magnitude up to
        ' 0.17453292519943278 prints the universal-time note, while zero or anything larger prints
        ' local mean time. For example, Longitude = -0.1 takes the first branch, 0 the second and
        ' 0.3 the third. Each caption block below repeats the same three-way choice.
        If Abs(Longitude) <= 0.17453292519943278 And Abs(Longitude) <> 0 Then eg.DrawString("Heures en temps universel.", New Font("Arial", 8), Brushes.DodgerBlue, largeurDeLaFeuille - imprHt * 5, imprHt * 2, imprHVT)
        If Abs(Longitude) <= 0.17453292519943278 And Abs(Longitude) = 0 Then eg.DrawString("Heures moyennes locales.", New Font("Arial", 8), Brushes.DodgerBlue, largeurDeLaFeuille - imprHt * 5, imprHt * 2, imprHVT)
        If Abs(Longitude) > 0.17453292519943278 Then eg.DrawString("Heures moyennes locales.", New Font("Arial", 8), Brushes.DodgerBlue, largeurDeLaFeuille - imprHt * 5, imprHt * 2, imprHVT)
        eg.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, imprHt, imprHt * 2, imprHVT)

        'le tableau
        For ndj = 0 To upDssTB
            x1 = DssTB(ndj).x1 + xCe
            y1 = DssTB(ndj).y1 + yCe
            lg = x1 * A4
            ' Y is negated because model Y grows upwards while page Y grows downwards. The next
            ' two lines are a plane rotation by -JP_90 followed by the centring offset. This same
            ' transform is written out again for every point in this method, so a change to it has
            ' to be made in each copy.
            vg = y1 * -A4
            xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
            yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
            Dim ptg As New PointF(xt, yt)
            x2 = DssTB(ndj).x2 + xCe
            y2 = DssTB(ndj).y2 + yCe
            lg = x2 * A4
            vg = y2 * -A4
            xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
            yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
            Dim ppg As New PointF(xt, yt)
            eg.DrawLine(penNoir25, ptg, ppg)
        Next ndj

        'options cadran tableau
        If flagHTU_HTMCadre Then
            ' The frame is always exactly five segments, DssCad(0) to DssCad(4), so that array
            ' needs at least five entries whenever flagHTU_HTMCadre is set.
            For ndj = 0 To 4
                x1 = DssCad(ndj).x1 + xCe
                y1 = DssCad(ndj).y1 + yCe
                lg = x1 * A4
                vg = y1 * -A4
                xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                Dim ptg As New PointF(xt, yt)
                x2 = DssCad(ndj).x2 + xCe
                y2 = DssCad(ndj).y2 + yCe
                lg = x2 * A4
                vg = y2 * -A4
                xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                Dim ppg As New PointF(xt, yt)
                eg.DrawLine(penGris05, ptg, ppg)
            Next ndj
        End If

        If flagHTU_HTMDroitesHoraires Then
            Dim penRouge As New Pen(Color.Red, 1)
            ' Each HeureXY entry holds a segment (x1,y1)-(x2,y2) and a label anchor (x3,y3). The
            ' anchor's page position is left in HrX and HrY, which are reused later.
            For ndj = 0 To upHeureXY
                lh = Len(HeureXY(ndj).Heure)
                ' compenseU1 raises the start of the vertical label by 7 units per character, so
                ' longer labels begin higher. A 3-character label gives -21.
                compenseU1 = -7 * lh
                x1 = HeureXY(ndj).x1 + xCe
                y1 = HeureXY(ndj).y1 + yCe
                lg = x1 * A4
                vg = y1 * -A4
                xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                Dim ptg As New PointF(xt, yt)
                x2 = HeureXY(ndj).x2 + xCe
                y2 = HeureXY(ndj).y2 + yCe
                lg = x2 * A4
                vg = y2 * -A4
                xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                Dim ppg As New PointF(xt, yt)
                HrX = HeureXY(ndj).x3 + xCe
                HrY = HeureXY(ndj).y3 + yCe
                lg = HrX * A4
                vg = HrY * -A4
                HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                ' Once reached, On Error Resume Next stays in force for the rest of this
                ' procedure, so any later runtime error in a drawing call is passed over and the
                ' next statement runs. It is reached only when the hour lines are enabled and at
                ' least one entry exists.
                On Error Resume Next
                eg.DrawLine(penRouge05, ptg, ppg)
                ' The label starts 20 units left of the anchor and compenseU1 units above it.
                eg.DrawString(HeureXY(ndj).Heure, New Font("Arial", 10), Brushes.Red, HrX - 20, HrY + compenseU1, imprHVT)
            Next ndj
        End If

        'solstices
        If flagHTU_HTMSolstices Then
            Dim penGris1 As New Pen(Color.Gray, 1)
            ' Each solstice curve is a polyline that joins point ndj-1 to point ndj, covering TA
            ' from point 0 through point upTA-1. An upper bound below 2 draws nothing.
            For ndj = 1 To upTA - 1
                x1 = TA(ndj - 1).X + xCe
                y1 = TA(ndj - 1).Y + yCe
                lg = x1 * A4
                vg = y1 * -A4
                xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                Dim ptg As New PointF(xt, yt)
                x2 = TA(ndj).X + xCe
                y2 = TA(ndj).Y + yCe
                lg = x2 * A4
                vg = y2 * -A4
                xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                Dim ppg As New PointF(xt, yt)
                eg.DrawLine(penGris1, ptg, ppg)
            Next ndj
            ' TG is drawn the same way, from point 0 through point upTG-1, in the same gray pen.
            For ndj = 1 To upTG - 1
                x1 = TG(ndj - 1).X + xCe
                y1 = TG(ndj - 1).Y + yCe
                lg = x1 * A4
                vg = y1 * -A4
                xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                Dim ptg As New PointF(xt, yt)
                x2 = TG(ndj).X + xCe
                y2 = TG(ndj).Y + yCe
                lg = x2 * A4
                vg = y2 * -A4
                xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                Dim ppg As New PointF(xt, yt)
                eg.DrawLine(penGris1, ptg, ppg)
            Next ndj
        End If

        'données brutes
        If flagHTU_HTMDonnéesBrutes Then
            ' Raw-data mode draws both curve families for every hour, first LgHPhh and then
            ' lgEAhh, with 1.5-wide pens. Segment i joins point i to point i+1, so LgHPhh is read
            ' up to index 48.
            For ndj = 1 To NbHeures
                For i = 1 To 47
                    ' A Y of exactly 0 counts as absent. Any segment that touches such a point is
                    ' skipped, so a curve breaks into pieces instead of running to that point.
                    If LgHPhh(ndj, i).Y <> 0 And LgHPhh(ndj, i + 1).Y <> 0 Then
                        dRouge = LgHPhh(ndj, i).R : dVert = LgHPhh(ndj, i).V : dBleu = LgHPhh(ndj, i).B
                        ' The colour comes from the R, V and B fields of the segment's starting
                        ' point. Color.FromArgb throws an ArgumentException if any of them lies
                        ' outside 0 to 255.
                        Dim Pen1 As New Pen(Color.FromArgb(dRouge, dVert, dBleu), 1.5)
                        x1 = LgHPhh(ndj, i).X + xCe
                        y1 = LgHPhh(ndj, i).Y + yCe
                        lg = x1 * A4
                        vg = y1 * -A4
                        xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                        yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                        Dim ptg As New PointF(xt, yt)
                        x2 = LgHPhh(ndj, i + 1).X + xCe
                        y2 = LgHPhh(ndj, i + 1).Y + yCe
                        lg = x2 * A4
                        vg = y2 * -A4
                        xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                        yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                        Dim ppg As New PointF(xt, yt)
                        eg.DrawLine(Pen1, ptg, ppg)
                    End If
                Next i
            Next ndj

            ' This loop goes one index further than the LgHPhh loop and reads point 49, so lgEAhh
            ' needs at least 49 points per hour.
            For ndj = 1 To NbHeures
                For i = 1 To 48
                    If lgEAhh(ndj, i).Y <> 0 And lgEAhh(ndj, i + 1).Y <> 0 Then
                        dRouge = lgEAhh(ndj, i).R : dVert = lgEAhh(ndj, i).V : dBleu = lgEAhh(ndj, i).B
                        Dim Pen1 As New Pen(Color.FromArgb(dRouge, dVert, dBleu), 1.5)
                        x1 = lgEAhh(ndj, i).X + xCe
                        y1 = lgEAhh(ndj, i).Y + yCe
                        lg = x1 * A4
                        vg = y1 * -A4
                        xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                        yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                        Dim ptg As New PointF(xt, yt)
                        x2 = lgEAhh(ndj, i + 1).X + xCe
                        y2 = lgEAhh(ndj, i + 1).Y + yCe
                        lg = x2 * A4
                        vg = y2 * -A4
                        xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                        yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                        Dim ppg As New PointF(xt, yt)
                        eg.DrawLine(Pen1, ptg, ppg)
                    End If
                Next i
            Next ndj
            ' The five hour-label tests are independent, so one hour can match several of them;
            ' for example, flagSud with FlagHemiNord and flagMatin prints the same label twice at
            ' the same place. Every branch prints NHH(ndj).Heure 15 units left of its transformed
            ' point.
            For ndj = 1 To NbHeures
                If flagSud = True Then
                    lh = Len(NHH(ndj).Heure)
                    If Déclinaison >= 0 Then compenseU1 = -7 * lh
                    If Déclinaison < 0 Then compenseU1 = -3 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
                If FlagHemiNord = True And flagMatin = True Then
                    lh = Len(NHH(ndj).Heure)
                    compenseU1 = -7 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
                If FlagHemiSud = True And flagSoir = True Then
                    lh = Len(NHH(ndj).Heure)
                    compenseU1 = -7 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
                If FlagHemiNord = True And flagSoir = True Then
                    lh = Len(NHH(ndj).Heure)
                    compenseU1 = -3 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
                If FlagHemiSud = True And flagMatin = True Then
                    lh = Len(NHH(ndj).Heure)
                    compenseU1 = -3 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
            Next ndj
            ' Half the sheet width is passed through the model transform as if it were a model X,
            ' paired with minY, and only the resulting horizontal position is kept. The vertical
            ' position is taken straight from the sheet's middle.
            x1 = largeurDeLaFeuille / 2
            y1 = minY
            lg = x1 * A4
            vg = y1 * -A4
            x1 = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
            y1 = hauteurDeLaFeuille / 2
            If Abs(Longitude) <= 0.17453292519943278 And Abs(Longitude) <> 0 Then
                ' dmyps is the caption's character count. The caption starts 3 units per character
                ' above the sheet's middle, so its vertical run lies roughly across the middle.
                ' "Heures en temps universel" has 25 characters and so starts 75 units up.
                dmyps = Len("Heures en temps universel")
                eg.DrawString("Heures en temps universel", New Font("Arial", 8), Brushes.Orange, x1 - imprHt * 1.5, y1 - dmyps * 3, imprHVT)
            End If
            If Abs(Longitude) <= 0.17453292519943278 And Abs(Longitude) = 0 Then
                ' "Heures moyennes locales" has 23 characters, so it starts 69 units above the
                ' sheet's middle.
                dmyps = Len("Heures moyennes locales")
                eg.DrawString("Heures moyennes locales", New Font("Arial", 8), Brushes.Orange, x1 - imprHt * 1.5, y1 - dmyps * 3, imprHVT)
            End If
            If Abs(Longitude) > 0.17453292519943278 Then
                dmyps = Len("Heures moyennes locales")
                eg.DrawString("Heures moyennes locales", New Font("Arial", 8), Brushes.Orange, x1 - imprHt * 1.5, y1 - dmyps * 3, imprHVT)
            End If
        End If

        'hiver et printemps
        If flagHTU_HTMHiverPrintemps Then
            ' For winter and spring, the curve family depends on the hemisphere: FlagHemiNord uses
            ' LgHPhh and FlagHemiSud uses lgEAhh, both with 1-wide pens. The summer and autumn
            ' block below swaps them. Both families are drawn if both flags are set, and none if
            ' neither is.
            For ndj = 1 To NbHeures
                If FlagHemiNord Then
                    For i = 1 To 47
                        If LgHPhh(ndj, i).Y <> 0 And LgHPhh(ndj, i + 1).Y <> 0 Then
                            dRouge = LgHPhh(ndj, i).R : dVert = LgHPhh(ndj, i).V : dBleu = LgHPhh(ndj, i).B
                            Dim Pen1 As New Pen(Color.FromArgb(dRouge, dVert, dBleu), 1)
                            x1 = LgHPhh(ndj, i).X + xCe
                            y1 = LgHPhh(ndj, i).Y + yCe
                            lg = x1 * A4
                            vg = y1 * -A4
                            xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                            yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                            Dim ptg As New PointF(xt, yt)
                            x2 = LgHPhh(ndj, i + 1).X + xCe
                            y2 = LgHPhh(ndj, i + 1).Y + yCe
                            lg = x2 * A4
                            vg = y2 * -A4
                            xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                            yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                            Dim ppg As New PointF(xt, yt)
                            eg.DrawLine(Pen1, ptg, ppg)
                        End If
                    Next i
                End If
                If FlagHemiSud Then
                    For i = 1 To 48
                        If lgEAhh(ndj, i).Y <> 0 And lgEAhh(ndj, i + 1).Y <> 0 Then
                            dRouge = lgEAhh(ndj, i).R : dVert = lgEAhh(ndj, i).V : dBleu = lgEAhh(ndj, i).B
                            Dim Pen1 As New Pen(Color.FromArgb(dRouge, dVert, dBleu), 1)
                            x1 = lgEAhh(ndj, i).X + xCe
                            y1 = lgEAhh(ndj, i).Y + yCe
                            lg = x1 * A4
                            vg = y1 * -A4
                            xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                            yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                            Dim ptg As New PointF(xt, yt)
                            x2 = lgEAhh(ndj, i + 1).X + xCe
                            y2 = lgEAhh(ndj, i + 1).Y + yCe
                            lg = x2 * A4
                            vg = y2 * -A4
                            xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                            yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                            Dim ppg As New PointF(xt, yt)
                            eg.DrawLine(Pen1, ptg, ppg)
                        End If
                    Next i
                End If
            Next ndj
            ' Hour labels use the same five independent tests as in the raw-data block, so the
            ' same double printing can occur.
            For ndj = 1 To NbHeures
                If flagSud = True Then
                    lh = Len(NHH(ndj).Heure)
                    If Déclinaison >= 0 Then compenseU1 = -7 * lh
                    If Déclinaison < 0 Then compenseU1 = -3 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
                If FlagHemiNord = True And flagMatin = True Then
                    lh = Len(NHH(ndj).Heure)
                    compenseU1 = -7 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
                If FlagHemiSud = True And flagSoir = True Then
                    lh = Len(NHH(ndj).Heure)
                    compenseU1 = -7 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
                If FlagHemiNord = True And flagSoir = True Then
                    lh = Len(NHH(ndj).Heure)
                    compenseU1 = -3 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
                If FlagHemiSud = True And flagMatin = True Then
                    lh = Len(NHH(ndj).Heure)
                    compenseU1 = -3 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
            Next ndj

            ' The caption is placed as in the raw-data block; only the season prefix in the text
            ' changes.
            x1 = largeurDeLaFeuille / 2
            y1 = minY
            lg = x1 * A4
            vg = y1 * -A4
            x1 = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
            y1 = hauteurDeLaFeuille / 2
            If Abs(Longitude) <= 0.17453292519943278 And Abs(Longitude) <> 0 Then
                ' This caption has 46 characters, so it starts 138 units above the sheet's middle.
                dmyps = Len("Hiver et printemps _ Heures en temps universel")
                eg.DrawString("Hiver et printemps _ Heures en temps universel", New Font("Arial", 8), Brushes.Orange, x1 - imprHt * 1.5, y1 - dmyps * 3, imprHVT)
            End If
            If Abs(Longitude) <= 0.17453292519943278 And Abs(Longitude) = 0 Then
                dmyps = Len("Hiver et printemps _ Heures moyennes locales")
                eg.DrawString("Hiver et printemps _ Heures moyennes locales", New Font("Arial", 8), Brushes.Orange, x1 - imprHt * 1.5, y1 - dmyps * 3, imprHVT)
            End If
            If Abs(Longitude) > 0.17453292519943278 Then
                dmyps = Len("Hiver et printemps _ Heures moyennes locales")
                eg.DrawString("Hiver et printemps _ Heures moyennes locales", New Font("Arial", 8), Brushes.Orange, x1 - imprHt * 1.5, y1 - dmyps * 3, imprHVT)
            End If
        End If

        'été et automne
        If flagHTU_HTMEtéAutomne Then
            ' For summer and autumn, the northern hemisphere reads lgEAhh (points 1 to 49) and the
            ' southern one reads LgHPhh (points 1 to 48), the reverse of the winter and spring
            ' block.
            For ndj = 1 To NbHeures
                If FlagHemiNord Then
                    For i = 1 To 48
                        If lgEAhh(ndj, i).Y <> 0 And lgEAhh(ndj, i + 1).Y <> 0 Then
                            dRouge = lgEAhh(ndj, i).R : dVert = lgEAhh(ndj, i).V : dBleu = lgEAhh(ndj, i).B
                            Dim Pen1 As New Pen(Color.FromArgb(dRouge, dVert, dBleu), 1)
                            x1 = lgEAhh(ndj, i).X + xCe
                            y1 = lgEAhh(ndj, i).Y + yCe
                            lg = x1 * A4
                            vg = y1 * -A4
                            xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                            yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                            Dim ptg As New PointF(xt, yt)
                            x2 = lgEAhh(ndj, i + 1).X + xCe
                            y2 = lgEAhh(ndj, i + 1).Y + yCe
                            lg = x2 * A4
                            vg = y2 * -A4
                            xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                            yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                            Dim ppg As New PointF(xt, yt)
                            eg.DrawLine(Pen1, ptg, ppg)
                        End If
                    Next i
                End If
                If FlagHemiSud = True Then
                    For i = 1 To 47
                        If LgHPhh(ndj, i).Y <> 0 And LgHPhh(ndj, i + 1).Y <> 0 Then
                            dRouge = LgHPhh(ndj, i).R : dVert = LgHPhh(ndj, i).V : dBleu = LgHPhh(ndj, i).B
                            Dim Pen1 As New Pen(Color.FromArgb(dRouge, dVert, dBleu), 1)
                            x1 = LgHPhh(ndj, i).X + xCe
                            y1 = LgHPhh(ndj, i).Y + yCe
                            lg = x1 * A4
                            vg = y1 * -A4
                            xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                            yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                            Dim ptg As New PointF(xt, yt)
                            x2 = LgHPhh(ndj, i + 1).X + xCe
                            y2 = LgHPhh(ndj, i + 1).Y + yCe
                            lg = x2 * A4
                            vg = y2 * -A4
                            xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                            yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                            Dim ppg As New PointF(xt, yt)
                            eg.DrawLine(Pen1, ptg, ppg)
                        End If
                    Next i
                End If
            Next ndj
            ' Hour labels again use the five independent tests, so one hour can be printed more
            ' than once.
            For ndj = 1 To NbHeures
                If flagSud = True Then
                    lh = Len(NHH(ndj).Heure)
                    If Déclinaison >= 0 Then compenseU1 = -7 * lh
                    If Déclinaison < 0 Then compenseU1 = -3 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
                If FlagHemiNord = True And flagMatin = True Then
                    lh = Len(NHH(ndj).Heure)
                    compenseU1 = -7 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
                If FlagHemiSud = True And flagSoir = True Then
                    lh = Len(NHH(ndj).Heure)
                    compenseU1 = -7 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
                If FlagHemiNord = True And flagSoir = True Then
                    lh = Len(NHH(ndj).Heure)
                    compenseU1 = -3 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
                If FlagHemiSud = True And flagMatin = True Then
                    lh = Len(NHH(ndj).Heure)
                    compenseU1 = -3 * lh
                    HrX = NHH(ndj).x + xCe
                    HrY = NHH(ndj).y + yCe
                    lg = HrX * A4
                    vg = HrY * -A4
                    HrX = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
                    HrY = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
                    eg.DrawString(NHH(ndj).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX - 15, HrY), imprHVT)
                End If
            Next ndj

            x1 = largeurDeLaFeuille / 2
            y1 = minY
            lg = x1 * A4
            vg = y1 * -A4
            x1 = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
            y1 = hauteurDeLaFeuille / 2
            If Abs(Longitude) <= 0.17453292519943278 And Abs(Longitude) <> 0 Then
                ' This caption has 42 characters, so it starts 126 units above the sheet's middle.
                dmyps = Len("Eté et automne _ Heures en temps universel")
                eg.DrawString("Eté et automne _ Heures en temps universel", New Font("Arial", 8), Brushes.Orange, x1 - imprHt * 1.5, y1 - dmyps * 3, imprHVT)
            End If
            If Abs(Longitude) <= 0.17453292519943278 And Abs(Longitude) = 0 Then
                dmyps = Len("Eté et automne _ Heures moyennes locales")
                eg.DrawString("Eté et automne _ Heures moyennes locales", New Font("Arial", 8), Brushes.Orange, x1 - imprHt * 1.5, y1 - dmyps * 3, imprHVT)
            End If
            If Abs(Longitude) > 0.17453292519943278 Then
                dmyps = Len("Eté et automne _ Heures moyennes locales")
                eg.DrawString("Eté et automne _ Heures moyennes locales", New Font("Arial", 8), Brushes.Orange, x1 - imprHt * 1.5, y1 - dmyps * 3, imprHVT)
            End If
        End If

        'noeud de style horizontal: gnomon et SdC
        x1 = DssSty(0).x1
        ' The style points get no xCe/yCe shift, unlike the table and curves, so they only go
        ' through scaling, flip, rotation and offset. DssSty(0) to DssSty(1) is drawn as a lime
        ' line.
        y1 = DssSty(0).y1
        lg = x1 * A4
        vg = y1 * -A4
        xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
        yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
        Dim pt0 As New PointF(xt, yt)
        x2 = DssSty(1).x1
        y2 = DssSty(1).y1
        lg = x2 * A4
        vg = y2 * -A4
        xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
        yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
        Dim pt1 As New PointF(xt, yt)
        eg.DrawLine(penVert, pt0, pt1)
        x1 = DssSty(2).x1
        y1 = DssSty(2).y1
        lg = x1 * A4
        vg = y1 * -A4
        xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
        yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
        ' DssSty(2) and DssSty(3) serve only as anchors for the Su and No captions, each placed 12
        ' units left of its transformed point.
        eg.DrawString(DssSty(2).Su, New Font("Arial", 8), Brushes.Lime, xt - 12, yt, imprHVT)
        x2 = DssSty(3).x1
        y2 = DssSty(3).y1
        lg = x2 * A4
        vg = y2 * -A4
        xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
        yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
        eg.DrawString(DssSty(3).No, New Font("Arial", 8), Brushes.Lime, xt - 12, yt, imprHVT)
        ' The SD point also gets no xCe/yCe shift. Its cross arms are ±8 page units around the
        ' transformed point, so the mark keeps its size whatever A4 is, and "SD" starts at the
        ' centre.
        x1 = XSdC : y1 = YSdC
        lg = x1 * A4
        vg = y1 * -A4
        xt = lg * Cos(-JP_90) + vg * Sin(-JP_90) + rzpx
        yt = -lg * Sin(-JP_90) + vg * Cos(-JP_90) + rzpy
        Dim pSd1 As New PointF(xt - 8, yt)
        Dim pSd2 As New PointF(xt + 8, yt)
        Dim pSd3 As New PointF(xt, yt - 8)
        Dim pSd4 As New PointF(xt, yt + 8)
        eg.DrawLine(penNoir, pSd1, pSd2)
        eg.DrawLine(penNoir, pSd3, pSd4)
        eg.DrawString("SD", New Font("Arial", 8), Brushes.Black, New PointF(xt, yt), imprHVT)

        ' These two calls act on the on-screen form, giving focus back to picHTU_HML and raising
        ' the window; they do not affect the printed page.
        picHTU_HML.Focus()
        Me.BringToFront()
    End Sub
#End Region

End Class
