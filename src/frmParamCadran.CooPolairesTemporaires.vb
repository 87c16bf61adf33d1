' Fills the display fields of two point tables. For each stored point it writes the distance from
' the origin, a signed value Report built from Gisem and the distance typed in txtReport, an "H"
' or "V" letter naming which range Gisem fell in, and Gisem as degrees and minutes or as a
' decimal. FlagCalculTableOk picks the target table. HTempo rows 0 to 12 keep their two result
' sets in columns 0 and 1, while each TabTempo entry from 0 to upTabTempo keeps both sets on
' itself. RL times JP_RDD compared with 58 picks how the source points are found. Every point goes
' through MadamZo before Gisem is read, and Report, Gisem, Tx1 and Tx2 are not declared here, so
' they carry values from one point to the next.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Takes no arguments and returns nothing; its inputs are RécupLat, txtReport,
	''' FlagCalculTableOk, flagOptDegSex and the point tables, and its outputs are the text fields
	''' written back into those tables.
	''' </summary>
	Private Sub CooPolairesTemporaires()
		
		Dim p As Integer
        Dim q As Integer

        Dim pta1x, pta1y As Double
        Dim rdV, RdH As Double
        Dim rdV1, RdH1 As Double
        Dim c, mn, sc As Double

        Dim cotVert1, cotHor1 As Double
        Dim cotVert2, cotHor2 As Double

        ' QuadTurn through QuadTurn3 equal π/4, 3π/4, 5π/4 and 7π/4 to double precision; with 0,
        ' JP_90, JP_Pi, jp_270 and jp_360 they bound, in that rising order, the eight ranges
        ' tested for Gisem below.
        Dim QuadTurn As Double = 0.7853981633974475       '0,7853981633974475
        Dim QuadTurn1 As Double = 2.3561944901923426     '2,3561944901923426
        Dim QuadTurn2 As Double = 3.9269908169872374     '3,9269908169872374
        Dim QuadTurn3 As Double = 5.497787143782133     '5,497787143782133

        ' RL is read once so the two threshold tests of each table path compare the same value.
        Dim RL As Double = RécupLat
        ' Val reads only the leading number and always takes a period as the decimal separator, so
        ' "12,5" gives 12 and non-numeric text gives 0, which makes every Report 0 while the H/V
        ' letters are still set.
        Dim distCadran As Double = Val(txtReport.Text)

        ' The two FlagCalculTableOk blocks test opposite values, so one call updates HTempo when
        ' the flag is False and TabTempo when it is True.
        If FlagCalculTableOk = False Then
            ' This test and the later "> 58" test are complementary, so each call takes one path;
            ' at or below 58 each row's two points come straight from columns 0 and 1.
            If (RL * JP_RDD <= 58) Then
                ' Rows 0 to 12 are fixed, so HTempo needs at least 13 rows, and 188 columns for
                ' the search path below, or the indexing throws.
                For p = 0 To 12
                    pta1x = HTempo(p, 0).x1
                    pta1y = HTempo(p, 0).y1
                    ' Every range test below reads Gisem, and it is read only after this call with
                    ' the point's coordinates, so the call must stay ahead of the tests.
                    Call MadamZo(pta1x, pta1y)

                    ' Plain distance from the origin, since the square of a real number is never
                    ' negative; x = 3, y = 4 gives 5, stored as "5.0000".
                    cotVert1 = Math.Sqrt(Math.Abs(pta1x ^ 2) + Math.Abs(pta1y ^ 2))
                    HTempo(p, 0).PtoC1 = Format(cotVert1, "#0.0000")

                    ' A value equal to a bound goes to the lower range, and each range starts just
                    ' above where the previous one ends, so one test matches when Gisem lies from
                    ' 0 to jp_360. Each branch multiplies distCadran by the tangent of the gap
                    ' between Gisem and the range bound that is not a QuadTurn constant.
                    If Gisem >= 0 And Gisem <= QuadTurn Then

                        ' With Gisem = 0.5 and distCadran = 10, Report = 10 × tan 0.5 ≈ 5.4630 and
                        ' the letter is H.
                        Report = distCadran * Math.Tan(Gisem)
                        HTempo(p, 0).HouV1 = "H"
                    End If

                    ' Here the gap is measured back from JP_90, so Report falls toward 0 as Gisem
                    ' nears JP_90, and the letter switches to V.
                    If Gisem > QuadTurn And Gisem <= JP_90 Then

                        Report = distCadran * Math.Tan(JP_90 - Gisem)
                        HTempo(p, 0).HouV1 = "V"
                    End If

                    If Gisem > JP_90 And Gisem <= QuadTurn1 Then

                        ' The product is preceded by a plus sign in ranges 1, 2, 4 and 7 and a
                        ' minus sign in ranges 3, 5, 6 and 8; H marks ranges 1, 4, 5 and 8, V
                        ' ranges 2, 3, 6 and 7.
                        Report = -(distCadran * Math.Tan(Gisem - JP_90))
                        HTempo(p, 0).HouV1 = "V"
                    End If


                    If Gisem > QuadTurn1 And Gisem <= JP_Pi Then

                        Report = (distCadran * Math.Tan(JP_Pi - Gisem))
                        HTempo(p, 0).HouV1 = "H"
                    End If


                    If Gisem > JP_Pi And Gisem <= QuadTurn2 Then

                        Report = -(distCadran * Math.Tan(Gisem - JP_Pi))
                        HTempo(p, 0).HouV1 = "H"
                    End If


                    If Gisem > QuadTurn2 And Gisem <= jp_270 Then

                        Report = -(distCadran * Math.Tan(jp_270 - Gisem))
                        HTempo(p, 0).HouV1 = "V"
                    End If

                    If Gisem > jp_270 And Gisem <= QuadTurn3 Then

                        ' The gap is measured forward from jp_270 with a plus sign, so just past
                        ' jp_270 Report is near 0 and grows toward QuadTurn3.
                        Report = (distCadran * Math.Tan(Gisem - jp_270))
                        HTempo(p, 0).HouV1 = "V"
                    End If


                    If Gisem > QuadTurn3 And Gisem <= jp_360 Then

                        Report = -(distCadran * Math.Tan(jp_360 - Gisem))
                        HTempo(p, 0).HouV1 = "H"
                    End If

                    ' Report is not declared in this method. If Gisem lies below 0 or above
                    ' jp_360, no branch assigns it, so the value from the previous point
                    ' is written again and HouV1 keeps its earlier letter.
                    HTempo(p, 0).Report1 = Format(Report, "#0.0000")

                    ' Gisem × JP_RDD = 37.75 gives Tx1 = 37, sc = Int(0.75 × 60) = 45 and
                    ' "37°45'"; minutes are truncated, not rounded, and Abs drops any sign.
                    If flagOptDegSex = True Then
                        Tx1 = Int(Math.Abs(Gisem * JP_RDD))
                        ' Val(Tx1) turns the whole degrees back into a number, so the subtraction
                        ' leaves only the fraction that becomes minutes.
                        sc = Int(((Math.Abs(Gisem * JP_RDD)) - Val(Tx1)) * 60)
                        ' The "00" format pads single digits, so 5 minutes show as "05" and the
                        ' text reads 37°05'.
                        Tx2 = Format(sc, "00")

                        HTempo(p, 0).Apos1 = Tx1 & "°" & Tx2 & "'"
                    End If

                    ' In decimal mode the angle is Gisem × JP_RG with two decimals, and unlike the
                    ' degree-minute text its sign is kept.
                    If flagOptDegSex = False Then
                        HTempo(p, 0).Apos1 = Format(Gisem * JP_RG, "#0.00")
                    End If




                    ' The row's second point is column 1's x2/y2 pair; it runs through the same
                    ' steps as the first, but its results go to the column-1 fields ending in 2.
                    pta1x = HTempo(p, 1).x2
                    pta1y = HTempo(p, 1).y2
                    Call MadamZo(pta1x, pta1y)

                    cotHor1 = Math.Sqrt(Math.Abs(pta1x ^ 2) + Math.Abs(pta1y ^ 2))
                    HTempo(p, 1).PtoC2 = Format(cotHor1, "#0.0000")

                    If Gisem >= 0 And Gisem <= QuadTurn Then

                        Report = distCadran * Math.Tan(Gisem)
                        HTempo(p, 1).HouV2 = "H"
                    End If

                    If Gisem > QuadTurn And Gisem <= JP_90 Then

                        Report = distCadran * Math.Tan(JP_90 - Gisem)
                        HTempo(p, 1).HouV2 = "V"
                    End If

                    If Gisem > JP_90 And Gisem <= QuadTurn1 Then

                        Report = -(distCadran * Math.Tan(Gisem - JP_90))
                        HTempo(p, 1).HouV2 = "V"
                    End If


                    If Gisem > QuadTurn1 And Gisem <= JP_Pi Then

                        Report = distCadran * Math.Tan(JP_Pi - Gisem)
                        HTempo(p, 1).HouV2 = "H"
                    End If


                    If Gisem > JP_Pi And Gisem <= QuadTurn2 Then

                        Report = -(distCadran * Math.Tan(Gisem - JP_Pi))
                        HTempo(p, 1).HouV2 = "H"
                    End If


                    If Gisem > QuadTurn2 And Gisem <= jp_270 Then

                        Report = -(distCadran * Math.Tan(jp_270 - Gisem))
                        HTempo(p, 1).HouV2 = "V"
                    End If

                    If Gisem > jp_270 And Gisem <= QuadTurn3 Then

                        Report = (distCadran * Math.Tan(Gisem - jp_270))
                        HTempo(p, 1).HouV2 = "V"
                    End If


                    If Gisem > QuadTurn3 And Gisem <= jp_360 Then

                        Report = -(distCadran * Math.Tan(jp_360 - Gisem))
                        HTempo(p, 1).HouV2 = "H"
                    End If

                    HTempo(p, 1).Report2 = Format(Report, "#0.0000")

                    ' Minutes use the same truncation as Apos1; 12.99 gives Int(0.99 × 60) = 59,
                    ' so 12°59'.
                    If flagOptDegSex = True Then


                        Tx1 = Int(Math.Abs(Gisem * JP_RDD))
                        sc = Int(((Math.Abs(Gisem * JP_RDD)) - Val(Tx1)) * 60)
                        Tx2 = Format(sc, "00")

                        HTempo(p, 1).Apos2 = Tx1 & "°" & Tx2 & "'"
                    End If

                    If flagOptDegSex = False Then
                        HTempo(p, 1).Apos2 = Format(Gisem * JP_RG, "#0.00")
                    End If
                Next
            End If

            '-------------------------------------------------------------------------------

            If (RL * JP_RDD > 58) Then
                ' Above 58 each row is searched for usable columns instead of using fixed ones. A
                ' column is usable when NH is not empty; VB compares Nothing and "" equal to
                ' vbNullString, so unset and empty NH are both skipped. A row with no usable
                ' column keeps its old fields.
                For p = 0 To 12
                    For q = 0 To 187
                        If HTempo(p, q).NH <> vbNullString Then
                            ' Copying NH gives column 0 the label of the point whose results it is
                            ' about to hold.
                            HTempo(p, 0).NH = HTempo(p, q).NH
                            ' Unlike the path at or below 58, both searches read x1 and y1; which
                            ' column is found, not an x2/y2 pair, decides the second point.
                            pta1x = HTempo(p, q).x1
                            pta1y = HTempo(p, q).y1
                            Call MadamZo(pta1x, pta1y)

                            cotVert1 = Math.Sqrt(Math.Abs(pta1x ^ 2) + Math.Abs(pta1y ^ 2))
                            ' Results go to column 0's fields whichever column q supplied the
                            ' point.
                            HTempo(p, 0).PtoC1 = Format(cotVert1, "#0.0000")

                            If Gisem >= 0 And Gisem <= QuadTurn Then

                                Report = distCadran * Math.Tan(Gisem)
                                HTempo(p, 0).HouV1 = "H"
                            End If

                            If Gisem > QuadTurn And Gisem <= JP_90 Then

                                Report = distCadran * Math.Tan(JP_90 - Gisem)
                                HTempo(p, 0).HouV1 = "V"
                            End If

                            If Gisem > JP_90 And Gisem <= QuadTurn1 Then

                                Report = -(distCadran * Math.Tan(Gisem - JP_90))
                                HTempo(p, 0).HouV1 = "V"
                            End If


                            If Gisem > QuadTurn1 And Gisem <= JP_Pi Then

                                Report = (distCadran * Math.Tan(JP_Pi - Gisem))
                                HTempo(p, 0).HouV1 = "H"
                            End If


                            If Gisem > JP_Pi And Gisem <= QuadTurn2 Then

                                Report = -(distCadran * Math.Tan(Gisem - JP_Pi))
                                HTempo(p, 0).HouV1 = "H"
                            End If


                            If Gisem > QuadTurn2 And Gisem <= jp_270 Then

                                Report = -(distCadran * Math.Tan(jp_270 - Gisem))
                                HTempo(p, 0).HouV1 = "V"
                            End If

                            If Gisem > jp_270 And Gisem <= QuadTurn3 Then

                                Report = (distCadran * Math.Tan(Gisem - jp_270))
                                HTempo(p, 0).HouV1 = "V"
                            End If


                            If Gisem > QuadTurn3 And Gisem <= jp_360 Then

                                Report = -(distCadran * Math.Tan(jp_360 - Gisem))
                                HTempo(p, 0).HouV1 = "H"
                            End If

                            HTempo(p, 0).Report1 = Format(Report, "#0.0000")

                            If flagOptDegSex = True Then
                                Tx1 = Int(Math.Abs(Gisem * JP_RDD))
                                sc = Int(((Math.Abs(Gisem * JP_RDD)) - Val(Tx1)) * 60)
                                Tx2 = Format(sc, "00")

                                HTempo(p, 0).Apos1 = Tx1 & "°" & Tx2 & "'"
                            End If

                            If flagOptDegSex = False Then
                                HTempo(p, 0).Apos1 = Format(Gisem * JP_RG, "#0.00")
                            End If
                            ' Exit For keeps the first usable column from the left; without it
                            ' later columns would overwrite column 0's fields and the last one
                            ' would win.
                            Exit For

                        End If

                    Next q

                    ' Counting down from 187 finds the last usable column. If only column 5 holds
                    ' NH, both searches stop there and the column-0 and column-1 results match.
                    ' The NH copy above only writes column 0, which this search reaches last, so
                    ' it cannot change the result.
                    For q = 187 To 0 Step -1
                        If HTempo(p, q).NH <> vbNullString Then
                            pta1x = HTempo(p, q).x1
                            pta1y = HTempo(p, q).y1
                            Call MadamZo(pta1x, pta1y)

                            cotHor1 = Math.Sqrt(Math.Abs(pta1x ^ 2) + Math.Abs(pta1y ^ 2))
                            ' As with column 0, the results land in column 1 no matter which
                            ' column q the point came from.
                            HTempo(p, 1).PtoC2 = Format(cotHor1, "#0.0000")

                            If Gisem >= 0 And Gisem <= QuadTurn Then

                                Report = distCadran * Math.Tan(Gisem)
                                HTempo(p, 1).HouV2 = "H"
                            End If

                            If Gisem > QuadTurn And Gisem <= JP_90 Then

                                Report = distCadran * Math.Tan(JP_90 - Gisem)
                                HTempo(p, 1).HouV2 = "V"
                            End If

                            If Gisem > JP_90 And Gisem <= QuadTurn1 Then

                                Report = -(distCadran * Math.Tan(Gisem - JP_90))
                                HTempo(p, 1).HouV2 = "V"
                            End If


                            If Gisem > QuadTurn1 And Gisem <= JP_Pi Then

                                Report = distCadran * Math.Tan(JP_Pi - Gisem)
                                HTempo(p, 1).HouV2 = "H"
                            End If


                            If Gisem > JP_Pi And Gisem <= QuadTurn2 Then

                                Report = -(distCadran * Math.Tan(Gisem - JP_Pi))
                                HTempo(p, 1).HouV2 = "H"
                            End If


                            If Gisem > QuadTurn2 And Gisem <= jp_270 Then

                                Report = -(distCadran * Math.Tan(jp_270 - Gisem))
                                HTempo(p, 1).HouV2 = "V"
                            End If

                            If Gisem > jp_270 And Gisem <= QuadTurn3 Then

                                Report = (distCadran * Math.Tan(Gisem - jp_270))
                                HTempo(p, 1).HouV2 = "V"
                            End If


                            If Gisem > QuadTurn3 And Gisem <= jp_360 Then

                                Report = -(distCadran * Math.Tan(jp_360 - Gisem))
                                HTempo(p, 1).HouV2 = "H"
                            End If

                            HTempo(p, 1).Report2 = Format(Report, "#0.0000")

                            If flagOptDegSex = True Then
                                Tx1 = Int(Math.Abs(Gisem * JP_RDD))
                                sc = Int(((Math.Abs(Gisem * JP_RDD)) - Val(Tx1)) * 60)
                                Tx2 = Format(sc, "00")

                                HTempo(p, 1).Apos2 = Tx1 & "°" & Tx2 & "'"
                            End If

                            If flagOptDegSex = False Then
                                HTempo(p, 1).Apos2 = Format(Gisem * JP_RG, "#0.00")
                            End If
                            ' Stopping at the first hit from the right makes the last usable
                            ' column supply PtoC2, Report2, HouV2 and Apos2.
                            Exit For
                        End If
                    Next q

                Next p

            End If
        End If

        '---------------------------------------------------------------------------------

        If FlagCalculTableOk = True Then

            If (RL * JP_RDD <= 58) Then
                ' Each TabTempo entry holds both points, x1/y1 and x2/y2, and both result sets are
                ' written back to the same entry; upTabTempo must not exceed the array's upper
                ' bound.
                For p = 0 To upTabTempo
                    pta1x = TabTempo(p).x1
                    pta1y = TabTempo(p).y1
                    Call MadamZo(pta1x, pta1y)

                    cotVert1 = Math.Sqrt(Math.Abs(pta1x ^ 2) + Math.Abs(pta1y ^ 2))
                    TabTempo(p).PtoC1 = Format(cotVert1, "#0.0000")

                    If Gisem >= 0 And Gisem <= QuadTurn Then

                        Report = distCadran * Math.Tan(Gisem)
                        TabTempo(p).HouV1 = "H"
                    End If

                    If Gisem > QuadTurn And Gisem <= JP_90 Then

                        Report = distCadran * Math.Tan(JP_90 - Gisem)
                        TabTempo(p).HouV1 = "V"
                    End If

                    If Gisem > JP_90 And Gisem <= QuadTurn1 Then

                        Report = -(distCadran * Math.Tan(Gisem - JP_90))
                        TabTempo(p).HouV1 = "V"
                    End If


                    If Gisem > QuadTurn1 And Gisem <= JP_Pi Then

                        Report = (distCadran * Math.Tan(JP_Pi - Gisem))
                        TabTempo(p).HouV1 = "H"
                    End If


                    If Gisem > JP_Pi And Gisem <= QuadTurn2 Then

                        Report = -(distCadran * Math.Tan(Gisem - JP_Pi))
                        TabTempo(p).HouV1 = "H"
                    End If


                    If Gisem > QuadTurn2 And Gisem <= jp_270 Then

                        Report = -(distCadran * Math.Tan(jp_270 - Gisem))
                        TabTempo(p).HouV1 = "V"
                    End If

                    If Gisem > jp_270 And Gisem <= QuadTurn3 Then

                        Report = (distCadran * Math.Tan(Gisem - jp_270))
                        TabTempo(p).HouV1 = "V"
                    End If


                    If Gisem > QuadTurn3 And Gisem <= jp_360 Then

                        Report = -(distCadran * Math.Tan(jp_360 - Gisem))
                        TabTempo(p).HouV1 = "H"
                    End If

                    TabTempo(p).Report1 = Format(Report, "#0.0000")

                    If flagOptDegSex = True Then
                        Tx1 = Int(Math.Abs(Gisem * JP_RDD))
                        sc = Int(((Math.Abs(Gisem * JP_RDD)) - Val(Tx1)) * 60)
                        Tx2 = Format(sc, "00")

                        TabTempo(p).Apos1 = Tx1 & "°" & Tx2 & "'"
                    End If

                    If flagOptDegSex = False Then
                        TabTempo(p).Apos1 = Format(Gisem * JP_RG, "#0.00")
                    End If

                    ' A first point at zero distance clears heure, but on this path that does not
                    ' stop the second point from being processed.
                    If cotVert1 = 0 Then
                        TabTempo(p).heure = Nothing
                    End If

                    ' The second point is processed even when the first one just cleared heure;
                    ' its results go to the fields ending in 2.
                    pta1x = TabTempo(p).x2
                    pta1y = TabTempo(p).y2
                    Call MadamZo(pta1x, pta1y)

                    cotHor1 = Math.Sqrt(Math.Abs(pta1x ^ 2) + Math.Abs(pta1y ^ 2))
                    TabTempo(p).PtoC2 = Format(cotHor1, "#0.0000")

                    If Gisem >= 0 And Gisem <= QuadTurn Then

                        Report = distCadran * Math.Tan(Gisem)
                        TabTempo(p).HouV2 = "H"
                    End If

                    If Gisem > QuadTurn And Gisem <= JP_90 Then

                        Report = distCadran * Math.Tan(JP_90 - Gisem)
                        TabTempo(p).HouV2 = "V"
                    End If

                    If Gisem > JP_90 And Gisem <= QuadTurn1 Then

                        Report = -(distCadran * Math.Tan(Gisem - JP_90))
                        TabTempo(p).HouV2 = "V"
                    End If


                    If Gisem > QuadTurn1 And Gisem <= JP_Pi Then

                        Report = distCadran * Math.Tan(JP_Pi - Gisem)
                        TabTempo(p).HouV2 = "H"
                    End If


                    If Gisem > JP_Pi And Gisem <= QuadTurn2 Then

                        Report = -(distCadran * Math.Tan(Gisem - JP_Pi))
                        TabTempo(p).HouV2 = "H"
                    End If


                    If Gisem > QuadTurn2 And Gisem <= jp_270 Then

                        Report = -(distCadran * Math.Tan(jp_270 - Gisem))
                        TabTempo(p).HouV2 = "V"
                    End If

                    If Gisem > jp_270 And Gisem <= QuadTurn3 Then

                        Report = (distCadran * Math.Tan(Gisem - jp_270))
                        TabTempo(p).HouV2 = "V"
                    End If


                    If Gisem > QuadTurn3 And Gisem <= jp_360 Then

                        Report = -(distCadran * Math.Tan(jp_360 - Gisem))
                        TabTempo(p).HouV2 = "H"
                    End If

                    TabTempo(p).Report2 = Format(Report, "#0.0000")

                    If flagOptDegSex = True Then


                        Tx1 = Int(Math.Abs(Gisem * JP_RDD))
                        sc = Int(((Math.Abs(Gisem * JP_RDD)) - Val(Tx1)) * 60)
                        Tx2 = Format(sc, "00")

                        TabTempo(p).Apos2 = Tx1 & "°" & Tx2 & "'"
                    End If

                    If flagOptDegSex = False Then
                        TabTempo(p).Apos2 = Format(Gisem * JP_RG, "#0.00")
                    End If

                    ' Either point at zero distance is enough to blank heure for the whole entry.
                    If cotHor1 = 0 Then
                        TabTempo(p).heure = Nothing
                    End If

                Next
            End If


            '-------------------------------------------


            If (RL * JP_RDD > 58) Then
                For p = 0 To upTabTempo
                    For q = 0 To 187
                        ' The test reads the entry's heure and never uses q, so the body runs at
                        ' most once per entry, on the first pass, and Exit For then leaves; an
                        ' entry whose heure is empty keeps all its old fields.
                        If TabTempo(p).heure <> vbNullString Then
                            TabTempo(p).heure = TabTempo(p).heure
                            pta1x = TabTempo(p).x1
                            pta1y = TabTempo(p).y1
                            Call MadamZo(pta1x, pta1y)

                            cotVert1 = Math.Sqrt(Math.Abs(pta1x ^ 2) + Math.Abs(pta1y ^ 2))
                            TabTempo(p).PtoC1 = Format(cotVert1, "#0.0000")

                            If Gisem >= 0 And Gisem <= QuadTurn Then

                                Report = distCadran * Math.Tan(Gisem)
                                TabTempo(p).HouV1 = "H"
                            End If

                            If Gisem > QuadTurn And Gisem <= JP_90 Then

                                Report = distCadran * Math.Tan(JP_90 - Gisem)
                                TabTempo(p).HouV1 = "V"
                            End If

                            If Gisem > JP_90 And Gisem <= QuadTurn1 Then

                                Report = -(distCadran * Math.Tan(Gisem - JP_90))
                                TabTempo(p).HouV1 = "V"
                            End If


                            If Gisem > QuadTurn1 And Gisem <= JP_Pi Then

                                Report = (distCadran * Math.Tan(JP_Pi - Gisem))
                                TabTempo(p).HouV1 = "H"
                            End If


                            If Gisem > JP_Pi And Gisem <= QuadTurn2 Then

                                Report = -(distCadran * Math.Tan(Gisem - JP_Pi))
                                TabTempo(p).HouV1 = "H"
                            End If


                            If Gisem > QuadTurn2 And Gisem <= jp_270 Then

                                Report = -(distCadran * Math.Tan(jp_270 - Gisem))
                                TabTempo(p).HouV1 = "V"
                            End If

                            If Gisem > jp_270 And Gisem <= QuadTurn3 Then

                                Report = (distCadran * Math.Tan(Gisem - jp_270))
                                TabTempo(p).HouV1 = "V"
                            End If


                            If Gisem > QuadTurn3 And Gisem <= jp_360 Then

                                Report = -(distCadran * Math.Tan(jp_360 - Gisem))
                                TabTempo(p).HouV1 = "H"
                            End If

                            TabTempo(p).Report1 = Format(Report, "#0.0000")

                            If flagOptDegSex = True Then
                                Tx1 = Int(Math.Abs(Gisem * JP_RDD))
                                sc = Int(((Math.Abs(Gisem * JP_RDD)) - Val(Tx1)) * 60)
                                Tx2 = Format(sc, "00")

                                TabTempo(p).Apos1 = Tx1 & "°" & Tx2 & "'"
                            End If

                            If flagOptDegSex = False Then
                                TabTempo(p).Apos1 = Format(Gisem * JP_RG, "#0.00")
                            End If

                            ' Order matters here: the loop that follows tests the same heure, so
                            ' an entry whose first point is at zero distance gets no second-point
                            ' results and keeps its old PtoC2, Report2, HouV2 and Apos2.
                            If cotVert1 = 0 Then
                                TabTempo(p).heure = Nothing
                            End If

                            Exit For

                        End If

                    Next q

                    ' Despite the downward count the test again ignores q, so this is a single
                    ' check of heure, and unlike the HTempo search it reads the x2/y2 pair.
                    For q = 187 To 0 Step -1
                        If TabTempo(p).heure <> vbNullString Then
                            pta1x = TabTempo(p).x2
                            pta1y = TabTempo(p).y2
                            Call MadamZo(pta1x, pta1y)

                            cotHor1 = Math.Sqrt(Math.Abs(pta1x ^ 2) + Math.Abs(pta1y ^ 2))
                            TabTempo(p).PtoC2 = Format(cotHor1, "#0.0000")

                            If Gisem >= 0 And Gisem <= QuadTurn Then

                                Report = distCadran * Math.Tan(Gisem)
                                TabTempo(p).HouV2 = "H"
                            End If

                            If Gisem > QuadTurn And Gisem <= JP_90 Then

                                Report = distCadran * Math.Tan(JP_90 - Gisem)
                                TabTempo(p).HouV2 = "V"
                            End If

                            If Gisem > JP_90 And Gisem <= QuadTurn1 Then

                                Report = -(distCadran * Math.Tan(Gisem - JP_90))
                                TabTempo(p).HouV2 = "V"
                            End If


                            If Gisem > QuadTurn1 And Gisem <= JP_Pi Then

                                Report = distCadran * Math.Tan(JP_Pi - Gisem)
                                TabTempo(p).HouV2 = "H"
                            End If


                            If Gisem > JP_Pi And Gisem <= QuadTurn2 Then

                                Report = -(distCadran * Math.Tan(Gisem - JP_Pi))
                                TabTempo(p).HouV2 = "H"
                            End If


                            If Gisem > QuadTurn2 And Gisem <= jp_270 Then

                                Report = -(distCadran * Math.Tan(jp_270 - Gisem))
                                TabTempo(p).HouV2 = "V"
                            End If

                            If Gisem > jp_270 And Gisem <= QuadTurn3 Then

                                Report = (distCadran * Math.Tan(Gisem - jp_270))
                                TabTempo(p).HouV2 = "V"
                            End If


                            If Gisem > QuadTurn3 And Gisem <= jp_360 Then

                                Report = -(distCadran * Math.Tan(jp_360 - Gisem))
                                TabTempo(p).HouV2 = "H"
                            End If

                            TabTempo(p).Report2 = Format(Report, "#0.0000")

                            If flagOptDegSex = True Then
                                Tx1 = Int(Math.Abs(Gisem * JP_RDD))
                                sc = Int(((Math.Abs(Gisem * JP_RDD)) - Val(Tx1)) * 60)
                                Tx2 = Format(sc, "00")

                                TabTempo(p).Apos2 = Tx1 & "°" & Tx2 & "'"
                            End If

                            If flagOptDegSex = False Then
                                TabTempo(p).Apos2 = Format(Gisem * JP_RG, "#0.00")
                            End If

                            ' Nothing later in this method reads heure, so this clearing only
                            ' blanks the field for whatever uses the table afterwards.
                            If cotHor1 = 0 Then
                                TabTempo(p).heure = Nothing
                            End If

                            Exit For
                        End If
                    Next q

                Next p
            End If
        End If
    End Sub
End Class
