' Builds the point tables for legal-time hour lines and their hour labels on a southern-hemisphere
' dial, in two independent passes over the hour ranges LgMinTrans1..LgMaxTrans1 and
' LgMinTrans2..LgMaxTrans2. Each pass rounds its range to steps of 1500. Then, for every hour and
' every segment of EqTpHL, it parses a time correction and a declination from text, turns them
' into an azimuth Gisement and a distance Rdec, and stores the point Xr, Yr in two kinds of array:
' the br arrays are limited by LimRdec and the horizon, and the hh arrays by a rectangle taken
' from DssTabH. Segments 1 to 48 go to LgHPbr/LgHPhh or their 2 variants, and segments 48 to 96 go
' to lgEAbr/lgEAhh, so segment 48 appears in both. A last loop in each pass places one label per
' hour in NHH or NHH2 using a fixed declination, and all data moves through form fields filled by
' the two table calls at the start.
Option Strict Off
Option Explicit On
Partial Public Class frmParamCadran
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Takes no arguments and returns nothing. Inputs such as Latitude, Longitude, Sst, Sd, St,
    ''' CosLat and SinLat are form fields read here, and the results are the arrays and counts it
    ''' ReDims and fills, plus FlagRapporteurExtraM and FlagRapporteurExtraS, which this method only
    ''' ever sets to True.
    ''' </summary>
    Private Sub HeuresLégalesHémiSUDAUSTRALEShh()
        Dim h, pc, J As Integer
        Dim n1, n2 As Long
        ' HAHo2 is an hour angle in degrees, Alt and Alidade are in radians, and ProjSst, Std,
        ' Dstd and Rdec share the length unit of Sst and Sd.
        Dim HAHo2, SinAHo, ProjSst, Dstd, Std, Alt, Alidade, Rdec As Double
        Dim Txt1 As String = "" ' Variables Texte
        Dim Txt2 As String = ""
        Dim Txt3 As String = ""
        ' Both calls must come first because every loop below reads EqTpHL(J) for J from 1 to 96:
        ' its EqCorrection and EqDeclinaison strings and its R, V, B colour.
        Call TableauHeuresLégales()
        Call MiseAJourTableauHeuresLégales()

        Dim Hgreen, Declin As Double
        Dim FlagHG As Boolean
        Dim LgCorecte, LgAdd, ModRapp1, ModRapp2, Xr, Yr As Double
        ' X1, y1, XrDec and LigneSupSd are copied once from DssTabH and form the window used for
        ' the hh arrays and the labels. A point survives there only if X1 < Xr < XrDec, Yr >= y1
        ' and Yr <= LigneSupSd, with ySd as a further upper limit on Yr.
        Dim X1 As Single = DssTabH(1).x1
        Dim XrDec As Single = DssTabH(4).x1
        Dim y1 As Single = DssTabH(1).y1
        Dim LigneSupSd As Single = DssTabH(2).y2

        ' Range bounds for the first pass; each step of 1500 is one hour, since HeureDemandée is
        ' later computed as n/1500*15 degrees.
        n1 = LgMinTrans1
        n2 = LgMaxTrans1
        ' n1 moves up to the next multiple of 1500 unless it already is one. Example: n1 = 10700
        ' gives 12000 and n1 = 10500 stays 10500.
        ModRapp1 = System.Math.Truncate((n1) / 1500) * 1500!
        ' NbHeures counts the hours from the rounded n1 to n2 inclusive, with CInt rounding the
        ' quotient. Example: n1 = 10700 and n2 = 30700 give n1 = 12000 and a first count of
        ' CInt(12.47 + 1) = 13.
        If ModRapp1 < (n1) Then
            n1 = CLng(System.Math.Truncate(n1 / 1500) * 1500!) + 1500
            NbHeures = CInt((n2 - n1) / 1500 + 1)
        End If
        ' After the raise in the branch above, the old ModRapp1 is below the new n1, so this
        ' branch only runs when n1 was already a multiple of 1500.
        If ModRapp1 >= n1 Then
            n1 = CLng(System.Math.Truncate(n1 / 1500) * 1500!)
            NbHeures = CInt((n2 - n1) / 1500 + 1)
        End If
        ModRapp2 = System.Math.Truncate((n2) / 1500) * 1500!
        ' When n2 is not a multiple it is cut down to one and NbHeures is recomputed from both
        ' rounded bounds. With n1 = 12000 and n2 = 30700, n2 becomes 30000 and NbHeures =
        ' 18000/1500 + 1 = 13.
        If ModRapp2 < (n2) Then
            n2 = (System.Math.Truncate(n2 / 1500) * 1500!)
            NbHeures = CInt((n2 - n1) / 1500 + 1)
        End If
        ' When n2 is already a multiple it is moved up by 1500, but NbHeures is not recomputed, so
        ' the count still ends at the original n2. Example: n1 = 12000 and n2 = 30000 give 13
        ' hours.
        If ModRapp2 >= n2 Then
            n2 = CLng(System.Math.Truncate(n2 / 1500) * 1500!) + 1500
        End If
        ' ReDim without Preserve clears earlier contents; rows 1 to NbHeures and columns 1 to 48
        ' are filled, and row and column 0 are never written. In the br array a rejected point
        ' gets x = 0 and y = 0 with its colour left as ReDim set it, while in the hh array a point
        ' can be zeroed after its colour was copied.
        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)
        For pc = 1 To NbHeures 'Pour Toutes les Heures
            ' Hour angle in degrees for this row. With n1 = 12000, pc = 1 gives 12000/1500*15 =
            ' 120 and pc = 2 gives 135, so each row advances 15 degrees.
            HeureDemandée = (n1 + 1500 * (pc - 1)) / 1500 * 15 'Heure Légale Demandée
            ' LgCor is converted from radians to degrees; it does not depend on J, so it is the
            ' same for the whole row.
            LgCorecte = LgCor * (180 / JP_Pi) 'EN DEGREES
            For J = 1 To 48 'Pour Tous les Segments Horaires
                ' A 6-character value is split into chars 1-2 and 4-5, and a 7-character one into
                ' chars 1-3 and 5-6, which leaves room for a leading minus sign. Any other length
                ' keeps Txt2 and Txt3 from the previous segment, or empty strings on the first
                ' one, which Val reads as 0.
                If Len(EqTpHL(J).EqCorrection) = 6 Then               'Calcul Correction Longitude / Greenwich
                    Txt2 = Mid(EqTpHL(J).EqCorrection, 1, 2)
                    Txt3 = Mid(EqTpHL(J).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(J).EqCorrection) = 7 Then
                    Txt2 = Mid(EqTpHL(J).EqCorrection, 1, 3)
                    Txt3 = Mid(EqTpHL(J).EqCorrection, 5, 2)
                End If
                Tx2 = Txt2
                Tx3 = Txt3
                ' The sign is kept in FlagHG and applied only after taking absolute values. The
                ' extra test on "-0" is needed because Val("-0") is 0, which would otherwise lose
                ' the sign when the first field is zero.
                If Val(Tx2) >= 0 Then FlagHG = False
                If Val(Tx2) < 0 Then FlagHG = True
                If Tx2 = "-0" Then FlagHG = True
                ' Example: Tx2 = "-05" and Tx3 = "30" give 5/60*15 + 30/60*15/60 = 1.25 + 0.125 =
                ' 1.375, which is negated to -1.375 on the next line.
                Hgreen = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)                 'Temps(Temps) Retard / Greenwich
                If FlagHG Then Hgreen = -Hgreen : FlagHG = False
                ' The two tests are complementary, so HAHo2 is always set. Longitude is compared
                ' with JP_Pi/18, 10 degrees expressed in radians: within it LgCorecte is
                ' subtracted as well as Hgreen, and beyond it only Hgreen is. Example: 120 -
                ' (1.375 + 2) = 116.625.
                If Math.Abs(Longitude) <= JP_Pi / 18 Then
                    LgAdd = Hgreen + LgCorecte 'EN DEGREES15
                    HAHo2 = HeureDemandée - LgAdd 'EN DEGREES 15
                End If
                If Math.Abs(Longitude) > JP_Pi / 18 Then
                    HAHo2 = HeureDemandée - Hgreen
                End If
                ' Txt2 is reused here; the correction fields are no longer needed because Hgreen
                ' has already been computed from them. Parsing follows the same 6/7-character rule
                ' as above.
                If Len(EqTpHL(J).EqDeclinaison) = 6 Then   'Identification des Deux Variables Déclinaison
                    Txt1 = Mid(EqTpHL(J).EqDeclinaison, 1, 2)
                    Txt2 = Mid(EqTpHL(J).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(J).EqDeclinaison) = 7 Then
                    Txt1 = Mid(EqTpHL(J).EqDeclinaison, 1, 3)
                    Txt2 = Mid(EqTpHL(J).EqDeclinaison, 5, 2)
                End If
                Tx1 = Txt1
                Tx2 = Txt2
                ' Degrees plus minutes/60, with the sign taken from the degree field, and "-0"
                ' handled apart because Val loses its sign. Example: "-0" with "30" gives -0.5,
                ' and "-12" with "30" gives -12.5. The result is then scaled by cMaE.
                If Val(Tx1) < 0 Then Declin = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then Declin = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then Declin = -(Val(Tx1) + (Val(Tx2) / 60))
                Declin *= cMaE

                ' Cotangent of the hour angle after conversion to radians, with EpsiGrw added in
                ' radians when FlagGreenwich is set. An hour angle of 90 or 270 gives a cotangent
                ' near 0, and one of 0 or 180 gives a very large one.
                CotAnHo = 1 / Math.Tan(HAHo2 * (JP_Pi / 180))  ' HAHo2 est l'heure angulaire
                If FlagGreenwich Then CotAnHo = 1 / Math.Tan((HAHo2 * (JP_Pi / 180)) + EpsiGrw)
                ' TanAtab combines CosLat and SinLat with CosDec and SinDec, all form fields set
                ' elsewhere. Math.Atan gives -90..90 degrees after conversion and the sign is then
                ' flipped, so Atab alone cannot tell opposite directions apart; Origine below
                ' places it.
                TanAtab = CosLat / ((CosDec * cotAnHo) + (SinDec * SinLat))
                Atab = -Math.Atan(TanAtab) * (180 / JP_Pi)  'EN DEG
                CotAnHo = 1 / Math.Tan(HAHo2 * (JP_Pi / 180))
                If FlagGreenwich Then CotAnHo = 1 / Math.Tan((HAHo2 * (JP_Pi / 180)) + EpsiGrw)
                TanAtab = CosLat / ((CosDec * cotAnHo) + (SinDec * SinLat))
                Atab = -Math.Atan(TanAtab) * (180 / JP_Pi)  'EN DEG
                ' Origine picks the half-turn for Gisement = Origine + Atab. An hour angle below
                ' 180 with negative Atab gives 360; one up to 180 with non-negative Atab gives
                ' 180; one above 180 with negative Atab gives 180 and sets FlagRapporteurExtraM.
                ' Any other case keeps the Origine of the previous point. Example: HAHo2 = 116.6
                ' and Atab = -30 give Gisement = 330.
                If HAHo2 < 180 And Atab < 0 Then Origine = 360
                If HAHo2 <= 180 And Atab >= 0 Then Origine = 180
                If HAHo2 > 180 And Atab < 0 Then
                    Origine = 180
                    FlagRapporteurExtraM = True
                End If
                Gisement = Origine + Atab
                ' Tx1 holds the whole degrees of Gisement; the horizon tests below read it.
                Tx1 = Int(Math.Abs(Gisement))
                ' Atab is flipped back to the raw arctangent and then folded: a negative value
                ' gets 180 added, so -20 becomes 160, and for hour angles above 180 a positive
                ' value gets another 180. AtSst depends only on Déclinaison and Latitude, so it is
                ' the same for every point.
                Atab = -Atab
                AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))  'EN RADIANS
                If Atab < 0 Then Atab = 90 + Atab + 90
                If HAHo2 > 180 And Atab > 0 Then Atab = Atab + 180
                ' Distance allowed before the horizon in this direction; it grows as Atab nears
                ' 90. Example: DeltaHorizon = 10 and Atab = 60 give 10/0.5 = 20.
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * (JP_Pi / 180)))
                ' Sst is split by the sine and cosine of SinAHo, and Dstd combines the sine part
                ' with Sd. Alt is an absolute arctangent, so it lies between 0 and pi/2 before the
                ' test below. Example: SinAHo = 0 gives ProjSst = 0, Std = Sst and Dstd = Sd.
                SinAHo = AtSst - (Atab * (JP_Pi / 180))
                ProjSst = Sst * Math.Sin(SinAHo)  ' Projection SST/ Rd Alidade en Cm.
                Std = Sst * Math.Cos(SinAHo)  ' Projection SST/ St en Cm.
                Dstd = Math.Sqrt(ProjSst ^ 2 + Sd ^ 2)     ' Long. Style Distorsionnée en Cm.
                Alt = Math.Abs(Math.Atan(Dstd / Std))  ' Hauteur de Soleil EN RADIANS
                ' For hour angles past 90, when Gisement is 90 degrees or more from RécupPosStyle,
                ' Alt is replaced by its supplement, which changes the sign of tan(Alt).
                If HAHo2 > 90 Then
                    If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                        Alt = JP_Pi - Alt
                    End If
                End If
                ' Declin, in degrees, is converted and added to Alt, and Rdec is the distance from
                ' the origin along direction Gisement. Example: Dstd = 5, Alidade = 45 degrees and
                ' Std = 3 give Rdec = 5*1 + 3 = 8.
                Alidade = Alt + (Declin * (JP_Pi / 180))   'EN RADIANS
                Rdec = (Dstd * Math.Tan(Alidade)) + Std   'En CM.
                ' Gisement 0 points along +Y and 90 along +X. Example: Rdec = 10 and Gisement =
                ' 330 give Xr = -5 and Yr = 8.66.
                Xr = Rdec * Math.Sin(Gisement * (JP_Pi / 180))
                Yr = Rdec * Math.Cos(Gisement * (JP_Pi / 180))
                ' Rejections are tried in order and the first match wins: the point is rejected if
                ' it lies beyond LimRdec, if it is negative, or if it lies beyond LimiteHorizon
                ' while either the whole-degree azimuth in Tx1 is at least 270 or the azimuth,
                ' narrowed to Single, exceeds 3*pi/2 radians. Only the final branch stores the
                ' point and its colour.
                If Rdec > LimRdec Then
                    LgHPbr(pc, J).x = 0
                    LgHPbr(pc, J).y = 0
                ElseIf Rdec < 0 Then
                    LgHPbr(pc, J).x = 0
                    LgHPbr(pc, J).y = 0
                ElseIf Rdec > LimiteHorizon And CInt(Tx1) >= 270 Then
                    LgHPbr(pc, J).x = 0
                    LgHPbr(pc, J).y = 0
                ElseIf Rdec > LimiteHorizon And CSng(Gisement * (JP_Pi / 180)) > 3 / 2 * JP_Pi Then
                    LgHPbr(pc, J).x = 0
                    LgHPbr(pc, J).y = 0
                Else
                    LgHPbr(pc, J).x = Xr
                    LgHPbr(pc, J).y = Yr
                    LgHPbr(pc, J).R = EqTpHL(J).R
                    LgHPbr(pc, J).V = EqTpHL(J).V
                    LgHPbr(pc, J).B = EqTpHL(J).B

                End If

                ' .......Pour Hhales............

                If Xr <= X1 Or Xr >= XrDec Then
                    LgHPhh(pc, J).x = 0
                    LgHPhh(pc, J).y = 0
                End If
                If Xr > X1 And Xr < XrDec Then
                    LgHPhh(pc, J).x = Xr
                    LgHPhh(pc, J).y = Yr
                    LgHPhh(pc, J).R = EqTpHL(J).R
                    LgHPhh(pc, J).V = EqTpHL(J).V
                    LgHPhh(pc, J).B = EqTpHL(J).B
                    If Yr > ySd Then
                        LgHPhh(pc, J).x = 0
                        LgHPhh(pc, J).y = 0
                    End If
                    If Yr > LigneSupSd Then 'TrPass ou Entier
                        LgHPhh(pc, J).x = 0
                        LgHPhh(pc, J).y = 0
                    End If
                    If Yr < y1 Then
                        LgHPhh(pc, J).x = 0
                        LgHPhh(pc, J).y = 0
                    End If
                    If Xr > 0 And Yr > -St / 2 Then
                        LgHPhh(pc, J).x = 0
                        LgHPhh(pc, J).y = 0
                    End If
                End If


                '.......Fin Hhales....

            Next J 'Prochain Segment

        Next pc

        ' The second half of the table runs J from 48 to 96, which is 49 segments, so h counts 1
        ' to 49 as the column index. Segment 48 is therefore stored both here, in column 1, and
        ' above, in column 48.
        h = 1
        ReDim lgEAbr(NbHeures, 49)
        ReDim lgEAhh(NbHeures, 49)
        For pc = 1 To NbHeures 'Pour toutes les Heures
            HeureDemandée = (n1 + 1500 * (pc - 1)) / 1500 * 15 'Heure Légale Demandée
            LgCorecte = LgCor * (180 / JP_Pi) 'EN DEGREES
            For J = 48 To 96 'Pour Tous les Segments Horaires
                If Len(EqTpHL(J).EqCorrection) = 6 Then   'Calcul Correction Longitude / Greenwich
                    Txt2 = Mid(EqTpHL(J).EqCorrection, 1, 2)
                    Txt3 = Mid(EqTpHL(J).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(J).EqCorrection) = 7 Then
                    Txt2 = Mid(EqTpHL(J).EqCorrection, 1, 3)
                    Txt3 = Mid(EqTpHL(J).EqCorrection, 5, 2)
                End If
                Tx2 = Txt2
                Tx3 = Txt3
                If Val(Tx2) >= 0 Then FlagHG = False
                If Val(Tx2) < 0 Then FlagHG = True
                If Tx2 = "-0" Then FlagHG = True
                Hgreen = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)    'Temps(Temps) Retard / Greenwich
                If FlagHG Then Hgreen = -Hgreen : FlagHG = False
                If Math.Abs(Longitude) <= JP_Pi / 18 Then
                    LgAdd = Hgreen + LgCorecte 'EN DEGREES15
                    HAHo2 = HeureDemandée - LgAdd 'EN DEGREES 15 
                End If
                If Math.Abs(Longitude) > JP_Pi / 18 Then
                    HAHo2 = HeureDemandée - Hgreen
                End If

                If Len(EqTpHL(J).EqDeclinaison) = 6 Then    'Identification des Deux Variables Déclinaison
                    Txt1 = Mid(EqTpHL(J).EqDeclinaison, 1, 2)
                    Txt2 = Mid(EqTpHL(J).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(J).EqDeclinaison) = 7 Then
                    Txt1 = Mid(EqTpHL(J).EqDeclinaison, 1, 3)
                    Txt2 = Mid(EqTpHL(J).EqDeclinaison, 5, 2)
                End If
                Tx1 = Txt1
                Tx2 = Txt2
                If Val(Tx1) < 0 Then Declin = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then Declin = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then Declin = -(Val(Tx1) + (Val(Tx2) / 60))
                Declin *= cMaE

                CotAnHo = 1 / Math.Tan(HAHo2 * (JP_Pi / 180))

                If FlagGreenwich Then CotAnHo = 1 / Math.Tan((HAHo2 * (JP_Pi / 180)) + EpsiGrw)
                ' Same azimuth, Origine and folding rules as the first half; only the destination
                ' arrays and the column index h differ.
                TanAtab = CosLat / ((CosDec * cotAnHo) + (SinDec * SinLat))
                Atab = -Math.Atan(TanAtab) * (180 / JP_Pi)  'EN DEG
                If HAHo2 < 180 And Atab < 0 Then Origine = 360
                If HAHo2 <= 180 And Atab >= 0 Then Origine = 180
                If HAHo2 > 180 And Atab < 0 Then
                    Origine = 180
                    FlagRapporteurExtraM = True
                End If
                Gisement = Origine + Atab
                Tx1 = Int(Math.Abs(Gisement))
                Atab = -Atab
                AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))  'EN RADIANS
                If Atab < 0 Then Atab = 90 + Atab + 90
                If HAHo2 > 180 And Atab > 0 Then Atab = Atab + 180
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * (JP_Pi / 180)))
                SinAHo = AtSst - (Atab * (JP_Pi / 180))
                ProjSst = Sst * Math.Sin(SinAHo)  ' Projection SST/ Rd Alidade en Cm.
                Std = Sst * Math.Cos(SinAHo)  ' Projection SST/ St en Cm.
                Dstd = Math.Sqrt(ProjSst ^ 2 + Sd ^ 2)     ' Long. Style Distorsionnée en Cm.
                Alt = Math.Abs(Math.Atan(Dstd / Std))  ' Hauteur de Soleil EN RADIANS
                If HAHo2 > 90 Then
                    If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                        Alt = JP_Pi - Alt
                    End If
                End If
                Alidade = Alt + (Declin * (JP_Pi / 180))   'EN RADIANS
                Rdec = (Dstd * Math.Tan(Alidade)) + Std   'En CM.
                Xr = Rdec * Math.Sin(Gisement * (JP_Pi / 180))
                Yr = Rdec * Math.Cos(Gisement * (JP_Pi / 180))
                ' Same ordered rejection chain as for LgHPbr, written to column h.
                If Rdec > LimRdec Then
                    lgEAbr(pc, h).x = 0
                    lgEAbr(pc, h).y = 0
                ElseIf Rdec < 0 Then
                    lgEAbr(pc, h).x = 0
                    lgEAbr(pc, h).y = 0
                ElseIf Rdec > LimiteHorizon And CInt(Tx1) >= 270 Then
                    lgEAbr(pc, h).x = 0
                    lgEAbr(pc, h).y = 0
                ElseIf Rdec > LimiteHorizon And CSng(Gisement * (JP_Pi / 180)) > 3 / 2 * JP_Pi Then
                    lgEAbr(pc, h).x = 0
                    lgEAbr(pc, h).y = 0
                Else
                    lgEAbr(pc, h).x = Xr
                    lgEAbr(pc, h).y = Yr
                    lgEAbr(pc, h).R = EqTpHL(J).R
                    lgEAbr(pc, h).V = EqTpHL(J).V
                    lgEAbr(pc, h).B = EqTpHL(J).B


                End If


                '.......PourHhales....

                If Xr <= X1 Or Xr >= XrDec Then
                    lgEAhh(pc, h).x = 0
                    lgEAhh(pc, h).y = 0
                End If
                If Xr > X1 And Xr < XrDec Then
                    lgEAhh(pc, h).x = Xr
                    lgEAhh(pc, h).y = Yr
                    lgEAhh(pc, h).R = EqTpHL(J).R
                    lgEAhh(pc, h).V = EqTpHL(J).V
                    lgEAhh(pc, h).B = EqTpHL(J).B
                    If Yr > ySd Then
                        lgEAhh(pc, h).x = 0
                        lgEAhh(pc, h).y = 0
                    End If
                    If Yr > LigneSupSd Then 'TrPass ou Entier
                        lgEAhh(pc, h).x = 0
                        lgEAhh(pc, h).y = 0
                    End If
                    If Yr < y1 Then
                        lgEAhh(pc, h).x = 0
                        lgEAhh(pc, h).y = 0
                    End If
                    If Xr > 0 And Yr > -St / 2 Then
                        lgEAhh(pc, h).x = 0
                        lgEAhh(pc, h).y = 0
                    End If
                End If

                '.......Fin Hhales....

                h = h + 1
            Next J 'Prochain Segment
            ' Reset so that the next hour starts again at column 1, since h reached 50 after J =
            ' 96.
            h = 1
        Next pc

        'Tracé Heures Légales / Numérotation

        upNHH = NbHeures
        ' One label slot per hour, indices 0 to NbHeures, with index 0 never written.
        ReDim NHH(upNHH)        'Numérotation
        ' Labels use a single declination, JP_JAN_NOV scaled by cMaE, instead of a per-segment
        ' value.
        Declin = JP_JAN_NOV * cMaE
        For pc = 1 To NbHeures 'Pour Toutes les Heures
            HeureDemandée = (n1 + 1500 * (pc - 1)) / 1500 * 15 'Heure Légale Demandée
            LgCorecte = LgCor * (180 / JP_Pi) ' DEGREES 
            ' Hgreen is not parsed again here; it keeps the value from the last segment read, J =
            ' 96 of the lgEAbr loop, and FlagGreenwich is not consulted in this loop.
            If Math.Abs(Longitude) <= JP_Pi / 18 Then
                LgAdd = Hgreen + LgCorecte 'EN DEGREES 15
                HAHo2 = HeureDemandée - LgAdd 'EN DEGREES 15
            End If
            If Math.Abs(Longitude) > JP_Pi / 18 Then
                HAHo2 = HeureDemandée - Hgreen
            End If
            CotAnHo = 1 / Math.Tan(HAHo2 * (JP_Pi / 180))
            TanAtab = CosLat / ((CosDec * cotAnHo) + (SinDec * SinLat))
            Atab = -Math.Atan(TanAtab) * (180 / JP_Pi)   'EN DEG
            If HAHo2 < 180 And Atab < 0 Then Origine = 360
            If HAHo2 <= 180 And Atab >= 0 Then Origine = 180
            If HAHo2 > 180 And Atab < 0 Then
                Origine = 180
                FlagRapporteurExtraM = True
            End If
            Gisement = Origine + Atab
            Atab = -Atab
            AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))  'EN RADIANS
            If Atab < 0 Then Atab = 90 + Atab + 90
            If HAHo2 > 180 And Atab > 0 Then Atab = Atab + 180
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * (JP_Pi / 180)))
            SinAHo = AtSst - (Atab * (JP_Pi / 180))
            ProjSst = Sst * Math.Sin(SinAHo)  ' Projection SST/ Rd Alidade en Cm.
            Std = Sst * Math.Cos(SinAHo)  ' Projection SST/ St en Cm.
            Dstd = Math.Sqrt(ProjSst ^ 2 + Sd ^ 2)     ' Long. Style Distorsionnée en Cm.
            Alt = Math.Abs(Math.Atan(Dstd / Std))  ' Hauteur de Soleil EN RADIANS
            If HAHo2 > 90 Then
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                    Alt = JP_Pi - Alt
                End If
            End If
            Alidade = Alt + (Declin * (JP_Pi / 180))   'EN RADIANS
            Rdec = (Dstd * Math.Tan(Alidade)) + Std   'En CM.
            Xr = Rdec * Math.Sin(Gisement * (JP_Pi / 180))
            Yr = Rdec * Math.Cos(Gisement * (JP_Pi / 180))
            ' Same window as the hh arrays. A label rejected by a Y test or the Xr > 0, Yr > -St/2
            ' test gets Heure = Nothing and zero coordinates, while one outside X1..XrDec keeps
            ' the Heure left by ReDim.
            If Xr <= X1 Or Xr >= XrDec Then
                NHH(pc).X = 0
                NHH(pc).y = 0
            End If
            If Xr > X1 And Xr < XrDec Then
                ' Hour number of the label. Example: HeureDemandée = 120 gives 8.
                NHH(pc).Heure = HeureDemandée / 15
                NHH(pc).X = Xr
                NHH(pc).y = Yr
                If Yr > ySd Then
                    NHH(pc).Heure = Nothing
                    NHH(pc).X = 0
                    NHH(pc).y = 0
                End If
                If Yr > LigneSupSd Then
                    NHH(pc).Heure = Nothing
                    NHH(pc).X = 0
                    NHH(pc).y = 0
                End If
                If Yr < y1 Then
                    NHH(pc).Heure = Nothing
                    NHH(pc).X = 0
                    NHH(pc).y = 0
                End If
                If Xr > 0 And Yr > -St / 2 Then 'Cadran de Nuit
                    NHH(pc).Heure = Nothing
                    NHH(pc).X = 0
                    NHH(pc).y = 0
                End If
            End If
        Next pc 'Prochain Segment

        '..........
        'Deuxième Cas

        n1 = LgMinTrans2
        n2 = LgMaxTrans2
        ModRapp1 = System.Math.Truncate((n1) / 1500) * 1500!
        If ModRapp1 < (n1) / 1500 Then
            n1 = CLng(System.Math.Truncate(n1 / 1500) * 1500!) + 1500
            NbHeures2 = CInt((n2 - n1) / 1500 + 1)
        End If
        If ModRapp1 >= n1 / 1500 Then
            n1 = CLng(System.Math.Truncate(n1 / 1500) * 1500!) + 1500
            NbHeures2 = CInt((n2 - n1) / 1500 + 1)
        End If
        ' n2 is rounded as in the first pass: when it is not a multiple it is cut down and
        ' NbHeures2 is recomputed, and when it is a multiple it is raised by 1500 without
        ' recounting.
        ModRapp2 = System.Math.Truncate((n2) / 1500) * 1500!
        If ModRapp2 < (n2) Then
            n2 = (System.Math.Truncate(n2 / 1500) * 1500!)
            NbHeures2 = CInt((n2 - n1) / 1500 + 1)
        End If
        If ModRapp2 >= n2 Then
            n2 = CLng(System.Math.Truncate(n2 / 1500) * 1500!) + 1500
        End If

        ' Sized like the first-pass arrays, with NbHeures2 rows and columns 1 to 48.
        ReDim LgHPbr2(NbHeures2, 48)
        ReDim LgHPhh2(NbHeures2, 48)
        For pc = 1 To NbHeures2 'Pour Toutes les Heures
            HeureDemandée = (n1 + 1500 * (pc - 1)) / 1500 * 15 'Heure Légale Demandée
            LgCorecte = LgCor * (180 / JP_Pi) ' DEGREES 
            For J = 1 To 48 'Pour Tous les Segments Horaires
                If Len(EqTpHL(J).EqCorrection) = 6 Then               'Calcul Correction Longitude / Greenwich
                    Txt2 = Mid(EqTpHL(J).EqCorrection, 1, 2)
                    Txt3 = Mid(EqTpHL(J).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(J).EqCorrection) = 7 Then
                    Txt2 = Mid(EqTpHL(J).EqCorrection, 1, 3)
                    Txt3 = Mid(EqTpHL(J).EqCorrection, 5, 2)
                End If
                Tx2 = Txt2
                Tx3 = Txt3
                If Val(Tx2) >= 0 Then FlagHG = False
                If Val(Tx2) < 0 Then FlagHG = True
                If Tx2 = "-0" Then FlagHG = True
                Hgreen = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)                 'Temps(Temps) Retard / Greenwich
                If FlagHG Then Hgreen = -Hgreen : FlagHG = False
                If Math.Abs(Longitude) <= JP_Pi / 18 Then
                    LgAdd = Hgreen + LgCorecte 'EN DEGREES15
                    HAHo2 = HeureDemandée - LgAdd 'EN DEGREES 15 
                End If
                If Math.Abs(Longitude) > JP_Pi / 18 Then
                    HAHo2 = HeureDemandée - Hgreen
                End If

                If Len(EqTpHL(J).EqDeclinaison) = 6 Then    'Identification des Deux Variables Déclinaison
                    Txt1 = Mid(EqTpHL(J).EqDeclinaison, 1, 2)
                    Txt2 = Mid(EqTpHL(J).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(J).EqDeclinaison) = 7 Then
                    Txt1 = Mid(EqTpHL(J).EqDeclinaison, 1, 3)
                    Txt2 = Mid(EqTpHL(J).EqDeclinaison, 5, 2)
                End If
                Tx1 = Txt1
                Tx2 = Txt2
                If Val(Tx1) < 0 Then Declin = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then Declin = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then Declin = -(Val(Tx1) + (Val(Tx2) / 60))
                Declin *= cMaE   'CORRECTION MAE

                CotAnHo = 1 / Math.Tan(HAHo2 * (JP_Pi / 180))
                If FlagGreenwich Then CotAnHo = 1 / Math.Tan(((HAHo2 * (JP_Pi / 180))) + EpsiGrw)
                TanAtab = CosLat / ((CosDec * cotAnHo) + (SinDec * SinLat))
                Atab = -Math.Atan(TanAtab) * (180 / JP_Pi)  'EN DEG
                ' Origine rules for this pass: an hour angle up to 180 with positive Atab gives
                ' 180 and sets FlagRapporteurExtraS; one above 180 with negative Atab gives 180;
                ' one above 180 with non-negative Atab gives 0. Any other case keeps the previous
                ' Origine. Example: HAHo2 = 200 and Atab = 20 give Gisement = 20.
                If HAHo2 <= 180 And Atab > 0 Then
                    Origine = 180
                    FlagRapporteurExtraS = True
                End If
                If HAHo2 > 180 And Atab < 0 Then Origine = 180
                If HAHo2 > 180 And Atab >= 0 Then Origine = 0
                Gisement = Origine + Atab
                Tx1 = Int(Math.Abs(Gisement))
                Atab = -Atab
                AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))  'EN RADIANS
                ' Folding differs from the first pass. Above 180, a positive Atab becomes -(180 -
                ' Atab), so 30 becomes -150; up to 180, a negative one gets 180 added, so -30
                ' becomes 150.
                If HAHo2 > 180 And Atab > 0 Then Atab = -((90) + ((90) - Atab))
                If HAHo2 <= 180 And Atab < 0 Then Atab = 90 + Atab + 90
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * (JP_Pi / 180)))
                SinAHo = AtSst - (Atab * (JP_Pi / 180))
                ProjSst = Sst * Math.Sin(SinAHo)  ' Projection SST/ Rd Alidade en Cm.
                Std = Sst * Math.Cos(SinAHo)  ' Projection SST/ St en Cm.
                Dstd = Math.Sqrt(ProjSst ^ 2 + Sd ^ 2)     ' Long. Style Distorsionnée en Cm.
                Alt = Math.Abs(Math.Atan(Dstd / Std))  ' Hauteur de Soleil EN RADIANS

                ' Unlike the first pass, the supplement is applied whatever the hour angle, as
                ' soon as Gisement is 90 degrees or more from RécupPosStyle.
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Alt = JP_Pi - Alt
                Alidade = Alt + (Declin * (JP_Pi / 180))   'EN RADIANS
                Rdec = (Dstd * Math.Tan(Alidade)) + Std   'En CM.
                Xr = Rdec * Math.Sin(Gisement * (JP_Pi / 180))
                Yr = Rdec * Math.Cos(Gisement * (JP_Pi / 180))
                ' Ordered rejection chain as before, except that the last horizon test rejects
                ' azimuths below pi/2 radians instead of above 3*pi/2. Only the Else branch stores
                ' the point and its colour.
                If Rdec > LimRdec Then
                    LgHPbr2(pc, J).x = 0
                    LgHPbr2(pc, J).y = 0
                ElseIf Rdec < 0 Then
                    LgHPbr2(pc, J).x = 0
                    LgHPbr2(pc, J).y = 0
                ElseIf Rdec > LimiteHorizon And CInt(Tx1) >= 270 Then
                    LgHPbr2(pc, J).x = 0
                    LgHPbr(pc, J).y = 0
                ElseIf Rdec > LimiteHorizon And CSng(Gisement * (JP_Pi / 180)) < 1 / 2 * JP_Pi Then
                    LgHPbr2(pc, J).x = 0
                    LgHPbr2(pc, J).y = 0
                Else
                    LgHPbr2(pc, J).x = Xr
                    LgHPbr2(pc, J).y = Yr
                    LgHPbr2(pc, J).R = EqTpHL(J).R
                    LgHPbr2(pc, J).V = EqTpHL(J).V
                    LgHPbr2(pc, J).B = EqTpHL(J).B
                End If

                ' .......Pour Hhales2...........
                If Xr <= X1 Or Xr >= XrDec Then
                    LgHPhh2(pc, J).x = 0
                    LgHPhh2(pc, J).y = 0
                End If
                If Xr > X1 And Xr < XrDec Then
                    LgHPhh2(pc, J).x = Xr
                    LgHPhh2(pc, J).y = Yr
                    LgHPhh2(pc, J).R = EqTpHL(J).R
                    LgHPhh2(pc, J).V = EqTpHL(J).V
                    LgHPhh2(pc, J).B = EqTpHL(J).B
                    If Yr > ySd Then
                        LgHPhh2(pc, J).x = 0
                        LgHPhh2(pc, J).y = 0
                    End If
                    If Yr > LigneSupSd Then 'TrPass ou Entier
                        LgHPhh2(pc, J).x = 0
                        LgHPhh2(pc, J).y = 0
                    End If
                    If Yr < y1 Then
                        LgHPhh2(pc, J).x = 0
                        LgHPhh2(pc, J).y = 0

                    End If

                    ' .......Fin Hhales2....

                    If Xr < 0 Then
                        LgHPhh2(pc, J).x = 0
                        LgHPhh2(pc, J).y = 0
                    End If
                End If
            Next J
        Next pc

        ' Second half of the table for this pass, with columns h = 1 to 49 as in the first pass.
        h = 1
        ReDim lgEAbr2(NbHeures2, 49)
        ReDim lgEAhh2(NbHeures2, 49)
        For pc = 1 To NbHeures2 'Pour toutes les Heures

            HeureDemandée = (n1 + 1500 * (pc - 1)) / 1500 * 15 'Heure Légale Demandée
            LgCorecte = LgCor * (180 / JP_Pi) 'EN DEGREES
            For J = 48 To 96 'Pour Tous les Segments Horaires
                If Len(EqTpHL(J).EqCorrection) = 6 Then    'Calcul Correction Longitude / Greenwich
                    Txt2 = Mid(EqTpHL(J).EqCorrection, 1, 2)
                    Txt3 = Mid(EqTpHL(J).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(J).EqCorrection) = 7 Then
                    Txt2 = Mid(EqTpHL(J).EqCorrection, 1, 3)
                    Txt3 = Mid(EqTpHL(J).EqCorrection, 5, 2)
                End If
                Tx2 = Txt2
                Tx3 = Txt3
                If Val(Tx2) >= 0 Then FlagHG = False
                If Val(Tx2) < 0 Then FlagHG = True
                If Tx2 = "-0" Then FlagHG = True
                Hgreen = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)    'Temps(Temps) Retard / Greenwich
                If FlagHG Then Hgreen = -Hgreen : FlagHG = False
                If Math.Abs(Longitude) <= JP_Pi / 18 Then
                    LgAdd = Hgreen + LgCorecte 'EN DEGREES15
                    HAHo2 = HeureDemandée - LgAdd 'EN DEGREES 15
                End If
                If Math.Abs(Longitude) > JP_Pi / 18 Then
                    HAHo2 = HeureDemandée - Hgreen
                End If
                If Len(EqTpHL(J).EqDeclinaison) = 6 Then    'Identification des Deux Variables Déclinaison
                    Txt1 = Mid(EqTpHL(J).EqDeclinaison, 1, 2)
                    Txt2 = Mid(EqTpHL(J).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(J).EqDeclinaison) = 7 Then
                    Txt1 = Mid(EqTpHL(J).EqDeclinaison, 1, 3)
                    Txt2 = Mid(EqTpHL(J).EqDeclinaison, 5, 2)
                End If
                Tx1 = Txt1
                Tx2 = Txt2
                If Val(Tx1) < 0 Then Declin = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then Declin = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then Declin = -(Val(Tx1) + (Val(Tx2) / 60))
                Declin *= cMaE


                CotAnHo = 1 / Math.Tan(HAHo2 * (JP_Pi / 180))
                ' Same azimuth, Origine and folding rules as the first half of this pass.
                If FlagGreenwich Then CotAnHo = 1 / Math.Tan((HAHo2 * (JP_Pi / 180)) + EpsiGrw)
                TanAtab = CosLat / ((CosDec * cotAnHo) + (SinDec * SinLat))
                Atab = -Math.Atan(TanAtab) * (180 / JP_Pi)  'EN DEG
                If HAHo2 <= 180 And Atab > 0 Then
                    Origine = 180
                    FlagRapporteurExtraS = True
                End If
                If HAHo2 > 180 And Atab < 0 Then Origine = 180
                If HAHo2 > 180 And Atab >= 0 Then Origine = 0
                Gisement = Origine + Atab
                Tx1 = Int(Math.Abs(Gisement))
                Atab = -Atab
                AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))  'EN RADIANS
                If HAHo2 > 180 And Atab > 0 Then Atab = -((90) + ((90) - Atab))
                If HAHo2 <= 180 And Atab < 0 Then Atab = 90 + Atab + 90
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * (JP_Pi / 180)))
                SinAHo = AtSst - (Atab * (JP_Pi / 180))
                ProjSst = Sst * Math.Sin(SinAHo)  ' Projection SST/ Rd Alidade en Cm.
                Std = Sst * Math.Cos(SinAHo)  ' Projection SST/ St en Cm.
                Dstd = Math.Sqrt(ProjSst ^ 2 + Sd ^ 2)     ' Long. Style Distorsionnée en Cm.
                Alt = Math.Abs(Math.Atan(Dstd / Std))  ' Hauteur de Soleil EN RADIANS
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Alt = JP_Pi - Alt

                Alidade = Alt + (Declin * (JP_Pi / 180))   'EN RADIANS
                Rdec = (Dstd * Math.Tan(Alidade)) + Std   'En CM.
                Xr = Rdec * Math.Sin(Gisement * (JP_Pi / 180))
                Yr = Rdec * Math.Cos(Gisement * (JP_Pi / 180))
                ' Same ordered rejection chain as LgHPbr2, written to column h.
                If Rdec > LimRdec Then
                    lgEAbr2(pc, h).x = 0
                    lgEAbr2(pc, h).y = 0
                ElseIf Rdec < 0 Then
                    lgEAbr2(pc, h).x = 0
                    lgEAbr2(pc, h).y = 0
                ElseIf Rdec > LimiteHorizon And CInt(Tx1) >= 270 Then
                    lgEAbr2(pc, h).x = 0
                    lgEAbr2(pc, h).y = 0
                ElseIf Rdec > LimiteHorizon And CSng(Gisement * (JP_Pi / 180)) < 1 / 2 * JP_Pi Then
                    lgEAbr2(pc, h).x = 0
                    lgEAbr2(pc, h).y = 0
                Else
                    lgEAbr2(pc, h).x = Xr
                    lgEAbr2(pc, h).y = Yr
                    lgEAbr2(pc, h).R = EqTpHL(J).R
                    lgEAbr2(pc, h).V = EqTpHL(J).V
                    lgEAbr2(pc, h).B = EqTpHL(J).B
                End If

                '.......Pourhhales2....

                If Xr <= X1 Or Xr >= XrDec Then
                    lgEAhh2(pc, h).x = 0
                    lgEAhh2(pc, h).y = 0
                End If
                If Xr > X1 And Xr < XrDec Then
                    lgEAhh2(pc, h).x = Xr
                    lgEAhh2(pc, h).y = Yr
                    lgEAhh2(pc, h).R = EqTpHL(J).R
                    lgEAhh2(pc, h).V = EqTpHL(J).V
                    lgEAhh2(pc, h).B = EqTpHL(J).B
                    If Yr > ySd Then
                        lgEAhh2(pc, h).x = 0
                        lgEAhh2(pc, h).y = 0
                    End If
                    If Yr > LigneSupSd Then 'TrPass ou Entier
                        lgEAhh2(pc, h).x = 0
                        lgEAhh2(pc, h).y = 0
                    End If
                    If Yr < y1 Then
                        lgEAhh2(pc, h).x = 0
                        lgEAhh2(pc, h).y = 0

                    End If

                    '.......Fin Hhales2....

                    If Xr < 0 Then
                        lgEAhh2(pc, h).x = 0
                        lgEAhh2(pc, h).y = 0
                    End If
                End If
                h = h + 1
            Next J 'Prochain Segment
            ' Reset so that each hour row starts again at column 1.
            h = 1
        Next pc 'Prochaine Heure Légale

        'Tracé Heures Légales / Numérotation

        upNHH2 = NbHeures2
        ' One label per hour of the second range, with the same fixed declination as NHH.
        ReDim NHH2(upNHH2)        'Numérotation
        Declin = JP_JAN_NOV * cMaE
        For pc = 1 To NbHeures2 'Pour Toutes les Heures
            HeureDemandée = (n1 + 1500 * (pc - 1)) / 1500 * 15 'Heure Légale Demandée
            LgCorecte = LgCor * (180 / JP_Pi) ' DEGREES 
            ' As in the first label loop, Hgreen keeps the value from the last segment parsed,
            ' here J = 96 of the lgEAbr2 loop, and FlagGreenwich is not used.
            If Math.Abs(Longitude) <= JP_Pi / 18 Then
                LgAdd = Hgreen + LgCorecte 'EN DEGREES 15
                HAHo2 = HeureDemandée - LgAdd 'EN DEGREES 15
            End If
            If Math.Abs(Longitude) > JP_Pi / 18 Then
                HAHo2 = HeureDemandée - Hgreen
            End If
            CotAnHo = 1 / Math.Tan(HAHo2 * (JP_Pi / 180))
            TanAtab = CosLat / ((CosDec * cotAnHo) + (SinDec * SinLat))
            Atab = -Math.Atan(TanAtab) * (180 / JP_Pi)   'EN DEG
            ' Origine and folding follow the second-pass rules, and the supplement on Alt applies
            ' without the hour-angle test.
            If HAHo2 <= 180 And Atab > 0 Then
                Origine = 180
                FlagRapporteurExtraS = True
            End If
            If HAHo2 > 180 And Atab < 0 Then Origine = 180
            If HAHo2 > 180 And Atab >= 0 Then Origine = 0
            Gisement = Origine + Atab
            Atab = -Atab
            AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))  'EN RADIANS
            If HAHo2 > 180 And Atab > 0 Then Atab = -((90) + ((90) - Atab))
            If HAHo2 <= 180 And Atab < 0 Then Atab = 90 + Atab + 90
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * (JP_Pi / 180)))
            SinAHo = AtSst - (Atab * (JP_Pi / 180))
            ProjSst = Sst * Math.Sin(SinAHo)  ' Projection SST/ Rd Alidade en Cm.
            Std = Sst * Math.Cos(SinAHo)  ' Projection SST/ St en Cm.
            Dstd = Math.Sqrt(ProjSst ^ 2 + Sd ^ 2)     ' Long. Style Distorsionnée en Cm.
            Alt = Math.Abs(Math.Atan(Dstd / Std))  ' Hauteur de Soleil EN RADIANS
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Alt = JP_Pi - Alt

            Alidade = Alt + (Declin * (JP_Pi / 180))   'EN RADIANS
            Rdec = (Dstd * Math.Tan(Alidade)) + Std   'En CM.
            Xr = Rdec * Math.Sin(Gisement * (JP_Pi / 180))
            Yr = Rdec * Math.Cos(Gisement * (JP_Pi / 180))
            ' Same label window as NHH, but a label is dropped for any Xr < 0 rather than for the
            ' Xr > 0, Yr > -St/2 quarter.
            If Xr <= X1 Or Xr >= XrDec Then
                NHH2(pc).X = 0
                NHH2(pc).y = 0
            End If
            If Xr > X1 And Xr < XrDec Then
                ' Example: HeureDemandée = 135 gives Heure = 9.
                NHH2(pc).Heure = HeureDemandée / 15
                NHH2(pc).X = Xr
                NHH2(pc).y = Yr
                If Yr > ySd Then
                    NHH2(pc).Heure = Nothing
                    NHH2(pc).X = 0
                    NHH2(pc).y = 0
                End If
                If Yr > LigneSupSd Then
                    NHH2(pc).Heure = Nothing
                    NHH2(pc).X = 0
                    NHH2(pc).y = 0
                End If
                If Yr < y1 Then
                    NHH2(pc).Heure = Nothing
                    NHH2(pc).X = 0
                    NHH2(pc).y = 0
                End If
                If Xr < 0 Then
                    NHH2(pc).Heure = Nothing
                    NHH2(pc).X = 0
                    NHH2(pc).y = 0
                End If
            End If
        Next pc 'Prochain Segment

    End Sub
End Class
