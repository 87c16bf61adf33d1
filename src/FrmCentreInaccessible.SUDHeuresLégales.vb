' Computes the civil-time hour lines of a sundial whose centre lies outside the table, with one
' routine for a north face and one for a south-east face. Each routine walks the rows of EqTpHL
' and reads each row's signed time correction and declination text. It turns the requested time
' into a corrected hour angle, then the hour-line angle Atab and the distance s from the
' inaccessible centre to the shadow point. Results go back into EqTpHL as text and numbers, and
' HLeg gets a sign flag and an angle per row. A position-specific abCENTREpositionN routine
' supplies the line end points, and a filter routine runs only after every row is done.
Option Strict Off
Option Explicit On

Partial Public Class FrmCentreInaccessible
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' North-face variant: the shadow point is placed below the centre (Y decreases with cos Atab),
	''' and the table-height check rejects points beyond HauteurTable.
	''' </summary>
	Private Sub SUDHeuresLégalesFaceNORD()

		Dim i As Integer
		Dim HeureCorr, Sai, Ndx, R2, Y1, Tmi, s2 As Double
		Dim TxB As String = ""
		Dim TxC As String = ""
		Dim TxD As String = ""
		Dim HL, Dec As Double
		Dim Displ As Boolean
		Dim LgC As Double
		Dim Sa1, Sa2, DPc, s, Ep, XPI, YPI As Double

		MiseAjourDuTableauHeuresLégales()
		lblAvertissement.Visible = True
		' Legend for the markers written into EqIntersection and the Ax/Ay/Bx/By fields further
		' down.
		lblAvertissement.Text = " o_ Le soleil est sous l'horizon.         |o|_La droite sort du cadre.         >|+|<_Le point calculé est en dehors de la table."

		'           HLeg est la table des heures légales calculées qui sera envoyée vers UsrDtoHLeg.ctl

		upHleg = upEqTpHL

		' ReDim without Preserve clears HLeg; the loop fills indexes 1 to upEqTpHL and never
		' writes index 0.
		ReDim HLeg(upHleg)
		' The shared field is scaled in place, so each call rescales whatever value it holds on
		' entry.
		HeureDemandée = HeureDemandée * JP_RDD

		LgC = LgCor * JP_RDD
		For i = 1 To upEqTpHL
			' The correction text has 6 or 7 characters, and the 7-character form carries one more
			' leading character in the minutes part. Other lengths leave TxC/TxD from the previous
			' row.
			If Len(EqTpHL(i).EqCorrection) = 6 Then
				TxC = Mid(EqTpHL(i).EqCorrection, 1, 2)
				TxD = Mid(EqTpHL(i).EqCorrection, 4, 2)
			End If
			If Len(EqTpHL(i).EqCorrection) = 7 Then
				TxC = Mid(EqTpHL(i).EqCorrection, 1, 3)
				TxD = Mid(EqTpHL(i).EqCorrection, 5, 2)
			End If
			Tx2 = TxC
			Tx3 = TxD
			If Val(Tx2) >= 0 Then
				Displ = False
				HLeg(i).mp = 1
			End If
			If Val(Tx2) < 0 Then
				Displ = True
				HLeg(i).mp = 2
			End If

			' Val("-0") is 0, which would count as positive, so the literal "-0" forces the
			' negative flag for a correction under one minute.
			If Tx2 = "-0" Then
				Displ = True
				HLeg(i).mp = 2
			End If

			' Minutes and seconds of time become degrees (15 per hour). For example, 12 minutes
			' and 30 seconds give 12/60*15 + 30/60*15/60 = 3 + 0.125 = 3.125.
			HL = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
			If Displ = True Then
				HL = -HL
				Displ = False
			End If
			' Only when |Longitude| is within this fixed threshold is the longitude term LgC
			' added. Otherwise Sa1 stays 0, so the EqCorrection rewrites below are skipped.
			If Math.Abs(Longitude) <= 0.17453292519943278 Then
				Sa1 = HL + LgC
				HeureCorr = HeureDemandée - Sa1
			End If

			If Math.Abs(Longitude) > 0.17453292519943278 Then
				HeureCorr = HeureDemandée - HL
			End If
			' Degrees are split into h/m/s. For example, 47.6 gives 3h (45), remainder 2.6*4 =
			' 10.4 gives 10m, and (156-150)*4 = 24s. The 1e-8 keeps values like 23.9999999 from
			' truncating down.
			Tx1 = Int(HeureCorr / 15)
			Tx2 = Int((HeureCorr - (Val(Tx1) * 15)) * 4)
			Tx3 = (((HeureCorr - (Val(Tx1) * 15)) * 60) - (Val(Tx2) * 15)) * 4 + 0.00000001
			Tx4 = Int(Tx3)
			EqTpHL(i).EqHeure = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
			' Writes the combined correction (table value plus longitude) back in the same text
			' layout with a sign and two-digit fields.
			If Sa1 > 0 Then
				Tx1 = Int(Sa1 / 15)
				Tx2 = Int((Sa1 - (Val(Tx1) * 15)) * 4)
				Tx3 = (((Sa1 - (Val(Tx1) * 15)) * 60) - (Val(Tx2) * 15)) * 4 + 0.00000001
				Tx4 = Int(Tx3)
				Tx2 = Format(Val(Tx2), "#00")
				Tx4 = Format(Val(Tx4), "#00")
				EqTpHL(i).EqCorrection = "+ " & Tx2 & "m " & Tx4 & "s"
			End If

			If Sa1 < 0 Then
				Sa2 = -Sa1
				Tx1 = Int(Sa2 / 15)
				Tx2 = Int((Sa2 - (Val(Tx1) * 15)) * 4)
				Tx3 = (((Sa2 - (Val(Tx1) * 15)) * 60) - (Val(Tx2) * 15)) * 4 + 0.00000001
				Tx4 = Int(Tx3)
				Tx2 = Format(Val(Tx2), "#00")
				Tx4 = Format(Val(Tx4), "#00")
				EqTpHL(i).EqCorrection = "- " & Tx2 & "m " & Tx4 & "s"
			End If

			If Len(EqTpHL(i).EqDeclinaison) = 6 Then
				TxB = Mid(EqTpHL(i).EqDeclinaison, 1, 2)
				TxC = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
			End If
			If Len(EqTpHL(i).EqDeclinaison) = 7 Then
				TxB = Mid(EqTpHL(i).EqDeclinaison, 1, 3)
				TxC = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
			End If
			Tx1 = TxB
			Tx2 = TxC
			' Declination text becomes signed degrees. As with the correction, a "-0" degree part
			' is negated explicitly, so "-0" with 30 minutes gives -0.5.
			If Val(Tx1) < 0 Then Dec = Val(Tx1) - (Val(Tx2) / 60)
			If Val(Tx1) >= 0 Then Dec = Val(Tx1) + (Val(Tx2) / 60)
			If Tx1 = "-0" Then
				Dec = -(Val(Tx1) + (Val(Tx2) / 60))
			End If

			Dec = Dec * cMaE
			' When the tangent is 0, Double division yields infinity rather than an exception, so
			' TanAtab falls to 0.
			CotAnHo = 1 / Math.Tan(HeureCorr * JP_DDR)
			TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
			'UPGRADE_WARNING: La fonction Atn est maintenant utilisée avec sa contrepartie .Net, qui peut diffère des résultats. Cliquez pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="ECLP-E08"'
			Atab = -Math.Atan(TanAtab)
			' Atab is the hour-line angle on the table. Sai is its angle from the substyle, and
			' Ndx/Y1 split the substyle distance across and along that line.
			Azimuth = JP_Pi - Atab
			HLeg(i).P = Atab
			Sai = AtSst - Atab
			Ndx = SousStyleinac * Math.Sin(Sai)
			Y1 = SousStyleinac * Math.Cos(Sai)
			R2 = Math.Sqrt((Math.Abs(Ndx) ^ 2) + (StyleDroitinac ^ 2))
			Tmi = Math.Abs(Math.Atan(R2 / Y1))
			' Tmi is reflected to its supplement when the style direction and this hour's azimuth
			' are at least a right angle apart.
			If Math.Abs(PosStyleRécup - Azimuth) >= JP_90 Then Tmi = JP_Pi - Tmi

			' Only values 1 to 8 call a routine. The code below reads xPA, yPA, xPB and yPB as
			' left by that call.
			If CentrePosition = 1 Then abCENTREposition1()
			If CentrePosition = 2 Then abCENTREposition2()
			If CentrePosition = 3 Then abCENTREposition3()
			If CentrePosition = 4 Then abCENTREposition4()
			If CentrePosition = 5 Then abCENTREposition5()
			If CentrePosition = 6 Then abCENTREPosition6()
			If CentrePosition = 7 Then abCENTREposition7()
			If CentrePosition = 8 Then abCENTREposition8()
			' A refused calculation leaves the whole routine, so later rows and
			' SUDFiltreHeuresLégales are skipped.
			If flagCalculRefusé = True Then GoTo Sortie

			'On effectue le calcul indépendant pour le point intersection de la droite et de la ligne de base
			'----------- Distance XPAYPA/PC -----------------
			DPc = Math.Sqrt((Math.Abs(XcentreINAC - xPA) ^ 2) + (Math.Abs(YcentreINAC - yPA) ^ 2))

			EqTpHL(i).Ax = Format(xPA, "#0.0000")
			EqTpHL(i).Ay = Format(yPA, "#0.0000")
			EqTpHL(i).Bx = Format(xPB, "#0.0000")
			EqTpHL(i).By = Format(yPB, "#0.0000")
			If xPA = 0 And xPB = 0 Then
				EqTpHL(i).Ax = "   |o|   "
				EqTpHL(i).Ay = "   |o|   "
				EqTpHL(i).Bx = "   |o|   "
				EqTpHL(i).By = "   |o|   "
				EqTpHL(i).XPi = 0
				EqTpHL(i).YPi = 0
			End If

			' Declination moves the shadow along the hour line. s is the distance from the centre,
			' and Ep is how far it lies beyond point A.
			s2 = Tmi + (Dec * -1 * JP_DDR)
			s = R2 * Math.Tan(s2) + Y1
			Ep = s - DPc

			'----------Calcul de la position de l'ombre sur la table-------
			XPI = XcentreINAC + (s * Math.Sin(Atab))
			YPI = YcentreINAC - (s * Math.Cos(Atab))

			' A 0.02 margin on each side of the frame width is still accepted.
			If XPI <= -0.02 Or XPI >= LargeurCadre + 0.02 Then
				EqTpHL(i).EqIntersection = "  >|x|<  "
				EqTpHL(i).XPi = 0
				EqTpHL(i).YPi = 0
				EqTpHL(i).S = 0
			End If

			If XPI > -0.02 And XPI < LargeurCadre + 0.02 Then
				EqTpHL(i).EqIntersection = Format(Ep, "#0.0000")
				EqTpHL(i).XPi = XPI
				EqTpHL(i).YPi = YPI
				EqTpHL(i).S = s
				' Checked after storing the point. A point past YSdC gets the sun-below-horizon
				' marker, and the following HauteurTable check overrides it with the out-of-table
				' marker.
				If (YPI) > YSdC Then
					EqTpHL(i).EqIntersection = "    o    "
					EqTpHL(i).XPi = 0
					EqTpHL(i).YPi = 0
					EqTpHL(i).S = 0
				End If

				If YPI > HauteurTable Then
					EqTpHL(i).EqIntersection = "  >|x|<  "
					EqTpHL(i).XPi = 0
					EqTpHL(i).YPi = 0
					EqTpHL(i).S = 0
				End If
			End If

		Next i
		' Runs only when the loop finishes without a refused row.
		SUDFiltreHeuresLégales()
