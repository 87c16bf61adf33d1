' Height points in the TBHt grid that fall outside the region bounded by the June polyline TGtab
' and the December polyline TAtab are blanked, and the surviving points are then turned into sized
' drawing markers and label offsets. A second chain sets the azimuth limits from the table
' margins, fills the TBAzi grid with one column per 10° step, and then calls the azimuth filter,
' grid and drawing routines in that order. Blanking a cell sets CooY to 0 and HtY to the dash
' string, and every later test and the drawing step read that string as "not drawn". These
' routines read and write the form's shared fields, so they assume the tables and bounds are
' already filled.
Imports system.io

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

#Region " cartesien "



    ''' <summary>
    ''' Each cell is tested against every polyline segment in turn, so blanking adds up across
    ''' segments. A cell already blanked is then read with YHt = 0 by the later tests. X comes from
    ''' column 1 of the row, so all columns in a row share one abscissa, while Y is read per column.
    ''' </summary>
    Private Sub SUDNordEst_INACCESSIBLE_HAUTEURfiltre_cas1()
        Dim j2N As Integer
        Dim i2N As Integer
        Dim k2N As Integer
        Dim X1Cadre As Single
        Dim X2Cadre As Single
        Dim Y1Cadre As Single
        Dim Y2Cadre As Single
        Dim XHt As Single
        Dim YHt As Single
        Dim zDepart, DeclinaisonSaisie As Double
        Dim ValeurAbsolue As Double
        Dim ZZ As Single
        Dim ZZJuin As Single



#Region " declinaison juin "
        For i2N = 0 To upTGtab - 2

            ZZJuin = 0
            X1Cadre = TGtab(i2N).X
            Y1Cadre = TGtab(i2N).Y
            X2Cadre = TGtab(i2N + 1).X
            Y2Cadre = TGtab(i2N + 1).Y

            If X2Cadre = 0 And Y2Cadre = 0 Then Exit For
            If X1Cadre < X2Cadre Then
                ZZJuin = TGtab(i2N).Y
                Exit For
            End If

        Next


        ' The June pass runs only when xJuin is at or right of JuinX. Each polyline walk stops at
        ' the first following point that is exactly (0,0), which marks the end of the data.
        If xJuin >= JuinX Then
            For i2N = 0 To upTGtab - 1
                X1Cadre = TGtab(i2N).X
                Y1Cadre = TGtab(i2N).Y
                X2Cadre = TGtab(i2N + 1).X
                Y2Cadre = TGtab(i2N + 1).Y

                If X2Cadre = 0 And Y2Cadre = 0 Then Exit For
                For j2N = 1 To NColHaut
                    For k2N = 0 To upTBHt
                        XHt = TBHt(1, k2N).CooX
                        YHt = TBHt(j2N, k2N).CooY
                        ' Points left of the June point: those at or above JuinY are blanked
                        ' outright. Those below it are blanked when they sit above the line from
                        ' (JuinX, JuinY) to TGtab(upTGtab - 2).
                        If XHt < JuinX And upTGtab > 1 Then
                            If YHt >= JuinY Then
                                TBHt(j2N, k2N).CooY = 0
                                TBHt(j2N, k2N).HtY = "     --     "
                            End If
                            If YHt < JuinY Then
                                ' Both angles are Atan of a slope seen from the June point. For
                                ' example, with the June point at (0,1) and the reference point at
                                ' (-2,0), zDepart = atan(0.5) ≈ 0.464. The point (-1,0.8) gives
                                ' atan(0.2) ≈ 0.197, which is smaller, so the point lies above the
                                ' line and is blanked.
                                zDepart = Math.Atan((TGtab(upTGtab - 2).Y - JuinY) / (TGtab(upTGtab - 2).X - JuinX))
                                DeclinaisonSaisie = Math.Atan((JuinY - YHt) / (JuinX - XHt))
                                ValeurAbsolue = DeclinaisonSaisie
                                If ValeurAbsolue < zDepart Then
                                    TBHt(j2N, k2N).CooY = 0
                                    TBHt(j2N, k2N).HtY = "     --     "
                                End If
                            End If
                        End If

                        ' Only segments that run leftward (X1 >= X2) are used here, for points
                        ' right of the June point whose X lies within the segment's span.
                        If X1Cadre >= X2Cadre And XHt > JuinX Then
                            If XHt <= X1Cadre And XHt >= X2Cadre Then
                                If YHt >= Y1Cadre Then
                                    TBHt(j2N, k2N).CooY = 0
                                    TBHt(j2N, k2N).HtY = "     --     "
                                End If
                                If YHt <= Y1Cadre And YHt >= Y2Cadre Then
                                    ' The test compares the slope from (X1,Y1) down to the point
                                    ' with the slope of the chord. For example, with the segment
                                    ' (4,3)→(2,1), zDepart = 45°. The point (3,2.5) gives
                                    ' atan(0.5) ≈ 26.6°, so it lies above the chord and is
                                    ' blanked. When X1 = X2, the floating-point division yields an
                                    ' infinite slope and Atan returns π/2 rather than throwing.
                                    zDepart = Math.Atan((Y1Cadre - Y2Cadre) / (X1Cadre - X2Cadre))
                                    DeclinaisonSaisie = Math.Atan((Y1Cadre - YHt) / (X1Cadre - XHt))
                                    ValeurAbsolue = DeclinaisonSaisie
                                    If ValeurAbsolue < zDepart Then
                                        TBHt(j2N, k2N).CooY = 0
                                        TBHt(j2N, k2N).HtY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        End If
#End Region

#Region " declinaison décembre "

        ' ZZ becomes the Y of the first December point whose successor has a larger X, that is,
        ' where the polyline turns rightward. ZZ stays 0 when no such turn occurs before the (0,0)
        ' end marker, and 0 selects the single-branch handling below.
        For i2N = 0 To upTAtab - 2

            ZZ = 0
            X1Cadre = TAtab(i2N).X
            Y1Cadre = TAtab(i2N).Y
            X2Cadre = TAtab(i2N + 1).X
            Y2Cadre = TAtab(i2N + 1).Y

            If X2Cadre = 0 And Y2Cadre = 0 Then Exit For
            If X1Cadre < X2Cadre Then
                ZZ = TAtab(i2N).Y
                Exit For
            End If

        Next

        ' When xDécembre is at or right of DécembreX, the two ZZ cases are handled in separate
        ' blocks. Here the comparisons are reversed from the June pass, so points below the curve
        ' are the ones removed.
        If xDécembre >= DécembreX Then
            For i2N = 0 To upTAtab - 1
                X1Cadre = TAtab(i2N).X
                Y1Cadre = TAtab(i2N).Y
                X2Cadre = TAtab(i2N + 1).X
                Y2Cadre = TAtab(i2N + 1).Y

                If X2Cadre = 0 And Y2Cadre = 0 Then Exit For
                For j2N = 1 To NColHaut
                    For k2N = 0 To upTBHt
                        XHt = TBHt(1, k2N).CooX
                        YHt = TBHt(j2N, k2N).CooY
                        ' With no rightward turn, everything right of xDécembre is removed.
                        If ZZ = 0 Then
                            If XHt > xDécembre Then
                                TBHt(j2N, k2N).CooY = 0
                                TBHt(j2N, k2N).HtY = "     --     "
                            End If
                            ' For points left of DécembreX and below DécembreY, the angle test is
                            ' the reverse of June's: a larger angle means the point lies below the
                            ' line to TAtab(upTAtab - 2), and such points are blanked.
                            If XHt < DécembreX Then
                                If YHt < DécembreY Then
                                    zDepart = Math.Atan((TAtab(upTAtab - 2).Y - DécembreY) / (TAtab(upTAtab - 2).X - DécembreX))
                                    DeclinaisonSaisie = Math.Atan((DécembreY - YHt) / (DécembreX - XHt))
                                    ValeurAbsolue = DeclinaisonSaisie
                                    If ValeurAbsolue > zDepart Then
                                        TBHt(j2N, k2N).CooY = 0
                                        TBHt(j2N, k2N).HtY = "     --     "
                                    End If
                                End If
                            End If
                            ' On leftward segments, points at or below the segment's lower end are
                            ' blanked. Points between the two ends are blanked when they fall
                            ' below the chord, which is the reverse of the June test.
                            If XHt >= DécembreX And X1Cadre >= X2Cadre Then
                                If XHt <= X1Cadre And XHt >= X2Cadre Then
                                    If YHt <= Y2Cadre Then
                                        TBHt(j2N, k2N).CooY = 0
                                        TBHt(j2N, k2N).HtY = "     --     "
                                    End If
                                    If YHt <= Y1Cadre And YHt >= Y2Cadre Then
                                        zDepart = Math.Atan((Y1Cadre - Y2Cadre) / (X1Cadre - X2Cadre))
                                        DeclinaisonSaisie = Math.Atan((Y1Cadre - YHt) / (X1Cadre - XHt))
                                        ValeurAbsolue = DeclinaisonSaisie
                                        If ValeurAbsolue > zDepart Then
                                            TBHt(j2N, k2N).CooY = 0
                                            TBHt(j2N, k2N).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        ' With a rightward turn at height ZZ, points at or above ZZ are tested
                        ' against the leftward part of the curve. Points below ZZ are tested
                        ' against its rightward part.
                        If ZZ <> 0 Then
                            If YHt >= ZZ Then
                                If XHt >= xDécembre Then
                                    TBHt(j2N, k2N).CooY = 0
                                    TBHt(j2N, k2N).HtY = "     --     "
                                End If
                                If XHt <= X1Cadre And XHt >= X2Cadre Then
                                    If YHt <= Y2Cadre Then
                                        TBHt(j2N, k2N).CooY = 0
                                        TBHt(j2N, k2N).HtY = "     --     "
                                    End If
                                    If YHt <= Y1Cadre And YHt >= Y2Cadre Then
                                        zDepart = Math.Atan((Y1Cadre - Y2Cadre) / (X1Cadre - X2Cadre))
                                        DeclinaisonSaisie = Math.Atan((Y1Cadre - YHt) / (X1Cadre - XHt))
                                        ValeurAbsolue = DeclinaisonSaisie
                                        If ValeurAbsolue > zDepart Then
                                            TBHt(j2N, k2N).CooY = 0
                                            TBHt(j2N, k2N).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                            ' Below the turn, everything right of DécembreX is cleared first.
                            ' After that, only rightward segments (X1 <= XHt <= X2) can still
                            ' remove points.
                            If YHt < ZZ Then
                                If XHt > DécembreX Then
                                    TBHt(j2N, k2N).CooY = 0
                                    TBHt(j2N, k2N).HtY = "     --     "
                                End If
                                If YHt < DécembreY And XHt > DécembreX Then
                                    TBHt(j2N, k2N).CooY = 0
                                    TBHt(j2N, k2N).HtY = "     --     "
                                End If
                                If XHt >= X1Cadre And XHt <= X2Cadre Then
                                    If YHt >= Y1Cadre Then
                                        TBHt(j2N, k2N).CooY = 0
                                        TBHt(j2N, k2N).HtY = "     --     "
                                    End If
                                    If YHt <= Y1Cadre And YHt >= Y2Cadre Then
                                        ' The run is measured as X2 - X1 and XHt - X1, so both
                                        ' slopes stay positive on a rightward segment. A smaller
                                        ' angle than the chord means the point lies above the
                                        ' segment, and it is blanked.
                                        zDepart = Math.Atan((Y1Cadre - Y2Cadre) / (X2Cadre - X1Cadre))
                                        DeclinaisonSaisie = Math.Atan((Y1Cadre - YHt) / (XHt - X1Cadre))
                                        ValeurAbsolue = DeclinaisonSaisie
                                        If ValeurAbsolue < zDepart Then
                                            TBHt(j2N, k2N).CooY = 0
                                            TBHt(j2N, k2N).HtY = "     --     "
                                        End If

                                    End If
                                End If
                            End If
                        End If

                    Next
                Next
            Next
        End If

        ' When xDécembre is left of DécembreX, the same two ZZ cases are applied. If ZZ is 0,
        ' nothing in this block changes any cell.
        If xDécembre < DécembreX Then
            For i2N = 0 To upTAtab - 1
                X1Cadre = TAtab(i2N).X
                Y1Cadre = TAtab(i2N).Y
                X2Cadre = TAtab(i2N + 1).X
                Y2Cadre = TAtab(i2N + 1).Y

                If X2Cadre = 0 And Y2Cadre = 0 Then Exit For
                For j2N = 1 To NColHaut
                    For k2N = 0 To upTBHt
                        XHt = TBHt(1, k2N).CooX
                        YHt = TBHt(j2N, k2N).CooY
                        If ZZ <> 0 Then
                            If YHt >= ZZ Then
                                If XHt >= xDécembre Then
                                    TBHt(j2N, k2N).CooY = 0
                                    TBHt(j2N, k2N).HtY = "     --     "
                                End If
                                If XHt <= X1Cadre And XHt >= X2Cadre Then
                                    If YHt <= Y2Cadre Then
                                        TBHt(j2N, k2N).CooY = 0
                                        TBHt(j2N, k2N).HtY = "     --     "
                                    End If
                                    If YHt <= Y1Cadre And YHt >= Y2Cadre Then
                                        zDepart = Math.Atan((Y1Cadre - Y2Cadre) / (X1Cadre - X2Cadre))
                                        DeclinaisonSaisie = Math.Atan((Y1Cadre - YHt) / (X1Cadre - XHt))
                                        ValeurAbsolue = DeclinaisonSaisie
                                        If ValeurAbsolue > zDepart Then
                                            TBHt(j2N, k2N).CooY = 0
                                            TBHt(j2N, k2N).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                            If YHt < ZZ Then
                                If XHt > DécembreX Then
                                    TBHt(j2N, k2N).CooY = 0
                                    TBHt(j2N, k2N).HtY = "     --     "
                                End If
                                If YHt < DécembreY And XHt > DécembreX Then
                                    TBHt(j2N, k2N).CooY = 0
                                    TBHt(j2N, k2N).HtY = "     --     "
                                End If
                                If XHt >= X1Cadre And XHt <= X2Cadre Then
                                    If YHt >= Y1Cadre Then
                                        TBHt(j2N, k2N).CooY = 0
                                        TBHt(j2N, k2N).HtY = "     --     "
                                    End If
                                    If YHt <= Y1Cadre And YHt >= Y2Cadre Then
                                        zDepart = Math.Atan((Y1Cadre - Y2Cadre) / (X2Cadre - X1Cadre))
                                        DeclinaisonSaisie = Math.Atan((Y1Cadre - YHt) / (XHt - X1Cadre))
                                        ValeurAbsolue = DeclinaisonSaisie
                                        If ValeurAbsolue < zDepart Then
                                            TBHt(j2N, k2N).CooY = 0
                                            TBHt(j2N, k2N).HtY = "     --     "
                                        End If

                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        End If
#End Region
        '**************************************************************************************************
        '                           FILTRE ICI LIMITE HAUTEUR MI COLONNE
        '                                   Millieu sans filtre
        '**************************************************************************************************
        '         supression hauteur cas 1 entourage
        For j2N = 1 To NColHaut
            ' The first three rows of each column are scanned, which requires upTBHt >= 3 so that
            ' indices k2N + 1 and upTBHt - 3 stay in range.
            k2N = 0
            Do
                ' If the column starts with a real point and row k+1 is blanked, row k's label is
                ' also cleared, but its CooY is kept. If the first point's CooY is already 0, its
                ' label is cleared only when row 1 is blanked too.
                If TBHt(j2N, 0).CooY <> 0 And TBHt(j2N, k2N + 1).HtY = "     --     " Then
                    TBHt(j2N, k2N).HtY = "     --     "
                    Exit Do
                End If
                If TBHt(j2N, 0).CooY = 0 And TBHt(j2N, 1).HtY = "     --     " Then
                    TBHt(j2N, 0).HtY = "     --     "
                    Exit Do
                End If
                k2N = k2N + 1
            Loop While k2N <= 2
            ' The first lone surviving point that has blanked rows on both sides is removed
            ' completely. This scan stops after one such removal per column.
            For k2N = 0 To upTBHt - 2
                If TBHt(j2N, k2N).HtY = "     --     " And TBHt(j2N, k2N + 1).CooY <> 0 Then
                    If TBHt(j2N, k2N + 2).HtY = "     --     " Then
                        TBHt(j2N, k2N + 1).CooY = 0
                        TBHt(j2N, k2N + 1).HtY = "     --     "
                        Exit For
                    End If
                End If
            Next

            ' Among the last three rows, the first surviving point that follows a blanked row
            ' loses its label but keeps its CooY.
            For k2N = upTBHt - 3 To upTBHt - 1
                If TBHt(j2N, k2N).HtY = "     --     " And TBHt(j2N, k2N + 1).CooY <> 0 Then
                    TBHt(j2N, k2N + 1).HtY = "     --     "
                    Exit For
                End If
            Next

        Next


    End Sub

    ''' <summary>
    ''' DHaut is rebuilt with the same shape as TBHt. Each non-blanked point becomes a square marker
    ''' whose size depends on the row's Aa value. The row index is shifted by one, so TBHt row iC
    ''' lands in DHaut row iC + 1.
    ''' </summary>
    Private Sub SUDNordEst_INACCESSIBLE_HAUTEURdessin_cas1()
        Dim iC, jC, kC, PP As Integer
        Dim tb1c, tb2c As Single
        Dim tb3c As Single
        Dim tbc1 As Single

        ' The three marker sizes are 2, 4 and 5 times uTCx.
        tb1c = uTCx * 2
        tb2c = uTCx * 4
        tb3c = uTCx * 5

        upDHaut = upTBHt
        ' ReDim without Preserve discards the previous markers, so cells skipped for blanked
        ' points keep default values.
        ReDim DHaut(NColHaut, upDHaut)
        kC = 1
        flag1plage = True
        flag2plages = False

        ' kC advances once per row, including rows whose cells were all skipped, so the DHaut rows
        ' stay aligned with the TBHt rows.
        For iC = 0 To upTBHt - 1
            For jC = 1 To NColHaut
                If TBHt(jC, iC).HtY <> "     --     " Then
                    DHaut(jC, kC).R = tb1c
                    DHaut(jC, kC).X = TBHt(1, iC).CooX - tb1c / 2
                    DHaut(jC, kC).Y = TBHt(jC, iC).CooY + tb1c / 2
                    ' The size is chosen from the fractional part of Aa/10. For example, Aa = 15
                    ' gives 0.5 and the medium size, Aa = 20 gives 0 and the large size, and Aa =
                    ' 12 gives 0.2 and keeps the small size. X is moved left by half the size and
                    ' Y up by half, so the marker is centred on the point.
                    If TBHt(1, iC).Aa / 10 - Math.Truncate(TBHt(1, iC).Aa / 10) = 0.5 Then
                        DHaut(jC, kC).R = tb2c
                        DHaut(jC, kC).X = TBHt(1, iC).CooX - tb2c / 2
                        DHaut(jC, kC).Y = TBHt(jC, iC).CooY + tb2c / 2
                    End If
                    If TBHt(1, iC).Aa / 10 - Math.Truncate(TBHt(1, iC).Aa / 10) = 0 Then
                        DHaut(jC, kC).R = tb3c
                        DHaut(jC, kC).X = TBHt(1, iC).CooX - tb3c / 2
                        DHaut(jC, kC).Y = TBHt(jC, iC).CooY + tb3c / 2
                    End If
                End If
            Next
            kC = kC + 1
        Next

        ' 0.5235987755982984 equals π/6. The two branches pick different label offsets on either
        ' side of that absolute latitude.
        If Math.Abs(Latitude) > 0.5235987755982984 Then
            For iC = 1 To upTiDHaut
                PP = Len(TiDHaut(1, iC).Titre)
                tbc1 = PP
                If TiDHaut(1, iC).X <= 0 Then
                    ' Titles at or left of X = 0 are moved left by 11 × half their character count
                    ' × uTCx. For example, a 5-character title moves 27.5 × uTCx. Titles right of
                    ' 0 move left by only half their length × uTCx.
                    TiDHaut(1, iC).X = TiDHaut(1, iC).X - tbc1 / 2 * 11 * uTCx
                    TiDHaut(1, iC).Y = TiDHaut(1, iC).Y + 7 * (uTCx + uTCy) / 2
                End If
                If TiDHaut(1, iC).X > 0 Then
                    TiDHaut(1, iC).X = TiDHaut(1, iC).X - tbc1 / 2 * uTCx
                    TiDHaut(1, iC).Y = TiDHaut(1, iC).Y + 12 * (uTCx + uTCy) / 2
                End If
            Next
        End If


        If Math.Abs(Latitude) <= 0.5235987755982984 Then
            For iC = 1 To upTiDHaut
                PP = Len(TiDHaut(1, iC).Titre)
                tbc1 = PP
                If TiDHaut(1, iC).X <= 0 Then
                    TiDHaut(1, iC).X = TiDHaut(1, iC).X - tbc1 / 2 * 12 * uTCx
                    TiDHaut(1, iC).Y = TiDHaut(1, iC).Y + 14 * (uTCx + uTCy) / 2
                End If
                If TiDHaut(1, iC).X > 0 Then
                    TiDHaut(1, iC).X = TiDHaut(1, iC).X - tbc1 / 2 * uTCx
                    TiDHaut(1, iC).Y = TiDHaut(1, iC).Y + 14 * (uTCx + uTCy) / 2
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' The envelope curves are computed first. The routine then derives the left and right azimuth
    ''' bounds from the plage extents, clamped to the table, and shows them before building the
    ''' azimuth grid.
    ''' </summary>
    Private Sub SUDSudEst_INACCESSIBLE_LimitesAziHt_cas2()
        CourbesENVELOPPESinac()
        Dim DéclinaisonRemplie As Double
        Dim cX1, cX2 As Double

        ' DéclinaisonRemplie and aG/aD are both scaled by JP_RDD, so they can be added directly
        ' into azG and azD.
        DéclinaisonRemplie = RécupDécli * JP_RDD
        angleDécli = RécupDécli
        ' The right distance is whatever width remains after the left distance. Both margins are
        ' pulled in by 0.01.
        DistBD = LargeurTable - DistBG
        DstGauche = DistBG - 0.01
        DstDroite = DistBD - 0.01

        ' The plage extents are widened by 0.01 on each side and measured relative to XSdC.
        cX1 = XminPlage - 0.01 - XSdC
        cX2 = XmaxPlage + 0.01 - XSdC


        ' The clamping keeps the azimuth range inside the table edges even when the plage extends
        ' past them.
        If cX1 < -DstGauche Then cX1 = -DstGauche
        If cX2 > DstDroite Then cX2 = DstDroite

        '' recup gauche droite 0       
        aG = Math.Atan(cX1 / StyleDroitinac) * JP_RDD
        ' Each edge angle is Atan of the horizontal offset over StyleDroitinac, so an offset equal
        ' to StyleDroitinac gives 45° before scaling.
        aD = Math.Atan(cX2 / StyleDroitinac) * JP_RDD

        Phi = Math.Abs(RécupLat)
        DécliSol = JP_JUIN * JP_GR

        ' The result is stored in AzDbis after adding 1, then 90, and rounding. It is not used in
        ' the limits shown in txtLimitAzi.
        Angle = Math.Asin(Math.Sin(Phi + DécliSol) - Math.Cos(Phi + DécliSol) * Math.Tan(Phi))
        Angle = Angle * JP_RDD + 1

        'azimuth mer dans table
        Angle = 90 + Angle

        AzDbis = Math.Round(Angle)

        azG = DéclinaisonRemplie + aG
        azD = DéclinaisonRemplie + aD

        azG = Math.Round(azG)
        azD = Math.Round(azD)

        Tx1 = azG
        Tx2 = "° Est"
        Tx3 = azD
        Tx4 = "° Est"
        ' For example, azG = 12 and azD = 57 are shown as "De 12° Est  à 57° Est".
        txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à " & Tx3 & Tx4

        ' This must run after azG, azD and angleDécli are set, because the grid columns are built
        ' from them.
        SUDSudEst_INACCESSIBLE_AZIMUTH_cas2()

    End Sub

    ''' <summary>
    ''' TBAzi holds one column per 10° azimuth step. Rows 1 to 4 hold the title, the x text, the
    ''' side length Coté and the x position. From row 3 on, CooY holds the vertical offset for each
    ''' 1° step.
    ''' </summary>
    Private Sub SUDSudEst_INACCESSIBLE_AZIMUTH_cas2()
        Dim ii, iia, is0 As Integer
        Dim nz As Integer
        Dim Z, zz As Double
        Dim azLieu, azLieuCourt As String

        ' Assigning the Double quotient to an Integer rounds it to the nearest whole number, with
        ' ties going to the even number. For example, azG = 12 and azD = 57 give 4.5, which
        ' becomes 4.
        nz = (azD - azG) / 10


        ' The first column is azG rounded to the nearest ten. For example, 12 gives 10, so the
        ' columns become 10°, 20°, 30°, 40° and 50°.
        nD = Math.Round(azG / 10) * 10

        NColAzi = nz + 1

        upTBAzi = LHtMax + 4
        ' The first dimension is fixed at 19, so NColAzi must not exceed 19.
        ReDim TBAzi(19, upTBAzi)
        ReDim TDAzi(19, 1)

        Angle = nD
        For ii = 1 To NColAzi
            TBAzi(ii, 1).Aa = Angle
            azLieu = "° Est"
            azLieuCourt = "°E."
            TBAzi(ii, 1).Azi = Angle & azLieu
            TDAzi(ii, 1).Titre = Angle & azLieuCourt
            ' For each column, Z is the horizontal position of the azimuth line relative to
            ' angleDécli at distance StyleDroitinac. Coté is the slant distance to that point.
            Z = Math.Tan(Angle * JP_DDR - angleDécli) * StyleDroitinac
            TBAzi(ii, 3).Coté = StyleDroitinac / Math.Cos(Angle * JP_DDR - angleDécli)
            TBAzi(ii, 4).CooX = Z
            TBAzi(ii, 2).AziX = "x= " & Format(Z, "#0.0000")

            ' Columns whose x falls outside the table width are emptied. A Coté of 0 then makes
            ' all of their CooY values 0.
            If TBAzi(ii, 4).CooX > CSng(DistBD) Or TBAzi(ii, 4).CooX < CSng(-DistBG) Then
                TBAzi(ii, 1).Azi = Nothing
                TDAzi(ii, 1).Titre = Nothing
                TBAzi(ii, 3).Coté = 0
                TBAzi(ii, 4).CooX = 0
                TBAzi(ii, 2).AziX = "     --     "
            End If
            Angle = Angle + 10
        Next

        is0 = 3
        LimiteHt = HauteurTable - DistBH
        ' Row is0 corresponds to (is0 - 3)°. For example, with Coté = 1, row 13 gives −tan(10°) ≈
        ' −0.1763, and row 3 gives 0.
        For ii = 1 To upTBAzi - 3
            Lim = 0
            TBAzi(1, ii).Aa = ii
            For iia = 1 To NColAzi
                zz = TBAzi(iia, 3).Coté * (-Math.Tan((is0 - 3) * JP_DDR))
                TBAzi(iia, is0).CooY = zz
                TBAzi(iia, is0).AziY = Format(zz, "#0.0000")
                If TBAzi(iia, 1).Azi = Nothing Then
                    TBAzi(iia, is0).AziY = "     --     "
                End If
                ' Values below the usable height are zeroed, so they add nothing to Lim.
                If zz < -LimiteHt Then
                    zz = 0
                    TBAzi(iia, is0).CooY = 0
                    TBAzi(iia, is0).AziY = "     --     "
                End If

                Lim = Lim + zz
            Next
            ' While Coté is positive, zz is never positive, so Lim is 0 only when every column is
            ' zero in this row. After the fifth row, the first such row ends the table there, and
            ' ReDim Preserve keeps the earlier rows.
            If ii > 4 Then
                If Lim = 0 Then
                    upTBAzi = ii + 2
                    ReDim Preserve TBAzi(19, upTBAzi)
                    Exit For
                End If
            End If
            is0 = is0 + 1
        Next

        ' The filter runs before row 4's x positions are copied into row 3's CooX and before the
        ' grid and drawing calls read them.
        SUDSudEst_INACCESSIBLE_AZIMUTHfiltre_cas2()
        For ii = 1 To NColAzi
            TBAzi(ii, 3).CooX = TBAzi(ii, 4).CooX
        Next
        flagAzimut = True
        GrilleAzimut()

        SUDSudEst_INACCESSIBLE_AZIMUTHdessin_cas2()

    End Sub

#End Region


End Class
