' Builds the hour-line table for the north-west face of a northern-hemisphere dial and fills the
' form-level `lgHr` array, one row per 5-minute step. LG values are hour angles in hundredths of a
' degree, with 18000 at 12h. It reads shared form fields (`LGmin`, `LGmax`, `flagGreenwich`,
' `lgCorrection`, the latitude and declination sines and cosines, the style fields, `LimRDec`) and
' the first- and last-hour text boxes. For each step it fills in the line's angle, position,
' labels and the distances to each date curve. It then calls `FiltreHeuresSolairesNORD` and then
' `xyRapporteur`, which use the finished table.
Option Explicit On
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Overwrites `LGmin` and `LGmax` with range bounds shortened by one step at each end, and
    ''' resets `lgHr`. Every row is rebuilt from the shared fields listed above, so those fields
    ''' must be set before the call.
    ''' </summary>
    Private Sub LignesHorairesHémiNORDfaceNORDOUEST()
        Dim Reste As Double
        Dim LG As Long
        Dim i As Integer
        Dim CHR, HR As Double
        Dim Heure As Double
        ' VB names are case-insensitive, so the lowercase `b`, `c`, `d`, `e`, `g` and `cd` below
        ' are these same variables. `E` is reused for both the 22 December curve and the 21 April
        ' curve.
        Dim D, B, C, E, F, G, CD As Double
        Dim Sa, Sb, S, Alfa As Double
        Dim Rc As Double

        ' This is set True again below for any step at or before noon (CHR ≤ 180) whose line angle
        ' is negative.
        FlagRapporteurExtraS = False
        lblAvertissement.Visible = True
        ' This first sizing is provisional: the array is sized again below once the range has been
        ' shortened.
        upLgHr = CInt((LGmax - LGmin) / 125)

        ReDim lgHr(upLgHr)

        Dim LGmin1, LGmax1 As Long

        ' Drops one 125 step (1.25°, 5 minutes) from each end of the range.
        LGmin1 = CLng(LGmin) + 125
        LGmax1 = CLng(LGmax) - 125


        If flagGreenwich = False Then
            LGmin = LGmin1
            LGmax = LGmax1
        End If

        If flagGreenwich = True Then
            If lblEstOuest.Text = "Est" Then
                ' Snaps the correction down to a multiple of 125. For example, `lgCorrection` =
                ' 2.3 gives Int(230/125) = 1, so the shift is 125. East moves the range earlier
                ' and West moves it later.
                LGmin = LGmin1 - Int((lgCorrection * 100) / (125)) * 125
                LGmax = LGmax1 - Int((lgCorrection * 100) / (125)) * 125
            End If
            If lblEstOuest.Text = "Ouest" Then
                LGmin = LGmin1 + Int((lgCorrection * 100) / (125)) * 125
                LGmax = LGmax1 + Int((lgCorrection * 100) / (125)) * 125
            End If
        End If

        ' FABRIQUE uniquement POUR La 1ère HEURE et la Dernière Heure au format DATE sans Virgule
        ' Ces 2 valeurs alimentent les 2 TEXTBOX txtPremièreHeure et txtDernièreHeure


        CHR = (LGmin) / 100 ' la réduction au méridien est négligeable

        ' Rounds down to a quarter degree, which is one minute of time. For example, CHR = 187.5
        ' gives 180 + Int(7.5*4)*0.25 = 187.5, so Tx1 = 12 and Tx2 = 30, shown as "12h.30m.".
        HR = Int((CHR - Int(CHR / 15) * 15) * 4) * 0.25 + Int(CHR / 15) * 15
        Tx1 = CStr(Int(HR / 15))
        Tx2 = CStr(Int((HR - Val(Tx1) * 15) * 4))

        ' Time in minutes since 0h, so 12h30 gives 750.
        PremH = Val(Tx1) * 60 + Val(Tx2)


        txtPremièreHeure.Text = Tx1 + "h." + Tx2 + "m."


        CHR = (LGmax) / 100 ' la réduction au méridien est négligeable

        HR = Int((CHR - Int(CHR / 15) * 15) * 4) * 0.25 + Int(CHR / 15) * 15
        Tx1 = CStr(Int(HR / 15))
        Tx2 = CStr(Int((HR - Val(Tx1) * 15) * 4))
        DerH = Val(Tx1) * 60 + Val(Tx2)


        txtDernièreHeure.Text = Tx1 + "h." + Tx2 + "m."

        ' The shift is applied to both ends, so this equals (LGmax1 − LGmin1)/125 + 2. That is
        ' more than the loop's row count, (LGmax1 − LGmin1)/125 + 1.
        upLgHr = CInt((LGmax - LGmin) / 125 + 2)

        ReDim lgHr(upLgHr)

        ' Puts the shifted bounds back to the unshifted trimmed ones. The geometry below always
        ' uses the true LG; only the labels use the shifted value.
        LGmin = LGmin1
        LGmax = LGmax1

        i = 0
        ' Steps of 125 hundredths of a degree, which is 5 minutes of time. `i` indexes the rows
        ' from 0.
        For LG = CLng(LGmin) To CLng(LGmax) Step 125

            CHR = (LG) / 100 ' la réduction au méridien est négligeable

            HR = Int((CHR - Int(CHR / 15) * 15) * 4) * 0.25 + Int(CHR / 15) * 15
            'Conversion en HEURES Angulaires
            lgHr(i).HrcRad = HR * JP_DDR
            lgHr(i).H = CSng(HR / 15)

            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    ' The label hour comes from the shifted LG, rounded to the minute in the same
                    ' way as HR.
                    Heure = (LG - Int((lgCorrection * 100) / (125)) * 125) / 100 ' la réduction au méridien est négligeable

                    Heure = Int((Heure - Int(Heure / 15) * 15) * 4) * 0.25 + Int(Heure / 15) * 15
                End If
                If lblEstOuest.Text = "Ouest" Then
                    Heure = (LG + Int((lgCorrection * 100) / (125)) * 125) / 100 ' la réduction au méridien est négligeable

                    Heure = Int((Heure - Int(Heure / 15) * 15) * 4) * 0.25 + Int(Heure / 15) * 15
                End If

                Tx1 = CStr(Int(Heure / 15))
                Tx2 = CStr(Int((Heure - Val(Tx1) * 15) * 4))

                ' A whole hour gets a plain "Nh" label with `flagHeure` set. Otherwise the label
                ' carries the minutes, as in "12h30m".
                If Int((Heure - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(i).Heure = Tx1 + "h"
                    lgHr(i).flagHeure = True
                Else
                    lgHr(i).Heure = Tx1 + "h" + Tx2 + "m"
                    lgHr(i).flagHeure = False
                End If

                lgHr(i).H = CSng(Heure / 15)
            End If

            If flagGreenwich = False Then
                Tx1 = CStr(Int(HR / 15))
                Tx2 = CStr(Int((HR - Val(Tx1) * 15) * 4))

                If Int((HR - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(i).Heure = Tx1 + "h"
                    lgHr(i).flagHeure = True
                Else
                    lgHr(i).Heure = Tx1 + "h" + Tx2 + "m"
                    lgHr(i).flagHeure = False
                End If
            End If


            ' The cotangent of the hour angle. In Greenwich mode it uses the angle shifted by
            ' `EpsiGrw`, added for East and subtracted for West. At HR = 180 the tangent is almost
            ' zero, so the cotangent is huge and TanAtab tends to zero.
            CotAnHo = 1 / (Math.Tan(HR * JP_DDR))

            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    CotAnHo = 1 / (Math.Tan(HR * JP_DDR + EpsiGrw))
                End If

                If lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1 / (Math.Tan(HR * JP_DDR - EpsiGrw))
                End If

            End If

            ' Tangent of the hour line's angle, built from the latitude and declination terms.
            ' Atan limits Atab to the range −90..90.
            TanAtab = (CosLat) / (CosDec * CotAnHo + SinDec * SinLat)

            Atab = (Math.Atan(TanAtab)) * JP_RDD

            ' At exactly noon, Atab comes out at about zero. The small nudge makes it strictly
            ' positive, so the sign tests below handle the noon line as positive.
            If CHR = 180 Then
                Atab = Atab + 0.0003
                Origine = 180
                FlagRapporteurExtraS = True
            End If

            ' Chooses the base angle. For example, CHR = 165 with Atab = −30 gives Gisement 150,
            ' CHR = 195 with Atab = −30 gives 330, and Atab = 20 gives 200.
            If CHR < 180 And Atab < 0 Then
                Origine = 180
                FlagRapporteurExtraS = True
            End If

            If CHR > 180 And Atab < 0 Then
                Origine = 360
            End If

            If Atab >= 0 Then Origine = 180


            Gisement = Origine + Atab

            '------------------------REPORT-------------------------------------------------
            If Gisement >= 0 And Gisement <= 90 Then
                ' Offset is tan or cot of the angle, whichever is at most 1 in size, times
                ' `txtReport`. Its sign is set by the quadrant of Gisement.
                If Atab < 45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab > 45 Then Report = 1 / (TanAtab) * Val(txtReport.Text)
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If

            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab) * Val(txtReport.Text)
                If Atab < -45 Then Report = 1 / (TanAtab) * Val(txtReport.Text)
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If

            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then Report = -(TanAtab * Val(txtReport.Text))
                If Atab > 45 Then Report = -(1 / (TanAtab) * Val(txtReport.Text))
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If


            If Gisement > 270 And Gisement <= 380 Then
                If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab < -45 Then Report = -(1 / (TanAtab) * Val(txtReport.Text))
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If


            ' Degrees, minutes and seconds of |Atab|. For example, −30.5125 gives 30, then
            ' Int(30.75) = 30, then Int(0.75*60) = 45, which prints "-30°30'45''".
            Tx1 = CStr(Int(Math.Abs(Atab)))
            Reste = Int(((Math.Abs(Atab) - Val(Tx1)) * 60))
            Tx2 = Format(Reste, "00")
            Reste = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(Reste, "00")

            If Atab < 0 Then 'SOUS HORIZON
                lgHr(i).Ahor = "-" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If

            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                lgHr(i).Ahor = Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If

            If Atab > 0 Then 'AU DESSUS DE l'HORIZON
                lgHr(i).Ahor = "+" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If

            ' Stores whichever of tan or 1/tan is at most 1 in magnitude.
            If (Math.Abs(TanAtab)) > 1 Then
                lgHr(i).TgAhor = Format(1 / TanAtab, "#0.00000")
            End If

            If (Math.Abs(TanAtab)) <= 1 Then
                lgHr(i).TgAhor = Format(TanAtab, "#0.00000")
            End If

            lgHr(i).P = CSng(Gisement * JP_DDR)

            ' From here on, Tx1 holds the whole degrees of Gisement, and the date-curve tests
            ' further down read it.
            Tx1 = CStr(Int(Math.Abs(Gisement)))
            Reste = Int(((Math.Abs(Gisement) - Val(Tx1)) * 60))
            Tx2 = Format(Reste, "00")


            If flagOptDegSex = True Then ' Texte: Option radiobutton1.checked = true


                ' The noon line is shown as exactly 180°00', which hides the nudge added above.
                If LG = 18000 And flagGreenwich = False Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If

                lgHr(i).APosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then ' option radibutton2.checked = true

                ' Converts to grads (×200/180). For example, 330° gives 366.67 and noon is forced
                ' to 200.
                Reste = Gisement * (200 / 180)

                If LG = 18000 And flagGreenwich = False Then Reste = 200

                lgHr(i).APosition = Format(Reste, "#.00")
            End If

            ' "H" marks lines within 45° of 0, 180 or 360, and "V" marks lines within 45° of 90 or
            ' 270.
            If Gisement >= 0 And Gisement <= 45 Then
                lgHr(i).TouC = "H"
            End If

            If Gisement > 45 And Gisement <= 135 Then
                lgHr(i).TouC = "V"
            End If

            If Gisement > 135 And Gisement <= 225 Then
                lgHr(i).TouC = "H"
            End If

            If Gisement > 225 And Gisement <= 315 Then
                lgHr(i).TouC = "V"
            End If

            If Gisement > 315 And Gisement <= 380 Then
                lgHr(i).TouC = "H"
            End If

            ' Remaps the angle used for the horizon and style geometry. For example, Atab = 20
            ' becomes −160, and then 20 again if CHR ≤ 180. Atab = −30 stays −30 after noon and
            ' becomes 150 before it. At noon it ends near 180.
            If (Atab > 0) Then
                Atab = -(90 + (90 - Atab))
            End If

            If CHR <= 180 And Atab < 0 Then Atab = Atab + 180
            If CHR = 180 Then Atab = Atab + 180

            '111111=================BOUTEUR HORIZON========================================

            LimiteHorizon = Math.Abs(DeltaHorizon / (Math.Cos(Atab * JP_DDR)))

            ' `LimiteHorizon` just above is DeltaHorizon divided by the cosine of the remapped
            ' angle, so it grows without bound as that cosine nears zero. `Alfa` is the angle
            ' between the style direction `AtSst` and this line.
            Alfa = AtSst - (Atab * JP_DDR)
            S = Sst * (Math.Sin(Alfa))
            Sb = Sst * (Math.Cos(Alfa))
            ' `Sb` is the style component of length `Sst` along the line. `Sa` combines the other
            ' component with `Sd` by Pythagoras.
            Sa = Math.Sqrt(S ^ 2 + Sd ^ 2)

            CD = Math.Abs(Math.Atan(Sa / Sb))

            ' If the line points 90° or more away from `RécupPosStyle`, the angle is taken as its
            ' supplement, so it becomes obtuse.
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                cd = JP_Pi - cd
            End If

            '===========DECL22DEC==e==========================================================
            e = cd - JP_DECE * JP_GR
            ' Distance along the hour line where this date curve crosses it. `Sb` is the base
            ' offset, and `Sa`·tan adds the part that depends on the date.
            Rc = (Sa * Math.Tan(e)) + Sb
            ' "x" means beyond `LimRDec`, "|" means negative, and "o" means past the horizon
            ' limit. In each of these cases the stored numeric value is 0.
            If Rc > LimRDec Then
                lgHr(i).Dec22 = "    x    "
                lgHr(i).A = 0
            Else

                If Rc < 0 Then
                    lgHr(i).Dec22 = "    |    "
                    lgHr(i).A = 0
                Else

                    ' The horizon cut-off only applies when the line's position, in whole degrees
                    ' taken from Tx1, is at least 270 or at most 90.
                    If Rc > LimiteHorizon And CInt(Tx1) >= 270 Then
                        lgHr(i).Dec22 = "    o    "
                        lgHr(i).A = 0
                    Else

                        If Rc > LimiteHorizon And CInt(Tx1) <= 90 Then
                            lgHr(i).Dec22 = "    o    "
                            lgHr(i).A = 0
                        Else
                            lgHr(i).Dec22 = Format(Rc, "#0.0000")
                            lgHr(i).A = CSng(Rc)
                        End If
                    End If

                End If
            End If

            '===========DECL21JANVNOV==b=========================================================
            b = cd - JP_JAN_NOV * JP_GR
            ' Same classification as the 22 December curve. The "x" and "|" cases here, and on the
            ' later curves, also set `PtocMax` to `LimRDec`.
            Rc = (Sa * Math.Tan(b)) + Sb
            If Rc > LimRDec Then
                lgHr(i).Jan21Nov = "    x    "
                lgHr(i).B = 0
                lgHr(i).PtocMax = LimRDec
            Else

                If Rc < 0 Then
                    lgHr(i).Jan21Nov = "    |    "
                    lgHr(i).B = 0
                    lgHr(i).PtocMax = LimRDec
                Else

                    If Rc > LimiteHorizon And CInt(Tx1) >= 270 Then
                        lgHr(i).Jan21Nov = "    o    "
                        lgHr(i).B = 0
                    Else

                        If Rc > LimiteHorizon And CInt(Tx1) <= 90 Then
                            lgHr(i).Jan21Nov = "    o    "
                            lgHr(i).B = 0
                           Else
                            lgHr(i).Jan21Nov = Format(Rc, "#0.0000")
                            lgHr(i).B = CSng(Rc)
                        End If
                    End If
                End If
            End If

            '===========DECL21FEVROC==c=========================================================
            c = cd - JP_FEV_OCT * JP_GR
            Rc = (Sa * Math.Tan(c)) + Sb
            If Rc > LimRDec Then
                lgHr(i).Fev21Oct = "    x    "
                lgHr(i).C = 0
                lgHr(i).PtocMax = LimRDec
            Else

                If Rc < 0 Then
                    lgHr(i).Fev21Oct = "    |    "
                    lgHr(i).C = 0
                    lgHr(i).PtocMax = LimRDec
                Else

                    If Rc > LimiteHorizon And CInt(Tx1) >= 270 Then
                        lgHr(i).Fev21Oct = "    o    "
                        lgHr(i).C = 0
                    Else

                        If Rc > LimiteHorizon And CInt(Tx1) <= 90 Then
                            lgHr(i).Fev21Oct = "    o    "
                            lgHr(i).C = 0
                        Else
                            lgHr(i).Fev21Oct = Format(Rc, "#0.0000")
                            lgHr(i).C = CSng(Rc)
                        End If
                    End If

                End If

            End If

            '===========DECL21MAR==d=========================================================
            d = cd - JP_MAR_SEP * JP_GR
            Rc = (Sa * Math.Tan(d)) + Sb
            If Rc > LimRDec Then
                lgHr(i).Mar21Sep = "    x    "
                lgHr(i).D = 0
                lgHr(i).PtocMax = LimRDec
            Else

                If Rc < 0 Then
                    lgHr(i).Mar21Sep = "    |    "
                    lgHr(i).D = 0
                    lgHr(i).PtocMax = LimRDec
                Else

                    If Rc > LimiteHorizon And CInt(Tx1) >= 270 Then
                        lgHr(i).Mar21Sep = "    o    "
                        lgHr(i).D = 0
                    Else

                        If Rc > LimiteHorizon And CInt(Tx1) <= 90 Then
                            lgHr(i).Mar21Sep = "    o    "
                            lgHr(i).D = 0
                           Else
                            lgHr(i).Mar21Sep = Format(Rc, "#0.0000")
                            lgHr(i).D = CSng(Rc)
                        End If
                    End If

                End If
            End If

            '===========DECL21AVR==e=========================================================
            e = cd - JP_AVR_AOU * JP_GR
            Rc = (Sa * Math.Tan(e)) + Sb
            If Rc > LimRDec Then
                lgHr(i).Avr21Aou = "    x    "
                lgHr(i).E = 0
                lgHr(i).PtocMax = LimRDec
            Else

                If Rc < 0 Then
                    lgHr(i).Avr21Aou = "    |    "
                    lgHr(i).E = 0
                    lgHr(i).PtocMax = LimRDec
                Else

                    If Rc > LimiteHorizon And CInt(Tx1) >= 270 Then
                        lgHr(i).Avr21Aou = "    o    "
                        lgHr(i).E = 0
                    Else

                        If Rc > LimiteHorizon And CInt(Tx1) <= 90 Then
                            lgHr(i).Avr21Aou = "    o    "
                            lgHr(i).E = 0
                           Else
                            lgHr(i).Avr21Aou = Format(Rc, "#0.0000")
                            lgHr(i).E = CSng(Rc)
                        End If
                    End If

                End If

            End If

            '===========DECL21MAI==F=========================================================
            F = cd - JP_MAI_JUIL * JP_GR
            Rc = (Sa * Math.Tan(F)) + Sb
            If Rc > LimRDec Then
                lgHr(i).Mai21Jui = "    x    "
                lgHr(i).F = 0
                lgHr(i).PtocMax = LimRDec
            Else

                If Rc < 0 Then
                    lgHr(i).Mai21Jui = "    |    "
                    lgHr(i).F = 0
                    lgHr(i).PtocMax = LimRDec
                Else

                    If Rc > LimiteHorizon And CInt(Tx1) >= 270 Then
                        lgHr(i).Mai21Jui = "    o    "
                        lgHr(i).F = 0
                    Else

                        If Rc > LimiteHorizon And CInt(Tx1) <= 90 Then
                            lgHr(i).Mai21Jui = "    o    "
                            lgHr(i).F = 0
                           Else
                            lgHr(i).Mai21Jui = Format(Rc, "#0.0000")
                            lgHr(i).F = CSng(Rc)
                        End If
                    End If

                End If

            End If

            '===========DECL21JUIN==g=========================================================
            g = cd - JP_JUIN * JP_GR
            Rc = (Sa * Math.Tan(g)) + Sb
            If Rc > LimRDec Then
                lgHr(i).Juin21 = "    x    "
                lgHr(i).G = 0
                lgHr(i).PtocMax = LimRDec
            Else

                If Rc < 0 Then
                    lgHr(i).Juin21 = "    |    "
                    lgHr(i).G = 0
                    lgHr(i).PtocMax = LimRDec
                Else

                    If Rc > LimiteHorizon And CInt(Tx1) >= 270 Then
                        lgHr(i).Juin21 = "    o    "
                        lgHr(i).G = 0
                    Else

                        If Rc > LimiteHorizon And CInt(Tx1) <= 90 Then
                            lgHr(i).Juin21 = "    o    "
                            lgHr(i).G = 0
                           Else
                            lgHr(i).Juin21 = Format(Rc, "#0.0000")
                            lgHr(i).G = CSng(Rc)
                        End If
                    End If

                End If

            End If

            ' `i` ends as the number of rows filled. The array's spare elements keep their default
            ' values.
            i = i + 1
        Next

        ' Signals elsewhere on the form that the table now holds the date-curve columns.
        flagLigneDeclinaison = True

        ' The filter runs on the completed table before `xyRapporteur` uses it.
        FiltreHeuresSolairesNORD()
        xyRapporteur()

        ' The table button is enabled and coloured lime only when `flag1plage` is set.
        If flag1plage = True Then
            cmdParamTable.BackColor = Color.Lime
            cmdParamTable.Enabled = True
        End If
    End Sub


End Class
