' Builds the table HItaliq of straight hour-line segments for a southern-hemisphere layout, in
' three variants. Two variants keep only lines whose hour angle falls in one of two configured
' ranges, and differ in how they resolve the bearing's quadrant. The third has no ranges, uses the
' negated AtSst and removes duplicate lines. Each routine takes hour indices 0 to 24 and sweeps
' 189 declination steps for each one. Every step becomes a bearing (Gisement) and a distance (Dm),
' computed from shared fields such as Sst, Sd, AtSst, ySd, LimRDec and the latitude and
' CosDec/SinDec terms. The first passing step gives a line its start point, later passing steps
' move its end point, a cleanup pass blanks unusable rows, and TrimITALIQUES runs last only when
' FlagCalculTableOk is True.
Imports Microsoft.Win32
Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------------------
    '                       HEMISPHERE SUD, PLUSIEURS PLAGES ITALIQUES
    '----------------------------------------------------------------------------------------

    Private Sub HeuresItaliquesHEMISUDEST2plages()

        ' RécupLat goes straight into Math.Tan, so it must already be in radians.
        Dim Latit = RécupLat
        Dim DecRad_TanLati = Tan(Latit)
        Dim DecAng_AzimAna, DecAng_AzimDi As Double
        Dim AzVrai, BetaV As Double
        ' The sweep starts at -Epsilon scaled by Pi/200, the grad-to-radian factor. The final step
        ' is pinned to the same value with a positive sign.
        Dim Tabl_DeclRad As Double = -Epsilon * (Pi / 200)
        Dim AT, ST, CT, cBm, Dm, Yi As Double
        Dim IncrémDec As Integer, DecGrd, IncrémAngHoraire As Double
        Dim FlagPlageOuverte As Boolean
        Dim Heures As Integer, DeclOrig As Double
        ' Holds 360 minus RécupPosStyle without scaling. Every comparison with Gisement multiplies
        ' it by JP_DDR first.
        Dim PosiStyleRadian As Double = (360 - RécupPosStyle)
        Dim PremHeure1, DerHeure1, PremHeure2, DerHeure2 As Double

        Origine = 0
        IncrémAngHoraire = 15
        ' Each range bound is rounded up past the next quarter within its 15-unit block, then
        ' scaled by JP_DDR to match DeclOrig. For example, 37.6 gives block 30 and remainder 7.6;
        ' Int(7.6*4)+1 = 31, and 31*0.25 + 30 = 37.75. An exact 37.5 also becomes 37.75.
        PremHeure1 = (Int((Plage1PremHeure - (Int(Plage1PremHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage1PremHeure / 15) * 15 : PremHeure1 = PremHeure1 * JP_DDR
        DerHeure1 = (Int((Plage1DerHeure - (Int(Plage1DerHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage1DerHeure / 15) * 15 : DerHeure1 = DerHeure1 * JP_DDR
        PremHeure2 = (Int((Plage2PremHeure - (Int(Plage2PremHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage2PremHeure / 15) * 15 : PremHeure2 = PremHeure2 * JP_DDR
        DerHeure2 = (Int((Plage2DerHeure - (Int(Plage2DerHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage2DerHeure / 15) * 15 : DerHeure2 = DerHeure2 * JP_DDR

        ' ReDim without Preserve discards the previous table. The loops fill rows 0 to 24: column
        ' 0 holds the start point, label and midpoint, and column 1 holds the end point and label.
        ReDim HItaliq(25, 2)

        For Heures = 0 To 24
            ' Each hour starts closed, so its first step that passes all checks becomes the start
            ' point.
            FlagPlageOuverte = False
            For IncrémDec = 0 To 188

                ' DecGrd climbs by a quarter of JP_DDR per step from Tabl_DeclRad.
                DecGrd = Tabl_DeclRad + (90 / 360) * JP_DDR * IncrémDec
                If IncrémDec = 188 Then DecGrd = Epsilon * (Pi / 200)
                ' Math.Acos returns NaN when this product leaves [-1, 1]. Every later comparison
                ' is then false, so that step records nothing and exits nothing.
                CosAnho = DecRad_TanLati * Tan(DecGrd)
                DecAng_AzimAna = Acos(CosAnho) * (180 / Pi)
                DecAng_AzimDi = 360 - (Acos(CosAnho) * (180 / Pi))
                ' The hour angle is shifted back 15 units per hour index. For example, with
                ' DecAng_AzimDi = 260 and Heures = 3, DeclOrig = (260 - 45) * JP_DDR.
                DeclOrig = (DecAng_AzimDi * JP_DDR) - (IncrémAngHoraire * Heures * JP_DDR)
                CotAnHo = 1 / Tan(DeclOrig)
                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
                ' Atan only returns values in (-Pi/2, Pi/2), so the following tests pick the
                ' quadrant through Origine.
                Atab = Atan(TanAtab)
                ' Examples: Atab = -0.3 with DeclOrig below Pi gives Gisement = Pi - 0.3 ≈ 2.84.
                ' With DeclOrig above Pi it gives 2Pi - 0.3 ≈ 5.98. A positive Atab with DeclOrig
                ' above Pi gives Pi + Atab.
                If Atab >= 0 Then Origine = 0
                If Atab < 0 Then Origine = Pi
                If (DeclOrig > Pi And Atab > 0) Then Origine = Pi
                If (DeclOrig > Pi And Atab < 0) Then Origine = 2 * Pi
                Gisement = Origine + Atab
                ' Atab is folded into the same half-turn as Gisement before LimiteHorizon divides
                ' by its cosine. LimiteHorizon is written to the shared field and not read in this
                ' routine.
                If (DeclOrig < Pi And Atab < 0) Then Atab = Atab + Pi
                If (DeclOrig > Pi And Atab > 0) Then Atab = Atab + Pi
                LimiteHorizon = Abs(DeltaHorizon / (Cos(Atab)))

                ' BetaV is the angle between AtSst and the line direction. AT and ST split Sst
                ' into a component across and a component along that direction, and CT combines AT
                ' with Sd by Pythagoras.
                BetaV = AtSst - Atab
                AT = Sst * Sin(BetaV)
                ST = Sst * Cos(BetaV)
                CT = Sqrt((Abs(AT)) ^ 2 + Sd ^ 2)
                cBm = Abs(Atan(CT / ST))
                ' cBm is replaced by its supplement when the bearing lies at least a quarter turn
                ' from the scaled style position but less than three quarters of a turn away.
                If Abs(Gisement - (PosiStyleRadian * JP_DDR)) < Pi * 1.5 Then
                    If Abs((PosiStyleRadian * JP_DDR) - Gisement) >= Pi / 2 Then cBm = Pi - cBm
                End If
                AzVrai = cBm - DecGrd
                ' Distance along the bearing. For example, CT = 2, cBm = 0.9 and DecGrd = 0.1 give
                ' 2*tan(0.8) ≈ 2.06, plus ST.
                Dm = CT * Tan(AzVrai) + ST
                ' Points are placed at (-Dm·sin Gisement, Dm·cos Gisement), so Yi is the y
                ' coordinate tested against ySd with a 1E-06 tolerance.
                Yi = Dm * Cos(Gisement)

                If FlagPlageOuverte = False Then 'permet de déterminer le 1er point de l'italique

                    If Yi < ySd + 1E-06 Then
                        HItaliq(Heures, 0).NH = CStr(24 - Heures)
                        HItaliq(Heures, 0).x1 = -(Dm * Sin(Gisement))
                        HItaliq(Heures, 0).y1 = Dm * Cos(Gisement)
                        FlagPlageOuverte = True
                    End If

                    ' These checks run after the point is recorded and undo it when DeclOrig lies
                    ' below the first range, between the two ranges or above the second. Only
                    ' steps inside [PremHeure1, DerHeure1] or [PremHeure2, DerHeure2] can open a
                    ' line.
                    If DeclOrig < PremHeure1 Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : FlagPlageOuverte = False
                    If DeclOrig > DerHeure1 And DeclOrig < PremHeure2 Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : FlagPlageOuverte = False
                    If DeclOrig > DerHeure2 Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : FlagPlageOuverte = False

                    ' A start farther than LimRDec, or one where Dm + ST is negative, is also
                    ' discarded, and the hour stays closed.
                    If Dm > LimRDec Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : FlagPlageOuverte = False
                    If Dm + ST < 0 Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : FlagPlageOuverte = False
                End If

                ' This is not an ElseIf. On the step that opens the line, this block also runs and
                ' writes an end point equal to the start, which the coincidence test in the
                ' cleanup later removes if nothing moves it.
                If FlagPlageOuverte = True Then  'Permet de determiner le 2ème point des lignes horaires

                    ' These exits end the sweep for this hour only. The end point keeps the last
                    ' step that passed.
                    If Dm > LimRDec Then Exit For
                    If Dm < 0 Then Exit For

                    If Yi < ySd + 1.0E-06 Then
                        HItaliq(Heures, 1).NH = CStr(24 - Heures)
                        HItaliq(Heures, 1).x2 = (-(Dm * Sin(Gisement)))
                        HItaliq(Heures, 1).y2 = Dm * Cos(Gisement)
                        ' The midpoint is recomputed with every new end point, so it always
                        ' matches the final segment.
                        HItaliq(Heures, 0).Nx = HItaliq(Heures, 0).x1 + ((HItaliq(Heures, 1).x2 - HItaliq(Heures, 0).x1) / 2)
                        HItaliq(Heures, 0).Ny = HItaliq(Heures, 0).y1 + ((HItaliq(Heures, 1).y2 - HItaliq(Heures, 0).y1) / 2)
                    End If
                End If
            Next IncrémDec
        Next Heures

        'Permet d'ajouter '0' aux coordonnées si la 1ere ou la 2ème extremité de l'italique est TERRE
        For Heures = 0 To 24
            ' y1 is written only when the same expression passed this bound. So this test can fire
            ' only on an unfilled row (y1 = 0) when ySd + 1E-06 is negative, and it then blanks
            ' the row.
            If HItaliq(Heures, 0).y1 > ySd + 1.0E-06 Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : HItaliq(Heures, 1).NH = Nothing : HItaliq(Heures, 1).x2 = 0 : HItaliq(Heures, 1).y2 = 0
            ' A line whose start and end coincide is a single point and is blanked. Already blank
            ' rows also match and stay blank.
            If HItaliq(Heures, 0).x1 = HItaliq(Heures, 1).x2 And HItaliq(Heures, 0).y1 = HItaliq(Heures, 1).y2 Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : HItaliq(Heures, 1).NH = Nothing : HItaliq(Heures, 1).x2 = 0 : HItaliq(Heures, 1).y2 = 0
        Next Heures
        ' The trim step depends on the FlagCalculTableOk state set elsewhere.
        If FlagCalculTableOk = True Then TrimITALIQUES()

    End Sub

    '----------------------------------------------------------------------------------------
    '                       HEMISPHERE SUD/HEUR OUEST, PLUSIEURS PLAGES ITALIQUES
    '----------------------------------------------------------------------------------------

    Private Sub HeuresItaliquesHEMISUDOUEST2plages()

        ' Same sweep and table as the previous routine. Only the quadrant handling, the style flip
        ' and the distance checks differ.
        Dim Latit = RécupLat
        Dim DecRad_TanLati = Tan(Latit)
        Dim DecAng_AzimAna, DecAng_AzimDi As Double
        Dim AzVrai, BetaV As Double
        Dim Tabl_DeclRad As Double = -Epsilon * (Pi / 200)
        Dim AT, ST, CT, cBm, Dm, Yi As Double
        Dim IncrémDec As Integer, DecGrd, IncrémAngHoraire As Double
        Dim FlagPlageOuverte As Boolean
        Dim Heures As Integer, DeclOrig As Double
        Dim PosiStyleRadian As Double = (360 - RécupPosStyle)
        Dim PremHeure1, DerHeure1, PremHeure2, DerHeure2 As Double

        Origine = 0
        IncrémAngHoraire = 15
        PremHeure1 = (Int((Plage1PremHeure - (Int(Plage1PremHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage1PremHeure / 15) * 15 : PremHeure1 = PremHeure1 * JP_DDR
        DerHeure1 = (Int((Plage1DerHeure - (Int(Plage1DerHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage1DerHeure / 15) * 15 : DerHeure1 = DerHeure1 * JP_DDR
        PremHeure2 = (Int((Plage2PremHeure - (Int(Plage2PremHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage2PremHeure / 15) * 15 : PremHeure2 = PremHeure2 * JP_DDR
        DerHeure2 = (Int((Plage2DerHeure - (Int(Plage2DerHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage2DerHeure / 15) * 15 : DerHeure2 = DerHeure2 * JP_DDR

        ReDim HItaliq(25, 2)

        For Heures = 0 To 24
            FlagPlageOuverte = False
            For IncrémDec = 0 To 188

                DecGrd = Tabl_DeclRad + (90 / 360) * JP_DDR * IncrémDec
                If IncrémDec = 188 Then DecGrd = Epsilon * (Pi / 200)
                CosAnho = DecRad_TanLati * Tan(DecGrd)
                DecAng_AzimAna = Acos(CosAnho) * (180 / Pi)
                DecAng_AzimDi = 360 - (Acos(CosAnho) * (180 / Pi))
                DeclOrig = (DecAng_AzimDi * JP_DDR) - (IncrémAngHoraire * Heures * JP_DDR)
                CotAnHo = 1 / Tan(DeclOrig)
                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
                Atab = Atan(TanAtab)

                ' Below Pi, a positive Atab gets Origine 0 and a negative one Pi. With Atab
                ' exactly 0 nothing is assigned, so Origine keeps its value from the previous
                ' step.
                If DeclOrig < Pi Then
                    If Atab > 0 Then Origine = 0
                    If Atab < 0 Then Origine = Pi
                    If (DeclOrig > Pi And Atab > 0) Then Origine = Pi
                    Gisement = Origine + Atab
                    If Atab < 0 Then Atab = Atab + Pi
                    If (DeclOrig > Pi And Atab > 0 And Atab < (Pi / 2)) Then Atab = Atab + Pi
                    LimiteHorizon = Abs(DeltaHorizon / (Cos(Atab)))
                End If

                ' From Pi upward, a negative Atab gets Origine 2Pi and a non-negative one Pi. For
                ' example, Atab = 0.4 gives Gisement ≈ 3.54, and Atab becomes 0.4 - Pi ≈ -2.74
                ' before LimiteHorizon.
                If DeclOrig >= Pi Then
                    ' A DeclOrig of exactly Pi takes its own path: Atab is nudged by 0.0003,
                    ' Origine is set to Pi, and the later DeclOrig = Pi adjustments in this branch
                    ' apply to it.
                    If DeclOrig = Pi Then Atab = Atab + 0.0003 : Origine = Pi
                    If (DeclOrig < Pi And Atab < 0) Then Origine = Pi
                    If (DeclOrig > Pi And Atab < 0) Then Origine = 2 * Pi
                    If Atab >= 0 Then Origine = Pi
                    Gisement = Origine + Atab
                    If Atab > 0 Then Atab = -(Pi - Atab)
                    If (DeclOrig <= Pi And Atab < 0) Then Atab = Atab + Pi
                    If DeclOrig = Pi Then Atab = Atab + Pi
                    LimiteHorizon = Abs(DeltaHorizon / (Cos(Atab)))
                End If

                BetaV = AtSst - Atab
                AT = Sst * Sin(BetaV)
                ST = Sst * Cos(BetaV)
                CT = Sqrt((Abs(AT)) ^ 2 + Sd ^ 2)
                cBm = Abs(Atan(CT / ST))
                ' Below Pi the flip uses both angular bounds, above Pi only the quarter-turn
                ' bound, and exactly Pi gets no flip.
                If DeclOrig < Pi Then
                    If Abs(Gisement - (PosiStyleRadian * JP_DDR)) < Pi * 1.5 Then
                        If Abs((PosiStyleRadian * JP_DDR) - Gisement) >= Pi / 2 Then cBm = Pi - cBm
                    End If
                End If
                If DeclOrig > Pi Then
                    If Abs((PosiStyleRadian * JP_DDR) - Gisement) >= Pi / 2 Then cBm = Pi - cBm
                End If
                AzVrai = cBm - DecGrd
                Dm = CT * Tan(AzVrai) + ST
                Yi = Dm * Cos(Gisement)

                If FlagPlageOuverte = False Then 'permet de déterminer le 1er point de l'italique

                    If Yi < ySd + 1E-06 Then
                        HItaliq(Heures, 0).NH = CStr(24 - Heures)
                        HItaliq(Heures, 0).x1 = -(Dm * Sin(Gisement))
                        HItaliq(Heures, 0).y1 = Dm * Cos(Gisement)
                        FlagPlageOuverte = True
                    End If

                    If DeclOrig < PremHeure1 Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : FlagPlageOuverte = False
                    If DeclOrig > DerHeure1 And DeclOrig < PremHeure2 Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : FlagPlageOuverte = False
                    If DeclOrig > DerHeure2 Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : FlagPlageOuverte = False

                    If Dm < 0 Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : FlagPlageOuverte = False 'empeche d'avoir de l'italique au second semestre
                    If Dm > LimRDec Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : FlagPlageOuverte = False
                    If Dm + ST < 0 Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : FlagPlageOuverte = False
                End If

                If FlagPlageOuverte = True Then 'Permet de determiner le 2ème point des lignes horaires

                    ' Once a line is open, only the LimRDec bound ends this sweep; negative Dm
                    ' causes no exit here.
                    If Dm > LimRDec Then Exit For
                    If Yi < ySd + 1.0E-06 Then
                        HItaliq(Heures, 1).NH = CStr(24 - Heures)
                        HItaliq(Heures, 1).x2 = (-(Dm * Sin(Gisement)))
                        HItaliq(Heures, 1).y2 = Dm * Cos(Gisement)
                        HItaliq(Heures, 0).Nx = HItaliq(Heures, 0).x1 + ((HItaliq(Heures, 1).x2 - HItaliq(Heures, 0).x1) / 2)
                        HItaliq(Heures, 0).Ny = HItaliq(Heures, 0).y1 + ((HItaliq(Heures, 1).y2 - HItaliq(Heures, 0).y1) / 2)
                    End If
                End If

            Next IncrémDec
        Next Heures

        'Permet d'ajouter '0' aux coordonnées si la 1ere ou la 2ème extremité de l'italique est TERRE
        For Heures = 0 To 24
            If HItaliq(Heures, 0).y1 > ySd + 1.0E-06 Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : HItaliq(Heures, 1).NH = Nothing : HItaliq(Heures, 1).x2 = 0 : HItaliq(Heures, 1).y2 = 0
            If HItaliq(Heures, 0).x1 = HItaliq(Heures, 1).x2 And HItaliq(Heures, 0).y1 = HItaliq(Heures, 1).y2 Then HItaliq(Heures, 0).NH = Nothing : HItaliq(Heures, 0).x1 = 0 : HItaliq(Heures, 0).y1 = 0 : HItaliq(Heures, 1).NH = Nothing : HItaliq(Heures, 1).x2 = 0 : HItaliq(Heures, 1).y2 = 0
        Next Heures
        If FlagCalculTableOk = True Then TrimITALIQUES()


    End Sub

    '----------------------------------------------------------------------------------------
    '                       AUSTRAL
    '----------------------------------------------------------------------------------------

    Private Sub HeuresItaliquesAUSTRAL()

        Dim Latit = RécupLat
        Dim DecRad_TanLati = Tan(Latit)
        Dim DecAng_AzimAna, DecAng_AzimDi As Double
        Dim AzVrai As Double
        Dim Tabl_DeclRad As Double = -Epsilon * (Pi / 200)
        Dim BetaV, AT, ST, CT, cBm, Dm, Yi As Double
        Dim IncrémDec As Integer, DecGrd, IncrémAngHoraire As Double
        Dim FlagPlageOuverte As Boolean
        Dim Heure As Integer, DeclOrig As Double
        ' The style azimuth is negated, and BetaV uses it in place of AtSst.
        Dim AzStyle As Double = -AtSst
        Dim PosiStyleRadian As Double = (360 - RécupPosStyle)
        Dim CalculNbHeures As Integer

        Origine = 0
        IncrémAngHoraire = 15

        ReDim HItaliq(25, 2)
        For Heure = 0 To 24
            FlagPlageOuverte = False
            For IncrémDec = 0 To 188
                DecGrd = Tabl_DeclRad + (90 / 360) * JP_DDR * IncrémDec
                If IncrémDec = 188 Then DecGrd = Epsilon * (Pi / 200)
                CosAnho = DecRad_TanLati * Tan(DecGrd)
                DecAng_AzimAna = Acos(CosAnho) * (180 / Pi)
                DecAng_AzimDi = 360 - (Acos(CosAnho) * (180 / Pi))
                ' The whole-hour count between the two Acos-derived angles. For example, 100°
                ' gives (260 - 100)/15 ≈ 10.67, and Fix makes it 10. After the loops it holds the
                ' value from the last step run for hour 24.
                CalculNbHeures = CInt(Fix(((DecAng_AzimDi - DecAng_AzimAna) / IncrémAngHoraire)))
                DeclOrig = (DecAng_AzimDi * JP_DDR) - (IncrémAngHoraire * Heure * JP_DDR)
                CotAnHo = 1 / Tan(DeclOrig)
                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
                Atab = Atan(TanAtab)
                If Atab >= 0 Then Origine = 0
                If Atab < 0 Then Origine = Pi
                If (DeclOrig > Pi And Atab > 0) Then Origine = Pi
                If (DeclOrig > Pi And Atab < 0) Then Origine = 2 * Pi
                Gisement = Origine + Atab
                If (DeclOrig < Pi And Atab < 0) Then Atab = Atab + Pi
                If (DeclOrig > Pi And Atab > 0) Then Atab = Atab + Pi
                LimiteHorizon = Abs(DeltaHorizon / (Cos(Atab)))

                BetaV = AzStyle - Atab
                AT = Sst * Sin(BetaV)
                ST = Sst * Cos(BetaV)
                CT = Sqrt((Abs(AT)) ^ 2 + Sd ^ 2)
                cBm = Abs(Atan(CT / ST))
                If Abs(Gisement - (PosiStyleRadian * JP_DDR)) < Pi * 1.5 Then
                    If Abs((PosiStyleRadian * JP_DDR) - Gisement) >= Pi / 2 Then cBm = Pi - cBm
                End If
                AzVrai = cBm - DecGrd
                Dm = CT * Tan(AzVrai) + ST
                Yi = Dm * Cos(Gisement)

                If FlagPlageOuverte = False Then 'permet de déterminer le 1er point de l'italique

                    If Yi < ySd + 1E-06 Then
                        HItaliq(Heure, 0).NH = CStr(24 - Heure)
                        HItaliq(Heure, 0).x1 = -(Dm * Sin(Gisement))
                        HItaliq(Heure, 0).y1 = Dm * Cos(Gisement)
                        FlagPlageOuverte = True
                    End If

                    ' There are no hour ranges here; only the distance bounds can cancel a start
                    ' point.
                    If Dm > LimRDec Then HItaliq(Heure, 0).NH = Nothing : HItaliq(Heure, 0).x1 = 0 : HItaliq(Heure, 0).y1 = 0 : FlagPlageOuverte = False
                    If Dm + ST < 0 Then HItaliq(Heure, 0).NH = Nothing : HItaliq(Heure, 0).x1 = 0 : HItaliq(Heure, 0).y1 = 0 : FlagPlageOuverte = False
                End If

                If FlagPlageOuverte Then 'Permet de determiner le 2ème point des lignes horaires

                    If Dm > LimRDec Then Exit For
                    If Dm < 0 Then Exit For

                    If Yi < ySd + 1.0E-06 Then
                        HItaliq(Heure, 1).NH = CStr(24 - Heure)
                        HItaliq(Heure, 1).x2 = (-(Dm * Sin(Gisement)))
                        HItaliq(Heure, 1).y2 = Dm * Cos(Gisement)
                        HItaliq(Heure, 0).Nx = HItaliq(Heure, 0).x1 + ((HItaliq(Heure, 1).x2 - HItaliq(Heure, 0).x1) / 2)
                        HItaliq(Heure, 0).Ny = HItaliq(Heure, 0).y1 + ((HItaliq(Heure, 1).y2 - HItaliq(Heure, 0).y1) / 2)
                    End If
                End If

            Next IncrémDec

        Next Heure

        'Permet d'ajouter '0' aux coordonnées si la 1ere ou la 2ème extremité de l'italique est TERRE
        For Heure = 0 To 24
            If HItaliq(Heure, 0).y1 > ySd + 1.0E-06 Then HItaliq(Heure, 0).NH = Nothing : HItaliq(Heure, 0).x1 = 0 : HItaliq(Heure, 0).y1 = 0 : HItaliq(Heure, 1).NH = Nothing : HItaliq(Heure, 1).x2 = 0 : HItaliq(Heure, 1).y2 = 0
            If HItaliq(Heure, 0).x1 = HItaliq(Heure, 1).x2 And HItaliq(Heure, 0).y1 = HItaliq(Heure, 1).y2 Then HItaliq(Heure, 0).NH = Nothing : HItaliq(Heure, 0).x1 = 0 : HItaliq(Heure, 0).y1 = 0 : HItaliq(Heure, 1).NH = Nothing : HItaliq(Heure, 1).x2 = 0 : HItaliq(Heure, 1).y2 = 0
        Next Heure

        'Elimine les courbes "fantomes" qui se supperposent à partir de l'equinoxe de printemps.
        For Heure = 0 To CalculNbHeures
            ' IncrémDec is reused as a row index. Any row after CalculNbHeures whose start x
            ' equals that of an earlier row is blanked, keeping the earlier copy.
            For IncrémDec = CalculNbHeures + 1 To 24
                If HItaliq(Heure, 0).x1 = HItaliq(IncrémDec, 0).x1 Then
                    HItaliq(IncrémDec, 0).NH = Nothing : HItaliq(IncrémDec, 0).x1 = 0 : HItaliq(IncrémDec, 0).y1 = 0 : HItaliq(IncrémDec, 1).NH = Nothing : HItaliq(IncrémDec, 1).x2 = 0 : HItaliq(IncrémDec, 1).y2 = 0
                End If
            Next IncrémDec
        Next Heure
        ' The trim runs only after the duplicate removal, and only when FlagCalculTableOk is True.
        If FlagCalculTableOk = True Then TrimITALIQUES()

    End Sub
End Class
