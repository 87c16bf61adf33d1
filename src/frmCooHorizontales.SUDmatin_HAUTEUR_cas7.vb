' Computes and lays out the sun-height curves for case 7 and the azimuth limits for case 8, all
' through fields shared across the form. SUDmatin_HAUTEUR_cas7 fills TBHt with one row per degree
' of azimuth from azG to azD. Each row holds an X coordinate, plus a Y coordinate for every 10°
' height column. Points off the table or past its limits are marked blank with the "     --     "
' text, which every later step tests. SUDmatin_HAUTEURfiltre_cas7 then blanks points lying beyond
' the polylines in TG and TA, the label positions in TiDHaut are chosen, and
' SUDmatin_HAUTEURdessin_cas7 turns the remaining points into DHaut circles and offsets the
' labels. SUDsoir_LimitesAziHt_cas8 checks the style position, derives azG, azD and azGbis, shows
' the range, then hands over to SUDsoir_AZIMUTH_cas8.
Option Strict Off
Option Explicit On

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

#Region "Déclaration variables globales"
#End Region


#Region "Calcul des hauteurs"
    '______Calcul des hauteurs en cas 7____________________________
    Private Sub SUDmatin_HAUTEUR_cas7()
        Dim w, p, c, PremLigneVide, DerLignevide, CptLigneVide As Integer
        Dim titre1, TitreAjout As String
        Dim nbCol, Dh As Single
        ' FlagFinColonne7 starts False and keeps its value from one pass of the scan to the next,
        ' so the forward and backward segment searches below act as a two-state machine that must
        ' end each search back at False.
        Dim FlagFinColonne7 As Boolean

        Dim B, d, cooX, cooY As Double

        titre1 = "Ht. = "
        TitreAjout = "°"
        ' One row per whole degree between the two limits, inclusive; e.g. azG = 100 and azD = 150
        ' give nD = 51 rows, indexed 0 to 50.
        nD = CInt(azD - azG) + 1
        c = 0
        'Estimation du nombre de colonnes de hauteurs '
        '___________________________________________________________
        NColHaut = CInt(Fix(LHtMax / 10)) + 1
        ' Points whose Y falls below -LimiteHt are blanked further down, and labels lying there
        ' are pushed down.
        LimiteHt = HauteurTable - DistBH

        '_______dimensionnement des tableaux______________________________________
        upTBHt = nD - 1
        ' Column 1 holds the per-azimuth data (Azi, Aa, Coté, CooX, HtX) and also the 0° curve.
        ' Rows run 0 to upTBHt, one for each of the nD degrees.
        ReDim TBHt(NColHaut + 1, upTBHt)
        '______________________________________________________________________
        '_______Dimensionnement des titres des colonnes TBCol________
        w = 1
        ' Column titles go in the Hteur field of column 1, rows 1 to NColHaut. For example, w = 3
        ' gives "Ht. = 20°". These rows share their indices with the per-degree rows but use a
        ' separate field.
        Do While w <= NColHaut
            TBHt(1, w).Hteur = titre1 & CStr((w - 1) * 10) & TitreAjout
            w = w + 1
        Loop

        '_______Calcul des coötées X cas style au centre de la table__
        p = 0
        Do While p <= upTBHt
            Dim azLieu As String
            ' Row p stands for azimuth |azG| + p; e.g. azG = 120 and p = 5 give 125.
            Angle = CInt(Math.Abs(azG) + p)
            azLieu = "° Est"
            TBHt(1, p).Azi = CStr(Angle) + azLieu
            ' Labels under 180 read as East with the angle itself; 180 reads "180° Sud"; above 180
            ' reads West with 360 - Angle, so 200 becomes "160° Ouest".
            If Angle = 180 Then
                azLieu = "° Sud"
                TBHt(1, p).Azi = CStr(360 - Angle) + azLieu
            End If
            If Angle > 180 Then
                azLieu = "° Ouest"
                TBHt(1, p).Azi = CStr(360 - Angle) + azLieu
            End If
            If Angle < 180 Then TBHt(1, p).Azi = CStr(Angle) + azLieu
            TBHt(1, p).Aa = Angle

            ' X is Sd times the tangent of the azimuth scaled by JP_DDR, less angleDécli. Azimuths
            ' near a quarter turn from angleDécli therefore give very large X, and the bound
            ' checks below discard those points.
            cooX = Math.Tan(Angle * JP_DDR - angleDécli) * Sd
            ' In centre mode every X carries the Dltx offset, which is why the centre-mode bound
            ' check also shifts its limits by Dltx.
            If optXYCentre.Checked Then
                cooX = cooX + Dltx
            End If
            ' Coté is Sd over the cosine of the same angle. It is the slant distance that the
            ' height tangent is multiplied by in the Y pass.
            TBHt(1, p).Coté = (Sd / Math.Cos(Angle * JP_DDR - angleDécli))
            TBHt(1, p).CooX = cooX
            TBHt(1, p).HtX = Format(cooX, "#0.0000")

            ' In straight-style mode, a row whose X lies past DistBD on the right or DistBG on the
            ' left is wiped. The Azi set to Nothing compares equal to vbNullString, so the Y pass
            ' then blanks that row in every column.
            If optXYStyleDroit.Checked = True Then
                If TBHt(1, p).CooX > DistBD _
                    Or TBHt(1, p).CooX < -DistBG Then
                    TBHt(1, p).Azi = Nothing
                    TBHt(1, p).Aa = 0
                    TBHt(1, p).Coté = 0
                    TBHt(1, p).CooX = 0
                    TBHt(1, p).HtX = "     --     "
                End If
            End If
            If optXYCentre.Checked = True Then
                ' The centre-mode limits are the same table edges moved by Dltx, tested
                ' inclusively, so a point exactly on an edge is also dropped.
                If TBHt(1, p).CooX >= DistBD + Dltx _
                    Or TBHt(1, p).CooX <= -DistBG + Dltx Then
                    TBHt(1, p).Azi = Nothing
                    TBHt(1, p).Aa = 0
                    TBHt(1, p).Coté = 0
                    TBHt(1, p).CooX = 0
                    TBHt(1, p).HtX = "     --     "
                End If
            End If
            p = p + 1
        Loop

        '_______Calcul des coötées Y________________________________________
        w = 1
        ' The outer loop walks the height columns, with c = w - 1 giving the height c * 10
        ' degrees. Column 1 is therefore the 0° curve, whose Y is 0, or -Dlty in centre mode.
        Do While w <= NColHaut
            p = 0
            Do While p <= upTBHt
                ' Y is minus Coté times the tangent of the height. For example, column 3 (20°)
                ' with Coté = 100 gives d ≈ -36.40.
                d = TBHt(1, p).Coté * (-Math.Tan((c * 10) * JP_DDR))
                If optXYCentre.Checked = True Then
                    d = d - Dlty
                End If
                TBHt(w, p).CooY = d
                TBHt(w, p).HtY = Format(d, "#0.0000")
                ' A row blanked in the X pass keeps its computed CooY, but its text is blank.
                ' Later steps that test HtY treat it as empty.
                If TBHt(1, p).Azi = vbNullString Then
                    TBHt(w, p).HtY = "     --     "
                End If
                '_______Cas du style décalé à appliquer _______________________
                If optXYStyleDroit.Checked = True And d - Dlty < YminPlage Then
                    TBHt(w, p).CooY = 0
                    TBHt(w, p).HtY = "     --     "
                End If
                If optXYCentre.Checked = True And d < YminPlage Then
                    TBHt(w, p).CooY = 0
                    TBHt(w, p).HtY = "     --     "
                End If
                '_______Cas limite hauteur marquée sur le style_______________
                If d < -LimiteHt Then
                    TBHt(w, p).CooY = 0
                    TBHt(w, p).HtY = "     --     "
                End If
                p = p + 1
            Loop
            c = c + 1
            w = w + 1
        Loop
        ' When azD is below azGbis, rows from AzDbis - azG + 1 onward are blanked. This is done
        ' only in column 1's HtY text, past that limiting azimuth.
        If azD < azGbis Then
            '_______Cas azimut pour toucher table à droite________________
            p = CInt(AzDbis - azG) + 1
            Do While p <= upTBHt
                TBHt(1, p).HtY = "     --     "
                p = p + 1
            Loop
        End If
        '_______ Supprime les doublons inutiles_____________________________
        SUDmatin_HAUTEURfiltre_cas7()

        '_______Cas avec courbe inverse sans dissymétrie______________________
        If FlagCourbeInverse = False Then

            ' There is one label slot per column. Labels start at column 2, so the 0° curve is
            ' never titled.
            upTiDHaut = NColHaut
            ReDim TiDHaut(1, upTiDHaut)

            '_______ Cherche le centre de chaque courbe de hauteur sans dissyméTr'_______________________________________
            '_____________________________________________________
            w = 2
            Do While w <= NColHaut

                p = 0
                PremLigneVide = 0 : DerLignevide = 0

                ' The forward scan finds the first non-blank row and the backward scan finds the
                ' last one; both stay 0 when the column is fully blank.
                Do While p <= upTBHt
                    If TBHt(w, p).HtY <> "     --     " Then
                        PremLigneVide = p
                        Exit Do
                    End If
                    p = p + 1
                Loop
                p = upTBHt
                Do While p >= 0
                    If TBHt(w, p).HtY <> "     --     " Then
                        DerLignevide = p
                        Exit Do
                    End If
                    p = p - 1
                Loop


                ' A column with a single point, or with no point at all, ends the whole label
                ' loop, so later columns keep empty labels.
                If PremLigneVide = DerLignevide Then Exit Do
                ' The label row sits a third of the span left of the midpoint. For example, first
                ' = 10 and last = 40 give 25 - 10 = row 15.
                p = CInt((DerLignevide + PremLigneVide) / 2 - (DerLignevide - PremLigneVide) / 3)
                TiDHaut(1, w).Titre = "+ " & CStr((w - 1) * 10) & "°"
                TiDHaut(1, w).X = TBHt(1, p).CooX

                d = TBHt(w, p).CooY
                ' A CooY of 0 means the chosen row was blanked by a filter, so that curve gets no
                ' title.
                If d = 0 Then TiDHaut(1, w).Titre = Nothing
                '___________ Décalage descendant des titres des courbes______________________________________
                If d < -LimiteHt Then d = d * 2


                TiDHaut(1, w).Y = d
                w = w + 1
            Loop

        End If

        '_______ Cas avec courbe inverse dissymétrique_____________________________________________
        If FlagCourbeInverse = True Then

            upTiDHaut = NColHaut
            ' In the inverse-curve case each column can carry two labels, slot 1 for its leftmost
            ' segment and slot 2 for its rightmost one.
            ReDim TiDHaut(2, upTiDHaut)

            '_______ Cherche le centre de chaque courbe de hauteur dissymétriqu'_________________________
            '_____________________________________________________
            w = 2
            Do While w <= NColHaut

                p = 0

                Do While p <= upTBHt

                    ' The forward state machine marks the first non-blank row, then stops at the
                    ' first blank row that follows a non-blank one. This gives the first visible
                    ' segment; c keeps the row where it ended, to bound the backward scan.
                    If FlagFinColonne7 = False Then
                        If TBHt(w, p).HtY <> "     --     " Then
                            PremLigneVide = p
                            p = p + 1
                            FlagFinColonne7 = True
                        End If
                    End If

                    If FlagFinColonne7 = True Then
                        If TBHt(w, p).HtY = "     --     " _
                                And TBHt(w, p - 1).HtY <> "     --     " Then
                            DerLignevide = p - 1
                            FlagFinColonne7 = False
                            c = p
                            Exit Do
                        End If
                    End If
                    p = p + 1
                Loop
                ' Assigning the Double midpoint to the Integer p rounds to even, so (10 + 15) / 2
                ' = 12.5 gives row 12.
                p = (DerLignevide + PremLigneVide) / 2
                TiDHaut(1, w).Titre = "+ " & CStr((w - 1) * 10) & "°"
                TiDHaut(1, w).X = TBHt(1, p).CooX

                d = TBHt(w, p).CooY
                If d = 0 Then TiDHaut(1, w).Titre = Nothing
                '___________ Décalage descendant des titres des courbes______________________________________
                If d < -LimiteHt Then d = d * 2

                TiDHaut(1, w).Y = d


                p = upTBHt
                ' The backward scan runs from the last row down to c. It marks the last non-blank
                ' row, then stops where a blank row lies just below a non-blank one, which gives
                ' the rightmost visible segment.
                Do While p >= c
                    If FlagFinColonne7 = False Then
                        If TBHt(w, p).HtY <> "     --     " Then
                            DerLignevide = p
                            p = p - 1
                            FlagFinColonne7 = True
                        End If
                    End If
                    If FlagFinColonne7 = True Then
                        If TBHt(w, p).HtY = "     --     " _
                                AndAlso TBHt(w, p + 1).HtY <> "     --     " Then
                            PremLigneVide = p + 1
                            FlagFinColonne7 = False
                            Exit Do
                        End If
                    End If
                    p = p - 1
                Loop


                '_______Calcul de la moyenne des lignes blanches__________________________

                p = (DerLignevide + PremLigneVide) / 2
                TiDHaut(2, w).Titre = "+ " & CStr((w - 1) * 10) & "°"
                TiDHaut(2, w).X = TBHt(1, p).CooX
                d = TBHt(w, p).CooY
                If d = 0 Then TiDHaut(2, w).Titre = Nothing
                '___________ Décalage descendant des titres des courbes______________________________________
                If d < -LimiteHt Then d = d * 2

                TiDHaut(2, w).Y = d
                ' A one-row segment, or a second label at the same X as the first (both scans
                ' found the same segment), leaves only the first label.
                If PremLigneVide = DerLignevide Then TiDHaut(2, w).Titre = Nothing
                If TiDHaut(1, w).X = TiDHaut(2, w).X Then TiDHaut(2, w).Titre = Nothing

                w = w + 1
            Loop

        End If


        ' These flags are set before GrilleHauteur and the drawing step run, and the drawing step
        ' reads the TBHt and TiDHaut built above.
        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False
        flagAzi_HT_Calculfait = True
        GrilleHauteur()
        SUDmatin_HAUTEURdessin_cas7()

    End Sub

    '_______ Supprime les doublons inutiles en cas 7 _________________________________________
    Private Sub SUDmatin_HAUTEURfiltre_cas7()
        ' v indexes TBHt rows and w its columns, while p walks the points of the TG or TA
        ' polyline.
        Dim p, w, v As Integer
        Dim Vx, Vy, Vgx, Vgy, Tvx, Tvy As Single
        Dim VxD, VxI, VyD, VyI, PasD As Double
        Dim PasR, StPO, DD, PasG As Double
        '_____________________________________________________________

        p = upTG - 1
        ' TG is walked from its end backwards, taking each pair TG(p) and TG(p + 1) as one
        ' segment.
        Do While p >= 0
            Vx = TG(p + 1).X
            Vy = TG(p + 1).Y
            ' A (0,0) point counts as an empty slot, so the step slides down one point to get a
            ' real end.
            If Vx = 0 And Vy = 0 Then
                p = p - 1
                Vx = TG(p + 1).X
                Vy = TG(p + 1).Y
            End If

            Vgx = TG(p).X
            Vgy = TG(p).Y
            ' Only segments whose point p + 1 is at or below and at or left of point p are used to
            ' mask points here.
            If Vy <= Vgy Then
                If Vx <= Vgx Then
                    v = upTBHt
                    Do While v >= 0
                        w = 1
                        Do While w <= NColHaut
                            '_______Cas des courbes décalé à appliquer__________________________
                            If optXYStyleDroit.Checked = True Then
                                ' In straight-style mode, points are compared in the TG frame by
                                ' adding Dltx to X and subtracting Dlty from Y; in centre mode the
                                ' stored values are used as they are.
                                Tvx = TBHt(1, v).CooX + Dltx
                                Tvy = TBHt(w, v).CooY - Dlty
                            End If
                            If optXYCentre.Checked = True Then
                                Tvx = TBHt(1, v).CooX
                                Tvy = TBHt(w, v).CooY
                            End If

                            If Tvy >= Vy And Tvy <= Vgy Then
                                If Tvx <= Vgx Then
                                    ' Both angles use atan(dx / dy) measured from the lower end. A
                                    ' point inside the segment's Y span whose angle is smaller
                                    ' than the segment's lies on the hidden side and is blanked.
                                    PasD = Math.Atan((Vgx - Vx) / (Vgy - Vy))
                                    PasR = Math.Atan((Tvx - Vx) / (Tvy - Vy))
                                    If PasR < PasD Then
                                        TBHt(w, v).CooY = 0
                                        TBHt(w, v).HtY = "     --     "
                                    End If
                                    ' Points left of xJuin are hidden as well.
                                    If Tvx < xJuin Then
                                        TBHt(w, v).CooY = 0
                                        TBHt(w, v).HtY = "     --     "
                                    End If
                                End If
                            End If

                            ' Any point left of xJuin and above yJuin is blanked whatever segment
                            ' is being examined.
                            If Tvx < xJuin And Tvy > yJuin Then
                                TBHt(w, v).CooY = 0
                                TBHt(w, v).HtY = "     --     "
                            End If

                            w = w + 1
                        Loop
                        v = v - 1
                    Loop
                End If
            End If
            p = p - 1
        Loop

        FlagCourbeInverse = False
        p = 0
        ' The search looks for two rises in a row, TA(p).Y < TA(p + 1).Y < TA(p + 2).Y. For
        ' example, Y values 5, 3, 4, 6 match at p = 1, so InversionETEx becomes TA(1).X. A (0,0)
        ' point ends the search.
        Do While p <= upTA - 1
            Vy = TA(p).Y
            Vgx = TA(p + 1).X
            Vgy = TA(p + 1).Y
            If Vgx = 0 And Vgy = 0 Then Exit Do
            If Vgy > Vy Then
                If TA(p + 2).Y > Vgy Then
                    InversionETEx = TA(p).X
                    FlagCourbeInverse = True
                    Exit Do
                End If
            End If
            p = p + 1
        Loop
        '_______Cas courbe du solstice d'été sans ajout________________________________

        If FlagCourbeInverse = True Then

            ' With an inversion, descending segments (Vy >= Vgy) mask only points right of
            ' InversionETEx and ascending ones mask only points left of it. Each side then
            ' compares angles against its segment.
            p = upTA - 1
            Do While p >= 0
                Vx = TA(p + 1).X
                Vy = TA(p + 1).Y
                If Vx = 0 And Vy = 0 Then
                    p = p - 1
                    Vx = TA(p + 1).X
                    Vy = TA(p + 1).Y
                End If
                Vgx = TA(p).X
                Vgy = TA(p).Y
                v = upTBHt
                Do While v >= 0
                    w = 1
                    Do While w <= NColHaut
                        '_______Cas des courbes décalé à appliquer__________________________
                        If optXYStyleDroit.Checked = True Then
                            Tvx = TBHt(1, v).CooX + Dltx
                            Tvy = TBHt(w, v).CooY - Dlty
                        End If
                        If optXYCentre.Checked = True Then
                            Tvx = TBHt(1, v).CooX
                            Tvy = TBHt(w, v).CooY
                        End If
                        '____________Cas cloche centrale d'été sans ajoutsée; 1 partie_______________________
                        If Vy >= Vgy Then
                            If Tvx >= InversionETEx Then
                                '____________Cas cloche centrale d'été sans ajoutsée; 2 partie_______________________
                                If Tvy <= Vy And Tvy >= Vgy Then
                                    '____________Cas cloche centrale d'été dissymétrique; 1 partie 1 partie_______________________
                                    If Vx >= Vgx Then
                                        If Tvx <= Vx Then
                                            PasD = Math.Atan((Vx - Vgx) / (Vy - Vgy))
                                            PasR = Math.Atan((Vx - Tvx) / (Vy - Tvy))
                                            If PasR > PasD Then
                                                TBHt(w, v).CooY = 0
                                                TBHt(w, v).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                                ' On the descending side, right of the inversion, any point above
                                ' DécembreY is also blanked.
                                If Tvy > DécembreY Then
                                    TBHt(w, v).CooY = 0
                                    TBHt(w, v).HtY = "     --     "
                                End If
                            End If
                        End If
                        '____________Cas cloche centrale d'été sans ajoutsée; 1 partie_______________________
                        If Vy < Vgy Then
                            If Tvx <= InversionETEx Then
                                If Tvy >= Vy And Tvy <= Vgy Then
                                    '____________Cas cloche centrale d'été dissymétrique; 2 partie 1 partie_______________________
                                    If Vx < Vgx Then
                                        If Tvx >= Vx Then
                                            PasD = Math.Atan((Vgx - Vx) / (Vgy - Vy))
                                            PasR = Math.Atan((Tvx - Vx) / (Tvy - Vy))
                                            If PasR > PasD Then
                                                TBHt(w, v).CooY = 0
                                                TBHt(w, v).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                    '____________Cas cloche centrale d'été dissymétrique; 2 partie 2 partie_______________________
                                    If Vx >= Vgx Then
                                        If Tvx >= Vgx Then
                                            PasD = Math.Atan((Vx - Vgx) / (Vgy - Vy))
                                            PasR = Math.Atan((Vx - Tvx) / (Tvy - Vy))
                                            If PasR < PasD Then
                                                TBHt(w, v).CooY = 0
                                                TBHt(w, v).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' Points at or right of xDécembre and above yDécembre are blanked in every
                        ' segment pass.
                        If Tvx >= xDécembre And Tvy > yDécembre Then
                            TBHt(w, v).CooY = 0
                            TBHt(w, v).HtY = "     --     "
                        End If
                        w = w + 1
                    Loop
                    v = v - 1
                Loop
                p = p - 1
            Loop
        End If
        '____________Cas cloche centrale d'été sans ajout et décembre avec ajoutsée______________________

        If FlagCourbeInverse = False Then

            p = upTA - 1
            Do While p >= 0
                Vx = TA(p + 1).X
                Vy = TA(p + 1).Y
                If Vx = 0 And Vy = 0 Then
                    p = p - 1
                    Vx = TA(p + 1).X
                    Vy = TA(p + 1).Y
                End If
                Vgx = TA(p).X
                Vgy = TA(p).Y
                v = upTBHt
                Do While v >= 0
                    w = 1
                    Do While w <= NColHaut
                        '_______Cas des courbes décalé à appliquer__________________________
                        If optXYStyleDroit.Checked = True Then
                            Tvx = TBHt(1, v).CooX + Dltx
                            Tvy = TBHt(w, v).CooY - Dlty
                        End If
                        If optXYCentre.Checked = True Then
                            Tvx = TBHt(1, v).CooX
                            Tvy = TBHt(w, v).CooY
                        End If

                        ' For a segment rising to the right, slopes atan(dy / dx) are compared
                        ' from its left end. A point within its Y span whose slope is below the
                        ' segment's is blanked.
                        If Vgx > Vx Then
                            PasD = Math.Atan((Vgy - Vy) / (Vgx - Vx))
                            PasR = Math.Atan((Tvy - Vy) / (Tvx - Vx))
                            If Tvy >= Vy And Tvy <= Vgy Then
                                If Tvx >= Vx Then
                                    If PasR < PasD Then
                                        TBHt(w, v).CooY = 0
                                        TBHt(w, v).HtY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        ' For a segment rising to the left, the comparison uses atan(dx / dy) from
                        ' the right end instead.
                        If Vgx < Vx Then
                            PasD = Math.Atan((Vx - Vgx) / (Vgy - Vy))
                            PasR = Math.Atan((Vx - Tvx) / (Tvy - Vy))
                            If Tvy >= Vy And Tvy <= Vgy Then
                                If Tvx >= Vgx Then
                                    If PasR < PasD Then
                                        TBHt(w, v).CooY = 0
                                        TBHt(w, v).HtY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        If Tvx >= xDécembre And Tvy > yDécembre Then
                            TBHt(w, v).CooY = 0
                            TBHt(w, v).HtY = "     --     "
                        End If
                        ' Without an inversion, the lower-right corner past DécembreX and below
                        ' DécembreY is blanked as well.
                        If Tvx > DécembreX And Tvy < DécembreY Then
                            TBHt(w, v).CooY = 0
                            TBHt(w, v).HtY = "     --     "
                        End If
                        w = w + 1
                    Loop
                    v = v - 1
                Loop
                p = p - 1
            Loop
        End If

        '_______Supprime les lignes blanches intempestives________________
        w = 1
        Do While w <= NColHaut

            p = 0
            ' In the first three rows, if row 0 still has a Y and the next row is blank, the row p
            ' text is blanked. Only the first match is handled.
            Do While p <= 2
                If TBHt(w, 0).CooY <> 0 And TBHt(w, p + 1).HtY = "     --     " Then
                    TBHt(w, p).HtY = "     --     "
                    Exit Do
                End If
                p = p + 1
            Loop

            p = 0
            ' A single visible point between two blank rows is removed, and only the first such
            ' point in each column.
            Do While p <= upTBHt - 2
                If TBHt(w, p).HtY = "     --     " _
                        And TBHt(w, p + 1).CooY <> 0 Then
                    If TBHt(w, p + 2).HtY = "     --     " Then
                        TBHt(w, p + 1).CooY = 0
                        TBHt(w, p + 1).HtY = "     --     "
                        Exit Do
                    End If
                End If
                p = p + 1
            Loop
            w = w + 1
        Loop
        '_______Supprime les Hts > Distance Style _________________________________________

        p = 0
        Do While p <= upTBHt
            w = 1
            Do While w <= NColHaut
                If optXYStyleDroit.Checked = True Then
                    Tvx = TBHt(1, p).CooX + Dltx
                    Tvy = TBHt(w, p).CooY - Dlty
                End If
                If optXYCentre.Checked = True Then
                    Tvx = TBHt(1, p).CooX
                    Tvy = TBHt(w, p).CooY
                End If

                ' DD is the point's distance from the origin in the chosen frame; e.g. (3, 4)
                ' gives 5, and anything beyond LimRDec is blanked.
                DD = Math.Sqrt(Math.Abs(Tvx ^ 2) + Math.Abs((Tvy ^ 2)))
                If DD > LimRDec Then
                    TBHt(w, p).CooY = 0
                    TBHt(w, p).HtY = "     --     "
                End If
                w = w + 1
            Loop
            p = p + 1
        Loop
    End Sub


    Private Sub SUDmatin_HAUTEURdessin_cas7()
        Dim w, v, p, PasD As Integer
        Dim F, NcaraCourbeD, DDx, DDy As Single
        Dim LatitudeEnDegré As Double

        '__________Grosseur des diamètres  ___________
        DDx = uTCx * 2
        NcaraCourbeD = uTCx * 4
        DDy = uTCx * 5
        ' The latitude in degrees only picks the label offsets further down, with 23 as the
        ' threshold.
        LatitudeEnDegré = Math.Abs(Latitude) * JP_RDD

        ' PasD starts at 1, so DHaut row PasD matches TBHt row PasD - 1. The loops stop at upTBHt
        ' - 1, so the last TBHt row gets no circle.
        PasD = 1
        upDHaut = upTBHt
        ReDim DHaut(NColHaut, upDHaut)
        flag1plage = True
        flag2plages = False

        If optXYStyleDroit.Checked = True Then
            w = 0
            Do While w <= upTBHt - 1
                v = 1
                Do While v <= NColHaut
                    ' Each visible point gets a circle whose stored X and Y are moved by half its
                    ' diameter from the point.
                    If TBHt(v, w).HtY <> "     --     " Then
                        DHaut(v, PasD).R = DDx
                        DHaut(v, PasD).X = TBHt(1, w).CooX - (DDx / 2)
                        DHaut(v, PasD).Y = TBHt(v, w).CooY + (DDx / 2)
                        '_____________________________________________
                        F = TBHt(1, w).Aa / 10
                        If F - Math.Truncate(F) = 0.5 Then
                            DHaut(v, PasD).R = NcaraCourbeD
                            DHaut(v, PasD).X = TBHt(1, w).CooX - (NcaraCourbeD / 2)
                            DHaut(v, PasD).Y = TBHt(v, w).CooY + (NcaraCourbeD / 2)
                        End If
                        If F - Math.Truncate(F) = 0 Then
                            DHaut(v, PasD).R = DDy
                            DHaut(v, PasD).X = TBHt(1, w).CooX - (DDy / 2)
                            DHaut(v, PasD).Y = TBHt(v, w).CooY + (DDy / 2)
                        End If

                        ' A point whose X equals xCe gets a zero circle, so nothing is drawn
                        ' there.
                        If TBHt(1, w).CooX = xCe Then
                            DHaut(v, PasD).R = 0
                            DHaut(v, PasD).X = 0
                            DHaut(v, PasD).Y = 0
                        End If
                    End If
                    v = v + 1
                Loop
                PasD = PasD + 1
                w = w + 1
            Loop
        End If
        '_______Calcule les coords des diamètres cas style au centre__________'
        If optXYCentre.Checked = True Then
            '_____________________________________________
            w = 0
            Do While w <= upTBHt - 1
                v = 1
                Do While v <= NColHaut
                    If TBHt(v, w).HtY <> "     --     " Then
                        DHaut(v, PasD).R = DDx
                        DHaut(v, PasD).X = TBHt(1, w).CooX - (DDx / 2)
                        DHaut(v, PasD).Y = TBHt(v, w).CooY + (DDx / 2)
                        '_____________________________________________

                        F = TBHt(1, w).Aa / 10
                        If F - Math.Truncate(F) = 0.5 Then
                            DHaut(v, PasD).R = NcaraCourbeD
                            DHaut(v, PasD).X = TBHt(1, w).CooX - (NcaraCourbeD / 2)
                            DHaut(v, PasD).Y = TBHt(v, w).CooY + (NcaraCourbeD / 2)
                        End If
                        If F - Math.Truncate(F) = 0 Then
                            DHaut(v, PasD).R = DDy
                            DHaut(v, PasD).X = TBHt(1, w).CooX - (DDy / 2)
                            DHaut(v, PasD).Y = TBHt(v, w).CooY + (DDy / 2)
                        End If

                        If TBHt(1, w).CooX = xCe Then
                            DHaut(v, PasD).R = 0
                            DHaut(v, PasD).X = 0
                            DHaut(v, PasD).Y = 0
                        End If

                        ' In centre mode, points at X equal to xSd are also suppressed.
                        If TBHt(1, w).CooX = xSd Then
                            DHaut(v, PasD).R = 0
                            DHaut(v, PasD).X = 0
                            DHaut(v, PasD).Y = 0
                        End If
                    End If
                    v = v + 1
                Loop
                PasD = PasD + 1
                w = w + 1
            Loop
        End If


        If FlagCourbeInverse = False Then
            v = 1
            Do While v <= upTiDHaut
                ' Each label is moved left by half its character count times 9 (or 12) uTCx. For
                ' example, "+ 20°" has 5 characters, so it moves 22.5 uTCx at latitudes of 23 or
                ' more. A cleared title has length 0 and moves only in Y.
                p = Len(TiDHaut(1, v).Titre)
                F = p
                Select Case LatitudeEnDegré
                    Case Is >= 23
                        TiDHaut(1, v).X = TiDHaut(1, v).X - ((F / 2) * 9 * uTCx)
                        TiDHaut(1, v).Y = TiDHaut(1, v).Y + (9 * (uTCx + uTCy) / 2)
                    Case Is < 23
                        TiDHaut(1, v).X = TiDHaut(1, v).X - ((F / 2) * 12 * uTCx)
                        TiDHaut(1, v).Y = TiDHaut(1, v).Y + (12 * (uTCx + uTCy) / 2)
                End Select
                v = v + 1
            Loop
        End If


        If FlagCourbeInverse = True Then
            v = 1
            Do While v <= upTiDHaut
                p = Len(TiDHaut(1, v).Titre)
                F = p
                ' In the inverse case, first labels move left and up a fixed 16-unit step. Second
                ' labels move right by half their length times 3 uTCx, which keeps the two titles
                ' of a curve apart.
                TiDHaut(1, v).X = TiDHaut(1, v).X - ((F / 2) * 12 * uTCx)
                TiDHaut(1, v).Y = TiDHaut(1, v).Y + (16 * (uTCx + uTCy) / 2)
                v = v + 1
            Loop
            v = 1
            Do While v <= upTiDHaut
                p = Len(TiDHaut(2, v).Titre)
                F = p
                TiDHaut(2, v).X = TiDHaut(2, v).X + ((F / 2) * 3 * uTCx)
                TiDHaut(2, v).Y = TiDHaut(2, v).Y + (12 * (uTCx + uTCy) / 2)
                v = v + 1
            Loop
        End If

    End Sub

