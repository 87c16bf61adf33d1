' Converts polar entries into frame coordinates around (XcentreINAC, YcentreINAC): the angle comes
' from HLeg and the distance from EqTpHL. It builds two point series, lgEA from entries 1 to 48
' and LgHP from entries 48 to 96, plus a marker for each entry whose date starts with "01". It
' then finds the bounding box of the points that stayed inside the frame.
' SUDFiltreHeuresLégalesSUDOUEST fills the arrays, calls SUDFiltreLimiteDesPointsHeureLégale for
' the box, sets flagHeuresLégalesFait and empties HLeg, so HLeg must be refilled before another
' run. TrimDROITEHORAIRE separately clips the hour segments in HeureXY in place, choosing its
' rules from the hemisphere and orientation flags.
Partial Public Class FrmCentreInaccessible

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads HLeg(1..96) and EqTpHL(1..96) and rewrites lgEA, LgHP, DCHleg, DCHlegEA, DCHlegHP and
    ''' the XHL/YHL box fields. The marker loops at the end read indices 1 to 6 of DCHlegEA and
    ''' DCHlegHP, so each half of the data needs at least six dates starting with "01". Otherwise
    ''' those loops run past the trimmed arrays.
    ''' </summary>
    Private Sub SUDFiltreHeuresLégalesSUDOUEST()

        'Dimensionnement  et calcul DES POINTS des heures légales
        Dim iA As Integer
        Dim Eq As String
        Dim iEq As Integer    'Index des heures saisonnières
        Dim iC As Integer     'Index des changements d'heure
        Dim elongation As Single

        'Dimensionnement des tableaux des changements d'heure leg et legEA
        upDCHLeg = 12
        ' DCHleg is scratch space for the labels: both loops write it from index 1, so the second
        ' loop overwrites the labels of the first.
        ReDim DCHleg(upDCHLeg)
        ' iC counts matched dates; starting at 1 means iC - 1 is the number of matches once the
        ' loop ends.
        iC = 1

        'Dimensionnement du  tableau des longitudes
        upLgEA = 48
        ' Index 0 of lgEA is never written and keeps its default value, which the limit pass then
        ' skips.
        ReDim lgEA(upLgEA)

        'Dimensionnement du  tableau  des changements d'heure légale
        upDCHLegEA = 6
        ' Six slots are reserved; the ReDim Preserve after the loop trims to the count found, and
        ' a seventh match would index past this array.
        ReDim DCHlegEA(upDCHLegEA)

        For iEq = 1 To 48
            Eq = EqTpHL(iEq).EqDate
            ' Only the first two characters of EqDate are compared, so any date beginning with
            ' "01" counts as a change date.
            Eq = Mid(EqTpHL(iEq).EqDate, 1, 2)
            If Eq = "01" Then

                ' The label is chosen by entry index; a matching entry whose index is not listed
                ' leaves DCHleg(iC).D with whatever it held before.
                If iEq = 7 Then DCHleg(iC).D = "  1 / 01"
                If iEq = 18 Then DCHleg(iC).D = "  1 / 02"
                If iEq = 23 Then DCHleg(iC).D = "  1 / 03"
                If iEq = 32 Then DCHleg(iC).D = "  1 / 04"
                If iEq = 39 Then DCHleg(iC).D = "  1 / 05"
                If iEq = 43 Then DCHleg(iC).D = "  1 / 06"

                ' The marker keeps the entry's angle P and distance S (stored in field i) so its
                ' position can be computed later, once the marker size r is known.
                DCHlegEA(iC).D = DCHleg(iC).D
                DCHlegEA(iC).mp = HLeg(iEq).mp
                DCHlegEA(iC).P = HLeg(iEq).P
                DCHlegEA(iC).i = EqTpHL(iEq).S

                iC = iC + 1
            End If

            ' Angle is not declared in this routine, so it is shared state and keeps the last
            ' angle after the routine ends.
            Angle = HLeg(iEq).P 'Angle en radians en sens trigo
            elongation = EqTpHL(iEq).S
            ' X = Xc - S·sin P and Y = Yc + S·cos P. For example, S = 0.2 at P = 0 gives (Xc, Yc +
            ' 0.2), and at P = π/2 gives (Xc - 0.2, Yc).
            lgEA(iEq).X = XcentreINAC - elongation * Math.Sin(Angle)
            lgEA(iEq).Y = YcentreINAC + elongation * Math.Cos(Angle)

            ' A point below y = 0 or more than 0.02 beyond either side of the frame becomes (0,0).
            ' The order of the three tests does not matter, because (0,0) passes both X tests.
            If lgEA(iEq).Y < 0 Then lgEA(iEq).X = 0 : lgEA(iEq).Y = 0
            If lgEA(iEq).X > LargeurCadre + 0.02 Then lgEA(iEq).X = 0 : lgEA(iEq).Y = 0
            If lgEA(iEq).X < -0.02 Then lgEA(iEq).X = 0 : lgEA(iEq).Y = 0

            ' R, V and B are copied unchanged from the same entry.
            lgEA(iEq).R = EqTpHL(iEq).R
            lgEA(iEq).V = EqTpHL(iEq).V
            lgEA(iEq).B = EqTpHL(iEq).B


        Next iEq
        'RECUPERATION DES CONTOURS DES DATES DE CHANGEMENT D'HEURE
        upDCHLegEA = iC - 1
        ' Trims DCHlegEA to the iC - 1 markers actually found.
        ReDim Preserve DCHlegEA(upDCHLegEA)

        ' iC restarts so the second half fills DCHlegHP from 1; iA indexes LgHP separately because
        ' iEq starts at 48 here.
        iC = 1 : iA = 1

        'Dimensionnement du  tableau des longitudes 
        upLgHP = 49
        ' The 49 slots match entries 48 to 96, so LgHP(1) is the same point as lgEA(48) and
        ' LgHP(0) stays at its default.
        ReDim LgHP(upLgHP)

        'Dimensionnement du  tableau  des changements d'heure légale
        upDCHLegHP = 6
        ReDim DCHlegHP(upDCHLegHP)

        ' Repeats the first loop's steps for entries 48 to 96; entry 48 is handled by both loops.
        For iEq = 48 To 96

            Eq = EqTpHL(iEq).EqDate
            Eq = Mid(EqTpHL(iEq).EqDate, 1, 2)
            If Eq = "01" Then

                If iEq = 50 Then DCHleg(iC).D = "  1 / 07"
                If iEq = 55 Then DCHleg(iC).D = "  1 / 08"
                If iEq = 62 Then DCHleg(iC).D = "  1 / 09"
                If iEq = 73 Then DCHleg(iC).D = "  1 / 10"
                If iEq = 80 Then DCHleg(iC).D = "  1 / 11"
                If iEq = 87 Then DCHleg(iC).D = "  1 / 12"

                DCHlegHP(iC).D = DCHleg(iC).D
                DCHlegHP(iC).mp = HLeg(iEq).mp
                DCHlegHP(iC).P = HLeg(iEq).P
                DCHlegHP(iC).i = EqTpHL(iEq).S

                iC = iC + 1
            End If
            Angle = HLeg(iEq).P 'Angle en radians en sens horaire
            elongation = EqTpHL(iEq).S
            LgHP(iA).X = XcentreINAC - elongation * Math.Sin(Angle)
            LgHP(iA).Y = YcentreINAC + elongation * Math.Cos(Angle)

            If LgHP(iA).Y < 0 Then LgHP(iA).X = 0 : LgHP(iA).Y = 0
            If LgHP(iA).X > LargeurCadre + 0.02 Then LgHP(iA).X = 0 : LgHP(iA).Y = 0
            If LgHP(iA).X < -0.02 Then LgHP(iA).X = 0 : LgHP(iA).Y = 0

            LgHP(iA).R = EqTpHL(iEq).R
            LgHP(iA).V = EqTpHL(iEq).V
            LgHP(iA).B = EqTpHL(iEq).B

            ' iA advances on every entry, while iC advances only on matches.
            iA = iA + 1

        Next iEq

        'RECUPERATION DES CONTOURS DES DATES DE CHANGEMENT D'HEURE
        upDCHLegHP = iC - 1
        ' Trims DCHlegHP to the markers found in the second half.
        ReDim Preserve DCHlegHP(upDCHLegHP)


        ' HLeg is emptied only after both loops have read entries 1 to 96. Running this routine
        ' again without refilling HLeg would fail at HLeg(1).
        ReDim HLeg(0)

        'calcul des limites des points visibles
        SUDFiltreLimiteDesPointsHeureLégale()

        ' Copies the box found by the limit pass and derives its width LHLCad and height HHLCad.
        XHLMin = xXmin
        YHLMin = yYmin

        XHLMax = xXmax
        YHLMax = yYmax

        LHLCad = XHLMax - XHLMin
        HHLCad = YHLMax - YHLMin

        Dim r As Single

        r = 0
        ' r is the larger side divided by 1000, then multiplied by 6. For example, sides 0.5 and
        ' 0.3 give r = 0.0005*6 = 0.003. Equal sides use the height.
        If LHLCad > HHLCad Then r = LHLCad / 1000
        If HHLCad >= LHLCad Then r = HHLCad / 1000

        ' After the multiplication, r is the marker size stored in each marker's R field, scaled
        ' to the visible box.
        r = r * 6

        ' Each of these loops is fixed at six markers.
        For iC = 1 To 6
            Angle = DCHlegHP(iC).P 'Angle en radians en sens trigo
            elongation = DCHlegHP(iC).i
            ' Uses the same polar formula as the curve points, then shifts by r/2 left and r/2 up.
            ' For example, r = 0.003 moves X by -0.0015 and Y by +0.0015.
            DCHlegHP(iC).X = CSng(XcentreINAC - elongation * Math.Sin(Angle)) - (r / 2)
            DCHlegHP(iC).Y = CSng(YcentreINAC + elongation * Math.Cos(Angle)) + (r / 2)

            ' Clipping tests the shifted position, so a marker's result can differ from its
            ' point's own test near an edge.
            If DCHlegHP(iC).Y < 0 Then DCHlegHP(iC).X = 0 : DCHlegHP(iC).Y = 0
            If DCHlegHP(iC).X > LargeurCadre + 0.02 Then DCHlegHP(iC).X = 0 : DCHlegHP(iC).Y = 0
            If DCHlegHP(iC).X < -0.02 Then DCHlegHP(iC).X = 0 : DCHlegHP(iC).Y = 0

            DCHlegHP(iC).R = r
        Next
        ' Same placement and clipping for the markers of the first half.
        For iC = 1 To 6
            Angle = DCHlegEA(iC).P 'Angle en radians en sens trigo
            elongation = DCHlegEA(iC).i
            DCHlegEA(iC).X = CSng(XcentreINAC - elongation * Math.Sin(Angle)) - (r / 2)
            DCHlegEA(iC).Y = CSng(YcentreINAC + elongation * Math.Cos(Angle)) + (r / 2)

            If DCHlegEA(iC).Y < 0 Then DCHlegEA(iC).X = 0 : DCHlegEA(iC).Y = 0
            If DCHlegEA(iC).X > LargeurCadre + 0.02 Then DCHlegEA(iC).X = 0 : DCHlegEA(iC).Y = 0
            If DCHlegEA(iC).X < -0.02 Then DCHlegEA(iC).X = 0 : DCHlegEA(iC).Y = 0
            DCHlegEA(iC).R = r
        Next

        ' Set last, once every array and the box are ready.
        flagHeuresLégalesFait = True

    End Sub
    ''' <summary>
    ''' Seeds the box from the first lgEA point with both coordinates non-zero, then widens it over
    ''' the rest of lgEA and over LgHP from index 1. Any point with X or Y exactly 0 is skipped, not
    ''' only the (0,0) off-frame ones. If no point qualifies, xXmin, xXmax, yYmin and yYmax keep
    ''' their earlier values.
    ''' </summary>
    Private Sub SUDFiltreLimiteDesPointsHeureLégale()

        Dim iL, iP As Integer

        ' iP stays 0 unless a seed is found; after a seed it points to the next index, so the seed
        ' is not compared with itself.
        For iL = 0 To upLgEA
            If lgEA(iL).X <> 0 And lgEA(iL).Y <> 0 Then
                xXmin = lgEA(iL).X : xXmax = lgEA(iL).X
                yYmin = lgEA(iL).Y : yYmax = lgEA(iL).Y : iP = iL + 1 : Exit For
            End If
        Next
        'TROUVER LES POINTS LIMITES
        For iL = iP To upLgEA
            If lgEA(iL).X <> 0 And lgEA(iL).Y <> 0 Then
                ' Each If-Else keeps the smaller or larger of the bound and the point, so these
                ' four lines are a running min and max.
                If xXmin <= lgEA(iL).X Then xXmin = xXmin Else xXmin = lgEA(iL).X
                If yYmin <= lgEA(iL).Y Then yYmin = yYmin Else yYmin = lgEA(iL).Y

                If xXmax >= lgEA(iL).X Then xXmax = xXmax Else xXmax = lgEA(iL).X
                If yYmax >= lgEA(iL).Y Then yYmax = yYmax Else yYmax = lgEA(iL).Y

            End If
        Next iL

        'TROUVER LES POINTS LIMITES
        For iL = 1 To upLgHP
            If LgHP(iL).X <> 0 And LgHP(iL).Y <> 0 Then
                ' When lgEA gave no seed, iP is still 0 and the first valid LgHP point seeds the
                ' box; setting iP to 1 stops it reseeding.
                If iP = 0 Then xXmin = LgHP(iL).X : xXmax = LgHP(iL).X : yYmin = LgHP(iL).Y : yYmax = LgHP(iL).Y : iP = 1
                If xXmin <= LgHP(iL).X Then xXmin = xXmin Else xXmin = LgHP(iL).X
                If yYmin <= LgHP(iL).Y Then yYmin = yYmin Else yYmin = LgHP(iL).Y

                If xXmax >= LgHP(iL).X Then xXmax = xXmax Else xXmax = LgHP(iL).X
                If yYmax >= LgHP(iL).Y Then yYmax = yYmax Else yYmax = LgHP(iL).Y

            End If
        Next iL

        XHLMin = xXmin
        XHLMax = xXmax
        YHLMin = yYmin
        YHLMax = yYmax


    End Sub

    ''' <summary>
    ''' Clips each segment in HeureXY, from (x1, y1) to (x2, y2) with a label point (x3, y3), so it
    ''' stays between x = 0 and a right limit and above y = 0. An end crossing a side is moved onto
    ''' it, and its y is recomputed from the other end along angle P. An end crossing y = 0 gets its
    ''' x recomputed instead. Tests run in order, and each reads values already changed by earlier
    ''' tests. The two hemisphere blocks are separate Ifs, so both run if both flags are set.
    ''' </summary>
    Private Sub TrimDROITEHORAIRE()
        '   Contrôle et correction des heures lue en observation directe

        Dim yb As Double
        ' Seuil·2 = 0.02 is added to DssTB(3).y1 wherever a label is placed at the bottom edge.
        Dim Seuil As Double = 0.01
        Dim iH As Integer

        If FlagHemiNord = True Then

            If flagSud = True Then
                'Pour chaque heure contrôler, x1,x2, y1,y2 soit respectivement x1>LargeurCadre, x2>LargeurCadre,y1>bas cadre, y2>bas cadre
                'LES TROIS POINTS X1,x2, X3 du stickMois sont croissants
                For iH = 0 To upHeureXY

                    ' Right-edge clip of x1: the new y1 is derived from the unclipped end (x2,
                    ' y2).
                    If HeureXY(iH).x1 > LargeurCadre Then
                        HeureXY(iH).x1 = LargeurCadre
                        ' JP_90 is pi/2, so Tan(pi/2-P) gives the change in y per unit
                        ' of x along a line at angle P. Tan(P) gives the change in x per unit of
                        ' y. For example, with P=pi/4 both equal 1, so moving x by 0.1 moves y by
                        ' 0.1.
                        yb = HeureXY(iH).y2 - (LargeurCadre - HeureXY(iH).x2) * Math.Tan(JP_90 - HeureXY(iH).P)
                        HeureXY(iH).y1 = yb
                    End If
                    ' Example: x1 = 0.3, y1 = 0.5, P = π/4 and LargeurCadre = 0.4 give y2 = 0.5 -
                    ' 0.1·1 = 0.4. The label moves to 0.011 left of DssTB(2).x1 at that height.
                    If HeureXY(iH).x2 > LargeurCadre Then
                        HeureXY(iH).x2 = LargeurCadre
                        yb = HeureXY(iH).y1 - (LargeurCadre - HeureXY(iH).x1) * Math.Tan(JP_90 - HeureXY(iH).P)
                        HeureXY(iH).y2 = yb
                        HeureXY(iH).x3 = DssTB(2).x1 - 0.011
                        HeureXY(iH).y3 = HeureXY(iH).y2
                    End If
                    ' For a left-edge clip, the distance to x = 0 is the other end's x, so only
                    ' that value multiplies the slope.
                    If HeureXY(iH).x1 < 0 Then
                        HeureXY(iH).x1 = 0
                        HeureXY(iH).y1 = HeureXY(iH).y2 + (HeureXY(iH).x2) * Math.Tan(JP_90 - HeureXY(iH).P)
                    End If
                    If HeureXY(iH).x2 < 0 Then
                        HeureXY(iH).x2 = 0
                        HeureXY(iH).y2 = HeureXY(iH).y1 + (HeureXY(iH).x1) * Math.Tan(JP_90 - HeureXY(iH).P)
                        HeureXY(iH).x3 = DssTB(0).x1 + 0.015
                        HeureXY(iH).y3 = HeureXY(iH).y2
                    End If

                    ' Bottom clip example: x1 = 0.1, y1 = 0.2 and P = π/4 make x2 = 0.1 + 0.2·1 =
                    ' 0.3 at y2 = 0. The label goes to DssTB(3).y1 + 0.02 at that x.
                    If HeureXY(iH).y2 < 0 Then 'Mois Sud
                        HeureXY(iH).x2 = HeureXY(iH).x1 + (HeureXY(iH).y1) * Math.Tan(HeureXY(iH).P)
                        HeureXY(iH).y2 = 0
                        HeureXY(iH).x3 = HeureXY(iH).x2

                        HeureXY(iH).y3 = DssTB(3).y1 + Seuil * 2
                    End If

                Next iH
            End If
            ' In the northern hemisphere the flagMatin and flagSoir checks sit outside the loops,
            ' so a full pass is made for each flag that is set.
            If flagMatinSoir = True Then

                If flagMatin = True Then
                    'Pour chaque heure contrôler, x1,x2, y1,y2 soit respectivement x1>LargeurCadre, x2>LargeurCadre,y1>bas cadre, y2>bas cadre
                    'LES TROIS POINTS X1,x2, X3 du stickMois sont croissants
                    For iH = 0 To upHeureXY

                        ' Here the slope term is added rather than subtracted as in the flagSud
                        ' case.
                        If HeureXY(iH).x1 > LargeurCadre Then
                            HeureXY(iH).x1 = LargeurCadre
                            yb = HeureXY(iH).y2 + (LargeurCadre - HeureXY(iH).x2) * Math.Tan(JP_90 - HeureXY(iH).P)
                            HeureXY(iH).y1 = yb
                            HeureXY(iH).x3 = DssTB(2).x1 - 0.011
                            HeureXY(iH).y3 = HeureXY(iH).y1
                        End If

                        If HeureXY(iH).x2 < 0 Then 'mois Nord
                            HeureXY(iH).x2 = 0
                            HeureXY(iH).y2 = HeureXY(iH).y1 - HeureXY(iH).x1 * Math.Tan(JP_90 - HeureXY(iH).P)
                        End If

                        ' x1 is slid along the line from (x2, y2) to the y = 0 crossing, and the
                        ' label is placed at that point on y = 0.
                        If HeureXY(iH).y1 < 0 Then 'mois Nord
                            HeureXY(iH).x1 = HeureXY(iH).x2 - HeureXY(iH).y2 * Math.Tan(HeureXY(iH).P)
                            HeureXY(iH).y1 = 0

                            HeureXY(iH).x3 = HeureXY(iH).x1
                            HeureXY(iH).y3 = 0

                        End If

                        ' Reads y1 and x1 as possibly already clipped by the test above.
                        If HeureXY(iH).y2 < 0 Then 'mois Nord
                            HeureXY(iH).x2 = HeureXY(iH).x1 - HeureXY(iH).y1 * Math.Tan(HeureXY(iH).P)
                            HeureXY(iH).y2 = 0

                        End If

                        ' A segment whose y2 lies above YSdC is removed: all six coordinates
                        ' become 0 and Heure is cleared.
                        If HeureXY(iH).y2 > YSdC Then
                            HeureXY(iH).x1 = 0
                            HeureXY(iH).y1 = 0
                            HeureXY(iH).x2 = 0
                            HeureXY(iH).y2 = 0
                            HeureXY(iH).x3 = 0
                            HeureXY(iH).y3 = 0
                            HeureXY(iH).Heure = Nothing
                        End If


                    Next iH
                End If

                ' Evening mirrors morning, clipping x1 on the left edge and x2 on the right edge.
                If flagSoir = True Then
                    'Pour chaque heure contrôler, x1,x2, y1,y2 soit respectivement x1>LargeurCadre, x2>LargeurCadre,y1>bas cadre, y2>bas cadre
                    'LES TROIS POINTS X1,x2, X3 du stickMois sont croissants
                    For iH = 0 To upHeureXY

                        If HeureXY(iH).x1 < 0 Then
                            HeureXY(iH).x1 = 0
                            yb = HeureXY(iH).y2 - (HeureXY(iH).x2) * Math.Tan(JP_90 - HeureXY(iH).P)
                            HeureXY(iH).y1 = yb
                            HeureXY(iH).x3 = DssTB(0).x1 + 0.015
                            HeureXY(iH).y3 = HeureXY(iH).y1
                        End If

                        If HeureXY(iH).x2 > LargeurCadre Then 'mois Nord       
                            HeureXY(iH).x2 = LargeurCadre
                            HeureXY(iH).y2 = HeureXY(iH).y1 + (LargeurCadre - HeureXY(iH).x1) * Math.Tan(JP_90 - HeureXY(iH).P)
                        End If

                        If HeureXY(iH).y2 < 0 Then 'mois Nord
                            HeureXY(iH).x2 = HeureXY(iH).x1 - HeureXY(iH).y1 * Math.Tan(HeureXY(iH).P)
                            HeureXY(iH).y2 = 0
                        End If

                        ' Runs after the y2 test, so x1 is computed from the already clipped (x2,
                        ' y2).
                        If HeureXY(iH).y1 < 0 Then 'mois Nord
                            HeureXY(iH).x1 = HeureXY(iH).x2 - HeureXY(iH).y2 * Math.Tan(HeureXY(iH).P)
                            HeureXY(iH).y1 = 0

                            HeureXY(iH).x3 = HeureXY(iH).x1
                            HeureXY(iH).y3 = DssTB(3).y1 + Seuil * 2

                        End If

                        If HeureXY(iH).y2 > YSdC Then
                            HeureXY(iH).x1 = 0
                            HeureXY(iH).y1 = 0
                            HeureXY(iH).x2 = 0
                            HeureXY(iH).y2 = 0
                            HeureXY(iH).x3 = 0
                            HeureXY(iH).y3 = 0
                            HeureXY(iH).Heure = Nothing
                        End If

                    Next iH
                End If

            End If
        End If

        ' The flagSud branch below repeats the northern flagSud rules step for step.
        If FlagHemiSud Then

            If flagSud Then
                'Pour chaque heure contrôler, x1,x2, y1,y2 soit respectivement x1>LargeurCadre, x2>LargeurCadre,y1>bas cadre, y2>bas cadre
                'LES TROIS POINTS X1,x2, X3 du stickMois sont croissants
                For iH = 0 To upHeureXY

                    If HeureXY(iH).x1 > LargeurCadre Then
                        HeureXY(iH).x1 = LargeurCadre
                        yb = HeureXY(iH).y2 - (LargeurCadre - HeureXY(iH).x2) * Math.Tan(JP_90 - HeureXY(iH).P)
                        HeureXY(iH).y1 = yb
                    End If
                    If HeureXY(iH).x2 > LargeurCadre Then
                        HeureXY(iH).x2 = LargeurCadre
                        yb = HeureXY(iH).y1 - (LargeurCadre - HeureXY(iH).x1) * Math.Tan(JP_90 - HeureXY(iH).P)
                        HeureXY(iH).y2 = yb
                        HeureXY(iH).x3 = DssTB(2).x1 - 0.011
                        HeureXY(iH).y3 = HeureXY(iH).y2
                    End If
                    If HeureXY(iH).x1 < 0 Then
                        HeureXY(iH).x1 = 0
                        HeureXY(iH).y1 = HeureXY(iH).y2 + (HeureXY(iH).x2) * Math.Tan(JP_90 - HeureXY(iH).P)
                    End If
                    If HeureXY(iH).x2 < 0 Then
                        HeureXY(iH).x2 = 0
                        HeureXY(iH).y2 = HeureXY(iH).y1 + (HeureXY(iH).x1) * Math.Tan(JP_90 - HeureXY(iH).P)
                        HeureXY(iH).x3 = DssTB(0).x1 + 0.015
                        HeureXY(iH).y3 = HeureXY(iH).y2
                    End If

                    If HeureXY(iH).y2 < 0 Then 'Mois Sud
                        HeureXY(iH).x2 = HeureXY(iH).x1 + (HeureXY(iH).y1) * Math.Tan(HeureXY(iH).P)
                        HeureXY(iH).y2 = 0
                        HeureXY(iH).x3 = HeureXY(iH).x2

                        HeureXY(iH).y3 = DssTB(3).y1 + Seuil * 2
                    End If

                Next iH
            End If
            ' Here flagMatin and flagSoir are tested per segment inside one loop, and the right
            ' limit is xCx rather than LargeurCadre. No segment is removed in this block.
            If flagMatinSoir Then

                'Pour chaque heure contrôler, x1,x2, y1,y2 soit respectivement x1>LargeurCadre, x2>LargeurCadre,y1>bas cadre, y2>bas cadre
                'LES TROIS POINTS X1,x2, X3 du stickMois sont croissants
                For iH = 0 To upHeureXY

                    If flagMatin Then

                        ' Using <= 0 means a segment already ending exactly at x = 0 also gets y2
                        ' and its label recomputed.
                        If HeureXY(iH).x2 <= 0 Then 'mois Nord
                            HeureXY(iH).x2 = 0
                            HeureXY(iH).y2 = HeureXY(iH).y1 - HeureXY(iH).x1 * Math.Tan(JP_90 - HeureXY(iH).P)
                            HeureXY(iH).x3 = DssTB(0).x1 + 0.015
                            HeureXY(iH).y3 = HeureXY(iH).y2
                        End If

                        If HeureXY(iH).x1 > xCx Then
                            HeureXY(iH).x1 = xCx
                            yb = HeureXY(iH).y2 + (xCx - HeureXY(iH).x2) * Math.Tan(JP_90 - HeureXY(iH).P)
                            HeureXY(iH).y1 = yb
                        End If

                        If HeureXY(iH).y1 < 0 Then 'mois Nord
                            HeureXY(iH).x1 = HeureXY(iH).x2 - HeureXY(iH).y2 * Math.Tan(HeureXY(iH).P)
                            HeureXY(iH).y1 = 0
                        End If

                        ' This bottom clip of x2 applies only when x2 is exactly 0, as after the
                        ' left-edge clip above.
                        If HeureXY(iH).x2 = 0 And HeureXY(iH).y2 < 0 Then
                            HeureXY(iH).x2 = HeureXY(iH).x1 - HeureXY(iH).y1 * Math.Tan(HeureXY(iH).P)
                            HeureXY(iH).y2 = 0
                            HeureXY(iH).x3 = HeureXY(iH).x2
                            HeureXY(iH).y3 = DssTB(3).y1 + Seuil * 2
                        End If

                    End If
                    If flagSoir Then

                        ' Using <= 0 recomputes y1 even when x1 already lies exactly on the left
                        ' edge.
                        If HeureXY(iH).x1 <= 0 Then 'mois Nord
                            HeureXY(iH).x1 = 0
                            HeureXY(iH).y1 = HeureXY(iH).y2 - HeureXY(iH).x2 * Math.Tan(JP_90 - HeureXY(iH).P)
                        End If

                        If HeureXY(iH).y1 < 0 Then 'mois Nord
                            HeureXY(iH).x1 = HeureXY(iH).x2 - HeureXY(iH).y2 * Math.Tan(HeureXY(iH).P)
                            HeureXY(iH).y1 = 0
                        End If
                        If HeureXY(iH).y2 < 0 Then

                            HeureXY(iH).x2 = HeureXY(iH).x1 - HeureXY(iH).y1 * Math.Tan(HeureXY(iH).P)
                            HeureXY(iH).y2 = 0

                            HeureXY(iH).x3 = HeureXY(iH).x2

                            HeureXY(iH).y3 = DssTB(3).y1 + Seuil * 2

                        End If


                        ' Using >= means an end exactly on xCx is recomputed too; its label goes
                        ' 0.011 left of DssTB(2).x1.
                        If HeureXY(iH).x2 >= xCx Then
                            HeureXY(iH).x2 = xCx
                            HeureXY(iH).y2 = HeureXY(iH).y1 + (xCx - HeureXY(iH).x1) * Math.Tan(JP_90 - HeureXY(iH).P)
                            HeureXY(iH).x3 = DssTB(2).x1 - 0.011
                            HeureXY(iH).y3 = HeureXY(iH).y2
                        End If

                        ' Runs after the right-edge clip and catches an x2 that the bottom clip
                        ' above moved past the left edge.
                        If HeureXY(iH).x2 < 0 Then
                            HeureXY(iH).x2 = 0
                            HeureXY(iH).y2 = HeureXY(iH).y1 - HeureXY(iH).x1 * Math.Tan(JP_90 - HeureXY(iH).P)
                            HeureXY(iH).x3 = DssTB(0).x1 + 0.015
                            HeureXY(iH).y3 = HeureXY(iH).y2
                        End If

                    End If


                Next iH
            End If
        End If


    End Sub

End Class
