' Hides points of the TBAzi table that fall outside the polylines held in TGtab and TAtab, then
' turns the points still shown into circles and title positions, and builds a separate TBHt table
' of coordinates with labels. A point is hidden by setting its CooY to 0 and its AziY to the dash
' marker. The drawing method reads CooY = 0 as hidden, so the azimuth filter has to run before it.
' The HAUTEUR method fills TBHt, runs its own filter, places its labels, and then calls
' GrilleHauteur and its drawing method. flagCHAzi and flagCHHauteur together set
' flagAzimutHauteur.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmCooHorizontales
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Runs three passes over every column j and row k of TBAzi: one against the TGtab polyline
    ''' near xJuin and yJuin, then one of two passes against the TAtab polyline near xDécembre and
    ''' yDécembre, and last a cleanup of each column. A point that is already hidden keeps CooY = 0,
    ''' and later passes test it with yH = 0.
    ''' </summary>
    Private Sub SUDNordOuest_INACCESSIBLE_AZIMUTHfiltre_cas3()
        Dim i, j, k As Integer
        Dim x0, y0, x1, y1 As Single
        Dim xH, yH As Single
        Dim ap, a1 As Double
        Dim y1Ht As Single = 0
        Dim y1HtJuin As Single
        For i = 0 To upTGtab - 2
            y1HtJuin = 0
            x0 = TGtab(i).X : y0 = TGtab(i).Y
            x1 = TGtab(i + 1).X : y1 = TGtab(i + 1).Y

            If x1 = 0 And y1 = 0 Then Exit For
            If x0 < x1 Then
                y1HtJuin = TGtab(i).Y
                Exit For
            End If
        Next i

        ' This pass runs only when xJuin is at or to the right of JuinX.
        If xJuin >= JuinX Then
            For i = 0 To upTGtab - 1
                x0 = TGtab(i).X : y0 = TGtab(i).Y
                x1 = TGtab(i + 1).X : y1 = TGtab(i + 1).Y
                ' A next point of (0,0) ends the polyline, so no segment after it is tested. The
                ' TAtab loops below stop the same way.
                If x1 = 0 And y1 = 0 Then Exit For
                For j = 1 To NColAzi
                    For k = 0 To upTBAzi
                        ' Every test takes X from row 4 for the whole column and Y from row k. So
                        ' a column is placed by its row-4 X, and only its Y values differ.
                        xH = TBAzi(j, 4).CooX : yH = TBAzi(j, k).CooY
                        If xH > xJuin And upTGtab > 1 Then
                            If yH > yJuin Then
                                TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                            End If
                            ' To the right of xJuin, the point's slope from (xJuin, yJuin) is
                            ' compared with the slope toward TGtab(1). Both denominators are
                            ' negative here, and Atan keeps both values inside minus to plus half
                            ' pi, so the comparison is between directions.
                            ap = Math.Atan((TGtab(1).Y - yJuin) / (xJuin - TGtab(1).X))
                            a1 = Math.Atan((yH - yJuin) / (xJuin - xH))
                            If a1 < ap Then
                                TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                            End If
                        End If
                        ' Between JuinX and xJuin, only segments whose X falls from x0 to x1 are
                        ' tested. A point at or above y1 is hidden, and so is a point lying above
                        ' the segment line.
                        If xH >= JuinX And xH <= xJuin Then
                            If x0 >= x1 Then
                                If xH <= x0 And xH >= x1 Then
                                    If yH >= y1 Then
                                        TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                    End If
                                    If yH >= y0 And yH <= y1 Then
                                        ' For example, take x0=10, y0=0, x1=0, y1=10, and a point
                                        ' at (5, 6). Then ap = Atan(10/10) = 45° and a1 =
                                        ' Atan(6/5) ≈ 50.2°, so the point is hidden.
                                        ap = Math.Atan((y1 - y0) / (x0 - x1))
                                        a1 = Math.Atan((yH - y0) / (x0 - xH))
                                        If a1 > ap Then
                                            TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next k
                Next j
            Next i
        End If
        ' y1Ht takes the start Y of the first segment that lies right of xDécembre with X falling.
        ' It is reset to 0 on each pass, so it stays 0 if no such segment comes before the (0,0)
        ' end. Its value chooses the branches below.
        For i = 0 To upTAtab - 2
            y1Ht = 0
            x0 = TAtab(i).X : y0 = TAtab(i).Y
            x1 = TAtab(i + 1).X : y1 = TAtab(i + 1).Y

            If x1 = 0 And y1 = 0 Then Exit For
            If x1 > xDécembre Then
                If x0 > x1 Then
                    y1Ht = TAtab(i).Y
                    Exit For
                End If
            End If
        Next i

        ' Used when DécembreX is at or left of xDécembre. The pass starting at the DécembreX >
        ' xDécembre test covers the other case, so exactly one of the two runs.
        If DécembreX <= xDécembre Then
            For i = 0 To upTAtab - 1
                x0 = TAtab(i).X : y0 = TAtab(i).Y
                x1 = TAtab(i + 1).X : y1 = TAtab(i + 1).Y
                If x1 = 0 And y1 = 0 Then Exit For
                For j = 1 To NColAzi
                    For k = 0 To upTBAzi
                        xH = TBAzi(j, 4).CooX : yH = TBAzi(j, k).CooY
                        ' With no y1Ht, points left of DécembreX are hidden. Right of xDécembre, a
                        ' point below yDécembre is hidden if it lies above the direction toward
                        ' TAtab(1). On segments with falling X, a point is hidden if it is at or
                        ' below y0, or below the line.
                        If y1Ht = 0 Then
                            If xH < DécembreX Then
                                TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                            End If
                            If xH > xDécembre And yH < yDécembre Then
                                ap = Math.Atan((TAtab(1).Y - yDécembre) / (xDécembre - TAtab(1).X))
                                a1 = Math.Atan((yH - yDécembre) / (xDécembre - xH))
                                If a1 > ap Then
                                    TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                End If
                            End If
                            If x0 >= x1 And xH <= xDécembre Then
                                If xH <= x0 And xH >= x1 Then
                                    If yH <= y0 Then
                                        TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                    End If
                                    If yH >= y0 And yH <= y1 Then
                                        ap = Math.Atan((y1 - y0) / (x0 - x1))
                                        a1 = Math.Atan((yH - y0) / (x0 - xH))
                                        If a1 < ap Then
                                            TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        ' The local yH is read before any change, so exactly one of the yH >= y1Ht
                        ' and yH < y1Ht branches applies to a point.
                        If y1Ht <> 0 Then
                            If yH >= y1Ht Then
                                If xH < DécembreX Then
                                    TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                End If
                                If xH <= x0 And xH >= x1 Then
                                    If yH <= y0 Then
                                        TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                    End If
                                    If yH >= y0 And yH <= y1 Then
                                        ' (y0 - y1)/(x1 - x0) equals (y1 - y0)/(x0 - x1), so this
                                        ' is the same below-the-line test used when y1Ht = 0.
                                        ap = Math.Atan((y0 - y1) / (x1 - x0))
                                        a1 = Math.Atan((y0 - yH) / (xH - x0))
                                        If a1 < ap Then
                                            TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                            ' Below y1Ht, the test uses segments with rising X. A point above such
                            ' a segment, or left of x1 at or above y0, is hidden. Points left of
                            ' xDécembre and below yDécembre are checked against the direction
                            ' toward TAtab(1).
                            If yH < y1Ht Then
                                If xH < xDécembre And yH < yDécembre Then
                                    ap = Math.Atan((TAtab(1).Y - yDécembre) / (xDécembre - TAtab(1).X))
                                    a1 = Math.Atan((yH - yDécembre) / (xDécembre - xH))
                                    If a1 > ap Then
                                        TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                    End If
                                End If
                                If xH >= x0 And xH <= x1 Then
                                    If yH >= y0 Then
                                        ' For example, take x0=0, y0=0, x1=10, y1=5, and a point
                                        ' at (4, 3). Then ap ≈ 26.6° and a1 ≈ 36.9°, so the point
                                        ' is hidden.
                                        ap = Math.Atan((y1 - y0) / (x1 - x0))
                                        a1 = Math.Atan((yH - y0) / (xH - x0))
                                        If a1 > ap Then
                                            TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                If xH < x1 And yH >= y0 Then
                                    TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                End If
                            End If
                        End If

                    Next k
                Next j
            Next i
        End If

        ' Here the rising-segment test also needs yH to be no higher than y1. The left-of-x1 test
        ' is measured from y1 rather than y0.
        If DécembreX > xDécembre Then
            For i = 0 To upTAtab - 1
                x0 = TAtab(i).X : y0 = TAtab(i).Y
                x1 = TAtab(i + 1).X : y1 = TAtab(i + 1).Y
                If x1 = 0 And y1 = 0 Then Exit For
                For j = 1 To NColAzi
                    For k = 0 To upTBAzi
                        xH = TBAzi(j, 4).CooX : yH = TBAzi(j, k).CooY

                        If y1Ht <> 0 Then
                            If yH >= y1Ht Then
                                If xH < DécembreX Then
                                    TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                End If
                                If xH <= x0 And xH >= x1 Then
                                    If yH <= y0 Then
                                        TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                    End If
                                    If yH >= y0 And yH <= y1 Then
                                        ap = Math.Atan((y0 - y1) / (x1 - x0))
                                        a1 = Math.Atan((y0 - yH) / (xH - x0))
                                        If a1 < ap Then
                                            TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                            If yH < y1Ht Then
                                If xH < xDécembre Then
                                    ap = Math.Atan((TAtab(1).Y - yDécembre) / (xDécembre - TAtab(1).X))
                                    a1 = Math.Atan((yH - yDécembre) / (xDécembre - xH))
                                    If a1 > ap Then
                                        TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                    End If
                                End If
                                If xH >= x0 And xH <= x1 Then
                                    If yH >= y0 And yH <= y1 Then
                                        ap = Math.Atan((y1 - y0) / (x1 - x0))
                                        a1 = Math.Atan((yH - y0) / (xH - x0))
                                        If a1 > ap Then
                                            TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                If xH < x1 And yH >= y1 Then
                                    TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                End If
                            End If
                        End If
                        ' With no y1Ht, every point left of xDécembre and below yDécembre is
                        ' hidden without any angle test.
                        If y1Ht = 0 Then
                            If yH < yDécembre And xH < xDécembre Then
                                TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                            End If
                            If xH >= x0 And xH <= x1 Then
                                If yH >= y0 And yH <= y1 Then
                                    ap = Math.Atan((y1 - y0) / (x1 - x0))
                                    a1 = Math.Atan((yH - y0) / (xH - x0))
                                    If a1 > ap Then
                                        TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                                    End If
                                End If
                            End If
                            If xH < x1 And yH >= y1 Then
                                TBAzi(j, k).CooY = 0 : TBAzi(j, k).AziY = "     --     "
                            End If
                        End If
                    Next k
                Next j
            Next i
        End If

        ' If row 0 is shown, the row just before the first dashed row among rows 1 to 3 also gets
        ' the dash text. Only AziY changes here, so that point's CooY and its circle stay.
        For j = 1 To NColAzi
            For k = 0 To 2
                If TBAzi(j, 0).CooY <> 0 And TBAzi(j, k + 1).AziY = "     --     " Then
                    TBAzi(j, k).AziY = "     --     "
                    Exit For
                End If
            Next k
            ' In each column, the first shown point that has dashed rows on both sides is hidden,
            ' then the search stops. For example, with rows 5 and 7 dashed and row 6 at CooY 12,
            ' row 6 is zeroed.
            For k = 0 To upTBAzi - 2
                If TBAzi(j, k).AziY = "     --     " And TBAzi(j, k + 1).CooY <> 0 Then
                    If TBAzi(j, k + 2).AziY = "     --     " Then
                        TBAzi(j, k + 1).CooY = 0 : TBAzi(j, k + 1).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next k
        Next j

    End Sub
    ''' <summary>
    ''' Turns each TBAzi point from row 3 onward into a circle in DAzi. It then places one title per
    ''' column above that column's first shown point, and sets the completion flags.
    ''' </summary>
    Private Sub SUDNordOuest_INACCESSIBLE_AZIMUTHdessin_cas3()

        Dim i, j As Integer
        Dim l As Integer
        Dim diamcercle As Single
        Dim test As Single
        Dim Titre As String : Dim dTitre As Single
        Dim nt As Integer
        ' The circle diameters are 2, 4 and 5 times uTCx, depending on the row's Aa.
        diamcercle = uTCx * 2
        Dim diam40 As Single = uTCx * 4
        Dim diam50 As Single = uTCx * 5
        upDAzi = upTBAzi : ReDim DAzi(NColAzi, upDAzi)

        ' nt equals i - 2, so DAzi rows 1 to upDAzi - 2 are filled, and the rest keep their ReDim
        ' defaults.
        nt = 1
        For i = 3 To upDAzi
            For j = 1 To NColAzi
                DAzi(j, nt).R = diamcercle
                DAzi(j, nt).X = TBAzi(j, 4).CooX - (diamcercle / 2)
                DAzi(j, nt).Y = TBAzi(j, i).CooY + (diamcercle / 2)
                If TBAzi(j, i).CooY = 0 Or TBAzi(j, i).CooY = 0 Then
                    DAzi(j, nt).X = -(LargeurTable * 3)
                End If

                ' The size is chosen by the Aa of column 1 at row i - 3, divided by 10. Aa = 25
                ' gives 2.5 - 2 = 0.5, so diam40 is used. Aa = 30 gives 0, so diam50 is used. Aa =
                ' 27 gives 0.7, so the small circle stays. Fix truncates toward zero, so -25 gives
                ' -0.5 and matches neither case.
                If (TBAzi(1, i - 3).Aa / 10 - Fix(TBAzi(1, i - 3).Aa / 10)) = 0.5 Then
                    DAzi(j, nt).R = diam40
                    ' These branches reset X from CooX, replacing the X set above for a hidden
                    ' point, so a hidden point is moved off through Y. At 0° (row 3) every Y is 0,
                    ' so there row 4 must be 0 as well.
                    DAzi(j, nt).X = TBAzi(j, 4).CooX - (diam40 / 2)
                    DAzi(j, nt).Y = TBAzi(j, i).CooY + (diam40 / 2)
                    If TBAzi(j, i).CooY = 0 Then
                        DAzi(j, nt).Y = -(HauteurTable * 3)
                    End If
                End If
                If (TBAzi(1, i - 3).Aa / 10 - Fix(TBAzi(1, i - 3).Aa / 10)) = 0 Then
                    DAzi(j, nt).R = diam50
                    DAzi(j, nt).X = TBAzi(j, 4).CooX - (diam50 / 2)
                    DAzi(j, nt).Y = TBAzi(j, i).CooY + (diam50 / 2)
                    If TBAzi(j, i).CooY = 0 And (i > 3 Or TBAzi(j, 4).CooY = 0) Then
                        DAzi(j, nt).Y = -(HauteurTable * 3)
                    End If
                End If
            Next j
            nt = nt + 1
        Next i

        ' The title is centred on the column's X using 4 uTCx per character, and placed 26 uTCy
        ' above the first shown row. A title of 6 characters starts 12 uTCx left of the column.
        For j = 1 To NColAzi
            For i = 3 To upDAzi
                If TBAzi(j, i).CooY <> 0 Then
                    l = Len(TDAzi(j, 1).Titre)
                    dTitre = l
                    TDAzi(j, 1).pAzX = TBAzi(j, 4).CooX - (dTitre / 2) * 4 * uTCx
                    TDAzi(j, 1).pAzY = TBAzi(j, i).CooY + 26 * uTCy
                    Exit For
                End If
            Next i
        Next j
        ' Column 1's title is saved before the clearing below, so the latitude test can put it
        ' back.
        Titre = TDAzi(1, 1).Titre

        For j = 1 To NColAzi
            test = 0
            For i = 3 To upDAzi
                ' A column whose CooY values from row 3 onward sum to 0, as when every point is
                ' hidden, loses its title and position.
                test = test + TBAzi(j, i).CooY
            Next i
            If test = 0 Then
                TDAzi(j, 1).Titre = vbNullString
                TDAzi(j, 1).pAzX = 0 : TDAzi(j, 1).pAzY = 0
            End If
        Next j
        ' Above 15 degrees (JP_DDR makes this a radian comparison), column 1 gets its title back
        ' at height 0 + 26 uTCy when its row 3 is hidden.
        If Latitude > 15 * JP_DDR Then
            If TBAzi(1, 3).CooY = 0 And TDAzi(1, 1).Titre = vbNullString Then
                l = Len(Titre)
                dTitre = l
                TDAzi(1, 1).Titre = Titre
                TDAzi(1, 1).pAzX = TBAzi(1, 4).CooX - (dTitre / 2) * 4 * uTCx
                TDAzi(1, 1).pAzY = 0 + 26 * uTCy
            End If
        End If

        ' flagAzimutHauteur is set only if the height step has already raised flagCHHauteur.
        flagCHAzi = True
        If flagCHHauteur = True Then
            flagAzimutHauteur = True
        End If
    End Sub
    ''' <summary>
    ''' Fills TBHt with one row per degree and one column per 10 degrees. It then runs the height
    ''' filter, picks a label point for each column, and calls the grid and drawing routines.
    ''' </summary>
    Private Sub SUDNordOuest_INACCESSIBLE_HAUTEUR_cas3()
        Dim i, j As Integer
        Dim Unite, Litre As String
        Dim à As Integer
        Dim hy0 As Double
        Dim mi, ma As Integer

        Unite = "Ht. = " : Litre = "°"
        ' CInt rounds a .5 tie to the nearest even integer. Rows run 0 to nD - 1, one degree
        ' apart, going down from azG. For example azG = 40 and azD = 50 give nD = 91 and angles 40
        ' down to -50.
        nD = CInt(azG + azD) + 1

        à = 0
        ' There is one column per 10 degrees from 0 up to LHtMax. For example, LHtMax = 65 gives 6
        ' + 1 = 7 columns, covering 0 to 60.
        NColHaut = CInt(Fix(LHtMax / 10)) + 1
        LimiteHt = HauteurTable - DistBH

        ' TBHt gets one extra column beyond NColHaut.
        upTBHt = nD - 1 : ReDim TBHt(NColHaut + 1, upTBHt)
        For j = 1 To NColHaut
            ' The column captions are stored down column 1, at row j, while Litre is still plain
            ' "°".
            TBHt(1, j).Hteur = Unite & CStr((j - 1) * 10) & Litre
        Next j

        For i = 0 To upTBHt
            ' Angle is not declared locally. Positive values are labelled Ouest, 0 is Nord, and
            ' negative values are Est. Aa always holds the size of the angle without its sign.
            Angle = CInt(azG - i)
            If Angle > 0 Then
                Litre = "° Ouest" : TBHt(1, i).Azi = CStr(Angle) & Litre : TBHt(1, i).Aa = CSng(Angle)
            End If
            If Angle = 0 Then
                Litre = "° Nord" : TBHt(1, i).Azi = CStr(Angle) & Litre : TBHt(1, i).Aa = CSng(Angle)
            End If
            If Angle < 0 Then
                Litre = "° Est" : TBHt(1, i).Azi = CStr(-Angle) & Litre : TBHt(1, i).Aa = CSng(-Angle)
            End If
            ' JP_DDR converts degrees to radians, and angleDécli is added as
            ' radians. CooX is minus the tangent of the sum times StyleDroitinac, and Coté is
            ' StyleDroitinac over the cosine. With both angles 0 this gives CooX = 0 and Coté =
            ' StyleDroitinac.
            hy0 = -(Math.Tan(Angle * JP_DDR + angleDécli) * StyleDroitinac)
            TBHt(1, i).Coté = StyleDroitinac / Math.Cos(Angle * JP_DDR + angleDécli)
            TBHt(1, i).CooX = hy0

            TBHt(1, i).HtX = Format(hy0, "#0.0000")
            ' A row whose X falls at or beyond DistBD on the right, or DistBG on the left, is
            ' blanked. Its Coté of 0 then makes every Y in that row 0.
            If TBHt(1, i).CooX >= CSng(DistBD) Or TBHt(1, i).CooX <= CSng(-DistBG) Then
                TBHt(1, i).Azi = vbNullString : TBHt(1, i).Aa = 0 : TBHt(1, i).Coté = 0
                TBHt(1, i).CooX = 0 : TBHt(1, i).HtX = "     --     "
            End If
        Next i

        For j = 1 To NColHaut
            For i = 0 To upTBHt
                ' à is j - 1, so column j uses (j - 1) × 10 degrees, and column 1 is all zeros.
                ' For example, Coté = 10 at 30° gives -10 × tan 30° ≈ -5.7735.
                hy0 = TBHt(1, i).Coté * -Math.Tan((à * 10) * JP_DDR)
                TBHt(j, i).CooY = hy0

                TBHt(j, i).HtY = Format(hy0, "#0.0000")
                If TBHt(1, i).Azi = vbNullString Then
                    TBHt(j, i).HtY = "     --     "
                End If
                ' A point lying more than LimiteHt below 0 is hidden.
                If hy0 < -LimiteHt Then
                    TBHt(j, i).CooY = 0 : TBHt(j, i).HtY = "     --     "
                End If
            Next i
            à = à + 1
        Next j

        ' The filter runs on the filled table before the label search below reads the dash
        ' markers.
        SUDNordOuest_INACCESSIBLE_HAUTEURfiltre_cas3()

        upTiDHaut = NColHaut : ReDim TiDHaut(1, upTiDHaut)
        ' Column 1 (0°) gets no label. For each other column, mi and ma are its first and last
        ' rows without a dash.
        For j = 2 To NColHaut
            mi = 0 : ma = 0
            For i = 0 To upTBHt
                If TBHt(j, i).HtY <> "     --     " Then
                    mi = i : Exit For
                End If
            Next i
            For i = upTBHt To 0 Step -1
                If TBHt(j, i).HtY <> "     --     " Then
                    ma = i : Exit For
                End If
            Next i
            ' When mi equals ma, as when a column has no shown row and both stay 0, labelling
            ' stops for this column and every later one.
            If mi = ma Then
                Exit For
            End If
            ' Assigning this Double to an Integer rounds a .5 to the nearest even number. mi=3
            ' with ma=8 gives row 6, and mi=2 with ma=7 gives row 4.
            i = (mi + ma) / 2
            TiDHaut(1, j).Titre = "+ " & CStr((j - 1) * 10) & "°"
            TiDHaut(1, j).X = TBHt(1, i).CooX
            hy0 = TBHt(j, i).CooY
            If hy0 = 0 Then
                TiDHaut(1, j).Titre = vbNullString
            End If
            If hy0 < -LimiteHt Then
                hy0 = hy0 * 2
            End If
            TiDHaut(1, j).Y = hy0
        Next j

        flagHauteur = True

        ' These flags and flagHauteur are set before GrilleHauteur and the drawing routine run.
        flagCHEffacerMéridien = False : flagTracerAxes = False
        GrilleHauteur()

        SUDNordOuest_INACCESSIBLE_HAUTEURdessin_cas3()
    End Sub

End Class
