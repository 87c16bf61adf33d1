' Trims the hour lines and builds the meridian tables for a dial whose pole falls off the table.
' All of the work goes through fields shared across the partial class.
' NORDOUESTFiltreLimitesDroitesHORAIRES reads up to seven DrHor points per hour line. From them it
' writes a start point, an end point and a label anchor into HeureXY, cut against YSdC, yBy, xCx
' and the axes according to the chosen style option. FiltreMéridienneNORD copies the MTMinac day
' table, picks out month-start label points into DCMéri and splits the days into MHP and MEA. It
' then calls LimiteDesPointsMéridienneNORD, which needs both arrays already filled, for their
' bounding box. Each routine ends by raising its completion flag.
Imports System.Math

Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    Private Sub NORDOUESTFiltreLimitesDroitesHORAIRES()
        '______________________________________________________________________________________________ 
        Dim i, j As Integer
        ' DeltaX is reused as the radial scale factor, first from CSu and later from CNo.
        Dim RayonDeContournement, DeltaX As Double

        '...définition du rayon de contournement des axes horaires lorsqu'ils sont proches du pôle inaccessible
        RayonDeContournement = 0.01 * ((LargeurTable + HauteurTable) / 2)

        'Si le style OPT_STYLE_TRONQUE est choisi avec OPT_DIAL
        'la politique de contournement des droites horaires se complique
        'car les axes horaires au lieu de se contourner par Rayon aux adjacentes de la Méridienne
        'se contournent pour tous par Rayon au style droit

        upHeureXY = 13
        ' ReDim clears every slot, so each LMax starts at 0 before the classification scans below.
        ReDim HeureXY(upHeureXY)

        If optStyleTronqué.Checked = True Or optStyleMaxi.Checked = True Then
            ' Ratio by which the seventh DrHor point of each line is pushed along its radius from
            ' the inaccessible centre.
            DeltaX = (CSu) / StyleDroitinac
            For i = 0 To upHeureXY
                ' Simplifies to XcentreINAC + (X - XcentreINAC) * DeltaX, a scaling about the
                ' centre; X=3, centre 1, DeltaX 0.5 gives 2.
                DrHor(i, 7).X = DrHor(i, 7).X + (DrHor(i, 7).X - XcentreINAC) * DeltaX - (DrHor(i, 7).X - XcentreINAC)
                DrHor(i, 7).Y = DrHor(i, 7).Y + (DrHor(i, 7).Y - YcentreINAC) * DeltaX - (DrHor(i, 7).Y - YcentreINAC)
            Next i
        End If

        ' Forward scan: any empty slot (H = 0) before the first filled one sets LMax to 1, and the
        ' first filled slot becomes the start point.
        For i = 0 To upHeureXY
            For j = 1 To 7
                If DrHor(i, j).H = 0 Then HeureXY(i).LMax = 1
                If DrHor(i, j).H <> 0 Then
                    HeureXY(i).Heure = DrHor(i, j).H
                    HeureXY(i).P = DrHor(i, j).p
                    HeureXY(i).x1 = DrHor(i, j).X
                    HeureXY(i).y1 = DrHor(i, j).Y
                    ' The label sits 1.8 radii above the start, shifted sideways in proportion to
                    ' Sin(P).
                    HeureXY(i).x3 = DrHor(i, j).X + RayonDeContournement * 1.8 * Sin(HeureXY(i).P)
                    HeureXY(i).y3 = DrHor(i, j).Y + RayonDeContournement * 1.8
                    Exit For
                End If
            Next j
            ' Backward scan: the last filled slot becomes the end point.
            For j = 7 To 1 Step -1
                ' An empty tail turns LMax 0 into 2 and LMax 1 into 3. A row with every slot empty
                ' ends at 3 with zero coordinates.
                If DrHor(i, j).H = 0 And HeureXY(i).LMax = 0 Then HeureXY(i).LMax = 2
                If DrHor(i, j).H = 0 And HeureXY(i).LMax = 1 Then HeureXY(i).LMax = 3
                If DrHor(i, j).H <> 0 Then
                    HeureXY(i).Heure = DrHor(i, j).H
                    HeureXY(i).P = DrHor(i, j).p
                    HeureXY(i).x2 = DrHor(i, j).X
                    HeureXY(i).y2 = DrHor(i, j).Y
                    ' When the end was cut short and the centre lies below y=0, the end is instead
                    ' extended along the line to y=0; x1=1, y1=-2, P=π/4 gives x2=3.
                    If j < 7 Then
                        If YcentreINAC < 0 Then
                            HeureXY(i).x2 = HeureXY(i).x1 + (-HeureXY(i).y1) * Math.Tan(HeureXY(i).P)
                            HeureXY(i).y2 = 0
                        End If
                    End If
                    Exit For
                End If
            Next j
        Next i

        ' Straight and truncated styles re-anchor lines whose start was missing, choosing the
        ' boundary by the line's angle.
        If optStyleDroit.Checked = True Or optStyleTronqué.Checked = True Then
            For i = 0 To upHeureXY
                If HeureXY(i).LMax = 1 Or HeureXY(i).LMax = 3 Then
                    ' Both sides go through CSng, so the comparison runs in single precision. This
                    ' band, above GisCentreB less the offset and up to GisCentreC, starts the line
                    ' on the horizontal y=YSdC.
                    If CSng(HeureXY(i).P + jp_360) > CSng(GisCentreB - 0.39269908169872375) And CSng(HeureXY(i).P + jp_360) <= CSng(GisCentreC) Then
                        ' Walks back from the end point along slope Tan(P) to reach y = YSdC.
                        HeureXY(i).x1 = HeureXY(i).x2 + (YSdC - HeureXY(i).y2) * Tan(HeureXY(i).P)
                        HeureXY(i).y1 = YSdC
                        HeureXY(i).x3 = HeureXY(i).x1
                        HeureXY(i).y3 = YSdC + RayonDeContournement * 2.3
                        'mod radiale :
                        If HeureXY(i).x1 >= CSng(xCx) Then
                            ' If that start would lie at or past xCx, the line starts on the x=0
                            ' edge instead, with its label beside DssTB(0).
                            HeureXY(i).x1 = 0
                            HeureXY(i).y1 = HeureXY(i).y2 - HeureXY(i).x2 * Tan(JP_90 - HeureXY(i).P)
                            HeureXY(i).x3 = DssTB(0).x1 + 0.015
                            HeureXY(i).y3 = HeureXY(i).y1
                        End If
                        ' With the start now fixed, an LMax of 3 becomes 2, so the end is handled
                        ' by the LMax=2 step below.
                        If HeureXY(i).LMax = 3 Then HeureXY(i).LMax = 2
                    End If
                    ' The band from GisCentreA up to GisCentreB less the offset starts on the x=0
                    ' edge.
                    If CSng(HeureXY(i).P + jp_360) < CSng(GisCentreB - 0.39269908169872375) And CSng(HeureXY(i).P + jp_360) >= CSng(GisCentreA) Then
                        HeureXY(i).x1 = 0
                        HeureXY(i).y1 = HeureXY(i).y2 - HeureXY(i).x2 * Tan(JP_90 - HeureXY(i).P)
                        HeureXY(i).x3 = DssTB(0).x1 + 0.015
                        HeureXY(i).y3 = HeureXY(i).y1
                        If HeureXY(i).LMax = 3 Then HeureXY(i).LMax = 2
                    End If
                    ' Angles below GisCentreA start on y=0, with the label two radii past
                    ' DssTB(3).y1.
                    If CSng(HeureXY(i).P + jp_360) < CSng(GisCentreA) Then
                        HeureXY(i).x1 = HeureXY(i).x2 - HeureXY(i).y2 * Tan(HeureXY(i).P)
                        HeureXY(i).y1 = 0
                        HeureXY(i).x3 = HeureXY(i).x1
                        HeureXY(i).y3 = DssTB(3).y1 + RayonDeContournement * 2
                    End If
                    ' A line lying wholly beyond xCx is blanked: zero coordinates and an empty
                    ' Heure.
                    If HeureXY(i).x1 > CSng(xCx) And HeureXY(i).x2 > CSng(xCx) Then
                        HeureXY(i).x1 = 0
                        HeureXY(i).y1 = 0
                        HeureXY(i).x2 = 0
                        HeureXY(i).y2 = 0
                        HeureXY(i).x3 = 0
                        HeureXY(i).y3 = 0
                        HeureXY(i).Heure = vbNullString
                    End If
                    ' A line still at 3 is a case below GisCentreA; if its start is right of 0,
                    ' its end is clipped to x = xCx.
                    If HeureXY(i).LMax = 3 Then
                        If HeureXY(i).x1 > 0 Then
                            HeureXY(i).x2 = xCx
                            HeureXY(i).y2 = HeureXY(i).y1 + (xCx - HeureXY(i).x1) * Tan(JP_90 - HeureXY(i).P)
                        End If
                    End If
                End If
                ' End-missing lines, whether original or converted from 3, end on the vertical x =
                ' xCx along slope Tan(JP_90 - P).
                If HeureXY(i).LMax = 2 Then
                    HeureXY(i).x2 = xCx
                    HeureXY(i).y2 = HeureXY(i).y1 + (xCx - HeureXY(i).x1) * Tan(JP_90 - HeureXY(i).P)
                End If
            Next i
        End If

        ' Maximum style rescales with CNo and re-anchors starts against yBy rather than YSdC.
        If optStyleMaxi.Checked = True Then
            DeltaX = (CNo) / StyleDroitinac
            For i = 0 To upHeureXY
                ' A complete line starts at its first DrHor point scaled about the centre.
                If HeureXY(i).LMax = 0 Then
                    HeureXY(i).x1 = DrHor(i, 1).X + (DrHor(i, 1).X - XcentreINAC) * DeltaX - (DrHor(i, 1).X - XcentreINAC)
                    HeureXY(i).y1 = DrHor(i, 1).Y + (DrHor(i, 1).Y - YcentreINAC) * DeltaX - (DrHor(i, 1).Y - YcentreINAC)
                    HeureXY(i).x3 = HeureXY(i).x1 + RayonDeContournement * 1.8 * Math.Sin(HeureXY(i).P)
                    HeureXY(i).y3 = HeureXY(i).y1 + RayonDeContournement * 1.8
                End If
                ' Start-missing lines follow the same angle bands as above, but the top band clips
                ' to yBy with its label just under DssTB(1).y1.
                If HeureXY(i).LMax = 1 Then
                    If CSng(HeureXY(i).P + jp_360) > CSng(GisCentreB - 0.39269908169872375) And CSng(HeureXY(i).P + jp_360) <= CSng(GisCentreC) Then
                        HeureXY(i).x1 = HeureXY(i).x2 + (yBy - HeureXY(i).y2) * Tan(HeureXY(i).P)
                        HeureXY(i).y1 = yBy
                        HeureXY(i).x3 = HeureXY(i).x1
                        HeureXY(i).y3 = DssTB(1).y1 - 0.002
                    End If
                    ' The middle band here runs up to jp_270, not to GisCentreB less the offset.
                    If CSng(HeureXY(i).P + jp_360) < jp_270 And CSng(HeureXY(i).P + jp_360) >= CSng(GisCentreA) Then
                        HeureXY(i).x1 = 0
                        HeureXY(i).y1 = HeureXY(i).y2 - HeureXY(i).x2 * Tan(JP_90 - HeureXY(i).P)
                        HeureXY(i).x3 = DssTB(0).x1 + 0.015
                        HeureXY(i).y3 = HeureXY(i).y1
                    End If
                    If CSng(HeureXY(i).P + jp_360) < CSng(GisCentreA) Then
                        HeureXY(i).x1 = HeureXY(i).x2 - HeureXY(i).y2 * Tan(HeureXY(i).P)
                        HeureXY(i).y1 = 0
                        HeureXY(i).x3 = HeureXY(i).x1
                        HeureXY(i).y3 = DssTB(3).y1 + RayonDeContournement * 2
                    End If
                End If
                If HeureXY(i).LMax = 2 Then
                    'les droites horaires retrouvent leur véritable courbure tronquée ou droite
                    'aderentes a la meridienne HP ou EA
                    If HeureXY(i).y2 >= 0 And HeureXY(i).y1 <> CSng(yBy) Then
                        ' A line ending at or above y=0 whose start is not already on yBy gets
                        ' back its scaled DrHor(i,1) start.
                        HeureXY(i).x1 = DrHor(i, 1).X + (DrHor(i, 1).X - XcentreINAC) * DeltaX - (DrHor(i, 1).X - XcentreINAC)
                        HeureXY(i).y1 = DrHor(i, 1).Y + (DrHor(i, 1).Y - YcentreINAC) * DeltaX - (DrHor(i, 1).Y - YcentreINAC)
                        HeureXY(i).x3 = HeureXY(i).x1 + RayonDeContournement * 1.8 * Math.Sin(HeureXY(i).P)
                        HeureXY(i).y3 = HeureXY(i).y1 + RayonDeContournement * 1.8
                    End If
                    'et les droites horaires retrouvent leur véritable courbure droite
                    If HeureXY(i).x2 = 0 And HeureXY(i).y2 < 0 Then
                        ' A line whose end sits on x=0 below the axis also gets back its scaled
                        ' start.
                        HeureXY(i).x1 = DrHor(i, 1).X + (DrHor(i, 1).X - XcentreINAC) * DeltaX - (DrHor(i, 1).X - XcentreINAC)
                        HeureXY(i).y1 = DrHor(i, 1).Y + (DrHor(i, 1).Y - YcentreINAC) * DeltaX - (DrHor(i, 1).Y - YcentreINAC)
                        HeureXY(i).x3 = HeureXY(i).x1 + RayonDeContournement * 1.8 * Math.Sin(HeureXY(i).P)
                        HeureXY(i).y3 = HeureXY(i).y1 + RayonDeContournement * 1.8
                    End If
                    ' In the GisCentreA band the start is forced back onto x=0, overriding the two
                    ' restores above.
                    If CSng(HeureXY(i).P + jp_360) < CSng(GisCentreB - 0.39269908169872375) And CSng(HeureXY(i).P + jp_360) >= CSng(GisCentreA) Then
                        HeureXY(i).x1 = 0
                        HeureXY(i).y1 = HeureXY(i).y2 - HeureXY(i).x2 * Tan(JP_90 - HeureXY(i).P)
                        HeureXY(i).x3 = DssTB(0).x1 + 0.015
                        HeureXY(i).y3 = HeureXY(i).y1
                    End If
                    ' An end short of xCx is extended to it.
                    If HeureXY(i).x2 < xCx Then
                        HeureXY(i).x2 = xCx
                        HeureXY(i).y2 = HeureXY(i).y1 + (xCx - HeureXY(i).x1) * Tan(JP_90 - HeureXY(i).P)
                    End If
                End If
                ' Lines empty at both ends are clipped at the start only in the top band, with the
                ' end also extended to xCx, or in the band below GisCentreA. Otherwise they keep
                ' the scan's points.
                If HeureXY(i).LMax = 3 Then
                    If CSng(HeureXY(i).P + jp_360) > CSng(GisCentreB - 0.39269908169872375) And CSng(HeureXY(i).P + jp_360) <= CSng(GisCentreC) Then
                        HeureXY(i).x1 = HeureXY(i).x2 + (yBy - HeureXY(i).y2) * Tan(HeureXY(i).P)
                        HeureXY(i).y1 = yBy
                        HeureXY(i).x3 = HeureXY(i).x1
                        HeureXY(i).y3 = DssTB(1).y1 - 0.002
                        If HeureXY(i).x2 < CSng(xCx) Then
                            HeureXY(i).x2 = xCx
                            HeureXY(i).y2 = HeureXY(i).y1 + (xCx - HeureXY(i).x1) * Tan(JP_90 - HeureXY(i).P)
                        End If
                    End If
                    If CSng(HeureXY(i).P + jp_360) < CSng(GisCentreA) Then
                        HeureXY(i).x1 = HeureXY(i).x2 - HeureXY(i).y2 * Tan(HeureXY(i).P)
                        HeureXY(i).y1 = 0
                        HeureXY(i).x3 = HeureXY(i).x1
                        HeureXY(i).y3 = DssTB(3).y1 + RayonDeContournement * 2
                    End If
                End If
            Next i
        End If
        ' Marks the hour-line layout as computed for the shared state.
        flagDéclinaisonFait = True
    End Sub

    ''' <summary>
    ''' Turns MTMinac into DMéri, then DCMéri for month labels, then the MHP and MEA meridian
    ''' halves, then bounds and marker radius, in that order. LimiteDesPointsMéridienneNORD reads
    ''' MHP and MEA only after both are built.
    ''' </summary>
    Private Sub FiltreMéridienneNORD()
        Dim i, j, k As Integer
        Dim RayonEpaisseurCrayon As Single
        Dim Domaine As String
        ' DMéri is indexed like MTMinac from 1; slot 0 is never filled.
        upDMéri = upMTMinac
        ReDim DMéri(upDMéri)
        ' DCMéri holds 13 entries, 0 to 12. One is used per entry whose EqDate starts with "01",
        ' so more than 13 such entries would overrun it.
        upDCMéri = 12
        ReDim DCMéri(upDCMéri)
        k = 0
        j = 0
        For i = 1 To upMTMinac
            Domaine = MTMinac(i).EqDate
            ' Only the first two characters of EqDate are tested, so the assignment above is
            ' overwritten.
            Domaine = Mid(MTMinac(i).EqDate, 1, 2)
            If Domaine = "01" Then
                ' Indices 1, 32, 60 … 335 are the first days of the months in a 365-day year and
                ' get a "1/MM" label and point. Other "01" entries get no label or point.
                If i = 1 Then
                    DCMéri(k).D = "1/01"
                    DCMéri(k).X = MTMinac(i).XPi
                    DCMéri(k).Y = MTMinac(i).YPi
                End If
                If i = 32 Then
                    DCMéri(k).D = "1/02"
                    DCMéri(k).X = MTMinac(i).XPi
                    DCMéri(k).Y = MTMinac(i).YPi
                End If
                If i = 60 Then
                    DCMéri(k).D = "1/03"
                    DCMéri(k).X = MTMinac(i).XPi
                    DCMéri(k).Y = MTMinac(i).YPi
                End If
                If i = 91 Then
                    DCMéri(k).D = "1/04"
                    DCMéri(k).X = MTMinac(i).XPi
                    DCMéri(k).Y = MTMinac(i).YPi
                End If
                If i = 121 Then
                    DCMéri(k).D = "1/05"
                    DCMéri(k).X = MTMinac(i).XPi
                    DCMéri(k).Y = MTMinac(i).YPi
                End If
                If i = 152 Then
                    DCMéri(k).D = "1/06"
                    DCMéri(k).X = MTMinac(i).XPi
                    DCMéri(k).Y = MTMinac(i).YPi
                End If
                If i = 182 Then
                    DCMéri(k).D = "1/07"
                    DCMéri(k).X = MTMinac(i).XPi
                    DCMéri(k).Y = MTMinac(i).YPi
                End If
                If i = 213 Then
                    DCMéri(k).D = "1/08"
                    DCMéri(k).X = MTMinac(i).XPi
                    DCMéri(k).Y = MTMinac(i).YPi
                End If
                If i = 244 Then
                    DCMéri(k).D = "1/09"
                    DCMéri(k).X = MTMinac(i).XPi
                    DCMéri(k).Y = MTMinac(i).YPi
                End If
                If i = 274 Then
                    DCMéri(k).D = "1/10"
                    DCMéri(k).X = MTMinac(i).XPi
                    DCMéri(k).Y = MTMinac(i).YPi
                End If
                If i = 305 Then
                    DCMéri(k).D = "1/11"
                    DCMéri(k).X = MTMinac(i).XPi
                    DCMéri(k).Y = MTMinac(i).YPi
                End If
                If i = 335 Then
                    DCMéri(k).D = "1/12"
                    DCMéri(k).X = MTMinac(i).XPi
                    DCMéri(k).Y = MTMinac(i).YPi
                End If
                ' P and L are copied for every "01" entry, and k advances whether or not a label
                ' was set.
                DCMéri(k).P = MTMinac(i).P
                DCMéri(k).L = MTMinac(i).A
                k = k + 1
            End If
            ' Every day copies its point, R, V and B, so DMéri mirrors MTMinac.
            DMéri(i).X = MTMinac(i).XPi
            DMéri(i).Y = MTMinac(i).YPi
            DMéri(i).R = MTMinac(i).R
            DMéri(i).V = MTMinac(i).V
            DMéri(i).B = MTMinac(i).B
        Next i

        'construction du tableau de la méridienne HP
        upMHP = 183
        ReDim MHP(upMHP)
        ' MHP starts at index 1 with days 355 to the end, then continues with days 1 to 171,
        ' joining across the year's end.
        k = 1
        For i = 355 To upDMéri
            MHP(k).X = DMéri(i).X
            MHP(k).Y = DMéri(i).Y
            MHP(k).R = DMéri(i).R
            MHP(k).V = DMéri(i).V
            MHP(k).B = DMéri(i).B
            k = k + 1
        Next
        ' Stepping k back makes DMéri(1) land on the slot just filled by the last day. With
        ' upDMéri = 365, days 355 to 365 fill slots 1 to 11, and days 1 to 171 fill slots 11 to
        ' 181.
        k = k - 1
        For i = 1 To 171
            MHP(k).X = DMéri(i).X
            MHP(k).Y = DMéri(i).Y
            MHP(k).R = DMéri(i).R
            MHP(k).V = DMéri(i).V
            MHP(k).B = DMéri(i).B
            k = k + 1
        Next

        'construction du tableau de la méridienne EA (Hiver-Eté)
        upMEA = 183
        ReDim MEA(upMEA)
        k = 1
        ' Days 172 to 354 are 183 entries and fill MEA(1) to MEA(183) exactly; MEA(0) stays zero.
        For i = 172 To 354
            MEA(k).X = DMéri(i).X
            MEA(k).Y = DMéri(i).Y
            MEA(k).R = DMéri(i).R
            MEA(k).V = DMéri(i).V
            MEA(k).B = DMéri(i).B
            k = k + 1
        Next

        ' The working copy is released once MHP and MEA hold the data.
        ReDim DMéri(0)

        ' Fills xXmin, yYmin, xXmax and yYmax from MEA and MHP, which are copied into the meridian
        ' bounds below.
        LimiteDesPointsMéridienneNORD()

        XMMin = xXmin
        YMMin = yYmin
        XMMax = xXmax
        YMMax = yYmax

        LMCad = LargeurCadre
        HMCad = HauteurCadre


        ' Marker radius is the larger frame side over 1000, then doubled; a 400 by 300 frame gives
        ' 0.8.
        If LMCad >= HMCad Then RayonEpaisseurCrayon = LMCad / 1000
        If HMCad > LMCad Then RayonEpaisseurCrayon = HMCad / 1000
        RayonEpaisseurCrayon = 2 * RayonEpaisseurCrayon
        For i = 0 To upDCMéri
            ' Angle is a shared field, so it keeps the last label's angle after the loop.
            Angle = DCMéri(i).P
            If Angle <= JP_Pi Then
                DCMéri(i).Xe = DCMéri(i).X
                DCMéri(i).Ye = DCMéri(i).Y
                DCMéri(i).R = RayonEpaisseurCrayon
                ' Either side of JP_Pi, each marker sits on its point. One with X = 0 has Ye set
                ' to -20.
                If DCMéri(i).X = 0 Then DCMéri(i).Ye = -20
            End If
            If Angle > JP_Pi Then
                DCMéri(i).Xe = DCMéri(i).X
                DCMéri(i).Ye = DCMéri(i).Y
                DCMéri(i).R = RayonEpaisseurCrayon
                If DCMéri(i).X = 0 Then DCMéri(i).Ye = -20
            End If
        Next i
        ' Marks the meridian tables as built.
        flagMéridienneTMFait = True

    End Sub

    ''' <summary>
    ''' Computes the bounding box of the meridian points into xXmin, yYmin, xXmax and yYmax. A point
    ''' with X or Y equal to 0 is treated as empty and skipped.
    ''' </summary>
    Private Sub LimiteDesPointsMéridienneNORD()
        Dim i, j As Integer
        ' Seeds the bounds from the first non-empty MEA point, and the next loop resumes just
        ' after it.
        For i = 0 To upMEA
            If MEA(i).X <> 0 And MEA(i).Y <> 0 Then
                xXmin = MEA(i).X
                xXmax = MEA(i).X
                yYmin = MEA(i).Y
                yYmax = MEA(i).Y
                ' If no MEA point qualifies, j stays 0 and the bounds start from whatever values
                ' the fields already held.
                j = i + 1
                Exit For
            End If
        Next i
        For i = j To upMEA
            If MEA(i).X <> 0 And MEA(i).Y <> 0 Then
                ' Each pair of If/Else assignments keeps the running minimum or maximum.
                If (xXmin <= MEA(i).X) Then xXmin = xXmin Else xXmin = MEA(i).X
                If (yYmin <= MEA(i).Y) Then yYmin = yYmin Else yYmin = MEA(i).Y
                If (xXmax >= MEA(i).X) Then xXmax = xXmax Else xXmax = MEA(i).X
                If (yYmax >= MEA(i).Y) Then yYmax = yYmax Else yYmax = MEA(i).Y
            End If
        Next i
        ' MHP is scanned from 1, since its slot 0 is never filled.
        For i = 1 To upMHP
            If MHP(i).X <> 0 And MHP(i).Y <> 0 Then
                If (xXmin <= MHP(i).X) Then xXmin = xXmin Else xXmin = MHP(i).X
                If (yYmin <= MHP(i).Y) Then yYmin = yYmin Else yYmin = MHP(i).Y
                If (xXmax >= MHP(i).X) Then xXmax = xXmax Else xXmax = MHP(i).X
                If (yYmax >= MHP(i).Y) Then yYmax = yYmax Else yYmax = MHP(i).Y
            End If
        Next i
    End Sub

End Class
