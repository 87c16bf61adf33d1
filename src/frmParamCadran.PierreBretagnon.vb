' Builds a 372-slot table of the equation of time, in minutes, for each day of the year read from
' Module1.Année. The method first finds the Julian day of noon on 1 January 2000 and sets
' Module1.flagBissextile if the year is a leap year. It then walks 12 months of 31 days each. For
' each date it computes the Julian day, the elapsed Julian years T, and a sum of sine and cosine
' terms in an angle g that makes one turn per year. Each real day fills one CoEqTp slot with a
' day-of-year X, the value Y, the day of the month and two text forms. Days past a month's end
' fill padding slots, so the slot for month m and day d is always (m − 1) × 31 + (d − 1).
Imports System.Math

Partial Public Class frmParamCadran
    Inherits Form

    ''' <summary>
    ''' Takes no parameters. It reads Module1.Année and writes Module1.upCoEqtp, CoEqTp,
    ''' Module1.flagBissextile and the text fields Tx1–Tx5. Val returns 0 for text with no leading
    ''' number, so such input builds the table for year 0.
    ''' </summary>
    Private Sub PierreBretagnon()

        ' Date julienne du 1er janvier 2000 à midi (J2000)
        Dim mAn As Double = 2000
        Dim mM As Double = 1
        ' Day 1.5 means the 1st at noon, so the reference date is J2000 noon and not midnight.
        Dim mJ As Double = 1.5

        ' In the Julian-day formula, January and February count as months 13 and 14 of the
        ' previous year, which puts any leap day at the end of the counted year. Here 2000/1
        ' becomes 1999/13.
        If mM <= 2 Then
            mAn = mAn - 1
            mM = mM + 12
        End If

        ' A is the century and B is the Gregorian correction. For 1999, A = Truncate(19.99) = 19
        ' and B = 2 − 19 + Truncate(4.75) = −13.
        Dim A As Double = Truncate(mAn / 100)
        Dim B As Double = 2 - A + Truncate(A / 4)
        ' Worked value: Truncate(365.25 × 6715) = 2452653, Truncate(30.6001 × 14) = 428, and 1.5 −
        ' 13 − 1524.5 = −1536. The sum is 2451545, the Julian day of J2000 noon, which is the
        ' origin of T below.
        Dim dj_1erJan As Double = Truncate(365.25 * (mAn + 4716)) + Truncate(30.6001 * (mM + 1)) + (mJ + B - 1524.5)

        ' The year is parsed once here for the leap test and parsed again inside the day loop.
        mAn = Val(Module1.Année)
        ' IEEERemainder returns x − y·round(x/y), which can be negative, for example 2075 against
        ' 100 gives −25. Only tests against zero are made, so it still works as a divisibility
        ' check. 2024 is a leap year; 1900 is not, because its remainders by 100 and 400 are 0 and
        ' −100; 2000 is. And and Or evaluate both sides, which has no effect here.
        If IEEERemainder(mAn, 4.0) = 0 And (IEEERemainder(mAn, 100.0) <> 0 Or IEEERemainder(mAn, 400.0) = 0) Then
            ' Nothing in this method sets the flag to False. For a common year, the value the flag
            ' has on entry decides which February branch runs.
            Module1.flagBissextile = True
        End If


        Dim dj2000 As Double, xT As Double
        ' These hold the separate series terms for the current day and are overwritten on every
        ' pass.
        Dim d_Terre As Double, d_Pluton As Double, d_Jupiter As Double, d_Saturne As Double, d_Uranus As Double, d_Neptune As Double, d_dXE As Double
        ' jj is the next slot to fill and runs from 0 to 372. j0 is the day-of-year of the last
        ' real day recorded. It starts at 0 and January sets it.
        Dim jj As Integer = 0, j0 As Integer

        ' An upper bound of 371 gives 372 slots, which is 12 months × 31 days. Each month/day pair
        ' uses exactly one slot, so jj ends at 372 without going past the array. ReDim without
        ' Preserve discards any earlier table.
        Module1.upCoEqtp = 371
        ReDim Module1.CoEqTp(Module1.upCoEqtp)

        ' MySens is the month number, and each month block below is chosen by it.
        For MySens = 1 To 12

            ' mM is reloaded at the start of each month. For January and February the per-day
            ' conversion raises it to 13 or 14, so those two blocks set it back after every day.
            mM = MySens

            ' Every month runs all 31 days whatever its length. The value is computed even for
            ' dates that do not exist, but it is stored only for days inside the month.
            For mJour = 1 To 31

                ' Date julienne
                mAn = Val(Module1.Année)
                ' An integer day with the −1524.5 term places dj2000 at 0h of that date, a Julian
                ' day ending in .5.
                mJ = mJour
                ' This applies the same January/February shift as above. It changes mM in place,
                ' which is why mM is reset later.
                If mM <= 2 Then
                    mAn = mAn - 1
                    mM = mM + 12
                End If
                A = Truncate(mAn / 100)
                B = 2 - A + Truncate(A / 4)
                ' Example for 1 January 2000: mAn = 1999 and mM = 13, giving 2452653 + 428 + (1 −
                ' 13 − 1524.5) = 2451544.5.
                dj2000 = Truncate(365.25 * (mAn + 4716)) + Truncate(30.6001 * (mM + 1)) + (mJ + B - 1524.5)

                ' nombre d'années écoulées depuis J2000
                Dim T As Double = (dj2000 + 0.5 - dj_1erJan) / 365.25
                ' Adding 0.5 moves each date to noon. For 1 January 2000, T = (2451544.5 + 0.5 −
                ' 2451545) / 365.25 = 0. The angle g starts at 6.240060119 rad when T = 0 and
                ' grows by 6.283019551716 rad, just under 2π, per 365.25 days, so it makes about
                ' one turn per year.
                Dim g As Double = 6.240060119 + 6.283019551716 * T

                ' termes de l'équation du temps
                d_Terre = 7.362 * Sin(g) - 0.144 * Cos(g)
                ' The series pairs a sine and a cosine of k·g for k = 1 to 6 with fixed
                ' coefficients. The formatting below reads the sum as minutes.
                d_Jupiter = 8.944 * Sin(2 * g) + 4.299 * Cos(2 * g)
                d_Neptune = 0.288 * Sin(3 * g) + 0.133 * Cos(3 * g)
                d_Saturne = 0.139 * Sin(4 * g) + 0.171 * Cos(4 * g)
                d_Uranus = 0.009 * Sin(5 * g) + 0.011 * Cos(5 * g)
                d_Pluton = 0.001 * Sin(6 * g) + 0.006 * Cos(6 * g)
                ' This is the only term that changes with T, and it uses the 2g harmonic. It is
                ' zero for the year 2000, where T ranges from 0 to about 1.
                d_dXE = -0.00268 * T * Sin(2 * g) + 0.00538 * T * Cos(2 * g)

                ' Worked value for 1 January 2000 (T = 0): the terms are about −0.461, 3.513,
                ' 0.095, 0.145, 0.009 and 0.006, which sum to about +3.31 minutes. The formatting
                ' below shows this as "+3m18s".
                Dim EoT As Double = d_Terre + d_Jupiter + d_Neptune + d_Saturne + d_Uranus + d_Pluton + d_dXE

                ' January is the only month that takes X directly from the day number. Every later
                ' month continues from j0.
                If MySens = 1 Then

                    ' Construction de la courbe équation du temps
                    CoEqTp(jj).X = mJour
                    ' Y is the equation of time in minutes. It is the value the curve plots
                    ' against X.
                    CoEqTp(jj).Y = EoT
                    CoEqTp(jj).Jour = mJour

                    ' This is the day column of the text row. Days below 10 get four leading
                    ' spaces and one digit; other days get two spaces and two digits; both end
                    ' with six spaces.
                    If mJour < 10 Then Tx1 = "    " & Format(mJour, "0") & "      "
                    If mJour >= 10 Then Tx1 = "  " & Format(mJour, "00") & "      "

                    ' Truncate rounds toward zero, so xT is the whole-minute part with the sign of
                    ' EoT. seconds is the size of the leftover fraction, always positive. For
                    ' 3.305, xT is 3 and seconds is 18.3.
                    xT = Truncate(EoT)
                    Dim seconds As Double = Math.Abs((EoT - xT) * 60)

                    ' Format(…, "00") rounds, so a value such as 59.7 would print as "60".
                    ' Anything above 59 therefore becomes 0 seconds and moves one minute away from
                    ' zero. For example, 2.995 gives xT = 2 and seconds = 59.7, which prints as
                    ' "+3m00s".
                    If seconds > 59 And xT >= 0 Then
                        seconds = 0
                        xT = xT + 1
                    End If
                    ' This mirrors the carry for negative values: −2.995 gives xT = −2, which
                    ' becomes −3 and prints "-3m00s". For values between −1 and 0, Truncate gives
                    ' a zero that passes the xT >= 0 test, so the branch above adds 1 instead. The
                    ' result is still one minute, and the sign comes from EoT.
                    If seconds > 59 And xT < 0 Then
                        seconds = 0
                        xT = xT - 1
                    End If

                    ' Whole seconds only. For example, 18.3 prints as "18".
                    Tx2 = Format(seconds, "00")

                    ' The minutes are taken without sign, and the sign is chosen from EoT. This is
                    ' why −0.5 prints as "-0m30s" even though xT is zero.
                    Dim minutes As Double = Abs(xT)
                    ' For single-digit minutes, Tx4 gets leading spaces: two before "+" and three
                    ' before "-". Tx5 always stays unpadded.
                    If minutes < 10 Then

                        Tx3 = Format(minutes, "0")

                        If EoT >= 0 Then
                            Tx4 = "  +" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                        End If
                        If EoT < 0 Then
                            Tx4 = "   -" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                        End If
                    End If
                    ' For two-digit minutes, Tx4 has no leading spaces. Only the two trailing
                    ' spaces remain.
                    If minutes >= 10 Then

                        Tx3 = Format(minutes, "00")
                        If EoT >= 0 Then
                            Tx4 = "+" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                        End If

                        If EoT < 0 Then
                            Tx4 = "-" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                        End If
                    End If

                    ' mJCor is the full text row, the day column followed by the padded
                    ' correction. Correction is the bare signed value, such as "+3m18s".
                    CoEqTp(jj).mJCor = Tx1 & Tx4
                    CoEqTp(jj).Correction = Tx5
                    ' j0 ends January at 31. February numbers its days from there.
                    j0 = mJour
                    jj = jj + 1


                    ' Without this reset, day 2 would start with mM = 13, skip the shift and
                    ' compute 13/year, which the formula treats as January of the following year.
                    mM = 1

                End If

                ' February: the number of real days depends on the flag. Either way the month
                ' takes 31 slots, so later slot positions do not move.
                If MySens = 2 Then

                    ' Common year: days 1 to 28 are stored and days 29 to 31 become padding.
                    If flagBissextile = False Then
                        If mJour < 29 Then

                            ' Construction de la courbe équation du temps
                            CoEqTp(jj).X = j0 + 1
                            ' X continues the day-of-year count: 1 February is 32 and 28 February
                            ' is 59, which leaves j0 at 59.
                            CoEqTp(jj).Y = EoT
                            CoEqTp(jj).Jour = mJour

                            If mJour < 10 Then Tx1 = "    " & Format(mJour, "0") & "      "
                            If mJour >= 10 Then Tx1 = "  " & Format(mJour, "00") & "      "

                            xT = Truncate(EoT)
                            ' The formatting from here on is the same in all thirteen copies:
                            ' January, the two February branches and the ten later months. A
                            ' change to the text layout must be made in every copy.
                            Dim seconds As Double = Math.Abs((EoT - xT) * 60)

                            If seconds > 59 And xT >= 0 Then
                                seconds = 0
                                xT = xT + 1
                            End If
                            If seconds > 59 And xT < 0 Then
                                seconds = 0
                                xT = xT - 1
                            End If

                            Tx2 = Format(seconds, "00")

                            Dim minutes As Double = Abs(xT)
                            If minutes < 10 Then

                                Tx3 = Format(minutes, "0")
                                If EoT >= 0 Then
                                    Tx4 = "  +" & Tx3 & "m" & Tx2 & "s  "
                                    Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                                End If
                                If EoT < 0 Then
                                    Tx4 = "   -" & Tx3 & "m" & Tx2 & "s  "
                                    Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                                End If
                            End If
                            If minutes >= 10 Then

                                Tx3 = Format(minutes, "00")

                                If EoT >= 0 Then
                                    Tx4 = "+" & Tx3 & "m" & Tx2 & "s  "
                                    Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                                End If

                                If EoT < 0 Then
                                    Tx4 = "-" & Tx3 & "m" & Tx2 & "s  "
                                    Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                                End If
                            End If

                            CoEqTp(jj).mJCor = Tx1 & Tx4
                            CoEqTp(jj).Correction = Tx5
                            j0 = j0 + 1
                            jj = jj + 1
                        End If

                        ' A padding slot has X and Y set to 0 and Correction set to Nothing. Its
                        ' mJCor and Jour are not written here and keep the values ReDim gave them.
                        If mJour >= 29 Then
                            CoEqTp(jj).X = 0
                            CoEqTp(jj).Y = 0
                            CoEqTp(jj).Correction = Nothing
                            jj = jj + 1
                        End If

                        ' This resets mM to 2 for the same reason as January's reset. Each
                        ' February branch holds its own copy.
                        mM = 2

                    End If


                    ' Leap year: days 1 to 29 are stored, so 29 February gets X = 60 and j0 ends
                    ' at 60. Days 30 and 31 become padding.
                    If flagBissextile = True Then
                        If mJour < 30 Then

                            ' Construction de la courbe équation du temps
                            CoEqTp(jj).X = j0 + 1
                            CoEqTp(jj).Y = EoT
                            ' Jour keeps the day of the month, while X carries the day of the
                            ' year.
                            CoEqTp(jj).Jour = mJour

                            If mJour < 10 Then Tx1 = "    " & Format(mJour, "0") & "      "
                            If mJour >= 10 Then Tx1 = "  " & Format(mJour, "00") & "      "

                            xT = Truncate(EoT)
                            Dim seconds As Double = Math.Abs((EoT - xT) * 60)

                            If seconds > 59 And xT >= 0 Then
                                seconds = 0
                                xT = xT + 1
                            End If
                            If seconds > 59 And xT < 0 Then
                                seconds = 0
                                xT = xT - 1
                            End If


                            Tx2 = Format(seconds, "00")

                            Dim minutes As Double = Abs(xT)
                            If minutes < 10 Then

                                Tx3 = Format(minutes, "0")

                                If EoT >= 0 Then
                                    Tx4 = "  +" & Tx3 & "m" & Tx2 & "s  "
                                    Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                                End If
                                If EoT < 0 Then
                                    Tx4 = "   -" & Tx3 & "m" & Tx2 & "s  "
                                    Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                                End If
                            End If
                            If minutes >= 10 Then

                                Tx3 = Format(minutes, "00")

                                If EoT >= 0 Then
                                    Tx4 = "+" & Tx3 & "m" & Tx2 & "s  "
                                    Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                                End If

                                If EoT < 0 Then
                                    Tx4 = "-" & Tx3 & "m" & Tx2 & "s  "
                                    Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                                End If
                            End If

                            CoEqTp(jj).mJCor = Tx1 & Tx4
                            CoEqTp(jj).Correction = Tx5
                            j0 = j0 + 1
                            jj = jj + 1
                        End If

                        ' These are the two padding slots of a leap-year February, with the same
                        ' fields written as in the common-year case.
                        If mJour >= 30 Then
                            CoEqTp(jj).X = 0
                            CoEqTp(jj).Y = 0
                            CoEqTp(jj).Correction = Nothing
                            jj = jj + 1
                        End If

                        mM = 2

                    End If

                End If

                ' March: the first slot index is 2 × 31 = 62. 1 March gets X = 60 in a common year
                ' and 61 in a leap year.
                If MySens = 3 Then

                    ' Construction de la courbe équation du temps
                    CoEqTp(jj).X = j0 + 1
                    CoEqTp(jj).Y = EoT
                    ' From March on mM is never shifted, so no reset follows these blocks.
                    CoEqTp(jj).Jour = mJour

                    If mJour < 10 Then Tx1 = "    " & Format(mJour, "0") & "      "
                    If mJour >= 10 Then Tx1 = "  " & Format(mJour, "00") & "      "

                    xT = Truncate(EoT)
                    Dim seconds As Double = Math.Abs((EoT - xT) * 60)

                    If seconds > 59 And xT >= 0 Then
                        seconds = 0
                        xT = xT + 1
                    End If
                    If seconds > 59 And xT < 0 Then
                        seconds = 0
                        xT = xT - 1
                    End If

                    Tx2 = Format(seconds, "00")

                    Dim minutes As Double = Abs(xT)
                    If minutes < 10 Then

                        Tx3 = Format(minutes, "0")

                        If EoT >= 0 Then
                            Tx4 = "  +" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                        End If
                        If EoT < 0 Then
                            Tx4 = "   -" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                        End If
                    End If
                    If minutes >= 10 Then

                        Tx3 = Format(minutes, "00")

                        If EoT >= 0 Then
                            Tx4 = "+" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                        End If

                        If EoT < 0 Then
                            Tx4 = "-" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                        End If
                    End If

                    CoEqTp(jj).mJCor = Tx1 & Tx4
                    CoEqTp(jj).Correction = Tx5
                    j0 = j0 + 1
                    jj = jj + 1

                End If

                ' April and the other 30-day months test day 31 first. The two tests exclude each
                ' other, so the order does not change the result.
                If MySens = 4 Then

                    If mJour = 31 Then
                        ' This padding slot writes only X and Y. Correction, mJCor and Jour are
                        ' left as ReDim set them, unlike in February's padding.
                        CoEqTp(jj).X = 0
                        CoEqTp(jj).Y = 0
                        jj = jj + 1
                    End If

                    ' 1 April gets X = 91 (common year) or 92 (leap year). 30 April is 120 or 121.
                    If mJour < 31 Then

                        ' Construction de la courbe équation du temps
                        CoEqTp(jj).X = j0 + 1
                        CoEqTp(jj).Y = EoT
                        CoEqTp(jj).Jour = mJour

                        If mJour < 10 Then Tx1 = "    " & Format(mJour, "0") & "      "
                        If mJour >= 10 Then Tx1 = "  " & Format(mJour, "00") & "      "

                        xT = Truncate(EoT)
                        Dim seconds As Double = Math.Abs((EoT - xT) * 60)


                        If seconds > 59 And xT >= 0 Then
                            seconds = 0
                            xT = xT + 1
                        End If
                        If seconds > 59 And xT < 0 Then
                            seconds = 0
                            xT = xT - 1
                        End If

                        Tx2 = Format(seconds, "00")

                        Dim minutes As Double = Abs(xT)
                        If minutes < 10 Then

                            Tx3 = Format(minutes, "0")

                            If EoT >= 0 Then
                                Tx4 = "  +" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                            End If
                            If EoT < 0 Then
                                Tx4 = "   -" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                            End If
                        End If
                        If minutes >= 10 Then

                            Tx3 = Format(minutes, "00")

                            If EoT >= 0 Then
                                Tx4 = "+" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                            End If

                            If EoT < 0 Then
                                Tx4 = "-" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                            End If
                        End If

                        CoEqTp(jj).mJCor = Tx1 & Tx4
                        CoEqTp(jj).Correction = Tx5
                        j0 = j0 + 1
                        jj = jj + 1

                    End If

                End If

                ' May fills slots 124 to 154, with X from 121 (common year) or 122 (leap year).
                If MySens = 5 Then

                    ' Construction de la courbe équation du temps
                    CoEqTp(jj).X = j0 + 1
                    CoEqTp(jj).Y = EoT
                    CoEqTp(jj).Jour = mJour

                    If mJour < 10 Then Tx1 = "    " & Format(mJour, "0") & "      "
                    If mJour >= 10 Then Tx1 = "  " & Format(mJour, "00") & "      "

                    xT = Truncate(EoT)
                    ' EoT here comes from the same series evaluated at that May date's T. Only the
                    ' bookkeeping differs between months.
                    Dim seconds As Double = Math.Abs((EoT - xT) * 60)

                    If seconds > 59 And xT >= 0 Then
                        seconds = 0
                        xT = xT + 1
                    End If
                    If seconds > 59 And xT < 0 Then
                        seconds = 0
                        xT = xT - 1
                    End If

                    Tx2 = Format(seconds, "00")

                    Dim minutes As Double = Abs(xT)
                    If minutes < 10 Then

                        Tx3 = Format(minutes, "0")

                        If EoT >= 0 Then
                            Tx4 = "  +" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                        End If
                        If EoT < 0 Then
                            Tx4 = "   -" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                        End If
                    End If
                    If minutes >= 10 Then

                        Tx3 = Format(minutes, "00")

                        If EoT >= 0 Then
                            Tx4 = "+" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                        End If

                        If EoT < 0 Then
                            Tx4 = "-" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                        End If
                    End If

                    CoEqTp(jj).mJCor = Tx1 & Tx4
                    CoEqTp(jj).Correction = Tx5
                    j0 = j0 + 1
                    jj = jj + 1

                End If

                ' June: days 1 to 30 get X from 152 (common year) or 153 (leap year). Day 31 takes
                ' padding slot 185.
                If MySens = 6 Then

                    If mJour = 31 Then
                        CoEqTp(jj).X = 0
                        CoEqTp(jj).Y = 0
                        jj = jj + 1
                    End If

                    If mJour < 31 Then

                        ' Construction de la courbe équation du temps
                        CoEqTp(jj).X = j0 + 1
                        CoEqTp(jj).Y = EoT
                        CoEqTp(jj).Jour = mJour

                        If mJour < 10 Then Tx1 = "    " & Format(mJour, "0") & "      "
                        If mJour >= 10 Then Tx1 = "  " & Format(mJour, "00") & "      "

                        xT = Truncate(EoT)
                        Dim seconds As Double = Math.Abs((EoT - xT) * 60)

                        If seconds > 59 And xT >= 0 Then
                            seconds = 0
                            xT = xT + 1
                        End If
                        If seconds > 59 And xT < 0 Then
                            seconds = 0
                            xT = xT - 1
                        End If

                        Tx2 = Format(seconds, "00")

                        Dim minutes As Double = Abs(xT)
                        If minutes < 10 Then

                            Tx3 = Format(minutes, "0")

                            If EoT >= 0 Then
                                Tx4 = "  +" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                            End If
                            If EoT < 0 Then
                                Tx4 = "   -" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                            End If
                        End If
                        If minutes >= 10 Then

                            Tx3 = Format(minutes, "00")

                            If EoT >= 0 Then
                                Tx4 = "+" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                            End If

                            If EoT < 0 Then
                                Tx4 = "-" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                            End If
                        End If

                        CoEqTp(jj).mJCor = Tx1 & Tx4
                        CoEqTp(jj).Correction = Tx5
                        j0 = j0 + 1
                        jj = jj + 1

                    End If

                End If

                ' July starts at slot 186 and X = 182 in a common year.
                If MySens = 7 Then

                    ' Construction de la courbe équation du temps
                    CoEqTp(jj).X = j0 + 1
                    CoEqTp(jj).Y = EoT
                    CoEqTp(jj).Jour = mJour

                    If mJour < 10 Then Tx1 = "    " & Format(mJour, "0") & "      "
                    If mJour >= 10 Then Tx1 = "  " & Format(mJour, "00") & "      "

                    xT = Truncate(EoT)
                    Dim seconds As Double = Math.Abs((EoT - xT) * 60)

                    If seconds > 59 And xT >= 0 Then
                        seconds = 0
                        xT = xT + 1
                    End If
                    If seconds > 59 And xT < 0 Then
                        seconds = 0
                        xT = xT - 1
                    End If

                    Tx2 = Format(seconds, "00")

                    Dim minutes As Double = Abs(xT)
                    If minutes < 10 Then

                        Tx3 = Format(minutes, "0")

                        If EoT >= 0 Then
                            Tx4 = "  +" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                        End If
                        If EoT < 0 Then
                            Tx4 = "   -" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                        End If
                    End If
                    If minutes >= 10 Then

                        Tx3 = Format(minutes, "00")

                        If EoT >= 0 Then
                            Tx4 = "+" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                        End If

                        If EoT < 0 Then
                            Tx4 = "-" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                        End If
                    End If

                    CoEqTp(jj).mJCor = Tx1 & Tx4
                    CoEqTp(jj).Correction = Tx5
                    j0 = j0 + 1
                    jj = jj + 1

                End If

                ' August starts at slot 217 and X = 213 in a common year.
                If MySens = 8 Then

                    ' Construction de la courbe équation du temps
                    CoEqTp(jj).X = j0 + 1
                    CoEqTp(jj).Y = EoT
                    CoEqTp(jj).Jour = mJour

                    If mJour < 10 Then Tx1 = "    " & Format(mJour, "0") & "      "
                    If mJour >= 10 Then Tx1 = "  " & Format(mJour, "00") & "      "

                    xT = Truncate(EoT)
                    Dim seconds As Double = Math.Abs((EoT - xT) * 60)

                    If seconds > 59 And xT >= 0 Then
                        seconds = 0
                        xT = xT + 1
                    End If
                    If seconds > 59 And xT < 0 Then
                        seconds = 0
                        xT = xT - 1
                    End If


                    Tx2 = Format(seconds, "00")

                    Dim minutes As Double = Abs(xT)
                    If minutes < 10 Then

                        Tx3 = Format(minutes, "0")

                        If EoT >= 0 Then
                            Tx4 = "  +" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                        End If
                        If EoT < 0 Then
                            Tx4 = "   -" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                        End If
                    End If
                    If minutes >= 10 Then

                        Tx3 = Format(minutes, "00")

                        If EoT >= 0 Then
                            Tx4 = "+" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                        End If

                        If EoT < 0 Then
                            Tx4 = "-" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                        End If
                    End If

                    CoEqTp(jj).mJCor = Tx1 & Tx4
                    CoEqTp(jj).Correction = Tx5
                    j0 = j0 + 1
                    jj = jj + 1

                End If

                ' September: the 31st is padding in slot 278. The real days run from X = 244 to
                ' 273 in a common year.
                If MySens = 9 Then

                    If mJour = 31 Then
                        CoEqTp(jj).X = 0
                        CoEqTp(jj).Y = 0
                        jj = jj + 1
                    End If

                    If mJour < 31 Then

                        ' Construction de la courbe équation du temps
                        CoEqTp(jj).X = j0 + 1
                        CoEqTp(jj).Y = EoT
                        CoEqTp(jj).Jour = mJour

                        If mJour < 10 Then Tx1 = "    " & Format(mJour, "0") & "      "
                        If mJour >= 10 Then Tx1 = "  " & Format(mJour, "00") & "      "

                        xT = Truncate(EoT)
                        Dim seconds As Double = Math.Abs((EoT - xT) * 60)

                        If seconds > 59 And xT >= 0 Then
                            seconds = 0
                            xT = xT + 1
                        End If
                        If seconds > 59 And xT < 0 Then
                            seconds = 0
                            xT = xT - 1
                        End If


                        Tx2 = Format(seconds, "00")

                        Dim minutes As Double = Abs(xT)
                        If minutes < 10 Then

                            Tx3 = Format(minutes, "0")

                            If EoT >= 0 Then
                                Tx4 = "  +" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                            End If
                            If EoT < 0 Then
                                Tx4 = "   -" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                            End If
                        End If
                        If minutes >= 10 Then

                            Tx3 = Format(minutes, "00")

                            If EoT >= 0 Then
                                Tx4 = "+" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                            End If

                            If EoT < 0 Then
                                Tx4 = "-" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                            End If
                        End If

                        CoEqTp(jj).mJCor = Tx1 & Tx4
                        CoEqTp(jj).Correction = Tx5
                        j0 = j0 + 1
                        jj = jj + 1

                    End If

                End If

                ' October starts at slot 279 and X = 274 in a common year.
                If MySens = 10 Then

                    ' Construction de la courbe équation du temps
                    CoEqTp(jj).X = j0 + 1
                    CoEqTp(jj).Y = EoT
                    CoEqTp(jj).Jour = mJour

                    If mJour < 10 Then Tx1 = "    " & Format(mJour, "0") & "      "
                    If mJour >= 10 Then Tx1 = "  " & Format(mJour, "00") & "      "

                    xT = Truncate(EoT)
                    Dim seconds As Double = Math.Abs((EoT - xT) * 60)

                    If seconds > 59 And xT >= 0 Then
                        seconds = 0
                        xT = xT + 1
                    End If
                    If seconds > 59 And xT < 0 Then
                        seconds = 0
                        xT = xT - 1
                    End If


                    Tx2 = Format(seconds, "00")

                    Dim minutes As Double = Abs(xT)
                    If minutes < 10 Then

                        Tx3 = Format(minutes, "0")

                        If EoT >= 0 Then
                            Tx4 = "  +" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                        End If
                        If EoT < 0 Then
                            Tx4 = "   -" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                        End If
                    End If
                    If minutes >= 10 Then

                        Tx3 = Format(minutes, "00")

                        If EoT >= 0 Then
                            Tx4 = "+" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                        End If

                        If EoT < 0 Then
                            Tx4 = "-" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                        End If
                    End If

                    CoEqTp(jj).mJCor = Tx1 & Tx4
                    CoEqTp(jj).Correction = Tx5
                    j0 = j0 + 1
                    jj = jj + 1

                End If

                ' November: the 31st is padding in slot 340. The real days start at X = 305 in a
                ' common year.
                If MySens = 11 Then

                    If mJour = 31 Then
                        CoEqTp(jj).X = 0
                        CoEqTp(jj).Y = 0
                        jj = jj + 1
                    End If

                    If mJour < 31 Then

                        ' Construction de la courbe équation du temps
                        CoEqTp(jj).X = j0 + 1
                        CoEqTp(jj).Y = EoT
                        CoEqTp(jj).Jour = mJour

                        If mJour < 10 Then Tx1 = "    " & Format(mJour, "0") & "      "
                        If mJour >= 10 Then Tx1 = "  " & Format(mJour, "00") & "      "

                        xT = Truncate(EoT)
                        Dim seconds As Double = Math.Abs((EoT - xT) * 60)

                        If seconds > 59 And xT >= 0 Then
                            seconds = 0
                            xT = xT + 1
                        End If
                        If seconds > 59 And xT < 0 Then
                            seconds = 0
                            xT = xT - 1
                        End If

                        Tx2 = Format(seconds, "00")

                        Dim minutes As Double = Abs(xT)
                        If minutes < 10 Then

                            Tx3 = Format(minutes, "0")

                            If EoT >= 0 Then
                                Tx4 = "  +" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                            End If
                            If EoT < 0 Then
                                Tx4 = "   -" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                            End If
                        End If
                        If minutes >= 10 Then

                            Tx3 = Format(minutes, "00")

                            If EoT >= 0 Then
                                Tx4 = "+" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                            End If

                            If EoT < 0 Then
                                Tx4 = "-" & Tx3 & "m" & Tx2 & "s  "
                                Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                            End If
                        End If

                        CoEqTp(jj).mJCor = Tx1 & Tx4
                        CoEqTp(jj).Correction = Tx5
                        j0 = j0 + 1
                        jj = jj + 1

                    End If

                End If

                ' December ends the table: 31 December gets X = 365, or 366 in a leap year, and
                ' lands in slot 371, the last one.
                If MySens = 12 Then

                    ' Construction de la courbe équation du temps
                    CoEqTp(jj).X = j0 + 1
                    CoEqTp(jj).Y = EoT
                    CoEqTp(jj).Jour = mJour

                    If mJour < 10 Then Tx1 = "    " & Format(mJour, "0") & "      "
                    If mJour >= 10 Then Tx1 = "  " & Format(mJour, "00") & "      "

                    xT = Truncate(EoT)
                    Dim seconds As Double = Math.Abs((EoT - xT) * 60)

                    If seconds > 59 And xT >= 0 Then
                        seconds = 0
                        xT = xT + 1
                    End If
                    If seconds > 59 And xT < 0 Then
                        seconds = 0
                        xT = xT - 1
                    End If

                    Tx2 = Format(seconds, "00")

                    Dim minutes As Double = Abs(xT)
                    If minutes < 10 Then

                        Tx3 = Format(minutes, "0")

                        If EoT >= 0 Then
                            Tx4 = "  +" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                        End If
                        If EoT < 0 Then
                            Tx4 = "   -" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                        End If
                    End If
                    If minutes >= 10 Then

                        Tx3 = Format(minutes, "00")

                        If EoT >= 0 Then
                            Tx4 = "+" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "+" & Tx3 & "m" & Tx2 & "s"
                        End If

                        If EoT < 0 Then
                            Tx4 = "-" & Tx3 & "m" & Tx2 & "s  "
                            Tx5 = "-" & Tx3 & "m" & Tx2 & "s"
                        End If
                    End If

                    CoEqTp(jj).mJCor = Tx1 & Tx4
                    CoEqTp(jj).Correction = Tx5
                    j0 = j0 + 1
                    ' After 31 December jj is 372, one past upCoEqtp, because every one of the 372
                    ' month/day passes used one slot.
                    jj = jj + 1

                End If

            Next mJour
        Next MySens

    End Sub

End Class
