' Builds the hour-line table for a sundial. It walks the hour angle in steps of 125 hundredths of
' a degree (1.25°, five minutes of time) between the shared limits LGmin and LGmax, and fills one
' lgHr entry per step. Each entry gets an hour label, the line's angle and bearing on the dial,
' and its position along the dial edge. Each entry also gets the distances along the line where
' seven declination curves cross it, or a marker when a crossing falls off the dial or past the
' horizon. The method reads latitude, declination, style and limit values from shared form fields,
' leaves LGmin and LGmax trimmed by one step at each end, and then calls FiltreHeuresSolairesNORD
' and xyRapporteur in that order.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    Private Sub LignesHorairesHémiNORDfaceNORDEST()
        Dim Lg As Long
        Dim i As Integer
        Dim CH, DH, EH, FH, GH, HH, IH, JH, KH, LgRepLoc As Double
        FlagRapporteurExtraM = False
        lblAvertissement.Visible = True
        ' This first sizing of lgHr uses the untrimmed span; the array is sized again below once
        ' the limits are final.
        upLgHr = (LGmax - LGmin) / 125
        ReDim lgHr(0 To upLgHr)

        ' The trimmed limits drop one step of 125 at each end, and they are the limits the loop
        ' below really walks.
        Dim LGminL As Long = CLng(LGmin) + 125
        Dim LGmaxL As Long = CLng(LGmax) - 125
        If flagGreenwich = False Then
            LGmin = LGminL
            LGmax = LGmaxL
        End If
        'circuli horarii locales sur le cadran
        If flagGreenwich = True Then
            ' In Greenwich mode the limits are shifted only to produce the first and last hour
            ' labels. The shift is lgCorrection in hundredths, rounded down to a whole multiple of
            ' 125; it is subtracted for east and added for west.
            If lblEstOuest.Text = "Est" Then
                LGmin = LGminL - Int(lgCorrection * 100 / 125) * 125
                LGmax = LGmaxL - Int(lgCorrection * 100 / 125) * 125
            End If
            If lblEstOuest.Text = "Ouest" Then
                LGmin = LGminL + Int(lgCorrection * 100 / 125) * 125
                LGmax = LGmaxL + Int(lgCorrection * 100 / 125) * 125
            End If
        End If
        'calcolo delle cifre delle ore
        'horae prime.p
        CH = LGmin / 100
        ' Keeps the whole hours and cuts the rest of the hour down to a quarter degree, which is
        ' one minute of time. Example: CH 37.6 gives Int(37.6/15)*15 = 30 and Int(7.6*4)*0.25 =
        ' 7.5, so DH is 37.5, shown as "2h.30m." with PremH 150 minutes.
        DH = Int((CH - Int(CH / 15) * 15) * 4) * 0.25 + Int(CH / 15) * 15
        Tx1 = Int(DH / 15)
        Tx2 = Int((DH - Val(Tx1) * 15) * 4)
        PremH = (Val(Tx1) * 60) + Val(Tx2)
        txtPremièreHeure.Text = Tx1 & "h." & Tx2 & "m."
        'HoraehPostmeridiane.P
        CH = LGmax / 100
        DH = Int((CH - Int(CH / 15) * 15) * 4) * 0.25 + Int(CH / 15) * 15
        Tx1 = Int(DH / 15)
        Tx2 = Int((DH - Val(Tx1) * 15) * 4)
        DerH = (Val(Tx1) * 60) + Val(Tx2)
        txtDernièreHeure.Text = Tx1 & "h." & Tx2 & "m."
        'calcolo del report
        upLgHr = ((LGmax - LGmin) / 125) + 2
        ReDim lgHr(0 To upLgHr)
        ' The loop runs on the unshifted trimmed limits. Those limits stay in LGmin and LGmax
        ' after the method returns, so another call narrows them by a further step at each end.
        LGmin = LGminL
        LGmax = LGmaxL
        i = 0
        For Lg = LGmin To LGmax Step 125
            CH = Lg / 100
            DH = Int((CH - Int(CH / 15) * 15) * 4) * 0.25 + Int(CH / 15) * 15
            lgHr(i).HrcRad = DH * (JP_Pi / 180)
            lgHr(i).H = DH / 15
            ' In Greenwich mode the label and H come from EH, which is the loop angle shifted by
            ' the same rounded correction as the first and last hours. HrcRad and all the dial
            ' geometry below still use DH.
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    EH = (Lg - Int(lgCorrection * 100 / 125) * 125) / 100
                    EH = Int((EH - Int(EH / 15) * 15) * 4) * 0.25 + Int(EH / 15) * 15
                End If
                If lblEstOuest.Text = "Ouest" Then
                    EH = (Lg + Int(lgCorrection * 100 / 125) * 125) / 100
                    EH = Int((EH - Int(EH / 15) * 15) * 4) * 0.25 + Int(EH / 15) * 15
                End If
                Tx1 = Int(EH / 15)
                Tx2 = Int((EH - Val(Tx1) * 15) * 4)
                ' flagHeure marks whole hours. When the minute part is 0, the label is only "Nh",
                ' with no minutes.
                If Int((EH - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(i).Heure = Tx1 & "h"
                    lgHr(i).flagHeure = True
                Else
                    lgHr(i).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(i).flagHeure = False
                End If
                lgHr(i).H = EH / 15
            End If

            If flagGreenwich = False Then
                Tx1 = Int(DH / 15)
                Tx2 = Int((DH - Val(Tx1) * 15) * 4)
                If Int((DH - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(i).Heure = Tx1 & "h"
                    lgHr(i).flagHeure = True
                Else
                    lgHr(i).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(i).flagHeure = False
                End If
            End If

            ' This is the cotangent of the hour angle. In Greenwich mode it is taken instead at DH
            ' plus EpsiGrw for east, or minus it for west. At DH 0, Tan gives 0, the Double
            ' division gives infinity, and TanAtab then comes out 0 when CosDec is positive.
            CotAnHo = 1 / Math.Tan(DH * (JP_Pi / 180))
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then CotAnHo = 1 / Math.Tan(DH * (JP_Pi / 180) + EpsiGrw)
                If lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Math.Tan(DH * (JP_Pi / 180) - EpsiGrw)
            End If
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            ' Math.Atan keeps Atab between -90 and 90 degrees. Origine folds it into a bearing
            ' Gisement from 0 up to, but not reaching, 270. Example: Atab -30 gives Gisement 150.
            Atab = Math.Atan(TanAtab) * (180 / JP_Pi)
            'qualdrant 1 and 2 (Atab=positif.p)
            If Atab >= 0 Then Origine = 0
            'quaderant 3 e 4 (Atab=negativo.p)
            If Atab < 0 Then Origine = 180
            ' For hour angles past 180°, a positive Atab is moved into the third quadrant, and
            ' FlagRapporteurExtraM records that such a line occurred. Example: CH 200 with Atab 20
            ' gives Gisement 200.
            If CH > 180 And Atab > 0 Then
                Origine = 180
                FlagRapporteurExtraM = True
            End If
            Gisement = Origine + Atab

            'report
            If (Gisement >= 0 And Gisement <= 90) Then
                ' Report is the line's offset along the dial edge, scaled by txtReport. It uses
                ' the tangent of Atab below 45° and its reciprocal above 45°, with the sign set by
                ' the quadrant of Gisement.
                If Atab < 45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If
            If (Gisement > 90 And Gisement <= 180) Then
                If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(txtReport.Text))
                If Atab < -45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If
            If (Gisement > 180 And Gisement <= 270) Then
                If Atab > 0 And Atab < 45 Then Report = -(TanAtab * Val(txtReport.Text))
                If Atab > 45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If

            ' Degrees, minutes and seconds of |Atab| are each truncated, not rounded. Example:
            ' Atab -12.5 gives "-12°30'00''".
            Tx1 = Int(System.Math.Abs(Atab))
            JH = Int((System.Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(JH, "00")
            JH = Int(((System.Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(JH, "00")
            If Atab < 0 Then lgHr(i).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            ' This runs after the negative form and before the positive one. Only an angle shown
            ' as 0°00'00'' is written unsigned here, a positive one still gets "+", and an Atab of
            ' exactly 0 gets only this form.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then lgHr(i).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then lgHr(i).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

            ' TgAhor keeps whichever of the tangent and its reciprocal has a magnitude of at most
            ' 1, the same choice the Report branches make.
            If System.Math.Abs(TanAtab) > 1 Then lgHr(i).TgAhor = Format(1 / TanAtab, "#0.00000")
            If System.Math.Abs(TanAtab) <= 1 Then lgHr(i).TgAhor = Format(TanAtab, "#0.00000")

            lgHr(i).P = Gisement * (JP_Pi / 180)
            ' From here on, Tx1 holds the whole degrees of Gisement. The horizon tests in the
            ' declination blocks below read it through CInt(Tx1).
            Tx1 = Int(System.Math.Abs(Gisement))
            JH = Int((System.Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(JH, "00")

            If flagOptDegSex = True Then
                ' Outside Greenwich mode, the 180° hour line (Lg 18000) is always shown as
                ' 180°00', or as 200 in the decimal form, whatever value Gisement came out as.
                If Lg = 18000 And flagGreenwich = False Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If
                lgHr(i).APosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                JH = Gisement * JP_DDG
                If Lg = 18000 And flagGreenwich = False Then JH = 200
                lgHr(i).APosition = Format(JH, "#.00")
            End If

            ' TouC is "H" when the bearing is within 45° of 0 or 180, and "V" when it is within
            ' 45° of 90 or 270.
            If Gisement >= 0 And Gisement <= 45 Then lgHr(i).TouC = "H"
            If Gisement > 45 And Gisement <= 135 Then lgHr(i).TouC = "V"
            If Gisement > 135 And Gisement <= 225 Then lgHr(i).TouC = "H"
            If Gisement > 225 And Gisement <= 315 Then lgHr(i).TouC = "V"
            If Gisement > 315 And Gisement <= 380 Then lgHr(i).TouC = "H"

            ' These two steps turn Atab into the same bearing as Gisement (for example, -30
            ' becomes 150). The horizon limit and the projection below use Atab in that form.
            If CH > 180 And Atab > 0 Then Atab = Atab + 180
            If Atab < 0 Then Atab = 90 + Atab + 90

            ' This is the distance along the line at which its component along the 0° direction
            ' reaches DeltaHorizon. Example: a bearing of 60° doubles DeltaHorizon; near 90° the
            ' cosine goes to 0 and the limit grows without bound.
            LimiteHorizon = System.Math.Abs(DeltaHorizon / Math.Cos(Atab * (JP_Pi / 180)))

            'declinaison 21 dec.p
            FH = AtSst - Atab * (JP_Pi / 180)
            ' IH and GH are the parts of the style vector (length Sst at angle AtSst) along the
            ' hour line and across it. HH combines GH with Sd. JH is made obtuse when the bearing
            ' lies 90° or more from RécupPosStyle.
            GH = Sst * Math.Sin(FH)
            IH = Sst * Math.Cos(FH)
            HH = Math.Sqrt((System.Math.Abs(GH) ^ 2) + (Sd ^ 2))
            JH = System.Math.Abs(Math.Atan(HH / IH))
            If System.Math.Abs(RécupPosStyle - Gisement) >= 90 Then JH = JP_Pi - JH
            ' JP_GR is π/200, converting the JP_* values from grads to radians.
            KH = JH - JP_DECE * JP_GR
            ' Each date's crossing lies at HH·tan(JH minus that date's angle) + IH along the line.
            ' The crossing gets "x" beyond LimRDec, "|" when negative, and "o" past LimiteHorizon
            ' when the whole degrees of the bearing are 90 or less or 270 or more. Otherwise the
            ' value is stored both as text and as a number; the numeric field is 0 for every
            ' marker.
            LgRepLoc = HH * System.Math.Tan(KH) + IH
            If LgRepLoc > LimRDec Then
                lgHr(i).Dec22 = "    x    "
                lgHr(i).A = 0
            ElseIf LgRepLoc < 0 Then
                lgHr(i).Dec22 = "    |    "
                lgHr(i).A = 0
            ElseIf LgRepLoc > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(i).Dec22 = "    o    "
                lgHr(i).A = 0
            ElseIf LgRepLoc > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(i).Dec22 = "    o    "
                lgHr(i).A = 0
            Else
                lgHr(i).Dec22 = Format(LgRepLoc, "#0.0000")
                lgHr(i).A = LgRepLoc
            End If

            'declinaison 21 jan-nov.p
            KH = JH - JP_JAN_NOV * JP_GR
            LgRepLoc = HH * System.Math.Tan(KH) + IH
            If LgRepLoc > LimRDec Then
                lgHr(i).Jan21Nov = "    x    "
                lgHr(i).B = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf LgRepLoc < 0 Then
                lgHr(i).Jan21Nov = "    |    "
                lgHr(i).B = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf LgRepLoc > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(i).Jan21Nov = "    o    "
                lgHr(i).B = 0
            ElseIf LgRepLoc > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(i).Jan21Nov = "    o    "
                lgHr(i).B = 0
            Else
                lgHr(i).Jan21Nov = Format(LgRepLoc, "#0.0000")
                lgHr(i).B = LgRepLoc
            End If

            'declinaison 21 fev-oct.p
            KH = JH - JP_FEV_OCT * JP_GR
            LgRepLoc = HH * System.Math.Tan(KH) + IH
            If LgRepLoc > LimRDec Then
                lgHr(i).Fev21Oct = "    x    "
                lgHr(i).C = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf LgRepLoc < 0 Then
                lgHr(i).Fev21Oct = "    |    "
                lgHr(i).C = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf LgRepLoc > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(i).Fev21Oct = "    o    "
                lgHr(i).C = 0
            ElseIf LgRepLoc > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(i).Fev21Oct = "    o    "
                lgHr(i).C = 0
            Else
                lgHr(i).Fev21Oct = Format(LgRepLoc, "#0.0000")
                lgHr(i).C = LgRepLoc
            End If

            'declinaison 21 mar-sep.p
            KH = JH - JP_MAR_SEP * JP_GR
            LgRepLoc = HH * System.Math.Tan(KH) + IH
            If LgRepLoc > LimRDec Then
                lgHr(i).Mar21Sep = "    x    "
                lgHr(i).D = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf LgRepLoc < 0 Then
                lgHr(i).Mar21Sep = "    |    "
                lgHr(i).D = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf LgRepLoc > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(i).Mar21Sep = "    o    "
                lgHr(i).D = 0
            ElseIf LgRepLoc > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(i).Mar21Sep = "    o    "
                lgHr(i).D = 0
            Else
                lgHr(i).Mar21Sep = Format(LgRepLoc, "#0.0000")
                lgHr(i).D = LgRepLoc
            End If

            'declinaison 21 avr-aou.p
            KH = JH - JP_AVR_AOU * JP_GR
            LgRepLoc = HH * System.Math.Tan(KH) + IH
            If LgRepLoc > LimRDec Then
                lgHr(i).Avr21Aou = "    x    "
                lgHr(i).E = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf LgRepLoc < 0 Then
                lgHr(i).Avr21Aou = "    |    "
                lgHr(i).E = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf LgRepLoc > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(i).Avr21Aou = "    o    "
                lgHr(i).E = 0
            ElseIf LgRepLoc > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(i).Avr21Aou = "    o    "
                lgHr(i).E = 0
            Else
                lgHr(i).Avr21Aou = Format(LgRepLoc, "#0.0000")
                lgHr(i).E = LgRepLoc
            End If

            'declinaison 21 mai-jui.p
            KH = JH - JP_MAI_JUIL * JP_GR
            LgRepLoc = HH * System.Math.Tan(KH) + IH
            If LgRepLoc > LimRDec Then
                lgHr(i).Mai21Jui = "    x    "
                lgHr(i).F = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf LgRepLoc < 0 Then
                lgHr(i).Mai21Jui = "    |    "
                lgHr(i).F = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf LgRepLoc > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(i).Mai21Jui = "    o    "
                lgHr(i).F = 0
            ElseIf LgRepLoc > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(i).Mai21Jui = "    o    "
                lgHr(i).F = 0
            Else
                lgHr(i).Mai21Jui = Format(LgRepLoc, "#0.0000")
                lgHr(i).F = LgRepLoc
            End If

            'declinaison juin 21.p
            KH = JH - JP_JUIN * JP_GR
            LgRepLoc = HH * System.Math.Tan(KH) + IH
            If LgRepLoc > LimRDec Then
                lgHr(i).Juin21 = "    x    "
                lgHr(i).G = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf LgRepLoc < 0 Then
                lgHr(i).Juin21 = "    |    "
                lgHr(i).G = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf LgRepLoc > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(i).Juin21 = "    o    "
                lgHr(i).G = 0
            ElseIf LgRepLoc > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(i).Juin21 = "    o    "
                lgHr(i).G = 0
            Else
                lgHr(i).Juin21 = Format(LgRepLoc, "#0.0000")
                lgHr(i).G = LgRepLoc
            End If
            i += 1
        Next Lg
        ' flagLigneDeclinaison is set only after every entry of the table has been filled, just
        ' before the two follow-up calls.
        flagLigneDeclinaison = True
        FiltreHeuresSolairesNORD()
        xyRapporteur()
        ' The table button is enabled and turned lime only when flag1plage is set; otherwise its
        ' state is left as it was.
        If flag1plage Then
            cmdParamTable.BackColor = Color.Lime
            cmdParamTable.Enabled = True
        End If
    End Sub

End Class
