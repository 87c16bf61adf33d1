' Builds the point tables for a north meridian dial from tables filled elsewhere.
' FiltreMéridienneNORD turns the polar entries of EqTp (angle P, length A) into X/Y points in
' DMéri. It collects the entries whose EqDate starts with "01" as labelled marks in DCMéri, splits
' DMéri into MHP and MEA, and calls LimiteDesPointsMéridienneNORD to read the extents it leaves in
' xXmin, yYmin, xXmax and yYmax. FiltrerMinutesMTMDéclinaisonNORD compacts the seven MinMer series
' into DMinA to DMinG and places minute labels along LgMinMer lines.
Imports System.Math
Partial Public Class frmParamCadran
    Inherits Form

    Private Sub FiltreMéridienneNORD()


        ' DCMéri holds indices 0 to 12 and j starts at 0, so the marks fill slots 0 to 12 in the
        ' order their EqTp entries appear.
        upDCMéri = 12
        ReDim DCMéri(upDCMéri)

        Dim i, n As Integer
        Dim j As Integer = 0

        Dim t As String
        Dim xX As Single

        i = 0
        For n = 1 To upEqTp
            t = EqTp(n).EqDate
            t = Mid(EqTp(n).EqDate, 1, 2)
            If t = "01" Then
                ' The fixed n values are the day-of-year positions of each month's first day in a
                ' 365-day year, which pairs each "01" entry with its month label.
                If n = 1 Then DCMéri(j).D = "1/01"
                If n = 32 Then DCMéri(j).D = "1/02"
                If n = 60 Then DCMéri(j).D = "1/03"
                If n = 91 Then DCMéri(j).D = "1/04"
                If n = 121 Then DCMéri(j).D = "1/05"
                If n = 152 Then DCMéri(j).D = "1/06"
                If n = 182 Then DCMéri(j).D = "1/07"
                If n = 213 Then DCMéri(j).D = "1/08"
                If n = 244 Then DCMéri(j).D = "1/09"
                If n = 274 Then DCMéri(j).D = "1/10"
                If n = 305 Then DCMéri(j).D = "1/11"
                If n = 335 Then DCMéri(j).D = "1/12"
                DCMéri(j).P = EqTp(n).P
                DCMéri(j).L = EqTp(n).A
                j = j + 1
            End If
            ' Sine gives X and cosine gives Y, so the angle is measured from the Y axis; for
            ' example P = 0 and A = 5 give X = 0, Y = 5.
            Angle = EqTp(n).P
            xX = EqTp(n).A
            DMéri(n).X = xX * Sin(Angle)
            DMéri(n).Y = xX * Cos(Angle)
            DMéri(n).R = EqTp(n).R
            DMéri(n).V = EqTp(n).V
            DMéri(n).B = EqTp(n).B
        Next
        ' upMHP works out to 183, so MHP holds indices 0 to 183, filled from index 1.
        upMHP = 283 - 100
        ReDim MHP(upMHP)
        i = 1
        For n = 355 To upDMéri
            MHP(i).X = DMéri(n).X
            MHP(i).Y = DMéri(n).Y
            MHP(i).R = DMéri(n).R
            MHP(i).V = DMéri(n).V
            MHP(i).B = DMéri(n).B
            i = i + 1
        Next
        ' Stepping back one slot makes DMéri(1) land on the slot that got DMéri's last entry, so
        ' the wrapped run joins the end of the table to its start through one shared slot.
        i = i - 1
        For n = 1 To 171
            MHP(i).X = DMéri(n).X
            MHP(i).Y = DMéri(n).Y
            MHP(i).R = DMéri(n).R
            MHP(i).V = DMéri(n).V
            MHP(i).B = DMéri(n).B
            i = i + 1
        Next

        ' Indices 172 to 354 are 183 entries, which exactly fills MEA(1) to MEA(183).
        upMEA = 183
        ReDim MEA(upMEA)
        i = 1
        For n = 172 To 354
            MEA(i).X = DMéri(n).X
            MEA(i).Y = DMéri(n).Y
            MEA(i).R = DMéri(n).R
            MEA(i).V = DMéri(n).V
            MEA(i).B = DMéri(n).B
            i = i + 1
        Next
        ' DMéri is cut to one element here, so from now on only MHP and MEA carry the converted
        ' points.
        ReDim DMéri(0)

        LimiteDesPointsMéridienneNORD()

        XMMin = xXmin
        YMMin = yYmin

        XMMax = xXmax
        YMMax = yYmax

        LMCad = XMMax - XMMin
        HMCad = YMMax - YMMin

        ' R1 is 4/1000 of the larger extent; a 500 by 300 extent gives R1 = 0.5 * 4 = 2, which
        ' becomes the radius of every month mark.
        Dim R1 As Single
        If LMCad >= HMCad Then R1 = LMCad / 1000
        If HMCad > LMCad Then R1 = HMCad / 1000
        R1 = R1 * 4

        For n = 0 To upDCMéri
            Angle = DCMéri(n).P
            xX = DCMéri(n).L
            DCMéri(n).X = xX * Sin(Angle)
            DCMéri(n).Y = xX * Cos(Angle)
            DCMéri(n).R = R1
            DCMéri(n).Xe = DCMéri(n).X
            DCMéri(n).Ye = DCMéri(n).Y
            ' A zero length puts the mark at the origin, so its Ye is moved to St * 10 while X and
            ' Y stay at the origin.
            If xX = 0 Then DCMéri(n).Ye = St * 10
        Next

        flagMéridienneTMFait = True

    End Sub

    Private Sub FiltrerMinutesMTMDéclinaisonNORD()

        Dim i As Integer
        Dim j As Integer = 0
        Dim xX, yY As Single
        Dim xXe, yYe As Single
        Dim Asc As String = ""

        ' Each series is sized to upMinMer, filled from index 1 with entries whose y is nonzero,
        ' then trimmed: with three such entries, slots 1 to 3 are filled and the upper bound
        ' becomes 4.
        upDMInA = upMinMer
        ReDim DMinA(upDMInA)
        j = 1
        For i = 1 To upMinMer ' offset DC
            If MinMer(i).Ay <> 0 Then
                DMinA(j).X = MinMer(i).Ax
                DMinA(j).Y = MinMer(i).Ay
                j += 1
            End If
        Next
        upDMInA = j
        ReDim Preserve DMinA(upDMInA)
        upDMInB = upMinMer
        ReDim DMinB(upDMInB)
        j = 1
        For i = 1 To upMinMer ' offset DC
            If MinMer(i).By <> 0 Then
                DMinB(j).X = MinMer(i).Bx
                DMinB(j).Y = MinMer(i).By
                j += 1
            End If
        Next
        upDMInB = j
        ReDim Preserve DMinB(upDMInB)
        upDMInC = upMinMer
        ReDim DMinC(upDMInC)
        j = 1
        For i = 1 To upMinMer ' offset DC
            If MinMer(i).Cy <> 0 Then
                DMinC(j).X = MinMer(i).Cx
                DMinC(j).Y = MinMer(i).Cy
                j += 1
            End If
        Next
        upDMInC = j
        ReDim Preserve DMinC(upDMInC)
        upDMInD = upMinMer
        ReDim DMinD(upDMInD)
        j = 1
        For i = 1 To upMinMer ' offset DC
            If MinMer(i).Dy <> 0 Then
                DMinD(j).X = MinMer(i).Dx
                DMinD(j).Y = MinMer(i).Dy
                j += 1
            End If
        Next
        upDMInD = j
        ReDim Preserve DMinD(upDMInD)

        upDMInE = upMinMer
        ReDim DMinE(upDMInE)
        j = 1
        For i = 1 To upMinMer ' offset DC
            If MinMer(i).Ey <> 0 Then
                DMinE(j).X = MinMer(i).Ex
                DMinE(j).Y = MinMer(i).Ey
                j += 1
            End If
        Next
        upDMInE = j
        ReDim Preserve DMinE(upDMInE)

        upDMInF = upMinMer
        ReDim DMinF(upDMInF)
        j = 1
        For i = 1 To upMinMer ' offset DC
            If MinMer(i).Fy <> 0 Then
                DMinF(j).X = MinMer(i).Fx
                DMinF(j).Y = MinMer(i).Fy
                j += 1
            End If
        Next
        upDMInF = j
        ReDim Preserve DMinF(upDMInF)

        upDMInG = upMinMer
        ReDim DMinG(upDMInG)
        j = 1
        For i = 1 To upMinMer ' offset DC
            If MinMer(i).Gy <> 0 Then
                DMinG(j).X = MinMer(i).Gx
                DMinG(j).Y = MinMer(i).Gy
                j += 1
            End If
        Next
        upDMInG = j
        ReDim Preserve DMinG(upDMInG)

        upnMM = 9
        ReDim nMM(upnMM)
        Dim idec As Integer

        Dim deci As Single
        j = 1
        ' Every fifth LgMinMer line gets a label: j = 1 gives -20 and "-20m", j = 5 gives 0 and
        ' "M", j = 7 gives "+10m".
        For i = 1 To upLgMM Step 5
            ' marquages
            idec = -25 + 5 * j
            deci = idec

            If deci < 0 Then
                Asc = CStr(deci) + "m"
            End If

            If deci = 0 Then
                Asc = "M"
            End If

            If deci > 0 Then
                Asc = "+" + CStr(deci) + "m"
            End If

            nMM(j).N = Asc
            xX = LgMinMer(i).x1
            yY = LgMinMer(i).y1
            xXe = LgMinMer(i).x2
            yYe = LgMinMer(i).y2
            ' The label sits one tenth of the way from the line's end toward its start; with x1 =
            ' 100 and x2 = 0 this gives x = 10.
            nMM(j).x = xXe + (xX - xXe) / 10
            nMM(j).y = yYe + (yY - yYe) / 10

            ' For a non-negative Déclinaison, negative labels on lines whose Ptoc equals LimRDec
            ' move to one tenth from the start instead, x = 90 in the same example.
            If Déclinaison >= 0 Then
                If LgMinMer(i).Ptoc = LimRDec Then
                    If deci < 0 Then
                        nMM(j).x = xX - (xX - xXe) / 10
                        nMM(j).y = yY - (yY - yYe) / 10
                    End If
                End If
            End If

            ' Latitude is in radians; within 23 degrees of the equator the "M" label moves to the
            ' midpoint of its line.
            If Abs(Latitude) <= 23 * PI / 180 Then
                If deci = 0 Then
                    nMM(j).x = xX - (xX - xXe) / 2
                    nMM(j).y = yY - (yY - yYe) / 2
                End If
            End If

            ' For a negative Déclinaison the same shift toward the line's start applies to the
            ' positive labels.
            If Déclinaison < 0 Then
                If LgMinMer(i).Ptoc = LimRDec Then
                    If deci > 0 Then
                        nMM(j).x = xX - (xX - xXe) / 10
                        nMM(j).y = yY - (yY - yYe) / 10
                    End If
                End If
            End If

            j = j + 1

        Next

    End Sub

End Class
