' Builds, for a south-facing dial, the drawing tables used afterwards. The hour table lgHr holds
' two time ranges separated by a row whose Heure is "********". From it the code fills hour-line
' segments in HeureXY, the seven curve traces A to G each split into a first and a second array
' (TA/TA2 through TG/TG2), and per-hour marker points in DcliXY. Every point is polar: a length
' taken from lgHr, or derived from St, times Sin and Cos of the row's angle P, so X = L·sin P and
' Y = L·cos P. Hour lines are computed and clipped to ySd first, then the curve arrays;
' filtreLimitesDesPointsbrutsCadran2plages is called next, and the extents it leaves size the
' markers. All inputs and outputs are shared form fields, and flagDéclinaisonFait is set once
' DcliXY is filled.
Option Strict Off
Option Explicit On
Partial Public Class frmParamCadran
	Inherits System.Windows.Forms.Form
	
#Region "Routines"
#Region "FiltreHeuresSolaires2PlagesSUD"
	''' <summary>
	''' Needs lgHr filled up to upLgHr with hours H, angles P in radians (they go straight to
	''' Math.Sin and Math.Cos) and curve lengths A to G. St, OmbreCoef, Latitude, JP_JUIN and ySd
	''' must already be set; results are written to form fields and nothing is returned.
	''' </summary>
	Private Sub FiltreHeuresSolaires2PlagesSUD()
        Dim k1, i, j As Integer
        ' TA1 to tf1 and g hold the seven lengths of the current row scaled by the shadow
        ' coefficient. Being locals outside the row test, they keep the previous row's values when
        ' OmbreCoef is none of 3, 4 or 5.
        Dim tH, TA1, tb1, tc1, td1, te1, tf1 As Single
        Dim c, c3 As Single
        Dim g As Single
        Dim cx1, cx2, cx3 As Single
		' R1 is the inner radius where hour lines start, St/6; St = 60 gives lines starting 10
		' units from the origin.
		Dim R1 As Double = St / 6.0#
		Dim YmaxT, YminT As Double
		' Room for 17 whole hours (indices 0 to 16), trimmed to the real count after the loop.
		' ReDim without Preserve also resets every LMax to 0, which the default-length test
		' further down relies on.
		upHeureXY = 16 'on dimensionne la table au max des entrées Solaires par rapport à 24 heures
        ReDim HeureXY(upHeureXY)
        'on charge le tableau XY entrées solaires avec les valeurs positives
        'Changement 01/01/2019
        i = 0
        ' Only whole hours become hour lines: c is the fractional part of H, so 9.0 is kept while
        ' 9.25 or 9.5 are skipped, and i counts only the kept rows.
        For j = 0 To upLgHr
            'Changement 01/01/2019
            If flag2PlagesHr Then
                ' With two ranges set, the row at upLgHr is never read.
                If j = upLgHr Then Exit For
            End If
            ' Advancing the loop variable steps over the separator row between the two ranges, so
            ' its values never enter HeureXY and the loop resumes two rows later.
            If lgHr(j).Heure = "********" Then j += 1
            tH = lgHr(j).H
            c = tH - Fix(lgHr(j).H)
            If c = 0 Then
                HeureXY(i).H = tH
                HeureXY(i).Heure = CStr(tH)
                HeureXY(i).P = lgHr(j).P
                'stockage des plus grands éléments des deux grandeurs L et Z avec recalcul en fonction des ombres coef.
                If OmbreCoef = 3 Then
                    ' Shadow coefficients 3, 4 and 5 scale all seven lengths by 0.75, 1 and 1.25;
                    ' A = 80 becomes 60, 80 or 100.
                    TA1 = lgHr(j).A * 0.75
                    tb1 = lgHr(j).B * 0.75
                    tc1 = lgHr(j).C * 0.75
                    td1 = lgHr(j).D * 0.75
                    te1 = lgHr(j).E * 0.75
                    tf1 = lgHr(j).F * 0.75
                    g = CSng(lgHr(j).G * 0.75)
                End If
                If OmbreCoef = 4 Then
                    TA1 = lgHr(j).A
                    tb1 = lgHr(j).B
                    tc1 = lgHr(j).C
                    td1 = lgHr(j).D
                    te1 = lgHr(j).E
                    tf1 = lgHr(j).F
                    g = CSng(lgHr(j).G)
                End If
                If OmbreCoef = 5 Then
                    TA1 = lgHr(j).A * 1.25
                    tb1 = lgHr(j).B * 1.25
                    tc1 = lgHr(j).C * 1.25
                    td1 = lgHr(j).D * 1.25
                    te1 = lgHr(j).E * 1.25
                    tf1 = lgHr(j).F * 1.25
                    g = CSng(lgHr(j).G * 1.25)
                End If
                ' c3 starts at g, so the first test cannot fire. Each later test compares the next
                ' length with c3, and once one exceeds it both c3 and LMax become PtocMax, so the
                ' remaining lengths are compared against PtocMax. With g = 10 and tf1 = 20, LMax
                ' becomes PtocMax; with g ≥ tf1 ≥ … ≥ TA1, all nonzero, no test fires and LMax
                ' stays 0.
                c3 = g
                If c3 < g Then c3 = lgHr(j).PtocMax : HeureXY(i).LMax = lgHr(j).PtocMax
                If c3 < tf1 Then c3 = lgHr(j).PtocMax : HeureXY(i).LMax = lgHr(j).PtocMax
                If c3 < te1 Then c3 = lgHr(j).PtocMax : HeureXY(i).LMax = lgHr(j).PtocMax
                If c3 < td1 Then c3 = lgHr(j).PtocMax : HeureXY(i).LMax = lgHr(j).PtocMax
                If c3 < tc1 Then c3 = lgHr(j).PtocMax : HeureXY(i).LMax = lgHr(j).PtocMax
                If c3 < tb1 Then c3 = lgHr(j).PtocMax : HeureXY(i).LMax = lgHr(j).PtocMax
                If c3 < TA1 Then c3 = lgHr(j).PtocMax : HeureXY(i).LMax = lgHr(j).PtocMax
                ' A zero length also forces PtocMax, so LMax leaves this block either at PtocMax
                ' or at its reset value 0.
                If g = 0 Then HeureXY(i).LMax = lgHr(j).PtocMax
                If tf1 = 0 Then HeureXY(i).LMax = lgHr(j).PtocMax
                If te1 = 0 Then HeureXY(i).LMax = lgHr(j).PtocMax
                If td1 = 0 Then HeureXY(i).LMax = lgHr(j).PtocMax
                If tc1 = 0 Then HeureXY(i).LMax = lgHr(j).PtocMax
                If tb1 = 0 Then HeureXY(i).LMax = lgHr(j).PtocMax
                If TA1 = 0 Then HeureXY(i).LMax = lgHr(j).PtocMax
                ' i advances only for whole hours, keeping HeureXY contiguous.
                i += 1
            End If
        Next j
		' Trims to the whole hours found; with none, upHeureXY is -1, ReDim Preserve gives an
		' empty array and the next loop does not run.
		upHeureXY = i - 1
		ReDim Preserve HeureXY(upHeureXY)
		'on va prendre chaque heure et on va calculer l'angle horaire PHI associé
		'pour tracer les styles horaires
		For j = 0 To upHeureXY
			' Angle is a form field reused as scratch by every loop below.
			Angle = HeureXY(j).P
			' x1,y1 is the inner end of the hour line at radius R1; P = 0 with R1 = 10 gives (0,
			' 10), straight along +Y.
			HeureXY(j).x1 = CSng(R1 * Math.Sin(Angle))
			HeureXY(j).y1 = CSng(R1 * Math.Cos(Angle))
			'Dimensionement des styles horaires en fonction du format de cadran
            If HeureXY(j).LMax = 0 Then
                If OmbreCoef = 3 Then HeureXY(j).LMax = CSng(St * 2.5)
                If OmbreCoef = 4 Then HeureXY(j).LMax = CSng(St * 3.0#)
                If OmbreCoef = 5 Then HeureXY(j).LMax = CSng(St * 4.0#)
            End If
			' x2,y2 is the outer end at LMax + R1 along the same angle.
			HeureXY(j).x2 = CSng((HeureXY(j).LMax + R1) * (Math.Sin(Angle)))
			HeureXY(j).y2 = CSng((HeureXY(j).LMax + R1) * (Math.Cos(Angle)))
			
			' x3,y3 lies past the outer end: X uses LMax + 1.4·R1 while Y keeps LMax + R1, so only
			' X is pushed outward.
			HeureXY(j).x3 = CSng((HeureXY(j).LMax + R1 * 1.4) * (Math.Sin(Angle)))
			HeureXY(j).y3 = CSng((HeureXY(j).LMax + R1) * (Math.Cos(Angle)))
		Next j
		
		'Recadrage des styles horaires au cadran
		If System.Math.Abs(Latitude) > System.Math.Abs(JP_JUIN * (Math.PI / 200)) Then
			For j = 0 To upHeureXY
				Angle = HeureXY(j).P
				' An outer end above ySd slides back along its own ray, with X scaled by ySd / y2:
				' (30, 120) with ySd = 100 becomes (25, 100). The point x3,y3 is then set straight
				' above it, 0.85·R1 higher.
				If HeureXY(j).y2 > ySd Then
					YmaxT = ySd
					YminT = HeureXY(j).y2
					HeureXY(j).y2 = ySd
					HeureXY(j).x2 = CSng(HeureXY(j).x2 * (YmaxT / YminT))
					HeureXY(j).x3 = HeureXY(j).x2
					HeureXY(j).y3 = HeureXY(j).y2 + CSng(R1 * 0.85)
				End If
			Next j
		End If
        ' Each of the seven blocks below handles one curve the same way. Points go into the first
        ' array until the separator is seen one row ahead, then into the second array.
        j = 0
        k1 = 0
        ' 1260 is a working upper bound; both arrays are trimmed after the loop.
        upTA = 1260
		upTA2 = 1260
		ReDim TA(upTA)
		ReDim TA2(upTA2)
		'Pour le cadran Sud, on va calculer le TA et le TB que l'on va afficher d'ailleurs, c'est l'avantage de n'avoir que deux 2
		'plages horaires et donc deux enveloppes
		For i = 0 To upLgHr - 1
			If k1 = 0 Then
				Angle = lgHr(i).P
                TA(j).X = CSng(lgHr(i).A * (Math.Sin(Angle)))
                TA(j).Y = CSng(lgHr(i).A * (Math.Cos(Angle)))
                ' j advances only for nonzero lengths, so a zero-length point is written and then
                ' overwritten by the next one, and rows with no curve length leave no entry.
                If lgHr(i).A <> 0 Then j += 1
                ' When the separator is seen ahead, k1 switches to the second range and i moves
                ' onto the separator row. The first array is trimmed, and the k1 = 2 block below
                ' then runs in this same pass for that row.
                If lgHr(i + 1).Heure = "********" Then
                    k1 = 2
                    i += 1
                    ' upTA = j keeps one slot past the last nonzero point. That slot holds (0, 0),
                    ' either never written or written from a zero length; three nonzero points
                    ' give TA(0 to 3).
                    upTA = j
                    ReDim Preserve TA(upTA)
                    j = 0
                End If
            End If
            If k1 = 2 Then
                Angle = lgHr(i).P
                TA2(j).X = CSng(lgHr(i).A * (Math.Sin(Angle)))
                TA2(j).Y = CSng(lgHr(i).A * (Math.Cos(Angle)))
                If lgHr(i).A <> 0 Then j += 1
            End If
		Next i
		' The second array is trimmed the same way and keeps the same trailing (0, 0) slot.
		upTA2 = j
		ReDim Preserve TA2(upTA2)
        j = 0
        k1 = 0
        ' Same two-range split for curve B into TB and TB2.
        upTB = 1260
        upTB2 = 1260
        ReDim TB(upTB)
        ReDim TB2(upTB2)
        For i = 0 To upLgHr - 1
            If k1 = 0 Then
                Angle = lgHr(i).P
                TB(j).X = CSng(lgHr(i).B * (Math.Sin(Angle)))
                TB(j).Y = CSng(lgHr(i).B * (Math.Cos(Angle)))
                If lgHr(i).B <> 0 Then j += 1
                If lgHr(i + 1).Heure = "********" Then
                    k1 = 2
                    i += 1
                    upTB = j
                    ReDim Preserve TB(upTB)
                    j = 0
                End If
            End If
            If k1 = 2 Then
                Angle = lgHr(i).P
                TB2(j).X = CSng(lgHr(i).B * (Math.Sin(Angle)))
                TB2(j).Y = CSng(lgHr(i).B * (Math.Cos(Angle)))
                If lgHr(i).B <> 0 Then j += 1
            End If
        Next i
        upTB2 = j
        ReDim Preserve TB2(upTB2)
        j = 0
        k1 = 0
        ' Same split for curve C into TC and TC2.
        upTC = 1260
        upTC2 = 1260
        ReDim TC(upTC)
        ReDim TC2(upTC2)
        For i = 0 To upLgHr - 1
            If k1 = 0 Then
                Angle = lgHr(i).P
                TC(j).X = CSng(lgHr(i).C * (Math.Sin(Angle)))
                TC(j).Y = CSng(lgHr(i).C * (Math.Cos(Angle)))
                If lgHr(i).C <> 0 Then j += 1
                If lgHr(i + 1).Heure = "********" Then
                    k1 = 2
                    i += 1
                    upTC = j
                    ReDim Preserve TC(upTC)
                    j = 0
                End If
            End If
            If k1 = 2 Then
                Angle = lgHr(i).P
                TC2(j).X = CSng(lgHr(i).C * (Math.Sin(Angle)))
                TC2(j).Y = CSng(lgHr(i).C * (Math.Cos(Angle)))
                If lgHr(i).C <> 0 Then j += 1
            End If
        Next i
        upTC2 = j
        ReDim Preserve TC2(upTC2)
        j = 0
        k1 = 0
        ' Same split for curve D into TD and TD2.
        upTD = 1260
        upTD2 = 1260
        ReDim TD(upTD)
        ReDim TD2(upTD2)
        For i = 0 To upLgHr - 1
            If k1 = 0 Then
                Angle = lgHr(i).P
                TD(j).X = CSng(lgHr(i).D * (Math.Sin(Angle)))
                TD(j).Y = CSng(lgHr(i).D * (Math.Cos(Angle)))
                If lgHr(i).D <> 0 Then j += 1
                If lgHr(i + 1).Heure = "********" Then
                    k1 = 2
                    i += 1
                    upTD = j
                    ReDim Preserve TD(upTD)
                    j = 0
                End If
            End If
            If k1 = 2 Then
                Angle = lgHr(i).P
                TD2(j).X = CSng(lgHr(i).D * (Math.Sin(Angle)))
                TD2(j).Y = CSng(lgHr(i).D * (Math.Cos(Angle)))
                If lgHr(i).D <> 0 Then j += 1
            End If
        Next i
        upTD2 = j
        ReDim Preserve TD2(upTD2)
        j = 0
        k1 = 0
        ' Same split for curve E into TE and TE2.
        upTE = 1260
        upTE2 = 1260
        ReDim TE(upTE)
        ReDim TE2(upTE2)
        For i = 0 To upLgHr - 1
            If k1 = 0 Then
                Angle = lgHr(i).P
                TE(j).X = CSng(lgHr(i).E * (Math.Sin(Angle)))
                TE(j).Y = CSng(lgHr(i).E * (Math.Cos(Angle)))
                If lgHr(i).E <> 0 Then j += 1
                If lgHr(i + 1).Heure = "********" Then
                    k1 = 2
                    i += 1
                    upTE = j
                    ReDim Preserve TE(upTE)
                    j = 0
                End If
            End If
            If k1 = 2 Then
                Angle = lgHr(i).P
                TE2(j).X = CSng(lgHr(i).E * (Math.Sin(Angle)))
                TE2(j).Y = CSng(lgHr(i).E * (Math.Cos(Angle)))
                If lgHr(i).E <> 0 Then j += 1
            End If
        Next i
        upTE2 = j
        ReDim Preserve TE2(upTE2)
        j = 0
        k1 = 0
        ' Same split for curve F into TF and TF2.
        upTF = 1260
        upTF2 = 1260
        ReDim TF(upTF)
        ReDim TF2(upTF2)
        For i = 0 To upLgHr - 1
            If k1 = 0 Then
                Angle = lgHr(i).P
                TF(j).X = CSng(lgHr(i).F * (Math.Sin(Angle)))
                TF(j).Y = CSng(lgHr(i).F * (Math.Cos(Angle)))
                If lgHr(i).F <> 0 Then j += 1
                If lgHr(i + 1).Heure = "********" Then
                    k1 = 2
                    i += 1
                    upTF = j
                    ReDim Preserve TF(upTF)
                    j = 0
                End If
            End If
            If k1 = 2 Then
                Angle = lgHr(i).P
                TF2(j).X = CSng(lgHr(i).F * (Math.Sin(Angle)))
                TF2(j).Y = CSng(lgHr(i).F * (Math.Cos(Angle)))
                If lgHr(i).F <> 0 Then j += 1
            End If
        Next i
        upTF2 = j
        ReDim Preserve TF2(upTF2)
        j = 0
        k1 = 0
        ' Same split for curve G into TG and TG2.
        upTG = 1260
        upTG2 = 1260
        ReDim TG(upTG)
        ReDim TG2(upTG2)
        For i = 0 To upLgHr - 1
            If k1 = 0 Then
                Angle = lgHr(i).P
                TG(j).X = CSng(lgHr(i).G * (Math.Sin(Angle)))
                TG(j).Y = CSng(lgHr(i).G * (Math.Cos(Angle)))
                If lgHr(i).G <> 0 Then j += 1
                If lgHr(i + 1).Heure = "********" Then
                    k1 = 2
                    i += 1
                    upTG = j
                    ReDim Preserve TG(upTG)
                    j = 0
                End If
            End If
            If k1 = 2 Then
                Angle = lgHr(i).P
                TG2(j).X = CSng(lgHr(i).G * (Math.Sin(Angle)))
                TG2(j).Y = CSng(lgHr(i).G * (Math.Cos(Angle)))
                If lgHr(i).G <> 0 Then j += 1
            End If
        Next i
        upTG2 = j
        ReDim Preserve TG2(upTG2)


        '19/07/2021 Calcul des Xmin etc
        filtreLimitesDesPointsbrutsCadran2plages()
        ' The extents in xXmin, yYmin, xXmax and yYmax are read right after the call above and
        ' become the dial bounds.
        XcadMin = xXmin
        YcadMin = yYmin
        XcadMax = xXmax
        YcadMax = yYmax
        ' LCad and HCad are the dial's width and height in drawing units.
        LCad = XcadMax - XcadMin
        HCad = YcadMax - YcadMin
        ' uBaCx is the mean of width and height divided by 1000, and the three marker sizes are 2,
        ' 3.3 and 4.6 times it. LCad = 800 and HCad = 1200 give uBaCx = 1 and sizes 2, 3.3 and
        ' 4.6.
        uBaCx = CSng(((LCad + HCad) / 2) / 1000)
        cx1 = CSng(uBaCx * 2)
        cx2 = CSng(uBaCx * 3.3)
        cx3 = CSng(uBaCx * 4.6)
        upDcliXY = upLgHr
        ' One row per lgHr row. Column 0 holds the hour, column 1 the marker size R and code Ro,
        ' and columns 2 to 8 the points of curves A to G. A fresh ReDim leaves every slot at zero,
        ' including the separator's row.
        ReDim DcliXY(upDcliXY, 9)
        'Calcul des déclinaisons à H(heure), la boucle se fait par table trihoraire
        'on balaie toutes les heures de TU, pour une lecture du tableau Décli plus simple
        For k1 = 0 To upLgHr
            'Changement 01/01/2019
            If flag2PlagesHr Then
                ' As in the first loop, with two ranges set the row at upLgHr is never read.
                If k1 = upLgHr Then Exit For
            End If
            ' The separator row is stepped over, so its DcliXY row keeps its zeros.
            If lgHr(k1).Heure = "********" Then k1 += 1
            DcliXY(k1, 0).H = lgHr(k1).H
            tH = DcliXY(k1, 0).H
            Angle = lgHr(k1).P
            ' c is the fractional part of the hour and selects the marker size below.
            c = tH - Fix(lgHr(k1).H)
            'Calcul des déclinaisons par Heure en X, Y avec des Rayons différents selon Hred,HPt5,H25 ou 0 (INTEGER)
            If c = 0 Then
                ' Whole hours, which HeureXY already covers, get a fully zeroed row.
                DcliXY(k1, 1).R = 0
                DcliXY(k1, 1).Ro = 0
                DcliXY(k1, 2).X = 0
                DcliXY(k1, 2).Y = 0
                DcliXY(k1, 2).Xo = 0
                DcliXY(k1, 2).Yo = 0
                DcliXY(k1, 3).X = 0
                DcliXY(k1, 3).Y = 0
                DcliXY(k1, 3).Xo = 0
                DcliXY(k1, 3).Yo = 0
                DcliXY(k1, 4).X = 0
                DcliXY(k1, 4).Y = 0
                DcliXY(k1, 4).Xo = 0
                DcliXY(k1, 4).Yo = 0
                DcliXY(k1, 5).X = 0
                DcliXY(k1, 5).Y = 0
                DcliXY(k1, 5).Xo = 0
                DcliXY(k1, 5).Yo = 0
                DcliXY(k1, 6).X = 0
                DcliXY(k1, 6).Y = 0
                DcliXY(k1, 6).Xo = 0
                DcliXY(k1, 6).Yo = 0
                DcliXY(k1, 7).X = 0
                DcliXY(k1, 7).Y = 0
                DcliXY(k1, 7).Xo = 0
                DcliXY(k1, 7).Yo = 0
                DcliXY(k1, 8).X = 0
                DcliXY(k1, 8).Y = 0
                DcliXY(k1, 8).Xo = 0
                DcliXY(k1, 8).Yo = 0
            End If
            ' Any fractional hour first gets the small size cx1 with code 8. Xo,Yo is the curve
            ' point itself, and X,Y is that point shifted by -cx1/2 in X and +cx1/2 in Y.
            If c <> 0 Then
                DcliXY(k1, 1).R = cx1
                DcliXY(k1, 1).Ro = 8
                DcliXY(k1, 2).X = CSng((lgHr(k1).A * (Math.Sin(Angle))) - (cx1 / 2))
                DcliXY(k1, 2).Y = CSng((lgHr(k1).A * (Math.Cos(Angle))) + (cx1 / 2))
                DcliXY(k1, 2).Xo = CSng((lgHr(k1).A * (Math.Sin(Angle))))
                DcliXY(k1, 2).Yo = CSng((lgHr(k1).A * (Math.Cos(Angle))))
                DcliXY(k1, 3).X = CSng((lgHr(k1).B * (Math.Sin(Angle))) - (cx1 / 2))
                DcliXY(k1, 3).Y = CSng((lgHr(k1).B * (Math.Cos(Angle))) + (cx1 / 2))
                DcliXY(k1, 3).Xo = CSng((lgHr(k1).B * (Math.Sin(Angle))))
                DcliXY(k1, 3).Yo = CSng((lgHr(k1).B * (Math.Cos(Angle))))
                DcliXY(k1, 4).X = CSng((lgHr(k1).C * (Math.Sin(Angle))) - (cx1 / 2))
                DcliXY(k1, 4).Y = CSng((lgHr(k1).C * (Math.Cos(Angle))) + (cx1 / 2))
                DcliXY(k1, 4).Xo = CSng((lgHr(k1).C * (Math.Sin(Angle))))
                DcliXY(k1, 4).Yo = CSng((lgHr(k1).C * (Math.Cos(Angle))))
                DcliXY(k1, 5).X = CSng((lgHr(k1).D * (Math.Sin(Angle))) - (cx1 / 2))
                DcliXY(k1, 5).Y = CSng((lgHr(k1).D * (Math.Cos(Angle))) + (cx1 / 2))
                DcliXY(k1, 5).Xo = CSng((lgHr(k1).D * (Math.Sin(Angle))))
                DcliXY(k1, 5).Yo = CSng((lgHr(k1).D * (Math.Cos(Angle))))
                DcliXY(k1, 6).X = CSng((lgHr(k1).E * (Math.Sin(Angle))) - (cx1 / 2))
                DcliXY(k1, 6).Y = CSng((lgHr(k1).E * (Math.Cos(Angle))) + (cx1 / 2))
                DcliXY(k1, 6).Xo = CSng((lgHr(k1).E * (Math.Sin(Angle))))
                DcliXY(k1, 6).Yo = CSng((lgHr(k1).E * (Math.Cos(Angle))))
                DcliXY(k1, 7).X = CSng((lgHr(k1).F * (Math.Sin(Angle))) - (cx1 / 2))
                DcliXY(k1, 7).Y = CSng((lgHr(k1).F * (Math.Cos(Angle))) + (cx1 / 2))
                DcliXY(k1, 7).Xo = CSng((lgHr(k1).F * (Math.Sin(Angle))))
                DcliXY(k1, 7).Yo = CSng((lgHr(k1).F * (Math.Cos(Angle))))
                DcliXY(k1, 8).X = CSng((lgHr(k1).G * (Math.Sin(Angle))) - (cx1 / 2))
                DcliXY(k1, 8).Y = CSng((lgHr(k1).G * (Math.Cos(Angle))) + (cx1 / 2))
                DcliXY(k1, 8).Xo = CSng((lgHr(k1).G * (Math.Sin(Angle))))
                DcliXY(k1, 8).Yo = CSng((lgHr(k1).G * (Math.Cos(Angle))))
            End If
            ' Quarter hours override with cx2 and code 12, so 10.25 and 10.75 get cx2. A fraction
            ' other than 0.25, 0.5 or 0.75 keeps cx1. The exact Single comparisons hold because
            ' these fractions are exact in binary.
            If c = 0.25 Or c = 0.75 Then
                DcliXY(k1, 1).R = cx2
                DcliXY(k1, 1).Ro = 12
                DcliXY(k1, 2).X = CSng((lgHr(k1).A * (Math.Sin(Angle))) - (cx2 / 2))
                DcliXY(k1, 2).Y = CSng((lgHr(k1).A * (Math.Cos(Angle))) + (cx2 / 2))
                DcliXY(k1, 2).Xo = CSng((lgHr(k1).A * (Math.Sin(Angle))))
                DcliXY(k1, 2).Yo = CSng((lgHr(k1).A * (Math.Cos(Angle))))
                DcliXY(k1, 3).X = CSng((lgHr(k1).B * (Math.Sin(Angle))) - (cx2 / 2))
                DcliXY(k1, 3).Y = CSng((lgHr(k1).B * (Math.Cos(Angle))) + (cx2 / 2))
                DcliXY(k1, 3).Xo = CSng((lgHr(k1).B * (Math.Sin(Angle))))
                DcliXY(k1, 3).Yo = CSng((lgHr(k1).B * (Math.Cos(Angle))))
                DcliXY(k1, 4).X = CSng((lgHr(k1).C * (Math.Sin(Angle))) - (cx2 / 2))
                DcliXY(k1, 4).Y = CSng((lgHr(k1).C * (Math.Cos(Angle))) + (cx2 / 2))
                DcliXY(k1, 4).Xo = CSng((lgHr(k1).C * (Math.Sin(Angle))))
                DcliXY(k1, 4).Yo = CSng((lgHr(k1).C * (Math.Cos(Angle))))
                DcliXY(k1, 5).X = CSng((lgHr(k1).D * (Math.Sin(Angle))) - (cx2 / 2))
                DcliXY(k1, 5).Y = CSng((lgHr(k1).D * (Math.Cos(Angle))) + (cx2 / 2))
                DcliXY(k1, 5).Xo = CSng((lgHr(k1).D * (Math.Sin(Angle))))
                DcliXY(k1, 5).Yo = CSng((lgHr(k1).D * (Math.Cos(Angle))))
                DcliXY(k1, 6).X = CSng((lgHr(k1).E * (Math.Sin(Angle))) - (cx2 / 2))
                DcliXY(k1, 6).Y = CSng((lgHr(k1).E * (Math.Cos(Angle))) + (cx2 / 2))
                DcliXY(k1, 6).Xo = CSng((lgHr(k1).E * (Math.Sin(Angle))))
                DcliXY(k1, 6).Yo = CSng((lgHr(k1).E * (Math.Cos(Angle))))
                DcliXY(k1, 7).X = CSng((lgHr(k1).F * (Math.Sin(Angle))) - (cx2 / 2))
                DcliXY(k1, 7).Y = CSng((lgHr(k1).F * (Math.Cos(Angle))) + (cx2 / 2))
                DcliXY(k1, 7).Xo = CSng((lgHr(k1).F * (Math.Sin(Angle))))
                DcliXY(k1, 7).Yo = CSng((lgHr(k1).F * (Math.Cos(Angle))))
                DcliXY(k1, 8).X = CSng((lgHr(k1).G * (Math.Sin(Angle))) - (cx2 / 2))
                DcliXY(k1, 8).Y = CSng((lgHr(k1).G * (Math.Cos(Angle))) + (cx2 / 2))
                DcliXY(k1, 8).Xo = CSng((lgHr(k1).G * (Math.Sin(Angle))))
                DcliXY(k1, 8).Yo = CSng((lgHr(k1).G * (Math.Cos(Angle))))
            End If
            ' Half hours override with the largest size, cx3 and code 16; 10.5 lands here.
            If c = 0.5 Then
                DcliXY(k1, 1).R = cx3
                DcliXY(k1, 1).Ro = 16
                DcliXY(k1, 2).X = CSng((lgHr(k1).A * (Math.Sin(Angle))) - (cx3 / 2))
                DcliXY(k1, 2).Y = CSng((lgHr(k1).A * (Math.Cos(Angle))) + (cx3 / 2))
                DcliXY(k1, 2).Xo = CSng((lgHr(k1).A * (Math.Sin(Angle))))
                DcliXY(k1, 2).Yo = CSng((lgHr(k1).A * (Math.Cos(Angle))))
                DcliXY(k1, 3).X = CSng((lgHr(k1).B * (Math.Sin(Angle))) - (cx3 / 2))
                DcliXY(k1, 3).Y = CSng((lgHr(k1).B * (Math.Cos(Angle))) + (cx3 / 2))
                DcliXY(k1, 3).Xo = CSng((lgHr(k1).B * (Math.Sin(Angle))))
                DcliXY(k1, 3).Yo = CSng((lgHr(k1).B * (Math.Cos(Angle))))
                DcliXY(k1, 4).X = CSng((lgHr(k1).C * (Math.Sin(Angle))) - (cx3 / 2))
                DcliXY(k1, 4).Y = CSng((lgHr(k1).C * (Math.Cos(Angle))) + (cx3 / 2))
                DcliXY(k1, 4).Xo = CSng((lgHr(k1).C * (Math.Sin(Angle))))
                DcliXY(k1, 4).Yo = CSng((lgHr(k1).C * (Math.Cos(Angle))))
                DcliXY(k1, 5).X = CSng((lgHr(k1).D * (Math.Sin(Angle))) - (cx3 / 2))
                DcliXY(k1, 5).Y = CSng((lgHr(k1).D * (Math.Cos(Angle))) + (cx3 / 2))
                DcliXY(k1, 5).Xo = CSng((lgHr(k1).D * (Math.Sin(Angle))))
                DcliXY(k1, 5).Yo = CSng((lgHr(k1).D * (Math.Cos(Angle))))
                DcliXY(k1, 6).X = CSng((lgHr(k1).E * (Math.Sin(Angle))) - (cx3 / 2))
                DcliXY(k1, 6).Y = CSng((lgHr(k1).E * (Math.Cos(Angle))) + (cx3 / 2))
                DcliXY(k1, 6).Xo = CSng((lgHr(k1).E * (Math.Sin(Angle))))
                DcliXY(k1, 6).Yo = CSng((lgHr(k1).E * (Math.Cos(Angle))))
                DcliXY(k1, 7).X = CSng((lgHr(k1).F * (Math.Sin(Angle))) - (cx3 / 2))
                DcliXY(k1, 7).Y = CSng((lgHr(k1).F * (Math.Cos(Angle))) + (cx3 / 2))
                DcliXY(k1, 7).Xo = CSng((lgHr(k1).F * (Math.Sin(Angle))))
                DcliXY(k1, 7).Yo = CSng((lgHr(k1).F * (Math.Cos(Angle))))
                DcliXY(k1, 8).X = CSng((lgHr(k1).G * (Math.Sin(Angle))) - (cx3 / 2))
                DcliXY(k1, 8).Y = CSng((lgHr(k1).G * (Math.Cos(Angle))) + (cx3 / 2))
                DcliXY(k1, 8).Xo = CSng((lgHr(k1).G * (Math.Sin(Angle))))
                DcliXY(k1, 8).Yo = CSng((lgHr(k1).G * (Math.Cos(Angle))))
            End If
            ' A curve whose length is zero at this hour has its whole slot zeroed, including that
            ' column's own R and Ro, so it carries no point. The same rule follows for B to G.
            If lgHr(k1).A = 0 Then
                DcliXY(k1, 2).X = 0
                DcliXY(k1, 2).Y = 0
                DcliXY(k1, 2).R = 0
                DcliXY(k1, 2).Ro = 0
                DcliXY(k1, 2).Xo = 0
                DcliXY(k1, 2).Yo = 0
            End If
            If lgHr(k1).B = 0 Then
                DcliXY(k1, 3).X = 0
                DcliXY(k1, 3).Y = 0
                DcliXY(k1, 3).R = 0
                DcliXY(k1, 3).Ro = 0
                DcliXY(k1, 3).Xo = 0
                DcliXY(k1, 3).Yo = 0
            End If
            If lgHr(k1).C = 0 Then
                DcliXY(k1, 4).X = 0
                DcliXY(k1, 4).Y = 0
                DcliXY(k1, 4).R = 0
                DcliXY(k1, 4).Ro = 0
                DcliXY(k1, 4).Xo = 0
                DcliXY(k1, 4).Yo = 0
            End If
            If lgHr(k1).D = 0 Then
                DcliXY(k1, 5).X = 0
                DcliXY(k1, 5).Y = 0
                DcliXY(k1, 5).R = 0
                DcliXY(k1, 5).Ro = 0
                DcliXY(k1, 5).Xo = 0
                DcliXY(k1, 5).Yo = 0
            End If
            If lgHr(k1).E = 0 Then
                DcliXY(k1, 6).X = 0
                DcliXY(k1, 6).Y = 0
                DcliXY(k1, 6).R = 0
                DcliXY(k1, 6).Ro = 0
                DcliXY(k1, 6).Xo = 0
                DcliXY(k1, 6).Yo = 0
            End If
            If lgHr(k1).F = 0 Then
                DcliXY(k1, 7).X = 0
                DcliXY(k1, 7).Y = 0
                DcliXY(k1, 7).R = 0
                DcliXY(k1, 7).Ro = 0
                DcliXY(k1, 7).Xo = 0
                DcliXY(k1, 7).Yo = 0
            End If
            If lgHr(k1).G = 0 Then
                DcliXY(k1, 8).X = 0
                DcliXY(k1, 8).Y = 0
                DcliXY(k1, 8).R = 0
                DcliXY(k1, 8).Ro = 0
                DcliXY(k1, 8).Xo = 0
                DcliXY(k1, 8).Yo = 0
            End If
        Next k1
		' Set only after every DcliXY row has been written, marking the declination table as
		' built.
		flagDéclinaisonFait = True
	End Sub
#End Region 
#End Region 
	
End Class
