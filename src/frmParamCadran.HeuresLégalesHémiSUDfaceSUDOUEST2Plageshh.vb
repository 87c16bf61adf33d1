' Computes, for two separate hour ranges, dial points by turning each hour and each row of the
' table EqTpHL into an angle Gisement and a distance Z1, then into X and Y. For each range it
' fills two pairs of 2-D point arrays (LgHPbr/LgHPhh for rows 1 to 48, lgEAbr/lgEAhh for rows 48
' to 96, or their 2 variants) and a one-dimensional label array, NHH or NHH2. The br arrays keep
' only points that pass the distance limits LimRDec and LimiteHorizon. The hh arrays and the
' labels keep only points inside a rectangle taken from DssTabH. Apart from the table, every input
' is a form member such as Latitude, Longitude, CosLat, SinDec, Sst, Sd or RécupPosStyle, read
' here but never set, and every result is written to form members with rejected points stored as
' (0,0).
Partial Public Class frmParamCadran
    Inherits Form

    ''' <summary>
    ''' Runs six passes in order: rows 1-48, rows 48-96, then labels for the first range, and the
    ''' same three for the second range. Each ReDim drops earlier contents, and every loop starts at
    ''' 1, so index 0 of each array stays at its default value.
    ''' </summary>
    Private Sub HeuresLégalesHémiSUDfaceSUDOUEST2Plageshh()

        Dim SOM As Double
        Dim Pcos As Double
        Dim Psin As Double
        Dim Sp As Double
        Dim Tetaél As Double
        Dim Z1 As Double
        Dim h As Double
        Dim HeureTu As Double
        Dim Declinaison As Double
        Dim Deg As String = ""
        Dim Min As String = ""
        Dim Min1 As String = ""

        Dim j As Integer
        Dim i As Integer
        Dim HC As Long
        Dim HF As Long
        Dim rap As Double

        Dim temps As Double

        ' Both table routines run before any EqTpHL row is read; the loops below read rows 1
        ' through 96 and the fields EqCorrection, EqDeclinaison, R, V and B.
        TableauHeuresLégales()
        MiseAJourTableauHeuresLégales()

        Dim LgTemp As Double
        Dim signeLgSup As Boolean
        Dim DCois As Double
        Dim DssX1 As Single
        Dim DssX2 As Single
        Dim DssY1 As Single
        Dim DssY2 As Single
        Dim Xpt As Double
        Dim Ypt As Double

        ' The clipping window used by the hh arrays and the labels comes from three DssTabH
        ' entries: X between DssTabH(1).x1 and DssTabH(4).x1, Y between DssTabH(1).y1 and
        ' DssTabH(2).y2. The bounds are read once and serve all six passes.
        DssX1 = DssTabH(1).x1
        DssX2 = DssTabH(4).x1
        DssY1 = DssTabH(1).y1
        DssY2 = DssTabH(2).y2

        ' Hour values advance in steps of 1500 per hour; CLng rounds the range ends to whole
        ' numbers before they are aligned to that grid.
        HC = CLng(LgMinTrans1)
        HF = CLng(LgMaxTrans1)
        ' HC rises to the next multiple of 1500 unless it already is one: 4000 becomes 4500 and
        ' 4500 stays 4500.
        rap = Math.Truncate(HC / 1500) * 1500
        If rap < HC Then
            HC = CLng(Math.Truncate(HC / 1500) * 1500) + 1500
            NbHeures = CInt(((HF - HC) / 1500) + 1)
        End If

        ' Once the first block has raised HC above rap, this test fails, so only one of the two
        ' blocks runs. NbHeures counts grid hours from HC to HF inclusive: HC 4500 and HF 15000
        ' give (15000-4500)/1500+1 = 8.
        If rap >= HC Then
            HC = CLng(Math.Truncate(HC / 1500) * 1500)
            NbHeures = CInt(((HF - HC) / 1500) + 1)
        End If
        rap = Math.Truncate(HF / 1500) * 1500

        ' HF drops to the previous multiple of 1500 and NbHeures is recomputed: with LgMinTrans1
        ' 4000 and LgMaxTrans1 16000, HC is 4500 and NbHeures goes from CInt(8.67) = 9 to 8. When
        ' HF already is a multiple, the next block adds 1500 but NbHeures keeps its earlier value,
        ' and HF is not read again in this range.
        If rap < HF Then
            HF = CLng(Math.Truncate(HF / 1500) * 1500)
            NbHeures = CInt(((HF - HC) / 1500) + 1)
        End If
        If rap >= HF Then
            HF = (CLng(Math.Truncate(HF / 1500) * 1500)) + 1500
        End If
        ' Rebuilt empty, with the hour 1..NbHeures as first index and the table row 1..48 as
        ' second. When NbHeures is below 1 the loop does nothing.
        ReDim LgHPbr(0 To NbHeures, 0 To 48)
        ReDim LgHPhh(0 To NbHeures, 0 To 48)
        For i = 1 To NbHeures
            ' HeureDemandée counts 15 per hour: HC 4500 and i = 2 give (4500+1500)/1500*15 = 60.
            HeureDemandée = ((((HC + (1500 * (i - 1))) / 1500) * 15))

            ' temps depends only on LgCor, so it is the same for every hour and every row.
            temps = LgCor * JP_RDD
            For j = 1 To 48
                'CODE H.L.
                If Len(EqTpHL(j).EqCorrection) = 6 Then
                    Min = Mid(EqTpHL(j).EqCorrection, 1, 2)
                    Min1 = Mid(EqTpHL(j).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(j).EqCorrection) = 7 Then
                    Min = Mid(EqTpHL(j).EqCorrection, 1, 3)
                    Min1 = Mid(EqTpHL(j).EqCorrection, 5, 2)
                End If

                Tx2 = Min
                Tx3 = Min1
                If Val(Tx2) >= 0 Then SigneLgSup = False
                If Val(Tx2) < 0 Then SigneLgSup = True
                ' Val("-0") is not below 0, so without this test a negative correction whose first
                ' part is zero would lose its sign.
                If Tx2 = "-0" Then SigneLgSup = True


                ' Both parts are scaled to 15 per hour and added as magnitudes before the sign is
                ' applied: Tx2 "-3" and Tx3 "30" give 3/60*15 + 30/60*15/60 = 0.875, negated to
                ' -0.875. Resetting SigneLgSup lets the next row start clear.
                LgTemp = (Math.Abs((Val(Tx2) / 60) * 15)) + (Math.Abs((Val(Tx3) / 60) * 15 / 60))
                If SigneLgSup = True Then
                    LgTemp = -LgTemp
                    SigneLgSup = False
                End If

                ' temps enters the correction only when |Longitude| is at most
                ' 0.17453292519943278; above that threshold HeureTu uses the table correction
                ' alone.
                If Math.Abs(Longitude) <= 0.17453292519943278 Then
                    DCois = LgTemp + temps
                    HeureTu = HeureDemandée - DCois
                End If

                If Math.Abs(Longitude) > 0.17453292519943278 Then HeureTu = HeureDemandée - LgTemp

                'CODE DEC
                If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                    Deg = Mid(EqTpHL(j).EqDeclinaison, 1, 2)
                    Min = Mid(EqTpHL(j).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                    Deg = Mid(EqTpHL(j).EqDeclinaison, 1, 3)
                    Min = Mid(EqTpHL(j).EqDeclinaison, 5, 2)
                End If

                Tx1 = Deg
                Tx2 = Min

                ' Degrees and minutes take the sign of the degree part: "-12" and "30" give -12.5.
                ' For "-0" and "30" the second line yields 0.5 and the third turns it into -0.5. A
                ' declination text of another length keeps the previous row's Deg and Min.
                If Val(Tx1) < 0 Then Declinaison = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then Declinaison = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then Declinaison = -(Val(Tx1) + (Val(Tx2) / 60))

                ' Declinaison acts only through h further down; CosDec and SinDec, used in
                ' TanAtab, are not recomputed from it in this method.
                Declinaison = Declinaison * cMaE


                'BOUCLE DU CADRAN DES POSITIONS DU SOLEIL LIES AUX HEURES

                CotAnHo = 1 / (Math.Tan(HeureTu * JP_DDR))

                ' With flagGreenwich set, EpsiGrw shifts the angle before the cotangent. Double
                ' division does not throw: an angle whose tangent is 0 makes CotAnHo infinite and,
                ' with positive CosDec, TanAtab 0.
                If flagGreenwich Then
                    CotAnHo = 1 / (Math.Tan(HeureTu * JP_DDR + EpsiGrw))
                End If

                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))

                ' Math.Atan keeps the value between -π/2 and π/2 before the minus sign and JP_RDD
                ' are applied; the Origine tests below use only its sign and which side of 180
                ' HeureTu is on.
                Atab = (-Math.Atan(TanAtab)) * JP_RDD

                ' Origine picks the base angle from the four sign cases: HeureTu 45 with Atab -30
                ' gives Origine 360 and Gisement 330; HeureTu 200 with Atab 20 gives Origine 0 and
                ' Gisement 20.
                If HeureTu <= 180 And Atab > 0 Then Origine = 180
                If HeureTu <= 180 And Atab <= 0 Then Origine = 360
                If HeureTu > 180 And Atab < 0 Then Origine = 180
                If HeureTu > 180 And Atab >= 0 Then Origine = 0

                Gisement = Origine + Atab

                ' Tx1 keeps the whole part of |Atab| taken before the sign flip; it feeds the
                ' CInt(Tx1) >= 270 test below.
                Tx1 = Int(Math.Abs(Atab))
                Atab = -Atab

                ' AtSst reads Déclinaison, a member separate from the local Declinaison parsed
                ' above, so it has the same value for every hour and row here.
                AtSst = Math.Atan((Math.Sin(Déclinaison)) / (Math.Tan(Latitude)))


                ' The negated Atab is folded by 180 on the side matching HeureTu: HeureTu 45 with
                ' negated Atab -30 gives 90-30+90 = 150; HeureTu 200 with negated Atab 20 gives
                ' -(90+70) = -160.
                If HeureTu > 180 And Atab > 0 Then Atab = -(90 + (90 - Atab))
                If HeureTu <= 180 And Atab < 0 Then Atab = 90 + Atab + 90

                ' LimiteHorizon grows as the cosine of the folded Atab nears zero; it is the
                ' distance beyond which the br tests can reject a point.
                LimiteHorizon = Math.Abs((DeltaHorizon) / (Math.Cos(Atab * JP_DDR)))

                'NOUVEAU CALCUL

                SOM = AtSst - (Atab * JP_DDR)

                ' SOM rotates AtSst by the folded Atab; Pcos and Psin split Sst along that angle,
                ' and Sp joins Pcos and Sd as the hypotenuse of a right triangle.
                Pcos = Sst * (Math.Sin(SOM))
                Psin = Sst * (Math.Cos(SOM))

                Sp = Math.Sqrt((Pcos ^ 2) + (Sd ^ 2))

                ' Math.Abs keeps Tetaél between 0 and π/2; a Psin of 0 gives Sp/0 = infinity and
                ' so π/2.
                Tetaél = Math.Abs(Math.Atan(Sp / Psin))

                ' Tetaél becomes its supplement when Gisement lies 90 to 270 from RécupPosStyle:
                ' Gisement 330 and RécupPosStyle 200 differ by 130, so Tetaél becomes JP_Pi -
                ' Tetaél.
                If Math.Abs(Gisement - RécupPosStyle) <= 270 Then
                    If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Tetaél = JP_Pi - Tetaél
                End If

                ' Only h depends on the row's declination, so for one hour the rows differ only
                ' through Z1 = Sp*tan(h)+Psin.
                h = Tetaél + (((Declinaison)) * JP_DDR)

                'FIN NOUVEAU CALCUL

                Z1 = (Sp * Math.Tan(h)) + Psin

                ' Gisement is measured from the +Y axis: at Gisement*JP_DDR = 0 the point is (0,
                ' Z1).
                Xpt = Z1 * (Math.Sin(Gisement * JP_DDR))
                Ypt = Z1 * (Math.Cos(Gisement * JP_DDR))
                ' The first matching test wins. A point beyond LimRDec, with negative Z1, or
                ' beyond LimiteHorizon on the tested side is stored as (0,0) with no colour; only
                ' a point passing every test gets X, Y and the row's R, V, B.
                If Z1 > LimRDec Then
                    LgHPbr(i, j).X = 0
                    LgHPbr(i, j).Y = 0

                ElseIf Z1 < 0 Then
                    LgHPbr(i, j).X = 0
                    LgHPbr(i, j).Y = 0

                ElseIf Z1 > LimiteHorizon And CInt(Tx1) >= 270 Then
                    LgHPbr(i, j).X = 0
                    LgHPbr(i, j).Y = 0

                ElseIf Z1 > LimiteHorizon And CSng(Gisement * JP_DDR) > jp_270 Then
                    LgHPbr(i, j).X = 0
                    LgHPbr(i, j).Y = 0

                Else
                    LgHPbr(i, j).X = Xpt
                    LgHPbr(i, j).Y = Ypt
                    LgHPbr(i, j).R = EqTpHL(j).R
                    LgHPbr(i, j).V = EqTpHL(j).V
                    LgHPbr(i, j).B = EqTpHL(j).B
                End If

                '---------------------------------------

                If Xpt <= DssX1 Or Xpt >= DssX2 Then
                    LgHPhh(i, j).X = 0
                    LgHPhh(i, j).Y = 0
                End If
                ' The hh arrays use the DssTabH window instead of the distance limits. Inside the
                ' X bounds the point and colour are stored first, then each later test may zero X
                ' and Y: Y above ySd or DssY2, Y below DssY1, or X above 0. A zeroed point keeps
                ' its colour.
                If Xpt > DssX1 And Xpt < DssX2 Then

                    LgHPhh(i, j).X = Xpt
                    LgHPhh(i, j).Y = Ypt
                    LgHPhh(i, j).R = EqTpHL(j).R
                    LgHPhh(i, j).V = EqTpHL(j).V
                    LgHPhh(i, j).B = EqTpHL(j).B

                    If Ypt > ySd Then
                        LgHPhh(i, j).X = 0
                        LgHPhh(i, j).Y = 0
                    End If
                    If Ypt > DssY2 Then
                        LgHPhh(i, j).X = 0
                        LgHPhh(i, j).Y = 0
                    End If
                    If Ypt < DssY1 Then
                        LgHPhh(i, j).X = 0
                        LgHPhh(i, j).Y = 0
                    End If
                    If Xpt > 0 Then
                        LgHPhh(i, j).X = 0
                        LgHPhh(i, j).Y = 0
                    End If
                End If

            Next j

        Next i
        Dim ki As Integer = 1
        ' Fifty columns because rows 48 to 96 are 49 rows, written through ki into columns 1 to
        ' 49; row 48 therefore appears in both array pairs.
        ReDim lgEAbr(0 To NbHeures, 0 To 49)
        ReDim lgEAhh(0 To NbHeures, 0 To 49)
        For i = 1 To NbHeures
            HeureDemandée = ((((HC + (1500 * (i - 1))) / 1500) * 15))

            temps = LgCor * JP_RDD
            ' Apart from the row range and the ki column, each step repeats the row computation
            ' above, including the RécupPosStyle test with both the 90 and 270 bounds.
            For j = 48 To 96

                If Len(EqTpHL(j).EqCorrection) = 6 Then
                    Min = Mid(EqTpHL(j).EqCorrection, 1, 2)

                    Min1 = Mid(EqTpHL(j).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(j).EqCorrection) = 7 Then
                    Min = Mid(EqTpHL(j).EqCorrection, 1, 3)
                    Min1 = Mid(EqTpHL(j).EqCorrection, 5, 2)
                End If

                Tx2 = Min
                Tx3 = Min1

                If Val(Tx2) >= 0 Then SigneLgSup = False
                If Val(Tx2) < 0 Then SigneLgSup = True
                If Tx2 = "-0" Then SigneLgSup = True

                LgTemp = (Math.Abs((Val(Tx2) / 60) * 15)) + (Math.Abs((Val(Tx3) / 60) * 15 / 60))
                If SigneLgSup = True Then
                    LgTemp = -LgTemp
                    SigneLgSup = False
                End If

                If Math.Abs(Longitude) <= 0.17453292519943278 Then
                    DCois = LgTemp + temps
                    HeureTu = HeureDemandée - DCois
                End If

                If Math.Abs(Longitude) > 0.17453292519943278 Then HeureTu = HeureDemandée - LgTemp

                'CODE DEC
                If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                    Deg = Mid(EqTpHL(j).EqDeclinaison, 1, 2)
                    Min = Mid(EqTpHL(j).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                    Deg = Mid(EqTpHL(j).EqDeclinaison, 1, 3)
                    Min = Mid(EqTpHL(j).EqDeclinaison, 5, 2)
                End If

                Tx1 = Deg
                Tx2 = Min

                If Val(Tx1) < 0 Then Declinaison = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then Declinaison = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then Declinaison = -(Val(Tx1) + (Val(Tx2) / 60))

                Declinaison = Declinaison * cMaE

                'BOUCLE DU CADRAN DES ANGLES HORAIRES

                CotAnHo = 1 / (Math.Tan(HeureTu * JP_DDR))

                If flagGreenwich Then CotAnHo = 1 / (Math.Tan((HeureTu * JP_DDR) + EpsiGrw))

                TanAtab = (CosLat) / ((CosDec * CotAnHo) + (SinDec * SinLat))

                Atab = (-Math.Atan(TanAtab)) * JP_RDD


                If HeureTu <= 180 And Atab > 0 Then Origine = 180

                If HeureTu <= 180 And Atab <= 0 Then Origine = 360
                If HeureTu > 180 And Atab < 0 Then Origine = 180
                If HeureTu > 180 And Atab >= 0 Then Origine = 0

                Gisement = Origine + Atab

                Tx1 = Int(Math.Abs(Atab))
                Atab = -Atab

                AtSst = Math.Atan((Math.Sin(Déclinaison)) / (Math.Tan(Latitude)))


                If HeureTu > 180 And Atab > 0 Then Atab = -(90 + (90 - Atab))
                If HeureTu <= 180 And Atab < 0 Then Atab = 90 + Atab + 90

                LimiteHorizon = Math.Abs((DeltaHorizon) / (Math.Cos(Atab * JP_DDR)))

                'NOUVEAU CALCUL

                SOM = AtSst - (Atab * JP_DDR)

                Pcos = Sst * (Math.Sin(SOM))
                Psin = Sst * (Math.Cos(SOM))

                Sp = Math.Sqrt((Pcos ^ 2) + (Sd ^ 2))

                Tetaél = Math.Abs(Math.Atan(Sp / Psin))

                If Math.Abs(Gisement - RécupPosStyle) <= 270 Then
                    If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Tetaél = JP_Pi - Tetaél
                End If

                h = Tetaél + (((Declinaison)) * JP_DDR)

                'FIN NOUVEAU CALCUL

                Z1 = (Sp * Math.Tan(h)) + Psin

                Xpt = Z1 * (Math.Sin(Gisement * JP_DDR))
                Ypt = Z1 * (Math.Cos(Gisement * JP_DDR))
                ' Same rejection chain as for LgHPbr, stored at column ki instead of j.
                If Z1 > LimRDec Then
                    lgEAbr(i, ki).X = 0
                    lgEAbr(i, ki).Y = 0

                ElseIf Z1 < 0 Then
                    lgEAbr(i, ki).X = 0
                    lgEAbr(i, ki).Y = 0

                ElseIf Z1 > LimiteHorizon And CInt(Tx1) >= 270 Then
                    lgEAbr(i, ki).X = 0
                    lgEAbr(i, ki).Y = 0

                    'voir premier fichier dessin principal
                ElseIf Z1 > LimiteHorizon And CSng(Gisement * JP_DDR) > jp_270 Then

                    lgEAbr(i, ki).X = 0
                    lgEAbr(i, ki).Y = 0

                Else
                    lgEAbr(i, ki).X = Xpt
                    lgEAbr(i, ki).Y = Ypt
                    lgEAbr(i, ki).R = EqTpHL(j).R
                    lgEAbr(i, ki).V = EqTpHL(j).V
                    lgEAbr(i, ki).B = EqTpHL(j).B
                End If

                '***********************************
                If Xpt <= DssX1 Or Xpt >= DssX2 Then
                    lgEAhh(i, ki).X = 0
                    lgEAhh(i, ki).Y = 0
                End If
                ' Same window as for LgHPhh, including dropping points with X above 0.
                If Xpt > DssX1 And Xpt < DssX2 Then

                    lgEAhh(i, ki).X = Xpt
                    lgEAhh(i, ki).Y = Ypt
                    lgEAhh(i, ki).R = EqTpHL(j).R
                    lgEAhh(i, ki).V = EqTpHL(j).V
                    lgEAhh(i, ki).B = EqTpHL(j).B

                    If Ypt > ySd Then
                        lgEAhh(i, ki).X = 0
                        lgEAhh(i, ki).Y = 0
                    End If
                    If Ypt > DssY2 Then
                        lgEAhh(i, ki).X = 0
                        lgEAhh(i, ki).Y = 0
                    End If
                    If Ypt < DssY1 Then
                        lgEAhh(i, ki).X = 0
                        lgEAhh(i, ki).Y = 0
                    End If
                    If Xpt > 0 Then
                        lgEAhh(i, ki).X = 0
                        lgEAhh(i, ki).Y = 0
                    End If
                End If


                ' ki follows j so that row 48 lands in column 1 and row 96 in column 49; resetting
                ' it after each hour restarts the columns.
                ki = ki + 1
            Next j
            ki = 1
        Next i
        'Pour le cadran des Positions du Soleil seules !!!!!!!! 
        upNHH = NbHeures
        ' NHH gets one entry per hour of the first range, holding a text label and a position.
        ReDim NHH(0 To upNHH)
        ' The label pass uses one fixed declination, JP_JAN_NOV scaled by cMaE, and reads no table
        ' rows, so each hour yields a single point.
        Declinaison = JP_JAN_NOV * cMaE
        For i = 1 To NbHeures
            HeureDemandée = ((((HC + (1500 * (i - 1))) / 1500) * 15))

            temps = LgCor * JP_RDD


            ' LgTemp is not parsed in this pass; it still holds the correction of the last row
            ' read, row 96 of the pass above. flagGreenwich is not applied here.
            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                DCois = LgTemp + temps
                HeureTu = HeureDemandée - DCois
            End If

            If Math.Abs(Longitude) > 0.17453292519943278 Then HeureTu = HeureDemandée - LgTemp


            'BOUCLE DU CADRAN DES ANGLES HORAIRES

            CotAnHo = 1 / (Math.Tan(HeureTu * JP_DDR))
            TanAtab = (CosLat) / ((CosDec * CotAnHo) + (SinDec * SinLat))

            Atab = (-Math.Atan(TanAtab)) * JP_RDD
            If HeureTu <= 180 And Atab > 0 Then Origine = 180
            If HeureTu <= 180 And Atab <= 0 Then Origine = 360
            If HeureTu > 180 And Atab < 0 Then Origine = 180
            If HeureTu > 180 And Atab >= 0 Then Origine = 0

            Gisement = Origine + Atab
            ' Gisement is fixed before the sign flip, as in the row passes; no Tx1 is taken in
            ' this pass.
            Atab = -Atab

            AtSst = Math.Atan((Math.Sin(Déclinaison)) / (Math.Tan(Latitude)))


            If HeureTu > 180 And Atab > 0 Then Atab = -(90 + (90 - Atab))
            If HeureTu <= 180 And Atab < 0 Then Atab = 90 + Atab + 90

            LimiteHorizon = Math.Abs((DeltaHorizon) / (Math.Cos(Atab * JP_DDR)))

            SOM = AtSst - (Atab * JP_DDR)

            Pcos = Sst * (Math.Sin(SOM))
            Psin = Sst * (Math.Cos(SOM))

            Sp = Math.Sqrt((Pcos ^ 2) + (Sd ^ 2))

            Tetaél = Math.Abs(Math.Atan(Sp / Psin))

            If Math.Abs(Gisement - RécupPosStyle) <= 270 Then
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Tetaél = JP_Pi - Tetaél
            End If

            h = Tetaél + (((Declinaison)) * JP_DDR)

            'FIN NOUVEAU CALCUL

            Z1 = (Sp * Math.Tan(h)) + Psin

            Xpt = Z1 * (Math.Sin(Gisement * JP_DDR))
            Ypt = Z1 * (Math.Cos(Gisement * JP_DDR))
            If Xpt <= DssX1 Or Xpt >= DssX2 Then
                NHH(i).x = 0
                NHH(i).y = 0

            End If


            ' Inside the window the label is the hour number: HeureDemandée 60 gives "4". Each
            ' later test that fails clears the label to Nothing along with the point; outside the
            ' X bounds only X and Y are zeroed and the label keeps its ReDim default.
            If Xpt > DssX1 And Xpt < DssX2 Then
                NHH(i).Heure = CStr(HeureDemandée / 15)
                NHH(i).x = Xpt
                NHH(i).y = Ypt

                If Ypt > ySd Then
                    NHH(i).Heure = Nothing
                    NHH(i).x = 0
                    NHH(i).y = 0
                End If
                If Ypt > DssY2 Then
                    NHH(i).Heure = Nothing
                    NHH(i).x = 0
                    NHH(i).y = 0
                End If
                If Ypt < DssY1 Then
                    NHH(i).Heure = Nothing
                    NHH(i).x = 0
                    NHH(i).y = 0
                End If
                If Xpt > 0 Then
                    NHH(i).Heure = Nothing
                    NHH(i).x = 0
                    NHH(i).y = 0
                End If

            End If


        Next i

        '*****************************************************************************


        '********************* 49 courbes = 48 tableaux annuels ************************

        HC = CLng(LgMinTrans2)
        ' The second range aligns LgMinTrans2 and LgMaxTrans2 to the 1500 grid exactly as the
        ' first range did, overwriting HC and HF and setting NbHeures2.
        HF = CLng(LgMaxTrans2)
        rap = Math.Truncate(HC / 1500) * 1500
        If rap < HC Then
            HC = CLng(Math.Truncate(HC / 1500) * 1500) + 1500
            NbHeures2 = CInt(((HF - HC) / 1500) + 1)
        End If

        If rap >= HC Then
            HC = CLng(Math.Truncate(HC / 1500) * 1500)
            NbHeures2 = CInt(((HF - HC) / 1500) + 1)
        End If
        rap = Math.Truncate(HF / 1500) * 1500

        If rap < HF Then
            HF = CLng(Math.Truncate(HF / 1500) * 1500)
            NbHeures2 = CInt(((HF - HC) / 1500) + 1)
        End If
        If rap >= HF Then
            HF = CLng(Math.Truncate(HF / 1500) * 1500) + 1500
        End If
        ' Same shape as LgHPbr and LgHPhh: hours 1..NbHeures2 by rows 1..48.
        ReDim LgHPbr2(0 To NbHeures2, 0 To 48)
        ReDim LgHPhh2(0 To NbHeures2, 0 To 48)

        '***************************************************************************

        For i = 1 To NbHeures2
            ' Hours now start at the second range's HC, so HeureDemandée no longer follows the
            ' first range's grid.
            HeureDemandée = ((((HC + (1500 * (i - 1))) / 1500) * 15))

            temps = LgCor * JP_RDD
            For j = 1 To 48
                If Len(EqTpHL(j).EqCorrection) = 6 Then
                    Min = Mid(EqTpHL(j).EqCorrection, 1, 2)
                    Min1 = Mid(EqTpHL(j).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(j).EqCorrection) = 7 Then
                    Min = Mid(EqTpHL(j).EqCorrection, 1, 3)
                    Min1 = Mid(EqTpHL(j).EqCorrection, 5, 2)
                End If
                Tx2 = Min
                Tx3 = Min1

                If Val(Tx2) >= 0 Then SigneLgSup = False
                If Val(Tx2) < 0 Then SigneLgSup = True
                If Tx2 = "-0" Then SigneLgSup = True

                LgTemp = (Math.Abs((Val(Tx2) / 60) * 15)) + (Math.Abs((Val(Tx3) / 60) * 15 / 60))
                If SigneLgSup = True Then
                    LgTemp = -LgTemp
                    SigneLgSup = False
                End If

                If Math.Abs(Longitude) <= 0.17453292519943278 Then
                    DCois = LgTemp + temps
                    HeureTu = HeureDemandée - DCois
                End If

                If Math.Abs(Longitude) > 0.17453292519943278 Then HeureTu = HeureDemandée - LgTemp

                If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                    Deg = Mid(EqTpHL(j).EqDeclinaison, 1, 2)
                    Min = Mid(EqTpHL(j).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                    Deg = Mid(EqTpHL(j).EqDeclinaison, 1, 3)
                    Min = Mid(EqTpHL(j).EqDeclinaison, 5, 2)
                End If
                Tx1 = Deg
                Tx2 = Min

                If Val(Tx1) < 0 Then Declinaison = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then Declinaison = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then Declinaison = -(Val(Tx1) + (Val(Tx2) / 60))
                Declinaison = Declinaison * cMaE

                'BOUCLE DU CADRAN DES POSITIONS DU SOLEIL LIES AUX HEURES

                CotAnHo = 1 / (Math.Tan(HeureTu * JP_DDR))

                If flagGreenwich Then
                    CotAnHo = 1 / (Math.Tan(HeureTu * JP_DDR + EpsiGrw))
                End If

                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))

                Atab = (-Math.Atan(TanAtab)) * JP_RDD

                ' As in the first range, HeureTu <= 180 with Atab <= 0 gives Origine 360.
                ' Origine is therefore set for every case.
                If HeureTu <= 180 And Atab > 0 Then Origine = 180
                If HeureTu <= 180 And Atab <= 0 Then Origine = 360
                If HeureTu > 180 And Atab < 0 Then Origine = 180
                If HeureTu > 180 And Atab >= 0 Then Origine = 0

                Gisement = Origine + Atab

                Tx1 = Int(Math.Abs(Atab))
                Atab = -Atab

                AtSst = Math.Atan((Math.Sin(Déclinaison)) / (Math.Tan(Latitude)))


                If HeureTu > 180 And Atab > 0 Then Atab = -(90 + (90 - Atab))
                If HeureTu <= 180 And Atab < 0 Then Atab = 90 + Atab + 90

                LimiteHorizon = Math.Abs((DeltaHorizon) / (Math.Cos(Atab * JP_DDR)))

                'NOUVEAU CALCUL

                SOM = AtSst - (Atab * JP_DDR)

                Pcos = Sst * (Math.Sin(SOM))
                Psin = Sst * (Math.Cos(SOM))

                Sp = Math.Sqrt((Pcos ^ 2) + (Sd ^ 2))

                Tetaél = Math.Abs(Math.Atan(Sp / Psin))

                ' In this range the supplement is taken whenever Gisement is at least 90 from
                ' RécupPosStyle, with no upper bound of 270.
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Tetaél = JP_Pi - Tetaél

                h = Tetaél + (((Declinaison)) * JP_DDR)

                'FIN NOUVEAU CALCUL

                Z1 = (Sp * Math.Tan(h)) + Psin

                Xpt = Z1 * (Math.Sin(Gisement * JP_DDR))
                Ypt = Z1 * (Math.Cos(Gisement * JP_DDR))
                ' The chain matches the first range except its last test, which rejects beyond
                ' LimiteHorizon when Gisement*JP_DDR is below JP_90 rather than above jp_270.
                If Z1 > LimRDec Then
                    LgHPbr2(i, j).X = 0
                    LgHPbr2(i, j).Y = 0

                ElseIf Z1 < 0 Then
                    LgHPbr2(i, j).X = 0
                    LgHPbr2(i, j).Y = 0

                ElseIf Z1 > LimiteHorizon And CInt(Tx1) >= 270 Then
                    LgHPbr2(i, j).X = 0
                    LgHPbr2(i, j).Y = 0

                    'voir explication dans première procédure
                ElseIf Z1 > LimiteHorizon And CSng(Gisement * JP_DDR) < JP_90 Then

                    LgHPbr2(i, j).X = 0
                    LgHPbr2(i, j).Y = 0

                Else
                    LgHPbr2(i, j).X = Xpt
                    LgHPbr2(i, j).Y = Ypt
                    LgHPbr2(i, j).R = EqTpHL(j).R
                    LgHPbr2(i, j).V = EqTpHL(j).V
                    LgHPbr2(i, j).B = EqTpHL(j).B
                End If


                '---------------------------------------

                If Xpt <= DssX1 Or Xpt >= DssX2 Then
                    LgHPhh2(i, j).X = 0
                    LgHPhh2(i, j).Y = 0
                End If
                If Xpt > DssX1 And Xpt < DssX2 Then
                    LgHPhh2(i, j).X = Xpt
                    LgHPhh2(i, j).Y = Ypt
                    LgHPhh2(i, j).R = EqTpHL(j).R
                    LgHPhh2(i, j).V = EqTpHL(j).V
                    LgHPhh2(i, j).B = EqTpHL(j).B

                    If Ypt > ySd Then
                        LgHPhh2(i, j).X = 0
                        LgHPhh2(i, j).Y = 0
                    End If
                    If Ypt > DssY2 Then
                        LgHPhh2(i, j).X = 0
                        LgHPhh2(i, j).Y = 0
                    End If
                    If Ypt < DssY1 Then
                        LgHPhh2(i, j).X = 0
                        LgHPhh2(i, j).Y = 0
                    End If
                    ' This window test differs from the first range: a point is dropped when X is
                    ' negative and Y is above -St/2, so points left of the Y axis stay only at or
                    ' below -St/2.
                    If Xpt < 0 And Ypt > -St / 2 Then

                        LgHPhh2(i, j).X = 0
                        LgHPhh2(i, j).Y = 0
                    End If
                End If

            Next j

        Next i
        ' ki restarts at 1 because rows 48 to 96 are written again into columns 1 to 49, now for
        ' the second range's hours.
        ki = 1
        ReDim lgEAbr2(0 To NbHeures2, 0 To 49)
        ReDim lgEAhh2(0 To NbHeures2, 0 To 49)
        For i = 1 To NbHeures2
            HeureDemandée = ((((HC + (1500 * (i - 1))) / 1500) * 15))

            temps = LgCor * JP_RDD
            For j = 48 To 96

                If Len(EqTpHL(j).EqCorrection) = 6 Then
                    Min = Mid(EqTpHL(j).EqCorrection, 1, 2)

                    Min1 = Mid(EqTpHL(j).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(j).EqCorrection) = 7 Then
                    Min = Mid(EqTpHL(j).EqCorrection, 1, 3)
                    Min1 = Mid(EqTpHL(j).EqCorrection, 5, 2)
                End If
                Tx2 = Min
                Tx3 = Min1


                If Val(Tx2) >= 0 Then SigneLgSup = False
                If Val(Tx2) < 0 Then SigneLgSup = True
                If Tx2 = "-0" Then SigneLgSup = True


                LgTemp = (Math.Abs((Val(Tx2) / 60) * 15)) + (Math.Abs((Val(Tx3) / 60) * 15 / 60))

                If SigneLgSup = True Then
                    LgTemp = -LgTemp
                    SigneLgSup = False
                End If

                If Math.Abs(Longitude) <= 0.17453292519943278 Then
                    DCois = LgTemp + temps
                    HeureTu = HeureDemandée - DCois
                End If

                If Math.Abs(Longitude) > 0.17453292519943278 Then HeureTu = HeureDemandée - LgTemp

                'CODE DEC
                If Len(EqTpHL(j).EqDeclinaison) = 6 Then
                    Deg = Mid(EqTpHL(j).EqDeclinaison, 1, 2)
                    Min = Mid(EqTpHL(j).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(j).EqDeclinaison) = 7 Then
                    Deg = Mid(EqTpHL(j).EqDeclinaison, 1, 3)
                    Min = Mid(EqTpHL(j).EqDeclinaison, 5, 2)
                End If

                Tx1 = Deg
                Tx2 = Min

                If Val(Tx1) < 0 Then Declinaison = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then Declinaison = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then Declinaison = -(Val(Tx1) + (Val(Tx2) / 60))
                Declinaison = Declinaison * cMaE

                CotAnHo = 1 / (Math.Tan(HeureTu * JP_DDR))
                If flagGreenwich Then CotAnHo = 1 / (Math.Tan((HeureTu * JP_DDR) + EpsiGrw))

                TanAtab = (CosLat) / ((CosDec * CotAnHo) + (SinDec * SinLat))

                Atab = (-Math.Atan(TanAtab)) * JP_RDD


                If HeureTu <= 180 And Atab > 0 Then Origine = 180

                If HeureTu <= 180 And Atab <= 0 Then Origine = 360
                If HeureTu > 180 And Atab < 0 Then Origine = 180
                If HeureTu > 180 And Atab >= 0 Then Origine = 0

                Gisement = Origine + Atab

                Tx1 = Int(Math.Abs(Atab))
                Atab = -Atab

                AtSst = Math.Atan((Math.Sin(Déclinaison)) / (Math.Tan(Latitude)))


                If HeureTu > 180 And Atab > 0 Then Atab = -(90 + (90 - Atab))
                If HeureTu <= 180 And Atab < 0 Then Atab = 90 + Atab + 90

                LimiteHorizon = Math.Abs((DeltaHorizon) / (Math.Cos(Atab * JP_DDR)))

                SOM = AtSst - (Atab * JP_DDR)

                Pcos = Sst * (Math.Sin(SOM))
                Psin = Sst * (Math.Cos(SOM))

                Sp = Math.Sqrt((Pcos ^ 2) + (Sd ^ 2))

                Tetaél = Math.Abs(Math.Atan(Sp / Psin))

                ' As in the row pass above, only the lower bound of 90 decides the supplement.
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Tetaél = JP_Pi - Tetaél


                h = Tetaél + (((Declinaison)) * JP_DDR)

                Z1 = (Sp * Math.Tan(h)) + Psin

                Xpt = Z1 * (Math.Sin(Gisement * JP_DDR))
                Ypt = Z1 * (Math.Cos(Gisement * JP_DDR))
                If Z1 > LimRDec Then
                    lgEAbr2(i, ki).X = 0
                    lgEAbr2(i, ki).Y = 0

                ElseIf Z1 < 0 Then
                    lgEAbr2(i, ki).X = 0
                    lgEAbr2(i, ki).Y = 0

                ElseIf Z1 > LimiteHorizon And CInt(Tx1) >= 270 Then
                    lgEAbr2(i, ki).X = 0
                    lgEAbr2(i, ki).Y = 0

                ElseIf Z1 > LimiteHorizon And CSng(Gisement * JP_DDR) < JP_90 Then
                    lgEAbr2(i, ki).X = 0
                    lgEAbr2(i, ki).Y = 0

                Else
                    lgEAbr2(i, ki).X = Xpt
                    lgEAbr2(i, ki).Y = Ypt
                    lgEAbr2(i, ki).R = EqTpHL(j).R
                    lgEAbr2(i, ki).V = EqTpHL(j).V
                    lgEAbr2(i, ki).B = EqTpHL(j).B
                End If
                '***********************************
                If Xpt <= DssX1 Or Xpt >= DssX2 Then
                    lgEAhh2(i, ki).X = 0
                    lgEAhh2(i, ki).Y = 0
                End If
                If Xpt > DssX1 And Xpt < DssX2 Then
                    lgEAhh2(i, ki).X = Xpt
                    lgEAhh2(i, ki).Y = Ypt
                    lgEAhh2(i, ki).R = EqTpHL(j).R
                    lgEAhh2(i, ki).V = EqTpHL(j).V
                    lgEAhh2(i, ki).B = EqTpHL(j).B

                    If Ypt > ySd Then
                        lgEAhh2(i, ki).X = 0
                        lgEAhh2(i, ki).Y = 0
                    End If
                    If Ypt > DssY2 Then
                        lgEAhh2(i, ki).X = 0
                        lgEAhh2(i, ki).Y = 0
                    End If
                    If Ypt < DssY1 Then
                        lgEAhh2(i, ki).X = 0
                        lgEAhh2(i, ki).Y = 0
                    End If
                    ' Same rule as for LgHPhh2: left of the Y axis, only points at or below -St/2
                    ' remain.
                    If Xpt < 0 And Ypt > -St / 2 Then
                        lgEAhh2(i, ki).X = 0
                        lgEAhh2(i, ki).Y = 0
                    End If
                End If
                '*************
                ki = ki + 1
            Next j

            ki = 1
        Next i
        'Pour le cadran des Positions du Soleil seules !!!!!!!! 
        upNHH2 = NbHeures2
        ' NHH2 holds one label per hour of the second range, built like NHH with the same fixed
        ' declination.
        ReDim NHH2(0 To upNHH2)
        Declinaison = JP_JAN_NOV * cMaE
        For i = 1 To NbHeures2
            HeureDemandée = ((((HC + (1500 * (i - 1))) / 1500) * 15))

            temps = LgCor * JP_RDD


            ' As in the first label pass, LgTemp is the correction left by the last row read, here
            ' row 96 of the pass just above.
            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                DCois = LgTemp + temps
                HeureTu = HeureDemandée - DCois
            End If


            If Math.Abs(Longitude) > 0.17453292519943278 Then HeureTu = HeureDemandée - LgTemp


            'BOUCLE DU CADRAN DES ANGLES HORAIRES

            CotAnHo = 1 / (Math.Tan(HeureTu * JP_DDR))
            TanAtab = (CosLat) / ((CosDec * CotAnHo) + (SinDec * SinLat))

            Atab = (-Math.Atan(TanAtab)) * JP_RDD
            If HeureTu <= 180 And Atab > 0 Then Origine = 180
            If HeureTu <= 180 And Atab <= 0 Then Origine = 360
            If HeureTu > 180 And Atab < 0 Then Origine = 180
            If HeureTu > 180 And Atab >= 0 Then Origine = 0

            Gisement = Origine + Atab

            Tx1 = Int(Math.Abs(Atab))
            Atab = -Atab

            AtSst = Math.Atan((Math.Sin(Déclinaison)) / (Math.Tan(Latitude)))


            If HeureTu > 180 And Atab > 0 Then Atab = -(90 + (90 - Atab))
            If HeureTu <= 180 And Atab < 0 Then Atab = 90 + Atab + 90

            LimiteHorizon = Math.Abs((DeltaHorizon) / (Math.Cos(Atab * JP_DDR)))

            SOM = AtSst - (Atab * JP_DDR)

            Pcos = Sst * (Math.Sin(SOM))
            Psin = Sst * (Math.Cos(SOM))

            Sp = Math.Sqrt((Pcos ^ 2) + (Sd ^ 2))

            Tetaél = Math.Abs(Math.Atan(Sp / Psin))

            ' The supplement test uses only the 90 bound, as in the rest of the second range.
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Tetaél = JP_Pi - Tetaél

            h = Tetaél + (((Declinaison)) * JP_DDR)

            'FIN NOUVEAU CALCUL

            Z1 = (Sp * Math.Tan(h)) + Psin

            Xpt = Z1 * (Math.Sin(Gisement * JP_DDR))
            Ypt = Z1 * (Math.Cos(Gisement * JP_DDR))
            If Xpt <= DssX1 Or Xpt >= DssX2 Then
                NHH2(i).x = 0
                NHH2(i).y = 0

            End If

            If Xpt > DssX1 And Xpt < DssX2 Then
                NHH2(i).Heure = CStr(HeureDemandée / 15)
                NHH2(i).x = Xpt
                NHH2(i).y = Ypt


                If Ypt > ySd Then
                    NHH2(i).Heure = Nothing
                    NHH2(i).x = 0
                    NHH2(i).y = 0
                End If
                If Ypt > DssY2 Then
                    NHH2(i).Heure = Nothing
                    NHH2(i).x = 0
                    NHH2(i).y = 0
                End If
                If Ypt < DssY1 Then
                    NHH2(i).Heure = Nothing
                    NHH2(i).x = 0
                    NHH2(i).y = 0
                End If
                ' As in the row passes of this range, a label left of the Y axis survives only at
                ' or below -St/2.
                If Xpt < 0 And Ypt > -St / 2 Then
                    NHH2(i).Heure = Nothing
                    NHH2(i).x = 0
                    NHH2(i).y = 0
                End If

            End If

        Next i

    End Sub
End Class
