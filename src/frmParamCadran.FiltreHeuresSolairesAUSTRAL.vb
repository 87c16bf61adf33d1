' Computes the drawing geometry of the dial from the hour table lgHr and stores it in form-level
' arrays for later drawing. Whole hours become hour-line segments in HeureXY, each running outward
' along the angle P from radius St/6, lengthened by LMax and, beyond the latitude limit, clipped
' at ySd. The seven radius fields A to G of every entry become seven pairs of polylines, TA/TA2
' through TG/TG2, one array for each range of hours on either side of a "********" separator
' entry. The dial extents read right after filtreLimitesDesPointsbrutsCadran2plages then size the
' markers stored in DcliXY for fractional hours, and flagDéclinaisonFait is set once every array
' is filled.
Option Strict Off
Option Explicit On
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form
    
    ''' <summary>
    ''' Reads lgHr, upLgHr, St, Latitude, OmbreCoef, ySd and the flags, and overwrites HeureXY, TA
    ''' to TG2, DcliXY and the dial size fields. All outputs follow the index scheme of lgHr, so it
    ''' must run after lgHr and upLgHr are filled.
    ''' </summary>
    Private Sub FiltreHeuresSolairesAUSTRAL()


        Dim i, nLg, T As Integer
        Dim ref1, ref2 As Single
        Dim St6 As Double
        Dim ref3, ref4, ref5 As Single
        Dim rA, rB As Double


        ' St6 is the inner radius at which every hour line starts; with St = 60 it is 10.
        St6 = St / 6

        ' Room for 17 whole hours; the array is trimmed to the real count after the scan, and an
        ' 18th whole hour would not fit.
        upHeureXY = 16
        ReDim HeureXY(upHeureXY)


        nLg = 0

        ' With flag2PlagesHr the last entry is skipped. When the current entry is the separator,
        ' the loop variable is advanced so the entry after it is read instead; VB allows changing
        ' a For variable inside its loop.
        For i = 0 To upLgHr
            If flag2PlagesHr Then
                If i = upLgHr Then Exit For
            End If
            If lgHr(i).Heure = "********" Then
                i += 1
            End If

            ref1 = lgHr(i).H
            ' Fractional part of the hour: 10.25 gives 0.25. Only an exact 0, a whole hour,
            ' produces an hour line.
            ref2 = ref1 - Fix(lgHr(i).H)

            If ref2 = 0 Then
                HeureXY(nLg).H = ref1
                HeureXY(nLg).Heure = ref1
                HeureXY(nLg).P = lgHr(i).P
                HeureXY(nLg).LMax = lgHr(i).PtocMax
                nLg += 1
            End If
        Next

        ' With flagSeptentrional or flagAustral set, the last whole hour found is dropped as well;
        ' ReDim Preserve keeps the first entries and discards the rest.
        upHeureXY = nLg - 1

        If flagSeptentrional Or flagAustral Then
            upHeureXY = nLg - 2
        End If
        ReDim Preserve HeureXY(upHeureXY)

        ' Each hour line lies on the ray at angle P measured from the Y axis, since X uses Sin and
        ' Y uses Cos. Point 1 sits at radius St6 and point 2 at LMax + St6.
        For i = 0 To upHeureXY
            Angle = HeureXY(i).P
            HeureXY(i).x1 = St6 * Math.Sin(Angle)
            HeureXY(i).y1 = St6 * Math.Cos(Angle)
            ' Beyond the latitude limit, a line that got no length from PtocMax receives a fixed
            ' multiple of St chosen by OmbreCoef 3, 4 or 5. Any other OmbreCoef leaves LMax at 0,
            ' so point 2 lands on point 1. Example: St = 60 and OmbreCoef = 4 give LMax = 180, and
            ' for P = 0, y2 = 190.
            If Math.Abs(Latitude) > JP_JUIN * JP_GR Then
                If HeureXY(i).LMax = 0 Then
                    If OmbreCoef = 3 Then HeureXY(i).LMax = St * 2.5
                    If OmbreCoef = 4 Then HeureXY(i).LMax = St * 3
                    If OmbreCoef = 5 Then HeureXY(i).LMax = St * 4
                End If
            End If

            HeureXY(i).x2 = (HeureXY(i).LMax + St6) * Math.Sin(Angle)
            HeureXY(i).y2 = (HeureXY(i).LMax + St6) * Math.Cos(Angle)
            HeureXY(i).x3 = (HeureXY(i).LMax + St6 * 1.4) * Math.Sin(Angle)
            HeureXY(i).y3 = (HeureXY(i).LMax + St6) * Math.Cos(Angle)
        Next

        'Limitation de la longueur de l'indicateur horaire en fonction
        '  du rayon du cadran
        If Math.Abs(Latitude) > Math.Abs(JP_JUIN * JP_GR) Then
            For i = 0 To upHeureXY
                Angle = HeureXY(i).P
                ' A line ending past ySd is pulled back onto the same ray: x2 is scaled by ySd /
                ' y2, so the angle is kept. Example: x2 = 50, y2 = 190 and ySd = 95 give a ratio
                ' of 0.5, so x2 = 25 and y2 = 95. Point 3 is then placed 0.85·St6 above the
                ' clipped end.
                If HeureXY(i).y2 > ySd Then
                    rA = ySd
                    ' rB must be read before y2 is overwritten, because the ratio needs the
                    ' unclipped value.
                    rB = CDbl(HeureXY(i).y2)
                    HeureXY(i).y2 = ySd
                    HeureXY(i).x2 = HeureXY(i).x2 * (rA / rB)
                    HeureXY(i).x3 = HeureXY(i).x2
                    HeureXY(i).y3 = HeureXY(i).y2 + St6 * 0.85
                End If
            Next
        End If

        '    Ombres Portées===============================================
        nLg = 0

        ' T is the range state: 0 while the first range of hours is read, and 2 once the separator
        ' has been passed.
        T = 0
        'Avec vérification de la seconde plage de chaque heure
        upTA = 1260 'affectation  libitiale arbitraire (largeur verticale)
        upTA2 = 1260 'affectation  libitiale arbitraire (largeur verticale)
        ' Each array gets 1261 slots, so a range that keeps more non-zero points than that would
        ' not fit. The same layout is repeated below for B to G.
        ReDim TA(upTA)
        ReDim TA2(upTA2)
        ' The loop stops one short of upLgHr so that lgHr(i + 1) stays in range for the separator
        ' test.
        For i = 0 To upLgHr - 1
            If T = 0 Then

                Angle = lgHr(i).P

                ' The point is written at slot nLg, but nLg only advances when the radius is
                ' nonzero. A zero-radius entry is therefore overwritten by the next one instead of
                ' adding a point at the origin.
                TA(nLg).X = lgHr(i).A * Math.Sin(Angle)
                TA(nLg).Y = lgHr(i).A * Math.Cos(Angle)
                If lgHr(i).A = 0 Then
                Else
                    nLg += 1
                End If

                ' On the separator, TA is trimmed to nLg + 1 slots, so its last slot holds a zero
                ' point, either never written or written from a zero radius, and counting restarts
                ' at 0 for TA2. i is moved onto the separator itself, so the T = 2 block below
                ' runs in this same iteration with the separator entry's own P and A.
                If lgHr(i + 1).Heure = "********" Then
                    T = 2
                    i = i + 1
                    upTA = nLg
                    ReDim Preserve TA(upTA)
                    nLg = 0
                End If
            End If
            If T = 2 Then
                Angle = lgHr(i).P
                TA2(nLg).X = lgHr(i).A * Math.Sin(Angle)
                TA2(nLg).Y = lgHr(i).A * Math.Cos(Angle)
                If lgHr(i).A = 0 Then
                Else
                    nLg += 1
                End If

            End If
        Next

        ' TA2 ends the same way, with nLg + 1 slots. If no separator was met, T stays 0, TA keeps
        ' all 1261 slots, and TA2 is sized from the first range's count with nothing written in
        ' it.
        upTA2 = nLg
        ReDim Preserve TA2(upTA2)


        nLg = 0

        T = 0

        upTB = 1260 'affectation  libitiale arbitraire (largeur verticale)
        upTB2 = 1260 'affectation  libitiale arbitraire (largeur verticale)
        ReDim TB(upTB)
        ReDim TB2(upTB2)
        ' Same two-range pass as for A, using radius B into TB and TB2.
        For i = 0 To upLgHr - 1
            If T = 0 Then
                Angle = lgHr(i).P

                TB(nLg).X = lgHr(i).B * Math.Sin(Angle)
                TB(nLg).Y = lgHr(i).B * Math.Cos(Angle)

                If lgHr(i).B = 0 Then
                Else
                    nLg += 1
                End If

                If lgHr(i + 1).Heure = "********" Then
                    T = 2
                    i = i + 1
                    upTB = nLg
                    ReDim Preserve TB(upTB)
                    nLg = 0
                End If
            End If
            If T = 2 Then
                Angle = lgHr(i).P

                TB2(nLg).X = lgHr(i).B * Math.Sin(Angle)
                TB2(nLg).Y = lgHr(i).B * Math.Cos(Angle)

                If lgHr(i).B = 0 Then
                Else
                    nLg += 1
                End If

            End If
        Next

        upTB2 = nLg
        ReDim Preserve TB2(upTB2)

        nLg = 0

        T = 0

        upTC = 1260 'affectation  libitiale arbitraire (largeur verticale)
        upTC2 = 1260 'affectation  libitiale arbitraire (largeur verticale)
        ReDim TC(upTC)
        ReDim TC2(upTC2)
        ' Same pass with radius C into TC and TC2.
        For i = 0 To upLgHr - 1
            If T = 0 Then

                Angle = lgHr(i).P

                TC(nLg).X = lgHr(i).C * Math.Sin(Angle)
                TC(nLg).Y = lgHr(i).C * Math.Cos(Angle)

                If lgHr(i).C = 0 Then
                Else
                    nLg += 1
                End If

                If lgHr(i + 1).Heure = "********" Then
                    T = 2
                    i = i + 1
                    upTC = nLg
                    ReDim Preserve TC(upTC)
                    nLg = 0
                End If
            End If
            If T = 2 Then

                Angle = lgHr(i).P

                TC2(nLg).X = lgHr(i).C * Math.Sin(Angle)
                TC2(nLg).Y = lgHr(i).C * Math.Cos(Angle)

                If lgHr(i).C = 0 Then
                Else
                    nLg += 1
                End If
            End If

        Next

        upTC2 = nLg
        ReDim Preserve TC2(upTC2)

        nLg = 0

        T = 0

        upTD = 1260 'affectation  libitiale arbitraire (largeur verticale)
        upTD2 = 1260 'affectation  libitiale arbitraire (largeur verticale)
        ReDim TD(upTD)
        ReDim TD2(upTD2)
        ' Same pass with radius D into TD and TD2.
        For i = 0 To upLgHr - 1
            If T = 0 Then

                Angle = lgHr(i).P
                TD(nLg).X = lgHr(i).D * Math.Sin(Angle)
                TD(nLg).Y = lgHr(i).D * Math.Cos(Angle)

                If lgHr(i).D = 0 Then
                Else
                    nLg += 1
                End If

                If lgHr(i + 1).Heure = "********" Then
                    T = 2
                    i = i + 1
                    upTD = nLg
                    ReDim Preserve TD(upTD)
                    nLg = 0
                End If
            End If
            If T = 2 Then

                Angle = lgHr(i).P

                TD2(nLg).X = lgHr(i).D * Math.Sin(Angle)
                TD2(nLg).Y = lgHr(i).D * Math.Cos(Angle)

                If lgHr(i).D = 0 Then
                Else
                    nLg += 1
                End If
            End If
        Next

        upTD2 = nLg
        ReDim Preserve TD2(upTD2)

        nLg = 0

        T = 0

        upTE = 1260 'affectation  libitiale arbitraire (largeur verticale)
        upTE2 = 1260 'affectation  libitiale arbitraire (largeur verticale)
        ReDim TE(upTE)
        ReDim TE2(upTE2)
        ' Same pass with radius E into TE and TE2.
        For i = 0 To upLgHr - 1
            If T = 0 Then

                Angle = lgHr(i).P

                TE(nLg).X = lgHr(i).E * Math.Sin(Angle)
                TE(nLg).Y = lgHr(i).E * Math.Cos(Angle)

                If lgHr(i).E = 0 Then
                Else
                    nLg += 1
                End If

                If lgHr(i + 1).Heure = "********" Then
                    T = 2
                    i = i + 1
                    upTE = nLg
                    ReDim Preserve TE(upTE)
                    nLg = 0
                End If
            End If
            If T = 2 Then

                Angle = lgHr(i).P

                TE2(nLg).X = lgHr(i).E * Math.Sin(Angle)
                TE2(nLg).Y = lgHr(i).E * Math.Cos(Angle)

                If lgHr(i).E = 0 Then
                Else
                    nLg += 1
                End If
            End If

        Next

        upTE2 = nLg
        ReDim Preserve TE2(upTE2)

        nLg = 0

        T = 0

        upTF = 1260 'affectation  libitiale arbitraire (largeur verticale)
        upTF2 = 1260 'affectation  libitiale arbitraire (largeur verticale)
        ReDim TF(upTF)
        ReDim TF2(upTF2)
        ' Same pass with radius F into TF and TF2.
        For i = 0 To upLgHr - 1
            If T = 0 Then

                Angle = lgHr(i).P

                TF(nLg).X = lgHr(i).F * Math.Sin(Angle)
                TF(nLg).Y = lgHr(i).F * Math.Cos(Angle)

                If lgHr(i).F = 0 Then
                Else
                    nLg += 1
                End If

                If lgHr(i + 1).Heure = "********" Then
                    T = 2
                    i = i + 1
                    upTF = nLg
                    ReDim Preserve TF(upTF)
                    nLg = 0
                End If
            End If
            If T = 2 Then

                Angle = lgHr(i).P

                TF2(nLg).X = lgHr(i).F * Math.Sin(Angle)
                TF2(nLg).Y = lgHr(i).F * Math.Cos(Angle)

                If lgHr(i).F = 0 Then
                Else
                    nLg += 1
                End If

            End If

        Next

        upTF2 = nLg
        ReDim Preserve TF2(upTF2)

        nLg = 0

        T = 0

        upTG = 1260 'affectation  libitiale arbitraire (largeur verticale)
        upTG2 = 1260 'affectation  libitiale arbitraire (largeur verticale)
        ReDim TG(upTG)
        ReDim TG2(upTG2)
        ' Same pass with radius G into TG and TG2, the last of the seven.
        For i = 0 To upLgHr - 1
            If T = 0 Then

                Angle = lgHr(i).P

                TG(nLg).X = lgHr(i).G * Math.Sin(Angle)
                TG(nLg).Y = lgHr(i).G * Math.Cos(Angle)

                If lgHr(i).G = 0 Then
                Else
                    nLg += 1
                End If

                If lgHr(i + 1).Heure = "********" Then
                    T = 2
                    i = i + 1
                    upTG = nLg
                    ReDim Preserve TG(upTG)
                    nLg = 0
                End If
            End If
            If T = 2 Then
                Angle = lgHr(i).P

                TG2(nLg).X = lgHr(i).G * Math.Sin(Angle)
                TG2(nLg).Y = lgHr(i).G * Math.Cos(Angle)

                If lgHr(i).G = 0 Then
                Else
                    nLg += 1
                End If
            End If

        Next

        upTG2 = nLg
        ReDim Preserve TG2(upTG2)

        '    ==========================================================================
        filtreLimitesDesPointsbrutsCadran2plages()
        ' The extents are read right after filtreLimitesDesPointsbrutsCadran2plages, so that call
        ' must come first.
        XcadMin = xXmin
        YcadMin = yYmin
        XcadMax = xXmax
        YcadMax = yYmax

        LCad = XcadMax - XcadMin
        HCad = YcadMax - YcadMin

        ' uBaCx is one thousandth of the mean of the dial width and height. A dial of 800 by 600
        ' gives 0.7, so ref4 = 1.4, ref5 = 2.31 and ref3 = 3.22, the marker sizes for ordinary,
        ' quarter and half hours.
        uBaCx = (LCad + HCad) / 2 / 1000

        ref4 = uBaCx * 2
        ref5 = uBaCx * 3.3
        ref3 = uBaCx * 4.6

        'Création d'une matrice associée aux déclinaisons - xtremités de leurs composantes
        upDcliXY = upLgHr
        ' Rows follow lgHr's index. Column 0 holds the hour, column 1 the marker size R and code
        ' Ro, and columns 2 to 8 the curves A to G; column 9 is not written here.
        ReDim DcliXY(upDcliXY, 9)

        ' Same walk as the first loop: with flag2PlagesHr the last entry is skipped, and a
        ' separator row is jumped over, so that row of DcliXY keeps its default values.
        For i = 0 To upLgHr
            If flag2PlagesHr Then
                If i = upLgHr Then Exit For
            End If
            If lgHr(i).Heure = "********" Then
                i += 1
            End If

            DcliXY(i, 0).H = lgHr(i).H
            ref1 = DcliXY(i, 0).H

            Angle = lgHr(i).P

            ref2 = ref1 - Fix(lgHr(i).H)

            ' Whole hours get no marker, so every component is zero.
            If ref2 = 0 Then
                DcliXY(i, 1).R = 0
                DcliXY(i, 1).Ro = 0
                DcliXY(i, 2).X = 0
                DcliXY(i, 2).Y = 0
                DcliXY(i, 2).Xo = 0
                DcliXY(i, 2).Yo = 0
                DcliXY(i, 3).X = 0
                DcliXY(i, 3).Y = 0
                DcliXY(i, 3).Xo = 0
                DcliXY(i, 3).Yo = 0
                DcliXY(i, 4).X = 0
                DcliXY(i, 4).Y = 0
                DcliXY(i, 4).Xo = 0
                DcliXY(i, 4).Yo = 0
                DcliXY(i, 5).X = 0
                DcliXY(i, 5).Y = 0
                DcliXY(i, 5).Xo = 0
                DcliXY(i, 5).Yo = 0
                DcliXY(i, 6).X = 0
                DcliXY(i, 6).Y = 0
                DcliXY(i, 6).Xo = 0
                DcliXY(i, 6).Yo = 0
                DcliXY(i, 7).X = 0
                DcliXY(i, 7).Y = 0
                DcliXY(i, 7).Xo = 0
                DcliXY(i, 7).Yo = 0
                DcliXY(i, 8).X = 0
                DcliXY(i, 8).Y = 0
                DcliXY(i, 8).Xo = 0
                DcliXY(i, 8).Yo = 0
            End If

            ' Every fractional hour first gets size ref4 and code 8. Xo/Yo is the point on the
            ' curve, and X/Y is shifted by half the size, minus in X and plus in Y. The two tests
            ' below overwrite this for quarter and half hours, so other fractions keep ref4.
            If ref2 <> 0 Then
                DcliXY(i, 1).R = ref4
                DcliXY(i, 1).Ro = 8
                DcliXY(i, 2).X = lgHr(i).A * Math.Sin(Angle) - ref4 / 2
                DcliXY(i, 2).Y = lgHr(i).A * Math.Cos(Angle) + ref4 / 2
                DcliXY(i, 2).Xo = lgHr(i).A * Math.Sin(Angle)
                DcliXY(i, 2).Yo = lgHr(i).A * Math.Cos(Angle)
                DcliXY(i, 3).X = lgHr(i).B * Math.Sin(Angle) - ref4 / 2
                DcliXY(i, 3).Y = lgHr(i).B * Math.Cos(Angle) + ref4 / 2
                DcliXY(i, 3).Xo = lgHr(i).B * Math.Sin(Angle)
                DcliXY(i, 3).Yo = lgHr(i).B * Math.Cos(Angle)
                DcliXY(i, 4).X = lgHr(i).C * Math.Sin(Angle) - ref4 / 2
                DcliXY(i, 4).Y = lgHr(i).C * Math.Cos(Angle) + ref4 / 2
                DcliXY(i, 4).Xo = lgHr(i).C * Math.Sin(Angle)
                DcliXY(i, 4).Yo = lgHr(i).C * Math.Cos(Angle)
                DcliXY(i, 5).X = lgHr(i).D * Math.Sin(Angle) - ref4 / 2
                DcliXY(i, 5).Y = lgHr(i).D * Math.Cos(Angle) + ref4 / 2
                DcliXY(i, 5).Xo = lgHr(i).D * Math.Sin(Angle)
                DcliXY(i, 5).Yo = lgHr(i).D * Math.Cos(Angle)
                DcliXY(i, 6).X = lgHr(i).E * Math.Sin(Angle) - ref4 / 2
                DcliXY(i, 6).Y = lgHr(i).E * Math.Cos(Angle) + ref4 / 2
                DcliXY(i, 6).Xo = lgHr(i).E * Math.Sin(Angle)
                DcliXY(i, 6).Yo = lgHr(i).E * Math.Cos(Angle)
                DcliXY(i, 7).X = lgHr(i).F * Math.Sin(Angle) - ref4 / 2
                DcliXY(i, 7).Y = lgHr(i).F * Math.Cos(Angle) + ref4 / 2
                DcliXY(i, 7).Xo = lgHr(i).F * Math.Sin(Angle)
                DcliXY(i, 7).Yo = lgHr(i).F * Math.Cos(Angle)
                DcliXY(i, 8).X = lgHr(i).G * Math.Sin(Angle) - ref4 / 2
                DcliXY(i, 8).Y = lgHr(i).G * Math.Cos(Angle) + ref4 / 2
                DcliXY(i, 8).Xo = lgHr(i).G * Math.Sin(Angle)
                DcliXY(i, 8).Yo = lgHr(i).G * Math.Cos(Angle)

            End If

            ' Quarter hours get the middle size ref5 and code 12; for example, H = 10.25 gives
            ' ref2 = 0.25. These fractions are exact in Single, so the equality tests match.
            If ref2 = 0.25 Or ref2 = 0.75 Then
                DcliXY(i, 1).R = ref5
                DcliXY(i, 1).Ro = 12
                DcliXY(i, 2).X = lgHr(i).A * Math.Sin(Angle) - ref5 / 2
                DcliXY(i, 2).Y = lgHr(i).A * Math.Cos(Angle) + ref5 / 2
                DcliXY(i, 2).Xo = lgHr(i).A * Math.Sin(Angle)
                DcliXY(i, 2).Yo = lgHr(i).A * Math.Cos(Angle)
                DcliXY(i, 3).X = lgHr(i).B * Math.Sin(Angle) - ref5 / 2
                DcliXY(i, 3).Y = lgHr(i).B * Math.Cos(Angle) + ref5 / 2
                DcliXY(i, 3).Xo = lgHr(i).B * Math.Sin(Angle)
                DcliXY(i, 3).Yo = lgHr(i).B * Math.Cos(Angle)
                DcliXY(i, 4).X = lgHr(i).C * Math.Sin(Angle) - ref5 / 2
                DcliXY(i, 4).Y = lgHr(i).C * Math.Cos(Angle) + ref5 / 2
                DcliXY(i, 4).Xo = lgHr(i).C * Math.Sin(Angle)
                DcliXY(i, 4).Yo = lgHr(i).C * Math.Cos(Angle)
                DcliXY(i, 5).X = lgHr(i).D * Math.Sin(Angle) - ref5 / 2
                DcliXY(i, 5).Y = lgHr(i).D * Math.Cos(Angle) + ref5 / 2
                DcliXY(i, 5).Xo = lgHr(i).D * Math.Sin(Angle)
                DcliXY(i, 5).Yo = lgHr(i).D * Math.Cos(Angle)
                DcliXY(i, 6).X = lgHr(i).E * Math.Sin(Angle) - ref5 / 2
                DcliXY(i, 6).Y = lgHr(i).E * Math.Cos(Angle) + ref5 / 2
                DcliXY(i, 6).Xo = lgHr(i).E * Math.Sin(Angle)
                DcliXY(i, 6).Yo = lgHr(i).E * Math.Cos(Angle)
                DcliXY(i, 7).X = lgHr(i).F * Math.Sin(Angle) - ref5 / 2
                DcliXY(i, 7).Y = lgHr(i).F * Math.Cos(Angle) + ref5 / 2
                DcliXY(i, 7).Xo = lgHr(i).F * Math.Sin(Angle)
                DcliXY(i, 7).Yo = lgHr(i).F * Math.Cos(Angle)
                DcliXY(i, 8).X = lgHr(i).G * Math.Sin(Angle) - ref5 / 2
                DcliXY(i, 8).Y = lgHr(i).G * Math.Cos(Angle) + ref5 / 2
                DcliXY(i, 8).Xo = lgHr(i).G * Math.Sin(Angle)
                DcliXY(i, 8).Yo = lgHr(i).G * Math.Cos(Angle)
            End If

            ' Half hours get the largest marker, ref3, with code 16.
            If ref2 = 0.5 Then
                DcliXY(i, 1).R = ref3
                DcliXY(i, 1).Ro = 16
                DcliXY(i, 2).X = lgHr(i).A * Math.Sin(Angle) - ref3 / 2
                DcliXY(i, 2).Y = lgHr(i).A * Math.Cos(Angle) + ref3 / 2
                DcliXY(i, 2).Xo = lgHr(i).A * Math.Sin(Angle)
                DcliXY(i, 2).Yo = lgHr(i).A * Math.Cos(Angle)
                DcliXY(i, 3).X = lgHr(i).B * Math.Sin(Angle) - ref3 / 2
                DcliXY(i, 3).Y = lgHr(i).B * Math.Cos(Angle) + ref3 / 2
                DcliXY(i, 3).Xo = lgHr(i).B * Math.Sin(Angle)
                DcliXY(i, 3).Yo = lgHr(i).B * Math.Cos(Angle)
                DcliXY(i, 4).X = lgHr(i).C * Math.Sin(Angle) - ref3 / 2
                DcliXY(i, 4).Y = lgHr(i).C * Math.Cos(Angle) + ref3 / 2
                DcliXY(i, 4).Xo = lgHr(i).C * Math.Sin(Angle)
                DcliXY(i, 4).Yo = lgHr(i).C * Math.Cos(Angle)
                DcliXY(i, 5).X = lgHr(i).D * Math.Sin(Angle) - ref3 / 2
                DcliXY(i, 5).Y = lgHr(i).D * Math.Cos(Angle) + ref3 / 2
                DcliXY(i, 5).Xo = lgHr(i).D * Math.Sin(Angle)
                DcliXY(i, 5).Yo = lgHr(i).D * Math.Cos(Angle)
                DcliXY(i, 6).X = lgHr(i).E * Math.Sin(Angle) - ref3 / 2
                DcliXY(i, 6).Y = lgHr(i).E * Math.Cos(Angle) + ref3 / 2
                DcliXY(i, 6).Xo = lgHr(i).E * Math.Sin(Angle)
                DcliXY(i, 6).Yo = lgHr(i).E * Math.Cos(Angle)
                DcliXY(i, 7).X = lgHr(i).F * Math.Sin(Angle) - ref3 / 2
                DcliXY(i, 7).Y = lgHr(i).F * Math.Cos(Angle) + ref3 / 2
                DcliXY(i, 7).Xo = lgHr(i).F * Math.Sin(Angle)
                DcliXY(i, 7).Yo = lgHr(i).F * Math.Cos(Angle)
                DcliXY(i, 8).X = lgHr(i).G * Math.Sin(Angle) - ref3 / 2
                DcliXY(i, 8).Y = lgHr(i).G * Math.Cos(Angle) + ref3 / 2
                DcliXY(i, 8).Xo = lgHr(i).G * Math.Sin(Angle)
                DcliXY(i, 8).Yo = lgHr(i).G * Math.Cos(Angle)
            End If


            ' These tests run last, so a curve with zero radius at this hour loses its marker
            ' whatever size was chosen above. They also clear R and Ro in that curve's own column,
            ' while column 1 keeps the hour's size.
            If lgHr(i).A = 0 Then
                DcliXY(i, 2).X = 0
                DcliXY(i, 2).Y = 0
                DcliXY(i, 2).R = 0
                DcliXY(i, 2).Ro = 0
                DcliXY(i, 2).Xo = 0
                DcliXY(i, 2).Yo = 0
            End If
            If lgHr(i).B = 0 Then
                DcliXY(i, 3).X = 0
                DcliXY(i, 3).Y = 0
                DcliXY(i, 3).R = 0
                DcliXY(i, 3).Ro = 0
                DcliXY(i, 3).Xo = 0
                DcliXY(i, 3).Yo = 0
            End If
            If lgHr(i).C = 0 Then
                DcliXY(i, 4).X = 0
                DcliXY(i, 4).Y = 0
                DcliXY(i, 4).R = 0
                DcliXY(i, 4).Ro = 0
                DcliXY(i, 4).Xo = 0
                DcliXY(i, 4).Yo = 0
            End If
            If lgHr(i).D = 0 Then
                DcliXY(i, 5).X = 0
                DcliXY(i, 5).Y = 0
                DcliXY(i, 5).R = 0
                DcliXY(i, 5).Ro = 0
                DcliXY(i, 5).Xo = 0
                DcliXY(i, 5).Yo = 0
            End If
            If lgHr(i).E = 0 Then
                DcliXY(i, 6).X = 0
                DcliXY(i, 6).Y = 0
                DcliXY(i, 6).R = 0
                DcliXY(i, 6).Ro = 0
                DcliXY(i, 6).Xo = 0
                DcliXY(i, 6).Yo = 0
            End If
            If lgHr(i).F = 0 Then
                DcliXY(i, 7).X = 0
                DcliXY(i, 7).Y = 0
                DcliXY(i, 7).R = 0
                DcliXY(i, 7).Ro = 0
                DcliXY(i, 7).Xo = 0
                DcliXY(i, 7).Yo = 0
            End If
            If lgHr(i).G = 0 Then
                DcliXY(i, 8).X = 0
                DcliXY(i, 8).Y = 0
                DcliXY(i, 8).R = 0
                DcliXY(i, 8).Ro = 0
                DcliXY(i, 8).Xo = 0
                DcliXY(i, 8).Yo = 0
            End If


        Next

        ' Marks the declination data as ready; it is reached only after every array above has been
        ' filled.
        flagDéclinaisonFait = True
        Exit Sub

    End Sub


End Class
