' For every row of the EqTpHL table, the routine reads the row's text correction and declination
' and shifts the requested hour by that correction. It writes the resulting clock time back into
' the row, then computes where the hour line lies and where it meets that row's declination curve.
' Two nearly identical blocks do the geometry, one for PremH1 to DerH1 and one for PremH2 to
' DerH2, both tested against LGdem. They differ in how Origine is chosen, the signs of Report, and
' the style and horizon tests. Results go into EqTpHL and HLeg, and form-level fields such as Tx1
' to Tx4, Origine, Atab and Report carry over between rows when a branch leaves them unset.
Imports System.IO.FileStream
Imports Microsoft.VisualBasic.Devices
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.Win32
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Printing
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

#Region "Déclarations"

#End Region


#Region "Tracés 2 plages, côté SUD-EST (sud)"
    ''' <summary>
    ''' Reads CosLat, SinLat, CosDec, SinDec, Sst, Sd and the other shared terms without setting
    ''' them, so they must be ready before the call.
    ''' </summary>
    Private Sub HeuresLégalesHémiSUDfaceSUDEST2Plages()
        Dim i As Integer
        Dim HeureDem As Double
        Dim C As Double
        Dim SinA As Double
        Dim CosS As Double
        Dim TanHP As Double
        Dim HParal As Double
        Dim TSigne As String = ""
        Dim Th1 As String = ""
        Dim Th2 As String = ""

        ' The table is rebuilt first, so the loop bound upEqTpHL and each row's text fields come
        ' from that call.
        Call MiseAJourTableauHeuresLégales()
        lblAvertissement.Visible = True

        ' HLeg gets the same upper bound as EqTpHL so that row i of both describes the same hour;
        ' ReDim without Preserve clears earlier HLeg values.
        upHleg = upEqTpHL
        ReDim HLeg(upHleg)
        ' Converted in place: the field must hold radians on entry and holds degrees afterwards,
        ' at 15 per hour.
        HeureDemandée = HeureDemandée * (180 / PI)
        Dim LgCorDeg As Double = LgCor * (180 / PI)

        ' d2 is declared outside the loop and assigned only when |Longitude| is at most 10°.
        ' Otherwise it stays 0 for every row, and neither EqCorrection rewrite below runs.
        Dim d2 As Double
        Dim ValBasse As Boolean

        For i = 1 To upEqTpHL
            ' A 6-character correction has a 2-character signed minutes field at position 1 and
            ' seconds at 4; a 7-character one has 3 characters of minutes and seconds at 5. Other
            ' lengths reuse the previous row's values.
            If Len(EqTpHL(i).EqCorrection) = 6 Then
                Th1 = Mid$(EqTpHL(i).EqCorrection, 1, 2)
                Th2 = Mid$(EqTpHL(i).EqCorrection, 4, 2)
            End If
            If Len(EqTpHL(i).EqCorrection) = 7 Then
                Th1 = Mid$(EqTpHL(i).EqCorrection, 1, 3)
                Th2 = Mid$(EqTpHL(i).EqCorrection, 5, 2)
            End If
            Tx2 = Th1
            Tx3 = Th2

            ' mp is 2 for a positive or zero correction and 1 for a negative one; "-0" needs its
            ' own test because Val("-0") is 0 and would count as positive.
            If Val(Tx2) >= 0 Then
                ValBasse = False
                HLeg(i).mp = 2
            End If
            If Val(Tx2) < 0 Then
                ValBasse = True
                HLeg(i).mp = 1
            End If
            If Tx2 = "-0" Then
                ValBasse = True
                HLeg(i).mp = 1
            End If

            ' Time becomes degrees at 15 per hour, and the sign is restored after: minutes "-03"
            ' and seconds "30" give 0.75 + 0.125 = 0.875, then -0.875.
            Dim Correction = Abs((Val(Tx2) / 60 * 15)) + Abs((Val(Tx3) / 60 * 15) / 60)
            If ValBasse = True Then
                Correction = -Correction
                ValBasse = False
            End If
            ' Longitude is in radians here. Within 10°, LgCorDeg is added to the correction, and
            ' d2 keeps the sum for display.
            If Abs(Longitude) <= 10 * PI / 180 Then
                d2 = Correction + LgCorDeg
                HeureDem = HeureDemandée - d2
            End If
            If Abs(Longitude) > 10 * PI / 180 Then
                HeureDem = HeureDemandée - Correction
            End If
            ' Splits degrees into hours, minutes and seconds: 180.3 gives 12 h, 0.3*4 = 1 min, (18
            ' - 15)*4 = 12 s, so "12h 1m 12s". The 1e-8 keeps a value like 11.9999999 from
            ' truncating to 11 s.
            Tx1 = Int(HeureDem / 15)
            Tx2 = Int((HeureDem - Val(Tx1) * 15) * 4)
            Tx3 = (((HeureDem - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001
            Tx4 = Int(Tx3)

            EqTpHL(i).EqHeure = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
            ' The correction text is replaced by d2 as signed two-digit minutes and seconds; the
            ' hours part in Tx1 is not written.
            If d2 > 0 Then
                Tx1 = Int(d2 / 15)
                Tx2 = Int((d2 - Val(Tx1) * 15) * 4)
                Tx3 = (((d2 - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(i).EqCorrection = "+ " & Tx2 & "m " & Tx4 & "s"
            End If
            If d2 < 0 Then
                Dim dd2 As Double = -d2
                Tx1 = Int(dd2 / 15)
                Tx2 = Int((dd2 - Val(Tx1) * 15) * 4)
                Tx3 = (((dd2 - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(i).EqCorrection = "- " & Tx2 & "m " & Tx4 & "s"
            End If

            Dim Decl As Double
            If Len(EqTpHL(i).EqDeclinaison) = 6 Then
                TSigne = Mid$(EqTpHL(i).EqDeclinaison, 1, 2)
                Th1 = Mid$(EqTpHL(i).EqDeclinaison, 4, 2)
            End If
            If Len(EqTpHL(i).EqDeclinaison) = 7 Then
                TSigne = Mid$(EqTpHL(i).EqDeclinaison, 1, 3)
                Th1 = Mid$(EqTpHL(i).EqDeclinaison, 5, 2)
            End If
            Tx1 = TSigne
            Tx2 = Th1

            If Val(Tx1) < 0 Then
                Decl = Val(Tx1) - (Val(Tx2)) / 60
            End If
            If Val(Tx1) >= 0 Then
                Decl = Val(Tx1) + (Val(Tx2)) / 60
            End If
            ' Val("-0") is 0, so a first field of "-0" with 30 minutes first gives +0.5 above and
            ' is negated here to -0.5.
            If Tx1 = "-0" Then
                Decl = -(Val(Tx1) + (Val(Tx2)) / 60)
            End If
            Decl = cMaE * Decl
            ' LGdem and the bounds don't change inside the loop, so every row makes the same
            ' choice; if LGdem lies in both ranges, the second block runs later and its values
            ' replace these.
            If LGdem > PremH1 And LGdem < DerH1 Then
                CotAnHo = 1 / Tan(HeureDem * (PI / 180))
                If flagGreenwich = True Then
                    CotAnHo = 1 / Tan(HeureDem * (PI / 180) + EpsiGrw)
                End If
                ' Uses the cotangent of HeureDem (shifted by EpsiGrw in Greenwich mode). Atab is
                ' minus the arctangent in degrees, so it lies strictly between -90 and 90.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Atan(TanAtab) * (180 / PI)
                ' HeureDem 150 with Atab -20 gives Gisement 360 - 20 = 340, and with Atab 20 gives
                ' 180 + 20 = 200. HeureDem above 180 with Atab ≥ 0, or exactly 180 with Atab < 0,
                ' keeps the previous Origine.
                If HeureDem < 180 And Atab < 0 Then
                    Origine = 360
                End If
                If HeureDem <= 180 And Atab >= 0 Then
                    Origine = 180
                End If
                If HeureDem > 180 And Atab < 0 Then
                    Origine = 180
                End If
                Gisement = Origine + Atab

                HLeg(i).P = Gisement * (PI / 180)
                Tx1 = Int(Abs(Gisement))
                Dim Xx As Double = Int((Abs(Gisement) - Val(Tx1)) * 60)
                Tx2 = Format$(Xx, "00")

                HLeg(i).P = Gisement * (PI / 180)
                Tx1 = Int(Abs(Gisement))
                Xx = Int((Abs(Gisement) - Val(Tx1)) * 60)
                Tx2 = Format$(Xx, "00")

                ' Grads use 200 per 180°, so Gisement 90 prints 100.00. Row 18000, outside
                ' Greenwich mode, is forced to 180°00' or 200.
                If flagOptDegSex = True Then
                    If i = 18000 And flagGreenwich = False Then
                        Tx1 = "180"
                        Tx2 = "00"
                    End If
                    EqTpHL(i).EqAPosition = Tx1 & "°" & Tx2 & Chr(39)
                ElseIf flagOptDegSex = False Then
                    Xx = Gisement * (200 / 180)
                    If i = 18000 And flagGreenwich = False Then Xx = 200
                    EqTpHL(i).EqAPosition = Format$(Xx, "#.00")
                End If

                ' "H" covers the 90°-wide sectors around 0° and 180°, "V" those around 90° and
                ' 270°; a negative Gisement matches none and keeps the row's earlier letter.
                If Gisement >= 0 And Gisement <= 45 Then EqTpHL(i).EqTouC = "H"
                If Gisement > 45 And Gisement <= 135 Then EqTpHL(i).EqTouC = "V"
                If Gisement > 135 And Gisement <= 225 Then EqTpHL(i).EqTouC = "H"
                If Gisement > 225 And Gisement <= 315 Then EqTpHL(i).EqTouC = "V"
                If Gisement > 315 And Gisement <= 380 Then EqTpHL(i).EqTouC = "H"

                ' The txtReport value is multiplied by TanAtab while |Atab| ≤ 45° and by its
                ' reciprocal beyond, so the factor's size never exceeds 1. The sign depends on the
                ' sector of Gisement.
                If Gisement > 90 And Gisement <= 180 Then
                    If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(txtReport.Text)
                    If Atab < -45 Then Report = -((1 / TanAtab) * Val(txtReport.Text))
                    EqTpHL(i).EqRpt = Format$(Report, "#0.0000 ")
                End If
                If Gisement > 180 And Gisement <= 270 Then
                    If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(txtReport.Text)
                    If Atab > 45 Then Report = (1 / TanAtab) * Val(txtReport.Text)
                    EqTpHL(i).EqRpt = Format$(Report, "#0.0000 ")
                End If
                If Gisement > 270 And Gisement <= 380 Then
                    If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(txtReport.Text))
                    If Atab < -45 Then Report = (1 / TanAtab) * Val(txtReport.Text)
                    EqTpHL(i).EqRpt = Format$(Report, "#0.0000 ")
                End If
                ' Degrees, minutes and seconds of |Atab|, using the formatted minutes: Atab -12.5
                ' gives "-12°30'00''".
                Tx1 = Int(Abs(Atab))
                Xx = Int((Abs(Atab) - Val(Tx1)) * 60)
                Tx2 = Format$(Xx, "00")
                Xx = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
                Tx3 = Format$(Xx, "00")

                If Atab < 0 Then EqTpHL(i).EqAhor = "-" & Tx1 & "°" & Tx2 & Chr(39) & Tx3 & "''"
                ' Order matters: this replaces the "-" form for an angle shown as zero, and the next
                ' line replaces it again for positive angles. Atab of exactly 0 gives "0°00'00''".
                If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then EqTpHL(i).EqAhor = Tx1 & "°" & Tx2 & Chr(39) & Tx3 & "''"
                If Atab > 0 Then EqTpHL(i).EqAhor = "+" & Tx1 & "°" & Tx2 & Chr(39) & Tx3 & "''"

                ' Because Atab is minus the arctangent of TanAtab, -TanAtab equals tan(Atab). Past
                ' 45° its reciprocal is stored instead, keeping the value within ±1.
                If Abs(TanAtab) > 1 Then EqTpHL(i).EqTgAHor = Format(-(1 / TanAtab), "#0.00000")
                If Abs(TanAtab) <= 1 Then EqTpHL(i).EqTgAHor = Format(-TanAtab, "#0.00000")

                ' Atab returns to the arctangent itself and is lifted out of negative values: -30
                ' becomes 150, and when HeureDem exceeds 180 a further 180 is added, giving 330.
                Atab = -Atab
                AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))
                If Atab < 0 Then Atab = 90 + Atab + 90
                If HeureDem > 180 And Atab > 0 Then Atab = Atab + 180
                ' Dividing by |cos| makes LimiteHorizon grow without bound as Atab nears 90 or
                ' 270.
                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * (PI / 180)))

                Dim PoMStl = AtSst - Atab * (PI / 180)

                ' C and SinA split Sst along the difference PoMStl, and CosS combines C with Sd.
                ' TanHP holds an angle; a SinA of 0 makes the ratio infinite and yields π/2 rather
                ' than an error.
                C = Sst * Sin(PoMStl)
                SinA = Sst * Cos(PoMStl)
                CosS = Sqrt((C ^ 2) + (Sd ^ 2))
                TanHP = Atan((CosS) / (SinA))

                TanHP = Abs(TanHP)

                ' Abs folds TanHP into 0 to π/2; when Gisement is 90° or more from RécupPosStyle,
                ' TanHP is replaced by its supplement.
                If (Abs(RécupPosStyle - Gisement) >= 90) Then
                    TanHP = PI - TanHP
                End If

                ' Decl, in degrees, is added as radians. An HParal near π/2 sends ZZ to a very
                ' large positive or negative value, which the first two tests below catch.
                HParal = TanHP + (Decl) * (PI / 180)
                Dim ZZ As Double = CosS * Tan(HParal) + SinA

                ' The first matching test wins, and every rejection stores S = 0: above LimRDec
                ' gives "x", negative gives "|", beyond LimiteHorizon in the sector above 270°
                ' gives "o". Only otherwise is ZZ printed and kept in S.
                If ZZ > LimRDec Then
                    EqTpHL(i).EqIntersection = "    x    "
                    EqTpHL(i).S = 0
                ElseIf ZZ < 0 Then
                    EqTpHL(i).EqIntersection = "    |    "
                    EqTpHL(i).S = 0
                ElseIf ZZ > LimiteHorizon And Int(Abs(Gisement)) >= 270 Then
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                ElseIf ZZ > LimiteHorizon And HLeg(i).P > 270 * PI / 180 Then
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                Else
                    EqTpHL(i).EqIntersection = Format(ZZ, "#0.0000")
                    EqTpHL(i).S = ZZ
                End If
            End If

            If LGdem > PremH2 And LGdem < DerH2 Then
                CotAnHo = 1 / Tan(HeureDem * (PI / 180))
                If flagGreenwich = True Then
                    CotAnHo = 1 / Tan(HeureDem * (PI / 180) + EpsiGrw)
                End If
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Atan(TanAtab) * (180 / PI)
                ' Origine is set only when HeureDem exceeds 180: Atab 20 gives Gisement 20, and
                ' Atab -20 gives 160. For smaller HeureDem it keeps the value left by the previous
                ' row or by the first block.
                If HeureDem > 180 And Atab > 0 Then Origine = 0
                If HeureDem > 180 And Atab <= 0 Then Origine = 180
                Gisement = Origine + Atab
                HLeg(i).P = Gisement * (PI / 180)
                Tx1 = Int(Abs(Gisement))
                Dim Xx As Double = Int((Abs(Gisement) - Val(Tx1)) * 60)
                Tx2 = Format$(Xx, "00")

                HLeg(i).P = Gisement * (PI / 180)
                Tx1 = Int(Abs(Gisement))
                Xx = Int((Abs(Gisement) - Val(Tx1)) * 60)
                Tx2 = Format$(Xx, "00")

                If flagOptDegSex = True Then
                    If i = 18000 And flagGreenwich = False Then
                        Tx1 = "180"
                        Tx2 = "00"
                    End If
                    EqTpHL(i).EqAPosition = Tx1 & "°" & Tx2 & Chr(39)
                ElseIf flagOptDegSex = False Then
                    Xx = Gisement * (200 / 180)
                    If i = 18000 And flagGreenwich = False Then Xx = 200
                    EqTpHL(i).EqAPosition = Format$(Xx, "#.00")
                End If

                If Gisement >= 0 And Gisement <= 45 Then EqTpHL(i).EqTouC = "H"
                If Gisement > 45 And Gisement <= 135 Then EqTpHL(i).EqTouC = "V"
                If Gisement > 135 And Gisement <= 225 Then EqTpHL(i).EqTouC = "H"
                If Gisement > 225 And Gisement <= 315 Then EqTpHL(i).EqTouC = "V"
                If Gisement > 315 And Gisement <= 380 Then EqTpHL(i).EqTouC = "H"

                ' Atab above -45 and at most 0 matches no test in this sector and keeps the
                ' previous Report.
                If Gisement < 90 Then
                    If Atab <= 0 And Atab <= -45 Then Report = TanAtab * Val(txtReport.Text)
                    If Atab > 45 Then Report = -((1 / TanAtab) * Val(txtReport.Text))
                    If Atab > 0 And Atab <= 45 Then Report = -(TanAtab * Val(txtReport.Text))
                    EqTpHL(i).EqRpt = Format$(Report, "#0.0000 ")
                End If
                If Gisement >= 90 And Gisement <= 180 Then
                    If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(txtReport.Text))
                    If Atab < -45 Then Report = -((1 / TanAtab) * Val(txtReport.Text))
                    EqTpHL(i).EqRpt = Format$(Report, "#0.0000 ")
                End If
                If Gisement > 180 And Gisement <= 270 Then
                    If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(txtReport.Text)
                    If Atab > 45 Then Report = (1 / TanAtab) * Val(txtReport.Text)
                    EqTpHL(i).EqRpt = Format$(Report, "#0.0000 ")
                End If
                If Gisement > 270 And Gisement <= 380 Then
                    If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(txtReport.Text))
                    If Atab < -45 Then Report = (1 / TanAtab) * Val(txtReport.Text)
                    EqTpHL(i).EqRpt = Format$(Report, "#0.0000 ")
                End If
                Tx1 = Int(Abs(Atab))
                Xx = Int((Abs(Atab) - Val(Tx1)) * 60)
                Tx2 = Format$(Xx, "00")
                Xx = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
                Tx3 = Format$(Xx, "00")

                If Atab < 0 Then EqTpHL(i).EqAhor = "-" & Tx1 & "°" & Tx2 & Chr(39) & Tx3 & "''"
                If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then EqTpHL(i).EqAhor = Tx1 & "°" & Tx2 & Chr(39) & Tx3 & "''"
                If Atab > 0 Then EqTpHL(i).EqAhor = "+" & Tx1 & "°" & Tx2 & Chr(39) & Tx3 & "''"

                If Abs(TanAtab) > 1 Then EqTpHL(i).EqTgAHor = Format(-(1 / TanAtab), "#0.00000")
                If Abs(TanAtab) <= 1 Then EqTpHL(i).EqTgAHor = Format(-TanAtab, "#0.00000")

                Atab = -Atab
                AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))
                If Atab < 0 Then Atab = 90 + Atab + 90
                If HeureDem > 180 And Atab > 0 Then Atab = Atab + 180
                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * (PI / 180)))
                Dim PoMStl = AtSst - Atab * (PI / 180)

                C = Sst * Sin(PoMStl)
                SinA = Sst * Cos(PoMStl)
                CosS = Sqrt((C ^ 2) + (Sd ^ 2))
                TanHP = Atan((CosS) / (SinA))

                TanHP = Abs(TanHP)
                ' Differences of 270° or more count as wrap-around and keep the acute angle.
                ' RécupPosStyle 350 with Gisement 20 differs by 330 and is not flipped, while
                ' Gisement 200, at a difference of 150, is flipped.
                If Abs(Gisement - RécupPosStyle) < 270 Then
                    If (Abs(RécupPosStyle - Gisement)) >= 90 Then
                        TanHP = PI - TanHP
                    End If
                End If
                HParal = TanHP + (Decl) * (PI / 180)
                Dim ZZ As Double = CosS * Tan(HParal) + SinA

                If ZZ > LimRDec Then
                    EqTpHL(i).EqIntersection = "    x    "
                    EqTpHL(i).S = 0
                ElseIf ZZ < 0 Then
                    EqTpHL(i).EqIntersection = "    |    "
                    EqTpHL(i).S = 0
                ElseIf ZZ > LimiteHorizon And Int(Abs(Gisement)) >= 270 Then
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                ElseIf ZZ > LimiteHorizon And HLeg(i).P < 90 * PI / 180 Then
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                Else
                    EqTpHL(i).EqIntersection = Format(ZZ, "#0.0000")
                    EqTpHL(i).S = ZZ
                End If
            End If

        Next i
        ' Runs once, after every row of EqTpHL and HLeg has been computed.
        Call FiltreHeuresLégalesSud()

    End Sub
#End Region

End Class
