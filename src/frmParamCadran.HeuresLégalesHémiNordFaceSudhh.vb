Option Strict Off
Option Explicit On
Imports System.Math
Partial Public Class frmParamCadran
    Inherits Form
#Region "Déclarations et initialisations"
#Region "DÉCLARATIONS DES VARIABLES"
#End Region
#End Region
#Region "FONCTIONS"
    ''' <summary>
    ''' This splits the 96 yearly rows into two halves, 1 to 48 and 48 to 96, builds the
    ''' first-of-month markers, and sizes those markers from the plate bounds.
    ''' </summary>
    Private Sub FiltreHeuresLégales()
        Dim i As Integer
        Dim ii As Integer
        Dim iEA As Integer
        Dim Txth As String
        Dim fR As Single

        upDCHLeg = 12
        ReDim DCHleg(upDCHLeg)

        i = 1

        'le 22 et 23 sont pour l'Autre du 6 mars
        i = 1
        upLgHP = 48
        ReDim LgHP(upLgHP)
        upDCHLegHP = 6
        ReDim DCHlegHP(upDCHLegHP)
        ii = 1
        ' Each half must hold exactly six rows dated "01". A seventh would overrun DCHlegHP, and
        ' fewer would make the marker loop below read past the end.
        Do Until i > 48
            Txth = EqTpHL(i).EqDate
            Txth = Mid(EqTpHL(i).EqDate, 1, 2)
            If Txth = "01" Then     '00000000000000000000000000 1er JOUR DU MOIS
                '1 si == 7 racine mois Janv
                If i = 7 Then
                    DCHleg(ii).D = "  1 / 01"
                End If
                '2 si == 18 racine mois Fevr
                If i = 18 Then
                    DCHleg(ii).D = "  1 / 02"
                End If
                '3 si == 23 racine mois Mars
                If i = 23 Then
                    DCHleg(ii).D = "  1 / 03"
                End If
                '4 si == 32 racine mois Avri
                If i = 32 Then
                    DCHleg(ii).D = "  1 / 04"
                End If
                '5 si == 39 racine mois Mai
                If i = 39 Then
                    DCHleg(ii).D = "  1 / 05"
                End If
                '6 si == 43 racine mois Juin
                If i = 43 Then
                    DCHleg(ii).D = "  1 / 06"
                End If

                DCHlegHP(ii).D = DCHleg(ii).D
                DCHlegHP(ii).mp = HLeg(i).mp
                DCHlegHP(ii).P = HLeg(i).P
                DCHlegHP(ii).i = EqTpHL(i).S

                ii += 1

            End If
            Angle = HLeg(i).P
            fR = EqTpHL(i).S
            ' This uses the same polar convention as the hour lines, with the angle measured from
            ' the Y axis: X = r sin, Y = r cos.
            LgHP(i).X = fR * Sin(Angle)
            LgHP(i).Y = fR * Cos(Angle)
            LgHP(i).R = EqTpHL(i).R
            LgHP(i).V = EqTpHL(i).V
            LgHP(i).B = EqTpHL(i).B

            i += 1

        Loop
        upDCHLegHP = ii - 1
        ReDim Preserve DCHlegHP(upDCHLegHP)

        ii = 1
        iEA = 1
        upLgEA = 49
        ' Slots 1 to 49 hold rows 48 to 96.
        ReDim lgEA(upLgEA)
        upDCHLegEA = 6
        ReDim DCHlegEA(upDCHLegEA)
        i = 48
        Do Until i > 96
            Txth = EqTpHL(i).EqDate
            Txth = Mid(EqTpHL(i).EqDate, 1, 2)
            If Txth = "01" Then     '00000000000000000000000000 1er JOUR DU MOIS
                '1 si == 50 racine mois Juil
                If i = 50 Then
                    DCHleg(ii).D = "  1 / 07"
                End If
                '2 si == 55 racine mois Août
                If i = 55 Then
                    DCHleg(ii).D = "  1 / 08"
                End If
                '3 si == 62 racine mois Sept
                If i = 62 Then
                    DCHleg(ii).D = "  1 / 09"
                End If
                '4 si == 73 racine mois Octo
                If i = 73 Then
                    DCHleg(ii).D = "  1 / 10"
                End If
                '5 si == 80 racine mois Nove
                If i = 80 Then
                    DCHleg(ii).D = "  1 / 11"
                End If
                '6 si == 87 racine mois Déce
                If i = 87 Then
                    DCHleg(ii).D = "  1 / 12"
                End If

                DCHlegEA(ii).D = DCHleg(ii).D
                DCHlegEA(ii).mp = HLeg(i).mp
                DCHlegEA(ii).P = HLeg(i).P
                DCHlegEA(ii).i = EqTpHL(i).S

                ii += 1

            End If
            Angle = HLeg(i).P
            fR = EqTpHL(i).S
            lgEA(iEA).X = fR * Sin(Angle)
            lgEA(iEA).Y = fR * Cos(Angle)
            lgEA(iEA).R = EqTpHL(i).R
            lgEA(iEA).V = EqTpHL(i).V
            lgEA(iEA).B = EqTpHL(i).B

            iEA += 1
            i += 1

        Loop
        upDCHLegEA = ii - 1
        ReDim Preserve DCHlegEA(upDCHLegEA)

        ' HLeg is emptied here, so its positions must already have been copied into DCHlegHP and
        ' DCHlegEA.
        ReDim HLeg(0)

        filtreLimiteDesPointsHeureLégale()

        ' These bounds are read only after filtreLimiteDesPointsHeureLégale has run.
        XHLMin = xXmin
        YHLMin = yYmin
        XHLMax = xXmax
        YHLMax = yYmax
        LHLCad = XHLMax - XHLMin
        HHLCad = YHLMax - YHLMin
        Dim Rayon As Single
        ' The marker size is 6/1000 of the larger side: width 500 and height 300 give 3. When the
        ' sides are equal, the height is used.
        If LHLCad > HHLCad Then Rayon = LHLCad / 1000
        If HHLCad >= LHLCad Then Rayon = HHLCad / 1000
        Rayon = Rayon * 6
        i = 1
        Do Until i > 6
            Angle = DCHlegHP(i).P
            fR = DCHlegHP(i).i
            ' The marker is offset by half its size on both axes.
            DCHlegHP(i).X = CSng(fR * Sin(Angle)) - Rayon / 2
            DCHlegHP(i).Y = CSng(fR * Cos(Angle)) + Rayon / 2
            DCHlegHP(i).R = Rayon
            i += 1
        Loop
        i = 1
        Do Until i > 6
            Angle = DCHlegEA(i).P
            fR = (DCHlegEA(i).i)
            DCHlegEA(i).X = CSng(fR * Sin(Angle)) - Rayon / 2
            DCHlegEA(i).Y = CSng(fR * Cos(Angle)) + Rayon / 2
            DCHlegEA(i).R = Rayon
            i += 1
        Loop
        flagHeuresLégalesFait = True

    End Sub
	Private Sub HeuresLégalesHémiNordFaceSudhh()

		Dim i As Integer
		Dim cn As Integer 'compte des numéros d'heures
		Dim nu1 As Long
		Dim nu2 As Long
		Dim h1 As Double
		Dim a As Double
		Dim p As Double
		Dim Xlh As Double
		Dim Ylh As Double
		Dim DK As Double
		Dim R1 As Double
		Dim Declinaison As String = ""
		Dim Correction As String = ""
		Dim TxD As String = ""
		Dim R2 As Double
		Dim TdH As Double
		Dim CorHeureLégale As Double
		Dim HL As Double
		Dim X As Double
		Dim Y As Double

		Dim flagMoinsCor As Boolean
		Dim Declinometre As Double

		Dim Gauche As Single
		Dim Droite As Single
		Dim Haut As Single
		Dim Bas As Single

		' The plate edges are taken from the corners in DssTabH.
		Gauche = DssTabH(1).x1
		Droite = DssTabH(4).x1
		Haut = DssTabH(1).y1
		Bas = DssTabH(2).y2

		' Both table updates run before any row of EqTpHL or the LgMinTrans and LgMaxTrans limits
		' are read below.
		TableauHeuresLégales()

		Call MiseAJourTableauHeuresLégales()

		nu1 = LgMinTrans
		nu2 = LgMaxTrans
        ' Here nu1 is rounded up to a multiple of 1500, and an exact multiple is kept:
        ' 4200 gives 4500, and 4500 stays 4500.
        Dim a1 As Double = Truncate(nu1 / 1500)
        a1 = a1 * 1500
        If a1 < nu1 Then nu1 = (Truncate(nu1 / 1500) * 1500) + 1500
        If a1 >= nu1 Then nu1 = Truncate(nu1 / 1500) * 1500


        Dim b1 As Double = Truncate(nu2 / 1500)
        b1 = b1 * 1500
        ' Both tests run, so nu2 always ends one hour above its truncated multiple, which forces
        ' the last hour to be computed: 19000 and 18000 both give 19500. That hour gets no number.
        If b1 < nu2 Then nu2 = Truncate(nu2 / 1500) * 1500
        If b1 >= nu2 Then nu2 = (Truncate(nu2 / 1500) * 1500) + 1500


        ' For example, nu1 = 4500 and nu2 = 18000 give 10 hour lines.
        NbHeures = ((nu2 - nu1) / 1500) + 1

        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)

        For cn = 1 To NbHeures

            ' Each hour is 1500 units and 15 degrees, so nu1 = 4500 with cn = 1 gives 45 degrees.
            HeureDemandée = (nu1 + 1500 * (cn - 1)) / 1500 * 15
            CorHeureLégale = LgCor * (180 / PI)


            For i = 1 To 48

                ' Only strings of length 6 or 7 are parsed; any other length leaves TxD and
                ' Correction with their previous values.
                If Len(EqTpHL(i).EqCorrection) = 6 Then
                    TxD = Mid(EqTpHL(i).EqCorrection, 1, 2)
                    Correction = Mid(EqTpHL(i).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(i).EqCorrection) = 7 Then
                    TxD = Mid(EqTpHL(i).EqCorrection, 1, 3)
                    Correction = Mid(EqTpHL(i).EqCorrection, 5, 2)
                End If

                'calcul correction longitude
                Tx2 = TxD
                Tx3 = Correction

                If Val(Tx2) >= 0 Then
                    flagMoinsCor = False
                End If
                If Val(Tx2) < 0 Then
                    flagMoinsCor = True
                End If
                ' Val("-0") is 0, so only this string test keeps the minus sign of a zero-minute
                ' correction.
                If Tx2 = "-0" Then
                    flagMoinsCor = True
                End If

                ' This converts minutes and seconds of time to degrees at 15 degrees per hour:
                ' "-12 30" gives -(3 + 0.125) = -3.125.
                Declinometre = Abs((Val(Tx2) / 60) * 15) + Abs((Val(Tx3) / 60) * 15 / 60)
                If flagMoinsCor = True Then
                    Declinometre = -Declinometre
                    flagMoinsCor = False
                End If

                ' The limit is 10 degrees in radians. Above it, LgCor is not applied.
                If Abs(Longitude) > 0.17453292519943278 Then
                    TdH = HeureDemandée - Declinometre  'SIN lg >10°
                End If
                If Abs(Longitude) <= 0.17453292519943278 Then
                    HL = Declinometre + CorHeureLégale
                    TdH = HeureDemandée - HL
                End If


                If Len(EqTpHL(i).EqDeclinaison) = 6 Then
                    Declinaison = Mid(EqTpHL(i).EqDeclinaison, 1, 2)
                    TxD = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(i).EqDeclinaison) = 7 Then
                    Declinaison = Mid(EqTpHL(i).EqDeclinaison, 1, 3)
                    TxD = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
                End If

                Tx1 = Declinaison
                Tx2 = TxD

                If Val(Tx1) < 0 Then 'CALCUL DE LA DÉCLINAISON
                    DK = Val(Tx1) - (Val(Tx2) / 60)
                End If
                If Val(Tx1) >= 0 Then
                    DK = Val(Tx1) + (Val(Tx2) / 60)
                End If
                ' This test gives a "-0" degree value its negative sign, because Val returns 0 for
                ' it.
                If Tx1 = "-0" Then
                    DK = -(Val(Tx1) + (Val(Tx2) / 60))
                End If

                DK = DK * cMaE  '1 SI MAINTIENT, -1 SI CHANGE

                ' When TdH is a multiple of 180, Tan is 0 and the Double division gives infinity
                ' rather than an exception, so Atab comes out as 0.
                CotAnHo = 1 / Tan(TdH * (PI / 180))
                TanATab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                ' Atan returns values only between -90 and 90 degrees.
                Atab = Atan(TanATab) * (180 / PI)
                Gisement = Origine - Atab

                ' This is the horizon offset measured along a line at angle Atab.
                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * (PI / 180)))

                a = (AtSst - (Atab * (PI / 180)))
                Xlh = Sst * Sin(a)
                Ylh = Sst * Cos(a)
                p = Math.Sqrt((Xlh ^ 2) + (Sd ^ 2))

                h1 = Abs(Atan(p / Ylh))
                ' When the style position is 90 degrees or more from the line, the supplement of
                ' h1 is used.
                If Abs(RécupPosStyle - Gisement) >= 90 Then h1 = PI - h1

                R2 = h1 + (DK * (PI / 180))
                R1 = ((p * (Tan(R2))) + Ylh)
                X = R1 * Sin(Gisement * (PI / 180))
                Y = R1 * Cos(Gisement * (PI / 180))

                ' A point is kept only when 0 <= R1 <= LimRDec and R1 >= LimiteHorizon. X = Y = 0
                ' marks a rejected point.
                If R1 < LimiteHorizon And ((p * (Tan(R2))) + Ylh) > LimRDec Then
                    LgHPbr(cn, i).X = 0
                    LgHPbr(cn, i).Y = 0
                ElseIf R1 > LimRDec Then
                    LgHPbr(cn, i).X = 0
                    LgHPbr(cn, i).Y = 0
                ElseIf R1 < 0 Then
                    LgHPbr(cn, i).X = 0
                    LgHPbr(cn, i).Y = 0
                ElseIf R1 < LimiteHorizon Then
                    LgHPbr(cn, i).X = 0
                    LgHPbr(cn, i).Y = 0
                Else
                    LgHPbr(cn, i).X = X
                    LgHPbr(cn, i).Y = Y
                    LgHPbr(cn, i).R = EqTpHL(i).R
                    LgHPbr(cn, i).V = EqTpHL(i).V
                    LgHPbr(cn, i).B = EqTpHL(i).B
                End If


                ' The plate frame excludes its edges in X. Y grows from Haut down to Bas, and
                ' points below ySd are also rejected.
                If X <= Gauche Or X >= Droite Then
                    LgHPhh(cn, i).X = 0
                    LgHPhh(cn, i).Y = 0
                End If
                If X > Gauche And X < Droite Then
                    LgHPhh(cn, i).X = X
                    LgHPhh(cn, i).Y = Y
                    LgHPhh(cn, i).R = EqTpHL(i).R
                    LgHPhh(cn, i).V = EqTpHL(i).V
                    LgHPhh(cn, i).B = EqTpHL(i).B
                    If Y > ySd Then
                        LgHPhh(cn, i).X = 0
                        LgHPhh(cn, i).Y = 0
                    End If
                    If Y > Bas Then
                        LgHPhh(cn, i).X = 0
                        LgHPhh(cn, i).Y = 0
                    End If
                    If Y < Haut Then
                        LgHPhh(cn, i).X = 0
                        LgHPhh(cn, i).Y = 0
                    End If
                End If

            Next i

        Next cn
        Dim ii As Integer

        ii = 1

        ' The second half covers rows 48 to 96, which is 49 rows, so row 48 appears in both
        ' halves.
        ReDim lgEAbr(NbHeures, 49)
        ReDim lgEAhh(NbHeures, 49)

        For cn = 1 To NbHeures

            HeureDemandée = (nu1 + 1500 * (cn - 1)) / 1500 * 15
            CorHeureLégale = LgCor * (180 / PI)


            For i = 48 To 96
                If Len(EqTpHL(i).EqCorrection) = 6 Then
                    TxD = Mid(EqTpHL(i).EqCorrection, 1, 2)
                    Correction = Mid(EqTpHL(i).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(i).EqCorrection) = 7 Then
                    TxD = Mid(EqTpHL(i).EqCorrection, 1, 3)
                    Correction = Mid(EqTpHL(i).EqCorrection, 5, 2)
                End If

                'calcul correction longitude
                Tx2 = TxD
                Tx3 = Correction

                If Val(Tx2) >= 0 Then
                    flagMoinsCor = False
                End If
                If Val(Tx2) < 0 Then
                    flagMoinsCor = True
                End If
                If Tx2 = "-0" Then
                    flagMoinsCor = True
                End If

                Declinometre = Abs((Val(Tx2) / 60) * 15) + Abs((Val(Tx3) / 60) * 15 / 60)
                If flagMoinsCor = True Then
                    Declinometre = -Declinometre
                    flagMoinsCor = False
                End If

                If Abs(Longitude) > 0.17453292519943278 Then
                    TdH = HeureDemandée - Declinometre  'SIN lg >10°
                End If
                If Abs(Longitude) <= 0.17453292519943278 Then
                    HL = Declinometre + CorHeureLégale
                    TdH = HeureDemandée - HL
                End If

                If Len(EqTpHL(i).EqDeclinaison) = 6 Then
                    Declinaison = Mid(EqTpHL(i).EqDeclinaison, 1, 2)
                    TxD = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(i).EqDeclinaison) = 7 Then
                    Declinaison = Mid(EqTpHL(i).EqDeclinaison, 1, 3)
                    TxD = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
                End If

                Tx1 = Declinaison
                Tx2 = TxD

                If Val(Tx1) < 0 Then 'CALCUL DE LA DÉCLINAISON
                    DK = Val(Tx1) - (Val(Tx2) / 60)
                End If
                If Val(Tx1) >= 0 Then
                    DK = Val(Tx1) + (Val(Tx2) / 60)
                End If
                If Tx1 = "-0" Then
                    DK = -(Val(Tx1) + (Val(Tx2) / 60))
                End If

                DK = DK * cMaE  '1 SI MAINTIENT, -1 SI CHANGE

                CotAnHo = 1 / Tan(TdH * (PI / 180))
                TanATab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Atan(TanATab) * (180 / PI)
                Gisement = Origine - Atab


                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * (PI / 180)))


                a = (AtSst - (Atab * (PI / 180)))
                Xlh = Sst * Sin(a)
                Ylh = Sst * Cos(a)
                p = Math.Sqrt((Xlh ^ 2) + (Sd ^ 2))

                h1 = Abs(Atan(p / Ylh))
                If Abs(RécupPosStyle - Gisement) >= 90 Then h1 = PI - h1

                R2 = h1 + (DK * (PI / 180))
                R1 = ((p * (Tan(R2))) + Ylh)
                X = R1 * Sin(Gisement * (PI / 180))
                Y = R1 * Cos(Gisement * (PI / 180))


                If R1 < LimiteHorizon And ((p * (Tan(R2))) + Ylh) > LimRDec Then
                    lgEAbr(cn, ii).X = 0
                    lgEAbr(cn, ii).Y = 0
                ElseIf R1 > LimRDec Then
                    lgEAbr(cn, ii).X = 0
                    lgEAbr(cn, ii).Y = 0
                ElseIf R1 < 0 Then
                    lgEAbr(cn, ii).X = 0
                    lgEAbr(cn, ii).Y = 0
                ElseIf R1 < LimiteHorizon Then
                    lgEAbr(cn, ii).X = 0
                    lgEAbr(cn, ii).Y = 0
                Else
                    lgEAbr(cn, ii).X = X
                    lgEAbr(cn, ii).Y = Y
                    lgEAbr(cn, ii).R = EqTpHL(i).R
                    lgEAbr(cn, ii).V = EqTpHL(i).V
                    lgEAbr(cn, ii).B = EqTpHL(i).B
                End If


                If X <= Gauche Or X >= Droite Then
                    lgEAhh(cn, ii).X = 0
                    lgEAhh(cn, ii).Y = 0
                End If
                If X > Gauche And X < Droite Then
                    lgEAhh(cn, ii).X = X
                    lgEAhh(cn, ii).Y = Y
                    lgEAhh(cn, ii).R = EqTpHL(i).R
                    lgEAhh(cn, ii).V = EqTpHL(i).V
                    lgEAhh(cn, ii).B = EqTpHL(i).B
                    If Y > ySd Then
                        lgEAhh(cn, ii).X = 0
                        lgEAhh(cn, ii).Y = 0
                    End If
                    If Y > Bas Then
                        lgEAhh(cn, ii).X = 0
                        lgEAhh(cn, ii).Y = 0
                    End If
                    If Y < Haut Then
                        lgEAhh(cn, ii).X = 0
                        lgEAhh(cn, ii).Y = 0
                    End If
                End If

                ii += 1
            Next
            ' ii maps row i to slot i - 47 and starts again at 1 for each hour.
            ii = 1
        Next cn

        upNHH = NbHeures
        ReDim NHH(upNHH)

        ' A single fixed declination is used to place every hour number.
        If Abs(Latitude) >= 0.40927970959267 Then
            DK = JP_MAR_SEP * cMaE
        End If
        If Abs(Latitude) < 0.40927970959267 Then
            DK = JP_JAN_NOV * cMaE
        End If

        ' Numbers are placed for the first NbHeures - 1 hours only, so NHH(NbHeures) keeps its
        ' default.
        For cn = 1 To NbHeures - 1
            HeureDemandée = (nu1 + 1500 * (cn - 1)) / 1500 * 15

            CorHeureLégale = LgCor * (180 / PI)
            If Abs(Longitude) <= 0.17453292519943278 Then
                ' Declinometre is the value left by the last row that the previous loop parsed.
                HL = Declinometre + CorHeureLégale
                TdH = HeureDemandée - HL
            End If
            If Abs(Longitude) > 0.17453292519943278 Then
                TdH = HeureDemandée - Declinometre  'SIN lg >10°
            End If

            CotAnHo = 1 / Tan(TdH * (PI / 180))

            TanATab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Atan(TanATab) * (180 / PI)
            Gisement = Origine - Atab

            LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * (PI / 180)))

            a = (AtSst - (Atab * (PI / 180)))
            Xlh = Sst * Sin(a)
            Ylh = Sst * Cos(a)
            p = Math.Sqrt((Xlh ^ 2) + (Sd ^ 2))

            h1 = Abs(Atan(p / Ylh))
            If Abs(RécupPosStyle - Gisement) >= 90 Then h1 = PI - h1

            R2 = h1 + (DK * (PI / 180))
            R1 = ((p * (Tan(R2))) + Ylh)
            X = R1 * Sin(Gisement * (PI / 180))
            Y = R1 * Cos(Gisement * (PI / 180))

            If X <= Gauche Or X >= Droite Then
                NHH(cn).x = 0
                NHH(cn).y = 0
            End If
            If X > Gauche And X < Droite Then
                NHH(cn).Heure = HeureDemandée / 15
                NHH(cn).x = X
                NHH(cn).y = Y
                If Y > ySd Then
                    NHH(cn).Heure = Nothing
                    NHH(cn).x = 0
                    NHH(cn).y = 0
                End If
                If Y > Bas Then
                    NHH(cn).Heure = Nothing
                    NHH(cn).x = 0
                    NHH(cn).y = 0
                End If
                If Y < Haut Then
                    NHH(cn).Heure = Nothing
                    NHH(cn).x = 0
                    NHH(cn).y = 0
                End If
            End If

            '*** X et Y sont les points coordonnés calculés, ils doivent exister réellement pour qu'on définisse un point graphique
        Next
    End Sub
#End Region
End Class
