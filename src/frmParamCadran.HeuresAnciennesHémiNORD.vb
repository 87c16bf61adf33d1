' For a northern-hemisphere dial, builds a table of sunrise, sunset and twelve equal divisions of
' the daylight arc (temporary hours) for seven solar declinations, from the December solstice to
' the June solstice. It then computes where the temporary-hour lines fall on the dial.
' HeuresAnciennesHémiNORD fills TBi with display rows and CooTbi with sunrise and sunset angles
' for each date. It then uses the orientation flags to pick which group of three follow-up
' routines to call, one of which is HeuresTemporairesHEMINORD. HeuresTemporairesHEMINORD sweeps
' declination for each of the 13 hour indices and stores clipped dial points in HTempo. All data
' moves through shared form fields rather than parameters, and formatted text is read from HeFo1,
' HeFo2 and HeFoTe straight after each formatting call.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' TBi is filled in seven blocks of 14 rows: a header row at 14k holds the date, the
    ''' declination and the formatted sunrise and sunset, and rows 14k+1 to 14k+13 hold hours 0 to
    ''' 12. CooTbi(k) holds the same date's angles.
    ''' </summary>
    Private Sub HeuresAnciennesHémiNORD()

        ' Each product is passed straight to Math.Tan below, so it must be an angle in radians.
        ' The seven values map, in this order, to CooTbi(0) through CooTbi(6).
        DecliDec = JP_DECE * JP_GR
        DecliJanNov = JP_JAN_NOV * JP_GR
        DecliFevOct = JP_FEV_OCT * JP_GR
        DecliMarSep = JP_MAR_SEP * JP_GR
        DecliAvrAou = JP_AVR_AOU * JP_GR
        DecliMaiJuil = JP_MAI_JUIL * JP_GR
        DecliJuin = JP_JUIN * JP_GR

        Dim Index1, index2 As Integer
        Dim GrLongitude As Double
        ' Math.Acos results below are turned into degrees with JP_RDD, so GrLongitude is on the
        ' same degree scale. It is added only when flagGreenwich is set.
        GrLongitude = Longitude * JP_RDD
        Dim RLatitude As Double : RLatitude = RécupLat
        Dim TanRLat As Double = Math.Tan(RLatitude)

        'Dimensionnement des tableaux
        upCooTbi = 7
        ' ReDim with an upper bound of 7 gives slots 0 to 7; this method fills only 0 to 6, one
        ' per date.
        ReDim CooTbi(upCooTbi)
        'Heures temporaires.
        upTBi = 97
        ' Upper bound 97 gives 98 rows, exactly seven blocks of 14.
        ReDim TBi(upTBi)

        '###################################################################
        '###################################################################
        '###################################################################
        'SOLSTICE HIVER
        TBi(0).TeDate = "21Dec." : TBi(0).TeDeclinaison = "-23°26'03''"
        ' Angles here are measured from midnight in degrees, 15 per hour. At latitude 45°,
        ' tan(lat) is 1, so CosAnho is tan(-23.43°), about -0.433. Acos gives about 115.7°, or 7.7
        ' h, for sunrise and 244.3° for sunset. When tan(lat)·tan(decl) falls outside -1 to 1,
        ' Math.Acos returns NaN, and NaN then flows into every hour of that block.
        CosAnho = (TanRLat * Math.Tan(DecliDec))
        ' Sunset is the mirror of sunrise about 180° (noon), so the day is symmetric. With CosAnho
        ' = 0 this gives 90° and 270°, that is 6 h and 18 h.
        HeureLever = Math.Acos(CosAnho) * JP_RDD : HeureCoucher = 360 - Math.Acos(CosAnho) * JP_RDD
        CooTbi(0).LeverDEG = HeureLever : CooTbi(0).CoucherDEG = HeureCoucher
        ' The radian values are shifted to noon by subtracting π, so the morning is negative: 90°
        ' becomes -π/2 and 270° becomes +π/2. They are computed before the Greenwich shift, so
        ' they never include longitude.
        CooTbi(0).Décli = DecliDec : CooTbi(0).Lever = -(JP_Pi - HeureLever * JP_DDR) : CooTbi(0).Coucher = HeureCoucher * JP_DDR - JP_Pi
        ' In a single-line If, every colon-separated statement after Then is conditional. Only the
        ' degree values and LeverDEG/CoucherDEG receive the longitude offset.
        If flagGreenwich = True Then HeureLever = HeureLever + GrLongitude : HeureCoucher = HeureCoucher + GrLongitude : CooTbi(0).LeverDEG = HeureLever : CooTbi(0).CoucherDEG = HeureCoucher
        ' incHeure is one temporary hour in degrees. For a 180° day it is 15; for the 45° December
        ' example, (244.3 - 115.7) / 12 is about 10.7.
        DeltaCoucherLever = HeureCoucher - HeureLever : incHeure = DeltaCoucherLever / 12.0
        '-----------------------------------------------------------------
        Index1 = 0 : HeureTemporaire = HeureLever
        ' The loop writes 13 rows for hours 0 to 12. After 12 steps of incHeure, hour 12 lands on
        ' sunset.
        For Index2 = 1 To 13
            TBi(Index2).TeDate = "*"
            ' Single-digit hours get two leading spaces so the text lines up with the two-digit
            ' hours 10 to 12.
            TBi(Index2).TeHeure = CStr(Index1) & "  H.t." : If Index1 < 10 Then TBi(Index2).TeHeure = "  " & CStr(Index1) & "  H.t."
            ' The formatted text comes back through the shared field HeFoTe, so it must be read
            ' before the next formatting call overwrites it.
            FormaterTemporaire(HeureTemporaire) : TBi(Index2).TeHTemp = HeFoTe
            Index1 = Index1 + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next
        ' The header row gets sunrise and sunset after the optional Greenwich shift, formatted
        ' into HeFo1 and HeFo2.
        FormaterHeure(HeureLever, HeureCoucher) : TBi(0).TeLever = HeFo1 : TBi(0).TeCoucher = HeFo2

        '###################################################################
        '###################################################################
        '###################################################################
        'Janvier et novembre.
        TBi(14).TeDate = "21Jan./22Nov." : TBi(14).TeDeclinaison = "-20°04'44''"
        ' Same steps as the December block, writing to CooTbi(1) and TBi rows 14 to 27.
        CosAnho = (TanRLat * Math.Tan(DecliJanNov))
        HeureLever = Math.Acos(CosAnho) * JP_RDD : HeureCoucher = 360 - Math.Acos(CosAnho) * JP_RDD
        CooTbi(1).LeverDEG = HeureLever : CooTbi(1).CoucherDEG = HeureCoucher
        CooTbi(1).Décli = DecliJanNov : CooTbi(1).Lever = -(JP_Pi - HeureLever * JP_DDR) : CooTbi(1).Coucher = HeureCoucher * JP_DDR - JP_Pi
        If flagGreenwich = True Then HeureLever = HeureLever + GrLongitude : HeureCoucher = HeureCoucher + GrLongitude : CooTbi(1).LeverDEG = HeureLever : CooTbi(1).CoucherDEG = HeureCoucher
        DeltaCoucherLever = HeureCoucher - HeureLever : incHeure = DeltaCoucherLever / 12.0
        '-----------------------------------------------------------------
        Index1 = 0 : HeureTemporaire = HeureLever
        For Index2 = 15 To 27
            TBi(Index2).TeDate = "*"
            TBi(Index2).TeHeure = CStr(Index1) & "  H.t." : If Index1 < 10 Then TBi(Index2).TeHeure = "  " & CStr(Index1) & "  H.t."
            FormaterTemporaire(HeureTemporaire) : TBi(Index2).TeHTemp = HeFoTe
            Index1 = Index1 + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next
        FormaterHeure(HeureLever, HeureCoucher) : TBi(14).TeLever = HeFo1 : TBi(14).TeCoucher = HeFo2

        '###################################################################
        '###################################################################
        '###################################################################
        'Février et octobre.
        TBi(28).TeDate = "21Fev./21Oct." : TBi(28).TeDeclinaison = "-10°48'16''"
        ' Same steps again, writing to CooTbi(2) and TBi rows 28 to 41.
        CosAnho = (TanRLat * Math.Tan(DecliFevOct))
        HeureLever = Math.Acos(CosAnho) * JP_RDD : HeureCoucher = 360 - Math.Acos(CosAnho) * JP_RDD
        CooTbi(2).LeverDEG = HeureLever : CooTbi(2).CoucherDEG = HeureCoucher
        CooTbi(2).Décli = DecliFevOct : CooTbi(2).Lever = -(JP_Pi - HeureLever * JP_DDR) : CooTbi(2).Coucher = HeureCoucher * JP_DDR - JP_Pi
        If flagGreenwich = True Then HeureLever = HeureLever + GrLongitude : HeureCoucher = HeureCoucher + GrLongitude : CooTbi(2).LeverDEG = HeureLever : CooTbi(2).CoucherDEG = HeureCoucher
        DeltaCoucherLever = HeureCoucher - HeureLever : incHeure = DeltaCoucherLever / 12.0
        '-----------------------------------------------------------------
        Index1 = 0 : HeureTemporaire = HeureLever
        For Index2 = 29 To 41
            TBi(Index2).TeDate = "*"
            TBi(Index2).TeHeure = CStr(Index1) & "  H.t." : If Index1 < 10 Then TBi(Index2).TeHeure = "  " & CStr(Index1) & "  H.t."
            FormaterTemporaire(HeureTemporaire) : TBi(Index2).TeHTemp = HeFoTe
            Index1 = Index1 + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next
        FormaterHeure(HeureLever, HeureCoucher) : TBi(28).TeLever = HeFo1 : TBi(28).TeCoucher = HeFo2

        '###################################################################
        '###################################################################
        '###################################################################
        'Equinoxes mars et septembre.
        TBi(42).TeDate = "20Mars/22Sept." : TBi(42).TeDeclinaison = "0°00'00''"
        ' The row is labelled 0°00'. If DecliMarSep is zero, Math.Tan gives 0 at any latitude, so
        ' sunrise is 90° and sunset 270° everywhere.
        CosAnho = (TanRLat * Math.Tan(DecliMarSep))
        HeureLever = Math.Acos(CosAnho) * JP_RDD : HeureCoucher = 360 - Math.Acos(CosAnho) * JP_RDD
        CooTbi(3).LeverDEG = HeureLever : CooTbi(3).CoucherDEG = HeureCoucher
        CooTbi(3).Décli = DecliMarSep : CooTbi(3).Lever = -(JP_Pi - HeureLever * JP_DDR) : CooTbi(3).Coucher = HeureCoucher * JP_DDR - JP_Pi
        If flagGreenwich = True Then HeureLever = HeureLever + GrLongitude : HeureCoucher = HeureCoucher + GrLongitude : CooTbi(3).LeverDEG = HeureLever : CooTbi(3).CoucherDEG = HeureCoucher
        DeltaCoucherLever = HeureCoucher - HeureLever : incHeure = DeltaCoucherLever / 12.0
        '-----------------------------------------------------------------
        Index1 = 0 : HeureTemporaire = HeureLever
        For Index2 = 43 To 55
            TBi(Index2).TeDate = "*"
            TBi(Index2).TeHeure = CStr(Index1) & "  H.t." : If Index1 < 10 Then TBi(Index2).TeHeure = "  " & CStr(Index1) & "  H.t."
            FormaterTemporaire(HeureTemporaire) : TBi(Index2).TeHTemp = HeFoTe
            Index1 = Index1 + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next
        FormaterHeure(HeureLever, HeureCoucher) : TBi(42).TeLever = HeFo1 : TBi(42).TeCoucher = HeFo2

        '###################################################################
        '###################################################################
        '###################################################################
        'Avril et août.
        TBi(56).TeDate = "21Avr./22Août" : TBi(56).TeDeclinaison = "+11°59'04''"
        ' Positive declinations start here, so CosAnho becomes negative for northern latitudes and
        ' sunrise moves before 90°.
        CosAnho = (TanRLat * Math.Tan(DecliAvrAou))
        HeureLever = Math.Acos(CosAnho) * JP_RDD : HeureCoucher = 360 - Math.Acos(CosAnho) * JP_RDD
        CooTbi(4).LeverDEG = HeureLever : CooTbi(4).CoucherDEG = HeureCoucher
        CooTbi(4).Décli = DecliAvrAou : CooTbi(4).Lever = -(JP_Pi - HeureLever * JP_DDR) : CooTbi(4).Coucher = HeureCoucher * JP_DDR - JP_Pi
        If flagGreenwich = True Then HeureLever = HeureLever + GrLongitude : HeureCoucher = HeureCoucher + GrLongitude : CooTbi(4).LeverDEG = HeureLever : CooTbi(4).CoucherDEG = HeureCoucher
        DeltaCoucherLever = HeureCoucher - HeureLever : incHeure = DeltaCoucherLever / 12.0
        '-----------------------------------------------------------------
        Index1 = 0 : HeureTemporaire = HeureLever
        For Index2 = 57 To 69
            TBi(Index2).TeDate = "*"
            TBi(Index2).TeHeure = CStr(Index1) & "  H.t." : If Index1 < 10 Then TBi(Index2).TeHeure = "  " & CStr(Index1) & "  H.t."
            FormaterTemporaire(HeureTemporaire) : TBi(Index2).TeHTemp = HeFoTe
            Index1 = Index1 + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next
        FormaterHeure(HeureLever, HeureCoucher) : TBi(56).TeLever = HeFo1 : TBi(56).TeCoucher = HeFo2

        '###################################################################
        '###################################################################
        '###################################################################
        'Mai et juillet.
        TBi(70).TeDate = "22Mai/22Juil." : TBi(70).TeDeclinaison = "+20°19'29''"
        CosAnho = (TanRLat * Math.Tan(DecliMaiJuil))
        HeureLever = Math.Acos(CosAnho) * JP_RDD : HeureCoucher = 360 - Math.Acos(CosAnho) * JP_RDD
        CooTbi(5).LeverDEG = HeureLever : CooTbi(5).CoucherDEG = HeureCoucher
        CooTbi(5).Décli = DecliMaiJuil : CooTbi(5).Lever = -(JP_Pi - HeureLever * JP_DDR) : CooTbi(5).Coucher = HeureCoucher * JP_DDR - JP_Pi
        If flagGreenwich = True Then HeureLever = HeureLever + GrLongitude : HeureCoucher = HeureCoucher + GrLongitude : CooTbi(5).LeverDEG = HeureLever : CooTbi(5).CoucherDEG = HeureCoucher
        DeltaCoucherLever = HeureCoucher - HeureLever : incHeure = DeltaCoucherLever / 12.0
        '-----------------------------------------------------------------
        Index1 = 0 : HeureTemporaire = HeureLever
        For Index2 = 71 To 83
            TBi(Index2).TeDate = "*"
            TBi(Index2).TeHeure = CStr(Index1) & "  H.t." : If Index1 < 10 Then TBi(Index2).TeHeure = "  " & CStr(Index1) & "  H.t."
            FormaterTemporaire(HeureTemporaire) : TBi(Index2).TeHTemp = HeFoTe
            Index1 = Index1 + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next
        FormaterHeure(HeureLever, HeureCoucher) : TBi(70).TeLever = HeFo1 : TBi(70).TeCoucher = HeFo2

        '###################################################################
        '###################################################################
        '###################################################################
        'Solstices JUIN
        TBi(84).TeDate = "21Juin" : TBi(84).TeDeclinaison = "+23°26'03''"
        ' The last block uses CooTbi(6) and TBi rows 84 to 97, the last slots of both arrays.
        CosAnho = (TanRLat * Math.Tan(DecliJuin))
        HeureLever = Math.Acos(CosAnho) * JP_RDD : HeureCoucher = 360 - Math.Acos(CosAnho) * JP_RDD
        CooTbi(6).LeverDEG = HeureLever : CooTbi(6).CoucherDEG = HeureCoucher
        CooTbi(6).Décli = DecliJuin : CooTbi(6).Lever = -(JP_Pi - HeureLever * JP_DDR) : CooTbi(6).Coucher = HeureCoucher * JP_DDR - JP_Pi
        If flagGreenwich = True Then HeureLever = HeureLever + GrLongitude : HeureCoucher = HeureCoucher + GrLongitude : CooTbi(6).LeverDEG = HeureLever : CooTbi(6).CoucherDEG = HeureCoucher
        DeltaCoucherLever = HeureCoucher - HeureLever : incHeure = DeltaCoucherLever / 12.0
        '-----------------------------------------------------------------
        Index1 = 0 : HeureTemporaire = HeureLever
        For Index2 = 85 To 97
            TBi(Index2).TeDate = "*"
            TBi(Index2).TeHeure = CStr(Index1) & "  H.t." : If Index1 < 10 Then TBi(Index2).TeHeure = "  " & CStr(Index1) & "  H.t."
            FormaterTemporaire(HeureTemporaire) : TBi(Index2).TeHTemp = HeFoTe
            Index1 = Index1 + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next
        FormaterHeure(HeureLever, HeureCoucher) : TBi(84).TeLever = HeFo1 : TBi(84).TeCoucher = HeFo2

        ' flagSud and flagMéridional run the same three routines, so if both are set the routines
        ' run twice and the second pass overwrites the first.
        If flagSud = True Then HeuresTemporairesHEMINORD() : HeuresBabyloniquesHEMINORD() : HeuresItaliquesHEMINORD()
        If flagMéridional = True Then HeuresTemporairesHEMINORD() : HeuresBabyloniquesHEMINORD() : HeuresItaliquesHEMINORD()
        If flagSeptentrional = True Then HeuresTemporairesSEPTENTRIONAL() : HeuresBabyloniquesSEPTENTRIONAL() : HeuresItaliquesSEPTENTRIONAL()
        ' The morning and evening sets run only when flagTBI2plages is off. Both sets run when
        ' flagMatin and flagSoir are both set.
        If flagTBI2plages = False And flagMatinSoir = True Then
            If flagMatin = True Then HeuresTemporairesHEMINORDEST() : HeuresBabyloniquesHEMINORDEST() : HeuresItaliquesHEMINORDEST()
            If flagSoir = True Then HeuresTemporairesHEMINORDOUEST() : HeuresbabyloniquesHEMINORDOUEST() : HeuresItaliquesHEMINORDOUEST()
        End If
        ' This is the variant of the morning and evening routines chosen when flagTBI2plages is
        ' set.
        If flagTBI2plages = True Then
            If flagMatin = True Then HeuresTemporairesHEMINORDEST2plages() : HeuresBabyloniquesHEMINORDEST2plages() : HeuresItaliquesHEMINORDEST2plages()
            If flagSoir = True Then HeuresTemporairesHEMINORDOUEST2plages() : HeuresBabyloniquesHEMINORDOUEST2plages() : HeuresItaliquesHEMINORDOUEST2plages()
        End If
        ' The flag is set only after every dispatched routine has returned.
        flagHeuresDiversesFait = True
    End Sub

    ''' <summary>
    ''' For each temporary hour 0 to 12, steps the solar declination from -Epsilon·JP_GR to
    ''' +Epsilon·JP_GR and converts each sample into a dial point. The points are stored in HTempo
    ''' as a straight segment at latitudes of 58° or less, and as one point per sample above that.
    ''' </summary>
    Private Sub HeuresTemporairesHEMINORD()
        Dim AlpiSup, AlpiInf As Double
        Dim RLatitude As Double : RLatitude = RécupLat
        Dim TanRLat As Double = Math.Tan(RLatitude)
        ' Alpi1 is the starting declination of the sweep in radians, the negative of the bound
        ' forced at the last step.
        Dim Alpi1 As Double = -Epsilon * JP_GR
        Dim DeuxTe, Te, Oblique, SousStylaire As Double
        Dim IndexY, IndexX As Integer

        Dim Pasdeg, Pasrad, Alpt As Double
        Dim alp2, Cos1hX, Distance As Double
        Dim flagok As Boolean

        ' The latitude is compared in degrees. Exactly 58° takes this segment branch.
        If RLatitude * JP_RDD <= 58 Then
            ' Column 0 holds the first accepted point of an hour line (x1, y1) and column 1 holds
            ' the last (x2, y2).
            ReDim HTempo(13, 2)
            For IndexY = 0 To 12 Step 1
                ' flagok tracks whether a start point has been found for the current hour, so it
                ' is reset for each hour.
                flagok = False

                For IndexX = 0 To 188

                    ' The sweep uses a fixed radian step. Index 188 is forced exactly onto
                    ' +Epsilon·JP_GR so the sweep ends on that bound whatever the accumulated step
                    ' gives.
                    Alpt = Alpi1 + IndexX * 0.0043633231299858195
                    If IndexX = 188 Then Alpt = Epsilon * JP_GR
                    CosAnho = TanRLat * Math.Tan(Alpt)
                    AlpiSup = Math.Acos(CosAnho) * JP_RDD
                    AlpiInf = 360 - Math.Acos(CosAnho) * JP_RDD
                    ' Pasdeg is one temporary hour, in degrees, on the day with declination Alpt.
                    Pasdeg = Math.Abs(AlpiInf - AlpiSup) / 12.0
                    ' Pasrad is the time of hour IndexY, measured from midnight, in radians. At
                    ' Alpt = 0 the day runs from 90° to 270°, Pasdeg is 15, and IndexY = 3 gives
                    ' 135°.
                    Pasrad = AlpiSup * JP_DDR + Pasdeg * IndexY * JP_DDR

                    ' The cut-off depends on the sign of Déclinaison. When it is negative, the
                    ' sweep stops past LGmaxRad; when positive, it stops below LGminRad; at zero
                    ' neither test applies.
                    If Déclinaison < 0 Then If Pasrad > LGmaxRad Then Exit For
                    If Déclinaison > 0 Then If Pasrad < LGminRad Then Exit For

                    ' The cotangent of the hour angle feeds the usual hour-line formula, so Atab
                    ' is the angle of the hour line in the range -π/2 to π/2.
                    CotAnHo = 1.0 / Math.Tan(Pasrad)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)
                    ' Gisement is the direction of the point, found by taking Atab in degrees from
                    ' Origine and converting back to radians.
                    Gisement = (Origine - Atab * JP_RDD) * JP_DDR
                    ' The horizon limit grows with 1/cos(Atab) along slanted lines, and this
                    ' branch loosens it by 0.01.
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab)) - 0.01

                    'Calcul de la distance entre le gnomon et le cadran.
                    'Calcul de l'oblique.
                    SousStylaire = AtSst - Atab
                    ' Te and DeuxTe split Sst into components across and along the direction set
                    ' by AtSst - Atab.
                    Te = Sst * Math.Sin(SousStylaire)
                    DeuxTe = Sst * Math.Cos(SousStylaire)
                    Oblique = Math.Sqrt((Math.Abs(Te) ^ 2) + (Sd ^ 2))
                    ' Cos1hX is folded into 0 to π/2. When the style position and Gisement differ
                    ' by at least JP_90, it is mirrored to π - Cos1hX.
                    Cos1hX = Math.Abs(Math.Atan(Oblique / DeuxTe))
                    If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= JP_90 Then Cos1hX = JP_Pi - Cos1hX

                    alp2 = Cos1hX + Alpt
                    ' Distance is measured along Gisement. It comes from the tangent of the angle,
                    ' adjusted by declination, through the oblique length.
                    Distance = Oblique * Math.Tan(alp2) + DeuxTe

                    'Méthode altérée avec comme ajout :
                    '1°/ une vérification de l'élévation du soleil au cours de la journée.
                    '2°/ razzie des heures temporaires hors cadran.
                    If flagok = False Then
                        ' Until a start point exists, samples that fall below the horizon limit,
                        ' beyond LimRDec, or behind with Distance + DeuxTe < 0 are skipped. GoTo
                        ' jumps past the end-point block.
                        If Distance < LimiteHorizon Then
                            HTempo(IndexY, 0).NH = Nothing : HTempo(IndexY, 0).x1 = 0 : HTempo(IndexY, 0).y1 = 0
                            GoTo continuer
                        End If
                        If Distance > LimRDec Then
                            HTempo(IndexY, 0).NH = Nothing : HTempo(IndexY, 0).x1 = 0 : HTempo(IndexY, 0).y1 = 0
                            GoTo continuer
                        End If
                        If Distance + DeuxTe < 0 Then
                            HTempo(IndexY, 0).NH = Nothing : HTempo(IndexY, 0).x1 = 0 : HTempo(IndexY, 0).y1 = 0
                            GoTo continuer
                        End If

                        ' The first accepted sample becomes the start point. Control then falls
                        ' into the end-point block in the same pass, so the end point first equals
                        ' the start point.
                        HTempo(IndexY, 0).NH = IndexY
                        HTempo(IndexY, 0).x1 = (Distance * Math.Sin(Gisement))
                        HTempo(IndexY, 0).y1 = (Distance * Math.Cos(Gisement))
                        If flagok = False Then flagok = True
                    End If

                    If flagok = True Then

                        ' Each later valid sample overwrites the end point. The first failing test
                        ' ends the hour, so the segment runs from the first to the last
                        ' consecutive valid sample.
                        If Pasrad > LGmaxRad Then Exit For
                        If Distance < LimiteHorizon And Distance > LimRDec Then Exit For
                        If Distance > LimRDec Then Exit For
                        If Distance < 0 Then Exit For
                        If Distance < LimiteHorizon Then Exit For
                        HTempo(IndexY, 1).NH = IndexY
                        HTempo(IndexY, 1).x2 = (Distance * Math.Sin(Gisement))
                        HTempo(IndexY, 1).y2 = (Distance * Math.Cos(Gisement))
                        HTempo(IndexY, 1).Nx = HTempo(IndexY, 1).x2 : HTempo(IndexY, 1).Ny = HTempo(IndexY, 1).y2
                    End If
