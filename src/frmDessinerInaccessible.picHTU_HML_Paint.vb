' Paints a dial drawing into the picHTU_HML picture box from segment and point arrays filled
' outside this handler, mapping every model coordinate to pixels with the same rule, X = dx +
' x*Coef and Y = Ybi - (dy + y*Coef), so those shared values and arrays must be ready before the
' control repaints. The dial outline, the style line with its two texts and the SD cross are drawn
' unconditionally. The frame, red hour lines, solstice curves and three variants of per-hour
' curves each depend on their own flagHTU_HTM flag, while the hemisphere and morning/evening flags
' choose which curve array and which label offset are used. Each curve variant also writes the
' caption of lblCadranType, so when several are enabled the last enabled block sets the caption.
' Drawing order sets layering: later items paint over earlier ones, and the print menu item is
' enabled at the end of each paint.
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    Private Sub picHTU_HML_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles picHTU_HML.Paint
        Dim g As Graphics = e.Graphics
        ' The outline pen is 2 pixels wide, twice the width of every other pen here, and is
        ' disposed as soon as the outline loop ends.
        Dim Pen1 As New Pen(Color.White, 2)
        Dim I, J, K, Dec, Sft As Integer
        Dim X1, Y1, X2, Y2 As Single
        Dim R, V, B As Integer
        Dim Pen2 As Pen

        ' Tracé du cadran
        For J = 0 To upDssTB
            ' Model Y grows upward but screen Y grows downward, so the value is subtracted from
            ' Ybi; with dx=100, dy=50, Coef=2, Ybi=400, the model point (10,10) lands at pixel
            ' (120, 330).
            Dim point_d As New PointF(dx + DssTB(J).x1 * Coef, Ybi - (dy + DssTB(J).y1 * Coef))
            Dim point_h As New PointF(dx + DssTB(J).x2 * Coef, Ybi - (dy + DssTB(J).y2 * Coef))
            g.DrawLine(Pen1, point_d, point_h)
        Next J
        Pen1.Dispose()
        ' Tracé du cadre apres la rotation
        ' --------------------------------
        If flagHTU_HTMCadre Then
            Dim penCad As New Pen(Color.Gray, 1)
            ' The frame is a fixed five segments, so DssCad must hold indices 0 through 4 whenever
            ' this flag is on.
            For J = 0 To 4
                Dim point_d As New PointF(dx + DssCad(J).x1 * Coef, Ybi - (dy + DssCad(J).y1 * Coef))
                Dim point_h As New PointF(dx + DssCad(J).x2 * Coef, Ybi - (dy + DssCad(J).y2 * Coef))
                g.DrawLine(penCad, point_d, point_h)
            Next J
            penCad.Dispose()
        End If
        ' Tracé des lignes horaires
        If flagHTU_HTMDroitesHoraires Then
            Dim Pen3 As New Pen(Color.Red, 1)
            For J = 0 To upHeureXY
                ' Labels are pulled left by 7 pixels per character so the text ends near its
                ' anchor; a three-character label such as "10h" gives Sft = -21.
                Dec = Len(HeureXY(J).Heure)
                Sft = -7 * Dec
                X1 = dx + HeureXY(J).x1 * Coef
                Y1 = Ybi - (dy + HeureXY(J).y1 * Coef)
                X2 = dx + HeureXY(J).x2 * Coef
                Y2 = Ybi - (dy + HeureXY(J).y2 * Coef)
                ' HrX and HrY are not locals, so this handler overwrites their shared values on
                ' every paint.
                HrX = dx + HeureXY(J).x3 * Coef
                HrY = Ybi - (dy + HeureXY(J).y3 * Coef)
                Dim point_d As New PointF(X1, Y1)
                Dim point_h As New PointF(X2, Y2)
                ' Once this statement has run, any runtime error in the rest of this handler, in
                ' later blocks too, is skipped and execution resumes with the next statement.
                On Error Resume Next
                g.DrawLine(Pen3, point_d, point_h)
                g.DrawString(HeureXY(J).Heure, policeArial12, Brushes.Red, New PointF(HrX + Sft, HrY))
            Next J
            Pen3.Dispose()
        End If
        ' Tracé des lignes des solstices
        ' ------------------------------
        If flagHTU_HTMSolstices Then
            Dim Pen3 As New Pen(Color.Gray, 1)
            ' Joins consecutive points from TA(0) up to TA(upTA-1) into a polyline; no segment is
            ' drawn when upTA is 1 or less.
            For J = 1 To upTA - 1
                X1 = dx + TA(J - 1).X * Coef
                Y1 = Ybi - (dy + TA(J - 1).Y * Coef)
                X2 = dx + TA(J).X * Coef
                Y2 = Ybi - (dy + TA(J).Y * Coef)
                Dim point_d As New PointF(X1, Y1)
                Dim point_h As New PointF(X2, Y2)
                g.DrawLine(Pen3, point_d, point_h)
            Next J
            ' Same polyline rule for the second solstice curve, TG(0) through TG(upTG-1).
            For J = 1 To upTG - 1
                X1 = dx + TG(J - 1).X * Coef
                Y1 = Ybi - (dy + TG(J - 1).Y * Coef)
                X2 = dx + TG(J).X * Coef
                Y2 = Ybi - (dy + TG(J).Y * Coef)
                Dim point_d As New PointF(X1, Y1)
                Dim point_h As New PointF(X2, Y2)
                g.DrawLine(Pen3, point_d, point_h)
            Next J
            Pen3.Dispose()
        End If
        ' Trace des lhph, sans les temps antérieurs ni les temps posres.terieurs
        ' ---------------------------------------------------------------------
        If flagHTU_HTMDonnéesBrutes Then
            ' Rows 1 to NbHeures hold one curve per hour; column 0 is never read, and J+1 reaches
            ' column 48.
            For I = 1 To NbHeures
                For J = 1 To 47
                    ' A Y of exactly 0 marks a missing point, so a segment is drawn only when both
                    ' ends are present; if point 6 is missing, segments 5-6 and 6-7 are both
                    ' dropped and the curve shows a gap.
                    If LgHPhh(I, J).Y <> 0 And LgHPhh(I, J + 1).Y <> 0 Then
                        R = LgHPhh(I, J).R
                        V = LgHPhh(I, J).V
                        B = LgHPhh(I, J).B
                        ' Each segment takes the color of its starting point, so R, V and B must
                        ' each lie between 0 and 255 or Color.FromArgb throws; the pen is
                        ' recreated and disposed per segment because the color can change from
                        ' point to point.
                        Pen2 = New Pen(Color.FromArgb(R, V, B), 1.5)
                        X1 = dx + LgHPhh(I, J).X * Coef
                        Y1 = Ybi - (dy + LgHPhh(I, J).Y * Coef)
                        X2 = dx + LgHPhh(I, J + 1).X * Coef
                        Y2 = Ybi - (dy + LgHPhh(I, J + 1).Y * Coef)
                        Dim point_d As New PointF(X1, Y1)
                        Dim point_h As New PointF(X2, Y2)
                        g.DrawLine(Pen2, point_d, point_h)
                        Pen2.Dispose()
                    End If
                Next J
            Next I
            ' Trace des lEAphh, sans les temps antérieurs ni les temps posres.terieurs
            ' -----------------------------------------------------------------------
            For I = 1 To NbHeures
                ' This array is walked one column further than LgHPhh, reading up to column 49
                ' through J+1.
                For J = 1 To 48
                    If lgEAhh(I, J).Y <> 0 And lgEAhh(I, J + 1).Y <> 0 Then
                        R = lgEAhh(I, J).R
                        V = lgEAhh(I, J).V
                        B = lgEAhh(I, J).B
                        Pen2 = New Pen(Color.FromArgb(R, V, B), 1.5)
                        X1 = dx + lgEAhh(I, J).X * Coef
                        Y1 = Ybi - (dy + lgEAhh(I, J).Y * Coef)
                        X2 = dx + lgEAhh(I, J + 1).X * Coef
                        Y2 = Ybi - (dy + lgEAhh(I, J + 1).Y * Coef)
                        Dim point_d As New PointF(X1, Y1)
                        Dim point_h As New PointF(X2, Y2)
                        g.DrawLine(Pen2, point_d, point_h)
                        Pen2.Dispose()
                    End If
                Next J
            Next I
            ' Placement des étiquettes horaires
            ' ---------------------------------
            For I = 1 To NbHeures
                ' These conditions are independent, so if flagSud and a hemisphere/period pair are
                ' both true the same label is drawn twice at different offsets.
                If flagSud Then
                    Dec = Len(NHH(I).Heure)
                    ' A -7 per character shift puts the text left of its anchor, while -3 per
                    ' character only nudges it; with a five-character label these give -35 and -15
                    ' pixels.
                    If Déclinaison >= 0 Then Sft = -7 * Dec
                    If Déclinaison < 0 Then Sft = -3 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
                ' Northern morning and southern evening labels go to the left of the point;
                ' northern evening and southern morning labels sit nearly on it.
                If FlagHemiNord And flagMatin Then
                    Dec = Len(NHH(I).Heure)
                    Sft = -7 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
                If FlagHemiSud And flagSoir Then
                    Dec = Len(NHH(I).Heure)
                    Sft = -7 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
                If FlagHemiNord And flagSoir Then
                    Dec = Len(NHH(I).Heure)
                    Sft = -3 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
                If FlagHemiSud And flagMatin Then
                    Dec = Len(NHH(I).Heure)
                    Sft = -3 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
            Next I
            ' Longitude is compared in radians, 10 degrees being about 0.1745; only a nonzero
            ' value within that band gives the universal time caption, while exactly 0 or anything
            ' wider gives the local mean time caption, so one of the three lines always applies.
            If Math.Abs(Longitude) <= 10.0 * JP_Pi / 180.0 And Longitude <> 0 Then lblCadranType.Text = "Heures en temps universel"
            If Math.Abs(Longitude) <= 10.0 * JP_Pi / 180.0 And Longitude = 0 Then lblCadranType.Text = "Heures moyennes locales"
            If Math.Abs(Longitude) > 10.0 * JP_Pi / 180.0 Then lblCadranType.Text = "Heures moyennes locales"
            ' Centers the caption on the form's width using the label's preferred width rather
            ' than its current width, so the new text is measured before placement.
            lblCadranType.Left = CInt(Size.Width / 2) - lblCadranType.PreferredWidth / 2
            lblCadranType.ForeColor = Color.Lime
            lblCadranType.Enabled = True
            lblCadranType.Visible = True
        End If
        ' Same segment rules as the raw-data block but with 1-pixel pens, and only one of the two
        ' curve arrays is drawn per hemisphere.
        If flagHTU_HTMHiverPrintemps Then
            ' Trace des lhph des HIVER et PRINTEMPS, sans les temps antérieurs ni les temps posres.terieurs
            ' ------------------------------------------------------------------------------------------
            For I = 1 To NbHeures
                ' In the northern hemisphere this season uses LgHPhh; in the southern hemisphere
                ' it switches to lgEAhh, the reverse of the summer/autumn block below.
                If FlagHemiNord Then
                    For J = 1 To 47
                        If LgHPhh(I, J).Y <> 0 And LgHPhh(I, J + 1).Y <> 0 Then
                            R = LgHPhh(I, J).R
                            V = LgHPhh(I, J).V
                            B = LgHPhh(I, J).B
                            Pen2 = New Pen(Color.FromArgb(R, V, B), 1)
                            X1 = dx + LgHPhh(I, J).X * Coef
                            Y1 = Ybi - (dy + LgHPhh(I, J).Y * Coef)
                            X2 = dx + LgHPhh(I, J + 1).X * Coef
                            Y2 = Ybi - (dy + LgHPhh(I, J + 1).Y * Coef)
                            Dim point_d As New PointF(X1, Y1)
                            Dim point_h As New PointF(X2, Y2)
                            g.DrawLine(Pen2, point_d, point_h)
                            Pen2.Dispose()
                        End If
                    Next J
                End If
                If FlagHemiSud Then
                    For J = 1 To 48
                        If lgEAhh(I, J).Y <> 0 And lgEAhh(I, J + 1).Y <> 0 Then
                            R = lgEAhh(I, J).R
                            V = lgEAhh(I, J).V
                            B = lgEAhh(I, J).B
                            Pen2 = New Pen(Color.FromArgb(R, V, B), 1)
                            X1 = dx + lgEAhh(I, J).X * Coef
                            Y1 = Ybi - (dy + lgEAhh(I, J).Y * Coef)
                            X2 = dx + lgEAhh(I, J + 1).X * Coef
                            Y2 = Ybi - (dy + lgEAhh(I, J + 1).Y * Coef)
                            Dim point_d As New PointF(X1, Y1)
                            Dim point_h As New PointF(X2, Y2)
                            g.DrawLine(Pen2, point_d, point_h)
                            Pen2.Dispose()
                        End If
                    Next J
                End If
            Next I
            ' ----------------------------------------------------
            ' Placement des étiquettes horaires (NHH)
            ' ----------------------------------------------------
            For I = 1 To NbHeures
                ' Label placement repeats the raw-data block exactly, including the chance of a
                ' label being drawn twice.
                If flagSud Then
                    Dec = Len(NHH(I).Heure)
                    If Déclinaison >= 0 Then Sft = -7 * Dec
                    If Déclinaison < 0 Then Sft = -3 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
                If FlagHemiNord And flagMatin Then
                    Dec = Len(NHH(I).Heure)
                    Sft = -7 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
                If FlagHemiSud And flagSoir Then
                    Dec = Len(NHH(I).Heure)
                    Sft = -7 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
                If FlagHemiNord And flagSoir Then
                    Dec = Len(NHH(I).Heure)
                    Sft = -3 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
                If FlagHemiSud And flagMatin Then
                    Dec = Len(NHH(I).Heure)
                    Sft = -3 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
            Next I
            If Math.Abs(Longitude) <= 10.0 * JP_Pi / 180.0 And Longitude <> 0 Then lblCadranType.Text = "Hiver et printemps _ Heures en temps universel"
            If Math.Abs(Longitude) <= 10.0 * JP_Pi / 180.0 And Longitude = 0 Then lblCadranType.Text = "Hiver et printemps _ Heures moyennes locales"
            If Math.Abs(Longitude) > 10.0 * JP_Pi / 180.0 Then lblCadranType.Text = "Hiver et printemps _ Heures moyennes locales"
            ' K is never assigned in this handler, so it keeps its initial value 0 and adds no
            ' offset to the centering.
            lblCadranType.Left = CInt(Size.Width / 2) - lblCadranType.PreferredWidth / 2 + K * 10
            lblCadranType.ForeColor = Color.Lime
            lblCadranType.Enabled = True
            lblCadranType.Visible = True
        End If
        ' Mirrors the winter/spring block with the arrays swapped: northern hemisphere draws
        ' lgEAhh, southern hemisphere draws LgHPhh.
        If flagHTU_HTMEtéAutomne Then
            ' ------------------------------------------------------------------------
            ' Trace des lEAph de l'ETE et L'AUTOMNE sans les temps antérieurs ni posreieurs
            ' ------------------------------------------------------------------------
            For I = 1 To NbHeures
                If FlagHemiNord Then
                    For J = 1 To 48
                        If lgEAhh(I, J).Y <> 0 And lgEAhh(I, J + 1).Y <> 0 Then
                            R = lgEAhh(I, J).R
                            V = lgEAhh(I, J).V
                            B = lgEAhh(I, J).B
                            Pen2 = New Pen(Color.FromArgb(R, V, B), 1)
                            X1 = dx + lgEAhh(I, J).X * Coef
                            Y1 = Ybi - (dy + lgEAhh(I, J).Y * Coef)
                            X2 = dx + lgEAhh(I, J + 1).X * Coef
                            Y2 = Ybi - (dy + lgEAhh(I, J + 1).Y * Coef)
                            Dim point_d As New PointF(X1, Y1)
                            Dim point_h As New PointF(X2, Y2)
                            g.DrawLine(Pen2, point_d, point_h)
                            Pen2.Dispose()
                        End If
                    Next J
                End If
                If FlagHemiSud Then
                    For J = 1 To 47
                        If LgHPhh(I, J).Y <> 0 And LgHPhh(I, J + 1).Y <> 0 Then
                            R = LgHPhh(I, J).R
                            V = LgHPhh(I, J).V
                            B = LgHPhh(I, J).B
                            Pen2 = New Pen(Color.FromArgb(R, V, B), 1)
                            X1 = dx + LgHPhh(I, J).X * Coef
                            Y1 = Ybi - (dy + LgHPhh(I, J).Y * Coef)
                            X2 = dx + LgHPhh(I, J + 1).X * Coef
                            Y2 = Ybi - (dy + LgHPhh(I, J + 1).Y * Coef)
                            Dim point_d As New PointF(X1, Y1)
                            Dim point_h As New PointF(X2, Y2)
                            g.DrawLine(Pen2, point_d, point_h)
                            Pen2.Dispose()
                        End If
                    Next J
                End If
            Next I
            ' ----------------------------------------------------
            ' Placement des étiquettes horaires (NHH)
            ' ----------------------------------------------------
            For I = 1 To NbHeures
                ' Same placement rules as the two label loops above.
                If flagSud Then
                    Dec = Len(NHH(I).Heure)
                    If Déclinaison >= 0 Then Sft = -7 * Dec
                    If Déclinaison < 0 Then Sft = -3 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
                If FlagHemiNord And flagMatin Then
                    Dec = Len(NHH(I).Heure)
                    Sft = -7 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
                If FlagHemiSud And flagSoir Then
                    Dec = Len(NHH(I).Heure)
                    Sft = -7 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
                If FlagHemiNord And flagSoir Then
                    Dec = Len(NHH(I).Heure)
                    Sft = -3 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
                If FlagHemiSud And flagMatin Then
                    Dec = Len(NHH(I).Heure)
                    Sft = -3 * Dec
                    HrX = dx + NHH(I).x * Coef
                    HrY = Ybi - (dy + NHH(I).y * Coef)
                    g.DrawString(NHH(I).Heure, policeArial10, Brushes.White, New PointF(HrX + Sft, HrY))
                End If
            Next I
            ' Same longitude test as before; since this block comes last, its caption replaces any
            ' set by the earlier blocks when their flags are also on.
            If Math.Abs(Longitude) <= 10.0 * JP_Pi / 180.0 And Longitude <> 0 Then lblCadranType.Text = "Eté et automne _ Heures en temps universel"
            If Math.Abs(Longitude) <= 10.0 * JP_Pi / 180.0 And Longitude = 0 Then lblCadranType.Text = "Eté et automne _ Heures moyennes locales"
            If Math.Abs(Longitude) > 10.0 * JP_Pi / 180.0 Then lblCadranType.Text = "Eté et automne _ Heures moyennes locales"
            lblCadranType.Left = CInt(Size.Width / 2) - lblCadranType.PreferredWidth / 2 + K * 10
            lblCadranType.ForeColor = Color.Lime
            lblCadranType.Enabled = True
            lblCadranType.Visible = True
        End If
        '' ------------------------
        '' Trace des DssSty
        '' ------------------------
        Dim PenSty As New Pen(Color.Lime, 1)
        ' The style is one segment between the x1,y1 points of DssSty(0) and DssSty(1); entries 2
        ' and 3 supply only a text anchor and a string each.
        Dim ptA1 As New PointF(dx + DssSty(0).x1 * Coef, Ybi - (dy + DssSty(0).y1 * Coef))
        Dim ptA2 As New PointF(dx + DssSty(1).x1 * Coef, Ybi - (dy + DssSty(1).y1 * Coef))
        g.DrawLine(PenSty, ptA1, ptA2)
        ' Su is read from entry 2 and No from entry 3, each drawn at that entry's own x1,y1
        ' position.
        g.DrawString(DssSty(2).Su, policeArial11, Brushes.Lime, New PointF(dx + DssSty(2).x1 * Coef, Ybi - (dy + DssSty(2).y1 * Coef)))
        g.DrawString(DssSty(3).No, policeArial11, Brushes.Lime, New PointF(dx + DssSty(3).x1 * Coef, Ybi - (dy + DssSty(3).y1 * Coef)))
        ' ----------------------------------------------------------
        ' Trace de la croix du sud de la Terre
        ' ----------------------------------------------------------
        Dim PenSD As New Pen(Color.White)
        ' The cross arms are added after scaling, so they stay 8 pixels long whatever Coef is; the
        ' SD text sits 15 pixels above the center.
        Dim ptSD1 As New PointF(dx + XSdC * Coef - 8, Ybi - (dy + YSdC * Coef))
        Dim ptSD2 As New PointF(dx + XSdC * Coef + 8, Ybi - (dy + YSdC * Coef))
        Dim ptSD3 As New PointF(dx + XSdC * Coef, Ybi - (dy + YSdC * Coef) - 8)
        Dim ptSD4 As New PointF(dx + XSdC * Coef, Ybi - (dy + YSdC * Coef) + 8)
        g.DrawLine(PenSD, ptSD1, ptSD2)
        g.DrawLine(PenSD, ptSD3, ptSD4)
        g.DrawString("SD", policeArial10, Brushes.White, New PointF(dx + XSdC * Coef, Ybi - (dy + YSdC * Coef) - 15))
        ' Enabling the print item here means it only becomes usable once the picture box has
        ' painted at least once.
        mnuImprimeEpure.Enabled = True
        PenSty.Dispose()
        PenSD.Dispose()
    End Sub
End Class
