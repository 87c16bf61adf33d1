' Works out, for one case of a south-south-east dial, which azimuth grid points and altitude lines
' can be drawn, and prepares their drawing geometry. The azimuth filter walks two point lists that
' end at (0, 0): TGtab against the Juin point and TAtab against the Décembre point. It blanks each
' TBAzi entry that falls on the wrong side of a segment by setting CooY to 0 and AziY to the dash
' marker. The azimuth drawing step reads that marker and CooY to place DAzi squares and TDAzi
' titles, so the filter must run first for blanked points to be hidden. The altitude routine
' builds TBHt from azG, azD and LHtMax, calls its own filter, places TiDHaut titles from the
' filtered rows and then draws the grid.
Partial Public Class frmCooHorizontales
    Inherits Form


    ''' <summary>
    ''' Points are blanked in place (CooY = 0, AziY = dashes), not removed, so later passes and the
    ''' drawing step test either field. Each test takes the column's X from row 4 of TBAzi and the
    ''' point's Y from row j. A point can be blanked by several tests, and nothing here restores
    ''' one.
    ''' </summary>
    Private Sub SUDSudEst_INACCESSIBLE_AZIMUTHfiltre_cas2() 'v52

        'si Limitation ecliptique pas en cas 3

        Dim i, j, k As Integer
        Dim xA, yA, xAm1, yAm1, xHt, yHt As Single
        Dim xyJuPa, xyJuLi As Double
        Dim xyDePa, xyDeLi As Double
        Dim yHtSgminusUn, yHtJuminusUn As Single

        For i = 0 To upTGtab - 2
            yHtJuminusUn = 0
            xA = TGtab(i).X : yA = TGtab(i).Y : xAm1 = TGtab(i + 1).X : yAm1 = TGtab(i + 1).Y
            If xAm1 = 0 And yAm1 = 0 Then Exit For
            If xA < xAm1 Then yHtJuminusUn = TGtab(i).Y : Exit For
        Next

        ' Points left of JuinX are tested against the ray from the Juin point to TGtab(upTGtab -
        ' 2). Points right of it are tested against each TGtab segment whose x decreases.
        If xJuin >= JuinX Then 'Hor que etc. à gauche de xJuin et Limitation ecliptique 
            For i = 0 To upTGtab - 1
                xA = TGtab(i).X : yA = TGtab(i).Y : xAm1 = TGtab(i + 1).X : yAm1 = TGtab(i + 1).Y
                ' The segment scan stops at the first point equal to (0, 0).
                If xAm1 = 0 And yAm1 = 0 Then Exit For
                For k = 1 To NColAzi
                    For j = 0 To upTBAzi
                        xHt = TBAzi(k, 4).CooX : yHt = TBAzi(k, j).CooY
                        'si Limite ecliptique pas en cas 3
                        If xHt < JuinX And upTGtab > 1 Then
                            If yHt >= JuinY Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                            If yHt < JuinY Then
                                ' Slope angles are compared instead of intersecting lines: the
                                ' point is blanked when the line from the Juin point to it is less
                                ' steep than the line to TGtab(upTGtab - 2). A zero x difference
                                ' divides to infinity in floating point and raises no exception.
                                xyJuPa = Math.Atan((TGtab(upTGtab - 2).Y - JuinY) / (TGtab(upTGtab - 2).X - JuinX))
                                xyJuLi = Math.Atan((JuinY - yHt) / (JuinX - xHt))
                                If xyJuLi < xyJuPa Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                            End If
                        End If
                        If xA >= xAm1 And xHt >= JuinX Then
                            If xHt <= xA And xHt >= xAm1 Then
                                ' Points at or above yA over this x span are blanked outright; a
                                ' point exactly at yA also reaches the slope test below.
                                If yHt >= yA Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                If yHt <= yA And yHt >= yAm1 Then
                                    ' Example: A = (10, 5) and next = (6, 1) give a segment angle
                                    ' Atan(4/4) ≈ 0.785. The point (8, 4) gives Atan(1/2) ≈ 0.464
                                    ' and is blanked, while (8, 2) gives Atan(3/2) ≈ 0.983 and
                                    ' stays.
                                    xyJuPa = Math.Atan((yA - yAm1) / (xA - xAm1))
                                    xyJuLi = Math.Atan((yA - yHt) / (xA - xHt))
                                    If xyJuLi < xyJuPa Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                End If
                            End If
                        End If
                    Next j
                Next k
            Next i
        End If

        ' Finds the Y of the first TAtab point after which x increases. Because the reset runs on
        ' every pass, the value stays 0 when x never increases before the (0, 0) end, and it then
        ' picks the branch used below.
        For i = 0 To upTAtab - 2
            yHtSgminusUn = 0
            xA = TAtab(i).X : yA = TAtab(i).Y : xAm1 = TAtab(i + 1).X : yAm1 = TAtab(i + 1).Y
            If xAm1 = 0 And yAm1 = 0 Then Exit For
            If xA < xAm1 Then yHtSgminusUn = TAtab(i).Y : Exit For
        Next

        ' With yHtSgminusUn at 0, TAtab is treated as falling in x, and the Décembre ray test has
        ' the opposite sense to the Juin one: a point is blanked when it is steeper.
        If xDécembre >= DécembreX Then 'Hor que etc. à gauche de xDécembre et sgi supérieure 
            For i = 0 To upTAtab - 1
                xA = TAtab(i).X : yA = TAtab(i).Y : xAm1 = TAtab(i + 1).X : yAm1 = TAtab(i + 1).Y
                If xAm1 = 0 And yAm1 = 0 Then Exit For
                For k = 1 To NColAzi
                    For j = 0 To upTBAzi
                        xHt = TBAzi(k, 4).CooX : yHt = TBAzi(k, j).CooY
                        If yHtSgminusUn = 0 Then
                            ' In this branch, everything right of xDécembre is blanked.
                            If xHt > xDécembre Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                            If xHt < DécembreX Then
                                If yHt < DécembreY Then
                                    xyDePa = Math.Atan((TAtab(upTAtab - 2).Y - DécembreY) / (TAtab(upTAtab - 2).X - DécembreX))
                                    xyDeLi = Math.Atan((DécembreY - yHt) / (DécembreX - xHt))
                                    If xyDeLi > xyDePa Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                End If
                            End If
                            If xHt >= DécembreX And xA >= xAm1 Then
                                If xHt <= xA And xHt >= xAm1 Then
                                    If yHt <= yAm1 Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                    If yHt <= yA And yHt >= yAm1 Then
                                        xyDePa = Math.Atan((yA - yAm1) / (xA - xAm1))
                                        xyDeLi = Math.Atan((yA - yHt) / (xA - xHt))
                                        If xyDeLi > xyDePa Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        ' When TAtab has a rising part, points at or above yHtSgminusUn are tested
                        ' against falling segments and points below it against rising segments.
                        If yHtSgminusUn <> 0 Then
                            If yHt >= yHtSgminusUn Then
                                If xHt >= xDécembre Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                If xHt <= xA And xHt >= xAm1 Then
                                    If yHt <= yAm1 Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                    If yHt <= yA And yHt >= yAm1 Then
                                        xyDePa = Math.Atan((yA - yAm1) / (xA - xAm1))
                                        xyDeLi = Math.Atan((yA - yHt) / (xA - xHt))
                                        If xyDeLi > xyDePa Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                    End If
                                End If
                            End If
                            If yHt < yHtSgminusUn Then
                                If xHt > DécembreX Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                If yHt < DécembreY And xHt > DécembreX Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                If xHt >= xA And xHt <= xAm1 Then
                                    If yHt >= yA Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                    If yHt <= yA And yHt >= yAm1 Then
                                        ' For rising segments the differences are taken as xAm1 -
                                        ' xA and xHt - xA so both stay positive. The point is
                                        ' blanked when it is less steep than the segment, the
                                        ' reverse of the falling-segment test.
                                        xyDePa = Math.Atan((yA - yAm1) / (xAm1 - xA))
                                        xyDeLi = Math.Atan((yA - yHt) / (xHt - xA))
                                        If xyDeLi < xyDePa Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                    Next j
                Next k
            Next i
        End If

        ' Left of DécembreX only the rising-part rules apply, so when yHtSgminusUn is 0 no
        ' December filtering happens in this case.
        If xDécembre < DécembreX Then
            For i = 0 To upTAtab - 1
                xA = TAtab(i).X : yA = TAtab(i).Y : xAm1 = TAtab(i + 1).X : yAm1 = TAtab(i + 1).Y
                If xAm1 = 0 And yAm1 = 0 Then Exit For
                For k = 1 To NColAzi
                    For j = 0 To upTBAzi
                        xHt = TBAzi(k, 4).CooX : yHt = TBAzi(k, j).CooY
                        'Si valeurs différentes de zero 
                        If yHtSgminusUn <> 0 Then
                            If yHt >= yHtSgminusUn Then
                                If xHt >= xDécembre Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                If xHt <= xA And xHt >= xAm1 Then
                                    If yHt <= yAm1 Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                    If yHt <= yA And yHt >= yAm1 Then
                                        xyDePa = Math.Atan((yA - yAm1) / (xA - xAm1))
                                        xyDeLi = Math.Atan((yA - yHt) / (xA - xHt))
                                        If xyDeLi > xyDePa Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                    End If
                                End If
                            End If
                            If yHt < yHtSgminusUn Then
                                If xHt > DécembreX Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                If yHt < DécembreY And xHt > DécembreX Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                If xHt >= xA And xHt <= xAm1 Then
                                    If yHt >= yA Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                    If yHt <= yA And yHt >= yAm1 Then
                                        xyDePa = Math.Atan((yA - yAm1) / (xAm1 - xA))
                                        xyDeLi = Math.Atan((yA - yHt) / (xHt - xA))
                                        If xyDeLi < xyDePa Then TBAzi(k, j).CooY = 0 : TBAzi(k, j).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                    Next j
                Next k
            Next i
        End If

        For k = 1 To NColAzi
            For j = 0 To 2
                ' If the column's row 0 is drawn, the first of rows 1 to 3 found blank also gets
                ' the row above it labelled blank. Only AziY changes, so that point keeps its
                ' CooY.
                If TBAzi(k, 0).CooY <> 0 And TBAzi(k, j + 1).AziY = "     --     " Then
                    TBAzi(k, j).AziY = "     --     " : Exit For
                End If
            Next
            ' Removes the first lone drawn point between two blank rows. For example, rows 5, 6, 7
            ' as blank, drawn, blank blanks row 6; later such points in the column are left as
            ' they are.
            For j = 0 To upTBAzi - 2
                If TBAzi(k, j).AziY = "     --     " And TBAzi(k, j + 1).CooY <> 0 Then
                    If TBAzi(k, j + 2).AziY = "     --     " Then TBAzi(k, j + 1).CooY = 0 : TBAzi(k, j + 1).AziY = "     --     " : Exit For
                End If
            Next
        Next


    End Sub

    ''' <summary>
    ''' Builds one DAzi square per TBAzi point from row 3 upward, stored at row j - 2, and places
    ''' each column's TDAzi title near its first drawn point.
    ''' </summary>
    Private Sub SUDSudEst_INACCESSIBLE_AZIMUTHdessin_cas2()

        Dim i, j, j1 As Integer
        Dim st As Single
        Dim RayT, pv3 As Single
        ' Three square sizes in uTCx units: 2 for ordinary rows, and 4 and 5 for the rows picked
        ' below.
        st = uTCx * 2.0! : RayT = uTCx * 4.0! : pv3 = uTCx * 5.0! 'Dimension des ecritures/Titres4


        upDAzi = upTBAzi
        ReDim DAzi(NColAzi, upDAzi)

        j1 = 1
        For j = 3 To upDAzi
            For i = 1 To NColAzi

                ' X and Y are offset from the grid point by half the square's side.
                DAzi(i, j1).R = st : DAzi(i, j1).X = TBAzi(i, 4).CooX - st / 2 : DAzi(i, j1).Y = TBAzi(i, j).CooY + st / 2
                ' Blanked points still get a square, but it is moved to x = -3 × LargeurTable,
                ' away from the grid.
                If TBAzi(i, j).AziY = "     --     " Then DAzi(i, j1).X = -LargeurTable * 3
                ' Size comes from Aa of column 1, three rows back. Aa = 15 gives 1.5 - 1 = 0.5 and
                ' the medium size; Aa = 20 gives 0 and the large size. Fix truncates toward zero,
                ' so Aa = -15 leaves -0.5 and keeps the small size.
                If TBAzi(1, j - 3).Aa / 10 - Fix(TBAzi(1, j - 3).Aa / 10) = 0.5 Then
                    DAzi(i, j1).R = RayT : DAzi(i, j1).X = TBAzi(i, 4).CooX - RayT / 2 : DAzi(i, j1).Y = TBAzi(i, j).CooY + RayT / 2
                    If TBAzi(i, j).AziY = "     --     " Then DAzi(i, j1).X = -LargeurTable * 3
                End If
                If TBAzi(1, j - 3).Aa / 10 - Fix(TBAzi(1, j - 3).Aa / 10) = 0 Then
                    DAzi(i, j1).R = pv3 : DAzi(i, j1).X = TBAzi(i, 4).CooX - pv3 / 2 : DAzi(i, j1).Y = TBAzi(i, j).CooY + pv3 / 2
                    If TBAzi(i, j).AziY = "     --     " Then DAzi(i, j1).X = -LargeurTable * 3
                End If
            Next i
            j1 = j1 + 1
        Next j


        ' The title goes on the first row from 3 with a nonzero CooY; a column with none keeps its
        ' previous title position.
        For i = 1 To NColAzi
            For j = 3 To upDAzi
                If TBAzi(i, j).CooY <> 0 Then
                    j1 = Len(TDAzi(i, 1).Titre) : st = j1
                    ' Centres the title by treating each character as 4 × uTCx wide, so a
                    ' 6-character title starts 12 × uTCx left of the column. It sits 26 × uTCy off
                    ' the point.
                    TDAzi(i, 1).pAzX = TBAzi(i, 4).CooX - (st / 2 * 4.0! * uTCx)
                    TDAzi(i, 1).pAzY = TBAzi(i, j).CooY + 26.0! * uTCy
                    Exit For
                End If
            Next j
        Next i


        ' pour que la cote des dessins soit à zero si CooY est à Zero
        For i = 1 To NColAzi
            ' Clears the title and its position for a column whose CooY values from row 3 add up
            ' to 0, as when every point there was blanked.
            Dim sgm As Single = 0
            For j = 3 To upDAzi
                sgm = sgm + TBAzi(i, j).CooY
            Next j
            If sgm = 0.0# Then TDAzi(i, 1).Titre = Nothing : TDAzi(i, 1).pAzX = 0 : TDAzi(i, 1).pAzY = 0
        Next i
        ' flagAzimutHauteur is set only when the altitude grid flag is already set.
        flagCHAzi = True
        If flagCHHauteur = True Then flagAzimutHauteur = True

    End Sub


    ''' <summary>
    ''' Builds TBHt with one row per degree from azG to azD and one column per 10° altitude line,
    ''' then filters it, places the altitude titles and draws the grid.
    ''' </summary>
    Private Sub SUDSUDEst_INACCESSIBLE_HAUTEUR_cas2()

        'Crée une table 2D des données de hauteurs inaccessible
        Dim i, j As Integer
        Dim ArrCoDébut, ArrCoFin As Integer 'positions des colonnes de début et de fin dans les tableaux
        Dim titrehasc As String = "Ht. = "
        Dim Deg As String = "°"
        Dim ColPosX As Integer 'Position (coordonnee X) des colonnes
        Dim upTBAzimbis As Integer
        Dim CoY As Double

        ' Example: azG = 20 and azD = 60 give nD = 41 rows (0 to 40). LHtMax = 45 gives NColHaut =
        ' 5 lines, 0° to 40°.
        nD = CInt(azD - azG) + 1
        ColPosX = 0
        NColHaut = CInt(Fix(LHtMax / 10.0#)) + 1


        LimiteHt = HauteurTable - DistBH

        upTBHt = nD - 1
        ReDim TBHt(NColHaut + 1, upTBHt)


        ' Column 1 holds the per-row azimuth data and also the altitude line labels, stored in
        ' Hteur by line number.
        For i = 1 To NColHaut
            TBHt(1, i).Hteur = titrehasc & CStr((i - 1) * 10) & Deg
        Next

        For j = 0 To upTBHt

            ' Rows step upward by one degree from |azG|, whatever the sign of azG.
            Angle = CInt(Math.Abs(azG) + j)
            Dim Est As String = "° Est"
            TBHt(1, j).Azi = CStr(Angle) & Est
            TBHt(1, j).Azi = CStr(Angle) & Est

            TBHt(1, j).Aa = CSng(Angle)

            '  Calcul Cote et coordonnées (ou hauteur t) et au sol xD,yD (xG, yG)
            'ici t=0 hauteur sur le sol equivalent Angle z en degre (azD et azG) limites de droite et gauche

            CoY = Math.Tan(Angle * JP_DDR - angleDécli) * StyleDroitinac
            ' CooX is the horizontal offset of the azimuth on the dial: StyleDroitinac × tan of
            ' the angle after scaling by JP_DDR and subtracting angleDécli. Coté is the matching
            ' distance, StyleDroitinac / cos. For StyleDroitinac = 10 and a 45° result, CooX = 10
            ' and Coté ≈ 14.142.
            TBHt(1, j).Coté = StyleDroitinac / Math.Cos(Angle * JP_DDR - angleDécli)

            TBHt(1, j).CooX = CSng(CoY)
            TBHt(1, j).HtX = Format(CoY, "#0.0000")

            ' Azimuths whose offset lies right of DistBD or left of -DistBG are cleared, and their
            ' empty Azi later marks every altitude cell of that row as blank.
            If TBHt(1, j).CooX > DistBD Or TBHt(1, j).CooX < -DistBG Then
                TBHt(1, j).Azi = Nothing : TBHt(1, j).Aa = 0.0# : TBHt(1, j).Coté = 0.0# : TBHt(1, j).CooX = 0 : TBHt(1, j).HtX = "     --     "
            End If
        Next


        For i = 1 To NColHaut
            For j = 0 To upTBHt
                ' Each altitude line's Y is -Coté × tan(altitude): with Coté ≈ 14.142, the 20°
                ' line (i = 3) gives about -5.147. Column 1 is the 0° line and gets 0.
                CoY = TBHt(1, j).Coté * -Math.Tan((i - 1) * 10 * JP_DDR)
                TBHt(i, j).CooY = CSng(CoY)
                TBHt(i, j).HtY = Format(CoY, "#0.0000")
                If TBHt(1, j).Azi = Nothing Then TBHt(i, j).HtY = "     --     "
                ' Heights below -LimiteHt (the table height less DistBH) are dropped.
                If CoY < -LimiteHt Then TBHt(i, j).CooY = 0 : TBHt(i, j).HtY = "     --     "
            Next j


            ColPosX = ColPosX + 1


        Next i

        ' When azD is below azGbis, column 1 text is blanked from row AzDbis - azG + 1 onward; for
        ' example, azG = 20 and AzDbis = 40 blank from row 21. No other column is touched.
        If azD < azGbis Then
            upTBAzimbis = CInt(AzDbis - azG) + 1
            For j = upTBAzimbis To upTBHt
                TBHt(1, j).HtY = "     --     "
            Next
        End If


        ' Filtering runs after the full table is built and before titles are placed, because the
        ' title search below reads the HtY markers.
        SUDSudEst_INACCESSIBLE_HAUTEURfiltre_cas2()


        upTiDHaut = NColHaut
        ReDim TiDHaut(1, upTiDHaut)


        'Titre des azimuts à droite
        For i = 2 To NColHaut
            ArrCoDébut = 0 : ArrCoFin = 0
            For j = 0 To upTBHt
                ' These are the first and last drawn rows of the column. If none is drawn, both
                ' stay 0.
                If TBHt(i, j).HtY <> "     --     " Then ArrCoDébut = j : Exit For
            Next j
            For j = upTBHt To 0 Step -1
                If TBHt(i, j).HtY <> "     --     " Then ArrCoFin = j : Exit For
            Next j
            ' An empty column leaves both at 0, as does a column with a single drawn row. Either
            ' case ends the title loop for all higher altitude lines.
            If ArrCoDébut = ArrCoFin Then Exit For
            ' The title row is the middle of the drawn span. CInt rounds halves to even, so rows 3
            ' to 8 give 6 and rows 2 to 7 give 4.
            j = CInt((ArrCoFin + ArrCoDébut) / 2.0#)
            TiDHaut(1, i).Titre = "+ " & CStr((i - 1) * 10) & "°"
            TiDHaut(1, i).X = TBHt(1, j).CooX
            CoY = TBHt(i, j).CooY
            If CoY = 0.0# Then TiDHaut(1, i).Titre = Nothing
            ' A height still below -LimiteHt is doubled before being stored.
            If CoY < -LimiteHt Then CoY = CoY * 2
            TiDHaut(1, i).Y = CSng(CoY)

        Next i
        flagHauteur = True : flagCHEffacerMéridien = False
        flagTracerAxes = False

        ' The grid is drawn only after TBHt and TiDHaut are complete.
        GrilleHauteur() : SUDSudEst_INACCESSIBLE_HAUTEURdessin_cas2()

    End Sub


End Class
