' Computes where each azimuth, taken in 10° steps, falls on a flat plate at each degree of
' altitude, and turns the results into dots and labels. NORDsoir_AZIMUTH_cas8 fills TBAzi with one
' column per azimuth and one row per altitude and clips it against the plate edges and height. It
' then calls the filter, copies the X values, and calls GrilleAzimut and the drawing routine, in
' that order. The filter blanks cells lying beyond the TA and TG curves, the corner points and the
' radius LimRDec, mostly by zeroing CooY and writing the dash label. The drawing routine reads the
' finished TBAzi and TDAzi to fill DAzi, place titles and set the ready flags.
Imports System.Math

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    Private Sub NORDsoir_AZIMUTH_cas8()

        ' LimiteHt bounds how far down a Y may go: any z below -LimiteHt is blanked in the
        ' altitude loop.
        LimiteHt = HauteurTable - DistBH

        ' i is the TBAzi row receiving the current altitude's Y; it starts at 3 and stays equal to
        ' a + 2, so row 3 holds altitude 0°, row 4 altitude 1°, and so on.
        Dim i, a, b As Integer
        Dim z As Double

        'Emplacement de l'azimut de référence et calcul des azimuts 
        i = 3
        ' d counts the 10° steps between the two edge azimuths; for azG = 120 and azD = 240, d =
        ' 12 and there are 13 columns, from 120° to 240°.
        Dim d As Integer = CInt((azD - azG) / 10)
        ' Math.Round rounds halves to even, so azG = 125 starts at 120 while azG = 135 starts at
        ' 140.
        nD = CInt(Round(azG / 10) * 10)
        NColAzi = d + 1
        ' Rows 1 to 4 also carry per-column data in separate fields (Aa/Azi, AziX, Coté, CooX),
        ' and the Y rows run from 3 to LHtMax + 3, which leaves one spare row; the bound may be
        ' cut down later.
        upTBAzi = LHtMax + 4

        ' Columns are indexed from 1 and the first dimension is fixed at 19, so NColAzi must not
        ' exceed 19.
        ReDim TBAzi(19, upTBAzi)
        ReDim TDAzi(19, 1)

        'On calcule azimut pour azG
        Angle = nD
        Dim c As Integer
        For c = 1 To NColAzi
            ' Aa keeps the raw angle, but the label folds it: below 180 it reads as west, exactly
            ' 180 as north, and above 180 as 360 minus the angle, east, so 200 shows as "160°
            ' Est".
            TBAzi(c, 1).Aa = Angle
            Dim azLieu As String = "° Ouest"
            Dim azLieuCourt As String = "°O."
            TBAzi(c, 1).Azi = Angle & azLieu
            TDAzi(c, 1).Titre = Angle & azLieuCourt
            If Angle = 180 Then
                azLieu = "° Nord"
                azLieuCourt = "°N."
                TBAzi(c, 1).Azi = 360 - Angle & azLieu
                TDAzi(c, 1).Titre = 360 - Angle & azLieuCourt
            ElseIf Angle > 180 Then
                azLieu = "° Est"
                azLieuCourt = "°E."
                TBAzi(c, 1).Azi = 360 - Angle & azLieu
                TDAzi(c, 1).Titre = 360 - Angle & azLieuCourt
            End If
            '1)Calcul CooX
            Dim x As Double
            ' X is Sd times the tangent of the angle shifted by angleDécli, and Coté is the
            ' slanted length Sd / cos of the same angle, which the altitude loop scales; at a
            ' shifted angle of 45°, x = Sd and Coté ≈ 1.4142 × Sd.
            x = Tan(Angle * PI / 180 - angleDécli) * Sd
            TBAzi(c, 3).Coté = Sd / Cos(Angle * PI / 180 - angleDécli)
            If optXYCentre.Checked = True Then
                x = x - Dltx
            End If
            TBAzi(c, 4).CooX = x
            TBAzi(c, 2).AziX = "x= " & Format(x, "#0.0000")
            ' A column whose X lies past the right edge DistBD or the left edge DistBG loses its
            ' label, Coté and X; Azi = Nothing is the marker the altitude loop tests, and a Coté
            ' of 0 makes each of its z values 0 before centring.
            If optXYStyleDroit.Checked Then
                If TBAzi(c, 4).CooX > CSng(DistBD) Or TBAzi(c, 4).CooX < CSng(-DistBG) Then
                    TBAzi(c, 1).Azi = Nothing
                    TDAzi(c, 1).Titre = Nothing
                    TBAzi(c, 3).Coté = 0
                    TBAzi(c, 4).CooX = 0
                    TBAzi(c, 2).AziX = "     --     "
                End If
            End If
            If optXYCentre.Checked Then
                ' The centred test shifts both edges by Dltx and counts a point lying exactly on
                ' an edge as outside.
                If TBAzi(c, 4).CooX >= CSng(DistBD - Dltx) Or TBAzi(c, 4).CooX <= CSng(-DistBG - Dltx) Then
                    TBAzi(c, 1).Azi = Nothing
                    TDAzi(c, 1).Titre = Nothing
                    TBAzi(c, 3).Coté = 0
                    TBAzi(c, 4).CooX = 0
                    TBAzi(c, 2).AziX = "     --     "
                End If
            End If
            Angle = Angle + 10
        Next
        '---------------------------------------------- premier calcul des coordonnées Y donne limite
        'coordonnées Ys et coté
        For a = 1 To upTBAzi - 3
            ' Lim sums the Y values still shown in this altitude row, so a sum of 0 means nothing
            ' on the row survived clipping.
            Lim = 0
            ' Column 1's Aa doubles as the altitude counter, giving TBAzi(1, n).Aa = n for n ≥ 1;
            ' the drawing routine reads it to size the dots.
            TBAzi(1, a).Aa = a
            For c = 1 To NColAzi
                ' z is the plate Y at altitude i - 3 degrees: for Coté = 100 at altitude 10°, z =
                ' -100 × tan 10° ≈ -17.6327.
                z = TBAzi(c, 3).Coté * -Tan((i - 3) * PI / 180)
                If optXYCentre.Checked Then
                    z = z - Dlty
                End If
                TBAzi(c, i).CooY = z
                TBAzi(c, i).AziY = Format(z, "#0.0000")
                ' Off-plate columns only get the dash label here; CooY keeps z, which does not
                ' count toward Lim.
                If TBAzi(c, 1).Azi = Nothing Then
                    TBAzi(c, i).AziY = "     --     "
                End If
                ' In straight mode Dlty is subtracted only for this comparison and the stored z
                ' stays unshifted; in centred mode z already includes the shift.
                If optXYStyleDroit.Checked And z - Dlty < YminPlage Then
                    z = 0
                    TBAzi(c, i).CooY = 0
                    TBAzi(c, i).AziY = "     --     "
                End If
                If optXYCentre.Checked And z < YminPlage Then
                    z = 0
                    TBAzi(c, i).CooY = 0
                    TBAzi(c, i).AziY = "     --     "
                End If
                If z < -LimiteHt Then
                    z = 0
                    TBAzi(c, i).CooY = 0
                    TBAzi(c, i).AziY = "     --     "
                End If
                If TBAzi(c, i).AziY <> "     --     " Then Lim = Lim + z
            Next
            ' The first five rows are always computed; after that, the first wholly blank row ends
            ' the table at upTBAzi = a + 2 = i, so a blank row at a = 30 leaves upTBAzi = 32.
            ' ReDim Preserve keeps the earlier rows because only the last dimension changes.
            If a > 4 Then
                If Lim = 0 Then
                    upTBAzi = a + 2
                    ReDim Preserve TBAzi(19, upTBAzi)
                    Exit For
                End If
            End If
            i = i + 1
        Next

        ' The filter needs every Y row in place, and it must run before the X copy and the
        ' drawing, which show the cells it blanks.
        NORDsoir_AZIMUTHfiltre_cas8()
        For b = 1 To NColAzi
            ' Row 3's CooX field gets the same X as row 4, so a reader of either row finds the
            ' column's X.
            TBAzi(b, 3).CooX = TBAzi(b, 4).CooX
        Next
        flagAzimut = True

        GrilleAzimut()
        NORDsoir_AZIMUTHdessin_cas8()
    End Sub

    Private Sub NORDsoir_AZIMUTHfiltre_cas8()

        Dim VBar1, VBar2, VBar3, VBar4 As Single
        Dim x, y As Single
        Dim a, b, k As Integer
        Dim dA1, dA2 As Double
        Dim z As Double

        '------------------------------------------------------ filtre gauche
        'restriction du tableau des azimuts pour les valeurs inférieures à celles de la table
        FlagCourbeInverse = False
        ' TA is walked as a polyline of consecutive point pairs, and a next point at (0, 0) ends
        ' it; only segments rising in both X and Y are used here.
        For a = 0 To upTA - 1
            VBar1 = TA(a).X
            VBar2 = TA(a).Y
            VBar3 = TA(a + 1).X
            VBar4 = TA(a + 1).Y

            If VBar3 = 0 And VBar4 = 0 Then Exit For
            If VBar2 <= VBar4 Then
                If VBar1 <= VBar3 Then
                    For k = upTBAzi To 0 Step -1
                        For b = 1 To NColAzi
                            ' FlagCourbeInverse is reset before this loop and recomputed after it.
                            If Not FlagCourbeInverse Then
                                ' In straight mode the cell is moved into the curves' frame by
                                ' removing Dltx and Dlty; in centred mode the stored values
                                ' already lie in that frame.
                                If optXYStyleDroit.Checked Then
                                    x = TBAzi(b, 4).CooX - CSng(Dltx)
                                    y = TBAzi(b, k).CooY - CSng(Dlty)
                                End If
                                If optXYCentre.Checked Then
                                    x = TBAzi(b, 4).CooX
                                    y = TBAzi(b, k).CooY
                                End If

                                ' The cell's angle from the segment start is compared with the
                                ' segment's own angle, and a smaller one means the cell is left of
                                ' the segment. For a segment from (0,0) to (10,20), dA1 ≈ 0.4636;
                                ' cell (2,10) gives dA2 ≈ 0.1974 and is blanked, since the segment
                                ' passes x = 5 at that height.
                                If y >= VBar2 And y <= VBar4 Then
                                    If x <= VBar3 Then
                                        dA1 = Atan((VBar3 - VBar1) / (VBar4 - VBar2))
                                        dA2 = Atan((x - VBar1) / (y - VBar2))
                                        If dA2 < dA1 Then
                                            TBAzi(b, k).CooY = 0
                                            TBAzi(b, k).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                ' Cells left of DécembreX and above DécembreY are blanked on every
                                ' pass, whatever the segment test gave.
                                If x < DécembreX And y > DécembreY Then
                                    TBAzi(b, k).CooY = 0
                                    TBAzi(b, k).AziY = "     --     "
                                End If
                            End If
                        Next
                    Next
                End If
            End If
        Next

        FlagCourbeInverse = False
        ' TG is scanned for a low point: a falling segment followed by a higher point marks the
        ' curve as turning back, and InversionETEx keeps the X of that segment's start; only the
        ' first turn found is kept.
        For a = 0 To upTG - 1
            VBar2 = TG(a).Y
            VBar3 = TG(a + 1).X
            VBar4 = TG(a + 1).Y

            If VBar3 = 0 And VBar4 = 0 Then Exit For

            If VBar4 < VBar2 Then
                If TG(a + 2).Y > VBar4 Then
                    InversionETEx = TG(a).X
                    FlagCourbeInverse = True 'courbe a sens inverse droite 
                    Exit For
                End If
            End If
        Next
        ' With a turning curve, falling segments act only on cells at or right of InversionETEx
        ' and rising segments only on cells at or left of it, so each branch of the curve clips
        ' its own side.
        If FlagCourbeInverse Then
            'filtre droit courbe inverse 
            'restriction du tableau des azimuts pour les valeurs inférieures à celles de la table
            For a = 0 To upTG - 1
                VBar1 = TG(a).X
                VBar2 = TG(a).Y
                VBar3 = TG(a + 1).X
                VBar4 = TG(a + 1).Y

                If VBar3 = 0 And VBar4 = 0 Then Exit For

                For k = upTBAzi To 0 Step -1
                    For b = 1 To NColAzi
                        If optXYStyleDroit.Checked Then
                            x = TBAzi(b, 4).CooX - CSng(Dltx)
                            y = TBAzi(b, k).CooY - CSng(Dlty)
                        End If
                        If optXYCentre.Checked Then
                            x = TBAzi(b, 4).CooX
                            y = TBAzi(b, k).CooY
                        End If
                        If VBar2 >= VBar4 Then
                            If x >= InversionETEx Then
                                If y <= VBar2 And y >= VBar4 Then
                                    ' For a falling segment running leftwards, both angles are
                                    ' measured from the upper end, and a cell angle larger than
                                    ' the segment's blanks the cell.
                                    If VBar1 >= VBar3 Then
                                        If x <= VBar1 Then
                                            dA1 = Atan((VBar1 - VBar3) / (VBar2 - VBar4))
                                            dA2 = Atan((VBar1 - x) / (VBar2 - y))
                                            If dA2 > dA1 Then
                                                TBAzi(b, k).CooY = 0
                                                TBAzi(b, k).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                                If y > yJuin Then
                                    TBAzi(b, k).CooY = 0
                                    TBAzi(b, k).AziY = "     --     "
                                End If
                            End If
                        End If
                        If VBar2 < VBar4 Then
                            If x <= InversionETEx Then
                                If y >= VBar2 And y <= VBar4 Then
                                    If VBar1 < VBar3 Then
                                        If x >= VBar1 Then
                                            dA1 = Atan((VBar3 - VBar1) / (VBar4 - VBar2))
                                            dA2 = Atan((x - VBar1) / (y - VBar2))
                                            If dA2 > dA1 Then
                                                TBAzi(b, k).CooY = 0
                                                TBAzi(b, k).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                    If VBar1 >= VBar3 Then
                                        If x >= VBar3 Then
                                            dA1 = Atan((VBar1 - VBar3) / (VBar4 - VBar2))
                                            dA2 = Atan((VBar1 - x) / (y - VBar2))
                                            If dA2 < dA1 Then
                                                TBAzi(b, k).CooY = 0
                                                TBAzi(b, k).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' Cells at or right of JuinX and above JuinY are blanked on every pass.
                        If x >= JuinX And y > JuinY Then
                            TBAzi(b, k).CooY = 0
                            TBAzi(b, k).AziY = "     --     "
                        End If
                    Next
                Next

            Next
        End If

        ' Without a turn each TG segment applies to all cells, and both the rightward and leftward
        ' cases blank the cells lying right of the segment.
        If Not FlagCourbeInverse Then
            For a = 0 To upTG - 1
                VBar1 = TG(a).X
                VBar2 = TG(a).Y
                VBar3 = TG(a + 1).X
                VBar4 = TG(a + 1).Y

                If VBar3 = 0 And VBar4 = 0 Then Exit For

                For k = upTBAzi To 0 Step -1
                    For b = 1 To NColAzi
                        If optXYStyleDroit.Checked Then
                            x = TBAzi(b, 4).CooX - CSng(Dltx)
                            y = TBAzi(b, k).CooY - CSng(Dlty)
                        End If
                        If optXYCentre.Checked Then
                            x = TBAzi(b, 4).CooX
                            y = TBAzi(b, k).CooY
                        End If

                        If y >= VBar2 And y <= VBar4 Then
                            If VBar1 < VBar3 Then
                                If x >= VBar1 Then
                                    dA1 = Atan((VBar3 - VBar1) / (VBar4 - VBar2))
                                    dA2 = Atan((x - VBar1) / (y - VBar2))
                                    If dA2 > dA1 Then
                                        TBAzi(b, k).CooY = 0
                                        TBAzi(b, k).AziY = "     --     "
                                    End If
                                End If
                            End If
                            If VBar1 >= VBar3 Then
                                If x >= VBar3 Then
                                    dA1 = Atan((VBar1 - VBar3) / (VBar4 - VBar2))
                                    dA2 = Atan((VBar1 - x) / (y - VBar2))
                                    If dA2 < dA1 Then
                                        TBAzi(b, k).CooY = 0
                                        TBAzi(b, k).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        If x >= JuinX And y > JuinY Then
                            TBAzi(b, k).CooY = 0
                            TBAzi(b, k).AziY = "     --     "
                        End If
                        ' This test for cells right of xJuin and below yJuin is made only when the
                        ' curve does not turn back.
                        If x > xJuin And y < yJuin Then
                            TBAzi(b, k).CooY = 0
                            TBAzi(b, k).AziY = "     --     "
                        End If
                    Next
                Next

            Next
        End If
        'Filtre interne des traces éventuels : plus de deux parties visibles
        For b = 1 To NColAzi
            ' When row 0 holds a Y, the row just before the first dashed row among rows 1 to 3
            ' gets the dash label too; only AziY changes, and CooY keeps its value.
            For k = 0 To 2
                If TBAzi(b, 0).CooY <> 0 And TBAzi(b, k + 1).AziY = "     --     " Then
                    TBAzi(b, k).AziY = "     --     "
                    Exit For
                End If
            Next
            ' The first visible cell found between two dashed cells is removed, and Exit For stops
            ' the search for that column.
            For k = 0 To upTBAzi - 2
                If TBAzi(b, k).AziY = "     --     " And Not TBAzi(b, k + 1).CooY = 0 Then
                    If TBAzi(b, k + 2).AziY = "     --     " Then
                        TBAzi(b, k + 1).CooY = 0
                        TBAzi(b, k + 1).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next
        Next

        For k = 0 To upTBAzi
            For b = 1 To NColAzi
                If optXYStyleDroit.Checked Then
                    x = TBAzi(b, 4).CooX - CSng(Dltx)
                    y = TBAzi(b, k).CooY - CSng(Dlty)
                End If
                If optXYCentre.Checked Then
                    x = TBAzi(b, 4).CooX
                    y = TBAzi(b, k).CooY
                End If

                ' Each cell farther than LimRDec from the frame origin is blanked; x = 30 and y =
                ' -40 give 50, which is blanked when LimRDec < 50.
                z = Sqrt(Abs(Math.Pow(x, 2)) + Abs(Math.Pow(y, 2)))
                If z > LimRDec Then
                    TBAzi(b, k).CooY = 0
                    TBAzi(b, k).AziY = "     --     "
                End If
            Next
        Next
    End Sub

    Private Sub NORDsoir_AZIMUTHdessin_cas8()

        'gestion points d'azimuts
        Dim i, j, k As Integer
        Dim h As Single
        Dim largTitre, pHauteur As Single
        ' Three dot sizes in uTCx units: small for each degree, medium where the altitude ends in
        ' 5, and large on multiples of 10.
        Dim p1 As Single = uTCx * 2
        Dim p2 As Single = uTCx * 4
        Dim p3 As Single = uTCx * 5

        ' DAzi takes the table's final size; its row k equals j - 2, so DAzi row 1 matches
        ' altitude 0 in TBAzi row 3.
        upDAzi = upTBAzi
        ReDim DAzi(NColAzi, upDAzi)

        k = 1
        If optXYStyleDroit.Checked Then
            For j = 3 To upDAzi
                For i = 1 To NColAzi
                    DAzi(i, k).R = p1
                    ' X and Y are offset by half of R so the dot sits centred on the point. Dashed
                    ' cells are moved to -3 × LargeurTable instead of being removed.
                    DAzi(i, k).X = TBAzi(i, 4).CooX - p1 / 2
                    DAzi(i, k).Y = TBAzi(i, j).CooY + p1 / 2
                    If TBAzi(i, j).AziY = "     --     " Then DAzi(i, k).X = -LargeurTable * 3

                    ' Row j's altitude is TBAzi(1, j - 3).Aa, the counter set in the altitude
                    ' loop; Aa / 10 minus its whole part is 0.5 for 5, 15, 25 and 0 for 10, 20,
                    ' 30, and those override the default small dot.
                    If TBAzi(1, j - 3).Aa / 10 - Truncate(TBAzi(1, j - 3).Aa / 10) = 0.5 Then
                        DAzi(i, k).R = p2
                        DAzi(i, k).X = TBAzi(i, 4).CooX - p2 / 2
                        DAzi(i, k).Y = TBAzi(i, j).CooY + p2 / 2
                        If TBAzi(i, j).AziY = "     --     " Then DAzi(i, k).X = -LargeurTable * 3
                    End If
                    If TBAzi(1, j - 3).Aa / 10 - Truncate(TBAzi(1, j - 3).Aa / 10) = 0 Then
                        DAzi(i, k).R = p3
                        DAzi(i, k).X = TBAzi(i, 4).CooX - p3 / 2
                        DAzi(i, k).Y = TBAzi(i, j).CooY + p3 / 2
                        If TBAzi(i, j).AziY = "     --     " Then DAzi(i, k).X = -LargeurTable * 3
                    End If
                Next
                k = k + 1
            Next

            For i = 1 To NColAzi
                For j = 3 To upDAzi
                    If TBAzi(i, j).CooY = 0 Then Continue For
                    largTitre = Len(TDAzi(i, 1).Titre)
                    pHauteur = largTitre
                    ' The title goes above the column's first row with a non-zero Y, shifted left
                    ' by half its character count times 4·uTCx and up by 20·uTCy; for "160°E." (6
                    ' characters) the shift is 12·uTCx.
                    TDAzi(i, 1).pAzX = TBAzi(i, 4).CooX - ((pHauteur / 2) * 4 * uTCx)
                    TDAzi(i, 1).pAzY = TBAzi(i, j).CooY + 20 * uTCy
                    Exit For
                Next
            Next

            For i = 1 To NColAzi
                h = 0
                For j = 3 To upDAzi
                    h = h + TBAzi(i, j).CooY
                Next
                ' A column whose Y values sum to 0 over rows 3 and up has nothing to show, so its
                ' title and position are cleared.
                If h = 0 Then
                    TDAzi(i, 1).Titre = Nothing
                    TDAzi(i, 1).pAzX = 0
                    TDAzi(i, 1).pAzY = 0
                End If
            Next
        End If

        ' Same dot and title placement for centred mode, where CooX and CooY already hold centred
        ' values.
        If optXYCentre.Checked Then
            For j = 3 To upDAzi
                For i = 1 To NColAzi
                    DAzi(i, k).R = p1
                    DAzi(i, k).X = TBAzi(i, 4).CooX - p1 / 2
                    DAzi(i, k).Y = TBAzi(i, j).CooY + p1 / 2
                    If TBAzi(i, j).AziY = "     --     " Then DAzi(i, k).X = -LargeurTable * 3

                    If TBAzi(1, j - 3).Aa / 10 - Truncate(TBAzi(1, j - 3).Aa / 10) = 0.5 Then
                        DAzi(i, k).R = p2
                        DAzi(i, k).X = TBAzi(i, 4).CooX - p2 / 2
                        DAzi(i, k).Y = TBAzi(i, j).CooY + p2 / 2
                        If TBAzi(i, j).AziY = "     --     " Then DAzi(i, k).X = -LargeurTable * 3
                    End If
                    If TBAzi(1, j - 3).Aa / 10 - Truncate(TBAzi(1, j - 3).Aa / 10) = 0 Then
                        DAzi(i, k).R = p3
                        DAzi(i, k).X = TBAzi(i, 4).CooX - p3 / 2
                        DAzi(i, k).Y = TBAzi(i, j).CooY + p3 / 2
                        If TBAzi(i, j).AziY = "     --     " Then DAzi(i, k).X = -LargeurTable * 3
                    End If
                Next
                k = k + 1
            Next

            For i = 1 To NColAzi
                For j = 3 To upDAzi
                    If TBAzi(i, j).CooY = 0 Then Continue For
                    largTitre = Len(TDAzi(i, 1).Titre)
                    pHauteur = largTitre
                    TDAzi(i, 1).pAzX = TBAzi(i, 4).CooX - ((pHauteur / 2) * 4 * uTCx)
                    TDAzi(i, 1).pAzY = TBAzi(i, j).CooY + 20 * uTCy
                    Exit For
                Next
            Next

            For i = 1 To NColAzi
                h = 0
                For j = 3 To upDAzi
                    h = h + TBAzi(i, j).CooY
                Next
                If h = 0 Then
                    TDAzi(i, 1).Titre = Nothing
                    TDAzi(i, 1).pAzX = 0
                    TDAzi(i, 1).pAzY = 0
                End If
            Next
        End If
        flagCHAzi = True

        ' flagAzimutHauteur is raised only when flagCHHauteur shows that the other set is ready as
        ' well.
        If flagCHHauteur Then flagAzimutHauteur = True

    End Sub

End Class
