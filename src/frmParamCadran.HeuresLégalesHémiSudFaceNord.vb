' For each row of the legal-time table EqTpHL, this routine turns the requested hour, shifted by
' the row's time equation (and by the LgCor correction when Longitude is small), into the position
' of that hour point on a north-facing dial in the southern hemisphere. Each row's results are
' written back into the same EqTpHL row as display strings and a distance S. The bearing is also
' stored in radians in HLeg. The loop relies on shared fields (latitude and declination sines and
' cosines, Origine, Sst, Sd, AtSst, the limits) being set beforehand. FiltreHeuresLégalesSud runs
' only once every row has been processed.
Option Strict Off
Option Explicit On
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    Private Sub HeuresLégalesHémiSudFaceNord()

        Dim X0 As Double
        Dim Asd As Double
        Dim Asm As Double
        Dim ASdist As Double
        Dim AsLg As Double
        Dim ASg As Double
        Dim asi As Double
        Dim S As Double
        Dim T As Double
        Dim eq_Asd As String = ""
        Dim eq_Asm As String = ""
        Dim eq_Aslg As String = ""
        Dim i As Integer


        MiseAJourTableauHeuresLégales()
        lblAvertissement.Visible = True

        'initialisation
        upHleg = 96
        ' ReDim without Preserve clears HLeg, so mp and P hold only this run's values.
        ReDim HLeg(upHleg)
        ' The shared field itself is rescaled, and every X0 below is derived from the rescaled
        ' value.
        HeureDemandée = HeureDemandée * JP_RDD
        Dim FlagNeg As Boolean


        Dim Cor, Ddec As Double
        Dim toc As Double
        Cor = LgCor * JP_RDD
        For i = 1 To upEqTpHL
            ' Lengths 6 and 7 differ only by a sign character in front of the minutes. Any other
            ' length keeps the previous row's values.
            If Len(EqTpHL(i).EqCorrection) = 6 Then
                eq_Asm = Mid(EqTpHL(i).EqCorrection, 1, 2)
                eq_Aslg = Mid(EqTpHL(i).EqCorrection, 4, 2)
            End If

            If Len(EqTpHL(i).EqCorrection) = 7 Then
                eq_Asm = Mid(EqTpHL(i).EqCorrection, 1, 3)
                eq_Aslg = Mid(EqTpHL(i).EqCorrection, 5, 2)
            End If
            Tx2 = eq_Asm
            Tx3 = eq_Aslg

            If Val(Tx2) >= 0.0# Then FlagNeg = False : HLeg(i).mp = 1
            If Val(Tx2) < 0.0# Then FlagNeg = True : HLeg(i).mp = 2
            ' Val("-0") is 0, which would lose the sign of a correction under one minute, so the
            ' literal text is checked instead.
            If Tx2 = "-0" Then FlagNeg = True : HLeg(i).mp = 2

            ' Time is converted to degrees at 15° per hour: 12 min 30 s gives 12/60·15 +
            ' 30/3600·15 = 3 + 0.125 = 3.125°.
            Ddec = (Math.Abs(Val(Tx2) / 60.0# * 15.0#) + (Math.Abs(Val(Tx3) / 60.0# * 15.0# / 60.0#)))
            If FlagNeg Then Ddec = -Ddec : FlagNeg = False

            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                toc = Ddec + Cor
                X0 = HeureDemandée - toc
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then X0 = HeureDemandée - Ddec
            ' Splits X0 degrees into h m s. For 47.6°, hours = 3 and the remainder is 2.6°. That
            ' gives 2.6·4 = 10 min, then (156 − 150)·4 = 24 s. The 1E-08 keeps values such as
            ' 23.9999999 s from truncating to 23.
            Tx1 = Int(X0 / 15.0#)
            Tx2 = Int((X0 - Val(Tx1) * 15.0#) * 4.0#)
            Tx3 = (((X0 - Val(Tx1) * 15.0#) * 60.0# - Val(Tx2) * 15.0#) * 4.0# + 1.0E-08)
            Tx4 = Int(Tx3)
            EqTpHL(i).EqHeure = Tx1 + "h " + Tx2 + "m " + Tx4 + "s"
            ' The parsed EqCorrection is overwritten with the combined correction as signed
            ' two-digit minutes and seconds. A toc of exactly 0 leaves it as read.
            If toc > 0 Then
                Tx1 = Int(toc / 15.0#)
                Tx2 = Int((toc - Val(Tx1) * 15.0#) * 4.0#)
                Tx3 = (((toc - Val(Tx1) * 15.0#) * 60.0# - Val(Tx2) * 15.0#) * 4.0# + 0.00000001)
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(i).EqCorrection = "+ " + Tx2 + "m " + Tx4 + "s"
            End If
            If toc < 0 Then
                T = -toc

                Tx1 = Int(T / 15.0#)
                Tx2 = Int((T - Val(Tx1) * 15.0#) * 4.0#)
                Tx3 = (((T - Val(Tx1) * 15.0#) * 60.0# - Val(Tx2) * 15.0#) * 4.0# + 0.00000001)
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(i).EqCorrection = "- " + Tx2 + "m " + Tx4 + "s"
            End If


            If Len(EqTpHL(i).EqDeclinaison) = 6 Then
                eq_Asd = Mid(EqTpHL(i).EqDeclinaison, 1, 2)
                eq_Asm = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
            End If

            If Len(EqTpHL(i).EqDeclinaison) = 7 Then
                eq_Asd = Mid(EqTpHL(i).EqDeclinaison, 1, 3)
                eq_Asm = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
            End If

            Tx1 = eq_Asd
            Tx2 = eq_Asm

            If Val(Tx1) < 0 Then
                Ddec = Val(Tx1) - Val(Tx2) / 60.0#
            End If
            If Val(Tx1) >= 0 Then
                Ddec = Val(Tx1) + Val(Tx2) / 60.0#
            End If
            ' Same "-0" rule as for the correction, so that small southern declinations keep their
            ' sign.
            If Tx1 = "-0" Then
                Ddec = -(Val(Tx1) + Val(Tx2) / 60.0#)
            End If
            Ddec = Ddec * cMaE

            'calcul de l'angle horaire et de l'azimut du point positulé
            CotAnHo = 1.0# / Math.Tan(X0 * JP_DDR)
            ' The formula uses the shared SinDec and CosDec fields, not this row's Ddec. When X0
            ' is a multiple of 180°, CotAnHo becomes infinite and TanAtab becomes 0.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -(Math.Atan(TanAtab)) * JP_RDD
            Gisement = Origine - Atab
            HLeg(i).P = CSng(Gisement * JP_DDR)

            Tx1 = Int(Math.Abs(Gisement))
            T = Int(((Math.Abs(Gisement)) - Val(Tx1)) * 60.0#)
            Tx2 = Format(T, "00")
            If flagOptDegSex Then EqTpHL(i).EqAPosition = Tx1 + "°" + Tx2 + "'"

            If Not flagOptDegSex Then
                T = Gisement * (400.0# / 360.0#)
                EqTpHL(i).EqAPosition = Format(T, "#.00")
            End If

            'heures terminales
            If (Gisement >= 0 And Gisement <= 45) Then EqTpHL(i).EqTouC = "H"
            If (Gisement > 45 And Gisement <= 135) Then EqTpHL(i).EqTouC = "V"
            If (Gisement > 135 And Gisement <= 225) Then EqTpHL(i).EqTouC = "H"
            If (Gisement > 225 And Gisement <= 315) Then EqTpHL(i).EqTouC = "V"
            If (Gisement > 315 And Gisement <= 380) Then EqTpHL(i).EqTouC = "H"

            TanAtab = Math.Tan(Atab * JP_DDR)
            ' When |tan| exceeds 1, the cotangent is used instead, so the scaled Report never
            ' exceeds txtReport in size. A tangent of exactly ±1 leaves EqRpt unchanged.
            If Atab >= 0 Then
                If TanAtab < 1.0# Then
                    Report = TanAtab * Val(txtReport.Text)
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000")
                End If
                If TanAtab > 1.0# Then
                    Report = -(1.0# / TanAtab * Val(txtReport.Text))
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000")
                End If
            End If
            If Atab < 0 Then
                If TanAtab > -1.0# Then
                    Report = TanAtab * Val(txtReport.Text)
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000")
                End If
                If TanAtab < -1.0# Then
                    Report = 1.0# / TanAtab * Val(txtReport.Text)
                    EqTpHL(i).EqRpt = Format(Report, "#0.0000")
                End If
            End If


            'Azimut
            Atab = Math.Atan(TanAtab) * JP_RDD
            Tx1 = Int(Math.Abs(Atab))
            T = Int(((Math.Abs(Atab)) - Val(Tx1)) * 60.0#)
            Tx2 = Format(T, "00")
            T = Int((((Math.Abs(Atab)) - Val(Tx1)) * 60.0# - Val(Tx2)) * 60.0#)
            Tx3 = Format(T, "00")
            If Atab < 0 Then EqTpHL(i).EqAhor = "-" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            ' An angle that rounds to 0°00'00'' is shown without a sign.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then EqTpHL(i).EqAhor = (Tx1 + "°" + Tx2 + "'" + Tx3 + "''")
            If Atab > 0 Then EqTpHL(i).EqAhor = "+" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"

            ' EqTgAHor is always at most 1 in size, using the same tangent or cotangent switch as
            ' Report.
            If Math.Abs(TanAtab) > 1.0# Then EqTpHL(i).EqTgAHor = Format(-(1.0# / TanAtab), "#0.00000")
            If Math.Abs(TanAtab) <= 1.0# Then EqTpHL(i).EqTgAHor = Format(-TanAtab, "#0.00000")


            'calcul de la limite du tracé
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

            'function projetante hémisphère sud face Nord
            '1ère étape calcul de l'angle origine ANOSD S9
            Asd = AtSst - Atab * JP_DDR
            Asm = Sst * Math.Sin(Asd)
            AsLg = Sst * Math.Cos(Asd)

            '2ème angle AG
            ASdist = Math.Sqrt(Asm ^ 2 + Sd ^ 2)
            ' ASg is folded into [0, π/2]. When the style position and the bearing are 90° or more
            ' apart, the supplementary angle is taken instead.
            ASg = Math.Abs(Math.Atan(ASdist / AsLg))

            '3ème détermination de l'angle AI
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then ASg = JP_Pi - ASg
            asi = ASg + Ddec * -1 * JP_DDR

            S = ASdist * Math.Tan(asi) + AsLg

            ' The order of these tests matters. A point that is both short of LimiteHorizon and
            ' beyond LimRDec is marked "o" before the "x" test can claim it. Every unplotted case
            ' stores S = 0.
            If (S < LimiteHorizon And ASdist * Math.Tan(asi) + AsLg > LimRDec) Then
                EqTpHL(i).EqIntersection = "    o    "
                EqTpHL(i).EqRpt = "    o    "
                EqTpHL(i).EqTouC = " "
                EqTpHL(i).S = 0.0#
            ElseIf S > LimRDec Then
                EqTpHL(i).EqIntersection = "    x    "
                EqTpHL(i).S = 0.0#
            ElseIf S < 0.0# Then
                EqTpHL(i).EqIntersection = "    |    "
                EqTpHL(i).EqRpt = "     |    "
                EqTpHL(i).EqTouC = " "
                EqTpHL(i).S = 0.0#
            ElseIf S < LimiteHorizon Then
                EqTpHL(i).EqIntersection = "    o    "
                EqTpHL(i).EqRpt = "    o    "
                EqTpHL(i).EqTouC = " "
                EqTpHL(i).S = 0.0#
            Else
                EqTpHL(i).EqIntersection = Format(S, "#0.0000")
                EqTpHL(i).S = CSng(S)
            End If

        Next

        FiltreHeuresLégalesSud()

    End Sub
End Class
