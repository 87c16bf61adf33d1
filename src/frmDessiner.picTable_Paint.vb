Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paints the focus on the table in the layers of pd_ImprimeFocusTablePortrait, from the
    ''' arrays FILTRERlaTable keeps on the table: protractor, meridian, declination points or
    ''' curves, hour lines, mean-time meridian, temporary, Babylonian and Italian hours,
    ''' anniversaries, legal hours, annual curves, the table outline and the style. The temporary,
    ''' Babylonian and Italian hours are drawn as on picTemporaires and picBabyloniques.
    ''' PicTableParamètres sets the mapping.
    ''' </summary>
    Private Sub picTable_Paint(sender As Object, e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim m, i, j As Integer
        Dim P As PointF
        Dim HLigne As Single = New Font("Arial", 8).GetHeight(g)

        'Construction du rapporteur
        If flagBaRapporteur = False Then
            Dim Gris As New Pen(Color.Gray, 1)
            For m = 0 To upDRap
                g.DrawLine(Gris, PtE(DRap(m).x1, DRap(m).y1), PtE(DRap(m).x2, DRap(m).y2))
            Next m
        End If
        'Méridien sur la hauteur de la table
        If flagBaMéridien = False Then TracerMéridien(g, DssTabH(1).y2, DssTabH(1).y1, HLigne * 2)

        'Points sans pastilles, puis pastilles; D holds the point's colour column.
        If flagBaCercles = False Then
            For m = 0 To upTabDec
                g.DrawEllipse(New Pen(CouleurDécli(TabDec(m).D, False), 1), PtE(TabDec(m).X, TabDec(m).Y).X, PtE(TabDec(m).X, TabDec(m).Y).Y, TabDec(m).R * Coef, TabDec(m).R * Coef)
            Next m
        End If
        If flagPastilles = True Then
            For m = 0 To upTabDec
                g.FillEllipse(New SolidBrush(CouleurDécli(TabDec(m).D, True)), PtE(TabDec(m).X, TabDec(m).Y).X, PtE(TabDec(m).X, TabDec(m).Y).Y, TabDec(m).R * Coef, TabDec(m).R * Coef)
            Next m
        End If
        If flagBaCercles = True Then
            Dim Courbes()() As CTATable = {TAtab, TBtab, TCtab, TDtab, TEtab, TFtab, TGtab}
            Dim upCourbes() As Integer = {upTAtab, upTBtab, upTCtab, upTDtab, upTEtab, upTFtab, upTGtab}
            For m = 0 To 6
                TracerCourbe(g, Courbes(m), 1, upCourbes(m) - 1, New Pen(CouleurDécli(m + 2, False), 1))
            Next m
            If flag2plagesOK = True Or flagSeptentrional = True Or flagAustral = True Then
                Dim Courbes2()() As CTATable = {TA2tab, TB2tab, TC2tab, TD2tab, TE2tab, TF2tab, TG2tab}
                Dim upCourbes2() As Integer = {upTA2tab, upTB2tab, upTC2tab, upTD2tab, upTE2tab, upTF2tab, upTG2tab}
                For m = 0 To 6
                    TracerCourbe(g, Courbes2(m), 1, upCourbes2(m) - 1, New Pen(CouleurDécli(m + 2, False), 1))
                Next m
            End If
        End If

        'Heures, libellées comme sur le cadran ("0" non écrit)
        Dim Blanc As New Pen(Color.White, 1)
        For m = 0 To upTabHeure
            g.DrawLine(Blanc, PtE(TabHeure(m).x1, TabHeure(m).y1), PtE(TabHeure(m).x2, TabHeure(m).y2))
            P = PtE(TabHeure(m).x3, TabHeure(m).y3)
            If TabHeure(m).Heure <> "0" Then g.DrawString(TabHeure(m).Heure, New Font("Arial", 12), Brushes.White, New PointF(P.X - 7 * Len(TabHeure(m).Heure), P.Y))
        Next m

        'Méridienne de temps moyen sur la table, dates à droite ou à gauche selon le signe de X,
        'cercles de diamètre R/2 au coin (X, Y)
        If flagMéridienneTMFait = True And FlagEffacerMéridienneTM = False Then
            DessinerMéridienneTM(g, TabMHP, upTabMHP, TabMEA, upTabMEA, 1.5)
            For m = 0 To upTabDCMéri
                P = PtE(TabDCMéri(m).X, TabDCMéri(m).Y)
                If TabDCMéri(m).X > 0 Then g.DrawString(TabDCMéri(m).D, New Font("Arial", 8), Brushes.LightGray, New PointF(P.X + HLigne * 0.05, P.Y))
                If TabDCMéri(m).X < 0 Then g.DrawString(TabDCMéri(m).D, New Font("Arial", 8), Brushes.LightGray, New PointF(P.X - HLigne * 2, P.Y))
                g.DrawEllipse(Blanc, P.X, P.Y, TabDCMéri(m).R * Coef / 2, TabDCMéri(m).R * Coef / 2)
            Next m
            If frmParamCadran.optHeureGreenwich.Checked = True Then flagBaMéridien = False
            If flagBaMéridien = False Then TracerMéridien(g, DssTabH(1).y2, DssTabH(1).y1, HLigne * 2)
        End If

        'Temporaires
        If flagHeuresTemporaires = True Then
            Dim Dorure As New Pen(Color.Gold)
            If RécupLat * (180 / JP_Pi) <= 58 Then
                For m = 0 To upTabTempo
                    g.DrawLine(Dorure, PtE(TabTempo(m).x1, TabTempo(m).y1), PtE(TabTempo(m).x2, TabTempo(m).y2))
                Next m
                For m = 0 To upNumTabTempo
                    g.DrawString(NumTabTempo(m).H, New Font("Arial", 11), Brushes.White, PtE(NumTabTempo(m).x, NumTabTempo(m).y))
                Next m
            Else
                ' South dials stop each curve at its first empty point; morning-and-evening dials
                ' also skip a segment whose next point has x = 0; northern and southern dials
                ' skip only the empty points.
                For i = 0 To 12
                    If flagSud = True Then
                        For j = 1 To 188
                            If TabHTL(i, j).heure = Nothing Then Exit For
                            g.DrawLine(Dorure, PtE(TabHTL(i, j - 1).x, TabHTL(i, j - 1).y), PtE(TabHTL(i, j).x, TabHTL(i, j).y))
                        Next j
                    End If
                    For j = 1 To 187
                        If TabHTL(i, j).heure <> Nothing And ((flagMatinSoir = True And TabHTL(i, j + 1).x <> 0) Or flagSeptentrional = True Or flagAustral = True) Then
                            g.DrawLine(Dorure, PtE(TabHTL(i, j).x, TabHTL(i, j).y), PtE(TabHTL(i, j + 1).x, TabHTL(i, j + 1).y))
                        End If
                    Next j
                    ' The name at point 188, and at the last point of each run.
                    g.DrawString(TabHTL(i, 188).heure, New Font("Arial", 11), Brushes.White, PtE(TabHTL(i, 188).xN, TabHTL(i, 188).yN))
                    For j = 1 To 187
                        If TabHTL(i, j).heure <> Nothing And TabHTL(i, j + 1).heure = Nothing Then g.DrawString(TabHTL(i, j).heure, New Font("Arial", 11), Brushes.White, PtE(TabHTL(i, j).xN, TabHTL(i, j).yN))
                    Next j
                Next i
            End If
        End If

        'Babyloniques et italiques
        If flagHeuresBabyloniques = True Then
            For m = 0 To upTabBabylo
                g.DrawLine(New Pen(Color.Turquoise), PtE(TabBabylo(m).x1, TabBabylo(m).y1), PtE(TabBabylo(m).x2, TabBabylo(m).y2))
            Next m
            For m = 0 To upNumTabBabylo
                g.DrawString(NumTabBabylo(m).H, New Font("Arial", 11), Brushes.White, PtE(NumTabBabylo(m).x, NumTabBabylo(m).y))
            Next m
        End If
        If flagHeuresItaliques = True Then
            For m = 0 To upTabItali
                g.DrawLine(New Pen(Color.Magenta), PtE(TabItali(m).x1, TabItali(m).y1), PtE(TabItali(m).x2, TabItali(m).y2))
            Next m
            For m = 0 To upNumTabItali
                g.DrawString(NumTabItali(m).H, New Font("Arial", 11), Brushes.White, PtE(NumTabItali(m).x, NumTabItali(m).y))
            Next m
        End If

        'Anniversaire: R = 0 marks a date off the table.
        If flagAnniversaireOK = True And FlagEffacerAnniversaire = False Then
            For m = 0 To upTabAni
                If TabAni(m).R <> 0 Then g.DrawRectangle(New Pen(Color.DodgerBlue, 1), PtE(TabAni(m).X, TabAni(m).Y).X, PtE(TabAni(m).X, TabAni(m).Y).Y, TabAni(m).R * Coef, TabAni(m).R * Coef)
            Next m
        End If

        'Heures légales: both half-years 1.5 px wide when none is chosen; with one chosen, 1 px,
        'winter-spring being TabLgHP in the north and TablgEA in the south.
        If flagHeuresLégalesFait = True Then
            If flagLégalHiverPrintemps = False And flagLégalEtéAutomne = False Then
                For m = 1 To upLgHP - 1
                    TracerSegment(g, TabLgHP(m), TabLgHP(m + 1), 1.5)
                Next m
                For m = 1 To upLgEA - 1
                    TracerSegment(g, TablgEA(m), TablgEA(m + 1), 1.5)
                Next m
            End If
            If flagLégalHiverPrintemps Xor flagLégalEtéAutomne Then
                If (flagLégalHiverPrintemps And FlagHemiNord) Or (flagLégalEtéAutomne And FlagHemiSud) Then
                    For m = 1 To upLgHP - 1
                        TracerSegment(g, TabLgHP(m), TabLgHP(m + 1), 1)
                    Next m
                End If
                If (flagLégalHiverPrintemps And FlagHemiSud) Or (flagLégalEtéAutomne And FlagHemiNord) Then
                    For m = 1 To upLgEA - 1
                        TracerSegment(g, TablgEA(m), TablgEA(m + 1), 1)
                    Next m
                End If
            End If
        End If

        DessinerChenillards(g, LgHPhh, lgEAhh, NbHeures)
        If flag2plagesOK = True Or flagSeptentrional = True Or flagAustral = True Then
            DessinerChenillards(g, LgHPhh2, lgEAhh2, NbHeures2)
        End If

        'Contour de la table
        Dim Blanc2 As New Pen(Color.White, 2)
        For m = 1 To upDssTabH
            g.DrawLine(Blanc2, PtE(DssTabH(m).x1, DssTabH(m).y1), PtE(DssTabH(m).x2, DssTabH(m).y2))
        Next m

        DessinerStyle(g)
        Légende("Table du cadran", Color.White)

    End Sub

End Class
