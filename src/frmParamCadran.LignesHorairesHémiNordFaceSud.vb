' Builds a sundial's hour-line table, one row of lgHr for each 1.25° step of hour angle (five
' minutes of time) between LGmin and LGmax, which are in hundredths of a degree. A first pass
' finds where the computed line angle jumps by more than 90° and trims the range to its continuous
' part. That range, shifted by the longitude correction when flagGreenwich is set, fills the
' first- and last-hour boxes. A second pass fills each row with its hour label, line angle,
' tangent, offset, H/V code and seven declination distances. The routine relies on shared
' latitude, declination, style and limit values set elsewhere, then calls FiltreHeuresSolairesNORD
' and xyRapporteur.
Imports RenbeFen.Module1

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    '========================================================================================================================================================
    Private Sub LignesHorairesHémiNordFaceSud()
        lblAvertissement.Visible = True

        ' Provisional size from the untrimmed range; the array is sized again once the range is
        ' known, and ReDim without Preserve discards what is here.
        upLgHr = (LGmax - LGmin) / 125
        ReDim lgHr(upLgHr)

        Dim i As Long
        Dim j As Integer
        Dim Y As Double
        Dim Tx As Double
        Dim AtabPrec As Double
        Dim AzimutMax As Long
        Dim AzimutMin As Long
        Dim Ajust As Long
        Dim LgcorJour As Double
        Dim FlagGmin89Max1 As Boolean
        Dim AngleTrigo As Double
        Dim ProjectionSupVertical As Double
        Dim ProjectionSupHorizontal As Double
        Dim diviseurProj As Double
        Dim Beta As Double
        Dim GammaAngle As Double
        Dim Uy3 As Double
        Dim A, B, C, D, E, F, G As Double

        AzimutMin = LGmin
        AzimutMax = LGmax

        AtabPrec = 0
        ' Midpoint of the range: a jump found before it moves the start forward, a jump found
        ' after it pulls the end back.
        Ajust = Int((LGmax + LGmin) / 2) / 125 * 125
        For i = LGmin To LGmax Step 125
            Y = i / 100
            ' Rounds the hour angle down to a whole minute of time (0.25°) inside its 15° hour,
            ' e.g. i = 1630 gives Y = 16.3, remainder 1.3, Int(5.2) = 5, so Tx = 15 + 1.25 =
            ' 16.25.
            Tx = Int((Y - Int(Y / 15) * 15) * 4) * 0.25 + Int(Y / 15) * 15
            CotAnHo = 1 / Math.Tan(Tx * JP_DDR)
            ' Tangent of the hour-line angle from the hour angle, latitude and declination; Atan
            ' folds the result into -90..+90°, so a line crossing 90° shows as a jump of more than
            ' 90°.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * JP_RDD
            ' AtabPrec starts at 0 and Atab stays within ±90°, so the first step can never count
            ' as a jump.
            If Math.Abs(AtabPrec - Atab) > 90 Then
                If i < Ajust Then
                    ' A jump found at 91.25° keeps 90° in range and raises FlagGmin89Max1, which
                    ' forces that row to a fixed angle later; any other early jump starts the
                    ' range one step past it.
                    If i = 9125 Then
                        AzimutMin = i - 125
                        FlagGmin89Max1 = True
                    End If
                    If i <> 9125 Then
                        AzimutMin = i + 125
                    End If
                ElseIf i > Ajust Then
                    ' A late jump ends the range one step before it, so the row that jumped is
                    ' dropped.
                    AzimutMax = i - 125
                End If
            End If
            AtabPrec = Atab
        Next i
        If flagGreenwich = False Then
            LGmin = AzimutMin
            LGmax = AzimutMax
        End If

        ' The shift is the correction in hundredths of a degree, rounded down to whole 125 steps:
        ' lgCorrection = 2.7 gives Int(270 / 125) = 2 steps, i.e. 250, which is 2.5° or ten
        ' minutes of time. It is subtracted for "Est" and added for "Ouest".
        If flagGreenwich = True Then
            If lblEstOuest.Text = "Est" Then
                LGmin = AzimutMin - Int(lgCorrection * 100 / 125) * 125
                LGmax = AzimutMax - Int(lgCorrection * 100 / 125) * 125
            End If

            If lblEstOuest.Text = "Ouest" Then
                LGmin = AzimutMin + Int(lgCorrection * 100 / 125) * 125
                LGmax = AzimutMax + Int(lgCorrection * 100 / 125) * 125
            End If

        End If
        Y = LGmin / 100
        Tx = Int((Y - Int(Y / 15) * 15) * 4) * 0.25 + Int(Y / 15) * 15
        ' Splits Tx into hours and minutes, e.g. Tx = 92.5 gives Tx1 = 6, Tx2 = Int(2.5 * 4) = 10
        ' and PremH = 370 minutes, shown as "6h.10m.".
        Tx1 = Int(Tx / 15)
        Tx2 = Int((Tx - Val(Tx1) * 15) * 4)
        PremH = Val(Tx1) * 60 + Val(Tx2)
        txtPremièreHeure.Text = (Tx1 & "h.") & Tx2 & "m."

        Y = LGmax / 100
        Tx = Int((Y - Int(Y / 15) * 15) * 4) * 0.25 + Int(Y / 15) * 15
        Tx1 = Int(Tx / 15)
        Tx2 = Int((Tx - Val(Tx1) * 15) * 4)
        DerH = Val(Tx1) * 60 + Val(Tx2)
        txtDernièreHeure.Text = (Tx1 & "h.") & Tx2 & "m."

        ' Both bounds move by the same shift, so the row count matches the trimmed range; the +2
        ' leaves spare rows past the last one filled.
        upLgHr = (LGmax - LGmin) / 125 + 2
        ReDim lgHr(upLgHr)

        ' The shifted bounds served only the hour boxes; the row loop runs over the unshifted
        ' range, and LGmin/LGmax keep these values after the routine.
        LGmin = AzimutMin
        LGmax = AzimutMax

        j = 0
        For i = LGmin To LGmax Step 125
            Y = i / 100
            Tx = Int((Y - Int(Y / 15) * 15) * 4) * 0.25 + Int(Y / 15) * 15
            ' Hour value of the row; with flagGreenwich it is replaced by the corrected hour
            ' below.
            lgHr(j).H = Tx / 15
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    ' Same 125-step shift as the bounds, then rounded to the minute like Tx, so
                    ' the label shows corrected time while the angle below still starts from Tx.
                    LgcorJour = (i - Int(lgCorrection * 100 / 125) * 125) / 100
                    LgcorJour = Int((LgcorJour - Int(LgcorJour / 15) * 15) * 4) * 0.25 + Int(LgcorJour / 15) * 15
                End If
                If lblEstOuest.Text = "Ouest" Then
                    LgcorJour = (i + Int(lgCorrection * 100 / 125) * 125) / 100
                    LgcorJour = Int((LgcorJour - Int(LgcorJour / 15) * 15) * 4) * 0.25 + Int(LgcorJour / 15) * 15
                End If

                Tx1 = Int(LgcorJour / 15)
                Tx2 = Int((LgcorJour - Val(Tx1) * 15) * 4)
                ' Whole hours get a short label such as "7h" and flagHeure = True; others read
                ' like "7h5m".
                If Int(((LgcorJour - Val(Tx1) * 15) * 4)) = 0 Then
                    lgHr(j).Heure = Tx1 & "h"
                    lgHr(j).flagHeure = True
                Else
                    lgHr(j).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(j).flagHeure = False
                End If
                lgHr(j).H = LgcorJour / 15
            End If
            If flagGreenwich = False Then
                Tx1 = Int(Tx / 15)
                Tx2 = Int((Tx - Val(Tx1) * 15) * 4)
                If Int(((Tx - Val(Tx1) * 15) * 4)) = 0 Then
                    lgHr(j).Heure = Tx1 & "h"
                    lgHr(j).flagHeure = True
                Else
                    lgHr(j).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(j).flagHeure = False
                End If
            End If


            CotAnHo = 1 / Math.Tan(Tx * JP_DDR)
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    ' With flagGreenwich the hour angle used for the line is offset by EpsiGrw in
                    ' radians, added for "Est" and subtracted for "Ouest"; when neither label
                    ' matches, the plain value above is kept.
                    CotAnHo = 1 / Math.Tan((Tx * JP_DDR) + EpsiGrw)
                End If
                If lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1 / Math.Tan((Tx * JP_DDR) - EpsiGrw)
                End If
            End If
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            Atab = Math.Atan(TanAtab) * JP_RDD
            ' Gisement is the line's direction measured from Origine; the flagged 90° row is
            ' forced to Origine + 90.
            Gisement = Origine - Atab
            If FlagGmin89Max1 = True And i = 9000 Then Gisement = Origine + 90
            ' Below 45° the offset is TanAtab times txtReport; above it the cotangent is used and
            ' comes out negative, e.g. report 10: TanAtab 0.5 gives "5.0000", TanAtab 2 gives
            ' "-5.0000". At exactly ±1 no branch runs and Rpt keeps its earlier value.
            If Atab >= 0 Then
                If TanAtab < 1 Then
                    Report = TanAtab * Val(txtReport.Text)
                    lgHr(j).Rpt = Format(Report, "#0.0000")
                End If

                If TanAtab > 1 Then
                    Report = -((1 / TanAtab) * Val(txtReport.Text))
                    lgHr(j).Rpt = Format(Report, "#0.0000")
                End If
            End If

            If Atab < 0 Then
                If TanAtab > -1 Then
                    Report = TanAtab * Val(txtReport.Text)
                    lgHr(j).Rpt = Format(Report, "#0.0000")
                End If

                If TanAtab < -1 Then
                    Report = (1 / TanAtab * Val(txtReport.Text))
                    lgHr(j).Rpt = Format(Report, "#0.0000")
                End If
            End If

            ' Quarter sectors around the circle alternate H and V, e.g. Gisement 100 gives "V"; a
            ' value below 0 or above 380 leaves TouC unchanged.
            If (Gisement >= 0 And Gisement <= 45) Then
                lgHr(j).TouC = "H"
            End If
            If (Gisement > 45 And Gisement <= 135) Then
                lgHr(j).TouC = "V"
            End If
            If (Gisement > 135 And Gisement <= 225) Then
                lgHr(j).TouC = "H"
            End If
            If (Gisement > 225 And Gisement <= 315) Then
                lgHr(j).TouC = "V"
            End If
            If (Gisement > 315 And Gisement <= 380) Then
                lgHr(j).TouC = "H"
            End If


            ' Applied after the H/V code, so only the displayed angle of the flagged row changes;
            ' TanAtab and the offsets still use the computed value.
            If FlagGmin89Max1 = True And i = 9000 Then Atab = -90

            ' Degrees, minutes and seconds are each truncated, e.g. Atab = -12.5 gives 12, "30",
            ' "00", shown as "-12°30'00''".
            Tx1 = Int(Math.Abs(Atab))
            Uy3 = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(Uy3, "00")
            Uy3 = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(Uy3, "00")

            ' The checks overlap and the last match wins. A value shown as zero is shown without
            ' its minus sign, and one between 0 and 1° keeps "+".
            If Atab < 0 Then
                lgHr(j).Ahor = "-" & (Tx1 & "°") & Tx2 & "'" & Tx3 & "''"
            End If
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                lgHr(j).Ahor = (Tx1 & "°") & Tx2 & "'" & Tx3 & "''"
            End If
            If Atab > 0 Then
                lgHr(j).Ahor = "+" & (Tx1 & "°") & Tx2 & "'" & Tx3 & "''"
            End If
            ' The tangent is shown as-is up to 1 and as its reciprocal above, so the shown value
            ' never exceeds 1 in size.
            If Math.Abs(TanAtab) > 1 Then
                lgHr(j).TgAhor = Format(1 / TanAtab, "#0.00000")
            End If
            If Math.Abs(TanAtab) <= 1 Then
                lgHr(j).TgAhor = Format(TanAtab, "#0.00000")
            End If
            lgHr(j).P = Gisement * JP_DDR

            Tx1 = Int(Math.Abs(Gisement))
            Uy3 = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(Uy3, "00")

            ' Either degrees and minutes, or grads with Gisement * 10 / 9, e.g. 90° gives
            ' "100.00".
            If flagOptDegSex = True Then
                lgHr(j).APosition = (Tx1 & "°") & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                Uy3 = Gisement * (10 / 9)
                lgHr(j).APosition = Format(Uy3, "#.00")

            End If


            ' DeltaHorizon stretched along a line tilted by Atab; distances shorter than this are
            ' marked "o" below.
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

            '*************************************************************************************************************************************
            ' Début du calcul de la projection du style sur le cadran

            AngleTrigo = AtSst - (Atab * JP_DDR)
            ' Splits the style length Sst into parts across and along this hour line, using the
            ' angle between the style direction AtSst and the line.
            ProjectionSupVertical = (Sst * Math.Sin(AngleTrigo))
            ProjectionSupHorizontal = (Sst * Math.Cos(AngleTrigo))
            diviseurProj = Math.Sqrt(ProjectionSupVertical ^ 2 + Sd ^ 2)
            Beta = Math.Abs(Math.Atan(diviseurProj / ProjectionSupHorizontal))
            ' When the line points 90° or more away from RécupPosStyle, Beta is taken from the
            ' other side so the tangent below has the right sign.
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Beta = JP_Pi - Beta
            '************************************************************************************************************************************

            GammaAngle = Beta + (JP_DECE * JP_GR)
            ' Distance along the line for a declination date: the style's foot offset plus
            ' diviseurProj times the tangent of Beta shifted by that declination, scaled by JP_GR.
            ' The same pattern repeats for the other six dates.
            A = diviseurProj * (Math.Tan(GammaAngle)) + ProjectionSupHorizontal
            ' Checked in order and the first match wins, so a value is kept only if it is at least
            ' 0, at least LimiteHorizon and at most LimRDec. With LimiteHorizon 2 and LimRDec 50:
            ' 30 is kept, 60 gives "x", 1 gives "o", -3 gives "|".
            If A < LimiteHorizon And A > LimRDec Then
                lgHr(j).Dec22 = "    o    "
                lgHr(j).A = 0
            ElseIf A > LimRDec Then
                lgHr(j).Dec22 = "    x    "
                lgHr(j).A = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf A < 0 Then
                lgHr(j).Dec22 = "    |    "
                lgHr(j).A = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf A < LimiteHorizon Then
                lgHr(j).Dec22 = "    o    "
                lgHr(j).A = 0
            Else
                lgHr(j).Dec22 = Format(A, "#0.0000")
                lgHr(j).A = A
            End If

            GammaAngle = Beta + (JP_JAN_NOV * JP_GR)
            B = (diviseurProj * Math.Tan(GammaAngle)) + ProjectionSupHorizontal

            If B < LimiteHorizon And B > LimRDec Then
                lgHr(j).Jan21Nov = "    o    "
                lgHr(j).B = 0
            ElseIf B > LimRDec Then
                lgHr(j).Jan21Nov = "    x    "
                lgHr(j).B = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf B < 0 Then
                lgHr(j).Jan21Nov = "    |    "
                lgHr(j).B = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf B < LimiteHorizon Then
                lgHr(j).Jan21Nov = "    o    "
                lgHr(j).B = 0
            Else
                lgHr(j).Jan21Nov = Format(B, "#0.0000")
                lgHr(j).B = B
            End If

            GammaAngle = Beta + (JP_FEV_OCT * JP_GR)
            C = (diviseurProj * Math.Tan(GammaAngle)) + ProjectionSupHorizontal

            If C < LimiteHorizon And C > LimRDec Then
                lgHr(j).Fev21Oct = "    o    "
                lgHr(j).C = 0
            ElseIf C > LimRDec Then
                lgHr(j).Fev21Oct = "    x    "
                lgHr(j).C = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf C < 0 Then
                lgHr(j).Fev21Oct = "    |    "
                lgHr(j).C = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf C < LimiteHorizon Then
                lgHr(j).Fev21Oct = "    o    "
                lgHr(j).C = 0
            Else
                lgHr(j).Fev21Oct = Format(C, "#0.0000")
                lgHr(j).C = C
            End If

            GammaAngle = Beta + (JP_MAR_SEP * JP_GR)
            D = (diviseurProj * Math.Tan(GammaAngle)) + ProjectionSupHorizontal

            If D < LimiteHorizon And D > LimRDec Then
                lgHr(j).Mar21Sep = "    o    "
                lgHr(j).D = 0
            ElseIf D > LimRDec Then
                lgHr(j).Mar21Sep = "    x    "
                lgHr(j).D = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf D < 0 Then
                lgHr(j).Mar21Sep = "    |    "
                lgHr(j).D = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf D < LimiteHorizon Then
                lgHr(j).Mar21Sep = "    o    "
                lgHr(j).D = 0
            Else
                lgHr(j).Mar21Sep = Format(D, "#0.0000")
                lgHr(j).D = D
            End If

            GammaAngle = Beta + (JP_AVR_AOU * JP_GR)
            E = (diviseurProj * Math.Tan(GammaAngle)) + ProjectionSupHorizontal

            If E < LimiteHorizon And E > LimRDec Then
                lgHr(j).Avr21Aou = "    o    "
                lgHr(j).E = 0
            ElseIf E > LimRDec Then
                lgHr(j).Avr21Aou = "    x    "
                lgHr(j).E = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf E < 0 Then
                lgHr(j).Avr21Aou = "    |    "
                lgHr(j).E = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf E < LimiteHorizon Then
                lgHr(j).Avr21Aou = "    o    "
                lgHr(j).E = 0
            Else
                lgHr(j).Avr21Aou = Format(E, "#0.0000")
                lgHr(j).E = E
            End If

            GammaAngle = Beta + (JP_MAI_JUIL * JP_GR)
            F = (diviseurProj * Math.Tan(GammaAngle)) + ProjectionSupHorizontal

            If F < LimiteHorizon And F > LimRDec Then
                lgHr(j).Mai21Jui = "    o    "
                lgHr(j).F = 0
            ElseIf F > LimRDec Then
                lgHr(j).Mai21Jui = "    x    "
                lgHr(j).F = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf F < 0 Then
                lgHr(j).Mai21Jui = "    |    "
                lgHr(j).F = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf F < LimiteHorizon Then
                lgHr(j).Mai21Jui = "    o    "
                lgHr(j).F = 0
            Else
                lgHr(j).Mai21Jui = Format(F, "#0.0000")
                lgHr(j).F = F
            End If

            GammaAngle = Beta + (JP_JUIN * JP_GR)
            G = (diviseurProj * Math.Tan(GammaAngle)) + ProjectionSupHorizontal

            ' This date's markers are the same, but unlike the other six this block does not set
            ' PtocMax.
            If G < LimiteHorizon And G > LimRDec Then
                lgHr(j).Juin21 = "    o    "
                lgHr(j).G = 0
            ElseIf G > LimRDec Then
                lgHr(j).Juin21 = "    x    "

                lgHr(j).G = 0
            ElseIf G < 0 Then
                lgHr(j).Juin21 = "    |    "

                lgHr(j).G = 0
            ElseIf G < LimiteHorizon Then
                lgHr(j).Juin21 = "    o    "

                lgHr(j).G = 0
            Else
                lgHr(j).Juin21 = Format(G, "#0.0000")
                lgHr(j).G = G
            End If

            j = j + 1
        Next i
        ' Runs only after every row in the trimmed range is filled.
        flagLigneDeclinaison = True

        FiltreHeuresSolairesNORD()

        xyRapporteur()

    End Sub



End Class
