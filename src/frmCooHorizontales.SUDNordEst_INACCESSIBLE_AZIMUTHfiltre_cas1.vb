' Prepares the azimuth and height lines of the frmCooHorizontales form for drawing. The azimuth
' filter blanks TBAzi points that fall outside limits set by the June curve TGtab and the December
' curve TAtab. The azimuth drawing routine then turns the remaining points into sized marks and
' label positions in DAzi and TDAzi. The height routine fills TBHt from azimuth angles and
' StyleDroitinac, then filters, labels and draws it. A blanked entry carries both CooY = 0 and the
' dash text "     --     ", and later steps test one marker or the other, so both must be set
' together; the drawing routine reads CooY = 0 as hidden, so it reflects the filter only when run
' after it.
Option Strict Off
Option Explicit On
Partial Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

#Region " VARIABLES LOCALES "

#End Region


    ''' <summary>
    ''' Blanks TBAzi points lying beyond the June curve TGtab or the December curve TAtab by setting
    ''' CooY to 0 and AziY to the dash text; nothing here restores a point, so a blank stays blank
    ''' for the rest of the call. The X of every entry in an azimuth line is taken from entry 4's
    ''' CooX.
    ''' </summary>
    Private Sub SUDNordEst_INACCESSIBLE_AZIMUTHfiltre_cas1()
        Dim PA As Integer
        Dim PB As Integer
        Dim PC As Integer
        Dim Ax, Ay, Bx, By, Cx, Cy As Single
        ' Angles in radians from Math.Atan, compared only with each other.
        Dim PenteAB, PenteAC As Double
        Dim YlimiteEmPc As Single
        Dim YlimiteJuin As Single

        'Depuis le 07/02/2002
        'NUMERO 1
        '-----------------------------
        'I) Filtre Juin
        '-----------------------------

        For PA = 0 To upTGtab - 2                               'J'ai commencé à "0" depuis le 17 février 2015.
            ' Finds the first TGtab segment whose X increases and keeps its starting Y; a (0,0)
            ' point ends the list, and YlimiteJuin stays 0 when that end marker comes first. The
            ' bound upTGtab - 2 keeps PA + 1 inside the list.
            YlimiteJuin = 0
            Ax = TGtab(PA).X
            Ay = TGtab(PA).Y
            Bx = TGtab(PA + 1).X
            By = TGtab(PA + 1).Y
            If Bx = 0 And By = 0 Then Exit For
            If Ax < Bx Then
                YlimiteJuin = TGtab(PA).Y
                Exit For
            End If
        Next PA

        ' The June filter runs only when xJuin is at or right of JuinX. Each TGtab segment A→B is
        ' tested against every point C; a point blanked on one segment is re-read with Y = 0 on
        ' the next.
        If xJuin >= JuinX Then
            For PA = 0 To upTGtab - 1
                Ax = TGtab(PA).X
                Ay = TGtab(PA).Y
                Bx = TGtab(PA + 1).X
                By = TGtab(PA + 1).Y
                If Bx = 0 And By = 0 Then Exit For
                For PB = 1 To NColAzi
                    For PC = 0 To upTBAzi
                        Cx = TBAzi(PB, 4).CooX
                        Cy = TBAzi(PB, PC).CooY
                        ' Left of the June point, and only when TGtab has more than one point,
                        ' points at or above JuinY are dropped. A lower point is kept only when
                        ' its angle seen from the June point, atan((JuinY − Cy)/(JuinX − Cx)), is
                        ' not smaller than the angle toward TGtab(upTGtab - 2).
                        If Cx < JuinX And upTGtab > 1 Then
                            If Cy >= JuinY Then
                                TBAzi(PB, PC).CooY = 0
                                TBAzi(PB, PC).AziY = "     --     "
                            End If
                            If Cy < JuinY Then
                                PenteAB = Math.Atan((TGtab(upTGtab - 2).Y - JuinY) / (TGtab(upTGtab - 2).X - JuinX))
                                PenteAC = Math.Atan((JuinY - Cy) / (JuinX - Cx))
                                If PenteAC < PenteAB Then
                                    TBAzi(PB, PC).CooY = 0
                                    TBAzi(PB, PC).AziY = "     --     "
                                End If
                            End If
                        End If
                        ' Right of the June point, only segments running leftward (Ax >= Bx)
                        ' count, for points with Bx <= Cx <= Ax. Points at or above Ay are
                        ' dropped, and between By and Ay a point above the chord is dropped. For
                        ' example, A = (10, 8) and B = (4, 2) give atan(6/6) = 45°; C = (7, 6)
                        ' gives atan(2/3) ≈ 33.7° and is blanked, while C = (7, 4) gives ≈ 53.1°
                        ' and is kept.
                        If Ax >= Bx And Cx >= JuinX Then
                            If Cx <= Ax And Cx >= Bx Then
                                If Cy >= Ay Then
                                    TBAzi(PB, PC).CooY = 0
                                    TBAzi(PB, PC).AziY = "     --     "
                                End If
                                If Cy <= Ay And Cy >= By Then
                                    ' Ax = Bx or Cx = Ax divides by zero in floating point, giving
                                    ' infinity (Atan returns π/2) or NaN (every comparison false),
                                    ' not an exception.
                                    PenteAB = Math.Atan((Ay - By) / (Ax - Bx))
                                    PenteAC = Math.Atan((Ay - Cy) / (Ax - Cx))
                                    If PenteAC < PenteAB Then
                                        TBAzi(PB, PC).CooY = 0
                                        TBAzi(PB, PC).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                    Next PC
                Next PB
            Next PA
        End If

        'MODIFICATION   2002 02 04
        '-----------------------------
        'II) Filtre Décembre
        '-----------------------------


        For PA = 0 To upTAtab - 2
            ' Same scan on TAtab: YlimiteEmPc takes the Y where the December curve first turns to
            ' increasing X, and 0 stands for no turn before the (0,0) end marker; steps II and III
            ' both branch on that 0.
            YlimiteEmPc = 0
            Ax = TAtab(PA).X
            Ay = TAtab(PA).Y
            Bx = TAtab(PA + 1).X
            By = TAtab(PA + 1).Y
            If Bx = 0 And By = 0 Then Exit For
            If Ax < Bx Then
                YlimiteEmPc = TAtab(PA).Y
                Exit For
            End If
        Next PA

        If xDécembre >= DécembreX Then
            For PA = 0 To upTAtab - 1
                Ax = TAtab(PA).X
                Ay = TAtab(PA).Y
                Bx = TAtab(PA + 1).X
                By = TAtab(PA + 1).Y
                If Bx = 0 And By = 0 Then Exit For
                For PB = 1 To NColAzi
                    For PC = 0 To upTBAzi
                        Cx = TBAzi(PB, 4).CooX
                        Cy = TBAzi(PB, PC).CooY
                        ' With no turn, points right of xDécembre are dropped. Points left of and
                        ' below the December point are dropped when their angle from it exceeds
                        ' the angle toward TAtab(upTAtab - 2). Inside a leftward segment, points
                        ' at or below By or below the chord are dropped, mirroring the June test,
                        ' which dropped points above its chord.
                        If YlimiteEmPc = 0 Then
                            If Cx > xDécembre Then
                                TBAzi(PB, PC).CooY = 0
                                TBAzi(PB, PC).AziY = "     --     "
                            End If
                            If Cx < DécembreX Then
                                If Cy < DécembreY Then
                                    PenteAB = Math.Atan((TAtab(upTAtab - 2).Y - DécembreY) / (TAtab(upTAtab - 2).X - DécembreX))
                                    PenteAC = Math.Atan((DécembreY - Cy) / (DécembreX - Cx))
                                    If PenteAC > PenteAB Then
                                        TBAzi(PB, PC).CooY = 0
                                        TBAzi(PB, PC).AziY = "     --     "
                                    End If
                                End If
                            End If
                            ' With A = (10, 8) and B = (4, 2), C = (7, 4) gives atan(4/3) ≈ 53.1°
                            ' > 45° and, lying below the chord, is blanked; C = (7, 6) is kept.
                            If Cx >= DécembreX And Ax >= Bx Then
                                If Cx <= Ax And Cx >= Bx Then
                                    If Cy <= By Then
                                        TBAzi(PB, PC).CooY = 0
                                        TBAzi(PB, PC).AziY = "     --     "
                                    End If
                                    If Cy <= Ay And Cy >= By Then
                                        PenteAB = Math.Atan((Ay - By) / (Ax - Bx))
                                        PenteAC = Math.Atan((Ay - Cy) / (Ax - Cx))
                                        If PenteAC > PenteAB Then
                                            TBAzi(PB, PC).CooY = 0
                                            TBAzi(PB, PC).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' When TAtab turns, points at or above the turn Y are judged against
                        ' leftward segments as above. Points below it are judged against rightward
                        ' segments (Ax <= Cx <= Bx), where both tangents measure X from A to the
                        ' right so the angles stay positive, and a point above the chord is
                        ' dropped.
                        If YlimiteEmPc <> 0 Then
                            If Cy >= YlimiteEmPc Then
                                If Cx >= xDécembre Then
                                    TBAzi(PB, PC).CooY = 0
                                    TBAzi(PB, PC).AziY = "     --     "
                                End If
                                If Cx <= Ax And Cx >= Bx Then
                                    If Cy <= By Then
                                        TBAzi(PB, PC).CooY = 0
                                        TBAzi(PB, PC).AziY = "     --     "
                                    End If
                                    If Cy <= Ay And Cy >= By Then
                                        PenteAB = Math.Atan((Ay - By) / (Ax - Bx))
                                        PenteAC = Math.Atan((Ay - Cy) / (Ax - Cx))
                                        If PenteAC > PenteAB Then
                                            TBAzi(PB, PC).CooY = 0
                                            TBAzi(PB, PC).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                            ' Below the turn Y, any point right of DécembreX is dropped outright,
                            ' so in this branch only points at or left of DécembreX can survive
                            ' the segment test.
                            If Cy < YlimiteEmPc Then
                                If Cx > DécembreX Then
                                    TBAzi(PB, PC).CooY = 0
                                    TBAzi(PB, PC).AziY = "     --     "
                                End If
                                If Cy < DécembreY And Cx > DécembreX Then
                                    TBAzi(PB, PC).CooY = 0
                                    TBAzi(PB, PC).AziY = "     --     "
                                End If
                                If Cx >= Ax And Cx <= Bx Then
                                    If Cy >= Ay Then
                                        TBAzi(PB, PC).CooY = 0
                                        TBAzi(PB, PC).AziY = "     --     "
                                    End If
                                    If Cy <= Ay And Cy >= By Then
                                        PenteAB = Math.Atan((Ay - By) / (Bx - Ax))
                                        PenteAC = Math.Atan((Ay - Cy) / (Cx - Ax))
                                        If PenteAC < PenteAB Then
                                            TBAzi(PB, PC).CooY = 0
                                            TBAzi(PB, PC).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next PC
                Next PB
            Next PA
        End If

        'MODIFICATION   2002 02 05
        '-----------------------------
        'III) Filtre Décembre 
        '-----------------------------


        If xDécembre < DécembreX Then
            ' Step III covers xDécembre left of DécembreX and repeats only the turned-curve tests
            ' of step II, so when YlimiteEmPc is 0 it leaves every point unchanged.
            For PA = 0 To upTAtab - 1
                Ax = TAtab(PA).X
                Ay = TAtab(PA).Y
                Bx = TAtab(PA + 1).X
                By = TAtab(PA + 1).Y
                If Bx = 0 And By = 0 Then Exit For
                For PB = 1 To NColAzi
                    For PC = 0 To upTBAzi
                        Cx = TBAzi(PB, 4).CooX
                        Cy = TBAzi(PB, PC).CooY
                        If YlimiteEmPc <> 0 Then
                            If Cy >= YlimiteEmPc Then
                                If Cx >= xDécembre Then
                                    TBAzi(PB, PC).CooY = 0
                                    TBAzi(PB, PC).AziY = "     --     "
                                End If
                                If Cx <= Ax And Cx >= Bx Then
                                    If Cy <= By Then
                                        TBAzi(PB, PC).CooY = 0
                                        TBAzi(PB, PC).AziY = "     --     "
                                    End If
                                    If Cy <= Ay And Cy >= By Then
                                        PenteAB = Math.Atan((Ay - By) / (Ax - Bx))
                                        PenteAC = Math.Atan((Ay - Cy) / (Ax - Cx))
                                        If PenteAC > PenteAB Then
                                            TBAzi(PB, PC).CooY = 0
                                            TBAzi(PB, PC).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                            If Cy < YlimiteEmPc Then
                                If Cx > DécembreX Then
                                    TBAzi(PB, PC).CooY = 0
                                    TBAzi(PB, PC).AziY = "     --     "
                                End If
                                If Cy < DécembreY And Cx > DécembreX Then
                                    TBAzi(PB, PC).CooY = 0
                                    TBAzi(PB, PC).AziY = "     --     "
                                End If
                                If Cx >= Ax And Cx <= Bx Then
                                    If Cy >= Ay Then
                                        TBAzi(PB, PC).CooY = 0
                                        TBAzi(PB, PC).AziY = "     --     "
                                    End If
                                    If Cy <= Ay And Cy >= By Then
                                        PenteAB = Math.Atan((Ay - By) / (Bx - Ax))
                                        PenteAC = Math.Atan((Ay - Cy) / (Cx - Ax))
                                        If PenteAC < PenteAB Then
                                            TBAzi(PB, PC).CooY = 0
                                            TBAzi(PB, PC).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next PC
                Next PB
            Next PA
        End If

        ' Final tidy-up per azimuth line, using the markers already set. If entry 0 still has a Y,
        ' the first entry among 0–2 whose next entry is dashed gets only its AziY dashed and keeps
        ' its CooY.
        For PB = 1 To NColAzi
            For PC = 0 To 2
                If TBAzi(PB, 0).CooY <> 0 And TBAzi(PB, PC + 1).AziY = "     --     " Then
                    TBAzi(PB, PC).AziY = "     --     "
                    Exit For
                End If
            Next PC
            ' The first lone survivor between two dashed entries is blanked too. For example,
            ' entries 5 and 7 dashed with 6 non-zero blanks entry 6. The loop then stops, so a
            ' later such gap stays; the bound upTBAzi - 2 keeps PC + 2 in range.
            For PC = 0 To upTBAzi - 2
                If TBAzi(PB, PC).AziY = "     --     " And TBAzi(PB, PC + 1).CooY <> 0 Then
                    If TBAzi(PB, PC + 2).AziY = "     --     " Then
                        TBAzi(PB, PC + 1).CooY = 0
                        TBAzi(PB, PC + 1).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next PC
        Next PB
    End Sub

    ''' <summary>
    ''' Turns the filtered TBAzi table into DAzi marks and TDAzi label positions. Each mark's size
    ''' follows the azimuth value, blanked points are moved far off the table, lines left empty lose
    ''' their label, and flagCHAzi is set at the end.
    ''' </summary>
    Private Sub SUDNordEst_INACCESSIBLE_AZIMUTHdessin_cas1()
        '******************  Azimuth  *******************

        Dim epaisseurTrait As Single
        Dim epaisseurTrait2 As Single
        Dim epaisseurTrait4 As Single
        Dim W As Integer
        Dim NColumns As Integer
        Dim NRows As Integer
        Dim row As Integer
        Dim column As Integer
        Dim DHt0Interval As Single
        Dim L As String
        Dim A As Single

        ' Mark sizes are 2, 4 and 5 times uTCx: thin for ordinary azimuths, medium for odd
        ' multiples of 5, widest for multiples of 10.
        epaisseurTrait = uTCx * 2
        epaisseurTrait2 = uTCx * 4
        epaisseurTrait4 = uTCx * 5

        ' ReDim without Preserve rebuilds DAzi on each call. NRows counts from 1 while NColumns
        ' runs 3..upDAzi, so DAzi(row, k) comes from TBAzi(row, k + 2).
        upDAzi = upTBAzi
        ReDim DAzi(NColAzi, upDAzi)
        NRows = 1

        For NColumns = 3 To upDAzi
            For row = 1 To NColAzi
                DAzi(row, NRows).R = epaisseurTrait
                ' Both coordinates move by half of R to centre a mark of size R on the point; a
                ' blanked point keeps Y = R/2 but its X is sent off the table.
                DAzi(row, NRows).X = TBAzi(row, 4).CooX - epaisseurTrait / 2
                DAzi(row, NRows).Y = TBAzi(row, NColumns).CooY + epaisseurTrait / 2
                If TBAzi(row, NColumns).CooY = 0 Or TBAzi(row, NColumns).CooY = 0 Then DAzi(row, NRows).X = -(LargeurTable * 3)
                If TBAzi(1, NColumns - 3).Aa / 10 - Math.Truncate(TBAzi(1, NColumns - 3).Aa / 10) = 0.5 Then
                    DAzi(row, NRows).R = epaisseurTrait2
                    DAzi(row, NRows).X = TBAzi(row, 4).CooX - epaisseurTrait2 / 2
                    DAzi(row, NRows).Y = TBAzi(row, NColumns).CooY + epaisseurTrait2 / 2
                    If TBAzi(row, 4).CooY = 0 And TBAzi(row, NColumns).CooY = 0 Then DAzi(row, NRows).Y = -(HauteurTable * 3)
                    If TBAzi(row, NColumns).CooY = 0 Then DAzi(row, NRows).X = -(LargeurTable * 3)
                End If
                ' The widest branch hides X only when NColumns > 3. At the first drawn entry it
                ' therefore restores the column X set above, and a blank point stays in place
                ' unless entry 4 is blank too, which sends its Y off the table.
                If TBAzi(1, NColumns - 3).Aa / 10 - Math.Truncate(TBAzi(1, NColumns - 3).Aa / 10) = 0 Then
                    DAzi(row, NRows).R = epaisseurTrait4
                    DAzi(row, NRows).X = TBAzi(row, 4).CooX - epaisseurTrait4 / 2
                    DAzi(row, NRows).Y = TBAzi(row, NColumns).CooY + epaisseurTrait4 / 2
                    If TBAzi(row, 4).CooY = 0 And TBAzi(row, NColumns).CooY = 0 Then DAzi(row, NRows).Y = -(HauteurTable * 3)
                    If NColumns > 3 And TBAzi(row, NColumns).CooY = 0 Then DAzi(row, NRows).X = -(LargeurTable * 3)
                End If
            Next row
            NRows = NRows + 1
        Next NColumns

        ' Each line's label goes above its first non-blank entry from 3 on, shifted left by 4·uTCx
        ' per half character to centre it. A 6-character title starts 12·uTCx left of the column X
        ' and 26·uTCy past the point's Y; Len of an empty title is 0.
        For row = 1 To NColAzi
            For column = 3 To upDAzi
                If TBAzi(row, column).CooY <> 0 Then
                    W = Len(TDAzi(row, 1).Titre)
                    DHt0Interval = W
                    TDAzi(row, 1).pAzX = TBAzi(row, 4).CooX - (DHt0Interval / 2) * 4 * uTCx
                    TDAzi(row, 1).pAzY = TBAzi(row, column).CooY + 26 * uTCy
                    Exit For
                End If
            Next column
        Next row

        L = TDAzi(1, 1).Titre

        ' A line whose CooY values from entry 3 on add up to 0, as when all are blanked, loses its
        ' title and label position.
        For row = 1 To NColAzi
            A = 0
            For column = 3 To upDAzi
                A = A + TBAzi(row, column).CooY
            Next column
            If A = 0 Then TDAzi(row, 1).Titre = Nothing : TDAzi(row, 1).pAzX = 0 : TDAzi(row, 1).pAzY = 0
        Next row

        If Latitude > 15 * JP_DDR Then
            If TBAzi(1, 3).CooY = 0 And TDAzi(1, 1).Titre = Nothing Then
                W = Len(L)
                DHt0Interval = W
                TDAzi(1, 1).Titre = L
                TDAzi(1, 1).pAzX = TBAzi(1, 4).CooX - (DHt0Interval / 2) * 4 * uTCx
                TDAzi(1, 1).pAzY = 0 + 26 * uTCy
            End If
        End If

        ' flagAzimutHauteur is set only if flagCHHauteur is already true at this point.
        flagCHAzi = True
        If flagCHHauteur Then flagAzimutHauteur = True
    End Sub

    ''' <summary>
    ''' Builds the height table TBHt with one column per whole degree of azimuth counting down from
    ''' azG (nD = CInt(azG + azD) + 1 columns) and one row per 10° of height. For example, LHtMax =
    ''' 65 gives Fix(6.5) + 1 = 7 rows for 0° to 60°. It then runs the height filter, places row
    ''' labels, and draws.
    ''' </summary>
    Private Sub SUDNordEst_INACCESSIBLE_HAUTEUR_cas1()
        Dim NRows As Integer
        Dim NColumns As Integer
        Dim C As Integer
        Dim X As Double
        Dim TEAB As String
        Dim TEPB As String
        Dim PA As Integer
        Dim PB As Integer
        Dim CoordonneeY As Double
        Dim azLieu As String

        TEAB = "Ht. = "
        TEPB = "°"
        nD = CInt(azG + azD) + 1
        C = 0
        NColHaut = CInt(Fix(LHtMax / 10)) + 1
        LimiteHt = HauteurTable - DistBH
        upTBHt = nD - 1
        ' ReDim discards the previous table. Row labels go into TBHt(1, n).Hteur, that is, first
        ' index 1 at second index n.
        ReDim TBHt(NColHaut + 1, upTBHt)
        For NRows = 1 To NColHaut
            TBHt(1, NRows).Hteur = TEAB & (NRows - 1) * 10 & TEPB
        Next NRows

        For NColumns = 0 To upTBHt
            ' Angle drops one degree per column from azG; its sign picks the side, and Azi and Aa
            ' hold the absolute value. For example, azG = 3 gives 3° Ouest at column 0, 0° Nord at
            ' column 3, and 1° Est at column 4.
            Angle = CInt(azG - NColumns)

            If Angle > 0 Then
                azLieu = "° Ouest"
                TBHt(1, NColumns).Azi = Angle & azLieu                 'Stocke Azimut Réel 
                TBHt(1, NColumns).Aa = Angle
            End If
            If Angle = 0 Then
                azLieu = "° Nord"
                TBHt(1, NColumns).Azi = Angle & azLieu
                TBHt(1, NColumns).Aa = Angle
            End If
            If Angle < 0 Then
                azLieu = "° Est"
                TBHt(1, NColumns).Azi = -Angle & azLieu
                TBHt(1, NColumns).Aa = -Angle
            End If

            ' JP_DDR is pi/180, so Angle is in degrees and angleDécli is added in
            ' radians. For a total of 45°, X = -StyleDroitinac and Coté ≈ 1.414 * StyleDroitinac.
            X = -(Math.Tan(Angle * JP_DDR + angleDécli) * StyleDroitinac)
            TBHt(1, NColumns).Coté = StyleDroitinac / Math.Cos(Angle * JP_DDR + angleDécli)
            TBHt(1, NColumns).CooX = X
            TBHt(1, NColumns).HtX = Format(X, "#0.0000")
            ' Columns whose X reaches DistBD on one side or −DistBG on the other are cleared.
            ' Their zero Coté makes every CooY in that column 0 before the centring shift, and
            ' their empty Azi dashes each row's HtY below.
            If TBHt(1, NColumns).CooX >= CSng(DistBD) Or TBHt(1, NColumns).CooX <= CSng(-DistBG) Then
                TBHt(1, NColumns).Azi = Nothing
                TBHt(1, NColumns).Aa = 0
                TBHt(1, NColumns).Coté = 0
                TBHt(1, NColumns).CooX = 0
                TBHt(1, NColumns).HtX = "     --     "
            End If
        Next NColumns

        For NRows = 1 To NColHaut
            For NColumns = 0 To upTBHt
                ' C equals the row number minus 1, so row n uses tan((n − 1)·10°). With Coté =
                ' 100, the 30° row gives Y ≈ −57.7, and if LimiteHt = HauteurTable − DistBH is 50,
                ' the last check blanks that point.
                CoordonneeY = TBHt(1, NColumns).Coté * (-Math.Tan(C * 10 * JP_DDR))               'modif 3.1.95
                ' The Dlty shift is applied before the limit test, so it counts toward the limit.
                If optXYCentre.Checked Then CoordonneeY = CoordonneeY - Dlty
                TBHt(NRows, NColumns).CooY = CoordonneeY
                TBHt(NRows, NColumns).HtY = Format(CoordonneeY, "#0.0000")
                If TBHt(1, NColumns).Azi = Nothing Then TBHt(NRows, NColumns).HtY = "     --     "
                If CoordonneeY < -LimiteHt Then TBHt(NRows, NColumns).CooY = 0 : TBHt(NRows, NColumns).HtY = "     --     "
            Next NColumns
            C = C + 1
        Next NRows

        ' The label step below looks only at HtY dashes present after this call, so its result
        ' depends on running here.
        SUDNordEst_INACCESSIBLE_HAUTEURfiltre_cas1()

        upTiDHaut = NColHaut
        ReDim TiDHaut(1, upTiDHaut)

        ' Row 1 (0°) gets no label. Each higher row's label sits at the middle surviving column:
        ' first and last columns 3 and 8 give 5.5, which the Integer assignment rounds to even, 6,
        ' while 3 and 6 give 4.5, which rounds to 4.
        For NRows = 2 To NColHaut
            PA = 0 : PB = 0
            For NColumns = 0 To upTBHt
                If TBHt(NRows, NColumns).HtY <> "     --     " Then PA = NColumns : Exit For
            Next NColumns
            For NColumns = upTBHt To 0 Step -1
                If TBHt(NRows, NColumns).HtY <> "     --     " Then PB = NColumns : Exit For
            Next NColumns
            ' PA = PB, including a row with no surviving column where both stay 0, ends the whole
            ' loop, so no higher row gets a label either.
            If PA = PB Then Exit For
            NColumns = (PB + PA) / 2
            TiDHaut(1, NRows).Titre = "+ " & CStr((NRows - 1) * 10) & "°"
            TiDHaut(1, NRows).X = TBHt(1, NColumns).CooX
            CoordonneeY = TBHt(NRows, NColumns).CooY
            ' A zero Y at the middle column means a blanked point, so the title is dropped; a Y
            ' below −LimiteHt is doubled, moving the label further in the negative direction.
            If CoordonneeY = 0 Then TiDHaut(1, NRows).Titre = Nothing
            If CoordonneeY < -LimiteHt Then CoordonneeY = CoordonneeY * 2
            TiDHaut(1, NRows).Y = CoordonneeY
        Next NRows
        ' These flags are set before GrilleHauteur and the drawing routine run, so both calls see
        ' flagHauteur True and the meridian-erase and axis flags False.
        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False
        GrilleHauteur()
        SUDNordEst_INACCESSIBLE_HAUTEURdessin_cas1()
    End Sub

End Class
