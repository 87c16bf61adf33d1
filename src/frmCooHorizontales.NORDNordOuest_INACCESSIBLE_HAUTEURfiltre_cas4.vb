' Masks the points of the TBHt grid that fall outside the regions bounded by the TAtab and TGtab
' polylines, then turns the surviving points into sized disks in DHaut and shifts the TiDHaut
' titles. It also derives the azimuth limits and fills the TBAzi table for the NORDSudEst case 5.
' A masked entry is marked by CooY = 0, by the dash string "     --     " in HtY or AziY, or by
' both, and later steps test those markers, so the drawing's output depends on the masking already
' done. NORDSudEst_LimitesAziHt_cas5 fills the shared fields azG, azD, DistBD and DistBG, then
' calls NORDSudEst_AZIMUTH_cas5, which builds the table and then runs the azimuth filter,
' GrilleAzimut and the azimuth drawing in that order.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmCooHorizontales
	Inherits System.Windows.Forms.Form
	
    '=========================================================================================

    Private Sub NORDNordOuest_INACCESSIBLE_HAUTEURfiltre_cas4()

        Dim I, a, b As Integer
        Dim xa, ya, xA1, yA1, Xb, yB As Single
        Dim A_b, A_a As Double
        Dim LimHt, B_B As Single

        For I = 0 To upTAtab - 2
            LimHt = 0.0
            xa = TAtab(I).X : ya = TAtab(I).Y
            xA1 = TAtab(I + 1).X : yA1 = TAtab(I + 1).Y
            If xA1 = 0 And yA1 = 0 Then Exit For
            If xa > xA1 Then LimHt = TAtab(I).Y : Exit For
        Next I

        ' This block only runs when xDécembre <= DécembreX. It walks TAtab as consecutive segments
        ' and stops at the first point stored as (0,0). The loop reads TAtab(I + 1) up to I =
        ' upTAtab - 1, so the array needs an element at index upTAtab.
        If xDécembre <= DécembreX Then

            For I = 0 To upTAtab - 1
                xa = TAtab(I).X : ya = TAtab(I).Y
                xA1 = TAtab(I + 1).X : yA1 = TAtab(I + 1).Y
                If xA1 = 0 And yA1 = 0 Then Exit For

                For b = 1 To NColHaut
                    For a = 0 To upTBHt
                        ' X is always read from column 1 of row a, while Y comes from column b
                        ' itself. Every test below therefore compares each column's height against
                        ' the same abscissa for that row.
                        Xb = TBHt(1, a).CooX : yB = TBHt(b, a).CooY

                        ' For a cell left of the December point, any height above yDécembre is
                        ' masked. When yDécembre < yJuin, heights below it are masked too. This
                        ' test does not depend on the segment I, so repeating it on each pass
                        ' gives the same result.
                        If Xb < xDécembre And upTAtab > 1 Then
                            If yB > yDécembre Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                            If yDécembre < yJuin Then
                                If yB < yDécembre Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                            End If
                            ' The cell is masked when its direction from the December point makes
                            ' a smaller angle than the direction from the December point to
                            ' TAtab(1). Because the x differences are taken with opposite signs,
                            ' both angles are measured on the same side.
                            A_b = Math.Atan((TAtab(1).Y - yDécembre) / (TAtab(1).X - xDécembre))
                            A_a = Math.Atan((yDécembre - yB) / (xDécembre - Xb))
                            If A_a < A_b Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                        End If

                        ' Only segments with increasing x are used here. In that case a cell in
                        ' the segment's x range is masked at or above the segment's end height, or
                        ' above the segment line. Example: segment (0,0)-(10,5) has A_b =
                        ' Atan(0.5). Cell (4,3) gives Atan(0.75), which is larger, so it is
                        ' masked. Cell (4,1) gives Atan(0.25) and is kept.
                        If xa <= xA1 Then
                            If Xb >= xa And Xb <= xA1 Then
                                If yB >= yA1 Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                                If yB >= ya And yB <= yA1 Then

                                    A_b = Math.Atan((yA1 - ya) / (xA1 - xa))
                                    A_a = Math.Atan((yB - ya) / (Xb - xa))
                                    If A_a > A_b Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "

                                End If
                            End If

                        End If

                    Next a
                Next b

            Next I

        End If

        ' B_B takes the Y of the first point whose next point lies left of xJuin and further right
        ' than itself. It stays 0 when there is no such point, and below that 0 selects the
        ' single-region branch.
        For I = 0 To upTGtab - 2
            B_B = 0.0
            xa = TGtab(I).X : ya = TGtab(I).Y
            xA1 = TGtab(I + 1).X : yA1 = TGtab(I + 1).Y
            If xA1 = 0 And yA1 = 0 Then Exit For
            If xA1 < xJuin Then
                If xa < xA1 Then B_B = TGtab(I).Y : Exit For
            End If
        Next I

        ' The blocks guarded by xJuin <= JuinX and xJuin > JuinX exclude each other, so exactly
        ' one of them filters the cells against TGtab.
        If xJuin <= JuinX Then
            For I = 0 To upTGtab - 1
                xa = TGtab(I).X : ya = TGtab(I).Y
                xA1 = TGtab(I + 1).X : yA1 = TGtab(I + 1).Y
                If xA1 = 0 And yA1 = 0 Then Exit For

                For b = 1 To NColHaut
                    For a = 0 To upTBHt
                        Xb = TBHt(1, a).CooX : yB = TBHt(b, a).CooY

                        If B_B = 0.0 Then
                            If Xb > JuinX Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                            ' Cells left of and below the June point are masked when their
                            ' direction to it is steeper than the direction from the June point to
                            ' TGtab(1).
                            If Xb < xJuin And yB < yJuin Then
                                A_b = Math.Atan((TGtab(1).Y - yJuin) / (TGtab(1).X - xJuin))
                                A_a = Math.Atan((yJuin - yB) / (xJuin - Xb))
                                If A_a > A_b Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                            End If

                            ' For increasing segments the test is the reverse of the December one.
                            ' A cell at or below the segment start, or under the segment line (A_a
                            ' < A_b), is masked.
                            If xa <= xA1 Then
                                If Xb >= xa And Xb <= xA1 Then
                                    If yB <= ya Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                                    If yB >= ya And yB <= yA1 Then
                                        A_b = Math.Atan((yA1 - ya) / (xA1 - xa))
                                        A_a = Math.Atan((yB - ya) / (Xb - xa))
                                        If A_a < A_b Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                                    End If
                                End If
                            End If

                        End If

                        If B_B <> 0.0 Then

                            ' Cells at or above B_B are tested against the increasing segments.
                            ' The range Xb >= xa And Xb <= xA1 is empty for a segment whose x
                            ' decreases.
                            If yB >= B_B Then
                                If Xb > JuinX Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "

                                If Xb >= xa And Xb <= xA1 Then
                                    If yB <= ya Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                                    If yB >= ya And yB <= yA1 Then
                                        A_b = Math.Atan((yA1 - ya) / (xA1 - xa))
                                        A_a = Math.Atan((yB - ya) / (Xb - xa))
                                        If A_a < A_b Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                                    End If
                                End If
                            End If

                            If yB < B_B Then
                                If yB < yJuin And Xb > xJuin Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "

                                ' For segments whose x decreases, the run is taken as xa - xA1 and
                                ' xa - Xb, so both runs are positive. A cell whose angle from the
                                ' segment start exceeds the segment's angle is masked.
                                If Xb <= xa And Xb >= xA1 Then
                                    If yB >= ya Then
                                        A_b = Math.Atan((yA1 - ya) / (xa - xA1))
                                        A_a = Math.Atan((yB - ya) / (xa - Xb))
                                        If A_a > A_b Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                                    End If
                                End If

                                If Xb > xa And yB >= yA1 Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                            End If

                        End If

                    Next a
                Next b

            Next I
        End If

        ' When the June point lies beyond JuinX, every cell right of xJuin is masked in both
        ' sub-cases before the segment tests run.
        If xJuin > JuinX Then

            For I = 0 To upTGtab - 1
                xa = TGtab(I).X : ya = TGtab(I).Y
                xA1 = TGtab(I + 1).X : yA1 = TGtab(I + 1).Y
                If xA1 = 0 And yA1 = 0 Then Exit For

                For b = 1 To NColHaut
                    For a = 0 To upTBHt
                        Xb = TBHt(1, a).CooX : yB = TBHt(b, a).CooY

                        If B_B <> 0.0 Then

                            If yB >= B_B Then
                                If Xb > JuinX Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "

                                If Xb >= xa And Xb <= xA1 Then
                                    If yB <= ya Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                                    If yB >= ya And yB <= yA1 Then
                                        A_b = Math.Atan((yA1 - ya) / (xA1 - xa))
                                        A_a = Math.Atan((yB - ya) / (Xb - xa))
                                        If A_a < A_b Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                                    End If
                                End If
                            End If

                            If yB < B_B Then
                                If Xb > xJuin Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                                If yB < yJuin And Xb > xJuin Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "

                                If Xb <= xa And Xb >= xA1 Then
                                    If yB >= ya Then
                                        A_b = Math.Atan((yA1 - ya) / (xa - xA1))
                                        A_a = Math.Atan((yB - ya) / (xa - Xb))
                                        If A_a > A_b Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                                    End If
                                End If
                            End If

                        End If

                        ' With no break point (B_B = 0), only decreasing segments are tested, and
                        ' only for cells right of JuinX.
                        If B_B = 0.0 Then
                            If Xb > xJuin Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                            If yB < yJuin And Xb > xJuin Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                            If Xb <= xa And Xb >= xA1 Then
                                If yB >= ya And Xb > JuinX Then
                                    A_b = Math.Atan((yA1 - ya) / (xa - xA1))
                                    A_a = Math.Atan((yB - ya) / (xa - Xb))
                                    If A_a > A_b Then TBHt(b, a).CooY = 0 : TBHt(b, a).HtY = "     --     "
                                End If
                            End If

                        End If

                    Next a
                Next b

            Next I

        End If


        ' Each column gets a clean-up pass that runs after all segment masking. A stored CooY of
        ' exactly 0 counts as masked here, whatever its origin.
        For b = 1 To NColHaut
            For a = 0 To 2
                ' Among the first three rows, the first row just before a masked row gets the dash
                ' in HtY only, provided row 0 of the column is not zeroed. Its CooY is kept, but
                ' the drawing skips it because it tests HtY.
                If TBHt(b, 0).CooY <> 0 And TBHt(b, a + 1).HtY = "     --     " Then
                    TBHt(b, a).HtY = "     --     "
                    Exit For
                End If
            Next a

            ' An isolated survivor is removed. If row 5 is masked, row 6 is visible and row 7 is
            ' masked, row 6 is fully masked. Only the first such case per column is handled.
            For a = 0 To upTBHt - 2
                If TBHt(b, a).HtY = "     --     " And TBHt(b, a + 1).CooY <> 0 Then
                    If TBHt(b, a + 2).HtY = "     --     " Then
                        TBHt(b, a + 1).CooY = 0 : TBHt(b, a + 1).HtY = "     --     " : Exit For
                    End If
                End If
            Next a

            ' Near the end of the column, the first visible row after a masked row gets the dash
            ' in HtY only.
            For a = upTBHt - 3 To upTBHt - 1
                If TBHt(b, a).HtY = "     --     " And TBHt(b, a + 1).CooY <> 0 Then
                    TBHt(b, a + 1).HtY = "     --     " : Exit For
                End If
            Next a
        Next b

    End Sub
    ''' <summary>
    ''' Builds DHaut from the TBHt rows whose HtY is not the dash string. Each point's disk size
    ''' comes from the fractional part of Aa / 10 in column 1. The TiDHaut title positions are then
    ''' adjusted in place, so each call shifts them again.
    ''' </summary>
    Private Sub NORDNordOuest_INACCESSIBLE_HAUTEURdessin_cas4()
        '==========================================================================================
        '   Dessin des heures existant réellement après masquage des zones inaccessibles optique
        '==========================================================================================

        Dim I, b, C As Integer
        Dim Ra, Julia As Single
        '===========PARAMETRES DU PROGRAMME===============================
        Dim lat As Double
        '=================================================================

        lat = Math.Abs(Latitude) * JP_RDD

        ' Three disk sizes are used: Ra = 2·uTCx by default, RaTiH = 4·uTCx and RaHalfHeure =
        ' 5·uTCx.
        Ra = uTCx * 2
        Dim RaTiH As Single = uTCx * 4
        Dim RaHalfHeure As Single = uTCx * 5

        upDHaut = upTBHt
        ReDim DHaut(NColHaut, upDHaut)

        C = 1   'excentration de 45 mn
        '****************************HEURES******************************
        'calculs des valeurs de X et de Y et impression des disques
        '****************************************************************

        flag1plage = True
        flag2plages = False

        For I = 0 To upTBHt - 1
            For b = 1 To NColHaut
                If TBHt(b, I).HtY <> "     --     " Then
                    DHaut(b, C).R = Ra
                    ' The stored corner is shifted by half of R, X decreased and Y increased, from
                    ' the grid point.
                    DHaut(b, C).X = TBHt(1, I).CooX - Ra / 2
                    DHaut(b, C).Y = TBHt(b, I).CooY + Ra / 2

                    ' Aa = 35 gives 3.5 - 3 = 0.5 and uses RaTiH. Aa = 40 gives 0 and uses
                    ' RaHalfHeure. Aa = 37 gives 0.7 and keeps Ra. Math.Truncate rounds toward
                    ' zero, so Aa = -35 gives -0.5 and keeps Ra.
                    If TBHt(1, I).Aa / 10 - Math.Truncate(TBHt(1, I).Aa / 10) = 0.5 Then
                        DHaut(b, C).R = RaTiH
                        DHaut(b, C).X = TBHt(1, I).CooX - RaTiH / 2
                        DHaut(b, C).Y = TBHt(b, I).CooY + RaTiH / 2
                    End If
                    If TBHt(1, I).Aa / 10 - Math.Truncate(TBHt(1, I).Aa / 10) = 0 Then
                        DHaut(b, C).R = RaHalfHeure
                        DHaut(b, C).X = TBHt(1, I).CooX - RaHalfHeure / 2
                        DHaut(b, C).Y = TBHt(b, I).CooY + RaHalfHeure / 2
                    End If

                    ' A point lying exactly on xCe gets a zero disk, which removes it from the
                    ' drawing.
                    If TBHt(1, I).CooX = CSng(xCe) Then DHaut(b, C).R = 0 : DHaut(b, C).X = 0 : DHaut(b, C).Y = 0
                End If

            Next b
            C = C + 1
        Next I

        ' The two branches split on the same threshold with > and <=, so exactly one applies. A
        ' title's offset grows with its text length. For example, a 4-character title at X <= 0 in
        ' this branch moves left by 4 / 2 · 11 · uTCx = 22 · uTCx.
        If Math.Abs(Latitude) > 0.5235987755982984 Then

            For I = 1 To upTiDHaut
                b = Len(TiDHaut(1, I).Titre)
                Julia = b
                If TiDHaut(1, I).X <= 0 Then
                    TiDHaut(1, I).X = TiDHaut(1, I).X - Julia / 2 * 11 * uTCx
                    TiDHaut(1, I).Y = TiDHaut(1, I).Y + 7 * (uTCx + uTCy) / 2
                End If
                If TiDHaut(1, I).X > 0 Then
                    TiDHaut(1, I).X = TiDHaut(1, I).X - Julia / 2 * uTCx
                    TiDHaut(1, I).Y = TiDHaut(1, I).Y + 12 * (uTCx + uTCy) / 2
                End If
            Next I

        End If

        If Math.Abs(Latitude) <= 0.5235987755982984 Then
            For I = 1 To upTiDHaut
                b = Len(TiDHaut(1, I).Titre)
                Julia = b
                If TiDHaut(1, I).X <= 0 Then
                    TiDHaut(1, I).X = TiDHaut(1, I).X - Julia / 2 * 12 * uTCx
                    TiDHaut(1, I).Y = TiDHaut(1, I).Y + 14 * (uTCx + uTCy) / 2
                End If
                If TiDHaut(1, I).X > 0 Then
                    TiDHaut(1, I).X = TiDHaut(1, I).X - Julia / 2 * uTCx
                    TiDHaut(1, I).Y = TiDHaut(1, I).Y + 14 * (uTCx + uTCy) / 2
                End If
            Next I

        End If


    End Sub
    ''' <summary>
    ''' Computes the usable width on each side of the gnomon and the left and right azimuth limits,
    ''' writes them to txtLimitAzi, and then builds the azimuth table. If neither option is checked,
    ''' DistBD, DstGauche and DstDroite keep their previous values.
    ''' </summary>
    Private Sub NORDSudEst_LimitesAziHt_cas5()
        'PENDANT TOUTE LA DURÉE DE L'INSOLATION

        flagAzi_HT_Calculfait = False

        Dim ndc As Double
        Dim bL_ZH, bC As Double
        ndc = RécupDécli * JP_RDD
        angleDécli = -RécupDécli

        'GNOMON droit
        If optXYStyleDroit.Checked Then
            DistBD = LargeurTable - DistBG
            ' The 0.01 margin keeps points that lie exactly on a table edge inside the limits.
            DstGauche = DistBG - 0.01 : DstDroite = DistBD - 0.01
        End If

            'GNOMON excentré
            If optXYCentre.Checked Then
                DistBD = LargeurTable - (DistBG + Dltx)
                DstGauche = DistBG + Dltx - 0.01 : DstDroite = DistBD - 0.01
            End If

        ' The plage range is widened by 0.01 relative to xSd and clamped to the table. For
        ' example, XminPlage = -50, xSd = 0 and DstGauche = 40 give bC = -50.01, which is clamped
        ' to -40.
        bC = XminPlage - 0.01 - xSd
        bL_ZH = XmaxPlage + 0.01 - xSd
        If bC < -DstGauche Then bC = -DstGauche
        If bL_ZH > DstDroite Then bL_ZH = DstDroite

        ' The side offsets become angles through Atan(offset / Sd). For example, bC = -Sd gives
        ' Atan(-1) = -π/4 before scaling by JP_RDD.
        aG = Math.Atan(bC / Sd) * JP_RDD
        aD = Math.Atan(bL_ZH / Sd) * JP_RDD

        Phi = Math.Abs(RécupLat)
        DécliSol = JP_JUIN * JP_GR
        ' If the value passed to Math.Asin falls outside [-1, 1], it returns NaN.
        Angle = Math.Asin(Math.Sin(Phi + DécliSol) - Math.Cos(Phi + DécliSol) * Math.Tan(Phi))
        Angle = Angle * JP_RDD + 1 : Angle = 90 + Angle
        azGbis = Math.Round(Angle)

        ' Math.Round rounds halves to the even integer, so 36.5 gives 36 and 37.5 gives 38.
        azG = ndc - aG : azD = aD - ndc
        azG = Math.Round(azG) : azD = Math.Round(azD)
        Tx1 = azG : Tx2 = "° Est" : Tx3 = azD : Tx4 = "° Ouest"
        txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à  0°Sud  et  " & Tx3 & Tx4

        NORDSudEst_AZIMUTH_cas5()

    End Sub
    ''' <summary>
    ''' Lays out one column per 10 steps of azimuth, starting at nG and going down. Columns whose x
    ''' lies outside the table are blanked. Each row then gets its Y values until the visible ones
    ''' sum to zero.
    ''' </summary>
    Private Sub NORDSudEst_AZIMUTH_cas5()
        Dim I, B, C As Integer
        Dim AziTest, YY As Double

        ' CInt rounds halves to even and Math.Floor takes the lower ten. With azG = 37 and azD =
        ' 24, ND = 6, NColAzi = 7 and nG = 30, giving columns 30°, 20° down to -30°.
        Dim ND As Integer = CInt((azG + azD) / 10)
        nG = CInt(Math.Floor(azG / 10) * 10)

        NColAzi = ND + 1
        upTBAzi = LHtMax + 4
        ' The first dimension is fixed at 19, so NColAzi may not exceed 19 or the column writes go
        ' out of range.
        ReDim TBAzi(19, upTBAzi)
        ReDim TDAzi(19, 1)
        Angle = nG

        Dim azLieu, azLieuCourt As String
        'calcul des valeurs de A

        For I = 1 To NColAzi

            ' The label sign follows Angle. Negative angles are shown negated with "° Ouest", and
            ' zero gets "° Sud".
            If Angle > 0 Then
                azLieu = "° Est" : azLieuCourt = "°E."
                TBAzi(I, 1).Azi = Angle & azLieu
                TDAzi(I, 1).Titre = Angle & azLieuCourt
            End If

            If Angle < 0 Then
                azLieu = "° Ouest" : azLieuCourt = "°O."
                TBAzi(I, 1).Azi = -Angle & azLieu
                TDAzi(I, 1).Titre = -Angle & azLieuCourt
            End If

            If Angle = 0 Then
                azLieu = "° Sud" : azLieuCourt = "°S."
                TBAzi(I, 1).Azi = Angle & azLieu
                TDAzi(I, 1).Titre = Angle & azLieuCourt
            End If

            'imprimé en mm
            AziTest = -(Math.Tan(Angle * JP_DDR + angleDécli) * Sd) 'R*(PI/180) est en radian

            ' Coté is the distance Sd / cos of the same angle used for x. Later the row heights
            ' are scaled from Coté, so a blanked column with Coté = 0 gets zero heights.
            TBAzi(I, 3).Coté = Sd / Math.Cos(Angle * JP_DDR + angleDécli)

            If optXYCentre.Checked Then AziTest = AziTest + Dltx
            TBAzi(I, 4).CooX = AziTest
            TBAzi(I, 2).AziX = "x= " & Format(AziTest, "#0.0000")

            ' In the centred case the right bound includes Dltx but the left bound does not.
            If optXYStyleDroit.Checked Then
                If TBAzi(I, 4).CooX >= CSng(DistBD) Or TBAzi(I, 4).CooX <= CSng(-DistBG) Then
                    TBAzi(I, 1).Azi = Nothing : TDAzi(I, 1).Titre = Nothing : TBAzi(I, 3).Coté = 0 : TBAzi(I, 4).CooX = 0 : TBAzi(I, 2).AziX = "     --     "
                End If
            End If
            If optXYCentre.Checked Then
                If TBAzi(I, 4).CooX >= CSng(DistBD + Dltx) Or TBAzi(I, 4).CooX <= CSng(-DistBG) Then
                    TBAzi(I, 1).Azi = Nothing : TDAzi(I, 1).Titre = Nothing : TBAzi(I, 3).Coté = 0 : TBAzi(I, 4).CooX = 0 : TBAzi(I, 2).AziX = "     --     "
                End If
            End If

            Angle = Angle - 10
        Next I

        'calculs des valeurs de Z et de Y
        C = 3
        LimiteHt = HauteurTable - DistBH
        For I = 1 To upTBAzi - 3
            Lim = 0.0

            TBAzi(1, I).Aa = I

            For B = 1 To NColAzi
                'imprimé en mm
                YY = TBAzi(B, 3).Coté * -Math.Tan((C - 3) * JP_DDR)
                If optXYCentre.Checked Then YY = YY + Dlty

                TBAzi(B, C).CooY = YY
                TBAzi(B, C).AziY = Format(YY, "#0.0000")
                If TBAzi(B, 1).Azi = Nothing Then TBAzi(B, C).AziY = "     --     "

                ' Heights below -LimiteHt are zeroed and marked, and they are left out of Lim.
                If YY < -LimiteHt Then YY = 0 : TBAzi(B, C).CooY = 0 : TBAzi(B, C).AziY = "     --     "

                If TBAzi(B, C).AziY <> "     --     " Then Lim = Lim + YY
            Next B

            ' After row 4, a row whose visible heights sum to 0 ends the table. For example, at I
            ' = 9, upTBAzi becomes 11, the last row written. ReDim Preserve keeps the data because
            ' only the last dimension changes.
            If I > 4 Then
                If Lim = 0 Then
                    upTBAzi = I + 2
                    ReDim Preserve TBAzi(19, upTBAzi)
                    Exit For
                End If
            End If

            C = C + 1 'appeler au cycle suivant
        Next I

        ' The last column's x is read from row 4. When that x is negative, the column's title and
        ' all of its heights are cleared.
        If TBAzi(NColAzi, 4).CooX < 0 Then
            'par Azimut la droite origine de la courbe en X doit se trouver dans le fueillet
            'on supprime cette courbe qui se trouve en dehors de la page imprimée
            For I = 1 To upTBAzi
                TDAzi(NColAzi, 1).Titre = Nothing
                TBAzi(NColAzi, I).CooY = 0
                TBAzi(NColAzi, I).AziY = "     --     "
            Next I

        End If

        NORDSudEst_AZIMUTHfiltre_cas5()

        ' Row 3's CooX is filled only after the filter has run. Until then it holds the default
        ' left by the ReDim.
        For b = 1 To NColAzi
            TBAzi(b, 3).CooX = TBAzi(b, 4).CooX
        Next b

        flagAzimut = True
        GrilleAzimut()
        NORDSudEst_AZIMUTHdessin_cas5()

    End Sub
End Class
