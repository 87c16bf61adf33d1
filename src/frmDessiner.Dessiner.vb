Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paints the raw dial in the layers of its print twin, from bottom to top: protractor guides,
    ''' meridian, declination circles, pastilles or curves, hour lines, temporary, Babylonian and
    ''' Italian hours, mean-time meridian, legal hours, anniversary marks, annual curves, table and
    ''' style. Every model point maps to x = dx + X*Coef, y = Ybi - (dy + Y*Coef), with the values
    ''' CadranBrutParamètres sets. What prints in black is drawn in white on the black box.
    ''' </summary>
    Private Sub picBase_Paint(sender As Object, e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim h As Integer

        If flagDéclinaisonFait = True Then
            'Lignes guide du rapporteur tous les 15°
            If flagBaRapporteur = False Then
                Dim Gris As New Pen(Color.Gray, 1)
                For h = 0 To upDRap
                    g.DrawLine(Gris, PtE(DRap(h).x1, DRap(h).y1), PtE(DRap(h).x2, DRap(h).y2))
                Next h
            End If
            'Distanceur méridien
            If flagBaMéridien = False Then TracerMéridien(g, YcadMax, YcadMin, 15)
            DessinerDéclinaisons(g, flagDessin2Plages)
            ' As in picBaseinaccessible_Paint, from the hour lines on a failing statement is skipped.
            On Error Resume Next
            DessinerHeuresSolaires(g)
        End If

        DessinerHeuresParticulières(g)

        'Méridienne TM
        If flagMéridienneTMFait = True And FlagEffacerMéridienneTM = False Then
            DessinerMéridienneTM(g, MHP, upMHP, MEA, upMEA, 1.5)
            DessinerDatesMéridienne(g)
            'Mérid de Greenwich
            If frmParamCadran.optHeureGreenwich.Checked = True Then flagBaMéridien = False
            If flagBaMéridien = False Then TracerMéridien(g, YcadMax, YcadMin, 15)
        End If

        'Heures légales: with FlagEffacerHeureLégale set both half-years are drawn, otherwise each
        'one whose flag is set.
        If flagHeuresLégalesFait = True Then
            If FlagEffacerHeureLégale = True Or flagLégalHiverPrintemps = True Then
                For h = 1 To upLgHP - 1
                    TracerSegment(g, LgHP(h), LgHP(h + 1), 1.5)
                Next h
                DessinerCerclesLégaux(g, DCHlegHP)
            End If
            If FlagEffacerHeureLégale = True Or flagLégalEtéAutomne = True Then
                For h = 1 To upLgEA - 1
                    TracerSegment(g, lgEA(h), lgEA(h + 1), 1.5)
                Next h
                DessinerCerclesLégaux(g, DCHlegEA)
            End If
        End If

        DessinerAnniversaire(g)

        'Chenillards annuels, heures polaires et équatoriales, puis ceux de la 2e plage
        DessinerChenillards(g, LgHPbr, lgEAbr, NbHeures)
        If flagDessin2Plages = True Or flagSeptentrional = True Or flagAustral = True Then
            DessinerChenillards(g, LgHPbr2, lgEAbr2, NbHeures2)
        End If

        'Dessin de la table à l'échelle
        If flagTableOK = True And flagTableDessin = True Then
            Dim Gris2 As New Pen(Color.Gray, 2)
            For h = 1 To upDssTabH
                g.DrawLine(Gris2, PtE(DssTabH(h).x1, DssTabH(h).y1), PtE(DssTabH(h).x2, DssTabH(h).y2))
            Next h
        End If

        DessinerStyle(g)
        Légende("Données brutes", Color.White)

    End Sub

    ''' <summary>
    ''' Paints the focus on the mean-time meridian, adapted from picMéridienne_Paint of
    ''' frmDessinerInaccessible with the layers of pd_ImprimeMéridiennePortrait: the dial as on
    ''' picBase, or, with flagDesMinutes, the minute lines, their labels and the half-minute
    ''' curves; then the meridian drawn 3 px wide with its dates. MéridienneParamètres sets the
    ''' mapping.
    ''' </summary>
    Private Sub picméridienne_paint(sender As Object, e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim j As Integer
        Dim P As PointF
        Dim Crayon As Pen

        If flagDéclinaisonFait = True Then
            If flagBaMéridien = False Then TracerMéridien(g, YcadMax, YcadMin, 0)
            If flagDesMinutes = False Then
                DessinerDéclinaisons(g, False)
                On Error Resume Next
                DessinerHeuresSolaires(g)
            End If
        End If

        If flagDesMinutes = True Then
            'Lignes des minutes au méridien: ep 1, 2 and 3 are grey 0.5, 2 and 3 px, ep 0 the white
            'grid; any other value draws nothing.
            For j = 1 To upLgMM
                Crayon = Nothing
                If LgMinMer(j).ep = 1 Then Crayon = New Pen(Color.Gray, 0.5)
                If LgMinMer(j).ep = 2 Then Crayon = New Pen(Color.Gray, 2)
                If LgMinMer(j).ep = 3 Then Crayon = New Pen(Color.Gray, 3)
                If LgMinMer(j).ep = 0 Then Crayon = New Pen(Color.White, 1)
                If LgMinMer(j).x1 <> 0 And LgMinMer(j).y1 <> 0 And Crayon IsNot Nothing Then
                    g.DrawLine(Crayon, PtE(LgMinMer(j).x1, LgMinMer(j).y1), PtE(LgMinMer(j).x2, LgMinMer(j).y2))
                End If
            Next j
            ' The "M" label shows only in local solar time.
            For j = 1 To upnMM
                P = PtE(nMM(j).x, nMM(j).y)
                If nMM(j).N = "M" Then
                    If frmParamCadran.optHeureLocale.Checked = True Then g.DrawString("M", New Font("Arial", 12), Brushes.Cyan, New PointF(P.X - Len(nMM(j).N) * 9, P.Y))
                Else
                    g.DrawString(nMM(j).N, New Font("Arial", 8), Brushes.Cyan, New PointF(P.X - Len(nMM(j).N) * 4, P.Y))
                End If
            Next j
            'Demi-minutes: points 1 to up - 1 joined, in the colours of the declination curves.
            Dim DMin()() As CTATable = {DMinA, DMinB, DMinC, DMinD, DMinE, DMinF, DMinG}
            Dim upDMin() As Integer = {upDMInA, upDMInB, upDMInC, upDMInD, upDMInE, upDMInF, upDMInG}
            For j = 0 To 6
                TracerCourbe(g, DMin(j), 2, upDMin(j) - 1, New Pen(RampeDécli(j + 2, False), 1))
            Next j
        Else
            DessinerHeuresParticulières(g)
        End If

        If flagMéridienneTMFait = True And FlagEffacerMéridienneTM = False Then
            DessinerMéridienneTM(g, MHP, upMHP, MEA, upMEA, 3)
            DessinerDatesMéridienne(g)
            If frmParamCadran.optHeureGreenwich.Checked = True Then flagBaMéridien = False
            If flagBaMéridien = False Then
                TracerMéridien(g, YcadMax, YcadMin, 0)
                ' The label sits 9 px left of the line and 100 px above YMMin.
                P = PtE(xCe, YMMin)
                g.DrawString("M", New Font("Arial", 12), Brushes.DodgerBlue, New PointF(P.X - 9, P.Y - 100))
            End If
        End If

        If flagDesMinutes = False Then DessinerAnniversaire(g)
        Légende("Focus sur la méridienne de temps moyen", Color.Aquamarine)

    End Sub

    ''' <summary>
    ''' Paints the focus on the legal (or universal) hour in the layers of
    ''' pd_ImprimeHeureMoyenneLocalePortrait: the dial as on picBase, the temporary, Babylonian and
    ''' Italian hours, then with flagFocusLégal the legal curves 3 px wide with their dates, and the
    ''' anniversary marks. FocusParamètresLégale sets the mapping.
    ''' </summary>
    Private Sub picFocus_Paint(sender As Object, e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim i As Integer
        Dim Titre As String = ""

        If flagDéclinaisonFait = True Then
            If flagBaMéridien = False Then TracerMéridien(g, YcadMax, YcadMin, 0)
            If flagDesMinutes = False Then
                DessinerDéclinaisons(g, False)
                DessinerHeuresSolaires(g)
            End If
        End If

        DessinerHeuresParticulières(g)

        ' With no half-year chosen, both curves are drawn and each date is placed after its mp.
        If flagFocusLégal = True Then
            Dim Aucune As Boolean = flagLégalHiverPrintemps = False And flagLégalEtéAutomne = False
            If Aucune Or flagLégalHiverPrintemps = True Then
                For i = 1 To upLgHP - 1
                    TracerSegment(g, LgHP(i), LgHP(i + 1), 3)
                Next i
            End If
            If Aucune Or flagLégalEtéAutomne = True Then
                For i = 1 To upLgEA - 1
                    TracerSegment(g, lgEA(i), lgEA(i + 1), 3)
                Next i
            End If
            If Aucune Or flagLégalHiverPrintemps = True Then DessinerDatesLégales(g, DCHlegHP, Aucune)
            If Aucune Or flagLégalEtéAutomne = True Then DessinerDatesLégales(g, DCHlegEA, Aucune)
            If flagLégalHiverPrintemps = True Then Titre = "Hiver et printemps _ "
            If flagLégalEtéAutomne = True Then Titre = "Eté et automne _ "
        End If

        DessinerAnniversaire(g)

        ' Universal time only for a nonzero longitude of at most 10°, as the menu captions.
        If Math.Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
            Titre = Titre & "Heure en Temps Universel:  "
        Else
            Titre = Titre & "Heure moyenne locale:  "
        End If
        Légende(Titre & HLégaleDemandée, Color.DodgerBlue)

    End Sub

    ''' <summary>Maps a model point to the picture: x = dx + X*Coef, y = Ybi - (dy + Y*Coef).</summary>
    Private Function PtE(X As Single, Y As Single) As PointF
        Return New PointF(dx + X * Coef, Ybi - (dy + Y * Coef))
    End Function

    ''' <summary>
    ''' Colour of declination column k (2 to 8): blue to red in the north, red to blue in the
    ''' south, where pastilles take the northern colours in reverse order. Another column, or
    ''' neither hemisphere flag, gives no colour.
    ''' </summary>
    Private Function RampeDécli(k As Integer, Pastille As Boolean) As Color
        Dim Nord() As Color = {Color.FromArgb(0, 0, 255), Color.FromArgb(59, 175, 255), Color.FromArgb(116, 255, 226),
            Color.FromArgb(168, 255, 173), Color.FromArgb(225, 255, 114), Color.FromArgb(255, 166, 56), Color.FromArgb(255, 0, 0)}
        Dim Sud() As Color = {Color.FromArgb(255, 0, 0), Color.FromArgb(255, 175, 59), Color.FromArgb(226, 255, 116),
            Color.FromArgb(173, 255, 168), Color.FromArgb(114, 255, 225), Color.FromArgb(56, 166, 255), Color.FromArgb(0, 0, 255)}
        If k < 2 Or k > 8 Then Return Color.Empty
        If FlagHemiSud = True And Pastille = True Then Return Nord(8 - k)
        If FlagHemiSud = True Then Return Sud(k - 2)
        If FlagHemiNord = True Then Return Nord(k - 2)
        Return Color.Empty
    End Function

    ''' <summary>Red, or with flagColorVar the colour of column k.</summary>
    Private Function CouleurDécli(k As Integer, Pastille As Boolean) As Color
        If flagColorVar = False Then Return Color.Red
        Return RampeDécli(k, Pastille)
    End Function

    ''' <summary>Joins point n - 1 to point n for n from Premier to Dernier.</summary>
    Private Sub TracerCourbe(g As Graphics, T() As CTA, Premier As Integer, Dernier As Integer, Crayon As Pen)
        Dim n As Integer
        For n = Premier To Dernier
            g.DrawLine(Crayon, PtE(T(n - 1).X, T(n - 1).Y), PtE(T(n).X, T(n).Y))
        Next n
    End Sub

    Private Sub TracerCourbe(g As Graphics, T() As CTATable, Premier As Integer, Dernier As Integer, Crayon As Pen)
        Dim n As Integer
        For n = Premier To Dernier
            g.DrawLine(Crayon, PtE(T(n - 1).X, T(n - 1).Y), PtE(T(n).X, T(n).Y))
        Next n
    End Sub

    ''' <summary>
    ''' Draws one coloured segment, in the colour stored with its first point. A Y of 0 at either
    ''' end marks a missing point and leaves the segment out.
    ''' </summary>
    Private Sub TracerSegment(g As Graphics, A As LégHP, B As LégHP, Épaisseur As Single)
        If A.Y <> 0 And B.Y <> 0 Then g.DrawLine(New Pen(Color.FromArgb(A.R, A.V, A.B), Épaisseur), PtE(A.X, A.Y), PtE(B.X, B.Y))
    End Sub

    Private Sub TracerSegment(g As Graphics, A As LégEA, B As LégEA, Épaisseur As Single)
        If A.Y <> 0 And B.Y <> 0 Then g.DrawLine(New Pen(Color.FromArgb(A.R, A.V, A.B), Épaisseur), PtE(A.X, A.Y), PtE(B.X, B.Y))
    End Sub

    Private Sub TracerSegment(g As Graphics, A As DMHP, B As DMHP, Épaisseur As Single)
        If A.Y <> 0 And B.Y <> 0 Then g.DrawLine(New Pen(Color.FromArgb(A.R, A.V, A.B), Épaisseur), PtE(A.X, A.Y), PtE(B.X, B.Y))
    End Sub

    Private Sub TracerSegment(g As Graphics, A As DMEA, B As DMEA, Épaisseur As Single)
        If A.Y <> 0 And B.Y <> 0 Then g.DrawLine(New Pen(Color.FromArgb(A.R, A.V, A.B), Épaisseur), PtE(A.X, A.Y), PtE(B.X, B.Y))
    End Sub

    ''' <summary>
    ''' The meridian at xCe from Y1 to Y2. With DécalM above 0, an "M" goes 6 px left of the Y2
    ''' end and DécalM px above it.
    ''' </summary>
    Private Sub TracerMéridien(g As Graphics, Y1 As Single, Y2 As Single, DécalM As Single)
        Dim P2 As PointF = PtE(xCe, Y2)
        g.DrawLine(New Pen(Color.DodgerBlue), PtE(xCe, Y1), P2)
        If DécalM > 0 Then g.DrawString("M", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(P2.X - 6, P2.Y - DécalM))
    End Sub

    ''' <summary>
    ''' Declination circles (flagBaCercles False), pastilles (flagPastilles), or the curves TA to TG
    ''' in their place, and TA2 to TG2 for a second range. A circle's point is the corner of its
    ''' box, of side R*Coef; an X of 0 marks an empty slot.
    ''' </summary>
    Private Sub DessinerDéclinaisons(g As Graphics, DeuxPlages As Boolean)
        Dim n, k As Integer
        If flagBaCercles = False Then
            For n = 0 To upDcliXY
                For k = 2 To 8
                    If DcliXY(n, k).X <> 0 Then g.DrawEllipse(New Pen(CouleurDécli(k, False), 1), PtE(DcliXY(n, k).X, DcliXY(n, k).Y).X, PtE(DcliXY(n, k).X, DcliXY(n, k).Y).Y, DcliXY(n, 1).R * Coef, DcliXY(n, 1).R * Coef)
                Next k
            Next n
        End If
        If flagPastilles = True Then
            For n = 0 To upDcliXY
                For k = 2 To 8
                    If DcliXY(n, k).X <> 0 Then g.FillEllipse(New SolidBrush(CouleurDécli(k, True)), PtE(DcliXY(n, k).X, DcliXY(n, k).Y).X, PtE(DcliXY(n, k).X, DcliXY(n, k).Y).Y, DcliXY(n, 1).R * Coef, DcliXY(n, 1).R * Coef)
                Next k
            Next n
        End If
        If flagBaCercles = True Then
            Dim Courbes()() As CTA = {TA, TB, TC, TD, TE, TF, TG}
            Dim upCourbes() As Integer = {upTA, upTB, upTC, upTD, upTE, upTF, upTG}
            For k = 0 To 6
                TracerCourbe(g, Courbes(k), 1, upCourbes(k) - 1, New Pen(CouleurDécli(k + 2, False), 1))
            Next k
            If DeuxPlages = True Then
                Dim Courbes2()() As CTA = {TA2, TB2, TC2, TD2, TE2, TF2, TG2}
                Dim upCourbes2() As Integer = {upTA2, upTB2, upTC2, upTD2, upTE2, upTF2, upTG2}
                For k = 0 To 6
                    TracerCourbe(g, Courbes2(k), 1, upCourbes2(k) - 1, New Pen(CouleurDécli(k + 2, False), 1))
                Next k
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hour lines from (x1, y1) to (x2, y2), labelled at (x3, y3) moved 7 px left per character.
    ''' The "0" label is not written, as it prints white on the page.
    ''' </summary>
    Private Sub DessinerHeuresSolaires(g As Graphics)
        Dim n As Integer
        Dim P As PointF
        Dim Blanc As New Pen(Color.White, 1)
        For n = 0 To upHeureXY
            g.DrawLine(Blanc, PtE(HeureXY(n).x1, HeureXY(n).y1), PtE(HeureXY(n).x2, HeureXY(n).y2))
            P = PtE(HeureXY(n).x3, HeureXY(n).y3)
            If HeureXY(n).Heure <> "0" Then g.DrawString(HeureXY(n).Heure, New Font("Arial", 12), Brushes.White, New PointF(P.X - 7 * Len(HeureXY(n).Heure), P.Y))
        Next n
    End Sub

    ''' <summary>
    ''' Temporary (gold), Babylonian (turquoise) and Italian (magenta) hours. Up to 58° of latitude
    ''' each temporary hour is one segment; above, each is a chain of up to 189 points, where a
    ''' point with no NH ends the curve, or on morning-and-evening, northern and southern dials only
    ''' its own segment, and each run's last point gets the hour's label.
    ''' </summary>
    Private Sub DessinerHeuresParticulières(g As Graphics)
        Dim h, k As Integer
        If flagHeuresTemporaires = True Then
            Dim Dorure As New Pen(Color.Gold)
            If RécupLat * (180 / JP_Pi) <= 58 Then
                For h = 0 To 12
                    g.DrawLine(Dorure, PtE(HTempo(h, 0).x1, HTempo(h, 0).y1), PtE(HTempo(h, 1).x2, HTempo(h, 1).y2))
                Next h
                For h = 0 To 12
                    g.DrawString(HTempo(h, 0).NH, New Font("Arial", 8), Brushes.Gold, PtE(HTempo(h, 1).Nx, HTempo(h, 1).Ny))
                Next h
            Else
                For h = 0 To 12
                    If flagMatinSoir = False Then
                        For k = 1 To 188
                            If HTempo(h, k).NH = vbNullString Then Exit For
                            g.DrawLine(Dorure, PtE(HTempo(h, k - 1).x1, HTempo(h, k - 1).y1), PtE(HTempo(h, k).x1, HTempo(h, k).y1))
                        Next k
                    End If
                    If flagMatinSoir = True Or flagSeptentrional = True Or flagAustral = True Then
                        For k = 1 To 187
                            If HTempo(h, k).NH <> vbNullString Then g.DrawLine(Dorure, PtE(HTempo(h, k).x1, HTempo(h, k).y1), PtE(HTempo(h, k + 1).x1, HTempo(h, k + 1).y1))
                        Next k
                    End If
                    g.DrawString(HTempo(h, 188).NH, New Font("Arial", 8), Brushes.Gold, PtE(HTempo(h, 188).Nx, HTempo(h, 188).Ny))
                    For k = 1 To 187
                        If HTempo(h, k).NH <> vbNullString And HTempo(h, k + 1).NH = vbNullString Then g.DrawString(HTempo(h, 0).NH, New Font("Arial", 8), Brushes.Gold, PtE(HTempo(h, k).Nx, HTempo(h, k).Ny))
                    Next k
                Next h
            End If
        End If
        ' 26 lines each, from entry 0 to entry 1, and 25 labels.
        If flagHeuresBabyloniques = True Then
            For h = 0 To 25
                g.DrawLine(New Pen(Color.Turquoise), PtE(HBabylo(h, 0).x1, HBabylo(h, 0).y1), PtE(HBabylo(h, 1).x2, HBabylo(h, 1).y2))
            Next h
            For h = 0 To 24
                g.DrawString(HBabylo(h, 0).NH, New Font("Arial", 8), Brushes.Turquoise, PtE(HBabylo(h, 0).Nx, HBabylo(h, 0).Ny))
            Next h
        End If
        If flagHeuresItaliques = True Then
            For h = 0 To 25
                g.DrawLine(New Pen(Color.Magenta), PtE(HItaliq(h, 0).x1, HItaliq(h, 0).y1), PtE(HItaliq(h, 1).x2, HItaliq(h, 1).y2))
            Next h
            For h = 0 To 24
                g.DrawString(HItaliq(h, 0).NH, New Font("Arial", 8), Brushes.Magenta, PtE(HItaliq(h, 0).Nx, HItaliq(h, 0).Ny))
            Next h
        End If
    End Sub

    ''' <summary>
    ''' The two half-year curves of the mean-time meridian, each segment in its first point's
    ''' colour, closed by two segments: in the north blue from E's last point to H's first, and red
    ''' from E's first to H(182); in the south red from E's first to H's next-to-last, and blue from
    ''' E's next-to-last to H's first. The second one needs point 182 on both MHP and MEA.
    ''' </summary>
    Private Sub DessinerMéridienneTM(g As Graphics, H() As DMHP, upH As Integer, E() As DMEA, upE As Integer, Épaisseur As Single)
        Dim n As Integer
        Dim Bleu As New Pen(Color.FromArgb(0, 0, 255), Épaisseur)
        Dim Rouge As New Pen(Color.FromArgb(255, 0, 0), Épaisseur)
        For n = 1 To upH - 1
            TracerSegment(g, H(n), H(n + 1), Épaisseur)
        Next n
        For n = 1 To upE - 1
            TracerSegment(g, E(n), E(n + 1), Épaisseur)
        Next n
        If FlagHemiNord = True Then
            g.DrawLine(Bleu, PtE(E(upE).X, E(upE).Y), PtE(H(1).X, H(1).Y))
            If MHP(182).Y <> 0 And MEA(182).Y <> 0 Then g.DrawLine(Rouge, PtE(E(1).X, E(1).Y), PtE(H(182).X, H(182).Y))
        End If
        If FlagHemiSud = True Then
            g.DrawLine(Rouge, PtE(E(1).X, E(1).Y), PtE(H(upH - 1).X, H(upH - 1).Y))
            If MHP(182).Y <> 0 And MEA(182).Y <> 0 Then g.DrawLine(Bleu, PtE(E(upE - 1).X, E(upE - 1).Y), PtE(H(1).X, H(1).Y))
        End If
    End Sub

    ''' <summary>
    ''' The dates of the mean-time meridian, 4 px right of (Xe, Ye) when P is below pi and 28 px
    ''' left otherwise, each with a circle of diameter R centred on (X, Y).
    ''' </summary>
    Private Sub DessinerDatesMéridienne(g As Graphics)
        Dim n As Integer
        Dim P As PointF
        Dim Blanc As New Pen(Color.White, 1)
        For n = 0 To upDCMéri
            P = PtE(DCMéri(n).Xe, DCMéri(n).Ye)
            If DCMéri(n).P < JP_Pi Then
                g.DrawString(DCMéri(n).D, New Font("Arial", 8), Brushes.LightGray, New PointF(P.X + 4, P.Y))
            Else
                g.DrawString(DCMéri(n).D, New Font("Arial", 8), Brushes.LightGray, New PointF(P.X - 28, P.Y))
            End If
            P = PtE(DCMéri(n).X - DCMéri(n).R / 2, DCMéri(n).Y + DCMéri(n).R / 2)
            g.DrawEllipse(Blanc, P.X, P.Y, DCMéri(n).R * Coef, DCMéri(n).R * Coef)
        Next n
    End Sub

    ''' <summary>The six date circles of a legal-hour curve, corner at (X, Y), side R*Coef.</summary>
    Private Sub DessinerCerclesLégaux(g As Graphics, D() As DssHLégale)
        Dim n As Integer
        Dim Blanc As New Pen(Color.White, 1)
        For n = 1 To 6
            g.DrawEllipse(Blanc, PtE(D(n).X, D(n).Y).X, PtE(D(n).X, D(n).Y).Y, D(n).R * Coef, D(n).R * Coef)
        Next n
    End Sub

    ''' <summary>
    ''' The six dates of a legal-hour curve with a 4 px circle at each point. SelonMp places a date
    ''' with mp 1 at its point and with mp 2 40 px to the left; otherwise every date is at its point.
    ''' </summary>
    Private Sub DessinerDatesLégales(g As Graphics, D() As DssHLégale, SelonMp As Boolean)
        Dim n As Integer
        Dim P As PointF
        Dim Blanc As New Pen(Color.White, 1)
        For n = 1 To 6
            P = PtE(D(n).X, D(n).Y)
            If SelonMp = False Or D(n).mp = 1 Then g.DrawString(D(n).D, New Font("Arial", 8), Brushes.White, P)
            If SelonMp = True And D(n).mp = 2 Then g.DrawString(D(n).D, New Font("Arial", 8), Brushes.White, New PointF(P.X - Len("0/00") * 10, P.Y))
            g.DrawEllipse(Blanc, P.X, P.Y, 4, 4)
        Next n
    End Sub

    ''' <summary>Anniversary marks: a square at column 1's point, of side column 0's R*Coef; R = 0 marks an empty row.</summary>
    Private Sub DessinerAnniversaire(g As Graphics)
        Dim n As Integer
        Dim Crayon As New Pen(Color.DodgerBlue, 1)
        If flagAnniversaireOK = True And FlagEffacerAnniversaire = False Then
            For n = 0 To upDCAni
                If DCAni(n, 0).R <> 0 Then g.DrawRectangle(Crayon, PtE(DCAni(n, 1).X, DCAni(n, 1).Y).X, PtE(DCAni(n, 1).X, DCAni(n, 1).Y).Y, DCAni(n, 0).R * Coef, DCAni(n, 0).R * Coef)
            Next n
        End If
    End Sub

    ''' <summary>
    ''' The annual curves of Nb hours: with flagAC both half-years 1.5 px wide; with flagHP the
    ''' winter-spring curves in the north and the summer-autumn ones in the south, with flagEA the
    ''' reverse, 1 px wide. Winter-spring curves have 48 points, summer-autumn ones 49.
    ''' </summary>
    Private Sub DessinerChenillards(g As Graphics, HP(,) As LégHP, EA(,) As LégEA, Nb As Integer)
        Dim h, k As Integer
        For h = 1 To Nb
            For k = 1 To 48
                If flagAC = True Then
                    If k < 48 Then TracerSegment(g, HP(h, k), HP(h, k + 1), 1.5)
                    TracerSegment(g, EA(h, k), EA(h, k + 1), 1.5)
                End If
                If k < 48 And ((flagHP And FlagHemiNord) Or (flagEA And FlagHemiSud)) Then TracerSegment(g, HP(h, k), HP(h, k + 1), 1)
                If (flagHP And FlagHemiSud) Or (flagEA And FlagHemiNord) Then TracerSegment(g, EA(h, k), EA(h, k + 1), 1)
            Next k
        Next h
    End Sub

    ''' <summary>
    ''' The style: each segment in lime with a small white cross at both ends, Ce at its start and
    ''' Sd 15 px above its end.
    ''' </summary>
    Private Sub DessinerStyle(g As Graphics)
        Dim i As Integer
        Dim P1, P2 As PointF
        Dim Vert As New Pen(Color.Lime, 1)
        Dim Blanc As New Pen(Color.White)
        For i = 1 To upDssSty
            P1 = PtE(DssSty(i).x1, DssSty(i).y1)
            P2 = PtE(DssSty(i).x2, DssSty(i).y2)
            g.DrawLine(Vert, P1, P2)
            g.DrawLine(Blanc, P1.X - 4, P1.Y, P1.X + 5, P1.Y)
            g.DrawLine(Blanc, P1.X, P1.Y - 4, P1.X, P1.Y + 5)
            g.DrawLine(Blanc, P2.X - 4, P2.Y, P2.X + 5, P2.Y)
            g.DrawLine(Blanc, P2.X, P2.Y - 5, P2.X, P2.Y + 4)
            g.DrawString(DssSty(i).Ce, New Font("Arial", 10), Brushes.White, P1)
            g.DrawString(DssSty(i).Sd, New Font("Arial", 10), Brushes.White, New PointF(P2.X, P2.Y - 15))
        Next i
    End Sub

    ''' <summary>Shows the view's caption centred on the form; printing is offered once a view is painted.</summary>
    Private Sub Légende(Texte As String, Couleur As Color)
        lblCadranType.Text = Texte
        lblCadranType.Left = CInt(Size.Width / 2) - (lblCadranType.PreferredWidth / 2)
        lblCadranType.ForeColor = Couleur
        lblCadranType.Enabled = True : lblCadranType.Visible = True
        mnuImprimeEpure.Enabled = True
    End Sub

End Class
