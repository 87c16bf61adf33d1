' Builds the height table TBHt, in which each column is one whole degree of azimuth and each row
' one 10° step of height, then hides the cells that fall outside the table or outside the curves.
' NORDmatin_2Plages_HAUTEUR_cas9 fills row 1 with the azimuth data of the first range, leaves a
' separator column, and fills the second range counting down. It then computes Y for every height
' row and blanks the cells that pass the table edges. Next it calls
' NORDmatin_2Plages_HAUTEURfiltre_cas9, which writes CooY 0 and the '--' marker into the same
' shared TBHt for cells outside the TA, TG and TG2 polylines or beyond LimRDec. Only after that
' does it choose label positions in TiDHaut from the surviving cells and call GrilleHauteur and
' the drawing routine, so the filter has to run before the labels are picked.
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

#Disable Warning BC42105 ' Function 'xxx' s'achève sans retourner de valeur
#Disable Warning BC42105 ' Function 'xxx' s'achève sans retourner de valeur

    ''' <summary>
    ''' Column layout that later code relies on: columns 1..Ecart+1 hold the first range from RgEst
    ''' upward, column Ecart+2 is the '***' separator, and columns Ecart+3..upTBHt hold the second
    ''' range. Row 1 carries the azimuth data (Azi, Aa, Coté, CooX, HtX) for every column, and rows
    ''' 1..NColHaut carry CooY/HtY for heights 0°, 10°, 20° and so on. A cell counts as hidden when
    ''' HtY is the '--' marker, and the label code compares against that exact string, so its
    ''' spacing must not change.
    ''' </summary>
    Private Sub NORDmatin_2Plages_HAUTEUR_cas9()

        Dim A, B, AA, BB, RgOuest, a2, RgOuest2, RgEst As Int32
        Dim Ecart As Int32
        Dim Titre As String
        Dim Titre2 As String
        Dim Cx As Double
        Dim Cy As Double
        Dim Azgauche(), Azdroit(), Azgauche2() As Double

        Dim TitreA As String
        Dim B1, B2 As Int32
        Dim flag As Boolean
        Dim C1, C2 As Int32
        Dim flagG As Boolean

        Titre2 = "Ht. = "
        Titre = "°"
        ' CInt rounds to the nearest integer with halves going to even, so 100.5 becomes 100 and
        ' 101.5 becomes 102; every column step below is then one whole degree.
        RgEst = CInt(azD)
        RgOuest = CInt(azG)

        RgOuest2 = CInt(azD2)
        a2 = CInt(azG2)

        ' One row per 10° of height, starting at 0°: LHtMax 65 gives Fix(6.5) + 1 = 7 rows, for 0°
        ' through 60°.
        NColHaut = CInt(Fix(LHtMax / 10)) + 1

        ' The column count is the width of both ranges plus 4 for the separator and spare columns;
        ' e.g. RgOuest 250, RgEst 100, RgOuest2 300 and a2 280 give 150 + 20 + 4 = 174. When the
        ' second range is reversed, the next line drops it so a negative width cannot shrink the
        ' array.
        upTBHt = CInt(Math.Truncate(CDec(RgOuest - RgEst)) + CDec(RgOuest2 - a2)) + 4
        If (RgOuest2 - a2) < 0 Then
            upTBHt = CInt(Math.Truncate(CDec(RgOuest - RgEst))) + 4
        End If

        ' ReDim without Preserve drops the previous table, so each call rebuilds it from scratch;
        ' the first index runs up to NColHaut + 1.
        ReDim TBHt(NColHaut + 1, upTBHt)

        For A = 1 To NColHaut

            ' The height headers are stored in row 1, one per column 1..NColHaut: column A gets
            ' 'Ht. = ' followed by (A - 1) * 10 and '°'.
            TBHt(1, A).Hteur = Titre2 & (A - 1) * 10 & Titre
        Next

