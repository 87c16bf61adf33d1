' Fills the shared Ani table with one row per 1.25° of hour angle (5 minutes of time) over two
' ranges: AniHmin1..AniHMax1, then AniHmin2..AniHMax2, in hundredths of a degree. An asterisk row
' separates the two ranges, and FiltrerLaCourbe2Plages runs at the end. Each row gets an hour
' label, the line angle Atab, its bearing Gisement on a 0–360 circle, an edge distance (Report)
' and the shadow length HDecim for declination DécliAni, or a marker when HDecim is not kept. All
' inputs and outputs are form-level state, including flagGreenwich, lgCorrection, EpsiGrw, the
' frmParamCadran controls and PremH1/DerH1/PremH2/DerH2. The scratch variables tx1, Tx2, Hmsd and
' Atab are reused from block to block, so the order of steps inside each loop matters.
Imports System.Math
Partial Public Class frmAnniversaire
	Inherits System.Windows.Forms.Form

	'cercle d'horizon en tropique
	'hémisphère sud : face sud : est-->ouest en 2 plages horaires
	Private Sub HémiSUDfaceSUDEST2Plages()
		Dim lg As Long, H As Integer
		Dim Hdec As Double, Hmsd As Double, Heuredec As Double, Hgrw As Double, Hdgr As Double, HDecim As Double
		Dim X2 As Double, Y2 As Double, AngStyle As Double, AngOmbre As Double, Nb As Double
		Dim Tx4 As Double
		Dim lg3 As Long, lg4 As Long, lg5 As Long, lg6 As Long
		Dim HminA As Double, HmaxA As Double, HminD As Double, HmaxD As Double
		Dim D As Double
		' D, in degrees, is the arc-cosine of TanLat times the tangent of DécliAni. First-range
		' rows whose hour angle is below D, and second-range rows above 360 − D, are blanked with
		' "o".
		D = Acos(TanLat * Tan(DécliAni * JP_DDR))
		D = D * JP_RDD
		HminA = AniHmin1
		HmaxA = AniHMax1
		HminD = AniHmin2
		HmaxD = AniHMax2
		' This sizing is replaced by the ReDim further down, once the range has been shifted.
		upAni = (HmaxA - HminA) / 125
		ReDim Ani(upAni)
		' Trims one 5-minute step off each end of the range. For example, 9000..27000 becomes
		' 9125..26875.
		lg3 = CLng(HminA) + 125
		lg4 = CLng(HmaxA) - 125
		If Not flagGreenwich Then
			HminA = lg3
			HmaxA = lg4
		End If
		If flagGreenwich Then
			If frmParamCadran.lblEstOuest.Text = "Est" Then
				' The Greenwich shift is lgCorrection in hundredths, rounded down to a multiple of
				' 125. For example, 4.3 gives Int(430/125)*125 = 375, a 3.75° shift, subtracted
				' for Est and added for Ouest.
				HminA = lg3 - Int((lgCorrection * 100) / 125) * 125
				HmaxA = lg4 - Int((lgCorrection * 100) / 125) * 125
			End If
			If frmParamCadran.lblEstOuest.Text = "Ouest" Then
				HminA = lg3 + Int((lgCorrection * 100) / 125) * 125
				HmaxA = lg4 + Int((lgCorrection * 100) / 125) * 125
			End If
		End If
		Hdec = HminA / 100
		' Rounds down to a whole minute of time (0.25°) within the hour. For example, 47.3 gives
		' 45 + Int(2.3*4)*0.25 = 47.25, so tx1 = 3 and Tx2 = 9.
		Hmsd = Int((Hdec - (Int(Hdec / 15) * 15)) * 4) * 0.25 + (Int(Hdec / 15) * 15)
		tx1 = Int(Hmsd / 15)
		Tx2 = Int((Hmsd - (Val(tx1) * 15)) * 4)
		' PremH and DerH are clock minutes. 3h09 gives 189. Only the shifted bounds feed them.
		PremH = Val(tx1) * 60 + Val(Tx2)
		Hdec = HmaxA / 100
		Hmsd = Int((Hdec - (Int(Hdec / 15) * 15)) * 4) * 0.25 + (Int(Hdec / 15) * 15)
		tx1 = Int(Hmsd / 15)
		Tx2 = Int((Hmsd - (Val(tx1) * 15)) * 4)
		DerH = Val(tx1) * 60 + Val(Tx2)
		PremH1 = PremH
		DerH1 = DerH
		' The table size is the number of rows the loop writes plus two.
		upAni = (HmaxA - HminA) / 125 + 2
		ReDim Ani(upAni)
		' The loop itself runs over the unshifted bounds. Greenwich only changes each row's label
		' and CotAnHo.
		HminA = lg3
		HmaxA = lg4
		H = 0
		For lg = HminA To HmaxA Step 125
			Hdec = lg / 100
			Heuredec = (Int((Hdec - (Int(Hdec / 15) * 15)) * 4) * 0.25) + (Int(Hdec / 15) * 15)
			Ani(H).H = Heuredec / 15
			If flagGreenwich Then
				If frmParamCadran.lblEstOuest.Text = "Est" Then
					' Each row's Greenwich label is built by applying the same 125-multiple shift
					' to lg and rounding to the minute again.
					Hgrw = (lg - Int((lgCorrection * 100) / 125) * 125) / 100
					Hgrw = (Int((Hgrw - (Int(Hgrw / 15) * 15)) * 4) * 0.25) + (Int(Hgrw / 15) * 15)
				End If
				If frmParamCadran.lblEstOuest.Text = "Ouest" Then
					Hgrw = (lg + Int((lgCorrection * 100) / 125) * 125) / 100
					Hgrw = (Int((Hgrw - (Int(Hgrw / 15) * 15)) * 4) * 0.25) + (Int(Hgrw / 15) * 15)
				End If
				tx1 = Int(Hgrw / 15)
				Tx2 = Int((Hgrw - (Val(tx1) * 15)) * 4)
				' flagHeure marks a whole hour, labelled "3h" rather than "3h9m".
				If Int((Hgrw - (Val(tx1) * 15)) * 4) = 0 Then
					Ani(H).Heure = tx1 & "h"
					Ani(H).flagHeure = True
				Else
					Ani(H).Heure = tx1 & "h" & Tx2 & "m"
					Ani(H).flagHeure = False
				End If
				Ani(H).H = (Hgrw / 15)
			End If
			If Not flagGreenwich Then
				tx1 = Int(Heuredec / 15)
				Tx2 = Int((Heuredec - (Val(tx1) * 15)) * 4)
				If Int((Heuredec - (Val(tx1) * 15)) * 4) = 0 Then
					Ani(H).Heure = tx1 & "h"
					Ani(H).flagHeure = True
				Else
					Ani(H).Heure = tx1 & "h" & Tx2 & "m"
					Ani(H).flagHeure = False
				End If
			End If
			' With Greenwich on, EpsiGrw is added to the hour angle for Est and subtracted for
			' Ouest before the cotangent is taken.
			CotAnHo = 1 / Tan(Heuredec * JP_DDR)
			If flagGreenwich And frmParamCadran.lblEstOuest.Text = "Est" Then CotAnHo = 1 / Tan((Heuredec * JP_DDR) + EpsiGrw)
			If flagGreenwich And frmParamCadran.lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Tan((Heuredec * JP_DDR) - EpsiGrw)
			TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
			' Atan keeps Atab within −90..90. Its sign and the side of 180° choose the origin
			' below, so that Gisement lands on 0–360.
			Atab = -Atan(TanAtab) * JP_RDD
			'L'origine
			If Hdec < 180 And Atab < 0 Then Origine = 360
			If Hdec <= 180 And Atab >= 0 Then Origine = 180
			If Hdec > 180 And Atab < 0 Then Origine = 180
			If Hdec > 180 And Atab >= 0 Then Origine = 0
			'Le gisement
			Gisement = Origine + Atab
			'Le report
			If Gisement > 90 And Gisement <= 180 Then
				' For Atab = −30 and a Report field of 100, TanAtab = 0.5774, so Report = 57.7350.
				' The cotangent form is used past 45°, so the value stays on the edge facing that
				' bearing.
				If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
				If Atab < -45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
				Ani(H).Rpt = Format(Report, "#0.0000 ")
			End If
			If Gisement > 180 And Gisement <= 270 Then
				If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
				If Atab > 45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
				Ani(H).Rpt = Format(Report, "#0.0000 ")
			End If
			If Gisement > 270 And Gisement <= 380 Then
				If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
				If Atab < -45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
				Ani(H).Rpt = Format(Report, "#0.0000 ")
			End If

			'L' azimut au signé 
			tx1 = Int(Abs(Atab))
			' Builds an unsigned degree-minute-second string. For example, −12.5 gives tx1 "12",
			' Tx2 "30", Tx3 "00", and the sign is prefixed after.
			Nb = Int((Abs(Atab) - Val(tx1)) * 60)
			Tx2 = Format(Nb, "00")
			Nb = Int(((Abs(Atab) - Val(tx1)) * 60 - Val(Tx2)) * 60)
			Tx3 = Format(Nb, "00")
			If Atab < 0 Then Ani(H).Ahor = "-" & tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			' Order matters here. Below one whole degree, this unsigned form is kept for an angle
			' shown as zero, while a positive angle gets its + back on the next line.
			If tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Ani(H).Ahor = tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			If Atab > 0 Then Ani(H).Ahor = "+" & tx1 & "°" & Tx2 & "'" & Tx3 & "''"

			' Taking the reciprocal when |TanAtab| > 1 keeps TgAhor between −1 and 1, matching the
			' tangent/cotangent choice made for Report.
			If Abs(TanAtab) > 1 Then Ani(H).TgAhor = Format(-(1 / TanAtab), "#0.00000")
			If Abs(TanAtab) <= 1 Then Ani(H).TgAhor = Format(-(TanAtab), "#0.00000")

			Ani(H).P = Gisement * JP_DDR
			' Position sur la rose ou sur le cadran
			' En degréx sexagésimaux
			tx1 = Int(Abs(Gisement))
			Nb = Int((Abs(Gisement) - Val(tx1)) * 60)
			Tx2 = Format(Nb, "00")
			If flagOptDegSex = True Then
				' Pins the row at exactly 180° (12h) to 180°00' or 200 grades, whatever bearing
				' the trigonometry produced there.
				If lg = 18000 And Not flagGreenwich Then
					tx1 = "180"
					Tx2 = "00"
				End If
				Ani(H).APosition = tx1 & "°" & Tx2 & "'"
			ElseIf flagOptDegSex = False Then
				'En degréx centéassimaux
				Nb = Gisement * (400 / 360)
				If lg = 18000 And Not flagGreenwich Then
					Nb = 200
				End If
				Ani(H).APosition = Format(Nb, "#.00")
			End If

			' A bearing within 45° of 0, 180 or 360 is tagged H, and one within 45° of 90 or 270
			' is tagged V. This mirrors the tangent/cotangent split used for Report.
			If Gisement >= 0 And Gisement <= 45 Then Ani(H).TouC = "H"
			If Gisement > 45 And Gisement <= 135 Then Ani(H).TouC = "V"
			If Gisement > 135 And Gisement <= 225 Then Ani(H).TouC = "H"
			If Gisement > 225 And Gisement <= 315 Then Ani(H).TouC = "V"
			If Gisement > 315 And Gisement <= 380 Then Ani(H).TouC = "H"

			'la projection du soleil: Fs
			'Calcul du projeté des ombragés par les styles Vertical, Incliné et Couché  
			Atab = -Atab
			' Déclinaison and Latitude are passed to Sin and Tan without conversion, so they must
			' already be in radians.
			AtSst = Atan((Sin(Déclinaison)) / (Tan(Latitude)))
			' Folds the negated Atab onto 0–180. Hour angles past 180° and positive angles are
			' pushed onto 180–360.
			If Atab < 0 Then Atab = (90 + Atab + 90)
			If Hdec > 180 And Atab > 0 Then Atab = Atab + 180
			' LimiteHorizon grows as 1/cos of the folded angle and goes unbounded near 90° or
			' 270°.
			LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * JP_DDR))
			Hdgr = AtSst - (Atab * JP_DDR)
			X2 = Sst * Sin(Hdgr)
			Y2 = Sst * Cos(Hdgr)
			' Hmsd is reused as the in-plane distance, the hypotenuse of X2 and Sd.
			Hmsd = Sqrt(X2 ^ 2 + Sd ^ 2)
			AngStyle = Abs(Atan(Hmsd / Y2))
			' When the bearing is 90° or more from RécupPosStyle, the style angle is taken from
			' the other side (π − angle).
			If Abs(RécupPosStyle - Gisement) >= 90 Then AngStyle = JP_Pi - AngStyle
			AngOmbre = AngStyle + (DécliAni * JP_DDR)
			' HDecim is the shadow length for the date line. It is tested in order: beyond LimRDec
			' gives "x", negative gives "|", and past LimiteHorizon on bearings ≥270° or ≤90°
			' gives "o". Every marker stores A = 0.
			HDecim = (Hmsd * Tan(AngOmbre)) + Y2
			If HDecim > LimRDec Then
				Ani(H).PAni = "    x    "
				Ani(H).A = 0.0
			ElseIf HDecim < 0 Then
				Ani(H).PAni = "    |    "
				Ani(H).A = 0.0
			ElseIf HDecim > LimiteHorizon And CInt(tx1) >= 270 Then
				Ani(H).PAni = "    o    "
				Ani(H).A = 0.0
			ElseIf HDecim > LimiteHorizon And CInt(tx1) <= 90 Then
				Ani(H).PAni = "    o    "
				Ani(H).A = 0.0
			Else
				Ani(H).PAni = Format(HDecim, "#0.0000")
				Ani(H).A = HDecim
			End If
			' Applied after the classification, so it overrides any value when the sun is below
			' the D limit.
			If Heuredec < D Then
				Ani(H).PAni = "    o    "
				Ani(H).A = 0.0
			End If

			H += 1
		Next
		' Adds one slot and writes an asterisk row at index H, just after the first range, as the
		' visual separator.
		ReDim Preserve Ani(upAni + 1)
		Ani(H).Heure = "********"
		Ani(H).Ahor = "***************"
		Ani(H).TgAhor = "***************"
		Ani(H).APosDd = "*****************"
		Ani(H).APosition = "*****************"
		Ani(H).Rpt = "********"
		Ani(H).TouC = "*"
		Ani(H).PAni = "************"
		' Tx4 is the mirror limit of D for the second range.
		Tx4 = 360 - D
		lg5 = CLng(HminD) + 125
		lg6 = CLng(HmaxD) - 125
		If Not flagGreenwich Then
			HminD = lg5
			HmaxD = lg6
		End If
		If flagGreenwich Then
			If frmParamCadran.lblEstOuest.Text = "Est" Then
				HminD = lg5 - Int((lgCorrection * 100) / 125) * 125
				HmaxD = lg6 - Int((lgCorrection * 100) / 125) * 125
			End If
			If frmParamCadran.lblEstOuest.Text = "Ouest" Then
				HminD = lg5 + Int((lgCorrection * 100) / 125) * 125
				HmaxD = lg6 + Int((lgCorrection * 100) / 125) * 125
			End If
		End If
		Hdec = HminD / 100
		Hmsd = Int((Hdec - (Int(Hdec / 15) * 15)) * 4) * 0.25 + (Int(Hdec / 15) * 15)
		tx1 = Int(Hmsd / 15)
		Tx2 = Int((Hmsd - (Val(tx1) * 15)) * 4)
		PremH = Val(tx1) * 60 + Val(Tx2)
		Hdec = HmaxD / 100
		Hmsd = Int((Hdec - (Int(Hdec / 15) * 15)) * 4) * 0.25 + (Int(Hdec / 15) * 15)
		tx1 = Int(Hmsd / 15)
		Tx2 = Int((Hmsd - (Val(tx1) * 15)) * 4)
		DerH = Val(tx1) * 60 + Val(Tx2)
		PremH2 = PremH
		DerH2 = DerH
		' Moves past the separator, so the second range starts on the next index.
		H += 1
		' Grows the table by the number of 125 steps in the second range and keeps the rows
		' already written.
		upAni = upAni + 1 + CInt((HmaxD - HminD) / 125)
		ReDim Preserve Ani(upAni)
		HminD = lg5
		HmaxD = lg6
		For lg = HminD To HmaxD Step 125
			Hdec = lg / 100
			Heuredec = (Int((Hdec - (Int(Hdec / 15) * 15)) * 4) * 0.25) + (Int(Hdec / 15) * 15)
			Ani(H).H = Heuredec / 15
			If flagGreenwich Then
				If frmParamCadran.lblEstOuest.Text = "Est" Then
					Hgrw = (lg - Int((lgCorrection * 100) / 125) * 125) / 100
					Hgrw = (Int((Hgrw - (Int(Hgrw / 15) * 15)) * 4) * 0.25) + (Int(Hgrw / 15) * 15)
				End If
				If frmParamCadran.lblEstOuest.Text = "Ouest" Then
					Hgrw = (lg + Int((lgCorrection * 100) / 125) * 125) / 100
					Hgrw = (Int((Hgrw - (Int(Hgrw / 15) * 15)) * 4) * 0.25) + (Int(Hgrw / 15) * 15)
				End If
				tx1 = Int(Hgrw / 15)
				Tx2 = Int((Hgrw - (Val(tx1) * 15)) * 4)
				If Int((Hgrw - (Val(tx1) * 15)) * 4) = 0 Then
					Ani(H).Heure = tx1 & "h"
					Ani(H).flagHeure = True
				Else
					Ani(H).Heure = tx1 & "h" & Tx2 & "m"
					Ani(H).flagHeure = False
				End If
				Ani(H).H = (Hgrw / 15)
			End If
			If Not flagGreenwich Then
				tx1 = Int(Heuredec / 15)
				Tx2 = Int((Heuredec - (Val(tx1) * 15)) * 4)
				If Int((Heuredec - (Val(tx1) * 15)) * 4) = 0 Then
					Ani(H).Heure = tx1 & "h"
					Ani(H).flagHeure = True
				Else
					Ani(H).Heure = tx1 & "h" & Tx2 & "m"
					Ani(H).flagHeure = False
				End If
			End If
			CotAnHo = 1 / Tan(Heuredec * JP_DDR)
			If flagGreenwich And frmParamCadran.lblEstOuest.Text = "Est" Then CotAnHo = 1 / Tan((Heuredec * JP_DDR) + EpsiGrw)
			If flagGreenwich And frmParamCadran.lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Tan((Heuredec * JP_DDR) - EpsiGrw)
			TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
			Atab = -Atan(TanAtab) * JP_RDD
			'L'origine
			If Hdec > 180 And Atab > 0 Then Origine = 0
			If Hdec > 180 And Atab <= 0 Then Origine = 180
			Gisement = Origine + Atab
			'Le report
			If Gisement < 90 Then
				' For bearings below 90°, the sign of Report is the opposite of the 270–380 case.
				If Atab <= 0 And Atab <= -45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
				If Atab > 45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
				If Atab > 0 And Atab <= 45 Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
				Ani(H).Rpt = Format(Report, "#0.0000 ")
			End If
			If Gisement >= 90 And Gisement <= 180 Then
				If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
				If Atab < -45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
				Ani(H).Rpt = Format(Report, "#0.0000 ")
			End If
			If Gisement > 180 And Gisement <= 270 Then
				If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
				If Atab > 45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
				Ani(H).Rpt = Format(Report, "#0.0000 ")
			End If
			If Gisement > 270 And Gisement <= 380 Then
				If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
				If Atab < -45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
				Ani(H).Rpt = Format(Report, "#0.0000 ")
			End If

			'L' azimut au signé 
			tx1 = Int(Abs(Atab))
			Nb = Int((Abs(Atab) - Val(tx1)) * 60)
			Tx2 = Format(Nb, "00")
			Nb = Int(((Abs(Atab) - Val(tx1)) * 60 - Val(Tx2)) * 60)
			Tx3 = Format(Nb, "00")
			If Atab < 0 Then Ani(H).Ahor = "-" & tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			If tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Ani(H).Ahor = tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			If Atab > 0 Then Ani(H).Ahor = "+" & tx1 & "°" & Tx2 & "'" & Tx3 & "''"

			If Abs(TanAtab) > 1 Then Ani(H).TgAhor = Format(-(1 / TanAtab), "#0.00000")
			If Abs(TanAtab) <= 1 Then Ani(H).TgAhor = Format(-(TanAtab), "#0.00000")

			Ani(H).P = Gisement * JP_DDR
			' Position sur la rose ou sur le cadran
			' En degréx sexagésimaux
			tx1 = Int(Abs(Gisement))
			Nb = Int((Abs(Gisement) - Val(tx1)) * 60)
			Tx2 = Format(Nb, "00")
			If flagOptDegSex = True Then
				If lg = 18000 And Not flagGreenwich Then
					tx1 = "180"
					Tx2 = "00"
				End If
				Ani(H).APosition = tx1 & "°" & Tx2 & "'"
			ElseIf flagOptDegSex = False Then
				'En degréx centéassimaux
				Nb = Gisement * (400 / 360)
				If lg = 18000 And Not flagGreenwich Then
					Nb = 200
				End If
				Ani(H).APosition = Format(Nb, "#.00")
			End If

			If Gisement >= 0 And Gisement <= 45 Then Ani(H).TouC = "H"
			If Gisement > 45 And Gisement <= 135 Then Ani(H).TouC = "V"
			If Gisement > 135 And Gisement <= 225 Then Ani(H).TouC = "H"
			If Gisement > 225 And Gisement <= 315 Then Ani(H).TouC = "V"
			If Gisement > 315 And Gisement <= 380 Then Ani(H).TouC = "H"

			'la projection du soleil: Fs
			'Calcul du projeté des ombragés par les styles Vertical, Incliné et Couché
			Atab = -Atab
			AtSst = Atan((Sin(Déclinaison)) / (Tan(Latitude)))
			If Atab < 0 Then Atab = (90 + Atab + 90)
			If Hdec > 180 And Atab > 0 Then Atab = Atab + 180
			LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * JP_DDR))
			Hdgr = AtSst - (Atab * JP_DDR)
			X2 = Sst * Sin(Hdgr)
			Y2 = Sst * Cos(Hdgr)
			Hmsd = Sqrt(X2 ^ 2 + Sd ^ 2)
			AngStyle = Abs(Atan(Hmsd / Y2))
			' Skips the supplement when the difference is 270° or more. Such pairs lie across
			' 0/360 and are really close, for example 350 and 10.
			If Abs(Gisement - RécupPosStyle) < 270 Then
				If Abs(RécupPosStyle - Gisement) >= 90 Then AngStyle = JP_Pi - AngStyle
			End If
			AngOmbre = AngStyle + (DécliAni * JP_DDR)
			HDecim = (Hmsd * Tan(AngOmbre)) + Y2
			If HDecim > LimRDec Then
				'si la mesure est supérieure à la limite possible => pas d'ombre sur le cadran
				Ani(H).PAni = "    x    "
				Ani(H).A = 0.0
			ElseIf HDecim < 0 Then
				Ani(H).PAni = "    |    "
				Ani(H).A = 0.0
			ElseIf HDecim > LimiteHorizon And CInt(tx1) >= 270 Then
				Ani(H).PAni = "    o    "
				Ani(H).A = 0.0
			ElseIf HDecim > LimiteHorizon And CInt(tx1) <= 90 Then
				Ani(H).PAni = "    o    "
				Ani(H).A = 0.0
			Else
				Ani(H).PAni = Format(HDecim, "#0.0000")
				Ani(H).A = HDecim
			End If

			' Blanks second-range rows whose hour angle is past 360 − D, after all other tests.
			If Heuredec > Tx4 Then
				Ani(H).PAni = "    o    "
				Ani(H).A = 0.0
			End If
			H += 1
		Next
		' The finished two-range table, with its separator row, is handed to
		' FiltrerLaCourbe2Plages.
		FiltrerLaCourbe2Plages()
	End Sub

End Class
