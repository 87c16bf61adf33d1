' Builds the fourteen hour-line records of HeureXY from the per-hour point grid DrHor, which has
' seven points per row. Each record gets a start (x1,y1), an end (x2,y2), a label point (x3,y3),
' an angle P and an hour. The checked style option picks the branch. Tronqué and Maxi first
' rescale DrHor points in place about (XcentreINAC, YcentreINAC), and Maxi rescales both the first
' and the seventh point. Each branch then runs two passes: the first takes the first and last
' non-zero points of each row and codes in LMax which ends are missing, and the second extends
' those ends to the frame or table edges. The method reads form state filled elsewhere (DrHor,
' DssTB, Latitude, table and frame sizes) and finishes by setting flagDéclinaisonFait.
Imports System.Math
Imports System.Drawing.Drawing2D
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

#Region "Centre Table SUD"
#End Region
    Public Sub NORDSUDFiltreLimitesDroitesHORAIRES()
        'pas de protractor adapté
        Dim J, K As Integer
        Dim Ralong, ReCHR As Double
        ' ReCHR is one percent of the mean table size and sets how far label points sit from line
        ' ends. For a 0.6 by 0.4 table it is 0.005, so at Angle = PI/2 the label is shifted 0.005
        ' * 1.4 = 0.007 in X.
        ReCHR = 0.01 * ((LargeurTable + HauteurTable) / 2) 'réduction du pointillé par : 100 pour 1%, 70 pour 1.4 %  50 pour 2% 
        upHeureXY = 13
        ' ReDim without Preserve creates fourteen fresh records (0 to 13), so every LMax starts at
        ' 0, and the LMax coding below relies on that.
        ReDim HeureXY(upHeureXY)
        ' This local yBy hides the form member of the same name, which the Tronqué and Maxi passes
        ' reach explicitly as Me.yBy.
        Dim yBy As Single
        If optStyleTronqué.Checked = True Or optStyleMaxi.Checked = True Then  'colorer Drawpoints en vert
            'multiplier les X et Y par le gain
            Ralong = CNo / StyleDroitinac
            For J = 0 To upHeureXY
                ' X + (X - Xc) * R - (X - Xc) reduces to Xc + (X - Xc) * R, a scaling about the
                ' centre: Xc = 0.5, X = 0.7 and R = 1.5 give 0.8. DrHor is written in place, so
                ' the passes below read the scaled points.
                DrHor(J, 1).X = DrHor(J, 1).X + (DrHor(J, 1).X - XcentreINAC) * Ralong - (DrHor(J, 1).X - XcentreINAC)
                DrHor(J, 1).Y = DrHor(J, 1).Y + (DrHor(J, 1).Y - YcentreINAC) * Ralong - (DrHor(J, 1).Y - YcentreINAC)
            Next J
        End If
        If optStyleDroit.Checked = True Then
            For J = 0 To upHeureXY
                ' Forward scan: any zero hour met before the first non-zero point sets LMax to 1,
                ' meaning the start (K = 1) is missing. The first non-zero point supplies the
                ' start and its angle.
                For K = 1 To 7
                    If DrHor(J, K).H = 0 Then HeureXY(J).LMax = 1
                    If DrHor(J, K).H <> 0 Then
                        HeureXY(J).Heure = DrHor(J, K).H
                        HeureXY(J).P = DrHor(J, K).p ' angle vu de face
                        HeureXY(J).x1 = DrHor(J, K).X
                        HeureXY(J).y1 = DrHor(J, K).Y
                        Exit For
                    End If
                Next K
                ' Backward scan: a zero at K = 7 turns LMax 0 into 2 or 1 into 3. The codes are
                ' then 0 for both ends present, 1 for start missing, 2 for end missing and 3 for
                ' both missing. A row with no non-zero point ends at LMax 3 with no coordinates
                ' set.
                For K = 7 To 1 Step -1
                    If DrHor(J, K).H = 0 And HeureXY(J).LMax = 0 Then HeureXY(J).LMax = 2
                    If DrHor(J, K).H = 0 And HeureXY(J).LMax = 1 Then HeureXY(J).LMax = 3
                    If DrHor(J, K).H <> 0 Then
                        HeureXY(J).Heure = DrHor(J, K).H
                        ' Angle (a form member) keeps the start point's angle before P is
                        ' overwritten with the end point's. The label offset below therefore
                        ' follows the start direction, scaled 1.4 in X and 1 in Y.
                        Angle = HeureXY(J).P
                        HeureXY(J).P = DrHor(J, K).p ' angle vu de face
                        HeureXY(J).x2 = DrHor(J, K).X
                        HeureXY(J).y2 = DrHor(J, K).Y
                        'pointé
                        HeureXY(J).x3 = DrHor(J, K).X + ReCHR * 1.4 * Sin(Angle)
                        HeureXY(J).y3 = DrHor(J, K).Y - ReCHR * Cos(Angle)        'grand X Pt3
                        ' K below 7 means the last non-zero point falls short of the row end, so
                        ' the line is extended instead of stopping there. When K is 1, only the
                        ' clipping checks apply, to that point itself.
                        If K < 7 Then
                            If K > 1 Then
                                HeureXY(J).Heure = DrHor(J, K).H
                                ' Extends from the start along angle P down to y = 0: x1 = 0.3, y1
                                ' = 0.2 and Tan(P) = 0.5 give x2 = 0.4. The label then sits 2 *
                                ' ReCHR past the table edge DssTB(3).y1.
                                HeureXY(J).x2 = HeureXY(J).x1 + HeureXY(J).y1 * Tan(HeureXY(J).P)
                                HeureXY(J).y2 = 0
                                HeureXY(J).x3 = HeureXY(J).x2
                                HeureXY(J).y3 = DssTB(3).y1 + ReCHR * 2   'at bottom of table grand Y
                            End If
                            ' Past the table width, the end is moved onto the frame's right edge
                            ' at the matching y: x1 = 0.8, y1 = 0.5, Tan(P) = 0.5 and LargeurCadre
                            ' = 1 give y2 = 0.1. The label is pulled 0.011 inside DssTB(2).x1, and
                            ' LMax 3 drops to 1 so the second pass only rebuilds the start.
                            If HeureXY(J).x2 > CSng(LargeurTable) Then
                                HeureXY(J).x2 = LargeurCadre
                                HeureXY(J).y2 = HeureXY(J).y1 - (LargeurCadre - HeureXY(J).x1) / Tan(HeureXY(J).P) 'négatif : petit Y hors du cadre DRAW
                                HeureXY(J).x3 = DssTB(2).x1 - 11 / 1000
                                HeureXY(J).y3 = HeureXY(J).y2
                                If HeureXY(J).LMax = 3 Then HeureXY(J).LMax = 1
                            End If
                            If HeureXY(J).x2 < 0 Then
                                HeureXY(J).x2 = 0
                                ' Tan(PI/2 - P) equals 1 / Tan(P), so y2 = y1 + x1 / Tan(P): x1 =
                                ' 0.2, y1 = 0.3 and Tan(P) = -0.5 give y2 = -0.1.
                                HeureXY(J).y2 = HeureXY(J).y1 + HeureXY(J).x1 * Tan((PI / 2) - HeureXY(J).P) 'négatif
                                HeureXY(J).x3 = DssTB(0).x1 + 15 / 1000
                                HeureXY(J).y3 = HeureXY(J).y2
                                If HeureXY(J).LMax = 3 Then HeureXY(J).LMax = 1
                            End If
                        End If
                        Exit For
                    End If
                Next K
            Next J
            For J = 0 To upHeureXY
                ' When Latitude is below 0.000004848 in magnitude, the hour-18 record is rebuilt
                ' as a horizontal line at YSdC, copying its x values from record J - 1, which must
                ' therefore exist. Exit For ends this pass, so records after it skip the LMax
                ' adjustments.
                If Abs(Latitude) < 0.000004848 Then
                    If HeureXY(J).Heure = "18" Then  'corriger le point 3 horizontal à midi
                        HeureXY(J).x1 = HeureXY(J - 1).x1
                        HeureXY(J).y1 = YSdC
                        HeureXY(J).x2 = HeureXY(J - 1).x2
                        HeureXY(J).y2 = YSdC
                        HeureXY(J).x3 = HeureXY(J).x2
                        HeureXY(J).y3 = YSdC + 3.2 * ReCHR
                        Exit For
                    End If
                End If
                If HeureXY(J).LMax = 1 Then  'pas de x2 ni de y2 (maxi) :le point 2  est sur le bord du cadre haut
                    ' Start missing: the start is placed where the line through the end point at
                    ' angle P meets y = YSdC. With x2 = 0.4, y2 = 0, YSdC = 0.3 and Tan(P) = 0.5,
                    ' x1 = 0.25. LMax goes back to 0 so neither later branch touches the record.
                    HeureXY(J).x1 = HeureXY(J).x2 - (YSdC - HeureXY(J).y2) * Tan(HeureXY(J).P)
                    HeureXY(J).y1 = YSdC
                    HeureXY(J).LMax = 0
                End If
                ' End missing: the direction from start to end picks which side edge receives the
                ' end point. Equal x1 and x2 leave the record as it is.
                If HeureXY(J).LMax = 2 Then
                    'coté gauche hors table
                    If HeureXY(J).x1 > HeureXY(J).x2 Then
                        HeureXY(J).x2 = 0
                        ' If P is 0, Tan(P) is 0, and floating-point division yields infinity or
                        ' NaN here rather than raising an error.
                        HeureXY(J).y2 = HeureXY(J).y1 + HeureXY(J).x1 / Tan(HeureXY(J).P)
                        HeureXY(J).x3 = DssTB(0).x1 + 15 / 1000
                        HeureXY(J).y3 = HeureXY(J).y2
                    End If
                    'coté droit hors table
                    If HeureXY(J).x1 < HeureXY(J).x2 Then
                        HeureXY(J).x2 = LargeurCadre
                        HeureXY(J).y2 = HeureXY(J).y1 - (LargeurCadre - HeureXY(J).x1) / Tan(HeureXY(J).P)
                        HeureXY(J).x3 = DssTB(2).x1 - 11 / 1000
                        HeureXY(J).y3 = HeureXY(J).y2
                    End If
                End If
                ' Both ends missing: the start moves to the left edge (x = 0) or the right edge
                ' (LargeurCadre) only when the y reached there is below HauteurCadre. Otherwise
                ' the first non-zero point stays as the start.
                If HeureXY(J).LMax = 3 Then
                    If HeureXY(J).x1 < HeureXY(J).x2 Then
                        yBy = HeureXY(J).y2 + HeureXY(J).x2 / Tan(HeureXY(J).P)
                        If yBy < HauteurCadre Then
                            HeureXY(J).x1 = 0
                            HeureXY(J).y1 = HeureXY(J).y2 + HeureXY(J).x2 / Tan(HeureXY(J).P)
                        End If
                    End If
                    If HeureXY(J).x2 < HeureXY(J).x1 Then
                        ' yBy is the local Single here, so the edge y is rounded to single
                        ' precision before it is compared with HauteurCadre.
                        yBy = -(LargeurCadre - HeureXY(J).x2) / (Tan(HeureXY(J).P))
                        If yBy < HauteurCadre Then
                            HeureXY(J).x1 = LargeurCadre
                            HeureXY(J).y1 = -(LargeurCadre - HeureXY(J).x2) / (Tan(HeureXY(J).P))
                        End If
                    End If
                End If
            Next J
        End If
        ' Tronqué repeats the Droit first pass on rows whose first point was rescaled by CNo /
        ' StyleDroitinac above.
        If optStyleTronqué.Checked = True Then  'colorer Drawpoints en vert
            For J = 0 To upHeureXY
                For K = 1 To 7
                    If DrHor(J, K).H = 0 Then HeureXY(J).LMax = 1
                    If DrHor(J, K).H <> 0 Then
                        HeureXY(J).Heure = DrHor(J, K).H
                        HeureXY(J).P = DrHor(J, K).p ' angle vu de face
                        HeureXY(J).x1 = DrHor(J, K).X
                        HeureXY(J).y1 = DrHor(J, K).Y
                        Exit For
                    End If
                Next K
                For K = 7 To 1 Step -1
                    If DrHor(J, K).H = 0 And HeureXY(J).LMax = 0 Then HeureXY(J).LMax = 2
                    If DrHor(J, K).H = 0 And HeureXY(J).LMax = 1 Then HeureXY(J).LMax = 3
                    If DrHor(J, K).H <> 0 Then
                        HeureXY(J).Heure = DrHor(J, K).H
                        Angle = HeureXY(J).P
                        HeureXY(J).P = DrHor(J, K).p ' angle vu de face
                        HeureXY(J).x2 = DrHor(J, K).X
                        HeureXY(J).y2 = DrHor(J, K).Y
                        'pointé
                        HeureXY(J).x3 = DrHor(J, K).X + ReCHR * 1.4 * Sin(Angle)
                        HeureXY(J).y3 = DrHor(J, K).Y - ReCHR * Cos(Angle)        'grand X Pt3
                        If K < 7 Then
                            If K > 1 Then
                                HeureXY(J).Heure = DrHor(J, K).H
                                HeureXY(J).x2 = HeureXY(J).x1 + HeureXY(J).y1 * Tan(HeureXY(J).P)
                                HeureXY(J).y2 = 0
                                HeureXY(J).x3 = HeureXY(J).x2
                                HeureXY(J).y3 = DssTB(3).y1 + ReCHR * 2
                            End If
                            If HeureXY(J).x2 > CSng(LargeurTable) Then
                                HeureXY(J).x2 = LargeurCadre
                                HeureXY(J).y2 = HeureXY(J).y1 - (LargeurCadre - HeureXY(J).x1) / Tan(HeureXY(J).P) 'negatif
                                HeureXY(J).x3 = DssTB(2).x1 - 11 / 1000
                                HeureXY(J).y3 = HeureXY(J).y2
                                If HeureXY(J).LMax = 3 Then HeureXY(J).LMax = 1
                            End If
                            If HeureXY(J).x2 < 0 Then
                                HeureXY(J).x2 = 0
                                HeureXY(J).y2 = HeureXY(J).y1 + HeureXY(J).x1 * Tan((PI / 2) - HeureXY(J).P)  'negatif
                                HeureXY(J).x3 = DssTB(0).x1 + 15 / 1000
                                HeureXY(J).y3 = HeureXY(J).y2
                                If HeureXY(J).LMax = 3 Then HeureXY(J).LMax = 1
                            End If
                        End If
                        Exit For
                    End If
                Next K
            Next J
            'traiter les 2 cas du point 2    dssTb y1= Y du haut de la table ,  x3 à droite ou à gauche
            For J = 0 To upHeureXY
                If Abs(Latitude) < 0.000004848 Then
                    ' Same equator correction as in the Droit branch, including ending the pass at
                    ' the hour-18 record.
                    If HeureXY(J).Heure = "18" Then  'corriger le point 3 horizontal à midi
                        HeureXY(J).x1 = HeureXY(J - 1).x1
                        HeureXY(J).y1 = YSdC
                        HeureXY(J).x2 = HeureXY(J - 1).x2
                        HeureXY(J).y2 = YSdC
                        HeureXY(J).x3 = HeureXY(J).x2
                        HeureXY(J).y3 = YSdC + 3.2 * ReCHR
                        Exit For
                    End If
                End If
                If HeureXY(J).LMax = 1 Then  'pas de x2 ni de y2 (maxi) :le point 2  est sur le bord du cadre haut
                    ' Me.yBy is the form member, not the local yBy, so the start lands on the line
                    ' y = Me.yBy instead of the YSdC used by the Droit branch.
                    HeureXY(J).x1 = HeureXY(J).x2 - (Me.yBy - HeureXY(J).y2) * Tan(HeureXY(J).P)
                    HeureXY(J).y1 = Me.yBy
                    HeureXY(J).LMax = 0
                End If
                If HeureXY(J).LMax = 2 Then
                    'coté gauche hors table
                    If HeureXY(J).x1 > HeureXY(J).x2 Then
                        HeureXY(J).x2 = 0
                        HeureXY(J).y2 = HeureXY(J).y1 + HeureXY(J).x1 / Tan(HeureXY(J).P)
                        HeureXY(J).x3 = DssTB(0).x1 + 15 / 1000
                        HeureXY(J).y3 = HeureXY(J).y2
                    End If
                    'coté droit hors table
                    If HeureXY(J).x1 < HeureXY(J).x2 Then
                        HeureXY(J).x2 = LargeurCadre
                        HeureXY(J).y2 = HeureXY(J).y1 - (LargeurCadre - HeureXY(J).x1) / Tan(HeureXY(J).P)
                        HeureXY(J).x3 = DssTB(2).x1 - 11 / 1000
                        HeureXY(J).y3 = HeureXY(J).y2
                    End If
                End If
                If HeureXY(J).LMax = 3 Then
                    If HeureXY(J).x1 < HeureXY(J).x2 Then
                        yBy = HeureXY(J).y2 + HeureXY(J).x2 / Tan(HeureXY(J).P)
                        ' With <=, a y exactly at HauteurCadre still goes to the side edge rather
                        ' than the top.
                        If yBy <= HauteurCadre Then
                            HeureXY(J).x1 = 0
                            HeureXY(J).y1 = HeureXY(J).y2 + HeureXY(J).x2 / Tan(HeureXY(J).P)
                        End If
                        ' Unlike Droit, a y beyond the frame height is not ignored: the start is
                        ' placed on the top edge y = HauteurCadre, found by following angle P back
                        ' from the end point.
                        If yBy > HauteurCadre Then
                            HeureXY(J).x1 = HeureXY(J).x2 - (HauteurCadre - HeureXY(J).y2) * Tan(HeureXY(J).P)
                            HeureXY(J).y1 = HauteurCadre
                        End If
                    End If
                    If HeureXY(J).x2 < HeureXY(J).x1 Then
                        ' For a line going toward the right-hand side, the same choice is made
                        ' between the right edge LargeurCadre and the top edge HauteurCadre.
                        yBy = -(LargeurCadre - HeureXY(J).x2) / (Tan(HeureXY(J).P))
                        If yBy <= HauteurCadre Then
                            HeureXY(J).x1 = LargeurCadre
                            HeureXY(J).y1 = -(LargeurCadre - HeureXY(J).x2) / (Tan(HeureXY(J).P))
                        End If
                        If yBy > HauteurCadre Then
                            HeureXY(J).x1 = HeureXY(J).x2 - (HauteurCadre - HeureXY(J).y2) * Tan(HeureXY(J).P)
                            HeureXY(J).y1 = HauteurCadre
                        End If
                    End If
                End If
            Next J
        End If
        If optStyleMaxi.Checked = True Then  'colorer Drawpoints en vert
            'multiplier les X et Y par le gain du point 7
            Ralong = CSu / StyleDroitinac   'gain du point 7
            For J = 0 To upHeureXY        'pas le point 1 du centre
                DrHor(J, 7).X = DrHor(J, 7).X + (DrHor(J, 7).X - XcentreINAC) * Ralong - (DrHor(J, 7).X - XcentreINAC)
                DrHor(J, 7).Y = DrHor(J, 7).Y + (DrHor(J, 7).Y - YcentreINAC) * Ralong - (DrHor(J, 7).Y - YcentreINAC)
            Next J
            ' From here Maxi repeats the Tronqué passes exactly, reading the rescaled end points.
            For J = 0 To upHeureXY
                For K = 1 To 7
                    If DrHor(J, K).H = 0 Then HeureXY(J).LMax = 1
                    If DrHor(J, K).H <> 0 Then
                        HeureXY(J).Heure = DrHor(J, K).H
                        HeureXY(J).P = DrHor(J, K).p ' angle vu de face
                        HeureXY(J).x1 = DrHor(J, K).X
                        HeureXY(J).y1 = DrHor(J, K).Y
                        Exit For
                    End If
                Next K
                For K = 7 To 1 Step -1
                    If DrHor(J, K).H = 0 And HeureXY(J).LMax = 0 Then HeureXY(J).LMax = 2
                    If DrHor(J, K).H = 0 And HeureXY(J).LMax = 1 Then HeureXY(J).LMax = 3
                    If DrHor(J, K).H <> 0 Then
                        HeureXY(J).Heure = DrHor(J, K).H
                        Angle = HeureXY(J).P
                        HeureXY(J).P = DrHor(J, K).p ' angle vu de face
                        HeureXY(J).x2 = DrHor(J, K).X
                        HeureXY(J).y2 = DrHor(J, K).Y
                        'pointé
                        HeureXY(J).x3 = DrHor(J, K).X + ReCHR * 1.4 * Sin(Angle)
                        HeureXY(J).y3 = DrHor(J, K).Y - ReCHR * Cos(Angle)        'grand X Pt3
                        If K < 7 Then
                            If K > 1 Then
                                HeureXY(J).Heure = DrHor(J, K).H
                                HeureXY(J).x2 = HeureXY(J).x1 + HeureXY(J).y1 * Tan(HeureXY(J).P)
                                HeureXY(J).y2 = 0
                                HeureXY(J).x3 = HeureXY(J).x2
                                HeureXY(J).y3 = DssTB(3).y1 + ReCHR * 2
                            End If
                            If HeureXY(J).x2 > CSng(LargeurTable) Then
                                HeureXY(J).x2 = LargeurCadre
                                HeureXY(J).y2 = HeureXY(J).y1 - (LargeurCadre - HeureXY(J).x1) / Tan(HeureXY(J).P) 'negatif
                                HeureXY(J).x3 = DssTB(2).x1 - 11 / 1000
                                HeureXY(J).y3 = HeureXY(J).y2
                                If HeureXY(J).LMax = 3 Then HeureXY(J).LMax = 1
                            End If
                            If HeureXY(J).x2 < 0 Then
                                HeureXY(J).x2 = 0
                                HeureXY(J).y2 = HeureXY(J).y1 + HeureXY(J).x1 * Tan((PI / 2) - HeureXY(J).P)  'negatif
                                HeureXY(J).x3 = DssTB(0).x1 + 15 / 1000
                                HeureXY(J).y3 = HeureXY(J).y2
                                If HeureXY(J).LMax = 3 Then HeureXY(J).LMax = 1
                            End If
                        End If
                        Exit For
                    End If
                Next K
            Next J
            'traiter les 2 cas du point 2    dssTb y1= Y du haut de la table ,  x3 à droite ou à gauche
            For J = 0 To upHeureXY
                If Abs(Latitude) < 0.000004848 Then
                    ' Same equator correction; records after hour 18 are again left without edge
                    ' adjustment.
                    If HeureXY(J).Heure = "18" Then  'corriger le point 3 horizontal à midi
                        HeureXY(J).x1 = HeureXY(J - 1).x1
                        HeureXY(J).y1 = YSdC
                        HeureXY(J).x2 = HeureXY(J - 1).x2
                        HeureXY(J).y2 = YSdC
                        HeureXY(J).x3 = HeureXY(J).x2
                        HeureXY(J).y3 = YSdC + 3.2 * ReCHR
                        Exit For
                    End If
                End If
                If HeureXY(J).LMax = 1 Then  'pas de x2 ni de y2 (maxi) :le point 2  est sur le bord du cadre haut
                    ' As in Tronqué, the missing start is placed on the line y = Me.yBy, read from
                    ' the form member.
                    HeureXY(J).x1 = HeureXY(J).x2 - (Me.yBy - HeureXY(J).y2) * Tan(HeureXY(J).P)
                    HeureXY(J).y1 = Me.yBy
                    HeureXY(J).LMax = 0
                End If
                If HeureXY(J).LMax = 2 Then
                    'coté gauche hors table
                    If HeureXY(J).x1 > HeureXY(J).x2 Then
                        HeureXY(J).x2 = 0
                        HeureXY(J).y2 = HeureXY(J).y1 + HeureXY(J).x1 / Tan(HeureXY(J).P)
                        HeureXY(J).x3 = DssTB(0).x1 + 15 / 1000
                        HeureXY(J).y3 = HeureXY(J).y2
                    End If
                    'coté droit hors table
                    If HeureXY(J).x1 < HeureXY(J).x2 Then
                        HeureXY(J).x2 = LargeurCadre
                        HeureXY(J).y2 = HeureXY(J).y1 - (LargeurCadre - HeureXY(J).x1) / Tan(HeureXY(J).P)
                        HeureXY(J).x3 = DssTB(2).x1 - 11 / 1000
                        HeureXY(J).y3 = HeureXY(J).y2
                    End If
                End If
                If HeureXY(J).LMax = 3 Then
                    If HeureXY(J).x1 < HeureXY(J).x2 Then
                        ' Both ends missing: the start goes to the left edge, or to the top edge
                        ' when the y reached at x = 0 exceeds HauteurCadre.
                        yBy = HeureXY(J).y2 + HeureXY(J).x2 / Tan(HeureXY(J).P)
                        If yBy <= HauteurCadre Then
                            HeureXY(J).x1 = 0
                            HeureXY(J).y1 = HeureXY(J).y2 + HeureXY(J).x2 / Tan(HeureXY(J).P)
                        End If
                        If yBy > HauteurCadre Then
                            HeureXY(J).x1 = HeureXY(J).x2 - (HauteurCadre - HeureXY(J).y2) * Tan(HeureXY(J).P)
                            HeureXY(J).y1 = HauteurCadre
                        End If
                    End If
                    If HeureXY(J).x2 < HeureXY(J).x1 Then
                        ' Mirror case: the start goes to the right edge LargeurCadre, or to the
                        ' top edge HauteurCadre when the computed y lies beyond it.
                        yBy = -(LargeurCadre - HeureXY(J).x2) / (Tan(HeureXY(J).P))
                        If yBy <= HauteurCadre Then
                            HeureXY(J).x1 = LargeurCadre
                            HeureXY(J).y1 = -(LargeurCadre - HeureXY(J).x2) / (Tan(HeureXY(J).P))
                        End If
                        If yBy > HauteurCadre Then
                            HeureXY(J).x1 = HeureXY(J).x2 - (HauteurCadre - HeureXY(J).y2) * Tan(HeureXY(J).P)
                            HeureXY(J).y1 = HauteurCadre
                        End If
                    End If
                End If
            Next J
        End If
        ' Set after every branch, including when no style option is checked and HeureXY holds only
        ' its freshly zeroed records.
        flagDéclinaisonFait = True
    End Sub
End Class
