Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports Microsoft.Win32

Partial Public Class FrmCentreInaccessible
	Inherits System.Windows.Forms.Form

Private Sub MinutesMTmSUD()
        ' Calcule les minutes MTm
        ' d'une station située au SUD du cadran
        Dim I As Integer
        Dim A As Double
        Dim Alpha1 As Double
        Dim Hypoténuse As Double
        Dim h As Double
        Dim BraCosAlpha As Double
        Dim BraSinAlpha As Double
        Dim C As Double
        Dim R As Double
        Dim LgOmbre As Double
        Dim xPtCalc As Double
        Dim yPtCalc As Double
        Dim TxTitre20 As String
        Dim Pas As Double
        Dim Valeur As Single
        Dim i5 As Integer
        TxTitre20 = ""
        lblAvertissement.Visible = True

        ' Index 0 is left unused and the loop fills 1 to 41.
        upMinMer = 41
        ReDim MinMer(upMinMer)

        upLgMM = upMinMer
        ReDim LgMinMer(upLgMM)

        upMinMerInac = 41
        ReDim MinMerInac(upMinMerInac)

        LGmin = 175
        LGmax = 185

        ' A quarter of a degree of hour angle is one minute of time. A goes from 175 to 185 over
        ' the 41 entries, and reaches 180 (noon) at i5 = 20, I = 21.
        Pas = 1 / 4
        i5 = 0
        For I = 1 To upMinMer
            A = LGmin + Pas * i5
            LgMinMer(I).ep = 1
            ' i5 is always I - 1. Code 2 is set at -20, -10, -5, +5, +10 and +20 min, code 3 at
            ' -15 and +15, code 0 at noon, and code 1 on every other minute.
            If i5 = 0 Or i5 = 10 Or i5 = 15 Or i5 = 25 Or i5 = 30 Or i5 = 40 Then LgMinMer(I).ep = 2
            If i5 = 5 Or i5 = 35 Then LgMinMer(I).ep = 3
            If i5 = 20 Then LgMinMer(I).ep = 0

            ' I = 1 gives -20 and I = 41 gives +20. Only I = 21 gives exactly 0 and the "Midi"
            ' label.
            Valeur = -21 + I
            If Valeur < 0 Then TxTitre20 = CStr(Valeur) + "min."
            If Valeur = 0 Then TxTitre20 = "Midi"
            If Valeur > 0 Then TxTitre20 = "+" + CStr(Valeur) + "min."
            MinMerInac(I).MTMHeure = TxTitre20

            ' The factor is pi/180. At A = 180 the tangent is a tiny non-zero double, so CotAnHo
            ' is huge but finite and TanAtab comes out near zero.
            CotAnHo = 1 / Tan(A * JP_DDR)

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            ' Atab is kept in degrees here for Gisement and the text fields. It is recomputed in
            ' radians further down before the geometry uses it.
            Atab = -Atan(TanAtab) * JP_RDD

            Gisement = Origine - Atab

            MinMer(I).P = Gisement * JP_DDR

            ' Conversion du Gisement en degrés sexagésimaux ou en grades

            Tx1 = CStr(Int(Abs(Gisement)))
            ' Int truncates rather than rounds, so 12.999 degrees prints as 12°59'.
            h = Int(((Abs(Gisement) - Val(Tx1)) * 60))
            Tx2 = Format(h, "00")
            If flagOptDegSex = True Then
                MinMer(I).APosition = Tx1 + "°" + Tx2 + "'"
            Else
                If flagOptDegSex = False Then
                    ' JP_DDG is 10/9, which turns degrees into grades (400 per turn).
                    h = (Gisement) * JP_DDG
                    MinMer(I).APosition = Format(h, "#.00")
                End If
            End If

            '----------------------------------------------------------------------------------------   Calculs de l'Azimuth horaire

            Tx1 = CStr(Int(Abs(Atab)))
            h = Int(((Abs(Atab) - Val(Tx1)) * 60))
            Tx2 = Format(h, "00")
            h = Int((((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60))
            Tx3 = Format(h, "00")
            ' When Atab is exactly 0 neither line runs, and Ahor keeps whatever it held before.
            If Atab < 0 Then MinMer(I).Ahor = "-" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            If Atab > 0 Then MinMer(I).Ahor = "+" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"

            '----------------------------------------------------------------------------------------   Calculs de la tangente de l'Azimuth horaire

            If Abs(TanAtab) > 1# Then MinMer(I).TgAhor = Format(1 / TanAtab, "#0.00000")
            If Abs(TanAtab) <= 1 Then MinMer(I).TgAhor = Format(TanAtab, "#0.00000")

            '----------------------------------------------------------------------------------------
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            ' From here on Atab is in radians, and this must come after the degree-based text
            ' above.
            Atab = -Atan(TanAtab)
            ' JP_Pi is pi. Azimuth is compared with GisCentreD and GisCentreA in the
            ' same units, to choose the edge to clip against.
            Azimuth = JP_Pi - Atab
            Alpha1 = AtSst - Atab
            BraSinAlpha = SousStyleinac * Sin(Alpha1)
            BraCosAlpha = SousStyleinac * Cos(Alpha1)
            Hypoténuse = Sqrt(((Abs(BraSinAlpha)) ^ 2) + StyleDroitinac ^ 2)
            ' Atan of a positive ratio stays within 0 to pi/2. It is replaced by its supplement
            ' once Azimuth is at least a quarter turn (1.5708 rad) from PosStyleRécup.
            h = Abs(Atan(Hypoténuse / BraCosAlpha))
            If Abs(PosStyleRécup - Azimuth) >= JP_90 Then h = JP_Pi - h

            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            ' This test comes after the abCENTREposition call for the current minute. When it is
            ' set, the sub exits mid-loop, so later entries keep their ReDim defaults and
            ' FiltrerMinutesMTMDéclinaisonSUD is not run.
            If flagCalculRefusé = True Then Exit Sub

            '----------------------------------------------------------------------------------------   Pour chaque lg-t-m
            ' la lg-t-m inclus le centre de l'INAC
            ' au départ du point A le PMTM n'est jamais celui du solstice d'été (Juin à 21)
            ' On doit donc calculer la longueur-ombre-portée à cette date
            C = Sqrt(Abs(XcentreINAC - xPA) ^ 2 + Abs(YcentreINAC - yPA) ^ 2)
            MinMerInac(I).Ax = Format(xPA, "#0.0000")
            MinMerInac(I).Ay = Format(yPA, "#0.0000")
            MinMerInac(I).Bx = Format(xPB, "#0.0000")
            MinMerInac(I).By = Format(yPB, "#0.0000")

            ' When both xPA and xPB are 0, placeholders replace the coordinates in the table.
            If xPA = 0 And xPB = 0 Then
                MinMerInac(I).Ax = "   |o|   "
                MinMerInac(I).Ay = "   |o|   "
                MinMerInac(I).Bx = "   |o|   "
                MinMerInac(I).By = "   |o|   "
            End If

            '   Pour le Solstice d'été
            A = (h + JP_JUIN * -1 * JP_GR)
            LgOmbre = Hypoténuse * Tan(A) + BraCosAlpha
            ' xPtCalc/yPtCalc keep the raw point for the on-plate tests below. xPti/yPti are the
            ' copy passed to the Trim routines, and the distance below is measured from that copy.
            xPtCalc = XcentreINAC + LgOmbre * Sin(Atab)
            yPtCalc = YcentreINAC - LgOmbre * Cos(Atab)
            ' Calcul des coordonnées Si PMTM sort du cadre
            xPti = XcentreINAC + LgOmbre * Sin(Atab)
            yPti = YcentreINAC - LgOmbre * Cos(Atab)

            ' These three tests split Azimuth into three sectors: up to GisCentreD the right edge
            ' is checked, from there to GisCentreA the bottom (y < 0), and beyond that the left
            ' edge. A point is handed to a Trim routine only when it lies past the edge of its own
            ' sector.
            If Azimuth <= GisCentreD And xPti >= LargeurCadre Then Call TrimADROITE(xPti, yPti)
            If Azimuth > GisCentreD And Azimuth <= GisCentreA And yPti < 0 Then Call TrimEnBas(xPti, yPti)
            If Azimuth > GisCentreA And xPti < 0 Then Call TrimAGauche(xPti, yPti)

            ' Avec ces données, déterminer la longueur d'ombre portée par rapport au centre de l'INAC
            LgOmbre = Sqrt(Abs(xPti - XcentreINAC) ^ 2 + Abs(yPti - YcentreINAC) ^ 2)

            R = LgOmbre - C

            MinMerInac(I).AP1 = Format(R, "#0.0000")
            MinMerInac(I).Juin21 = Format(LgOmbre, "#0.0000")

            Angle = MinMer(I).P
            MinMer(I).Gx = xPti
            MinMer(I).Gy = yPti

            LgMinMer(I).x1 = xPti
            LgMinMer(I).y1 = yPti

            ' Si la lg-t-m coupe la circonférence du cadran
            If xPtCalc > -0.02 And xPtCalc < LargeurCadre + 0.02 And yPtCalc >= 0 Then
                LgOmbre = Hypoténuse * Tan(A) + BraCosAlpha
                R = LgOmbre - C
                MinMerInac(I).Juin21 = Format(R, "#0.0000")
                MinMer(I).Gx = xPtCalc
                MinMer(I).Gy = yPtCalc
            Else
                ' Si la lg-t-m ne coupe pas la circonférence du cadran
                MinMerInac(I).Juin21 = "  >|x|<  "
                Angle = MinMer(I).P
                MinMer(I).Gx = 0
                MinMer(I).Gy = 0
                LgMinMer(I).x1 = xPti
                LgMinMer(I).y1 = yPti
                MinMerInac(I).AP1 = Format(R, "#0.0000")
            End If


            '   Pour le Solstice d'hiver
            A = (h + JP_JAN_NOV * -1 * JP_GR)
            LgOmbre = Hypoténuse * Tan(A) + BraCosAlpha
            xPtCalc = XcentreINAC + LgOmbre * Sin(Atab)
            yPtCalc = YcentreINAC - LgOmbre * Cos(Atab)
            ' Calcul des coordonnées Si PMTM sort du cadre
            xPti = XcentreINAC + LgOmbre * Sin(Atab)
            yPti = YcentreINAC - LgOmbre * Cos(Atab)

            If Azimuth <= GisCentreD And xPti >= LargeurCadre Then Call TrimADROITE(xPti, yPti)
            If Azimuth > GisCentreD And Azimuth <= GisCentreA And yPti < 0 Then Call TrimEnBas(xPti, yPti)
            If Azimuth > GisCentreA And xPti < 0 Then Call TrimAGauche(xPti, yPti)

            ' Avec ces données, déterminer la longueur d'ombre portée par rapport au centre de l'INAC
            LgOmbre = Sqrt(Abs(xPti - XcentreINAC) ^ 2 + Abs(yPti - YcentreINAC) ^ 2)

            R = LgOmbre - C

            MinMerInac(I).Jan21Nov = Format(R, "#0.0000")

            Angle = MinMer(I).P

            MinMer(I).Bx = xPti
            MinMer(I).By = yPti

            ' Si la lg-t-m coupe la circonférence du cadran
            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And yPtCalc >= 0 Then
                LgOmbre = Hypoténuse * Tan(A) + BraCosAlpha
                R = LgOmbre - C
                MinMerInac(I).Jan21Nov = Format(R, "#0.0000")

                Angle = MinMer(I).P
                MinMer(I).Bx = xPtCalc
                MinMer(I).By = yPtCalc
            End If
            ' Si la lg-t-m a le pied du Style dans le cadran
            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And yPtCalc < 0 Then
                MinMerInac(I).Jan21Nov = "  >|x|<  "
                MinMer(I).Bx = 0
                MinMer(I).By = 0
            End If
            ' Si la lg-t-m est hors du cadran, à gauche ou à droite
            If xPtCalc <= -0.02 Or xPtCalc >= LargeurCadre + 0.02 Then
                MinMerInac(I).Jan21Nov = "  >|x|<  "
                MinMer(I).Bx = 0
                MinMer(I).By = 0
            End If


            '   Pour le Solstice de février
            A = (h + JP_FEV_OCT * -1 * JP_GR)
            LgOmbre = Hypoténuse * Tan(A) + BraCosAlpha
            R = LgOmbre - C
            xPtCalc = XcentreINAC + LgOmbre * Sin(Atab)
            yPtCalc = YcentreINAC - LgOmbre * Cos(Atab)
            ' Calcul des coordonnées Si PMTM sort du cadre
            xPti = XcentreINAC + LgOmbre * Sin(Atab)
            yPti = YcentreINAC - LgOmbre * Cos(Atab)

            If Azimuth <= GisCentreD And xPti >= LargeurCadre Then Call TrimADROITE(xPti, yPti)
            If Azimuth > GisCentreD And Azimuth <= GisCentreA And yPti < 0 Then Call TrimEnBas(xPti, yPti)
            If Azimuth > GisCentreA And xPti < 0 Then Call TrimAGauche(xPti, yPti)

            ' Avec ces données, déterminer la longueur d'ombre portée par rapport au centre de l'INAC
            LgOmbre = Sqrt(Abs(xPti - XcentreINAC) ^ 2 + Abs(yPti - YcentreINAC) ^ 2)

            R = LgOmbre - C

            MinMerInac(I).Fev21Oct = Format(R, "#0.0000")

            Angle = MinMer(I).P

            MinMer(I).Cx = xPti
            MinMer(I).Cy = yPti

            ' Si la lg-t-m coupe la circonférence du cadran
            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And yPtCalc >= 0 Then
                LgOmbre = Hypoténuse * Tan(A) + BraCosAlpha
                R = LgOmbre - C
                MinMerInac(I).Fev21Oct = Format(R, "#0.0000")

                Angle = MinMer(I).P

                MinMer(I).Cx = xPtCalc
                MinMer(I).Cy = yPtCalc
            End If
            ' Si la lg-t-m a le pied du Style dans le cadran
            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And yPtCalc < 0 Then
                MinMerInac(I).Fev21Oct = "  >|x|<  "
                MinMer(I).Cx = 0
                MinMer(I).Cy = 0
            End If
            ' Si la lg-t-m est hors du cadran, à gauche ou à droite
            If xPtCalc <= -0.02 Or xPtCalc >= LargeurCadre + 0.02 Then
                MinMerInac(I).Fev21Oct = "  >|x|<  "
                MinMer(I).Cx = 0
                MinMer(I).Cy = 0
            End If


            '----------------------------------------------------------------------------------------------------------   Pour le Solstice de mars
            A = (h + JP_MAR_SEP * -1 * JP_GR)
            LgOmbre = Hypoténuse * Tan(A) + BraCosAlpha
            xPtCalc = XcentreINAC + LgOmbre * Sin(Atab)
            yPtCalc = YcentreINAC - LgOmbre * Cos(Atab)
            ' Calcul des coordonnées Si PMTM sort du cadre
            xPti = XcentreINAC + LgOmbre * Sin(Atab)
            yPti = YcentreINAC - LgOmbre * Cos(Atab)

            If Azimuth <= GisCentreD And xPti >= LargeurCadre Then Call TrimADROITE(xPti, yPti)
            If Azimuth > GisCentreD And Azimuth <= GisCentreA And yPti < 0 Then Call TrimEnBas(xPti, yPti)
            If Azimuth > GisCentreA And xPti < 0 Then Call TrimAGauche(xPti, yPti)

            ' Avec ces données, déterminer la longueur d'ombre portée par rapport au centre de l'INAC
            LgOmbre = Sqrt(Abs(xPti - XcentreINAC) ^ 2 + Abs(yPti - YcentreINAC) ^ 2)

            R = LgOmbre - C

            MinMerInac(I).Mar21Sep = Format(R, "#0.0000")

            Angle = MinMer(I).P

            MinMer(I).Dx = xPti
            MinMer(I).Dy = yPti

            ' Si la lg-t-m coupe la circonférence du cadran
            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And yPtCalc >= 0 Then
                LgOmbre = Hypoténuse * Tan(A) + BraCosAlpha
                R = LgOmbre - C
                MinMerInac(I).Mar21Sep = Format(R, "#0.0000")

                Angle = MinMer(I).P

                MinMer(I).Dx = xPtCalc
                MinMer(I).Dy = yPtCalc
            End If
            ' Si la lg-t-m a le pied du Style dans le cadran
            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And yPtCalc < 0 Then
                MinMerInac(I).Mar21Sep = "  >|x|<  "
                MinMer(I).Dx = 0
                MinMer(I).Dy = 0
            End If
            ' Si la lg-t-m est hors du cadran, à gauche ou à droite
            If xPtCalc <= -0.02 Or xPtCalc >= LargeurCadre + 0.02 Then
                MinMerInac(I).Mar21Sep = "  >|x|<  "
                MinMer(I).Dx = 0
                MinMer(I).Dy = 0
            End If


            '   Pour le Solstice d'avril
            A = (h + JP_AVR_AOU * -1 * JP_GR)
            LgOmbre = Hypoténuse * Tan(A) + BraCosAlpha
            xPtCalc = XcentreINAC + LgOmbre * Sin(Atab)
            yPtCalc = YcentreINAC - LgOmbre * Cos(Atab)
            ' Calcul des coordonnées Si PMTM sort du cadre
            xPti = XcentreINAC + LgOmbre * Sin(Atab)
            yPti = YcentreINAC - LgOmbre * Cos(Atab)

            If Azimuth <= GisCentreD And xPti >= LargeurCadre Then Call TrimADROITE(xPti, yPti)
            If Azimuth > GisCentreD And Azimuth <= GisCentreA And yPti < 0 Then Call TrimEnBas(xPti, yPti)
            If Azimuth > GisCentreA And xPti < 0 Then Call TrimAGauche(xPti, yPti)

            ' Avec ces données, déterminer la longueur d'ombre portée par rapport au centre de l'INAC
            LgOmbre = Sqrt(Abs(xPti - XcentreINAC) ^ 2 + Abs(yPti - YcentreINAC) ^ 2)

            R = LgOmbre - C

            MinMerInac(I).Avr21Aou = Format(R, "#0.0000")

            Angle = MinMer(I).P

            MinMer(I).Ex = xPti
            MinMer(I).Ey = yPti

            ' Si la lg-t-m coupe la circonférence du cadran
            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And yPtCalc >= 0 Then
                LgOmbre = Hypoténuse * Tan(A) + BraCosAlpha
                R = LgOmbre - C
                MinMerInac(I).Avr21Aou = Format(R, "#0.0000")

                Angle = MinMer(I).P

                MinMer(I).Ex = xPtCalc
                MinMer(I).Ey = yPtCalc
            End If
            ' Si la lg-t-m a le pied du Style dans le cadran
            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And yPtCalc < 0 Then
                MinMerInac(I).Avr21Aou = "  >|x|<  "
                MinMer(I).Ex = 0
                MinMer(I).Ey = 0
            End If
            ' Si la lg-t-m est hors du cadran, à gauche ou à droite
            If xPtCalc <= -0.02 Or xPtCalc >= LargeurCadre + 0.02 Then
                MinMerInac(I).Avr21Aou = "  >|x|<  "
                MinMer(I).Ex = 0
                MinMer(I).Ey = 0
            End If


            '----------------------------------------------------------------------------------------------------------   Pour le Solstice de mai
            A = (h + JP_MAI_JUIL * -1 * JP_GR)
            LgOmbre = Hypoténuse * Tan(A) + BraCosAlpha
            xPtCalc = XcentreINAC + LgOmbre * Sin(Atab)
            yPtCalc = YcentreINAC - LgOmbre * Cos(Atab)
            ' Calcul des coordonnées Si PMTM sort du cadre
            xPti = XcentreINAC + LgOmbre * Sin(Atab)
            yPti = YcentreINAC - LgOmbre * Cos(Atab)

            If Azimuth <= GisCentreD And xPti >= LargeurCadre Then Call TrimADROITE(xPti, yPti)
            If Azimuth > GisCentreD And Azimuth <= GisCentreA And yPti < 0 Then Call TrimEnBas(xPti, yPti)
            If Azimuth > GisCentreA And xPti < 0 Then Call TrimAGauche(xPti, yPti)

            ' Avec ces données, déterminer la longueur d'ombre portée par rapport au centre de l'INAC
            LgOmbre = Sqrt(Abs(xPti - XcentreINAC) ^ 2 + Abs(yPti - YcentreINAC) ^ 2)

            R = LgOmbre - C

            MinMerInac(I).Mai21Jui = Format(R, "#0.0000")

            Angle = MinMer(I).P

            MinMer(I).Fx = xPti
            MinMer(I).Fy = yPti

            ' Si la lg-t-m coupe la circonférence du cadran
            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And yPtCalc >= 0 Then
                LgOmbre = Hypoténuse * Tan(A) + BraCosAlpha
                R = LgOmbre - C
                MinMerInac(I).Mai21Jui = Format(R, "#0.0000")

                Angle = MinMer(I).P

                MinMer(I).Fx = xPtCalc
                MinMer(I).Fy = yPtCalc
            End If
            ' Si la lg-t-m a le pied du Style dans le cadran
            If xPti > -0.02 And xPti < LargeurCadre + 0.02 And yPtCalc < 0 Then
                MinMerInac(I).Mai21Jui = "  >|x|<  "
                MinMer(I).Fx = 0
                MinMer(I).Fy = 0
            End If
            ' Si la lg-t-m est hors du cadran, à gauche ou à droite
            If xPtCalc <= -0.02 Or xPtCalc >= LargeurCadre + 0.02 Then
                MinMerInac(I).Mai21Jui = "  >|x|<  "
                MinMer(I).Fx = 0
                MinMer(I).Fy = 0
            End If

            '----------------------------------------------------------------------------------------------------------   Pour le Solstice de décembres
            A = (h + JP_DECE * -1 * JP_GR)
            LgOmbre = Hypoténuse * Tan(A) + BraCosAlpha
            R = LgOmbre - C
            xPtCalc = XcentreINAC + LgOmbre * Sin(Atab)
            yPtCalc = YcentreINAC - LgOmbre * Cos(Atab)
            ' Calcul des coordonnées Si PMTM sort du cadre
            xPti = XcentreINAC + LgOmbre * Sin(Atab)
            yPti = YcentreINAC - LgOmbre * Cos(Atab)

            If Azimuth <= GisCentreD And xPti >= LargeurCadre Then Call TrimADROITE(xPti, yPti)
            If Azimuth > GisCentreD And Azimuth <= GisCentreA And yPti < 0 Then Call TrimEnBas(xPti, yPti)
            If Azimuth > GisCentreA And xPti < 0 Then Call TrimAGauche(xPti, yPti)

            ' Avec ces données, déterminer la longueur d'ombre portée par rapport au centre de l'INAC
            LgOmbre = Sqrt(Abs(xPti - XcentreINAC) ^ 2 + Abs(yPti - YcentreINAC) ^ 2)

            R = LgOmbre - C

            ' Si la lg-t-m coupe la circonférence du cadran
            If yPti >= 0 Then
                MinMerInac(I).Dec22 = Format(LgOmbre, "#0.0000")

                Angle = MinMer(I).P

                LgMinMer(I).x2 = xPti
                LgMinMer(I).y2 = yPti

                MinMerInac(I).AP2 = Format(R, "#0.0000")
            End If

            If xPtCalc > -0.02 And xPtCalc < LargeurCadre + 0.02 And yPtCalc >= 0 Then
                LgOmbre = Hypoténuse * Tan(A) + BraCosAlpha
                R = LgOmbre - C
                MinMerInac(I).Dec22 = Format(R, "#0.0000")
                ' The December point goes into Ax/Ay and feeds DMinA. The June point is in Gx/Gy
                ' and feeds DMinG.
                MinMer(I).Ax = xPtCalc
                MinMer(I).Ay = yPtCalc
            Else
                ' Si la lg-t-m ne coupe pas la circonférence du cadran
                MinMerInac(I).Dec22 = "  >|x|<  "
                Angle = MinMer(I).P
                MinMer(I).Ax = 0
                MinMer(I).Ay = 0
                LgMinMer(I).x2 = xPti
                LgMinMer(I).y2 = yPti
                MinMerInac(I).AP2 = Format(R, "#0.0000")
            End If

            ' The comparison is made on the 4-decimal text, so lengths that agree to 0.0001 are
            ' treated as equal and shown as placeholders.
            If MinMerInac(I).AP1 = MinMerInac(I).AP2 Then
                MinMerInac(I).Dec22 = "  >|x|<  "
                MinMerInac(I).AP1 = "      /   "
                MinMerInac(I).AP2 = "      /   "
            End If

            i5 = i5 + 1
        Next I

        Call FiltrerMinutesMTMDéclinaisonSUD()

    End Sub

    ''' <summary>
    ''' Each block compacts the non-zero points of one date into a 1-based array. A real point whose
    ''' y is exactly 0 is dropped as well.
    ''' </summary>
    Private Sub FiltrerMinutesMTMDéclinaisonSUD()
        Dim J As Integer
        Dim I As Integer
        Dim x1 As Single
        Dim y1 As Single
        Dim x2 As Single
        Dim y2 As Single
        Dim TxTitre2 As String = ""
        Dim Valeur As Single

        upDMInA = upMinMer
        ReDim DMinA(upDMInA)
        J = 1
        For I = 1 To upMinMer
            If MinMer(I).Ay <> 0 Then
                DMinA(J).X = MinMer(I).Ax
                DMinA(J).Y = MinMer(I).Ay
                J = J + 1
            End If
        Next I
        ' J is one past the last stored point. For example, 30 kept points give upper bound 31,
        ' with that last slot left at its default; index 0 is never used.
        upDMInA = J
        ReDim Preserve DMinA(upDMInA)

        upDMInB = upMinMer
        ReDim DMinB(upDMInB)
        J = 1
        For I = 1 To upMinMer
            If MinMer(I).By <> 0 Then
                DMinB(J).X = MinMer(I).Bx
                DMinB(J).Y = MinMer(I).By
                J = J + 1
            End If
        Next I
        upDMInB = J
        ReDim Preserve DMinB(upDMInB)

        upDMInC = upMinMer
        ReDim DMinC(upDMInC)
        J = 1
        For I = 1 To upMinMer
            If MinMer(I).Cy <> 0 Then
                DMinC(J).X = MinMer(I).Cx
                DMinC(J).Y = MinMer(I).Cy
                J = J + 1
            End If
        Next I
        upDMInC = J
        ReDim Preserve DMinC(upDMInC)

        upDMInD = upMinMer
        ReDim DMinD(upDMInD)
        J = 1
        For I = 1 To upMinMer
            If MinMer(I).Dy <> 0 Then
                DMinD(J).X = MinMer(I).Dx
                DMinD(J).Y = MinMer(I).Dy
                J = J + 1
            End If
        Next I
        upDMInD = J
        ReDim Preserve DMinD(upDMInD)

        upDMInE = upMinMer
        ReDim DMinE(upDMInE)
        J = 1
        For I = 1 To upMinMer
            If MinMer(I).Ey <> 0 Then
                DMinE(J).X = MinMer(I).Ex
                DMinE(J).Y = MinMer(I).Ey
                J = J + 1
            End If
        Next I
        upDMInE = J
        ReDim Preserve DMinE(upDMInE)

        upDMInF = upMinMer
        ReDim DMinF(upDMInF)
        J = 1
        For I = 1 To upMinMer
            If MinMer(I).Fy <> 0 Then
                DMinF(J).X = MinMer(I).Fx
                DMinF(J).Y = MinMer(I).Fy
                J = J + 1
            End If
        Next I
        upDMInF = J
        ReDim Preserve DMinF(upDMInF)

        upDMInG = upMinMer
        ReDim DMinG(upDMInG)
        J = 1
        For I = 1 To upMinMer
            If MinMer(I).Gy <> 0 Then
                DMinG(J).X = MinMer(I).Gx
                DMinG(J).Y = MinMer(I).Gy
                J = J + 1
            End If
        Next I
        upDMInG = J
        ReDim Preserve DMinG(upDMInG)

        ' Calcul des coordonnées examinées pour placer les valeurs N-t-m = Nadir-temps-moyen
        upnMM = 9 '     Valeurs affichées de 5 en 5 minutes : -20m à +20m, M = midi
        ReDim nMM(upnMM)
        J = 1
        For I = 1 To upLgMM Step 5
            Valeur = -25 + 5 * J
            If Valeur < 0 Then
                TxTitre2 = CStr(Valeur) + "m"
            End If
            If Valeur = 0 Then
                TxTitre2 = "M"
            End If
            If Valeur > 0 Then
                TxTitre2 = "+" + CStr(Valeur) + "m"
            End If
            nMM(J).N = TxTitre2
            x1 = LgMinMer(I).x1
            y1 = LgMinMer(I).y1
            x2 = LgMinMer(I).x2
            y2 = LgMinMer(I).y2
            ' By default the label sits a tenth of the way from the (x2, y2) end toward (x1, y1).
            nMM(J).x = x2 + (x1 - x2) / 10
            nMM(J).y = y2 + (y1 - y2) / 10
            ' pas en MGC lorsque la lg-t-m sort du cadran
            If Déclinaison >= 0 Then
                If LgMinMer(I).Ptoc = LimRDec Then
                    If Valeur < 0 Then
                        nMM(J).x = x1 - (x1 - x2) / 10
                        nMM(J).y = y1 - (y1 - y2) / 10
                    End If
                End If
            End If
            ' pas en MGC lorsque l'Latitude est < au Tropique du Cancer
            If Abs(Latitude) <= 0.4014257279586954 Then
                If Valeur = 0 Then
                    nMM(J).x = x1 - (x1 - x2) / 2
                    nMM(J).y = y1 - (y1 - y2) / 2
                End If
            End If
            ' With Déclinaison < 0 the same shift applies to positive minutes. Noon is never
            ' affected by either Déclinaison branch.
            If Déclinaison < 0 Then
                If LgMinMer(I).Ptoc = LimRDec Then
                    If Valeur > 0 Then
                        nMM(J).x = x1 - (x1 - x2) / 10
                        nMM(J).y = y1 - (y1 - y2) / 10
                    End If
                End If
            End If
            J = J + 1
        Next I

    End Sub

End Class
