' Fills the shared Ani table with one row per 125-unit step (1.25° of hour angle, five minutes of
' time) across two hour ranges, AniHmin1–AniHMax1 and AniHmin2–AniHMax2, with a row of asterisks
' between them, and then calls FiltrerLaCourbe2Plages. For each step it derives the time label,
' the hour-line angle Atab from the shared latitude and dial sines and cosines, and Gisement, the
' bearing of the line from north on the dial. It also works out the frame offsets and text forms,
' then the distance along that hour line of the point for the day whose declination is DécliAni.
' Both loops run the same pipeline and differ in the Origine quadrant cases, the style-side test
' and the Acosphi cut-off. Hour angles count from midnight, so 18000 hundredths of a degree is
' noon. The Greenwich option shifts labels by whole 125-step multiples of lgCorrection.
Partial Public Class frmAnniversaire
    Inherits System.Windows.Forms.Form

    Private Sub HémiSUDfaceSUDOUEST2Plages()
        Dim I As Long
        Dim J As Integer
        Dim H, EqH, HMG As Double
        Dim ATSD, Y, X, DX, DY, DY2, ARSD, ARS0, RDSD, ARD0, AIJJM, YIJJM As Double
        Dim Acosphi As Double
        Dim Hmin1 As Double, HMax1 As Double, Hmin2 As Double, HMax2 As Double, Hamin As Long, Hamax As Long
        Dim Hamin2 As Long, Hamax2 As Long
        Dim o12 As Double, d12 As Double, N As Double, R As Double, S As Double, D As Double
        Dim arrse, Arrse2 As Double
        Dim vRD As Double, H0 As Double, aRx As Double, rStDéc As Double
        Dim Hmin3, HMax3 As Double

        'Calcul de la limite de sin0=0 aux solstices 
        Acosphi = Math.Acos(TanLat * Math.Tan(DécliAni * JP_DDR))
        ' Acosphi is acos(TanLat·tan DécliAni) in degrees. On this midnight-based scale it cuts
        ' the first range from below and, through EqH = 360 − Acosphi, the second from above. For
        ' example, Acosphi = 75 cuts at 75° (5h) and at 285° (19h). When the product exceeds 1 in
        ' magnitude, Math.Acos gives NaN, every later comparison with it is false, and no row is
        ' cut.
        Acosphi = Acosphi * JP_RDD
        Hmin1 = AniHmin1
        HMax1 = AniHMax1
        Hmin2 = AniHmin2
        HMax2 = AniHMax2
        upAni = ((HMax1 - Hmin1) / 125)
        '**********calcul des heures entieres
        ReDim Ani(upAni)
        ' Bounds are in hundredths of a degree. Stepping 125 in from each end keeps the range
        ' endpoints themselves out of the table.
        Hamin = (CLng(Hmin1) + 125)
        Hamax = (CLng(HMax1) - 125)
        If flagGreenwich = False Then
            Hmin1 = Hamin
            HMax1 = Hamax
        End If
        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                ' The Greenwich shift is lgCorrection rounded down to whole 125 steps:
                ' lgCorrection = 2.3 gives Int(230/125)·125 = 125, that is 1.25°. Est subtracts it
                ' and Ouest adds it, so both bounds move together and their difference stays the
                ' same.
                Hmin1 = Hamin - Int(lgCorrection * 100 / 125) * 125
                HMax1 = Hamax - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                Hmin1 = Hamin + Int(lgCorrection * 100 / 125) * 125
                HMax1 = Hamax + Int(lgCorrection * 100 / 125) * 125
            End If
        End If
        ' Turns the shifted first bound into minutes from midnight. d12 floors o12 to a quarter
        ' degree (one minute of time), Tx1 is the whole hours and Tx2 the leftover minutes. For
        ' example, 4625 gives 46.25°, which is 3 h 5 min, so PremH = 185.
        o12 = Hmin1 / 100
        d12 = Int((o12 - Int(o12 / 15) * 15) * 4) * 0.25 + Int(o12 / 15) * 15
        Tx1 = Int(d12 / 15)
        Tx2 = Int((d12 - Val(Tx1) * 15) * 4)
        PremH = Val(Tx1) * 60 + Val(Tx2)
        ' The same conversion on the upper bound gives DerH.
        o12 = HMax1 / 100
        d12 = Int((o12 - Int(o12 / 15) * 15) * 4) * 0.25 + Int(o12 / 15) * 15
        Tx1 = Int(d12 / 15)
        Tx2 = Int((d12 - Val(Tx1) * 15) * 4)
        DerH = Val(Tx1) * 60 + Val(Tx2)
        '*****************************************************************************************
        PremH1 = PremH
        DerH1 = DerH
        ' Sized two beyond (HMax1 − Hmin1)/125. The loop fills one fewer than that quotient, since
        ' both ends were pulled in by 125, so the separator row written after the loop still fits.
        upAni = ((HMax1 - Hmin1) / 125) + 2
        ReDim Ani(upAni)
        ' The loop runs on the unshifted bounds. The Greenwich offset is applied to each row's
        ' label through HMG instead.
        Hmin1 = Hamin
        HMax1 = Hamax
        J = 0
        For I = Hmin1 To HMax1 Step 125
            o12 = I / 100
            d12 = Int((o12 - Int(o12 / 15) * 15) * 4) * 0.25 + Int(o12 / 15) * 15
            ' H starts as the local hour in fractional form, e.g. 46.25/15 = 3.0833. The Greenwich
            ' branch overwrites it with the shifted hour.
            Ani(J).H = d12 / 15
            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    ' HMG applies the whole-step offset and the quarter-degree floor to give the
                    ' label time. For example, I = 4625 with an Est offset of 125 gives 45°, which
                    ' prints "3h" with flagHeure True.
                    HMG = (I - Int(lgCorrection * 100 / 125) * 125) / 100    'HMG Heure à Greenwich
                    HMG = Int((HMG - Int(HMG / 15) * 15) * 4) * 0.25 + Int(HMG / 15) * 15
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    HMG = (I + Int(lgCorrection * 100 / 125) * 125) / 100    'HMG Heure à Greenwich
                    HMG = Int((HMG - Int(HMG / 15) * 15) * 4) * 0.25 + Int(HMG / 15) * 15
                End If
                Tx1 = Int(HMG / 15)
                Tx2 = Int((HMG - Val(Tx1) * 15) * 4)
                ' flagHeure marks rows that fall on a whole hour; their minute part is zero and
                ' the label leaves minutes out.
                If Int((HMG - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(J).Heure = Tx1 + "h"
                    Ani(J).flagHeure = True
                Else
                    Ani(J).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(J).flagHeure = False
                End If
                Ani(J).H = HMG / 15
            End If
            If flagGreenwich = False Then
                ' Without the Greenwich shift the label comes from d12 itself, e.g. 46.25° prints
                ' "3h5m".
                Tx1 = Int(d12 / 15)
                Tx2 = Int((d12 - Val(Tx1) * 15) * 4)
                If Int((d12 - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(J).Heure = Tx1 + "h"
                    Ani(J).flagHeure = True
                Else
                    Ani(J).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(J).flagHeure = False
                End If
            End If

            ' CotAnHo is the cotangent of the hour angle, moved by EpsiGrw in Greenwich mode
            ' (added for Est, subtracted for Ouest). At d12 = 180 (noon) the tangent is near zero,
            ' so CotAnHo becomes huge and TanAtab nearly zero.
            CotAnHo = 1 / Math.Tan(d12 * JP_DDR)
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Est" Then
                CotAnHo = 1 / Math.Tan(d12 * JP_DDR + EpsiGrw)
            End If
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Ouest" Then
                CotAnHo = 1 / Math.Tan(d12 * JP_DDR - EpsiGrw)
            End If
            ' Combines the shared CosLat, SinLat, CosDec and SinDec with the hour cotangent. Since
            ' Atab = −atan(TanAtab) in degrees, Atab lies strictly between −90 and 90 and
            ' tan(Atab) equals −TanAtab.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Math.Atan(TanAtab) * JP_RDD
            ' Origine places Atab in its quadrant to form Gisement, from 0 to 360. Before noon a
            ' positive Atab is measured from 180 and a non-positive one from 360; after noon a
            ' negative one from 180 and a non-negative one from 0. For example, o12 = 150 with
            ' Atab = 20 gives 200, and with Atab = −20 gives 340.
            If o12 <= 180 And Atab > 0 Then
                Origine = 180
            End If
            If o12 <= 180 And Atab <= 0 Then
                Origine = 360
            End If
            If o12 > 180 And Atab < 0 Then
                Origine = 180
            End If
            If o12 > 180 And Atab >= 0 Then
                Origine = 0
            End If
            'Ces origines serve à calculer le gisement de l'ombre par rapport au N
            Gisement = Origine + Atab
            '*******************************************************************************
            'Calcul des reports  "0" signifie Nord sur le cadran
            'Report sur cadres Est ou Ouest
            If Gisement >= 0 And Gisement <= 90 Then
                ' Report is the hour line's offset along the frame at distance txtReport. The
                ' tangent is used below 45° and the cotangent above, so its size does not exceed
                ' txtReport. For example, Atab = 30 with txtReport 100 gives −TanAtab·100 ≈
                ' 57.7350.
                If Atab < 45 Then
                    Report = -TanAtab * Val(frmParamCadran.txtReport.Text)
                End If
                If Atab > 45 Then
                    Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                End If
                Ani(J).Rpt = Format(Report, "#0.0000 ")
            End If
            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then
                    Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                End If
                If Atab < -45 Then
                    Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                End If
                Ani(J).Rpt = Format(Report, "#0.0000 ")
            End If
            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then
                    Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                End If
                If Atab > 45 Then
                    Report = (1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                End If
                Ani(J).Rpt = Format(Report, "#0.0000 ")
            End If
            ' A Gisement above 270 only arises from Origine 360 in the morning case, so Atab is
            ' negative here.
            If Gisement > 270 Then
                If Atab >= -45 Then
                    Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                End If
                If Atab < -45 Then
                    Report = (1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                End If
                Ani(J).Rpt = Format(Report, "#0.0000 ")
            End If
            '*******************************************************************************
            'On change Atab en Aho (+30°15'35")
            Tx1 = Int(Math.Abs(Atab))
            ' Ahor writes |Atab| as truncated degrees, minutes and seconds. For example, −30.2597
            ' gives 30°, then 15.582′ truncates to 15′, then 34.9″ truncates to 34″, printing
            ' "-30°15'34''". The zero test runs after the negative case, so a tiny negative angle
            ' loses its sign, while the positive case runs last and keeps "+".
            N = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(N, "00")
            N = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(N, "00")
            If Atab < 0 Then
                Ani(J).Ahor = "-" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                Ani(J).Ahor = Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If
            If Atab > 0 Then
                Ani(J).Ahor = "+" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If
            '*******************************************************************************
            'nouvelle méthode pour la tangeante
            If Math.Abs(TanAtab) > 1 Then
                ' TgAhor shows whichever of tan(Atab) and cot(Atab) has a magnitude of at most 1,
                ' since −TanAtab is tan(Atab). For example, TanAtab = −2 gives 0.50000.
                Ani(J).TgAhor = Format(-(1 / TanAtab), "#0.00000")
            End If
            If Math.Abs(TanAtab) <= 1 Then
                Ani(J).TgAhor = Format(-TanAtab, "#0.00000")
            End If
            '*******************************************************************************
            Ani(J).P = Gisement * JP_DDR
            'position degres+minutes ou gon
            Tx1 = Int(Math.Abs(Gisement))
            ' Tx1 and Tx2 take the whole degrees and truncated minutes of Gisement. Tx1 is read
            ' again below as an integer bearing for the horizon tests.
            N = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(N, "00")
            If flagOptDegSex = True Then
                ' At local noon without the Greenwich shift, the position is forced to 180°00' or
                ' 200 gon, whatever small error the near-infinite cotangent left in Gisement.
                If I = 18000 And flagGreenwich = False Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If
                Ani(J).APosition = Tx1 + "°" & Tx2 + "'"
            ElseIf flagOptDegSex = False Then
                ' Grads mode multiplies degrees by 10/9, so 90° gives 100.00.
                N = Gisement * (10 / 9)
                If I = 18000 And flagGreenwich = False Then
                    N = 200
                End If
                Ani(J).APosition = Format(N, "#.00")
            End If

            'Récupération de la valeur de H ou Vs au solstice
            'Vs Devient Vrs et H devient Hr
            If Gisement >= 0 And Gisement <= 45 Then
                ' TouC is "H" when the bearing is within 45° of 0 or 180 (the last test runs up to
                ' 380) and "V" when it is within 45° of 90 or 270.
                Ani(J).TouC = "H"
            End If
            If Gisement > 45 And Gisement <= 135 Then
                Ani(J).TouC = "V"
            End If
            If Gisement > 135 And Gisement <= 225 Then
                Ani(J).TouC = "H"
            End If
            If Gisement > 225 And Gisement <= 315 Then
                Ani(J).TouC = "V"
            End If
            If Gisement > 315 And Gisement <= 380 Then
                Ani(J).TouC = "H"
            End If
            '******************************************************
            Atab = -Atab
            ' The anniversary point starts here. Atab is back to its geometric sign and is then
            ' folded: a positive afternoon angle becomes −(180 − Atab) and a negative morning
            ' angle becomes 180 + Atab, so −30 becomes 150. Déclinaison and Latitude go straight
            ' into Math.Sin and Math.Tan, so they are used as radians, whereas DécliAni is
            ' converted.
            AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
            If o12 > 180 And Atab > 0 Then
                Atab = -(90 + (90 - Atab))
            End If
            If o12 <= 180 And Atab < 0 Then
                Atab = 90 + Atab + 90
            End If
            ' LimiteHorizon is DeltaHorizon divided by |cos Atab|, the length along a line at
            ' angle Atab that reaches DeltaHorizon. For example, 10 at 60° gives 20.
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))
            ' ARSD is the angle between AtSst and the folded hour-line angle. X and Y split Sst
            ' across and along that line.
            ARSD = AtSst - Atab * JP_DDR
            X = Sst * Math.Sin(ARSD)
            Y = Sst * Math.Cos(ARSD)
            ' RDSD is the hypotenuse of X and Sd. ARD0 is the angle whose tangent is RDSD/Y, kept
            ' between 0 and π/2 by Math.Abs.
            RDSD = Math.Sqrt((X) ^ 2 + (Sd) ^ 2)
            ARD0 = Math.Abs(Math.Atan(RDSD / Y))
            ' When the bearing is between 90 and 270 degrees from RécupPosStyle, ARD0 is replaced
            ' by its supplement π − ARD0.
            If Math.Abs(Gisement - RécupPosStyle) <= 270 Then
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                    ARD0 = JP_Pi - ARD0
                End If
            End If
            ' arrse adds the anniversary declination, converted to radians, to ARD0. DY is the
            ' resulting offset and DY2 the distance along the hour line: RDSD 50 at 45° gives DY
            ' 50, and with Y 20 that makes DY2 70.
            arrse = ARD0 + DécliAni * JP_DDR
            DY = (RDSD) * Math.Tan(arrse)
            DY2 = DY + Y
            ' Tests run in order: beyond LimRDec gives "x", a negative distance gives "|", and
            ' past LimiteHorizon on a bearing whose whole degrees are 270 or more, or 90 or less,
            ' gives "o". Only rows passing every test keep the distance in PAni and A; the rest
            ' get A = 0.
            If DY2 > LimRDec Then
                Ani(J).PAni = "    x    "
                Ani(J).A = 0
            ElseIf DY2 < 0 Then
                Ani(J).PAni = "    |    "
                Ani(J).A = 0
            ElseIf DY2 > LimiteHorizon And CInt(Tx1) >= 270 Then
                Ani(J).PAni = "    o    "
                Ani(J).A = 0
            ElseIf DY2 > LimiteHorizon And CInt(Tx1) <= 90 Then
                Ani(J).PAni = "    o    "
                Ani(J).A = 0
            Else
                Ani(J).PAni = Format(DY2, "#0.0000")
                Ani(J).A = DY2
            End If
            ' Rows whose d12 comes before Acosphi are marked "o" whatever the earlier tests gave.
            If d12 < Acosphi Then
                Ani(J).PAni = "    o    "
                Ani(J).A = 0
            End If
            ' J advances once per step, so after the loop it points at the first free slot, where
            ' the separator goes.
            J = J + 1
        Next I
        '*************************************************************************************
        ' fin de la 1ere plage d'intervales
        '*************************************************************************************
        ' A partir d'ici, on charge le 2ème intervale obligatoirement car les déclinaisons européennes sont positives
        ReDim Preserve Ani(upAni + 1)
        ' The separator fills the text columns with asterisks. Numeric fields such as A, H and P
        ' are not set here.
        Ani(J).Heure = "********"
        Ani(J).Ahor = "***************"
        Ani(J).TgAhor = "***************"
        Ani(J).APosDd = "*****************"
        Ani(J).APosition = "*****************"
        Ani(J).Rpt = "********"
        Ani(J).TouC = "*"
        Ani(J).PAni = "************"
        ' fin interdiction de déclinaison
        '*************************************************************************************
        ' Limite supérieure d'azimut pour lequel le gnomon est au zénith
        EqH = 360 - Acosphi
        ' The second range repeats the bound trimming and Greenwich shift on AniHmin2 and
        ' AniHMax2, and its minute limits go to PremH2 and DerH2.
        Hamin2 = (CLng(Hmin2) + 125)
        Hamax2 = (CLng(HMax2) - 125)
        If flagGreenwich = False Then
            Hmin2 = Hamin2
            HMax2 = Hamax2
        End If
        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                Hmin2 = Hamin2 - Int(lgCorrection * 100 / 125) * 125
                HMax2 = Hamax2 - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                Hmin2 = Hamin2 + Int(lgCorrection * 100 / 125) * 125
                HMax2 = Hamax2 + Int(lgCorrection * 100 / 125) * 125
            End If
        End If
        '*************************************************************************************
        o12 = Hmin2 / 100
        d12 = Int((o12 - Int(o12 / 15) * 15) * 4) * 0.25 + Int(o12 / 15) * 15
        Tx1 = Int(d12 / 15)
        Tx2 = Int((d12 - Val(Tx1) * 15) * 4)
        PremH = Val(Tx1) * 60 + Val(Tx2)
        o12 = HMax2 / 100
        d12 = Int((o12 - Int(o12 / 15) * 15) * 4) * 0.25 + Int(o12 / 15) * 15
        Tx1 = Int(d12 / 15)
        Tx2 = Int((d12 - Val(Tx1) * 15) * 4)
        DerH = Val(Tx1) * 60 + Val(Tx2)
        PremH2 = PremH
        DerH2 = DerH
        '*************************************************************************************
        J = J + 1
        upAni = upAni + 1 + CInt((HMax2 - Hmin2) / 125)
        ReDim Preserve Ani(upAni)
        Hmin2 = Hamin2
        HMax2 = Hamax2
        ' Same per-row steps as the first loop, except for the quadrant cases, the style-side test
        ' and the cut-off noted below.
        For I = Hmin2 To HMax2 Step 125
            o12 = I / 100
            d12 = Int((o12 - Int(o12 / 15) * 15) * 4) * 0.25 + Int(o12 / 15) * 15
            Ani(J).H = d12 / 15
            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    HMG = (I - Int(lgCorrection * 100 / 125) * 125) / 100    'HMG Heure à Greenwich
                    HMG = Int((HMG - Int(HMG / 15) * 15) * 4) * 0.25 + Int(HMG / 15) * 15
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    HMG = (I + Int(lgCorrection * 100 / 125) * 125) / 100    'HMG Heure à Greenwich
                    HMG = Int((HMG - Int(HMG / 15) * 15) * 4) * 0.25 + Int(HMG / 15) * 15
                End If
                Tx1 = Int(HMG / 15)
                Tx2 = Int((HMG - Val(Tx1) * 15) * 4)
                If Int((HMG - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(J).Heure = Tx1 + "h"
                    Ani(J).flagHeure = True
                Else
                    Ani(J).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(J).flagHeure = False
                End If
                Ani(J).H = HMG / 15
            End If

            If flagGreenwich = False Then
                Tx1 = Int(d12 / 15)
                Tx2 = Int((d12 - Val(Tx1) * 15) * 4)
                If Int((d12 - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(J).Heure = Tx1 + "h"
                    Ani(J).flagHeure = True
                Else
                    Ani(J).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(J).flagHeure = False
                End If
            End If
            CotAnHo = 1 / Math.Tan(d12 * JP_DDR)
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Est" Then
                CotAnHo = 1 / Math.Tan(d12 * JP_DDR + EpsiGrw)
            End If
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Ouest" Then
                CotAnHo = 1 / Math.Tan(d12 * JP_DDR - EpsiGrw)
            End If
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Math.Atan(TanAtab) * JP_RDD
            If o12 <= 180 And Atab > 0 Then
                Origine = 180
            End If
            If o12 > 180 And Atab < 0 Then
                Origine = 180
            End If
            If o12 > 180 And Atab >= 0 Then
                Origine = 0
            End If
            'Ces origines sevent à calculer le gisement de l'ombre par rapport au N
            Gisement = Origine + Atab

            'Calcul des reports  "0" signifie Nord sur le cadran
            'Report sur cadres Est ou Ouest
            If Gisement >= 0 And Gisement <= 90 Then
                If Atab < 45 Then
                    Report = -TanAtab * Val(frmParamCadran.txtReport.Text)
                End If
                If Atab > 45 Then
                    Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                End If
                Ani(J).Rpt = Format(Report, "#0.0000 ")
            End If
            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then
                    Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                End If
                If Atab < -45 Then
                    Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                End If
                Ani(J).Rpt = Format(Report, "#0.0000 ")
            End If
            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then
                    Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                End If
                If Atab > 45 Then
                    Report = (1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                End If
                Ani(J).Rpt = Format(Report, "#0.0000 ")
            End If
            '*******************************************************************************
            'On change Atab en Aho (+30°15'35")
            Tx1 = Int(Math.Abs(Atab))
            N = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(N, "00")
            N = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(N, "00")
            If Atab < 0 Then
                Ani(J).Ahor = "-" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                Ani(J).Ahor = Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If
            If Atab > 0 Then
                Ani(J).Ahor = "+" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If
            '*******************************************************************************
            'nouvelle méthode pour la tangeante
            If Math.Abs(TanAtab) > 1 Then
                Ani(J).TgAhor = Format(-(1 / TanAtab), "#0.00000")
            End If
            If Math.Abs(TanAtab) <= 1 Then
                Ani(J).TgAhor = Format(-TanAtab, "#0.00000")
            End If
            '*******************************************************************************
            Ani(J).P = Gisement * JP_DDR
            Tx1 = Int(Math.Abs(Gisement))
            N = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(N, "00")
            If flagOptDegSex = True Then
                If I = 18000 And flagGreenwich = False Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If
                Ani(J).APosition = Tx1 + "°" & Tx2 + "'"
            ElseIf flagOptDegSex = False Then
                N = Gisement * (10 / 9)
                If I = 18000 And flagGreenwich = False Then
                    N = 200
                End If
                Ani(J).APosition = Format(N, "#.00")
            End If
            'Récupération de la valeur de H ou Vs au solstice
            'Vs Devient Vrs et H devient Hr
            If Gisement >= 0 And Gisement <= 45 Then
                Ani(J).TouC = "H"
            End If
            If Gisement > 45 And Gisement <= 135 Then
                Ani(J).TouC = "V"
            End If
            If Gisement > 135 And Gisement <= 225 Then
                Ani(J).TouC = "H"
            End If
            If Gisement > 225 And Gisement <= 315 Then
                Ani(J).TouC = "V"
            End If
            If Gisement > 315 And Gisement <= 380 Then
                Ani(J).TouC = "H"
            End If
            '******************************************************
            Atab = -Atab
            AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
            If o12 > 180 And Atab > 0 Then
                Atab = -(90 + (90 - Atab))
            End If
            If o12 <= 180 And Atab < 0 Then
                Atab = 90 + Atab + 90
            End If
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))
            ARSD = AtSst - Atab * JP_DDR
            X = Sst * Math.Sin(ARSD)
            Y = Sst * Math.Cos(ARSD)
            RDSD = Math.Sqrt(X ^ 2 + Sd ^ 2)
            ARD0 = Math.Abs(Math.Atan(RDSD / Y))
            ' Here the supplement is taken whenever the bearing is at least 90 degrees from
            ' RécupPosStyle, with no upper limit on the difference.
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                ARD0 = JP_Pi - ARD0
            End If
            arrse = ARD0 + DécliAni * JP_DDR
            DY = (RDSD) * Math.Tan(arrse)
            DY2 = DY + Y
            If DY2 > LimRDec Then
                Ani(J).PAni = "    x    "
                Ani(J).A = 0
            ElseIf DY2 < 0 Then
                Ani(J).PAni = "    |    "
                Ani(J).A = 0
            ElseIf DY2 > LimiteHorizon And CInt(Tx1) >= 270 Then
                Ani(J).PAni = "    o    "
                Ani(J).A = 0
            ElseIf DY2 > LimiteHorizon And CInt(Tx1) <= 90 Then
                Ani(J).PAni = "    o    "
                Ani(J).A = 0
            Else
                Ani(J).PAni = Format(DY2, "#0.0000")
                Ani(J).A = DY2
            End If
            ' The cut-off is on the other side here: rows whose d12 exceeds EqH are marked "o".
            ' With Acosphi 75 that is any time after 19h.
            If d12 > EqH Then
                Ani(J).PAni = "    o    "
                Ani(J).A = 0
            End If
            J = J + 1
        Next I
        ' Once both ranges and the separator are in Ani, the table goes to FiltrerLaCourbe2Plages.
        FiltrerLaCourbe2Plages()
        ' Fin de la seconde plage d'intervales
    End Sub
End Class
