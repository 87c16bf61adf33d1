Option Strict Off
Option Explicit On

Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Partial Public Class frmParamCadran
	Inherits System.Windows.Forms.Form
	
	
	
	
    ''' <summary>
    ''' Fills HeureXY with the whole-hour lines and TA..TG and TA2..TG2 with the shadow traces of
    ''' both hour ranges. It then sets the dial extent and digit heights, and fills DcliXY with the
    ''' declination squares. lgHr is read from 0 to upLgHr and must contain the "********" row
    ''' between the two ranges.
    ''' </summary>
    Private Sub FiltreHeuresSolaires2PlagesNORD()
        Dim Hentiere As Integer
        Dim i As Integer
        Dim j As Integer

        'PtocMax: Longueur max du style Octant déterminé selon la limite verticale du terrain de dessin (feuille papier ou plan calque).

        Dim A As Single, B As Single, c As Single, d As Single, E As Single, F As Single, G As Single, LgStyleMax As Single
        Dim H As Single, hhH As Single
        Dim HtChif1 As Single, HtChif2 As Single, HtChif3 As Single


        Dim xx As Double
        ' Every hour line starts one sixth of St from the foot, so St = 60 puts the start 10 units
        ' out.
        xx = St / 6

        ' There is room for 17 whole hours (indices 0 to 16). lgHr must not hold more whole-hour
        ' rows, since Ind indexes HeureXY before the trim.
        upHeureXY = 16  'nbre d'heures solaires
        ReDim HeureXY(upHeureXY)

        Dim Ind As Integer = 0
        ' With two ranges, the row at upLgHr is left out of both loops that test flag2PlagesHr.
        For i = 0 To upLgHr  '2ième itération i=1ième itération i=0
            If flag2PlagesHr Then
                If i = upLgHr Then
                    Exit For
                End If
            End If
            ' The "********" row separates the two hour ranges. Advancing i here makes this pass
            ' handle the row after the marker, and the For step then moves past it. The marker
            ' must therefore sit before the last row and must not be followed by another marker.
            If lgHr(i).Heure = "********" Then
                i = i + 1
            End If
            H = lgHr(i).H
            ' This is the fractional part of the hour, so 14.5 gives 0.5. The values 0.25, 0.5 and
            ' 0.75 are exact in binary, which keeps the equality tests on hhH reliable for them.
            hhH = H - Fix(lgHr(i).H)
            ' définition des coordonnées max extérieur des tableaux :
            If hhH = 0 Then 'heures entières
                HeureXY(Ind).H = H
                HeureXY(Ind).Heure = CStr(H)
                HeureXY(Ind).P = lgHr(i).P

                ' The scale factors are 0.75, 1 and 1.25, so a length of 40 becomes 30, 40 or 50.
                ' Any other OmbreCoef leaves A to G at their values from the previous whole hour,
                ' or at 0 for the first one.
                If OmbreCoef = 3 Then       '(court)
                    A = lgHr(i).A * 0.75
                    B = lgHr(i).B * 0.75
                    c = lgHr(i).C * 0.75
                    d = lgHr(i).D * 0.75
                    E = lgHr(i).E * 0.75
                    F = lgHr(i).F * 0.75
                    G = lgHr(i).G * 0.75
                End If
                If OmbreCoef = 4 Then       ' normale (mi-long)
                    A = lgHr(i).A
                    B = lgHr(i).B
                    c = lgHr(i).C
                    d = lgHr(i).D
                    E = lgHr(i).E
                    F = lgHr(i).F
                    G = lgHr(i).G
                End If
                If OmbreCoef = 5 Then       '(long)
                    A = lgHr(i).A * 1.25
                    B = lgHr(i).B * 1.25
                    c = lgHr(i).C * 1.25
                    d = lgHr(i).D * 1.25
                    E = lgHr(i).E * 1.25
                    F = lgHr(i).F * 1.25
                    G = lgHr(i).G * 1.25
                End If
                LgStyleMax = A
                If LgStyleMax < A Then
                    LgStyleMax = lgHr(i).PtocMax
                    HeureXY(Ind).LMax = lgHr(i).PtocMax
                End If
                If LgStyleMax < B Then
                    LgStyleMax = lgHr(i).PtocMax
                    HeureXY(Ind).LMax = lgHr(i).PtocMax
                End If
                If LgStyleMax < c Then
                    LgStyleMax = lgHr(i).PtocMax
                    HeureXY(Ind).LMax = lgHr(i).PtocMax
                End If
                If LgStyleMax < d Then
                    LgStyleMax = lgHr(i).PtocMax
                    HeureXY(Ind).LMax = lgHr(i).PtocMax
                End If
                If LgStyleMax < E Then
                    LgStyleMax = lgHr(i).PtocMax
                    HeureXY(Ind).LMax = lgHr(i).PtocMax
                End If
                If LgStyleMax < F Then
                    LgStyleMax = lgHr(i).PtocMax
                    HeureXY(Ind).LMax = lgHr(i).PtocMax
                End If
                If LgStyleMax < G Then
                    LgStyleMax = lgHr(i).PtocMax
                    HeureXY(Ind).LMax = lgHr(i).PtocMax
                End If

                ' A zero length in any style forces LMax to PtocMax, whatever the comparisons
                ' above gave.
                If A = 0 Then HeureXY(Ind).LMax = lgHr(i).PtocMax
                If B = 0 Then HeureXY(Ind).LMax = lgHr(i).PtocMax
                If c = 0 Then HeureXY(Ind).LMax = lgHr(i).PtocMax
                If d = 0 Then HeureXY(Ind).LMax = lgHr(i).PtocMax
                If E = 0 Then HeureXY(Ind).LMax = lgHr(i).PtocMax
                If F = 0 Then HeureXY(Ind).LMax = lgHr(i).PtocMax
                If G = 0 Then HeureXY(Ind).LMax = lgHr(i).PtocMax
                Ind = Ind + 1
            End If
        Next

        '------
        upHeureXY = Ind - 1

        '------
        ReDim Preserve HeureXY(upHeureXY)

        ' When no whole hour was found, upHeureXY is -1 and HeureXY is empty, so this loop and the
        ' clipping loop do nothing.
        For j = 0 To upHeureXY
            ' P is in radians, measured from the +Y axis. x uses Sin and y uses Cos, so P = 0
            ' points straight along +Y.
            Angle = HeureXY(j).P

            ' définition des coordonnées max extérieur des tableaux :
            HeureXY(j).x1 = xx * Math.Sin(Angle)
            HeureXY(j).y1 = xx * Math.Cos(Angle)

            ' LMax can still be 0 here, because the tests above only set it when a length is zero
            ' or exceeds the running maximum. The fallback gives 2.5, 3 or 4 times St, so with St
            ' = 60 that is 150, 180 or 240. For an OmbreCoef outside 3 to 5, LMax stays 0.
            If HeureXY(j).LMax = 0 Then 'le 4/6/21 sans cette validation, plantage:
                '******************** plantage 4/6/21 sur "HeureXY(j)." la division par Zéro.est validé au dessus.
                '                cadran éditeur depuis heure guide nord: 14 à depuis SE (colonne à 30.3 = azimut 60°)
                '                pour passer à ouest si on a sélectionné au moins une coprrection dans la liste
                '                avant de changer de lattitude (40 ou 43).
                '                Alors on perd le fameux BUG à la division par zéro.
                If OmbreCoef = 3 Then   '(court)
                    HeureXY(j).LMax = St * 2.5
                End If
                If OmbreCoef = 4 Then   ' normale (mi-long)
                    HeureXY(j).LMax = St * 3
                End If
                If OmbreCoef = 5 Then   '(long)
                    HeureXY(j).LMax = St * 4
                End If
            End If

            ' The end point lies LMax beyond the start point on the same hour line. Example: LMax
            ' = 180, xx = 10 and P = 90° give x2 = 190, y2 ≈ 0.
            HeureXY(j).x2 = (HeureXY(j).LMax + xx) * Math.Sin(Angle)
            HeureXY(j).y2 = (HeureXY(j).LMax + xx) * Math.Cos(Angle)

            ' Only x gets the extra 0.4 * xx, so the label point is pushed sideways, not outward.
            ' With xx = 10 and P = 90°, x3 = 194 against x2 = 190.
            HeureXY(j).x3 = (HeureXY(j).LMax + (xx * 1.4)) * Math.Sin(Angle)
            HeureXY(j).y3 = (HeureXY(j).LMax + xx) * Math.Cos(Angle)

        Next
        ' Both sides are compared in absolute value, so the clipping applies equally in both
        ' hemispheres.
        If Math.Abs(Latitude) > Math.Abs((JP_JUIN * JP_GR)) Then
            'pas à l'Equateur et pas au Pôle (sin(0)=0)mais nécessaire hors tropiques
            'limitation des Heures limites SE-NW et NE-WS à 40,5 °N et 40-5°S (prob.pole)
            For j = 0 To upHeureXY

                Angle = HeureXY(j).P
                Dim uu, vv As Double
                ' définition des coordonnées max extérieur des tableaux :
                If HeureXY(j).y2 > ySd Then
                    uu = ySd
                    vv = HeureXY(j).y2
                    HeureXY(j).y2 = CSng(ySd)
                    HeureXY(j).x2 = CSng(HeureXY(j).x2 * (uu / vv))
                    HeureXY(j).x3 = HeureXY(j).x2
                    ' The label point follows the clipped end, 0.85 * xx above it, so y3 can lie
                    ' beyond ySd.
                    HeureXY(j).y3 = HeureXY(j).y2 + CSng(xx * 0.85)
                End If
            Next
        End If
        '--------------------------------------------------------------------------------------

        'CADRAN------------------------------------------

        i = 0
        Dim CASOL As Integer
        CASOL = 0

        'définitions des tableaux TA (style A), TB (=B), TC (=C), TD, TE, TF, TG de Type Cta

        'définitions de la Dimension des tableaux de styles plans:

        upTA = 1260
        ' Each range holds at most 1261 points. A range with more non-zero rows would index past
        ' the array before the trim.
        upTA2 = 1260

        'Elles dépendent de la lgheure, donc de la Lattitude
        'pour les calculs des points bruts des ombres :

        'TA  style A,  Type Cta  TA(i).X TA(i).Y
        ReDim TA(upTA)
        ReDim TA2(upTA2)

        'DIMENSIONNEMENT DU TABLEAU TA, TB, etc.. et calcul des bornes --------------

        i = 0
        CASOL = 0
        ' Rows before the "********" row go to TA, rows after it to TA2. A row with A = 0 still
        ' writes (0,0) at slot i, but i does not advance, so the next row overwrites it. The row
        ' after each one is read, so lgHr must have an entry at index upLgHr. If no marker row is
        ' found, CASOL stays 0, TA keeps all 1261 slots and TA2 ends with a single (0,0) entry.
        For Hentiere = 0 To upLgHr - 1
            If CASOL = 0 Then
                Angle = lgHr(Hentiere).P
                TA(i).X = lgHr(Hentiere).A * Math.Sin(Angle)
                TA(i).Y = lgHr(Hentiere).A * Math.Cos(Angle)
                If lgHr(Hentiere).A <> 0 Then i = i + 1
                If lgHr(Hentiere + 1).Heure = "********" Then
                    CASOL = 2 'SPECIAL SOLSTICE---------------------------------
                    ' Hentiere now points at the "********" row itself, and the CASOL = 2 block
                    ' below runs in this same pass on that row. It adds a point to TA2 only if
                    ' that row's A is non-zero.
                    Hentiere = Hentiere + 1 ' sélection N'est pas Sélection suivante
                    ' upTA is set to the count of kept points, not to the last index. TA therefore
                    ' keeps one extra entry after the last point, and that entry is always (0,0),
                    ' either never written or written by a zero-length row. The same holds for TA2
                    ' and for every other trace array below.
                    upTA = i
                    ReDim Preserve TA(upTA)
                    i = 0
                End If
            End If
            ' This is a separate If rather than an ElseIf, so the pass that switches CASOL to 2
            ' also runs this block.
            If CASOL = 2 Then
                Angle = lgHr(Hentiere).P
                TA2(i).X = lgHr(Hentiere).A * Math.Sin(Angle)
                TA2(i).Y = lgHr(Hentiere).A * Math.Cos(Angle)
                If lgHr(Hentiere).A <> 0 Then i = i + 1
            End If
        Next
        upTA2 = i
        ReDim Preserve TA2(upTA2)

        i = 0
        CASOL = 0

        ' This uses the same two-range split as TA/TA2, with column B. The blocks for C to G below
        ' follow it exactly.
        upTB = 1260
        upTB2 = 1260
        ReDim TB(upTB)
        ReDim TB2(upTB2)

        For Hentiere = 0 To upLgHr - 1
            If CASOL = 0 Then
                Angle = lgHr(Hentiere).P
                TB(i).X = lgHr(Hentiere).B * Math.Sin(Angle)
                TB(i).Y = lgHr(Hentiere).B * Math.Cos(Angle)
                If lgHr(Hentiere).B <> 0 Then i = i + 1
                If lgHr(Hentiere + 1).Heure = "********" Then
                    CASOL = 2 'SPECIAL SOLSTICE---------------------------------
                    Hentiere = Hentiere + 1 ' sélection N'est pas Sélection suivante
                    upTB = i
                    ReDim Preserve TB(upTB)
                    i = 0
                End If
            End If
            If CASOL = 2 Then
                Angle = lgHr(Hentiere).P
                TB2(i).X = lgHr(Hentiere).B * Math.Sin(Angle)
                TB2(i).Y = lgHr(Hentiere).B * Math.Cos(Angle)
                If lgHr(Hentiere).B <> 0 Then i = i + 1
            End If
        Next
        upTB2 = i
        ReDim Preserve TB2(upTB2)

        i = 0
        CASOL = 0

        upTC = 1260
        upTC2 = 1260
        ReDim TC(upTC)
        ReDim TC2(upTC2)

        For Hentiere = 0 To upLgHr - 1
            If CASOL = 0 Then
                Angle = lgHr(Hentiere).P
                TC(i).X = lgHr(Hentiere).C * Math.Sin(Angle)
                TC(i).Y = lgHr(Hentiere).C * Math.Cos(Angle)
                If lgHr(Hentiere).C <> 0 Then i = i + 1
                If lgHr(Hentiere + 1).Heure = "********" Then
                    CASOL = 2 'SPECIAL SOLSTICE---------------------------------
                    Hentiere = Hentiere + 1 ' sélection N'est pas Sélection suivante
                    upTC = i
                    ReDim Preserve TC(upTC)
                    i = 0
                End If
            End If
            If CASOL = 2 Then
                Angle = lgHr(Hentiere).P
                TC2(i).X = lgHr(Hentiere).C * Math.Sin(Angle)
                TC2(i).Y = lgHr(Hentiere).C * Math.Cos(Angle)
                If lgHr(Hentiere).C <> 0 Then i = i + 1
            End If
        Next
        upTC2 = i
        ReDim Preserve TC2(upTC2)

        i = 0
        CASOL = 0

        upTD = 1260
        upTD2 = 1260
        ReDim TD(upTD)
        ReDim TD2(upTD2)

        For Hentiere = 0 To upLgHr - 1
            If CASOL = 0 Then
                Angle = lgHr(Hentiere).P
                TD(i).X = lgHr(Hentiere).D * Math.Sin(Angle)
                TD(i).Y = lgHr(Hentiere).D * Math.Cos(Angle)
                If lgHr(Hentiere).D <> 0 Then i = i + 1
                If lgHr(Hentiere + 1).Heure = "********" Then
                    CASOL = 2 'SPECIAL SOLSTICE---------------------------------
                    Hentiere = Hentiere + 1 ' sélection N'est pas Sélection suivante
                    upTD = i
                    ReDim Preserve TD(upTD)
                    i = 0
                End If
            End If
            If CASOL = 2 Then
                Angle = lgHr(Hentiere).P
                TD2(i).X = lgHr(Hentiere).D * Math.Sin(Angle)
                TD2(i).Y = lgHr(Hentiere).D * Math.Cos(Angle)
                If lgHr(Hentiere).D <> 0 Then i = i + 1
            End If
        Next
        upTD2 = i
        ReDim Preserve TD2(upTD2)

        i = 0
        CASOL = 0

        upTE = 1260
        upTE2 = 1260
        ReDim TE(upTE)
        ReDim TE2(upTE2)

        For Hentiere = 0 To upLgHr - 1
            If CASOL = 0 Then
                Angle = lgHr(Hentiere).P
                TE(i).X = lgHr(Hentiere).E * Math.Sin(Angle)
                TE(i).Y = lgHr(Hentiere).E * Math.Cos(Angle)
                If lgHr(Hentiere).E <> 0 Then i = i + 1
                If lgHr(Hentiere + 1).Heure = "********" Then
                    CASOL = 2 'SPECIAL SOLSTICE---------------------------------
                    Hentiere = Hentiere + 1 ' sélection N'est pas Sélection suivante
                    upTE = i
                    ReDim Preserve TE(upTE)
                    i = 0
                End If
            End If
            If CASOL = 2 Then
                Angle = lgHr(Hentiere).P
                TE2(i).X = lgHr(Hentiere).E * Math.Sin(Angle)
                TE2(i).Y = lgHr(Hentiere).E * Math.Cos(Angle)
                If lgHr(Hentiere).E <> 0 Then i = i + 1
            End If
        Next
        upTE2 = i
        ReDim Preserve TE2(upTE2)

        i = 0
        CASOL = 0

        upTF = 1260
        upTF2 = 1260
        ReDim TF(upTF)
        ReDim TF2(upTF2)

        For Hentiere = 0 To upLgHr - 1
            If CASOL = 0 Then
                Angle = lgHr(Hentiere).P
                TF(i).X = lgHr(Hentiere).F * Math.Sin(Angle)
                TF(i).Y = lgHr(Hentiere).F * Math.Cos(Angle)
                If lgHr(Hentiere).F <> 0 Then i = i + 1
                If lgHr(Hentiere + 1).Heure = "********" Then
                    CASOL = 2 'SPECIAL SOLSTICE---------------------------------
                    Hentiere = Hentiere + 1 ' sélection N'est pas Sélection suivante
                    upTF = i
                    ReDim Preserve TF(upTF)
                    i = 0
                End If
            End If
            If CASOL = 2 Then
                Angle = lgHr(Hentiere).P
                TF2(i).X = lgHr(Hentiere).F * Math.Sin(Angle)
                TF2(i).Y = lgHr(Hentiere).F * Math.Cos(Angle)
                If lgHr(Hentiere).F <> 0 Then i = i + 1
            End If
        Next
        upTF2 = i
        ReDim Preserve TF2(upTF2)
        i = 0
        CASOL = 0

        upTG = 1260
        upTG2 = 1260
        ReDim TG(upTG)
        ReDim TG2(upTG2)

        For Hentiere = 0 To upLgHr - 1
            If CASOL = 0 Then
                Angle = lgHr(Hentiere).P
                TG(i).X = lgHr(Hentiere).G * Math.Sin(Angle)
                TG(i).Y = lgHr(Hentiere).G * Math.Cos(Angle)
                If lgHr(Hentiere).G <> 0 Then i = i + 1
                If lgHr(Hentiere + 1).Heure = "********" Then
                    CASOL = 2 'SPECIAL SOLSTICE---------------------------------
                    Hentiere = Hentiere + 1 ' sélection N'est pas Sélection suivante
                    upTG = i
                    ReDim Preserve TG(upTG)
                    i = 0
                End If
            End If
            If CASOL = 2 Then
                Angle = lgHr(Hentiere).P
                TG2(i).X = lgHr(Hentiere).G * Math.Sin(Angle)
                TG2(i).Y = lgHr(Hentiere).G * Math.Cos(Angle)
                If lgHr(Hentiere).G <> 0 Then i = i + 1
            End If
        Next
        upTG2 = i
        ReDim Preserve TG2(upTG2)

        ' This is called once all fourteen trace arrays are trimmed. The dial extents are read
        ' from xXmin, yYmin, xXmax and yYmax right after it.
        filtreLimitesDesPointsbrutsCadran2plages()

        XcadMin = xXmin
        YcadMin = yYmin
        XcadMax = xXmax
        YcadMax = yYmax

        LCad = (XcadMax - XcadMin)
        HCad = (YcadMax - YcadMin)
        ' This is the mean of width and height, divided by 1000. An 800 by 600 extent gives 0.7,
        ' so the three digit heights are 1.4, 2.31 and 3.22.
        uBaCx = (LCad + HCad) / 2 / 1000

        HtChif1 = uBaCx * 2 ' Hauteur des chiffres horaires usuels sur les cadrans réels muraux: 24 mm ou
        HtChif2 = uBaCx * 3.3 ' Hauteur des chiffres horaires pour les Heures de fin de Style jour A+B+C+D = 1 am , et E F G H = 11 pm
        HtChif3 = uBaCx * 4.6 ' Hauteur des chiffres horaires pour les Heures de fin de Style jour K+2*L+M+N = 12 noon

        'calcul Déclinaison:--------------------------------------------
        upDcliXY = upLgHr

        ' There is one row per lgHr entry. Column 0 holds the hour, column 1 the square size (R)
        ' and its code (Ro), and columns 2 to 8 the styles A to G. Column 9 is not written here.
        ReDim DcliXY(upDcliXY, 9)

        For i = 0 To upLgHr
            If flag2PlagesHr Then
                If i = upLgHr Then
                    Exit For
                End If
            End If
            ' This is the same skip as in the first loop. The marker's own row keeps the zeros
            ' from the ReDim.
            If lgHr(i).Heure = "********" Then
                i = i + 1
            End If
            DcliXY(i, 0).H = lgHr(i).H  'Le programme effectue les calculs décimaux.
            H = DcliXY(i, 0).H
            Angle = lgHr(i).P
            hhH = H - Fix(lgHr(i).H)
            ' Whole hours get no square, so all their size and position fields are cleared.
            If hhH = 0 Then
                'heure entiere, tracé d'un cercle de rayon raxé sur le styletD'HEURE, et de taille 8 : code 2
                'Nous traitons les heures entières: Deux catégories: 
                '                   1) Les heures entières strictement et qui débutent sur les axes et vont vers un même angle vers le Nord.
                '                   (valeurs de A=1 à G=7) hormis jeudi A=G=0 (car les angles sont tous, à une exeption prés : E=F p/r oméga = 0). 
                '                   A= alpha = angle d'inclinaison du Bâti relatif à G)
                '                   2) les heures entières 12h du dimanche et du jeudi. Les cinq styles ont la même orientation (par rapport au pôle
                '                   de l'hémisphère) Sud =0, 11h et 13h symétriques par rapport à l'axe NS.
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
            '1/2 heures, tracé de carré de rayon V2/2 + petite longueur pour le réglage des déclinaisons: 10
            'passant par le pied du style (centre du cercle de rayon r) et de hauteur et largeur 14 + code 2
            If hhH <> 0 Then
                DcliXY(i, 1).R = HtChif1
                DcliXY(i, 1).Ro = 8

                ' (X, Y) is the corner of a square of side R centred on the shadow point (Xo, Yo),
                ' with X minus R/2 and Y plus R/2. With Xo = 10, Yo = 20 and R = 1.4, the corner
                ' is (9.3, 20.7).
                DcliXY(i, 2).X = lgHr(i).A * Math.Sin(Angle) - (HtChif1 / 2)
                DcliXY(i, 2).Y = lgHr(i).A * Math.Cos(Angle) + (HtChif1 / 2)
                DcliXY(i, 2).Xo = lgHr(i).A * Math.Sin(Angle)
                DcliXY(i, 2).Yo = lgHr(i).A * Math.Cos(Angle)

                DcliXY(i, 3).X = lgHr(i).B * Math.Sin(Angle) - (HtChif1 / 2)
                DcliXY(i, 3).Y = lgHr(i).B * Math.Cos(Angle) + (HtChif1 / 2)
                DcliXY(i, 3).Xo = lgHr(i).B * Math.Sin(Angle)
                DcliXY(i, 3).Yo = lgHr(i).B * Math.Cos(Angle)
                DcliXY(i, 4).X = lgHr(i).C * Math.Sin(Angle) - (HtChif1 / 2)
                DcliXY(i, 4).Y = lgHr(i).C * Math.Cos(Angle) + (HtChif1 / 2)
                DcliXY(i, 4).Xo = lgHr(i).C * Math.Sin(Angle)
                DcliXY(i, 4).Yo = lgHr(i).C * Math.Cos(Angle)

                DcliXY(i, 5).X = lgHr(i).D * Math.Sin(Angle) - (HtChif1 / 2)
                DcliXY(i, 5).Y = lgHr(i).D * Math.Cos(Angle) + (HtChif1 / 2)
                DcliXY(i, 5).Xo = lgHr(i).D * Math.Sin(Angle)
                DcliXY(i, 5).Yo = lgHr(i).D * Math.Cos(Angle)

                DcliXY(i, 6).X = lgHr(i).E * Math.Sin(Angle) - (HtChif1 / 2)
                DcliXY(i, 6).Y = lgHr(i).E * Math.Cos(Angle) + (HtChif1 / 2)
                DcliXY(i, 6).Xo = lgHr(i).E * Math.Sin(Angle)
                DcliXY(i, 6).Yo = lgHr(i).E * Math.Cos(Angle)

                DcliXY(i, 7).X = lgHr(i).F * Math.Sin(Angle) - (HtChif1 / 2)
                DcliXY(i, 7).Y = lgHr(i).F * Math.Cos(Angle) + (HtChif1 / 2)
                DcliXY(i, 7).Xo = lgHr(i).F * Math.Sin(Angle)
                DcliXY(i, 7).Yo = lgHr(i).F * Math.Cos(Angle)

                DcliXY(i, 8).X = lgHr(i).G * Math.Sin(Angle) - (HtChif1 / 2)
                DcliXY(i, 8).Y = lgHr(i).G * Math.Cos(Angle) + (HtChif1 / 2)
                DcliXY(i, 8).Xo = lgHr(i).G * Math.Sin(Angle)
                DcliXY(i, 8).Yo = lgHr(i).G * Math.Cos(Angle)
            End If
            'Trois1/4h ou 3/4h: Dessin d'un carré en traits pointillés de côté J sur les graduations "3" noon et "5" midi+pm
            If hhH = 0.25 Or hhH = 0.75 Then
                DcliXY(i, 1).R = HtChif2
                DcliXY(i, 1).Ro = 12

                DcliXY(i, 2).X = lgHr(i).A * Math.Sin(Angle) - (HtChif2 / 2)
                DcliXY(i, 2).Y = lgHr(i).A * Math.Cos(Angle) + (HtChif2 / 2)
                DcliXY(i, 2).Xo = lgHr(i).A * Math.Sin(Angle)
                DcliXY(i, 2).Yo = lgHr(i).A * Math.Cos(Angle)

                DcliXY(i, 3).X = lgHr(i).B * Math.Sin(Angle) - (HtChif2 / 2)
                DcliXY(i, 3).Y = lgHr(i).B * Math.Cos(Angle) + (HtChif2 / 2)
                DcliXY(i, 3).Xo = lgHr(i).B * Math.Sin(Angle)
                DcliXY(i, 3).Yo = lgHr(i).B * Math.Cos(Angle)

                DcliXY(i, 4).X = lgHr(i).C * Math.Sin(Angle) - (HtChif2 / 2)
                DcliXY(i, 4).Y = lgHr(i).C * Math.Cos(Angle) + (HtChif2 / 2)
                DcliXY(i, 4).Xo = lgHr(i).C * Math.Sin(Angle)
                DcliXY(i, 4).Yo = lgHr(i).C * Math.Cos(Angle)

                DcliXY(i, 5).X = lgHr(i).D * Math.Sin(Angle) - (HtChif2 / 2)
                DcliXY(i, 5).Y = lgHr(i).D * Math.Cos(Angle) + (HtChif2 / 2)
                DcliXY(i, 5).Xo = lgHr(i).D * Math.Sin(Angle)
                DcliXY(i, 5).Yo = lgHr(i).D * Math.Cos(Angle)

                DcliXY(i, 6).X = lgHr(i).E * Math.Sin(Angle) - (HtChif2 / 2)
                DcliXY(i, 6).Y = lgHr(i).E * Math.Cos(Angle) + (HtChif2 / 2)
                DcliXY(i, 6).Xo = lgHr(i).E * Math.Sin(Angle)
                DcliXY(i, 6).Yo = lgHr(i).E * Math.Cos(Angle)

                DcliXY(i, 7).X = lgHr(i).F * Math.Sin(Angle) - (HtChif2 / 2)
                DcliXY(i, 7).Y = lgHr(i).F * Math.Cos(Angle) + (HtChif2 / 2)
                DcliXY(i, 7).Xo = lgHr(i).F * Math.Sin(Angle)
                DcliXY(i, 7).Yo = lgHr(i).F * Math.Cos(Angle)

                DcliXY(i, 8).X = lgHr(i).G * Math.Sin(Angle) - (HtChif2 / 2)
                DcliXY(i, 8).Y = lgHr(i).G * Math.Cos(Angle) + (HtChif2 / 2)
                DcliXY(i, 8).Xo = lgHr(i).G * Math.Sin(Angle)
                DcliXY(i, 8).Yo = lgHr(i).G * Math.Cos(Angle)

            End If
            'midi 1h am, secteurs multiples de 30° dans le style V, ligne de terre.
            'V2/2 * N7  au  PS carré de rayon N7  pour le Style V
            If hhH = 0.5 Then
                DcliXY(i, 1).R = HtChif3
                DcliXY(i, 1).Ro = 16

                DcliXY(i, 2).X = lgHr(i).A * Math.Sin(Angle) - (HtChif3 / 2)
                DcliXY(i, 2).Y = lgHr(i).A * Math.Cos(Angle) + (HtChif3 / 2)
                DcliXY(i, 2).Xo = lgHr(i).A * Math.Sin(Angle)
                DcliXY(i, 2).Yo = lgHr(i).A * Math.Cos(Angle)

                DcliXY(i, 3).X = lgHr(i).B * Math.Sin(Angle) - (HtChif3 / 2)
                DcliXY(i, 3).Y = lgHr(i).B * Math.Cos(Angle) + (HtChif3 / 2)
                DcliXY(i, 3).Xo = lgHr(i).B * Math.Sin(Angle)
                DcliXY(i, 3).Yo = lgHr(i).B * Math.Cos(Angle)

                DcliXY(i, 4).X = lgHr(i).C * Math.Sin(Angle) - (HtChif3 / 2)
                DcliXY(i, 4).Y = lgHr(i).C * Math.Cos(Angle) + (HtChif3 / 2)
                DcliXY(i, 4).Xo = lgHr(i).C * Math.Sin(Angle)
                DcliXY(i, 4).Yo = lgHr(i).C * Math.Cos(Angle)

                DcliXY(i, 5).X = lgHr(i).D * Math.Sin(Angle) - (HtChif3 / 2)
                DcliXY(i, 5).Y = lgHr(i).D * Math.Cos(Angle) + (HtChif3 / 2)
                DcliXY(i, 5).Xo = lgHr(i).D * Math.Sin(Angle)
                DcliXY(i, 5).Yo = lgHr(i).D * Math.Cos(Angle)

                DcliXY(i, 6).X = lgHr(i).E * Math.Sin(Angle) - (HtChif3 / 2)
                DcliXY(i, 6).Y = lgHr(i).E * Math.Cos(Angle) + (HtChif3 / 2)
                DcliXY(i, 6).Xo = lgHr(i).E * Math.Sin(Angle)
                DcliXY(i, 6).Yo = lgHr(i).E * Math.Cos(Angle)

                DcliXY(i, 7).X = lgHr(i).F * Math.Sin(Angle) - (HtChif3 / 2)
                DcliXY(i, 7).Y = lgHr(i).F * Math.Cos(Angle) + (HtChif3 / 2)
                DcliXY(i, 7).Xo = lgHr(i).F * Math.Sin(Angle)
                DcliXY(i, 7).Yo = lgHr(i).F * Math.Cos(Angle)

                DcliXY(i, 8).X = lgHr(i).G * Math.Sin(Angle) - (HtChif3 / 2)
                DcliXY(i, 8).Y = lgHr(i).G * Math.Cos(Angle) + (HtChif3 / 2)
                DcliXY(i, 8).Xo = lgHr(i).G * Math.Sin(Angle)
                DcliXY(i, 8).Yo = lgHr(i).G * Math.Cos(Angle)

            End If
            '*********long 4 longueurs du style Ouest à 20h00: vaudrait mieux commencer par l'ombre Est (Style B) crée par le soleil du matin, et jamais vers le Sud !
            If lgHr(i).A = 0 Then
                DcliXY(i, 2).X = 0
                DcliXY(i, 2).Y = 0
                DcliXY(i, 2).R = 0
                DcliXY(i, 2).Ro = 0
                DcliXY(i, 2).Xo = 0
                DcliXY(i, 2).Yo = 0
            End If
            If lgHr(i).B = 0 Then '*********cour 1/4 longueur du style Ouest à 20h00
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
        Next ' h

        ' This is set only when the whole routine completes. An exception part way leaves it as it
        ' was.
        flagDéclinaisonFait = True

    End Sub

End Class
