' Builds the plotted horizon tables for two layouts of the form. For the south-west case, the
' filter method removes height points of TBHt that fall beyond the June (TGtab) and December
' (TAtab) polylines or past their reference points, and the drawing method turns the remaining
' points into sized markers in DHaut and shifts the TiDHaut titles. For the north-east case, the
' limits method clamps the beach extent to the table, turns it into the azimuth limits azG and
' azD, and then calls the azimuth method. That method fills TBAzi with one column per 10° step and
' one row per degree of height, then passes it to a filter, the grid and the drawing routines.
' Everything is shared through form-level fields, so the filter must run before the drawing
' method, and the limits method before the azimuth method.
Imports System.Math

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on TBHt in place. A cell is removed by setting CooY to 0 and HtY to the dash text, and
    ''' every later test and the drawing method look for that pair. X always comes from column 1,
    ''' because all columns of a row share one X, while Y comes from column K. Each segment loop
    ''' visits every cell once per polyline segment, so a cell blanked by one segment is read back
    ''' with y = 0 by the segments after it.
    ''' </summary>
    Private Sub SUDSudOuest_INACCESSIBLE_HAUTEURfiltre_cas4()
        Dim J As Integer
        Dim K As Integer
        Dim i As Integer
        Dim CooX1plage As Single
        Dim CooY1plage As Single
        Dim CooX2plage As Single
        Dim CooY2plage As Single
        Dim CooX2HtAzi As Single
        Dim CooY2HtAzi As Single
        Dim lim1 As Double
        Dim lim2 As Double
        Dim CooY1De As Single
        Dim CooY1Ju As Single

        For J = 0 To upTGtab - 2
            CooY1Ju = 0
            CooX1plage = TGtab(J).X
            CooY1plage = TGtab(J).Y
            CooX2plage = TGtab(J + 1).X
            CooY2plage = TGtab(J + 1).Y

            ' A (0,0) point ends a polyline, so no segment after it is examined.
            If (CooX2plage = 0) And (CooY2plage = 0) Then Exit For

            If (CooX1plage < CooX2plage) Then
                CooY1Ju = TGtab(J).Y
                Exit For
            End If
        Next

        ' azimut sur flanc droit
        If xJuin >= JuinX Then
            ' This loop reads TGtab(J + 1) up to index upTGtab, so the table must hold an entry
            ' there unless a (0,0) point ends it earlier.
            For J = 0 To upTGtab - 1
                CooX1plage = TGtab(J).X
                CooY1plage = TGtab(J).Y
                CooX2plage = TGtab(J + 1).X
                CooY2plage = TGtab(J + 1).Y
                If (CooX2plage = 0) And (CooY2plage = 0) Then Exit For
                For K = 1 To NColHaut
                    For i = 0 To upTBHt
                        CooX2HtAzi = TBHt(1, i).CooX
                        CooY2HtAzi = TBHt(K, i).CooY
                        ' azimuts INACCESSIBLES sur flanc DROIT
                        If ((CooX2HtAzi > xJuin) And (upTGtab > 1)) Then   ' "upTgtab>1" car si un seul point c'est la droite mer
                            ' Points right of xJuin are blanked if they are above yJuin, and also
                            ' if their angle from (xJuin, yJuin) is below the angle to TGtab(1).
                            ' For example, with the June point at (2,0) and TGtab(1) at (1,-1),
                            ' lim1 is atan(-1) = -45°. The point (3,-2) gives atan(2) ≈ 63°, so it
                            ' is kept.
                            If (CooY2HtAzi > yJuin) Then
                                TBHt(K, i).CooY = 0
                                TBHt(K, i).HtY = "     --     "
                            End If
                            lim1 = Atan((TGtab(1).Y - yJuin) / (xJuin - TGtab(1).X))  ' passage radians
                            lim2 = Atan((CooY2HtAzi - yJuin) / (xJuin - CooX2HtAzi))
                            If (lim2 < lim1) Then
                                TBHt(K, i).CooY = 0
                                TBHt(K, i).HtY = "     --     "
                            End If
                        End If
                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''

                        If ((CooX2HtAzi >= JuinX) And (CooX2HtAzi <= xJuin)) Then
                            ' Inside [JuinX, xJuin], only segments whose X does not increase are
                            ' used, and only for points whose x lies between the segment ends. A
                            ' point at or above Y2 is dropped. Between Y1 and Y2, the point is
                            ' dropped when it rises more steeply from the segment start than the
                            ' segment does. For segment (4,1)→(2,3), lim1 is 45°. The point
                            ' (3,2.5) gives about 56° and is blanked, while (3,1.5) gives about
                            ' 27° and is kept.
                            If CooX1plage >= CooX2plage Then
                                If ((CooX2HtAzi <= CooX1plage) And (CooX2HtAzi >= CooX2plage)) Then
                                    If (CooY2HtAzi >= CooY2plage) Then
                                        TBHt(K, i).CooY = 0
                                        TBHt(K, i).HtY = "     --     "
                                    End If
                                    ' on annule si sous le plateau
                                    If (CooY2HtAzi >= CooY1plage) And (CooY2HtAzi <= CooY2plage) Then
                                        lim1 = Atan((CooY2plage - CooY1plage) / (CooX1plage - CooX2plage))  ' passage radians
                                        lim2 = Atan((CooY2HtAzi - CooY1plage) / (CooX1plage - CooX2HtAzi))
                                        If (lim2 > lim1) Then
                                            TBHt(K, i).CooY = 0
                                            TBHt(K, i).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                            '''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        End If
                    Next
                Next
            Next
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                     DECEMBRE
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        For J = 0 To upTAtab - 2
            ' CooY1De is reset on every pass, so it stays 0 when no segment qualifies before the
            ' terminator or the end. A qualifying segment that starts at Y = 0 also leaves 0, and
            ' this 0 is what picks the branches below.
            CooY1De = 0
            CooX1plage = TAtab(J).X
            CooY1plage = TAtab(J).Y
            CooX2plage = TAtab(J + 1).X
            CooY2plage = TAtab(J + 1).Y

            If (CooX2plage = 0) And (CooY2plage = 0) Then Exit For

            ' The first segment whose end lies right of xDécembre and whose X decreases gives its
            ' starting height to CooY1De.
            If CooX2plage > xDécembre Then
                If CooX1plage > CooX2plage Then
                    CooY1De = TAtab(J).Y
                    Exit For
                End If

            End If
        Next

        ' azimut sur flanc droit
        If DécembreX <= xDécembre Then
            ' The CooY1De = 0 and CooY1De <> 0 branches below exclude each other. Tests within a
            ' branch all use the y read at the top, so a cell blanked by one test still goes
            ' through the remaining tests.
            For J = 0 To upTAtab - 1
                CooX1plage = TAtab(J).X
                CooY1plage = TAtab(J).Y
                CooX2plage = TAtab(J + 1).X
                CooY2plage = TAtab(J + 1).Y
                If (CooX2plage = 0) And (CooY2plage = 0) Then Exit For

                For K = 1 To NColHaut
                    For i = 0 To upTBHt
                        CooX2HtAzi = TBHt(1, i).CooX
                        CooY2HtAzi = TBHt(K, i).CooY

                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        ' avec piton DROITE sous horizon radasat
                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        If CooY1De = 0 Then
                            'azimut  < 270°
                            If (CooX2HtAzi < DécembreX) Then
                                ' With no stored height, every point left of DécembreX is blanked
                                ' outright.
                                TBHt(K, i).CooY = 0
                                TBHt(K, i).HtY = "     --     "
                            End If
                            ' on annule si sous le plateau
                            If (CooX2HtAzi > xDécembre) And (CooY2HtAzi < yDécembre) Then
                                ' The test is the reverse of the June one: a point right of and
                                ' below the December point is blanked when its angle from that
                                ' point exceeds the angle to TAtab(1).
                                lim1 = Atan((TAtab(1).Y - yDécembre) / (xDécembre - TAtab(1).X))  ' passage radians
                                lim2 = Atan((CooY2HtAzi - yDécembre) / (xDécembre - CooX2HtAzi))
                                If (lim2 > lim1) Then
                                    TBHt(K, i).CooY = 0
                                    TBHt(K, i).HtY = "     --     "
                                End If
                            End If
                            ' on annule si sous le plateau solaire
                            ' si sous le plateau solaire ET sous la première droite
                            If ((CooX1plage >= CooX2plage) And (CooX2HtAzi <= xDécembre)) Then
                                ' On a decreasing segment, a point at or below Y1 is dropped.
                                ' Between Y1 and Y2, the point is dropped when it is shallower
                                ' than the segment, which is the opposite of the June pass. With
                                ' segment (4,1)→(2,3), the point (3,1.5) at about 27° is below 45°
                                ' and is blanked here, although the June pass would keep it.
                                If ((CooX2HtAzi <= CooX1plage) And (CooX2HtAzi >= CooX2plage)) Then
                                    If (CooY2HtAzi <= CooY1plage) Then
                                        TBHt(K, i).CooY = 0
                                        TBHt(K, i).HtY = "     --     "
                                    End If
                                    ' si sous le plateau solaire ET ENTRE PENTE et première droite
                                    If (CooY2HtAzi >= CooY1plage) And (CooY2HtAzi <= CooY2plage) Then
                                        lim1 = Atan((CooY2plage - CooY1plage) / (CooX1plage - CooX2plage))  ' passage radians
                                        lim2 = Atan((CooY2HtAzi - CooY1plage) / (CooX1plage - CooX2HtAzi))
                                        If (lim2 < lim1) Then
                                            TBHt(K, i).CooY = 0
                                            TBHt(K, i).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        ' on annule si sous le plateau solaire tableau DROITE
                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        If (CooY1De <> 0) Then
                            ' When a height is stored, points at or above CooY1De are tested
                            ' first, and any such point left of DécembreX is dropped.
                            If ((CooY2HtAzi >= CooY1De)) Then

                                If (CooX2HtAzi < DécembreX) Then
                                    TBHt(K, i).CooY = 0
                                    TBHt(K, i).HtY = "     --     "
                                End If

                                ' si sous le plateau solaire ET sous la première droite
                                If ((CooX2HtAzi <= CooX1plage) And (CooX2HtAzi >= CooX2plage)) Then

                                    If (CooY2HtAzi <= CooY1plage) Then
                                        TBHt(K, i).CooY = 0
                                        TBHt(K, i).HtY = "     --     "
                                    End If
                                    ' si sous le plateau solaire ET ENTRE PENTE et première droite
                                    If ((CooY2HtAzi >= CooY1plage) And (CooY2HtAzi <= CooY2plage)) Then
                                        ' Numerator and denominator are both negated compared with
                                        ' the form used in the branch above, so lim1 and lim2 keep
                                        ' the same values.
                                        lim1 = Atan((CooY1plage - CooY2plage) / (CooX2plage - CooX1plage))  ' passage radians
                                        lim2 = Atan((CooY1plage - CooY2HtAzi) / (CooX2HtAzi - CooX1plage))
                                        If (lim2 < lim1) Then
                                            TBHt(K, i).CooY = 0
                                            TBHt(K, i).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If

                            ' on annule si sous le plateau solaire ET y2 <CooY1de
                            If (CooY2HtAzi < CooY1De) Then
                                ' si sous le plateau solaire ET sous la première droite
                                If ((CooX2HtAzi < xDécembre) And (CooY2HtAzi < yDécembre)) Then
                                    ' For points below the stored height, the same angle test
                                    ' against TAtab(1) applies when the point is left of and below
                                    ' the December point.
                                    lim1 = Atan((TAtab(1).Y - yDécembre) / (xDécembre - TAtab(1).X))  ' passage radians
                                    lim2 = Atan((CooY2HtAzi - yDécembre) / (xDécembre - CooX2HtAzi))
                                    If (lim2 > lim1) Then
                                        TBHt(K, i).CooY = 0
                                        TBHt(K, i).HtY = "     --     "
                                    End If
                                End If

                                ' The range test only matches segments whose X rises, and it drops
                                ' points above the line drawn from the segment start. For segment
                                ' (1,1)→(3,2), lim1 is about 27°. The point (2,2) gives 45° and is
                                ' blanked.
                                If ((CooX2HtAzi >= CooX1plage) And (CooX2HtAzi <= CooX2plage)) Then
                                    If (CooY2HtAzi >= CooY1plage) Then
                                        lim1 = Atan((CooY2plage - CooY1plage) / (CooX2plage - CooX1plage))  ' passage radians
                                        lim2 = Atan((CooY2HtAzi - CooY1plage) / (CooX2HtAzi - CooX1plage))
                                        If (lim2 > lim1) Then
                                            TBHt(K, i).CooY = 0
                                            TBHt(K, i).HtY = "     --     "
                                        End If

                                    End If
                                End If
                                ' Points left of the segment end and at or above Y1 are dropped
                                ' without any angle test.
                                If ((CooX2HtAzi < CooX2plage) And (CooY2HtAzi >= CooY1plage)) Then
                                    TBHt(K, i).CooY = 0
                                    TBHt(K, i).HtY = "     --     "
                                End If
                                '''''''''''''''''''''''''''''''''''''''''''''''
                            End If
                        End If
                    Next
                Next
            Next
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''
        ' avec palier au SOLSTICE
        '''''''''''''''''''''''''''''''''''''''''''''''''
        If DécembreX > xDécembre Then
            ' azimut sur flanc droit
            For J = 0 To upTAtab - 1
                ' Runs when DécembreX lies right of xDécembre, with the same structure as the
                ' previous pass. The differences are these: the angle test against TAtab(1) no
                ' longer requires y below yDécembre, the slope test also requires y ≤ Y2, and the
                ' final cut compares with Y2 instead of Y1.
                CooX1plage = TAtab(J).X
                CooY1plage = TAtab(J).Y
                CooX2plage = TAtab(J + 1).X
                CooY2plage = TAtab(J + 1).Y
                If (CooX2plage = 0) And (CooY2plage = 0) Then Exit For

                For K = 1 To NColHaut
                    For i = 0 To upTBHt
                        CooX2HtAzi = TBHt(1, i).CooX
                        CooY2HtAzi = TBHt(K, i).CooY

                        ' on annule si sous le plateau solaire tableau DROITE
                        If (CooY1De <> 0) Then
                            If ((CooY2HtAzi >= CooY1De)) Then

                                If (CooX2HtAzi < DécembreX) Then
                                    TBHt(K, i).CooY = 0
                                    TBHt(K, i).HtY = "     --     "
                                End If

                                ' si sous le plateau solaire ET sous la première droite
                                If ((CooX2HtAzi <= CooX1plage) And (CooX2HtAzi >= CooX2plage)) Then

                                    If (CooY2HtAzi <= CooY1plage) Then
                                        TBHt(K, i).CooY = 0
                                        TBHt(K, i).HtY = "     --     "
                                    End If
                                    ' si sous le plateau solaire ET ENTRE PENTE et première droite
                                    If ((CooY2HtAzi >= CooY1plage) And (CooY2HtAzi <= CooY2plage)) Then
                                        lim1 = Atan((CooY1plage - CooY2plage) / (CooX2plage - CooX1plage))  ' passage radians
                                        lim2 = Atan((CooY1plage - CooY2HtAzi) / (CooX2HtAzi - CooX1plage))
                                        If (lim2 < lim1) Then
                                            TBHt(K, i).CooY = 0
                                            TBHt(K, i).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If

                            ' on annule si sous le plateau solaire ET y2 <CooY1de
                            If (CooY2HtAzi < CooY1De) Then
                                ' si sous le plateau solaire ET sous la première droite
                                If (CooX2HtAzi < xDécembre) Then
                                    ' Any point left of xDécembre is tested here, whatever its
                                    ' height.
                                    lim1 = Atan((TAtab(1).Y - yDécembre) / (xDécembre - TAtab(1).X))  ' passage radians
                                    lim2 = Atan((CooY2HtAzi - yDécembre) / (xDécembre - CooX2HtAzi))
                                    If (lim2 > lim1) Then
                                        TBHt(K, i).CooY = 0
                                        TBHt(K, i).HtY = "     --     "
                                    End If
                                End If

                                If ((CooX2HtAzi >= CooX1plage) And (CooX2HtAzi <= CooX2plage)) Then
                                    If ((CooY2HtAzi >= CooY1plage) And (CooY2HtAzi <= CooY2plage)) Then
                                        ' Compared with the previous pass, this slope test adds
                                        ' the y ≤ Y2 bound.
                                        lim1 = Atan((CooY2plage - CooY1plage) / (CooX2plage - CooX1plage))  ' passage radians
                                        lim2 = Atan((CooY2HtAzi - CooY1plage) / (CooX2HtAzi - CooX1plage))
                                        If (lim2 > lim1) Then
                                            TBHt(K, i).CooY = 0
                                            TBHt(K, i).HtY = "     --     "
                                        End If

                                    End If
                                End If
                                ' Here the cut compares against the segment's end height Y2.
                                If ((CooX2HtAzi < CooX2plage) And (CooY2HtAzi >= CooY2plage)) Then
                                    TBHt(K, i).CooY = 0
                                    TBHt(K, i).HtY = "     --     "
                                End If
                                '''''''''''''''''''''''''''''''''''''''''''''''
                            End If

                        End If
                        '''''''''''''''''
                        If (CooY1De = 0) Then
                            ' With no stored height, a point both left of and below the December
                            ' point is removed outright.
                            If (CooY2HtAzi < yDécembre) And (CooX2HtAzi < xDécembre) Then
                                TBHt(K, i).CooY = 0
                                TBHt(K, i).HtY = "     --     "
                            End If

                            If ((CooX2HtAzi >= CooX1plage) And (CooX2HtAzi <= CooX2plage)) Then
                                If ((CooY2HtAzi >= CooY1plage) And (CooY2HtAzi <= CooY2plage)) Then
                                    ' This is the same rising-segment slope test, bounded by both
                                    ' segment heights.
                                    lim1 = Atan((CooY2plage - CooY1plage) / (CooX2plage - CooX1plage))  ' passage radians
                                    lim2 = Atan((CooY2HtAzi - CooY1plage) / (CooX2HtAzi - CooX1plage))
                                    If (lim2 > lim1) Then
                                        TBHt(K, i).CooY = 0
                                        TBHt(K, i).HtY = "     --     "
                                    End If
                                End If
                            End If

                            ' Points left of the segment end and at or above Y2 are dropped.
                            If ((CooX2HtAzi < CooX2plage) And (CooY2HtAzi >= CooY2plage)) Then
                                TBHt(K, i).CooY = 0
                                TBHt(K, i).HtY = "     --     "
                            End If
                            '''''''''''''''''''''''''''''''''
                        End If
                    Next i

                Next K
            Next J
        End If

        ' vérifie si des TB = 0 puis devient les suivants 0 également
        For J = 1 To NColHaut
            ' Near the top of each column: if row 0 is kept and one of rows 1 to 3 is blanked, the
            ' row just before the first blanked one gets only the dash text. Its CooY is kept, but
            ' the drawing method tests HtY, so the row still disappears. For example, if row 2 is
            ' the first blanked row, row 1 is hidden.
            For K = 0 To 2
                If ((TBHt(J, 0).CooY <> 0) And (TBHt(J, K + 1).HtY = "     --     ")) Then
                    TBHt(J, K).HtY = "     --     "
                    Exit For

                End If
            Next
            ' A single kept row lying between two blanked rows is fully blanked. Because of the
            ' Exit For, only the first such row per column is handled. For example, if rows 4 and
            ' 6 are blanked, row 5 is cleared. The loop reads up to row upTBHt.
            For K = 0 To upTBHt - 2
                If ((TBHt(J, K).HtY = "     --     ") And (TBHt(J, K + 1).CooY <> 0)) Then
                    If (TBHt(J, K + 2).HtY = "     --     ") Then
                        TBHt(J, K + 1).CooY = 0
                        TBHt(J, K + 1).HtY = "     --     "
                        Exit For
                    End If
                End If
            Next

            ' Among the last rows, the first kept row that follows a blanked one gets only its
            ' text blanked. Index K starts at upTBHt - 3, so this needs upTBHt of at least 3.
            For K = upTBHt - 3 To upTBHt - 1
                If ((TBHt(J, K).HtY = "     --     ") And (TBHt(J, K + 1).CooY <> 0)) Then
                    TBHt(J, K + 1).HtY = "     --     "
                    Exit For
                End If
            Next
        Next J

    End Sub

    ''' <summary>
    ''' Turns every TBHt cell whose HtY is not the dash text into a marker entry in DHaut, then
    ''' moves the TiDHaut title positions. It relies on the filter having already marked the hidden
    ''' cells.
    ''' </summary>
    Private Sub SUDSudOuest_INACCESSIBLE_HAUTEURdessin_cas4()

        Dim J As Integer, K As Integer, LGTitre As Integer, i As Integer
        Dim Haut As Double
        Dim LHT As Single

        Dim MiCHt As Single
        Dim MiCHt2 As Single
        Dim MiCHt3 As Single

        ' Three marker sizes, in uTCx units: 2 for ordinary points, 4 for points whose Aa ends in
        ' 5, and 5 for points whose Aa ends in 0.
        MiCHt = uTCx * 2
        MiCHt2 = uTCx * 4
        MiCHt3 = uTCx * 5

        Haut = Abs(Latitude) * 180 / PI
        ' TBHt row J goes to DHaut row J + 1. Counter i advances even when a whole row is hidden,
        ' so rows stay aligned, and TBHt row upTBHt is never copied.
        upDHaut = upTBHt
        ReDim DHaut(NColHaut, upDHaut)


        i = 1
        flag1plage = True
        flag2plages = False
        For J = 0 To upTBHt - 1
            For K = 1 To NColHaut
                ' Hidden cells are detected by the text alone, so cells hidden only by text in the
                ' filter's final pass are also skipped.
                If (TBHt(K, J).HtY <> "     --     ") Then
                    DHaut(K, i).R = MiCHt
                    ' The corner is shifted by half the size, left in X and up in Y, so a marker
                    ' of width R is centred on the point.
                    DHaut(K, i).X = TBHt(1, J).CooX - (MiCHt / 2)
                    DHaut(K, i).Y = TBHt(K, J).CooY + (MiCHt / 2)

                    ' With Aa = 15, 1.5 - 1 = 0.5 gives size 4. With Aa = 20 the difference is 0,
                    ' giving size 5. With Aa = 12 it is 0.2, so size 2 stays. Fix truncates toward
                    ' zero, so Aa = -15 gives -0.5 and keeps the small size.
                    If (((TBHt(1, J).Aa / 10) - Fix(TBHt(1, J).Aa / 10)) = 0.5) Then
                        DHaut(K, i).R = MiCHt2
                        DHaut(K, i).X = TBHt(1, J).CooX - (MiCHt2 / 2)
                        DHaut(K, i).Y = TBHt(K, J).CooY + (MiCHt2 / 2)
                    End If
                    If (((TBHt(1, J).Aa / 10) - Fix(TBHt(1, J).Aa / 10)) = 0) Then
                        DHaut(K, i).R = MiCHt3
                        DHaut(K, i).X = TBHt(1, J).CooX - (MiCHt3 / 2)
                        DHaut(K, i).Y = TBHt(K, J).CooY + (MiCHt3 / 2)
                    End If

                    ' A point whose X equals xCe gets a zero-sized marker at the origin.
                    If (TBHt(1, J).CooX = xCe) Then
                        DHaut(K, i).R = 0
                        DHaut(K, i).X = 0
                        DHaut(K, i).Y = 0
                    End If
                End If

            Next K
            i = i + 1
        Next J

        ' Latitude is in radians here. Titles are moved in place, so each call shifts them again.
        ' A title on the left or at X = 0 moves left by 4.5 uTCx per character, so six characters
        ' move it 27 uTCx; a title on the right moves left by half its length in uTCx. Both move
        ' down 13 averaged units, or 15 when the latitude is 30° or less.
        If (Abs(Latitude) > 30 * PI / 180) Then
            For J = 1 To upTiDHaut
                LGTitre = Len(TiDHaut(1, J).Titre)
                LHT = LGTitre
                If (TiDHaut(1, J).X <= 0) Then
                    TiDHaut(1, J).X = (TiDHaut(1, J).X - ((LHT / 2) * 9 * uTCx))
                    TiDHaut(1, J).Y = TiDHaut(1, J).Y + (13 * (uTCx + uTCy) / 2)
                End If
                If (TiDHaut(1, J).X > 0) Then
                    TiDHaut(1, J).X = (TiDHaut(1, J).X - ((LHT / 2) * uTCx))
                    TiDHaut(1, J).Y = TiDHaut(1, J).Y + (13 * (uTCx + uTCy) / 2)
                End If
            Next J
        End If

        If (Abs(Latitude) <= 30 * PI / 180) Then
            For J = 1 To upTiDHaut
                LGTitre = Len(TiDHaut(1, J).Titre)
                LHT = LGTitre
                If (TiDHaut(1, J).X <= 0) Then
                    TiDHaut(1, J).X = (TiDHaut(1, J).X - ((LHT / 2) * 9 * uTCx))
                    TiDHaut(1, J).Y = TiDHaut(1, J).Y + (15 * (uTCx + uTCy) / 2)
                End If
                If (TiDHaut(1, J).X > 0) Then
                    TiDHaut(1, J).X = (TiDHaut(1, J).X - ((LHT / 2) * uTCx))
                    TiDHaut(1, J).Y = TiDHaut(1, J).Y + (15 * (uTCx + uTCy) / 2)
                End If
            Next J
        End If

    End Sub

    ''' <summary>
    ''' Must run before the azimuth method, which reads the margins, azG, azD and angleDécli set
    ''' here. The beach span, taken relative to xSd and bounded by the table margins, becomes the
    ''' left and right azimuth limits.
    ''' </summary>
    Private Sub SUDNordEst_LimitesAziHt_cas5()

        flagAzi_HT_Calculfait = False

        Dim Decli As Double
        Dim gTest As Double
        Dim dTest As Double

        Decli = RécupDécli * 180 / PI
        angleDécli = RécupDécli

        ' calcul bornes et limites

        ' cas page mer à droite pour cas N ET S et cas pm gauche si cas N
        If optXYStyleDroit.Checked Then
            ' The right-aligned layout takes the right margin as the table width minus the left
            ' margin. Both usable margins sit 0.01 inside the table edges.
            DistBD = LargeurTable - DistBG
            DstGauche = DistBG - 0.01
            DstDroite = DistBD - 0.01
        End If
        ' The centred layout adds Dltx to the left side.
        If optXYCentre.Checked Then
            DistBD = LargeurTable - (DistBG + Dltx)
            DstGauche = DistBG + Dltx - 0.01
            DstDroite = DistBD - 0.01
        End If

        ' The beach span is widened by 0.01 on each side and then clamped. For example, XminPlage
        ' = -3 with xSd = 0 gives -3.01; with DstGauche = 2.49 it is clamped to -2.49.
        gTest = XminPlage - 0.01 - xSd
        dTest = XmaxPlage + 0.01 - xSd

        If (gTest < -DstGauche) Then
            gTest = -DstGauche
        End If

        If (dTest > DstDroite) Then
            dTest = DstDroite
        End If

        ' Sd is the divisor of the offsets. With gTest = -2 and Sd = 2, aG is -45°, so azG becomes
        ' 45 minus the declination in degrees.
        aG = Atan(gTest / Sd) * 180 / PI   ' aG= angle (Sd,SdeG)
        aD = Atan(dTest / Sd) * 180 / PI   ' aD = angle (Sd,SdeD)

        ' seul cas flanc droit totalement ou partiellement accessible

        '  CALCUL POINTS Ht DECEMBRE
        Phi = Abs(RécupLat)
        ' π/200 is the grad-to-radian factor applied to JP_JUIN. The result is converted to
        ' degrees, raised by 1, offset by 90 and rounded into azGbis. Asin returns NaN if its
        ' argument leaves [-1, 1].
        DécliSol = JP_JUIN * PI / 200
        Angle = Asin(Sin(Phi + DécliSol) - Cos(Phi + DécliSol) * Tan(Phi))  ' en RADIANS
        Angle = (Angle * 180 / PI) + 1  ' on majore légèrement le résulat
        Angle = 90 + Angle
        azGbis = Round(Angle)

        azG = -aG - Decli  '  azG = angle (Sd,SdeG) en coord Azimut
        azD = Decli + aD   '  azD = angle (Sd,SdeD) en coord Azimut

        ' Math.Round defaults to rounding half to even, so 12.5 becomes 12 and 13.5 becomes 14.
        azG = Round(azG)
        azD = Round(azD)

        Tx1 = azG
        Tx2 = "° Ouest"
        Tx3 = azD
        Tx4 = "° Est"

        txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à  0°Nord  et  " & Tx3 & Tx4

        ' calcul colonnes azimuts
        SUDNordEst_AZIMUTH_cas5()

    End Sub

    ''' <summary>
    ''' Fills TBAzi, one column per 10° step starting at nG and moving east. Rows 1, 2, 3 and 4 hold
    ''' the label, the X text, the slant distance Coté and CooX. From row 3 on, the CooY and AziY
    ''' fields hold one height per degree.
    ''' </summary>
    Private Sub SUDNordEst_AZIMUTH_cas5()
        Dim Nref As Integer
        Dim J As Integer
        Dim K As Integer
        Dim i As Integer
        Dim d As Double
        Dim x As Double
        Dim Unite As String
        Dim Abr As String

        ' Assigning to an Integer rounds half to even, so a sum of 25 gives 2 and a sum of 35
        ' gives 4. For a negative azG, Floor moves away from zero: -5 gives -10 for nG.
        Nref = ((azG + azD) / 10)
        ' Floor rounds down. azG = 25 gives 2.5, then 2, then 20. azG = 35 gives 3.5,
        ' then 3, then 30.
        nG = Floor(azG / 10) * 10   ' limite <= azG

        'Nref correspond au nbre de colonnes - 1 ou au nbre d'azimut max
        NColAzi = Nref + 1

        ' tableaux électroniques
        upTBAzi = LHtMax + 4    ' tableaux électroniques
        ' The column dimension is fixed at 19, so NColAzi must not exceed 19.
        ReDim TBAzi(19, upTBAzi)

        ' tableaux pour titres
        ReDim TDAzi(19, 1)

        ' calcul des coordonnées Azimuth pour les Nref colonnes complètes
        Angle = nG
        ' A positive Angle is labelled West, a negative one East with its sign dropped, and zero
        ' North.
        For i = 1 To NColAzi
            ' IL FAUT AUSSI POUR CAS ECRAN Y INSUFFISANT A REDUIRE LE CAS EN FONCTION DE LA
            ' LATITUDE, ON PEUT SE FAIRE UN DESSIN POUR SE CONVAINCRE DE L'AXACTE HYPOTHESE

            ' pour titres et aziimuth
            If Angle > 0 Then
                ' calculs électroniques
                Unite = "° Ouest"

                ' calculs affichage
                Abr = "°O."

                TBAzi(i, 1).Azi = Angle & Unite
                TDAzi(i, 1).Titre = Angle & Abr

            End If

            If Angle < 0 Then
                ' calculs électroniques
                Unite = "° Est"

                ' calculs affichage
                Abr = "°E."

                TBAzi(i, 1).Azi = -Angle & Unite
                TDAzi(i, 1).Titre = -Angle & Abr

            End If

            If Angle = 0 Then
                ' calculs électroniques
                Unite = "° Nord"

                ' calculs affichage
                Abr = "°N."

                TBAzi(i, 1).Azi = Angle & Unite
                TDAzi(i, 1).Titre = Angle & Abr

            End If

            ' d en mètre
            d = -(Tan((Angle * PI / 180) + angleDécli) * Sd)
            ' With Angle 10°, angleDécli 0 and Sd 5, d is about -0.88, and Coté (Sd divided by the
            ' cosine) is about 5.08.
            TBAzi(i, 3).Coté = Sd / Cos((Angle * PI / 180) + angleDécli)

            ''' cas "point solsticepassant par sd"--- ajout solstice à la limite gauche ou droite
            If (optXYCentre.Checked = True) Then
                ' The centred layout shifts X by Dltx, and the bounds test below widens its right
                ' limit by the same amount.
                d = d + Dltx
            End If

            TBAzi(i, 4).CooX = d
            TBAzi(i, 2).AziX = "x= " & Format(d, "#0.0000")

            ' recherche limites
            If (optXYStyleDroit.Checked = True) Then
                ' Clearing Coté to 0 makes every height later computed for this column 0, or -Dlty
                ' in the centred layout, and the empty label turns its height text into dashes.
                If ((TBAzi(i, 4).CooX >= DistBD) Or (TBAzi(i, 4).CooX <= -DistBG)) Then
                    TBAzi(i, 1).Azi = Nothing
                    TDAzi(i, 1).Titre = Nothing
                    TBAzi(i, 3).Coté = 0
                    TBAzi(i, 4).CooX = 0
                    TBAzi(i, 2).AziX = "     --     "
                End If
            End If
            If (optXYCentre.Checked = True) Then
                If ((TBAzi(i, 4).CooX >= DistBD + Dltx) Or (TBAzi(i, 4).CooX <= -DistBG)) Then
                    TBAzi(i, 1).Azi = Nothing
                    TDAzi(i, 1).Titre = Nothing
                    TBAzi(i, 3).Coté = 0
                    TBAzi(i, 4).CooX = 0
                    TBAzi(i, 2).AziX = "     --     "
                End If
            End If

            ' The next column lies 10° further east.
            Angle = Angle - 10
        Next

        ' calcul des cooY par Angle décroissant -10°
        K = 3
        LimiteHt = HauteurTable - DistBH ' cette ligne double avec Nord Est

        ' Row K = J + 2 holds height angle K - 3 degrees, so row 3 is 0° and row 13 is 10°. With
        ' Coté 5, row 13 gives x = -5·tan 10° ≈ -0.88.
        For J = 1 To upTBAzi - 3
            Lim = 0
            TBAzi(1, J).Aa = J
            For i = 1 To NColAzi
                x = TBAzi(i, 3).Coté * -Tan((K - 3) * PI / 180)
                If (optXYCentre.Checked = True) Then
                    x = x - Dlty
                End If

                TBAzi(i, K).CooY = x
                TBAzi(i, K).AziY = Format(x, "#0.0000")


                ' si ligne paire TBAzi()=null alors ligne paire n'existe pas et valeurs =0
                If (TBAzi(i, 1).Azi = Nothing) Then
                    TBAzi(i, K).AziY = "     --     "
                End If

                ' A height below the table bottom is cleared and adds nothing to Lim.
                If (x < -LimiteHt) Then
                    x = 0
                    TBAzi(i, K).CooY = 0
                    TBAzi(i, K).AziY = "     --     "
                End If

                Lim = Lim + x
            Next i
            ' lim = 0 c'est limite pour diminuer le tableau => le haut est juste et seul autorisé
            If (J > 4) Then
                If (Lim = 0) Then
                    upTBAzi = J + 2   ' =J trop faible car déjà incrémenté de 1
                    ReDim Preserve TBAzi(19, upTBAzi)

                    Exit For
                End If
            End If

            K = K + 1
        Next J

        ' si X0=0=coin de la table, il faut remettre à 0 les coordonnées de la colonne 2
        If (TBAzi(NColAzi, 4).CooX < 0) Then
            For J = 3 To upTBAzi
                TDAzi(NColAzi, 1).Titre = Nothing
                TBAzi(NColAzi, J).CooY = 0
                TBAzi(NColAzi, J).AziY = "     --     "
            Next J
        End If

        ' The filter runs on the finished table, before row 3 receives the X copies and before
        ' drawing.
        SUDNordEst_AZIMUTHfiltre_cas5()

        ' Copies each column's X into row 3, alongside the 0° height stored there.
        For J = 1 To NColAzi
            TBAzi(J, 3).CooX = TBAzi(J, 4).CooX
        Next J

        ' index global flag principal et 1ere emphase
        flagAzimut = True

        ' flagAzimut is set before the grid and the drawing run.
        GrilleAzimut()

        SUDNordEst_AZIMUTHdessin_cas5()

    End Sub

End Class
