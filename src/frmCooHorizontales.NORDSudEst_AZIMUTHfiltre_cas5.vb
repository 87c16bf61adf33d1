' Two form routines work on the azimuth grid TBAzi, in which column b takes its x from row 4 and
' each row c supplies a y. The filter hides grid points by setting CooY to 0 and AziY to the dash
' marker. It hides points on the wrong side of the polylines stored in TA and TG, using
' slope-angle comparisons, and points past fixed limits. It then closes single-row gaps and
' removes points farther than LimRDec from the origin. The drawing routine turns the surviving
' points into DAzi markers of three sizes and positions or clears the column titles in TDAzi. It
' reads the zeroed CooY and the dash marker, so its output reflects the filter only when the
' filter has run first.
Imports System.Math

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every hidden point gets the same pair of writes, CooY = 0 and AziY = "     --     ". Later
    ''' tests treat CooY = 0 or that exact string as hidden, so both writes must stay in step.
    ''' </summary>
    Private Sub NORDSudEst_AZIMUTHfiltre_cas5()
        Dim a As Integer, b As Integer, c As Integer, xA As Single, yA As Single, xB As Single, yB As Single
        Dim PoinA As Single, PoinB As Single, yInversion As Single, tangenteF As Double, tangenteF1 As Double

        ' Each pass of this loop takes the segment from TA(a) to TA(a+1). An entry at (0,0) ends
        ' the polyline early. The index a+1 reaches upTA, so TA needs upTA + 1 entries.
        If upTA <> 0 Then
            For a = 0 To upTA - 1
                xA = TA(a).X : yA = TA(a).Y : xB = TA(a + 1).X : yB = TA(a + 1).Y
                If (xB = 0) And (yB = 0) Then Exit For
                For b = 1 To NColAzi
                    ' In optXYStyleDroit mode both coordinates carry the Dltx/Dlty offset. In
                    ' optXYCentre mode they are used raw. The column x always comes from row 4.
                    If optXYStyleDroit.Checked Then PoinA = TBAzi(b, 4).CooX + CSng(Dltx)
                    If optXYCentre.Checked Then PoinA = TBAzi(b, 4).CooX
                    ' Only columns at or right of xDécembre, and inside the segment's x range, are
                    ' tested against this segment.
                    If PoinA >= xDécembre Then
                        If PoinA >= xA And PoinA <= xB Then
                            For c = 0 To upTBAzi
                                If optXYStyleDroit.Checked Then PoinB = TBAzi(b, c).CooY + CSng(Dlty)
                                If optXYCentre.Checked Then PoinB = TBAzi(b, c).CooY
                                ' For a falling segment, points above yA are hidden. Points
                                ' between yB and yA are compared by angle seen from B. For
                                ' A=(0,10) and B=(10,0), tangenteF is 45°. The point (5,6) gives
                                ' atan(6/5) ≈ 50.2°, which is above the line, so it is hidden.
                                If yA >= yB Then
                                    If PoinB > yA Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                    If PoinB <= yA And PoinB >= yB Then
                                        tangenteF = Atan((yA - yB) / (xB - xA))
                                        ' When PoinA equals xB the Single ratio becomes infinite
                                        ' and Atan returns π/2, so the point is hidden. A 0/0
                                        ' ratio gives NaN, the comparison is false, and the point
                                        ' is kept.
                                        tangenteF1 = Atan((PoinB - yB) / (xB - PoinA))
                                        If tangenteF1 > tangenteF Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                    End If
                                End If
                                ' For a rising segment the angle is measured from A instead.
                                ' Points above the segment line, or above yB, are hidden.
                                If yA < yB Then
                                    If PoinB > yB Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                    If PoinB >= yA And PoinB <= yB Then
                                        tangenteF = Atan((yB - yA) / (xB - xA))
                                        tangenteF1 = Atan((PoinB - yA) / (PoinA - xA))
                                        If tangenteF1 > tangenteF Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                    End If
                                End If
                            Next c
                        End If
                    End If
                Next b
                ' This pass hides points right of DécembreX that lie above DécembreY. When
                ' DécembreY is below minus three times St, it also hides points below DécembreY.
                ' None of its tests use the current segment, so repeating it for each segment
                ' gives the same result as running it once.
                For b = 1 To NColAzi
                    If optXYStyleDroit.Checked Then PoinA = TBAzi(b, 4).CooX + CSng(Dltx)
                    If optXYCentre.Checked Then PoinA = TBAzi(b, 4).CooX
                    If PoinA > DécembreX Then
                        For c = 0 To upTBAzi
                            If optXYStyleDroit.Checked Then PoinB = TBAzi(b, c).CooY + CSng(Dlty)
                            If optXYCentre.Checked Then PoinB = TBAzi(b, c).CooY
                            If PoinB > DécembreY Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                            If DécembreY < -St * 3 And PoinB < DécembreY Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                        Next c
                    End If
                Next b
            Next a
        End If
        ' This loop finds the first TG segment whose x decreases and keeps its starting y as
        ' yInversion. If there is no such segment, or the list ends at (0,0) first, yInversion
        ' stays 0. Later tests read 0 as "no turning point", so a turning point at y = 0 looks the
        ' same as none.
        For a = 0 To upTG - 1
            yInversion = 0
            xA = TG(a).X : yA = TG(a).Y : xB = TG(a + 1).X : yB = TG(a + 1).Y
            If (xB = 0) And (yB = 0) Then Exit For
            If xA > xB Then
                yInversion = TG(a).Y
                Exit For
            End If
        Next a

        If upTG <> 0 Then
            For a = 0 To upTG - 1
                xA = TG(a).X : yA = TG(a).Y : xB = TG(a + 1).X : yB = TG(a + 1).Y
                If (xB = 0) And (yB = 0) Then Exit For
                ' Which block handles the TG polyline depends on how xJuin compares with JuinX.
                ' The two blocks are exclusive.
                If xJuin <= JuinX Then

                    '      11

                    If xA <= xB Then
                        For b = 1 To NColAzi
                            For c = 0 To upTBAzi
                                If optXYStyleDroit.Checked Then
                                    PoinA = TBAzi(b, 4).CooX + CSng(Dltx)
                                    PoinB = TBAzi(b, c).CooY + CSng(Dlty)
                                End If
                                If optXYCentre.Checked Then
                                    PoinA = TBAzi(b, 4).CooX
                                    PoinB = TBAzi(b, c).CooY
                                End If

                                '                12
                                If PoinA >= 0 Then
                                    If PoinA >= xA And PoinA <= xB Then
                                        If yInversion = 0 Then
                                            If PoinB < yB Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                        End If
                                        If yInversion <> 0 Then
                                            If PoinB < yB And PoinB >= yInversion Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                        End If
                                        If PoinB <= yA And PoinB >= yB Then
                                            tangenteF = Atan((yA - yB) / (xB - xA))
                                            tangenteF1 = Atan((yA - PoinB) / (PoinA - xA))
                                            If tangenteF1 > tangenteF Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                        End If
                                    End If
                                    ' When flagMéridional is set, everything right of JuinX and
                                    ' below JuinY is hidden outright.
                                    If PoinA > JuinX And flagMéridional Then
                                        If PoinB < JuinY Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                    End If
                                    If yInversion = 0 Then
                                        If PoinA > JuinX And PoinB < JuinY Then
                                            ' The reference slope runs from TG(upTG - 2) to
                                            ' (JuinX, JuinY), so this line needs upTG ≥ 2. Points
                                            ' right of JuinX that lie below that extended line are
                                            ' hidden.
                                            tangenteF = Atan((TG(upTG - 2).Y - JuinY) / (JuinX - TG(upTG - 2).X))
                                            tangenteF1 = Atan((JuinY - PoinB) / (PoinA - JuinX))
                                            If tangenteF1 > tangenteF Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                        End If
                                    End If
                                    ' When JuinY is at or below DécembreY, points below JuinY are
                                    ' hidden if they are left of JuinX plus one seventeenth of St.
                                    If JuinY <= DécembreY Then
                                        If PoinA < JuinX + St / 17 And PoinB < JuinY Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                    End If
                                End If
                                ' Left-half points use the same falling-segment test as the right
                                ' half. Rising segments hide points below yA and points under the
                                ' line. With A=(-10,0) and B=(0,10), the point (-5,2) gives
                                ' atan(2/5) ≈ 21.8°, which is less than 45°, so it is hidden.
                                If PoinA < 0 Then
                                    If yA > yB Then
                                        If PoinA >= xA And PoinA <= xB Then
                                            If yInversion = 0 Then
                                                If PoinB < yB Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                            End If
                                            If yInversion <> 0 Then
                                                If PoinB < yB And PoinB >= yInversion Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                            End If
                                            If PoinB <= yA And PoinB >= yB Then
                                                tangenteF = Atan((yA - yB) / (xB - xA))
                                                tangenteF1 = Atan((yA - PoinB) / (PoinA - xA))
                                                If tangenteF1 > tangenteF Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                    If yA <= yB Then
                                        If PoinA >= xA And PoinA <= xB Then
                                            If PoinB < yA Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                            If PoinB >= yA And PoinB <= yB Then
                                                tangenteF = Atan((yB - yA) / (xB - xA))
                                                tangenteF1 = Atan((PoinB - yA) / (PoinA - xA))
                                                If tangenteF1 < tangenteF Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                    ' Any left-half point left of xJuin and below yJuin is hidden,
                                    ' whatever the segment.
                                    If PoinA < xJuin And PoinB < yJuin Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                End If
                            Next c
                        Next b
                    End If

                    '      1

                    If xA > xB Then
                        ' For a segment running leftward, the x range is taken from xB to xA.
                        ' Between yA and yInversion, points are hidden outright. At or below yA, a
                        ' point is hidden when its angle from A is smaller than the segment's.
                        ' With A=(10,10) and B=(0,0), the point (5,8) gives atan(2/5) ≈ 21.8°,
                        ' which is less than 45°, so it is hidden.
                        For b = 1 To NColAzi
                            For c = 0 To upTBAzi
                                If optXYStyleDroit.Checked Then
                                    PoinA = TBAzi(b, 4).CooX + CSng(Dltx)
                                    PoinB = TBAzi(b, c).CooY + CSng(Dlty)
                                End If
                                If optXYCentre.Checked Then
                                    PoinA = TBAzi(b, 4).CooX
                                    PoinB = TBAzi(b, c).CooY
                                End If
                                If PoinA <= xA And PoinA >= xB Then
                                    If PoinB > yA And PoinB < yInversion Then TBAzi(b, c).CooY = 0 :  TBAzi(b, c).AziY = "     --     "
                                    If PoinB <= yA Then
                                        tangenteF = Atan((yA - yB) / (xA - xB))
                                        tangenteF1 = Atan((yA - PoinB) / (xA - PoinA))
                                        If tangenteF1 < tangenteF Then TBAzi(b, c).CooY = 0 :  TBAzi(b, c).AziY = "     --     "
                                    End If
                                End If
                                ' Left of JuinX, rows at or below yInversion and rows below JuinY
                                ' are cleared for every leftward segment.
                                If PoinB <= yInversion And PoinA < JuinX Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                If PoinA < JuinX And PoinB < JuinY Then TBAzi(b, c).CooY = 0 :  TBAzi(b, c).AziY = "     --     "
                            Next c
                        Next b
                    End If
                End If

                ' In this case every point left of xJuin at or above yInversion is hidden first.
                ' With yInversion left at 0, that covers every point with PoinB ≥ 0.
                If xJuin > JuinX Then

                    '     10

                    For b = 1 To NColAzi
                        For c = 0 To upTBAzi
                            If optXYStyleDroit.Checked Then
                                PoinA = TBAzi(b, 4).CooX + CSng(Dltx)
                                PoinB = TBAzi(b, c).CooY + CSng(Dlty)
                            End If
                            If optXYCentre.Checked Then
                                PoinA = TBAzi(b, 4).CooX
                                PoinB = TBAzi(b, c).CooY
                            End If
                            If PoinA < xJuin And PoinB >= yInversion Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                            If xA <= xB Then
                                If PoinA >= xA And PoinA <= xB Then
                                    If PoinB < yB And PoinB >= yInversion Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                    If PoinB <= yA And PoinB >= yB Then
                                        tangenteF = Atan((yA - yB) / (xB - xA))
                                        tangenteF1 = Atan((yA - PoinB) / (PoinA - xA))
                                        If tangenteF1 > tangenteF Then TBAzi(b, c).CooY = 0 :  TBAzi(b, c).AziY = "     --     "
                                    End If
                                End If
                            End If
                            ' Leftward segments here hide points above the line, and points
                            ' between yB and yInversion left of xB. Left of JuinX, they also hide
                            ' points at or below yInversion.
                            If xA > xB Then
                                If PoinA <= xA And PoinA >= xB Then
                                    If PoinB <= yA Then
                                        tangenteF = Atan((yA - yB) / (xA - xB))
                                        tangenteF1 = Atan((yA - PoinB) / (xA - PoinA))
                                        If tangenteF1 < tangenteF Then TBAzi(b, c).CooY = 0 :  TBAzi(b, c).AziY = "     --     "
                                    End If
                                End If
                                If PoinA < xB Then
                                    If PoinB < yInversion And PoinB >= yB Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                                End If
                                If PoinA <= JuinX And PoinB <= yInversion Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
                            End If
                        Next c
                    Next b
                End If
            Next a
        End If

        ' At the first row c+1 (checking rows 1 to 3) that is hidden, row c gets only the dash
        ' text, as long as row 0 still has a y. Its CooY is kept. For example, with rows 0 and 1
        ' visible and row 2 hidden, row 1 is dashed.
        For b = 1 To NColAzi
            For c = 0 To 2
                If (TBAzi(b, 0).CooY <> 0) And (TBAzi(b, c + 1).AziY = "     --     ") Then
                    TBAzi(b, c).AziY = "     --     "
                    Exit For
                End If
            Next c
            ' A visible row with a dashed row on each side is fully hidden. For example, rows 4
            ' and 6 dashed with row 5 visible makes row 5 hidden. The test reads AziY, so rows
            ' dashed only by the pass above count. Only the first such row per column is changed.
            For c = 0 To upTBAzi - 2
                If (TBAzi(b, c).AziY = "     --     ") And (TBAzi(b, c + 1).CooY <> 0) Then
                    If TBAzi(b, c + 2).AziY = "     --     " Then
                        TBAzi(b, c + 1).CooY = 0 : TBAzi(b, c + 1).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next c
        Next b

        ' Points farther than LimRDec from the origin are hidden, measured on offset coordinates
        ' in optXYStyleDroit mode. For example, (30,40) is at distance 50.
        For c = 0 To upTBAzi
            For b = 1 To NColAzi
                If optXYStyleDroit.Checked Then
                    PoinA = TBAzi(b, 4).CooX + CSng(Dltx)
                    PoinB = TBAzi(b, c).CooY + CSng(Dlty)
                End If
                If optXYCentre.Checked Then
                    PoinA = TBAzi(b, 4).CooX
                    PoinB = TBAzi(b, c).CooY
                End If
                Dim Redres As Double = Sqrt(Abs((PoinA ^ 2)) + Abs((PoinB ^ 2)))
                If Redres > LimRDec Then TBAzi(b, c).CooY = 0 : TBAzi(b, c).AziY = "     --     "
            Next b
        Next c

    End Sub

    ''' <summary>
    ''' DAzi is rebuilt from the filtered TBAzi. Marker size follows the azimuth step, and hidden
    ''' rows are pushed out of view. Titles are then placed above each column's first visible row,
    ''' and titles of empty columns are cleared.
    ''' </summary>
    Private Sub NORDSudEst_AZIMUTHdessin_cas5()

        Dim a As Integer, b As Integer, c As Integer, d As Integer, x As Single, som As Single, longTitre As Integer
        Dim R0 As Single, R1 As Single, R2 As Single

        ' These are the three marker diameters, 2, 4 and 5 times uTCx, chosen per row below.
        R0 = uTCx * 2
        R1 = uTCx * 4
        R2 = uTCx * 5

        upDAzi = upTBAzi
        ' ReDim without Preserve discards any earlier markers. d counts marker rows from 1, so
        ' TBAzi row a becomes DAzi row a - 2.
        ReDim DAzi(NColAzi, upDAzi)
        d = 1

        If optXYStyleDroit.Checked Then
            For a = 3 To upDAzi                      ' " 3 " à partir de la 3ème ligne du tableau
                For b = 1 To NColAzi                 'remplissage des éléments 'Diamètre = R0, abscisse coord X, ordoné coord Y'
                    DAzi(b, d).R = R0
                    ' X and Y are shifted by half the diameter from the grid point. The same shift
                    ' is redone whenever the size changes.
                    DAzi(b, d).X = TBAzi(b, 4).CooX - R0 / 2
                    DAzi(b, d).Y = TBAzi(b, a).CooY + R0 / 2
                    ' A hidden row keeps its marker but has X moved to minus three times
                    ' LargeurTable.
                    If TBAzi(b, a).CooY = 0 Or TBAzi(b, a).CooY = 0 Then DAzi(b, d).X = -(LargeurTable * 3)
                    ' The size depends on column 1's Aa three rows earlier. Aa = 15 gives 1.5 - 1
                    ' = 0.5, so R1 is used. Aa = 20 gives 0, so R2 is used. Aa = 12 gives 0.2, so
                    ' R0 is kept.
                    If TBAzi(1, a - 3).Aa / 10 - Truncate(TBAzi(1, a - 3).Aa / 10) = 0.5 Then ' "0.5" = intervalle de 5°
                        DAzi(b, d).R = R1                                                       'Medium = R1 (2ème taille)
                        DAzi(b, d).X = TBAzi(b, 4).CooX - R1 / 2
                        DAzi(b, d).Y = TBAzi(b, a).CooY + R1 / 2
                        If TBAzi(b, a).CooY = 0 Then DAzi(b, d).X = -(LargeurTable * 3)
                        ' Y is moved off as well only when both row 4 and this row are zeroed.
                        If TBAzi(b, 4).CooY = 0 And TBAzi(b, a).CooY = 0 Then DAzi(b, d).Y = -(HauteurTable * 3)
                    End If                                                                      '{note : "0.5" et "0" est valable si on a un pas de 10° (=TBAzi(1, a - 3).Aa = Int)
                    If TBAzi(1, a - 3).Aa / 10 - Truncate(TBAzi(1, a - 3).Aa / 10) = 0 Then 'et si on a une latitude > 79.0 ou si on fait des tests sur pas de 5°=(0.5..1.5)}
                        DAzi(b, d).R = R2
                        DAzi(b, d).X = TBAzi(b, 4).CooX - R2 / 2
                        DAzi(b, d).Y = TBAzi(b, a).CooY + R2 / 2
                        ' For the largest size, X is moved only when a > 3. The first drawn row
                        ' keeps its X even when hidden.
                        If TBAzi(b, a).CooY = 0 And a > 3 Then DAzi(b, d).X = -(LargeurTable * 3)
                        If TBAzi(b, 4).CooY = 0 And TBAzi(b, a).CooY = 0 Then DAzi(b, d).Y = -(HauteurTable * 3)
                    End If
                Next b
                d = d + 1
            Next a

            ' Each title is centred on its column by subtracting half its length times 3·uTCx. It
            ' sits 20·uTCy above the first visible row from row 3. Len of a title set to Nothing
            ' is 0.
            For b = 1 To NColAzi                    'on va placer l'abscisse pour ensuite centrer les titres (à partir de la 3ème ligne) par rapport à l'accotement
                For c = 3 To upDAzi
                    If TBAzi(b, c).CooY <> 0 Then        'à partir de la première ligne dessinée
                        longTitre = Len(TDAzi(b, 1).Titre)
                        x = longTitre
                        TDAzi(b, 1).pAzX = TBAzi(b, 4).CooX - x / 2 * 3 * uTCx
                        TDAzi(b, 1).pAzY = TBAzi(b, c).CooY + 20 * uTCy
                        Exit For
                    End If
                Next c
            Next b

            Dim KeepTitre As String
            ' Column 1's title is saved before the clearing loop so it can be restored below.
            KeepTitre = TDAzi(1, 1).Titre
            ' A column whose y values from row 3 sum to zero loses its title and position. Values
            ' that cancel out count as empty too.
            For b = 1 To NColAzi
                som = 0
                For c = 3 To upDAzi
                    som = som + TBAzi(b, c).CooY       'on prend toutes les colonnes (NColAzi)
                Next c
                If som = 0 Then                        'si la somme de chaque point d'azimut est = 0,
                    TDAzi(b, 1).Titre = Nothing        'on efface toutes les colonnes vides, c'est à dire avec somme = 0
                    TDAzi(b, 1).pAzX = 0
                    TDAzi(b, 1).pAzY = 0
                End If
            Next b
            ' Above this latitude, column 1's title is restored when its row 3 is hidden. It is
            ' placed at y = 20·uTCy instead of above a row.
            If Latitude > 15 * JP_DDR Then
                If TBAzi(1, 3).CooY = 0 And TDAzi(1, 1).Titre = Nothing Then
                    longTitre = Len(KeepTitre)
                    x = longTitre
                    TDAzi(1, 1).Titre = KeepTitre
                    TDAzi(1, 1).pAzX = TBAzi(1, 4).CooX - x / 2 * 3 * uTCx
                    TDAzi(1, 1).pAzY = 0 + 20 * uTCy
                End If
            End If

        End If

        ' Centre mode marks a row as hidden by the dash text rather than by CooY = 0, so rows
        ' dashed only by the gap pass also move off. It moves Y away when row 4 is at or below
        ' yDécembre and this row is zeroed. Titles are spaced with 4·uTCx, and no title is
        ' restored.
        If optXYCentre.Checked Then
            For a = 3 To upDAzi                      ' " 3 " à partir de la 3ème ligne du tableau
                For b = 1 To NColAzi                 'remplissage des éléments 'Diamètre = R0, abscisse coord X, ordoné coord Y'
                    DAzi(b, d).R = R0
                    DAzi(b, d).X = TBAzi(b, 4).CooX - R0 / 2
                    DAzi(b, d).Y = TBAzi(b, a).CooY + R0 / 2
                    If TBAzi(b, a).AziY = "     --     " Then DAzi(b, d).X = -(LargeurTable * 3)
                    If TBAzi(b, 4).CooY <= yDécembre And TBAzi(b, a).CooY = 0 Then DAzi(b, d).Y = -(HauteurTable * 3)
                    If TBAzi(1, a - 3).Aa / 10 - Truncate(TBAzi(1, a - 3).Aa / 10) = 0.5 Then ' "0.5" = intervalle de 5°
                        DAzi(b, d).R = R1                                                       'Medium = R1 (2ème taille)
                        DAzi(b, d).X = TBAzi(b, 4).CooX - R1 / 2
                        DAzi(b, d).Y = TBAzi(b, a).CooY + R1 / 2
                        If TBAzi(b, a).AziY = "     --     " Then DAzi(b, d).X = -(LargeurTable * 3)
                        If TBAzi(b, 4).CooY <= yDécembre And TBAzi(b, a).CooY = 0 Then DAzi(b, d).Y = -(HauteurTable * 3)
                    End If                                                                      '{note : "0.5" et "0" est valable si on a un pas de 10° (=TBAzi(1, a - 3).Aa = Int)
                    If TBAzi(1, a - 3).Aa / 10 - Truncate(TBAzi(1, a - 3).Aa / 10) = 0 Then 'et si on a une latitude > 79.0 ou si on fait des tests sur pas de 5°=(0.5..1.5)}
                        DAzi(b, d).R = R2
                        DAzi(b, d).X = TBAzi(b, 4).CooX - R2 / 2
                        DAzi(b, d).Y = TBAzi(b, a).CooY + R2 / 2
                        If TBAzi(b, a).AziY = "     --     " Then DAzi(b, d).X = -(LargeurTable * 3)
                        If TBAzi(b, 4).CooY <= yDécembre And TBAzi(b, a).CooY = 0 Then DAzi(b, d).Y = -(HauteurTable * 3)
                    End If
                Next b
                d = d + 1
            Next a
            For b = 1 To NColAzi                    'on va placer l'abscisse pour ensuite centrer les titres (à partir de la 3ème ligne) par rapport à l'accotement
                For c = 3 To upDAzi
                    If TBAzi(b, c).CooY <> 0 Then        'à partir de la première ligne dessinée
                        longTitre = Len(TDAzi(b, 1).Titre)
                        x = longTitre
                        TDAzi(b, 1).pAzX = TBAzi(b, 4).CooX - x / 2 * 4 * uTCx
                        TDAzi(b, 1).pAzY = TBAzi(b, c).CooY + 20 * uTCy
                        Exit For
                    End If
                Next c
            Next b
            For b = 1 To NColAzi
                som = 0
                For c = 3 To upDAzi
                    som = som + TBAzi(b, c).CooY
                Next c
                If som = 0 Then                        'si la somme de chaque point d'azimut est = 0,
                    TDAzi(b, 1).Titre = Nothing        'on efface toutes les colonnes vides, c'est à dire avec somme = 0
                    TDAzi(b, 1).pAzX = 0
                    TDAzi(b, 1).pAzY = 0
                End If
            Next b
        End If

        ' flagCHAzi records that the azimuth markers exist. flagAzimutHauteur is raised only when
        ' flagCHHauteur is already set.
        flagCHAzi = True
        If flagCHHauteur Then flagAzimutHauteur = True

    End Sub

End Class
