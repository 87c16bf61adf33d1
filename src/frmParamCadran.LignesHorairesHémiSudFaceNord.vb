' Builds the lgHr table of hour lines, one row per 1.25° (five-minute) step of hour angle, from
' the form-level inputs CosLat, SinLat, CosDec and SinDec. A first pass trims the LGmin–LGmax
' range to where the line angle Atab varies without a jump. The trimmed range, shifted by
' lgCorrection when flagGreenwich is set, then gives the first and last hours shown on the form. A
' second pass fills each row with its hour label, angle, bearing, offset and seven date positions
' or markers, and the method ends by calling FiltreHeuresSolairesSUD and xyRapporteur, which run
' only after the table is complete.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    Private Sub LignesHorairesHémiSudFaceNord()
        lblAvertissement.Visible = True
        ' Longitudes are in hundredths of a degree, so a step of 125 is 1.25°, which is five
        ' minutes of time at 4 minutes per degree.
        upLgHr = (LGmax - LGmin) / 125
        ReDim lgHr(upLgHr)

        Dim i As Long
        Dim j As Integer
        Dim HsLg, HlCiv, Ce, HsCc, x, HsSd, CadLim, TanH As Double
        Dim Rac As Double
        Dim CiAuxCadLim As Double
        Dim AuxCadLim As Double
        ' Working bounds that the jump scan below narrows; they start as the full requested range.
        Dim LgMinCalc As Long = LGmin
        Dim LgMaxCalc As Long = LGmax
        Dim AtabN As Double

        AtabN = 0
        ' The midpoint of the range decides whether a jump found by the scan trims the lower bound
        ' or the upper bound.
        Dim LonAnTgAtg As Long = Int((LGmax + LGmin) / 2) / 125 * 125
        Dim flagCadLim As Boolean

        ' First pass: computes only Atab, to find where the arctangent wraps around.
        For i = LGmin To LGmax Step 125
            HsLg = i / 100
            ' Rounds the angle down to a whole quarter degree (one minute of time) inside its 15°
            ' hour. Example: i = 9125 gives 91.25°, Int(91.25/15) = 6, remainder 1.25 becomes 5
            ' quarters, so HsCc = 90 + 1.25 = 91.25.
            HsCc = Int((HsLg - Int(HsLg / 15) * 15) * 4) * 0.25 + Int(HsLg / 15) * 15
            CotAnHo = 1 / System.Math.Tan(HsCc * JP_DDR)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat) 'Formule 008
            Atab = System.Math.Atan(TanAtab) * JP_RDD
            ' Math.Atan returns values between -90° and +90°, so a change of more than 90° between
            ' neighbouring steps marks a sign change of the denominator, where Atab jumps by about
            ' 180°. The first step compares against AtabN = 0 and so can never trigger this.
            If (System.Math.Abs(AtabN - Atab) > 90) = True Then
                If (i < LonAnTgAtg) = True Then
                    ' A jump at 91.25° (6h05) keeps 90° (6h) as the lower bound and sets
                    ' flagCadLim, so the second pass forces the 6h row to Atab = 90 and Gisement =
                    ' Origine + 90.
                    If (i = 9125) Then
                        LgMinCalc = i - 125
                        flagCadLim = True
                    End If
                    ' Any other jump below the midpoint starts the range one step after it,
                    ' leaving the wrapped value out.
                    If (i <> 9125) Then LgMinCalc = i + 125
                ElseIf (i > LonAnTgAtg) = True Then
                    ' A jump above the midpoint ends the range one step before it.
                    LgMaxCalc = i - 125
                End If
            End If
            AtabN = Atab
        Next


        If (flagGreenwich = False) Then
            LGmin = LgMinCalc
            LGmax = LgMaxCalc
        End If
        ' The Greenwich shift is lgCorrection rounded down to whole 125 steps, subtracted for
        ' "Est" and added for "Ouest", so both bounds move by the same amount and the width of the
        ' range stays the same.
        If (flagGreenwich = True) Then
            If lblEstOuest.Text = "Est" Then
                LGmin = LgMinCalc - Int(lgCorrection * 100 / 125) * 125
                LGmax = LgMaxCalc - Int(lgCorrection * 100 / 125) * 125
            End If
            If lblEstOuest.Text = "Ouest" Then
                LGmin = LgMinCalc + Int(lgCorrection * 100 / 125) * 125
                LGmax = LgMaxCalc + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        HsLg = LGmin / 100
        HsCc = Int((HsLg - Int(HsLg / 15) * 15) * 4) * 0.25 + Int(HsLg / 15) * 15
        ' Splits the hour angle into hours and minutes. Example: LGmin = 9000 gives 90°, so Tx1 =
        ' "6", Tx2 = "0", PremH = 360 minutes and the text "6h.0m.".
        Tx1 = CStr(Int(HsCc / 15))
        Tx2 = CStr(Int((HsCc - Val(Tx1) * 15) * 4))
        PremH = Val(Tx1) * 60 + Val(Tx2)
        txtPremièreHeure.Text = Tx1 & "h." & Tx2 & "m."
        HsLg = LGmax / 100
        HsCc = Int((HsLg - Int(HsLg / 15) * 15) * 4) * 0.25 + Int(HsLg / 15) * 15
        Tx1 = CStr(Int(HsCc / 15))
        Tx2 = CStr(Int((HsCc - Val(Tx1) * 15) * 4))
        DerH = Val(Tx1) * 60 + Val(Tx2)
        txtDernièreHeure.Text = Tx1 & "h." & Tx2 & "m."

        ' Sized from the shifted bounds, whose difference equals that of the trimmed ones; the +2
        ' leaves entries beyond the rows the loop fills. ReDim without Preserve clears the rows.
        upLgHr = (LGmax - LGmin) / 125 + 2
        ReDim lgHr(upLgHr)

        ' The second pass runs over the unshifted trimmed range; the Greenwich shift is applied
        ' per row instead. LGmin and LGmax keep these values after the method returns.
        LGmin = LgMinCalc
        LGmax = LgMaxCalc

        j = 0

        For i = LGmin To LGmax Step 125
            HsLg = i / 100
            HsCc = Int((HsLg - Int(HsLg / 15) * 15) * 4) * 0.25 + Int(HsLg / 15) * 15
            ' Hours as a decimal, e.g. 91.25° / 15 = 6.0833; overwritten below when flagGreenwich
            ' is set.
            lgHr(j).H = HsCc / 15
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    Ce = (i - Int(lgCorrection * 100 / 125) * 125) / 100
                    Ce = Int((Ce - Int(Ce / 15) * 15) * 4) * 0.25 + Int(Ce / 15) * 15
                End If
                If lblEstOuest.Text = "Ouest" Then
                    Ce = (i + Int(lgCorrection * 100 / 125) * 125) / 100
                    Ce = Int((Ce - Int(Ce / 15) * 15) * 4) * 0.25 + Int(Ce / 15) * 15
                End If
                Tx1 = CStr(Int(Ce / 15))
                Tx2 = CStr(Int((Ce - Val(Tx1) * 15) * 4))
                ' A whole hour gets the short label "6h" and flagHeure = True; other steps get
                ' labels such as "6h5m".
                If Int((Ce - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(j).Heure = Tx1 & "h"
                    lgHr(j).flagHeure = True
                Else
                    lgHr(j).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(j).flagHeure = False
                End If
                lgHr(j).H = Ce / 15
            End If
            If flagGreenwich = False Then
                Tx1 = CStr(Int(HsCc / 15))
                Tx2 = CStr(Int((HsCc - Val(Tx1) * 15) * 4))
                If Int((HsCc - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(j).Heure = Tx1 & "h"
                    lgHr(j).flagHeure = True
                Else
                    lgHr(j).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(j).flagHeure = False
                End If
            End If
            ' The hour angle itself stays unshifted; with flagGreenwich only EpsiGrw, in radians,
            ' is added for "Est" or subtracted for "Ouest" before the cotangent.
            CotAnHo = 1 / Math.Tan(HsCc * JP_DDR)
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then CotAnHo = 1 / Math.Tan(HsCc * JP_DDR + EpsiGrw)
                If lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Math.Tan(HsCc * JP_DDR - EpsiGrw)
            End If
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat) 'Formule 008
            ' The angle is negated here, unlike in the first pass, so the bearing Gisement =
            ' Origine - Atab turns the opposite way.
            Atab = -1 * Math.Atan(TanAtab) * JP_RDD 'Formule 013
            Gisement = Origine - Atab 'Formule 015
            If ((flagCadLim = True) And (i = 9000)) Then Gisement = Origine + 90
            ' Compares against the label string, so it only applies to the row labelled exactly
            ' "6h" and only for a positive Déclinaison.
            If (Déclinaison > 0) AndAlso (lgHr(j).Heure = "6h" And Gisement <= 270) Then Gisement = 90
            TanAtab = Math.Tan(Atab * JP_DDR) 'Formule 017
            ' The offset is the reference length from txtReport times the tangent or its
            ' reciprocal, whichever is smaller. With a length of 10: Atab 30° gives 5.7735, Atab
            ' 60° gives -5.7735. A tangent of exactly ±1 matches no branch, so Rpt keeps its value
            ' from the ReDim.
            If (Atab >= 0) = True Then
                If (TanAtab < 1) = True Then
                    Report = TanAtab * Val(txtReport.Text)
                    lgHr(j).Rpt = Format$(Report, "#0.0000")
                End If
                If (TanAtab > 1) = True Then
                    Report = -(1 / TanAtab * Val(txtReport.Text))
                    lgHr(j).Rpt = Format$(Report, "#0.0000")
                End If
            End If


            ' Negative angles: -30° gives -5.7735, and -60° gives 1/(-1.7321) × 10 = -5.7735.
            If (Atab < 0) = True Then
                If (TanAtab > -1) = True Then
                    Report = TanAtab * Val(txtReport.Text)
                    lgHr(j).Rpt = Format$(Report, "#0.0000")
                End If
                If (TanAtab < -1) = True Then
                    Report = 1 / TanAtab * Val(txtReport.Text)
                    lgHr(j).Rpt = Format$(Report, "#0.0000")
                End If
            End If

            ' Set after the offset has been computed, so only the displayed angle becomes 90°;
            ' TanAtab below still holds the tangent of the computed angle.
            If ((flagCadLim = True) And (i = 9000)) Then Atab = 90

            Tx1 = CStr(Int(System.Math.Abs(Atab)))
            x = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format$(x, "00")
            x = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format$(x, "00")
            ' Order matters: the "0" case runs after the negative case and before the positive
            ' one. A negative angle shown as zero ends up unsigned, while a positive one keeps "+". For
            ' example, -12.5 gives "-12°30'00''".
            If (Atab < 0) = True Then lgHr(j).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If (Tx1 = "0" And Tx2 = "00" And Tx3 = "00") = True Then lgHr(j).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If (Atab > 0) = True Then lgHr(j).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            ' Stores whichever of the tangent and its reciprocal is at most 1 in size, so the
            ' value stays between -1 and 1.
            If (System.Math.Abs(TanAtab) > 1) = True Then lgHr(j).TgAhor = Format$(1 / TanAtab, "#0.00000")
            If (System.Math.Abs(TanAtab) <= 1) = True Then lgHr(j).TgAhor = Format$(TanAtab, "#0.00000")


            ' Bearing in radians, for use by the later drawing code.
            lgHr(j).P = Gisement * JP_DDR

            Tx1 = CStr(Int(System.Math.Abs(Gisement)))
            x = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format$(x, "00")
            ' Either degrees and minutes, or grads: 45° × 10/9 = "50.00".
            If flagOptDegSex = True Then
                lgHr(j).APosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                x = Gisement * (10 / 9)
                lgHr(j).APosition = Format$(x, "#.00")
            End If

            ' The bearing is sorted into 90° sectors centred on 0°, 90°, 180° and 270°: within 45°
            ' of 0° or 180° gives "H", otherwise "V". Example: 100° gives "V". A bearing below 0
            ' or above 380 leaves TouC unchanged.
            If 0 <= Gisement And Gisement <= (90.0# / 2) Then lgHr(j).TouC = "H" 'Formule 019
            If (90.0# / 2) < Gisement And Gisement <= (90.0# / 2 + 90) Then lgHr(j).TouC = "V"
            If (90.0# / 2 + 90) < Gisement And Gisement <= (90.0# / 2 + 180) Then lgHr(j).TouC = "H"
            If (90.0# / 2 + 180) < Gisement And Gisement <= (90.0# / 2 + 270) Then lgHr(j).TouC = "V"
            If (90.0# / 2 + 270) < Gisement And Gisement <= 380 Then lgHr(j).TouC = "H"

            ' The horizon limit grows as the line angle nears 90°, because it is divided by
            ' cos(Atab).
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))



            ' These terms depend only on the row's angle, so they are computed once and shared by
            ' all seven date blocks below, which differ only in their date constant.
            AuxCadLim = AtSst - Atab * JP_DDR
            HlCiv = Sst * Math.Sin(AuxCadLim)
            HsSd = Sst * Math.Cos(AuxCadLim)
            Rac = Math.Sqrt(HlCiv ^ 2 + Sd ^ 2)
            CiAuxCadLim = Math.Abs(Math.Atan(Rac / HsSd))
            ' A bearing 90° or more from the style position RécupPosStyle moves the angle to the
            ' other side of 90° (π minus the angle).
            If System.Math.Abs(RécupPosStyle - Gisement) >= 90 Then CiAuxCadLim = JP_Pi - CiAuxCadLim
            CadLim = CiAuxCadLim + JP_DECE * -1 * JP_GR
            ' Position along the hour line for the date constant JP_DECE; the "* -1" subtracts the
            ' date term.
            TanH = Rac * Math.Tan(CadLim) + HsSd
            ' The branches are tried in order: within the limits gives "o", beyond LimRDec gives
            ' "x", a negative value gives "|", below the horizon gives "o". Only a value between
            ' LimiteHorizon and LimRDec is stored as a number; every marker stores 0.
            If (TanH < LimiteHorizon And TanH > LimRDec) = True Then 'vrai pour les solstices
                lgHr(j).Dec22 = "    o    "
                lgHr(j).A = 0
            ElseIf TanH > LimRDec = True Then
                lgHr(j).Dec22 = "    x    "
                lgHr(j).A = 0
            ElseIf TanH < 0 = True Then
                lgHr(j).Dec22 = "    |    "
                lgHr(j).A = 0
            ElseIf TanH < LimiteHorizon = True Then 'faux pour les solstices
                lgHr(j).Dec22 = "    o    "
                lgHr(j).A = 0
            Else
                lgHr(j).Dec22 = Format$(TanH, "#0.0000")
                lgHr(j).A = TanH
            End If
            'Janvier & Novembre
            CadLim = CiAuxCadLim + JP_JAN_NOV * -1 * JP_GR
            ' Same classification with the JP_JAN_NOV constant, filling Jan21Nov and B.
            TanH = Rac * Math.Tan(CadLim) + HsSd
            If (TanH < LimiteHorizon And TanH > LimRDec) = True Then 'vrai pour les solstices
                lgHr(j).Jan21Nov = "    o    "
                lgHr(j).B = 0
            ElseIf TanH > LimRDec = True Then
                lgHr(j).Jan21Nov = "    x    "
                lgHr(j).B = 0
                ' In this and the later date blocks, an "x" or "|" marker also sets PtocMax to
                ' LimRDec; the last such block in the row sets it.
                lgHr(j).PtocMax = LimRDec
            ElseIf TanH < 0 = True Then
                lgHr(j).Jan21Nov = "    |    "
                lgHr(j).B = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf TanH < LimiteHorizon = True Then 'faux pour les solstices
                lgHr(j).Jan21Nov = "    o    "
                lgHr(j).B = 0
            Else
                lgHr(j).Jan21Nov = Format$(TanH, "#0.0000")
                lgHr(j).B = TanH
            End If
            'Février & Octobre
            CadLim = CiAuxCadLim + JP_FEV_OCT * -1 * JP_GR
            ' Same classification with JP_FEV_OCT, filling Fev21Oct and C.
            TanH = Rac * Math.Tan(CadLim) + HsSd
            If (TanH < LimiteHorizon And TanH > LimRDec) = True Then 'vrai pour les solstices
                lgHr(j).Fev21Oct = "    o    "
                lgHr(j).C = 0
            ElseIf TanH > LimRDec = True Then
                lgHr(j).Fev21Oct = "    x    "
                lgHr(j).C = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf TanH < 0 = True Then
                lgHr(j).Fev21Oct = "    |    "
                lgHr(j).C = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf TanH < LimiteHorizon = True Then 'faux pour les solstices
                lgHr(j).Fev21Oct = "    o    "
                lgHr(j).C = 0
            Else
                lgHr(j).Fev21Oct = Format$(TanH, "#0.0000")
                lgHr(j).C = TanH
            End If
            'Mars & Septembre
            CadLim = CiAuxCadLim + JP_MAR_SEP * -1 * JP_GR
            ' Same classification with JP_MAR_SEP, filling Mar21Sep and D.
            TanH = Rac * Math.Tan(CadLim) + HsSd
            If (TanH < LimiteHorizon And TanH > LimRDec) = True Then 'vrai pour les solstices
                lgHr(j).Mar21Sep = "    o    "
                lgHr(j).D = 0
            ElseIf TanH > LimRDec = True Then
                lgHr(j).Mar21Sep = "    x    "
                lgHr(j).D = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf TanH < 0 = True Then
                lgHr(j).Mar21Sep = "    |    "
                lgHr(j).D = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf TanH < LimiteHorizon = True Then 'faux pour les solstices
                lgHr(j).Mar21Sep = "    o    "
                lgHr(j).D = 0
            Else
                lgHr(j).Mar21Sep = Format$(TanH, "#0.0000")
                lgHr(j).D = TanH
            End If
            'Avril & Aout
            CadLim = CiAuxCadLim + JP_AVR_AOU * -1 * JP_GR
            ' Same classification with JP_AVR_AOU, filling Avr21Aou and E.
            TanH = Rac * Math.Tan(CadLim) + HsSd
            If (TanH < LimiteHorizon And TanH > LimRDec) = True Then 'vrai pour les solstices
                lgHr(j).Avr21Aou = "    o    "
                lgHr(j).E = 0
            ElseIf TanH > LimRDec = True Then
                lgHr(j).Avr21Aou = "    x    "
                lgHr(j).E = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf TanH < 0 = True Then
                lgHr(j).Avr21Aou = "    |    "
                lgHr(j).E = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf TanH < LimiteHorizon = True Then 'faux pour les solstices
                lgHr(j).Avr21Aou = "    o    "
                lgHr(j).E = 0
            Else
                lgHr(j).Avr21Aou = Format$(TanH, "#0.0000")
                lgHr(j).E = TanH
            End If
            'Mai & Juillet
            CadLim = CiAuxCadLim + JP_MAI_JUIL * -1 * JP_GR
            ' Same classification with JP_MAI_JUIL, filling Mai21Jui and F.
            TanH = Rac * Math.Tan(CadLim) + HsSd
            If (TanH < LimiteHorizon And TanH > LimRDec) = True Then 'vrai pour les solstices
                lgHr(j).Mai21Jui = "    o    "
                lgHr(j).F = 0
            ElseIf TanH > LimRDec = True Then
                lgHr(j).Mai21Jui = "    x    "
                lgHr(j).F = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf TanH < 0 = True Then
                lgHr(j).Mai21Jui = "    |    "
                lgHr(j).F = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf TanH < LimiteHorizon = True Then 'faux pour les solstices
                lgHr(j).Mai21Jui = "    o    "
                lgHr(j).F = 0
            Else
                lgHr(j).Mai21Jui = Format$(TanH, "#0.0000")
                lgHr(j).F = TanH
            End If
            'Juin
            CadLim = CiAuxCadLim + JP_JUIN * -1 * JP_GR
            ' Same classification with JP_JUIN, filling Juin21 and G.
            TanH = Rac * Math.Tan(CadLim) + HsSd
            If (TanH < LimiteHorizon And TanH > LimRDec) = True Then 'vrai pour les solstices
                lgHr(j).Juin21 = "    o    "
                lgHr(j).G = 0
            ElseIf TanH > LimRDec = True Then
                lgHr(j).Juin21 = "    x    "
                lgHr(j).G = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf TanH < 0 = True Then
                lgHr(j).Juin21 = "    |    "
                lgHr(j).G = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf TanH < LimiteHorizon = True Then 'faux pour les solstices
                lgHr(j).Juin21 = "    o    "
                lgHr(j).G = 0
            Else
                lgHr(j).Juin21 = Format$(TanH, "#0.0000")
                lgHr(j).G = TanH
            End If
            j = j + 1
        Next i
        ' Raised only after every row has been filled, just before the two calls that follow.
        flagLigneDeclinaison = True
        FiltreHeuresSolairesSUD()
        xyRapporteur()
    End Sub
End Class
