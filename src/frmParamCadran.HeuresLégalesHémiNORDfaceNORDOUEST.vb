' Fills every row of the legal-hour table EqTpHL, and the HLeg array beside it, for one requested
' hour, working in degrees. For each row, it parses the row's time-correction and declination
' texts, and the correction shifts the requested hour. The shifted hour and the shared CosLat,
' SinLat, CosDec and SinDec give the hour-line angle Atab. From Atab come the bearing Gisement, an
' H/V tag, a scaled report length, signed angle and tangent texts, and a point on the hour line
' that is checked against limits. Fields such as HeureDemandée, Atab, Origine and Report are
' overwritten in place, and FiltreHeuresLégales runs once all rows are done.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

#Region "   Heures Légales NORD"

    Private Sub HeuresLégalesHémiNORDfaceNORDOUEST()

        Dim i As Integer
        Dim Heure As Double
        Dim Déclinaison As Double
        Dim Hauteur As Double
        Dim AzSollicité As Double
        Dim TanHauteur As Double
        Dim COSdeltaA, SINdeltaA, CosA, SINA As Double
        Dim sTx1, sTx2, sTx3 As String
        Dim EqHeurePos As Double
        Dim mm As Double
        Dim DetSig As Boolean
        Dim ALegpCor As Double
        Dim Minutes, Secondes As Double

        sTx1 = ""
        sTx2 = ""
        sTx3 = ""
        MiseAJourTableauHeuresLégales() 'Sinon HLeg Redim Preserve

        lblAvertissement.Visible = True

        upHleg = upEqTpHL
        ' ReDim without Preserve clears HLeg and sizes it to the table, so HLeg(i) lines up with
        ' EqTpHL(i); the loop starts at 1 and never touches element 0.
        ReDim HLeg(upHleg)

        ' HeureDemandée is rescaled in place, so a second call without resetting it multiplies the
        ' stored value again.
        HeureDemandée = HeureDemandée * JP_RDD

        ' LgCor is converted once, outside the loop, and is added to every row's correction when
        ' the longitude test below holds.
        ALegpCor = LgCor * JP_RDD

        For i = 1 To upEqTpHL

            ' The correction text is split by length: 6 characters give parts at 1-2 and 4-5, and
            ' 7 characters give parts at 1-3 and 5-6. Any other length keeps the previous row's
            ' parts.
            If Len(EqTpHL(i).EqCorrection) = 6 Then
                sTx2 = Mid(EqTpHL(i).EqCorrection, 1, 2)
                sTx3 = Mid(EqTpHL(i).EqCorrection, 4, 2)
            End If
            If Len(EqTpHL(i).EqCorrection) = 7 Then
                sTx2 = Mid(EqTpHL(i).EqCorrection, 1, 3)
                sTx3 = Mid(EqTpHL(i).EqCorrection, 5, 2)
            End If

            Tx2 = sTx2

            Tx3 = sTx3

            ' mp is 2 for a non-negative minutes part and 1 for a negative one. The "-0" test is
            ' needed because Val("-0") is 0, which the two tests above treat as positive.
            If Val(Tx2) >= 0 Then
                DetSig = False
                HLeg(i).mp = 2
            End If
            If Val(Tx2) < 0 Then
                DetSig = True
                HLeg(i).mp = 1
            End If

            If Tx2 = "-0" Then
                DetSig = True
                HLeg(i).mp = 1
            End If


            ' Mise en minutes...
            mm = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)

            ' mm is the correction turned from time to degrees, at 0.25° per minute of time. For
            ' example, parts "-14" and "15" give 3.5 + 0.0625 = 3.5625, which is negated here; the
            ' flag is then reset for the next row.
            If DetSig Then
                mm = -mm
                DetSig = False
            End If

            ' Only inside this longitude threshold is LgCor folded in and EqHeurePos set.
            ' Otherwise EqHeurePos keeps its last value, and that value decides the correction
            ' rewrite below.
            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                EqHeurePos = mm + ALegpCor
                Heure = HeureDemandée - EqHeurePos
            End If

            If Math.Abs(Longitude) > 0.17453292519943278 Then
                Heure = HeureDemandée - mm
            End If

            '...et mise en DEG

            Tx1 = Int(Heure / 15)

            ' Degrees become hours, minutes and seconds at 15° per hour and 4 minutes per degree.
            ' For Heure = 187.5, this gives 12 hours, and the 7.5° remainder gives 30 minutes and
            ' 0 seconds, so the text reads "12h 30m 0s".
            Tx2 = Int((Heure - Val(Tx1) * 15) * 4)

            ' The 1E-8 added before truncation stops a seconds value that floating point leaves
            ' just below a whole number from dropping by one.
            Tx3 = (((Heure - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001

            Tx4 = Int(Tx3)

            EqTpHL(i).EqHeure = Tx1 + "h " + Tx2 + "m " + Tx4 + "s"


            ' The correction text is rebuilt from the combined correction with two-digit minutes
            ' and seconds; a zero EqHeurePos leaves the parsed text unchanged.
            If EqHeurePos > 0 Then

                Tx1 = Int(EqHeurePos / 15)

                Tx2 = Int((EqHeurePos - Val(Tx1) * 15) * 4)

                Tx3 = (((EqHeurePos - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001

                Tx4 = Int(Tx3)

                Tx2 = Format(Val(Tx2), "#00")

                Tx4 = Format(Val(Tx4), "#00")

                EqTpHL(i).EqCorrection = "+ " + Tx2 + "m " + Tx4 + "s"

            End If

            If EqHeurePos < 0 Then

                Dim EQheurePosPlusPos As Double = -EqHeurePos

                Tx1 = Int(EQheurePosPlusPos / 15)

                Tx2 = Int((EQheurePosPlusPos - Val(Tx1) * 15) * 4)

                Tx3 = (((EQheurePosPlusPos - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001

                Tx4 = Int(Tx3)

                Tx2 = Format(Val(Tx2), "#00")

                Tx4 = Format(Val(Tx4), "#00")

                EqTpHL(i).EqCorrection = "- " + Tx2 + "m " + Tx4 + "s"

            End If

            'DECLINAISON 
            If Len(EqTpHL(i).EqDeclinaison) = 6 Then
                sTx1 = Mid(EqTpHL(i).EqDeclinaison, 1, 2)
                sTx2 = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
            End If
            If Len(EqTpHL(i).EqDeclinaison) = 7 Then
                sTx1 = Mid(EqTpHL(i).EqDeclinaison, 1, 3)
                sTx2 = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
            End If

            Tx1 = sTx1
            Tx2 = sTx2

            ' Degrees and arc minutes combine with the sign of the degree part. For "-0", the
            ' non-negative branch adds the minutes and the test below negates the sum.
            If Val(Tx1) < 0 Then
                Déclinaison = Val(Tx1) - Val(Tx2) / 60
            End If
            If Val(Tx1) >= 0 Then
                Déclinaison = Val(Tx1) + Val(Tx2) / 60
            End If

            If Tx1 = "-0" Then
                Déclinaison = -(Val(Tx1) + Val(Tx2) / 60)
            End If

            Déclinaison = Déclinaison * cMaE

            '________________________________

            CotAnHo = 1 / Math.Tan(Heure * JP_DDR)
            ' With flagGreenwich, EpsiGrw shifts the angle before the cotangent, replacing the
            ' value just computed.
            If flagGreenwich Then CotAnHo = 1 / Math.Tan(Heure * JP_DDR + EpsiGrw)

            ' tan Atab = cos lat / (cos dec · cot H + sin dec · sin lat). Atab is the principal
            ' arctangent in degrees, between -90 and 90, and Origine restores its quadrant.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = (Math.Atan(TanAtab)) * JP_RDD
            If Heure = 180 Then
                Atab = Atab + 0.0003
                Origine = 180
                FlagRapporteurExtraS = True
            End If
            If Heure < 180 And Atab < 0 Then
                Origine = 180
                FlagRapporteurExtraS = True
            End If
            ' The last test overrides for any non-negative Atab. For example, Atab = 30 gives
            ' Gisement 210, and Atab = -30 gives 150 before hour 180 and 330 after.
            If Heure > 180 And Atab < 0 Then Origine = 360
            If Atab >= 0 Then Origine = 180
            Gisement = Origine + Atab

            HLeg(i).P = (Gisement * JP_DDR)

            Tx1 = Int(Math.Abs(Gisement))

            Minutes = Int(((Math.Abs(Gisement) - Val(Tx1)) * 60))

            Tx2 = Format(Minutes, "00")

            If flagOptDegSex Then
                ' Row 18000 is shown as exactly 180°00', or 200 in the grade display, unless
                ' flagGreenwich is set.
                If i = 18000 And Not flagGreenwich Then
                    Tx1 = "180" : Tx2 = "00"
                End If
                EqTpHL(i).EqAPosition = Tx1 + ChrW(176) + Tx2 + Chr(39) 'cel 5

            ElseIf flagOptDegSex = False Then
                ' 10/9 turns degrees into grads, so 270° shows as 300.00.
                Dim DegDec As Double = Gisement * (10 / 9)
                If i = 18000 And Not flagGreenwich Then
                    DegDec = 200
                End If
                EqTpHL(i).EqAPosition = Format(DegDec, "#.00")

            End If

            ' The tag is H for bearings in 0–45, 135–225 and 315–380, and V for the two bands
            ' between them.
            If Gisement >= 0 And Gisement <= 45 Then EqTpHL(i).EqTouC = "H"
            If Gisement > 45 And Gisement <= 135 Then EqTpHL(i).EqTouC = "V"
            If Gisement > 135 And Gisement <= 225 Then EqTpHL(i).EqTouC = "H"
            If Gisement > 225 And Gisement <= 315 Then EqTpHL(i).EqTouC = "V"
            If Gisement > 315 And Gisement <= 380 Then EqTpHL(i).EqTouC = "H"

            'CALCUL DE REPORT
            ' Hémisphère NORD

            If Gisement >= 0 And Gisement <= 90 Then        '  OK
                If Atab < 45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
            End If

            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(txtReport.Text))
                If Atab < -45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
            End If
            If Gisement > 180 And Gisement <= 270 Then  '  OK
                ' Report scales the txtReport value by tan Atab below 45° and by its reciprocal
                ' above, with a sign set per quadrant. For example, Atab = 30 and a report of 100
                ' give -57.7350 here.
                If Atab > 0 And Atab < 45 Then Report = -(TanAtab * Val(txtReport.Text))
                If Atab > 45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
            End If

            If Gisement > 270 And Gisement <= 380 Then      ' OK
                If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab < -45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                EqTpHL(i).EqRpt = Format(Report, "#0.0000 ")
            End If

            Tx1 = Int(Math.Abs(Atab))

            Minutes = Int(((Math.Abs(Atab) - Val(Tx1)) * 60))

            Tx2 = Format(Minutes, "00")

            ' Seconds are taken from the remainder after the formatted minutes, and all three
            ' parts are truncated.
            Secondes = Int((((Math.Abs(Atab) - Val(Tx1)) * 60) - Val(Tx2)) * 60)

            Tx3 = Format(Secondes, "00")

            If Atab < 0 Then

                EqTpHL(i).EqAhor = "-" + Tx1 + ChrW(176) + Tx2 + Chr(39) + Tx3 + "''"

            End If

            ' This runs after the negative case, so an angle shown as zero loses its minus sign.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then

                EqTpHL(i).EqAhor = "" + Tx1 + ChrW(176) + Tx2 + Chr(39) + Tx3 + "''"

            End If

            If Atab > 0 Then

                EqTpHL(i).EqAhor = "+" + Tx1 + ChrW(176) + Tx2 + Chr(39) + Tx3 + "''"

            End If

            ' The tangent text shows tan Atab or its reciprocal, whichever has magnitude at most
            ' 1.
            If Math.Abs(TanAtab) > 1 Then
                EqTpHL(i).EqTgAHor = Format(1 / TanAtab, "#0.00000")
            End If
            If Math.Abs(TanAtab) <= 1 Then
                EqTpHL(i).EqTgAHor = Format(TanAtab, "#0.00000")
            End If

            ' A positive Atab becomes Atab - 180. Then 180 is added back when Heure ≤ 180 and Atab
            ' is negative, and once more at exactly 180. For example, Atab = 30 gives -150 after
            ' hour 180 and 30 before it.
            If Atab > 0 Then Atab = -(90 + (90 - Atab))
            If Heure <= 180 And Atab < 0 Then Atab = Atab + 180
            If Heure = 180 Then Atab = Atab + 180

            ' Dividing by |cos Atab| stretches DeltaHorizon along the hour line before it is
            ' compared with SINdeltaA below.
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

            'Valeurs d'Intersections de la Ligne Horaire avec le style...
            AzSollicité = AtSst - Atab * JP_DDR
            ' The offset from AtSst splits Sst into two parts. TanHauteur joins one part with Sd,
            ' and Hauteur is the unsigned arctangent of its ratio to the other part, taken as its
            ' supplement when the bearing is 90° or more from RécupPosStyle.
            CosA = Sst * Math.Sin(AzSollicité)
            SINA = Sst * Math.Cos(AzSollicité)
            TanHauteur = Math.Sqrt(CosA ^ 2 + Sd ^ 2)
            Hauteur = Math.Abs(Math.Atan(TanHauteur / SINA))
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Hauteur = JP_Pi - Hauteur
            COSdeltaA = Hauteur - Déclinaison * JP_DDR
            SINdeltaA = TanHauteur * Math.Tan(COSdeltaA) + SINA

            ' Checked in order: above LimRDec gives "x", negative gives "|", and past
            ' LimiteHorizon at bearings of 270 or more gives "o". In those cases S is 0; otherwise
            ' S holds the value, shown to four decimals.
            If SINdeltaA > LimRDec Then
                EqTpHL(i).EqIntersection = "    x    "
                EqTpHL(i).S = 0
            ElseIf SINdeltaA < 0 Then
                EqTpHL(i).EqIntersection = "    |    "
                EqTpHL(i).S = 0
            ElseIf SINdeltaA > LimiteHorizon And Int(Math.Abs(Gisement)) >= 270 Then
                EqTpHL(i).EqIntersection = "    o    "
                EqTpHL(i).S = 0
            ElseIf SINdeltaA > LimiteHorizon And HLeg(i).P > 270 * JP_DDR Then
                EqTpHL(i).EqIntersection = "    o    "
                EqTpHL(i).S = 0
            Else
                EqTpHL(i).EqIntersection = Format(SINdeltaA, "#0.0000")
                EqTpHL(i).S = SINdeltaA
            End If
        Next i

        ' FiltreHeuresLégales runs once, after every row has been filled.
        FiltreHeuresLégales()

    End Sub

#End Region

End Class
