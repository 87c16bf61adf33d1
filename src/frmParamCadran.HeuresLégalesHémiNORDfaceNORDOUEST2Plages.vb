' For each row of the legal-time table, parses a time correction and a declination from text and
' shifts the requested hour by that correction. From the result it derives the hour-line angle
' Atab, its bearing Gisement, a report length and the style intersection distance S1, and writes
' them back as formatted strings into EqTpHL. Bearings in radians and the correction sign go into
' HLeg. The table must be refreshed by MiseAJourTableauHeuresLégales before the loop, and
' FiltreHeuresLégales runs after it. Two range windows share the same computation but differ in
' how the bearing origin and the horizon test are chosen. The form fields Tx1 to Tx4, Report,
' Origine and Atab serve as scratch values carried between steps.
Imports System.Math

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form
    Private Sub HeuresLégalesHémiNORDfaceNORDOUEST2Plages()
        Dim i As Integer
        Dim Q2 As Double
        Dim X As Double
        Dim Y As Double
        Dim Smod As Double
        Dim stax1 As String
        Dim stax2 As String
        Dim stax3 As String
        stax1 = ""
        stax2 = ""
        stax3 = ""

        Call MiseAJourTableauHeuresLégales()
        lblAvertissement.Visible = True
        upHleg = upEqTpHL

        ' ReDim without Preserve clears HLeg, so each row's P and mp come only from this pass.
        ReDim HLeg(upHleg)

        ' HeureDemandée is converted in place by JP_RDD, so from here on hours are handled in
        ' degrees at 15 per hour, as the /15 below shows.
        HeureDemandée = HeureDemandée * JP_RDD
        Dim Hdem As Double
        Dim Hori As Double
        Dim SensHori As Boolean
        Dim CoorHori As Double
        Dim FLH As Double
        FLH = LgCor * JP_RDD
        For i = 1 To upEqTpHL
            ' Only lengths 6 or 7 are parsed. Length 7 carries a sign first, so the minutes take
            ' three characters and the seconds start at position 5. For any other length the
            ' pieces from the previous parse remain.
            If Len(EqTpHL(i).EqCorrection) = 6 Then
                stax2 = Mid$(EqTpHL(i).EqCorrection, 1, 2)
                stax3 = Mid$(EqTpHL(i).EqCorrection, 4, 2)
            End If
            If Len(EqTpHL(i).EqCorrection) = 7 Then
                stax2 = Mid$(EqTpHL(i).EqCorrection, 1, 3)
                stax3 = Mid$(EqTpHL(i).EqCorrection, 5, 2)
            End If
            Tx2 = stax2
            Tx3 = stax3
            ' mp stores the sign of the correction: 2 for zero or positive, 1 for negative. The
            ' "-0" test is needed because Val("-0") is 0, which would otherwise count as positive.
            If Val(Tx2) >= 0 Then
                SensHori = False
                HLeg(i).mp = 2
            End If
            If Val(Tx2) < 0 Then
                SensHori = True
                HLeg(i).mp = 1
            End If
            If Tx2 = "-0" Then
                SensHori = True
                HLeg(i).mp = 1
            End If
            ' Minutes and seconds of time become degrees, with one minute of time equal to 0.25
            ' degree. For "-12m30s": 12/60*15 = 3 and 30/60*15/60 = 0.125, so CoorHori is 3.125
            ' and is then negated to -3.125.
            CoorHori = Abs(Val(Tx2) / 60 * 15) + Abs(Val(Tx3) / 60 * 15 / 60)
            If SensHori = True Then
                CoorHori = -CoorHori
                SensHori = False
            End If
            ' Below the longitude threshold, Hori is the time correction plus the longitude
            ' correction FLH. Above it, only the time correction shifts the hour, and Hori is not
            ' assigned for this row.
            If Abs(Longitude) <= 0.17453292519943278 Then
                Hori = CoorHori + FLH
                Hdem = HeureDemandée - Hori
            End If
            If Abs(Longitude) > 0.17453292519943278 Then
                Hdem = HeureDemandée - CoorHori
            End If
            ' Splits Hdem into hours, minutes and seconds. For Hdem = 46.125, hours = 3; the
            ' remainder 1.125 times 4 gives 4.5, so 4 minutes; and (67.5 - 60)*4 gives 30 seconds.
            ' The 1e-8 keeps a value like 29.9999999 from truncating to 29.
            Tx1 = Int(Hdem / 15)
            Tx2 = Int((Hdem - Val(Tx1) * 15) * 4)
            Tx3 = ((Hdem - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
            Tx4 = Int(Tx3)
            EqTpHL(i).EqHeure = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
            ' The correction column is overwritten with the combined shift, shown as signed
            ' two-digit minutes and seconds. When Hori is exactly 0, the original string stays.
            If Hori > 0 Then
                Tx1 = Int(Hori / 15)
                Tx2 = Int((Hori - Val(Tx1) * 15) * 4)
                Tx3 = ((Hori - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(i).EqCorrection = "+ " & Tx2 & "m " & Tx4 & "s"
            End If
            If Hori < 0 Then
                Q2 = -Hori
                Tx1 = Int(Q2 / 15)
                Tx2 = Int((Q2 - Val(Tx1) * 15) * 4)
                Tx3 = ((Q2 - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(i).EqCorrection = "- " & Tx2 & "m " & Tx4 & "s"
            End If
            If Len(EqTpHL(i).EqDeclinaison) = 6 Then
                stax1 = Mid$(EqTpHL(i).EqDeclinaison, 1, 2)
                stax2 = Mid$(EqTpHL(i).EqDeclinaison, 4, 2)
            End If
            If Len(EqTpHL(i).EqDeclinaison) = 7 Then
                stax1 = Mid$(EqTpHL(i).EqDeclinaison, 1, 3)
                stax2 = Mid$(EqTpHL(i).EqDeclinaison, 5, 2)
            End If
            Tx1 = stax1
            Tx2 = stax2
            ' The declination is read as degrees and arcminutes in the same 6/7 layout. The "-0"
            ' string test keeps the minus sign of a declination between 0 and -1 degree.
            If Val(Tx1) < 0 Then
                Y = Val(Tx1) - Val(Tx2) / 60
            End If
            If Val(Tx1) >= 0 Then
                Y = Val(Tx1) + Val(Tx2) / 60
            End If
            If Tx1 = "-0" Then
                Y = -(Val(Tx1) + Val(Tx2) / 60)
            End If
            ' Y is scaled by cMaE and is used only in beta below, where it tilts the shadow angle
            ' for this row.
            Y = Y * cMaE
            ' First range. LGdem and its limits are not assigned inside the loop, so this test
            ' comes out the same for every row.
            If LGdem > PremH1 And LGdem < DerH1 Then
                ' Atab is the arctangent, in degrees and within -90..90, of CosLat over
                ' (CosDec·cot H + SinDec·SinLat). flagGreenwich first shifts the hour angle by
                ' EpsiGrw.
                CotAnHo = 1 / Tan(Hdem * JP_DDR)
                If flagGreenwich = True Then
                    CotAnHo = 1 / Tan(Hdem * JP_DDR + EpsiGrw)
                End If
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Atan(TanAtab) * JP_RDD
                ' Origine turns Atab into a 0–360 bearing. Before 180, a positive Atab is kept and
                ' a negative one moves to the opposite side, so Atab -30 gives Gisement 150. For
                ' Hdem of 180 or more, or Atab = 0, Origine keeps its earlier value.
                If Hdem < 180 And Atab > 0 Then
                    Origine = 0
                End If
                If Hdem < 180 And Atab < 0 Then
                    Origine = 180
                End If
                Gisement = Origine + Atab
                HLeg(i).P = Gisement * JP_DDR
                Tx1 = Int(Abs(Gisement))
                Q2 = Int((Abs(Gisement) - Val(Tx1)) * 60)
                Tx2 = Format(Q2, "00")
                ' Shows the bearing either in degrees and whole arcminutes or in grads at 400 per
                ' 360. Gisement 150.5 gives "150°30'" or 167.22. Row 18000 without Greenwich is
                ' forced to exactly 180°00' or 200 grads.
                If flagOptDegSex = True Then
                    If i = 18000 And flagGreenwich = False Then
                        Tx1 = "180"
                        Tx2 = "00"
                    End If
                    EqTpHL(i).EqAPosition = Tx1 & "°" & Tx2 & "'"
                ElseIf flagOptDegSex = False Then
                    Q2 = Gisement * (400 / 360)
                    If i = 18000 And flagGreenwich = False Then
                        Q2 = 200
                    End If
                    EqTpHL(i).EqAPosition = Format(Q2, "#.00")
                End If
                ' EqTouC alternates every 90 degrees: H within 45 of 0 or 180 (bounded above at
                ' 380), and V within 45 of 90 or 270.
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
                ' The report is txtReport times whichever of tan or cot of Atab is at most 1 in
                ' magnitude, with the branch and sign chosen by the quadrant of Gisement. For
                ' Gisement 30 and Atab 30 it is about 0.5774 times the entered value.
                If Gisement >= 0 And Gisement <= 90 Then
                    If Atab < 45 Then
                        Report = TanAtab * Val(txtReport.Text)
                    End If
                    If Atab > 45 Then
                        Report = 1 / TanAtab * Val(txtReport.Text)
                    End If
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000")
                End If
                If Gisement > 90 And Gisement <= 180 Then
                    If Atab <= 0 And Atab >= -45 Then
                        Report = -(TanAtab * Val(txtReport.Text))
                    End If
                    If Atab < -45 Then
                        Report = 1 / TanAtab * Val(txtReport.Text)
                    End If
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000")
                End If
                If Gisement > 180 And Gisement <= 270 Then
                    If Atab > 0 And Atab < 45 Then
                        Report = -(TanAtab * Val(txtReport.Text))
                    End If
                    If Atab > 45 Then
                        Report = -(1 / TanAtab * Val(txtReport.Text))
                    End If
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
                End If
                ' The same angle written as signed degrees, arcminutes and arcseconds, so Atab
                ' -12.5 gives "-12°30'00''".
                Tx1 = Int(Abs(Atab))
                Q2 = Int((Abs(Atab) - Val(Tx1)) * 60)
                Tx2 = Format(Q2, "00")
                Q2 = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
                Tx3 = Format(Q2, "00")
                If Atab < 0 Then
                    EqTpHL(i).EqAhor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                End If
                ' Order matters here. Angles shown as zero are rewritten unsigned, and the next test
                ' then restores "+" for positive ones only.
                If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                    EqTpHL(i).EqAhor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                End If
                If Atab > 0 Then
                    EqTpHL(i).EqAhor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                End If
                ' EqTgAHor shows whichever of tan and cot has magnitude 1 or less.
                If Abs(TanAtab) > 1 Then
                    EqTpHL(i).EqTgAHor = Format((1 / TanAtab), "#0.00000")
                End If
                If Abs(TanAtab) <= 1 Then
                    EqTpHL(i).EqTgAHor = Format(TanAtab, "#0.00000")
                End If

                ' Remaps Atab for the style projection. A positive angle becomes Atab - 180, and
                ' when Hdem is 180 or less any negative angle gains 180. Before 180, 30 stays 30
                ' and -30 becomes 150; after, 30 becomes -150 and -30 stays -30.
                If Atab > 0 Then
                    Atab = -(90 + (90 - Atab))
                End If
                If Hdem <= 180 And Atab < 0 Then
                    Atab = Atab + 180
                End If
                ' The horizon limit is DeltaHorizon divided by |cos Atab|, so it grows quickly as
                ' the remapped angle nears ±90.
                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * JP_DDR))
                'calcul de X,Y et S en fonction des coordonnées Locales et de la loi de visée théorique 
                X = AtSst - Atab * JP_DDR
                Dim YLoc As Double = Sst * Sin(X)
                Dim XLoc As Double = Sst * Cos(X)

                Smod = Sqrt(YLoc ^ 2 + Sd ^ 2)
                ' The absolute arctangent keeps Alpha within 0..π/2. When the bearing differs from
                ' RécupPosStyle by 90 to 270 it becomes π - Alpha. beta subtracts the row's
                ' declination, and S1 is where that ray meets the hour line, offset by XLoc.
                Dim Alpha As Double = Abs(Atan(Smod / XLoc))
                If Abs(RécupPosStyle - Gisement) <= 270 Then
                    If Abs(RécupPosStyle - Gisement) >= 90 Then
                        Alpha = JP_Pi - Alpha
                    End If
                End If
                Dim beta As Double = Alpha - Y * JP_DDR
                Dim S1 As Double = Smod * Tan(beta) + XLoc

                ' The GoTo makes the first matching test win. Beyond LimRDec gives "x", a negative
                ' distance gives "|", and past the horizon limit in the listed bearings gives "o".
                ' Each of these sets S to 0, and only the remaining rows store S1.
                If S1 > LimRDec Then
                    EqTpHL(i).EqIntersection = "    x    "
                    EqTpHL(i).S = 0
                    GoTo sasssasa
                End If
                If S1 < 0 Then
                    EqTpHL(i).EqIntersection = "    |    "
                    EqTpHL(i).S = 0
                    GoTo sasssasa
                End If
                If S1 > LimiteHorizon And Int(Abs(Gisement)) >= 270 Then
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                    GoTo sasssasa
                End If
                If S1 > LimiteHorizon And HLeg(i).P <= JP_90 Then
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                    GoTo sasssasa
                End If
                EqTpHL(i).EqIntersection = Format(S1, "#0.0000")
                EqTpHL(i).S = S1
sasssasa:
            End If
            ' Second range. It follows the first, except for the choice of Origine, an extra
            ' report branch for bearings above 270, and a horizon test on HLeg(i).P above jp_270.
            If LGdem > PremH2 And LGdem < DerH2 Then
                CotAnHo = 1 / Tan(Hdem * JP_DDR)
                If flagGreenwich = True Then
                    CotAnHo = 1 / Tan(Hdem * JP_DDR + EpsiGrw)
                End If
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Atan(TanAtab) * JP_RDD
                ' Here a positive Atab gives 180 + Atab, and a negative one gives 180 or 360 +
                ' Atab depending on Hdem, so Hdem 200 with Atab -20 gives 340. With Hdem exactly
                ' 180 and a negative Atab, Origine keeps its earlier value.
                If Hdem < 180 And Atab < 0 Then Origine = 180
                If Hdem > 180 And Atab < 0 Then Origine = 360
                If Atab >= 0 Then Origine = 180
                Gisement = Origine + Atab
                HLeg(i).P = Gisement * JP_DDR
                Tx1 = Int(Abs(Gisement))
                Q2 = Int((Abs(Gisement) - Val(Tx1)) * 60)
                Tx2 = Format(Q2, "00")
                If flagOptDegSex = True Then
                    If i = 18000 And flagGreenwich = False Then
                        Tx1 = "180"
                        Tx2 = "00"
                    End If
                    EqTpHL(i).EqAPosition = Tx1 & "°" & Tx2 & "'"
                ElseIf flagOptDegSex = False Then
                    Q2 = Gisement * (400 / 360)
                    If i = 18000 And flagGreenwich = False Then
                        Q2 = 200
                    End If
                    EqTpHL(i).EqAPosition = Format(Q2, "#.00")
                End If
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
                If Gisement >= 0 And Gisement <= 90 Then
                    If Atab < 45 Then
                        Report = TanAtab * Val(txtReport.Text)
                    End If
                    If Atab > 45 Then
                        Report = 1 / TanAtab * Val(txtReport.Text)
                    End If
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
                End If
                If Gisement > 90 And Gisement <= 180 Then
                    If Atab <= 0 And Atab >= -45 Then
                        Report = -(TanAtab * Val(txtReport.Text))
                    End If
                    If Atab < -45 Then
                        Report = 1 / TanAtab * Val(txtReport.Text)
                    End If
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
                End If
                If Gisement > 180 And Gisement <= 270 Then
                    If Atab > 0 And Atab < 45 Then
                        Report = -(TanAtab * Val(txtReport.Text))
                    End If
                    If Atab > 45 Then
                        Report = -(1 / TanAtab * Val(txtReport.Text))
                    End If
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
                End If
                ' Bearings from 270 to 380 use tan for Atab down to -45 and minus cot below that.
                If Gisement > 270 And Gisement <= 380 Then
                    If Atab <= 0 And Atab >= -45 Then
                        Report = TanAtab * Val(txtReport.Text)
                    End If
                    If Atab < -45 Then
                        Report = -(1 / TanAtab * Val(txtReport.Text))
                    End If
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
                End If

                Tx1 = Int(Abs(Atab))
                Q2 = Int((Abs(Atab) - Val(Tx1)) * 60)
                Tx2 = Format(Q2, "00")
                Q2 = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
                Tx3 = Format(Q2, "00")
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
                    EqTpHL(i).EqTgAHor = Format((1 / TanAtab), "#0.00000")
                End If
                If Abs(TanAtab) <= 1 Then
                    EqTpHL(i).EqTgAHor = Format(TanAtab, "#0.00000")
                End If

                If Atab > 0 Then
                    Atab = -(90 + (90 - Atab))
                End If

                If Hdem <= 180 And Atab < 0 Then
                    Atab = Atab + 180
                End If
                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * JP_DDR))
                'calcul de X,Y et S en fonction des coordonnées Locales et de la loi de visée théorique 
                X = AtSst - Atab * JP_DDR
                Dim YLoc As Double = Sst * Sin(X)
                Dim XLoc As Double = Sst * Cos(X)

                Smod = Sqrt(YLoc ^ 2 + Sd ^ 2)
                Dim Alpha As Double = Abs(Atan(Smod / XLoc))
                If Abs(RécupPosStyle - Gisement) <= 270 Then
                    If Abs(RécupPosStyle - Gisement) >= 90 Then
                        Alpha = JP_Pi - Alpha
                    End If
                End If
                Dim beta As Double = Alpha - Y * JP_DDR
                Dim S1 As Double = Smod * Tan(beta) + XLoc

                If S1 > LimRDec Then
                    EqTpHL(i).EqIntersection = "    x    "
                    EqTpHL(i).S = 0
                    GoTo sasssasa2
                End If
                If S1 < 0 Then
                    EqTpHL(i).EqIntersection = "    |    "
                    EqTpHL(i).S = 0
                    GoTo sasssasa2
                End If
                If S1 > LimiteHorizon And CInt(Tx1) >= 270 Then
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                    GoTo sasssasa2
                End If
                If S1 > LimiteHorizon And HLeg(i).P > jp_270 Then
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                    GoTo sasssasa2
                End If
                EqTpHL(i).EqIntersection = Format(S1, "#0.0000")
                EqTpHL(i).S = S1
sasssasa2:
            End If
        Next
        ' Filtering runs once, after every row of EqTpHL and HLeg has been rewritten.
        Call FiltreHeuresLégales()
    End Sub
End Class
