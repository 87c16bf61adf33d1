' Computes the plane positions of height lines: for each one-degree azimuth step and each 10°
' height it derives an X from the tangent of the azimuth plus angleDécli, and a Y from the
' resulting slant length times the tangent of the height. Everything is stored in the shared TBHt
' table, and a point is hidden by giving its HtY the "     --     " marker. The filter pass then
' hides points on the wrong side of the TA and TG polylines or beyond LimRDec. Next, label
' positions are picked into TiDHaut from the surviving runs of each height row. Finally the
' drawing pass turns the visible points into DHaut markers and shifts the labels in place, so the
' order table, filter, labels, drawing must be kept.
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

#Region "Déclaration variables"
#End Region 'Déclaration variables
#Region "Déclaration variables"
#End Region
    ''' <summary>
    ''' Fills TBHt, filters it, places one or two labels per height row, sets the state flags, then
    ''' calls GrilleHauteur and the drawing routine.
    ''' </summary>
    Private Sub NORDSudOUEST_HAUTEUR_cas6()

#Region "Déclaration des variables"
        Dim i As Integer
        Dim j As Integer
        Dim y As Double
        Dim Ht As String
        Dim Deg As String
#End Region
#Region "Initialisation"
        Ht = "Ht. = "
        Deg = "°"
        ' Number of one-degree azimuth steps: azG = 50 and azD = 40 give 91, and the loop below
        ' covers i = 0 to 90, that is 50° Est down to 40° Ouest.
        nD = CInt(azG + azD) + 1
        ' kHa first tracks the height step (it equals j - 1 in the Y loop) and is later reused as
        ' the start index of each run search.
        Dim kHa As Integer = 0
