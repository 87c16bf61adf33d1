Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.IO.StringReader
Imports System.Single

Imports RenbeFen.Module1Maths
Imports RenbeFen.Module1
Imports RenbeFen.Module1IntersectionsdescadransEntreEux
Imports RenbeFen.Module2
Imports RenbeFen.stdole


Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form


    Private Sub LignesHorairesHémiNORDfaceNORDOUEST2Plages()
        Dim varIndice As Long
        Dim IndTabLgHr As Integer
        Dim DegréCalcul, DegréTableHor, ConversMinutesRatio, Temp, I, H, J, pointsclcl, lph, RDEC, rslt As Double

        Dim LGminPartielle, LGmaxPartielle, LGtempo1, LGtempo2, LGtempo3 As Long
        Dim messageutilisateur As String

        Dim LaTangente As Double

        ' Math.Tan takes radians, so RécupLat is used here as radians.
        LaTangente = RécupLat 'sauvegarde de la latitude instantanée du lieu
        Dim TangLP = Math.Tan(LaTangente) 'sauvegarde tangente latitude instantanée du lieu

        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""

        messageutilisateur = "Cadran avec plage horaire du matin et plage horaire du soir." & vbCrLf
        messageutilisateur += "Ces deux plages sont séparées par une ligne ******** dans la grille."
        ' MsgBox is modal, so the computation below starts only after the user closes it.
        MsgBox(messageutilisateur, vbInformation, "                                 CADRAN AVEC 2 PLAGES HORAIRES.")
        lblAvertissement.Visible = True

        upLgHr = CInt((LGmaxPlage1 - LGminPlage1) / 125)
        ReDim lgHr(upLgHr)
        'PREMIERE PLAGE DE LONGITUDES-----------------------
        LGminPartielle = CLng(LGminPlage1) + 125
        LGmaxPartielle = CLng(LGmaxPlage1) - 125
        ' Each end is trimmed by 125, and the bounds are swapped back if the trim crossed them.
        ' Example: min 1000 and max 1100 give 1125 and 975, swapped to 975 to 1125.
        If LGmaxPartielle < LGminPartielle Then
            LGtempo3 = LGmaxPartielle
            LGmaxPartielle = LGminPartielle
            LGminPartielle = LGtempo3
        End If
        '
        ' correction des plages horaires selon le méridien de référence
        If flagGreenwich = False Then
            LGminPlage1 = LGminPartielle
            LGmaxPlage1 = LGmaxPartielle
        End If

        If flagGreenwich = True Then
            If lblEstOuest.Text = "Est" Then
                ' The shift is rounded down to whole steps of 125 (1.25°, five minutes of time) so
                ' the bounds stay on the loop's grid. Example: lgCorrection 2.6 gives Int(2.08) =
                ' 2, a shift of 250 (2.5°). The leftover fraction is not applied to these bounds.
                LGminPlage1 = LGminPartielle - Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage1 = LGmaxPartielle - Int(lgCorrection * 100 / 125) * 125
            End If
            If lblEstOuest.Text = "Ouest" Then
                LGminPlage1 = LGminPartielle + Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage1 = LGmaxPartielle + Int(lgCorrection * 100 / 125) * 125
            End If
        End If
        '
        'enregistre les planches horaires de la première plage
        DegréCalcul = LGminPlage1 / 100
        ' Snaps the degree value down to whole minutes of time (0.25°) and derives hours and
        ' minutes. Example: 152.6° gives 10 × 15 = 150, then remainder 2.6 × 4 = 10.4, so 10
        ' minutes and 152.5°. This shows " de 10h.10m." with PremH = 610 minutes.
        DegréTableHor = Int((DegréCalcul - Int(DegréCalcul / 15) * 15) * 4) * (15 / 60) + Int(DegréCalcul / 15) * 15
        Tx1 = Int(DegréTableHor / 15)
        Tx2 = Int((DegréTableHor - Val(Tx1) * 15) * 4)
        PremH = Val(Tx1) * 60 + Val(Tx2)
        lblPremièreHeure.Text = "1ère plage hor:"
        messageutilisateur = " de " & Tx1 & "h." & Tx2 & "m."
        '
        DegréCalcul = LGmaxPlage1 / 100
        DegréTableHor = Int((DegréCalcul - Int(DegréCalcul / 15) * 15) * 4) * (15 / 60) + Int(DegréCalcul / 15) * 15
        Tx1 = Int(DegréTableHor / 15)
        Tx2 = Int((DegréTableHor - Val(Tx1) * 15) * 4)
        DerH = Val(Tx1) * 60 + Val(Tx2)
        messageutilisateur = messageutilisateur & " à " & Tx1 & "h." & Tx2 & "m."
        txtPremièreHeure.Text = messageutilisateur

        PremH1 = PremH
        DerH1 = DerH

        ' The loop fills rows 0 to k, where k = (max - min)/125, and the separator row goes at
        ' k+1, so k+2 leaves room for both. The Greenwich shift moves both bounds by the same
        ' amount, so the difference equals that of the local range the loop walks. Example: a span
        ' of 1500 gives k = 12, rows 0 to 12, separator at 13, upLgHr = 14.
        upLgHr = CInt((LGmaxPlage1 - LGminPlage1) / 125 + 2)

        ReDim lgHr(upLgHr)

        ' The Greenwich-shifted bounds served only the displayed hours and PremH1/DerH1. The loop
        ' runs on the local trimmed bounds, so they must be put back before it. Afterwards the
        ' module fields hold the trimmed range, not the values read on entry, so a later call
        ' trims another 125 from each end.
        LGminPlage1 = LGminPartielle
        LGmaxPlage1 = LGmaxPartielle

        IndTabLgHr = 0

        ' One hour line every 125 hundredths of a degree, that is 1.25° or five minutes of time. A
        ' span of 2500 gives 21 lines.
        For varIndice = LGminPlage1 To LGmaxPlage1 Step 125

            DegréCalcul = varIndice / 100
            DegréTableHor = Int((DegréCalcul - Int(DegréCalcul / 15) * 15) * 4) * (15 / 60) + Int(DegréCalcul / 15) * 15
            ' Decimal hour: 152.5° / 15 = 10.1667. The Greenwich branch replaces it when
            ' flagGreenwich is set.
            lgHr(IndTabLgHr).H = (DegréTableHor) / 15

            'faire le calcul de l'angle horaire avec les degrés complet xxx°xx' du LP, le tableau heures solaires
            'de la cote en nombre rationnel angle horaire xx°,xx' en degrés
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    ConversMinutesRatio = (varIndice - Int(lgCorrection * 100 / 125) * 125) / 100 'dégré méridien greenwich

                    ConversMinutesRatio = (Int((ConversMinutesRatio - Int(ConversMinutesRatio / 15) * 15) * 4) * (15 / 60)) +
                        Int(ConversMinutesRatio / 15) * 15 'convers 'cote en apports' rationnel 18°30'

                End If
                If lblEstOuest.Text = "Ouest" Then
                    ConversMinutesRatio = (varIndice + Int(lgCorrection * 100 / 125) * 125) / 100 'dégré méridien greenwich


                    ConversMinutesRatio = (Int((ConversMinutesRatio - Int(ConversMinutesRatio / 15) * 15) * 4) * (15 / 60)) +
                        Int(ConversMinutesRatio / 15) * 15 'convers 'cote en apports' rationnel 18°30'

                End If

                Tx1 = Int(ConversMinutesRatio / 15)
                Tx2 = Int((ConversMinutesRatio - Val(Tx1) * 15) * 4)
                ' flagHeure marks lines on a whole hour: 150° gives "10h", while 152.5° gives
                ' "10h10m".
                If Int((ConversMinutesRatio - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(IndTabLgHr).Heure = Tx1 & "h"
                    lgHr(IndTabLgHr).flagHeure = True 'les heures ronde au radian a marquer grandes sur la feuille
                Else
                    lgHr(IndTabLgHr).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(IndTabLgHr).flagHeure = False 'les heures ronde au radian a marquer grandes sur la feuille
                End If
                lgHr(IndTabLgHr).H = (ConversMinutesRatio) / 15
            End If

            If flagGreenwich = False Then
                'enregistre la heures du tableau dans l'event lphgr [ ,0 ] multi dim
                Tx1 = Int(DegréTableHor / 15)
                Tx2 = Int((DegréTableHor - Val(Tx1) * 15) * 4)
                If Int((DegréTableHor - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(IndTabLgHr).Heure = Tx1 & "h"
                    lgHr(IndTabLgHr).flagHeure = True 'les heures ronde au radian a marquer grandes sur la feuille
                Else
                    lgHr(IndTabLgHr).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(IndTabLgHr).flagHeure = False 'les heures ronde au radian a marquer grandes sur la feuille
                End If
            End If

            ' At exactly 0° Math.Tan returns 0 and the Double division gives Infinity, not an
            ' exception, so TanAtab and Atab become 0. At 180° the truncated π makes the tangent
            ' tiny but not zero, so the cotangent is very large and finite.
            CotAnHo = 1 / Math.Tan(DegréTableHor * (JP_Pi / 180))

            'addition de l'epsilon greenwich aux cotes horaires
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    CotAnHo = 1 / Math.Tan(DegréTableHor * (JP_Pi / 180) + EpsiGrw) 'cote ajoutée epsilon greenwich
                End If
                If lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1 / Math.Tan(DegréTableHor * (JP_Pi / 180) - EpsiGrw) 'cote soustraite epsilon greenwich
                End If
            End If
            '
            'Angle horaire (en degrés) du tabar inclin mural nord selon FUCHS/KOENIG T3 p24
            '                   correction cosLat / (cosDec * CotAnHo + sinDec * SinLat)
            'calcul et affichage de l'Angle horaire à partir du sud(toujours négatif)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            Atab = Atan(TanAtab) * (180 / JP_Pi)

            ' For DegréCalcul of 180 or more, or for Atab exactly 0, neither test matches, and
            ' Origine keeps its value from the previous hour line.
            If DegréCalcul < 180 And Atab > 0 Then Origine = 0
            If DegréCalcul < 180 And Atab < 0 Then Origine = 180

            ' Example: Atab -30 with Origine 180 gives 150; Atab 25 with Origine 0 gives 25.
            Gisement = Origine + Atab
            '
            'METTRE L'HEURE DU RAPPORTEUR DANS L'ARRAY TABLEAU PLANCHE HORAIRE.xls
            'calcul et charge la valeur de l'angle horaire en nombre decimal dans l'array tableau planche horaire.xls
            'Enregistre dans Le Module Tableau Horaire.xls la valeur de l'horaire en décimal dans l'array
            '
            If Gisement >= 0 And Gisement <= 90 Then
                ' Report uses the tangent below 45° and the cotangent above, so its size never
                ' exceeds txtReport. This is the same split that sets TouC. Example: txtReport 10
                ' and Atab 30° give 5.7735; Atab 60° gives 10 / 1.7321 = 5.7735.
                If Atab < 45 Then
                    Report = TanAtab * Val(txtReport.Text)
                End If
                If Atab > 45 Then
                    Report = (1 / TanAtab) * Val(txtReport.Text)
                End If
                lgHr(IndTabLgHr).Rpt = Format((Report), "#0.0000 ")
            End If
            '
            ' metre l'angle horaire ddtq angle horaire gisement 90 - 180°
            If Gisement > 90 And Gisement <= 180 Then
                ' Example: Atab -30 and txtReport 10 give tan = -0.5774, times -1, so 5.7735. Atab
                ' -60 keeps the negative cotangent and gives -5.7735.
                If Atab <= 0 And Atab >= -45 Then
                    Report = TanAtab * Val(txtReport.Text) * (-1)
                End If
                If Atab < -45 Then
                    Report = (1 / TanAtab) * Val(txtReport.Text)
                End If
                lgHr(IndTabLgHr).Rpt = Format((Report), "#0.0000 ")
            End If
            '
            ' metre l'angle horaire ddtq angle horaire gisement 180 - 270°
            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then
                    Report = (TanAtab * Val(txtReport.Text)) * (-1)
                End If
                If Atab > 45 Then
                    Report = ((1 / TanAtab) * Val(txtReport.Text)) * (-1)
                End If
                lgHr(IndTabLgHr).Rpt = Format((Report), "#0.0000 ")
            End If
            '
            ' metre l'angle horaire ddtq angle horaire gisement 270 - 380°
            If Gisement > 270 And Gisement <= 380 Then
                If Atab <= 0 And Atab >= -45 Then
                    Report = TanAtab * Val(txtReport.Text)
                End If
                If Atab < -45 Then
                    Report = ((1 / TanAtab) * Val(txtReport.Text)) * (-1)
                End If
                lgHr(IndTabLgHr).Rpt = Format((Report), "#0.0000 ")
            End If
            '
            'MESURANT L'HORAIRE EN DEGRÉS ET MINUTES.
            'calcul l'Angle horaire devant une éventuelle interpolation possible (proratisation) de la cote 'angle horaire'
            'situ la valeur entiere  degrés et minutes dans lgHr(IndTabLgHr,1) de cet angle horaire
            Tx1 = Int(Abs(Atab))
            rslt = Int((Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format((rslt), "00")
            rslt = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format((rslt), "00")
            If Atab < 0 Then lgHr(IndTabLgHr).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            ' An angle shown as zero overrides the minus set just before, so it shows unsigned.
            ' The "+" line still runs after this one. Exactly 0 shows 0°00'00''.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then lgHr(IndTabLgHr).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then lgHr(IndTabLgHr).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            '
            If Abs(TanAtab) > 1 Then
                lgHr(IndTabLgHr).TgAhor = Format((1 / TanAtab), "#0.00000")
            End If
            If Abs(TanAtab) <= 1 Then
                lgHr(IndTabLgHr).TgAhor = Format(TanAtab, "#0.00000")
            End If

            'enregistre le nombre ré's de la position angu et les composantes degrés et minutes dans LPHGR array
            lgHr(IndTabLgHr).P = Gisement * (JP_Pi / 180)   'subject to rounding
            Tx1 = Int(Abs(Gisement))
            rslt = Int((Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format((rslt), "00")

            If flagOptDegSex = True Then
                ' At varIndice 18000 on the local meridian the label is pinned to 180°00', or to
                ' 200 gr, whatever the computed Gisement.
                If varIndice = 18000 And flagGreenwich = False Then
                    Tx1 = 180
                    Tx2 = "00"
                End If
                lgHr(IndTabLgHr).APosition = Tx1 & "°" & Tx2 & "'"
            Else
                If flagOptDegSex = False Then
                    ' Grads: 135° × 10/9 gives 150.00. The format "#.00" drops a leading zero, so
                    ' 0.5 prints as ".50".
                    rslt = Gisement * (10 / 9)
                    If varIndice = 18000 And flagGreenwich = False Then
                        rslt = 200.0#
                    End If
                    lgHr(IndTabLgHr).APosition = Format((rslt), "#.00")
                End If
            End If

            '
            'POUR LESS PETITS TABAR V=TOUCHANT VERTICAL PLAN
            'assigynr le charactere < H > si l'angle horaire Atab 0 = a 45° '  le charactere < V > de 45 a 135°
            'le charactere "H" de 135 a 215°, de 225 a 315° "V"
            'à 315° et + le charactere est "H"

            If Gisement >= 0 And Gisement <= 45 Then
                lgHr(IndTabLgHr).TouC = "H"
            End If
            If Gisement > 45 And Gisement <= 135 Then
                lgHr(IndTabLgHr).TouC = "V"
            End If
            If Gisement > 135 And Gisement <= 225 Then
                lgHr(IndTabLgHr).TouC = "H"
            End If
            If Gisement > 225 And Gisement <= 315 Then
                lgHr(IndTabLgHr).TouC = "V"
            End If
            If Gisement > 315 And Gisement <= 380 Then
                lgHr(IndTabLgHr).TouC = "H"
            End If

            'calcul et instruction ddtq le nombre r d'une horaire par rapport au nord
            '
            ' metre l'angle horaire ddtq angle horaire gisement 90 - 180°
            If Atab > 0 Then Atab = -(90 + (90 - Atab))
            If DegréCalcul <= 180 And Atab < 0 Then Atab = Atab + 180
            '
            'calcul et instruction ddtq traces lignes déclinaisons pour cadran masquée par l'horizon
            '
            LimiteHorizon = Abs(DeltaHorizon / Math.Cos(Atab * (JP_Pi / 180)))

            Temp = AtSst - Atab * (JP_Pi / 180)
            I = Sst * Math.Sin(Temp)
            J = Sst * Math.Cos(Temp)
            H = Math.Sqrt((I ^ 2) + (Sd) ^ 2)
            pointsclcl = Math.Abs(Math.Atan(H / J))
            '
            If Math.Abs(RécupPosStyle - Gisement) <= 270 Then
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then 'cal et instr LP sup 90° et inf 270°
                    pointsclcl = JP_Pi - pointsclcl
                End If
            End If
            'calcul et insert r ddtq dlgHr(IndTabLgHr).Decleignes 22 décembre
            lph = pointsclcl - (JP_DECE * (JP_Pi / 200))
            RDEC = (H * Math.Tan(lph)) + J
            ' The order of the tests sets the priority of the marks. "x" means past LimRDec, "|"
            ' means a negative distance, "o" means past the horizon limit, and otherwise the
            ' distance is shown. A point past both the dial edge and the horizon shows "x". Every
            ' marked point stores 0 in the numeric field.
            If RDEC > LimRDec Then
                lgHr(IndTabLgHr).Dec22 = "    x    "
                lgHr(IndTabLgHr).A = 0
            ElseIf RDEC < 0 Then
                lgHr(IndTabLgHr).Dec22 = "    |    "
                lgHr(IndTabLgHr).A = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(IndTabLgHr).Dec22 = "    o    "
                lgHr(IndTabLgHr).A = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(IndTabLgHr).Dec22 = "    o    "
                lgHr(IndTabLgHr).A = 0
            Else
                lgHr(IndTabLgHr).Dec22 = Format((RDEC), "#0.0000")
                lgHr(IndTabLgHr).A = RDEC
            End If

            'calcul et insr ddtq dlgHr(IndTabLgHr).Decleignes 21 janvier
            lph = pointsclcl - (JP_JAN_NOV * (JP_Pi / 200))
            RDEC = (H * Math.Tan(lph)) + J
            If RDEC > LimRDec Then
                lgHr(IndTabLgHr).Jan21Nov = "    x    "
                lgHr(IndTabLgHr).B = 0
                ' PtocMax is only written here and in the matching branches, and only with
                ' LimRDec, when a curve leaves the dial or goes negative. Otherwise the row keeps
                ' the value it started with.
                lgHr(IndTabLgHr).PtocMax = LimRDec
            ElseIf RDEC < 0 Then
                lgHr(IndTabLgHr).Jan21Nov = "    |    "
                lgHr(IndTabLgHr).B = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec

            ElseIf RDEC > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(IndTabLgHr).Jan21Nov = "    o    "
                lgHr(IndTabLgHr).B = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(IndTabLgHr).Jan21Nov = "    o    "
                lgHr(IndTabLgHr).B = 0
            Else
                lgHr(IndTabLgHr).Jan21Nov = Format((RDEC), "#0.0000")
                lgHr(IndTabLgHr).B = RDEC
            End If


            lph = pointsclcl - (JP_FEV_OCT * (JP_Pi / 200))
            RDEC = (H * Math.Tan(lph)) + J
            'calcul et insr ddtq dlgHr(IndTabLgHr).Decleignes 21 Février / 21 Octobre
            If RDEC > LimRDec Then
                lgHr(IndTabLgHr).Fev21Oct = "    x    "
                lgHr(IndTabLgHr).C = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec
            ElseIf RDEC < 0 Then
                lgHr(IndTabLgHr).Fev21Oct = "    |    "
                lgHr(IndTabLgHr).C = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec

            ElseIf RDEC > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(IndTabLgHr).Fev21Oct = "    o    "
                lgHr(IndTabLgHr).C = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(IndTabLgHr).Fev21Oct = "    o    "
                lgHr(IndTabLgHr).C = 0
            Else
                lgHr(IndTabLgHr).Fev21Oct = Format((RDEC), "#0.0000")
                lgHr(IndTabLgHr).C = RDEC
            End If

            'calcul et insr ddtq dlgHr(IndTabLgHr).Decleignes 21 Mars / 21 Septembre
            lph = pointsclcl - (JP_MAR_SEP * (JP_Pi / 200))
            RDEC = (H * Math.Tan(lph)) + J
            If RDEC > LimRDec Then
                lgHr(IndTabLgHr).Mar21Sep = "    x    "
                lgHr(IndTabLgHr).D = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec
            ElseIf RDEC < 0 Then
                lgHr(IndTabLgHr).Mar21Sep = "    |    "
                lgHr(IndTabLgHr).D = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec

            ElseIf RDEC > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(IndTabLgHr).Mar21Sep = "    o    "
                lgHr(IndTabLgHr).D = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(IndTabLgHr).Mar21Sep = "    o    "
                lgHr(IndTabLgHr).D = 0
            Else
                lgHr(IndTabLgHr).Mar21Sep = Format((RDEC), "#0.0000")
                lgHr(IndTabLgHr).D = RDEC
            End If

            'calcul et insr ddtq dlgHr(IndTabLgHr).Decleignes 21 Avril / 21 Août
            lph = pointsclcl - (JP_AVR_AOU * (JP_Pi / 200))
            RDEC = (H * Math.Tan(lph)) + J
            If RDEC > LimRDec Then
                lgHr(IndTabLgHr).Avr21Aou = "    x    "
                lgHr(IndTabLgHr).E = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec
            ElseIf RDEC < 0 Then
                lgHr(IndTabLgHr).Avr21Aou = "    |    "
                lgHr(IndTabLgHr).E = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec

            ElseIf RDEC > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(IndTabLgHr).Avr21Aou = "    o    "
                lgHr(IndTabLgHr).E = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(IndTabLgHr).Avr21Aou = "    o    "
                lgHr(IndTabLgHr).E = 0
            Else
                lgHr(IndTabLgHr).Avr21Aou = Format((RDEC), "#0.0000")
                lgHr(IndTabLgHr).E = RDEC
            End If

            'calcul et insr ddtq dlgHr(IndTabLgHr).Decleignes 21 Mai / 21 Juillet
            lph = pointsclcl - (JP_MAI_JUIL * (JP_Pi / 200))
            RDEC = (H * Math.Tan(lph)) + J
            If RDEC > LimRDec Then
                lgHr(IndTabLgHr).Mai21Jui = "    x    "
                lgHr(IndTabLgHr).F = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec
            ElseIf RDEC < 0 Then
                lgHr(IndTabLgHr).Mai21Jui = "    |    "
                lgHr(IndTabLgHr).F = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec

            ElseIf RDEC > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(IndTabLgHr).Mai21Jui = "    o    "
                lgHr(IndTabLgHr).F = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(IndTabLgHr).Mai21Jui = "    o    "
                lgHr(IndTabLgHr).F = 0
            Else
                lgHr(IndTabLgHr).Mai21Jui = Format((RDEC), "#0.0000")
                lgHr(IndTabLgHr).F = RDEC
            End If

            'calcul et instruction ddtq traces lignes déclinaisons pour cadran masquée par l'horizon
            'ponr declinaisons emplacement constante H = horizontal Schématique
            'calcul et insr dlgHr(IndTabLgHr).DeclHoriz 21 Juin
            lph = pointsclcl - (JP_JUIN * (JP_Pi / 200))
            RDEC = (H * Math.Tan(lph)) + J
            If RDEC > LimRDec Then
                lgHr(IndTabLgHr).Juin21 = "    x    "
                lgHr(IndTabLgHr).G = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec
            ElseIf RDEC < 0 Then
                lgHr(IndTabLgHr).Juin21 = "    |    "
                lgHr(IndTabLgHr).G = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec

            ElseIf RDEC > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(IndTabLgHr).Juin21 = "    o    "
                lgHr(IndTabLgHr).G = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(IndTabLgHr).Juin21 = "    o    "
                lgHr(IndTabLgHr).G = 0
            Else
                lgHr(IndTabLgHr).Juin21 = Format((RDEC), "#0.0000")
                lgHr(IndTabLgHr).G = RDEC
            End If

            '--------------------
            IndTabLgHr = IndTabLgHr + 1
        Next

        ' IndTabLgHr is already one past the last line of the first range, so the separator row
        ' lands right after it. Preserve keeps every earlier row.
        ReDim Preserve lgHr(upLgHr + 1)
        lgHr(IndTabLgHr).Heure = "********"
        lgHr(IndTabLgHr).Ahor = "***************"
        lgHr(IndTabLgHr).TgAhor = "***************"
        lgHr(IndTabLgHr).APosDd = "*****************"
        lgHr(IndTabLgHr).APosition = "*****************"
        lgHr(IndTabLgHr).Rpt = "********"
        lgHr(IndTabLgHr).TouC = "*"
        lgHr(IndTabLgHr).Dec22 = "************"
        lgHr(IndTabLgHr).Jan21Nov = "*************"
        lgHr(IndTabLgHr).Fev21Oct = "*************"
        lgHr(IndTabLgHr).Mar21Sep = "*************"
        lgHr(IndTabLgHr).Avr21Aou = "*************"
        lgHr(IndTabLgHr).Mai21Jui = "*************"
        lgHr(IndTabLgHr).Juin21 = "***********"

        'DEUXIÈME PLAGE DE LONGITUDES à calculer
        LGtempo1 = CLng(LGminPlage2) + 125
        ' Unlike the first range there is no swap. If the trim crosses the bounds, the second loop
        ' runs zero times and only the separator row follows the first range.
        LGtempo2 = CLng(LGmaxPlage2) - 125

        '
        ' correction des plages horaires selon le méridien de référence
        If flagGreenwich = False Then
            LGminPlage2 = LGtempo1
            LGmaxPlage2 = LGtempo2
        End If

        If flagGreenwich = True Then
            If lblEstOuest.Text = "Est" Then
                LGminPlage2 = LGtempo1 - Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage2 = LGtempo2 - Int(lgCorrection * 100 / 125) * 125
            End If
            If lblEstOuest.Text = "Ouest" Then
                LGminPlage2 = LGtempo1 + Int(lgCorrection * 100 / 125) * 125
                LGmaxPlage2 = LGtempo2 + Int(lgCorrection * 100 / 125) * 125
            End If
        End If
        '
        'enregistre la 2me plage horaire
        DegréCalcul = LGminPlage2 / 100
        DegréTableHor = Int((DegréCalcul - Int(DegréCalcul / 15) * 15) * 4) * (15 / 60) + Int(DegréCalcul / 15) * 15
        Tx1 = Int(DegréTableHor / 15)
        Tx2 = Int((DegréTableHor - Val(Tx1) * 15) * 4)
        PremH = Val(Tx1) * 60 + Val(Tx2)
        lblDernièreHeure.Text = "2me plage hor:"
        messageutilisateur = " de " & Tx1 & "h." & Tx2 & "m."
        '
        DegréCalcul = LGmaxPlage2 / 100
        DegréTableHor = Int((DegréCalcul - Int(DegréCalcul / 15) * 15) * 4) * (15 / 60) + Int(DegréCalcul / 15) * 15
        Tx1 = Int(DegréTableHor / 15)
        Tx2 = Int((DegréTableHor - Val(Tx1) * 15) * 4)
        DerH = Val(Tx1) * 60 + Val(Tx2)
        messageutilisateur = messageutilisateur & " à " & Tx1 & "h." & Tx2 & "m."
        txtDernièreHeure.Text = messageutilisateur

        PremH2 = PremH
        DerH2 = DerH

        ' Steps past the separator so the second range starts on the next row.
        IndTabLgHr = IndTabLgHr + 1

        ' The second range starts one past the separator, at the old upLgHr, and needs k2 + 1 more
        ' rows. Continuing the example: old upLgHr 14 and a second span of 1000 give k2 = 8, rows
        ' 14 to 22, new upLgHr 23.
        upLgHr = upLgHr + 1 + CInt((LGmaxPlage2 - LGminPlage2) / 125)

        ReDim Preserve lgHr(upLgHr)

        ' Same as for the first range: the shifted bounds only fed the displayed hours and
        ' PremH2/DerH2, and the loop runs on the local trimmed bounds.
        LGminPlage2 = LGtempo1
        LGmaxPlage2 = LGtempo2

        For varIndice = LGminPlage2 To LGmaxPlage2 Step 125

            DegréCalcul = varIndice / 100
            DegréTableHor = Int((DegréCalcul - Int(DegréCalcul / 15) * 15) * 4) * (15 / 60) + Int(DegréCalcul / 15) * 15
            'enregistre les longitudes polées sur le lgHr array
            lgHr(IndTabLgHr).H = (DegréTableHor) / 15

            'faire le calcul de l'angle horaire avec les degrés complet xxx°xx' du LP, le tableau heures solaires
            'de la cote en nombre rationnel angle horaire xx°,xx' en degrés
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    ConversMinutesRatio = (varIndice - Int(lgCorrection * 100 / 125) * 125) / 100 'dégré méridien greenwich

                    ConversMinutesRatio = (Int((ConversMinutesRatio - Int(ConversMinutesRatio / 15) * 15) * 4) * (15 / 60)) +
                       Int(ConversMinutesRatio / 15) * 15 'convers 'cote en nombre décimal' rationnel 18°30'

                End If
                If lblEstOuest.Text = "Ouest" Then
                    ConversMinutesRatio = (varIndice + Int(lgCorrection * 100 / 125) * 125) / 100 'dégré méridien greenwich

                    ConversMinutesRatio = (Int((ConversMinutesRatio - Int(ConversMinutesRatio / 15) * 15) * 4) * (15 / 60)) +
                        Int(ConversMinutesRatio / 15) * 15 'convers 'cote en nombre décimal' rationnel 18°30'

                End If

                Tx1 = Int(ConversMinutesRatio / 15)
                Tx2 = Int((ConversMinutesRatio - Val(Tx1) * 15) * 4)
                If Int((ConversMinutesRatio - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(IndTabLgHr).Heure = Tx1 & "h"
                    lgHr(IndTabLgHr).flagHeure = True 'les heures ronde au radian a marquer grandes sur le dessin
                Else
                    lgHr(IndTabLgHr).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(IndTabLgHr).flagHeure = False
                End If
                lgHr(IndTabLgHr).H = (ConversMinutesRatio) / 15

            End If

            If flagGreenwich = False Then
                'enregistre la heures du tableau dans l'event lgHr(IndTabLgHr).Heure multi dim
                Tx1 = Int(DegréTableHor / 15)
                Tx2 = Int((DegréTableHor - Val(Tx1) * 15) * 4)
                If Int((DegréTableHor - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(IndTabLgHr).Heure = Tx1 & "h"
                    lgHr(IndTabLgHr).flagHeure = True 'les heures ronde au radian a marquer grandes sur la feuille
                Else
                    lgHr(IndTabLgHr).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(IndTabLgHr).flagHeure = False 'les heures ronde au radian a marquer grandes sur la feuille
                End If
            End If

            CotAnHo = 1 / Math.Tan(DegréTableHor * (JP_Pi / 180))

            'addition de l'epsilon greenwich aux cotes horaires
            If flagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then
                    CotAnHo = 1 / Math.Tan(DegréTableHor * (JP_Pi / 180) + EpsiGrw) 'cote ajoutée epsilon greenwich
                End If
                If lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1 / Math.Tan(DegréTableHor * (JP_Pi / 180) - EpsiGrw) 'cote soustraite epsilon greenwich
                End If
            End If

            'Angle horaire (en degrés) du tabar inclin mural nord selon FUCHS/KOENIG T3 p24
            '                   correction cosLat / (cosDec * CotAnHo + sinDec * SinLat)
            'calcul et affichage de l'Angle horaire à partir du sud(toujours négatif)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Atan(TanAtab) * (180 / JP_Pi)
            'Detection de la deuxieme plage horaire
            If DegréCalcul < 180 And Atab < 0 Then Origine = 180
            If DegréCalcul > 180 And Atab < 0 Then Origine = 360

            If Atab >= 0 Then Origine = 180

            Gisement = Origine + Atab
            '
            'METTRE L'HEURE DU RAPPORTEUR DANS L'ARRAY TABLEAU PLANCHE HORAIRE.xls
            'calcul et charge la valeur de l'angle horaire en nombre decimal dans l'array tableau planche horaire.xls
            'Enregistre dans Le Module Tableau Horaire.xls la valeur de l'horaire en décimal dans l'array

            '
            If Gisement >= 0 And Gisement <= 90 Then
                If Atab < 45 Then
                    Report = TanAtab * Val(txtReport.Text)
                End If
                If Atab > 45 Then
                    Report = (1 / TanAtab) * Val(txtReport.Text)
                End If
                lgHr(IndTabLgHr).Rpt = Format((Report), "#0.0000 ")
            End If
            '
            ' metre l'angle horaire ddtq angle horaire gisement 90 - 180°
            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then
                    Report = TanAtab * Val(txtReport.Text) * (-1)
                End If
                If Atab < -45 Then
                    Report = (1 / TanAtab) * Val(txtReport.Text)
                End If
                lgHr(IndTabLgHr).Rpt = Format((Report), "#0.0000 ")
            End If
            '
            ' metre l'angle horaire ddtq angle horaire gisement 180 - 270°
            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then
                    Report = (TanAtab * Val(txtReport.Text)) * (-1)
                End If
                If Atab > 45 Then
                    Report = ((1 / TanAtab) * Val(txtReport.Text)) * (-1)
                End If
                lgHr(IndTabLgHr).Rpt = Format((Report), "#0.0000 ")
            End If
            '
            ' metre l'angle horaire ddtq angle horaire gisement 270 - 380°
            If Gisement > 270 And Gisement <= 380 Then
                If Atab <= 0 And Atab >= -45 Then
                    Report = TanAtab * Val(txtReport.Text)
                End If
                If Atab < -45 Then
                    Report = ((1 / TanAtab) * Val(txtReport.Text)) * (-1)
                End If
                lgHr(IndTabLgHr).Rpt = Format((Report), "#0.0000 ")
            End If
            '
            'MESURANT L'HORAIRE EN DEGRÉS ET MINUTES.
            'calcul l'Angle horaire devant une éventuelle interpolation possible (proratisation) de la cote 'angle horaire'
            'situ la valeur entiere  degrés et minutes dans lgHr(IndTabLgHr,1) de cet angle horaire
            Tx1 = Int(Abs(Atab))
            rslt = Int((Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format((rslt), "00")
            rslt = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format((rslt), "00")

            If Atab < 0 Then lgHr(IndTabLgHr).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then lgHr(IndTabLgHr).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then lgHr(IndTabLgHr).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

            If Abs(TanAtab) > 1 Then
                lgHr(IndTabLgHr).TgAhor = Format((1 / TanAtab), "#0.00000")
            End If
            If Abs(TanAtab) <= 1 Then
                lgHr(IndTabLgHr).TgAhor = Format(TanAtab, "#0.00000")
            End If

            'enregistre le nombre ré's de la position angu et les composantes degrés et minutes dans LPHGR array
            lgHr(IndTabLgHr).P = Gisement * (JP_Pi / 180)   'subject to rounding
            Tx1 = Int(Abs(Gisement))
            rslt = Int((Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format((rslt), "00")
            If flagOptDegSex = True Then

                If varIndice = 18000 And flagGreenwich = False Then
                    Tx1 = 180
                    Tx2 = "00"
                End If

                lgHr(IndTabLgHr).APosition = Tx1 & "°" & Tx2 & "'"
            Else
                If flagOptDegSex = False Then
                    rslt = Gisement * (10 / 9)
                    If varIndice = 18000 And flagGreenwich = False Then
                        rslt = 200.0#
                    End If
                    lgHr(IndTabLgHr).APosition = Format((rslt), "#.00")
                End If
            End If

            'POUR LESS PETITS TABAR V=TOUCHANT VERTICAL PLAN
            'assigynr le charactere < H > si l'angle horaire Atab 0 = a 45° '  le charactere < V > de 45 a 135°
            'le charactere "H" de 135 a 215°, de 225 a 315° "V"
            'à 315° et + le charactere est "H"

            If Gisement >= 0 And Gisement <= 45 Then
                lgHr(IndTabLgHr).TouC = "H"
            End If
            If Gisement > 45 And Gisement <= 135 Then
                lgHr(IndTabLgHr).TouC = "V"
            End If
            If Gisement > 135 And Gisement <= 225 Then
                lgHr(IndTabLgHr).TouC = "H"
            End If
            If Gisement > 225 And Gisement <= 315 Then
                lgHr(IndTabLgHr).TouC = "V"
            End If
            If Gisement > 315 And Gisement <= 380 Then
                lgHr(IndTabLgHr).TouC = "H"
            End If

            'calcul et instruction ddtq le nombre r d'une horaire par rapport au nord
            '
            ' metre l'angle horaire ddtq angle horaire gisement 90 - 180°
            If Atab > 0 Then Atab = -(90 + (90 - Atab))
            If DegréCalcul <= 180 And Atab < 0 Then Atab = Atab + 180
            'calcul et instruction ddtq traces lignes déclinaisons pour cadran masquée par l'horizon
            '
            LimiteHorizon = Abs(DeltaHorizon / Math.Cos(Atab * (JP_Pi / 180)))

            Temp = AtSst - Atab * (JP_Pi / 180)
            I = Sst * Math.Sin(Temp)
            J = Sst * Math.Cos(Temp)
            H = Math.Sqrt((I ^ 2) + (Sd) ^ 2)
            pointsclcl = Math.Abs(Math.Atan(H / J))
            '
            If Math.Abs(RécupPosStyle - Gisement) <= 270 Then
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                    pointsclcl = JP_Pi - pointsclcl
                End If
            End If
            'calcul et insert r ddtq dlgHr(IndTabLgHr).Decleignes 22 décembre
            lph = pointsclcl - (JP_DECE * (JP_Pi / 200))
            RDEC = (H * Math.Tan(lph)) + J
            If RDEC > LimRDec Then
                lgHr(IndTabLgHr).Dec22 = "    x    "
                lgHr(IndTabLgHr).A = 0
            ElseIf RDEC < 0 Then
                lgHr(IndTabLgHr).Dec22 = "    |    "
                lgHr(IndTabLgHr).A = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(IndTabLgHr).Dec22 = "    o    "
                lgHr(IndTabLgHr).A = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(IndTabLgHr).Dec22 = "    o    "
                lgHr(IndTabLgHr).A = 0
            Else
                lgHr(IndTabLgHr).Dec22 = Format((RDEC), "#0.0000")
                lgHr(IndTabLgHr).A = RDEC
            End If


            'calcul et insr ddtq dlgHr(IndTabLgHr).Decleignes 21 janvier
            lph = pointsclcl - (JP_JAN_NOV * (JP_Pi / 200))
            RDEC = (H * Math.Tan(lph)) + J
            If RDEC > LimRDec Then
                lgHr(IndTabLgHr).Jan21Nov = "    x    "
                lgHr(IndTabLgHr).B = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec
            ElseIf RDEC < 0 Then
                lgHr(IndTabLgHr).Jan21Nov = "    |    "
                lgHr(IndTabLgHr).B = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec

            ElseIf RDEC > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(IndTabLgHr).Jan21Nov = "    o    "
                lgHr(IndTabLgHr).B = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(IndTabLgHr).Jan21Nov = "    o    "
                lgHr(IndTabLgHr).B = 0
            Else
                lgHr(IndTabLgHr).Jan21Nov = Format((RDEC), "#0.0000")
                lgHr(IndTabLgHr).B = RDEC
            End If

            'calcul et insr ddtq dlgHr(IndTabLgHr).Decleignes 21 Février / 21 Octobre
            lph = pointsclcl - (JP_FEV_OCT * (JP_Pi / 200))
            RDEC = (H * Math.Tan(lph)) + J
            If RDEC > LimRDec Then
                lgHr(IndTabLgHr).Fev21Oct = "    x    "
                lgHr(IndTabLgHr).C = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec
            ElseIf RDEC < 0 Then
                lgHr(IndTabLgHr).Fev21Oct = "    |    "
                lgHr(IndTabLgHr).C = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec

            ElseIf RDEC > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(IndTabLgHr).Fev21Oct = "    o    "
                lgHr(IndTabLgHr).C = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(IndTabLgHr).Fev21Oct = "    o    "
                lgHr(IndTabLgHr).C = 0
            Else
                lgHr(IndTabLgHr).Fev21Oct = Format((RDEC), "#0.0000")
                lgHr(IndTabLgHr).C = RDEC
            End If

            'calcul et insr ddtq dlgHr(IndTabLgHr).Decleignes 21 Mars / 21 Septembre
            lph = pointsclcl - (JP_MAR_SEP * (JP_Pi / 200))
            RDEC = (H * Math.Tan(lph)) + J
            If RDEC > LimRDec Then
                lgHr(IndTabLgHr).Mar21Sep = "    x    "
                lgHr(IndTabLgHr).D = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec
            ElseIf RDEC < 0 Then
                lgHr(IndTabLgHr).Mar21Sep = "    |    "
                lgHr(IndTabLgHr).D = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec

            ElseIf RDEC > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(IndTabLgHr).Mar21Sep = "    o    "
                lgHr(IndTabLgHr).D = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(IndTabLgHr).Mar21Sep = "    o    "
                lgHr(IndTabLgHr).D = 0
            Else
                lgHr(IndTabLgHr).Mar21Sep = Format((RDEC), "#0.0000")
                lgHr(IndTabLgHr).D = RDEC
            End If

            'calcul et insr ddtq dlgHr(IndTabLgHr).Decleignes 21 Avril / 21 Août
            lph = pointsclcl - (JP_AVR_AOU * (JP_Pi / 200))
            RDEC = (H * Math.Tan(lph)) + J
            If RDEC > LimRDec Then
                lgHr(IndTabLgHr).Avr21Aou = "    x    "
                lgHr(IndTabLgHr).E = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec
            ElseIf RDEC < 0 Then
                lgHr(IndTabLgHr).Avr21Aou = "    |    "
                lgHr(IndTabLgHr).E = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec

            ElseIf RDEC > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(IndTabLgHr).Avr21Aou = "    o    "
                lgHr(IndTabLgHr).E = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(IndTabLgHr).Avr21Aou = "    o    "
                lgHr(IndTabLgHr).E = 0
            Else
                lgHr(IndTabLgHr).Avr21Aou = Format((RDEC), "#0.0000")
                lgHr(IndTabLgHr).E = RDEC
            End If

            'calcul et insr ddtq dlgHr(IndTabLgHr).Decleignes 21 Mai / 21 Juillet
            lph = pointsclcl - (JP_MAI_JUIL * (JP_Pi / 200))
            RDEC = (H * Math.Tan(lph)) + J
            If RDEC > LimRDec Then
                lgHr(IndTabLgHr).Mai21Jui = "    x    "
                lgHr(IndTabLgHr).F = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec
            ElseIf RDEC < 0 Then
                lgHr(IndTabLgHr).Mai21Jui = "    |    "
                lgHr(IndTabLgHr).F = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec

            ElseIf RDEC > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(IndTabLgHr).Mai21Jui = "    o    "
                lgHr(IndTabLgHr).F = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(IndTabLgHr).Mai21Jui = "    o    "
                lgHr(IndTabLgHr).F = 0
            Else
                lgHr(IndTabLgHr).Mai21Jui = Format((RDEC), "#0.0000")
                lgHr(IndTabLgHr).F = RDEC
            End If

            'calcul et instruction ddtq traces lignes déclinaisons pour cadran masquée par l'horizon
            'ponr declinaisons emplacement constante H = horizontal Schématique
            'calcul et insr dlgHr(IndTabLgHr).DeclHoriz 21 Juin
            lph = pointsclcl - (JP_JUIN * (JP_Pi / 200))
            RDEC = (H * Math.Tan(lph)) + J
            If RDEC > LimRDec Then
                lgHr(IndTabLgHr).Juin21 = "    x    "
                lgHr(IndTabLgHr).G = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec
            ElseIf RDEC < 0 Then
                lgHr(IndTabLgHr).Juin21 = "    |    "
                lgHr(IndTabLgHr).G = 0
                lgHr(IndTabLgHr).PtocMax = LimRDec

            ElseIf RDEC > LimiteHorizon And CInt(Tx1) >= 270 Then
                lgHr(IndTabLgHr).Juin21 = "    o    "
                lgHr(IndTabLgHr).G = 0
            ElseIf RDEC > LimiteHorizon And CInt(Tx1) <= 90 Then
                lgHr(IndTabLgHr).Juin21 = "    o    "
                lgHr(IndTabLgHr).G = 0
            Else
                lgHr(IndTabLgHr).Juin21 = Format((RDEC), "#0.0000")
                lgHr(IndTabLgHr).G = RDEC
            End If

            '--------------------
            IndTabLgHr = IndTabLgHr + 1

        Next
        ' These flags and the two calls come after both ranges and the separator are in lgHr, so
        ' FiltreHeuresSolaires2PlagesNORD and xyRapporteur2Plages see the whole table.
        flagLigneDeclinaison = True
        flagDessin2Plages = True
        flagTBI2plages = True
        FiltreHeuresSolaires2PlagesNORD()
        xyRapporteur2Plages()
        ' Reached only after both loops have finished.
        Me.cmdParamTable.BackColor = Color.Lime
        Me.cmdParamTable.Enabled = True
    End Sub

End Class
