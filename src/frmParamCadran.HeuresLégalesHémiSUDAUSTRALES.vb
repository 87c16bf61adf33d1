Option Explicit On
Imports System.Math

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    Private Sub HeuresLégalesHémiSUDAUSTRALES()
        Dim i As Integer
        Dim HContinue As Double
        Dim dem1 As String = ""
        Dim dem2 As String = ""
        Dim dem3 As String = ""
        Dim DelDHsd As Double
        Dim Csi As Double
        Dim v As Double
        Dim w As Double
        Dim Y As Double
        Dim t As Double
        Dim t1 As Double
        Dim x As Double
        Dim DeltHg As Double
        Dim flagPlusAhor As Boolean
        Dim Temp1 As Double
        Dim NewTemp1 As Double

        MiseAJourTableauHeuresLégales()
        lblAvertissement.Visible = True
        upHleg = upEqTpHL
        ' HLeg gets the same upper bound as EqTpHL, so index i in 1..upEqTpHL fits both arrays.
        ReDim HLeg(upHleg)
        ' HeureDemandée is rescaled in place from radians to degrees, so every call multiplies the
        ' shared value by 180/pi again.
        HeureDemandée = HeureDemandée * (180 / pi)

        'conversion de la longitude en degrés
        t = LgCor * (180 / pi)

        For i = 1 To upEqTpHL
            'adaptation de la longitude pour le calcul des heures legales
            If Len(EqTpHL(i).EqCorrection) = 6 Then
                dem2 = Mid(EqTpHL(i).EqCorrection, 1, 2)
                dem3 = Mid(EqTpHL(i).EqCorrection, 4, 2)
            End If

            If Len(EqTpHL(i).EqCorrection) = 7 Then
                dem2 = Mid(EqTpHL(i).EqCorrection, 1, 3)
                dem3 = Mid(EqTpHL(i).EqCorrection, 5, 2)
            End If

            Tx2 = dem2       'conversion de ces deux éléments en nbres
            Tx3 = dem3

            'conversion du signe de Tx2 et de Tx3 en signe de DelDHd
            If Val(Tx2) >= 0 Then
                flagPlusAhor = False
                HLeg(i).mp = 2
            End If

            If Val(Tx2) < 0 Then
                flagPlusAhor = True
                HLeg(i).mp = 1
            End If
            ' Val("-0") is 0 and would pass as positive above, so the string test keeps the minus
            ' sign of a correction under one minute.
            If Tx2 = "-0" Then
                flagPlusAhor = True
                HLeg(i).mp = 1
            End If

            'recalcul de l'heure légale
            '**************************
            DeltHg = (Abs(Val(Tx2) / 60 * 15) + Abs(Val(Tx3) / 60 * 15 / 60))
            ' DeltHg turns the m/s correction into degrees at 15° per hour. Example: 12m 30s gives
            ' 3 + 0.125 = 3.125°.
            If flagPlusAhor = True Then
                DeltHg = -DeltHg
                flagPlusAhor = False
            End If

            ' Longitude does not change inside the loop. Temp1 is set only in this branch, so
            ' beyond 10° (pi/18) it stays 0 and EqCorrection is not rewritten below.
            If Abs(Longitude) <= pi / 18 Then
                Temp1 = DeltHg + t
                HContinue = HeureDemandée - Temp1
            End If

            If Abs(Longitude) > pi / 18 Then
                HContinue = HeureDemandée - DeltHg
            End If
            ' The 1e-8 nudge stops Int from dropping a second when the float lands just below a
            ' whole value. Example: 97.5° gives 6h 30m 0s.
            Tx1 = Int(HContinue / 15)
            Tx2 = Int((HContinue - Val(Tx1) * 15) * 4)
            Tx3 = ((HContinue - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
            Tx4 = Int(Tx3)
            EqTpHL(i).EqHeure = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"

            'calcul de la correction
            If Temp1 > 0 Then
                ' The whole hours in Tx1 are dropped from the text, so only the minutes and
                ' seconds of Temp1 appear in EqCorrection.
                Tx1 = Int(Temp1 / 15)
                Tx2 = Int((Temp1 - Val(Tx1) * 15) * 4)
                Tx3 = ((Temp1 - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(i).EqCorrection = "+ " & Tx2 & "m " & Tx4 & "s"
            End If

            If Temp1 < 0 Then
                NewTemp1 = -Temp1
                Tx1 = Int(NewTemp1 / 15)
                Tx2 = Int((NewTemp1 - Val(Tx1) * 15) * 4)
                Tx3 = ((NewTemp1 - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(i).EqCorrection = "- " & Tx2 & "m " & Tx4 & "s"
            End If

            'Recup du signe pour définir l'azimuth, positif E négatif W
            '**********************************************************
            If Len(EqTpHL(i).EqDeclinaison) = 6 Then
                dem1 = Mid(EqTpHL(i).EqDeclinaison, 1, 2)
                dem2 = Mid(EqTpHL(i).EqDeclinaison, 4, 2)

            End If
            If Len(EqTpHL(i).EqDeclinaison) = 7 Then
                dem1 = Mid(EqTpHL(i).EqDeclinaison, 1, 3)
                dem2 = Mid(EqTpHL(i).EqDeclinaison, 5, 2)

            End If
            Tx1 = dem1
            Tx2 = dem2
            If Val(Tx1) < 0 Then
                Y = Val(Tx1) - Val(Tx2) / 60
            End If

            If Val(Tx1) >= 0 Then
                Y = Val(Tx1) + Val(Tx2) / 60
            End If

            ' Same "-0" case for the declination: "-0" with 30 gives Y = -0.5 instead of +0.5.
            If Tx1 = "-0" Then
                Y = -(Val(Tx1) + Val(Tx2) / 60)
            End If
            Y = Y * cMaE

            'calcul de l'Azimuth pour chaque heure légale
            '********************************************

            'HemiSud/*/ : calcul pour post 33
            'x : angle horaire
            'y : déclinaison
            'phi : latitude
            'h : hauteur du soleil
            'A : depuis le sud > 0 si E
            '                 < 0 si W

            If LGdem > PremH1 And LGdem < DerH1 Then

                ' Near HContinue 90° or 270° the cotangent approaches 0, and near 0° or 180° it
                ' becomes very large.
                CotAnHo = 1 / Tan(HContinue * (pi / 180))
                If flagGreenwich = True Then
                    CotAnHo = 1 / Tan(HContinue * (pi / 180) + EpsiGrw)
                End If
                ' A zero denominator makes TanAtab infinite, and Atab then comes out as ±90.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                ' Atan returns -90..90, so Atab stays within ±90. Origine lifts it onto a 0..360
                ' bearing.
                Atab = -Atan(TanAtab) * (180 / pi)

                'Atab : Azimuth du Rayon Solaire par rapport au mur
                'Atab >< 0 si Atab est vers l'Est
                'Atab <> 0 si Atab est vers l'Ouest
                '*******************************
                If HContinue < 180 And Atab < 0 Then
                    Origine = 360
                End If

                If HContinue <= 180 And Atab >= 0 Then
                    Origine = 180
                End If

                If HContinue > 180 And Atab < 0 Then
                    Origine = 180
                    ' Nothing in this method clears this flag, so once set it stays True for the
                    ' remaining hours.
                    FlagRapporteurExtraM = True
                End If

                '******************************************************************
                'Gisement : Azimuth du Rayon Solaire par rapport au Nord 0 à 360°
                'l'azimuth horaire est variable de 0 à 360°, il faut tenir compte de l'origine soit 0 ou 180° pour avoir la valeur réelle
                'Ex: 7H dem en SUD pour Strasbourg, Origine = 180°
                'SUD : Origine = 180
                '*******************************************************************
                Gisement = Origine + Atab
                HLeg(i).P = Gisement * (pi / 180)

                Tx1 = Int(Abs(Gisement))
                Tx2 = Format(Int((Abs(Gisement) - Val(Tx1)) * 60), "00")
                HLeg(i).P = Gisement * (pi / 180) 'Radian
                Tx1 = Int(Abs(Gisement))
                Tx2 = Format(Int((Abs(Gisement) - Val(Tx1)) * 60), "00")
                If flagOptDegSex = True Then
                    If i = 18000 And flagGreenwich = False Then
                        Tx1 = "180"
                        Tx2 = "00"
                    End If
                    EqTpHL(i).EqAPosition = Tx1 & "°" & Tx2 & "'"
                Else
                    If flagOptDegSex = False Then
                        ' Dividing by 0.9 converts degrees to grades (400 per turn). Example: 180°
                        ' gives 200.
                        w = Gisement * (1 / 0.9)
                        If i = 18000 And flagGreenwich = False Then
                            w = 200
                        End If
                        EqTpHL(i).EqAPosition = Format(w, "#.00")
                    End If

                End If

                'Choix du taquet E ou N
                '**********************

                'Interval d'allumage des taquets
                'N 45 à 135°, surmonter d'une pastille
                'H 0 à 45 135 à 225 315 à 360 sans pastille

                If Gisement >= 0 And Gisement <= 45 Then
                    EqTpHL(i).EqTouC = "H"
                End If

                If Gisement > 45 And Gisement <= 135 Then
                    EqTpHL(i).EqTouC = "V"
                End If
                If Gisement > 135 And Gisement <= 225 Then
                    EqTpHL(i).EqTouC = "H"
                End If

                If Gisement > 225 And Gisement <= 315 Then
                    EqTpHL(i).EqTouC = "V"
                End If

                If Gisement > 315 And Gisement <= 380 Then
                    EqTpHL(i).EqTouC = "H"
                End If

                'Calcul Rapporteurs
                '******************
                If Gisement > 90 And Gisement <= 180 Then
                    ' Switching between TanAtab and its reciprocal at 45° keeps the factor at most
                    ' 1. Example: txtReport 100 and Atab -30 give 57.7350. At exactly ±45, Report
                    ' keeps the previous hour's value.
                    If Atab <= 0 And Atab >= -45 Then
                        Report = TanAtab * Val(txtReport.Text)
                    End If
                    If Atab < -45 Then
                        Report = -(1 / TanAtab * Val(txtReport.Text))
                    End If
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
                End If

                If Gisement > 180 And Gisement <= 270 Then
                    ' At exactly 45, Report keeps the previous hour's value.
                    If Atab > 0 And Atab < 45 Then
                        Report = TanAtab * Val(txtReport.Text)
                    End If
                    If Atab > 45 Then
                        Report = 1 / TanAtab * Val(txtReport.Text)
                    End If
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
                End If
                If Gisement > 270 And Gisement <= 380 Then

                    If Atab <= 0 And Atab >= -45 Then
                        Report = -(TanAtab * Val(txtReport.Text))
                    End If
                    If Atab < -45 Then
                        Report = 1 / TanAtab * Val(txtReport.Text)
                    End If
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
                End If

                'Structure du script
                '*******************
                Tx1 = Int(Abs(Atab))
                Tx2 = Format(Int((Abs(Atab) - Val(Tx1)) * 60), "00")
                Tx3 = Format(Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60), "00")

                If Atab < 0 Then
                    EqTpHL(i).EqAhor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                End If

                ' The order matters. For an angle shown as zero this line drops the "-" set above,
                ' while for 0 < Atab < 1 the next test restores "+". Example: 12.5 gives +12°30'00''.
                If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                    EqTpHL(i).EqAhor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                End If

                If Atab > 0 Then
                    EqTpHL(i).EqAhor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                End If

                ' EqTgAHor shows whichever of tan or cot has magnitude at most 1. Its sign follows
                ' Atab, since Atab = -Atan(TanAtab).
                If Abs(TanAtab) > 1 Then
                    EqTpHL(i).EqTgAHor = Format(-(1 / TanAtab), "#0.00000")
                End If

                If Abs(TanAtab) <= 1 Then
                    EqTpHL(i).EqTgAHor = Format(-TanAtab, "#0.00000")
                End If
                'Calcul des centrales
                '********************
                Atab = -Atab
                AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))

                If Atab < 0 Then
                    Atab = 90 + Atab + 90
                End If

                If HContinue > 180 And Atab > 0 Then
                    Atab = Atab + 180
                End If

                ' As Atab nears 90°, the cosine nears 0 and the horizon limit grows without bound.
                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * (pi / 180)))

                Csi = AtSst - Atab * (pi / 180)
                v = Sst * Sin(Csi)
                x = Sst * Cos(Csi)

                DelDHsd = Sqrt(v ^ 2 + (Sd ^ 2))
                ' t1 lies in 0..pi/2, and is mirrored to pi - t1 when the bearing is 90° or more
                ' from RécupPosStyle. Here that happens only past HContinue 90. The second block
                ' mirrors at every hour.
                t1 = Abs(Atan(DelDHsd / x))
                If HContinue > 90 Then
                    If (Abs(RécupPosStyle - Gisement) >= 90) Then
                        t1 = JP_Pi - t1
                    End If
                End If

                ' Y is in degrees and is converted to radians before it is added.
                w = t1 + Y * (pi / 180)

                '***************************************
                'rayon solaire pour Style Horizontal = S
                'point de chute central sur WD
                '***************************************
                'CAS N ou S
                w = DelDHsd * Tan(w) + x

                'CAS N ou S
                If w > LimRDec Then
                    ' The first matching test wins. "x" means beyond LimRDec, "|" means negative,
                    ' and "o" means beyond the horizon limit. Marker entries store S = 0, so only
                    ' a plotted point carries a value.
                    EqTpHL(i).EqIntersection = "    x    "
                    EqTpHL(i).S = 0
                ElseIf w < 0 Then
                    EqTpHL(i).EqIntersection = "    |    "
                    EqTpHL(i).S = 0
                ElseIf w > LimiteHorizon And Int(Abs(Gisement)) >= 270 Then
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                ElseIf w > LimiteHorizon And HLeg(i).P > 3 * pi / 2 Then
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                Else
                    EqTpHL(i).EqIntersection = Format(w, "#0.0000")
                    EqTpHL(i).S = w
                End If
            End If

            ' The second window uses its own origin rules. Unlisted cases again keep the earlier
            ' Origine.
            If LGdem > PremH2 And LGdem < DerH2 Then
                CotAnHo = 1 / Tan(HContinue * (pi / 180))
                If flagGreenwich = True Then
                    CotAnHo = 1 / Tan(HContinue * (pi / 180) + EpsiGrw)
                End If
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Atan(TanAtab) * (180 / pi)

                'Atab : Azimuth du Rayon Solaire par rapport au mur
                'Atab >< 0 si Atab est vers l'Est
                'Atab <> 0 si Atab est vers l'Ouest
                '*******************************
                If HContinue <= 180 And Atab > 0 Then
                    Origine = 180
                    FlagRapporteurExtraS = True


                End If

                If HContinue > 180 And Atab < 0 Then
                    Origine = 180
                End If

                If HContinue > 180 And Atab >= 0 Then
                    Origine = 0

                End If

                '******************************************************************
                'Gisement : Azimuth du Rayon Solaire par rapport au Nord 0 à 360°
                'l'azimuth horaire est variable de 0 à 360°, il faut tenir compte de l'origine soit 0 ou 180° pour avoir la valeur réelle
                'Ex: 7H dem en SUD pour Strasbourg, Origine = 180°
                'SUD : Origine = 180
                '*******************************************************************
                Gisement = Origine + Atab
                HLeg(i).P = Gisement * (pi / 180)

                Tx1 = Int(Abs(Gisement))
                Tx2 = Format(Int((Abs(Gisement) - Val(Tx1)) * 60), "00")

                HLeg(i).P = Gisement * (pi / 180) 'Radian
                Tx1 = Int(Abs(Gisement))
                Tx2 = Format(Int((Abs(Gisement) - Val(Tx1)) * 60), "00")
                If flagOptDegSex = True Then
                    If i = 18000 And flagGreenwich = False Then
                        Tx1 = "180"
                        Tx2 = "00"
                    End If
                    EqTpHL(i).EqAPosition = Tx1 & "°" & Tx2 & "'"
                Else
                    If flagOptDegSex = False Then
                        w = Gisement * (1 / 0.9)
                        If i = 18000 And flagGreenwich = False Then
                            w = 200
                        End If
                        EqTpHL(i).EqAPosition = Format(w, "#.00")
                    End If
                End If

                'Choix du taquet E ou N
                '**********************

                'Interval d'allumage des taquets
                'N 45 à 135°, surmonter d'une pastille
                'H 0 à 45 135 à 225 315 à 360 sans pastille

                If Gisement >= 0 And Gisement <= 45 Then
                    EqTpHL(i).EqTouC = "H"
                End If

                If Gisement > 45 And Gisement <= 135 Then
                    EqTpHL(i).EqTouC = "V"
                End If
                If Gisement > 135 And Gisement <= 225 Then
                    EqTpHL(i).EqTouC = "H"
                End If

                If Gisement > 225 And Gisement <= 315 Then
                    EqTpHL(i).EqTouC = "V"
                End If

                If Gisement > 315 And Gisement <= 380 Then
                    EqTpHL(i).EqTouC = "H"
                End If

                'Calcul Rapporteurs
                '******************
                If Gisement >= 0 And Gisement <= 90 Then
                    If Atab < 45 Then
                        Report = -(TanAtab * Val(txtReport.Text))
                    End If
                    If Atab > 45 Then
                        Report = -(1 / TanAtab * Val(txtReport.Text))
                    End If
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
                End If

                If Gisement > 90 And Gisement <= 180 Then
                    If Atab <= 0 And Atab >= -45 Then
                        Report = TanAtab * Val(txtReport.Text)
                    End If
                    If Atab < -45 Then
                        Report = -(1 / TanAtab * Val(txtReport.Text))
                    End If
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
                End If

                If Gisement > 180 And Gisement <= 270 Then
                    If Atab > 0 And Atab < 45 Then
                        Report = TanAtab * Val(txtReport.Text)
                    End If
                    If Atab > 45 Then
                        Report = 1 / TanAtab * Val(txtReport.Text)
                    End If
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
                End If

                'Structure du script
                '*******************
                Tx1 = Int(Abs(Atab))
                Tx2 = Format(Int((Abs(Atab) - Val(Tx1)) * 60), "00")
                Tx3 = Format(Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60), "00")

                If Atab < 0 Then
                    EqTpHL(i).EqAhor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                End If

                If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                    EqTpHL(i).EqAhor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                End If

                If Atab > 0 Then
                    EqTpHL(i).EqAhor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                End If

                If Abs(TanAtab) > 1 Then
                    EqTpHL(i).EqTgAHor = Format(-(1 / TanAtab), "#0.00000")
                End If

                If Abs(TanAtab) <= 1 Then
                    EqTpHL(i).EqTgAHor = Format(-TanAtab, "#0.00000")
                End If

                'Calcul des centrales
                '********************
                Atab = -Atab
                AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))

                ' For the afternoon with Atab > 0, the bearing is folded to -(180 - Atab).
                ' Example: 30 becomes -150.
                If HContinue > 180 And Atab > 0 Then
                    Atab = -(90 + (90 - Atab))
                End If

                If HContinue <= 180 And Atab < 0 Then
                    Atab = 90 + Atab + 90
                End If
                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * (pi / 180)))


                Csi = AtSst - Atab * (pi / 180)
                v = Sst * Sin(Csi)
                x = Sst * Cos(Csi)

                DelDHsd = Sqrt(v ^ 2 + (Sd ^ 2))
                t1 = Abs(Atan(DelDHsd / x))

                If (Abs(RécupPosStyle - Gisement) >= 90) Then
                    t1 = JP_Pi - t1
                End If

                w = t1 + Y * (pi / 180)

                '***************************************
                'rayon solaire pour Style Horizontal = S
                'point de chute central sur WD
                '***************************************
                'CAS N ou S
                w = DelDHsd * Tan(w) + x

                'CAS N ou S
                If w > LimRDec Then
                    EqTpHL(i).EqIntersection = "    x    "
                    EqTpHL(i).S = 0
                ElseIf w < 0 Then
                    EqTpHL(i).EqIntersection = "    |    "
                    EqTpHL(i).S = 0
                ElseIf w > LimiteHorizon And Int(Abs(Gisement)) >= 270 Then
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                ElseIf w > LimiteHorizon And HLeg(i).P < (pi / 2) Then
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                Else
                    EqTpHL(i).EqIntersection = Format(w, "#0.0000")
                    EqTpHL(i).S = w
                End If
            End If
        Next

        ' The filter runs once, after every hour has been filled.
        FiltreHeuresLégalesSud()
    End Sub
End Class
