' Builds the Ani table of hour points for two southern-hemisphere dial layouts, stepping the hour
' value in 125 hundredths of a degree (1.25°, five minutes of time). Each routine makes two
' passes. The first scans AniHmin..AniHMax for a jump of more than 90° in the hour-line angle and
' narrows the range to the bounds HB and HH. The second pass, over HB..HH, fills each row with the
' hour label, line angle, bearing, offset and a shadow-length code. Both routines read shared
' state set elsewhere (CosLat, SinDec, Origine, Sst, Sd, LimRDec, flags) and the East/West label
' on frmParamCadran, and they call FiltrerLaCourbe once the table is complete.
Option Explicit On

Imports System.Math
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D

Partial Public Class frmAnniversaire
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows run from the morning jump to the afternoon jump. Seulement marks the case where the
    ''' morning jump falls at 91.25°, so that the 90° row gets fixed values.
    ''' </summary>
    Private Sub HémiSudMéridional()
        Dim AniH As Long, JrAn As Double
        Dim DblAniH, HeureBuf, ddslGrw As Double
        Dim AtabSst, X1, X2, Xt, AngleZ, RotationAxeX, ReportAni As Double

        Dim z As Integer
        Dim Seulement As Boolean
        ' These are local copies: the module-level AniHmin and AniHMax are read here but never
        ' written.
        Dim AniHmin As Double = Module1.AniHmin
        Dim AniHMax As Double = Module1.AniHMax
        'Calcule le nombre de points à calculer
        upAni = (AniHMax - AniHmin) / 125
        ReDim Ani(upAni)
        Dim HB, HH As Long
        ' If the scan finds no jump, the bounds stay at the full range.
        HB = AniHmin : HH = AniHMax
        JrAn = 0
        Dim HRef As Long
        ' HRef splits the range: a jump found before it moves the lower bound, and a jump found
        ' after it moves the upper bound.
        HRef = Int((AniHMax + AniHmin) / 2) / 125 * 125

        For AniH = AniHmin To AniHMax Step 125
            DblAniH = AniH / 100
            ' Snaps the angle down to a quarter degree (one minute of time) within its 15° hour,
            ' e.g. 91.30 gives 90 + Int(1.30×4)×0.25 = 91.25.
            HeureBuf = Int((DblAniH - Int(DblAniH / 15) * 15) * 4) * 0.25 + Int(DblAniH / 15) * 15

            'Si le signe du déclin a changé on enregistre les heures limites
            CotAnHo = 1 / Tan(HeureBuf * JP_DDR)
            ' When the denominator changes sign, Atan flips from near +90° to near −90°; that flip
            ' is the jump detected below.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * (1 / JP_DDR)


            ' JrAn holds the previous point's angle (0 before the first point), so a step of more
            ' than 90° marks where the denominator crossed zero.
            If Abs(JrAn - Atab) > 90 Then
                If AniH < HRef Then
                    ' A jump at 9125 (91.25°) keeps the 90° point as the first row and raises
                    ' Seulement; any other morning jump starts the range one step after the jump.
                    If AniH = 125 * 73 Then
                        HB = AniH - 125 : Seulement = True

                    End If
                    If AniH <> 125 * 73 Then HB = AniH + 125

                ElseIf AniH > HRef Then
                    ' The last row kept is the one just before the afternoon jump.
                    HH = AniH - 125

                End If

            End If

            JrAn = Atab
        Next
        ' This is a single-line If, so both assignments depend on the flag.
        If flagGreenwich = False Then AniHmin = HB : AniHMax = HH

        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                ' The longitude correction in degrees is turned into hundredths and floored to a
                ' multiple of 125, e.g. 2.6 gives Int(260/125)×125 = 250. East subtracts this
                ' amount and West adds it.
                AniHmin = HB - Int(lgCorrection * 100 / 125) * 125
                AniHMax = HH - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                AniHmin = HB + Int(lgCorrection * 100 / 125) * 125
                AniHMax = HH + Int(lgCorrection * 100 / 125) * 125
            End If
        End If
        ' Shifting both ends by the same amount leaves the count unchanged; two spare slots are
        ' added beyond the (HH−HB)/125 steps that the loop writes.
        upAni = (AniHMax - AniHmin) / 125 + 2
        ReDim Ani(upAni)
        ' The second pass always runs over HB..HH; the Greenwich shift is applied per point, to
        ' the labels only.
        AniHmin = HB : AniHMax = HH


        z = 0
        For AniH = AniHmin To AniHMax Step 125
            DblAniH = AniH / 100

            HeureBuf = Int((DblAniH - Int(DblAniH / 15) * 15) * 4) * 0.25 + Int(DblAniH / 15) * 15
            ' H is the hour as a fraction, e.g. 91.25 / 15 = 6.0833.
            Ani(z).H = HeureBuf / 15

            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then

                    ' In Greenwich mode the label uses the shifted angle, snapped to a quarter
                    ' degree the same way as HeureBuf.
                    ddslGrw = (AniH - Int(lgCorrection * 100 / 125) * 125) / 100
                    ddslGrw = Int((ddslGrw - Int(ddslGrw / 15) * 15) * 4) * 0.25 + Int(ddslGrw / 15) * 15
                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    ddslGrw = (AniH + Int(lgCorrection * 100 / 125) * 125) / 100
                    ddslGrw = Int((ddslGrw - Int(ddslGrw / 15) * 15) * 4) * 0.25 + Int(ddslGrw / 15) * 15
                End If
                Tx1 = Int(ddslGrw / 15)
                ' The remainder in degrees times 4 gives minutes of time: 91.25 gives Tx1 = 6 and
                ' Tx2 = 5, so the label is "6h5m". Whole hours are labelled "6h" and get flagHeure
                ' True.
                Tx2 = Int((ddslGrw - Val(Tx1) * 15) * 4)
                If Int((ddslGrw - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(z).Heure = Tx1 & "h" : Ani(z).flagHeure = True
                Else
                    Ani(z).Heure = Tx1 & "h" & Tx2 & "m" : Ani(z).flagHeure = False
                End If
                Ani(z).H = ddslGrw / 15

            End If

            If flagGreenwich = False Then

                Tx1 = Int(HeureBuf / 15)
                Tx2 = Int((HeureBuf - Val(Tx1) * 15) * 4)
                If Int((HeureBuf - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(z).Heure = Tx1 & "h" : Ani(z).flagHeure = True
                Else
                    Ani(z).Heure = Tx1 & "h" & Tx2 & "m" : Ani(z).flagHeure = False
                End If

            End If
            CotAnHo = 1 / Tan(HeureBuf * JP_DDR)
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Est" Then
                ' In Greenwich mode the angle itself is offset by EpsiGrw radians, added for East
                ' and subtracted for West, while the rows stay on the local grid.
                CotAnHo = 1 / Tan(HeureBuf * JP_DDR + EpsiGrw)
            End If
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Ouest" Then
                CotAnHo = 1 / Tan(HeureBuf * JP_DDR - EpsiGrw)
            End If
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            ' The sign is inverted relative to the first pass.
            Atab = -Math.Atan(TanAtab) * (1 / JP_DDR)
            Gisement = Origine - Atab
            ' With Seulement set, the 90° row gets bearing Origine + 90 and, further down, an
            ' angle of 90.
            If Seulement = True And AniH = 125 * 72 Then Gisement = Origine + 90
            Atab = -Math.Atan(TanAtab) * (1 / JP_DDR)

            TanAtab = Tan(Atab * JP_DDR)
            If Atab >= 0 Then
                ' Up to 45° the offset is tan×AniReport. Beyond that, the cotangent is used, so
                ' the magnitude stays within AniReport: Atab 30 gives 0.5774×AniReport and Atab 60
                ' gives −0.5774×AniReport. A tangent of exactly ±1 matches no test and leaves
                ' Report and Rpt unchanged.
                If TanAtab < 1 Then Report = TanAtab * AniReport : Ani(z).Rpt = Format(Report, "#0.0000")
                If TanAtab > 1 Then Report = -(1 / TanAtab * AniReport) : Ani(z).Rpt = Format(Report, "#0.0000")
            End If
            If Atab < 0 Then
                If TanAtab > -1 Then Report = TanAtab * AniReport : Ani(z).Rpt = Format(Report, "#0.0000")
                If TanAtab < -1 Then Report = 1 / TanAtab * AniReport : Ani(z).Rpt = Format(Report, "#0.0000")
            End If

            If Seulement = True And AniH = 125 * 72 Then Atab = 90
            ' Degrees, minutes and seconds are truncated, e.g. −12.5 gives "-12°30'00''". A zero
            ' angle is written without a sign.
            Tx1 = Int(Abs(Atab))
            Dim minute As Double = Int((Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(minute, "00")
            Dim sec As Double
            sec = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(sec, "00")
            If Atab < 0 Then Ani(z).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Ani(z).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then Ani(z).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            ' TgAhor keeps whichever of tan and cot has a magnitude of at most 1.
            If Abs(TanAtab) > 1 Then
                Ani(z).TgAhor = Format(1 / TanAtab, "#0.00000")
            End If
            If Abs(TanAtab) <= 1 Then Ani(z).TgAhor = Format(TanAtab, "#0.00000")

            ' P is the bearing in radians.
            Ani(z).P = Gisement * JP_DDR
            Tx1 = Int(Abs(Gisement))
            minute = Int((Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(minute, "00")
            ' The label is sexagesimal, or otherwise Gisement×JP_DDG with two decimals.
            If flagOptDegSex = True Then

                Ani(z).APosition = Tx1 & "°" & Tx2 & "'"

            ElseIf flagOptDegSex = False Then
                minute = Gisement * JP_DDG
                Ani(z).APosition = Format(minute, "#.00")

            End If

            ' Bearings within 45° of 0°, 180° or 360° are marked H; those within 45° of 90° or
            ' 270° are marked V.
            If Gisement >= 0 And Gisement <= 45 Then Ani(z).TouC = "H"
            If Gisement > 45 And Gisement <= 135 Then Ani(z).TouC = "V"
            If Gisement > 135 And Gisement <= 225 Then Ani(z).TouC = "H"
            If Gisement > 225 And Gisement <= 315 Then Ani(z).TouC = "V"
            If Gisement > 315 And Gisement <= 380 Then Ani(z).TouC = "H"

            ' The horizon limit grows as the line turns away: DeltaHorizon/|cos Atab|.
            LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * JP_DDR))
            ' Shadow length along the hour line: X1 and X2 are the Sst components relative to the
            ' line, Xt combines X1 with Sd, and AngleZ is turned by DécliAni before the projection
            ' onto the line.
            AtabSst = AtSst - Atab * JP_DDR
            X1 = Sst * Sin(AtabSst)
            X2 = Sst * Cos(AtabSst)
            Xt = Sqrt(X1 ^ 2 + Sd ^ 2)
            AngleZ = Abs(Atan(Xt / X2))
            RotationAxeX = AngleZ + DécliAni * -1 * JP_DDR
            ReportAni = Xt * Tan(RotationAxeX) + X2

            ' The first matching test wins, and GoTo skips the numeric write, leaving A at 0. "o"
            ' marks the horizon limit, "x" a length beyond LimRDec and "|" a negative length.
            If ReportAni < LimiteHorizon And ReportAni > LimRDec Then Ani(z).PAni = "    o    " : Ani(z).A = 0 : GoTo suivLimHorizonV
            If ReportAni > LimRDec Then Ani(z).PAni = "    x    " : Ani(z).A = 0 : GoTo suivLimHorizonV
            If ReportAni < 0 Then Ani(z).PAni = "    |    " : Ani(z).A = 0 : GoTo suivLimHorizonV
            If ReportAni < LimiteHorizon Then Ani(z).PAni = "    o    " : Ani(z).A = 0 : GoTo suivLimHorizonV
            Ani(z).PAni = Format(ReportAni, "#0.0000") : Ani(z).A = ReportAni
suivLimHorizonV:

            z = z + 1

        Next AniH
        ' This runs only after every row has been written.
        FiltrerLaCourbe()

    End Sub
    ''' <summary>
    ''' Same two-pass scheme as the meridional routine, but here angles are unwrapped beyond ±90°,
    ''' Origine is chosen per point, and the signs of Report and TgAhor follow this orientation.
    ''' </summary>
    Private Sub HémiSUDfaceSUDEST()
        Dim AniH As Long, JrAn As Double
        Dim DblAniH, HeureBuf, ddslGrw As Double
        Dim AtabSst, X1, X2, Xt, AngleZ, RotationAxeX, ReportAni As Double
        Dim z As Integer
        Dim AniHmin As Double = Module1.AniHmin
        Dim AniHMax As Double = Module1.AniHMax
        'Calcule le nombre de points à calculer
        upAni = (AniHMax - AniHmin) / 125
        ReDim Ani(upAni)
        Dim HB, HH As Long
        ' Without any jump, the two end points themselves are excluded.
        HB = CLng(AniHmin) + 125 : HH = CLng(AniHMax) - 125
        JrAn = 0
        Dim HRef As Long
        HRef = Int((AniHMax + AniHmin) / 2) / 125 * 125

        For AniH = AniHmin To AniHMax Step 125
            DblAniH = AniH / 100
            HeureBuf = Int((DblAniH - Int(DblAniH / 15) * 15) * 4) * 0.25 + Int(DblAniH / 15) * 15
            'Si le signe du déclin a changé on enregistre les heures limites
            CotAnHo = 1 / Tan(HeureBuf * JP_DDR)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * (1 / JP_DDR)
            ' Unwraps the angle by the sign of Déclinaison: with Déclinaison > 0, 30 becomes −150;
            ' with Déclinaison < 0, −30 becomes 150. The jump test then compares these unwrapped
            ' values.
            If Déclinaison > 0 And Atab > 0 Then Atab = -(90 + (90 - Atab))
            If Déclinaison < 0 And Atab < 0 Then Atab = 90 + Atab + 90
            'Si le signe du déclin a changé on enregistre les heures limites

            If Abs(JrAn - Atab) > 90 Then
                If AniH < HRef Then
                    ' For a morning jump the jump row becomes the first row, except at 91.25°,
                    ' where the 90° row is kept as well.
                    If AniH = 125 * 73 Then
                        HB = AniH - 125
                    Else : HB = AniH
                    End If
                ElseIf AniH > HRef Then
                    ' For an afternoon jump the range stops one step before it.
                    HH = AniH - 125

                End If

            End If

            JrAn = Atab
        Next

        If flagGreenwich = False Then
            AniHmin = HB : AniHMax = HH
        End If
        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                AniHmin = HB - Int(lgCorrection * 100 / 125) * 125
                AniHMax = HH - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                AniHmin = HB + Int(lgCorrection * 100 / 125) * 125
                AniHMax = HH + Int(lgCorrection * 100 / 125) * 125
            End If
        End If
        ' Sizing and the second pass both use HB..HH; the Greenwich offset reaches only the labels
        ' and EpsiGrw.
        AniHmin = HB : AniHMax = HH
        upAni = (AniHMax - AniHmin) / 125 + 2 'Ajout = 2 le 11/08/2010
        ReDim Ani(upAni)
        AniHmin = HB : AniHMax = HH
        z = 0
        For AniH = AniHmin To AniHMax Step 125
            DblAniH = AniH / 100

            HeureBuf = Int((DblAniH - Int(DblAniH / 15) * 15) * 4) * 0.25 + Int(DblAniH / 15) * 15
            Ani(z).H = HeureBuf / 15

            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then

                    ddslGrw = (AniH - Int(lgCorrection * 100 / 125) * 125) / 100
                    ddslGrw = Int((ddslGrw - Int(ddslGrw / 15) * 15) * 4) * 0.25 + Int(ddslGrw / 15) * 15
                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    ddslGrw = (AniH + Int(lgCorrection * 100 / 125) * 125) / 100
                    ddslGrw = Int((ddslGrw - Int(ddslGrw / 15) * 15) * 4) * 0.25 + Int(ddslGrw / 15) * 15
                End If
                Tx1 = Int(ddslGrw / 15)
                Tx2 = Int((ddslGrw - Val(Tx1) * 15) * 4)
                If Int((ddslGrw - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(z).Heure = Tx1 & "h" : Ani(z).flagHeure = True
                Else
                    Ani(z).Heure = Tx1 & "h" & Tx2 & "m" : Ani(z).flagHeure = False
                End If
                Ani(z).H = ddslGrw / 15

            End If

            If flagGreenwich = False Then

                Tx1 = Int(HeureBuf / 15)
                Tx2 = Int((HeureBuf - Val(Tx1) * 15) * 4)
                If Int((HeureBuf - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(z).Heure = Tx1 & "h" : Ani(z).flagHeure = True
                Else
                    Ani(z).Heure = Tx1 & "h" & Tx2 & "m" : Ani(z).flagHeure = False
                End If
            End If

            CotAnHo = 1 / Tan(HeureBuf * JP_DDR)
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Est" Then
                CotAnHo = 1 / Tan(HeureBuf * JP_DDR + EpsiGrw)
            End If
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Ouest" Then
                CotAnHo = 1 / Tan(HeureBuf * JP_DDR - EpsiGrw)
            End If
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Math.Atan(TanAtab) * (1 / JP_DDR)

            ' Origine depends on the half of the day and the sign of the angle.
            If DblAniH < 180 And Atab < 0 Then Origine = 360
            ' At exactly 180° with a negative angle none of these four tests matches, so Origine
            ' keeps its previous value.
            If DblAniH <= 180 And Atab >= 0 Then Origine = 180
            If DblAniH > 180 And Atab < 0 Then Origine = 180
            If DblAniH > 180 And Atab >= 0 Then Origine = 0

            ' Example: an afternoon point with Atab −30 gets Origine 180, Gisement 150 and TanAtab
            ' ≈ 0.5774, so with txtReport 10, Rpt becomes "5.7735 " (the format keeps a trailing
            ' space).
            Gisement = Origine + Atab
            If Gisement > 90 And Gisement <= 180 Then
                ' Within each bearing band, the tangent is used up to 45° and the cotangent beyond
                ' it, with a sign that differs per band. If no test matches, Report is left
                ' unchanged.
                If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab < -45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                Ani(z).Rpt = Format(Report, "#0.0000 ")
            End If

            If Gisement > 180 And Gisement <= 270 Then

                If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
                Ani(z).Rpt = Format(Report, "#0.0000 ")
            End If
            If Gisement > 270 And Gisement <= 380 Then
                If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                If Atab < -45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
                Ani(z).Rpt = Format(Report, "#0.0000 ")
            End If

            Tx1 = Int(Abs(Atab))
            Dim minute As Double = Int((Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(minute, "00")
            Dim sec As Double
            sec = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(sec, "00")
            If Atab < 0 Then Ani(z).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Ani(z).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then Ani(z).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Abs(TanAtab) > 1 Then
                ' Unlike the meridional routine, TgAhor is stored negated here.
                Ani(z).TgAhor = Format(-(1 / TanAtab), "#0.00000")
            End If
            If Abs(TanAtab) <= 1 Then Ani(z).TgAhor = Format(-TanAtab, "#0.00000")

            Ani(z).P = Gisement * JP_DDR
            Tx1 = Int(Abs(Gisement))
            minute = Int((Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(minute, "00")
            If flagOptDegSex = True Then
                ' In local-time mode the 18000 row (180°) gets a fixed bearing label: 180°00' or
                ' 200.
                If AniH = 18000 And flagGreenwich = False Then
                    Tx1 = "180"
                    Tx2 = "00"

                End If
                Ani(z).APosition = Tx1 & "°" & Tx2 & "'"

            ElseIf flagOptDegSex = False Then
                minute = Gisement * JP_DDG
                If AniH = 18000 And flagGreenwich = False Then
                    minute = 200
                End If

                Ani(z).APosition = Format(minute, "#.00")

            End If
            If Gisement >= 0 And Gisement <= 45 Then Ani(z).TouC = "H"
            If Gisement > 45 And Gisement <= 135 Then Ani(z).TouC = "V"
            If Gisement > 135 And Gisement <= 225 Then Ani(z).TouC = "H"
            If Gisement > 225 And Gisement <= 315 Then Ani(z).TouC = "V"
            If Gisement > 315 And Gisement <= 380 Then Ani(z).TouC = "H"

            ' Here the sign of Atab is flipped, negative values are moved up by 180, and afternoon
            ' positive values also gain 180, before Atab feeds the horizon limit and the shadow
            ' angle.
            Atab = -Atab
            ' AtSst is recomputed for each point; Sin and Tan take Déclinaison and Latitude as
            ' radians.
            AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))

            If Atab < 0 Then Atab = 90 + Atab + 90
            If DblAniH > 180 And Atab > 0 Then Atab = Atab + 180
            LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * JP_DDR))

            AtabSst = AtSst - Atab * JP_DDR
            X1 = Sst * Sin(AtabSst)
            X2 = Sst * Cos(AtabSst)
            Xt = Sqrt(X1 ^ 2 + Sd ^ 2)
            AngleZ = Abs(Atan(Xt / X2))
            ' When RécupPosStyle lies 90° or more from Gisement, the supplement π − AngleZ is
            ' used. DécliAni is then added, whereas the meridional routine subtracts it.
            If Abs(RécupPosStyle - Gisement) >= 90 Then AngleZ = JP_Pi - AngleZ
            RotationAxeX = AngleZ + DécliAni * JP_DDR
            ReportAni = Xt * Tan(RotationAxeX) + X2

            If ReportAni > LimRDec Then Ani(z).PAni = "    x    " : Ani(z).A = 0 : GoTo suivLimHorizonV
            If ReportAni < 0 Then Ani(z).PAni = "    |    " : Ani(z).A = 0 : GoTo suivLimHorizonV
            ' Tx1 still holds the integer degrees of the bearing, so the horizon test applies only
            ' to bearings of at least 270 or at most 90; "x" and "|" are tested first.
            If ReportAni > LimiteHorizon And CInt(Tx1) >= 270 Then Ani(z).PAni = "    o    " : Ani(z).A = 0 : GoTo suivLimHorizonV
            If ReportAni > LimiteHorizon And CInt(Tx1) <= 90 Then Ani(z).PAni = "    o    " : Ani(z).A = 0 : GoTo suivLimHorizonV

            Ani(z).PAni = Format(ReportAni, "#0.0000") : Ani(z).A = ReportAni
suivLimHorizonV:

            z = z + 1

        Next AniH
        ' This is called only after the table is complete.
        FiltrerLaCourbe()
    End Sub

End Class
