' Turns the per-column hour-line points in DrHor into the final endpoints (x1,y1 start, x2,y2 end)
' and label anchors (x3,y3) of the fourteen hour lines stored in HeureXY. A first pass takes, for
' each row of DrHor, the first and last columns with a nonzero hour as the two ends, and records
' in LMax which ends were empty. Later passes, chosen by the style option buttons, use LMax and
' the line angle p to move the missing ends onto the boundaries yBy, YSdC, xDx, x=0 or y=0. The
' GisCentreA to GisCentreD limits decide which boundary applies. The routine reads DrHor, the
' centre XcentreINAC/YcentreINAC and the table sizes, so these must be set before it runs; it ends
' by raising flagDéclinaisonFait.
Imports System.Math
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    Private Sub NORDESTFiltreLimitesDroitesHORAIRES()
        'calcul de la position des extrémités des droites horaires
        'filtre les droites
        'utilise ces variables publiques : ReDim puis réaffectation
        'upHeureXY, HeureXY(iEmplTb) (Type Hsol) avec la position des extrémités des droites horaires
        'en haut DrHor(iSrefY,j) as Point (type iPoint) =struct iPoint avec .x .y .p .h) (avant filtre)
        Dim i As Integer
        Dim j As Integer
        Dim FacteurTronc As Double
        Dim longueur As Double
        ' longueur is 1% of the mean of table width and height, for example 20 and 30 give 0.25;
        ' label offsets below are 1.8, 2 or 2.3 times this unit.
        longueur = 0.01 * ((LargeurTable + HauteurTable) / 2)

        ' ReDim without Preserve resets every entry to its default, so LMax starts at 0 in each of
        ' the 14 rows, which the LMax coding below relies on.
        upHeureXY = 13
        ReDim HeureXY(upHeureXY)
        ' The column 7 point moves along its ray from the centre: the expression reduces to centre
        ' + (x - centre) × FacteurTronc, so x=5, XcentreINAC=1 and factor 0.5 give 3. This runs
        ' before the end search, so the moved point becomes x2 when column 7 holds an hour.
        If optStyleTronqué.Checked = True Or optStyleMaxi.Checked = True Then
            FacteurTronc = CSu / StyleDroitinac
            For j = 0 To upHeureXY
                DrHor(j, 7).x = DrHor(j, 7).x + (DrHor(j, 7).x - XcentreINAC) * FacteurTronc - (DrHor(j, 7).x - XcentreINAC)
                DrHor(j, 7).y = DrHor(j, 7).y + (DrHor(j, 7).y - YcentreINAC) * FacteurTronc - (DrHor(j, 7).y - YcentreINAC)
            Next j
        End If
        ' LMax ends as 0 when both column 1 and column 7 are filled, 1 when only the start is
        ' empty, 2 when only column 7 is empty, and 3 when both are empty. Example: hours in
        ' columns 3 to 6 give LMax 1 here, then 3 at i=7, and x2 comes from column 6.
        For j = 0 To upHeureXY
            For i = 1 To 7
                ' Each empty column met before the first filled one sets 1. A row with no hour at
                ' all keeps LMax 1, then becomes 3, and its coordinates stay zero.
                If DrHor(j, i).h = 0 Then HeureXY(j).LMax = 1
                If DrHor(j, i).h <> 0 Then
                    HeureXY(j).Heure = DrHor(j, i).h
                    HeureXY(j).p = DrHor(j, i).p
                    HeureXY(j).x1 = DrHor(j, i).x
                    HeureXY(j).y1 = DrHor(j, i).y
                    HeureXY(j).x3 = DrHor(j, i).x + longueur * 1.8 * Math.Sin(HeureXY(j).p)
                    HeureXY(j).y3 = DrHor(j, i).y + longueur * 1.8
                    Exit For
                End If
            Next i
            For i = 7 To 1 Step -1
                ' The first empty column met from the end upgrades 0 to 2 or 1 to 3; later empty
                ' columns match neither test.
                If DrHor(j, i).h = 0 And HeureXY(j).LMax = 0 Then HeureXY(j).LMax = 2
                If DrHor(j, i).h = 0 And HeureXY(j).LMax = 1 Then HeureXY(j).LMax = 3
                If DrHor(j, i).h <> 0 Then
                    HeureXY(j).Heure = DrHor(j, i).h
                    HeureXY(j).p = DrHor(j, i).p
                    HeureXY(j).x2 = DrHor(j, i).x
                    HeureXY(j).y2 = DrHor(j, i).y
                    ' i<7 means column 7 was empty, so LMax is 2 here. With the centre below y=0,
                    ' the end is pushed to y=0 along the line, where x moves tan(p) per unit of y:
                    ' x1=2, y1=3, p=π/4 gives x2=-1.
                    If i < 7 And HeureXY(j).LMax <> 3 Then
                        If YcentreINAC < 0 Then
                            HeureXY(j).x2 = HeureXY(j).x1 + (-HeureXY(j).y1) * Math.Tan(HeureXY(j).p)
                            HeureXY(j).y2 = 0
                        End If
                    End If
                    Exit For
                End If
            Next i
        Next j


        If optStyleDroit.Checked = True Or optStyleTronqué.Checked = True Then
            For j = 0 To upHeureXY
                ' Only rows whose start was empty get a new start here; the sector that p falls in
                ' decides which edge the start is moved to.
                If HeureXY(j).LMax = 1 Or HeureXY(j).LMax = 3 Then
                    If HeureXY(j).p > GisCentreB And HeureXY(j).p <= GisCentreC + Math.PI / 8 Then 'DovX1>Dx1 et S>SO
                        ' The line is followed from the end point up to y=YSdC: x2=3, y2=2,
                        ' YSdC=5, p=π/4 give x1=6.
                        HeureXY(j).x1 = HeureXY(j).x2 + (YSdC - HeureXY(j).y2) * Math.Tan(HeureXY(j).p)
                        HeureXY(j).y1 = YSdC
                        HeureXY(j).x3 = HeureXY(j).x1
                        HeureXY(j).y3 = YSdC + longueur * 2.3
                        ' A start left of x=0 is moved onto x=xDx instead, with y changing by
                        ' tan(π/2-p) per unit of x. The label is then placed beside it at the
                        ' DssTB(2) edge.
                        If HeureXY(j).x1 < 0 Then
                            HeureXY(j).x1 = xDx
                            HeureXY(j).y1 = HeureXY(j).y2 + (xDx - HeureXY(j).x2) * Math.Tan(PI / 2 - HeureXY(j).p)
                            HeureXY(j).x3 = DssTB(2).x1 - 0.011
                            HeureXY(j).y3 = HeureXY(j).y1
                        End If
                        ' Downgrading to 2 lets the LMax=2 block further down in the same pass
                        ' also clip the end.
                        If HeureXY(j).LMax = 3 Then HeureXY(j).LMax = 2
                    End If
                    If HeureXY(j).p > GisCentreC + Math.PI / 8 And HeureXY(j).p <= GisCentreD Then
                        HeureXY(j).x1 = xDx
                        HeureXY(j).y1 = HeureXY(j).y2 + (xDx - HeureXY(j).x2) * Math.Tan(PI / 2 - HeureXY(j).p)
                        HeureXY(j).x3 = DssTB(2).x1 - 0.011
                        HeureXY(j).y3 = HeureXY(j).y1
                        If HeureXY(j).LMax = 3 Then HeureXY(j).LMax = 2
                    End If
                    If HeureXY(j).p > GisCentreD And HeureXY(j).p <= GisCentreA Then
                        HeureXY(j).x1 = HeureXY(j).x2 - HeureXY(j).y2 * Math.Tan(HeureXY(j).p)
                        HeureXY(j).y1 = 0
                        HeureXY(j).x3 = HeureXY(j).x1
                        HeureXY(j).y3 = DssTB(3).y1 + longueur * 2
                    End If
                    ' This applies only when the latitude is below 0.000004848 in absolute value,
                    ' and the start is taken from the next row of DrHor.
                    If HeureXY(j).Heure = "6" Then
                        If Abs(Latitude) < 0.000004848 Then
                            HeureXY(j).x1 = DrHor(j + 1, 1).x
                            HeureXY(j).y1 = YSdC
                            HeureXY(j).y2 = YSdC        'cas spécial équinoxe
                            HeureXY(j).x3 = HeureXY(j).x1
                            HeureXY(j).y3 = YSdC + longueur * 2.3
                        End If
                    End If
                End If
                If HeureXY(j).LMax = 3 Then
                    If HeureXY(j).p > GisCentreC And HeureXY(j).p <= GisCentreD Then
                        HeureXY(j).x1 = xDx
                        HeureXY(j).y1 = HeureXY(j).y2 + (xDx - HeureXY(j).x2) * Math.Tan(PI / 2 - HeureXY(j).p)
                        HeureXY(j).x3 = DssTB(2).x1 - 0.011
                        HeureXY(j).y3 = HeureXY(j).y1
                    End If
                    ' For rows still at 3, an end lying right of x=0 is cut at x=0 using the same
                    ' cotangent slope.
                    If HeureXY(j).x1 > 0 Then
                        HeureXY(j).x2 = 0
                        HeureXY(j).y2 = HeureXY(j).y1 - HeureXY(j).x1 * Math.Tan(PI / 2 - HeureXY(j).p)
                    End If
                End If
                If HeureXY(j).LMax = 2 Then
                    If HeureXY(j).x1 < xDx Then
                        HeureXY(j).x2 = 0
                        HeureXY(j).y2 = HeureXY(j).y1 - HeureXY(j).x1 * Math.Tan(PI / 2 - HeureXY(j).p)
                    End If
                    ' In the D-to-A sector, an end still above y=0 is brought down to y=0 along
                    ' the line.
                    If HeureXY(j).p < GisCentreD And HeureXY(j).p >= GisCentreA Then
                        If HeureXY(j).y2 > 0 Then
                            HeureXY(j).x2 = HeureXY(j).x1 - HeureXY(j).y1 * Math.Tan(HeureXY(j).p)
                            HeureXY(j).y2 = 0
                        End If
                    End If
                End If
            Next j
        End If

        ' The maximal style rescales about the centre with CNo instead of the CSu factor used for
        ' column 7 above.
        If optStyleMaxi.Checked = True Then
            FacteurTronc = CNo / StyleDroitinac
            For j = 0 To upHeureXY
                If HeureXY(j).LMax = 0 Or HeureXY(j).LMax = 2 Then
                    ' The start is replaced by the column 1 point rescaled like column 7, and its
                    ' label is offset again.
                    If HeureXY(j).y2 >= 0 And HeureXY(j).y1 <> yBy Then
                        HeureXY(j).x1 = DrHor(j, 1).x + (DrHor(j, 1).x - XcentreINAC) * FacteurTronc - (DrHor(j, 1).x - XcentreINAC)
                        HeureXY(j).y1 = DrHor(j, 1).y + (DrHor(j, 1).y - YcentreINAC) * FacteurTronc - (DrHor(j, 1).y - YcentreINAC)
                        HeureXY(j).x3 = HeureXY(j).x1 + longueur * 1.8 * Math.Sin(HeureXY(j).p)
                        HeureXY(j).y3 = HeureXY(j).y1 + longueur * 1.8
                    End If
                    If HeureXY(j).x2 = 0 And HeureXY(j).y2 < 0 Then
                        HeureXY(j).x1 = DrHor(j, 1).x + (DrHor(j, 1).x - XcentreINAC) * FacteurTronc - (DrHor(j, 1).x - XcentreINAC)
                        HeureXY(j).y1 = DrHor(j, 1).y + (DrHor(j, 1).y - YcentreINAC) * FacteurTronc - (DrHor(j, 1).y - YcentreINAC)
                        HeureXY(j).x3 = HeureXY(j).x1 + longueur * 1.8 * Math.Sin(HeureXY(j).p)
                        HeureXY(j).y3 = HeureXY(j).y1 + longueur * 1.8
                    End If
                    ' Hour 6 lines whose start or end lies at or below 0 are restarted on y=yBy,
                    ' with the label just inside the DssTB(1) edge.
                    If HeureXY(j).Heure = "6" And HeureXY(j).y1 <= 0 Then
                        HeureXY(j).x1 = HeureXY(j).x2 + (yBy - HeureXY(j).y2) * Math.Tan(HeureXY(j).p)
                        HeureXY(j).y1 = yBy
                        HeureXY(j).x3 = HeureXY(j).x1
                        HeureXY(j).y3 = DssTB(1).y1 - 0.002
                    End If
                    If HeureXY(j).Heure = "6" And HeureXY(j).x2 <= 0 Then
                        HeureXY(j).x1 = HeureXY(j).x2 + (yBy - HeureXY(j).y2) * Math.Tan(HeureXY(j).p)
                        HeureXY(j).y1 = yBy
                        HeureXY(j).x3 = HeureXY(j).x1
                        HeureXY(j).y3 = DssTB(1).y1 - 0.002
                    End If
                    ' Any end left below y=0 is pulled back to y=0 from the start.
                    If HeureXY(j).y2 < 0 Then
                        HeureXY(j).x2 = HeureXY(j).x1 - HeureXY(j).y1 * Math.Tan(HeureXY(j).p)
                        HeureXY(j).y2 = 0
                    End If
                End If
                ' Rows with only the start empty are sent to yBy, xDx or y=0 by the same sectors
                ' as in the straight style, but the first sector stops at C without the π/8
                ' margin.
                If HeureXY(j).LMax = 1 Then
                    If HeureXY(j).p > GisCentreB And HeureXY(j).p <= GisCentreC Then
                        HeureXY(j).x1 = HeureXY(j).x2 + (yBy - HeureXY(j).y2) * Math.Tan(HeureXY(j).p)
                        HeureXY(j).y1 = yBy
                        HeureXY(j).x3 = HeureXY(j).x1
                        HeureXY(j).y3 = DssTB(1).y1 - 0.002
                    End If
                    If HeureXY(j).p > GisCentreC And HeureXY(j).p <= GisCentreD Then
                        If HeureXY(j).x1 < xDx Then
                            HeureXY(j).x1 = xDx
                            HeureXY(j).y1 = HeureXY(j).y2 + (xDx - HeureXY(j).x2) * Math.Tan(PI / 2 - HeureXY(j).p)
                            HeureXY(j).x3 = DssTB(2).x1 - 0.011
                            HeureXY(j).y3 = HeureXY(j).y1
                        End If
                    End If
                    If HeureXY(j).p > GisCentreD And HeureXY(j).p <= GisCentreA Then
                        HeureXY(j).x1 = HeureXY(j).x2 - HeureXY(j).y2 * Math.Tan(HeureXY(j).p)
                        HeureXY(j).y1 = 0
                        HeureXY(j).x3 = HeureXY(j).x1
                        HeureXY(j).y3 = DssTB(3).y1 + longueur * 2
                    End If
                End If
                If HeureXY(j).LMax = 2 Then
                    ' This compares the end x2 with xDx, whereas the straight style block compares
                    ' the start x1.
                    If HeureXY(j).x2 < xDx Then
                        HeureXY(j).x2 = 0
                        HeureXY(j).y2 = HeureXY(j).y1 - HeureXY(j).x1 * Math.Tan(PI / 2 - HeureXY(j).p)
                    End If
                End If
                ' Unlike the straight style block, this block leaves LMax at 3, so the LMax=2 end
                ' clipping above does not run for these rows.
                If HeureXY(j).LMax = 3 Then 'cas des azimuths inverses
                    If HeureXY(j).p > GisCentreB And HeureXY(j).p <= GisCentreC + Math.PI / 8 Then 'DovX1>Dx1 et S>SO
                        HeureXY(j).x1 = HeureXY(j).x2 + (yBy - HeureXY(j).y2) * Math.Tan(HeureXY(j).p)
                        HeureXY(j).y1 = yBy
                        HeureXY(j).x3 = HeureXY(j).x1
                        HeureXY(j).y3 = DssTB(1).y1 - 0.002
                        If HeureXY(j).x1 < 0 Then
                            HeureXY(j).x1 = xDx
                            HeureXY(j).y1 = HeureXY(j).y2 + (xDx - HeureXY(j).x2) * Math.Tan(PI / 2 - HeureXY(j).p)
                            HeureXY(j).x3 = DssTB(2).x1 - 0.011
                            HeureXY(j).y3 = HeureXY(j).y1
                        End If
                    End If
                    ' This end cut at x=0 runs after any start change above, so it uses the new
                    ' x1.
                    If HeureXY(j).x1 > 0 Then
                        HeureXY(j).x2 = 0
                        HeureXY(j).y2 = HeureXY(j).y1 - HeureXY(j).x1 * Math.Tan(PI / 2 - HeureXY(j).p)
                    End If
                    If HeureXY(j).p > GisCentreD And HeureXY(j).p <= GisCentreA Then
                        HeureXY(j).x1 = HeureXY(j).x2 - HeureXY(j).y2 * Math.Tan(HeureXY(j).p)
                        HeureXY(j).y1 = 0
                        HeureXY(j).x3 = HeureXY(j).x1
                        HeureXY(j).y3 = DssTB(3).y1 + longueur * 2
                    End If
                End If
            Next j
        End If
        ' The flag is raised whichever style option is checked, including when none of the three
        ' branches ran.
        flagDéclinaisonFait = True
    End Sub

End Class
