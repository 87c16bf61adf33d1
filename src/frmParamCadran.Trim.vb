' Clips precomputed hour lines and point lists to the rectangular frame given by DssTabH(1) and
' DssTabH(4), and fills the form's result grids. Each trim routine first sets the shared frame
' fields xGauche, xDroite, yBas and yTop. It then copies its source arrays into output arrays
' sized to what survives. The two hour-line routines cut against the side edges, then against the
' bottom and top, and finish with a midpoint label table. The three edge helpers read those frame
' fields and return an intersection through the shared fields ix, iy and Angle, so the frame must
' be set before they run; the grid routines rebuild dgwGrille and dgwTCol and reset the flags and
' button of a three-step sequence.
Option Strict Off
Option Explicit On
Imports System.Math
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form
#Region "Déclarations"
#End Region
#Region "Déclarations et variables internes"

#End Region
#Region "Modules de gestion des 'Rubis'"
    ''' <summary>
    ''' Clips up to 25 hour lines from HBabylo into TabBabylo in two passes, sides first and then
    ''' bottom and top, and then builds one label entry per segment in NumTabBabylo. At the end
    ''' upTabBabylo and upNumTabBabylo both equal the number of written segments, and each array is
    ''' sized to that value, so its last index is one past the last written segment.
    ''' </summary>
    Private Sub TrimBABYLONIQUES()
        ' The 0.01 inset moves each edge slightly inwards, so a coordinate lying exactly on
        ' DssTabH's own edge counts as outside under the strict comparisons below.
        xGauche = DssTabH(1).x1 + 0.01
        xDroite = DssTabH(4).x1 - 0.01
        yBas = DssTabH(1).y1 + 0.01
        yTop = DssTabH(1).y2 - 0.01

        upTabBabylo = 25
        ' The array is sized for 25 input hours plus one; Ah counts the segments written so far
        ' and is always the next free slot.
        ReDim TabBabylo(upTabBabylo)
        Dim Ah As Integer = 0
        For N As Integer = 0 To 24
            Dim ax1, ay1, ax2, ay2 As Single
            ' In VB a variable declared in a loop body without an initializer keeps its value from
            ' the previous pass, so when NH is Nothing, ax1 and ax2 are cleared and the hour is
            ' skipped. The line runs from the start of segment 0 to the end of segment 1.
            If HBabylo(N, 0).NH <> Nothing Then
                ' The hour is stored before the geometry tests; if no test below keeps the line,
                ' Ah does not move and the next kept hour overwrites this slot.
                TabBabylo(Ah).heure = HBabylo(N, 0).NH
                ax1 = HBabylo(N, 0).x1
                ay1 = HBabylo(N, 0).y1
                ax2 = HBabylo(N, 1).x2
                ay2 = HBabylo(N, 1).y2
            Else
                ax1 = Nothing
                ax2 = Nothing
            End If

            ' Nothing compares equal to 0 for a Single, so a line whose start or end x is exactly
            ' 0 is also dropped.
            If ax1 = Nothing Or ax2 = Nothing Then Continue For

            ' At most one of the five tests below holds for any line. A line wholly left of
            ' xGauche or wholly right of xDroite matches none and is dropped, as are some lines
            ' with an end exactly on an edge value.
            If ax1 > xGauche And ax1 < xDroite Then
                If ax2 > xGauche And ax2 < xDroite Then
                    TabBabylo(Ah).x1 = ax1 : TabBabylo(Ah).y1 = ay1
                    TabBabylo(Ah).x2 = ax2 : TabBabylo(Ah).y2 = ay2
                    Ah += 1
                End If
            End If

            ' Example with xGauche 1, xDroite 9, start (-2,1) and end (4,4): ap = 3/6 = 0.5, and
            ' the start moves to (1, 1 + 3*0.5) = (1, 2.5).
            If ax1 < xGauche And ax2 > xGauche Then
                Dim ax As Double = ax2 - ax1
                Dim ay As Double = ay2 - ay1
                ' ax is never zero here because the test puts the two ends on opposite sides of
                ' xGauche.
                Dim ap As Single = ay / ax
                TabBabylo(Ah).x1 = xGauche : TabBabylo(Ah).y1 = ay1 + (xGauche - ax1) * ap
                TabBabylo(Ah).x2 = ax2 : TabBabylo(Ah).y2 = ay2
                ' In a single-line If every statement after Then, colons included, is conditional,
                ' so both x2 and y2 move to the right edge only when the end lies past xDroite.
                If ax2 > xDroite Then TabBabylo(Ah).x2 = xDroite : TabBabylo(Ah).y2 = ay1 + (xDroite - ax1) * ap
                Ah += 1
            End If

            ' Mirror case for a line drawn right to left: the end is moved onto xGauche, and ap
            ' taken from end to start gives the same slope.
            If ax1 > xGauche And ax2 < xGauche Then
                Dim ax As Double = ax1 - ax2
                Dim ay As Double = ay1 - ay2
                Dim ap As Single = ay / ax
                TabBabylo(Ah).x1 = ax1 : TabBabylo(Ah).y1 = ay1
                TabBabylo(Ah).x2 = xGauche : TabBabylo(Ah).y2 = ay2 + (xGauche - ax2) * ap
                If ax1 > xDroite Then TabBabylo(Ah).x1 = xDroite : TabBabylo(Ah).y1 = ay2 + (xDroite - ax2) * ap
                Ah += 1
            End If

            ' A line crossing both side edges is cut at both by a left test above, and the right
            ' tests leave it alone.
            If ax1 >= xGauche And ax1 < xDroite And ax2 > xDroite Then
                ' Start inside and end beyond xDroite: only the end moves, to (xDroite, ay1 +
                ' (xDroite - ax1)*ap).
                Dim ax As Double = ax2 - ax1
                Dim ay As Double = ay2 - ay1
                Dim ap As Single = ay / ax
                TabBabylo(Ah).x1 = ax1 : TabBabylo(Ah).y1 = ay1
                TabBabylo(Ah).x2 = xDroite : TabBabylo(Ah).y2 = ay1 + (xDroite - ax1) * ap
                Ah += 1
            End If

            ' End inside and start beyond xDroite: the start is moved onto xDroite, measured from
            ' the end point.
            If ax1 > xDroite And ax2 < xDroite And ax2 >= xGauche Then
                Dim ax As Double = ax1 - ax2
                Dim ay As Double = ay1 - ay2
                Dim ap As Single = ay / ax
                TabBabylo(Ah).x1 = xDroite : TabBabylo(Ah).y1 = ay2 + (xDroite - ax2) * ap
                TabBabylo(Ah).x2 = ax2 : TabBabylo(Ah).y2 = ay2
                Ah += 1
            End If
        Next
        ' ReDim Preserve keeps indices 0 to Ah, so the final slot holds zero coordinates but may
        ' still carry the hour of a dropped line.
        upTabBabylo = Ah
        ReDim Preserve TabBabylo(upTabBabylo)

        'deuxième passe du modul TrimHEURES--------------------
        Ah = 0
        ' Rewrites TabBabylo in place at index Ah, moving each heure with its coordinates.
        For M As Integer = 0 To upTabBabylo
            ' Each pass through this loop writes at most one slot and Ah never passes M, so
            ' entries not yet read are not overwritten.
            Dim ax1 As Single = TabBabylo(M).x1
            Dim ay1 As Single = TabBabylo(M).y1
            Dim ax2 As Single = TabBabylo(M).x2
            Dim ay2 As Single = TabBabylo(M).y2
            TabBabylo(Ah).heure = TabBabylo(M).heure
            Dim ax As Double = ax2 - ax1
            Dim ay As Double = ay2 - ay1
            ' Assigning the For variable makes the loop pass over the next entry when both x
            ' values lie left of xGauche, or both right of xDroite. The current entry is still
            ' tested below.
            If ax1 < xGauche And ax2 < xGauche Then M += 1
            If ax1 > xDroite And ax2 > xDroite Then M += 1

            ' The vertical cuts use ap = dx/dy, so the x at height y is x1 + (y - y1)*ap.
            If ay1 > yBas And ay1 < yTop Then
                If ay2 > yBas And ay2 < yTop Then
                    TabBabylo(Ah).x1 = ax1 : TabBabylo(Ah).y1 = ay1
                    TabBabylo(Ah).x2 = ax2 : TabBabylo(Ah).y2 = ay2
                    Ah += 1
                End If
            End If

            ' Example with yBas 1, yTop 9, start (2,-1) and end (6,7): ap = 4/8 = 0.5, and the
            ' start moves to (2 + 2*0.5, 1) = (3, 1).
            If ay1 < yBas And ay2 > yBas Then
                ax = ax2 - ax1
                ay = ay2 - ay1
                Dim ap As Single = ax / ay
                TabBabylo(Ah).x1 = ax1 + (yBas - ay1) * ap : TabBabylo(Ah).y1 = yBas
                TabBabylo(Ah).x2 = ax2 : TabBabylo(Ah).y2 = ay2
                If ay2 > yTop Then TabBabylo(Ah).x2 = ax1 + (yTop - ay1) * ap : TabBabylo(Ah).y2 = yTop
                Ah += 1
            End If

            ' Mirror case with the end below yBas, measured from the end point; a start above yTop
            ' is cut onto yTop as well.
            If ay1 > yBas And ay2 < yBas Then
                ax = ax1 - ax2
                ay = ay1 - ay2
                Dim ap As Single = ax / ay
                TabBabylo(Ah).x1 = ax1 : TabBabylo(Ah).y1 = ay1
                TabBabylo(Ah).x2 = ax2 + (yBas - ay2) * ap : TabBabylo(Ah).y2 = yBas
                If ay1 > yTop Then TabBabylo(Ah).x1 = ax2 + (yTop - ay2) * ap : TabBabylo(Ah).y1 = yTop
                Ah += 1
            End If

            ' Start inside and end above yTop: only the end moves onto yTop.
            If ay1 >= yBas And ay1 < yTop And ay2 > yTop Then
                ax = ax2 - ax1
                ay = ay2 - ay1
                Dim ap As Single = ax / ay
                TabBabylo(Ah).x1 = ax1 : TabBabylo(Ah).y1 = ay1
                TabBabylo(Ah).x2 = ax1 + (yTop - ay1) * ap : TabBabylo(Ah).y2 = yTop
                Ah += 1
            End If

            ' Start above yTop and end inside: only the start moves onto yTop.
            If ay1 > yTop And ay2 < yTop And ay2 >= yBas Then
                ax = ax1 - ax2
                ay = ay1 - ay2
                Dim ap As Single = ax / ay
                TabBabylo(Ah).x1 = ax2 + (yTop - ay2) * ap : TabBabylo(Ah).y1 = yTop
                TabBabylo(Ah).x2 = ax2 : TabBabylo(Ah).y2 = ay2
                Ah += 1
            End If
            ' A segment lying wholly below or above the frame is stored as an all-zero placeholder.
            ' Its label hour is cleared at the end of the method because its midpoint is (0,0).
            If (ay1 <= yBas And ay2 < yBas) Or (ay1 >= yTop And ay2 > yTop) Then
                ' Unlike the first pass, which drops lines outside the sides, a line outside the
                ' bottom or top still takes a slot, keeping the hour copied at the start of this
                ' iteration.
                TabBabylo(Ah).x1 = 0 : TabBabylo(Ah).y1 = 0
                TabBabylo(Ah).x2 = 0 : TabBabylo(Ah).y2 = 0
                Ah += 1
            End If
        Next
        ' As after the first pass, the last index is one past the last written segment.
        upTabBabylo = Ah
        ReDim Preserve TabBabylo(upTabBabylo)
        'Ajustement NumtabHbâby--------------------------------
        upNumTabBabylo = Ah
        ' NumTabBabylo gets the same upper bound as TabBabylo, so the loop below fills every slot,
        ' the final one included.
        ReDim NumTabBabylo(upNumTabBabylo)
        For Q As Integer = 0 To upTabBabylo
            NumTabBabylo(Q).H = TabBabylo(Q).heure
            ' The label sits at the segment midpoint; for example, ends (3,1) and (6,7) give (4.5,
            ' 4).
            NumTabBabylo(Q).x = (TabBabylo(Q).x1 + TabBabylo(Q).x2) / 2
            NumTabBabylo(Q).y = (TabBabylo(Q).y1 + TabBabylo(Q).y2) / 2
            ' Any entry whose midpoint is exactly (0,0) loses its hour, not only the all-zero
            ' placeholders.
            If NumTabBabylo(Q).x = 0 And NumTabBabylo(Q).y = 0 Then NumTabBabylo(Q).H = Nothing
        Next

    End Sub
    ''' <summary>
    ''' Runs the same two clipping passes and label step as TrimBABYLONIQUES on the lines in
    ''' HItaliq, writing TabItali, upTabItali, NumTabItali and upNumTabItali. Every rule and edge
    ''' case of that routine holds here, and it resets the frame fields to the same inset values.
    ''' </summary>
    Private Sub TrimITALIQUES()
        xGauche = DssTabH(1).x1 + 0.01
        xDroite = DssTabH(4).x1 - 0.01
        yBas = DssTabH(1).y1 + 0.01
        yTop = DssTabH(1).y2 - 0.01

        upTabItali = 25
        ReDim TabItali(upTabItali)
        Dim Ah As Integer = 0
        For N As Integer = 0 To 24
            Dim ax1, ay1, ax2, ay2 As Single
            If HItaliq(N, 0).NH <> Nothing Then
                TabItali(Ah).heure = HItaliq(N, 0).NH
                ax1 = HItaliq(N, 0).x1
                ay1 = HItaliq(N, 0).y1
                ax2 = HItaliq(N, 1).x2
                ay2 = HItaliq(N, 1).y2
            Else
                ax1 = Nothing
                ax2 = Nothing
            End If

            ' A zero x at either end drops the line, as a cleared one would be.
            If ax1 = Nothing Or ax2 = Nothing Then Continue For

            If ax1 > xGauche And ax1 < xDroite Then
                If ax2 > xGauche And ax2 < xDroite Then
                    TabItali(Ah).x1 = ax1 : TabItali(Ah).y1 = ay1
                    TabItali(Ah).x2 = ax2 : TabItali(Ah).y2 = ay2
                    Ah += 1
                End If
            End If

            If ax1 < xGauche And ax2 > xGauche Then
                Dim ax As Double = ax2 - ax1
                Dim ay As Double = ay2 - ay1
                Dim ap As Single = ay / ax
                TabItali(Ah).x1 = xGauche : TabItali(Ah).y1 = ay1 + (xGauche - ax1) * ap
                TabItali(Ah).x2 = ax2 : TabItali(Ah).y2 = ay2
                ' Both end coordinates move only when the end lies past xDroite, because the whole
                ' single-line If is conditional.
                If ax2 > xDroite Then TabItali(Ah).x2 = xDroite : TabItali(Ah).y2 = ay1 + (xDroite - ax1) * ap
                Ah += 1
            End If

            If ax1 > xGauche And ax2 < xGauche Then
                Dim ax As Double = ax1 - ax2
                Dim ay As Double = ay1 - ay2
                Dim ap As Single = ay / ax
                TabItali(Ah).x1 = ax1 : TabItali(Ah).y1 = ay1
                TabItali(Ah).x2 = xGauche : TabItali(Ah).y2 = ay2 + (xGauche - ax2) * ap
                If ax1 > xDroite Then TabItali(Ah).x1 = xDroite : TabItali(Ah).y1 = ay2 + (xDroite - ax2) * ap
                Ah += 1
            End If

            If ax1 >= xGauche And ax1 < xDroite And ax2 > xDroite Then
                Dim ax As Double = ax2 - ax1
                Dim ay As Double = ay2 - ay1
                Dim ap As Single = ay / ax
                TabItali(Ah).x1 = ax1 : TabItali(Ah).y1 = ay1
                TabItali(Ah).x2 = xDroite : TabItali(Ah).y2 = ay1 + (xDroite - ax1) * ap
                Ah += 1
            End If

            If ax1 > xDroite And ax2 < xDroite And ax2 >= xGauche Then
                Dim ax As Double = ax1 - ax2
                Dim ay As Double = ay1 - ay2
                Dim ap As Single = ay / ax
                TabItali(Ah).x1 = xDroite : TabItali(Ah).y1 = ay2 + (xDroite - ax2) * ap
                TabItali(Ah).x2 = ax2 : TabItali(Ah).y2 = ay2
                Ah += 1
            End If
        Next
        upTabItali = Ah
        ReDim Preserve TabItali(upTabItali)

        'deuxième passe du modul TrimHEURES--------------------
        Ah = 0
        ' Because M can jump by two, the loop may end with M past upTabItali. The body never
        ' indexes with the advanced value; only the following loop step does.
        For M As Integer = 0 To upTabItali
            Dim ax1 As Single = TabItali(M).x1
            Dim ay1 As Single = TabItali(M).y1
            Dim ax2 As Single = TabItali(M).x2
            Dim ay2 As Single = TabItali(M).y2
            TabItali(Ah).heure = TabItali(M).heure
            Dim ax As Double = ax2 - ax1
            Dim ay As Double = ay2 - ay1
            If ax1 < xGauche And ax2 < xGauche Then M += 1
            If ax1 > xDroite And ax2 > xDroite Then M += 1

            If ay1 > yBas And ay1 < yTop Then
                If ay2 > yBas And ay2 < yTop Then
                    TabItali(Ah).x1 = ax1 : TabItali(Ah).y1 = ay1
                    TabItali(Ah).x2 = ax2 : TabItali(Ah).y2 = ay2
                    Ah += 1
                End If
            End If

            If ay1 < yBas And ay2 > yBas Then
                ax = ax2 - ax1
                ay = ay2 - ay1
                Dim ap As Single = ax / ay
                TabItali(Ah).x1 = ax1 + (yBas - ay1) * ap : TabItali(Ah).y1 = yBas
                TabItali(Ah).x2 = ax2 : TabItali(Ah).y2 = ay2
                ' As with the side cuts, x2 and y2 are both moved onto yTop only when the end lies
                ' above it.
                If ay2 > yTop Then TabItali(Ah).x2 = ax1 + (yTop - ay1) * ap : TabItali(Ah).y2 = yTop
                Ah += 1
            End If

            If ay1 > yBas And ay2 < yBas Then
                ax = ax1 - ax2
                ay = ay1 - ay2
                Dim ap As Single = ax / ay
                TabItali(Ah).x1 = ax1 : TabItali(Ah).y1 = ay1
                TabItali(Ah).x2 = ax2 + (yBas - ay2) * ap : TabItali(Ah).y2 = yBas
                If ay1 > yTop Then TabItali(Ah).x1 = ax2 + (yTop - ay2) * ap : TabItali(Ah).y1 = yTop
                Ah += 1
            End If

            If ay1 >= yBas And ay1 < yTop And ay2 > yTop Then
                ax = ax2 - ax1
                ay = ay2 - ay1
                Dim ap As Single = ax / ay
                TabItali(Ah).x1 = ax1 : TabItali(Ah).y1 = ay1
                TabItali(Ah).x2 = ax1 + (yTop - ay1) * ap : TabItali(Ah).y2 = yTop
                Ah += 1
            End If

            If ay1 > yTop And ay2 < yTop And ay2 >= yBas Then
                ax = ax1 - ax2
                ay = ay1 - ay2
                Dim ap As Single = ax / ay
                TabItali(Ah).x1 = ax2 + (yTop - ay2) * ap : TabItali(Ah).y1 = yTop
                TabItali(Ah).x2 = ax2 : TabItali(Ah).y2 = ay2
                Ah += 1
            End If
            ' The start is tested with <= and >=, so a start exactly on an edge, with its end
            ' outside that edge, becomes a placeholder.
            If (ay1 <= yBas And ay2 < yBas) Or (ay1 >= yTop And ay2 > yTop) Then
                TabItali(Ah).x1 = 0 : TabItali(Ah).y1 = 0
                TabItali(Ah).x2 = 0 : TabItali(Ah).y2 = 0
                Ah += 1
            End If
        Next
        upTabItali = Ah
        ReDim Preserve TabItali(upTabItali)
        'Ajustement NumtabHbâby--------------------------------
        upNumTabItali = Ah
        ReDim NumTabItali(upNumTabItali)
        For Q As Integer = 0 To upTabItali
            NumTabItali(Q).H = TabItali(Q).heure
            NumTabItali(Q).x = (TabItali(Q).x1 + TabItali(Q).x2) / 2
            NumTabItali(Q).y = (TabItali(Q).y1 + TabItali(Q).y2) / 2
            ' A label is dropped wherever the midpoint is exactly (0,0).
            If NumTabItali(Q).x = 0 And NumTabItali(Q).y = 0 Then NumTabItali(Q).H = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Filters three point lists against the left, right and bottom edges of the DssTabH frame,
    ''' without the 0.01 inset and with no top test. Points of MHP and MEA that fall outside become
    ''' (0,0) at the same index, so the output arrays keep the input sizes and indexing. DCMéri
    ''' entries not strictly above yBas are not copied at all.
    ''' </summary>
    Private Sub TrimMéridienneTM()
        xGauche = DssTabH(1).x1
        xDroite = DssTabH(4).x1
        yBas = DssTabH(1).y1

        ' TabMHP takes upMHP as its upper bound, so index M refers to the same point in both
        ' arrays.
        upTabMHP = upMHP
        ReDim TabMHP(upTabMHP)
        For M As Integer = 0 To upTabMHP

            'Selection des coordonnées Haut et Bas------------
            TabMHP(M).X = MHP(M).X : TabMHP(M).Y = MHP(M).Y
            ' A point exactly on an edge is kept, since the tests are strict and this frame is not
            ' inset.
            If MHP(M).Y < yBas Or MHP(M).X < xGauche Or MHP(M).X > xDroite Then
                TabMHP(M).X = 0 : TabMHP(M).Y = 0
            End If
            ' R, V and B are copied whether or not the point was moved.
            TabMHP(M).R = MHP(M).R : TabMHP(M).V = MHP(M).V : TabMHP(M).B = MHP(M).B
        Next

        'Ajustement de TabMEA-----------------------------------
        upTabMEA = upMEA
        ReDim TabMEA(upTabMEA)
        For Q As Integer = 0 To upTabMEA
            TabMEA(Q).X = MEA(Q).X : TabMEA(Q).Y = MEA(Q).Y
            If MEA(Q).Y < yBas Or MEA(Q).X < xGauche Or MEA(Q).X > xDroite Then
                TabMEA(Q).X = 0 : TabMEA(Q).Y = 0
            End If
            TabMEA(Q).R = MEA(Q).R : TabMEA(Q).V = MEA(Q).V : TabMEA(Q).B = MEA(Q).B
        Next

        'Ajustement de TabDCMéri--------------------------------
        upTabDCMéri = upDCMéri
        ReDim TabDCMéri(upTabDCMéri)
        For K As Integer = 0 To upTabDCMéri
            ' Only entries strictly above yBas are written; the others keep the default values
            ' ReDim gave their slot.
            If DCMéri(K).Y > yBas Then
                TabDCMéri(K).D = DCMéri(K).D : TabDCMéri(K).X = DCMéri(K).X : TabDCMéri(K).Y = DCMéri(K).Y
                If DCMéri(K).Y < yBas Or DCMéri(K).X < xGauche Or DCMéri(K).X > xDroite Then
                    ' A point outside the side edges is moved to (St*50, St*50) rather than to
                    ' (0,0) as in the lists above.
                    TabDCMéri(K).X = St * 50 : TabDCMéri(K).Y = St * 50
                End If
                TabDCMéri(K).R = DCMéri(K).R
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts into ix and iy the point where the line through A and B meets x = xGauche; if that
    ''' point lies below yBas, it uses the line's crossing of y = yBas instead. Example with A
    ''' (5,4), B (9,6) and xGauche 1: the slope is 0.5, so iy = 4 - 4*0.5 = 2. With yBas 3 the
    ''' second branch gives tan = 4/-2 = -2, ix = 5 + 1*(-2) = 3 and iy = 3.
    ''' </summary>
    Private Sub TrimàGAUCHE(ByVal Ax As Single, ByVal Ay As Single, ByVal Bx As Single, ByVal By As Single)
        ' Atan maps the slope into the open range minus pi/2 to pi/2, so Tan(Angle) gives back
        ' dy/dx.
        Angle = Atan((Ay - By) / (Ax - Bx))
        ix = xGauche
        iy = Ay - (Ax - xGauche) * Math.Tan(Angle)
        If iy < yBas Then
            Angle = Atan((Bx - Ax) / (Ay - By))
            ix = Ax + (Ay - yBas) * Math.Tan(Angle)
            iy = yBas
        End If
    End Sub

    ''' <summary>
    ''' Same as TrimàGAUCHE on the right edge, with iy = Ay + (xDroite - Ax)*slope and the same
    ''' fallback onto yBas.
    ''' </summary>
    Private Sub TrimàDROITE(ByVal Ax As Single, ByVal Ay As Single, ByVal Bx As Single, ByVal By As Single)
        Angle = Atan((Ay - By) / (Ax - Bx))
        ix = xDroite
        iy = Ay + (xDroite - Ax) * Math.Tan(Angle)
        If iy < yBas Then
            Angle = Atan((Bx - Ax) / (Ay - By))
            ix = Ax + (Ay - yBas) * Math.Tan(Angle)
            iy = yBas
        End If
    End Sub
    ''' <summary>
    ''' Meets y = yBas only, with no side test. Tan(Angle) is the change in x per unit of descent,
    ''' (Bx - Ax)/(Ay - By). For A (5,4), B (9,6) and yBas 3 that is -2, giving ix = 3.
    ''' </summary>
    Private Sub TrimenBAS(ByVal Ax As Single, ByVal Ay As Single, ByVal Bx As Single, ByVal By As Single)
        Angle = Atan((Bx - Ax) / (Ay - By))
        ix = Ax + (Ay - yBas) * Math.Tan(Angle)
        iy = yBas
    End Sub

#Region "Procédures des 3 grilles de résultats"
    ''' <summary>
    ''' Fills dgwGrille with a header row written as data plus one row per lgHr entry from 0 to
    ''' upLgHr, and puts the same header row alone in dgwTCol. It then sets the legend, hides the
    ''' info labels and resets the step button. Its flags mark this grid as shown and restart the
    ''' three-step sequence.
    ''' </summary>
    Private Sub GrilleDéclinaison()
        Dim KW As Integer
        With dgwGrille
            With .DefaultCellStyle
                .BackColor = Color.FromArgb(224, 224, 224) : .ForeColor = Color.Black : .SelectionBackColor = Color.FromArgb(255, 192, 255)
            End With
            With .RowHeadersDefaultCellStyle
                .BackColor = Color.Silver : .ForeColor = Color.Black : .SelectionBackColor = Color.FromArgb(255, 192, 255)
            End With
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            ' Setting both counts to Nothing, which is 0, clears the previous grid before 13
            ' columns are set; headers are hidden because the first row carries the header text.
            .ColumnCount = Nothing : .RowCount = Nothing : .ColumnHeadersVisible = False
            .ColumnCount = 13
            With .Rows
                ' Rows.Add takes one value per column in order, so every call must pass 13 values
                ' to match ColumnCount.
                .Add("  Heure  ", "Angle tabulaire", " Tg et Cotg A.T.", "Angle de position", "  Report  ", " ", "      21Dec.     ", _
                "21Jan./22Nov.", "21Fév./21Oct.", " 20Mars/22Sep.", "21Avr./22Août", " 22Mai/22Juil.", "      21Juin      ")
                For KW = 0 To upLgHr
                    .Add(lgHr(KW).Heure, lgHr(KW).Ahor, lgHr(KW).TgAhor, lgHr(KW).APosition, lgHr(KW).Rpt, lgHr(KW).TouC, lgHr(KW).Dec22, _
                    lgHr(KW).Jan21Nov, lgHr(KW).Fev21Oct, lgHr(KW).Mar21Sep, lgHr(KW).Avr21Aou, lgHr(KW).Mai21Jui, lgHr(KW).Juin21)
                Next
            End With
        End With

        With dgwTCol
            ' dgwTCol receives only the header row, whose text differs from dgwGrille's in spacing
            ' only.
            .ColumnCount = 13 : .RowCount = 0
            With .Rows
                .Add("  Heure  ", "Angle tabulaire", " Tg et Cotg A.T.", "Angle de position", "  Report  ", "   ", "      21Dec.     ", _
                 "21Jan./22Nov.", "21Fév./21Oct.", " 20Mars/22Sep.", "21Avr./22Août", " 22Mai/22Juil.", "      21Juin     ")
            End With
        End With

        With lblAvertissement
            .BackColor = Color.FromArgb(224, 224, 224) : .ForeColor = Color.FromArgb(0, 0, 192) : .Enabled = True
            ' Only the OmbreCoef values 3, 4 and 5 set a text; any other value leaves the label's
            ' previous text in place.
            If OmbreCoef = 3 Then .Text = "                                                                                " & _
                          "( o ) -> Le soleil est sous l'horizon,   ( | ) -> Le soleil est derrière le plan du cadran,   ( x ) -> L'ombre est 3 fois plus longue que le style."
            If OmbreCoef = 4 Then .Text = "                                                                                " & _
                          "( o ) -> Le soleil est sous l'horizon,   ( | ) -> Le soleil est derrière le plan du cadran,   ( x ) -> L'ombre est 4 fois plus longue que le style."
            If OmbreCoef = 5 Then .Text = "                                                                                " & _
                          "( o ) -> Le soleil est sous l'horizon,   ( | ) -> Le soleil est derrière le plan du cadran,   ( x ) -> L'ombre est 5 fois plus longue que le style."
        End With
        With lblInfoTemporaires : .Enabled = False : .Visible = False : End With
        With lblTableFait : .Enabled = False : .Visible = False : End With
        With lblOrdre1 : .Visible = False : .Enabled = False : End With
        With lblOrdre2 : .Visible = False : .Enabled = False : End With
        With lblOrdre3 : .Visible = False : .Enabled = False : End With
        With cmdTemBabIta
            ' The button returns to its first-step text "(1/3)" and colour.
            .Text = "Calculer les heures temporaires, babyloniques, italiques.     (1/3)" : .BackColor = Color.FromArgb(255, 128, 255)
        End With
        ' The flags match the button reset: this grid is current and none of the three steps or
        ' the table counts as done.
        flagGrilleDéclinaison = True : flagGrilleHeuresLégales = False : flagGrilleMéridienne = False
        flagGrilleTemBabItaFait1 = False : flagGrilleTemBabItaFait2 = False : flagGrilleTemBabItaFait3 = False
        flagTableauTemBabItaFait = False
        ' flag2PlagesHr is cleared only when flag1plage or flag2plages is set, since every
        ' statement after Then belongs to the If.
        If flag1plage Or flag2plages Then flag1plage = False : flag2plages = False : flag2PlagesHr = False

    End Sub

    ''' <summary>
    ''' Does the same rebuild as GrilleDéclinaison for a 9-column grid taken from EqTp, setting the
    ''' meridian flag instead. It leaves flag1plage, flag2plages and flag2PlagesHr untouched.
    ''' lblOrdre3 is hidden but not disabled.
    ''' </summary>
    Private Sub GrilleMéridienne()
        With lblInfoTemporaires : .Enabled = False : .Visible = False : End With
        With lblOrdre1 : .Visible = False : .Enabled = False : End With
        With lblOrdre2 : .Visible = False : .Enabled = False : End With
        With lblOrdre3 : .Visible = False : End With
        With dgwGrille
            Dim KW As Integer
            With .DefaultCellStyle
                .BackColor = Color.FromArgb(224, 224, 224) : .ForeColor = Color.Black : .SelectionBackColor = Color.FromArgb(255, 192, 255)
            End With
            With .RowHeadersDefaultCellStyle
                .BackColor = Color.Silver : .ForeColor = Color.Black : .SelectionBackColor = Color.FromArgb(255, 192, 255)
            End With
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnCount = Nothing : .RowCount = Nothing : .ColumnHeadersVisible = False
            .ColumnCount = 9
            With .Rows
                .Add("         Date         ", "Correction 12h(TU)", "    Ligne horaire    ", "  Angle tabulaire  ", " Tg et Cotg A.T. ", _
                     " Angle de position ", "     Report     ", " ", "  Intersection  ")
                ' Rows come from EqTp indexes 1 to upEqTp - 1, so entries 0 and upEqTp are not
                ' shown; with upEqTp of 1 or less the loop adds nothing.
                For KW = 1 To upEqTp - 1
                    .Add(EqTp(KW).EqDate, EqTp(KW).EqCorrection, EqTp(KW).EqHeure, EqTp(KW).EqAhor, EqTp(KW).EqTgAHor, EqTp(KW).EqAPosition, _
                     EqTp(KW).EqRpt, EqTp(KW).EqTouC, EqTp(KW).EqIntersection)
                Next
            End With
        End With

        With dgwTCol
            ' As in GrilleDéclinaison, dgwTCol holds only the 9-column header row.
            .ColumnCount = 9 : .RowCount = 0
            With .Rows
                .Add("         Date         ", "Correction 12h(TU)", "    Ligne horaire    ", "  Angle tabulaire  ", " Tg et Cotg A.T. ", _
                     " Angle de position ", "     Report     ", "   ", "  Intersection  ")
            End With
        End With

        With lblAvertissement
            .BackColor = Color.FromArgb(224, 224, 224) : .ForeColor = Color.FromArgb(0, 0, 192) : .Enabled = True
            ' OmbreCoef values other than 3, 4 and 5 leave the legend text unchanged.
            If OmbreCoef = 3 Then .Text = "Symboles:   'x'  l'ombre est 3 fois plus longue que le style,   '|'  le soleil est derrière le plan du cadran."
            If OmbreCoef = 4 Then .Text = "Symboles:   'x'  l'ombre est 4 fois plus longue que le style,   '|'  le soleil est derrière le plan du cadran."
            If OmbreCoef = 5 Then .Text = "Symboles:   'x'  l'ombre est 5 fois plus longue que le style,   '|'  le soleil est derrière le plan du cadran."
        End With

        ' Only the meridian grid flag ends True, and all three step flags are cleared along with
        ' the button text below.
        flagGrilleDéclinaison = False : flagGrilleHeuresLégales = False : flagGrilleMéridienne = True
        flagGrilleTemBabItaFait1 = False : flagGrilleTemBabItaFait2 = False

        flagGrilleTemBabItaFait3 = False
        With cmdTemBabIta
            .Text = "Calculer les heures temporaires, babyloniques, italiques.     (1/3)" : .BackColor = Color.FromArgb(255, 128, 255)
        End With
        flagTableauTemBabItaFait = False
        With lblTableFait : .Enabled = False : .Visible = False : End With
    End Sub

#End Region
#End Region
End Class
