' Computes dial coordinates of hour points for every 1500-unit step between the rounded LgMinTrans
' and LgMaxTrans limits. For each step it processes the EqTpHL entries, which hold a time
' correction and a solar declination as text. Entries 1 to 48 go into LgHPbr and LgHPhh, and
' entries 48 to 96 go into lgEAbr and lgEAhh. One extra curve at the fixed declination JP_JAN_NOV
' fills NHH. Each point goes through the same chain: hour angle H, then bearing Gisement, then
' radius Rayon, then X/Y. A point rejected by the radius, horizon or frame tests is stored as
' (0,0). Everything is read from and written to module-level state, so EqTpHL must be filled by
' the two table routines before the loops run.
Imports System.Drawing.Drawing2D
Imports RenbeFen.Module1
Imports RenbeFen.Module2
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One step of 1500 in LgMinT/LgMaxT corresponds to 15 of HeureDemandée, so consecutive curves
    ''' are one hour apart.
    ''' </summary>
    Private Sub HeuresLégalesHémiSUDfaceSUDESThh()
        'courbes des heures temporaires, calendaires, et de l'Est et l'Ouest

        Dim It, i As Integer
        Dim LgMaxT, LgMinT As Long
        Dim H, DeclSolaire As Double
        Dim Txt1 As String = "", Txt2 As String = "", Txt3 As String = ""
        Dim So, Signdeg, SommeComposant, Rayon As Double
        Dim Ep As Boolean
        Dim fdecX1, fdecX2, fdecY1, fdecY2 As Single
        Dim Xxx, Yyy, Xm, Ss, SsW, TgSs, TgDd, Diametre5, HeureT, LgCorDeg As Double

        ' The frame limits come from DssTabH. X lies between entry 1 and entry 4, and Y lies
        ' between entry 1's y1 and entry 2's y2. They filter only the half-hour tables and NHH,
        ' not LgHPbr/lgEAbr.
        fdecX1 = DssTabH(1).x1
        fdecX2 = DssTabH(4).x1
        fdecY1 = DssTabH(1).y1
        fdecY2 = DssTabH(4 - 2).y2

        ' These two calls must run first because every inner loop below reads EqTpHL(1..96).
        TableauHeuresLégales()
        MiseAJourTableauHeuresLégales()

        'l'heure demandée sera du type -5: puis pas de 29 min 59 s
        LgMinT = LgMinTrans 'valeur initiale en degrés
        LgMaxT = LgMaxTrans 'valeur initiale en degrés
        ' A LgMinT that is not a multiple of 1500 moves to the next multiple of 1500 above its
        ' truncated quotient. For example, 4200 gives Truncate(2.8) = 2, so 3000 + 1500 = 4500.
        ' An exact multiple is kept as it is.
        Xm = Math.Truncate(LgMinT / 1500) * 1500
        If Xm < LgMinT Then
            LgMinT = CLng(Math.Truncate(LgMinT / 1500) * 1500) + 1500
            NbHeures = (LgMaxT - LgMinT) / 1500 + 1
        End If
        ' When the block above has raised LgMinT, Xm is now below it, so this block is skipped and
        ' only one of the two branches ever runs.
        If Xm >= LgMinT Then
            LgMinT = CLng(Math.Truncate(LgMinT / 1500) * 1500)
            NbHeures = (LgMaxT - LgMinT) / 1500 + 1
        End If
        Ss = Math.Truncate(LgMaxT / 1500) * 1500
        ' Worked example: LgMaxT 8000 becomes 7500, and with LgMinT 4500 NbHeures = 3000/1500 + 1
        ' = 3. LgMaxT now equals Ss, so the next test also passes.
        If Ss < LgMaxT Then
            LgMaxT = CLng(Math.Truncate(LgMaxT / 1500) * 1500)
            NbHeures = (LgMaxT - LgMinT) / 1500 + 1
        End If
        ' An exact multiple such as 9000 also lands here and is raised to 10500 without
        ' recomputing NbHeures. In every case NbHeures counts steps up to the truncated multiple,
        ' while LgMaxT ends one step above it.
        If Ss >= LgMaxT Then
            LgMaxT = CLng(Math.Truncate(LgMaxT / 1500) * 1500) + 1500
        End If

        ' ReDim without Preserve clears earlier results. Index 0 in both dimensions is never
        ' written, because the loops start at 1.
        ReDim LgHPbr(NbHeures, 48)     ' réseaux des points d'heures temporaires 
        ReDim LgHPhh(NbHeures, 48)     ' réseaux des points d'heures calendaires demi-heures
        For It = 1 To NbHeures
            ' Example: LgMinT 4500 and It = 2 give (6000/1500)*15 = 60.
            HeureDemandée = ((LgMinT + 1500 * (It - 1)) / 1500) * 15 ' heure décimale exacte
            LgCorDeg = LgCor * JP_RDD
            For i = 1 To 48
                ' A 6-character value is split into two characters, one skipped character, then
                ' two characters. A 7-character value gives three characters first, which leaves
                ' room for a sign. A value of any other length leaves Txt2/Txt3 as they were from
                ' the previous entry.
                If Len(EqTpHL(i).EqCorrection) = 6 Then Txt2 = Mid(EqTpHL(i).EqCorrection, 1, 2) : Txt3 = Mid(EqTpHL(i).EqCorrection, 4, 2)
                If Len(EqTpHL(i).EqCorrection) = 7 Then Txt2 = Mid(EqTpHL(i).EqCorrection, 1, 3) : Txt3 = Mid(EqTpHL(i).EqCorrection, 5, 2)
                Tx2 = Txt2
                Tx3 = Txt3
                ' Val("-0") is 0, so the separate "-0" test is what keeps the sign of a negative
                ' value whose first field is zero.
                If Val(Tx2) >= 0 Then Ep = False
                If Val(Tx2) < 0 Then Ep = True
                If Tx2 = "-0" Then Ep = True
                ' Minutes times 15/60 plus seconds times 15/3600. For example, 14 and 30 give 3.5
                ' + 0.125 = 3.625. The sign is then applied to the whole sum.
                SommeComposant = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
                If Ep Then SommeComposant = -SommeComposant : Ep = False
                ' LgCorDeg is subtracted only when |Longitude| is at most 0.1745 (the 10° noted in
                ' the code). Otherwise only the EqTpHL correction shifts H.
                If Math.Abs(Longitude) <= 0.17453292519943278 Then '10°
                    HeureT = SommeComposant + LgCorDeg
                    H = HeureDemandée - HeureT
                End If
                If Math.Abs(Longitude) > 0.17453292519943278 Then
                    H = HeureDemandée - SommeComposant 'heure demandée en heure décimale d'angle (unité=heure et non degré) en fonction de la longitude
                End If
                ' The declination field uses the same 6/7-character split, here as degrees and
                ' minutes.
                If Len(EqTpHL(i).EqDeclinaison) = 6 Then Txt1 = Mid(EqTpHL(i).EqDeclinaison, 1, 2) : Txt2 = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
                If Len(EqTpHL(i).EqDeclinaison) = 7 Then Txt1 = Mid(EqTpHL(i).EqDeclinaison, 1, 3) : Txt2 = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
                Tx1 = Txt1
                Tx2 = Txt2
                ' The sign of the degrees also applies to the minutes. For "-0" and "30", Val
                ' gives 0, so the next line yields +0.5 and the "-0" line turns it into -0.5.
                If Val(Tx1) < 0 Then DeclSolaire = Val(Tx1) - Val(Tx2) / 60
                If Val(Tx1) >= 0 Then DeclSolaire = Val(Tx1) + Val(Tx2) / 60
                If Tx1 = "-0" Then DeclSolaire = -(Val(Tx1) + Val(Tx2) / 60)
                DeclSolaire = DeclSolaire * cMaE
                'Gisement en dd pour longitude bidon de 0°
                CotAnHo = 1 / Math.Tan(H * JP_DDR)
                If flagGreenwich Then CotAnHo = 1 / Math.Tan(H * JP_DDR + EpsiGrw)
                ' CosLat, CosDec, SinDec and SinLat are read as-is and are the same for every
                ' point. Only H changes the bearing here.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Math.Atan(TanAtab) * JP_RDD
                ' The quadrant is chosen from the sign of Atab and whether H passes 180. For
                ' example, H = 30 and Atab = -20 give Origine 360 and Gisement 340, while H = 200
                ' and Atab = 10 give Gisement 10.
                If H < 180 And Atab < 0 Then Origine = 360
                If H <= 180 And Atab >= 0 Then Origine = 180
                If H > 180 And Atab < 0 Then Origine = 180
                If H > 180 And Atab >= 0 Then Origine = 0
                Gisement = Origine + Atab

                ' Tx1 is reused to hold the whole degrees of |Gisement| for the ≥ 270 horizon test
                ' below.
                Tx1 = Int(Math.Abs(Gisement))
                Atab = -Atab
                ' AtSst depends only on Déclinaison and Latitude, so it is identical at every
                ' iteration.
                AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
                ' After the sign flip, a negative Atab is folded into 90..180. For example, -30
                ' becomes 150. It is then moved by 180 past H = 180, which gives the angle whose
                ' cosine scales DeltaHorizon.
                If Atab < 0 Then Atab = 90 + Atab + 90
                If H > 180 And Atab > 0 Then Atab = Atab + 180
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

                Diametre5 = AtSst - Atab * JP_DDR
                TgDd = Sst * Math.Sin(Diametre5)
                TgSs = Sst * Math.Cos(Diametre5)
                ' SsW combines the TgDd component with Sd as a hypotenuse. TgSs is the remaining
                ' component and enters Rayon directly.
                SsW = Math.Sqrt(TgDd ^ 2 + Sd ^ 2)
                So = Math.Abs(Math.Atan(SsW / TgSs))
                ' When Gisement lies 90° or more from RécupPosStyle, So is replaced by its
                ' supplement before the declination is added.
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then So = JP_Pi - So 'azimut_signé()
                Signdeg = So + DeclSolaire * JP_DDR 'azimut_style
                Rayon = SsW * Math.Tan(Signdeg) + TgSs
                Xxx = Rayon * Math.Sin(Gisement * JP_DDR)
                Yyy = Rayon * Math.Cos(Gisement * JP_DDR)
                ' The tests are checked in order, and the first match zeroes the point. The
                ' horizon limit applies only when the bearing is at or past 270, judged either by
                ' whole degrees or by the radian value against jp_270.
                If Rayon > LimRDec Then
                    LgHPbr(It, i).x = 0 : LgHPbr(It, i).y = 0
                ElseIf Rayon < 0 Then
                    LgHPbr(It, i).x = 0 : LgHPbr(It, i).y = 0
                ElseIf Rayon > LimiteHorizon And CInt(Tx1) >= 270 Then
                    LgHPbr(It, i).x = 0 : LgHPbr(It, i).y = 0
                ElseIf Rayon > LimiteHorizon And CSng(Gisement * JP_DDR) > jp_270 Then
                    LgHPbr(It, i).x = 0 : LgHPbr(It, i).y = 0
                Else
                    ' Only accepted points get the R, V, B colour of their EqTpHL entry. Rejected
                    ' points keep the defaults left by ReDim.
                    LgHPbr(It, i).x = Xxx
                    LgHPbr(It, i).y = Yyy
                    LgHPbr(It, i).R = EqTpHL(i).R
                    LgHPbr(It, i).V = EqTpHL(i).V
                    LgHPbr(It, i).B = EqTpHL(i).B
                End If
                'heures calendaires demi-heures:
                If Xxx <= fdecX1 Or Xxx >= fdecX2 Then
                    LgHPhh(It, i).x = 0 : LgHPhh(It, i).y = 0
                End If
                If Xxx > fdecX1 And Xxx < fdecX2 Then 'style vertical
                    LgHPhh(It, i).x = Xxx
                    LgHPhh(It, i).y = Yyy
                    LgHPhh(It, i).R = EqTpHL(i).R
                    LgHPhh(It, i).V = EqTpHL(i).V
                    LgHPhh(It, i).B = EqTpHL(i).B
                    ' Y must also stay at or below ySd and fdecY2 and at or above fdecY1. Each
                    ' failed test zeroes the point independently.
                    If Yyy > ySd Then
                        LgHPhh(It, i).x = 0 : LgHPhh(It, i).y = 0
                    End If
                    If Yyy > fdecY2 Then
                        LgHPhh(It, i).x = 0 : LgHPhh(It, i).y = 0
                    End If
                    If Yyy < fdecY1 Then
                        LgHPhh(It, i).x = 0 : LgHPhh(It, i).y = 0
                    End If
                    ' Additionally, any point with positive X and Y above -St/2 is dropped.
                    If Xxx > 0 And Yyy > -St / 2 Then
                        LgHPhh(It, i).x = 0 : LgHPhh(It, i).y = 0
                    End If
                End If
            Next i
        Next It

        Dim q As Integer
        q = 1
        ' There are 49 columns because i runs from 48 to 96. q maps that range onto 1..49.
        ReDim lgEAbr(NbHeures, 49)     ' réseaux des points d'heures temporaires 
        ReDim lgEAhh(NbHeures, 49)     ' réseaux des points d'heures calendaires demi-heures
        For It = 1 To NbHeures
            HeureDemandée = ((LgMinT + 1500 * (It - 1)) / 1500) * 15 ' heure décimale exacte
            LgCorDeg = LgCor * JP_RDD
            ' Entry 48 is computed here as well as in the first pass, so LgHPbr(It,48) and
            ' lgEAbr(It,1) come from the same data.
            For i = 48 To 96
                If Len(EqTpHL(i).EqCorrection) = 6 Then Txt2 = Mid(EqTpHL(i).EqCorrection, 1, 2) : Txt3 = Mid(EqTpHL(i).EqCorrection, 4, 2)
                If Len(EqTpHL(i).EqCorrection) = 7 Then Txt2 = Mid(EqTpHL(i).EqCorrection, 1, 3) : Txt3 = Mid(EqTpHL(i).EqCorrection, 5, 2)
                Tx2 = Txt2
                Tx3 = Txt3
                If Val(Tx2) >= 0 Then Ep = False
                If Val(Tx2) < 0 Then Ep = True
                If Tx2 = "-0" Then Ep = True
                SommeComposant = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
                If Ep Then SommeComposant = -SommeComposant : Ep = False
                If Math.Abs(Longitude) <= 0.17453292519943278 Then '10°
                    HeureT = SommeComposant + LgCorDeg
                    H = HeureDemandée - HeureT
                End If
                If Math.Abs(Longitude) > 0.17453292519943278 Then
                    H = HeureDemandée - SommeComposant 'heure demandée en heure décimale d'angle (unité=heure et non degré) en fonction de la longitude
                End If
                If Len(EqTpHL(i).EqDeclinaison) = 6 Then Txt1 = Mid(EqTpHL(i).EqDeclinaison, 1, 2) : Txt2 = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
                If Len(EqTpHL(i).EqDeclinaison) = 7 Then Txt1 = Mid(EqTpHL(i).EqDeclinaison, 1, 3) : Txt2 = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
                Tx1 = Txt1
                Tx2 = Txt2
                If Val(Tx1) < 0 Then DeclSolaire = Val(Tx1) - Val(Tx2) / 60
                If Val(Tx1) >= 0 Then DeclSolaire = Val(Tx1) + Val(Tx2) / 60
                If Tx1 = "-0" Then DeclSolaire = -(Val(Tx1) + Val(Tx2) / 60)
                DeclSolaire = DeclSolaire * cMaE
                'Gisement en dd pour longitude bidon de 0°
                CotAnHo = 1 / Math.Tan(H * JP_DDR)
                If flagGreenwich Then CotAnHo = 1 / Math.Tan(H * JP_DDR + EpsiGrw)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Math.Atan(TanAtab) * JP_RDD
                If H < 180 And Atab < 0 Then Origine = 360
                If H <= 180 And Atab >= 0 Then Origine = 180
                If H > 180 And Atab < 0 Then Origine = 180
                If H > 180 And Atab >= 0 Then Origine = 0
                Gisement = Origine + Atab

                Tx1 = Int(Math.Abs(Gisement))
                Atab = -Atab
                AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
                If Atab < 0 Then Atab = 90 + Atab + 90
                If H > 180 And Atab > 0 Then Atab = Atab + 180
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

                Diametre5 = AtSst - Atab * JP_DDR
                TgDd = Sst * Math.Sin(Diametre5)
                TgSs = Sst * Math.Cos(Diametre5)
                SsW = Math.Sqrt(TgDd ^ 2 + Sd ^ 2)
                So = Math.Abs(Math.Atan(SsW / TgSs))
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then So = JP_Pi - So 'azimut_signé()
                Signdeg = So + DeclSolaire * JP_DDR 'azimut_style
                Rayon = SsW * Math.Tan(Signdeg) + TgSs
                Xxx = Rayon * Math.Sin(Gisement * JP_DDR)
                Yyy = Rayon * Math.Cos(Gisement * JP_DDR)
                If Rayon > LimRDec Then
                    lgEAbr(It, q).x = 0 : lgEAbr(It, q).y = 0
                ElseIf Rayon < 0 Then
                    lgEAbr(It, q).x = 0 : lgEAbr(It, q).y = 0
                ElseIf Rayon > LimiteHorizon And CInt(Tx1) >= 270 Then
                    lgEAbr(It, q).x = 0 : lgEAbr(It, q).y = 0
                ElseIf Rayon > LimiteHorizon And CSng(Gisement * JP_DDR) > jp_270 Then
                    lgEAbr(It, q).x = 0 : lgEAbr(It, q).y = 0
                Else
                    lgEAbr(It, q).x = Xxx
                    lgEAbr(It, q).y = Yyy
                    lgEAbr(It, q).R = EqTpHL(i).R
                    lgEAbr(It, q).V = EqTpHL(i).V
                    lgEAbr(It, q).B = EqTpHL(i).B
                End If
                'heures calendaires demi-heures:
                If Xxx <= fdecX1 Or Xxx >= fdecX2 Then
                    lgEAhh(It, q).x = 0 : lgEAhh(It, q).y = 0
                End If
                If Xxx > fdecX1 And Xxx < fdecX2 Then 'style vertical
                    lgEAhh(It, q).x = Xxx
                    lgEAhh(It, q).y = Yyy
                    lgEAhh(It, q).R = EqTpHL(i).R
                    lgEAhh(It, q).V = EqTpHL(i).V
                    lgEAhh(It, q).B = EqTpHL(i).B
                    If Yyy > ySd Then
                        lgEAhh(It, q).x = 0 : lgEAhh(It, q).y = 0
                    End If
                    If Yyy > fdecY2 Then
                        lgEAhh(It, q).x = 0 : lgEAhh(It, q).y = 0
                    End If
                    If Yyy < fdecY1 Then
                        lgEAhh(It, q).x = 0 : lgEAhh(It, q).y = 0
                    End If
                    If Xxx > 0 And Yyy > -St / 2 Then
                        lgEAhh(It, q).x = 0 : lgEAhh(It, q).y = 0
                    End If
                End If
                ' q advances with i, so lgEAbr(It,q) always holds EqTpHL(q + 47).
                q += 1
            Next i
            ' q is reset for the next hour because the i range starts over at 48.
            q = 1
        Next It

        'Génère les heures calendaires
        'déclinaison fin d'Octobre et fin Février
        upNHH = NbHeures
        ' NHH has one point per hour step, all at the same declination.
        ReDim NHH(upNHH)
        ' DeclSolaire is fixed once here, so every NHH point lies on one declination curve.
        DeclSolaire = JP_JAN_NOV * cMaE
        For It = 1 To NbHeures
            HeureDemandée = ((LgMinT + 1500 * (It - 1)) / 1500) * 15 ' heure décimale exacte
            LgCorDeg = LgCor * JP_RDD
            ' No EqTpHL entry is parsed in this loop, so SommeComposant still holds the value from
            ' EqTpHL(96), the last entry processed above.
            If Math.Abs(Longitude) <= 0.17453292519943278 Then '10°
                HeureT = SommeComposant + LgCorDeg
                H = HeureDemandée - HeureT
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                H = HeureDemandée - SommeComposant 'heure demandée en heure décimale d'angle (unité=heure et non degré) en fonction de la longitude
            End If
            'Gisement en dd pour longitude bidon de 0°
            CotAnHo = 1 / Math.Tan(H * JP_DDR)
            If flagGreenwich Then CotAnHo = 1 / Math.Tan(H * JP_DDR + EpsiGrw)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Math.Atan(TanAtab) * JP_RDD
            If H < 180 And Atab < 0 Then Origine = 360
            If H <= 180 And Atab >= 0 Then Origine = 180
            If H > 180 And Atab < 0 Then Origine = 180
            If H > 180 And Atab >= 0 Then Origine = 0
            Gisement = Origine + Atab
            Atab = -Atab

            AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
            If Atab < 0 Then Atab = 90 + Atab + 90
            If H > 180 And Atab > 0 Then Atab = Atab + 180
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

            Diametre5 = AtSst - Atab * JP_DDR
            TgDd = Sst * Math.Sin(Diametre5)
            TgSs = Sst * Math.Cos(Diametre5)
            SsW = Math.Sqrt(TgDd ^ 2 + Sd ^ 2)
            So = Math.Abs(Math.Atan(SsW / TgSs))
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then So = JP_Pi - So 'azimut_signé()
            Signdeg = So + DeclSolaire * JP_DDR 'azimut_style
            Rayon = SsW * Math.Tan(Signdeg) + TgSs
            Xxx = Rayon * Math.Sin(Gisement * JP_DDR)
            Yyy = Rayon * Math.Cos(Gisement * JP_DDR)

            ' NHH is filtered only by the DssTabH frame and ySd. The LimRDec, negative-radius and
            ' horizon tests are not applied here.
            If Xxx <= fdecX1 Or Xxx >= fdecX2 Then
                NHH(It).x = 0 : NHH(It).y = 0
            End If
            If Xxx > fdecX1 And Xxx < fdecX2 Then 'style vertical
                ' Heure is stored in hours. For example, HeureDemandée 45 gives 3.
                NHH(It).Heure = HeureDemandée / 15
                NHH(It).x = Xxx
                NHH(It).y = Yyy
                If Yyy > ySd Then
                    ' A point failing any Y bound gets Heure cleared as well as its coordinates. A
                    ' point outside the X range never gets Heure set after ReDim.
                    NHH(It).Heure = Nothing
                    NHH(It).x = 0 : NHH(It).y = 0
                End If
                If Yyy > fdecY2 Then
                    NHH(It).Heure = Nothing
                    NHH(It).x = 0 : NHH(It).y = 0
                End If
                If Yyy < fdecY1 Then
                    NHH(It).Heure = Nothing
                    NHH(It).x = 0 : NHH(It).y = 0
                End If
            End If
        Next
    End Sub

End Class
