' Builds the azimuth table for a south-facing surface with two azimuth ranges: east columns from
' azG to azD in 10° steps, one separator column, then west columns counting down from azG2. Each
' column gets a label, an x coordinate from the tangent of its angle plus the wall declination,
' and a length Coté. Each row then gets a y value of Coté times the tangent of an elevation rising
' 1° per row. Cells that fall outside the plotting limits are zeroed and shown as "--". The filter
' routine must run on the filled table before the separator column is marked and before
' GrilleAzimut and the drawing routine run.
Imports System.Math
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    Private Sub SUDsoir_2Plages_AZIMUTH_cas10()
        Dim i As Integer, t As Integer, k As Integer
        ' "/" gives a Double, and assigning it to an Integer rounds it. With azG = 90 and azD =
        ' 180, Azid = 9, so the east loop makes 10 columns at 90°, 100°, …, 180°.
        Dim Azid As Integer = (azD - azG) / 10
        Dim Azig2 As Integer = (azG2 - azD2) / 10
        Dim Az As String, azi As String
        Dim cote As Double, Coord As Double, res As Double

        ' Round uses banker's rounding, so azG = 125 gives 12.5 → 12 → 120. nG is the first east
        ' angle and steps up. nD is the first west angle and steps down.
        nD = Round((azG2 / 10)) * 10
        nG = Round((azG / 10)) * 10
        ' This count covers the east columns, one separator column and the west columns. The
        ' tables below get 19 columns, or NColAzi when larger.
        NColAzi = Azid + 1 + (Azig2 + 1) + 1

        ' Row 1 holds labels, row 2 the x text, row 3 Coté, row 4 CooX. From row 3 on, CooY is the
        ' y value at elevation (row − 3)°, so row 3 carries both Coté and the 0° y value.
        upTBAzi = LHtMax + 4
        ' ReDim without Preserve clears any earlier table. Index 0 exists in both dimensions but
        ' is not filled here.
        ReDim TBAzi(Max(19, NColAzi), upTBAzi), TDAzi(Max(19, NColAzi), 1)

        Angle = nG
        For k = 1 To Azid + 1
            TBAzi(k, 1).Aa = nG
            Az = "° Est" : azi = "°E." : Angle = nG : res = Angle
            If Angle = 180 Then Az = "° Sud" : azi = "°S." : res = Angle
            TBAzi(k, 1).Azi = res & Az
            TDAzi(k, 1).Titre = res & azi
            ' JP_DDR is π/180, so the angle goes from degrees to radians before the
            ' wall declination is added. With Sd = 100 and a total of 45°, x = 100 and Coté ≈
            ' 141.42.
            cote = Tan((Angle * JP_DDR) + angleDécli) * Sd
            ' Coté is later multiplied by the tangent of each elevation to give that column's y
            ' values. A zero Coté therefore makes every y in the column zero.
            TBAzi(k, 3).Coté = Sd / Cos((Angle * JP_DDR) + angleDécli)
            If optXYCentre.Checked Then cote = cote + Dltx
            TBAzi(k, 4).CooX = CSng(cote)
            TBAzi(k, 2).AziX = "x= " & Format(cote, "#0.0000")
            If optXYStyleDroit.Checked Then
                ' With the style-origin option, a column left of −DistBG is blanked and its Coté
                ' set to 0, so all of its y values also come out 0.
                If TBAzi(k, 4).CooX < -DistBG Then
                    TBAzi(k, 1).Azi = Nothing : TDAzi(k, 1).Titre = Nothing
                    TBAzi(k, 3).Coté = 0 : TBAzi(k, 4).CooX = 0 : TBAzi(k, 2).AziX = "     --     "
                End If
            End If

            If optXYCentre.Checked Then
                ' The centre option has already added Dltx to the x value, so the left limit is
                ' shifted by the same amount.
                If TBAzi(k, 4).CooX <= -DistBG + Dltx Then
                    TBAzi(k, 1).Azi = Nothing : TDAzi(k, 1).Titre = Nothing
                    TBAzi(k, 3).Coté = 0 : TBAzi(k, 4).CooX = 0 : TBAzi(k, 2).AziX = "     --     "
                End If
            End If
            nG = nG + 10
        Next k
        ' After the loop, k is Azid + 2, the separator column. Its "*" label is what later fills
        ' its y cells with "*".
        TBAzi(k, 1).Azi = "     *     " : TBAzi(k, 1).Coté = 0
        ' The west columns start at Azid + 3. When azG2 and azD2 are both 0, they are left at
        ' their cleared defaults.
        For k = k + 1 To NColAzi
            If azG2 = 0 And azD2 = 0 Then Exit For
            Az = "° Ouest" : azi = "°O." : Angle = nD : res = Angle
            If Angle = 180 Then Az = "° Sud" : azi = "°S." : res = Angle
            ' Angles past 180 are labelled east as 360 − Angle, so 200 becomes "160° Est".
            If Angle > 180 Then Az = "° Est" : azi = "°E." : res = 360 - Angle
            TBAzi(k, 1).Azi = res & Az
            TDAzi(k, 1).Titre = res & azi
            ' This mirrors the east formula: the declination is subtracted and the sign flipped,
            ' so west columns lie on the other side of x = 0.
            cote = -Tan((Angle * JP_DDR) - angleDécli) * Sd
            TBAzi(k, 3).Coté = Sd / Cos((Angle * JP_DDR) - angleDécli)
            If flagXYStyleDroit = True Then
                cote = cote
            End If
            If optXYCentre.Checked Then cote = cote + Dltx
            TBAzi(k, 4).CooX = CSng(cote)
            TBAzi(k, 2).AziX = "x= " & Format(cote, "#0.0000")
            If optXYStyleDroit.Checked Then
                ' West columns past DistBD on the right are blanked. This mirrors the left-hand
                ' test on the east side.
                If TBAzi(k, 4).CooX > DistBD Then
                    TBAzi(k, 1).Azi = Nothing : TDAzi(k, 1).Titre = Nothing
                    TBAzi(k, 3).Coté = 0 : TBAzi(k, 4).CooX = 0 : TBAzi(k, 2).AziX = "     --     "
                End If
            End If

            If optXYCentre.Checked Then
                If TBAzi(k, 4).CooX >= DistBD + Dltx Then
                    TBAzi(k, 1).Azi = Nothing : TDAzi(k, 1).Titre = Nothing
                    TBAzi(k, 3).Coté = 0 : TBAzi(k, 4).CooX = 0 : TBAzi(k, 2).AziX = "     --     "
                End If
            End If
            nD = nD - 10
        Next k
        LimiteHt = HauteurTable - DistBH
        t = 3
        ' t runs two ahead of i, so row 3 is 0°, row 4 is 1°, and so on. With Coté = 141.42 at row
        ' 48 (45°), Coord = −141.42.
        For i = 1 To upTBAzi - 3
            Lim = 0 : TBAzi(1, i).Aa = i
            For k = 1 To NColAzi

                Coord = TBAzi(k, 3).Coté * (-Tan((t - 3) * JP_DDR))
                If optXYCentre.Checked Then Coord = Coord - Dlty
                TBAzi(k, t).CooY = CSng(Coord) : TBAzi(k, t).AziY = Format(Coord, "#0.0000")
                ' With the style-origin option the y value is not shifted yet, so Dlty is
                ' subtracted before comparing with YminPlage2.
                If optXYStyleDroit.Checked And Coord - Dlty < YminPlage2 Then
                    Coord = 0 : TBAzi(k, t).CooY = 0 : TBAzi(k, t).AziY = "     --     "
                End If

                If optXYCentre.Checked And Coord < YminPlage2 Then
                    Coord = 0 : TBAzi(k, t).CooY = 0 : TBAzi(k, t).AziY = "     --     "
                End If
                If Coord < -LimiteHt Then Coord = 0 : TBAzi(k, t).CooY = 0 : TBAzi(k, t).AziY = "     --     "

                ' Lim adds up the row's surviving y values. A sum of 0 is taken to mean the row
                ' has no point left.
                Lim = Lim + Coord
            Next k
            ' From row 5 on, the first row summing to 0 ends the table at that row. ReDim Preserve
            ' may only resize the last dimension, which here is the row dimension, so the kept
            ' rows survive.
            If i > 4 Then
                If Lim = 0 Then
                    upTBAzi = i + 2
                    ReDim Preserve TBAzi(UBound(TBAzi, 1), upTBAzi)
                    Exit For
                End If
            End If
            t = t + 1
        Next i
        ' The filter reads the finished x and y values. It must run before the "*" fill, which
        ' would otherwise be overwritten by its "--" marks.
        Call SUDsoir_2Plages_AZIMUTHfiltre_cas10()

        For k = 1 To NColAzi
            If TBAzi(k, 1).Azi = "     *     " Then
                For t = 3 To upTBAzi
                    TBAzi(k, t).AziY = "     *     "
                Next t
            End If
        Next k

        ' Copying CooX into row 3 puts each column's x on the same row as its 0° y value.
        For k = 1 To NColAzi : TBAzi(k, 3).CooX = TBAzi(k, 4).CooX : Next k
        ' flagAzimut is set before GrilleAzimut runs.
        flagAzimut = True : Call GrilleAzimut()
        Call SUDsoir_2Plages_AZIMUTHdessin_cas10()

    End Sub

    Private Sub SUDsoir_2Plages_AZIMUTHfiltre_cas10()
        Dim i As Integer, j As Integer, t As Integer, Azid As Integer
        Dim px As Single, py As Single, Tx As Single, Ty As Single, XT As Single, YT As Single, AT As Double
        Dim B As Double
        ' Unlike the caller, this count includes the +1. Column Azid + 1 is therefore the
        ' separator, and the first passes cover columns 0 to Azid + 1.
        Azid = CInt((azD - azG) / 10) + 1

        ' Exactly one of the next two blocks runs, chosen by whether xDécembre lies at or right of
        ' DécembreX. Each block handles segments that run in one x direction.
        If xDécembre >= DécembreX Then
            For i = 0 To Azid + 1
                ' The centre option already added Dltx, and the style-origin option adds it here,
                ' so both options compare x in the same frame. The y values below are aligned the
                ' same way with Dlty.
                If optXYStyleDroit.Checked Then px = TBAzi(i, 4).CooX + Dltx
                If optXYCentre.Checked Then px = TBAzi(i, 4).CooX
                ' Consecutive TA entries are read as segment ends (Tx,Ty)–(XT,YT). An end at (0,0)
                ' stops the walk.
                For j = 0 To upTA - 1
                    Tx = TA(j).X : Ty = TA(j).Y : XT = TA(j + 1).X : YT = TA(j + 1).Y
                    If XT = 0 And YT = 0 Then Exit For
                    If px <= Tx And px >= XT Then
                        For t = 0 To upTBAzi
                            If optXYStyleDroit.Checked Then py = TBAzi(i, t).CooY - Dlty
                            If optXYCentre.Checked Then py = TBAzi(i, t).CooY

                            If py < YT Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                            If py <= Ty And py >= YT Then
                                ' AT is the segment's angle from the vertical at its upper end,
                                ' and B is the angle to the point. For the segment (10,10)–(0,0),
                                ' AT = 45°. The point (5,2) gives B ≈ 32°, so it is blanked. The
                                ' point (5,8) gives B ≈ 68°, so it is kept.
                                AT = Atan((Tx - XT) / (Ty - YT)) : B = Atan((Tx - px) / (Ty - py))
                                If B < AT Then
                                    TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                                End If
                            End If
                            If py < DécembreY Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                        Next t
                    End If
                Next j
                ' Whole columns at or left of DécembreX, or right of xDécembre, are blanked from
                ' row 0 up.
                If px <= DécembreX Then
                    For t = 0 To upTBAzi : TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     " : Next t
                End If
                If px > xDécembre Then
                    For t = 0 To upTBAzi : TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     " : Next t
                End If
            Next i
        End If

        If xDécembre < DécembreX Then
            For i = 0 To Azid + 1
                If optXYStyleDroit.Checked Then px = TBAzi(i, 4).CooX + Dltx
                If optXYCentre.Checked Then px = TBAzi(i, 4).CooX
                For j = 0 To upTA - 1
                    Tx = TA(j).X : Ty = TA(j).Y : XT = TA(j + 1).X : YT = TA(j + 1).Y
                    If XT = 0 And YT = 0 Then Exit For
                    If px >= Tx And px <= XT Then
                        For t = 0 To upTBAzi
                            If optXYStyleDroit.Checked Then py = TBAzi(i, t).CooY - Dlty
                            If optXYCentre.Checked Then py = TBAzi(i, t).CooY

                            If py <= Ty And py >= YT Then
                                ' Here the segment runs the other way, and points where B exceeds
                                ' AT are blanked. For the segment (0,10)–(10,0), the point (5,8)
                                ' gives B ≈ 68° > 45°.
                                AT = Atan((XT - Tx) / (Ty - YT)) : B = Atan((px - Tx) / (Ty - py))
                                If B > AT Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                            End If

                            If py > YT Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                            If px > XT And py > DécembreY Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "

                        Next t
                    End If
                    ' This check sits inside the segment loop and blanks cells above DécembreY for
                    ' columns right of DécembreX.
                    If px > DécembreX Then
                        For t = 0 To upTBAzi
                            If optXYStyleDroit.Checked Then py = TBAzi(i, t).CooY - Dlty
                            If optXYCentre.Checked Then py = TBAzi(i, t).CooY

                            If py > DécembreY Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "

                        Next t
                    End If
                Next j
            Next i
        End If

        ' For an Integer, Nothing is 0, so this block runs only when upTG2 is nonzero.
        If upTG2 <> Nothing Then
            For j = upTG2 - 1 To 0 Step -1
                Tx = TG2(j + 1).X : Ty = TG2(j + 1).Y
                ' If the upper end is (0,0), the walk steps one entry further back and uses the
                ' previous pair.
                If Tx = 0 And Ty = 0 Then j = j - 1 : Tx = TG2(j + 1).X : Ty = TG2(j + 1).Y
                XT = TG2(j).X : YT = TG2(j).Y
                For t = 0 To upTBAzi
                    ' Only the separator and west columns are tested against TG2.
                    For i = NColAzi To Azid + 1 Step -1
                        ' FlagCourbeInverse is read before it is reset below, so this test sees
                        ' the value left from earlier.
                        If FlagCourbeInverse = False Then
                            If optXYStyleDroit.Checked Then px = TBAzi(i, 4).CooX + Dltx : py = TBAzi(i, t).CooY - Dlty
                            If optXYCentre.Checked Then px = TBAzi(i, 4).CooX : py = TBAzi(i, t).CooY

                            If py <= Ty And py >= YT Then
                                If px >= Tx Then
                                    ' The angles here are measured from the horizontal. For the
                                    ' segment (0,10)–(10,0), AT = 45°. The point (5,8) gives B ≈
                                    ' 22°, so it is blanked. The point (5,2) gives B ≈ 58°, so it
                                    ' is kept.
                                    AT = Atan((Ty - YT) / (XT - Tx)) : B = Atan((Ty - py) / (px - Tx))
                                    If B < AT Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                                End If
                            End If
                            If px > JuinX And py > JuinY Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "

                        End If
                    Next i
                Next t
            Next j
        End If

        ' The backward scan stops at the first pair where the earlier TA2 point is higher than the
        ' later one. The x of that turning point is stored in InversionETEx and FlagCourbeInverse
        ' is set.
        FlagCourbeInverse = False
        For i = upTA2 - 1 To 0 Step -1
            Tx = TA2(i + 1).X : Ty = TA2(i + 1).Y
            If Tx = 0 And Ty = 0 Then i = i - 1 : Tx = TA2(i + 1).X : Ty = TA2(i + 1).Y
            XT = TA2(i).X : YT = TA2(i).Y
            If YT > Ty Then InversionETEx = TA2(i).X : FlagCourbeInverse = True : Exit For
        Next i

        ' With a turning point, the descending part of TA2 is applied only to columns at or right
        ' of InversionETEx, and the rising part only to columns at or left of it.
        If FlagCourbeInverse = True Then
            For j = upTA2 - 1 To 0 Step -1
                Tx = TA2(j + 1).X : Ty = TA2(j + 1).Y
                If Tx = 0 And Ty = 0 Then j = j - 1 : Tx = TA2(j + 1).X : Ty = TA2(j + 1).Y
                XT = TA2(j).X : YT = TA2(j).Y
                For t = upTBAzi To 0 Step -1
                    For i = NColAzi To Azid + 1 Step -1
                        If optXYStyleDroit.Checked Then px = TBAzi(i, 4).CooX + Dltx : py = TBAzi(i, t).CooY - Dlty
                        If optXYCentre.Checked Then px = TBAzi(i, 4).CooX : py = TBAzi(i, t).CooY

                        If Ty >= YT Then
                            If px >= InversionETEx Then
                                If py <= Ty And py >= YT Then
                                    If Tx < XT Then
                                        If px <= XT Then
                                            AT = Atan((XT - Tx) / (Ty - YT)) : B = Atan((px - Tx) / (Ty - py))
                                            If B < AT Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                                        End If
                                    End If
                                    If Tx >= XT Then
                                        If px <= Tx Then
                                            AT = Atan((Tx - XT) / (Ty - YT)) : B = Atan((Tx - px) / (Ty - py))
                                            If B > AT Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "

                                        End If
                                    End If
                                End If
                                If px <= Décembre2X And py > Décembre2Y Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                            End If
                            ' In this case any column left of xDécembre2 is blanked whatever its
                            ' y.
                            If px < xDécembre2 Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                        End If
                        If Ty < YT Then
                            If px <= InversionETEx Then
                                If py >= Ty And py < YT Then
                                    If Tx >= XT Then
                                        If px >= XT Then
                                            AT = Atan((YT - Ty) / (Tx - XT)) : B = Atan((py - Ty) / (Tx - px))
                                            If B < AT Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                                        End If
                                    End If
                                    If Tx < XT Then
                                        If px >= Tx Then
                                            AT = Atan((XT - Tx) / (YT - Ty)) : B = Atan((px - Tx) / (py - Ty))
                                            If B < AT Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                If py > yDécembre2 Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "

                            End If
                        End If
                    Next i
                Next t
            Next j
        End If

        ' Without a turning point, every TA2 segment is applied to every west column. Two corner
        ' regions, set by the Décembre2 values, are then cleared.
        If FlagCourbeInverse = False Then
            For j = upTA2 - 1 To 0 Step -1
                Tx = TA2(j + 1).X : Ty = TA2(j + 1).Y
                If Tx = 0 And Ty = 0 Then j = j - 1 : Tx = TA2(j + 1).X : Ty = TA2(j + 1).Y
                XT = TA2(j).X : YT = TA2(j).Y
                For t = upTBAzi To 0 Step -1
                    For i = NColAzi To Azid + 1 Step -1
                        If optXYStyleDroit.Checked Then px = TBAzi(i, 4).CooX + Dltx : py = TBAzi(i, t).CooY - Dlty
                        If optXYCentre.Checked Then px = TBAzi(i, 4).CooX : py = TBAzi(i, t).CooY

                        If py <= Ty And py >= YT Then
                            If Tx < XT Then
                                If px <= XT Then
                                    AT = Atan((XT - Tx) / (Ty - YT)) : B = Atan((px - Tx) / (Ty - py))
                                    If B < AT Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                                End If
                            End If
                            If Tx >= XT Then
                                If px <= Tx Then
                                    AT = Atan((Tx - XT) / (Ty - YT)) : B = Atan((Tx - px) / (Ty - py))
                                    If B > AT Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                                End If
                            End If
                        End If
                        If px <= Décembre2X And py > Décembre2Y Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                        If px < xDécembre2 And py < yDécembre2 Then TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                    Next i
                Next t
            Next j
        End If

        ' CooY <> Nothing means a nonzero y. A nonzero first cell followed by "--" gets only its
        ' text changed to "--".
        For i = 1 To NColAzi
            For t = 0 To 2
                If TBAzi(i, 0).CooY <> Nothing And TBAzi(i, t + 1).AziY = "     --     " Then
                    TBAzi(i, t).AziY = "     --     " : Exit For
                End If
            Next t
            ' A lone value between two "--" cells is blanked. For example, rows 5 "--", 6 = value,
            ' 7 "--" leave row 6 blanked. Only the first such case per column is handled.
            For t = 0 To upTBAzi - 2
                If TBAzi(i, t).AziY = "     --     " And TBAzi(i, t + 1).CooY <> Nothing Then
                    If TBAzi(i, t + 2).AziY = "     --     " Then
                        TBAzi(i, t + 1).CooY = 0 : TBAzi(i, t + 1).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next t
        Next i
        ' Points farther than LimRDec from the origin of the shifted frame are blanked. (30, −40)
        ' is 50 away, so it goes if LimRDec is 45.
        For t = 0 To upTBAzi
            For i = 1 To NColAzi
                If optXYStyleDroit.Checked Then px = TBAzi(i, 4).CooX + Dltx : py = TBAzi(i, t).CooY - Dlty
                If optXYCentre.Checked Then px = TBAzi(i, 4).CooX : py = TBAzi(i, t).CooY
                AT = Sqrt(Abs(px ^ 2) + Abs(py ^ 2))
                If AT > LimRDec Then
                    TBAzi(i, t).CooY = 0 : TBAzi(i, t).AziY = "     --     "
                End If
            Next i
        Next t
    End Sub
End Class
