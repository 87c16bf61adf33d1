' Clips the form's temporary hour lines to the dial frame taken from DssTabH, and stores the
' pieces that remain along with a label position for each. When RécupLat, in degrees, is at most
' 58, each hour is one straight segment. It is clipped to the left and right edges into TabTempo,
' then compacted in place while clipped to the bottom and top, and its midpoint becomes the label
' anchor in NumTabTempo. Above 58 degrees each hour is a polyline of up to 190 points copied from
' HTempo into TabHTL. The polyline is trimmed where it crosses an edge, using the trim helpers
' whose result is read back from ix and iy, and points outside the frame are cleared. Its first
' and last surviving points go to TabTempo and a label anchor goes to entry 188, with the trimming
' loop chosen by flagSud, flagMéridional, flagMatinSoir, flagSeptentrional and flagAustral.
Partial Public Class frmParamCadran
    Inherits Form


    ' ****************************************************************
    ' TRIM TEMPORAIRES
    ' ****************************************************************
    Private Sub TrimTEMPORAIRES()

        ' The 0.01 inset moves each clip edge just inside the frame. Because every test below uses
        ' strict comparisons, a point lying exactly on a frame line counts as outside. The left
        ' edge comes from DssTabH(1) and the right edge from DssTabH(4).
        xGauche = DssTabH(1).x1 + 0.01
        xDroite = DssTabH(4).x1 - 0.01
        yBas = DssTabH(1).y1 + 0.01
        yTop = DssTabH(1).y2 - 0.01
        Dim iCol As Integer
        Dim i As Integer
        Dim j As Integer
        Dim ajustement As Integer
        Dim oX1 As Single
        Dim oY1 As Single
        Dim oX2 As Single
        Dim oY2 As Single
        Dim dX As Double
        Dim dY As Double
        Dim pente As Single

        ' RécupLat is in radians and is turned into degrees here. The test at 58 and the one
        ' further down are complementary, so only one of the two branches runs.
        If RécupLat * (180 / Math.PI) <= 58 Then
            upTabTempo = 13
            ' TabTempo is sized to 14 slots, one per hour plus a spare. iCol counts the segments
            ' that are kept, and the array is cut back to that count after the loop.
            ReDim TabTempo(upTabTempo)
            iCol = 0
            For i = 0 To 12
                ' An hour with no label gets both x coordinates set to 0, which the next test
                ' treats as absent. A real endpoint lying exactly at x = 0 is dropped in the same
                ' way.
                If HTempo(i, 0).NH <> Nothing Then
                    ' The label is written into slot iCol before the segment is known to be kept.
                    ' If the segment is dropped, iCol does not move, and the next kept hour
                    ' overwrites this slot.
                    TabTempo(iCol).heure = HTempo(i, 0).NH
                    oX1 = HTempo(i, 0).x1
                    oY1 = HTempo(i, 0).y1
                    ' The segment runs from the start of the hour's first HTempo entry to the end
                    ' of its second entry.
                    oX2 = HTempo(i, 1).x2
                    oY2 = HTempo(i, 1).y2
                Else
                    oX1 = 0
                    oX2 = 0
                End If
                ' An empty Then branch means skip. The five cases below exclude one another, so
                ' each hour adds at most one entry. A segment wholly left or right of the frame
                ' adds none.
                If oX1 = 0 Or oX2 = 0 Then
                Else
                    If oX1 > xGauche And oX1 < xDroite Then
                        If oX2 > xGauche And oX2 < xDroite Then
                            TabTempo(iCol).x1 = oX1
                            TabTempo(iCol).y1 = oY1
                            TabTempo(iCol).x2 = oX2
                            TabTempo(iCol).y2 = oY2
                            iCol += 1
                        End If
                    End If
                    ' In this case the start lies left of the frame and the end lies right of the
                    ' left edge. The start is moved onto xGauche along the line. For example, with
                    ' (-2,0) to (2,4) and xGauche = 1, pente = 4/4 = 1 and y1 = 0 + (1+2)*1 = 3.
                    If oX1 < xGauche And oX2 > xGauche Then
                        dX = oX2 - oX1
                        dY = oY2 - oY1
                        pente = dY / dX
                        TabTempo(iCol).x1 = xGauche
                        TabTempo(iCol).y1 = oY1 + ((xGauche - oX1) * pente)
                        TabTempo(iCol).x2 = oX2
                        TabTempo(iCol).y2 = oY2
                        ' If the same segment also passes the right edge, its end is pulled back
                        ' to xDroite. The slope is reused from the original start point, so both
                        ' new points stay on the original line.
                        If oX2 > xDroite Then
                            TabTempo(iCol).x2 = xDroite
                            TabTempo(iCol).y2 = oY1 + ((xDroite - oX1) * pente)
                        End If
                        iCol += 1
                    End If
                    ' This is the mirror case, where the end lies left of the frame. The
                    ' differences are taken end-to-start, which gives the same slope, and the end
                    ' is moved onto xGauche.
                    If oX1 > xGauche And oX2 < xGauche Then
                        dX = oX1 - oX2
                        dY = oY1 - oY2
                        pente = dY / dX
                        TabTempo(iCol).x1 = oX1
                        TabTempo(iCol).y1 = oY1
                        TabTempo(iCol).x2 = xGauche
                        TabTempo(iCol).y2 = oY2 + ((xGauche - oX2) * pente)
                        If oX1 > xDroite Then
                            TabTempo(iCol).x1 = xDroite
                            TabTempo(iCol).y1 = oY2 + ((xDroite - oX2) * pente)
                        End If
                        iCol += 1
                    End If
                    ' The start is inside and the end is beyond the right edge. The test uses >=
                    ' xGauche so that a start placed exactly on the left edge is still caught
                    ' here.
                    If oX1 >= xGauche And oX1 < xDroite And oX2 > xDroite Then
                        dX = oX2 - oX1
                        dY = oY2 - oY1
                        pente = dY / dX
                        TabTempo(iCol).x1 = oX1
                        TabTempo(iCol).y1 = oY1
                        TabTempo(iCol).x2 = xDroite
                        TabTempo(iCol).y2 = oY1 + ((xDroite - oX1) * pente)
                        iCol += 1
                    End If
                    ' The start is beyond the right edge and the end is inside. The start is
                    ' replaced by the point on xDroite measured from the inside end.
                    If oX1 > xDroite And oX2 < xDroite And oX2 >= xGauche Then
                        dX = oX1 - oX2
                        dY = oY1 - oY2
                        pente = dY / dX
                        TabTempo(iCol).x1 = xDroite
                        TabTempo(iCol).y1 = oY2 + ((xDroite - oX2) * pente)
                        TabTempo(iCol).x2 = oX2
                        TabTempo(iCol).y2 = oY2
                        iCol += 1
                    End If
                End If
            Next i
            upTabTempo = iCol
            ' Preserve keeps the kept segments in slots 0 to iCol-1, plus one trailing slot.
            ReDim Preserve TabTempo(upTabTempo)
            ' The second pass reads slot i into locals and writes to slot iCol. The vertical cases
            ' below exclude one another, so iCol never passes i and the compaction can safely
            ' overwrite slots that have already been read.
            iCol = 0
            ' ****************************************************************
            ' TRIM HAUT et BAS
            ' ****************************************************************
            For i = 0 To upTabTempo
                oX1 = TabTempo(i).x1
                oY1 = TabTempo(i).y1
                oX2 = TabTempo(i).x2
                oY2 = TabTempo(i).y2
                TabTempo(iCol).heure = TabTempo(i).heure
                dX = oX2 - oX1
                dY = oY2 - oY1
                If oX1 < xGauche And oX2 < xGauche Then
                    i = i + 1
                End If
                If oX1 > xDroite And oX2 > xDroite Then
                    i = i + 1
                End If
                If oY1 > yBas And oY1 < yTop Then
                    If oY2 > yBas And oY2 < yTop Then
                        TabTempo(iCol).x1 = oX1
                        TabTempo(iCol).y1 = oY1
                        TabTempo(iCol).x2 = oX2
                        TabTempo(iCol).y2 = oY2
                        iCol += 1
                    End If
                End If
                ' Here pente is the inverse slope dX/dY, so the x position is found from y. For
                ' example, with (0,-1) to (4,3) and yBas = 1, pente = 1 and x1 = 0 + (1+1)*1 = 2.
                If oY1 < yBas And oY2 > yBas Then
                    dX = oX2 - oX1
                    dY = oY2 - oY1
                    pente = dX / dY
                    TabTempo(iCol).x1 = oX1 + ((yBas - oY1) * pente)
                    TabTempo(iCol).y1 = yBas
                    TabTempo(iCol).x2 = oX2
                    TabTempo(iCol).y2 = oY2
                    ' If the segment also passes the top, its end is pulled down to yTop, using
                    ' the same inverse slope taken from the original start.
                    If oY2 > yTop Then
                        TabTempo(iCol).x2 = oX1 + ((yTop - oY1) * pente)
                        TabTempo(iCol).y2 = yTop
                    End If
                    iCol += 1
                End If
                ' The end lies below the frame, so it is moved onto yBas. If the start is above
                ' yTop, the start is moved onto yTop as well.
                If oY1 > yBas And oY2 < yBas Then
                    dX = oX1 - oX2
                    dY = oY1 - oY2
                    pente = dX / dY
                    TabTempo(iCol).x1 = oX1
                    TabTempo(iCol).y1 = oY1
                    TabTempo(iCol).x2 = oX2 + ((yBas - oY2) * pente)
                    TabTempo(iCol).y2 = yBas
                    If oY1 > yTop Then
                        TabTempo(iCol).x1 = oX2 + ((yTop - oY2) * pente)
                        TabTempo(iCol).y1 = yTop
                    End If
                    iCol += 1
                End If
                ' The start is inside vertically and the end is above, so the end is moved onto
                ' yTop. The test uses >= yBas so that a start already placed on the bottom edge is
                ' included.
                If oY1 >= yBas And oY1 < yTop And oY2 > yTop Then
                    dX = oX2 - oX1
                    dY = oY2 - oY1
                    pente = dX / dY
                    TabTempo(iCol).x1 = oX1
                    TabTempo(iCol).y1 = oY1
                    TabTempo(iCol).x2 = oX1 + ((yTop - oY1) * pente)
                    TabTempo(iCol).y2 = yTop
                    iCol += 1
                End If
                ' The start is above the frame and the end is inside, so the start is moved down
                ' onto yTop.
                If oY1 > yTop And oY2 < yTop And oY2 >= yBas Then
                    dX = oX1 - oX2
                    dY = oY1 - oY2
                    pente = dX / dY
                    TabTempo(iCol).x1 = oX2 + ((yTop - oY2) * pente)
                    TabTempo(iCol).y1 = yTop
                    TabTempo(iCol).x2 = oX2
                    TabTempo(iCol).y2 = oY2
                    iCol += 1
                End If
                ' A segment lying wholly below or above the frame is kept as an all-zero entry
                ' instead of being dropped, so later entries keep their positions. Its label is
                ' cleared further down.
                If (oY1 <= yBas And oY2 < yBas) Or (oY1 >= yTop And oY2 > yTop) Then
                    TabTempo(iCol).x1 = Nothing
                    TabTempo(iCol).y1 = Nothing
                    TabTempo(iCol).x2 = Nothing
                    TabTempo(iCol).y2 = Nothing
                    iCol += 1
                End If
            Next i
            upTabTempo = iCol
            ReDim Preserve TabTempo(upTabTempo)

            ' NumTabTempo gets the same count as TabTempo, one label anchor per slot.
            upNumTabTempo = iCol

            ReDim NumTabTempo(upNumTabTempo)
            For i = 0 To upTabTempo
                NumTabTempo(i).H = TabTempo(i).heure
                ' The anchor is the segment's midpoint. For example, (1,2) to (3,6) gives an
                ' anchor at (2,4).
                NumTabTempo(i).x = (TabTempo(i).x1 + TabTempo(i).x2) / 2
                NumTabTempo(i).y = (TabTempo(i).y1 + TabTempo(i).y2) / 2
                ' An entry that was zeroed out has its midpoint at (0,0), and removing its hour
                ' hides its label.
                If NumTabTempo(i).x = 0 And NumTabTempo(i).y = 0 Then
                    NumTabTempo(i).H = Nothing
                End If
            Next i
        End If

        If RécupLat * (180 / Math.PI) > 58 Then

            ' Each of the 13 hours becomes a row of up to 190 points. A point whose hour is
            ' Nothing marks a point that was dropped.
            ReDim TabHTL(13, 189)

            For i = 0 To 12
                For j = 0 To 189
                    TabHTL(i, j).heure = HTempo(i, j).NH
                    TabHTL(i, j).x = HTempo(i, j).x1
                    TabHTL(i, j).y = HTempo(i, j).y1
                Next j
            Next i

            If flagSud = True Or flagMéridional = True Then

                ' *************************************
                ' FLAG SUD et MERIDIONAL - TRIM GAUCHE et DROITE
                ' *************************************

                For i = 0 To 12
                    ' Pairs (j, j+1) are walked forward. If x decreases across xGauche, the later
                    ' point j+1 is outside and is replaced by the point the trim call leaves in ix
                    ' and iy.
                    For j = 1 To 187
                        If TabHTL(i, j).x > TabHTL(i, j + 1).x Then
                            If TabHTL(i, j).x > xGauche And TabHTL(i, j + 1).x < xGauche Then
                                TrimàGAUCHE(TabHTL(i, j).x,
                                TabHTL(i, j).y,
                                TabHTL(i, j + 1).x,
                                TabHTL(i, j + 1).y)
                                TabHTL(i, j + 1).x = ix
                                TabHTL(i, j + 1).y = iy
                            End If
                            ' When both points are left of xDroite and the line drops below yBas,
                            ' the lower point j+1 is replaced by the bottom trim result.
                            If TabHTL(i, j).x < xDroite And TabHTL(i, j + 1).x < xDroite Then
                                If TabHTL(i, j).y > yBas And TabHTL(i, j + 1).y < yBas Then
                                    TrimenBAS(TabHTL(i, j).x,
                                TabHTL(i, j).y,
                                TabHTL(i, j + 1).x,
                                TabHTL(i, j + 1).y)
                                    TabHTL(i, j + 1).x = ix
                                    TabHTL(i, j + 1).y = iy
                                End If
                            End If
                        End If
                        ' If x increases across xDroite, the outside point j+1 is replaced. It is
                        ' passed to TrimàDROITE first, while TrimàGAUCHE above receives the inside
                        ' point first.
                        If TabHTL(i, j).x < TabHTL(i, j + 1).x Then
                            If TabHTL(i, j).x < xDroite And TabHTL(i, j + 1).x > xDroite Then
                                TrimàDROITE(TabHTL(i, j + 1).x,
                                TabHTL(i, j + 1).y,
                                TabHTL(i, j).x,
                                TabHTL(i, j).y)
                                TabHTL(i, j + 1).x = ix
                                TabHTL(i, j + 1).y = iy
                            End If
                            If TabHTL(i, j).x < xDroite And TabHTL(i, j + 1).x < xDroite Then
                                If TabHTL(i, j).y > yBas And TabHTL(i, j + 1).y < yBas Then
                                    TrimenBAS(TabHTL(i, j).x,
                                TabHTL(i, j).y,
                                TabHTL(i, j + 1).x,
                                TabHTL(i, j + 1).y)
                                    TabHTL(i, j + 1).x = ix
                                    TabHTL(i, j + 1).y = iy
                                End If
                            End If
                        End If
                    Next j
                Next i

                ' Points still outside on the left, bottom or right lose their hour and
                ' coordinates, which marks them as dropped. The top edge is not tested in this
                ' pass.
                For i = 0 To 12
                    For j = 0 To 188
                        If TabHTL(i, j).x < xGauche Then
                            TabHTL(i, j).heure = Nothing
                            TabHTL(i, j).x = Nothing
                            TabHTL(i, j).y = Nothing
                        End If
                        If TabHTL(i, j).y < yBas Then
                            TabHTL(i, j).heure = Nothing
                            TabHTL(i, j).x = Nothing
                            TabHTL(i, j).y = Nothing
                        End If
                        If TabHTL(i, j).x > xDroite Then
                            TabHTL(i, j).heure = Nothing
                            TabHTL(i, j).x = Nothing
                            TabHTL(i, j).y = Nothing
                        End If
                    Next j
                Next i

                ReDim TabTempo(13)
                For i = 0 To 12
                    For j = 0 To 187
                        ' The first pair of adjacent kept points gives the start of the visible
                        ' piece. The backward scan at 300 gives its end.
                        If TabHTL(i, j).heure <> Nothing And TabHTL(i, j + 1).heure <> Nothing Then
                            TabTempo(i).heure = TabHTL(i, j).heure
                            TabTempo(i).x1 = TabHTL(i, j).x
                            TabTempo(i).y1 = TabHTL(i, j).y
                            Exit For
                        End If
                    Next j
                    For j = 187 To 1 Step -1
                        If TabHTL(i, j).heure <> Nothing And TabHTL(i, j - 1).heure <> Nothing Then
                            TabTempo(i).heure = TabHTL(i, j - 1).heure
                            TabTempo(i).x2 = TabHTL(i, j).x
                            TabTempo(i).y2 = TabHTL(i, j).y
                            ' upTabTempo grows once for each hour that has an end point, and the
                            ' ReDim below uses it.
                            upTabTempo = upTabTempo + 1
                            Exit For
                        End If
                    Next j
                Next i
                ReDim Preserve TabTempo(upTabTempo + 1)
                For i = 0 To 12
                    ' Entry 188 of each row stores the label: the hour taken from point 0, and a
                    ' midpoint in xN and yN.
                    If TabHTL(i, 0).heure <> Nothing Then
                        TabHTL(i, 188).heure = TabHTL(i, 0).heure
                        For j = 0 To 187
                            ' If point 186 is still kept, the label sits midway between points 0
                            ' and 186. Otherwise the loop stops at the first dropped point. For
                            ' example, if point 50 is dropped, point 0 is at (1,2) and point 49 is
                            ' at (3,4), the label goes at (2,3).
                            If TabHTL(i, 186).x <> Nothing Then
                                TabHTL(i, 188).xN = (TabHTL(i, 0).x + TabHTL(i, 186).x) / 2
                                TabHTL(i, 188).yN = (TabHTL(i, 0).y + TabHTL(i, 186).y) / 2
                                Exit For
                            End If
                            If TabHTL(i, j).x = Nothing Then
                                TabHTL(i, 188).xN = (TabHTL(i, 0).x + TabHTL(i, j - 1).x) / 2
                                TabHTL(i, 188).yN = (TabHTL(i, 0).y + TabHTL(i, j - 1).y) / 2
                                Exit For
                            End If
                        Next j
                    End If
                Next i

            End If

            If flagMatinSoir = True Then

                ' *************************************
                ' FLAG MATIN SOIR - TRIM GAUCHE et DROITE
                ' *************************************

                For i = 0 To 12
                    ' In this loop the pairs are walked backward and the earlier point j is the
                    ' one replaced. This means the trimming starts at the far end of each
                    ' polyline.
                    For j = 187 To 1 Step -1
                        If TabHTL(i, j).x > xDroite Then
                            If TabHTL(i, j + 1).x < xDroite Then
                                TrimàDROITE(TabHTL(i, j + 1).x,
                                TabHTL(i, j + 1).y,
                                TabHTL(i, j).x,
                                TabHTL(i, j).y)
                                TabHTL(i, j).x = ix
                                TabHTL(i, j).y = iy
                            End If
                        End If
                        ' When both points are left of xDroite and point j is below yBas while j+1
                        ' is above it, point j is replaced by the bottom trim result.
                        If TabHTL(i, j).x < xDroite Then
                            If TabHTL(i, j + 1).x < xDroite Then
                                If TabHTL(i, j).y < yBas And TabHTL(i, j + 1).y > yBas Then
                                    TrimenBAS(TabHTL(i, j).x,
                                TabHTL(i, j).y,
                                TabHTL(i, j + 1).x,
                                TabHTL(i, j + 1).y)
                                    TabHTL(i, j).x = ix
                                    TabHTL(i, j).y = iy
                                End If
                            End If
                        End If
                        ' If point j is left of xGauche and point j+1 is right of it, point j is
                        ' replaced. The inside point is passed to TrimàGAUCHE first.
                        If TabHTL(i, j).x < xGauche Then
                            If TabHTL(i, j + 1).x > xGauche Then
                                TrimàGAUCHE(TabHTL(i, j + 1).x,
                                TabHTL(i, j + 1).y,
                                TabHTL(i, j).x,
                                TabHTL(i, j).y)
                                TabHTL(i, j).x = ix
                                TabHTL(i, j).y = iy
                            End If
                        End If
                    Next j
                Next i

                For i = 0 To 12
                    For j = 0 To 189
                        ' A point with no hour also loses its coordinates, so the x tests below
                        ' and the anchor search both see it as empty.
                        If TabHTL(i, j).heure = Nothing Then
                            TabHTL(i, j).x = Nothing
                            TabHTL(i, j).y = Nothing
                        End If
                        If TabHTL(i, j).x < xGauche Then
                            TabHTL(i, j).heure = Nothing
                            TabHTL(i, j).x = Nothing
                            TabHTL(i, j).y = Nothing
                        End If
                        If TabHTL(i, j).y < yBas Then
                            TabHTL(i, j).heure = Nothing
                            TabHTL(i, j).x = Nothing
                            TabHTL(i, j).y = Nothing
                        End If
                        If TabHTL(i, j).x > xDroite Then
                            TabHTL(i, j).heure = Nothing
                            TabHTL(i, j).x = Nothing
                            TabHTL(i, j).y = Nothing
                        End If
                    Next j
                Next i

                ReDim TabTempo(13)
                For i = 0 To 12
                    For j = 0 To 187
                        If TabHTL(i, j).heure <> Nothing And TabHTL(i, j + 1).heure <> Nothing Then
                            TabTempo(i).heure = TabHTL(i, j).heure
                            TabTempo(i).x1 = TabHTL(i, j).x
                            TabTempo(i).y1 = TabHTL(i, j).y
                            Exit For
                        End If
                    Next j
                    ' The end of the visible piece is the earlier point j of the last adjacent
                    ' kept pair found scanning down from 186, not the later point.
                    For j = 186 To 0 Step -1
                        If TabHTL(i, j).heure <> Nothing And TabHTL(i, j + 1).heure <> Nothing Then
                            TabTempo(i).heure = TabHTL(i, j).heure
                            TabTempo(i).x2 = TabHTL(i, j).x
                            TabTempo(i).y2 = TabHTL(i, j).y
                            upTabTempo = upTabTempo + 1
                            Exit For
                        End If
                    Next j
                Next i
                ReDim Preserve TabTempo(upTabTempo + 1)

                For i = 0 To 12
                    ' ajustement is the first kept point in the row, and the backward scan finds
                    ' the last one. The label goes midway between them. For example, with point 10
                    ' at (1,1) and point 100 at (5,3), the label goes at (3,2).
                    For j = 0 To 186
                        If TabHTL(i, j).x <> Nothing Then
                            ajustement = j
                            Exit For
                        End If
                    Next j
                    For j = 186 To ajustement Step -1
                        If TabHTL(i, j).x <> Nothing Then
                            TabHTL(i, 188).heure = TabHTL(i, j).heure
                            TabHTL(i, 188).xN = (TabHTL(i, ajustement).x + TabHTL(i, j).x) / 2
                            TabHTL(i, 188).yN = (TabHTL(i, ajustement).y + TabHTL(i, j).y) / 2
                            ' Resetting ajustement returns it to 0 before the next row. A row with
                            ' no kept point then scans back all the way to index 0.
                            ajustement = 0
                            Exit For
                        End If
                    Next j
                Next i

            End If

            If flagSeptentrional = True Or flagAustral = True Then

                ' *************************************
                ' FLAG AUSTRAL et SEPTENTRIONAL - TRIM GAUCHE et DROITE
                ' *************************************

                For i = 0 To 12
                    For j = 0 To 187
                        ' Pairs are walked forward and the outside point j is replaced. The hour
                        ' of the crossing point is copied into point 0 so the row keeps a label
                        ' there.
                        If TabHTL(i, j).x < xGauche Then
                            If TabHTL(i, j + 1).x > xGauche Then
                                TrimàGAUCHE(TabHTL(i, j + 1).x,
                                TabHTL(i, j + 1).y,
                                TabHTL(i, j).x,
                                TabHTL(i, j).y)
                                TabHTL(i, 0).heure = TabHTL(i, j).heure
                                TabHTL(i, j).x = ix
                                TabHTL(i, j).y = iy
                            End If
                        End If
                        ' Point j is below yBas and j+1 is above it, so point j is replaced by the
                        ' bottom trim result and its hour is copied into point 0.
                        If TabHTL(i, j).y < yBas Then
                            If TabHTL(i, j + 1).y > yBas Then
                                TrimenBAS(TabHTL(i, j).x,
                                TabHTL(i, j).y,
                                TabHTL(i, j + 1).x,
                                TabHTL(i, j + 1).y)
                                TabHTL(i, 0).heure = TabHTL(i, j).heure
                                TabHTL(i, j).x = ix
                                TabHTL(i, j).y = iy
                            End If
                        End If
                        ' Point j is right of xDroite and j+1 is inside, so point j is replaced by
                        ' the right trim result and its hour is copied into point 0.
                        If TabHTL(i, j).x > xDroite Then
                            If TabHTL(i, j + 1).x < xDroite Then
                                TrimàDROITE(TabHTL(i, j + 1).x,
                                TabHTL(i, j + 1).y,
                                TabHTL(i, j).x,
                                TabHTL(i, j).y)
                                TabHTL(i, 0).heure = TabHTL(i, j).heure
                                TabHTL(i, j).x = ix
                                TabHTL(i, j).y = iy
                            End If
                        End If
                    Next j
                Next i

                ' As in the other branches, points left outside lose their hour and coordinates.
                ' Index 189 is not visited here.
                For i = 0 To 12
                    For j = 0 To 188
                        If TabHTL(i, j).x < xGauche Then
                            TabHTL(i, j).heure = Nothing
                            TabHTL(i, j).x = Nothing
                            TabHTL(i, j).y = Nothing
                        End If
                        If TabHTL(i, j).y < yBas Then
                            TabHTL(i, j).heure = Nothing
                            TabHTL(i, j).x = Nothing
                            TabHTL(i, j).y = Nothing
                        End If
                        If TabHTL(i, j).x > xDroite Then
                            TabHTL(i, j).heure = Nothing
                            TabHTL(i, j).x = Nothing
                            TabHTL(i, j).y = Nothing
                        End If
                    Next j
                Next i

                ' TabTempo is rebuilt from the first and last adjacent kept pairs of each row, in
                ' the same way as the first polyline branch.
                ReDim TabTempo(13)
                For i = 0 To 12
                    For j = 0 To 187
                        If TabHTL(i, j).heure <> Nothing And TabHTL(i, j + 1).heure <> Nothing Then
                            TabTempo(i).heure = TabHTL(i, j).heure
                            TabTempo(i).x1 = TabHTL(i, j).x
                            TabTempo(i).y1 = TabHTL(i, j).y
                            Exit For
                        End If
                    Next j
                    For j = 187 To 1 Step -1
                        If TabHTL(i, j).heure <> Nothing And TabHTL(i, j - 1).heure <> Nothing Then
                            TabTempo(i).heure = TabHTL(i, j - 1).heure
                            TabTempo(i).x2 = TabHTL(i, j).x
                            TabTempo(i).y2 = TabHTL(i, j).y
                            upTabTempo = upTabTempo + 1
                            Exit For
                        End If
                    Next j
                Next i
                ReDim Preserve TabTempo(upTabTempo + 1)

                ' The label anchor in entry 188 is the midpoint of the first and last kept points,
                ' found in the same way as in the flagMatinSoir branch.
                For i = 0 To 12
                    For j = 0 To 186
                        If TabHTL(i, j).x <> Nothing Then
                            ajustement = j
                            Exit For
                        End If
                    Next j
                    For j = 186 To ajustement Step -1
                        If TabHTL(i, j).x <> Nothing Then
                            TabHTL(i, 188).heure = TabHTL(i, j).heure
                            TabHTL(i, 188).xN = (TabHTL(i, ajustement).x + TabHTL(i, j).x) / 2
                            TabHTL(i, 188).yN = (TabHTL(i, ajustement).y + TabHTL(i, j).y) / 2
                            ajustement = 0
                            Exit For
                        End If
                    Next j
                Next i
            End If
        End If
    End Sub

End Class
