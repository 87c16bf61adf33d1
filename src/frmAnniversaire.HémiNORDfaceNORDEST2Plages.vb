' Fills the form-level Ani array with one table row per 1.25-unit step of two separate ranges,
' AniHmin1..AniHMax1 and then AniHmin2..AniHMax2, with a row of asterisks between them, and
' finally hands the array to FiltrerLaCourbe2Plages. Each row gets a time label, an angle Atab
' computed from CosLat, CosDec, SinDec and SinLat, a position Gisement, formatted text columns and
' a length P3 or a marker string. The trigonometric inputs, style values (Sst, Sd, AtSst,
' RécupPosStyle) and limits (LimRDec, DeltaHorizon) are read here, not set, so they must be filled
' before the call. The range bounds of each half are also left in PremH1/DerH1 and PremH2/DerH2.
Option Strict Off
Option Explicit On

Partial Public Class frmAnniversaire
	Inherits System.Windows.Forms.Form
	
	Private Sub HémiNORDfaceNORDEST2Plages()
		
		Dim jour As Double
		Dim PremHeure As Double
		Dim h As Double
		Dim Voi As Double
		Dim Voi2 As Double
		Dim Wt As Double
		Dim m As Integer
		Dim Triangle As Double
		Dim ProjSst As Double
		dim P1 As double
		Dim A As Double
		Dim AngtQ As Double
		Dim P3 As Double
		Dim P2 As Double
		
		Dim Angle As Double
		Dim KerH As Double
		Dim StyleBas As Double
		Dim demiHmin1 As Double
		Dim demiHMax1 As Double
		Dim demiHmin2 As Double
		Dim demiHMax2 As Double
		
		Dim Largeur As Long
		Dim ArrDem1 As Long
		Dim ArrDem2 As Long
		
		' Wt is the acos, scaled by JP_RDD, of tan(RécupLat) times the tangent of DécliAni scaled
		' by JP_DDR. Rows whose quantized value falls below Wt (first range) or above 360 - Wt
		' (second range) are later marked "o". If the product leaves [-1, 1], Math.Acos returns
		' NaN, every comparison with it is false, and no row is cut.
		KerH = RécupLat
		StyleBas = Math.Tan(KerH)
		Wt = StyleBas * Math.Tan(DécliAni * JP_DDR)
		Wt = Math.Acos(Wt)
		Wt = Wt * JP_RDD
		
		demiHmin1 = AniHmin1
		demiHMax1 = AniHMax1
		demiHmin2 = AniHmin2
		demiHMax2 = AniHMax2
		
		upAni = ((demiHMax1 - demiHmin1) / 125)
		ReDim Ani(upAni)
		
		' The loop bounds drop one 125 step at each end, so the range endpoints themselves get no
		' row. For example, 6000..12000 loops over 6125..11875, which is 47 rows.
		ArrDem1 = CLng(demiHmin1) + 125
		ArrDem2 = CLng(demiHMax1) - 125
		
		If Not flagGreenwich Then
			demiHmin1 = ArrDem1
			demiHMax1 = ArrDem2
		End If
		
		' With flagGreenwich set, the bounds move by a whole number of 125 steps so they stay on
		' the same grid. For example, lgCorrection 2.6 gives Int(260/125) = 2, a shift of 250.
		' "Est" subtracts it and "Ouest" adds it.
		If flagGreenwich Then
			If frmParamCadran.lblEstOuest.Text = "Est" Then
				demiHmin1 = ArrDem1 - Int((lgCorrection * 100 / 125)) * 125
				demiHMax1 = ArrDem2 - Int((lgCorrection * 100 / 125)) * 125
			End If
			If frmParamCadran.lblEstOuest.Text = "Ouest" Then
				demiHmin1 = ArrDem1 + Int((lgCorrection * 100 / 125)) * 125
				demiHMax1 = ArrDem2 + Int((lgCorrection * 100 / 125)) * 125
			End If
		End If
		
		' Quantizes h to quarter units inside each block of 15 and turns the result into minutes.
		' For example, h = 47.3 gives 45 + Int(2.3*4)*0.25 = 47.25, so Tx1 = 3, Tx2 = 9 and PremH
		' = 189.
		h = demiHmin1 / 100
		jour = Int((h - Int(h / 15) * 15) * 4) * 0.25 + Int(h / 15) * 15
		Tx1 = CStr(Int(jour / 15))
		Tx2 = CStr(Int(((jour) - (Val(Tx1) * 15)) * 4))
		PremH = (Val(Tx1) * 60) + Val(Tx2)
		
		h = demiHMax1 / 100
		jour = Int((h - Int(h / 15) * 15) * 4) * 0.25 + Int(h / 15) * 15
		Tx1 = CStr(Int(jour / 15))
		Tx2 = CStr(Int(((jour) - (Val(Tx1) * 15)) * 4))
		DerH = (Val(Tx1) * 60) + Val(Tx2)
		
		PremH1 = PremH
		DerH1 = DerH
		
		' The shift moves both bounds equally, so upAni is (AniHMax1 - AniHmin1)/125. In the
		' 6000..12000 example that is 48, which leaves room for the 47 rows plus the separator.
		upAni = (((demiHMax1 - demiHmin1) / 125) + 2)
		ReDim Ani(upAni)
		
		' The loop runs on the unshifted grid. The Greenwich shift is applied only to each row's
		' label, through PremHeure.
		demiHmin1 = ArrDem1
		demiHMax1 = ArrDem2
		
		m = 0
		
		For Largeur = demiHmin1 To demiHMax1 Step 125
			
			h = Largeur / 100
			jour = Int((h - Int(h / 15) * 15) * 4) * 0.25 + Int(h / 15) * 15
			
			Ani(m).H = jour / 15
			' Under flagGreenwich the label and Ani(m).H come from the shifted value. The shift is
			' the same 125-multiple as above. flagHeure is True only when the minute part is 0, as
			' in "3h".
			If flagGreenwich Then
				If frmParamCadran.lblEstOuest.Text = "Est" Then
					PremHeure = ((Largeur - (Int((lgCorrection * 100) / 125)) * 125) / 100)
					PremHeure = Int((PremHeure - Int(PremHeure / 15) * 15) * 4) * 0.25 + Int(PremHeure / 15) * 15
				End If
				If frmParamCadran.lblEstOuest.Text = "Ouest" Then
					PremHeure = ((Largeur + (Int((lgCorrection * 100) / 125)) * 125) / 100)
					PremHeure = Int((PremHeure - Int(PremHeure / 15) * 15) * 4) * 0.25 + Int(PremHeure / 15) * 15
				End If
				Tx1 = CStr(Int(PremHeure / 15))
				Tx2 = CStr(Int(((PremHeure) - (Val(Tx1) * 15)) * 4))
				If Int(((PremHeure) - (Val(Tx1) * 15)) * 4) = 0 Then
					Ani(m).Heure = Tx1 & "h"
					Ani(m).flagHeure = True
				Else
					Ani(m).Heure = Tx1 & "h" & Tx2 & "m"
					Ani(m).flagHeure = False
				End If
				Ani(m).H = (PremHeure) / 15
			End If
			If Not flagGreenwich Then
				Tx1 = CStr(Int(jour / 15))
				Tx2 = CStr(Int(((jour) - (Val(Tx1) * 15)) * 4))
				If Int(((jour) - (Val(Tx1) * 15)) * 4) = 0 Then
					Ani(m).Heure = Tx1 & "h"
					Ani(m).flagHeure = True
				Else
					Ani(m).Heure = Tx1 & "h" & Tx2 & "m"
					Ani(m).flagHeure = False
				End If
			End If
			
			' The cotangent uses the unshifted jour. Under flagGreenwich it is offset by EpsiGrw,
			' added for "Est" and subtracted for "Ouest".
			CotAnHo = 1 / Math.Tan(jour * JP_DDR)
			If flagGreenwich And frmParamCadran.lblEstOuest.Text = "Est" Then
				CotAnHo = 1 / Math.Tan(jour * JP_DDR + EpsiGrw)
			End If
			If flagGreenwich And frmParamCadran.lblEstOuest.Text = "Ouest" Then
				CotAnHo = 1 / Math.Tan(jour * JP_DDR - EpsiGrw)
			End If
			
			' Math.Atan keeps Atab strictly between -90 and 90. The quadrant comes from Origine
			' below.
			TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
			Atab = Math.Atan(TanAtab)
			Atab = Atab * JP_RDD
			
			' First range: a negative Atab gets 180 added, and a positive one stays at 0 unless h
			' is past 180.
			If Atab >= 0 Then Origine = 0
			If Atab < 0 Then Origine = 180
			
			If h > 180 And Atab > 0 Then Origine = 180
			
			Gisement = Origine + Atab
			
			' For |Atab| under 45 the tangent is used, and above 45 its inverse, so the factor
			' applied to txtReport stays at most 1 in magnitude. The sign depends on the quadrant
			' of Gisement.
			If Gisement >= 0 And Gisement <= 90 Then
				If Atab < 45 Then Report = (TanAtab * Val(frmParamCadran.txtReport.Text))
				If Atab > 45 Then Report = (1 / TanAtab) * Val(frmParamCadran.txtReport.Text)
				Ani(m).Rpt = Format(Report, "#0.0000 ")
			End If
			If Gisement > 90 And Gisement <= 180 Then
				If (Atab <= 0) And (Atab >= -45) Then Report = (-(TanAtab * Val(frmParamCadran.txtReport.Text)))
				If (Atab < -45) Then Report = ((1 / TanAtab) * Val(frmParamCadran.txtReport.Text))
				Ani(m).Rpt = Format(Report, "#0.0000 ")
			End If
			If Gisement > 180 And Gisement <= 270 Then
				If (Atab > 0) And (Atab < 45) Then Report = (-(TanAtab * Val(frmParamCadran.txtReport.Text)))
				If (Atab > 45) Then Report = (-(1 / TanAtab) * Val(frmParamCadran.txtReport.Text))
				Ani(m).Rpt = Format(Report, "#0.0000 ")
			End If
			
			' Degrees, minutes and seconds of |Atab|, each truncated. For example, -12.5125 gives
			' "-12°30'45''". An exact zero prints unsigned as "0°00'00''".
			Tx1 = CStr(Int(Math.Abs(Atab)))
			Voi = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
			Tx2 = Format(Voi, "00")
			Voi2 = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - (Val(Tx2))) * 60)
			Tx3 = Format(Voi2, "00")
			
			If Atab < 0 Then Ani(m).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Ani(m).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			If Atab > 0 Then Ani(m).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			
			' Keeps whichever of the tangent or its inverse has magnitude at most 1, like Report.
			If Math.Abs(TanAtab) > 1 Then Ani(m).TgAhor = Format(1 / TanAtab, "#0.00000")
			If Math.Abs(TanAtab) <= 1 Then Ani(m).TgAhor = Format(TanAtab, "#0.00000")
			
			Ani(m).P = Gisement * JP_DDR
			
			' Tx1 now holds the whole degrees of Gisement. The P3 classification below reads it
			' through CInt(Tx1).
			Tx1 = CStr(Int(Math.Abs(Gisement)))
			Voi = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
			Tx2 = Format(Voi, "00")
			
			' Depending on flagOptDegSex, the position is printed as degrees and minutes or scaled
			' by 10/9 (400 units per full turn). At Largeur 18000 without the Greenwich shift it
			' is forced to exactly 180°00' or 200.
			If flagOptDegSex Then
				If Largeur = 18000 And Not flagGreenwich Then
					Tx1 = "180"
					Tx2 = "00"
				End If
				Ani(m).APosition = Tx1 & "°" & Tx2 & "'"
			ElseIf Not flagOptDegSex Then 
				Voi = Gisement * (10 / 9)
				If Largeur = 18000 And Not flagGreenwich Then Voi = 200
				Ani(m).APosition = Format(Voi, "#.00")
			End If
			
			' "H" marks positions within 45 of 0 or 180, and "V" marks those within 45 of 90 or
			' 270.
			If Gisement >= 0 And Gisement <= 45 Then Ani(m).TouC = "H"
			If Gisement > 45 And Gisement <= 135 Then Ani(m).TouC = "V"
			If Gisement > 135 And Gisement <= 225 Then Ani(m).TouC = "H"
			If Gisement > 225 And Gisement <= 315 Then Ani(m).TouC = "V"
			If Gisement > 315 And Gisement <= 380 Then Ani(m).TouC = "H"
			
			' Afterwards Atab equals Gisement in every case. For example, -30 becomes 150 = 180 +
			' (-30).
			If h > 180 And Atab > 0 Then Atab = 180 + Atab
			If Atab < 0 Then Atab = 90 + Atab + 90
			
			' Sst is split into components along and across the direction Atab. Triangle combines
			' the across part with Sd, and A is the angle whose tangent is Triangle/ProjSst.
			LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))
			AngtQ = (AtSst) - (Atab * JP_DDR)
			P1 = Sst * Math.Sin(AngtQ)
			ProjSst = Sst * Math.Cos(AngtQ)
			Triangle = Math.Sqrt(Math.Pow(Math.Abs(P1), 2) + Math.Pow(Sd, 2))
			A = Math.Abs(Math.Atan(Triangle / ProjSst))
			' A is replaced by its supplement when the style position and Gisement are at least 90
			' apart.
			If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
				A = JP_Pi - A
			End If
			P2 = A - (DécliAni * JP_DDR)
			
			P3 = (Triangle * Math.Tan(P2)) + ProjSst
			
			' Markers replace the value and A is set to 0 in each of these cases: "x" beyond
			' LimRDec, "|" for a negative P3, and "o" past LimiteHorizon when Gisement is at most
			' 90 or at least 270. The checks run in this order, so the first match wins.
			If P3 > LimRDec Then
				Ani(m).PAni = "    x    "
				Ani(m).A = 0
			ElseIf P3 < 0 Then 
				Ani(m).PAni = "    |    "
				Ani(m).A = 0
			ElseIf P3 > LimiteHorizon And CInt(Tx1) >= 270 Then 
				Ani(m).PAni = "    o    "
				Ani(m).A = 0
			ElseIf P3 > LimiteHorizon And CInt(Tx1) <= 90 Then 
				Ani(m).PAni = "    o    "
				Ani(m).A = 0
			Else
				Ani(m).PAni = Format(P3, "#0.0000")
				Ani(m).A = P3
			End If
			
			' This cutoff runs last, so it overrides any value or marker set above.
			If jour < Wt Then
				Ani(m).PAni = "    o    "
				Ani(m).A = 0
			End If
			
			m = (m + 1)
			
		Next Largeur
		
		' The separator lands at index m, one past the last filled row. In the example that is 47.
		ReDim Preserve Ani(upAni + 1)
		Ani(m).Heure = "********"
		Ani(m).Ahor = "***************"
		Ani(m).TgAhor = "***************"
		Ani(m).APosDd = "*****************"
		Ani(m).APosition = "*****************"
		Ani(m).Rpt = "********"
		Ani(m).TouC = "*"
		Ani(m).PAni = "************"
		
		' Angle is the mirror cutoff for the second range. Its bounds are trimmed and
		' Greenwich-shifted exactly as in the first range.
		Angle = 360 - Wt
		ArrDem1 = CLng(demiHmin2) + 125
		ArrDem2 = CLng(demiHMax2) - 125
		
		If Not flagGreenwich Then
			demiHmin2 = ArrDem1
			demiHMax2 = ArrDem2
		End If
		
		If flagGreenwich Then
			If frmParamCadran.lblEstOuest.Text = "Est" Then
				demiHmin2 = ArrDem1 - Int((lgCorrection * 100 / 125)) * 125
				demiHMax2 = ArrDem2 - Int((lgCorrection * 100 / 125)) * 125
			End If
			If frmParamCadran.lblEstOuest.Text = "Ouest" Then
				demiHmin2 = ArrDem1 + Int((lgCorrection * 100 / 125)) * 125
				demiHMax2 = ArrDem2 + Int((lgCorrection * 100 / 125)) * 125
			End If
		End If
		
		h = demiHmin2 / 100
		jour = Int((h - Int(h / 15) * 15) * 4) * 0.25 + Int(h / 15) * 15
		Tx1 = CStr(Int(jour / 15))
		Tx2 = CStr(Int(((jour) - (Val(Tx1) * 15)) * 4))
		PremH = (Val(Tx1) * 60) + Val(Tx2)
		
		h = demiHMax2 / 100
		jour = Int((h - Int(h / 15) * 15) * 4) * 0.25 + Int(h / 15) * 15
		Tx1 = CStr(Int(jour / 15))
		Tx2 = CStr(Int(((jour) - (Val(Tx1) * 15)) * 4))
		DerH = (Val(Tx1) * 60) + Val(Tx2)
		
		PremH2 = PremH
		DerH2 = DerH
		
		' m steps past the separator, so the second range starts right after it, at 48 in the
		' example.
		m = (m + 1)
		' The array grows by one slot for the separator step plus the step count of the second
		' range. Preserve keeps the first range's rows.
		upAni = upAni + 1 + CInt((demiHMax2 - demiHmin2) / 125)
		ReDim Preserve Ani(upAni)
		
		demiHmin2 = ArrDem1
		demiHMax2 = ArrDem2
		
		For Largeur = demiHmin2 To demiHMax2 Step 125
			
			h = Largeur / 100
			jour = Int((h - Int(h / 15) * 15) * 4) * 0.25 + Int(h / 15) * 15
			
			Ani(m).H = jour / 15
			If flagGreenwich Then
				If frmParamCadran.lblEstOuest.Text = "Est" Then
					PremHeure = ((Largeur - (Int((lgCorrection * 100) / 125)) * 125) / 100)
					PremHeure = Int((PremHeure - Int(PremHeure / 15) * 15) * 4) * 0.25 + Int(PremHeure / 15) * 15
				End If
				If frmParamCadran.lblEstOuest.Text = "Ouest" Then
					PremHeure = ((Largeur + (Int((lgCorrection * 100) / 125)) * 125) / 100)
					PremHeure = Int((PremHeure - Int(PremHeure / 15) * 15) * 4) * 0.25 + Int(PremHeure / 15) * 15
				End If
				Tx1 = CStr(Int(PremHeure / 15))
				Tx2 = CStr(Int(((PremHeure) - (Val(Tx1) * 15)) * 4))
				If Int(((PremHeure) - (Val(Tx1) * 15)) * 4) = 0 Then
					Ani(m).Heure = Tx1 & "h"
					Ani(m).flagHeure = True
				Else
					Ani(m).Heure = Tx1 & "h" & Tx2 & "m"
					Ani(m).flagHeure = False
				End If
				Ani(m).H = (PremHeure) / 15
			End If
			If Not flagGreenwich Then
				Tx1 = CStr(Int(jour / 15))
				Tx2 = CStr(Int(((jour) - (Val(Tx1) * 15)) * 4))
				If Int(((jour) - (Val(Tx1) * 15)) * 4) = 0 Then
					Ani(m).Heure = Tx1 & "h"
					Ani(m).flagHeure = True
				Else
					Ani(m).Heure = Tx1 & "h" & Tx2 & "m"
					Ani(m).flagHeure = False
				End If
			End If
			
			CotAnHo = 1 / Math.Tan(jour * JP_DDR)
			If flagGreenwich And frmParamCadran.lblEstOuest.Text = "Est" Then
				CotAnHo = 1 / Math.Tan(jour * JP_DDR + EpsiGrw)
			End If
			If flagGreenwich And frmParamCadran.lblEstOuest.Text = "Ouest" Then
				CotAnHo = 1 / Math.Tan(jour * JP_DDR - EpsiGrw)
			End If
			
			TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
			Atab = Math.Atan(TanAtab)
			Atab = Atab * JP_RDD
			
			' Second range: Origine is 180 or 360, so Gisement runs from 90 up to 450.
			If Atab >= 0 Then Origine = 180
			If Atab < 0 Then Origine = 360
			
			Gisement = Origine + Atab
			
			If Gisement >= 0 And Gisement <= 90 Then
				If Atab < 45 Then Report = (TanAtab * Val(frmParamCadran.txtReport.Text))
				If Atab > 45 Then Report = (1 / TanAtab) * Val(frmParamCadran.txtReport.Text)
				Ani(m).Rpt = Format(Report, "#0.0000 ")
			End If
			If Gisement > 90 And Gisement <= 180 Then
				If (Atab <= 0) And (Atab >= -45) Then Report = (-(TanAtab * Val(frmParamCadran.txtReport.Text)))
				If (Atab < -45) Then Report = ((1 / TanAtab) * Val(frmParamCadran.txtReport.Text))
				Ani(m).Rpt = Format(Report, "#0.0000 ")
			End If
			If Gisement > 180 And Gisement <= 270 Then
				If (Atab > 0) And (Atab < 45) Then Report = (-(TanAtab * Val(frmParamCadran.txtReport.Text)))
				If (Atab > 45) Then Report = (-(1 / TanAtab) * Val(frmParamCadran.txtReport.Text))
				Ani(m).Rpt = Format(Report, "#0.0000 ")
			End If
			' Only the second range can reach past 270. Here a negative Atab keeps the tangent's
			' sign.
			If Gisement > 270 Then
				If (Atab >= -45) Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
				If (Atab < -45) Then Report = -((1 / TanAtab) * Val(frmParamCadran.txtReport.Text))
				Ani(m).Rpt = Format(Report, "#0.0000 ")
			End If
			
			Tx1 = CStr(Int(Math.Abs(Atab)))
			Voi = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
			Tx2 = Format(Voi, "00")
			Voi2 = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - (Val(Tx2))) * 60)
			Tx3 = Format(Voi2, "00")
			
			If Atab < 0 Then Ani(m).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Ani(m).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			If Atab > 0 Then Ani(m).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			
			If Math.Abs(TanAtab) > 1 Then Ani(m).TgAhor = Format(1 / TanAtab, "#0.00000")
			If Math.Abs(TanAtab) <= 1 Then Ani(m).TgAhor = Format(TanAtab, "#0.00000")
			
			Ani(m).P = Gisement * JP_DDR
			
			Tx1 = CStr(Int(Math.Abs(Gisement)))
			Voi = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
			Tx2 = Format(Voi, "00")
			
			If flagOptDegSex Then
				If Largeur = 18000 And Not flagGreenwich Then
					Tx1 = "180"
					Tx2 = "00"
				End If
				Ani(m).APosition = Tx1 & "°" & Tx2 & "'"
			ElseIf Not flagOptDegSex Then 
				Voi = Gisement * (10 / 9)
				If Largeur = 18000 And Not flagGreenwich Then Voi = 200
				Ani(m).APosition = Format(Voi, "#.00")
			End If
			
			If Gisement >= 0 And Gisement <= 45 Then Ani(m).TouC = "H"
			If Gisement > 45 And Gisement <= 135 Then Ani(m).TouC = "V"
			If Gisement > 135 And Gisement <= 225 Then Ani(m).TouC = "H"
			If Gisement > 225 And Gisement <= 315 Then Ani(m).TouC = "V"
			If Gisement > 315 And Gisement <= 380 Then Ani(m).TouC = "H"
			
			' Both lines can fire, one after the other, so a negative Atab ends at 360 + Atab. For
			' example, -30 becomes 150 and then 330, matching Gisement.
			If Atab < 0 Then Atab = 90 + Atab + 90
			If Atab > 0 Then Atab = 180 + Atab
			
			LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))
			AngtQ = (AtSst) - (Atab * JP_DDR)
			P1 = Sst * Math.Sin(AngtQ)
			ProjSst = Sst * Math.Cos(AngtQ)
			Triangle = Math.Sqrt(Math.Pow(Math.Abs(P1), 2) + Math.Pow(Sd, 2))
			A = Math.Abs(Math.Atan(Triangle / ProjSst))
			' Unlike the first range, a difference of 270 or more leaves A unfolded, so positions
			' near 0 and near 360 count as close.
			If Math.Abs(Gisement - RécupPosStyle) < 270 Then
				If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
					A = JP_Pi - A
				End If
			End If
			P2 = (A) - (DécliAni * JP_DDR)
			
			P3 = (Triangle * Math.Tan(P2)) + ProjSst
			
			If (Triangle * Math.Tan(P2)) + ProjSst > LimRDec Then
				Ani(m).PAni = "    x    "
				Ani(m).A = 0
			ElseIf P3 < 0 Then 
				Ani(m).PAni = "    |    "
				Ani(m).A = 0
			ElseIf P3 > LimiteHorizon And CInt(Tx1) >= 270 Then 
				Ani(m).PAni = "    o    "
				Ani(m).A = 0
			ElseIf P3 > LimiteHorizon And CInt(Tx1) <= 90 Then 
				Ani(m).PAni = "    o    "
				Ani(m).A = 0
			Else
				Ani(m).PAni = Format(P3, "#0.0000")
				Ani(m).A = P3
			End If
			
			' Rows past 360 - Wt are marked "o" whatever P3 gave.
			If jour > Angle Then
				Ani(m).PAni = "    o    "
				Ani(m).A = 0
			End If
			
			m = (m + 1)
			
		Next Largeur
		
		
		' Runs once, after both ranges and the separator are in Ani.
		FiltrerLaCourbe2Plages()
		
	End Sub
End Class
