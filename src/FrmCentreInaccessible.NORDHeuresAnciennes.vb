' Builds the yearly temporary-hour tables for a north-facing dial and then projects hour lines
' onto the drawing frame. NORDHeuresAnciennes computes rise and set hour angles for seven fixed
' declinations from the latitude tangent and records them in CooTbi. When flagGreenwich is set, it
' shifts them by the longitude, then fills TBi with a header row plus thirteen evenly spaced hour
' rows per date. It then picks east or west tracing routines from frmParamCadran.lblWE and the
' flagSud, flagMatin and flagSoir flags, and marks the work done through flagHeuresDiversesFait.
' NORDestHeuresTEMPORAIRES sweeps declination across the year for each of the thirteen hours and
' stores visible points in HTempo, either as two segment ends or as a full polyline depending on
' ValLATITUDE. These routines read and write class-level fields rather than returning values, so
' the fields they read must be set before they run.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmCentreInaccessible
	Inherits System.Windows.Forms.Form
	
	
	'CORRECTIONS D'ERREURS 21/09/2009
    ''' <summary>
    ''' Fills the yearly tables for seven key dates, then traces the hour lines for the chosen side.
    ''' Each date block must stay in this order: compute rise/set, store CooTbi, apply the longitude
    ''' shift, fill the 13 temporary-hour rows, then format rise/set.
    ''' </summary>
    Private Sub NORDHeuresAnciennes()
        Dim TanLat As Double
        Dim i, j As Integer

        ' Each fixed declination constant is scaled by JP_GR before being passed to Math.Tan,
        ' which works in radians; the seven values cover the solstices, the equinoxes and four
        ' intermediate date pairs.
        DecliDec = JP_DECE * JP_GR
        DecliJanNov = JP_JAN_NOV * JP_GR
        DecliFevOct = JP_FEV_OCT * JP_GR
        DecliMarSep = JP_MAR_SEP * JP_GR
        DecliAvrAou = JP_AVR_AOU * JP_GR
        DecliMaiJuil = JP_MAI_JUIL * JP_GR
        DecliJuin = JP_JUIN * JP_GR
        ' Longitude is converted with JP_RDD so it can be added directly to the degree-valued rise
        ' and set hours when flagGreenwich is set.
        Dim LongitudeDeg As Double = Longitude * JP_RDD

        ' The latitude tangent is computed once and reused by all seven date blocks in the E.E.1
        ' step.
        TanLat = System.Math.Tan(RécupLat)

		'*** CADRAN NORD
		upCooTbi = 7: ReDim CooTbi(upCooTbi)
		' ReDim with upCooTbi = 7 gives eight CooTbi slots, of which indices 0 to 6 receive one
		' date each; TBi gets 98 rows laid out as seven blocks of fourteen, a header row followed
		' by thirteen hour rows.
		upTBi = 97: ReDim TBi(upTBi)
		
		'*** 21Déc. SOLSTICE D'HIVER
		TBi(0).TeDate = "21Dec."
        TBi(0).TeDeclinaison = "-23°26'03''"
        ' CosAnho is the product of the latitude and declination tangents; with a zero declination
        ' it is 0, Acos gives 90 degrees, and the set angle becomes 360 - 90 = 270. If its
        ' magnitude exceeds 1, Math.Acos returns NaN and every later value of the block carries
        ' it.
        CosAnho = (TanLat) * Math.Tan(DecliDec)  'E.E.1.
        HeureLever = Math.Acos(CosAnho) * JP_RDD 'E.E.2.
        HeureCoucher = 360 - (Math.Acos(CosAnho) * JP_RDD) 'E.E.3.

        ' Degree values are stored before any longitude shift; the flagGreenwich branch overwrites
        ' them, while the radian fields Lever and Coucher keep the unshifted angles.
        CooTbi(0).LeverDEG = HeureLever
        CooTbi(0).CoucherDEG = HeureCoucher

        CooTbi(0).Décli = DecliDec
        ' Lever and Coucher are converted with JP_DDR and measured relative to π: with rise 90 and
        ' set 270 degrees, Lever is -(π - π/2) = -π/2 and Coucher is 3π/2 - π = π/2.
        CooTbi(0).Lever = -(JP_Pi - HeureLever * JP_DDR)
        CooTbi(0).Coucher = HeureCoucher * JP_DDR - JP_Pi
        ' Both ends move by the same amount, so the day arc computed next is unchanged; only the
        ' starting hour of the thirteen rows moves.
        If flagGreenwich Then
            HeureLever = HeureLever + LongitudeDeg
            HeureCoucher = HeureCoucher + LongitudeDeg

            CooTbi(0).LeverDEG = HeureLever
            CooTbi(0).CoucherDEG = HeureCoucher

        End If
        ' The day arc is divided into twelve equal temporary hours; with rise 90 and set 270, the
        ' arc is 180 and each hour is 15 degrees.
        DeltaCoucherLever = HeureCoucher - HeureLever 'E.E.4.
        incHeure = DeltaCoucherLever / 12 'E.E.5.

		
        j = 0
        ' The running hour starts at the rise angle, so row 0 is sunrise and row 12 reaches the
        ' set angle, thirteen rows in all: 90, 105, ... 270 in the example above.
        HeureTemporaire = HeureLever

        For i = 1 To 13
            TBi(i).TeDate = "*"
            ' Labels below 10 get two leading spaces so one-digit and two-digit hours align, e.g.
            ' j = 3 gives "  3  H.t." and j = 11 gives "11  H.t.".
            TBi(i).TeHeure = j & "  H.t."
            If j < 10 Then TBi(i).TeHeure = "  " & j & "  H.t."
            ' FormaterTemporaire leaves its text in HeFoTe, which must be read here before the
            ' next iteration overwrites it.
            FormaterTemporaire(HeureTemporaire)
            TBi(i).TeHTemp = HeFoTe
            j = j + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next i
        ' FormaterHeure runs after the loop with the possibly shifted rise and set values, and its
        ' outputs HeFo1 and HeFo2 go to the block's header row.
        FormaterHeure(HeureLever, HeureCoucher)
        TBi(0).TeLever = HeFo1
        TBi(0).TeCoucher = HeFo2
		
        '*** 21Jan./22Nov.
        TBi(14).TeDate = "21Jan./22Nov."
        TBi(14).TeDeclinaison = "-20°04'44''"
        ' Same steps as the December block, writing CooTbi(1) and TBi rows 14 to 27; every block
        ' reuses the shared CosAnho, HeureLever, HeureCoucher and incHeure fields, so the blocks
        ' must run one after another.
        CosAnho = (TanLat) * Math.Tan(DecliJanNov) 'E.E.1.
        HeureLever = Math.Acos(CosAnho) * JP_RDD 'E.E.2.
        HeureCoucher = 360 - (Math.Acos(CosAnho) * JP_RDD) 'E.E.3.
        CooTbi(1).LeverDEG = HeureLever
        CooTbi(1).CoucherDEG = HeureCoucher

        CooTbi(1).Décli = DecliJanNov
        CooTbi(1).Lever = -(JP_Pi - HeureLever * JP_DDR)
        CooTbi(1).Coucher = HeureCoucher * JP_DDR - JP_Pi
        If flagGreenwich Then
            HeureLever = HeureLever + LongitudeDeg
            HeureCoucher = HeureCoucher + LongitudeDeg
            CooTbi(1).LeverDEG = HeureLever
            CooTbi(1).CoucherDEG = HeureCoucher
        End If

        DeltaCoucherLever = HeureCoucher - HeureLever 'E.E.4.
        incHeure = DeltaCoucherLever / 12 'E.E.5.

        j = 0
		HeureTemporaire = HeureLever
        For i = 15 To 27
            TBi(i).TeDate = "*"
            TBi(i).TeHeure = j & "  H.t."
            If j < 10 Then TBi(i).TeHeure = "  " & j & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(i).TeHTemp = HeFoTe
            j = j + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next i
        FormaterHeure(HeureLever, HeureCoucher)
        TBi(14).TeLever = HeFo1
        TBi(14).TeCoucher = HeFo2
		
        '*** 21Fev./21Oct.
        TBi(28).TeDate = "21Fev./21Oct."
        TBi(28).TeDeclinaison = "-10°48'16''"
        ' February/October block: CooTbi(2) and TBi rows 28 to 41.
        CosAnho = (TanLat) * Math.Tan(DecliFevOct) 'E.E.1.
        HeureLever = Math.Acos(CosAnho) * JP_RDD 'E.E.2.
        HeureCoucher = 360 - (Math.Acos(CosAnho) * JP_RDD) 'E.E.3.
        CooTbi(2).LeverDEG = HeureLever
        CooTbi(2).CoucherDEG = HeureCoucher

        CooTbi(2).Décli = DecliFevOct
        CooTbi(2).Lever = -(JP_Pi - HeureLever * JP_DDR)
        CooTbi(2).Coucher = HeureCoucher * JP_DDR - JP_Pi
        If flagGreenwich Then
            HeureLever = HeureLever + LongitudeDeg
            HeureCoucher = HeureCoucher + LongitudeDeg
            CooTbi(2).LeverDEG = HeureLever
            CooTbi(2).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = HeureCoucher - HeureLever 'E.E.4.
        incHeure = DeltaCoucherLever / 12 'E.E.5.

        j = 0
        HeureTemporaire = HeureLever
        For i = 29 To 41
            TBi(i).TeDate = "*"
            TBi(i).TeHeure = j & "  H.t."
            If j < 10 Then TBi(i).TeHeure = "  " & j & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(i).TeHTemp = HeFoTe
            j = j + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next i
        FormaterHeure(HeureLever, HeureCoucher)
        TBi(28).TeLever = HeFo1
        TBi(28).TeCoucher = HeFo2
		
        '*** 20Mars/22Sept. EQUINOXES
        TBi(42).TeDate = "20Mars/22Sept."
        TBi(42).TeDeclinaison = "0°00'00''"
        ' Equinox block: CooTbi(3) and TBi rows 42 to 55.
        CosAnho = (TanLat) * Math.Tan(DecliMarSep) 'E.E.1.
        HeureLever = Math.Acos(CosAnho) * JP_RDD 'E.E.2.
        HeureCoucher = 360 - (Math.Acos(CosAnho) * JP_RDD) 'E.E.3.

        CooTbi(3).LeverDEG = HeureLever
        CooTbi(3).CoucherDEG = HeureCoucher

        CooTbi(3).Décli = DecliMarSep
        CooTbi(3).Lever = -(JP_Pi - HeureLever * JP_DDR)
        CooTbi(3).Coucher = HeureCoucher * JP_DDR - JP_Pi
        If flagGreenwich Then
            HeureLever = HeureLever + LongitudeDeg
            HeureCoucher = HeureCoucher + LongitudeDeg
            CooTbi(3).LeverDEG = HeureLever
            CooTbi(3).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = HeureCoucher - HeureLever 'E.E.4.
        incHeure = DeltaCoucherLever / 12 'E.E.5.

        j = 0
        HeureTemporaire = HeureLever
        For i = 43 To 55
            TBi(i).TeDate = "*"
            TBi(i).TeHeure = j & "  H.t."
            If j < 10 Then TBi(i).TeHeure = "  " & j & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(i).TeHTemp = HeFoTe
            j = j + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next i
        FormaterHeure(HeureLever, HeureCoucher)
        TBi(42).TeLever = HeFo1
        TBi(42).TeCoucher = HeFo2
		
        '*** 21Avr./22Août
        TBi(56).TeDate = "21Avr./22Août"
        TBi(56).TeDeclinaison = "+11°59'04''"
        ' April/August block: CooTbi(4) and TBi rows 56 to 69.
        CosAnho = (TanLat) * Math.Tan(DecliAvrAou) 'E.E.1.
        HeureLever = Math.Acos(CosAnho) * JP_RDD 'E.E.2.
        HeureCoucher = 360 - (Math.Acos(CosAnho) * JP_RDD) 'E.E.3.
        CooTbi(4).LeverDEG = HeureLever
        CooTbi(4).CoucherDEG = HeureCoucher

        CooTbi(4).Décli = DecliAvrAou
        CooTbi(4).Lever = -(JP_Pi - HeureLever * JP_DDR)
        CooTbi(4).Coucher = HeureCoucher * JP_DDR - JP_Pi
        If flagGreenwich Then
            HeureLever = HeureLever + LongitudeDeg
            HeureCoucher = HeureCoucher + LongitudeDeg
            CooTbi(4).LeverDEG = HeureLever
            CooTbi(4).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = HeureCoucher - HeureLever 'E.E.4.
        incHeure = DeltaCoucherLever / 12 'E.E.5.
        j = 0
        HeureTemporaire = HeureLever
        For i = 57 To 69
            TBi(i).TeDate = "*"
            TBi(i).TeHeure = j & "  H.t."
            If j < 10 Then TBi(i).TeHeure = "  " & j & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(i).TeHTemp = HeFoTe
            j = j + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next i
        FormaterHeure(HeureLever, HeureCoucher)
        TBi(56).TeLever = HeFo1
        TBi(56).TeCoucher = HeFo2
		
        '*** 22Mai/22Juil.
        TBi(70).TeDate = "22Mai/22Juil."
        TBi(70).TeDeclinaison = "+20°19'29''"
        ' May/July block: CooTbi(5) and TBi rows 70 to 83.
        CosAnho = (TanLat) * Math.Tan(DecliMaiJuil) 'E.E.1.
        HeureLever = Math.Acos(CosAnho) * JP_RDD 'E.E.2.
        HeureCoucher = 360 - (Math.Acos(CosAnho) * JP_RDD) 'E.E.3.

        CooTbi(5).LeverDEG = HeureLever
        CooTbi(5).CoucherDEG = HeureCoucher

        CooTbi(5).Décli = DecliMaiJuil
        CooTbi(5).Lever = -(JP_Pi - HeureLever * JP_DDR)
        CooTbi(5).Coucher = HeureCoucher * JP_DDR - JP_Pi
        If flagGreenwich Then
            HeureLever = HeureLever + LongitudeDeg
            HeureCoucher = HeureCoucher + LongitudeDeg
            CooTbi(5).LeverDEG = HeureLever
            CooTbi(5).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = HeureCoucher - HeureLever 'E.E.4.
        incHeure = DeltaCoucherLever / 12 'E.E.5.
        j = 0
        HeureTemporaire = HeureLever
        For i = 71 To 83
            TBi(i).TeDate = "*"
            TBi(i).TeHeure = j & "  H.t."
            If j < 10 Then TBi(i).TeHeure = "  " & j & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(i).TeHTemp = HeFoTe
            j = j + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next i
        FormaterHeure(HeureLever, HeureCoucher)
        TBi(70).TeLever = HeFo1
        TBi(70).TeCoucher = HeFo2
		
        '*** 21Juin SOLSTICE D'ETE
        TBi(84).TeDate = "21Juin"
        TBi(84).TeDeclinaison = "+23°26'03''"
        ' June block fills the last used slot CooTbi(6) and rows 84 to 97, the upper bound given
        ' to TBi.
        CosAnho = (TanLat) * Math.Tan(DecliJuin) 'E.E.1.
        HeureLever = Math.Acos(CosAnho) * JP_RDD 'E.E.2.
        HeureCoucher = 360 - (Math.Acos(CosAnho) * JP_RDD) 'E.E.3.
        CooTbi(6).LeverDEG = HeureLever
        CooTbi(6).CoucherDEG = HeureCoucher

        CooTbi(6).Décli = DecliJuin
        CooTbi(6).Lever = -(JP_Pi - HeureLever * JP_DDR)
        CooTbi(6).Coucher = HeureCoucher * JP_DDR - JP_Pi
        If flagGreenwich Then
            HeureLever = HeureLever + LongitudeDeg
            HeureCoucher = HeureCoucher + LongitudeDeg
            CooTbi(6).LeverDEG = HeureLever
            CooTbi(6).CoucherDEG = HeureCoucher
        End If
        DeltaCoucherLever = HeureCoucher - HeureLever 'E.E.4.
        incHeure = DeltaCoucherLever / 12 'E.E.5.
        j = 0
        HeureTemporaire = HeureLever
        For i = 85 To 97
            TBi(i).TeDate = "*"
            TBi(i).TeHeure = j & "  H.t."
            If j < 10 Then TBi(i).TeHeure = "  " & j & "  H.t."
            FormaterTemporaire(HeureTemporaire)
            TBi(i).TeHTemp = HeFoTe
            j = j + 1
            HeureTemporaire = HeureTemporaire + incHeure
        Next i
        FormaterHeure(HeureLever, HeureCoucher)
        TBi(84).TeLever = HeFo1
        TBi(84).TeCoucher = HeFo2
        ' The side comes from the label text: "Est" runs the east routines, "Ouest" the west ones,
        ' and any other text runs none. flagSud adds the three main hour systems, flagMatin or
        ' flagSoir adds the side-specific set, and both groups may run.
        If frmParamCadran.lblWE.Text = "Est" Then
            If flagSud = True Then
                NORDestHeuresTEMPORAIRES()
                NORDestHeuresBABYLONIQUES()
                NORDestHeuresITALIQUES()
            End If
            If flagMatin = True Then
                NORDestHeuresTEMPORAIRESest()
                NORDestHeuresBABYLONIQUESest()
                NORDestHeuresITALIQUESest()
            End If
        End If
        If frmParamCadran.lblWE.Text = "Ouest" Then
            If flagSud = True Then
                NORDouestHeuresTEMPORAIRES()
                NORDouestHeuresBABYLONIQUES()
                NORDouestHeuresITALIQUES()
            End If
            If flagSoir Then
                NORDouestHeuresTEMPORAIRESouest()
                NORDouestHeuresBABYLONIQUESouest()
                NORDouestHeuresITALIQUESouest()
            End If
        End If
        ' Set whichever branch ran, including none, once the TBi and CooTbi tables are complete.
        flagHeuresDiversesFait = True
	End Sub
	''' <summary>
	''' Traces east-side temporary-hour lines: for each hour j from 0 to 12, declination is stepped
	''' through 189 samples, and each sample is projected to a point on the dial that is kept only
	''' if it passes the frame and horizon tests.
	''' </summary>
	Private Sub NORDestHeuresTEMPORAIRES()
		'** Calcul sur 14 Cooordonnées.
		' DEBUT PROGRAMME
		'***************
		Dim DecliTempo, AuxLever, AuxCoucher As Double
		Dim TanLat, DecliInitiale As Double
		Dim flag As Boolean
		Dim i, j As Integer
		Dim HeureTournante, DeltaHeure As Double
        Dim AngSolHo, pH As Double
        Dim AngGiso, DGt, DHxt, DHyt, AngGi2 As Double
        Dim XcoordHTempo As Double
        Dim raza1 As Single

        TanLat = System.Math.Tan(RécupLat)
        ' The sweep starts at -Epsilon scaled by JP_GR; the 189th sample is forced to +Epsilon
        ' scaled the same way, so the sweep ends exactly there.
        DecliInitiale = -Epsilon * JP_GR

        ' At latitudes up to 58, only the first and last visible points of each hour are kept;
        ' above 58, a full polyline is kept instead.
        If ValLATITUDE <= 58 Then
            ' HTempo(13, 2) gives 14 by 3 slots; column 0 holds the start point and column 1 the
            ' end point of each hour line.
            ReDim HTempo(13, 2)
            For j = 0 To 12
                ' flag records whether a visible start point has been found for this hour line.
                flag = False
                For i = 0 To 188
                    ' The declination advances by a fixed step per sample; the last sample takes
                    ' the exact end value rather than the accumulated one.
                    DecliTempo = DecliInitiale + i * 0.0043633231299858195
                    If i = 188 Then DecliTempo = Epsilon * JP_GR
                    CosAnho = TanLat * Math.Tan(DecliTempo) 'E.E.1.
                    AuxLever = Math.Acos(CosAnho) * JP_RDD 'E.E.2.
                    AuxCoucher = 360 - (Math.Acos(CosAnho) * JP_RDD) 'E.E.3.
                    DeltaHeure = (Math.Abs(AuxCoucher - AuxLever)) / 12 'E.E.4.
                    ' Hour angle in radians: rise plus j twelfths of the day arc. At a sample
                    ' where DecliTempo is zero, rise is 90 and DeltaHeure is 15 degrees, so j = 4
                    ' gives 150 degrees.
                    HeureTournante = ((AuxLever * JP_DDR) + ((DeltaHeure * j) * JP_DDR)) 'E.E.5.
                    ' A sample past LGmaxRad ends the sweep for this hour, and the remaining
                    ' declinations are skipped.
                    If HeureTournante > LGmaxRad Then Exit For
                    CotAnHo = 1 / Math.Tan(HeureTournante) 'E.E.6.
                    ' TanAtab combines CosLat, CosDec, SinDec and SinLat, which are class fields
                    ' prepared before this call; Gisement turns Atab into a bearing relative to
                    ' Origine and converts it back to radians.
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat) 'E.E.7.
                    Atab = Math.Atan(TanAtab) 'E.E.8.
                    Gisement = (Origine - (Atab * JP_RDD)) * JP_DDR 'E.E.9.
                    ' The horizon limit grows as 1/cos(Atab), so steeper lines need a longer pH
                    ' before they clear it; BordBas lowers the threshold.
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab)) - BordBas 'E.E.17.
                    ' DGt and DHxt split SousStyleinac along AngGiso, and DHyt combines the
                    ' sideways part with StyleDroitinac by Pythagoras.
                    AngGiso = AtSst - Atab
                    DGt = SousStyleinac * Math.Sin(AngGiso)
                    DHxt = SousStyleinac * Math.Cos(AngGiso)
                    DHyt = Math.Sqrt((Math.Abs(DGt)) ^ 2 + StyleDroitinac ^ 2)
                    ' The absolute arctangent keeps AngGi2 between 0 and π/2; for example, DHyt
                    ' equal to DHxt gives π/4.
                    AngGi2 = Math.Abs(Math.Atan(DHyt / DHxt))

                    'cas azimut negativo
                    If Math.Abs((RécupPosStyle * JP_DDR) - Gisement) >= JP_Pi / 2 Then
                        ' When the bearing is at least π/2 from the style position, the
                        ' supplementary angle is used, so the π/4 example becomes 3π/4.
                        AngGi2 = JP_Pi - AngGi2
                    End If
                    AngSolHo = AngGi2 + DecliTempo

                    ' pH is the distance from the centre along the bearing: DHyt times the tangent
                    ' of the angle plus declination, offset by DHxt.
                    pH = DHyt * Math.Tan(AngSolHo) + DHxt
                    ' XcoordHTempo uses Atab rather than Gisement and only feeds the horizontal
                    ' frame test; raza1 is the vertical offset from the centre, used for the lower
                    ' bound test.
                    XcoordHTempo = XcentreINAC + (pH * Math.Sin(Atab))
                    raza1 = Math.Abs(CSng(pH * Math.Cos(Gisement)))

                    'XcentreINAC coordonnée abscisse du style
                    If flag = False Then


                        ' Until a start point is found, each rejected sample clears column 0 and
                        ' the sweep continues. A sample is rejected when it is below the horizon,
                        ' outside the horizontal frame bounds, vertically beyond YcentreINAC, or
                        ' at a negative distance.
                        If pH < LimiteHorizon Then
                            '*** ligne hors du cadre 1
                            HTempo(j, 0).NH = Nothing
                            HTempo(j, 0).x1 = 0
                            HTempo(j, 0).y1 = 0
                        Else
                            If XcoordHTempo <= 0 - BordGauche Or XcoordHTempo >= LargeurCadre + BordDroitCadre Then
                                HTempo(j, 0).NH = Nothing
                                HTempo(j, 0).x1 = 0
                                HTempo(j, 0).y1 = 0

                            Else
                                If raza1 > CSng(YcentreINAC) Then
                                    HTempo(j, 0).NH = Nothing
                                    HTempo(j, 0).x1 = 0
                                    HTempo(j, 0).y1 = 0

                                Else
                                    If pH < 0 Or pH + DHxt < 0 Then
                                        HTempo(j, 0).NH = Nothing
                                        HTempo(j, 0).x1 = 0
                                        HTempo(j, 0).y1 = 0

                                    Else
                                        ' The first accepted sample becomes the line start and
                                        ' sets flag, so this branch does not run again for this
                                        ' hour.
                                        HTempo(j, 0).NH = CStr(j)
                                        HTempo(j, 0).x1 = CSng(pH * Math.Sin(Gisement) + XcentreINAC)
                                        HTempo(j, 0).y1 = CSng(pH * Math.Cos(Gisement) + YcentreINAC)
                                        If Not flag Then flag = True
                                    End If
                                End If
                            End If
                        End If


                    End If
                    ' Once started, the same tests end the line at the first failing sample. Every
                    ' passing sample overwrites column 1, so the end is the last visible point,
                    ' and the start sample itself is also written here as an end.
                    If flag = True Then

                        If HeureTournante > LGmaxRad Then Exit For

                        'ligne en horizon
                        If pH < LimiteHorizon Then Exit For

                        'ligne trop décale
                        If XcoordHTempo <= 0 - BordGauche Or XcoordHTempo >= LargeurCadre + BordDroitCadre Then Exit For

                        'ligne sous X
                        If raza1 > CSng(YcentreINAC) Then Exit For

                        If pH < 0 Then Exit For

                        HTempo(j, 1).NH = CStr(j)
                        HTempo(j, 1).x2 = CSng(pH * Math.Sin(Gisement) + XcentreINAC)
                        HTempo(j, 1).y2 = CSng(pH * Math.Cos(Gisement) + YcentreINAC)
                        ' Nx and Ny copy the end point for the label position.
                        HTempo(j, 1).Nx = HTempo(j, 1).x2
                        HTempo(j, 1).Ny = HTempo(j, 1).y2

                    End If

                Next i


            Next j
			
            ' Lines whose start and end coincide are cleared so nothing is drawn: this covers a
            ' single visible sample, and hours with no visible sample, where both pairs keep the
            ' values given by ReDim.
            For j = 0 To 12
                If HTempo(j, 0).x1 = HTempo(j, 1).x2 And HTempo(j, 0).y1 = HTempo(j, 1).y2 Then
                    HTempo(j, 0).NH = Nothing
                    HTempo(j, 0).x1 = 0
                    HTempo(j, 0).y1 = 0
                    HTempo(j, 1).NH = Nothing
                    HTempo(j, 1).x2 = 0
                    HTempo(j, 1).y2 = 0
                End If
            Next j
			
		End If
        If ValLATITUDE > 58 Then

            ' Columns 0 to 188 hold one point per declination sample; a rejected sample is set to
            ' (0, 0) instead of ending the sweep.
            ReDim HTempo(13, 189)

            For j = 0 To 12
                flag = False

                For i = 0 To 188

                    ' Same declination sweep as the low-latitude branch.
                    DecliTempo = DecliInitiale + i * 0.0043633231299858195
                    If i = 188 Then DecliTempo = Epsilon * JP_GR
                    CosAnho = TanLat * Math.Tan(DecliTempo) 'E.E.1.
                    AuxLever = Math.Acos(CosAnho) * JP_RDD 'E.E.2.
                    AuxCoucher = 360 - (Math.Acos(CosAnho) * JP_RDD) 'E.E.3.
                    DeltaHeure = (Math.Abs(AuxCoucher - AuxLever)) / 12 'E.E.4.
                    HeureTournante = (AuxLever * JP_DDR) + ((DeltaHeure * j) * JP_DDR)  'E.E.5.

                    ' Same hour-angle cutoff as the low-latitude branch, ending the sweep for this
                    ' hour.
                    If HeureTournante > LGmaxRad Then Exit For
                    CotAnHo = 1 / Math.Tan(HeureTournante) 'E.E.6.
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat) 'E.E.7.
                    Atab = Math.Atan(TanAtab) 'E.E.8.
                    Gisement = (Origine - (Atab * JP_RDD)) * JP_DDR 'E.E.9.
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab)) - BordBas 'E.E.17.
                    AngGiso = AtSst - Atab
                    DGt = SousStyleinac * Math.Sin(AngGiso)
                    DHxt = SousStyleinac * Math.Cos(AngGiso)
                    DHyt = Math.Sqrt((Math.Abs(DGt)) ^ 2 + StyleDroitinac ^ 2)
                    AngGi2 = Math.Abs(Math.Atan(DHyt / DHxt))
                    If Math.Abs((RécupPosStyle * JP_DDR) - Gisement) >= JP_Pi / 2 Then
                        AngGi2 = JP_Pi - AngGi2
                    End If
                    AngSolHo = AngGi2 + DecliTempo

                    ' Same distance formula as the low-latitude branch.
                    pH = DHyt * Math.Tan(AngSolHo) + DHxt 'E.E.18.

                    XcoordHTempo = XcentreINAC + (pH * Math.Sin(Atab))

                    'coordonnées des points des limites
                    raza1 = Math.Abs(CSng(pH * Math.Cos(Gisement)))

                    ' Column 188 holds the label, and its Nx and Ny are rewritten for every
                    ' sample, so they end at the last computed point even if that point is
                    ' rejected; at the final sample, column 188 also stores that point in x1 and
                    ' y1.
                    HTempo(j, 188).NH = CStr(j)
                    HTempo(j, 188).Nx = CSng(pH * Math.Sin(Gisement) + XcentreINAC)
                    HTempo(j, 188).Ny = CSng(pH * Math.Cos(Gisement) + YcentreINAC)
                    HTempo(j, i).x1 = CSng(pH * Math.Sin(Gisement) + XcentreINAC)
                    HTempo(j, i).y1 = CSng(pH * Math.Cos(Gisement) + YcentreINAC)
                    ' Each failing test zeroes the point independently, so a point survives only
                    ' if it passes all four tests.
                    If pH < LimiteHorizon Then
                        HTempo(j, i).x1 = 0
                        HTempo(j, i).y1 = 0
                    End If

                    'XcentreINAC coordonnée abscisse du style
                    If raza1 > CSng(YcentreINAC) Then
                        HTempo(j, i).x1 = 0
                        HTempo(j, i).y1 = 0
                    End If

                    If pH + DHxt < 0 Then
                        HTempo(j, i).x1 = 0
                        HTempo(j, i).y1 = 0
                    End If

                    If XcoordHTempo <= 0 - BordGauche Or XcoordHTempo >= LargeurCadre + BordDroitCadre Then
                        HTempo(j, i).x1 = 0
                        HTempo(j, i).y1 = 0
                    End If
                    ' For hour 0 only, once the point crosses the left border, the previous
                    ' sample's point is reused and the label moves there before the sweep stops; i
                    ' > 0 guarantees a previous column exists.
                    If j = 0 And i > 0 And XcoordHTempo <= 0 - BordGauche Then
                        HTempo(j, i).x1 = HTempo(j, i - 1).x1
                        HTempo(j, i).y1 = HTempo(j, i - 1).y1
                        HTempo(j, 188).Nx = HTempo(j, i).x1
                        HTempo(j, 188).Ny = HTempo(j, i).y1
                        Exit For
                    End If

                Next i
            Next j
        End If
		
    End Sub
End Class
