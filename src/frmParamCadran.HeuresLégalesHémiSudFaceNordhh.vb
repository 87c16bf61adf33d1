' Computes the drawing data for clock-time hour curves and their date labels.
' FiltreHeuresLégalesSud turns each table entry's angle HLeg(i).P and length EqTpHL(i).S into X/Y
' points. It splits entries 1–48 and 48–96 into two point lists, picks six dated label entries
' from each half, and sizes the labels from the frame that filtreLimiteDesPointsHeureLégaleSud
' leaves in xXmin..yYmax. HeuresLégalesHémiSudFaceNordhh first calls TableauHeuresLégales and
' MiseAJourTableauHeuresLégales. Then, for each whole hour between the rounded LgMinTrans and
' LgMaxTrans, it projects every table date through the style geometry. It stores an
' unclipped-by-frame copy (…br) and a copy clipped to the DssTabH rectangle (…hh), plus one label
' position per hour in NHH. Both methods share form-level state such as EqTpHL, Angle, Gisement
' and the sine/cosine fields.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    '**************************************************************************************************************
    Private Sub FiltreHeuresLégalesSud()

        'Calcul numéro heure pour la fonction HeureLégale

        upDCHLeg = 12
        ' Builds Cartesian points and date labels from HLeg and EqTpHL, which must already be
        ' filled. The method empties HLeg at the end and sets flagHeuresLégalesFait.
        ReDim DCHleg(upDCHLeg)
        Dim i As Integer
        Dim Année As String
        Dim j As Integer
        Dim NumD As Single
        j = 1

        ' lgEA maps entries 1 to 48 one to one. DCHlegEA starts with room for six labels and is
        ' trimmed to the number actually found.
        upLgEA = 48
        ReDim lgEA(upLgEA)
        upDCHLegEA = 6
        ReDim DCHlegEA(upDCHLegEA)
        Dim i1 As Integer

        'HORAIRES D ETE
        For i = 1 To 48

            Année = EqTpHL(i).EqDate

            ' Only the first two characters of EqDate are compared. The label text depends on the
            ' index i, so a "01" entry at any other index keeps whatever DCHleg(j).D already held.
            Année = Mid(EqTpHL(i).EqDate, 1, 2)

            '***************************************************************************

            If Année = "01" Then

                If i = 7 Then DCHleg(j).D = "  1 / 01"
                If i = 18 Then DCHleg(j).D = "  1 / 02"
                If i = 23 Then DCHleg(j).D = "  1 / 03"
                If i = 32 Then DCHleg(j).D = "  1 / 04"
                If i = 39 Then DCHleg(j).D = "  1 / 05"
                If i = 43 Then DCHleg(j).D = "  1 / 06"

                ' Each label keeps the entry's angle P and its length S in the field i, so its
                ' position can be computed later with the same polar formula as the points.
                DCHlegEA(j).D = DCHleg(j).D
                DCHlegEA(j).mp = HLeg(i).mp
                DCHlegEA(j).P = HLeg(i).P
                DCHlegEA(j).i = EqTpHL(i).S
                j = j + 1

            End If
            Angle = HLeg(i).P
            NumD = EqTpHL(i).S
            ' The angle is measured from the Y axis: P = 0 gives (0, S) and P = π/2 gives (S, 0).
            ' Every entry gets a point, whatever its date.
            lgEA(i).X = Math.Sin(Angle) * NumD
            lgEA(i).Y = Math.Cos(Angle) * NumD
            lgEA(i).R = EqTpHL(i).R
            lgEA(i).V = EqTpHL(i).V
            lgEA(i).B = EqTpHL(i).B

        Next i

        ' Shrinks the label list to the j − 1 matches. For example, six matches give an upper
        ' bound of 6.
        upDCHLegEA = j - 1
        ReDim Preserve DCHlegEA(upDCHLegEA)

        ' j restarts at 1, so the second-half labels are written into DCHleg from index 1 again.
        ' i1 renumbers the points from 1.
        j = 1
        i1 = 1

        ' The loop runs from 48 to 96 inclusive, which is 49 entries, so LgHP needs 49 slots.
        ' LgHP(1) is entry 48, the same entry that ends lgEA.
        upLgHP = 49
        ReDim LgHP(upLgHP)
        upDCHLegHP = 6
        ReDim DCHlegHP(upDCHLegHP)

        'HORAIRES D'HIVER
        For i = 48 To 96

            Année = EqTpHL(i).EqDate

            Année = Mid(EqTpHL(i).EqDate, 1, 2)

            If Année = "01" Then

                If i = 50 Then DCHleg(j).D = "  1 / 07"
                If i = 55 Then DCHleg(j).D = "  1 / 08"
                If i = 62 Then DCHleg(j).D = "  1 / 09"
                If i = 73 Then DCHleg(j).D = "  1 / 10"
                If i = 80 Then DCHleg(j).D = "  1 / 11"
                If i = 87 Then DCHleg(j).D = "  1 / 12"

                DCHlegHP(j).D = DCHleg(j).D
                DCHlegHP(j).mp = HLeg(i).mp
                DCHlegHP(j).P = HLeg(i).P
                DCHlegHP(j).i = EqTpHL(i).S
                j = j + 1

            End If

            Angle = HLeg(i).P
            NumD = EqTpHL(i).S
            LgHP(i1).X = Math.Sin(Angle) * NumD
            LgHP(i1).Y = Math.Cos(Angle) * NumD
            LgHP(i1).R = EqTpHL(i).R
            LgHP(i1).V = EqTpHL(i).V
            LgHP(i1).B = EqTpHL(i).B
            i1 = i1 + 1

        Next i

        upDCHLegHP = j - 1
        ReDim Preserve DCHlegHP(upDCHLegHP)

        ' After this line HLeg holds one empty element. Any reader of HLeg must run before this
        ' method, and HLeg must be refilled before the method runs again.
        ReDim HLeg(0)

        ' The frame below comes from the xXmin, yYmin, xXmax and yYmax values this routine leaves
        ' behind.
        Call filtreLimiteDesPointsHeureLégaleSud()

        XHLMin = xXmin
        YHLMin = yYmin

        XHLMax = xXmax
        YHLMax = yYmax

        LHLCad = (XHLMax - XHLMin)
        HHLCad = (YHLMax - YHLMin)

        Dim Ec As Single

        ' The label size is 6/1000 of the larger frame dimension, so a 500-wide frame gives Ec =
        ' 3. When width equals height, the height is used.
        If LHLCad > HHLCad Then Ec = (LHLCad / 1000)
        If HHLCad >= LHLCad Then Ec = (HHLCad / 1000)

        Ec = Ec * 6

        ' Both label loops read entries 1 to 6, so each half must have produced six matching
        ' dates. Each label moves half its size left and up: with Ec = 3, the text sits 1.5 left
        ' and 1.5 above the curve point.
        For i = 1 To 6
            Angle = DCHlegHP(i).P
            NumD = DCHlegHP(i).i
            DCHlegHP(i).X = (Math.Sin(Angle) * NumD) - Ec / 2
            DCHlegHP(i).Y = (Math.Cos(Angle) * NumD) + Ec / 2
            DCHlegHP(i).R = Ec
        Next i

        For i = 1 To 6
            Angle = DCHlegEA(i).P
            NumD = DCHlegEA(i).i
            DCHlegEA(i).X = (Math.Sin(Angle) * NumD) - Ec / 2
            DCHlegEA(i).Y = (Math.Cos(Angle) * NumD) + Ec / 2
            DCHlegEA(i).R = Ec
        Next i

        ' Other code can test this flag to see that the points and labels are ready.
        flagHeuresLégalesFait = True

    End Sub
    ''' <summary>
    ''' Projects the hour curves. Outer loops run over whole hours, inner loops over the table
    ''' dates, and the results go into LgHPbr/LgHPhh (entries 1–48), lgEAbr/lgEAhh (entries 48–96)
    ''' and NHH (hour label positions).
    ''' </summary>
    Private Sub HeuresLégalesHémiSudFaceNordhh()

        Dim Tdx1, Tdx2, Tdx3 As String
        Dim HJMR, AngDec, HJMRV As Double
        Dim LgHor As Double
        Dim Angl1, S1x, S1y, S1, ThAt, S2 As Double
        Dim LgMin, LgMax As Long

        Tdx1 = ""
        Tdx2 = ""
        Tdx3 = ""

        Dim HDG As Double

        Dim SignHeureLegale01 As Boolean

        ' Frame edges taken from DssTabH: x1 of items 1 and 4 give the X band, and y1 of item 1
        ' and y2 of item 2 give the Y band. These edges are used in every clipping test below.
        Dim xDssTabHXmin1 As Single = DssTabH(1).x1
        Dim xDssTabHXmax4 As Single = DssTabH(4).x1
        Dim yDssTabHYmin1 As Single = DssTabH(1).y1
        Dim yDssTabHYmax2 As Single = DssTabH(2).y2

        ' These two calls run before LgMinTrans and LgMaxTrans are read, and before EqTpHL is
        ' used.
        TableauHeuresLégales()

        MiseAJourTableauHeuresLégales()

        LgMin = LgMinTrans
        LgMax = LgMaxTrans

        Dim X, Y As Double
        Dim u As Double

        ' LgMin rises to the next multiple of 1500 unless it already is one. For example, 4200
        ' becomes 4500 and 4500 stays 4500.
        u = Math.Truncate(LgMin / 1500) * 1500
        If u < LgMin Then
            LgMin = CLng((Math.Truncate(LgMin / 1500)) * 1500) + 1500
        End If
        If u >= LgMin Then
            LgMin = CLng((Math.Truncate(LgMin / 1500)) * 1500)
        End If

        Dim v As Double

        ' Both Ifs can fire in turn. For 4200, v = 3000 sets LgMax to 3000, then the second test
        ' raises it to 4500. An exact 4500 goes straight to 6000, so LgMax always ends one step of
        ' 1500 beyond a multiple it reached or passed.
        v = Math.Truncate(LgMax / 1500) * 1500
        If v < LgMax Then
            LgMax = (Math.Truncate(LgMax / 1500)) * 1500
        End If
        If v >= LgMax Then
            LgMax = CLng(Math.Truncate(LgMax / 1500) * 1500) + 1500
        End If

        ' One hour per 1500 units. For example, LgMin 4500 and LgMax 10500 give (10500 − 4500) /
        ' 1500 + 1 = 5 hours.
        NbHeures = (LgMax - LgMin) / 1500 + 1

        ' Arrays run 0..NbHeures by 0..48, and the loops fill from index 1.
        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)

        Dim cptH, cpt, cptEA As Integer
        For cptH = 1 To NbHeures
            ' The hour angle in degrees is 15 per step of 1500. LgMin = 4500 gives 45 for the
            ' first hour, then 60, 75 and so on.
            HeureDemandée = (((LgMin + (1500 * (cptH - 1))) / 1500) * 15)

            LgHor = LgCor * JP_RDD

            For cpt = 1 To 48

                ' A 6-character correction holds two-character minutes at position 1 and seconds
                ' at position 4. With 7 characters, the minutes take three characters, sign
                ' included. Any other length keeps the previous pieces.
                If Len(EqTpHL(cpt).EqCorrection) = 6 Then
                    Tdx2 = Mid(EqTpHL(cpt).EqCorrection, 1, 2)
                    Tdx3 = Mid(EqTpHL(cpt).EqCorrection, 4, 2)
                End If

                If Len(EqTpHL(cpt).EqCorrection) = 7 Then
                    Tdx2 = Mid(EqTpHL(cpt).EqCorrection, 1, 3)
                    Tdx3 = Mid(EqTpHL(cpt).EqCorrection, 5, 2)
                End If

                Tx2 = Tdx2
                Tx3 = Tdx3

                If Val(Tx2) >= 0 Then
                    SignHeureLegale01 = False
                End If
                If Val(Tx2) < 0 Then
                    SignHeureLegale01 = True
                End If
                ' Val("-0") is 0, so a negative sign with zero minutes is caught by comparing the
                ' text.
                If Tx2 = "-0" Then
                    SignHeureLegale01 = True
                End If

                ' Converts time to degrees: a minute of time is 0.25° and a second is 1/240°. For
                ' example, "-12 30" gives 12/60·15 + 30/60·15/60 = 3 + 0.125 = 3.125, which
                ' becomes −3.125.
                HJMR = (Math.Abs((Val(Tx2) / 60) * 15)) + (Math.Abs((Val(Tx3) / 60) * 15 / 60))

                If SignHeureLegale01 = True Then
                    HJMR = -HJMR
                    SignHeureLegale01 = False
                End If

                'FRANCE PARALLELE A L EQUATEUR

                If Math.Abs(Longitude) <= 0.17453292519943278 Then

                    ' At or below the longitude threshold, the longitude correction LgHor is added
                    ' to the time correction. Above it, only the correction is subtracted.
                    HJMRV = HJMR + LgHor

                    HDG = HeureDemandée - HJMRV

                End If

                'BRAZZAVILLE PARALLELE A L EQUATEUR

                If Math.Abs(Longitude) > 0.17453292519943278 Then

                    HDG = HeureDemandée - HJMR

                End If

                ' Declination text is parsed the same way: degrees at position 1 (three characters
                ' when signed) and minutes at position 4 or 5.
                If Len(EqTpHL(cpt).EqDeclinaison) = 6 Then
                    Tdx1 = Mid(EqTpHL(cpt).EqDeclinaison, 1, 2)
                    Tdx2 = Mid(EqTpHL(cpt).EqDeclinaison, 4, 2)
                End If

                If Len(EqTpHL(cpt).EqDeclinaison) = 7 Then
                    Tdx1 = Mid(EqTpHL(cpt).EqDeclinaison, 1, 3)
                    Tdx2 = Mid(EqTpHL(cpt).EqDeclinaison, 5, 2)
                End If

                Tx1 = Tdx1
                Tx2 = Tdx2

                If Val(Tx1) < 0 Then
                    AngDec = Val(Tx1) - (Val(Tx2) / 60)
                End If

                If Val(Tx1) >= 0 Then
                    AngDec = Val(Tx1) + (Val(Tx2) / 60)
                End If

                ' For "-0" with 30 minutes, the general branch gives 0 + 0.5, and this line turns
                ' it into −0.5.
                If Tx1 = "-0" Then
                    AngDec = -(Val(Tx1) + (Val(Tx2) / 60))
                End If

                AngDec = AngDec * cMaE

                ' HDG is in degrees and JP_DDR scales it for Math.Tan.
                CotAnHo = 1 / Math.Tan(HDG * JP_DDR)

                ' CosDec, SinDec, CosLat and SinLat are read from form state. This entry's own
                ' declination enters only through AngDec further on.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Math.Atan(TanAtab) * JP_RDD

                Gisement = Origine - Atab

                ' The horizon limit grows as the azimuth Atab moves away from the line, scaling
                ' DeltaHorizon by 1/|cos(Atab)|.
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

                'DEFINITION POINT INITIAL

                Angl1 = AtSst - Atab * JP_DDR
                ' Resolves Sst at angle AtSst − Atab into components. S1 combines the sideways
                ' part with Sd into one length.
                S1x = Sst * Math.Sin(Angl1)
                S1y = Sst * Math.Cos(Angl1)
                S1 = Math.Sqrt(S1x ^ 2 + Sd ^ 2)
                ThAt = Math.Abs(Math.Atan(S1 / S1y))
                ' When the style direction and Gisement differ by 90° or more, the point lies on
                ' the other side, so the angle is mirrored to π − ThAt.
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                    ThAt = JP_Pi - ThAt
                End If

                Angl1 = ThAt + (AngDec * -1) * JP_DDR
                ' S2 is the distance along direction Gisement at which the declination ray meets
                ' the plane. X and Y follow with the same sine/cosine convention as
                ' FiltreHeuresLégalesSud.
                S2 = S1 * Math.Tan(Angl1) + S1y
                X = S2 * Math.Sin(Gisement * JP_DDR)
                Y = S2 * Math.Cos(Gisement * JP_DDR)

                'POINT FINAL

                If S2 < LimiteHorizon And ((S1 * (Math.Tan(Angl1))) + S1y) > LimRDec Then
                    ' A point is kept only if 0 ≤ S2 ≤ LimRDec and S2 ≥ LimiteHorizon. Any other
                    ' point is cleared to (0, 0) and keeps default colour fields.
                    LgHPbr(cptH, cpt).X = 0
                    LgHPbr(cptH, cpt).Y = 0
                ElseIf S2 > LimRDec Then
                    LgHPbr(cptH, cpt).X = 0
                    LgHPbr(cptH, cpt).Y = 0
                ElseIf S2 < 0 Then
                    LgHPbr(cptH, cpt).X = 0
                    LgHPbr(cptH, cpt).Y = 0
                ElseIf S2 < LimiteHorizon Then
                    LgHPbr(cptH, cpt).X = 0
                    LgHPbr(cptH, cpt).Y = 0
                Else
                    LgHPbr(cptH, cpt).X = X
                    LgHPbr(cptH, cpt).Y = Y
                    LgHPbr(cptH, cpt).R = EqTpHL(cpt).R
                    LgHPbr(cptH, cpt).V = EqTpHL(cpt).V
                    LgHPbr(cptH, cpt).B = EqTpHL(cpt).B

                End If

                ' Frame clipping is independent of the limits above. X must lie strictly inside
                ' the DssTabH band, and Y between yDssTabHYmin1 and the smaller of ySd and
                ' yDssTabHYmax2. A point exactly on an X edge is cleared.
                If (X <= xDssTabHXmin1 Or X >= xDssTabHXmax4) Then
                    LgHPhh(cptH, cpt).X = 0
                    LgHPhh(cptH, cpt).Y = 0
                End If
                If X > xDssTabHXmin1 And X < xDssTabHXmax4 Then
                    LgHPhh(cptH, cpt).X = X
                    LgHPhh(cptH, cpt).Y = Y
                    LgHPhh(cptH, cpt).R = EqTpHL(cpt).R
                    LgHPhh(cptH, cpt).V = EqTpHL(cpt).V
                    LgHPhh(cptH, cpt).B = EqTpHL(cpt).B
                    If Y > ySd Then
                        LgHPhh(cptH, cpt).X = 0
                        LgHPhh(cptH, cpt).Y = 0
                    End If

                    If Y > yDssTabHYmax2 Then
                        LgHPhh(cptH, cpt).X = 0
                        LgHPhh(cptH, cpt).Y = 0
                    End If

                    If Y < yDssTabHYmin1 Then
                        LgHPhh(cptH, cpt).X = 0
                        LgHPhh(cptH, cpt).Y = 0
                    End If

                End If

            Next cpt

        Next cptH

        cptEA = 1

        ' The second half covers entries 48 to 96, which is 49 points, stored from column 1 via
        ' cptEA.
        ReDim lgEAbr(NbHeures, 49)
        ReDim lgEAhh(NbHeures, 49)

        For cptH = 1 To NbHeures

            HeureDemandée = (((LgMin + (1500 * (cptH - 1))) / 1500) * 15)

            LgHor = LgCor * JP_RDD

            ' The computations repeat those of the first half exactly. Only the entry range and
            ' the target arrays differ.
            For cpt = 48 To 96

                If Len(EqTpHL(cpt).EqCorrection) = 6 Then
                    Tdx2 = Mid(EqTpHL(cpt).EqCorrection, 1, 2)
                    Tdx3 = Mid(EqTpHL(cpt).EqCorrection, 4, 2)
                End If

                If Len(EqTpHL(cpt).EqCorrection) = 7 Then
                    Tdx2 = Mid(EqTpHL(cpt).EqCorrection, 1, 3)
                    Tdx3 = Mid(EqTpHL(cpt).EqCorrection, 5, 2)
                End If

                Tx2 = Tdx2
                Tx3 = Tdx3

                If Val(Tx2) >= 0 Then
                    SignHeureLegale01 = False
                End If
                If Val(Tx2) < 0 Then
                    SignHeureLegale01 = True
                End If
                If Tx2 = "-0" Then
                    SignHeureLegale01 = True
                End If

                HJMR = (Math.Abs((Val(Tx2) / 60) * 15)) + (Math.Abs((Val(Tx3) / 60) * 15 / 60))

                If SignHeureLegale01 = True Then
                    HJMR = -HJMR
                    SignHeureLegale01 = False
                End If

                'FRANCE PARALLELE A L EQUATEUR

                If Math.Abs(Longitude) <= 0.17453292519943278 Then

                    HJMRV = HJMR + LgHor

                    HDG = HeureDemandée - HJMRV

                End If

                'BRAZZAVILLE PARALLELE A L EQUATEUR

                If Math.Abs(Longitude) > 0.17453292519943278 Then

                    HDG = HeureDemandée - HJMR

                End If

                'CALCUL DATE DECLINAISON

                If Len(EqTpHL(cpt).EqDeclinaison) = 6 Then
                    Tdx1 = Mid(EqTpHL(cpt).EqDeclinaison, 1, 2)
                    Tdx2 = Mid(EqTpHL(cpt).EqDeclinaison, 4, 2)
                End If

                If Len(EqTpHL(cpt).EqDeclinaison) = 7 Then
                    Tdx1 = Mid(EqTpHL(cpt).EqDeclinaison, 1, 3)
                    Tdx2 = Mid(EqTpHL(cpt).EqDeclinaison, 5, 2)
                End If

                Tx1 = Tdx1
                Tx2 = Tdx2

                If Val(Tx1) < 0 Then
                    AngDec = Val(Tx1) - (Val(Tx2) / 60)
                End If

                If Val(Tx1) >= 0 Then
                    AngDec = Val(Tx1) + (Val(Tx2) / 60)
                End If

                If Tx1 = "-0" Then
                    AngDec = -(Val(Tx1) + (Val(Tx2) / 60))
                End If

                AngDec = AngDec * cMaE

                CotAnHo = 1 / Math.Tan(HDG * JP_DDR)

                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Math.Atan(TanAtab) * JP_RDD

                Gisement = Origine - Atab

                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

                'DEFINITION POINT INITIAL

                Angl1 = AtSst - Atab * JP_DDR
                S1x = Sst * Math.Sin(Angl1)
                S1y = Sst * Math.Cos(Angl1)
                S1 = Math.Sqrt(S1x ^ 2 + Sd ^ 2)
                ThAt = Math.Abs(Math.Atan(S1 / S1y))

                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                    ThAt = JP_Pi - ThAt
                End If

                Angl1 = ThAt + (AngDec * -1) * JP_DDR
                S2 = S1 * Math.Tan(Angl1) + S1y
                X = S2 * Math.Sin(Gisement * JP_DDR)
                Y = S2 * Math.Cos(Gisement * JP_DDR)

                'POINT FINAL

                If S2 < LimiteHorizon And ((S1 * (Math.Tan(Angl1))) + S1y) > LimRDec Then
                    lgEAbr(cptH, cptEA).X = 0
                    lgEAbr(cptH, cptEA).Y = 0
                ElseIf S2 > LimRDec Then
                    lgEAbr(cptH, cptEA).X = 0
                    lgEAbr(cptH, cptEA).Y = 0
                ElseIf S2 < 0 Then
                    lgEAbr(cptH, cptEA).X = 0
                    lgEAbr(cptH, cptEA).Y = 0
                ElseIf S2 < LimiteHorizon Then
                    lgEAbr(cptH, cptEA).X = 0
                    lgEAbr(cptH, cptEA).Y = 0
                Else
                    lgEAbr(cptH, cptEA).X = X
                    lgEAbr(cptH, cptEA).Y = Y
                    lgEAbr(cptH, cptEA).R = EqTpHL(cpt).R
                    lgEAbr(cptH, cptEA).V = EqTpHL(cpt).V
                    lgEAbr(cptH, cptEA).B = EqTpHL(cpt).B
                End If

                If (X <= xDssTabHXmin1 Or X >= xDssTabHXmax4) Then
                    lgEAhh(cptH, cptEA).X = 0
                    lgEAhh(cptH, cptEA).Y = 0
                End If
                If X > xDssTabHXmin1 And X < xDssTabHXmax4 Then
                    lgEAhh(cptH, cptEA).X = X
                    lgEAhh(cptH, cptEA).Y = Y
                    lgEAhh(cptH, cptEA).R = EqTpHL(cpt).R
                    lgEAhh(cptH, cptEA).V = EqTpHL(cpt).V
                    lgEAhh(cptH, cptEA).B = EqTpHL(cpt).B
                    If Y > ySd Then
                        lgEAhh(cptH, cptEA).X = 0
                        lgEAhh(cptH, cptEA).Y = 0
                    End If

                    If Y > yDssTabHYmax2 Then
                        lgEAhh(cptH, cptEA).X = 0
                        lgEAhh(cptH, cptEA).Y = 0
                    End If

                    If Y < yDssTabHYmin1 Then
                        lgEAhh(cptH, cptEA).X = 0
                        lgEAhh(cptH, cptEA).Y = 0
                    End If

                End If

                cptEA = cptEA + 1

            Next cpt

            ' Resets the column counter so each hour's row starts again at column 1.
            cptEA = 1

        Next cptH

        upNHH = NbHeures
        ReDim NHH(upNHH)

        ' The hour labels use one fixed declination, chosen by comparing |Latitude| with the
        ' threshold, instead of a per-date value.
        If Math.Abs(Latitude) >= 0.40927970959267 Then
            AngDec = JP_MAR_SEP * cMaE
        End If

        If Math.Abs(Latitude) < 0.40927970959267 Then
            AngDec = JP_MAI_JUIL * cMaE
        End If

        'CALCUL DES HEURES

        For cptH = 1 To NbHeures - 1

            ' The loop stops at NbHeures − 1, so NHH(NbHeures) keeps its defaults. HJMR still
            ' holds the correction parsed for entry 96 in the previous loop.
            HeureDemandée = (((LgMin + (1500 * (cptH - 1))) / 1500) * 15)

            LgHor = LgCor * JP_RDD

            'FRANCE PARALLELE A L EQUATEUR

            If Math.Abs(Longitude) <= 0.17453292519943278 Then

                HJMRV = HJMR + LgHor

                HDG = HeureDemandée - HJMRV

            End If

            'BRAZZAVILLE PARALLELE A L EQUATEUR

            If Math.Abs(Longitude) > 0.17453292519943278 Then

                HDG = HeureDemandée - HJMR

            End If

            CotAnHo = 1 / Math.Tan(HDG * JP_DDR)

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Math.Atan(TanAtab) * JP_RDD

            Gisement = Origine - Atab

            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

            'DEFINITION POINT INITIAL

            Angl1 = AtSst - Atab * JP_DDR
            S1x = Sst * Math.Sin(Angl1)
            S1y = Sst * Math.Cos(Angl1)
            S1 = Math.Sqrt(S1x ^ 2 + Sd ^ 2)
            ThAt = Math.Abs(Math.Atan(S1 / S1y))
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                ThAt = JP_Pi - ThAt
            End If

            Angl1 = ThAt + (AngDec * -1) * JP_DDR
            S2 = S1 * Math.Tan(Angl1) + S1y
            X = S2 * Math.Sin(Gisement * JP_DDR)
            Y = S2 * Math.Cos(Gisement * JP_DDR)

            ' Label positions use the same frame test as the …hh arrays. Heure is the hour number,
            ' for example 45 / 15 = 3.
            If (X <= xDssTabHXmin1 Or X >= xDssTabHXmax4) Then
                NHH(cptH).x = 0
                NHH(cptH).y = 0
            End If
            If X > xDssTabHXmin1 And X < xDssTabHXmax4 Then
                NHH(cptH).Heure = HeureDemandée / 15
                NHH(cptH).x = X
                NHH(cptH).y = Y

                If Y > ySd Then
                    ' Nothing sets Heure to its default value, so a cleared label has no hour and
                    ' sits at (0, 0).
                    NHH(cptH).Heure = Nothing
                    NHH(cptH).x = 0
                    NHH(cptH).y = 0
                End If
                If Y > yDssTabHYmax2 Then
                    NHH(cptH).Heure = Nothing
                    NHH(cptH).x = 0
                    NHH(cptH).y = 0
                End If

                If Y < yDssTabHYmin1 Then
                    NHH(cptH).Heure = Nothing
                    NHH(cptH).x = 0
                    NHH(cptH).y = 0
                End If

            End If

        Next cptH

    End Sub            'heures légales hemisud

End Class
