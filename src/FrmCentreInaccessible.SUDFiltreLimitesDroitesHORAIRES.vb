' Works out, for a vertical table whose sector lies between east and south or between south and
' west, the drawable segment of each of 14 hour lines. Each routine reads up to seven points per
' line from DrHor and takes the first and last non-zero points as the segment ends in HeureXY. It
' records which ends are missing as an LMax code. It then clips or extends those ends to the table
' edges (xCx, YSdC, yBy or zero), guided by the line's direction P and by the style option
' selected. x3 and y3 hold a label anchor near the end. Both routines rebuild HeureXY from scratch
' and then set flagDéclinaisonFait.
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    '**********************************
    '      TABLES VERTICALES
    '**********************************
    '**********************************************************************
    '**********************************************************************
    Private Sub SUDESTFiltreLimitesDroitesHORAIRES()
        '   TABLES VERTICALES
        '   PARTIELLE ENTRE EST ET SUD
        '   RANGS DES HEURES : 6H-16Heure SOLAIRE  (16H-20H ANTECEDENTE)

        Dim i As Integer
        Dim j As Integer
        Dim CRatioLong As Double
        Dim RayonCercleHMAX As Double
        ' Label offset unit is 1% of the mean of table width and height. For example, width 0.4
        ' and height 0.6 give 0.5 × 0.01 = 0.005, so a ×1.8 label offset is 0.009 and a ×2.3
        ' offset is 0.0115.
        RayonCercleHMAX = 0.01 * ((LargeurTable + HauteurTable) / 2)
        '=====================================================================
        '             FILTRE AVEC LIMITES AU NIVEAU DES DROITES HORAIRES
        '=====================================================================
        upHeureXY = 13
        ' ReDim without Preserve yields 14 fresh entries (0 to 13), each with LMax 0, Heure
        ' Nothing and zero coordinates. The LMax classification below relies on starting from 0.
        ReDim HeureXY(upHeureXY)
        If optStyleTronqué.Checked Or optStyleMaxi.Checked Then
            ' Truncated and max styles scale point 1 of every line about the centre (XcentreINAC,
            ' YcentreINAC) by CSu / StyleDroitinac.
            CRatioLong = CSu / StyleDroitinac
            ' The expression reduces to centre + (X − centre) × ratio. For example, X 0.3, centre
            ' 0.1 and ratio 0.5 give 0.2. The result overwrites DrHor itself, so every later read
            ' of DrHor(j, 1) sees the moved point.
            For j = 0 To upHeureXY
                'MAJ partie automatique ...
                DrHor(j, 1).X = DrHor(j, 1).X + (DrHor(j, 1).X - XcentreINAC) * CRatioLong - (DrHor(j, 1).X - XcentreINAC)
                DrHor(j, 1).Y = DrHor(j, 1).Y + (DrHor(j, 1).Y - YcentreINAC) * CRatioLong - (DrHor(j, 1).Y - YcentreINAC)
            Next j
        End If
        '*******************************************************************************
        '           Limites  hors partielle
        '*******************************************************************************
        '                   DETERMINATION DES POINTS ET EXTREMITES LIMITES
        For j = 0 To upHeureXY
            '                   BORNE 1
            For i = 1 To 7
                ' Borne 1 scan: the first non-zero point among 1..7 becomes the start (x1, y1).
                ' Any zero met before it sets LMax to 1, so 1 means point 1 is missing. If all
                ' seven points are zero, LMax is 1 and x1, y1 stay 0.
                If DrHor(j, i).H = 0 Then HeureXY(j).LMax = 1
                If DrHor(j, i).H <> 0 Then
                    HeureXY(j).Heure = DrHor(j, i).H
                    HeureXY(j).P = DrHor(j, i).p
                    HeureXY(j).x1 = DrHor(j, i).X
                    HeureXY(j).y1 = DrHor(j, i).Y
                    Exit For
                End If
            Next i
            '                   BORNE 2
            For i = 7 To 1 Step -1
                ' Borne 2 scans from 7 down. A zero at point 7 turns LMax 0 into 2 (end missing)
                ' or LMax 1 into 3 (both ends missing). Later zeros change nothing, because
                ' neither test matches 2 or 3. Resulting codes: 0 both present, 1 start missing, 2
                ' end missing, 3 both missing.
                If DrHor(j, i).H = 0 And HeureXY(j).LMax = 0 Then HeureXY(j).LMax = 2
                If DrHor(j, i).H = 0 And HeureXY(j).LMax = 1 Then HeureXY(j).LMax = 3
                If DrHor(j, i).H <> 0 Then
                    ' Heure and P are overwritten here, so the stored values come from the end
                    ' point, not the start.
                    HeureXY(j).Heure = DrHor(j, i).H
                    HeureXY(j).P = DrHor(j, i).p
                    HeureXY(j).x2 = DrHor(j, i).X
                    HeureXY(j).y2 = DrHor(j, i).Y
                    ' The label anchor lies 1.8 offset units further in y, and shifted in x by the
                    ' sine of P. For example, an offset unit of 0.005 and P = π/6 give x + 0.0045
                    ' and y + 0.009.
                    HeureXY(j).x3 = DrHor(j, i).X + RayonCercleHMAX * 1.8 * Math.Sin(HeureXY(j).P)
                    HeureXY(j).y3 = DrHor(j, i).Y + RayonCercleHMAX * 1.8
                    Exit For
                End If
            Next i
        Next j
        '                   CAS DES DROITES AVEC INTERRUPTION AU BORD DE LA TABLE
        '                   FILTRE DE L'ETENDUE
        If optStyleDroit.Checked Or optStyleTronqué.Checked Then
            ' Straight and truncated styles clip or extend ends to the table edges. Throughout, P
            ' sets the line direction as dx = dy × tan P, which means dy = dx × tan(π/2 − P).
            For j = 0 To upHeureXY
                '                     LMax 1  : BORNE EXTREME EST
                If HeureXY(j).LMax = 1 Then
                    ' Start missing: a start lying at x below xCx is moved onto x = xCx along the
                    ' line through (x2, y2).
                    If HeureXY(j).x1 < xCx Then
                        HeureXY(j).x1 = xCx
                        HeureXY(j).y1 = HeureXY(j).y2 + (xCx - HeureXY(j).x2) * Math.Tan(JP_Pi / 2 - HeureXY(j).P)
                    End If
                End If
                '                     LMax 3  : BORNE EXTREME SUD
                If HeureXY(j).LMax = 3 Then
                    ' Both ends missing: an end beyond xCx is pulled back onto x = xCx, with y
                    ' following the line through the start.
                    If HeureXY(j).x2 > xCx Then
                        HeureXY(j).x2 = xCx
                        HeureXY(j).y2 = HeureXY(j).y1 + (xCx - HeureXY(j).x1) * Math.Tan(JP_Pi / 2 - HeureXY(j).P)
                    End If
                End If
                '                     LMax 2  : BOUCLAGES a l'EXTREME SUD ET A L'EXTREME EST
                If HeureXY(j).LMax = 2 Then
                    'BOUCLAGE AU SUD
                    If HeureXY(j).P + 2 * JP_Pi > GisCentreB - JP_Pi / 8 And HeureXY(j).P + 2 * JP_Pi <= GisCentreC Then
                        ' P is compared after adding a full turn, 2π. Inside (GisCentreB − π/8,
                        ' GisCentreC], the end is extended to y = YSdC and the label is placed 2.3
                        ' units further. For example, start (0.1, 0.2), YSdC 0.5 and tan P 0.2
                        ' give end (0.16, 0.5).
                        HeureXY(j).x2 = HeureXY(j).x1 + (YSdC - HeureXY(j).y1) * Math.Tan(HeureXY(j).P)
                        HeureXY(j).y2 = YSdC
                        HeureXY(j).x3 = HeureXY(j).x2
                        HeureXY(j).y3 = YSdC + RayonCercleHMAX * 2.3
                    End If
                    'BOUCLAGE A L'EST
                    If HeureXY(j).P + 2 * JP_Pi <= CSng(1.5 * JP_Pi) Then
                        ' Up to 1.5π after the shift, an end with positive x is moved onto x = 0.
                        ' Since tan(π/2 + P) = −tan(π/2 − P), this gives y2 = y1 − x1 × cot P, the
                        ' same line used elsewhere. The label goes beside DssTB(0).x1 at the
                        ' start's height.
                        If HeureXY(j).x2 > 0 Then
                            HeureXY(j).x2 = 0
                            HeureXY(j).y2 = HeureXY(j).y1 + HeureXY(j).x1 * Math.Tan(JP_Pi / 2 + HeureXY(j).P)
                            HeureXY(j).x3 = DssTB(0).x1 + 0.015
                            HeureXY(j).y3 = HeureXY(j).y1
                        End If
                    End If
                    '                       CAS DE L'EQUATEUR
                    If Math.Abs(Latitude) < 0.000004848 Then
                        ' At a latitude within 0.000004848 of zero, the line whose Heure equals
                        ' "6" is laid flat on y = YSdC. It runs from its own point 1 to point 7 of
                        ' the next line, DrHor(j + 1, 7).
                        If HeureXY(j).Heure = "6" Then
                            HeureXY(j).x1 = DrHor(j, 1).X
                            HeureXY(j).y1 = YSdC
                            HeureXY(j).x2 = DrHor(j + 1, 7).X
                            HeureXY(j).y2 = YSdC
                            HeureXY(j).x3 = HeureXY(j).x2
                            HeureXY(j).y3 = YSdC + RayonCercleHMAX * 2.3
                        End If
                    End If
                End If
                '                         SUPPRESSION DES DROITES SITUEES SOUS LE PLANMETRE
                '                         (Exemple Le 10 Auguste 2013)
                If HeureXY(j).x2 >= xCx Then
                    ' An entry whose end sits at or beyond xCx is blanked: Heure becomes Nothing,
                    ' LMax 0 and all points 0. This test runs after every LMax case, so it also
                    ' catches ends moved by the loops above.
                    HeureXY(j).Heure = Nothing
                    HeureXY(j).LMax = 0
                    HeureXY(j).x1 = 0
                    HeureXY(j).y1 = 0
                    HeureXY(j).x2 = 0
                    HeureXY(j).y2 = 0
                    HeureXY(j).x3 = 0
                    HeureXY(j).y3 = 0
                End If
            Next j
        End If
        '                       CAS DU STYLE INCLINE MAXANTES
        If optStyleMaxi.Checked Then
            ' Max style rebuilds the end of lines whose point 7 exists (LMax 0 or 1) from DrHor(j,
            ' 7), scaled by CNo / StyleDroitinac about the same centre. Unlike the point 1
            ' scaling, this does not write back into DrHor.
            CRatioLong = CNo / StyleDroitinac
            For j = 0 To upHeureXY
                If HeureXY(j).LMax = 0 Then
                    HeureXY(j).x2 = DrHor(j, 7).X + (DrHor(j, 7).X - XcentreINAC) * CRatioLong - (DrHor(j, 7).X - XcentreINAC)
                    HeureXY(j).y2 = DrHor(j, 7).Y + (DrHor(j, 7).Y - YcentreINAC) * CRatioLong - (DrHor(j, 7).Y - YcentreINAC)
                    HeureXY(j).x3 = HeureXY(j).x2 + RayonCercleHMAX * 1.8 * Math.Sin(HeureXY(j).P)
                    HeureXY(j).y3 = HeureXY(j).y2 + RayonCercleHMAX * 1.8
                End If
                If HeureXY(j).LMax = 1 Then
                    HeureXY(j).x2 = DrHor(j, 7).X + (DrHor(j, 7).X - XcentreINAC) * CRatioLong - (DrHor(j, 7).X - XcentreINAC)
                    HeureXY(j).y2 = DrHor(j, 7).Y + (DrHor(j, 7).Y - YcentreINAC) * CRatioLong - (DrHor(j, 7).Y - YcentreINAC)
                    HeureXY(j).x3 = HeureXY(j).x2 + RayonCercleHMAX * 1.8 * Math.Sin(HeureXY(j).P)
                    HeureXY(j).y3 = HeureXY(j).y2 + RayonCercleHMAX * 1.8
                    ' The clip to xCx uses the rescaled end, so it has to come after the end is
                    ' rebuilt just above.
                    If HeureXY(j).x1 < xCx Then
                        HeureXY(j).x1 = xCx
                        HeureXY(j).y1 = HeureXY(j).y2 + (xCx - HeureXY(j).x2) * Math.Tan(JP_Pi / 2 - HeureXY(j).P)
                    End If
                End If
                If HeureXY(j).LMax = 2 Then
                    'BOUCLAGE AU SUD
                    If HeureXY(j).P + 2 * JP_Pi > GisCentreB - JP_Pi / 8 And HeureXY(j).P + 2 * JP_Pi <= GisCentreC Then
                        ' In max style the south loop ends on yBy rather than YSdC, and the label
                        ' y is set 0.002 less than DssTB(1).y1.
                        HeureXY(j).x2 = HeureXY(j).x1 + (yBy - HeureXY(j).y1) * Math.Tan(HeureXY(j).P)
                        HeureXY(j).y2 = yBy
                        HeureXY(j).x3 = HeureXY(j).x2
                        HeureXY(j).y3 = DssTB(1).y1 - 0.002
                    End If
                    'BOUCLAGE A L'EST
                    If HeureXY(j).P + 2 * JP_Pi <= 1.5 * JP_Pi Then
                        If HeureXY(j).x2 > 0 Then
                            HeureXY(j).x2 = 0
                            ' Same x = 0 clip as the straight-style east loop, written here with
                            ' tan(π/2 − P).
                            HeureXY(j).y2 = HeureXY(j).y1 - HeureXY(j).x1 * Math.Tan(JP_Pi / 2 - HeureXY(j).P)
                            HeureXY(j).x3 = DssTB(0).x1 + 0.015
                            HeureXY(j).y3 = HeureXY(j).y1
                        End If
                    End If
                End If
                If HeureXY(j).LMax = 3 Then
                    'BOUCLAGE AU SUD
                    If HeureXY(j).P + 2 * JP_Pi > GisCentreB - JP_Pi / 8 And HeureXY(j).P + 2 * JP_Pi <= GisCentreC Then
                        ' Both ends missing: the start is placed on y = yBy, working from the end.
                        ' Then an end whose x is below xCx is moved onto x = xCx.
                        HeureXY(j).x1 = HeureXY(j).x2 + (yBy - HeureXY(j).y2) * Math.Tan(HeureXY(j).P)
                        HeureXY(j).y1 = yBy
                        HeureXY(j).x3 = HeureXY(j).x1
                        HeureXY(j).y3 = DssTB(1).y1 - 0.002
                        If HeureXY(j).x2 < xCx Then
                            HeureXY(j).x2 = xCx
                            HeureXY(j).y2 = HeureXY(j).y1 + (xCx - HeureXY(j).x1) * Math.Tan(JP_Pi / 2 - HeureXY(j).P)
                        End If
                    End If
                    'BOUCLAGE A L'EST
                    If HeureXY(j).P + 2 * JP_Pi < GisCentreA Then
                        ' Below GisCentreA after the shift, the start is extended to y = 0 using
                        ' x1 = x2 − y2 × tan P. For example, end (0.3, 0.4) and tan P 0.25 give
                        ' start (0.2, 0).
                        HeureXY(j).x1 = HeureXY(j).x2 - HeureXY(j).y2 * Math.Tan(HeureXY(j).P)
                        HeureXY(j).y1 = 0
                        HeureXY(j).x3 = HeureXY(j).x1
                        HeureXY(j).y3 = DssTB(3).y1 + RayonCercleHMAX * 2
                    End If
                End If
                '                         SUPPRESSION DES DROITES SITUEES SOUS LE PLANMETRE
                '                         (exemple 10 Aout 2013)
                If HeureXY(j).x2 >= xCx Then
                    ' Same blanking rule as the straight-style branch, applied after the max-style
                    ' adjustments.
                    HeureXY(j).Heure = Nothing
                    HeureXY(j).LMax = 0
                    HeureXY(j).x1 = 0
                    HeureXY(j).y1 = 0
                    HeureXY(j).x2 = 0
                    HeureXY(j).y2 = 0
                    HeureXY(j).x3 = 0
                    HeureXY(j).y3 = 0
                End If
            Next j
        End If
        ' Set whether or not either style branch ran.
        flagDéclinaisonFait = True
        '**********************************************************************
    End Sub
    '********************************************************************************************************************************************************************************
    Private Sub SUDOUESTFiltreLimitesDroitesHORAIRES()
        '   TABLES VERTICALES
        '   PARTIELLE ENTRE SUD ET OUEST
        '   RANGS DES HEURES : RACCORD LA VEILLE°
        '                      0H-12Heure SOLAIRE  (12H-16H ALLONGEE)
        Dim i As Integer
        Dim j As Integer
        Dim CRatioLong As Double
        Dim RayonCercleHMAX As Double
        '=====================================================================
        '              RANGS DES HEURES : ALLONGEE VELLE
        '                                 + 0H-12H SOLAIRE + ALLONGEE 1
        '=====================================================================
        RayonCercleHMAX = 0.01 * ((LargeurTable + HauteurTable) / 2)
        '=====================================================================
        '             FILTRE AVEC LIMITES AU NIVEAU DES DROITES HORAIRES
        '=====================================================================
        upHeureXY = 13
        ' Same 14-entry reset as the east-south routine; the LMax codes depend on every entry
        ' starting at 0.
        ReDim HeureXY(upHeureXY)
        'MAJ partie automatique ...
        If optStyleTronqué.Checked Or optStyleMaxi.Checked Then
            ' Same in-place rescaling of point 1 by CSu / StyleDroitinac, so DrHor is changed for
            ' later readers.
            CRatioLong = CSu / StyleDroitinac
            For j = 0 To upHeureXY
                DrHor(j, 1).X = DrHor(j, 1).X + (DrHor(j, 1).X - XcentreINAC) * CRatioLong - (DrHor(j, 1).X - XcentreINAC)
                DrHor(j, 1).Y = DrHor(j, 1).Y + (DrHor(j, 1).Y - YcentreINAC) * CRatioLong - (DrHor(j, 1).Y - YcentreINAC)
            Next j
        End If
        '*******************************************************************************
        '           Limites  hors partielle
        '*******************************************************************************
        '                   DETERMINATION DES POINTS ET EXTREMITES LIMITES
        For j = 0 To upHeureXY
            '                   BORNE 1
            For i = 1 To 7
                ' Same LMax classification as the east-south routine. A label anchor is also set
                ' from the start here, but Borne 2 replaces it whenever Borne 1 found a point.
                If DrHor(j, i).H = 0 Then HeureXY(j).LMax = 1
                If DrHor(j, i).H <> 0 Then
                    HeureXY(j).Heure = DrHor(j, i).H
                    HeureXY(j).P = DrHor(j, i).p
                    HeureXY(j).x1 = DrHor(j, i).X
                    HeureXY(j).y1 = DrHor(j, i).Y
                    HeureXY(j).x3 = DrHor(j, i).X + RayonCercleHMAX * 1.8 * Math.Sin(HeureXY(j).P)
                    HeureXY(j).y3 = DrHor(j, i).Y + RayonCercleHMAX * 1.8
                    Exit For
                End If
            Next i
            '                   BORNE 2
            For i = 7 To 1 Step -1
                If DrHor(j, i).H = 0 And HeureXY(j).LMax = 0 Then HeureXY(j).LMax = 2
                If DrHor(j, i).H = 0 And HeureXY(j).LMax = 1 Then HeureXY(j).LMax = 3
                If DrHor(j, i).H <> 0 Then
                    HeureXY(j).Heure = DrHor(j, i).H
                    HeureXY(j).P = DrHor(j, i).p
                    HeureXY(j).x2 = DrHor(j, i).X
                    HeureXY(j).y2 = DrHor(j, i).Y
                    HeureXY(j).x3 = HeureXY(j).x2 + RayonCercleHMAX * 1.8 * Math.Sin(HeureXY(j).P)
                    HeureXY(j).y3 = HeureXY(j).y2 + RayonCercleHMAX * 1.8
                    Exit For
                End If
            Next i
        Next j
        '                   CAS DES DROITES AVEC INTERRUPTION AU BORD DE LA TABLE
        '                   FILTRE DE L'ETENDUE
        If optStyleDroit.Checked Or optStyleTronqué.Checked Then
            ' Unlike the east-south routine, P is compared with the GisCentre bounds directly,
            ' without adding 2π.
            For j = 0 To upHeureXY
                '                   LMax 1  : BORNE EXTREME EST
                If HeureXY(j).LMax = 1 Then
                    ' Together, the two tests move any non-zero x1 to 0 and recompute y1 along the
                    ' line through the end. A start already at 0 keeps its y1. For example, end
                    ' (0.2, 0.5) with cot P = 1 gives start (0, 0.3).
                    If HeureXY(j).x1 > 0 Then
                        HeureXY(j).x1 = 0
                        HeureXY(j).y1 = HeureXY(j).y2 - HeureXY(j).x2 * Math.Tan(JP_Pi / 2 - HeureXY(j).P)
                    End If
                    If HeureXY(j).x1 < 0 Then
                        HeureXY(j).x1 = 0
                        HeureXY(j).y1 = HeureXY(j).y2 - HeureXY(j).x2 * Math.Tan(JP_Pi / 2 - HeureXY(j).P)
                    End If
                End If
                '                   LMax 3  : BORNE EXTREME OUEST
                If HeureXY(j).LMax = 3 Then
                    ' Both ends missing: the start goes onto y = 0 when P lies in [GisCentreA,
                    ' GisCentreD], or onto x = 0 when P lies in [GisCentreB, GisCentreA).
                    If HeureXY(j).P >= GisCentreA And HeureXY(j).P <= GisCentreD Then
                        HeureXY(j).x1 = HeureXY(j).x2 - HeureXY(j).y2 * Math.Tan(HeureXY(j).P)
                        HeureXY(j).y1 = 0
                    End If
                    If HeureXY(j).P < GisCentreA And HeureXY(j).P >= GisCentreB Then
                        HeureXY(j).x1 = 0
                        HeureXY(j).y1 = HeureXY(j).y2 - HeureXY(j).x2 / Math.Tan(HeureXY(j).P)
                    End If
                    ' The entry is reclassified as LMax 2, so the block just below handles it in
                    ' the same pass and extends its end.
                    HeureXY(j).LMax = 2
                End If
                '                    LMax 2 : BOUCLAGE a l'EXTREME SUD + BOUCLAGE A L'EXTREME OUEST
                If HeureXY(j).LMax = 2 Then
                    'BOUCLAGE AU SUD
                    If HeureXY(j).P > GisCentreB And HeureXY(j).P <= GisCentreC + JP_Pi / 8 Then
                        ' South loop: for P in (GisCentreB, GisCentreC + π/8], the end moves to y
                        ' = YSdC and the label is placed 2.3 units further in y.
                        HeureXY(j).x2 = HeureXY(j).x1 + (YSdC - HeureXY(j).y1) * Math.Tan(HeureXY(j).P)
                        HeureXY(j).y2 = YSdC
                        HeureXY(j).x3 = HeureXY(j).x2
                        HeureXY(j).y3 = YSdC + RayonCercleHMAX * 2.3
                    End If
                    'BOUCLAGE A L'OUEST
                    If HeureXY(j).P > GisCentreC And HeureXY(j).P <= GisCentreD Then
                        ' West loop: an end whose x is below xCx is moved onto x = xCx using dy =
                        ' dx / tan P. For example, start (0.1, 0.2), xCx 0.4 and tan P 2 give end
                        ' (0.4, 0.35), with the label 0.011 further in x.
                        If HeureXY(j).x2 < xCx Then
                            HeureXY(j).x2 = xCx
                            HeureXY(j).y2 = HeureXY(j).y1 + (xCx - HeureXY(j).x1) / Math.Tan(HeureXY(j).P)
                            HeureXY(j).x3 = HeureXY(j).x2 + 0.011
                            HeureXY(j).y3 = HeureXY(j).y2
                        End If
                    End If
                    If HeureXY(j).P <= GisCentreA And HeureXY(j).P > GisCentreD Then
                        ' For P in (GisCentreD, GisCentreA], the end moves to y = 0. Since tan(π −
                        ' P) = −tan P, this gives x2 = x1 − y1 × tan P. The label sits on the end.
                        HeureXY(j).x2 = HeureXY(j).x1 + HeureXY(j).y1 * Math.Tan(JP_Pi - HeureXY(j).P)
                        HeureXY(j).y2 = 0
                        HeureXY(j).x3 = HeureXY(j).x2
                        HeureXY(j).y3 = HeureXY(j).y2
                    End If
                    ' An end at or below x = 0 blanks the whole entry, P included. Only LMax 2
                    ' entries, including those converted from 3, reach this test.
                    If HeureXY(j).x2 <= 0 Then
                        HeureXY(j).x1 = 0
                        HeureXY(j).y1 = 0
                        HeureXY(j).x2 = 0
                        HeureXY(j).y2 = 0
                        HeureXY(j).x3 = 0
                        HeureXY(j).y3 = 0
                        HeureXY(j).P = 0
                        HeureXY(j).LMax = 0
                    End If
                End If
            Next j
        End If
        '                       CAS DU STYLE INCLINE MAXANTES
        If optStyleMaxi.Checked Then
            ' Max style mirrors the east-south routine for LMax 0 and 1, except that the start is
            ' clipped to x = 0 instead of xCx.
            CRatioLong = CNo / StyleDroitinac
            For j = 0 To upHeureXY
                If HeureXY(j).LMax = 0 Then
                    HeureXY(j).x2 = DrHor(j, 7).X + (DrHor(j, 7).X - XcentreINAC) * CRatioLong - (DrHor(j, 7).X - XcentreINAC)
                    HeureXY(j).y2 = DrHor(j, 7).Y + (DrHor(j, 7).Y - YcentreINAC) * CRatioLong - (DrHor(j, 7).Y - YcentreINAC)
                    HeureXY(j).x3 = HeureXY(j).x2 + RayonCercleHMAX * 1.8 * Math.Sin(HeureXY(j).P)
                    HeureXY(j).y3 = HeureXY(j).y2 + RayonCercleHMAX * 1.8
                End If
                If HeureXY(j).LMax = 1 Then
                    HeureXY(j).x2 = DrHor(j, 7).X + (DrHor(j, 7).X - XcentreINAC) * CRatioLong - (DrHor(j, 7).X - XcentreINAC)
                    HeureXY(j).y2 = DrHor(j, 7).Y + (DrHor(j, 7).Y - YcentreINAC) * CRatioLong - (DrHor(j, 7).Y - YcentreINAC)
                    HeureXY(j).x3 = HeureXY(j).x2 + RayonCercleHMAX * 1.8 * Math.Sin(HeureXY(j).P)
                    HeureXY(j).y3 = HeureXY(j).y2 + RayonCercleHMAX * 1.8
                    If HeureXY(j).x1 > 0 Then
                        HeureXY(j).x1 = 0
                        HeureXY(j).y1 = HeureXY(j).y2 - HeureXY(j).x2 * Math.Tan(JP_Pi / 2 - HeureXY(j).P)
                    End If
                    If HeureXY(j).x1 < 0 Then
                        HeureXY(j).x1 = 0
                        HeureXY(j).y1 = HeureXY(j).y2 - HeureXY(j).x2 * Math.Tan(JP_Pi / 2 - HeureXY(j).P)
                    End If
                End If
                If HeureXY(j).LMax = 2 Then
                    'BOUCLAGE AU SUD
                    If HeureXY(j).P > GisCentreB And HeureXY(j).P <= GisCentreC Then
                        ' This south loop stops at GisCentreC, without the extra π/8 used in the
                        ' straight-style branch, and it ends on yBy.
                        HeureXY(j).x2 = HeureXY(j).x1 + (yBy - HeureXY(j).y1) * Math.Tan(HeureXY(j).P)
                        HeureXY(j).y2 = yBy
                        HeureXY(j).x3 = HeureXY(j).x2
                        HeureXY(j).y3 = DssTB(1).y1 - 0.002
                    End If
                    'BOUCLAGE A L'OUEST
                    If HeureXY(j).P > GisCentreC And HeureXY(j).P <= GisCentreD Then
                        If HeureXY(j).x2 < xCx Then
                            HeureXY(j).x2 = xCx
                            HeureXY(j).y2 = HeureXY(j).y1 + (xCx - HeureXY(j).x1) / Math.Tan(HeureXY(j).P)
                            HeureXY(j).x3 = HeureXY(j).x2 + 0.011
                            HeureXY(j).y3 = HeureXY(j).y2
                        End If
                    End If
                    If HeureXY(j).P <= GisCentreA And HeureXY(j).P > GisCentreD Then
                        HeureXY(j).x2 = HeureXY(j).x1 + HeureXY(j).y1 * Math.Tan(JP_Pi - HeureXY(j).P)
                        HeureXY(j).y2 = 0
                        HeureXY(j).x3 = HeureXY(j).x2
                        HeureXY(j).y3 = HeureXY(j).y2
                    End If
                End If
                If HeureXY(j).LMax = 3 Then
                    ' Both ends missing: the tests run in order and never change P, so several may
                    ' apply. Each later formula reads coordinates already moved by earlier ones,
                    ' which makes their order significant.
                    If HeureXY(j).P < GisCentreA And HeureXY(j).P >= GisCentreB Then
                        HeureXY(j).x1 = 0
                        HeureXY(j).y1 = HeureXY(j).y2 - HeureXY(j).x2 / Math.Tan(HeureXY(j).P)
                    End If
                    If HeureXY(j).P > GisCentreB And HeureXY(j).P <= GisCentreC Then
                        HeureXY(j).x2 = HeureXY(j).x1 + (yBy - HeureXY(j).y1) * Math.Tan(HeureXY(j).P)
                        HeureXY(j).y2 = yBy
                        HeureXY(j).x3 = HeureXY(j).x2
                        HeureXY(j).y3 = DssTB(1).y1 - 0.002
                    End If
                    If HeureXY(j).P >= GisCentreA And HeureXY(j).P <= GisCentreD Then
                        HeureXY(j).x1 = HeureXY(j).x2 - HeureXY(j).y2 * Math.Tan(HeureXY(j).P)
                        HeureXY(j).y1 = 0
                    End If
                    If HeureXY(j).P <= GisCentreA And HeureXY(j).P > GisCentreD Then
                        HeureXY(j).x2 = HeureXY(j).x1 + HeureXY(j).y1 * Math.Tan(JP_Pi - HeureXY(j).P)
                        HeureXY(j).y2 = 0
                        HeureXY(j).x3 = HeureXY(j).x2
                        HeureXY(j).y3 = HeureXY(j).y2
                    End If
                    If HeureXY(j).P > GisCentreC And HeureXY(j).P <= GisCentreD Then
                        If HeureXY(j).x2 < xCx Then
                            HeureXY(j).x2 = xCx
                            HeureXY(j).y2 = HeureXY(j).y1 + (xCx - HeureXY(j).x1) / Math.Tan(HeureXY(j).P)
                            HeureXY(j).x3 = HeureXY(j).x2 + 0.011
                            HeureXY(j).y3 = HeureXY(j).y2
                        End If
                    End If
                End If
            Next j
        End If
        ' Set regardless of which style branch ran.
        flagDéclinaisonFait = True
        '*******************************************************************************
    End Sub
End Class