Sortie:
		Exit Sub
	End Sub

	''' <summary>
	''' South-east variant: Atab is re-based on a full-circle azimuth before use, declination enters
	''' with the opposite sign, and the shadow point is placed above the centre.
	''' </summary>
	Private Sub SUDHeuresLégalesFaceSUDEST()

		Dim i As Integer
		Dim HeureCorr, Sai, Ndx, R2, Y1, Tmi, Smt As Double
		Dim TxB As String = ""
		Dim TxC As String = ""
		Dim TxD As String = ""
		Dim HL, Dec As Double
		Dim Displ As Boolean
		Dim LgC As Double
		Dim Sa1, Sa2, DPc, s, Ep, XPI, YPI As Double

		MiseAjourDuTableauHeuresLégales()
		lblAvertissement.Visible = True
		lblAvertissement.Text = " o_ Le soleil est sous l'horizon.         |o|_La droite sort du cadre.         >|+|<_Le point calculé est en dehors de la table."

		'           HLeg est la table des heures légales calculées qui sera envoyée vers UsrDtoHLeg.ctl

		upHleg = upEqTpHL

		ReDim HLeg(upHleg)
		HeureDemandée = HeureDemandée * JP_RDD

		LgC = LgCor * JP_RDD
		For i = 1 To upEqTpHL
			If Len(EqTpHL(i).EqCorrection) = 6 Then
				TxC = Mid(EqTpHL(i).EqCorrection, 1, 2)
				TxD = Mid(EqTpHL(i).EqCorrection, 4, 2)
			End If
			If Len(EqTpHL(i).EqCorrection) = 7 Then
				TxC = Mid(EqTpHL(i).EqCorrection, 1, 3)
				TxD = Mid(EqTpHL(i).EqCorrection, 5, 2)
			End If
			Tx2 = TxC
			Tx3 = TxD
			If Val(Tx2) >= 0 Then
				Displ = False
				HLeg(i).mp = 1
			End If
			If Val(Tx2) < 0 Then
				Displ = True
				HLeg(i).mp = 2
			End If

			If Tx2 = "-0" Then
				Displ = True
				HLeg(i).mp = 2
			End If

			HL = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
			If Displ = True Then
				HL = -HL
				Displ = False
			End If

			If Math.Abs(Longitude) <= 0.17453292519943278 Then
				Sa1 = HL + LgC
				HeureCorr = HeureDemandée - Sa1
			End If

			If Math.Abs(Longitude) > 0.17453292519943278 Then
				HeureCorr = HeureDemandée - HL
			End If

			Tx1 = Int(HeureCorr / 15)
			Tx2 = Int((HeureCorr - (Val(Tx1) * 15)) * 4)
			Tx3 = (((HeureCorr - (Val(Tx1) * 15)) * 60) - (Val(Tx2) * 15)) * 4 + 0.00000001
			Tx4 = Int(Tx3)
			EqTpHL(i).EqHeure = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"

			If Sa1 > 0 Then
				Tx1 = Int(Sa1 / 15)
				Tx2 = Int((Sa1 - (Val(Tx1) * 15)) * 4)
				Tx3 = (((Sa1 - (Val(Tx1) * 15)) * 60) - (Val(Tx2) * 15)) * 4 + 0.00000001
				Tx4 = Int(Tx3)
				Tx2 = Format(Val(Tx2), "#00")
				Tx4 = Format(Val(Tx4), "#00")
				EqTpHL(i).EqCorrection = "+ " & Tx2 & "m " & Tx4 & "s"
			End If

			If Sa1 < 0 Then
				Sa2 = -Sa1
				Tx1 = Int(Sa2 / 15)
				Tx2 = Int((Sa2 - (Val(Tx1) * 15)) * 4)
				Tx3 = (((Sa2 - (Val(Tx1) * 15)) * 60) - (Val(Tx2) * 15)) * 4 + 0.00000001
				Tx4 = Int(Tx3)
				Tx2 = Format(Val(Tx2), "#00")
				Tx4 = Format(Val(Tx4), "#00")
				EqTpHL(i).EqCorrection = "- " & Tx2 & "m " & Tx4 & "s"
			End If

			If Len(EqTpHL(i).EqDeclinaison) = 6 Then
				TxB = Mid(EqTpHL(i).EqDeclinaison, 1, 2)
				TxC = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
			End If
			If Len(EqTpHL(i).EqDeclinaison) = 7 Then
				TxB = Mid(EqTpHL(i).EqDeclinaison, 1, 3)
				TxC = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
			End If
			Tx1 = TxB
			Tx2 = TxC
			If Val(Tx1) < 0 Then Dec = Val(Tx1) - (Val(Tx2) / 60)
			If Val(Tx1) >= 0 Then Dec = Val(Tx1) + (Val(Tx2) / 60)
			If Tx1 = "-0" Then
				Dec = -(Val(Tx1) + (Val(Tx2) / 60))
			End If

			Dec = Dec * cMaE
			CotAnHo = 1 / Math.Tan(HeureCorr * JP_DDR)
			TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
			'UPGRADE_WARNING: La fonction Atn est maintenant utilisée avec sa contrepartie .Net, qui peut diffère des résultats. Cliquez pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="ECLP-E08"'
			Atab = -Math.Atan(TanAtab)
			' Picks the azimuth origin from the half-day (180 is noon in degrees) and the sign of
			' Atab. HeureCorr exactly 180 with a negative Atab matches no branch, so Origine keeps
			' its earlier value.
			If HeureCorr < 180 And Atab < 0 Then Origine = jp_360
			If HeureCorr <= 180 And Atab >= 0 Then Origine = JP_Pi
			If HeureCorr > 180 And Atab < 0 Then Origine = JP_Pi
			If HeureCorr > 180 And Atab >= 0 Then Origine = 0
			Azimuth = Origine + Atab

			' After the azimuth is taken, Atab is negated for the table geometry. AtSst is
			' recomputed from Déclinaison and Latitude and overwrites the shared value on every
			' row.
			Atab = -Atab
			'UPGRADE_WARNING: La fonction Atn est maintenant utilisée avec sa contrepartie .Net, qui peut diffère des résultats. Cliquez pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="ECLP-E08"'
			AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))

			' Shifts Atab into the expected turn. For example, -0.3 becomes about 2.84, and after
			' 180 that also gains another pi, giving about 5.98.
			If Atab < 0 Then Atab = Atab + JP_Pi
			If HeureCorr > 180 And Atab > 0 Then Atab = Atab + JP_Pi

			HLeg(i).P = Atab
			Sai = AtSst - Atab
			Ndx = SousStyleinac * Math.Sin(Sai)
			Y1 = SousStyleinac * Math.Cos(Sai)

			R2 = Math.Sqrt((Math.Abs(Ndx) ^ 2) + (StyleDroitinac ^ 2))
			Tmi = Math.Abs(Math.Atan(R2 / Y1))

			If Math.Abs(PosStyleRécup - Azimuth) >= JP_90 Then Tmi = JP_Pi - Tmi

			If CentrePosition = 1 Then abCENTREposition1()
			If CentrePosition = 2 Then abCENTREposition2()
			If CentrePosition = 3 Then abCENTREposition3()
			If CentrePosition = 4 Then abCENTREposition4()
			If CentrePosition = 5 Then abCENTREposition5()
			If CentrePosition = 6 Then abCENTREPosition6()
			If CentrePosition = 7 Then abCENTREposition7()
			If CentrePosition = 8 Then abCENTREposition8()
			' Unlike the north face, this exits directly, which also skips
			' SUDFiltreHeuresLégalesSUDEST.
			If flagCalculRefusé = True Then Exit Sub

			'On effectue le calcul indépendant pour le point intersection de la droite et de la ligne de base
			'----------- Distance XPAYPA/PC -----------------
			DPc = Math.Sqrt((Math.Abs(XcentreINAC - xPA) ^ 2) + (Math.Abs(YcentreINAC - yPA) ^ 2))

			EqTpHL(i).Ax = Format(xPA, "#0.0000")
			EqTpHL(i).Ay = Format(yPA, "#0.0000")
			EqTpHL(i).Bx = Format(xPB, "#0.0000")
			EqTpHL(i).By = Format(yPB, "#0.0000")
			If xPA = 0 And xPB = 0 Then
				EqTpHL(i).Ax = "   |o|   "
				EqTpHL(i).Ay = "   |o|   "
				EqTpHL(i).Bx = "   |o|   "
				EqTpHL(i).By = "   |o|   "
				EqTpHL(i).XPi = 0
				EqTpHL(i).YPi = 0
			End If
			' Declination is added here, where the north face subtracts it.
			Smt = Tmi + (Dec * JP_DDR)
			s = R2 * Math.Tan(Smt) + Y1
			Ep = s - DPc


			'----------Calcul de la position de l'ombre sur la table-------
			XPI = XcentreINAC + (s * Math.Sin(-Atab))
			YPI = YcentreINAC + (s * Math.Cos(-Atab))

			If XPI <= -0.02 Or XPI >= LargeurCadre + 0.02 Then
				EqTpHL(i).EqIntersection = "  >|x|<  "
				EqTpHL(i).XPi = 0
				EqTpHL(i).YPi = 0
				EqTpHL(i).S = 0
			End If

			If XPI > -0.02 And XPI < LargeurCadre + 0.02 Then
				EqTpHL(i).EqIntersection = Format(Ep, "#0.0000")
				EqTpHL(i).XPi = XPI
				EqTpHL(i).YPi = YPI
				EqTpHL(i).S = s
				If (YPI) > YSdC Then
					EqTpHL(i).EqIntersection = "    o    "
					EqTpHL(i).XPi = 0
					EqTpHL(i).YPi = 0
					EqTpHL(i).S = 0
				End If
				' Applied after the YSdC test, so a negative Y overrides the sun-below-horizon
				' marker.
				If YPI < 0 Then
					EqTpHL(i).EqIntersection = "  >|x|<  "
					EqTpHL(i).XPi = 0
					EqTpHL(i).YPi = 0
					EqTpHL(i).S = 0
				End If
			End If

		Next i
		' The south-east filter runs instead of the general one.
		SUDFiltreHeuresLégalesSUDEST()
	End Sub
End Class
