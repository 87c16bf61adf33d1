Imports System.Math

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    Private Sub LignesHorairesHémiNordMéridional()
        MsgBox("Cadran MERIDIONAL.", MsgBoxStyle.Information, "Cadran plein SUD.")

        lblAvertissement.Visible = True
        cmdMéridienne.BackColor = Color.FromArgb(255, 128, 255)

        'Combien de lignes horaires pour le cadran?
        upLgHr = (LGmax - LGmin) / 125

        ReDim lgHr(upLgHr)            'Ok

        'Trouver les longitudes Min et Max pour lesquelles la Tangente de l'azimut des lignes verticales déclinantes tend vers l'infini
        Dim Ang, FracHr As Double
        Dim i As Long
        Dim LGi As Double
        Dim Tx4 As Double
        Dim LGmini, LGmaxi, LGcentre As Long
        Dim AtabP As Double
        Dim flagLgminSup As Boolean
        ' If no jump is found, the range stays as given.
        LGmini = LGmin
        LGmaxi = LGmax
        AtabP = 0
        ' This is the midpoint in hundredths of a degree, e.g. 9000 for 0 to 18000. It only
        ' decides whether a jump ends or starts the range.
        LGcentre = Int((LGmax + LGmin) / 2) / 125 * 125
        ' A step of 125 hundredths is 1.25° of hour angle, which is 5 minutes of time at 15° per
        ' hour.
        For i = LGmin To LGmax Step 125
            Ang = i / 100
            ' Truncates the angle to whole minutes of time. For 46.3° this gives 45° (3 h) plus
            ' Int(1.3×4)=5 min, i.e. 45 + 1.25 = 46.25°.
            FracHr = Int((Ang - Int(Ang / 15) * 15) * 4) * 0.25 + Int(Ang / 15) * 15

            'Cot (AngH) en radians
            CotAnHo = 1 / Tan(FracHr * JP_DDR)

            'Tan(Atab)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            'Atab en degrés
            Atab = Math.Atan(TanAtab) * JP_RDD

            'Identifier les longitudes extrêmes
            If Abs(AtabP - Atab) > 90 Then
                ' A jump of more than 90° between two steps means Atan wrapped through the
                ' asymptote between i-125 and i. Below the centre the range then starts at i+125.
                ' Above it the range ends at i-125.
                If i < LGcentre Then
                    ' At 9125 (91.25°, 6h05) the start goes back one step to 9000 (90°, 6h)
                    ' instead. flagLgminSup marks this so that step's angles are pinned to 90°
                    ' further down.
                    If i = 9125 Then
                        LGmini = i - 125
                        flagLgminSup = True
                    End If
                    If i <> 9125 Then LGmini = i + 125
                End If
                If i > LGcentre Then LGmaxi = i - 125
            End If
            AtabP = Atab
        Next i

        'Les longitudes extrêmes
        If flagGreenwich = False Then
            LGmin = LGmini
            LGmax = LGmaxi
        End If

        'Corriger pour les longitudes Est ou Ouest
        If flagGreenwich = True Then
            If lblEstOuest.Text = "Est" Then
                ' lgCorrection is in degrees. Times 100/125, then Int times 125, snaps it down to
                ' whole 5-minute steps, e.g. 2.6° gives 260 and then 250. Est moves both bounds
                ' back and Ouest moves them forward.
                LGmin = LGmini - Int(lgCorrection * 100 / 125) * 125
                LGmax = LGmaxi - Int(lgCorrection * 100 / 125) * 125
            End If
            If lblEstOuest.Text = "Ouest" Then
                LGmin = LGmini + Int(lgCorrection * 100 / 125) * 125
                LGmax = LGmaxi + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        ' The bounds are shown in hours and minutes. For LGmin 9000 this gives "6h.0m." and PremH
        ' 360, a count of minutes.
        Ang = LGmin / 100
        FracHr = Int((Ang - Int(Ang / 15) * 15) * 4) * 0.25 + Int(Ang / 15) * 15
        Tx1 = Int(FracHr / 15)
        Tx2 = Int((FracHr - Val(Tx1) * 15) * 4)
        PremH = Val(Tx1) * 60 + Val(Tx2)
        txtPremièreHeure.Text = Tx1 & "h." & Tx2 & "m."

        Ang = LGmax / 100
        FracHr = Int((Ang - Int(Ang / 15) * 15) * 4) * 0.25 + Int(Ang / 15) * 15
        Tx1 = Int(FracHr / 15)
        Tx2 = Int((FracHr - Val(Tx1) * 15) * 4)
        DerH = Val(Tx1) * 60 + Val(Tx2)
        txtDernièreHeure.Text = Tx1 & "h." & Tx2 & "m."

        'Recommencer, ajouter 1 heure au temps initial et 1 heure au temps final:
        upLgHr = ((LGmax - LGmin) / 125 + 2)
        ' ReDim without Preserve drops the first pass. The Est/Ouest shift moves both bounds by
        ' the same amount, so the span, and so this size, matches the unshifted loop below. The
        ' array holds two entries more than the loop fills.
        ReDim lgHr(upLgHr)
        ' The loop runs on the unshifted bounds. The Est/Ouest shift is applied per line to the
        ' labels and, through EpsiGrw, to the angle.
        LGmin = LGmini
        LGmax = LGmaxi

        'Créer les longitudes horaires
        Dim j As Integer = 0
        For i = LGmin To LGmax Step 125
            Ang = i / 100
            FracHr = Int((Ang - Int(Ang / 15) * 15) * 4) * 0.25 + Int(Ang / 15) * 15

            lgHr(j).H = FracHr / 15

            If flagGreenwich Then
                If lblEstOuest.Text = "Est" Then
                    LGi = (i - Int(lgCorrection * 100 / 125) * 125) / 100
                    LGi = Int((LGi - Int(LGi / 15) * 15) * 4) * 0.25 + Int(LGi / 15) * 15
                End If
                If lblEstOuest.Text = "Ouest" Then
                    LGi = (i + Int(lgCorrection * 100 / 125) * 125) / 100
                    LGi = Int((LGi - Int(LGi / 15) * 15) * 4) * 0.25 + Int(LGi / 15) * 15
                End If
                Tx1 = Int(LGi / 15)
                Tx2 = Int((LGi - (Val(Tx1) * 15)) * 4)
                ' Whole hours get the short label with flagHeure True. For 46.25° the label is
                ' "3h5m".
                If Int((LGi - (Val(Tx1) * 15)) * 4) = 0 Then
                    lgHr(j).Heure = Tx1 & "h"
                    lgHr(j).flagHeure = True
                Else
                    lgHr(j).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(j).flagHeure = False
                End If
                ' In Greenwich mode H is replaced by the shifted hour, while the geometry below
                ' still starts from the unshifted FracHr.
                lgHr(j).H = LGi / 15
            End If

            If flagGreenwich = False Then
                'L'heure de la longitude i
                Tx1 = Int(FracHr / 15)
                Tx2 = Int((FracHr - (Val(Tx1) * 15)) * 4)
                If Int((FracHr - (Val(Tx1) * 15)) * 4) = 0 Then
                    lgHr(j).Heure = Tx1 & "h"
                    lgHr(j).flagHeure = True
                Else
                    lgHr(j).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(j).flagHeure = False
                End If
            End If

            'CotAn(AngH) en radians
            CotAnHo = 1 / Tan(FracHr * JP_DDR)

            If flagGreenwich Then
                If lblEstOuest.Text = "Est" Then
                    CotAnHo = 1 / Tan(FracHr * JP_DDR + EpsiGrw)
                End If
                If lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1 / Tan(FracHr * JP_DDR - EpsiGrw)
                End If
            End If

            'Tan(Atab)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            'Atab en degrés
            Atab = Math.Atan(TanAtab) * JP_RDD

            'Gisement du Styloïde de Coin sur le Calepin
            Gisement = Origine - Atab
            ' The 9000 step sits next to the asymptote, so its direction is fixed at 90° from
            ' Origine instead of taken from Atan.
            If flagLgminSup And i = 9000 Then Gisement = Origine + 90

            'Les Reports
            If Atab >= 0 Then
                ' Report keeps its size within txtReport by switching to the cotangent once |tan|
                ' passes 1. When TanAtab is exactly 1 or -1 no branch runs and Rpt is not written
                ' for this line.
                If TanAtab < 1 Then
                    Report = TanAtab * Val(txtReport.Text)
                    lgHr(j).Rpt = Format(Report, "#0.0000")
                End If
                If TanAtab > 1 Then
                    Report = -1 / TanAtab * Val(txtReport.Text)
                    lgHr(j).Rpt = Format(Report, "#0.0000")
                End If
            End If
            If Atab < 0 Then
                If TanAtab > -1 Then
                    Report = TanAtab * Val(txtReport.Text)
                    lgHr(j).Rpt = Format(Report, "#0.0000")
                End If
                If TanAtab < -1 Then
                    Report = 1 / TanAtab * Val(txtReport.Text)
                    lgHr(j).Rpt = Format(Report, "#0.0000")
                End If
            End If

            ' Set after the reports, so only the angle text and the uses after this see -90°.
            If flagLgminSup And i = 9000 Then Atab = -90

            'L'Azimut horaire en degrés sexagésimaux ou en décimaux
            Tx1 = Int(Abs(Atab))
            Tx4 = Int((Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(Tx4, "00")
            Tx4 = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(Tx4, "00")
            ' Order matters: for an angle shown as zero the "0" line overwrites the minus sign, and
            ' the next line puts "+" back for positive angles. For -12.5 the text is "-12°30'00''".
            If Atab < 0 Then lgHr(j).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then lgHr(j).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then lgHr(j).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

            'Tan(Atab) avec la Cotangente si |TanAtab| > 1:
            If Abs(TanAtab) > 1 Then
                ' The reciprocal is stored once |tan| > 1 so the value stays within ±1. Exactly ±1
                ' keeps the tangent.
                lgHr(j).TgAhor = Format(1 / TanAtab, "#0.00000")
            End If
            If Abs(TanAtab) <= 1 Then
                lgHr(j).TgAhor = Format(TanAtab, "#0.00000")
            End If

            'Incrémenter le Gisement (en radians) de la Méridienne et du style (point d'accrochage):
            lgHr(j).P = Gisement * JP_DDR

            '---
            Tx1 = Int(Abs(Gisement))
            Tx4 = Int((Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(Tx4, "00")
            ' The sexagesimal text is built from Abs(Gisement) and carries no sign, while the grad
            ' text keeps it.
            If flagOptDegSex Then lgHr(j).APosition = Tx1 & "°" & Tx2 & "'"
            If flagOptDegSex = False Then
                'Conv en décimales
                Tx4 = Gisement * (10 / 9)
                ' Multiplying by 10/9 converts degrees to grads: 90° gives 100.00, matching the
                ' pinned value below.
                lgHr(j).APosition = Format(Tx4, "#.00")
            End If

            If flagLgminSup And i = CLng(LGmax) Then
                If flagOptDegSex Then
                    lgHr(j).APosition = "90°00'"
                    lgHr(j).Ahor = "+90°00'00''"
                Else
                    If flagOptDegSex = False Then
                        'Conv en décimales
                        Tx4 = Gisement * (10 / 9)
                        lgHr(j).APosition = "100.00"
                        lgHr(j).Ahor = "+90°00'00''"
                    End If
                End If
            End If

            'Ajouter le type d'échelle TxF > 1 ou TxF < 1 (ou = 1) à la variable de structure lgHr
            If Gisement >= 0 And Gisement <= 45 Then lgHr(j).TouC = "H"
            ' TouC is H within 45° of 0, 180 or 360 and V around 90 and 270. A Gisement outside 0
            ' to 380 leaves it unset.
            If Gisement > 45 And Gisement <= 135 Then lgHr(j).TouC = "V"
            If Gisement > 135 And Gisement <= 225 Then lgHr(j).TouC = "H"
            If Gisement > 225 And Gisement <= 315 Then lgHr(j).TouC = "V"
            If Gisement > 315 And Gisement <= 380 Then lgHr(j).TouC = "H"

            '****************************************DÉCLINAISONS 22 DEC, 21 JAN, NOV, FEV, OCT, MAR, SEP, AVR, AOU, MAI, JUI, JUIN *******************************************
            'Détermination des limites:

            'Limite pour les déclinaisons lorsque Atab > 90:
            LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * JP_DDR))

            'Les angles utiles:
            Dim EpsiA, EpsiB, DeltaP, RA, RB, RC, Q As Double

            'Angle AtSst (centre école de Dessin) - Atab en radians: (EpsiA)
            EpsiA = (AtSst - Atab * JP_DDR)

            'EpsiB, Segment SstB en mètres (=SstA x Sin EpsiA)
            EpsiB = Sst * Sin(EpsiA)

            'Segment AtB en mètres (=SstA x Cos EpsiA)
            DeltaP = Sst * Cos(EpsiA)

            '=========GRAND RB=============
            'Grand RB dans RtA1C1 (RA): (en mètres) :
            RA = Sqrt((EpsiB ^ 2) + (Sd ^ 2))

            'Tag (Angle RbA1S) Grand RbA1 / RA (RC):
            RB = Abs(Atan(RA / DeltaP))

            ' The JP_ values are in grads: π/200 converts them to radians, so 100 adds a right
            ' angle to RB.
            RC = RB + JP_DECE * JP_GR

            'Grand RC Jour-Ptoc max = RA x Tan RC + Re:
            Q = (RA * Tan(RC)) + DeltaP

            '============Déclinaison 22 Déc =============
            'RA x Tan RC + Re > Limite:
            If Q < LimiteHorizon And Q > LimRDec Then
                ' The order of the tests matters. The band between LimRDec and LimiteHorizon gives
                ' "o" first, then anything past LimRDec gives "x", then a negative Q gives "|",
                ' then below the horizon limit gives "o". Only a plain numeric Q is stored in A;
                ' every marker leaves 0.
                lgHr(j).Dec22 = "    o    "
                lgHr(j).A = 0
            ElseIf Q > LimRDec Then
                lgHr(j).Dec22 = "    x    "
                lgHr(j).A = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf Q < 0 Then
                lgHr(j).Dec22 = "    |    "
                lgHr(j).A = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf Q < LimiteHorizon Then
                lgHr(j).Dec22 = "    o    "
                lgHr(j).A = 0
            Else
                lgHr(j).Dec22 = Format(Q, "#0.0000")
                lgHr(j).A = Q
            End If
            '=============================================

            '=========PETIT RC=============
            RC = RB + JP_JAN_NOV * JP_GR

            'Grand RC  Jour-Ptoc max = RA x Tan RC + Re:
            Q = (RA * Tan(RC)) + DeltaP

            '============Déclinaison 21 Jan à Nov=============
            'RA x Tan RC + Re > Limite:
            If Q < LimiteHorizon And Q > LimRDec Then
                lgHr(j).Jan21Nov = "    o    "
                lgHr(j).B = 0
            ElseIf Q > LimRDec Then
                lgHr(j).Jan21Nov = "    x    "
                lgHr(j).B = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf Q < 0 Then
                lgHr(j).Jan21Nov = "    |    "
                lgHr(j).PtocMax = LimRDec
                lgHr(j).B = 0
            ElseIf Q < LimiteHorizon Then
                lgHr(j).Jan21Nov = "    o    "
                lgHr(j).B = 0
            Else
                lgHr(j).Jan21Nov = Format(Q, "#0.0000")
                lgHr(j).B = Q
            End If
            '=============================================

            '============Déclinaison 21 Fev à Oct=============
            RC = RB + JP_FEV_OCT * JP_GR

            'Grand RC  Jour-Ptoc max = RA x Tan RC + Re:
            Q = (RA * Tan(RC)) + DeltaP

            'RA x Tan RC + Re > Limite:
            If Q < LimiteHorizon And Q > LimRDec Then
                lgHr(j).Fev21Oct = "    o    "
                lgHr(j).C = 0
            ElseIf Q > LimRDec Then
                lgHr(j).Fev21Oct = "    x    "
                lgHr(j).C = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf Q < 0 Then
                lgHr(j).Fev21Oct = "    |    "
                lgHr(j).C = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf Q < LimiteHorizon Then
                lgHr(j).Fev21Oct = "    o    "
                lgHr(j).C = 0
            Else
                lgHr(j).Fev21Oct = Format(Q, "#0.0000")
                lgHr(j).C = Q
            End If
            '=============================================

            '============Déclinaison Mar 21 à Sep=============
            RC = RB + JP_MAR_SEP * JP_GR

            'Grand RC  Jour-Ptoc max = RA x Tan RC + Re:
            Q = (RA * Tan(RC)) + DeltaP

            'RA x Tan RC + Re > Limite:
            If Q < LimiteHorizon And Q > LimRDec Then
                lgHr(j).Mar21Sep = "    o    "
                lgHr(j).D = 0
            ElseIf Q > LimRDec Then
                lgHr(j).Mar21Sep = "    x    "
                lgHr(j).D = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf Q < 0 Then
                lgHr(j).Mar21Sep = "    |    "
                lgHr(j).D = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf Q < LimiteHorizon Then
                lgHr(j).Mar21Sep = "    o    "
                lgHr(j).D = 0
            Else
                lgHr(j).Mar21Sep = Format(Q, "#0.0000")
                lgHr(j).D = Q
            End If
            '=============================================

            '============Déclinaison Avr 21 à Aou=============
            RC = RB + JP_AVR_AOU * JP_GR

            'Grand RC  Jour-Ptoc max = RA x Tan RC + Re:
            Q = (RA * Tan(RC)) + DeltaP

            'RA x Tan RC + Re > Limite:
            If Q < LimiteHorizon And Q > LimRDec Then
                lgHr(j).Avr21Aou = "    o    "
                lgHr(j).E = 0
            ElseIf Q > LimRDec Then
                lgHr(j).Avr21Aou = "    x    "
                lgHr(j).E = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf Q < 0 Then
                lgHr(j).Avr21Aou = "    |    "
                lgHr(j).E = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf Q < LimiteHorizon Then
                lgHr(j).Avr21Aou = "    o    "
                lgHr(j).E = 0
            Else
                lgHr(j).Avr21Aou = Format(Q, "#0.0000")
                lgHr(j).E = Q
            End If
            '=============================================

            '============Déclinaison Mai 21 à Jui=============
            RC = RB + JP_MAI_JUIL * JP_GR

            'Grand RC  Jour-Ptoc max = RA x Tan RC + Re:
            Q = (RA * Tan(RC)) + DeltaP

            'RA x Tan RC + Re > Limite:
            If Q < LimiteHorizon And Q > LimRDec Then
                lgHr(j).Mai21Jui = "    o    "
                lgHr(j).F = 0
            ElseIf Q > LimRDec Then
                lgHr(j).Mai21Jui = "    x    "
                lgHr(j).F = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf Q < 0 Then
                lgHr(j).Mai21Jui = "    |    "
                lgHr(j).F = 0
                lgHr(j).PtocMax = LimRDec
            ElseIf Q < LimiteHorizon Then
                lgHr(j).Mai21Jui = "    o    "
                lgHr(j).F = 0
            Else
                lgHr(j).Mai21Jui = Format(Q, "#0.0000")
                lgHr(j).F = Q
            End If
            '=============================================

            '============Solstice d'été=============
            RC = RB + JP_JUIN * JP_GR

            'Grand RC  Jour-Ptoc max = RA x Tan RC + Re:
            Q = (RA * Tan(RC)) + DeltaP

            'RA x Tan RC + Re > Limite:
            If Q < LimiteHorizon And Q > LimRDec Then
                lgHr(j).Juin21 = "    o    "
                lgHr(j).G = 0
            ElseIf Q > LimRDec Then
                ' Unlike the other dates, this block never sets PtocMax, so it keeps whatever
                ' value it already held.
                lgHr(j).Juin21 = "    x    "
                lgHr(j).G = 0
            ElseIf Q < 0 Then
                lgHr(j).Juin21 = "    |    "
                lgHr(j).G = 0
            ElseIf Q < LimiteHorizon Then
                lgHr(j).Juin21 = "    o    "
                lgHr(j).G = 0
            Else
                lgHr(j).Juin21 = Format(Q, "#0.0000")
                lgHr(j).G = Q
            End If
            '*********************************************************************************************************************************************

            'Pointer au prochain indice
            j += 1

        Next i

        ' Set before the two calls, so it is already true while they run on the filled lgHr.
        flagLigneDeclinaison = True
        FiltreHeuresSolairesNORD()
        xyRapporteur()
    End Sub

End Class
