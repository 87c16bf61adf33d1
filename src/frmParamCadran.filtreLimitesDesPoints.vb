' Works out the extents that later drawing code uses. One routine fills DRap with the line
' segments of a rectangular protractor outline; the others scan point arrays and set the shared
' bounds xXmin, xXmax, yYmin and yYmax. The point arrays, their up counters and the text in
' txtReport are only read here, so they must be filled before any of these routines runs. Every
' bounds routine overwrites the same four fields, so the values left behind belong to whichever
' routine ran last and must be read before another one runs. The raw-dial routines start the
' bounds at zero, so their box always encloses the origin; the meridian and legal-time routines
' instead start from the first point whose coordinates are both non-zero.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces DRap with a list of segments, each running from (x1,y1) to (x2,y2), and sets upDRap
    ''' to the array's last index. The four If blocks are tested one after another. If flagMatin and
    ''' flagSoir are both set, the evening block runs last and its ReDim throws away the morning
    ''' segments. If neither flag is set, DRap and upDRap keep whatever they held before the call.
    ''' </summary>
    Private Sub xyRapporteurSud()

        ' Val reads only a leading number and always uses a period as the decimal separator, so
        ' "12.5" gives 12.5 but "12,5" gives 12. Text that does not start with a number gives 0,
        ' which collapses every segment below onto the origin.
        Dim thep As Single = Val(txtReport.Text)

        ' Morning outline: a rectangle left of the origin, x from -thep to 0 and y from -thep to
        ' thep, plus a line along y = 0. With thep = 10 it spans (-10,-10) to (0,10). upDRap is
        ' the upper bound, so there are five segments, 0 to 4.
        If flagMatin And Not FlagRapporteurExtraM Then
            upDRap = 4
            ' ReDim without Preserve throws away the earlier contents, so moving from the
            ' nine-slot layout to this five-slot one leaves no stale segments behind.
            ReDim DRap(upDRap)
            ' Segments 0 to 3 walk round the rectangle, each starting where the one before ended:
            ' up the left side, along the top to x = 0, down x = 0, then back along the bottom to
            ' -thep.
            DRap(0).x1 = -thep
            DRap(0).y1 = -thep
            DRap(0).x2 = -thep
            DRap(0).y2 = thep
            DRap(1).x1 = -thep
            DRap(1).y1 = thep
            DRap(1).x2 = 0
            DRap(1).y2 = thep
            DRap(2).x1 = 0
            DRap(2).y1 = thep
            DRap(2).x2 = 0
            DRap(2).y2 = -thep
            DRap(3).x1 = 0
            DRap(3).y1 = -thep
            DRap(3).x2 = -thep
            DRap(3).y2 = -thep
            ' Segment 4 is not part of that closed loop: it starts at the origin and runs out
            ' along y = 0 to the left side.
            DRap(4).x1 = 0
            DRap(4).y1 = 0
            DRap(4).x2 = -thep
            DRap(4).y2 = 0
        End If

        ' Same five segments as the plain morning outline. Segments 5 to 7 then add a thep by thep
        ' square below the axis on the right, x 0 to thep, y -thep to 0. With thep = 10 the whole
        ' outline spans (-10,-10) to (10,10).
        If flagMatin And FlagRapporteurExtraM Then
            upDRap = 8
            ' upDRap = 8 allocates indices 0 to 8, but only 0 to 7 are assigned below, so DRap(8)
            ' stays as ReDim created it.
            ReDim DRap(upDRap)
            DRap(0).x1 = -thep
            DRap(0).y1 = -thep
            DRap(0).x2 = -thep
            DRap(0).y2 = thep
            DRap(1).x1 = -thep
            DRap(1).y1 = thep
            DRap(1).x2 = 0
            DRap(1).y2 = thep
            DRap(2).x1 = 0
            DRap(2).y1 = thep
            DRap(2).x2 = 0
            DRap(2).y2 = -thep
            DRap(3).x1 = 0
            DRap(3).y1 = -thep
            DRap(3).x2 = -thep
            DRap(3).y2 = -thep
            DRap(4).x1 = 0
            DRap(4).y1 = 0
            DRap(4).x2 = -thep
            DRap(4).y2 = 0

            ' Segments 5 to 7 leave the origin, run right along y = 0, go down x = thep, then come
            ' back left along y = -thep to x = 0. The square's fourth side lies along the lower
            ' half of segment 2, which already runs down x = 0.
            DRap(5).x1 = 0
            DRap(5).y1 = 0
            DRap(5).x2 = thep
            DRap(5).y2 = 0
            DRap(6).x1 = thep
            DRap(6).y1 = 0
            DRap(6).x2 = thep
            DRap(6).y2 = -thep
            DRap(7).x1 = thep
            DRap(7).y1 = -thep
            DRap(7).x2 = 0
            DRap(7).y2 = -thep
        End If

        ' Evening outline mirrors the morning one across the y axis: x from 0 to thep, y from
        ' -thep to thep, with the y = 0 line drawn toward +thep.
        If flagSoir And Not FlagRapporteurExtraS Then
            upDRap = 4
            ReDim DRap(upDRap)
            ' Segment 0 now lies on x = 0 and segment 2 on x = thep, so the edge on the y axis is
            ' common to both outlines. With thep = 10 the corners are (0,-10) and (10,10).
            DRap(0).x1 = 0
            DRap(0).y1 = -thep
            DRap(0).x2 = 0
            DRap(0).y2 = thep
            DRap(1).x1 = 0
            DRap(1).y1 = thep
            DRap(1).x2 = thep
            DRap(1).y2 = thep
            DRap(2).x1 = thep
            DRap(2).y1 = thep
            DRap(2).x2 = thep
            DRap(2).y2 = -thep
            DRap(3).x1 = thep
            DRap(3).y1 = -thep
            DRap(3).x2 = 0
            DRap(3).y2 = -thep
            ' As in the morning layout, segment 4 starts at the origin and is drawn outward, here
            ' to the right side at x = thep.
            DRap(4).x1 = 0
            DRap(4).y1 = 0
            DRap(4).x2 = thep
            DRap(4).y2 = 0
        End If

        ' The extra evening square lies below the axis on the left, x -thep to 0, y -thep to 0. In
        ' both modes the extra quadrant is on the negative-y side.
        If flagSoir And FlagRapporteurExtraS Then
            upDRap = 8
            ReDim DRap(upDRap)
            DRap(0).x1 = 0
            DRap(0).y1 = -thep
            DRap(0).x2 = 0
            DRap(0).y2 = thep
            DRap(1).x1 = 0
            DRap(1).y1 = thep
            DRap(1).x2 = thep
            DRap(1).y2 = thep
            DRap(2).x1 = thep
            DRap(2).y1 = thep
            DRap(2).x2 = thep
            DRap(2).y2 = -thep
            DRap(3).x1 = thep
            DRap(3).y1 = -thep
            DRap(3).x2 = 0
            DRap(3).y2 = -thep
            DRap(4).x1 = 0
            DRap(4).y1 = 0
            DRap(4).x2 = thep
            DRap(4).y2 = 0

            ' Segments 5 to 7 run from (0,-thep) left to (-thep,-thep), up to (-thep,0), then
            ' right along y = 0 back to the origin. This closes the square against segment 0 on x
            ' = 0, so this path ends at the origin rather than starting there.
            DRap(5).x1 = 0
            DRap(5).y1 = -thep
            DRap(5).x2 = -thep
            DRap(5).y2 = -thep
            DRap(6).x1 = -thep
            DRap(6).y1 = -thep
            DRap(6).x2 = -thep
            DRap(6).y2 = 0
            DRap(7).x1 = -thep
            DRap(7).y1 = 0
            DRap(7).x2 = 0
            DRap(7).y2 = 0
        End If
    End Sub

    ''' <summary>
    ''' Finds the bounding box of seven point arrays, TA to TG, plus the x3 and y3 fields of
    ''' HeureXY, and stores it in the four bound fields. Each loop reads indices 0 to up - 1 of its
    ''' array, so here the up counter acts as a count, and a counter of 0 skips that array. Because
    ''' the bounds start at zero and not at a first point, the box always spans the origin. For
    ''' example, points (3,5) and (7,2) alone give x from 0 to 7 and y from 0 to 5.
    ''' </summary>
    Private Sub filtreLimitesDesPointsbrutsCadran()

        'mise a zéro des valeurs
        xXmin = 0
        ' The reset stops bounds left by an earlier call from widening this box. It also means
        ' that if every counter is zero, the box stays the single point (0,0).
        yYmin = 0
        xXmax = 0
        yYmax = 0

        ' bI is reused as the index by every loop in turn; each For statement resets it to 0.
        Dim bI As Integer
        For bI = 0 To upTA - 1
            ' Each minimum test keeps the running value when it is already at or below the
            ' coordinate and otherwise takes the coordinate. The maximum tests mirror this, so a
            ' tie leaves the bound unchanged.
            If xXmin <= TA(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TA(bI).X
            End If
            If yYmin <= TA(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TA(bI).Y
            End If

            If xXmax >= TA(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TA(bI).X
            End If
            If yYmax >= TA(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TA(bI).Y
            End If
        Next
        ' TB, TC, TD, TE, TF and TG each go through the same four tests. Minimum and maximum do
        ' not depend on the order in which points arrive, so the order of these loops does not
        ' change the result.
        For bI = 0 To upTB - 1
            If xXmin <= TB(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TB(bI).X
            End If
            If yYmin <= TB(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TB(bI).Y
            End If

            If xXmax >= TB(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TB(bI).X
            End If
            If yYmax >= TB(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TB(bI).Y
            End If
        Next
        For bI = 0 To upTC - 1
            If xXmin <= TC(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TC(bI).X
            End If
            If yYmin <= TC(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TC(bI).Y
            End If

            If xXmax >= TC(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TC(bI).X
            End If
            If yYmax >= TC(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TC(bI).Y
            End If
        Next
        For bI = 0 To upTD - 1
            If xXmin <= TD(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TD(bI).X
            End If
            If yYmin <= TD(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TD(bI).Y
            End If

            If xXmax >= TD(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TD(bI).X
            End If
            If yYmax >= TD(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TD(bI).Y
            End If
        Next
        For bI = 0 To upTE - 1
            If xXmin <= TE(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TE(bI).X
            End If
            If yYmin <= TE(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TE(bI).Y
            End If

            If xXmax >= TE(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TE(bI).X
            End If
            If yYmax >= TE(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TE(bI).Y
            End If
        Next
        For bI = 0 To upTF - 1
            If xXmin <= TF(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TF(bI).X
            End If
            If yYmin <= TF(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TF(bI).Y
            End If

            If xXmax >= TF(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TF(bI).X
            End If
            If yYmax >= TF(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TF(bI).Y
            End If
        Next
        For bI = 0 To upTG - 1
            If xXmin <= TG(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TG(bI).X
            End If
            If yYmin <= TG(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TG(bI).Y
            End If

            If xXmax >= TG(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TG(bI).X
            End If
            If yYmax >= TG(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TG(bI).Y
            End If
        Next
        ' For HeureXY only the x3 and y3 fields of each entry are read. It uses the same up - 1
        ' limit as the T arrays.
        For bI = 0 To upHeureXY - 1
            If xXmin <= HeureXY(bI).x3 Then
                xXmin = xXmin
            Else
                xXmin = HeureXY(bI).x3
            End If
            If yYmin <= HeureXY(bI).y3 Then
                yYmin = yYmin
            Else
                yYmin = HeureXY(bI).y3
            End If

            If xXmax >= HeureXY(bI).x3 Then
                xXmax = xXmax
            Else
                xXmax = HeureXY(bI).x3
            End If
            If yYmax >= HeureXY(bI).y3 Then
                yYmax = yYmax
            Else
                yYmax = HeureXY(bI).y3
            End If
        Next
    End Sub
    ''' <summary>
    ''' Runs the same zero-seeded scan as filtreLimitesDesPointsbrutsCadran, extended with a second
    ''' set of arrays, TA2 to TG2, read between the first set and HeureXY, so the box covers both
    ''' sets together. With TA holding (-4,2) and TA2 holding (6,-3), the bounds come out as x from
    ''' -4 to 6 and y from -3 to 2. Its result still always contains the origin.
    ''' </summary>
    Private Sub filtreLimitesDesPointsbrutsCadran2plages()

        'mise a zéro des valeurs
        xXmin = 0
        ' Starting from zero means a set whose points all lie on one side of an axis still gets a
        ' box that reaches that axis.
        yYmin = 0
        xXmax = 0
        yYmax = 0

        Dim bI As Integer
        For bI = 0 To upTA - 1
            If xXmin <= TA(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TA(bI).X
            End If
            If yYmin <= TA(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TA(bI).Y
            End If

            If xXmax >= TA(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TA(bI).X
            End If
            If yYmax >= TA(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TA(bI).Y
            End If
        Next
        For bI = 0 To upTB - 1
            If xXmin <= TB(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TB(bI).X
            End If
            If yYmin <= TB(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TB(bI).Y
            End If

            If xXmax >= TB(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TB(bI).X
            End If
            If yYmax >= TB(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TB(bI).Y
            End If
        Next
        For bI = 0 To upTC - 1
            If xXmin <= TC(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TC(bI).X
            End If
            If yYmin <= TC(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TC(bI).Y
            End If

            If xXmax >= TC(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TC(bI).X
            End If
            If yYmax >= TC(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TC(bI).Y
            End If
        Next
        For bI = 0 To upTD - 1
            If xXmin <= TD(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TD(bI).X
            End If
            If yYmin <= TD(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TD(bI).Y
            End If

            If xXmax >= TD(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TD(bI).X
            End If
            If yYmax >= TD(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TD(bI).Y
            End If
        Next
        For bI = 0 To upTE - 1
            If xXmin <= TE(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TE(bI).X
            End If
            If yYmin <= TE(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TE(bI).Y
            End If

            If xXmax >= TE(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TE(bI).X
            End If
            If yYmax >= TE(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TE(bI).Y
            End If
        Next
        For bI = 0 To upTF - 1
            If xXmin <= TF(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TF(bI).X
            End If
            If yYmin <= TF(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TF(bI).Y
            End If

            If xXmax >= TF(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TF(bI).X
            End If
            If yYmax >= TF(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TF(bI).Y
            End If
        Next
        For bI = 0 To upTG - 1
            If xXmin <= TG(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TG(bI).X
            End If
            If yYmin <= TG(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TG(bI).Y
            End If

            If xXmax >= TG(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TG(bI).X
            End If
            If yYmax >= TG(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TG(bI).Y
            End If
        Next
        ' The second set uses the same exclusive up - 1 limit as the first, so each up counter is
        ' again read as a number of points.
        For bI = 0 To upTA2 - 1
            If xXmin <= TA2(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TA2(bI).X
            End If
            If yYmin <= TA2(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TA2(bI).Y
            End If

            If xXmax >= TA2(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TA2(bI).X
            End If
            If yYmax >= TA2(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TA2(bI).Y
            End If
        Next
        For bI = 0 To upTB2 - 1
            If xXmin <= TB2(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TB2(bI).X
            End If
            If yYmin <= TB2(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TB2(bI).Y
            End If

            If xXmax >= TB2(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TB2(bI).X
            End If
            If yYmax >= TB2(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TB2(bI).Y
            End If
        Next
        For bI = 0 To upTC2 - 1
            If xXmin <= TC2(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TC2(bI).X
            End If
            If yYmin <= TC2(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TC2(bI).Y
            End If

            If xXmax >= TC2(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TC2(bI).X
            End If
            If yYmax >= TC2(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TC2(bI).Y
            End If
        Next
        For bI = 0 To upTD2 - 1
            If xXmin <= TD2(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TD2(bI).X
            End If
            If yYmin <= TD2(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TD2(bI).Y
            End If

            If xXmax >= TD2(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TD2(bI).X
            End If
            If yYmax >= TD2(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TD2(bI).Y
            End If
        Next
        For bI = 0 To upTE2 - 1
            If xXmin <= TE2(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TE2(bI).X
            End If
            If yYmin <= TE2(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TE2(bI).Y
            End If

            If xXmax >= TE2(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TE2(bI).X
            End If
            If yYmax >= TE2(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TE2(bI).Y
            End If
        Next
        For bI = 0 To upTF2 - 1
            If xXmin <= TF2(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TF2(bI).X
            End If
            If yYmin <= TF2(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TF2(bI).Y
            End If

            If xXmax >= TF2(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TF2(bI).X
            End If
            If yYmax >= TF2(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TF2(bI).Y
            End If
        Next
        For bI = 0 To upTG2 - 1
            If xXmin <= TG2(bI).X Then
                xXmin = xXmin
            Else
                xXmin = TG2(bI).X
            End If
            If yYmin <= TG2(bI).Y Then
                yYmin = yYmin
            Else
                yYmin = TG2(bI).Y
            End If

            If xXmax >= TG2(bI).X Then
                xXmax = xXmax
            Else
                xXmax = TG2(bI).X
            End If
            If yYmax >= TG2(bI).Y Then
                yYmax = yYmax
            Else
                yYmax = TG2(bI).Y
            End If
        Next
        ' HeureXY comes last, as in the single-set routine, and again only x3 and y3 are read.
        For bI = 0 To upHeureXY - 1
            If xXmin <= HeureXY(bI).x3 Then
                xXmin = xXmin
            Else
                xXmin = HeureXY(bI).x3
            End If
            If yYmin <= HeureXY(bI).y3 Then
                yYmin = yYmin
            Else
                yYmin = HeureXY(bI).y3
            End If

            If xXmax >= HeureXY(bI).x3 Then
                xXmax = xXmax
            Else
                xXmax = HeureXY(bI).x3
            End If
            If yYmax >= HeureXY(bI).y3 Then
                yYmax = yYmax
            Else
                yYmax = HeureXY(bI).y3
            End If
        Next
    End Sub
    ''' <summary>
    ''' Finds the bounding box of the MEA and MHP points, ignoring every point with a zero
    ''' coordinate, and stores it in the four bound fields. Unlike the raw-dial routines, the bounds
    ''' start from the first usable MEA point, so the box need not contain the origin. These loops
    ''' run up to upMEA and upMHP inclusive, so here those counters are last indices, not counts.
    ''' </summary>
    Private Sub LimiteDesPointsMéridienneNORD()

        ' bJ is a local Integer, so it is 0 at the start of each call. If no MEA point qualifies,
        ' the second loop scans MEA from index 0 and again finds nothing.
        Dim bI, bJ As Integer

        ' The first MEA entry with both coordinates non-zero sets all four bounds, and bJ marks
        ' the next index so that point is not compared with itself. If no entry qualifies, this
        ' loop leaves the bounds untouched and they keep the values left by the last routine that
        ' wrote them.
        For bI = 0 To upMEA
            ' A point is skipped when either coordinate is zero, so a point on an axis such as
            ' (5,0) is left out just like (0,0).
            If MEA(bI).X <> 0 And MEA(bI).Y <> 0 Then
                xXmin = MEA(bI).X
                xXmax = MEA(bI).X
                yYmin = MEA(bI).Y
                yYmax = MEA(bI).Y
                bJ = bI + 1
                Exit For
            End If
        Next

        ' Example: with MEA holding (0,0), (2,3), (5,-1), the seed is index 1, giving x from 2 to
        ' 2 and y from 3 to 3. Index 2 then widens this to x from 2 to 5 and y from -1 to 3.
        For bI = bJ To upMEA
            If MEA(bI).X <> 0 And MEA(bI).Y <> 0 Then
                If xXmin <= MEA(bI).X Then
                    xXmin = xXmin
                Else
                    xXmin = MEA(bI).X
                End If
                If yYmin <= MEA(bI).Y Then
                    yYmin = yYmin
                Else
                    yYmin = MEA(bI).Y
                End If

                If xXmax >= MEA(bI).X Then
                    xXmax = xXmax
                Else
                    xXmax = MEA(bI).X
                End If
                If yYmax >= MEA(bI).Y Then
                    yYmax = yYmax
                Else
                    yYmax = MEA(bI).Y
                End If
            End If
        Next

        ' MHP is scanned from index 1, so MHP(0) never affects the bounds. Its points, under the
        ' same non-zero filter, only widen the box built from MEA.
        For bI = 1 To upMHP
            If MHP(bI).X <> 0 And MHP(bI).Y <> 0 Then
                If xXmin <= MHP(bI).X Then
                    xXmin = xXmin
                Else
                    xXmin = MHP(bI).X
                End If
                If yYmin <= MHP(bI).Y Then
                    yYmin = yYmin
                Else
                    yYmin = MHP(bI).Y
                End If

                If xXmax >= MHP(bI).X Then
                    xXmax = xXmax
                Else
                    xXmax = MHP(bI).X
                End If
                If yYmax >= MHP(bI).Y Then
                    yYmax = yYmax
                Else
                    yYmax = MHP(bI).Y
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Does exactly the same work as LimiteDesPointsMéridienneNORD, over the same MEA and MHP
    ''' arrays and into the same four fields, so for the same data either routine gives the same
    ''' bounds.
    ''' </summary>
    Private Sub LimiteDesPointsMéridienneSUD()

        Dim bI, bJ As Integer

        ' Seeding works as in the NORD routine: the first MEA entry with both coordinates non-zero
        ' sets all four bounds, and bJ then points just past it.
        For bI = 0 To upMEA
            If MEA(bI).X <> 0 And MEA(bI).Y <> 0 Then
                xXmin = MEA(bI).X
                xXmax = MEA(bI).X
                yYmin = MEA(bI).Y
                yYmax = MEA(bI).Y
                bJ = bI + 1
                Exit For
            End If
        Next

        ' bJ limits this pass to entries after the seed. Entries before the seed were already
        ' rejected by the non-zero test.
        For bI = bJ To upMEA
            If MEA(bI).X <> 0 And MEA(bI).Y <> 0 Then
                If xXmin <= MEA(bI).X Then
                    xXmin = xXmin
                Else
                    xXmin = MEA(bI).X
                End If
                If yYmin <= MEA(bI).Y Then
                    yYmin = yYmin
                Else
                    yYmin = MEA(bI).Y
                End If

                If xXmax >= MEA(bI).X Then
                    xXmax = xXmax
                Else
                    xXmax = MEA(bI).X
                End If
                If yYmax >= MEA(bI).Y Then
                    yYmax = yYmax
                Else
                    yYmax = MEA(bI).Y
                End If
            End If
        Next

        ' MHP(0) is again never read. Points with a zero coordinate are skipped here as well.
        For bI = 1 To upMHP
            If MHP(bI).X <> 0 And MHP(bI).Y <> 0 Then
                If xXmin <= MHP(bI).X Then
                    xXmin = xXmin
                Else
                    xXmin = MHP(bI).X
                End If
                If yYmin <= MHP(bI).Y Then
                    yYmin = yYmin
                Else
                    yYmin = MHP(bI).Y
                End If

                If xXmax >= MHP(bI).X Then
                    xXmax = xXmax
                Else
                    xXmax = MHP(bI).X
                End If
                If yYmax >= MHP(bI).Y Then
                    yYmax = yYmax
                Else
                    yYmax = MHP(bI).Y
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies the same seeded, zero-filtered scan as the meridian routines to lgEA and then LgHP.
    ''' The first lgEA point with both coordinates non-zero sets the bounds, later lgEA points up to
    ''' upLgEA inclusive widen them, and LgHP from index 1 to upLgHP widens them further.
    ''' </summary>
    Private Sub filtreLimiteDesPointsHeureLégale()

        Dim bI, bJ As Integer

        ' If every lgEA entry has a zero coordinate, nothing is seeded. The bounds then keep their
        ' earlier values, and the LgHP loop compares against those values.
        For bI = 0 To upLgEA
            If lgEA(bI).X <> 0 And lgEA(bI).Y <> 0 Then
                xXmin = lgEA(bI).X
                xXmax = lgEA(bI).X
                yYmin = lgEA(bI).Y
                yYmax = lgEA(bI).Y
                bJ = bI + 1
                Exit For
            End If
        Next

        ' The running minimum and maximum use the same keep-or-take tests as elsewhere, so a point
        ' equal to a bound leaves it unchanged.
        For bI = bJ To upLgEA
            If lgEA(bI).X <> 0 And lgEA(bI).Y <> 0 Then
                If xXmin <= lgEA(bI).X Then
                    xXmin = xXmin
                Else
                    xXmin = lgEA(bI).X
                End If
                If yYmin <= lgEA(bI).Y Then
                    yYmin = yYmin
                Else
                    yYmin = lgEA(bI).Y
                End If

                If xXmax >= lgEA(bI).X Then
                    xXmax = xXmax
                Else
                    xXmax = lgEA(bI).X
                End If
                If yYmax >= lgEA(bI).Y Then
                    yYmax = yYmax
                Else
                    yYmax = lgEA(bI).Y
                End If
            End If
        Next

        ' LgHP starts at index 1, so LgHP(0) never contributes. Its points can widen the box but
        ' never narrow it.
        For bI = 1 To upLgHP
            If LgHP(bI).X <> 0 And LgHP(bI).Y <> 0 Then
                If xXmin <= LgHP(bI).X Then
                    xXmin = xXmin
                Else
                    xXmin = LgHP(bI).X
                End If
                If yYmin <= LgHP(bI).Y Then
                    yYmin = yYmin
                Else
                    yYmin = LgHP(bI).Y
                End If

                If xXmax >= LgHP(bI).X Then
                    xXmax = xXmax
                Else
                    xXmax = LgHP(bI).X
                End If
                If yYmax >= LgHP(bI).Y Then
                    yYmax = yYmax
                Else
                    yYmax = LgHP(bI).Y
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Does exactly the same work as filtreLimiteDesPointsHeureLégale, over the same lgEA and LgHP
    ''' arrays and into the same four fields, so for the same data both give the same bounds.
    ''' </summary>
    Private Sub filtreLimiteDesPointsHeureLégaleSud()

        Dim bI, bJ As Integer

        ' The first lgEA point with both coordinates non-zero seeds all four bounds. For example,
        ' (0,4) is skipped and (-3,4) then becomes the seed.
        For bI = 0 To upLgEA
            If lgEA(bI).X <> 0 And lgEA(bI).Y <> 0 Then
                xXmin = lgEA(bI).X
                xXmax = lgEA(bI).X
                yYmin = lgEA(bI).Y
                yYmax = lgEA(bI).Y
                bJ = bI + 1
                Exit For
            End If
        Next

        For bI = bJ To upLgEA
            If lgEA(bI).X <> 0 And lgEA(bI).Y <> 0 Then
                If xXmin <= lgEA(bI).X Then
                    xXmin = xXmin
                Else
                    xXmin = lgEA(bI).X
                End If
                If yYmin <= lgEA(bI).Y Then
                    yYmin = yYmin
                Else
                    yYmin = lgEA(bI).Y
                End If

                If xXmax >= lgEA(bI).X Then
                    xXmax = xXmax
                Else
                    xXmax = lgEA(bI).X
                End If
                If yYmax >= lgEA(bI).Y Then
                    yYmax = yYmax
                Else
                    yYmax = lgEA(bI).Y
                End If
            End If
        Next

        ' LgHP is read from index 1 to upLgHP inclusive, under the same rule that skips any point
        ' with a zero coordinate.
        For bI = 1 To upLgHP
            If LgHP(bI).X <> 0 And LgHP(bI).Y <> 0 Then
                If xXmin <= LgHP(bI).X Then
                    xXmin = xXmin
                Else
                    xXmin = LgHP(bI).X
                End If
                If yYmin <= LgHP(bI).Y Then
                    yYmin = yYmin
                Else
                    yYmin = LgHP(bI).Y
                End If

                If xXmax >= LgHP(bI).X Then
                    xXmax = xXmax
                Else
                    xXmax = LgHP(bI).X
                End If
                If yYmax >= LgHP(bI).Y Then
                    yYmax = yYmax
                Else
                    yYmax = LgHP(bI).Y
                End If
            End If
        Next
    End Sub
End Class
