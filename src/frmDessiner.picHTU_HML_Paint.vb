' Paints the dial layout onto picHTU_HML by turning stored model coordinates into pixel
' coordinates and drawing segments, polylines and labels. The arrays, counters and flags it reads
' are declared outside this method. Every point goes through the same mapping, x = dx + X*Coef and
' y = Ybi - (dy + Y*Coef), so the model's upward Y axis becomes the picture's downward one. Layers
' are drawn in a fixed order, each behind its own flag, so later layers such as the time curves
' and the styles land on top of earlier ones. The time-line blocks also set the text, position and
' color of lblCadranType, and the last block that runs decides what it shows.
Imports RenbeFen.Module1
Imports RenbeFen.Module2
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every repaint of picHTU_HML. It creates all of its pens and fonts afresh on each
    ''' call and disposes them before returning. Apart from drawing, it writes HrX and HrY, which
    ''' are not local here, and it updates lblCadranType.
    ''' </summary>
    Private Sub picHTU_HML_Paint(sender As Object, e As PaintEventArgs) Handles picHTU_HML.Paint
        Dim PointG, PointD As PointF
        Dim b, c, lgH As Integer
        Dim pos1, x1, y1, x2, y2 As Single
        Dim r, v, bl As Integer
        Dim FEHP As Single
        Dim PenW, PenG, PenR, PenCo As Pen
        ' e.Graphics belongs to the paint event and is not disposed here; only the pens and fonts
        ' created in this method are.
        Dim Gr As Graphics = e.Graphics
        Dim PenB0 As New Pen(Color.White, 2)
        Dim Fnt10 As New Font("Arial", 10)
        Dim Fnt12 As New Font("Arial", 12)
        ' DssTabH is read from index 1 to upDssTabH, so element 0 is never drawn, and an upper
        ' bound below 1 draws nothing. Each entry holds both ends of one segment.
        For b = 1 To upDssTabH '********Dessin du Tableau des Ecliptiques*******
            x1 = dx + (DssTabH(b).x1 * Coef)
            ' Y is flipped. With Ybi = 400, dy = 20, Coef = 2 and a stored y1 of 30, the pixel row
            ' is 400 - (20 + 60) = 320, so larger model Y values land higher on screen. X is
            ' mapped the same way without the flip: dx = 50 and x1 = 10 give column 70.
            y1 = Ybi - (dy + DssTabH(b).y1 * Coef)
            x2 = dx + (DssTabH(b).x2 * Coef)
            y2 = Ybi - (dy + DssTabH(b).y2 * Coef)
            PointG = New PointF(x1, y1)
            PointD = New PointF(x2, y2)
            Gr.DrawLine(PenB0, PointG, PointD)
        Next b
        ' The white pen is released right after its only use. The pens that follow are created
        ' inside the flag tests, so no pen is made for a layer that is switched off.
        PenB0.Dispose()
        ' DRap is drawn only when flagBaRapporteur is False, and it starts at index 0, unlike
        ' DssTabH. It is drawn after the white table, so where the two cross, the gray lines lie
        ' on top.
        If Not flagBaRapporteur Then '************Dessin du Tableau des arcs du Rapporteur
            Dim PenGr1 As New Pen(Color.Gray, 1)
            For c = 0 To upDRap
                x1 = dx + (DRap(c).x1 * Coef)
                y1 = Ybi - (dy + DRap(c).y1 * Coef)
                x2 = dx + (DRap(c).x2 * Coef)
                y2 = Ybi - (dy + DRap(c).y2 * Coef)
                PointG = New PointF(x1, y1)
                PointD = New PointF(x2, y2)
                Gr.DrawLine(PenGr1, PointG, PointD)
            Next c
            PenGr1.Dispose()
        End If
        ' The marker line sits at column dx, which is where model X = 0 maps. It spans the same
        ' vertical range as the first DssTabH entry with its ends swapped, so this block needs
        ' DssTabH(1) to be filled.
        If flagMéT Then
            PenCo = New Pen(Color.DodgerBlue)
            x1 = dx
            y1 = Ybi - (dy + DssTabH(1).y2 * Coef)
            x2 = dx
            y2 = Ybi - (dy + DssTabH(1).y1 * Coef)
            PointG = New PointF(x1, y1)
            PointD = New PointF(x2, y2)
            Gr.DrawLine(PenCo, PointG, PointD)
            ' The "M" is placed 9 pixels left of and 40 pixels above (x2, y2), which is the end
            ' mapped from DssTabH(1).y1.
            Gr.DrawString("M", Fnt12, Brushes.DodgerBlue, New PointF(x2 - 9, y2 - 40))
            PenCo.Dispose()
        End If
        If flagDhT Then '***** Dessin des Heures
            PenR = New Pen(Color.Red, 1)
            For c = 0 To upTabHeure
                lgH = Len(TabHeure(c).Heure)
                ' The 12-point hour label is shifted left by 7 pixels per character of its text. A
                ' three-character text gives pos1 = -21, so longer texts start further left of
                ' their anchor (x3, y3).
                pos1 = -7 * lgH
                x1 = dx + (TabHeure(c).x1 * Coef)
                y1 = Ybi - (dy + TabHeure(c).y1 * Coef)
                x2 = dx + (TabHeure(c).x2 * Coef)
                y2 = Ybi - (dy + TabHeure(c).y2 * Coef)
                ' HrX and HrY are not declared in this method, so each hour overwrites them and
                ' the last label's position remains after painting.
                HrX = dx + (TabHeure(c).x3 * Coef)
                HrY = Ybi - (dy + TabHeure(c).y3 * Coef)
                PointG = New PointF(x1, y1)
                PointD = New PointF(x2, y2)
                ' Once this runs, On Error Resume Next stays in effect until the hour loop ends. A
                ' runtime error while drawing the hour lines and labels then moves on to the next
                ' statement instead of stopping the paint. It takes effect only when flagDhT is set.
                On Error Resume Next
                Gr.DrawLine(PenR, PointG, PointD)
                Gr.DrawString(TabHeure(c).Heure, Fnt12, Brushes.Red, New PointF(HrX + pos1, HrY))
            Next c
            ' Restores normal error handling once the hour loop is done, so a failure in the later
            ' layers stops the handler again instead of being skipped.
            On Error GoTo 0
            PenR.Dispose()
        End If
        ' The geodesic curves are stored as point lists, not as segments: each step joins point c
        ' - 1 to point c. With c running from 1 to upTAtab - 1, the polyline passes through
        ' indices 0 to upTAtab - 1, and a count of 1 or less draws nothing. One gray pen serves
        ' all four lists.
        If Not flagSoT Then '*********************Dessin du Tableau des Geodesiques
            Dim PenGr2 As New Pen(Color.Gray, 1)
            For c = 1 To upTAtab - 1
                x1 = dx + TAtab(c - 1).X * Coef
                y1 = Ybi - (dy + TAtab(c - 1).Y * Coef)
                x2 = dx + TAtab(c).X * Coef
                y2 = Ybi - (dy + TAtab(c).Y * Coef)
                PointG = New PointF(x1, y1)
                PointD = New PointF(x2, y2)
                Gr.DrawLine(PenGr2, PointG, PointD)
            Next c
            For c = 1 To upTGtab - 1
                x1 = dx + TGtab(c - 1).X * Coef
                y1 = Ybi - (dy + TGtab(c - 1).Y * Coef)
                x2 = dx + TGtab(c).X * Coef
                y2 = Ybi - (dy + TGtab(c).Y * Coef)
                PointG = New PointF(x1, y1)
                PointD = New PointF(x2, y2)
                Gr.DrawLine(PenGr2, PointG, PointD)
            Next c
            ' The second pair of point lists is drawn when any of these three flags is set. These
            ' flags are separate from flagDessin2Plages, which gates the second set of time lines
            ' further down.
            If flag2plagesOK Or flagAustral Or flagSeptentrional Then
                For c = 1 To upTA2tab - 1
                    x1 = dx + TA2tab(c - 1).X * Coef
                    y1 = Ybi - (dy + TA2tab(c - 1).Y * Coef)
                    x2 = dx + TA2tab(c).X * Coef
                    y2 = Ybi - (dy + TA2tab(c).Y * Coef)
                    PointG = New PointF(x1, y1)
                    PointD = New PointF(x2, y2)
                    Gr.DrawLine(PenGr2, PointG, PointD)
                Next c
                For c = 1 To upTG2tab - 1
                    x1 = dx + TG2tab(c - 1).X * Coef
                    y1 = Ybi - (dy + TG2tab(c - 1).Y * Coef)
                    x2 = dx + TG2tab(c).X * Coef
                    y2 = Ybi - (dy + TG2tab(c).Y * Coef)
                    PointG = New PointF(x1, y1)
                    PointD = New PointF(x2, y2)
                    Gr.DrawLine(PenGr2, PointG, PointD)
                Next c
            End If
            PenGr2.Dispose()
        End If
        ' flagAnT draws both families of time lines for every hour with a 1.5-pixel pen. flagHPT
        ' and flagEAT below pick one family per hemisphere flag and use a 1-pixel pen.
        If flagAnT Then
            For c = 1 To NbHeures '*** Dessin des Lignes de Temps Vertcal HP
                ' For hour c, the row LgHPhh(c, ...) is a chain of points. b stops at 47 because
                ' each step also reads b + 1, so the row needs at least 48 slots.
                For b = 1 To 47
                    ' A Y of exactly 0 marks an unused slot. A segment is drawn only when both of
                    ' its ends are non-zero, so gaps break the curve instead of pulling a line to
                    ' the origin. A real point at model Y = 0 is skipped in the same way.
                    If LgHPhh(c, b).Y <> 0 And LgHPhh(c, b + 1).Y <> 0 Then
                        r = LgHPhh(c, b).R
                        v = LgHPhh(c, b).V
                        bl = LgHPhh(c, b).B
                        ' Each segment takes the color stored on its first point, so a curve can
                        ' change color from point to point. Color.FromArgb throws when a component
                        ' is outside 0 to 255, and no error handler is active here. A pen is
                        ' created and disposed for every segment.
                        PenW = New Pen(Color.FromArgb(r, v, bl), 1.5)
                        x1 = dx + (LgHPhh(c, b).X * Coef)
                        y1 = Ybi - (dy + (LgHPhh(c, b).Y * Coef))
                        x2 = dx + (LgHPhh(c, b + 1).X * Coef)
                        y2 = Ybi - (dy + (LgHPhh(c, b + 1).Y * Coef))
                        PointG = New PointF(x1, y1)
                        PointD = New PointF(x2, y2)
                        Gr.DrawLine(PenW, PointG, PointD)
                        PenW.Dispose()
                    End If
                Next b
            Next c
            For c = 1 To NbHeures '*** Dessin des Lignes de Temps Vertcal EA
                ' This loop runs to 48 and reads b + 1, so each lgEAhh row needs at least 49
                ' slots, one more than LgHPhh.
                For b = 1 To 48
                    If lgEAhh(c, b).Y <> 0 And lgEAhh(c, b + 1).Y <> 0 Then
                        r = lgEAhh(c, b).R
                        v = lgEAhh(c, b).V
                        bl = lgEAhh(c, b).B
                        PenG = New Pen(Color.FromArgb(r, v, bl), 1.5)
                        x1 = dx + (lgEAhh(c, b).X * Coef)
                        y1 = Ybi - (dy + (lgEAhh(c, b).Y * Coef))
                        x2 = dx + (lgEAhh(c, b + 1).X * Coef)
                        y2 = Ybi - (dy + (lgEAhh(c, b + 1).Y * Coef))
                        PointG = New PointF(x1, y1)
                        PointD = New PointF(x2, y2)
                        Gr.DrawLine(PenG, PointG, PointD)
                        PenG.Dispose()
                    End If
                Next b
            Next c
            For c = 1 To NbHeures
                lgH = Len(NHH(c).Heure)
                ' Hour numbers use a smaller shift than the red hour labels, 3 pixels per
                ' character, so "10" starts 6 pixels left of its anchor NHH(c).
                pos1 = -3 * lgH
                HrX = dx + (NHH(c).x * Coef)
                HrY = Ybi - (dy + (NHH(c).y * Coef))
                Gr.DrawString(NHH(c).Heure, Fnt10, Brushes.White, New PointF(HrX + pos1, HrY))
            Next c
            ' Exactly one of the three tests matches a real Longitude. A non-zero magnitude up to
            ' 0.17453292519943278 selects the universal-time caption, while zero or anything
            ' larger selects the local-mean-time caption. If Longitude is NaN, no test matches and
            ' the previous text stays.
            If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then lblCadranType.Text = "Heures en temps universel"
            If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then lblCadranType.Text = "Heures moyennes locales"
            If Math.Abs(Longitude) > 0.17453292519943278 Then lblCadranType.Text = "Heures moyennes locales"
            ' Centres the label on the form, not on the picture, because Size is the form's size.
            ' With a form 800 pixels wide and a preferred label width of 200, the left edge goes
            ' to 400 - 100 = 300. This runs after the text is set, so the width matches the new
            ' caption.
            lblCadranType.Left = (CInt(Size.Width / 2) - (lblCadranType.PreferredWidth / 2))
            lblCadranType.ForeColor = Color.Lime
            lblCadranType.Enabled = True ' activation de lblCadranType
            lblCadranType.Visible = True ' visibilité de lblCadranType
        End If
        ' This block and the flagEAT block mirror each other. In the north, flagHPT draws the
        ' LgHPhh rows and flagEAT the lgEAhh rows; in the south they swap. If both hemisphere
        ' flags are set, each block draws both families.
        If flagHPT Then '*******************Dessin des plages Hiver et Printemps
            For c = 1 To NbHeures
                If FlagHemiNord Then
                    For b = 1 To 47  '*** Dessin des Lignes Hiver et Printemps
                        If LgHPhh(c, b).Y <> 0 And LgHPhh(c, b + 1).Y <> 0 Then
                            r = LgHPhh(c, b).R
                            v = LgHPhh(c, b).V
                            bl = LgHPhh(c, b).B
                            PenW = New Pen(Color.FromArgb(r, v, bl), 1)
                            x1 = dx + (LgHPhh(c, b).X * Coef)
                            y1 = Ybi - (dy + (LgHPhh(c, b).Y * Coef))
                            x2 = dx + (LgHPhh(c, b + 1).X * Coef)
                            y2 = Ybi - (dy + (LgHPhh(c, b + 1).Y * Coef))
                            PointG = New PointF(x1, y1)
                            PointD = New PointF(x2, y2)
                            Gr.DrawLine(PenW, PointG, PointD)
                            PenW.Dispose()
                        End If
                    Next b
                End If
                ' In the south, this block draws the lgEAhh rows. They keep their own limit of 48
                ' even though they are drawn under the Hiver et Printemps flag.
                If FlagHemiSud Then '*** Dessin des Lignes Eté et Automne
                    For b = 1 To 48
                        If lgEAhh(c, b).Y <> 0 And lgEAhh(c, b + 1).Y <> 0 Then
                            r = lgEAhh(c, b).R
                            v = lgEAhh(c, b).V
                            bl = lgEAhh(c, b).B
                            PenG = New Pen(Color.FromArgb(r, v, bl), 1)
                            x1 = dx + (lgEAhh(c, b).X * Coef)
                            y1 = Ybi - (dy + (lgEAhh(c, b).Y * Coef))
                            x2 = dx + (lgEAhh(c, b + 1).X * Coef)
                            y2 = Ybi - (dy + (lgEAhh(c, b + 1).Y * Coef))
                            PointG = New PointF(x1, y1)
                            PointD = New PointF(x2, y2)
                            Gr.DrawLine(PenG, PointG, PointD)
                            PenG.Dispose()
                        End If
                    Next b
                End If
            Next c
            ' The same NHH labels are drawn again here, so if flagAnT was also set they are
            ' painted twice at the same spot.
            For c = 1 To NbHeures
                lgH = Len(NHH(c).Heure)
                pos1 = -3 * lgH
                HrX = dx + (NHH(c).x * Coef)
                HrY = Ybi - (dy + (NHH(c).y * Coef))
                Gr.DrawString(NHH(c).Heure, Fnt10, Brushes.White, New PointF(HrX + pos1, HrY))
            Next c
            ' The caption follows the same Longitude rule, with the season prefixed. The blocks
            ' run in order, so when several of flagAnT, flagHPT and flagEAT are set, the caption
            ' from the last one wins.
            If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then lblCadranType.Text = "Hiver et printemps _ Heures en temps universel"
            If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then lblCadranType.Text = "Hiver et printemps _ Heures moyennes locales"
            If Math.Abs(Longitude) > 0.17453292519943278 Then lblCadranType.Text = "Hiver et printemps _ Heures moyennes locales"
            ' Seasonal captions are centred like the flagAnT one, then moved right by 10 * FEHP
            ' pixels.
            lblCadranType.Left = (CInt(Size.Width / 2) - (lblCadranType.PreferredWidth / 2)) + (10 * FEHP)
            lblCadranType.ForeColor = Color.Lime
            lblCadranType.Enabled = True ' activation de lblCadranType
            lblCadranType.Visible = True ' visibilité de lblCadranType
        End If
        ' This block is the flagHPT block with the two families exchanged between the hemisphere
        ' tests. lgEAhh still runs to b = 48 and LgHPhh to 47.
        If flagEAT Then '*******************Dessin des plages Eté et Automne
            For c = 1 To NbHeures
                If FlagHemiNord Then
                    For b = 1 To 48  '*** Dessin des Lignes Eté et Automne
                        If lgEAhh(c, b).Y <> 0 And lgEAhh(c, b + 1).Y <> 0 Then
                            r = lgEAhh(c, b).R
                            v = lgEAhh(c, b).V
                            bl = lgEAhh(c, b).B
                            PenG = New Pen(Color.FromArgb(r, v, bl), 1)
                            x1 = dx + (lgEAhh(c, b).X * Coef)
                            y1 = Ybi - (dy + (lgEAhh(c, b).Y * Coef))
                            x2 = dx + (lgEAhh(c, b + 1).X * Coef)
                            y2 = Ybi - (dy + (lgEAhh(c, b + 1).Y * Coef))
                            PointG = New PointF(x1, y1)
                            PointD = New PointF(x2, y2)
                            Gr.DrawLine(PenG, PointG, PointD)
                            PenG.Dispose()
                        End If
                    Next b
                End If
                If FlagHemiSud Then '*** Dessin des Lignes Hiver et Printemps
                    For b = 1 To 47
                        If LgHPhh(c, b).Y <> 0 And LgHPhh(c, b + 1).Y <> 0 Then
                            r = LgHPhh(c, b).R
                            v = LgHPhh(c, b).V
                            bl = LgHPhh(c, b).B
                            PenW = New Pen(Color.FromArgb(r, v, bl), 1)
                            x1 = dx + (LgHPhh(c, b).X * Coef)
                            y1 = Ybi - (dy + (LgHPhh(c, b).Y * Coef))
                            x2 = dx + (LgHPhh(c, b + 1).X * Coef)
                            y2 = Ybi - (dy + (LgHPhh(c, b + 1).Y * Coef))
                            PointG = New PointF(x1, y1)
                            PointD = New PointF(x2, y2)
                            Gr.DrawLine(PenW, PointG, PointD)
                            PenW.Dispose()
                        End If
                    Next b
                End If
            Next c
            For c = 1 To NbHeures
                lgH = Len(NHH(c).Heure)
                pos1 = -3 * lgH
                HrX = dx + (NHH(c).x * Coef)
                HrY = Ybi - (dy + (NHH(c).y * Coef))
                Gr.DrawString(NHH(c).Heure, Fnt10, Brushes.White, New PointF(HrX + pos1, HrY))
            Next c
            If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then lblCadranType.Text = "Eté et automne _ Heures en temps universel"
            If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then lblCadranType.Text = "Eté et automne _ Heures moyennes locales"
            If Math.Abs(Longitude) > 0.17453292519943278 Then lblCadranType.Text = "Eté et automne _ Heures moyennes locales"
            lblCadranType.Left = (CInt(Size.Width / 2) - (lblCadranType.PreferredWidth / 2)) + (10 * FEHP)
            lblCadranType.ForeColor = Color.Lime
            lblCadranType.Enabled = True ' activation de lblCadranType
            lblCadranType.Visible = True ' visibilité de lblCadranType
        End If
        ' The second set repeats the three time-line blocks on the arrays suffixed 2, using
        ' NbHeures2 as the hour count. It runs after the first set, so its curves lie on top and
        ' its caption replaces any set above.
        If flagDessin2Plages Or (flagSeptentrional Or flagAustral) Then
            If flagAnT Then
                For c = 1 To NbHeures2 '*** Dessin des Lignes de Temps Vertcal HP
                    For b = 1 To 47
                        ' As in the first set, a zero Y in either slot skips the segment. The
                        ' LgHPhh2 rows need 48 slots and the lgEAhh2 rows 49.
                        If LgHPhh2(c, b).Y <> 0 And LgHPhh2(c, b + 1).Y <> 0 Then
                            r = LgHPhh2(c, b).R
                            v = LgHPhh2(c, b).V
                            bl = LgHPhh2(c, b).B
                            PenW = New Pen(Color.FromArgb(r, v, bl), 1.5)
                            x1 = dx + (LgHPhh2(c, b).X * Coef)
                            y1 = Ybi - (dy + (LgHPhh2(c, b).Y * Coef))
                            x2 = dx + (LgHPhh2(c, b + 1).X * Coef)
                            y2 = Ybi - (dy + (LgHPhh2(c, b + 1).Y * Coef))
                            PointG = New PointF(x1, y1)
                            PointD = New PointF(x2, y2)
                            Gr.DrawLine(PenW, PointG, PointD)
                            PenW.Dispose()
                        End If
                    Next b
                Next c
                For c = 1 To NbHeures2 '*** Dessin des Lignes de Temps Vertcal EA
                    For b = 1 To 48
                        If lgEAhh2(c, b).Y <> 0 And lgEAhh2(c, b + 1).Y <> 0 Then
                            r = lgEAhh2(c, b).R
                            v = lgEAhh2(c, b).V
                            bl = lgEAhh2(c, b).B
                            PenG = New Pen(Color.FromArgb(r, v, bl), 1.5)
                            x1 = dx + (lgEAhh2(c, b).X * Coef)
                            y1 = Ybi - (dy + (lgEAhh2(c, b).Y * Coef))
                            x2 = dx + (lgEAhh2(c, b + 1).X * Coef)
                            y2 = Ybi - (dy + (lgEAhh2(c, b + 1).Y * Coef))
                            PointG = New PointF(x1, y1)
                            PointD = New PointF(x2, y2)
                            Gr.DrawLine(PenG, PointG, PointD)
                            PenG.Dispose()
                        End If
                    Next b
                Next c
                ' Labels for the second set come from NHH2 and use the same 3-pixels-per-character
                ' shift.
                For c = 1 To NbHeures2
                    lgH = Len(NHH2(c).Heure)
                    pos1 = -3 * lgH
                    HrX = dx + (NHH2(c).x * Coef)
                    HrY = Ybi - (dy + (NHH2(c).y * Coef))
                    Gr.DrawString(NHH2(c).Heure, Fnt10, Brushes.White, New PointF(HrX + pos1, HrY))
                Next c
                If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then lblCadranType.Text = "Heures en temps universel"
                If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then lblCadranType.Text = "Heures moyennes locales"
                If Math.Abs(Longitude) > 0.17453292519943278 Then lblCadranType.Text = "Heures moyennes locales"
                ' The flagAnT caption of the second set is centred with no FEHP term, like its
                ' counterpart in the first set.
                lblCadranType.Left = (CInt(Size.Width / 2) - (lblCadranType.PreferredWidth / 2))
                lblCadranType.ForeColor = Color.Lime
                lblCadranType.Enabled = True ' activation de lblCadranType
                lblCadranType.Visible = True ' visibilité de lblCadranType
            End If
            ' In the north this draws LgHPhh2, and in the south lgEAhh2, mirroring the flagEAT
            ' block that follows.
            If flagHPT Then '*******************Dessin des plages Hiver et Printemps
                For c = 1 To NbHeures2
                    If FlagHemiNord Then
                        For b = 1 To 47  '*** Dessin des Lignes Hiver et Printemps
                            If LgHPhh2(c, b).Y <> 0 And LgHPhh2(c, b + 1).Y <> 0 Then
                                r = LgHPhh2(c, b).R
                                v = LgHPhh2(c, b).V
                                bl = LgHPhh2(c, b).B
                                PenW = New Pen(Color.FromArgb(r, v, bl), 1)
                                x1 = dx + (LgHPhh2(c, b).X * Coef)
                                y1 = Ybi - (dy + (LgHPhh2(c, b).Y * Coef))
                                x2 = dx + (LgHPhh2(c, b + 1).X * Coef)
                                y2 = Ybi - (dy + (LgHPhh2(c, b + 1).Y * Coef))
                                PointG = New PointF(x1, y1)
                                PointD = New PointF(x2, y2)
                                Gr.DrawLine(PenW, PointG, PointD)
                                PenW.Dispose()
                            End If
                        Next b
                    End If
                    If FlagHemiSud Then '*** Dessin des Lignes Eté et Automne
                        For b = 1 To 48
                            If lgEAhh2(c, b).Y <> 0 And lgEAhh2(c, b + 1).Y <> 0 Then
                                r = lgEAhh2(c, b).R
                                v = lgEAhh2(c, b).V
                                bl = lgEAhh2(c, b).B
                                PenG = New Pen(Color.FromArgb(r, v, bl), 1)
                                x1 = dx + (lgEAhh2(c, b).X * Coef)
                                y1 = Ybi - (dy + (lgEAhh2(c, b).Y * Coef))
                                x2 = dx + (lgEAhh2(c, b + 1).X * Coef)
                                y2 = Ybi - (dy + (lgEAhh2(c, b + 1).Y * Coef))
                                PointG = New PointF(x1, y1)
                                PointD = New PointF(x2, y2)
                                Gr.DrawLine(PenG, PointG, PointD)
                                PenG.Dispose()
                            End If
                        Next b
                    End If
                Next c
                For c = 1 To NbHeures2
                    lgH = Len(NHH2(c).Heure)
                    pos1 = -3 * lgH
                    HrX = dx + (NHH2(c).x * Coef)
                    HrY = Ybi - (dy + (NHH2(c).y * Coef))
                    Gr.DrawString(NHH2(c).Heure, Fnt10, Brushes.White, New PointF(HrX + pos1, HrY))
                Next c
                If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then lblCadranType.Text = "Hiver et printemps _ Heures en temps universel"
                If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then lblCadranType.Text = "Hiver et printemps _ Heures moyennes locales"
                If Math.Abs(Longitude) > 0.17453292519943278 Then lblCadranType.Text = "Hiver et printemps _ Heures moyennes locales"
                ' Whichever seasonal block of the second set runs last sets the final caption and
                ' its offset position.
                lblCadranType.Left = (CInt(Size.Width / 2) - (lblCadranType.PreferredWidth / 2)) + (10 * FEHP)
                lblCadranType.ForeColor = Color.Lime
                lblCadranType.Enabled = True ' activation de lblCadranType
                lblCadranType.Visible = True ' visibilité de lblCadranType
            End If
            If flagEAT Then '*******************Dessin des plages Eté et Automne
                For c = 1 To NbHeures2
                    If FlagHemiNord Then
                        For b = 1 To 48  '*** Dessin des Lignes Eté et Automne
                            If lgEAhh2(c, b).Y <> 0 And lgEAhh2(c, b + 1).Y <> 0 Then
                                r = lgEAhh2(c, b).R
                                v = lgEAhh2(c, b).V
                                bl = lgEAhh2(c, b).B
                                PenG = New Pen(Color.FromArgb(r, v, bl), 1)
                                x1 = dx + (lgEAhh2(c, b).X * Coef)
                                y1 = Ybi - (dy + (lgEAhh2(c, b).Y * Coef))
                                x2 = dx + (lgEAhh2(c, b + 1).X * Coef)
                                y2 = Ybi - (dy + (lgEAhh2(c, b + 1).Y * Coef))
                                PointG = New PointF(x1, y1)
                                PointD = New PointF(x2, y2)
                                Gr.DrawLine(PenG, PointG, PointD)
                                PenG.Dispose()
                            End If
                        Next b
                    End If
                    If FlagHemiSud Then '*** Dessin des Lignes Hiver et Printemps
                        For b = 1 To 47
                            If LgHPhh2(c, b).Y <> 0 And LgHPhh2(c, b + 1).Y <> 0 Then
                                r = LgHPhh2(c, b).R
                                v = LgHPhh2(c, b).V
                                bl = LgHPhh2(c, b).B
                                PenW = New Pen(Color.FromArgb(r, v, bl), 1)
                                x1 = dx + (LgHPhh2(c, b).X * Coef)
                                y1 = Ybi - (dy + (LgHPhh2(c, b).Y * Coef))
                                x2 = dx + (LgHPhh2(c, b + 1).X * Coef)
                                y2 = Ybi - (dy + (LgHPhh2(c, b + 1).Y * Coef))
                                PointG = New PointF(x1, y1)
                                PointD = New PointF(x2, y2)
                                Gr.DrawLine(PenW, PointG, PointD)
                                PenW.Dispose()
                            End If
                        Next b
                    End If
                Next c
                For c = 1 To NbHeures2
                    lgH = Len(NHH2(c).Heure)
                    pos1 = -3 * lgH
                    HrX = dx + (NHH2(c).x * Coef)
                    HrY = Ybi - (dy + (NHH2(c).y * Coef))
                    Gr.DrawString(NHH2(c).Heure, Fnt10, Brushes.White, New PointF(HrX + pos1, HrY))
                Next c
                If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then lblCadranType.Text = "Eté et automne _ Heures en temps universel"
                If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then lblCadranType.Text = "Eté et automne _ Heures moyennes locales"
                If Math.Abs(Longitude) > 0.17453292519943278 Then lblCadranType.Text = "Eté et automne _ Heures moyennes locales"
                lblCadranType.Left = (CInt(Size.Width / 2) - (lblCadranType.PreferredWidth / 2)) + (10 * FEHP)
                lblCadranType.ForeColor = Color.Lime
                lblCadranType.Enabled = True ' activation de lblCadranType
                lblCadranType.Visible = True ' visibilité de lblCadranType
            End If
        End If
        ' PenG was created and disposed once per segment in the loops above. It now gets a fresh
        ' lime pen, and that pen is the one disposed after the style loop.
        PenG = New Pen(Color.Lime, 1)
        Dim PenW0 = New Pen(Color.White)
        ' Styles are drawn last, so they sit over every other layer. Each DssSty entry gives a
        ' lime line from point 1 to point 2, with a small white cross marking each end.
        For b = 1 To upDssSty '*****Dessin des styles
            Dim Ci1 = New PointF(dx + (DssSty(b).x1 * Coef), Ybi - (dy + DssSty(b).y1 * Coef))
            Dim Ci2 = New PointF(dx + (DssSty(b).x2 * Coef), Ybi - (dy + DssSty(b).y2 * Coef))
            ' The cross at point 1 runs from 4 pixels before to 5 pixels after the point, both
            ' horizontally and vertically.
            Dim Cig = New PointF(dx + (DssSty(b).x1 * Coef) - 4, Ybi - (dy + DssSty(b).y1 * Coef))
            Dim Cid = New PointF(dx + (DssSty(b).x1 * Coef) + 5, Ybi - (dy + DssSty(b).y1 * Coef))
            Dim Cih = New PointF(dx + (DssSty(b).x1 * Coef), Ybi - (dy + DssSty(b).y1 * Coef) - 4)
            Dim Cib = New PointF(dx + (DssSty(b).x1 * Coef), Ybi - (dy + DssSty(b).y1 * Coef) + 5)
            ' At point 2, the horizontal bar runs from -4 to +5 pixels and the vertical bar from
            ' -5 to +4.
            Dim Si1 = New PointF(dx + (DssSty(b).x2 * Coef) - 4, Ybi - (dy + DssSty(b).y2 * Coef))
            Dim Si2 = New PointF(dx + (DssSty(b).x2 * Coef) + 5, Ybi - (dy + DssSty(b).y2 * Coef))
            Dim Sih = New PointF(dx + (DssSty(b).x2 * Coef), Ybi - (dy + DssSty(b).y2 * Coef) - 5)
            Dim Sib = New PointF(dx + (DssSty(b).x2 * Coef), Ybi - (dy + DssSty(b).y2 * Coef) + 4)
            Gr.DrawLine(PenG, Ci1, Ci2)
            Gr.DrawLine(PenW0, Cig, Cid)
            Gr.DrawLine(PenW0, Cih, Cib)
            Gr.DrawLine(PenW0, Si1, Si2)
            Gr.DrawLine(PenW0, Sih, Sib)
            ' Ce is drawn with its top-left corner on point 1, right over the cross there.
            Gr.DrawString(DssSty(b).Ce, Fnt10, Brushes.White, New PointF(dx + (DssSty(b).x1 * Coef), Ybi - (dy + (DssSty(b).y1 * Coef))))
            ' Sd is raised 15 pixels above point 2 so that the 10-point text sits above that end's
            ' cross.
            Gr.DrawString(DssSty(b).Sd, Fnt10, Brushes.White, New PointF(dx + (DssSty(b).x2 * Coef), Ybi - (dy + (DssSty(b).y2 * Coef)) - 15))
        Next b
        PenG.Dispose()
        PenW0.Dispose()
        ' Both fonts serve every label in the method and are disposed only here, after the last
        ' DrawString.
        Fnt10.Dispose()
        Fnt12.Dispose()
    End Sub
End Class