Serie1:  'pts de l'axe
        ' Ecart is the width of the first range in degrees; it puts the last first-range column at
        ' Ecart + 1 and the separator at Ecart + 2.
        Ecart = RgOuest - RgEst

        Angle = RgEst

        Dim Angle1 As Double
        ' Column A holds azimuth RgEst + A - 1 because Angle is advanced at the bottom of the
        ' loop. A zero azimuth ends the range early, which shortens it and moves where the second
        ' range starts.
        For A = 1 To Ecart + 1

            If Angle = 0 Then Exit For

            Titre = "° Est"
            Angle1 = Angle
            ' 180 is labelled Nord, and values above it are labelled Ouest as their distance from
            ' 360, so 200 becomes '160° Ouest'; values below 180 keep their own number with Est.
            If Angle = 180 Then
                Titre = "° Nord"
                Angle1 = Angle
            End If

            If Angle > 180 Then
                Titre = "° Ouest"
                Angle1 = 360 - Angle
            End If

            ' Aa keeps the raw azimuth number, while Azi carries only the display text.
            TBHt(1, A).Azi = Angle1 & Titre
            TBHt(1, A).Aa = Angle

            ' JP_DDR is π/180, so Angle is in degrees while Déclinaison is
            ' subtracted in radians. Example: Angle 180 with Déclinaison 0 gives X about 0 and
            ' Coté = Sd.
            Cx = -(Math.Tan(Angle * JP_DDR - Déclinaison) * Sd) 'x
            TBHt(1, A).Coté = -(Sd / Math.Cos(Angle * JP_DDR - Déclinaison)) 'cote

            'OPTION BOUTON Centre TABLE / Style Droit
            If flagXYStyleDroit Then Cx = Cx
            ' In centre mode X is shifted by Dltx before it is stored, so the stored CooX is
            ' already in the centred frame; in straight-style mode it stays raw and the filter
            ' adds Dltx itself.
            If optXYCentre.Checked Then Cx = Cx + Dltx
            TBHt(1, A).CooX = Cx
            TBHt(1, A).HtX = Format$(Cx, "#0.0000")

            'optXYStyleDroit
            If optXYStyleDroit.Checked Then
                'deboucheH
                If TBHt(1, A).CooX > DistBD Then
                    ' A column whose X lies past the right limit DistBD is emptied in row 1:
                    ' numeric fields become 0 and Azi becomes Nothing. Serie0 later tests that
                    ' Nothing to hide every height in the column.
                    TBHt(1, A).Azi = Nothing
                    TBHt(1, A).Aa = Nothing
                    TBHt(1, A).Coté = Nothing
                    TBHt(1, A).CooX = Nothing
                    TBHt(1, A).HtX = "     --     "
                End If
            End If

            'optXYCentre
            If optXYCentre.Checked Then
                'deboucheH
                If TBHt(1, A).CooX >= (DistBD + Dltx) Then
                    ' The centre-mode limit uses >= and adds Dltx because CooX was already shifted
                    ' above.
                    TBHt(1, A).Azi = Nothing
                    TBHt(1, A).Aa = Nothing
                    TBHt(1, A).Coté = Nothing
                    TBHt(1, A).CooX = Nothing
                    TBHt(1, A).HtX = "     --     "
                End If
            End If

            ' Advancing after the body means column A + 1 gets RgEst + A; when the loop ends
            ' normally, A is Ecart + 2, which leaves that column free for the separator.
            Angle = RgEst + A
        Next
Serie2: 'pts du secteur S-S

        ' Starting at A + 1 skips column A, the separator. A second range with both bounds 0 is
        ' treated as absent, and its columns are left untouched.
        For B = A + 1 To upTBHt

            If RgOuest2 = 0 And a2 = 0 Then Exit For

            Titre = "° Ouest"

            Angle = RgOuest2

            ' The label shows the raw azimuth with Ouest, unlike the first range, which converts
            ' values above 180; the geometry below uses 360 - Angle instead.
            TBHt(1, B).Azi = Angle & Titre
            TBHt(1, B).Aa = Angle

            ' Uses 360 - Angle, so an azimuth of 300 is evaluated as 60 in the same tangent and
            ' cosine formulas as the first range.
            Cx = -(Math.Tan((360 - Angle) * JP_DDR - Déclinaison) * Sd) 'x
            TBHt(1, B).Coté = -(Sd / Math.Cos((360 - Angle) * JP_DDR - Déclinaison)) ' cote

            'OPTION BOUTON Centre TABLE / Style Droit
            If flagXYStyleDroit Then Cx = Cx
            If optXYCentre.Checked Then Cx = Cx + Dltx
            TBHt(1, B).CooX = Cx
            TBHt(1, B).HtX = Format$(Cx, "#0.0000")

            'optXYStyleDroit
            If optXYStyleDroit.Checked Then
                'deboucheH
                If TBHt(1, B).CooX < -DistBG Then
                    ' Here the column is dropped when X is left of -DistBG (at or left of -DistBG
                    ' + Dltx in centre mode), the left-edge counterpart of the first-range test.
                    TBHt(1, B).Azi = Nothing
                    TBHt(1, B).Aa = Nothing
                    TBHt(1, B).Coté = Nothing
                    TBHt(1, B).CooX = Nothing
                    TBHt(1, B).HtX = "     --     "
                End If
            End If

            'optXYCentre
            If optXYCentre.Checked Then
                'deboucheH
                If TBHt(1, B).CooX <= (-DistBG + Dltx) Then
                    TBHt(1, B).Azi = Nothing
                    TBHt(1, B).Aa = Nothing
                    TBHt(1, B).Coté = Nothing
                    TBHt(1, B).CooX = Nothing
                    TBHt(1, B).HtX = "     --     "
                End If
            End If

            ' The second range runs downward one degree per column from RgOuest2 until upTBHt is
            ' reached.
            RgOuest2 = RgOuest2 - 1
        Next

