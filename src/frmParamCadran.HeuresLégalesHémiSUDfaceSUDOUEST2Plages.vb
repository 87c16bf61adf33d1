' Fills the legal-hour table for a sundial case by turning each row's time correction into an hour
' angle, the hour angle into a shadow bearing, and the bearing into display strings and an
' intersection length. The single method reads row texts from EqTpHL and many shared form fields
' (latitude and declination terms, style lengths, limits, option flags). It writes results back
' into EqTpHL and into HLeg, whose P and mp fields hold the bearing in radians and a direction
' code. It runs after MiseAJourTableauHeuresLégales and hands the finished tables to
' FiltreHeuresLégalesSud.
Imports System.Drawing.Printing
Imports System.Math
Imports Microsoft.VisualBasic.ControlChars

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

#Region "Modules"

    ''' <summary>
    ''' The loop runs from 1 to upEqTpHL, so index 0 of either array is not filled here.
    ''' </summary>
    Private Sub HeuresLégalesHémiSUDfaceSUDOUEST2Plages()
        'HEURES LEGALES : Hémisphère Sud / face Sud-Ouest / 1 à 2 plages : Longitude : 0 à 180° Ouest
        ' Z ou AZ(Az,LF,TA) = + -Atan( CosLat / (CosDec*CotAnHo + SinDec*SinLat) )
        ' expression donnée par : Waldmeier

        Dim i As Integer, hg As Double, LG As String = "", Mois As String = ""
        Dim LGp As Double
        Dim HA As Double, Xs As Double, Ys As Double, S As Double, AzS As Double
        Dim Alt As Double

        Dim dechg As String = "", dehg As String = ""
        Dim Alt1 As Double

        ' The loop below parses the EqCorrection and EqDeclinaison texts of each row, so the table
        ' refresh is called before it.
        Call MiseAJourTableauHeuresLégales()
        lblAvertissement.Visible = True
        upHleg = upEqTpHL
        ' ReDim without Preserve discards the old HLeg contents and gives it the same upper bound
        ' as EqTpHL, so both arrays share row indices.
        ReDim HLeg(upHleg)

        ' The shared field is overwritten with its value scaled by JP_RDD; from here on it is
        ' treated as degrees at 15 per hour, as the hg/15 split below shows.
        HeureDemandée = HeureDemandée * JP_RDD
        ' LGgMin starts at zero and is assigned only in the threshold branch below, so otherwise
        ' it keeps the value from an earlier row.
        Dim LGgMin, dhg As Double, FlagLGgMin As Boolean, LGg As Double
        Dim LgCorDeg As Double = LgCor * JP_RDD
        For i = 1 To upEqTpHL
            ' Correction text holds minutes and seconds of time: six characters such as 12m34s
            ' give 12 and 34, seven such as -12m34s give -12 and 34; any other length leaves the
            ' previous row's pieces in place.
            If Len(EqTpHL(i).EqCorrection) = 6 Then dehg = Mid$(EqTpHL(i).EqCorrection, 1, 2) : dechg = Mid$(EqTpHL(i).EqCorrection, 4, 2)
            If Len(EqTpHL(i).EqCorrection) = 7 Then dehg = Mid$(EqTpHL(i).EqCorrection, 1, 3) : dechg = Mid$(EqTpHL(i).EqCorrection, 5, 2)
            Tx2 = dehg
            Tx3 = dechg
            If Val(Tx2) >= 0 Then FlagLGgMin = False : HLeg(i).mp = 2
            If Val(Tx2) < 0 Then FlagLGgMin = True : HLeg(i).mp = 1
            ' Val of -0 is zero, so this line catches a negative correction under one minute that
            ' the test above misses.
            If Tx2 = "-0" Then FlagLGgMin = True : HLeg(i).mp = 1
            ' Minutes and seconds of time become degrees at 15 per hour: -12m34s gives 12/60*15 =
            ' 3 plus 34/3600*15 ≈ 0.1417, then is negated to about -3.1417.
            LGg = Abs(Val(Tx2) / 60 * 15) + Abs(Val(Tx3) / 60 * 15 / 60)
            If FlagLGgMin = True Then LGg = -LGg : FlagLGgMin = False
            ' When Longitude is within the fixed threshold, LgCorDeg is added to the correction;
            ' otherwise the correction alone is subtracted from the requested hour to give the
            ' hour angle hg.
            If Abs(Longitude) <= 0.17453292519943278 Then LGgMin = LGg + LgCorDeg : hg = HeureDemandée - LGgMin
            If Abs(Longitude) > 0.17453292519943278 Then hg = HeureDemandée - (LGg)
            ' Splits hg into hours, minutes (4 per degree) and seconds; the tiny addend keeps Int
            ' from rounding a value such as 2.9999999 down. Example: 48.5125 gives 3h 14m 3s.
            Tx1 = Int(hg / 15)
            Tx2 = Int((hg - Val(Tx1) * 15) * 4)
            Tx3 = ((hg - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
            Tx4 = Int(Tx3)
            EqTpHL(i).EqHeure = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
            ' Rewrites the correction from LGgMin as a sign with two-digit minutes and seconds;
            ' when LGgMin is exactly zero neither block runs and the original text stays.
            If LGgMin > 0 Then
                Tx1 = Int(LGgMin / 15)
                Tx2 = Int((LGgMin - Val(Tx1) * 15) * 4)
                Tx3 = ((LGgMin - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format$(Val(Tx2), "#00")
                Tx4 = Format$(Val(Tx4), "#00")
                EqTpHL(i).EqCorrection = "+ " & Tx2 & "m " & Tx4 & "s"
            End If
            If LGgMin < 0 Then
                ' The magnitude is split the same way as above, and the sign becomes a prefix.
                dhg = (-LGgMin)
                Tx1 = Int(dhg / 15)
                Tx2 = Int((dhg - Val(Tx1) * 15) * 4)
                Tx3 = ((dhg - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format$(Val(Tx2), "#00")
                Tx4 = Format$(Val(Tx4), "#00")
                EqTpHL(i).EqCorrection = "- " & Tx2 & "m " & Tx4 & "s"
            End If

            ' Declination text uses the same six- or seven-character layout, read as a whole part
            ' and sixtieths; -0 is handled by negating, because Val returns zero for it.
            If Len(EqTpHL(i).EqDeclinaison) = 6 Then LG = Mid$(EqTpHL(i).EqDeclinaison, 1, 2) : Mois = Mid$(EqTpHL(i).EqDeclinaison, 4, 2)
            If Len(EqTpHL(i).EqDeclinaison) = 7 Then LG = Mid$(EqTpHL(i).EqDeclinaison, 1, 3) : Mois = Mid$(EqTpHL(i).EqDeclinaison, 5, 2)
            Tx1 = LG
            Tx2 = Mois
            If Val(Tx1) < 0 Then LGp = (Val(Tx1) - Val(Tx2) / 60)
            If Val(Tx1) >= 0 Then LGp = (Val(Tx1) + Val(Tx2) / 60)
            If Tx1 = "-0" Then LGp = -(Val(Tx1) + Val(Tx2) / 60)
            ' LGp is later added to the shadow angle in radians through JP_DDR.
            LGp = LGp * cMaE


            ' LGdem does not change inside the loop, so this test gives the same answer for every
            ' row; when both ranges match, the second block overwrites these results.
            If LGdem > PremH1 And LGdem < DerH1 Then

                ' The cotangent of the hour angle, shifted by EpsiGrw in Greenwich mode, feeds the
                ' header formula; Atab comes out in degrees strictly between -90 and 90.
                CotAnHo = 1 / Tan(hg * JP_DDR)
                If flagGreenwich Then CotAnHo = 1 / Tan(hg * JP_DDR + EpsiGrw)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Atan(TanAtab) * JP_RDD

                ' The origin puts each case in one quadrant: hg ≤ 180 sends positive Atab to
                ' 180–270 and the rest to 270–360; hg > 180 sends negative Atab to 90–180 and the
                ' rest to 0–90. Example: hg 30 with Atab -20 gives 340.
                If hg <= 180 And Atab > 0 Then Origine = 180
                If hg <= 180 And Atab <= 0 Then Origine = 360
                If hg > 180 And Atab < 0 Then Origine = 180
                If hg > 180 And Atab >= 0 Then Origine = 0

                Gisement = Origine + Atab
                ' The bearing is stored in radians as Single; the horizon tests below compare it
                ' with radian limits.
                HLeg(i).P = CSng(Gisement * JP_DDR)

                Tx1 = Int(Abs(Gisement))
                dhg = Int((Abs(Gisement) - Val(Tx1)) * 60)
                Tx2 = Format$(dhg, "00")
                HLeg(i).P = CSng(Gisement * JP_DDR)

                ' Whole degrees and truncated arcminutes of the bearing, used by the sexagesimal
                ' display.
                Tx1 = Int(Abs(Gisement))
                dhg = Int((Abs(Gisement) - Val(Tx1)) * 60)
                Tx2 = Format$(dhg, "00")
                If flagOptDegSex Then
                    ' Row 18000 is forced to exactly 180°00', or 200 grads below, unless Greenwich
                    ' mode is on.
                    If i = 18000 And flagGreenwich = False Then Tx1 = "180" : Tx2 = "00"
                    EqTpHL(i).EqAPosition = Tx1 & "°" & Tx2 & "'"
                ElseIf flagOptDegSex = False Then
                    ' In grads, 200 stand for 180 degrees, so a 90° bearing shows as 100.00.
                    dhg = Gisement * (200 / 180)
                    If i = 18000 And flagGreenwich = False Then dhg = 200
                    EqTpHL(i).EqAPosition = Format$(dhg, "#.00")
                End If
                ' H marks bearings within 45° of 0, 180 or 360, and V marks those within 45° of 90
                ' or 270.
                If Gisement >= 0 And Gisement <= 45 Then EqTpHL(i).EqTouC = "H"
                If Gisement > 45 And Gisement <= 135 Then EqTpHL(i).EqTouC = "V"
                If Gisement > 135 And Gisement <= 225 Then EqTpHL(i).EqTouC = "H"
                If Gisement > 225 And Gisement <= 315 Then EqTpHL(i).EqTouC = "V"
                If Gisement > 315 And Gisement <= 380 Then EqTpHL(i).EqTouC = "H"

                ' The offset uses tan Atab below 45° and its reciprocal above, so the factor on
                ' the txtReport value stays at most 1 in size; the sign depends on the quadrant,
                ' and an Atab of exactly 45 matches no branch, so Report keeps its earlier value.
                If Gisement >= 0 And Gisement <= 90 Then
                    If Atab < 45 Then Report = -(TanAtab * Val(txtReport.Text))
                    If Atab > 45 Then Report = -((1 / TanAtab) * Val(txtReport.Text))
                    EqTpHL(i).EqRpt = Format$(Report, "#0.0000 ")
                End If
                If Gisement > 90 And Gisement <= 180 Then
                    If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(txtReport.Text)
                    If Atab < -45 Then Report = -((1 / TanAtab) * Val(txtReport.Text))
                    EqTpHL(i).EqRpt = Format$(Report, "#0.0000 ")
                End If
                If Gisement > 180 And Gisement <= 270 Then
                    If Atab > 0 And Atab < 45 Then Report = (TanAtab * Val(txtReport.Text))
                    If Atab > 45 Then Report = (1 / TanAtab * Val(txtReport.Text))
                    EqTpHL(i).EqRpt = Format$(Report, "#0.0000 ")
                End If
                If Gisement > 270 Then
                    If Atab >= -45 Then Report = (-(TanAtab * Val(txtReport.Text)))
                    If Atab < -45 Then Report = (1 / TanAtab * Val(txtReport.Text))
                    EqTpHL(i).EqRpt = Format$(Report, "#0.0000 ")
                End If

                'gestion des Altitudes
                Tx1 = Int(Abs(Atab))
                ' Breaks |Atab| into degrees, minutes and seconds, each truncated: 12.5125 gives
                ' 12°30'45''.
                dhg = Int((Abs(Atab) - Val(Tx1)) * 60)
                Tx2 = Format$(dhg, "00")
                dhg = Int((((Abs(Atab) - Val(Tx1)) * 60) - Val(Tx2)) * 60)
                Tx3 = Format$(dhg, "00")
                If Atab < 0 Then EqTpHL(i).EqAhor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                ' This test runs after the minus line, so a tiny negative angle that truncates to
                ' 0°00'00'' loses its sign.
                If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then EqTpHL(i).EqAhor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                If Atab > 0 Then EqTpHL(i).EqAhor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

                ' Shows whichever of tan and cot has a magnitude of at most 1, negated.
                If Abs(TanAtab) > 1 Then EqTpHL(i).EqTgAHor = Format$((-(1 / TanAtab)), "#0.00000")
                If Abs(TanAtab) <= 1 Then EqTpHL(i).EqTgAHor = Format$(-(TanAtab), "#0.00000")

                'Méthode d'intersection avec la perpendiculaire à l'ombre moyenne au style
                'ATTENTION l'Axe Sud correspond à 0°. Il midifie les formules classiques
                ' mp = 1 ombre évolue vers l'Ouest / mp = 2 ombre évolue vers l'Est 
                Atab = -Atab
                ' AtSst is in radians, built from Déclinaison and Latitude, and is the same for
                ' every row.
                AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))
                ' Atab is moved to the side of 180 that matches hg: with hg 200 and Atab 20 it
                ' becomes -160, and with hg 100 and Atab -30 it becomes 150.
                If hg > 180 And Atab > 0 Then Atab = -(90 + (90 - Atab))
                If hg <= 180 And Atab < 0 Then Atab = 90 + Atab + 90

                'gestion des positions < positions au Horizon 
                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * JP_DDR))

                ' LimiteHorizon, set just above, grows as Atab nears ±90° and the cosine tends to
                ' zero. Sst is projected through HA into Xs and Ys, and S joins Xs and Sd as the
                ' hypotenuse of a right triangle.
                HA = (AtSst - (Atab * JP_DDR))
                Xs = (Sst * Sin(HA))
                Ys = (Sst * Cos(HA))
                S = Math.Sqrt(Xs ^ 2 + Sd ^ 2)
                ' The angle from atan of S/Ys is made positive, and its supplement is used when
                ' the bearing lies 90 to 270 degrees from RécupPosStyle.
                AzS = Abs(Atan(S / Ys))
                If (Abs(Gisement - RécupPosStyle) <= 270) Then
                    If (Abs(RécupPosStyle - Gisement) >= 90) Then
                        AzS = (pi - AzS)
                    End If
                End If
                ' The angle is turned by LGp, and the intersection length is S times its tangent
                ' plus Ys.
                Alt = AzS + (LGp * JP_DDR)
                Alt1 = ((S * Tan(Alt)) + Ys)
                ' The first match wins: beyond LimRDec gives x, a negative value gives |, and
                ' beyond the horizon limit with a bearing of 270° or more gives o. Each marked row
                ' gets S = 0, and only the last branch stores the length.
                If Alt1 > LimRDec Then
                    'pas d'intersection possible -> hors cadran
                    EqTpHL(i).EqIntersection = "    x    "
                    EqTpHL(i).S = 0
                ElseIf Alt1 < 0 Then
                    ' Réduction racine du style 
                    EqTpHL(i).EqIntersection = "    |    "
                    EqTpHL(i).S = 0
                ElseIf (Alt1 > LimiteHorizon) And (Int(Abs(Gisement)) >= 270) Then
                    'intersection située au delà de limite d'horizon
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                ElseIf (Alt1 > LimiteHorizon) And (HLeg(i).P > (270 * JP_DDR)) Then
                    'intersection située au delà de limite d'horizon
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                Else
                    EqTpHL(i).EqIntersection = Format$(Alt1, "#0.0000")
                    EqTpHL(i).S = CSng(Alt1)
                End If
            End If

            ' This range repeats the first block with three differences: no Report branch for
            ' bearings above 270, no 270 upper bound on the supplement test, and a final horizon
            ' test that rejects bearings below pi/2 instead of above 270°.
            If LGdem > PremH2 And LGdem < DerH2 Then

                CotAnHo = 1 / Tan(hg * JP_DDR)
                If flagGreenwich Then CotAnHo = 1 / Tan(hg * JP_DDR + EpsiGrw)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Atan(TanAtab) * JP_RDD

                If hg <= 180 And Atab > 0 Then Origine = 180
                If hg <= 180 And Atab <= 0 Then Origine = 360
                If hg > 180 And Atab < 0 Then Origine = 180
                If hg > 180 And Atab >= 0 Then Origine = 0

                Gisement = Origine + Atab
                HLeg(i).P = CSng(Gisement * JP_DDR)

                Tx1 = Int(Abs(Gisement))
                dhg = Int((Abs(Gisement) - Val(Tx1)) * 60)
                Tx2 = Format$(dhg, "00")
                HLeg(i).P = CSng(Gisement * JP_DDR)

                Tx1 = Int(Abs(Gisement))
                dhg = Int((Abs(Gisement) - Val(Tx1)) * 60)
                Tx2 = Format$(dhg, "00")

                If flagOptDegSex Then
                    If i = 18000 And flagGreenwich = False Then Tx1 = "180" : Tx2 = "00"
                    EqTpHL(i).EqAPosition = Tx1 & "°" & Tx2 & "'"
                ElseIf flagOptDegSex = False Then
                    dhg = Gisement * (200 / 180)
                    If i = 18000 And flagGreenwich = False Then dhg = 200
                    EqTpHL(i).EqAPosition = Format$(dhg, "#.00")
                End If
                If Gisement >= 0 And Gisement <= 45 Then EqTpHL(i).EqTouC = "H"
                If Gisement > 45 And Gisement <= 135 Then EqTpHL(i).EqTouC = "V"
                If Gisement > 135 And Gisement <= 225 Then EqTpHL(i).EqTouC = "H"
                If Gisement > 225 And Gisement <= 315 Then EqTpHL(i).EqTouC = "V"
                If Gisement > 315 And Gisement <= 380 Then EqTpHL(i).EqTouC = "H"

                If Gisement >= 0 And Gisement <= 90 Then
                    If Atab < 45 Then Report = -(TanAtab * Val(txtReport.Text))
                    If Atab > 45 Then Report = -((1 / TanAtab) * Val(txtReport.Text))
                    EqTpHL(i).EqRpt = Format$(Report, "#0.0000 ")
                End If
                If Gisement > 90 And Gisement <= 180 Then
                    If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(txtReport.Text)
                    If Atab < -45 Then Report = -((1 / TanAtab) * Val(txtReport.Text))
                    EqTpHL(i).EqRpt = Format$(Report, "#0.0000 ")
                End If
                If Gisement > 180 And Gisement <= 270 Then
                    If Atab > 0 And Atab < 45 Then Report = (TanAtab * Val(txtReport.Text))
                    If Atab > 45 Then Report = (1 / TanAtab * Val(txtReport.Text))
                    EqTpHL(i).EqRpt = Format$(Report, "#0.0000 ")
                End If
                'gestion des Altitudes
                Tx1 = Int(Abs(Atab))
                dhg = Int((Abs(Atab) - Val(Tx1)) * 60)
                Tx2 = Format$(dhg, "00")
                dhg = Int((((Abs(Atab) - Val(Tx1)) * 60) - Val(Tx2)) * 60)
                Tx3 = Format$(dhg, "00")
                If Atab < 0 Then EqTpHL(i).EqAhor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then EqTpHL(i).EqAhor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                If Atab > 0 Then EqTpHL(i).EqAhor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

                If Abs(TanAtab) > 1 Then EqTpHL(i).EqTgAHor = Format$((-(1 / TanAtab)), "#0.00000")
                If Abs(TanAtab) <= 1 Then EqTpHL(i).EqTgAHor = Format$(-(TanAtab), "#0.00000")

                'Méthode d'intersection avec la perpendiculaire à l'ombre moyenne au style
                'ATTENTION l'Axe Sud correspond à 0°. Il midifie les formules classiques
                ' mp = 1 ombre évolue vers l'Ouest / mp = 2 ombre évolue vers l'Est 
                Atab = -Atab
                AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))
                If hg > 180 And Atab > 0 Then Atab = -(90 + (90 - Atab))
                If hg <= 180 And Atab < 0 Then Atab = 90 + Atab + 90

                'gestion des positions < positions au Horizon 
                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * JP_DDR))

                HA = (AtSst - (Atab * JP_DDR))
                Xs = (Sst * Sin(HA))
                Ys = (Sst * Cos(HA))
                S = Math.Sqrt(Xs ^ 2 + Sd ^ 2)
                AzS = Abs(Atan(S / Ys))
                ' Here any bearing difference of 90° or more takes the supplement.
                If (Abs(RécupPosStyle - Gisement) >= 90) Then
                    AzS = (pi - AzS)
                End If
                Alt = AzS + (LGp * JP_DDR)
                Alt1 = ((S * Tan(Alt)) + Ys)

                If Alt1 > LimRDec Then
                    'pas d'intersection possible -> hors cadran
                    EqTpHL(i).EqIntersection = "    x    "
                    EqTpHL(i).S = 0
                ElseIf Alt1 < 0 Then
                    ' Réduction racine du style 
                    EqTpHL(i).EqIntersection = "    |    "
                    EqTpHL(i).S = 0
                ElseIf (Alt1 > LimiteHorizon) And (Int(Abs(Gisement)) >= 270) Then
                    'intersection située au delà de limite d'horizon
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                ElseIf (Alt1 > LimiteHorizon) And (HLeg(i).P < (pi / 2)) Then
                    'intersection située au delà de limite d'horizon
                    EqTpHL(i).EqIntersection = "    o    "
                    EqTpHL(i).S = 0
                Else
                    EqTpHL(i).EqIntersection = Format$(Alt1, "#0.0000")
                    EqTpHL(i).S = CSng(Alt1)
                End If
            End If
        Next i

        ' Runs once, after every row has been filled.
        Call FiltreHeuresLégalesSud()

    End Sub
#End Region

End Class
