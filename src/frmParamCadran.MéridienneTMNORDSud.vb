' Builds the data for a noon-line dial, both as a table with one row per EqTp entry and as a fan
' of minute marks around noon. MéridienneTMNORDSud turns each entry's text equation-of-time
' correction and declination into an hour angle near 180°. From that angle and the form's latitude
' and declination terms it derives an azimuth, a bearing and the distance to the line's crossing,
' and writes them back as strings and numbers. MinutesMTmNORDSud applies the same geometry to 41
' fixed hour angles and seven JP_ declination values. Both read shared form state (CosLat, SinDec,
' Origine, Sst, AtSst, Sd, LimRDec) set beforehand, then pass their arrays to filter routines.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form


#Region " CALCUL DES DECLINAISONS ET DES AZIMUTS des MINUTES "

#Region "calcul Méridienne TM NORD/Sud"
    Private Sub MéridienneTMNORDSud()
        Dim n As Integer

        Dim Xd, Lgop2 As Double
        Dim signeJP As Boolean

        Dim heure As Double
        Dim HPetSP, CoordX, cgra, Alpha, Beta, Beta1, XopDecl20des As Double
        Dim dob As Double

        Dim Tx1a As String = ""
        Dim Tx1aMin As String = ""
        Dim Tx1aSec As String = ""

        lblAvertissement.Visible = False


        ' DMéri gets the same bound as EqTp, but the loop fills EqTp only from index 1 to upEqTp -
        ' 1, so entry 0 and the last entry are never recomputed.
        upDMéri = upEqTp
        ReDim DMéri(upDMéri)


        For n = 1 To upEqTp - 1

            ' A six-character correction holds two minute characters with the seconds at positions
            ' 4 and 5. Seven characters leave room for a sign, with the seconds moving to 5 and 6.
            ' Any other length keeps the minute and second text from the previous row.
            If Len(EqTp(n).EqCorrection) = 6 Then
                Tx1aMin = Mid$(EqTp(n).EqCorrection, 1, 2)
                Tx1aSec = Mid$(EqTp(n).EqCorrection, 4, 2)
            End If
            If Len(EqTp(n).EqCorrection) = 7 Then
                Tx1aMin = Mid$(EqTp(n).EqCorrection, 1, 3)
                Tx1aSec = Mid$(EqTp(n).EqCorrection, 5, 2)
            End If
            Tx2 = Tx1aMin : Tx3 = Tx1aSec

            If Val(Tx2) >= 0 Then signeJP = False ' correction + vers Ouest
            If Val(Tx2) < 0 Then signeJP = True ' correction + vers Est
            ' Val("-0") is 0, so the sign test above would treat it as positive; this restores the
            ' negative sign for corrections under one minute.
            If Tx2 = "-0" Then signeJP = True

            ' Time becomes degrees at 15° per hour. For example, 14 min 15 s gives 14/60·15 = 3.5
            ' and 15/60·15/60 = 0.0625, which is 3.5625°.
            HPetSP = (Math.Abs((Val(Tx2) / 60) * 15)) + (Math.Abs((Val(Tx3) / 60) * 15 / 60))  ' en Degrés décimaux

            ' A positive correction puts the hour angle before 180° and a negative one after it;
            ' for example, 180 − 3.5625 = 176.4375°.
            If signeJP = False Then heure = 180 - HPetSP ' en dD
            If signeJP Then heure = 180 + HPetSP ' en dD

            ' Worked through with 176.4375°: 176.4375/15 gives 11 h, and the 11.4375° left over
            ' times 4 gives 45 min. For the seconds, (11.4375·60 − 45·15)·4 = 45 s. The tiny added
            ' 1e-8 keeps a result such as 44.99999999 from being truncated to 44 below.
            Tx1 = CStr(Int(heure / 15)) ' en hd
            Tx2 = CStr(Int((heure - Val(Tx1) * 15) * 4)) ' en md
            'Pour corriger l'erreur de calcul sur les secondes sexagésimales en double
            Tx3 = CStr((((heure - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001) ' en sd 

            Tx4 = CStr(Int(Tx3))
            EqTp(n).EqHeure = (Tx1 & "h " & Tx2 & "m " & Tx4 & "s")

            'Valeur de la déclinaison apparente en double pour décimales
            If Len(EqTp(n).EqDeclinaison) = 6 Then
                ' This reuses the same fixed-position parsing for the declination text, where the
                ' degrees are followed by minutes. An unexpected length keeps the previous row's
                ' text.
                Tx1a = Mid$(EqTp(n).EqDeclinaison, 1, 2)
                Tx1aMin = Mid$(EqTp(n).EqDeclinaison, 4, 2)
            End If
            If Len(EqTp(n).EqDeclinaison) = 7 Then
                Tx1a = Mid$(EqTp(n).EqDeclinaison, 1, 3)
                Tx1aMin = Mid$(EqTp(n).EqDeclinaison, 5, 2)
            End If

            Tx1 = Tx1a : Tx2 = Tx1aMin

            If Val(Tx1) < 0 Then
                dob = Val(Tx1) - (Val(Tx2) / 60) ' en Degrés décimaux
            End If
            If Val(Tx1) >= 0 Then
                dob = Val(Tx1) + (Val(Tx2) / 60) ' en Degrés décimaux 
            End If
            If Tx1 = "-0" Then
                ' For "-0", Val loses the sign, so the value is negated to give −(minutes/60).
                dob = -(Val(Tx1) + (Val(Tx2) / 60)) ' en Degrés décimaux  
            End If

            ' The decimal declination is scaled by cMaE before it shifts the angle Beta1 further
            ' down.
            dob = dob * cMaE

            'Calcul de l'Azimut d'après la relation cot(AH)=V/cos(Lat)/cos(dob)=1/tan(AH)

            CotAnHo = (1 / (Math.Tan(heure * JP_DDR)))
            ' This gives tan(azimuth) = cosLat / (cosDec·cot(H) + sinDec·sinLat), using the form's
            ' CosDec and SinDec rather than this row's dob. Near H = 180°, cot(H) is very large,
            ' so TanAtab and Atab stay close to 0.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            ' Atan keeps Atab within −90° to +90°.
            Atab = (Math.Atan(TanAtab) * JP_RDD)

            ' The bearing is measured from Origine. It is kept in degrees for the text and stored
            ' in radians in P for the coordinate math.
            Gisement = Origine - Atab

            EqTp(n).P = Gisement * JP_DDR ' Transformation des degrés en radians 
            ' Degrees and minutes are truncated, not rounded, so 12.758° shows as 12°45'.
            Tx1 = CStr(Int(Math.Abs(Gisement)))
            cgra = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format$(cgra, "00")

            If flagOptDegSex Then
                EqTp(n).EqAPosition = Tx1 & "°" & Tx2 & "'"
            ElseIf flagOptDegSex = False Then
                ' When the sexagesimal option is off, the bearing is scaled by JP_DDG and shown
                ' with two decimals.
                cgra = Gisement * JP_DDG
                EqTp(n).EqAPosition = Format$(cgra, "#.00")
            End If

            'Affectation du Tracé de H ou V
            If Gisement >= 0 And Gisement <= 45 Then EqTp(n).EqTouC = "H"
            If Gisement > 45 And Gisement <= 135 Then EqTp(n).EqTouC = "V"
            If Gisement > 135 And Gisement <= 225 Then EqTp(n).EqTouC = "H"
            If Gisement > 225 And Gisement <= 315 Then EqTp(n).EqTouC = "V"
            If Gisement > 315 And Gisement <= 380 Then EqTp(n).EqTouC = "H"

            ' The offset is txtReport times tan(Atab) when |tan| < 1, and times the cotangent
            ' otherwise, with the sign flipped for positive Atab. At exactly ±1 no branch runs and
            ' EqRpt is left as it was. For example, tan 0.5 with a report of 100 gives 50.0000.
            If Atab >= 0 Then
                If TanAtab < 1 Then
                    Report = (TanAtab * Val(txtReport.Text))
                    EqTp(n).EqRpt = Format$(Report, "#0.0000")
                End If
                If TanAtab > 1 Then
                    Report = -((1 / TanAtab) * Val(txtReport.Text))
                    EqTp(n).EqRpt = Format$(Report, "#0.0000")
                End If
            End If

            If Atab < 0 Then
                If TanAtab > -1 Then
                    Report = (TanAtab * Val(txtReport.Text))
                    EqTp(n).EqRpt = Format$(Report, "#0.0000")
                End If
                If TanAtab < -1 Then
                    Report = ((1 / TanAtab) * Val(txtReport.Text))
                    EqTp(n).EqRpt = Format$(Report, "#0.0000")
                End If
            End If

            Tx1 = CStr(Int(Math.Abs(Atab)))
            cgra = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format$(cgra, "00")

            ' Seconds come from what remains after whole degrees and whole minutes, again
            ' truncated.
            cgra = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)

            Tx3 = Format$(cgra, "00")

            ' For Atab exactly 0, neither sign branch runs and EqAhor keeps its previous text.
            If Atab < 0 Then EqTp(n).EqAhor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then EqTp(n).EqAhor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            ' The tangent is shown inverted when |tan| > 1, so the printed value stays within ±1.
            If System.Math.Abs(TanAtab) > 1 Then EqTp(n).EqTgAHor = Format$((1 / TanAtab), "#0.00000")
            If System.Math.Abs(TanAtab) <= 1 Then EqTp(n).EqTgAHor = Format$(TanAtab, "#0.00000")


            ' The horizon offset is stretched by 1/cos(Atab) along the azimuth line.
            LimiteHorizon = Math.Abs(DeltaHorizon / (Math.Cos(Atab * JP_DDR)))

            Alpha = (AtSst) - (Atab * JP_DDR)

            ' Sst is split along the angle between AtSst and the azimuth. Lgop2 combines the
            ' across component with Sd, Beta is the angle seen from Xd, and adding the declination
            ' gives the crossing at Lgop2·tan(Beta1) + Xd.
            CoordX = (Sst * (Math.Sin(Alpha)))
            Xd = (Sst * (Math.Cos(Alpha)))

            Lgop2 = (System.Math.Sqrt((System.Math.Abs(CoordX) ^ 2) + (Sd ^ 2)))
            Beta = (Math.Atan(Lgop2 / Xd))
            Beta1 = Beta + (dob * JP_DDR)

            XopDecl20des = (Lgop2 * (Math.Tan(Beta1)) + Xd)

            ' A crossing beyond LimRDec is marked "x" and a negative one "|". Both leave A at 0,
            ' so only crossings from 0 up to LimRDec carry a distance.
            If (XopDecl20des > LimRDec) Then
                EqTp(n).EqIntersection = ("    x    ")
                EqTp(n).A = 0

            ElseIf XopDecl20des < 0 Then
                EqTp(n).EqIntersection = ("    |    ")
                EqTp(n).A = 0
            Else
                EqTp(n).EqIntersection = (Format$(XopDecl20des, "#0.0000"))
                EqTp(n).A = XopDecl20des
            End If

        Next n

        ' Filtering runs once the whole table is filled. The trim step runs only when
        ' FlagCalculTableOk is set.
        FiltreMéridienneNORD()

        If FlagCalculTableOk Then TrimMéridienneTM()
    End Sub

    Private Sub MinutesMTmNORDSud()
        Dim i, k As Integer
        Dim Tx1a As String = ""

        Dim z1, Xd, Lgop2 As Double


        '......... Correction de Jour Position .............
        Dim DeltaPetSP, HPetSP, CoordX, cgra As Double
        Dim Beta, Beta1 As Double
        Dim XopDecl20des As Double
        Dim EcartMin As Single

        ' The warning label shown here is hidden again by the daily-table method.
        lblAvertissement.Visible = True

        ' The arrays are sized 41, and index 0 stays unused because the loop starts at 1.
        upMinMer = 41
        ReDim MinMer(upMinMer)

        upLgMM = upMinMer
        ReDim LgMinMer(upLgMM)

        ' At 4 minutes of time per degree, 175° to 185° covers noon ±20 minutes. With 0.25° per
        ' step, the 41 steps k = 0…40 land exactly on 185.
        LGmin = 175
        LGmax = 185

        DeltaPetSP = 0.25

        k = 0
        For i = 1 To upMinMer
            HPetSP = LGmin + (DeltaPetSP * k)
            LgMinMer(i).ep = 1
            ' The ep weight marks particular steps: 2 at k 0, 10, 15, 25, 30 and 40 (±20, ±10 and
            ' ±5 min), 3 at ±15 min, 0 at noon, and 1 elsewhere.
            If k = 0 Or k = 10 Or k = 15 Or k = 25 Or k = 30 Or k = 40 Then LgMinMer(i).ep = 2
            If k = 5 Or k = 35 Then LgMinMer(i).ep = 3
            If k = 20 Then LgMinMer(i).ep = 0


            ' i = 1 gives "-20min.", i = 21 gives "Midi", and i = 41 gives "+20min.".
            EcartMin = -21 + i
            If EcartMin < 0 Then Tx1a = (CStr(EcartMin) & "min.")
            If EcartMin = 0 Then Tx1a = ("Midi")
            If EcartMin > 0 Then Tx1a = ("+" & CStr(EcartMin) & "min.")
            MinMer(i).MTMHeure = Tx1a

            ' This uses the same azimuth formula as the daily table, but the hour angle comes
            ' directly from the step value.
            CotAnHo = (1 / (Math.Tan(HPetSP * JP_DDR)))
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            Atab = (Math.Atan(TanAtab) * JP_RDD)

            Gisement = Origine - Atab
            MinMer(i).P = Gisement * JP_DDR 'Transformation des degrés en radians
            Tx1 = CStr(Int(Math.Abs(Gisement)))
            cgra = Int((Math.Abs(Gisement) - Val(Tx1)) * 60) : Tx2 = Format$(cgra, "00")

            If flagOptDegSex Then
                MinMer(i).APosition = (Tx1 & "°" & Tx2 & "'")
            ElseIf flagOptDegSex = False Then
                cgra = Gisement * JP_DDG
                MinMer(i).APosition = Format$(cgra, "#.00")
            End If

            'Affectation du Tracé de H ou V
            If Gisement >= 0 And Gisement <= 45 Then MinMer(i).TouC = "H"
            If Gisement > 45 And Gisement <= 135 Then MinMer(i).TouC = "V"
            If Gisement > 135 And Gisement <= 225 Then MinMer(i).TouC = "H"
            If Gisement > 225 And Gisement <= 315 Then MinMer(i).TouC = "V"
            If Gisement > 315 And Gisement <= 380 Then MinMer(i).TouC = "H"

            If Atab >= 0 Then
                If TanAtab < 1 Then
                    Report = TanAtab * Val(txtReport.Text)
                    MinMer(i).Rpt = Format$(Report, "#0.0000")
                End If
                If TanAtab > 1 Then
                    Report = -((1 / TanAtab) * Val(txtReport.Text))
                    MinMer(i).Rpt = Format$(Report, "#0.0000")
                End If
            End If

            If Atab < 0 Then
                If TanAtab > -1 Then
                    Report = TanAtab * Val(txtReport.Text)
                    MinMer(i).Rpt = Format$(Report, "#0.0000")
                End If
                If TanAtab < -1 Then
                    Report = (1 / TanAtab) * Val(txtReport.Text)
                    MinMer(i).Rpt = Format$(Report, "#0.0000")
                End If
            End If

            Tx1 = CStr(Int(Math.Abs(Atab)))
            cgra = Int((Math.Abs(Atab) - Val(Tx1)) * 60) : Tx2 = Format$(cgra, "00")
            cgra = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60) : Tx3 = Format$(cgra, "00")
            If Atab < 0 Then MinMer(i).Ahor = ("-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''")
            If Atab > 0 Then MinMer(i).Ahor = ("+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''")
            If Math.Abs(TanAtab) > 1 Then MinMer(i).TgAhor = Format$((1 / TanAtab), "#0.00000")
            If Math.Abs(TanAtab) <= 1 Then MinMer(i).TgAhor = Format$((TanAtab), "#0.00000")


            z1 = AtSst - (Atab * JP_DDR)
            CoordX = (Sst * (Math.Sin(z1)))
            Xd = (Sst * (Math.Cos(z1)))

            Lgop2 = (System.Math.Sqrt((System.Math.Abs(CoordX) ^ 2) + (Sd ^ 2)))

            ' Unlike the daily table, Beta is taken as an absolute angle. When the bearing lies
            ' 90° or more from RécupPosStyle, the supplementary angle π − Beta is used instead.
            Beta = (Math.Abs(Math.Atan(Lgop2 / Xd)))
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                Beta = (JP_Pi - Beta)
            End If

            ' JP_GR is π/200, so the JP_ values are taken in grads, not degrees.
            ' Example: 100 grads × π/200 = π/2.
            Beta1 = Beta + (JP_DECE * JP_GR)
            XopDecl20des = (Lgop2 * (Math.Tan(Beta1)) + Xd)
            ' Each declination block keeps only crossings in 0 < X ≤ LimRDec and converts them to
            ' x = X·sin(P), y = X·cos(P); for example, X = 10 with P = π/2 gives x = 10, y ≈ 0.
            ' Out-of-range crossings get "/" and zero coordinates. This first block also sets the
            ' segment start x1, y1.
            If XopDecl20des <= LimRDec And XopDecl20des > 0 Then
                MinMer(i).Dec22 = Format$(XopDecl20des, "#0.0000")
                Angle = MinMer(i).P
                MinMer(i).Ax = XopDecl20des * Math.Sin(Angle)
                MinMer(i).Ay = XopDecl20des * Math.Cos(Angle)
                LgMinMer(i).x1 = XopDecl20des * Math.Sin(Angle)
                LgMinMer(i).y1 = XopDecl20des * Math.Cos(Angle)
            Else : MinMer(i).Dec22 = ("      /   ")
                MinMer(i).Ax = 0
                MinMer(i).Ay = 0
            End If


            ' The next blocks repeat the same test for the other JP_ declination values, each
            ' filling its own coordinate pair.
            Beta1 = Beta + (JP_JAN_NOV * JP_GR)
            XopDecl20des = (Lgop2 * (Math.Tan(Beta1)) + Xd)
            If XopDecl20des <= LimRDec And XopDecl20des > 0 Then
                MinMer(i).Jan21Nov = Format$(XopDecl20des, "#0.0000")
                Angle = MinMer(i).P
                MinMer(i).Bx = XopDecl20des * Math.Sin(Angle)
                MinMer(i).By = XopDecl20des * Math.Cos(Angle)
            Else : MinMer(i).Jan21Nov = ("      /   ")
                MinMer(i).Bx = 0
                MinMer(i).By = 0
            End If


            Beta1 = Beta + (JP_FEV_OCT * JP_GR)
            XopDecl20des = (Lgop2 * (Math.Tan(Beta1)) + Xd)
            If XopDecl20des <= LimRDec And XopDecl20des > 0 Then
                MinMer(i).Fev21Oct = Format$(XopDecl20des, "#0.0000")
                Angle = MinMer(i).P
                MinMer(i).Cx = XopDecl20des * Math.Sin(Angle)
                MinMer(i).Cy = XopDecl20des * Math.Cos(Angle)
            Else : MinMer(i).Fev21Oct = ("      /   ")
                MinMer(i).Cx = 0
                MinMer(i).Cy = 0
            End If

            Beta1 = Beta + (JP_MAR_SEP * JP_GR)
            XopDecl20des = (Lgop2 * (Math.Tan(Beta1)) + Xd)
            If XopDecl20des <= LimRDec And XopDecl20des > 0 Then
                MinMer(i).Mar21Sep = Format$(XopDecl20des, "#0.0000")
                Angle = MinMer(i).P
                MinMer(i).Dx = XopDecl20des * Math.Sin(Angle)
                MinMer(i).Dy = XopDecl20des * Math.Cos(Angle)
            Else : MinMer(i).Mar21Sep = ("      /   ")
                MinMer(i).Dx = 0
                MinMer(i).Dy = 0
            End If


            Beta1 = Beta + (JP_AVR_AOU * JP_GR)
            XopDecl20des = (Lgop2 * (Math.Tan(Beta1)) + Xd)
            If XopDecl20des <= LimRDec And XopDecl20des > 0 Then
                MinMer(i).Avr21Aou = Format$(XopDecl20des, "#0.0000")
                Angle = MinMer(i).P
                MinMer(i).Ex = XopDecl20des * Math.Sin(Angle)
                MinMer(i).Ey = XopDecl20des * Math.Cos(Angle)
            Else : MinMer(i).Avr21Aou = ("      /   ")
                MinMer(i).Ex = 0
                MinMer(i).Ey = 0
            End If

            Beta1 = Beta + (JP_MAI_JUIL * JP_GR)
            XopDecl20des = (Lgop2 * (Math.Tan(Beta1)) + Xd)
            If XopDecl20des <= LimRDec And XopDecl20des > 0 Then
                MinMer(i).Mai21Jui = Format$(XopDecl20des, "#0.0000")
                Angle = MinMer(i).P
                MinMer(i).Fx = XopDecl20des * Math.Sin(Angle)
                MinMer(i).Fy = XopDecl20des * Math.Cos(Angle)
            Else : MinMer(i).Mai21Jui = ("      /   ")
                MinMer(i).Fx = 0
                MinMer(i).Fy = 0
            End If


            ' The last declination sets the segment end. When its crossing is out of range, the
            ' end is clamped to LimRDec along the same bearing P, so Ptoc, x2 and y2 are always
            ' set.
            Beta1 = Beta + (JP_JUIN * JP_GR)
            XopDecl20des = (Lgop2 * (Math.Tan(Beta1)) + Xd)
            If XopDecl20des <= LimRDec And XopDecl20des > 0 Then
                MinMer(i).Juin21 = Format$(XopDecl20des, "#0.0000")
                Angle = MinMer(i).P
                LgMinMer(i).Ptoc = XopDecl20des
                MinMer(i).Gx = XopDecl20des * Math.Sin(Angle)
                MinMer(i).Gy = XopDecl20des * Math.Cos(Angle)
                LgMinMer(i).x2 = XopDecl20des * Math.Sin(Angle)
                LgMinMer(i).y2 = XopDecl20des * Math.Cos(Angle)

            Else : MinMer(i).Juin21 = ("      /   ")
                Angle = MinMer(i).P
                LgMinMer(i).Ptoc = (LimRDec)
                MinMer(i).Gx = 0
                MinMer(i).Gy = 0
                LgMinMer(i).x2 = (LimRDec * Math.Sin(Angle))
                LgMinMer(i).y2 = (LimRDec * Math.Cos(Angle))
            End If

            k = k + 1

        Next i

        ' The completed minute arrays are passed to the minute filter.
        FiltrerMinutesMTMDéclinaisonNORD()

    End Sub

#End Region


#End Region


End Class
