' Computes the points of the legal-time hour lines, the seasonal hour lines and the hour-label
' positions for the ESTh part of a Northern Hemisphere dial. One method does this in three passes,
' and each pass runs the same chain. An hour and an EqTpHL date entry give a corrected hour angle
' and a declination. These give a shadow bearing (Gisement) and a length (TanC), and those give X
' and Y on the dial. The two line passes each fill a "br" array, limited by shadow length and
' horizon, and an "hh" array clipped to the dial box taken from DssTabH. The intermediate angles
' are kept in form-level fields, and TableauHeuresLégales and MiseAJourTableauHeuresLégales run
' before the hour range is read.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In every output array a rejected point is left at (0, 0) rather than removed.
    ''' </summary>
    Private Sub HeuresLégalesHémiNORDfaceNORDESThh()
        'Ajout Heures légales type Hémisphère Nord bipartite face Nord, vers ESTh et ESTh
        Dim i As Integer, j As Integer, kEA As Integer
        Dim AnHo As Long, Ho1 As Long
        Dim Heure As Double = 0
        Dim KAt As Double, TanC As Double
        Dim sTx1 As String = ""
        Dim sTx2 As String = ""
        Dim sTx3 As String = ""
        Dim dH As Double = 0
        Dim cH As Double = 0
        Dim Eq1 As Boolean = False
        Dim X As Double, Y As Double
        Dim AbsisseMaxiESTh As Single
        Dim AbsisseMiniESTh As Single
        Dim OrdonneeMiniLigneEquin As Single, OrdonneeMaxLigneSolstice As Single
        Dim tDec As Double, T_FP As Double, Asst As Double, Bsst As Double, Csst As Double, asId As Double, asIh1 As Double, TanK As Double
        ' The clipping box is read from DssTabH before anything else: entries 1 and 4 give the X
        ' limits, entry 1 the lowest Y and entry 2 the highest Y. DssTabH must therefore already
        ' be filled when this method runs.
        AbsisseMiniESTh = DssTabH(1).x1
        AbsisseMaxiESTh = DssTabH(4).x1
        OrdonneeMiniLigneEquin = DssTabH(1).y1
        OrdonneeMaxLigneSolstice = DssTabH(2).y2
        'Définit (Tableau lg de l'équation du temps(min)*4) selon le type (ES et Te) ajuste 48 x Heures légales
        TableauHeuresLégales()
        'Détermine le nombre de colonne du tableau des lignes horaires
        MiseAJourTableauHeuresLégales()
        ' LgMinTrans and LgMaxTrans are read only after the two table calls above. In their units
        ' 1500 make one hour, as the hour-angle formula in each loop shows.
        AnHo = CLng(LgMinTrans)
        Ho1 = CLng(LgMaxTrans)
        ' AnHo rises to the next multiple of 1500 unless it already is one, e.g. 10200 -> 10500
        ' while 9000 stays 9000.
        Dim UpAnho As Double = Fix(AnHo / 1500) * 1500
        If UpAnho < AnHo Then
            AnHo = CLng(Fix(AnHo / 1500) * 1500) + 1500
            ' Example: LgMinTrans 10200 with LgMaxTrans 24000 gives AnHo 10500 and NbHeures (24000
            ' − 10500)/1500 + 1 = 10.
            NbHeures = (Ho1 - AnHo) / 1500 + 1
        End If
        If UpAnho >= AnHo Then
            AnHo = CLng(Fix(AnHo / 1500) * 1500)
            NbHeures = (Ho1 - AnHo) / 1500 + 1
        End If
        ' When Ho1 is not a multiple of 1500 it is cut down to one and NbHeures is recomputed. For
        ' example, 25000 becomes 24000, which with AnHo 10500 gives 10 rows.
        Dim UpHo1 As Double = Fix(Ho1 / 1500) * 1500
        If UpHo1 < Ho1 Then
            Ho1 = Fix(Ho1 / 1500) * 1500
            NbHeures = (Ho1 - AnHo) / 1500 + 1
        End If
        ' This test is also true right after the cut above, so Ho1 always ends one 1500 step above
        ' its rounded-down value. NbHeures is not changed here and keeps the count set earlier.
        If UpHo1 >= Ho1 Then
            Ho1 = CLng(Fix(Ho1 / 1500) * 1500) + 1500
        End If
        ' ReDim bounds are inclusive, so rows 0..NbHeures and columns 0..48 exist. The loops use
        ' only rows 1..NbHeures (one per hour) and columns 1..48 (one per EqTpHL entry).
        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)
        For i = 1 To NbHeures
            ' There are 1500 units per hour and 15° per hour, so AnHo 10500 gives 105° for i = 1
            ' and 120° for i = 2.
            HeureDemandée = (AnHo + 1500 * (i - 1)) / 1500 * 15
            ' LgCor is converted from radians to degrees. It only matters in the near-meridian
            ' branch below.
            tDec = LgCor * 180 / JP_Pi
            For j = 1 To 48
                ' EqCorrection is split by its length. Six characters give a two-character signed
                ' whole part plus characters 4–5. Seven characters give three characters plus
                ' characters 5–6. Any other length leaves sTx2 and sTx3 holding the previous
                ' entry's values.
                If Len(EqTpHL(j).EqCorrection) = 6 Then
                    sTx2 = Mid$(EqTpHL(j).EqCorrection, 1, 2)
                    sTx3 = Mid$(EqTpHL(j).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(j).EqCorrection) = 7 Then
                    sTx2 = Mid$(EqTpHL(j).EqCorrection, 1, 3)
                    sTx3 = Mid$(EqTpHL(j).EqCorrection, 5, 2)
                End If
                Tx2 = sTx2
                Tx3 = sTx3
                If Val(Tx2) >= 0 Then Eq1 = False
                If Val(Tx2) < 0 Then Eq1 = True
                ' Val("-0") is 0, so this test is what keeps the minus sign of a negative
                ' correction smaller than one minute.
                If Tx2 = "-0" Then Eq1 = True
                ' Minutes and seconds of time become degrees at 15° per hour. For example, "-3"
                ' and "30" give 0.75 + 0.125 = 0.875, which is negated to −0.875.
                dH = (Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60))
                If Eq1 = True Then
                    dH = -dH
                    Eq1 = False
                End If
                ' Longitude is in radians. Within 10° the LgCor term is subtracted together with
                ' dH; beyond that, only dH is subtracted.
                If Math.Abs(Longitude) <= 10 / 180 * JP_Pi Then
                    T_FP = dH + tDec
                    Heure = HeureDemandée - T_FP
                End If
                If Math.Abs(Longitude) > 10 / 180 * JP_Pi Then Heure = HeureDemandée - dH
                ' The declination string is split the same way, degrees then minutes, and sTx2 is
                ' reused to hold the minutes.
                If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                    sTx1 = Mid$(EqTpHL(j).EqDeclinaison, 1, 2)
                    sTx2 = Mid$(EqTpHL(j).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                    sTx1 = Mid$(EqTpHL(j).EqDeclinaison, 1, 3)
                    sTx2 = Mid$(EqTpHL(j).EqDeclinaison, 5, 2)
                End If
                Tx1 = sTx1
                Tx2 = sTx2
                If Val(Tx1) < 0 Then cH = Val(Tx1) - Val(Tx2) / 60
                If Val(Tx1) >= 0 Then cH = Val(Tx1) + Val(Tx2) / 60
                ' For "-0" with minutes "30", the line above gives +0.5 and this line turns it
                ' into −0.5.
                If Tx1 = "-0" Then cH = -(Val(Tx1) + Val(Tx2) / 60)
                cH *= cMaE
                ' This is the cotangent of the hour angle. When flagGreenwich is set, EpsiGrw (in
                ' radians) is added to the angle first.
                CotAnHo = 1 / Math.Tan(Heure / 180 * JP_Pi)
                If flagGreenwich Then CotAnHo = 1 / Math.Tan(Heure / 180 * JP_Pi + EpsiGrw)
                ' Atan returns Atab within ±90°, so Origine is needed to place the bearing in the
                ' correct half turn.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab) * 180 / JP_Pi
                If Atab >= 0 Then Origine = 0
                If Atab < 0 Then Origine = 180
                If Heure > 180 And Atab > 0 Then Origine = 180
                ' Example: Atab −30 gives Origine 180 and Gisement 150, while Heure 200 with Atab
                ' 20 gives Gisement 200. Tx1 keeps the whole degrees of Gisement for the 270° test
                ' below.
                Gisement = Origine + Atab
                Tx1 = Int(Math.Abs(Gisement))
                ' Atab is remapped after Gisement is taken, e.g. -30 becomes 150.
                If Heure > 180 And Atab > 0 Then Atab = 180 + Atab
                If Atab < 0 Then Atab = 90 + Atab + 90
                ' The horizon limit on shadow length is DeltaHorizon divided by the cosine of the
                ' remapped azimuth, taken as a positive value. It grows very large when that
                ' cosine nears 0.
                LimiteHorizon = (Math.Abs(DeltaHorizon / (Math.Cos(Atab * JP_Pi / 180))))
                ' Après obtention de l'azimut(Atab)
                ' Calcul longueur de la projection verticale de la partie du gnomon en arrière du style
                ' Calcul de la partie du gnomon en avant du style et de la longueur de la projection verticale
                asId = (Atab) * JP_Pi / 180
                ' The gnomon offset Sst is split along and across the direction given by AtSst
                ' minus the azimuth. The across part is then combined with Sd to give Csst.
                asIh1 = AtSst - asId
                Asst = Sst * Math.Sin(asIh1)
                Bsst = Sst * Math.Cos(asIh1)
                Csst = Math.Sqrt(Asst ^ 2 + Sd ^ 2)
                ' KAt is the angle whose tangent is Csst/Bsst. It is replaced by its supplement
                ' when the bearing lies 90° or more from RécupPosStyle.
                KAt = Math.Abs(Math.Atan(Csst / Bsst))
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                    KAt = JP_Pi - KAt
                End If
                ' The declination is converted to radians and subtracted. TanC, the shadow length
                ' along the bearing, then gives X through the sine of Gisement and Y through its
                ' cosine.
                TanK = KAt - cH * JP_Pi / 180
                TanC = Csst * Math.Tan(TanK) + Bsst
                X = TanC * Math.Sin(Gisement * JP_Pi / 180)
                Y = TanC * Math.Cos(Gisement * JP_Pi / 180)
                ' These tests are tried in order and the first match rejects the point: shadow too
                ' long, negative length, or beyond the horizon limit for bearings of 270° or more
                ' or up to 90°. Only kept points receive EqTpHL's R, V and B; rejected ones keep
                ' the zero colour left by ReDim.
                If TanC > LimRDec Then 'Longueur d'ombre supérieure à 4 mètres
                    LgHPbr(i, j).X = 0 : LgHPbr(i, j).Y = 0
                ElseIf TanC < 0 Then
                    LgHPbr(i, j).X = 0 : LgHPbr(i, j).Y = 0
                ElseIf TanC > LimiteHorizon And CInt(Tx1) >= 270 Then
                    LgHPbr(i, j).X = 0 : LgHPbr(i, j).Y = 0
                ElseIf TanC > LimiteHorizon And CSng(Gisement * JP_Pi / 180) <= JP_Pi / 2 Then
                    LgHPbr(i, j).X = 0 : LgHPbr(i, j).Y = 0
                Else
                    LgHPbr(i, j).X = X : LgHPbr(i, j).Y = Y
                    LgHPbr(i, j).R = EqTpHL(j).R : LgHPbr(i, j).V = EqTpHL(j).V : LgHPbr(i, j).B = EqTpHL(j).B
                End If
                'HORS cadran ESTh
                If X <= AbsisseMiniESTh Or X >= AbsisseMaxiESTh Then
                    LgHPhh(i, j).X = 0 : LgHPhh(i, j).Y = 0
                End If
                ' The hh copy ignores the br tests and uses only the dial box. X must lie strictly
                ' inside the ESTh limits, and Y may not be above ySd, above the solstice line or
                ' below the equinox line. A point with negative X and Y above −St/2 is also
                ' dropped. Each test can only zero the point, so their order does not matter.
                If X > AbsisseMiniESTh And X < AbsisseMaxiESTh Then
                    LgHPhh(i, j).X = X : LgHPhh(i, j).Y = Y
                    LgHPhh(i, j).R = EqTpHL(j).R : LgHPhh(i, j).V = EqTpHL(j).V : LgHPhh(i, j).B = EqTpHL(j).B
                    If Y > ySd Then
                        LgHPhh(i, j).X = 0 : LgHPhh(i, j).Y = 0
                    End If
                    If Y > OrdonneeMaxLigneSolstice Then
                        LgHPhh(i, j).X = 0 : LgHPhh(i, j).Y = 0
                    End If
                    If Y < OrdonneeMiniLigneEquin Then
                        LgHPhh(i, j).X = 0 : LgHPhh(i, j).Y = 0
                    End If
                    If X < 0 And Y > -St / 2 Then 'AjoutStyle En Retrait > En Saillie
                        LgHPhh(i, j).X = 0 : LgHPhh(i, j).Y = 0
                    End If
                End If
            Next
        Next
        'Création lg heures saisonnières  Hémisphère Nord
        kEA = 1
        ' A bound of 49 fits j from 48 to 96, which is 49 entries stored at kEA 1..49. Entry 48 is
        ' therefore used in both passes.
        ReDim lgEAbr(NbHeures, 49) : ReDim lgEAhh(NbHeures, 49)
        ' This pass repeats the per-point chain above unchanged, only on EqTpHL entries 48 to 96
        ' and with different output arrays.
        For i = 1 To NbHeures
            HeureDemandée = (AnHo + 1500 * (i - 1)) / 1500 * 15
            tDec = LgCor * 180 / JP_Pi
            For j = 48 To 96
                If Len(EqTpHL(j).EqCorrection) = 6 Then
                    sTx2 = Mid$(EqTpHL(j).EqCorrection, 1, 2)
                    sTx3 = Mid$(EqTpHL(j).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(j).EqCorrection) = 7 Then
                    sTx2 = Mid$(EqTpHL(j).EqCorrection, 1, 3)
                    sTx3 = Mid$(EqTpHL(j).EqCorrection, 5, 2)
                End If
                Tx2 = sTx2
                Tx3 = sTx3
                If Val(Tx2) >= 0 Then Eq1 = False
                If Val(Tx2) < 0 Then Eq1 = True
                If Tx2 = "-0" Then Eq1 = True
                dH = (Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60))
                If Eq1 = True Then
                    dH = -dH
                    Eq1 = False
                End If
                If Math.Abs(Longitude) <= 10 / 180 * JP_Pi Then
                    T_FP = dH + tDec
                    Heure = HeureDemandée - T_FP
                End If
                If Math.Abs(Longitude) > 10 / 180 * JP_Pi Then Heure = HeureDemandée - dH
                If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                    sTx1 = Mid$(EqTpHL(j).EqDeclinaison, 1, 2)
                    sTx2 = Mid$(EqTpHL(j).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                    sTx1 = Mid$(EqTpHL(j).EqDeclinaison, 1, 3)
                    sTx2 = Mid$(EqTpHL(j).EqDeclinaison, 5, 2)
                End If
                Tx1 = sTx1
                Tx2 = sTx2
                If Val(Tx1) < 0 Then cH = Val(Tx1) - Val(Tx2) / 60
                If Val(Tx1) >= 0 Then cH = Val(Tx1) + Val(Tx2) / 60
                If Tx1 = "-0" Then cH = -(Val(Tx1) + Val(Tx2) / 60)
                cH *= cMaE
                CotAnHo = 1 / Math.Tan(Heure / 180 * JP_Pi)
                If flagGreenwich Then CotAnHo = 1 / Math.Tan(Heure / 180 * JP_Pi + EpsiGrw)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab) * 180 / JP_Pi
                If Atab >= 0 Then Origine = 0
                If Atab < 0 Then Origine = 180
                If Heure > 180 And Atab > 0 Then Origine = 180
                Gisement = Origine + Atab
                Tx1 = Int(Math.Abs(Gisement))
                If Heure > 180 And Atab > 0 Then Atab = 180 + Atab
                If Atab < 0 Then Atab = 90 + Atab + 90
                LimiteHorizon = (Math.Abs(DeltaHorizon / (Math.Cos(Atab * JP_Pi / 180))))
                ' Après obtention de l'azimut(Atab)
                ' Calcul longueur de la projection verticale de la partie du gnomon en arrière du style
                ' Calcul de la partie du gnomon en avant du style et de la longueur de la projection verticale
                asId = (Atab) * JP_Pi / 180
                asIh1 = AtSst - asId
                Asst = Sst * Math.Sin(asIh1)
                Bsst = Sst * Math.Cos(asIh1)
                Csst = Math.Sqrt(Asst ^ 2 + Sd ^ 2)
                KAt = Math.Abs(Math.Atan(Csst / Bsst))
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                    KAt = JP_Pi - KAt
                End If
                TanK = KAt - cH * JP_Pi / 180
                TanC = Csst * Math.Tan(TanK) + Bsst
                X = TanC * Math.Sin(Gisement * JP_Pi / 180)
                Y = TanC * Math.Cos(Gisement * JP_Pi / 180)
                If TanC > LimRDec Then 'Longueur d'ombre supérieure à 4 mètres
                    lgEAbr(i, kEA).X = 0 : lgEAbr(i, kEA).Y = 0
                ElseIf TanC < 0 Then
                    lgEAbr(i, kEA).X = 0 : lgEAbr(i, kEA).Y = 0
                ElseIf TanC > LimiteHorizon And CInt(Tx1) >= 270 Then
                    lgEAbr(i, kEA).X = 0 : lgEAbr(i, kEA).Y = 0
                ElseIf TanC > LimiteHorizon And CSng(Gisement * JP_Pi / 180) <= JP_Pi / 2 Then
                    lgEAbr(i, kEA).X = 0 : lgEAbr(i, kEA).Y = 0
                Else
                    lgEAbr(i, kEA).X = X : lgEAbr(i, kEA).Y = Y
                    lgEAbr(i, kEA).R = EqTpHL(j).R : lgEAbr(i, kEA).V = EqTpHL(j).V : lgEAbr(i, kEA).B = EqTpHL(j).B
                End If
                'HORS cadran ESTh (La date du solstice de juin doit au moins figurée par un trait sur le cadran). Normalement à moins d'une erreur volontaire il n'y a pas de trait HORS CADRAN dans les graveurs
                'Possibilité de faire des essais
                If X <= AbsisseMiniESTh Or X >= AbsisseMaxiESTh Then
                    lgEAhh(i, kEA).X = 0 : lgEAhh(i, kEA).Y = 0
                End If
                If X > AbsisseMiniESTh And X < AbsisseMaxiESTh Then
                    lgEAhh(i, kEA).X = X : lgEAhh(i, kEA).Y = Y
                    lgEAhh(i, kEA).R = EqTpHL(j).R : lgEAhh(i, kEA).V = EqTpHL(j).V : lgEAhh(i, kEA).B = EqTpHL(j).B
                    If Y > ySd Then 'HORS SEJOURequinoxe du CADRANESTh
                        lgEAhh(i, kEA).X = 0 : lgEAhh(i, kEA).Y = 0
                    End If
                    If Y > OrdonneeMaxLigneSolstice Then 'HORS SEJOURsolstice CADRANESTh
                        lgEAhh(i, kEA).X = 0 : lgEAhh(i, kEA).Y = 0
                    End If
                    If Y < OrdonneeMiniLigneEquin Then 'HORS SEJOURequinoxe CADRANESTh
                        lgEAhh(i, kEA).X = 0 : lgEAhh(i, kEA).Y = 0
                    End If
                    If X < 0 And Y > -St / 2 Then 'AjoutStyle En Retrait > En Saillie
                        lgEAhh(i, kEA).X = 0 : lgEAhh(i, kEA).Y = 0
                    End If
                End If
                ' kEA counts the columns within one hour row and is reset to 1 after each row.
                kEA += 1
            Next
            kEA = 1
        Next
        'Création des indications de l'heure: base du calcul JP_MAI_JUIL
        upNHH = NbHeures
        ' Indices 1..NbHeures are written, one per hour line; index 0 keeps Heure = Nothing.
        ReDim NHH(0 To upNHH)
        ' Calculer le tableau de données en Hémisphère nord.
        cH = JP_MAI_JUIL * cMaE
        ' There is one label point per hour, all at the fixed declination JP_MAI_JUIL scaled by
        ' cMaE set just above, so no inner date loop is needed.
        For i = 1 To NbHeures
            HeureDemandée = (AnHo + 1500 * (i - 1)) / 1500 * 15
            tDec = LgCor * 180 / JP_Pi 'tDec est nécessaire uniquement si Longitude<>0
            ' dH is not recomputed here; it still holds the correction parsed for EqTpHL entry 96
            ' in the previous pass, and every label uses that value.
            If Math.Abs(Longitude) <= 10 / 180 * JP_Pi Then
                T_FP = dH + tDec
                Heure = HeureDemandée - T_FP
            End If
            If Math.Abs(Longitude) > 10 / 180 * JP_Pi Then Heure = HeureDemandée - dH
            CotAnHo = 1 / Math.Tan(Heure / 180 * JP_Pi)
            If flagGreenwich Then CotAnHo = 1 / Math.Tan(Heure / 180 * JP_Pi + EpsiGrw)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * 180 / JP_Pi
            If Atab >= 0 Then Origine = 0
            If Atab < 0 Then Origine = 180
            If Heure > 180 And Atab > 0 Then Origine = 180
            Gisement = Origine + Atab
            If Heure > 180 And Atab > 0 Then Atab = 180 + Atab
            If Atab < 0 Then Atab = 90 + Atab + 90
            LimiteHorizon = (Math.Abs(DeltaHorizon / (Math.Cos(Atab * JP_Pi / 180))))
            ' Après obtention de l'azimut(Atab)
            ' Calcul longueur de la projection verticale de la partie du gnomon en arrière du style
            ' Calcul de la partie du gnomon en avant du style et de la longueur de la projection verticale
            asId = (Atab) * JP_Pi / 180
            asIh1 = AtSst - asId
            Asst = Sst * Math.Sin(asIh1)
            Bsst = Sst * Math.Cos(asIh1)
            Csst = Math.Sqrt(Asst ^ 2 + Sd ^ 2)
            KAt = Math.Abs(Math.Atan(Csst / Bsst))
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                KAt = JP_Pi - KAt
            End If
            ' The same gnomon chain as in the line passes gives the label position for this hour,
            ' but without the length and horizon tests.
            TanK = KAt - cH * JP_Pi / 180
            TanC = Csst * Math.Tan(TanK) + Bsst
            X = TanC * Math.Sin(Gisement * JP_Pi / 180)
            Y = TanC * Math.Cos(Gisement * JP_Pi / 180)
            ' When X is outside the limits, only X and Y are zeroed; Heure stays Nothing from the
            ' ReDim.
            If X <= AbsisseMiniESTh Or X >= AbsisseMaxiESTh Then
                NHH(i).X = 0 : NHH(i).Y = 0
            End If
            If X > AbsisseMiniESTh And X < AbsisseMaxiESTh Then
                ' The label text is the hour number; for example, 105° gives "7". Points above ySd
                ' or the solstice line, or below the equinox line, lose their text and are zeroed.
                ' The negative-X style test used by the line passes is not applied here.
                NHH(i).Heure = CStr(HeureDemandée / 15) : NHH(i).X = X : NHH(i).Y = Y
                If Y > ySd Then
                    NHH(i).Heure = Nothing : NHH(i).X = 0 : NHH(i).Y = 0
                End If
                If Y > OrdonneeMaxLigneSolstice Then
                    NHH(i).Heure = Nothing : NHH(i).X = 0 : NHH(i).Y = 0
                End If
                If Y < OrdonneeMiniLigneEquin Then
                    NHH(i).Heure = Nothing : NHH(i).X = 0 : NHH(i).Y = 0
                End If
            End If
        Next
    End Sub

End Class