#End Region
#Region "Lignes Méridiennes Hauteur"
        ' One column per 10° from 0 up to LHtMax; LHtMax = 45 gives Fix(4.5) + 1 = 5 columns, for
        ' heights 0 to 40°.
        NColHaut = CInt(Fix(LHtMax / 10)) + 1
        ' Any point whose Y falls below -LimiteHt is hidden further down.
        LimiteHt = HauteurTable - DistBH

        upTBHt = nD - 1

        ' Row 1 serves two purposes: its Azi, Aa, Coté, CooX and HtX fields hold the per-azimuth
        ' data, and its Hteur field at index j holds the column header labels; rows 1 to NColHaut
        ' carry CooY and HtY for each height.
        ReDim TBHt(NColHaut + 1, upTBHt)
        For j = 1 To NColHaut
            ' Header text, for example j = 3 gives "Ht. = 20°".
            TBHt(1, j).Hteur = Ht & (j - 1) * 10 & Deg
        Next j

        For i = 0 To upTBHt
            ' Angle runs from azG downward, one degree per step; with azG = 50, i = 60 gives -10,
            ' stored as "10° Ouest" with Aa = 10, so Aa is always the absolute value.
            Angle = CInt(azG - i)
            Dim azLieu As String
            If Angle > 0 Then
                azLieu = "° Est"
                TBHt(1, i).Azi = Angle & azLieu
                TBHt(1, i).Aa = Angle
            End If
            If Angle = 0 Then
                azLieu = "° Sud"
                TBHt(1, i).Azi = Angle & azLieu
                TBHt(1, i).Aa = Angle
            End If
            If Angle < 0 Then
                azLieu = "° Ouest"
                TBHt(1, i).Azi = -Angle & azLieu
                TBHt(1, i).Aa = -Angle
            End If
            Dim DltxHt As Double
            ' X is the negated tangent of the azimuth plus angleDécli, scaled by Sd; Coté is the
            ' slant length Sd / cos of the same angle and scales the height tangent below. A
            ' combined angle of 0 gives X = 0 and Coté = Sd.
            DltxHt = -(Math.Tan(Angle * JP_DDR + angleDécli) * Sd)
            TBHt(1, i).Coté = Sd / Math.Cos(Angle * JP_DDR + angleDécli)
            ' Only centre mode shifts by Dltx here; in style-droit mode TBHt keeps unshifted
            ' coordinates, and the filter adds Dltx and Dlty itself.
            If optXYCentre.Checked = True Then
                DltxHt = DltxHt + Dltx
            End If
            TBHt(1, i).CooX = DltxHt
            TBHt(1, i).HtX = Format(DltxHt, "#0.0000")
            If optXYStyleDroit.Checked = True Then
                ' Outside the right or left bound, the whole azimuth column is cleared; Azi =
                ' Nothing then hides every height of this column in the Y loop.
                If TBHt(1, i).CooX >= CSng(DistBD) Or TBHt(1, i).CooX <= CSng(-DistBG) Then
                    TBHt(1, i).Azi = Nothing
                    TBHt(1, i).Aa = 0.0
                    TBHt(1, i).Coté = 0.0
                    TBHt(1, i).CooX = 0.0
                    TBHt(1, i).HtX = "     --     "
                End If
            End If
            If optXYCentre.Checked = True Then
                ' In centre mode the right bound includes the Dltx shift, but the left bound does
                ' not.
                If TBHt(1, i).CooX >= CSng(DistBD + Dltx) Or TBHt(1, i).CooX <= CSng(-DistBG) Then
                    TBHt(1, i).Azi = Nothing
                    TBHt(1, i).Aa = 0.0
                    TBHt(1, i).Coté = 0.0
                    TBHt(1, i).CooX = 0.0
                    TBHt(1, i).HtX = "     --     "
                End If
            End If
        Next i

        For j = 1 To NColHaut
            For i = 0 To upTBHt
                ' Y = -Coté × tan(height), with height = kHa × 10°, so row 1 is the 0° line at Y =
                ' 0 (plus Dlty). Example: Coté = 100 at 10° gives about -17.63.
                y = TBHt(1, i).Coté * -Math.Tan(kHa * 10 * JP_DDR)
                If optXYCentre.Checked = True Then
                    y = y + Dlty
                End If
                TBHt(j, i).CooY = y
                TBHt(j, i).HtY = Format(y, "#0.0000")
                ' A blanked azimuth column hides every height in it, even though CooY keeps the
                ' computed value.
                If TBHt(1, i).Azi = Nothing Then
                    TBHt(j, i).HtY = "     --     "
                End If
                ' This test runs after Dlty is added, so in centre mode the limit applies to the
                ' shifted Y.
                If y < -LimiteHt Then
                    TBHt(j, i).CooY = 0.0
                    TBHt(j, i).HtY = "     --     "
                End If
            Next i
            kHa += 1
        Next j

        ' The filter must run before the label search, so that labels only land on points that
        ' survive it.
        NORDSudOUEST_HAUTEURfiltre_cas6()
