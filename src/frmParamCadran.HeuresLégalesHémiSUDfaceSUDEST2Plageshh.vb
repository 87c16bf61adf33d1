' Draws the legal-time hour lines of a south-facing, south-east-declining dial for the southern
' hemisphere, in two separate hour ranges, and stores them as point grids for later plotting. For
' each whole hour in a range, it walks the equation-of-time table EqTpHL, turns each entry's time
' correction and declination into an hour angle and a radius, and projects that onto dial X/Y. The
' first 48 entries fill the "br"/"hh" grids, entries 48 to 96 fill the "EA" grids, and a third
' pass places one hour-number label per hour. Each point is stored twice: once checked against the
' radius and horizon limits, and once clipped to the rectangle read from DssTabH. All geometry
' (latitude, CosDec/SinDec, Sst, Sd, St, LimRDec, DeltaHorizon) comes from shared form fields that
' must already be set.
Partial Public Class frmParamCadran
    Inherits Form

#Region "Classe HeuresLégales HémiSUD face SUDEST 2Plages hh"
    ''' <summary>
    ''' Results go only into form-level arrays: LgHPbr/LgHPhh, lgEAbr/lgEAhh and NHH for the first
    ''' range, and the same names ending in 2 for the second range. Several scratch values are
    ''' shared fields rather than locals (Tx1..Tx3, Horaire's inputs, Origine, Gisement, AtaB), so
    ''' each pass overwrites what the previous one left.
    ''' </summary>
    Private Sub HeuresLégalesHémiSUDfaceSUDEST2Plageshh()
        Dim Horaire As Double
        Dim NHRs2 As String = "", nHrs As String = "", NMns As String = ""

        Dim LgMin As Long, LgMax As Long
        Dim Decli As Double
        Dim flagci As Boolean
        Dim HvHem As Double

        Dim i As Integer
        Dim iHre As Integer
        Dim HHcorr As Double
        Dim UB, HoStr As Double  ' Unité Base 2009
        Dim A2 As Integer


        ' These two calls must run before the bounds below are read, since the clipping rectangle
        ' comes from DssTabH as they leave it.
        TableauHeuresLégales()
        MiseAJourTableauHeuresLégales()

        ' Clipping rectangle for the "hh" grids: X must lie strictly between sHho and sHhh, and Y
        ' between sHhbminy and sHhbmaxy.
        Dim sHho As Single = DssTabH(1).x1
        Dim sHhh As Single = DssTabH(4).x1
        Dim sHhbminy As Single = DssTabH(1).y1
        Dim sHhbmaxy As Single = DssTabH(2).y2

        '++++++++++           ... partie BR HP ...
        LgMin = LgMinTrans1
        LgMax = LgMaxTrans1
        ' LgMin rises to the next multiple of 1500 unless it already is one. So 10000 becomes
        ' 10500, and an exact multiple such as 9000 stays 9000.
        UB = Fix(LgMin / 1500) * 1500
        If UB < LgMin Then
            LgMin = Fix(LgMin / 1500) * 1500 + 1500
            NbHeures = (LgMax - LgMin) / 1500 + 1
        End If

        ' This runs only when LgMin was already a multiple of 1500, because after the branch above
        ' UB is still below the raised LgMin.
        If UB >= LgMin Then
            LgMin = Fix(LgMin / 1500) * 1500
            NbHeures = (LgMax - LgMin) / 1500 + 1
        End If

        ' LgMax drops to the multiple of 1500 below it, and the hour count is recomputed. Example:
        ' LgMin 10500 and LgMax 25000 give LgMax 24000 and NbHeures (24000-10500)/1500+1 = 10.
        UB = Fix(LgMax / 1500) * 1500
        If UB < LgMax Then
            LgMax = Fix(LgMax / 1500) * 1500
            NbHeures = (LgMax - LgMin) / 1500 + 1
        End If

        ' When LgMax is already a multiple, it grows by 1500 but NbHeures keeps the value set from
        ' LgMin, so the count still ends at the original LgMax.
        If UB >= LgMax Then LgMax = Fix(LgMax / 1500) * 1500 + 1500

        ' Both grids are NbHeures by 48. The loops below fill rows and columns from 1, so row 0
        ' and column 0 stay at their default values.
        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)
        For iHre = 1 To NbHeures
            ' Each 1500 units of LgMin is one hour, and the factor 15 gives degrees of hour angle.
            ' With LgMin 10500, iHre 1 gives 105 and iHre 2 gives 120.
            HeureDemandée = ((LgMin + 1500 * (iHre - 1)) / 1500) * 15
            ' LgCor is in radians, and HHcorr holds it in degrees so it can be added to the
            ' degree-based hour angle.
            HHcorr = LgCor * (180 / JP_Pi)

            For i = 1 To 48
                'Val heure
                If Len(EqTpHL(i).EqCorrection) = 6 Then
                    nHrs = Mid(EqTpHL(i).EqCorrection, 1, 2) : NMns = Mid(EqTpHL(i).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(i).EqCorrection) = 7 Then
                    nHrs = Mid(EqTpHL(i).EqCorrection, 1, 3) : NMns = Mid(EqTpHL(i).EqCorrection, 5, 2)
                End If
                Tx2 = nHrs : Tx3 = NMns
                '+++++++++++++ 2009 ...
                'New_heu_dem
                If Val(Tx2) >= 0 Then flagci = False
                If Val(Tx2) < 0 Then flagci = True
                If Tx2 = "-0" Then flagci = True
                ' Both fields are taken as magnitudes and converted to degrees, and the sign is
                ' applied afterwards. For fields "14" and "30": 14/60*15 + 30/60*15/60 = 3.5 +
                ' 0.125 = 3.625.
                HvHem = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
                If flagci = True Then HvHem = -HvHem : flagci = False

                ' Within 10 degrees of longitude (Longitude is in radians), the LgCor correction
                ' is also taken off. Beyond that, only the table correction is used. Example: 105
                ' - 3.625 = 101.375.
                If Math.Abs(Longitude) <= 10 * (JP_Pi / 180) Then
                    HoStr = HvHem + HHcorr
                    Horaire = HeureDemandée - HoStr
                End If

                If Math.Abs(Longitude) > 10 * (JP_Pi / 180) Then
                    Horaire = HeureDemandée - HvHem
                End If

                'Val decli
                If Len(EqTpHL(i).EqDeclinaison) = 6 Then
                    NHRs2 = Mid(EqTpHL(i).EqDeclinaison, 1, 2) : nHrs = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
                End If

                If Len(EqTpHL(i).EqDeclinaison) = 7 Then
                    NHRs2 = Mid(EqTpHL(i).EqDeclinaison, 1, 3) : nHrs = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
                End If
                Tx1 = NHRs2 : Tx2 = nHrs

                If Val(Tx1) < 0 Then Decli = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then Decli = Val(Tx1) + (Val(Tx2) / 60)
                ' For "-0" the degree part is 0, so the result is minus the minutes. For example,
                ' "-0" with "30" gives -0.5 before scaling by cMaE.
                If Tx1 = "-0" Then Decli = 0 - (Val(Tx1) + (Val(Tx2) / 60))
                Decli = Decli * cMaE

                ' At an hour angle of 0 or 180, the tangent is 0 and Double division gives
                ' Infinity instead of throwing. TanAtab then becomes 0, which puts the line along
                ' the vertical axis.
                CotAnHo = 1 / Math.Tan(Horaire * (JP_Pi / 180))
                If flagGreenwich = True Then
                    CotAnHo = 1 / Math.Tan(Horaire * (JP_Pi / 180) + EpsiGrw)
                End If

                ' The hour-line angle comes from this hour angle, the latitude's cos/sin and the
                ' shared CosDec/SinDec pair. Atan returns only -90..90 degrees, so the sign is
                ' flipped and a quadrant origin is added next.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                AtaB = Math.Atan(TanAtab) * (180 / JP_Pi)
                AtaB = -AtaB

                ' Origine picks the half-turn to add. Example: Horaire 150 with AtaB -30 gives
                ' Gisement 330, and Horaire 100 with AtaB 20 gives 200. With Horaire over 180 and
                ' AtaB non-negative, no rule matches and Origine keeps its previous value.
                If Horaire < 180 And AtaB < 0 Then Origine = 360
                If Horaire <= 180 And AtaB >= 0 Then Origine = 180
                If Horaire > 180 And AtaB < 0 Then Origine = 180
                Gisement = Origine + AtaB

                ' The whole degrees of the bearing are kept for the horizon test below.
                Tx1 = Int(Math.Abs(Gisement))
                AtaB = -AtaB
                AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
                ' AtaB goes back to its original sign and is moved into 0..180, for example -30
                ' becomes 150. Hour angles past 180 with a positive angle move to the next
                ' half-turn.
                If AtaB < 0 Then AtaB = 90 + AtaB + 90
                If Horaire > 180 And AtaB > 0 Then AtaB = AtaB + 180

                '+++++++ limite de l'horizon de la map au cadran
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(AtaB * JP_Pi / 180))
                '++++++++++++++++++++++++++++
                Dim fi As Double = AtSst - (AtaB * JP_Pi / 180)

                ' LimiteHorizon is the distance along this line to the horizon offset
                ' DeltaHorizon. It grows without bound as the line nears 90 degrees. fi is the
                ' angle between the line and AtSst, and it splits Sst into the components along
                ' (X0) and across (Y0) the hour line.
                Dim Y0 As Double = Sst * Math.Sin(fi)
                Dim X0 As Double = Sst * Math.Cos(fi)
                ' R0 combines the cross component with Sd. a0 is the angle whose tangent is R0/X0,
                ' kept in 0..90 degrees.
                Dim R0 As Double = Math.Sqrt((Y0 ^ 2) + (Sd ^ 2))
                Dim a0 As Double = Math.Abs(Math.Atan(R0 / X0))
                ' When the bearing is 90 degrees or more from RécupPosStyle, the supplement of a0
                ' is used so the point lands on the far side.
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then a0 = JP_Pi - a0
                Dim aI As Double = a0 + (Decli * (JP_Pi / 180))

                ' The declination shifts the angle from a0. The tangent times R0, offset by X0, is
                ' the radius of this point along the hour line. Bearings are measured from +Y
                ' toward +X, so X uses sine and Y uses cosine.
                Dim RHeHP1 As Double = R0 * Math.Tan(aI) + X0
                Dim xHem1 As Double = RHeHP1 * Math.Sin(Gisement * (JP_Pi / 180))
                Dim yHem1 As Double = RHeHP1 * Math.Cos(Gisement * (JP_Pi / 180))

                ' The first matching rule wins. Radii past LimRDec, negative radii, or radii past
                ' the horizon when the bearing is 270 degrees or more (as whole degrees or in
                ' radians) give (0,0) instead of the point. Only kept points receive the entry's
                ' R/V/B colour.
                If RHeHP1 > LimRDec Then
                    LgHPbr(iHre, i).X = 0 : LgHPbr(iHre, i).Y = 0
                ElseIf RHeHP1 < 0 Then
                    LgHPbr(iHre, i).X = 0 : LgHPbr(iHre, i).Y = 0
                ElseIf RHeHP1 > LimiteHorizon And CInt(Tx1) >= 270 Then
                    LgHPbr(iHre, i).X = 0 : LgHPbr(iHre, i).Y = 0
                ElseIf RHeHP1 > LimiteHorizon And CSng(Gisement * (JP_Pi / 180)) > (3 * JP_Pi / 2) Then
                    LgHPbr(iHre, i).X = 0 : LgHPbr(iHre, i).Y = 0
                Else
                    LgHPbr(iHre, i).X = xHem1 : LgHPbr(iHre, i).Y = yHem1
                    LgHPbr(iHre, i).R = EqTpHL(i).R : LgHPbr(iHre, i).V = EqTpHL(i).V : LgHPbr(iHre, i).B = EqTpHL(i).B
                End If

                '+++++++++++++++++++++++++++++++
                If xHem1 <= sHho Then LgHPhh(iHre, i).X = 0 : LgHPhh(iHre, i).Y = 0
                ' X outside the open interval is zeroed in the "hh" grid. The in-range case below
                ' then checks Y against ySd, the rectangle's top and its bottom.
                If xHem1 >= sHhh Then LgHPhh(iHre, i).X = 0 : LgHPhh(iHre, i).Y = 0

                If xHem1 > sHho And xHem1 < sHhh Then
                    LgHPhh(iHre, i).X = xHem1 : LgHPhh(iHre, i).Y = yHem1 : LgHPhh(iHre, i).R = EqTpHL(i).R : LgHPhh(iHre, i).V = EqTpHL(i).V : LgHPhh(iHre, i).B = EqTpHL(i).B
                    If yHem1 > ySd Then LgHPhh(iHre, i).X = 0 : LgHPhh(iHre, i).Y = 0
                    If yHem1 > sHhbmaxy Then LgHPhh(iHre, i).X = 0 : LgHPhh(iHre, i).Y = 0
                    If yHem1 < sHhbminy Then LgHPhh(iHre, i).X = 0 : LgHPhh(iHre, i).Y = 0

                    ' In this first range, points with positive X lying above -St/2 are also
                    ' dropped from the "hh" grid.
                    If xHem1 > 0 And yHem1 > -St / 2 Then LgHPhh(iHre, i).X = 0 : LgHPhh(iHre, i).Y = 0

                End If
            Next i
        Next iHre

        '++++++++++           ... partie EA HP ...
        A2 = 1
        ' These grids have 49 columns because the loop runs 48 to 96. Entry 48 is computed in both
        ' parts, so the two curve segments share that point.
        ReDim lgEAbr(NbHeures, 49)
        ReDim lgEAhh(NbHeures, 49)

        For iHre = 1 To NbHeures
            HeureDemandée = ((LgMin + 1500 * (iHre - 1)) / 1500) * 15
            HHcorr = LgCor * (180 / JP_Pi)

            ' The table index runs 48..96, while A2 runs 1..49 for the storage column. A2 goes
            ' back to 1 after each hour.
            For i = 48 To 96
                If Len(EqTpHL(i).EqCorrection) = 6 Then
                    nHrs = Mid(EqTpHL(i).EqCorrection, 1, 2) : NMns = Mid(EqTpHL(i).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(i).EqCorrection) = 7 Then
                    nHrs = Mid(EqTpHL(i).EqCorrection, 1, 3) : NMns = Mid(EqTpHL(i).EqCorrection, 5, 2)
                End If
                Tx2 = nHrs : Tx3 = NMns
                '+++++++++++++ 2009 ...
                'New_heu_dem
                If Val(Tx2) >= 0 Then flagci = False
                If Val(Tx2) < 0 Then flagci = True
                If Tx2 = "-0" Then flagci = True
                HvHem = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
                If flagci = True Then HvHem = -HvHem : flagci = False

                If Math.Abs(Longitude) <= 10 * (JP_Pi / 180) Then
                    HoStr = HvHem + HHcorr
                    Horaire = HeureDemandée - HoStr
                End If

                If Math.Abs(Longitude) > 10 * (JP_Pi / 180) Then Horaire = HeureDemandée - HvHem

                'Val decli
                If Len(EqTpHL(i).EqDeclinaison) = 6 Then
                    NHRs2 = Mid(EqTpHL(i).EqDeclinaison, 1, 2) : nHrs = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
                End If

                If Len(EqTpHL(i).EqDeclinaison) = 7 Then
                    NHRs2 = Mid(EqTpHL(i).EqDeclinaison, 1, 3) : nHrs = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
                End If
                Tx1 = NHRs2 : Tx2 = nHrs

                If Val(Tx1) < 0 Then Decli = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then Decli = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then Decli = 0 - (Val(Tx1) + (Val(Tx2) / 60))
                Decli = Decli * cMaE

                CotAnHo = 1 / Math.Tan(Horaire * (JP_Pi / 180))
                If flagGreenwich = True Then
                    CotAnHo = 1 / Math.Tan(Horaire * (JP_Pi / 180) + EpsiGrw)
                End If

                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                AtaB = Math.Atan(TanAtab) * (180 / JP_Pi)
                AtaB = -AtaB

                If Horaire < 180 And AtaB < 0 Then Origine = 360
                If Horaire <= 180 And AtaB >= 0 Then Origine = 180
                If Horaire > 180 And AtaB < 0 Then Origine = 180
                Gisement = Origine + AtaB

                Tx1 = Int(Math.Abs(Gisement))
                AtaB = -AtaB
                AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
                If AtaB < 0 Then AtaB = 90 + AtaB + 90
                If Horaire > 180 And AtaB > 0 Then AtaB = AtaB + 180

                '+++++++ limite de l'horizon de la map au cadran
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(AtaB * JP_Pi / 180))
                '++++++++++++++++++++++++++++
                Dim fi As Double = AtSst - (AtaB * JP_Pi / 180)

                Dim Y0 As Double = Sst * Math.Sin(fi)
                Dim X0 As Double = Sst * Math.Cos(fi)
                Dim R0 As Double = Math.Sqrt((Y0 ^ 2) + (Sd ^ 2))
                Dim a10 As Double = Math.Abs(Math.Atan(R0 / X0))
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then a10 = JP_Pi - a10
                Dim aI As Double = a10 + (Decli * (JP_Pi / 180))

                Dim RHeHP1 As Double = R0 * Math.Tan(aI) + X0
                Dim xHem1 As Double = RHeHP1 * Math.Sin(Gisement * (JP_Pi / 180))
                Dim yHem1 As Double = RHeHP1 * Math.Cos(Gisement * (JP_Pi / 180))

                ' Same acceptance chain as the first part, applied to the second half of the
                ' table.
                If RHeHP1 > LimRDec Then
                    lgEAbr(iHre, A2).X = 0 : lgEAbr(iHre, A2).Y = 0
                ElseIf RHeHP1 < 0 Then
                    lgEAbr(iHre, A2).X = 0 : lgEAbr(iHre, A2).Y = 0
                ElseIf RHeHP1 > LimiteHorizon And CInt(Tx1) >= 270 Then
                    lgEAbr(iHre, A2).X = 0 : lgEAbr(iHre, A2).Y = 0
                ElseIf RHeHP1 > LimiteHorizon And CSng(Gisement * (JP_Pi / 180)) > (3 * JP_Pi / 2) Then
                    lgEAbr(iHre, A2).X = 0 : lgEAbr(iHre, A2).Y = 0
                Else
                    lgEAbr(iHre, A2).X = xHem1 : lgEAbr(iHre, A2).Y = yHem1 : lgEAbr(iHre, A2).R = EqTpHL(i).R : lgEAbr(iHre, A2).V = EqTpHL(i).V : lgEAbr(iHre, A2).B = EqTpHL(i).B
                End If

                If xHem1 <= sHho Then
                    lgEAhh(iHre, A2).X = 0 : lgEAhh(iHre, A2).Y = 0
                End If

                If xHem1 >= sHhh Then lgEAhh(iHre, A2).X = 0 : lgEAhh(iHre, A2).Y = 0

                ' Same rectangle and X>0 / Y>-St/2 clipping as the first part.
                If xHem1 > sHho And xHem1 < sHhh Then
                    lgEAhh(iHre, A2).X = xHem1 : lgEAhh(iHre, A2).Y = yHem1 : lgEAhh(iHre, A2).R = EqTpHL(i).R : lgEAhh(iHre, A2).V = EqTpHL(i).V : lgEAhh(iHre, A2).B = EqTpHL(i).B
                    If yHem1 > ySd Then lgEAhh(iHre, A2).X = 0 : lgEAhh(iHre, A2).Y = 0
                    If yHem1 > sHhbmaxy Then lgEAhh(iHre, A2).X = 0 : lgEAhh(iHre, A2).Y = 0
                    If yHem1 < sHhbminy Then lgEAhh(iHre, A2).X = 0 : lgEAhh(iHre, A2).Y = 0
                    If xHem1 > 0 And yHem1 > -St / 2 Then lgEAhh(iHre, A2).X = 0 : lgEAhh(iHre, A2).Y = 0
                End If
                ' A2 advances with i, so column A2 always holds table entry i = A2 + 47.
                A2 += 1
            Next i
            A2 = 1
        Next iHre
        ' One label slot per hour of the first range.
        upNHH = NbHeures
        ReDim NHH(upNHH)

        ' Labels use one fixed declination, JP_JAN_NOV scaled by cMaE, instead of a table entry.
        ' This places every number on a single day's curve.
        Decli = JP_JAN_NOV * cMaE
        For iHre = 1 To NbHeures

            HeureDemandée = ((LgMin + 1500 * (iHre - 1)) / 1500) * 15
            HHcorr = LgCor * (180 / JP_Pi)

            ' HvHem is not recomputed here. It still holds the correction of the last table entry
            ' (96) from the loop above, so that loop must run first.
            If Math.Abs(Longitude) <= 10 * (JP_Pi / 180) Then
                HoStr = HvHem + HHcorr
                Horaire = HeureDemandée - HoStr
            End If

            If Math.Abs(Longitude) > 10 * (JP_Pi / 180) Then
                Horaire = HeureDemandée - HvHem
            End If

            CotAnHo = 1 / Math.Tan(Horaire * (JP_Pi / 180))

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            AtaB = Math.Atan(TanAtab) * (180 / JP_Pi)
            AtaB = -AtaB

            If Horaire < 180 And AtaB < 0 Then Origine = 360
            If Horaire <= 180 And AtaB >= 0 Then Origine = 180
            If Horaire > 180 And AtaB < 0 Then Origine = 180
            Gisement = Origine + AtaB

            ' Tx1 is assigned from AtaB here, but no horizon test follows in this loop.
            Tx1 = Int(Math.Abs(AtaB))
            AtaB = -AtaB
            AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
            If AtaB < 0 Then AtaB = 90 + AtaB + 90
            If Horaire > 180 And AtaB > 0 Then AtaB = AtaB + 180

            '+++++++ limite de l'horizon de la map au cadran
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(AtaB * JP_Pi / 180))
            '++++++++++++++++++++++++++++
            Dim fi As Double = AtSst - (AtaB * JP_Pi / 180)

            Dim Y0 As Double = Sst * Math.Sin(fi)
            Dim X0 As Double = Sst * Math.Cos(fi)
            Dim R0 As Double = Math.Sqrt((Y0 ^ 2) + (Sd ^ 2))
            Dim a10 As Double = Math.Abs(Math.Atan(R0 / X0))
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then a10 = JP_Pi - a10
            Dim aI As Double = a10 + (Decli * (JP_Pi / 180))

            Dim RHeHP1 As Double = R0 * Math.Tan(aI) + X0
            Dim xHem1 As Double = RHeHP1 * Math.Sin(Gisement * (JP_Pi / 180))
            Dim yHem1 As Double = RHeHP1 * Math.Cos(Gisement * (JP_Pi / 180))

            ' Labels outside the X range get position (0,0), and their Heure is never set in this
            ' pass.
            If xHem1 <= sHho Or xHem1 >= sHhh Then
                NHH(iHre).x = 0
                NHH(iHre).y = 0
            End If

            If xHem1 > sHho And xHem1 < sHhh Then
                ' Heure is the hour number. For example, 105 degrees gives 7. Every rejection
                ' below also clears it to Nothing.
                NHH(iHre).Heure = HeureDemandée / 15 ' pour ajouter txt num heure H1
                NHH(iHre).x = xHem1 : NHH(iHre).y = yHem1
                If yHem1 > ySd Then NHH(iHre).Heure = Nothing : NHH(iHre).x = 0 : NHH(iHre).y = 0
                If yHem1 > sHhbmaxy Then NHH(iHre).Heure = Nothing : NHH(iHre).x = 0 : NHH(iHre).y = 0
                If yHem1 < sHhbminy Then NHH(iHre).Heure = Nothing : NHH(iHre).x = 0 : NHH(iHre).y = 0
                If xHem1 > 0 And yHem1 > -St / 2 Then NHH(iHre).Heure = Nothing : NHH(iHre).x = 0 : NHH(iHre).y = 0
            End If
        Next iHre

