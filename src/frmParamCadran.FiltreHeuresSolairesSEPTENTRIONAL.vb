' Builds the drawing geometry for the hour lines, the curves and the hour markers of a
' north-facing (septentrional) dial from the shared lgHr table, which is split into two ranges by
' an entry whose Heure is "********". Whole hours become rays in HeureXY, clipped to ySd at high
' latitude. Each curve field A to G becomes a point list TA to TG for the first range and TA2 to
' TG2 for the second. filtreLimitesDesPointsbrutsCadran2plages then yields the frame bounds, whose
' mean size scales the markers stored in DcliXY. Every result is written to class-level fields,
' and flagDéclinaisonFait is set last.
Imports System.Math


Partial Public Class frmParamCadran
    Inherits Form

    ''' <summary>
    ''' Reads lgHr, upLgHr, flag2PlagesHr, St, Latitude, OmbreCoef and ySd, and overwrites HeureXY,
    ''' the T arrays with their up bounds, the frame fields, DcliXY and the shared Angle. All rays
    ''' share the convention X = r·Sin(P), Y = r·Cos(P), so P is measured from the +Y axis, in
    ''' radians, as System.Math expects.
    ''' </summary>
    Private Sub FiltreHeuresSolairesSEPTENTRIONAL()
        Dim n As Integer
        Dim n1 As Integer
        ' The inner end of every hour ray sits this far from the origin, e.g. St = 60 gives 10.
        Dim lgSemiDiagonale As Double = St / 6.0#
        Dim Hsol As Single
        Dim Decim As Single
        Dim Omin As Double
        Dim Omax As Double

        ' cf POINT - ROSE des HEURES
        upHeureXY = 16
        ' Room for 17 whole hours (indices 0 to 16), since the loop below writes one slot per
        ' whole hour it finds.
        ReDim HeureXY(upHeureXY)

        n1 = 0
        ' On traite seulement les heures entières
        For n = 0 To upLgHr
            ' With two ranges, the last entry lgHr(upLgHr) is excluded from the scan.
            If flag2PlagesHr = True Then If n = upLgHr Then Exit For
            ' The separator entry is stepped over by advancing n inside the loop, so the next
            ' entry is read in its place and the loop's own increment then moves past it.
            If lgHr(n).Heure = "********" Then n = n + 1
            Hsol = lgHr(n).H
            ' Decim is the fractional part of the hour, e.g. 14.5 gives 0.5, and only Decim = 0 is
            ' kept here.
            Decim = Hsol - Truncate(lgHr(n).H)
            If Decim = 0 Then
                HeureXY(n1).H = Hsol
                HeureXY(n1).Heure = CStr(Hsol)
                HeureXY(n1).P = lgHr(n).P
                HeureXY(n1).LMax = lgHr(n).PtocMax
                n1 = n1 + 1
            End If
        Next

        ' Trims the table to the whole hours found; if there were none, upHeureXY becomes -1, the
        ' array is left empty and the next loop does not run.
        upHeureXY = n1 - 1
        ReDim Preserve HeureXY(upHeureXY)

        For n = 0 To upHeureXY
            ' Angle is a class-level variable, overwritten for each hour.
            Angle = HeureXY(n).P
            HeureXY(n).x1 = lgSemiDiagonale * Sin(Angle)
            HeureXY(n).y1 = lgSemiDiagonale * Cos(Angle)

            ' Above this latitude an hour with no shadow length (LMax = 0) gets one from
            ' OmbreCoef: 3, 4 or 5 give 2.5, 3 or 4 times St, and any other value leaves 0, so the
            ' ray stops at the semi-diagonal.
            If Abs(Latitude) > JP_JUIN * JP_GR Then
                If HeureXY(n).LMax = 0 Then
                    If OmbreCoef = 3 Then HeureXY(n).LMax = St * 2.5
                    If OmbreCoef = 4 Then HeureXY(n).LMax = St * 3.0
                    If OmbreCoef = 5 Then HeureXY(n).LMax = St * 4.0
                End If
            End If

            ' Outer point at LMax plus the semi-diagonal. x3 pushes only X out by 1.4
            ' semi-diagonals. Example: St = 60, LMax = 150, P = 30°: x2 = 80, y2 ≈ 138.6, x3 = 82,
            ' y3 ≈ 138.6.
            HeureXY(n).x2 = (HeureXY(n).LMax + lgSemiDiagonale) * Sin(Angle)
            HeureXY(n).y2 = (HeureXY(n).LMax + lgSemiDiagonale) * Cos(Angle)
            HeureXY(n).x3 = (HeureXY(n).LMax + lgSemiDiagonale * 1.4) * Sin(Angle)
            HeureXY(n).y3 = (HeureXY(n).LMax + lgSemiDiagonale) * Cos(Angle)
        Next

        If Abs(Latitude) > Abs(JP_JUIN * JP_GR) Then
            For n = 0 To upHeureXY
                Angle = HeureXY(n).P
                ' Clipping keeps the point on its ray: y2 becomes ySd and x2 is scaled by ySd/y2.
                ' Example: x2 = 80, y2 = 200, ySd = 150 gives x2 = 60, y2 = 150.
                If HeureXY(n).y2 > ySd Then ' On ramène la longueur Ombre à la limite cadran du Sud

                    Omin = ySd
                    Omax = HeureXY(n).y2

                    HeureXY(n).y2 = ySd
                    HeureXY(n).x2 = HeureXY(n).x2 * (Omin / Omax)
                    ' After clipping, the label point (x3, y3) sits straight above the clipped
                    ' end, 0.85 semi-diagonals higher, instead of using the 1.4 offset.
                    HeureXY(n).x3 = HeureXY(n).x2
                    HeureXY(n).y3 = HeureXY(n).y2 + CSng(lgSemiDiagonale * 0.85)
                End If
            Next
        End If

        ' type de cadran SEPTENTRIONAL

        'TA1

        n = 0
        ' nTa1 is the range state: 0 while reading the first range, 2 once the separator has been
        ' passed.
        Dim nTa1 As Integer = 0

        ' Buffers are oversized to 1261 slots and trimmed once the point counts are known.
        upTA = 1260
        upTA2 = 1260

        ReDim TA(upTA)
        ReDim TA2(upTA2)

        ' Stops at upLgHr - 1 so that lgHr(n1 + 1) in the look-ahead stays within the table.
        For n1 = 0 To upLgHr - 1

            If nTa1 = 0 Then
                Angle = lgHr(n1).P
                TA(n).X = lgHr(n1).A * Sin(Angle)
                TA(n).Y = lgHr(n1).A * Cos(Angle)

                ' n advances only for a non-zero radius, so a zero entry writes (0,0) into slot n
                ' and the next point overwrites it.
                If lgHr(n1).A <> 0 Then n = n + 1
                ' When the next entry is the separator, TA is closed at n, so its last slot is one
                ' past the last kept point and holds either a zero-radius point at the origin or
                ' an element never written. n1 is moved onto the separator and n restarts for TA2.
                If lgHr(n1 + 1).Heure = "********" Then
                    nTa1 = 2
                    n1 = n1 + 1
                    upTA = n
                    ReDim Preserve TA(upTA)
                    n = 0

                End If
            End If

            ' Runs in the same pass as the switch, so it first reads lgHr(n1) at the separator's
            ' index, and that point is kept only if its radius is non-zero.
            If nTa1 = 2 Then
                Angle = lgHr(n1).P
                TA2(n).X = lgHr(n1).A * Sin(Angle)
                TA2(n).Y = lgHr(n1).A * Cos(Angle)
                If lgHr(n1).A <> 0 Then n = n + 1
            End If
        Next
        ' Without any separator, every point lands in TA, which keeps its 1261 slots. TA2 is then
        ' sized from that count but never filled here.
        upTA2 = n
        ReDim Preserve TA2(upTA2)

        'TB1
        n = 0
        ' n and nTa1 must be reset before each curve, or the previous curve's range state and
        ' count would carry over. TB to TG repeat the TA scheme on fields B to G.
        nTa1 = 0
        upTB = 1260
        upTB2 = 1260
        ReDim TB(upTB)
        ReDim TB2(upTB2)

        For n1 = 0 To upLgHr - 1
            If nTa1 = 0 Then
                Angle = lgHr(n1).P
                TB(n).X = lgHr(n1).B * Sin(Angle)
                TB(n).Y = lgHr(n1).B * Cos(Angle)
                If lgHr(n1).B <> 0 Then n = n + 1
                If lgHr(n1 + 1).Heure = "********" Then
                    nTa1 = 2
                    n1 = n1 + 1
                    upTB = n
                    ReDim Preserve TB(upTB)
                    n = 0

                End If
            End If

            If nTa1 = 2 Then
                Angle = lgHr(n1).P
                TB2(n).X = lgHr(n1).B * Sin(Angle)
                TB2(n).Y = lgHr(n1).B * Cos(Angle)
                If lgHr(n1).B <> 0 Then n = n + 1
            End If
        Next
        upTB2 = n
        ReDim Preserve TB2(upTB2)

        'TC1
        n = 0
        nTa1 = 0
        upTC = 1260
        upTC2 = 1260
        ReDim TC(upTC)
        ReDim TC2(upTC2)

        For n1 = 0 To upLgHr - 1
            If nTa1 = 0 Then
                Angle = lgHr(n1).P
                TC(n).X = lgHr(n1).C * Sin(Angle)
                TC(n).Y = lgHr(n1).C * Cos(Angle)
                If lgHr(n1).C <> 0 Then n = n + 1
                If lgHr(n1 + 1).Heure = "********" Then
                    nTa1 = 2
                    n1 = n1 + 1
                    upTC = n
                    ReDim Preserve TC(upTC)
                    n = 0
                End If
            End If

            If nTa1 = 2 Then
                Angle = lgHr(n1).P
                TC2(n).X = lgHr(n1).C * Sin(Angle)
                TC2(n).Y = lgHr(n1).C * Cos(Angle)
                If lgHr(n1).C <> 0 Then n = n + 1
            End If
        Next
        upTC2 = n
        ReDim Preserve TC2(upTC2)

        'TD1
        n = 0
        nTa1 = 0
        upTD = 1260
        upTD2 = 1260
        ReDim TD(upTD)
        ReDim TD2(upTD2)

        For n1 = 0 To upLgHr - 1
            If nTa1 = 0 Then
                Angle = lgHr(n1).P
                TD(n).X = lgHr(n1).D * Sin(Angle)
                TD(n).Y = lgHr(n1).D * Cos(Angle)
                If lgHr(n1).D <> 0 Then n = n + 1

                If lgHr(n1 + 1).Heure = "********" Then
                    nTa1 = 2
                    n1 = n1 + 1
                    upTD = n
                    ReDim Preserve TD(upTD)
                    n = 0
                End If
            End If

            If nTa1 = 2 Then
                Angle = lgHr(n1).P
                TD2(n).X = lgHr(n1).D * Sin(Angle)
                TD2(n).Y = lgHr(n1).D * Cos(Angle)
                If lgHr(n1).D <> 0 Then n = n + 1
            End If
        Next
        upTD2 = n
        ReDim Preserve TD2(upTD2)

        'TE1
        n = 0
        nTa1 = 0
        upTE = 1260
        upTE2 = 1260
        ReDim TE(upTE)
        ReDim TE2(upTE2)

        For n1 = 0 To upLgHr - 1
            If nTa1 = 0 Then
                Angle = lgHr(n1).P
                TE(n).X = lgHr(n1).E * Sin(Angle)
                TE(n).Y = lgHr(n1).E * Cos(Angle)
                If lgHr(n1).E <> 0 Then n = n + 1
                If lgHr(n1 + 1).Heure = "********" Then
                    nTa1 = 2
                    n1 = n1 + 1
                    upTE = n
                    ReDim Preserve TE(upTE)
                    n = 0
                End If
            End If

            If nTa1 = 2 Then
                Angle = lgHr(n1).P
                TE2(n).X = lgHr(n1).E * Sin(Angle)
                TE2(n).Y = lgHr(n1).E * Cos(Angle)
                If lgHr(n1).E <> 0 Then n = n + 1

            End If
        Next
        upTE2 = n
        ReDim Preserve TE2(upTE2)

        'TF1
        n = 0
        nTa1 = 0
        upTF = 1260
        upTF2 = 1260
        ReDim TF(upTF)
        ReDim TF2(upTF2)

        For n1 = 0 To upLgHr - 1
            If nTa1 = 0 Then
                Angle = lgHr(n1).P
                TF(n).X = lgHr(n1).F * Sin(Angle)
                TF(n).Y = lgHr(n1).F * Cos(Angle)
                If lgHr(n1).F <> 0 Then n = n + 1
                If lgHr(n1 + 1).Heure = "********" Then
                    nTa1 = 2
                    n1 = n1 + 1
                    upTF = n
                    ReDim Preserve TF(upTF)
                    n = 0
                End If
            End If

            If nTa1 = 2 Then
                Angle = lgHr(n1).P
                TF2(n).X = lgHr(n1).F * Sin(Angle)
                TF2(n).Y = lgHr(n1).F * Cos(Angle)
                If lgHr(n1).F <> 0 Then n = n + 1

            End If
        Next
        upTF2 = n
        ReDim Preserve TF2(upTF2)

        'TG1
        n = 0
        ' Last curve, field G; after it all fourteen point arrays are trimmed.
        nTa1 = 0
        upTG = 1260
        upTG2 = 1260
        ReDim TG(upTG)
        ReDim TG2(upTG2)

        For n1 = 0 To upLgHr - 1
            If nTa1 = 0 Then
                Angle = lgHr(n1).P
                TG(n).X = lgHr(n1).G * Sin(Angle)
                TG(n).Y = lgHr(n1).G * Cos(Angle)
                If lgHr(n1).G <> 0 Then n = n + 1
                If lgHr(n1 + 1).Heure = "********" Then
                    nTa1 = 2
                    n1 = n1 + 1
                    upTG = n
                    ReDim Preserve TG(upTG)
                    n = 0
                End If
            End If

            If nTa1 = 2 Then
                Angle = lgHr(n1).P
                TG2(n).X = lgHr(n1).G * Sin(Angle)
                TG2(n).Y = lgHr(n1).G * Cos(Angle)
                If lgHr(n1).G <> 0 Then n = n + 1
            End If
        Next
        upTG2 = n
        ReDim Preserve TG2(upTG2)

        ' Cacul du cadre Cadran: XcadMin,XcadMax,YcadMin,YcadMax (mm). L=XcadMax-XcadMin;H=YcadMax-YcadMin

        filtreLimitesDesPointsbrutsCadran2plages()

        ' Bounds left by the call above become the dial frame; LCad and HCad are its width and
        ' height.
        XcadMin = xXmin
        YcadMin = yYmin
        XcadMax = xXmax
        YcadMax = yYmax
        LCad = (XcadMax - XcadMin)
        HCad = (YcadMax - YcadMin)
        ' Mean of the frame width and height, divided by 1000. Example: LCad = 300, HCad = 200
        ' gives uBaCx = 0.25, so the marker widths below are 0.5, 0.825 and 1.15.
        uBaCx = ((LCad + HCad) / 2.0!) / 1000.0!  ' en mètres
        Dim DeclinaisonWidth As Single = uBaCx * 2.0!
        Dim DeclinaisonWidthBis As Single = uBaCx * 3.3
        Dim DeclinaisonWidthTer As Single = uBaCx * 4.6

        upDcliXY = upLgHr
        ' Rows follow lgHr indices one to one, not a compacted list, so rows for the separator
        ' (and the last entry when there are two ranges) keep default values. Column 0 holds H,
        ' column 1 the marker size R and Ro, and columns 2 to 8 the marker for curves A to G.
        ReDim DcliXY(upDcliXY, 9)
        For n = 0 To upLgHr
            ' Same skipping rules as the whole-hour scan, so the rows match the lgHr entries that
            ' were read.
            If flag2PlagesHr = True Then If n = upLgHr Then Exit For
            If lgHr(n).Heure = "********" Then n = n + 1
            DcliXY(n, 0).H = lgHr(n).H
            Hsol = DcliXY(n, 0).H
            Angle = lgHr(n).P
            Decim = Hsol - Truncate(lgHr(n).H)
            ' Whole hours get no marker: the size and every marker column are zeroed.
            If Decim = 0 Then
                DcliXY(n, 1).R = 0
                DcliXY(n, 1).Ro = 0

                DcliXY(n, 2).X = 0
                DcliXY(n, 2).Y = 0
                DcliXY(n, 2).Xo = 0
                DcliXY(n, 2).Yo = 0

                DcliXY(n, 3).X = 0
                DcliXY(n, 3).Y = 0
                DcliXY(n, 3).Xo = 0
                DcliXY(n, 3).Yo = 0

                DcliXY(n, 4).X = 0
                DcliXY(n, 4).Y = 0
                DcliXY(n, 4).Xo = 0
                DcliXY(n, 4).Yo = 0

                DcliXY(n, 5).X = 0
                DcliXY(n, 5).Y = 0
                DcliXY(n, 5).Xo = 0
                DcliXY(n, 5).Yo = 0

                DcliXY(n, 6).X = 0
                DcliXY(n, 6).Y = 0
                DcliXY(n, 6).Xo = 0
                DcliXY(n, 6).Yo = 0

                DcliXY(n, 7).X = 0
                DcliXY(n, 7).Y = 0
                DcliXY(n, 7).Xo = 0
                DcliXY(n, 7).Yo = 0

                DcliXY(n, 8).X = 0
                DcliXY(n, 8).Y = 0
                DcliXY(n, 8).Xo = 0
                DcliXY(n, 8).Yo = 0
            End If
            ' Any fractional hour first gets the base width and Ro = 8. X and Y are the point on
            ' the curve shifted half a width toward -X and +Y, while Xo and Yo keep the point
            ' itself.
            If Decim <> 0 Then

                DcliXY(n, 1).R = DeclinaisonWidth
                DcliXY(n, 1).Ro = 2 * 4

                DcliXY(n, 2).X = lgHr(n).A * Sin(Angle) - DeclinaisonWidth / 2.0!
                DcliXY(n, 2).Y = lgHr(n).A * Cos(Angle) + DeclinaisonWidth / 2.0!
                DcliXY(n, 2).Xo = lgHr(n).A * Sin(Angle)
                DcliXY(n, 2).Yo = lgHr(n).A * Cos(Angle)


                DcliXY(n, 3).X = lgHr(n).B * Sin(Angle) - DeclinaisonWidth / 2.0!
                DcliXY(n, 3).Y = lgHr(n).B * Cos(Angle) + DeclinaisonWidth / 2.0!
                DcliXY(n, 3).Xo = lgHr(n).B * Sin(Angle)
                DcliXY(n, 3).Yo = lgHr(n).B * Cos(Angle)

                DcliXY(n, 4).X = lgHr(n).C * Sin(Angle) - DeclinaisonWidth / 2.0!
                DcliXY(n, 4).Y = lgHr(n).C * Cos(Angle) + DeclinaisonWidth / 2.0!
                DcliXY(n, 4).Xo = lgHr(n).C * Sin(Angle)
                DcliXY(n, 4).Yo = lgHr(n).C * Cos(Angle)

                DcliXY(n, 5).X = lgHr(n).D * Sin(Angle) - DeclinaisonWidth / 2.0!
                DcliXY(n, 5).Y = lgHr(n).D * Cos(Angle) + DeclinaisonWidth / 2.0!
                DcliXY(n, 5).Xo = lgHr(n).D * Sin(Angle)
                DcliXY(n, 5).Yo = lgHr(n).D * Cos(Angle)

                DcliXY(n, 6).X = lgHr(n).E * Sin(Angle) - DeclinaisonWidth / 2.0!
                DcliXY(n, 6).Y = lgHr(n).E * Cos(Angle) + DeclinaisonWidth / 2.0!
                DcliXY(n, 6).Xo = lgHr(n).E * Sin(Angle)
                DcliXY(n, 6).Yo = lgHr(n).E * Cos(Angle)

                DcliXY(n, 7).X = lgHr(n).F * Sin(Angle) - DeclinaisonWidth / 2.0!
                DcliXY(n, 7).Y = lgHr(n).F * Cos(Angle) + DeclinaisonWidth / 2.0!
                DcliXY(n, 7).Xo = lgHr(n).F * Sin(Angle)
                DcliXY(n, 7).Yo = lgHr(n).F * Cos(Angle)

                DcliXY(n, 8).X = lgHr(n).G * Sin(Angle) - DeclinaisonWidth / 2.0!
                DcliXY(n, 8).Y = lgHr(n).G * Cos(Angle) + DeclinaisonWidth / 2.0!
                DcliXY(n, 8).Xo = lgHr(n).G * Sin(Angle)
                DcliXY(n, 8).Yo = lgHr(n).G * Cos(Angle)

            End If

            ' The exact comparison replaces the base size with the wider one and Ro = 12 for
            ' quarter hours. Any other fraction keeps the base width set just above, so this block
            ' must follow it.
            If Decim = 0.25 Or Decim = 0.75 Then

                DcliXY(n, 1).R = DeclinaisonWidthBis
                DcliXY(n, 1).Ro = 3 * 4

                DcliXY(n, 2).X = lgHr(n).A * Sin(Angle) - DeclinaisonWidthBis / 2.0!
                DcliXY(n, 2).Y = lgHr(n).A * Cos(Angle) + DeclinaisonWidthBis / 2.0!
                DcliXY(n, 2).Xo = lgHr(n).A * Sin(Angle)
                DcliXY(n, 2).Yo = lgHr(n).A * Cos(Angle)


                DcliXY(n, 3).X = lgHr(n).B * Sin(Angle) - DeclinaisonWidthBis / 2.0!
                DcliXY(n, 3).Y = lgHr(n).B * Cos(Angle) + DeclinaisonWidthBis / 2.0!
                DcliXY(n, 3).Xo = lgHr(n).B * Sin(Angle)
                DcliXY(n, 3).Yo = lgHr(n).B * Cos(Angle)

                DcliXY(n, 4).X = lgHr(n).C * Sin(Angle) - DeclinaisonWidthBis / 2.0!
                DcliXY(n, 4).Y = lgHr(n).C * Cos(Angle) + DeclinaisonWidthBis / 2.0!
                DcliXY(n, 4).Xo = lgHr(n).C * Sin(Angle)
                DcliXY(n, 4).Yo = lgHr(n).C * Cos(Angle)

                DcliXY(n, 5).X = lgHr(n).D * Sin(Angle) - DeclinaisonWidthBis / 2.0!
                DcliXY(n, 5).Y = lgHr(n).D * Cos(Angle) + DeclinaisonWidthBis / 2.0!
                DcliXY(n, 5).Xo = lgHr(n).D * Sin(Angle)
                DcliXY(n, 5).Yo = lgHr(n).D * Cos(Angle)

                DcliXY(n, 6).X = lgHr(n).E * Sin(Angle) - DeclinaisonWidthBis / 2.0!
                DcliXY(n, 6).Y = lgHr(n).E * Cos(Angle) + DeclinaisonWidthBis / 2.0!
                DcliXY(n, 6).Xo = lgHr(n).E * Sin(Angle)
                DcliXY(n, 6).Yo = lgHr(n).E * Cos(Angle)

                DcliXY(n, 7).X = lgHr(n).F * Sin(Angle) - DeclinaisonWidthBis / 2.0!
                DcliXY(n, 7).Y = lgHr(n).F * Cos(Angle) + DeclinaisonWidthBis / 2.0!
                DcliXY(n, 7).Xo = lgHr(n).F * Sin(Angle)
                DcliXY(n, 7).Yo = lgHr(n).F * Cos(Angle)

                DcliXY(n, 8).X = lgHr(n).G * Sin(Angle) - DeclinaisonWidthBis / 2.0!
                DcliXY(n, 8).Y = lgHr(n).G * Cos(Angle) + DeclinaisonWidthBis / 2.0!
                DcliXY(n, 8).Xo = lgHr(n).G * Sin(Angle)
                DcliXY(n, 8).Yo = lgHr(n).G * Cos(Angle)

            End If

            ' Half hours get the widest size and Ro = 16. Example: width 1.15 and an A point at
            ' (10, 20) give X = 9.425, Y = 20.575.
            If Decim = 0.5 Then

                DcliXY(n, 1).R = DeclinaisonWidthTer
                DcliXY(n, 1).Ro = 4 * 4

                DcliXY(n, 2).X = lgHr(n).A * Sin(Angle) - DeclinaisonWidthTer / 2.0!
                DcliXY(n, 2).Y = lgHr(n).A * Cos(Angle) + DeclinaisonWidthTer / 2.0!
                DcliXY(n, 2).Xo = lgHr(n).A * Sin(Angle)
                DcliXY(n, 2).Yo = lgHr(n).A * Cos(Angle)

                DcliXY(n, 3).X = lgHr(n).B * Sin(Angle) - DeclinaisonWidthTer / 2.0!
                DcliXY(n, 3).Y = lgHr(n).B * Cos(Angle) + DeclinaisonWidthTer / 2.0!
                DcliXY(n, 3).Xo = lgHr(n).B * Sin(Angle)
                DcliXY(n, 3).Yo = lgHr(n).B * Cos(Angle)

                DcliXY(n, 4).X = lgHr(n).C * Sin(Angle) - DeclinaisonWidthTer / 2.0!
                DcliXY(n, 4).Y = lgHr(n).C * Cos(Angle) + DeclinaisonWidthTer / 2.0!
                DcliXY(n, 4).Xo = lgHr(n).C * Sin(Angle)
                DcliXY(n, 4).Yo = lgHr(n).C * Cos(Angle)

                DcliXY(n, 5).X = lgHr(n).D * Sin(Angle) - DeclinaisonWidthTer / 2.0!
                DcliXY(n, 5).Y = lgHr(n).D * Cos(Angle) + DeclinaisonWidthTer / 2.0!
                DcliXY(n, 5).Xo = lgHr(n).D * Sin(Angle)
                DcliXY(n, 5).Yo = lgHr(n).D * Cos(Angle)

                DcliXY(n, 6).X = lgHr(n).E * Sin(Angle) - DeclinaisonWidthTer / 2.0!
                DcliXY(n, 6).Y = lgHr(n).E * Cos(Angle) + DeclinaisonWidthTer / 2.0!
                DcliXY(n, 6).Xo = lgHr(n).E * Sin(Angle)
                DcliXY(n, 6).Yo = lgHr(n).E * Cos(Angle)

                DcliXY(n, 7).X = lgHr(n).F * Sin(Angle) - DeclinaisonWidthTer / 2.0!
                DcliXY(n, 7).Y = lgHr(n).F * Cos(Angle) + DeclinaisonWidthTer / 2.0!
                DcliXY(n, 7).Xo = lgHr(n).F * Sin(Angle)
                DcliXY(n, 7).Yo = lgHr(n).F * Cos(Angle)

                DcliXY(n, 8).X = lgHr(n).G * Sin(Angle) - DeclinaisonWidthTer / 2.0!
                DcliXY(n, 8).Y = lgHr(n).G * Cos(Angle) + DeclinaisonWidthTer / 2.0!
                DcliXY(n, 8).Xo = lgHr(n).G * Sin(Angle)
                DcliXY(n, 8).Yo = lgHr(n).G * Cos(Angle)

            End If

            ' A curve with zero value at this hour has no marker, so its column is cleared,
            ' including R and Ro, whatever the hour type set above.
            If lgHr(n).A = 0 Then
                DcliXY(n, 2).X = 0
                DcliXY(n, 2).Y = 0
                DcliXY(n, 2).R = 0
                DcliXY(n, 2).Ro = 0
                DcliXY(n, 2).Xo = 0
                DcliXY(n, 2).Yo = 0
            End If

            If lgHr(n).B = 0 Then
                DcliXY(n, 3).X = 0
                DcliXY(n, 3).Y = 0
                DcliXY(n, 3).R = 0
                DcliXY(n, 3).Ro = 0
                DcliXY(n, 3).Xo = 0
                DcliXY(n, 3).Yo = 0
            End If

            If lgHr(n).C = 0 Then
                DcliXY(n, 4).X = 0
                DcliXY(n, 4).Y = 0
                DcliXY(n, 4).R = 0
                DcliXY(n, 4).Ro = 0
                DcliXY(n, 4).Xo = 0
                DcliXY(n, 4).Yo = 0
            End If

            If lgHr(n).D = 0 Then
                DcliXY(n, 5).X = 0
                DcliXY(n, 5).Y = 0
                DcliXY(n, 5).R = 0
                DcliXY(n, 5).Ro = 0
                DcliXY(n, 5).Xo = 0
                DcliXY(n, 5).Yo = 0
            End If

            If lgHr(n).E = 0 Then
                DcliXY(n, 6).X = 0
                DcliXY(n, 6).Y = 0
                DcliXY(n, 6).R = 0
                DcliXY(n, 6).Ro = 0
                DcliXY(n, 6).Xo = 0
                DcliXY(n, 6).Yo = 0
            End If

            If lgHr(n).F = 0 Then
                DcliXY(n, 7).X = 0
                DcliXY(n, 7).Y = 0
                DcliXY(n, 7).R = 0
                DcliXY(n, 7).Ro = 0
                DcliXY(n, 7).Xo = 0
                DcliXY(n, 7).Yo = 0
            End If

            If lgHr(n).G = 0 Then
                DcliXY(n, 8).X = 0
                DcliXY(n, 8).Y = 0
                DcliXY(n, 8).R = 0
                DcliXY(n, 8).Ro = 0
                DcliXY(n, 8).Xo = 0
                DcliXY(n, 8).Yo = 0
            End If
        Next
        ' Raised only after the whole DcliXY table has been filled.
        flagDéclinaisonFait = True 'True pour les cadrans Nord uniquement

    End Sub
End Class