#End Region
#Region "Dessinn Lignes Méridiennes"
        FlagCourbeInverse = True
        upTiDHaut = NColHaut
        ' TiDHaut(1, j) holds the label of the first visible run of height row j, and TiDHaut(2,
        ' j) the label of the second run.
        ReDim TiDHaut(3, upTiDHaut)

        ' The search starts at j = 2, so the 0° row never gets a label.
        For j = 2 To NColHaut
            Dim ip As Integer = 0
            Dim fp As Integer = 0
            Dim id As Integer = 0
            Dim fd As Integer = 0
            kHa = 0
            ' The first run needs two consecutive visible points and is searched from index 1, so
            ' index 0 never starts a run; kHa is left just past its start.
            For i = 1 To upTBHt - 1
                If TBHt(j, i).HtY <> "     --     " And TBHt(j, i + 1).HtY <> "     --     " Then
                    ip = i
                    kHa = i + 1
                    Exit For
                End If
            Next i

            ' The end of the first run is its last visible point before a marker, or upTBHt when
            ' the run reaches the end of the row.
            For i = kHa To upTBHt
                If ip <> 0 Then
                    If i = upTBHt And TBHt(j, i).HtY <> "     --     " Then
                        fp = upTBHt
                        Exit For
                    End If
                    If i <> upTBHt Then
                        If TBHt(j, i).HtY <> "     --     " And TBHt(j, i + 1).HtY = "     --     " Then
                            fp = i
                            kHa = i + 1
                            Exit For
                        End If
                    End If
                    If i = upTBHt Then
                        fp = i
                        Exit For
                    End If

                End If
            Next i

            ' A second run is sought only when a first one ended: id is the first visible point
            ' after a marker, and fd is the point before the next marker or upTBHt.
            If fp <> 0 Then
                For i = kHa To upTBHt
                    If TBHt(j, i).HtY <> "     --     " And TBHt(j, i - 1).HtY = "     --     " Then
                        id = i
                        kHa = i + 1
                        Exit For
                    End If
                Next i

                For i = kHa To upTBHt
                    If i = upTBHt And TBHt(j, i).HtY <> "     --     " Then
                        fd = upTBHt
                        Exit For
                    Else
                        If id <> 0 Then
                            If TBHt(j, i).HtY = "     --     " And TBHt(j, i - 1).HtY <> "     --     " Then
                                fd = i - 1
                                Exit For
                            End If
                        End If
                    End If
                Next i
            End If
            If ip <> 0 And fp <> 0 Then
                ' The midpoint of the first run: "/" yields a Double, which is rounded when stored
                ' in the Integer i. With ip = 3 and fp = 8, 5.5 rounds to 6.
                i = (ip + fp) / 2
                TiDHaut(1, j).Titre = "+ " & (j - 1) * 10 & "°"
                ' X comes from the row-1 azimuth data and Y from the row of this height.
                TiDHaut(1, j).X = TBHt(1, i).CooX
                If y < -LimiteHt Then
                    y = y * 2
                End If
                TiDHaut(1, j).Y = TBHt(j, i).CooY
            End If
            If id <> 0 And fd <> 0 Then
                ' The second label sits three quarters along its run: id = 10 and fd = 30 give 20
                ' + 5 = 25.
                i = (id + fd) / 2 + (fd - id) / 4
                TiDHaut(2, j).Titre = "+ " & (j - 1) * 10 & "°"
                TiDHaut(2, j).X = TBHt(1, i).CooX
                If y < -LimiteHt Then
                    y = y * 2
                End If
                TiDHaut(2, j).Y = TBHt(j, i).CooY
            End If
        Next j

        ' These state flags are set before the grid and drawing calls below.
        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False
        flagAzi_HT_Calculfait = True
        GrilleHauteur()
        ' Drawing comes last because it moves the TiDHaut labels computed above in place.
        NORDSudOUEST_HAUTEURdessin_cas6()
#End Region
    End Sub

    ''' <summary>
    ''' Hides TBHt points by setting CooY to 0 and HtY to the marker; nothing hidden here is ever
    ''' shown again.
    ''' </summary>
    Private Sub NORDSudOUEST_HAUTEURfiltre_cas6()
#Region "déclarations"
        Dim i As Integer
        Dim j As Integer
        Dim u As Integer
        Dim X1 As Single
        Dim Y1 As Single
        Dim X2 As Single
        Dim Y2 As Single
        Dim X3 As Single
        Dim Y3 As Single
        Dim a As Double
        Dim b As Double
        Dim hy As Double
        Dim yLim As Single
