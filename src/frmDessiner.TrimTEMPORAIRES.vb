Imports System.Math
Imports System.Drawing.Drawing2D


Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    Private Sub FILTRERlaTable()

        Dim J, I, ii As Integer
        Dim xGH, xDH, yHt, yBs As Single
        ' The frame bounds come from DssTabH: element 1 gives the left edge (x1) and the bottom
        ' (y1), element 4 gives the right edge (x1), and element 2 gives the top (y2).
        xGH = DssTabH(1).x1
        xDH = DssTabH(4).x1
        yBs = DssTabH(1).y1
        yHt = DssTabH(2).y2

        ' Shrinks the frame by 1% of its width on each side and by 1/90 of its height at top and
        ' bottom, so points lying on or very near the border are dropped. For example, a frame
        ' from x = 0 to x = 200 gives Ratio = 2, so points are kept only when 2 < x < 198.
        Dim Ratio As Single = (xDH - xGH) / 100
        Dim Ratioy As Single = (yHt - yBs) / 90
        xGH += Ratio
        xDH -= Ratio
        yBs += Ratioy
        yHt -= Ratioy

        ' TabDec is first sized for the case where all eight columns (J = 2 to 9) of every DcliXY
        ' row are kept. It is shrunk to the real count after the loop.
        upTabDec = (upDcliXY + 1) * 8
        ReDim TabDec(upTabDec)
        ii = 0
        For I = 0 To upDcliXY
            For J = 2 To 9
                ' A point with X = 0 or Y = 0 counts as absent and is skipped. The bounds tests
                ' are strict, so a point lying exactly on the shrunk border is also skipped.
                If DcliXY(I, J).X <> 0 And DcliXY(I, J).Y <> 0 Then
                    If DcliXY(I, J).X > xGH And DcliXY(I, J).X < xDH Then
                        If DcliXY(I, J).Y > yBs And DcliXY(I, J).Y < yHt Then
                            TabDec(ii).X = DcliXY(I, J).X
                            TabDec(ii).Y = DcliXY(I, J).Y
                            ' D records which DcliXY column (2 to 9) the point came from. R is the
                            ' row's column-1 R value scaled to 80%.
                            TabDec(ii).D = J
                            TabDec(ii).R = DcliXY(I, 1).R * 0.8
                            ii = ii + 1
                        End If
                    End If
                End If
            Next
        Next
        ' After the loop, ii is the number of kept points. ReDim Preserve to upper bound ii keeps
        ' all of them plus one trailing element that stays at default values.
        upTabDec = ii
        ReDim Preserve TabDec(upTabDec)

        ' Anniversary points are filtered only when flagAnniversaireFait is set. They pass the
        ' same strict bounds test on column 1 of DCAni, and their radius is the column-0 R value
        ' scaled to 80%.
        If flagAnniversaireFait = True Then
            upTabAni = upDCAni
            ReDim TabAni(upTabAni)
            ii = 0
            For I = 0 To upDCAni
                If DCAni(I, 1).X <> 0 And DCAni(I, 1).Y <> 0 Then
                    If DCAni(I, 1).X > xGH And DCAni(I, 1).X < xDH Then
                        If DCAni(I, 1).Y > yBs And DCAni(I, 1).Y < yHt Then
                            TabAni(ii).X = DCAni(I, 1).X
                            TabAni(ii).Y = DCAni(I, 1).Y
                            TabAni(ii).R = DCAni(I, 0).R * 0.8
                            ii = ii + 1
                        End If
                    End If
                End If
            Next
            upTabAni = ii
            ReDim Preserve TabAni(upTabAni)
        End If
        '*****************************************
        'Filtrer lignes horaires
        Ratio = (xDH - xGH) / 45
        ' A second, larger inset (1/45 of the width, 1/40 of the height) is taken from the already
        ' shrunk bounds. Hour lines, legal-hour points and equinoctial points are therefore tested
        ' against a narrower window than the points above.
        Ratioy = (yHt - yBs) / 40
        xGH += Ratio
        xDH -= Ratio
        yBs += Ratioy
        yHt -= Ratioy

        Dim Heure As String
        Dim x1, y1, x2, y2, x3, y3 As Single

        upTabHeure = upHeureXY
        ReDim TabHeure(upTabHeure)
        For I = 0 To upHeureXY
            Heure = HeureXY(I).Heure
            x1 = HeureXY(I).x1
            y1 = HeureXY(I).y1
            x2 = HeureXY(I).x2
            y2 = HeureXY(I).y2
            x3 = HeureXY(I).x3
            y3 = HeureXY(I).y3
            '*** Elimination des heures : hors champs à GAUCHE
            If x2 < xGH Then
                ' When the outer end x2 lies left of the window, both x2 and x3 are moved onto
                ' xGH, and each y is scaled by y/x·xGH so the point stays on the straight line
                ' through the origin. For example, (x2, y2) = (-50, 20) with xGH = -40 gives y2 =
                ' 20 / -50 · -40 = 16.
                TabHeure(I).Heure = HeureXY(I).Heure
                TabHeure(I).x1 = x1
                TabHeure(I).y1 = y1
                TabHeure(I).x2 = xGH
                TabHeure(I).y2 = y2 / x2 * xGH
                TabHeure(I).x3 = xGH
                TabHeure(I).y3 = y3 / x3 * xGH
            End If

            '*** Elimination des heures : hors champs à DROITE
            If x2 > xDH Then
                ' Mirror of the left case: both outer points are moved onto xDH, keeping their
                ' ratio y/x.
                TabHeure(I).Heure = HeureXY(I).Heure
                TabHeure(I).x1 = x1
                TabHeure(I).y1 = y1
                TabHeure(I).x2 = xDH
                TabHeure(I).y2 = y2 / x2 * xDH
                TabHeure(I).x3 = xDH
                TabHeure(I).y3 = y3 / x3 * xDH
            End If

            '*** Elimination des heures : hors champs à GAUCHE ET à DROITE
            If x2 > xGH And x2 < xDH Then
                ' Only lines whose x2 lies strictly inside are copied unchanged. An x2 exactly
                ' equal to xGH or xDH matches none of the three tests, so that entry keeps its
                ' default values.
                TabHeure(I).Heure = HeureXY(I).Heure
                TabHeure(I).x1 = x1
                TabHeure(I).y1 = y1
                TabHeure(I).x2 = x2
                TabHeure(I).y2 = y2
                TabHeure(I).x3 = x3
                TabHeure(I).y3 = y3
            End If
            '*** Elimination des heures : hors champs TOP et BAS
        Next

        ' The vertical pass reads the horizontally clipped values back from TabHeure, so clipping
        ' on x always happens before clipping on y.
        For I = 0 To upTabHeure
            x1 = TabHeure(I).x1
            y1 = TabHeure(I).y1
            x2 = TabHeure(I).x2
            y2 = TabHeure(I).y2
            x3 = TabHeure(I).x3
            y3 = TabHeure(I).y3
            '*** Elimination des heures : hors champs TOP
            If y2 < yBs Then
                ' When y2 is below yBs, both outer points are moved onto yBs and x is scaled by
                ' x/y·yBs, again keeping their direction from the origin. For example, (30, -60)
                ' with yBs = -45 gives x2 = 30 / -60 · -45 = 22.5.
                TabHeure(I).Heure = HeureXY(I).Heure
                TabHeure(I).x1 = x1
                TabHeure(I).y1 = y1
                TabHeure(I).x2 = x2 / y2 * yBs
                TabHeure(I).y2 = yBs
                TabHeure(I).x3 = x3 / y3 * yBs
                TabHeure(I).y3 = yBs
            End If
            '*** Elimination des heures : hors champs BAS 
            If y2 > yHt Then
                ' Above the top, the line is cut at yHt only when the dial is not méridional and
                ' |CbH| exceeds HauteurTable/28. Otherwise the outer points stay as the horizontal
                ' pass left them.
                TabHeure(I).Heure = HeureXY(I).Heure
                TabHeure(I).x1 = x1
                TabHeure(I).y1 = y1
                '*************
                If flagMéridional = True Then
                    TabHeure(I).x2 = TabHeure(I).x2
                    TabHeure(I).y2 = TabHeure(I).y2
                    TabHeure(I).x3 = TabHeure(I).x3
                    TabHeure(I).y3 = TabHeure(I).y3
                End If
                If Abs(CbH) <= HauteurTable / 28 Then
                    TabHeure(I).x2 = TabHeure(I).x2
                    TabHeure(I).y2 = TabHeure(I).y2
                    TabHeure(I).x3 = TabHeure(I).x3
                    TabHeure(I).y3 = TabHeure(I).y3
                End If

                If Not flagMéridional And Abs(CbH) > HauteurTable / 28 Then
                    TabHeure(I).Heure = HeureXY(I).Heure
                    TabHeure(I).x1 = x1
                    TabHeure(I).y1 = y1
                    '***************
                    TabHeure(I).x2 = x2 / y2 * yHt
                    TabHeure(I).y2 = yHt
                    TabHeure(I).x3 = x3 / y3 * yHt
                    TabHeure(I).y3 = yHt
                End If
            End If
        Next

        '*****************************************
        If flagHeuresLégalesFait = True Then
            ' Legal-hour points are copied for indexes 1 to upLgHP, and index 0 stays at defaults.
            ' A point outside the inner window is zeroed rather than removed, so TabLgHP indexes
            ' keep matching LgHP.
            ReDim TabLgHP(upLgHP)
            '*** Filtrer Points Heures Légales
            For I = 1 To upLgHP
                TabLgHP(I).X = LgHP(I).X
                TabLgHP(I).Y = LgHP(I).Y
                TabLgHP(I).R = LgHP(I).R
                TabLgHP(I).V = LgHP(I).V
                TabLgHP(I).B = LgHP(I).B
                '*** Elimination des points  hors champs
                If LgHP(I).X < xGH Or LgHP(I).X > xDH Then
                    TabLgHP(I).X = 0
                    TabLgHP(I).Y = 0
                    TabLgHP(I).R = 0
                    TabLgHP(I).V = 0
                    TabLgHP(I).B = 0
                End If
                If LgHP(I).Y < yBs Or LgHP(I).Y > yHt Then
                    TabLgHP(I).X = 0
                    TabLgHP(I).Y = 0
                    TabLgHP(I).R = 0
                    TabLgHP(I).V = 0
                    TabLgHP(I).B = 0
                End If
            Next
            ' The equinoctial analemmatic points are filtered the same way: copied from index 1
            ' and zeroed in place when outside the window, so the indexes still match lgEA.
            ReDim TablgEA(upLgEA)
            '*** Filtrer Lignes Equinoxiales Analemmatiques
            For I = 1 To upLgEA
                TablgEA(I).X = lgEA(I).X
                TablgEA(I).Y = lgEA(I).Y
                TablgEA(I).R = lgEA(I).R
                TablgEA(I).V = lgEA(I).V
                TablgEA(I).B = lgEA(I).B
                '*** Elimination des points  hors champs
                If lgEA(I).X < xGH Or lgEA(I).X > xDH Then
                    TablgEA(I).X = 0
                    TablgEA(I).Y = 0
                    TablgEA(I).R = 0
                    TablgEA(I).V = 0
                    TablgEA(I).B = 0
                End If
                If lgEA(I).Y < yBs Or lgEA(I).Y > yHt Then
                    TablgEA(I).X = 0
                    TablgEA(I).Y = 0
                    TablgEA(I).R = 0
                    TablgEA(I).V = 0
                    TablgEA(I).B = 0
                End If
            Next
        End If

        '*****************************************
        If flagHeuresTemporaires = True Then Call TrimTEMPORAIRES()
        ' The trim routines run only after all the tables above are built, each one only when its
        ' flag is set. TrimTEMPORAIRES reads its own frame from DssTabH and does not use the
        ' shrunk local bounds.
        If flagHeuresBabyloniques = True Then Call TrimBABYLONIQUES()
        If flagHeuresItaliques = True Then Call TrimITALIQUES()

    End Sub

    ''' <summary>
    ''' Clips the temporary-hour lines of HTempo to the frame, inset by 0.01 and held in the fields
    ''' xGauche, xDroite, yBas and yTop. Up to R1 = 58, each hour is one straight segment clipped
    ''' into TabTempo, with label positions in NumTabTempo. Above 58, the 190-point series of each
    ''' hour is copied into TabHTL and cut according to the orientation flags. The top is taken from
    ''' DssTabH(1).y2, whereas FILTRERlaTable uses element 2.
    ''' </summary>
    Private Sub TrimTEMPORAIRES()
        xGauche = DssTabH(1).x1 + 0.01
        xDroite = DssTabH(4).x1 - 0.01
        yBas = DssTabH(1).y1 + 0.01
        yTop = DssTabH(1).y2 - 0.01

        '*** RHO <= 58 degrés***
        Dim R1 As Double = RécupLat * JP_RDD
        ' R1 is RécupLat multiplied by JP_RDD. This branch ends with Exit Sub, so the point-series
        ' code below runs only when R1 is above 58.
        If R1 <= 58 Then

            Dim X1, Y1, X2, Y2 As Single
            Dim I, i1 As Integer

            ' TabTempo has room for the 13 hours 0 to 12. I1 counts the segments actually kept and
            ' is also the slot where the next one is written.
            upTabTempo = 13
            ReDim TabTempo(upTabTempo)

            i1 = 0
            '**** Elimination REAL : hors champs***
            '(Seules les lignes de latitudes habitables ont été réalisées)

            For i = 0 To 12
                ' An hour whose NH is Nothing gets X1 = X2 = 0, which the next test rejects. A
                ' real coordinate of exactly 0 is rejected the same way. The label is written into
                ' slot I1 before the tests; if the segment is rejected, I1 does not advance and
                ' the next kept hour overwrites it.
                If HTempo(i, 0).NH <> Nothing Then
                    TabTempo(I1).heure = HTempo(i, 0).NH
                    X1 = HTempo(i, 0).x1
                    Y1 = HTempo(i, 0).y1
                    X2 = HTempo(i, 1).x2
                    Y2 = HTempo(i, 1).y2
                Else
                    X1 = Nothing
                    X2 = Nothing
                End If
                If X1 <> Nothing And X2 <> Nothing Then
                    '** L'heure est tout-à-fait DANS le champs
                    If X1 > xGauche And X1 < xDroite Then
                        ' Both ends lie strictly between the left and right edges, so the segment
                        ' is copied as it is.
                        If X2 > xGauche And X2 < xDroite Then
                            TabTempo(I1).x1 = X1
                            TabTempo(I1).y1 = Y1
                            TabTempo(I1).x2 = X2
                            TabTempo(I1).y2 = Y2
                            I1 += 1
                        End If
                    End If
                    '** L'heure X1 est HORS du champ mais X2 est DANS le champs
                    If X1 < xGauche And X2 > xGauche Then
                        ' The first end is left of the frame and the second end is right of the
                        ' left edge. Taux = dy/dX is the slope, so the y at the edge is Y1 +
                        ' (xGauche - X1)·Taux. For example, (-10, 0) to (10, 20) with xGauche = -5
                        ' gives Taux = 1 and y1 = 5. If X2 is also past xDroite, it is cut there
                        ' on the same line.
                        Dim dX, dy As Double
                        dX = X2 - X1
                        dy = Y2 - Y1
                        Dim Taux As Single = dy / dX
                        TabTempo(I1).x1 = xGauche
                        TabTempo(I1).y1 = Y1 + (xGauche - X1) * Taux
                        TabTempo(I1).x2 = X2
                        TabTempo(I1).y2 = Y2
                        If X2 > xDroite Then
                            TabTempo(I1).x2 = xDroite
                            TabTempo(I1).y2 = Y1 + (xDroite - X1) * Taux
                        End If
                        I1 += 1
                    End If
                    '** L'heure X1 est DANS LE CHAMP MAIS X2 est HORS LE CHAMP
                    If X1 > xGauche And X2 < xGauche Then
                        ' Mirror case where the second end is left of the frame. The slope is
                        ' taken from the X2 side, and X1 is cut at xDroite if it lies beyond it.
                        ' This case also covers X1 past the right edge with X2 past the left edge.
                        Dim dX, dy As Double
                        dX = X1 - X2
                        dy = Y1 - Y2
                        Dim Taux As Single = dy / dX
                        TabTempo(I1).x1 = X1
                        TabTempo(I1).y1 = Y1
                        TabTempo(I1).x2 = xGauche
                        TabTempo(I1).y2 = Y2 + (xGauche - X2) * Taux
                        If X1 > xDroite Then
                            TabTempo(I1).x1 = xDroite
                            TabTempo(I1).y1 = Y2 + (xDroite - X2) * Taux
                        End If
                        I1 += 1
                    End If
                    '****
                    If X1 >= xGauche And X1 < xDroite And X2 > xDroite Then
                        ' The first end is inside (xGauche is allowed as a boundary value) and the
                        ' second end is past the right edge, so only the right edge is cut.
                        ' Segments crossing both edges were already handled by the case starting
                        ' at X1 < xGauche, so they are not added twice.
                        Dim dX, dy As Double
                        dX = X2 - X1
                        dy = Y2 - Y1
                        Dim Taux As Single = dy / dX
                        TabTempo(I1).x1 = X1
                        TabTempo(I1).y1 = Y1
                        TabTempo(I1).x2 = xDroite
                        TabTempo(I1).y2 = Y1 + (xDroite - X1) * Taux
                        I1 += 1
                    End If
                    ' Mirror of the right-edge cut with the ends reversed. Segments lying wholly
                    ' left or wholly right of the frame match no case and are not copied.
                    If X1 > xDroite And X2 < xDroite And X2 >= xGauche Then
                        Dim dX, dy As Double
                        dX = X1 - X2
                        dy = Y1 - Y2
                        Dim Taux As Single = dy / dX
                        TabTempo(I1).x1 = xDroite
                        TabTempo(I1).y1 = Y2 + (xDroite - X2) * Taux
                        TabTempo(I1).x2 = X2
                        TabTempo(I1).y2 = Y2
                        I1 += 1
                    End If

                End If
            Next
            ' ReDim Preserve to upper bound I1 keeps the I1 clipped segments plus one trailing
            ' slot, which may hold only an hour label.
            upTabTempo = I1
            ReDim Preserve TabTempo(upTabTempo)

            '*** Montrer toutes les lignes qui coupent les 4 droites du champ (Droite BAS et TOP)
            I1 = 0
            ' This second pass clips the same segments against yBas and yTop and writes the
            ' results back into TabTempo from index 0. For a given segment, at most one of the
            ' cases below matches, so the write slot I1 never passes the read index i.
            For i = 0 To upTabTempo

                X1 = TabTempo(i).x1
                Y1 = TabTempo(i).y1
                X2 = TabTempo(i).x2
                Y2 = TabTempo(i).y2
                TabTempo(I1).heure = TabTempo(i).heure
                Dim dX, dy As Double
                dX = X2 - X1
                dy = Y2 - Y1


                If X1 < xGauche And X2 < xGauche Then
                    i += 1
                End If

                If X1 > xDroite And X2 > xDroite Then
                    i += 1
                End If

                ' Both ends lie strictly between yBas and yTop, so the segment is kept unchanged.
                If Y1 > yBas And Y1 < yTop Then
                    If Y2 > yBas And Y2 < yTop Then
                        TabTempo(I1).x1 = X1
                        TabTempo(I1).y1 = Y1
                        TabTempo(I1).x2 = X2
                        TabTempo(I1).y2 = Y2
                        I1 += 1
                    End If
                End If

                ' Here Taux = dX/dy is the change in x per unit of y, so the x at yBas is X1 +
                ' (yBas - Y1)·Taux. For example, (0, -10) to (20, 10) with yBas = 0 gives Taux = 1
                ' and x1 = 10. If Y2 is also above yTop, that end is cut at yTop.
                If Y1 < yBas And Y2 > yBas Then
                    dX = X2 - X1
                    dy = Y2 - Y1
                    Dim Taux As Single = dX / dy

                    TabTempo(I1).x1 = X1 + (yBas - Y1) * Taux
                    TabTempo(I1).y1 = yBas
                    TabTempo(I1).x2 = X2
                    TabTempo(I1).y2 = Y2
                    If Y2 > yTop Then
                        TabTempo(I1).x2 = X1 + (yTop - Y1) * Taux
                        TabTempo(I1).y2 = yTop
                    End If
                    I1 += 1
                End If

                ' Mirror case where the second end is below yBas. The first end is cut at yTop
                ' when it lies above it.
                If Y1 > yBas And Y2 < yBas Then
                    dX = X1 - X2
                    dy = Y1 - Y2
                    Dim Taux As Single = dX / dy
                    TabTempo(I1).x1 = X1
                    TabTempo(I1).y1 = Y1
                    TabTempo(I1).x2 = X2 + (yBas - Y2) * Taux
                    TabTempo(I1).y2 = yBas
                    If Y1 > yTop Then
                        TabTempo(I1).x1 = X2 + (yTop - Y2) * Taux
                        TabTempo(I1).y1 = yTop
                    End If
                    I1 += 1
                End If

                ' The first end is inside (yBas is allowed) and the second end is above the top,
                ' so only the top is cut.
                If Y1 >= yBas And Y1 < yTop And Y2 > yTop Then
                    dX = X2 - X1
                    dy = Y2 - Y1
                    Dim Taux As Single = dX / dy
                    TabTempo(I1).x1 = X1
                    TabTempo(I1).y1 = Y1
                    TabTempo(I1).x2 = X1 + (yTop - Y1) * Taux
                    TabTempo(I1).y2 = yTop
                    I1 += 1
                End If

                ' The first end is above the top and the second end is inside, so the first end is
                ' moved down to yTop.
                If Y1 > yTop And Y2 < yTop And Y2 >= yBas Then
                    dX = X1 - X2
                    dy = Y1 - Y2
                    Dim Taux As Single = dX / dy
                    TabTempo(I1).x1 = X2 + (yTop - Y2) * Taux
                    TabTempo(I1).y1 = yTop
                    TabTempo(I1).x2 = X2
                    TabTempo(I1).y2 = Y2
                    I1 += 1
                End If
                '*** Eliminer les lignes horaires tout-a-fait hors le champ
                If Y1 <= yBas And Y2 < yBas Then
                    ' A segment lying below yBas (with Y1 allowed to equal yBas) is kept as an
                    ' all-zero entry that still uses a slot. A segment lying wholly above yTop
                    ' matches no case and is dropped.
                    TabTempo(I1).x1 = 0
                    TabTempo(I1).y1 = 0
                    TabTempo(I1).x2 = 0
                    TabTempo(I1).y2 = 0
                    I1 += 1
                End If

            Next

            ' The same resize as before: the kept entries plus one trailing slot at index I1.
            upTabTempo = I1
            ReDim Preserve TabTempo(upTabTempo)

            ' Each NumTabTempo entry pairs an hour label with the midpoint of its clipped segment.
            ' For example, (10, 0) to (20, 10) gives (15, 5). An entry whose midpoint is (0, 0),
            ' such as the zeroed below-frame entries, loses its label.
            upNumTabTempo = I1
            ReDim NumTabTempo(upNumTabTempo)
            For i = 0 To upTabTempo
                NumTabTempo(i).H = TabTempo(i).heure
                NumTabTempo(i).x = (TabTempo(i).x1 + TabTempo(i).x2) / 2
                NumTabTempo(i).y = (TabTempo(i).y1 + TabTempo(i).y2) / 2
                If NumTabTempo(i).x = Nothing And NumTabTempo(i).y = Nothing Then
                    NumTabTempo(i).H = Nothing
                End If
            Next


            Exit Sub

        End If

        '*** RHO > 58 degrés***
        If R1 > 58 Then
            ' Each of hours 0 to 12 gets up to 190 points (J = 0 to 189) copied from HTempo's
            ' x1/y1, with the hour label on every point. Point 188 of each row later holds the
            ' label position in xN/yN. If none of the orientation flags below is set, TabHTL keeps
            ' this unclipped copy.
            ReDim TabHTL(13, 189)
            Dim J, I, K As Integer
            '*** Passage de HTempo dans TabHTL
            For I = 0 To 12
                For J = 0 To 189
                    TabHTL(I, J).heure = HTempo(I, J).NH
                    TabHTL(I, J).x = HTempo(I, J).x1
                    TabHTL(I, J).y = HTempo(I, J).y1
                Next
            Next

            ' For south or méridional dials, each consecutive pair (J, J+1) is checked. The
            ' direction of the line is judged by which point has the larger x. When the pair
            ' crosses an edge, point J+1 is replaced by the crossing point, which is read from ix
            ' and iy right after each Trim call.
            If flagSud Or flagMéridional Then
                '*** Elimination des heures gauche
                For I = 0 To 12
                    For J = 1 To 187
                        '*** Cas où VU se trouve a DROITE
                        If TabHTL(I, J).x > TabHTL(I, J + 1).x Then
                            '*** Coupure a GAUCHE verticale
                            If TabHTL(I, J).x > xGauche And TabHTL(I, J + 1).x < xGauche Then
                                ' The line runs toward smaller x, and point J+1 has passed the
                                ' left edge, so it becomes the crossing point on xGauche.
                                TrimàGAUCHE(TabHTL(I, J).x, TabHTL(I, J).y, TabHTL(I, J + 1).x, TabHTL(I, J + 1).y)
                                'Application de la coupure à la table
                                TabHTL(I, J + 1).x = ix
                                TabHTL(I, J + 1).y = iy
                            End If

                            '*** Coupure a DROITE verticale
                            If TabHTL(I, J).x < xDroite And TabHTL(I, J + 1).x < xDroite Then


                                '*** Coupure à BAS horizontale
                                If TabHTL(I, J).y > yBas And TabHTL(I, J + 1).y < yBas Then
                                    'Calcul de la coupure
                                    TrimenBAS(TabHTL(I, J).x, TabHTL(I, J).y, TabHTL(I, J + 1).x, TabHTL(I, J + 1).y)
                                    'Application de la coupure à la table
                                    TabHTL(I, J + 1).x = ix
                                    ' On this decreasing-x path, the bottom cut is applied only
                                    ' when both points lie left of xDroite and J+1 has dropped
                                    ' below yBas.
                                    TabHTL(I, J + 1).y = iy
                                End If
                            End If
                        End If

                        '*** Cas où VU se trouve a GAUCHE
                        If TabHTL(I, J).x < TabHTL(I, J + 1).x Then
                            '*** Coupure a DROITE verticale
                            If TabHTL(I, J).x < xDroite And TabHTL(I, J + 1).x > xDroite Then
                                ' The line runs toward larger x and J+1 has passed the right edge.
                                ' TrimàDROITE receives the outer point first and the inner point
                                ' second, and the result replaces J+1.
                                TrimàDROITE(TabHTL(I, J + 1).x, TabHTL(I, J + 1).y, TabHTL(I, J).x, TabHTL(I, J).y)
                                'Application de la coupure à la table
                                TabHTL(I, J + 1).x = ix
                                TabHTL(I, J + 1).y = iy
                            End If

                            '*** Coupure a DROITE verticale
                            If TabHTL(I, J).x < xDroite And TabHTL(I, J + 1).x < xDroite Then
                                '*** Coupure à BAS horizontale
                                If TabHTL(I, J).y > yBas And TabHTL(I, J + 1).y < yBas Then
                                    'Calcul de la coupure
                                    TrimenBAS(TabHTL(I, J).x, TabHTL(I, J).y, TabHTL(I, J + 1).x, TabHTL(I, J + 1).y)
                                    'Application de la coupure à la table
                                    TabHTL(I, J + 1).x = ix
                                    TabHTL(I, J + 1).y = iy
                                End If
                            End If
                        End If
                    Next
                Next

                '*** Eliminer les segments de lignes restants hors du champ
                For I = 0 To 12
                    ' After cutting, any point still left of, below or right of the frame is
                    ' zeroed and loses its label. The top is not tested in this pass, and J stops
                    ' at 188.
                    For J = 0 To 188
                        If TabHTL(I, J).x < xGauche Then
                            TabHTL(I, J).heure = Nothing
                            TabHTL(I, J).x = 0
                            TabHTL(I, J).y = 0
                        End If
                        If TabHTL(I, J).y < yBas Then
                            TabHTL(I, J).heure = Nothing
                            TabHTL(I, J).x = 0
                            TabHTL(I, J).y = 0
                        End If
                        If TabHTL(I, J).x > xDroite Then
                            TabHTL(I, J).heure = Nothing
                            TabHTL(I, J).x = 0
                            TabHTL(I, J).y = 0
                        End If

                    Next
                Next

                '*** Détermination du point Numéro TabHTL(I,188)
                For I = 0 To 12
                    ' The label position is the midpoint of point 0 and point 186 when point 186
                    ' survived. Otherwise it is the midpoint of point 0 and the last point before
                    ' the first zero. For example, if points 0 to 99 are set and point 100 is
                    ' zero, the midpoint of points 0 and 99 is used. An hour whose point 0 lost
                    ' its label gets no position.
                    If TabHTL(I, 0).heure <> Nothing Then
                        TabHTL(I, 188).heure = TabHTL(I, 0).heure
                        For J = 0 To 187
                            '*** Cas où x186 est différent de zero
                            If TabHTL(I, 186).x <> 0 Then
                                TabHTL(I, 188).xN = (TabHTL(I, 0).x + TabHTL(I, 186).x) / 2
                                TabHTL(I, 188).yN = (TabHTL(I, 0).y + TabHTL(I, 186).y) / 2
                                Exit For
                            Else
                                '*** Cas où x186 =0 alors cherche le Yn contenant une valeur de x
                                If TabHTL(I, J).x = 0 Then
                                    TabHTL(I, 188).xN = (TabHTL(I, 0).x + TabHTL(I, J - 1).x) / 2
                                    TabHTL(I, 188).yN = (TabHTL(I, 0).y + TabHTL(I, J - 1).y) / 2
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                Next
            End If '*** Fin du Sud ou Méridional

            '*********************************************************


            '*********************************************************
            If flagMatinSoir Then
                ' For morning-evening dials, the scan runs backward from J = 187 to 1, and it is
                ' point J (not J+1) that is replaced by the crossing. Within one J, the right,
                ' bottom and left tests run in that order, and each test sees any values the
                ' previous one changed.
                For I = 0 To 12
                    For J = 187 To 1 Step -1
                        '*** Cas où l'observateur VU_MTN a la DROITE
                        If TabHTL(I, J).x > xDroite And TabHTL(I, J + 1).x < xDroite Then
                            '*** Coupure à DROITE verticale
                            TrimàDROITE(TabHTL(I, J + 1).x, TabHTL(I, J + 1).y, TabHTL(I, J).x, TabHTL(I, J).y)
                            'Application de la coupure à la table
                            TabHTL(I, J).x = ix
                            TabHTL(I, J).y = iy
                        End If
                        '*** Coupure à BAS horizontale
                        If TabHTL(I, J).x < xDroite And TabHTL(I, J + 1).x < xDroite Then

                            If TabHTL(I, J).y < yBas And TabHTL(I, J + 1).y > yBas Then
                                'Calcul de la coupure
                                TrimenBAS(TabHTL(I, J).x, TabHTL(I, J).y, TabHTL(I, J + 1).x, TabHTL(I, J + 1).y)
                                'Application de la coupure à la table
                                TabHTL(I, J).x = ix
                                TabHTL(I, J).y = iy
                            End If
                        End If
                        '*** Coupure à GAUCHE verticale
                        If TabHTL(I, J).x < xGauche And TabHTL(I, J + 1).x > xGauche Then
                            TrimàGAUCHE(TabHTL(I, J + 1).x, TabHTL(I, J + 1).y, TabHTL(I, J).x, TabHTL(I, J).y)
                            'Application de la coupure à la table
                            TabHTL(I, J).x = ix
                            TabHTL(I, J).y = iy
                        End If
                    Next
                Next

                '*** Eliminer les segments de lignes restants hors du champ
                For I = 0 To 12
                    ' Points without a label are zeroed too, then the same out-of-frame rules
                    ' apply. Here J runs to 189.
                    For J = 0 To 189
                        If TabHTL(I, J).heure = Nothing Then
                            TabHTL(I, J).x = 0
                            TabHTL(I, J).y = 0
                        End If
                        If TabHTL(I, J).x < xGauche Then
                            TabHTL(I, J).heure = Nothing
                            TabHTL(I, J).x = 0
                            TabHTL(I, J).y = 0
                        End If
                        If TabHTL(I, J).y < yBas Then
                            TabHTL(I, J).heure = Nothing
                            TabHTL(I, J).x = 0
                            TabHTL(I, J).y = 0
                        End If
                        If TabHTL(I, J).x > xDroite Then
                            TabHTL(I, J).heure = Nothing
                            TabHTL(I, J).x = 0
                            TabHTL(I, J).y = 0
                        End If
                    Next
                Next

                '*** Determination du point TabHTL(I,188)
                For I = 0 To 12
                    '*** Cherche début MATIN
                    For J = 0 To 186
                        ' K is the first point from 0 to 186 that is still set. The backward
                        ' search from 186 then finds the last one, and the label goes at the
                        ' midpoint of the two with that point's hour. K returns to 0 after a
                        ' match, or stays 0 when the hour has no points left, so each hour starts
                        ' its search from 0.
                        If TabHTL(I, J).x <> 0 Then
                            K = J
                            Exit For
                        End If
                    Next
                    For J = 186 To K Step -1
                        '*** Cas où MTN y186 est différent de zero
                        If TabHTL(I, J).x <> 0 Then
                            TabHTL(I, 188).heure = TabHTL(I, J).heure
                            TabHTL(I, 188).xN = (TabHTL(I, K).x + TabHTL(I, J).x) / 2
                            TabHTL(I, 188).yN = (TabHTL(I, K).y + TabHTL(I, J).y) / 2
                            K = 0
                            Exit For
                        End If
                    Next
                Next
            End If
            '*** Fin du "Matin-Soir"

            '*********************************************************
            If flagAustral = True Or flagSeptentrional = True Then
                ' For austral or septentrional dials, the forward scan replaces the outside point
                ' J with the crossing point whenever the next point is back inside the left,
                ' bottom or right edge. Each cut also copies point J's label into point 0 of the
                ' row. For example, if points 0 to 4 lie left of xGauche and point 5 is inside,
                ' point 4 becomes the crossing point on xGauche.
                For I = 0 To 12
                    For J = 0 To 187
                        '*** Cas où un point se trouve a GAUCHE
                        '*** Coupure_G verticale (M <1 ) GAUCHE
                        If TabHTL(I, J).x < xGauche And TabHTL(I, J + 1).x > xGauche Then
                            TrimàGAUCHE(TabHTL(I, J + 1).x, TabHTL(I, J + 1).y, TabHTL(I, J).x, TabHTL(I, J).y)


                            TabHTL(I, 0).heure = TabHTL(I, J).heure
                            TabHTL(I, J).x = ix
                            TabHTL(I, J).y = iy
                        End If

                        '*** Coupure_B horizontale BAS
                        If TabHTL(I, J).y < yBas And TabHTL(I, J + 1).y > yBas Then
                            TrimenBAS(TabHTL(I, J).x, TabHTL(I, J).y, TabHTL(I, J + 1).x, TabHTL(I, J + 1).y)
                            TabHTL(I, 0).heure = TabHTL(I, J).heure
                            TabHTL(I, J).x = ix
                            TabHTL(I, J).y = iy
                        End If
                        '*** Coupure_D verticale (M >1) DROITE
                        If TabHTL(I, J).x > xDroite And TabHTL(I, J + 1).x < xDroite Then
                            TrimàDROITE(TabHTL(I, J + 1).x, TabHTL(I, J + 1).y, TabHTL(I, J).x, TabHTL(I, J).y)
                            TabHTL(I, 0).heure = TabHTL(I, J).heure
                            TabHTL(I, J).x = ix
                            TabHTL(I, J).y = iy
                        End If

                    Next
                Next

                '*** Eliminer les segments restants hors du champ
                For I = 0 To 12
                    ' The same clean-up as in the south branch: points still left of, below or
                    ' right of the frame, up to J = 188, are zeroed and lose their label.
                    For J = 0 To 188
                        If TabHTL(I, J).x < xGauche Then
                            TabHTL(I, J).heure = Nothing
                            TabHTL(I, J).x = 0
                            TabHTL(I, J).y = 0
                        End If
                        If TabHTL(I, J).y < yBas Then
                            TabHTL(I, J).heure = Nothing
                            TabHTL(I, J).x = 0
                            TabHTL(I, J).y = 0
                        End If
                        If TabHTL(I, J).x > xDroite Then
                            TabHTL(I, J).heure = Nothing
                            TabHTL(I, J).x = 0
                            TabHTL(I, J).y = 0
                        End If

                    Next
                Next


                ' This repeats the first-and-last-point midpoint search of the morning-evening
                ' branch. Comparing a Single with Nothing is the same as comparing with 0, and K =
                ' Nothing resets K to 0 for the next hour.
                For I = 0 To 12
                    'Cherche Haut des lignes réalisées
                    For J = 0 To 186

                        If TabHTL(I, J).x <> Nothing Then
                            K = J
                            Exit For
                        End If
                    Next
                    'Cherche bas pour déterminer HDP
                    For J = 186 To K Step -1

                        If TabHTL(I, J).x <> Nothing Then
                            TabHTL(I, 188).heure = TabHTL(I, J).heure
                            TabHTL(I, 188).xN = (TabHTL(I, K).x + TabHTL(I, J).x) / 2
                            TabHTL(I, 188).yN = (TabHTL(I, K).y + TabHTL(I, J).y) / 2
                            K = Nothing

                            Exit For

                        End If


                    Next J
                Next I

            End If
        End If

    End Sub

End Class
