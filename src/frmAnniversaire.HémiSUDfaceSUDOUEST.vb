' Builds the Ani table for a south-hemisphere dial facing south-west, one row per step of 125 in
' Heur, which holds hundredths of a degree, so each step is 1.25° or five minutes of time. A first
' pass over AniHmin to AniHMax watches the hour-line azimuth for jumps of more than 90° to choose
' the first and last steps. Ani is then resized, and a second pass fills each row with the hour
' label, azimuth and its tangent, report, position, H/V flag and the PAni/A value. Shared fields
' such as CosLat, SinDec, Sst, Sd and the frmParamCadran inputs are read, so they must hold
' current values. FiltrerLaCourbe runs once on the filled table.
Imports System.Math

Partial Public Class frmAnniversaire
    Inherits System.Windows.Forms.Form


    Private Sub HémiSUDfaceSUDOUEST()
        Dim Heur As Long
        Dim Rang As Integer
        Dim Deg As Double
        Dim Dg As Double
        Dim CoRetAni As Double
        Dim Grd As Double
        Dim H1 As Double
        Dim V1 As Double
        Dim xb As Double
        Dim AlphaRad As Double
        Dim AngStyle As Double
        Dim TanVisée As Double
        Dim AzSst As Double
        Dim Tn As Double
        Dim year As Long
        Dim ymin As Double
        Dim ymax As Double
        Dim hja As Double
        Dim limi As Long
        Dim millFous As Long

        ymin = AniHmin
        ymax = AniHMax
        ' Provisional size only; Ani is resized again once the real first and last steps are
        ' known.
        upAni = (ymax - ymin) / 125
        ReDim Ani(upAni)
        ' Defaults put the range one step in from each end; the scan below only moves these when
        ' it finds a jump.
        year = CLng(ymin) + 125
        limi = CLng(ymax) - 125
        hja = 0
        ' Because "/" is floating division here, dividing by 125 and multiplying back gives the
        ' truncated midpoint, e.g. ymin 0 and ymax 36000 give 18000.
        millFous = (Int((ymax + ymin) / 2) / 125) * 125

        For Heur = ymin To ymax Step 125
            Deg = Heur / 100
            ' Truncates the part within each 15° block to a multiple of 0.25° (one minute of
            ' time), e.g. Deg 47.3 gives 45 + Int(9.2)*0.25 = 47.25.
            Dg = (Int((Deg - Int(Deg / 15) * 15) * 4)) * 0.25 + Int(Deg / 15) * 15
            CotAnHo = 1 / (Tan(Dg * JP_DDR))
            ' calcul de la tangente de Atab
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            ' calcul de l'azimut de la Tab en degrés (Arctangente) sans tenir compte de l'"Origine"
            Atab = Atan(TanAtab) * JP_RDD
            If (Déclinaison > 0) And (Atab > 0) Then Atab = -(90 + (90 - Atab))
            If (Déclinaison < 0) And (Atab < 0) Then Atab = 90 + Atab + 90
            ' hja starts at 0, so the first step counts as a jump if |Atab| exceeds 90. A later
            ' jump overwrites an earlier one, so the last jump before the midpoint sets the start
            ' and the last one after it sets the end.
            If Math.Abs(hja - Atab) > 90 Then
                If Heur < millFous Then
                    If Heur = 9125 Then
                        year = Heur - 125
                    Else
                        year = Heur
                    End If
                ElseIf Heur > millFous Then
                    limi = Heur - 125
                End If
            End If

            hja = Atab
        Next
        If flagGreenwich = False Then
            H1 = year
            V1 = limi
        End If
        If flagGreenwich Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                H1 = year - Int(lgCorrection * 100 / 125) * 125
                V1 = limi - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                H1 = year + Int(lgCorrection * 100 / 125) * 125
                V1 = limi + Int(lgCorrection * 100 / 125) * 125
            End If
        End If
        H1 = year
        V1 = limi
        ' One row per step plus a spare, e.g. year 1250 and limi 2500 give 10 + 2 = 12, so indices
        ' 0..12, of which the loop fills 0..10.
        upAni = (V1 - H1) / 125 + 2
        ReDim Ani(upAni)
        H1 = year
        V1 = limi
        Rang = 0
        ' The For bounds are evaluated once, so reusing H1 and V1 inside the loop does not change
        ' the range.
        For Heur = H1 To V1 Step 125
            Deg = Heur / 100
            Dg = (Int((Deg - (Int(Deg / 15)) * 15) * 4)) * 0.25 + Int(Deg / 15) * 15
            Ani(Rang).H = Dg / 15
            If flagGreenwich Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    ' The shift is lgCorrection in whole 1.25° steps, e.g. 3 gives Int(2.4) = 2
                    ' steps = 2.5° = 10 minutes. It changes only the label and H, while Dg still
                    ' drives the geometry.
                    CoRetAni = (Heur - Int(lgCorrection * 100 / 125) * 125) / 100
                    CoRetAni = (Int((CoRetAni - (Int(CoRetAni / 15)) * 15) * 4)) * 0.25 + Int(CoRetAni / 15) * 15
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    CoRetAni = (Heur + Int(lgCorrection * 100 / 125) * 125) / 100
                    CoRetAni = (Int((CoRetAni - (Int(CoRetAni / 15)) * 15) * 4)) * 0.25 + Int(CoRetAni / 15) * 15
                End If
                Tx1 = Int(CoRetAni / 15)
                Tx2 = (Int((CoRetAni - Val(Tx1) * 15) * 4))
                ' flagHeure marks whole hours, e.g. 46.25° gives Tx1 3 and Tx2 5, so "3h5m" with
                ' the flag False.
                If (Int((CoRetAni - Val(Tx1) * 15) * 4)) = 0 Then
                    Ani(Rang).Heure = Tx1 & "h"
                    Ani(Rang).flagHeure = True
                Else
                    Ani(Rang).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(Rang).flagHeure = False
                End If
                Ani(Rang).H = CoRetAni / 15
            End If
            If flagGreenwich = False Then
                Tx1 = Int(Dg / 15)
                Tx2 = (Int((Dg - Val(Tx1) * 15) * 4))
                If (Int((Dg - Val(Tx1) * 15) * 4)) = 0 Then
                    Ani(Rang).Heure = Tx1 & "h"
                    Ani(Rang).flagHeure = True
                Else
                    Ani(Rang).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(Rang).flagHeure = False
                End If
            End If
            CotAnHo = 1 / (Tan(Dg * JP_DDR))
            ' For a Greenwich correction, the angle is offset by EpsiGrw, added for Est and
            ' subtracted for Ouest.
            If flagGreenwich And (frmParamCadran.lblEstOuest.Text = "Est") Then CotAnHo = 1 / (Tan((Dg * JP_DDR) + EpsiGrw))
            If flagGreenwich And (frmParamCadran.lblEstOuest.Text = "Ouest") Then CotAnHo = 1 / (Tan((Dg * JP_DDR) - EpsiGrw))
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Atan(TanAtab) * JP_RDD

            ' Maps Atab to a bearing: up to 180° it lands in 180..270 or 270..360, and past 180°
            ' in 90..180 or 0..90.
            If (Deg <= 180) And (Atab > 0) Then Origine = 180
            If (Deg <= 180) And (Atab <= 0) Then Origine = 360
            If (Deg > 180) And (Atab < 0) Then Origine = 180
            If (Deg > 180) And (Atab >= 0) Then Origine = 0
            Gisement = Origine + Atab
            ' Each quadrant uses the tangent or the cotangent, whichever is smaller, scaled by
            ' txtReport. Rpt is written only for Gisement up to 270.
            If Gisement >= 0 And Gisement <= 90 Then
                If Atab < 45 Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                If Atab > 45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))

                Ani(Rang).Rpt = Format(Report, "#0.0000 ")

            End If
            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab < -45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                Ani(Rang).Rpt = Format(Report, "#0.0000 ")
            End If
            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab > 45 Then Report = +(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                Ani(Rang).Rpt = Format(Report, "#0.0000 ")
            End If
            ' calcul des coordonnées en DMS de l'azimut Atab
            Tx1 = Int(Abs(Atab))
            ' Degrees, minutes and seconds of |Atab|, e.g. -12.5 gives "12", "30", "00", so
            ' "-12°30'00''".
            Tn = Int((Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(Tn, "00")
            Tn = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(Tn, "00")
            If Atab < 0 Then Ani(Rang).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            ' This runs after the minus-sign line and only for an angle shown as zero. The
            ' next line restores "+" for positive values.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Ani(Rang).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then Ani(Rang).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            ' calcul de la tangente de la Tab
            If Math.Abs(TanAtab) > 1 Then Ani(Rang).TgAhor = Format(-(1 / TanAtab), "#0.00000")
            If Math.Abs(TanAtab) <= 1 Then Ani(Rang).TgAhor = Format(-TanAtab, "#0.00000")
            Ani(Rang).P = Gisement * JP_DDR
            ' calcul des coordonnées en DMS de la position du style
            Tx1 = Int(Math.Abs(Gisement))
            Tn = Int((Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(Tn, "00")
            If flagOptDegSex Then
                If Heur = 18000 And flagGreenwich = False Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If
                Ani(Rang).APosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                ' Grads, e.g. Gisement 135 gives 150. At Heur 18000 without Greenwich, the value
                ' is pinned to 200, or 180°00' above.
                Grd = Gisement * (10 / 9)
                If Heur = 18000 And flagGreenwich = False Then Grd = 200
                Ani(Rang).APosition = Format(Grd, "#.00")
            End If

            ' "H" within 45° of 0, 180 or 360, and "V" near 90 or 270.
            If (Gisement >= 0 And Gisement <= 45) Then
                Ani(Rang).TouC = "H"
            End If
            If (Gisement > 45 And Gisement <= 135) Then
                Ani(Rang).TouC = "V"
            End If
            If (Gisement > 135 And Gisement <= 225) Then
                Ani(Rang).TouC = "H"
            End If
            If (Gisement > 225 And Gisement <= 315) Then
                Ani(Rang).TouC = "V"
            End If
            If (Gisement > 315 And Gisement <= 380) Then
                Ani(Rang).TouC = "H"
            End If
            ' Undoes the negation applied when Atab was computed, before folding it into the ±180
            ' range.
            Atab = -Atab
            ' calcul de AtSst = angle horaire à l'heure du coucher du soleil
            AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))
            If Deg > 180 And Atab > 0 Then Atab = -(90 + (90 - Atab))
            If Deg <= 180 And Atab < 0 Then Atab = 90 + Atab + 90
            ' The horizon allowance grows as 1/cos of the azimuth.
            LimiteHorizon = Math.Abs(DeltaHorizon / Cos(Atab * JP_DDR))


            ' Rotates the distance Sst by the angle between the sunset line and the hour line into
            ' components H1 and V1. Combined with Sd, these give the horizontal reach xb and the
            ' angle to V1.
            AzSst = AtSst - (Atab * JP_DDR)
            H1 = Sst * Sin(AzSst)
            V1 = Sst * Cos(AzSst)
            xb = Math.Sqrt(H1 ^ 2 + Sd ^ 2)
            AlphaRad = Math.Abs(Atan(xb / V1))

            ' A position 90° or more from RécupPosStyle takes the supplementary angle.
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then AlphaRad = JP_Pi - AlphaRad
            AngStyle = AlphaRad + (DécliAni * JP_DDR)
            TanVisée = xb * Tan(AngStyle) + V1
            ' Values beyond LimRDec, below zero, or beyond the horizon allowance with a bearing of
            ' 0–90 or 270+ are shown as markers, with A set to 0. Any other row keeps the computed
            ' value.
            If TanVisée > LimRDec Then
                Ani(Rang).PAni = "    x    "
                Ani(Rang).A = 0
            ElseIf TanVisée < 0 Then
                Ani(Rang).PAni = "    |    "
                Ani(Rang).A = 0
            ElseIf TanVisée > LimiteHorizon And CInt(Tx1) >= 270 Then
                Ani(Rang).PAni = "    o    "
                Ani(Rang).A = 0
            ElseIf TanVisée > LimiteHorizon And CInt(Tx1) <= 90 Then
                Ani(Rang).PAni = "    o    "
                Ani(Rang).A = 0
            Else
                Ani(Rang).PAni = Format(TanVisée, "#0.0000")
                Ani(Rang).A = TanVisée
            End If
            Rang = Rang + 1
        Next
        ' Runs once, after every row of Ani is filled.
        FiltrerLaCourbe()
    End Sub


End Class