#End Region
        ' TA is walked as a polyline of consecutive vertex pairs; a following vertex at (0,0) ends
        ' it.
        If upTA <> 0 Then
            For i = 0 To upTA - 1
                X1 = TA(i).X
                Y1 = TA(i).Y
                X2 = TA(i + 1).X
                Y2 = TA(i + 1).Y
                If X2 = 0 And Y2 = 0 Then
                    Exit For
                End If
                ' The TA pass does anything only when Latitude is at or below this fixed
                ' threshold.
                If Latitude <= 1.1170107212763698 Then
                    For u = 0 To upTBHt
                        For j = 1 To NColHaut
                            ' X3 and Y3 put the point in the polyline's frame: style-droit mode
                            ' adds the shift that TBHt does not hold, while centre-mode values
                            ' already include it.
                            If optXYStyleDroit.Checked = True Then
                                X3 = TBHt(1, u).CooX + CSng(Dltx)
                                Y3 = TBHt(j, u).CooY + CSng(Dlty)
                            End If
                            If optXYCentre.Checked = True Then
                                X3 = TBHt(1, u).CooX
                                Y3 = TBHt(j, u).CooY
                            End If
                            ' Only points between xDécembre and DécembreX, and inside the X span
                            ' of the current segment, are tested against it.
                            If X3 >= xDécembre And X3 <= DécembreX Then
                                If X3 >= X1 And X3 <= X2 Then
                                    ' For a rising segment, points above its top are hidden;
                                    ' between its ends, b > a means the point lies above the
                                    ' segment line. Example: segment (0,0)-(10,10) gives a = 45°,
                                    ' and point (5,8) gives b ≈ 58°, so it is hidden.
                                    If Y1 <= Y2 Then
                                        If Y3 > Y2 Then
                                            TBHt(j, u).CooY = 0.0
                                            TBHt(j, u).HtY = "     --     "
                                        End If
                                        If Y3 >= Y1 And Y3 <= Y2 Then
                                            a = Math.Atan((Y2 - Y1) / (X2 - X1))
                                            b = Math.Atan((Y3 - Y1) / (X3 - X1))
                                            If b > a Then
                                                TBHt(j, u).CooY = 0.0
                                                TBHt(j, u).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                    ' For a falling segment the slopes are measured as drops from
                                    ' Y1, so b < a means the point sits above the line and is
                                    ' hidden.
                                    If Y1 > Y2 Then
                                        If Y3 > Y1 Then
                                            TBHt(j, u).CooY = 0.0
                                            TBHt(j, u).HtY = "     --     "
                                        End If
                                        If Y3 <= Y1 And Y3 >= Y2 Then
                                            a = Math.Atan((Y1 - Y2) / (X2 - X1))
                                            b = Math.Atan((Y1 - Y3) / (X3 - X1))
                                            If b < a Then
                                                TBHt(j, u).CooY = 0.0
                                                TBHt(j, u).HtY = "     --     "
                                            End If
                                        End If
                                        If X3 < 0 And Y3 > yDécembre Then
                                            TBHt(j, u).CooY = 0.0
                                            TBHt(j, u).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                            ' Left of xDécembre, when yDécembre is more than Sd/17 below
                            ' DécembreY, points at or above yDécembre are hidden. Lower points are
                            ' compared with the direction from (xDécembre, yDécembre) to TA(1).
                            If X3 < xDécembre And yDécembre < DécembreY - Sd / 17 Then
                                If Y3 >= yDécembre Then
                                    TBHt(j, u).CooY = 0.0
                                    TBHt(j, u).HtY = "     --     "
                                End If
                                If Y3 < yDécembre Then
                                    a = Math.Atan((TA(1).Y - yDécembre) / (TA(1).X - xDécembre))
                                    b = Math.Atan((yDécembre - Y3) / (xDécembre - X3))
                                    If b < a Then
                                        TBHt(j, u).CooY = 0.0
                                        TBHt(j, u).HtY = "     --     "
                                    End If
                                End If
                            End If
                        Next j
                    Next u
                End If
            Next i
        End If
        ' yLim becomes the Y of the first TG vertex that lies left of xJuin and starts a segment
        ' with non-decreasing X. It stays 0 when none exists, and 0 then acts as the "not found"
        ' value.
        For i = 0 To upTG - 1
            yLim = 0.0
            X1 = TG(i).X
            Y1 = TG(i).Y
            X2 = TG(i + 1).X
            Y2 = TG(i + 1).Y
            If X2 = 0 And Y2 = 0 Then
                Exit For
            End If
            If X1 < xJuin Then
                If X1 <= X2 Then
                    yLim = TG(i).Y
                    Exit For
                End If
            End If
        Next i
        If upTG <> 0 Then
            For i = 0 To upTG - 1
                X1 = TG(i).X
                Y1 = TG(i).Y
                X2 = TG(i + 1).X
                Y2 = TG(i + 1).Y
                If X2 = 0 And Y2 = 0 Then
                    Exit For
                End If

                ' The TG tests split first on xJuin against JuinX, then on whether each segment
                ' runs with rising or falling X.
                If xJuin <= JuinX Then
                    If X1 <= X2 Then
                        For u = 0 To upTBHt
                            For j = 1 To NColHaut
                                If optXYStyleDroit.Checked = True Then
                                    X3 = TBHt(1, u).CooX + CSng(Dltx)
                                    Y3 = TBHt(j, u).CooY + CSng(Dlty)
                                End If
                                If optXYCentre.Checked = True Then
                                    X3 = TBHt(1, u).CooX
                                    Y3 = TBHt(j, u).CooY
                                End If
                                ' On the X ≥ 0 side, points right of JuinX and below JuinY are
                                ' hidden (only at or above yLim when yLim exists); inside a
                                ' segment, points below Y1 or below the segment line (b < a) are
                                ' hidden.
                                If X3 >= 0 Then
                                    If yLim = 0 Then
                                        If X3 > JuinX And Y3 < JuinY Then
                                            TBHt(j, u).CooY = 0.0
                                            TBHt(j, u).HtY = "     --     "
                                        End If
                                    End If
                                    If yLim <> 0 And Y3 >= yLim Then
                                        If X3 > JuinX And Y3 < JuinY Then
                                            TBHt(j, u).CooY = 0.0
                                            TBHt(j, u).HtY = "     --     "
                                        End If
                                    End If
                                    If X3 >= X1 And X3 <= X2 Then
                                        If yLim = 0 Then
                                            If Y3 < Y1 Then
                                                TBHt(j, u).CooY = 0.0
                                                TBHt(j, u).HtY = "     --     "
                                            End If
                                            If Y3 <= Y2 Then
                                                a = Math.Atan((Y2 - Y1) / (X2 - X1))
                                                b = Math.Atan((Y3 - Y1) / (X3 - X1))
                                                If b < a Then
                                                    TBHt(j, u).CooY = 0.0
                                                    TBHt(j, u).HtY = "     --     "
                                                End If
                                            End If
                                        End If
                                        If yLim <> 0 And Y3 >= yLim Then
                                            If Y3 < Y1 And Y3 >= 0 Then
                                                TBHt(j, u).CooY = 0.0
                                                TBHt(j, u).HtY = "     --     "
                                            End If
                                            If Y3 <= Y2 Then
                                                a = Math.Atan((Y2 - Y1) / (X2 - X1))
                                                b = Math.Atan((Y3 - Y1) / (X3 - X1))
                                                If b < a Then
                                                    TBHt(j, u).CooY = 0.0
                                                    TBHt(j, u).HtY = "     --     "
                                                End If
                                            End If
                                        End If

                                    End If
                                End If
                                ' On the negative-X side, only rising segments are tested. When
                                ' yLim is 0, points left of and below (xJuin, yJuin) are compared
                                ' with the direction toward TG(1).
                                If X3 < 0 Then
                                    If Y1 <= Y2 Then
                                        If X3 >= X1 And X3 <= X2 Then
                                            If Y3 < Y1 Then
                                                TBHt(j, u).CooY = 0.0
                                                TBHt(j, u).HtY = "     --     "
                                            End If
                                            If Y3 >= Y1 And Y3 <= Y2 Then
                                                a = Math.Atan((Y2 - Y1) / (X2 - X1))
                                                b = Math.Atan((Y3 - Y1) / (X3 - X1))
                                                If b < a Then
                                                    TBHt(j, u).CooY = 0.0
                                                    TBHt(j, u).HtY = "     --     "
                                                End If
                                            End If
                                        End If
                                        If yLim = 0 Then
                                            If X3 < xJuin And Y3 < yJuin Then
                                                a = Math.Atan((TG(1).Y - yJuin) / (TG(1).X - xJuin))
                                                b = Math.Atan((Y3 - yJuin) / (X3 - xJuin))
                                                If b > a Then
                                                    TBHt(j, u).CooY = 0.0
                                                    TBHt(j, u).HtY = "     --     "
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next j
                        Next u
                    End If
                    ' For backward segments, points right of xJuin at or below yLim are hidden;
                    ' inside the span, the slope test uses the mirrored run X1 - X, so b > a hides
                    ' the point.
                    If X1 > X2 Then
                        For u = 0 To upTBHt
                            For j = 1 To NColHaut
                                If optXYStyleDroit.Checked = True Then
                                    X3 = TBHt(1, u).CooX + CSng(Dltx)
                                    Y3 = TBHt(j, u).CooY + CSng(Dlty)
                                End If
                                If optXYCentre.Checked = True Then
                                    X3 = TBHt(1, u).CooX
                                    Y3 = TBHt(j, u).CooY
                                End If
                                If X3 > xJuin And Y3 <= yLim Then
                                    TBHt(j, u).CooY = 0.0
                                    TBHt(j, u).HtY = "     --     "
                                End If
                                If X3 <= X1 And X3 >= X2 Then
                                    If Y3 > Y1 And Y3 < yLim Then
                                        TBHt(j, u).CooY = 0.0
                                        TBHt(j, u).HtY = "     --     "
                                    End If
                                    If Y3 <= Y1 Then
                                        a = Math.Atan((Y2 - Y1) / (X1 - X2))
                                        b = Math.Atan((Y3 - Y1) / (X1 - X3))
                                        If b > a Then
                                            TBHt(j, u).CooY = 0.0
                                            TBHt(j, u).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            Next j
                        Next u
                    End If
                End If
                ' When xJuin lies right of JuinX, the strip right of JuinX at or above yLim is
                ' hidden, and so is the part right of xJuin below yLim, before the per-segment
                ' tests.
                If xJuin > JuinX Then
                    For u = 0 To upTBHt
                        For j = 1 To NColHaut
                            If optXYStyleDroit.Checked = True Then
                                X3 = TBHt(1, u).CooX + CSng(Dltx)
                                Y3 = TBHt(j, u).CooY + CSng(Dlty)
                            End If
                            If optXYCentre.Checked = True Then
                                X3 = TBHt(1, u).CooX
                                Y3 = TBHt(j, u).CooY
                            End If
                            If X3 > JuinX And Y3 >= yLim Then
                                TBHt(j, u).CooY = 0.0
                                TBHt(j, u).HtY = "     --     "
                            End If
                            If X3 > xJuin And Y3 < yLim Then
                                TBHt(j, u).CooY = 0.0
                                TBHt(j, u).HtY = "     --     "
                            End If
                            If X1 <= X2 Then
                                If X3 >= X1 And X3 <= X2 Then
                                    If Y3 >= yLim Then
                                        If Y3 <= Y2 Then
                                            a = Math.Atan((Y2 - Y1) / (X2 - X1))
                                            b = Math.Atan((Y3 - Y1) / (X3 - X1))
                                            If b < a Then
                                                TBHt(j, u).CooY = 0.0
                                                TBHt(j, u).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            If X1 > X2 Then
                                If X3 <= X1 And X3 >= X2 Then
                                    If Y3 <= Y2 Then
                                        a = Math.Atan((Y2 - Y1) / (X1 - X2))
                                        b = Math.Atan((Y3 - Y1) / (X1 - X3))
                                        If b > a Then
                                            TBHt(j, u).CooY = 0.0
                                            TBHt(j, u).HtY = "     --     "
                                        End If
                                    End If
                                End If
                                If X3 > X2 Then
                                    If Y3 < yLim And Y3 >= Y2 Then
                                        TBHt(j, u).CooY = 0.0
                                        TBHt(j, u).HtY = "     --     "
                                    End If
                                End If
                            End If
                        Next j
                    Next u
                End If
            Next i
        End If
        ' Clean-up per height row, where CooY <> 0 is read as "visible". If index 0 is visible and
        ' a marker follows within the first three points, only the HtY at the first such index is
        ' hidden.
        For j = 1 To NColHaut
            For u = 0 To 2
                If TBHt(j, 0).CooY <> 0.0 And TBHt(j, u + 1).HtY = "     --     " Then
                    TBHt(j, u).HtY = "     --     "
                    Exit For
                End If
            Next u

            ' A single visible point between two markers is hidden; only the first such point in
            ' the row is treated.
            For u = 0 To upTBHt - 2
                If TBHt(j, u).HtY = "     --     " And TBHt(j, u + 1).CooY <> 0.0 Then
                    If TBHt(j, u + 2).HtY = "     --     " Then
                        TBHt(j, u + 1).CooY = 0.0
                        TBHt(j, u + 1).HtY = "     --     "
                        Exit For
                    End If
                End If
            Next u
            ' Among the last few indices, the first visible point that follows a marker gets a
            ' marker in HtY, while its CooY is kept.
            For u = upTBHt - 3 To upTBHt - 1
                If TBHt(j, u).HtY = "     --     " And TBHt(j, u + 1).CooY <> 0.0 Then
                    TBHt(j, u + 1).HtY = "     --     "
                    Exit For
                End If
            Next u
        Next j

        For u = 0 To upTBHt
            For j = 1 To NColHaut
                If optXYStyleDroit.Checked = True Then
                    X3 = TBHt(1, u).CooX + CSng(Dltx)
                    Y3 = TBHt(j, u).CooY + CSng(Dlty)
                End If
                If optXYCentre.Checked = True Then
                    X3 = TBHt(1, u).CooX
                    Y3 = TBHt(j, u).CooY
                End If
                ' Radial cut in the X3/Y3 frame: a point at (30, 40) is 50 from the origin and is
                ' hidden if LimRDec is below 50.
                hy = Math.Sqrt(Math.Abs((X3) ^ 2) + Math.Abs((Y3) ^ 2))
                If hy > LimRDec Then
                    TBHt(j, u).CooY = 0.0
                    TBHt(j, u).HtY = "     --     "
                End If
            Next j
        Next u
    End Sub

    ''' <summary>
    ''' Builds one DHaut marker for each visible TBHt point and moves the TiDHaut label anchors to
    ''' account for the text width.
    ''' </summary>
    Private Sub NORDSudOUEST_HAUTEURdessin_cas6()

