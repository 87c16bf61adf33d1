' Fills the EqTp table that the form uses. MiseAJourTableauEQT copies correction values from
' CoEqTp into EqTp slots 1 to 365. EqtpRVBnord or EqtpRVBsud gives each slot a red, green and blue
' colour, laid out symmetrically around slot 355. MiseAJourTableauHeuresLégales then copies
' matching EqTp rows into EqTpHL by date. Because that last method reads EqCorrection and the
' colour fields, it reflects the other methods' results only when called after them.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    Private Sub MiseAJourTableauEQT()

        ' Ide is the EqTp slot and idc the CoEqTp index. Both advance together, so each loop is a
        ' fixed shift. Block one maps CoEqTp 0..58 to EqTp 1..59, and CoEqTp 59 to 61 are never
        ' read. Later blocks use shifts of -2, -3, -4, -5 and -6.
        Dim Ide As Integer = 1
        Dim idc As Integer = 0
        Do While idc <= 58
            EqTp(Ide).EqCorrection = CoEqTp(idc).Correction
            Ide = Ide + 1
            idc = idc + 1
        Loop

        idc = 62
        Do While idc <= 93
            EqTp(Ide).EqCorrection = CoEqTp(idc).Correction
            Ide = Ide + 1
            idc = idc + 1
        Loop

        idc = 94
        Do While idc <= 123
            EqTp(Ide).EqCorrection = CoEqTp(idc).Correction
            Ide = Ide + 1
            idc = idc + 1
        Loop

        idc = 124
        Do While idc <= 155
            ' Writing to Ide - 1 raises the shift to -3, so CoEqTp 124 lands on slot 121 and
            ' replaces the value just stored from CoEqTp 123. The same happens at idc 186, 279 and
            ' 341, where the subtracted amount grows.
            EqTp(Ide - 1).EqCorrection = CoEqTp(idc).Correction
            Ide = Ide + 1
            idc = idc + 1
        Loop

        idc = 156
        Do While idc <= 185
            EqTp(Ide - 1).EqCorrection = CoEqTp(idc).Correction
            Ide = Ide + 1
            idc = idc + 1
        Loop

        idc = 186
        Do While idc <= 217
            EqTp(Ide - 2).EqCorrection = CoEqTp(idc).Correction
            Ide = Ide + 1
            idc = idc + 1
        Loop

        idc = 218
        Do While idc <= 248
            EqTp(Ide - 2).EqCorrection = CoEqTp(idc).Correction
            Ide = Ide + 1
            idc = idc + 1
        Loop

        idc = 249
        Do While idc <= 278
            EqTp(Ide - 2).EqCorrection = CoEqTp(idc).Correction
            Ide = Ide + 1
            idc = idc + 1
        Loop

        idc = 279
        Do While idc <= 310
            EqTp(Ide - 3).EqCorrection = CoEqTp(idc).Correction
            Ide = Ide + 1
            idc = idc + 1
        Loop

        idc = 311
        Do While idc <= 340
            EqTp(Ide - 3).EqCorrection = CoEqTp(idc).Correction
            Ide = Ide + 1
            idc = idc + 1
        Loop

        idc = 341
        Do While idc <= 371
            ' CoEqTp 341..371 fill slots 335..365, and slot 366 is not set by this method.
            EqTp(Ide - 4).EqCorrection = CoEqTp(idc).Correction
            Ide = Ide + 1
            idc = idc + 1
        Loop

    End Sub

    Private Sub EqtpRVBnord()

        'Couleurs pour l'hémisphère Nord
        Dim R, V, B As Integer
        Dim i As Integer

        Dim lc As Single
        ' lc spreads 183 steps across four bands of 255, so di selects the band: i 1..46, 47..92,
        ' 93..138 and 139..183.
        lc = 1020 / 183

        Dim di As Single
        For i = 1 To 183 Step 1
            di = lc * (i - 1)
            If di <= 255 Then
                ' The divisions give Double values that Visual Basic rounds when storing into
                ' Integer. For example, i = 46 gives R = 86 and V = 255, and i = 183 in the last
                ' band gives 255, 0, 0.
                R = 255 / 136 * i
                V = 255 / 46 * i
                B = 255
            ElseIf (di > 255) And (di <= 510) Then
                R = 255 / 137 * i
                V = 255
                B = 255 / 136 * (183 - i)
            ElseIf (di > 510) And (di <= 765) Then
                R = 255 / 138 * i
                V = 255
                B = 255 / 137 * (183 - i)
            ElseIf (di > 765) And (di <= 1020) Then
                R = 255
                V = 255 / 46 * (183 - i)
                B = 255 / 136 * (183 - i)
            End If

            ' Steps 1 to 11 are written on both sides of slot 355, into 354..344 and 356..366.
            ' From step 12 on, step i goes to slot i - 11, filling 1..172, so slot 172 holds the
            ' end colour.
            If i <= 11 Then
                EqTp(355 - i).R = R
                EqTp(355 - i).V = V
                EqTp(355 - i).B = B
                EqTp(355 + i).R = R
                EqTp(355 + i).V = V
                EqTp(355 + i).B = B
            End If
            If i > 11 Then
                EqTp(1 + i - 12).R = R
                EqTp(1 + i - 12).V = V
                EqTp(1 + i - 12).B = B
            End If
        Next i

        Dim k As Integer
        ' Mirrors slots 172 down to 1 into slots 173 up to 344. Slot 173 repeats slot 172, and
        ' slot 344 takes slot 1's colour, replacing the step-11 value stored there.
        k = 172
        For i = 172 To 1 Step -1
            EqTp(k + 1).R = EqTp(i).R
            EqTp(k + 1).V = EqTp(i).V
            EqTp(k + 1).B = EqTp(i).B
            k = k + 1
        Next i

        ' Slot 355 gets a fixed pure blue. Slot 366 is copied from slot 1 so both ends of the
        ' table match.
        EqTp(355).R = 0
        EqTp(355).V = 0
        EqTp(355).B = 255

        EqTp(366).R = EqTp(1).R
        EqTp(366).V = EqTp(1).V
        EqTp(366).B = EqTp(1).B

    End Sub

    ''' <summary>
    ''' Uses the same slot layout as EqtpRVBnord with the colour ramp reversed: red at slot 355 and
    ''' blue (0, 0, 255) at slots 172 and 173.
    ''' </summary>
    Private Sub EqtpRVBsud()

        'Couleurs pour l'hémisphère Sud
        Dim R, V, B As Integer
        Dim i As Integer

        Dim lc As Single
        lc = 1020 / 183

        Dim di As Single
        For i = 1 To 183 Step 1
            di = lc * (i - 1)
            If di <= 255 Then
                R = 255
                V = 255 / 46 * i
                B = 255 / 136 * i
            ElseIf (di > 255) And (di <= 510) Then
                R = 255 / 136 * (183 - i)
                V = 255
                B = 255 / 137 * i
            ElseIf (di > 510) And (di <= 765) Then
                R = 255 / 137 * (183 - i)
                V = 255
                B = 255 / 138 * i
            ElseIf (di > 765) And (di <= 1020) Then
                R = 255 / 136 * (183 - i)
                V = 255 / 46 * (183 - i)
                B = 255
            End If

            If i <= 11 Then
                EqTp(355 - i).R = R
                EqTp(355 - i).V = V
                EqTp(355 - i).B = B
                EqTp(355 + i).R = R
                EqTp(355 + i).V = V
                EqTp(355 + i).B = B
            End If
            If i > 11 Then
                EqTp(1 + i - 12).R = R
                EqTp(1 + i - 12).V = V
                EqTp(1 + i - 12).B = B
            End If
        Next i

        Dim k As Integer
        k = 172
        For i = 172 To 1 Step -1
            EqTp(k + 1).R = EqTp(i).R
            EqTp(k + 1).V = EqTp(i).V
            EqTp(k + 1).B = EqTp(i).B
            k = k + 1
        Next i

        EqTp(355).R = 255
        EqTp(355).V = 0
        EqTp(355).B = 0

        EqTp(366).R = EqTp(1).R
        EqTp(366).V = EqTp(1).V
        EqTp(366).B = EqTp(1).B

    End Sub

    Private Sub MiseAJourTableauHeuresLégales()
        ' debIdx starts each search just after the previous match, so EqTpHL rows must follow
        ' EqTp's date order. A row with no matching date is left unchanged and does not move
        ' debIdx.
        Dim i, j, debIdx As Integer
        debIdx = 356
        For i = 1 To 6 Step 1   ' de Janvier à Juin
            ' The first six rows search only slots 356..366.
            For j = debIdx To 366 Step 1
                If EqTpHL(i).EqDate = EqTp(j).EqDate Then
                    EqTpHL(i).EqDeclinaison = EqTp(j).EqDeclinaison
                    EqTpHL(i).EqCorrection = EqTp(j).EqCorrection
                    EqTpHL(i).R = EqTp(j).R
                    EqTpHL(i).V = EqTp(j).V
                    EqTpHL(i).B = EqTp(j).B
                    debIdx = j + 1
                    Exit For
                End If
            Next j
        Next i
        debIdx = 1
        For i = 7 To upEqTpHL Step 1    ' de Juillet à Décembre
            ' This search restarts from slot 1 and covers slots up to 356.
            For j = debIdx To 356 Step 1
                If EqTpHL(i).EqDate = EqTp(j).EqDate Then
                    EqTpHL(i).EqDeclinaison = EqTp(j).EqDeclinaison
                    EqTpHL(i).EqCorrection = EqTp(j).EqCorrection
                    EqTpHL(i).R = EqTp(j).R
                    EqTpHL(i).V = EqTp(j).V
                    EqTpHL(i).B = EqTp(j).B
                    debIdx = j + 1
                    Exit For
                End If
            Next j
        Next i
    End Sub

End Class
