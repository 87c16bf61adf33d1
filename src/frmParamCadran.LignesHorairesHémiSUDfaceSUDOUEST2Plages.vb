Option Strict Off
Option Explicit On
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form
#Region "LA GRILLE:HORAIRES-ANGLES-VALEUR DES REPORTS - Cadran : 2 plages horaires"
	''' <summary>
	''' Fills lgHr with one row per 125 step of the morning range, then a row of asterisks, then one
	''' row per step of the evening range. Bounds are hour angles in hundredths of a degree, so
	''' 18000 is 180°, labelled 12h, and a step of 125 is 1.25°, or 5 minutes of time.
	''' </summary>
	Private Sub LignesHorairesHémiSUDfaceSUDOUEST2Plages()
		'---------------------------------------------------------------------
		'Ce programme calcule, par intrapolation, à partir des coordonnées des
		'points camérés, les heures et les gisements.
		'---------------------------------------------------------------------
		'
		Dim LGheure As Long
		Dim hh As Integer
		Dim RécupSec As Double
		Dim t As Double
		Dim fHeurVRAI As Double
		Dim AngSst As Double
		Dim CompVert As Double
		Dim DemiDiam As Double
		Dim CompHor As Double
		Dim Se As Double
		Dim SeMois As Double
		Dim v As Double
		Dim MinSec As Double
		Dim LGpl2min As Long
		Dim LGpl2max As Long
		Dim LGsoirMin As Long
		Dim LGsoirMax As Long
		Dim LGechange As Long
		Dim s As String

		' Both range summaries are rebuilt from scratch below.
		txtPremièreHeure.Text = ""
		txtDernièreHeure.Text = ""
		'----------------------------------------------------------------------
		'CALCULS DES HEURES DE LA PLAGE HORAIRE DU MATIN.
		'-------------------------------------------------------------------------
		s = "Cadran avec plage horaire du matin et plage horaire du soir." & vbCrLf
		s = s & "Ces deux plages sont séparées par une ligne ******** dans la grille."
		'
		MsgBox(s, MsgBoxStyle.Information, "                                 CADRAN AVEC 2 PLAGES HORAIRES.")
		lblAvertissement.Visible = True
		'-------------------------------------------------------------------------
		'DETERMINER LE NOMBRES D' HEURES ET DONC LE NOMBRE DE LIGNES.
		upLgHr = (LGmaxPlage1 - LGminPlage1) / 125
		ReDim lgHr(upLgHr)
		'Première heure dans la plage
		LGpl2min = CLng(LGminPlage1) + 125
		'Dernière heure dans la plage
		LGpl2max = CLng(LGmaxPlage1) - 125
		'Si l'ordre des deux heures est inversé:
		If LGpl2max < LGpl2min Then
			' Narrowing a range only one step wide inverts it, for example 18000..18125 becomes
			' 18125..18000. Swapping keeps the Step 125 loop below ascending.
			LGechange = LGpl2max
			LGpl2max = LGpl2min
			LGpl2min = LGechange
		End If
		'
		If flagGreenwich = False Then
			' The stored form-level bounds become the narrowed ones and stay narrowed after this
			' routine returns.
			LGminPlage1 = LGpl2min
			LGmaxPlage1 = LGpl2max
		End If
		'
		If flagGreenwich = True Then 'Pour Greenwich..............................
			'EST
			If Me.lblEstOuest.Text = "Est" Then
				' The correction is snapped down to a multiple of 125 so shifted hours stay on the
				' 5-minute grid. For example, lgCorrection 3.7 gives Int(2.96) = 2, so 250 is
				' subtracted.
				LGminPlage1 = LGpl2min - Int(lgCorrection * 100 / 125) * 125
				LGmaxPlage1 = LGpl2max - Int(lgCorrection * 100 / 125) * 125
			End If
			'OUEST
			If Me.lblEstOuest.Text = "Ouest" Then
				LGminPlage1 = LGpl2min + Int(lgCorrection * 100 / 125) * 125
				LGmaxPlage1 = LGpl2max + Int(lgCorrection * 100 / 125) * 125
			End If
		End If
		'Convertir valeur Suisse
		RécupSec = LGminPlage1 / 100
		'Normaliser au quart d'heure
		t = Int(((RécupSec - Int(RécupSec / 15) * 15) * 4)) * 0.25 + Int(RécupSec / 15) * 15
		'RECUP>Tx1=H
		Tx1 = Int(t / 15)
		'RECUP>Tx2=m
		Tx2 = Int(((t - (Val(Tx1) * 15)) * 4))
		' Minutes since midnight: 7h30m gives 450.
		PremH = Val(Tx1) * 60 + Val(Tx2)
		lblPremièreHeure.Text = "1ère plage hor:"
		' The summary reads like " de 7h.30m. à 11h.45m."; only the text is written here.
		s = " de " & Tx1 & "h." & Tx2 & "m."
		'Convertir valeur Suisse
		RécupSec = LGmaxPlage1 / 100
		'Normaliser au quart d'heure
		t = Int(((RécupSec - Int(RécupSec / 15) * 15) * 4)) * 0.25 + Int(RécupSec / 15) * 15
		'RECUP>Tx1=H
		Tx1 = Int(t / 15)
		'RECUP>Tx2=m
		Tx2 = Int(((t - (Val(Tx1) * 15)) * 4))
		DerH = Val(Tx1) * 60 + Val(Tx2)
		s = s & " à " & Tx1 & "h." & Tx2 & "m."
		txtPremièreHeure.Text = s
		' PremH and DerH are reused for the evening range below, so the morning values are kept
		' here first.
		PremH1 = PremH
		DerH1 = DerH
		'---
		upLgHr = ((LGmaxPlage1 - LGminPlage1) / 125) + 2
		' Bounds are now narrowed by one step at each end, so (max − min)/125 + 2 gives the row
		' count plus one spare index. For example, 16000..20000 narrows to 16125..19875, giving 30
		' + 2 = 32; rows 0..30 are written and the separator lands on 31.
		ReDim lgHr(upLgHr)
		' The loop runs over the unshifted bounds; the Greenwich shift only enters through the
		' labels and EpsiGrw.
		LGminPlage1 = LGpl2min
		LGmaxPlage1 = LGpl2max
		' hh is the row index shared by both loops and the separator row.
		hh = 0
		' The floor below gives whole minutes: 18125 gives 181.25, which is labelled 12h5m.
		For LGheure = CLng(LGminPlage1) To CLng(LGmaxPlage1) Step 125
			'
			'Convertir valeur Suisse
			RécupSec = LGheure / 100
			'Normaliser au quart d'heure
			t = Int(((RécupSec - Int(RécupSec / 15) * 15) * 4)) * 0.25 + Int(RécupSec / 15) * 15
			'RECUP>H
			lgHr(hh).H = t / 15
			'
			If flagGreenwich Then
				'EST
				If Me.lblEstOuest.Text = "Est" Then
					' The label hour is shifted by the same snapped correction as the bounds and
					' floored to whole minutes. H is overwritten with it below, while t, used for
					' the geometry, stays unshifted.
					fHeurVRAI = (LGheure - Int(lgCorrection * 100 / 125) * 125) / 100
					fHeurVRAI = Int(((fHeurVRAI - Int(fHeurVRAI / 15) * 15) * 4)) * 0.25 + Int(fHeurVRAI / 15) * 15
				End If
				'OUEST
				If Me.lblEstOuest.Text = "Ouest" Then
					fHeurVRAI = (LGheure + Int(lgCorrection * 100 / 125) * 125) / 100
					fHeurVRAI = Int(((fHeurVRAI - Int(fHeurVRAI / 15) * 15) * 4)) * 0.25 + Int(fHeurVRAI / 15) * 15
				End If
				'RECUP>Tx1=H
				Tx1 = Int(fHeurVRAI / 15)
				'RECUP>Tx2=m
				Tx2 = Int(((fHeurVRAI - (Val(Tx1) * 15)) * 4))
				' Whole-hour rows get a label without minutes and flagHeure True, for example 13h
				' rather than 13h5m.
				If Int(((fHeurVRAI - (Val(Tx1) * 15)) * 4)) = 0 Then
					lgHr(hh).Heure = Tx1 & "h"
					lgHr(hh).flagHeure = True
				Else
					lgHr(hh).Heure = Tx1 & "h" & Tx2 & "m"
					lgHr(hh).flagHeure = False
				End If
				'
				lgHr(hh).H = fHeurVRAI / 15
			End If '-------------------------------------------------------------------
			' Without Greenwich, both the label and H come straight from t.
			If flagGreenwich = False Then '-------------------------------------------------------
				'RECUP>Tx1=H
				Tx1 = Int(t / 15)
				'RECUP>Tx2=m
				Tx2 = Int(((t - (Val(Tx1) * 15)) * 4))
				If Int(((t - (Val(Tx1) * 15)) * 4)) = 0 Then
					lgHr(hh).Heure = Tx1 & "h"
					lgHr(hh).flagHeure = True
				Else
					lgHr(hh).Heure = Tx1 & "h" & Tx2 & "m"
					lgHr(hh).flagHeure = False
				End If
				'
			End If
			'COTANGENTE DE L'ANGLE HORAIRE.
			CotAnHo = 1 / Math.Tan(t * JP_DDR)
			'
			If flagGreenwich Then '=======================================================
				'EST
				If Me.lblEstOuest.Text = "Est" Then
					' EpsiGrw is added in radians for East and subtracted for West, and only in
					' this cotangent; t is left unshifted.
					CotAnHo = 1 / Math.Tan(t * JP_DDR + EpsiGrw)
				End If
				'OUEST
				If Me.lblEstOuest.Text = "Ouest" Then
					CotAnHo = 1 / Math.Tan(t * JP_DDR - EpsiGrw)
				End If
			End If
			'TANGENTE DE L'ANGLE HORIZONTAL ALPHAtab
			'(Angle sur la ligne d'Horizon entre les verticales d'origine des
			'angles et la verticale de chaque heure sur le cadran.)
			'Cette formule est valable pour tous les cadrans.
			TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
			'
			'ARCTANGENTE DE L'ANGLE HORIZONTAL ALPHAtab
			Atab = -Math.Atan(TanAtab) * JP_RDD
			'RECUP>Y
			'ORIGINES HORIZONTALES DES ANGLES Alphatab.
			'Dessin de la moitié de cadran
			If RécupSec <= 180 And Atab > 0 Then Origine = 180
			' Up to hour angle 180° the bearing is measured from 180° or 360°, and after it from
			' 180° or 0°, keeping Gisement within 0..360. For example, RécupSec 150 with Atab −30
			' gives 330.
			If RécupSec <= 180 And Atab <= 0 Then Origine = 360
			'Dessin de la deuxième moitié de cadran
			If RécupSec > 180 And Atab < 0 Then Origine = 180
			If RécupSec > 180 And Atab >= 0 Then Origine = 0
			'Les gisements sont donc de:
			Gisement = Origine + Atab
			'
			If Gisement >= 0 And Gisement <= 90 Then
				'
				If Atab < 45 Then Report = -(TanAtab * Val(Me.txtReport.Text))
				' In each quadrant tan is used below 45° and cot above, so |Report| never exceeds
				' the txtReport length, which is the offset along the nearer axis.
				If Atab > 45 Then Report = -(1 / TanAtab * Val(Me.txtReport.Text))
				lgHr(hh).Rpt = Format(Report, "#0.0000 ")
				'
			End If
			'
			If Gisement > 90 And Gisement <= 180 Then
				'
				If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(Me.txtReport.Text)
				If Atab < -45 Then Report = -(1 / TanAtab * Val(Me.txtReport.Text))
				lgHr(hh).Rpt = Format(Report, "#0.0000 ")
				'
			End If
			'
			If Gisement > 180 And Gisement <= 270 Then
				'
				If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(Me.txtReport.Text)
				If Atab > 45 Then Report = 1 / TanAtab * Val(Me.txtReport.Text)
				lgHr(hh).Rpt = Format(Report, "#0.0000 ")
				'
			End If
			'
			If Gisement > 270 Then
				'
				If Atab >= -45 Then Report = -(TanAtab * Val(Me.txtReport.Text))
				If Atab < -45 Then Report = 1 / TanAtab * Val(Me.txtReport.Text)
				lgHr(hh).Rpt = Format(Report, "#0.0000 ")
				'
			End If
			'
			Tx1 = Int(Math.Abs(Atab))
			' Degrees, minutes and seconds are truncated, not rounded. For example, |Atab| 12.5083
			' gives 12, then 30.498 gives 30', then 29.88 gives 29''.
			MinSec = Int(((Math.Abs(Atab) - Val(Tx1)) * 60))
			Tx2 = Format(MinSec, "00")
			MinSec = Int(((((Math.Abs(Atab) - Val(Tx1)) * 60) - Val(Tx2)) * 60))
			Tx3 = Format(MinSec, "00")
			'
			'Angle horaire
			If Atab < 0 Then lgHr(hh).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			' Order matters: the unsigned form for an angle shown as zero replaces the minus form
			' but is itself replaced by the plus form.
			If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then lgHr(hh).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			If (Atab > 0) Then lgHr(hh).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			'Tangente de l'angle horaire
			If Math.Abs(TanAtab) > 1 Then lgHr(hh).TgAhor = Format(-(1 / TanAtab), "#0.00000")
			' Whichever of tan and cot has magnitude at most 1 is shown, negated to match Atab =
			' −atan(TanAtab).
			If Math.Abs(TanAtab) <= 1 Then lgHr(hh).TgAhor = Format(-TanAtab, "#0.00000")
			' P holds the bearing in radians.
			lgHr(hh).P = Gisement * JP_DDR
			'
			Tx1 = Int(Math.Abs(Gisement))
			' The bearing is shown as truncated whole degrees and minutes.
			MinSec = Int(((Math.Abs(Gisement) - Val(Tx1)) * 60))
			Tx2 = Format(MinSec, "00")
			If flagOptDegSex = True Then
				' At exactly 18000 without Greenwich, the bearing is forced to 180°00', or 200
				' grades, rather than taken from the floating-point result near tan(π).
				If LGheure = 18000 And flagGreenwich = False Then Tx1 = "180" : Tx2 = "00"
				lgHr(hh).APosition = Tx1 & "°" & Tx2 & "'"
			ElseIf flagOptDegSex = False Then
				' Degrees to grades: 90° gives 100.
				MinSec = Gisement * (200 / 180)
				If LGheure = 18000 And flagGreenwich = False Then MinSec = 200
				lgHr(hh).APosition = Format(MinSec, "#.00")
			End If
			'Verticale ou Horizontale.
			If Gisement >= 0 And Gisement <= 45 Then lgHr(hh).TouC = "H"
			' Bearings within 45° of 90° or 270° are marked V, and those within 45° of 0°, 180° or
			' 360° are marked H.
			If Gisement > 45 And Gisement <= 135 Then lgHr(hh).TouC = "V"
			If Gisement > 135 And Gisement <= 225 Then lgHr(hh).TouC = "H"
			If Gisement > 225 And Gisement <= 315 Then lgHr(hh).TouC = "V"
			If Gisement > 315 And Gisement <= 380 Then lgHr(hh).TouC = "H"
			'
			Atab = -Atab
			'Récréer l'angle pour avoir une bonne inscription de l'heure,
			'(1628)
			'Angle sommital sectoriel
			AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
			' Before these lines Atab has been negated back. After hour angle 180° a positive
			' angle becomes −(180 − Atab), for example 30 becomes −150; before it, a negative one
			' becomes 180 + Atab, for example −30 becomes 150. LimiteHorizon then grows as 1/cos
			' of this angle: 60° gives twice DeltaHorizon, and near ±90° it has no useful bound.
			If RécupSec > 180 And Atab > 0 Then Atab = -(90 + ((90) - Atab))
			If RécupSec <= 180 And Atab < 0 Then Atab = 90 + Atab + 90
			'Delta ombre horizon et azimuth.
			'(1629)
			LimiteHorizon = Math.Abs(DeltaHorizon / (Math.Cos(Atab * JP_DDR)))
			'CALCUL DES ELONGATIONS (dc)
			'On utilise la méthode analytique.
			'-----------------------------------------
			' On calcule une fois pour toute:------------------------------
			'A).Un angle (en rad) entre la sous stylaire et la verticale de l'heure.
			AngSst = AtSst - Atab * JP_DDR
			'B).les deux composants des deux ellipses suivant deux axes
			' a).à la verticale.
			CompVert = Sst * Math.Sin(AngSst)
			' b).à l'horizontale.
			CompHor = Sst * Math.Cos(AngSst)
			'
			'C).Calcul du demi-diamètre du cône d'ombre ou de pénombre     (1628)
			'(suivant le mois pendant lequel on est en "plein astre".
			DemiDiam = Math.Sqrt(Math.Pow(CompVert, 2) + Math.Pow(Sd, 2))
			'
			'D).Calcul du demi angle au sommet
			'de la grande diagonale de la "croix" traversant le gnomon
			Se = Math.Abs(Math.Atan(DemiDiam / CompHor))
			'RECUP>U
			'E).Calcul, pour une perspective, du changement de signe si
			'Gisement - RécupPosStyle > ou < 90°.
			If Math.Abs(Gisement - RécupPosStyle) <= 270 Then
				' Se is within 0..π/2 because it comes from |atan|; a CompHor of zero gives π/2.
				' Here it is mirrored to π − Se only when the bearing and RécupPosStyle differ by
				' 90° to 270°.
				If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
					Se = JP_Pi - (Se)
				End If
			End If
			'F).Il y a pour chaque cadran autant de colonnes d'heures solaires que de
			'souscriptions (annuelles ou l'été seulement).
			'On passe donc en revue les différentes "souscriptions".
			'
			'Alphatab - Déclinaisons solaires
			'Valeurs réelles des reports par rapport aux azimuths de l'étude préalable.
			'
			'=================================================================================================
			'B1 Alphatab - Déclinaison > 90 (angle DEC22)
			'COLONNE DES ANGLES SUR LE CADRAN (Angle A)
			'RECUP>JP_dece
			SeMois = Se + JP_DECE * JP_GR
			'
			v = DemiDiam * Math.Tan(SeMois) + CompHor
			'-----------------------------------------------------------------------------------------------------------------------
			'LIMITE OMBRE PORTEE TROP GRANDE DANS L'AXE VERTICAL...
			'Au delà de la limite supérieure, on évite l'ombre portée du plan antérieur sur lui-même.
			If v > LimRDec Then '
				' Cell markers: x when v exceeds LimRDec, | when v is negative, o when v passes
				' LimiteHorizon on a bearing whose whole degrees, still held in Tx1 from the
				' bearing text above, are at most 90 or at least 270. LimRDec is tested first, so
				' a value over both limits shows x. Any marker sets the numeric column to 0, so
				' only real values carry a length.
				lgHr(hh).Dec22 = "    x    "
				lgHr(hh).A = 0
				lgHr(hh).PtocMax = LimRDec
			ElseIf v < 0 Then
				lgHr(hh).Dec22 = "    |    "
				lgHr(hh).A = 0
				lgHr(hh).PtocMax = LimRDec
				'METTRE SUR HORIZON
			ElseIf v > LimiteHorizon And CInt(Tx1) >= 270 Then
				lgHr(hh).Dec22 = "    o    "
				lgHr(hh).A = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) <= 90 Then
				lgHr(hh).Dec22 = "    o    "
				lgHr(hh).A = 0
			Else
				lgHr(hh).Dec22 = Format(v, "#0.0000")
				lgHr(hh).A = v
			End If
			'
			'B2 Alphatab - Conjonction Solstice Hiver Solstice Eté
			'COLONNE DES ANGLES SUR LE CADRAN (Angle B)
			'RECUP>JP_jan_nov
			SeMois = Se + JP_JAN_NOV * JP_GR
			'
			v = DemiDiam * Math.Tan(SeMois) + CompHor
			' Same four-way classification and markers as the Dec22 column.
			If v > LimRDec Then
				lgHr(hh).Jan21Nov = "    x    "
				lgHr(hh).B = 0
				lgHr(hh).PtocMax = LimRDec
			ElseIf v < 0 Then
				lgHr(hh).Jan21Nov = "    |    "
				lgHr(hh).B = 0
				lgHr(hh).PtocMax = LimRDec
				'METTRE SUR HORIZON
			ElseIf v > LimiteHorizon And CInt(Tx1) >= 270 Then
				lgHr(hh).Jan21Nov = "    o    "
				lgHr(hh).B = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) <= 90 Then
				lgHr(hh).Jan21Nov = "    o    "
				lgHr(hh).B = 0
			Else
				lgHr(hh).Jan21Nov = Format(v, "#0.0000")
				lgHr(hh).B = v
			End If
			'B3 Alphatab - 21 Février 21 Octobre
			'COLONNE DES ANGLES SUR LE CADRAN (Angle C)
			SeMois = Se + JP_FEV_OCT * JP_GR
			' The JP value is scaled by π/200, so it is taken in grades: 50 adds 0.785 rad, or
			' 45°, to Se before the shadow offset v is taken.
			v = DemiDiam * Math.Tan(SeMois) + CompHor
			If v > LimRDec Then
				lgHr(hh).Fev21Oct = "    x    "
				lgHr(hh).C = 0
				lgHr(hh).PtocMax = LimRDec
			ElseIf v < 0 Then
				lgHr(hh).Fev21Oct = "    |    "
				lgHr(hh).C = 0
				lgHr(hh).PtocMax = LimRDec
				'METTRE SUR HORIZON
			ElseIf v > LimiteHorizon And CInt(Tx1) >= 270 Then
				lgHr(hh).Fev21Oct = "    o    "
				lgHr(hh).C = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) <= 90 Then
				lgHr(hh).Fev21Oct = "    o    "
				lgHr(hh).C = 0
			Else
				lgHr(hh).Fev21Oct = Format(v, "#0.0000")
				lgHr(hh).C = v
			End If
			'B4 Alphatab - 21 Mars 21 Septembre
			SeMois = Se + JP_MAR_SEP * JP_GR
			v = DemiDiam * Math.Tan(SeMois) + CompHor
			If v > LimRDec Then
				lgHr(hh).Mar21Sep = "    x    "
				lgHr(hh).D = 0
				lgHr(hh).PtocMax = LimRDec
			ElseIf v < 0 Then
				lgHr(hh).Mar21Sep = "    |    "
				lgHr(hh).D = 0
				lgHr(hh).PtocMax = LimRDec
				'METTRE SUR HORIZON
			ElseIf v > LimiteHorizon And CInt(Tx1) >= 270 Then
				lgHr(hh).Mar21Sep = "    o    "
				lgHr(hh).D = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) <= 90 Then
				lgHr(hh).Mar21Sep = "    o    "
				lgHr(hh).D = 0
			Else
				lgHr(hh).Mar21Sep = Format(v, "#0.0000")
				lgHr(hh).D = v
			End If
			'B5 Alphatab - 21 Avril-21 Aout
			'RECUP>JP_avr_aou
			SeMois = Se + JP_AVR_AOU * JP_GR
			v = DemiDiam * Math.Tan(SeMois) + CompHor
			If v > LimRDec Then
				lgHr(hh).Avr21Aou = "    x    "
				lgHr(hh).E = 0
				lgHr(hh).PtocMax = LimRDec
			ElseIf v < 0 Then
				lgHr(hh).Avr21Aou = "    |    "
				lgHr(hh).E = 0
				lgHr(hh).PtocMax = LimRDec
				'METTRE SUR HORIZON
			ElseIf v > LimiteHorizon And CInt(Tx1) >= 270 Then
				lgHr(hh).Avr21Aou = "    o    "
				lgHr(hh).E = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) <= 90 Then
				lgHr(hh).Avr21Aou = "    o    "
				lgHr(hh).E = 0
			Else
				lgHr(hh).Avr21Aou = Format(v, "#0.0000")
				lgHr(hh).E = v
			End If
			'B6 Alphatab - 21 Mai-21 Juillet
			'RECUP>JP_mai_juil
			SeMois = Se + JP_MAI_JUIL * JP_GR

			v = DemiDiam * Math.Tan(SeMois) + CompHor
			If v > LimRDec Then
				lgHr(hh).Mai21Jui = "    x    "
				lgHr(hh).F = 0
				lgHr(hh).PtocMax = LimRDec
			ElseIf v < 0 Then
				lgHr(hh).Mai21Jui = "    |    "
				lgHr(hh).F = 0
				lgHr(hh).PtocMax = LimRDec
				'METTRE SUR HORIZON
			ElseIf v > LimiteHorizon And CInt(Tx1) >= 270 Then
				lgHr(hh).Mai21Jui = "    o    "
				lgHr(hh).F = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) <= 90 Then
				lgHr(hh).Mai21Jui = "    o    "
				lgHr(hh).F = 0
			Else
				lgHr(hh).Mai21Jui = Format(v, "#0.0000")
				lgHr(hh).F = v
			End If
			'B7 Alphatab - Solstice d'été.
			'RECUP>JP_juin
			SeMois = Se + JP_JUIN * JP_GR
			v = DemiDiam * Math.Tan(SeMois) + CompHor
			If v > LimRDec Then
				lgHr(hh).Juin21 = "    x    "
				lgHr(hh).G = 0
			ElseIf v < 0 Then
				lgHr(hh).Juin21 = "    |    "
				lgHr(hh).G = 0
				lgHr(hh).PtocMax = LimRDec
				'METTRE SUR HORIZON
			ElseIf v > LimiteHorizon And CInt(Tx1) >= 270 Then
				lgHr(hh).Juin21 = "    o    "
				lgHr(hh).G = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) <= 90 Then
				lgHr(hh).Juin21 = "    o    "
				lgHr(hh).G = 0
			Else
				lgHr(hh).Juin21 = Format(v, "#0.0000")
				lgHr(hh).G = v
			End If
			'
			hh = hh + 1
		Next LGheure
		'Augmenter le nombre de lignes de 1... pour une ligne de séparation 1/2.
		ReDim Preserve lgHr(upLgHr + 1)
		'Ligne horaires de séparation
		lgHr(hh).Heure = "********"
		' The separator row fills only the text columns; its numeric columns keep the zero
		' defaults from the ReDim on the array.
		lgHr(hh).Ahor = "***************"
		lgHr(hh).TgAhor = "***************"
		lgHr(hh).APosDd = "*****************"
		lgHr(hh).APosition = "*****************"
		lgHr(hh).Rpt = "********"
		lgHr(hh).TouC = "*"
		lgHr(hh).Dec22 = "************"
		lgHr(hh).Jan21Nov = "*************"
		lgHr(hh).Fev21Oct = "*************"
		lgHr(hh).Mar21Sep = "*************"
		lgHr(hh).Avr21Aou = "*************"
		lgHr(hh).Mai21Jui = "*************"
		lgHr(hh).Juin21 = "***********"
		'=============================================================================
		'----------------------------------------------------------------------------------------------------------------------------------
		'CALCULS DES HEURES DE LA PLAGE HORAIRE DU SOIR.
		'-------------------------------------------------------------------------
		'DETERMINER LE NOMBRES D' HEURES ET DONC LE NOMBRE DE LIGNES.
		'On repart de l'heure min et on lui rajoute un intervalle pour la 2ème plage.
		'Première heure dans la plage
		LGsoirMin = CLng(LGminPlage2) + 125
		'Dernière heure dans la plage
		LGsoirMax = CLng(LGmaxPlage2) - 125
		'
		If flagGreenwich = False Then
			' As in the morning range, the stored evening bounds end up narrowed by one step at
			' each end.
			LGminPlage2 = LGsoirMin
			LGmaxPlage2 = LGsoirMax
		End If
		'
		If flagGreenwich = True Then 'Pour Greenwich.............................
			'EST
			If Me.lblEstOuest.Text = "Est" Then
				LGminPlage2 = LGsoirMin - Int(lgCorrection * 100 / 125) * 125
				LGmaxPlage2 = LGsoirMax - Int(lgCorrection * 100 / 125) * 125
			End If
			'OUEST
			If Me.lblEstOuest.Text = "Ouest" Then
				LGminPlage2 = LGsoirMin + Int(lgCorrection * 100 / 125) * 125
				LGmaxPlage2 = LGsoirMax + Int(lgCorrection * 100 / 125) * 125
			End If
		End If
		'Convertir valeur Suisse
		RécupSec = LGminPlage2 / 100
		'Normaliser au quart d'heure
		t = Int(((RécupSec - Int(RécupSec / 15) * 15) * 4)) * 0.25 + Int(RécupSec / 15) * 15
		'RECUP>Tx1=H
		Tx1 = Int(t / 15)
		'RECUP>Tx2=m
		Tx2 = Int(((t - (Val(Tx1) * 15)) * 4))
		' PremH and DerH are overwritten here; the morning values survive only in PremH1 and
		' DerH1.
		PremH = Val(Tx1) * 60 + Val(Tx2)
		lblDernièreHeure.Text = "2me plage hor:"
		s = " de " & Tx1 & "h." & Tx2 & "m."
		'Convertir valeur Suisse
		RécupSec = LGmaxPlage2 / 100
		'Normaliser au quart d'heure
		t = Int(((RécupSec - Int(RécupSec / 15) * 15) * 4)) * 0.25 + Int(RécupSec / 15) * 15
		'RECUP>Tx1=H
		Tx1 = Int(t / 15)
		'RECUP>Tx2=m
		Tx2 = Int(((t - (Val(Tx1) * 15)) * 4))
		DerH = Val(Tx1) * 60 + Val(Tx2)
		s = s & " à " & Tx1 & "h." & Tx2 & "m."
		txtDernièreHeure.Text = s
		PremH2 = PremH
		DerH2 = DerH
		'
		hh = hh + 1
		' The evening rows start just after the separator. For example, with upLgHr 32 and an
		' evening span of 3750, this gives 32 + 1 + 30 = 63; rows 32..62 are written, leaving
		' index 63 spare.
		upLgHr = upLgHr + 1 + CInt((LGmaxPlage2 - LGminPlage2) / 125)
		ReDim Preserve lgHr(upLgHr)
		' The evening loop, like the morning one, runs over the unshifted narrowed bounds.
		LGminPlage2 = LGsoirMin
		LGmaxPlage2 = LGsoirMax
		' No swap is done for this range. If narrowing leaves LGsoirMin above LGsoirMax, this loop
		' runs zero times and the evening rows stay blank.
		For LGheure = CLng(LGminPlage2) To CLng(LGmaxPlage2) Step 125
			'
			'Convertir valeur Suisse
			RécupSec = LGheure / 100
			'Normaliser au quart d'heure
			t = Int(((RécupSec - Int(RécupSec / 15) * 15) * 4)) * 0.25 + Int(RécupSec / 15) * 15
			'RECUP>H
			lgHr(hh).H = t / 15
			If flagGreenwich Then
				'EST
				If Me.lblEstOuest.Text = "Est" Then
					fHeurVRAI = (LGheure - Int(lgCorrection * 100 / 125) * 125) / 100
					fHeurVRAI = Int(((fHeurVRAI - Int(fHeurVRAI / 15) * 15) * 4)) * 0.25 + Int(fHeurVRAI / 15) * 15
				End If
				'OUEST
				If Me.lblEstOuest.Text = "Ouest" Then
					fHeurVRAI = (LGheure + Int(lgCorrection * 100 / 125) * 125) / 100
					fHeurVRAI = Int(((fHeurVRAI - Int(fHeurVRAI / 15) * 15) * 4)) * 0.25 + Int(fHeurVRAI / 15) * 15
				End If
				'RECUP>Tx1=H
				Tx1 = Int(fHeurVRAI / 15)
				'RECUP>Tx2=m
				Tx2 = Int(((fHeurVRAI - (Val(Tx1) * 15)) * 4))
				If Int(((fHeurVRAI - (Val(Tx1) * 15)) * 4)) = 0 Then
					lgHr(hh).Heure = Tx1 & "h"
					lgHr(hh).flagHeure = True
				Else
					lgHr(hh).Heure = Tx1 & "h" & Tx2 & "m"
					lgHr(hh).flagHeure = False
				End If
				'
				lgHr(hh).H = fHeurVRAI / 15
			End If
			''=============================================================================
			If flagGreenwich = False Then
				'RECUP>Tx1=H
				Tx1 = Int(t / 15)
				'RECUP>Tx2=m
				Tx2 = Int(((t - (Val(Tx1) * 15)) * 4))
				If Int(((t - (Val(Tx1) * 15)) * 4)) = 0 Then
					lgHr(hh).Heure = Tx1 & "h"
					lgHr(hh).flagHeure = True
				Else
					lgHr(hh).Heure = Tx1 & "h" & Tx2 & "m"
					lgHr(hh).flagHeure = False
				End If
			End If
			'
			'COTANGENTE DE L'ANGLE HORAIRE.
			CotAnHo = 1 / Math.Tan((t * JP_DDR))
			'
			If flagGreenwich Then
				'EST
				If Me.lblEstOuest.Text = "Est" Then
					CotAnHo = 1 / Math.Tan((t * JP_DDR) + EpsiGrw)
				End If
				'OUEST
				If Me.lblEstOuest.Text = "Ouest" Then
					CotAnHo = 1 / Math.Tan((t * JP_DDR) - EpsiGrw)
				End If
			End If
			'TANGENTE DE L'ANGLE HORIZONTAL ALPHAtab
			'(Angle sur la ligne d'Horizon entre les verticales d'origine des
			'angles et la verticale de chaque heure sur le cadran.)
			'Cette formule est valable pour tous les cadrans.
			TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
			'
			'ARCTANGENTE DE L'ANGLE HORIZONTAL ALPHAtab
			Atab = -Math.Atan(TanAtab) * JP_RDD
			'RECUP>Y
			'ORIGINES HORIZONTALES DES ANGLES Alphatab.
			'Dessin de la moitié de cadran
			If RécupSec <= 180 And Atab > 0 Then Origine = 180
			If RécupSec <= 180 And Atab <= 0 Then Origine = 360
			'Dessin de la deuxième moitié de cadran
			If RécupSec > 180 And Atab < 0 Then Origine = 180
			If RécupSec > 180 And Atab >= 0 Then Origine = 0
			'Les gisements sont donc de:
			Gisement = Origine + Atab
			'
			If Gisement >= 0 And Gisement <= 90 Then
				'
				If Atab < 45 Then Report = -(TanAtab * Val(Me.txtReport.Text))
				If Atab > 45 Then Report = -(1 / TanAtab * Val(Me.txtReport.Text))
				lgHr(hh).Rpt = Format(Report, "#0.0000 ")
				'
			End If
			'
			If Gisement > 90 And Gisement <= 180 Then
				'
				If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(Me.txtReport.Text)
				If Atab < -45 Then Report = -(1 / TanAtab * Val(Me.txtReport.Text))
				lgHr(hh).Rpt = Format(Report, "#0.0000 ")
				'
			End If
			'
			If Gisement > 180 And Gisement <= 270 Then
				'
				If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(Me.txtReport.Text)
				If Atab > 45 Then Report = 1 / TanAtab * Val(Me.txtReport.Text)
				lgHr(hh).Rpt = Format(Report, "#0.0000 ")
				'
			End If
			'
			Tx1 = Int(Math.Abs(Atab))
			MinSec = Int(((Math.Abs(Atab) - Val(Tx1)) * 60))
			Tx2 = Format(MinSec, "00")
			MinSec = Int(((((Math.Abs(Atab) - Val(Tx1)) * 60) - Val(Tx2)) * 60))
			Tx3 = Format(MinSec, "00")
			'
			'Angle horaire
			If Atab < 0 Then lgHr(hh).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then lgHr(hh).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			If (Atab > 0) Then lgHr(hh).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
			'Tangente de l'angle horaire
			If Math.Abs(TanAtab) > 1 Then lgHr(hh).TgAhor = Format(-(1 / TanAtab), "#0.00000")
			If Math.Abs(TanAtab) <= 1 Then lgHr(hh).TgAhor = Format(-TanAtab, "#0.00000")
			lgHr(hh).P = Gisement * JP_DDR
			'
			Tx1 = Int(Math.Abs(Gisement))
			MinSec = Int(((Math.Abs(Gisement) - Val(Tx1)) * 60))
			Tx2 = Format(MinSec, "00")
			If flagOptDegSex = True Then
				If LGheure = 18000 And flagGreenwich = False Then Tx1 = "180" : Tx2 = "00"
				lgHr(hh).APosition = Tx1 & "°" & Tx2 & "'"
			ElseIf flagOptDegSex = False Then
				MinSec = Gisement * (200 / 180)
				If LGheure = 18000 And flagGreenwich = False Then MinSec = 200
				lgHr(hh).APosition = Format(MinSec, "#.00")
			End If
			'Verticale ou Horizontale.
			If Gisement >= 0 And Gisement <= 45 Then lgHr(hh).TouC = "H"
			If Gisement > 45 And Gisement <= 135 Then lgHr(hh).TouC = "V"
			If Gisement > 135 And Gisement <= 225 Then lgHr(hh).TouC = "H"
			If Gisement > 225 And Gisement <= 315 Then lgHr(hh).TouC = "V"
			If Gisement > 315 And Gisement <= 380 Then lgHr(hh).TouC = "H"
			'
			Atab = -Atab
			'Récréer l'angle pour avoir une bonne inscription de l'heure,
			'(1628)
			'Angle sommital sectoriel
			AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
			'Faut-il transformer les angles des heures après 13h pour que l'inscription
			'(par la droite) ne se fasse pas trop à gauche...?
			If RécupSec > 180 And Atab > 0 Then Atab = -(90 + ((90) - Atab))
			If RécupSec <= 180 And Atab < 0 Then Atab = 90 + Atab + 90
			'Delta ombre horizon et azimuth.
			'(1629)
			LimiteHorizon = Math.Abs(DeltaHorizon / (Math.Cos(Atab * JP_DDR)))
			'CALCUL DES ELONGATIONS (dc)
			'On utilise la méthode analytique.
			'-----------------------------------------
			' On calcule une fois pour toute:------------------------------
			'A).Un angle (en rad) entre la sous stylaire et la verticale de l'heure.
			AngSst = AtSst - Atab * JP_DDR
			'B).les deux composants des deux ellipses suivant deux axes
			' a).à la verticale.
			CompVert = Sst * Math.Sin(AngSst)
			' b).à l'horizontale.
			CompHor = Sst * Math.Cos(AngSst)
			'C).Calcul du demi-diamètre du cône d'ombre ou de pénombre     (1628)
			'(suivant le mois pendant lequel on est en "plein astre".
			DemiDiam = Math.Sqrt(Math.Pow(CompVert, 2) + Math.Pow(Sd, 2))
			'D).Calcul du demi angle au sommet
			'de la grande diagonale de la "croix" traversant le gnomon
			Se = Math.Abs(Math.Atan(DemiDiam / CompHor))
			'E).Calcul, pour une perspective, du changement de signe si
			'Gisement - RécupPosStyle > ou < 90°
			If Math.Abs(RécupPosStyle - Gisement) >= 90 Then
				' Unlike the morning range, no upper bound of 270° applies here: any difference of
				' 90° or more mirrors Se.
				Se = JP_Pi - (Se)
			End If
			'F).Il y a pour chaque cadran autant de colonnes d'heures solaires que de
			'souscriptions (annuelles ou l'été seulement).
			'On passe donc en revue les différentes "souscriptions".
			'
			'Alphatab - Déclinaisons solaires
			'Valeurs réelles des reports par rapport aux azimuths de l'étude préalable.
			'
			'=================================================================================================
			'B1 Alphatab - Déclinaison > 90 (angle DEC22)
			'COLONNE DES ANGLES SUR LE CADRAN (Angle A)
			'RECUP>JP_dece
			SeMois = Se + JP_DECE * JP_GR
			'
			v = DemiDiam * Math.Tan(SeMois) + CompHor
			'-----------------------------------------------------------------------------------------------------------------------
			'LIMITE OMBRE PORTEE TROP GRANDE DANS L'AXE VERTICAL...
			'Au delà de la limite supérieure, on évite l'ombre portée du plan antérieur sur lui-même.
			If v > LimRDec Then
				' Same tests and markers as the morning range.
				lgHr(hh).Dec22 = "    x    "
				lgHr(hh).A = 0
				lgHr(hh).PtocMax = LimRDec
			ElseIf v < 0 Then
				lgHr(hh).Dec22 = "    |    "
				lgHr(hh).A = 0
				lgHr(hh).PtocMax = LimRDec
				'METTRE SUR HORIZON
			ElseIf v > LimiteHorizon And CInt(Tx1) >= 270 Then
				lgHr(hh).Dec22 = "    o    "
				lgHr(hh).A = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) <= 90 Then
				lgHr(hh).Dec22 = "    o    "
				lgHr(hh).A = 0
			Else
				lgHr(hh).Dec22 = Format(v, "#0.0000")
				lgHr(hh).A = v
			End If
			'=================================================================================================
			'B2 Alphatab - Conjonction Solstice Hiver Solstice Eté
			'COLONNE DES ANGLES SUR LE CADRAN (Angle B)
			'RECUP>JP_jan_nov
			SeMois = Se + JP_JAN_NOV * JP_GR
			v = DemiDiam * Math.Tan(SeMois) + CompHor
			If v > LimRDec Then
				lgHr(hh).Jan21Nov = "    x    "
				lgHr(hh).B = 0
				lgHr(hh).PtocMax = LimRDec
			ElseIf v < 0 Then
				lgHr(hh).Jan21Nov = "    |    "
				lgHr(hh).B = 0
				lgHr(hh).PtocMax = LimRDec
				'METTRE SUR HORIZON
			ElseIf v > LimiteHorizon And CInt(Tx1) >= 270 Then
				lgHr(hh).Jan21Nov = "    o    "
				lgHr(hh).B = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) <= 90 Then
				lgHr(hh).Jan21Nov = "    o    "
				lgHr(hh).B = 0
			Else
				lgHr(hh).Jan21Nov = Format(v, "#0.0000")
				lgHr(hh).B = v
			End If
			'B3 Alphatab - 21 Février 21 Octobre
			'COLONNE DES ANGLES SUR LE CADRAN (Angle C)
			SeMois = Se + JP_FEV_OCT * JP_GR
			v = DemiDiam * Math.Tan(SeMois) + CompHor
			If v > LimRDec Then
				lgHr(hh).Fev21Oct = "    x    "
				lgHr(hh).C = 0
				lgHr(hh).PtocMax = LimRDec
			ElseIf v < 0 Then
				lgHr(hh).Fev21Oct = "    |    "
				lgHr(hh).C = 0
				lgHr(hh).PtocMax = LimRDec
				'METTRE SUR HORIZON
			ElseIf v > LimiteHorizon And CInt(Tx1) >= 270 Then
				lgHr(hh).Fev21Oct = "    o    "
				lgHr(hh).C = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) <= 90 Then
				lgHr(hh).Fev21Oct = "    o    "
				lgHr(hh).C = 0
			Else
				lgHr(hh).Fev21Oct = Format(v, "#0.0000")
				lgHr(hh).C = v
			End If
			'B4 Alphatab - 21 Mars 21 Septembre
			SeMois = Se + JP_MAR_SEP * JP_GR
			v = DemiDiam * Math.Tan(SeMois) + CompHor
			'
			If v > LimRDec Then
				lgHr(hh).Mar21Sep = "    x    "
				lgHr(hh).D = 0
				lgHr(hh).PtocMax = LimRDec
			ElseIf v < 0 Then
				lgHr(hh).Mar21Sep = "    |    "
				lgHr(hh).D = 0
				lgHr(hh).PtocMax = LimRDec
				'METTRE SUR HORIZON
			ElseIf v > LimiteHorizon And CInt(Tx1) >= 270 Then
				lgHr(hh).Mar21Sep = "    o    "
				lgHr(hh).D = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) <= 90 Then
				lgHr(hh).Mar21Sep = "    o    "
				lgHr(hh).D = 0
			Else
				lgHr(hh).Mar21Sep = Format(v, "#0.0000")
				lgHr(hh).D = v
			End If
			'B5 Alphatab - 21 Avril-21 Aout
			'RECUP>JP_avr_aou
			SeMois = Se + JP_AVR_AOU * JP_GR
			v = DemiDiam * Math.Tan(SeMois) + CompHor
			If v > LimRDec Then
				lgHr(hh).Avr21Aou = "    x    "
				lgHr(hh).E = 0
				lgHr(hh).PtocMax = LimRDec
			ElseIf v < 0 Then
				lgHr(hh).Avr21Aou = "    |    "
				lgHr(hh).E = 0
				lgHr(hh).PtocMax = LimRDec
				'METTRE SUR HORIZON
			ElseIf v > LimiteHorizon And CInt(Tx1) >= 270 Then
				lgHr(hh).Avr21Aou = "    o    "
				lgHr(hh).E = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) <= 90 Then
				lgHr(hh).Avr21Aou = "    o    "
				lgHr(hh).E = 0
			Else
				lgHr(hh).Avr21Aou = Format(v, "#0.0000")
				lgHr(hh).E = v
			End If
			'B6 Alphatab - 21 Mai-21 Juillet
			'RECUP>JP_mai_juil
			SeMois = Se + JP_MAI_JUIL * JP_GR
			v = DemiDiam * Math.Tan(SeMois) + CompHor
			If v > LimRDec Then
				lgHr(hh).Mai21Jui = "    x    "
				lgHr(hh).F = 0
				lgHr(hh).PtocMax = LimRDec
			ElseIf v < 0 Then
				lgHr(hh).Mai21Jui = "    |    "
				lgHr(hh).F = 0
				lgHr(hh).PtocMax = LimRDec
				'METTRE SUR HORIZON
			ElseIf v > LimiteHorizon And CInt(Tx1) >= 270 Then
				lgHr(hh).Mai21Jui = "    o    "
				lgHr(hh).F = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) <= 90 Then
				lgHr(hh).Mai21Jui = "    o    "
				lgHr(hh).F = 0
			Else
				lgHr(hh).Mai21Jui = Format(v, "#0.0000")
				lgHr(hh).F = v
			End If
			'B7 Alphatab - Solstice d'été.
			'RECUP>JP_juin
			SeMois = Se + JP_JUIN * JP_GR
			v = DemiDiam * Math.Tan(SeMois) + CompHor
			If v > LimRDec Then
				lgHr(hh).Juin21 = "    x    "
				lgHr(hh).G = 0
			ElseIf v < 0 Then
				lgHr(hh).Juin21 = "    |    "
				lgHr(hh).G = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) >= 270 Then
				lgHr(hh).Juin21 = "    o    "
				lgHr(hh).G = 0
			ElseIf v > LimiteHorizon And CInt(Tx1) <= 90 Then
				lgHr(hh).Juin21 = "    o    "
				lgHr(hh).G = 0

			Else
				lgHr(hh).Juin21 = Format(v, "#0.0000")
				lgHr(hh).G = v
			End If
			hh = hh + 1

		Next LGheure
		'-----------------------------------------------------------------------------------------------------------------------------------
		'FIN DES CALCULS---------------------------------------------------------------------------------------------------------------------
		'-----------------------------------------------------------------------------------------------------------------------------------
		'Trace des lignes d'OMBRES PORTEES DES HAUTEURS ET DES DECLINAISONS...
		flagLigneDeclinaison = True
		'-----------------------------------------------------------------------------------------
		flagDessin2Plages = True 'Active l' affichage de l'Est alors que l'on travaille l'Ouest... 674
		' These flags are set before the two calls below, so those calls run with the two-range
		' mode already switched on.
		flagTBI2plages = True
		'
		FiltreHeuresSolaires2PlagesSUD()
		xyRapporteur2Plages()
		' The table button is enabled only once both ranges and the separator row are filled.
		Me.cmdParamTable.BackColor = System.Drawing.Color.Lime
		Me.cmdParamTable.Enabled = True
	End Sub

#End Region

End Class
