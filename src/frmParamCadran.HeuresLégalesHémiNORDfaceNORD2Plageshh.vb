Partial Public Class frmParamCadran
    Inherits Form

    ''' <summary>
    ''' Fills the shadow-point tables for two ranges, LgMinTrans1 to LgMaxTrans1 and then
    ''' LgMinTrans2 to LgMaxTrans2. Each range gets three passes: EqTpHL entries 1 to 48, entries 48
    ''' to 96, and one hour-label point per hour at a fixed declination. A point that fails any test
    ''' is stored as X = 0, Y = 0, so a real point at the origin cannot be told apart from a
    ''' rejected one. Facing north-east (faceEst), the first range keeps its points with Xp < 0
    ''' only above -St / 2 and the second range keeps those with Xp > 0 at any height; facing
    ''' north-west it is the other way round.
    ''' </summary>
    Private Sub HeuresLégalesHémiNORDfaceNORD2Plageshh(faceEst As Boolean)

        ' Every degree/radian conversion in this method uses this constant, not Math.PI.
        Const Pi As Double = JP_Pi

        Dim LgTravH As Double
        Dim LgTravMin As Long
        Dim LgTravMax As Long
        Dim iH1, iH As Integer
        Dim iH3min As Long
        Dim iP As Integer
        Dim AtSst1 As Double
        Dim Sst1 As Double
        Dim NumSst1 As Double
        Dim Denomsst1 As Double
        Dim Racine1 As Double
        Dim Gama1 As Double
        Dim Arg1 As Double
        Dim Dsd1 As Double
        Dim Dsst1 As Double
        Dim HeureDemandée1 As Double
        Dim Xp, Yp, XA, YA, R, Alfa, Beta, Iroot As Double
        Dim LgCor_min, LgCor_max As Double
        Dim I_Hmin, I_Hmax As Double
        Dim Chaine As String
        Chaine = ""
        Dim Chaine1 As String
        Chaine1 = ""
        Dim Chaine2 As String
        Chaine2 = ""

        Dim HSéquin2 As Double
        Dim Dech2 As Double
        Dim flagSigne As Boolean
        Dim iP2 As Integer
        Dim indexH As Double
        Dim JP_courant As Double
        Dim H2 As Double
        Dim V2 As Double
        Dim Tan_V2 As Double
        Dim Tan_H2 As Double
        Dim LgCor2 As Double
        Dim LgCor2_min, LgCor_Jpc_rad As Double
        Dim xAA, yAA As Double
        Dim X_min, X_max, Y_min, Y_max As Double
        Dim ValHeure As Double
        Dim NumHeure As String

        Dim lincor As Double


        TableauHeuresLégales()

        Call MiseAJourTableauHeuresLégales()

        '*******************************************************
        '-----------------------------------------
        X_min = DssTabH(1).x1 'Surface utile verticale gauche
        ' These bounds are read once and shared by all six passes. The hh tests below keep only
        ' points strictly inside them.
        X_max = DssTabH(4).x1   'Surface utile verticale droite
        Y_min = DssTabH(1).y1    'Surface utile horizontale inférieure
        Y_max = DssTabH(2).y2     'Surface utile horizontale supérieure
        '-----------------------------------------

        'Recherche d'une équation du temps (Nord/NordOuest) traçable sur la Largeur

        LgTravMin = LgMinTrans1
        LgTravMax = LgMaxTrans1
        I_Hmin = Math.Truncate(LgTravMin / 1500) * 1500   'entier inférieur de Lgmin Pour 1 heure = 1500 minutes
        ' LgTravMin rises to the next multiple of 1500 unless it already is one. Example: 2000
        ' becomes 3000 and 3000 stays 3000. Truncate goes toward zero, so -2000 becomes -1500.
        If I_Hmin < LgTravMin Then
            LgTravMin = Math.Truncate(LgTravMin / 1500) * 1500 + 1500
            NbHeures = (LgTravMax - LgTravMin) / 1500 + 1
        End If
        If I_Hmin >= LgTravMin Then
            LgTravMin = (Math.Truncate(LgTravMin / 1500) * 1500)
            NbHeures = ((LgTravMax - LgTravMin) / 1500) + 1   'ATTENTION AUX BORNES
        End If

        ' A value that is not a multiple is cut down to one, and NbHeures is recomputed. Example:
        ' LgTravMin 3000 and LgTravMax 10000 give 9000, so NbHeures = (9000 - 3000) / 1500 + 1 =
        ' 5.
        I_Hmax = Math.Truncate(LgTravMax / 1500) * 1500   'entier inférieur de LgMaxTrans
        If I_Hmax < LgTravMax Then
            LgTravMax = Math.Truncate(LgTravMax / 1500) * 1500
            NbHeures = ((LgTravMax - LgTravMin) / 1500) + 1
        End If

        ' When Truncate did not lower LgTravMax it is raised by 1500 and NbHeures keeps the count
        ' computed above. That happens for an exact multiple, or for a negative value, because
        ' Truncate rounds toward zero.
        If I_Hmax >= LgTravMax Then
            LgTravMax = (Math.Truncate(LgTravMax / 1500) * 1500) + 1500    'ATTENTION AUX BORNES
        End If

        ' ReDim without Preserve discards the previous results on every call. Index 0 exists in
        ' both dimensions, but the loops start at 1.
        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)

        '---------------------------------------------------------------------
        '     Calcul des paramètres de chaque équation-temps pour chaque heure
        '     Vérification du tracé possible de la courbe en fonction
        '     de la largeur de l'écran. Point C(Xp,Yp) au S.T.Sstyle.
        '     L'origine des axes est au centre de la Sphère(style)
        '---------------------------------------------------------------------
        '------------------------------------------------------------------------------------------
        'Le cadran se répète toutes les 30° en heures. Soit en Minutes 30x15x60=7200 à 0700 h -7200
        '-----------------------------------------------------------------------------------------   

        For iH = 1 To NbHeures       '45  = journée complète pour balaiyer la sphere - ou plus Nb d'heures
            'Length of shadow minute by minute for each equation
            HeureDemandée = ((LgTravMin + 1500 * (iH - 1)) / 1500) * 15
            ' HeureDemandée, set just above, advances 15 degrees per step of 1500. With LgTravMin
            ' 3000, iH = 1 gives 30 and iH = 2 gives 45. Multiplying by 180 / Pi turns LgCor from
            ' radians into degrees.
            LgCor_Jpc_rad = LgCor * (180 / Pi)
            ' Entry 48 is computed in this pass and again in the 48 To 96 pass.
            For iP = 1 To 48
                ' Longueur de l'ombre p/p sur la largeur de l'écran
                '-----Sstyle
                If Len(EqTpHL(iP).EqCorrection) = 6 Then
                    ' The text is fixed-width. A 6-character value gives characters 1-2 and 4-5; a
                    ' 7-character value, which has room for a sign, gives 1-3 and 5-6. Any other
                    ' length leaves Chaine1 and Chaine2 as last set. Chaine1 is also overwritten
                    ' by the declination parse below, so such an entry reuses text from elsewhere.
                    Chaine1 = Mid(EqTpHL(iP).EqCorrection, 1, 2)
                    Chaine2 = Mid(EqTpHL(iP).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(iP).EqCorrection) = 7 Then
                    Chaine1 = Mid(EqTpHL(iP).EqCorrection, 1, 3)
                    Chaine2 = Mid(EqTpHL(iP).EqCorrection, 5, 2)
                End If
                Tx2 = Chaine1
                Tx3 = Chaine2

                If Val(Tx2) >= 0 Then flagSigne = False
                If Val(Tx2) < 0 Then flagSigne = True
                ' Val("-0") is 0, so the two tests above would drop the sign of a correction
                ' smaller than one unit. The text test puts the sign back.
                If Tx2 = "-0" Then flagSigne = True

                ' Converts minutes and seconds of time to degrees, at 4 minutes per degree.
                ' Example: "-3" and "30" give 0.75 + 0.125 = 0.875, which the flag turns into
                ' -0.875.
                LgCor_max = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
                If flagSigne = True Then
                    LgCor_max = -LgCor_max
                    flagSigne = False
                End If

                ' Pi / 18 is 10 degrees in radians, so Longitude is in radians here. At exactly 10
                ' degrees the LgCor term is still added; beyond that only the table correction is
                ' subtracted. The two tests are complementary, so HeureDemandée1 is always set.
                If Math.Abs(Longitude) <= Pi / 18 Then   'Aire+-10°
                    LgCor2 = LgCor_max + LgCor_Jpc_rad

                    HeureDemandée1 = HeureDemandée - LgCor2
                End If
                If Math.Abs(Longitude) > Pi / 18 Then   'Aire+-10°
                    HeureDemandée1 = HeureDemandée - LgCor_max
                End If

                '-----Sstyle
                If Len(EqTpHL(iP).EqDeclinaison) = 6 Then
                    ' Same fixed-width layout as the correction, read as degrees and arc minutes.
                    Chaine = Mid(EqTpHL(iP).EqDeclinaison, 1, 2)
                    Chaine1 = Mid(EqTpHL(iP).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(iP).EqDeclinaison) = 7 Then
                    Chaine = Mid(EqTpHL(iP).EqDeclinaison, 1, 3)
                    Chaine1 = Mid(EqTpHL(iP).EqDeclinaison, 5, 2)
                End If
                Tx1 = Chaine
                Tx2 = Chaine1

                ' Example: "-12" and "30" give -12.5; "12" and "30" give 12.5.
                If Val(Tx1) < 0 Then Dech2 = Val(Tx1) - Val(Tx2) / 60
                If Val(Tx1) >= 0 Then Dech2 = Val(Tx1) + Val(Tx2) / 60

                ' Val("-0") is 0, so the test above added the minutes as positive; this negates
                ' the result. "-0" and "45" give -0.75.
                If Tx1 = "-0" Then
                    Dech2 = -(Val(Tx1) + Val(Tx2) / 60)
                End If

                Dech2 = Dech2 * cMaE
                '-----Sstyle
                CotAnHo = 1 / Math.Tan(HeureDemandée1 * (Pi / 180))
                ' EpsiGrw is added in radians, after the degree-to-radian conversion. At
                ' HeureDemandée1 = 0 the Double division yields Infinity, not an exception. With
                ' CosDec not zero, TanAtab then becomes 0 and Atab becomes 0.
                If flagGreenwich = True Then   'Ajustement à 15 maxi
                    CotAnHo = 1 / Math.Tan(HeureDemandée1 * (Pi / 180) + EpsiGrw)

                End If
                '-----Sstyle
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

                ' Atan returns Atab between -90 and 90 degrees, exclusive.
                Atab = Math.Atan(TanAtab) * (180 / Pi)

                ' Origine is set only when HeureDemandée1 is below 180 and Atab is not zero.
                ' Otherwise it keeps the value it held before, possibly from an earlier entry or
                ' hour. Example: Atab -30 gives Gisement 150; Atab 30 gives Gisement 30.
                If HeureDemandée1 < 180 And Atab > 0 Then Origine = 0 'style 
                If HeureDemandée1 < 180 And Atab < 0 Then Origine = 180 'style  

                Gisement = Origine + Atab
                ' Tx1 takes the whole degrees of Gisement, which the horizon test reads.
                Tx1 = Int(Math.Abs(Gisement))

                ' Together with the next line: for HeureDemandée1 up to 180, a positive Atab
                ' returns to its own value (30 -> -150 -> 30) and a negative one gains 180 (-30 ->
                ' 150). Above 180, a positive Atab becomes Atab - 180 and a negative one is
                ' unchanged.
                If Atab > 0 Then Atab = -(90 + (90 - Atab))

                If HeureDemandée1 <= 180 And Atab < 0 Then Atab = Atab + 180

                ' This threshold grows as Atab nears 90 degrees, where the cosine approaches zero.
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * (Pi / 180)))  'Atab sous l'horizon
                '-----Sstyle
                '-----Sstyle
                'Zone critique 180+-90

                AtSst1 = AtSst - (Atab * (Pi / 180))

                ' AtSst is already in radians; only Atab needs converting.
                Sst1 = Sst * Math.Sin(AtSst1)
                Denomsst1 = Sst * Math.Cos(AtSst1)
                NumSst1 = Math.Sqrt((Sst1 ^ 2) + (Sd ^ 2))
                ' NumSst1 is never negative, so Gama1 lies between 0 and Pi / 2. A zero Denomsst1
                ' gives Pi / 2 through Infinity. If Sst and Sd are both zero the ratio is NaN;
                ' every comparison below is then false and the NaN point takes the Else branch.
                Gama1 = Math.Abs(Math.Atan(NumSst1 / Denomsst1))

                ' The supplement is used only when the bearing differs from RécupPosStyle by 90 to
                ' 270 degrees inclusive.
                If Math.Abs(RécupPosStyle - Gisement) <= 270 Then   'RécupPosStyle est variable
                    If Math.Abs(RécupPosStyle - Gisement) >= 90 Then 'Voir tableau Excel ParCad5bx.xls - HeuresLégales
                        Gama1 = (Pi - Gama1)      'Selon les cas
                    End If
                End If

                ' Dech2 is converted from degrees here.
                Arg1 = Gama1 - Dech2 * (Pi / 180)

                ' Tan grows without bound as Arg1 nears Pi / 2, so Dsd1 can be huge or negative.
                ' The tests below discard both cases.
                Dsd1 = NumSst1 * Math.Tan(Arg1) + Denomsst1

                'Points de l'ombre de la Sphère dans repère du Sstyle
                Xp = Dsd1 * Math.Sin(Gisement * (Pi / 180))   'INVERSION CAR FACE à l'Hémicycle
                Yp = Dsd1 * Math.Cos(Gisement * (Pi / 180))

                '----Vérifications que l'heure demandée fait
                'partie des heures visibles par le Sstyle-----
                '-----Sstyle
                'Gisements entre 0° et 90° (après midi) et 180 - 270 (Matin)
                If Dsd1 > LimRDec Then
                    'Null
                    LgHPbr(iH, iP).X = 0
                    ' The tests run in order and the first match rejects the point. Only the Else
                    ' branch keeps it.
                    LgHPbr(iH, iP).Y = 0
                ElseIf Dsd1 < 0 Then
                    LgHPbr(iH, iP).X = 0
                    LgHPbr(iH, iP).Y = 0
                ElseIf Dsd1 > LimiteHorizon And CInt(Tx1) >= 270 Then 'Atab en dessous de l'horizon
                    LgHPbr(iH, iP).X = 0
                    LgHPbr(iH, iP).Y = 0
                ElseIf Dsd1 > LimiteHorizon And CSng(Gisement * (Pi / 180)) <= Pi / 2 Then
                    LgHPbr(iH, iP).X = 0
                    LgHPbr(iH, iP).Y = 0
                Else
                    LgHPbr(iH, iP).X = Xp
                    LgHPbr(iH, iP).Y = Yp
                    ' R, V and B are written only for a kept point. A rejected slot keeps whatever
                    ' colour the ReDim left.
                    LgHPbr(iH, iP).R = EqTpHL(iP).R
                    LgHPbr(iH, iP).V = EqTpHL(iP).V
                    LgHPbr(iH, iP).B = EqTpHL(iP).B
                End If
                '-----Sstyle

                '****************************************************************************************

                'Recherche des points sur la Hauteur de l'écran Sstyle

                'Pour le style point E
                If Xp <= X_min Or Xp >= X_max Then
                    LgHPhh(iH, iP).X = 0
                    LgHPhh(iH, iP).Y = 0
                End If
                '-----Sstyle
                If Xp > X_min And Xp < X_max Then
                    LgHPhh(iH, iP).X = Xp
                    LgHPhh(iH, iP).Y = Yp
                    LgHPhh(iH, iP).R = EqTpHL(iP).R
                    LgHPhh(iH, iP).V = EqTpHL(iP).V
                    LgHPhh(iH, iP).B = EqTpHL(iP).B
                    '-----Sstyle

                    'Décalage du bas de l'équation-temps vers la haut
                    If Yp > ySd Then
                        LgHPhh(iH, iP).X = 0
                        LgHPhh(iH, iP).Y = 0
                    End If
                    If Yp > Y_max Then
                        LgHPhh(iH, iP).X = 0
                        LgHPhh(iH, iP).Y = 0
                    End If
                    If Yp < Y_min Then
                        LgHPhh(iH, iP).X = 0
                        LgHPhh(iH, iP).Y = 0
                    End If
                    ' In this range only points with Xp of 0 or more are kept.
                    If Xp < 0 And (Not faceEst Or Yp > -St / 2) Then     'Rajoute
                        LgHPhh(iH, iP).X = 0
                        LgHPhh(iH, iP).Y = 0
                    End If
                End If
            Next
        Next

        '****************************
        iP2 = 1

        '-------Mois d'Avril à Septembre------
        ReDim lgEAbr(NbHeures, 48 + 1)
        ' The width is 48 + 1 because the 48 To 96 pass writes 49 entries, into columns 1 to 49
        ' through iP2.
        ReDim lgEAhh(NbHeures, 48 + 1)

        '-------------------------------------------------------------
        '     Calcul des paramètres de chaque équation-temps p/p
        '-------------------------------------------------------------

        For iH = 1 To NbHeures       '45  = journée complète pour balayer la sphere - Nb d'heures
            'Length of shadow minute by minute for each equation
            HeureDemandée = ((LgTravMin + 1500 * (iH - 1)) / 1500) * 15
            LgCor_Jpc_rad = LgCor * (180 / Pi)
            ' iP indexes EqTpHL, while iP2 is the output column. iP2 restarts at 1 for each hour.
            For iP = 48 To 96

                ' Longueur de l'ombre p/p sur la largeur de l'écran
                '-----
                If Len(EqTpHL(iP).EqCorrection) = 6 Then
                    Chaine1 = Mid(EqTpHL(iP).EqCorrection, 1, 2)
                    Chaine2 = Mid(EqTpHL(iP).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(iP).EqCorrection) = 7 Then
                    Chaine1 = Mid(EqTpHL(iP).EqCorrection, 1, 3)
                    Chaine2 = Mid(EqTpHL(iP).EqCorrection, 5, 2)
                End If
                Tx2 = Chaine1
                Tx3 = Chaine2

                If Val(Tx2) >= 0 Then flagSigne = False
                If Val(Tx2) < 0 Then flagSigne = True
                If Tx2 = "-0" Then flagSigne = True
                LgCor_max = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
                If flagSigne = True Then
                    LgCor_max = -LgCor_max
                    flagSigne = False
                End If

                If Math.Abs(Longitude) <= Pi / 18 Then   'Aire+-10°
                    LgCor2 = LgCor_max + LgCor_Jpc_rad

                    HeureDemandée1 = HeureDemandée - LgCor2
                End If
                If Math.Abs(Longitude) > Pi / 18 Then   'Aire+-10°
                    HeureDemandée1 = HeureDemandée - LgCor_max
                End If
                '-----
                If Len(EqTpHL(iP).EqDeclinaison) = 6 Then
                    Chaine = Mid(EqTpHL(iP).EqDeclinaison, 1, 2)
                    Chaine1 = Mid(EqTpHL(iP).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(iP).EqDeclinaison) = 7 Then
                    Chaine = Mid(EqTpHL(iP).EqDeclinaison, 1, 3)
                    Chaine1 = Mid(EqTpHL(iP).EqDeclinaison, 5, 2)
                End If
                Tx1 = Chaine
                Tx2 = Chaine1

                If Val(Tx1) < 0 Then Dech2 = Val(Tx1) - Val(Tx2) / 60
                If Val(Tx1) >= 0 Then Dech2 = Val(Tx1) + Val(Tx2) / 60

                If Tx1 = "-0" Then
                    Dech2 = -(Val(Tx1) + Val(Tx2) / 60)
                End If
                Dech2 = Dech2 * cMaE
                '------
                CotAnHo = 1 / Math.Tan(HeureDemandée1 * (Pi / 180))
                If flagGreenwich = True Then   'Ajustement à 15 maxi
                    CotAnHo = 1 / Math.Tan(HeureDemandée1 * (Pi / 180) + EpsiGrw)

                End If
                '------
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

                Atab = Math.Atan(TanAtab) * (180 / Pi)

                If HeureDemandée1 < 180 And Atab > 0 Then Origine = 0 'style 
                If HeureDemandée1 < 180 And Atab < 0 Then Origine = 180 'style  

                Gisement = Origine + Atab
                Tx1 = Int(Math.Abs(Gisement))


                If Atab > 0 Then Atab = -(90 + (90 - Atab))

                If HeureDemandée1 <= 180 And Atab < 0 Then Atab = Atab + 180

                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * (Pi / 180))) 'Atab sous l'horizon

                AtSst1 = AtSst - (Atab * (Pi / 180))

                Sst1 = Sst * Math.Sin(AtSst1)
                Denomsst1 = Sst * Math.Cos(AtSst1)
                NumSst1 = Math.Sqrt((Sst1 ^ 2) + (Sd ^ 2))
                Gama1 = Math.Abs(Math.Atan(NumSst1 / Denomsst1))
                If Math.Abs(RécupPosStyle - Gisement) <= 270 Then   'RécupPosStyle est variable
                    If Math.Abs(RécupPosStyle - Gisement) >= 90 Then 'Voir tableau Excel ParCad5bx.xls - HeuresLégales
                        Gama1 = (Pi - Gama1)
                    End If
                End If

                Arg1 = Gama1 - Dech2 * (Pi / 180)

                Dsd1 = NumSst1 * Math.Tan(Arg1) + Denomsst1

                'Points de l'ombre de la Sphère dans repère du Sstyle
                Xp = Dsd1 * Math.Sin(Gisement * (Pi / 180))     'INVERSION CAR FACE à l'Hémicycle
                Yp = Dsd1 * Math.Cos(Gisement * (Pi / 180))

                '----Vérifications que l'heure demandée fait
                'partie des heures visibles par le Sstyle-----
                'Gisements entre 90 et 270°
                If Dsd1 > LimRDec Then
                    'Null
                    lgEAbr(iH, iP2).X = 0
                    lgEAbr(iH, iP2).Y = 0
                ElseIf Dsd1 < 0 Then
                    lgEAbr(iH, iP2).X = 0
                    lgEAbr(iH, iP2).Y = 0
                ElseIf Dsd1 > LimiteHorizon And CInt(Tx1) >= 270 Then 'Atab en dessous de l'horizon
                    lgEAbr(iH, iP2).X = 0
                    lgEAbr(iH, iP2).Y = 0
                ElseIf Dsd1 > LimiteHorizon And CSng(Gisement * (Pi / 180)) <= Pi / 2 Then
                    lgEAbr(iH, iP2).X = 0
                    lgEAbr(iH, iP2).Y = 0
                Else
                    lgEAbr(iH, iP2).X = Xp
                    lgEAbr(iH, iP2).Y = Yp
                    lgEAbr(iH, iP2).R = EqTpHL(iP).R
                    lgEAbr(iH, iP2).V = EqTpHL(iP).V
                    lgEAbr(iH, iP2).B = EqTpHL(iP).B
                End If

                '****************************************************************************************

                'Pour le style iHH = 1
                'iH = Heure en cours avec i equation du temps
                '**************************************************

                'Pour le style point E
                If Xp <= X_min Or Xp >= X_max Then   'BORDEMENT POUR GISEMENT ENTRE 90 et 180
                    lgEAhh(iH, iP2).X = 0
                    lgEAhh(iH, iP2).Y = 0
                End If
                If Xp > X_min And Xp < X_max Then
                    lgEAhh(iH, iP2).X = Xp
                    lgEAhh(iH, iP2).Y = Yp
                    lgEAhh(iH, iP2).R = EqTpHL(iP).R
                    lgEAhh(iH, iP2).V = EqTpHL(iP).V
                    lgEAhh(iH, iP2).B = EqTpHL(iP).B
                    'Décalage du bas de l'équation-temps vers la haut
                    If Yp > ySd Then
                        lgEAhh(iH, iP2).X = 0
                        lgEAhh(iH, iP2).Y = 0
                    End If
                    If Yp > Y_max Then
                        lgEAhh(iH, iP2).X = 0
                        lgEAhh(iH, iP2).Y = 0
                    End If
                    If Yp < Y_min Then
                        lgEAhh(iH, iP2).X = 0
                        lgEAhh(iH, iP2).Y = 0
                    End If

                    If Xp < 0 And (Not faceEst Or Yp > -St / 2) Then     'Rajoute
                        lgEAhh(iH, iP2).X = 0
                        lgEAhh(iH, iP2).Y = 0
                    End If

                End If
                iP2 = iP2 + 1

            Next
            iP2 = 1
        Next

        'Points ensuite pour horloge horaire
        upNHH = NbHeures 'Réserve de 3900 et 2445 minutes (1 - 2 - 3 -> 3 - 2 - 1 Nbr de Heures) 

        ' One label slot per hour; index 0 is unused.
        ReDim NHH(upNHH)

        ' The label pass uses this one declination for every hour instead of the table entries.
        Dech2 = JP_MAI_JUIL * cMaE ' en radian en latitude du site
        For iH = 1 To NbHeures       ' soit 45/24 jours par mois
            HeureDemandée = ((LgTravMin + 1500 * (iH - 1)) / 1500) * 15
            LgCor_Jpc_rad = LgCor * (180 / Pi)
            ' LgCor_max is not parsed again here. For every hour it still holds the correction of
            ' entry 96 from the last iteration of the pass above.
            If Math.Abs(Longitude) <= Pi / 18 Then   'Aire+-10°
                LgCor2 = LgCor_max + LgCor_Jpc_rad

                HeureDemandée1 = HeureDemandée - LgCor2
            End If
            If Math.Abs(Longitude) > Pi / 18 Then   'Aire+-10°
                HeureDemandée1 = HeureDemandée - LgCor_max
            End If

            'Gisement Atab de l'ombre vers le Sstyle
            CotAnHo = 1 / Math.Tan(HeureDemandée1 * (Pi / 180))
            '------
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            Atab = Math.Atan(TanAtab) * (180 / Pi)

            If HeureDemandée1 < 180 And Atab > 0 Then Origine = 0 'style 
            If HeureDemandée1 < 180 And Atab < 0 Then Origine = 180 'style 
            Gisement = Origine + Atab

            If Atab > 0 Then Atab = -(90 + (90 - Atab))

            If HeureDemandée1 <= 180 And Atab < 0 Then Atab = Atab + 180

            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * (Pi / 180))) 'Atab sous l'horizon


            AtSst1 = AtSst - (Atab * (Pi / 180))

            Sst1 = Sst * Math.Sin(AtSst1)
            Denomsst1 = Sst * Math.Cos(AtSst1)
            NumSst1 = Math.Sqrt((Sst1 ^ 2) + (Sd ^ 2))
            Gama1 = Math.Abs(Math.Atan(NumSst1 / Denomsst1))

            If Math.Abs(RécupPosStyle - Gisement) <= 270 Then   'RécupPosStyle est variable
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then 'Voir tableau Excel ParCad5bx.xls - HeuresLégales
                    Gama1 = (Pi - Gama1)
                End If
            End If

            Arg1 = Gama1 - Dech2 * (Pi / 180)

            Dsd1 = NumSst1 * Math.Tan(Arg1) + Denomsst1

            'Points de l'ombre de la Sphère dans repère du Sstyle
            Xp = Dsd1 * Math.Sin(Gisement * (Pi / 180))     'INVERSION CAR FACE à l'Hémicycle
            Yp = Dsd1 * Math.Cos(Gisement * (Pi / 180))

            '----Vérifications que l'heure demandée fait
            'partie des heures visibles par le Sstyle-----
            'Gisements entre 0° et 90° (après midi) et 180 - 270 (Matin)
            If Xp <= X_min Or Xp >= X_max Then
                NHH(iH).x = 0
                NHH(iH).y = 0
            End If

            If Xp > X_min And Xp < X_max Then
                ' Heure is the hour number: HeureDemandée 45 gives 3. A point dropped by the X
                ' test never gets Heure written and keeps its ReDim value.
                NHH(iH).Heure = (HeureDemandée / 15)   'Pour affichage des heures sur horloge horaire
                NHH(iH).x = Xp
                NHH(iH).y = Yp
                If Yp > ySd Then    'Décalage du bas de l'équation-temps vers la haut
                    NHH(iH).Heure = Nothing
                    NHH(iH).x = 0
                    NHH(iH).y = 0
                End If
                If Yp > Y_max Then
                    NHH(iH).Heure = Nothing
                    NHH(iH).x = 0
                    NHH(iH).y = 0
                End If
                If Yp < Y_min Then
                    NHH(iH).Heure = Nothing
                    NHH(iH).x = 0
                    NHH(iH).y = 0
                End If
                If Xp < 0 And (Not faceEst Or Yp > -St / 2) Then     'Bordement sous le Sstyle
                    NHH(iH).Heure = Nothing
                    NHH(iH).x = 0
                    NHH(iH).y = 0
                End If

            End If
        Next
        '**************************************************************************

        '-------Partie Sstyle au nord - face au sud------

        'Proprieté spéciale UpperBound ArrAutoP Dim(1 To 01, 1 To 48)
        'Un array dont les indices sont connus que lorsqu'il rentre 
        'en action dans le programme peut être dimension ReDim au rendu du résultat
        'avec UBound du tableau créé dynamiquement (Sinon Gestion_Erreur!).
        'Par analogie Dim Strudle1 (1 To 20) as String on va redimensionner i=1 to 20

        'COMMENTAIRE POUR LE NORD

        'Recherche d'une équation du temps (Sud/SudEst)traçable sur la Largeur

        LgTravMin = LgMinTrans2
        LgTravMax = LgMaxTrans2
        ' From here on, LgTravMin and LgTravMax hold the second range. The first range's arrays
        ' are already complete, and every hour loop below uses the new LgTravMin. The rounding is
        ' the same as above.
        I_Hmin = Math.Truncate(LgTravMin / 1500) * 1500   'entier inférieur de Lgmin Pour 1 heure = 1500 minutes

        If I_Hmin < LgTravMin Then
            LgTravMin = Math.Truncate(LgTravMin / 1500) * 1500 + 1500
            NbHeures2 = (LgTravMax - LgTravMin) / 1500 + 1
        End If
        If I_Hmin >= LgTravMin Then
            LgTravMin = (Math.Truncate(LgTravMin / 1500) * 1500)
            NbHeures2 = ((LgTravMax - LgTravMin) / 1500) + 1   'ATTENTION AUX BORNES
        End If

        I_Hmax = Math.Truncate(LgTravMax / 1500) * 1500   'entier inférieur de LgMaxTrans
        If I_Hmax < LgTravMax Then
            LgTravMax = Math.Truncate(LgTravMax / 1500) * 1500
            NbHeures2 = ((LgTravMax - LgTravMin) / 1500) + 1
        End If

        If I_Hmax >= LgTravMax Then
            LgTravMax = (Math.Truncate(LgTravMax / 1500) * 1500) + 1500    'ATTENTION AUX BORNES
        End If

        ' These arrays are sized by NbHeures2, independently of the first range's NbHeures.
        ReDim LgHPbr2(NbHeures2, 48)
        ReDim LgHPhh2(NbHeures2, 48)

        '---------------------------------------------------------------------
        '     Calcul des paramètres de chaque équation-temps pour chaque heure
        '     Vérification du tracé possible de la courbe en fonction
        '     de la largeur de l'écran. Point C(Xp,Yp) au S.T.Sstyle.
        '     L'origine des axes est au centre de la Sphère(style)
        '---------------------------------------------------------------------
        '------------------------------------------------------------------------------------------
        'Le cadran se répète toutes les 30° en heures. Soit en Minutes 30x15x60=7200 à 0700 h -7200
        '-----------------------------------------------------------------------------------------

        For iH = 1 To NbHeures2       '45  = journée complète pour balayer la sphere - Nb d'heures

            'Length of shadow minute by minute for each equation
            HeureDemandée = ((LgTravMin + 1500 * (iH - 1)) / 1500) * 15
            LgCor_Jpc_rad = LgCor * (180 / Pi)
            For iP = 1 To 48
                ' Longueur de l'ombre p/p sur la largeur de l'écran
                '-----Sstyle
                If Len(EqTpHL(iP).EqCorrection) = 6 Then
                    Chaine1 = Mid(EqTpHL(iP).EqCorrection, 1, 2)
                    Chaine2 = Mid(EqTpHL(iP).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(iP).EqCorrection) = 7 Then
                    Chaine1 = Mid(EqTpHL(iP).EqCorrection, 1, 3)
                    Chaine2 = Mid(EqTpHL(iP).EqCorrection, 5, 2)
                End If
                Tx2 = Chaine1
                Tx3 = Chaine2

                If Val(Tx2) >= 0 Then flagSigne = False
                If Val(Tx2) < 0 Then flagSigne = True
                If Tx2 = "-0" Then flagSigne = True
                LgCor_max = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
                If flagSigne = True Then
                    LgCor_max = -LgCor_max
                    flagSigne = False
                End If

                If Math.Abs(Longitude) <= Pi / 18 Then   'Aire+-10°
                    LgCor2 = LgCor_max + LgCor_Jpc_rad

                    HeureDemandée1 = HeureDemandée - LgCor2
                End If
                If Math.Abs(Longitude) > Pi / 18 Then   'Aire+-10°
                    HeureDemandée1 = HeureDemandée - LgCor_max
                End If

                '-----Sstyle
                If Len(EqTpHL(iP).EqDeclinaison) = 6 Then
                    Chaine = Mid(EqTpHL(iP).EqDeclinaison, 1, 2)
                    Chaine1 = Mid(EqTpHL(iP).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(iP).EqDeclinaison) = 7 Then
                    Chaine = Mid(EqTpHL(iP).EqDeclinaison, 1, 3)
                    Chaine1 = Mid(EqTpHL(iP).EqDeclinaison, 5, 2)
                End If
                Tx1 = Chaine
                Tx2 = Chaine1

                If Val(Tx1) < 0 Then Dech2 = Val(Tx1) - Val(Tx2) / 60
                If Val(Tx1) >= 0 Then Dech2 = Val(Tx1) + Val(Tx2) / 60

                If Tx1 = "-0" Then
                    Dech2 = -(Val(Tx1) + Val(Tx2) / 60)
                End If
                Dech2 = Dech2 * cMaE
                '-----Sstyle
                CotAnHo = 1 / Math.Tan(HeureDemandée1 * (Pi / 180))
                If flagGreenwich = True Then   'Ajustement à 15 maxi
                    CotAnHo = 1 / Math.Tan(HeureDemandée1 * (Pi / 180) + EpsiGrw)

                End If
                '-----Sstyle
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

                Atab = Math.Atan(TanAtab) * (180 / Pi)

                ' For a negative Atab, Origine is 180 when HeureDemandée1 is below 180 (bearing 90
                ' to 180) and 360 when it is above (bearing 270 to 360). A zero or positive Atab
                ' always gives 180 (bearing 180 to 270). At exactly 180 with a negative Atab,
                ' Origine keeps its previous value.
                If HeureDemandée1 < 180 And Atab < 0 Then Origine = 180 'style 
                If HeureDemandée1 > 180 And Atab < 0 Then Origine = 360 'style 
                If Atab >= 0 Then Origine = 180 'style 

                Gisement = Origine + Atab
                Tx1 = Int(Math.Abs(Gisement))


                If Atab > 0 Then Atab = -(90 + (90 - Atab))

                If HeureDemandée1 <= 180 And Atab < 0 Then Atab = Atab + 180

                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * (Pi / 180))) 'Atab sous l'horizon
                '-----Sstyle
                '-----Sstyle
                'Zone critique 181-95=-86
                '-----Sstyle

                'Le calcul bien que septentrional passe parmi les données inéluctables du calcul Sud
                AtSst1 = AtSst - (Atab * (Pi / 180))

                Sst1 = Sst * Math.Sin(AtSst1)
                Denomsst1 = Sst * Math.Cos(AtSst1)
                NumSst1 = Math.Sqrt((Sst1 ^ 2) + (Sd ^ 2))
                Gama1 = Math.Abs(Math.Atan(NumSst1 / Denomsst1))
                ' As in the first range, only a difference of 90 to 270 takes the supplement.
                If Math.Abs(RécupPosStyle - Gisement) <= 270 Then
                    If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                        Gama1 = (Pi - Gama1)
                    End If
                End If
                Arg1 = Gama1 - Dech2 * (Pi / 180)

                Dsd1 = NumSst1 * Math.Tan(Arg1) + Denomsst1

                'Points de l'ombre de la Sphère dans repère du Sstyle
                Xp = Dsd1 * Math.Sin(Gisement * (Pi / 180))
                Yp = Dsd1 * Math.Cos(Gisement * (Pi / 180))
                '----Vérifications que l'heure demandée fait
                'partie des heures visibles par le Sstyle-----
                'Gisements entre 270° (après midi) et 90 (Matin)
                If Dsd1 > LimRDec Then
                    'Null
                    LgHPbr2(iH, iP).X = 0
                    LgHPbr2(iH, iP).Y = 0
                ElseIf Dsd1 < 0 Then
                    LgHPbr2(iH, iP).X = 0
                    LgHPbr2(iH, iP).Y = 0
                ElseIf Dsd1 > LimiteHorizon And CInt(Tx1) >= 270 Then 'Atab en dessous de l'horizon
                    LgHPbr2(iH, iP).X = 0
                    LgHPbr(iH, iP).Y = 0
                ElseIf Dsd1 > LimiteHorizon And CSng(Gisement * (Pi / 180)) > (3 / 2) * Pi Then
                    LgHPbr2(iH, iP).X = 0
                    LgHPbr2(iH, iP).Y = 0
                Else
                    LgHPbr2(iH, iP).X = Xp
                    LgHPbr2(iH, iP).Y = Yp
                    LgHPbr2(iH, iP).R = EqTpHL(iP).R
                    LgHPbr2(iH, iP).V = EqTpHL(iP).V
                    LgHPbr2(iH, iP).B = EqTpHL(iP).B
                End If
                '****************************************************************************************

                'Recherche des points sur la Hauteur de l'écran Sstyle

                'Pour le style point E
                If Xp <= X_min Or Xp >= X_max Then
                    LgHPhh2(iH, iP).X = 0
                    LgHPhh2(iH, iP).Y = 0
                End If
                If Xp > X_min And Xp < X_max Then
                    LgHPhh2(iH, iP).X = Xp
                    LgHPhh2(iH, iP).Y = Yp
                    LgHPhh2(iH, iP).R = EqTpHL(iP).R
                    LgHPhh2(iH, iP).V = EqTpHL(iP).V
                    LgHPhh2(iH, iP).B = EqTpHL(iP).B
                    'Décalage du bas de l'équation-temps vers la haut
                    If Yp > ySd Then
                        LgHPhh2(iH, iP).X = 0
                        LgHPhh2(iH, iP).Y = 0
                    End If
                    If Yp > Y_max Then
                        LgHPhh2(iH, iP).X = 0
                        LgHPhh2(iH, iP).Y = 0
                    End If
                    If Yp < Y_min Then
                        LgHPhh2(iH, iP).X = 0
                        LgHPhh2(iH, iP).Y = 0
                    End If

                    ' In this range a point with positive Xp survives only when Yp is at most -St
                    ' / 2.
                    If Xp > 0 And (faceEst Or Yp > -St / 2) Then
                        LgHPhh2(iH, iP).X = 0
                        LgHPhh2(iH, iP).Y = 0
                    End If
                    If Xp < 0 And Yp > ySd Then '  !!! ySd est negati et yp aussi
                        LgHPhh2(iH, iP).X = 0
                        LgHPhh2(iH, iP).Y = 0
                    End If
                End If

            Next

        Next

        '****************************
        iP2 = 1

        '-------Mois d'Avril à Septembre------
        ReDim lgEAbr2(NbHeures2, 48 + 1)
        ReDim lgEAhh2(NbHeures2, 48 + 1)

        '-------------------------------------------------------------
        '     Calcul des paramètres de chaque équation-temps p/p
        '-------------------------------------------------------------

        For iH = 1 To NbHeures2       '45  = journée complète pour balayer la sphere - Nb d'heures
            'Length of shadow minute by minute for each equation
            HeureDemandée = ((LgTravMin + 1500 * (iH - 1)) / 1500) * 15
            LgCor_Jpc_rad = LgCor * (180 / Pi)
            For iP = 48 To 96

                ' Longueur de l'ombre p/p sur la largeur de l'écran
                '-----Sstyle
                If Len(EqTpHL(iP).EqCorrection) = 6 Then
                    Chaine1 = Mid(EqTpHL(iP).EqCorrection, 1, 2)
                    Chaine2 = Mid(EqTpHL(iP).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(iP).EqCorrection) = 7 Then
                    Chaine1 = Mid(EqTpHL(iP).EqCorrection, 1, 3)
                    Chaine2 = Mid(EqTpHL(iP).EqCorrection, 5, 2)
                End If
                Tx2 = Chaine1
                Tx3 = Chaine2

                If Val(Tx2) >= 0 Then flagSigne = False
                If Val(Tx2) < 0 Then flagSigne = True
                If Tx2 = "-0" Then flagSigne = True
                LgCor_max = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
                If flagSigne = True Then
                    LgCor_max = -LgCor_max
                    flagSigne = False
                End If

                If Math.Abs(Longitude) <= Pi / 18 Then   'Aire+-10°
                    LgCor2 = LgCor_max + LgCor_Jpc_rad

                    HeureDemandée1 = HeureDemandée - LgCor2
                End If
                If Math.Abs(Longitude) > Pi / 18 Then   'Aire+-10°
                    HeureDemandée1 = HeureDemandée - LgCor_max
                End If
                '-----Sstyle
                If Len(EqTpHL(iP).EqDeclinaison) = 6 Then
                    Chaine = Mid(EqTpHL(iP).EqDeclinaison, 1, 2)
                    Chaine1 = Mid(EqTpHL(iP).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(iP).EqDeclinaison) = 7 Then
                    Chaine = Mid(EqTpHL(iP).EqDeclinaison, 1, 3)
                    Chaine1 = Mid(EqTpHL(iP).EqDeclinaison, 5, 2)
                End If
                Tx1 = Chaine
                Tx2 = Chaine1

                If Val(Tx1) < 0 Then Dech2 = Val(Tx1) - Val(Tx2) / 60
                If Val(Tx1) >= 0 Then Dech2 = Val(Tx1) + Val(Tx2) / 60

                If Tx1 = "-0" Then
                    Dech2 = -(Val(Tx1) + Val(Tx2) / 60)
                End If
                Dech2 = Dech2 * cMaE
                '-----Sstyle
                CotAnHo = 1 / Math.Tan(HeureDemandée1 * (Pi / 180))
                If flagGreenwich = True Then   'Ajustement à 15 maxi
                    CotAnHo = 1 / Math.Tan(HeureDemandée1 * (Pi / 180) + EpsiGrw)

                End If
                '-----Sstyle
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

                Atab = Math.Atan(TanAtab) * (180 / Pi)

                If HeureDemandée1 < 180 And Atab < 0 Then Origine = 180 'style 
                If HeureDemandée1 > 180 And Atab < 0 Then Origine = 360 'style
                If Atab >= 0 Then Origine = 180 'style

                Gisement = Origine + Atab
                Tx1 = Int(Math.Abs(Gisement))


                If Atab > 0 Then Atab = -(90 + (90 - Atab))

                If HeureDemandée1 <= 180 And Atab < 0 Then Atab = Atab + 180

                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * (Pi / 180))) 'Atab sous l'horizon

                AtSst1 = AtSst - (Atab * (Pi / 180))

                Sst1 = Sst * Math.Sin(AtSst1)
                Denomsst1 = Sst * Math.Cos(AtSst1)
                NumSst1 = Math.Sqrt((Sst1 ^ 2) + (Sd ^ 2))
                Gama1 = Math.Abs(Math.Atan(NumSst1 / Denomsst1))
                If Math.Abs(RécupPosStyle - Gisement) <= 270 Then
                    If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                        Gama1 = (Pi - Gama1)
                    End If
                End If
                Arg1 = Gama1 - Dech2 * (Pi / 180)

                Dsd1 = NumSst1 * Math.Tan(Arg1) + Denomsst1

                'Points de l'ombre de la Sphère dans repère du Sstyle
                Xp = Dsd1 * Math.Sin(Gisement * (Pi / 180))
                Yp = Dsd1 * Math.Cos(Gisement * (Pi / 180))
                '----Vérifications que l'heure demandée fait
                'partie des heures visibles par le Sstyle-----
                'Gisements entre 270° (après midi) et 90 (Matin)
                If Dsd1 > LimRDec Then
                    'Null
                    lgEAbr2(iH, iP2).X = 0
                    lgEAbr2(iH, iP2).Y = 0
                ElseIf Dsd1 < 0 Then
                    lgEAbr2(iH, iP2).X = 0
                    lgEAbr2(iH, iP2).Y = 0
                ElseIf Dsd1 > LimiteHorizon And CInt(Tx1) >= 270 Then 'Atab en dessous de l'horizon
                    lgEAbr2(iH, iP2).X = 0
                    lgEAbr2(iH, iP2).Y = 0
                ElseIf Dsd1 > LimiteHorizon And CSng(Gisement * (Pi / 180)) > (3 / 2) * Pi Then
                    lgEAbr2(iH, iP2).X = 0
                    lgEAbr2(iH, iP2).Y = 0
                Else
                    lgEAbr2(iH, iP2).X = Xp
                    lgEAbr2(iH, iP2).Y = Yp
                    lgEAbr2(iH, iP2).R = EqTpHL(iP).R
                    lgEAbr2(iH, iP2).V = EqTpHL(iP).V
                    lgEAbr2(iH, iP2).B = EqTpHL(iP).B
                End If

                '****************************************************************************************

                'Pour le style point E
                If Xp <= X_min Or Xp >= X_max Then   'BORDEMENT POUR GISEMENT ENTRE 90 et 180
                    lgEAhh2(iH, iP2).X = 0
                    lgEAhh2(iH, iP2).Y = 0
                End If
                If Xp > X_min And Xp < X_max Then
                    lgEAhh2(iH, iP2).X = Xp
                    lgEAhh2(iH, iP2).Y = Yp
                    lgEAhh2(iH, iP2).R = EqTpHL(iP).R
                    lgEAhh2(iH, iP2).V = EqTpHL(iP).V
                    lgEAhh2(iH, iP2).B = EqTpHL(iP).B
                    'Décalage du bas de l'équation-temps vers la haut
                    If Yp > ySd Then
                        lgEAhh2(iH, iP2).X = 0
                        lgEAhh2(iH, iP2).Y = 0
                    End If
                    If Yp > Y_max Then
                        lgEAhh2(iH, iP2).X = 0
                        lgEAhh2(iH, iP2).Y = 0
                    End If
                    If Yp < Y_min Then
                        lgEAhh2(iH, iP2).X = 0
                        lgEAhh2(iH, iP2).Y = 0
                    End If
                    If Xp > 0 And (faceEst Or Yp > -St / 2) Then
                        lgEAhh2(iH, iP2).X = 0
                        lgEAhh2(iH, iP2).Y = 0
                    End If
                    If Xp < 0 And Yp > ySd Then '  !!! ySd est negati et yp aussi
                        lgEAhh2(iH, iP2).X = 0
                        lgEAhh2(iH, iP2).Y = 0
                    End If
                End If

                iP2 = iP2 + 1

            Next
            iP2 = 1
        Next

        'Points ensuite pour horloge horaire
        upNHH2 = NbHeures2 'Réserve de 3900 et 2445 minutes (1 - 2 - 3 -> 3 - 2 - 1 Nbr de Heures) 

        ReDim NHH2(upNHH2)

        ' Same fixed-declination label pass for the second range. LgCor_max again holds entry 96's
        ' correction from the pass above.
        Dech2 = JP_MAI_JUIL * cMaE ' en radian en latitude du site
        For iH = 1 To NbHeures2       ' soit 45/24 jours par mois
            HeureDemandée = ((LgTravMin + 1500 * (iH - 1)) / 1500) * 15
            LgCor_Jpc_rad = LgCor * (180 / Pi)
            If Math.Abs(Longitude) <= Pi / 18 Then   'Aire+-10°
                LgCor2 = LgCor_max + LgCor_Jpc_rad

                HeureDemandée1 = HeureDemandée - LgCor2
            End If
            If Math.Abs(Longitude) > Pi / 18 Then   'Aire+-10°
                HeureDemandée1 = HeureDemandée - LgCor_max
            End If

            'Gisement Atab de l'ombre vers le Sstyle
            CotAnHo = 1 / Math.Tan(HeureDemandée1 * (Pi / 180)) 'HeureDemandée1 tient compte de la longitude
            '------
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            Atab = Math.Atan(TanAtab) * (180 / Pi)

            If HeureDemandée1 < 180 And Atab < 0 Then Origine = 180 'style 
            If HeureDemandée1 > 180 And Atab < 0 Then Origine = 360 'style
            If Atab >= 0 Then Origine = 180 'style

            Gisement = Origine + Atab
            Tx1 = Int(Math.Abs(Atab))


            If Atab > 0 Then Atab = -(90 + (90 - Atab))

            If HeureDemandée1 <= 180 And Atab < 0 Then Atab = Atab + 180

            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * (Pi / 180))) 'Atab sous l'horizon

            AtSst1 = AtSst - (Atab * (Pi / 180))

            Sst1 = Sst * Math.Sin(AtSst1)
            Denomsst1 = Sst * Math.Cos(AtSst1)
            NumSst1 = Math.Sqrt((Sst1 ^ 2) + (Sd ^ 2))
            Gama1 = Math.Abs(Math.Atan(NumSst1 / Denomsst1))
            If Math.Abs(RécupPosStyle - Gisement) <= 270 Then
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                    Gama1 = (Pi - Gama1)
                End If
            End If
            Arg1 = Gama1 - Dech2 * (Pi / 180)

            Dsd1 = NumSst1 * Math.Tan(Arg1) + Denomsst1

            'Points de l'ombre de la Sphère dans repère du Sstyle
            Xp = Dsd1 * Math.Sin(Gisement * (Pi / 180))     'INVERSION CAR FACE à l'Hémicycle
            Yp = Dsd1 * Math.Cos(Gisement * (Pi / 180))

            '----Vérifications que l'heure demandée fait
            'partie des heures visibles par le Sstyle-----
            'Gisements entre 0° et 90° (après midi) et 180 - 270 (Matin)
            If Xp <= X_min Or Xp >= X_max Then
                NHH2(iH).x = 0
                NHH2(iH).y = 0
            End If

            If Xp > X_min And Xp < X_max Then
                ' Hour number for the label: HeureDemandée 90 gives 6.
                NHH2(iH).Heure = (HeureDemandée / 15)   'Pour affichage des heures sur horloge horaire
                NHH2(iH).x = Xp
                NHH2(iH).y = Yp

                If Yp > ySd Then    'Décalage du bas de l'équation-temps vers la haut
                    NHH2(iH).Heure = Nothing
                    NHH2(iH).x = 0
                    NHH2(iH).y = 0
                End If
                If Yp > Y_max Then
                    NHH2(iH).Heure = Nothing
                    NHH2(iH).x = 0
                    NHH2(iH).y = 0
                End If
                If Yp < Y_min Then
                    NHH2(iH).Heure = Nothing
                    NHH2(iH).x = 0
                    NHH2(iH).y = 0
                End If

                If Xp > 0 And (faceEst Or Yp > -St / 2) Then
                    NHH2(iH).Heure = Nothing
                    NHH2(iH).x = 0
                    NHH2(iH).y = 0
                End If
                If Xp < 0 And Yp > ySd Then '   !!! 
                    NHH2(iH).Heure = Nothing
                    NHH2(iH).x = 0
                    NHH2(iH).y = 0
                End If
            End If
        Next
        '**************************************************************************
    End Sub

End Class
