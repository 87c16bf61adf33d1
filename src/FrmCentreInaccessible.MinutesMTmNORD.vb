' Builds the minute marks around true noon for this form's dial: 41 hour angles a quarter degree
' apart, centred on 180°, each turned into a horizontal angle and then into the points where that
' minute line meets seven declination curves drawn around the centre XcentreINAC, YcentreINAC.
' MinutesMTmNORD does the geometry and text formatting into MinMer, MinMerInac and LgMinMer.
' Unless a centre-position routine sets flagCalculRefusé, it then calls
' FiltrerMinutesMTMDéclinaisonNORD, which packs each curve's kept points into DMinA to DMinG and
' places the nine minute labels. Both routines read form-level state that must be set beforehand:
' latitude and declination sines and cosines, style geometry, Origine and frame width.
Option Strict Off
Option Explicit On
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills one row per minute in MinMer (angles, labels, one point per curve in slots A to G),
    ''' MinMerInac (text for the table, with "  &gt;|x|&lt;  " where a point falls outside the
    ''' frame) and LgMinMer (end points of each minute line, later used to place labels).
    ''' </summary>
    Private Sub MinutesMTmNORD()

        Dim n As Integer
        Dim m As Integer
        Dim LongMer1 As Double
        Dim GisPC As Double
        Dim Lh As Double
        Dim Lv As Double
        Dim DistPointCentreProjStyleinac As Double
        Dim AngGnomAtab As Double
        Dim AngleP As Double
        Dim GNAinac As Double
        Dim RayonCirconférence As Double

        Dim Xinter As Double
        Dim Yinter As Double
        Dim DifRayon As Double

        Dim Valeur As Double
        Dim Pas As Double
        Dim Point As Single

        Dim t As String = ""

        lblAvertissement.Visible = True

        ' *** affichage des minutes ***

        upMinMer = 41
        ' Index 0 of each table is never written; the loop uses 1 to 41.
        ReDim MinMer(upMinMer)

        upLgMM = upMinMer
        ReDim LgMinMer(upLgMM)  ' Longueur de l'ombre de chacune des minutes verticale pour déterminer les nombres

        upMinMerInac = 41
        ReDim MinMerInac(upMinMerInac)
        '-------------------------22/12/2015
        LGmin = 175
        LGmax = 185
        '---------------------------
        Pas = 0.25

        ' m stays equal to n - 1, so LongMer1 runs from 175° at n = 1 through 180° at n = 21 to
        ' 185° at n = 41. Each 0.25° step is one minute of time, since 15° make an hour.
        m = 0

        For n = 1 To upMinMer

            LongMer1 = LGmin + Pas * m

            ' Line weight per minute: noon (m = 20) gets 0, m = 5 and 35 (±15 min) get 3, the ±5,
            ' ±10 and ±20 minutes get 2, and every other minute gets 1.
            LgMinMer(n).ep = 1
            If m = 0 Or m = 10 Or m = 15 Or m = 25 Or m = 30 Or m = 40 Then LgMinMer(n).ep = 2
            If m = 5 Or m = 35 Then LgMinMer(n).ep = 3
            If m = 20 Then LgMinMer(n).ep = 0

            ' Label offset from noon: n = 1 gives "-20min.", n = 21 gives "Midi", n = 26 gives
            ' "+5min.".
            Point = n - 21

            If Point < 0 Then t = CStr(Point) & "min."
            If Point = 0 Then t = "Midi"
            If Point > 0 Then t = "+" & CStr(Point) & "min."

            MinMerInac(n).MTMHeure = t

            ' Cotangent of the hour angle. Near 180° it is very large, so TanAtab and Atab come
            ' out near zero at noon.
            CotAnHo = 1 / Math.Tan(LongMer1 * JP_DDR)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            ' Atab is in degrees here for display; it is recomputed in radians further down for
            ' the geometry.
            Atab = Math.Atan(TanAtab) * JP_RDD

            ' *** Affichage en Degrés et minutes sexagésimales ***
            ' ----------------------------------------------------

            Gisement = Origine - Atab
            ' P keeps the bearing Origine - Atab in radians; it is the value later copied into
            ' Angle.
            MinMer(n).P = CSng(Gisement * JP_DDR)

            ' *** Azimut référentiel atelier ***

            Tx1 = CStr(Int(Math.Abs(Gisement)))
            ' Degrees and truncated minutes both come from the absolute value. For example,
            ' Gisement = 12.5 gives Tx1 = "12", Valeur = 30 and the text "12°30'".
            Valeur = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(Valeur, "00")

            If (flagOptDegSex = True) Then

                MinMer(n).APosition = Tx1 & "°" & Tx2 & "'"

            ElseIf (flagOptDegSex = False) Then

                ' Grads option: degrees times 10/9, so 90° shows as "100.00".
                Valeur = Gisement * (10 / 9)
                MinMer(n).APosition = Format(Valeur, "#.00")

            End If

            ' *** Minutes horaires
            ' --------------------
            Tx1 = CStr(Int(Math.Abs(Atab)))

            Valeur = Int((Math.Abs(Atab) - Val(Tx1)) * 60)

            Tx2 = Format(Valeur, "00")

            ' Seconds are what remains after the whole minutes. For example, Atab = 2.5083:
            ' minutes 30.498 give Tx2 = "30", then 0.498 × 60 = 29.88 gives Tx3 = "29", so the
            ' text is "+2°30'29''".
            Valeur = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)

            Tx3 = Format(Valeur, "00")

            ' Only a strictly negative or strictly positive Atab writes Ahor; an Atab of exactly
            ' zero leaves the field as it was.
            If Atab < 0 Then

                MinMer(n).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

            End If

            If Atab > 0 Then

                MinMer(n).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

            End If

            ' Stores whichever of the tangent and its reciprocal has magnitude at most 1; at
            ' exactly 1 the second test wins and the tangent itself is stored.
            If Math.Abs(TanAtab) > 1 Then MinMer(n).TgAhor = Format(1 / TanAtab, "#0.00000")
            If Math.Abs(TanAtab) <= 1 Then MinMer(n).TgAhor = Format(TanAtab, "#0.00000")

            '-------------------------------------------------------------

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            ' Same formula as above, kept in radians this time, because the Sin and Cos calls
            ' below need radians.
            Atab = Math.Atan(TanAtab)

            ' Azimuth is compared with GisCentreD and GisCentreA below to choose which frame edge
            ' clips each point.
            Azimuth = JP_Pi - Atab

            ' *** Détermination de la longueur de la projection du style ***

            GisPC = AtSst - Atab
            ' Splits SousStyleinac along and across the direction given by AtSst - Atab; Lv is
            ' also added to every curve radius below.
            Lh = SousStyleinac * Math.Sin(GisPC)
            Lv = SousStyleinac * Math.Cos(GisPC)

            ' Distance from the point to the style projection, built from the cross component Lh
            ' and StyleDroitinac as a right triangle.
            DistPointCentreProjStyleinac = Math.Sqrt((Math.Abs(Lh)) ^ 2 + StyleDroitinac ^ 2)

            AngGnomAtab = Math.Abs(Math.Atan(DistPointCentreProjStyleinac / Lv))

            ' When the style position is 90° or more away from this azimuth, the angle is taken
            ' from the other side, as π minus itself, so the tangent below keeps the right sign.
            If Math.Abs(PosStyleRécup - Azimuth) >= JP_90 Then

                AngGnomAtab = JP_Pi - AngGnomAtab

            End If

            ' *** Détermination des coordonnées du centre de la lentille 
            ' *** Position 6 : Centre dans le plan gnomonique et limité au rayon de la Terre ***
            ' ----------------------------------------------------------------------------------

            If CentrePosition = 2 Then

                abCENTREposition2()

            End If

            If CentrePosition = 3 Then

                abCENTREposition3()

            End If

            If CentrePosition = 4 Then

                abCENTREposition4()

            End If

            If CentrePosition = 5 Then

                abCENTREposition5()

            End If

            If CentrePosition = 6 Then

                abCENTREPosition6()

            End If

            ' Leaving here skips the filter and label step; rows already written for lower n stay
            ' in the tables.
            If flagCalculRefusé = True Then Exit Sub


            ' Distance from the centre to point A. Every DifRayon below is a curve radius minus
            ' this value, so the tables list distances measured from A.
            GNAinac = Math.Sqrt((Math.Abs(XcentreINAC - xPA)) ^ 2 + (Math.Abs(YcentreINAC - yPA)) ^ 2)


            MinMerInac(n).Ax = Format(xPA, "#0.0000")
            MinMerInac(n).Ay = Format(yPA, "#0.0000")
            MinMerInac(n).Bx = Format(xPB, "#0.0000")
            MinMerInac(n).By = Format(yPB, "#0.0000")

            ' When both A and B have x = 0, the four coordinate cells show a placeholder instead
            ' of numbers.
            If xPA = 0 And xPB = 0 Then
                MinMerInac(n).Ax = "   |o|   "
                MinMerInac(n).Ay = "   |o|   "
                MinMerInac(n).Bx = "   |o|   "
                MinMerInac(n).By = "   |o|   "
            End If

            ' *** Balayage de m pour tous les mois de l'année ***

            AngleP = AngGnomAtab + JP_DECE * JP_GR

            ' Radius from the centre to this curve along the minute line: the style distance times
            ' the tangent of the angle offset by the curve's declination, plus Lv. The same
            ' pattern repeats below for each of the seven curves.
            RayonCirconférence = DistPointCentreProjStyleinac * Math.Tan(AngleP) + Lv

            ' *** Calcul des coordonnées du point P

            Xinter = XcentreINAC + RayonCirconférence * Math.Sin(Atab)
            ' Xinter and Yinter keep the unclipped point, while xPti and yPti are handed to the
            ' Trim routines; the in-frame tests below read the unclipped copy.
            Yinter = YcentreINAC - (RayonCirconférence * Math.Cos(Atab))

            xPti = XcentreINAC + RayonCirconférence * Math.Sin(Atab)
            yPti = YcentreINAC - (RayonCirconférence * Math.Cos(Atab))

            ' Azimuth sector picks the edge: up to GisCentreD the right edge, between GisCentreD
            ' and GisCentreA the bottom, beyond GisCentreA the left edge. Only points already past
            ' that edge are passed on.
            If Azimuth <= GisCentreD And xPti >= LargeurCadre Then TrimADROITE(xPti, yPti)
            If Azimuth > GisCentreD And Azimuth <= GisCentreA And yPti < 0 Then TrimEnBas(xPti, yPti)
            If Azimuth > GisCentreA And xPti < 0 Then TrimAGauche(xPti, yPti)

            ' Radius recomputed from xPti and yPti after the Trim calls, so any clipping they
            ' applied is reflected in the distances written next.
            RayonCirconférence = Math.Sqrt((Math.Abs(xPti - XcentreINAC)) ^ 2 + (Math.Abs(yPti - YcentreINAC)) ^ 2)

            DifRayon = RayonCirconférence - GNAinac

            ' AP1 keeps this clipped distance as the first end of the minute line; Dec22 is
            ' overwritten below when the unclipped point lies in the frame.
            MinMerInac(n).AP1 = Format(DifRayon, "#0.0000")
            MinMerInac(n).Dec22 = Format(DifRayon, "#0.0000")

            Angle = MinMer(n).P

            ' *** Recherche le Y négatif *** pour les couples Y positif/Y négatif interne au cadran

            MinMer(n).Ax = xPti
            MinMer(n).Ay = yPti
            ' *** Longueur des minutes jusqu'à l'axe de la position 6 
            ' *** pour déterminer les nombres (Dx = PXpos6 , Ay = PYpos6)

            LgMinMer(n).x1 = xPti
            LgMinMer(n).y1 = yPti

            ' The frame test allows 0.02 of slack on each side in x and requires the unclipped y
            ' to be non-negative; only then does the unclipped point replace the clipped one in
            ' slot A.
            If Xinter > -0.02 And Xinter < LargeurCadre + 0.02 And Yinter >= 0 Then

                RayonCirconférence = DistPointCentreProjStyleinac * Math.Tan(AngleP) + Lv
                DifRayon = RayonCirconférence - GNAinac
                MinMerInac(n).Dec22 = Format(DifRayon, "#0.0000")

                MinMer(n).Ax = Xinter
                MinMer(n).Ay = Yinter

            Else

                MinMerInac(n).Dec22 = "  >|x|<  "

                Angle = MinMer(n).P

                ' A zero y makes the filter drop this slot from DMinA.
                MinMer(n).Ax = 0
                MinMer(n).Ay = 0

                LgMinMer(n).x1 = xPti
                LgMinMer(n).y1 = yPti

                MinMerInac(n).AP1 = Format(DifRayon, "#0.0000")

            End If

            ' Second curve, same steps, results in slot B of MinMer and in Jan21Nov.
            AngleP = AngGnomAtab + JP_JAN_NOV * JP_GR

            RayonCirconférence = DistPointCentreProjStyleinac * Math.Tan(AngleP) + Lv


            Xinter = XcentreINAC + RayonCirconférence * Math.Sin(Atab)
            Yinter = YcentreINAC - (RayonCirconférence * Math.Cos(Atab))

            xPti = XcentreINAC + RayonCirconférence * Math.Sin(Atab)
            yPti = YcentreINAC - (RayonCirconférence * Math.Cos(Atab))

            If Azimuth <= GisCentreD And xPti >= LargeurCadre Then TrimADROITE(xPti, yPti)
            If Azimuth > GisCentreD And Azimuth <= GisCentreA And yPti < 0 Then TrimEnBas(xPti, yPti)
            If Azimuth > GisCentreA And xPti < 0 Then TrimAGauche(xPti, yPti)

            RayonCirconférence = Math.Sqrt((Math.Abs(xPti - XcentreINAC)) ^ 2 + (Math.Abs(yPti - YcentreINAC)) ^ 2)

            DifRayon = RayonCirconférence - GNAinac

            MinMerInac(n).Jan21Nov = Format(DifRayon, "#0.0000")

            Angle = MinMer(n).P

            MinMer(n).Bx = xPti
            MinMer(n).By = yPti

            ' Unlike slot A, this in-frame test reads the clipped xPti, while the out-of-frame
            ' test further down reads Xinter. When that later test also matches, it runs last and
            ' zeroes slot B.
            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And Yinter >= 0 Then

                RayonCirconférence = DistPointCentreProjStyleinac * Math.Tan(AngleP) + Lv

                DifRayon = RayonCirconférence - GNAinac

                MinMerInac(n).Jan21Nov = Format(DifRayon, "#0.0000")

                Angle = MinMer(n).P

                MinMer(n).Bx = Xinter
                MinMer(n).By = Yinter

            End If

            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And Yinter < 0 Then

                MinMerInac(n).Jan21Nov = "  >|x|<  "
                MinMer(n).Bx = 0
                MinMer(n).By = 0

            End If

            If Xinter <= -0.02 Or Xinter >= LargeurCadre + 0.02 Then

                MinMerInac(n).Jan21Nov = "  >|x|<  "
                MinMer(n).Bx = 0
                MinMer(n).By = 0

            End If

            ' Third curve, same steps, into slot C and Fev21Oct.
            AngleP = AngGnomAtab + JP_FEV_OCT * JP_GR


            RayonCirconférence = DistPointCentreProjStyleinac * Math.Tan(AngleP) + Lv
            DifRayon = RayonCirconférence - GNAinac


            Xinter = XcentreINAC + RayonCirconférence * Math.Sin(Atab)
            Yinter = YcentreINAC - (RayonCirconférence * Math.Cos(Atab))

            xPti = XcentreINAC + RayonCirconférence * Math.Sin(Atab)
            yPti = YcentreINAC - (RayonCirconférence * Math.Cos(Atab))

            If Azimuth <= GisCentreD And xPti >= LargeurCadre Then TrimADROITE(xPti, yPti)
            If Azimuth > GisCentreD And Azimuth <= GisCentreA And yPti < 0 Then TrimEnBas(xPti, yPti)
            If Azimuth > GisCentreA And xPti < 0 Then TrimAGauche(xPti, yPti)

            RayonCirconférence = Math.Sqrt((Math.Abs(xPti - XcentreINAC)) ^ 2 + (Math.Abs(yPti - YcentreINAC)) ^ 2)

            DifRayon = RayonCirconférence - GNAinac

            MinMerInac(n).Fev21Oct = Format(DifRayon, "#0.0000")

            Angle = MinMer(n).P

            MinMer(n).Cx = xPti
            MinMer(n).Cy = yPti

            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And Yinter >= 0 Then

                RayonCirconférence = DistPointCentreProjStyleinac * Math.Tan(AngleP) + Lv
                DifRayon = RayonCirconférence - GNAinac
                MinMerInac(n).Fev21Oct = Format(DifRayon, "#0.0000")

                Angle = MinMer(n).P

                MinMer(n).Cx = Xinter
                MinMer(n).Cy = Yinter

            End If

            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And Yinter < 0 Then

                MinMerInac(n).Fev21Oct = "  >|x|<  "

                MinMer(n).Cx = 0
                MinMer(n).Cy = 0

            End If

            If Xinter <= -0.02 Or Xinter >= LargeurCadre + 0.02 Then

                MinMerInac(n).Fev21Oct = "  >|x|<  "
                MinMer(n).Cx = 0
                MinMer(n).Cy = 0

            End If

            ' Equinoxe Automne

            AngleP = AngGnomAtab + JP_MAR_SEP * JP_GR


            ' Fourth curve, same steps, into slot D and Mar21Sep.
            RayonCirconférence = DistPointCentreProjStyleinac * Math.Tan(AngleP) + Lv

            Xinter = XcentreINAC + RayonCirconférence * Math.Sin(Atab)
            Yinter = YcentreINAC - (RayonCirconférence * Math.Cos(Atab))

            xPti = XcentreINAC + RayonCirconférence * Math.Sin(Atab)
            yPti = YcentreINAC - (RayonCirconférence * Math.Cos(Atab))

            If Azimuth <= GisCentreD And xPti >= LargeurCadre Then TrimADROITE(xPti, yPti)
            If Azimuth > GisCentreD And Azimuth <= GisCentreA And yPti < 0 Then TrimEnBas(xPti, yPti)
            If Azimuth > GisCentreA And xPti < 0 Then TrimAGauche(xPti, yPti)

            RayonCirconférence = Math.Sqrt((Math.Abs(xPti - XcentreINAC)) ^ 2 + (Math.Abs(yPti - YcentreINAC)) ^ 2)

            DifRayon = RayonCirconférence - GNAinac

            MinMerInac(n).Mar21Sep = Format(DifRayon, "#0.0000")

            Angle = MinMer(n).P

            MinMer(n).Dx = xPti
            MinMer(n).Dy = yPti

            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And Yinter >= 0 Then

                RayonCirconférence = DistPointCentreProjStyleinac * Math.Tan(AngleP) + Lv

                DifRayon = RayonCirconférence - GNAinac

                MinMerInac(n).Mar21Sep = Format(DifRayon, "#0.0000")

                Angle = MinMer(n).P

                MinMer(n).Dx = Xinter
                MinMer(n).Dy = Yinter

            End If

            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And Yinter < 0 Then

                MinMerInac(n).Mar21Sep = "  >|x|<  "


                MinMer(n).Dx = 0
                MinMer(n).Dy = 0

            End If

            If Xinter <= -0.02 Or Xinter >= LargeurCadre + 0.02 Then

                MinMerInac(n).Mar21Sep = "  >|x|<  "

                MinMer(n).Dx = 0
                MinMer(n).Dy = 0

            End If

            AngleP = AngGnomAtab + JP_AVR_AOU * JP_GR

            ' Fifth curve, same steps, into slot E and Avr21Aou.
            RayonCirconférence = DistPointCentreProjStyleinac * Math.Tan(AngleP) + Lv


            Xinter = XcentreINAC + RayonCirconférence * Math.Sin(Atab)
            Yinter = YcentreINAC - (RayonCirconférence * Math.Cos(Atab))

            xPti = XcentreINAC + RayonCirconférence * Math.Sin(Atab)
            yPti = YcentreINAC - (RayonCirconférence * Math.Cos(Atab))

            If Azimuth <= GisCentreD And xPti >= LargeurCadre Then TrimADROITE(xPti, yPti)
            If Azimuth > GisCentreD And Azimuth <= GisCentreA And yPti < 0 Then TrimEnBas(xPti, yPti)
            If Azimuth > GisCentreA And xPti < 0 Then TrimAGauche(xPti, yPti)

            RayonCirconférence = Math.Sqrt((Math.Abs(xPti - XcentreINAC)) ^ 2 + (Math.Abs(yPti - YcentreINAC)) ^ 2)

            DifRayon = RayonCirconférence - GNAinac

            MinMerInac(n).Avr21Aou = Format(DifRayon, "#0.0000")

            Angle = MinMer(n).P

            MinMer(n).Ex = xPti
            MinMer(n).Ey = yPti


            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And Yinter >= 0 Then

                RayonCirconférence = DistPointCentreProjStyleinac * Math.Tan(AngleP) + Lv
                DifRayon = RayonCirconférence - GNAinac


                MinMerInac(n).Avr21Aou = Format(DifRayon, "#0.0000")

                Angle = MinMer(n).P

                MinMer(n).Ex = Xinter
                MinMer(n).Ey = Yinter

            End If


            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And Yinter < 0 Then

                MinMerInac(n).Avr21Aou = "  >|x|<  "

                MinMer(n).Ex = 0
                MinMer(n).Ey = 0

            End If

            If Xinter <= -0.02 Or Xinter >= LargeurCadre + 0.02 Then

                MinMerInac(n).Avr21Aou = "  >|x|<  "

                MinMer(n).Ex = 0
                MinMer(n).Ey = 0

            End If

            AngleP = AngGnomAtab + JP_MAI_JUIL * JP_GR

            ' Sixth curve, same steps, into slot F and Mai21Jui.
            RayonCirconférence = DistPointCentreProjStyleinac * Math.Tan(AngleP) + Lv


            Xinter = XcentreINAC + RayonCirconférence * Math.Sin(Atab)
            Yinter = YcentreINAC - (RayonCirconférence * Math.Cos(Atab))

            xPti = XcentreINAC + RayonCirconférence * Math.Sin(Atab)
            yPti = YcentreINAC - (RayonCirconférence * Math.Cos(Atab))

            If Azimuth <= GisCentreD And xPti >= LargeurCadre Then TrimADROITE(xPti, yPti)
            If Azimuth > GisCentreD And Azimuth <= GisCentreA And yPti < 0 Then TrimEnBas(xPti, yPti)
            If Azimuth > GisCentreA And xPti < 0 Then TrimAGauche(xPti, yPti)

            RayonCirconférence = Math.Sqrt((Math.Abs(xPti - XcentreINAC)) ^ 2 + (Math.Abs(yPti - YcentreINAC)) ^ 2)

            DifRayon = RayonCirconférence - GNAinac

            MinMerInac(n).Mai21Jui = Format(DifRayon, "#0.0000")

            Angle = MinMer(n).P

            MinMer(n).Fx = xPti
            MinMer(n).Fy = yPti

            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And Yinter >= 0 Then

                RayonCirconférence = DistPointCentreProjStyleinac * Math.Tan(AngleP) + Lv

                DifRayon = RayonCirconférence - GNAinac

                MinMerInac(n).Mai21Jui = Format(DifRayon, "#0.0000")

                Angle = MinMer(n).P

                MinMer(n).Fx = Xinter
                MinMer(n).Fy = Yinter

            End If

            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And Yinter < 0 Then

                MinMerInac(n).Mai21Jui = "  >|x|<  "

                MinMer(n).Fx = 0
                MinMer(n).Fy = 0

            End If

            If Xinter <= -0.02 Or Xinter >= LargeurCadre + 0.02 Then

                MinMerInac(n).Mai21Jui = "  >|x|<  "

                MinMer(n).Fx = 0
                MinMer(n).Fy = 0

            End If

            ' Solstice d'Eté

            AngleP = AngGnomAtab + JP_JUIN * JP_GR

            ' Last curve, into slot G and Juin21. Its clipped point also becomes the second end
            ' (x2, y2) of the minute line, paired with the first curve's end (x1, y1).
            RayonCirconférence = DistPointCentreProjStyleinac * Math.Tan(AngleP) + Lv


            Xinter = XcentreINAC + RayonCirconférence * Math.Sin(Atab)
            Yinter = YcentreINAC - (RayonCirconférence * Math.Cos(Atab))

            xPti = XcentreINAC + RayonCirconférence * Math.Sin(Atab)
            yPti = YcentreINAC - (RayonCirconférence * Math.Cos(Atab))

            If Azimuth <= GisCentreD And xPti >= LargeurCadre Then TrimADROITE(xPti, yPti)
            If Azimuth > GisCentreD And Azimuth <= GisCentreA And yPti < 0 Then TrimEnBas(xPti, yPti)
            If Azimuth > GisCentreA And xPti < 0 Then TrimAGauche(xPti, yPti)

            RayonCirconférence = Math.Sqrt((Math.Abs(xPti - XcentreINAC)) ^ 2 + (Math.Abs(yPti - YcentreINAC)) ^ 2)

            DifRayon = RayonCirconférence - GNAinac

            ' The second end and AP2 are set here only when the clipped point is at or above y =
            ' 0. The else branch below sets them in every case where the unclipped point misses
            ' the frame.
            If yPti >= 0 Then

                MinMerInac(n).Juin21 = Format(RayonCirconférence, "#0.0000")

                Angle = MinMer(n).P

                LgMinMer(n).x2 = xPti
                LgMinMer(n).y2 = yPti
                MinMerInac(n).AP2 = Format(DifRayon, "#0.0000")

            End If

            If Xinter > -0.02 And Xinter < LargeurCadre + 0.02 And Yinter >= 0 Then

                RayonCirconférence = DistPointCentreProjStyleinac * Math.Tan(AngleP) + Lv
                DifRayon = RayonCirconférence - GNAinac

                MinMerInac(n).Juin21 = Format(DifRayon, "#0.0000")

                MinMer(n).Gx = Xinter
                MinMer(n).Gy = Yinter

            Else

                MinMerInac(n).Juin21 = "  >|x|<  "

                Angle = MinMer(n).P

                MinMer(n).Gx = 0
                MinMer(n).Gy = 0

                LgMinMer(n).x2 = xPti
                LgMinMer(n).y2 = yPti

                MinMerInac(n).AP2 = Format(DifRayon, "#0.0000")

            End If

            ' The two ends are compared as strings formatted to four decimals. When they match,
            ' the line is treated as having no length: the June cell gets the marker and both AP
            ' cells show a slash.
            If MinMerInac(n).AP1 = MinMerInac(n).AP2 Then

                MinMerInac(n).Juin21 = "  >|x|<  "

                MinMerInac(n).AP1 = "      /   "
                MinMerInac(n).AP2 = "      /   "

            End If


            ' m advances together with n, keeping m = n - 1 for the next minute's hour angle.
            m = m + 1

        Next

        ' Runs only when the loop completes; the early exit above skips it.
        FiltrerMinutesMTMDéclinaisonNORD()

    End Sub

    ''' <summary>
    ''' Packs each curve's points (slots A to G of MinMer) into DMinA to DMinG, keeping only entries
    ''' with a non-zero y. Then it builds nMM: nine labels, one every five minutes, each placed
    ''' along its minute line between the LgMinMer end points.
    ''' </summary>
    Private Sub FiltrerMinutesMTMDéclinaisonNORD()

        Dim n As Integer
        Dim m As Integer
        Dim Tx5 As Single
        Dim Xe As Single
        Dim Ye As Single
        Dim Xs As Single
        Dim Ys As Single

        Dim NumMM As String = ""

        ' *** Table des minutes éliminées ***

        upDMInA = upMinMer
        ' Sized to 41 first, then filled from index 1 in the order of n. A point whose y is
        ' exactly 0, zeroed for lying outside or actually on y = 0, is left out.
        ReDim DMinA(upDMInA)

        m = 1

        For n = 1 To upMinMer

            If MinMer(n).Ay <> 0 Then

                DMinA(m).X = MinMer(n).Ax
                DMinA(m).Y = MinMer(n).Ay

                m = m + 1
            End If

        Next n

        ' m ends one past the last copied entry. With 30 points kept, m = 31, so the array is cut
        ' to 0..31 with 1..30 filled and index 31 left at zero. The other six blocks below follow
        ' the same rule.
        upDMInA = m

        ReDim Preserve DMinA(upDMInA)


        upDMInB = upMinMer
        ReDim DMinB(upDMInB)


        m = 1

        For n = 1 To upMinMer

            If MinMer(n).By <> 0 Then

                DMinB(m).X = MinMer(n).Bx
                DMinB(m).Y = MinMer(n).By

                m = m + 1
            End If

        Next n

        upDMInB = m

        ReDim Preserve DMinB(upDMInB)


        upDMInC = upMinMer
        ReDim DMinC(upDMInC)


        m = 1

        For n = 1 To upMinMer

            If MinMer(n).Cy <> 0 Then

                DMinC(m).X = MinMer(n).Cx
                DMinC(m).Y = MinMer(n).Cy

                m = m + 1
            End If

        Next n

        upDMInC = m

        ReDim Preserve DMinC(upDMInC)


        upDMInD = upMinMer
        ReDim DMinD(upDMInD)

        m = 1

        For n = 1 To upMinMer

            If MinMer(n).Dy <> 0 Then

                DMinD(m).X = MinMer(n).Dx
                DMinD(m).Y = MinMer(n).Dy

                m = m + 1
            End If

        Next n

        upDMInD = m

        ReDim Preserve DMinD(upDMInD)


        upDMInE = upMinMer
        ReDim DMinE(upDMInE)

        m = 1

        For n = 1 To upMinMer

            If MinMer(n).Ey <> 0 Then

                DMinE(m).X = MinMer(n).Ex
                DMinE(m).Y = MinMer(n).Ey

                m = m + 1
            End If

        Next n

        upDMInE = m

        ReDim Preserve DMinE(upDMInE)


        upDMInF = upMinMer
        ReDim DMinF(upDMInF)

        m = 1

        For n = 1 To upMinMer

            If MinMer(n).Fy <> 0 Then

                DMinF(m).X = MinMer(n).Fx
                DMinF(m).Y = MinMer(n).Fy

                m = m + 1
            End If

        Next n

        upDMInF = m

        ReDim Preserve DMinF(upDMInF)


        upDMInG = upMinMer
        ReDim DMinG(upDMInG)

        m = 1

        For n = 1 To upMinMer

            If MinMer(n).Gy <> 0 Then

                DMinG(m).X = MinMer(n).Gx
                DMinG(m).Y = MinMer(n).Gy

                m = m + 1
            End If

        Next n

        upDMInG = m

        ReDim Preserve DMinG(upDMInG)

        ' *** Tableau affichage des nombres ***

        upnMM = 9
        ReDim nMM(upnMM)

        m = 1

        ' n = 1, 6, 11, …, 41 gives nine passes, which matches upnMM = 9, with m running from 1 to
        ' 9.
        For n = 1 To upLgMM Step 5    ' Affichage des minutes jusqu'à la midi vrai

            ' Tx5 runs -20, -15, …, +20 in step with n, since n = 1 is the -20 minute row; m = 5
            ' (n = 21) gives "M".
            Tx5 = (-25 + (5 * m))

            If Tx5 < 0 Then NumMM = CStr(Tx5) & "m"
            If Tx5 = 0 Then NumMM = "M"
            If Tx5 > 0 Then NumMM = "+" & CStr(Tx5) & "m"

            nMM(m).N = NumMM

            ' *** Longueur des minutes pour déterminer les nombres ***

            Xe = LgMinMer(n).x1
            Ye = LgMinMer(n).y1
            Xs = LgMinMer(n).x2
            Ys = LgMinMer(n).y2

            ' By default a label sits one tenth of the way from the June end toward the first
            ' curve's end. For example, Xs = 10 and Xe = 20 give x = 11.
            nMM(m).x = Xs + (Xe - Xs) / 10
            nMM(m).y = Ys + (Ye - Ys) / 10

            If Déclinaison >= 0 Then

                ' For morning labels with declination ≥ 0, and afternoon labels with declination <
                ' 0, a row whose Ptoc equals LimRDec moves its label to one tenth from the other
                ' end: Xe = 20 and Xs = 10 give x = 19.
                If LgMinMer(n).Ptoc = LimRDec Then

                    If Tx5 < 0 Then

                        nMM(m).x = Xe - (Xe - Xs) / 10
                        nMM(m).y = Ye - (Ye - Ys) / 10


                    End If

                End If

            End If

            ' At or below this absolute latitude, the noon label goes to the midpoint: Xe = 20 and
            ' Xs = 10 give x = 15. The declination tests only touch Tx5 ≠ 0, so their order does
            ' not affect noon.
            If Math.Abs(Latitude) <= 0.4014257279586954 Then

                If Tx5 = 0 Then

                    nMM(m).x = Xe - (Xe - Xs) / 2
                    nMM(m).y = Ye - (Ye - Ys) / 2

                End If

            End If

            If Déclinaison < 0 Then

                If LgMinMer(n).Ptoc = LimRDec Then

                    If Tx5 > 0 Then

                        nMM(m).x = Xe - (Xe - Xs) / 10
                        nMM(m).y = Ye - (Ye - Ys) / 10

                    End If

                End If

            End If

            m = m + 1

        Next


    End Sub
End Class