continuer:
                Next
            Next
            For IndexY = 0 To 12 Step 1
                ' Any hour whose start point lies above ySd, plus a small tolerance, is cleared
                ' entirely.
                If HTempo(IndexY, 0).y1 > ySd + 0.000001 Then
                    HTempo(IndexY, 0).NH = Nothing : HTempo(IndexY, 0).x1 = 0 : HTempo(IndexY, 0).y1 = 0
                    HTempo(IndexY, 1).NH = Nothing : HTempo(IndexY, 1).x2 = 0 : HTempo(IndexY, 1).y2 = 0
                End If
                ' When start and end coincide, only one sample was accepted, or none, in which
                ' case both stay at the zeros left by ReDim. Such a line is dropped.
                If HTempo(IndexY, 0).x1 = HTempo(IndexY, 1).x2 And HTempo(IndexY, 0).y1 = HTempo(IndexY, 1).y2 Then
                    HTempo(IndexY, 0).NH = Nothing : HTempo(IndexY, 0).x1 = 0 : HTempo(IndexY, 0).y1 = 0
                    HTempo(IndexY, 1).NH = Nothing : HTempo(IndexY, 1).x2 = 0 : HTempo(IndexY, 1).y2 = 0
                End If
            Next
        End If
        '******************************************************************************************************
        If RLatitude * JP_RDD > 58 Then
            ' Above 58° every sample gets its own column 0 to 188, so each hour line becomes a
            ' polyline rather than a straight segment.
            ReDim HTempo(13, 189)
            For IndexY = 0 To 12 Step 1
                flagok = False
                For IndexX = 0 To 188

                    Alpt = Alpi1 + IndexX * 0.0043633231299858195
                    If IndexX = 188 Then Alpt = Epsilon * JP_GR
                    CosAnho = TanRLat * Math.Tan(Alpt)
                    AlpiSup = Math.Acos(CosAnho) * JP_RDD
                    AlpiInf = 360 - Math.Acos(CosAnho) * JP_RDD
                    Pasdeg = Math.Abs(AlpiInf - AlpiSup) / 12.0
                    Pasrad = AlpiSup * JP_DDR + Pasdeg * IndexY * JP_DDR

                    If Déclinaison < 0 Then If Pasrad > LGmaxRad Then Exit For
                    If Déclinaison > 0 Then If Pasrad < LGminRad Then Exit For

                    CotAnHo = 1.0 / Math.Tan(Pasrad)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)
                    Gisement = (Origine - Atab * JP_RDD) * JP_DDR
                    ' Unlike the segment branch, this horizon limit has no 0.01 slack.
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))

                    'Calcul de la distance entre le gnomon et le cadran.
                    'Calcul de l'oblique.
                    SousStylaire = AtSst - Atab
                    Te = Sst * Math.Sin(SousStylaire)
                    DeuxTe = Sst * Math.Cos(SousStylaire)
                    Oblique = Math.Sqrt((Math.Abs(Te) ^ 2) + (Sd ^ 2))
                    Cos1hX = Math.Abs(Math.Atan(Oblique / DeuxTe))
                    If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= JP_90 Then Cos1hX = JP_Pi - Cos1hX

                    alp2 = Cos1hX + Alpt
                    Distance = Oblique * Math.Tan(alp2) + DeuxTe
                    If flagok = False Then
                        If Distance < LimiteHorizon Then
                            HTempo(IndexY, IndexX).NH = Nothing : HTempo(IndexY, IndexX).x1 = 0 : HTempo(IndexY, IndexX).y1 = 0
                            GoTo continuer2
                        End If
                        If Distance > LimRDec Then
                            HTempo(IndexY, IndexX).NH = Nothing : HTempo(IndexY, IndexX).x1 = 0 : HTempo(IndexY, IndexX).y1 = 0
                            GoTo continuer2
                        End If
                        If Distance + DeuxTe < 0 Then
                            HTempo(IndexY, IndexX).NH = Nothing : HTempo(IndexY, IndexX).x1 = 0 : HTempo(IndexY, IndexX).y1 = 0
                            GoTo continuer2
                        End If

                        ' The first valid sample is written here and again in the block below,
                        ' into the same column, with identical values.
                        HTempo(IndexY, IndexX).NH = IndexY
                        HTempo(IndexY, IndexX).x1 = (Distance * Math.Sin(Gisement))
                        HTempo(IndexY, IndexX).y1 = (Distance * Math.Cos(Gisement))
                        If flagok = False Then flagok = True
                    End If
                    If flagok = True Then

                        If Pasrad > LGmaxRad Then Exit For
                        If Distance < LimiteHorizon And Distance > LimRDec Then Exit For
                        If Distance > LimRDec Then Exit For
                        If Distance < 0 Then Exit For
                        If Distance < LimiteHorizon Then Exit For
                        ' Columns after the sweep exits, and rejected columns before the start,
                        ' keep zero coordinates.
                        HTempo(IndexY, IndexX).NH = IndexY
                        HTempo(IndexY, IndexX).x1 = (Distance * Math.Sin(Gisement))
                        HTempo(IndexY, IndexX).y1 = (Distance * Math.Cos(Gisement))
                        HTempo(IndexY, IndexX).Nx = HTempo(IndexY, IndexX).x1 : HTempo(IndexY, IndexX).Ny = HTempo(IndexY, IndexX).y1
                    End If

continuer2:
                Next
            Next

            For IndexY = 0 To 12 Step 1
                For IndexX = 0 To 188
                    ' Each point above ySd is cleared on its own. Only NH, x1 and y1 are reset; Nx
                    ' and Ny are left as they were.
                    If HTempo(IndexY, IndexX).y1 > ySd + 0.000001 Then
                        HTempo(IndexY, IndexX).NH = Nothing : HTempo(IndexY, IndexX).x1 = 0 : HTempo(IndexY, IndexX).y1 = 0
                    End If
                Next
            Next
        End If
        ' Trimming runs only when FlagCalculTableOk is set, after both branches have filled
        ' HTempo.
        If FlagCalculTableOk = True Then TrimTEMPORAIRES()
    End Sub

End Class
