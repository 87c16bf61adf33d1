' Builds the hour-line table lgHr for a meridional dial in the southern hemisphere. It works in
' hour angles stored as hundredths of a degree and stepped by 125 units (1.25°, five minutes of
' time). A first pass over LGmin..LGmax finds where the arctangent of the hour-line angle jumps by
' more than 90°, trims the range there, and writes the first and last hours, shifted by the
' longitude correction when flagGreenwich is set. A second pass over the trimmed range fills one
' lgHr entry per step with its label, line angle, bearing, report offset and the points where
' seven date curves cross the line. It relies on form-level state (latitude and declination sines
' and cosines, Origine, the limit values) being set beforehand, and leaves LGmin and LGmax holding
' the trimmed, unshifted range before calling the two follow-up routines.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    Private Sub LignesHorairesHémiSudMéridional()

        Dim h1 As Long
        Dim Ah, Bas, Tes, st, te As Double
        Dim le As Long
        Dim cr As Integer
        Dim D As Double
        Dim LGstMin, LGstMax As Long
        Dim LGstVrai As Double
        Dim HSCx, HSCy, HTC, PtocSstE, P_prime As Double
        Dim flagPremHeured As Boolean

        ' The message box is modal, so nothing below runs until the user dismisses it.
        MsgBox("Cadran MERIDIONAL.", MsgBoxStyle.Information, "Cadran plein NORD.")
        lblAvertissement.Visible = True
        cmdMéridienne.BackColor = System.Drawing.Color.FromArgb(255, 128, 255)
        ' This first sizing only covers the scan; the array is sized again once the range has been
        ' trimmed.
        upLgHr = CInt((LGmax - LGmin) / 125)
        ReDim lgHr(upLgHr)
        LGstMin = LGmin
        LGstMax = LGmax
        ' D carries the previous step's angle; starting at 0 means the first step can never count
        ' as a jump, since the arctangent stays strictly within ±90°.
        D = 0
        ' le is the midpoint of the range: a jump before it trims the start, a jump after it trims
        ' the end.
        le = Int((LGmax + LGmin) / 2) / 125 * 125
        For h1 = LGmin To LGmax Step 125
            Ah = h1 / 100
            ' Bas truncates the angle to a quarter degree, one minute of time: for h1 = 9125, Ah =
            ' 91.25, Int(91.25 / 15) × 15 = 90, the remainder 1.25 × 4 = 5, so Bas = 90 + 5 × 0.25
            ' = 91.25.
            Bas = Int((Ah - Int(Ah / 15) * 15) * 4) * 0.25 + Int(Ah / 15) * 15
            CotAnHo = 1 / Math.Tan(Bas * JP_DDR)
            ' When the denominator changes sign the arctangent flips from near +90° to near −90°,
            ' which is what the jump test below detects.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * JP_RDD
            If Math.Abs(D - Atab) > 90 Then
                If h1 < le Then
                    ' A jump between 9000 and 9125 keeps 9000 as the first hour and sets
                    ' flagPremHeured so the second pass can treat that line specially; any other
                    ' early jump starts the range one step after it.
                    If h1 = 9125 Then
                        LGstMin = h1 - 125
                        flagPremHeured = True
                    End If
                    If h1 <> 9125 Then
                        LGstMin = h1 + 125
                    End If
                ElseIf h1 > le Then
                    ' A jump after the midpoint ends the range one step before it; a later jump
                    ' overwrites the bound set by an earlier one.
                    LGstMax = h1 - 125
                End If
            End If
            D = Atab
        Next
        If flagGreenwich = False Then
            Me.LGmin = LGstMin
            Me.LGmax = LGstMax
        End If
        If flagGreenwich Then
            If lblEstOuest.Text = "Est" Then
                ' The displayed range moves by the longitude correction rounded down to whole
                ' 125-unit steps: lgCorrection = 2.6 gives Int(260 / 125) × 125 = 250, i.e. 2.5°,
                ' subtracted for Est and added for Ouest.
                Me.LGmin = LGstMin - Int(lgCorrection * 100 / 125) * 125
                Me.LGmax = LGstMax - Int(lgCorrection * 100 / 125) * 125
            End If
            If lblEstOuest.Text = "Ouest" Then
                Me.LGmin = LGstMin + Int(lgCorrection * 100 / 125) * 125
                Me.LGmax = LGstMax + Int(lgCorrection * 100 / 125) * 125
            End If
        End If
        ' Converts the first hour angle to hours and minutes: Bas = 91.25 gives Tx1 = 6, Tx2 =
        ' Int(1.25 × 4) = 5, the text 6h.5m. and PremH = 6 × 60 + 5 = 365 minutes.
        Ah = Me.LGmin / 100
        Bas = Int((Ah - Int(Ah / 15) * 15) * 4) * 0.25 + Int(Ah / 15) * 15
        Tx1 = Int(Bas / 15)
        Tx2 = Int((Bas - Val(Tx1) * 15) * 4)
        PremH = Val(Tx1) * 60 + Val(Tx2)
        Me.txtPremièreHeure.Text = Tx1 + "h." + Tx2 + "m."
        ' The last hour is converted the same way into DerH and its text box.
        Ah = Me.LGmax / 100
        Bas = Int((Ah - Int(Ah / 15) * 15) * 4) * 0.25 + Int(Ah / 15) * 15
        Tx1 = Int(Bas / 15)
        Tx2 = Int((Bas - Val(Tx1) * 15) * 4)
        DerH = Val(Tx1) * 60 + Val(Tx2)
        Me.txtDernièreHeure.Text = Tx1 + "h." + Tx2 + "m."

        ' The width is the same shifted or not, so the array holds the (width / 125) + 1 entries
        ' the loop fills plus spare slots; LGmin and LGmax are then put back to the trimmed,
        ' unshifted values that drive the pass below and stay set afterwards.
        upLgHr = (Me.LGmax - Me.LGmin) / 125 + 2
        ReDim lgHr(upLgHr)
        Me.LGmin = LGstMin
        Me.LGmax = LGstMax
        ' cr indexes lgHr in step with h1, starting at 0.
        cr = 0
        For h1 = Me.LGmin To Me.LGmax Step 125
            Ah = h1 / 100

            Bas = Int((Ah - Int(Ah / 15) * 15) * 4) * 0.25 + Int(Ah / 15) * 15      'heure vraie
            ' H holds the true solar time in hours, 91.25 / 15 ≈ 6.0833 for h1 = 9125; the
            ' Greenwich branch replaces it with the shifted time.
            lgHr(cr).H = Bas / 15    ' placement de la lettre
            ' With Greenwich, the label and H come from the hour angle shifted by the same
            ' whole-step correction used for the first and last hours, while Bas still drives the
            ' geometry.
            If flagGreenwich Then
                If lblEstOuest.Text = "Est" Then
                    LGstVrai = (h1 - Int(lgCorrection * 100 / 125) * 125) / 100
                    LGstVrai = Int((LGstVrai - Int(LGstVrai / 15) * 15) * 4) * 0.25 + Int(LGstVrai / 15) * 15
                End If
                If lblEstOuest.Text = "Ouest" Then
                    LGstVrai = (h1 + Int(lgCorrection * 100 / 125) * 125) / 100
                    LGstVrai = Int((LGstVrai - Int(LGstVrai / 15) * 15) * 4) * 0.25 + Int(LGstVrai / 15) * 15
                End If
                Tx1 = Int(LGstVrai / 15)
                Tx2 = Int((LGstVrai - Val(Tx1) * 15) * 4)
                ' Zero minutes gives a whole-hour label such as 6h with flagHeure set; otherwise
                ' the label carries minutes, such as 6h5m, and flagHeure is cleared.
                If Int((LGstVrai - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(cr).Heure = Tx1 + "h"
                    lgHr(cr).flagHeure = True
                End If
                If Int((LGstVrai - Val(Tx1) * 15) * 4) <> 0 Then
                    lgHr(cr).Heure = Tx1 + "h" + Tx2 + "m"
                    lgHr(cr).flagHeure = False
                End If
                lgHr(cr).H = LGstVrai / 15    ' placement de la lettre
            End If
            If Not flagGreenwich Then
                Tx1 = Int(Bas / 15)
                Tx2 = Int((Bas - Val(Tx1) * 15) * 4)
                If Int((Bas - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(cr).Heure = Tx1 + "h"
                    lgHr(cr).flagHeure = True
                Else
                    lgHr(cr).Heure = Tx1 + "h" + Tx2 + "m"
                    lgHr(cr).flagHeure = False
                End If
            End If
            CotAnHo = 1 / Math.Tan(Bas * JP_DDR)    ' voir att
            ' epsiGrw is added (Est) or subtracted (Ouest) after Bas is converted to radians, so
            ' it acts as a radian offset on the hour angle.
            If flagGreenwich Then
                If lblEstOuest.Text = "Est" Then
                    CotAnHo = 1 / Math.Tan(Bas * JP_DDR + epsiGrw)
                End If
                If lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1 / Math.Tan(Bas * JP_DDR - epsiGrw)
                End If
            End If
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            ' The angle is negated relative to the first pass, and Gisement measures the line from
            ' Origine.
            Atab = -Math.Atan(TanAtab) * JP_RDD
            Gisement = Origine - Atab
            ' At the kept 9000 hour, where the arctangent sits at its ±90° break, the bearing is
            ' fixed at Origine + 90.
            If flagPremHeured And h1 = 9000 Then
                Gisement = Origine + 90
            End If
            ' TanAtab is recomputed from the negated angle before Atab is forced to 90 below, so
            ' the report for that hour uses the computed angle.
            TanAtab = Math.Tan(Atab * JP_DDR)
            ' Report projects the line onto the length typed in txtReport: up to 45° it is tan ×
            ' length, beyond 45° it is cot × length made negative, so with length 100 a tangent of
            ' 0.5 gives 50 and a tangent of 2 gives −50.
            If Atab >= 0 Then
                If TanAtab < 1 Then
                    Report = TanAtab * Val(txtReport.Text)
                    lgHr(cr).Rpt = Format(Report, "#0.0000")
                End If
                If TanAtab > 1 Then
                    Report = -(1 / TanAtab * Val(txtReport.Text))
                    lgHr(cr).Rpt = Format(Report, "#0.0000")
                End If
            End If
            If Atab < 0 Then
                If TanAtab > -1 Then
                    Report = TanAtab * Val(txtReport.Text)
                    lgHr(cr).Rpt = Format(Report, "#0.0000")
                End If
                If TanAtab < -1 Then
                    Report = 1 / TanAtab * Val(txtReport.Text)
                    lgHr(cr).Rpt = Format(Report, "#0.0000")
                End If
            End If
            If flagPremHeured And h1 = 9000 Then
                Atab = 90
            End If
            ' Ahor is the angle in degrees, minutes and seconds: −12.5125 gives 12, Int(0.5125 ×
            ' 60) = 30 and Int(0.75 × 60) = 45, so −12°30'45''.
            Tx1 = Int(Math.Abs(Atab))
            te = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format$(te, "00")
            st = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format$(st, "00")
            If Atab < 0 Then
                lgHr(cr).Ahor = "-" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If
            ' This runs after the negative case, so an angle shown as zero loses its minus
            ' sign.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                lgHr(cr).Ahor = Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If
            If Atab > 0 Then
                lgHr(cr).Ahor = "+" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If
            ' TgAhor follows the same 45° rule as the report, giving the cotangent once the
            ' tangent exceeds 1 in size.
            If Math.Abs(TanAtab) > 1 Then
                lgHr(cr).TgAhor = Format(1 / TanAtab, "#0.00000")
            End If
            If Math.Abs(TanAtab) <= 1 Then
                lgHr(cr).TgAhor = Format(TanAtab, "#0.00000")
            End If

            ' P keeps the bearing in radians; APosition shows it as degrees and minutes, or,
            ' without flagOptDegSex, converted with JP_DDG to two decimals.
            lgHr(cr).P = Gisement * JP_DDR
            Tx1 = Int(Math.Abs(Gisement))
            te = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format$(te, "00")
            If flagGreenwich Then
                If flagOptDegSex Then
                    lgHr(cr).APosition = Tx1 + "°" + Tx2 + "'"
                End If
                If Not flagOptDegSex Then
                    te = Gisement * JP_DDG
                    lgHr(cr).APosition = Format(te, "#.00")
                End If
            End If
            If Not flagGreenwich Then
                If flagOptDegSex Then
                    lgHr(cr).APosition = Tx1 + "°" + Tx2 + "'"
                    ' When flagPremHeured is set, the first hour of the range (9000) and the last
                    ' hour get fixed texts instead of the computed bearing and angle; only the
                    ' non-Greenwich display does this.
                    If flagPremHeured And (h1 = CLng(LGmin)) Then
                        lgHr(cr).APosition = "90°00'"
                    End If
                    If flagPremHeured And (h1 = CLng(LGmax)) Then
                        lgHr(cr).Ahor = "-90°00'00''"
                        lgHr(cr).APosition = "270°00'"
                    End If
                Else
                    If Not flagOptDegSex Then
                        te = Gisement * JP_DDG
                        lgHr(cr).APosition = Format(te, "#.00")
                        If flagPremHeured And (h1 = CLng(LGmin)) Then
                            lgHr(cr).APosition = "100.00"
                        End If
                        If flagPremHeured And (h1 = CLng(LGmax)) Then
                            lgHr(cr).Ahor = "-90°00'00''"
                        End If
                    End If
                End If
            End If

            ' TouC picks H for bearings within 45° of 0, 180 or 360 and V for those within 45° of
            ' 90 or 270, so 100 gives V and 200 gives H; a bearing below 0 or above 380 leaves
            ' TouC untouched.
            If (Gisement >= 0 And Gisement <= 45) Then
                lgHr(cr).TouC = "H"
            End If
            If (Gisement > 45 And Gisement <= 135) Then
                lgHr(cr).TouC = "V"
            End If
            If (Gisement > 135 And Gisement <= 225) Then
                lgHr(cr).TouC = "H"
            End If
            If (Gisement > 225 And Gisement <= 315) Then
                lgHr(cr).TouC = "V"
            End If
            If (Gisement > 315 And Gisement <= 380) Then
                lgHr(cr).TouC = "H"
            End If

            ' LimiteHorizon stretches DeltaHorizon along the hour line by 1 / cos of its angle, so
            ' at 60° it is doubled.
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))
            ' solstice d'été
            Tes = AtSst - Atab * JP_DDR
            ' Tes is AtSst minus the line's angle in radians; Sst is split along and across it,
            ' HTC combines the across part with Sd, and PtocSstE is the angle whose tangent is HTC
            ' / HSCy, taken as positive.
            HSCx = Sst * Math.Sin(Tes)
            HSCy = Sst * Math.Cos(Tes)
            HTC = Math.Sqrt(HSCx ^ 2 + Sd ^ 2)
            PtocSstE = Math.Abs(Math.Atan(HTC / HSCy))
            ' Each date's point along the line is HTC × tan(PtocSstE − declination constant ×
            ' JP_GR) + HSCy, with JP_DECE for this first curve.
            te = PtocSstE + JP_DECE * -1 * JP_GR
            P_prime = HTC * Math.Tan(te) + HSCy
            ' The branch order matters: below LimiteHorizon and above LimRDec shows o, above
            ' LimRDec shows x, negative shows |, below LimiteHorizon shows o, and only the
            ' remaining values are written as text and kept in the numeric field, which is 0 in
            ' every other case.
            If (P_prime < LimiteHorizon And P_prime > LimRDec) Then
                lgHr(cr).Dec22 = "    o    "
                lgHr(cr).A = 0
            ElseIf (P_prime > LimRDec) Then
                lgHr(cr).Dec22 = "    x    "
                lgHr(cr).A = 0
            ElseIf (P_prime < 0) Then
                lgHr(cr).Dec22 = "    |    "
                lgHr(cr).A = 0
            ElseIf (P_prime < LimiteHorizon) Then
                lgHr(cr).Dec22 = "    o    "
                lgHr(cr).A = 0
            Else
                lgHr(cr).Dec22 = Format(P_prime, "#0.0000")
                lgHr(cr).A = P_prime
            End If
            ' The remaining six curves repeat the same test with their own constant and fields,
            ' and, unlike the first, also set PtocMax to LimRDec in the x and | cases.
            te = PtocSstE + JP_JAN_NOV * -1 * JP_GR
            P_prime = HTC * Math.Tan(te) + HSCy
            If (P_prime < LimiteHorizon And P_prime > LimRDec) Then
                lgHr(cr).Jan21Nov = "    o    "
                lgHr(cr).B = 0
            ElseIf (P_prime > LimRDec) Then
                lgHr(cr).Jan21Nov = "    x    "
                lgHr(cr).B = 0
                lgHr(cr).PtocMax = LimRDec
            ElseIf (P_prime < 0) Then
                lgHr(cr).Jan21Nov = "    |    "
                lgHr(cr).B = 0
                lgHr(cr).PtocMax = LimRDec
            ElseIf (P_prime < LimiteHorizon) Then
                lgHr(cr).Jan21Nov = "    o    "
                lgHr(cr).B = 0
            Else
                lgHr(cr).Jan21Nov = Format(P_prime, "#0.0000")
                lgHr(cr).B = P_prime
            End If
            te = PtocSstE + JP_FEV_OCT * -1 * JP_GR
            P_prime = HTC * Math.Tan(te) + HSCy
            If (P_prime < LimiteHorizon And P_prime > LimRDec) Then
                lgHr(cr).Fev21Oct = "    o    "
                lgHr(cr).C = 0
            ElseIf (P_prime > LimRDec) Then
                lgHr(cr).Fev21Oct = "    x    "
                lgHr(cr).C = 0
                lgHr(cr).PtocMax = LimRDec
            ElseIf (P_prime < 0) Then
                lgHr(cr).Fev21Oct = "    |    "
                lgHr(cr).C = 0
                lgHr(cr).PtocMax = LimRDec
            ElseIf (P_prime < LimiteHorizon) Then
                lgHr(cr).Fev21Oct = "    o    "
                lgHr(cr).C = 0
            Else
                lgHr(cr).Fev21Oct = Format(P_prime, "#0.0000")
                lgHr(cr).C = P_prime
            End If
            te = PtocSstE + JP_MAR_SEP * -1 * JP_GR
            P_prime = HTC * Math.Tan(te) + HSCy
            If (P_prime < LimiteHorizon And P_prime > LimRDec) Then
                lgHr(cr).Mar21Sep = "    o    "
                lgHr(cr).D = 0
            ElseIf (P_prime > LimRDec) Then
                lgHr(cr).Mar21Sep = "    x    "
                lgHr(cr).D = 0
                lgHr(cr).PtocMax = LimRDec
            ElseIf (P_prime < 0) Then
                lgHr(cr).Mar21Sep = "    |    "
                lgHr(cr).D = 0
                lgHr(cr).PtocMax = LimRDec
            ElseIf (P_prime < LimiteHorizon) Then
                lgHr(cr).Mar21Sep = "    o    "
                lgHr(cr).D = 0
            Else
                lgHr(cr).Mar21Sep = Format(P_prime, "#0.0000")
                lgHr(cr).D = P_prime
            End If
            te = PtocSstE + JP_AVR_AOU * -1 * JP_GR
            P_prime = HTC * Math.Tan(te) + HSCy
            If (P_prime < LimiteHorizon And P_prime > LimRDec) Then
                lgHr(cr).Avr21Aou = "    o    "
                lgHr(cr).E = 0
            ElseIf (P_prime > LimRDec) Then
                lgHr(cr).Avr21Aou = "    x    "
                lgHr(cr).E = 0
                lgHr(cr).PtocMax = LimRDec
            ElseIf (P_prime < 0) Then
                lgHr(cr).Avr21Aou = "    |    "
                lgHr(cr).E = 0
                lgHr(cr).PtocMax = LimRDec
            ElseIf (P_prime < LimiteHorizon) Then
                lgHr(cr).Avr21Aou = "    o    "
                lgHr(cr).E = 0
            Else
                lgHr(cr).Avr21Aou = Format(P_prime, "#0.0000")
                lgHr(cr).E = P_prime
            End If
            te = PtocSstE + JP_MAI_JUIL * -1 * JP_GR
            P_prime = HTC * Math.Tan(te) + HSCy
            If (P_prime < LimiteHorizon And P_prime > LimRDec) Then
                lgHr(cr).Mai21Jui = "    o    "
                lgHr(cr).F = 0
            ElseIf (P_prime > LimRDec) Then
                lgHr(cr).Mai21Jui = "    x    "
                lgHr(cr).F = 0
                lgHr(cr).PtocMax = LimRDec
            ElseIf (P_prime < 0) Then
                lgHr(cr).Mai21Jui = "    |    "
                lgHr(cr).F = 0
                lgHr(cr).PtocMax = LimRDec
            ElseIf (P_prime < LimiteHorizon) Then
                lgHr(cr).Mai21Jui = "    o    "
                lgHr(cr).F = 0
            Else
                lgHr(cr).Mai21Jui = Format(P_prime, "#0.0000")
                lgHr(cr).F = P_prime
            End If
            te = PtocSstE + JP_JUIN * -1 * JP_GR
            P_prime = HTC * Math.Tan(te) + HSCy
            If (P_prime < LimiteHorizon And P_prime > LimRDec) Then
                lgHr(cr).Juin21 = "    o    "
                lgHr(cr).G = 0
            ElseIf (P_prime > LimRDec) Then
                lgHr(cr).Juin21 = "    x    "
                lgHr(cr).G = 0
                lgHr(cr).PtocMax = LimRDec
            ElseIf (P_prime < 0) Then
                lgHr(cr).Juin21 = "    |    "
                lgHr(cr).G = 0
                lgHr(cr).PtocMax = LimRDec
            ElseIf (P_prime < LimiteHorizon) Then
                lgHr(cr).Juin21 = "    o    "
                lgHr(cr).G = 0
            Else
                lgHr(cr).Juin21 = Format(P_prime, "#0.0000")
                lgHr(cr).G = P_prime
            End If
            ' cr advances once per step, so entry cr always matches h1 = LGmin + 125 × cr.
            cr = cr + 1
        Next h1
        ' The flag is set and the two follow-up routines run only after every entry of lgHr for
        ' the range has been filled.
        flagLigneDeclinaison = True
        FiltreHeuresSolairesSUD()
        xyRapporteur()
    End Sub

End Class
