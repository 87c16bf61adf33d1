' Converts the legal-hour network, stored as polar pairs (angle from HLeg.P, radius from
' EqTpHL.S), into drawing points around XcentreINAC, YcentreINAC for three framings. The first
' framing subtracts the cosine term from the centre Y and the other two add it, and each framing
' clips against different frame edges. Each variant splits records 1 to 96 into an HP run (1 to
' 48) and an EA run (48 to 96). It keeps records whose EqDate begins with "01" as label anchors in
' DCHlegHP and DCHlegEA, and turns any clipped point into (0,0). The shared helper then finds the
' bounding box of the kept points, which sizes the label markers. HLeg is emptied before that
' helper runs, so later angle reads use the copies held in the label arrays.
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------------------------------------------------------------
    '-- Filtre du réseau des Heures Légales
    Private Sub NORDFiltreHeuresLégales()

        Dim J As Integer
        Dim K As Integer
        Dim cpt As Integer
        Dim IDx As String
        Dim R1, q1, z1 As Single


        ' DCHleg holds label text by slot; both runs start again at slot 1, so the EA run writes
        ' over texts the HP run left there, and a run with more than 12 anchors would pass its
        ' bound.
        upDCHLeg = 12
        ReDim DCHleg(upDCHLeg)

        ' cpt is the next free anchor slot, shared by DCHleg and DCHlegHP.
        cpt = 1

        'Variables pour le filtre des points
        upLgHP = 48                                         'Nbre d'Heures légales pointées en HP
        ' LgHP is indexed by record number J, so slot 0 stays at (0,0), and the bounds helper
        ' starts its LgHP scan at 1.
        ReDim LgHP(upLgHP)
        upDCHLegHP = 6
        ' Sized for six anchors and trimmed to the real count after the loop; a seventh "01"
        ' record in this run would index past the bound.
        ReDim DCHlegHP(upDCHLegHP)

        J = 1
        Do
            IDx = EqTpHL(J).EqDate
            ' Only the two-character prefix of EqDate decides whether the record becomes a label
            ' anchor.
            IDx = Mid(EqTpHL(J).EqDate, 1, 2)
            If IDx = "01" Then
                ' Text comes from a fixed map of record index to label. A "01" record at any other
                ' index keeps whatever DCHleg(cpt) already holds.
                If J = 7 Then DCHleg(cpt).D = "  1 / 01"
                If J = 18 Then DCHleg(cpt).D = "  1 / 02"
                If J = 23 Then DCHleg(cpt).D = "  1 / 03"
                If J = 32 Then DCHleg(cpt).D = "  1 / 04"
                If J = 39 Then DCHleg(cpt).D = "  1 / 05"
                If J = 43 Then DCHleg(cpt).D = "  1 / 06"
                DCHlegHP(cpt).D = DCHleg(cpt).D
                ' Angle and radius are copied here because HLeg is emptied further down, before
                ' the label positions are computed.
                DCHlegHP(cpt).mp = HLeg(J).mp
                DCHlegHP(cpt).P = HLeg(J).P
                DCHlegHP(cpt).i = EqTpHL(J).S
                cpt = cpt + 1
            End If

            ' Polar to cartesian, with Angle in radians for Math.Sin and Math.Cos: centre (100,
            ' 100), radius 10 and angle 0 give X = 100 + 10·sin 0 = 100 and Y = 100 − 10·cos 0 =
            ' 90.
            Angle = HLeg(J).P
            R1 = EqTpHL(J).S
            LgHP(J).X = XcentreINAC + R1 * Math.Sin(Angle)
            LgHP(J).Y = YcentreINAC - R1 * Math.Cos(Angle)

            ' (0,0) serves as the not-drawn marker. The bounds helper skips any point with a zero
            ' coordinate, so clipped points do not widen the box.
            If LgHP(J).Y < 0 Then
                LgHP(J).X = 0 : LgHP(J).Y = 0
            End If
            ' A point lying exactly on the centre, as a zero radius gives, is hidden the same way.
            If LgHP(J).X = CSng(XcentreINAC) And LgHP(J).Y = CSng(YcentreINAC) Then
                LgHP(J).X = 0 : LgHP(J).Y = 0
            End If
            ' R, V and B are carried over from the record unchanged.
            LgHP(J).R = EqTpHL(J).R
            LgHP(J).V = EqTpHL(J).V
            LgHP(J).B = EqTpHL(J).B

            J = J + 1
        Loop Until J > 48
        ' Trims the label array to the anchors actually found; with six found the bound stays 6.
        upDCHLegHP = cpt - 1
        ReDim Preserve DCHlegHP(upDCHLegHP)

        ' Restarting cpt makes the EA anchors reuse DCHleg slots from 1.
        cpt = 1

        'Variables pour le filtre des points
        K = 1
        ' The run covers records 48 to 96 inclusive, which is 49 points, so record 48 is stored
        ' both as LgHP(48) and as lgEA(1).
        upLgEA = 49                                         'Nbre d'Heures légales pointées en EA
        ReDim lgEA(upLgEA)
        upDCHLegEA = 6
        ReDim DCHlegEA(upDCHLegEA)
        ' J walks the source records while K walks lgEA from 1, so lgEA(K) holds record K + 47: K
        ' = 1 is record 48 and K = 49 is record 96.
        J = 48
        Do
            IDx = EqTpHL(J).EqDate
            IDx = Mid(EqTpHL(J).EqDate, 1, 2)
            If IDx = "01" Then
                If J = 50 Then DCHleg(cpt).D = "  1 / 07"
                If J = 55 Then DCHleg(cpt).D = "  1 / 08"
                If J = 62 Then DCHleg(cpt).D = "  1 / 09"
                If J = 73 Then DCHleg(cpt).D = "  1 / 10"
                If J = 80 Then DCHleg(cpt).D = "  1 / 11"
                If J = 87 Then DCHleg(cpt).D = "  1 / 12"
                DCHlegEA(cpt).D = DCHleg(cpt).D
                DCHlegEA(cpt).mp = HLeg(J).mp
                DCHlegEA(cpt).P = HLeg(J).P
                DCHlegEA(cpt).i = EqTpHL(J).S
                cpt = cpt + 1
            End If

            Angle = HLeg(J).P
            R1 = EqTpHL(J).S
            lgEA(K).X = XcentreINAC + R1 * Math.Sin(Angle)
            lgEA(K).Y = YcentreINAC - R1 * Math.Cos(Angle)
            If lgEA(K).Y < 0 Then
                lgEA(K).X = 0 : lgEA(K).Y = 0
            End If
            If lgEA(K).X = CSng(XcentreINAC) And lgEA(K).Y = CSng(YcentreINAC) Then
                lgEA(K).X = 0 : lgEA(K).Y = 0
            End If
            lgEA(K).R = EqTpHL(J).R
            lgEA(K).V = EqTpHL(J).V
            lgEA(K).B = EqTpHL(J).B

            K = K + 1
            J = J + 1
        Loop Until J > 96
        upDCHLegEA = cpt - 1
        ReDim Preserve DCHlegEA(upDCHLegEA)

        ' After this, any second call needs HLeg refilled first.
        ReDim HLeg(0)

        ' Must follow the filling of both point arrays, since it derives xXmin, xXmax, yYmin and
        ' yYmax from them.
        NORDFiltreLimiteDesPointsHeureLégale()

        XHLMin = xXmin
        YHLMin = yYmin
        XHLMax = xXmax
        YHLMax = yYmax
        LHLCad = XHLMax - XHLMin
        HHLCad = YHLMax - YHLMin
        Dim R2 As Single
        ' R2 takes the larger side divided by 1000; for a square box the >= test picks the height,
        ' which has the same value.
        If LHLCad > HHLCad Then R2 = LHLCad / 1000!
        If HHLCad >= LHLCad Then R2 = HHLCad / 1000!

        ' Example: a box 500 wide and 300 high gives R2 = 500 / 1000 = 0.5, then 6 × 0.5 = 3. Each
        ' label marker then has size 3, and its position moves 1.5 down in X and 1.5 up in Y from
        ' its anchor.
        R2 = 6 * R2
        ' Reads indices 1 to 6 whatever upDCHLegHP was trimmed to, so each run needs six anchors
        ' for these reads to stay in range.
        J = 1 : Do
            Angle = DCHlegHP(J).P
            R1 = DCHlegHP(J).i
            DCHlegHP(J).X = CSng(XcentreINAC + R1 * Math.Sin(Angle)) - R2 / 2
            DCHlegHP(J).Y = CSng(YcentreINAC - R1 * Math.Cos(Angle)) + R2 / 2
            ' Same Y clipping as the points, but with no centre check for labels.
            If DCHlegHP(J).Y < 0 Then
                DCHlegHP(J).X = 0 : DCHlegHP(J).Y = 0
            End If
            DCHlegHP(J).R = R2

            J = J + 1
        Loop Until J > 6

        J = 1 : Do
            Angle = DCHlegEA(J).P
            R1 = DCHlegEA(J).i
            DCHlegEA(J).X = CSng(XcentreINAC + R1 * Math.Sin(Angle)) - R2 / 2
            DCHlegEA(J).Y = CSng(YcentreINAC - R1 * Math.Cos(Angle)) + R2 / 2
            If DCHlegEA(J).Y < 0 Then
                DCHlegEA(J).X = 0 : DCHlegEA(J).Y = 0
            End If
            DCHlegEA(J).R = R2

            J = J + 1
        Loop Until J > 6

        ' Raised last, once every array holds its final values.
        flagHeuresLégalesFait = True
    End Sub

    '---------------------------------------------------------------------------------------------------
    '-- Affichage du réseau des Heures Légales côté NORDEST
    Private Sub NORDFiltreHeuresLégalesNORDEST()

        ' Follows the same steps as NORDFiltreHeuresLégales, except that the cosine term is added
        ' to the centre Y and clipping tests both axes against −0.02.
        Dim K As Integer
        Dim J As Integer
        Dim cpt As Integer
        Dim IDx As String
        Dim R1, q1, z1 As Single


        upDCHLeg = 12
        ReDim DCHleg(upDCHLeg)

        cpt = 1

        'Variables pour le filtre des points
        upLgHP = 48                                         'Nbre d'Heures légales pointées en HP
        ReDim LgHP(upLgHP)
        upDCHLegHP = 6
        ReDim DCHlegHP(upDCHLegHP)

        J = 1
        Do
            IDx = EqTpHL(J).EqDate
            IDx = Mid(EqTpHL(J).EqDate, 1, 2)
            If IDx = "01" Then
                If J = 7 Then DCHleg(cpt).D = "  1 / 01"
                If J = 18 Then DCHleg(cpt).D = "  1 / 02"
                If J = 23 Then DCHleg(cpt).D = "  1 / 03"
                If J = 32 Then DCHleg(cpt).D = "  1 / 04"
                If J = 39 Then DCHleg(cpt).D = "  1 / 05"
                If J = 43 Then DCHleg(cpt).D = "  1 / 06"
                DCHlegHP(cpt).D = DCHleg(cpt).D
                DCHlegHP(cpt).mp = HLeg(J).mp
                DCHlegHP(cpt).P = HLeg(J).P
                DCHlegHP(cpt).i = EqTpHL(J).S
                cpt = cpt + 1
            End If

            Angle = HLeg(J).P
            R1 = EqTpHL(J).S
            LgHP(J).X = XcentreINAC + R1 * Math.Sin(Angle)
            ' Adding the cosine term gives, for centre (100, 100), radius 10 and angle 0, Y = 110
            ' instead of 90.
            LgHP(J).Y = YcentreINAC + R1 * Math.Cos(Angle)

            ' The 0.02 tolerance keeps a point at −0.01 but hides one at −0.03. This variant has
            ' no centre check.
            If LgHP(J).X < -0.02 Then
                LgHP(J).X = 0 : LgHP(J).Y = 0
            End If
            If LgHP(J).Y < -0.02 Then
                LgHP(J).X = 0 : LgHP(J).Y = 0
            End If
            LgHP(J).R = EqTpHL(J).R
            LgHP(J).V = EqTpHL(J).V
            LgHP(J).B = EqTpHL(J).B

            J = J + 1
        Loop Until J > 48
        upDCHLegHP = cpt - 1
        ReDim Preserve DCHlegHP(upDCHLegHP)

        cpt = 1

        'Variables pour le filtre des points
        K = 1
        upLgEA = 49                                         'Nbre d'Heures légales pointées en EA
        ReDim lgEA(upLgEA)
        upDCHLegEA = 6
        ReDim DCHlegEA(upDCHLegEA)
        ' As in the first variant, record 48 feeds both LgHP(48) and lgEA(1).
        J = 48
        Do
            IDx = EqTpHL(J).EqDate
            IDx = Mid(EqTpHL(J).EqDate, 1, 2)
            If IDx = "01" Then
                If J = 50 Then DCHleg(cpt).D = "  1 / 07"
                If J = 55 Then DCHleg(cpt).D = "  1 / 08"
                If J = 62 Then DCHleg(cpt).D = "  1 / 09"
                If J = 73 Then DCHleg(cpt).D = "  1 / 10"
                If J = 80 Then DCHleg(cpt).D = "  1 / 11"
                If J = 87 Then DCHleg(cpt).D = "  1 / 12"
                DCHlegEA(cpt).D = DCHleg(cpt).D
                DCHlegEA(cpt).mp = HLeg(J).mp
                DCHlegEA(cpt).P = HLeg(J).P
                DCHlegEA(cpt).i = EqTpHL(J).S
                cpt = cpt + 1
            End If

            Angle = HLeg(J).P
            R1 = EqTpHL(J).S
            lgEA(K).X = XcentreINAC + R1 * Math.Sin(Angle)
            lgEA(K).Y = YcentreINAC + R1 * Math.Cos(Angle)
            If lgEA(K).X < -0.02 Then
                lgEA(K).X = 0 : lgEA(K).Y = 0
            End If
            If lgEA(K).Y < -0.02 Then
                lgEA(K).X = 0 : lgEA(K).Y = 0
            End If
            lgEA(K).R = EqTpHL(J).R
            lgEA(K).V = EqTpHL(J).V
            lgEA(K).B = EqTpHL(J).B

            K = K + 1
            J = J + 1
        Loop Until J > 96
        upDCHLegEA = cpt - 1
        ReDim Preserve DCHlegEA(upDCHLegEA)

        ' Angles used below come from the copies in DCHlegHP and DCHlegEA.
        ReDim HLeg(0)

        NORDFiltreLimiteDesPointsHeureLégale()

        XHLMin = xXmin
        YHLMin = yYmin
        XHLMax = xXmax
        YHLMax = yYmax
        LHLCad = XHLMax - XHLMin
        HHLCad = YHLMax - YHLMin
        Dim R2 As Single
        If LHLCad > HHLCad Then R2 = LHLCad / 1000!
        If HHLCad >= LHLCad Then R2 = HHLCad / 1000!

        ' Marker size follows the same rule: six thousandths of the larger box side.
        R2 = 6 * R2
        J = 1 : Do
            Angle = DCHlegHP(J).P
            R1 = DCHlegHP(J).i
            DCHlegHP(J).X = CSng(XcentreINAC + R1 * Math.Sin(Angle)) - R2 / 2
            DCHlegHP(J).Y = CSng(YcentreINAC + R1 * Math.Cos(Angle)) + R2 / 2
            ' Labels are clipped with the same two tests as the points.
            If DCHlegHP(J).X < -0.02 Then
                DCHlegHP(J).X = 0 : DCHlegHP(J).Y = 0
            End If
            If DCHlegHP(J).Y < -0.02 Then
                DCHlegHP(J).X = 0 : DCHlegHP(J).Y = 0
            End If
            DCHlegHP(J).R = R2

            J = J + 1
        Loop Until J > 6

        J = 1 : Do
            Angle = DCHlegEA(J).P
            R1 = DCHlegEA(J).i
            DCHlegEA(J).X = CSng(XcentreINAC + R1 * Math.Sin(Angle)) - R2 / 2
            DCHlegEA(J).Y = CSng(YcentreINAC + R1 * Math.Cos(Angle)) + R2 / 2
            If DCHlegEA(J).X < -0.02 Then
                DCHlegEA(J).X = 0 : DCHlegEA(J).Y = 0
            End If
            If DCHlegEA(J).Y < -0.02 Then
                DCHlegEA(J).X = 0 : DCHlegEA(J).Y = 0
            End If
            DCHlegEA(J).R = R2

            J = J + 1
        Loop Until J > 6

        flagHeuresLégalesFait = True
    End Sub

    '---------------------------------------------------------------------------------------------------
    '-- Filtre et affichage du réseau des Heures Légales côté NORD OUEST
    Private Sub NORDFiltreHeuresLégalesNORDOUEST()


        ' Uses the same Y formula and lower-Y clipping as the NORDEST variant, but clips X against
        ' the right edge LargeurCadre instead of against zero.
        Dim K As Integer
        Dim J As Integer
        Dim cpt As Integer
        Dim IDx As String
        Dim R1, q1, z1 As Single


        upDCHLeg = 12
        ReDim DCHleg(upDCHLeg)

        cpt = 1

        'Variables pour le filtre des points
        upLgHP = 48                                         'Nbre d'Heures légales pointées en HP
        ReDim LgHP(upLgHP)
        upDCHLegHP = 6
        ReDim DCHlegHP(upDCHLegHP)

        J = 1
        Do
            IDx = EqTpHL(J).EqDate
            IDx = Mid(EqTpHL(J).EqDate, 1, 2)
            If IDx = "01" Then
                If J = 7 Then DCHleg(cpt).D = "  1 / 01"
                If J = 18 Then DCHleg(cpt).D = "  1 / 02"
                If J = 23 Then DCHleg(cpt).D = "  1 / 03"
                If J = 32 Then DCHleg(cpt).D = "  1 / 04"
                If J = 39 Then DCHleg(cpt).D = "  1 / 05"
                If J = 43 Then DCHleg(cpt).D = "  1 / 06"
                DCHlegHP(cpt).D = DCHleg(cpt).D
                DCHlegHP(cpt).mp = HLeg(J).mp
                DCHlegHP(cpt).P = HLeg(J).P
                DCHlegHP(cpt).i = EqTpHL(J).S
                cpt = cpt + 1
            End If

            Angle = HLeg(J).P
            R1 = EqTpHL(J).S
            LgHP(J).X = XcentreINAC + R1 * Math.Sin(Angle)
            LgHP(J).Y = YcentreINAC + R1 * Math.Cos(Angle)

            ' With LargeurCadre at 800, a point at X = 800.01 is kept and one at 800.05 becomes
            ' (0,0).
            If LgHP(J).X > LargeurCadre + 0.02 Then
                LgHP(J).X = 0 : LgHP(J).Y = 0
            End If
            If LgHP(J).Y < -0.02 Then
                LgHP(J).X = 0 : LgHP(J).Y = 0
            End If
            LgHP(J).R = EqTpHL(J).R
            LgHP(J).V = EqTpHL(J).V
            LgHP(J).B = EqTpHL(J).B

            J = J + 1
        Loop Until J > 48
        upDCHLegHP = cpt - 1
        ReDim Preserve DCHlegHP(upDCHLegHP)

        cpt = 1

        'Variables pour le filtre des points
        K = 1
        upLgEA = 49                                         'Nbre d'Heures légales pointées en EA
        ReDim lgEA(upLgEA)
        upDCHLegEA = 6
        ReDim DCHlegEA(upDCHLegEA)
        J = 48
        Do
            IDx = EqTpHL(J).EqDate
            IDx = Mid(EqTpHL(J).EqDate, 1, 2)
            If IDx = "01" Then
                If J = 50 Then DCHleg(cpt).D = "  1 / 07"
                If J = 55 Then DCHleg(cpt).D = "  1 / 08"
                If J = 62 Then DCHleg(cpt).D = "  1 / 09"
                If J = 73 Then DCHleg(cpt).D = "  1 / 10"
                If J = 80 Then DCHleg(cpt).D = "  1 / 11"
                If J = 87 Then DCHleg(cpt).D = "  1 / 12"
                DCHlegEA(cpt).D = DCHleg(cpt).D
                DCHlegEA(cpt).mp = HLeg(J).mp
                DCHlegEA(cpt).P = HLeg(J).P
                DCHlegEA(cpt).i = EqTpHL(J).S
                cpt = cpt + 1
            End If

            Angle = HLeg(J).P
            R1 = EqTpHL(J).S
            lgEA(K).X = XcentreINAC + R1 * Math.Sin(Angle)
            lgEA(K).Y = YcentreINAC + R1 * Math.Cos(Angle)
            If lgEA(K).X > LargeurCadre + 0.02 Then
                lgEA(K).X = 0 : lgEA(K).Y = 0
            End If
            If lgEA(K).Y < -0.02 Then
                lgEA(K).X = 0 : lgEA(K).Y = 0
            End If
            lgEA(K).R = EqTpHL(J).R
            lgEA(K).V = EqTpHL(J).V
            lgEA(K).B = EqTpHL(J).B

            K = K + 1
            J = J + 1
        Loop Until J > 96
        upDCHLegEA = cpt - 1
        ReDim Preserve DCHlegEA(upDCHLegEA)

        ' Angles needed after this point are the copies in the label arrays.
        ReDim HLeg(0)

        NORDFiltreLimiteDesPointsHeureLégale()

        XHLMin = xXmin
        YHLMin = yYmin
        XHLMax = xXmax
        YHLMax = yYmax
        LHLCad = XHLMax - XHLMin
        HHLCad = YHLMax - YHLMin
        Dim R2 As Single
        If LHLCad > HHLCad Then R2 = LHLCad / 1000!
        If HHLCad >= LHLCad Then R2 = HHLCad / 1000!

        ' Same marker sizing as in the other variants.
        R2 = 6 * R2
        J = 1 : Do
            Angle = DCHlegHP(J).P
            R1 = DCHlegHP(J).i
            DCHlegHP(J).X = CSng(XcentreINAC + R1 * Math.Sin(Angle)) - R2 / 2
            DCHlegHP(J).Y = CSng(YcentreINAC + R1 * Math.Cos(Angle)) + R2 / 2
            ' Labels get the same right-edge and lower-Y tests as the points.
            If DCHlegHP(J).X > LargeurCadre + 0.02 Then
                DCHlegHP(J).X = 0 : DCHlegHP(J).Y = 0
            End If
            If DCHlegHP(J).Y < -0.02 Then
                DCHlegHP(J).X = 0 : DCHlegHP(J).Y = 0
            End If
            DCHlegHP(J).R = R2

            J = J + 1
        Loop Until J > 6

        J = 1 : Do
            Angle = DCHlegEA(J).P
            R1 = DCHlegEA(J).i
            DCHlegEA(J).X = CSng(XcentreINAC + R1 * Math.Sin(Angle)) - R2 / 2
            DCHlegEA(J).Y = CSng(YcentreINAC + R1 * Math.Cos(Angle)) + R2 / 2
            If DCHlegEA(J).X > LargeurCadre + 0.02 Then
                DCHlegEA(J).X = 0 : DCHlegEA(J).Y = 0
            End If
            If DCHlegEA(J).Y < -0.02 Then
                DCHlegEA(J).X = 0 : DCHlegEA(J).Y = 0
            End If
            DCHlegEA(J).R = R2

            J = J + 1
        Loop Until J > 6

        ' Set after labels and bounds are final.
        flagHeuresLégalesFait = True
    End Sub

    '---------------------------------------------------------------------------------------------------
    'Cs Recherche des Dim des points de tracés
    Private Sub NORDFiltreLimiteDesPointsHeureLégale()

        ''''' Déclaration de variables '''''''''''''''''''''''''''''''''''''''''''
        Dim J As Integer
        ' k is the next lgEA index to scan once a seed is found, and stays 0 while no qualifying
        ' lgEA point exists.
        Dim k As Integer

        'Filtre de recherche des limites des points de l'Ecliptique
        For J = 0 To upLgEA
            ' A point counts only when both coordinates are nonzero. This excludes the (0,0)
            ' markers, lgEA(0), which the callers never fill, and any real point with an exactly
            ' zero coordinate.
            If lgEA(J).X <> 0 And lgEA(J).Y <> 0 Then
                'Valeur minimale de X dans le dessin  !
                xXmin = lgEA(J).X
                xXmax = lgEA(J).X
                yYmin = lgEA(J).Y
                yYmax = lgEA(J).Y
                ' Scanning resumes after the seed so it is not compared with itself.
                k = J + 1
                Exit For
            End If
        Next J
        ' If no lgEA point qualifies, k stays 0 and the first kept LgHP point seeds the min/max.
        For J = k To upLgEA
            If lgEA(J).X <> 0 And lgEA(J).Y <> 0 Then
                ' Running minimum; an equal or larger value leaves it unchanged.
                If xXmin <= lgEA(J).X Then
                    xXmin = xXmin
                Else : xXmin = lgEA(J).X
                End If
                If yYmin <= lgEA(J).Y Then
                    yYmin = yYmin
                Else : yYmin = lgEA(J).Y
                End If
                ' Running maximum; an equal or smaller value leaves it unchanged.
                If xXmax >= lgEA(J).X Then
                    xXmax = xXmax
                Else
                    xXmax = lgEA(J).X
                End If
                If yYmax >= lgEA(J).Y Then
                    yYmax = yYmax
                Else : yYmax = lgEA(J).Y
                End If
            End If
        Next J
        ' Starts at 1 because LgHP(0) is never filled.
        For J = 1 To upLgHP
            If LgHP(J).X <> 0 And LgHP(J).Y <> 0 Then
                If k = 0 Then
                    xXmin = LgHP(J).X
                    xXmax = LgHP(J).X
                    yYmin = LgHP(J).Y
                    yYmax = LgHP(J).Y
                    ' Setting k stops later HP points from reseeding the box.
                    k = 1
                End If
                If xXmin <= LgHP(J).X Then
                    xXmin = xXmin
                Else : xXmin = LgHP(J).X
                End If
                If yYmin <= LgHP(J).Y Then
                    yYmin = yYmin
                Else : yYmin = LgHP(J).Y
                End If
                If xXmax >= LgHP(J).X Then
                    xXmax = xXmax
                Else
                    xXmax = LgHP(J).X
                End If
                If yYmax >= LgHP(J).Y Then
                    yYmax = yYmax
                Else : yYmax = LgHP(J).Y
                End If
            End If
        Next J
        ' If no point in either array qualifies, these take whatever xXmin, xXmax, yYmin and yYmax
        ' held before the call.
        XHLMin = xXmin        'Valeur minimale de X dans le dessin
        XHLMax = xXmax        'Valeur maximale de X dans le dessin
        YHLMin = yYmin        'Valeur minimale de Y dans le dessin
        YHLMax = yYmax
        'Fin du filtre
    End Sub

End Class
