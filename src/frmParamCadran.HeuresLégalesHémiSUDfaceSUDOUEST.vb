' Fills the legal-time table for a south-facing, south-west-declining dial in the southern
' hemisphere. For each EqTpHL row it turns HeureDemandée and that row's time correction into a
' legal-time angle, then into a hour-line angle (Atab), a bearing (Gisement) and a style
' intersection length. The results are written as text back into EqTpHL and as numbers into HLeg.
' It reads many form-level values that must already be set (CosLat, SinDec, Sst, Sd, LimRDec,
' DeltaHorizon), refreshes the table before the loop, and filters the rows after it.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    Private Sub HeuresLégalesHémiSUDfaceSUDOUEST()

        Dim Éq As Integer
        Dim HeureLégale As Double
        Dim TxDeg As String = ""
        Dim TxMin As String = ""
        Dim TxSec As String = ""

        MiseAJourTableauHeuresLégales()

        lblAvertissement.Visible = True

        upHleg = upEqTpHL
        ' ReDim without Preserve drops earlier HLeg contents; index 0 stays unused because the
        ' loop starts at 1.
        ReDim HLeg(upHleg)

        HeureDemandée = HeureDemandée * JP_RDD

        Dim Ct As Double
        Dim Déc As Double
        Dim flagNéga As Boolean

        Dim LgCorDeg As Double = LgCor * JP_RDD

        Dim Réc As Double
        Dim Réci As Double

        For Éq = 1 To upEqTpHL

            ' Only corrections of 6 or 7 characters are parsed; any other length leaves TxMin and
            ' TxSec with the previous row's values, since they are declared outside the loop.
            If Len(EqTpHL(Éq).EqCorrection) = 6 Then
                TxMin = Mid(EqTpHL(Éq).EqCorrection, 1, 2)
                TxSec = Mid(EqTpHL(Éq).EqCorrection, 4, 2)
            End If

            If Len(EqTpHL(Éq).EqCorrection) = 7 Then
                TxMin = Mid(EqTpHL(Éq).EqCorrection, 1, 3)
                TxSec = Mid(EqTpHL(Éq).EqCorrection, 5, 2)
            End If

            Tx2 = TxMin
            Tx3 = TxSec

            If Val(Tx2) >= 0 Then
                flagNéga = False
                HLeg(Éq).mp = 2
            End If
            If Val(Tx2) < 0 Then
                flagNéga = True
                HLeg(Éq).mp = 1
            End If
            ' Val("-0") is 0, so without this test a negative correction under one minute would
            ' lose its sign.
            If Tx2 = "-0" Then
                flagNéga = True
                HLeg(Éq).mp = 1
            End If

            ' Minutes and seconds of time become degrees at 15 per hour, e.g. "12" and "30" give 3
            ' + 0.125 = 3.125.
            Ct = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)

            If flagNéga = True Then
                Ct = -Ct
                flagNéga = False
            End If

            ' Réc is assigned only in this branch; otherwise the correction rewritten below uses
            ' Réc's last value, which is zero before any assignment.
            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                Réc = Ct + LgCorDeg
                HeureLégale = HeureDemandée - Réc
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then HeureLégale = HeureDemandée - Ct
            ' Degrees are split into h, m, s: 183.125 gives 12h, Int(3.125×4) = 12m, (187.5 −
            ' 180)×4 = 30s. The tiny addend keeps Int from turning 29.99999 into 29.
            Tx1 = Int(HeureLégale / 15)
            Tx2 = Int((HeureLégale - Val(Tx1) * 15) * 4)
            Tx3 = ((HeureLégale - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001   'CorSec
            Tx4 = Int(Tx3)
            EqTpHL(Éq).EqHeure = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"


            ' A Réc of exactly zero matches neither branch, so EqCorrection keeps its parsed text.
            If Réc > 0 Then

                Tx1 = Int(Réc / 15)
                Tx2 = Int((Réc - Val(Tx1) * 15) * 4)
                Tx3 = ((Réc - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001   'CorSec
                Tx4 = Int(Tx3)

                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(Éq).EqCorrection = "+ " & Tx2 & "m " & Tx4 & "s"

            End If


            If Réc < 0 Then
                Réci = -Réc

                Tx1 = Int(Réci / 15)
                Tx2 = Int((Réci - Val(Tx1) * 15) * 4)
                Tx3 = ((Réci - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)

                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(Éq).EqCorrection = "- " & Tx2 & "m " & Tx4 & "s"

            End If

            If Len(EqTpHL(Éq).EqDeclinaison) = 6 Then
                TxDeg = Mid(EqTpHL(Éq).EqDeclinaison, 1, 2)
                TxMin = Mid(EqTpHL(Éq).EqDeclinaison, 4, 2)
            End If
            If Len(EqTpHL(Éq).EqDeclinaison) = 7 Then
                TxDeg = Mid(EqTpHL(Éq).EqDeclinaison, 1, 3)
                TxMin = Mid(EqTpHL(Éq).EqDeclinaison, 5, 2)
            End If

            Tx1 = TxDeg
            Tx2 = TxMin

            ' The minutes take the sign of the degrees, e.g. "-05" and "30" give −5.5; the "-0"
            ' test restores the sign that Val drops.
            If Val(Tx1) < 0 Then Déc = Val(Tx1) - Val(Tx2) / 60
            If Val(Tx1) >= 0 Then Déc = Val(Tx1) + Val(Tx2) / 60
            If Tx1 = "-0" Then Déc = -(Val(Tx1) + Val(Tx2) / 60)

            Déc = Déc * cMaE

            ' When Tan is zero, the Double division yields Infinity rather than an exception.
            CotAnHo = 1 / Math.Tan(HeureLégale * JP_DDR)
            If flagGreenwich = True Then
                Dim AngGrw As Double = HeureLégale * JP_DDR
                CotAnHo = 1 / Math.Tan(AngGrw + EpsiGrw)
            End If

            ' The form-level CosDec and SinDec are used here, not the Déc read for this row; Déc
            ' only enters at Pour2.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            Atab = -Math.Atan(TanAtab) * JP_RDD

            ' Origine places Atab in the correct quadrant, e.g. HeureLégale 165 with Atab −20
            ' gives Origine 360 and Gisement 340. At exactly 180 a non-positive Atab keeps Origine
            ' 180 from this block.
            If HeureLégale = 180 Then
                Atab = Atab + 0.0003
                Origine = 180
                FlagRapporteurExtraS = True

            End If

            If HeureLégale <= 180 And Atab > 0 Then
                Origine = 180
                FlagRapporteurExtraS = True

            End If
            If HeureLégale < 180 And Atab <= 0 Then
                Origine = 360
            End If

            If HeureLégale > 180 And Atab < 0 Then
                Origine = 180
            End If
            If HeureLégale > 180 And Atab >= 0 Then
                Origine = 0
            End If

            Gisement = Origine + Atab
            HLeg(Éq).P = Gisement * JP_DDR


            ' Whole degrees and truncated minutes, e.g. 340.5 gives "340" and "30".
            Tx1 = Int(Math.Abs(Gisement))
            Dim AngMin As Double = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(AngMin, "00")

            HLeg(Éq).P = Gisement * JP_DDR

            Tx1 = Int(Math.Abs(Gisement))
            AngMin = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(AngMin, "00")

            If flagOptDegSex = True Then
                If Éq = 18000 And flagGreenwich = False Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If

                EqTpHL(Éq).EqAPosition = Tx1 & "°" & Tx2 & "'"

            ElseIf flagOptDegSex = False Then
                ' Degrees become grads, e.g. 90 gives 100.
                Dim DegDéci As Double = Gisement * (10 / 9)
                If Éq = 18000 And flagGreenwich = False Then DegDéci = 200
                EqTpHL(Éq).EqAPosition = Format(DegDéci, "#.00")
            End If

            ' The sectors alternate H and V every 90°, centred on 0, 90, 180 and 270. A Gisement
            ' outside 0 to 380 leaves the previous row's letter.
            If Gisement >= 0 And Gisement <= 45 Then
                EqTpHL(Éq).EqTouC = "H"
            End If
            If Gisement > 45 And Gisement <= 135 Then
                EqTpHL(Éq).EqTouC = "V"
            End If
            If Gisement > 135 And Gisement <= 225 Then
                EqTpHL(Éq).EqTouC = "H"
            End If
            If Gisement > 225 And Gisement <= 315 Then
                EqTpHL(Éq).EqTouC = "V"
            End If
            If Gisement > 315 And Gisement <= 380 Then
                EqTpHL(Éq).EqTouC = "H"
            End If

            ' Whichever of tan or cot has the smaller magnitude scales txtReport. Outside 0 to
            ' 270, or with Atab exactly 45, EqRpt and Report keep earlier values.
            If Gisement >= 0 And Gisement <= 90 Then
                If Atab < 45 Then Report = -(TanAtab * Val(txtReport.Text))
                If Atab > 45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                EqTpHL(Éq).EqRpt = Format(Report, "#0.0000 ")
            End If

            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab < -45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                EqTpHL(Éq).EqRpt = Format(Report, "#0.0000 ")

            End If

            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab > 45 Then Report = (1 / TanAtab * Val(txtReport.Text))
                EqTpHL(Éq).EqRpt = Format(Report, "#0.0000 ")

            End If



            ' EqAhor shows |Atab| as d°m's'', e.g. −12.5 gives "-12°30'00''".
            Tx1 = Int(Math.Abs(Atab))

            Dim AngMinTab As Double = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(AngMinTab, "00")
            Dim AngSecTab As Double = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(AngSecTab, "00")

            If Atab < 0 Then
                EqTpHL(Éq).EqAhor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

            End If

            ' This follows the "-" form, so an angle shown as zero prints unsigned; positive
            ' ones get "+" again below.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                EqTpHL(Éq).EqAhor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

            End If

            If Atab > 0 Then
                EqTpHL(Éq).EqAhor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"


            End If

            ' Whichever of −tan and −cot has magnitude at most 1 is shown.
            If Math.Abs(TanAtab) > 1 Then
                EqTpHL(Éq).EqTgAHor = Format(-(1 / TanAtab), "#0.00000")
            End If
            If Math.Abs(TanAtab) <= 1 Then
                EqTpHL(Éq).EqTgAHor = Format(-(TanAtab), "#0.00000")
            End If

            ' After the sign flip, values are folded across ±90: for HeureLégale over 180, 30
            ' becomes −150; at or below 180, −30 becomes 150.
            Atab = -Atab

            ' AtSst depends only on Déclinaison and Latitude, so it is the same for every row.
            AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))

            If HeureLégale = 180 Then
                Atab = Atab + 180
            End If

            If HeureLégale > 180 And Atab > 0 Then
                Atab = -(90 + (90 - Atab))
            End If

            If HeureLégale <= 180 And Atab < 0 Then
                Atab = 90 + Atab + 90
            End If


            ' The limit grows as Atab nears ±90, where the cosine nears zero.
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))


            Dim AzSst As Double = AtSst - Atab * JP_DDR

            Dim Sx As Double = Sst * Math.Sin(AzSst)
            Dim Sy As Double = Sst * Math.Cos(AzSst)

            Dim S1 As Double = Math.Sqrt(Sx ^ 2 + Sd ^ 2)

            Dim Beta As Double = Math.Atan(S1 / Sy)

            Beta = Math.Abs(Beta)

            ' When the style position and Gisement differ by 90° or more, Beta is replaced by its
            ' supplement, so that the intersection is measured on the opposite side.
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                Beta = JP_Pi - Beta
            End If


            Dim Pour2 As Double = Beta + Déc * JP_DDR


            Dim Sfinale2 As Double

            Sfinale2 = S1 * Math.Tan(Pour2) + Sy

            ' The first matching test wins, so a length beyond both LimRDec and LimiteHorizon
            ' shows "x". Every marker row stores S = 0.
            If Sfinale2 > LimRDec Then
                EqTpHL(Éq).EqIntersection = "    x    "
                EqTpHL(Éq).S = 0

            ElseIf Sfinale2 < 0 Then
                EqTpHL(Éq).EqIntersection = "    |    "
                EqTpHL(Éq).S = 0

            ElseIf Sfinale2 > LimiteHorizon And Int(Math.Abs(Gisement)) >= 270 Then
                EqTpHL(Éq).EqIntersection = "    o    "
                EqTpHL(Éq).S = 0

            ElseIf Sfinale2 > LimiteHorizon And HLeg(Éq).P < JP_90 Then
                EqTpHL(Éq).EqIntersection = "    o    "
                EqTpHL(Éq).S = 0
            Else
                EqTpHL(Éq).EqIntersection = Format(Sfinale2, "#0.0000")
                EqTpHL(Éq).S = Sfinale2

            End If

        Next Éq
        ' Filtering runs only after every row has been rewritten.
        FiltreHeuresLégalesSud()

    End Sub
End Class