'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        '++++++++++           ...  partie BR HP 2eme forme d'horaires ...
        LgMin = LgMinTrans2
        ' The second range repeats the rounding and counting above using LgMinTrans2/LgMaxTrans2,
        ' and stores the result in NbHeures2. LgMin from here on replaces the first range's value.
        LgMax = LgMaxTrans2
        UB = Fix(LgMin / 1500) * 1500
        If UB < LgMin Then
            LgMin = Fix(LgMin / 1500) * 1500 + 1500
            NbHeures2 = (LgMax - LgMin) / 1500 + 1
        End If

        If UB >= LgMin Then
            LgMin = Fix(LgMin / 1500) * 1500
            NbHeures2 = (LgMax - LgMin) / 1500 + 1
        End If

        UB = Fix(LgMax / 1500) * 1500
        If UB < LgMax Then
            LgMax = Fix(LgMax / 1500) * 1500
            NbHeures2 = (LgMax - LgMin) / 1500 + 1
        End If

        ' As in the first range, this widening does not change NbHeures2.
        If UB >= LgMax Then LgMax = Fix(LgMax / 1500) * 1500 + 1500

        ' Grids for the second range. They are filled exactly like the first, with different
        ' quadrant, horizon and clipping rules.
        ReDim LgHPbr2(NbHeures2, 48)
        ReDim LgHPhh2(NbHeures2, 48)

        For iHre = 1 To NbHeures2
            HeureDemandée = ((LgMin + 1500 * (iHre - 1)) / 1500) * 15
            HHcorr = LgCor * (180 / JP_Pi)

            For i = 1 To 48
                'Val heure
                If Len(EqTpHL(i).EqCorrection) = 6 Then
                    nHrs = Mid(EqTpHL(i).EqCorrection, 1, 2) : NMns = Mid(EqTpHL(i).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(i).EqCorrection) = 7 Then
                    nHrs = Mid(EqTpHL(i).EqCorrection, 1, 3) : NMns = Mid(EqTpHL(i).EqCorrection, 5, 2)
                End If
                Tx2 = nHrs : Tx3 = NMns
                '+++++++++++++ 2009 ...
                'New_heu_dem
                If Val(Tx2) >= 0 Then flagci = False
                If Val(Tx2) < 0 Then flagci = True
                If Tx2 = "-0" Then flagci = True
                HvHem = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
                If flagci = True Then HvHem = -HvHem : flagci = False

                If Math.Abs(Longitude) <= 10 * (JP_Pi / 180) Then
                    HoStr = HvHem + HHcorr
                    Horaire = HeureDemandée - HoStr
                End If

                If Math.Abs(Longitude) > 10 * (JP_Pi / 180) Then Horaire = HeureDemandée - HvHem

                'Val decli
                If Len(EqTpHL(i).EqDeclinaison) = 6 Then
                    NHRs2 = Mid(EqTpHL(i).EqDeclinaison, 1, 2) : nHrs = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
                End If

                If Len(EqTpHL(i).EqDeclinaison) = 7 Then
                    NHRs2 = Mid(EqTpHL(i).EqDeclinaison, 1, 3) : nHrs = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
                End If

                Tx1 = NHRs2 : Tx2 = nHrs

                If Val(Tx1) < 0 Then Decli = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then Decli = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then Decli = 0 - (Val(Tx1) + (Val(Tx2) / 60))
                Decli = Decli * cMaE

                CotAnHo = 1 / Math.Tan(Horaire * (JP_Pi / 180))
                If flagGreenwich = True Then
                    CotAnHo = 1 / Math.Tan(Horaire * (JP_Pi / 180) + EpsiGrw)
                End If

                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                AtaB = Math.Atan(TanAtab) * (180 / JP_Pi)
                AtaB = -AtaB

                ' The second range picks its origin only for hour angles above 180: 0 for a
                ' positive angle, 180 otherwise. At or below 180, Origine keeps whatever the
                ' previous computation left.
                If Horaire > 180 And AtaB > 0 Then Origine = 0
                If Horaire > 180 And AtaB <= 0 Then Origine = 180
                Gisement = Origine + AtaB

                Tx1 = Int(Math.Abs(Gisement))
                AtaB = -AtaB
                AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
                If AtaB < 0 Then AtaB = 90 + AtaB + 90
                If Horaire > 180 And AtaB > 0 Then AtaB = AtaB + 180

                '+++++++ limite de l'horizon de la map au cadran
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(AtaB * JP_Pi / 180))
                '++++++++++++++++++++++++++++
                Dim fi As Double = AtSst - (AtaB * JP_Pi / 180)

                Dim Y0 As Double = Sst * Math.Sin(fi)
                Dim X0 As Double = Sst * Math.Cos(fi)
                Dim R0 As Double = Math.Sqrt((Y0 ^ 2) + (Sd ^ 2))
                Dim a0 As Double = Math.Abs(Math.Atan(R0 / X0))
                ' The supplement of a0 is taken only when the bearing differs from RécupPosStyle
                ' by at least 90 and by less than 270. This leaves a bearing near 350 with a style
                ' near 10 unflipped.
                If Math.Abs(Gisement - RécupPosStyle) < 270 Then
                    If Math.Abs(RécupPosStyle - Gisement) >= 90 Then a0 = JP_Pi - a0
                End If

                Dim aI As Double = a0 + (Decli * (JP_Pi / 180))

                Dim RHeHP2 As Double = R0 * Math.Tan(aI) + X0
                Dim xHem2 As Double = RHeHP2 * Math.Sin(Gisement * (JP_Pi / 180))
                Dim yHem2 As Double = RHeHP2 * Math.Cos(Gisement * (JP_Pi / 180))

                ' The horizon rule here rejects bearings below 90 degrees rather than above 270,
                ' to match the origins chosen above.
                If RHeHP2 > LimRDec Then
                    LgHPbr2(iHre, i).X = 0 : LgHPbr2(iHre, i).Y = 0
                ElseIf RHeHP2 < 0 Then
                    LgHPbr2(iHre, i).X = 0 : LgHPbr2(iHre, i).Y = 0
                ElseIf RHeHP2 > LimiteHorizon And CInt(Tx1) >= 270 Then
                    LgHPbr2(iHre, i).X = 0 : LgHPbr2(iHre, i).Y = 0
                ElseIf RHeHP2 > LimiteHorizon And CSng(Gisement * (JP_Pi / 180)) < (JP_Pi / 2) Then
                    LgHPbr2(iHre, i).X = 0 : LgHPbr2(iHre, i).Y = 0
                Else
                    LgHPbr2(iHre, i).X = xHem2 : LgHPbr2(iHre, i).Y = yHem2
                    LgHPbr2(iHre, i).R = EqTpHL(i).R : LgHPbr2(iHre, i).V = EqTpHL(i).V : LgHPbr2(iHre, i).B = EqTpHL(i).B
                End If

                ' The same rectangle applies, but this range drops every point with negative X
                ' instead of the X>0 / Y>-St/2 test.
                If xHem2 <= sHho Then LgHPhh2(iHre, i).X = 0 : LgHPhh2(iHre, i).Y = 0
                If xHem2 >= sHhh Then LgHPhh2(iHre, i).X = 0 : LgHPhh2(iHre, i).Y = 0

                If xHem2 > sHho And xHem2 < sHhh Then
                    LgHPhh2(iHre, i).X = xHem2 : LgHPhh2(iHre, i).Y = yHem2 : LgHPhh2(iHre, i).R = EqTpHL(i).R : LgHPhh2(iHre, i).V = EqTpHL(i).V : LgHPhh2(iHre, i).B = EqTpHL(i).B
                    If yHem2 > ySd Then LgHPhh2(iHre, i).X = 0 : LgHPhh2(iHre, i).Y = 0
                    If yHem2 > sHhbmaxy Then LgHPhh2(iHre, i).X = 0 : LgHPhh2(iHre, i).Y = 0
                    If yHem2 < sHhbminy Then LgHPhh2(iHre, i).X = 0 : LgHPhh2(iHre, i).Y = 0
                    ' A negative X wipes a point that otherwise passed the Y checks.
                    If xHem2 < 0 Then LgHPhh2(iHre, i).X = 0 : LgHPhh2(iHre, i).Y = 0

                End If
            Next i
        Next iHre

        '++++++++++           ... partie EA HP 2eme forme d'horaires ...
        A2 = 1
        ' Second-range "EA" grids: 49 columns for entries 48..96, with A2 as the column.
        ReDim lgEAbr2(NbHeures2, 49)
        ReDim lgEAhh2(NbHeures2, 49)

        For iHre = 1 To NbHeures2
            HeureDemandée = ((LgMin + 1500 * (iHre - 1)) / 1500) * 15
            HHcorr = LgCor * (180 / JP_Pi)

            ' The per-entry steps match the first-range "EA" loop, apart from the second-range
            ' origin, supplement, horizon and clipping rules.
            For i = 48 To 96
                If Len(EqTpHL(i).EqCorrection) = 6 Then
                    nHrs = Mid(EqTpHL(i).EqCorrection, 1, 2) : NMns = Mid(EqTpHL(i).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(i).EqCorrection) = 7 Then
                    nHrs = Mid(EqTpHL(i).EqCorrection, 1, 3) : NMns = Mid(EqTpHL(i).EqCorrection, 5, 2)
                End If
                Tx2 = nHrs : Tx3 = NMns
                '+++++++++++++ 2009 ...
                'New_heu_dem
                If Val(Tx2) >= 0 Then flagci = False
                If Val(Tx2) < 0 Then flagci = True
                If Tx2 = "-0" Then flagci = True
                HvHem = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
                If flagci = True Then HvHem = -HvHem : flagci = False

                If Math.Abs(Longitude) <= 10 * (JP_Pi / 180) Then
                    HoStr = HvHem + HHcorr
                    Horaire = HeureDemandée - HoStr

                End If
                If Math.Abs(Longitude) > 10 * (JP_Pi / 180) Then Horaire = HeureDemandée - HvHem

                'Val decli
                If Len(EqTpHL(i).EqDeclinaison) = 6 Then
                    NHRs2 = Mid(EqTpHL(i).EqDeclinaison, 1, 2) : nHrs = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
                End If

                If Len(EqTpHL(i).EqDeclinaison) = 7 Then
                    NHRs2 = Mid(EqTpHL(i).EqDeclinaison, 1, 3) : nHrs = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
                End If
                Tx1 = NHRs2 : Tx2 = nHrs

                If Val(Tx1) < 0 Then Decli = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then Decli = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then Decli = 0 - (Val(Tx1) + (Val(Tx2) / 60))
                Decli = Decli * cMaE

                CotAnHo = 1 / Math.Tan(Horaire * (JP_Pi / 180))
                If flagGreenwich = True Then
                    CotAnHo = 1 / Math.Tan(Horaire * (JP_Pi / 180) + EpsiGrw)

                End If

                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                AtaB = Math.Atan(TanAtab) * (180 / JP_Pi)
                AtaB = -AtaB

                ' Same origin rule as the second-range "br" loop, so Gisement stays unchanged for
                ' Horaire of 180 or below.
                If Horaire > 180 And AtaB > 0 Then Origine = 0
                If Horaire > 180 And AtaB <= 0 Then Origine = 180
                Gisement = Origine + AtaB

                Tx1 = Int(Math.Abs(Gisement))
                AtaB = -AtaB
                AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
                If AtaB < 0 Then AtaB = 90 + AtaB + 90
                If Horaire > 180 And AtaB > 0 Then AtaB = AtaB + 180

                '+++++++ limite de l'horizon de la map au cadran
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(AtaB * JP_Pi / 180))
                '++++++++++++++++++++++++++++
                Dim fi As Double = AtSst - (AtaB * JP_Pi / 180)

                Dim Y0 As Double = Sst * Math.Sin(fi)
                Dim X0 As Double = Sst * Math.Cos(fi)
                Dim R0 As Double = Math.Sqrt((Y0 ^ 2) + (Sd ^ 2))
                Dim a0 As Double = Math.Abs(Math.Atan(R0 / X0))
                ' Same 90..270 window for the supplement as in the second-range "br" loop.
                If Math.Abs(Gisement - RécupPosStyle) < 270 Then
                    If Math.Abs(RécupPosStyle - Gisement) >= 90 Then a0 = JP_Pi - a0
                End If

                Dim aI As Double = a0 + (Decli * (JP_Pi / 180))

                Dim RHeHP2 As Double = R0 * Math.Tan(aI) + X0
                Dim xHem2 As Double = RHeHP2 * Math.Sin(Gisement * (JP_Pi / 180))
                Dim yHem2 As Double = RHeHP2 * Math.Cos(Gisement * (JP_Pi / 180))

                ' Acceptance chain for the second-range "EA" grid. The horizon rule rejects
                ' bearings below pi/2.
                If RHeHP2 > LimRDec Then
                    lgEAbr2(iHre, A2).X = 0 : lgEAbr2(iHre, A2).Y = 0
                ElseIf RHeHP2 < 0 Then
                    lgEAbr2(iHre, A2).X = 0 : lgEAbr2(iHre, A2).Y = 0
                ElseIf RHeHP2 > LimiteHorizon And CInt(Tx1) >= 270 Then
                    lgEAbr2(iHre, A2).X = 0 : lgEAbr2(iHre, A2).Y = 0
                ElseIf RHeHP2 > LimiteHorizon And CSng(Gisement * (JP_Pi / 180)) < (JP_Pi / 2) Then
                    lgEAbr2(iHre, A2).X = 0 : lgEAbr2(iHre, A2).Y = 0
                Else
                    lgEAbr2(iHre, A2).X = xHem2 : lgEAbr2(iHre, A2).Y = yHem2
                    lgEAbr2(iHre, A2).R = EqTpHL(i).R : lgEAbr2(iHre, A2).V = EqTpHL(i).V : lgEAbr2(iHre, A2).B = EqTpHL(i).B
                End If

                If xHem2 <= sHho Then lgEAhh2(iHre, A2).X = 0 : lgEAhh2(iHre, A2).Y = 0

                If xHem2 >= sHhh Then lgEAhh2(iHre, A2).X = 0 : lgEAhh2(iHre, A2).Y = 0

                ' Colour is copied only inside the X range. The Y and negative-X checks below can
                ' still zero the position while keeping that colour.
                If xHem2 > sHho And xHem2 < sHhh Then
                    lgEAhh2(iHre, A2).X = xHem2 : lgEAhh2(iHre, A2).Y = yHem2
                    lgEAhh2(iHre, A2).R = EqTpHL(i).R : lgEAhh2(iHre, A2).V = EqTpHL(i).V : lgEAhh2(iHre, A2).B = EqTpHL(i).B
                    If yHem2 > ySd Then lgEAhh2(iHre, A2).X = 0 : lgEAhh2(iHre, A2).Y = 0
                    If yHem2 > sHhbmaxy Then lgEAhh2(iHre, A2).X = 0 : lgEAhh2(iHre, A2).Y = 0
                    If yHem2 < sHhbminy Then lgEAhh2(iHre, A2).X = 0 : lgEAhh2(iHre, A2).Y = 0
                    If xHem2 < 0 Then lgEAhh2(iHre, A2).X = 0 : lgEAhh2(iHre, A2).Y = 0
                End If
                ' Column index for the next table entry. The reset after the inner loop starts
                ' each hour at column 1.
                A2 += 1
            Next i
            A2 = 1
        Next iHre

        ' One label slot per hour of the second range.
        upNHH2 = NbHeures2
        ReDim NHH2(upNHH2)
        ' Same fixed-day declination as the first range's labels. HvHem is again the value the
        ' loop above left from entry 96.
        Decli = JP_JAN_NOV * cMaE
        For iHre = 1 To NbHeures2

            HeureDemandée = ((LgMin + 1500 * (iHre - 1)) / 1500) * 15
            HHcorr = LgCor * (180 / JP_Pi)

            ' Hour angle for the label, built the same way as in the point loops but without the
            ' Greenwich offset.
            If Math.Abs(Longitude) <= 10 * (JP_Pi / 180) Then
                HoStr = HvHem + HHcorr
                Horaire = HeureDemandée - HoStr
            End If

            If Math.Abs(Longitude) > 10 * (JP_Pi / 180) Then Horaire = HeureDemandée - HvHem

            CotAnHo = 1 / Math.Tan(Horaire * (JP_Pi / 180))

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            AtaB = Math.Atan(TanAtab) * (180 / JP_Pi)
            AtaB = -AtaB

            ' Second-range origin rule, so labels follow the same quadrant choice as the
            ' second-range curves.
            If Horaire > 180 And AtaB > 0 Then Origine = 0
            If Horaire > 180 And AtaB <= 0 Then Origine = 180
            Gisement = Origine + AtaB

            Tx1 = Int(Math.Abs(AtaB))
            AtaB = -AtaB
            AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
            If AtaB < 0 Then AtaB = 90 + AtaB + 90
            If Horaire > 180 And AtaB > 0 Then AtaB = AtaB + 180

            '+++++++ limite de l'horizon de la map au cadran
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(AtaB * JP_Pi / 180))
            '++++++++++++++++++++++++++++
            Dim fi As Double = AtSst - (AtaB * JP_Pi / 180)

            Dim Y0 As Double = Sst * Math.Sin(fi)
            Dim X0 As Double = Sst * Math.Cos(fi)
            Dim R0 As Double = Math.Sqrt((Y0 ^ 2) + (Sd ^ 2))
            Dim a0 As Double = Math.Abs(Math.Atan(R0 / X0))
            ' Same supplement window as the second-range point loops, so labels line up with their
            ' curves.
            If Math.Abs(Gisement - RécupPosStyle) < 270 Then
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then a0 = JP_Pi - a0
            End If

            Dim aI As Double = a0 + (Decli * (JP_Pi / 180))
            Dim RHeHP2 As Double = R0 * Math.Tan(aI) + X0
            Dim xHem2 As Double = RHeHP2 * Math.Sin(Gisement * (JP_Pi / 180))
            Dim yHem2 As Double = RHeHP2 * Math.Cos(Gisement * (JP_Pi / 180))

            ' Out-of-range labels are placed at (0,0), and Heure stays unset.
            If xHem2 <= sHho Or xHem2 >= sHhh Then
                NHH2(iHre).x = 0
                NHH2(iHre).y = 0
            End If

            ' A kept label stores its hour number and position. The checks below clear all three
            ' for Y outside the rectangle or above ySd, or for negative X.
            If xHem2 > sHho And xHem2 < sHhh Then
                NHH2(iHre).Heure = HeureDemandée / 15 ' pour ajouter txt num heure H1
                NHH2(iHre).x = xHem2 : NHH2(iHre).y = yHem2
                If yHem2 > ySd Then NHH2(iHre).Heure = Nothing : NHH2(iHre).x = 0 : NHH2(iHre).y = 0
                If yHem2 > sHhbmaxy Then NHH2(iHre).Heure = Nothing : NHH2(iHre).x = 0 : NHH2(iHre).y = 0
                If yHem2 < sHhbminy Then NHH2(iHre).Heure = Nothing : NHH2(iHre).x = 0 : NHH2(iHre).y = 0
                If xHem2 < 0 Then NHH2(iHre).Heure = Nothing : NHH2(iHre).x = 0 : NHH2(iHre).y = 0
            End If
        Next iHre

    End Sub

#End Region

End Class
