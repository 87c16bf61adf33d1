' Two private routines fill the shared Module1.Ani table for two dial orientations. They have the
' same structure and differ in how they place an angle on the full circle and in how they turn it
' back before the crossing calculation. Each loop row stands for one 1.25° step of hour angle,
' that is 5 minutes of time. For each row the code builds an hour label, the angle Atab from the
' hour-line formula, its bearing Gisement, an H/V tag, and the distance at which the DécliAni
' curve meets the line, or a marker when that distance is out of range. Both routines read Module1
' bounds, Greenwich settings, the Est/Ouest label on frmParamCadran and trig globals such as
' CosLat and Sst, and both finish by calling FiltrerLaCourbe.
Imports System.Math

Partial Public Class frmAnniversaire
    Inherits System.Windows.Forms.Form

#Region "                       Héminspe  NordFaceNORD-EST - Horo-Fêtes"

#Region "      ApparitionAniverNoel "

    ''' <summary>
    ''' Rows are written from index 0 upward, one per loop pass, and the whole array is reallocated
    ''' on each call, so earlier rows are lost.
    ''' </summary>
    Private Sub HémiNORDfaceNORDEST()
        Dim iTime As Long
        Dim index As Integer
        Dim LgVraieTemp As Double,
          LgCivile As Double, LgVraie As Double
        Dim AngleSst, PorteurX, PorteurY, SSP, AngleuY, AngleuX, ArgumentSSt, W As Double
        Dim AniHmin As Double, AniHMax As Double, I1 As Long

        ' The bounds are in hundredths of a degree of hour angle, so 125 is one 1.25° step.
        AniHmin = Module1.AniHmin
        AniHMax = Module1.AniHMax
        Module1.upAni = (AniHMax - AniHmin) / 125
        ReDim Module1.Ani(Module1.upAni)
        ' One step is trimmed from each end. For example, bounds of 9000 and 27000 give a loop
        ' from 9125 to 26875.
        I1 = CLng(AniHmin) + 125
        Dim I2 As Long : I2 = CLng(AniHMax) - 125
        If Not Module1.flagGreenwich Then
            AniHmin = I1
            AniHMax = I2
        End If
        If Module1.flagGreenwich Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                ' The Greenwich shift is a whole number of steps, rounded down. For example,
                ' lgCorrection 3.4 gives Int(2.72) = 2 steps, which is 250 hundredths or 2.5°. Est
                ' shifts down and Ouest shifts up.
                AniHmin = I1 - Int((Module1.lgCorrection * 100) / 125) * 125
                AniHMax = I2 - Int((Module1.lgCorrection * 100) / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                AniHmin = I1 + Int((Module1.lgCorrection * 100) / 125) * 125
                AniHMax = I2 + Int((Module1.lgCorrection * 100) / 125) * 125
            End If
        End If

        ' Both ends move by the same amount, so upAni works out to (I2 - I1) / 125 + 2 whatever
        ' the shift. When the span is a multiple of 125, the last two slots are never written by
        ' the loop.
        Module1.upAni = ((AniHMax - AniHmin) / 125) + 2
        ReDim Module1.Ani(Module1.upAni)

        ' The loop always runs over the unshifted range. The Greenwich shift is applied again
        ' inside each row, and only to the label and to H.
        AniHmin = I1 : AniHMax = I2
        index = 0
        For iTime = AniHmin To AniHMax Step 125
            LgCivile = (iTime / 100) ' >>>> Ce sont bien des heures  et minutes || le .25 veut dire 15 minutes 
            ' This truncates the angle to a multiple of 0.25°, which is one minute of time. For
            ' example, 47.5 gives Int(47.5 / 15) = 3 and (47.5 - 45) * 4 = 10, so LgVraie is 47.5
            ' and H is about 3.1667 hours.
            LgVraie = Int((LgCivile - Int(LgCivile / 15) * 15) * 4) * 0.25 + Int(LgCivile / 15) * 15
            Module1.Ani(index).H = LgVraie / 15
            If Module1.flagGreenwich Then

                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    ' This is the same step-rounded shift as above, followed by the same 0.25°
                    ' truncation. The geometry further down still uses the unshifted LgVraie.
                    LgVraieTemp = (iTime - Int((Module1.lgCorrection * 100) / 125) * 125) / 100
                    LgVraieTemp = Int((LgVraieTemp - Int(LgVraieTemp / 15) * 15) * 4) * 0.25 + Int(LgVraieTemp / 15) * 15
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    LgVraieTemp = (iTime + Int((Module1.lgCorrection * 100) / 125) * 125) / 100
                    LgVraieTemp = Int((LgVraieTemp - Int(LgVraieTemp / 15) * 15) * 4) * 0.25 + Int(LgVraieTemp / 15) * 15
                End If

                ' Tx1 holds the whole hours and Tx2 the minutes, one per 0.25°. For example, 47.5
                ' gives "3h10m". flagHeure is true only when the minutes are zero, in which case
                ' the label is just "3h".
                Tx1 = Int(LgVraieTemp / 15)
                Tx2 = Int((LgVraieTemp - Val(Tx1) * 15) * 4)
                If Int((LgVraieTemp - Val(Tx1) * 15) * 4) = 0 Then
                    Module1.Ani(index).Heure = Tx1 + "h"
                    Module1.Ani(index).flagHeure = True
                Else
                    Module1.Ani(index).Heure = Tx1 + "h" + Tx2 + "m"
                    Module1.Ani(index).flagHeure = False
                End If
                Module1.Ani(index).H = LgVraieTemp / 15
            End If
            If Not Module1.flagGreenwich Then
                Tx1 = Int(LgVraie / 15)
                Tx2 = Int((LgVraie - Val(Tx1) * 15) * 4)
                If Int((LgVraie - Val(Tx1) * 15) * 4) = 0 Then
                    Module1.Ani(index).Heure = Tx1 + "h"
                    Module1.Ani(index).flagHeure = True
                Else
                    Module1.Ani(index).Heure = Tx1 + "h" + Tx2 + "m"
                    Module1.Ani(index).flagHeure = False
                End If
            End If

            ' This is the cotangent of the hour angle in radians. With Greenwich set, the angle is
            ' offset by EpsiGrw before the cotangent is taken: plus for Est, minus for Ouest.
            CotAnHo = 1 / Tan(LgVraie * JP_DDR)
            If Module1.flagGreenwich And frmParamCadran.lblEstOuest.Text = "Est" Then
                CotAnHo = 1 / Tan(LgVraie * JP_DDR + Module1.EpsiGrw)
            End If

            If Module1.flagGreenwich And frmParamCadran.lblEstOuest.Text = "Ouest" Then
                CotAnHo = 1 / Tan(LgVraie * JP_DDR - Module1.EpsiGrw)
            End If

            ' This is the hour-line relation tan A = cos(lat) / (cos(dec)·cot H +
            ' sin(dec)·sin(lat)). Atan returns A in (-90°, 90°), which the Origine rules then
            ' place on the full circle.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Atan(TanAtab) * JP_RDD
            ' Origine turns Atab into the bearing Gisement. For example, Atab -30 gives 180 +
            ' (-30) = 150, and Atab 20 past 180° of hour angle gives 200.
            If Atab >= 0 Then Module1.Origine = 0
            If Atab < 0 Then Module1.Origine = 180
            If LgCivile > 180 And Atab > 0 Then Module1.Origine = 180
            Module1.Gisement = Module1.Origine + Atab

            ' The offset uses tan A when A is below 45° and cot A when it is above, so the factor
            ' applied to AniReport never exceeds 1 in size. The sign is set by the quadrant of
            ' Gisement.
            If Module1.Gisement >= 0 And Module1.Gisement <= 90 Then
                If Atab < 45 Then Module1.Report = TanAtab * AniReport
                If Atab > 45 Then Module1.Report = 1 / TanAtab * AniReport
                Module1.Ani(index).Rpt = Format(Module1.Report, "#0.0000 ")
            End If
            If Module1.Gisement > 90 And Module1.Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Module1.Report = -(TanAtab * AniReport)
                If Atab < -45 Then Module1.Report = 1 / TanAtab * AniReport
                Module1.Ani(index).Rpt = Format(Module1.Report, "#0.0000 ")
            End If
            If Module1.Gisement > 180 And Module1.Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then Module1.Report = -(TanAtab * AniReport)
                If Atab > 45 Then Module1.Report = -(1 / TanAtab * AniReport)
                Module1.Ani(index).Rpt = Format(Module1.Report, "#0.0000 ")
            End If
            ' The seconds are taken from what is left after the minutes, which are read back from
            ' Tx2, so each part is truncated and never rounded.
            Tx1 = Int(Abs(Atab))
            W = Int((Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(W, "00")
            W = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(W, "00")
            ' Under 1° the "0" test unsigns only an angle shown as zero, while a positive angle
            ' gets its plus back on the next line. For example, -12.3456 gives 12, 20 and 44, so
            ' the result is "-12°20'44''".
            If Atab < 0 Then Module1.Ani(index).Ahor = "-" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Module1.Ani(index).Ahor = Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            If Atab > 0 Then Module1.Ani(index).Ahor = "+" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            ' TgAhor keeps whichever of tan or cot lies within [-1, 1]. For example, TanAtab 2 is
            ' stored as 0.50000.
            If Abs(TanAtab) > 1 Then Module1.Ani(index).TgAhor = Format(1 / TanAtab, "#0.00000")
            If Abs(TanAtab) <= 1 Then Module1.Ani(index).TgAhor = Format(TanAtab, "#0.00000")

            ' From here on, Tx1 and Tx2 hold the degrees and minutes of Gisement. Tx1 is read
            ' again by the "o" horizon tests at the end of the row.
            Module1.Ani(index).P = Module1.Gisement * JP_DDR
            Tx1 = Int(Abs(Module1.Gisement))
            W = Int(((Abs(Module1.Gisement)) - Val(Tx1)) * 60)
            Tx2 = Format(W, "00")
            If Module1.flagOptDegSex = True Then
                ' At iTime 18000, which is 180° or noon, the bearing text is pinned to exactly
                ' 180°00', or 200 grades, when Greenwich is off.
                If iTime = 18000 And Not Module1.flagGreenwich Then
                    Tx1 = "180" : Tx2 = "00"
                End If
                Module1.Ani(index).APosition = Tx1 + "°" + Tx2 + "'"
            ElseIf Module1.flagOptDegSex = False Then
                ' This converts to grades at 400 per full circle. For example, 150.5° becomes
                ' 167.22.
                W = Module1.Gisement * (400 / 360)
                If iTime = 18000 And Not Module1.flagGreenwich Then
                    W = 200
                End If
                Module1.Ani(index).APosition = Format(W, "#.00")
            End If
            ' Bearings within 45° of 0, 180 or 360 are tagged "H", and those within 45° of 90 or
            ' 270 are tagged "V".
            If Module1.Gisement >= 0 And Module1.Gisement <= 45 Then Module1.Ani(index).TouC = "H"
            If Module1.Gisement > 45 And Module1.Gisement <= 135 Then Module1.Ani(index).TouC = "V"
            If Module1.Gisement > 135 And Module1.Gisement <= 225 Then Module1.Ani(index).TouC = "H"
            If Module1.Gisement > 225 And Module1.Gisement <= 315 Then Module1.Ani(index).TouC = "V"
            If Module1.Gisement > 315 And Module1.Gisement <= 380 Then Module1.Ani(index).TouC = "H"

            ' Atab is put back on the full circle before the crossing calculation. For example,
            ' -30 becomes 150, and 20 past 180° of hour angle becomes 200.
            If LgCivile > 180 And Atab > 0 Then Atab = Atab + 180
            If Atab < 0 Then Atab = 90 + Atab + 90
            ' This is the distance along the line that corresponds to the DeltaHorizon offset. It
            ' grows as cos(Atab) shrinks.
            Module1.LimiteHorizon = Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))
            AngleSst = AtSst - Atab * JP_DDR  ' Ajouter -dy dans le cas de déclinaison positive 
            ' The style length Sst is split into a component across the hour line and a component
            ' along it, using the angle between AtSst and the line.
            PorteurX = Sst * Sin(AngleSst)
            PorteurY = Sst * Cos(AngleSst)
            ' SSP is the style's distance from the line, combining the across component with Sd at
            ' right angles.
            SSP = Math.Sqrt(Abs(PorteurX) ^ 2 + Sd ^ 2)
            ArgumentSSt = Math.Abs(Atan(SSP / PorteurY))
            ' When the bearing is 90° or more away from RécupPosStyle, the angle is mirrored to π
            ' minus itself, so it lies on the far side.
            If Abs(RécupPosStyle - Module1.Gisement) >= 90 Then
                ArgumentSSt = JP_Pi - ArgumentSSt
            End If
            AngleuY = ArgumentSSt - DécliAni * JP_DDR
            ' AngleuX is the distance along the line at which the cone set by DécliAni meets it,
            ' measured from the foot of the style.
            AngleuX = SSP * Tan(AngleuY) + PorteurY
            ' The tests run in order, and only the first match applies. "x" marks a value past
            ' LimRDec, "|" a negative value, and "o" a value past the horizon limit when the
            ' bearing is 270° or more, or 90° or less. In each of these cases A is set to 0.
            If AngleuX > Module1.LimRDec Then
                Module1.Ani(index).PAni = "    x    "
                Module1.Ani(index).A = 0
            ElseIf AngleuX < 0 Then
                Module1.Ani(index).PAni = "    |    "
                Module1.Ani(index).A = 0
            ElseIf AngleuX > Module1.LimiteHorizon And CInt(Tx1) >= 270 Then
                Module1.Ani(index).PAni = "    o    "
                Module1.Ani(index).A = 0
            ElseIf AngleuX > Module1.LimiteHorizon And CInt(Tx1) <= 90 Then
                Module1.Ani(index).PAni = "    o    "
                Module1.Ani(index).A = 0
            Else
                Module1.Ani(index).PAni = Format(AngleuX, "#0.0000")
                Module1.Ani(index).A = AngleuX
            End If
            index = index + 1
        Next
        ' This runs once, after every row of the table has been filled.
        FiltrerLaCourbe()
    End Sub

    'NordFaceNordOuest

    Private Sub HémiNORDfaceNORDOUEST()
        ' This routine works like the one above. It differs in its Origine rules, in a fourth
        ' quadrant for Report, in reading the scale straight from txtReport, and in how Atab is
        ' turned back before the crossing.
        Dim iTime As Long
        Dim index As Integer
        Dim LgVraieTemp As Double,
         LgCivile As Double, LgVraie As Double
        Dim AngleSst, PorteurX, PorteurY, SSP, AngleuY, AngleuX, ArgumentSSt, W As Double
        Dim AniHmin As Double, AniHMax As Double, I1 As Long
        AniHmin = Module1.AniHmin
        AniHMax = Module1.AniHMax
        Module1.upAni = (AniHMax - AniHmin) / 125
        ReDim Module1.Ani(Module1.upAni)
        I1 = CLng(AniHmin) + 125
        Dim I2 As Long : I2 = CLng(AniHMax) - 125
        If Not Module1.flagGreenwich Then
            AniHmin = I1
            AniHMax = I2
        End If
        If Module1.flagGreenwich Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                AniHmin = I1 - Int((Module1.lgCorrection * 100) / 125) * 125
                AniHMax = I2 - Int((Module1.lgCorrection * 100) / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                AniHmin = I1 + Int((Module1.lgCorrection * 100) / 125) * 125
                AniHMax = I2 + Int((Module1.lgCorrection * 100) / 125) * 125
            End If
        End If
        Module1.upAni = ((AniHMax - AniHmin) / 125) + 2
        ReDim Module1.Ani(Module1.upAni)

        ' As above, the loop covers the unshifted I1 to I2, and the Greenwich shift touches only
        ' the label and H.
        AniHmin = I1 : AniHMax = I2
        index = 0
        For iTime = AniHmin To AniHMax Step 125
            LgCivile = (iTime / 100) '>>>> Ce sont bien des heures  et minutes|| le .25 veut dire 15 minutes 
            LgVraie = Int((LgCivile - Int(LgCivile / 15) * 15) * 4) * 0.25 + Int(LgCivile / 15) * 15
            Module1.Ani(index).H = LgVraie / 15
            If Module1.flagGreenwich Then

                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    LgVraieTemp = (iTime - Int((Module1.lgCorrection * 100) / 125) * 125) / 100
                    LgVraieTemp = Int((LgVraieTemp - Int(LgVraieTemp / 15) * 15) * 4) * 0.25 + Int(LgVraieTemp / 15) * 15
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    LgVraieTemp = (iTime + Int((Module1.lgCorrection * 100) / 125) * 125) / 100
                    LgVraieTemp = Int((LgVraieTemp - Int(LgVraieTemp / 15) * 15) * 4) * 0.25 + Int(LgVraieTemp / 15) * 15
                End If

                Tx1 = Int(LgVraieTemp / 15)
                Tx2 = Int((LgVraieTemp - Val(Tx1) * 15) * 4)
                If Int((LgVraieTemp - Val(Tx1) * 15) * 4) = 0 Then
                    Module1.Ani(index).Heure = Tx1 + "h"
                    Module1.Ani(index).flagHeure = True
                Else
                    Module1.Ani(index).Heure = Tx1 + "h" + Tx2 + "m"
                    Module1.Ani(index).flagHeure = False
                End If
                Module1.Ani(index).H = LgVraieTemp / 15
            End If
            If Not Module1.flagGreenwich Then
                Tx1 = Int(LgVraie / 15)
                Tx2 = Int((LgVraie - Val(Tx1) * 15) * 4)
                If Int((LgVraie - Val(Tx1) * 15) * 4) = 0 Then
                    Module1.Ani(index).Heure = Tx1 + "h"
                    Module1.Ani(index).flagHeure = True
                Else
                    Module1.Ani(index).Heure = Tx1 + "h" + Tx2 + "m"
                    Module1.Ani(index).flagHeure = False
                End If
            End If

            CotAnHo = 1 / Tan(LgVraie * JP_DDR)
            If Module1.flagGreenwich And frmParamCadran.lblEstOuest.Text = "Est" Then CotAnHo = 1 / Tan(LgVraie * JP_DDR + Module1.EpsiGrw)
            If Module1.flagGreenwich And frmParamCadran.lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Tan(LgVraie * JP_DDR - Module1.EpsiGrw)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Atan(TanAtab) * JP_RDD
            ' Here a positive Atab is placed around 180, and a negative one around 180 before 180°
            ' of hour angle and around 360 after it. For example, Atab -20 past noon gives 340.
            If LgCivile < 180 And Atab < 0 Then Module1.Origine = 180
            If LgCivile > 180 And Atab < 0 Then Module1.Origine = 360
            If Atab >= 0 Then Module1.Origine = 180
            Module1.Gisement = Module1.Origine + Atab
            If Module1.Gisement >= 0 And Module1.Gisement <= 90 Then
                ' The scale is parsed from txtReport.Text on every row instead of being taken from
                ' AniReport.
                If Atab < 45 Then Module1.Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab > 45 Then Module1.Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
                Module1.Ani(index).Rpt = Format(Module1.Report, "#0.0000 ")
            End If
            If Module1.Gisement > 90 And Module1.Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Module1.Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                If Atab < -45 Then Module1.Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
                Module1.Ani(index).Rpt = Format(Module1.Report, "#0.0000 ")
            End If
            If Module1.Gisement > 180 And Module1.Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then Module1.Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                If Atab > 45 Then Module1.Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                Module1.Ani(index).Rpt = Format(Module1.Report, "#0.0000 ")
            End If
            ' This extra quadrant covers bearings past 270, which the Origine rules here can
            ' produce.
            If Module1.Gisement > 270 And Module1.Gisement <= 380 Then
                If Atab <= 0 And Atab >= -45 Then Module1.Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab < -45 Then Module1.Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                Module1.Ani(index).Rpt = Format(Module1.Report, "#0.0000 ")
            End If
            Tx1 = Int(Abs(Atab))
            W = Int((Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(W, "00")
            W = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(W, "00")

            ' This uses the same degrees, minutes and seconds format as above. For example, Atab
            ' 5.5 gives "+5°30'00''".
            If Atab < 0 Then Module1.Ani(index).Ahor = "-" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Module1.Ani(index).Ahor = Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            If Atab > 0 Then Module1.Ani(index).Ahor = "+" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            If Abs(TanAtab) > 1 Then Module1.Ani(index).TgAhor = Format(1 / TanAtab, "#0.00000")
            If Abs(TanAtab) <= 1 Then Module1.Ani(index).TgAhor = Format(TanAtab, "#0.00000")
            Module1.Ani(index).P = Module1.Gisement * JP_DDR
            Tx1 = Int(Abs(Module1.Gisement))
            W = Int(((Abs(Module1.Gisement)) - Val(Tx1)) * 60)
            Tx2 = Format(W, "00")
            If Module1.flagOptDegSex = True Then
                If iTime = 18000 And Not Module1.flagGreenwich Then
                    Tx1 = "180" : Tx2 = "00"
                End If
                Module1.Ani(index).APosition = Tx1 + "°" + Tx2 + "'"
            ElseIf Module1.flagOptDegSex = False Then
                W = Module1.Gisement * (400 / 360)
                If iTime = 18000 And Not Module1.flagGreenwich Then
                    W = 200
                End If
                Module1.Ani(index).APosition = Format(W, "#.00")
            End If
            If Module1.Gisement >= 0 And Module1.Gisement <= 45 Then Module1.Ani(index).TouC = "H"
            If Module1.Gisement > 45 And Module1.Gisement <= 135 Then Module1.Ani(index).TouC = "V"
            If Module1.Gisement > 135 And Module1.Gisement <= 225 Then Module1.Ani(index).TouC = "H"
            If Module1.Gisement > 225 And Module1.Gisement <= 315 Then Module1.Ani(index).TouC = "V"
            If Module1.Gisement > 315 And Module1.Gisement <= 380 Then Module1.Ani(index).TouC = "H"

            ' A positive Atab first becomes -(180 - Atab), and then 180 is added before noon. For
            ' example, 30 before noon gives -150 and then 30, while -20 before noon gives 160 and
            ' -20 after noon stays -20.
            If Atab > 0 Then Atab = -(90 + (90 - Atab))
            If LgCivile <= 180 And Atab < 0 Then Atab = Atab + 180
            Module1.LimiteHorizon = Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))
            AngleSst = AtSst - Atab * JP_DDR  ' Ajouter -dy dans le cas de déclinaison positive
            PorteurX = Sst * Sin(AngleSst)
            PorteurY = Sst * Cos(AngleSst)
            ' Squaring gives the same SSP as the Abs form used in the routine above.
            SSP = Math.Sqrt(PorteurX ^ 2 + Sd ^ 2)
            ArgumentSSt = Math.Abs(Atan(SSP / PorteurY))
            If Abs(RécupPosStyle - Module1.Gisement) >= 90 Then
                ArgumentSSt = JP_Pi - ArgumentSSt
            End If
            AngleuY = ArgumentSSt - DécliAni * JP_DDR
            AngleuX = SSP * Tan(AngleuY) + PorteurY
            If AngleuX > Module1.LimRDec Then
                Module1.Ani(index).PAni = "    x    "
                Module1.Ani(index).A = 0
            ElseIf AngleuX < 0 Then
                Module1.Ani(index).PAni = "    |    "
                Module1.Ani(index).A = 0
            ElseIf AngleuX > Module1.LimiteHorizon And CInt(Tx1) >= 270 Then
                Module1.Ani(index).PAni = "    o    "
                Module1.Ani(index).A = 0
            ElseIf AngleuX > Module1.LimiteHorizon And CInt(Tx1) <= 90 Then
                Module1.Ani(index).PAni = "    o    "
                Module1.Ani(index).A = 0
            Else
                Module1.Ani(index).PAni = Format(AngleuX, "#0.0000")
                Module1.Ani(index).A = AngleuX
            End If
            index = index + 1
        Next
        ' As above, this runs on the completed table.
        FiltrerLaCourbe()
    End Sub

#End Region

#End Region


End Class
