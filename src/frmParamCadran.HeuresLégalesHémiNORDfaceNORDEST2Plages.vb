' Computes, for each row of the legal-time table EqTpHL, the hour line of a sundial face, then
' writes display strings back into that row and plotting values into the matching HLeg entry. For
' each row it converts the row's correction text to degrees and subtracts it from HeureDemandée to
' get an hour angle. Near zero longitude, LgCorDeg is subtracted as well. The row's declination
' text is read next. Depending on which range LGdem falls in ('face est2' or 'face ouest'), the
' code then derives the hour-line angle, its bearing, the edge it meets, its offset, and where the
' declination arc crosses the line. MiseAJourTableauHeuresLégales runs first and
' FiltreHeuresLégales last. Many working values (Tx1..Tx4, Atab, GISEMENT, Report, Origine) are
' shared form fields that each row overwrites.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    Private Sub HeuresLégalesHémiNORDfaceNORDEST2Plages()
        Dim a As Integer 'indice, pointeur
        Dim AngHoraireFinal, AngHoraireFinalOrigine, CorrectionExcesDeLongitude, CorMinM As Double
        Dim CosAdist, DistZenith, DistNadirPuis2, SistPuis2, TgDistZ As Double
        Dim Cote, Distorigine, DecFinal, SDECfinal As Double
        Dim chDec, CHm, CHs As String
        chDec = "" : CHm = "" : CHs = ""
        ' The table rows are refreshed before they are read, because every row's EqCorrection and
        ' EqDeclinaison text is parsed below.
        MiseAJourTableauHeuresLégales()
        lblAvertissement.Visible = True
        ' HLeg gets the same upper bound as EqTpHL, so index a addresses matching rows in both
        ' arrays. ReDim without Preserve starts HLeg empty on each run.
        upHleg = upEqTpHL  'redim
        ReDim HLeg(upHleg)
        ' HeureDemandée is rescaled in place by JP_RDD, so it keeps the rescaled value after this
        ' method returns.
        HeureDemandée *= JP_RDD
        Dim flagMoins As Boolean
        Dim LgCorDeg As Double = LgCor * JP_RDD
        For a = 1 To upEqTpHL
            '--------------------------------------------------------------------------------------
            If Len(EqTpHL(a).EqCorrection) = 6 Then
                ' A 6-character correction is read as two digits of minutes at positions 1–2 and
                ' two digits of seconds at positions 4–5. Position 3 is a separator.
                CHm = Mid$(EqTpHL(a).EqCorrection, 1, 2)
                CHs = Mid$(EqTpHL(a).EqCorrection, 4, 2)
            End If
            If Len(EqTpHL(a).EqCorrection) = 7 Then 'Si correctionnégative
                ' A 7-character correction carries a leading sign, so the minute field takes three
                ' characters and the seconds shift to positions 5–6.
                CHm = Mid$(EqTpHL(a).EqCorrection, 1, 3)
                CHs = Mid$(EqTpHL(a).EqCorrection, 5, 2)
            End If
            Tx2 = CHm : Tx3 = CHs
            ' The sign comes from the minute field only. HLeg(a).mp records it: 2 for
            ' non-negative, 1 for negative.
            If Val(Tx2) >= 0 Then
                flagMoins = False
                HLeg(a).mp = 2            ' = 2 equation TPS
            End If
            If Val(Tx2) < 0 Then
                flagMoins = True
                HLeg(a).mp = 1            ' = 1 equation temps 
            End If
            ' Val("-0") is 0, so the check above would miss a negative correction under one
            ' minute. This string test restores its sign.
            If Tx2 = "-0" Then
                flagMoins = True
                HLeg(a).mp = 1            ' = 1 equation temps 
            End If
            ' Time converts to degrees at 15° per hour, so one minute is 0.25° and one second is
            ' 15/3600°. For example, "-03m20s" gives 3·0.25 + 20·15/3600 = 0.8333°, negated to
            ' −0.8333°.
            CorMinM = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
            If flagMoins Then
                CorMinM = -CorMinM
                flagMoins = False
            End If
            '-------------------------------------------------------------------------------------------------
            ' 0.1745 rad is 10°. Only within ±10° of longitude is the longitude correction
            ' LgCorDeg added to the equation of time.
            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                ' CorrectionExcesDeLongitude is set only in this branch. The formatting below
                ' reads it in both cases.
                CorrectionExcesDeLongitude = CorMinM + LgCorDeg
                AngHoraireFinal = HeureDemandée - CorrectionExcesDeLongitude
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                ' Outside ±10° of longitude, only the correction is removed and LgCorDeg is
                ' ignored.
                AngHoraireFinal = HeureDemandée - CorMinM
            End If  'en sexab. corrigé pour lg.quelc
            ' Splits the angle into hours, minutes and seconds. For example, 37.6° gives
            ' Int(37.6/15) = 2 h; the remainder 7.6° × 4 = 30.4 gives 30 m; and (7.6·60 − 30·15)·4
            ' = 24 s, so "2h 30m 24s".
            Tx1 = Int(AngHoraireFinal / 15) : Tx2 = Int((AngHoraireFinal - Val(Tx1) * 15) * 4)
            ' The 1e-8 keeps Int from dropping a whole second when floating-point error puts an
            ' exact value just below an integer.
            Tx3 = ((AngHoraireFinal - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001 : Tx4 = Int(Tx3)
            EqTpHL(a).EqHeure = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
            If CorrectionExcesDeLongitude > 0 Then 'en sexab. corrigé pour lg.quelc
                ' The correction is rewritten as signed, two-digit minutes and seconds. The hour
                ' part in Tx1 is computed but not written into the text.
                Tx1 = Int(CorrectionExcesDeLongitude / 15) : Tx2 = Int((CorrectionExcesDeLongitude - Val(Tx1) * 15) * 4)
                Tx3 = ((CorrectionExcesDeLongitude - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001 : Tx4 = Int(Tx3)
                Tx2 = Format$(Val(Tx2), "#00") : Tx4 = Format$(Val(Tx4), "#00")
                EqTpHL(a).EqCorrection = "+ " & Tx2 & "m " & Tx4 & "s"
            End If
            If CorrectionExcesDeLongitude < 0 Then
                ' The magnitude is formatted, and the minus sign is added as text.
                AngHoraireFinalOrigine = -CorrectionExcesDeLongitude
                Tx1 = Int(AngHoraireFinalOrigine / 15) : Tx2 = Int((AngHoraireFinalOrigine - Val(Tx1) * 15) * 4)
                Tx3 = ((AngHoraireFinalOrigine - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001 : Tx4 = Int(Tx3)
                Tx2 = Format$(Val(Tx2), "#00") : Tx4 = Format$(Val(Tx4), "#00")
                EqTpHL(a).EqCorrection = "- " & Tx2 & "m " & Tx4 & "s"
            End If
            '-- changt de depart de bord à vertical --------------------------------------------------------------------------------
            If Len(EqTpHL(a).EqDeclinaison) = 6 Then
                ' Declination text uses the same layout as the correction: degrees at 1–2 and
                ' arc-minutes at 4–5, or 1–3 and 5–6 when signed.
                chDec = Mid$(EqTpHL(a).EqDeclinaison, 1, 2)
                CHm = Mid$(EqTpHL(a).EqDeclinaison, 4, 2)
            End If
            If Len(EqTpHL(a).EqDeclinaison) = 7 Then 'Si dec négative
                chDec = Mid$(EqTpHL(a).EqDeclinaison, 1, 3)
                CHm = Mid$(EqTpHL(a).EqDeclinaison, 5, 2)
            End If
            Tx1 = chDec : Tx2 = CHm
            If Val(Tx1) < 0 Then DecFinal = Val(Tx1) - Val(Tx2) / 60
            If Val(Tx1) >= 0 Then DecFinal = Val(Tx1) + Val(Tx2) / 60
            ' As with the correction, a "-0" degree field loses its sign in Val. For example,
            ' "-0°30'" yields −0.5°.
            If Tx1 = "-0" Then DecFinal = -(Val(Tx1) + Val(Tx2) / 60)
            ' cMaE scales the declination into the hemisphere convention used by the rest of this
            ' method.
            DecFinal = DecFinal * cMaE  'ajust au système hémisphérique de cmaE
            ' Rows are computed only when LGdem lies strictly inside (PremH1, DerH1). Outside both
            ' ranges, the row's position, angle and intersection fields are left untouched.
            If LGdem > PremH1 And LGdem < DerH1 Then 'face est2
                ' When flagGreenwich is set, EpsiGrw shifts the hour angle before the cotangent is
                ' taken.
                CotAnHo = 1 / Math.Tan(AngHoraireFinal * JP_DDR)
                If flagGreenwich Then CotAnHo = 1 / Math.Tan(AngHoraireFinal * JP_DDR + EpsiGrw)
                ' Combines the shared latitude and declination sines and cosines with cot H to get
                ' the tangent of the hour-line angle. Atan then limits Atab to −90..90.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab) * JP_RDD
                ' Origine moves the angle out of Atan's range. A negative Atab is read from 180,
                ' so −30° gives a bearing of 150°.
                If Atab >= 0 Then Origine = 0
                If Atab < 0 Then Origine = 180
                ' Past an hour angle of 180°, a positive Atab is also read from 180, and
                ' FlagRapporteurExtraM records that the bearing came from this case.
                If AngHoraireFinal > 180 And Atab > 0 Then
                    Origine = 180
                    FlagRapporteurExtraM = True
                End If
                GISEMENT = Origine + Atab
                ' HLeg(a).P keeps the bearing in radians for plotting. The text fields below use
                ' degrees.
                HLeg(a).P = Gisement * JP_DDR
                ' Degrees and whole arc-minutes of the bearing. For example, 150.75° gives "150"
                ' and "45".
                Tx1 = Int(Math.Abs(Gisement)) : Distorigine = Int((Math.Abs(Gisement) - Val(Tx1)) * 60) : Tx2 = Format$(Distorigine, "00")
                If flagOptDegSex Then
                    ' Row 18000 without flagGreenwich is pinned to exactly 180°00', or to 200
                    ' grades in the grades branch.
                    If a = 18000 And flagGreenwich = False Then Tx1 = "180" : Tx2 = "00"
                    EqTpHL(a).EqAPosition = Tx1 & "°" & Tx2 & "'"
                End If
                If flagOptDegSex = False Then
                    Distorigine = Gisement * (400 / 360) ' conversion en grades decimaux
                    If a = 18000 And flagGreenwich = False Then Distorigine = 200
                    EqTpHL(a).EqAPosition = Format$(Distorigine, "#.00")
                End If
                ' EqTouC marks "H" for bearings within 45° of 0, 180 or 360 and "V" for those
                ' within 45° of 90 or 270. Each band's upper bound is inclusive.
                If GISEMENT >= 0 And GISEMENT <= 45 Then EqTpHL(a).EqTouC = "H"
                If GISEMENT > 45 And GISEMENT <= 135 Then EqTpHL(a).EqTouC = "V"
                If GISEMENT > 135 And GISEMENT <= 225 Then EqTpHL(a).EqTouC = "H"
                If GISEMENT > 225 And GISEMENT <= 315 Then EqTpHL(a).EqTouC = "V"
                If GISEMENT > 315 And GISEMENT <= 380 Then EqTpHL(a).EqTouC = "H"
                If GISEMENT >= 0 And GISEMENT <= 90 Then
                    ' Report is the offset along the reference length in txtReport, using tan
                    ' below 45° and cot above. For example, Atab 30 with 100 gives 57.7350.
                    If Atab < 45 Then Report = TanAtab * Val(txtReport.Text)
                    If Atab > 45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                    EqTpHL(a).EqRpt = Format$(Report, "#0.0000")
                End If
                If GISEMENT > 90 And GISEMENT <= 180 Then
                    If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(txtReport.Text))
                    If Atab < -45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                    EqTpHL(a).EqRpt = Format$(Report, "#0.0000")
                End If
                If GISEMENT > 180 And GISEMENT <= 270 Then
                    If Atab > 0 And Atab < 45 Then Report = -(TanAtab * Val(txtReport.Text))
                    If Atab > 45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                    EqTpHL(a).EqRpt = Format$(Report, "#0.0000 ")
                End If
                ' Atab as degrees, minutes and seconds. For example, −12.5 gives "-12°30'00''".
                Tx1 = Int(Math.Abs(Atab)) : Distorigine = Int((Math.Abs(Atab) - Val(Tx1)) * 60) : Tx2 = Format$(Distorigine, "00")
                Distorigine = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60) : Tx3 = Format$(Distorigine, "00")
                If Atab < 0 Then EqTpHL(a).EqAhor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then EqTpHL(a).EqAhor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                If Atab > 0 Then EqTpHL(a).EqAhor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                ' Whichever of tan and cot has magnitude ≤ 1 is shown, so the value stays between
                ' −1 and 1.
                If Math.Abs(TanAtab) > 1 Then EqTpHL(a).EqTgAHor = Format$(1 / TanAtab, "#0.00000")
                If Math.Abs(TanAtab) <= 1 Then EqTpHL(a).EqTgAHor = Format$(TanAtab, "#0.00000")
                ' Atab is remapped to a 0–360 direction for the geometry below, matching the
                ' quadrant used for GISEMENT.
                If AngHoraireFinal > 180 And Atab > 0 Then Atab = Atab + 180
                If Atab < 0 Then Atab = 90 + Atab + 90
                ' LimiteHorizon projects DeltaHorizon onto this direction, so the limit grows as
                ' the line approaches the horizontal.
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))
                ' Sst, AtSst and Sd place the style relative to the hour line. TgDistZ is the
                ' angle at the style between the line's foot and the dial plane.
                DistZenith = AtSst - Atab * JP_DDR
                CosAdist = Sst * Math.Sin(DistZenith)
                SistPuis2 = Sst * Math.Cos(DistZenith)
                DistNadirPuis2 = Math.Sqrt((CosAdist ^ 2 + Sd ^ 2))
                TgDistZ = Math.Abs(Math.Atan(DistNadirPuis2 / SistPuis2))
                ' When the style position and the bearing are 90° or more apart, the obtuse angle
                ' π − TgDistZ is used instead.
                If Math.Abs(RécupPosStyle - GISEMENT) >= 90 Then TgDistZ = JP_Pi - TgDistZ
                Cote = TgDistZ - DecFinal * JP_DDR
                ' Subtracting the declination from that angle and projecting it gives the distance
                ' along the hour line where the declination arc crosses it.
                SDECfinal = DistNadirPuis2 * Math.Tan(Cote) + SistPuis2
                ' The cases are tested in order. "x" means beyond LimRDec, "|" means a negative
                ' distance, and "o" means beyond the horizon limit. Each sets S to 0, so only a
                ' plotted row has S non-zero.
                If SDECfinal > LimRDec Then
                    EqTpHL(a).EqIntersection = "    x    "
                    EqTpHL(a).S = 0
                Else
                    If SDECfinal < 0 Then
                        EqTpHL(a).EqIntersection = "    |    "
                        EqTpHL(a).S = 0
                    Else
                        If SDECfinal > LimiteHorizon And Int(Math.Abs(GISEMENT)) >= 270 Then 'habillage Sud de l'est
                            EqTpHL(a).EqIntersection = "    o    "
                            EqTpHL(a).S = 0
                        Else
                            ' On this face, the horizon test applies to bearings up to JP_90 or
                            ' with an integer part of 270 or more.
                            If SDECfinal > LimiteHorizon And HLeg(a).P <= JP_90 Then  'habillage Nord de l'est
                                EqTpHL(a).EqIntersection = "    o    "
                                EqTpHL(a).S = 0
                            Else
                                EqTpHL(a).EqIntersection = Format$(SDECfinal, "#0.0000")
                                EqTpHL(a).S = SDECfinal
                            End If
                        End If
                    End If
                End If
            End If
            '--------------------------------------------------------------------------------------------
            If LGdem > PremH2 And LGdem < DerH2 Then 'face ouest
                ' The 'face ouest' range (PremH2, DerH2) repeats the east computation, with its
                ' own origins and horizon rules.
                CotAnHo = 1 / Math.Tan(AngHoraireFinal * JP_DDR)
                If flagGreenwich Then CotAnHo = 1 / Math.Tan(AngHoraireFinal * JP_DDR + EpsiGrw)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab) * JP_RDD
                ' At exactly 180° the angle is nudged by 0.0003° and FlagRapporteurExtraS is set.
                If AngHoraireFinal = 180 Then
                    Atab = Atab + 0.0003
                    Origine = 180
                    FlagRapporteurExtraS = True
                End If
                If AngHoraireFinal < 180 And Atab < 0 Then 'origine sud
                    Origine = 180
                    FlagRapporteurExtraS = True
                End If
                If AngHoraireFinal > 180 And Atab < 0 Then Origine = 360
                If Atab >= 0 Then Origine = 180
                GISEMENT = Origine + Atab
                ' The bearing finally used comes from these two lines alone: 180 for Atab ≥ 0 and
                ' 360 for Atab < 0, so −20 gives 340. The flags set above are kept.
                If Atab >= 0 Then Origine = 180
                If Atab < 0 Then Origine = 360
                GISEMENT = Origine + Atab
                HLeg(a).P = Gisement * JP_DDR
                Tx1 = Int(Math.Abs(Gisement)) : Distorigine = Int((Math.Abs(Gisement) - Val(Tx1)) * 60) : Tx2 = Format$(Distorigine, "00")
                If flagOptDegSex Then
                    If a = 18000 And flagGreenwich = False Then Tx1 = "180" : Tx2 = "00"
                    EqTpHL(a).EqAPosition = Tx1 & "°" & Tx2 & "'"
                End If
                If flagOptDegSex = False Then
                    Distorigine = Gisement * (400 / 360) ' conversion en grades decimaux
                    If a = 18000 And flagGreenwich = False Then Distorigine = 200
                    EqTpHL(a).EqAPosition = Format$(Distorigine, "#.00")
                End If
                If GISEMENT >= 0 And GISEMENT <= 45 Then EqTpHL(a).EqTouC = "H"
                If GISEMENT > 45 And GISEMENT <= 135 Then EqTpHL(a).EqTouC = "V"
                If GISEMENT > 135 And GISEMENT <= 225 Then EqTpHL(a).EqTouC = "H"
                If GISEMENT > 225 And GISEMENT <= 315 Then EqTpHL(a).EqTouC = "V"
                If GISEMENT > 315 And GISEMENT <= 380 Then EqTpHL(a).EqTouC = "H"
                If GISEMENT >= 0 And GISEMENT <= 90 Then
                    If Atab < 45 Then Report = TanAtab * Val(txtReport.Text)
                    If Atab > 45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                    EqTpHL(a).EqRpt = Format$(Report, "#0.0000 ")
                End If
                If GISEMENT > 90 And GISEMENT <= 180 Then
                    If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(txtReport.Text))
                    If Atab < -45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                    EqTpHL(a).EqRpt = Format$(Report, "#0.0000 ")
                End If
                If GISEMENT > 180 And GISEMENT <= 270 Then
                    If Atab > 0 And Atab < 45 Then Report = -(TanAtab * Val(txtReport.Text))
                    If Atab > 45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                    EqTpHL(a).EqRpt = Format$(Report, "#0.0000 ")
                End If
                ' This face can reach bearings above 270, which get their own Report signs.
                If GISEMENT > 270 Then
                    If Atab >= -45 Then Report = TanAtab * Val(txtReport.Text)
                    If Atab < -45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                    EqTpHL(a).EqRpt = Format$(Report, "#0.0000 ")
                End If
                Tx1 = Int(Math.Abs(Atab)) : Distorigine = Int((Math.Abs(Atab) - Val(Tx1)) * 60) : Tx2 = Format$(Distorigine, "00")
                Distorigine = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60) : Tx3 = Format$(Distorigine, "00")
                If Atab < 0 Then EqTpHL(a).EqAhor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then EqTpHL(a).EqAhor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                If Atab > 0 Then EqTpHL(a).EqAhor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                If Math.Abs(TanAtab) > 1 Then EqTpHL(a).EqTgAHor = Format$(1 / TanAtab, "#0.00000")
                If Math.Abs(TanAtab) <= 1 Then EqTpHL(a).EqTgAHor = Format$(TanAtab, "#0.00000")
                ' Both signs are moved by 180, so a positive 30 becomes 210 and a negative −30
                ' becomes 150.
                If Atab < 0 Then Atab = 90 + Atab + 90
                If Atab > 0 Then Atab = Atab + 180
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))
                DistZenith = AtSst - Atab * JP_DDR
                CosAdist = Sst * Math.Sin(DistZenith)
                SistPuis2 = Sst * Math.Cos(DistZenith)
                DistNadirPuis2 = Math.Sqrt((CosAdist ^ 2 + Sd ^ 2))
                TgDistZ = Math.Abs(Math.Atan(DistNadirPuis2 / SistPuis2))
                ' The obtuse-angle switch applies only when the bearing and style position are
                ' less than 270° apart.
                If Math.Abs(Gisement - RécupPosStyle) < 270 Then
                    If Math.Abs(RécupPosStyle - GISEMENT) >= 90 Then TgDistZ = JP_Pi - TgDistZ
                End If
                Cote = TgDistZ - DecFinal * JP_DDR
                SDECfinal = DistNadirPuis2 * Math.Tan(Cote) + SistPuis2
                If SDECfinal > LimRDec Then
                    EqTpHL(a).EqIntersection = "    x    "
                    EqTpHL(a).S = 0
                Else
                    If SDECfinal < 0 Then
                        EqTpHL(a).EqIntersection = "    |    "
                        EqTpHL(a).S = 0
                    Else
                        If SDECfinal > LimiteHorizon And Int(Math.Abs(GISEMENT)) >= 270 Then 'habillage Sud de l'est
                            EqTpHL(a).EqIntersection = "    o    "
                            EqTpHL(a).S = 0
                        Else
                            ' Here, the horizon test applies to bearings above jp_270 instead of
                            ' below JP_90.
                            If SDECfinal > LimiteHorizon And HLeg(a).P > jp_270 Then 'habillage Nord de l'est
                                EqTpHL(a).EqIntersection = "    o    "
                                EqTpHL(a).S = 0
                            Else
                                EqTpHL(a).EqIntersection = Format$(SDECfinal, "#0.0000")
                                EqTpHL(a).S = SDECfinal
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' Filtering runs once, after every row has its S and display fields set.
        FiltreHeuresLégales()
    End Sub

End Class
