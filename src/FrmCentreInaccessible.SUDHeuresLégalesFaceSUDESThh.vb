' Computes the plotted points of the hour lines for a dial whose centre lies off the table, for a
' range of hour steps of 1500. For each hour step and each entry of EqTpHL, it subtracts the
' entry's time correction from the requested hour to get an hour angle f, and turns f into a sun
' azimuth. It then places the shadow point from the centre (XcentreINAC, YcentreINAC) chosen by
' the abCENTREposition routines, keeping it only if it falls on the table. Three passes fill three
' sets of arrays: entries 1–48 go into LgHPhh/LgHPbr, entries 48–96 into lgEAhh/lgEAbr, and one
' point per hour at the fixed declination JP_MAR_SEP goes into NHH. Many intermediates (Atab,
' Origine, Azimuth, Tx1–Tx3, f's inputs) are form-level fields shared with the other routines.
Imports System.Math


Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    Private Sub SUDHeuresLégalesFaceSUDESThh()
        Dim f As Double
        Dim alpha As Double
        Dim ProjSousStyle As Double
        Dim DistanceCentre As Double
        Dim Sinus As Double
        Dim gamma As Double
        Dim delta As Double
        Dim j As Integer
        Dim k As Integer
        Dim LgMinTranslaté As Long
        Dim LgMaxTranslaté As Long
        Dim ÉqHa0 As Double
        Dim Declinaisontx1 As String = ""
        Dim Correctiontx1 As String = ""
        Dim Correctiontx2 As String = ""
        ' Both table routines run before LgMinTrans, LgMaxTrans and EqTpHL are read below; the
        ' loops index EqTpHL up to 96, so the table must reach at least that index.
        Call TableauHeuresLégales()
        Call MiseAjourDuTableauHeuresLégales()
        LGmin = LgMinTrans
        LGmax = LgMaxTrans
        'arrondi de LGmin et LGmax au multiple de 15 minutes supérieur
        Dim arrondi As Double = Fix(LGmin / 1500) * 1500
        ' Fix truncates toward zero, so LGmin moves up to the next multiple of 1500 unless it
        ' already is one: 1600 gives 3000, 3000 stays 3000, and -2000 gives -1500.
        If arrondi < LGmin Then
            LGmin = Fix(LGmin / 1500) * 1500 + 1500
        End If
        If arrondi >= LGmin Then
            LGmin = Fix(LGmin / 1500) * 1500
            'LGmin reste égal à lui-même
        End If
        'arrondi de LGmax au multiple de 15 minutes inférieur
        Dim arrondi2 As Double = Fix(LGmax / 1500) * 1500
        If arrondi2 < LGmax Then
            LGmax = Fix(LGmax / 1500) * 1500
        End If
        If arrondi2 >= LGmax Then
            LGmax = Fix(LGmax / 1500) * 1500 + 1500
        End If
        Dim CorHa As Double
        LgMinTranslaté = LGmin
        LgMaxTranslaté = LGmax
        ' Counts the multiples of 1500 from LGmin to LGmax inclusive, e.g. 3000 to 7500 gives
        ' (4500 / 1500) + 1 = 4 hour steps.
        NbHeures = (LGmax - LGmin) / 1500 + 1
        ' VB upper bounds are inclusive, so these arrays run 0..NbHeures by 0..48; the loops fill
        ' from index 1, leaving row and column 0 at their defaults.
        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)
        Dim CorrectionSigneNeg As Boolean
        Dim CorHa0 As Double
        Dim Décl0 As Double
        Dim longueur As Double
        Dim XX As Double
        Dim YY As Double
        For k = 1 To NbHeures
            ' Each step of k adds 15 to HeureDemandée: with LgMinTranslaté = 3000, k = 1 gives 30
            ' and k = 2 gives 45.
            HeureDemandée = ((LgMinTranslaté + 1500 * (k - 1)) / 1500) * 15
            ' LgCor is converted from radians to degrees so it can be subtracted from
            ' HeureDemandée in the same unit.
            CorHa = LgCor * (180 / pi)
            For j = 1 To 48
                'correction Longitudes Est, Ouest
                If Len(EqTpHL(j).EqCorrection) = 6 Then
                    ' A 6-character entry yields fields at positions 1–2 and 4–5, and a
                    ' 7-character entry yields fields at 1–3 and 5–6; any other length leaves both
                    ' fields as they were for the previous entry.
                    Correctiontx1 = Mid$(EqTpHL(j).EqCorrection, 1, 2)
                    Correctiontx2 = Mid$(EqTpHL(j).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(j).EqCorrection) = 7 Then
                    Correctiontx1 = Mid$(EqTpHL(j).EqCorrection, 1, 3)
                    Correctiontx2 = Mid$(EqTpHL(j).EqCorrection, 5, 2)
                End If
                Tx2 = Correctiontx1
                Tx3 = Correctiontx2
                ' Val("-0") is 0, so a negative sign on a zero first field is only caught by the
                ' string comparison.
                If Val(Tx2) >= 0 Then CorrectionSigneNeg = False
                If Val(Tx2) < 0 Then CorrectionSigneNeg = True
                If Tx2 = "-0" Then CorrectionSigneNeg = True
                ' Treats the first field as minutes and the second as seconds of time, at 15
                ' degrees per hour: "-14" and "30" give 3.5 + 0.125 = 3.625, then -3.625 after the
                ' sign is applied.
                CorHa0 = Abs((Val(Tx2) / 60) * 15) + Abs(((Val(Tx3) / 60) * 15) / 60)
                If CorrectionSigneNeg = True Then
                    CorHa0 = -1 * CorHa0
                    CorrectionSigneNeg = False
                End If
                ' The two tests cover all longitudes: within 10 degrees of zero, the longitude
                ' correction CorHa is added to the entry's correction; beyond that, only CorHa0 is
                ' subtracted.
                If (Abs(Longitude)) <= (10 * (pi / 180)) Then
                    ÉqHa0 = CorHa0 + CorHa
                    f = HeureDemandée - ÉqHa0
                End If
                If (Abs(Longitude)) > (10 * (pi / 180)) Then f = HeureDemandée - CorHa0
                'correction angulaire déclinaison
                If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                    ' Same field layout as the correction: degrees, then minutes.
                    Declinaisontx1 = Mid$(EqTpHL(j).EqDeclinaison, 1, 2)
                    Correctiontx1 = Mid$(EqTpHL(j).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                    Declinaisontx1 = Mid$(EqTpHL(j).EqDeclinaison, 1, 3)
                    Correctiontx1 = Mid$(EqTpHL(j).EqDeclinaison, 5, 2)
                End If
                Tx1 = Declinaisontx1
                Tx2 = Correctiontx1
                ' Minutes take the sign of the degree field, so "-5" and "30" give -5.5.
                If Val(Tx1) < 0 Then
                    Décl0 = Val(Tx1) - ((Val(Tx2)) / 60)
                End If
                If Val(Tx1) >= 0 Then Décl0 = Val(Tx1) + ((Val(Tx2)) / 60)
                ' "-0" passes the >= 0 test above as +minutes, so it is negated here: "-0" and
                ' "30" give -0.5.
                If Tx1 = "-0" Then
                    Décl0 = -1 * (Val(Tx1) + ((Val(Tx2)) / 60))
                End If
                ' Décl0 stays in degrees after scaling by cMaE and is converted to radians only
                ' where delta is formed.
                Décl0 = Décl0 * cMaE
                ' At f = 0, Tan gives 0 and 1/0 is +Infinity for Double. With a positive CosDec,
                ' TanAtab becomes 0, Atab is zero, and Origine is pi.
                CotAnHo = 1 / Tan(f * (pi / 180))
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Atan(TanAtab)
                ' Atab lies in (-pi/2, pi/2), so the four cases put Azimuth in separate
                ' quarter-turns: (3pi/2, 2pi), [pi, 3pi/2), (pi/2, pi) and [0, pi/2).
                If f < 180 And Atab < 0 Then Origine = 2 * pi
                If f <= 180 And Atab >= 0 Then Origine = pi
                If f > 180 And Atab < 0 Then Origine = pi
                If f > 180 And Atab >= 0 Then Origine = 0
                Azimuth = Origine + Atab
                Atab = (-Atab) 'azimut horaire du soleil avec le signe et corrigé
                AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))
                ' After the sign flip, adding pi to negative values brings Atab into [0, pi). For
                ' f above 180, a further pi is added, moving it into (pi, 2pi).
                If Atab < 0 Then Atab = Atab + pi
                If ((f > 180) And (Atab > 0)) Then Atab = Atab + pi
                ' AtSst uses the Déclinaison field, not the per-entry Décl0.
                alpha = AtSst - Atab
                ProjSousStyle = SousStyleinac * Sin(alpha)
                Sinus = SousStyleinac * Cos(alpha)
                ' ProjSousStyle and Sinus split SousStyleinac along alpha; DistanceCentre is the
                ' hypotenuse with StyleDroitinac.
                DistanceCentre = Sqrt((Abs(ProjSousStyle) ^ 2) + (StyleDroitinac ^ 2))
                ' If Sinus is 0, the Double division gives Infinity and gamma becomes pi/2; Abs
                ' keeps gamma in [0, pi/2].
                gamma = Abs(Atan(DistanceCentre / Sinus))
                ' When the sun's azimuth is a quarter-turn or more from PosStyleRécup, the
                ' supplement is used, e.g. 0.3 becomes about 2.84.
                If Abs(PosStyleRécup - Azimuth) >= (pi / 2) Then gamma = pi - gamma
                ' Only values 2 to 8 call a centre routine; others leave XcentreINAC and
                ' YcentreINAC as they were. A set flagCalculRefusé, tested right after, leaves the
                ' whole method at once, with arrays holding only the points already computed.
                If CentrePosition = 2 Then
                    Call abCENTREposition2()
                End If
                If CentrePosition = 3 Then
                    Call abCENTREposition3()
                End If
                If CentrePosition = 4 Then
                    Call abCENTREposition4()
                End If
                If CentrePosition = 5 Then
                    Call abCENTREposition5()
                End If
                If CentrePosition = 6 Then
                    Call abCENTREPosition6()
                End If
                If CentrePosition = 7 Then
                    Call abCENTREposition7()
                End If
                If CentrePosition = 8 Then
                    Call abCENTREposition8()
                End If

                'test flag
                If flagCalculRefusé = True Then Exit Sub


                Dim DistanceCentrePA As Double = Sqrt((Abs(XcentreINAC - xPA) ^ 2) + (Abs(YcentreINAC - yPA) ^ 2))
                ' Adds the entry's declination, converted to radians, to gamma.
                delta = gamma + Décl0 * (pi / 180)
                ' Tan(delta) grows without bound as delta nears pi/2, so longueur can become very
                ' large.
                longueur = (DistanceCentre * Tan(delta)) + Sinus
                ' The point lies at distance longueur from the centre, in the direction given by
                ' Atab.
                XX = XcentreINAC + longueur * Sin(-Atab)
                YY = YcentreINAC + longueur * Cos(-Atab)                          'annulation des lignes HP dont les X sont < 0 ou sont >LargeurCadre
                ' Accepts X in an open band 0.02 wider than the frame on each side: with
                ' LargeurCadre = 1, only -0.02 < XX < 1.02 is kept.
                If XX <= -0.02 Or XX >= (LargeurCadre + 0.02) Then
                    LgHPhh(k, j).X = 0.0#
                    LgHPhh(k, j).Y = 0.0#
                    LgHPbr(k, j).X = 0.0#
                    LgHPbr(k, j).Y = 0.0#
                End If
                ' An in-band point takes the entry's R, V, B colour. It is then reset to (0, 0) if
                ' Y lies above YSdC, above HauteurTable or below 0; the colour is kept even when
                ' the point is reset.
                If (XX > -0.02) And (XX < (LargeurCadre + 0.02)) Then
                    LgHPhh(k, j).X = XX
                    LgHPhh(k, j).Y = YY
                    LgHPhh(k, j).R = EqTpHL(j).R
                    LgHPhh(k, j).V = EqTpHL(j).V
                    LgHPhh(k, j).B = EqTpHL(j).B
                    LgHPbr(k, j).X = XX
                    LgHPbr(k, j).Y = YY
                    LgHPbr(k, j).R = EqTpHL(j).R
                    LgHPbr(k, j).V = EqTpHL(j).V
                    LgHPbr(k, j).B = EqTpHL(j).B
                    If YY > YSdC Then
                        LgHPhh(k, j).X = 0.0#
                        LgHPhh(k, j).Y = 0.0#
                        LgHPbr(k, j).X = 0.0#
                        LgHPbr(k, j).Y = 0.0#
                    End If
                    If YY > HauteurTable Then
                        LgHPhh(k, j).X = 0.0#
                        LgHPhh(k, j).Y = 0.0#
                        LgHPbr(k, j).X = 0.0#
                        LgHPbr(k, j).Y = 0.0#
                    End If
                    If YY < 0 Then
                        LgHPhh(k, j).X = 0.0#
                        LgHPhh(k, j).Y = 0.0#
                        LgHPbr(k, j).X = 0.0#
                        LgHPbr(k, j).Y = 0.0#
                    End If
                End If
            Next j
        Next k
        Dim l As Integer
        l = 1
        ' 49 columns because the second pass covers entries 48 through 96 inclusive; column 0 is
        ' unused.
        ReDim lgEAbr(NbHeures, 49)
        ReDim lgEAhh(NbHeures, 49)
        For k = 1 To NbHeures
            HeureDemandée = ((LgMinTranslaté + 1500 * (k - 1)) / 1500) * 15
            CorHa = LgCor * (180 / pi)
            ' Entry 48 is processed in both passes. Column l runs 1..49 alongside j, so j = 48
            ' maps to l = 1 and j = 96 to l = 49.
            For j = 48 To 96
                'correction Longitudes Est, Ouest
                If Len(EqTpHL(j).EqCorrection) = 6 Then
                    Correctiontx1 = Mid$(EqTpHL(j).EqCorrection, 1, 2)
                    Correctiontx2 = Mid$(EqTpHL(j).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(j).EqCorrection) = 7 Then
                    Correctiontx1 = Mid$(EqTpHL(j).EqCorrection, 1, 3)
                    Correctiontx2 = Mid$(EqTpHL(j).EqCorrection, 5, 2)
                End If
                Tx2 = Correctiontx1
                Tx3 = Correctiontx2
                If Val(Tx2) >= 0 Then CorrectionSigneNeg = False
                If Val(Tx2) < 0 Then CorrectionSigneNeg = True
                If Tx2 = "-0" Then CorrectionSigneNeg = True
                CorHa0 = Abs((Val(Tx2) / 60) * 15) + Abs(((Val(Tx3) / 60) * 15) / 60)
                If CorrectionSigneNeg = True Then
                    CorHa0 = -1 * CorHa0
                    CorrectionSigneNeg = False
                End If
                If (Abs(Longitude)) <= (10 * (pi / 180)) Then
                    ÉqHa0 = CorHa0 + CorHa
                    f = HeureDemandée - ÉqHa0
                End If
                If (Abs(Longitude)) > (10 * (pi / 180)) Then f = HeureDemandée - CorHa0
                'correction angulaire déclinaison
                If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                    Declinaisontx1 = Mid$(EqTpHL(j).EqDeclinaison, 1, 2)
                    Correctiontx1 = Mid$(EqTpHL(j).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                    Declinaisontx1 = Mid$(EqTpHL(j).EqDeclinaison, 1, 3)
                    Correctiontx1 = Mid$(EqTpHL(j).EqDeclinaison, 5, 2)
                End If
                Tx1 = Declinaisontx1
                Tx2 = Correctiontx1
                If Val(Tx1) < 0 Then Décl0 = Val(Tx1) - ((Val(Tx2)) / 60)
                If Val(Tx1) >= 0 Then Décl0 = Val(Tx1) + ((Val(Tx2)) / 60)
                If Tx1 = "-0" Then Décl0 = -1 * (Val(Tx1) + ((Val(Tx2)) / 60))

                ' The same parsing, azimuth and projection steps as the first pass, applied to the
                ' upper entries.
                Décl0 = Décl0 * cMaE
                CotAnHo = 1 / Tan(f * (pi / 180))
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Atan(TanAtab)
                If f < 180 And Atab < 0 Then Origine = 2 * pi
                If f <= 180 And Atab >= 0 Then Origine = pi
                If f > 180 And Atab < 0 Then Origine = pi
                If f > 180 And Atab >= 0 Then Origine = 0
                'angle entre l'azimut de l'axe style par rapport au nord et l'azimut de l'astre par rapport au nord
                Azimuth = Origine + Atab
                Atab = (-Atab) 'azimut horaire du soleil avec le signe et corrigé
                AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))
                If Atab < 0 Then Atab = Atab + pi
                If ((f > 180) And (Atab > 0)) Then Atab = Atab + pi
                alpha = AtSst - Atab 'azimut recalé sur saint style en radians

                ProjSousStyle = SousStyleinac * Sin(alpha) 'projection du sous style sur le 0 de la table modifié le 141122
                Sinus = SousStyleinac * Cos(alpha)
                DistanceCentre = Sqrt((Abs(ProjSousStyle) ^ 2) + (StyleDroitinac ^ 2)) 'distance projetée du point d'impact de l'ombre du style,'projection du style sur l'axe du soleil
                gamma = Abs(Atan(DistanceCentre / Sinus)) 'angle entre le sous style et la ligne d'ombre du soleil Point O en AutoCAD

                If Abs(PosStyleRécup - Azimuth) >= (pi / 2) Then gamma = pi - gamma


                If CentrePosition = 2 Then
                    Call abCENTREposition2()
                End If
                If CentrePosition = 3 Then
                    Call abCENTREposition3()
                End If
                If CentrePosition = 4 Then
                    Call abCENTREposition4()
                End If
                If CentrePosition = 5 Then
                    Call abCENTREposition5()
                End If
                If CentrePosition = 6 Then
                    Call abCENTREPosition6()
                End If
                If CentrePosition = 7 Then
                    Call abCENTREposition7()
                End If
                If CentrePosition = 8 Then
                    Call abCENTREposition8()
                End If

                'test flag
                If flagCalculRefusé = True Then Exit Sub

                Dim DistanceCentrePA As Double = Sqrt((Abs(XcentreINAC - xPA) ^ 2) + (Abs(YcentreINAC - yPA) ^ 2))
                delta = gamma + Décl0 * (pi / 180)
                longueur = (DistanceCentre * Tan(delta)) + Sinus
                XX = XcentreINAC + longueur * Sin(-Atab)
                YY = YcentreINAC + longueur * Cos(-Atab)                          'annulation des lignes EA dont les X sont < 0 ou sont >LargeurCadre
                ' Same X band and Y rejections as for LgHPhh/LgHPbr, but written to column l, not
                ' j.
                If XX <= -0.02 Or XX >= (LargeurCadre + 0.02) Then
                    lgEAhh(k, l).X = 0.0#
                    lgEAhh(k, l).Y = 0.0#
                    lgEAbr(k, l).X = 0.0#
                    lgEAbr(k, l).Y = 0.0#
                End If
                If (XX > -0.02) And (XX < (LargeurCadre + 0.02)) Then
                    lgEAhh(k, l).X = XX
                    lgEAhh(k, l).Y = YY
                    lgEAhh(k, l).R = EqTpHL(j).R
                    lgEAhh(k, l).V = EqTpHL(j).V
                    lgEAhh(k, l).B = EqTpHL(j).B
                    lgEAbr(k, l).X = XX
                    lgEAbr(k, l).Y = YY
                    lgEAbr(k, l).R = EqTpHL(j).R
                    lgEAbr(k, l).V = EqTpHL(j).V
                    lgEAbr(k, l).B = EqTpHL(j).B
                    If YY > YSdC Then
                        lgEAhh(k, l).X = 0.0#
                        lgEAhh(k, l).Y = 0.0#
                        lgEAbr(k, l).X = 0.0#
                        lgEAbr(k, l).Y = 0.0#
                    End If
                    If YY > HauteurTable Then
                        lgEAhh(k, l).X = 0.0#
                        lgEAhh(k, l).Y = 0.0#
                        lgEAbr(k, l).X = 0.0#
                        lgEAbr(k, l).Y = 0.0#
                    End If
                    If YY < 0 Then
                        lgEAhh(k, l).X = 0.0#
                        lgEAhh(k, l).Y = 0.0#
                        lgEAbr(k, l).X = 0.0#
                        lgEAbr(k, l).Y = 0.0#
                    End If
                End If
                l = l + 1
            Next j
            ' Restarts the column count for the next hour row.
            l = 1
        Next k
        upNHH = NbHeures
        ' One point per hour step, indexed 1..NbHeures; index 0 stays at its default.
        ReDim NHH(upNHH)
        ' A single fixed declination replaces the per-entry values, so this pass has no inner loop
        ' over EqTpHL.
        Décl0 = JP_MAR_SEP * cMaE
        For k = 1 To NbHeures
            HeureDemandée = ((LgMinTranslaté + 1500 * (k - 1)) / 1500) * 15
            CorHa = LgCor * (180 / pi)
            ' CorHa0 is not recomputed in this pass, so it holds the value last parsed, which is
            ' entry 96 of the final hour step.
            If (Abs(Longitude)) <= (10 * (pi / 180)) Then
                ÉqHa0 = CorHa0 + CorHa
                f = HeureDemandée - ÉqHa0
            End If
            If (Abs(Longitude)) > (10 * (pi / 180)) Then f = HeureDemandée - CorHa0
            CotAnHo = 1 / Tan(f * (pi / 180))
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Atan(TanAtab)
            If f < 180 And Atab < 0 Then Origine = 2 * pi
            If f <= 180 And Atab >= 0 Then Origine = pi
            If f > 180 And Atab < 0 Then Origine = pi
            If f > 180 And Atab >= 0 Then Origine = 0
            'angle entre l'azimut de l'axe style par rapport au nord et l'azimut de l'astre par rapport au nord
            Azimuth = Origine + Atab
            Atab = (-Atab) 'azimut horaire du soleil avec le signe et corrigé
            AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))
            If Atab < 0 Then Atab = Atab + pi
            If ((f > 180) And (Atab > 0)) Then Atab = Atab + pi
            alpha = AtSst - Atab

            ProjSousStyle = SousStyleinac * Sin(alpha) 'projection du sous style sur le 0 de la table modifié le 141122
            Sinus = SousStyleinac * Cos(alpha)
            DistanceCentre = Sqrt((Abs(ProjSousStyle) ^ 2) + (StyleDroitinac ^ 2)) 'distance projetée du point d'impact de l'ombre du style,'projection du style sur l'axe du soleil
            gamma = Abs(Atan(DistanceCentre / Sinus)) 'angle entre le sous style et la ligne d'ombre du soleil Point O en AutoCAD


            If Abs(PosStyleRécup - Azimuth) >= (pi / 2) Then gamma = pi - gamma

            If CentrePosition = 2 Then
                Call abCENTREposition2()
            End If
            If CentrePosition = 3 Then
                Call abCENTREposition3()
            End If
            If CentrePosition = 4 Then
                Call abCENTREposition4()
            End If
            If CentrePosition = 5 Then
                Call abCENTREposition5()
            End If
            If CentrePosition = 6 Then
                Call abCENTREPosition6()
            End If
            If CentrePosition = 7 Then
                Call abCENTREposition7()
            End If
            If CentrePosition = 8 Then
                Call abCENTREposition8()
            End If


            'test flag
            If flagCalculRefusé = True Then Exit Sub

            Dim DistanceCentrePA As Double = Sqrt((Abs(XcentreINAC - xPA) ^ 2) + (Abs(YcentreINAC - yPA) ^ 2))
            delta = gamma + Décl0 * (pi / 180)
            longueur = (DistanceCentre * Tan(delta)) + Sinus
            XX = XcentreINAC + longueur * Sin(-Atab)
            YY = YcentreINAC + longueur * Cos(-Atab)
            'annulation des lignes dont les X sont < 0 ou sont >LargeurCadre
            If XX <= -0.02 Or XX >= (LargeurCadre + 0.02) Then
                NHH(k).x = 0.0#
                NHH(k).y = 0.0#
            End If
            If (XX > -0.02) And (XX < (LargeurCadre + 0.02)) Then
                ' Heure is HeureDemandée divided back by 15, so HeureDemandée 45 stores 3. Points
                ' rejected on Y have Heure reset to Nothing. Points rejected on X never have Heure
                ' set and keep the value from ReDim.
                NHH(k).Heure = HeureDemandée / 15
                NHH(k).x = XX
                NHH(k).y = YY
                If YY > YSdC Then
                    NHH(k).Heure = Nothing
                    NHH(k).x = 0.0#
                    NHH(k).y = 0.0#
                End If
                If YY > HauteurTable Then
                    NHH(k).Heure = Nothing
                    NHH(k).x = 0.0#
                    NHH(k).y = 0.0#
                End If
                If YY < 0 Then
                    NHH(k).Heure = Nothing
                    NHH(k).x = 0.0#
                    NHH(k).y = 0.0#
                End If
            End If
        Next k
    End Sub


End Class