#Region "Déclaration des variables"
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim dx As Single
        Dim dx2 As Single
        Dim dx5 As Single
        Dim dxTitre As Single
#End Region
#Region "Initialisation"
        ' Marker diameters are 2, 4 and 5 times uTCx: plain, 5° and 10° azimuths.
        dx = uTCx * 2
        dx2 = uTCx * 4
        dx5 = uTCx * 5
#End Region
#Region "Dessin Calonnes"
        upDHaut = upTBHt
        ' DHaut is indexed by height row and by k = i + 1; since i stops at upTBHt - 1, the last
        ' azimuth gets no marker, and k never goes past upDHaut.
        ReDim DHaut(NColHaut, upDHaut)
        k = 1
#End Region
#Region "Dessin Lignes Méridiennes"
        flag1plage = True
        flag2plages = False
        If optXYStyleDroit.Checked = True Then
            For i = 0 To upTBHt - 1
                For j = 1 To NColHaut
                    If TBHt(j, i).HtY <> "     --     " Then
                        ' X is moved left and Y up by half the diameter, so the marker's box is
                        ' centred on the point.
                        DHaut(j, k).R = dx
                        DHaut(j, k).X = TBHt(1, i).CooX - dx / 2
                        DHaut(j, k).Y = TBHt(j, i).CooY + dx / 2
                        ' The size follows Aa: Aa = 25 leaves 0.5, giving the medium marker, while
                        ' Aa = 30 leaves 0, giving the large one. Aa = 27 keeps the small one, and
                        ' east and west are treated alike.
                        If TBHt(1, i).Aa / 10 - Fix(TBHt(1, i).Aa / 10) = 0.5 Then
                            DHaut(j, k).R = dx2
                            DHaut(j, k).X = TBHt(1, i).CooX - dx2 / 2
                            DHaut(j, k).Y = TBHt(j, i).CooY + dx2 / 2
                        End If
                        If TBHt(1, i).Aa / 10 - Fix(TBHt(1, i).Aa / 10) = 0 Then
                            DHaut(j, k).R = dx5
                            DHaut(j, k).X = TBHt(1, i).CooX - dx5 / 2
                            DHaut(j, k).Y = TBHt(j, i).CooY + dx5 / 2
                        End If
                    End If
                Next j
                ' k advances even when a column has no visible point, which keeps k = i + 1.
                k = k + 1
            Next i
            ' Labels left of 0 are moved left by half the title length times 9 uTCx, and those
            ' right of 0 by 2 uTCx per half character. Example: "+ 30°" has length 5, so a
            ' left-side label moves 22.5 uTCx. Every label is raised by 13 × the mean of uTCx and
            ' uTCy.
            For i = 1 To upTiDHaut
                m = Len(TiDHaut(1, i).Titre)
                dxTitre = m
                If TiDHaut(1, i).X <= 0 Then
                    TiDHaut(1, i).X = TiDHaut(1, i).X - dxTitre / 2 * 9 * uTCx
                End If
                If TiDHaut(1, i).X > 0 Then
                    TiDHaut(1, i).X = TiDHaut(1, i).X - dxTitre / 2 * 2 * uTCx
                End If
                TiDHaut(1, i).Y = TiDHaut(1, i).Y + 13 * (uTCx + uTCy) / 2
            Next i
            ' Second-run labels are moved left by half their length in uTCx and raised by 12 × the
            ' mean unit; unset entries have an empty title, so they only move in Y.
            For i = 1 To upTiDHaut
                m = Len(TiDHaut(2, i).Titre)
                dxTitre = m
                TiDHaut(2, i).X = TiDHaut(2, i).X - dxTitre / 2 * uTCx
                TiDHaut(2, i).Y = TiDHaut(2, i).Y + 12 * (uTCx + uTCy) / 2
            Next i
        End If
        ' Centre mode draws the same markers; the label side is decided on X - Dltx because the
        ' stored X already includes the shift, and right-side labels move only 1 uTCx per half
        ' character.
        If optXYCentre.Checked = True Then
            For i = 0 To upTBHt - 1
                For j = 1 To NColHaut
                    If TBHt(j, i).HtY <> "     --     " Then
                        DHaut(j, k).R = dx
                        DHaut(j, k).X = TBHt(1, i).CooX - dx / 2
                        DHaut(j, k).Y = TBHt(j, i).CooY + dx / 2
                        If TBHt(1, i).Aa / 10 - Fix(TBHt(1, i).Aa / 10) = 0.5 Then
                            DHaut(j, k).R = dx2
                            DHaut(j, k).X = TBHt(1, i).CooX - dx2 / 2
                            DHaut(j, k).Y = TBHt(j, i).CooY + dx2 / 2
                        End If
                        If TBHt(1, i).Aa / 10 - Fix(TBHt(1, i).Aa / 10) = 0 Then
                            DHaut(j, k).R = dx5
                            DHaut(j, k).X = TBHt(1, i).CooX - dx5 / 2
                            DHaut(j, k).Y = TBHt(j, i).CooY + dx5 / 2
                        End If
                    End If
                Next j
                k = k + 1
            Next i
            For i = 1 To upTiDHaut
                m = Len(TiDHaut(1, i).Titre)
                dxTitre = m
                If TiDHaut(1, i).X - Dltx <= 0 Then
                    TiDHaut(1, i).X = TiDHaut(1, i).X - dxTitre / 2 * 9 * uTCx
                End If
                If TiDHaut(1, i).X - Dltx > 0 Then
                    TiDHaut(1, i).X = TiDHaut(1, i).X - dxTitre / 2 * uTCx
                End If
                TiDHaut(1, i).Y = TiDHaut(1, i).Y + 13 * (uTCx + uTCy) / 2
            Next i
            For i = 1 To upTiDHaut
                m = Len(TiDHaut(2, i).Titre)
                dxTitre = m
                TiDHaut(2, i).X = TiDHaut(2, i).X - dxTitre / 2 * uTCx
                TiDHaut(2, i).Y = TiDHaut(2, i).Y + 12 * (uTCx + uTCy) / 2
            Next i
        End If
#End Region
    End Sub
End Class
