' Prints one portrait page of the dial drawing that the form keeps in its arrays. The page holds
' header and footer text, the table outline, the protractor, the meridian and hour marks, the
' civil-time lines, the hour curves for one or two ranges, and the styles. First it computes one
' scale, A4, and one origin, (x1txt, y1txt), from the table size and the paper size. Every model
' point then takes the same mapping: page x = x * A4 + x1txt and page y = -y * A4 + y1txt, so
' model Y runs up the page. Which layers print depends on flags and upper bounds that are set
' elsewhere. A4, HrX and HrY are not declared here, so the values this method writes to them
' remain visible to the rest of the form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.CompilerServices
Partial Public Class frmDessiner
#Region "Déclarations"
    Inherits System.Windows.Forms.Form
#End Region
#Region "Romains"
    ''' <summary>
    ''' Handles one PrintPage event. HasMorePages is never set and keeps its default of False, so
    ''' the job prints just this page. Each later layer draws over the earlier ones, so the
    ''' statement order is also the stacking order on paper.
    ''' </summary>
    Private Sub pd_ImprimeHTU_HMLPortrait(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim GrImpHTU As System.Drawing.Graphics = ev.Graphics
        Dim I, J, K As Integer
        Dim PointX1, PointY1, PointX2, PointY2 As Single
        Dim DemiLg As Single
        Dim rouge, vert, bleu As Integer

        ' PaperSize gives width and height in hundredths of an inch, which match the printer
        ' Graphics' default Display unit. For A4 these are 827 x 1169, and the worked examples
        ' below use those numbers.
        Dim PapierW As Single = ev.PageSettings.PaperSize.Width
        Dim PapierH As Single = ev.PageSettings.PaperSize.Height
        Dim FontImp As New Font("Arial", 8)
        ' TxtH is the line height of 8 pt Arial on this Graphics. It sets the spacing of the
        ' header rows, the left margin of 2 * TxtH, the small leftward shift of the origin, and
        ' the gap under the bottom captions.
        Dim TxtH As Single = FontImp.GetHeight(GrImpHTU)
        Dim x1txt As Single
        Dim y1txt As Single
        ' Rap is the table's width-to-height ratio and PapierRap is the paper's. Comparing the two
        ' decides whether height or width limits the fit.
        Dim Rap As Single = LargeurTable / HauteurTable
        Dim PapierRap As Single = PapierW / PapierH
        ' Bf and Dh feed only the wide-table branch. Taken together they give Dx = 5 - 3 * (Rap *
        ' PapierH / PapierW - 1) / (PapierH / PapierW - 1).
        Dim Bf As Single = 3 / (PapierH / PapierW - 1)
        Dim Dh As Single = PapierH / PapierW / HauteurTable
        Dim Dx As Single
        '---------- Calcul de A4
        If Rap <= 1 And Rap <= PapierRap Then
            ' Tall table. The table height plus one fifth of it fills the paper height, which
            ' leaves a margin. Example: PapierH 1169 and HauteurTable 200 give A4 = 1169 / 240,
            ' about 4.87 page units per model unit. When PapierRap <= 1, as on portrait paper,
            ' this test and the next one between them cover every Rap.
            A4 = (PapierH) / (HauteurTable + HauteurTable / 5)
            ' Places the origin so the midpoint of minX..maxX lands on the page's horizontal
            ' centre, moved left by TxtH. y1txt places the midpoint of minY..maxY on the vertical
            ' centre: -mid * A4 + PapierH / 2 + mid * A4 = PapierH / 2.
            x1txt = PapierW / 2 - (maxX + minX) / 2 * A4 - TxtH
            y1txt = PapierH / 2 + (maxY + minY) / 2 * A4
        End If
        ' Wide table. At Rap = PapierRap, Dx is exactly 5, so the result matches the tall branch
        ' at the boundary. As the table widens, Dx falls and the margin term HauteurTable / Dx
        ' grows. Example on 827 x 1169 paper with a square table: LargeurTable * Dh is about 1.414
        ' and Bf about 7.26, so Dx = 5 - 0.414 * 7.26, about 2, and A4 = 1169 / (1.5 *
        ' HauteurTable).
        If Rap > PapierRap Then
            Dx = 5 - (LargeurTable * Dh - 1) * Bf
            A4 = (PapierH) / (HauteurTable + HauteurTable / (Dx))
            x1txt = PapierW / 2 - (maxX + minX) / 2 * A4 - TxtH
            y1txt = PapierH / 2 + (maxY + minY) / 2 * A4
        End If

        ' Fixed-width pens in page units. Pen2k draws the outline, Penb the protractor and
        ' civil-time lines, Penb1 the red hour marks, PenBl2 the meridian, and Penk2 with Pen1k
        ' the styles and their crosses.
        Dim Penb As New Pen(System.Drawing.Color.Gray, 0.5)
        Dim Penk As New Pen(System.Drawing.Color.Black, 0.5)
        Dim Pen1k As New Pen(System.Drawing.Color.Black, 1)
        Dim Pen2k As New Pen(System.Drawing.Color.Black, 2.5)
        Dim Penb1 As New Pen(System.Drawing.Color.Red, 0.5)
        Dim Penk2 As New Pen(System.Drawing.Color.Lime, 1)
        Dim PenBl As New Pen(System.Drawing.Color.DodgerBlue, 0.5)
        Dim PenBl2 As New Pen(System.Drawing.Color.DodgerBlue, 1)
        '---------------Textes
        GrImpHTU.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), System.Drawing.Brushes.Black, TxtH * 2, TxtH)
        ' Header rows sit one TxtH apart from the top. The place name fills the first row, then
        ' latitude, longitude and declination, then the style text, and the hour caption goes on
        ' the fourth row.
        GrImpHTU.DrawString(lblLatitude.Text + "     " + lblLongitude.Text + "     " + lblDéclinaison.Text, New Font("Arial", 8), System.Drawing.Brushes.Black, TxtH * 2, TxtH * 2)
        GrImpHTU.DrawString(lblStyle.Text, New Font("Arial", 8), System.Drawing.Brushes.Black, TxtH * 2, TxtH * 3)

        ' Three tests on Longitude, of which exactly one holds. Only a nonzero value whose
        ' magnitude is at most the fixed threshold gets the universal-time caption. Zero, or a
        ' magnitude beyond the threshold, gets the local-mean-time caption, so the last two tests
        ' print the same text.
        If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
            GrImpHTU.DrawString("Heures en temps universel.", New Font("Arial", 8), System.Drawing.Brushes.DodgerBlue, TxtH * 2, TxtH * 4)
        End If
        If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then
            GrImpHTU.DrawString("Heures moyennes locales.", New Font("Arial", 8), System.Drawing.Brushes.DodgerBlue, TxtH * 2, TxtH * 4)
        End If
        If Math.Abs(Longitude) > 0.17453292519943278 Then
            GrImpHTU.DrawString("Heures moyennes locales.", New Font("Arial", 8), System.Drawing.Brushes.DodgerBlue, TxtH * 2, TxtH * 4)
        End If

        ' Footer row, placed three text heights above the bottom edge of the paper.
        GrImpHTU.DrawString(lblTable.Text + "               " + lblDistances.Text, New Font("Arial", 8), System.Drawing.Brushes.Black, TxtH * 2, PapierH - TxtH * 3)
        '--------------------- Tracé de la table horaire
        For J = 1 To upDssTabH
            ' Table outline, drawn with the thick pen. Segments run from index 1 to upDssTabH, so
            ' index 0 is never drawn. Each stored segment carries its own two ends, so the
            ' segments need not join.
            PointX1 = DssTabH(J).x1 : PointY1 = DssTabH(J).y1
            PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
            PointX2 = DssTabH(J).x2 : PointY2 = DssTabH(J).y2
            PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
            Dim p1, p2 As PointF
            p1 = New PointF(PointX1, PointY1)
            p2 = New PointF(PointX2, PointY2)
            GrImpHTU.DrawLine(Pen2k, p1, p2)
        Next
        '----- Pas de Rapporteur
        If flagBaRapporteur = False Then
            ' Protractor segments start at index 0, unlike the outline. They print only while
            ' flagBaRapporteur is False.
            For J = 0 To upDRap
                PointX1 = DRap(J).x1 : PointY1 = DRap(J).y1
                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                PointX2 = DRap(J).x2 : PointY2 = DRap(J).y2
                PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                Dim p1, p2 As PointF
                p1 = New PointF(PointX1, PointY1)
                p2 = New PointF(PointX2, PointY2)
                GrImpHTU.DrawLine(Penb, p1, p2)
            Next
        End If
        '----- Tracé de la méridienne et de l'heure correspondante

        If flagMéT = True Then
            ' The meridian is a vertical line at model x = xCe. Its length comes from the y2 and
            ' y1 of the first outline segment, so it spans that segment's vertical extent.
            PointX1 = xCe : PointY1 = DssTabH(1).y2
            PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
            PointX2 = xCe : PointY2 = DssTabH(1).y1
            PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
            Dim p1, p2 As PointF
            p1 = New PointF(PointX1, PointY1)
            p2 = New PointF(PointX2, PointY2)
            GrImpHTU.DrawLine(PenBl2, p1, p2)
            ' The "M" is drawn 9 units left of and 40 units above the mapped y1 end, since page y
            ' grows downward.
            GrImpHTU.DrawString("M", New Font("Arial", 12), System.Drawing.Brushes.DodgerBlue, New PointF(PointX2 - 9, PointY2 - 40))
        End If
        If flagDhT = True Then
            For J = 0 To upTabHeure
                ' K is reused here as the length of the hour string. Hu moves the text left by 7
                ' units per character, so "11" is shifted 14 units. The mark runs from (x1, y1) to
                ' (x2, y2), and (x3, y3) anchors the label.
                K = Len(TabHeure(J).Heure)
                Dim Hu As Single = -7 * K
                PointX1 = TabHeure(J).x1 : PointY1 = TabHeure(J).y1
                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                PointX2 = TabHeure(J).x2 : PointY2 = TabHeure(J).y2
                PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                HrX = TabHeure(J).x3 : HrY = TabHeure(J).y3
                HrX = HrX * A4 + x1txt : HrY = -HrY * A4 + y1txt
                Dim p1, p2 As PointF
                p1 = New PointF(PointX1, PointY1)
                p2 = New PointF(PointX2, PointY2)
                ' Once this statement runs, a runtime error anywhere in the rest of the method
                ' skips only the failing statement and printing goes on. That covers a bad index
                ' or an out-of-range colour in the layers below.
                On Error Resume Next
                GrImpHTU.DrawLine(Penb1, p1, p2)
                GrImpHTU.DrawString(TabHeure(J).Heure, New Font("Arial", 10), System.Drawing.Brushes.Red, New PointF(HrX + Hu, HrY))
            Next
        End If
        '----------La Table heure civile
        If flagSoT = False Then
            ' Builds a polyline by joining point J - 1 to point J for J = 1 to upTAtab - 1, which
            ' connects indices 0 through upTAtab - 1. With upTAtab of 1 or less, nothing is drawn.
            For J = 1 To upTAtab - 1
                PointX1 = TAtab(J - 1).X
                PointY1 = TAtab(J - 1).Y
                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                PointX2 = TAtab(J).X
                PointY2 = TAtab(J).Y
                PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                Dim p1, p2 As PointF
                p1 = New PointF(PointX1, PointY1)
                p2 = New PointF(PointX2, PointY2)
                GrImpHTU.DrawLine(Penb, p1, p2)
            Next
            '-------------- Tainie gauche'
            For J = 1 To upTGtab - 1
                ' Left band, joined the same way as the table above. Its indices run from 0
                ' through upTGtab - 1.
                PointX1 = TGtab(J - 1).X
                PointY1 = TGtab(J - 1).Y
                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                PointX2 = TGtab(J).X
                PointY2 = TGtab(J).Y
                PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                Dim p1, p2 As PointF
                p1 = New PointF(PointX1, PointY1)
                p2 = New PointF(PointX2, PointY2)
                GrImpHTU.DrawLine(Penb, p1, p2)
            Next

            ' This second pair of civil-time lines depends on flag2plagesOK. The second-range hour
            ' curves further down test flagDessin2Plages instead.
            If flag2plagesOK Or flagAustral Or flagSeptentrional Then
                '----------La Table 2 heure civile
                For J = 1 To upTA2tab - 1
                    ' Same chaining as the first table, through indices 0 to upTA2tab - 1.
                    PointX1 = TA2tab(J - 1).X
                    PointY1 = TA2tab(J - 1).Y
                    PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                    PointX2 = TA2tab(J).X
                    PointY2 = TA2tab(J).Y
                    PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                    Dim p1, p2 As PointF
                    p1 = New PointF(PointX1, PointY1)
                    p2 = New PointF(PointX2, PointY2)
                    GrImpHTU.DrawLine(Penb, p1, p2)
                Next
                '-------------- Tainie gauche 2'
                For J = 1 To upTG2tab - 1
                    ' Same chaining, through indices 0 to upTG2tab - 1.
                    PointX1 = TG2tab(J - 1).X
                    PointY1 = TG2tab(J - 1).Y
                    PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                    PointX2 = TG2tab(J).X
                    PointY2 = TG2tab(J).Y
                    PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                    Dim p1, p2 As PointF
                    p1 = New PointF(PointX1, PointY1)
                    p2 = New PointF(PointX2, PointY2)
                    GrImpHTU.DrawLine(Penb, p1, p2)
                Next
            End If
        End If

        '---------------Analemmes
        Dim CourbeHTU As Pen
        ' Hour curves, all years' arrays at the thicker width. For each hour K, a point whose Y is
        ' exactly 0 counts as empty. A segment is drawn only when both of its ends are nonzero, so
        ' a zero breaks the curve into separate pieces.
        If flagAnT = True Then
            For K = 1 To NbHeures
                For J = 1 To 47
                    ' LgHPhh is read at indices 1 to 48, which is 47 segments. Its colour comes
                    ' from the R, V, B of the segment's starting point, and FromArgb throws if any
                    ' of them falls outside 0..255.
                    If LgHPhh(K, J).Y <> 0 And LgHPhh(K, J + 1).Y <> 0 Then
                        rouge = LgHPhh(K, J).R : vert = LgHPhh(K, J).V : bleu = LgHPhh(K, J).B
                        ' A new pen is made for every segment because the colour may change from
                        ' point to point. These curves use width 1.5, while the seasonal layers
                        ' below use 1.0.
                        CourbeHTU = New Pen(System.Drawing.Color.FromArgb(rouge, vert, bleu), 1.5)
                        PointX1 = LgHPhh(K, J).X : PointY1 = LgHPhh(K, J).Y
                        PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                        PointX2 = LgHPhh(K, J + 1).X : PointY2 = LgHPhh(K, J + 1).Y
                        PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                        Dim p1, p2 As PointF
                        p1 = New PointF(PointX1, PointY1)
                        p2 = New PointF(PointX2, PointY2)
                        GrImpHTU.DrawLine(CourbeHTU, p1, p2)
                    End If
                Next J
            Next K
            For K = 1 To NbHeures
                For J = 1 To 48
                    ' This loop runs J to 48 and reads J + 1, so lgEAhh is read up to index 49,
                    ' one more than LgHPhh.
                    If lgEAhh(K, J).Y <> 0 And lgEAhh(K, J + 1).Y <> 0 Then
                        rouge = lgEAhh(K, J).R : vert = lgEAhh(K, J).V : bleu = lgEAhh(K, J).B
                        CourbeHTU = New Pen(System.Drawing.Color.FromArgb(rouge, vert, bleu), 1.5)
                        PointX1 = lgEAhh(K, J).X : PointY1 = lgEAhh(K, J).Y
                        PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                        PointX2 = lgEAhh(K, J + 1).X : PointY2 = lgEAhh(K, J + 1).Y
                        PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                        Dim p1, p2 As PointF
                        p1 = New PointF(PointX1, PointY1)
                        p2 = New PointF(PointX2, PointY2)
                        GrImpHTU.DrawLine(CourbeHTU, p1, p2)
                    End If
                Next J
            Next K
            For K = 1 To NbHeures
                ' Hour numbers NHH(K) go at their mapped point, which is the top-left corner of
                ' the text.
                HrX = NHH(K).x : HrY = NHH(K).y
                HrX = HrX * A4 + x1txt : HrY = -HrY * A4 + y1txt
                GrImpHTU.DrawString(NHH(K).Heure, New Font("Arial", 10), System.Drawing.Brushes.Black, New PointF(HrX, HrY))
            Next K
            ' The caption is centred under the drawing. minY is the lowest model point and maps to
            ' the largest page y, and TxtH moves the text below it. DemiLg is half the character
            ' count, and 5.8 units per character gives the shift. Example: "Heures en temps
            ' universel" has 25 characters, so DemiLg is 12.5 and the text starts 72.5 units left
            ' of centre.
            If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                DemiLg = Len("Heures en temps universel") / 2
                PointX1 = (maxX + minX) / 2 : PointY1 = minY
                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                GrImpHTU.DrawString("Heures en temps universel", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
            End If
            If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                ' "Heures moyennes locales" has 23 characters, so DemiLg is 11.5 and the shift is
                ' 66.7 units.
                DemiLg = Len("Heures moyennes locales") / 2
                PointX1 = (maxX + minX) / 2 : PointY1 = minY
                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                GrImpHTU.DrawString("Heures moyennes locales", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                DemiLg = Len("Heures moyennes locales") / 2
                PointX1 = (maxX + minX) / 2 : PointY1 = minY
                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                GrImpHTU.DrawString("Heures moyennes locales", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
            End If
        End If
        '------------------ Hiver et printemps (flagHPT)
        If flagHPT = True Then
            For K = 1 To NbHeures
                ' With flagHPT, the northern hemisphere draws LgHPhh and the southern draws
                ' lgEAhh. flagEAT below swaps the two, so the same season caption uses the other
                ' array in the south. If both hemisphere flags are set, both arrays print. If
                ' neither is set, only the numbers and the caption print.
                If FlagHemiNord = True Then
                    For J = 1 To 47
                        If LgHPhh(K, J).Y <> 0 And LgHPhh(K, J + 1).Y <> 0 Then
                            rouge = LgHPhh(K, J).R : vert = LgHPhh(K, J).V : bleu = LgHPhh(K, J).B
                            CourbeHTU = New Pen(System.Drawing.Color.FromArgb(rouge, vert, bleu), 1.0)
                            PointX1 = LgHPhh(K, J).X : PointY1 = LgHPhh(K, J).Y
                            PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                            PointX2 = LgHPhh(K, J + 1).X : PointY2 = LgHPhh(K, J + 1).Y
                            PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                            Dim p1, p2 As PointF
                            p1 = New PointF(PointX1, PointY1)
                            p2 = New PointF(PointX2, PointY2)
                            GrImpHTU.DrawLine(CourbeHTU, p1, p2)
                        End If
                    Next J
                End If
                '=========================Lignes de H été et automne
                If FlagHemiSud = True Then
                    ' This branch reads lgEAhh up to index 49, with the same rule that a zero Y
                    ' ends a piece.
                    For J = 1 To 48
                        If lgEAhh(K, J).Y <> 0 And lgEAhh(K, J + 1).Y <> 0 Then
                            rouge = lgEAhh(K, J).R : vert = lgEAhh(K, J).V : bleu = lgEAhh(K, J).B
                            CourbeHTU = New Pen(System.Drawing.Color.FromArgb(rouge, vert, bleu), 1.0)
                            PointX1 = lgEAhh(K, J).X : PointY1 = lgEAhh(K, J).Y
                            PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                            PointX2 = lgEAhh(K, J + 1).X : PointY2 = lgEAhh(K, J + 1).Y
                            PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                            Dim p1, p2 As PointF
                            p1 = New PointF(PointX1, PointY1)
                            p2 = New PointF(PointX2, PointY2)
                            GrImpHTU.DrawLine(CourbeHTU, p1, p2)
                        End If
                    Next J
                End If
            Next K
            ' Hour numbers print here too, no matter which hemisphere branch ran.
            For K = 1 To NbHeures
                HrX = NHH(K).x : HrY = NHH(K).y
                HrX = HrX * A4 + x1txt : HrY = -HrY * A4 + y1txt
                GrImpHTU.DrawString(NHH(K).Heure, New Font("Arial", 10), System.Drawing.Brushes.Black, New PointF(HrX, HrY))
            Next K
            If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                ' The caption is 46 characters long, so DemiLg is 23 and the text starts 133.4
                ' units left of centre.
                DemiLg = Len("Hiver et printemps _ Heures en temps universel") / 2
                PointX1 = (maxX + minX) / 2 : PointY1 = minY
                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                GrImpHTU.DrawString("Hiver et printemps _ Heures en temps universel", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
            End If
            If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                DemiLg = Len("Hiver et printemps _ Heures moyennes locales") / 2
                PointX1 = (maxX + minX) / 2 : PointY1 = minY
                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                GrImpHTU.DrawString("Hiver et printemps _ Heures moyennes locales", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                DemiLg = Len("Hiver et printemps _ Heures moyennes locales") / 2
                PointX1 = (maxX + minX) / 2 : PointY1 = minY
                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                GrImpHTU.DrawString("Hiver et printemps _ Heures moyennes locales", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
            End If
        End If
        '-------------------- Eté au autonnes (flagEAT)
        Dim CourbeHTU4 As Pen
        If flagEAT = True Then
            ' Same as the flagHPT layer with the arrays swapped: lgEAhh for the north and LgHPhh
            ' for the south. It draws through its own pen variable, CourbeHTU4.
            For K = 1 To NbHeures
                If FlagHemiNord = True Then
                    For J = 1 To 48
                        If lgEAhh(K, J).Y <> 0 And lgEAhh(K, J + 1).Y <> 0 Then
                            rouge = lgEAhh(K, J).R : vert = lgEAhh(K, J).V : bleu = lgEAhh(K, J).B
                            CourbeHTU4 = New Pen(System.Drawing.Color.FromArgb(rouge, vert, bleu), 1.0)
                            PointX1 = lgEAhh(K, J).X : PointY1 = lgEAhh(K, J).Y
                            PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                            PointX2 = lgEAhh(K, J + 1).X : PointY2 = lgEAhh(K, J + 1).Y
                            PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                            Dim p1, p2 As PointF
                            p1 = New PointF(PointX1, PointY1)
                            p2 = New PointF(PointX2, PointY2)
                            GrImpHTU.DrawLine(CourbeHTU4, p1, p2)
                        End If
                    Next J
                End If
                '=========================Lignes de H hiver et printemps
                If FlagHemiSud = True Then
                    For J = 1 To 47
                        If LgHPhh(K, J).Y <> 0 And LgHPhh(K, J + 1).Y <> 0 Then
                            rouge = LgHPhh(K, J).R : vert = LgHPhh(K, J).V : bleu = LgHPhh(K, J).B
                            CourbeHTU4 = New Pen(System.Drawing.Color.FromArgb(rouge, vert, bleu), 1.0)
                            PointX1 = LgHPhh(K, J).X : PointY1 = LgHPhh(K, J).Y
                            PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                            PointX2 = LgHPhh(K, J + 1).X : PointY2 = LgHPhh(K, J + 1).Y
                            PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                            Dim p1, p2 As PointF
                            p1 = New PointF(PointX1, PointY1)
                            p2 = New PointF(PointX2, PointY2)
                            GrImpHTU.DrawLine(CourbeHTU4, p1, p2)
                        End If
                    Next J
                End If
            Next K
            For K = 1 To NbHeures
                HrX = NHH(K).x : HrY = NHH(K).y
                HrX = HrX * A4 + x1txt : HrY = -HrY * A4 + y1txt
                GrImpHTU.DrawString(NHH(K).Heure, New Font("Arial", 10), System.Drawing.Brushes.Black, New PointF(HrX, HrY))
            Next K
            If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                ' The caption is 42 characters long, so DemiLg is 21 and the shift is 121.8 units.
                DemiLg = Len("Eté et automne _ Heures en temps universel") / 2
                PointX1 = (maxX + minX) / 2 : PointY1 = minY
                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                GrImpHTU.DrawString("Eté et automne _ Heures en temps universel", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
            End If
            If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                DemiLg = Len("Eté et automne _ Heures moyennes locales") / 2
                PointX1 = (maxX + minX) / 2 : PointY1 = minY
                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                GrImpHTU.DrawString("Eté et automne _ Heures moyennes locales", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                DemiLg = Len("Eté et automne _ Heures moyennes locales") / 2
                PointX1 = (maxX + minX) / 2 : PointY1 = minY
                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                GrImpHTU.DrawString("Eté et automne _ Heures moyennes locales", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
            End If
        End If
        '---------------DESSIN DEUXIEME PLAGE

        If flagDessin2Plages = True Or flagSeptentrional = True Or flagAustral = True Then

            ' Second range. It runs when flagDessin2Plages, flagSeptentrional or flagAustral is
            ' set. It repeats the three curve layers with the arrays ending in 2, and NbHeures2
            ' bounds the hour loop.
            If flagAnT = True Then
                For K = 1 To NbHeures2
                    For J = 1 To 47
                        ' Same zero-Y rule and per-point colour as the first range. LgHPhh2 is
                        ' read at indices 1 to 48.
                        If LgHPhh2(K, J).Y <> 0 And LgHPhh2(K, J + 1).Y <> 0 Then
                            rouge = LgHPhh2(K, J).R : vert = LgHPhh2(K, J).V : bleu = LgHPhh2(K, J).B
                            CourbeHTU = New Pen(System.Drawing.Color.FromArgb(rouge, vert, bleu), 1.5)
                            PointX1 = LgHPhh2(K, J).X : PointY1 = LgHPhh2(K, J).Y
                            PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                            PointX2 = LgHPhh2(K, J + 1).X : PointY2 = LgHPhh2(K, J + 1).Y
                            PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                            Dim p1, p2 As PointF
                            p1 = New PointF(PointX1, PointY1)
                            p2 = New PointF(PointX2, PointY2)
                            GrImpHTU.DrawLine(CourbeHTU, p1, p2)
                        End If
                    Next J
                Next K

                For K = 1 To NbHeures2
                    For J = 1 To 48
                        ' lgEAhh2 is read up to index 49, matching lgEAhh.
                        If lgEAhh2(K, J).Y <> 0 And lgEAhh2(K, J + 1).Y <> 0 Then
                            rouge = lgEAhh2(K, J).R : vert = lgEAhh2(K, J).V : bleu = lgEAhh2(K, J).B
                            CourbeHTU = New Pen(System.Drawing.Color.FromArgb(rouge, vert, bleu), 1.5)
                            PointX1 = lgEAhh2(K, J).X : PointY1 = lgEAhh2(K, J).Y
                            PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                            PointX2 = lgEAhh2(K, J + 1).X : PointY2 = lgEAhh2(K, J + 1).Y
                            PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                            Dim p1, p2 As PointF
                            p1 = New PointF(PointX1, PointY1)
                            p2 = New PointF(PointX2, PointY2)
                            GrImpHTU.DrawLine(CourbeHTU, p1, p2)
                        End If
                    Next J
                Next K

                For K = 1 To NbHeures2
                    ' Second-range hour numbers come from NHH2 and use the same mapping as NHH.
                    HrX = NHH2(K).x : HrY = NHH2(K).y
                    HrX = HrX * A4 + x1txt : HrY = -HrY * A4 + y1txt
                    GrImpHTU.DrawString(NHH2(K).Heure, New Font("Arial", 10), System.Drawing.Brushes.Black, New PointF(HrX, HrY))
                Next K

                ' The caption takes the same position and text as the first-range caption. When
                ' both ranges print it, the two copies land on exactly the same spot.
                If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                    DemiLg = Len("Heures en temps universel") / 2
                    PointX1 = (maxX + minX) / 2 : PointY1 = minY
                    PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                    GrImpHTU.DrawString("Heures en temps universel", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
                End If
                If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                    DemiLg = Len("Heures moyennes locales") / 2
                    PointX1 = (maxX + minX) / 2 : PointY1 = minY
                    PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                    GrImpHTU.DrawString("Heures moyennes locales", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
                End If
                If Math.Abs(Longitude) > 0.17453292519943278 Then
                    DemiLg = Len("Heures moyennes locales") / 2
                    PointX1 = (maxX + minX) / 2 : PointY1 = minY
                    PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                    GrImpHTU.DrawString("Heures moyennes locales", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
                End If
            End If
            '------------------ Hiver et printemps (flagHPT)
            If flagHPT = True Then
                For K = 1 To NbHeures2
                    ' Same hemisphere rule as the first range: north uses LgHPhh2 and south uses
                    ' lgEAhh2.
                    If FlagHemiNord = True Then
                        For J = 1 To 47
                            If LgHPhh2(K, J).Y <> 0 And LgHPhh2(K, J + 1).Y <> 0 Then
                                rouge = LgHPhh2(K, J).R : vert = LgHPhh2(K, J).V : bleu = LgHPhh2(K, J).B
                                CourbeHTU = New Pen(System.Drawing.Color.FromArgb(rouge, vert, bleu), 1.0)
                                PointX1 = LgHPhh2(K, J).X : PointY1 = LgHPhh2(K, J).Y
                                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                                PointX2 = LgHPhh2(K, J + 1).X : PointY2 = LgHPhh2(K, J + 1).Y
                                PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                                Dim p1, p2 As PointF
                                p1 = New PointF(PointX1, PointY1)
                                p2 = New PointF(PointX2, PointY2)
                                GrImpHTU.DrawLine(CourbeHTU, p1, p2)
                            End If
                        Next J
                    End If
                    '=========================Lignes de H été et automne
                    If FlagHemiSud = True Then
                        For J = 1 To 48
                            If lgEAhh2(K, J).Y <> 0 And lgEAhh2(K, J + 1).Y <> 0 Then
                                rouge = lgEAhh2(K, J).R : vert = lgEAhh2(K, J).V : bleu = lgEAhh2(K, J).B
                                CourbeHTU = New Pen(System.Drawing.Color.FromArgb(rouge, vert, bleu), 1.0)
                                PointX1 = lgEAhh2(K, J).X : PointY1 = lgEAhh2(K, J).Y
                                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                                PointX2 = lgEAhh2(K, J + 1).X : PointY2 = lgEAhh2(K, J + 1).Y
                                PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                                Dim p1, p2 As PointF
                                p1 = New PointF(PointX1, PointY1)
                                p2 = New PointF(PointX2, PointY2)
                                GrImpHTU.DrawLine(CourbeHTU, p1, p2)
                            End If
                        Next J
                    End If
                Next K

                For K = 1 To NbHeures2
                    HrX = NHH2(K).x : HrY = NHH2(K).y
                    HrX = HrX * A4 + x1txt : HrY = -HrY * A4 + y1txt
                    GrImpHTU.DrawString(NHH2(K).Heure, New Font("Arial", 10), System.Drawing.Brushes.Black, New PointF(HrX, HrY))
                Next K

                If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                    DemiLg = Len("Hiver et printemps _ Heures en temps universel") / 2
                    PointX1 = (maxX + minX) / 2 : PointY1 = minY
                    PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                    GrImpHTU.DrawString("Hiver et printemps _ Heures en temps universel", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
                End If
                If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                    DemiLg = Len("Hiver et printemps _ Heures moyennes locales") / 2
                    PointX1 = (maxX + minX) / 2 : PointY1 = minY
                    PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                    GrImpHTU.DrawString("Hiver et printemps _ Heures moyennes locales", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
                End If
                If Math.Abs(Longitude) > 0.17453292519943278 Then
                    DemiLg = Len("Hiver et printemps _ Heures moyennes locales") / 2
                    PointX1 = (maxX + minX) / 2 : PointY1 = minY
                    PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                    GrImpHTU.DrawString("Hiver et printemps _ Heures moyennes locales", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
                End If
            End If
            '-------------------- Eté au automnes (flagEAT)
            If flagEAT = True Then
                For K = 1 To NbHeures2
                    ' Swapped arrays, as for the first range: north uses lgEAhh2 and south uses
                    ' LgHPhh2.
                    If FlagHemiNord = True Then
                        For J = 1 To 48
                            If lgEAhh2(K, J).Y <> 0 And lgEAhh2(K, J + 1).Y <> 0 Then
                                rouge = lgEAhh2(K, J).R : vert = lgEAhh2(K, J).V : bleu = lgEAhh2(K, J).B
                                CourbeHTU = New Pen(System.Drawing.Color.FromArgb(rouge, vert, bleu), 1.0)
                                PointX1 = lgEAhh2(K, J).X : PointY1 = lgEAhh2(K, J).Y
                                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                                PointX2 = lgEAhh2(K, J + 1).X : PointY2 = lgEAhh2(K, J + 1).Y
                                PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                                Dim p1, p2 As PointF
                                p1 = New PointF(PointX1, PointY1)
                                p2 = New PointF(PointX2, PointY2)
                                GrImpHTU.DrawLine(CourbeHTU, p1, p2)
                            End If
                        Next J
                    End If
                    '=========================Lignes de H hiver et printemps
                    If FlagHemiSud = True Then
                        For J = 1 To 47
                            If LgHPhh2(K, J).Y <> 0 And LgHPhh2(K, J + 1).Y <> 0 Then
                                rouge = LgHPhh2(K, J).R : vert = LgHPhh2(K, J).V : bleu = LgHPhh2(K, J).B
                                CourbeHTU = New Pen(System.Drawing.Color.FromArgb(rouge, vert, bleu), 1.0)
                                PointX1 = LgHPhh2(K, J).X : PointY1 = LgHPhh2(K, J).Y
                                PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                                PointX2 = LgHPhh2(K, J + 1).X : PointY2 = LgHPhh2(K, J + 1).Y
                                PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
                                Dim p1, p2 As PointF
                                p1 = New PointF(PointX1, PointY1)
                                p2 = New PointF(PointX2, PointY2)
                                GrImpHTU.DrawLine(CourbeHTU, p1, p2)
                            End If
                        Next J
                    End If
                Next K
                ' Hour numbers for the second range print whichever hemisphere flags are set.
                For K = 1 To NbHeures2
                    HrX = NHH2(K).x : HrY = NHH2(K).y
                    HrX = HrX * A4 + x1txt : HrY = -HrY * A4 + y1txt
                    GrImpHTU.DrawString(NHH2(K).Heure, New Font("Arial", 10), System.Drawing.Brushes.Black, New PointF(HrX, HrY))
                Next K
                If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                    DemiLg = Len("Eté et automne _ Heures en temps universel") / 2
                    PointX1 = (maxX + minX) / 2 : PointY1 = minY
                    PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                    GrImpHTU.DrawString("Eté et automne _ Heures en temps universel", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
                End If
                If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                    DemiLg = Len("Eté et automne _ Heures moyennes locales") / 2
                    PointX1 = (maxX + minX) / 2 : PointY1 = minY
                    PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                    GrImpHTU.DrawString("Eté et automne _ Heures moyennes locales", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
                End If
                If Math.Abs(Longitude) > 0.17453292519943278 Then
                    DemiLg = Len("Eté et automne _ Heures moyennes locales") / 2
                    PointX1 = (maxX + minX) / 2 : PointY1 = minY
                    PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
                    GrImpHTU.DrawString("Eté et automne _ Heures moyennes locales", New Font("Arial", 8), System.Drawing.Brushes.Lime, PointX1 - DemiLg * 5.8, PointY1 + TxtH)
                End If
            End If

        End If


        '--------------Styles

        For J = 1 To upDssSty
            ' Styles, from index 1 to upDssSty. Ce is written at the first end, and Sd is written
            ' 19 units left of and 12 units above the second end.
            PointX1 = DssSty(J).x1 : PointY1 = DssSty(J).y1
            PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt
            PointX2 = DssSty(J).x2 : PointY2 = DssSty(J).y2
            PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt
            Dim p1, p2 As PointF
            p1 = New PointF(PointX1, PointY1)
            p2 = New PointF(PointX2, PointY2)
            GrImpHTU.DrawString(DssSty(J).Ce, New Font("Arial", 8), System.Drawing.Brushes.Black, New PointF(PointX1, PointY1))
            GrImpHTU.DrawString(DssSty(J).Sd, New Font("Arial", 8), System.Drawing.Brushes.Black, New PointF(PointX2 - 19, PointY2 - 12))
            ' Rebuilds each end to draw a small cross on it. The horizontal bar at the first end
            ' runs from 4 units left to 5 units right.
            PointX1 = DssSty(J).x1 : PointY1 = DssSty(J).y1
            PointX1 = PointX1 * A4 + x1txt - 4 : PointY1 = -PointY1 * A4 + y1txt
            PointX2 = DssSty(J).x1 : PointY2 = DssSty(J).y1
            PointX2 = PointX2 * A4 + x1txt + 5 : PointY2 = -PointY2 * A4 + y1txt
            Dim p3, p4 As PointF
            p3 = New PointF(PointX1, PointY1) '' point 1
            p4 = New PointF(PointX2, PointY2) '' point 2
            PointX1 = DssSty(J).x1 : PointY1 = DssSty(J).y1
            ' The vertical bar at the first end runs from 4 units above to 5 units below.
            PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt - 4
            PointX2 = DssSty(J).x1 : PointY2 = DssSty(J).y1
            PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt + 5
            Dim p5, p6 As PointF
            p5 = New PointF(PointX1, PointY1) '' point 1
            p6 = New PointF(PointX2, PointY2) '' point 2
            PointX1 = DssSty(J).x2 : PointY1 = DssSty(J).y2
            ' The horizontal bar at the second end runs from 4 units left to 5 units right.
            PointX1 = PointX1 * A4 + x1txt - 4 : PointY1 = -PointY1 * A4 + y1txt
            PointX2 = DssSty(J).x2 : PointY2 = DssSty(J).y2
            PointX2 = PointX2 * A4 + x1txt + 5 : PointY2 = -PointY2 * A4 + y1txt
            Dim p7, p8 As PointF
            p7 = New PointF(PointX1, PointY1) '' point 1
            p8 = New PointF(PointX2, PointY2) '' point 2
            PointX1 = DssSty(J).x2 : PointY1 = DssSty(J).y2
            ' The vertical bar at the second end runs from 5 units above to 4 units below, which
            ' is the opposite offset from the first end.
            PointX1 = PointX1 * A4 + x1txt : PointY1 = -PointY1 * A4 + y1txt - 5
            PointX2 = DssSty(J).x2 : PointY2 = DssSty(J).y2
            PointX2 = PointX2 * A4 + x1txt : PointY2 = -PointY2 * A4 + y1txt + 4
            Dim p9, p10 As PointF
            p9 = New PointF(PointX1, PointY1) '' point 1
            p10 = New PointF(PointX2, PointY2) '' point 2
            ' The style line and the crosses are drawn after the two labels, so they print on top
            ' of the text.
            GrImpHTU.DrawLine(Penk2, p1, p2)
            GrImpHTU.DrawLine(Pen1k, p3, p4)
            GrImpHTU.DrawLine(Pen1k, p5, p6)
            GrImpHTU.DrawLine(Pen1k, p7, p8)
            GrImpHTU.DrawLine(Pen1k, p9, p10)
        Next
        ' These two calls run at the end of every page render and give focus back to the on-screen
        ' picture and form.
        picHTU_HML.Focus()

        Me.BringToFront()
    End Sub
#End Region
End Class
