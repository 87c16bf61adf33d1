' Builds the coordinate tables behind a height grid and an azimuth grid, then calls the grid and
' drawing routines for each. For heights, TBHt gets one column per whole degree of azimuth and one
' row per 10° of height. A filter then blanks cells outside the boundary point lists TAtab and
' TGtab, row labels are placed in TiDHaut, and the drawing method turns the cells that are left
' into markers in DHaut. For azimuths, the limits azG and azD come from the usable table width,
' and TBAzi is filled with 10° columns and 1° rows before its own filter and drawing calls. A cell
' is hidden by setting HtY or AziY to the dashed placeholder, and most later steps test that text
' rather than the numbers.
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    Private Sub NORDSudOuest_INACCESSIBLE_HAUTEUR_cas3()
        Dim I, J, Col As Integer
        Dim Ht As String = "Ht. = "
        Dim Deg As String = "°"
        Dim azLieu As String


        ' Columns run one degree apart from azG down to -azD, so there are nD of them (indices 0
        ' to nD - 1). Example: azG = 30 and azD = 20 give nD = 51, with angles from 30 down to -20.
        nD = CInt(azG + azD) + 1
        Col = 0
        ' One height row per 10°, including 0°: LHtMax = 45 gives 45 \ 10 + 1 = 5 rows, for 0, 10,
        ' 20, 30 and 40°.
        NColHaut = LHtMax \ 10 + 1
        ' Any computed Y below -LimiteHt is blanked later as off the usable height of the table.
        LimiteHt = HauteurTable - DistBH
        upTBHt = nD - 1

        ' Row 1 also serves as the per-column store of azimuth, x and slant length, and every
        ' height row reads from it.
        ReDim TBHt(NColHaut + 1, upTBHt)
        For J = 1 To NColHaut
            ' Height captions sit in row 1, indexed by height step J, so J = 3 gives "Ht. = 20°".
            ' They share row 1 with the azimuth data, which is indexed by column.
            TBHt(1, J).Hteur = Ht & CStr((J - 1) * 10) & Deg
        Next J

        Dim X1 As Double
        Dim Y1 As Double

        For I = 0 To upTBHt
            [Angle] = CInt(azG - I)
            If [Angle] > 0 Then
                azLieu = "° Est"
                TBHt(1, I).Azi = [Angle] & azLieu
                TBHt(1, I).Aa = [Angle]
            End If

            If [Angle] = 0 Then
                azLieu = "° Sud"
                TBHt(1, I).Azi = [Angle] & azLieu
                TBHt(1, I).Aa = [Angle]
            End If

            ' Western angles are stored as magnitudes, so Aa is never negative: -20 becomes Aa =
            ' 20 with "20° Ouest".
            If [Angle] < 0 Then
                azLieu = "° Ouest"
                TBHt(1, I).Azi = -[Angle] & azLieu
                TBHt(1, I).Aa = -[Angle]
            End If

            ' The column's x is StyleDroitinac times the tangent of (Angle times JP_DDR plus
            ' angleDécli), negated. Coté is the matching StyleDroitinac / cos of the same angle,
            ' and it scales every height row.
            X1 = -(Math.Tan([Angle] * JP_DDR + angleDécli) * StyleDroitinac)
            TBHt(1, I).Coté = StyleDroitinac / Math.Cos([Angle] * JP_DDR + angleDécli)
            TBHt(1, I).CooX = X1
            TBHt(1, I).HtX = Format(X1, "#0.0000")


            ' A column at or beyond either table edge is blanked whole. Azi = Nothing marks it for
            ' the height loop, and Coté = 0 makes every Y computed for it 0.
            If TBHt(1, I).CooX >= CSng(DistBD) Or TBHt(1, I).CooX <= CSng(-DistBG) Then
                TBHt(1, I).Azi = Nothing
                TBHt(1, I).Aa = 0
                TBHt(1, I).Coté = 0
                TBHt(1, I).CooX = 0
                TBHt(1, I).HtX = "     --     "
            End If
        Next I

        For I = 1 To NColHaut
            For J = 0 To upTBHt
                Y1 = TBHt(1, J).Coté * -Math.Tan(Col * 10 * JP_DDR)
                TBHt(I, J).CooY = Y1
                TBHt(I, J).HtY = Format(Y1, "#0.0000")

                ' Blank columns already give Y = 0 through Coté = 0; this line hides their text as
                ' well.
                If TBHt(1, J).Azi = Nothing Then TBHt(I, J).HtY = "     --     "
                If [Y1] < -LimiteHt Then
                    TBHt(I, J).CooY = 0
                    TBHt(I, J).HtY = "     --     "
                End If

            Next J

            Col += 1
        Next I

        ' Filtering must come before the label scan, because labels go at the middle of the cells
        ' still visible.
        NORDSudOuest_INACCESSIBLE_HAUTEURfiltre_cas3()
        '-------------------------------------------
        Dim Debut As Integer
        Dim Fin As Integer
        upTiDHaut = NColHaut
        ReDim TiDHaut(1, upTiDHaut)

        ' Row 1 (0°) gets no label; labelling starts at the 10° row.
        For I = 2 To NColHaut
            Debut = 0
            Fin = 0
            For J = 0 To upTBHt
                ' Debut is the first visible column from the left and Fin the first from the
                ' right. A row with no visible cell leaves both at 0.
                If TBHt(I, J).HtY <> "     --     " Then
                    Debut = J
                    GoTo Sui1
                End If
            Next J
Sui1:
            For J = upTBHt To 0 Step -1
                If TBHt(I, J).HtY <> "     --     " Then
                    Fin = J
                    GoTo Sui2
                End If
            Next J

Sui2:
            ' One visible cell or none (Debut = Fin) ends the whole loop, so higher rows get no
            ' label either and keep their default entries.
            If Debut = Fin Then Exit For
            ' The Double midpoint is converted to Integer with banker's rounding: Debut = 3, Fin =
            ' 8 gives 5.5 → 6, and Debut = 4, Fin = 9 gives 6.5 → 6.
            J = (Fin + Debut) / 2

            TiDHaut(1, I).Titre = "+ " & CStr(((I - 1) * 10)) & "°"
            ' X is read from row 1, because column x values are stored only there.
            TiDHaut(1, I).X = TBHt(1, J).CooX
            Dim Val As Double
            Val = TBHt(I, J).CooY
            ' A zero Y at the midpoint, as left by blanking, clears the caption.
            If Val = 0 Then TiDHaut(1, I).Titre = Nothing
            If Val < -LimiteHt Then [Val] = [Val] * 2

            TiDHaut(1, I).Y = Val
        Next I
        '-----------------------------------------------------------
        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False

        ' GrilleHauteur runs before the drawing method, which is where DHaut is filled and the
        ' TiDHaut positions are shifted.
        GrilleHauteur()
        NORDSudOuest_INACCESSIBLE_HAUTEURdessin_cas3()
    End Sub

    ''' <summary>
    ''' Blanks TBHt cells against two point lists: TAtab is checked with xDécembre/yDécembre and
    ''' TGtab with xJuin/yJuin. Each list is read as consecutive segments and ends at its first
    ''' point equal to (0, 0). Blanking is one-way: CooY becomes 0 and HtY the dashed text, and
    ''' later segments then see that cell at Y = 0.
    ''' </summary>
    Private Sub NORDSudOuest_INACCESSIBLE_HAUTEURfiltre_cas3()
        Dim I, J, K As Integer
        Dim X1, Y1, X2, Y2 As Single

        Dim X3, Y3 As Single
        Dim Val1 As Double
        Dim Val2 As Double
        Dim LimGat As Single
        '********************** CAS DU SECTEUR Gauche

        For K = 0 To upTAtab - 2
            LimGat = 0
            X1 = TAtab(K).X
            Y1 = TAtab(K).Y
            X2 = TAtab(K + 1).X
            Y2 = TAtab(K + 1).Y
            If X2 = 0 And Y2 = 0 Then Exit For
            If X1 > X2 Then
                LimGat = TAtab(K).Y
                Exit For
            End If
        Next K

        ' The TAtab pass runs only when xDécembre <= DécembreX.
        If xDécembre <= DécembreX Then
            For K = 0 To upTAtab - 1
                X1 = TAtab(K).X
                Y1 = TAtab(K).Y
                X2 = TAtab(K + 1).X
                Y2 = TAtab(K + 1).Y
                ' (0, 0) ends the point list, so a genuine point at the origin would end it too.
                If X2 = 0 And Y2 = 0 Then Exit For

                For J = 1 To NColHaut
                    For I = 0 To upTBHt
                        X3 = TBHt(1, I).CooX
                        ' X always comes from row 1 and Y from the current row. Y3 is re-read for
                        ' each segment, so it reflects any blanking already done.
                        Y3 = TBHt(J, I).CooY

                        '****************** Partie hors Diag
                        If X3 < xDécembre And upTAtab > 1 Then
                            ' Cells left of the December point are dropped if their Y exceeds
                            ' yDécembre. When yDécembre < yJuin they are also dropped if their Y
                            ' is below it.
                            If Y3 > yDécembre Then
                                TBHt(J, I).CooY = 0
                                TBHt(J, I).HtY = "     --     "
                            End If
                            If yDécembre < yJuin Then
                                If Y3 < yDécembre Then
                                    TBHt(J, I).CooY = 0
                                    TBHt(J, I).HtY = "     --     "
                                End If
                            End If

                            ' A cell is dropped when its direction to the December point makes a
                            ' smaller angle than the December point's direction to TAtab(1). A
                            ' zero x difference gives an infinite or NaN quotient instead of an
                            ' exception, and NaN comparisons are false, so the cell stays.
                            Val1 = Math.Atan((TAtab(1).Y - yDécembre) / (TAtab(1).X - xDécembre))
                            Val2 = Math.Atan((yDécembre - Y3) / (xDécembre - X3))
                            If Val2 < Val1 Then
                                TBHt(J, I).CooY = 0
                                TBHt(J, I).HtY = "     --     "
                            End If
                        End If

                        ' For a segment with rising X, a cell inside its X span is dropped if its
                        ' Y reaches Y2. It is also dropped if, with Y between Y1 and Y2, its slope
                        ' from (X1, Y1) exceeds the segment's, i.e. it lies on the greater-Y side.
                        If X1 <= X2 Then
                            If X3 >= X1 And X3 <= X2 Then
                                If Y3 >= Y2 Then
                                    TBHt(J, I).CooY = 0
                                    TBHt(J, I).HtY = "     --     "
                                End If
                                If Y3 >= Y1 And Y3 <= Y2 Then
                                    Val1 = Math.Atan((Y2 - Y1) / (X2 - X1))
                                    Val2 = Math.Atan((Y3 - Y1) / (X3 - X1))
                                    If Val2 > Val1 Then
                                        TBHt(J, I).CooY = 0
                                        TBHt(J, I).HtY = "     --     "
                                    End If
                                End If
                            End If
                        End If

                    Next I
                Next J
            Next K

        End If

        '**********************************
        Dim Lim As Single
        ' Lim is the Y of the first TGtab point that starts a rising segment ending left of xJuin.
        ' A value of 0 means none was found and selects the lower-limit-only branch.
        For K = 0 To upTGtab - 2
            Lim = 0
            X1 = TGtab(K).X
            Y1 = TGtab(K).Y
            X2 = TGtab(K + 1).X
            Y2 = TGtab(K + 1).Y
            If X2 = 0 And Y2 = 0 Then Exit For

            If X2 < xJuin Then
                If X1 < X2 Then
                    Lim = TGtab(K).Y
                    Exit For
                End If
            End If

        Next K

        ' This pass handles a June point at or left of JuinX; the pass below handles one to its
        ' right. The two conditions are complementary, so exactly one of them runs.
        If xJuin <= JuinX Then
            For K = 0 To upTGtab - 1
                X1 = TGtab(K).X
                Y1 = TGtab(K).Y
                X2 = TGtab(K + 1).X
                Y2 = TGtab(K + 1).Y
                If X2 = 0 And Y2 = 0 Then Exit For

                For J = 1 To NColHaut
                    For I = 0 To upTBHt
                        X3 = TBHt(1, I).CooX
                        Y3 = TBHt(J, I).CooY

                        ' Without Lim, anything right of JuinX is dropped. Cells below and left of
                        ' the June point are compared by direction with the line from the June
                        ' point to TGtab(1).
                        If Lim = 0 Then

                            '************************** Limite basse seulement

                            If X3 > JuinX Then
                                TBHt(J, I).CooY = 0
                                TBHt(J, I).HtY = "     --     "
                            End If

                            If X3 < xJuin And Y3 < yJuin Then
                                Val1 = Math.Atan((TGtab(1).Y - yJuin) / (TGtab(1).X - xJuin))
                                Val2 = Math.Atan((yJuin - Y3) / (xJuin - X3))
                                If Val2 > Val1 Then
                                    TBHt(J, I).CooY = 0
                                    TBHt(J, I).HtY = "     --     "
                                End If

                            End If

                            ' A cell on a rising segment's span must be on or above the segment. Y
                            ' at or below Y1, or a slope from (X1, Y1) smaller than the segment's,
                            ' drops it. Example: segment (0, 0)-(2, 2) and cell (1, 0.5) give
                            ' slope 0.5 < 1, so the cell is dropped.
                            If X1 <= X2 Then
                                If X3 >= X1 And X3 <= X2 Then
                                    If Y3 <= Y1 Then
                                        TBHt(J, I).CooY = 0
                                        TBHt(J, I).HtY = "     --     "
                                    End If
                                    If Y3 >= Y1 And Y3 <= Y2 Then
                                        Val1 = Math.Atan((Y2 - Y1) / (X2 - X1))
                                        Val2 = Math.Atan((Y3 - Y1) / (X3 - X1))
                                        If Val2 < Val1 Then
                                            TBHt(J, I).CooY = 0
                                            TBHt(J, I).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        '************************** Limite Gauche ET DROITE

                        If Lim <> 0 Then

                            ' With Lim found, cells at or above Lim get the same rising-segment
                            ' test, without the X1 <= X2 guard.
                            If Y3 >= Lim Then
                                If X3 > JuinX Then
                                    TBHt(J, I).CooY = 0
                                    TBHt(J, I).HtY = "     --     "
                                End If

                                If X3 >= X1 And X3 <= X2 Then
                                    If Y3 <= Y1 Then
                                        TBHt(J, I).CooY = 0
                                        TBHt(J, I).HtY = "     --     "
                                    End If
                                    If Y3 >= Y1 And Y3 <= Y2 Then
                                        Val1 = Math.Atan((Y2 - Y1) / (X2 - X1))
                                        Val2 = Math.Atan((Y3 - Y1) / (X3 - X1))
                                        If Val2 < Val1 Then
                                            TBHt(J, I).CooY = 0
                                            TBHt(J, I).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If

                            ' Cells below Lim are tested against falling segments (X2 <= X3 <=
                            ' X1), with slopes measured leftward from (X1, Y1); a steeper slope
                            ' drops the cell. A cell is also dropped if it lies right of X1 with Y
                            ' at or above Y2, or right of and below the June point.
                            If Y3 < Lim Then
                                If Y3 < yJuin And X3 > xJuin Then
                                    TBHt(J, I).CooY = 0
                                    TBHt(J, I).HtY = "     --     "
                                End If

                                If X3 <= X1 And X3 >= X2 Then
                                    If Y3 >= Y1 Then
                                        Val1 = Math.Atan((Y2 - Y1) / (X1 - X2))
                                        Val2 = Math.Atan((Y3 - Y1) / (X1 - X3))
                                        If Val2 > Val1 Then
                                            TBHt(J, I).CooY = 0
                                            TBHt(J, I).HtY = "     --     "
                                        End If
                                    End If
                                End If

                                If X3 > X1 And Y3 >= Y2 Then
                                    TBHt(J, I).CooY = 0
                                    TBHt(J, I).HtY = "     --     "
                                End If
                            End If
                        End If

                    Next I
                Next J
            Next K

        End If
        '******************************************

        If xJuin > JuinX Then
            ' These branches mirror the ones above for a June point right of JuinX. With Lim,
            ' cells below Lim and right of xJuin are dropped outright; without Lim, every cell
            ' right of xJuin is dropped.
            For K = 0 To upTGtab - 1
                X1 = TGtab(K).X
                Y1 = TGtab(K).Y
                X2 = TGtab(K + 1).X
                Y2 = TGtab(K + 1).Y
                If X2 = 0 And Y2 = 0 Then Exit For

                For J = 1 To NColHaut
                    For I = 0 To upTBHt
                        X3 = TBHt(1, I).CooX
                        Y3 = TBHt(J, I).CooY

                        If Lim <> 0 Then

                            If Y3 >= Lim Then
                                If X3 > JuinX Then
                                    TBHt(J, I).CooY = 0
                                    TBHt(J, I).HtY = "     --     "
                                End If
                                If X3 >= X1 And X3 <= X2 Then
                                    If Y3 <= Y1 Then
                                        TBHt(J, I).CooY = 0
                                        TBHt(J, I).HtY = "     --     "
                                    End If
                                    If Y3 >= Y1 And Y3 <= Y2 Then
                                        Val1 = Math.Atan((Y2 - Y1) / (X2 - X1))
                                        Val2 = Math.Atan((Y3 - Y1) / (X3 - X1))
                                        If Val2 < Val1 Then
                                            TBHt(J, I).CooY = 0
                                            TBHt(J, I).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If

                            If Y3 < Lim Then
                                If X3 > xJuin Then
                                    TBHt(J, I).CooY = 0
                                    TBHt(J, I).HtY = "     --     "
                                End If
                                If Y3 < yJuin And X3 > xJuin Then
                                    TBHt(J, I).CooY = 0
                                    TBHt(J, I).HtY = "     --     "
                                End If
                                If X3 <= X1 And X3 >= X2 Then
                                    If Y3 >= Y1 Then
                                        Val1 = Math.Atan((Y2 - Y1) / (X1 - X2))
                                        Val2 = Math.Atan((Y3 - Y1) / (X1 - X3))
                                        If Val2 > Val1 Then
                                            TBHt(J, I).CooY = 0
                                            TBHt(J, I).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        ' Here the falling-segment test additionally requires X3 > JuinX.
                        If Lim = 0 Then

                            If X3 > xJuin Then
                                TBHt(J, I).CooY = 0
                                TBHt(J, I).HtY = "     --     "
                            End If
                            If Y3 < yJuin And X3 > xJuin Then
                                TBHt(J, I).CooY = 0
                                TBHt(J, I).HtY = "     --     "
                            End If

                            If X3 <= X1 And X3 >= X2 Then
                                If Y3 >= Y1 And X3 > JuinX Then
                                    Val1 = Math.Atan((Y2 - Y1) / (X1 - X2))
                                    Val2 = Math.Atan((Y3 - Y1) / (X1 - X3))
                                    If Val2 > Val1 Then
                                        TBHt(J, I).CooY = 0
                                        TBHt(J, I).HtY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                    Next I
                Next J
            Next K

        End If

        ' Trims stray cells at the row edges after the geometric passes; each of the three scans
        ' stops at its first hit.
        For J = 1 To NColHaut

            For I = 0 To 2
                If TBHt(J, 0).CooY <> 0 And TBHt(J, I + 1).HtY = "     --     " Then
                    TBHt(J, I).HtY = "     --     "
                    Exit For
                End If
            Next I

            For I = 0 To upTBHt - 2
                ' A single visible cell between two blank ones is cleared fully, but only the
                ' first such cell in a row.
                If TBHt(J, I).HtY = "     --     " And TBHt(J, I + 1).CooY <> 0 Then
                    If TBHt(J, I + 2).HtY = "     --     " Then
                        TBHt(J, I + 1).CooY = 0
                        TBHt(J, I + 1).HtY = "     --     "
                        Exit For
                    End If
                End If
            Next I
            ' Right edge: within the last three pairs, a value after a blank loses its text. With
            ' the first scan, this needs upTBHt >= 3, because a smaller table would index below
            ' zero.
            For I = upTBHt - 3 To upTBHt - 1
                If TBHt(J, I).HtY = "     --     " And TBHt(J, I + 1).CooY <> 0 Then
                    TBHt(J, I + 1).HtY = "     --     "
                    Exit For
                End If
            Next I
        Next J

    End Sub

    ''' <summary>
    ''' Turns each visible TBHt cell into a marker in DHaut whose size reflects the azimuth, then
    ''' shifts the height labels in TiDHaut by their caption length.
    ''' </summary>
    Private Sub NORDSudOuest_INACCESSIBLE_HAUTEURdessin_cas3()
        Dim J, I, Col As Integer
        ' Marker sizes in uTCx units: 2 for ordinary azimuths, 4 for odd multiples of 5, 5 for
        ' multiples of 10.
        Dim TC1 As Single = uTCx * 2
        Dim TC2 As Single = uTCx * 4
        Dim TC3 As Single = uTCx * 5

        Dim LgT As Single

        upDHaut = upTBHt
        ' DHaut is indexed by height row, then by column + 1.
        ReDim DHaut(NColHaut, upDHaut)

        Col = 1
        flag1plage = True
        flag2plages = False
        ' The last column (upTBHt) is never drawn. Col advances for every column, drawn or not, so
        ' DHaut(J, I + 1) always matches TBHt(J, I).
        For I = 0 To upTBHt - 1
            For J = 1 To NColHaut
                If TBHt(J, I).HtY <> "     --     " Then

                    ' Placing the corner at (X - R/2, Y + R/2) puts the point at the marker's
                    ' centre.
                    DHaut(J, Col).R = TC1
                    DHaut(J, Col).X = TBHt(1, I).CooX - TC1 / 2
                    DHaut(J, Col).Y = TBHt(J, I).CooY + TC1 / 2

                    ' Aa = 25 gives 2.5 - 2 = 0.5, the middle size. Aa = 30 gives 0 and the
                    ' largest size, which wins because it is checked next. Since Aa holds
                    ' magnitudes, eastern and western azimuths are sized alike.
                    If TBHt(1, I).Aa / 10 - Fix(TBHt(1, I).Aa / 10) = 0.5 Then
                        DHaut(J, Col).R = TC2
                        DHaut(J, Col).X = TBHt(1, I).CooX - TC2 / 2
                        DHaut(J, Col).Y = TBHt(J, I).CooY + TC2 / 2
                    End If
                    If TBHt(1, I).Aa / 10 - Fix(TBHt(1, I).Aa / 10) = 0 Then
                        DHaut(J, Col).R = TC3
                        DHaut(J, Col).X = TBHt(1, I).CooX - TC3 / 2
                        DHaut(J, Col).Y = TBHt(J, I).CooY + TC3 / 2
                    End If

                End If
            Next J
            Col += 1
        Next I

        ' Labels shift by half their caption length, with factors that depend on which side of the
        ' fixed threshold |Latitude| falls. Example: "+ 20°" has length 5, so a label at X <= 0
        ' moves 2.5 * 11 = 27.5 uTCx left, while one at X > 0 moves 2.5 uTCx.
        If Math.Abs(Latitude) > 0.5235987755982984 Then
            For I = 1 To upTiDHaut
                LgT = Len(TiDHaut(1, I).Titre)
                ' Each label takes one branch only, because the first shift lowers X and it cannot
                ' then pass X > 0. A Nothing caption has length 0, so it is only lifted.
                If TiDHaut(1, I).X <= 0 Then
                    TiDHaut(1, I).X -= (LgT / 2) * 11 * uTCx
                    TiDHaut(1, I).Y += 7 * (uTCx + uTCy) / 2
                End If
                If TiDHaut(1, I).X > 0 Then
                    TiDHaut(1, I).X -= (LgT / 2) * uTCx
                    TiDHaut(1, I).Y += 12 * (uTCx + uTCy) / 2
                End If
            Next I
        End If

        ' Below the threshold, left-side labels move 12 half-widths per character, and both sides
        ' rise by 14 times the mean of uTCx and uTCy.
        If Math.Abs(Latitude) <= 0.5235987755982984 Then
            For I = 1 To upTiDHaut
                LgT = Len(TiDHaut(1, I).Titre)
                If TiDHaut(1, I).X <= 0 Then
                    TiDHaut(1, I).X -= (LgT / 2) * 12 * uTCx
                    TiDHaut(1, I).Y += 14 * (uTCx + uTCy) / 2
                End If
                If TiDHaut(1, I).X > 0 Then
                    TiDHaut(1, I).X -= (LgT / 2) * uTCx
                    TiDHaut(1, I).Y += 14 * (uTCx + uTCy) / 2
                End If
            Next I
        End If

    End Sub

    ''' <summary>
    ''' Derives the azimuth range from the usable table width and StyleDroitinac, shows it in
    ''' txtLimitAzi, then builds the azimuth table.
    ''' </summary>
    Private Sub NORDNordOuest_INACCESSIBLE_LimitesAziHt_cas4()

        CourbesENVELOPPESinac()

        Dim Décli As Double = RécupDécli * JP_RDD
        angleDécli = RécupDécli

        ' The right margin is whatever width the left one leaves. Both margins are pulled 0.01
        ' inward, so an extreme never lies exactly on an edge.
        DistBD = LargeurTable - DistBG
        DstGauche = DistBG - 0.01
        DstDroite = DistBD - 0.01
        ' The curve range is widened by 0.01 each way, shifted by XSdC, then clamped to the
        ' margins, so Xmax = 1.3 with DstDroite = 1.19 becomes 1.19.
        Dim Xmin As Double = XminPlage - 0.01 - XSdC
        Dim Xmax As Double = XmaxPlage + 0.01 - XSdC
        If Xmin < -DstGauche Then Xmin = -DstGauche
        If Xmax > DstDroite Then Xmax = DstDroite

        ' aG and aD are the arctangents of each extreme over StyleDroitinac, converted by JP_RDD.
        aG = Math.Atan(Xmin / StyleDroitinac) * JP_RDD
        aD = Math.Atan(Xmax / StyleDroitinac) * JP_RDD

        Phi = Math.Abs(RécupLat)
        DécliSol = JP_JUIN * JP_GR
        ' AzDbis is an arcsine expression in Phi and DécliSol, converted by JP_RDD, plus 1 and 90,
        ' then rounded. An argument outside [-1, 1] makes Math.Asin return NaN, which carries into
        ' AzDbis.
        [Angle] = Math.Asin(Math.Sin(Phi + DécliSol) - Math.Cos(Phi + DécliSol) * Math.Tan(Phi))
        [Angle] = [Angle] * JP_RDD + 1
        [Angle] = 90 + [Angle]
        AzDbis = Math.Round([Angle])

        azG = Décli + aG
        azD = Décli + aD

        ' Math.Round rounds halves to even: 12.5 gives 12 and 13.5 gives 14.
        azG = Math.Round(azG)
        azD = Math.Round(azD)

        Tx1 = azG
        Tx2 = "° Ouest"
        Tx3 = azD
        Tx4 = "° Ouest"

        ' Both ends are labelled west whatever their sign, e.g. "De 12° Ouest  à 47° Ouest".
        txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à " & Tx3 & Tx4
        NORDNordOuest_INACCESSIBLE_AZIMUTH_cas4()
    End Sub

    Private Sub NORDNordOuest_INACCESSIBLE_AZIMUTH_cas4()
        Dim J As Integer
        Dim COL As Integer
        Dim I As Integer
        Dim X1, Y1 As Double
        Dim ValT As Single

        Dim azLieu As String
        Dim azLieuCourt As String

        ' Columns are 10° apart, starting from azG rounded to a multiple of ten. Example: azG = 12
        ' and azD = 47 give ValT = CInt(3.5) = 4, NColAzi = 5 and nD = 10, so the columns are 10,
        ' 20, 30, 40 and 50°.
        ValT = CInt((azD - azG) / 10)
        nD = Math.Round(azG / 10) * 10

        NColAzi = ValT + 1
        upTBAzi = LHtMax + 4

        ' The first dimension is fixed at 19, so NColAzi above 19 would overrun it. The second
        ' leaves room for LHtMax + 1 height rows starting at index 3.
        ReDim TBAzi(19, upTBAzi)
        ReDim TDAzi(19, 1)
        [Angle] = nD

        For J = 1 To NColAzi
            ' For column J, second-index entries 1 to 4 hold the azimuth, the x text, Coté and
            ' CooX. Entries from 3 upward also hold the heights' CooY, which is a different field
            ' of the same element.
            TBAzi(J, 1).Aa = [Angle]
            azLieu = "° Ouest"
            azLieuCourt = "°O."
            TBAzi(J, 1).Azi = [Angle] & azLieu
            TDAzi(J, 1).Titre = [Angle] & azLieuCourt

            ' The angle is Angle times JP_DDR minus angleDécli, and x is not negated, unlike the
            ' height table's formula.
            X1 = Math.Tan([Angle] * JP_DDR - angleDécli) * StyleDroitinac
            TBAzi(J, 3).Coté = StyleDroitinac / Math.Cos([Angle] * JP_DDR - angleDécli)

            TBAzi(J, 4).CooX = X1
            TBAzi(J, 2).AziX = "x= " & Format(X1, "#0.0000")

            ' The comparisons are strict, so a column exactly on an edge stays visible.
            If TBAzi(J, 4).CooX > CSng(DistBD) Or TBAzi(J, 4).CooX < CSng(-DistBG) Then
                TBAzi(J, 1).Azi = Nothing
                TDAzi(J, 1).Titre = Nothing
                TBAzi(J, 3).Coté = 0
                TBAzi(J, 4).CooX = 0
                TBAzi(J, 2).AziX = "     --     "
            End If
            [Angle] = [Angle] + 10
        Next J


        COL = 3
        LimiteHt = HauteurTable - DistBH
        ' Row COL holds height COL - 3 degrees, one degree per row, from 0 up to LHtMax.
        For I = 1 To upTBAzi - 3
            ' Lim is not a local here; it is reused as the sum of the row's visible Y values.
            Lim = 0
            TBAzi(1, I).Aa = I
            For J = 1 To NColAzi
                Y1 = TBAzi(J, 3).Coté * -Math.Tan((COL - 3) * JP_DDR)
                ' With optXYCentre checked, every Y is shifted by Dlty before the limit test.
                If optXYCentre.Checked = True Then
                    Y1 -= Dlty
                End If
                TBAzi(J, COL).CooY = Y1
                TBAzi(J, COL).AziY = Format(Y1, "#0.0000")
                If TBAzi(J, 1).Azi = Nothing Then TBAzi(J, COL).AziY = "     --     "
                If [Y1] < -LimiteHt Then
                    Y1 = 0
                    TBAzi(J, COL).CooY = 0
                    TBAzi(J, COL).AziY = "     --     "
                End If
                If TBAzi(J, COL).AziY <> "     --     " Then Lim += Y1
            Next J

            ' The 0° row sums to 0 when there is no Dlty shift, so rows up to I = 4 never trigger
            ' the cut. From I = 5 on, a row summing to 0 ends the table: upTBAzi becomes I + 2,
            ' the current row. ReDim Preserve keeps the data because only the last dimension
            ' changes.
            If I > 4 Then
                If Lim = 0 Then
                    upTBAzi = I + 2
                    ReDim Preserve TBAzi(19, upTBAzi)
                    Exit For
                End If
            End If

            COL += 1
        Next I

        ' The filter runs on the possibly truncated table before the x values are copied.
        NORDNordOuest_INACCESSIBLE_AZIMUTHfiltre_cas4()

        For J = 1 To NColAzi
            ' Copies each column's x into entry 3, which already holds Coté and the 0° CooY; only
            ' its CooX field is written.
            TBAzi(J, 3).CooX = TBAzi(J, 4).CooX
        Next J

        flagAzimut = True
        ' The grid is drawn first, then the drawing method runs.
        GrilleAzimut()
        NORDNordOuest_INACCESSIBLE_AZIMUTHdessin_cas4()

    End Sub

End Class
