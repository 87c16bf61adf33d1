' Removes azimuth and height grid points that fall outside the dial's drawable area, then prepares
' marker and label data for drawing them. SUDNordEst_AZIMUTHfiltre_cas5 marks a point as removed
' by setting its CooY to 0 and its AziY to the dash string. It tests each point against the
' segments of the TG and TA point lists, the Juin and Décembre reference points, and the radius
' LimRDec. SUDNordEst_AZIMUTHdessin_cas5 reads those same marks to build the DAzi markers and the
' TDAzi title positions, then sets flagCHAzi. SUDNordEst_HAUTEUR_cas5 fills TBHt with one row per
' degree of azimuth and one column per 10° of height, calls its own filter, finds up to two
' visible runs per column for labels, and then calls GrilleHauteur and
' SUDNordEst_HAUTEURdessin_cas5 in that order.
Option Strict Off
Option Explicit On
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' (7 c) Tp068 Création du tableau simulant la table en maintenant les VALEURS SUPERIEURES ou INFERIEURES au LIMITES
    '''   (7 c)  Tp068 Conversion du tableau simulant la table en coordonnées vertical et horizontal
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SUDNordEst_AZIMUTHfiltre_cas5()

        Dim pCi As Integer, cl As Integer, cH As Integer
        ' A and B hold the two ends of the segment being tested, and C holds the grid point being
        ' tested against it.
        Dim xA As Single, yA As Single, xB As Single, yB As Single
        Dim xC As Single, yC As Single
        Dim angleFA As Double, angleFC As Double
        ' Receives the Y of the first TA point after which X starts to increase. It stays 0 when
        ' no such point exists, and the later tests use that 0 to pick the "TA vertical" branch.
        Dim VTrace As Single
        Dim xCo As Double

        'Elimination des données de la branche "fausse" de l'hyperbole
        If upTG <> Nothing Then
            ' Walks consecutive TG pairs as segments. For a numeric upTG, the comparison with
            ' Nothing above is a test against 0, so an empty TG skips the whole pass.
            For pCi = 0 To upTG - 1
                xA = TG(pCi).X
                yA = TG(pCi).Y
                xB = TG(pCi + 1).X
                yB = TG(pCi + 1).Y
                ' A (0,0) point ends the used part of the list, so the walk stops at the first
                ' segment that ends at the origin.
                If xB = 0 And yB = 0 Then Exit For

                For cl = 1 To NColAzi
                    ' A column's X is always read from row 4 of TBAzi. In StyleDroit mode it is
                    ' shifted by Dltx and Y by -Dlty; in Centre mode the stored values are used as
                    ' they are.
                    If optXYStyleDroit.Checked = True Then xC = TBAzi(cl, 4).CooX + CSng(Dltx)
                    If optXYCentre.Checked = True Then xC = TBAzi(cl, 4).CooX
                    'Elimination de que se trouve entre les deux branches de l'hyperbole
                    If xC <= xJuin Then
                        ' Only columns whose X lies inside this segment's X range are tested, and
                        ' only for segments where X decreases from A to B.
                        If xC <= xA And xC >= xB Then
                            For cH = 0 To upTBAzi
                                If optXYStyleDroit.Checked = True Then yC = TBAzi(cl, cH).CooY - CSng(Dlty)
                                If optXYCentre.Checked = True Then yC = TBAzi(cl, cH).CooY
                                ' For a falling segment, points above yA go, and points between yB
                                ' and yA go when they lie above the segment's line. Example:
                                ' A=(10,10), B=(0,0) gives angleFA=45°. C=(5,8) gives
                                ' atan(2/5)≈21.8°, which is less, so C is removed; C=(5,2) gives
                                ' atan(8/5)≈58°, so C is kept.
                                If yA >= yB Then
                                    If yC > yA Then
                                        TBAzi(cl, cH).CooY = 0
                                        TBAzi(cl, cH).AziY = "     --     "
                                    End If
                                    If yC <= yA And yC >= yB Then
                                        angleFA = Atan((yA - yB) / (xA - xB))
                                        angleFC = Atan((yA - yC) / (xA - xC))
                                        If angleFC < angleFA Then
                                            TBAzi(cl, cH).CooY = 0
                                            TBAzi(cl, cH).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                ' For a rising segment the comparison flips. Example: A=(10,0),
                                ' B=(0,10) gives angleFA=45°; C=(5,8) gives atan(8/5)≈58° > 45°,
                                ' so C is removed, because it lies above the line (y=5 at x=5).
                                If yA < yB Then
                                    If yC > yB Then
                                        TBAzi(cl, cH).CooY = 0
                                        TBAzi(cl, cH).AziY = "     --     "
                                    End If
                                    If yC >= yA And yC <= yB Then ' seg yC = yA et elliminer les valeurs
                                        angleFA = Atan((yB - yA) / (xA - xB))
                                        angleFC = Atan((yC - yA) / (xA - xC))
                                        If angleFC > angleFA Then
                                            TBAzi(cl, cH).CooY = 0
                                            TBAzi(cl, cH).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            Next cH
                        End If
                    End If
                Next cl

                'Elimination des coordonnées obtenues lorsque l'azimut est sur le dernier point de TA
                'On se sert da la droite passants par dernier point de TG et le point juin
                For cl = 1 To NColAzi
                    ' This pass uses none of the segment variables, so each TG segment applies the
                    ' same limits: around the Juin point and to the right of xJuin.
                    For cH = 0 To upTBAzi
                        If optXYStyleDroit.Checked = True Then
                            xC = TBAzi(cl, 4).CooX + CSng(Dltx)
                            yC = TBAzi(cl, cH).CooY - CSng(Dlty)
                        End If
                        If optXYCentre.Checked = True Then
                            xC = TBAzi(cl, 4).CooX
                            yC = TBAzi(cl, cH).CooY
                        End If
                        'Eliminations des coordonnées qui depassent le dessin
                        'à gauche
                        If xC < JuinX Then
                            If yC > JuinY Then
                                TBAzi(cl, cH).CooY = 0
                                TBAzi(cl, cH).AziY = "     --     "
                            End If
                            ' Points below JuinY are cut only when JuinY itself lies lower than
                            ' -3·St.
                            If (JuinY < -St * 3 And yC < JuinY) Then
                                TBAzi(cl, cH).CooY = 0
                                TBAzi(cl, cH).AziY = "     --     "
                            End If
                        End If

                        If xC > xJuin Then
                            ' To the right of xJuin, a margin of Sd/17 is allowed above yJuin
                            ' before points are removed.
                            If yC > (yJuin + (Sd / 17)) Then
                                TBAzi(cl, cH).CooY = 0
                                TBAzi(cl, cH).AziY = "     --     "
                            End If
                        End If
                    Next
                Next
            Next pCi
        End If

        'Détermination du y du point de contact entre TA et TG
        '       xA <------------xB       yA
        '                .     \.        .
        '                .      \.       .
        '                .       \.      .
        '                .        \.     .
        '                .         \.    .
        '                yC         \.   .
        '       xD<--------xC        \.  yB
        For pCi = 0 To upTA - 1
            VTrace = 0
            xA = TA(pCi).X
            yA = TA(pCi).Y
            xB = TA(pCi + 1).X
            yB = TA(pCi + 1).Y
            ' Same (0,0) end marker as in the TG walk.
            If xB = 0 And yB = 0 Then Exit For
            'Recherche du point où il y a un changement en abscisses
            'ou le point de contact entre TA et TG
            If xA < xB Then
                ' The first segment whose X increases gives VTrace its start Y and ends the
                ' search.
                VTrace = TA(pCi).Y
                Exit For
            End If
        Next pCi

        ' For each TA segment, one of two blocks runs, chosen by whether DécembreX lies at or left
        ' of xDécembre (the block below) or right of it (the block further down).
        If upTA <> Nothing Then
            For pCi = 0 To upTA - 1
                xA = TA(pCi).X
                yA = TA(pCi).Y
                xB = TA(pCi + 1).X
                yB = TA(pCi + 1).Y
                If xB = 0 And yB = 0 Then Exit For

                If DécembreX <= xDécembre Then
                    ' Only segments whose X decreases from A to B are used in this block.
                    If xA >= xB Then
                        For cl = 1 To NColAzi
                            For cH = 0 To upTBAzi
                                If optXYStyleDroit.Checked = True Then
                                    xC = TBAzi(cl, 4).CooX + CSng(Dltx)
                                    yC = TBAzi(cl, cH).CooY - CSng(Dlty)
                                End If
                                If optXYCentre.Checked = True Then
                                    xC = TBAzi(cl, 4).CooX
                                    yC = TBAzi(cl, cH).CooY
                                End If
                                'Eliminations des coordonnées qui se trouvent au dessus de xDécembre
                                If xC > xDécembre And flagMéridional = False Then
                                    TBAzi(cl, cH).CooY = 0
                                    TBAzi(cl, cH).AziY = "     --     "
                                End If
                                If xC <= 0 Then
                                    If xC <= xA And xC >= xB Then
                                        'Eliminations des coordonnées qui se trouvent au dessus de TA
                                        If yC < yB Then
                                            TBAzi(cl, cH).CooY = 0
                                            TBAzi(cl, cH).AziY = "     --     "
                                        End If
                                        If yC >= yB Then
                                            angleFA = Atan((yA - yB) / (xA - xB))
                                            angleFC = Atan((yA - yC) / (xA - xC))
                                            If angleFC > angleFA Then
                                                TBAzi(cl, cH).CooY = 0
                                                TBAzi(cl, cH).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                    If DécembreX < 0 Then
                                        'Eliminations des coordonnées qui se trouvent au dessus de DécembreX après VTrace
                                        If xC < DécembreX And yC < DécembreY Then
                                            ' The reference line runs from TA(upTA-3) to the
                                            ' Décembre point, so this branch needs upTA of at
                                            ' least 3. Points left of and below
                                            ' DécembreX/DécembreY on the steeper side of that line
                                            ' are removed.
                                            angleFA = Atan((TA(upTA - 3).Y - DécembreY) / (TA(upTA - 3).X - DécembreX))
                                            angleFC = Atan((yC - DécembreY) / (xC - DécembreX))
                                            If angleFC > angleFA Then
                                                TBAzi(cl, cH).CooY = 0
                                                TBAzi(cl, cH).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If

                                If xC > 0 Then
                                    If xC <= xA And xC >= xB Then
                                        ' In the right half, for a rising segment, points below yA
                                        ' go. Points between go when below the line. Example:
                                        ' A=(10,0), B=(0,10); C=(5,2) gives atan(2/5)≈21.8° < 45°,
                                        ' so C is removed.
                                        If yA <= yB Then
                                            If yC < yA Then
                                                TBAzi(cl, cH).CooY = 0
                                                TBAzi(cl, cH).AziY = "     --     "
                                            End If
                                            If yC >= yA And yC < yB Then
                                                angleFA = Atan((yB - yA) / (xA - xB))
                                                angleFC = Atan((yC - yA) / (xA - xC))
                                                If angleFC < angleFA Then
                                                    TBAzi(cl, cH).CooY = 0
                                                    TBAzi(cl, cH).AziY = "     --     "
                                                End If
                                            End If
                                        End If
                                        ' A falling segment in the right half uses the same rule
                                        ' as in the left half: points below yB, or below the line,
                                        ' are removed.
                                        If yA > yB Then
                                            If yC < yB Then
                                                TBAzi(cl, cH).CooY = 0
                                                TBAzi(cl, cH).AziY = "     --     "
                                            End If
                                            If yC >= yB Then
                                                angleFA = Atan((yA - yB) / (xA - xB))
                                                angleFC = Atan((yA - yC) / (xA - xC))
                                                If angleFC > angleFA Then
                                                    TBAzi(cl, cH).CooY = 0
                                                    TBAzi(cl, cH).AziY = "     --     "
                                                End If
                                            End If
                                        End If
                                    End If
                                    'pour TA vertical au bord de la table comme en ISF
                                    If VTrace = 0 Then
                                        If xC > xDécembre And yC < yDécembre Then
                                            angleFA = Atan((yDécembre - TA(1).Y) / (xDécembre - TA(1).X))
                                            angleFC = Atan((yC - yDécembre) / (xC - xDécembre))
                                            If angleFC < angleFA Then
                                                TBAzi(cl, cH).CooY = 0
                                                TBAzi(cl, cH).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    End If
                End If
                'Elimination des coordonnées obtenues lorsque l'azimut est entre décembre et TA
                '                                    xDécembre
                '                            ________** -
                '                          **          |
                '                        *              |
                '                       *                |
                '                      *                 |
                '                     *                 yDécembre
                '                    *                    *
                '                   *                    *
                '                  *                    *
                '                 *                    *
                '                *                    *
                '          TA(0) *                     *
                '          xA---*------------xB        *
                '           /  .................* -     *
                '          *                     .     *
                '         *   m(yJuin)            .    *
                '         *                       .j  *
                '          *                       .  *
                '           *                       . *
                '            *                       . *
                '             *_______________________ . *
                '              xC     .                . yA
                '              Ã®     .                . *
                '               *    .   l              . *
                '         TA(1) *     .             .   . *xD
                '       yE *-----------------------------*-
                '        . * 0(JuinX)        
                '        .  *                        *
                '        .   *                      *
                '        .    *                    *
                '        .     *yJuin              *
                '        .      *                 *
                '        .       *               *
                '       1.        *             *
                '        .         *           *
                '        .          *         *
                '        .___________________*
                If DécembreX > xDécembre Then
                    For cl = 1 To NColAzi
                        For cH = 0 To upTBAzi
                            If optXYStyleDroit.Checked = True Then
                                xC = TBAzi(cl, 4).CooX + CSng(Dltx)
                                yC = TBAzi(cl, cH).CooY - CSng(Dlty)
                            End If
                            If optXYCentre.Checked = True Then
                                xC = TBAzi(cl, 4).CooX
                                yC = TBAzi(cl, cH).CooY
                            End If
                            ' Right of DécembreX, everything at or below VTrace is removed.
                            If xC > DécembreX And yC <= VTrace Then
                                TBAzi(cl, cH).CooY = 0
                                TBAzi(cl, cH).AziY = "     --     "
                            End If

                            ' For a segment with decreasing X, points at or above VTrace inside
                            ' its X range go when below yB or when past the segment's line.
                            If xA >= xB Then
                                If xC <= xA And xC >= xB Then
                                    If yC >= VTrace Then
                                        If yC < yB Then
                                            TBAzi(cl, cH).CooY = 0
                                            TBAzi(cl, cH).AziY = "     --     "
                                        End If
                                        angleFA = Atan((yA - yB) / (xA - xB))
                                        angleFC = Atan((yA - yC) / (xA - xC))
                                        If angleFC > angleFA Then
                                            TBAzi(cl, cH).CooY = 0
                                            TBAzi(cl, cH).AziY = "     --     "
                                        End If
                                    End If
                                End If

                            End If
                            'pour TA vertical au bord de la table comme en ISF
                            If xA < xB Then
                                If xC > xDécembre And yC >= VTrace Then
                                    TBAzi(cl, cH).CooY = 0
                                    TBAzi(cl, cH).AziY = "     --     "
                                End If
                                If xC >= xA And xC <= xB Then
                                    If yC <= VTrace Then
                                        If yC > yA Then
                                            TBAzi(cl, cH).CooY = 0
                                            TBAzi(cl, cH).AziY = "     --     "
                                        End If
                                        angleFA = Atan((yA - yB) / (xB - xA))
                                        angleFC = Atan((yA - yC) / (xC - xA))
                                        If angleFC < angleFA Then
                                            TBAzi(cl, cH).CooY = 0
                                            TBAzi(cl, cH).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If

                        Next
                    Next
                End If
            Next pCi
        End If

        'Elimination des données de la partie droite de TG sous TA'en ISD limite celle ci à la table
        For cl = 1 To NColAzi
            ' Only rows 0 to 3 are scanned here. If row 0 of the column is kept and the next row
            ' is marked, the current row gets the dash in AziY only, keeping its CooY, and the
            ' scan stops at the first match.
            For cH = 0 To 2
                If TBAzi(cl, 0).CooY <> 0 And TBAzi(cl, cH + 1).AziY = "     --     " Then
                    TBAzi(cl, cH).AziY = "     --     "
                    Exit For
                End If
            Next
            ' Clears a lone kept point sitting between two marked rows, for example rows 5, 6, 7 =
            ' marked, kept, marked clears row 6. Only the first such case per column is cleared,
            ' and the bound upTBAzi−2 keeps cH+2 inside the array.
            For cH = 0 To upTBAzi - 2
                If TBAzi(cl, cH).AziY = "     --     " And TBAzi(cl, cH + 1).CooY <> 0 Then
                    If TBAzi(cl, cH + 2).AziY = "     --     " Then
                        TBAzi(cl, cH + 1).CooY = 0
                        TBAzi(cl, cH + 1).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next
        Next

        'Elimination des coordonnées sur le LimRDec (cercle décliptique)
        For cH = 0 To upTBAzi
            For cl = 1 To NColAzi
                If optXYStyleDroit.Checked = True Then
                    xC = TBAzi(cl, 4).CooX + CSng(Dltx)
                    yC = TBAzi(cl, cH).CooY - CSng(Dlty)
                End If
                If optXYCentre.Checked = True Then
                    xC = TBAzi(cl, 4).CooX
                    yC = TBAzi(cl, cH).CooY
                End If
                xCo = Sqrt(Abs(xC ^ 2) + Abs(yC ^ 2))
                If xCo > LimRDec Then
                    TBAzi(cl, cH).CooY = 0
                    TBAzi(cl, cH).AziY = "     --     "
                End If
            Next
        Next

    End Sub


    ''' <summary>
    ''' (7 d) Tp069 Création et placement dans tableau du tableau qui contiens les informations necessaire au dessin des azimuts puis passage au DssDrt dans dessins
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SUDNordEst_AZIMUTHdessin_cas5()

        Dim pC As Integer, I As Integer
        Dim cl As Integer, cH As Integer
        Dim t As Single, Ht As Single

        ' Three marker sizes, all scaled by uTCx: small (2), medium (4) and large (5).
        Dim baseNgr As Single = uTCx * 2
        Dim baseGr As Single = uTCx * 4
        Dim base As Single = uTCx * 5
        upDAzi = upTBAzi
        ' ReDim without Preserve discards any previous DAzi. DAzi rows start at pC=1 while TBAzi
        ' rows start at 3, so DAzi row k holds TBAzi row k+2 and row 0 stays unused.
        ReDim DAzi(NColAzi, upDAzi)
        pC = 1

        If optXYStyleDroit.Checked = True Then
            For cH = 3 To upDAzi
                For cl = 1 To NColAzi
                    DAzi(cl, pC).R = baseNgr
                    ' X and Y are offset by half of R so a marker of size R sits around the grid
                    ' point.
                    DAzi(cl, pC).X = TBAzi(cl, 4).CooX - (baseNgr / 2)
                    DAzi(cl, pC).Y = TBAzi(cl, cH).CooY + (baseNgr / 2)
                    ' A removed point keeps its marker but moves it to X = −3·LargeurTable,
                    ' outside the table.
                    If TBAzi(cl, cH).CooY = 0 Or TBAzi(cl, cH).CooY = 0 Then DAzi(cl, pC).X = -LargeurTable * 3
                    ' The size is chosen by the Aa of row cH−3 in column 1. The fraction of Aa/10
                    ' equal to 0.5 picks medium and 0 picks large. Example: Aa=35 gives medium,
                    ' Aa=40 gives large, Aa=37 keeps small.
                    If TBAzi(1, cH - 3).Aa / 10 - Fix(TBAzi(1, cH - 3).Aa / 10) = 0.5 Then
                        DAzi(cl, pC).R = baseGr
                        DAzi(cl, pC).X = TBAzi(cl, 4).CooX - (baseGr / 2)
                        DAzi(cl, pC).Y = TBAzi(cl, cH).CooY + (baseGr / 2)
                        If TBAzi(cl, cH).CooY = 0 Then DAzi(cl, pC).Y = -HauteurTable * 3
                    End If
                    If TBAzi(1, cH - 3).Aa / 10 - Fix(TBAzi(1, cH - 3).Aa / 10) = 0 Then
                        DAzi(cl, pC).R = base
                        DAzi(cl, pC).X = TBAzi(cl, 4).CooX - (base / 2)
                        DAzi(cl, pC).Y = TBAzi(cl, cH).CooY + (base / 2)
                        ' A large marker is moved off the table only when its row is past 3, or
                        ' when row 4 of the column is also removed.
                        If TBAzi(cl, cH).CooY = 0 And (cH > 3 Or TBAzi(cl, 4).CooY = 0) Then DAzi(cl, pC).Y = -HauteurTable * 3
                    End If
                Next
                pC = pC + 1
            Next
            ' Places each column's title over its first kept row from row 3. X is moved left by
            ' half the title length times 4·uTCx, so an 8-character title with uTCx=1 shifts 16
            ' units. Y sits 20·uTCy above the point.
            For cl = 1 To NColAzi
                For cH = 3 To upDAzi
                    If TBAzi(cl, cH).CooY <> 0 Then
                        I = Len(TDAzi(cl, 1).Titre)
                        t = I
                        TDAzi(cl, 1).pAzX = TBAzi(cl, 4).CooX - t / 2 * 4 * uTCx
                        TDAzi(cl, 1).pAzY = TBAzi(cl, cH).CooY + 20 * uTCy
                        Exit For
                    End If
                Next
            Next
            ' Column 1's title is saved here because the next loop may clear it, and the Latitude
            ' check below restores it.
            Dim Titre As String = TDAzi(1, 1).Titre
            For cl = 1 To NColAzi
                Ht = 0
                ' A column whose CooY values from row 3 sum to 0 is treated as empty and loses its
                ' title and position.
                For cH = 3 To upDAzi
                    Ht = Ht + TBAzi(cl, cH).CooY
                Next
                If Ht = 0 Then
                    TDAzi(cl, 1).Titre = Nothing
                    TDAzi(cl, 1).pAzX = 0
                    TDAzi(cl, 1).pAzY = 0
                End If
            Next
            'Ajout du Titre de la première coordonnée azimutales si la deuxième est à la limite haute en
            'ISD+
            If Latitude > 15 * JP_DDR Then
                If TBAzi(1, 3).CooY = 0 And TDAzi(1, 1).Titre = Nothing Then
                    I = Len(Titre)
                    t = I
                    TDAzi(1, 1).Titre = Titre
                    TDAzi(1, 1).pAzX = TBAzi(1, 4).CooX - t / 2 * 4 * uTCx
                    TDAzi(1, 1).pAzY = 0 + 20 * uTCy
                End If
            End If
        End If

        ' Centre mode hides points by their AziY dash rather than by CooY = 0. It moves Y off the
        ' table only when row 4's CooY is at or below yDécembre.
        If optXYCentre.Checked = True Then
            For cH = 3 To upDAzi
                For cl = 1 To NColAzi
                    DAzi(cl, pC).R = baseNgr
                    DAzi(cl, pC).X = TBAzi(cl, 4).CooX - (baseNgr / 2)
                    DAzi(cl, pC).Y = TBAzi(cl, cH).CooY + (baseNgr / 2)
                    If TBAzi(cl, cH).AziY = "     --     " Then DAzi(cl, pC).X = -LargeurTable * 3
                    If TBAzi(cl, 4).CooY <= yDécembre And TBAzi(cl, cH).CooY = 0 Then DAzi(cl, pC).Y = -HauteurTable * 3
                    If TBAzi(1, cH - 3).Aa / 10 - Fix(TBAzi(1, cH - 3).Aa / 10) = 0.5 Then
                        DAzi(cl, pC).R = baseGr
                        DAzi(cl, pC).X = TBAzi(cl, 4).CooX - (baseGr / 2)
                        DAzi(cl, pC).Y = TBAzi(cl, cH).CooY + (baseGr / 2)
                        If TBAzi(cl, cH).AziY = "     --     " Then DAzi(cl, pC).X = -LargeurTable * 3
                        If TBAzi(cl, 4).CooY <= yDécembre And TBAzi(cl, cH).CooY = 0 Then DAzi(cl, pC).Y = -HauteurTable * 3
                    End If
                    If TBAzi(1, cH - 3).Aa / 10 - Fix(TBAzi(1, cH - 3).Aa / 10) = 0 Then
                        DAzi(cl, pC).R = base
                        DAzi(cl, pC).X = TBAzi(cl, 4).CooX - (base / 2)
                        DAzi(cl, pC).Y = TBAzi(cl, cH).CooY + (base / 2)
                        If TBAzi(cl, cH).AziY = "     --     " Then DAzi(cl, pC).X = -LargeurTable * 3
                        If TBAzi(cl, 4).CooY <= yDécembre And TBAzi(cl, cH).CooY = 0 Then DAzi(cl, pC).Y = -HauteurTable * 3
                    End If
                Next
                pC = pC + 1
            Next
            For cl = 1 To NColAzi
                For cH = 3 To upDAzi
                    If TBAzi(cl, cH).CooY <> 0 Then
                        I = Len(TDAzi(cl, 1).Titre)
                        t = I
                        TDAzi(cl, 1).pAzX = TBAzi(cl, 4).CooX - t / 2 * 4 * uTCx
                        TDAzi(cl, 1).pAzY = TBAzi(cl, cH).CooY + 20 * uTCy
                        Exit For
                    End If
                Next
            Next
            For cl = 1 To NColAzi
                Ht = 0
                For cH = 3 To upDAzi
                    Ht = Ht + TBAzi(cl, cH).CooY
                Next
                If Ht = 0 Then
                    TDAzi(cl, 1).Titre = Nothing
                    TDAzi(cl, 1).pAzX = 0
                    TDAzi(cl, 1).pAzY = 0
                End If
            Next

        End If
        'Permet de mettre en route DssDrt pour le dessin
        flagCHAzi = True

        ' If the height curves are already flagged, the combined height/azimuth drawing is enabled
        ' too.
        If flagCHHauteur = True Then flagAzimutHauteur = True

    End Sub
    ''' <summary>
    ''' (8 c) Cas 5. Combinaison Hauteur/Azimut: 2 cadrans ISM Cas 5 Nord-Est. Horizontal
    '''   (8 d) Tp070. Calcul d'heure bloc cas 5
    '''     (8 d) Tp068 creation du tableau TBhauteur'1ère et 2ème colonne*
    '''       (8 d) Tp029 Mise en table du tableau des hauteurs. Limite en X, haute et bas
    '''       (8 d) Tp030 Conversion du tableau simulant la table en coordonnées vertical et horizontal
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SUDNordEst_HAUTEUR_cas5()

        Dim pC As Integer
        Dim cl As Integer, cH As Integer
        Dim Hteur As String = "Ht. = ", Deg As String = "°"
        Dim x As Double, y As Double
        Dim azLieu As String

        'Nombre de colonnes
        nD = CInt(azG + azD) + 1
        pC = 0

        ' One column per 10° of height, including 0°. Example: LHtMax=65 gives Fix(6.5)+1 = 7
        ' columns, for 0° to 60°.
        NColHaut = CInt(Fix(LHtMax / 10)) + 1
        LimiteHt = HauteurTable - DistBH
        upTBHt = nD - 1
        ' The first index is the height column and the second the azimuth row. Column 1 also
        ' carries the per-row azimuth data (Azi, Aa, Coté, CooX), which the other columns read.
        ReDim TBHt(NColHaut + 1, upTBHt)

        For cl = 1 To NColHaut
            ' The height labels are written into column 1 with cl used as the row index.
            TBHt(1, cl).Hteur = Hteur & CType((cl - 1) * 10, String) & Deg
        Next

        For cH = 0 To upTBHt
            Angle = CInt(azG - cH)
            ' Positive angles are labelled Ouest, 0 is Nord, and negative angles are labelled Est
            ' with their absolute value stored in Aa.
            If Angle > 0 Then azLieu = "° Ouest" : TBHt(1, cH).Azi = CType(Angle, String) & azLieu : TBHt(1, cH).Aa = CType(Angle, Single)
            If Angle = 0 Then azLieu = "° Nord" : TBHt(1, cH).Azi = CType(Angle, String) & azLieu : TBHt(1, cH).Aa = CType(Angle, Single)
            If Angle < 0 Then azLieu = "° Est" : TBHt(1, cH).Azi = CType(-Angle, String) & azLieu : TBHt(1, cH).Aa = CType(-Angle, Single)
            ' JP_DDR is π/180, so Angle is in degrees and angleDécli is already in
            ' radians. With Angle = 45, angleDécli = 0 and Sd = 100, x = -100 and Coté ≈ 141.42.
            x = -(Tan(Angle * JP_DDR + angleDécli) * Sd)
            TBHt(1, cH).Coté = Sd / Cos(Angle * JP_DDR + angleDécli)
            ' Centre mode shifts x by Dltx, and the right-hand bound below adds the same Dltx.
            If optXYCentre.Checked = True Then x = x + Dltx
            TBHt(1, cH).CooX = x : TBHt(1, cH).HtX = Format(x, "#0.0000")
            If optXYStyleDroit.Checked = True Then
                ' Rows beyond DistBD or DistBG lose their azimuth data. Their Coté becomes 0, so
                ' every height on that row later computes y = 0.
                If TBHt(1, cH).CooX >= CSng(DistBD) Or TBHt(1, cH).CooX <= CSng(-DistBG) Then
                    TBHt(1, cH).Azi = Nothing : TBHt(1, cH).Aa = Nothing : TBHt(1, cH).Coté = Nothing : TBHt(1, cH).CooX = Nothing : TBHt(1, cH).HtX = "     --     "
                End If
            End If
            If optXYCentre.Checked = True Then
                If TBHt(1, cH).CooX >= CSng(DistBD + Dltx) Or TBHt(1, cH).CooX <= CSng(-DistBG) Then
                    TBHt(1, cH).Azi = Nothing : TBHt(1, cH).Aa = Nothing : TBHt(1, cH).Coté = Nothing : TBHt(1, cH).CooX = Nothing : TBHt(1, cH).HtX = "     --     "
                End If
            End If
        Next

        For cl = 1 To NColHaut
            For cH = 0 To upTBHt
                ' pC runs with cl−1, so column cl holds height (cl−1)·10°. Example: Coté≈141.42 at
                ' 30° gives y≈−81.65.
                y = TBHt(1, cH).Coté * -Tan(pC * 10 * JP_DDR)
                If optXYCentre.Checked = True Then y = y - Dlty
                TBHt(cl, cH).CooY = y : TBHt(cl, cH).HtY = Format(y, "#0.0000")
                ' Rows whose azimuth was cleared are shown as dashes at every height.
                If TBHt(1, cH).Azi = Nothing Then TBHt(cl, cH).HtY = "     --     "
                ' Points below −LimiteHt, which is HauteurTable minus DistBH, fall off the table
                ' and are marked removed.
                If y < -LimiteHt Then TBHt(cl, cH).CooY = 0 : TBHt(cl, cH).HtY = "     --     "
            Next
            pC = pC + 1
        Next

        ' The filter must run before the run search below, which depends on the dash marks it
        ' leaves in HtY.
        SUDNordEst_HAUTEURfiltre_cas5()

        Dim pA As Integer, pB As Integer, pCd As Integer, pD As Integer
        FlagCourbeInverse = True
        upTiDHaut = NColHaut
        ' TiDHaut holds at most two label positions per height column: index 1 for the first
        ' visible run and index 2 for the second.
        ReDim TiDHaut(3, upTiDHaut)
        For cl = 2 To NColHaut
            pA = 0
            pB = 0
            pCd = 0
            pD = 0
            pC = 0

            ' pA is the first row from 1 where two consecutive rows are visible. Since 0 also
            ' means "not found", row 0 can never start a run.
            For cH = 1 To upTBHt - 1
                If TBHt(cl, cH).HtY <> "     --     " And TBHt(cl, cH + 1).HtY <> "     --     " Then
                    pA = cH
                    pC = cH + 1
                    Exit For
                End If
            Next cH
            ' pB is the last visible row of that first run, or upTBHt if the run reaches the end.
            For cH = pC To upTBHt
                If pA <> Nothing Then
                    If cH = upTBHt And TBHt(cl, cH).HtY <> "     --     " Then
                        pB = upTBHt
                        Exit For
                    End If
                    If cH <> upTBHt Then
                        If TBHt(cl, cH).HtY <> "     --     " And TBHt(cl, cH + 1).HtY = "     --     " Then
                            pB = cH
                            pC = cH + 1
                            Exit For
                        End If
                    End If
                    If cH = upTBHt Then
                        pB = cH
                        Exit For
                    End If
                End If
            Next

            If pB <> Nothing Then
                ' pCd is where a second visible run starts after a dash, and pD is where that run
                ' ends.
                For cH = pC To upTBHt
                    If TBHt(cl, cH).HtY <> "     --     " And TBHt(cl, cH - 1).HtY = "     --     " Then
                        pCd = cH
                        pC = cH + 1
                        Exit For
                    End If
                Next cH
                For cH = pC To upTBHt
                    If cH = upTBHt And TBHt(cl, cH).HtY <> "     --     " Then
                        pD = upTBHt
                        Exit For
                    End If
                    If pCd <> Nothing Then
                        If TBHt(cl, cH).HtY = "     --     " And TBHt(cl, cH - 1).HtY <> "     --     " Then pD = cH - 1 : Exit For
                    End If
                Next cH
            End If

            If (pA <> Nothing And pB <> Nothing) Then
                ' The label row is the midpoint of the first run, rounded on conversion to
                ' Integer. Example: pA=3, pB=10 gives 6.5, which rounds to 6.
                cH = ((pA + pB) / 2)
                ' For example, cl=3 gives the title "+ 20°".
                TiDHaut(1, cl).Titre = "+ " & CType((cl - 1) * 10, String) & "°"
                TiDHaut(1, cl).X = TBHt(1, cH).CooX
                If y < -LimiteHt Then y = y * 2
                TiDHaut(1, cl).Y = TBHt(cl, cH).CooY
            End If
            If (pCd <> Nothing And pD <> Nothing) Then
                ' The second label sits three quarters of the way along its run. Example: pCd=20,
                ' pD=40 gives 30 + 5 = 35.
                cH = ((pCd + pD) / 2 + (pD - pCd) / 4)
                TiDHaut(2, cl).Titre = "+ " & CType((cl - 1) * 10, String) & "°"
                TiDHaut(2, cl).X = TBHt(1, cH).CooX
                If y < -LimiteHt Then y = y * 2
                TiDHaut(2, cl).Y = TBHt(cl, cH).CooY
            End If

        Next cl

        ' These flags are set before GrilleHauteur and the height drawing routine are called.
        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False
        flagAzi_HT_Calculfait = True

        GrilleHauteur()
        SUDNordEst_HAUTEURdessin_cas5()

    End Sub

End Class
