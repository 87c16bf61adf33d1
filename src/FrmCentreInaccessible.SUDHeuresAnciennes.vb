' Builds the data for old-style hour lines on a sundial. SUDHeuresAnciennes first fills the TBi
' text table and the CooTbi rise/set table for seven fixed declinations. It then checks
' frmParamCadran.lblWE and the flagSud, flagMatin and flagSoir switches and calls the matching
' routines for temporary, Babylonian and Italian hours. SUDestHeuresTEMPORAIRES, one of those
' routines, sweeps the declination in quarter-degree steps for each temporary hour 0 to 12. It
' projects each sample onto the dial through shared form fields such as CosLat, SinDec, Origine
' and XcentreINAC, and stores the points in HTempo. All state passes through form-level fields, so
' latitude, longitude and the dial geometry must be set before SUDHeuresAnciennes runs.
Imports System.Math

Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each of the seven date blocks below follows one pattern: a header row in TBi with date,
    ''' declination and formatted rise and set, then 13 rows for temporary hours 0 to 12. The blocks
    ''' therefore start at TBi indexes 0, 14, 28, 42, 56, 70 and 84 and end at 97.
    ''' </summary>
    Private Sub SUDHeuresAnciennes()
        ' The JP_ values are converted with PI / 200, so they are taken as grads; the resulting
        ' radians feed Tan in every block.
        DecliDec = JP_DECE * (PI / 200)
        DecliJanNov = JP_JAN_NOV * (PI / 200)
        DecliFevOct = JP_FEV_OCT * (PI / 200)
        DecliMarSep = JP_MAR_SEP * (PI / 200)
        DecliAvrAou = JP_AVR_AOU * (PI / 200)
        DecliMaiJuil = JP_MAI_JUIL * (PI / 200)
        DecliJuin = JP_JUIN * (PI / 200)
        Dim i, j As Integer
        ' Longitude is held in radians; this degree copy is what gets added to the rise and set
        ' values when flagGreenwich is set.
        Dim LongiDegre As Double = Longitude * (180 / PI)
        ' Computed once and reused by all seven blocks.
        Dim TanLat As Double = Tan(RécupLat)

        ' ReDim without Preserve clears both tables on every run. CooTbi index 0 is filled by the
        ' 21 June block, 3 by the equinox block and 6 by the 21 December block.
        upCooTbi = 7
        ReDim CooTbi(upCooTbi)
        ' 98 rows: seven blocks of 14.
        upTBi = 97
        ReDim TBi(upTBi)

        TBi(0).TeDate = "21Dec."
        TBi(0).TeDeclinaison = "-23°26'03''"
        ' The cosine of the rise hour angle is −tan(lat)·tan(dec). For example, at lat 45° and dec
        ' −23.44°, CosAnho is +0.4335, ACos gives 64.31°, so HeureLever is 64.31 and HeureCoucher
        ' is 295.69. If |CosAnho| exceeds 1, Math.Acos returns NaN, and NaN flows into every value
        ' of the block.
        CosAnho = -(TanLat * Tan(DecliDec))
        HeureLever = ACos(CosAnho) * (180 / PI)
        HeureCoucher = CDbl(360 - (ACos(CosAnho) * (180 / PI)))
        CooTbi(6).LeverDEG = HeureLever
        CooTbi(6).CoucherDEG = HeureCoucher
        ' Décli is written crosswise. CooTbi(0) gets the negated June declination here, while the
        ' June block fills CooTbi(0)'s rise and set. As a result, each index ends with rise, set
        ' and negated declination from the same date.
        CooTbi(0).Décli = -DecliJuin
        ' The radian forms are taken before the longitude shift, so Lever and Coucher never
        ' include longitude. With the example, Lever = PI − 1.1224 = 2.0192 rad and Coucher =
        ' −2.0192 rad; the two are always opposite in sign.
        CooTbi(6).Lever = CDbl(PI - (HeureLever * (PI / 180)))
        CooTbi(6).Coucher = -(HeureCoucher * (PI / 180) - PI)
        ' The shift moves both ends equally, so DeltaCoucherLever and the hour spacing are
        ' unchanged; only the degree fields and the printed times move.
        If flagGreenwich Then
            HeureLever = HeureLever + LongiDegre
            HeureCoucher = HeureCoucher + LongiDegre
            CooTbi(6).LeverDEG = HeureLever
            CooTbi(6).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = (HeureCoucher - HeureLever)
        ' Twelve equal steps; with the example, 231.38 / 12 = 19.28 degrees per temporary hour.
        incHeure = DeltaCoucherLever / 12
        i = 0
        HeureTemporaire = HeureLever
        ' Produces 13 values from HeureLever up to HeureCoucher inclusive; the last is reached by
        ' adding incHeure twelve times.
        For j = 1 To 13
            TBi(j).TeDate = "*"
            TBi(j).TeHeure = CStr(i) & "  H.t."
            ' Pads single-digit hour numbers with two spaces so the column lines up.
            If i < 10 Then TBi(j).TeHeure = "  " & CStr(i) & "  H.t."
            ' The formatted text is read back from HeFoTe right after the call. HeureTemporaire is
            ' advanced only after formatting, so the first hour row shows the rise value itself.
            FormaterTemporaire(HeureTemporaire)
            TBi(j).TeHTemp = HeFoTe
            i = i + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next
        ' The header row's times come from HeFo1 and HeFo2 after this call. HeureLever and
        ' HeureCoucher still hold the possibly shifted values, because the loop advanced only
        ' HeureTemporaire.
        FormaterHeure(HeureLever, HeureCoucher)
        TBi(0).TeLever = HeFo1
        TBi(0).TeCoucher = HeFo2
        ' Second block: rows 14 to 27, filling CooTbi(5).
        TBi(14).TeDate = "21Jan./22Nov."
        TBi(14).TeDeclinaison = "-20°04'44''"
        CosAnho = -(TanLat * Tan(DecliJanNov))
        HeureLever = ACos(CosAnho) * (180 / PI)
        HeureCoucher = CDbl(360 - (ACos(CosAnho) * (180 / PI)))
        CooTbi(5).LeverDEG = HeureLever
        CooTbi(5).CoucherDEG = HeureCoucher
        CooTbi(1).Décli = -DecliMaiJuil
        CooTbi(5).Lever = CDbl(PI - (HeureLever * (PI / 180)))
        CooTbi(5).Coucher = -(HeureCoucher * (PI / 180) - PI)
        If flagGreenwich Then
            HeureLever = HeureLever + LongiDegre
            HeureCoucher = HeureCoucher + LongiDegre
            CooTbi(5).LeverDEG = HeureLever
            CooTbi(5).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = (HeureCoucher - HeureLever)
        incHeure = DeltaCoucherLever / 12
        i = 0
        HeureTemporaire = HeureLever
        For j = 15 To 27
            TBi(j).TeDate = "*"
            TBi(j).TeHeure = CStr(i) & "  H.t."
            If i < 10 Then TBi(j).TeHeure = "  " & CStr(i) & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(j).TeHTemp = HeFoTe
            i = i + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next
        FormaterHeure(HeureLever, HeureCoucher)
        TBi(14).TeLever = HeFo1
        TBi(14).TeCoucher = HeFo2
        ' Third block: rows 28 to 41, filling CooTbi(4).
        TBi(28).TeDate = "21Fev./21Oct."
        TBi(28).TeDeclinaison = "-10°48'16''"
        CosAnho = -(TanLat * Tan(DecliFevOct))
        HeureLever = ACos(CosAnho) * (180 / PI)
        HeureCoucher = CDbl(360 - (ACos(CosAnho) * (180 / PI)))
        CooTbi(4).LeverDEG = HeureLever
        CooTbi(4).CoucherDEG = HeureCoucher
        CooTbi(2).Décli = -DecliAvrAou
        CooTbi(4).Lever = CDbl(PI - (HeureLever * (PI / 180)))
        CooTbi(4).Coucher = -(HeureCoucher * (PI / 180) - PI)
        If flagGreenwich Then
            HeureLever = HeureLever + LongiDegre
            HeureCoucher = HeureCoucher + LongiDegre
            CooTbi(4).LeverDEG = HeureLever
            CooTbi(4).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = (HeureCoucher - HeureLever)
        incHeure = DeltaCoucherLever / 12
        i = 0
        HeureTemporaire = HeureLever
        For j = 29 To 41
            TBi(j).TeDate = "*"
            TBi(j).TeHeure = CStr(i) & "  H.t."
            If i < 10 Then TBi(j).TeHeure = "  " & CStr(i) & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(j).TeHTemp = HeFoTe
            i = i + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next
        FormaterHeure(HeureLever, HeureCoucher)
        TBi(28).TeLever = HeFo1
        TBi(28).TeCoucher = HeFo2
        ' Fourth block: rows 42 to 55, filling CooTbi(3). At zero declination CosAnho is 0, so
        ' rise and set fall at 90 and 270 degrees for any latitude.
        TBi(42).TeDate = "20Mars/22Sept."
        TBi(42).TeDeclinaison = "0°00'00''"
        CosAnho = -(TanLat * Tan(DecliMarSep))
        HeureLever = ACos(CosAnho) * (180 / PI)
        HeureCoucher = CDbl(360 - (ACos(CosAnho) * (180 / PI)))
        CooTbi(3).LeverDEG = HeureLever
        CooTbi(3).CoucherDEG = HeureCoucher
        CooTbi(3).Décli = -DecliMarSep
        CooTbi(3).Lever = CDbl(PI - (HeureLever * (PI / 180)))
        CooTbi(3).Coucher = -(HeureCoucher * (PI / 180) - PI)
        If flagGreenwich Then
            HeureLever = HeureLever + LongiDegre
            HeureCoucher = HeureCoucher + LongiDegre
            CooTbi(3).LeverDEG = HeureLever
            CooTbi(3).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = (HeureCoucher - HeureLever)
        incHeure = DeltaCoucherLever / 12
        i = 0
        HeureTemporaire = HeureLever
        For j = 43 To 55
            TBi(j).TeDate = "*"
            TBi(j).TeHeure = CStr(i) & "  H.t."
            If i < 10 Then TBi(j).TeHeure = "  " & CStr(i) & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(j).TeHTemp = HeFoTe
            i = i + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next
        FormaterHeure(HeureLever, HeureCoucher)
        TBi(42).TeLever = HeFo1
        TBi(42).TeCoucher = HeFo2
        ' Fifth block: rows 56 to 69, filling CooTbi(2).
        TBi(56).TeDate = "21Avr./22Août"
        TBi(56).TeDeclinaison = "+11°59'04''"
        CosAnho = -(TanLat * Tan(DecliAvrAou))
        HeureLever = ACos(CosAnho) * (180 / PI)
        HeureCoucher = CDbl(360 - (ACos(CosAnho) * (180 / PI)))
        CooTbi(2).LeverDEG = HeureLever
        CooTbi(2).CoucherDEG = HeureCoucher
        CooTbi(4).Décli = -DecliFevOct
        CooTbi(2).Lever = CDbl(PI - (HeureLever * (PI / 180)))
        CooTbi(2).Coucher = -(HeureCoucher * (PI / 180) - PI)
        If flagGreenwich Then
            HeureLever = HeureLever + LongiDegre
            HeureCoucher = HeureCoucher + LongiDegre
            CooTbi(2).LeverDEG = HeureLever
            CooTbi(2).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = (HeureCoucher - HeureLever)
        incHeure = DeltaCoucherLever / 12
        i = 0
        HeureTemporaire = HeureLever
        For j = 57 To 69
            TBi(j).TeDate = "*"
            TBi(j).TeHeure = CStr(i) & "  H.t."
            If i < 10 Then TBi(j).TeHeure = "  " & CStr(i) & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(j).TeHTemp = HeFoTe
            i = i + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next
        FormaterHeure(HeureLever, HeureCoucher)
        TBi(56).TeLever = HeFo1
        TBi(56).TeCoucher = HeFo2
        ' Sixth block: rows 70 to 83, filling CooTbi(1).
        TBi(70).TeDate = "21Mai/22Juil."
        TBi(70).TeDeclinaison = "+20°19'29''"
        CosAnho = -(TanLat * Tan(DecliMaiJuil))
        HeureLever = ACos(CosAnho) * (180 / PI)
        HeureCoucher = CDbl(360 - (ACos(CosAnho) * (180 / PI)))
        CooTbi(1).LeverDEG = HeureLever
        CooTbi(1).CoucherDEG = HeureCoucher
        CooTbi(5).Décli = -DecliJanNov
        CooTbi(1).Lever = CDbl(PI - (HeureLever * (PI / 180)))
        CooTbi(1).Coucher = -(HeureCoucher * (PI / 180) - PI)
        If flagGreenwich Then
            HeureLever = HeureLever + LongiDegre
            HeureCoucher = HeureCoucher + LongiDegre
            CooTbi(1).LeverDEG = HeureLever
            CooTbi(1).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = (HeureCoucher - HeureLever)
        incHeure = DeltaCoucherLever / 12
        i = 0
        HeureTemporaire = HeureLever
        For j = 71 To 83
            TBi(j).TeDate = "*"
            TBi(j).TeHeure = CStr(i) & "  H.t."
            If i < 10 Then TBi(j).TeHeure = "  " & CStr(i) & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(j).TeHTemp = HeFoTe
            i = i + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next
        FormaterHeure(HeureLever, HeureCoucher)
        TBi(70).TeLever = HeFo1
        TBi(70).TeCoucher = HeFo2
        ' Last block: rows 84 to 97, filling CooTbi(0).
        TBi(84).TeDate = "21Juin"
        TBi(84).TeDeclinaison = "+23°26'03''"
        CosAnho = -(TanLat * Tan(DecliJuin))
        HeureLever = ACos(CosAnho) * (180 / PI)
        HeureCoucher = CDbl(360 - (ACos(CosAnho) * (180 / PI)))
        CooTbi(0).LeverDEG = HeureLever
        CooTbi(0).CoucherDEG = HeureCoucher
        CooTbi(6).Décli = -DecliDec
        CooTbi(0).Lever = CDbl(PI - (HeureLever * (PI / 180)))
        CooTbi(0).Coucher = -(HeureCoucher * (PI / 180) - PI)
        If flagGreenwich Then
            HeureLever = HeureLever + LongiDegre
            HeureCoucher = HeureCoucher + LongiDegre
            CooTbi(0).LeverDEG = HeureLever
            CooTbi(0).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = (HeureCoucher - HeureLever)
        incHeure = DeltaCoucherLever / 12
        i = 0
        HeureTemporaire = HeureLever
        For j = 85 To 97
            TBi(j).TeDate = "*"
            TBi(j).TeHeure = CStr(i) & "  H.t."
            If i < 10 Then TBi(j).TeHeure = "  " & CStr(i) & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(j).TeHTemp = HeFoTe
            i = i + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next
        FormaterHeure(HeureLever, HeureCoucher)
        TBi(84).TeLever = HeFo1
        TBi(84).TeCoucher = HeFo2

        ' This is an exact text match on the label. Any other text calls no drawing routine,
        ' although both tables are already filled and flagHeuresDiversesFait is still set below.
        If frmParamCadran.lblWE.Text = "Est" Then
            If flagSud Then
                SUDestHeuresTEMPORAIRES()
                SUDestHeuresBABYLONIQUES()
                SUDestHeuresITALIQUES()
            End If
            If flagMatin Then
                SUDestHeuresTEMPORAIRESest()
                SUDestHeuresBABYLONIQUESest()
                SUDestHeuresITALIQUESest()
            End If
        End If
        If frmParamCadran.lblWE.Text = "Ouest" Then
            If flagSud Then
                SUDouestHeuresTEMPORAIRES()
                SUDouestHeuresBABYLONIQUES()
                SUDouestHeuresITALIQUES()
            End If
            If flagSoir Then
                SUDouestHeuresTEMPORAIRESouest()
                SUDouestHeuresBABYLONIQUESouest()
                SUDouestHeuresITALIQUESouest()
            End If
        End If
        flagHeuresDiversesFait = True
    End Sub
    ''' <summary>
    ''' Traces the temporary-hour lines on the dial. For each hour it samples declinations from
    ''' −Epsilon to +Epsilon and projects each sample through the style geometry. Points outside the
    ''' horizon or frame limits are either rejected or zeroed, and the results are stored in HTempo
    ''' in one of two layouts chosen by ValLATITUDE.
    ''' </summary>
    Private Sub SUDestHeuresTEMPORAIRES()
        Dim Lev, Couch As Double
        ' This local named Tan shadows Math.Tan inside the method, hence the fully qualified
        ' System.Math.Tan calls; it holds tan(latitude).
        Dim Tan As Double = System.Math.Tan(RécupLat)
        ' Start of the sweep: −Epsilon converted from grads to radians.
        Dim Eps As Double = -Epsilon * (PI / 200)
        Dim Eps2 As Double
        Dim DeltaCoucherLevHT As Double
        Dim AngleHoraire As Double
        Dim i, HeurTemp As Integer
        Dim RdT1d, Xprovi As Double
        'sous réserve============================================
        Dim xz As Double
        Dim ANHO1 As Double
        Dim Ra1 As Double
        Dim RdT1 As Double
        Dim PosStyleCalc, PosXstyle As Double
        Dim Valx As Single
        Dim flagHTfait As Boolean
        'sous réserve============================================
        If ValLATITUDE <= 58 Then
            ' Rows are indexed by hour, and columns 0 to 2 are available. Column 0 receives the
            ' first accepted point and column 1 the last. ReDim resets all of them to zero first.
            ReDim HTempo(13, 2)
            HeurTemp = 0
            Do
                flagHTfait = False
                For i = 0 To 188
                    ' 188 steps of 0.25° span 47° from the start. The last sample, i = 188, is
                    ' then forced to +Epsilon so the sweep ends exactly at the opposite extreme.
                    Eps2 = Eps + 0.25 * (PI / 180) * i
                    If i = 188 Then Eps2 = Epsilon * (PI / 200)
                    ' There is no minus sign here, unlike SUDHeuresAnciennes. Since acos(−x) =
                    ' 180° − acos(x), Lev equals 180° minus that routine's rise value for the same
                    ' declination.
                    CosAnho = Tan * System.Math.Tan(Eps2)
                    Lev = ACos(CosAnho) * (180 / PI)
                    Couch = CDbl(360 - (ACos(CosAnho) * (180 / PI)))
                    DeltaCoucherLevHT = (Math.Abs(Couch - Lev) / 12)
                    ' Hour HeurTemp lies HeurTemp twelfths of the way from Lev to Couch. For
                    ' example, Lev 64.31° and Couch 295.69° give 19.28° per hour, putting hour 3
                    ' at 122.15°, which is then converted to radians.
                    AngleHoraire = ((Lev * (PI / 180)) + (DeltaCoucherLevHT * HeurTemp * (PI / 180)))
                    ' Once the hour angle passes LGmaxRad, the rest of this hour's sweep is
                    ' dropped; points already stored remain.
                    If AngleHoraire > LGmaxRad Then
                        Exit For
                    End If
                    CotAnHo = 1 / System.Math.Tan(AngleHoraire)
                    ' The direction of the hour line on the dial comes from the shared CosLat,
                    ' SinLat, CosDec and SinDec fields. Atan keeps Atab within ±90°.
                    TanAtab = CosLat / (-CosDec * CotAnHo + -SinDec * SinLat)
                    Atab = System.Math.Atan(TanAtab)
                    ' Origine is in degrees, so the bearing is formed in degrees and converted to
                    ' radians afterwards.
                    Gisement = Origine - (Atab * (180 / PI))
                    Gisement = Gisement * (PI / 180)
                    ' Sets the minimum distance from the centre for a point to be kept.
                    ' DeltaHorizon is stretched by 1/cos(Atab) along slanted lines and then
                    ' reduced by BordBas.
                    LimiteHorizon = System.Math.Abs(DeltaHorizon / System.Math.Cos(Atab)) - BordBas
                    'sous réserve================================================================
                    ANHO1 = AtSst - Atab
                    xz = SousStyleinac * System.Math.Sin(ANHO1)
                    Ra1 = SousStyleinac * System.Math.Cos(ANHO1)
                    ' RdT1 is the hypotenuse of xz, the offset across the sub-style, and the style
                    ' length StyleDroitinac.
                    RdT1 = Math.Sqrt(System.Math.Pow(System.Math.Abs(xz), 2) + System.Math.Pow(StyleDroitinac, 2))
                    PosXstyle = System.Math.Abs(System.Math.Atan(RdT1 / Ra1))
                    ' When the style position and the bearing differ by at least a right angle,
                    ' the angle is taken from the other side as PI minus its value.
                    If System.Math.Abs((RécupPosStyle * (PI / 180)) - Gisement) >= PI / 2 Then
                        PosXstyle = PI - PosXstyle
                    End If
                    PosStyleCalc = PosXstyle + Eps2
                    ' Distance of the sample from the centre along the hour line. The style angle
                    ' is tilted by the current declination Eps2, its tangent is scaled by RdT1,
                    ' and Ra1 is added.
                    RdT1d = (RdT1 * Math.Tan(PosStyleCalc)) + Ra1
                    ' Xprovi and Valx serve only the frame tests: horizontal position against the
                    ' left and right borders, and vertical extent against YcentreINAC.
                    Xprovi = XcentreINAC + RdT1d * System.Math.Sin(Atab)
                    Valx = Math.Abs(CSng(RdT1d * Math.Cos(Gisement)))
                    'sous réserve================================================================
                    If flagHTfait = False Then
                        If RdT1d < LimiteHorizon Then
                            HTempo(HeurTemp, 0).NH = Nothing
                            HTempo(HeurTemp, 0).x1 = 0
                            HTempo(HeurTemp, 0).y1 = 0
                            GoTo premier_0
                        End If
                        'sous réserve===================================================
                        If Xprovi <= 0 - BordGauche Or Xprovi >= LargeurCadre + BordDroitCadre Then
                            HTempo(HeurTemp, 0).NH = Nothing
                            HTempo(HeurTemp, 0).x1 = 0
                            HTempo(HeurTemp, 0).y1 = 0
                            GoTo premier_0
                        End If
                        If Valx > YcentreINAC Then
                            HTempo(HeurTemp, 0).NH = Nothing
                            HTempo(HeurTemp, 0).x1 = 0
                            HTempo(HeurTemp, 0).y1 = 0
                            GoTo premier_0
                        End If
                        If RdT1d + Ra1 < 0 Then
                            HTempo(HeurTemp, 0).NH = Nothing
                            HTempo(HeurTemp, 0).x1 = 0
                            HTempo(HeurTemp, 0).y1 = 0
                            GoTo premier_0
                        End If

                        ' The first accepted point goes to column 0 and flagHTfait turns on. The
                        ' phase-two block then runs in this same iteration, so column 1 starts
                        ' equal to column 0.
                        HTempo(HeurTemp, 0).NH = CStr(HeurTemp)
                        HTempo(HeurTemp, 0).x1 = CSng((RdT1d * System.Math.Sin(Gisement)) + XcentreINAC)
                        HTempo(HeurTemp, 0).y1 = CSng((RdT1d * System.Math.Cos(Gisement)) + YcentreINAC)
                        If flagHTfait = False Then flagHTfait = True
premier_0:
                    End If
                    ' Phase two: each later sample overwrites column 1 until one fails a test,
                    ' which ends this hour's sweep. These tests match phase one except that the
                    ' last one compares RdT1d alone with 0.
                    If flagHTfait = True Then
                        If AngleHoraire > LGmaxRad Then Exit For
                        If RdT1d < LimiteHorizon Then Exit For
                        If Xprovi <= 0 - BordGauche Or Xprovi >= LargeurCadre + BordDroitCadre Then Exit For
                        If Valx > YcentreINAC Then Exit For
                        If RdT1d < 0 Then Exit For
                        HTempo(HeurTemp, 1).NH = CStr(HeurTemp)
                        HTempo(HeurTemp, 1).x2 = CSng((RdT1d * System.Math.Sin(Gisement)) + XcentreINAC)
                        HTempo(HeurTemp, 1).y2 = CSng((RdT1d * System.Math.Cos(Gisement)) + YcentreINAC)
                        ' Nx and Ny copy the last accepted end.
                        HTempo(HeurTemp, 1).Nx = HTempo(HeurTemp, 1).x2
                        HTempo(HeurTemp, 1).Ny = HTempo(HeurTemp, 1).y2
                    End If

                Next
                HeurTemp = HeurTemp + 1
            Loop Until HeurTemp > 12
            ' A line whose ends coincide is cleared so nothing is drawn for it. This covers a
            ' single accepted sample, and also no accepted sample, since both ends are then zero.
            For HeurTemp = 0 To 12
                If HTempo(HeurTemp, 0).x1 = HTempo(HeurTemp, 1).x2 And HTempo(HeurTemp, 0).y1 = HTempo(HeurTemp, 1).y2 Then
                    HTempo(HeurTemp, 0).NH = Nothing
                    HTempo(HeurTemp, 0).x1 = 0
                    HTempo(HeurTemp, 0).y1 = 0
                    HTempo(HeurTemp, 1).NH = Nothing
                    HTempo(HeurTemp, 1).x2 = 0
                    HTempo(HeurTemp, 1).y2 = 0
                End If
            Next
        End If
        ' Above 58 the sweep keeps going past rejected samples and zeroes them instead; only
        ' LGmaxRad, or the hour-0 frame case below, ends it early.
        If ValLATITUDE > 58 Then
            ' Columns 0 to 188 hold the samples by index i. Column 188 also carries NH, Nx and Ny
            ' for the whole hour.
            ReDim HTempo(13, 189)
            HeurTemp = 0
            Do
                flagHTfait = False
                For i = 0 To 188
                    Eps2 = Eps + 0.25 * (PI / 180) * i
                    If i = 188 Then Eps2 = Epsilon * (PI / 200)
                    'sous réserve================================================================

                    CosAnho = Tan * System.Math.Tan(Eps2)
                    Lev = ACos(CosAnho) * (180 / PI)
                    Couch = CDbl(360 - (ACos(CosAnho) * (180 / PI)))
                    DeltaCoucherLevHT = (Math.Abs(Couch - Lev) / 12)
                    AngleHoraire = ((Lev * (PI / 180)) + (DeltaCoucherLevHT * HeurTemp * (PI / 180)))
                    If AngleHoraire > LGmaxRad Then
                        Exit For
                    End If
                    CotAnHo = 1 / System.Math.Tan(AngleHoraire)
                    TanAtab = CosLat / (-CosDec * CotAnHo + -SinDec * SinLat)
                    Atab = System.Math.Atan(TanAtab)
                    Gisement = Origine - (Atab * (180 / PI))
                    Gisement = Gisement * (PI / 180)
                    LimiteHorizon = System.Math.Abs(DeltaHorizon / System.Math.Cos(Atab)) - BordBas
                    'sous réserve================================================================
                    ANHO1 = AtSst - Atab
                    xz = SousStyleinac * System.Math.Sin(ANHO1)
                    Ra1 = SousStyleinac * System.Math.Cos(ANHO1)
                    RdT1 = Math.Sqrt(System.Math.Pow(System.Math.Abs(xz), 2) + System.Math.Pow(StyleDroitinac, 2))
                    PosXstyle = System.Math.Abs(System.Math.Atan(RdT1 / Ra1))
                    If System.Math.Abs((RécupPosStyle * (PI / 180)) - Gisement) >= PI / 2 Then
                        PosXstyle = PI - PosXstyle
                    End If
                    PosStyleCalc = PosXstyle + Eps2
                    RdT1d = (RdT1 * Math.Tan(PosStyleCalc)) + Ra1
                    Xprovi = XcentreINAC + RdT1d * System.Math.Sin(Atab)
                    Valx = Math.Abs(CSng(RdT1d * Math.Cos(Gisement)))

                    ' NH, Nx and Ny in column 188 are rewritten on every sample before any test.
                    ' They therefore end as the last sample reached, even if that sample's x1/y1
                    ' are later zeroed.
                    HTempo(HeurTemp, 188).NH = CStr(HeurTemp)
                    HTempo(HeurTemp, i).x1 = CSng((RdT1d * System.Math.Sin(Gisement)) + XcentreINAC)
                    HTempo(HeurTemp, i).y1 = CSng((RdT1d * System.Math.Cos(Gisement)) + YcentreINAC)
                    HTempo(HeurTemp, 188).Nx = CSng((RdT1d * System.Math.Sin(Gisement)) + XcentreINAC)
                    HTempo(HeurTemp, 188).Ny = CSng((RdT1d * System.Math.Cos(Gisement)) + YcentreINAC)

                    ' Each failing test zeroes only this sample's x1 and y1; several may apply to
                    ' the same sample without changing the outcome.
                    If RdT1d < LimiteHorizon Then
                        HTempo(HeurTemp, i).x1 = 0
                        HTempo(HeurTemp, i).y1 = 0
                    End If
                    'sous réserve================================================================
                    If Valx > YcentreINAC Then
                        HTempo(HeurTemp, i).x1 = 0
                        HTempo(HeurTemp, i).y1 = 0
                    End If
                    If RdT1d + Ra1 < 0 Then
                        HTempo(HeurTemp, i).x1 = 0
                        HTempo(HeurTemp, i).y1 = 0
                    End If
                    If Xprovi <= 0 - BordGauche Or Xprovi >= LargeurCadre + BordDroitCadre Then
                        HTempo(HeurTemp, i).x1 = 0
                        HTempo(HeurTemp, i).y1 = 0
                    End If
                    ' For hour 0, the first sample at or beyond LargeurCadre is replaced by the
                    ' previous sample, or by itself when i is 0. That point also becomes the Nx/Ny
                    ' end, and the sweep for hour 0 stops there.
                    If HeurTemp = 0 And Xprovi >= LargeurCadre Then
                        HTempo(HeurTemp, i).x1 = HTempo(HeurTemp, Math.Max(i - 1, 0)).x1
                        HTempo(HeurTemp, i).y1 = HTempo(HeurTemp, Math.Max(i - 1, 0)).y1
                        HTempo(HeurTemp, 188).Nx = HTempo(HeurTemp, i).x1
                        HTempo(HeurTemp, 188).Ny = HTempo(HeurTemp, i).y1
                        Exit For
                    End If
                Next
                ' Advances to the next temporary hour; the Do loop covers hours 0 through 12.
                HeurTemp = HeurTemp + 1
            Loop Until HeurTemp > 12
        End If
    End Sub
End Class
