' Builds the hour-line table for a two-range sundial: a first range of hour angles, a row of
' asterisks, then a second range, all written into the shared array lgHr. Each range is first
' shifted by the Greenwich correction only to fill the header text boxes and the PremH1/DerH1 and
' PremH2/DerH2 minute bounds, then restored to its unshifted narrowed bounds for the loop. Each
' row gets its hour label, line angle, tangent, position angle, H/V class, offset, and one
' distance per monthly constant. Once both ranges are filled, the method raises the two-range
' flags, calls the filter and protractor routines and enables the table button.
Imports System.Math
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Relies on form fields such as CosLat, SinLat, CosDec, SinDec, Sst, Sd, AtSst inputs,
    ''' RécupPosStyle, LimRDec and DeltaHorizon already holding values for the current dial, since
    ''' it only reads them. LGminPlage1/2 and LGmaxPlage1/2 keep their narrowed values after it
    ''' returns, so each call moves both ranges 125 further inward.
    ''' </summary>
    Private Sub LignesHorairesHémiSUDfaceSUDEST2Plages()
        Dim A As Long
        Dim i As Integer
        Dim O As Double
        Dim Hp As Double
        Dim hG As Double
        Dim ALSst As Double
        Dim SA As Double
        Dim h As Double
        Dim SLa As Double
        Dim Hc As Double
        Dim Jp As Double
        Dim Dhc As Double
        Dim Placement As Double
        ' The "s" bounds hold each range narrowed by one 125 step at both ends, in the unshifted
        ' frame the loops walk through.
        Dim LGminPlage1s As Long
        Dim LGmaxPlage1s As Long
        Dim LGminPlage2s As Long
        Dim LGmaxPlage2s As Long
        Dim LGtemp As Long

        ' Both header boxes are cleared first, so a stale range never shows if a later step stops
        ' the method.
        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""

        Dim Msg As String

        Msg = "Cadran avec plage horaire du matin et plage horaire du soir." & vbCrLf
        Msg = Msg & "Ces deux plages sont séparées par une ligne ******** dans la grille."
        ' MsgBox is modal, so nothing below runs until the user closes the notice.
        MsgBox(Msg, MsgBoxStyle.Information, "                                 CADRAN AVEC 2 PLAGES HORAIRES.")
        lblAvertissement.Visible = True

        ' Provisional size only; it is recomputed from the shifted bounds before the first loop
        ' writes any row.
        upLgHr = (LGmaxPlage1 - LGminPlage1) / 125
        ReDim lgHr(upLgHr)

        '********************** PREMIERE PLAGE *********************

        'indiquer avec Heures et demi-heures du Matin et du Soir :
        'PLAGE 1
        LGminPlage1s = CLng(LGminPlage1) + 125          'db premiere Plage
        LGmaxPlage1s = CLng(LGmaxPlage1) - 125

        ' Without the Greenwich option, the displayed bounds are the narrowed bounds themselves.
        If flagGreenwich = False Then
            LGminPlage1 = LGminPlage1s
            LGmaxPlage1 = LGmaxPlage1s
        End If

        If flagGreenwich = True Then
            If (lblEstOuest.Text = "Est") Then
                ' Int(lgCorrection*100/125)*125 rounds the correction down to a whole number of
                ' 125 steps, so the shifted bounds stay on the loop grid. Example: lgCorrection
                ' 3.1 gives 310/125 = 2.48, Int gives 2, and the shift is 250. East subtracts the
                ' shift and West adds it.
                LGminPlage1 = LGminPlage1s - Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage1 = LGmaxPlage1s - Int(lgCorrection * 100 / 125) * 125
            End If
            If (lblEstOuest.Text = "Ouest") Then
                LGminPlage1 = LGminPlage1s + Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage1 = LGmaxPlage1s + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        O = LGminPlage1 / 100
        ' Hp rounds O down to a quarter degree, which is one minute at 15 per hour. Example: O =
        ' 47.63 gives Int(47.63/15)*15 = 45, remainder 2.63*4 = 10.52, Int gives 10, times 0.25
        ' gives 2.5, so Hp = 47.5, Tx1 = 3, Tx2 = 10, shown as "3h.10m.".
        Hp = (Int((O - Int(O / 15) * 15) * 4)) * 0.25 + Int(O / 15) * 15
        Tx1 = Int(Hp / 15)                             'Heures
        Tx2 = Int((Hp - Val(Tx1) * 15) * 4)             'demi-heure
        ' The bound is stored as minutes from hour zero, so 3h10 gives PremH = 190.
        PremH = Val(Tx1) * 60 + Val(Tx2)
        lblPremièreHeure.Text = "1ère plage hor:"
        Msg = " de " & Tx1 & "h." & Tx2 & "m."
        O = LGmaxPlage1 / 100
        Hp = (Int((O - Int(O / 15) * 15) * 4)) * 0.25 + Int(O / 15) * 15
        Tx1 = Int(Hp / 15)                             'Heures
        Tx2 = Int((Hp - Val(Tx1) * 15) * 4)             'demi-heure
        DerH = Val(Tx1) * 60 + Val(Tx2)
        Msg = Msg & " à " & Tx1 & "h." & Tx2 & "m."
        txtPremièreHeure.Text = Msg


        ' The first-range bounds are copied before PremH and DerH are reused for the second range.
        PremH1 = PremH               'premier midi
        DerH1 = DerH                 'premier soir

        ' Row count is (max-min)/125 + 1 entries, plus 1 so index upLgHr-1 is free for the
        ' separator row. The shift adds the same amount to both bounds, so this count matches the
        ' unshifted loop below. Example: 6000 to 9000 gives 24 + 2 = 26, rows 0 to 24, separator
        ' at 25.
        upLgHr = (LGmaxPlage1 - LGminPlage1) / 125 + 2
        ReDim lgHr(upLgHr)

        ' The loop walks the unshifted bounds. Greenwich-shifted labels come from hG inside the
        ' loop, so the header shift must not reach the loop.
        LGminPlage1 = LGminPlage1s             'on rétablit
        LGmaxPlage1 = LGmaxPlage1s

        i = 0

        ' Each 125 step adds 1.25 to O, which is five minutes of time at 15 per hour.
        For A = LGminPlage1 To LGmaxPlage1 Step 125
            O = A / 100
            Hp = (Int((O - Int(O / 15) * 15) * 4)) * 0.25 + Int(O / 15) * 15
            lgHr(i).H = Hp / 15
            If (flagGreenwich = True) Then
                If (lblEstOuest.Text = "Est") Then
                    ' hG applies the same rounded shift as the header, so each row's label is the
                    ' corrected time. Hp itself stays unshifted for the angle computation.
                    hG = (A - Int(lgCorrection * 100 / 125) * 125) / 100
                    hG = (Int((hG - Int(hG / 15) * 15) * 4)) * 0.25 + Int(hG / 15) * 15
                End If

                If (lblEstOuest.Text = "Ouest") Then
                    hG = (A + Int(lgCorrection * 100 / 125) * 125) / 100
                    hG = (Int((hG - Int(hG / 15) * 15) * 4)) * 0.25 + Int(hG / 15) * 15
                End If

                Tx1 = Int(hG / 15)                             'Heures
                Tx2 = Int((hG - Val(Tx1) * 15) * 4)             'demi-heure

                ' When the minute part is zero, the label is the bare hour and flagHeure marks a
                ' full hour. Otherwise minutes are appended, for example "3h10m".
                If (Int((hG - Val(Tx1) * 15) * 4) = 0) Then
                    lgHr(i).Heure = Tx1 & "h"
                    lgHr(i).flagHeure = True
                Else
                    lgHr(i).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(i).flagHeure = False
                End If
                ' Under Greenwich, H is overwritten with the corrected hour so it matches the
                ' label.
                lgHr(i).H = hG / 15
            End If

            If (flagGreenwich = False) Then
                Tx1 = Int(Hp / 15)                             'Heures
                Tx2 = Int((Hp - Val(Tx1) * 15) * 4)             'demi-heure

                If (Int((Hp - Val(Tx1) * 15) * 4) = 0) Then             'demi-heure
                    lgHr(i).Heure = Tx1 & "h"
                    lgHr(i).flagHeure = True
                Else
                    lgHr(i).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(i).flagHeure = False
                End If
            End If

            ' Cotangent of the hour angle, with EpsiGrw added for East or subtracted for West in
            ' radians. At Hp = 0, Tan gives 0 and the Double division gives Infinity, which makes
            ' TanAtab 0 on the next line instead of raising an error.
            CotAnHo = 1 / Tan(Hp * (PI / 180))                  '(in degres)
            If (flagGreenwich = True) Then
                If (lblEstOuest.Text = "Est") Then
                    CotAnHo = 1 / Tan(Hp * (PI / 180) + EpsiGrw)     '(convert in radians)
                End If
                If (lblEstOuest.Text = "Ouest") Then
                    CotAnHo = 1 / Tan(Hp * (PI / 180) - EpsiGrw)     '(convert in radians)
                End If
            End If

            ' The line angle is the arctangent of this ratio, negated into degrees. The sign of
            ' Atab drives the origin, offset and sign choices below.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Atan(TanAtab) * (180 / PI)               '(convert TanAtab in degres)

            ' The origin turns Atab into a 0–360 bearing. Example: O = 30 and Atab = -20 give
            ' Origine 360 and Gisement 340. When O > 180 and Atab >= 0, no case matches and
            ' Origine keeps its previous value.
            If (O < 180 And Atab < 0) Then Origine = 360
            If (O <= 180 And Atab >= 0) Then Origine = 180
            If (O > 180 And Atab < 0) Then Origine = 180

            Gisement = Origine + Atab

            ' The offset scales txtReport by tan or by 1/tan, whichever fits the 45-degree side of
            ' Atab, with a sign set by the quadrant. Val returns 0 for non-numeric text. If no
            ' inner case matches, Report keeps its previous value.
            If ((Gisement > 90) And (Gisement <= 180)) Then
                If ((Atab <= 0) And (Atab >= -45)) Then Report = TanAtab * Val(txtReport.Text)
                If (Atab < -45) Then Report = -(1 / TanAtab * Val(txtReport.Text))
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If

            If ((Gisement > 180) And (Gisement <= 270)) Then
                If ((Atab > 0) And (Atab < 45)) Then Report = TanAtab * Val(txtReport.Text)
                If (Atab > 45) Then Report = 1 / TanAtab * Val(txtReport.Text)
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If

            If ((Gisement > 270) And (Gisement <= 380)) Then
                If ((Atab <= 0) And (Atab >= -45)) Then Report = -(TanAtab * Val(txtReport.Text))
                If (Atab < -45) Then Report = 1 / TanAtab * Val(txtReport.Text)
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If

            ' Splits |Atab| into degrees, minutes and seconds. Example: 12.345 gives "12",
            ' 0.345*60 = 20.7 so "20", then 0.7*60 = 42 so "42", printed as -12°20'42'' when Atab
            ' is negative.
            Tx1 = Int(Abs(Atab))
            Placement = Int((Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(Placement, "00")                                      '00 pour avoir les autres cases
            Placement = Int((((Abs(Atab) - Val(Tx1)) * 60) - Val(Tx2)) * 60)
            Tx3 = Format(Placement, "00")

            If (Atab < 0) Then
                lgHr(i).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If

            ' Order matters. For an angle shown as zero, this unsigned text replaces the "-"
            ' form above. For Atab between 0 and 1, the "+" form below replaces it again.
            If (Tx1 = "0" And Tx2 = "00" And Tx3 = "00") Then
                lgHr(i).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If

            If (Atab > 0) Then
                lgHr(i).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If


            ' Prints minus tan or minus 1/tan, whichever has magnitude 1 or less. Example: TanAtab
            ' = 2 gives -0.50000.
            If (Abs(TanAtab) > 1) Then lgHr(i).TgAhor = Format(-(1 / TanAtab), "#0.00000")
            If (Abs(TanAtab) <= 1) Then lgHr(i).TgAhor = Format(-TanAtab, "#0.00000")

            ' P keeps the bearing in radians, while APosition below holds only its printed form.
            lgHr(i).P = Gisement * (PI / 180)

            Tx1 = Int(Abs(Gisement))
            Placement = Int((Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(Placement, "00")                                      '00 pour avoir les autres cases

            ' The position is printed in degrees and minutes, or in grades (200 per 180 degrees).
            ' Example: 340 degrees gives 377.78. For A = 18000 without Greenwich, the print is set
            ' to exactly 180°00' or 200 instead of the computed bearing.
            If (flagOptDegSex = True) Then
                If (A = 18000 And flagGreenwich = False) Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If

                lgHr(i).APosition = Tx1 & "°" & Tx2 & "'"

            ElseIf (flagOptDegSex = False) Then
                ' No degree sign is appended here, and "#.00" drops the leading zero below 1.
                Placement = Gisement * (200 / 180)
                If (A = 18000 And flagGreenwich = False) Then Placement = 200

                lgHr(i).APosition = Format(Placement, "#.00")
            End If

            ' Bearings near 0/180/360 (within 45) are classed H, those near 90/270 are classed V.
            ' Tx1 still holds the whole degrees of Gisement, which the horizon checks reuse below.
            If ((Gisement >= 0) And (Gisement <= 45)) Then lgHr(i).TouC = "H"
            If ((Gisement > 45) And (Gisement <= 135)) Then lgHr(i).TouC = "V"
            If ((Gisement > 135) And (Gisement <= 225)) Then lgHr(i).TouC = "H"
            If ((Gisement > 225) And (Gisement <= 315)) Then lgHr(i).TouC = "V"
            If ((Gisement > 315) And (Gisement <= 380)) Then lgHr(i).TouC = "H"

            ' Atab is returned to the plain arctangent sign, then mapped into a bearing-like
            ' range: negatives become 180+Atab, and afternoon positives (O > 180) get 180 more.
            Atab = -Atab

            AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))
            If (Atab < 0) Then Atab = 90 + Atab + 90

            If ((O > 180) And (Atab > 0)) Then
                Atab = Atab + 180
            End If

            ' The horizon limit grows as 1/|cos| of that angle, so it becomes very large near 90
            ' and 270.
            LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * (PI / 180)))
            ALSst = AtSst - Atab * (PI / 180)
            SA = Sst * Sin(ALSst)
            SLa = Sst * Cos(ALSst)
            ' h combines the perpendicular component SA with Sd. Hc is the absolute angle of h
            ' over SLa and is folded to PI - Hc when the line's bearing is 90 or more from
            ' RécupPosStyle.
            h = Sqrt(SA ^ 2 + Sd ^ 2)
            Hc = Abs(Atan(h / SLa))
            If (Abs(RécupPosStyle - Gisement) >= 90) Then Hc = PI - Hc

            ' Each monthly constant is in grades, and PI/200 converts it to radians before it is
            ' added to Hc. Dhc is then projected as h*tan(Jp)+SLa.
            Jp = Hc + JP_DECE * (PI / 200)
            Dhc = h * Tan(Jp) + SLa          '(Start of Hpr=Hc hour using Sd94) Lundi 21 Juin et Dimanche 22 Décembre
            ' Results are classed in a fixed order. "x" marks beyond LimRDec, and "|" marks
            ' negative. "o" marks beyond the horizon limit, but only when the bearing degrees in
            ' Tx1 are 270 or more, or 90 or less. Any other result is printed and stored in the
            ' numeric field. Every marker stores 0 there, and x and | also set PtocMax to LimRDec.
            If (Dhc > LimRDec) Then
                lgHr(i).Dec22 = "    x    "                                                                 'LimRDec=116.2 cm = 80% of 145.25 cm
                lgHr(i).A = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc < 0) Then
                lgHr(i).Dec22 = "    |    "
                lgHr(i).A = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) >= 270) Then
                lgHr(i).Dec22 = "    o    "
                lgHr(i).A = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) <= 90) Then
                lgHr(i).Dec22 = "    o    "
                lgHr(i).A = 0
            Else
                lgHr(i).Dec22 = Format(Dhc, "#0.0000")
                lgHr(i).A = Dhc
            End If
            ' Same projection and classing as the block above, once for each remaining monthly
            ' constant, each with its own text column and numeric field B to G.
            Jp = Hc + JP_JAN_NOV * (PI / 200)
            Dhc = h * Tan(Jp) + SLa               '(Start of Hpr=Hc hour using Sd94) Mardi 21 Novembre et Mardi 23 Janvier
            If (Dhc > LimRDec) Then                 'LimRDec=116.2 cm = 80% of 145.25 cm
                lgHr(i).Jan21Nov = "    x    "
                lgHr(i).B = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc < 0) Then
                lgHr(i).Jan21Nov = "    |    "
                lgHr(i).B = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) >= 270) Then
                lgHr(i).Jan21Nov = "    o    "
                lgHr(i).B = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) <= 90) Then
                lgHr(i).Jan21Nov = "    o    "
                lgHr(i).B = 0
            Else
                lgHr(i).Jan21Nov = Format(Dhc, "#0.0000")
                lgHr(i).B = Dhc
            End If
            Jp = Hc + JP_FEV_OCT * (PI / 200)
            Dhc = h * Tan(Jp) + SLa                '(Start of Hpr=Hc hour using Sd94) Mardi 21 Octobre et Samedi 20 Février
            If (Dhc > LimRDec) Then                 'LimRDec=116.2 cm = 80% of 145.25 cm
                lgHr(i).Fev21Oct = "    x    "
                lgHr(i).C = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc < 0) Then
                lgHr(i).Fev21Oct = "    |    "
                lgHr(i).C = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) >= 270) Then
                lgHr(i).Fev21Oct = "    o    "
                lgHr(i).C = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) <= 90) Then
                lgHr(i).Fev21Oct = "    o    "
                lgHr(i).C = 0
            Else
                lgHr(i).Fev21Oct = Format(Dhc, "#0.0000")
                lgHr(i).C = Dhc
            End If
            Jp = Hc + JP_MAR_SEP * (PI / 200)
            Dhc = h * Tan(Jp) + SLa                '(Start of Hpr=Hc hour using Sd94) Mardi 21 Mars et Dimanche 22 Septembre
            If (Dhc > LimRDec) Then                 'LimRDec=116.2 cm = 80% of 145.25 cm
                lgHr(i).Mar21Sep = "    x    "
                lgHr(i).D = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc < 0) Then
                lgHr(i).Mar21Sep = "    |    "
                lgHr(i).D = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) >= 270) Then
                lgHr(i).Mar21Sep = "    o    "
                lgHr(i).D = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) <= 90) Then
                lgHr(i).Mar21Sep = "    o    "
                lgHr(i).D = 0
            Else
                lgHr(i).Mar21Sep = Format(Dhc, "#0.0000")
                lgHr(i).D = Dhc
            End If
            Jp = Hc + JP_AVR_AOU * (PI / 200)
            Dhc = h * Tan(Jp) + SLa               '(Start of Hpr=Hc hour using Fake Sd94) Mercredi 21 Avril et Samedi 23 Aout
            If (Dhc > LimRDec) Then                 'LimRDec=116.2 cm = 80% of 145.25 cm
                lgHr(i).Avr21Aou = "    x    "
                lgHr(i).E = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc < 0) Then
                lgHr(i).Avr21Aou = "    |    "
                lgHr(i).E = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) >= 270) Then
                lgHr(i).Avr21Aou = "    o    "
                lgHr(i).E = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) <= 90) Then
                lgHr(i).Avr21Aou = "    o    "
                lgHr(i).E = 0
            Else
                lgHr(i).Avr21Aou = Format(Dhc, "#0.0000")
                lgHr(i).E = Dhc
            End If
            Jp = Hc + JP_MAI_JUIL * (PI / 200)
            Dhc = h * Tan(Jp) + SLa               '(Start of Hpr=Hc hour using Fake Sd94) Mercredi 21 Mai et Jeudi 20 Juillet
            If (Dhc > LimRDec) Then                 'LimRDec=116.2 cm = 80% of 145.25 cm
                lgHr(i).Mai21Jui = "    x    "
                lgHr(i).F = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc < 0) Then
                lgHr(i).Mai21Jui = "    |    "
                lgHr(i).F = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) >= 270) Then
                lgHr(i).Mai21Jui = "    o    "
                lgHr(i).F = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) <= 90) Then
                lgHr(i).Mai21Jui = "    o    "
                lgHr(i).F = 0
            Else
                lgHr(i).Mai21Jui = Format(Dhc, "#0.0000")
                lgHr(i).F = Dhc
            End If
            Jp = Hc + JP_JUIN * (PI / 200)
            Dhc = h * Tan(Jp) + SLa               '(Start of Hpr=Hc hour using Fake Sd94) Jeudi 20 Juin
            If (Dhc > LimRDec) Then                 'LimRDec=116.2 cm = 80% of 145.25 cm
                lgHr(i).Juin21 = "    x    "
                lgHr(i).G = 0
            ElseIf (Dhc < 0) Then
                lgHr(i).Juin21 = "    |    "
                lgHr(i).G = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) >= 270) Then
                lgHr(i).Juin21 = "    o    "
                lgHr(i).G = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) <= 90) Then
                lgHr(i).Juin21 = "    o    "
                lgHr(i).G = 0
            Else
                lgHr(i).Juin21 = Format(Dhc, "#0.0000")
                lgHr(i).G = Dhc
            End If

            ' i counts the rows written. After the loop it points at the row reserved for the
            ' separator.
            i = i + 1


        Next A


        '******************************************************

        ReDim Preserve lgHr(upLgHr + 1)
        ' Asterisks fill every text column of this row to separate the two ranges in the grid.
        ' Numeric fields such as H and A to G are left unset.
        lgHr(i).Heure = "********"
        lgHr(i).Ahor = "***************"
        lgHr(i).TgAhor = "***************"
        lgHr(i).APosDd = "*****************"
        lgHr(i).APosition = "*****************"
        lgHr(i).Rpt = "********"
        lgHr(i).TouC = "*"
        lgHr(i).Dec22 = "************"
        lgHr(i).Jan21Nov = "*************"
        lgHr(i).Fev21Oct = "*************"
        lgHr(i).Mar21Sep = "*************"
        lgHr(i).Avr21Aou = "*************"
        lgHr(i).Mai21Jui = "*************"
        lgHr(i).Juin21 = "***********"
        '********************** DEUXIEME PLAGE *********************

        LGminPlage2s = CLng(LGminPlage2) + 125            'db première Plage heure affichée sur le cadran
        LGmaxPlage2s = CLng(LGmaxPlage2) - 125
        ' If the narrowed bounds cross, they are swapped so the For loop below still runs upward.
        If LGmaxPlage2s < LGminPlage2s Then
            LGtemp = LGmaxPlage2s
            LGmaxPlage2s = LGminPlage2s
            LGminPlage2s = LGtemp
        End If

        If flagGreenwich = False Then
            LGminPlage2 = LGminPlage2s
            LGmaxPlage2 = LGmaxPlage2s
        End If

        ' Same rounded Greenwich shift as the first range, used only for the second header and the
        ' PremH2/DerH2 bounds.
        If flagGreenwich = True Then
            If (lblEstOuest.Text = "Est") Then
                LGminPlage2 = LGminPlage2s - Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage2 = LGmaxPlage2s - Int(lgCorrection * 100 / 125) * 125
            End If
            If (lblEstOuest.Text = "Ouest") Then
                LGminPlage2 = LGminPlage2s + Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage2 = LGmaxPlage2s + Int(lgCorrection * 100 / 125) * 125
            End If
        End If


        O = LGminPlage2 / 100
        Hp = (Int((O - Int(O / 15) * 15) * 4)) * 0.25 + Int(O / 15) * 15
        Tx1 = Int(Hp / 15)                             'Heures
        Tx2 = Int((Hp - Val(Tx1) * 15) * 4)             'demi-heure
        ' The second bounds overwrite PremH and DerH, which is why the first pair was saved
        ' beforehand.
        PremH = Val(Tx1) * 60 + Val(Tx2)
        lblDernièreHeure.Text = "2me plage hor:"
        Msg = " de " & Tx1 & "h." & Tx2 & "m."

        O = LGmaxPlage2 / 100
        Hp = (Int((O - Int(O / 15) * 15) * 4)) * 0.25 + Int(O / 15) * 15
        Tx1 = Int(Hp / 15)                             'Heures
        Tx2 = Int((Hp - Val(Tx1) * 15) * 4)             'demi-heure
        DerH = Val(Tx1) * 60 + Val(Tx2)
        Msg = Msg & " à " & Tx1 & "h." & Tx2 & "m."
        txtDernièreHeure.Text = Msg


        PremH2 = PremH                       'deuxième midi
        DerH2 = DerH                         'deuxième soir
        'Ce qui donne pour la deuxième plage horaire:
        i = i + 1
        ' The array grows to hold the separator plus (max-min)/125 + 1 more rows. Example:
        ' previous size 26 and a span of 3000 give 26 + 1 + 24 = 51, so rows 26 to 50 fit after
        ' the separator at 25.
        upLgHr = upLgHr + 1 + CInt((LGmaxPlage2 - LGminPlage2) / 125)
        ReDim Preserve lgHr(upLgHr)

        'indiquer avec Heures et demi-heures du Soir:

        LGminPlage2 = LGminPlage2s
        LGmaxPlage2 = LGmaxPlage2s


        ' Same per-row computation as the first loop, except for the origin, offset and fold rules
        ' below.
        For A = LGminPlage2 To LGmaxPlage2 Step 125  'from Sr to Ss

            O = A / 100
            Hp = (Int((O - Int(O / 15) * 15) * 4)) * 0.25 + Int(O / 15) * 15
            lgHr(i).H = Hp / 15

            If (flagGreenwich = True) Then
                If (lblEstOuest.Text = "Est") Then
                    hG = (A - Int(lgCorrection * 100 / 125) * 125) / 100
                    hG = (Int((hG - Int(hG / 15) * 15) * 4)) * 0.25 + Int(hG / 15) * 15
                End If

                If (lblEstOuest.Text = "Ouest") Then
                    hG = (A + Int(lgCorrection * 100 / 125) * 125) / 100
                    hG = (Int((hG - Int(hG / 15) * 15) * 4)) * 0.25 + Int(hG / 15) * 15
                End If

                Tx1 = Int(hG / 15)                             'Heures
                Tx2 = Int((hG - Val(Tx1) * 15) * 4)             'demi-heure


                If (Int((hG - Val(Tx1) * 15) * 4) = 0) Then
                    lgHr(i).Heure = Tx1 & "h"
                    lgHr(i).flagHeure = True
                Else
                    lgHr(i).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(i).flagHeure = False
                End If
                lgHr(i).H = hG / 15
            End If

            If (flagGreenwich = False) Then
                Tx1 = Int(Hp / 15)                             'Heures
                Tx2 = Int((Hp - Val(Tx1) * 15) * 4)             'demi-heure

                If (Int((Hp - Val(Tx1) * 15) * 4) = 0) Then             'demi-heure
                    lgHr(i).Heure = Tx1 & "h"
                    lgHr(i).flagHeure = True
                Else
                    lgHr(i).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(i).flagHeure = False
                End If
            End If

            CotAnHo = 1 / Tan(Hp * (PI / 180))                  '(in degres)
            If (flagGreenwich = True) Then
                If (lblEstOuest.Text = "Est") Then
                    CotAnHo = 1 / Tan(Hp * (PI / 180) + EpsiGrw)     '(convert in radians)
                End If
                If (lblEstOuest.Text = "Ouest") Then
                    CotAnHo = 1 / Tan(Hp * (PI / 180) - EpsiGrw)     '(convert in radians)
                End If
            End If

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Atan(TanAtab) * (180 / PI)               '(convert TanAtab in degres)

            ' Only afternoon values (O > 180) set an origin here. For O of 180 or less, Origine
            ' keeps its last value from the first range.
            If (O > 180 And Atab > 0) Then Origine = 0
            If (O > 180 And Atab <= 0) Then Origine = 180

            Gisement = Origine + Atab

            ' A bearing under 90 is handled here, which the first range does not do. The first
            ' condition only takes Atab at or below -45.
            If (Gisement < 90) Then
                If ((Atab <= 0) And (Atab <= -45)) Then Report = TanAtab * Val(txtReport.Text)
                If (Atab > 45) Then Report = -(1 / TanAtab * Val(txtReport.Text))
                If (Atab > 0 And Atab <= 45) Then Report = -(TanAtab * Val(txtReport.Text))
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If

            If ((Gisement >= 90) And (Gisement <= 180)) Then
                If ((Atab <= 0) And (Atab >= -45)) Then Report = -(TanAtab * Val(txtReport.Text))
                If (Atab < -45) Then Report = -(1 / TanAtab * Val(txtReport.Text))
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If

            If ((Gisement > 180) And (Gisement <= 270)) Then
                If ((Atab > 0) And (Atab < 45)) Then Report = TanAtab * Val(txtReport.Text)
                If (Atab > 45) Then Report = 1 / TanAtab * Val(txtReport.Text)
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If

            If ((Gisement > 270) And (Gisement <= 380)) Then
                If ((Atab <= 0) And (Atab >= -45)) Then Report = -(TanAtab * Val(txtReport.Text))
                If (Atab < -45) Then Report = 1 / TanAtab * Val(txtReport.Text)
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If


            Tx1 = Int(Abs(Atab))
            Placement = Int((Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(Placement, "00")                                      '00 pour avoir les autres cases
            Placement = Int((((Abs(Atab) - Val(Tx1)) * 60) - Val(Tx2)) * 60)
            Tx3 = Format(Placement, "00")

            If (Atab < 0) Then
                lgHr(i).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If

            ' As in the first range, the order of these three assignments decides the final text
            ' for angles printed as zero.
            If (Tx1 = "0" And Tx2 = "00" And Tx3 = "00") Then
                lgHr(i).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If

            If (Atab > 0) Then
                lgHr(i).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If


            If (Abs(TanAtab) > 1) Then lgHr(i).TgAhor = Format(-(1 / TanAtab), "#0.00000")
            If (Abs(TanAtab) <= 1) Then lgHr(i).TgAhor = Format(-TanAtab, "#0.00000")


            lgHr(i).P = Gisement * (PI / 180)

            Tx1 = Int(Abs(Gisement))
            Placement = Int((Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(Placement, "00")                                      '00 pour avoir les autres cases

            If (flagOptDegSex = True) Then
                If (A = 18000 And flagGreenwich = False) Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If
                lgHr(i).APosition = Tx1 & "°" & Tx2 & "'"

            ElseIf (flagOptDegSex = False) Then
                Placement = Gisement * (200 / 180)
                If (A = 18000 And flagGreenwich = False) Then Placement = 200

                lgHr(i).APosition = Format(Placement, "#.00")
            End If

            If ((Gisement >= 0) And (Gisement <= 45)) Then lgHr(i).TouC = "H"
            If ((Gisement > 45) And (Gisement <= 135)) Then lgHr(i).TouC = "V"
            If ((Gisement > 135) And (Gisement <= 225)) Then lgHr(i).TouC = "H"
            If ((Gisement > 225) And (Gisement <= 315)) Then lgHr(i).TouC = "V"
            If ((Gisement > 315) And (Gisement <= 380)) Then lgHr(i).TouC = "H"


            Atab = -Atab

            AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))
            If (Atab < 0) Then Atab = 90 + Atab + 90

            If ((O > 180) And (Atab > 0)) Then
                Atab = Atab + 180
            End If

            LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * (PI / 180)))
            ALSst = AtSst - Atab * (PI / 180)
            SA = Sst * Sin(ALSst)
            SLa = Sst * Cos(ALSst)
            h = Sqrt(SA ^ 2 + Sd ^ 2)
            Hc = Abs(Atan(h / SLa))
            ' Unlike the first range, the fold to PI - Hc is skipped when the bearings differ by
            ' 270 or more, so a pair straddling 0/360 is treated as close.
            If (Abs(Gisement - RécupPosStyle) < 270) Then
                If (Abs(RécupPosStyle - Gisement) >= 90) Then Hc = PI - Hc
            End If

            ' Monthly projections repeat the first range's classing, row by row, into the same
            ' columns.
            Jp = Hc + JP_DECE * (PI / 200)
            Dhc = h * Tan(Jp) + SLa          '(Start of Hpr=Hc hour using Sd94) Lundi 21 Juin et Dimanche 22 Décembre
            If (Dhc > LimRDec) Then
                lgHr(i).Dec22 = "    x    "                                                                 'LimRDec=116.2 cm = 80% of 145.25 cm
                lgHr(i).A = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc < 0) Then
                lgHr(i).Dec22 = "    |    "
                lgHr(i).A = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) >= 270) Then
                lgHr(i).Dec22 = "    o    "
                lgHr(i).A = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) <= 90) Then
                lgHr(i).Dec22 = "    o    "
                lgHr(i).A = 0
            Else
                lgHr(i).Dec22 = Format(Dhc, "#0.0000")
                lgHr(i).A = Dhc
            End If
            Jp = Hc + JP_JAN_NOV * (PI / 200)
            Dhc = h * Tan(Jp) + SLa               '(Start of Hpr=Hc hour using Sd94) Mardi 21 Novembre et Mardi 23 Janvier
            If (Dhc > LimRDec) Then                 'LimRDec=116.2 cm = 80% of 145.25 cm
                lgHr(i).Jan21Nov = "    x    "
                lgHr(i).B = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc < 0) Then
                lgHr(i).Jan21Nov = "    |    "
                lgHr(i).B = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) >= 270) Then
                lgHr(i).Jan21Nov = "    o    "
                lgHr(i).B = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) <= 90) Then
                lgHr(i).Jan21Nov = "    o    "
                lgHr(i).B = 0
            Else
                lgHr(i).Jan21Nov = Format(Dhc, "#0.0000")
                lgHr(i).B = Dhc
            End If
            Jp = Hc + JP_FEV_OCT * (PI / 200)
            Dhc = h * Tan(Jp) + SLa                '(Start of Hpr=Hc hour using Sd94) Mardi 21 Octobre et Samedi 20 Février
            If (Dhc > LimRDec) Then                 'LimRDec=116.2 cm = 80% of 145.25 cm
                lgHr(i).Fev21Oct = "    x    "
                lgHr(i).C = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc < 0) Then
                lgHr(i).Fev21Oct = "    |    "
                lgHr(i).C = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) >= 270) Then
                lgHr(i).Fev21Oct = "    o    "
                lgHr(i).C = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) <= 90) Then
                lgHr(i).Fev21Oct = "    o    "
                lgHr(i).C = 0
            Else
                lgHr(i).Fev21Oct = Format(Dhc, "#0.0000")
                lgHr(i).C = Dhc
            End If
            Jp = Hc + JP_MAR_SEP * (PI / 200)
            Dhc = h * Tan(Jp) + SLa                '(Start of Hpr=Hc hour using Sd94) Mardi 21 Mars et Dimanche 22 Septembre
            If (Dhc > LimRDec) Then                 'LimRDec=116.2 cm = 80% of 145.25 cm
                lgHr(i).Mar21Sep = "    x    "
                lgHr(i).D = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc < 0) Then
                lgHr(i).Mar21Sep = "    |    "
                lgHr(i).D = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) >= 270) Then
                lgHr(i).Mar21Sep = "    o    "
                lgHr(i).D = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) <= 90) Then
                lgHr(i).Mar21Sep = "    o    "
                lgHr(i).D = 0
            Else
                lgHr(i).Mar21Sep = Format(Dhc, "#0.0000")
                lgHr(i).D = Dhc
            End If
            Jp = Hc + JP_AVR_AOU * (PI / 200)
            Dhc = h * Tan(Jp) + SLa               '(Start of Hpr=Hc hour using Fake Sd94) Mercredi 21 Avril et Samedi 23 Aout
            If (Dhc > LimRDec) Then                 'LimRDec=116.2 cm = 80% of 145.25 cm
                lgHr(i).Avr21Aou = "    x    "
                lgHr(i).E = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc < 0) Then
                lgHr(i).Avr21Aou = "    |    "
                lgHr(i).E = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) >= 270) Then
                lgHr(i).Avr21Aou = "    o    "
                lgHr(i).E = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) <= 90) Then
                lgHr(i).Avr21Aou = "    o    "
                lgHr(i).E = 0
            Else
                lgHr(i).Avr21Aou = Format(Dhc, "#0.0000")
                lgHr(i).E = Dhc
            End If
            Jp = Hc + JP_MAI_JUIL * (PI / 200)
            Dhc = h * Tan(Jp) + SLa               '(Start of Hpr=Hc hour using Fake Sd94) Mercredi 21 Mai et Jeudi 20 Juillet
            If (Dhc > LimRDec) Then                 'LimRDec=116.2 cm = 80% of 145.25 cm
                lgHr(i).Mai21Jui = "    x    "
                lgHr(i).F = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc < 0) Then
                lgHr(i).Mai21Jui = "    |    "
                lgHr(i).F = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) >= 270) Then
                lgHr(i).Mai21Jui = "    o    "
                lgHr(i).F = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) <= 90) Then
                lgHr(i).Mai21Jui = "    o    "
                lgHr(i).F = 0
            Else
                lgHr(i).Mai21Jui = Format(Dhc, "#0.0000")
                lgHr(i).F = Dhc
            End If
            Jp = Hc + JP_JUIN * (PI / 200)
            Dhc = h * Tan(Jp) + SLa               '(Start of Hpr=Hc hour using Fake Sd94) Jeudi 20 Juin
            If (Dhc > LimRDec) Then                 'LimRDec=116.2 cm = 80% of 145.25 cm
                lgHr(i).Juin21 = "    x    "
                lgHr(i).G = 0
            ElseIf (Dhc < 0) Then
                lgHr(i).Juin21 = "    |    "
                lgHr(i).G = 0
                lgHr(i).PtocMax = LimRDec
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) >= 270) Then
                lgHr(i).Juin21 = "    o    "
                lgHr(i).G = 0
            ElseIf (Dhc > LimiteHorizon And CInt(Tx1) <= 90) Then
                lgHr(i).Juin21 = "    o    "
                lgHr(i).G = 0
            Else
                lgHr(i).Juin21 = Format(Dhc, "#0.0000")
                lgHr(i).G = Dhc
            End If

            i = i + 1

        Next A

        ' The three flags are raised before the calls below, so those routines run with the
        ' two-range state already set.
        flagLigneDeclinaison = True
        flagDessin2Plages = True
        flagTBI2plages = True

        ' lgHr must be complete, separator included, before these routines run, because they are
        ' called only after both loops.
        FiltreHeuresSolaires2PlagesSUD()
        xyRapporteur2Plages()
        ' The table button turns lime and is enabled only after both ranges and the follow-up
        ' routines have finished.
        cmdParamTable.BackColor = Color.Lime
        cmdParamTable.Enabled = True

    End Sub


End Class
