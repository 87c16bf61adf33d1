' Fills the shared lgHr row array with the hour-line table for a dial whose hours fall in two
' separate ranges, the first range followed by the second, with a row of asterisks between them.
' Each range is walked in steps of 125 hundredths of a degree of hour angle, which is five minutes
' of time. For each step the code works out the hour label, the hour-line angle, the bearing on
' the dial, the edge offset and the positions of seven date curves along the line. These come from
' form-level geometry that must already be set: the latitude and declination sines and cosines,
' Sst, AtSst, Sd, LimRDec, DeltaHorizon and RécupPosStyle. The range limits LGminPlage1/2 and
' LGmaxPlage1/2 are rewritten along the way, and PremH1, DerH1, PremH2 and DerH2 receive each
' range's bounds in minutes. At the end the two-range flags are raised, the two-range filter and
' protractor routines run, and the table button is enabled.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    '    *********************************************************
    '    *   CONSTRUCTION D'UN CADRAN AVEC PLAGE HORAIRE MATIN   *
    '    *   ET PLAGE HORAIRE APRES-MIDI. CES DEUX PLAGES SONT   *
    '    *  SEPAREES PAR UNE LIGNE ********                      *
    '    *                                                       *
    '    *********************************************************
    Private Sub LignesHorairesHémiNORDfaceNORDEST2Plages()

        ' indLong walks the hour angle in hundredths of a degree. indice is the next free lgHr row
        ' and carries over from the first range to the second, so the second range's rows follow
        ' the separator row.
        Dim indLong As Long, indice As Integer
        Dim PondHeureTU As Double, PondHeure As Double, tamponHeure As Double
        Dim W1 As Double, X29 As Double, R2 As Double, X30 As Double
        Dim T2 As Double, V2 As Double, X32 As Double, Me34 As Double
        Dim c1 As String
        Dim longRécupLat As Double, TanLat As Double
        Dim longDépart As Long, longArrivée As Long
        ' tamponLong is only a temporary for swapping the second range's ends when they come out
        ' reversed.
        Dim longDépartP2 As Long, longArrivéeP2 As Long, tamponLong As Long

        longRécupLat = RécupLat
        TanLat = Math.Tan(longRécupLat)

        ' Both range texts are cleared first because each is rebuilt further down from the
        ' trimmed, and possibly shifted, range limits.
        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""

        c1 = "Cadran avec plage horaire du matin et plage horaire du soir." & vbCrLf
        c1 = c1 & "Ces deux plages sont séparées par une ligne ******** dans la grille."
        ' MsgBox is modal, so the table is computed only after the user dismisses this notice
        ' about the two ranges and their separator row.
        MsgBox(c1, MsgBoxStyle.Information, "                                 CADRAN AVEC 2 PLAGES HORAIRES.")
        lblAvertissement.Visible = True

        'PLAGE 1 -------------------------------
        upLgHr = CInt((LGmaxPlage1 - LGminPlage1) / 125)
        ReDim lgHr(upLgHr)
        ' Trimming one 125 step at each end keeps the first and last rows inside the range limits.
        ' Example: limits 9000 and 10500 give a loop from 9125 to 10375, which is ten steps and
        ' eleven rows.
        longDépart = CLng(LGminPlage1) + 125 'On prend le deuxième parallèle
        longArrivée = CLng(LGmaxPlage1) - 125 'On prend l'avant dernier parallèle
        If flagGreenwich = False Then
            LGminPlage1 = longDépart
            LGmaxPlage1 = longArrivée
        End If

        ' With flagGreenwich set, both limits move by lgCorrection times 100, rounded down to
        ' whole 125 steps, so the shifted limits stay on the five-minute grid. Example:
        ' lgCorrection 2.3 gives Int(230/125)*125 = 125, one step. "Est" subtracts the shift and
        ' "Ouest" adds it; any other label text leaves LGminPlage1 and LGmaxPlage1 as they were.
        If flagGreenwich = True Then
            If lblEstOuest.Text = "Est" Then
                LGminPlage1 = longDépart - Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage1 = longArrivée - Int(lgCorrection * 100 / 125) * 125
            End If
            If lblEstOuest.Text = "Ouest" Then
                LGminPlage1 = longDépart + Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage1 = longArrivée + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        PondHeureTU = LGminPlage1 / 100
        ' PondHeure rounds the hour angle down to a quarter degree (one minute of time) inside its
        ' 15-degree hour. Example: 91.25 degrees gives 90 plus Int(1.25*4)/4 = 91.25. Tx1 then
        ' takes the hour and Tx2 the minutes at four minutes per degree, so 6 and 5, and PremH
        ' becomes 6*60+5 = 365 minutes.
        PondHeure = Int((PondHeureTU - Int(PondHeureTU / 15) * 15) * 4) / 4 + Int(PondHeureTU / 15) * 15
        Tx1 = Int(PondHeure / 15)
        Tx2 = Int((PondHeure - Val(Tx1) * 15) * 4)
        PremH = Val(Tx1) * 60 + Val(Tx2)
        ' The first range's caption and its "de ... à ..." text are built from the possibly
        ' shifted limits, so the hours shown already include any Greenwich shift.
        lblPremièreHeure.Text = "1ère plage hor:"
        c1 = " de " & Tx1 & "h." & Tx2 & "m."
        PondHeureTU = LGmaxPlage1 / 100
        PondHeure = Int((PondHeureTU - Int(PondHeureTU / 15) * 15) * 4) / 4 + Int(PondHeureTU / 15) * 15
        Tx1 = Int(PondHeure / 15)
        Tx2 = Int((PondHeure - Val(Tx1) * 15) * 4)
        ' The upper limit is rounded the same way to give DerH. Example: 10375 is 103.75 degrees,
        ' which gives 6 and 55 and therefore 415 minutes, so the text reads " de 6h.5m. à
        ' 6h.55m.".
        DerH = Val(Tx1) * 60 + Val(Tx2)
        c1 = c1 & " à " & Tx1 & "h." & Tx2 & "m." ' 2 chiffres ---
        txtPremièreHeure.Text = c1
        ' The first range's bounds in minutes are copied out because PremH and DerH are reused for
        ' the second range below.
        PremH1 = PremH
        DerH1 = DerH

        ' The array is sized from the step count between the current limits, plus two spare rows.
        ' Example: ten steps give upLgHr 12. The loop fills rows 0 to 10, which leaves row 11 free
        ' for the separator.
        upLgHr = CInt((LGmaxPlage1 - LGminPlage1) / 125 + 2)
        ReDim lgHr(upLgHr)
        ' The limits are reset to the unshifted trimmed values, so the loop walks the local hour
        ' angle. The Greenwich shift is applied per row only to the label and to H.
        LGminPlage1 = longDépart
        LGmaxPlage1 = longArrivée
        indice = 0
        For indLong = LGminPlage1 To LGmaxPlage1 Step 125
            PondHeureTU = indLong / 100
            PondHeure = Int((PondHeureTU - Int(PondHeureTU / 15) * 15) * 4) / 4 + Int(PondHeureTU / 15) * 15
            ' H is the hour as a fraction of a day's hours (PondHeure/15). In Greenwich mode it is
            ' overwritten below by the shifted hour, so H matches the Heure text.
            lgHr(indice).H = CSng(PondHeure / 15)
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    ' This applies the same shift as the limits to this row's hour angle, then
                    ' rounds it to the minute. Example: indLong 9125 with a one-step "Est" shift
                    ' gives 90 degrees and the label "6h".
                    tamponHeure = (indLong - Int(lgCorrection * 100 / 125) * 125) / 100
                    tamponHeure = Int((tamponHeure - Int(tamponHeure / 15) * 15) * 4) / 4 + Int(tamponHeure / 15) * 15
                End If
                If lblEstOuest.Text = "Ouest" Then
                    tamponHeure = (indLong + Int(lgCorrection * 100 / 125) * 125) / 100
                    tamponHeure = Int((tamponHeure - Int(tamponHeure / 15) * 15) * 4) / 4 + Int(tamponHeure / 15) * 15
                End If
                Tx1 = Int(tamponHeure / 15)
                Tx2 = Int((tamponHeure - Val(Tx1) * 15) * 4)
                ' flagHeure marks rows that fall on a whole hour, whose label drops the minutes,
                ' for example "6h" rather than "6h5m".
                If Int((tamponHeure - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(indice).Heure = Tx1 & "h"
                    lgHr(indice).flagHeure = True
                Else
                    lgHr(indice).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(indice).flagHeure = False
                End If
                lgHr(indice).H = CSng(tamponHeure / 15)
            End If

            ' Without the Greenwich shift, the label comes straight from the rounded local hour
            ' angle.
            If flagGreenwich = False Then
                Tx1 = Int(PondHeure / 15)
                Tx2 = Int((PondHeure - Val(Tx1) * 15) * 4)
                If Int((PondHeure - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(indice).Heure = Tx1 & "h"
                    lgHr(indice).flagHeure = True
                Else
                    lgHr(indice).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(indice).flagHeure = False
                End If
            End If

            ' CotAnHo is the cotangent of the rounded hour angle converted for Math.Tan. In
            ' Greenwich mode EpsiGrw is added for "Est" and subtracted for "Ouest" before the
            ' tangent is taken. At angle zero the Double division gives infinity, which makes
            ' TanAtab zero.
            CotAnHo = 1 / Math.Tan(PondHeure * JP_DDR)

            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    CotAnHo = 1 / Math.Tan(PondHeure * JP_DDR + EpsiGrw)
                End If
                If lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1 / Math.Tan(PondHeure * JP_DDR - EpsiGrw)
                End If
            End If

            ' TanAtab is the tangent of the hour-line angle, built from the latitude and
            ' declination terms. Math.Atan returns it between -90 and 90 degrees.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * JP_RDD
            ' Origine places the line in its half-plane. It is 0 for a non-negative angle and 180
            ' for a negative one, or for a positive angle past hour angle 180. Example: Atab -30
            ' gives Gisement 150, and Atab 20 at hour angle 200 gives 200.
            If Atab >= 0 Then
                Origine = 0
            End If
            If Atab < 0 Then
                Origine = 180
            End If
            If PondHeureTU > 180 And Atab > 0 Then
                Origine = 180
            End If
            Gisement = Origine + Atab

            ' Report is the offset along the dial edge for the reference distance in txtReport. It
            ' uses the tangent of Atab when the line is under 45 degrees from the reference axis
            ' and the cotangent above that, with the sign set by the quadrant of Gisement.
            ' Example: Atab 30 with txtReport 10 gives 5.7735.
            If Gisement >= 0 And Gisement <= 90 Then
                If Atab < 45 Then
                    Report = TanAtab * Val(txtReport.Text)
                End If
                If Atab > 45 Then
                    Report = 1 / TanAtab * Val(txtReport.Text)
                End If
                lgHr(indice).Rpt = Format(Report, "#0.0000 ")
            End If

            ' In the second quadrant Atab is negative. Down to -45 the offset is minus the
            ' tangent, which is positive; steeper lines use the cotangent, which is negative.
            If Gisement > 90 And Gisement <= 180 Then
                If (Atab <= 0 And Atab >= -45) Then
                    Report = -(TanAtab * Val(txtReport.Text))
                End If
                If Atab < -45 Then
                    Report = 1 / TanAtab * Val(txtReport.Text)
                End If
                lgHr(indice).Rpt = Format(Report, "#0.0000 ")
            End If

            ' In the third quadrant Atab is positive and past hour angle 180. The offset is minus
            ' the tangent below 45 degrees and minus the cotangent above, and both are negative.
            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then
                    Report = -(TanAtab * Val(txtReport.Text))
                End If
                If (Atab > 45) Then
                    Report = -(1 / TanAtab * Val(txtReport.Text))
                End If
                lgHr(indice).Rpt = Format(Report, "#0.0000 ")
            End If

            'ai changé le 19/12/2007
            Tx1 = Int(Math.Abs(Atab)) : Me34 = Int((Math.Abs(Atab) - Val(Tx1)) * 60) : Tx2 = Format(Me34, "00")
            ' The absolute value of Atab is split by truncation into degrees, minutes and then
            ' seconds. Example: -12.5 gives "12", "30" and "00", which reads -12°30'00''.
            Me34 = Int((((Math.Abs(Atab) - Val(Tx1)) * 60) - Val(Tx2)) * 60) : Tx3 = Format(Me34, "00")

            ' The order of these three tests decides the sign. Later tests overwrite earlier ones,
            ' so only an angle shown as zero is written without a sign, while a positive one still
            ' gets "+".
            If Atab < 0 Then
                lgHr(indice).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                lgHr(indice).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If
            If Atab > 0 Then
                lgHr(indice).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If

            ' TgAhor keeps whichever of the tangent and cotangent has magnitude at most 1.
            ' Example: TanAtab 2 is shown as 0.50000.
            If (Math.Abs(TanAtab) > 1) Then
                lgHr(indice).TgAhor = Format(1 / TanAtab, "#0.00000")
            End If
            If (Math.Abs(TanAtab) <= 1) Then
                lgHr(indice).TgAhor = Format(TanAtab, "#0.00000")
            End If

            ' P holds the bearing Gisement converted from degrees by JP_DDR and stored as a
            ' Single.
            lgHr(indice).P = CSng(Gisement * JP_DDR)

            ' Tx1 and Tx2 are reused for the bearing's degrees and minutes. Tx1 keeps these whole
            ' degrees for the horizon tests on all seven date curves below.
            Tx1 = Int(System.Math.Abs(Gisement)) : Me34 = Int((Math.Abs(Gisement) - Val(Tx1)) * 60) : Tx2 = Format(Me34, "00")

            ' flagOptDegSex picks degrees and minutes or grads, at 400 grads per turn, so 90
            ' degrees gives 100.00. At hour angle 180 without the Greenwich shift, the text is
            ' forced to exactly 180°00' or 200.
            If flagOptDegSex = True Then
                If indLong = 180 * 100 And flagGreenwich = False Then
                    Tx1 = "180" : Tx2 = "00"
                End If
                lgHr(indice).APosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                Me34 = Gisement * (400 / 360)
                If indLong = 180 * 100 And flagGreenwich = False Then
                    Me34 = 200
                End If
                lgHr(indice).APosition = Format(Me34, "#.00")
            End If

            ' TouC is "H" within 45 degrees of 0, 180 or 360, and "V" within 45 degrees of 90 or
            ' 270. Example: bearing 150 gives "H" and 100 gives "V".
            If Gisement >= 0 And Gisement <= 45 Then
                lgHr(indice).TouC = "H"
            End If
            If Gisement > 45 And Gisement <= 135 Then
                lgHr(indice).TouC = "V"
            End If
            If Gisement > 135 And Gisement <= 225 Then
                lgHr(indice).TouC = "H"
            End If
            If Gisement > 225 And Gisement <= 315 Then
                lgHr(indice).TouC = "V"
            End If
            If Gisement > 315 And Gisement <= 380 Then
                lgHr(indice).TouC = "H"
            End If

            ' Atab is turned into a full-circle direction for the projection. A negative angle
            ' becomes 180 plus itself, and a positive one past hour angle 180 gets 180 more.
            ' Because the first step makes a negative angle positive, past hour angle 180 it also
            ' takes the second step, so -30 becomes 150 and then 330.
            If Atab < 0 Then
                Atab = (90 + Atab) + 90
            End If
            If PondHeureTU > 180 And Atab > 0 Then
                ''' solution retenue pour le calcul des declinaisons 20h --> 200°
                Atab = Atab + 180
            End If

            ' LimiteHorizon is the distance along a line at direction Atab needed to cover the
            ' offset DeltaHorizon. Example: DeltaHorizon 5 at 60 degrees gives 5/0.5 = 10, and the
            ' value grows without bound as the line nears 90 or 270.
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

            ' W1 is the angle between the AtSst direction and the hour line. X30 is the part of
            ' Sst along the line and X29 the part across it. R2 combines the crosswise part with
            ' Sd, and T2 is the angle between 0 and pi/2 whose tangent is R2/X30.
            W1 = AtSst - Atab * JP_DDR

            X29 = Sst * Math.Sin(W1)
            X30 = Sst * Math.Cos(W1)

            R2 = Math.Sqrt(Math.Pow(Math.Abs(X29), 2) + (Math.Pow(Sd, 2)))
            T2 = Math.Abs(Math.Atan(R2 / X30))

            ' When the bearing lies 90 degrees or more from RécupPosStyle, T2 is replaced by its
            ' supplement. Example: bearing 200 and RécupPosStyle 80 differ by 120, so T2 becomes
            ' pi minus T2.
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                T2 = JP_Pi - T2
            End If

            'JP_DECE line1  
            V2 = T2 - JP_DECE * JP_GR
            ' The factor JP_GR is π/200, one grad in radians. X32 is the position of
            ' that date's curve along the hour line.
            X32 = R2 * Math.Tan(V2) + X30

            ' The branches are tested in order. A value beyond LimRDec is marked "x" even if it is
            ' also past the horizon. A negative value is marked "|". A value past LimiteHorizon on
            ' a line whose truncated bearing degrees (Tx1) are 270 or more, or 90 or less, is
            ' marked "o". Marked rows store 0 in A, and only an unmarked value is written with
            ' four decimals and kept in A.
            If X32 > LimRDec Then '06/06/2016
                ' Unlike the curves below, neither marker branch here sets PtocMax.
                lgHr(indice).Dec22 = "    x    "
                lgHr(indice).A = 0
            ElseIf X32 < 0 Then '06/06/2016
                lgHr(indice).Dec22 = "    |    "
                lgHr(indice).A = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(indice).Dec22 = "    o    "
                lgHr(indice).A = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(indice).Dec22 = "    o    "
                lgHr(indice).A = 0
            Else
                lgHr(indice).Dec22 = Format(X32, "#0.0000")
                lgHr(indice).A = CSng(X32)
            End If

            'JP_JAN_NOV line4 
            V2 = T2 - JP_JAN_NOV * JP_GR
            ' The next date curve goes into Jan21Nov and B. Here the "x" and "|" markers also set
            ' PtocMax to LimRDec.
            X32 = R2 * Math.Tan(V2) + X30
            If X32 > LimRDec Then '06/06/2016
                lgHr(indice).Jan21Nov = "    x    "
                lgHr(indice).B = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 < 0 Then '06/06/2016
                lgHr(indice).Jan21Nov = "    |    "
                lgHr(indice).B = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(indice).Jan21Nov = "    o    "
                lgHr(indice).B = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(indice).Jan21Nov = "    o    "
                lgHr(indice).B = 0
            Else
                lgHr(indice).Jan21Nov = Format(X32, "#0.0000")
                lgHr(indice).B = CSng(X32)
            End If

            'JP_FEV_OCT line3 
            V2 = T2 - JP_FEV_OCT * JP_GR
            ' Each curve differs only in the constant that is scaled by JP_GR and subtracted from
            ' T2. R2, X30, T2 and LimiteHorizon are shared by all seven curves.
            X32 = R2 * Math.Tan(V2) + X30
            If X32 > LimRDec Then '06/06/2016
                lgHr(indice).Fev21Oct = "    x    "
                lgHr(indice).C = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 < 0 Then '06/06/2016
                lgHr(indice).Fev21Oct = "    |    "
                lgHr(indice).C = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(indice).Fev21Oct = "    o    "
                lgHr(indice).C = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(indice).Fev21Oct = "    o    "
                lgHr(indice).C = 0
            Else
                lgHr(indice).Fev21Oct = Format(X32, "#0.0000")
                lgHr(indice).C = CSng(X32)
            End If

            'JP_MAR_SEP line2 
            V2 = T2 - JP_MAR_SEP * JP_GR
            X32 = R2 * Math.Tan(V2) + X30
            If X32 > LimRDec Then '06/06/2016
                lgHr(indice).Mar21Sep = "    x    "
                lgHr(indice).D = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 < 0 Then '06/06/2016
                lgHr(indice).Mar21Sep = "    |    "
                lgHr(indice).D = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(indice).Mar21Sep = "    o    "
                lgHr(indice).D = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(indice).Mar21Sep = "    o    "
                lgHr(indice).D = 0
            Else
                lgHr(indice).Mar21Sep = Format(X32, "#0.0000")
                lgHr(indice).D = CSng(X32)
            End If

            'JP_AVR_AOU line5 
            V2 = T2 - JP_AVR_AOU * JP_GR
            X32 = R2 * Math.Tan(V2) + X30
            If X32 > LimRDec Then '06/06/2016
                lgHr(indice).Avr21Aou = "    x    "
                lgHr(indice).E = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 < 0 Then '06/06/2016
                lgHr(indice).Avr21Aou = "    |    "
                lgHr(indice).E = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(indice).Avr21Aou = "    o    "
                lgHr(indice).E = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(indice).Avr21Aou = "    o    "
                lgHr(indice).E = 0
            Else
                lgHr(indice).Avr21Aou = Format(X32, "#0.0000")
                lgHr(indice).E = CSng(X32)
            End If

            'JP_MAI_JUIL line6 
            V2 = T2 - JP_MAI_JUIL * JP_GR
            X32 = R2 * Math.Tan(V2) + X30
            If X32 > LimRDec Then '06/06/2016
                lgHr(indice).Mai21Jui = "    x    "
                lgHr(indice).F = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 < 0 Then '06/06/2016
                lgHr(indice).Mai21Jui = "    |    "
                lgHr(indice).F = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(indice).Mai21Jui = "    o    "
                lgHr(indice).F = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(indice).Mai21Jui = "    o    "
                lgHr(indice).F = 0
            Else
                lgHr(indice).Mai21Jui = Format(X32, "#0.0000")
                lgHr(indice).F = CSng(X32)
            End If

            'JP_JUIN line7  6/5/2014
            V2 = T2 - JP_JUIN * JP_GR
            ' The seventh and last curve fills Juin21 and G, which completes the row.
            X32 = R2 * Math.Tan(V2) + X30
            If X32 > LimRDec Then '06/06/2016
                lgHr(indice).Juin21 = "    x    "
                lgHr(indice).G = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 < 0 Then '06/06/2016
                lgHr(indice).Juin21 = "    |    "
                lgHr(indice).G = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(indice).Juin21 = "    o    "
                lgHr(indice).G = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(indice).Juin21 = "    o    "
                lgHr(indice).G = 0
            Else
                lgHr(indice).Juin21 = Format(X32, "#0.0000")
                lgHr(indice).G = CSng(X32)
            End If

            ' indice moves on after every step, so after the loop it points just past the first
            ' range, which is where the separator row goes.
            indice = indice + 1
        Next indLong

        'CADRAN AVEC DEUX PLAGES HORAIRES
        ReDim Preserve lgHr(upLgHr + 1)
        ' Only the text columns of the separator are written. H, P and the numeric fields A to G
        ' are left as they are.
        lgHr(indice).Heure = "********"
        lgHr(indice).Ahor = "***************"
        lgHr(indice).TgAhor = "***************"
        lgHr(indice).APosDd = "*****************"
        lgHr(indice).APosition = "*****************"
        lgHr(indice).Rpt = "********"
        lgHr(indice).TouC = "*"
        lgHr(indice).Dec22 = "************"
        lgHr(indice).Jan21Nov = "*************"
        lgHr(indice).Fev21Oct = "*************"
        lgHr(indice).Mar21Sep = "*************"
        lgHr(indice).Avr21Aou = "*************"
        lgHr(indice).Mai21Jui = "*************"
        lgHr(indice).Juin21 = "***********"

        ' The second range gets the same one-step trim. If the trimmed ends come out reversed they
        ' are swapped, because a For loop with a positive Step would otherwise run zero times.
        ' Example: 30000 and 20000 give 30125 and 19875, which are swapped.
        longDépartP2 = CLng(LGminPlage2) + 125 'On prend le deuxième parallèle
        longArrivéeP2 = CLng(LGmaxPlage2) - 125 'On prend l'avant dernier parallèle
        If longArrivéeP2 < longDépartP2 Then
            tamponLong = longArrivéeP2
            longArrivéeP2 = longDépartP2
            longDépartP2 = tamponLong
        End If
        If flagGreenwich = False Then
            LGminPlage2 = longDépartP2
            LGmaxPlage2 = longArrivéeP2
        End If

        ' The shift follows the same rule as for the first range: whole 125 steps, subtracted for
        ' "Est" and added for "Ouest".
        If flagGreenwich = True Then
            If lblEstOuest.Text = "Est" Then
                LGminPlage2 = longDépartP2 - Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage2 = longArrivéeP2 - Int(lgCorrection * 100 / 125) * 125
            End If
            If lblEstOuest.Text = "Ouest" Then
                LGminPlage2 = longDépartP2 + Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage2 = longArrivéeP2 + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        'TEXTE DERNIÈRE HEURE PLAGE 2
        PondHeureTU = LGminPlage2 / 100
        PondHeure = Int((PondHeureTU - Int(PondHeureTU / 15) * 15) * 4) / 4 + Int(PondHeureTU / 15) * 15
        Tx1 = Int(PondHeure / 15)
        Tx2 = Int((PondHeure - Val(Tx1) * 15) * 4)
        PremH = Val(Tx1) * 60 + Val(Tx2)
        ' lblDernièreHeure and txtDernièreHeure are reused to caption and show the second range.
        ' PremH2 and DerH2 keep its bounds in minutes.
        lblDernièreHeure.Text = "2me plage hor:"
        c1 = " de " & Tx1 & "h." & Tx2 & "m."
        PondHeureTU = LGmaxPlage2 / 100
        PondHeure = Int((PondHeureTU - Int(PondHeureTU / 15) * 15) * 4) / 4 + Int(PondHeureTU / 15) * 15
        Tx1 = Int(PondHeure / 15)
        Tx2 = Int((PondHeure - Val(Tx1) * 15) * 4)
        DerH = Val(Tx1) * 60 + Val(Tx2)
        c1 = c1 & " à " & Tx1 & "h." & Tx2 & "m." ' 2 chiffres ---
        txtDernièreHeure.Text = c1
        PremH2 = PremH
        DerH2 = DerH
        '18/6/2014
        indice = indice + 1

        ' indice has already moved past the separator. The new bound adds one row for that move
        ' plus the second range's step count. Example: with the separator at 11 and five steps,
        ' rows 12 to 17 are filled within upLgHr 12+1+5 = 18.
        upLgHr = upLgHr + 1 + CInt((LGmaxPlage2 - LGminPlage2) / 125)
        ReDim Preserve lgHr(upLgHr) '' >>> ATT
        ' As in the first range, the loop walks the unshifted hour angle while the labels and H
        ' carry the shift.
        LGminPlage2 = longDépartP2
        LGmaxPlage2 = longArrivéeP2
        For indLong = LGminPlage2 To LGmaxPlage2 Step 125
            PondHeureTU = indLong / 100
            PondHeure = Int((PondHeureTU - Int(PondHeureTU / 15) * 15) * 4) / 4 + Int(PondHeureTU / 15) * 15
            lgHr(indice).H = CSng(PondHeure / 15)
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    tamponHeure = (indLong - Int(lgCorrection * 100 / 125) * 125) / 100
                    tamponHeure = Int((tamponHeure - Int(tamponHeure / 15) * 15) * 4) / 4 + Int(tamponHeure / 15) * 15
                End If
                If lblEstOuest.Text = "Ouest" Then
                    tamponHeure = (indLong + Int(lgCorrection * 100 / 125) * 125) / 100
                    tamponHeure = Int((tamponHeure - Int(tamponHeure / 15) * 15) * 4) / 4 + Int(tamponHeure / 15) * 15
                End If
                Tx1 = Int(tamponHeure / 15)
                Tx2 = Int((tamponHeure - Val(Tx1) * 15) * 4)
                If Int((tamponHeure - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(indice).Heure = Tx1 & "h"
                    lgHr(indice).flagHeure = True
                Else
                    lgHr(indice).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(indice).flagHeure = False
                End If
                'Attention lgHr(indice).H au bon endroit
                lgHr(indice).H = CSng(tamponHeure / 15)
            End If

            If flagGreenwich = False Then
                Tx1 = Int(PondHeure / 15)
                Tx2 = Int((PondHeure - Val(Tx1) * 15) * 4)
                If Int((PondHeure - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(indice).Heure = Tx1 & "h"
                    lgHr(indice).flagHeure = True
                Else
                    lgHr(indice).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(indice).flagHeure = False
                End If
            End If
            ' The cotangent of the hour angle is taken as in the first range, with the same
            ' EpsiGrw adjustment.
            CotAnHo = 1 / Math.Tan(PondHeure * JP_DDR)

            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    CotAnHo = 1 / Math.Tan(PondHeure * JP_DDR + EpsiGrw)
                End If
                If lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1 / Math.Tan(PondHeure * JP_DDR - EpsiGrw)
                End If
            End If

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * JP_RDD


            ' In this range a non-negative Atab gets origin 180 and a negative one gets 360.
            ' Example: Atab 20 gives bearing 200 and Atab -30 gives 330.
            If Atab >= 0 Then '20/03/2012
                Origine = 180
            End If
            If Atab < 0 Then
                Origine = 360
            End If
            Gisement = Origine + Atab

            If Gisement >= 0 And Gisement <= 90 Then
                If Atab < 45 Then
                    Report = TanAtab * Val(txtReport.Text)
                End If
                If Atab > 45 Then
                    Report = 1 / TanAtab * Val(txtReport.Text)
                End If
                lgHr(indice).Rpt = Format(Report, "#0.0000 ")
            End If

            If Gisement > 90 And Gisement <= 180 Then
                If (Atab <= 0 And Atab >= -45) Then
                    Report = -(TanAtab * Val(txtReport.Text))
                End If
                If Atab < -45 Then
                    Report = 1 / TanAtab * Val(txtReport.Text)
                End If
                lgHr(indice).Rpt = Format(Report, "#0.0000 ")
            End If

            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then
                    Report = -(TanAtab * Val(txtReport.Text))
                End If
                If (Atab > 45) Then
                    Report = -(1 / TanAtab * Val(txtReport.Text))
                End If
                lgHr(indice).Rpt = Format(Report, "#0.0000 ")
            End If

            ' Bearings past 270 come from negative Atab. Down to -45 the offset is the tangent
            ' times txtReport, which is negative; steeper lines use minus the cotangent, which is
            ' positive. Example: Atab -30 with txtReport 10 gives -5.7735.
            If Gisement > 270 Then   '02/03/2017
                If Atab >= -45 Then
                    Report = TanAtab * Val(txtReport.Text)
                End If
                If Atab < -45 Then
                    Report = -(1 / TanAtab * Val(txtReport.Text))
                End If
                lgHr(indice).Rpt = Format(Report, "#0.0000 ")
            End If

            'ai changé le 19/12/2007
            Tx1 = Int(System.Math.Abs(Atab)) : Me34 = Int((Math.Abs(Atab) - Val(Tx1)) * 60) : Tx2 = Format(Me34, "00")
            ' The absolute value of Atab is split into degrees, minutes and seconds by the same
            ' truncation as in the first range.
            Me34 = Int((((Math.Abs(Atab) - Val(Tx1)) * 60) - Val(Tx2)) * 60) : Tx3 = Format(Me34, "00")

            If Atab < 0 Then
                lgHr(indice).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                lgHr(indice).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If
            If Atab > 0 Then
                lgHr(indice).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If

            If System.Math.Abs(TanAtab) > 1 Then
                lgHr(indice).TgAhor = Format(1 / TanAtab, "#0.00000")
            End If
            If (Math.Abs(TanAtab) <= 1) Then
                lgHr(indice).TgAhor = Format(TanAtab, "#0.00000")
            End If

            lgHr(indice).P = CSng(Gisement * JP_DDR) 'déplacé  06/04/2011

            ' Tx1 again holds the bearing's whole degrees, which the horizon tests on the date
            ' curves below read.
            Tx1 = Int(System.Math.Abs(Gisement)) : Me34 = Int((Math.Abs(Gisement) - Val(Tx1)) * 60) : Tx2 = Format(Me34, "00")

            If flagOptDegSex = True Then
                If indLong = 180 * 100 And flagGreenwich = False Then
                    Tx1 = "180" : Tx2 = "00"
                End If
                lgHr(indice).APosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                Me34 = Gisement * (400 / 360)
                If indLong = 180 * 100 And flagGreenwich = False Then
                    Me34 = 200
                End If
                lgHr(indice).APosition = Format(Me34, "#.00")
            End If

            If Gisement >= 0 And Gisement <= 45 Then
                lgHr(indice).TouC = "H"
            End If
            If Gisement > 45 And Gisement <= 135 Then
                lgHr(indice).TouC = "V"
            End If
            If Gisement > 135 And Gisement <= 225 Then
                lgHr(indice).TouC = "H"
            End If
            If Gisement > 225 And Gisement <= 315 Then
                lgHr(indice).TouC = "V"
            End If
            If Gisement > 315 And Gisement <= 380 Then
                lgHr(indice).TouC = "H"
            End If

            ' Both steps run in order, and a negative Atab made positive by the first step also
            ' takes the second. This makes any nonzero Atab equal to the bearing: 20 becomes 200,
            ' and -30 becomes 150 and then 330.
            If Atab < 0 Then
                Atab = (90 + Atab) + 90
            End If
            If Atab > 0 Then
                Atab = Atab + 180
            End If
            ' LimiteHorizon is computed as in the first range, now from the remapped direction.
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

            W1 = AtSst - Atab * JP_DDR
            X29 = Sst * Math.Sin(W1)
            X30 = Sst * Math.Cos(W1)

            R2 = Math.Sqrt(Math.Pow(Math.Abs(X29), 2) + (Math.Pow(Sd, 2)))
            T2 = Math.Abs(Math.Atan(R2 / X30))

            'SI ON EST AU MATIN
            If Math.Abs(Gisement - RécupPosStyle) < 270 Then
                ' Here the supplement is taken only when the bearing and RécupPosStyle differ by
                ' at least 90 and less than 270 degrees. Example: bearing 330 with RécupPosStyle
                ' 20 differs by 310, so T2 is kept; with 200 it differs by 130, so T2 becomes pi
                ' minus T2.
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                    T2 = JP_Pi - T2
                End If
            End If

            'JP_DECE line1  
            V2 = T2 - JP_DECE * JP_GR
            X32 = R2 * Math.Tan(V2) + X30

            ' In this range the "|" marker of the first curve sets PtocMax, while the "x" marker
            ' does not.
            If X32 > LimRDec Then '06/06/2016
                lgHr(indice).Dec22 = "    x    "
                lgHr(indice).A = 0
            ElseIf X32 < 0 Then '06/06/2016
                lgHr(indice).Dec22 = "    |    "
                lgHr(indice).A = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(indice).Dec22 = "    o    "
                lgHr(indice).A = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(indice).Dec22 = "    o    "
                lgHr(indice).A = 0
            Else
                lgHr(indice).Dec22 = Format(X32, "#0.0000")
                lgHr(indice).A = CSng(X32)
            End If

            'JP_JAN_NOV line4 
            V2 = T2 - JP_JAN_NOV * JP_GR
            ' The date curves of the second range go through the same ordered tests and fields as
            ' in the first range.
            X32 = R2 * Math.Tan(V2) + X30
            If X32 > LimRDec Then '06/06/2016
                lgHr(indice).Jan21Nov = "    x    "
                lgHr(indice).B = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 < 0 Then '06/05/2016
                lgHr(indice).Jan21Nov = "    |    "
                lgHr(indice).B = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(indice).Jan21Nov = "    o    "
                lgHr(indice).B = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(indice).Jan21Nov = "    o    "
                lgHr(indice).B = 0
            Else
                lgHr(indice).Jan21Nov = Format(X32, "#0.0000")
                lgHr(indice).B = CSng(X32)
            End If

            'JP_FEV_OCT line3 
            V2 = T2 - JP_FEV_OCT * JP_GR
            X32 = R2 * Math.Tan(V2) + X30
            If X32 > LimRDec Then '06/06/2016
                lgHr(indice).Fev21Oct = "    x    "
                lgHr(indice).C = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 < 0 Then
                lgHr(indice).Fev21Oct = "    |    "
                lgHr(indice).C = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(indice).Fev21Oct = "    o    "
                lgHr(indice).C = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(indice).Fev21Oct = "    o    "
                lgHr(indice).C = 0
            Else
                lgHr(indice).Fev21Oct = Format(X32, "#0.0000")
                lgHr(indice).C = CSng(X32)
            End If

            'JP_MAR_SEP line2 
            V2 = T2 - JP_MAR_SEP * JP_GR
            X32 = R2 * Math.Tan(V2) + X30
            If X32 > LimRDec Then '06/06/2016
                lgHr(indice).Mar21Sep = "    x    "
                lgHr(indice).D = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 < 0 Then '06/06/2016
                lgHr(indice).Mar21Sep = "    |    "
                lgHr(indice).D = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(indice).Mar21Sep = "    o    "
                lgHr(indice).D = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(indice).Mar21Sep = "    o    "
                lgHr(indice).D = 0
            Else
                lgHr(indice).Mar21Sep = Format(X32, "#0.0000")
                lgHr(indice).D = CSng(X32)
            End If

            'JP_AVR_AOU line5 
            V2 = T2 - JP_AVR_AOU * JP_GR
            X32 = R2 * Math.Tan(V2) + X30
            If X32 > LimRDec Then '06/06/2016
                lgHr(indice).Avr21Aou = "    x    "
                lgHr(indice).E = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 < 0 Then '06/06/2016
                lgHr(indice).Avr21Aou = "    |    "
                lgHr(indice).E = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(indice).Avr21Aou = "    o    "
                lgHr(indice).E = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(indice).Avr21Aou = "    o    "
                lgHr(indice).E = 0
            Else
                lgHr(indice).Avr21Aou = Format(X32, "#0.0000")
                lgHr(indice).E = CSng(X32)
            End If

            'JP_MAI_JUIL line6 
            V2 = T2 - JP_MAI_JUIL * JP_GR
            X32 = R2 * Math.Tan(V2) + X30
            If X32 > LimRDec Then '06/06/2016
                lgHr(indice).Mai21Jui = "    x    "
                lgHr(indice).F = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 < 0 Then '06/06/2016
                lgHr(indice).Mai21Jui = "    |    "
                lgHr(indice).F = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(indice).Mai21Jui = "    o    "
                lgHr(indice).F = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(indice).Mai21Jui = "    o    "
                lgHr(indice).F = 0
            Else
                lgHr(indice).Mai21Jui = Format(X32, "#0.0000")
                lgHr(indice).F = CSng(X32)
            End If

            'JP_JUIN line7 
            V2 = T2 - JP_JUIN * JP_GR
            ' The last curve of the row is followed by the move to the next row.
            X32 = R2 * Math.Tan(V2) + X30
            If X32 > LimRDec Then '06/06/2016
                lgHr(indice).Juin21 = "    x    "
                lgHr(indice).G = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 < 0 Then '06/06/2016
                lgHr(indice).Juin21 = "    |    "
                lgHr(indice).G = 0
                lgHr(indice).PtocMax = LimRDec '06/06/2016
            ElseIf X32 > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(indice).Juin21 = "    o    "
                lgHr(indice).G = 0
            ElseIf X32 > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(indice).Juin21 = "    o    "
                lgHr(indice).G = 0
            Else
                lgHr(indice).Juin21 = Format(X32, "#0.0000")
                lgHr(indice).G = CSng(X32)
            End If

            ' After this loop, indice is one past the last row of the second range.
            indice = indice + 1
        Next indLong

        ' The three flags are raised before the filter and protractor routines run. The table
        ' button is turned lime and enabled only after both of those routines return.
        flagLigneDeclinaison = True
        flagDessin2Plages = True
        flagTBI2plages = True 'True pour ANNULER FORMAT TBI dans Chopin
        FiltreHeuresSolaires2PlagesNORD()
        xyRapporteur2Plages()
        cmdParamTable.BackColor = Color.Lime
        cmdParamTable.Enabled = True
    End Sub
End Class
