' Fills the lgHr table with one row per 1.25° step of hour angle (five minutes of time at 15° per
' hour). Each row gets an hour label, the hour-line angle, its position angle on the full circle,
' an edge offset, and, for seven declination dates, the distance at which the line meets each date
' curve. The routine reads shared values set earlier (SinLat, CosDec, Sst, Sd, LimRDec,
' DeltaHorizon, lgCorrection) and the East/West label, so those must be ready before it runs. It
' rewrites LGmin and LGmax. Only after every row is written does it call FiltreHeuresSolairesSUD
' and xyRapporteurSud, which work on the finished table.
Imports System.Math
Imports System.Single
Imports System.Double
Imports RenbeFen.Module1

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LGmin and LGmax are in hundredths of a degree, so the step of 125 is 1.25°. On exit they
    ''' hold the range trimmed by one step at each end, not the Greenwich-shifted range.
    ''' </summary>
    Private Sub LignesHorairesHémiSUDfaceSUDEST()



        ' Cleared here and raised again only when a row has LgOrg above 180 with a negative Atab.
        ' After the loop it tells whether any such row occurred.
        FlagRapporteurExtraM = False
        lblAvertissement.Visible = True

        upLgHr = (LGmax - LGmin) / 125.0
        ReDim lgHr(upLgHr)
        Dim lg As Long


        Dim ii As Integer
        Dim LgOrg, DgOrg, LgOrgGrw As Double
        Dim AD As Double

        ' Drops one 1.25° step at each end of the range; e.g. LGmin 9000 and LGmax 27000 give 9125
        ' and 26875.
        Dim LgMinDebut As Long = CLng(LGmin) + 125
        Dim LgMaxFin As Long = CLng(LGmax) - 125

        If flagGreenwich = False Then
            LGmin = LgMinDebut
            LGmax = LgMaxFin
        End If
        If flagGreenwich = True Then

            If lblEstOuest.Text = "Est" Then
                ' The Greenwich correction is rounded down to whole 125 steps before shifting, so
                ' the shifted bounds stay on the same grid. E.g. lgCorrection 2.6 gives
                ' Int(260/125) = 2 steps, a shift of 250, subtracted for Est and added for Ouest.
                LGmin = LgMinDebut - Int((lgCorrection * 100.0) / 125.0) * 125.0
                LGmax = LgMaxFin - Int((lgCorrection * 100.0) / 125.0) * 125.0
            End If
            If lblEstOuest.Text = "Ouest" Then
                LGmin = LgMinDebut + Int((lgCorrection * 100.0) / 125.0) * 125.0
                LGmax = LgMaxFin + Int((lgCorrection * 100.0) / 125.0) * 125.0
            End If
        End If

        LgOrg = LGmin / 100.0
        ' Snaps LgOrg down to a whole minute of time (0.25°). The remainder above the last
        ' multiple of 15° is turned into minutes, truncated, and turned back. E.g. 91.3° gives 90
        ' + Int(5.2) * 0.25 = 91.25°.
        DgOrg = Int((LgOrg - Int(LgOrg / 15.0) * 15.0) * 4.0) * 0.25 + (Int(LgOrg / 15.0) * 15.0)

        Tx1 = Int(DgOrg / 15.0)
        Tx2 = Int((DgOrg - Val(Tx1) * 15.0) * 4.0)
        ' PremH is the first hour in minutes. With DgOrg 91.25, Tx1 is 6 and Tx2 is 5, so PremH is
        ' 365 and the box shows 6h.5m.
        PremH = Val(Tx1) * 60.0 + Val(Tx2)
        txtPremièreHeure.Text = Tx1 + "h." + Tx2 + "m."

        LgOrg = LGmax / 100
        DgOrg = Int((LgOrg - Int(LgOrg / 15.0) * 15.0) * 4.0) * 0.25 + (Int(LgOrg / 15.0) * 15.0)
        Tx1 = Int(DgOrg / 15.0)
        Tx2 = Int((DgOrg - Val(Tx1) * 15.0) * 4.0)
        DerH = Val(Tx1) * 60.0 + Val(Tx2)
        txtDernièreHeure.Text = Tx1 + "h." + Tx2 + "m."

        ' The shift moves both bounds by the same amount, so this width equals the loop range.
        ' ReDim without Preserve discards the earlier array. When the span is a multiple of 125
        ' the loop fills indices 0 to span/125, leaving the top two slots unwritten.
        upLgHr = (LGmax - LGmin) / 125.0 + 2.0
        ReDim lgHr(upLgHr)

        ' The loop works on local hour angles, so the bounds go back to the unshifted trimmed
        ' values. The Greenwich shift is applied per row, only to the label and H.
        LGmin = LgMinDebut
        LGmax = LgMaxFin


        ii = 0


        For lg = LGmin To LGmax Step 125

            LgOrg = lg / 100
            DgOrg = Int((LgOrg - Int(LgOrg / 15.0) * 15.0) * 4.0) * 0.25 + (Int(LgOrg / 15.0) * 15.0)
            ' HrcRad keeps the unshifted, snapped angle scaled by JP_DDR, the same factor applied
            ' before every Tan call below.
            lgHr(ii).HrcRad = DgOrg * JP_DDR
            lgHr(ii).H = DgOrg / 15

            If flagGreenwich = True Then

                If lblEstOuest.Text = "Est" Then
                    LgOrgGrw = (lg - Int((lgCorrection * 100.0) / 125.0) * 125.0) / 100.0
                    LgOrgGrw = Int((LgOrgGrw - Int(LgOrgGrw / 15.0) * 15.0) * 4.0) * 0.25 + (Int(LgOrgGrw / 15.0) * 15.0)
                End If
                If lblEstOuest.Text = "Ouest" Then
                    LgOrgGrw = (lg + Int((lgCorrection * 100.0) / 125.0) * 125.0) / 100.0
                    LgOrgGrw = Int((LgOrgGrw - Int(LgOrgGrw / 15.0) * 15.0) * 4.0) * 0.25 + (Int(LgOrgGrw / 15.0) * 15.0)
                End If

                ' Labels come from the shifted angle. Whole hours give "Nh" with flagHeure True,
                ' other rows give "NhMm"; e.g. 97.5° gives Tx1 6 and Tx2 Int(2.5 * 4) = 10, so
                ' "6h10m".
                Tx1 = Int(LgOrgGrw / 15.0)
                Tx2 = Int((LgOrgGrw - Val(Tx1) * 15.0) * 4.0)
                If Int((LgOrgGrw - Val(Tx1) * 15.0) * 4.0) = 0 Then
                    lgHr(ii).Heure = Tx1 + "h"
                    lgHr(ii).flagHeure = True
                Else
                    lgHr(ii).Heure = Tx1 + "h" + Tx2 + "m"
                    lgHr(ii).flagHeure = False
                End If

                ' With Greenwich on, H is overwritten with the shifted hour. HrcRad and the
                ' geometry below keep the local angle DgOrg.
                lgHr(ii).H = LgOrgGrw / 15

            End If

            If flagGreenwich = False Then

                Tx1 = Int(DgOrg / 15.0)
                Tx2 = Int((DgOrg - Val(Tx1) * 15.0) * 4.0)
                If Int((DgOrg - Val(Tx1) * 15.0) * 4.0) = 0 Then
                    lgHr(ii).Heure = Tx1 + "h"
                    lgHr(ii).flagHeure = True
                Else
                    lgHr(ii).Heure = Tx1 + "h" + Tx2 + "m"
                    lgHr(ii).flagHeure = False
                End If
            End If

            '********************************************************************************************************************
            '        'MODIFICATION 16/04/2016 remplacer ==>'CotAnHo = 1 / Tan(DgOrg * DegToRad + epsiGrw)'
            '        'PAR                                ==>'CotAnHo = 1 / Tan(DgOrg * DegToRad)'
            CotAnHo = 1.0 / Tan(DgOrg * JP_DDR)

            ' In Greenwich mode EpsiGrw is added to the hour angle for Est and subtracted for
            ' Ouest before the cotangent is taken. Otherwise the plain cotangent set just above is
            ' kept.
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    CotAnHo = 1 / Tan((DgOrg * JP_DDR) + EpsiGrw)
                End If
                If lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1 / Tan((DgOrg * JP_DDR) - EpsiGrw)
                End If
            End If

            '********************************************************************************************************************

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            ' TanAtab is CosLat divided by CosDec times the hour-angle cotangent plus SinDec times
            ' SinLat. Atab is its arctangent in degrees with the sign flipped, so it lies strictly
            ' between -90 and 90, and a positive TanAtab gives a negative Atab.
            Atab = -Atan(TanAtab) * JP_RDD

            'Attention aux changements de semi circonférence
            If (LgOrg < 180) And (Atab < 0) Then Origine = 360
            If (LgOrg <= 180) And (Atab >= 0) Then Origine = 180
            If (LgOrg > 180) And (Atab < 0) Then
                Origine = 180
                FlagRapporteurExtraM = True
            End If

            ' Origine places Atab on the full circle. Below 180° of hour angle, a negative Atab is
            ' measured from 360 and a non-negative one from 180. Above 180°, a negative Atab is
            ' measured from 180. E.g. LgOrg 90 with Atab -30 gives 330, and LgOrg 200 with Atab
            ' -20 gives 160. Other combinations keep the previous Origine.
            Gisement = Origine + Atab

            ' Report is an offset scaled by txtReport. It uses the tangent while the absolute
            ' value of Atab is at most 45 and the cotangent beyond. E.g. TanAtab 0.5 with
            ' txtReport 100 gives 50, and TanAtab 2 gives -(100/2) = -50. Rows whose Gisement
            ' falls in none of the three bands get no Rpt here.
            If (Gisement > 90) And (Gisement <= 180) Then
                If (Atab <= 0) And (Atab >= -45) Then
                    Report = TanAtab * Val(txtReport.Text)
                End If
                If (Atab < -45) Then
                    Report = -(1.0 / TanAtab * Val(txtReport.Text))
                End If
                lgHr(ii).Rpt = Format(Report, "#0.0000 ")
            End If

            If (Gisement > 180) And (Gisement <= 270) Then
                If 0 < Atab And Atab < 45 Then
                    Report = TanAtab * Val(txtReport.Text)
                End If
                If Atab > 45 Then
                    Report = 1 / TanAtab * Val(txtReport.Text)
                End If
                lgHr(ii).Rpt = Format(Report, "#0.0000 ")
            End If

            If (Gisement > 270) And (Gisement <= 380) Then
                If (Atab <= 0) And (Atab >= -45) Then
                    Report = -(TanAtab * Val(txtReport.Text))
                End If
                If (Atab < -45) Then
                    Report = (1.0 / TanAtab * Val(txtReport.Text))
                End If
                lgHr(ii).Rpt = Format(Report, "#0.0000 ")
            End If


            ' Préparation des données pour impression
            Tx1 = Int(Abs(Atab))
            ' Splits the absolute value of Atab into degrees, minutes and seconds by truncation;
            ' e.g. 12.5 gives 12, 30 and 0, shown as 12°30'00''.
            AD = Int((Abs(Atab) - Val(Tx1)) * 60.0)
            Tx2 = Format(AD, "00")
            AD = Int(((Abs(Atab) - Val(Tx1)) * 60.0 - Val(Tx2)) * 60.0)
            Tx3 = Format(AD, "00")

            If Atab < 0.0 Then
                lgHr(ii).Ahor = "-" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If

            ' This runs after the negative case, so an angle shown as zero loses its minus sign,
            ' while a positive value gets its "+" back just below.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                lgHr(ii).Ahor = Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If
            If Atab > 0.0 Then
                lgHr(ii).Ahor = "+" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If

            ' TgAhor stores minus the tangent, or minus the cotangent above 45°, so its absolute
            ' value never exceeds 1; e.g. TanAtab 4 stores -0.25000.
            If Abs(TanAtab) > 1.0 Then
                lgHr(ii).TgAhor = Format(-(1.0 / TanAtab), "#0.00000")
            End If

            If Abs(TanAtab) <= 1.0 Then
                lgHr(ii).TgAhor = Format(-(TanAtab), "#0.00000")
            End If

            lgHr(ii).P = Gisement * JP_DDR

            ' From here Tx1 holds the whole degrees of Gisement and keeps that value to the end of
            ' the row, where CInt(Tx1) selects the horizon cases.
            Tx1 = (Int(Abs(Gisement)))
            AD = Int((Abs(Gisement) - Val(Tx1)) * 60.0)
            Tx2 = Format(AD, "00")

            If flagOptDegSex = True Then
                ' At exactly 180° (lg 18000) without Greenwich, the shown position is forced to
                ' 180°00', or to 200.00 in the JP_DDG unit, overriding the computed Gisement.
                If lg = 18000 And flagGreenwich = False Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If
                lgHr(ii).APosition = Tx1 + "°" + Tx2 + "'"

            ElseIf flagOptDegSex = False Then
                AD = Gisement * JP_DDG
                If lg = 18000 And flagGreenwich = False Then
                    AD = 200.0
                End If


                lgHr(ii).APosition = Format(AD, "#.00")

            End If

            ' TouC is "H" when Gisement lies within 45° of 0, 180 or 360, and "V" when it lies
            ' within 45° of 90 or 270.
            If (Gisement >= 0 And Gisement <= 45) Then
                lgHr(ii).TouC = "H"
            End If

            If (Gisement > 45 And Gisement <= 135) Then
                lgHr(ii).TouC = "V"
            End If

            If (Gisement > 135 And Gisement <= 225) Then
                lgHr(ii).TouC = "H"
            End If

            If (Gisement > 225 And Gisement <= 315) Then
                lgHr(ii).TouC = "V"
            End If

            If (Gisement > 315 And Gisement <= 380) Then
                lgHr(ii).TouC = "H"
            End If

            ' Retour Azimut Tableau classique sens ccw
            Atab = -Atab
            ' AtSst depends only on Déclinaison and Latitude, so it is the same for every row.
            AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))
            '
            'NOTA dans le cas d'un Azimut supérieur à 90° toujours passer par les
            'formules spéciales >90°
            '
            If (Atab < 0.0) Then
                'Retablir a partir de la valeur >180 pour passer dans les formules >si
                Atab = 90.0 + (Atab) + 90.0
            End If

            ' After the sign flip, a negative Atab became 180 + Atab (e.g. -30 becomes 150). Rows
            ' past 180° of hour angle with a positive Atab are turned half a circle.
            If (LgOrg > 180.0 And Atab > 0.0) Then Atab = Atab + 180.0

            ' LimiteHorizon grows without bound as Atab nears 90 or 270, where the cosine tends to
            ' zero. It only limits L on rows whose Gisement degrees are at most 90 or at least
            ' 270.
            LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * JP_DDR))
            Dim Angle, XSst, YSst, Rayon, Inclinaison, L As Double

            ' XSst and YSst are the components of Sst at Angle, along and across the hour line.
            ' Rayon combines the XSst part with Sd.
            Angle = AtSst - (Atab * JP_DDR)
            XSst = Sst * Sin(Angle)
            YSst = Sst * Cos(Angle)

            Rayon = Sqrt(XSst ^ 2 + Sd ^ 2)
            Dim angleOrigine As Double
            ' If YSst is zero and Rayon is positive, the Double division gives infinity and Atan
            ' returns π/2 instead of failing. When the line lies 90° or more from RécupPosStyle,
            ' the supplement π minus that angle is used.
            angleOrigine = Abs(Atan(Rayon / YSst))

            If Abs(RécupPosStyle - Gisement) >= 90.0 Then
                angleOrigine = JP_Pi - angleOrigine
            End If

            ' Each date adds its JP_ constant, scaled by JP_GR, to angleOrigine, and L is where
            ' that date's curve meets the hour line. The tests run in order: above LimRDec gives
            ' "x", negative gives "|", and beyond LimiteHorizon on the outer rows gives "o". Only
            ' the last case stores L in the numeric field; every other case stores 0.
            Inclinaison = angleOrigine + (JP_DECE * JP_GR)
            L = Rayon * Tan(Inclinaison) + YSst


            ' The "x" and "|" cases also set PtocMax to LimRDec. The nine-character markers keep
            ' the printed columns aligned.
            If L > LimRDec Then
                lgHr(ii).Dec22 = "    x    "
                lgHr(ii).A = 0.0
                lgHr(ii).PtocMax = LimRDec
            ElseIf L < 0.0 Then
                lgHr(ii).Dec22 = "    |    "
                lgHr(ii).A = 0.0
                lgHr(ii).PtocMax = LimRDec
            ElseIf L > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(ii).Dec22 = "    o    "
                lgHr(ii).A = 0.0
            ElseIf L > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(ii).Dec22 = "    o    "
                lgHr(ii).A = 0.0
            Else
                lgHr(ii).Dec22 = Format(L, "#0.0000")
                lgHr(ii).A = L
            End If

            ' The same order of tests repeats for the following dates, each writing its own text
            ' column and numeric field A to G.
            Inclinaison = angleOrigine + (JP_JAN_NOV * JP_GR)
            L = Rayon * Tan(Inclinaison) + YSst
            If L > LimRDec Then
                lgHr(ii).Jan21Nov = "    x    "
                lgHr(ii).B = 0.0
                lgHr(ii).PtocMax = LimRDec
            ElseIf L < 0.0 Then
                lgHr(ii).Jan21Nov = "    |    "
                lgHr(ii).B = 0.0
                lgHr(ii).PtocMax = LimRDec
            ElseIf L > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(ii).Jan21Nov = "    o    "
                lgHr(ii).B = 0.0
            ElseIf L > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(ii).Jan21Nov = "    o    "
                lgHr(ii).B = 0.0
            Else
                lgHr(ii).Jan21Nov = Format(L, "#0.0000")
                lgHr(ii).B = L
            End If

            Inclinaison = angleOrigine + (JP_FEV_OCT * JP_GR)
            L = Rayon * Tan(Inclinaison) + YSst
            If L > LimRDec Then
                lgHr(ii).Fev21Oct = "    x    "
                lgHr(ii).C = 0.0
                lgHr(ii).PtocMax = LimRDec
            ElseIf L < 0.0 Then
                lgHr(ii).Fev21Oct = "    |    "
                lgHr(ii).C = 0.0
                lgHr(ii).PtocMax = LimRDec
            ElseIf L > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(ii).Fev21Oct = "    o    "
                lgHr(ii).C = 0.0
            ElseIf L > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(ii).Fev21Oct = "    o    "
                lgHr(ii).C = 0.0
            Else
                lgHr(ii).Fev21Oct = Format(L, "#0.0000")
                lgHr(ii).C = L
            End If


            Inclinaison = angleOrigine + (JP_MAR_SEP * JP_GR)
            L = Rayon * Tan(Inclinaison) + YSst
            If L > LimRDec Then
                lgHr(ii).Mar21Sep = "    x    "
                lgHr(ii).D = 0.0
                lgHr(ii).PtocMax = LimRDec
            ElseIf L < 0.0 Then
                lgHr(ii).Mar21Sep = "    |    "
                lgHr(ii).D = 0.0
                lgHr(ii).PtocMax = LimRDec
            ElseIf L > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(ii).Mar21Sep = "    o    "
                lgHr(ii).D = 0.0
            ElseIf L > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(ii).Mar21Sep = "    o    "
                lgHr(ii).D = 0.0
            Else
                lgHr(ii).Mar21Sep = Format(L, "#0.0000")
                lgHr(ii).D = L
            End If


            Inclinaison = angleOrigine + (JP_AVR_AOU * JP_GR)
            L = Rayon * Tan(Inclinaison) + YSst
            If L > LimRDec Then
                lgHr(ii).Avr21Aou = "    x    "
                lgHr(ii).E = 0.0
                lgHr(ii).PtocMax = LimRDec
            ElseIf L < 0.0 Then
                lgHr(ii).Avr21Aou = "    |    "
                lgHr(ii).E = 0.0
                lgHr(ii).PtocMax = LimRDec
            ElseIf L > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(ii).Avr21Aou = "    o    "
                lgHr(ii).E = 0.0
            ElseIf L > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(ii).Avr21Aou = "    o    "
                lgHr(ii).E = 0.0
            Else
                lgHr(ii).Avr21Aou = Format(L, "#0.0000")
                lgHr(ii).E = L
            End If

            Inclinaison = angleOrigine + (JP_MAI_JUIL * JP_GR)
            L = Rayon * Tan(Inclinaison) + YSst
            If L > LimRDec Then
                lgHr(ii).Mai21Jui = "    x    "
                lgHr(ii).F = 0.0
                lgHr(ii).PtocMax = LimRDec
            ElseIf L < 0.0 Then
                lgHr(ii).Mai21Jui = "    |    "
                lgHr(ii).F = 0.0
                lgHr(ii).PtocMax = LimRDec
            ElseIf L > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(ii).Mai21Jui = "    o    "
                lgHr(ii).F = 0.0
            ElseIf L > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(ii).Mai21Jui = "    o    "
                lgHr(ii).F = 0.0
            Else
                lgHr(ii).Mai21Jui = Format(L, "#0.0000")
                lgHr(ii).F = L
            End If

            Inclinaison = angleOrigine + (JP_JUIN * JP_GR)
            L = Rayon * Tan(Inclinaison) + YSst
            ' Unlike the other dates, the June row leaves PtocMax unchanged in the "x" and "|"
            ' cases.
            If L > LimRDec Then
                lgHr(ii).Juin21 = "    x    "
                lgHr(ii).G = 0.0
            ElseIf L < 0.0 Then
                lgHr(ii).Juin21 = "    |    "
                lgHr(ii).G = 0.0
            ElseIf L > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(ii).Juin21 = "    o    "
                lgHr(ii).G = 0.0
            ElseIf L > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(ii).Juin21 = "    o    "
                lgHr(ii).G = 0.0
            Else
                lgHr(ii).Juin21 = Format(L, "#0.0000")
                lgHr(ii).G = L
            End If

            ' ii advances once per lg step, so the ReDim above must provide a slot for every step
            ' of the loop.
            ii = ii + 1

        Next lg

        ' Set only once every row is filled, just before the two routines that read the completed
        ' lgHr table.
        flagLigneDeclinaison = True

        ' Effacement point de jonction sur Centre par filtre ------------------------------------------------
        FiltreHeuresSolairesSUD()
        xyRapporteurSud()
        '=====================================================================================================

        If flag1plage = True Then
            ' cmdParamTable is enabled and coloured lime only when flag1plage is set; otherwise
            ' its state stays as it was.
            cmdParamTable.BackColor = Color.Lime
            cmdParamTable.Enabled = True
        End If


    End Sub


End Class
