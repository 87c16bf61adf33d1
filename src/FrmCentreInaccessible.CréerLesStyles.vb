' Fills the shared segment array StStSt for the selected style, sets upStStSt to its upper bound
' and records the kind in flagStyleConique, flagStyleTronqué and flagStyleGrandeLargeur. When
' optStyleDroit is checked, the figure is fixed, with literal coordinates between 0 and 100.
' Otherwise it is built from CSSt, CNo, CSu, CSty and related fields, which must already hold
' values, according to the hemisphere flags and the tronqué or maxi option. flagMatinSoir swaps
' which height stands at x = 0 and which at x = CSSt. Some entries are segments (x1, y1)-(x2, y2);
' others carry a point in x1, y1 and a value in x2.
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The five If blocks run in order, and each one that matches re-dimensions StStSt and sets all
    ''' three flags, so the last match wins. If none matches, the array, upStStSt and the flags keep
    ''' their previous values. The tronqué and maxi blocks also need FlagHemiNord or FlagHemiSud to
    ''' be True.
    ''' </summary>
    Private Sub CréerLesStyles()
        ' Fixed figure built only from literals, independent of the computed fields and the
        ' hemisphere flags; it is the figure that raises flagStyleConique.
        If optStyleDroit.Checked = True Then   'Créer les styles droits options des styles réguliers
            flagStyleConique = True
            flagStyleTronqué = False
            flagStyleGrandeLargeur = False
            ' upStStSt is an upper bound, so 43 gives 44 entries (0 to 43), all written below;
            ' ReDim without Preserve drops the previous figure.
            upStStSt = 43
            ReDim StStSt(upStStSt)
            ' Entries 0 to 3 form an open outline: a horizontal at y 14.2 from x 15 to 46, a
            ' vertical to y 0, then the mirror image from x 54 out to 85, leaving an 8-unit gap
            ' between 46 and 54.
            StStSt(0).x1 = 15 : StStSt(0).y1 = 14.2 : StStSt(0).x2 = 46 : StStSt(0).y2 = 14.2
            StStSt(1).x1 = 46 : StStSt(1).y1 = 14.2 : StStSt(1).x2 = 46 : StStSt(1).y2 = 0
            StStSt(2).x1 = 54 : StStSt(2).y1 = 0 : StStSt(2).x2 = 54 : StStSt(2).y2 = 14.2
            StStSt(3).x1 = 54 : StStSt(3).y1 = 14.2 : StStSt(3).x2 = 85 : StStSt(3).y2 = 14.2
            ' Entries 4 to 9 chain end to end as a jagged line from (53.5, 14.5) to (46.5, 14.5),
            ' kept 0.5 inside the gap edges.
            StStSt(4).x1 = 53.5 : StStSt(4).y1 = 14.5 : StStSt(4).x2 = 53.5 : StStSt(4).y2 = 1
            StStSt(5).x1 = 53.5 : StStSt(5).y1 = 1 : StStSt(5).x2 = 52 : StStSt(5).y2 = 2
            StStSt(6).x1 = 52 : StStSt(6).y1 = 2 : StStSt(6).x2 = 51 : StStSt(6).y2 = 1.5
            StStSt(7).x1 = 51 : StStSt(7).y1 = 1.5 : StStSt(7).x2 = 49.5 : StStSt(7).y2 = 3
            StStSt(8).x1 = 49.5 : StStSt(8).y1 = 3 : StStSt(8).x2 = 46.5 : StStSt(8).y2 = 2.5
            StStSt(9).x1 = 46.5 : StStSt(9).y1 = 2.5 : StStSt(9).x2 = 46.5 : StStSt(9).y2 = 14.5
            ' Entries 10 to 15 close a band from x 39 to 60.5 between y 14.5 and 17.5, with both
            ' corners at y 17.5 cut by 1.5 in x and 1 in y.
            StStSt(10).x1 = 39 : StStSt(10).y1 = 14.5 : StStSt(10).x2 = 60.5 : StStSt(10).y2 = 14.5
            StStSt(11).x1 = 39 : StStSt(11).y1 = 14.5 : StStSt(11).x2 = 39 : StStSt(11).y2 = 16.5
            StStSt(12).x1 = 39 : StStSt(12).y1 = 16.5 : StStSt(12).x2 = 40.5 : StStSt(12).y2 = 17.5
            StStSt(13).x1 = 40.5 : StStSt(13).y1 = 17.5 : StStSt(13).x2 = 59 : StStSt(13).y2 = 17.5
            StStSt(14).x1 = 59 : StStSt(14).y1 = 17.5 : StStSt(14).x2 = 60.5 : StStSt(14).y2 = 16.5
            StStSt(15).x1 = 60.5 : StStSt(15).y1 = 16.5 : StStSt(15).x2 = 60.5 : StStSt(15).y2 = 14.5
            ' Entries 16 to 21 outline a body 11 wide (x 44.5 to 55.5) down to y 57 that narrows
            ' to a 0.4-wide tip at y 100; entry 21 closes it across y 57.
            StStSt(16).x1 = 44.5 : StStSt(16).y1 = 17.5 : StStSt(16).x2 = 44.5 : StStSt(16).y2 = 57
            StStSt(17).x1 = 44.5 : StStSt(17).y1 = 57 : StStSt(17).x2 = 49.8 : StStSt(17).y2 = 100
            StStSt(18).x1 = 49.8 : StStSt(18).y1 = 100 : StStSt(18).x2 = 50.2 : StStSt(18).y2 = 100
            StStSt(19).x1 = 50.2 : StStSt(19).y1 = 100 : StStSt(19).x2 = 55.5 : StStSt(19).y2 = 57
            StStSt(20).x1 = 55.5 : StStSt(20).y1 = 57 : StStSt(20).x2 = 55.5 : StStSt(20).y2 = 17.5
            StStSt(21).x1 = 44.5 : StStSt(21).y1 = 57 : StStSt(21).x2 = 55.5 : StStSt(21).y2 = 57
            ' Entries 22 and 23 are horizontals at the tip level y 100 and the band level y 14.5,
            ' reaching to x 75 past the vertical of entry 24.
            StStSt(22).x1 = 53.5 : StStSt(22).y1 = 100 : StStSt(22).x2 = 75 : StStSt(22).y2 = 100
            StStSt(23).x1 = 63.5 : StStSt(23).y1 = 14.5 : StStSt(23).x2 = 75 : StStSt(23).y2 = 14.5
            ' Entry 24 is the vertical at x 67 from 14.5 to 100; entries 25 to 27 and 28 to 30
            ' each close a triangle 2 wide and 3 deep with its apex on one end of it.
            StStSt(24).x1 = 67 : StStSt(24).y1 = 14.5 : StStSt(24).x2 = 67 : StStSt(24).y2 = 100
            StStSt(25).x1 = 67 : StStSt(25).y1 = 100 : StStSt(25).x2 = 68 : StStSt(25).y2 = 97
            StStSt(26).x1 = 68 : StStSt(26).y1 = 97 : StStSt(26).x2 = 66 : StStSt(26).y2 = 97
            StStSt(27).x1 = 66 : StStSt(27).y1 = 97 : StStSt(27).x2 = 67 : StStSt(27).y2 = 100
            StStSt(28).x1 = 67 : StStSt(28).y1 = 14.5 : StStSt(28).x2 = 66 : StStSt(28).y2 = 17.5
            StStSt(29).x1 = 66 : StStSt(29).y1 = 17.5 : StStSt(29).x2 = 68 : StStSt(29).y2 = 17.5
            StStSt(30).x1 = 68 : StStSt(30).y1 = 17.5 : StStSt(30).x2 = 67 : StStSt(30).y2 = 14.5
            ' Entries 31 to 34 and 35 to 38 are horizontals at y 6 from x 40 and x 60, each ending
            ' in a triangle whose apex sits on a gap edge, 46 or 54.
            StStSt(31).x1 = 40 : StStSt(31).y1 = 6 : StStSt(31).x2 = 46 : StStSt(31).y2 = 6
            StStSt(32).x1 = 46 : StStSt(32).y1 = 6 : StStSt(32).x2 = 44 : StStSt(32).y2 = 7
            StStSt(33).x1 = 44 : StStSt(33).y1 = 7 : StStSt(33).x2 = 44 : StStSt(33).y2 = 5
            StStSt(34).x1 = 44 : StStSt(34).y1 = 5 : StStSt(34).x2 = 46 : StStSt(34).y2 = 6
            StStSt(35).x1 = 54 : StStSt(35).y1 = 6 : StStSt(35).x2 = 60 : StStSt(35).y2 = 6
            StStSt(36).x1 = 54 : StStSt(36).y1 = 6 : StStSt(36).x2 = 56 : StStSt(36).y2 = 7
            StStSt(37).x1 = 56 : StStSt(37).y1 = 7 : StStSt(37).x2 = 56 : StStSt(37).y2 = 5
            StStSt(38).x1 = 56 : StStSt(38).y1 = 5 : StStSt(38).x2 = 54 : StStSt(38).y2 = 6
            ' Entries 39 to 43 run from (28, 20) to x 38.5, then to y 14.2, the level of entry 0,
            ' ending in a triangle with its apex there.
            StStSt(39).x1 = 28 : StStSt(39).y1 = 20 : StStSt(39).x2 = 38.5 : StStSt(39).y2 = 20
            StStSt(40).x1 = 38.5 : StStSt(40).y1 = 20 : StStSt(40).x2 = 38.5 : StStSt(40).y2 = 14.2
            StStSt(41).x1 = 38.5 : StStSt(41).y1 = 14.2 : StStSt(41).x2 = 38 : StStSt(41).y2 = 18
            StStSt(42).x1 = 38 : StStSt(42).y1 = 18 : StStSt(42).x2 = 39 : StStSt(42).y2 = 18
            StStSt(43).x1 = 39 : StStSt(43).y1 = 18 : StStSt(43).x2 = 38.5 : StStSt(43).y2 = 14.2
        End If
        ' Northern truncated figure: a quadrilateral on the base y = 0 from x = 0 to CSSt, whose
        ' vertical sides take the heights CNo and CSu.
        If FlagHemiNord = True And optStyleTronqué.Checked = True Then 'Créer les styles tronqué
            flagStyleConique = False
            flagStyleTronqué = True
            flagStyleGrandeLargeur = False
            ' Bound 10 gives 11 entries, but only entries 0 to 9 are written, so entry 10 and
            ' every field left unassigned keep the zero default from the ReDim.
            upStStSt = 10
            ReDim StStSt(upStStSt)
            StStSt(0).x1 = -0.025 : StStSt(0).y1 = 0 : StStSt(0).x2 = CSSt + 0.025 : StStSt(0).y2 = 0
            ' Entries 1 to 4 make a closed path: left side, slanted top, right side, base back to
            ' 0. The If after the last colon governs only y2. For example, with CSSt = 10, CNo =
            ' 6, CSu = 4 and flagMatinSoir False, the path is (0,0)-(0,6), (0,6)-(10,4),
            ' (10,4)-(10,0) and (10,0)-(0,0). With flagMatinSoir True, the top runs from (0,4) to
            ' (10,6).
            StStSt(1).x1 = 0 : StStSt(1).y1 = 0 : StStSt(1).x2 = 0 : If flagMatinSoir = False Then StStSt(1).y2 = CNo
            If flagMatinSoir = True Then StStSt(1).y2 = CSu
            StStSt(2).x1 = 0 : If flagMatinSoir = False Then StStSt(2).y1 = CNo
            If flagMatinSoir = True Then StStSt(2).y1 = CSu
            StStSt(2).x2 = CSSt : If flagMatinSoir = False Then StStSt(2).y2 = CSu
            If flagMatinSoir = True Then StStSt(2).y2 = CNo
            StStSt(3).x1 = CSSt : If flagMatinSoir = False Then StStSt(3).y1 = CSu
            If flagMatinSoir = True Then StStSt(3).y1 = CNo
            StStSt(3).x2 = CSSt : StStSt(3).y2 = 0
            StStSt(4).x1 = CSSt : StStSt(4).y1 = 0 : StStSt(4).x2 = 0 : StStSt(4).y2 = 0    'St1Sy1

            ' Only the start point is set; the end stays at the zero default, so entry 5 runs from
            ' (-0.025, 0) to the origin.
            StStSt(5).x1 = -0.025 : StStSt(5).y1 = 0
            ' Entries 6 to 9 are labels: x1, y1 mark the middle of an edge and x2 carries that
            ' edge's value, with y2 left at zero. In the example, entry 6 is (0, 3) carrying 6 and
            ' entry 7 is (10, 2) carrying 4.
            If flagMatinSoir = False Then
                StStSt(6).x1 = 0 : StStSt(6).y1 = CNo / 2 : StStSt(6).x2 = CNo
                StStSt(7).x1 = CSSt : StStSt(7).y1 = CSu / 2 : StStSt(7).x2 = CSu
            End If
            If flagMatinSoir = True Then
                StStSt(6).x1 = 0 : StStSt(6).y1 = CSu / 2 : StStSt(6).x2 = CSu
                StStSt(7).x1 = CSSt : StStSt(7).y1 = CNo / 2 : StStSt(7).x2 = CNo
            End If
            ' Entry 8 sits at half of CSty and at the mean height (5 in the example), carrying
            ' CSty; entry 9 sits at the middle of the base, (5, 0), carrying CSSt.
            StStSt(8).x1 = CSty / 2 : StStSt(8).y1 = (CNo + CSu) / 2 : StStSt(8).x2 = CSty
            StStSt(9).x1 = CSSt / 2 : StStSt(9).y1 = 0 : StStSt(9).x2 = CSSt
        End If
        ' Southern truncated figure, assigned exactly as in the northern block, so a change to one
        ' block affects only that hemisphere.
        If FlagHemiSud = True And optStyleTronqué.Checked = True Then
            flagStyleConique = False
            flagStyleTronqué = True
            flagStyleGrandeLargeur = False
            upStStSt = 10
            ReDim StStSt(upStStSt)
            StStSt(0).x1 = -0.025 : StStSt(0).y1 = 0 : StStSt(0).x2 = CSSt + 0.025 : StStSt(0).y2 = 0
            StStSt(1).x1 = 0 : StStSt(1).y1 = 0 : StStSt(1).x2 = 0 : If flagMatinSoir = False Then StStSt(1).y2 = CNo
            If flagMatinSoir = True Then StStSt(1).y2 = CSu
            StStSt(2).x1 = 0 : If flagMatinSoir = False Then StStSt(2).y1 = CNo
            If flagMatinSoir = True Then StStSt(2).y1 = CSu
            StStSt(2).x2 = CSSt : If flagMatinSoir = False Then StStSt(2).y2 = CSu
            If flagMatinSoir = True Then StStSt(2).y2 = CNo
            StStSt(3).x1 = CSSt : If flagMatinSoir = False Then StStSt(3).y1 = CSu
            If flagMatinSoir = True Then StStSt(3).y1 = CNo
            StStSt(3).x2 = CSSt : StStSt(3).y2 = 0
            StStSt(4).x1 = CSSt : StStSt(4).y1 = 0 : StStSt(4).x2 = 0 : StStSt(4).y2 = 0    'St1Sy1

            StStSt(5).x1 = -0.025 : StStSt(5).y1 = 0
            If flagMatinSoir = False Then
                StStSt(6).x1 = 0 : StStSt(6).y1 = CNo / 2 : StStSt(6).x2 = CNo
                StStSt(7).x1 = CSSt : StStSt(7).y1 = CSu / 2 : StStSt(7).x2 = CSu
            End If
            If flagMatinSoir = True Then
                StStSt(6).x1 = 0 : StStSt(6).y1 = CSu / 2 : StStSt(6).x2 = CSu
                StStSt(7).x1 = CSSt : StStSt(7).y1 = CNo / 2 : StStSt(7).x2 = CNo
            End If
            StStSt(8).x1 = CSty / 2 : StStSt(8).y1 = (CNo + CSu) / 2 : StStSt(8).x2 = CSty
            StStSt(9).x1 = CSSt / 2 : StStSt(9).y1 = 0 : StStSt(9).x2 = CSSt
        End If
        ' Northern maxi figure: it keeps the base and right side of the truncated figure, but the
        ' top becomes a polyline through an inner vertical placed DSdToCN from the left (DSdToCS
        ' when flagMatinSoir is True), and labels describe both parts of the base.
        If FlagHemiNord = True And optStyleMaxi.Checked = True Then
            flagStyleConique = False
            flagStyleTronqué = False
            flagStyleGrandeLargeur = True
            ' Bound 21 gives 22 entries; entry 21 is never written and stays at zeros.
            upStStSt = 21
            ReDim StStSt(upStStSt)
            StStSt(0).x1 = -0.025 : StStSt(0).y1 = 0 : StStSt(0).x2 = CSSt + 0.025 : StStSt(0).y2 = 0
            StStSt(1).x1 = 0 : StStSt(1).y1 = 0 : StStSt(1).x2 = 0 : If flagMatinSoir = False Then StStSt(1).y2 = CNo
            If flagMatinSoir = True Then StStSt(1).y2 = CSu
            ' Entry 2, the slanted top in the truncated figure, collapses to a point at the
            ' origin; entries 16 to 19 draw the top edge instead.
            StStSt(2).x1 = 0 : StStSt(2).y1 = 0 : StStSt(2).x2 = 0 : StStSt(2).y2 = 0
            StStSt(3).x1 = CSSt : If flagMatinSoir = False Then StStSt(3).y1 = CSu
            If flagMatinSoir = True Then StStSt(3).y1 = CNo
            StStSt(3).x2 = CSSt : StStSt(3).y2 = 0
            StStSt(4).x1 = CSSt : StStSt(4).y1 = 0 : StStSt(4).x2 = 0 : StStSt(4).y2 = 0        'St1Sy1
            ' The labels move up one index compared with the truncated figure (heights to 7 and 8,
            ' CSty to 9, base to 10), which frees entry 6 for the inner vertical.
            StStSt(5).x1 = -0.025 : StStSt(5).y1 = 0
            If flagMatinSoir = False Then
                StStSt(7).x1 = 0 : StStSt(7).y1 = CNo / 2 : StStSt(7).x2 = CNo
                StStSt(8).x1 = CSSt : StStSt(8).y1 = CSu / 2 : StStSt(8).x2 = CSu
            End If
            If flagMatinSoir = True Then
                StStSt(7).x1 = 0 : StStSt(7).y1 = CSu / 2 : StStSt(7).x2 = CSu
                StStSt(8).x1 = CSSt : StStSt(8).y1 = CNo / 2 : StStSt(8).x2 = CNo
            End If
            StStSt(9).x1 = CSty / 2 : StStSt(9).y1 = (CNo + CSu) / 2 : StStSt(9).x2 = CSty
            StStSt(10).x1 = CSSt / 2 : StStSt(10).y1 = 0 : StStSt(10).x2 = CSSt
            If flagMatinSoir = False Then
                ' Entry 6 is the inner vertical from the base to StyleDroitinac. Entries 11 to 15
                ' label its height, the base part on each side at its midpoint, and the two sloped
                ' top parts at the mean of their end heights. For example, DSdToCN = 4 and DSdToCS
                ' = 6 put entry 12 at (2, 0) carrying 4 and entry 13 at (7, 0) carrying 6.
                StStSt(6).x1 = DSdToCN : StStSt(6).y1 = 0 : StStSt(6).x2 = DSdToCN : StStSt(6).y2 = StyleDroitinac
                StStSt(11).x1 = DSdToCN : StStSt(11).y1 = StyleDroitinac / 2 : StStSt(11).x2 = StyleDroitinac
                StStSt(12).x1 = DSdToCN / 2 : StStSt(12).y1 = 0 : StStSt(12).x2 = DSdToCN
                StStSt(13).x1 = DSdToCN + DSdToCS / 2 : StStSt(13).y1 = 0
                StStSt(13).x2 = DSdToCS
                StStSt(14).x1 = DSdToCN + DSdToCS / 2 : StStSt(14).y1 = (CSu + StyleDroitinac) / 2
                StStSt(14).x2 = DSdToCSS
                StStSt(15).x1 = DSdToCN / 2 : StStSt(15).y1 = (CNo + StyleDroitinac) / 2
                StStSt(15).x2 = DSdToCNN
            End If
            ' In the mirrored case, DSdToCS places the vertical, and the DSdToCSS and DSdToCNN
            ' labels swap sides, so each stays over the part that ends at CSu or CNo respectively.
            If flagMatinSoir = True Then
                StStSt(6).x1 = DSdToCS : StStSt(6).y1 = 0 : StStSt(6).x2 = DSdToCS : StStSt(6).y2 = StyleDroitinac
                StStSt(11).x1 = DSdToCS : StStSt(11).y1 = StyleDroitinac / 2 : StStSt(11).x2 = StyleDroitinac
                StStSt(12).x1 = DSdToCS / 2 : StStSt(12).y1 = 0 : StStSt(12).x2 = DSdToCS
                StStSt(13).x1 = DSdToCS + DSdToCN / 2 : StStSt(13).y1 = 0
                StStSt(13).x2 = DSdToCN
                StStSt(14).x1 = DSdToCS / 2 : StStSt(14).y1 = (CSu + StyleDroitinac) / 2
                StStSt(14).x2 = DSdToCSS
                StStSt(15).x1 = DSdToCS + DSdToCN / 2 : StStSt(15).y1 = (CNo + StyleDroitinac) / 2
                StStSt(15).x2 = DSdToCNN
            End If
            ' Entries 16 to 19 chain the top edge from the left height through Ech1y just left of
            ' the vertical, Ech3y on it and Ech4y just right of it, to the right height; the 0.001
            ' offsets keep the x values distinct. When flagMatinSoir is True, Ech2y and Ech5y
            ' replace Ech1y and Ech4y.
            StStSt(16).x1 = 0 : If flagMatinSoir = False Then StStSt(16).y1 = CNo
            If flagMatinSoir = True Then StStSt(16).y1 = CSu
            StStSt(16).x2 = 0
            If flagMatinSoir = False Then StStSt(16).x2 = DSdToCN - 0.001
            If flagMatinSoir = False Then StStSt(16).y2 = Ech1y
            If flagMatinSoir = True Then StStSt(16).x2 = DSdToCS - 0.001
            If flagMatinSoir = True Then StStSt(16).y2 = Ech2y
            ' In a single-line If, every colon-separated statement after Then is conditional, so
            ' both x1 and y1 here depend on flagMatinSoir.
            If flagMatinSoir = False Then StStSt(17).x1 = DSdToCN - 0.001 : StStSt(17).y1 = Ech1y
            If flagMatinSoir = True Then StStSt(17).x1 = DSdToCS - 0.001
            If flagMatinSoir = True Then StStSt(17).y1 = Ech2y
            If flagMatinSoir = False Then StStSt(17).x2 = DSdToCN : StStSt(17).y2 = Ech3y
            If flagMatinSoir = True Then StStSt(17).x2 = DSdToCS : StStSt(17).y2 = Ech3y
            If flagMatinSoir = False Then StStSt(18).x1 = DSdToCN : StStSt(18).y1 = Ech3y
            If flagMatinSoir = True Then StStSt(18).x1 = DSdToCS : StStSt(18).y1 = Ech3y
            If flagMatinSoir = False Then StStSt(18).x2 = DSdToCN + 0.001 : StStSt(18).y2 = Ech4y
            If flagMatinSoir = True Then StStSt(18).x2 = DSdToCS + 0.001 : StStSt(18).y2 = Ech5y

            If flagMatinSoir = False Then StStSt(19).x1 = DSdToCN + 0.001
            If flagMatinSoir = False Then StStSt(19).y1 = Ech4y
            If flagMatinSoir = True Then StStSt(19).x1 = DSdToCS + 0.001
            If flagMatinSoir = True Then StStSt(19).y1 = Ech5y
            ' The last piece ends where entry 3 starts, which closes the outline.
            StStSt(19).x2 = CSSt
            If flagMatinSoir = False Then StStSt(19).y2 = CSu
            If flagMatinSoir = True Then StStSt(19).y2 = CNo
            If flagMatinSoir = False Then StStSt(20).x1 = DSdToCN + 0.001 : StStSt(20).y1 = Ech3y
            If flagMatinSoir = True Then StStSt(20).x1 = DSdToCS + 0.001 : StStSt(20).y1 = Ech3y
        End If
        ' Southern maxi figure, assigned exactly as in the northern block; only the hemisphere
        ' test differs.
        If FlagHemiSud = True And optStyleMaxi.Checked = True Then
            flagStyleConique = False
            flagStyleTronqué = False
            flagStyleGrandeLargeur = True
            upStStSt = 21
            ReDim StStSt(upStStSt)
            StStSt(0).x1 = -0.025 : StStSt(0).y1 = 0 : StStSt(0).x2 = CSSt + 0.025 : StStSt(0).y2 = 0
            StStSt(1).x1 = 0 : StStSt(1).y1 = 0 : StStSt(1).x2 = 0 : If flagMatinSoir = False Then StStSt(1).y2 = CNo
            If flagMatinSoir = True Then StStSt(1).y2 = CSu
            StStSt(2).x1 = 0 : StStSt(2).y1 = 0 : StStSt(2).x2 = 0 : StStSt(2).y2 = 0
            StStSt(3).x1 = CSSt : If flagMatinSoir = False Then StStSt(3).y1 = CSu
            If flagMatinSoir = True Then StStSt(3).y1 = CNo
            StStSt(3).x2 = CSSt : StStSt(3).y2 = 0
            StStSt(4).x1 = CSSt : StStSt(4).y1 = 0 : StStSt(4).x2 = 0 : StStSt(4).y2 = 0        'St1Sy1
            StStSt(5).x1 = -0.025 : StStSt(5).y1 = 0
            If flagMatinSoir = False Then
                StStSt(7).x1 = 0 : StStSt(7).y1 = CNo / 2 : StStSt(7).x2 = CNo
                StStSt(8).x1 = CSSt : StStSt(8).y1 = CSu / 2 : StStSt(8).x2 = CSu
            End If
            If flagMatinSoir = True Then
                StStSt(7).x1 = 0 : StStSt(7).y1 = CSu / 2 : StStSt(7).x2 = CSu
                StStSt(8).x1 = CSSt : StStSt(8).y1 = CNo / 2 : StStSt(8).x2 = CNo
            End If
            StStSt(9).x1 = CSty / 2 : StStSt(9).y1 = (CNo + CSu) / 2 : StStSt(9).x2 = CSty
            StStSt(10).x1 = CSSt / 2 : StStSt(10).y1 = 0 : StStSt(10).x2 = CSSt
            If flagMatinSoir = False Then
                StStSt(6).x1 = DSdToCN : StStSt(6).y1 = 0 : StStSt(6).x2 = DSdToCN : StStSt(6).y2 = StyleDroitinac
                StStSt(11).x1 = DSdToCN : StStSt(11).y1 = StyleDroitinac / 2 : StStSt(11).x2 = StyleDroitinac
                StStSt(12).x1 = DSdToCN / 2 : StStSt(12).y1 = 0 : StStSt(12).x2 = DSdToCN
                StStSt(13).x1 = DSdToCN + DSdToCS / 2 : StStSt(13).y1 = 0
                StStSt(13).x2 = DSdToCS
                StStSt(14).x1 = DSdToCN + DSdToCS / 2 : StStSt(14).y1 = (CSu + StyleDroitinac) / 2
                StStSt(14).x2 = DSdToCSS
                StStSt(15).x1 = DSdToCN / 2 : StStSt(15).y1 = (CNo + StyleDroitinac) / 2
                StStSt(15).x2 = DSdToCNN
            End If
            If flagMatinSoir = True Then
                StStSt(6).x1 = DSdToCS : StStSt(6).y1 = 0 : StStSt(6).x2 = DSdToCS : StStSt(6).y2 = StyleDroitinac
                StStSt(11).x1 = DSdToCS : StStSt(11).y1 = StyleDroitinac / 2 : StStSt(11).x2 = StyleDroitinac
                StStSt(12).x1 = DSdToCS / 2 : StStSt(12).y1 = 0 : StStSt(12).x2 = DSdToCS
                StStSt(13).x1 = DSdToCS + DSdToCN / 2 : StStSt(13).y1 = 0
                StStSt(13).x2 = DSdToCN
                StStSt(14).x1 = DSdToCS / 2 : StStSt(14).y1 = (CSu + StyleDroitinac) / 2
                StStSt(14).x2 = DSdToCSS
                StStSt(15).x1 = DSdToCS + DSdToCN / 2 : StStSt(15).y1 = (CNo + StyleDroitinac) / 2
                StStSt(15).x2 = DSdToCNN
            End If
            ' The top polyline is the same as in the northern block: with flagMatinSoir False it
            ' runs through (0, CNo), (DSdToCN - 0.001, Ech1y), (DSdToCN, Ech3y), (DSdToCN + 0.001,
            ' Ech4y) and (CSSt, CSu).
            StStSt(16).x1 = 0 : If flagMatinSoir = False Then StStSt(16).y1 = CNo
            If flagMatinSoir = True Then StStSt(16).y1 = CSu
            StStSt(16).x2 = 0
            If flagMatinSoir = False Then StStSt(16).x2 = DSdToCN - 0.001
            If flagMatinSoir = False Then StStSt(16).y2 = Ech1y
            If flagMatinSoir = True Then StStSt(16).x2 = DSdToCS - 0.001
            If flagMatinSoir = True Then StStSt(16).y2 = Ech2y
            If flagMatinSoir = False Then StStSt(17).x1 = DSdToCN - 0.001 : StStSt(17).y1 = Ech1y
            If flagMatinSoir = True Then StStSt(17).x1 = DSdToCS - 0.001
            If flagMatinSoir = True Then StStSt(17).y1 = Ech2y
            If flagMatinSoir = False Then StStSt(17).x2 = DSdToCN : StStSt(17).y2 = Ech3y
            If flagMatinSoir = True Then StStSt(17).x2 = DSdToCS : StStSt(17).y2 = Ech3y
            If flagMatinSoir = False Then StStSt(18).x1 = DSdToCN : StStSt(18).y1 = Ech3y
            If flagMatinSoir = True Then StStSt(18).x1 = DSdToCS : StStSt(18).y1 = Ech3y
            If flagMatinSoir = False Then StStSt(18).x2 = DSdToCN + 0.001 : StStSt(18).y2 = Ech4y
            If flagMatinSoir = True Then StStSt(18).x2 = DSdToCS + 0.001 : StStSt(18).y2 = Ech5y

            If flagMatinSoir = False Then StStSt(19).x1 = DSdToCN + 0.001
            If flagMatinSoir = False Then StStSt(19).y1 = Ech4y
            If flagMatinSoir = True Then StStSt(19).x1 = DSdToCS + 0.001
            If flagMatinSoir = True Then StStSt(19).y1 = Ech5y
            StStSt(19).x2 = CSSt
            If flagMatinSoir = False Then StStSt(19).y2 = CSu
            If flagMatinSoir = True Then StStSt(19).y2 = CNo
            If flagMatinSoir = False Then StStSt(20).x1 = DSdToCN + 0.001 : StStSt(20).y1 = Ech3y
            If flagMatinSoir = True Then StStSt(20).x1 = DSdToCS + 0.001 : StStSt(20).y1 = Ech3y
        End If


    End Sub

End Class
