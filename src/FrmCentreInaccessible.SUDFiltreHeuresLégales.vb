' Turns precomputed south-facing tables into drawable point arrays kept in form-level fields. The
' meridian curve comes from MTMinac, and the legal-hour curves come from EqTpHL radii and HLeg
' angles. Each builder copies positions and colours into fresh arrays and takes the entries whose
' date starts with "01" as month markers. It then frees its source array and calls a bounds
' routine that fills the shared xXmin, yYmin, xXmax and yYmax. The marker size D3 comes from those
' bounds or from the frame size, and a done flag is raised last. The source tables must be filled
' before a builder runs, and HLeg must be refilled before an hour builder runs again, since each
' one shrinks it to one element.
Imports System.Math
Partial Public Class FrmCentreInaccessible
	Inherits System.Windows.Forms.Form


    '    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '    'SOUS PROGRAMME : Filtre Methode de la méridienne SUD
    '    '' 01 FÉVRIER 2015
    '    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub FiltreMéridienneSUD()

        Dim i As Integer
        Dim j As Integer
        Dim r As Integer
        Dim Da As String
        Dim D3 As Single


        'Création du tableau des pts de la méridienne pour le Sud
        upDMéri = upMTMinac 'entier
        ' DMéri takes the same upper bound as MTMinac so indices match one-to-one; slot 0 stays
        ' unused because the loop starts at 1.
        ReDim DMéri(upDMéri)
        'Création du tableau des pts de la méridienne horizontale pour le Sud
        upDCMéri = 12  'entier "12"
        ' Thirteen slots, 0 to 12, for month markers; filling starts at index 0, so at most 13
        ' entries whose date starts with "01" fit.
        ReDim DCMéri(upDCMéri)
        j = 0

        r = 0
        For i = 1 To upMTMinac
            Da = MTMinac(i).EqDate


            ' Only the first two characters of EqDate are compared with "01". Each match takes the
            ' next DCMéri slot j, but the label D is set only when i is one of the listed indices
            ' (1, 32, 60 … 335), so a match at any other index keeps an empty label.
            Da = Mid(MTMinac(i).EqDate, 1, 2)
            If Da = "01" Then
                If i = 1 Then
                    DCMéri(j).D = "1/01"
                    DCMéri(j).X = MTMinac(i).XPi
                    DCMéri(j).Y = MTMinac(i).YPi
                End If
                If i = 32 Then
                    DCMéri(j).D = "1/02"
                    DCMéri(j).X = MTMinac(i).XPi
                    DCMéri(j).Y = MTMinac(i).YPi
                End If
                If i = 60 Then
                    DCMéri(j).D = "1/03"
                    DCMéri(j).X = MTMinac(i).XPi
                    DCMéri(j).Y = MTMinac(i).YPi
                End If
                If i = 91 Then
                    DCMéri(j).D = "1/04"
                    DCMéri(j).X = MTMinac(i).XPi
                    DCMéri(j).Y = MTMinac(i).YPi
                End If
                If i = 121 Then
                    DCMéri(j).D = "1/05"
                    DCMéri(j).X = MTMinac(i).XPi
                    DCMéri(j).Y = MTMinac(i).YPi
                End If
                If i = 152 Then
                    DCMéri(j).D = "1/06"
                    DCMéri(j).X = MTMinac(i).XPi
                    DCMéri(j).Y = MTMinac(i).YPi
                End If
                If i = 182 Then
                    DCMéri(j).D = "1/07"
                    DCMéri(j).X = MTMinac(i).XPi
                    DCMéri(j).Y = MTMinac(i).YPi
                End If
                If i = 213 Then
                    DCMéri(j).D = "1/08"
                    DCMéri(j).X = MTMinac(i).XPi
                    DCMéri(j).Y = MTMinac(i).YPi
                End If
                If i = 244 Then
                    DCMéri(j).D = "1/09"
                    DCMéri(j).X = MTMinac(i).XPi
                    DCMéri(j).Y = MTMinac(i).YPi
                End If
                If i = 274 Then
                    DCMéri(j).D = "1/10"
                    DCMéri(j).X = MTMinac(i).XPi
                    DCMéri(j).Y = MTMinac(i).YPi
                End If
                If i = 305 Then
                    DCMéri(j).D = "1/11"
                    DCMéri(j).X = MTMinac(i).XPi
                    DCMéri(j).Y = MTMinac(i).YPi
                End If
                If i = 335 Then
                    DCMéri(j).D = "1/12"
                    DCMéri(j).X = MTMinac(i).XPi
                    DCMéri(j).Y = MTMinac(i).YPi
                End If
                ' P and L are copied for every match, whether or not a label was set above.
                DCMéri(j).P = MTMinac(i).P
                DCMéri(j).L = MTMinac(i).A
                j = j + 1
            End If

            ' Every MTMinac point is copied into DMéri, marker or not.
            DMéri(i).X = MTMinac(i).XPi
            DMéri(i).Y = MTMinac(i).YPi
            DMéri(i).R = MTMinac(i).R
            DMéri(i).V = MTMinac(i).V
            DMéri(i).B = MTMinac(i).B
        Next


        'Création du tableau des pts de la méridienne horizontale pour le Sud
        upMHP = 183 'entier
        ' MHP and MEA have slots 0 to 183; filling starts at 1, so slot 0 stays at zero and the
        ' bounds check skips it.
        ReDim MHP(upMHP)
        j = 1
        ' Wraps the year: the tail of DMéri from index 355 goes first, and the head follows it.
        For i = 355 To upDMéri
            MHP(j).X = DMéri(i).X
            MHP(j).Y = DMéri(i).Y
            MHP(j).R = DMéri(i).R
            MHP(j).V = DMéri(i).V
            MHP(j).B = DMéri(i).B
            j = j + 1
        Next

        ' Stepping back one makes the first point of the next loop overwrite the last point
        ' written above. For example, with upDMéri = 365, slots 1–10 hold points 355–364 and slots
        ' 11–181 hold points 1–171.
        j = j - 1
        For i = 1 To 171
            MHP(j).X = DMéri(i).X
            MHP(j).Y = DMéri(i).Y
            MHP(j).R = DMéri(i).R
            MHP(j).V = DMéri(i).V
            MHP(j).B = DMéri(i).B
            j = j + 1
        Next

        'Remplissage de DMEA
        upMEA = 183
        ReDim MEA(upMEA)

        j = 1
        ' The middle block, indices 172 to 354 (183 points), fills MEA slots 1 to 183 exactly.
        For i = 172 To 354
            MEA(j).X = DMéri(i).X
            MEA(j).Y = DMéri(i).Y
            MEA(j).R = DMéri(i).R
            MEA(j).V = DMéri(i).V
            MEA(j).B = DMéri(i).B
            j = j + 1
        Next

        ' Releases the full table; only MHP, MEA and DCMéri are kept.
        ReDim DMéri(0)

        ' The bounds routine writes to the shared xXmin… fields, which are copied to the meridian
        ' fields below; the marker size, however, uses the frame size.
        Call LimiteDesPointsMéridienneSUD()
        XMMin = xXmin
        YMMin = yYmin
        XMMax = xXmax
        YMMax = yYmax
        LMCad = CSng(LargeurCadre)
        HMCad = CSng(HauteurCadre)

        ' D3 is a thousandth of the larger frame side, then doubled: an 800 by 600 frame gives
        ' 0.8, then 1.6. When width equals height, the first test takes the width and the second
        ' is false.
        If LMCad >= HMCad Then D3 = LMCad / 1000
        If HMCad > LMCad Then D3 = HMCad / 1000


        D3 = D3 * 2
        For j = 0 To upDCMéri
            ' Angle is a form-level field, not a local, so its last value stays visible to other
            ' code after this loop.
            Angle = DCMéri(j).P 'l'angle vertical par rapport au Nord
            ' Both branches assign the same values. Every slot therefore ends with Xe and Ye equal
            ' to X and Y and R equal to D3, and a slot whose X is 0 gets Ye = -20.
            If Angle <= PI Then
                DCMéri(j).Xe = DCMéri(j).X
                DCMéri(j).Ye = DCMéri(j).Y
                DCMéri(j).R = D3
                If DCMéri(j).X = 0 Then DCMéri(j).Ye = -20
            End If
            If Angle > PI Then
                DCMéri(j).Xe = DCMéri(j).X
                DCMéri(j).Ye = DCMéri(j).Y
                DCMéri(j).R = D3
                If DCMéri(j).X = 0 Then DCMéri(j).Ye = -20
            End If
        Next

        ' Tells the rest of the form that the meridian arrays are ready.
        flagMéridienneTMFait = True

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'SOUS PROGRAMME :
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub LimiteDesPointsMéridienneSUD()

        ' Computes the bounding box of the points of MEA, then MHP, into the shared xXmin, yYmin,
        ' xXmax and yYmax. A point with X or Y equal to 0 counts as absent and is skipped.
        Dim i As Integer
        Dim j As Integer


        '-----1) EQUATEUR VERTICAL------------
        For i = 0 To upMEA

            ' The first point with both coordinates non-zero seeds all four bounds, and the scan
            ' resumes just after it. If no such point exists, j stays 0 and the bounds keep their
            ' earlier values.
            If (MEA(i).X <> 0) And (MEA(i).Y <> 0) Then
                xXmin = MEA(i).X 'premier point
                xXmax = MEA(i).X
                yYmin = MEA(i).Y
                yYmax = MEA(i).Y 'point maxi
                j = i + 1
                Exit For
            End If
        Next
        'Recherche de tous les autres points...
        For i = j To upMEA
            If (MEA(i).X <> 0) And (MEA(i).Y <> 0) Then
                ' Each test keeps the current bound or takes the point's coordinate, giving a
                ' running minimum and maximum.
                If xXmin <= MEA(i).X Then xXmin = xXmin Else xXmin = MEA(i).X
                If yYmin <= MEA(i).Y Then yYmin = yYmin Else yYmin = MEA(i).Y

                If xXmax >= MEA(i).X Then xXmax = xXmax Else xXmax = MEA(i).X
                If yYmax >= MEA(i).Y Then yYmax = yYmax Else yYmax = MEA(i).Y
            End If
        Next

        '-----2) MERIDIENNE HORIZONTALE ------------
        For i = 1 To upMHP
            ' MHP is scanned from 1, since its slot 0 is never filled, and it widens the box
            ' already seeded from MEA.
            If (MHP(i).X <> 0) And (MHP(i).Y <> 0) Then
                If xXmin <= MHP(i).X Then xXmin = xXmin Else xXmin = MHP(i).X
                If yYmin <= MHP(i).Y Then yYmin = yYmin Else yYmin = MHP(i).Y

                If xXmax >= MHP(i).X Then xXmax = xXmax Else xXmax = MHP(i).X
                If yYmax >= MHP(i).Y Then yYmax = yYmax Else yYmax = MHP(i).Y
            End If

        Next

    End Sub

    '    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '    'SOUS PROGRAMME :Det Note Traçage 12 heures légales SUD - 29 NOVEMBRE 2014
    '    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub SUDFiltreHeuresLégales()

        ' Builds the legal-hour points in two halves: entries 1–48 go to lgEA and entries 48–96 go
        ' to LgHP. The month markers of each half go to DCHlegEA and DCHlegHP.
        Dim i As Integer
        Dim j As Integer
        Dim x As Integer
        Dim Da As String
        Dim D3 As Single
        Dim ii As Single

        'Création du tableau des pts de la méridienne horizontale pour le Sud
        upDCHLeg = 12  'entier 12
        ' DCHleg only holds labels for a moment. The second half restarts j at 1 and overwrites
        ' the first half's labels after DCHlegEA has copied them.
        ReDim DCHleg(upDCHLeg)

        'Remplissage de DCHleg
        j = 1
        'Création du tableau des pts de la méridienne horizontale pour le Sud

        upLgEA = 48
        ' lgEA uses the same index as EqTpHL, 1 to 48, so slot 0 stays zero.
        ReDim lgEA(upLgEA)


        upDCHLegEA = 6
        ' Room for six markers, slots 1 to 6; the array is trimmed to the real count after the
        ' loop.
        ReDim DCHlegEA(upDCHLegEA)

        For i = 1 To 48
            Da = EqTpHL(i).EqDate


            Da = Mid(EqTpHL(i).EqDate, 1, 2)
            ' As in the meridian filter, a match fills the next marker slot and only the listed
            ' indices get a label. The marker keeps that entry's angle P and radius S for
            ' placement later.
            If Da = "01" Then
                If i = 7 Then DCHleg(j).D = "  1 / 01"
                If i = 18 Then DCHleg(j).D = "  1 / 02"
                If i = 23 Then DCHleg(j).D = "  1 / 03"
                If i = 32 Then DCHleg(j).D = "  1 / 04"
                If i = 39 Then DCHleg(j).D = "  1 / 05"
                If i = 43 Then DCHleg(j).D = "  1 / 06"
                DCHlegEA(j).D = DCHleg(j).D
                DCHlegEA(j).mp = HLeg(i).mp
                DCHlegEA(j).P = HLeg(i).P
                DCHlegEA(j).i = EqTpHL(i).S
                j = j + 1
            End If
            Angle = HLeg(i).P
            ii = EqTpHL(i).S
            ' Converts polar to screen coordinates, with the angle measured from north and Y
            ' growing downward. P = 0 with S = 10 gives (XcentreINAC, YcentreINAC − 10), straight
            ' up; P = PI/2 gives (XcentreINAC + 10, YcentreINAC).
            lgEA(i).X = CSng(XcentreINAC + ii * Sin(Angle))
            lgEA(i).Y = CSng(YcentreINAC - ii * Cos(Angle))
            ' A point above the top edge (negative Y) is reset to (0,0).
            If lgEA(i).Y < 0 Then
                lgEA(i).X = 0
                lgEA(i).Y = 0
            End If
            ' A zero radius lands exactly on the centre, so that point is reset too; the centre is
            ' converted to Single so it can equal the stored coordinates.
            If (lgEA(i).X = CSng(XcentreINAC)) And (lgEA(i).Y = CSng(YcentreINAC)) Then
                lgEA(i).X = 0
                lgEA(i).Y = 0
            End If

            lgEA(i).R = EqTpHL(i).R
            lgEA(i).V = EqTpHL(i).V
            lgEA(i).B = EqTpHL(i).B

        Next


        ' Trims the marker array to the count found: four matches leave j = 5, so upDCHLegEA = 4.
        upDCHLegEA = j - 1
        ReDim Preserve DCHlegEA(upDCHLegEA)

        'Remplissage de DCHleg -Partie Hautes Pressions 1 heure---
        j = 1
        ' x numbers LgHP from 1 while i runs from 48 to 96. The 49 entries fill slots 1 to 49, and
        ' LgHP(1) repeats entry 48, the last point of lgEA, so the two curves share an end point.
        x = 1
        upLgHP = 49
        ReDim LgHP(upLgHP)


        upDCHLegHP = 6
        ReDim DCHlegHP(upDCHLegHP)
        For i = 48 To 96
            Da = EqTpHL(i).EqDate


            Da = Mid(EqTpHL(i).EqDate, 1, 2)
            If Da = "01" Then
                If i = 50 Then DCHleg(j).D = "  1 / 07"
                If i = 55 Then DCHleg(j).D = "  1 / 08"
                If i = 62 Then DCHleg(j).D = "  1 / 09"
                If i = 73 Then DCHleg(j).D = "  1 / 10"
                If i = 80 Then DCHleg(j).D = "  1 / 11"
                If i = 87 Then DCHleg(j).D = "  1 / 12"
                DCHlegHP(j).D = DCHleg(j).D
                DCHlegHP(j).mp = HLeg(i).mp
                DCHlegHP(j).P = HLeg(i).P
                DCHlegHP(j).i = EqTpHL(i).S
                j = j + 1
            End If

            Angle = HLeg(i).P
            ii = EqTpHL(i).S
            LgHP(x).X = CSng(XcentreINAC + ii * Sin(Angle))
            LgHP(x).Y = CSng(YcentreINAC - ii * Cos(Angle))
            If LgHP(x).Y < 0 Then
                LgHP(x).X = 0
                LgHP(x).Y = 0
            End If
            If (LgHP(x).X = CSng(XcentreINAC)) And (LgHP(x).Y = CSng(YcentreINAC)) Then
                LgHP(x).X = 0
                LgHP(x).Y = 0
            End If

            LgHP(x).R = EqTpHL(i).R
            LgHP(x).V = EqTpHL(i).V
            LgHP(x).B = EqTpHL(i).B
            x = x + 1
        Next

        upDCHLegHP = j - 1
        ReDim Preserve DCHlegHP(upDCHLegHP)


        ' HLeg shrinks to one element, so it must be refilled before either hour builder runs
        ' again.
        ReDim HLeg(0)

        ' Unlike the meridian, the marker size here comes from the width and height of the box
        ' this routine leaves in the shared fields.
        Call SUDFiltreLimiteDesPointsHeureLégale()
        XHLMin = xXmin
        YHLMin = yYmin
        XHLMax = xXmax
        YHLMax = yYmax
        LHLCad = XHLMax - XHLMin
        HHLCad = YHLMax - YHLMin

        ' When the width equals the height, the height is used.
        If LHLCad > HHLCad Then D3 = LHLCad / 1000
        If HHLCad >= LHLCad Then D3 = HHLCad / 1000


        ' Example: a box 400 wide and 300 high gives D3 = 0.4 × 6 = 2.4.
        D3 = D3 * 6
        ' One pass per month-first found in each half of the table.
        For j = 1 To upDCHLegHP
            Angle = DCHlegHP(j).P 'l'angle verticale par rapport au Nord
            ii = DCHlegHP(j).i


            ' Each marker sits at its polar point, shifted half of D3 left and half of D3 down,
            ' and R holds the size D3.
            DCHlegHP(j).X = CSng(XcentreINAC + ii * Sin(Angle)) - (D3 / 2)
            DCHlegHP(j).Y = CSng(YcentreINAC - ii * Cos(Angle)) + (D3 / 2)
            If DCHlegHP(j).Y < 0 Then
                DCHlegHP(j).X = 0
                DCHlegHP(j).Y = 0
            End If
            DCHlegHP(j).R = D3
        Next

        ' First-half markers are placed the same way with the same D3.
        For j = 1 To upDCHLegEA
            Angle = DCHlegEA(j).P 'l'angle verticale par rapport au Nord
            ii = DCHlegEA(j).i

            DCHlegEA(j).X = CSng(XcentreINAC + ii * Sin(Angle)) - (D3 / 2)
            DCHlegEA(j).Y = CSng(YcentreINAC - ii * Cos(Angle)) + (D3 / 2)
            If DCHlegEA(j).Y < 0 Then
                DCHlegEA(j).X = 0
                DCHlegEA(j).Y = 0
            End If
            DCHlegEA(j).R = D3
        Next

        flagHeuresLégalesFait = True

    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'SOUS PROGRAMME :Det Note Traçage 12 heures légales SUD - SUDEST 01 FEVRIER 2015
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub SUDFiltreHeuresLégalesSUDEST()

        ' Works like SUDFiltreHeuresLégales, but each point is reflected through the centre: P = 0
        ' with S = 10 gives (XcentreINAC, YcentreINAC + 10), below the centre. The centre test is
        ' replaced by a test against the right edge, LargeurCadre.
        Dim i As Integer
        Dim j As Integer
        Dim x As Integer
        Dim Da As String
        Dim D3 As Single
        Dim ii As Single

        'Création du tableau des pts de la méridienne horizontale pour le Sud
        upDCHLeg = 12 'entier 12
        ReDim DCHleg(upDCHLeg)

        'Remplissage de DCHleg
        j = 1
        'Création du tableau des pts de la méridienne horizontale pour le Sud

        upLgEA = 48  'entier
        ReDim lgEA(upLgEA)


        upDCHLegEA = 6  'entier
        ReDim DCHlegEA(upDCHLegEA)

        For i = 1 To 48
            Da = EqTpHL(i).EqDate


            Da = Mid(EqTpHL(i).EqDate, 1, 2)
            If Da = "01" Then
                If i = 7 Then DCHleg(j).D = "  1 / 01"
                If i = 18 Then DCHleg(j).D = "  1 / 02"
                If i = 23 Then DCHleg(j).D = "  1 / 03"
                If i = 32 Then DCHleg(j).D = "  1 / 04"
                If i = 39 Then DCHleg(j).D = "  1 / 05"
                If i = 43 Then DCHleg(j).D = "  1 / 06"
                DCHlegEA(j).D = DCHleg(j).D
                DCHlegEA(j).mp = HLeg(i).mp
                DCHlegEA(j).P = HLeg(i).P
                DCHlegEA(j).i = EqTpHL(i).S
                j = j + 1
            End If
            Angle = HLeg(i).P
            ii = EqTpHL(i).S
            lgEA(i).X = CSng(XcentreINAC - ii * Sin(Angle))
            lgEA(i).Y = CSng(YcentreINAC + ii * Cos(Angle))
            If lgEA(i).Y < 0 Then
                lgEA(i).X = 0
                lgEA(i).Y = 0
            End If
            ' A point further right than LargeurCadre + 0.02 is reset to (0,0); with LargeurCadre
            ' = 100, X = 100.01 is kept and 100.03 is reset. Points at the centre are kept here.
            If lgEA(i).X > LargeurCadre + 0.02 Then
                lgEA(i).X = 0
                lgEA(i).Y = 0
            End If


            lgEA(i).R = EqTpHL(i).R
            lgEA(i).V = EqTpHL(i).V
            lgEA(i).B = EqTpHL(i).B

        Next


        ' Trimmed to the number of markers found, as in the south version.
        upDCHLegEA = j - 1
        ReDim Preserve DCHlegEA(upDCHLegEA)

        'Remplissage de DCHleg -Partie Hautes Pressions 1 heure---
        j = 1
        x = 1
        upLgHP = 49  'entier
        ReDim LgHP(upLgHP)


        upDCHLegHP = 6  'entier
        ReDim DCHlegHP(upDCHLegHP)
        ' As in the south version, entry 48 is repeated at LgHP(1).
        For i = 48 To 96
            Da = EqTpHL(i).EqDate


            Da = Mid(EqTpHL(i).EqDate, 1, 2)
            If Da = "01" Then
                If i = 50 Then DCHleg(j).D = "  1 / 07"
                If i = 55 Then DCHleg(j).D = "  1 / 08"
                If i = 62 Then DCHleg(j).D = "  1 / 09"
                If i = 73 Then DCHleg(j).D = "  1 / 10"
                If i = 80 Then DCHleg(j).D = "  1 / 11"
                If i = 87 Then DCHleg(j).D = "  1 / 12"
                DCHlegHP(j).D = DCHleg(j).D
                DCHlegHP(j).mp = HLeg(i).mp
                DCHlegHP(j).P = HLeg(i).P
                DCHlegHP(j).i = EqTpHL(i).S
                j = j + 1
            End If

            Angle = HLeg(i).P
            ii = EqTpHL(i).S
            LgHP(x).X = CSng(XcentreINAC - ii * Sin(Angle))
            LgHP(x).Y = CSng(YcentreINAC + ii * Cos(Angle))
            If LgHP(x).Y < 0 Then
                LgHP(x).X = 0
                LgHP(x).Y = 0
            End If
            If LgHP(x).X > LargeurCadre + 0.02 Then
                LgHP(x).X = 0
                LgHP(x).Y = 0
            End If


            LgHP(x).R = EqTpHL(i).R
            LgHP(x).V = EqTpHL(i).V
            LgHP(x).B = EqTpHL(i).B
            x = x + 1
        Next

        upDCHLegHP = j - 1
        ReDim Preserve DCHlegHP(upDCHLegHP)


        ' HLeg shrinks to one element here too.
        ReDim HLeg(0)

        Call SUDFiltreLimiteDesPointsHeureLégale()
        XHLMin = xXmin
        YHLMin = yYmin
        XHLMax = xXmax
        YHLMax = yYmax
        LHLCad = XHLMax - XHLMin
        HHLCad = YHLMax - YHLMin

        ' Same sizing rule as the south version: a thousandth of the larger box side, times 6.
        If LHLCad > HHLCad Then D3 = LHLCad / 1000
        If HHLCad >= LHLCad Then D3 = HHLCad / 1000


        D3 = D3 * 6
        For j = 1 To upDCHLegHP
            Angle = DCHlegHP(j).P 'l'angle verticale par rapport au Nord
            ii = DCHlegHP(j).i


            DCHlegHP(j).X = CSng(XcentreINAC - ii * Sin(Angle)) - (D3 / 2)
            DCHlegHP(j).Y = CSng(YcentreINAC + ii * Cos(Angle)) + (D3 / 2)
            If DCHlegHP(j).Y < 0 Then
                DCHlegHP(j).X = 0
                DCHlegHP(j).Y = 0
            End If

            ' Markers also get the right-edge test, applied after the half-size shift.
            If DCHlegHP(j).X > LargeurCadre + 0.02 Then
                DCHlegHP(j).X = 0
                DCHlegHP(j).Y = 0
            End If


            DCHlegHP(j).R = D3
        Next

        For j = 1 To upDCHLegEA
            Angle = DCHlegEA(j).P 'l'angle verticale par rapport au Nord
            ii = DCHlegEA(j).i


            DCHlegEA(j).X = CSng(XcentreINAC - ii * Sin(Angle)) - (D3 / 2)
            DCHlegEA(j).Y = CSng(YcentreINAC + ii * Cos(Angle)) + (D3 / 2)
            If DCHlegEA(j).Y < 0 Then
                DCHlegEA(j).X = 0
                DCHlegEA(j).Y = 0
            End If


            If DCHlegEA(j).X > LargeurCadre + 0.02 Then
                DCHlegEA(j).X = 0
                DCHlegEA(j).Y = 0
            End If


            DCHlegEA(j).R = D3
        Next

        ' The same flag as the south version marks the hour arrays as ready.
        flagHeuresLégalesFait = True

    End Sub

End Class
