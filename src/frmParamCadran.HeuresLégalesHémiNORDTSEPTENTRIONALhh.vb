Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills both sides of the dial hour by hour. For this side it fills LgHPbr and LgHPhh with
    ''' declination rows 1 to 48, lgEAbr and lgEAhh with rows 48 to 96, and NHH with the numerals.
    ''' The arrays with suffix 2 hold the other side, whose orientation rules and clipping differ.
    ''' Every rejected point is written as (0,0), the only "no point" mark these arrays carry.
    ''' EqTpHL must hold at least 96 rows. FlagRapporteurExtraM and FlagRapporteurExtraS are only
    ''' ever set to True here, never cleared.
    ''' </summary>
    Private Sub HeuresLégalesHémiNORDTSEPTENTRIONALhh()
        Dim k, j, t As Integer
        Dim LimiteInférieureHT As Long
        Dim LimiteSupérieureHT As Long
        Dim HeureVraie As Double
        Dim AngleCentre As Double
        Dim ComposanteSD As Double
        Dim ComposanteSO As Double
        Dim TgTger As Double
        Dim FiHt As Double
        Dim RayonHT As Double
        Dim degres As String = ""
        Dim minutes As String = ""
        Dim deci As String = ""
        TableauHeuresLégales()
        MiseAJourTableauHeuresLégales()
        Dim CorValeur As Double
        Dim DeclinaisonRadian As Double
        Dim flagHBnegForce As Boolean
        Dim T24 As Double
        Dim CorTemps As Double
        Dim LimiteInférieureTronquée As Double
        Dim LimiteSupérieureTronquée As Double
        Dim Xval As Double
        Dim Yval As Double

        Dim DD As Single
        Dim EE As Single
        Dim FF As Single
        Dim GG As Single

        ' DD and EE bound X, FF and GG bound Y in every selection test below; they are read once,
        ' as Single, before any loop.
        DD = DssTabH(1).x1
        EE = DssTabH(4).x1
        FF = DssTabH(1).y1
        GG = DssTabH(2).y2

        LimiteInférieureHT = LgMinTrans1
        LimiteSupérieureHT = LgMaxTrans1

        LimiteInférieureTronquée = Math.Truncate(LimiteInférieureHT / 1500) * 1500

        ' The lower limit rises to the next multiple of 1500 unless it already is one: 10200
        ' becomes 10500, and 10500 stays 10500.
        If LimiteInférieureTronquée < LimiteInférieureHT Then
            LimiteInférieureHT = Math.Truncate(LimiteInférieureHT / 1500) * 1500 + 1500
            NbHeures = (LimiteSupérieureHT - LimiteInférieureHT) / 1500 + 1
        End If

        If (LimiteInférieureTronquée >= LimiteInférieureHT) Then
            LimiteInférieureHT = Math.Truncate(LimiteInférieureHT / 1500) * 1500
            NbHeures = (LimiteSupérieureHT - LimiteInférieureHT) / 1500 + 1
        End If

        LimiteSupérieureTronquée = Math.Truncate(LimiteSupérieureHT / 1500) * 1500

        ' A value between whole hours is cut down to the hour below: 13800 becomes 13500, and
        ' NbHeures = (13500 - 10500) / 1500 + 1 = 3.
        If LimiteSupérieureTronquée < LimiteSupérieureHT Then
            LimiteSupérieureHT = Math.Truncate(LimiteSupérieureHT / 1500) * 1500
            NbHeures = (LimiteSupérieureHT - LimiteInférieureHT) / 1500 + 1
        End If

        ' When the upper limit already sits on a multiple of 1500 it is raised by one hour.
        ' NbHeures is not recomputed in this branch, so the hour loops keep the count worked out
        ' before. Example: lower 10500 and upper 13500 give NbHeures = 3, hours 105, 120 and 135
        ' degrees.
        If LimiteSupérieureTronquée >= LimiteSupérieureHT Then
            LimiteSupérieureHT = Math.Truncate(LimiteSupérieureHT / 1500) * 1500 + 1500
        End If

        ' ReDim discards previous contents. Indices run 0 to NbHeures and 0 to 48, and the loops
        ' start at 1.
        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)
        'Parcours des heures
        For t = 1 To NbHeures
            ' 1500 units make one hour and the result is in degrees at 15 per hour: t = 1 with a
            ' lower limit of 10500 gives 10500 / 1500 * 15 = 105.
            HeureDemandée = (LimiteInférieureHT + 1500 * (t - 1)) / 1500 * 15

            T24 = LgCor * JP_RDD
            'Boucle de génération  d'une ligne d'heure (présentée par declinaison)
            'Parcours des déclinaisons
            For j = 1 To 48
                ' EqCorrection is read as fixed-width text. With 6 characters, minutes are the two
                ' characters at 1 and seconds start at 4. With 7 characters, the signed minutes
                ' take three characters at 1 and seconds start at 5. Any other length leaves
                ' minutes and deci as the previous pass set them, and minutes is also reused below
                ' for the declination minutes.
                If Len(EqTpHL(j).EqCorrection) = 6 Then
                    minutes = Mid(EqTpHL(j).EqCorrection, 1, 2)
                    deci = Mid(EqTpHL(j).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(j).EqCorrection) = 7 Then
                    minutes = Mid(EqTpHL(j).EqCorrection, 1, 3)
                    deci = Mid(EqTpHL(j).EqCorrection, 5, 2)
                End If
                Tx2 = minutes
                Tx3 = deci

                If Val(Tx2) >= 0 Then flagHBnegForce = False
                If Val(Tx2) < 0 Then flagHBnegForce = True
                ' Val("-0") is 0, so this string test is what keeps a negative correction shorter
                ' than one minute negative.
                If Tx2 = "-0" Then flagHBnegForce = True

                ' Minutes and seconds of time become degrees at 15 per hour: 14 min 20 s gives 3.5
                ' + 0.0833 = 3.5833. Both parts are taken absolute, so the sign comes only from
                ' the minutes field and applies to the seconds too.
                CorValeur = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60) ' minutes plus secondes


                If flagHBnegForce = True Then
                    CorValeur = -CorValeur
                    flagHBnegForce = False
                End If
                'Correction du temps vrai suivant longitude sur méridienne
                If Math.Abs(Longitude) <= 0.17453292519943278 Then
                    ' 0.17453 is 10 degrees in radians. Within that band the correction also takes
                    ' T24, which is LgCor turned from radians to degrees (57.2958 = 180 / pi).
                    ' Outside it only the table correction is subtracted.
                    CorTemps = CorValeur + T24
                    HeureVraie = HeureDemandée - CorTemps
                End If
                'Autres longitudes trigo
                If Math.Abs(Longitude) > 0.17453292519943278 Then HeureVraie = HeureDemandée - CorValeur

                'Calcul de la déclinaison
                If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                    degres = Mid(EqTpHL(j).EqDeclinaison, 1, 2)
                    minutes = Mid(EqTpHL(j).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                    degres = Mid(EqTpHL(j).EqDeclinaison, 1, 3)
                    minutes = Mid(EqTpHL(j).EqDeclinaison, 5, 2)
                End If

                Tx1 = degres
                Tx2 = minutes
                If Val(Tx1) < 0 Then DeclinaisonRadian = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then DeclinaisonRadian = Val(Tx1) + (Val(Tx2) / 60)
                ' Same "-0" case as for the correction: without it a declination of -0°30' would
                ' come out as +0.5.
                If Tx1 = "-0" Then DeclinaisonRadian = -(Val(Tx1) + (Val(Tx2) / 60))
                ' FiHt below multiplies this value by the degree-to-radian factor, so after cMaE
                ' it is used as degrees.
                DeclinaisonRadian = DeclinaisonRadian * cMaE

                'En conséquence et pour les équinoxiales
                ' -----------------------------


                CotAnHo = 1 / (Math.Tan(HeureVraie * JP_DDR))


                If flagGreenwich = True Then
                    CotAnHo = 1 / (Math.Tan(HeureVraie * JP_DDR + EpsiGrw))
                End If
                ' CosDec and SinDec are not changed in this method, so the declination of each row
                ' enters only through FiHt. When HeureVraie is 0 or 180 the tangent is zero or
                ' nearly so. CotAnHo then becomes infinite or huge in Double arithmetic, and Atab
                ' comes out at or very near 0 rather than raising an error.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                ' Math.Atan keeps Atab strictly between -90 and 90 degrees; the quadrant is
                ' restored only through Origine and HeureVraie.
                Atab = Math.Atan(TanAtab) * JP_RDD

                ' Origine picks the half-turn: Atab = -30 gives Gisement 150, and Atab = 30 with
                ' HeureVraie above 180 gives 210.
                If Atab >= 0 Then
                    Origine = 0
                End If

                If Atab < 0 Then
                    Origine = 180
                End If

                If HeureVraie > 180 And Atab > 0 Then
                    Origine = 180
                    FlagRapporteurExtraM = True  'Flag pour imprimer un petit
                    'rapporteur sur l'impression de l'astrolabe
                End If
                Gisement = Origine + Atab

                ' Tx1 holds the whole degrees of Gisement for the horizon test.
                Tx1 = Int(Math.Abs(Gisement))
                If Atab < 0 Then
                    ' The order matters here. This step makes every negative Atab positive, so the
                    ' next test also adds 180 to it when HeureVraie is above 180, turning -30 into
                    ' 150 and then 330.
                    Atab = 90 + Atab + 90
                End If
                If HeureVraie > 180 And Atab > 0 Then
                    Atab = Atab + 180
                End If


                'Limite extrême des rayons boréaux du planisphère
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

                'Recherche du rayon d'un cercle tangent en Sd à la ligne d'
                'équinoxe. Centre Φ distant de Sd de So= Sst = Sd / Math.Sin(latitude).
                'Φd = Math.Atan(Sd / So) Son rayon=Rayon; sa tangente en d rencontre le RR
                'en c. Cd=Rayon * Math.Tan(Φd). Cs = So + Sd * Math.Tan(Φd)
                'Le point a comme angle au centre Φ=Φd -(At-Atab); comme tangente en a:

                'En conséquence et pour les équinoxiales
                ' -----------------------------
                'angle au centre
                AngleCentre = AtSst - (Atab * JP_DDR)
                'composantes Sa de SΦ= R x ctgφ= So+Sd x ctgΦd et de ΦS= R
                ComposanteSD = (Sst) * (Math.Sin(AngleCentre))
                ' ComposanteSD is next replaced by Sqrt(ComposanteSD² + Sd²) using the value just
                ' computed: 3 and Sd = 4 give 5. If ComposanteSO is 0 the ratio below is infinite
                ' and TgTger is pi/2. TgTger never exceeds pi/2 before the flip, and that flip
                ' compares RécupPosStyle with Gisement in degrees.
                ComposanteSO = (Sst) * (Math.Cos(AngleCentre))
                'Composante Sd du rayon SΦ
                ComposanteSD = Math.Sqrt((ComposanteSD ^ 2) + (Sd ^ 2))
                ' l'angle de la tangente
                TgTger = Math.Abs(Math.Atan(ComposanteSD / ComposanteSO))
                'Privilégier les valeurs acceptables graphiquement
                'à partir de l'orientation du style
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then TgTger = JP_Pi - TgTger

                'angle au centre du nouveau cercle
                'tangent
                FiHt = TgTger - (DeclinaisonRadian * JP_DDR)
                'rayon de ce nouveau cercle
                'tangent
                RayonHT = ComposanteSD * Math.Tan(FiHt) + ComposanteSO
                ' Gisement is measured from the +Y axis toward +X: 0 puts the point on +Y, 90 on
                ' +X. When FiHt nears pi/2, Tan makes RayonHT very large and the LimRDec test
                ' below drops the point.
                Xval = (RayonHT * Math.Sin(Gisement * JP_DDR))
                Yval = (RayonHT * Math.Cos(Gisement * JP_DDR))

                ' LgHPbr keeps a point only when 0 <= RayonHT <= LimRDec and it passes both
                ' horizon tests. Otherwise it is stored as (0,0), and its R, V, B stay as ReDim
                ' left them. LimiteHorizon is |DeltaHorizon / cos Atab|, so 100 at Atab 60 gives
                ' 200, and it grows without bound near Atab 90.
                If RayonHT > LimRDec Then
                    LgHPbr(t, j).X = 0
                    LgHPbr(t, j).Y = 0

                ElseIf RayonHT < 0 Then

                    LgHPbr(t, j).X = 0
                    LgHPbr(t, j).Y = 0

                ElseIf (RayonHT > LimiteHorizon) And CInt(Tx1) >= 270 Then
                    LgHPbr(t, j).X = 0
                    LgHPbr(t, j).Y = 0

                ElseIf (RayonHT > LimiteHorizon) And (CSng(Gisement * JP_DDR) <= JP_90) Then
                    ' 1.5708 is 90 degrees, so beyond LimiteHorizon this side drops points whose
                    ' Gisement is 90 or less. CSng rounds the angle to Single before the
                    ' comparison.
                    LgHPbr(t, j).X = 0
                    LgHPbr(t, j).Y = 0
                Else

                    ' Only kept points receive the row colours R, V, B from EqTpHL.
                    LgHPbr(t, j).X = Xval
                    LgHPbr(t, j).Y = Yval

                    LgHPbr(t, j).R = EqTpHL(j).R
                    LgHPbr(t, j).V = EqTpHL(j).V
                    LgHPbr(t, j).B = EqTpHL(j).B
                End If
                '******************************************************
                '*----------------------------------------------------*'
                'Sélection des heures dans le domaine raisonnable    '
                '*----------------------------------------------------*'
                '******************************************************

                If (Xval <= DD) Or (Xval >= EE) Then
                    ' LgHPhh is filtered independently of LgHPbr, using only the frame read from
                    ' DssTabH. A point can be kept in one array and zeroed in the other. X must
                    ' lie strictly between DD and EE.
                    LgHPhh(t, j).X = 0
                    LgHPhh(t, j).Y = 0
                End If
                If Xval > DD And Xval < EE Then
                    LgHPhh(t, j).X = Xval
                    LgHPhh(t, j).Y = Yval
                    LgHPhh(t, j).R = EqTpHL(j).R
                    LgHPhh(t, j).V = EqTpHL(j).V
                    LgHPhh(t, j).B = EqTpHL(j).B

                    ' These tests only ever clear a point, never restore one, so their order does
                    ' not change the result. A kept point needs FF <= Yval <= GG and Yval <= ySd.
                    If Yval > ySd Then
                        LgHPhh(t, j).X = 0
                        LgHPhh(t, j).Y = 0
                    End If

                    If Yval > GG Then
                        LgHPhh(t, j).X = 0
                        LgHPhh(t, j).Y = 0
                    End If
                    If Yval < FF Then
                        LgHPhh(t, j).X = 0
                        LgHPhh(t, j).Y = 0
                    End If
                    ' On this side points left of X = 0 are dropped only when they lie above -St /
                    ' 2; a point at exactly X = 0 is not affected.
                    If Xval < 0 And Yval > -St / 2 Then
                        LgHPhh(t, j).X = 0
                        LgHPhh(t, j).Y = 0
                    End If
                End If

            Next j
        Next t
        k = 1
        '------------------------------------------------------------------
        'Fabrication des longueurs d'éléments d'heures

        ReDim lgEAbr(NbHeures, 49)
        ' j runs 48 to 96, which is 49 rows stored at k = 1 to 49, with index 0 unused. Row 48 is
        ' also the last row of LgHPbr, so the two pieces of each hour line share a point.
        ReDim lgEAhh(NbHeures, 49)
        'Parcours des heures
        For t = 1 To NbHeures
            HeureDemandée = (LimiteInférieureHT + 1500 * (t - 1)) / 1500 * 15
            T24 = LgCor * JP_RDD
            'Boucle de génération  d'une ligne d'heure (présentée par declinaison)
            'Parcours des déclinaisons
            For j = 48 To 96
                If Len(EqTpHL(j).EqCorrection) = 6 Then
                    minutes = Mid(EqTpHL(j).EqCorrection, 1, 2)
                    deci = Mid(EqTpHL(j).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(j).EqCorrection) = 7 Then
                    minutes = Mid(EqTpHL(j).EqCorrection, 1, 3)
                    deci = Mid(EqTpHL(j).EqCorrection, 5, 2)
                End If
                Tx2 = minutes
                Tx3 = deci

                If Val(Tx2) >= 0 Then flagHBnegForce = False
                If Val(Tx2) < 0 Then flagHBnegForce = True
                If Tx2 = "-0" Then flagHBnegForce = True

                CorValeur = Math.Abs(Val(Tx2) / 60 * 15) +
                    Math.Abs(Val(Tx3) / 60 * 15 / 60) ' minutes plus secondes


                If flagHBnegForce = True Then
                    CorValeur = -CorValeur
                    flagHBnegForce = False
                End If
                'Correction du temps vrai suivant longitude sur méridienne
                If Math.Abs(Longitude) <= 0.17453292519943278 Then
                    CorTemps = CorValeur + T24
                    HeureVraie = HeureDemandée - CorTemps
                End If
                'Autres longitudes trigo
                If Math.Abs(Longitude) > 0.17453292519943278 Then HeureVraie = HeureDemandée - CorValeur
                If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                    degres = Mid(EqTpHL(j).EqDeclinaison, 1, 2)
                    minutes = Mid(EqTpHL(j).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                    degres = Mid(EqTpHL(j).EqDeclinaison, 1, 3)
                    minutes = Mid(EqTpHL(j).EqDeclinaison, 5, 2)
                End If

                Tx1 = degres
                Tx2 = minutes
                If Val(Tx1) < 0 Then DeclinaisonRadian = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then DeclinaisonRadian = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then DeclinaisonRadian = -(Val(Tx1) + (Val(Tx2) / 60))

                DeclinaisonRadian = DeclinaisonRadian * cMaE

                'En conséquence et pour les équinoxiales
                ' -----------------------------


                CotAnHo = 1 / (Math.Tan(HeureVraie * JP_DDR))


                If flagGreenwich = True Then
                    CotAnHo = 1 / (Math.Tan(HeureVraie * JP_DDR + EpsiGrw))
                End If
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab) * JP_RDD


                If Atab >= 0 Then
                    Origine = 0
                End If

                If Atab < 0 Then
                    Origine = 180
                End If
                If HeureVraie > 180 And Atab > 0 Then
                    Origine = 180
                    FlagRapporteurExtraM = True  'Flag pour imprimer un petit
                    'rapporteur sur l'impression de l'astrolabe
                End If
                Gisement = Origine + Atab

                Tx1 = Int(Math.Abs(Gisement))
                If Atab < 0 Then
                    Atab = 90 + Atab + 90
                End If
                If HeureVraie > 180 And Atab > 0 Then
                    Atab = Atab + 180
                End If

                'Limite extrême des rayons boréaux du planisphère
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

                'Recherche du rayon d'un cercle tangent en Sd à la ligne d'
                'équinoxe. Centre Φ distant de Sd de So= Sst = Sd / Math.Sin(latitude).
                'Φd = Math.Atan(Sd / So) Son rayon=Rayon; sa tangente en d rencontre le RR
                'en c. Cd=Rayon * Math.Tan(Φd). Cs = So + Sd * Math.Tan(Φd)
                'Le point a comme angle au centre Φ=Φd -(At-Atab); comme tangente en a:

                'En conséquence et pour les équinoxiales
                ' -----------------------------
                'angle au centre
                AngleCentre = AtSst - (Atab * JP_DDR)
                'composantes Sa de SΦ= R x ctgφ= So+Sd x ctgΦd et de ΦS= R
                ComposanteSD = (Sst) * (Math.Sin(AngleCentre))
                ComposanteSO = (Sst) * (Math.Cos(AngleCentre))
                'Composante Sd du rayon SΦ
                ComposanteSD = Math.Sqrt((ComposanteSD ^ 2) + (Sd ^ 2))
                ' l'angle de la tangente
                TgTger = Math.Abs(Math.Atan(ComposanteSD / ComposanteSO))
                'Privilégier les valeurs acceptables graphiquement
                'à partir de l'orientation du style
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then TgTger = JP_Pi - TgTger

                'angle au centre du nouveau cercle
                'tangent
                FiHt = TgTger - (DeclinaisonRadian * JP_DDR)
                'rayon de ce nouveau cercle
                'tangent
                RayonHT = ComposanteSD * Math.Tan(FiHt) + ComposanteSO
                Xval = (RayonHT * Math.Sin(Gisement * JP_DDR))
                Yval = (RayonHT * Math.Cos(Gisement * JP_DDR))

                If RayonHT > LimRDec Then
                    lgEAbr(t, k).X = 0
                    lgEAbr(t, k).Y = 0

                ElseIf RayonHT < 0 Then

                    lgEAbr(t, k).X = 0
                    lgEAbr(t, k).Y = 0

                ElseIf (RayonHT > LimiteHorizon) And CInt(Tx1) >= 270 Then
                    lgEAbr(t, k).X = 0
                    lgEAbr(t, k).Y = 0

                ElseIf (RayonHT > LimiteHorizon) And (CSng(Gisement * JP_DDR) <= JP_90) Then
                    lgEAbr(t, k).X = 0
                    lgEAbr(t, k).Y = 0
                Else
                    lgEAbr(t, k).X = Xval
                    lgEAbr(t, k).Y = Yval
                    lgEAbr(t, k).R = EqTpHL(j).R
                    lgEAbr(t, k).V = EqTpHL(j).V
                    lgEAbr(t, k).B = EqTpHL(j).B
                End If

                '********************************************************
                '*--------------------------------------------------------*'
                '* Sélection des heures dans le domaine raisonnable   '
                '*--------------------------------------------------------*'
                '********************************************************

                If (Xval <= DD) Or (Xval >= EE) Then
                    lgEAhh(t, k).X = 0
                    lgEAhh(t, k).Y = 0
                End If
                If Xval > DD And Xval < EE Then
                    lgEAhh(t, k).X = Xval
                    lgEAhh(t, k).Y = Yval
                    lgEAhh(t, k).R = EqTpHL(j).R
                    lgEAhh(t, k).V = EqTpHL(j).V
                    lgEAhh(t, k).B = EqTpHL(j).B

                    If Yval > ySd Then
                        lgEAhh(t, k).X = 0
                        lgEAhh(t, k).Y = 0
                    End If

                    If Yval > GG Then
                        lgEAhh(t, k).X = 0
                        lgEAhh(t, k).Y = 0
                    End If

                    If Yval < FF Then
                        lgEAhh(t, k).X = 0
                        lgEAhh(t, k).Y = 0
                    End If

                    If Xval < 0 And Yval > -St / 2 Then
                        lgEAhh(t, k).X = 0
                        lgEAhh(t, k).Y = 0
                    End If
                End If

                ' k follows j with an offset of 47 and is reset to 1 for each hour.
                k = k + 1
            Next j
            k = 1
        Next t
        upNHH = NbHeures
        ' ReDim gives indices 0 to upNHH; t starts at 1, so NHH(0) stays empty.
        ReDim NHH(upNHH)
        'Nombre d'heures numérales
        DeclinaisonRadian = JP_MAI_JUIL * cMaE

        ' Every numeral uses the single declination JP_MAI_JUIL set just above, so all numerals
        ' lie on one curve.
        For t = 1 To NbHeures
            HeureDemandée = (LimiteInférieureHT + 1500 * (t - 1)) / 1500 * 15
            T24 = LgCor * JP_RDD

            ' Déterminer la correction du temps
            'Correction du temps vrai suivant longitude sur méridienne
            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                ' CorValeur here is whatever the last row processed above (j = 96) left. This loop
                ' therefore depends on running after those loops.
                CorTemps = CorValeur + T24
                HeureVraie = HeureDemandée - CorTemps
            End If
            'Autres longitudes trigo
            If Math.Abs(Longitude) > 0.17453292519943278 Then HeureVraie = HeureDemandée - CorValeur


            'En conséquence et pour les équinoxiales
            ' -----------------------------


            CotAnHo = 1 / (Math.Tan(HeureVraie * JP_DDR))

            ' No EpsiGrw term is added here, unlike the line loops above, even when flagGreenwich
            ' is True.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * JP_RDD


            If Atab >= 0 Then
                Origine = 0
            End If

            If Atab < 0 Then
                Origine = 180
            End If
            If HeureVraie > 180 And Atab > 0 Then
                Origine = 180
                FlagRapporteurExtraM = True  'Flag pour imprimer un petit
                'rapporteur sur l'impression de l'astrolabe
            End If
            Gisement = Origine + Atab
            If Atab < 0 Then
                Atab = 90 + Atab + 90
            End If
            If HeureVraie > 180 And Atab > 0 Then
                Atab = Atab + 180
            End If


            'Limite extrême des rayons boréaux du planisphère
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

            'Recherche du rayon d'un cercle tangent en Sd à la ligne d'
            'équinoxe. Centre Φ distant de Sd de So= Sst = Sd / Math.Sin(latitude).
            'Φd = Math.Atan(Sd / So) Son rayon=Rayon; sa tangente en d rencontre le RR
            'en c. Cd=Rayon * Math.Tan(Φd). Cs = So + Sd * Math.Tan(Φd)
            'Le point a comme angle au centre Φ=Φd -(At-Atab); comme tangente en a:

            'En conséquence et pour les équinoxiales
            ' -----------------------------
            'angle au centre
            AngleCentre = AtSst - (Atab * JP_DDR)
            'composantes Sa de SΦ= R x ctgφ= So+Sd x ctgΦd et de ΦS= R
            ComposanteSD = (Sst) * (Math.Sin(AngleCentre))
            ComposanteSO = (Sst) * (Math.Cos(AngleCentre))
            'Composante Sd du rayon SΦ
            ComposanteSD = Math.Sqrt((ComposanteSD ^ 2) + (Sd ^ 2))
            ' l'angle de la tangente
            TgTger = Math.Abs(Math.Atan(ComposanteSD / ComposanteSO))
            'Privilégier les valeurs acceptables graphiquement
            'à partir de l'orientation du style
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then TgTger = JP_Pi - TgTger

            'angle au centre du nouveau cercle
            'tangent
            FiHt = TgTger - (DeclinaisonRadian * JP_DDR)
            'rayon de ce nouveau cercle
            'tangent
            RayonHT = ComposanteSD * Math.Tan(FiHt) + ComposanteSO
            Xval = (RayonHT * Math.Sin(Gisement * JP_DDR))
            Yval = (RayonHT * Math.Cos(Gisement * JP_DDR))
            If (Xval <= DD) Or (Xval >= EE) Then
                NHH(t).x = 0
                NHH(t).y = 0
            End If

            If Xval > DD And Xval < EE Then
                ' Heure is the whole hour, for example 105 / 15 = 7. When X falls outside DD..EE,
                ' Heure is not touched and stays as ReDim left it. The tests below clear it with
                ' vbNullString along with the position.
                NHH(t).Heure = HeureDemandée / 15
                NHH(t).x = Xval
                NHH(t).y = Yval


                If Yval > ySd Then
                    NHH(t).Heure = vbNullString
                    NHH(t).x = 0
                    NHH(t).y = 0
                End If
                If Yval > GG Then
                    NHH(t).Heure = vbNullString
                    NHH(t).x = 0
                    NHH(t).y = 0
                End If
                If Yval < FF Then
                    NHH(t).Heure = vbNullString
                    NHH(t).x = 0
                    NHH(t).y = 0
                End If

                If Xval < 0 And Yval > -St / 2 Then
                    NHH(t).Heure = vbNullString
                    NHH(t).x = 0
                    NHH(t).y = 0
                End If
            End If

        Next t
        'Gérer les heures de Hd-Hm à Hd-Hc
        'ainsi que les azimuts horaires
        'latitude boréale d'ouest
        '------------------'
        '------------------'
        ' Heures légales  '
        '------------------'
        '------------------'
        'Déterminer la zone d'étude des heures et les préparer

        LimiteInférieureHT = LgMinTrans2
        LimiteSupérieureHT = LgMaxTrans2

        ' The same rounding for LgMinTrans2 and LgMaxTrans2, counted in NbHeures2, except that the
        ' lower limit always moves up a full hour: where this side starts at noon, the first side
        ' has already drawn that hour.
        LimiteInférieureTronquée = Math.Truncate(LimiteInférieureHT / 1500) * 1500

        If LimiteInférieureTronquée < LimiteInférieureHT / 1500 Then
            LimiteInférieureHT = Math.Truncate(LimiteInférieureHT / 1500) * 1500 + 1500
            NbHeures2 = (LimiteSupérieureHT - LimiteInférieureHT) / 1500 + 1
        End If

        If (LimiteInférieureTronquée >= LimiteInférieureHT / 1500) Then
            LimiteInférieureHT = Math.Truncate(LimiteInférieureHT / 1500) * 1500 + 1500
            NbHeures2 = (LimiteSupérieureHT - LimiteInférieureHT) / 1500 + 1
        End If

        LimiteSupérieureTronquée = Math.Truncate(LimiteSupérieureHT / 1500) * 1500

        If LimiteSupérieureTronquée < LimiteSupérieureHT Then
            LimiteSupérieureHT = Math.Truncate(LimiteSupérieureHT / 1500) * 1500
            NbHeures2 = (LimiteSupérieureHT - LimiteInférieureHT) / 1500 + 1
        End If

        If LimiteSupérieureTronquée >= LimiteSupérieureHT Then
            LimiteSupérieureHT = Math.Truncate(LimiteSupérieureHT / 1500) * 1500 + 1500
        End If

        ReDim LgHPbr2(NbHeures2, 48)
        ReDim LgHPhh2(NbHeures2, 48)
        'Parcours des heures
        For t = 1 To NbHeures2
            HeureDemandée = (LimiteInférieureHT + 1500 * (t - 1)) / 1500 * 15
            T24 = LgCor * JP_RDD
            'Boucle de génération  d'une ligne d'heure (présentée par declinaison)
            'Parcours des déclinaisons
            For j = 1 To 48
                If Len(EqTpHL(j).EqCorrection) = 6 Then
                    minutes = Mid(EqTpHL(j).EqCorrection, 1, 2)
                    deci = Mid(EqTpHL(j).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(j).EqCorrection) = 7 Then
                    minutes = Mid(EqTpHL(j).EqCorrection, 1, 3)
                    deci = Mid(EqTpHL(j).EqCorrection, 5, 2)
                End If
                Tx2 = minutes
                Tx3 = deci

                If Val(Tx2) >= 0 Then flagHBnegForce = False
                If Val(Tx2) < 0 Then flagHBnegForce = True
                If Tx2 = "-0" Then flagHBnegForce = True

                CorValeur = Math.Abs(Val(Tx2) / 60 * 15) +
                    Math.Abs(Val(Tx3) / 60 * 15 / 60) ' minutes plus secondes


                If flagHBnegForce = True Then
                    CorValeur = -CorValeur
                    flagHBnegForce = False
                End If
                'Correction du temps vrai suivant longitude sur méridienne
                If Math.Abs(Longitude) <= 0.17453292519943278 Then
                    CorTemps = CorValeur + T24
                    HeureVraie = HeureDemandée - CorTemps
                End If
                'Autres longitudes trigo
                If Math.Abs(Longitude) > 0.17453292519943278 Then HeureVraie = HeureDemandée - CorValeur

                'Calcul de la déclinaison
                If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                    degres = Mid(EqTpHL(j).EqDeclinaison, 1, 2)
                    minutes = Mid(EqTpHL(j).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                    degres = Mid(EqTpHL(j).EqDeclinaison, 1, 3)
                    minutes = Mid(EqTpHL(j).EqDeclinaison, 5, 2)
                End If

                Tx1 = degres
                Tx2 = minutes
                If Val(Tx1) < 0 Then DeclinaisonRadian = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then DeclinaisonRadian = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then DeclinaisonRadian = -(Val(Tx1) + (Val(Tx2) / 60))
                DeclinaisonRadian = DeclinaisonRadian * cMaE

                'En conséquence et pour les équinoxiales
                ' -----------------------------


                CotAnHo = 1 / (Math.Tan(HeureVraie * JP_DDR))


                If flagGreenwich = True Then
                    CotAnHo = 1 / (Math.Tan(HeureVraie * JP_DDR + EpsiGrw))
                End If
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab) * JP_RDD

                'Longitude sud à l'est du méridien horaire et à l'ouest
                If HeureVraie < 180 And Atab < 0 Then
                    ' On this side Origine depends on HeureVraie as well as on the sign of Atab.
                    ' Atab < 0 gives 180 before 180 and 360 after it, and Atab >= 0 always gives
                    ' 180. With HeureVraie exactly 180 and Atab < 0 neither test fires, and
                    ' Origine keeps its previous value. Example: Atab = -30 with HeureVraie above
                    ' 180 gives Gisement 330.
                    Origine = 180
                    FlagRapporteurExtraS = True
                End If

                'Longitude sud à l'ouest du méridien horaire et à l'est
                If HeureVraie > 180 And Atab < 0 Then
                    Origine = 360         'Vrai (par exception) (360° 0° Nord et sud)
                End If
                ' variables finales
                If Atab >= 0 Then Origine = 180
                Gisement = Origine + Atab
                Tx1 = Int(Math.Abs(Gisement))

                ' The remapping order matters. A positive Atab first becomes -(180 - Atab), so 30
                ' becomes -150. With HeureVraie up to 180, 180 is then added (-150 back to 30, -30
                ' to 150). From 270 on the sign is dropped (-150 to 150). Between 180 and 270 it
                ' stays negative; LimiteHorizon is unaffected since cos is even, but AngleCentre
                ' is.
                If Atab > 0 Then Atab = -(90 + (90 - Atab))
                If HeureVraie <= 180 And Atab < 0 Then
                    Atab = Atab + 180
                End If
                If HeureVraie >= 270 And Atab < 0 Then
                    Atab = -Atab
                End If


                'Limite extrême des rayons boréaux du planisphère
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

                'Recherche du rayon d'un cercle tangent en Sd à la ligne d'
                'équinoxe. Centre Φ distant de Sd de So= Sst = Sd / Math.Sin(latitude).
                'Φd = Math.Atan(Sd / So) Son rayon=Rayon; sa tangente en d rencontre le RR
                'en c. Cd=Rayon * Math.Tan(Φd). Cs = So + Sd * Math.Tan(Φd)
                'Le point a comme angle au centre Φ=Φd -(At-Atab); comme tangente en a:

                'En conséquence et pour les équinoxiales
                ' -----------------------------
                'angle au centre
                AngleCentre = AtSst - (Atab * JP_DDR)
                'composantes Sa de SΦ= R x ctgφ= So+Sd x ctgΦd et de ΦS= R
                ComposanteSD = (Sst) * (Math.Sin(AngleCentre))
                ComposanteSO = (Sst) * (Math.Cos(AngleCentre))
                'Composante Sd du rayon SΦ
                ComposanteSD = Math.Sqrt((ComposanteSD ^ 2) + (Sd ^ 2))
                ' l'angle de la tangente
                TgTger = Math.Abs(Math.Atan(ComposanteSD / ComposanteSO))
                'Privilégier les valeurs acceptables graphiquement
                'à partir de l'orientation du style
                If HeureVraie < 270 Then
                    ' On this side the flip toward RécupPosStyle is skipped from HeureVraie 270
                    ' on.
                    If Math.Abs(RécupPosStyle - Gisement) >= 90 Then _
                       TgTger = JP_Pi - TgTger
                End If

                'angle au centre du nouveau cercle
                'tangent
                FiHt = TgTger - (DeclinaisonRadian * JP_DDR)
                'rayon de ce nouveau cercle
                'tangent
                RayonHT = ComposanteSD * Math.Tan(FiHt) + ComposanteSO
                Xval = (RayonHT * Math.Sin(Gisement * JP_DDR))
                Yval = (RayonHT * Math.Cos(Gisement * JP_DDR))
                If RayonHT > LimRDec Then
                    LgHPbr2(t, j).X = 0
                    LgHPbr2(t, j).Y = 0

                ElseIf RayonHT < 0 Then

                    LgHPbr2(t, j).X = 0
                    LgHPbr2(t, j).Y = 0

                ElseIf (RayonHT > LimiteHorizon) And CInt(Tx1) >= 270 Then
                    LgHPbr2(t, j).X = 0
                    LgHPbr2(t, j).Y = 0

                ElseIf (RayonHT > LimiteHorizon) And (CSng(Gisement * JP_DDR) > jp_270) Then
                    ' 4.7124 is 270 degrees, so here the horizon test drops points whose Gisement
                    ' is above 270.
                    LgHPbr2(t, j).X = 0
                    LgHPbr2(t, j).Y = 0
                Else
                    LgHPbr2(t, j).X = Xval
                    LgHPbr2(t, j).Y = Yval

                    LgHPbr2(t, j).R = EqTpHL(j).R
                    LgHPbr2(t, j).V = EqTpHL(j).V
                    LgHPbr2(t, j).B = EqTpHL(j).B

                End If

                '******************************************************
                '*------------------------------------------------------*'
                ' Sélection des heures dans le domaine raisonnable     '
                '*------------------------------------------------------*'
                '******************************************************

                If (Xval <= DD) Or (Xval >= EE) Then
                    LgHPhh2(t, j).X = 0
                    LgHPhh2(t, j).Y = 0
                End If
                If Xval > DD And Xval < EE Then
                    LgHPhh2(t, j).X = Xval
                    LgHPhh2(t, j).Y = Yval
                    LgHPhh2(t, j).R = EqTpHL(j).R
                    LgHPhh2(t, j).V = EqTpHL(j).V
                    LgHPhh2(t, j).B = EqTpHL(j).B

                    If Yval > ySd Then
                        LgHPhh2(t, j).X = 0
                        LgHPhh2(t, j).Y = 0
                    End If

                    If Yval > GG Then
                        LgHPhh2(t, j).X = 0
                        LgHPhh2(t, j).Y = 0
                    End If

                    If Yval < FF Then
                        LgHPhh2(t, j).X = 0
                        LgHPhh2(t, j).Y = 0
                    End If

                    ' On this side every point right of X = 0 is dropped, so these arrays keep
                    ' only X <= 0; a point at exactly X = 0 passes both X tests.
                    If Xval > 0 Then
                        LgHPhh2(t, j).X = 0
                        LgHPhh2(t, j).Y = 0
                    End If

                    If Xval < 0 And Yval > ySd Then
                        LgHPhh2(t, j).X = 0
                        LgHPhh2(t, j).Y = 0
                    End If
                End If

            Next j
        Next t
        k = 1
        '------------------------------------------------------------------
        'Fabrication des longueurs d'éléments d'heures

        ReDim lgEAbr2(NbHeures2, 49)
        ReDim lgEAhh2(NbHeures2, 49)
        'Parcours des heures
        For t = 1 To NbHeures2
            HeureDemandée = (LimiteInférieureHT + 1500 * (t - 1)) / 1500 * 15
            T24 = LgCor * JP_RDD
            'Boucle de génération  d'une ligne d'heure (présentée par declinaison)
            'Parcours des déclinaisons
            For j = 48 To 96
                If Len(EqTpHL(j).EqCorrection) = 6 Then
                    minutes = Mid(EqTpHL(j).EqCorrection, 1, 2)
                    deci = Mid(EqTpHL(j).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(j).EqCorrection) = 7 Then
                    minutes = Mid(EqTpHL(j).EqCorrection, 1, 3)
                    deci = Mid(EqTpHL(j).EqCorrection, 5, 2)
                End If
                Tx2 = minutes
                Tx3 = deci

                If Val(Tx2) >= 0 Then flagHBnegForce = False
                If Val(Tx2) < 0 Then flagHBnegForce = True
                If Tx2 = "-0" Then flagHBnegForce = True

                CorValeur = Math.Abs(Val(Tx2) / 60 * 15) +
                    Math.Abs(Val(Tx3) / 60 * 15 / 60) ' minutes plus secondes


                If flagHBnegForce = True Then
                    CorValeur = -CorValeur
                    flagHBnegForce = False
                End If
                'Correction du temps vrai suivant longitude sur méridienne
                If Math.Abs(Longitude) <= 0.17453292519943278 Then
                    CorTemps = CorValeur + T24
                    HeureVraie = HeureDemandée - CorTemps
                End If
                'Autres longitudes trigo
                If Math.Abs(Longitude) > 0.17453292519943278 Then HeureVraie = HeureDemandée - CorValeur
                If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                    degres = Mid(EqTpHL(j).EqDeclinaison, 1, 2)
                    minutes = Mid(EqTpHL(j).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                    degres = Mid(EqTpHL(j).EqDeclinaison, 1, 3)
                    minutes = Mid(EqTpHL(j).EqDeclinaison, 5, 2)
                End If

                Tx1 = degres
                Tx2 = minutes
                If Val(Tx1) < 0 Then DeclinaisonRadian = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then DeclinaisonRadian = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then DeclinaisonRadian = -(Val(Tx1) + (Val(Tx2) / 60))

                DeclinaisonRadian = DeclinaisonRadian * cMaE

                'En conséquence et pour les équinoxiales
                ' -----------------------------


                CotAnHo = 1 / (Math.Tan(HeureVraie * JP_DDR))


                If flagGreenwich = True Then
                    CotAnHo = 1 / (Math.Tan(HeureVraie * JP_DDR + EpsiGrw))
                End If
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab) * JP_RDD

                'Longitude sud à l'est du méridien horaire et à l'ouest
                If HeureVraie < 180 And Atab < 0 Then
                    Origine = 180
                    FlagRapporteurExtraS = True
                End If

                'Longitude sud à l'ouest du méridien horaire et à l'est
                If HeureVraie > 180 And Atab < 0 Then
                    Origine = 360         'Vrai (par exception) (360° 0° Nord et sud)
                End If
                ' variables finales
                If Atab >= 0 Then Origine = 180
                Gisement = Origine + Atab

                Tx1 = Int(Math.Abs(Gisement))

                If Atab > 0 Then Atab = -(90 + (90 - Atab))
                If HeureVraie <= 180 And Atab < 0 Then
                    Atab = Atab + 180
                End If
                If HeureVraie >= 270 And Atab < 0 Then
                    Atab = -Atab
                End If

                'Limite extrême des rayons boréaux du planisphère
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

                'Recherche du rayon d'un cercle tangent en Sd à la ligne d'
                'équinoxe. Centre Φ distant de Sd de So= Sst = Sd / Math.Sin(latitude).
                'Φd = Math.Atan(Sd / So) Son rayon=Rayon; sa tangente en d rencontre le RR
                'en c. Cd=Rayon * Math.Tan(Φd). Cs = So + Sd * Math.Tan(Φd)
                'Le point a comme angle au centre Φ=Φd -(At-Atab); comme tangente en a:

                'En conséquence et pour les équinoxiales
                ' -----------------------------
                'angle au centre
                AngleCentre = AtSst - (Atab * JP_DDR)
                'composantes Sa de SΦ= R x ctgφ= So+Sd x ctgΦd et de ΦS= R
                ComposanteSD = (Sst) * (Math.Sin(AngleCentre))
                ComposanteSO = (Sst) * (Math.Cos(AngleCentre))
                'Composante Sd du rayon SΦ
                ComposanteSD = Math.Sqrt((ComposanteSD ^ 2) + (Sd ^ 2))
                ' l'angle de la tangente
                TgTger = Math.Abs(Math.Atan(ComposanteSD / ComposanteSO))
                'Privilégier les valeurs acceptables graphiquement
                'à partir de l'orientation du style
                If HeureVraie < 270 Then
                    If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                        TgTger = JP_Pi - TgTger
                    End If
                End If

                'angle au centre du nouveau cercle
                'tangent
                FiHt = TgTger - (DeclinaisonRadian * JP_DDR)
                'rayon de ce nouveau cercle
                'tangent
                RayonHT = ComposanteSD * Math.Tan(FiHt) + ComposanteSO
                Xval = (RayonHT * Math.Sin(Gisement * JP_DDR))
                Yval = (RayonHT * Math.Cos(Gisement * JP_DDR))

                If RayonHT > LimRDec Then
                    lgEAbr2(t, k).X = 0
                    lgEAbr2(t, k).Y = 0

                ElseIf RayonHT < 0 Then

                    lgEAbr2(t, k).X = 0
                    lgEAbr2(t, k).Y = 0

                ElseIf (RayonHT > LimiteHorizon) And CInt(Tx1) >= 270 Then
                    lgEAbr2(t, k).X = 0
                    lgEAbr2(t, k).Y = 0

                ElseIf (RayonHT > LimiteHorizon) And (CSng(Gisement * JP_DDR) > jp_270) Then
                    lgEAbr2(t, k).X = 0
                    lgEAbr2(t, k).Y = 0
                Else
                    lgEAbr2(t, k).X = Xval
                    lgEAbr2(t, k).Y = Yval
                    lgEAbr2(t, k).R = EqTpHL(j).R
                    lgEAbr2(t, k).V = EqTpHL(j).V
                    lgEAbr2(t, k).B = EqTpHL(j).B
                End If
                '********************************************************
                '*--------------------------------------------------------*'
                '* Sélection des heures dans le domaine raisonnable   '
                '*--------------------------------------------------------*'
                '********************************************************

                If (Xval <= DD) Or (Xval >= EE) Then
                    lgEAhh2(t, k).X = 0
                    lgEAhh2(t, k).Y = 0
                End If
                If Xval > DD And Xval < EE Then
                    lgEAhh2(t, k).X = Xval
                    lgEAhh2(t, k).Y = Yval
                    lgEAhh2(t, k).R = EqTpHL(j).R
                    lgEAhh2(t, k).V = EqTpHL(j).V
                    lgEAhh2(t, k).B = EqTpHL(j).B

                    If Yval > ySd Then
                        lgEAhh2(t, k).X = 0
                        lgEAhh2(t, k).Y = 0
                    End If

                    If Yval > GG Then
                        lgEAhh2(t, k).X = 0
                        lgEAhh2(t, k).Y = 0
                    End If

                    If Yval < FF Then
                        lgEAhh2(t, k).X = 0
                        lgEAhh2(t, k).Y = 0
                    End If

                    If Xval > 0 Then
                        lgEAhh2(t, k).X = 0
                        lgEAhh2(t, k).Y = 0
                    End If

                    If Xval < 0 And Yval > ySd Then
                        lgEAhh2(t, k).X = 0
                        lgEAhh2(t, k).Y = 0
                    End If
                End If

                k = k + 1
            Next j
            k = 1
        Next t
        'Remplissage du tableau des noms des arcs horaires NHH2
        upNHH2 = NbHeures2
        ReDim NHH2(upNHH2)
        'Nombre d'heures numérales
        DeclinaisonRadian = JP_MAI_JUIL * cMaE

        ' As for NHH, one declination JP_MAI_JUIL serves every numeral, and CorValeur is the value
        ' left by the last row of the loop above.
        For t = 1 To NbHeures2

            HeureDemandée = (LimiteInférieureHT + 1500 * (t - 1)) / 1500 * 15
            T24 = LgCor * JP_RDD

            ' Déterminer la correction du temps
            'Correction du temps vrai suivant longitude sur méridienne
            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                CorTemps = CorValeur + T24
                HeureVraie = HeureDemandée - CorTemps
            End If
            'Autres longitudes trigo
            If Math.Abs(Longitude) > 0.17453292519943278 Then HeureVraie = HeureDemandée - CorValeur

            'En conséquence et pour les équinoxiales
            ' -----------------------------


            CotAnHo = 1 / (Math.Tan(HeureVraie * JP_DDR))

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * JP_RDD


            If HeureVraie < 180 And Atab < 0 Then
                Origine = 180
                FlagRapporteurExtraS = True
            End If

            'Longitude sud à l'ouest du méridien horaire et à l'est
            If HeureVraie > 180 And Atab < 0 Then
                Origine = 360         'Vrai (par exception) (360° 0° Nord et sud)
            End If
            ' variables finales
            If Atab >= 0 Then Origine = 180
            Gisement = Origine + Atab

            If Atab > 0 Then Atab = -(90 + (90 - Atab))
            If HeureVraie <= 180 And Atab < 0 Then
                Atab = Atab + 180
            End If
            If HeureVraie >= 270 And Atab < 0 Then
                Atab = -Atab
            End If

            'Limite extrême des rayons boréaux du planisphère
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

            'Recherche du rayon d'un cercle tangent en Sd à la ligne d'
            'équinoxe. Centre Φ distant de Sd de So= Sst = Sd / Math.Sin(latitude).
            'Φd = Math.Atan(Sd / So) Son rayon=Rayon; sa tangente en d rencontre le RR
            'en c. Cd=Rayon * Math.Tan(Φd). Cs = So + Sd * Math.Tan(Φd)
            'Le point a comme angle au centre Φ=Φd -(At-Atab); comme tangente en a:

            'En conséquence et pour les équinoxiales
            ' -----------------------------
            'angle au centre
            AngleCentre = AtSst - (Atab * JP_DDR)
            'composantes Sa de SΦ= R x ctgφ= So+Sd x ctgΦd et de ΦS= R
            ComposanteSD = (Sst) * (Math.Sin(AngleCentre))
            ComposanteSO = (Sst) * (Math.Cos(AngleCentre))
            'Composante Sd du rayon SΦ
            ComposanteSD = Math.Sqrt((ComposanteSD ^ 2) + (Sd ^ 2))
            ' l'angle de la tangente
            TgTger = Math.Abs(Math.Atan(ComposanteSD / ComposanteSO))
            'Privilégier les valeurs acceptables graphiquement
            'à partir de l'orientation du style
            If HeureVraie < 270 Then
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                    TgTger = JP_Pi - TgTger
                End If
            End If

            'angle au centre du nouveau cercle
            'tangent
            FiHt = TgTger - (DeclinaisonRadian * JP_DDR)
            'rayon de ce nouveau cercle
            'tangent
            RayonHT = ComposanteSD * Math.Tan(FiHt) + ComposanteSO
            Xval = (RayonHT * Math.Sin(Gisement * JP_DDR))
            Yval = (RayonHT * Math.Cos(Gisement * JP_DDR))
            If (Xval <= DD) Or (Xval >= EE) Then
                NHH2(t).x = 0
                NHH2(t).y = 0
            End If

            If Xval > DD And Xval < EE Then
                ' Same numbering as NHH: HeureDemandée / 15 gives the whole hour, such as 7 for
                ' 105 degrees.
                NHH2(t).Heure = HeureDemandée / 15
                NHH2(t).x = Xval
                NHH2(t).y = Yval


                If Yval > ySd Then
                    NHH2(t).Heure = vbNullString
                    NHH2(t).x = 0
                    NHH2(t).y = 0
                End If

                If Yval > GG Then
                    NHH2(t).Heure = vbNullString
                    NHH2(t).x = 0
                    NHH2(t).y = 0
                End If

                If Yval < FF Then
                    NHH2(t).Heure = vbNullString
                    NHH2(t).x = 0
                    NHH2(t).y = 0
                End If

                If Xval > 0 Then
                    NHH2(t).Heure = vbNullString
                    NHH2(t).x = 0
                    NHH2(t).y = 0
                End If

                If Xval < 0 And Yval > ySd Then
                    NHH2(t).Heure = vbNullString
                    NHH2(t).x = 0
                    NHH2(t).y = 0
                End If
            End If

        Next t
        '------------------------------------------------------------------
    End Sub

End Class
