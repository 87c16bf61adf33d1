' Builds the hour-line table for the austral dial in two passes, one per time range, and writes
' each row into the shared lgHr array with an asterisk row between the two ranges. It makes one
' row for every 125 hundredths of a degree (1.25°, five minutes of time), truncates that angle to
' a whole minute, and derives the azimuth Atab, the bearing Gisement, a projection Report and, for
' seven date bands, a distance or a marker. Each pass shifts its limits only to show the first and
' last times. It then restores the unshifted limits and reapplies the shift row by row. Afterwards
' it sets two flags and calls FiltreHeuresSolairesAUSTRAL, then xyRapporteur2Plages.
Partial Public Class frmParamCadran
    Inherits Form

    ''' <summary>
    ''' Reads form-level values it never assigns (CosLat, SinLat, CosDec, SinDec, Sst, Sd,
    ''' Déclinaison, Latitude, DeltaHorizon, LimRDec, RécupPosStyle, EpsiGrw, lgCorrection and the
    ''' JP_ values), so these must be current before the call. It rewrites LGminPlage1 and
    ''' LGminPlage2 to one 125 step above their values on entry (the first range only if latitude is
    ''' non-zero). A second call therefore starts each range one step later again.
    ''' </summary>
    Private Sub LignesHorairesHémiSUDAUSTRAL()
        '##########################################################################
        'Le cadran est à orientation SUD avec ou sans déclinaison (Orientation AUSTRALe)
        'Généralités:
        'https://ephemeride.calsci.com/soleilEtLune.html?year=2025&month=1&day=5&hour=21&min=14&sec=42&hourGTM=
        'PositionSoleil: https://ephemeride.calsci.com/soleil.html?year=2025&month=1&day=5&hour=21&min=14&sec=42&hourGTM=
        '##########################################################################

        Dim I As Integer
        Dim t As Long, tC As Double, tGrw As Double, ScalarCotAnGré As Double, ScalarH As Double
        Dim x As Double, xC As Double, k1 As Double, k2 As Double, n As Double, hp As Double, hd As Double, he As Double, k As Double
        Dim Ptoc As Double, PtocMax As Double, CotAnGréHout As Double
        Dim LimiteHaute As Long, LimiteBasse As Long
        Dim msg As String

        Dim TcivAustral As Double = -Math.Tan(RécupLat)

        ' Both result boxes are emptied here and refilled below with "de …h.…m. à …h.…m." texts,
        ' one for each range.
        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""

        ' MsgBox is modal, so the table is computed only after the user closes it. Its text
        ' announces the asterisk separator row written after the first loop.
        msg = "                                      Cadran AUSTRAL." & vbCrLf & vbCrLf
        msg = msg & "Avec plage horaire du matin et plage horaire du soir." & vbCrLf
        msg = msg & "Ces deux plages sont séparées par une ligne ******** dans la grille."
        MsgBox(msg, MsgBoxStyle.Information, "Cadran plein SUD.")

        lblAvertissement.Visible = True

        ' This size serves only the first ReDim. upLgHr is recomputed from the shifted limits
        ' before the loop array is made. Example: limits 3000 and 9000 give 6000/125 = 48.
        upLgHr = CInt((LGmaxPlage1 - LGminPlage1) / 125) 'Nbre de RGramDec 1=heureParHeure 2=2h-2h 3=3h-3h
        ' The loop starts one step (125, that is 1.25°) past the stored minimum and ends on the
        ' stored maximum.
        LimiteHaute = CLng(LGminPlage1) + 125
        LimiteBasse = LGmaxPlage1

        ' When the three latitude fields add up to zero, the first row starts at the stored
        ' minimum itself, one step earlier, and upLgHr gains one slot to hold it.
        If Val(txtLatDeg.Text) + Val(txtLatMin.Text) + Val(txtLatSec.Text) = 0 Then 'moi ci-dessous le difference la premiere heure du matin à 0°00' de latitude
            LimiteHaute = LGminPlage1
            upLgHr += 1
        End If
        ReDim lgHr(upLgHr)
        ' Without the Greenwich option, the step-offset limits are used as they stand for the
        ' displayed times.
        If flagGreenwich = False Then
            LGminPlage1 = LimiteHaute
            LGmaxPlage1 = LimiteBasse
        End If
        If flagGreenwich = True Then
            If lblEstOuest.Text = "Est" Then
                ' The longitude correction is turned into hundredths and rounded down to whole 125
                ' steps before shifting. Example: lgCorrection 2.6 gives 260/125 = 2.08, Int gives
                ' 2, so both limits move by 250 (2.5°, ten minutes of time), down for Est and up
                ' for Ouest.
                LGminPlage1 = LimiteHaute - Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage1 = LimiteBasse - Int(lgCorrection * 100 / 125) * 125
            End If
            If lblEstOuest.Text = "Ouest" Then
                LGminPlage1 = LimiteHaute + Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage1 = LimiteBasse + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        tC = LGminPlage1 / 100
        ' Truncates tC to a multiple of 0.25° (one minute of time) by splitting off whole 15°
        ' hours. Example: for tC 33.8, Int(33.8/15)*15 = 30, the rest 3.8*4 = 15.2 truncates to
        ' 15, times 0.25 gives 3.75, so tGrw = 33.75.
        Tgrw = Int((tC - Int(tC / 15) * 15) * 4) * 0.25 + Int(tC / 15) * 15
        ' Tx1 holds the whole hours and Tx2 the minutes. Example: 33.75 gives Tx1 2 and Tx2
        ' (33.75-30)*4 = 15, shown as "2h.15m.", and PremH becomes 2*60+15 = 135 minutes.
        Tx1 = Int(tGrw / 15)
        Tx2 = Int((tGrw - Val(Tx1) * 15) * 4)
        PremH = Val(Tx1) * 60 + Val(Tx2)
        lblPremièreHeure.Text = "1ère plage hor:"
        msg = " de " & Tx1 & "h." & Tx2 & "m."

        ' Same conversion for the last time of the range, giving DerH in minutes.
        tC = LGmaxPlage1 / 100
        tGrw = Int((tC - Int(tC / 15) * 15) * 4) * 0.25 + Int(tC / 15) * 15
        Tx1 = Int(tGrw / 15)
        Tx2 = Int((tGrw - Val(Tx1) * 15) * 4)
        DerH = Val(Tx1) * 60 + Val(Tx2)
        msg = msg & " à " & Tx1 & "h." & Tx2 & "m."
        txtPremièreHeure.Text = msg
        ' The first range's limits in minutes are kept here because PremH and DerH are overwritten
        ' by the second range.
        PremH1 = PremH
        DerH1 = DerH

        ' The shift is the same on both limits, so it cancels in the difference. Two spare slots
        ' are added, one of which later holds the separator. Example: 3125 to 9000 gives 5875/125
        ' = 47, plus 2 = 49, for 48 rows at indexes 0 to 47. ReDim without Preserve discards the
        ' earlier array.
        upLgHr = CInt((LGmaxPlage1 - LGminPlage1) / 125 + 2)  'Nbre de RGramDec 1=heureParHeure 2=2h-2h 3=3h-3h
        ReDim lgHr(upLgHr)
        ' The limits go back to their unshifted values, so the loop walks unshifted angles. The
        ' Greenwich shift is applied per row through Xc instead, and these unshifted values stay
        ' in the form fields after the method returns.
        LGminPlage1 = LimiteHaute
        LGmaxPlage1 = LimiteBasse
        I = 0

        For t = LGminPlage1 To LGmaxPlage1 Step 125
            tC = t / 100
            Tgrw = Int((tC - Int(tC / 15) * 15) * 4) * 0.25 + Int(tC / 15) * 15
            ' H holds hours as a fraction, tGrw/15. Example: 33.75 gives 2.25.
            lgHr(I).H = CSng(tgrw / 15)
            If flagGreenwich Then
                If lblEstOuest.Text = "Est" Then
                    ' Xc applies the same 125-step-rounded correction as the displayed limits,
                    ' then the same minute truncation as tGrw. Only the label and H use it; the
                    ' geometry below keeps using tGrw.
                    Xc = (t - Int(lgCorrection * 100 / 125) * 125) / 100
                    Xc = Int((xc - Int(xc / 15) * 15) * 4) * 0.25 + Int(xc / 15) * 15
                End If
                If lblEstOuest.Text = "Ouest" Then
                    Xc = (t + Int(lgCorrection * 100 / 125) * 125) / 100
                    Xc = Int((xc - Int(xc / 15) * 15) * 4) * 0.25 + Int(xc / 15) * 15
                End If
                Tx1 = Int(xc / 15)
                Tx2 = Int((xc - Val(Tx1) * 15) * 4)

                ' flagHeure marks whole hours. Zero minutes give labels like "3h"; anything else
                ' gives e.g. "3h5m" for 46.25°, since Tx2 is not zero-padded.
                If Int((xc - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(I).Heure = Tx1 & "h"
                    lgHr(I).flagHeure = True
                Else
                    lgHr(I).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(I).flagHeure = False
                End If
                ' H is overwritten with the shifted hours, so under the Greenwich option it
                ' matches the label rather than tGrw.
                lgHr(I).H = CSng(xc / 15)
            End If

            ' Without the Greenwich option, the label comes straight from tGrw.
            If flagGreenwich = False Then
                Tx1 = Int(tGrw / 15)
                Tx2 = Int((tGrw - Val(Tx1) * 15) * 4)

                If Int((tGrw - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(I).Heure = Tx1 & "h"
                    lgHr(I).flagHeure = True
                Else
                    lgHr(I).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(I).flagHeure = False
                End If
            End If
            '+++++++++++++++++++ Calcul cotangente de l'angle horaire ++++++++++++++++
            CotAnHo = 1 / Math.Tan(tGrw * JP_DDR)
            ' Under the Greenwich option, EpsiGrw is added inside the tangent for Est and
            ' subtracted for Ouest. This moves the angle continuously rather than by whole 125
            ' steps as the label does. If tGrw is 0, 1/Tan gives Double infinity rather than an
            ' error.
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then CotAnHo = 1 / Math.Tan(tGrw * JP_DDR + EpsiGrw)
                If lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Math.Tan(tGrw * JP_DDR - EpsiGrw)
            End If
            ' Atab is the negated arctangent of TanAtab, so it stays within a quarter turn either
            ' side of zero and always has the opposite sign to TanAtab.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Math.Atan(TanAtab) * JP_RDD
            'se:remplace remarque 2
            If tC < 180 And Atab < 0 Then Origine = 360
            ' Origine turns the signed Atab into a bearing. Before 180, a negative Atab counts
            ' back from 360 and a non-negative one from 180. After 180, a negative one counts from
            ' 180 and raises FlagRapporteurExtraM. A row after 180 with Atab at or above zero
            ' matches none of these, and Origine keeps the value it already held.
            If tC <= 180 And Atab >= 0 Then Origine = 180
            If tC > 180 And Atab < 0 Then
                Origine = 180
                FlagRapporteurExtraM = True
            End If

            ' Example: tC 30 with Atab -20 gives 360-20 = 340; with Atab +20 it gives 180+20 =
            ' 200.
            Gisement = Origine + Atab
            ' Report scales the txtReport length by the tangent while |Atab| is at most 45 and by
            ' the cotangent beyond that, so its magnitude never exceeds that length. A row
            ' matching none of the inner tests keeps the previous row's Report.
            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab < -45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                lgHr(I).Rpt = Format(Report, "#0.0000 ")
            End If
            ' Bearings strictly between 180 and 270 arise only from Origine 180 with a positive
            ' Atab, so TanAtab is negative here.
            If Gisement > 180 And Gisement < 270 Then
                If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                lgHr(I).Rpt = Format(Report, "#0.0000 ")
            End If
            ' Example: Atab -30 means TanAtab = tan 30° ≈ 0.57735, and before 180 the bearing is
            ' Gisement 330. With txtReport 100 this branch gives Report -57.7350.
            If Gisement >= 270 And Gisement <= 380 Then
                If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(txtReport.Text))
                If Atab < -45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                lgHr(I).Rpt = Format(Report, "#0.0000 ")
            End If

            '***********
            '======================= ANGLE AZIMUTAL ==============================
            '*****************
            Tx1 = Int(Math.Abs(Atab))
            ' The absolute azimuth is split into truncated whole degrees, minutes and seconds,
            ' with minutes and seconds padded to two digits.
            x = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(x, "00")
            x = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(x, "00")
            ' The order of these three lines matters. A negative Atab shown as zero loses its minus
            ' sign through the Tx1 = "0" line, while a positive one under 1° gets its plus back
            ' from the next line. Example: Atab -12.5 reads "-12°30'00''".
            If Atab < 0 Then lgHr(I).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then lgHr(I).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then lgHr(I).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            ' TgAhor uses the same tangent/cotangent switch as Report, so its magnitude stays at
            ' most 1. Its sign always matches Atab's.
            If Math.Abs(TanAtab) > 1 Then lgHr(I).TgAhor = Format(-(1 / TanAtab), "#0.00000") 'Composante Horizontale
            If Math.Abs(TanAtab) <= 1 Then lgHr(I).TgAhor = Format(-TanAtab, "#0.00000") 'Composante verticale
            ' P keeps the bearing, scaled by JP_DDR, as a Single.
            lgHr(I).P = CSng(gisement * JP_DDR)
            '***********
            '======================= POSITION AZIMUTALE ==============================
            '*****************
            Tx1 = Int(Math.Abs(Gisement))
            ' Tx1 is reused by the date-band tests below as the bearing's whole degrees, so
            ' nothing between here and those tests may reassign it.
            x = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(x, "00")
            If flagOptDegSex Then
                ' The row at exactly t = 18000 without the Greenwich option is forced to 180°00'
                ' (or 200 grads), whatever rounding left in Gisement.
                If t = 18000 And flagGreenwich = False Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If
                lgHr(I).APosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                ' Grad output is the bearing times 200/180. Example: 270° gives 300.00. The "#.00"
                ' pattern prints a zero bearing as ".00".
                x = Gisement * (200 / 180)
                If t = 18000 And flagGreenwich = False Then x = 200
                lgHr(I).APosition = Format(x, "#.00")
            End If
            ' TouC alternates H and V every 90° of bearing: H within 45° of 0, 180 or 360, V
            ' within 45° of 90 or 270. The top band reaches 380.
            If Gisement >= 0 And Gisement <= 45 Then lgHr(I).TouC = "H"
            If Gisement > 45 And Gisement <= 135 Then lgHr(I).TouC = "V"
            If Gisement > 135 And Gisement <= 225 Then lgHr(I).TouC = "H"
            If Gisement > 225 And Gisement <= 315 Then lgHr(I).TouC = "V"
            If Gisement > 315 And Gisement <= 380 Then lgHr(I).TouC = "H"

            Atab = -Atab
            ' AtSst depends only on Déclinaison and Latitude, so it has the same value on every
            ' row.
            AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
            ' The two lines run in order. A negative angle is moved by 180 (-30 gives 150), and
            ' after 180 any positive result is moved half a turn further. So, after 180, -30 ends
            ' at 330 and +30 ends at 210.
            If Atab < 0 Then Atab = 90 + Atab + 90
            If tC > 180 And Atab > 0 Then Atab = Atab + 180

            ' DeltaHorizon divided by the cosine of the line's direction, taken as an absolute
            ' value so either side gives a positive limit. It grows without bound as the direction
            ' nears a right angle.
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

            ' K1 is the angle between AtSst and the line. Ptoc and K2 are the cosine and sine
            ' parts of Sst along K1, and PtocMax combines K2 with Sd.
            K1 = AtSst - (Atab * JP_DDR)
            K2 = Sst * Math.Sin(K1)
            Ptoc = Sst * Math.Cos(K1)
            PtocMax = Math.Sqrt(K2 ^ 2 + Sd ^ 2)
            ' ScalarH is the non-negative angle whose tangent is PtocMax/Ptoc. A zero Ptoc gives
            ' an infinite ratio and a right angle rather than an error.
            ScalarH = Math.Abs(Math.Atan(PtocMax / Ptoc))
            ' In the first range, the supplement π - ScalarH is taken only past tC 90 and when the
            ' bearing differs from RécupPosStyle by 90 or more.
            If tC > 90 Then
                If System.Math.Abs(RécupPosStyle - gisement) >= 90 Then ScalarH = JP_Pi - ScalarH

            End If
            '²²²²²²²²²²²²²²²²²²²²2 DECEMBRE 22 ETE ²²²²²²²²²²²²²²²²²²²²2
            HE = ScalarH + (JP_DECE * JP_GR)
            ' The band value is PtocMax times the tangent of ScalarH plus the band offset, plus
            ' Ptoc. Example: PtocMax 2, Ptoc 1 and a tangent of 0.5 give 2*0.5 + 1 = 2.
            CotAnGréHout = PtocMax * Math.Tan(HE) + Ptoc

            ' The tests run in order and the first match wins. A value above LimRDec gives "x" and
            ' a negative value gives "|". A value above LimiteHorizon gives "o", but only on rows
            ' whose bearing degrees are ≥ 270 or ≤ 90. Every marker stores 0 in the numeric field.
            ' Example: with LimRDec 10 and LimiteHorizon 5, the value 2 prints "2.0000", 7 gives
            ' "o" on such rows and prints otherwise, and 12 gives "x".
            If CotAnGréHout > LimRDec Then  'LimRDec  LimiteHaute  LimiteqHorizon
                lgHr(I).Dec22 = "    x    " 'écran masqueur du GNUMON
                lgHr(I).A = 0
                ' lgHr(I).PtocMax is only ever written with LimRDec, by a band that lands in the
                ' "x" or "|" case. It never receives the computed PtocMax.
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout < 0 Then
                lgHr(I).Dec22 = "    |    " 'position du Style
                lgHr(I).A = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) >= 270 Then  'LimiteHaute En Deça de la ligne de l'horizon Matin
                lgHr(I).Dec22 = "    o    "
                lgHr(I).A = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) <= 90 Then  'LimiteHaute En Deça de la ligne de l'horizon Soir
                lgHr(I).Dec22 = "    o    "
                lgHr(I).A = 0
            Else
                lgHr(I).Dec22 = Format(CotAnGréHout, "#0.0000")
                lgHr(I).A = CotAnGréHout
            End If

            '²²²²²²²²²²²²²²²²²²²²2 JANVIER NOVEMBRE ÉTROIT ²²²²²²²²²²²²²²²²²²²²2
            HP = ScalarH + JP_JAN_NOV * JP_GR
            ' Each later band repeats the same formula and tests with its own JP_ offset, filling
            ' B through G. HE, HP and HD are scratch values reused between bands.
            CotAnGréHout = PtocMax * Math.Tan(HP) + Ptoc

            If CotAnGréHout > LimRDec Then  'LimRDec  LimiteHaute  LimiteqHorizon
                lgHr(I).Jan21Nov = "    x    " 'écran masqueur du GNUMON
                lgHr(I).B = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout < 0 Then
                lgHr(I).Jan21Nov = "    |    " 'position du Style
                lgHr(I).B = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) >= 270 Then  'LimiteHaute En Deça de la ligne de l'horizon Matin
                lgHr(I).Jan21Nov = "    o    "
                lgHr(I).B = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) <= 90 Then  'LimiteHaute En Deça de la ligne de l'horizon Soir
                lgHr(I).Jan21Nov = "    o    "
                lgHr(I).B = 0
            Else
                lgHr(I).Jan21Nov = Format(CotAnGréHout, "#0.0000")
                lgHr(I).B = CotAnGréHout
            End If

            '²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²  FEVRIER OCTOBRE PREMIÈRE GNOMONIQUE ÉTROITE ²²²²²²²²²²²²²²²²²²²²2
            HD = ScalarH + JP_FEV_OCT * JP_GR
            CotAnGréHout = PtocMax * Math.Tan(HD) + Ptoc

            If CotAnGréHout > LimRDec Then  'LimRDec  LimiteHaute  LimiteqHorizon
                lgHr(I).Fev21Oct = "    x    " 'écran masqueur du GNUMON
                lgHr(I).C = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout < 0 Then
                lgHr(I).Fev21Oct = "    |    " 'position du Style
                lgHr(I).C = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) >= 270 Then  'LimiteHaute En Deça de la ligne de l'horizon Matin
                lgHr(I).Fev21Oct = "    o    "
                lgHr(I).C = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) <= 90 Then  'LimiteHaute En Deça de la ligne de l'horizon Soir
                lgHr(I).Fev21Oct = "    o    "
                lgHr(I).C = 0
            Else
                lgHr(I).Fev21Oct = Format(CotAnGréHout, "#0.0000")
                lgHr(I).C = CotAnGréHout
            End If

            '²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²  MARS SEPTEMBRE GNOMONIQUE ÉTROITE ²²²²²²²²²²²²²²²²²²²²2
            HD = ScalarH + JP_MAR_SEP * JP_GR
            CotAnGréHout = PtocMax * Math.Tan(HD) + Ptoc

            If CotAnGréHout > LimRDec Then  'LimRDec  LimiteHaute  LimiteqHorizon
                lgHr(I).Mar21Sep = "    x    " 'écran masqueur du GNUMON
                lgHr(I).D = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout < 0 Then
                lgHr(I).Mar21Sep = "    |    " 'position du Style
                lgHr(I).D = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) >= 270 Then  'LimiteHaute En Deça de la ligne de l'horizon Matin 
                lgHr(I).Mar21Sep = "    o    "
                lgHr(I).D = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) <= 90 Then  'LimiteHaute En Deça de la ligne de l'horizon Soir
                lgHr(I).Mar21Sep = "    o    "
                lgHr(I).D = 0
            Else
                lgHr(I).Mar21Sep = Format(CotAnGréHout, "#0.0000")
                lgHr(I).D = CotAnGréHout
            End If

            '²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²² AVRIL AOUT GNOMONIQUE²²²²²²²²²²²²²²²²²²²²2
            HD = ScalarH + JP_AVR_AOU * JP_GR
            CotAnGréHout = PtocMax * Math.Tan(HD) + Ptoc

            If CotAnGréHout > LimRDec Then  'LimRDec  LimiteHaute  LimiteqHorizon
                lgHr(I).Avr21Aou = "    x    " 'écran masqueur du GNUMON
                lgHr(I).E = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout < 0 Then
                lgHr(I).Avr21Aou = "    |    " 'position du Style
                lgHr(I).E = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) >= 270 Then  'LimiteHaute En Deça de la ligne de l'horizon Matin
                lgHr(I).Avr21Aou = "    o    "
                lgHr(I).E = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) <= 90 Then  'LimiteHaute En Deça de la ligne de l'horizon Soir
                lgHr(I).Avr21Aou = "    o    "
                lgHr(I).E = 0
            Else
                lgHr(I).Avr21Aou = Format(CotAnGréHout, "#0.0000")
                lgHr(I).E = CotAnGréHout
            End If

            '²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²² MAI JUILLET GNOMONIQUE ÉTROITE²²²²²²²²²²²²²²²²²²²²2
            HD = ScalarH + JP_MAI_JUIL * JP_GR
            CotAnGréHout = PtocMax * Math.Tan(HD) + Ptoc

            If CotAnGréHout > LimRDec Then  'LimRDec  LimiteHaute  LimiteqHorizon
                lgHr(I).Mai21Jui = "    x    " 'écran masqueur du GNUMON
                lgHr(I).F = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout < 0 Then
                lgHr(I).Mai21Jui = "    |    " 'position du Style
                lgHr(I).F = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) >= 270 Then  'LimiteHaute En Deça de la ligne de l'horizon Matin
                lgHr(I).Mai21Jui = "    o    "
                lgHr(I).F = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) <= 90 Then  'LimiteHaute En Deça de la ligne de l'horizon Soir
                lgHr(I).Mai21Jui = "    o    "
                lgHr(I).F = 0
            Else
                lgHr(I).Mai21Jui = Format(CotAnGréHout, "#0.0000")
                lgHr(I).F = CotAnGréHout
            End If

            '²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²² JUIN GNOMONIQUE ÉTROITE²²²²²²²²²²²²²²²²²²²²2
            HD = ScalarH + JP_JUIN * JP_GR
            CotAnGréHout = PtocMax * Math.Tan(HD) + Ptoc

            ' The June band applies the same tests but does not write lgHr(I).PtocMax.
            If CotAnGréHout > LimRDec Then  'LimRDec  LimiteHaute  LimiteqHorizon
                lgHr(I).Juin21 = "    x    " 'écran masqueur du GNUMON
                lgHr(I).G = 0
            ElseIf CotAnGréHout < 0 Then
                lgHr(I).Juin21 = "    |    " 'position du Style
                lgHr(I).G = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) >= 270 Then  'LimiteHaute En Deça de la ligne de l'horizon Matin
                lgHr(I).Juin21 = "    o    "
                lgHr(I).G = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) <= 90 Then  'LimiteHaute En Deça de la ligne de l'horizon Soir
                lgHr(I).Juin21 = "    o    "
                lgHr(I).G = 0
            Else
                lgHr(I).Juin21 = Format(CotAnGréHout, "#0.0000")
                lgHr(I).G = CotAnGréHout
            End If
            I += 1
        Next

        ReDim Preserve lgHr(upLgHr + 1)
        lgHr(I).Heure = "********"
        lgHr(I).Ahor = "***************"
        lgHr(I).TgAhor = "***************"
        lgHr(I).APosDd = "*****************"
        lgHr(I).APosition = "*****************"
        lgHr(I).Rpt = "********"
        lgHr(I).TouC = "*"
        lgHr(I).Dec22 = "************"
        lgHr(I).Jan21Nov = "*************"
        lgHr(I).Fev21Oct = "*************"
        lgHr(I).Mar21Sep = "*************"
        lgHr(I).Avr21Aou = "*************"
        lgHr(I).Mai21Jui = "*************"
        lgHr(I).Juin21 = "***********"

        'Deuxième Partie avec mise à jour des limites LGminPlage2 et LGmaxPlage2
        'ceci dans le but d'alimenter le calculdes Rapporteurs
        LimiteHaute = CLng(LGminPlage2) + 125
        ' The second range gets the same one-step start offset as the first but no zero-latitude
        ' adjustment.
        LimiteBasse = LGmaxPlage2
        If flagGreenwich = False Then
            LGminPlage2 = LimiteHaute
            LGmaxPlage2 = LimiteBasse
        End If
        If flagGreenwich Then
            If lblEstOuest.Text = "Est" Then
                LGminPlage2 = LimiteHaute - Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage2 = LimiteBasse - Int(lgCorrection * 100 / 125) * 125
            End If
            If lblEstOuest.Text = "Ouest" Then
                LGminPlage2 = LimiteHaute + Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage2 = LimiteBasse + Int(lgCorrection * 100 / 125) * 125
            End If

        End If

        ' Displayed times for the second range come from the shifted limits exactly as for the
        ' first. They go to lblDernièreHeure and txtDernièreHeure.
        tC = LGminPlage2 / 100
        Tgrw = Int((tC - Int(tC / 15) * 15) * 4) * 0.25 + Int(tC / 15) * 15
        Tx1 = Int(tGrw / 15)
        Tx2 = Int((tGrw - Val(Tx1) * 15) * 4)
        PremH = Val(Tx1) * 60 + Val(Tx2)
        lblDernièreHeure.Text = "2me plage hor:"
        msg = " de " & Tx1 & "h." & Tx2 & "m."

        tC = LGmaxPlage2 / 100
        Tgrw = Int((tC - Int(tC / 15) * 15) * 4) * 0.25 + Int(tC / 15) * 15
        Tx1 = Int(tGrw / 15)
        Tx2 = Int((tGrw - Val(Tx1) * 15) * 4)
        DerH = Val(Tx1) * 60 + Val(Tx2)
        msg = msg & " à " & Tx1 & "h." & Tx2 & "m."
        txtDernièreHeure.Text = msg

        ' PremH2 and DerH2 keep the second range's limits in minutes.
        PremH2 = PremH
        DerH2 = DerH

        ' Moves past the separator row so that it is not overwritten and the second range starts
        ' right after it.
        I += 1
        ' Preserve keeps the first range and the separator while adding room for the second range.
        ' Example: limits 18000 and 22000 give 4000/125 = 32, so upLgHr grows by 33 for the rows t
        ' = 18000, 18125, …, 22000.
        upLgHr = upLgHr + 1 + CInt((LGmaxPlage2 - LGminPlage2) / 125)  'NBRE de RGramDec 1=1h-1h 2=2h-2h 3=3h-3h
        ReDim Preserve lgHr(upLgHr)
        ' The limits return to their unshifted values, as for the first range, and stay so after
        ' the method ends.
        LGminPlage2 = LimiteHaute
        LGmaxPlage2 = LimiteBasse

        For t = LGminPlage2 To LGmaxPlage2 Step 125
            tC = t / 100
            Tgrw = Int((tC - Int(tC / 15) * 15) * 4) * 0.25 + Int(tC / 15) * 15
            lgHr(I).H = CSng(tgrw / 15)
            If flagGreenwich Then
                If lblEstOuest.Text = "Est" Then
                    Xc = (t - Int(lgCorrection * 100 / 125) * 125) / 100
                    xc = Int((xc - Int(xc / 15) * 15) * 4) * 0.25 + Int(xc / 15) * 15
                End If
                If lblEstOuest.Text = "Ouest" Then
                    Xc = (t + Int(lgCorrection * 100 / 125) * 125) / 100
                    xc = Int((xc - Int(xc / 15) * 15) * 4) * 0.25 + Int(xc / 15) * 15
                End If
                Tx1 = Int(xc / 15)
                Tx2 = Int((xc - Val(Tx1) * 15) * 4)

                If Int((xc - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(I).Heure = Tx1 & "h"
                    lgHr(I).flagHeure = True
                Else
                    lgHr(I).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(I).flagHeure = False
                End If
                lgHr(I).H = CSng(xc / 15)
            End If

            If flagGreenwich = False Then
                Tx1 = Int(tGrw / 15)
                Tx2 = Int((tGrw - Val(Tx1) * 15) * 4)

                If Int((tGrw - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(I).Heure = Tx1 & "h"
                    lgHr(I).flagHeure = True
                Else
                    lgHr(I).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(I).flagHeure = False
                End If
            End If
            '+++++++++++++++++++ Calcul cotangente de l'angle horaire ++++++++++++++++
            CotAnHo = 1 / Math.Tan(tGrw * JP_DDR)
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then CotAnHo = 1 / Math.Tan(tGrw * JP_DDR + EpsiGrw)
                If lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Math.Tan(tGrw * JP_DDR - EpsiGrw)
            End If
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Math.Atan(TanAtab) * JP_RDD
            ' The second range has its own Origine rules. Up to 180, a positive Atab counts from
            ' 180 and raises FlagRapporteurExtraS. After 180, a negative one counts from 180 and a
            ' non-negative one from 0 (tC 200 with Atab 20 gives Gisement 20). A row up to 180
            ' with Atab at or below zero keeps the previous Origine.
            If tC <= 180 And Atab > 0 Then
                Origine = 180
                FlagRapporteurExtraS = True
            End If
            If tC > 180 And Atab < 0 Then Origine = 180
            If tC > 180 And Atab >= 0 Then Origine = 0

            Gisement = Origine + Atab

            ' ==============   GNO COMMUNE ÉTROITE  2me Plage horaire  ==============
            If Gisement >= 0 And Gisement <= 90 Then
                ' Only the second range fills this quadrant. Atab exactly 45 matches neither test
                ' and keeps the previous Report.
                If Atab < 45 Then Report = -(TanAtab * Val(txtReport.Text))
                If Atab > 45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                lgHr(I).Rpt = Format(Report, "#0.0000 ")
            End If
            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab < -45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                lgHr(I).Rpt = Format(Report, "#0.0000 ")
            End If
            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                lgHr(I).Rpt = Format(Report, "#0.0000 ")
            End If

            '***********
            '======================= ANGLE AZIMUTAL ==============================
            '*****************
            Tx1 = Int(Math.Abs(Atab))
            ' Degrees-minutes-seconds text is built as in the first range, with the same order of
            ' the three sign lines.
            x = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(x, "00")
            x = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(x, "00")
            If Atab < 0 Then lgHr(I).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then lgHr(I).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then lgHr(I).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Math.Abs(TanAtab) > 1 Then lgHr(I).TgAhor = Format(-(1 / TanAtab), "#0.00000") 'Composante Horizontale
            If Math.Abs(TanAtab) <= 1 Then lgHr(I).TgAhor = Format(-TanAtab, "#0.00000") 'Composante verticale
            lgHr(I).P = CSng(gisement * JP_DDR)
            '***********
            '======================= POSITION AZIMUTALE ==============================
            '*****************
            Tx1 = Int(Math.Abs(Gisement))
            x = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(x, "00")
            If flagOptDegSex Then
                If t = 18000 And flagGreenwich = False Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If
                lgHr(I).APosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                x = Gisement * (200 / 180)
                If t = 18000 And flagGreenwich = False Then x = 200
                lgHr(I).APosition = Format(x, "#.00")
            End If
            If Gisement >= 0 And Gisement <= 45 Then lgHr(I).TouC = "H"
            If Gisement > 45 And Gisement <= 135 Then lgHr(I).TouC = "V"
            If Gisement > 135 And Gisement <= 225 Then lgHr(I).TouC = "H"
            If Gisement > 225 And Gisement <= 315 Then lgHr(I).TouC = "V"
            If Gisement > 315 And Gisement <= 380 Then lgHr(I).TouC = "H"

            Atab = -Atab
            AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
            ' This remap differs from the first range. After 180, a positive angle becomes its
            ' supplement made negative (30 gives -150). Up to 180, a negative one becomes 180 plus
            ' itself (-30 gives 150).
            If tC > 180 And Atab > 0 Then Atab = -(90 + (90 - Atab))
            If tC <= 180 And Atab < 0 Then Atab = 90 + Atab + 90

            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

            K1 = AtSst - (Atab * JP_DDR)
            K2 = Sst * Math.Sin(K1)
            Ptoc = Sst * Math.Cos(K1)
            PtocMax = Math.Sqrt(K2 ^ 2 + Sd ^ 2)
            ScalarH = Math.Abs(Math.Atan(PtocMax / Ptoc))
            ' Here the supplement is taken whenever the bearing differs from RécupPosStyle by 90
            ' or more, with no tC test.
            If System.Math.Abs(RécupPosStyle - gisement) >= 90 Then ScalarH = JP_Pi - ScalarH

            '²²²²²²²²²²²²²²²²²²²²2 DECEMBRE 22 ETE ²²²²²²²²²²²²²²²²²²²²2
            HE = ScalarH + (JP_DECE * JP_GR)
            CotAnGréHout = PtocMax * Math.Tan(HE) + Ptoc

            ' Same marker rules and order as in the first range. Tx1 still holds the bearing's
            ' whole degrees for the horizon tests.
            If CotAnGréHout > LimRDec Then  'LimRDec  LimiteHaute  LimiteqHorizon
                lgHr(I).Dec22 = "    x    " 'écran masqueur du GNUMON
                lgHr(I).A = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout < 0 Then
                lgHr(I).Dec22 = "    |    " 'position du Style
                lgHr(I).A = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) >= 270 Then  'LimiteHaute En Deça de la ligne de l'horizon Matin
                lgHr(I).Dec22 = "    o    "
                lgHr(I).A = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) <= 90 Then  'LimiteHaute En Deça de la ligne de l'horizon Soir
                lgHr(I).Dec22 = "    o    "
                lgHr(I).A = 0
            Else
                lgHr(I).Dec22 = Format(CotAnGréHout, "#0.0000")
                lgHr(I).A = CotAnGréHout
            End If

            '²²²²²²²²²²²²²²²²²²²²2 JANVIER NOVEMBRE ÉTROIT ²²²²²²²²²²²²²²²²²²²²2
            HP = ScalarH + (JP_JAN_NOV * JP_GR)
            CotAnGréHout = PtocMax * Math.Tan(HP) + Ptoc

            If CotAnGréHout > LimRDec Then  'LimRDec  LimiteHaute  LimiteqHorizon
                lgHr(I).Jan21Nov = "    x    " 'écran masqueur du GNUMON
                lgHr(I).B = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout < 0 Then
                lgHr(I).Jan21Nov = "    |    " 'position du Style
                lgHr(I).B = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) >= 270 Then  'LimiteHaute En Deça de la ligne de l'horizon Matin
                lgHr(I).Jan21Nov = "    o    "
                lgHr(I).B = 0

            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) <= 90 Then  'LimiteHaute En Deça de la ligne de l'horizon Soir
                lgHr(I).Jan21Nov = "    o    "
                lgHr(I).B = 0
            Else
                lgHr(I).Jan21Nov = Format(CotAnGréHout, "#0.0000")
                lgHr(I).B = CotAnGréHout
            End If

            '²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²  FEVRIER OCTOBRE PREMIÈRE GNOMONIQUE ÉTROITE ²²²²²²²²²²²²²²²²²²²²2
            HD = ScalarH + JP_FEV_OCT * JP_GR
            CotAnGréHout = PtocMax * Math.Tan(HD) + Ptoc

            If CotAnGréHout > LimRDec Then  'LimRDec  LimiteHaute  LimiteqHorizon
                lgHr(I).Fev21Oct = "    x    " 'écran masqueur du GNUMON
                lgHr(I).C = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout < 0 Then
                lgHr(I).Fev21Oct = "    |    " 'position du Style
                lgHr(I).C = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) >= 270 Then  'LimiteHaute En Deça de la ligne de l'horizon Matin
                lgHr(I).Fev21Oct = "    o    "
                lgHr(I).C = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) <= 90 Then  'LimiteHaute En Deça de la ligne de l'horizon Soir
                lgHr(I).Fev21Oct = "    o    "
                lgHr(I).C = 0
            Else
                lgHr(I).Fev21Oct = Format(CotAnGréHout, "#0.0000")
                lgHr(I).C = CotAnGréHout
            End If

            '²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²  MARS SEPTEMBRE GNOMONIQUE ÉTROITE ²²²²²²²²²²²²²²²²²²²²2
            HD = ScalarH + JP_MAR_SEP * JP_GR
            CotAnGréHout = PtocMax * Math.Tan(HD) + Ptoc

            If CotAnGréHout > LimRDec Then  'LimRDec  LimiteHaute  LimiteqHorizon
                lgHr(I).Mar21Sep = "    x    " 'écran masqueur du GNUMON
                lgHr(I).D = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout < 0 Then
                lgHr(I).Mar21Sep = "    |    " 'position du Style
                lgHr(I).D = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) >= 270 Then  'LimiteHaute En Deça de la ligne de l'horizon Matin
                lgHr(I).Mar21Sep = "    o    "
                lgHr(I).D = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) <= 90 Then  'LimiteHaute En Deça de la ligne de l'horizon Soir
                lgHr(I).Mar21Sep = "    o    "
                lgHr(I).D = 0
            Else
                lgHr(I).Mar21Sep = Format(CotAnGréHout, "#0.0000")
                lgHr(I).D = CotAnGréHout
            End If

            '²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²² AVRIL AOUT GNOMONIQUE²²²²²²²²²²²²²²²²²²²²2
            HD = ScalarH + JP_AVR_AOU * JP_GR
            CotAnGréHout = PtocMax * Math.Tan(HD) + Ptoc

            If CotAnGréHout > LimRDec Then  'LimRDec  LimiteHaute  LimiteqHorizon
                lgHr(I).Avr21Aou = "    x    " 'écran masqueur du GNUMON
                lgHr(I).E = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout < 0 Then
                lgHr(I).Avr21Aou = "    |    " 'position du Style
                lgHr(I).E = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) >= 270 Then  'LimiteHaute En Deça de la ligne de l'horizon Matin
                lgHr(I).Avr21Aou = "    o    "
                lgHr(I).E = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) <= 90 Then  'LimiteHaute En Deça de la ligne de l'horizon Soir
                lgHr(I).Avr21Aou = "    o    "
                lgHr(I).E = 0
            Else
                lgHr(I).Avr21Aou = Format(CotAnGréHout, "#0.0000")
                lgHr(I).E = CotAnGréHout
            End If

            '²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²² MAI JUILLET GNOMONIQUE ÉTROITE²²²²²²²²²²²²²²²²²²²²2
            HD = ScalarH + JP_MAI_JUIL * JP_GR
            CotAnGréHout = PtocMax * Math.Tan(HD) + Ptoc

            If CotAnGréHout > LimRDec Then  'LimRDec  LimiteHaute  LimiteqHorizon
                lgHr(I).Mai21Jui = "    x    " 'écran masqueur du GNUMON
                lgHr(I).F = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout < 0 Then
                lgHr(I).Mai21Jui = "    |    " 'position du Style
                lgHr(I).F = 0
                lgHr(I).PtocMax = LimRDec
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) >= 270 Then  'LimiteHaute En Deça de la ligne de l'horizon Matin
                lgHr(I).Mai21Jui = "    o    "
                lgHr(I).F = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) <= 90 Then  'LimiteHaute En Deça de la ligne de l'horizon Soir
                lgHr(I).Mai21Jui = "    o    "
                lgHr(I).F = 0
            Else
                lgHr(I).Mai21Jui = Format(CotAnGréHout, "#0.0000")
                lgHr(I).F = CotAnGréHout
            End If

            '²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²²² JUIN GNOMONIQUE ÉTROITE²²²²²²²²²²²²²²²²²²²²2
            HD = ScalarH + JP_JUIN * JP_GR
            CotAnGréHout = PtocMax * Math.Tan(HD) + Ptoc

            If CotAnGréHout > LimRDec Then  'LimRDec  LimiteHaute  LimiteqHorizon
                lgHr(I).Juin21 = "    x    " 'écran masqueur du GNUMON
                lgHr(I).G = 0
            ElseIf CotAnGréHout < 0 Then
                lgHr(I).Juin21 = "    |    " 'position du Style
                lgHr(I).G = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) >= 270 Then  'LimiteHaute En Deça de la ligne de l'horizon Matin
                lgHr(I).Juin21 = "    o    "
                lgHr(I).G = 0
            ElseIf CotAnGréHout > LimiteHorizon And CInt(Tx1) <= 90 Then  'LimiteHaute En Deça de la ligne de l'horizon Soir
                lgHr(I).Juin21 = "    o    "
                lgHr(I).G = 0
            Else
                lgHr(I).Juin21 = Format(CotAnGréHout, "#0.0000")
                lgHr(I).G = CotAnGréHout
            End If
            I += 1
        Next
        ' Both flags are raised before the two calls below. Those calls run in this order with
        ' lgHr holding both ranges and the separator row.
        flagLigneDeclinaison = True
        flagDessin2Plages = True
        FiltreHeuresSolairesAUSTRAL()

        xyRapporteur2Plages()

    End Sub

End Class
