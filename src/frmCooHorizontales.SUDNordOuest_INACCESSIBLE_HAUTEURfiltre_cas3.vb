' Hides points of the TBHt grid that lie behind two outline curves (TGtab and TAtab), builds
' drawing marks and label offsets for the points that remain, and computes and tabulates an
' azimuth range. A point is hidden by setting its CooY to 0 and its HtY to the dash marker. The
' cas3 drawing routine tests only HtY, so it has to run after the cas3 filter to skip hidden
' points. The cas4 path runs CourbesENVELOPPESinac, takes the azimuth range from the clamped table
' edges, fills TBAzi, and then calls the filter, GrilleAzimut and the drawing routine in that
' order. All routines work on form-level arrays and bounds, not on parameters.
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides TBHt points in three stages: against TGtab when xJuin &gt;= JuinX, then against TAtab
    ''' with separate rules for DécembreX &lt;= xDécembre and DécembreX &gt; xDécembre. It then
    ''' removes isolated points in each column. No point is ever restored. Hiding zeroes CooY, so
    ''' later tests read v = 0 for an already hidden point.
    ''' </summary>
    Private Sub SUDNordOuest_INACCESSIBLE_HAUTEURfiltre_cas3()
        Dim a, b, c As Integer, x1, y1, x2, y2, u, v, pY As Single, W As Double, w2 As Double
        Dim aYMrsContour As Single
        ' 1ERE ETAPE
        'recherche du point le plus haut de la courbe
        For a = 0 To upTGtab - 2
            aYMrsContour = 0
            x1 = TGtab(a).X : y1 = TGtab(a).Y
            x2 = TGtab(a + 1).X : y2 = TGtab(a + 1).Y
            ' A segment that ends at (0,0) marks the end of the filled part of the table, so the
            ' scan stops there. The loops read index a + 1, so TGtab must reach index upTGtab.
            If x2 = 0 And y2 = 0 Then Exit For
            If x1 < x2 Then
                aYMrsContour = TGtab(a).Y
                Exit For
            End If
        Next
        If xJuin >= JuinX Then
            For a = 0 To upTGtab - 1
                x1 = TGtab(a).X : y1 = TGtab(a).Y
                x2 = TGtab(a + 1).X : y2 = TGtab(a + 1).Y
                If x2 = 0 And y2 = 0 Then Exit For
                For b = 1 To NColHaut
                    For c = 0 To upTBHt
                        ' Every row c shares one x, stored in column 1, while each column b has
                        ' its own height v.
                        u = TBHt(1, c).CooX : v = TBHt(b, c).CooY
                        ' Right of xJuin, a point is hidden if it is above yJuin. It is also
                        ' hidden if its angle, seen from (xJuin, yJuin), is smaller than the angle
                        ' of the line to TGtab(1).
                        If u > xJuin And upTGtab > 1 Then
                            If v > yJuin Then
                                TBHt(b, c).CooY = 0
                                TBHt(b, c).HtY = "     --     "
                            End If
                            ' Example: xJuin = 4, yJuin = 2, TGtab(1) = (2,4) gives W = atan(2/2)
                            ' = 45°. The point (6,3) gives w2 = atan(1/−2) ≈ −26.6°, which is less
                            ' than W, so it is hidden.
                            W = Math.Atan((TGtab(1).Y - yJuin) / (xJuin - TGtab(1).X))
                            w2 = Math.Atan((v - yJuin) / (xJuin - u))
                            If w2 < W Then
                                TBHt(b, c).CooY = 0
                                TBHt(b, c).HtY = "     --     "
                            End If
                        End If
                        ' Between JuinX and xJuin, only segments running right to left (x1 >= x2)
                        ' are used, and only for points whose x lies within that segment.
                        If u >= JuinX And u <= xJuin Then
                            If x1 >= x2 Then
                                If u <= x1 And u >= x2 Then
                                    If v >= y2 Then
                                        TBHt(b, c).CooY = 0
                                        TBHt(b, c).HtY = "     --     "
                                    End If
                                    If v >= y1 And v <= y2 Then
                                        ' Example: the segment (5,1)→(3,3) gives W = atan(2/2) =
                                        ' 45°. The point (4,2.5) gives w2 = atan(1.5/1) ≈ 56.3°,
                                        ' which is greater than W, so it lies above the segment
                                        ' and is hidden.
                                        W = Math.Atan((y2 - y1) / (x1 - x2)) : w2 = Math.Atan((v - y1) / (x1 - u))
                                        If w2 > W Then
                                            TBHt(b, c).CooY = 0
                                            TBHt(b, c).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        End If

        ' 2èmEtape
        'recherche du point le plus haut de la courbe à droite de xDécembre
        'LIMITES EN HAUTEUR PAR FILTRE
        For a = 0 To upTAtab - 2
            pY = 0
            x1 = TAtab(a).X : y1 = TAtab(a).Y
            x2 = TAtab(a + 1).X : y2 = TAtab(a + 1).Y
            If x2 = 0 And y2 = 0 Then Exit For
            ' pY ends as the start Y of the first right-to-left segment lying right of xDécembre.
            ' It stays 0 when there is no such segment, and that 0 selects the rule set used in
            ' the second and third stages.
            If x2 > xDécembre Then
                If x1 > x2 Then
                    pY = TAtab(a).Y
                    Exit For
                End If
            End If
        Next
        If DécembreX <= xDécembre Then
            For a = 0 To upTAtab - 1
                x1 = TAtab(a).X : y1 = TAtab(a).Y
                x2 = TAtab(a + 1).X : y2 = TAtab(a + 1).Y
                If x2 = 0 And y2 = 0 Then Exit For
                For b = 1 To NColHaut
                    For c = 0 To upTBHt
                        u = TBHt(1, c).CooX : v = TBHt(b, c).CooY
                        ' When pY is 0: points left of DécembreX are hidden. Points right of
                        ' xDécembre and below yDécembre are tested by angle against the line from
                        ' (xDécembre, yDécembre) to TAtab(1). Right-to-left segments hide points
                        ' at or below their start, or below their slope.
                        If pY = 0 Then
                            If u < DécembreX Then
                                TBHt(b, c).CooY = 0
                                TBHt(b, c).HtY = "     --     "
                            End If
                            If u > xDécembre And v < yDécembre Then
                                W = Math.Atan((TAtab(1).Y - yDécembre) / (xDécembre - TAtab(1).X))
                                w2 = Math.Atan((v - yDécembre) / (xDécembre - u))
                                If w2 > W Then
                                    TBHt(b, c).CooY = 0
                                    TBHt(b, c).HtY = "     --     "
                                End If
                            End If
                            If x1 >= x2 And u <= xDécembre Then
                                If u <= x1 And u >= x2 Then
                                    If v <= y1 Then
                                        TBHt(b, c).CooY = 0
                                        TBHt(b, c).HtY = "     --     "
                                    End If
                                    If v >= y1 And v <= y2 Then
                                        W = Math.Atan((y2 - y1) / (x1 - x2)) : w2 = Math.Atan((v - y1) / (x1 - u))
                                        If w2 < W Then
                                            TBHt(b, c).CooY = 0
                                            TBHt(b, c).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' When pY is set, points at or above pY are filtered against right-to-left
                        ' segments, and points below pY against left-to-right segments.
                        If pY <> 0 Then
                            If v >= pY Then
                                If u < DécembreX Then
                                    TBHt(b, c).CooY = 0
                                    TBHt(b, c).HtY = "     --     "
                                End If
                                If u <= x1 And u >= x2 Then
                                    If v <= y1 Then
                                        TBHt(b, c).CooY = 0
                                        TBHt(b, c).HtY = "     --     "
                                    End If
                                    If v >= y1 And v <= y2 Then
                                        ' Example: the segment (5,3)→(3,4) gives W = atan(−1/−2) ≈
                                        ' 26.6°. The point (4,3.2) gives w2 = atan(−0.2/−1) ≈
                                        ' 11.3°, which is less than W, so it is hidden.
                                        W = Math.Atan((y1 - y2) / (x2 - x1)) : w2 = Math.Atan((y1 - v) / (u - x1))
                                        If w2 < W Then
                                            TBHt(b, c).CooY = 0
                                            TBHt(b, c).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                            If v < pY Then
                                If u < xDécembre And v < yDécembre Then
                                    ' les points bas de la courbe au dessus de l'horizontale yDécembre sont filtrés
                                    W = Math.Atan((TAtab(1).Y - yDécembre) / (xDécembre - TAtab(1).X))
                                    w2 = Math.Atan((v - yDécembre) / (xDécembre - u))
                                    If w2 > W Then
                                        TBHt(b, c).CooY = 0
                                        TBHt(b, c).HtY = "     --     "
                                    End If
                                End If
                                If u >= x1 And u <= x2 Then
                                    If v >= y1 Then
                                        W = Math.Atan((y2 - y1) / (x2 - x1)) : w2 = Math.Atan((v - y1) / (u - x1))
                                        If w2 > W Then
                                            TBHt(b, c).CooY = 0
                                            TBHt(b, c).HtY = "     --     "
                                        End If
                                    End If
                                End If
                                ' Points left of the segment's end whose height reaches the
                                ' segment's start are hidden outright, whatever their angle.
                                If u < x2 And v >= y1 Then
                                    TBHt(b, c).CooY = 0
                                    TBHt(b, c).HtY = "     --     "
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        End If

        ' 3ème étape
        If DécembreX > xDécembre Then
            ' This stage reuses the pY found by the second-stage scan, so that scan has to run
            ' even when the second stage's filter is skipped.
            For a = 0 To upTAtab - 1
                x1 = TAtab(a).X : y1 = TAtab(a).Y
                x2 = TAtab(a + 1).X : y2 = TAtab(a + 1).Y
                If x2 = 0 And y2 = 0 Then Exit For
                For b = 1 To NColHaut
                    For c = 0 To upTBHt
                        u = TBHt(1, c).CooX : v = TBHt(b, c).CooY
                        If pY <> 0 Then
                            If v >= pY Then
                                If u < DécembreX Then 'à gauche de la fenetre
                                    TBHt(b, c).CooY = 0
                                    TBHt(b, c).HtY = "     --     "
                                End If
                                If u <= x1 And u >= x2 Then
                                    If v <= y1 Then
                                        TBHt(b, c).CooY = 0
                                        TBHt(b, c).HtY = "     --     "
                                    End If
                                    If v >= y1 And v <= y2 Then
                                        W = Math.Atan((y1 - y2) / (x2 - x1)) : w2 = Math.Atan((y1 - v) / (u - x1))
                                        If w2 < W Then
                                            TBHt(b, c).CooY = 0
                                            TBHt(b, c).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                            If v < pY Then
                                If u < xDécembre Then
                                    W = Math.Atan((TAtab(1).Y - yDécembre) / (xDécembre - TAtab(1).X))
                                    w2 = Math.Atan((v - yDécembre) / (xDécembre - u))
                                    If w2 > W Then
                                        TBHt(b, c).CooY = 0
                                        TBHt(b, c).HtY = "     --     "
                                    End If
                                End If
                                If u >= x1 And u <= x2 Then
                                    If v >= y1 And v <= y2 Then
                                        W = Math.Atan((y2 - y1) / (x2 - x1)) : w2 = Math.Atan((v - y1) / (u - x1))
                                        If w2 > W Then
                                            TBHt(b, c).CooY = 0
                                            TBHt(b, c).HtY = "     --     "
                                        End If
                                    End If
                                End If
                                If u < x2 And v >= y2 Then
                                    TBHt(b, c).CooY = 0
                                    TBHt(b, c).HtY = "     --     "
                                End If
                            End If
                        End If
                        If pY = 0 Then
                            ' Without pY, points below yDécembre and left of xDécembre are hidden
                            ' directly rather than by an angle test.
                            If v < yDécembre And u < xDécembre Then
                                TBHt(b, c).CooY = 0
                                TBHt(b, c).HtY = "     --     "
                            End If
                            If u >= x1 And u <= x2 Then
                                If v >= y1 And v <= y2 Then
                                    W = Math.Atan((y2 - y1) / (x2 - x1)) : w2 = Math.Atan((v - y1) / (u - x1))
                                    If w2 > W Then
                                        TBHt(b, c).CooY = 0
                                        TBHt(b, c).HtY = "     --     "
                                    End If
                                End If
                            End If
                            If u < x2 And v >= y2 Then
                                TBHt(b, c).CooY = 0
                                TBHt(b, c).HtY = "     --     "
                            End If
                        End If
                    Next
                Next
            Next
        End If
        For b = 1 To NColHaut ' les points suivant un point resté à zéro par les filtres précédents sont supprimés
            ' If a column's first point is visible and one of points 1 to 3 is hidden, the point
            ' just before the first hidden one is marked too. Only HtY changes, which is enough
            ' because the drawing routine tests HtY alone.
            For c = 0 To 2
                If TBHt(b, 0).CooY <> 0 And TBHt(b, c + 1).HtY = "     --     " Then
                    TBHt(b, c).HtY = "     --     "
                    Exit For
                End If
            Next
            ' Hides the first visible point that sits between two hidden ones; only one such point
            ' per column is removed. The loop reads c + 2, which is why it stops at upTBHt − 2.
            For c = 0 To upTBHt - 2
                If TBHt(b, c).HtY = "     --     " And TBHt(b, c + 1).CooY <> 0 Then
                    If TBHt(b, c + 2).HtY = "     --     " Then
                        TBHt(b, c + 1).CooY = 0
                        TBHt(b, c + 1).HtY = "     --     "
                        Exit For
                    End If
                End If
            Next
            ' Among the last points, the first visible point that follows a hidden one gets only
            ' its HtY marked.
            For c = upTBHt - 3 To upTBHt - 1 'derniers points de l'Azimut
                If TBHt(b, c).HtY = "     --     " And TBHt(b, c + 1).CooY <> 0 Then
                    TBHt(b, c + 1).HtY = "     --     "
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds DHaut marks for every visible TBHt point and shifts the TiDHaut labels. DHaut is
    ''' re-created here, so any earlier marks are lost.
    ''' </summary>
    Private Sub SUDNordOuest_INACCESSIBLE_HAUTEURdessin_cas3()
        Dim i, A, LX, j As Integer, X1, GX, R1, R2 As Single
        R1 = uTCx * 2 : R2 = uTCx * 4 : GX = uTCx * 5 : upDHaut = upTBHt
        ' j starts at 1 and advances once per row i, even when the whole row is hidden. So
        ' DHaut(A, i + 1) always belongs to TBHt(A, i), and hidden points leave zeroed entries.
        ReDim DHaut(NColHaut, upDHaut) : j = 1 : flag1plage = True : flag2plages = False
        For i = 0 To upTBHt - 1
            For A = 1 To NColHaut
                If TBHt(A, i).HtY <> "     --     " Then
                    ' The mark position is offset by half the mark size from the point: −R/2 in X
                    ' and +R/2 in Y.
                    DHaut(A, j).R = R1 : DHaut(A, j).X = TBHt(1, i).CooX - R1 / 2 : DHaut(A, j).Y = TBHt(A, i).CooY + R1 / 2
                    ' Mark size depends on column 1's Aa. Aa = 15 gives 1.5 − 1 = 0.5, so R2
                    ' (4·uTCx). Aa = 20 gives 0, so GX (5·uTCx). Aa = 17 gives 0.7, which keeps R1
                    ' (2·uTCx).
                    If (TBHt(1, i).Aa) / 10 - Math.Truncate(TBHt(1, i).Aa / 10) = 0.5 Then
                        DHaut(A, j).R = R2 : DHaut(A, j).X = TBHt(1, i).CooX - R2 / 2 : DHaut(A, j).Y = TBHt(A, i).CooY + R2 / 2
                    End If
                    If (TBHt(1, i).Aa) / 10 - Math.Truncate(TBHt(1, i).Aa / 10) = 0.0 Then
                        DHaut(A, j).R = GX : DHaut(A, j).X = TBHt(1, i).CooX - GX / 2 : DHaut(A, j).Y = TBHt(A, i).CooY + GX / 2
                    End If
                End If
            Next
            j = j + 1
        Next
        ' Exactly one of the two label blocks runs, since neither changes Latitude. They differ
        ' only in the vertical shift: 13 versus 15 times (uTCx + uTCy) / 2.
        If Math.Abs(Latitude) > 0.5235987755982984 Then
            For i = 1 To upTiDHaut
                ' Labels at X <= 0 move left nine times as far per character as labels at X > 0.
                ' For example, a 6-character title with uTCx = 0.1 moves 2.7 on the left and 0.3
                ' on the right. The first branch only lowers X, so a label never gets both shifts.
                ' Shifts are added to the current positions, so each call moves the labels again.
                LX = Len(TiDHaut(1, i).Titre) : X1 = LX
                If TiDHaut(1, i).X <= 0 Then
                    TiDHaut(1, i).X = TiDHaut(1, i).X - X1 / 2 * 9 * uTCx
                    TiDHaut(1, i).Y = TiDHaut(1, i).Y + 13 * (uTCx + uTCy) / 2
                End If
                If TiDHaut(1, i).X > 0 Then
                    TiDHaut(1, i).X = TiDHaut(1, i).X - X1 / 2 * uTCx
                    TiDHaut(1, i).Y = TiDHaut(1, i).Y + 13 * (uTCx + uTCy) / 2
                End If
            Next
        End If
        If Math.Abs(Latitude) <= 0.5235987755982984 Then
            For i = 1 To upTiDHaut
                LX = Len(TiDHaut(1, i).Titre) : X1 = LX
                If TiDHaut(1, i).X <= 0 Then
                    TiDHaut(1, i).X = TiDHaut(1, i).X - X1 / 2 * 9 * uTCx
                    TiDHaut(1, i).Y = TiDHaut(1, i).Y + 15 * (uTCx + uTCy) / 2
                End If
                If TiDHaut(1, i).X > 0 Then
                    TiDHaut(1, i).X = TiDHaut(1, i).X - X1 / 2 * uTCx
                    TiDHaut(1, i).Y = TiDHaut(1, i).Y + 15 * (uTCx + uTCy) / 2
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Computes the azimuth range covered by the plage within the table, shows it in txtLimitAzi,
    ''' and then builds the azimuth table.
    ''' </summary>
    Private Sub SUDSudOuest_INACCESSIBLE_LimitesAziHt_cas4()
        Dim tDa, Dx, XdroitBis As Double
        CourbesENVELOPPESinac() 'tous les calculs des coordonnées de TGtab et TAtab se passent à l'intérieur
        tDa = RécupDécli * JP_RDD : angleDécli = -RécupDécli ' Il faut un signe - sinon ça remonte vers le nord
        ' The 0.01 margins keep the computed limits just inside the table edges.
        DistBD = LargeurTable - DistBG : DstGauche = DistBG - 0.01 : DstDroite = DistBD - 0.01
        Dx = XminPlage - 0.01 - XSdC : XdroitBis = XmaxPlage + 0.01 - XSdC
        ' Example: XminPlage = −3, XSdC = 0.5 and DistBG = 2 give Dx = −3.51, which is clamped to
        ' −DstGauche = −1.99.
        If Dx < -DstGauche Then
            Dx = -DstGauche
        End If
        If XdroitBis > DstDroite Then
            XdroitBis = DstDroite
        End If
        aG = Math.Atan(Dx / StyleDroitinac) * JP_RDD
        aD = Math.Atan(XdroitBis / StyleDroitinac) * JP_RDD
        Phi = Math.Abs(RécupLat) : DécliSol = JP_JUIN * JP_GR
        ' azGbis depends only on RécupLat and JP_JUIN and does not feed the range shown in
        ' txtLimitAzi.
        Angle = Math.Asin(Math.Sin(Phi + DécliSol) - Math.Cos(Phi + DécliSol) * Math.Tan(Phi))
        'angle °Ouest
        Angle = Angle * JP_RDD + 1 : Angle = 90.0 + Angle : azGbis = Math.Round(Angle)
        ' Both limits are measured from tDa. With StyleDroitinac positive and Dx below XdroitBis,
        ' aG < aD, so azG exceeds azD. The azimuth routine relies on this when it counts columns
        ' upward from azD.
        azG = tDa - aG
        azD = tDa - aD ' azimut ouest originel
        azG = Math.Round(azG) : azD = Math.Round(azD)
        Tx1 = azD : Tx2 = "° Ouest" : Tx3 = azG : Tx4 = "° Ouest"
        txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à " & Tx3 & Tx4
        SUDSudOuest_INACCESSIBLE_AZIMUTH_cas4()
    End Sub
    ''' <summary>
    ''' Fills TBAzi with one column per azimuth step of 10 and one row per height step, then
    ''' filters, copies x positions and draws. Row 1 holds the angle and labels, row 2 the x text,
    ''' row 3 Coté and row 4 the x. Height values start at row 3.
    ''' </summary>
    Private Sub SUDSudOuest_INACCESSIBLE_AZIMUTH_cas4()
        Dim j, i, NbAziTot, K As Integer
        Dim azLieu, azLieuCourt As String
        Dim Dy As Double
        ' Example: azD = 42 and azG = 78 give CInt(3.6) = 4 and Round(4.2)·10 = 40, so 5 columns
        ' at 40, 50, 60, 70 and 80. Both CInt and Math.Round send halves to the even value. TBAzi
        ' and TDAzi are dimensioned to 19 columns, so NColAzi must not exceed 19.
        NbAziTot = CInt((azG - azD) / 10) : nD = CInt(Math.Round(azD / 10) * 10)
        NColAzi = NbAziTot + 1 : upTBAzi = LHtMax + 4
        ReDim TBAzi(19, upTBAzi) : ReDim TDAzi(19, 1)
        Angle = nD
        For j = 1 To NColAzi
            TBAzi(j, 1).Aa = CSng(Angle) : azLieu = "° Ouest" : azLieuCourt = "°O."
            TBAzi(j, 1).Azi = CStr(Angle) & azLieu : TDAzi(j, 1).Titre = CStr(Angle) & azLieuCourt
            Dy = -(Math.Tan(Angle * JP_DDR + angleDécli) * StyleDroitinac)
            TBAzi(j, 3).Coté = StyleDroitinac / Math.Cos(Angle * JP_DDR + angleDécli)
            TBAzi(j, 4).CooX = CSng(Dy)
            TBAzi(j, 2).AziX = "x= " & Format(Dy, "#0.0000")
            ' Columns whose x falls off the table are cleared. Setting Coté to 0 then makes every
            ' later height in that column 0.
            If TBAzi(j, 4).CooX > CSng(DistBD) Or TBAzi(j, 4).CooX < CSng(-DistBG) Then
                TBAzi(j, 1).Azi = Nothing : TDAzi(j, 1).Titre = Nothing : TBAzi(j, 3).Coté = 0 : TBAzi(j, 4).CooX = 0
                TBAzi(j, 2).AziX = "     --     "
            End If
            Angle = Angle + 10
        Next j
        K = 3 : LimiteHt = HauteurTable - DistBH
        ' Row K = i + 2 holds the height for an angle of i − 1 in JP_DDR units, so i = 1 gives tan
        ' 0 = 0.
        For i = 1 To upTBAzi - 3
            Lim = 0 : TBAzi(1, i).Aa = CSng(i)
            For j = 1 To NColAzi
                Dy = TBAzi(j, 3).Coté * -Math.Tan((K - 3) * JP_DDR)
                TBAzi(j, K).CooY = CSng(Dy) : TBAzi(j, K).AziY = Format(Dy, "#0.0000")
                ' In VB, comparing a String with Nothing by = is also true for the empty string.
                If TBAzi(j, 1).Azi = Nothing Then
                    TBAzi(j, K).AziY = "     --     "
                End If
                ' Heights below the table's lower limit are dropped and count as 0 in Lim.
                If Dy < -LimiteHt Then
                    Dy = 0 : TBAzi(j, K).CooY = 0 : TBAzi(j, K).AziY = "     --     "
                End If
                Lim = Lim + Dy
            Next
            'Le dernier point est le premier du premier couloir et le critère d'arret
            If i > 4 Then
                ' After the fourth row, a row whose heights sum to 0 ends the table. upTBAzi = i +
                ' 2 keeps that row, and ReDim Preserve keeps the earlier rows.
                If Lim = 0 Then
                    upTBAzi = i + 2 : ReDim Preserve TBAzi(19, upTBAzi)
                    Exit For
                End If
            End If
            K = K + 1
        Next i
        SUDSudOuest_INACCESSIBLE_AZIMUTHfiltre_cas4()
        ' x positions are copied into row 3 only after the filter, just before GrilleAzimut and
        ' the drawing routine read the table.
        For j = 1 To NColAzi : TBAzi(j, 3).CooX = TBAzi(j, 4).CooX : Next
        flagAzimut = True : GrilleAzimut()
        SUDSudOuest_INACCESSIBLE_AZIMUTHdessin_cas4()
    End Sub

End Class
