' Builds HeureXY, one segment (x1,y1)-(x2,y2) plus a label point (x3,y3) for each of the 14 lines
' i, from the seven samples DrHor(i,1..7), where a sample with H = 0 counts as absent. The style
' option buttons choose the branches that run. The Tronqué and Maxi styles first push sample 7
' (and, for Maxi, sample 1) radially away from XcentreINAC/YcentreINAC, writing the result back
' into DrHor. Each branch then makes two passes: the first takes the outermost and innermost
' present samples, extends or clips the segment to the frame edges and records in LMax which ends
' were absent; the second uses LMax to rebuild those ends.
Imports System.Math

Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    Private Sub SUDNORDFiltreLimitesDroitesHORAIRES()
        Dim iA As Integer
        Dim i As Integer
        Dim iD As Double
        Dim DEP As Single
        Dim espace As Double
        ' espace is 1% of the mean of LargeurTable and HauteurTable and scales every label offset
        ' below; for example, 20 by 30 gives 0.25.
        espace = 0.01 * ((LargeurTable + HauteurTable) / 2)
        upHeureXY = 13
        ' ReDim without Preserve discards the previous HeureXY, so each of the 14 entries (0 to
        ' 13) starts with LMax = 0, which the scans treat as "no end absent yet".
        ReDim HeureXY(upHeureXY)
        If optStyleTronqué.Checked Or optStyleMaxi.Checked Then
            ' iD is the radial stretch factor applied to the outermost sample of every line.
            iD = CNo / StyleDroitinac
            For i = 0 To upHeureXY
                ' X + (X − Xc)·iD − (X − Xc) reduces to Xc + (X − Xc)·iD, sliding the point along
                ' its ray from the centre; with Xc 0, X 2 and iD 1.5 the result is 3. DrHor is
                ' changed in place, so a second call stretches the point again.
                DrHor(i, 7).X = DrHor(i, 7).X + (DrHor(i, 7).X - XcentreINAC) * iD - (DrHor(i, 7).X - XcentreINAC)
                DrHor(i, 7).Y = DrHor(i, 7).Y + (DrHor(i, 7).Y - YcentreINAC) * iD - (DrHor(i, 7).Y - YcentreINAC)
            Next i
        End If
        If optStyleDroit.Checked Then
            For i = 0 To upHeureXY
                ' Scans from sample 7 inward: every absent sample met before the first present one
                ' sets LMax to 1, and x1, y1 and P come from the outermost present sample. If all
                ' seven samples are absent, x1 and y1 keep their defaults.
                For iA = 7 To 1 Step -1
                    If DrHor(i, iA).H = 0 Then HeureXY(i).LMax = 1
                    If DrHor(i, iA).H <> 0 Then
                        HeureXY(i).Heure = DrHor(i, iA).H
                        HeureXY(i).P = DrHor(i, iA).p
                        HeureXY(i).x1 = DrHor(i, iA).X
                        HeureXY(i).y1 = DrHor(i, iA).Y
                        Exit For
                    End If
                Next iA
                For iA = 1 To 7
                    If DrHor(i, iA).H = 0 And HeureXY(i).LMax = 0 Then HeureXY(i).LMax = 2
                    If DrHor(i, iA).H = 0 And HeureXY(i).LMax = 1 Then HeureXY(i).LMax = 3
                    If DrHor(i, iA).H <> 0 Then
                        HeureXY(i).Heure = DrHor(i, iA).H
                        ' Angle keeps the outer sample's P before P is replaced by the inner
                        ' sample's value, so the label offset follows the outer direction. Angle
                        ' is a form field and keeps this value after the call.
                        Angle = HeureXY(i).P
                        HeureXY(i).P = DrHor(i, iA).p
                        HeureXY(i).x2 = DrHor(i, iA).X
                        HeureXY(i).y2 = DrHor(i, iA).Y
                        HeureXY(i).x3 = DrHor(i, iA).X + espace * 1.4 * Sin(Angle)
                        HeureXY(i).y3 = DrHor(i, iA).Y - espace * Cos(Angle)
                        ' When sample 1 is absent, the segment runs from (x1,y1) along P down to y
                        ' = 0 using x2 = x1 + y1·tan(P); with x1 5, y1 4 and P 45° this gives x2 =
                        ' 9. The label then sits 2·espace beyond DssTB(3).y1.
                        If iA > 1 Then
                            HeureXY(i).Heure = DrHor(i, iA).H
                            HeureXY(i).x2 = HeureXY(i).x1 + HeureXY(i).y1 * Tan(HeureXY(i).P)
                            HeureXY(i).y2 = 0
                            HeureXY(i).x3 = HeureXY(i).x2
                            HeureXY(i).y3 = DssTB(3).y1 + espace * 2
                        End If
                        ' An end past LargeurTable is moved onto x = LargeurCadre through the same
                        ' line relation, y = y1 − (x − x1)/tan(P). LMax drops from 3 to 1 because
                        ' the inner end is now settled, and only the outer end still needs
                        ' rebuilding.
                        If HeureXY(i).x2 > LargeurTable Then
                            HeureXY(i).x2 = LargeurCadre
                            HeureXY(i).y2 = HeureXY(i).y1 - (LargeurCadre - HeureXY(i).x1) / Tan(HeureXY(i).P)
                            HeureXY(i).x3 = DssTB(2).x1 - 0.011
                            HeureXY(i).y3 = HeureXY(i).y2
                            If HeureXY(i).LMax = 3 Then HeureXY(i).LMax = 1
                        End If
                        If HeureXY(i).x2 < 0 Then
                            HeureXY(i).x2 = 0
                            ' Tan(PI/2 − P) equals 1/Tan(P), so this is the same line relation
                            ' taken at x = 0; with x1 2, y1 3 and P 45° it gives y2 = 5.
                            HeureXY(i).y2 = HeureXY(i).y1 + HeureXY(i).x1 * Tan(PI / 2 - HeureXY(i).P)
                            HeureXY(i).x3 = DssTB(0).x1 + 0.015
                            HeureXY(i).y3 = HeureXY(i).y2
                            If HeureXY(i).LMax = 3 Then HeureXY(i).LMax = 1
                        End If
                        ' Stops at the innermost present sample, so samples farther out are
                        ' ignored here.
                        Exit For
                    End If
                Next iA
            Next i
            For i = 0 To upHeureXY
                ' When latitude is below this tiny threshold, the entry whose Heure is "18"
                ' becomes a horizontal segment at YSdC that reuses the x-span of entry i − 1. Exit
                ' For then ends the whole pass, so later entries keep their first-pass values and
                ' their LMax.
                If Abs(Latitude) < 0.000004848 Then
                    If HeureXY(i).Heure = "18" Then
                        HeureXY(i).x1 = HeureXY(i - 1).x1
                        HeureXY(i).y1 = YSdC
                        HeureXY(i).x2 = HeureXY(i - 1).x2
                        HeureXY(i).y2 = YSdC
                        HeureXY(i).x3 = HeureXY(i).x2
                        HeureXY(i).y3 = YSdC + espace * 3.2
                        Exit For
                    End If
                End If
                ' Outer end absent: x1 is found by running from (x2,y2) along P to y = YSdC. LMax
                ' is reset so the later tests in this iteration are skipped.
                If HeureXY(i).LMax = 1 Then
                    HeureXY(i).x1 = HeureXY(i).x2 - (YSdC - HeureXY(i).y2) * Tan(HeureXY(i).P)
                    HeureXY(i).y1 = YSdC
                    HeureXY(i).LMax = 0
                End If
                ' Inner end absent: this replaces the y = 0 end from the first pass with the side
                ' edge the segment heads toward, x = 0 when it runs leftward and LargeurCadre when
                ' it runs rightward. When x1 equals x2, neither test matches and the y = 0 end
                ' stays.
                If HeureXY(i).LMax = 2 Then
                    If HeureXY(i).x1 > HeureXY(i).x2 Then
                        HeureXY(i).x2 = 0
                        HeureXY(i).y2 = HeureXY(i).y1 + HeureXY(i).x1 / Tan(HeureXY(i).P)
                        HeureXY(i).x3 = DssTB(0).x1 + 0.015
                        HeureXY(i).y3 = HeureXY(i).y2
                    End If
                    If HeureXY(i).x1 < HeureXY(i).x2 Then
                        HeureXY(i).x2 = LargeurCadre
                        HeureXY(i).y2 = HeureXY(i).y1 - (LargeurCadre - HeureXY(i).x1) / Tan(HeureXY(i).P)
                        HeureXY(i).x3 = DssTB(2).x1 - 0.011
                        HeureXY(i).y3 = HeureXY(i).y2
                    End If
                End If
                ' Both ends absent and no side clip happened, so y2 is still 0 from the iA > 1
                ' step; the DEP formulas rely on that and leave y2 out. The outer end moves to the
                ' side edge only when the crossing height DEP is below HauteurCadre. Otherwise x1
                ' and y1 keep their first-pass values.
                If HeureXY(i).LMax = 3 Then
                    If HeureXY(i).x1 < HeureXY(i).x2 Then
                        DEP = HeureXY(i).y2 + HeureXY(i).x2 / Tan(HeureXY(i).P)
                        If DEP < HauteurCadre Then
                            HeureXY(i).x1 = 0
                            HeureXY(i).y1 = HeureXY(i).y2 + HeureXY(i).x2 / Tan(HeureXY(i).P)
                        End If
                    End If
                    If HeureXY(i).x2 < HeureXY(i).x1 Then
                        ' DEP is the height at x = LargeurCadre, measured from y2 = 0.
                        DEP = -((LargeurCadre - HeureXY(i).x2) / Tan(HeureXY(i).P))
                        If DEP < HauteurCadre Then
                            HeureXY(i).x1 = LargeurCadre
                            HeureXY(i).y1 = -((LargeurCadre - HeureXY(i).x2) / Tan(HeureXY(i).P))
                        End If
                    End If
                End If
            Next i
        End If
        ' The first pass here is the same as the Droit style's. The second pass differs in two
        ' ways: it rebuilds the outer end at yBy, not YSdC, and it clips LMax 3 segments to the
        ' top edge instead of leaving them.
        If optStyleTronqué.Checked Then
            For i = 0 To upHeureXY
                For iA = 7 To 1 Step -1
                    If DrHor(i, iA).H = 0 Then HeureXY(i).LMax = 1
                    If DrHor(i, iA).H <> 0 Then
                        HeureXY(i).Heure = DrHor(i, iA).H
                        HeureXY(i).P = DrHor(i, iA).p
                        HeureXY(i).x1 = DrHor(i, iA).X
                        HeureXY(i).y1 = DrHor(i, iA).Y
                        Exit For
                    End If
                Next iA
                For iA = 1 To 7
                    If DrHor(i, iA).H = 0 And HeureXY(i).LMax = 0 Then HeureXY(i).LMax = 2
                    If DrHor(i, iA).H = 0 And HeureXY(i).LMax = 1 Then HeureXY(i).LMax = 3
                    If DrHor(i, iA).H <> 0 Then
                        HeureXY(i).Heure = DrHor(i, iA).H
                        Angle = HeureXY(i).P
                        HeureXY(i).P = DrHor(i, iA).p
                        HeureXY(i).x2 = DrHor(i, iA).X
                        HeureXY(i).y2 = DrHor(i, iA).Y
                        HeureXY(i).x3 = DrHor(i, iA).X + espace * 1.4 * Sin(Angle)
                        HeureXY(i).y3 = DrHor(i, iA).Y - espace * Cos(Angle)
                        If iA > 1 Then
                            HeureXY(i).Heure = DrHor(i, iA).H
                            HeureXY(i).x2 = HeureXY(i).x1 + HeureXY(i).y1 * Tan(HeureXY(i).P)
                            HeureXY(i).y2 = 0
                            HeureXY(i).x3 = HeureXY(i).x2
                            HeureXY(i).y3 = DssTB(3).y1 + espace * 2
                        End If
                        If HeureXY(i).x2 > LargeurTable Then
                            HeureXY(i).x2 = LargeurCadre
                            HeureXY(i).y2 = HeureXY(i).y1 - (LargeurCadre - HeureXY(i).x1) / Tan(HeureXY(i).P)
                            HeureXY(i).x3 = DssTB(2).x1 - 0.011
                            HeureXY(i).y3 = HeureXY(i).y2
                            If HeureXY(i).LMax = 3 Then HeureXY(i).LMax = 1
                        End If
                        If HeureXY(i).x2 < 0 Then
                            HeureXY(i).x2 = 0
                            HeureXY(i).y2 = HeureXY(i).y1 + HeureXY(i).x1 * Tan(PI / 2 - HeureXY(i).P)
                            HeureXY(i).x3 = DssTB(0).x1 + 0.015
                            HeureXY(i).y3 = HeureXY(i).y2
                            If HeureXY(i).LMax = 3 Then HeureXY(i).LMax = 1
                        End If
                        Exit For
                    End If
                Next iA
            Next
            For i = 0 To upHeureXY
                If Abs(Latitude) < 0.000004848 Then
                    If HeureXY(i).Heure = "18" Then
                        HeureXY(i).x1 = HeureXY(i - 1).x1
                        HeureXY(i).y1 = YSdC
                        HeureXY(i).x2 = HeureXY(i - 1).x2
                        HeureXY(i).y2 = YSdC
                        HeureXY(i).x3 = HeureXY(i).x2
                        HeureXY(i).y3 = YSdC + espace * 3.2
                        Exit For
                    End If
                End If
                If HeureXY(i).LMax = 1 Then
                    ' With tan(P) = 1, x2 3, y2 1 and yBy 5, this gives x1 = −1.
                    HeureXY(i).x1 = HeureXY(i).x2 - (yBy - HeureXY(i).y2) * Tan(HeureXY(i).P)
                    HeureXY(i).y1 = yBy
                    HeureXY(i).LMax = 0
                End If
                If HeureXY(i).LMax = 2 Then
                    If HeureXY(i).x1 > HeureXY(i).x2 Then
                        HeureXY(i).x2 = 0
                        HeureXY(i).y2 = HeureXY(i).y1 + HeureXY(i).x1 / Tan(HeureXY(i).P)
                        HeureXY(i).x3 = DssTB(0).x1 + 0.015
                        HeureXY(i).y3 = HeureXY(i).y2
                    End If
                    If HeureXY(i).x1 < HeureXY(i).x2 Then
                        HeureXY(i).x2 = LargeurCadre
                        HeureXY(i).y2 = HeureXY(i).y1 - (LargeurCadre - HeureXY(i).x1) / Tan(HeureXY(i).P)
                        HeureXY(i).x3 = DssTB(2).x1 - 0.011
                        HeureXY(i).y3 = HeureXY(i).y2
                    End If
                End If
                If HeureXY(i).LMax = 3 Then
                    If HeureXY(i).x1 < HeureXY(i).x2 Then
                        DEP = HeureXY(i).y2 + HeureXY(i).x2 / Tan(HeureXY(i).P)
                        ' Uses <= here, unlike the Droit style's <, so a crossing exactly at
                        ' HauteurCadre lands on the side edge.
                        If DEP <= HauteurCadre Then
                            HeureXY(i).x1 = 0
                            HeureXY(i).y1 = HeureXY(i).y2 + HeureXY(i).x2 / Tan(HeureXY(i).P)
                        End If
                        ' The crossing lies above the frame, so the end is clipped to y =
                        ' HauteurCadre with x1 = x2 − (HauteurCadre − y2)·tan(P). With x2 10, y2
                        ' 0, P 45° and HauteurCadre 8, DEP is 10, so the end becomes (2, 8).
                        If DEP > HauteurCadre Then
                            HeureXY(i).x1 = HeureXY(i).x2 - (HauteurCadre - HeureXY(i).y2) * Tan(HeureXY(i).P)
                            HeureXY(i).y1 = HauteurCadre
                        End If
                    End If
                    If HeureXY(i).x2 < HeureXY(i).x1 Then
                        DEP = -((LargeurCadre - HeureXY(i).x2) / Tan(HeureXY(i).P))
                        If DEP <= HauteurCadre Then
                            HeureXY(i).x1 = LargeurCadre
                            HeureXY(i).y1 = -((LargeurCadre - HeureXY(i).x2) / Tan(HeureXY(i).P))
                        End If
                        ' Mirror of the top clip for a segment running rightward.
                        If DEP > HauteurCadre Then
                            HeureXY(i).x1 = HeureXY(i).x2 - (HauteurCadre - HeureXY(i).y2) * Tan(HeureXY(i).P)
                            HeureXY(i).y1 = HauteurCadre
                        End If
                    End If
                End If
            Next i
        End If
        If optStyleMaxi.Checked Then
            ' Maxi also stretches sample 1 by CSu/StyleDroitinac about the same centre. Sample 7
            ' was already stretched at the top of the method, so both ends of the line move before
            ' the passes.
            iD = CSu / StyleDroitinac
            For i = 0 To upHeureXY
                DrHor(i, 1).X = DrHor(i, 1).X + (DrHor(i, 1).X - XcentreINAC) * iD - (DrHor(i, 1).X - XcentreINAC)
                DrHor(i, 1).Y = DrHor(i, 1).Y + (DrHor(i, 1).Y - YcentreINAC) * iD - (DrHor(i, 1).Y - YcentreINAC)
            Next i
            ' The first pass is identical to the Tronqué style's, now run on the stretched
            ' samples.
            For i = 0 To upHeureXY
                For iA = 7 To 1 Step -1
                    If DrHor(i, iA).H = 0 Then HeureXY(i).LMax = 1
                    If DrHor(i, iA).H <> 0 Then
                        HeureXY(i).Heure = DrHor(i, iA).H
                        HeureXY(i).P = DrHor(i, iA).p
                        HeureXY(i).x1 = DrHor(i, iA).X
                        HeureXY(i).y1 = DrHor(i, iA).Y
                        Exit For
                    End If
                Next iA
                For iA = 1 To 7
                    If DrHor(i, iA).H = 0 And HeureXY(i).LMax = 0 Then HeureXY(i).LMax = 2
                    If DrHor(i, iA).H = 0 And HeureXY(i).LMax = 1 Then HeureXY(i).LMax = 3
                    If DrHor(i, iA).H <> 0 Then
                        HeureXY(i).Heure = DrHor(i, iA).H
                        Angle = HeureXY(i).P
                        HeureXY(i).P = DrHor(i, iA).p
                        HeureXY(i).x2 = DrHor(i, iA).X
                        HeureXY(i).y2 = DrHor(i, iA).Y
                        HeureXY(i).x3 = DrHor(i, iA).X + espace * 1.4 * Sin(Angle)
                        HeureXY(i).y3 = DrHor(i, iA).Y - espace * Cos(Angle)
                        If iA > 1 Then
                            HeureXY(i).Heure = DrHor(i, iA).H
                            HeureXY(i).x2 = HeureXY(i).x1 + HeureXY(i).y1 * Tan(HeureXY(i).P)
                            HeureXY(i).y2 = 0
                            HeureXY(i).x3 = HeureXY(i).x2
                            HeureXY(i).y3 = DssTB(3).y1 + espace * 2
                        End If
                        If HeureXY(i).x2 > LargeurTable Then
                            HeureXY(i).x2 = LargeurCadre
                            HeureXY(i).y2 = HeureXY(i).y1 - (LargeurCadre - HeureXY(i).x1) / Tan(HeureXY(i).P)
                            HeureXY(i).x3 = DssTB(2).x1 - 0.011
                            HeureXY(i).y3 = HeureXY(i).y2
                            If HeureXY(i).LMax = 3 Then HeureXY(i).LMax = 1
                        End If
                        If HeureXY(i).x2 < 0 Then
                            HeureXY(i).x2 = 0
                            HeureXY(i).y2 = HeureXY(i).y1 + HeureXY(i).x1 * Tan(PI / 2 - HeureXY(i).P)
                            HeureXY(i).x3 = DssTB(0).x1 + 0.015
                            HeureXY(i).y3 = HeureXY(i).y2
                            If HeureXY(i).LMax = 3 Then HeureXY(i).LMax = 1
                        End If
                        Exit For
                    End If
                Next iA
            Next i

            ' The second pass is identical to the Tronqué style's, including the yBy target and
            ' the top-edge clip.
            For i = 0 To upHeureXY
                If Abs(Latitude) < 0.000004848 Then
                    If HeureXY(i).Heure = "18" Then
                        HeureXY(i).x1 = HeureXY(i - 1).x1
                        HeureXY(i).y1 = YSdC
                        HeureXY(i).x2 = HeureXY(i - 1).x2
                        HeureXY(i).y2 = YSdC
                        HeureXY(i).x3 = HeureXY(i).x2
                        HeureXY(i).y3 = YSdC + espace * 3.2
                        Exit For
                    End If
                End If
                If HeureXY(i).LMax = 1 Then
                    HeureXY(i).x1 = HeureXY(i).x2 - (yBy - HeureXY(i).y2) * Tan(HeureXY(i).P)
                    HeureXY(i).y1 = yBy
                    HeureXY(i).LMax = 0
                End If
                If HeureXY(i).LMax = 2 Then
                    If HeureXY(i).x1 > HeureXY(i).x2 Then
                        HeureXY(i).x2 = 0
                        HeureXY(i).y2 = HeureXY(i).y1 + HeureXY(i).x1 / Tan(HeureXY(i).P)
                        HeureXY(i).x3 = DssTB(0).x1 + 0.015
                        HeureXY(i).y3 = HeureXY(i).y2
                    End If
                    If HeureXY(i).x1 < HeureXY(i).x2 Then
                        HeureXY(i).x2 = LargeurCadre
                        HeureXY(i).y2 = HeureXY(i).y1 - (LargeurCadre - HeureXY(i).x1) / Tan(HeureXY(i).P)
                        HeureXY(i).x3 = DssTB(2).x1 - 0.011
                        HeureXY(i).y3 = HeureXY(i).y2
                    End If
                End If
                If HeureXY(i).LMax = 3 Then
                    If HeureXY(i).x1 < HeureXY(i).x2 Then
                        DEP = HeureXY(i).y2 + HeureXY(i).x2 / Tan(HeureXY(i).P)
                        If DEP <= HauteurCadre Then
                            HeureXY(i).x1 = 0
                            HeureXY(i).y1 = HeureXY(i).y2 + HeureXY(i).x2 / Tan(HeureXY(i).P)
                        End If
                        If DEP > HauteurCadre Then
                            HeureXY(i).x1 = HeureXY(i).x2 - (HauteurCadre - HeureXY(i).y2) * Tan(HeureXY(i).P)
                            HeureXY(i).y1 = HauteurCadre
                        End If
                    End If
                    If HeureXY(i).x2 < HeureXY(i).x1 Then
                        DEP = -((LargeurCadre - HeureXY(i).x2) / Tan(HeureXY(i).P))
                        If DEP <= HauteurCadre Then
                            HeureXY(i).x1 = LargeurCadre
                            HeureXY(i).y1 = -((LargeurCadre - HeureXY(i).x2) / Tan(HeureXY(i).P))
                        End If
                        If DEP > HauteurCadre Then
                            HeureXY(i).x1 = HeureXY(i).x2 - (HauteurCadre - HeureXY(i).y2) * Tan(HeureXY(i).P)
                            HeureXY(i).y1 = HauteurCadre
                        End If
                    End If
                End If
            Next
        End If

        ' Set after whichever style branches ran, including when none did.
        flagDéclinaisonFait = True
    End Sub
End Class
