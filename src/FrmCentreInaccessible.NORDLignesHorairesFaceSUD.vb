' Builds the hour-line table AABB for a south-facing dial with an inaccessible centre, sweeping
' longitude in hundredths of a degree with a step of 125 (1.25°, five minutes of time). A first
' sweep looks for jumps in the hour-line angle and narrows the start and end longitudes to the
' stretch around the midpoint. It then writes the first and last hours, shifted by the Greenwich
' correction when flagGreenwich is set. A second sweep gives each line its label and angle, calls
' one abCENTREposition routine chosen by CentrePosition to get its end points, then places seven
' declination points along it. Each point is stored as a distance, or as a legend symbol with
' zeroed coordinates. Data moves through shared module state, and the finished table goes to the
' filter and trim routines in a fixed order.
Imports System.Math
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    Private Sub NORDLignesHorairesFaceSUD()

        ' These three symbols are the ones later written into AABB cells: "o" for a point past the
        ' horizon line YSdC, "|o|" for an hour line whose two end x values are zero, and ">|x|<"
        ' for a point outside the frame width or the table height.
        lblAvertissement.Text = " o_ Le soleil est sous l'horizon.         |o|_La droite sort du cadre.         >|+|<_Le point calculé est en dehors de la table."

        Dim H As Integer
        Dim Hdeg, HdegChgt, AtabDepart, lgencoursdépartEGEgr As Double
        ' Longitudes are Long values in hundredths of a degree, so 125 is 1.25°, that is five
        ' minutes of time at 15° per hour.
        Dim lgencours, lgdepart, lgarrivée, lgencoursdepart As Long
        Dim flagSwitchHeure As Boolean

        'Test Ligne horaire sans Greenwich uniquement pour trouver 
        'Boucle pour trouver les lignes horaires SANS GREENWICH; donc définition de la largeur du cadran.

        Dim LgMinTrans As Double = Module1.LgMinTrans
        Dim LgMaxTrans As Double = Module1.LgMaxTrans
        ' This first sizing uses the raw range; the array is dimensioned again once the range has
        ' been narrowed.
        upAABB = (LgMaxTrans - LgMinTrans) / 125
        ReDim AABB(upAABB)

        lgdepart = LgMinTrans
        lgarrivée = LgMaxTrans
        ' Starting at 0 keeps the first comparison from firing: Atan in degrees lies within ±90,
        ' so |0 - Atab| cannot be more than 90.
        AtabDepart = 0
        ' Midpoint of the range. A jump found below it moves the start, and a jump found above it
        ' moves the end.
        lgencoursdepart = Int((LgMaxTrans + LgMinTrans) / 2) / 125 * 125
        For lgencours = LgMinTrans To LgMaxTrans Step 125 '***Le pas change pour aller plus ou moins vite***

            Hdeg = lgencours / 100
            ' Rounds Hdeg down to a multiple of 0.25° while keeping whole 15° hours: 47.6 gives 45
            ' + Int(2.6*4)*0.25 = 47.5. The same rounding is reused throughout.
            HdegChgt = Int((Hdeg - Int(Hdeg / 15) * 15) * 4) * 0.25 + Int(Hdeg / 15) * 15
            CotAnHo = 1 / Tan(HdegChgt * JP_DDR)
            ' Tangent of the hour-line angle from latitude and declination. When the denominator
            ' changes sign, Atan switches branch and the angle jumps by nearly 180°, which the
            ' test below detects.
            TanAtab = (CosLat / (CosDec * CotAnHo + SinDec * SinLat))
            Atab = Atan(TanAtab) * JP_RDD 'ON MULTIPLIE PAR 180/PI*****************

            If Abs(AtabDepart - Atab) > 180 / 2 Then
                If lgencours < lgencoursdepart Then
                    ' At exactly 9125 the start goes one step before the jump, not one step after.
                    If lgencours = 9125 Then
                        lgdepart = lgencours - 125
                        flagSwitchHeure = True 'Flag qui commute les heures XXh00 à XXh01******************************************
                    End If

                    If lgencours <> 9125 Then
                        ' Otherwise the start moves to the step just after the jump; a later jump
                        ' below the midpoint overwrites it.
                        lgdepart = lgencours + 125
                    End If

                ElseIf lgencours > lgencoursdepart Then
                    ' The end is the step just before the jump; each later jump above the midpoint
                    ' overwrites it, so the last one found wins.
                    lgarrivée = lgencours - 125
                End If

            End If

            AtabDepart = Atab

        Next

        'Détermination des limites de longitude (ancien (position OK) et nouveau cadre)


        If flagGreenwich = False Then
            'Procedure sans Greenwich
            LgMinTrans = lgdepart 'lgdépart représente la longitude de départ
            ' Without Greenwich, the narrowed range is used as it stands for the first and last
            ' hours.
            LgMaxTrans = lgarrivée 'lgarrivée représente la longitude d'arrivée
        End If

        If flagGreenwich = True Then
            'Procedure avec Greenwich
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                ' The correction in degrees becomes hundredths, rounded down to whole 125 steps:
                ' lgCorrection 2.6 gives Int(260/125)*125 = 250. East subtracts it and West adds
                ' it. Any other label text leaves LgMinTrans and LgMaxTrans at their Module1
                ' values, not the narrowed ones.
                LgMinTrans = lgdepart - (Int(lgCorrection * 100 / 125) * 125)
                LgMaxTrans = lgarrivée - (Int(lgCorrection * 100 / 125) * 125)
            End If

            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                LgMinTrans = lgdepart + (Int(lgCorrection * 100 / 125) * 125)
                LgMaxTrans = lgarrivée + (Int(lgCorrection * 100 / 125) * 125)
            End If
        End If


        'Définition heures extêmes
        Hdeg = LgMinTrans / 100
        HdegChgt = Int((Hdeg - Int(Hdeg / 15) * 15) * 4) * 0.25 + Int(Hdeg / 15) * 15
        ' Splits the angle into hours and minutes at 4 minutes per degree: 47.5 gives Tx1 = 3 and
        ' Tx2 = Int(2.5*4) = 10, so the text is 3h.10m. and PremH is 190 minutes.
        Tx1 = Int(HdegChgt / 15)
        Tx2 = Int((HdegChgt - Val(Tx1) * 15) * 4)
        PremH = Val(Tx1) * 60 + Val(Tx2)
        txtPremièreHeure.Text = Tx1 & "h." & Tx2 & "m."

        Hdeg = LgMaxTrans / 100
        ' Same split for the last hour, giving DerH in minutes.
        HdegChgt = Int((Hdeg - Int(Hdeg / 15) * 15) * 4) * 0.25 + Int(Hdeg / 15) * 15
        Tx1 = Int(HdegChgt / 15)
        Tx2 = Int((HdegChgt - Val(Tx1) * 15) * 4)
        DerH = Val(Tx1) * 60 + Val(Tx2)
        txtDernièreHeure.Text = Tx1 & "h." & Tx2 & "m."

        'UPAABB défini à partir des longitude de <<trans>>
        upAABB = ((LgMaxTrans - LgMinTrans) / 125) + 2
        ' With an East or West shift, or without Greenwich, both ends move by the same amount, so
        ' the span equals the one swept below. The +2 leaves spare slots past the loop's last
        ' index, and ReDim without Preserve clears the previous table.
        ReDim AABB(upAABB)

        'Valeur LgMin et LgMax de lignes horaires CORRIGEES
        LgMinTrans = lgdepart
        ' The geometry sweep runs on the unshifted longitudes. The Greenwich correction reaches
        ' only the labels and the angle offset EpsiGrw.
        LgMaxTrans = lgarrivée

        H = 0

        For lgencours = LgMinTrans To LgMaxTrans Step 125

            Hdeg = lgencours / 100
            HdegChgt = Int((Hdeg - Int(Hdeg / 15) * 15) * 4) * 0.25 + Int(Hdeg / 15) * 15
            ' Hour value of the line; with Greenwich on, it is overwritten below with the shifted
            ' hour.
            AABB(H).H = HdegChgt / 15

            If flagGreenwich = True Then
                'Procedure avec Greenwich
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    ' The label longitude is the sweep longitude moved by the same 125-step
                    ' correction, converted to degrees and quarter-degree rounded. If the label
                    ' text is neither Est nor Ouest, the value from the previous line, or 0 on the
                    ' first, is reused.
                    lgencoursdépartEGEgr = (lgencours - (Int(lgCorrection * 100 / 125) * 125)) / 100 'Le source est-ouest déclare déjà lgencours avec greenwich***
                    lgencoursdépartEGEgr = Int((lgencoursdépartEGEgr - Int(lgencoursdépartEGEgr / 15) * 15) * 4) * 0.25 + Int(lgencoursdépartEGEgr / 15) * 15
                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    lgencoursdépartEGEgr = (lgencours + (Int(lgCorrection * 100 / 125) * 125)) / 100 'Le source est-ouest déclare déjà lgencours avec greenwich***
                    lgencoursdépartEGEgr = Int((lgencoursdépartEGEgr - Int(lgencoursdépartEGEgr / 15) * 15) * 4) * 0.25 + Int(lgencoursdépartEGEgr / 15) * 15
                End If

                Tx1 = Int(lgencoursdépartEGEgr / 15)
                Tx2 = Int((lgencoursdépartEGEgr - Val(Tx1) * 15) * 4)

                ' Zero minutes marks a whole hour, giving the label "Xh" with flagHeure True;
                ' otherwise the label is "XhYm" with flagHeure False.
                If Int((lgencoursdépartEGEgr - Val(Tx1) * 15) * 4) = 0 Then
                    AABB(H).Heure = Tx1 & "h"
                    AABB(H).flagHeure = True
                Else
                    AABB(H).Heure = Tx1 & "h" & Tx2 & "m"
                    AABB(H).flagHeure = False
                End If

                AABB(H).H = lgencoursdépartEGEgr / 15

            End If

            If flagGreenwich = False Then
                'Procedure sans Greenwich
                Tx1 = Int(HdegChgt / 15)
                Tx2 = Int((HdegChgt - Val(Tx1) * 15) * 4)

                If Int((HdegChgt - Val(Tx1) * 15) * 4) = 0 Then
                    AABB(H).Heure = Tx1 & "h"
                    AABB(H).flagHeure = True
                Else
                    AABB(H).Heure = Tx1 & "h" & Tx2 & "m"
                    AABB(H).flagHeure = False
                End If

            End If

            ' With Greenwich on, EpsiGrw is added for East or subtracted for West before the
            ' tangent. The line's angle is offset while its index and range stay on the unshifted
            ' grid.
            CotAnHo = 1 / Tan(HdegChgt * JP_DDR)

            If flagGreenwich = True Then

                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    CotAnHo = 1 / (Tan(HdegChgt * JP_DDR + EpsiGrw))
                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1 / (Tan(HdegChgt * JP_DDR - EpsiGrw))
                End If
            End If

            TanAtab = (CosLat / (CosDec * CotAnHo + SinDec * SinLat))
            ' Unlike the first sweep, Atab stays in radians here; Azimuth is its supplement from
            ' JP_Pi.
            Atab = Atan(TanAtab)
            Azimuth = JP_Pi - Atab


            Dim DeltaBoussole, BoussoleSourceSud, lgstencours, LgstStyleinac, BetaRad As Double

            ' Angle between the substyle direction AtSst and this hour line. The substyle length
            ' splits into a part along the line (LgstStyleinac) and a part across it. The across
            ' part, combined with StyleDroitinac by Pythagoras, gives lgstencours.
            DeltaBoussole = AtSst - Atab
            BoussoleSourceSud = SousStyleinac * Math.Sin(DeltaBoussole)
            LgstStyleinac = SousStyleinac * Math.Cos(DeltaBoussole)
            lgstencours = Math.Sqrt((Math.Abs(BoussoleSourceSud) ^ 2) + (StyleDroitinac ^ 2))
            ' Positive angle whose tangent is lgstencours over the along-line part. A zero
            ' along-line part makes the ratio infinite, so Atan returns a right angle. It is
            ' replaced by its supplement when PosStyleRécup and Azimuth differ by at least JP_90.
            BetaRad = Math.Abs(Math.Atan(lgstencours / LgstStyleinac))
            If Math.Abs(PosStyleRécup - Azimuth) >= JP_90 Then BetaRad = JP_Pi - BetaRad 'EXPOSITION

            ' After this dispatch the code reads xPA, yPA, xPB, yPB, XcentreINAC, YcentreINAC and
            ' flagCalculRefusé. For a CentrePosition outside 1 to 8 no routine runs, and these
            ' keep whatever they already held.
            If CentrePosition = 1 Then
                abCENTREposition1()
            End If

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

            If CentrePosition = 7 Then
                abCENTREposition7()
            End If

            If CentrePosition = 8 Then
                abCENTREposition8()
            End If

            ' Leaving here stops partway: entries after the current one stay as the ReDim left
            ' them, flagLigneDeclinaison is not set, and none of the filter routines run.
            If flagCalculRefusé = True Then
                Exit Sub
            End If

            Dim LongStyEncours As Double
            ' Distance from the centre to point A, used below to turn each position along the line
            ' into a distance measured from A.
            LongStyEncours = Math.Sqrt((Math.Abs(XcentreINAC - xPA) ^ 2) + (Math.Abs(YcentreINAC - yPA) ^ 2))


            ' End points are stored as text with four decimals, because the same cells can instead
            ' hold a legend symbol.
            AABB(H).Ax = Format(xPA, "#0.0000")
            AABB(H).Ay = Format(yPA, "#0.0000")
            AABB(H).Bx = Format(xPB, "#0.0000")
            AABB(H).By = Format(yPB, "#0.0000")

            ' When both end x values are zero, the line's coordinate cells show the "|o|" legend
            ' symbol.
            If xPA = 0 And xPB = 0 Then
                AABB(H).Ax = "   |o|   "
                AABB(H).Ay = "   |o|   "
                AABB(H).Bx = "   |o|   "
                AABB(H).By = "   |o|   "
                'C'EST un essai aucune inter
                AABB(H).Dec22 = "  >|x|<  "
                AABB(H).Jan21Nov = "  >|x|<  "
                AABB(H).Fev21Oct = "  >|x|<  "
                AABB(H).Mar21Sep = "  >|x|<  "
                AABB(H).Avr21Aou = "  >|x|<  "
                AABB(H).Mai21Jui = "  >|x|<  "
                AABB(H).Juin21 = "  >|x|<  "
            End If

            'LIGNE DÉCLINAISON 23°26'24"

            Dim DEC22MAR21, DeltaTETA, LongUNITAIRE As Double

            'LigneDECLINAISON 23°26'24" du 22 décembre au 21 Mars
            DeltaTETA = BetaRad + JP_DECE * JP_GR
            ' Position of the declination point along the hour line, measured from the centre: the
            ' along-line part of the substyle plus lgstencours times the tangent of BetaRad offset
            ' by this declination.
            LongUNITAIRE = (lgstencours * Math.Tan(DeltaTETA)) + LgstStyleinac 'OK On trouve Lg STYLE

            ' Distance from point A to this point along the line; this is the value shown in the
            ' table.
            DEC22MAR21 = LongUNITAIRE - LongStyEncours


            Dim xPSTYLEinac, yPSTYLEinac As Double
            ' Point on the line through the centre at angle Atab: x grows with the sine, y falls
            ' with the cosine.
            xPSTYLEinac = Module2.XcentreINAC + LongUNITAIRE * Math.Sin(Atab)
            yPSTYLEinac = Module2.YcentreINAC - LongUNITAIRE * Math.Cos(Atab)

            ' Frame-width test with a tolerance of 0.02 on each side. Outside the frame, the cell
            ' gets the outside symbol and slot A is zeroed, with 0,0 standing for no point.
            If xPSTYLEinac <= -0.02 Or xPSTYLEinac >= LargeurCadre + 0.02 Then
                AABB(H).Dec22 = "  >|x|<  "
                AABB(H).xPA = 0
                AABB(H).yPA = 0
            End If

            ' Inside the frame, the distance, angle and point are stored first, and the vertical
            ' checks may then replace them. The checks run in order, so a point past both YSdC and
            ' HauteurTable ends with the outside symbol, not the horizon one.
            If xPSTYLEinac > -0.02 And xPSTYLEinac < LargeurCadre + 0.02 Then
                AABB(H).Dec22 = Format(DEC22MAR21, "#0.0000")
                AABB(H).P = Atab
                AABB(H).xPA = xPSTYLEinac
                AABB(H).yPA = yPSTYLEinac

                If yPSTYLEinac > YSdC Then
                    AABB(H).Dec22 = "    o    "
                    AABB(H).xPA = 0
                    AABB(H).yPA = 0
                End If

                If yPSTYLEinac < 0 Then
                    AABB(H).Dec22 = "  >|x|<  "
                    AABB(H).xPA = 0
                    AABB(H).yPA = 0
                End If

                If yPSTYLEinac > HauteurTable Then
                    AABB(H).Dec22 = "  >|x|<  "
                    AABB(H).xPA = 0
                    AABB(H).yPA = 0
                End If

            End If

            'LIGNE DÉCLINAISON -23°26'24" du 21 Novembre au 21 Janvier
            DeltaTETA = BetaRad + JP_JAN_NOV * JP_GR
            ' Same steps for the next declination, stored in Jan21Nov with point slot B.
            ' AABB(H).xPB is a member of the entry and is separate from the module xPB read above.
            LongUNITAIRE = (lgstencours * Math.Tan(DeltaTETA)) + LgstStyleinac 'OK On trouve Lg STYLE
            DEC22MAR21 = LongUNITAIRE - LongStyEncours

            xPSTYLEinac = Module2.XcentreINAC + LongUNITAIRE * Math.Sin(Atab)
            yPSTYLEinac = Module2.YcentreINAC - LongUNITAIRE * Math.Cos(Atab)
            If xPSTYLEinac <= -0.02 Or xPSTYLEinac >= LargeurCadre + 0.02 Then
                AABB(H).Jan21Nov = "  >|x|<  "
                AABB(H).xPB = 0
                AABB(H).yPB = 0
            End If

            If xPSTYLEinac > -0.02 And xPSTYLEinac < LargeurCadre + 0.02 Then
                AABB(H).Jan21Nov = Format(DEC22MAR21, "#0.0000")
                AABB(H).P = Atab
                AABB(H).xPB = xPSTYLEinac
                AABB(H).yPB = yPSTYLEinac

                If yPSTYLEinac > YSdC Then
                    AABB(H).Jan21Nov = "    o    "
                    AABB(H).xPB = 0
                    AABB(H).yPB = 0
                End If

                If yPSTYLEinac < 0 Then
                    AABB(H).Jan21Nov = "  >|x|<  "
                    AABB(H).xPB = 0
                    AABB(H).yPB = 0
                End If

                If yPSTYLEinac > HauteurTable Then
                    AABB(H).Jan21Nov = "  >|x|<  "
                    AABB(H).xPB = 0
                    AABB(H).yPB = 0
                End If
            End If

            'LIGNE DÉCLINAISON -10°28'02" du 21 Octobre au 22 Février
            DeltaTETA = BetaRad + JP_FEV_OCT * JP_GR
            ' Same steps, stored in Fev21Oct with point slot C.
            LongUNITAIRE = (lgstencours * Math.Tan(DeltaTETA)) + LgstStyleinac 'OK On trouve Lg STYLE
            DEC22MAR21 = LongUNITAIRE - LongStyEncours

            xPSTYLEinac = Module2.XcentreINAC + LongUNITAIRE * Math.Sin(Atab)
            yPSTYLEinac = Module2.YcentreINAC - LongUNITAIRE * Math.Cos(Atab)
            If xPSTYLEinac <= -0.02 Or xPSTYLEinac >= LargeurCadre + 0.02 Then
                AABB(H).Fev21Oct = "  >|x|<  "
                AABB(H).xPC = 0
                AABB(H).yPC = 0
            End If

            If xPSTYLEinac > -0.02 And xPSTYLEinac < LargeurCadre + 0.02 Then
                AABB(H).Fev21Oct = Format(DEC22MAR21, "#0.0000")
                AABB(H).P = Atab
                AABB(H).xPC = xPSTYLEinac
                AABB(H).yPC = yPSTYLEinac

                If yPSTYLEinac > YSdC Then
                    AABB(H).Fev21Oct = "    o    "
                    AABB(H).xPC = 0
                    AABB(H).yPC = 0
                End If

                If yPSTYLEinac < 0 Then
                    AABB(H).Fev21Oct = "  >|x|<  "
                    AABB(H).xPC = 0
                    AABB(H).yPC = 0
                End If

                If yPSTYLEinac > HauteurTable Then
                    AABB(H).Fev21Oct = "  >|x|<  "
                    AABB(H).xPC = 0
                    AABB(H).yPC = 0
                End If
            End If

            'LIGNE DÉCLINAISON 0° du 21 Mars au 21 Septembre
            DeltaTETA = BetaRad + JP_MAR_SEP * JP_GR
            ' Same steps, stored in Mar21Sep with point slot D.
            LongUNITAIRE = (lgstencours * Math.Tan(DeltaTETA)) + LgstStyleinac 'OK On trouve Lg STYLE
            DEC22MAR21 = LongUNITAIRE - LongStyEncours

            xPSTYLEinac = Module2.XcentreINAC + LongUNITAIRE * Math.Sin(Atab)
            yPSTYLEinac = Module2.YcentreINAC - LongUNITAIRE * Math.Cos(Atab)
            If xPSTYLEinac <= -0.02 Or xPSTYLEinac >= LargeurCadre + 0.02 Then
                AABB(H).Mar21Sep = "  >|x|<  "
                AABB(H).xPD = 0
                AABB(H).yPD = 0
            End If

            If xPSTYLEinac > -0.02 And xPSTYLEinac < LargeurCadre + 0.02 Then
                AABB(H).Mar21Sep = Format(DEC22MAR21, "#0.0000")
                AABB(H).P = Atab
                AABB(H).xPD = xPSTYLEinac
                AABB(H).yPD = yPSTYLEinac

                If yPSTYLEinac > YSdC Then
                    AABB(H).Mar21Sep = "    o    "
                    AABB(H).xPD = 0
                    AABB(H).yPD = 0
                End If

                If yPSTYLEinac < 0 Then
                    AABB(H).Mar21Sep = "  >|x|<  "
                    AABB(H).xPD = 0
                    AABB(H).yPD = 0
                End If

                If yPSTYLEinac > HauteurTable Then
                    AABB(H).Mar21Sep = "  >|x|<  "
                    AABB(H).xPD = 0
                    AABB(H).yPD = 0
                End If
            End If

            'LIGNE DÉCLINAISON 10°28'02" du 22 Avril au 21 Août
            DeltaTETA = BetaRad + JP_AVR_AOU * JP_GR
            ' Same steps, stored in Avr21Aou with point slot E.
            LongUNITAIRE = (lgstencours * Math.Tan(DeltaTETA)) + LgstStyleinac 'OK On trouve Lg STYLE
            DEC22MAR21 = LongUNITAIRE - LongStyEncours 'ON OBTIENT LA BONNE VALEUR AVEC SIN'

            xPSTYLEinac = Module2.XcentreINAC + LongUNITAIRE * Math.Sin(Atab)
            yPSTYLEinac = Module2.YcentreINAC - LongUNITAIRE * Math.Cos(Atab)
            If xPSTYLEinac <= -0.02 Or xPSTYLEinac >= LargeurCadre + 0.02 Then
                AABB(H).Avr21Aou = "  >|x|<  "
                AABB(H).xPE = 0
                AABB(H).yPE = 0
            End If

            If xPSTYLEinac > -0.02 And xPSTYLEinac < LargeurCadre + 0.02 Then
                AABB(H).Avr21Aou = Format(DEC22MAR21, "#0.0000")
                AABB(H).P = Atab
                AABB(H).xPE = xPSTYLEinac
                AABB(H).yPE = yPSTYLEinac

                If yPSTYLEinac > YSdC Then
                    AABB(H).Avr21Aou = "    o    "
                    AABB(H).xPE = 0
                    AABB(H).yPE = 0
                End If

                If yPSTYLEinac < 0 Then
                    AABB(H).Avr21Aou = "  >|x|<  "
                    AABB(H).xPE = 0
                    AABB(H).yPE = 0
                End If

                If yPSTYLEinac > HauteurTable Then
                    AABB(H).Avr21Aou = "  >|x|<  "
                    AABB(H).xPE = 0
                    AABB(H).yPE = 0
                End If
            End If

            'LIGNE DÉCLINAISON 15°49'26" du 21 May au 21 Juillet
            DeltaTETA = BetaRad + JP_MAI_JUIL * JP_GR
            ' Same steps, stored in Mai21Jui with point slot F.
            LongUNITAIRE = (lgstencours * Math.Tan(DeltaTETA)) + LgstStyleinac 'OK On trouve Lg STYLE
            DEC22MAR21 = LongUNITAIRE - LongStyEncours

            xPSTYLEinac = Module2.XcentreINAC + LongUNITAIRE * Math.Sin(Atab)
            yPSTYLEinac = Module2.YcentreINAC - LongUNITAIRE * Math.Cos(Atab)
            If xPSTYLEinac <= -0.02 Or xPSTYLEinac >= LargeurCadre + 0.02 Then
                AABB(H).Mai21Jui = "  >|x|<  "
                AABB(H).xPF = 0
                AABB(H).yPF = 0
            End If

            If xPSTYLEinac > -0.02 And xPSTYLEinac < LargeurCadre + 0.02 Then
                AABB(H).Mai21Jui = Format(DEC22MAR21, "#0.0000")
                AABB(H).P = Atab
                AABB(H).xPF = xPSTYLEinac
                AABB(H).yPF = yPSTYLEinac

                If yPSTYLEinac > YSdC Then
                    AABB(H).Mai21Jui = "    o    "
                    AABB(H).xPF = 0
                    AABB(H).yPF = 0
                End If

                If yPSTYLEinac < 0 Then
                    AABB(H).Mai21Jui = "  >|x|<  "
                    AABB(H).xPF = 0
                    AABB(H).yPF = 0
                End If

                If yPSTYLEinac > HauteurTable Then
                    AABB(H).Mai21Jui = "  >|x|<  "
                    AABB(H).xPF = 0
                    AABB(H).yPF = 0
                End If
            End If

            'LIGNE DÉCLINAISON 23°26'24" du 22 Juin au 21 Décembre
            DeltaTETA = BetaRad + JP_JUIN * JP_GR
            ' Same steps, stored in Juin21 with point slot G.
            LongUNITAIRE = (lgstencours * Math.Tan(DeltaTETA)) + LgstStyleinac 'OK On trouve Lg STYLE
            DEC22MAR21 = LongUNITAIRE - LongStyEncours
            xPSTYLEinac = Module2.XcentreINAC + LongUNITAIRE * Math.Sin(Atab)
            yPSTYLEinac = Module2.YcentreINAC - LongUNITAIRE * Math.Cos(Atab)

            If xPSTYLEinac <= -0.02 Or xPSTYLEinac >= LargeurCadre + 0.02 Then
                AABB(H).Juin21 = "  >|x|<  "
                AABB(H).xPG = 0
                AABB(H).yPG = 0
            End If

            If xPSTYLEinac > -0.02 And xPSTYLEinac < LargeurCadre + 0.02 Then
                AABB(H).Juin21 = Format(DEC22MAR21, "#0.0000")
                AABB(H).P = Atab
                AABB(H).xPG = xPSTYLEinac
                AABB(H).yPG = yPSTYLEinac

                If yPSTYLEinac > YSdC Then
                    AABB(H).Juin21 = "    o    "
                    AABB(H).xPG = 0
                    AABB(H).yPG = 0

                End If

                If yPSTYLEinac < 0 Then
                    AABB(H).Juin21 = "  >|x|<  "
                    AABB(H).xPG = 0
                    AABB(H).yPG = 0
                End If

                If yPSTYLEinac > HauteurTable Then
                    AABB(H).Juin21 = "  >|x|<  "
                    AABB(H).xPG = 0
                    AABB(H).yPG = 0
                End If
            End If

            ' One entry per 125 step, so H follows the sweep position from 0.
            H = H + 1

        Next

        ' Reached only when every line in the range was processed without a refusal.
        flagLigneDeclinaison = True

        ' The post-processing routines run on the completed table in this order, ending with
        ' TrimDROITEHORAIRE.
        FiltreHeureDécli()

        FiltreDroitesHORAIRES()

        NORDSUDFiltreLimitesDroitesHORAIRES()


        'Fin droites déclinaison
        TrimDROITEHORAIRE()


    End Sub

End Class
