' Computes a table of altitude-curve points for case 8, filters out the points that fall outside
' the dial, and then builds the data used for drawing. SUDsoir_HAUTEUR_cas8 fills TBHt with one
' row per one-degree azimuth step and one column per 10° altitude. It then calls
' SUDsoir_HAUTEURfiltre_cas8 to blank points that lie beyond the TG and TA polylines or beyond
' LimRDec. Once filtering is done, it places curve labels in TiDHaut, sets the state flags, and
' calls GrilleHauteur and SUDsoir_HAUTEURdessin_cas8. The routines share two hidden-point markers:
' a HtY text of "     --     " and a CooY of 0.
Imports System.Math

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled cells of TBHt drive every later step. Column 1 holds the azimuth text, X and Coté
    ''' shared by every altitude. Each column iCol holds the Y for altitude (iCol - 1) * 10.
    ''' </summary>
    Private Sub SUDsoir_HAUTEUR_cas8()
        Dim iCol, iHt, i As Integer
        Dim sHt, sAz As String
        Dim t, y As Double
        sHt = "Ht. = "
        sAz = "°"
        ' Example: azG 250 and azD 100 give nD = 151, so rows 0 to 150 cover 151 one-degree steps.
        nD = CInt(azG - azD) + 1
        ' i counts altitude steps in the Y loop. Column iCol is processed while i equals iCol - 1.
        i = 0
        ' LHtMax 65 gives Fix(6.5) + 1 = 7 columns, for altitudes 0 to 60 in steps of 10.
        NColHaut = CInt(Fix(LHtMax / 10)) + 1
        ' A Y below -LimiteHt is treated as off the table and hidden later.
        LimiteHt = HauteurTable - DistBH
        upTBHt = nD - 1
        ' The first index is the altitude column and the second is the azimuth row, from 0 to
        ' upTBHt.
        ReDim TBHt(NColHaut + 1, upTBHt)
        For iCol = 1 To NColHaut
            ' Heading text sits in the Hteur field of column 1, at row iCol. For example, iCol 3
            ' gives "Ht. = 20°".
            TBHt(1, iCol).Hteur = sHt & (iCol - 1) * 10 & sAz
        Next iCol
        Dim aZi As String
        For iHt = 0 To upTBHt
            ' Row iHt is azimuth Abs(azD) + iHt, so rows advance by one unit per row.
            Angle = Abs(azD) + iHt
            aZi = "° Ouest"
            TBHt(1, iHt).Azi = Angle & aZi
            ' Below 180 the label is the angle followed by "Ouest". At exactly 180 it reads "180°
            ' sud". Above 180 it is mirrored: 200 becomes "160° Est".
            If Angle = 180 Then
                aZi = "° sud"
                TBHt(1, iHt).Azi = 360 - Angle & aZi
            End If
            If Angle > 180 Then
                aZi = "° Est"
                TBHt(1, iHt).Azi = 360 - Angle & aZi
            End If
            TBHt(1, iHt).Aa = Angle
            'calcul des coordonnées
            t = Angle * JP_DDR + angleDécli
            ' t is Angle scaled by JP_DDR plus angleDécli. X is -Tan(t) * Sd. Coté, which is Sd /
            ' Cos(t), later scales Tan(altitude) to give each column's Y.
            y = -(Tan(t) * Sd)
            If optXYCentre.Checked = True Then y = y + Dltx
            TBHt(1, iHt).Coté = Sd / Cos(t)
            TBHt(1, iHt).CooX = y
            TBHt(1, iHt).HtX = Format(y, "#0.0000")
            'ajout
            If optXYStyleDroit.Checked = True Then
                ' In style-droit mode, a row whose X lies outside -DistBG to DistBD is cleared.
                ' Its emptied Azi is what later hides every altitude in that row.
                If TBHt(1, iHt).CooX > CSng(DistBD) Or TBHt(1, iHt).CooX < CSng(-DistBG) Then
                    TBHt(1, iHt).Azi = Nothing
                    TBHt(1, iHt).Aa = Nothing
                    TBHt(1, iHt).Coté = Nothing
                    TBHt(1, iHt).CooX = Nothing
                    TBHt(1, iHt).HtX = "     --     "
                End If
            End If
            If optXYCentre.Checked = True Then
                ' In centre mode, X already carries Dltx, so the limits are shifted by the same
                ' amount. Landing exactly on a limit also counts as outside here.
                If TBHt(1, iHt).CooX >= CSng(DistBD + Dltx) Or TBHt(1, iHt).CooX <= CSng(-DistBG + Dltx) Then
                    TBHt(1, iHt).Azi = Nothing
                    TBHt(1, iHt).Aa = Nothing
                    TBHt(1, iHt).Coté = Nothing
                    TBHt(1, iHt).CooX = Nothing
                    TBHt(1, iHt).HtX = "     --     "
                End If
            End If
        Next iHt
        For iCol = 1 To NColHaut
            For iHt = 0 To upTBHt
                ' Uses i rather than iCol, so column 1 gets altitude 0 and Y = 0. Column 3 gets
                ' -Coté * Tan(20 * JP_DDR).
                y = TBHt(1, iHt).Coté * -Tan(i * 10 * JP_DDR)
                If optXYCentre.Checked = True Then y = y - Dlty
                TBHt(iCol, iHt).CooY = y
                TBHt(iCol, iHt).HtY = Format(y, "#0.0000")
                ' A row cleared in the X pass has Azi = Nothing, so every altitude in it is marked
                ' hidden while its CooY stays computed.
                If TBHt(1, iHt).Azi = Nothing Then TBHt(iCol, iHt).HtY = "     --     "
                ' Both modes test the same value. In centre mode y already had Dlty subtracted,
                ' while in style-droit mode the subtraction is done in the test.
                If optXYStyleDroit.Checked = True And y - Dlty < YminPlage Then
                    TBHt(iCol, iHt).CooY = 0
                    TBHt(iCol, iHt).HtY = "     --     "
                End If
                If optXYCentre.Checked = True And y < YminPlage Then
                    TBHt(iCol, iHt).CooY = 0
                    TBHt(iCol, iHt).HtY = "     --     "
                End If
                ' Points below the table limit are zeroed. Zero is also the value the filter and
                ' the label code read as hidden.
                If y < -LimiteHt Then
                    TBHt(iCol, iHt).CooY = 0
                    TBHt(iCol, iHt).HtY = "     --     "
                End If
            Next iHt
            i = i + 1
        Next iCol
        ' Rows past azGbis - azD get the hidden text in column 1 only. With azD 100 and azGbis
        ' 230, rows 131 to upTBHt are marked.
        If azD < azGbis Then
            For iHt = CInt(azGbis - azD) + 1 To upTBHt
                TBHt(1, iHt).HtY = "     --     "
            Next iHt
        End If
        ' The filter must run before label placement. It blanks points, and it also sets
        ' FlagCourbeInverse, which picks the label branch below.
        SUDsoir_HAUTEURfiltre_cas8()
        'non inversé
        If FlagCourbeInverse = False Then
            ' One label per altitude column, stored in TiDHaut(1, iCol). Column 1 (altitude 0)
            ' gets no label.
            upTiDHaut = NColHaut
            ReDim TiDHaut(1, upTiDHaut)
            Dim iHt1, iHt2, iH As Integer
            ' For each column, finds the first and the last visible row.
            For iCol = 2 To NColHaut
                iHt1 = 0 : iHt2 = 0
                For iHt = 0 To upTBHt
                    If TBHt(iCol, iHt).HtY <> "     --     " Then
                        iHt1 = iHt
                        Exit For
                    End If
                Next iHt
                For iHt = upTBHt To 0 Step -1
                    If TBHt(iCol, iHt).HtY <> "     --     " Then
                        iHt2 = iHt
                        Exit For
                    End If
                Next iHt
                ' The same index for the first and last visible row covers both a column with one
                ' visible point and a column with none, since both indices stay 0. Either way,
                ' labelling stops for that column and every higher one.
                If iHt1 = iHt2 Then Exit For
                ' The label row sits a sixth of the visible span past the first row. With rows 10
                ' and 40, 25 - 10 gives row 15.
                iH = (iHt2 + iHt1) / 2 - (iHt2 - iHt1) / 3
                TiDHaut(1, iCol).Titre = "+ " & (iCol - 1) * 10 & "°"
                TiDHaut(1, iCol).X = TBHt(1, iH).CooX
                y = TBHt(iCol, iH).CooY
                ' A zero Y means the point was filtered out, so the title is dropped while X and Y
                ' are still stored.
                If y = 0 Then TiDHaut(1, iCol).Titre = Nothing
                ' Doubling a Y below -LimiteHt pushes the label further down.
                If y < -LimiteHt Then y = y * 2
                TiDHaut(1, iCol).Y = y
            Next iCol
        End If
        'inversé
        If FlagCourbeInverse = True Then
            upTiDHaut = NColHaut
            ' Inverted curves get two labels per column. Index 1 is taken from the leftmost
            ' visible run and index 2 from the rightmost.
            ReDim TiDHaut(2, upTiDHaut)
            Dim iHt1, iHt2, iH As Integer
            ' boucleG starts False and marks that the scan is inside a visible run. It is not
            ' reset between columns.
            Dim boucleG As Boolean
            For iCol = 2 To NColHaut
                For iHt = 0 To upTBHt
                    If boucleG = False Then
                        If TBHt(iCol, iHt).HtY <> "     --     " Then
                            iHt1 = iHt
                            ' Advancing iHt lets the end test below compare the next row with the
                            ' first visible one.
                            iHt = iHt + 1
                            boucleG = True
                        End If
                    End If
                    If boucleG = True Then
                        ' The run ends at the last visible row before the first hidden one. i
                        ' records where the backward scan must stop.
                        If TBHt(iCol, iHt).HtY = "     --     " And TBHt(iCol, iHt - 1).HtY <> "     --     " Then
                            iHt2 = iHt - 1
                            boucleG = False
                            i = iHt
                            Exit For
                        End If
                    End If
                Next iHt
                ' The first label goes at the middle of that run. With rows 4 and 20, the label is
                ' at row 12.
                iH = (iHt2 + iHt1) / 2
                TiDHaut(1, iCol).Titre = "+ " & (iCol - 1) * 10 & "°"
                TiDHaut(1, iCol).X = TBHt(1, iH).CooX
                y = TBHt(iCol, iH).CooY
                If y = 0 Then TiDHaut(1, iCol).Titre = Nothing
                If y < -LimiteHt Then y = y * 2
                TiDHaut(1, iCol).Y = y
                ' The scan runs from the right down to the end of the left run, looking for a
                ' second visible run.
                For iHt = upTBHt To i Step -1
                    If boucleG = False Then
                        If TBHt(iCol, iHt).HtY <> "     --     " Then
                            iHt2 = iHt
                            iHt = iHt - 1
                            boucleG = True
                        End If
                    End If
                    If boucleG = True Then
                        If TBHt(iCol, iHt).HtY = "     --     " Then
                            iHt1 = iHt + 1
                            boucleG = False
                            Exit For
                        End If
                    End If
                Next iHt
                iH = (iHt2 + iHt1) / 2
                TiDHaut(2, iCol).Titre = "+ " & (iCol - 1) * 10 & "°"
                TiDHaut(2, iCol).X = TBHt(1, iH).CooX
                y = TBHt(iCol, iH).CooY
                If y = 0 Then TiDHaut(2, iCol).Titre = Nothing
                If y < -LimiteHt Then y = y * 2
                TiDHaut(2, iCol).Y = y
                ' A second run of one row, or a second label at the same X as the first, would
                ' repeat the label, so its title is cleared.
                If iHt2 = iHt1 Then TiDHaut(2, iCol).Titre = Nothing
                If TiDHaut(1, iCol).X = TiDHaut(2, iCol).X Then TiDHaut(2, iCol).Titre = Nothing
            Next iCol
        End If
        ' These flags are read by the drawing routines called next and must be set before them.
        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False
        flagAzi_HT_Calculfait = True
        GrilleHauteur()
        SUDsoir_HAUTEURdessin_cas8()
    End Sub
    ''' <summary>
    ''' Blanks TBHt points against three things: the TG polyline, the TA polyline, and the distance
    ''' LimRDec from the origin. It then removes stray isolated points. It reads FlagCourbeInverse
    ''' on entry and recomputes it from TA.
    ''' </summary>
    Private Sub SUDsoir_HAUTEURfiltre_cas8()
        Dim i, j, k As Integer
        Dim x1, y1, x2, y2, xc, yc As Single
        Dim test, test2 As Double
        Dim hauteur As Double
        '****************************************************************
        'cas 8
        '****************************************************************
        'cadran standard (télépolaire)
        '---------------------------
        'filtrage -limite gauche du cadran
        'cad tél jusqu'à zéro
        '------------------------
        If upTG <> 0 Then
            ' Walks the TG points backwards in pairs. An all-zero point at i + 1 is skipped by
            ' stepping back one more index.
            For i = upTG - 1 To 0 Step -1
                x1 = TG(i + 1).X : y1 = TG(i + 1).Y
                If x1 = 0 And y1 = 0 Then
                    i = i - 1
                    x1 = TG(i + 1).X : y1 = TG(i + 1).Y
                End If
                x2 = TG(i).X : y2 = TG(i).Y
                For j = 0 To upTBHt
                    For k = 1 To NColHaut
                        ' This pass uses the flag value held on entry, before the reset below, so
                        ' it only runs when the previous state was not inverted.
                        If FlagCourbeInverse = False Then
                            'si souci recadrage
                            If optXYStyleDroit.Checked = True Then
                                ' Style droit adds Dltx and subtracts Dlty. Centre mode already
                                ' stored these offsets, so xc and yc end up the same in either
                                ' mode.
                                xc = TBHt(1, j).CooX + CSng(Dltx)
                                yc = TBHt(k, j).CooY - CSng(Dlty)
                            End If
                            If optXYCentre.Checked = True Then
                                xc = TBHt(1, j).CooX
                                yc = TBHt(k, j).CooY
                            End If
                            ' Only points vertically within the segment and right of its upper end
                            ' are tested.
                            If yc <= y1 And yc >= y2 Then
                                If xc >= x1 Then
                                    ' Compares the segment's angle from its upper end (x1, y1)
                                    ' with the angle to the point. A smaller angle to the point
                                    ' hides it.
                                    test = Atan((y1 - y2) / (x2 - x1))
                                    test2 = Atan((y1 - yc) / (xc - x1))
                                    If test2 < test Then
                                        TBHt(k, j).CooY = 0 : TBHt(k, j).HtY = "     --     "
                                    End If
                                End If
                            End If
                            'filtre pour valeurs supérieur au plus grand x du mé curviligne
                            If xc > JuinX And yc > JuinY Then
                                ' Points beyond both JuinX and JuinY are hidden.
                                TBHt(k, j).CooY = 0 : TBHt(k, j).HtY = "     --     "
                            End If
                        End If
                    Next k
                Next j
            Next i
        End If
        FlagCourbeInverse = False
        'hauteurs courbes inversés au dela d'un méridien
        '-------------------------------------------------------
        'existe-t-il une inversée
        '---------------------------
        For i = upTA - 1 To 0 Step -1
            ' Looks for a TA pair whose lower-index point is higher than the next one. The first
            ' pair found sets InversionETEx and marks the curves as inverted.
            x1 = TA(i + 1).X : y1 = TA(i + 1).Y
            If x1 = 0 And y1 = 0 Then
                i = i - 1
                x1 = TA(i + 1).X : y1 = TA(i + 1).Y
            End If
            x2 = TA(i).X : y2 = TA(i).Y
            If y2 > y1 Then InversionETEx = TA(i).X : FlagCourbeInverse = True : Exit For
        Next i
        ' Falling TA segments filter points right of InversionETEx, and rising ones filter points
        ' left of it. In both cases the angles are measured from the vertical as atan(dx/dy).
        If FlagCourbeInverse = True Then
            For i = upTA - 1 To 0 Step -1
                x1 = TA(i + 1).X : y1 = TA(i + 1).Y
                If x1 = 0 And y1 = 0 Then
                    i = i - 1
                    x1 = TA(i + 1).X : y1 = TA(i + 1).Y
                End If
                x2 = TA(i).X : y2 = TA(i).Y
                For j = upTBHt To 0 Step -1
                    For k = 1 To NColHaut
                        'si souci recadrage
                        If optXYStyleDroit.Checked = True Then
                            xc = TBHt(1, j).CooX + CSng(Dltx)
                            yc = TBHt(k, j).CooY - CSng(Dlty)
                        End If
                        If optXYCentre.Checked = True Then
                            xc = TBHt(1, j).CooX
                            yc = TBHt(k, j).CooY
                        End If
                        If y1 >= y2 Then
                            If xc >= InversionETEx Then
                                If yc <= y1 And yc >= y2 Then
                                    If x1 < x2 Then
                                        If xc <= x2 Then
                                            ' With the segment leaning right, a point whose angle
                                            ' from (x1, y1) is smaller than the segment's is
                                            ' hidden.
                                            test = Atan((x2 - x1) / (y1 - y2))
                                            test2 = Atan((xc - x1) / (y1 - yc))
                                            If test2 < test Then
                                                TBHt(k, j).CooY = 0 : TBHt(k, j).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                    If x1 >= x2 Then
                                        If xc <= x1 Then
                                            ' With the segment leaning left, the test is reversed:
                                            ' a larger angle hides the point.
                                            test = Atan((x1 - x2) / (y1 - y2))
                                            test2 = Atan((x1 - xc) / (y1 - yc))
                                            If test2 > test Then
                                                TBHt(k, j).CooY = 0 : TBHt(k, j).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                                'filtre pour valeurs supérieures au grand x du mé curviligne
                                If xc <= DécembreX And yc > DécembreY Then
                                    ' Applies to points right of InversionETEx. Any that are left
                                    ' of or at DécembreX and above DécembreY are hidden.
                                    TBHt(k, j).CooY = 0 : TBHt(k, j).HtY = "     --     "
                                End If
                            End If
                        End If
                        If y1 < y2 Then
                            If xc <= InversionETEx Then
                                If yc >= y1 And yc < y2 Then
                                    If x1 >= x2 Then
                                        If xc >= x2 Then
                                            ' Same angle test for rising segments, measured from
                                            ' the lower end (x1, y1).
                                            test = Atan((y2 - y1) / (x1 - x2))
                                            test2 = Atan((yc - y1) / (x1 - xc))
                                            If test2 < test Then
                                                TBHt(k, j).CooY = 0 : TBHt(k, j).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                    If x1 < x2 Then
                                        If xc >= x1 Then
                                            test = Atan((x2 - x1) / (y2 - y1))
                                            test2 = Atan((xc - x1) / (yc - y1))
                                            If test2 < test Then
                                                TBHt(k, j).CooY = 0 : TBHt(k, j).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                                'filtre pour valeurs inférieures au plus bas y du mé curviligne
                                If yc > yDécembre Then
                                    ' On the rising side, any point above yDécembre is hidden.
                                    TBHt(k, j).CooY = 0 : TBHt(k, j).HtY = "     --     "
                                End If
                            End If
                        End If
                    Next k
                Next j
            Next i
        End If
        'hauteurs courbes non inversés à droite d'un méridien
        '-------------------------------------------------------
        If FlagCourbeInverse = False Then
            ' Without inversion, every TA segment filters every point, using the same two leaning
            ' cases.
            For i = upTA - 1 To 0 Step -1
                x1 = TA(i + 1).X : y1 = TA(i + 1).Y
                If x1 = 0 And y1 = 0 Then
                    i = i - 1
                    x1 = TA(i + 1).X : y1 = TA(i + 1).Y
                End If
                x2 = TA(i).X : y2 = TA(i).Y
                For j = upTBHt To 0 Step -1
                    For k = 1 To NColHaut
                        'si souci recadrage
                        If optXYStyleDroit.Checked = True Then
                            xc = TBHt(1, j).CooX + CSng(Dltx)
                            yc = TBHt(k, j).CooY - CSng(Dlty)
                        End If
                        If optXYCentre.Checked = True Then
                            xc = TBHt(1, j).CooX
                            yc = TBHt(k, j).CooY
                        End If
                        If yc <= y1 And yc >= y2 Then
                            If x1 < x2 Then
                                If xc <= x2 Then
                                    test = Atan((x2 - x1) / (y1 - y2))
                                    test2 = Atan((xc - x1) / (y1 - yc))
                                    If test2 < test Then
                                        TBHt(k, j).CooY = 0 : TBHt(k, j).HtY = "     --     "
                                    End If
                                End If
                            End If
                            If x1 >= x2 Then
                                If xc <= x1 Then
                                    test = Atan((x1 - x2) / (y1 - y2))
                                    test2 = Atan((x1 - xc) / (y1 - yc))
                                    If test2 > test Then
                                        TBHt(k, j).CooY = 0 : TBHt(k, j).HtY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        'filtre pour valeurs supérieures au grand x du mé curviligne
                        If xc <= DécembreX And yc > DécembreY Then
                            ' Two box cutoffs finish this pass: points left of or at DécembreX and
                            ' above DécembreY are hidden, and so are points left of xDécembre and
                            ' below yDécembre.
                            TBHt(k, j).CooY = 0 : TBHt(k, j).HtY = "     --     "
                        End If
                        If xc < xDécembre And yc < yDécembre Then
                            TBHt(k, j).CooY = 0 : TBHt(k, j).HtY = "     --     "
                        End If
                    Next k
                Next j
            Next i
        End If
        '********************************************************************************************
        '*************************************************************************************************
        For k = 1 To NColHaut
            'vire l'au-delà
            For j = 0 To 2
                ' Within rows 0 to 2, the first row followed by a hidden row is hidden too. This
                ' only happens when row 0 still has a non-zero Y.
                If TBHt(k, 0).CooY <> 0 And TBHt(k, j + 1).HtY = "     --     " Then
                    TBHt(k, j).HtY = "     --     "
                    Exit For
                End If
            Next j
            'vire si trop dispersé
            For j = 0 To upTBHt - 2
                ' A single visible row between two hidden rows is hidden. Only the first such row
                ' per column is handled.
                If TBHt(k, j).HtY = "     --     " And TBHt(k, j + 1).CooY <> 0 Then
                    If TBHt(k, j + 2).HtY = "     --     " Then
                        TBHt(k, j + 1).CooY = 0 : TBHt(k, j + 1).HtY = "     --     "
                        Exit For
                    End If
                End If
            Next j
        Next k
        '********************************************************************************************
        For j = 0 To upTBHt
            For k = 1 To NColHaut
                'si souci recadrage
                If optXYStyleDroit.Checked = True Then
                    xc = TBHt(1, j).CooX + CSng(Dltx)
                    yc = TBHt(k, j).CooY - CSng(Dlty)
                End If
                If optXYCentre.Checked = True Then
                    xc = TBHt(1, j).CooX
                    yc = TBHt(k, j).CooY
                End If
                ' Any point farther than LimRDec from the origin is hidden. This is measured after
                ' the same offset handling as above.
                hauteur = Sqrt(Abs(xc ^ 2) + Abs(yc ^ 2))   'calcul dist du point au centre du cadran
                If hauteur > LimRDec Then
                    TBHt(k, j).CooY = 0 : TBHt(k, j).HtY = "     --     "
                End If
            Next k
        Next j
    End Sub
    ''' <summary>
    ''' Turns visible TBHt points into circle markers in DHaut, then moves each TiDHaut label so its
    ''' text sits centred over its point.
    ''' </summary>
    Private Sub SUDsoir_HAUTEURdessin_cas8()
        Dim j, ii, k As Integer
        ' Marker diameters are 2, 4 and 5 times uTCx: small, medium and large.
        Dim r As Single = uTCx * 2
        Dim r2 As Single = uTCx * 4
        Dim r3 As Single = uTCx * 5
        Dim ln As Integer
        Dim Lt As Single
        Dim x As Double = Abs(Latitude) * JP_RDD
        '*******************************************************
        'points de la courbe 
        'points pour placer titre heures
        'hauteur
        'dimensionner
        '---------------------------------------------
        upDHaut = upTBHt
        ' DHaut keeps the TBHt column index, and its row index is shifted up by one.
        ReDim DHaut(NColHaut, upDHaut)
        ' ii advances for every row, visible or not, so DHaut row j + 1 always matches TBHt row j.
        ' The last TBHt row is not copied.
        ii = 1
        flag1plage = True : flag2plages = False
        If optXYStyleDroit.Checked = True Then
            For j = 0 To upTBHt - 1
                For k = 1 To NColHaut
                    If TBHt(k, j).HtY <> "     --     " Then
                        'valeurs lignes courbes
                        'rayon du cercle, coordonnées du carré encadrant le cercle ( xy du coin gauche en haut )
                        DHaut(k, ii).R = r
                        DHaut(k, ii).X = TBHt(1, j).CooX - r / 2
                        DHaut(k, ii).Y = TBHt(k, j).CooY + r / 2
                        ' Aa 255 gives 25.5 - 25 = 0.5, so the medium marker is used. Aa 250 gives
                        ' 0, which picks the large one below. X and Y give the top-left corner of
                        ' the square around the circle.
                        If TBHt(1, j).Aa / 10 - Fix(TBHt(1, j).Aa / 10) = 0.5 Then
                            DHaut(k, ii).R = r2
                            DHaut(k, ii).X = TBHt(1, j).CooX - r2 / 2
                            DHaut(k, ii).Y = TBHt(k, j).CooY + r2 / 2
                        End If
                        If TBHt(1, j).Aa / 10 - Fix(TBHt(1, j).Aa / 10) = 0 Then
                            DHaut(k, ii).R = r3
                            DHaut(k, ii).X = TBHt(1, j).CooX - r3 / 2
                            DHaut(k, ii).Y = TBHt(k, j).CooY + r3 / 2
                        End If
                        ' A point exactly at xCe gets a zero-sized marker.
                        If TBHt(1, j).CooX = CSng(xCe) Then
                            DHaut(k, ii).R = 0
                            DHaut(k, ii).X = 0
                            DHaut(k, ii).Y = 0
                        End If
                    End If
                Next k
                ii = ii + 1
            Next j
        End If
        If optXYCentre.Checked = True Then
            For j = 0 To upTBHt - 1
                For k = 1 To NColHaut
                    If TBHt(k, j).HtY <> "     --     " Then
                        'valeurs lignes courbes
                        'rayon du cercle, coordonnées du carré encadrant le cercle ( xy du coin gauche en haut )
                        DHaut(k, ii).R = r
                        DHaut(k, ii).X = TBHt(1, j).CooX - r / 2
                        DHaut(k, ii).Y = TBHt(k, j).CooY + r / 2
                        If TBHt(1, j).Aa / 10 - Fix(TBHt(1, j).Aa / 10) = 0.5 Then
                            DHaut(k, ii).R = r2
                            DHaut(k, ii).X = TBHt(1, j).CooX - r2 / 2
                            DHaut(k, ii).Y = TBHt(k, j).CooY + r2 / 2
                        End If
                        If TBHt(1, j).Aa / 10 - Fix(TBHt(1, j).Aa / 10) = 0 Then
                            DHaut(k, ii).R = r3
                            DHaut(k, ii).X = TBHt(1, j).CooX - r3 / 2
                            DHaut(k, ii).Y = TBHt(k, j).CooY + r3 / 2
                        End If
                        If TBHt(1, j).CooX = CSng(xCe) Then
                            DHaut(k, ii).R = 0
                            DHaut(k, ii).X = 0
                            DHaut(k, ii).Y = 0
                        End If
                        ' Centre mode also zeroes markers at xSd.
                        If TBHt(1, j).CooX = CSng(xSd) Then
                            DHaut(k, ii).R = 0
                            DHaut(k, ii).X = 0
                            DHaut(k, ii).Y = 0
                        End If
                    End If
                Next k
                ii = ii + 1
            Next j
        End If
        '--------------------
        'courbes non inversées
        If FlagCourbeInverse = False Then
            'cherche longueur ligne en pixels
            For j = 1 To upTiDHaut
                ' Shifts X left by the title length times uTCx. "+ 20°" has 5 characters, giving 5
                ' * uTCx. An empty title is not shifted.
                ln = Len(TiDHaut(1, j).Titre) : Lt = ln
                TiDHaut(1, j).X = TiDHaut(1, j).X - (Lt / 2) * 2 * uTCx
                ' Moves the label 12 times the mean of uTCx and uTCy along Y.
                TiDHaut(1, j).Y = TiDHaut(1, j).Y + 12 * (uTCx + uTCy) / 2
            Next j
        End If
        'courbes inversées
        If FlagCourbeInverse = True Then
            For j = 1 To upTiDHaut 'inversion
                ln = Len(TiDHaut(1, j).Titre) : Lt = ln
                TiDHaut(1, j).X = TiDHaut(1, j).X - (Lt / 2) * 2 * uTCx
                ' The first label of an inverted curve moves 14 units instead of 12, so it is
                ' offset differently from the second label.
                TiDHaut(1, j).Y = TiDHaut(1, j).Y + 14 * (uTCx + uTCy) / 2
            Next j
            For j = 1 To upTiDHaut
                ln = Len(TiDHaut(2, j).Titre) : Lt = ln
                TiDHaut(2, j).X = TiDHaut(2, j).X - (Lt / 2) * 2 * uTCx
                TiDHaut(2, j).Y = TiDHaut(2, j).Y + 12 * (uTCx + uTCy) / 2
            Next j
        End If
    End Sub
End Class
