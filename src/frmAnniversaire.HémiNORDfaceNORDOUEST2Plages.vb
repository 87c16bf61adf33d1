' Builds the table of points where the declination line for DécliAni meets each hour line, over
' two separate time ranges, filling the shared Ani array with one row per 5‑minute step. Hours are
' counted in hundredths of degrees of time from midnight, so 18000 is 12h and each step of 125 is
' 1.25°, which is 5 minutes. Range 1 fills Ani from index 0, a row of asterisks follows it, and
' range 2 comes after that row. FiltrerLaCourbe2Plages then receives the whole array. Several form
' fields (Origine, Report, Tx1, Tx2) carry values from one point to the next.
Imports System.Math
Imports VB = Microsoft.VisualBasic
Partial Public Class frmAnniversaire
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects AniHmin1/AniHMax1 and AniHmin2/AniHMax2 in the same hundredths-of-degree unit.
    ''' CosLat, SinLat, CosDec, SinDec, Sst, AtSst, Sd, DeltaHorizon and LimRDec must already be
    ''' set; nothing here checks them.
    ''' </summary>
    Private Sub HémiNORDfaceNORDOUEST2Plages()

        'Calcul des points des Anivers à la DEC de RecupDeclinaison
        Dim indiceAni As Integer
        Dim pt As Long
        Dim Aser, AzimSer, Ele, Heu, HeuG, Heu1, distS, Asst, ParaH, AngParaH As Double
        Dim AtabSex, AtabSec, Gisementsex, DeciValue As Double
        ' RécupLat goes to Tan unconverted, so it is in radians, while DécliAni is in degrees and
        ' is converted.
        Dim tglat = Tan(RécupLat)
        ' With hours counted from midnight, Acos(tanφ·tanδ) is 180° minus the usual sunrise hour
        ' angle, i.e. the sunrise time in degrees. If |tanφ·tanδ| exceeds 1, Acos returns NaN, and
        ' the end-of-loop tests then never hide a point.
        Dim rdelev As Double = Acos(tglat * Tan(DécliAni * JP_DDR))
        rdelev = rdelev * JP_RDD
        Dim Heu1min1, Heu1max1, Heu1min2, Heu1max2, Heu11, Heu12 As Double
        Dim HeuMinP1, HeuMaxP1 As Long

        '----1ère plage
        Heu1min1 = AniHmin1
        Heu1max1 = AniHMax1

        Heu1min2 = AniHmin2
        Heu1max2 = AniHMax2

        'POINTS A METTRE EN RAPPORT AVEC LES HEURES
        upAni = CInt((Heu1max1 - Heu1min1) / 125)
        ReDim Ani(upAni)
        ' Both ends move in by one step, so the range bounds themselves get no point; e.g.
        ' AniHmin1 = 9000 (6h) gives a first point at 9125 (6h05).
        HeuMinP1 = CLng(Heu1min1) + 125
        HeuMaxP1 = CLng(Heu1max1) - 125

        ' Under Greenwich time the label bounds move by lgCorrection, rounded down to whole 125
        ' steps: earlier for "Est", later for "Ouest". E.g. lgCorrection 9.3 gives Int(930/125) =
        ' 7 steps = 875, i.e. 35 minutes. If the label reads neither word, Heu11 and Heu12 keep
        ' their earlier values.
        If flagGreenwich = False Then Heu11 = HeuMinP1
        If flagGreenwich = False Then Heu12 = HeuMaxP1
        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                Heu11 = HeuMinP1 - Int(lgCorrection * 100 / 125) * 125
                Heu12 = HeuMaxP1 - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                Heu11 = HeuMinP1 + Int((lgCorrection * 100 / 125)) * 125
                Heu12 = HeuMaxP1 + Int((lgCorrection * 100 / 125)) * 125
            End If
        End If

        Heu = Heu11 / 100
        ' Snaps Heu down to a whole quarter degree (one minute of time) within its 15° hour. E.g.
        ' 181.3 gives hour 12 and remainder 1.3·4 = 5.2, truncated to 5, so 181.25, with Tx1 =
        ' "12" and Tx2 = "5".
        Heu1 = Int((Heu - Int(Heu / 15) * 15) * 4) * 0.25 + Int(Heu / 15) * 15
        Tx1 = Int(Heu1 / 15)
        Tx2 = Int((Heu1 - Val(Tx1) * 15) * 4)
        ' PremH and DerH are the first and last label times in minutes since midnight (12h05 gives
        ' 725); they are kept as PremH1/DerH1 for this range.
        PremH = Val(Tx1) * 60 + Val(Tx2)

        Heu = Heu12 / 100
        Heu1 = Int((Heu - Int(Heu / 15) * 15) * 4) * 0.25 + Int(Heu / 15) * 15
        Tx1 = Int(Heu1 / 15)
        Tx2 = Int((Heu1 - Val(Tx1) * 15) * 4)
        DerH = Val(Tx1) * 60 + Val(Tx2)

        PremH1 = PremH
        DerH1 = DerH

        ' Heu12 − Heu11 equals HeuMaxP1 − HeuMinP1, so with n loop points this gives n + 1. The
        ' loop fills indices 0..n−1.
        upAni = CInt((Heu12 - Heu11) / 125 + 2)
        ReDim Ani(upAni)

        ' Returns to the local-time bounds; the loop works from pt and applies any Greenwich shift
        ' point by point.
        Heu11 = HeuMinP1
        Heu12 = HeuMaxP1

        indiceAni = 0

        For pt = HeuMinP1 To HeuMaxP1 Step 125

            Heu = pt / 100
            Heu1 = Int((Heu - Int(Heu / 15) * 15) * 4) * 0.25 + Int(Heu / 15) * 15
            ' H is in hours; under Greenwich it is overwritten below with the shifted hour.
            Ani(indiceAni).H = Heu1 / 15

            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    HeuG = (pt - Int(lgCorrection * 100 / 125) * 125) / 100
                    HeuG = Int((HeuG - Int(HeuG / 15) * 15) * 4) * 0.25 + Int(HeuG / 15) * 15
                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    HeuG = (pt + Int(lgCorrection * 100 / 125) * 125) / 100
                    HeuG = Int((HeuG - Int(HeuG / 15) * 15) * 4) * 0.25 + Int(HeuG / 15) * 15
                End If

                Tx1 = Int(HeuG / 15)

                Tx2 = Int((HeuG - Val(Tx1) * 15) * 4)

                ' A whole hour gets a label like "14h" with flagHeure True; other times get
                ' "14h35m" with False. Tx1 and Tx2 are strings here, so + joins them.
                If Int((HeuG - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(indiceAni).Heure = Tx1 + "h"
                    Ani(indiceAni).flagHeure = True
                Else
                    Ani(indiceAni).Heure = Tx1 + "h" & Tx2 + "m"
                    Ani(indiceAni).flagHeure = False
                End If
                Ani(indiceAni).H = HeuG / 15

            End If

            If flagGreenwich = False Then
                Tx1 = Int(Heu1 / 15)
                Tx2 = Int((Heu1 - Val(Tx1) * 15) * 4)

                If Int((Heu1 - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(indiceAni).Heure = Tx1 + "h"
                    Ani(indiceAni).flagHeure = True
                Else
                    Ani(indiceAni).Heure = Tx1 + "h" & Tx2 + "m"
                    Ani(indiceAni).flagHeure = False
                End If

            End If

            ' The geometry always uses the local Heu1, plus or minus EpsiGrw under Greenwich,
            ' whereas the labels use the step-rounded shift. At exactly 12h, Tan(π) is only near
            ' zero, so CotAnHo is huge and Atab lands near 0 with either sign.
            CotAnHo = 1 / Tan(Heu1 * JP_DDR)

            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Est" Then CotAnHo = 1 / Tan(Heu1 * JP_DDR + EpsiGrw)
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Tan(Heu1 * JP_DDR - EpsiGrw)

            ' Atan keeps Atab between −90 and 90 degrees; Origine and the later steps place it on
            ' the full circle.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Atan(TanAtab) * JP_RDD

            ' Only mornings set Origine here; for Heu of 180 or more it keeps the value left by
            ' the previous point.
            If Heu < 180 And Atab > 0 Then Origine = 0
            If Heu < 180 And Atab < 0 Then Origine = 180


            ' Gisement is a bearing from 0 to 360; e.g. a morning Atab of −30 gives 150.
            Gisement = Origine + Atab

            ' Report is txtReport times tan Atab below 45° and times its reciprocal above, so its
            ' magnitude never exceeds txtReport; signs follow the quadrant. At exactly ±45° no
            ' branch runs, and the previous Report is written again.
            If Gisement >= 0 And Gisement <= 90 Then
                If Atab < 45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)

                Ani(indiceAni).Rpt = Format(Report, "#0.0000 ")

            End If

            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                If Atab < -45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)

                Ani(indiceAni).Rpt = Format(Report, "#0.0000 ")

            End If

            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                If Atab > 45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))

                Ani(indiceAni).Rpt = Format(Report, "#0.0000 ")

            End If

            If Gisement > 270 And Gisement <= 380 Then
                If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab < -45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))

                Ani(indiceAni).Rpt = Format(Report, "#0.0000 ")

            End If

            'affichage des degrés min et sec de 'Atab' et des petits 'a'

            Tx1 = Int(Abs(Atab))
            ' Writes |Atab| as truncated degrees, minutes and seconds; e.g. −32.5125 gives
            ' "-32°30'45''". An exact zero gets no sign.
            AtabSex = Int((Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(AtabSex, "00")
            AtabSec = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(AtabSec, "00")
            If Atab < 0 Then Ani(indiceAni).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Ani(indiceAni).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then Ani(indiceAni).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"


            ' Shows whichever of tan and cot has a magnitude of at most 1, matching the Report
            ' choice.
            If Abs(TanAtab) > 1 Then Ani(indiceAni).TgAhor = Format(1 / TanAtab, "#0.00000")
            If Abs(TanAtab) <= 1 Then Ani(indiceAni).TgAhor = Format(TanAtab, "#0.00000")

            Ani(indiceAni).P = Gisement * JP_DDR

            ' From here Tx1 holds the whole degrees of Gisement, which the horizon tests below
            ' also read.
            Tx1 = Int(Abs(Gisement))
            Gisementsex = Int((Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(Gisementsex, "00")

            If flagOptDegSex = True Then
                ' At local noon the sign of Atab is unreliable, so the label is pinned to 180°00',
                ' or to 200 in the decimal unit given by JP_DDG.
                If pt = 18000 And flagGreenwich = False Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If

                Ani(indiceAni).APosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                DeciValue = Gisement * JP_DDG
                If pt = 18000 And flagGreenwich = False Then DeciValue = 200

                Ani(indiceAni).APosition = Format(DeciValue, "#.00")
            End If

            ' "H" marks bearings within 45° of 0, 180 or 360, and "V" those within 45° of 90 or
            ' 270; this is the same split as the tan/cot choice.
            If Gisement >= 0 And Gisement <= 45 Then Ani(indiceAni).TouC = "H"
            If Gisement > 45 And Gisement <= 135 Then Ani(indiceAni).TouC = "V"
            If Gisement > 135 And Gisement <= 225 Then Ani(indiceAni).TouC = "H"
            If Gisement > 225 And Gisement <= 315 Then Ani(indiceAni).TouC = "V"
            If Gisement > 315 And Gisement <= 380 Then Ani(indiceAni).TouC = "H"

            ' A positive Atab becomes Atab − 180, and mornings then add 180. E.g. morning 30 gives
            ' −150, then 30; morning −30 gives 150; afternoon 30 gives −150; afternoon −30 stays
            ' −30.
            If Atab > 0 Then Atab = -(90 + (90 - Atab))


            If Heu <= 180 And Atab < 0 Then
                Atab = Atab + 180
            End If

            ' Length along the hour line to the DeltaHorizon offset; it grows without bound as
            ' Atab nears ±90.
            LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * JP_DDR))

            ' Splits Sst at angle AtSst − Atab into Ele across the hour line and Aser along it.
            ' distS combines Ele with Sd at right angles.
            ParaH = AtSst - Atab * JP_DDR
            Ele = Sst * Sin(ParaH)
            Aser = Sst * Cos(ParaH)
            distS = Sqrt(Ele ^ 2 + Sd ^ 2)
            ' Atan gives at most 90°; when the bearing differs from RécupPosStyle by 90° to 270°,
            ' the supplement is used instead.
            AzimSer = Abs(Atan(distS / Aser))

            If Abs(RécupPosStyle - Gisement) <= 270 Then
                If Abs(RécupPosStyle - Gisement) >= 90 Then
                    AzimSer = JP_Pi - AzimSer
                End If
            End If

            AngParaH = AzimSer - DécliAni * JP_DDR
            Asst = distS * Tan(AngParaH) + Aser
            ' Tests run in order: beyond LimRDec gives "x", negative gives "|", and past
            ' LimiteHorizon on bearings of 270° and over or 90° and under gives "o". Otherwise the
            ' value is shown and stored in A. Every marker leaves A at 0.
            If Asst > LimRDec Then
                Ani(indiceAni).PAni = "    x    "
                Ani(indiceAni).A = 0
            ElseIf Asst < 0 Then
                Ani(indiceAni).PAni = "    |    "
                Ani(indiceAni).A = 0
            ElseIf Asst > LimiteHorizon And (CInt(Tx1) >= 270) Then
                Ani(indiceAni).PAni = "    o    "
                Ani(indiceAni).A = 0
            ElseIf Asst > LimiteHorizon And (CInt(Tx1) <= 90) Then
                Ani(indiceAni).PAni = "    o    "
                Ani(indiceAni).A = 0
            Else
                Ani(indiceAni).PAni = Format(Asst, "#0.0000")
                Ani(indiceAni).A = Asst
            End If
            ' Points before rdelev are hidden, whatever the tests above decided.
            If Heu1 < rdelev Then Ani(indiceAni).PAni = "    o    " : Ani(indiceAni).A = 0

            indiceAni = indiceAni + 1
        Next

        ' Grows the array by one so that index n, where indiceAni now stands, exists for the
        ' separator row.
        ReDim Preserve Ani(upAni + 1)

        Ani(indiceAni).Heure = "********"
        Ani(indiceAni).Ahor = "***************"
        Ani(indiceAni).TgAhor = "***************"
        Ani(indiceAni).APosDd = "*****************"
        Ani(indiceAni).APosition = "*****************"
        Ani(indiceAni).Rpt = "********"
        Ani(indiceAni).TouC = "*"
        Ani(indiceAni).PAni = "************"


        '----2ème plage
        Dim rdelev2 As Double = 360 - rdelev
        Dim HeuMinP21, HeuMaxP21 As Long

        'POINTS A METTRE EN RAPPORT AVEC LES HEURES

        HeuMinP21 = CLng(Heu1min2) + 125
        HeuMaxP21 = CLng(Heu1max2) - 125

        ' Same bounds and Greenwich shift as range 1; the results go to PremH2/DerH2.
        If flagGreenwich = False Then Heu11 = HeuMinP21
        If flagGreenwich = False Then Heu12 = HeuMaxP21
        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                Heu11 = HeuMinP21 - Int(lgCorrection * 100 / 125) * 125
                Heu12 = HeuMaxP21 - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                Heu11 = HeuMinP21 + Int((lgCorrection * 100 / 125)) * 125
                Heu12 = HeuMaxP21 + Int((lgCorrection * 100 / 125)) * 125
            End If
        End If

        Heu = Heu11 / 100
        Heu1 = Int((Heu - Int(Heu / 15) * 15) * 4) * 0.25 + Int(Heu / 15) * 15
        Tx1 = Int(Heu1 / 15)
        Tx2 = Int((Heu1 - Val(Tx1) * 15) * 4)
        PremH = Val(Tx1) * 60 + Val(Tx2)

        Heu = Heu12 / 100
        Heu1 = Int((Heu - Int(Heu / 15) * 15) * 4) * 0.25 + Int(Heu / 15) * 15
        Tx1 = Int(Heu1 / 15)
        Tx2 = Int((Heu1 - Val(Tx1) * 15) * 4)
        DerH = Val(Tx1) * 60 + Val(Tx2)

        PremH2 = PremH
        DerH2 = DerH

        ' Steps past the separator row, so range 2 starts at n + 1.
        indiceAni = indiceAni + 1

        ' Adds this range's m points, (Heu12 − Heu11)/125 + 1, after the n + 1 rows already used.
        ' The highest slot stays unfilled.
        upAni = upAni + 1 + CInt((Heu12 - Heu11) / 125)
        ReDim Preserve Ani(upAni)

        Heu11 = HeuMinP21
        Heu12 = HeuMaxP21

        For pt = HeuMinP21 To HeuMaxP21 Step 125


            Heu = pt / 100
            Heu1 = Int((Heu - Int(Heu / 15) * 15) * 4) * 0.25 + Int(Heu / 15) * 15
            Ani(indiceAni).H = Heu1 / 15

            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    HeuG = (pt - Int(lgCorrection * 100 / 125) * 125) / 100
                    HeuG = Int((HeuG - Int(HeuG / 15) * 15) * 4) * 0.25 + Int(HeuG / 15) * 15
                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    HeuG = (pt + Int(lgCorrection * 100 / 125) * 125) / 100
                    HeuG = Int((HeuG - Int(HeuG / 15) * 15) * 4) * 0.25 + Int(HeuG / 15) * 15
                End If

                Tx1 = Int(HeuG / 15)

                Tx2 = Int((HeuG - Val(Tx1) * 15) * 4)

                If Int((HeuG - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(indiceAni).Heure = Tx1 + "h"
                    Ani(indiceAni).flagHeure = True
                Else
                    Ani(indiceAni).Heure = Tx1 + "h" & Tx2 + "m"
                    Ani(indiceAni).flagHeure = False
                End If
                Ani(indiceAni).H = HeuG / 15

            End If

            If flagGreenwich = False Then
                Tx1 = Int(Heu1 / 15)
                Tx2 = Int((Heu1 - Val(Tx1) * 15) * 4)

                If Int((Heu1 - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(indiceAni).Heure = Tx1 + "h"
                    Ani(indiceAni).flagHeure = True
                Else
                    Ani(indiceAni).Heure = Tx1 + "h" & Tx2 + "m"
                    Ani(indiceAni).flagHeure = False
                End If

            End If

            CotAnHo = 1 / Tan(Heu1 * JP_DDR)

            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Est" Then CotAnHo = 1 / Tan(Heu1 * JP_DDR + EpsiGrw)
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Tan(Heu1 * JP_DDR - EpsiGrw)

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Atan(TanAtab) * JP_RDD

            ' Unlike range 1, a negative Atab gives 180 before noon and 360 after, and a
            ' non-negative one gives 180. At Heu exactly 180 with a negative Atab, the previous
            ' Origine is kept.
            If Heu < 180 And Atab < 0 Then Origine = 180
            If Heu > 180 And Atab < 0 Then Origine = 360
            If Atab >= 0 Then Origine = 180

            Gisement = Origine + Atab

            If Gisement >= 0 And Gisement <= 90 Then
                If Atab < 45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)

                Ani(indiceAni).Rpt = Format(Report, "#0.0000 ")

            End If

            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                If Atab < -45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)

                Ani(indiceAni).Rpt = Format(Report, "#0.0000 ")

            End If

            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                If Atab > 45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))

                Ani(indiceAni).Rpt = Format(Report, "#0.0000 ")

            End If

            If Gisement > 270 And Gisement <= 380 Then
                If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab < -45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))

                Ani(indiceAni).Rpt = Format(Report, "#0.0000 ")

            End If

            'affichage des degrés min et sec de 'Atab' et des petits 'a'

            Tx1 = Int(Abs(Atab))
            AtabSex = Int((Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(AtabSex, "00")
            AtabSec = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(AtabSec, "00")
            If Atab < 0 Then Ani(indiceAni).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Ani(indiceAni).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then Ani(indiceAni).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"


            If Abs(TanAtab) > 1 Then Ani(indiceAni).TgAhor = Format(1 / TanAtab, "#0.00000")
            If Abs(TanAtab) <= 1 Then Ani(indiceAni).TgAhor = Format(TanAtab, "#0.00000")

            Ani(indiceAni).P = Gisement * JP_DDR

            Tx1 = Int(Abs(Gisement))
            Gisementsex = Int((Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(Gisementsex, "00")

            If flagOptDegSex = True Then
                If pt = 18000 And flagGreenwich = False Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If

                Ani(indiceAni).APosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                DeciValue = Gisement * JP_DDG
                If pt = 18000 And flagGreenwich = False Then DeciValue = 200

                Ani(indiceAni).APosition = Format(DeciValue, "#.00")
            End If

            If Gisement >= 0 And Gisement <= 45 Then Ani(indiceAni).TouC = "H"
            If Gisement > 45 And Gisement <= 135 Then Ani(indiceAni).TouC = "V"
            If Gisement > 135 And Gisement <= 225 Then Ani(indiceAni).TouC = "H"
            If Gisement > 225 And Gisement <= 315 Then Ani(indiceAni).TouC = "V"
            If Gisement > 315 And Gisement <= 380 Then Ani(indiceAni).TouC = "H"

            If Atab > 0 Then Atab = -(90 + (90 - Atab))


            If Heu <= 180 And Atab < 0 Then
                Atab = Atab + 180
            End If

            LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * JP_DDR))

            ParaH = AtSst - Atab * JP_DDR
            Ele = Sst * Sin(ParaH)
            Aser = Sst * Cos(ParaH)
            distS = Sqrt(Ele ^ 2 + Sd ^ 2)
            AzimSer = Abs(Atan(distS / Aser))

            ' Unlike range 1, there is no 270° upper bound, so differences above 270° also take
            ' the supplement.
            If Abs(RécupPosStyle - Gisement) >= 90 Then
                AzimSer = JP_Pi - AzimSer
            End If

            AngParaH = AzimSer - DécliAni * JP_DDR
            Asst = distS * Tan(AngParaH) + Aser
            ' Same value as Asst, so this is the same LimRDec test as in range 1.
            If distS * Tan(AngParaH) + Aser > LimRDec Then
                Ani(indiceAni).PAni = "    x    "
                Ani(indiceAni).A = 0
            ElseIf Asst < 0 Then
                Ani(indiceAni).PAni = "    |    "
                Ani(indiceAni).A = 0

            ElseIf Asst > LimiteHorizon And (CInt(Tx1) >= 270) Then
                Ani(indiceAni).PAni = "    o    "
                Ani(indiceAni).A = 0
            ElseIf Asst > LimiteHorizon And (CInt(Tx1) <= 90) Then
                Ani(indiceAni).PAni = "    o    "
                Ani(indiceAni).A = 0
            Else
                Ani(indiceAni).PAni = Format(Asst, "#0.0000")
                Ani(indiceAni).A = Asst
            End If

            ' Points after 360 − rdelev are hidden.
            If Heu1 > rdelev2 Then Ani(indiceAni).PAni = "    o    " : Ani(indiceAni).A = 0

            indiceAni = indiceAni + 1
        Next

        ' Runs once both ranges and the separator row are in Ani.
        FiltrerLaCourbe2Plages()

    End Sub


End Class
