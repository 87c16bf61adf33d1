Imports System.Security.Cryptography
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the tables for the date curves from AABB: Trame for whole hours, TA to TG as packed
    ''' point lists for the seven curves, and DcliXY with marker sizes. It needs AABB and upAABB
    ''' filled first, and sets flagDéclinaisonFait only at the very end.
    ''' </summary>
    Private Sub FiltreHeureDécli()
        Dim indJ, indDt As Integer
        Dim partieEntiere, ParRapportCem As Single
        'ARCHIVAGES NECESSAIRES POUR LES FILTRES TRAMES ****************************
        Dim u, a1 As Integer
        'INITIALISE LES DONNES POUR LES FILTRES via TRAME*****************************
        'tableau MXefGIdE
        upTrame = 13
        ' Fourteen slots, 0 to 13, one per whole-hour row of AABB, so there can be at most 14
        ' whole hours.
        ReDim Trame(upTrame)
        u = 0
        For a1 = 0 To upAABB
            partieEntiere = AABB(a1).H
            ' This is the fractional part of the hour. For example, H = 14.25 gives 0.25, and only
            ' rows where it is exactly 0 count as whole hours.
            ParRapportCem = partieEntiere - Fix(AABB(a1).H)
            If ParRapportCem = 0 Then
                'DONNEES POUR MIXEFGIDE
                If AABB(a1).Ax = "   |o|   " Then
                    ' The marker string in Ax means there is no point for this hour. The slot
                    ' keeps zero coordinates and is given no Heure.
                    Trame(u).Ax = 0
                    Trame(u).Ay = 0
                    Trame(u).Bx = 0
                    Trame(u).By = 0
                End If
                If AABB(a1).Ax <> "   |o|   " Then
                    Trame(u).Ax = CSng(AABB(a1).Ax)
                    Trame(u).Ay = CSng(AABB(a1).Ay)
                    Trame(u).Bx = CSng(AABB(a1).Bx)
                    Trame(u).By = CSng(AABB(a1).By)
                    Trame(u).Heure = AABB(a1).Heure
                End If
                ' u advances for marker rows too, so Trame indices follow the order of the whole
                ' hours in AABB.
                u = u + 1
            End If
        Next
        'PRÉPARATION À LA DÉCLINAISON
        'DÉTERMINER LES LIMITES DES OMBRES EXTRÊMES ET CRÉER UN TABLEAU DE DONNÉES
        'COMMENCEMENT DES FILTRES LIMITES (Important pour le tableau de la DÉCLINAISON)
        indDt = 0
        upTA = 1260
        ' There are 1261 entries, and indDt never exceeds indJ, so upAABB must not go above 1260.
        ReDim TA(upTA)
        ' Each row is written at indDt, but indDt only advances when xPA is non-zero, so the next
        ' row overwrites a row with xPA = 0. For example, xPA values 5, 0, 7 put rows 0 and 2 in
        ' TA(0) and TA(1), and leave upTA = 2.
        For indJ = 0 To upAABB
            TA(indDt).H = AABB(indJ).H
            TA(indDt).X = AABB(indJ).xPA
            TA(indDt).Y = AABB(indJ).yPA
            If AABB(indJ).xPA <> 0 Then
                indDt = indDt + 1
            End If
        Next indJ
        upTA = indDt
        ' This keeps indDt + 1 entries. The kept points are 0 to upTA - 1, and the last entry is
        ' either empty or the last row with xPA = 0. TB to TG below follow the same rule with xPB
        ' to xPG.
        ReDim Preserve TA(upTA)
        '******************TB****************************
        upTB = 1260
        ReDim TB(upTB)
        indDt = 0
        For indJ = 0 To upAABB
            TB(indDt).H = AABB(indJ).H
            TB(indDt).X = AABB(indJ).xPB
            TB(indDt).Y = AABB(indJ).yPB
            If AABB(indJ).xPB <> 0 Then
                indDt = indDt + 1
            End If
        Next indJ
        upTB = indDt
        ReDim Preserve TB(upTB)
        '******************TC****************************
        upTC = 1260
        ReDim TC(upTC)
        indDt = 0
        For indJ = 0 To upAABB
            TC(indDt).H = AABB(indJ).H
            TC(indDt).X = AABB(indJ).xPC
            TC(indDt).Y = AABB(indJ).yPC
            If AABB(indJ).xPC <> 0 Then
                indDt = indDt + 1
            End If
        Next indJ
        upTC = indDt
        ReDim Preserve TC(upTC)
        '******************TD****************************
        upTD = 1260
        ReDim TD(upTD)
        indDt = 0
        For indJ = 0 To upAABB
            TD(indDt).H = AABB(indJ).H
            TD(indDt).X = AABB(indJ).xPD
            TD(indDt).Y = AABB(indJ).yPD
            If AABB(indJ).xPD <> 0 Then
                indDt = indDt + 1
            End If
        Next indJ
        upTD = indDt
        ReDim Preserve TD(upTD)
        '******************TE****************************
        upTE = 1260
        ReDim TE(upTE)
        indDt = 0
        For indJ = 0 To upAABB
            TE(indDt).H = AABB(indJ).H
            TE(indDt).X = AABB(indJ).xPE
            TE(indDt).Y = AABB(indJ).yPE
            If AABB(indJ).xPE <> 0 Then
                indDt = indDt + 1
            End If
        Next indJ
        upTE = indDt
        ReDim Preserve TE(upTE)
        '******************TF****************************
        upTF = 1260
        ReDim TF(upTF)
        indDt = 0
        For indJ = 0 To upAABB
            TF(indDt).H = AABB(indJ).H
            TF(indDt).X = AABB(indJ).xPF
            TF(indDt).Y = AABB(indJ).yPF
            If AABB(indJ).xPF <> 0 Then
                indDt = indDt + 1
            End If
        Next indJ
        upTF = indDt
        ReDim Preserve TF(upTF)
        '******************TG****************************
        upTG = 1260
        ReDim TG(upTG)
        indDt = 0
        For indJ = 0 To upAABB
            TG(indDt).H = AABB(indJ).H
            TG(indDt).X = AABB(indJ).xPG
            TG(indDt).Y = AABB(indJ).yPG
            If AABB(indJ).xPG <> 0 Then
                indDt = indDt + 1
            End If
        Next indJ
        upTG = indDt
        ReDim Preserve TG(upTG)
        'FIN DES FILTRES LIMITES*******************************************
        filtreLimitesDesDonnéesBrutesCadran()
        ' The copy comes after filtreLimitesDesDonnéesBrutesCadran, so these bounds are the values
        ' left by that call.
        XcadMin = xXmin
        YcadMin = yYmin
        XcadMax = xXmax
        YcadMax = yYmax

        'CALCUL POUR BARRES D'ASSISE------------------------------------------------------------------
        LCad = XcadMax - XcadMin
        HCad = YcadMax - YcadMin
        ' The marker unit is a thousandth of the larger side. For example, 400 by 250 gives uBaCx
        ' = 0.4. When both sides are equal, the height is used.
        If LCad > HCad Then uBaCx = LCad / 1000
        If HCad >= LCad Then uBaCx = HCad / 1000
        Dim decA As Single
        Dim decB As Single
        Dim decC As Single

        ' decA is used for any non-whole hour, decB for quarters and decC for half hours. With
        ' uBaCx = 0.4 they are 0.8, 1.6 and 2.4.
        decA = uBaCx * 2
        decB = uBaCx * 4
        decC = uBaCx * 6
        'LA DÉCLINAISON*****************************************************
        upDcliXY = upAABB
        ' There is one row per AABB row. Column 0 holds H, column 1 the marker size in R and Ro,
        ' and columns 2 to 8 the points of curves A to G.
        ReDim DcliXY(upDcliXY, 9)
        For indJ = 0 To upDcliXY
            DcliXY(indJ, 0).H = AABB(indJ).H
            partieEntiere = DcliXY(indJ, 0).H
            ParRapportCem = partieEntiere - Fix(AABB(indJ).H)
            ' Whole hours get no marker, so the size and all points are set to zero.
            If ParRapportCem = 0 Then
                DcliXY(indJ, 1).R = 0
                DcliXY(indJ, 2).X = 0
                DcliXY(indJ, 2).Y = 0
                DcliXY(indJ, 2).Xo = 0
                DcliXY(indJ, 2).Yo = 0
                DcliXY(indJ, 3).X = 0
                DcliXY(indJ, 3).Y = 0
                DcliXY(indJ, 3).Xo = 0
                DcliXY(indJ, 3).Yo = 0
                DcliXY(indJ, 4).X = 0
                DcliXY(indJ, 4).Y = 0
                DcliXY(indJ, 4).Xo = 0
                DcliXY(indJ, 4).Yo = 0
                DcliXY(indJ, 5).X = 0
                DcliXY(indJ, 5).Y = 0
                DcliXY(indJ, 5).Xo = 0
                DcliXY(indJ, 5).Yo = 0
                DcliXY(indJ, 6).X = 0
                DcliXY(indJ, 6).Y = 0
                DcliXY(indJ, 6).Xo = 0
                DcliXY(indJ, 6).Yo = 0
                DcliXY(indJ, 7).X = 0
                DcliXY(indJ, 7).Y = 0
                DcliXY(indJ, 7).Xo = 0
                DcliXY(indJ, 7).Yo = 0
                DcliXY(indJ, 8).X = 0
                DcliXY(indJ, 8).Y = 0
                DcliXY(indJ, 8).Xo = 0
                DcliXY(indJ, 8).Yo = 0
            End If
            'cas 00 heure complète
            If ParRapportCem <> 0 Then
                ' Every non-whole hour starts with size decA, and the quarter and half-hour tests
                ' below overwrite it. They must stay after this block. A fraction other than 0.25,
                ' 0.5 or 0.75 keeps decA and Ro = 8.
                DcliXY(indJ, 1).R = decA
                DcliXY(indJ, 1).Ro = 8
                ' X is the point minus half the size and Y is the point plus half the size, while
                ' Xo and Yo keep the point itself. For example, xPA = 100, yPA = 50 and decA = 0.8
                ' give X = 99.6 and Y = 50.4.
                DcliXY(indJ, 2).X = AABB(indJ).xPA - (decA / 2)
                DcliXY(indJ, 2).Y = AABB(indJ).yPA + (decA / 2)
                DcliXY(indJ, 2).Xo = AABB(indJ).xPA
                DcliXY(indJ, 2).Yo = AABB(indJ).yPA
                DcliXY(indJ, 3).X = AABB(indJ).xPB - (decA / 2)
                DcliXY(indJ, 3).Y = AABB(indJ).yPB + (decA / 2)
                DcliXY(indJ, 3).Xo = AABB(indJ).xPB
                DcliXY(indJ, 3).Yo = AABB(indJ).yPB
                DcliXY(indJ, 4).X = AABB(indJ).xPC - (decA / 2)
                DcliXY(indJ, 4).Y = AABB(indJ).yPC + (decA / 2)
                DcliXY(indJ, 4).Xo = AABB(indJ).xPC
                DcliXY(indJ, 4).Yo = AABB(indJ).yPC
                DcliXY(indJ, 5).X = AABB(indJ).xPD - (decA / 2)
                DcliXY(indJ, 5).Y = AABB(indJ).yPD + (decA / 2)
                DcliXY(indJ, 5).Xo = AABB(indJ).xPD
                DcliXY(indJ, 5).Yo = AABB(indJ).yPD
                DcliXY(indJ, 6).X = AABB(indJ).xPE - (decA / 2)
                DcliXY(indJ, 6).Y = AABB(indJ).yPE + (decA / 2)
                DcliXY(indJ, 6).Xo = AABB(indJ).xPE
                DcliXY(indJ, 6).Yo = AABB(indJ).yPE
                DcliXY(indJ, 7).X = AABB(indJ).xPF - (decA / 2)
                DcliXY(indJ, 7).Y = AABB(indJ).yPF + (decA / 2)
                DcliXY(indJ, 7).Xo = AABB(indJ).xPF
                DcliXY(indJ, 7).Yo = AABB(indJ).yPF
                DcliXY(indJ, 8).X = AABB(indJ).xPG - (decA / 2)
                DcliXY(indJ, 8).Y = AABB(indJ).yPG + (decA / 2)
                DcliXY(indJ, 8).Xo = AABB(indJ).xPG
                DcliXY(indJ, 8).Yo = AABB(indJ).yPG
            End If
            'cas 15 et 45 minutes
            If ParRapportCem = 0.25 Or ParRapportCem = 0.75 Then
                ' 0.25, 0.5 and 0.75 are exact in binary, so H - Fix(H) matches them exactly when
                ' H ends on a quarter.
                DcliXY(indJ, 1).R = decB
                DcliXY(indJ, 1).Ro = 12
                DcliXY(indJ, 2).X = AABB(indJ).xPA - (decB / 2)
                DcliXY(indJ, 2).Y = AABB(indJ).yPA + (decB / 2)
                DcliXY(indJ, 2).Xo = AABB(indJ).xPA
                DcliXY(indJ, 2).Yo = AABB(indJ).yPA
                DcliXY(indJ, 3).X = AABB(indJ).xPB - (decB / 2)
                DcliXY(indJ, 3).Y = AABB(indJ).yPB + (decB / 2)
                DcliXY(indJ, 3).Xo = AABB(indJ).xPB
                DcliXY(indJ, 3).Yo = AABB(indJ).yPB
                DcliXY(indJ, 4).X = AABB(indJ).xPC - (decB / 2)
                DcliXY(indJ, 4).Y = AABB(indJ).yPC + (decB / 2)
                DcliXY(indJ, 4).Xo = AABB(indJ).xPC
                DcliXY(indJ, 4).Yo = AABB(indJ).yPC
                DcliXY(indJ, 5).X = AABB(indJ).xPD - (decB / 2)
                DcliXY(indJ, 5).Y = AABB(indJ).yPD + (decB / 2)
                DcliXY(indJ, 5).Xo = AABB(indJ).xPD
                DcliXY(indJ, 5).Yo = AABB(indJ).yPD
                DcliXY(indJ, 6).X = AABB(indJ).xPE - (decB / 2)
                DcliXY(indJ, 6).Y = AABB(indJ).yPE + (decB / 2)
                DcliXY(indJ, 6).Xo = AABB(indJ).xPE
                DcliXY(indJ, 6).Yo = AABB(indJ).yPE
                DcliXY(indJ, 7).X = AABB(indJ).xPF - (decB / 2)
                DcliXY(indJ, 7).Y = AABB(indJ).yPF + (decB / 2)
                DcliXY(indJ, 7).Xo = AABB(indJ).xPF
                DcliXY(indJ, 7).Yo = AABB(indJ).yPF
                DcliXY(indJ, 8).X = AABB(indJ).xPG - (decB / 2)
                DcliXY(indJ, 8).Y = AABB(indJ).yPG + (decB / 2)
                DcliXY(indJ, 8).Xo = AABB(indJ).xPG
                DcliXY(indJ, 8).Yo = AABB(indJ).yPG
            End If
            'cas 30 minutes
            If ParRapportCem = 0.5 Then
                DcliXY(indJ, 1).R = decC
                DcliXY(indJ, 1).Ro = 16
                DcliXY(indJ, 2).X = AABB(indJ).xPA - (decC / 2)
                DcliXY(indJ, 2).Y = AABB(indJ).yPA + (decC / 2)
                DcliXY(indJ, 2).Xo = AABB(indJ).xPA
                DcliXY(indJ, 2).Yo = AABB(indJ).yPA
                DcliXY(indJ, 3).X = AABB(indJ).xPB - (decC / 2)
                DcliXY(indJ, 3).Y = AABB(indJ).yPB + (decC / 2)
                DcliXY(indJ, 3).Xo = AABB(indJ).xPB
                DcliXY(indJ, 3).Yo = AABB(indJ).yPB
                DcliXY(indJ, 4).X = AABB(indJ).xPC - (decC / 2)
                DcliXY(indJ, 4).Y = AABB(indJ).yPC + (decC / 2)
                DcliXY(indJ, 4).Xo = AABB(indJ).xPC
                DcliXY(indJ, 4).Yo = AABB(indJ).yPC
                DcliXY(indJ, 5).X = AABB(indJ).xPD - (decC / 2)
                DcliXY(indJ, 5).Y = AABB(indJ).yPD + (decC / 2)
                DcliXY(indJ, 5).Xo = AABB(indJ).xPD
                DcliXY(indJ, 5).Yo = AABB(indJ).yPD
                DcliXY(indJ, 6).X = AABB(indJ).xPE - (decC / 2)
                DcliXY(indJ, 6).Y = AABB(indJ).yPE + (decC / 2)
                DcliXY(indJ, 6).Xo = AABB(indJ).xPE
                DcliXY(indJ, 6).Yo = AABB(indJ).yPE
                DcliXY(indJ, 7).X = AABB(indJ).xPF - (decC / 2)
                DcliXY(indJ, 7).Y = AABB(indJ).yPF + (decC / 2)
                DcliXY(indJ, 7).Xo = AABB(indJ).xPF
                DcliXY(indJ, 7).Yo = AABB(indJ).yPF
                DcliXY(indJ, 8).X = AABB(indJ).xPG - (decC / 2)
                DcliXY(indJ, 8).Y = AABB(indJ).yPG + (decC / 2)
                DcliXY(indJ, 8).Xo = AABB(indJ).xPG
                DcliXY(indJ, 8).Yo = AABB(indJ).yPG
            End If
            'REMISE À ZÉRO
            If AABB(indJ).xPA = 0 Then
                ' This runs after the size branches, so a curve with x = 0 for this row is cleared
                ' whichever branch ran above. x = 0 means no point here, as in the TA to TG
                ' packing.
                DcliXY(indJ, 2).X = 0
                DcliXY(indJ, 2).Y = 0
                DcliXY(indJ, 2).R = 0
                DcliXY(indJ, 2).Ro = 0
                DcliXY(indJ, 2).Xo = 0
                DcliXY(indJ, 2).Yo = 0
            End If
            If AABB(indJ).xPB = 0 Then
                DcliXY(indJ, 3).X = 0
                DcliXY(indJ, 3).Y = 0
                DcliXY(indJ, 3).R = 0
                DcliXY(indJ, 3).Ro = 0
                DcliXY(indJ, 3).Xo = 0
                DcliXY(indJ, 3).Yo = 0
            End If
            If AABB(indJ).xPC = 0 Then
                DcliXY(indJ, 4).X = 0
                DcliXY(indJ, 4).Y = 0
                DcliXY(indJ, 4).R = 0
                DcliXY(indJ, 4).Ro = 0
                DcliXY(indJ, 4).Xo = 0
                DcliXY(indJ, 4).Yo = 0
            End If
            If AABB(indJ).xPD = 0 Then
                DcliXY(indJ, 5).X = 0
                DcliXY(indJ, 5).Y = 0
                DcliXY(indJ, 5).R = 0
                DcliXY(indJ, 5).Ro = 0
                DcliXY(indJ, 5).Xo = 0
                DcliXY(indJ, 5).Yo = 0
            End If
            If AABB(indJ).xPE = 0 Then
                DcliXY(indJ, 6).X = 0
                DcliXY(indJ, 6).Y = 0
                DcliXY(indJ, 6).R = 0
                DcliXY(indJ, 6).Ro = 0
                DcliXY(indJ, 6).Xo = 0
                DcliXY(indJ, 6).Yo = 0
            End If
            If AABB(indJ).xPF = 0 Then
                DcliXY(indJ, 7).X = 0
                DcliXY(indJ, 7).Y = 0
                DcliXY(indJ, 7).R = 0
                DcliXY(indJ, 7).Ro = 0
                DcliXY(indJ, 7).Xo = 0
                DcliXY(indJ, 7).Yo = 0
            End If
            If AABB(indJ).xPG = 0 Then
                DcliXY(indJ, 8).X = 0
                DcliXY(indJ, 8).Y = 0
                DcliXY(indJ, 8).R = 0
                DcliXY(indJ, 8).Ro = 0
                DcliXY(indJ, 8).Xo = 0
                DcliXY(indJ, 8).Yo = 0
            End If
        Next indJ
        flagDéclinaisonFait = True
    End Sub
    ''' <summary>
    ''' Builds DrHor with one row per whole hour of AABB. Columns 1 to 7 hold the date curves from
    ''' December (xPA, yPA) to June (xPG, yPG). Rows that are not whole hours are skipped.
    ''' </summary>
    Private Sub FiltreDroitesHORAIRES()
        'ARCHIVAGES
        Dim indJ As Integer, indDr As Integer
        Dim partieEntiere, ParRapportCem As Single
        'PRÉPARATION DU FILTRE
        upDrHor = 13
        ' There are 14 rows, 0 to 13, so there can be at most 14 whole hours, and column 0 is not
        ' written here. ReDim without Preserve clears any earlier table.
        ReDim DrHor(upDrHor, 7)
        indDr = 0
        For indJ = 0 To upAABB
            partieEntiere = AABB(indJ).H
            ParRapportCem = partieEntiere - Fix(AABB(indJ).H)
            If ParRapportCem = 0 Then
                'BALAYAGE DES DONNÉES POUR DÉTERMINER LES PARAMÈTRES H et P décembre****************
                If AABB(indJ).Dec22 = "    o    " Then
                    ' Both marker strings are treated alike: H, X and Y are set to 0, and p keeps
                    ' the value it was cleared to.
                    DrHor(indDr, 1).H = 0
                    DrHor(indDr, 1).X = 0
                    DrHor(indDr, 1).Y = 0
                ElseIf AABB(indJ).Dec22 = "  >|x|<  " Then
                    DrHor(indDr, 1).H = 0
                    DrHor(indDr, 1).X = 0
                    DrHor(indDr, 1).Y = 0
                Else
                    ' A non-zero H marks a usable entry. Each date column takes its matching point
                    ' pair, in the same A to G order as DcliXY columns 2 to 8.
                    DrHor(indDr, 1).H = AABB(indJ).H
                    DrHor(indDr, 1).p = AABB(indJ).P
                    DrHor(indDr, 1).X = AABB(indJ).xPA
                    DrHor(indDr, 1).Y = AABB(indJ).yPA
                End If
                'BALAYAGE DES DONNÉES POUR DÉTERMINER LES PARAMÈTRES H et P Janvier Novembre****************
                If AABB(indJ).Jan21Nov = "    o    " Then
                    DrHor(indDr, 2).H = 0
                    DrHor(indDr, 2).X = 0
                    DrHor(indDr, 2).Y = 0
                ElseIf AABB(indJ).Jan21Nov = "  >|x|<  " Then
                    DrHor(indDr, 2).H = 0
                    DrHor(indDr, 2).X = 0
                    DrHor(indDr, 2).Y = 0
                Else
                    DrHor(indDr, 2).H = AABB(indJ).H
                    DrHor(indDr, 2).p = AABB(indJ).P
                    DrHor(indDr, 2).X = AABB(indJ).xPB
                    DrHor(indDr, 2).Y = AABB(indJ).yPB
                End If
                'BALAYAGE DES DONNÉES POUR DÉTERMINER LES PARAMÈTRES H et P Février Octobre****************
                If AABB(indJ).Fev21Oct = "    o    " Then
                    DrHor(indDr, 3).H = 0
                    DrHor(indDr, 3).X = 0
                    DrHor(indDr, 3).Y = 0
                ElseIf AABB(indJ).Fev21Oct = "  >|x|<  " Then
                    DrHor(indDr, 3).H = 0
                    DrHor(indDr, 3).X = 0
                    DrHor(indDr, 3).Y = 0
                Else
                    DrHor(indDr, 3).H = AABB(indJ).H
                    DrHor(indDr, 3).p = AABB(indJ).P
                    DrHor(indDr, 3).X = AABB(indJ).xPC
                    DrHor(indDr, 3).Y = AABB(indJ).yPC
                End If
                'BALAYAGE DES DONNÉES POUR DÉTERMINER LES PARAMÈTRES H et P Mars Septembre****************
                If AABB(indJ).Mar21Sep = "    o    " Then
                    DrHor(indDr, 4).H = 0
                    DrHor(indDr, 4).X = 0
                    DrHor(indDr, 4).Y = 0
                ElseIf AABB(indJ).Mar21Sep = "  >|x|<  " Then
                    DrHor(indDr, 4).H = 0
                    DrHor(indDr, 4).X = 0
                    DrHor(indDr, 4).Y = 0
                Else
                    DrHor(indDr, 4).H = AABB(indJ).H
                    DrHor(indDr, 4).p = AABB(indJ).P
                    DrHor(indDr, 4).X = AABB(indJ).xPD
                    DrHor(indDr, 4).Y = AABB(indJ).yPD
                End If
                'BALAYAGE DES DONNÉES POUR DÉTERMINER LES PARAMÈTRES H et P Avril Août****************
                If AABB(indJ).Avr21Aou = "    o    " Then
                    DrHor(indDr, 5).H = 0
                    DrHor(indDr, 5).X = 0
                    DrHor(indDr, 5).Y = 0
                ElseIf AABB(indJ).Avr21Aou = "  >|x|<  " Then
                    DrHor(indDr, 5).H = 0
                    DrHor(indDr, 5).X = 0
                    DrHor(indDr, 5).Y = 0
                Else
                    DrHor(indDr, 5).H = AABB(indJ).H
                    DrHor(indDr, 5).p = AABB(indJ).P
                    DrHor(indDr, 5).X = AABB(indJ).xPE
                    DrHor(indDr, 5).Y = AABB(indJ).yPE
                End If

                'BALAYAGE DES DONNÉES POUR DÉTERMINER LES PARAMÈTRES H et P Mai Juillet****************
                If AABB(indJ).Mai21Jui = "    o    " Then
                    DrHor(indDr, 6).H = 0
                    DrHor(indDr, 6).X = 0
                    DrHor(indDr, 6).Y = 0
                ElseIf AABB(indJ).Mai21Jui = "  >|x|<  " Then
                    DrHor(indDr, 6).H = 0
                    DrHor(indDr, 6).X = 0
                    DrHor(indDr, 6).Y = 0
                Else
                    DrHor(indDr, 6).H = AABB(indJ).H
                    DrHor(indDr, 6).p = AABB(indJ).P
                    DrHor(indDr, 6).X = AABB(indJ).xPF
                    DrHor(indDr, 6).Y = AABB(indJ).yPF
                End If
                'BALAYAGE DES DONNÉES POUR DÉTERMINER LES PARAMÈTRES H et P Juin****************
                If AABB(indJ).Juin21 = "    o    " Then
                    DrHor(indDr, 7).H = 0
                    DrHor(indDr, 7).X = 0
                    DrHor(indDr, 7).Y = 0
                ElseIf AABB(indJ).Juin21 = "  >|x|<  " Then
                    DrHor(indDr, 7).H = 0
                    DrHor(indDr, 7).X = 0
                    DrHor(indDr, 7).Y = 0
                Else
                    DrHor(indDr, 7).H = AABB(indJ).H
                    DrHor(indDr, 7).p = AABB(indJ).P
                    DrHor(indDr, 7).X = AABB(indJ).xPG
                    DrHor(indDr, 7).Y = AABB(indJ).yPG
                End If
                ' indDr advances once per whole hour, even when all seven dates are blank, so
                ' DrHor rows stay in step with Trame rows.
                indDr = indDr + 1
            End If
        Next indJ
    End Sub
End Class
