' Fills the shared Ani table for a north-hemisphere dial and then hands it to FiltrerLaCourbe.
' Each row is one 1.25° step of hour angle and holds an hour label, the tabular azimuth and its
' tangent, a report length, a position angle and a shadow height. Each method makes two passes
' over AniHmin..AniHMax, counted in hundredths of a degree: the first pass trims the range to
' where the computed azimuth stays continuous, and the second resizes Ani and fills it. Both
' methods read many shared values and the Est/Ouest label on frmParamCadran, so these must be set
' before either is called. HémiNordMéridional differs from HémiNordFaceSud only in not setting
' TouC during the report step and not taking the supplement of the shadow's polar angle.
Partial Public Class frmAnniversaire
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' South-facing variant: besides the common table, each row gets TouC "T" or "C" from the
    ''' report step. The shadow angle is replaced by its supplement when RécupPosStyle and the
    ''' position angle differ by 90° or more.
    ''' </summary>
    Private Sub HémiNordFaceSud()
        '**********************************************

        Dim HdTc As Double
        Dim Kh As Double
        Dim FauxHd As Double
        Dim Hoptmin As Double
        Dim Hoptmax As Double
        Dim HdAni As Double
        Dim i As Long
        Dim DeltaTx As Double
        Dim AtSst2 As Double
        Dim PtSst2 As Double
        Dim Sst2 As Double
        Dim TétaArcTg As Double
        Dim HauteurGnomon As Double
        Dim dp As Double
        Dim PrécédentAtab As Double
        Dim inv As Integer
        Dim Début As Long
        Dim Fin As Long
        Dim Milieu As Long
        Dim flagPôleN As Boolean

        '**************************
        ' L'HEMISPHERE NORD FACE AU SUD
        '**************************
        Hoptmin = AniHmin
        Hoptmax = AniHMax

        ' Provisional size for the first pass only. ReDim without Preserve discards earlier rows,
        ' and Ani is replaced again once the range is trimmed.
        upAni = (Hoptmax - Hoptmin) / 125

        ReDim Ani(upAni)

        Début = Hoptmin
        Fin = Hoptmax

        PrécédentAtab = 0

        ' Midpoint of the requested range, used to decide which bound a discontinuity moves. For
        ' example, 3000..15000 gives 9000. A jump found exactly at Milieu moves neither bound.
        Milieu = Int((Hoptmax + Hoptmin) / 2) / 125 * 125

        For i = Hoptmin To Hoptmax Step 125
            HdAni = i / 100
            ' Snaps the angle down to a quarter degree inside its 15° block. For example, i = 9125
            ' gives HdAni = 91.25, Int(91.25/15)*15 = 90 and Int(1.25*4)*0.25 = 1.25, so Kh =
            ' 91.25. Steps of 1.25° are already quarter multiples, so they pass through unchanged.
            Kh = Int((HdAni - Int(HdAni / 15) * 15) * 4) * 0.25 + Int(HdAni / 15) * 15

            CotAnHo = 1 / Math.Tan(Kh * JP_DDR)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            ' Math.Atan only returns values between -90 and +90. When the denominator changes
            ' sign, Atab flips by nearly 180°, and the > 90 test below catches that. The first
            ' step cannot trigger it, because PrécédentAtab starts at 0.
            Atab = Math.Atan(TanAtab) * JP_RDD

            If Math.Abs(PrécédentAtab - Atab) > 90 Then
                If i < Milieu Then
                    ' A jump at 91.25° before the midpoint keeps the 90° row as the new start and
                    ' marks it as the pole row. A jump anywhere else before the midpoint starts
                    ' the range one step after it. A later jump overwrites an earlier Début.
                    If i = 9125 Then
                        Début = i - 125
                        flagPôleN = True
                    End If
                    If i <> 9125 Then
                        Début = i + 125
                    End If
                ElseIf i > Milieu Then
                    ' A jump after the midpoint ends the range one step before it.
                    Fin = i - 125
                End If

            End If
            PrécédentAtab = Atab

        Next i

        If flagGreenwich = False Then
            Hoptmin = Début
            Hoptmax = Fin
        End If

        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                ' The longitude correction is taken in whole 1.25° steps. For example,
                ' lgCorrection = 2.3 gives Int(230/125)*125 = 125. Both bounds shift by the same
                ' amount, so the size computed below equals (Fin - Début)/125 + 2.
                Hoptmin = Début - Int(lgCorrection * 100 / 125) * 125
                Hoptmax = Fin - Int(lgCorrection * 100 / 125) * 125
            End If

            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                Hoptmin = Début + Int(lgCorrection * 100 / 125) * 125
                Hoptmax = Fin + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        ' The loop fills (Fin - Début)/125 + 1 rows from index 0, so the last two of the upAni + 1
        ' slots keep their default values.
        upAni = (Hoptmax - Hoptmin) / 125 + 2

        ReDim Ani(upAni)

        ' The loop runs over the unshifted range. The Greenwich shift only reaches the hour labels
        ' through FauxHd and the azimuth through EpsiGrw.
        Hoptmin = Début
        Hoptmax = Fin

        inv = 0

        For i = Hoptmin To Hoptmax Step 125
            HdAni = i / 100
            Kh = Int((HdAni - Int(HdAni / 15) * 15) * 4) * 0.25 + Int(HdAni / 15) * 15

            Ani(inv).H = Kh / 15

            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then

                    ' Example: i = 4500, Est, with a 125 shift gives 43.75°. The label becomes
                    ' Int(43.75/15) = 2 and Int(13.75*4) = 55, which is "2h55m".
                    FauxHd = (i - Int(lgCorrection * 100 / 125) * 125) / 100
                    FauxHd = Int((FauxHd - Int(FauxHd / 15) * 15) * 4) * 0.25 + Int(FauxHd / 15) * 15

                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    FauxHd = (i + Int(lgCorrection * 100 / 125) * 125) / 100
                    FauxHd = Int((FauxHd - Int(FauxHd / 15) * 15) * 4) * 0.25 + Int(FauxHd / 15) * 15

                End If

                Tx1 = Int(FauxHd / 15)
                Tx2 = Int((FauxHd - Val(Tx1) * 15) * 4)

                ' flagHeure marks whole hours, where the minutes part is 0 and the label has no
                ' "m".
                If Int((FauxHd - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(inv).Heure = Tx1 & "h"
                    Ani(inv).flagHeure = True
                Else
                    Ani(inv).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(inv).flagHeure = False
                End If

                ' In Greenwich mode H is overwritten with the shifted hour, so the Kh/15 value set
                ' above only survives in local mode.
                Ani(inv).H = FauxHd / 15

            End If

            If flagGreenwich = False Then

                Tx1 = Int(Kh / 15)
                Tx2 = Int((Kh - Val(Tx1) * 15) * 4)

                If Int((Kh - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(inv).Heure = Tx1 & "h"
                    Ani(inv).flagHeure = True
                Else
                    Ani(inv).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(inv).flagHeure = False
                End If
            End If

            'Calcul Azimut tabulaire de soleil
            CotAnHo = 1 / Math.Tan(Kh * JP_DDR)
            If flagGreenwich And frmParamCadran.lblEstOuest.Text = "Est" Then
                ' EpsiGrw is added to an angle already in radians, so it must be in radians too.
                ' Est adds it and Ouest subtracts it.
                CotAnHo = 1 / Math.Tan(Kh * JP_DDR + EpsiGrw)
            End If
            If flagGreenwich And frmParamCadran.lblEstOuest.Text = "Ouest" Then
                CotAnHo = 1 / Math.Tan(Kh * JP_DDR - EpsiGrw)
            End If

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * JP_RDD

            ' At the 90° pole row the line after this replaces the position angle with Origine +
            ' 90.
            Gisement = Origine - Atab

            If flagPôleN And i = 9000 Then
                Gisement = Origine + 90
            End If

            ' The report uses whichever of the tangent and its inverse has magnitude below 1. Both
            ' "C" branches give a negative Report: TanAtab = 2 with AniReport = 10 gives -5, and
            ' TanAtab = -2 gives -5. A tangent of exactly ±1 leaves Rpt and TouC unchanged.
            If Atab >= 0 Then
                If TanAtab < 1 Then
                    Report = TanAtab * AniReport
                    Ani(inv).Rpt = Format(Report, "#0.0000")
                    Ani(inv).TouC = "T"

                End If
                If TanAtab > 1 Then
                    Report = -(1 / TanAtab * AniReport)
                    Ani(inv).Rpt = Format(Report, "#0.0000")
                    Ani(inv).TouC = "C"

                End If
            End If

            If Atab < 0 Then
                If TanAtab > -1 Then
                    Report = TanAtab * AniReport
                    Ani(inv).Rpt = Format(Report, "#0.0000")
                    Ani(inv).TouC = "T"

                End If
                If TanAtab < -1 Then
                    Report = 1 / TanAtab * AniReport
                    Ani(inv).Rpt = Format(Report, "#0.0000")
                    Ani(inv).TouC = "C"

                End If
            End If

            If flagPôleN And i = 9000 Then
                ' This is forced only after the report was computed, so Rpt uses the computed
                ' tangent while the labels below show -90.
                Atab = -90
            End If

            'Formatage Atab
            Tx1 = Int(Math.Abs(Atab))
            ' Degrees, minutes and seconds are truncated, not rounded. For example, Atab = -12.5
            ' gives "12", "30" and "00".
            dp = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(dp, "00")
            dp = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(dp, "00")

            ' These tests run in order and later ones overwrite earlier ones. Between -1 and 0 the
            ' "-" is kept; between 0 and 1 the "+" test runs last and wins.
            If Atab < 0 Then
                Ani(inv).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                Ani(inv).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If
            If Atab > 0 Then
                Ani(inv).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If

            ' TgAhor stores whichever of the tangent and its inverse has magnitude at most 1,
            ' matching the report choice above.
            If Math.Abs(TanAtab) > 1 Then
                Ani(inv).TgAhor = Format(1 / TanAtab, "#0.00000")
            End If
            If Math.Abs(TanAtab) <= 1 Then
                Ani(inv).TgAhor = Format(TanAtab, "#0.00000")
            End If

            ' P holds the position angle in radians for later use. APosition holds it as text.
            Ani(inv).P = Gisement * JP_DDR

            'Formatage Gisement
            Tx1 = Int(Math.Abs(Gisement))
            dp = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(dp, "00")
            If flagOptDegSex = True Then
                Ani(inv).APosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                ' The alternate unit scales degrees by 60/54, so 90 becomes "100.00". The "#.00"
                ' format drops the leading zero below 1.
                dp = Gisement * (60 / 54)
                Ani(inv).APosition = Format(dp, "#.00")
            End If

            ' These sectors overwrite the "T"/"C" set by the report step. A position angle below 0
            ' or above 380 keeps that earlier value.
            If Gisement >= 0 And Gisement <= 45 Then
                Ani(inv).TouC = "H"
            End If

            If Gisement > 45 And Gisement <= 135 Then
                Ani(inv).TouC = "V"
            End If

            If Gisement > 135 And Gisement <= 225 Then
                Ani(inv).TouC = "H"
            End If

            If Gisement > 225 And Gisement <= 315 Then
                Ani(inv).TouC = "V"
            End If

            If Gisement > 315 And Gisement <= 380 Then
                Ani(inv).TouC = "H"
            End If

            ' The limit grows as Atab nears ±90°, because the cosine in the divisor nears zero.
            LimiteHorizon = Math.Abs((DeltaHorizon) / Math.Cos(Atab * JP_DDR))

            'Soleil2
            'Calcul coordonnées polaires du stylet Sst
            TétaArcTg = (AtSst - Atab * JP_DDR)
            ' Kh is reused here as a length along the style. The next step recomputes it from i,
            ' so the hour value is not needed past this point.
            HdTc = Sst * Math.Sin(TétaArcTg)
            Kh = Sst * Math.Cos(TétaArcTg)

            'Calcul de la longueur de l'ombre du stylet

            Sst2 = Math.Sqrt((HdTc) ^ 2 + (Sd) ^ 2)

            'Calcul de l'angle polaire Teta2 de l'ombre du stylet

            PtSst2 = Math.Abs(Math.Atan((Sst2) / Kh))

            ' Past 90° from the style position, the shadow's polar angle is taken on the obtuse
            ' side.
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then PtSst2 = JP_Pi - PtSst2

            'Appliquer la déclinaison
            '*******************************

            DeltaTx = DécliAni * JP_DDR

            AtSst2 = PtSst2 + DeltaTx
            HauteurGnomon = Sst2 * Math.Tan(AtSst2) + Kh
            ' The order of the tests matters. Heights between LimRDec and LimiteHorizon show "o".
            ' Other heights above LimRDec show "x". Negative heights show "|". Only the remaining
            ' valid heights store a number in A; every marker stores A = 0.
            If HauteurGnomon < LimiteHorizon And HauteurGnomon > LimRDec Then
                Ani(inv).PAni = "    o    "
                Ani(inv).A = 0
            ElseIf HauteurGnomon > LimRDec Then
                Ani(inv).PAni = "    x    "
                Ani(inv).A = 0
            ElseIf HauteurGnomon < 0 Then
                Ani(inv).PAni = "    |    "
                Ani(inv).A = 0
            ElseIf HauteurGnomon < LimiteHorizon Then
                Ani(inv).PAni = "    o    "
                Ani(inv).A = 0
            Else
                Ani(inv).PAni = Format(HauteurGnomon, "#0.0000")
                Ani(inv).A = HauteurGnomon
            End If

            inv = inv + 1
        Next i

        ' Runs only after every row from Début to Fin has been written.
        FiltrerLaCourbe()

    End Sub

    ''' <summary>
    ''' Meridional variant: it builds the same table, but TouC comes only from the position-angle
    ''' sectors, and the shadow angle is never replaced by its supplement.
    ''' </summary>
    Private Sub HémiNordMéridional()
        '**********************************************
        'L'HÉMISPHERE NORD MÉRIDIONAL
        '**********************************************
        Dim HdTc As Double
        Dim Kh As Double
        Dim FauxHd As Double
        Dim Hoptmin As Double
        Dim Hoptmax As Double
        Dim HdAni As Double
        Dim i As Long
        Dim DeltaTx As Double
        Dim AtSst2 As Double
        Dim PtSst2 As Double
        Dim Sst2 As Double
        Dim TétaArcTg As Double
        Dim HauteurGnomon As Double
        Dim dp As Double
        Dim PrécédentAtab As Double
        Dim inv As Integer
        Dim Début As Long
        Dim Fin As Long
        Dim Milieu As Long
        Dim flagPôleN As Boolean

        '******************

        Hoptmin = AniHmin
        Hoptmax = AniHMax

        upAni = (Hoptmax - Hoptmin) / 125
        ReDim Ani(upAni)

        Début = Hoptmin
        Fin = Hoptmax

        PrécédentAtab = 0

        ' Same midpoint rule as the south-facing pass: a jump before Milieu moves Début and a jump
        ' after it moves Fin.
        Milieu = Int((Hoptmax + Hoptmin) / 2) / 125 * 125

        For i = Hoptmin To Hoptmax Step 125
            HdAni = i / 100
            Kh = Int((HdAni - Int(HdAni / 15) * 15) * 4) * 0.25 + Int(HdAni / 15) * 15

            CotAnHo = 1 / Math.Tan(Kh * JP_DDR)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * JP_RDD

            If Math.Abs(PrécédentAtab - Atab) > 90 Then
                If i < Milieu Then
                    ' The 90° row is kept as a pole row only when the jump is found at 91.25°.
                    If i = 9125 Then
                        Début = i - 125
                        flagPôleN = True
                    End If
                    If i <> 9125 Then
                        Début = i + 125
                    End If
                ElseIf i > Milieu Then
                    Fin = i - 125
                End If

            End If
            PrécédentAtab = Atab

        Next i

        If flagGreenwich = False Then
            Hoptmin = Début
            Hoptmax = Fin
        End If

        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                Hoptmin = Début - Int(lgCorrection * 100 / 125) * 125
                Hoptmax = Fin - Int(lgCorrection * 100 / 125) * 125
            End If

            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                Hoptmin = Début + Int(lgCorrection * 100 / 125) * 125
                Hoptmax = Fin + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        ' Two slots beyond the filled rows, as in the south-facing variant.
        upAni = (Hoptmax - Hoptmin) / 125 + 2
        ReDim Ani(upAni)

        Hoptmin = Début
        Hoptmax = Fin

        inv = 0
        'REPORT DES HEURES PLATES

        For i = Hoptmin To Hoptmax Step 125
            HdAni = i / 100
            Kh = Int((HdAni - Int(HdAni / 15) * 15) * 4) * 0.25 + Int(HdAni / 15) * 15

            Ani(inv).H = Kh / 15

            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then

                    ' The shifted angle feeds only the hour label and H. The azimuth uses the
                    ' unshifted Kh plus EpsiGrw.
                    FauxHd = (i - Int(lgCorrection * 100 / 125) * 125) / 100
                    FauxHd = Int((FauxHd - Int(FauxHd / 15) * 15) * 4) * 0.25 + Int(FauxHd / 15) * 15

                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    FauxHd = (i + Int(lgCorrection * 100 / 125) * 125) / 100
                    FauxHd = Int((FauxHd - Int(FauxHd / 15) * 15) * 4) * 0.25 + Int(FauxHd / 15) * 15

                End If

                Tx1 = Int(FauxHd / 15)
                Tx2 = Int((FauxHd - Val(Tx1) * 15) * 4)

                If Int((FauxHd - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(inv).Heure = Tx1 & "h"
                    Ani(inv).flagHeure = True
                Else
                    Ani(inv).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(inv).flagHeure = False
                End If

                Ani(inv).H = FauxHd / 15

            End If

            If flagGreenwich = False Then

                Tx1 = Int(Kh / 15)
                Tx2 = Int((Kh - Val(Tx1) * 15) * 4)

                If Int((Kh - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(inv).Heure = Tx1 & "h"
                    Ani(inv).flagHeure = True
                Else
                    Ani(inv).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(inv).flagHeure = False
                End If
            End If

            'Calcul Azimut tabulaire de soleil
            CotAnHo = 1 / Math.Tan(Kh * JP_DDR)
            If flagGreenwich And frmParamCadran.lblEstOuest.Text = "Est" Then
                CotAnHo = 1 / Math.Tan(Kh * JP_DDR + EpsiGrw)
            End If
            If flagGreenwich And frmParamCadran.lblEstOuest.Text = "Ouest" Then
                CotAnHo = 1 / Math.Tan(Kh * JP_DDR - EpsiGrw)
            End If

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * JP_RDD

            Gisement = Origine - Atab

            If flagPôleN And i = 9000 Then
                Gisement = Origine + 90
            End If

            ' No TouC is set in this report step, so a position angle outside 0..380 leaves TouC
            ' at its default.
            If Atab >= 0 Then
                If TanAtab < 1 Then
                    Report = TanAtab * AniReport
                    Ani(inv).Rpt = Format(Report, "#0.0000")
                End If
                If TanAtab > 1 Then
                    Report = -(1 / TanAtab * AniReport)
                    Ani(inv).Rpt = Format(Report, "#0.0000")
                End If
            End If

            If Atab < 0 Then
                If TanAtab > -1 Then
                    Report = TanAtab * AniReport
                    Ani(inv).Rpt = Format(Report, "#0.0000")
                End If
                If TanAtab < -1 Then
                    Report = 1 / TanAtab * AniReport
                    Ani(inv).Rpt = Format(Report, "#0.0000")
                End If
            End If

            If flagPôleN And i = 9000 Then
                Atab = -90
            End If

            'Formatage Atab
            Tx1 = Int(Math.Abs(Atab))
            dp = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(dp, "00")
            dp = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(dp, "00")

            ' Later tests overwrite earlier ones: between -1 and 0 the "-" is kept, and between 0
            ' and 1 "+" wins.
            If Atab < 0 Then
                Ani(inv).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                Ani(inv).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If
            If Atab > 0 Then
                Ani(inv).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            End If

            If Math.Abs(TanAtab) > 1 Then
                Ani(inv).TgAhor = Format(1 / TanAtab, "#0.00000")
            End If
            If Math.Abs(TanAtab) <= 1 Then
                Ani(inv).TgAhor = Format(TanAtab, "#0.00000")
            End If

            Ani(inv).P = Gisement * JP_DDR

            'Formatage Gisement
            Tx1 = Int(Math.Abs(Gisement))
            dp = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(dp, "00")

            If flagOptDegSex = True Then

                Ani(inv).APosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                dp = Gisement * (60 / 54)
                Ani(inv).APosition = Format(dp, "#.00")
            End If

            If Gisement >= 0 And Gisement <= 45 Then
                Ani(inv).TouC = "H"
            End If

            If Gisement > 45 And Gisement <= 135 Then
                Ani(inv).TouC = "V"
            End If

            If Gisement > 135 And Gisement <= 225 Then
                Ani(inv).TouC = "H"
            End If

            If Gisement > 225 And Gisement <= 315 Then
                Ani(inv).TouC = "V"
            End If

            If Gisement > 315 And Gisement <= 380 Then
                Ani(inv).TouC = "H"
            End If

            LimiteHorizon = Math.Abs((DeltaHorizon) / Math.Cos(Atab * JP_DDR))

            'Soleil2
            'Calcul coordonnées polaires du stylet Sst
            TétaArcTg = (AtSst - Atab * JP_DDR)
            HdTc = Sst * Math.Sin(TétaArcTg)
            ' Kh again switches from an hour angle to a length along the style.
            Kh = Sst * Math.Cos(TétaArcTg)

            'Calcul de la longueur de l'ombre du stylet

            Sst2 = Math.Sqrt((HdTc) ^ 2 + (Sd) ^ 2)

            'Calcul de l'angle polaire Teta2 de l'ombre du stylet

            PtSst2 = Math.Abs(Math.Atan((Sst2) / Kh))

            'Appliquer la déclinaison
            '*******************************

            DeltaTx = DécliAni * JP_DDR

            ' Without a supplement step, PtSst2 stays between 0 and π/2 before the declination
            ' offset is added.
            AtSst2 = PtSst2 + DeltaTx
            HauteurGnomon = Sst2 * Math.Tan(AtSst2) + Kh
            ' Same classification order as the south-facing variant: the "o" band between LimRDec
            ' and the horizon limit takes priority over "x".
            If HauteurGnomon < LimiteHorizon And HauteurGnomon > LimRDec Then
                Ani(inv).PAni = "    o    "
                Ani(inv).A = 0
            ElseIf HauteurGnomon > LimRDec Then
                Ani(inv).PAni = "    x    "
                Ani(inv).A = 0
            ElseIf HauteurGnomon < 0 Then
                Ani(inv).PAni = "    |    "
                Ani(inv).A = 0
            ElseIf HauteurGnomon < LimiteHorizon Then
                Ani(inv).PAni = "    o    "
                Ani(inv).A = 0
            Else
                Ani(inv).PAni = Format(HauteurGnomon, "#0.0000")
                Ani(inv).A = HauteurGnomon
            End If

            inv = inv + 1
        Next i

        ' Called once the whole trimmed range is written.
        FiltrerLaCourbe()

    End Sub

End Class
