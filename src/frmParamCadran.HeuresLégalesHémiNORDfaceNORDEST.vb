' Builds, for a north-hemisphere dial facing north-east, one row of the legal-time table per
' EqTpHL entry. Each pass turns the stored time correction into degrees, gets the hour angle of
' the requested legal time, and computes the hour-line angle (Atab), its bearing (Gisement) and
' related texts. It then finds where that line meets the declination curve, or writes a marker
' saying why there is no point. HLeg is sized to match EqTpHL, and FiltreHeuresLégales runs once
' all rows are filled.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    Private Sub HeuresLégalesHémiNORDfaceNORDEST() 'ok Nord Est
        ' par rapport à la ligne "Ouest Est du Cadran"
        Dim j As Integer, HeureL, Psi1, Psi2, Psi3, Psi4, Psi5, Psi6, Psi7 As Double
        Dim texte, Ch1, Ch2 As String
        texte = "" : Ch1 = "" : Ch2 = ""

        ' Called before upHleg is taken from upEqTpHL and before the loop reads the EqTpHL
        ' entries.
        MiseAJourTableauHeuresLégales()

        lblAvertissement.Visible = True
        upHleg = upEqTpHL
        ReDim HLeg(upHleg)
        ' Rescales the shared field HeureDemandée in place, so after the call it holds the
        ' JP_RDD-scaled value.
        HeureDemandée = HeureDemandée * JP_RDD
        Dim Atab180 As Double
        Dim Hor As Boolean

        Dim LgCorDeg As Double = LgCor * JP_RDD

        For j = 1 To upEqTpHL
            ' A 6-character correction gives minutes from characters 1–2 and seconds from 4–5; a
            ' 7-character one has a sign before the minutes, so those take characters 1–3.
            If Len(EqTpHL(j).EqCorrection) = 6 Then
                Ch1 = Mid(EqTpHL(j).EqCorrection, 1, 2)
                Ch2 = Mid(EqTpHL(j).EqCorrection, 4, 2)
            End If

            If Len(EqTpHL(j).EqCorrection) = 7 Then
                Ch1 = Mid(EqTpHL(j).EqCorrection, 1, 3)
                Ch2 = Mid(EqTpHL(j).EqCorrection, 5, 2)
            End If
            Tx2 = Ch1
            Tx3 = Ch2
            If Val(Tx2) >= 0 Then
                Hor = False
                HLeg(j).mp = 2
            End If
            If Val(Tx2) < 0 Then
                Hor = True
                HLeg(j).mp = 1
            End If
            ' "-0" would pass as non-negative through Val, so a text check keeps the minus sign of
            ' corrections under one minute.
            If Tx2 = "-0" Then
                Hor = True
                HLeg(j).mp = 1
            End If
            ' Converts time to degrees at 15° per hour: 4m 30s gives 4/60*15 + (30/60*15)/60 = 1 +
            ' 0.125 = 1.125°.
            Psi1 = ((Math.Abs(Val(Tx2) / 60 * 15) + (Math.Abs(Val(Tx3) / 60 * 15)) / 60))
            If Hor Then
                Psi1 = -Psi1
                Hor = False
            End If
            ' Below this longitude threshold the longitude correction LgCorDeg is added to the
            ' correction; above it only the correction is subtracted.
            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                Psi2 = Psi1 + LgCorDeg
                HeureL = HeureDemandée - Psi2
            End If 'OK
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                HeureL = HeureDemandée - Psi1
            End If
            ' Splits HeureL back into h m s: 47.25° gives 3h, Int(2.25*4)=9m, then (135-135)*4 =
            ' 0s. The tiny addend stops Int from truncating values such as 29.9999999 to 29.
            Tx1 = Int(HeureL / 15)
            Tx2 = Int((HeureL - Val(Tx1) * 15) * 4)
            Tx3 = ((HeureL - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
            Tx4 = Int(Tx3)
            EqTpHL(j).EqHeure = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
            'Mettre la correction en HA vraie
            If Psi2 > 0 Then
                ' Rewrites EqCorrection as a signed "mm s" text from Psi2, with two-digit zero
                ' padding.
                Tx1 = Int(Psi2 / 15)
                Tx2 = Int((Psi2 - Val(Tx1) * 15) * 4)
                Tx3 = ((Psi2 - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(j).EqCorrection = "+ " & Tx2 & "m " & Tx4 & "s"
            End If
            If Psi2 < 0 Then
                Psi3 = -Psi2
                Tx1 = Int(Psi3 / 15)
                Tx2 = Int((Psi3 - Val(Tx1) * 15) * 4)
                Tx3 = ((Psi3 - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(j).EqCorrection = "- " & Tx2 & "m " & Tx4 & "s"
            End If

            ' Same length-based split as the correction, this time for the declination in degrees
            ' and minutes, with "-0" handled the same way.
            If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                texte = Mid(EqTpHL(j).EqDeclinaison, 1, 2)
                Ch1 = Mid(EqTpHL(j).EqDeclinaison, 4, 2)
            End If

            If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                texte = Mid(EqTpHL(j).EqDeclinaison, 1, 3)
                Ch1 = Mid(EqTpHL(j).EqDeclinaison, 5, 2)
            End If
            Tx1 = texte
            Tx2 = Ch1
            If Val(Tx1) < 0 Then Psi4 = Val(Tx1) - Val(Tx2) / 60
            If Val(Tx1) >= 0 Then Psi4 = Val(Tx1) + Val(Tx2) / 60
            If Tx1 = "-0" Then Psi4 = -(Val(Tx1) + Val(Tx2) / 60)
            Psi4 = Psi4 * cMaE
            ' Cotangent of the hour angle; with flagGreenwich, EpsiGrw is added to the angle
            ' first.
            CotAnHo = 1 / Math.Tan(HeureL * JP_DDR)

            If flagGreenwich Then CotAnHo = 1 / Math.Tan(HeureL * JP_DDR + EpsiGrw)

            ' The hour-line angle comes from its tangent. Atan gives -90..90, so Origine moves
            ' negative angles, and positive ones past 180° of hour angle, by 180 to get the
            ' bearing Gisement.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * JP_RDD
            If Atab >= 0 Then Origine = 0
            If Atab < 0 Then Origine = 180
            If HeureL > 180 And Atab > 0 Then
                Origine = 180
                FlagRapporteurExtraM = True
            End If
            Gisement = Origine + Atab
            HLeg(j).P = CSng(Gisement * JP_DDR)
            Tx1 = Int(Math.Abs(Gisement))
            Psi5 = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(Psi5, "00")
            If flagOptDegSex Then
                ' Entry 18000 is forced to read exactly 180°00', or 200 grads, unless
                ' flagGreenwich is set.
                If j = 18000 And Not flagGreenwich Then Tx1 = "180" : Tx2 = "00"
                EqTpHL(j).EqAPosition = Tx1 & "°" & Tx2 & "'"
            ElseIf Not flagOptDegSex Then
                Psi5 = Gisement * (200 / 180)
                If j = 18000 And Not flagGreenwich Then Psi5 = 200
                EqTpHL(j).EqAPosition = Format(Psi5, "#.00")
            End If
            ' Tags the line by 45° sectors around the bearing: H near 0/180/360, V near 90/270.
            If Gisement >= 0 And Gisement <= 45 Then
                EqTpHL(j).EqTouC = "H"
            End If
            If Gisement > 45 And Gisement <= 135 Then
                EqTpHL(j).EqTouC = "V"
            End If
            If Gisement > 135 And Gisement <= 225 Then
                EqTpHL(j).EqTouC = "H"
            End If
            If Gisement > 225 And Gisement <= 315 Then
                EqTpHL(j).EqTouC = "V"
            End If
            If Gisement > 315 And Gisement <= 380 Then
                EqTpHL(j).EqTouC = "H"
            End If
            ' Uses tangent below 45° and cotangent above, so the magnitude never exceeds the
            ' txtReport length. At exactly 45° Report keeps its previous value.
            If Gisement >= 0 And Gisement <= 90 Then
                If Atab < 45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                EqTpHL(j).EqRpt = Format(Report, "#0.0000")
            End If
            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(txtReport.Text))
                If Atab < -45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                EqTpHL(j).EqRpt = Format(Report, "#0.0000")
            End If
            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then Report = -(TanAtab * Val(txtReport.Text))
                If Atab > 45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                EqTpHL(j).EqRpt = Format(Report, "#0.0000 ")
            End If
            ' Degrees, minutes and seconds of |Atab|, written with an explicit sign. A zero angle
            ' is written unsigned.
            Tx1 = Int(Math.Abs(Atab))
            Psi6 = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(Psi6, "00")
            Psi7 = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(Psi7, "00")
            If Atab < 0 Then EqTpHL(j).EqAhor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then EqTpHL(j).EqAhor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then EqTpHL(j).EqAhor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            ' Always stores whichever of tangent or cotangent has magnitude at most 1.
            If Math.Abs(TanAtab) > 1 Then EqTpHL(j).EqTgAHor = Format(1 / TanAtab, "#0.00000")
            If Math.Abs(TanAtab) <= 1 Then EqTpHL(j).EqTgAHor = Format(TanAtab, "#0.00000")
            ' Moves Atab into 0..180 to match the bearing before the projections below use it.
            If HeureL > 180 And Atab > 0 Then Atab = Atab + 180
            If Atab < 0 Then Atab = 90 + Atab + 90

            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))
            ' Projects Sst onto the hour line (Psh) and across it (Psp). Psr combines Psp with Sd.
            ' Scd is turned to its supplement when the style position and bearing differ by 90° or
            ' more. The declination Psi4 is then subtracted to give the distance Psi along the
            ' line.
            Atab180 = AtSst - Atab * JP_DDR
            Dim Psp, Psr, Psh, Pst, Scd, Psi As Double
            Psp = Sst * Math.Sin(Atab180)
            Psh = Sst * Math.Cos(Atab180)
            Psr = Math.Sqrt(Psp ^ 2 + Sd ^ 2)
            Scd = Math.Abs(Math.Atan(Psr / Psh))
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Scd = JP_Pi - Scd
            Pst = Scd - Psi4 * JP_DDR
            Psi = Psr * Math.Tan(Pst) + Psh
            ' No point is kept when Psi is past LimRDec (x), negative (|), or past the horizon
            ' limit (o). S=0 marks these rows, and passage skips the store.
            If Psi > LimRDec Then
                EqTpHL(j).EqIntersection = "    x    "
                EqTpHL(j).S = 0
                GoTo passage
            End If
            If Psi < 0 Then
                EqTpHL(j).EqIntersection = "    |    "
                EqTpHL(j).S = 0
                GoTo passage 'Rendre compatible avec les cas hors cadre
            End If
            If Psi > LimiteHorizon And Int(Math.Abs(Gisement)) >= 270 Then
                EqTpHL(j).EqIntersection = "    o    "
                EqTpHL(j).S = 0
                GoTo passage
            End If
            If (Psi > LimiteHorizon) And (HLeg(j).P <= JP_90) Then
                EqTpHL(j).EqIntersection = "    o    "
                EqTpHL(j).S = 0
                GoTo passage
            End If
            EqTpHL(j).EqIntersection = Format(Psi, "#0.0000")
            EqTpHL(j).S = CSng(Psi)
passage:
        Next

        FiltreHeuresLégales()

    End Sub

End Class
