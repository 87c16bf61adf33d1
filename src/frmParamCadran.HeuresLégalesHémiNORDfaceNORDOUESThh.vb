' Turns a range of whole hours and a table of time-correction and declination strings into plotted
' x/y points for hour curves on a dial, plus one label position per hour. For each hour it parses
' each EqTpHL entry into a corrected hour angle (Hdem) and a declination (DecV), computes a
' bearing (Gisement) and a radial length (Ls) from form-level geometry such as Sst, Sd, AtSst and
' the CosLat/SinLat fields, and projects them to x/y. Entries 1–48 go to LgHPbr/LgHPhh and entries
' 48–96 to lgEAbr/lgEAhh, each point either kept with its colour or zeroed by clipping tests. A
' final pass fills NHH with hour labels at a fixed declination. Shared fields such as NbHeures,
' HeureDemandée, Atab, Gisement and Tx1–Tx3 are overwritten as scratch, and the two table routines
' run before any of this.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Produces two arrays per half of the table: the "br" arrays are clipped by Ls against
    ''' LimRDec, zero and the horizon, while the "hh" arrays are clipped by the x/y window from
    ''' DssTabH and by ySd and St. A point left at X = 0, Y = 0 marks a position not to be drawn.
    ''' </summary>
    Private Sub HeuresLégalesHémiNORDfaceNORDOUESThh()
        ' incrémentation des heures: i
        ' indice équation: j
        Dim i, j, jj As Integer
        'ii/jj: heures entières de début et de fin: en 1500 par heure: ii<jj
        'iii/kkk: idem mais en minutes: 15 impulsions par minutes:360<kkk<5400
        Dim iii, kkk As Long
        Dim Hdem As Double
        Dim Correction1 As String = ""
        Dim Correction2 As String = ""
        Dim CorrectionH As Double = 0.0
        ' Holds the sign apart from the magnitude, because a string such as "-0" has value zero
        ' and the minus sign would otherwise be lost.
        Dim signeCorrection As Boolean
        Dim Dec1 As String = ""
        Dim DecV As Double = 0.0
        Dim LgCorDeg, CorrectionTotale As Double
        Dim AngleSst, Xst, Yst, SdAxe, AngHSd_AtabSd, Beta, Ls As Double
        Dim xaiguille, yaiguille As Double
        Dim xLimRD, yLimRD, xLimRG, yLimRG As Single
        'nécessaire à l'obtention des Heures Légales pour cadrans POS
        xLimRD = DssTabH(1).x1
        xLimRG = DssTabH(4).x1
        yLimRD = DssTabH(1).y1
        yLimRG = DssTabH(2).y2
        ' Both routines run before the hour range is set up and before EqTpHL is read in the loops
        ' below.
        TableauHeuresLégales()
        'Appel pour traitement d'exceptions
        MiseAJourTableauHeuresLégales()
        ' The range comes in at 1500 units per hour, so dividing by 1500 gives hours and
        ' multiplying by 15 gives degrees.
        iii = CLng(LgMinTrans)
        kkk = CLng(LgMaxTrans)
        Dim LgMinTr, LgMaxTr As Double
        ' iii rises to the next multiple of 1500 unless it already is one: 9800 becomes 10500
        ' and 9000 stays 9000.
        LgMinTr = Math.Truncate(iii / 1500) * 1500
        If LgMinTr < iii Then
            iii = CLng(Math.Truncate(iii / 1500) * 1500) + 1500
            NbHeures = (kkk - iii) / 1500 + 1
        End If

        ' Only one of these two blocks runs, because the first block raises iii above LgMinTr.
        ' Both set NbHeures as (kkk - iii) / 1500 + 1 before kkk is rounded.
        If LgMinTr >= iii Then
            iii = CLng(Math.Truncate(iii / 1500) * 1500)
            NbHeures = (kkk - iii) / 1500 + 1
        End If

        ' kkk is rounded down when it is not a multiple, and NbHeures is recomputed. Example: iii
        ' 9000 and kkk 31000 give kkk 30000 and 15 hours.
        LgMaxTr = Math.Truncate(kkk / 1500) * 1500
        If LgMaxTr < kkk Then
            kkk = Math.Truncate(kkk / 1500) * 1500
            NbHeures = (kkk - iii) / 1500 + 1
        End If
        ' When kkk is already a multiple it is raised by 1500, but NbHeures is not recomputed.
        ' Example: iii 9000 and kkk 30000 keep 15 hours, and kkk becomes 31500.
        If LgMaxTr >= kkk Then
            kkk = CLng(Math.Truncate(kkk / 1500) * 1500) + 1500
        End If

        ' ReDim without Preserve clears earlier results. Row and column 0 exist but the loops fill
        ' only from index 1.
        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)
        For i = 1 To NbHeures
            ' Converts hour i into degrees at 15 per hour. Example: iii 10500 and i = 1 give 7 ×
            ' 15 = 105, so hour 12 gives 180.
            HeureDemandée = (CLng(iii + (1500 * (i - 1))) / 1500) * 15

            LgCorDeg = LgCor * JP_RDD
            For j = 1 To 48
                ' Only lengths 6 and 7 are parsed. Any other length reuses the
                ' Correction1/Correction2 left by the previous entry. Length 7 gives a
                ' three-character first field, such as a sign plus two digits.
                If Len(EqTpHL(j).EqCorrection) = 6 Then
                    Correction1 = Mid(EqTpHL(j).EqCorrection, 1, 2)
                    Correction2 = Mid(EqTpHL(j).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(j).EqCorrection) = 7 Then
                    Correction1 = Mid(EqTpHL(j).EqCorrection, 1, 3)
                    Correction2 = Mid(EqTpHL(j).EqCorrection, 5, 2)
                End If
                Tx2 = Correction1
                Tx3 = Correction2
                If Val(Tx2) >= 0 Then signeCorrection = False
                If Val(Tx2) < 0 Then signeCorrection = True
                ' Val("-0") is zero, so only this string test keeps a negative correction under
                ' one minute negative.
                If Tx2 = "-0" Then signeCorrection = True
                ' Minutes and seconds become degrees at 15 degrees per hour. Example: "-3" and
                ' "30" give 0.75 + 0.125 = 0.875, then -0.875 after the sign.
                CorrectionH = Math.Abs(Val(Tx2) / 60 * 15) _
                                + (Math.Abs(((Val(Tx3) / 60) * 15) / 60))
                If signeCorrection Then
                    CorrectionH = -CorrectionH
                    signeCorrection = False
                End If

                ' Below this threshold on |Longitude| the LgCor term (converted by JP_RDD) is
                ' added to the correction. Above it only the table correction shifts the hour.
                If Math.Abs(Longitude) <= 0.17453292519943278 Then
                    CorrectionTotale = CorrectionH + LgCorDeg
                    Hdem = HeureDemandée - CorrectionTotale
                End If
                If Math.Abs(Longitude) > 0.17453292519943278 Then Hdem = HeureDemandée - CorrectionH

                ' Declination is read as degrees and minutes with the same 6/7-length rule.
                ' Correction1 is reused as the minutes field.
                If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                    Dec1 = Mid(EqTpHL(j).EqDeclinaison, 1, 2)
                    Correction1 = Mid(EqTpHL(j).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                    Dec1 = Mid(EqTpHL(j).EqDeclinaison, 1, 3)
                    Correction1 = Mid(EqTpHL(j).EqDeclinaison, 5, 2)
                End If
                Tx1 = Dec1
                Tx2 = Correction1
                ' The minutes take the sign of the degrees. Example: "-23" and "26" give -23 -
                ' 26/60 = -23.433.
                If Val(Tx1) < 0 Then
                    DecV = Val(Tx1) - ((Val(Tx2) / 60))
                End If
                If Val(Tx1) >= 0 Then
                    DecV = Val(Tx1) + ((Val(Tx2) / 60))
                End If
                ' "-0" takes the >= 0 branch first, so it is negated here. Example: "-0" and "30"
                ' give -0.5.
                If Tx1 = "-0" Then
                    DecV = -(Val(Tx1) + (Val(Tx2) / 60))
                End If
                ' DecV affects only Beta below. The TanAtab formula uses the CosDec/SinDec fields,
                ' not DecV.
                DecV = DecV * cMaE
                ' With flagGreenwich the hour angle is shifted by EpsiGrw, in radians, before the
                ' cotangent is taken.
                CotAnHo = 1 / Math.Tan(Hdem * JP_DDR)
                If flagGreenwich Then CotAnHo = 1 / Math.Tan(Hdem * JP_DDR + EpsiGrw)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                ' Math.Atan returns values between -90 and 90 degrees. The Origine rules below
                ' place Gisement in the right quadrant.
                Atab = Math.Atan(TanAtab) * JP_RDD
                ' At exactly 180 the cotangent has a near-zero tangent in its denominator, so
                ' TanAtab is close to 0. The small nudge keeps Atab positive, which selects
                ' Origine 180.
                If Hdem = 180 Then
                    Atab = Atab + 0.0003
                    Origine = 180
                End If
                ' These three tests give Gisement between 90 and 180 (Hdem < 180, Atab < 0),
                ' between 180 and 270 (Atab >= 0), or between 270 and 360 (Hdem > 180, Atab < 0).
                If Hdem < 180 And Atab < 0 Then Origine = 180
                If Hdem > 180 And Atab < 0 Then Origine = 360
                If Atab >= 0 Then Origine = 180

                Gisement = Origine + Atab
                ' Tx1 keeps the whole degrees of Gisement for the CInt(Tx1) test further down.
                Tx1 = Int(Math.Abs(Gisement))
                ' Folding Atab: a positive 30 becomes -150, which returns to 30 when Hdem <= 180
                ' and stays -150 otherwise. A negative -40 with Hdem <= 180 becomes 140. At Hdem =
                ' 180, Atab ends near 180.0003.
                If Atab > 0 Then Atab = -(90 + (90 - Atab))
                If Hdem <= 180 And Atab < 0 Then Atab = Atab + 180
                If Hdem = 180 Then Atab = Atab + 180

                ' The horizon limit grows as Atab nears ±90, because cos(Atab) shrinks toward
                ' zero.
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos((Atab * JP_DDR)))

                'Longitudinale de l'Axe de l'ombre
                AngleSst = AtSst - Atab * JP_DDR
                'Sst est Longueur: seconde ombre verticale verticale par son (Lat/Dec)
                Xst = Sst * Math.Sin(AngleSst)
                ' Xst and Yst split Sst along AngleSst, the offset between AtSst and the folded
                ' Atab.
                Yst = Sst * Math.Cos(AngleSst)
                '_________________________________________________
                'Distance xcentre-trace de l'axe: dans Horizontale
                'Position de l'Axe de l'ombre sur la ligne  Horizontale
                SdAxe = Math.Sqrt((Xst ^ 2) + (Sd ^ 2))
                'Angle HSd_AtabSd: entre Axe Sd et Sst 
                AngHSd_AtabSd = Math.Abs(Math.Atan(SdAxe / Yst))
                'Angle Ab_AtabSd: angle entre Atab et AtabSd (Axe base.sommet)
                If (Math.Abs(RécupPosStyle - Gisement)) >= 90 Then
                    ' When the style direction (RécupPosStyle) is 90 degrees or more from the
                    ' bearing, the supplementary angle is used, so the shadow axis is measured
                    ' from the other side.
                    AngHSd_AtabSd = JP_Pi - AngHSd_AtabSd
                End If
                ' Declination tilts the axis angle, so each table entry produces a different
                ' length Ls for the same hour.
                Beta = AngHSd_AtabSd - (DecV * JP_DDR)
                ' Ls is the distance along the bearing from the centre. x uses sine and y uses
                ' cosine of Gisement, so a bearing of 180 puts the point at x ≈ 0 with y = -Ls.
                Ls = (SdAxe * Math.Tan(Beta)) + Yst
                xaiguille = Ls * Math.Sin(Gisement * JP_DDR)
                '_______________________________________
                '        Coordonnées y de Ls
                yaiguille = Ls * Math.Cos(Gisement * JP_DDR)
                ' The tests run in order and the first match wins. Only the Else branch copies the
                ' entry's R, V, B colour, so zeroed entries keep default colours.
                If Ls > LimRDec Then
                    LgHPbr(i, j).X = 0
                    LgHPbr(i, j).Y = 0
                    '__________________________
                ElseIf Ls < 0 Then
                    LgHPbr(i, j).X = 0
                    LgHPbr(i, j).Y = 0
                    '______________________________
                ElseIf Ls > LimiteHorizon _
                    And CInt(Tx1) >= 270 Then
                    LgHPbr(i, j).X = 0
                    LgHPbr(i, j).Y = 0
                    '_____________________________
                ElseIf Ls > LimiteHorizon _
                    And CSng(Gisement * JP_DDR) > jp_270 Then
                    LgHPbr(i, j).X = 0
                    LgHPbr(i, j).Y = 0
                Else
                    LgHPbr(i, j).X = xaiguille
                    LgHPbr(i, j).Y = yaiguille
                    LgHPbr(i, j).R = EqTpHL(j).R
                    LgHPbr(i, j).V = EqTpHL(j).V
                    LgHPbr(i, j).B = EqTpHL(j).B
                End If

                ' Points on or beyond the x edges are zeroed. The block below covers the points
                ' strictly inside them.
                If xaiguille <= xLimRD _
                    Or xaiguille >= xLimRG Then
                    LgHPhh(i, j).X = 0
                    LgHPhh(i, j).Y = 0
                End If

                If xaiguille > xLimRD _
                    And xaiguille < xLimRG Then
                    LgHPhh(i, j).X = xaiguille
                    LgHPhh(i, j).Y = yaiguille
                    LgHPhh(i, j).R = EqTpHL(j).R
                    LgHPhh(i, j).V = EqTpHL(j).V
                    LgHPhh(i, j).B = EqTpHL(j).B

                    ' Each test below zeroes only X and Y and leaves the colour already copied.
                    If yaiguille > ySd Then
                        LgHPhh(i, j).X = 0
                        LgHPhh(i, j).Y = 0
                    End If
                    If yaiguille > yLimRG Then
                        LgHPhh(i, j).X = 0
                        LgHPhh(i, j).Y = 0
                    End If
                    If yaiguille < yLimRD Then
                        LgHPhh(i, j).X = 0
                        LgHPhh(i, j).Y = 0
                    End If

                    ' A point is also dropped when it lies right of centre and above -St/2.
                    If xaiguille > 0 And yaiguille > -(St / 2) Then
                        LgHPhh(i, j).X = 0
                        LgHPhh(i, j).Y = 0
                    End If

                End If

            Next

        Next
        ' jj indexes lgEAbr/lgEAhh from 1 while j runs through the second half of the table.
        jj = 1

        'Gestion de l'heure légale incrémentée sur le cadran
        ReDim lgEAbr(NbHeures, 49), lgEAhh(NbHeures, 49)

        ' Same computation as the first loop, for table entries 48 to 96. That is 49 entries, so
        ' the arrays are sized 49 and entry 48 appears in both sets.
        For i = 1 To NbHeures
            HeureDemandée = (CLng(iii + (1500 * (i - 1))) / 1500) * 15

            LgCorDeg = LgCor * JP_RDD
            For j = 48 To 96
                If Len(EqTpHL(j).EqCorrection) = 6 Then
                    Correction1 = Mid(EqTpHL(j).EqCorrection, 1, 2)
                    Correction2 = Mid(EqTpHL(j).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(j).EqCorrection) = 7 Then
                    Correction1 = Mid(EqTpHL(j).EqCorrection, 1, 3)
                    Correction2 = Mid(EqTpHL(j).EqCorrection, 5, 2)
                End If
                Tx2 = Correction1
                Tx3 = Correction2
                If Val(Tx2) >= 0 Then signeCorrection = False
                If Val(Tx2) < 0 Then signeCorrection = True
                If Tx2 = "-0" Then signeCorrection = True
                CorrectionH = Math.Abs(Val(Tx2) / 60 * 15) _
                                + (Math.Abs(((Val(Tx3) / 60) * 15) / 60))
                If signeCorrection Then
                    CorrectionH = -CorrectionH
                    signeCorrection = False
                End If

                If Math.Abs(Longitude) <= 0.17453292519943278 Then
                    CorrectionTotale = CorrectionH + LgCorDeg
                    Hdem = HeureDemandée - CorrectionTotale
                End If
                If Math.Abs(Longitude) > 0.17453292519943278 Then
                    Hdem = HeureDemandée - CorrectionH
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                    Dec1 = Mid(EqTpHL(j).EqDeclinaison, 1, 2)
                    Correction1 = Mid(EqTpHL(j).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                    Dec1 = Mid(EqTpHL(j).EqDeclinaison, 1, 3)
                    Correction1 = Mid(EqTpHL(j).EqDeclinaison, 5, 2)
                End If
                Tx1 = Dec1
                Tx2 = Correction1
                If Val(Tx1) < 0 Then
                    DecV = Val(Tx1) - ((Val(Tx2) / 60))
                End If
                If Val(Tx1) >= 0 Then
                    DecV = Val(Tx1) + ((Val(Tx2) / 60))
                End If
                If Tx1 = "-0" Then
                    DecV = -(Val(Tx1) + (Val(Tx2) / 60))
                End If
                DecV = DecV * cMaE
                CotAnHo = 1 / Math.Tan(Hdem * JP_DDR)
                If flagGreenwich Then CotAnHo = 1 / Math.Tan(Hdem * JP_DDR + EpsiGrw)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab) * JP_RDD
                If Hdem = 180 Then
                    Atab = Atab + 0.0003
                    Origine = 180
                End If
                If Hdem < 180 And Atab < 0 Then Origine = 180
                If Hdem > 180 And Atab < 0 Then Origine = 360
                If Atab >= 0 Then Origine = 180

                Gisement = Origine + Atab
                Tx1 = Int(Math.Abs(Gisement))
                If Atab > 0 Then Atab = -(90 + (90 - Atab))
                If Hdem <= 180 And Atab < 0 Then Atab = Atab + 180
                If Hdem = 180 Then Atab = Atab + 180

                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos((Atab * JP_DDR)))

                'Longitudinale de l'Axe de l'ombre
                AngleSst = AtSst - Atab * JP_DDR
                'Sst est Longueur: seconde ombre verticale verticale par son (Lat/Dec)
                Xst = Sst * Math.Sin(AngleSst)
                Yst = Sst * Math.Cos(AngleSst)
                '_________________________________________________
                'Distance xcentre-trace de l'axe: dans Horizontale
                'Position de l'Axe de l'ombre sur la ligne  Horizontale
                SdAxe = Math.Sqrt((Xst ^ 2) + (Sd ^ 2))
                'Angle HSd_AtabSd: entre Axe Sd et Sst 
                AngHSd_AtabSd = Math.Abs(Math.Atan(SdAxe / Yst))
                'Angle Ab_AtabSd: angle entre Atab et AtabSd (Axe base.sommet)
                If (Math.Abs(RécupPosStyle - Gisement)) >= 90 Then
                    AngHSd_AtabSd = JP_Pi - AngHSd_AtabSd
                End If
                Beta = AngHSd_AtabSd - (DecV * JP_DDR)
                Ls = (SdAxe * Math.Tan(Beta)) + Yst
                xaiguille = Ls * Math.Sin(Gisement * JP_DDR)
                '_______________________________________
                '        Coordonnées y de Ls
                yaiguille = Ls * Math.Cos(Gisement * JP_DDR)
                ' Same clipping order as for LgHPbr, but written at column jj rather than j.
                If Ls > LimRDec Then
                    lgEAbr(i, jj).X = 0
                    lgEAbr(i, jj).Y = 0
                    '__________________________
                ElseIf Ls < 0 Then
                    lgEAbr(i, jj).X = 0
                    lgEAbr(i, jj).Y = 0
                    '______________________________
                ElseIf Ls > LimiteHorizon _
                    And CInt(Tx1) >= 270 Then
                    lgEAbr(i, jj).X = 0
                    lgEAbr(i, jj).Y = 0
                    '_____________________________
                ElseIf Ls > LimiteHorizon _
                    And CSng(Gisement * JP_DDR) > jp_270 Then
                    lgEAbr(i, jj).X = 0
                    lgEAbr(i, jj).Y = 0
                Else
                    lgEAbr(i, jj).X = xaiguille
                    lgEAbr(i, jj).Y = yaiguille
                    lgEAbr(i, jj).R = EqTpHL(j).R
                    lgEAbr(i, jj).V = EqTpHL(j).V
                    lgEAbr(i, jj).B = EqTpHL(j).B
                End If

                ' Same x/y window tests as for LgHPhh, applied to the second set.
                If xaiguille <= xLimRD _
                    Or xaiguille >= xLimRG Then
                    lgEAhh(i, jj).X = 0
                    lgEAhh(i, jj).Y = 0
                End If

                If xaiguille > xLimRD _
                    And xaiguille < xLimRG Then
                    lgEAhh(i, jj).X = xaiguille
                    lgEAhh(i, jj).Y = yaiguille
                    lgEAhh(i, jj).R = EqTpHL(j).R
                    lgEAhh(i, jj).V = EqTpHL(j).V
                    lgEAhh(i, jj).B = EqTpHL(j).B

                    If yaiguille > ySd Then
                        lgEAhh(i, jj).X = 0
                        lgEAhh(i, jj).Y = 0
                    End If
                    If yaiguille > yLimRG Then
                        lgEAhh(i, jj).X = 0
                        lgEAhh(i, jj).Y = 0
                    End If
                    If yaiguille < yLimRD Then
                        lgEAhh(i, jj).X = 0
                        lgEAhh(i, jj).Y = 0
                    End If
                    If xaiguille > 0 And yaiguille > -(St / 2) Then
                        lgEAhh(i, jj).X = 0
                        lgEAhh(i, jj).Y = 0
                    End If
                End If
                ' jj reaches 49 on the last entry (j = 96), matching the arrays' upper bound.
                jj = jj + 1

            Next
            ' Resetting jj makes each hour's row start again at column 1.
            jj = 1

        Next

        ' NHH holds one label slot per hour and is cleared by ReDim on every call.
        upNHH = NbHeures
        ReDim NHH(upNHH)
        ' All labels use one fixed declination (JP_MAI_JUIL scaled by cMaE) instead of the table's
        ' values.
        DecV = JP_MAI_JUIL * cMaE
        ' Every hour, the last one included, gets a label.
        For i = 1 To NbHeures
            HeureDemandée = (CLng(iii + (1500 * (i - 1))) / 1500) * 15

            LgCorDeg = LgCor * JP_RDD

            ' No table entry is parsed here, so CorrectionH still holds the value from the last
            ' entry read (j = 96) in the previous loop.
            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                CorrectionTotale = CorrectionH + LgCorDeg
                Hdem = HeureDemandée - CorrectionTotale
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                Hdem = HeureDemandée - CorrectionH
            End If
            ' Same hour-angle, bearing and Ls computation as above, with the fixed DecV.
            CotAnHo = 1 / Math.Tan(Hdem * JP_DDR)
            If flagGreenwich Then CotAnHo = 1 / (Math.Tan(Hdem * JP_DDR + EpsiGrw))
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * JP_RDD
            If Hdem = 180 Then
                Atab = Atab + 0.0003
                Origine = 180
            End If
            If Hdem < 180 And Atab < 0 Then Origine = 180
            If Hdem > 180 And Atab < 0 Then Origine = 360
            If Atab >= 0 Then Origine = 180

            Gisement = Origine + Atab
            If Atab > 0 Then Atab = -(90 + (90 - Atab))
            If Hdem <= 180 And Atab < 0 Then Atab = Atab + 180
            If Hdem = 180 Then Atab = Atab + 180
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos((Atab * JP_DDR)))
            'Longitudinale de l'Axe de l'ombre
            AngleSst = AtSst - Atab * JP_DDR
            'Sst est Longueur: seconde ombre verticale verticale par son (Lat/Dec)
            Xst = Sst * Math.Sin(AngleSst)
            Yst = Sst * Math.Cos(AngleSst)
            '_________________________________________________
            'Distance xcentre-trace de l'axe: dans Horizontale
            'Position de l'Axe de l'ombre sur la ligne  Horizontale
            SdAxe = Math.Sqrt((Xst ^ 2) + (Sd ^ 2))
            'Angle HSd_AtabSd: entre Axe Sd et Sst 
            AngHSd_AtabSd = Math.Abs(Math.Atan(SdAxe / Yst))
            'Angle Ab_AtabSd: angle entre Atab et AtabSd (Axe base.sommet)
            If (Math.Abs(RécupPosStyle - Gisement)) >= 90 Then
                AngHSd_AtabSd = JP_Pi - AngHSd_AtabSd
            End If
            Beta = AngHSd_AtabSd - (DecV * JP_DDR)
            Ls = (SdAxe * Math.Tan(Beta)) + Yst
            xaiguille = Ls * Math.Sin(Gisement * JP_DDR)
            yaiguille = Ls * Math.Cos(Gisement * JP_DDR)
            ' Labels use only the x/y window, ySd and the y limits. The Ls checks and the St test
            ' used for the curve points are not applied here.
            If xaiguille <= xLimRD _
                Or xaiguille >= xLimRG Then
                NHH(i).x = 0
                NHH(i).y = 0
            End If

            If xaiguille > xLimRD _
                And xaiguille < xLimRG Then
                ' Heure gets the whole hour number. Example: HeureDemandée 105 gives 7.
                NHH(i).Heure = HeureDemandée / 15
                NHH(i).x = xaiguille
                NHH(i).y = yaiguille

                ' A label pushed out by any y test also loses its Heure, not just its position.
                If yaiguille > ySd Then
                    NHH(i).Heure = Nothing
                    NHH(i).x = 0
                    NHH(i).y = 0
                End If
                If yaiguille > yLimRG Then
                    NHH(i).Heure = Nothing
                    NHH(i).x = 0
                    NHH(i).y = 0
                End If
                If yaiguille < yLimRD Then
                    NHH(i).Heure = Nothing
                    NHH(i).x = 0
                    NHH(i).y = 0
                End If
            End If
        Next
    End Sub  'HeuresLégalesHémiNORDfaceNORDOUESThh

End Class 'frmParamCadran