#End Region

#Region "Calcul azimut et hauteurs d'un style décalé"
    '______Calcul des limites d'azimut et d'hauteur cas 8_________
    Private Sub SUDsoir_LimitesAziHt_cas8()
        Dim DcliRad1, AzDroit, AzGuche, Dct, Dcd As Double
        Dim SDbGbis As Double
        Dim Tx5 As String
        '____________________________________________________
        flagAzi_HT_Calculfait = False
        ' When the style's left distance plus half its length St exceeds the table width, a
        ' critical message is shown and the form is closed, and none of the limits below are
        ' computed.
        If SDbG + (St / 2) > LargeurTable Then
            Tx1 = "La distance au bord gauche de la table est trop grande." & vbCrLf & vbCrLf
            Tx1 = Tx1 & "Afficher l'épure:" & vbCrLf
            Tx1 = Tx1 & "<Dessiner la table>" & vbCrLf
            Tx1 = Tx1 & "<Modifier les paramètres de la table>" & vbCrLf & vbCrLf
            Tx1 = Tx1 & "Diminuer la distance au bord gauche ou diminuer" & vbCrLf
            Tx1 = Tx1 & "la longueur du style et relancer le calcul." & vbCrLf
            Tx5 = "Revoir la position ou la longueur du style."
            Dim Style3 As MsgBoxStyle
            Style3 = MsgBoxStyle.Critical
            MsgBox(Tx1, Style3, Tx5)
            Me.Close()
        Else
            DcliRad1 = RécupDécli * JP_RDD
            ' The declination is negated here; SUDmatin_HAUTEUR_cas7 subtracts angleDécli from
            ' each azimuth.
            angleDécli = -RécupDécli
            DistBD = LargeurTable - DistBG
            ' The usable distances sit 0.01 inside each table edge.
            DstGauche = DistBG - 0.01
            DstDroite = DistBD - 0.01

            ' The plage X limits are taken relative to xSd, widened by 0.01 on each side, then
            ' clamped to the usable table distances.
            Dct = XminPlage - 0.01 - xSd
            Dcd = XmaxPlage + 0.01 - xSd
            If Dct < -DstGauche Then Dct = -DstGauche
            If Dcd > DstDroite Then Dcd = DstDroite

            ' aG and aD are the arctangents of those offsets over Sd, scaled by JP_RDD.
            aG = Math.Atan(Dct / Sd) * JP_RDD
            aD = Math.Atan(Dcd / Sd) * JP_RDD
            Phi = Math.Abs(RécupLat)
            DécliSol = JP_JUIN * JP_GR

            ' Angle is the arcsine of sin(Phi + DécliSol) minus cos(Phi + DécliSol) times
            ' tan(Phi). It is scaled by JP_RDD, increased by 1 and then by 90, and rounded into
            ' azGbis.
            Angle = Math.Asin((Math.Sin(Phi + DécliSol)) - (Math.Cos(Phi + DécliSol) * Math.Tan(Phi)))
            Angle = Angle * JP_RDD + 1
            Angle = 90 + Angle
            azGbis = Math.Round(Angle)

            azG = DcliRad1 - aG
            azD = DcliRad1 - aD
            ' Math.Round rounds halves to even, so 120.5 becomes 120 and 121.5 becomes 122.
            azG = Math.Round(azG)
            azD = Math.Round(azD)

            Tx1 = azD
            Tx2 = "° Ouest"
            Tx3 = azG
            Tx4 = "° Ouest"
            If azG = 180 Then
                Tx3 = azG
                Tx4 = "° Sud"
            End If
            ' Past 180, the range text runs through South into East. For example, azD = 100 and
            ' azG = 200 show "De 100° Ouest  à  180° Sud  et  160° Est".
            If azG > 180 Then
                Tx3 = " 180° Sud  et  " & 360 - azG
                Tx4 = "° Est"
            End If

            txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à " & Tx3 & Tx4
            ' Runs only after azG, azD and azGbis are set, since the azimuth step depends on them.
            SUDsoir_AZIMUTH_cas8()
        End If
    End Sub


#End Region


End Class
