' Builds a southern-hemisphere table of unequal (temporary) hours for seven reference
' declinations, then traces the temporary-hour lines onto the dial plane. HeuresAnciennesHémiSUD
' fills TBi with text rows (rise, set and the thirteen boundaries from rise to set) and fills
' CooTbi with rise/set angles. It then calls the temporary, Babylonian and Italian routines chosen
' by the orientation flags, and finally sets flagHeuresDiversesFait. HeuresTemporairesHEMISUD
' sweeps the declination from -Epsilon to +Epsilon for each hour 0 to 12 and projects each sample
' into HTempo. At or below 58° of latitude it keeps straight segments; above that it keeps one
' point per sample as a curve.
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports WindowsApplication1

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

#Region "Heures Anciennes HémiSUD"
    ''' <summary>
    ''' Each of the seven blocks below follows the same recipe: compute the rise hour angle from the
    ''' latitude and one declination, split the daylight arc into twelve equal parts, and write a
    ''' header row plus thirteen boundary rows into TBi. The blocks use shared class fields
    ''' (CosAnho, HeureLever, HeureCoucher, DeltaCoucherLever, incHeure, HeureTemporaire), so each
    ''' block must finish reading them before the next block overwrites them.
    ''' </summary>
    Private Sub HeuresAnciennesHémiSUD()
        ' All seven declinations are converted up front because some blocks write the Décli of a
        ' CooTbi slot filled by another block (the December block sets CooTbi(0).Décli from
        ' DecliJuin). Those cross-assignments would read stale values if the conversions were
        ' spread across the blocks.
        DecliDec = JP_DECE * JP_GR
        DecliJanNov = JP_JAN_NOV * JP_GR
        DecliFevOct = JP_FEV_OCT * JP_GR
        DecliMarSep = JP_MAR_SEP * JP_GR
        DecliAvrAou = JP_AVR_AOU * JP_GR
        DecliMaiJuil = JP_MAI_JUIL * JP_GR
        DecliJuin = JP_JUIN * JP_GR

        Dim II As Integer
        Dim LogaTd As Integer
        ' correction de la longitude par Greenwich
        Dim TE As Double
        ' TE is added to both rise and set only when flagGreenwich is set. It shifts the displayed
        ' hours but never changes the length of the day.
        TE = Longitude * JP_RDD
        ' la Tangente de la Latitude RADIANS
        Dim LaTy As Double
        Dim TanLat As Double
        LaTy = RécupLat
        ' RécupLat is passed directly to Tan, so it is treated as radians here. Every block below
        ' reuses TanLat.
        TanLat = System.Math.Tan(LaTy)

        upCooTbi = 7
        ' CooTbi gets slots 0 to 7. Slot 6 holds the December solstice, slot 0 the June solstice,
        ' and the other dates fall in between in declination order.
        ReDim CooTbi(upCooTbi)

        '--------------------------------------------------------------------------------
        ' ANCIENNE TABLE DES  14 heures  INEGALES      HEMISUD 
        ' TBi()
        '--------------------------------------------------------------------------------
        upTBi = 97
        ' The 98 rows (0 to 97) form seven blocks of 14: a header row at 0, 14, 28, 42, 56, 70 and
        ' 84, followed by thirteen hour rows (0 to 12 H.t.).
        ReDim TBi(upTBi)

        ' la déclinaison POUR LE SOLSTICE D'hiver
        TBi(0).TeDate = "21Dec."
        TBi(0).TeDeclinaison = "-23°26'03''"

        ' Gives the cosine of the rise hour angle as -tan(lat)·tan(dec). If the product falls
        ' outside [-1, 1] (sun never rises or never sets), Acos returns NaN, and the NaN flows
        ' into every value of this block.
        CosAnho = -(TanLat * System.Math.Tan(DecliDec))

        HeureLever = System.Math.Acos(CosAnho) * JP_RDD
        ' Sunset mirrors sunrise around 180°. With a rise angle of 70°, the set angle is 290° and
        ' the daylight span is 220°.
        HeureCoucher = 360 - System.Math.Acos(CosAnho) * JP_RDD
        CooTbi(6).LeverDEG = HeureLever
        CooTbi(6).CoucherDEG = HeureCoucher
        ' Slot 0 is the June slot, so this December block also supplies the negated June
        ' declination. Each slot ends up with the negated declination of its own date, even though
        ' the write happens in another block.
        CooTbi(0).Décli = -DecliJuin
        ' The radian values are stored before any Greenwich shift. Lever = π − H and Coucher = H −
        ' π, so Coucher is always −Lever. For H = 90°, Lever is π/2 and Coucher is −π/2.
        CooTbi(6).Lever = JP_Pi - (HeureLever * JP_DDR)
        CooTbi(6).Coucher = -(HeureCoucher * JP_DDR - JP_Pi)
        ' Only the degree fields are overwritten with the shifted values; the radian Lever/Coucher
        ' stay unshifted.
        If flagGreenwich Then
            HeureLever = HeureLever + TE
            HeureCoucher = HeureCoucher + TE

            CooTbi(6).LeverDEG = HeureLever
            CooTbi(6).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = HeureCoucher - HeureLever

        ' One twelfth of daylight is one temporary hour. For a 220° day each step is about 18.33°,
        ' so the thirteen boundaries run from the rise to the set inclusive.
        incHeure = DeltaCoucherLever / 12

        LogaTd = 0
        HeureTemporaire = HeureLever

        ' saisie des heures temporaires
        For II = 1 To 13
            TBi(II).TeDate = "*"
            TBi(II).TeHeure = CStr(LogaTd) & "  H.t."
            ' Two leading spaces keep single-digit hour labels aligned with the labels 10 to 12.
            If LogaTd < 10 Then TBi(II).TeHeure = "  " & CStr(LogaTd) & "  H.t."
            ' The formatted text is read from HeFoTe right after the call, so nothing may run
            ' between the call and the assignment below.
            FormaterTemporaire(HeureTemporaire)
            TBi(II).TeHTemp = HeFoTe
            LogaTd = LogaTd + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next II

        ' HeFo1 and HeFo2 are read immediately after this call to fill the block's header row.
        FormaterHeure(HeureLever, HeureCoucher)

        TBi(0).TeLever = HeFo1
        TBi(0).TeCoucher = HeFo2

        ' la déclinaison POUR LES ÉQUINOXJAN/FEV/NOV/OCT
        TBi(14).TeDate = "21Jan./22Nov."
        TBi(14).TeDeclinaison = "-20°04'44''"

        ' The same recipe as the December block, for January/November; the results go to CooTbi
        ' slot 5 and TBi rows 14 to 27.
        CosAnho = -(TanLat * System.Math.Tan(DecliJanNov))

        HeureLever = System.Math.Acos(CosAnho) * JP_RDD
        HeureCoucher = 360 - System.Math.Acos(CosAnho) * JP_RDD
        CooTbi(5).LeverDEG = HeureLever
        CooTbi(5).CoucherDEG = HeureCoucher
        CooTbi(1).Décli = -DecliMaiJuil
        CooTbi(5).Lever = JP_Pi - (HeureLever * JP_DDR)
        CooTbi(5).Coucher = -(HeureCoucher * JP_DDR - JP_Pi)
        If flagGreenwich Then
            HeureLever = HeureLever + TE
            HeureCoucher = HeureCoucher + TE

            CooTbi(5).LeverDEG = HeureLever
            CooTbi(5).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = HeureCoucher - HeureLever

        incHeure = DeltaCoucherLever / 12

        LogaTd = 0
        HeureTemporaire = HeureLever

        ' saisie des heures temporaires
        For II = 15 To 27
            TBi(II).TeDate = "*"
            TBi(II).TeHeure = CStr(LogaTd) & "  H.t."
            If LogaTd < 10 Then TBi(II).TeHeure = "  " & CStr(LogaTd) & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(II).TeHTemp = HeFoTe
            LogaTd = LogaTd + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next II

        FormaterHeure(HeureLever, HeureCoucher)

        TBi(14).TeLever = HeFo1
        TBi(14).TeCoucher = HeFo2

        ' la déclinaison POUR LE SOLSTICE MARS SEPT
        TBi(28).TeDate = "21Fev./21Oct."
        TBi(28).TeDeclinaison = "-10°48'16''"

        ' The February/October block feeds CooTbi slot 4 and rows 28 to 41.
        CosAnho = -(TanLat * System.Math.Tan(DecliFevOct))

        HeureLever = System.Math.Acos(CosAnho) * JP_RDD
        HeureCoucher = 360 - System.Math.Acos(CosAnho) * JP_RDD
        CooTbi(4).LeverDEG = HeureLever
        CooTbi(4).CoucherDEG = HeureCoucher
        CooTbi(2).Décli = -DecliAvrAou
        CooTbi(4).Lever = JP_Pi - (HeureLever * JP_DDR)
        CooTbi(4).Coucher = -(HeureCoucher * JP_DDR - JP_Pi)
        If flagGreenwich Then
            HeureLever = HeureLever + TE
            HeureCoucher = HeureCoucher + TE

            CooTbi(4).LeverDEG = HeureLever
            CooTbi(4).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = HeureCoucher - HeureLever

        incHeure = DeltaCoucherLever / 12

        LogaTd = 0
        HeureTemporaire = HeureLever

        ' saisie des heures temporaires
        For II = 29 To 41
            TBi(II).TeDate = "*"
            TBi(II).TeHeure = CStr(LogaTd) & "  H.t."
            If LogaTd < 10 Then TBi(II).TeHeure = "  " & CStr(LogaTd) & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(II).TeHTemp = HeFoTe
            LogaTd = LogaTd + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next II

        FormaterHeure(HeureLever, HeureCoucher)

        TBi(28).TeLever = HeFo1
        TBi(28).TeCoucher = HeFo2

        ' la déclinaison POUR LE SOLSTICE mar/sep
        TBi(42).TeDate = "20Mars/22Sept."
        TBi(42).TeDeclinaison = "0°00'00''"
        ' At zero declination tan(dec) is 0, so CosAnho is 0. This gives a rise angle of 90°, a
        ' set angle of 270°, a 180° day and 15° steps: the rows read 90°, 105° and so on up to
        ' 270°.
        CosAnho = -(TanLat * System.Math.Tan(DecliMarSep))

        HeureLever = System.Math.Acos(CosAnho) * JP_RDD
        HeureCoucher = 360 - System.Math.Acos(CosAnho) * JP_RDD
        CooTbi(3).LeverDEG = HeureLever
        CooTbi(3).CoucherDEG = HeureCoucher
        ' This is the only block whose Décli assignment targets its own slot, because the equinox
        ' sits in the middle slot 3.
        CooTbi(3).Décli = -DecliMarSep
        CooTbi(3).Lever = JP_Pi - (HeureLever * JP_DDR)
        CooTbi(3).Coucher = -(HeureCoucher * JP_DDR - JP_Pi)
        If flagGreenwich Then
            HeureLever = HeureLever + TE
            HeureCoucher = HeureCoucher + TE

            CooTbi(3).LeverDEG = HeureLever
            CooTbi(3).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = HeureCoucher - HeureLever

        incHeure = DeltaCoucherLever / 12

        LogaTd = 0
        HeureTemporaire = HeureLever

        ' saisie des heures temporaires
        For II = 43 To 55
            TBi(II).TeDate = "*"
            TBi(II).TeHeure = CStr(LogaTd) & "  H.t."
            If LogaTd < 10 Then TBi(II).TeHeure = "  " & CStr(LogaTd) & "  H.t."

            FormaterTemporaire(HeureTemporaire)
            TBi(II).TeHTemp = HeFoTe
            LogaTd = LogaTd + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next II

        FormaterHeure(HeureLever, HeureCoucher)

        TBi(42).TeLever = HeFo1
        TBi(42).TeCoucher = HeFo2

        ' la déclinaison POUR LA SAISON AVR/AOU
        TBi(56).TeDate = "21Avr./22Août"
        TBi(56).TeDeclinaison = "+11°59'04''"

        ' The April/August block feeds CooTbi slot 2 and rows 56 to 69; its Décli write goes to
        ' slot 4.
        CosAnho = -(TanLat * System.Math.Tan(DecliAvrAou))

        HeureLever = System.Math.Acos(CosAnho) * JP_RDD
        HeureCoucher = 360 - System.Math.Acos(CosAnho) * JP_RDD
        CooTbi(2).LeverDEG = HeureLever
        CooTbi(2).CoucherDEG = HeureCoucher
        CooTbi(4).Décli = -DecliFevOct
        CooTbi(2).Lever = JP_Pi - (HeureLever * JP_DDR)
        CooTbi(2).Coucher = -(HeureCoucher * JP_DDR - JP_Pi)
        If flagGreenwich Then
            HeureLever = HeureLever + TE
            HeureCoucher = HeureCoucher + TE

            CooTbi(2).LeverDEG = HeureLever
            CooTbi(2).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = HeureCoucher - HeureLever

        incHeure = DeltaCoucherLever / 12

        LogaTd = 0
        HeureTemporaire = HeureLever

        ' saisie des heures temporaires
        For II = 57 To 69
            TBi(II).TeDate = "*"
            TBi(II).TeHeure = CStr(LogaTd) & "  H.t."
            If LogaTd < 10 Then TBi(II).TeHeure = "  " & CStr(LogaTd) & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(II).TeHTemp = HeFoTe
            LogaTd = LogaTd + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next II

        FormaterHeure(HeureLever, HeureCoucher)

        TBi(56).TeLever = HeFo1
        TBi(56).TeCoucher = HeFo2

        ' la déclinaison POUR LE SOLSTICE NOV/MAR
        TBi(70).TeDate = "21Mai/22Juil."
        TBi(70).TeDeclinaison = "+20°19'29''"
        ' The May/July block feeds CooTbi slot 1 and rows 70 to 83; its Décli write goes to slot
        ' 5.
        CosAnho = -(TanLat * System.Math.Tan(DecliMaiJuil))

        HeureLever = System.Math.Acos(CosAnho) * JP_RDD
        HeureCoucher = 360 - System.Math.Acos(CosAnho) * JP_RDD
        CooTbi(1).LeverDEG = HeureLever
        CooTbi(1).CoucherDEG = HeureCoucher
        CooTbi(5).Décli = -DecliJanNov
        CooTbi(1).Lever = JP_Pi - (HeureLever * JP_DDR)
        CooTbi(1).Coucher = -(HeureCoucher * JP_DDR - JP_Pi)
        If flagGreenwich Then
            HeureLever = HeureLever + TE
            HeureCoucher = HeureCoucher + TE

            CooTbi(1).LeverDEG = HeureLever
            CooTbi(1).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = HeureCoucher - HeureLever

        incHeure = DeltaCoucherLever / 12

        LogaTd = 0
        HeureTemporaire = HeureLever

        ' saisie des heures temporaires 
        For II = 71 To 83
            TBi(II).TeDate = "*"
            TBi(II).TeHeure = CStr(LogaTd) & "  H.t."
            If LogaTd < 10 Then TBi(II).TeHeure = "  " & CStr(LogaTd) & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(II).TeHTemp = HeFoTe
            LogaTd = LogaTd + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next II

        FormaterHeure(HeureLever, HeureCoucher)

        TBi(70).TeLever = HeFo1
        TBi(70).TeCoucher = HeFo2

        'la déclinaison POUR LE SOLSTICE DEC/JUIN
        TBi(84).TeDate = "21Juin"
        TBi(84).TeDeclinaison = "+23°26'03''"

        ' The June block feeds CooTbi slot 0 and the last header row 84.
        CosAnho = -(TanLat * System.Math.Tan(DecliJuin))

        HeureLever = System.Math.Acos(CosAnho) * JP_RDD
        HeureCoucher = 360 - System.Math.Acos(CosAnho) * JP_RDD
        CooTbi(0).LeverDEG = HeureLever
        CooTbi(0).CoucherDEG = HeureCoucher
        CooTbi(6).Décli = -DecliDec
        CooTbi(0).Lever = JP_Pi - (HeureLever * JP_DDR)
        CooTbi(0).Coucher = -(HeureCoucher * JP_DDR - JP_Pi)
        If flagGreenwich Then
            HeureLever = HeureLever + TE
            HeureCoucher = HeureCoucher + TE

            CooTbi(0).LeverDEG = HeureLever
            CooTbi(0).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = HeureCoucher - HeureLever

        incHeure = DeltaCoucherLever / 12

        LogaTd = 0
        HeureTemporaire = HeureLever

        ' saisie des heures temporaires
        For II = 85 To upTBi
            TBi(II).TeDate = "*"
            TBi(II).TeHeure = CStr(LogaTd) & "  H.t."
            If LogaTd < 10 Then TBi(II).TeHeure = "  " & CStr(LogaTd) & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(II).TeHTemp = HeFoTe
            LogaTd = LogaTd + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next II

        FormaterHeure(HeureLever, HeureCoucher)

        TBi(84).TeLever = HeFo1
        TBi(84).TeCoucher = HeFo2

        ' ajout 25 février 2O11
        If flagSud Then
            HeuresTemporairesHEMISUD()
            HeuresBabyloniquesHEMISUD()
            HeuresItaliquesHEMISUD()
        End If
        If flagMéridional Then
            HeuresTemporairesHEMISUD()
            HeuresBabyloniquesHEMISUD()
            HeuresItaliquesHEMISUD()
        End If
        If flagAustral Then
            ' The AUSTRAL variants replace the HEMISUD ones only for this flag. The other flags
            ' can still add their own sets of routines.
            HeuresTemporairesAUSTRAL()
            HeuresBabyloniquesAUSTRAL()
            HeuresItaliquesAUSTRAL()
        End If
        ' Morning/evening (EST/OUEST) variants are used only when the two-range mode is off and
        ' flagMatinSoir is set; flagMatin and flagSoir can each add one side.
        If Not flagTBI2plages And flagMatinSoir Then
            If flagMatin Then
                HeuresTemporairesHEMISUDEST()
                HeuresBabyloniquesHEMISUDEST()
                HeuresItaliquesHEMISUDEST()
            End If
            If flagSoir Then
                HeuresTemporairesHEMISUDOUEST()
                HeuresBabyloniquesHEMISUDOUEST()
                HeuresItaliquesHEMISUDOUEST()
            End If
        End If
        ' The two-range mode uses separate 2plages variants and does not depend on flagMatinSoir.
        If flagTBI2plages Then
            If flagMatin Then
                HeuresTemporairesHEMISUDEST2plages()
                HeuresBabyloniquesHEMISUDEST2plages()
                HeuresItaliquesHEMISUDEST2plages()
            End If
            If flagSoir Then
                HeuresTemporairesHEMISUDOUEST2plages()
                HeuresBabyloniquesHEMISUDOUEST2plages()
                HeuresItaliquesHEMISUDOUEST2plages()
            End If
        End If

        ' Set last, after every selected routine has returned.
        flagHeuresDiversesFait = True

    End Sub
#End Region

#Region "Heures Temporaires Test HEMISUD"
    ''' <summary>
    ''' Fills HTempo with dial-plane coordinates for temporary hours 0 to 12. For each hour it
    ''' samples 189 declinations from -Epsilon to +Epsilon, turns each into an hour angle and a
    ''' direction (Gisement), and gives a distance (HtTemp) from the construction values Sst, Sd,
    ''' AtSst and Origine. It keeps only points inside the LimiteHorizon/LimRDec limits.
    ''' </summary>
    Private Sub HeuresTemporairesHEMISUD()

        Dim Solstice1 As Double
        Dim Solstice2 As Double
        Dim LaTy As Double
        Dim TanLat As Double
        Dim E0 As Double
        Dim arTemp As Double
        Dim TiSud As Double
        Dim DeSud As Double
        Dim HtTemp As Double
        Dim dSol7 As Double
        Dim Sous As Double
        Dim dSoust As Double
        Dim dSousTg As Double
        Dim Hsous As Double
        Dim A7 As Double
        Dim AA As Double
        Dim HT As Integer
        Dim Nh As Integer

        Dim Compt As Boolean

        ' récupérer LaTx dans RécupLat et calcul TanLat
        LaTy = RécupLat
        ' LaTy * JP_RDD is compared with 58 below, so exactly one of the two branches runs.
        ' Negative latitudes always take the first branch.
        TanLat = System.Math.Tan(LaTy)

        ' écliptic à l'instant de base en radians
        E0 = -Epsilon * JP_GR

        ' la Latitude/Horizon est inférieure ou <= 58. Cas du Croissant

        '--------------------------------------------
        ' LaTy < 58 > LaTx      1ère partie
        '--------------------------------------------

        If LaTy * JP_RDD <= 58 Then
            ' This straight-line layout keeps only two points per hour: column 0 for the first
            ' accepted sample and column 1 for the last accepted one.
            ReDim HTempo(13, 2)
            HT = 0  ' GROS Compteur des Douzaine HEURES - Cas du Croissant

            ' Each pass traces one temporary hour. An Exit Do inside the inner loop leaves only
            ' the Nh sweep, so the next hour still gets processed.
            Do While HT <= 12   ' GROS Compteur des Douzaine HEURES - Cas du Croissant
                ' Compt stays False until the first sample lands inside the limits. After that, a
                ' sample that falls outside the limits ends the sweep, so each hour keeps one
                ' unbroken run.
                Compt = False
                Nh = 0

                ' 130728 ajout du système heures croissantes 
                Do While Nh <= 188
                    ' A fixed step per sample starting at -Epsilon. Nh = 188 is forced to exactly
                    ' +Epsilon so the sweep ends on the opposite extreme without rounding drift.
                    arTemp = E0 + 0.0043633231299858195 * Nh
                    If Nh = 188 Then
                        arTemp = Epsilon * JP_GR
                    End If

                    ' chercher TaSoDC l'équation
                    CosAnho = TanLat * System.Math.Tan(arTemp)

                    ' The sign here is the opposite of the table routine's -tan·tan formula.
                    ' Because the sweep is symmetric around zero, both extremes are still visited.
                    Solstice1 = System.Math.Acos(CosAnho) * JP_RDD
                    Solstice2 = 360 - System.Math.Acos(CosAnho) * JP_RDD

                    ' TiSud is one twelfth of the span between Solstice1 and Solstice2, and DeSud
                    ' is the hour angle of boundary HT. At zero declination Solstice1 is 90° and
                    ' TiSud is 15°, so hour 4 gives 150°, expressed in radians.
                    TiSud = System.Math.Abs(Solstice2 - Solstice1) / 12
                    DeSud = Solstice1 * JP_DDR + (TiSud * HT * JP_DDR)

                    ' Samples whose hour angle passes the dial's angular limit end this hour's
                    ' sweep. The check depends on the sign of Déclinaison, and when Déclinaison is
                    ' exactly 0 neither check runs.
                    If Déclinaison < 0 Then       ' CORRECTION
                        If DeSud > LGmaxRad Then
                            Exit Do
                        End If
                    End If

                    If Déclinaison > 0 Then       ' CORRECTION
                        If DeSud < LGminRad Then
                            Exit Do
                        End If
                    End If

                    ' CotAnHo, TanAtab, Atab and Gisement are not declared in this method, so
                    ' after the call they hold the values of the last sample computed.
                    CotAnHo = 1 / System.Math.Tan(DeSud)
                    TanAtab = CosLat / (-CosDec * CotAnHo + -SinDec * SinLat)
                    Atab = System.Math.Atan(TanAtab)
                    ' Gisement is the sample's direction in radians, measured from Origine (which
                    ' is in degrees). Its sine and cosine later split HtTemp into x and y.
                    Gisement = (Origine - (Atab * JP_RDD)) * JP_DDR

                    ' Ajout Le 10/05/2007
                    LimiteHorizon = System.Math.Abs(DeltaHorizon / System.Math.Cos(Atab) - 0.01)

                    ' On soustrait Atab car l'horizontc7 étant oblique à la verticale,  
                    ' les longueurs des numérateurs changent.   
                    Sous = AtSst - Atab
                    ' Calcul intermédiaire de la base du TRI-222/1
                    ' sous-tendante et sous-tangente en fonction de Atab

                    ' Sous-tendante en fonction de Atab
                    dSoust = Sst * System.Math.Sin(Sous)
                    ' The sub-tangent dSousTg is both the offset added to HtTemp and the adjacent
                    ' side used for A7.
                    dSousTg = Sst * System.Math.Cos(Sous)
                    ' Calcul de l'hypoténuse Hsous

                    Hsous = System.Math.Sqrt((System.Math.Abs(dSoust) ^ 2) + Sd ^ 2)

                    ' en fonction de l'angle
                    ' calcul de A7 en fonction de Atab
                    A7 = System.Math.Abs(System.Math.Atan(Hsous / dSousTg))

                    ' When the direction lies 90° or more from the style position, A7 is replaced
                    ' by its supplement, so the tangent below uses the obtuse angle on that side.
                    AA = System.Math.Abs((RécupPosStyle * JP_DDR) - Gisement)

                    If AA >= JP_90 Then
                        A7 = JP_Pi - A7
                    End If
                    ' The declination is added to the projected angle. HtTemp is then the distance
                    ' from the base point along the Gisement direction.
                    dSol7 = A7 + arTemp
                    ' fin CAS 1

                    HtTemp = Hsous * System.Math.Tan(dSol7) + dSousTg

                    ' For a Boolean, Nothing compares as False, so this block runs only until the
                    ' first sample is accepted.
                    If Compt = Nothing Then
                        ' A sample is rejected if it is nearer than LimiteHorizon, farther than
                        ' LimRDec, or if HtTemp + dSousTg is negative. A rejected sample leaves
                        ' the start slot cleared.
                        If HtTemp < LimiteHorizon Then
                            HTempo(HT, 0).NH = Nothing
                            HTempo(HT, 0).x1 = 0
                            HTempo(HT, 0).y1 = 0
                        Else
                            If HtTemp > LimRDec Then
                                HTempo(HT, 0).NH = Nothing
                                HTempo(HT, 0).x1 = 0
                                HTempo(HT, 0).y1 = 0
                            Else
                                If HtTemp + dSousTg < 0 Then
                                    HTempo(HT, 0).NH = Nothing
                                    HTempo(HT, 0).x1 = 0
                                    HTempo(HT, 0).y1 = 0
                                Else
                                    ' The first accepted sample becomes the start point. Because
                                    ' Compt turns True here, the block below also runs in this
                                    ' same iteration and writes the same point as the end point.
                                    HTempo(HT, 0).NH = CStr(HT)
                                    HTempo(HT, 0).x1 = HtTemp * Math.Sin(Gisement)
                                    HTempo(HT, 0).y1 = HtTemp * Math.Cos(Gisement)
                                    If Compt = Nothing Then      '  correction
                                        Compt = True
                                    End If
                                End If
                            End If
                        End If

                    End If

                    ' From here on, each accepted sample overwrites the end point, and the first
                    ' rejected sample stops the hour. Column 1 therefore keeps the last point of
                    ' the unbroken run.
                    If Compt = True Then
                        ' si impossible à construire solstice/ombre la plus longue -  skip
                        If DeSud > LGmaxRad Then
                            Exit Do
                        End If

                        ' si le lever de l'astre est au dessus de l'horizon
                        If HtTemp < LimiteHorizon And HtTemp > LimRDec Then   ' bug ici
                            Exit Do
                        End If

                        ' si le lever de l'astre sort des limites
                        If HtTemp > LimRDec Then
                            Exit Do
                        End If

                        ' si le lever de l'astre est en dessous du plan et de l'horizon
                        If HtTemp < 0 Then
                            Exit Do
                        End If

                        ' 130407
                        If HtTemp < LimiteHorizon Then
                            Exit Do
                        End If

                        ' la condition est respectée u sud du CAP 

                        HTempo(HT, 1).NH = CStr(HT)
                        ' Nx/Ny copy the end point for the offset coordinate pass.
                        HTempo(HT, 1).x2 = HtTemp * Math.Sin(Gisement)
                        HTempo(HT, 1).y2 = HtTemp * Math.Cos(Gisement)

                        ' pour la nouvelle saisie des coordonnées heures Offset
                        HTempo(HT, 1).Nx = HTempo(HT, 1).x2
                        HTempo(HT, 1).Ny = HTempo(HT, 1).y2

                    End If

                    ' fin condition compteur horaire App
                    Nh = Nh + 1
                Loop

                ' fin boucle heures
                HT = HT + 1
            Loop

            '- Corrections de loin
            '-------------------------------------------------
            ' DEC ET CORRECT OMBRES MENSONGERES HEURES TEMPORAIRES SUD
            '  Bouclage pour déterminer l'ombre mensongère du STYLE
            ' TIP LIGNES DROITES BoucleOMSV, 1)
            ' TIP COURBES BoucleOMSV, 0)
            '-------------------------------------------------
            ' ajout 10 décembre 2007
            HT = 0  '  GROS Compteur des Douzaine heures LIGNES DROITES
            ' This post-pass runs after all hours have been traced, because it compares the
            ' finished start and end points.
            Do While HT <= 12
                ' Only the start point's y is tested against ySd. The 0.000001 margin keeps points
                ' that sit on ySd apart from rounding, and both endpoints are cleared together.
                If HTempo(HT, 0).y1 > ySd + 0.000001 Then
                    HTempo(HT, 0).NH = Nothing
                    HTempo(HT, 0).x1 = 0
                    HTempo(HT, 0).y1 = 0

                    HTempo(HT, 1).NH = Nothing
                    HTempo(HT, 1).x2 = 0
                    HTempo(HT, 1).y2 = 0
                End If
                ' If the start equals the end, only one sample was accepted (the end was written
                ' in the same iteration as the start), so the hour would draw a zero-length line
                ' and is removed.
                If HTempo(HT, 0).x1 = HTempo(HT, 1).x2 And HTempo(HT, 0).y1 = HTempo(HT, 1).y2 Then
                    HTempo(HT, 0).NH = Nothing
                    HTempo(HT, 0).x1 = 0
                    HTempo(HT, 0).y1 = 0

                    HTempo(HT, 1).NH = Nothing
                    HTempo(HT, 1).x2 = 0
                    HTempo(HT, 1).y2 = 0
                End If
                HT = HT + 1
            Loop

        End If

        '--------------------------------------------
        ' COURBES Test True
        ' LaTy > 58 < LaTx      2éme partie
        '--------------------------------------------

        If LaTy * JP_RDD > 58 Then

            ' This curve layout keeps one point per sample, in columns 0 to 188, so every accepted
            ' declination along an hour is kept.
            ReDim HTempo(13, 189)
            HT = 0  ' GROS Compteur des Douzaine HEURES - Cas du Croissant

            Do While HT <= 12   ' . GROS Compteur des Douzaine HEURES - Cas du Croissant
                Compt = False
                Nh = 0

                ' 130728 ajout du système heures croissantes 
                Do While Nh <= 188
                    ' Same sweep, hour angle and projection as the straight-line branch. Only the
                    ' storage differs: each point goes into its own column (HT, Nh).
                    arTemp = E0 + 0.0043633231299858195 * Nh
                    If Nh = 188 Then
                        arTemp = Epsilon * JP_GR
                    End If

                    ' chercher TaSoDC l'équation
                    CosAnho = TanLat * System.Math.Tan(arTemp)

                    Solstice1 = System.Math.Acos(CosAnho) * JP_RDD
                    Solstice2 = 360 - System.Math.Acos(CosAnho) * JP_RDD

                    TiSud = System.Math.Abs(Solstice2 - Solstice1) / 12
                    DeSud = Solstice1 * JP_DDR + (TiSud * HT * JP_DDR)

                    '  long heures = DeltaCoucherLever / 12, 
                    '               á ajouter á chaque volée de douzaine HT
                    '               multiplié par HT = 0 ou 1 .. 12

                    ' la Latitude/Horizon est supérieure ou > 58
                    If Déclinaison < 0 Then       ' CORRECTION
                        If DeSud > LGmaxRad Then
                            Exit Do
                        End If  ' 110623
                    End If      ' 110623

                    If Déclinaison > 0 Then       ' CORRECTION
                        If DeSud < LGminRad Then
                            Exit Do
                        End If  ' 110623
                    End If      ' 110623

                    CotAnHo = 1 / System.Math.Tan(DeSud)
                    TanAtab = CosLat / (-CosDec * CotAnHo + -SinDec * SinLat)
                    Atab = System.Math.Atan(TanAtab)
                    Gisement = (Origine - (Atab * JP_RDD)) * JP_DDR

                    ' Ajout Le 10/05/2007
                    LimiteHorizon = System.Math.Abs(DeltaHorizon / System.Math.Cos(Atab) - 0.01)

                    ' On soustrait Atab car l'horizontc7 étant oblique à la verticale,  
                    ' les longueurs des numérateurs changent.   
                    Sous = AtSst - Atab
                    ' Calcul intermédiaire de la base du TRI-222/1
                    ' sous-tendante et sous-tangente en fonction de Atab

                    ' Sous-tendante en fonction de Atab
                    dSoust = Sst * System.Math.Sin(Sous)
                    dSousTg = Sst * System.Math.Cos(Sous)

                    ' Calcul de l'hypoténuse Hsous
                    Hsous = System.Math.Sqrt((System.Math.Abs(dSoust) ^ 2) + Sd ^ 2)

                    ' en fonction de l'angle
                    ' calcul de A7 en fonction de Atab
                    A7 = System.Math.Abs(System.Math.Atan(Hsous / dSousTg))

                    AA = System.Math.Abs((RécupPosStyle * JP_DDR) - Gisement)

                    If AA >= JP_90 Then
                        A7 = JP_Pi - A7
                    End If
                    dSol7 = A7 + arTemp
                    ' fin CAS 1

                    HtTemp = Hsous * System.Math.Tan(dSol7) + dSousTg

                    ' As in the first branch, this runs only until the first sample is accepted.
                    ' Rejected samples before that point stay cleared in their own columns.
                    If Compt = Nothing Then
                        If HtTemp < LimiteHorizon Then
                            HTempo(HT, Nh).NH = Nothing
                            HTempo(HT, Nh).x1 = 0
                            HTempo(HT, Nh).y1 = 0
                        Else
                            If HtTemp > LimRDec Then
                                HTempo(HT, Nh).NH = Nothing
                                HTempo(HT, Nh).x1 = 0
                                HTempo(HT, Nh).y1 = 0
                            Else
                                If HtTemp + dSousTg < 0 Then
                                    HTempo(HT, Nh).NH = Nothing
                                    HTempo(HT, Nh).x1 = 0
                                    HTempo(HT, Nh).y1 = 0
                                Else
                                    ' The first accepted sample is stored in its own column. The
                                    ' block below then rewrites the same column in this iteration
                                    ' and adds Nx/Ny.
                                    HTempo(HT, Nh).NH = CStr(HT)
                                    HTempo(HT, Nh).x1 = HtTemp * Math.Sin(Gisement)
                                    HTempo(HT, Nh).y1 = HtTemp * Math.Cos(Gisement)
                                    If Compt = Nothing Then
                                        Compt = True
                                    End If
                                End If

                            End If
                        End If
                    End If

                    ' Each later sample that stays within the limits is written into its own
                    ' column. The first one outside the limits ends the curve, so the columns
                    ' after it stay zero.
                    If Compt = True Then

                        ' si impossible à construire solstice/ombre la plus longue -  skip
                        If DeSud > LGmaxRad Then
                            Exit Do
                        End If

                        ' si le lever de l'astre est au dessus de l'horizon
                        If HtTemp < LimiteHorizon And HtTemp > LimRDec Then   ' bug ici
                            Exit Do
                        End If

                        ' si le lever de l'astre sort des limites
                        If HtTemp > LimRDec Then
                            Exit Do
                        End If

                        ' si le lever de l'astre est au dessous du plan
                        If HtTemp < 0 Then
                            Exit Do
                        End If

                        ' 130407
                        If HtTemp < LimiteHorizon Then
                            Exit Do
                        End If

                        ' prise en compte si 
                        '   la condition est respectée u sud du CAP 
                        HTempo(HT, Nh).NH = CStr(HT)
                        ' x1/y1 is used here, not x2/y2, because each column is a point of the
                        ' curve and not an endpoint of a segment.
                        HTempo(HT, Nh).x1 = HtTemp * Math.Sin(Gisement)
                        HTempo(HT, Nh).y1 = HtTemp * Math.Cos(Gisement)

                        ' pour la nouvelle saisie des coordonnées heures Offset
                        HTempo(HT, Nh).Nx = HTempo(HT, Nh).x1
                        HTempo(HT, Nh).Ny = HTempo(HT, Nh).y1

                    End If

                    ' fin condition compteur horaire App
                    Nh = Nh + 1
                Loop

                ' fin boucle heures
                HT = HT + 1
            Loop

            '- Corrections de loin
            '-------------------------------------------------
            ' DEC ET CORRECT OMBRES MENSONGERES HEURES TEMPORAIRES SUD
            '  Bouclage pour déterminer l'ombre mensongère du STYLE
            ' TIP LIGNES DROITES BoucleOMSV, 1)
            ' TIP COURBES BoucleOMSV, 0)
            '-------------------------------------------------
            ' ajout 10 décembre 2007
            HT = 0  '  GROS Compteur des Douzaine heures LIGNES DROITES
            Do While HT <= 12

                Nh = 0
                ' Each point is tested separately, so only the points beyond ySd are dropped and
                ' the rest of the curve is kept. There is no equal-endpoint test in this layout.
                Do While Nh <= 188
                    If HTempo(HT, Nh).y1 > ySd + 0.000001 Then
                        HTempo(HT, Nh).NH = Nothing
                        HTempo(HT, Nh).x1 = 0
                        HTempo(HT, Nh).y1 = 0
                    End If

                    Nh = Nh + 1
                Loop

                HT = HT + 1
            Loop   ' 200625
        End If

        ' Trimming runs only when FlagCalculTableOk is set, and it sees HTempo after both the
        ' straight-line and curve clean-up passes.
        If FlagCalculTableOk Then
            TrimTEMPORAIRES()
        End If

    End Sub

#End Region


End Class
