' Builds two tables for a south-facing meridian on the dial form. MéridienneTMSUDNord walks the
' EqTp rows and turns each row's time correction into an hour angle around 180°. From that hour
' angle it derives the line angle Atab, the position angle Gisement, the offset and tangent
' columns and the intersection length. It then calls FiltreMéridienneSUD and, when
' FlagCalculTableOk is set, TrimMéridienneTM. MinutesMTmSUDNord does the same for 41 fixed lines
' from -20 to +20 minutes around noon, cuts each against seven curve constants, and stores segment
' ends in LgMinMer before calling FiltrerMinutesMTMDéclinaisonSUD. Both methods read form-level
' values (CosLat, SinLat, CosDec, SinDec, Origine, Sst, AtSst, Sd, LimRDec) and share the scratch
' fields Tx1 to Tx4, TanAtab, Atab and Gisement.
Option Explicit On

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the time, position, offset, angle, tangent and intersection columns of EqTp rows 1 to
    ''' upEqTp-1; row 0 and the last row are not visited.
    ''' </summary>
    Private Sub MéridienneTMSUDNord()
        Dim cc, a, b, d As Double
        Dim LambdaSol, ComposanteA, ComposanteB, RayonZenit, AngleZenit, AngleHoraire, PtoC, PtoL As Double
        Dim i As Integer
        Dim Tx11 As String
        Dim TxDeg As String = ""
        Dim TxMin As String = ""
        Dim TxSec As String = ""

        Me.lblAvertissement.Visible = False

        'trac de la Méridienne TM
        upDMéri = upEqTp
        ' ReDim without Preserve discards any earlier DMéri contents and sizes it to match EqTp.
        ReDim DMéri(upDMéri)

        For i = 1 To upEqTp - 1

            ' EqCorrection holds minutes and seconds of time. A 6-character value has minutes in
            ' columns 1-2 and seconds in 4-5, while a 7-character value carries a sign, so both
            ' fields shift one place. Any other length leaves TxMin and TxSec as last assigned.
            If Len(EqTp(i).EqCorrection) = 6 Then
                TxMin = Mid(EqTp(i).EqCorrection, 1, 2)
                TxSec = Mid(EqTp(i).EqCorrection, 4, 2)
            End If
            If Len(EqTp(i).EqCorrection) = 7 Then
                TxMin = Mid(EqTp(i).EqCorrection, 1, 3)
                TxSec = Mid(EqTp(i).EqCorrection, 5, 2)
            End If
            Tx2 = TxMin
            Tx3 = TxSec

            Tx11 = Tx2

            '---------- ATAB  TM   TANGENTE ---------------
            Dim trouve As Boolean
            ' trouve marks a negative correction. Val("-0") is 0, so a "-0" minute field would
            ' count as positive without the explicit string test below.
            If Val(Tx2) >= 0 Then
                trouve = False
            End If
            If Val(Tx2) < 0 Then
                trouve = True
            End If
            If Tx2 = "-0" Then
                trouve = True
            End If
            'si l'arc est positif ou négatif
            Dim y As Double
            ' Converts minutes and seconds of time to unsigned degrees at 15° per hour. For
            ' example, -14 min 12 s gives 3.5 + 0.05 = 3.55°, and because it is negative the hour
            ' angle b becomes 183.55.
            y = Math.Abs(Val(Tx11) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)

            If trouve = False Then
                b = 180 - y
            End If
            If trouve = True Then
                b = 180 + y
            End If

            ' Splits b back into h, m, s. For 183.55°: 12 h, then the remainder 3.55° × 4 = 14.2
            ' gives 14 m, then (213' − 210') × 4 gives 12 s. The 1E-8 added before Int stops a
            ' value like 11.9999999 from truncating to 11.
            Tx1 = Int(b / 15)
            Tx2 = Int(((b) - (Val(Tx1) * 15)) * 4)
            Tx3 = ((((b) - (Val(Tx1) * 15)) * 60) - (Val(Tx2) * 15)) * 4 + 0.00000001
            Tx4 = Int(Tx3)

            EqTp(i).EqHeure = Tx1 & "h" & " " & Tx2 & "m" & " " & Tx4 & "s"

            ' Declination uses the same 6/7-character layout, with degrees first and then minutes.
            If Len(EqTp(i).EqDeclinaison) = 6 Then
                TxDeg = Mid(EqTp(i).EqDeclinaison, 1, 2)
                TxMin = Mid(EqTp(i).EqDeclinaison, 4, 2)
            End If
            If Len(EqTp(i).EqDeclinaison) = 7 Then
                TxDeg = Mid(EqTp(i).EqDeclinaison, 1, 3)
                TxMin = Mid(EqTp(i).EqDeclinaison, 5, 2)
            End If
            Tx1 = TxDeg
            Tx2 = TxMin

            ' Minutes take the sign of the degrees. For "-0" the >= 0 branch runs first and gives
            ' a positive value, so the last test negates it: "-0" with "30" becomes -0.5.
            If Val(Tx1) < 0 Then
                LambdaSol = Val(Tx1) - Val(Tx2) / 60
            End If
            If Val(Tx1) >= 0 Then
                LambdaSol = Val(Tx1) + Val(Tx2) / 60
            End If
            If Tx1 = "-0" Then
                LambdaSol = -(Val(Tx1) + Val(Tx2) / 60)
            End If
            LambdaSol = LambdaSol * cMaE


            ' Atab is the negated arctangent in degrees, built from the hour angle b and CosLat,
            ' SinLat, CosDec, SinDec; Gisement measures it from Origine. Near b = 180 the
            ' cotangent grows very large, so TanAtab and Atab come out near zero.
            CotAnHo = 1.0! / Math.Tan(b * JP_Pi / 180)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            Atab = -Math.Atan(TanAtab) * 180 / JP_Pi
            Gisement = Origine - Atab

            ' P keeps Gisement in radians for later x/y placement.
            EqTp(i).P = Gisement * JP_Pi / 180
            'conversion de P en dégré minute
            Tx1 = Int(Math.Abs(Gisement))
            ' Whole degrees and truncated minutes of |Gisement|; for example, 123.76° gives 123
            ' and 45.
            a = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(a, "00")
            'Méridienne en TM --- Position --- Angle Horizontal

            If flagOptDegSex = True Then
                '            Möglichkeit Dezimale Winkel:
                EqTp(i).EqAPosition = Tx1 & "°" & Tx2 & "'"

            ElseIf flagOptDegSex = False Then
                'Möglichkeit Gon-Winkel: 
                cc = Gisement * (400 / 360)
                ' Gon option: 90° gives 100.00. The "#.00" pattern has no leading zero, so 0.5 gon
                ' shows as ".50".
                EqTp(i).EqAPosition = Format(cc, "#.00")
            End If


            '--------- programme T ou C pour Atab positif
            '--------- programme T ou C   ------

            If (Gisement >= 0) And (Gisement <= 45) Then EqTp(i).EqTouC = "H"
            ' Bands by Gisement: H for 0–45, 135–225 and 315–380, and V for 45–135 and 225–315. A
            ' Gisement below 0 or above 380 matches no band, so EqTouC keeps its previous value.
            If (Gisement > 45) And (Gisement <= 135) Then EqTp(i).EqTouC = "V"
            If (Gisement > 135) And (Gisement <= 225) Then EqTp(i).EqTouC = "H"
            If (Gisement > 225) And (Gisement <= 315) Then EqTp(i).EqTouC = "V"
            If (Gisement > 315) And (Gisement <= 380) Then EqTp(i).EqTouC = "H"

            '--------- Atab POUR s'adapter avec le programme Horizontale ou vertical
            '--------- Atab POUR s'adapter avec le programme Horizontale ou vertical

            Atab = -Math.Atan(TanAtab) * 180 / JP_Pi
            ' Since tan(−atan(x)) = −x, this flips TanAtab so its sign matches Atab; the Report
            ' branches below rely on that shared sign.
            TanAtab = Math.Tan(Atab * JP_Pi / 180)


            '--------- Report TM
            If Atab >= 0 Then
                ' Report scales txtReport by tan when |tan| < 1 and by the reciprocal otherwise,
                ' so the factor never exceeds 1 in size. With txtReport 10, Atab 30° gives 5.7735
                ' and Atab 60° gives −5.7735. At exactly ±45° neither inner test holds, so EqRpt
                ' keeps its earlier text.
                If TanAtab < 1 Then
                    Report = TanAtab * Val(Me.txtReport.Text)
                    EqTp(i).EqRpt = Format(Report, "#0.0000")
                End If
                If TanAtab > 1 Then
                    Report = -1 / TanAtab * Val(Me.txtReport.Text)
                    EqTp(i).EqRpt = Format(Report, "#0.0000")
                End If
            End If

            If Atab < 0 Then
                If TanAtab > -1 Then
                    Report = TanAtab * Val(Me.txtReport.Text)
                    EqTp(i).EqRpt = Format(Report, "#0.0000")
                End If
                If TanAtab < -1 Then
                    Report = 1 / TanAtab * Val(Me.txtReport.Text)
                    EqTp(i).EqRpt = Format(Report, "#0.0000")
                End If
            End If

            '--------- Méridienne en TM Angle Horizontal
            Tx1 = Int(Math.Abs(Atab))
            ' Degrees, minutes and seconds of |Atab|, each truncated; for example, 12.5125° gives
            ' 12°30'45''.
            a = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(a, "00")
            d = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(d, "00")


            If Atab < 0 Then
                EqTp(i).EqAhor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If
            ' Order matters here. An angle shown as zero replaces a negative result with an unsigned
            ' one, and a positive Atab then overrides it again with "+". Atab of exactly 0 gets
            ' only this form.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                EqTp(i).EqAhor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If
            If Atab > 0 Then
                EqTp(i).EqAhor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If

            '--------- Méridienne en TM Tg croissant
            If Math.Abs(TanAtab) > 1.0 Then
                ' Stores whichever of tan or its reciprocal has magnitude at most 1, keeping its
                ' sign.
                EqTp(i).EqTgAHor = Format(1.0! / TanAtab, "#0.00000")
            End If
            If Math.Abs(TanAtab) <= 1 Then
                EqTp(i).EqTgAHor = Format(TanAtab, "#0.00000")
            End If

            '--------------------  TM
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_Pi / 180))


            '------------------------------------------------------
            '--------- Intersection
            '------------------------------------------------------

            AngleHoraire = AtSst - Atab * JP_Pi / 180
            ' Projects Sst onto direction AtSst − Atab. RayonZenit combines the across part with
            ' Sd, and AngleZenit is the arctangent of that over the along part, so a negative
            ' ComposanteB gives a negative angle.
            ComposanteA = Sst * Math.Sin(AngleHoraire)
            ComposanteB = Sst * Math.Cos(AngleHoraire)
            RayonZenit = Math.Sqrt(((Math.Abs(ComposanteA)) ^ 2) + Sd ^ 2)
            AngleZenit = Math.Atan(RayonZenit / ComposanteB)

            ' LambdaSol is in degrees (after the cMaE factor) and is converted with π/180 before
            ' being subtracted; the resulting PtoC is compared against LimRDec.
            PtoL = AngleZenit + (LambdaSol * -1) * (JP_Pi / 180)
            PtoC = RayonZenit * Math.Tan(PtoL) + ComposanteB

            ' Beyond LimRDec shows "x" and a negative value shows "|", otherwise the length is
            ' shown. A is 0 in both out-of-range cases, so only lengths from 0 to LimRDec are
            ' kept.
            If (PtoC > LimRDec) Then
                EqTp(i).EqIntersection = "    x    "
                EqTp(i).A = 0
            Else
                If (PtoC < 0) Then
                    EqTp(i).EqIntersection = "    |    "
                    EqTp(i).A = 0
                Else
                    EqTp(i).EqIntersection = Format(PtoC, "#0.0000")
                    EqTp(i).A = PtoC
                End If
            End If
        Next

        ' The trim step runs only if FlagCalculTableOk is True once the filter call returns.
        Call FiltreMéridienneSUD()
        If FlagCalculTableOk Then Call TrimMéridienneTM()

    End Sub

    ''' <summary>
    ''' Builds 41 minute lines around noon in MinMer and their segment ends in LgMinMer, cutting
    ''' each line against seven curve constants.
    ''' </summary>
    Private Sub MinutesMTmSUDNord()
        Dim ALgMin, i As Integer
        Dim LongSolaire, ComposanteA, ComposanteB, RayonZenit, AngleZenit, JourPtoL, PtoC As Double
        Dim K, a, b, d As Double
        Dim AngleHoraire As Double
        Dim MTMH As Single
        Dim j As Integer
        Dim WrkSt As String = ""

        ' One quarter degree of hour angle equals one minute of time at 15° per hour, so each step
        ' of j is one minute.
        K = 0.25

        Me.lblAvertissement.Visible = True

        'Minutes
        upMinMer = 41
        ' Index 0 of both arrays stays unused; the lines are 1 to 41.
        ReDim MinMer(upMinMer)
        upLgMM = upMinMer
        ReDim LgMinMer(upLgMM)
        LGmin = 175
        LGmax = 185

        j = 0
        For ALgMin = 1 To upMinMer
            ' j runs from 0 to 40, so LongSolaire spans 175° to 185°. ALgMin 21 (j = 20) is
            ' exactly 180° and is labelled "Midi".
            LongSolaire = LGmin + (K * j)
            LgMinMer(ALgMin).ep = 1
            ' ep codes: 0 for the noon line, 3 at ±15 min, 2 at ±5, ±10 and ±20 min, and 1 for
            ' every other minute.
            If (j = 0 Or j = 10 Or j = 15 Or j = 25 Or j = 30 Or j = 40) Then
                LgMinMer(ALgMin).ep = 2
            End If
            If (j = 5 Or j = 35) Then
                LgMinMer(ALgMin).ep = 3
            End If
            If j = 20 Then
                LgMinMer(ALgMin).ep = 0
            End If
            ' Minute offset from noon: ALgMin 1 gives -20, so labels run from "-20min." to
            ' "+20min.".
            MTMH = ALgMin - 21
            If (MTMH < 0) Then WrkSt = CStr(MTMH) & "min."
            If (MTMH = 0) Then WrkSt = "Midi"
            If (MTMH > 0) Then WrkSt = "+" & CStr(MTMH) & "min."
            MinMer(ALgMin).MTMHeure = WrkSt
            '-----------------------------
            CotAnHo = 1.0! / Math.Tan(LongSolaire * JP_Pi / 180)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Math.Atan(TanAtab) * 180 / JP_Pi
            Gisement = Origine - Atab
            MinMer(ALgMin).P = Gisement * JP_Pi / 180
            'conversion de P en dégré , minute
            Tx1 = Int(Math.Abs(Gisement))
            b = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(b, "00")
            'Méridienne en Minutes Angle__Position
            If flagOptDegSex = True Then
                MinMer(ALgMin).APosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                'conversion de P en gon
                b = Gisement * (400 / 360)
                MinMer(ALgMin).APosition = Format(b, "#.00")
            End If
            '--------- programme T ou C  ------
            If (Gisement >= 0) And (Gisement <= 45) Then MinMer(ALgMin).TouC = "H"
            If (Gisement > 45) And (Gisement <= 135) Then MinMer(ALgMin).TouC = "V"
            If (Gisement > 135) And (Gisement <= 225) Then MinMer(ALgMin).TouC = "H"
            If (Gisement > 225) And (Gisement <= 315) Then MinMer(ALgMin).TouC = "V"
            If (Gisement > 315) And (Gisement <= 380) Then MinMer(ALgMin).TouC = "H"
            '--------- Atab POUR s'adapter avec le programme Horizontale ou vertical
            '--------- Atab POUR s'adapter avec le programme Horizontale ou vertical
            TanAtab = Math.Tan(Atab * JP_Pi / 180)


            '--------- Report Minutes
            If Atab >= 0 Then
                If TanAtab < 1 Then
                    Report = TanAtab * Val(Me.txtReport.Text)
                    MinMer(ALgMin).Rpt = Format(Report, "#0.0000")
                End If
                If TanAtab > 1 Then
                    Report = -1 / TanAtab * Val(Me.txtReport.Text)
                    MinMer(ALgMin).Rpt = Format(Report, "#0.0000")
                End If
            End If

            If Atab < 0 Then
                If TanAtab > -1 Then
                    Report = TanAtab * Val(Me.txtReport.Text)
                    MinMer(ALgMin).Rpt = Format(Report, "#0.0000")
                End If
                If TanAtab < -1 Then
                    Report = 1 / TanAtab * Val(Me.txtReport.Text)
                    MinMer(ALgMin).Rpt = Format(Report, "#0.0000")
                End If
            End If

            '--------- Méridienne en MINUTES Angle Horizontal
            Tx1 = Int(Math.Abs(Atab))
            a = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(a, "00")
            d = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(d, "00")


            ' There is no unsigned zero form here, so an Atab of exactly 0 leaves Ahor unchanged.
            If Atab < 0 Then
                MinMer(ALgMin).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If
            If Atab > 0 Then
                MinMer(ALgMin).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If

            '------------------- Méridienne en Minutes Tg croissant
            If Math.Abs(TanAtab) > 1 Then
                MinMer(ALgMin).TgAhor = Format(1 / TanAtab, "#0.00000")
            End If
            If Math.Abs(TanAtab) <= 1 Then
                MinMer(ALgMin).TgAhor = Format(TanAtab, "#0.00000")
            End If

            '-----------------------------

            '--------- Intersection
            AngleHoraire = AtSst - Atab * JP_Pi / 180
            ComposanteA = Sst * Math.Sin(AngleHoraire)
            ComposanteB = Sst * Math.Cos(AngleHoraire)
            RayonZenit = Math.Sqrt(((Math.Abs(ComposanteA)) ^ 2) + Sd ^ 2)
            AngleZenit = Math.Atan((RayonZenit) / (ComposanteB))
            ' AngleZenit is made positive and then replaced by its supplement when Gisement lies
            ' 90° or more from RécupPosStyle, so it covers 0 to π instead of −π/2 to π/2.
            AngleZenit = Math.Abs(AngleZenit)

            If (Math.Abs(RécupPosStyle - Gisement) >= 90.0#) Then
                AngleZenit = JP_Pi - AngleZenit
            End If

            ' The curve constants are scaled by π/200, a gon-to-radian factor, unlike the
            ' degree-based LambdaSol in the table above.
            JourPtoL = AngleZenit + (JP_DECE * -1) * (JP_Pi / 200)

            PtoC = RayonZenit * Math.Tan(JourPtoL) + ComposanteB
            ' For this first curve, a point past LimRDec clamps the segment end x2,y2 to LimRDec
            ' along direction P, and an in-range point places it at the point itself. A PtoC of 0
            ' or less writes nothing, so Dec22 and Ax/Ay keep their earlier values.
            If (PtoC > LimRDec) Then
                Angle = MinMer(ALgMin).P
                MinMer(ALgMin).Dec22 = "      /   "
                MinMer(ALgMin).Ax = 0
                MinMer(ALgMin).Ay = 0
                LgMinMer(ALgMin).x2 = LimRDec * Math.Sin(Angle)
                LgMinMer(ALgMin).y2 = LimRDec * Math.Cos(Angle)
            End If

            If (PtoC <= LimRDec) And (PtoC > 0) Then
                MinMer(ALgMin).Dec22 = Format(PtoC, "#0.0000")
                Angle = MinMer(ALgMin).P
                MinMer(ALgMin).Ax = PtoC * Math.Sin(Angle)
                MinMer(ALgMin).Ay = PtoC * Math.Cos(Angle)
                LgMinMer(ALgMin).x2 = PtoC * Math.Sin(Angle)
                LgMinMer(ALgMin).y2 = PtoC * Math.Cos(Angle)

            End If


            '-------------  point C  "19/10" 
            JourPtoL = AngleZenit + (JP_JAN_NOV * -1) * (JP_Pi / 200)
            ' Each later curve overwrites x2,y2 only when it runs past LimRDec, so the segment end
            ' comes from the last curve that does. Points that are past the limit or not positive
            ' show "/" with zero coordinates.
            PtoC = RayonZenit * Math.Tan(JourPtoL) + ComposanteB
            If (PtoC > LimRDec) Then
                Angle = MinMer(ALgMin).P
                LgMinMer(ALgMin).x2 = LimRDec * Math.Sin(Angle)
                LgMinMer(ALgMin).y2 = LimRDec * Math.Cos(Angle)
            End If

            If (PtoC <= LimRDec) And (PtoC > 0) Then
                MinMer(ALgMin).Jan21Nov = Format(PtoC, "#0.0000")

                Angle = MinMer(ALgMin).P
                MinMer(ALgMin).Bx = PtoC * Math.Sin(Angle)
                MinMer(ALgMin).By = PtoC * Math.Cos(Angle)
            Else
                MinMer(ALgMin).Jan21Nov = "      /   "
                MinMer(ALgMin).Bx = 0
                MinMer(ALgMin).By = 0
            End If

            '-------------  point D  "18/11"

            JourPtoL = AngleZenit + (JP_FEV_OCT * -1) * (JP_Pi / 200)
            PtoC = RayonZenit * Math.Tan(JourPtoL) + ComposanteB
            If (PtoC > LimRDec) Then
                Angle = MinMer(ALgMin).P
                LgMinMer(ALgMin).x2 = LimRDec * Math.Sin(Angle)
                LgMinMer(ALgMin).y2 = LimRDec * Math.Cos(Angle)
            End If

            If (PtoC <= LimRDec) And (PtoC > 0) Then
                MinMer(ALgMin).Fev21Oct = Format(PtoC, "#0.0000")

                Angle = MinMer(ALgMin).P
                MinMer(ALgMin).Cx = PtoC * Math.Sin(Angle)
                MinMer(ALgMin).Cy = PtoC * Math.Cos(Angle)
            Else
                MinMer(ALgMin).Fev21Oct = "      /   "
                MinMer(ALgMin).Cx = 0
                MinMer(ALgMin).Cy = 0
            End If


            '-------------  point E  "23/09"

            JourPtoL = AngleZenit + (JP_MAR_SEP * -1) * (JP_Pi / 200)
            PtoC = RayonZenit * Math.Tan(JourPtoL) + ComposanteB
            If (PtoC > LimRDec) Then
                Angle = MinMer(ALgMin).P
                LgMinMer(ALgMin).x2 = LimRDec * Math.Sin(Angle)
                LgMinMer(ALgMin).y2 = LimRDec * Math.Cos(Angle)
            End If

            If (PtoC <= LimRDec) And (PtoC > 0) Then
                MinMer(ALgMin).Mar21Sep = Format(PtoC, "#0.0000")

                Angle = MinMer(ALgMin).P
                MinMer(ALgMin).Dx = PtoC * Math.Sin(Angle)
                MinMer(ALgMin).Dy = PtoC * Math.Cos(Angle)
            Else
                MinMer(ALgMin).Mar21Sep = "      /   "
                MinMer(ALgMin).Dx = 0
                MinMer(ALgMin).Dy = 0
            End If

            '--------------- point F   "17/08"

            JourPtoL = AngleZenit + (JP_AVR_AOU * -1) * (JP_Pi / 200)
            PtoC = RayonZenit * Math.Tan(JourPtoL) + ComposanteB
            If (PtoC > LimRDec) Then
                Angle = MinMer(ALgMin).P
                LgMinMer(ALgMin).x2 = LimRDec * Math.Sin(Angle)
                LgMinMer(ALgMin).y2 = LimRDec * Math.Cos(Angle)
            End If

            If (PtoC <= LimRDec) And (PtoC > 0) Then
                MinMer(ALgMin).Avr21Aou = Format(PtoC, "#0.0000")

                Angle = MinMer(ALgMin).P
                MinMer(ALgMin).Ex = PtoC * Math.Sin(Angle)
                MinMer(ALgMin).Ey = PtoC * Math.Cos(Angle)
            Else
                MinMer(ALgMin).Avr21Aou = "      /   "
                MinMer(ALgMin).Ex = 0
                MinMer(ALgMin).Ey = 0
            End If

            '--------- point G  "21-22/06"
            JourPtoL = AngleZenit + (JP_MAI_JUIL * -1) * (JP_Pi / 200)
            PtoC = RayonZenit * Math.Tan(JourPtoL) + ComposanteB

            ' This curve and the next never touch x2,y2.
            If (PtoC <= LimRDec) And (PtoC > 0) Then
                MinMer(ALgMin).Mai21Jui = Format(PtoC, "#0.0000")

                Angle = MinMer(ALgMin).P
                MinMer(ALgMin).Fx = PtoC * Math.Sin(Angle)
                MinMer(ALgMin).Fy = PtoC * Math.Cos(Angle)
            Else
                MinMer(ALgMin).Mai21Jui = "      /   "
                MinMer(ALgMin).Fx = 0
                MinMer(ALgMin).Fy = 0
            End If
            '-------------------------------- Juin 21
            'JP_JUIN
            JourPtoL = AngleZenit + (JP_JUIN * -1) * (JP_Pi / 200)
            PtoC = RayonZenit * Math.Tan(JourPtoL) + ComposanteB
            ' The final curve sets the segment start x1,y1 and Ptoc. If it falls outside the range
            ' (0, LimRDec], Ptoc becomes LimRDec and x1,y1 keep their earlier values.
            If (PtoC <= LimRDec) And (PtoC > 0) Then
                MinMer(ALgMin).Juin21 = Format(PtoC, "#0.0000")

                Angle = MinMer(ALgMin).P
                LgMinMer(ALgMin).Ptoc = PtoC
                MinMer(ALgMin).Gx = PtoC * Math.Sin(Angle)
                MinMer(ALgMin).Gy = PtoC * Math.Cos(Angle)
                LgMinMer(ALgMin).x1 = PtoC * Math.Sin(Angle)
                LgMinMer(ALgMin).y1 = PtoC * Math.Cos(Angle)
            Else
                MinMer(ALgMin).Juin21 = "      /   "
                Angle = MinMer(ALgMin).P
                LgMinMer(ALgMin).Ptoc = LimRDec
                MinMer(ALgMin).Gx = 0
                MinMer(ALgMin).Gy = 0
            End If
            j = j + 1
        Next
        Call FiltrerMinutesMTMDéclinaisonSUD()
    End Sub


End Class
