' Builds and draws a table of azimuth lines laid out in two ranges. The main routine fills TBAzi
' with one 10-degree azimuth per column: the first range, a '*' separator column, then the second
' range. For each column it computes an X position and, row by row, the Y of each whole-degree
' altitude, blanking points that fall outside the table. The filter routine then blanks further
' points that lie beyond the polylines in TA, TG and TG2, beyond several single-point limits, or
' beyond the radius LimRDec. The drawing routine turns the remaining points into DAzi markers and
' places each column's title. All three share TBAzi, TDAzi, NColAzi and upTBAzi, and must run in
' this order; the main routine calls the other two itself, with GrilleAzimut between them.
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills TBAzi as a grid whose first index is the column (one azimuth each) and whose second is
    ''' a row. Row 1 holds the label, row 2 the X text, and rows 3 and 4 the side length Coté and
    ''' the X. Rows 3 upward also hold the Y of altitude (row - 3) degrees. Blanked cells hold 0 and
    ''' the text "     --     ", which later steps test for.
    ''' </summary>
    Private Sub NORDmatin_2Plages_AZIMUTH_cas9()
        Dim nbG As Integer, nbD As Integer, i As Integer, j As Integer, k As Integer
        Dim azLieu As String, azLieuCourt As String
        Dim X As Double, Y As Double, Azi As Double
        ' Column counts per range. For example azD=150 and azG=210 give nbG=6, so 7 columns at
        ' 150, 160, …, 210. The second range runs downward from azD2 to azG2.
        nbG = (azG - azD) / 10
        nbD = (azD2 - azG2) / 10
        ' Snaps the start angles to a multiple of 10. Math.Round rounds halves to even, so 155
        ' becomes 160 and 145 becomes 140.
        nD = Math.Round(azD / 10) * 10
        nG = Math.Round(azD2 / 10) * 10

        ' Counts first-range columns, second-range columns and one separator column; with nbG=6
        ' and nbD=4 this gives 7+5+1=13. The ReDim still allocates at least 19 columns, with rows
        ' up to LHtMax+4 for the header rows plus the altitude rows.
        NColAzi = (nbG + 1) + (nbD + 1) + 1
        upTBAzi = LHtMax + 4
        ReDim TBAzi(Math.Max(19, NColAzi), upTBAzi), TDAzi(Math.Max(19, NColAzi), 1)

        k = nbG + 1
        ' After this loop i equals k+1, and the separator line below relies on that.
        For i = 1 To k
            TBAzi(i, 1).Aa = nD
            azLieu = "° Est"
            azLieuCourt = "°E."
            Angle = nD
            Azi = Angle
            ' Angles under 180 are labelled East, 180 is labelled North, and angles above 180 are
            ' shown as 360 minus the angle, West; for example 200 becomes "160° Ouest".
            If Angle = 180 Then
                azLieu = "° Nord"
                azLieuCourt = "°N."
                Azi = Angle
            End If
            If Angle > 180 Then
                azLieu = "° Ouest"
                azLieuCourt = "°O."
                Azi = 360 - Angle
            End If
            TBAzi(i, 1).Azi = Azi & azLieu
            TDAzi(i, 1).Titre = Azi & azLieuCourt
            ' The column's X and its side length both use the angle shifted by angleDécli. Coté is
            ' the base from which every altitude Y in this column is derived later.
            X = -(Math.Tan(Angle * JP_DDR + angleDécli) * Sd)
            If flagXYStyleDroit Then X = X
            If optXYCentre.Checked Then X = X + Dltx
            TBAzi(i, 3).Coté = Sd / Math.Cos(Angle * JP_DDR + angleDécli)
            TBAzi(i, 4).CooX = X
            TBAzi(i, 2).AziX = "x= " & Format(X, "#0.0000")
            ' Columns whose X passes the right edge DistBD are blanked entirely. The centred test
            ' shifts the edge by Dltx because X already includes that offset.
            If optXYStyleDroit.Checked Then
                If TBAzi(i, 4).CooX > DistBD Then
                    TBAzi(i, 1).Azi = Nothing
                    TDAzi(i, 1).Titre = Nothing
                    TBAzi(i, 3).Coté = 0
                    TBAzi(i, 4).CooX = 0
                    TBAzi(i, 2).AziX = "     --     "
                End If
            End If
            If optXYCentre.Checked Then
                If TBAzi(i, 4).CooX >= DistBD + Dltx Then
                    TBAzi(i, 1).Azi = Nothing
                    TDAzi(i, 1).Titre = Nothing
                    TBAzi(i, 3).Coté = 0
                    TBAzi(i, 4).CooX = 0
                    TBAzi(i, 2).AziX = "     --     "
                End If
            End If
            nD = nD + 10
        Next i

        ' Separator column between the two ranges. Its "*" label is later used to fill all its
        ' rows with "*".
        TBAzi(i, 1).Azi = "     *     "
        TBAzi(i, 1).Coté = 0

        ' The second range starts right after the separator. When azG2 and azD2 are both 0 there
        ' is no second range and its columns stay empty.
        For j = i + 1 To NColAzi
            If azG2 = 0 And azD2 = 0 Then Exit For
            azLieu = "° Ouest"
            azLieuCourt = "°O."
            ' These angles are labelled as given (West, or North at 180), without the 360
            ' subtraction used in the first range. The trigonometry uses 360 minus the angle with
            ' Déclinaison subtracted, and Coté is negated so its Y signs follow.
            Angle = nG
            If Angle = 180 Then
                azLieu = "° Nord"
                azLieuCourt = "°N."
            End If
            TBAzi(j, 1).Azi = Angle & azLieu
            TDAzi(j, 1).Titre = Angle & azLieuCourt
            X = -(Math.Tan((360 - Angle) * JP_DDR - Déclinaison) * Sd)
            If flagXYStyleDroit Then X = X
            If optXYCentre.Checked Then X = X + Dltx
            TBAzi(j, 3).Coté = -(Sd / Math.Cos((360 - Angle) * JP_DDR - Déclinaison))
            TBAzi(j, 4).CooX = X
            TBAzi(j, 2).AziX = "x= " & Format(X, "#0.0000")
            ' Mirrors the first range: columns past the left edge -DistBG are blanked.
            If optXYStyleDroit.Checked Then
                If TBAzi(j, 4).CooX < -DistBG Then
                    TBAzi(j, 1).Azi = Nothing
                    TDAzi(j, 1).Titre = Nothing
                    TBAzi(j, 3).Coté = 0
                    TBAzi(j, 4).CooX = 0
                    TBAzi(j, 2).AziX = "     --     "
                End If
            End If
            If optXYCentre.Checked Then
                If TBAzi(j, 4).CooX <= -DistBG + Dltx Then
                    TBAzi(j, 1).Azi = Nothing
                    TDAzi(j, 1).Titre = Nothing
                    TBAzi(j, 3).Coté = 0
                    TBAzi(j, 4).CooX = 0
                    TBAzi(j, 2).AziX = "     --     "
                End If
            End If
            nG = nG - 10
        Next j

        ' Any Y below -LimiteHt is clipped in the row loop.
        LimiteHt = HauteurTable - DistBH

        Dim n As Integer
        ' n is the TBAzi row and equals i+2, so row 3 is altitude 0 and row n is altitude n-3.
        ' Column 1's Aa in row i is set to i, and the drawing step reads it to choose marker
        ' sizes.
        n = 3
        For i = 1 To upTBAzi - 3
            Lim = 0
            TBAzi(1, i).Aa = i
            For j = 1 To NColAzi

                ' Y grows with the tangent of the altitude times the column's side length; at
                ' altitude 45, for example, Y equals -Coté. Points below YminPlage or below
                ' -LimiteHt become 0 and "--". In straight style Y is shifted by Dlty before the
                ' test, so both styles compare in the same frame.
                Y = TBAzi(j, 3).Coté * -Math.Tan((n - 3) * JP_DDR)
                If optXYCentre.Checked Then Y = Y - Dlty
                TBAzi(j, n).CooY = Y
                TBAzi(j, n).AziY = Format(Y, "#0.0000")
                If optXYStyleDroit.Checked And Y - Dlty < YminPlage Then
                    Y = 0
                    TBAzi(j, n).CooY = 0
                    TBAzi(j, n).AziY = "     --     "
                End If
                If optXYCentre.Checked And Y < YminPlage Then
                    Y = 0
                    TBAzi(j, n).CooY = 0
                    TBAzi(j, n).AziY = "     --     "
                End If
                If Y < -LimiteHt Then
                    Y = 0
                    TBAzi(j, n).CooY = 0
                    TBAzi(j, n).AziY = "     --     "
                End If
                ' Lim sums the kept Y values of the row. From the fifth row on, a zero sum means
                ' no column reached this altitude, so the table is cut to end at this row (upTBAzi
                ' = n) and the loop stops. ReDim Preserve may change only the last dimension,
                ' which here is the row.
                Lim = Lim + Y
            Next j
            If i > 4 Then
                If Lim = 0 Then
                    upTBAzi = i + 2
                    ReDim Preserve TBAzi(Math.Max(19, NColAzi), upTBAzi)
                    Exit For
                End If
            End If
            n = n + 1
        Next i

        ' Clears the altitude-0 row for first-range columns from (azG - azGbis)/10 + 2 onward,
        ' with a lower bound of 1. For example azG=210 and azGbis=190 clear columns 4 to 7.
        For j = Math.Max(1, CInt((azG - azGbis) / 10) + 2) To nbG + 1
            TBAzi(j, 3).CooY = 0
            TBAzi(j, 3).AziY = "     --     "
        Next j

        ' The filter must run after the rows are computed and the table is trimmed, since it reads
        ' upTBAzi and the CooY values.
        NORDmatin_2Plages_AZIMUTHfiltre_cas9()

        ' This runs after the filter, so the filter's "--" marks cannot replace the separator
        ' column's "*".
        For j = 1 To NColAzi
            If TBAzi(j, 1).Azi = "     *     " Then
                For n = 3 To upTBAzi
                    TBAzi(j, n).AziY = "     *     "
                Next n
            End If
        Next j
        ' Copies X into row 3, so that row 3, an altitude row, carries the column's X as well as
        ' its Y.
        For j = 1 To NColAzi
            TBAzi(j, 3).CooX = TBAzi(j, 4).CooX
        Next j

        ' flagAzimut is set before GrilleAzimut runs; the marker drawing step follows it.
        flagAzimut = True
        Call GrilleAzimut()

        NORDmatin_2Plages_AZIMUTHdessin_cas9()

    End Sub
    ''' <summary>
    ''' Blanks table points by comparing each point (CX, CY) with polyline segments. TA and TG bound
    ''' the first-range columns and TG2 bounds the second-range columns. Each polyline is read up to
    ''' its upper bound or up to the first following point that is (0,0).
    ''' </summary>
    Private Sub NORDmatin_2Plages_AZIMUTHfiltre_cas9()
        Dim i As Integer, j As Integer, j1 As Integer
        Dim xa As Single, ya As Single
        Dim x1 As Single, y1 As Single, CX As Single, CY As Single
        Dim Pent As Double, pent1 As Double, LCa As Double

        ' Number of first-range columns; it matches nbG+1 of the main routine when the division is
        ' exact.
        Dim NbCX As Integer = CInt((azG - azD) / 10) + 1
        '___________________________________________courbe de gauche____________________________________________________

        FlagCourbeInverse = False
        ' Each TA segment runs from (x1,y1) down to (xa,ya). A point whose CY lies between the two
        ' Y values and right of x1 is cleared when its angle from (x1,y1), atan(dx/dy), exceeds
        ' the segment's. For example, segment (0,0)-(2,-4) has atan(0.5); point (2,-2) gives
        ' atan(1), which is larger, so the point is cleared.
        If upTA <> 0 Then
            For i = 0 To upTA - 1
                x1 = TA(i).X
                y1 = TA(i).Y
                xa = TA(i + 1).X
                ya = TA(i + 1).Y
                If xa = 0 And ya = 0 Then Exit For

                For j1 = 0 To upTBAzi
                    For j = 1 To NbCX

                        If FlagCourbeInverse = False Then
                            If optXYStyleDroit.Checked Then
                                ' Straight style stores raw coordinates, so the offsets are
                                ' applied here; centred style already stored them shifted.
                                CX = TBAzi(j, 4).CooX + Dltx
                                CY = TBAzi(j, j1).CooY - Dlty
                            End If
                            If optXYCentre.Checked Then
                                CX = TBAzi(j, 4).CooX
                                CY = TBAzi(j, j1).CooY
                            End If
                            If CY <= y1 And CY >= ya Then
                                If CX >= x1 Then
                                    Pent = Math.Atan((xa - x1) / (y1 - ya))
                                    pent1 = Math.Atan((CX - x1) / (y1 - CY))
                                    If pent1 > Pent Then
                                        TBAzi(j, j1).CooY = 0
                                        TBAzi(j, j1).AziY = "     --     "
                                    End If
                                End If
                            End If
                            ' Points right of and above (xDécembre, yDécembre) are cleared as
                            ' well.
                            If CX > xDécembre And CY > yDécembre Then
                                TBAzi(j, j1).CooY = 0
                                TBAzi(j, j1).AziY = "     --     "
                            End If
                        End If
                    Next
                Next

            Next i
        End If

        FlagCourbeInverse = False
        ' Finds the first TG segment whose Y rises and keeps its start X in InversionETEx. This
        ' switches to the inverse handling below, where descending segments act right of that X
        ' and rising segments act left of it.
        For i = 0 To upTG - 1
            y1 = TG(i).Y
            xa = TG(i + 1).X
            ya = TG(i + 1).Y
            If xa = 0 And ya = 0 Then Exit For
            If ya > y1 Then
                InversionETEx = TG(i).X
                FlagCourbeInverse = True
                Exit For
            End If
        Next i

        '______________Courbe inverse (------ droite-----------

        If FlagCourbeInverse Then
            For i = 0 To upTG - 1
                x1 = TG(i).X
                y1 = TG(i).Y
                xa = TG(i + 1).X
                ya = TG(i + 1).Y
                If xa = 0 And ya = 0 Then Exit For

                For j1 = upTBAzi To 0 Step -1
                    For j = 1 To NbCX

                        If optXYStyleDroit.Checked Then
                            CX = TBAzi(j, 4).CooX + Dltx
                            CY = TBAzi(j, j1).CooY - Dlty
                        End If
                        If optXYCentre.Checked Then
                            CX = TBAzi(j, 4).CooX
                            CY = TBAzi(j, j1).CooY
                        End If
                        ' Descending segment. With x1<xa a point is cleared when its angle is
                        ' smaller than the segment's; with x1>=xa it is cleared when its angle is
                        ' larger. Both cases remove points lying left of the segment within its Y
                        ' span.
                        If y1 >= ya Then

                            If CX >= InversionETEx Then
                                If CY <= y1 And CY >= ya Then
                                    If x1 < xa Then
                                        If CX <= xa Then
                                            Pent = Math.Atan((xa - x1) / (y1 - ya))
                                            pent1 = Math.Atan((CX - x1) / (y1 - CY))
                                            If pent1 < Pent Then
                                                TBAzi(j, j1).CooY = 0
                                                TBAzi(j, j1).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                    If x1 >= xa Then
                                        If CX <= x1 Then
                                            Pent = Math.Atan((x1 - xa) / (y1 - ya))
                                            pent1 = Math.Atan((x1 - CX) / (y1 - CY))
                                            If pent1 > Pent Then
                                                TBAzi(j, j1).CooY = 0
                                                TBAzi(j, j1).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                                ' Points at or left of xJuin and above yJuin are cleared too.
                                If CX <= xJuin And CY > yJuin Then
                                    TBAzi(j, j1).CooY = 0
                                    TBAzi(j, j1).AziY = "     --     "
                                End If
                            End If
                        End If

                        ' Rising segment: slopes here are taken as dy/dx. Points left of
                        ' InversionETEx within the segment's Y span are cleared when their angle
                        ' is smaller, and any such point above JuinY or left of JuinX is cleared
                        ' as well.
                        If y1 < ya Then
                            If CX <= InversionETEx Then
                                If CY >= y1 And CY < ya Then
                                    If x1 >= xa Then
                                        If CX >= xa Then
                                            Pent = Math.Atan((ya - y1) / (x1 - xa))
                                            pent1 = Math.Atan((CY - y1) / (x1 - CX))
                                            If pent1 < Pent Then
                                                TBAzi(j, j1).CooY = 0
                                                TBAzi(j, j1).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                    If x1 < xa Then
                                        If CX >= x1 Then
                                            Pent = Math.Atan((xa - x1) / (ya - y1))
                                            pent1 = Math.Atan((CX - x1) / (CY - y1))
                                            If pent1 < Pent Then
                                                TBAzi(j, j1).CooY = 0
                                                TBAzi(j, j1).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If

                                If CY > JuinY Then
                                    TBAzi(j, j1).CooY = 0
                                    TBAzi(j, j1).AziY = "     --     "
                                End If
                                If CX < JuinX Then
                                    TBAzi(j, j1).CooY = 0
                                    TBAzi(j, j1).AziY = "     --     "
                                End If

                            End If
                        End If
                    Next
                Next
            Next i
        End If

        ' Without inversion each TG segment gets the same left-side test used for descending
        ' segments above. Two corner limits, set by (xJuin, yJuin) and (JuinX, JuinY), also apply.
        If FlagCourbeInverse = False Then
            For i = 0 To upTG - 1
                x1 = TG(i).X
                y1 = TG(i).Y
                xa = TG(i + 1).X
                ya = TG(i + 1).Y
                If xa = 0 And ya = 0 Then Exit For

                For j1 = upTBAzi To 0 Step -1
                    For j = 1 To NbCX

                        If optXYStyleDroit.Checked Then
                            CX = TBAzi(j, 4).CooX + Dltx
                            CY = TBAzi(j, j1).CooY - Dlty
                        End If
                        If optXYCentre.Checked Then
                            CX = TBAzi(j, 4).CooX
                            CY = TBAzi(j, j1).CooY
                        End If

                        If CY <= y1 And CY >= ya Then
                            If x1 < xa Then
                                If CX <= xa Then
                                    Pent = Math.Atan((xa - x1) / (y1 - ya))
                                    pent1 = Math.Atan((CX - x1) / (y1 - CY))
                                    If pent1 < Pent Then
                                        TBAzi(j, j1).CooY = 0
                                        TBAzi(j, j1).AziY = "     --     "
                                    End If
                                End If
                            End If
                            If x1 >= xa Then
                                If CX <= x1 Then
                                    Pent = Math.Atan((x1 - xa) / (y1 - ya))
                                    pent1 = Math.Atan((x1 - CX) / (y1 - CY))
                                    If pent1 > Pent Then
                                        TBAzi(j, j1).CooY = 0
                                        TBAzi(j, j1).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        If CX <= xJuin And CY > yJuin Then
                            TBAzi(j, j1).CooY = 0
                            TBAzi(j, j1).AziY = "     --     "
                        End If
                        If CX < JuinX And CY < JuinY Then
                            TBAzi(j, j1).CooY = 0
                            TBAzi(j, j1).AziY = "     --     "
                        End If
                    Next
                Next
            Next i
        End If

        ' TG2 bounds the second-range columns, and the test depends on whether xJuin2 is at or
        ' left of Juin2X. In that case, besides the slope test, anything at or right of Juin2X or
        ' below yJuin2 is cleared. Otherwise anything right of xJuin2 is cleared.
        For i = 0 To upTG2 - 1
            x1 = TG2(i).X
            y1 = TG2(i).Y
            xa = TG2(i + 1).X
            ya = TG2(i + 1).Y
            If xa = 0 And ya = 0 Then Exit For
            For j1 = 0 To upTBAzi
                For j = NbCX + 1 To NColAzi
                    If optXYStyleDroit.Checked Then
                        CX = TBAzi(j, 4).CooX + Dltx
                        CY = TBAzi(j, j1).CooY - Dlty
                    End If
                    If optXYCentre.Checked Then
                        CX = TBAzi(j, 4).CooX
                        CY = TBAzi(j, j1).CooY
                    End If

                    If xJuin2 <= Juin2X Then
                        If CX >= x1 And CY <= ya Then
                            Pent = Math.Atan((ya - y1) / (xa - x1))
                            pent1 = Math.Atan((CY - y1) / (CX - x1))
                            If pent1 < Pent Then
                                TBAzi(j, j1).CooY = 0
                                TBAzi(j, j1).AziY = "     --     "
                            End If
                            If CX >= Juin2X And CY > Juin2Y Then
                                TBAzi(j, j1).CooY = 0
                                TBAzi(j, j1).AziY = "     --     "
                            End If
                            If CX > xJuin2 And CY < yJuin2 Then
                                TBAzi(j, j1).CooY = 0
                                TBAzi(j, j1).AziY = "     --     "
                            End If
                        End If
                        If CX >= Juin2X Then
                            TBAzi(j, j1).CooY = 0
                            TBAzi(j, j1).AziY = "     --     "
                        End If
                        If CY < yJuin2 Then
                            TBAzi(j, j1).CooY = 0
                            TBAzi(j, j1).AziY = "     --     "
                        End If

                    End If

                    If xJuin2 > Juin2X Then
                        If CX > xa And CY >= y1 Then
                            Pent = Math.Atan((x1 - xa) / (ya - y1))
                            pent1 = Math.Atan((x1 - CX) / (CY - y1))
                            If pent1 < Pent Then
                                TBAzi(j, j1).CooY = 0
                                TBAzi(j, j1).AziY = "     --     "
                            End If
                        End If
                        If CX > xJuin2 Then
                            TBAzi(j, j1).CooY = 0
                            TBAzi(j, j1).AziY = "     --     "
                        End If
                    End If

                Next
            Next
        Next

        ' When both pairs of second-range limits are zero, every second-range point is cleared.
        If xJuin2 = 0 And Juin2X = 0 Then
            If xDécembre2 = 0 And Décembre2X = 0 Then
                For j1 = 0 To upTBAzi
                    For j = NbCX + 1 To NColAzi
                        TBAzi(j, j1).CooY = 0
                        TBAzi(j, j1).AziY = "     --     "
                    Next
                Next
            End If
        End If

        ' Runs two clean-ups per column, each stopping at its first change. In rows 0 to 2, if row
        ' 0 has a Y and the next row is "--", the current row's text becomes "--". Then a single
        ' kept point between two "--" rows is cleared, so rows "--", 1.2, "--" all become "--".
        For j = 1 To NColAzi
            For j1 = 0 To 2
                If TBAzi(j, 0).CooY <> 0 And TBAzi(j, j1 + 1).AziY = "     --     " Then
                    TBAzi(j, j1).AziY = "     --     "
                    Exit For
                End If
            Next

            For j1 = 0 To upTBAzi - 2
                If TBAzi(j, j1).AziY = "     --     " Then
                    If TBAzi(j, j1 + 1).CooY <> 0 Then
                        If TBAzi(j, j1 + 2).AziY = "     --     " Then
                            TBAzi(j, j1 + 1).CooY = 0
                            TBAzi(j, j1 + 1).AziY = "     --     "
                            Exit For
                        End If
                    End If
                End If
            Next
        Next

        ' Final pass: any point farther than LimRDec from the frame's origin is cleared. For
        ' example CX=3 and CY=-4 give 5, so the point is cleared when LimRDec is below 5.
        For j1 = 0 To upTBAzi
            For j = 1 To NColAzi
                If optXYStyleDroit.Checked Then
                    CX = TBAzi(j, 4).CooX + Dltx
                    CY = TBAzi(j, j1).CooY - Dlty
                End If
                If optXYCentre.Checked Then
                    CX = TBAzi(j, 4).CooX
                    CY = TBAzi(j, j1).CooY
                End If

                LCa = Math.Sqrt(Math.Abs(CX ^ 2) + Math.Abs(CY ^ 2))

                If LCa > LimRDec Then
                    TBAzi(j, j1).CooY = 0
                    TBAzi(j, j1).AziY = "     --     "
                End If
            Next

        Next

    End Sub

    ''' <summary>
    ''' Turns table points into DAzi markers, where DAzi row n holds TBAzi row n+2. Each marker has
    ''' a size R, and its X and Y are the point shifted by R/2 (X - R/2, Y + R/2).
    ''' </summary>
    Private Sub NORDmatin_2Plages_AZIMUTHdessin_cas9()
        Dim L As Single, n As Integer, i0 As Single, j As Integer, i As Integer
        ' Marker sizes are 2, 4 and 5 times uTCx, for ordinary altitudes, multiples of 5 and
        ' multiples of 10 respectively.
        Dim d08 As Single = uTCx * 2, d12 As Single = uTCx * 4, d10 As Single = uTCx * 5
        Dim nb As Single

        upDAzi = upTBAzi
        ReDim DAzi(NColAzi, upDAzi)

        n = 1

        If optXYStyleDroit.Checked Then
            For i = 3 To upDAzi
                For j = 1 To NColAzi

                    DAzi(j, n).R = d08
                    DAzi(j, n).X = TBAzi(j, 4).CooX - d08 / 2
                    DAzi(j, n).Y = TBAzi(j, i).CooY + d08 / 2
                    If TBAzi(j, i).CooY = 0 Or TBAzi(j, i).CooY = 0 Then DAzi(j, n).X = -LargeurTable * 3
                    ' The size is chosen from the altitude stored in column 1's Aa. Altitude 15
                    ' gives 1.5 - 1 = 0.5, so size d12; altitude 20 gives 0, so d10; altitude 7
                    ' keeps d08. A cleared point is moved far off the table: ordinary markers by
                    ' X, the larger ones by Y, since those branches reset X.
                    If TBAzi(1, i - 3).Aa / 10 - Math.Truncate(TBAzi(1, i - 3).Aa / 10) = 0.5 Then
                        DAzi(j, n).R = d12
                        DAzi(j, n).X = TBAzi(j, 4).CooX - d12 / 2
                        DAzi(j, n).Y = TBAzi(j, i).CooY + d12 / 2
                        If TBAzi(j, i).CooY = 0 Then DAzi(j, n).Y = -HauteurTable * 3
                    End If
                    If TBAzi(1, i - 3).Aa / 10 - Math.Truncate(TBAzi(1, i - 3).Aa / 10) = 0 Then
                        DAzi(j, n).R = d10
                        DAzi(j, n).X = TBAzi(j, 4).CooX - d10 / 2
                        DAzi(j, n).Y = TBAzi(j, i).CooY + d10 / 2
                        ' A ten-degree marker with no Y is still kept on row 3 unless row 4 is
                        ' also empty.
                        If TBAzi(j, i).CooY = 0 And (i > 3 Or TBAzi(j, 4).CooY = 0) Then DAzi(j, n).Y = -HauteurTable * 3
                    End If
                Next j
                n = n + 1
            Next i

            ' Each column's title is placed 20*uTCy above its first kept point and shifted left by
            ' half its width, at 4*uTCx per character. For example "160°O." (6 characters) moves
            ' 12*uTCx left.
            For j = 1 To NColAzi
                For i = 3 To upDAzi
                    If TBAzi(j, i).CooY <> 0 Then
                        nb = Len(TDAzi(j, 1).Titre)
                        i0 = (nb)
                        TDAzi(j, 1).pAzX = TBAzi(j, 4).CooX - i0 / 2 * uTCx * 4
                        TDAzi(j, 1).pAzY = TBAzi(j, i).CooY + uTCy * 4 * 5
                        Exit For
                    End If
                Next i
            Next j

            ' Columns whose Y values sum to zero lose their title and its position.
            For j = 1 To NColAzi
                L = 0
                For i = 3 To upDAzi
                    L = L + TBAzi(j, i).CooY
                Next i
                If L = 0 Then TDAzi(j, 1).Titre = Nothing : TDAzi(j, 1).pAzX = 0 : TDAzi(j, 1).pAzY = 0
            Next j
        End If
        ' Centred style does the same, but tests the "--" text instead of a zero Y, and hides
        ' every cleared marker by moving its X off the table.
        If optXYCentre.Checked Then
            For i = 3 To upDAzi
                For j = 1 To NColAzi

                    DAzi(j, n).R = d08
                    DAzi(j, n).X = TBAzi(j, 4).CooX - d08 / 2
                    DAzi(j, n).Y = TBAzi(j, i).CooY + d08 / 2
                    If TBAzi(j, i).AziY = "     --     " Then DAzi(j, n).X = -LargeurTable * 3
                    If TBAzi(1, i - 3).Aa / 10 - Math.Truncate(TBAzi(1, i - 3).Aa / 10) = 0.5 Then
                        DAzi(j, n).R = d12
                        DAzi(j, n).X = TBAzi(j, 4).CooX - d12 / 2
                        DAzi(j, n).Y = TBAzi(j, i).CooY + d12 / 2
                        If TBAzi(j, i).AziY = "     --     " Then DAzi(j, n).X = -LargeurTable * 3
                    End If
                    If TBAzi(1, i - 3).Aa / 10 - Math.Truncate(TBAzi(1, i - 3).Aa / 10) = 0 Then
                        DAzi(j, n).R = d10
                        DAzi(j, n).X = TBAzi(j, 4).CooX - d10 / 2
                        DAzi(j, n).Y = TBAzi(j, i).CooY + d10 / 2
                        If TBAzi(j, i).AziY = "     --     " Then DAzi(j, n).X = -LargeurTable * 3
                    End If
                Next j
                n = n + 1
            Next i

            For j = 1 To NColAzi
                For i = 3 To upDAzi
                    If TBAzi(j, i).CooY <> 0 Then
                        nb = Len(TDAzi(j, 1).Titre)
                        i0 = (nb)
                        TDAzi(j, 1).pAzX = TBAzi(j, 4).CooX - i0 / 2 * uTCx * 4
                        TDAzi(j, 1).pAzY = TBAzi(j, i).CooY + uTCy * 4 * 5
                        Exit For
                    End If
                Next i
            Next j

            For j = 1 To NColAzi
                L = 0
                For i = 3 To upDAzi
                    L = L + TBAzi(j, i).CooY
                Next i
                If L = 0 Then TDAzi(j, 1).Titre = Nothing : TDAzi(j, 1).pAzX = 0 : TDAzi(j, 1).pAzY = 0
            Next j
        End If


        ' flagCHAzi is set once DAzi is filled; flagAzimutHauteur is set only when flagCHHauteur
        ' is already set.
        flagCHAzi = True
        If flagCHHauteur Then flagAzimutHauteur = True
    End Sub

End Class
