' Finds the extent of the form's point sets TA through TG. A point counts only when both its X and
' its Y are nonzero, so a point at (0,0) or lying on either axis is treated as an empty slot. The
' first and last valid points of TG and of TA are copied into the xJuin/yJuin, JuinX/JuinY,
' xDécembre/yDécembre and DécembreX/DécembreY fields. The smallest X, largest X and smallest Y
' over all seven arrays then go into XminPlage, XmaxPlage and YminPlage. Every result is a form
' field, so the arrays and their inclusive upper bounds upTA to upTG must be filled before this
' runs.
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no parameters and returns nothing; all output is written to form fields. An endpoint
    ''' field whose array has no valid point is not assigned, so it keeps the value it held before
    ''' the call.
    ''' </summary>
    Private Sub LimitePlageDeCalcul()
        Dim i As Integer

        ' The forward scan stops at the first valid TG point; Exit For keeps later points from
        ' overwriting it. If upTG is below zero, the loop body never runs.
        For i = 0 To upTG
            If (TG(i).X <> 0) And (TG(i).Y <> 0) Then
                xJuin = TG(i).X
                yJuin = TG(i).Y
                Exit For
            End If
        Next

        ' Stepping down from upTG finds the last valid TG point. When TG holds only one valid
        ' point, xJuin/yJuin and JuinX/JuinY end up with the same coordinates.
        For i = upTG To 0 Step -1
            If (TG(i).X <> 0) And (TG(i).Y <> 0) Then
                JuinX = TG(i).X
                JuinY = TG(i).Y
                Exit For
            End If
        Next

        ' The same first-valid search as for TG, applied to TA.
        For i = 0 To upTA
            If (TA(i).X <> 0) And (TA(i).Y <> 0) Then
                xDécembre = TA(i).X
                yDécembre = TA(i).Y
                Exit For
            End If
        Next

        ' The last valid TA point, found by scanning backwards from upTA.
        For i = upTA To 0 Step -1
            If (TA(i).X <> 0) And (TA(i).Y <> 0) Then
                DécembreX = TA(i).X
                DécembreY = TA(i).Y
                Exit For
            End If
        Next

        ' XminPlage is not cleared before this seed search. When TA has no valid point, the value
        ' held on entry is kept, and that value decides whether the TB seed block below runs.
        For i = 0 To upTA
            If (TA(i).X <> 0) And (TA(i).Y <> 0) Then
                XminPlage = TA(i).X
                Exit For
            End If
        Next
        ' Zero acts as the "unset" marker for every range field. A valid point never has X equal
        ' to 0, so a nonzero XminPlage means a seed was found. The rescan of TA includes the seed
        ' point itself, which cannot change the minimum.
        If Not (XminPlage = 0) Then
            For i = 0 To upTA
                If (TA(i).X <> 0) And (TA(i).Y <> 0) Then
                    If TA(i).X < XminPlage Then
                        XminPlage = TA(i).X
                    End If
                End If
            Next
        End If
        ' The next array is used as a seed source only while nothing has been seeded yet.
        ' Otherwise TB goes straight to the comparison loop below.
        If XminPlage = 0 Then
            For i = 0 To upTB
                If (TB(i).X <> 0) And (TB(i).Y <> 0) Then
                    XminPlage = TB(i).X
                    Exit For
                End If
            Next
        End If
        ' Worked case: TA has no valid point and XminPlage enters at 0, while TB holds (0,0),
        ' (8,2) and (3,5). The seed becomes 8 and this loop lowers it to 3. A later TC point (6,1)
        ' leaves it at 3.
        If Not (XminPlage = 0) Then
            For i = 0 To upTB
                If (TB(i).X <> 0) And (TB(i).Y <> 0) Then
                    If TB(i).X < XminPlage Then
                        XminPlage = TB(i).X
                    End If
                End If
            Next
        End If
        If XminPlage = 0 Then
            For i = 0 To upTC
                If (TC(i).X <> 0) And (TC(i).Y <> 0) Then
                    XminPlage = TC(i).X
                    Exit For
                End If
            Next
        End If
        If Not (XminPlage = 0) Then
            For i = 0 To upTC
                If (TC(i).X <> 0) And (TC(i).Y <> 0) Then
                    If TC(i).X < XminPlage Then
                        XminPlage = TC(i).X
                    End If
                End If
            Next
        End If
        If XminPlage = 0 Then
            For i = 0 To upTD
                If (TD(i).X <> 0) And (TD(i).Y <> 0) Then
                    XminPlage = TD(i).X
                    Exit For
                End If
            Next
        End If
        If Not (XminPlage = 0) Then
            For i = 0 To upTD
                If (TD(i).X <> 0) And (TD(i).Y <> 0) Then
                    If TD(i).X < XminPlage Then
                        XminPlage = TD(i).X
                    End If
                End If
            Next
        End If
        If XminPlage = 0 Then
            For i = 0 To upTE
                If (TE(i).X <> 0) And (TE(i).Y <> 0) Then
                    XminPlage = TE(i).X
                    Exit For
                End If
            Next
        End If
        If Not (XminPlage = 0) Then
            For i = 0 To upTE
                If (TE(i).X <> 0) And (TE(i).Y <> 0) Then
                    If TE(i).X < XminPlage Then
                        XminPlage = TE(i).X
                    End If
                End If
            Next
        End If
        If XminPlage = 0 Then
            For i = 0 To upTF
                If (TF(i).X <> 0) And (TF(i).Y <> 0) Then
                    XminPlage = TF(i).X
                    Exit For
                End If
            Next
        End If
        If Not (XminPlage = 0) Then
            For i = 0 To upTF
                If (TF(i).X <> 0) And (TF(i).Y <> 0) Then
                    If TF(i).X < XminPlage Then
                        XminPlage = TF(i).X
                    End If
                End If
            Next
        End If
        ' TG is the last fallback. If every array up to here is empty of valid points, this is the
        ' final chance to seed XminPlage.
        If XminPlage = 0 Then
            For i = 0 To upTG
                If (TG(i).X <> 0) And (TG(i).Y <> 0) Then
                    XminPlage = TG(i).X
                    Exit For
                End If
            Next
        End If
        ' After this loop, XminPlage is the smallest X over all valid points of TA through TG. It
        ' stays 0 only if no array has a valid point and the field entered as 0.
        If Not (XminPlage = 0) Then
            For i = 0 To upTG
                If (TG(i).X <> 0) And (TG(i).Y <> 0) Then
                    If TG(i).X < XminPlage Then
                        XminPlage = TG(i).X
                    End If
                End If
            Next
        End If

        ' XmaxPlage uses the same seed-then-compare cascade over TA through TG, with > in place of
        ' <. Like XminPlage, it is not cleared first.
        For i = 0 To upTA
            If (TA(i).X <> 0) And (TA(i).Y <> 0) Then
                XmaxPlage = TA(i).X
                Exit For
            End If
        Next
        ' Example: TA valid X values 4, 9 and 2 seed at 4 and rise to 9. A TB point with X 12 then
        ' makes the result 12.
        If Not XmaxPlage = 0 Then
            For i = 0 To upTA
                If (TA(i).X <> 0) And (TA(i).Y <> 0) Then
                    If TA(i).X > XmaxPlage Then
                        XmaxPlage = TA(i).X
                    End If
                End If
            Next
        End If
        ' Seeding from TB happens only when TA gave nothing, which keeps the zero marker from
        ' being compared as if it were a real X.
        If (XmaxPlage = 0) Then
            For i = 0 To upTB
                If (TB(i).X <> 0) And (TB(i).Y <> 0) Then
                    XmaxPlage = TB(i).X
                    Exit For
                End If
            Next
        End If
        If Not (XmaxPlage = 0) Then
            For i = 0 To upTB
                If (TB(i).X <> 0) And (TB(i).Y <> 0) Then
                    If TB(i).X > XmaxPlage Then
                        XmaxPlage = TB(i).X
                    End If
                End If
            Next
        End If
        If XmaxPlage = 0 Then
            For i = 0 To upTC
                If (TC(i).X <> 0) And (TC(i).Y <> 0) Then
                    XmaxPlage = TC(i).X
                    Exit For
                End If
            Next
        End If
        If Not (XmaxPlage = 0) Then
            For i = 0 To upTC
                If (TC(i).X <> 0) And (TC(i).Y <> 0) Then
                    If TC(i).X > XmaxPlage Then
                        XmaxPlage = TC(i).X
                    End If
                End If
            Next
        End If
        If XmaxPlage = 0 Then
            For i = 0 To upTD
                If (TD(i).X <> 0) And (TD(i).Y <> 0) Then
                    XmaxPlage = TD(i).X
                    Exit For
                End If
            Next
        End If
        If Not (XmaxPlage = 0) Then
            For i = 0 To upTD
                If (TD(i).X <> 0) And (TD(i).Y <> 0) Then
                    If TD(i).X > XmaxPlage Then
                        XmaxPlage = TD(i).X
                    End If
                End If
            Next
        End If
        If XmaxPlage = 0 Then
            For i = 0 To upTE
                If (TE(i).X <> 0) And (TE(i).Y <> 0) Then
                    XmaxPlage = TE(i).X
                    Exit For
                End If
            Next
        End If
        If Not (XmaxPlage = 0) Then
            For i = 0 To upTE
                If (TE(i).X <> 0) And (TE(i).Y <> 0) Then
                    If TE(i).X > XmaxPlage Then
                        XmaxPlage = TE(i).X
                    End If
                End If
            Next
        End If
        If XmaxPlage = 0 Then
            For i = 0 To upTF
                If (TF(i).X <> 0) And (TF(i).Y <> 0) Then
                    XmaxPlage = TF(i).X
                    Exit For
                End If
            Next
        End If
        If Not (XmaxPlage = 0) Then
            For i = 0 To upTF
                If (TF(i).X <> 0) And (TF(i).Y <> 0) Then
                    If TF(i).X > XmaxPlage Then
                        XmaxPlage = TF(i).X
                    End If
                End If
            Next
        End If
        If XmaxPlage = 0 Then
            For i = 0 To upTG
                If (TG(i).X <> 0) And (TG(i).Y <> 0) Then
                    XmaxPlage = TG(i).X
                    Exit For
                End If
            Next
        End If
        ' After TG, XmaxPlage holds the largest X over every valid point in the seven arrays.
        If Not (XmaxPlage = 0) Then
            For i = 0 To upTG
                If (TG(i).X <> 0) And (TG(i).Y <> 0) Then
                    If TG(i).X > XmaxPlage Then
                        XmaxPlage = TG(i).X
                    End If
                End If
            Next
        End If

        ' YminPlage follows the same cascade but compares Y. Validity is still judged on both X
        ' and Y, so a point with Y nonzero and X equal to 0 is ignored here too.
        For i = 0 To upTA
            If (TA(i).X <> 0) And (TA(i).Y <> 0) Then
                YminPlage = TA(i).Y
                Exit For
            End If
        Next
        ' A valid point never has Y equal to 0, so a nonzero seed reliably marks that a point was
        ' found.
        If Not (YminPlage = 0) Then
            For i = 0 To upTA
                If (TA(i).X <> 0) And (TA(i).Y <> 0) Then
                    If TA(i).Y < YminPlage Then
                        YminPlage = TA(i).Y
                    End If
                End If
            Next
        End If
        ' Example: TA is empty of valid points, TB has Y values 7 and 3, and TC has Y value 5. The
        ' seed is 7, TB lowers it to 3, and TC leaves it at 3.
        If YminPlage = 0 Then
            For i = 0 To upTB
                If (TB(i).X <> 0) And (TB(i).Y <> 0) Then
                    YminPlage = TB(i).Y
                    Exit For
                End If
            Next
        End If
        If Not (YminPlage = 0) Then
            For i = 0 To upTB
                If (TB(i).X <> 0) And (TB(i).Y <> 0) Then
                    If TB(i).Y < YminPlage Then
                        YminPlage = TB(i).Y
                    End If
                End If
            Next
        End If
        If YminPlage = 0 Then
            For i = 0 To upTC
                If (TC(i).X <> 0) And (TC(i).Y <> 0) Then
                    YminPlage = TC(i).Y
                    Exit For
                End If
            Next
        End If
        If Not (YminPlage = 0) Then
            For i = 0 To upTC
                If (TC(i).X <> 0) And (TC(i).Y <> 0) Then
                    If TC(i).Y < YminPlage Then
                        YminPlage = TC(i).Y
                    End If
                End If
            Next
        End If
        If YminPlage = 0 Then
            For i = 0 To upTD
                If (TD(i).X <> 0) And (TD(i).Y <> 0) Then
                    YminPlage = TD(i).Y
                    Exit For
                End If
            Next
        End If
        If Not (YminPlage = 0) Then
            For i = 0 To upTD
                If (TD(i).X <> 0) And (TD(i).Y <> 0) Then
                    If TD(i).Y < YminPlage Then
                        YminPlage = TD(i).Y
                    End If
                End If
            Next
        End If
        If YminPlage = 0 Then
            For i = 0 To upTE
                If (TE(i).X <> 0) And (TE(i).Y <> 0) Then
                    YminPlage = TE(i).Y
                    Exit For
                End If
            Next
        End If
        If Not (YminPlage = 0) Then
            For i = 0 To upTE
                If (TE(i).X <> 0) And (TE(i).Y <> 0) Then
                    If TE(i).Y < YminPlage Then
                        YminPlage = TE(i).Y
                    End If
                End If
            Next
        End If
        If YminPlage = 0 Then
            For i = 0 To upTF
                If (TF(i).X <> 0) And (TF(i).Y <> 0) Then
                    YminPlage = TF(i).Y
                    Exit For
                End If
            Next
        End If
        If Not (YminPlage = 0) Then
            For i = 0 To upTF
                If (TF(i).X <> 0) And (TF(i).Y <> 0) Then
                    If TF(i).Y < YminPlage Then
                        YminPlage = TF(i).Y
                    End If
                End If
            Next
        End If
        If YminPlage = 0 Then
            For i = 0 To upTG
                If (TG(i).X <> 0) And (TG(i).Y <> 0) Then
                    YminPlage = TG(i).Y
                    Exit For
                End If
            Next
        End If
        ' TG is scanned last; after this loop YminPlage is the minimum Y before the adjustment
        ' below.
        If Not (YminPlage = 0) Then
            For i = 0 To upTG
                If (TG(i).X <> 0) And (TG(i).Y <> 0) Then
                    If TG(i).Y < YminPlage Then
                        YminPlage = TG(i).Y
                    End If
                End If
            Next
        End If

        ' Val reads the leading number from each text box of frmParamCadran. Both conditions must
        ' hold: with latitude 5 and declination 175, YminPlage is lowered, whereas with latitude
        ' 15 or declination 160 it is left as found. Because And is used rather than AndAlso, both
        ' Val calls always run.
        If (Val(frmParamCadran.txtLatDeg.Text) <= 10) And (Val(frmParamCadran.txtDécliDeg.Text) >= 170) Then
            ' The lower limit is pushed down by St, widening the Y range below the lowest point
            ' found. The Y maximum is not adjusted.
            YminPlage = YminPlage - St
        End If

    End Sub

End Class
