' Prints one portrait page of a dial drawing whose geometry is computed elsewhere in the form. A
' scale A4 and an origin (Ohp, OvP) are derived from the paper size and the drawing's extent
' minX..maxX, minY..maxY. Every stored segment, polyline and label anchor is then mapped through
' the same transform, x*A4+Ohp and y*-A4+OvP. Layers are drawn in a fixed order, so later ones
' overdraw earlier ones: the DssTB segments, the frame, the HeureXY lines, the TA/TG curves, then
' up to three hour-line layers chosen by flags, and last the DssSty line and the "SD" cross.
' Shared form fields supply the arrays, their upper bounds, Longitude, Déclinaison and the
' hemisphere and morning/evening flags, while A4, HrX and HrY are written here as shared state.
Partial Public Class frmDessinerInaccessible
    Inherits Form

#Region "Form-Printer"
    ''' <summary>
    ''' Runs as a PrintPage handler and draws everything on ev.Graphics. It never sets
    ''' ev.HasMorePages, so each print job yields a single page.
    ''' </summary>
    Private Sub pd_ImprimeHTU_HMLPortrait(sender As Object, ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim gr As Graphics = ev.Graphics
        Dim ligneV As Integer
        Dim ligneSJ As Integer
        Dim ligneH As Integer
        Dim x1 As Single
        Dim y1 As Single
        Dim x2 As Single
        Dim y2 As Single
        Dim cmt As Integer
        ' PaperSize dimensions are in hundredths of an inch and do not follow landscape
        ' orientation, so for a portrait sheet wPage is smaller than hPage and pageRatio is below
        ' 1.
        Dim wPage As Single = ev.PageSettings.PaperSize.Width
        Dim hPage As Single = ev.PageSettings.PaperSize.Height
        Dim FBase As New Font("Arial", 8)
        ' interligne is the line height of 8-point Arial on the printer graphics. It serves as the
        ' spacing unit for the header, the footer and the caption offsets below.
        Dim interligne As Single = FBase.GetHeight(gr)
        Dim imgRatio As Single
        Dim pageRatio As Single
        Dim Marge As Single
        Dim facteur As Single
        Dim Reste As Single
        Dim Ohp As Single
        Dim OvP As Single
        ' Comparing imgRatio with pageRatio decides whether the page height or the page width
        ' limits the scale. The two tests below are mutually exclusive.
        imgRatio = LargeurTable / HauteurTable
        pageRatio = wPage / hPage
        ' Marge and facteur are only used by the width-limited branch. Example with wPage 800 and
        ' hPage 1100: hPage/wPage is 1.375, so Marge is 3/0.375 = 8, and with HauteurTable 100
        ' facteur is 1.375/100 = 0.01375.
        Marge = 3 / ((hPage / wPage) - 1)
        facteur = hPage / wPage / HauteurTable
        ' Height-limited case, where the drawing is no wider than tall and proportionally narrower
        ' than the page. A fifth of the drawing height is added as margin: with hPage 1100 and
        ' HauteurTable 100, A4 = 1100/120 ≈ 9.17 page units per drawing unit.
        If imgRatio <= 1 And imgRatio <= pageRatio Then
            A4 = hPage / (HauteurTable + HauteurTable / 5)
            ' Ohp and OvP put the middle of the extent at the page centre, shifted one interligne
            ' to the left. OvP adds the scaled y midpoint because y is multiplied by -A4
            ' everywhere, which turns the drawing's upward y into the page's downward y.
            Ohp = (wPage / 2 - (maxX + minX) / 2 * A4) - interligne
            OvP = hPage / 2 + (maxY + minY) / 2 * A4
        End If
        If imgRatio > pageRatio Then
            ' Width-limited case: Reste, the divisor of the height margin, shrinks as the drawing
            ' gets wider relative to the page. With the numbers above and LargeurTable 80,
            ' LargeurTable*facteur is 1.1, Reste = 5 - 0.1*8 = 4.2, and A4 = 1100/(100 + 100/4.2)
            ' ≈ 8.88.
            Reste = 5 - (LargeurTable * facteur - 1) * Marge
            A4 = hPage / (HauteurTable + HauteurTable / Reste)
            ' Clamps the scale to the width. The width-fit value wPage/(1.2*LargeurTable) replaces
            ' A4 when A4 is below it or when A4 would make the drawing wider than the page. In the
            ' example the width-fit value is 800/96 ≈ 8.33; 8.88 is above it and 80*8.88 ≈ 711
            ' stays under 800, so A4 is kept.
            If A4 < wPage / (LargeurTable + LargeurTable / 5) Or LargeurTable * A4 > wPage Then A4 = wPage / (LargeurTable + LargeurTable / 5)
            Ohp = (wPage / 2 - (maxX + minX) / 2 * A4) - interligne
            OvP = hPage / 2 + (maxY + minY) / 2 * A4
        End If
        Dim PGris05 As New Pen(Color.Gray, 0.5)
        Dim PGris1 As New Pen(Color.Gray, 1)
        Dim PNoir05 As New Pen(Color.Black, 0.5)
        Dim PNoir1 As New Pen(Color.Black, 1)
        Dim PNoir25 As New Pen(Color.Black, 2.5)
        Dim PRouge05 As New Pen(Color.Red, 0.5)
        Dim PVert1 As New Pen(Color.Lime, 1)
        Dim PBleu05 As New Pen(Color.DodgerBlue, 0.5)
        ' Header at the top left: the place text from frmParamCadran, then the latitude, longitude
        ' and declination labels one interligne lower.
        gr.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, interligne * 2, interligne)
        gr.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, interligne * 2, interligne * 2)
        ' Exactly one of the next three tests holds. A non-zero Longitude whose magnitude is at
        ' most 0.17453292519943278 prints the universal-time notice, while zero or a larger
        ' magnitude prints the local mean time notice. The same three-way split picks the orange
        ' caption in each layer block further down.
        If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
            gr.DrawString("Heures en temps universel.", New Font("Arial", 8), Brushes.DodgerBlue, interligne * 2, interligne * 3)
        End If
        If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then
            gr.DrawString("Heures moyennes locales.", New Font("Arial", 8), Brushes.DodgerBlue, interligne * 2, interligne * 3)
        End If
        If Math.Abs(Longitude) > 0.17453292519943278 Then
            gr.DrawString("Heures moyennes locales.", New Font("Arial", 8), Brushes.DodgerBlue, interligne * 2, interligne * 3)
        End If
        ' Footer four interlignes above the bottom edge. Each caption block below draws this same
        ' text again at the same position.
        gr.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, interligne * 2, hPage - interligne * 4)

        ''Dessine le tableau
        Dim p1, p2, p3, p4, p5, p6 As PointF
        ' DssTB holds segments as (x1,y1)-(x2,y2) in drawing units. Each index from 0 through
        ' upDssTB inclusive is mapped and stroked with the 2.5-wide black pen.
        For i As Integer = 0 To upDssTB
            x1 = DssTB(i).x1
            y1 = DssTB(i).y1
            x1 = x1 * A4 + Ohp
            y1 = y1 * -A4 + OvP
            p1 = New PointF(x1, y1)
            x2 = DssTB(i).x2
            y2 = DssTB(i).y2
            x2 = x2 * A4 + Ohp
            y2 = y2 * -A4 + OvP
            p2 = New PointF(x2, y2)
            gr.DrawLine(PNoir25, p1, p2)
        Next
        ''drawCadran
        If flagHTU_HTMCadre = True Then
            ' Exactly five frame segments, DssCad indices 0 to 4, drawn in thin grey and only when
            ' flagHTU_HTMCadre is set.
            For i As Integer = 0 To 4
                x1 = DssCad(i).x1
                y1 = DssCad(i).y1
                x1 = x1 * A4 + Ohp
                y1 = y1 * -A4 + OvP
                p3 = New PointF(x1, y1)
                x2 = DssCad(i).x2
                y2 = DssCad(i).y2
                x2 = x2 * A4 + Ohp
                y2 = y2 * -A4 + OvP
                p4 = New PointF(x2, y2)
                gr.DrawLine(PGris05, p3, p4)
            Next
        End If
        If flagHTU_HTMDroitesHoraires = True Then
            'drawHeures
            Dim PRouge1 As New Pen(Color.Red, 1)
            ' Each HeureXY entry, from 0 through upHeureXY, carries a line (x1,y1)-(x2,y2) and a
            ' separate label anchor (x3,y3).
            For i As Integer = 0 To upHeureXY
                Dim Lg As Integer = Len(HeureXY(i).Heure)
                ' The label is shifted left 7 units per character, so a two-character hour such as
                ' "10" gives Décal = -14.
                Dim Décal As Single = -7 * Lg
                x1 = HeureXY(i).x1
                y1 = HeureXY(i).y1
                x1 = x1 * A4 + Ohp
                y1 = y1 * -A4 + OvP
                p5 = New PointF(x1, y1)
                x2 = HeureXY(i).x2
                y2 = HeureXY(i).y2
                x2 = x2 * A4 + Ohp
                y2 = y2 * -A4 + OvP
                p6 = New PointF(x2, y2)
                ' HrX and HrY are not locals. This loop and the label loops below overwrite these
                ' shared fields, leaving the page coordinates of the last label drawn.
                HrX = HeureXY(i).x3
                HrY = HeureXY(i).y3
                HrX = HrX * A4 + Ohp
                HrY = HrY * -A4 + OvP
                ' From this statement to the end of the procedure, a runtime error in any
                ' statement is skipped and execution continues with the next statement, so one bad
                ' entry does not abort the page.
                On Error Resume Next
                gr.DrawLine(PRouge1, p5, p6)
                gr.DrawString(HeureXY(i).Heure, New Font("Arial", 10), Brushes.Red, New PointF(HrX + Décal, HrY))
            Next
        End If
        If flagHTU_HTMSolstices = True Then
            'Dessine les angles de points 
            Dim H As New Pen(Color.Gray, 1)
            ' TA and TG are drawn as grey polylines. Each pass joins point i-1 to point i, so TA
            ' indices 0 through upTA-1 are connected.
            For i As Integer = 1 To upTA - 1
                x1 = TA(i - 1).X
                y1 = TA(i - 1).Y
                x1 = x1 * A4 + Ohp
                y1 = y1 * -A4 + OvP
                Dim a As New PointF(x1, y1)
                x2 = TA(i).X
                y2 = TA(i).Y
                x2 = x2 * A4 + Ohp
                y2 = y2 * -A4 + OvP
                Dim a1 As New PointF(x2, y2)
                gr.DrawLine(H, a, a1)
            Next
            ' Same joining rule for TG, covering indices 0 through upTG-1.
            For i As Integer = 1 To upTG - 1
                x1 = TG(i - 1).X
                y1 = TG(i - 1).Y
                x1 = x1 * A4 + Ohp
                y1 = y1 * -A4 + OvP
                Dim g As New PointF(x1, y1)
                x2 = TG(i).X
                y2 = TG(i).Y
                x2 = x2 * A4 + Ohp
                y2 = y2 * -A4 + OvP
                Dim g1 As New PointF(x2, y2)
                gr.DrawLine(H, g, g1)
            Next
        End If
        ''Dessine les lignes horaires
        If flagHTU_HTMDonnéesBrutes = True Then
            ''DessineHiverPrintemps
            For jm As Integer = 1 To NbHeures
                ' For each hour jm, LgHPhh points 1 to 48 are joined in consecutive pairs. A pair
                ' is skipped when either point has Y equal to 0, so a zero Y leaves a gap in the
                ' line. Each segment's pen colour comes from the R, V and B fields of its first
                ' point.
                For i As Integer = 1 To 47
                    If LgHPhh(jm, i).Y <> 0 And LgHPhh(jm, i + 1).Y <> 0 Then
                        ligneV = LgHPhh(jm, i).R
                        ligneSJ = LgHPhh(jm, i).V
                        ligneH = LgHPhh(jm, i).B
                        Dim pinceau As New Pen(Color.FromArgb(ligneV, ligneSJ, ligneH), 1.5)
                        x1 = LgHPhh(jm, i).X
                        y1 = LgHPhh(jm, i).Y
                        x1 = x1 * A4 + Ohp
                        y1 = y1 * -A4 + OvP
                        Dim PHih As New PointF(x1, y1)
                        x2 = LgHPhh(jm, i + 1).X
                        y2 = LgHPhh(jm, i + 1).Y
                        x2 = x2 * A4 + Ohp
                        y2 = y2 * -A4 + OvP
                        Dim PHi As New PointF(x2, y2)
                        gr.DrawLine(pinceau, PHih, PHi)
                    End If
                Next i
            Next jm
            ''DessineEtéAutomne
            For jm As Integer = 1 To NbHeures
                ' lgEAhh is joined the same way but one point further: i reaches 48, so points up
                ' to index 49 are used.
                For i As Integer = 1 To 48
                    If lgEAhh(jm, i).Y <> 0 And lgEAhh(jm, i + 1).Y <> 0 Then
                        ligneV = lgEAhh(jm, i).R
                        ligneSJ = lgEAhh(jm, i).V
                        ligneH = lgEAhh(jm, i).B
                        Dim pinceau2 As New Pen(Color.FromArgb(ligneV, ligneSJ, ligneH), 1.5)
                        x1 = lgEAhh(jm, i).X
                        y1 = lgEAhh(jm, i).Y
                        x1 = x1 * A4 + Ohp
                        y1 = y1 * -A4 + OvP
                        Dim PHih As New PointF(x1, y1)
                        x2 = lgEAhh(jm, i + 1).X
                        y2 = lgEAhh(jm, i + 1).Y
                        x2 = x2 * A4 + Ohp
                        y2 = y2 * -A4 + OvP
                        Dim PHi As New PointF(x2, y2)
                        gr.DrawLine(pinceau2, PHih, PHi)
                    End If
                Next i
            Next jm

            ''TEXTE
            '.Nocturne Heure
            For jm As Integer = 1 To NbHeures
                ' The five label tests are independent, so when several hold, the same NHH label
                ' is drawn more than once. With flagSud the sign of Déclinaison picks the shift: a
                ' two-character label moves 14 units left when Déclinaison is zero or positive,
                ' and 6 units otherwise.
                If flagSud = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ As Single
                    If Déclinaison >= 0 Then DécalSJ = -7 * LgHSJ
                    If Déclinaison < 0 Then DécalSJ = -3 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
                ' Northern morning and southern evening use 7 units per character. Northern
                ' evening and southern morning, tested below, use 3 units per character.
                If FlagHemiNord = True And flagMatin = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ = -7 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
                If FlagHemiSud = True And flagSoir = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ = -7 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
                If FlagHemiNord = True And flagSoir = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ = -3 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
                If FlagHemiSud = True And flagMatin = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ = -3 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
            Next jm
            ' Etiquette
            Dim x3 As Single = (maxX + minX) / 2
            ' The caption anchor is the horizontal middle of the extent, placed at minY, and the
            ' text is drawn one interligne below that mapped point.
            Dim y3 As Single = minY
            x3 = x3 * A4 + Ohp
            y3 = y3 * -A4 + OvP
            If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                Dim cP As Single
                cmt = 0
                ' cP*5.8 approximates half the caption width at 5.8 units per character. "Heures
                ' en temps universel" has 25 characters, so cP is 12.5 and the text starts 72.5
                ' units left of x3.
                cP = Len("Heures en temps universel") / 2
                gr.DrawString("Heures en temps universel", New Font("Arial", 8), Brushes.Orange, x3 - cP * 5.8, y3 + interligne)
                gr.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, interligne * 2, hPage - interligne * 4)
            End If
            If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                Dim cP As Single
                cmt = 0
                cP = Len("Heures moyennes locales") / 2
                ' "Heures moyennes locales" has 23 characters, so cP is 11.5 and the caption
                ' starts about 66.7 units left of x3.
                gr.DrawString("Heures moyennes locales", New Font("Arial", 8), Brushes.Orange, x3 - cP * 5.8, y3 + interligne)
                gr.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, interligne * 2, hPage - interligne * 4)
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                Dim cP As Single
                cmt = 0
                cP = Len("Heures moyennes locales") / 2
                gr.DrawString("Heures moyennes locales", New Font("Arial", 8), Brushes.Orange, x3 - cP * 5.8, y3 + interligne)
                gr.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, interligne * 2, hPage - interligne * 4)
            End If
        End If
        ''DessineHiverPrintemps et DessineEtéAutomne
        If flagHTU_HTMHiverPrintemps = True Then
            '' Lignes Horaires
            For jm As Integer = 1 To NbHeures
                ' Winter–spring layer: the northern hemisphere takes its points from LgHPhh and
                ' the southern from lgEAhh. Segments use a 1-wide pen instead of the 1.5 width of
                ' the raw-data layer, with the same zero-Y gap rule.
                If FlagHemiNord = True Then
                    For i As Integer = 1 To 47
                        If LgHPhh(jm, i).Y <> 0 And LgHPhh(jm, i + 1).Y <> 0 Then
                            ligneV = LgHPhh(jm, i).R
                            ligneSJ = LgHPhh(jm, i).V
                            ligneH = LgHPhh(jm, i).B
                            Dim pinceau As New Pen(Color.FromArgb(ligneV, ligneSJ, ligneH), 1)
                            x1 = LgHPhh(jm, i).X
                            y1 = LgHPhh(jm, i).Y
                            x1 = x1 * A4 + Ohp
                            y1 = y1 * -A4 + OvP
                            Dim PHih As New PointF(x1, y1)
                            x2 = LgHPhh(jm, i + 1).X
                            y2 = LgHPhh(jm, i + 1).Y
                            x2 = x2 * A4 + Ohp
                            y2 = y2 * -A4 + OvP
                            Dim PHi As New PointF(x2, y2)
                            gr.DrawLine(pinceau, PHih, PHi)
                        End If
                    Next i
                End If
                ' Southern path: reads lgEAhh up to point 49, with colours and gaps handled as in
                ' the northern path.
                If FlagHemiSud = True Then
                    ''DessineHiverPrintemps
                    For i As Integer = 1 To 48
                        If lgEAhh(jm, i).Y <> 0 And lgEAhh(jm, i + 1).Y <> 0 Then
                            ligneV = lgEAhh(jm, i).R
                            ligneSJ = lgEAhh(jm, i).V
                            ligneH = lgEAhh(jm, i).B
                            Dim pinceau2 As New Pen(Color.FromArgb(ligneV, ligneSJ, ligneH), 1)
                            x1 = lgEAhh(jm, i).X
                            y1 = lgEAhh(jm, i).Y
                            x1 = x1 * A4 + Ohp
                            y1 = y1 * -A4 + OvP
                            Dim PHih As New PointF(x1, y1)
                            x2 = lgEAhh(jm, i + 1).X
                            y2 = lgEAhh(jm, i + 1).Y
                            x2 = x2 * A4 + Ohp
                            y2 = y2 * -A4 + OvP
                            Dim PHi As New PointF(x2, y2)
                            gr.DrawLine(pinceau2, PHih, PHi)
                        End If
                    Next i
                End If
            Next jm
            '' TEXTE
            '.Nocturne Heure
            For jm As Integer = 1 To NbHeures
                ' The hour labels are placed by the same flag and Déclinaison rules as in the
                ' raw-data block.
                If flagSud = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ As Single
                    If Déclinaison >= 0 Then DécalSJ = -7 * LgHSJ
                    If Déclinaison < 0 Then DécalSJ = -3 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
                If FlagHemiNord = True And flagMatin = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ = -7 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
                If FlagHemiSud = True And flagSoir = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ = -7 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
                If FlagHemiNord = True And flagSoir = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ = -3 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
                If FlagHemiSud = True And flagMatin = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ = -3 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
            Next jm
            ''Etiquette
            Dim x3 As Single = (maxX + minX) / 2
            Dim y3 As Single = minY
            x3 = x3 * A4 + Ohp
            y3 = y3 * -A4 + OvP
            If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                Dim cP As Single
                cmt = 0
                ' This caption has 46 characters, so cP is 23 and the text starts 133.4 units left
                ' of x3.
                cP = Len("Hiver et printemps _ Heures en temps universel") / 2
                gr.DrawString("Hiver et printemps _ Heures en temps universel", New Font("Arial", 8), Brushes.Orange, x3 - cP * 5.8, y3 + interligne)
                gr.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, interligne * 2, hPage - interligne * 4)
            End If
            If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                Dim cP As Single
                cmt = 0
                cP = Len("Hiver et printemps _ Heures moyennes locales") / 2
                gr.DrawString("Hiver et printemps _ Heures moyennes locales", New Font("Arial", 8), Brushes.Orange, x3 - cP * 5.8, y3 + interligne)
                gr.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, interligne * 2, hPage - interligne * 4)
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                Dim cP As Single
                cmt = 0
                cP = Len("Hiver et printemps _ Heures moyennes locales") / 2
                gr.DrawString("Hiver et printemps _ Heures moyennes locales", New Font("Arial", 8), Brushes.Orange, x3 - cP * 5.8, y3 + interligne)
                gr.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, interligne * 2, hPage - interligne * 4)
            End If
        End If
        ' The summer–autumn layer swaps the arrays relative to winter–spring: lgEAhh serves the
        ' north and LgHPhh the south. The layer flags are tested independently, so more than one
        ' hour-line layer, each with its own labels and caption, can print on the same page.
        If flagHTU_HTMEtéAutomne = True Then
            ''DessineEtéAutomne
            '' Lignes Horaires
            For jm As Integer = 1 To NbHeures
                If FlagHemiNord = True Then
                    For i As Integer = 1 To 48
                        If lgEAhh(jm, i).Y <> 0 And lgEAhh(jm, i + 1).Y <> 0 Then
                            ligneV = lgEAhh(jm, i).R
                            ligneSJ = lgEAhh(jm, i).V
                            ligneH = lgEAhh(jm, i).B
                            Dim pinceau As New Pen(Color.FromArgb(ligneV, ligneSJ, ligneH), 1)
                            x1 = lgEAhh(jm, i).X
                            y1 = lgEAhh(jm, i).Y
                            x1 = x1 * A4 + Ohp
                            y1 = y1 * -A4 + OvP
                            Dim PHih As New PointF(x1, y1)
                            x2 = lgEAhh(jm, i + 1).X
                            y2 = lgEAhh(jm, i + 1).Y
                            x2 = x2 * A4 + Ohp
                            y2 = y2 * -A4 + OvP
                            Dim PHi As New PointF(x2, y2)
                            gr.DrawLine(pinceau, PHih, PHi)
                        End If
                    Next i
                End If
                If FlagHemiSud = True Then
                    For i As Integer = 1 To 47
                        If LgHPhh(jm, i).Y <> 0 And LgHPhh(jm, i + 1).Y <> 0 Then
                            ligneV = LgHPhh(jm, i).R
                            ligneSJ = LgHPhh(jm, i).V
                            ligneH = LgHPhh(jm, i).B
                            Dim pinceau2 As New Pen(Color.FromArgb(ligneV, ligneSJ, ligneH), 1)
                            x1 = LgHPhh(jm, i).X
                            y1 = LgHPhh(jm, i).Y
                            x1 = x1 * A4 + Ohp
                            y1 = y1 * -A4 + OvP
                            Dim PHih As New PointF(x1, y1)
                            x2 = LgHPhh(jm, i + 1).X
                            y2 = LgHPhh(jm, i + 1).Y
                            x2 = x2 * A4 + Ohp
                            y2 = y2 * -A4 + OvP
                            Dim PHi As New PointF(x2, y2)
                            gr.DrawLine(pinceau2, PHih, PHi)
                        End If
                    Next i
                End If
            Next jm
            '' TEXTE
            '.Nocturne Heure
            For jm As Integer = 1 To NbHeures
                ' The labels follow the same placement rules as in the two earlier layers.
                If flagSud = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ As Single
                    If Déclinaison >= 0 Then DécalSJ = -7 * LgHSJ
                    If Déclinaison < 0 Then DécalSJ = -3 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
                If FlagHemiNord = True And flagMatin = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ = -7 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
                If FlagHemiSud = True And flagSoir = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ = -7 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
                If FlagHemiNord = True And flagSoir = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ = -3 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
                If FlagHemiSud = True And flagMatin = True Then
                    Dim LgHSJ As Integer = Len(NHH(jm).Heure)
                    Dim DécalSJ = -3 * LgHSJ
                    HrX = NHH(jm).x
                    HrY = NHH(jm).y
                    HrX = HrX * A4 + Ohp
                    HrY = HrY * -A4 + OvP
                    gr.DrawString(NHH(jm).Heure, New Font("Arial", 10), Brushes.Black, New PointF(HrX + DécalSJ, HrY))
                End If
            Next jm
            ''Etiquette
            Dim x3 As Single = (maxX + minX) / 2
            Dim y3 As Single = minY
            x3 = x3 * A4 + Ohp
            y3 = y3 * -A4 + OvP
            If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                Dim cP As Single
                cmt = 0
                ' "Eté et automne _ Heures en temps universel" has 42 characters, so cP is 21 and
                ' the caption starts 121.8 units left of x3.
                cP = Len("Eté et automne _ Heures en temps universel") / 2
                gr.DrawString("Eté et automne _ Heures en temps universel", New Font("Arial", 8), Brushes.Orange, x3 - cP * 5.8, y3 + interligne)
                gr.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, interligne * 2, hPage - interligne * 4)
            End If
            If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                Dim cP As Single
                cmt = 0
                cP = Len("Eté et automne _ Heures moyennes locales") / 2
                gr.DrawString("Eté et automne _ Heures moyennes locales", New Font("Arial", 8), Brushes.Orange, x3 - cP * 5.8, y3 + interligne)
                gr.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, interligne * 2, hPage - interligne * 4)
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                Dim cP As Single
                cmt = 0
                cP = Len("Eté et automne _ Heures moyennes locales") / 2
                gr.DrawString("Eté et automne _ Heures moyennes locales", New Font("Arial", 8), Brushes.Orange, x3 - cP * 5.8, y3 + interligne)
                gr.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, interligne * 2, hPage - interligne * 4)
            End If
        End If
        ''Triangle et Symbole
        x1 = DssSty(0).x1
        y1 = DssSty(0).y1
        x1 = x1 * A4 + Ohp
        y1 = y1 * -A4 + OvP
        Dim PHVSoirTy As New PointF(x1, y1)
        x2 = DssSty(1).x1
        y2 = DssSty(1).y1
        x2 = x2 * A4 + Ohp
        y2 = y2 * -A4 + OvP
        Dim PHVSoirXY As New PointF(x2, y2)
        gr.DrawLine(PVert1, PHVSoirTy, PHVSoirXY)
        ' SuXY
        x1 = DssSty(2).x1
        y1 = DssSty(2).y1
        x1 = x1 * A4 + Ohp
        y1 = y1 * -A4 + OvP
        ' The Su text of entry 2 is drawn with its top-left corner at the mapped point.
        gr.DrawString(DssSty(2).Su, New Font("Arial", 8), Brushes.Lime, New PointF(x1, y1))
        ' NoXY
        x2 = DssSty(3).x1
        y2 = DssSty(3).y1
        x2 = x2 * A4 + Ohp
        y2 = y2 * -A4 + OvP
        gr.DrawString(DssSty(3).No, New Font("Arial", 8), Brushes.Lime, New PointF(x2, y2))
        ''Symbole
        Dim px As Single = CSng(XSdC)
        ' XSdC and YSdC are converted to Single and mapped like every other point. They are marked
        ' by a cross 16 units wide and high, with "SD" written 15 units above its centre.
        Dim py As Single = CSng(YSdC)
        px = px * A4 + Ohp
        py = py * -A4 + OvP
        Dim Pc1 As New PointF(px - 8, py)
        Dim Pc2 As New PointF(px + 8, py)
        Dim Pc3 As New PointF(px, py - 8)
        Dim Pc4 As New PointF(px, py + 8)
        gr.DrawLine(PNoir1, Pc1, Pc2)
        gr.DrawLine(PNoir1, Pc3, Pc4)
        gr.DrawString("SD", New Font("Arial", 8), Brushes.Black, New PointF(px, py - 15))
        ' After drawing, focus goes to picHTU_HML and the form is brought to the front.
        picHTU_HML.Focus()
        Me.BringToFront()
    End Sub

#End Region
End Class
