' Builds the table of hour lines `lgHr` for the northern-hemisphere dial that the message box
' calls SEPTENTRIONAL, in two hour ranges separated by a row of asterisks. It also fills the range
' labels on the form. Hour angles are held in hundredths of a degree and walked in steps of 125.
' For each row it computes the clock label, the hour-line angle `Atab` from shared latitude and
' declination values, the bearing `Gisement`, a report length, and, for seven solar declinations,
' the shadow length or a symbol marking it as out of range. When `FlagGreenwich` is set, the
' labels and the cotangent are shifted by the longitude correction, while the loops still run over
' the unshifted hour angles. Once both ranges are filled, it sets the drawing flags, calls the
' filter and protractor routines and enables the table button.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

#Region "Lignes horaires NORD"
	''' <summary>
	''' Reads many form-level values set elsewhere (`CosLat`, `SinLat`, `CosDec`, `SinDec`, `AtSst`,
	''' `Sst`, `Sd`, `LimRDec`, `DeltaHorizon`, `RécupPosStyle` and the `JP_` declinations) and
	''' writes `lgHr`, `upLgHr`, `PremH1`/`DerH1`/`PremH2`/`DerH2` and several flags. `LGminPlage1`
	''' and `LGminPlage2` end up holding their start-plus-125 values, so each call moves both starts
	''' one step later.
	''' </summary>
	Private Sub LignesHorairesHémiNORDSEPTENTRIONAL()
		'**************************
		'LE GNLOMON EST EN HEMISPHERE NORD
		'FACE AU NORD ET/OU AU SUD
		'GENERATION DES LIGNES HORAIRES
		'UN DEPART A 7:00 ET FIN A 17:00'
		'EN HEMISPHERE NORD
		'**************************
		'
		Const PI As Double = JP_Pi

		Dim RapidePlage1 As Double
		Dim RapidePlage2 As Double
		Dim DecliRd As Double
		Dim B2 As Double
		Dim Dg1 As Double
		Dim xj As Double
		Dim yj As Double
		Dim xb As Double
		Dim yb As Double
		Dim i As Integer
		Dim H As Long
		Dim HH1 As Double
		Dim Mn As Double
		Dim H0 As Long
		Dim H1 As Long
		Dim s As String

		Dim RadLatitude As Double
		Dim TgLat As Double

		RadLatitude = RécupLat
		TgLat = Math.Tan(RadLatitude)

		'Plage horaire du matin
		s = "                                Cadran SEPTENTRIONAL." & vbCrLf & vbCrLf
		s = s & "Avec plage horaire du matin et plage horaire du soir." & vbCrLf
		s = s & "Ces deux plages sont séparées par une ligne ******** dans la grille."
		' The message box is modal, so the table is built only after the user closes it.
		MsgBox(s, MsgBoxStyle.Information, "Cadran plein NORD.")
		lblAvertissement.Visible = True
		' `upLgHr` is the number of 125 steps in the first range. The code turns degrees into
		' minutes by multiplying by 4, so 125 hundredths of a degree is 1.25°, which is 5 minutes
		' of time. For example, 9000 to 10500 gives 1500/125 = 12.
		upLgHr = CInt((LGmaxPlage1 - LGminPlage1) / 125) '(125=15*60/7)
		' The first row is one step after the stored minimum, so the minimum itself gets no row.
		' `H1` keeps the maximum as the last row.
		H0 = CLng(LGminPlage1) + 125
		H1 = CLng(LGmaxPlage1)
		'MODIF DU 24-06-2003
		If VB.Val(txtLatDeg.Text) + VB.Val(txtLatMin.Text) + VB.Val(txtLatSec.Text) = 0 Then
			H0 = CLng(LGminPlage1)
			upLgHr = upLgHr + 1
		End If

		' This array is replaced at the second `ReDim` further down with a new bound, so nothing
		' written to it in between survives.
		ReDim lgHr(upLgHr)
		' In a single-line `If`, both colon-separated assignments belong to the condition.
		If Not FlagGreenwich Then LGminPlage1 = H0 : LGmaxPlage1 = H1
		If FlagGreenwich = True Then
			' `lgCorrection` is scaled to hundredths and truncated to whole 125 steps before
			' shifting. For example, 2.6 gives 260/125 = 2.08, truncated to 2 steps, which is 250.
			' "Est" subtracts the shift and "Ouest" adds it.
			If lblEstOuest.Text = "Est" Then LGminPlage1 = H0 - VB.Int(lgCorrection * 100 / 125) * 125 : LGmaxPlage1 = H1 - VB.Int(lgCorrection * 100 / 125) * 125
			If lblEstOuest.Text = "Ouest" Then LGminPlage1 = H0 + VB.Int(lgCorrection * 100 / 125) * 125 : LGmaxPlage1 = H1 + VB.Int(lgCorrection * 100 / 125) * 125
		End If

		RapidePlage1 = LGminPlage1 / 100
		' Rounds the angle down to a whole minute of time. For example, 9625 gives 96.25°:
		' `Int(96.25/15) = 6` gives 90°, and the remainder 6.25 × 4 = 25 minutes becomes 25 × 0.25
		' = 6.25°, so `HH1` is 96.25.
		HH1 = VB.Int((RapidePlage1 - VB.Int(RapidePlage1 / 15) * 15) * 4) * 0.25 + VB.Int(RapidePlage1 / 15) * 15
		Tx1 = VB.Int(HH1 / 15)
		' `Tx2` is the leftover minutes and `PremH` is minutes counted from 0h. The 96.25° example
		' gives `Tx1` = 6 and `Tx2` = 25, so the label reads "6h.25m." and `PremH` is 385.
		Tx2 = VB.Int((HH1 - VB.Val(Tx1) * 15) * 4)
		PremH = VB.Val(Tx1) * 60 + VB.Val(Tx2)
		lblPremièreHeure.Text = "1ère plage hor:"
		s = " de " & Tx1 & "h." & Tx2 & "m."

		RapidePlage1 = LGmaxPlage1 / 100
		HH1 = VB.Int((RapidePlage1 - VB.Int(RapidePlage1 / 15) * 15) * 4) * 0.25 + VB.Int(RapidePlage1 / 15) * 15
		Tx1 = VB.Int(HH1 / 15)
		Tx2 = VB.Int((HH1 - VB.Val(Tx1) * 15) * 4)
		DerH = VB.Val(Tx1) * 60 + VB.Val(Tx2)
		s = s & " à " & Tx1 & "h." & Tx2 & "m."
		txtPremièreHeure.Text = s
        ' `PremH` and `DerH` are reused for the second range, so the first range is kept in
        ' `PremH1` and `DerH1`.
        PremH1 = PremH
        DerH1 = DerH

        'Plage horaire du soir 
        upLgHr = CInt((LGmaxPlage1 - LGminPlage1) / 125 + 2)
        ReDim lgHr(upLgHr)
        ' The loop runs over the unshifted hour angles. The Greenwich shift is applied row by row
        ' through `RapidePlage2` and `EpsiGrw` instead.
        LGminPlage1 = H0
        LGmaxPlage1 = H1

        i = 0

        ' The `For` bounds are read once. Each pass is 5 minutes of time, and `i` is the row index
        ' starting at 0.
        For H = LGminPlage1 To LGmaxPlage1 Step 125 'J'avais mis 120 : ERREUR
            RapidePlage1 = H / 100
            HH1 = VB.Int((RapidePlage1 - VB.Int(RapidePlage1 / 15) * 15) * 4) * 0.25 + VB.Int(RapidePlage1 / 15) * 15
            ' `H` is stored in hours, for example 96.25/15 = 6.4167.
            lgHr(i).H = HH1 / 15
            '*****************************
            'Traitement dans le cas de GREENWICH
            If FlagGreenwich = True Then
                ' In the Greenwich case, the clock label and `H` come from the shifted angle,
                ' rounded to the minute the same way as above.
                If lblEstOuest.Text = "Est" Then RapidePlage2 = (H - VB.Int(lgCorrection * 100 / 125) * 125) / 100 : RapidePlage2 = VB.Int((RapidePlage2 - VB.Int(RapidePlage2 / 15) * 15) * 4) * 0.25 + VB.Int(RapidePlage2 / 15) * 15
                If lblEstOuest.Text = "Ouest" Then RapidePlage2 = (H + VB.Int(lgCorrection * 100 / 125) * 125) / 100 : RapidePlage2 = VB.Int((RapidePlage2 - VB.Int(RapidePlage2 / 15) * 15) * 4) * 0.25 + VB.Int(RapidePlage2 / 15) * 15
				Tx1 = VB.Int(RapidePlage2 / 15)
				Tx2 = VB.Int((RapidePlage2 - VB.Val(Tx1) * 15) * 4)
				' Whole hours get a short label such as "6h" with `flagHeure` True, while other
				' rows get "6h25m" with `flagHeure` False.
				If VB.Int((RapidePlage2 - VB.Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(i).Heure = Tx1 & "h"
                    lgHr(i).flagHeure = True
                Else
                    lgHr(i).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(i).flagHeure = False
                End If
                ' Replaces the unshifted hours stored above with the shifted ones.
                lgHr(i).H = RapidePlage2 / 15
            End If

            '******************************************
            If FlagGreenwich = False Then
                Tx1 = VB.Int(HH1 / 15)
                Tx2 = VB.Int((HH1 - VB.Val(Tx1) * 15) * 4)
                If VB.Int((HH1 - VB.Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(i).Heure = Tx1 & "h"
                    lgHr(i).flagHeure = True
                Else
                    lgHr(i).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(i).flagHeure = False
                End If

            End If
            '**************************************
            CotAnHo = 1 / Math.Tan(HH1 * (PI / 180))

            ' The geometric angle still uses the unshifted `HH1`. In the Greenwich case, only the
            ' radian offset `EpsiGrw` moves the line, added for "Est" and subtracted for "Ouest".
            If FlagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then CotAnHo = 1 / Math.Tan(HH1 * (PI / 180) + EpsiGrw)
                If lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Math.Tan(HH1 * (PI / 180) - EpsiGrw)
            End If
            ' At an hour angle of 0, `Math.Tan` returns 0, so `CotAnHo` becomes infinity in
            ' `Double` arithmetic. With `CosDec` not zero, `TanAtab` then comes out 0 and `Atab` 0
            ' without an exception.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            ' `Atan` gives `Atab` in degrees, strictly between −90 and 90.
            Atab = System.Math.Atan(TanAtab) * (180 / PI)
            If Atab >= 0 Then Origine = 0
            If Atab < 0 Then Origine = 180
            If RapidePlage1 > 180 And Atab > 0 Then Origine = 180 : FlagRapporteurExtraM = True
            Gisement = Origine + Atab
            '
            'Calcul du report
            '
            'HEMISPHERE NORD
            If Gisement >= 0 And Gisement <= 90 Then
                ' The tangent is used below 45° and the cotangent above, so the magnitude of
                ' `Report` stays at or under the `txtReport` value. In the 90–180 band, the
                ' tangent branch is negated.
                If Atab < 45 Then Report = TanAtab * VB.Val(txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * VB.Val(txtReport.Text)
                ' The format keeps four decimals and adds a trailing space.
                lgHr(i).Rpt = VB.Format(Report, "#0.0000 ")
            End If
            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * VB.Val(txtReport.Text))
                If Atab < -45 Then Report = 1 / TanAtab * VB.Val(txtReport.Text)
                lgHr(i).Rpt = VB.Format(Report, "#0.0000 ")
            End If
            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then Report = -(TanAtab * VB.Val(txtReport.Text))
                If Atab > 45 Then Report = -(1 / TanAtab * VB.Val(txtReport.Text))
                lgHr(i).Rpt = VB.Format(Report, "#0.0000 ")
            End If

            'Format affichage Azimut horaire
            Tx1 = VB.Int(Math.Abs(Atab))
            ' Splits the angle into degrees, minutes and seconds, each truncated. For example,
            ' 30.5125 gives 30, then (0.5125 × 60) = 30.75 gives minutes "30", then 0.75 × 60 = 45
            ' gives seconds "45".
            Mn = VB.Int((Math.Abs(Atab) - VB.Val(Tx1)) * 60)
            Tx2 = VB.Format(Mn, "00")
            Mn = VB.Int(((Math.Abs(Atab) - VB.Val(Tx1)) * 60 - VB.Val(Tx2)) * 60)
            Tx3 = VB.Format(Mn, "00")

            'Affichage Azimut horaire
            If Atab < 0 Then lgHr(i).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            ' Of these three lines, the last one that matches wins. A positive angle always gets
            ' "+", while only an angle shown as zero loses the "-" of a negative angle.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then lgHr(i).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then lgHr(i).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

            'Affichage Tangente de Azimut horaire
            If Math.Abs(TanAtab) > 1 Then lgHr(i).TgAhor = VB.Format(1 / TanAtab, "#0.00000")
            If Math.Abs(TanAtab) <= 1 Then lgHr(i).TgAhor = VB.Format(TanAtab, "#0.00000")

            lgHr(i).P = Gisement * (PI / 180)

            'Format affichage position horaire absolue du Soleil en fonciton da Gisement du point
            Tx1 = VB.Int(Math.Abs(Gisement))
            ' From here on, `Tx1` holds the whole degrees of `Gisement`, and the "o" horizon tests
            ' below read it.
            Mn = VB.Int((Math.Abs(Gisement) - VB.Val(Tx1)) * 60)
            Tx2 = VB.Format(Mn, "00")

            If flagOptDegSex = True Then
                ' An hour angle of exactly 18000, or 180°, is forced to show 180°00' (200 grades
                ' in the other branch) when Greenwich is off.
                If H = 18000 And FlagGreenwich = False Then Tx1 = "180" : Tx2 = "00"
                lgHr(i).APosition = Tx1 & "°" & Tx2 & "'"

            ElseIf flagOptDegSex = False Then
                ' Converts degrees to grades. For example, 150° gives 166.67.
                Mn = Gisement * (200 / 180)
                If H = 18000 And FlagGreenwich = False Then Mn = 200
                lgHr(i).APosition = VB.Format(Mn, "#.00")
            End If

            '**** Horizontale ou verticale ?
            If Gisement >= 0 And Gisement <= 45 Then lgHr(i).TouC = "H"
            ' "H" covers bearings within 45° of 0 or 180 and "V" covers those within 45° of 90 or
            ' 270. Each boundary goes to the lower sector, so 45 is "H" and 135 is "V".
            If Gisement > 45 And Gisement <= 135 Then lgHr(i).TouC = "V"
            If Gisement > 135 And Gisement <= 225 Then lgHr(i).TouC = "H"
            If Gisement > 225 And Gisement <= 315 Then lgHr(i).TouC = "V"
            If Gisement > 315 And Gisement <= 380 Then lgHr(i).TouC = "H"

            '**** Azimut horaire transformé Atab  ---- OBTUS ----
            If RapidePlage1 > 180 And Atab > 0 Then Atab = Atab + 180
            If Atab < 0 Then Atab = 90 + Atab + 90
            ' This leaves Atab equal to Gisement. For example, -30 becomes 150.
            '*************************************************
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * (PI / 180)))
            'Calcul declinaison de l'ombre (DecliRd) du style en fonction azimut point repéré (B2)
            B2 = AtSst - Atab * (PI / 180)
            ' `B2` is the angle in radians between `AtSst` and the line. `xj` and `yj` are the
            ' components of the length `Sst` at that angle.
            xj = Sst * Math.Sin(B2)
            yj = Sst * Math.Cos(B2)
            ' `xb` is the hypotenuse of `xj` and `Sd`. For example, 3 and 4 give 5.
            xb = System.Math.Sqrt(System.Math.Pow(Math.Abs(xj), 2) + System.Math.Pow(Sd, 2))
            ' `Dg1` lies between 0 and π/2. When `Gisement` is 90° or more away from
            ' `RécupPosStyle`, the obtuse angle π − `Dg1` is used instead.
            Dg1 = Math.Abs(System.Math.Atan(xb / yj))
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                Dg1 = PI - Dg1
            End If
            '*************************
            DecliRd = Dg1 - JP_DECE * (PI / 200)    'Soleil a 22 décembre
            yb = xb * System.Math.Tan(DecliRd) + yj
            ' The tests run in order. Beyond `LimRDec` gives "x", a negative value gives "|", and
            ' past `LimiteHorizon` gives "o", but only when `Gisement` is at or below 90° or at or
            ' above 270°. Otherwise the value is shown and stored. Every symbol stores 0 in the
            ' matching numeric field (`A` to `G`). The six blocks below repeat this pattern for
            ' the other dates.
            If yb > LimRDec Then
                lgHr(i).Dec22 = "    x    " : lgHr(i).A = 0
            ElseIf yb < 0 Then
                lgHr(i).Dec22 = "    |    " : lgHr(i).A = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) >= 270) Then
                lgHr(i).Dec22 = "    o    " : lgHr(i).A = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) <= 90) Then
                lgHr(i).Dec22 = "    o    " : lgHr(i).A = 0
            Else
                lgHr(i).Dec22 = VB.Format(yb, "#0.0000") : lgHr(i).A = yb
            End If
            '*****************************************************************
            'Soleil a 21 janvier et 21 novembre
            DecliRd = Dg1 - JP_JAN_NOV * (PI / 200)
            yb = xb * System.Math.Tan(DecliRd) + yj
            If yb > LimRDec Then
                ' Unlike the December block, this block and those after it also set `PtocMax` to
                ' `LimRDec` for the "x" and "|" cases.
                lgHr(i).Jan21Nov = "    x    " : lgHr(i).B = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf yb < 0 Then
                lgHr(i).Jan21Nov = "    |    " : lgHr(i).B = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) >= 270) Then
                lgHr(i).Jan21Nov = "    o    " : lgHr(i).B = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) <= 90) Then
                lgHr(i).Jan21Nov = "    o    " : lgHr(i).B = 0
            Else
                lgHr(i).Jan21Nov = VB.Format(yb, "#0.0000") : lgHr(i).B = yb
            End If
            '*************************************************************************
            'Soleil a 21 Février et 20 Octobre
            DecliRd = Dg1 - JP_FEV_OCT * (PI / 200)
            yb = xb * System.Math.Tan(DecliRd) + yj
            If yb > LimRDec Then
                lgHr(i).Fev21Oct = "    x    " : lgHr(i).C = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf yb < 0 Then
                lgHr(i).Fev21Oct = "    |    " : lgHr(i).C = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) >= 270) Then
                lgHr(i).Fev21Oct = "    o    " : lgHr(i).C = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) <= 90) Then
                lgHr(i).Fev21Oct = "    o    " : lgHr(i).C = 0
            Else
                lgHr(i).Fev21Oct = VB.Format(yb, "#0.0000") : lgHr(i).C = yb
            End If
            '********************************************************************
            'Soleil a 21 Mars et 21 Septembre
            DecliRd = Dg1 - JP_MAR_SEP * (PI / 200)
            yb = xb * System.Math.Tan(DecliRd) + yj
            If yb > LimRDec Then
                lgHr(i).Mar21Sep = "    x    " : lgHr(i).D = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf yb < 0 Then
                lgHr(i).Mar21Sep = "    |    " : lgHr(i).D = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) >= 270) Then
                lgHr(i).Mar21Sep = "    o    " : lgHr(i).D = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) <= 90) Then
                lgHr(i).Mar21Sep = "    o    " : lgHr(i).D = 0
            Else
                lgHr(i).Mar21Sep = VB.Format(yb, "#0.0000") : lgHr(i).D = yb
            End If
            '*****************************************************************
            'Soleil a 21 Avril et 22 aout
            DecliRd = Dg1 - JP_AVR_AOU * (PI / 200)
            yb = xb * System.Math.Tan(DecliRd) + yj
            If yb > LimRDec Then
                lgHr(i).Avr21Aou = "    x    " : lgHr(i).E = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf yb < 0 Then
                lgHr(i).Avr21Aou = "    |    " : lgHr(i).E = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) >= 270) Then
                lgHr(i).Avr21Aou = "    o    " : lgHr(i).E = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) <= 90) Then
                lgHr(i).Avr21Aou = "    o    " : lgHr(i).E = 0
            Else
                lgHr(i).Avr21Aou = VB.Format(yb, "#0.0000") : lgHr(i).E = yb
            End If
            '*******************************************************************
            'Soleil a 21 mai et 20 juillet
            DecliRd = Dg1 - JP_MAI_JUIL * (PI / 200)
            yb = xb * System.Math.Tan(DecliRd) + yj
            If yb > LimRDec Then
                lgHr(i).Mai21Jui = "    x    " : lgHr(i).F = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf yb < 0 Then
                lgHr(i).Mai21Jui = "    |    " : lgHr(i).F = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) >= 270) Then
                lgHr(i).Mai21Jui = "    o    " : lgHr(i).F = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) <= 90) Then
                lgHr(i).Mai21Jui = "    o    " : lgHr(i).F = 0
            Else
                lgHr(i).Mai21Jui = VB.Format(yb, "#0.0000") : lgHr(i).F = yb
            End If
            '***************************************************************
            'Soleil au solstice d'été
            DecliRd = Dg1 - JP_JUIN * (PI / 200)
            yb = xb * System.Math.Tan(DecliRd) + yj
            If yb > LimRDec Then
                lgHr(i).Juin21 = "    x    " : lgHr(i).G = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf yb < 0 Then
                lgHr(i).Juin21 = "    |    " : lgHr(i).G = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) >= 270) Then
                lgHr(i).Juin21 = "    o    " : lgHr(i).G = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) <= 90) Then
                lgHr(i).Juin21 = "    o    " : lgHr(i).G = 0
            Else
                lgHr(i).Juin21 = VB.Format(yb, "#0.0000") : lgHr(i).G = yb
            End If
            ' After the loop, `i` equals the number of rows written, which is the index the
            ' separator row takes.
            i = i + 1
        Next

        'Insertion d'une ligne vide *****************************
        ReDim Preserve lgHr(upLgHr + 1)
        ' The separator row sets only text fields. Its numeric fields are not assigned here.
        lgHr(i).Heure = "********"
        lgHr(i).Ahor = "***************"
        lgHr(i).TgAhor = "***************"
        lgHr(i).APosDd = "*****************"
        lgHr(i).APosition = "*****************"
        lgHr(i).Rpt = "********"
        lgHr(i).TouC = "*"
        lgHr(i).Dec22 = "************"
		lgHr(i).Jan21Nov = "*************"
		lgHr(i).Fev21Oct = "*************"
		lgHr(i).Mar21Sep = "*************"
		lgHr(i).Avr21Aou = "*************"
		lgHr(i).Mai21Jui = "*************"
		lgHr(i).Juin21 = "***********"
		'*************************************************************

		'2eme plage  =======================================================
		H0 = CLng(LGminPlage2) + 125
		H1 = CLng(LGmaxPlage2)
		If Not FlagGreenwich Then LGminPlage2 = H0 : LGmaxPlage2 = H1
		If FlagGreenwich = True Then
			If lblEstOuest.Text = "Est" Then LGminPlage2 = H0 - VB.Int(lgCorrection * 100 / 125) * 125 : LGmaxPlage2 = H1 - VB.Int(lgCorrection * 100 / 125) * 125
			If lblEstOuest.Text = "Ouest" Then LGminPlage2 = H0 + VB.Int(lgCorrection * 100 / 125) * 125 : LGmaxPlage2 = H1 + VB.Int(lgCorrection * 100 / 125) * 125
		End If

		RapidePlage1 = LGminPlage2 / 100
		HH1 = VB.Int((RapidePlage1 - VB.Int(RapidePlage1 / 15) * 15) * 4) * 0.25 + VB.Int(RapidePlage1 / 15) * 15
		Tx1 = VB.Int(HH1 / 15)
		Tx2 = VB.Int((HH1 - VB.Val(Tx1) * 15) * 4)
		PremH = VB.Val(Tx1) * 60 + VB.Val(Tx2)
		lblDernièreHeure.Text = "2me plage hor:"
		s = " de " & Tx1 & "h." & Tx2 & "m."

		RapidePlage1 = LGmaxPlage2 / 100
		HH1 = VB.Int((RapidePlage1 - VB.Int(RapidePlage1 / 15) * 15) * 4) * 0.25 + VB.Int(RapidePlage1 / 15) * 15
		Tx1 = VB.Int(HH1 / 15)
		Tx2 = VB.Int((HH1 - VB.Val(Tx1) * 15) * 4)
		DerH = VB.Val(Tx1) * 60 + VB.Val(Tx2)
		s = s & " à " & Tx1 & "h." & Tx2 & "m."
		txtDernièreHeure.Text = s
        ' `PremH2` and `DerH2` keep the second range's start and end in minutes from 0h.
        PremH2 = PremH
        DerH2 = DerH

        '***************************************************
        'INTERPOLATION DES LIGNES HORAIRES 2eme PLAGE
        'SOUVENT UNE LIGNE VIDE EST INTERCALEE DANS LE TABLEAU ENTRE LES 2 PLGES
        'les heures sont comptées de ZERO à 24 (méridien)
        'Redéclaration de upLgHr
        '****************************************************
        i = i + 1
        ' `i` moves past the separator, and the bound grows by the second range's step count plus
        ' 1. For example, a bound of 14 with a span of 1500 becomes 14 + 1 + 12 = 27. `Preserve`
        ' keeps the first range and the separator.
        upLgHr = upLgHr + 1 + CInt((LGmaxPlage2 - LGminPlage2) / 125)
        ReDim Preserve lgHr(upLgHr)
        LGminPlage2 = H0
        LGmaxPlage2 = H1
        ' As in the first range, the loop walks the unshifted hour angles 5 minutes at a time.
        For H = LGminPlage2 To LGmaxPlage2 Step 125
            RapidePlage1 = H / 100
            HH1 = VB.Int((RapidePlage1 - VB.Int(RapidePlage1 / 15) * 15) * 4) * 0.25 + VB.Int(RapidePlage1 / 15) * 15
            lgHr(i).H = HH1 / 15

            '*****************************
            'Traitement dans le cas de GREENWICH
            If FlagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then RapidePlage2 = (H - VB.Int(lgCorrection * 100 / 125) * 125) / 100 : RapidePlage2 = VB.Int((RapidePlage2 - VB.Int(RapidePlage2 / 15) * 15) * 4) * 0.25 + VB.Int(RapidePlage2 / 15) * 15
                If lblEstOuest.Text = "Ouest" Then RapidePlage2 = (H + VB.Int(lgCorrection * 100 / 125) * 125) / 100 : RapidePlage2 = VB.Int((RapidePlage2 - VB.Int(RapidePlage2 / 15) * 15) * 4) * 0.25 + VB.Int(RapidePlage2 / 15) * 15
				Tx1 = VB.Int(RapidePlage2 / 15)
				Tx2 = VB.Int((RapidePlage2 - VB.Val(Tx1) * 15) * 4)
				If VB.Int((RapidePlage2 - VB.Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(i).Heure = Tx1 & "h"
                    lgHr(i).flagHeure = True
                Else
                    lgHr(i).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(i).flagHeure = False
                End If
                lgHr(i).H = RapidePlage2 / 15
            End If

            '******************************************
            If FlagGreenwich = False Then
				Tx1 = VB.Int(HH1 / 15)
				Tx2 = VB.Int((HH1 - VB.Val(Tx1) * 15) * 4)
				If VB.Int((HH1 - VB.Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(i).Heure = Tx1 & "h"
                    lgHr(i).flagHeure = True
                Else
                    lgHr(i).Heure = Tx1 & "h" & Tx2 & "m"
                    lgHr(i).flagHeure = False
                End If
            End If
            '**************************************
            CotAnHo = 1 / Math.Tan(HH1 * (PI / 180))

            If FlagGreenwich = True Then
                If lblEstOuest.Text = "Est" Then CotAnHo = 1 / Math.Tan(HH1 * (PI / 180) + EpsiGrw)
                If lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Math.Tan(HH1 * (PI / 180) - EpsiGrw)
            End If
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            Atab = System.Math.Atan(TanAtab) * (180 / PI)

            'azimut du point repéré
            If RapidePlage1 < 180 And Atab < 0 Then Origine = 180 : FlagRapporteurExtraS = True
            If RapidePlage1 > 180 And Atab < 0 Then Origine = 360
            If Atab >= 0 Then Origine = 180
            Gisement = Origine + Atab
            '******************************************
            'Calcul du report
            '******************************************
            'Hémisphère nord
            If Gisement >= 0 And Gisement <= 90 Then
                If Atab < 45 Then Report = TanAtab * VB.Val(txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * VB.Val(txtReport.Text)
                lgHr(i).Rpt = VB.Format(Report, "#0.0000 ")
            End If
            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * VB.Val(txtReport.Text))
                If Atab < -45 Then Report = 1 / TanAtab * VB.Val(txtReport.Text)
                lgHr(i).Rpt = VB.Format(Report, "#0.0000 ")
            End If
            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then Report = -(TanAtab * VB.Val(txtReport.Text))
                If Atab > 45 Then Report = -(1 / TanAtab * VB.Val(txtReport.Text))
                lgHr(i).Rpt = VB.Format(Report, "#0.0000 ")
            End If
            ' Only the second range handles this fourth band, above 270.
            If Gisement > 270 And Gisement <= 380 Then
				If Atab <= 0 And Atab >= -45 Then Report = TanAtab * VB.Val(txtReport.Text)
				If Atab < -45 Then Report = -(1 / TanAtab * VB.Val(txtReport.Text))
				lgHr(i).Rpt = VB.Format(Report, "#0.0000 ")
			End If
			'*********

			'Format affichage Azimut horaire
			Tx1 = VB.Int(Math.Abs(Atab))
			Mn = VB.Int((Math.Abs(Atab) - VB.Val(Tx1)) * 60)
			Tx2 = VB.Format(Mn, "00")
			Mn = VB.Int(((Math.Abs(Atab) - VB.Val(Tx1)) * 60 - VB.Val(Tx2)) * 60)
			Tx3 = VB.Format(Mn, "00")


			'Affichage Azimut horaire
			If Atab < 0 Then lgHr(i).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then lgHr(i).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			If Atab > 0 Then lgHr(i).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

			'Affichage Tangente de Azimut horaire
			If Math.Abs(TanAtab) > 1 Then lgHr(i).TgAhor = VB.Format(1 / TanAtab, "#0.00000")
			If Math.Abs(TanAtab) <= 1 Then lgHr(i).TgAhor = VB.Format(TanAtab, "#0.00000")

            lgHr(i).P = Gisement * (PI / 180)

            'AFFICHAGE HEURE SOLAIRE
            'Format affichage position horaire absolue du Soleil en fonciton da Gisement du point
            Tx1 = VB.Int(Math.Abs(Gisement))
            Mn = VB.Int((Math.Abs(Gisement) - VB.Val(Tx1)) * 60)
            Tx2 = VB.Format(Mn, "00")

            'Affichage position Soleil en degré.sexagésimal ou en grades
            If flagOptDegSex = True Then
                If H = 18000 And FlagGreenwich = False Then Tx1 = "180" : Tx2 = "00"
                lgHr(i).APosition = Tx1 & "°" & Tx2 & "'"

            ElseIf flagOptDegSex = False Then
                Mn = Gisement * (200 / 180)
                If H = 18000 And FlagGreenwich = False Then Mn = 200
                lgHr(i).APosition = VB.Format(Mn, "#.00")
            End If
            '*******************************

            '**** Horizontale ou verticale ?
            If Gisement >= 0 And Gisement <= 45 Then lgHr(i).TouC = "H"
            If Gisement > 45 And Gisement <= 135 Then lgHr(i).TouC = "V"
            If Gisement > 135 And Gisement <= 225 Then lgHr(i).TouC = "H"
            If Gisement > 225 And Gisement <= 315 Then lgHr(i).TouC = "V"
            If Gisement > 315 And Gisement <= 380 Then lgHr(i).TouC = "H"

            '**** Azimut horaire transformé Atab  ---- OBTUS ----
            If Atab > 0 Then Atab = -(90 + (90 - Atab))
            If RapidePlage1 <= 180 And Atab < 0 Then Atab = Atab + 180
            If RapidePlage1 >= 270 And Atab < 0 Then Atab = -Atab

            '*************************************************
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * (PI / 180)))

            'Calcul declinaison de l'ombre (DecliRd) du style en fonction azimut point repéré (B2)
            B2 = AtSst - Atab * (PI / 180)
            xj = Sst * Math.Sin(B2)
            yj = Sst * Math.Cos(B2)
            xb = System.Math.Sqrt(System.Math.Pow(xj, 2) + System.Math.Pow(Sd, 2))
            Dg1 = Math.Abs(System.Math.Atan(xb / yj))
            ' The obtuse correction applies only before 270° of hour angle.
            If RapidePlage1 < 270 Then
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
                    Dg1 = PI - Dg1
                End If
            End If

            '*************************
            'Soleil le 22 décembre
            DecliRd = Dg1 - JP_DECE * (PI / 200)
            yb = xb * System.Math.Tan(DecliRd) + yj
            If yb > LimRDec Then
                lgHr(i).Dec22 = "    x    " : lgHr(i).A = 0
            ElseIf yb < 0 Then
                lgHr(i).Dec22 = "    |    " : lgHr(i).A = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) >= 270) Then
                lgHr(i).Dec22 = "    o    " : lgHr(i).A = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) <= 90) Then
                lgHr(i).Dec22 = "    o    " : lgHr(i).A = 0
            Else
                lgHr(i).Dec22 = VB.Format(yb, "#0.0000") : lgHr(i).A = yb
            End If
            '**********************************
            'Soleil à 21 Janvier et 21 novembre
            DecliRd = Dg1 - JP_JAN_NOV * (PI / 200)
            yb = xb * System.Math.Tan(DecliRd) + yj
            If yb > LimRDec Then
                lgHr(i).Jan21Nov = "    x    " : lgHr(i).B = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf yb < 0 Then
                lgHr(i).Jan21Nov = "    |    " : lgHr(i).B = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) >= 270) Then
                lgHr(i).Jan21Nov = "    o    " : lgHr(i).B = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) <= 90) Then
                lgHr(i).Jan21Nov = "    o    " : lgHr(i).B = 0
            Else
                lgHr(i).Jan21Nov = VB.Format(yb, "#0.0000") : lgHr(i).B = yb
            End If
            '***********************************
            'Soleil à 21 Février et 21 Octobre
            DecliRd = Dg1 - JP_FEV_OCT * (PI / 200)
            yb = xb * System.Math.Tan(DecliRd) + yj
            If yb > LimRDec Then
                lgHr(i).Fev21Oct = "    x    " : lgHr(i).C = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf yb < 0 Then
                lgHr(i).Fev21Oct = "    |    " : lgHr(i).C = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) >= 270) Then
                lgHr(i).Fev21Oct = "    o    " : lgHr(i).C = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) <= 90) Then
                lgHr(i).Fev21Oct = "    o    " : lgHr(i).C = 0
            Else
                lgHr(i).Fev21Oct = VB.Format(yb, "#0.0000") : lgHr(i).C = yb
            End If
            '********************************************
            'Soleil le 21 Mars et 21 Septembre
            DecliRd = Dg1 - JP_MAR_SEP * (PI / 200)
            yb = xb * System.Math.Tan(DecliRd) + yj
            If yb > LimRDec Then
                lgHr(i).Mar21Sep = "    x    " : lgHr(i).D = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf yb < 0 Then
                lgHr(i).Mar21Sep = "    |    " : lgHr(i).D = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) >= 270) Then
                lgHr(i).Mar21Sep = "    o    " : lgHr(i).D = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) <= 90) Then
                lgHr(i).Mar21Sep = "    o    " : lgHr(i).D = 0
            Else
                lgHr(i).Mar21Sep = VB.Format(yb, "#0.0000") : lgHr(i).D = yb
            End If
            '**********************************************
            'Soleil à 21 Avril et 22 août
            DecliRd = Dg1 - JP_AVR_AOU * (PI / 200)
            yb = xb * System.Math.Tan(DecliRd) + yj
            If yb > LimRDec Then
                lgHr(i).Avr21Aou = "    x    " : lgHr(i).E = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf yb < 0 Then
                lgHr(i).Avr21Aou = "    |    " : lgHr(i).E = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) >= 270) Then
                lgHr(i).Avr21Aou = "    o    " : lgHr(i).E = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) <= 90) Then
                lgHr(i).Avr21Aou = "    o    " : lgHr(i).E = 0
            Else
                lgHr(i).Avr21Aou = VB.Format(yb, "#0.0000") : lgHr(i).E = yb
            End If
            '**********************************************
            'Soleil à 21 Mai et 20 juillet
            DecliRd = Dg1 - JP_MAI_JUIL * (PI / 200)
            yb = xb * System.Math.Tan(DecliRd) + yj
            If yb > LimRDec Then
                lgHr(i).Mai21Jui = "    x    " : lgHr(i).F = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf yb < 0 Then
                lgHr(i).Mai21Jui = "    |    " : lgHr(i).F = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) >= 270) Then
                lgHr(i).Mai21Jui = "    o    " : lgHr(i).F = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) <= 90) Then
                lgHr(i).Mai21Jui = "    o    " : lgHr(i).F = 0
            Else
                lgHr(i).Mai21Jui = VB.Format(yb, "#0.0000") : lgHr(i).F = yb
            End If
            '*************************************************
            'Soleil au solstice dé'té
            DecliRd = Dg1 - JP_JUIN * (PI / 200)
            yb = xb * System.Math.Tan(DecliRd) + yj
            If yb > LimRDec Then
                lgHr(i).Juin21 = "    x    " : lgHr(i).G = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf yb < 0 Then
                lgHr(i).Juin21 = "    |    " : lgHr(i).G = 0 : lgHr(i).PtocMax = LimRDec
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) >= 270) Then
                lgHr(i).Juin21 = "    o    " : lgHr(i).G = 0
            ElseIf (yb > LimiteHorizon) And (CInt(Tx1) <= 90) Then
                lgHr(i).Juin21 = "    o    " : lgHr(i).G = 0
            Else
                lgHr(i).Juin21 = VB.Format(yb, "#0.0000") : lgHr(i).G = yb
            End If
            ' `i` ends as the total number of rows written, separator included.
            i = i + 1
        Next
        'MODIF DU 02-01-2013
        flagLigneDeclinaison = True

        'MODIF DU 12-01-2012
        flagDessin2Plages = True

        ' Both routines run only after both ranges and the separator are in `lgHr` and both flags
        ' are set.
        FiltreHeuresSolairesSEPTENTRIONAL()
        xyRapporteur2Plages()

        ' The lime colour and enabled state mark the table as ready to open.
        cmdParamTable.BackColor = Color.Lime
        cmdParamTable.Enabled = True

    End Sub
#End Region
End Class
