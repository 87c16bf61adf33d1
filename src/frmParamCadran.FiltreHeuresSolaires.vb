' Turns the step table lgHr into drawing geometry for a sundial face: labelled hour lines in
' HeureXY, seven point lists TA to TG taken from columns A to G, and size markers in DcliXY for
' steps that fall between whole hours. Every point is polar, with the radius taken from a column
' value and the angle P fed through Sin for X and Cos for Y. The form's flags choose the order in
' which columns are scanned to set each hour line's shadow length, and whether the outer ends of
' the lines are clipped at ySd. The face bounds left by filtreLimitesDesPointsbrutsCadran set the
' base unit that sizes the markers, and flagDéclinaisonFait is raised last.
Partial Public Class frmParamCadran
    Inherits Form

#Region "FiltreHeuresSolairesSUD"
    ''' <summary>
    ''' Fills HeureXY (hour lines), TA to TG (one point table per column) and DcliXY (markers for
    ''' fractional hours) from lgHr. The steps run in a fixed order: hour lines, then the seven
    ''' tables, then the bounds, then markers sized from those bounds. For the northern
    ''' hemisphere (nord) the south face and the meridional wall scan the columns from A to G.
    ''' </summary>
    Private Sub FiltreHeuresSolaires(nord As Boolean)

        ' itt and ih swap roles between loops: in the hour-line pass itt reads lgHr and ih writes
        ' HeureXY, while in the table and marker passes ih reads lgHr and itt writes.
        Dim itt, ih, jj As Int32

        'Single
        Dim txth, fract As Single
        ' Column values of the current whole-hour row; B to F are scaled by OmbreCoef below, while
        ' A and G are always taken unscaled.
        Dim ax, bx, cx, dx, ex, fx, gx As Single
        Dim omb As Single

        'Double
        Dim d1, d2 As Double
        Dim lg7 As Double

        ' Radius where every hour line starts, one sixth of St; for example St = 60 gives lg7 =
        ' 10, so x1 and y1 sit 10 units from the origin along the angle P.
        lg7 = St / 6


        ' Room for 17 whole-hour lines, indices 0 to 16; the array is trimmed after the scan.
        upHeureXY = 16 '12+3
        ReDim HeureXY(upHeureXY)
        ih = 0
        ' Only rows whose hour has no fractional part become hour lines; ih counts them and is the
        ' write index.
        For itt = 0 To upLgHr
            txth = lgHr(itt).H
            ' Fix truncates toward zero, so H = 9.0 gives fract 0 and the row is kept, while 9.5
            ' gives 0.5 and the row is skipped.
            fract = txth - Fix(lgHr(itt).H)

            If fract = 0 Then

                HeureXY(ih).H = txth
                HeureXY(ih).Heure = txth
                ' P is the line's angle, used later through Sin for X and Cos for Y.
                HeureXY(ih).P = lgHr(itt).P

                ax = lgHr(itt).A  'colonne A

                ' The three coefficient cases scale B to F by 0.75, 1 or 1.25; for example B = 40
                ' becomes 30, 40 or 50.
                If OmbreCoef = 3 Then '04/11/2023
                    bx = lgHr(itt).B * 0.75 'colonne B
                    cx = lgHr(itt).C * 0.75 'colonne C
                    dx = lgHr(itt).D * 0.75 'colonne D
                    ex = lgHr(itt).E * 0.75 'colonne E
                    fx = lgHr(itt).F * 0.75 'colonne F
                End If

                If OmbreCoef = 4 Then '04/11/2023
                    bx = lgHr(itt).B  'colonne B
                    cx = lgHr(itt).C  'colonne C
                    dx = lgHr(itt).D  'colonne D
                    ex = lgHr(itt).E  'colonne E
                    fx = lgHr(itt).F  'colonne F
                End If

                If OmbreCoef = 5 Then '04/11/2023
                    bx = lgHr(itt).B * 1.25 'colonne B
                    cx = lgHr(itt).C * 1.25 'colonne C
                    dx = lgHr(itt).D * 1.25 'colonne D
                    ex = lgHr(itt).E * 1.25 'colonne E
                    fx = lgHr(itt).F * 1.25 'colonne F
                End If

                gx = lgHr(itt).G  'colonne G

                ' Starts from G and tests F down to B. Once one of them exceeds the running value,
                ' the value becomes PtocMax, and the later tests compare against PtocMax. A
                ' replaces the result only if it is larger still. In the north, see the next block.
                If (flagSud Or flagMéridional) And Not nord Then
                    ' Worked case: with gx = 5 and fx = 7, omb becomes PtocMax at the F test; if
                    ' ax = 9 is above PtocMax, A wins and omb = 9; if B to F and A are all below
                    ' G, omb stays 5.
                    omb = gx
                    If omb < fx Then omb = lgHr(itt).PtocMax
                    If omb < ex Then omb = lgHr(itt).PtocMax
                    If omb < dx Then omb = lgHr(itt).PtocMax
                    If omb < cx Then omb = lgHr(itt).PtocMax
                    If omb < bx Then omb = lgHr(itt).PtocMax
                    If omb < ax Then omb = ax
                End If


                ' Morning faces, and south or meridional faces in the north, scan the other way,
                ' from A to G, with G allowed to win at the end. The blocks run in sequence, so
                ' the last one whose condition holds sets omb.
                If (flagMatinSoir And flagMatin) Or ((flagSud Or flagMéridional) And nord) Then

                    ' For example ax = 4 and bx = 6 make omb PtocMax at the B test; gx then
                    ' replaces it only if gx is larger than PtocMax.
                    omb = ax
                    If omb < bx Then omb = lgHr(itt).PtocMax
                    If omb < cx Then omb = lgHr(itt).PtocMax
                    If omb < dx Then omb = lgHr(itt).PtocMax
                    If omb < ex Then omb = lgHr(itt).PtocMax
                    If omb < fx Then omb = lgHr(itt).PtocMax
                    If omb < gx Then omb = gx

                End If

                If (flagMatinSoir And flagSoir) Then

                    ' Evening faces use the same A-to-G order as morning faces.
                    omb = ax
                    If omb < bx Then omb = lgHr(itt).PtocMax
                    If omb < cx Then omb = lgHr(itt).PtocMax
                    If omb < dx Then omb = lgHr(itt).PtocMax
                    If omb < ex Then omb = lgHr(itt).PtocMax
                    If omb < fx Then omb = lgHr(itt).PtocMax
                    If omb < gx Then omb = gx

                End If

                ' The chosen length becomes the drawn length of the line; a zero is replaced by a
                ' fixed multiple of St in the coordinate passes below.
                HeureXY(ih).LMax = omb '09/11/2023   ombreStickPlusLongue

                'pour polaire ne pas imprimer les heures sans ombres solaires
                If (lgHr(itt).Dec22 = "    o    " And lgHr(itt).Juin21 = "    o    ") Then
                    ' Set when the Dec22 and Juin21 fields both hold the same literal marker text;
                    ' the south and meridional pass below turns "out" into a zero-length line with
                    ' no label.
                    HeureXY(ih).Heure = "out"  '05/04/2023
                End If

                ' ih advances only for whole hours, so it ends as the count of hour lines written.
                ih = ih + 1
            End If
        Next
        ' Keeps indices 0 to ih - 3, dropping the last two lines written; for example 15
        ' whole-hour rows give upHeureXY = 12, so 13 lines remain.
        upHeureXY = ih - 3 '05/04/2023 12-5=7

        ' Preserve keeps the values already written for the lines that remain.
        ReDim Preserve HeureXY(upHeureXY)

        ' On a southern-hemisphere meridional face outside Greenwich mode, the first line's angle
        ' is forced to about π/2 radians, so Sin is 1, Cos is nearly 0 and the line lies along the
        ' X axis.
        If (FlagHemiSud And flagMéridional) Then '13/11/2023
            If flagGreenwich = False Then
                HeureXY(0).P = 1.5707964 '90  03/03/2023
            End If
        End If

        ' On south and meridional faces each line runs from radius lg7 out to LMax + lg7 along its
        ' angle, with a label point beyond it.
        If (flagSud Or flagMéridional) Then
            For itt = 0 To upHeureXY
                Angle = HeureXY(itt).P
                HeureXY(itt).x1 = lg7 * Math.Sin(Angle)
                HeureXY(itt).y1 = lg7 * Math.Cos(Angle)

                ' A zero length falls back to a multiple of St that depends on OmbreCoef: 2.5, 3
                ' or 4 times St; with St = 60 and OmbreCoef 4 that is 180.
                If HeureXY(itt).LMax = 0 Then
                    If OmbreCoef = 3 Then '29/10/2023
                        HeureXY(itt).LMax = (St * 2.5) 'ATTENTION à adapter
                    End If
                    If OmbreCoef = 4 Then
                        HeureXY(itt).LMax = (St * 3) 'ATTENTION à adapter
                    End If
                    If OmbreCoef = 5 Then
                        HeureXY(itt).LMax = (St * 4) 'ATTENTION à adapter
                    End If
                End If

                ' Continuing the example with lg7 = 10 and LMax = 180, x2 = 190·sin P and y2 =
                ' 190·cos P, while x3 = 194·sin P; y3 uses the same radius as y2, so the label
                ' point is pushed out along X only.
                HeureXY(itt).x2 = (HeureXY(itt).LMax + lg7) * Math.Sin(Angle)
                HeureXY(itt).y2 = (HeureXY(itt).LMax + lg7) * Math.Cos(Angle)
                HeureXY(itt).x3 = (HeureXY(itt).LMax + (lg7 * 1.4)) * Math.Sin(Angle)
                HeureXY(itt).y3 = (HeureXY(itt).LMax + lg7) * Math.Cos(Angle)

                ' Lines marked "out" collapse to the origin and lose their label, so nothing is
                ' drawn for them.
                If HeureXY(itt).Heure = "out" Then '05/04/2023
                    HeureXY(itt).x1 = 0
                    HeureXY(itt).y1 = 0
                    HeureXY(itt).x2 = 0
                    HeureXY(itt).y2 = 0
                    HeureXY(itt).x3 = 0
                    HeureXY(itt).y3 = 0
                    HeureXY(itt).Heure = Nothing
                End If
            Next

        End If

        ' Meridional faces blank the first line and one more; outside Greenwich mode the second is
        ' index 12, which needs upHeureXY of at least 12.
        If flagMéridional Then
            If flagGreenwich = False Then '26/03/2023
                For itt = 0 To upHeureXY
                    'SUPPRESSION d'heures pour midi
                    HeureXY(0).x1 = 0
                    HeureXY(0).y1 = 0
                    HeureXY(0).x2 = 0
                    HeureXY(0).y2 = 0
                    HeureXY(0).x3 = 0
                    HeureXY(0).y3 = 0
                    HeureXY(0).Heure = Nothing

                    HeureXY(12).x1 = 0
                    HeureXY(12).y1 = 0
                    HeureXY(12).x2 = 0
                    HeureXY(12).y2 = 0
                    HeureXY(12).x3 = 0
                    HeureXY(12).y3 = 0
                    HeureXY(12).Heure = Nothing
                Next
            End If

            ' In Greenwich mode the first line and the last kept line, at index upHeureXY, are
            ' blanked.
            If flagGreenwich Then '26/03/2023
                For itt = 0 To upHeureXY
                    'SUPPRESSION d'heures pour midi
                    HeureXY(0).x1 = 0
                    HeureXY(0).y1 = 0
                    HeureXY(0).x2 = 0
                    HeureXY(0).y2 = 0
                    HeureXY(0).x3 = 0
                    HeureXY(0).y3 = 0
                    HeureXY(0).Heure = Nothing

                    HeureXY(upHeureXY).x1 = 0
                    HeureXY(upHeureXY).y1 = 0
                    HeureXY(upHeureXY).x2 = 0
                    HeureXY(upHeureXY).y2 = 0
                    HeureXY(upHeureXY).x3 = 0
                    HeureXY(upHeureXY).y3 = 0
                    HeureXY(upHeureXY).Heure = Nothing
                Next
            End If

        End If

        ' Morning faces rebuild every line with the same formulas as the south pass, with no "out"
        ' check, and then clip the outer ends in a second loop.
        If (flagMatinSoir And flagMatin) Then

            For itt = 0 To upHeureXY
                Angle = HeureXY(itt).P
                HeureXY(itt).x1 = lg7 * Math.Sin(Angle)
                HeureXY(itt).y1 = lg7 * Math.Cos(Angle)

                If HeureXY(itt).LMax = 0 Then
                    If OmbreCoef = 3 Then '29/10/2023
                        HeureXY(itt).LMax = (St * 2.5) 'ATTENTION à adapter
                    End If
                    If OmbreCoef = 4 Then
                        HeureXY(itt).LMax = (St * 3) 'ATTENTION à adapter
                    End If
                    If OmbreCoef = 5 Then
                        HeureXY(itt).LMax = (St * 4) 'ATTENTION à adapter
                    End If
                End If

                HeureXY(itt).x2 = (HeureXY(itt).LMax + lg7) * Math.Sin(Angle)
                HeureXY(itt).y2 = (HeureXY(itt).LMax + lg7) * Math.Cos(Angle)
                HeureXY(itt).x3 = (HeureXY(itt).LMax + (lg7 * 1.4)) * Math.Sin(Angle)
                HeureXY(itt).y3 = (HeureXY(itt).LMax + lg7) * Math.Cos(Angle)

            Next


            For itt = 0 To upHeureXY
                Angle = HeureXY(itt).P 'quand y2 < ySud alors x2 reste comme il est il atteint [..it ne peut pas dépasser ], y2=ySud, y3=y2+(lg7/2), x3=x2
                ' An outer end beyond ySd is pulled back along its own line: y2 becomes ySd and x2
                ' shrinks by the same ratio. For example x2 = 80, y2 = 150 and ySd = 100 give x2 =
                ' 53.3 and y2 = 100, and with lg7 = 10 the label point lands at (53.3, 105).
                If HeureXY(itt).y2 > ySd Then
                    d1 = ySd
                    d2 = HeureXY(itt).y2
                    HeureXY(itt).y2 = ySd
                    HeureXY(itt).x2 = HeureXY(itt).x2 * (d1 / d2)
                    HeureXY(itt).x3 = HeureXY(itt).x2
                    HeureXY(itt).y3 = HeureXY(itt).y2 + CSng(lg7 / 2)
                End If
            Next

        End If

        ' Evening faces use the same build-then-clip sequence as morning faces.
        If (flagMatinSoir And flagSoir) Then

            For itt = 0 To upHeureXY
                Angle = HeureXY(itt).P
                HeureXY(itt).x1 = lg7 * Math.Sin(Angle)
                HeureXY(itt).y1 = lg7 * Math.Cos(Angle)

                If HeureXY(itt).LMax = 0 Then
                    If OmbreCoef = 3 Then '29/10/2023
                        HeureXY(itt).LMax = (St * 2.5) 'ATTENTION à adapter
                    End If
                    If OmbreCoef = 4 Then
                        HeureXY(itt).LMax = (St * 3) 'ATTENTION à adapter
                    End If
                    If OmbreCoef = 5 Then
                        HeureXY(itt).LMax = (St * 4) 'ATTENTION à adapter
                    End If
                End If

                HeureXY(itt).x2 = (HeureXY(itt).LMax + lg7) * Math.Sin(Angle)
                HeureXY(itt).y2 = (HeureXY(itt).LMax + lg7) * Math.Cos(Angle)
                HeureXY(itt).x3 = (HeureXY(itt).LMax + (lg7 * 1.4)) * Math.Sin(Angle)
                HeureXY(itt).y3 = (HeureXY(itt).LMax + lg7) * Math.Cos(Angle)

            Next

            For itt = 0 To upHeureXY
                Angle = HeureXY(itt).P 'quand y2 < ySud alors x2 reste comme il est il atteint [..it ne peut pas dépasser ], y2=ySud, y3=y2+(lg7/2), x3=x2
                If HeureXY(itt).y2 > ySd Then
                    d1 = ySd
                    d2 = HeureXY(itt).y2
                    HeureXY(itt).y2 = ySd
                    HeureXY(itt).x2 = HeureXY(itt).x2 * (d1 / d2)
                    HeureXY(itt).x3 = HeureXY(itt).x2
                    HeureXY(itt).y3 = HeureXY(itt).y2 + CSng(lg7 / 2)
                End If
            Next

        End If

        'Coloriage d'une heure d'ombre Tableau A mars 2023
        itt = 0 'pour éviter les erreurs
        ' Each column table is first sized to 1261 slots, indices 0 to 1260, and then shrunk to
        ' the number of nonzero points found.
        upTA = 1260 '12600 * 15 / 60
        ReDim TA(upTA)  '3438

        'A Colonne A
        For ih = 0 To upLgHr
            ' Every row is written at slot itt, but the slot advances only when A is nonzero, so a
            ' zero-length row is overwritten by the next row. For A values 0, 5, 0, 8 the rows
            ' with 5 and 8 end at slots 0 and 1, and itt = 2.
            Angle = lgHr(ih).P
            TA(itt).HrcRad = lgHr(ih).HrcRad
            TA(itt).X = lgHr(ih).A * Math.Sin(Angle)
            TA(itt).Y = lgHr(ih).A * Math.Cos(Angle)

            If lgHr(ih).A = 0 Then
            Else
                itt = itt + 1 '25/10/2023 à cFranche=4
                jj = 1
            End If
        Next

        ' upTA equals the count of nonzero points, so the kept range 0 to upTA has one more slot
        ' than there are points; that top slot holds the last zero-A row written after the final
        ' nonzero one, if any.
        upTA = itt '16293-3 = 16290 comme Tableau B  27/02/2023
        ReDim Preserve TA(upTA)

        'B Colonne B   
        upTB = 1260 '12600 * 15 / 60
        ' B to G repeat the A pass, each on its own column and counter; these tables use the raw
        ' lgHr values, not the OmbreCoef-scaled bx to fx used for line lengths.
        ReDim TB(upTB)  '3438

        ' itt restarts at zero for each table because the previous pass left it at that table's
        ' count.
        itt = 0
        For ih = 0 To upLgHr
            Angle = lgHr(ih).P
            TB(itt).HrcRad = lgHr(ih).HrcRad
            TB(itt).X = lgHr(ih).B * Math.Sin(Angle)
            TB(itt).Y = lgHr(ih).B * Math.Cos(Angle)

            If lgHr(ih).B = 0 Then
            Else
                itt = itt + 1
                jj = 1
            End If
        Next

        upTB = itt '16293-3 = 16290 comme Tableau B  27/02/2023
        ReDim Preserve TB(upTB)

        'C Colonne C   
        upTC = 1260 '12600 * 15 / 60
        ReDim TC(upTC)  '3438

        itt = 0
        For ih = 0 To upLgHr
            Angle = lgHr(ih).P
            TC(itt).HrcRad = lgHr(ih).HrcRad
            TC(itt).X = lgHr(ih).C * Math.Sin(Angle)
            TC(itt).Y = lgHr(ih).C * Math.Cos(Angle)

            If lgHr(ih).C = 0 Then
            Else
                itt = itt + 1
                jj = 1
            End If
        Next

        upTC = itt '16293-3 = 16290 comme Tableau C  27/02/2023
        ReDim Preserve TC(upTC)

        'D Colonne D   
        upTD = 1260 '12600 * 15 / 60
        ReDim TD(upTD)  '3438

        itt = 0
        For ih = 0 To upLgHr
            Angle = lgHr(ih).P
            TD(itt).HrcRad = lgHr(ih).HrcRad
            TD(itt).X = lgHr(ih).D * Math.Sin(Angle)
            TD(itt).Y = lgHr(ih).D * Math.Cos(Angle)

            If lgHr(ih).D = 0 Then
            Else
                itt = itt + 1
                jj = 1
            End If
        Next

        upTD = itt '16293-3 = 16290 comme Tableau D  27/02/2023
        ReDim Preserve TD(upTD)

        'E Colonne E   
        upTE = 1260 '12600 * 15 / 60
        ReDim TE(upTE)  '3438

        itt = 0
        For ih = 0 To upLgHr
            Angle = lgHr(ih).P
            TE(itt).HrcRad = lgHr(ih).HrcRad
            TE(itt).X = lgHr(ih).E * Math.Sin(Angle)
            TE(itt).Y = lgHr(ih).E * Math.Cos(Angle)

            If lgHr(ih).E = 0 Then
            Else
                itt = itt + 1
                jj = 1
            End If
        Next

        upTE = itt '16293-3 = 16290 comme Tableau E  27/02/2023
        ReDim Preserve TE(upTE)

        'F Colonne f   
        upTF = 1260 '12600 * 15 / 60
        ReDim TF(upTF)  '3438

        itt = 0
        For ih = 0 To upLgHr
            Angle = lgHr(ih).P
            TF(itt).HrcRad = lgHr(ih).HrcRad
            TF(itt).X = lgHr(ih).F * Math.Sin(Angle)
            TF(itt).Y = lgHr(ih).F * Math.Cos(Angle)

            If lgHr(ih).F = 0 Then
            Else
                itt = itt + 1
                jj = 1
            End If
        Next

        upTF = itt '16293-3 = 16290 comme Tableau F  27/02/2023
        ReDim Preserve TF(upTF)

        'G Colonne G   
        upTG = 1260 '12600 * 15 / 60
        ' G is the last table; once it is trimmed, all seven point lists are ready for the bounds
        ' step.
        ReDim TG(upTG)  '3438

        itt = 0
        For ih = 0 To upLgHr
            Angle = lgHr(ih).P
            TG(itt).HrcRad = lgHr(ih).HrcRad
            TG(itt).X = lgHr(ih).G * Math.Sin(Angle)
            TG(itt).Y = lgHr(ih).G * Math.Cos(Angle)

            If lgHr(ih).G = 0 Then
            Else
                itt = itt + 1
                jj = 1
            End If
        Next

        upTG = itt '16293-3 = 16290 comme Tableau G  27/02/2023
        ReDim Preserve TG(upTG)

        ' The bounds are read from xXmin, yYmin, xXmax and yYmax right after this call, so the
        ' call has to come before the marker sizes are computed.
        Call filtreLimitesDesPointsbrutsCadran()

        XcadMin = xXmin : YcadMin = yYmin
        XcadMax = xXmax : YcadMax = yYmax

        Dim Larg, Haut As Single '03/04/2023
        ' Width and height of the face, taken from those bounds.
        LCad = XcadMax - XcadMin '05/04/2023
        HCad = YcadMax - YcadMin '05/04/2023

        ' The base unit is the mean of width and height divided by 1000; for example LCad = 400
        ' and HCad = 200 give uBaCx = 0.3, so Larg = 0.6, Haut = 0.99 and Rayon = 1.38.
        uBaCx = (LCad + HCad) / 2 / 1000 '06/04/2023 'C'est l'unité de base du cadran
        Larg = (uBaCx * 2)
        Haut = (uBaCx * 3.3)

        Dim Rayon As Single
        Rayon = (uBaCx * 4.6)

        ' One marker row per lgHr row, so the indices match lgHr. In the second dimension, slot 0
        ' holds the hour, slot 1 the marker size in R and Ro, and slots 2 to 8 columns A to G;
        ' slot 9 is not written here.
        upDcliXY = upLgHr
        ReDim DcliXY(upDcliXY, 9)

        For ih = 0 To upLgHr  '3437

            DcliXY(ih, 0).H = lgHr(ih).H

            txth = DcliXY(ih, 0).H           'txth en heures à partir de 0 jusqu'à 12.9999
            Angle = lgHr(ih).P 'en radians
            ' Same fraction rule as the hour-line scan; for example H = 7.25 gives fract 0.25.
            fract = txth - Fix(lgHr(ih).H)

            ' Whole hours get no marker, because those rows already form HeureXY: the size and all
            ' seven points are zeroed.
            If fract = 0 Then
                DcliXY(ih, 1).R = 0     '(0/2 = 0)
                DcliXY(ih, 1).Ro = 0    '(0/2 = 0)
                'aX
                DcliXY(ih, 2).X = 0
                DcliXY(ih, 2).Y = 0
                DcliXY(ih, 2).Xo = 0
                DcliXY(ih, 2).Yo = 0
                'bX
                DcliXY(ih, 3).X = 0
                DcliXY(ih, 3).Y = 0
                DcliXY(ih, 3).Xo = 0
                DcliXY(ih, 3).Yo = 0
                'cX
                DcliXY(ih, 4).X = 0
                DcliXY(ih, 4).Y = 0
                DcliXY(ih, 4).Xo = 0
                DcliXY(ih, 4).Yo = 0
                'dX
                DcliXY(ih, 5).X = 0
                DcliXY(ih, 5).Y = 0
                DcliXY(ih, 5).Xo = 0
                DcliXY(ih, 5).Yo = 0
                'eX
                DcliXY(ih, 6).X = 0
                DcliXY(ih, 6).Y = 0
                DcliXY(ih, 6).Xo = 0
                DcliXY(ih, 6).Yo = 0
                'fX
                DcliXY(ih, 7).X = 0
                DcliXY(ih, 7).Y = 0
                DcliXY(ih, 7).Xo = 0
                DcliXY(ih, 7).Yo = 0
                'gX
                DcliXY(ih, 8).X = 0
                DcliXY(ih, 8).Y = 0
                DcliXY(ih, 8).Xo = 0
                DcliXY(ih, 8).Yo = 0

            End If

            'si hrrationnelle faýre l'alignement en a_X b_X etc...
            If fract <> 0 Then

                ' Any fraction first gets the smallest size, Larg, with Ro 8; the quarter and half
                ' blocks below overwrite it, so other fractions such as 0.1 keep Larg. X and Y sit
                ' half a size from the centre (Xo, Yo), left on X and up on Y.
                DcliXY(ih, 1).R = Larg '( 2 / 2 = 1)
                DcliXY(ih, 1).Ro = 8 '(1 * 8 = 8)
                'aX
                DcliXY(ih, 2).X = (lgHr(ih).A * Math.Sin(Angle)) - (Larg / 2) '(2 / 2 = 1)
                DcliXY(ih, 2).Y = (lgHr(ih).A * Math.Cos(Angle)) + (Larg / 2) '(2 / 2 = 1)
                DcliXY(ih, 2).Xo = (lgHr(ih).A * Math.Sin(Angle)) '(2 / 2 = 1)
                DcliXY(ih, 2).Yo = (lgHr(ih).A * Math.Cos(Angle)) '(2 / 2 = 1)
                'bX
                DcliXY(ih, 3).X = (lgHr(ih).B * Math.Sin(Angle)) - (Larg / 2) '(2 / 2 = 1)
                DcliXY(ih, 3).Y = (lgHr(ih).B * Math.Cos(Angle)) + (Larg / 2) '(2 / 2 = 1)
                DcliXY(ih, 3).Xo = (lgHr(ih).B * Math.Sin(Angle)) '(2 / 2 = 1)
                DcliXY(ih, 3).Yo = (lgHr(ih).B * Math.Cos(Angle)) '(2 / 2 = 1)
                'cX
                DcliXY(ih, 4).X = (lgHr(ih).C * Math.Sin(Angle)) - (Larg / 2) '(2 / 2 = 1)
                DcliXY(ih, 4).Y = (lgHr(ih).C * Math.Cos(Angle)) + (Larg / 2) '(2 / 2 = 1)
                DcliXY(ih, 4).Xo = (lgHr(ih).C * Math.Sin(Angle)) '(2 / 2 = 1)
                DcliXY(ih, 4).Yo = (lgHr(ih).C * Math.Cos(Angle)) '(2 / 2 = 1)
                'dX
                DcliXY(ih, 5).X = (lgHr(ih).D * Math.Sin(Angle)) - (Larg / 2) '(2 / 2 = 1)
                DcliXY(ih, 5).Y = (lgHr(ih).D * Math.Cos(Angle)) + (Larg / 2) '(2 / 2 = 1)
                DcliXY(ih, 5).Xo = (lgHr(ih).D * Math.Sin(Angle)) '(2 / 2 = 1)
                DcliXY(ih, 5).Yo = (lgHr(ih).D * Math.Cos(Angle)) '(2 / 2 = 1)
                'eX
                DcliXY(ih, 6).X = (lgHr(ih).E * Math.Sin(Angle)) - (Larg / 2) '(2 / 2 = 1)
                DcliXY(ih, 6).Y = (lgHr(ih).E * Math.Cos(Angle)) + (Larg / 2) '(2 / 2 = 1)
                DcliXY(ih, 6).Xo = (lgHr(ih).E * Math.Sin(Angle)) '(2 / 2 = 1)
                DcliXY(ih, 6).Yo = (lgHr(ih).E * Math.Cos(Angle)) '(2 / 2 = 1)
                'fX
                DcliXY(ih, 7).X = (lgHr(ih).F * Math.Sin(Angle)) - (Larg / 2) '(2 / 2 = 1)
                DcliXY(ih, 7).Y = (lgHr(ih).F * Math.Cos(Angle)) + (Larg / 2) '(2 / 2 = 1)
                DcliXY(ih, 7).Xo = (lgHr(ih).F * Math.Sin(Angle)) '(2 / 2 = 1)
                DcliXY(ih, 7).Yo = (lgHr(ih).F * Math.Cos(Angle)) '(2 / 2 = 1)
                'gX
                DcliXY(ih, 8).X = (lgHr(ih).G * Math.Sin(Angle)) - (Larg / 2) '(2 / 2 = 1)
                DcliXY(ih, 8).Y = (lgHr(ih).G * Math.Cos(Angle)) + (Larg / 2) '(2 / 2 = 1)
                DcliXY(ih, 8).Xo = (lgHr(ih).G * Math.Sin(Angle)) '(2 / 2 = 1)
                DcliXY(ih, 8).Yo = (lgHr(ih).G * Math.Cos(Angle)) '(2 / 2 = 1)
            End If

            ' Quarter and three-quarter steps get the middle size, Haut, with Ro 12. The test is
            ' an exact comparison, which matches values such as 7.25 that a Single holds exactly.
            If fract = 0.25 Or fract = 0.75 Then

                DcliXY(ih, 1).R = Haut '( 12 / 2 = 6)
                DcliXY(ih, 1).Ro = 12 '(1 * 12 = 12)
                'aX
                DcliXY(ih, 2).X = (lgHr(ih).A * Math.Sin(Angle)) - (Haut / 2) '(12 / 2 = 6)
                DcliXY(ih, 2).Y = (lgHr(ih).A * Math.Cos(Angle)) + (Haut / 2) '(12 / 2 = 6)
                DcliXY(ih, 2).Xo = (lgHr(ih).A * Math.Sin(Angle)) '(12 / 2 = 6)
                DcliXY(ih, 2).Yo = (lgHr(ih).A * Math.Cos(Angle)) '(12 / 2 = 6)
                'bX
                DcliXY(ih, 3).X = (lgHr(ih).B * Math.Sin(Angle)) - (Haut / 2) '(12 / 2 = 6)
                DcliXY(ih, 3).Y = (lgHr(ih).B * Math.Cos(Angle)) + (Haut / 2) '(12 / 2 = 6)
                DcliXY(ih, 3).Xo = (lgHr(ih).B * Math.Sin(Angle)) '(12 / 2 = 6)
                DcliXY(ih, 3).Yo = (lgHr(ih).B * Math.Cos(Angle)) '(12 / 2 = 6)
                'cX
                DcliXY(ih, 4).X = (lgHr(ih).C * Math.Sin(Angle)) - (Haut / 2) '(12 / 2 = 6)
                DcliXY(ih, 4).Y = (lgHr(ih).C * Math.Cos(Angle)) + (Haut / 2) '(12 / 2 = 6)
                DcliXY(ih, 4).Xo = (lgHr(ih).C * Math.Sin(Angle)) '(12 / 2 = 6)
                DcliXY(ih, 4).Yo = (lgHr(ih).C * Math.Cos(Angle)) '(12 / 2 = 6)
                'dX
                DcliXY(ih, 5).X = (lgHr(ih).D * Math.Sin(Angle)) - (Haut / 2) '(12 / 2 = 6)
                DcliXY(ih, 5).Y = (lgHr(ih).D * Math.Cos(Angle)) + (Haut / 2) '(12 / 2 = 6)
                DcliXY(ih, 5).Xo = (lgHr(ih).D * Math.Sin(Angle)) '(12 / 2 = 6)
                DcliXY(ih, 5).Yo = (lgHr(ih).D * Math.Cos(Angle)) '(12 / 2 = 6)
                'eX
                DcliXY(ih, 6).X = (lgHr(ih).E * Math.Sin(Angle)) - (Haut / 2) '(12 / 2 = 6)
                DcliXY(ih, 6).Y = (lgHr(ih).E * Math.Cos(Angle)) + (Haut / 2) '(12 / 2 = 6)
                DcliXY(ih, 6).Xo = (lgHr(ih).E * Math.Sin(Angle)) '(12 / 2 = 6)
                DcliXY(ih, 6).Yo = (lgHr(ih).E * Math.Cos(Angle)) '(12 / 2 = 6)
                'fX
                DcliXY(ih, 7).X = (lgHr(ih).F * Math.Sin(Angle)) - (Haut / 2) '(12 / 2 = 6)
                DcliXY(ih, 7).Y = (lgHr(ih).F * Math.Cos(Angle)) + (Haut / 2) '(12 / 2 = 6)
                DcliXY(ih, 7).Xo = (lgHr(ih).F * Math.Sin(Angle)) '(12 / 2 = 6)
                DcliXY(ih, 7).Yo = (lgHr(ih).F * Math.Cos(Angle)) '(12 / 2 = 6)
                'gX
                DcliXY(ih, 8).X = (lgHr(ih).G * Math.Sin(Angle)) - (Haut / 2) '(12 / 2 = 6)
                DcliXY(ih, 8).Y = (lgHr(ih).G * Math.Cos(Angle)) + (Haut / 2) '(12 / 2 = 6)
                DcliXY(ih, 8).Xo = (lgHr(ih).G * Math.Sin(Angle)) '(12 / 2 = 6)
                DcliXY(ih, 8).Yo = (lgHr(ih).G * Math.Cos(Angle)) '(12 / 2 = 6)
            End If

            ' Half hours get the largest size, Rayon, with Ro 16; with uBaCx = 0.3 the box corner
            ' sits 0.69 left of and 0.69 above the centre.
            If fract = 0.5 Then
                DcliXY(ih, 1).R = Rayon
                DcliXY(ih, 1).Ro = 16 '(1 * 16 = 16)
                'aX
                DcliXY(ih, 2).X = (lgHr(ih).A * Math.Sin(Angle)) - (Rayon / 2)
                DcliXY(ih, 2).Y = (lgHr(ih).A * Math.Cos(Angle)) + (Rayon / 2)
                DcliXY(ih, 2).Xo = (lgHr(ih).A * Math.Sin(Angle))
                DcliXY(ih, 2).Yo = (lgHr(ih).A * Math.Cos(Angle))
                'bX
                DcliXY(ih, 3).X = (lgHr(ih).B * Math.Sin(Angle)) - (Rayon / 2)
                DcliXY(ih, 3).Y = (lgHr(ih).B * Math.Cos(Angle)) + (Rayon / 2)
                DcliXY(ih, 3).Xo = (lgHr(ih).B * Math.Sin(Angle))
                DcliXY(ih, 3).Yo = (lgHr(ih).B * Math.Cos(Angle))
                'cX
                DcliXY(ih, 4).X = (lgHr(ih).C * Math.Sin(Angle)) - (Rayon / 2)
                DcliXY(ih, 4).Y = (lgHr(ih).C * Math.Cos(Angle)) + (Rayon / 2)
                DcliXY(ih, 4).Xo = (lgHr(ih).C * Math.Sin(Angle))
                DcliXY(ih, 4).Yo = (lgHr(ih).C * Math.Cos(Angle))
                'dX
                DcliXY(ih, 5).X = (lgHr(ih).D * Math.Sin(Angle)) - (Rayon / 2)
                DcliXY(ih, 5).Y = (lgHr(ih).D * Math.Cos(Angle)) + (Rayon / 2)
                DcliXY(ih, 5).Xo = (lgHr(ih).D * Math.Sin(Angle))
                DcliXY(ih, 5).Yo = (lgHr(ih).D * Math.Cos(Angle))
                'eX
                DcliXY(ih, 6).X = (lgHr(ih).E * Math.Sin(Angle)) - (Rayon / 2)
                DcliXY(ih, 6).Y = (lgHr(ih).E * Math.Cos(Angle)) + (Rayon / 2)
                DcliXY(ih, 6).Xo = (lgHr(ih).E * Math.Sin(Angle))
                DcliXY(ih, 6).Yo = (lgHr(ih).E * Math.Cos(Angle))
                'fX
                DcliXY(ih, 7).X = (lgHr(ih).F * Math.Sin(Angle)) - (Rayon / 2)
                DcliXY(ih, 7).Y = (lgHr(ih).F * Math.Cos(Angle)) + (Rayon / 2)
                DcliXY(ih, 7).Xo = (lgHr(ih).F * Math.Sin(Angle))
                DcliXY(ih, 7).Yo = (lgHr(ih).F * Math.Cos(Angle))
                'gX
                DcliXY(ih, 8).X = (lgHr(ih).G * Math.Sin(Angle)) - (Rayon / 2)
                DcliXY(ih, 8).Y = (lgHr(ih).G * Math.Cos(Angle)) + (Rayon / 2)
                DcliXY(ih, 8).Xo = (lgHr(ih).G * Math.Sin(Angle))
                DcliXY(ih, 8).Yo = (lgHr(ih).G * Math.Cos(Angle))
            End If

            'si a == 0 alors fair X et Y = 0
            If lgHr(ih).A = 0 Then
                ' This runs after the size choice, so a zero-length column clears its own point
                ' whatever the fraction. R and Ro are zeroed on the column slot itself, and the
                ' row size in slot 1 is kept.
                DcliXY(ih, 2).X = 0
                DcliXY(ih, 2).Y = 0
                DcliXY(ih, 2).R = 0
                DcliXY(ih, 2).Ro = 0
                DcliXY(ih, 2).Xo = 0
                DcliXY(ih, 2).Yo = 0
            End If
            'identique pour B, C, D, E, F, G
            If lgHr(ih).B = 0 Then
                DcliXY(ih, 3).X = 0
                DcliXY(ih, 3).Y = 0
                DcliXY(ih, 3).R = 0
                DcliXY(ih, 3).Ro = 0
                DcliXY(ih, 3).Xo = 0
                DcliXY(ih, 3).Yo = 0
            End If
            If lgHr(ih).C = 0 Then
                DcliXY(ih, 4).X = 0
                DcliXY(ih, 4).Y = 0
                DcliXY(ih, 4).R = 0
                DcliXY(ih, 4).Ro = 0
                DcliXY(ih, 4).Xo = 0
                DcliXY(ih, 4).Yo = 0
            End If
            If lgHr(ih).D = 0 Then
                DcliXY(ih, 5).X = 0
                DcliXY(ih, 5).Y = 0
                DcliXY(ih, 5).R = 0
                DcliXY(ih, 5).Ro = 0
                DcliXY(ih, 5).Xo = 0
                DcliXY(ih, 5).Yo = 0
            End If
            If lgHr(ih).E = 0 Then
                DcliXY(ih, 6).X = 0
                DcliXY(ih, 6).Y = 0
                DcliXY(ih, 6).R = 0
                DcliXY(ih, 6).Ro = 0
                DcliXY(ih, 6).Xo = 0
                DcliXY(ih, 6).Yo = 0
            End If
            If lgHr(ih).F = 0 Then
                DcliXY(ih, 7).X = 0
                DcliXY(ih, 7).Y = 0
                DcliXY(ih, 7).R = 0
                DcliXY(ih, 7).Ro = 0
                DcliXY(ih, 7).Xo = 0
                DcliXY(ih, 7).Yo = 0
            End If
            If lgHr(ih).G = 0 Then
                DcliXY(ih, 8).X = 0
                DcliXY(ih, 8).Y = 0
                DcliXY(ih, 8).R = 0
                DcliXY(ih, 8).Ro = 0
                DcliXY(ih, 8).Xo = 0
                DcliXY(ih, 8).Yo = 0
            End If

        Next ' ih

        ' Raised only after the hour lines, the seven tables and the markers have all been filled.
        flagDéclinaisonFait = True

    End Sub

#End Region 'FiltreHeuresSolairesSUD

End Class
