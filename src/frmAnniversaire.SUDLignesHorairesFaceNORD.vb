' Computes the hour lines of a dial drawn on a rectangular table whose line centre (XcentreINAC,
' YcentreINAC) may lie off the table, with one routine per dial face; each routine fills Ani with
' one entry per 5-minute step of hour angle. Each routine classifies the centre against the frame
' and picks a range of steps. For each step it writes an hour label and derives the hour line's
' angle from CosLat, SinLat, CosDec and SinDec. It then calls the abCENTREposition routine chosen
' by CentrePosition, places a point hSdC along the line, and blanks entries that fall off the
' table. Results and working values live in variables declared outside these routines (Ani, upAni,
' CentrePosition, Atab, AtSst and more), and both routines end by calling FiltrerLaCourbeInacc on
' the filled array.
Partial Public Class frmAnniversaire

    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Hour range and geometry for the NORD face: a first pass scans the angles to trim the range,
    ''' and a second pass fills Ani.
    ''' </summary>
    Private Sub SUDLignesHorairesFaceNORD()

        Dim i As Integer
        Dim HT, Mnt, Apr, Acent, Ho, db, dh, AF1, AF2 As Double
        Dim dHmin As Double
        Dim dHmax As Double
        Dim HeuresouscadrD As Double
        Dim Heure As Long
        Dim hDepart As Long
        Dim hFin As Long
        Dim flagAgrandiHD As Boolean

        ' Hours here are hundredths of a degree of hour angle, so the step of 125 is 1.25°, or 5
        ' minutes of time; 9000 is 90° (6h) and 18000 is 180° (12h).
        dHmin = AniHmin
        dHmax = AniHMax

        PosStyleRécup = RécupPosStyle * JP_DDR

        xCST = XcentreINAC
        yCST = YcentreINAC

        ' The frame is the table inset by 0.04, with corner A at the origin, B above it, C
        ' opposite and D on the x axis; the later x test allows 0.02 either side of this frame.
        LargeurCadre = LargeurTable - 0.04
        HauteurCadre = HauteurTable - 0.04

        xAx = 0
        yAy = 0
        xBx = 0
        yBy = HauteurCadre
        xCx = LargeurCadre
        yCy = HauteurCadre
        xDx = LargeurCadre
        yDy = 0

        ' MadamZo is given each corner's offset from the centre, and the Gisem it leaves is copied
        ' before the next call overwrites it.
        MadamZo(xAx - XcentreINAC, yAy - YcentreINAC)
        GisCentreA = Gisem
        MadamZo(xBx - XcentreINAC, yBy - YcentreINAC)
        GisCentreB = Gisem
        MadamZo(xCx - XcentreINAC, yCy - YcentreINAC)
        GisCentreC = Gisem
        MadamZo(xDx - XcentreINAC, yDy - YcentreINAC)
        GisCentreD = Gisem


        ' Numbers the eight zones around the frame: 1 to 3 down the left side, 4 past the top
        ' edge, 5 to 7 on the right, 8 below. A centre inside the frame, or one exactly on the top
        ' or bottom edge between the sides, matches nothing, and CentrePosition keeps its earlier
        ' value.
        If XcentreINAC <= xAx Then
            If YcentreINAC <= yAy Then CentrePosition = 1
            If YcentreINAC > yAy And YcentreINAC < yBy Then CentrePosition = 2
            If YcentreINAC >= yBy Then CentrePosition = 3
        End If

        If XcentreINAC > xAx And XcentreINAC < xDx Then
            If YcentreINAC > yBy Then CentrePosition = 4
            If YcentreINAC < yAy Then CentrePosition = 8
        End If

        If XcentreINAC >= xDx Then
            If YcentreINAC >= yCy Then CentrePosition = 5
            If YcentreINAC > yDy And YcentreINAC < yCy Then CentrePosition = 6
            If YcentreINAC <= yDy Then CentrePosition = 7
        End If


        ' Provisional sizing; Ani is redimensioned again once the range has been trimmed.
        upAni = (dHmax - dHmin) / 125
        ReDim Ani(upAni)

        hDepart = dHmin
        hFin = dHmax


        ' Seeds the previous angle, so the first hour's angle is compared against 0 degrees.
        Ho = 0

        '===================================================================================================
        'tracér des heures
        Dim Hmoy As Long = Int((dHmax + dHmin) / 2) / 125 * 125
        Dim DistCentre, hSdC, AF, AniX, AniY As Double

        'calculér hDepart et hFin
        For Heure = dHmin To dHmax Step 125
            HT = Heure / 100
            ' Floors HT to a multiple of 0.25°, one minute of time: 91.3 gives 90 + Int(1.3 × 4) ×
            ' 0.25 = 91.25.
            Mnt = Int((HT - Int(HT / 15) * 15) * 4) * 0.25 + Int(HT / 15) * 15

            ' Double division, so at 0° or 360° Math.Tan gives 0, the cotangent is Infinity and
            ' TanAtab becomes 0 instead of raising an error.
            CotAnHo = 1 / Math.Tan(Mnt * JP_DDR)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * JP_RDD

            ' A jump of more than 90° between consecutive steps means Math.Atan crossed its ±90°
            ' wrap, so the range is trimmed there. For example, if the jump occurs at 9500 with
            ' Hmoy 18000, hDepart becomes 9625.
            If Math.Abs(Ho - Atab) > 90 Then

                If Heure < Hmoy Then
                    ' At exactly 9125 the start moves one step earlier instead of later, and
                    ' flagAgrandiHD is raised.
                    If Heure = 9125 Then
                        hDepart = Heure - 125
                        flagAgrandiHD = True
                    End If
                    If Heure <> 9125 Then
                        hDepart = Heure + 125
                    End If

                Else
                    ' An hour equal to Hmoy trims neither end.
                    If Heure > Hmoy Then hFin = Heure - 125
                End If
            End If
            Ho = Atab
        Next


        'retouchér sur hFin et Hdepart aprés Greenwich
        'DÉCALAGE APRÉS GREENWICH
        If flagGreenwich = False Then
            dHmin = hDepart
            dHmax = hFin
        End If

        ' The longitude shift is floored to whole 125 steps: lgCorrection 2.3 gives Int(230 / 125)
        ' × 125 = 125. Est subtracts it and Ouest adds it; any other label text leaves dHmin and
        ' dHmax at AniHmin and AniHMax.
        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                dHmin = hDepart - Int(lgCorrection * 100 / 125) * 125
                dHmax = hFin - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                dHmin = hDepart + Int(lgCorrection * 100 / 125) * 125
                dHmax = hFin + Int(lgCorrection * 100 / 125) * 125
            End If
        End If
        '===========================================================

        '===========================================================


        upAni = (dHmax - dHmin) / 125 + 2
        ' Two spare slots beyond the steps: hDepart 9125 and hFin 26875 give 142 + 2 = 144, so Ani
        ' holds 145 entries while the loop fills 143 (i from 0 to 142).
        ReDim Ani(upAni)

        ' The loop below always runs over the unshifted hDepart to hFin; the Greenwich shift
        ' reaches only the array size, the labels, H and the EpsiGrw offset.
        dHmin = hDepart
        dHmax = hFin


        '===========================================================

        i = 0
        ' i counts filled entries from 0 in step with Heure, one Ani slot per step.
        For Heure = dHmin To dHmax Step 125

            HT = Heure / 100
            Mnt = Int((HT - Int(HT / 15) * 15) * 4) * 0.25 + Int(HT / 15) * 15
            ' H is the hour as a fraction, e.g. 91.25 / 15 = 6.0833.
            Ani(i).H = Mnt / 15

            If flagGreenwich = True Then

                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    ' The label hour is the step shifted by the same floored correction as the
                    ' range, then floored again to whole minutes.
                    HeuresouscadrD = (Heure - Int(lgCorrection * 100 / 125) * 125) / 100
                    HeuresouscadrD = Int((HeuresouscadrD - Int(HeuresouscadrD / 15) * 15) * 4) * 0.25 + Int(HeuresouscadrD / 15) * 15
                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    HeuresouscadrD = (Heure + Int(lgCorrection * 100 / 125) * 125) / 100
                    HeuresouscadrD = Int((HeuresouscadrD - Int(HeuresouscadrD / 15) * 15) * 4) * 0.25 + Int(HeuresouscadrD / 15) * 15
                End If

                ' Splits the hour angle into hours and minutes: 91.25 gives Tx1 = 6 and Tx2 =
                ' Int(1.25 × 4) = 5, so the label reads 6h5m.
                Tx1 = Int(HeuresouscadrD / 15)
                Tx2 = Int((HeuresouscadrD - (Val(Tx1)) * 15) * 4)

                ' flagHeure marks whole hours, whose label omits the minutes.
                If Int((HeuresouscadrD - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(i).Heure = Tx1 + "h"
                    Ani(i).flagHeure = True
                Else
                    Ani(i).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(i).flagHeure = False
                End If
                ' With Greenwich on, H follows the shifted label hour rather than Mnt.
                Ani(i).H = HeuresouscadrD / 15
            End If

            '-------------------------------------------------------
            If flagGreenwich = False Then
                ' Without Greenwich, the label comes straight from the floored Mnt.
                Tx1 = Int(Mnt / 15)
                Tx2 = Int((Mnt - (Val(Tx1)) * 15) * 4)


                If Int((Mnt - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(i).Heure = Tx1 + "h"
                    Ani(i).flagHeure = True
                Else
                    Ani(i).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(i).flagHeure = False
                End If
            End If

            '++++++++++++++++++++++++++++++++++++++++++++

            'ÉTUDÉS DES HORAIRES 

            CotAnHo = 1 / Math.Tan(Mnt * JP_DDR)

            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    ' The geometry keeps the unshifted Mnt and instead offsets the angle by
                    ' EpsiGrw: added for Est, subtracted for Ouest.
                    CotAnHo = 1 / Math.Tan(Mnt * JP_DDR + EpsiGrw)
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1 / Math.Tan(Mnt * JP_DDR - EpsiGrw)
                End If
            End If

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            ' In this pass Atab is negated and stays in radians, unlike the degree value used in
            ' the scan.
            Atab = -Math.Atan(TanAtab)
            Azimuth = (Math.PI - Atab)

            ' db is the hour line's angle from AtSst. AF1 and AF2 split SousStyleinac across and
            ' along the line, and dh combines the across part with StyleDroitinac.
            db = AtSst - Atab
            AF1 = SousStyleinac * Math.Sin(db)
            AF2 = SousStyleinac * Math.Cos(db)
            dh = Math.Sqrt((Math.Pow(Math.Abs(AF1), 2)) + (Math.Pow(StyleDroitinac, 2)))
            ' Apr is taken as an absolute value, which keeps it between 0 and π/2 before the
            ' obtuse case below.
            Apr = Math.Abs(Math.Atan(dh / AF2))

            ' When the azimuth lies 90° or more from PosStyleRécup, the supplement of Apr is used.
            If Math.Abs(PosStyleRécup - Azimuth) >= Math.PI / 2 Then
                Apr = Math.PI - Apr
            End If

            ' The xPA, yPA, xPB and yPB read below are whatever values remain after the chosen
            ' routine; with CentrePosition outside 1 to 8, no routine runs.
            If CentrePosition = 1 Then abCENTREposition1()


            If CentrePosition = 2 Then
                abCENTREposition2()

            End If


            If CentrePosition = 3 Then abCENTREposition3()

            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()

            ' Straight-line distance from the centre to point A.
            DistCentre = Math.Sqrt((Math.Pow(Math.Abs(XcentreINAC - xPA), 2)) + Math.Pow(Math.Abs(YcentreINAC - yPA), 2))

            Ani(i).Ax = Format(xPA, "#0.0000")
            Ani(i).Ay = Format(yPA, "#0.0000")
            Ani(i).Bx = Format(xPB, "#0.0000")
            Ani(i).By = Format(yPB, "#0.0000")


            ' Both x values at zero mark a line with no points on the frame; its coordinates show
            ' a placeholder.
            If xPA = 0 And xPB = 0 Then
                Ani(i).Ax = "   |o|   "
                Ani(i).Ay = "   |o|   "
                Ani(i).Bx = "   |o|   "
                Ani(i).By = "   |o|   "
                Ani(i).PAni = "  >|x|<  "
            End If

            ' The NORD face subtracts DécliAni; the SUDEST face adds it.
            Acent = Apr + (DécliAni * -1) * JP_DDR



            ' hSdC is the distance along the hour line from the centre to the point, and AF is how
            ' far that point lies beyond point A.
            hSdC = dh * Math.Tan(Acent) + AF2
            AF = hSdC - DistCentre

            ' Measures the point from the centre at angle Atab, with y decreasing as the cosine
            ' grows.
            AniX = XcentreINAC + hSdC * Math.Sin(Atab)
            AniY = YcentreINAC - hSdC * Math.Cos(Atab)

            Ani(i).XPi = AniX
            Ani(i).YPi = AniY
            Ani(i).A = hSdC


            ' Points beyond 0.02 past either side are blanked with the cross marker and zero
            ' coordinates.
            If AniX <= -0.02 Or AniX >= LargeurCadre + 0.02 Then
                Ani(i).PAni = "  >|x|<  "
                Ani(i).XPi = 0
                Ani(i).YPi = 0
                Ani(i).A = 0
            End If

            ' Inside the x band, the tests run in order and a later one wins: a point both above
            ' YSdC and above HauteurTable ends with the cross, not the o marker.
            If AniX > -0.02 And AniX < LargeurCadre + 0.02 Then
                Ani(i).PAni = Format(AF, "#0.0000")
                Ani(i).XPi = AniX
                Ani(i).YPi = AniY
                Ani(i).A = hSdC
                If AniY > YSdC Then
                    Ani(i).PAni = "    o    "
                    Ani(i).XPi = 0
                    Ani(i).YPi = 0
                    Ani(i).A = 0
                End If

                If AniY < 0 Then
                    Ani(i).PAni = "  >|x|<  "
                    Ani(i).XPi = 0
                    Ani(i).YPi = 0
                    Ani(i).A = 0
                End If

                If AniY > HauteurTable Then
                    Ani(i).PAni = "  >|x|<  "
                    Ani(i).XPi = 0
                    Ani(i).YPi = 0
                    Ani(i).A = 0
                End If
            End If

            i = i + 1
        Next

        ' Runs only after every Ani entry for the range has been filled.
        FiltrerLaCourbeInacc()

    End Sub


    ''' <summary>
    ''' Hour lines for the SUDEST face. There is no scan pass: the range is cut by one step at each
    ''' end, and the hour line's angle is unwrapped per step using Origine.
    ''' </summary>
    Private Sub SUDLignesHorairesFaceSUDEST()

        Dim i As Integer
        Dim HT, MT, Apr, Acent, db, dh, AF1, AF2 As Double
        Dim dHmin As Double
        Dim dHmax As Double
        Dim HeuresouscadrD As Double
        Dim Heure As Long
        Dim hDepart As Long
        Dim hFin As Long

        dHmin = AniHmin
        dHmax = AniHMax

        PosStyleRécup = RécupPosStyle * JP_DDR

        xCST = XcentreINAC
        yCST = YcentreINAC

        LargeurCadre = LargeurTable - 0.04
        HauteurCadre = HauteurTable - 0.04

        xAx = 0
        yAy = 0
        xBx = 0
        yBy = HauteurCadre
        xCx = LargeurCadre
        yCy = HauteurCadre
        xDx = LargeurCadre
        yDy = 0

        MadamZo(xAx - XcentreINAC, yAy - YcentreINAC)
        GisCentreA = Gisem
        MadamZo(xBx - XcentreINAC, yBy - YcentreINAC)
        GisCentreB = Gisem
        MadamZo(xCx - XcentreINAC, yCy - YcentreINAC)
        GisCentreC = Gisem
        MadamZo(xDx - XcentreINAC, yDy - YcentreINAC)
        GisCentreD = Gisem


        If XcentreINAC <= xAx Then
            If YcentreINAC <= yAy Then CentrePosition = 1
            If YcentreINAC > yAy And YcentreINAC < yBy Then CentrePosition = 2
            If YcentreINAC >= yBy Then CentrePosition = 3
        End If

        If XcentreINAC > xAx And XcentreINAC < xDx Then
            If YcentreINAC > yBy Then CentrePosition = 4
            If YcentreINAC < yAy Then CentrePosition = 8
        End If

        If XcentreINAC >= xDx Then
            If YcentreINAC >= yCy Then CentrePosition = 5
            If YcentreINAC > yDy And YcentreINAC < yCy Then CentrePosition = 6
            If YcentreINAC <= yDy Then CentrePosition = 7
        End If


        upAni = (dHmax - dHmin) / 125
        ReDim Ani(upAni)


        ' Drops the first and last steps: AniHmin 9000 and AniHMax 27000 give 9125 to 26875.
        hDepart = CLng(dHmin) + 125
        hFin = CLng(dHmax) - 125


        '===========================================================

        '===========================================================

        '===========================================================
        'DÉCALAGE APRÉS GREENWICH

        If flagGreenwich = False Then
            dHmin = hDepart
            dHmax = hFin
        End If

        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                dHmin = hDepart - Int(lgCorrection * 100 / 125) * 125
                dHmax = hFin - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                dHmin = hDepart + Int(lgCorrection * 100 / 125) * 125
                dHmax = hFin + Int(lgCorrection * 100 / 125) * 125
            End If
        End If
        '===========================================================

        upAni = (dHmax - dHmin) / 125 + 2
        ' Same sizing as the NORD face: the step count over the possibly shifted range, plus two
        ' spare slots.
        ReDim Ani(upAni)

        ' As on the NORD face, the loop uses the unshifted range.
        dHmin = hDepart
        dHmax = hFin



        '===========================================================

        i = 0
        Dim DistCentre, hSdC, AF, AniX, AniY As Double
        ' Steps, labels and H follow the NORD face exactly; only the angle handling differs.
        For Heure = dHmin To dHmax Step 125
            HT = Heure / 100
            MT = Int((HT - Int(HT / 15) * 15) * 4) * 0.25 + Int(HT / 15) * 15
            Ani(i).H = MT / 15

            If flagGreenwich = True Then

                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    HeuresouscadrD = (Heure - Int(lgCorrection * 100 / 125) * 125) / 100
                    HeuresouscadrD = Int((HeuresouscadrD - Int(HeuresouscadrD / 15) * 15) * 4) * 0.25 + Int(HeuresouscadrD / 15) * 15
                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    HeuresouscadrD = (Heure + Int(lgCorrection * 100 / 125) * 125) / 100
                    HeuresouscadrD = Int((HeuresouscadrD - Int(HeuresouscadrD / 15) * 15) * 4) * 0.25 + Int(HeuresouscadrD / 15) * 15
                End If

                Tx1 = Int(HeuresouscadrD / 15)
                Tx2 = Int((HeuresouscadrD - (Val(Tx1)) * 15) * 4)

                If Int((HeuresouscadrD - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(i).Heure = Tx1 + "h"
                    Ani(i).flagHeure = True
                Else
                    Ani(i).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(i).flagHeure = False
                End If
                Ani(i).H = HeuresouscadrD / 15
            End If

            '-------------------------------------------------------
            If flagGreenwich = False Then
                Tx1 = Int(MT / 15)
                Tx2 = Int((MT - (Val(Tx1)) * 15) * 4)


                If Int((MT - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(i).Heure = Tx1 + "h"
                    Ani(i).flagHeure = True
                Else
                    Ani(i).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(i).flagHeure = False
                End If
            End If
            '++++++++++++++++++++++++++++++++++++++++++++

            'ÉTUDÉS DES HORAIRES 
            ' valable pour la facce SUDEST 
            CotAnHo = 1 / Math.Tan(MT * JP_DDR)
            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    CotAnHo = 1 / Math.Tan(MT * JP_DDR + EpsiGrw)
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1 / Math.Tan(MT * JP_DDR - EpsiGrw)
                End If
            End If

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Math.Atan(TanAtab)   ' Atab devient negatif (libére l'axe X positif)
            ' For HT = 180 (12h) with Atab < 0 no case applies and Origine keeps its previous value.
            If HT < 180 And Atab < 0 Then Origine = 2 * Math.PI
            ' Origine is π before or at noon with Atab ≥ 0 and after noon with Atab < 0; it is 0
            ' after noon with Atab ≥ 0, and 2π before noon with Atab < 0.
            If HT <= 180 And Atab >= 0 Then Origine = Math.PI
            If HT > 180 And Atab < 0 Then Origine = Math.PI   '(c'est des malades ces nordistes)
            If HT > 180 And Atab >= 0 Then Origine = 0
            Azimuth = Origine + Atab


            Atab = -Atab   'remet Atab positif
            ' AtSst is recomputed at every step from Déclinaison and Latitude, replacing any value
            ' set elsewhere before the db calculation.
            AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
            ' Unwraps the angle past the arctangent range: after noon, a positive 0.3 becomes 0.3
            ' + π.
            If Atab < 0 Then Atab = Atab + Math.PI
            If HT > 180 And Atab > 0 Then Atab = Atab + Math.PI


            db = AtSst - Atab
            AF1 = SousStyleinac * Math.Sin(db)
            AF2 = SousStyleinac * Math.Cos(db)
            dh = Math.Sqrt((Math.Pow(Math.Abs(AF1), 2)) + (Math.Pow(StyleDroitinac, 2)))
            Apr = Math.Abs(Math.Atan(dh / AF2))

            ' As on the NORD face, but the azimuth here comes from Origine + Atab rather than π −
            ' Atab.
            If Math.Abs(PosStyleRécup - Azimuth) >= Math.PI / 2 Then
                Apr = Math.PI - Apr
            End If

            If CentrePosition = 1 Then abCENTREposition1()
            If CentrePosition = 2 Then
                abCENTREposition2()
            End If
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()

            DistCentre = Math.Sqrt((Math.Pow(Math.Abs(XcentreINAC - xPA), 2)) + Math.Pow(Math.Abs(YcentreINAC - yPA), 2))

            Ani(i).Ax = Format(xPA, "#0.0000")
            Ani(i).Ay = Format(yPA, "#0.0000")
            Ani(i).Bx = Format(xPB, "#0.0000")
            Ani(i).By = Format(yPB, "#0.0000")


            If xPA = 0 And xPB = 0 Then
                Ani(i).Ax = "   |o|   "
                Ani(i).Ay = "   |o|   "
                Ani(i).Bx = "   |o|   "
                Ani(i).By = "   |o|   "
                Ani(i).PAni = "  >|x|<  "
            End If

            Acent = Apr + DécliAni * JP_DDR
            hSdC = dh * Math.Tan(Acent) + AF2
            AF = hSdC - DistCentre

            ' Uses the negated angle and adds the cosine term to y, the reverse of the NORD face's
            ' y direction.
            AniX = XcentreINAC + hSdC * Math.Sin(-Atab)
            AniY = YcentreINAC + hSdC * Math.Cos(-Atab)
            Ani(i).XPi = AniX
            Ani(i).YPi = AniY
            Ani(i).A = hSdC


            If AniX <= -0.02 Or AniX >= LargeurCadre + 0.02 Then
                Ani(i).PAni = "  >|x|<  "
                Ani(i).XPi = 0
                Ani(i).YPi = 0
                Ani(i).A = 0
            End If

            If AniX > -0.02 And AniX < LargeurCadre + 0.02 Then
                Ani(i).PAni = Format(AF, "#0.0000")
                Ani(i).XPi = AniX
                Ani(i).YPi = AniY
                Ani(i).A = hSdC
                If AniY > YSdC Then
                    Ani(i).PAni = "    o    "
                    Ani(i).XPi = 0
                    Ani(i).YPi = 0
                    Ani(i).A = 0
                End If

                If AniY < 0 Then
                    Ani(i).PAni = "  >|x|<  "
                    Ani(i).XPi = 0
                    Ani(i).YPi = 0
                    Ani(i).A = 0
                End If

                If AniY > HauteurTable Then
                    Ani(i).PAni = "  >|x|<  "
                    Ani(i).XPi = 0
                    Ani(i).YPi = 0
                    Ani(i).A = 0
                End If
            End If
            i = i + 1
        Next


        ' Set only by this face, just before the filter runs.
        flagLigneDeclinaison = True
        FiltrerLaCourbeInacc()
    End Sub

End Class
