' Filters and lays out the points of the TBHt height grid for a two-range table, and computes the
' azimuth limits of the two ranges. In TBHt, column 1's CooX gives a row's x and each column's
' CooY gives its y. A rejected point gets CooY = 0 and HtY set to the dash marker, which later
' passes test by exact string comparison. The drawing pass copies only points whose HtY is not
' that marker into DHaut, so the filter must run first. Rows 0..Plage1 form the first range, row
' Plage1 + 1 is noon, and rows from Plage1 + 2 form the second range.
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rejects TBHt points outside the boundary polylines TG, TA and TA2 or outside fixed limits,
    ''' then tags noon, clears an empty second range, trims stray points per column and drops points
    ''' beyond LimRDec. Each polyline is read as consecutive point pairs and ends at the first point
    ''' equal to (0, 0) or at its up-bound, and the pair read needs an element at index up-bound.
    ''' </summary>
    Private Sub SUDmatin_2Plages_HAUTEURfiltre_cas9()
        '-----------------------------------hauteurs------------------------------------------------------
        '2Plages
        Plage1 = Math.Round(azD - azG) + 1

        Dim v3 As Integer
        Dim NcolH As Integer

        Dim X3GD As Single
        Dim Y3GD As Single
        Dim X4GD As Single
        Dim Y4GD As Single
        Dim x3 As Single
        Dim y3 As Single

        Dim Atan1 As Double
        Dim Atan2 As Double
        Dim a As Integer

        ' TG pass: a point inside a segment's y span and at or right of TG(a) is compared by its
        ' angle from the vertical at TG(a). An angle larger than the segment's own puts it right
        ' of the segment, and it is rejected. FlagCourbeInverse is read as it stands on entry,
        ' before it is recomputed from TA below.
        If upTG <> 0 Then
            For a = 0 To upTG - 1
                X3GD = TG(a).X
                Y3GD = TG(a).Y
                X4GD = TG(a + 1).X
                Y4GD = TG(a + 1).Y
                If X4GD = 0 And Y4GD = 0 Then Exit For
                Atan1 = Math.Atan((X4GD - X3GD) / (Y3GD - Y4GD))
                For v3 = 0 To Plage1
                    For NcolH = 1 To NColHaut
                        If FlagCourbeInverse = False Then

                            ' The right-style mode tests the point shifted by Dltx and Dlty and
                            ' the centre mode uses raw coordinates. If neither option is checked,
                            ' x3 and y3 keep the previous point's values.
                            If optXYStyleDroit.Checked Then
                                x3 = TBHt(1, v3).CooX + CSng(Dltx)
                                y3 = TBHt(NcolH, v3).CooY - CSng(Dlty)
                            End If
                            If optXYCentre.Checked Then
                                x3 = TBHt(1, v3).CooX
                                y3 = TBHt(NcolH, v3).CooY
                            End If

                            ' Y3GD is taken as the upper end, so segments are expected to descend
                            ' from TG(a) to TG(a + 1). A zero denominator in these Single
                            ' divisions gives an infinity or NaN instead of an exception, and a
                            ' NaN angle compares false, so the point is kept.
                            If y3 <= Y3GD And y3 >= Y4GD Then
                                If x3 >= X3GD Then
                                    Atan1 = Math.Atan((X4GD - X3GD) / (Y3GD - Y4GD))
                                    Atan2 = Math.Atan((x3 - X3GD) / (Y3GD - y3))
                                    If Atan2 > Atan1 Then
                                        TBHt(NcolH, v3).CooY = 0
                                        TBHt(NcolH, v3).HtY = "     --     "
                                    End If
                                End If
                            End If
                            ' The corner right of xDécembre and above yDécembre is rejected
                            ' whatever the segment is.
                            If x3 > xDécembre And y3 > yDécembre Then
                                TBHt(NcolH, v3).CooY = 0
                                TBHt(NcolH, v3).HtY = "     --     "
                            End If
                        End If
                    Next
                Next
            Next
        End If
        '------------------MatriceTA-----------------------------------------------------------------
        FlagCourbeInverse = False
        ' Looks for a turn-back in TA, meaning two rising steps in a row. With Y values 5, 3, 4, 6
        ' it triggers at a = 1 and stores TA(1).X in InversionETEx. The flag is cleared just above
        ' so the result of an earlier call does not carry over, and the test reads TA(a + 2), one
        ' element past upTA.
        For a = 0 To upTA - 1
            Y3GD = TA(a).Y
            X4GD = TA(a + 1).X
            Y4GD = TA(a + 1).Y
            If X4GD = 0 And Y4GD = 0 Then Exit For
            If Y4GD > Y3GD Then
                If TA(a + 2).Y > Y4GD Then
                    InversionETEx = TA(a).X
                    FlagCourbeInverse = True
                    Exit For
                End If
            End If
        Next

        Dim Atan3 As Double
        Dim Atan4 As Double
        ' Inverted curve: TA is walked backwards, with each segment running from TA(a + 1) to
        ' TA(a), and rows go from Plage1 down to 0. Points right of InversionETEx are tested
        ' against descending segments and points left of it against rising ones.
        If FlagCourbeInverse Then
            For a = upTA - 1 To 0 Step -1

                X3GD = TA(a + 1).X
                Y3GD = TA(a + 1).Y
                ' A (0, 0) at TA(a + 1) is the end marker, so a is stepped back one and the
                ' segment starts at the last real point. Because a is the For variable, the walk
                ' then continues from the lowered index.
                If X3GD = 0 And Y3GD = 0 Then
                    a = a - 1
                    X3GD = TA(a + 1).X
                    Y3GD = TA(a + 1).Y
                End If
                X4GD = TA(a).X
                Y4GD = TA(a).Y

                For v3 = Plage1 To 0 Step -1
                    For NcolH = 1 To NColHaut
                        If optXYStyleDroit.Checked Then
                            x3 = TBHt(1, v3).CooX + CSng(Dltx)
                            y3 = TBHt(NcolH, v3).CooY - CSng(Dlty)
                        End If
                        If optXYCentre.Checked Then
                            x3 = TBHt(1, v3).CooX
                            y3 = TBHt(NcolH, v3).CooY
                        End If
                        ' Here a point left of the descending segment is rejected. For a segment
                        ' from (10, 20) to (4, 12), atan(6 / 8) ≈ 0.64, and the point (5, 18)
                        ' gives atan(5 / 2) ≈ 1.19, so it is rejected, since the segment is at x =
                        ' 8.5 for y = 18. On this side any point above DécembreY is also rejected,
                        ' even outside the y span.
                        If Y3GD >= Y4GD Then
                            If x3 >= InversionETEx Then
                                If y3 <= Y3GD And y3 >= Y4GD Then
                                    If X3GD >= X4GD Then
                                        If x3 <= X3GD Then
                                            Atan3 = Math.Atan((X3GD - X4GD) / (Y3GD - Y4GD))
                                            Atan4 = Math.Atan((X3GD - x3) / (Y3GD - y3))
                                            If Atan4 > Atan3 Then
                                                TBHt(NcolH, v3).CooY = 0
                                                TBHt(NcolH, v3).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                                If y3 > DécembreY Then
                                    TBHt(NcolH, v3).CooY = 0
                                    TBHt(NcolH, v3).HtY = "     --     "
                                End If
                            End If
                        End If

                        ' Rising segment, left of the turn-back. In both sub-cases a point right
                        ' of the segment is rejected: measured rightwards from the lower end, that
                        ' point has the larger angle, and measured leftwards, it has the smaller
                        ' one.
                        If Y3GD < Y4GD Then
                            If x3 <= InversionETEx Then
                                If y3 >= Y3GD And y3 <= Y4GD Then
                                    If X3GD < X4GD Then
                                        If x3 >= X3GD Then
                                            Atan3 = Math.Atan((X4GD - X3GD) / (Y4GD - Y3GD))
                                            Atan4 = Math.Atan((x3 - X3GD) / (y3 - Y3GD))
                                            If Atan4 > Atan3 Then
                                                TBHt(NcolH, v3).CooY = 0
                                                TBHt(NcolH, v3).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                    If X3GD >= X4GD Then
                                        If x3 >= X4GD Then
                                            Atan3 = Math.Atan((X3GD - X4GD) / (Y4GD - Y3GD))
                                            Atan4 = Math.Atan((X3GD - x3) / (y3 - Y3GD))
                                            If Atan4 < Atan3 Then
                                                TBHt(NcolH, v3).CooY = 0
                                                TBHt(NcolH, v3).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        If x3 >= xDécembre And y3 > yDécembre Then
                            TBHt(NcolH, v3).CooY = 0
                            TBHt(NcolH, v3).HtY = "     --     "
                        End If
                    Next
                Next
            Next
        End If

        ' Normal curve, same backward walk. A segment running right is tested by its slope from
        ' the horizontal, and a point below it is rejected. A segment running left is tested by
        ' the angle from the vertical at its lower end, and a point right of it is rejected.
        If FlagCourbeInverse = False Then

            For a = upTA - 1 To 0 Step -1

                X3GD = TA(a + 1).X
                Y3GD = TA(a + 1).Y
                If X3GD = 0 And Y3GD = 0 Then
                    a = a - 1
                    X3GD = TA(a + 1).X
                    Y3GD = TA(a + 1).Y
                End If
                X4GD = TA(a).X
                Y4GD = TA(a).Y

                For v3 = Plage1 To 0 Step -1
                    For NcolH = 1 To NColHaut
                        If optXYStyleDroit.Checked Then
                            x3 = TBHt(1, v3).CooX + CSng(Dltx)
                            y3 = TBHt(NcolH, v3).CooY - CSng(Dlty)
                        End If
                        If optXYCentre.Checked Then
                            x3 = TBHt(1, v3).CooX
                            y3 = TBHt(NcolH, v3).CooY
                        End If
                        ' Example: the segment (0, 0)–(10, 5) has angle atan(0.5) ≈ 0.46, and the
                        ' point (8, 2) gives atan(0.25) ≈ 0.24, which is below the line (y = 4 at
                        ' x = 8), so it is rejected. A vertical segment (X4GD = X3GD) enters
                        ' neither branch.
                        If X4GD > X3GD Then
                            Atan1 = Math.Atan((Y4GD - Y3GD) / (X4GD - X3GD))
                            Atan2 = Math.Atan((y3 - Y3GD) / (x3 - X3GD))
                            If y3 >= Y3GD And y3 <= Y4GD Then
                                If x3 >= X3GD Then
                                    If Atan2 < Atan1 Then
                                        TBHt(NcolH, v3).CooY = 0
                                        TBHt(NcolH, v3).HtY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        If X4GD < X3GD Then
                            Atan1 = Math.Atan((X3GD - X4GD) / (Y4GD - Y3GD))
                            Atan2 = Math.Atan((X3GD - x3) / (y3 - Y3GD))
                            If y3 >= Y3GD And y3 <= Y4GD Then
                                If x3 >= X4GD Then
                                    If Atan2 < Atan1 Then
                                        TBHt(NcolH, v3).CooY = 0
                                        TBHt(NcolH, v3).HtY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        If x3 >= xDécembre And y3 > yDécembre Then
                            TBHt(NcolH, v3).CooY = 0
                            TBHt(NcolH, v3).HtY = "     --     "
                        End If
                        If x3 > DécembreX And y3 < DécembreY Then
                            TBHt(NcolH, v3).CooY = 0
                            TBHt(NcolH, v3).HtY = "     --     "
                        End If
                        'En dessous de la ligne d'horizon
                        If y3 < DécembreY Then
                            TBHt(NcolH, v3).CooY = 0
                            TBHt(NcolH, v3).HtY = "     --     "
                        End If
                    Next
                Next
            Next
        End If

        '2Plages
        Dim X1G As Single
        Dim y1G As Single
        Dim X2G As Single
        Dim y2G As Single
        ' Second range: each TA2 segment is applied to rows Plage1 + 2 to upTBHt. Whether
        ' xDécembre2 lies at or right of Décembre2X picks the direction the boundary runs, and
        ' with it the side that is rejected.
        For a = 0 To upTA2 - 1
            X1G = TA2(a).X
            y1G = TA2(a).Y
            X2G = TA2(a + 1).X
            y2G = TA2(a + 1).Y
            If X2G = 0 And y2G = 0 Then Exit For

            For v3 = Plage1 + 2 To upTBHt
                For NcolH = 1 To NColHaut
                    If optXYStyleDroit.Checked Then
                        x3 = TBHt(1, v3).CooX + CSng(Dltx)
                        y3 = TBHt(NcolH, v3).CooY - CSng(Dlty)
                    End If
                    If optXYCentre.Checked Then
                        x3 = TBHt(1, v3).CooX
                        y3 = TBHt(NcolH, v3).CooY
                    End If
                    ' For a segment running left and up, a point in its span with the larger angle
                    ' from the vertical at TA2(a) lies left of it and is rejected. Any point in
                    ' its x span below y1G or yDécembre2 is rejected too.
                    If xDécembre2 >= Décembre2X Then
                        If x3 <= X1G And x3 >= X2G Then
                            If y3 >= y1G And y3 <= y2G Then
                                Atan1 = Math.Atan((X1G - X2G) / (y2G - y1G))
                                Atan2 = Math.Atan((X1G - x3) / (y3 - y1G))
                                If Atan2 > Atan1 Then
                                    TBHt(NcolH, v3).CooY = 0
                                    TBHt(NcolH, v3).HtY = "     --     "
                                End If
                            End If
                            If y3 < y1G Then
                                TBHt(NcolH, v3).CooY = 0
                                TBHt(NcolH, v3).HtY = "     --     "
                            End If
                            If y3 < yDécembre2 Then
                                TBHt(NcolH, v3).CooY = 0
                                TBHt(NcolH, v3).HtY = "     --     "
                            End If
                        End If
                        ' Left of Décembre2X, the row's shared x in column 1 is zeroed as well, so
                        ' every later column and the radius check see x = 0 for that row.
                        If x3 < Décembre2X Then
                            TBHt(1, v3).CooX = 0
                            TBHt(NcolH, v3).CooY = 0
                            TBHt(NcolH, v3).HtY = "     --     "
                        End If
                    End If
                    ' For a segment running right and up, a point closer to the vertical at TA2(a)
                    ' than the segment lies left of it and is rejected. Points above y1G in the x
                    ' span and all points at or left of xDécembre2 are rejected as well.
                    If xDécembre2 < Décembre2X Then
                        If x3 >= X1G And x3 <= X2G Then
                            If y3 >= y1G And y3 <= y2G Then
                                Atan1 = Math.Atan((X2G - X1G) / (y2G - y1G))
                                Atan2 = Math.Atan((x3 - X1G) / (y3 - y1G))
                                If Atan2 < Atan1 Then
                                    TBHt(NcolH, v3).CooY = 0
                                    TBHt(NcolH, v3).HtY = "     --     "
                                End If
                            End If
                            If y3 > y1G Then
                                TBHt(NcolH, v3).CooY = 0
                                TBHt(NcolH, v3).HtY = "     --     "
                            End If
                            If x3 <= xDécembre2 Then
                                TBHt(NcolH, v3).CooY = 0
                                TBHt(NcolH, v3).HtY = "     --     "
                            End If
                        End If
                        If x3 <= xDécembre2 Then
                            TBHt(NcolH, v3).CooY = 0
                            TBHt(NcolH, v3).HtY = "     --     "
                        End If
                    End If
                Next
            Next
        Next

        'midi
        TBHt(1, Plage1 + 1).HtY = "   ***   "
        '2°plage
        If xJuin2 = 0 And Juin2X = 0 Then
            ' With no June and no December point for the second range, all its rows are blanked,
            ' including Azi and HtX. Noon's row was tagged just above with a marker different from
            ' the dash, so the dash tests never treat it as rejected.
            If xDécembre2 = 0 And Décembre2X = 0 Then
                For v3 = Plage1 + 2 To upTBHt
                    For NcolH = 1 To NColHaut
                        TBHt(NcolH, v3).Azi = "     --     "
                        TBHt(NcolH, v3).HtX = "     --     "
                        TBHt(NcolH, v3).CooY = 0
                        TBHt(NcolH, v3).HtY = "     --     "
                    Next
                Next
            End If
        End If

        ' Per-column trim. When row 0 has a y value and one of rows 1 to 3 is rejected, the row
        ' just before the first such row loses its HtY, while CooY is kept, which is enough to
        ' keep it out of the drawing. Example: if rows 0 and 1 are kept and row 2 is rejected, row
        ' 1 is hidden.
        For NcolH = 1 To NColHaut
            For v3 = 0 To 2
                If TBHt(NcolH, 0).CooY <> 0 And TBHt(NcolH, v3 + 1).HtY = "     --     " Then
                    TBHt(NcolH, v3).HtY = "     --     "
                    Exit For
                End If
            Next
            ' The first point standing alone between two rejected rows is rejected too, and then
            ' the loop stops, so at most one such point per column goes. The loop reads row v3 +
            ' 2, up to upTBHt.
            For v3 = 0 To upTBHt - 2
                If TBHt(NcolH, v3).HtY = "     --     " And TBHt(NcolH, v3 + 1).CooY <> 0 Then
                    If TBHt(NcolH, v3 + 2).HtY = "     --     " Then
                        TBHt(NcolH, v3 + 1).CooY = 0
                        TBHt(NcolH, v3 + 1).HtY = "     --     "
                        Exit For
                    End If
                End If
            Next
        Next

        Dim Dd As Double
        ' Radius limit in the same shifted or centre coordinates: the point (3, 4) gives Dd = 5
        ' and is rejected when LimRDec is below 5.
        For v3 = 0 To upTBHt
            For NcolH = 1 To NColHaut
                If optXYStyleDroit.Checked Then
                    x3 = TBHt(1, v3).CooX + CSng(Dltx)
                    y3 = TBHt(NcolH, v3).CooY - CSng(Dlty)
                End If
                If optXYCentre.Checked Then
                    x3 = TBHt(1, v3).CooX
                    y3 = TBHt(NcolH, v3).CooY
                End If

                Dd = Math.Sqrt(Math.Abs(x3 ^ 2) + Math.Abs(y3 ^ 2))
                If Dd > LimRDec Then
                    TBHt(NcolH, v3).CooY = 0
                    TBHt(NcolH, v3).HtY = "     --     "
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds the DHaut markers from the kept TBHt points and moves the TiDHaut title anchors.
    ''' DHaut is reallocated, and so cleared, to the row bound of TBHt. With one option checked, n
    ''' counts across both loops, so first-range row k lands in DHaut row k + 1 and second-range row
    ''' k in DHaut row k.
    ''' </summary>
    Private Sub SUDmatin_2Plages_HAUTEURdessin_cas9()

        Dim k As Integer
        Dim LongTitre As Integer
        Dim m As Integer
        Dim n As Integer
        Dim Phi As Double = Math.Abs(Latitude) * (180 / JP_Pi)
        ' Marker sizes in table units: S for ordinary rows, GS where Aa / 10 has the fraction 0.5,
        ' and ProxySolstice where it has none.
        Dim S As Single = uTCx * 2
        Dim GS As Single = uTCx * 4
        Dim ProxySolstice As Single = uTCx * 5

        upDHaut = upTBHt
        ReDim DHaut(NColHaut, upDHaut)

        n = 1
        flag2plages = True
        Dim LargeurTitre As Single

        ' Each kept point gets a marker of size R anchored at (CooX − R / 2, CooY + R / 2). Later
        ' size tests override earlier ones.
        If optXYStyleDroit.Checked Then
            'Jaunes 1°Plage
            For k = 0 To Plage1
                For m = 1 To NColHaut
                    If TBHt(m, k).HtY <> "     --     " Then
                        DHaut(m, n).R = S
                        DHaut(m, n).X = TBHt(1, k).CooX - S / 2
                        DHaut(m, n).Y = TBHt(m, k).CooY + S / 2
                        ' Exact test on the fractional part: Aa = 45 gives 4.5 − 4 = 0.5, which
                        ' selects GS, Aa = 40 gives 0, which selects ProxySolstice, and Aa = 43
                        ' keeps S.
                        If TBHt(1, k).Aa / 10 - Math.Truncate(TBHt(1, k).Aa / 10) = 0.5 Then
                            DHaut(m, n).R = GS
                            DHaut(m, n).X = TBHt(1, k).CooX - GS / 2
                            DHaut(m, n).Y = TBHt(m, k).CooY + GS / 2
                        End If
                        If TBHt(1, k).Aa / 10 - Math.Truncate(TBHt(1, k).Aa / 10) = 0 Then
                            DHaut(m, n).R = ProxySolstice
                            DHaut(m, n).X = TBHt(1, k).CooX - ProxySolstice / 2
                            DHaut(m, n).Y = TBHt(m, k).CooY + ProxySolstice / 2
                        End If

                        'midi
                        If TBHt(1, k).CooX = CSng(xCe) Then
                            ' The x is compared exactly with xCe converted to Single, and a match
                            ' gets a zero-size marker at (0, 0).
                            DHaut(m, n).R = 0
                            DHaut(m, n).X = 0
                            DHaut(m, n).Y = 0
                        End If
                    End If
                Next
                ' n advances even when no column of the row is kept, so DHaut rows stay aligned
                ' with TBHt rows.
                n = n + 1
            Next
        End If

        If optXYCentre.Checked Then
            'Jaunes 1°Plage
            For k = 0 To Plage1
                For m = 1 To NColHaut
                    If TBHt(m, k).HtY <> "     --     " Then
                        DHaut(m, n).R = S
                        DHaut(m, n).X = TBHt(1, k).CooX - S / 2
                        DHaut(m, n).Y = TBHt(m, k).CooY + S / 2
                        If TBHt(1, k).Aa / 10 - Math.Truncate(TBHt(1, k).Aa / 10) = 0.5 Then
                            DHaut(m, n).R = GS
                            DHaut(m, n).X = TBHt(1, k).CooX - GS / 2
                            DHaut(m, n).Y = TBHt(m, k).CooY + GS / 2
                        End If
                        If TBHt(1, k).Aa / 10 - Math.Truncate(TBHt(1, k).Aa / 10) = 0 Then
                            DHaut(m, n).R = ProxySolstice
                            DHaut(m, n).X = TBHt(1, k).CooX - ProxySolstice / 2
                            DHaut(m, n).Y = TBHt(m, k).CooY + ProxySolstice / 2
                        End If

                        'midi
                        If TBHt(1, k).CooX = CSng(xCe) Then
                            DHaut(m, n).R = 0
                            DHaut(m, n).X = 0
                            DHaut(m, n).Y = 0
                        End If
                        If TBHt(1, k).CooX = CSng(xSd) Then
                            DHaut(m, n).R = 0
                            DHaut(m, n).X = 0
                            DHaut(m, n).Y = 0
                        End If
                    End If
                Next
                n = n + 1
            Next
        End If

        'Titres
        If FlagCourbeInverse = False Then
            ' The first title row moves left by half its character count times 9 uTCx, and its Y
            ' grows by 12 times the mean of uTCx and uTCy. A 4-character title with both units at
            ' 1 moves 18 left and 12 in Y. The shift is applied to the stored coordinates, so each
            ' call moves them again.
            For k = 1 To upTiDHaut
                LongTitre = Len(TiDHaut(1, k).Titre)
                LargeurTitre = LongTitre
                TiDHaut(1, k).X = TiDHaut(1, k).X - LargeurTitre / 2 * 9 * uTCx
                TiDHaut(1, k).Y = TiDHaut(1, k).Y + 12 * (uTCx + uTCy) / 2
            Next
        End If
        ' For an inverted curve, the first row uses a Y offset of 14, and a second title row is
        ' placed with 1 uTCx per character and an offset of 16.
        If FlagCourbeInverse Then
            For k = 1 To upTiDHaut
                LongTitre = Len(TiDHaut(1, k).Titre)
                LargeurTitre = LongTitre
                TiDHaut(1, k).X = TiDHaut(1, k).X - LargeurTitre / 2 * 9 * uTCx
                TiDHaut(1, k).Y = TiDHaut(1, k).Y + 14 * (uTCx + uTCy) / 2
            Next
            For k = 1 To upTiDHaut
                LongTitre = Len(TiDHaut(2, k).Titre)
                LargeurTitre = LongTitre
                TiDHaut(2, k).X = TiDHaut(2, k).X - LargeurTitre / 2 * 1 * uTCx
                TiDHaut(2, k).Y = TiDHaut(2, k).Y + 16 * (uTCx + uTCy) / 2
            Next
        End If

        '2°Plage
        If optXYStyleDroit.Checked Then
            ' The second range is drawn from Plage1 + 2 to upTBHt - 1. Row Plage1 + 1 is noon and
            ' row upTBHt lies one degree past azD2, and they get no marker.
            For k = Plage1 + 2 To upTBHt - 1
                For m = 1 To NColHaut
                    If TBHt(m, k).HtY <> "     --     " Then
                        DHaut(m, n).R = S
                        DHaut(m, n).X = TBHt(1, k).CooX - S / 2
                        DHaut(m, n).Y = TBHt(m, k).CooY + S / 2
                        If TBHt(1, k).Aa / 10 - Math.Truncate(TBHt(1, k).Aa / 10) = 0.5 Then
                            DHaut(m, n).R = GS
                            DHaut(m, n).X = TBHt(1, k).CooX - GS / 2
                            DHaut(m, n).Y = TBHt(m, k).CooY + GS / 2
                        End If
                        If TBHt(1, k).Aa / 10 - Math.Truncate(TBHt(1, k).Aa / 10) = 0 Then
                            DHaut(m, n).R = ProxySolstice
                            DHaut(m, n).X = TBHt(1, k).CooX - ProxySolstice / 2
                            DHaut(m, n).Y = TBHt(m, k).CooY + ProxySolstice / 2
                        End If
                        If TBHt(1, k).CooX = CSng(xCe) Then
                            DHaut(m, n).R = 0
                            DHaut(m, n).X = 0
                            DHaut(m, n).Y = 0
                        End If
                    End If
                Next
                ' k stops at upTBHt − 1, so the DHaut row written here stays within upDHaut.
                n = n + 1
            Next
        End If

        If optXYCentre.Checked Then
            For k = Plage1 + 2 To upTBHt - 1
                For m = 1 To NColHaut
                    If TBHt(m, k).HtY <> "     --     " Then
                        DHaut(m, n).R = S
                        DHaut(m, n).X = TBHt(1, k).CooX - S / 2
                        DHaut(m, n).Y = TBHt(m, k).CooY + S / 2
                        If TBHt(1, k).Aa / 10 - Math.Truncate(TBHt(1, k).Aa / 10) = 0.5 Then
                            DHaut(m, n).R = GS
                            DHaut(m, n).X = TBHt(1, k).CooX - GS / 2
                            DHaut(m, n).Y = TBHt(m, k).CooY + GS / 2
                        End If
                        If TBHt(1, k).Aa / 10 - Math.Truncate(TBHt(1, k).Aa / 10) = 0 Then
                            DHaut(m, n).R = ProxySolstice
                            DHaut(m, n).X = TBHt(1, k).CooX - ProxySolstice / 2
                            DHaut(m, n).Y = TBHt(m, k).CooY + ProxySolstice / 2
                        End If
                        If TBHt(1, k).CooX = CSng(xCe) Then
                            DHaut(m, n).R = 0
                            DHaut(m, n).X = 0
                            DHaut(m, n).Y = 0
                        End If
                        If TBHt(1, k).CooX = CSng(xSd) Then
                            DHaut(m, n).R = 0
                            DHaut(m, n).X = 0
                            DHaut(m, n).Y = 0
                        End If
                    End If
                Next
                n = n + 1
            Next
        End If

        ' The third title row is placed regardless of FlagCourbeInverse: at 23° of latitude or
        ' more it uses 2 uTCx per character and an offset of 14, otherwise 1 and 16.
        For k = 1 To upTiDHaut
            LongTitre = Len(TiDHaut(3, k).Titre)
            LargeurTitre = LongTitre
            If Phi >= 23 Then
                TiDHaut(3, k).X = TiDHaut(3, k).X - LargeurTitre / 2 * 2 * uTCx
                TiDHaut(3, k).Y = TiDHaut(3, k).Y + 14 * (uTCx + uTCy) / 2
            End If
            If Phi < 23 Then
                TiDHaut(3, k).X = TiDHaut(3, k).X - LargeurTitre / 2 * 1 * uTCx
                TiDHaut(3, k).Y = TiDHaut(3, k).Y + 16 * (uTCx + uTCy) / 2
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks that the style fits, derives the azimuth limits of both ranges from the range extents
    ''' clamped to the table edges, shows them in txtLimitAzi and then calls
    ''' SUDsoir_2Plages_AZIMUTH_cas10. On the error path the form closes and nothing more runs.
    ''' </summary>
    Private Sub SUDsoir_2Plages_LimitesAziHt_cas10()
        flagAzi_HT_Calculfait = False
        ' Example: SDbG = 90 and St = 30 on a table 100 wide gives 105, so the method stops.
        If SDbG + St / 2 > LargeurTable Then
            Tx1 = "La distance au bord gauche de la table est trop grande." & vbCrLf & vbCrLf
            Tx1 = Tx1 & "Afficher l'épure:" & vbCrLf
            Tx1 = Tx1 & "<Dessiner la table>" & vbCrLf
            Tx1 = Tx1 & "<Modifier les paramètres de la table>" & vbCrLf & vbCrLf
            Tx1 = Tx1 & "Diminuer la distance au bord gauche ou diminuer" & vbCrLf
            Tx1 = Tx1 & "la longueur du style et relancer le calcul." & vbCrLf
            MsgBox(Tx1, vbCritical, "Revoir la position ou la longueur du style.")
            Me.Close()
            Exit Sub
        End If

        'la ligne du calcul est décalée du dl, le dl est donc à ajouter
        '(ou soustraire si dl gauche) à distBG
        If flagCentreFait Then DistBG = TempoBG + Dltx
        ' TempoBG keeps DistBG from before the first centre-mode shift, and later calls rebuild
        ' DistBG from it, so Dltx is added once, not once per call.
        If flagCentreFait = False Then
            If optXYCentre.Checked Then
                TempoBG = DistBG
                DistBG = DistBG + Dltx
                flagCentreFait = True
            End If
        End If
        '================================================
        Dim RadiantDecli As Double = RécupDécli * (180 / JP_Pi)
        angleDécli = RécupDécli
        Phi = Math.Abs(RécupLat)

        'plages horaires jour Juin
        DécliSol = (JP_JUIN) * (JP_Pi / 200)
        ' Math.Asin yields NaN when its argument leaves [-1, 1]. Otherwise the angle is converted
        ' with 180 / JP_Pi, increased by 1 and then by 90, and rounded into azGbis.
        Angle = Math.Asin(Math.Sin(Phi + DécliSol) - Math.Cos(Phi + DécliSol) * Math.Tan(Phi))
        Angle = Angle * (180 / JP_Pi) + 1
        Angle = 90 + Angle
        azGbis = Math.Round(Angle)

        DistBD = LargeurTable - DistBG
        DstGauche = DistBG - 0.01
        DstDroite = DistBD - 0.01

        'azimuth des extrémités aux bords de la table, 1°Plage
        Dim xmin As Double = XminPlage - 0.01 - xSd
        ' The extents, relative to xSd and widened by 0.01, are clamped to the room on each side,
        ' and aG and aD are the angles across distance Sd. Example: xmin = −20 and Sd = 20 give aG
        ' = −45, and with RadiantDecli = 30, azG = 360 − (30 + 45) = 285.
        Dim xmax As Double = XmaxPlage + 0.01 - xSd

        If xmin < -DstGauche Then xmin = -DstGauche
        If xmax > DstDroite Then xmax = DstDroite
        'xmin<0 car on a repéré ds le sens x de la table négatif
        aG = Math.Atan(xmin / Sd) * (180 / JP_Pi)
        aD = Math.Atan(xmax / Sd) * (180 / JP_Pi)

        azG = 360 - (RadiantDecli - aG)
        azD = 360 - (RadiantDecli - aD)
        azG = Math.Round(azG)
        azD = Math.Round(azD)

        Tx1 = azD
        Tx2 = azG
        Tx3 = "°Est"
        If azD = 180 Then Tx3 = "°Sud"

        '2°Plage
        Dim xmin2 As Double = XminPlage2 - 0.01 - xSd
        ' The second range works the same way but without the 360 wrap: RadiantDecli = 30 and aG2
        ' = −45 give azG2 = 75.
        Dim xmax2 As Double = XmaxPlage2 + 0.01 - xSd

        If xmin2 < -DstGauche Then xmin2 = -DstGauche
        If xmax2 > DstDroite Then xmax2 = DstDroite
        aG2 = Math.Atan(xmin2 / Sd) * (180 / JP_Pi)
        aD2 = Math.Atan(xmax2 / Sd) * (180 / JP_Pi)

        azG2 = RadiantDecli - aG2
        azD2 = RadiantDecli - aD2
        azG2 = Math.Round(azG2)
        azD2 = Math.Round(azD2)

        Tx4 = azG2
        Tx5 = azD2

        ' The tests below override this text in order, so the last one that holds wins. An azG2
        ' above 180 is shown as 360 − azG2 east, an azD above 180 ends the first range at south,
        ' and an empty first range is shown as 0 x 0.
        txtLimitAzi.Text = "De " & Tx2 & "°Est à " & Tx1 & Tx3 & "  <et>  " & Tx4 & "°Ouest à " & Tx5 & "°Ouest"
        If azG2 > 180 Then txtLimitAzi.Text = "De " & Tx2 & "°Est à " & Tx1 & Tx3 & "  <et>  " & Int(360 - azG2) & "°Est à 180°Sud et " & Tx5 & "°Ouest"
        If azD > 180 Then
            txtLimitAzi.Text = "De " & Tx2 & "°Est à 180°Sud°Ouest  <et>  " & Tx4 & "°Ouest à " & Tx5 & "°Ouest"
            If azG2 > 180 Then txtLimitAzi.Text = "De " & Tx2 & "°Est à 180°Sud°Ouest  <et>  " & Int(360 - azG2) & "°Est à 180°Sud et " & Tx5 & "°Ouest"
        End If
        If azG = azD Then
            txtLimitAzi.Text = "De 0 x 0  <et>  " & Tx4 & "°Ouest à " & Tx5 & "°Ouest"
            If azG2 > 180 Then txtLimitAzi.Text = "De 0 x 0  <et>  " & Int(360 - azG2) & "°Est à 180°Sud et " & Tx5 & "°Ouest"
        End If
        If xJuin = 0 And JuinX = 0 Then
            If xDécembre = DécembreX Then
                txtLimitAzi.Text = "De 0 x 0  <et>  " & Tx4 & "°Ouest à " & Tx5 & "°Ouest"
                If azG2 > 180 Then txtLimitAzi.Text = "De 0 x 0  <et>  " & Int(360 - azG2) & "°Est à 180°Sud et " & Tx5 & "°Ouest"
            End If
        End If
        SUDsoir_2Plages_AZIMUTH_cas10()
    End Sub

End Class
