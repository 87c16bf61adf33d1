' Builds the rows of the Ani table over two hour-angle ranges, one pass per range, with a row of
' asterisks between them. At each step of 125 hundredths of a degree, a pass rounds the angle and
' turns it into a clock label. It then derives Atab from a tangent formula on the shared fields
' CosLat, SinLat, CosDec and SinDec, places it as Gisement, and stores display strings plus a
' value P or a marker. When flagGreenwich is set, lgCorrection and the Est/Ouest label on
' frmParamCadran shift the labels and the cotangent angle, while the loops still run over the
' unshifted bounds. Once both passes are done, the table goes to FiltrerLaCourbe2Plages.
Partial Public Class frmAnniversaire
    Inherits Form


    ''' <summary>
    ''' Takes no parameters and reads class and form state instead: AniHmin1/AniHMax1 and
    ''' AniHmin2/AniHMax2 as range bounds in hundredths of a degree, DécliAni, Sst, AtSst, Sd,
    ''' DeltaHorizon, LimRDec, RécupPosStyle, and txtReport on frmParamCadran, whose text goes
    ''' through Val so a non-numeric entry counts as 0. It writes PremH, DerH, PremH1, DerH1, upAni
    ''' and Ani, plus shared scratch fields such as Report and Origine.
    ''' </summary>
    Private Sub HémiNORDSEPTENTRIONAL()
        'DECLARER Variables
        Dim aa As Long, hs As Integer, pp As Double, Tps As Double, TempsRef As Double
        Dim Tms As Double, Déc As Double
        Dim P As Double, Tm As Double, tt As Double
        ' Adx1/BDx1 and Adx2/BDx2 keep the unshifted loop bounds; the shifted copies made below
        ' only size the array and give PremH and DerH.
        Dim Adx1 As Long, Adx2 As Long, BDx1 As Long, BDx2 As Long

        Dim Lat As Double, TanLat As Double, AH As Double
        Dim cS As Double, SS As Double, Asp As Double, haS As Double, AA1 As Double
        Dim Tn As Double, Tm1 As Double, Tm2 As Double

        ' Latitude du lieu converti en radians
        Lat = RécupLat

        '  tangente latitude
        TanLat = Math.Tan(Lat)

        '   ADX1 Adx2  Bdx1 et Bdx2 représentent les deux intervales horaire
        '   Premier intervalle compris entre [ADX1 ; BDx1]
        '   Second  intervalle compris entre [Adx2 ; BDx2]

        ' Henry R. Gnomonique pratique P64 § 7
        AH = Math.Acos(TanLat * Math.Tan(DécliAni * JP_DDR))
        AH *= JP_RDD

        ' AA1/tt and Tm1/Tm2 are reused three ways: first as the raw bounds, then as shifted
        ' copies, then as loop bounds.
        AA1 = AniHmin1
        tt = AniHMax1

        Tm1 = AniHmin2
        Tm2 = AniHMax2

        ' First sizing from the raw bounds; it is redone after the Greenwich shift below.
        upAni = CInt((tt - AA1) / 125)
        ReDim Ani(upAni)

        ' The first row starts one step after the lower bound, so AniHmin1 itself gets no row, and
        ' BDx1 is reached only if the span is a multiple of 125.
        Adx1 = CLng(AA1) + 125
        BDx1 = CLng(tt)


        If flagGreenwich = False Then
            AA1 = Adx1
            tt = BDx1
        End If

        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                ' The correction is rounded down to whole 125 steps so shifted labels stay on the
                ' same grid; lgCorrection = 3.2 gives Int(320 / 125) = 2, a shift of 250, i.e.
                ' 2.5°.
                AA1 = Adx1 - Int(lgCorrection * 100 / 125) * 125
                tt = BDx1 - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                AA1 = Adx1 + Int(lgCorrection * 100 / 125) * 125
                tt = BDx1 + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        ' Rounds the angle down to a multiple of 0.25° and splits it into hours and minutes at 15°
        ' per hour and 4 minutes per degree; AA1 = 4500 gives 45°, Tx1 = 3, Tx2 = 0 and PremH =
        ' 180 minutes.
        Tms = Int((AA1 / 100 - Int(AA1 / 100 / 15) * 15) * 4) * 0.25 + Int(AA1 / 100 / 15) * 15
        Tx1 = CStr(Int(Tms / 15))
        Tx2 = CStr(Int((Tms - Val(Tx1) * 15) * 4))
        PremH = Val(Tx1) * 60 + Val(Tx2)

        Tms = Int((tt / 100 - Int(tt / 100 / 15) * 15) * 4) * 0.25 + Int(tt / 100 / 15) * 15
        Tx1 = CStr(Int(Tms / 15))
        Tx2 = CStr(Int((Tms - Val(Tx1) * 15) * 4))

        DerH = Val(Tx1) * 60 + Val(Tx2)

        PremH1 = PremH
        DerH1 = DerH

        ' A shift by whole steps leaves tt − AA1 unchanged, so the +2 leaves an index for every
        ' loop row and one for the separator row.
        upAni = CInt((tt - AA1) / 125 + 2)
        ReDim Ani(upAni)

        ' Back to the unshifted bounds, so the loop steps over the raw angles and the shift is
        ' applied per row to labels only.
        AA1 = Adx1
        tt = BDx1

        hs = 0
        ' ************ Valeurs positives

        For aa = CLng(AA1) To CLng(tt) Step 125
            ' début boucle #1
            pp = aa / 100
            ' Same 0.25° rounding; pp = 37.5 gives Tps = 37.5, H = 2.5 and, without Greenwich, the
            ' label "2h30m". Each 125 step is 1.25°, i.e. 5 minutes.
            Tps = Int((pp - Int(pp / 15) * 15) * 4) * 0.25 + Int(pp / 15) * 15

            Ani(hs).H = Tps / 15

            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    ' Shifted angle for the label, on the same grid; H is overwritten from it, so
                    ' with Greenwich on H follows the shifted time.
                    TempsRef = (aa - Int(lgCorrection * 100 / 125) * 125) / 100
                    TempsRef = Int((TempsRef - Int(TempsRef / 15) * 15) * 4) * 0.25 + Int(TempsRef / 15) * 15
                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    TempsRef = (aa + Int(lgCorrection * 100 / 125) * 125) / 100
                    TempsRef = Int((TempsRef - Int(TempsRef / 15) * 15) * 4) * 0.25 + Int(TempsRef / 15) * 15
                End If
                Tx1 = CStr(Int(TempsRef / 15))
                Tx2 = CStr(Int((TempsRef - Val(Tx1) * 15) * 4))

                ' flagHeure marks whole hours, whose label omits the minutes, as in "3h" versus
                ' "3h30m".
                If Int((TempsRef - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(hs).Heure = Tx1 & "h"
                    Ani(hs).flagHeure = True
                Else
                    Ani(hs).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(hs).flagHeure = False
                End If
                Ani(hs).H = TempsRef / 15
            End If

            If flagGreenwich = False Then

                Tx1 = CStr(Int(Tps / 15))
                Tx2 = CStr(Int((Tps - Val(Tx1) * 15) * 4))
                If Int((Tps - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(hs).Heure = Tx1 & "h"
                    Ani(hs).flagHeure = True
                Else
                    Ani(hs).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(hs).flagHeure = False
                End If


            End If

            ' Cotangent of the unshifted angle, replaced in the Greenwich cases by one offset by
            ' EpsiGrw. At Tps = 0 Math.Tan returns 0 and the Double division gives Infinity rather
            ' than an exception.
            CotAnHo = 1 / Math.Tan(Tps * JP_DDR)

            If (flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Est") Then CotAnHo = 1 / Math.Tan(Tps * JP_DDR + EpsiGrw)
            If (flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Ouest") Then CotAnHo = 1 / Math.Tan(Tps * JP_DDR - EpsiGrw)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            ' Math.Atan returns −90°..90°, so Origine moves Atab into the right half-turn; Atab =
            ' −30 gives Gisement 150, and past pp = 180 a positive Atab becomes 180 + Atab.
            Atab = Math.Atan(TanAtab) * JP_RDD
            If Atab >= 0 Then Origine = 0
            If Atab < 0 Then Origine = 180
            If pp > 180 And Atab > 0 Then Origine = 180
            Gisement = Origine + Atab

            '  dessins des lignes élémentaires   ***********

            '  *****  Gisement  entre 0 et 90°

            If (Gisement >= 0 And Gisement <= 90) Then ' Cadran inclinan vers le Sud
                ' Tangent below 45° and cotangent above keep |Report| within the txtReport value;
                ' Atab exactly 45 matches neither test, so Report keeps the value left by an
                ' earlier row.
                If Atab < 45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
                ' Only Gisement from 0 to 270 sets Rpt in this pass.
                Ani(hs).Rpt = Format$(Report, "#0.0000 ")

            End If

            '     *****   Gisement entre 90 et 180°

            If (Gisement > 90 And Gisement <= 180) Then ' Cadran Orienté vers Nord-Est
                If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                If Atab < -45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
                Ani(hs).Rpt = Format$(Report, "#0.0000 ")

            End If

            '    *****   Gisement entre 180° et 270°

            If (Gisement > 180 And Gisement <= 270) Then ' Cadran Orienté Nord-Ouest
                If (Atab > 0 And Atab < 45) Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                If Atab > 45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))

                Ani(hs).Rpt = Format$(Report, "#0.0000 ")
            End If

            ' Splits |Atab| into degrees, minutes and seconds by truncation; −12.5125 gives 12,
            ' Int(30.75) = 30 and Int(0.75 × 60) = 45, shown as -12°30'45''.
            Tx1 = CStr(Int(Math.Abs(Atab)))
            Tm = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format$(Tm, "00")
            Tm = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format$(Tm, "00")

            ' The last matching line wins. Between −1° and 0° the minus sign is kept, while a
            ' positive angle under 1° keeps its plus.
            If Atab < 0 Then Ani(hs).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Ani(hs).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then Ani(hs).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"


            If Math.Abs(TanAtab) > 1 Then
                ' Shows tan or cot, whichever has magnitude at most 1, the same choice Report
                ' makes.
                Ani(hs).TgAhor = Format$(1 / TanAtab, "#0.00000")
            ElseIf Math.Abs(TanAtab) <= 1 Then
                Ani(hs).TgAhor = Format$(TanAtab, "#0.00000")
            End If

            ' P keeps Gisement in radians, while APosition keeps it as text.
            Ani(hs).P = Gisement * JP_DDR
            ' affichage de la position pour le cadran implanté en lui dressant un style fictif. Pour la ligne de position horizontale
            Tx1 = CStr(Int(Math.Abs(Gisement)))
            Tm = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format$(Tm, "00")

            ' Degrees and minutes, or grads via 200/180 (Gisement 90 gives 100.00); at aa = 18000
            ' without Greenwich the text is forced to 180°00' or 200.
            If flagOptDegSex = True Then
                If aa = 18000 And flagGreenwich = False Then
                    Tx1 = "180" : Tx2 = "00"
                End If
                Ani(hs).APosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                Tm = Gisement * (200 / 180)
                If aa = 18000 And flagGreenwich = False Then Tm = 200
                Ani(hs).APosition = Format$(Tm, "#.00")

            End If

            ' TouC is H within 45° of 0°, 180° and 360°, and V around 90° and 270°.
            If (Gisement >= 0 And Gisement <= 45) Then Ani(hs).TouC = "H"
            If (Gisement > 45 And Gisement <= 135) Then Ani(hs).TouC = "V"
            If (Gisement > 135 And Gisement <= 225) Then Ani(hs).TouC = "H"
            If (Gisement > 225 And Gisement <= 315) Then Ani(hs).TouC = "V"
            If (Gisement > 315 And Gisement <= 380) Then Ani(hs).TouC = "H"

            ' Remaps Atab before computing P: a negative value a becomes 180 + a, and past pp =
            ' 180 a positive one gains 180. Tx1 still holds Gisement's whole degrees, which the
            ' horizon tests below use.
            If pp > 180 And Atab > 0 Then Atab = Atab + 180
            If Atab < 0 Then
                Atab = 90 + Atab + 90
            End If

            ' Scales DeltaHorizon by 1/cos(Atab), so the limit grows without bound as Atab nears
            ' 90°.
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

            ' Tn is the angle between AtSst and the remapped Atab; cS and SS are the sine and
            ' cosine parts of Sst for that angle, and haS combines cS with Sd.
            Tn = AtSst - Atab * JP_DDR
            cS = Sst * Math.Sin(Tn)
            SS = Sst * Math.Cos(Tn)

            haS = Math.Sqrt(Math.Pow(Math.Abs(cS), 2) + Math.Pow(Sd, 2))
            Asp = Math.Abs(Math.Atan(haS / SS))
            ' Asp from Atan lies in 0..π/2; when Gisement is 90° or more from RécupPosStyle its
            ' supplement is used. SS = 0 makes haS / SS Infinity and Asp π/2.
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Asp = JP_Pi - Asp
            Déc = Asp - DécliAni * JP_DDR
            P = haS * Math.Tan(Déc) + SS

            ' First match wins: "x" above LimRDec, "|" for negative P, and "o" above the horizon
            ' limit when Gisement's whole degrees are at most 90 or at least 270. Only the
            ' remaining case shows P as a number and stores it in A; each marker row gets A = 0.
            If P > LimRDec Then
                Ani(hs).PAni = "    x    "
                Ani(hs).A = 0 ' stock de PAni dans une autre variable A
            ElseIf P < 0 Then
                Ani(hs).PAni = "    |    "
                Ani(hs).A = 0
            ElseIf P > LimiteHorizon And CInt(Tx1) >= 270 Then
                Ani(hs).PAni = "    o    "
                Ani(hs).A = 0
            ElseIf P > LimiteHorizon And CInt(Tx1) <= 90 Then
                Ani(hs).PAni = "    o    "
                Ani(hs).A = 0
            Else : Ani(hs).PAni = Format$(P, "#0.0000") : Ani(hs).A = P
            End If

            hs = hs + 1
        Next

        ' Adds one slot beyond the sizing above; the separator goes at hs, just after the last
        ' loop row.
        ReDim Preserve Ani(upAni + 1)  'On redimensionne le tableau Annivers

        ' Asterisk separator row between the two ranges; H, A and flagHeure are not set here.
        Ani(hs).Heure = "********"
        Ani(hs).Ahor = "***************"
        Ani(hs).TgAhor = "***************"
        Ani(hs).APosDd = "*****************"
        Ani(hs).APosition = "*****************"

        Ani(hs).Rpt = "********"
        Ani(hs).TouC = "*"
        Ani(hs).PAni = "************"

        ' **** Egalité valeurs +  et valeurs - ****
        Tn = 360 - AH
        ' ************ Valeurs negatives

        Adx2 = CLng(Tm1) + 125
        BDx2 = CLng(Tm2)

        Adx2 = CLng(Tm1) + 125
        BDx2 = CLng(Tm2)

        ' Same whole-step shift as for the first range; here it only feeds the row count added to
        ' upAni.
        If flagGreenwich = False Then
            Tm1 = Adx2
            Tm2 = BDx2
        End If

        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                Tm1 = Adx2 - Int(lgCorrection * 100 / 125) * 125
                Tm2 = BDx2 - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                Tm1 = Adx2 + Int(lgCorrection * 100 / 125) * 125
                Tm2 = BDx2 + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        ' Steps past the separator so the second pass starts at the next index.
        hs = hs + 1
        ' With AniHmin2 = 20000 and AniHMax2 = 24000, (24000 − 20125) / 125 = 31, so 32 slots are
        ' added for the 32 loop rows; ReDim Preserve keeps the first pass rows.
        upAni = upAni + 1 + (CInt((Tm2 - Tm1) / 125))
        ReDim Preserve Ani(upAni)
        ' Unshifted bounds again, as in the first pass.
        Tm1 = Adx2
        Tm2 = BDx2


        For aa = CLng(Tm1) To CLng(Tm2) Step 125
            pp = aa / 100
            Tps = Int((pp - Int(pp / 15) * 15) * 4) * 0.25 + Int(pp / 15) * 15

            Ani(hs).H = Tps / 15

            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    TempsRef = (aa - Int(lgCorrection * 100 / 125) * 125) / 100
                    TempsRef = Int((TempsRef - Int(TempsRef / 15) * 15) * 4) * 0.25 + Int(TempsRef / 15) * 15
                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    TempsRef = (aa + Int(lgCorrection * 100 / 125) * 125) / 100
                    TempsRef = Int((TempsRef - Int(TempsRef / 15) * 15) * 4) * 0.25 + Int(TempsRef / 15) * 15
                End If
                Tx1 = CStr(Int(TempsRef / 15))
                Tx2 = CStr(Int((TempsRef - Val(Tx1) * 15) * 4))

                If Int((TempsRef - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(hs).Heure = Tx1 & "h"
                    Ani(hs).flagHeure = True
                Else
                    Ani(hs).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(hs).flagHeure = False
                End If
                Ani(hs).H = TempsRef / 15
            End If

            If flagGreenwich = False Then
                Tx1 = CStr(Int(Tps / 15))
                Tx2 = CStr(Int((Tps - Val(Tx1) * 15) * 4))
                If Int((Tps - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(hs).Heure = Tx1 & "h"
                    Ani(hs).flagHeure = True
                Else
                    Ani(hs).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(hs).flagHeure = False
                End If
            End If


            CotAnHo = 1 / Math.Tan(Tps * JP_DDR)

            If (flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Est") Then CotAnHo = 1 / Math.Tan(Tps * JP_DDR + EpsiGrw)
            If (flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Ouest") Then CotAnHo = 1 / Math.Tan(Tps * JP_DDR - EpsiGrw)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            Atab = Math.Atan(TanAtab) * JP_RDD

            ' Second-pass placement: a non-negative Atab gets Origine 180, a negative one 180
            ' below pp = 180 and 360 above it; at pp exactly 180 with negative Atab, Origine keeps
            ' its earlier value.
            If pp < 180 And Atab < 0 Then Origine = 180
            If pp > 180 And Atab < 0 Then Origine = 360
            If Atab >= 0 Then Origine = 180
            Gisement = Origine + Atab

            ' *****  attribution des lignes   ***********

            '  *****  Gisement  entre 0 et 90°
            ' Cadran Orienté vers Nord-Îst ' ******** Integration  180.00 > 200.00 ********

            If (Gisement >= 0 And Gisement <= 90) Then
                If Atab < 45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
                Ani(hs).Rpt = Format$(Report, "#0.0000 ")
            End If

            '     *****   Gisement entre 90 et 180°
            If (Gisement > 90 And Gisement <= 180) Then ' Cadran Orienté vers Nord-Est
                If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                If Atab < -45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
                Ani(hs).Rpt = Format$(Report, "#0.0000 ")
            End If

            '    *****   Gisement entre 180° et 270°
            If (Gisement > 180 And Gisement <= 270) Then
                If Atab > 0 And Atab < 45 Then ' Cadran Orienté Nord-Ouest qui s'avance
                    Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                End If

                If Atab > 45 Then ' Cadran Orienté Nord-Ouest qui s'avance
                    Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                End If
                Ani(hs).Rpt = Format$(Report, "#0.0000 ")
            End If

            '     *****   Gisement entre 270° et 360°

            If (Gisement > 270 And Gisement <= 380) Then
                ' The 270..360 band arises only in this pass, with signs opposite to those of the
                ' 90..180 band.
                If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab < -45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                Ani(hs).Rpt = Format$(Report, "#0.0000 ")
            End If

            ''************** Affichages

            Tx1 = CStr(Int(Math.Abs(Atab)))
            Tm = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format$(Tm, "00")
            Tm = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format$(Tm, "00")

            If Atab < 0 Then Ani(hs).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Ani(hs).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then Ani(hs).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

            If Math.Abs(TanAtab) > 1 Then
                Ani(hs).TgAhor = Format$(1 / TanAtab, "#0.00000")
            ElseIf Math.Abs(TanAtab) <= 1 Then
                Ani(hs).TgAhor = Format$(TanAtab, "#0.00000")
            End If

            Ani(hs).P = Gisement * JP_DDR
            ' application pour le cadran implanté en lui dressant un style fictif. Pour la ligne de position horizontale

            Tx1 = CStr(Int(Math.Abs(Gisement)))
            Tm = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format$(Tm, "00")

            If flagOptDegSex = True Then

                If aa = 18000 And flagGreenwich = False Then Tx1 = "180"
                If aa = 18000 And flagGreenwich = False Then Tx2 = "00"
                Ani(hs).APosition = Tx1 & "°" & Tx2 & "'"

            ElseIf flagOptDegSex = False Then
                Tm = Gisement * (200 / 180)
                If aa = 18000 And flagGreenwich = False Then Tm = 200
                Ani(hs).APosition = Format$(Tm, "#.00")

            End If

            If (Gisement >= 0 And Gisement <= 45) Then Ani(hs).TouC = "H"
            If (Gisement > 45 And Gisement <= 135) Then Ani(hs).TouC = "V"
            If (Gisement > 135 And Gisement <= 225) Then Ani(hs).TouC = "H"
            If (Gisement > 225 And Gisement <= 315) Then Ani(hs).TouC = "V"
            If (Gisement > 315 And Gisement <= 380) Then Ani(hs).TouC = "H"

            ' A positive Atab a becomes a − 180; then 180 is added back when pp ≤ 180, or the sign
            ' is flipped when pp ≥ 270.
            If Atab > 0 Then Atab = -(90 + (90 - Atab))

            If pp <= 180 And Atab < 0 Then Atab = Atab + 180
            If pp >= 270 And Atab < 0 Then Atab = -Atab

            ' *********************** Integration ******************************************************

            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

            Tn = AtSst - Atab * JP_DDR
            cS = Sst * Math.Sin(Tn)
            SS = Sst * Math.Cos(Tn)

            haS = Math.Sqrt((cS ^ 2 + Sd ^ 2))
            Asp = Math.Abs(Math.Atan(haS / SS))

            ' Unlike the first pass, the supplement of Asp is taken only for pp below 270.
            If pp < 270 Then If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Asp = JP_Pi - Asp
            Déc = Asp - DécliAni * JP_DDR
            P = haS * Math.Tan(Déc) + SS

            ' Same first-match classification as the first pass, with the same A = 0 for markers.
            If P > LimRDec Then
                Ani(hs).PAni = "    x    "
                Ani(hs).A = 0

            ElseIf P < 0 Then
                Ani(hs).PAni = "    |    "
                Ani(hs).A = 0

            ElseIf P > LimiteHorizon And CInt(Tx1) >= 270 Then
                Ani(hs).PAni = "    o    "
                Ani(hs).A = 0

            ElseIf P > LimiteHorizon And CInt(Tx1) <= 90 Then
                Ani(hs).PAni = "    o    "
                Ani(hs).A = 0

            Else : Ani(hs).PAni = Format$(P, "#0.0000") : Ani(hs).A = P
            End If

            hs = hs + 1
        Next aa

        ' Passes the filled table, both ranges split by the separator row, to
        ' FiltrerLaCourbe2Plages.
        FiltrerLaCourbe2Plages()
    End Sub

End Class
