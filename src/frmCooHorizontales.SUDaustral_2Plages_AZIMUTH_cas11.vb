' Builds a table of azimuth marks for two azimuth ranges, then filters it and lays out the marks
' for drawing. The first routine fills the form-level array TBAzi. Each column holds one azimuth
' value, stepping by 10 across a left range, a "*" separator column and a right range. Each height
' row of a column gets an x and y position. The filter routine then blanks cells (CooY set to
' Nothing, AziY set to "     --     ") that lie past the boundary polylines TA and TA2, the limit
' points and a radius. The drawing routine converts the surviving cells into DAzi markers and
' TDAzi label positions. All three routines share form-level arrays and flags, and they must run
' in the order given: fill, filter, "*" marking, GrilleAzimut, then drawing.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Microsoft.VisualBasic.Devices

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The table must be complete before the filter runs, because the filter reads CooX and CooY.
    ''' The "*" marking comes after the filter so that the separator column keeps its marks.
    ''' </summary>
    Private Sub SUDaustral_2Plages_AZIMUTH_cas11()

        'CAS N11 : HAUTEUR POINT CARDINAL SUPERIEURE A HAUTEUR TABLE

        Dim Q1, Q2, i, j As Integer
        ' This is the number of 10-degree steps in the left range; CInt rounds halves to even. For
        ' example, azG=40 and azD=120 give 8 steps, so the left range has 9 columns.
        Dim Diff1 As Integer = CInt((azD - azG) / 10)
        ' This is the number of steps in the right range, counted from azD2 up to azG2. For
        ' example, 190 to 250 gives 6 steps and 7 columns.
        Dim Diff2 As Integer = CInt((azG2 - azD2) / 10)
        Dim azLieu, azLieuCourt As String
        Dim PDT, scs, lStAzi As Double

        ' Math.Round uses banker's rounding, so 45 becomes round(4.5)*10 = 40. nD counts down from
        ' here through the right range, and nG counts up through the left range.
        nD = CInt(Math.Round(azG2 / 10) * 10)
        nG = CInt(Math.Round(azG / 10) * 10)
        ' Left range, then one separator column, then right range. Example: azG=40, azD=120,
        ' azD2=190, azG2=250 gives 9 + 1 + 7 = 17 columns. The tables below get 19 columns, or
        ' NColAzi when larger.
        NColAzi = Diff1 + 1 + (Diff2 + 1) + 1

        ' The height loop fills rows 3 to upTBAzi-1, one row per height angle from 0 to LHtMax.
        upTBAzi = LHtMax + 4
        ' Rows share cells by field: row 1 holds the labels, row 2 the AziX text, row 3 Coté and
        ' row 4 CooX. CooY and AziY from row 3 onward hold the heights, so rows 3 and 4 do double
        ' duty. At least 19 columns are allocated.
        ReDim TBAzi(Math.Max(19, NColAzi), upTBAzi)
        ' Only row 1 of TDAzi is used: the short title here, and its label position in the drawing
        ' routine.
        ReDim TDAzi(Math.Max(19, NColAzi), 1)
        Angle = nG

        ' Left-range columns run from 1 to Diff1+1, with the azimuth rising from nG in steps of
        ' 10. They are labelled east, except that 180 is labelled south.
        For j = 1 To Diff1 + 1
            TBAzi(j, 1).Aa = nG
            azLieu = "° Est"
            azLieuCourt = "°E."
            Angle = nG
            lStAzi = Angle
            If Angle = 180 Then
                azLieu = "° Sud"
                azLieuCourt = "°S."
                lStAzi = Angle
            End If
            TBAzi(j, 1).Azi = lStAzi & azLieu
            TDAzi(j, 1).Titre = lStAzi & azLieuCourt
            ' x is Sd times the tangent of the difference between angleDécli and the azimuth, with
            ' its sign negated; the right-range loop uses the opposite sign. When the difference
            ' is zero, x is 0.
            PDT = -(Math.Tan(angleDécli - (Angle * JP_DDR)) * Sd)

            ' Coté is later multiplied by the tangent of each height angle to give y. Because
            ' |cos| ≤ 1, |Coté| is at least Sd.
            scs = -(Sd / Math.Cos(angleDécli - (Angle * JP_DDR)))
            TBAzi(j, 3).Coté = scs
            TBAzi(j, 4).CooX = CSng(PDT)

            TBAzi(j, 2).AziX = "x= " & Format(PDT, "#0.0000")
            ' A column past the left limit -DistBG loses its labels and gets Coté 0, which makes
            ' every later Coté × tangent product in that column zero.
            If TBAzi(j, 4).CooX < (-DistBG) Then
                TBAzi(j, 1).Azi = Nothing
                TDAzi(j, 1).Titre = Nothing
                TBAzi(j, 3).Coté = 0
                TBAzi(j, 4).CooX = 0
                TBAzi(j, 2).AziX = "     --     "
            End If

            nG = nG + 10
        Next
        ' When the loop ends, j is Diff1+2, the separator column. Its "*" text is how the marking
        ' step after the filter finds it again.
        TBAzi(j, 1).Azi = "     *     "
        TBAzi(j, 1).Coté = 0

        ' The start value is evaluated once, so this loop covers the right range from Diff1+3 to
        ' NColAzi. When azD2 and azG2 are both 0, these columns are left empty.
        For j = j + 1 To NColAzi

            If azG2 = 0 And azD2 = 0 Then Exit For

            azLieu = "° Ouest"
            azLieuCourt = "°O."
            Angle = nD
            lStAzi = Angle
            If Angle = 180 Then
                azLieu = "° Sud"
                azLieuCourt = "°S."
                lStAzi = Angle
            End If
            ' Azimuths past 180 are shown as 360 minus the angle, east. For example, Angle=250 is
            ' labelled "110° Est".
            If Angle > 180 Then
                azLieu = "° Est"
                azLieuCourt = "°E."
                lStAzi = 360 - Angle
            End If
            TBAzi(j, 1).Azi = lStAzi & azLieu
            TDAzi(j, 1).Titre = lStAzi & azLieuCourt
            PDT = Math.Tan(angleDécli - (Angle * JP_DDR)) * Sd
            scs = -(Sd / Math.Cos(angleDécli - (Angle * JP_DDR)))
            TBAzi(j, 3).Coté = scs
            TBAzi(j, 4).CooX = CSng(PDT)
            TBAzi(j, 2).AziX = "x= " & Format(PDT, "#0.0000")
            ' A column past the right limit DistBD is cleared in the same way as on the left.
            If TBAzi(j, 4).CooX > DistBD Then
                TBAzi(j, 1).Azi = Nothing
                TDAzi(j, 1).Titre = Nothing
                TBAzi(j, 3).Coté = 0
                TBAzi(j, 4).CooX = 0
                TBAzi(j, 2).AziX = "     --     "
            End If

            nD = nD - 10

        Next

        LimiteHt = HauteurTable - DistBH
        Q2 = 3

        ' Iteration i fills row Q2 = i+2, whose height angle is (Q2-3) = i-1 units of JP_DDR.
        For i = 1 To upTBAzi - 3

            Lim = Nothing
            ' Aa of column 1, row i, gets the value i. This overwrites the azimuth stored there
            ' earlier, so TBAzi(1, Q2-3).Aa equals Q2-3; the drawing routine reads it to choose
            ' the marker size.
            TBAzi(1, i).Aa = i

            For j = 1 To NColAzi

                ' This gives y = Sd·tan(height)/cos(azimuth difference); row 3 (angle 0) always
                ' gives 0.
                PDT = TBAzi(j, 3).Coté * (-Math.Tan((Q2 - 3) * JP_DDR))
                ' In centred mode Dlty is subtracted before the sign flip, so the stored CooY is
                ' Dlty minus the raw value.
                If optXYCentre.Checked = True Then
                    PDT = PDT - Dlty
                End If
                TBAzi(j, Q2).CooY = -PDT
                TBAzi(j, Q2).AziY = Format(-PDT, "#0.0000")
                ' A cell is blanked when PDT exceeds LimiteHt. PDT is then zeroed so that Lim sums
                ' only the surviving values.
                If -PDT < -LimiteHt Then
                    PDT = 0
                    TBAzi(j, Q2).CooY = Nothing
                    TBAzi(j, Q2).AziY = "     --     "
                End If
                Lim = Lim + PDT

            Next

            ' After row 4, a row whose surviving values sum to 0 ends the table. upTBAzi = i+2
            ' keeps that row as the last one; for example, i=8 keeps rows 0 to 10. ReDim Preserve
            ' may only resize the last dimension, which here is the row dimension.
            If i > 4 Then
                If Lim = 0 Then
                    upTBAzi = i + 2
                    ReDim Preserve TBAzi(UBound(TBAzi, 1), upTBAzi)
                    Exit For
                End If
            End If
            Q2 = Q2 + 1

        Next

        SUDaustral_2Plages_AZIMUTHfiltre_cas11()

        ' This puts "*" back on rows 3 onward of the separator column, overriding any "--" the
        ' filter set there.
        For Q1 = 1 To NColAzi

            If TBAzi(Q1, 1).Azi = "     *     " Then
                For j = 3 To upTBAzi
                    TBAzi(Q1, j).AziY = "     *     "
                Next
            End If

        Next

        ' Row 3 gets the column's x in CooX as well, alongside its Coté.
        For Q1 = 1 To NColAzi
            TBAzi(Q1, 3).CooX = TBAzi(Q1, 4).CooX

        Next

        ' flagAzimut is set before GrilleAzimut and the drawing routine are called.
        flagAzimut = True

        GrilleAzimut()
        SUDaustral_2Plages_AZIMUTHdessin_cas11()

    End Sub

    ''' <summary>
    ''' Every change this routine makes blanks a cell: CooY becomes Nothing (0) and AziY becomes "
    ''' --     ". Nothing blanked is restored. The left columns are checked against TA, the right
    ''' columns against TA2, then isolated points and the radius LimRDec are handled.
    ''' </summary>
    Private Sub SUDaustral_2Plages_AZIMUTHfiltre_cas11()

        '.....FILTRES TBAzi

        Dim Q2, Q1, Q4, n As Integer
        Dim yP1 As Single
        Dim xP1, xP2, Yp2 As Single
        Dim xAzimut, yAzimut As Single

        Dim DD As Double
        Dim PI1, PI2 As Double


        '..COTE INFERIEUR

        '.....déc.
        If xDécembre >= DécembreX Then

            ' n = Diff1+1, so the loop covers columns 1 to Diff1+2: the left range plus the
            ' separator. The upper side reuses n.
            n = CInt((azD - azG) / 10) + 1
            For Q1 = 1 To n + 1
                xAzimut = TBAzi(Q1, 4).CooX
                ' TA is read as segments from Q4 to Q4+1; a point at (0,0) ends the list.
                For Q4 = 0 To upTA - 1
                    xP1 = TA(Q4).X
                    yP1 = TA(Q4).Y
                    xP2 = TA(Q4 + 1).X
                    Yp2 = TA(Q4 + 1).Y
                    If xP2 = 0 And Yp2 = 0 Then Exit For
                    ' In this branch a segment runs with x decreasing from P1 to P2, and only
                    ' columns whose x lies within that span are tested against it.
                    If xAzimut <= xP1 And xAzimut >= xP2 Then
                        For Q2 = 0 To upTBAzi

                            ' Droit mode compares CooY+Dlty and centred mode compares CooY; every
                            ' test in this routine uses the same convention.
                            If optXYStyleDroit.Checked = True Then yAzimut = TBAzi(Q1, Q2).CooY + Dlty
                            If optXYCentre.Checked = True Then yAzimut = TBAzi(Q1, Q2).CooY

                            If yAzimut < Yp2 Then
                                TBAzi(Q1, Q2).CooY = Nothing
                                TBAzi(Q1, Q2).AziY = "     --     "
                            End If

                            If yAzimut <= yP1 And yAzimut >= Yp2 Then

                                ' PI1 is the segment's slope angle and PI2 is the angle from P1 to
                                ' the cell; PI2 < PI1 puts the cell on the blanked side. The
                                ' division is done in Single, so a segment with equal y values
                                ' gives infinity and Atan returns ±π/2 instead of failing. A 0/0
                                ' gives NaN, every comparison with NaN is false, and the cell is
                                ' kept.
                                PI1 = Math.Atan((xP1 - xP2) / (yP1 - Yp2))
                                PI2 = Math.Atan((xP1 - xAzimut) / (yP1 - yAzimut))

                                If PI2 < PI1 Then
                                    TBAzi(Q1, Q2).CooY = Nothing
                                    TBAzi(Q1, Q2).AziY = "     --     "
                                End If

                            End If

                        Next
                    End If

                Next
                ' For columns left of DécembreX, rows below DécembreY are blanked. The second
                ' assignment in droit mode replaces the first, so y is CooY+Dlty here as well.
                If xAzimut < DécembreX Then
                    For Q2 = 0 To upTBAzi
                        If optXYStyleDroit.Checked = True Then
                            yAzimut = TBAzi(Q1, Q2).CooY - Dlty
                            yAzimut = TBAzi(Q1, Q2).CooY + Dlty
                        End If
                        If optXYCentre.Checked = True Then yAzimut = TBAzi(Q1, Q2).CooY

                        If yAzimut < DécembreY Then
                            TBAzi(Q1, Q2).CooY = Nothing
                            TBAzi(Q1, Q2).AziY = "     --     "
                        End If
                    Next
                End If
                ' A column to the right of xDécembre is blanked in full.
                If xAzimut > xDécembre Then
                    For Q2 = 0 To upTBAzi
                        TBAzi(Q1, Q2).CooY = Nothing
                        TBAzi(Q1, Q2).AziY = "     --     "
                    Next
                End If
            Next
        End If

        ' This is the mirrored case, with segments taken as x increases from P1 to P2 and the side
        ' tests reversed.
        If xDécembre < DécembreX Then

            n = CInt((azD - azG) / 10) + 1
            For Q1 = 1 To n + 1
                xAzimut = TBAzi(Q1, 4).CooX
                For Q4 = 0 To upTA - 1
                    xP1 = TA(Q4).X
                    yP1 = TA(Q4).Y
                    xP2 = TA(Q4 + 1).X
                    Yp2 = TA(Q4 + 1).Y
                    If xP2 = 0 And Yp2 = 0 Then Exit For
                    If xAzimut >= xP1 And xAzimut <= xP2 Then
                        For Q2 = 0 To upTBAzi
                            If optXYStyleDroit.Checked = True Then yAzimut = TBAzi(Q1, Q2).CooY + Dlty
                            If optXYCentre.Checked = True Then yAzimut = TBAzi(Q1, Q2).CooY
                            If yAzimut <= yP1 And yAzimut >= Yp2 Then
                                PI1 = Math.Atan((xP2 - xP1) / (yP1 - Yp2))
                                PI2 = Math.Atan((xAzimut - xP1) / (yP1 - yAzimut))
                                If PI2 > PI1 Then
                                    TBAzi(Q1, Q2).CooY = Nothing
                                    TBAzi(Q1, Q2).AziY = "     --     "
                                End If
                            End If
                            If yAzimut > Yp2 Then
                                TBAzi(Q1, Q2).CooY = Nothing
                                TBAzi(Q1, Q2).AziY = "     --     "
                            End If
                            If xAzimut > xP2 And yAzimut > DécembreY Then
                                TBAzi(Q1, Q2).CooY = Nothing
                                TBAzi(Q1, Q2).AziY = "     --     "
                            End If
                        Next
                    End If

                    If xAzimut > DécembreX Then
                        For Q2 = 0 To upTBAzi
                            If optXYStyleDroit.Checked = True Then yAzimut = TBAzi(Q1, Q2).CooY + Dlty
                            If optXYCentre.Checked = True Then yAzimut = TBAzi(Q1, Q2).CooY
                            If yAzimut > DécembreY Then
                                TBAzi(Q1, Q2).CooY = Nothing
                                TBAzi(Q1, Q2).AziY = "     --     "
                            End If
                        Next
                    End If
                Next
            Next
        End If

        '..COTE SIIPERIEURE

        '.....Déc2

        If xDécembre2 >= Décembre2X Then
            ' The right side is walked from NColAzi down to n+1, the separator, using the n set in
            ' the lower-side block.
            For Q1 = NColAzi To n + 1 Step -1
                xAzimut = TBAzi(Q1, 4).CooX

                ' TA2 follows the same conventions as TA: segments from Q4 to Q4+1, ended by a
                ' (0,0) point.
                For Q4 = 0 To upTA2 - 1
                    xP1 = TA2(Q4).X
                    yP1 = TA2(Q4).Y
                    xP2 = TA2(Q4 + 1).X
                    Yp2 = TA2(Q4 + 1).Y
                    If xP2 = 0 And Yp2 = 0 Then Exit For

                    If xAzimut <= xP1 And xAzimut >= xP2 Then
                        For Q2 = 0 To upTBAzi
                            If optXYStyleDroit.Checked = True Then yAzimut = TBAzi(Q1, Q2).CooY + Dlty
                            If optXYCentre.Checked = True Then yAzimut = TBAzi(Q1, Q2).CooY

                            If yAzimut >= yP1 And yAzimut <= Yp2 Then
                                PI1 = Math.Atan((xP1 - xP2) / (Yp2 - yP1))
                                PI2 = Math.Atan((xP1 - xAzimut) / (yAzimut - yP1))
                                If PI2 > PI1 Then
                                    TBAzi(Q1, Q2).CooY = Nothing
                                    TBAzi(Q1, Q2).AziY = "     --     "
                                End If
                            End If
                            If yAzimut < yP1 Then
                                TBAzi(Q1, Q2).CooY = Nothing
                                TBAzi(Q1, Q2).AziY = "     --     "
                            End If
                            ' Within a matched segment, rows below yDécembre2 are also blanked.
                            If yAzimut < yDécembre2 Then
                                TBAzi(Q1, Q2).CooY = Nothing
                                TBAzi(Q1, Q2).AziY = "     --     "
                            End If
                        Next
                    End If
                Next
                ' A whole column is blanked when its x is at or left of Décembre2X, or right of
                ' xDécembre2.
                If xAzimut <= Décembre2X Then
                    For Q2 = 0 To upTBAzi
                        TBAzi(Q1, Q2).CooY = Nothing
                        TBAzi(Q1, Q2).AziY = "     --     "
                    Next
                End If

                If xAzimut > xDécembre2 Then
                    For Q2 = 0 To upTBAzi
                        TBAzi(Q1, Q2).CooY = Nothing
                        TBAzi(Q1, Q2).AziY = "     --     "
                    Next
                End If
            Next
        End If

        ' This is the mirrored upper case, with segments taken as x increases; any column at or
        ' left of xDécembre2 is blanked in full.
        If xDécembre2 < Décembre2X Then
            For Q1 = NColAzi To n + 1 Step -1
                xAzimut = TBAzi(Q1, 4).CooX
                For Q4 = 0 To upTA2 - 1
                    xP1 = TA2(Q4).X
                    yP1 = TA2(Q4).Y
                    xP2 = TA2(Q4 + 1).X
                    Yp2 = TA2(Q4 + 1).Y
                    If xP2 = 0 And Yp2 = 0 Then Exit For
                    If xAzimut >= xP1 And xAzimut <= xP2 Then
                        For Q2 = 0 To upTBAzi
                            If optXYStyleDroit.Checked = True Then yAzimut = TBAzi(Q1, Q2).CooY + Dlty
                            If optXYCentre.Checked = True Then yAzimut = TBAzi(Q1, Q2).CooY
                            If yAzimut >= yP1 And yAzimut <= Yp2 Then
                                PI1 = Math.Atan((xP2 - xP1) / (Yp2 - yP1))
                                PI2 = Math.Atan((xAzimut - xP1) / (yAzimut - yP1))
                                If PI2 < PI1 Then
                                    TBAzi(Q1, Q2).CooY = Nothing
                                    TBAzi(Q1, Q2).AziY = "     --     "
                                End If
                            End If
                            If yAzimut > yP1 Then
                                TBAzi(Q1, Q2).CooY = Nothing
                                TBAzi(Q1, Q2).AziY = "     --     "
                            End If
                        Next
                    End If
                Next
                If xAzimut <= xDécembre2 Then
                    For Q2 = 0 To upTBAzi
                        TBAzi(Q1, Q2).CooY = Nothing
                        TBAzi(Q1, Q2).AziY = "     --     "
                    Next
                End If
            Next
        End If

        ' If row 0 has a value, the first "--" among rows 1 to 3 also marks the text of the row
        ' above it; its CooY is left unchanged.
        For Q1 = 1 To NColAzi
            Q2 = 0
            Do
                If TBAzi(Q1, 0).CooY <> 0 And TBAzi(Q1, Q2 + 1).AziY = "     --     " Then
                    TBAzi(Q1, Q2).AziY = "     --     "
                    Exit Do
                End If
                Q2 = Q2 + 1
            Loop Until Q2 > 2

            ' A lone surviving cell between two blanks is cleared; for example, rows 6 "--", 7 =
            ' 1.2 and 8 "--" clear row 7. Exit For stops after the first such cell in each column.
            For Q2 = 0 To upTBAzi - 2
                If TBAzi(Q1, Q2).AziY = "     --     " And TBAzi(Q1, Q2 + 1).CooY <> 0 Then
                    If TBAzi(Q1, Q2 + 2).AziY = "     --     " Then
                        TBAzi(Q1, Q2 + 1).CooY = Nothing
                        TBAzi(Q1, Q2 + 1).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next
        Next

        For Q2 = 0 To upTBAzi
            For Q1 = 1 To NColAzi
                If optXYStyleDroit.Checked = True Then
                    xAzimut = TBAzi(Q1, 4).CooX
                    yAzimut = TBAzi(Q1, Q2).CooY + Dlty
                End If
                If optXYCentre.Checked = True Then
                    xAzimut = TBAzi(Q1, 4).CooX
                    yAzimut = TBAzi(Q1, Q2).CooY
                End If
                ' This is the distance of the cell from the origin, and cells beyond LimRDec are
                ' blanked. For example, x=3 and y=4 give 5.
                DD = Math.Sqrt(Math.Abs(xAzimut ^ 2) + Math.Abs(yAzimut ^ 2))
                If DD > LimRDec Then
                    TBAzi(Q1, Q2).CooY = Nothing
                    TBAzi(Q1, Q2).AziY = "     --     "
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Surviving cells become DAzi markers with an offset X and Y and a size R. Hidden markers are
    ''' not removed; their X is moved to -3×LargeurTable or their Y to -3×HauteurTable, outside the
    ''' table.
    ''' </summary>
    Private Sub SUDaustral_2Plages_AZIMUTHdessin_cas11()


        '...........DESSINDAzi.................

        Dim Q1, i, Q2, h As Integer

        Dim Longueur As Single
        ' There are three marker sizes: small is 2, medium 4 and large 5 times uTCx.
        Dim uCx As Single = uTCx * 2
        Dim uCx02 As Single = uTCx * 4
        Dim uCx03 As Single = uTCx * 5

        ' DAzi row i matches TBAzi row Q2 = i+2.
        upDAzi = upTBAzi
        ReDim DAzi(NColAzi, upDAzi)

        i = 1
        If optXYStyleDroit.Checked = True Then

            For Q2 = 3 To upDAzi
                For Q1 = 1 To NColAzi

                    DAzi(Q1, i).R = uCx
                    ' X and Y are shifted by half of R; each size branch recomputes them with its
                    ' own R.
                    DAzi(Q1, i).X = TBAzi(Q1, 4).CooX - (uCx / 2)
                    DAzi(Q1, i).Y = TBAzi(Q1, Q2).CooY + (uCx / 2)

                    If TBAzi(Q1, Q2).CooY = 0 Or TBAzi(Q1, Q2).CooY = 0 Then
                        DAzi(Q1, i).X = -LargeurTable * 3
                    End If

                    ' TBAzi(1, Q2-3).Aa equals the row's height angle. A fraction of 0.5 (5, 15,
                    ' 25…) gives the medium marker, and 0 (0, 10, 20…) gives the large one. Row 3
                    ' reads index 0, which the height loop never sets, so it gets the large
                    ' marker. Values ending in .5 are exact in binary, so the equality test holds.
                    If TBAzi(1, Q2 - 3).Aa / 10 - Math.Truncate(TBAzi(1, Q2 - 3).Aa / 10) = 0.5 Then

                        DAzi(Q1, i).R = uCx02
                        DAzi(Q1, i).X = TBAzi(Q1, 4).CooX - (uCx02 / 2)
                        DAzi(Q1, i).Y = TBAzi(Q1, Q2).CooY + (uCx02 / 2)
                        ' Y is moved out only when both row 4 and this row have a CooY of 0.
                        If TBAzi(Q1, 4).CooY = 0 And TBAzi(Q1, Q2).CooY = 0 Then
                            DAzi(Q1, i).Y = -HauteurTable * 3
                        End If
                        If TBAzi(Q1, Q2).AziY = "     --     " Then
                            DAzi(Q1, i).X = -LargeurTable * 3
                        End If
                    End If

                    If TBAzi(1, Q2 - 3).Aa / 10 - Math.Truncate(TBAzi(1, Q2 - 3).Aa / 10) = 0 Then

                        DAzi(Q1, i).R = uCx03
                        DAzi(Q1, i).X = TBAzi(Q1, 4).CooX - (uCx03 / 2)
                        DAzi(Q1, i).Y = TBAzi(Q1, Q2).CooY + (uCx03 / 2)

                        If TBAzi(Q1, 4).CooY = 0 And TBAzi(Q1, Q2).CooY = 0 Then
                            DAzi(Q1, i).Y = -HauteurTable * 3
                        End If
                        If TBAzi(Q1, Q2).AziY = "     --     " Then
                            DAzi(Q1, i).X = -LargeurTable * 3
                        End If
                    End If

                Next
                i = i + 1
            Next
            ' The label goes at the first row from 3 with a nonzero CooY, centred on x at 4·uTCx
            ' per character and raised by 20·uTCy. For example, "40°E." (5 characters) starts at x
            ' - 10·uTCx.
            For Q1 = 1 To NColAzi
                For Q2 = 3 To upDAzi
                    If TBAzi(Q1, Q2).CooY <> 0 Then
                        h = Len(TDAzi(Q1, 1).Titre)
                        Dim v As Single = h
                        TDAzi(Q1, 1).pAzX = TBAzi(Q1, 4).CooX - ((v / 2) * 4 * uTCx)
                        TDAzi(Q1, 1).pAzY = TBAzi(Q1, Q2).CooY + (20 * uTCy)
                        Exit For
                    End If
                Next
            Next

            ' A column whose CooY values sum to 0 gets no title and no label position.
            For Q1 = 1 To NColAzi
                Longueur = 0
                For Q2 = 3 To upDAzi
                    Longueur = Longueur + TBAzi(Q1, Q2).CooY
                Next
                If Longueur = 0 Then
                    TDAzi(Q1, 1).Titre = Nothing
                    TDAzi(Q1, 1).pAzX = 0
                    TDAzi(Q1, 1).pAzY = 0
                End If
            Next
        End If

        ' Centred mode works the same way, but small markers are hidden by the "--" test instead
        ' of CooY = 0. i carries on from its current value.
        If optXYCentre.Checked = True Then

            For Q2 = 3 To upDAzi
                For Q1 = 1 To NColAzi

                    DAzi(Q1, i).R = uCx
                    DAzi(Q1, i).X = TBAzi(Q1, 4).CooX - (uCx / 2)
                    DAzi(Q1, i).Y = TBAzi(Q1, Q2).CooY + (uCx / 2)
                    If TBAzi(Q1, Q2).AziY = "     --     " Then
                        DAzi(Q1, i).X = -LargeurTable * 3
                    End If

                    If TBAzi(1, Q2 - 3).Aa / 10 - Math.Truncate(TBAzi(1, Q2 - 3).Aa / 10) = 0.5 Then
                        DAzi(Q1, i).R = uCx02
                        DAzi(Q1, i).X = TBAzi(Q1, 4).CooX - (uCx02 / 2)
                        DAzi(Q1, i).Y = TBAzi(Q1, Q2).CooY + (uCx02 / 2)
                        If TBAzi(Q1, Q2).AziY = "     --     " Then
                            DAzi(Q1, i).X = -LargeurTable * 3
                        End If
                        If TBAzi(Q1, 4).CooY = 0 And TBAzi(Q1, Q2).CooY = 0 Then
                            DAzi(Q1, i).Y = -HauteurTable * 3
                        End If
                    End If

                    If TBAzi(1, Q2 - 3).Aa / 10 - Math.Truncate(TBAzi(1, Q2 - 3).Aa / 10) = 0 Then
                        DAzi(Q1, i).R = uCx03
                        DAzi(Q1, i).X = TBAzi(Q1, 4).CooX - (uCx03 / 2)
                        DAzi(Q1, i).Y = TBAzi(Q1, Q2).CooY + (uCx03 / 2)
                        If TBAzi(Q1, Q2).AziY = "     --     " Then
                            DAzi(Q1, i).X = -LargeurTable * 3
                        End If
                        If TBAzi(Q1, 4).CooY = 0 And TBAzi(Q1, Q2).CooY = 0 Then
                            DAzi(Q1, i).Y = -HauteurTable * 3
                        End If
                    End If

                Next
                i = i + 1
            Next
            For Q1 = 1 To NColAzi

                For Q2 = 3 To upDAzi
                    If TBAzi(Q1, Q2).CooY <> 0 Then
                        h = Len(TDAzi(Q1, 1).Titre)
                        Dim v As Single = h
                        TDAzi(Q1, 1).pAzX = TBAzi(Q1, 4).CooX - ((v / 2) * 4 * uTCx)
                        TDAzi(Q1, 1).pAzY = TBAzi(Q1, Q2).CooY + (20 * uTCy)
                        Exit For
                    End If
                Next
            Next

            For Q1 = 1 To NColAzi
                Longueur = 0
                For Q2 = 3 To upDAzi
                    Longueur = Longueur + TBAzi(Q1, Q2).CooY
                Next
                If Longueur = 0 Then
                    TDAzi(Q1, 1).Titre = Nothing
                    TDAzi(Q1, 1).pAzX = 0
                    TDAzi(Q1, 1).pAzY = 0
                End If
            Next
        End If

        ' flagAzimutHauteur is set only when the height data is already flagged as well.
        flagCHAzi = True
        If flagCHHauteur = True Then flagAzimutHauteur = True

    End Sub

End Class
