' Builds the azimuth grid for case 6 of a horizontal layout: one column per 10° of azimuth and one
' row per degree of the row angle, with X and Y computed from the declination angle and Sd. In the
' main routine, columns are computed into TBAzi and short titles into TDAzi, and the rows are
' trimmed. The filter routine then blanks the points outside the December curve TA, the June curve
' TG and the radius LimRDec. Each column's X is then copied into row 3, GrilleAzimut is called,
' and the drawing routine turns the surviving points into DAzi circles and title positions. Rows
' 1–4 keep per-column data in separate fields (label, X text, Coté, CooX), while CooY/AziY from
' row 3 upward hold the point for angle v−3. A blank point is marked everywhere by CooY = 0 and
' AziY = "     --     ".
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ' --------> declarations Nord et CAS 6 <-------------------------------------------------------------
    ' --------> declarations Nord et CAS 6 <----------------------------------------------------------fin

    Private Sub NORDSudOUEST_AZIMUTH_cas6()
        ' --------------------------------------------------------------------------------------------debut cas 6
        Dim r As Integer
        Dim i As Integer
        Dim v As Integer
        Dim NbColAzi As Integer
        Dim azLieu As String
        Dim azLieuCourt As String
        Dim x As Double
        Dim y As Double

        ' There is one column per 10° between the two limits, plus one for the start. Example: azG
        ' = 57 and azD = 40 give NbColAzi = 10 and NColAzi = 11, with angles running from 50 down
        ' to -50.
        NbColAzi = CInt((azG + azD) / 10)

        ' Math.Floor takes the lower ten, so azG = 45 gives nG = 40 and azG = 55 gives 50.
        nG = CInt(Math.Floor(azG / 10) * 10)

        ' Column 1 holds the start angle nG, so the count of columns is one more than the number
        ' of 10° steps.
        NColAzi = NbColAzi + 1
        ' The row range 0..LHtMax+4 lets the Y loop fill rows 3..LHtMax+3, which are angles
        ' 0..LHtMax. For example, LHtMax = 60 gives upTBAzi = 64 and rows 3..63.
        upTBAzi = LHtMax + 4
        ' Column indexes run from 0 to 19, and every loop uses columns 1..NColAzi, so NColAzi must
        ' not exceed 19.
        ReDim TBAzi(19, upTBAzi)
        ' TDAzi keeps one short title per column in row 1, used later for label placement.
        ReDim TDAzi(19, 1)

        '================================================================

        Angle = nG                                     ' nG = azimut Gauche arrondi

        ' ------------Calcul des azimuts de 10 en 10 degrés pour chaque colonne----------  
        For r = 1 To NColAzi
            ' A positive angle is labelled East and a negative one West with its sign dropped, so
            ' −20 gives "20° Ouest" and "20°O."; zero is labelled South.
            If Angle > 0 Then
                azLieu = "° Est"
                azLieuCourt = "°E."                              'le azLieuCourt va servir pour le stockage dans TDAzi
                TBAzi(r, 1).Azi = CStr(Angle) & azLieu
                TDAzi(r, 1).Titre = CStr(Angle) & azLieuCourt
            End If
            If Angle < 0 Then
                azLieu = "° Ouest"
                azLieuCourt = "°O."
                TBAzi(r, 1).Azi = CStr(-Angle) & azLieu
                TDAzi(r, 1).Titre = CStr(-Angle) & azLieuCourt
            End If
            If Angle = 0 Then
                azLieu = "° Sud"
                azLieuCourt = "°S."
                TBAzi(r, 1).Azi = CStr(Angle) & azLieu
                TDAzi(r, 1).Titre = CStr(Angle) & azLieuCourt
            End If
            ' ---- calcule des coordonnee en X

            x = -(Math.Tan(((Angle * JP_DDR) + angleDécli)) * Sd)      ' Angle = nG

            ' ---- calcule des coordonnee en Y cote reel

            TBAzi(r, 3).Coté = Sd / Math.Cos(((Angle * JP_DDR) + angleDécli))  ' Angle = nG

            ' x above is −Sd·tan(angle + angleDécli), and Coté is Sd/cos of the same angle, the
            ' slanted length that the Y loop multiplies. With Angle = 0 and angleDécli = 0, x = 0
            ' and Coté = Sd. In centre mode x is shifted by Dltx.
            If optXYCentre.Checked = True Then
                x = x + Dltx                                             ' = (centre du tournesol / 2)
            End If

            ' CooX of row 4 is the column's X from here on; the filter and drawing routines read
            ' it from row 4.
            TBAzi(r, 4).CooX = CSng(x)                                   'stocke le resultat dans TBAzi
            TBAzi(r, 2).AziX = "x= " & Format(x, "#0.0000")

            ' A column whose X reaches the right edge DistBD or the left edge −DistBG is blanked
            ' whole. Setting Coté to 0 makes every Y in it 0 in the next loop.
            If optXYStyleDroit.Checked = True Then
                If (TBAzi(r, 4).CooX >= CSng(DistBD)) Or (TBAzi(r, 4).CooX <= CSng(-DistBG)) Then            ' DistBd distance bord droit de la table
                    TBAzi(r, 1).Azi = Nothing
                    TDAzi(r, 1).Titre = Nothing
                    TBAzi(r, 3).Coté = 0
                    TBAzi(r, 4).CooX = 0
                    TBAzi(r, 2).AziX = "     --     "
                End If
            End If

            ' In centre mode x already includes Dltx, so the right edge moves by Dltx too; the
            ' left edge is not shifted.
            If optXYCentre.Checked = True Then
                If (TBAzi(r, 4).CooX >= CSng(DistBD + Dltx)) Or (TBAzi(r, 4).CooX <= CSng(-DistBG)) Then            ' DistBd distance bord droit de la table
                    TBAzi(r, 1).Azi = Nothing
                    TDAzi(r, 1).Titre = Nothing
                    TBAzi(r, 3).Coté = 0
                    TBAzi(r, 4).CooX = 0
                    TBAzi(r, 2).AziX = "     --     "
                End If
            End If

            ' Columns run from East (nG) toward West in 10° steps, so column r has angle nG −
            ' 10·(r−1).
            Angle = Angle - 10
        Next r

        '------------- Calcul des coordonnees Y par rapport a X et azimut-------------------
        v = 3
        ' Points lower than −LimiteHt fall below the table's bottom margin DistBH and are blanked
        ' in the loop below.
        LimiteHt = HauteurTable - DistBH


        ' i counts rows from 1 while v = i + 2 is the TBAzi row being filled, so row v holds angle
        ' v − 3 degrees.
        For i = 1 To upTBAzi - 3

            ' Lim sums the Y values still shown in this row, to detect a row that has nothing left
            ' on the table.
            Lim = 0
            ' Aa of column 1 records i, so that the drawing routine reading row i−3 gets the angle
            ' of row i.
            TBAzi(1, i).Aa = i

            For r = 1 To NColAzi
                ' y = −Coté·tan(angle), so row 3 (angle 0) always gives y = 0 before any Dlty
                ' shift, and a blanked column with Coté = 0 gives 0 in every row.
                y = -(TBAzi(r, 3).Coté * Math.Tan((v - 3) * JP_DDR))

                If optXYCentre.Checked = True Then y = y + Dlty

                TBAzi(r, v).CooY = CSng(y)
                TBAzi(r, v).AziY = Format(y, "#0.0000")

                ' In VB a string compared to Nothing is also equal when empty, so a column with no
                ' label shows only the blank marker.
                If TBAzi(r, 1).Azi = Nothing Then
                    TBAzi(r, v).AziY = "     --     "
                End If

                ' Blanking here also zeroes y, so the point adds nothing to Lim.
                If y < -LimiteHt Then
                    y = 0
                    TBAzi(r, v).CooY = 0
                    TBAzi(r, v).AziY = "     --     "
                End If

                ' Only points that kept a value add to Lim; blanked points contribute nothing.
                If TBAzi(r, v).AziY <> "     --     " Then Lim = Lim + y
            Next

            ' ici si toute une colone ne depasse pas la table je la supprime
            If i > 4 Then
                ' Past row 4, the first row with no visible point ends the table. upTBAzi becomes
                ' that row (v = i + 2), and ReDim Preserve keeps the rows already filled. For
                ' example, i = 30 gives upTBAzi = 32.
                If Lim = 0 Then
                    upTBAzi = i + 2
                    ReDim Preserve TBAzi(19, upTBAzi)
                    Exit For
                End If
            End If

            v = v + 1
        Next i
        ' If the last column lies left of the origin, its Y values and title are cleared over all
        ' rows from 3.
        If TBAzi(NColAzi, 4).CooX < 0 Then
            For i = 3 To upTBAzi
                TDAzi(NColAzi, 1).Titre = Nothing
                TBAzi(NColAzi, i).CooY = 0
                TBAzi(NColAzi, i).AziY = "     --     "
            Next i
        End If

        ' Filtering needs the Y values already computed and the table already trimmed, because it
        ' loops to upTBAzi.
        NORDSudOUEST_AZIMUTHfiltre_cas6()

        ' The X of each column is copied into row 3 before GrilleAzimut and the drawing run.
        For r = 1 To NColAzi
            TBAzi(r, 3).CooX = TBAzi(r, 4).CooX
        Next

        ' flagAzimut is set before GrilleAzimut is called.
        flagAzimut = True
        GrilleAzimut()
        NORDSudOUEST_AZIMUTHdessin_cas6()

    End Sub

    ''' <summary>
    ''' Blanks grid points against three limits in turn: the December segments TA, the June segments
    ''' TG, then isolated points and the radius LimRDec. Blanking always sets CooY to 0 and AziY to
    ''' the marker.
    ''' </summary>
    Private Sub NORDSudOUEST_AZIMUTHfiltre_cas6()
        'créer les filtres Déclinaisons et progondeur
        '--------------------------------------------debut cas 6
        Dim angle1 As Double
        Dim angle2 As Double
        Dim r, i As Integer
        Dim v As Integer
        Dim ax1, ay1, ax2, ay2 As Single
        Dim x3 As Double
        ' In "style droit" mode the table values are unshifted, so Dltx and Dlty are added here.
        ' In centre mode they were already added, so hx and hy are compared in the same frame as
        ' TA and TG in both modes.
        Dim hx As Single
        Dim hy As Single

        '------------------------Filtre CAS 6 juin/décembre

        ' point de culmination CAS 6

        Dim vyjuin As Single

        ' Consecutive TA points are taken as segments from (ax1, ay1) to (ax2, ay2).
        If upTA <> 0 Then
            For r = 0 To upTA - 1

                ax1 = TA(r).X
                ay1 = TA(r).Y
                ax2 = TA(r + 1).X
                ay2 = TA(r + 1).Y

                ' A next point at (0, 0) ends the walk, so the curve is read only up to its first
                ' zero point.
                If ax2 = 0 And ay2 = 0 Then
                    Exit For
                End If

                For i = 1 To NColAzi

                    ' The column's X comes from row 4, and the same hx is tested for every row of
                    ' that column.
                    If optXYStyleDroit.Checked = True Then hx = TBAzi(i, 4).CooX + CSng(Dltx)
                    If optXYCentre.Checked = True Then hx = TBAzi(i, 4).CooX

                    ' The segment test applies only to columns at or left of DécembreX whose X
                    ' lies inside the segment's X range.
                    If hx <= DécembreX Then
                        If hx >= ax1 And hx <= ax2 Then
                            For v = 0 To upTBAzi

                                If optXYStyleDroit.Checked = True Then hy = TBAzi(i, v).CooY + CSng(Dlty)
                                If optXYCentre.Checked = True Then hy = TBAzi(i, v).CooY

                                ' On a rising segment, points above ay2 are blanked. Between ay1
                                ' and ay2, a point is above the segment when its slope from (ax1,
                                ' ay1) is steeper. For example, segment (0,0)–(10,5) has
                                ' atan(0.5), and point (5,4) has atan(0.8), so it is blanked.
                                If ay1 <= ay2 Then

                                    If hy > ay2 Then
                                        TBAzi(i, v).CooY = 0
                                        TBAzi(i, v).AziY = "     --     "
                                    End If

                                    If hy >= ay1 And hy <= ay2 Then
                                        angle1 = Math.Atan((ay2 - ay1) / (ax2 - ax1)) ' tan = cote oppose / cote adjacent
                                        angle2 = Math.Atan((hy - ay1) / (hx - ax1)) '  Dist . Val.

                                        If angle2 > angle1 Then
                                            TBAzi(i, v).CooY = 0
                                            TBAzi(i, v).AziY = "     --     "
                                        End If
                                    End If
                                End If

                                '-------------- si pente descendante
                                If ay1 > ay2 Then
                                    ' On a falling segment the angles measure the drop below ay1;
                                    ' a smaller drop than the segment's means the point lies above
                                    ' it.
                                    If hy > ay1 Then
                                        TBAzi(i, v).CooY = 0
                                        TBAzi(i, v).AziY = "     --     "
                                    End If
                                    If hy <= ay1 And hy >= ay2 Then
                                        angle1 = Math.Atan((ay1 - ay2) / (ax2 - ax1))
                                        angle2 = Math.Atan((ay1 - hy) / (hx - ax1))

                                        If angle2 < angle1 Then
                                            TBAzi(i, v).CooY = 0
                                            TBAzi(i, v).AziY = "     --     "
                                        End If

                                    End If
                                End If
                            Next v
                        End If
                    End If

                Next i

                '-----------suppression de ts petits azimuts en dessous de la ligne fin de culmination

                For i = 1 To NColAzi
                    ' This pass sits inside the TA segment loop, so it runs once for each segment,
                    ' over every row from 0.
                    For v = 0 To upTBAzi

                        If optXYStyleDroit.Checked = True Then
                            hx = TBAzi(i, 4).CooX + CSng(Dltx)
                            hy = TBAzi(i, v).CooY + CSng(Dlty)
                        End If

                        If optXYCentre.Checked = True Then
                            hx = TBAzi(i, 4).CooX
                            hy = TBAzi(i, v).CooY
                        End If

                        '------------ solstice Dec cote gauche table
                        If hx < xDécembre Then
                            ' Left of xDécembre, points above yDécembre are removed. When
                            ' yDécembre is below −3·St, points below it are removed as well.
                            If hy > yDécembre Then
                                TBAzi(i, v).CooY = 0
                                TBAzi(i, v).AziY = "     --     "
                            End If

                            If yDécembre < -(3 * St) Then
                                If hy < yDécembre Then
                                    TBAzi(i, v).CooY = 0
                                    TBAzi(i, v).AziY = "     --     "
                                End If
                            End If
                        End If
                        '------------ solstice Déc cote droit table

                        If hx > DécembreX Then
                            ' Right of DécembreX the cut sits Sd/17 above DécembreY; Sd = 170 puts
                            ' it 10 units higher.
                            If hy > DécembreY + (Sd / 17) Then
                                TBAzi(i, v).CooY = 0
                                TBAzi(i, v).AziY = "     --     "
                            End If
                        End If

                    Next v
                Next i

            Next ' r

        End If
        '------------------------Filtre juin pente montante 

        For r = 0 To upTG - 1

            ' The first pass sets vyjuin to the start Y of the first TG segment that begins left
            ' of xJuin and runs toward increasing X. vyjuin stays 0 when no segment fits.
            vyjuin = 0
            ax1 = TG(r).X
            ay1 = TG(r).Y
            ax2 = TG(r + 1).X
            ay2 = TG(r + 1).Y

            If ax2 = 0 And ay2 = 0 Then
                Exit For
            End If

            If ax1 < xJuin Then
                If ax1 <= ax2 Then
                    vyjuin = TG(r).Y
                    Exit For
                End If
            End If
        Next

        ' The June filter removes points below the June curve, where the December filter removed
        ' points above.
        If upTG <> 0 Then 'juin
            For r = 0 To upTG - 1

                ax1 = TG(r).X
                ay1 = TG(r).Y
                ax2 = TG(r + 1).X
                ay2 = TG(r + 1).Y

                If ax2 = 0 And ay2 = 0 Then
                    Exit For
                End If

                ' The branch taken depends on whether the June point xJuin lies at or left of
                ' JuinX; the case xJuin > JuinX is handled further down with vyjuin.
                If xJuin <= JuinX Then ' gestion du pb pente de juin apres saturation tournesol

                    ' Only segments running toward increasing X are used in this branch.
                    If ax1 <= ax2 Then

                        For i = 1 To NColAzi
                            For v = 0 To upTBAzi

                                If optXYStyleDroit.Checked = True Then
                                    hx = TBAzi(i, 4).CooX + CSng(Dltx)
                                    hy = TBAzi(i, v).CooY + CSng(Dlty)
                                End If

                                If optXYCentre.Checked = True Then
                                    hx = TBAzi(i, 4).CooX
                                    hy = TBAzi(i, v).CooY
                                End If

                                ' Right of JuinX every point is blanked unless flagMéridional is
                                ' set.
                                If hx > JuinX And Not flagMéridional Then
                                    TBAzi(i, v).CooY = 0
                                    TBAzi(i, v).AziY = "     --     "
                                End If

                                If hx <= 0 Then

                                    ' A point at or below ay2 whose slope from (ax1, ay1) is
                                    ' shallower than the segment's lies under it and is removed.
                                    If hx >= ax1 And hx <= ax2 Then  '--------- enlever tout azimut en haut de la tangente
                                        If hy <= ay2 Then
                                            angle1 = Math.Atan((ay2 - ay1) / (ax2 - ax1)) ' tan = cote oppose / cote adjacent
                                            angle2 = Math.Atan((hy - ay1) / (hx - ax1)) '  Dist . Val.

                                            If angle2 < angle1 Then
                                                TBAzi(i, v).CooY = 0
                                                TBAzi(i, v).AziY = "     --     "
                                            End If
                                        End If
                                    End If

                                    ' When xJuin is negative, points left of and below the June
                                    ' point are tested against the line from (xJuin, yJuin) to
                                    ' TG(1).
                                    If xJuin < 0 Then '--------- si juin pas au zenith enlever azimut gauche
                                        If hx < xJuin And hy < yJuin Then
                                            angle1 = Math.Atan((TG(1).Y - yJuin) / (TG(1).X - xJuin))
                                            angle2 = Math.Atan((hy - yJuin) / (hx - xJuin))

                                            If angle2 > angle1 Then
                                                TBAzi(i, v).CooY = 0
                                                TBAzi(i, v).AziY = "     --     "
                                            End If
                                        End If
                                    End If

                                End If

                                '-------------- si pente descendante

                                If hx > 0 Then

                                    ' Right of the origin, rising and falling segments use
                                    ' mirrored angle tests so that points under the curve are
                                    ' removed in both cases.
                                    If hx >= ax1 And hx <= ax2 Then
                                        If ay1 <= ay2 Then
                                            If hy <= ay2 Then
                                                angle1 = Math.Atan((ay2 - ay1) / (ax2 - ax1)) ' tan = cote oppose / cote adjacent
                                                angle2 = Math.Atan((hy - ay1) / (hx - ax1)) '  Dist . Val.

                                                If angle2 < angle1 Then
                                                    TBAzi(i, v).CooY = 0
                                                    TBAzi(i, v).AziY = "     --     "
                                                End If
                                            End If
                                        End If

                                        If ay1 > ay2 Then
                                            If hy <= ay1 Then

                                                angle1 = Math.Atan((ay1 - ay2) / (ax2 - ax1))
                                                angle2 = Math.Atan((ay1 - hy) / (hx - ax1))

                                                If angle2 > angle1 Then
                                                    TBAzi(i, v).CooY = 0
                                                    TBAzi(i, v).AziY = "     --     "
                                                End If
                                            End If
                                        End If
                                    End If
                                    '--------- enlever azimut super juin

                                    If hx > JuinX Then
                                        ' Beyond JuinX, points below JuinY are compared with the
                                        ' line from TG(upTG−2) to the June point, so upTG must be
                                        ' at least 2.
                                        If hy < JuinY Then
                                            angle1 = Math.Atan((JuinY - TG(upTG - 2).Y) / (JuinX - TG(upTG - 2).X))
                                            angle2 = Math.Atan((hy - JuinY) / (hx - JuinX))

                                            If angle2 < angle1 Then
                                                TBAzi(i, v).CooY = 0
                                                TBAzi(i, v).AziY = "     --     "
                                            End If
                                        End If
                                    End If

                                End If

                            Next v
                        Next
                    End If
                End If

                '--------------------- Pente montante mais la saturation assez tard (incline)

                '------------ Pente montante saturation tournesol tot---------

                If (xJuin > JuinX) Then   '------------voir avec cas Nord apres j'aime

                    ' This branch runs once for each TG segment and uses vyjuin as the height
                    ' threshold instead of the segment's own start.
                    For i = 1 To NColAzi
                        For v = 0 To upTBAzi

                            If optXYStyleDroit.Checked = True Then
                                hx = TBAzi(i, 4).CooX + CSng(Dltx)
                                hy = TBAzi(i, v).CooY + CSng(Dlty)
                            End If

                            If optXYCentre.Checked = True Then
                                hx = TBAzi(i, 4).CooX
                                hy = TBAzi(i, v).CooY
                            End If

                            ' Right of xJuin, anything at or below vyjuin is removed.
                            If hx > xJuin Then
                                If hy <= vyjuin Then
                                    TBAzi(i, v).CooY = 0
                                    TBAzi(i, v).AziY = "     --     "
                                End If
                            End If
                            '---------- pente montante----------90----------------

                            If ax1 >= ax2 Then

                                ' On segments running toward decreasing X, a point at or below
                                ' vyjuin is removed when it lies above ay2, or when its slope from
                                ' (ax1, ay1) exceeds the segment's.
                                If hx <= ax1 And hx >= ax2 Then
                                    If hy <= vyjuin Then          ' for high incline vyjuin remplace ay1
                                        If hy > ay2 Then
                                            TBAzi(i, v).CooY = 0
                                            TBAzi(i, v).AziY = "     --     "
                                        End If
                                        angle1 = Math.Atan((ay2 - ay1) / (ax1 - ax2))
                                        angle2 = Math.Atan((hy - ay1) / (ax1 - hx))

                                        If angle2 > angle1 Then
                                            TBAzi(i, v).CooY = 0
                                            TBAzi(i, v).AziY = "     --     "
                                        End If
                                    End If
                                End If

                            End If
                            '--------------si pente descendante

                            If ax1 < ax2 Then

                                ' On segments running toward increasing X, the test is reversed:
                                ' points at or above vyjuin are removed beyond JuinX, or inside
                                ' the segment when below ay2 or at a shallower slope.
                                If hx > JuinX Then
                                    If hy >= vyjuin Then
                                        TBAzi(i, v).CooY = 0
                                        TBAzi(i, v).AziY = "     --     "
                                    End If
                                End If

                                If hx >= ax1 And hx <= ax2 Then

                                    If hy >= vyjuin Then
                                        If hy < ay2 Then
                                            TBAzi(i, v).CooY = 0
                                            TBAzi(i, v).AziY = "     --     "
                                        End If
                                        angle1 = Math.Atan((ay2 - ay1) / (ax2 - ax1)) ' tan = cote oppose / cote adjacent
                                        angle2 = Math.Atan((hy - ay1) / (hx - ax1)) '  Dist . Val.

                                        If angle2 < angle1 Then
                                            TBAzi(i, v).CooY = 0
                                            TBAzi(i, v).AziY = "     --     "
                                        End If

                                    End If
                                End If

                            End If

                        Next v
                    Next i
                End If
            Next
        End If

        '--------------- suite des filtres -------------------------------

        For i = 1 To NColAzi
            ' Among rows 0..2, the first row whose next row is blanked is also blanked, provided
            ' row 0 has a Y value; only one row per column is changed.
            For v = 0 To 2

                If TBAzi(i, 0).CooY <> 0 And TBAzi(i, v + 1).AziY = "     --     " Then
                    TBAzi(i, v).AziY = "     --     "
                    Exit For
                End If
            Next v

            ' A single visible point between two blanked rows is removed; Exit For limits this to
            ' the first such point per column.
            For v = 0 To upTBAzi - 2
                If TBAzi(i, v).AziY = "     --     " And TBAzi(i, v + 1).CooY <> 0 Then
                    If TBAzi(i, v + 2).AziY = "     --     " Then
                        TBAzi(i, v + 1).CooY = 0
                        TBAzi(i, v + 1).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next v

        Next

        ' Any point farther from the origin than LimRDec is blanked. For example, hx = 30 and hy =
        ' 40 give 50, which is removed when LimRDec is 45.
        For v = 0 To upTBAzi
            For i = 1 To NColAzi

                If optXYStyleDroit.Checked = True Then
                    hx = TBAzi(i, 4).CooX + CSng(Dltx)
                    hy = TBAzi(i, v).CooY + CSng(Dlty)
                End If

                If optXYCentre.Checked = True Then
                    hx = TBAzi(i, 4).CooX
                    hy = TBAzi(i, v).CooY
                End If
                ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -
                x3 = Math.Sqrt((Math.Abs(hx ^ 2)) + (Math.Abs(hy ^ 2)))
                If x3 > LimRDec Then
                    TBAzi(i, v).CooY = 0
                    TBAzi(i, v).AziY = "     --     "
                End If

            Next i
        Next v
    End Sub

    ''' <summary>
    ''' Builds DAzi circle entries from the filtered TBAzi and places the column titles held in
    ''' TDAzi. Blanked points are moved far outside the table rather than removed.
    ''' </summary>
    Private Sub NORDSudOUEST_AZIMUTHdessin_cas6()
        'pour les solstices

        Dim i, j, x, z As Integer
        Dim L As Single
        Dim n As Single
        Dim TailleD As Single        ' taille petit rond Azimut
        Dim TailleA As Single
        Dim TailleC As Single
        Dim lg As String


        ' Circles use three sizes: small for each degree, and larger ones for every 5th and every
        ' 10th degree, all scaled by uTCx.
        TailleD = uTCx * 2
        TailleA = uTCx * 4
        TailleC = uTCx * 5

        ' z counts DAzi rows from 1 while i runs from row 3, so DAzi row z matches TBAzi row z +
        ' 2, and the last two DAzi rows stay unfilled.
        upDAzi = upTBAzi                      ' décalage de TBAzi et DAzi pour éviter les abscisse de TBAz
        ReDim DAzi(NColAzi, upDAzi)
        z = 1
        '------------------------------------------------------Dessin des Azimuts CAS 6 Jun/Dec

        If optXYStyleDroit.Checked = True Then
            ' X and Y mark the circle's corner: half the size left of the point and half the size
            ' above it.
            For i = 3 To upDAzi
                For j = 1 To NColAzi
                    DAzi(j, z).R = TailleD
                    DAzi(j, z).X = TBAzi(j, 4).CooX - (TailleD / 2)
                    DAzi(j, z).Y = TBAzi(j, i).CooY + (TailleD / 2)

                    ' A blanked point is moved to X = −3·LargeurTable, which puts it off the
                    ' table.
                    If TBAzi(j, i).CooY = 0 Or TBAzi(j, i).CooY = 0 Then
                        DAzi(j, z).X = -(LargeurTable * 3)
                    End If

                    ' Row i reads Aa from row i−3, which holds i−3, the row's angle. For example,
                    ' i = 8 gives 5 and a fraction of 0.5, so it gets the middle size; i = 13
                    ' gives 10 and the largest size.
                    If (TBAzi(1, i - 3).Aa / 10) - Math.Truncate(TBAzi(1, i - 3).Aa / 10) = 0.5 Then
                        DAzi(j, z).R = TailleA
                        DAzi(j, z).X = TBAzi(j, 4).CooX - (TailleA / 2)
                        DAzi(j, z).Y = TBAzi(j, i).CooY + (TailleA / 2)
                        If TBAzi(j, i).CooY = 0 Then
                            DAzi(j, z).Y = -(HauteurTable * 3)
                        End If
                    End If
                    If (TBAzi(1, i - 3).Aa / 10) - Math.Truncate(TBAzi(1, i - 3).Aa / 10) = 0 Then
                        DAzi(j, z).R = TailleC
                        DAzi(j, z).X = TBAzi(j, 4).CooX - (TailleC / 2)
                        DAzi(j, z).Y = TBAzi(j, i).CooY + (TailleC / 2)
                        ' In this mode row 3 always has Y = 0, so for that row the point is hidden
                        ' only when row 4 is also 0.
                        If TBAzi(j, i).CooY = 0 And (i > 3 Or TBAzi(j, 4).CooY = 0) Then
                            DAzi(j, z).Y = -(HauteurTable * 3)
                        End If
                    End If
                Next j
                z = z + 1
            Next i

            ' Each title goes 20·uTCy above the first visible point of its column and is centred
            ' by its length. For example, "40°E." has 5 characters and shifts X left by 10·uTCx.
            For j = 1 To NColAzi
                For i = 3 To upDAzi
                    If TBAzi(j, i).CooY <> 0 Then
                        x = Len(TDAzi(j, 1).Titre)         '  tableau des azimuts.
                        L = x
                        TDAzi(j, 1).pAzX = TBAzi(j, 4).CooX - (L / 2) * 4 * uTCx
                        TDAzi(j, 1).pAzY = TBAzi(j, i).CooY + (20 * uTCy)
                        Exit For
                    End If
                Next i
            Next j
            ' Column 1's title is saved so it can be restored after columns with no visible point
            ' are cleared.
            lg = TDAzi(1, 1).Titre

            ' A column whose Y values sum to 0 is treated as empty and loses its title.
            For j = 1 To NColAzi
                n = 0
                For i = 3 To upDAzi
                    n = n + TBAzi(j, i).CooY
                Next i
                If n = 0 Then
                    TDAzi(j, 1).Titre = Nothing
                    TDAzi(j, 1).pAzX = 0
                    TDAzi(j, 1).pAzY = 0
                End If
            Next j
            ' Above 15° of latitude, column 1's title is put back at height 20·uTCy when its row 3
            ' is empty and the title was cleared.
            If Latitude > 15 * JP_DDR Then
                If TBAzi(1, 3).CooY = 0 And TDAzi(1, 1).Titre = Nothing Then
                    x = Len(lg)         '  tableau des azimuts.
                    L = x
                    TDAzi(1, 1).Titre = lg
                    TDAzi(1, 1).pAzX = TBAzi(1, 4).CooX - (L / 2) * 4 * uTCx
                    TDAzi(1, 1).pAzY = 0 + (20 * uTCy)
                End If
            End If

        End If
        '---------------------------------------------------------Dessin des Azimuts CAS 6 Déc
        If optXYCentre.Checked = True Then
            ' In centre mode Y carries Dlty, so a blank is found by the AziY marker rather than by
            ' a zero Y.
            For i = 3 To upDAzi
                For j = 1 To NColAzi
                    DAzi(j, z).R = TailleD
                    DAzi(j, z).X = TBAzi(j, 4).CooX - (TailleD / 2)
                    DAzi(j, z).Y = TBAzi(j, i).CooY + (TailleD / 2)
                    If TBAzi(j, i).AziY = "     --     " Then
                        DAzi(j, z).X = -(LargeurTable * 3)
                    End If
                    '-------------------------------------------------Dessin Azimuts partie negative
                    If TBAzi(j, 4).CooY <= yDécembre Then
                        If TBAzi(j, i).CooY = 0 Then
                            DAzi(j, z).Y = -(HauteurTable * 3)
                        End If
                    End If
                    '------------------------------------------------------------------------------

                    If (TBAzi(1, i - 3).Aa / 10) - Math.Truncate(TBAzi(1, i - 3).Aa / 10) = 0.5 Then
                        DAzi(j, z).R = TailleA
                        DAzi(j, z).X = TBAzi(j, 4).CooX - (TailleA / 2)
                        DAzi(j, z).Y = TBAzi(j, i).CooY + (TailleA / 2)
                        If TBAzi(j, i).AziY = "     --     " Then
                            DAzi(j, z).X = -(LargeurTable * 3)
                        End If

                        If TBAzi(j, 4).CooY <= yDécembre Then
                            If TBAzi(j, i).CooY = 0 Then
                                DAzi(j, z).Y = -(HauteurTable * 3)
                            End If
                        End If
                    End If
                    If (TBAzi(1, i - 3).Aa / 10) - Math.Truncate(TBAzi(1, i - 3).Aa / 10) = 0 Then
                        DAzi(j, z).R = TailleC
                        DAzi(j, z).X = TBAzi(j, 4).CooX - (TailleC / 2)
                        DAzi(j, z).Y = TBAzi(j, i).CooY + (TailleC / 2)
                        If TBAzi(j, i).AziY = "     --     " Then
                            DAzi(j, z).X = -(LargeurTable * 3)
                        End If

                        If TBAzi(j, 4).CooY <= yDécembre Then
                            If TBAzi(j, i).CooY = 0 Then
                                DAzi(j, z).Y = -(HauteurTable * 3)
                            End If
                        End If


                    End If

                Next j
                z = z + 1
            Next i

            ' Titles are placed the same way as in the other mode, above the first row with a
            ' non-zero Y.
            For j = 1 To NColAzi
                For i = 3 To upDAzi
                    If TBAzi(j, i).CooY <> 0 Then
                        x = Len(TDAzi(j, 1).Titre)         '  tableau des azimuts.
                        L = x
                        TDAzi(j, 1).pAzX = TBAzi(j, 4).CooX - (L / 2) * 4 * uTCx
                        TDAzi(j, 1).pAzY = TBAzi(j, i).CooY + (20 * uTCy)
                        Exit For
                    End If
                Next i
            Next j


            For j = 1 To NColAzi
                n = 0
                For i = 3 To upDAzi
                    n = n + TBAzi(j, i).CooY
                Next i
                If n = 0 Then
                    TDAzi(j, 1).Titre = Nothing
                    TDAzi(j, 1).pAzX = 0
                    TDAzi(j, 1).pAzY = 0

                End If
            Next j
        End If
        '-----------------------------------------------------------------FIN Dessin
        flagCHAzi = True
        ' flagAzimutHauteur is set only when flagCHHauteur was already set; otherwise it is left
        ' unchanged.
        If flagCHHauteur = True Then flagAzimutHauteur = True
        '------------------------------------------------------------------fin cas 6 
    End Sub


End Class