Serie0: 'angle plafond
        ' LimiteHt is the usable depth below the origin; any Y more negative than -LimiteHt is off
        ' the table.
        LimiteHt = HauteurTable - DistBH

        Dim C As Int32
        Dim H1 As Single
        Dim H2 As Single
        Dim Cy1 As Double

        ' C tracks the height step of row AA, that is AA - 1, so row 1 is 0° and gives Y = 0
        ' before any Dlty shift.
        C = 0
        For AA = 1 To NColHaut
            For BB = 1 To Ecart + 1
                ' Y is the column's Coté times -tan(height). With Coté = Sd = 100 at 30°, Y = 100
                ' × -0.577 ≈ -57.74; if LimiteHt is 50, that value is below -50 and the deboucheV
                ' test hides the cell.
                Cy1 = TBHt(1, BB).Coté * -Math.Tan(C * 10 * JP_DDR)   ' cote

                If optXYCentre.Checked Then Cy1 = Cy1 - Dlty
                TBHt(AA, BB).CooY = Cy1
                ' Lim accumulates every computed Y, including values that are hidden later.
                Lim = Lim + Cy1

                TBHt(AA, BB).HtY = Format$(Cy1, "#0.0000")

                'calcul d'optialisation
                If TBHt(1, BB).Azi = Nothing Then
                    ' A column emptied by the X limits has Azi Nothing in row 1, so every height
                    ' in it is shown as '--', while its CooY keeps the computed value.
                    TBHt(AA, BB).HtY = "     --     "
                End If

                'deboucheV
                If Cy1 < -LimiteHt Then
                    ' Only this test clears CooY together with the marker; cells hidden for X keep
                    ' their CooY.
                    TBHt(AA, BB).CooY = Nothing
                    TBHt(AA, BB).HtY = "     --     "
                End If 'fin deboucheV
            Next

            ' After the inner loop BB equals Ecart + 2, so this marks the separator column in each
            ' row.
            TBHt(AA, BB).Azi = "   ***   "
            TBHt(AA, BB).HtX = "   ***   "
            TBHt(AA, BB).HtY = "   ***   "

            'calcul d'optimalisation
            For BB = BB + 1 To upTBHt
                ' Same Y rule as the first range, applied from the column after the separator
                ' onward.
                Cy1 = TBHt(1, BB).Coté * -Math.Tan(C * 10 * JP_DDR)   ' cote

                If optXYCentre.Checked Then Cy1 = Cy1 - Dlty
                TBHt(AA, BB).CooY = Cy1
                Lim = Lim + Cy1

                TBHt(AA, BB).HtY = Format$(Cy1, "#0.0000")

                'calcul d'optialisation
                If TBHt(1, BB).Azi = Nothing Then
                    TBHt(AA, BB).HtY = "     --     "
                End If

                'deboucheV
                If Cy1 < -LimiteHt Then
                    TBHt(AA, BB).CooY = Nothing
                    TBHt(AA, BB).HtY = "     --     "
                End If 'fin deboucheV
            Next
            C = C + 1
        Next

        ' When azGbis is past azD, the row-1 cells from column CInt(azGbis - azD) + 1 to the end
        ' of the first range are marked '--'; e.g. azD 100 and azGbis 130 mark columns 31 to Ecart
        ' + 1. Only row 1 is touched.
        If azD < azGbis Then
            For BB = (CInt(azGbis - azD) + 1) To Ecart + 1
                TBHt(1, BB).HtY = "     --     "
            Next
        End If

        ' The filter must run here: it rewrites CooY and HtY of cells outside the curves, and the
        ' label search below picks positions only among cells not marked '--'.
        NORDmatin_2Plages_HAUTEURfiltre_cas9()

        '=================
        ' Vers haut table
        '=================

        If FlagCourbeInverse = False Then
            ' One slot per height row. Index 1 holds first-range labels, index 2 the second label
            ' of an inverted curve, and index 3 the second-range labels.
            upTiDHaut = NColHaut
            ReDim TiDHaut(3, upTiDHaut)

            ' Rows start at 2 because row 1 is height 0°. B1 and B2 become the first and last
            ' visible columns of the first range in that row, scanning from column 0.
            For AA = 2 To NColHaut
                B1 = 0 : B2 = 0
                For BB = 0 To Ecart + 1
                    If TBHt(AA, BB).HtY <> "     --     " Then
                        B1 = BB
                        Exit For
                    End If
                Next
                For BB = Ecart + 1 To 0 Step -1
                    If TBHt(AA, BB).HtY <> "     --     " Then
                        B2 = BB
                        Exit For
                    End If
                Next
                ' Equal bounds (a single visible cell, or none, which leaves both at 0) stop the
                ' labelling for this row and every higher row.
                If B1 = B2 Then Exit For
                ' Places the label a third of the span left of the middle: B1 10 and B2 70 give 40
                ' - 20 = 20.
                BB = CInt(((B2 + B1) / 2) - ((B2 - B1) / 3))
                TiDHaut(1, AA).Titre = "+ " & (AA - 1) * 10 & "°"
                TiDHaut(1, AA).X = TBHt(1, BB).CooX
                Cy1 = TBHt(AA, BB).CooY
                ' A CooY of 0 is what the filter writes for hidden cells, so a label landing on
                ' one loses its title.
                If Cy1 = 0 Then TiDHaut(1, AA).Titre = Nothing
                ' Y values below -LimiteHt are doubled, which moves the label twice as far down.
                If Cy1 < -LimiteHt Then Cy1 = Cy1 * 2
                TiDHaut(1, AA).Y = Cy1
            Next

            ' For the second range, B1 is the last visible column scanning down to Ecart + 2, and
            ' B2 is the first visible column from Ecart + 3 up. B1 and B2 are not reset here, so a
            ' row with no visible cell keeps the bounds found before.
            For AA = 2 To NColHaut
                For BB = upTBHt To Ecart + 2 Step -1
                    If TBHt(AA, BB).HtY <> "     --     " Then
                        B1 = BB
                        Exit For
                    End If
                Next
                For BB = Ecart + 3 To upTBHt
                    If TBHt(AA, BB).HtY <> "     --     " Then
                        B2 = BB
                        Exit For
                    End If
                Next
                If B1 = B2 Then Exit For
                ' Here the label sits a third of the span right of the middle: B2 155 and B1 170
                ' give 162.5 + 5 = 167.5, which CInt rounds to the even 168.
                BB = CInt(((B2 + B1) / 2) + ((B1 - B2) / 3))
                TiDHaut(3, AA).Titre = "+ " & (AA - 1) * 10 & "°"
                TiDHaut(3, AA).X = TBHt(1, BB).CooX
                Cy1 = TBHt(AA, BB).CooY
                If Cy1 = 0 Then TiDHaut(3, AA).Titre = Nothing
                If Cy1 < -LimiteHt Then Cy1 = Cy1 * 2
                TiDHaut(3, AA).Y = Cy1
            Next
        End If

        '====================
        'Courbe d'INVERSION
        '====================

        If FlagCourbeInverse Then
            upTiDHaut = NColHaut
            ReDim TiDHaut(3, upTiDHaut)


            ' For an inverted curve, a row can show two separate visible runs in the first range.
            ' This loop finds the first run: B1 at its first visible column and B2 at the column
            ' before the next '--'. C keeps the column after the run so the backward scan stops
            ' there.
            For AA = 2 To NColHaut
                For BB = 0 To Ecart + 1
                    If flag = False Then

                        If TBHt(AA, BB).HtY <> "     --     " Then
                            B1 = BB
                            ' Bumping the loop variable lets the end check look at the cell after
                            ' B1 in the same pass, so a one-cell run ends at once with B2 = B1;
                            ' the Next then steps past that cell.
                            BB = BB + 1
                            flag = True
                        End If
                    End If
                    If flag = True Then
                        If TBHt(AA, BB).HtY = "     --     " And TBHt(AA, BB - 1).HtY <> "     --     " Then
                            B2 = BB - 1
                            flag = False
                            C = BB
                            Exit For
                        End If
                    End If
                Next
                ' A run still open at the end of the range closes at Ecart + 1, and C = Ecart + 2
                ' leaves the backward scan no columns to visit.
                If flag = True Then
                    B2 = Ecart + 1
                    flag = False
                    C = Ecart + 2
                End If
                ' The first-run label sits at the middle of the run: B1 20 and B2 40 give column
                ' 30.
                BB = CInt((B2 + B1) / 2)

                TiDHaut(1, AA).Titre = "+ " & (AA - 1) * 10 & "°"
                TiDHaut(1, AA).X = TBHt(1, BB).CooX
                Cy1 = TBHt(AA, BB).CooY
                If Cy1 = 0 Then TiDHaut(1, AA).Titre = Nothing
                If Cy1 < -LimiteHt Then Cy1 = Cy1 * 2
                TiDHaut(1, AA).Y = Cy1

                ' Scans back from the end of the range to C for a second run: B2 at its last
                ' visible column, and B1 one past the '--' that precedes it.
                For BB = Ecart + 1 To C Step -1
                    If flag = False Then
                        If TBHt(AA, BB).HtY <> "     --     " Then
                            B2 = BB
                            BB = BB - 1
                            flag = True
                        End If
                    End If
                    If flag = True Then
                        If TBHt(AA, BB).HtY = "     --     " Then
                            B1 = BB + 1
                            flag = False
                            Exit For
                        End If
                    End If
                Next
                ' If no second run was found, B1 and B2 still hold the first run, so BB and X
                ' repeat the first label and the X comparison below clears the title.
                BB = CInt((B2 + B1) / 2)

                TiDHaut(2, AA).Titre = "+ " & (AA - 1) * 10 & "°"
                TiDHaut(2, AA).X = TBHt(1, BB).CooX
                Cy1 = TBHt(AA, BB).CooY
                If Cy1 = 0 Then TiDHaut(2, AA).Titre = Nothing
                If Cy1 < -LimiteHt Then Cy1 = Cy1 * 2
                TiDHaut(2, AA).Y = Cy1

                If B2 = B1 Then TiDHaut(2, AA).Titre = Nothing
                If TiDHaut(1, AA).X = TiDHaut(2, AA).X Then TiDHaut(2, AA).Titre = Nothing
            Next


            ' Second-range labels are chosen exactly as in the non-inverted case.
            For AA = 2 To NColHaut
                For BB = upTBHt To Ecart + 2 Step -1
                    If TBHt(AA, BB).HtY <> "     --     " Then
                        B1 = BB
                        Exit For
                    End If
                Next
                For BB = Ecart + 3 To upTBHt
                    If TBHt(AA, BB).HtY <> "     --     " Then
                        B2 = BB
                        Exit For
                    End If
                Next
                If B1 = B2 Then Exit For
                BB = CInt(((B2 + B1) / 2) + ((B1 - B2) / 3))
                TiDHaut(3, AA).Titre = "+ " & (AA - 1) * 10 & "°"
                TiDHaut(3, AA).X = TBHt(1, BB).CooX
                Cy1 = TBHt(AA, BB).CooY
                If Cy1 = 0 Then TiDHaut(3, AA).Titre = Nothing
                If Cy1 < -LimiteHt Then Cy1 = Cy1 * 2
                TiDHaut(3, AA).Y = Cy1
            Next
        End If

        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False
        flagAzi_HT_Calculfait = True

        'Efface la grille rectangulaire pour la remplacer par une polaire
        GrilleHauteur()
        NORDmatin_2Plages_HAUTEURdessin_cas9()

    End Sub

    ''' <summary>
    ''' Hides table cells that lie outside the curves: TA for the upper area of the first range, TG
    ''' for the first range (with a separate branch when TG rises somewhere), and TG2 for the second
    ''' range. It then removes isolated cells and cells beyond radius LimRDec. Each polyline is read
    ''' segment by segment, and a next point of (0, 0) ends it. A hidden cell gets CooY 0 and HtY
    ''' '--'; because later tests re-read CooY, a cleared cell is tested again at Y 0 (or -Dlty in
    ''' straight mode).
    ''' </summary>
    Private Sub NORDmatin_2Plages_HAUTEURfiltre_cas9()
        '----------------
        'filtre secteurs
        '----------------
        Plage1 = (CInt(Math.Round(azG - azD) + 1))

        ' Plage1, set just above, is the first-range width plus one and equals Ecart + 1 when
        ' rounding azG - azD agrees with taking CInt of each bound; e.g. azG 250.4 and azD 100.2
        ' give 151 both ways. Columns 0..Plage1 are the first range, Plage1 + 1 is the separator,
        ' and Plage1 + 2 onward is the second range.
        Dim xD, yHa, xG, yBa, xD2, yHa2, xG2 As Single
        Dim X1, Y1, X2, Y2, W, wx, wy, PenteDroit, PenteGauche As Double
        Dim FlagT As Boolean
        Dim Erreur As Boolean
        Dim A, AA, BB, CC, EE1 As Int32
        Dim R As Boolean ' courbe dans le proche intérieur de la table
        Dim C, B, B3, C3 As Int32
        Dim O78 As Double
        Dim X10, Y10, X100, Y100 As Single
        Dim Titre2 As String


        '-----------------------
        'filtre secteur HAUT-G
        '-----------------------


        FlagCourbeInverse = False
        ' The whole TA pass is skipped when TA is empty.
        If upTA <> 0 Then

            ' Each pass takes the segment from point A (xD, yHa) to point A + 1 (xG, yBa).
            For A = 0 To upTA - 1 Step 1
                xD = TA(A).X
                yHa = TA(A).Y
                xG = TA(A + 1).X
                yBa = TA(A + 1).Y


                'Fin du tableau l'incrémentation sort du tableau...
                If xG = 0 And yBa = 0 Then Exit For

                'calcule l'azimut de la droite haute laplace 
                PenteDroit = Math.Atan((xG - xD) / (yHa - yBa))   ' pente de DL
                For B = 0 To Plage1 Step 1

                    'For B, AA and BB are the TBHt coordinates to filter
                    For C = 1 To NColHaut Step 1
                        ' The flag is reset before this pass and recomputed from TG just below.
                        If FlagCourbeInverse = False Then
                            If optXYStyleDroit.Checked = True Then
                                ' Straight-mode values were stored without the Dltx/Dlty shift, so
                                ' adding them here puts both modes in the same centred frame as
                                ' the curve points.
                                X10 = TBHt(1, B).CooX + Dltx
                                Y10 = TBHt(C, B).CooY - Dlty
                            End If
                            If optXYCentre.Checked = True Then
                                X10 = TBHt(1, B).CooX
                                Y10 = TBHt(C, B).CooY
                            End If
                            'calcule l'azimut de la droite TA.
                            'sur la surface du secteur HAUT_Est de la table, on test la table 

                            'filtre secteur HAUT-G
                            If Y10 <= yHa And Y10 >= yBa Then
                                ' Both slopes are measured from the vertical through (xD, yHa).
                                ' For segment (10, 50) to (20, 30), atan(10/20) ≈ 26.6°. Cell (18,
                                ' 40) gives atan(8/10) ≈ 38.7° and is hidden, while cell (12, 40)
                                ' gives ≈ 11.3° and stays.
                                If X10 >= xD Then
                                    'calcule l'azimut de la droite "Laplace"
                                    PenteDroit = Math.Atan((xG - xD) / (yHa - yBa))
                                    'calcule l'azimut de la droite En Court
                                    PenteGauche = Math.Atan((X10 - xD) / (yHa - Y10))
                                    If PenteGauche > PenteDroit Then
                                        TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                                    End If
                                End If
                            End If
                            ' Independently of the segment, any cell right of xDécembre and above
                            ' yDécembre is hidden.
                            If X10 > xDécembre And Y10 > yDécembre Then ' zone carré superieur DROIT
                                TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                            End If
                        End If

                    Next
                Next
            Next
        End If : FlagCourbeInverse = False

        '--------------------------------------------------
        'Recherche si présence de l'inversion de Courbe
        '--------------------------------------------------

        For A = 0 To upTG - 1 Step 1
            ' The TG curve counts as inverted as soon as one segment rises (next Y above current
            ' Y). The X at that segment's start is kept in InversionETEx as the split point for
            ' the branch below.
            yHa = TG(A).Y
            xG = TG(A + 1).X
            yBa = TG(A + 1).Y

            'Fin du tableau l'incrémentation sort du tableau...
            If xG = 0 And yBa = 0 Then Exit For
            If yBa > yHa Then
                InversionETEx = TG(A).X 'mémorise le point ETE X
                FlagCourbeInverse = True
                Exit For
            End If

        Next

        '------------------
        'point double ETE
        '------------------
        If FlagCourbeInverse = True Then
            ' Descending segments (yHa >= yBa) filter only cells at or right of InversionETEx, and
            ' rising segments only cells at or left of it, so each side of the turn is clipped by
            ' its own part of the curve.
            For A = 0 To upTG - 1 Step 1
                xD = TG(A).X
                yHa = TG(A).Y
                xG = TG(A + 1).X
                yBa = TG(A + 1).Y


                'Fin du tableau l'incrémentation sort du tableau...
                If xG = 0 And yBa = 0 Then Exit For

                'For B, AA and BB are the TBHt coordinates to filter
                For B = Plage1 To 0 Step -1

                    For C = 1 To NColHaut Step 1
                        If optXYStyleDroit.Checked = True Then
                            X10 = TBHt(1, B).CooX + Dltx
                            Y10 = TBHt(C, B).CooY - Dlty
                        End If
                        If optXYCentre.Checked = True Then
                            X10 = TBHt(1, B).CooX
                            Y10 = TBHt(C, B).CooY
                        End If
                        'calcule l'azimut de la droite TA.
                        'sur la surface du secteur HAUT-G de la table, on test la table 
                        'filtre secteur HAUT-G
                        If yHa >= yBa Then
                            If X10 >= InversionETEx Then
                                If Y10 <= yHa And Y10 >= yBa Then
                                    If xD < xG Then
                                        If X10 <= xG Then
                                            'calcule l'azimut de la droite "Laplace"
                                            PenteDroit = Math.Atan((xG - xD) / (yHa - yBa))
                                            'calcule l'azimut de la droite En Court
                                            PenteGauche = Math.Atan((X10 - xD) / (yHa - Y10))
                                            ' Division here is on Double, so a zero denominator
                                            ' gives an infinite ratio and Atan returns ±π/2
                                            ' instead of raising an error; 0/0 gives NaN, every
                                            ' comparison with NaN is False, and the cell is kept.
                                            If PenteGauche < PenteDroit Then
                                                TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                                            End If
                                        End If
                                    End If
                                    If xD >= xG Then
                                        If X10 <= xD Then
                                            'calcule l'azimut de la droite "Laplace"
                                            PenteDroit = Math.Atan((xD - xG) / (yHa - yBa))
                                            'calcule l'azimut de la droite en court
                                            PenteGauche = Math.Atan((xD - X10) / (yHa - Y10))
                                            If PenteGauche > PenteDroit Then
                                                TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                                            End If
                                        End If
                                    End If
                                End If
                                ' Cells at or left of xJuin and above yJuin are hidden whatever
                                ' the segment slope.
                                If X10 <= xJuin And Y10 > yJuin Then ' zone carré superieur GAUCHE
                                    TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                                End If
                            End If
                        End If
                        ' Rising segments measure slopes from the horizontal, as rise over run:
                        ' segment (20, 10) to (10, 30) gives atan(20/10) ≈ 63.4°. Cell (12, 15)
                        ' gives atan(5/8) ≈ 32° from (xD, yHa), which is smaller, so it is hidden.
                        If yHa < yBa Then
                            If X10 <= InversionETEx Then
                                If Y10 >= yHa And Y10 < yBa Then
                                    If xD >= xG Then
                                        If X10 >= xG Then
                                            'calcule l'azimut de la droite "Laplace"
                                            PenteDroit = Math.Atan((yBa - yHa) / (xD - xG))
                                            'calcule l'azimut de la droite En Court TA.
                                            PenteGauche = Math.Atan((Y10 - yHa) / (xD - X10))
                                            If PenteGauche < PenteDroit Then
                                                TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                                            End If
                                        End If
                                    End If
                                    If xD < xG Then
                                        If X10 >= xD Then
                                            'calcule l'azimut de la droite "Laplace"
                                            PenteDroit = Math.Atan((xG - xD) / (yBa - yHa))
                                            'calcule l'azimut de la droite en court
                                            PenteGauche = Math.Atan((X10 - xD) / (Y10 - yHa))
                                            If PenteGauche < PenteDroit Then
                                                TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                                            End If
                                        End If
                                    End If
                                End If
                                ' On the left side, any cell above JuinY or left of JuinX is
                                ' hidden for every rising segment.
                                If Y10 > JuinY Then ' Courbe
                                    TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                                End If
                                If X10 < JuinX Then ' Courbe
                                    TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        End If


        '--------------------------------------------------------------------------
        'calcul suivant CourbeHivers avant inversion au solstice d'hiver ???????
        '--------------------------------------------------------------------------
        If FlagCourbeInverse = False Then
            ' Without an inversion, the whole first range is clipped by every TG segment, using
            ' the same lean-dependent slope tests as the descending case above.
            For A = 0 To upTG - 1 Step 1
                xD = TG(A).X
                yHa = TG(A).Y
                xG = TG(A + 1).X
                yBa = TG(A + 1).Y
                'Fin du tableau l'incrémentation sort du tableau...
                If xG = 0 And yBa = 0 Then Exit For
                'For B, AA and BB are the TBHtcoordinates to filter
                For B = Plage1 To 0 Step -1
                    For C = 1 To NColHaut Step 1
                        If optXYStyleDroit.Checked = True Then
                            X10 = TBHt(1, B).CooX + Dltx
                            Y10 = TBHt(C, B).CooY - Dlty
                        End If
                        If optXYCentre.Checked = True Then
                            X10 = TBHt(1, B).CooX
                            Y10 = TBHt(C, B).CooY
                        End If
                        'calcule l'azimut de la droite TA
                        'sur la surface du secteur HAUT-G de la table, on test la table 
                        'filtre secteur HAUT-G
                        If Y10 <= yHa And Y10 >= yBa Then
                            If xD < xG Then
                                If X10 <= xG Then
                                    'calcule l'azimut de la droite "Laplace"
                                    PenteDroit = Math.Atan((xG - xD) / (yHa - yBa))
                                    'calcule l'azimut de la droite En Court
                                    PenteGauche = Math.Atan((X10 - xD) / (yHa - Y10))
                                    If PenteGauche < PenteDroit Then
                                        TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                                    End If
                                End If
                            End If
                            If xD >= xG Then
                                If X10 <= xD Then
                                    'calcule l'azimut de la droite "Laplace"
                                    PenteDroit = Math.Atan((xD - xG) / (yHa - yBa))
                                    'calcule l'azimut de la droite en court
                                    PenteGauche = Math.Atan((xD - X10) / (yHa - Y10))
                                    If PenteGauche > PenteDroit Then
                                        TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                                    End If
                                End If
                            End If
                        End If

                        ' Rectangle clips: the upper-left corner beyond (xJuin, yJuin), then every
                        ' cell below JuinY whatever its X.
                        If X10 <= xJuin And Y10 > yJuin Then ' zone carré superieur GAUCHE
                            TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                        End If
                        If X10 < JuinX And Y10 < JuinY Then ' Courbe pont superieur Gauche/Droit
                            TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                        End If
                        If Y10 < JuinY Then ' Courbe pont superieur Gauche/Droit
                            TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                        End If

                    Next
                Next
            Next
        End If

        '----------------------
        'filtre des contours 
        '----------------------

        For A = 0 To upTG2 - 1 Step 1

            xD = TG2(A).X
            yHa = TG2(A).Y
            xG = TG2(A + 1).X
            yBa = TG2(A + 1).Y
            'Fin du tableau l'incrémentation sort du tableau...
            If xG = 0 And yBa = 0 Then Exit For

            ' Only the second-range columns, after the separator at Plage1 + 1, are tested against
            ' TG2.
            For B = (Plage1 + 2) To upTBHt Step 1
                For C = 1 To NColHaut Step 1
                    If optXYStyleDroit.Checked = True Then
                        X10 = TBHt(1, B).CooX + Dltx
                        Y10 = TBHt(C, B).CooY - Dlty
                    End If
                    If optXYCentre.Checked = True Then
                        X10 = TBHt(1, B).CooX
                        Y10 = TBHt(C, B).CooY
                    End If
                    'calcule l'azimut de la droite TA.
                    'sur la surface droite Est de la table, on test la table 
                    '------------------------------------------
                    'courbe contour du secteur Ouest vers Est
                    '------------------------------------------

                    If xJuin2 <= Juin2X Then   'Juin2X = extrémité DROITE de la COURBE de juin et xJuin2 = extrémité GAUCHE
                        ' When the curve runs left to right, slopes are measured from the
                        ' horizontal at (xD, yHa). Cells at or right of xD and not above yBa whose
                        ' angle is smaller than the segment's are hidden.
                        If X10 >= xD And Y10 <= yBa Then
                            'calcule l'azimut de la droite "Laplace haut"
                            PenteDroit = Math.Atan((yBa - yHa) / (xG - xD))
                            'calcule l'azimut de la droite En Court Ouest vers Est
                            PenteGauche = Math.Atan((Y10 - yHa) / (X10 - xD))
                            If PenteGauche < PenteDroit Then
                                TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                            End If
                        End If
                        ' Cells right of Juin2X and above Juin2Y are hidden, and so is any cell
                        ' below yJuin2.
                        If X10 >= Juin2X And Y10 > Juin2Y Then ' zone carré superieur DROIT
                            TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                        End If
                        If X10 > xJuin2 And Y10 < yJuin2 Then ' zone carré superieur GAUCHE
                            TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                        End If
                        If Y10 < yJuin2 Then ' zone carré superieur GAUCHE
                            TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                        End If
                    End If
                    '--------------------------------------------
                    'courbe contour du secteur Est vers Ouest
                    '--------------------------------------------
                    If xJuin2 > Juin2X Then
                        ' For a curve running the other way, angles are taken from the vertical,
                        ' and every cell right of xJuin2 is hidden as well.
                        If X10 > xG And Y10 >= yHa Then
                            'calcule l'azimut de la droite "Laplace haut"
                            PenteDroit = Math.Atan((xD - xG) / (yBa - yHa))
                            'calcule l'azimut de la droite En Court  
                            PenteGauche = Math.Atan((xD - X10) / (Y10 - yHa))
                            If PenteGauche < PenteDroit Then
                                TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                            End If
                        End If
                        If X10 > xJuin2 Then ' zone carré superieur GAUCHE
                            TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                        End If
                    End If

                Next
            Next
        Next
        ' Marks the separator column in row 1, matching the '***' the caller wrote in each row.
        TBHt(1, Plage1 + 1).HtY = "   ***   "

        ' When all four end coordinates of the second-range curves are zero, the second range is
        ' treated as absent and every cell in it is hidden, including its Azi and HtX text.
        If xJuin2 = 0 And Juin2X = 0 Then
            If xDécembre2 = 0 And Décembre2X = 0 Then
                For B = (Plage1 + 2) To upTBHt Step 1
                    For C = 1 To NColHaut Step 1
                        TBHt(C, B).Azi = "     --     "  ' Nothing
                        TBHt(C, B).HtX = "     --     " ' Nothing
                        TBHt(C, B).CooY = 0
                        TBHt(C, B).HtY = "     --     " ' Nothing
                    Next
                Next
            End If
        End If

        'Double intersection

        For C = 1 To NColHaut Step 1
            ' Checks only the first three columns of each row: if column 0 has a Y and the next
            ' column is hidden, that column is hidden too, at most once per row.
            For B = 0 To 2
                If TBHt(C, 0).CooY <> 0 And TBHt(C, B + 1).HtY = "     --     " Then
                    TBHt(C, B).HtY = "     --     " ' Nothing
                    Exit For
                End If
            Next
            For B = 0 To upTBHt - 2
                ' Hides the first isolated cell in each row, meaning a cell with a Y between two
                ' '--' cells; e.g. columns 40 '--', 41 visible and 42 '--' clear column 41. Only
                ' the first such cell per row is removed.
                If TBHt(C, B).HtY = "     --     " And TBHt(C, B + 1).CooY <> 0 Then
                    If TBHt(C, B + 2).HtY = "     --     " Then
                        TBHt(C, B + 1).CooY = 0
                        TBHt(C, B + 1).HtY = "     --     " ' Nothing
                        Exit For
                    End If
                End If
            Next
        Next

        '----------------------------------------
        '     Limite rayon declinaison dans la table
        '-----------------------------------------
        For B = 0 To upTBHt
            For C = 1 To NColHaut

                If optXYStyleDroit.Checked = True Then
                    X10 = TBHt(1, B).CooX + Dltx
                    Y10 = TBHt(C, B).CooY - Dlty
                End If
                If optXYCentre.Checked = True Then
                    X10 = TBHt(1, B).CooX
                    Y10 = TBHt(C, B).CooY
                End If

                ' Distance from the origin in the centred frame: X 30 and Y -40 give 50, which is
                ' hidden when LimRDec is 45. Every column is checked, including the separator and
                ' emptied columns whose stored X is 0.
                O78 = Math.Sqrt(Math.Abs(X10 ^ 2) + Math.Abs(Y10 ^ 2))
                If O78 > LimRDec Then
                    TBHt(C, B).CooY = 0 : TBHt(C, B).HtY = "     --     " ' Nothing
                End If

            Next

        Next
    End Sub
#Enable Warning BC42105 ' Function 'xxx' s'achève sans retourner de valeur
#Enable Warning BC42105 ' Function 'xxx' s'achève sans retourner de valeur

End Class
