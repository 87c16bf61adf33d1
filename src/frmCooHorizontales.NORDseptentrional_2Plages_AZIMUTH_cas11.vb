Option Strict Off
Option Explicit On
Partial Public Class frmCooHorizontales
	Inherits System.Windows.Forms.Form


	'=================================================================================================================
	'=================================================================================================================
	'Partie cas10:Nord soir(2Plages) avec HauteurDessin/2
	Private Sub NORDsoir_2Plages_HAUTEURdessin_cas10()

		Dim c, a, Width2, f As Integer
		Dim AngleLimite As Double
		Dim HLim As Single
		'Initialiser les variables
		AngleLimite = Math.Abs(Latitude) * JP_RDD
		'définir le rayon des signes
		HLim = uTCx * 2
		Dim HLim2 As Single = uTCx * 4
		Dim HLim3 As Single = uTCx * 5

		upDHaut = upTBHt
		' ReDim without Preserve resets every entry, so skipped cells keep R, X and Y at 0.
		ReDim DHaut(NColHaut, upDHaut)

		'Remplir le tableau des coordonnées X, Y, R
		f = 1
		flag2plages = True
		If optXYStyleDroit.Checked = True Then
			For a = 0 To Plage1
				For c = 1 To NColHaut
					'On teste pour ne pas créer de coordonnees lorsqu'il  n'y pas d'info à afficher
					'----------------------------------------------------
					If TBHt(c, a).HtY <> "     --     " Then
						' HLim, HLim2 and HLim3 are 2, 4 and 5 times uTCx. X and Y are offset by
						' half the size so the mark is centred on the point.
						DHaut(c, f).R = HLim
						DHaut(c, f).X = TBHt(1, a).CooX - HLim / 2
						DHaut(c, f).Y = TBHt(c, a).CooY + HLim / 2
						'------------------------------------------------------
						'On laissera une place si nécessaire pour des entiers
						'------------------------------------------------------
						If TBHt(1, a).Aa / 10 - Fix(TBHt(1, a).Aa / 10) = 0.5 Then
							DHaut(c, f).R = HLim2
							DHaut(c, f).X = TBHt(1, a).CooX - HLim2 / 2
							DHaut(c, f).Y = TBHt(c, a).CooY + HLim2 / 2
						End If
						'------------------------------------------------------
						'Rendre le point de l'azimut entier plus visible
						'------------------------------------------------------
						If TBHt(1, a).Aa / 10 - Fix(TBHt(1, a).Aa / 10) = 0 Then
							DHaut(c, f).R = HLim3
							DHaut(c, f).X = TBHt(1, a).CooX - HLim3 / 2
							DHaut(c, f).Y = TBHt(c, a).CooY + HLim3 / 2
						End If
						'------------------------------------------------------
						'Pour subir une rotation différente
						'--------------------------------------------------------
						If TBHt(1, a).CooX = CSng(xCe) Then
							DHaut(c, f).R = 0
							DHaut(c, f).X = 0
							DHaut(c, f).Y = 0
						End If

					End If

				Next c
				' f advances for every row, even one with no values, so each DHaut row stays tied
				' to its TBHt row.
				f = f + 1
			Next a
		End If

		If optXYCentre.Checked = True Then
			For a = 0 To Plage1
				For c = 1 To NColHaut
					'On teste pour ne pas créer de coordonnees lorsqu'il  n'y pas d'info à afficher
					'----------------------------------------------------
					If TBHt(c, a).HtY <> "     --     " Then
						DHaut(c, f).R = HLim
						DHaut(c, f).X = TBHt(1, a).CooX - HLim / 2
						DHaut(c, f).Y = TBHt(c, a).CooY + HLim / 2
						'------------------------------------------------------
						'On laissera une place si nécessaire pour des entiers
						'------------------------------------------------------
						If TBHt(1, a).Aa / 10 - Fix(TBHt(1, a).Aa / 10) = 0.5 Then
							DHaut(c, f).R = HLim2
							DHaut(c, f).X = TBHt(1, a).CooX - HLim2 / 2
							DHaut(c, f).Y = TBHt(c, a).CooY + HLim2 / 2
						End If
						'------------------------------------------------------
						'Rendre le point de l'azimut entier plus visible
						'------------------------------------------------------
						If TBHt(1, a).Aa / 10 - Fix(TBHt(1, a).Aa / 10) = 0 Then
							DHaut(c, f).R = HLim3
							DHaut(c, f).X = TBHt(1, a).CooX - HLim3 / 2
							DHaut(c, f).Y = TBHt(c, a).CooY + HLim3 / 2
						End If
						'------------------------------------------------------
						'Pour subir une rotation différente
						'--------------------------------------------------------
						If TBHt(1, a).CooX = CSng(xCe) Then
							DHaut(c, f).R = 0
							DHaut(c, f).X = 0
							DHaut(c, f).Y = 0
						End If
						'------------------------------------------------------
						'Pour subir une rotation différente
						'--------------------------------------------------------
						If TBHt(1, a).CooX = CSng(xSd) Then
							DHaut(c, f).R = 0
							DHaut(c, f).X = 0
							DHaut(c, f).Y = 0
						End If

					End If

				Next c
				f = f + 1
			Next a
		End If

		'------------------------------------------------------------------
		'Centrer les titres droits par rapport au socle vertical
		'------------------------------------------------------------------
		If FlagCourbeInverse = False Then
			For a = 1 To upTiDHaut
				Width2 = Len(TiDHaut(1, a).Titre)
				Dim Longueur As Single = Width2
				' This moves the title left by half its length at 9 * uTCx per character, so a
				' 6-character title moves 27 * uTCx. Y grows by 7 * (uTCx + uTCy).
				TiDHaut(1, a).X = TiDHaut(1, a).X - (Longueur / 2 * 9 * uTCx)
				TiDHaut(1, a).Y = (TiDHaut(1, a).Y + 14 * (uTCx + uTCy) / 2)
			Next
		End If

		If FlagCourbeInverse = True Then
			For a = 1 To upTiDHaut
				Width2 = Len(TiDHaut(1, a).Titre)
				Dim Longueur As Single = Width2
				TiDHaut(1, a).X = TiDHaut(1, a).X - (Longueur / 2 * 9 * uTCx)
				TiDHaut(1, a).Y = (TiDHaut(1, a).Y + 14 * (uTCx + uTCy) / 2)
			Next

			For a = 1 To upTiDHaut
				Width2 = Len(TiDHaut(2, a).Titre)
				Dim Longueur As Single = Width2
				TiDHaut(2, a).X = TiDHaut(2, a).X + (Longueur / 2 * 2 * uTCx)
				TiDHaut(2, a).Y = (TiDHaut(2, a).Y + 12 * (uTCx + uTCy) / 2)
			Next

		End If

		'-------------------------------------------------------------------
		'Calcul des coordonnees des points de seconde plage
		'-------------------------------------------------------------------
		If optXYStyleDroit.Checked = True Then

			' Row Plage1 + 1 is skipped and f does not advance for it. The second range therefore
			' follows straight after the first, and both together fill upTBHt - 1 rows, within
			' upDHaut.
			For a = Plage1 + 2 To upTBHt - 1
				For c = 1 To NColHaut
					'On teste pour ne pas créer de coordonnees lorsqu'il  n'y pas d'info à afficher
					'----------------------------------------------------
					If TBHt(c, a).HtY <> "     --     " Then
						DHaut(c, f).R = HLim
						DHaut(c, f).X = TBHt(1, a).CooX - HLim / 2
						DHaut(c, f).Y = TBHt(c, a).CooY + HLim / 2
						'------------------------------------------------------
						'On laissera une place si nécessaire pour des entiers
						'------------------------------------------------------
						If TBHt(1, a).Aa / 10 - Fix(TBHt(1, a).Aa / 10) = 0.5 Then
							DHaut(c, f).R = HLim2
							DHaut(c, f).X = TBHt(1, a).CooX - HLim2 / 2
							DHaut(c, f).Y = TBHt(c, a).CooY + HLim2 / 2
						End If
						'------------------------------------------------------
						'Rendre le point de l'azimut entier plus visible
						'------------------------------------------------------
						If TBHt(1, a).Aa / 10 - Fix(TBHt(1, a).Aa / 10) = 0 Then
							DHaut(c, f).R = HLim3
							DHaut(c, f).X = TBHt(1, a).CooX - HLim3 / 2
							DHaut(c, f).Y = TBHt(c, a).CooY + HLim3 / 2
						End If
						'------------------------------------------------------
						'Pour subir une rotation différente
						'--------------------------------------------------------
						If TBHt(1, a).CooX = CSng(xCe) Then
							DHaut(c, f).R = 0
							DHaut(c, f).X = 0
							DHaut(c, f).Y = 0
						End If

					End If

				Next c
				f = f + 1
			Next a
		End If

		If optXYCentre.Checked = True Then

			For a = Plage1 + 2 To upTBHt - 1
				For c = 1 To NColHaut
					'On teste pour ne pas créer de coordonnees lorsqu'il  n'y pas d'info à afficher
					'----------------------------------------------------
					If TBHt(c, a).HtY <> "     --     " Then
						DHaut(c, f).R = HLim
						DHaut(c, f).X = TBHt(1, a).CooX - HLim / 2
						DHaut(c, f).Y = TBHt(c, a).CooY + HLim / 2
						'------------------------------------------------------
						'On laissera une place si nécessaire pour des entiers
						'------------------------------------------------------
						If TBHt(1, a).Aa / 10 - Fix(TBHt(1, a).Aa / 10) = 0.5 Then
							DHaut(c, f).R = HLim2
							DHaut(c, f).X = TBHt(1, a).CooX - HLim2 / 2
							DHaut(c, f).Y = TBHt(c, a).CooY + HLim2 / 2
						End If
						'------------------------------------------------------
						'Rendre le point de l'azimut entier plus visible
						'------------------------------------------------------
						If TBHt(1, a).Aa / 10 - Fix(TBHt(1, a).Aa / 10) = 0 Then
							DHaut(c, f).R = HLim3
							DHaut(c, f).X = TBHt(1, a).CooX - HLim3 / 2
							DHaut(c, f).Y = TBHt(c, a).CooY + HLim3 / 2
						End If
						'------------------------------------------------------
						'Pour subir une rotation différente
						'--------------------------------------------------------
						If TBHt(1, a).CooX = CSng(xCe) Then
							DHaut(c, f).R = 0
							DHaut(c, f).X = 0
							DHaut(c, f).Y = 0
						End If
						'------------------------------------------------------
						'Pour subir une rotation différente
						'--------------------------------------------------------
						If TBHt(1, a).CooX = CSng(xSd) Then
							DHaut(c, f).R = 0
							DHaut(c, f).X = 0
							DHaut(c, f).Y = 0
						End If

					End If

				Next c
				f = f + 1
			Next a
		End If

		'------------------------------------------------------------------
		'Centrer les titres droites par rapport au socle vertical
		'-----------------------------------------------------------------
		For a = 1 To upTiDHaut
			Width2 = Len(TiDHaut(3, a).Titre)
			Dim Longueur As Single = Width2
			' AngleLimite is the absolute latitude in degrees. Below 23, the third title row is
			' moved right instead of being centred.
			If AngleLimite >= 23.0# Then
				TiDHaut(3, a).X = TiDHaut(3, a).X - (Longueur / 2 * 9 * uTCx)
				TiDHaut(3, a).Y = (TiDHaut(3, a).Y + 14 * (uTCx + uTCy) / 2)
			End If
			If AngleLimite < 23.0# Then
				TiDHaut(3, a).X = TiDHaut(3, a).X + (Longueur / 2 * 2 * uTCx)
				TiDHaut(3, a).Y = (TiDHaut(3, a).Y + 14 * (uTCx + uTCy) / 2)
			End If
		Next

	End Sub
	'===============================================================================================================
	'===============================================================================================================
	'Partie cas11: Nord septentional (2Plages) avec LimitesAziHt
	Private Sub NORDseptentrional_2Plages_LimitesAziHt_cas11()

		Dim Angle_Lat_Decl, LimiteAziGauche, LimiteAziDroit As Double

		flagAzi_HT_Calculfait = False

		' Me.Close does not end this method, so Exit Sub is needed to skip the computation.
		If SDbG + St / 2 > LargeurTable Then
			Tx1 = "La distance au bord gauche de la table est trop grande." & vbCrLf & vbCrLf
			Tx1 = Tx1 & "Afficher l'épure:" & vbCrLf
			Tx1 = Tx1 & "<Dessiner la table>" & vbCrLf
			Tx1 = Tx1 & "<Modifier les paramètres de la table>" & vbCrLf & vbCrLf
			Tx1 = Tx1 & "Diminuer la distance au bord gauche ou diminuer" & vbCrLf
			Tx1 = Tx1 & "la longueur du style et relancer le calcul." & vbCrLf
			MsgBox(Tx1, MsgBoxStyle.Critical, "Revoir la position ou la longueur du style.")
			Me.Close()
			Exit Sub
		Else
			'------------------------------------------------------
			'Correction de la distance du bord gauche si le centre est choisi
			'-----------------------------------------------------------------
			If flagCentreFait = True Then DistBG = TempoBG + Dltx

			If flagCentreFait = False Then
				If optXYCentre.Checked = True Then
					TempoBG = DistBG
					DistBG = DistBG + Dltx
					flagCentreFait = True
				End If
			End If

			'_______________________________________________________
			'Angle de déclinaison en radian
			'_______________________________________________________
			Angle_Lat_Decl = RécupDécli * JP_RDD
			angleDécli = RécupDécli
			'_______________________________________________________
			'Angle de latitude en radian
			'_______________________________________________________
			Phi = Math.Abs(RécupLat)
			'________________________________________________________________________________
			'Définition de la déclinaison du Soleil a une date donnée (2° degres de precision)
			'________________________________________________________________________________
			DécliSol = JP_JUIN * JP_GR
			'____________________________________________________________
			'Calcul de la limite de la zone directe
			'____________________________________________________________
			Angle = Math.Asin(Math.Sin(Phi + DécliSol) - Math.Cos(Phi + DécliSol) * Math.Tan(Phi))
			'_____________________________________________________________
			'Correction en 'DEGRES
			'_______________________________________________________________
			Angle = Angle * JP_RDD + 1
			' Example: an asin result of -10 degrees gives -10 + 1 + 90 = 81, so azGbis is 81.
			Angle = 90 + Angle
			azGbis = Math.Round(Angle)
			'------------------------------------------------------------------
			'Calcul de la borne extrême du Solstice d'hiver
			'------------------------------------------------------------------
			If optXYStyleDroit.Checked = True Then
				DistBD = LargeurTable - DistBG
				DstGauche = DistBG - 0.01
				DstDroite = DistBD - 0.01
			End If
			If optXYCentre.Checked = True Then
				DistBD = LargeurTable - (DistBG + Dltx)
				DstGauche = DistBG + Dltx - 0.01
				DstDroite = DistBD - 0.01
			End If

			LimiteAziGauche = XminPlage - 0.01 - xSd
			LimiteAziDroit = XmaxPlage + 0.01 - xSd
			' Example: XminPlage = -50 and xSd = 10 give -60.01, which is clamped to -40 when
			' DstGauche is 40.
			If LimiteAziGauche < -DstGauche Then LimiteAziGauche = -DstGauche
			If LimiteAziDroit > DstDroite Then LimiteAziDroit = DstDroite
			' With Sd = 0 the ratio is infinite and the angle becomes ±90 degrees, or NaN for 0 /
			' 0.
			aG = Math.Atan(LimiteAziGauche / Sd) * JP_RDD
			aD = Math.Atan(LimiteAziDroit / Sd) * JP_RDD
			' The east range subtracts the offset angle and the west range adds it. Example: a
			' declination of 20 degrees and aG = -30 give azG = 50.
			azG = Angle_Lat_Decl - aG
			azD = Angle_Lat_Decl - aD
			azG = Math.Round(azG)
			azD = Math.Round(azD)
			'------------------------------------------------------------------------
			'Affichage des limites pour les textes droits
			'------------------------------------------------------------------------
			Tx1 = CStr(azD)
			Tx2 = CStr(azG)
			Tx3 = "°Est"
			If azG = 180 Then
				Tx3 = "°Nord"
			End If

			'------------------------------------------------------------------------
			'Calcul de la borne extrême du Solstice d'été
			'------------------------------------------------------------------------
			LimiteAziGauche = XminPlage2 - 0.01 - xSd
			LimiteAziDroit = XmaxPlage2 + 0.01 - xSd
			If LimiteAziGauche < -DstGauche Then LimiteAziGauche = -DstGauche
			If LimiteAziDroit > DstDroite Then LimiteAziDroit = DstDroite
			aG2 = Math.Atan(LimiteAziGauche / Sd) * JP_RDD
			aD2 = Math.Atan(LimiteAziDroit / Sd) * JP_RDD
			azG2 = Angle_Lat_Decl + aG2
			azD2 = Angle_Lat_Decl + aD2
			azG2 = Math.Round(azG2)
			azD2 = Math.Round(azD2)
			'------------------------------------------------------------------------
			'Affichage des limites pour les textes inverses
			'------------------------------------------------------------------------
			Tx4 = CStr(azG2)
			Tx5 = CStr(azD2)
			'------------------------------------------------------------------------
			'AFFICHAGE DES LIMITES
			'------------------------------------------------------------------------
			txtLimitAzi.Text = "De " & Tx1 & "°Est à " & Tx2 & Tx3 & "  <et>  " & Tx5 & "°Ouest à " & Tx4 & "°Ouest"
			' Only the text is capped at 180; azG keeps its value for the column counts.
			If azG > 180 Then
				txtLimitAzi.Text = "De " & Tx1 & "°Est à " & "180°Nord" & "  <et>  " & Tx5 & "°Ouest à " & Tx4 & "°Ouest"
			End If
			NORDseptentrional_2Plages_AZIMUTH_cas11()
		End If
	End Sub
	''' <summary>
	''' This builds TBAzi with the east columns, the separator, the west columns and then one row of
	''' heights per degree of altitude. It then filters the table, and the drawing routine runs
	''' last.
	''' </summary>
	Private Sub NORDseptentrional_2Plages_AZIMUTH_cas11()
		Dim i, A, B, NColJuin, NColDécembre As Integer
		Dim nDb, nGb As Integer
		Dim SAngley, TgAn As Double

		' Assigning a Double to an Integer rounds halves to even, so a 45 degree span gives 4
		' steps and a 55 degree span gives 6.
		nDb = (azG - azD) / 10
		nGb = (azD2 - azG2) / 10

		' Math.Round also rounds halves to even: azD = 125 starts the columns at 120, while azD =
		' 135 starts them at 140.
		nD = Math.Round(azD / 10) * 10
		nG = Math.Round(azD2 / 10) * 10

		'-------------------------------------------------------------------------
		'Calcul du nombre de colonnes dans le tableau azimuts
		'------------------------------------------------------------------------
		NColJuin = nDb + 1
		NColDécembre = nGb + 1
		' The extra column is the separator between the two ranges. Example: nDb = 3 and nGb = 2
		' give 4 + 3 + 1 = 8 columns, and the fifth one is the separator.
		NColAzi = NColJuin + NColDécembre + 1

		'--------------------------------------------------------------------------
		'Calcul du nombre de lignes dans le tableau azimuts
		'--------------------------------------------------------------------------

		upTBAzi = (LHtMax + 4)

		'Redimensionner le tableau des heures et des azimuts
		ReDim TBAzi(0 To Math.Max(19, NColAzi), 0 To upTBAzi)
		ReDim TDAzi(0 To Math.Max(19, NColAzi), 0 To 1)
		'----------------------------------------------------------------
		'Calcul des Limites Azimuts
		'----------------------------------------------------------------
		'Initialiser les variables
		Dim azLieu, azLieuCourt As String
		Dim Az As Double
		Dim X_ombre As Double
		'---------------------------------------------------------------------
		For i = 1 To NColJuin
			' TBAzi(1, 1).Aa is overwritten with 1 further down.
			TBAzi(i, 1).Aa = nD
			azLieu = "° Est"
			azLieuCourt = "°E."
			'-------------------------------------------------------------------
			Angle = nD
			Az = Angle
			If Angle = 180 Then
				azLieu = "° Nord"
				azLieuCourt = "°N."
				Az = Angle
			End If
			'-------------------------------------------------------------------
			If Angle > 180 Then
				azLieu = "° Ouest"
				azLieuCourt = "°O."
				Az = 360 - Angle
			End If

			TBAzi(i, 1).Azi = CStr(Az) & azLieu
			TDAzi(i, 1).Titre = CStr(Az) & azLieuCourt
			'-------------------------------------------------------------------
			'Calcul de la position en abscisse du style
			'-------------------------------------------------------------------
			X_ombre = -(Math.Tan(Angle * JP_DDR + angleDécli) * Sd)
			If optXYCentre.Checked = True Then
				X_ombre = X_ombre + Dltx
			End If
			TBAzi(i, 3).Coté = Sd / Math.Cos(Angle * JP_DDR + angleDécli)
			TBAzi(i, 4).CooX = X_ombre
			'----------------------------------------------------------------
			'Affichage de la coordonnee X
			'-----------------------------------------------------------------
			TBAzi(i, 2).AziX = "x= " & Format(X_ombre, "#0.0000")
			If optXYStyleDroit.Checked = True Then
				' Cleared columns keep their slot, with Nothing labels and the dash marker, so
				' column indexes stay fixed.
				If TBAzi(i, 4).CooX > CSng(DistBD) Then
					TBAzi(i, 1).Azi = Nothing
					TDAzi(i, 1).Titre = Nothing
					TBAzi(i, 3).Coté = 0
					TBAzi(i, 4).CooX = 0
					TBAzi(i, 2).AziX = "     --     "
				End If
			End If
			If optXYCentre.Checked = True Then
				If TBAzi(i, 4).CooX >= CSng(DistBD + Dltx) Then
					TBAzi(i, 1).Azi = Nothing
					TDAzi(i, 1).Titre = Nothing
					TBAzi(i, 3).Coté = 0
					TBAzi(i, 4).CooX = 0
					TBAzi(i, 2).AziX = "     --     "
				End If
			End If
			'--------------------------------------------------------------------
			'Affectation des nouvelles valeurs des azimuts et des angles
			'--------------------------------------------------------------------
			nD = nD + 10
		Next i
		' When the loop ends, i is NColJuin + 1, which is the separator column.
		TBAzi(i, 1).Azi = "     *     "
		TBAzi(i, 1).Coté = 0

		For B = i + 1 To NColAzi
			If azG2 = 0 And azD2 = 0 Then Exit For
			azLieu = "° Ouest"
			azLieuCourt = "°O."
			Angle = nG
			TBAzi(B, 1).Azi = CStr(Angle) & azLieu
			TDAzi(B, 1).Titre = CStr(Angle) & azLieuCourt
			TgAn = (360 - Angle) * JP_DDR - Déclinaison
			X_ombre = -(Math.Tan(TgAn) * Sd)
			If optXYCentre.Checked = True Then
				X_ombre = X_ombre + Dltx
			End If
			TBAzi(B, 3).Coté = -(Sd / Math.Cos(TgAn))
			TBAzi(B, 4).CooX = X_ombre
			'----------------------------------------------------------------
			'Affichage de la coordonnee X
			'-----------------------------------------------------------------
			TBAzi(B, 2).AziX = "x= " & Format(X_ombre, "#0.0000")
			If optXYStyleDroit.Checked = True Then
				If TBAzi(B, 4).CooX < CSng(-DistBG) Then
					TBAzi(B, 1).Azi = Nothing
					TDAzi(B, 1).Titre = Nothing
					TBAzi(B, 3).Coté = 0
					TBAzi(B, 4).CooX = 0
					TBAzi(B, 2).AziX = "     --     "
				End If
			End If
			If optXYCentre.Checked = True Then
				If TBAzi(B, 4).CooX <= CSng(-DistBG + Dltx) Then
					TBAzi(B, 1).Azi = Nothing
					TDAzi(B, 1).Titre = Nothing
					TBAzi(B, 3).Coté = 0
					TBAzi(B, 4).CooX = 0
					TBAzi(B, 2).AziX = "     --     "
				End If
			End If
			'----------------------------------------------------------------
			'Affectation des nouvelles valeurs des azimuts et des angles
			'-----------------------------------------------------------------
			nG = nG - 10
		Next B
		'-------------------------------------------------------------------------
		'Création des limites hauteur de style
		'-------------------------------------------------------------------------
		LimiteHt = HauteurTable - DistBH
		'Déterminer la ligne par rapport à la limite hauteur de style
		Dim P As Integer = 3
		For A = 1 To (upTBAzi - 3)
			Lim = 0
			TBAzi(1, A).Aa = A
			For i = 1 To NColAzi
				' Row P holds the shadow height for a sun altitude of P - 3 degrees, so row 3 is
				' the horizon. Example: Coté = 100 at row 13 gives -100 * tan 10° = -17.6327.
				SAngley = TBAzi(i, 3).Coté * -Math.Tan((P - 3) * JP_DDR)
				If optXYCentre.Checked = True Then SAngley = SAngley - Dlty
				TBAzi(i, P).CooY = SAngley
				TBAzi(i, P).AziY = Format(SAngley, "#0.0000")
				'----------------------------------------------------
				'Tester les limites en hauteur
				'-----------------------------------------------
				If optXYStyleDroit.Checked = True And SAngley - Dlty < YminPlage Then
					SAngley = 0
					TBAzi(i, P).CooY = 0
					TBAzi(i, P).AziY = "     --     "
				End If
				If optXYCentre.Checked = True And SAngley < YminPlage Then
					SAngley = 0
					TBAzi(i, P).CooY = 0
					TBAzi(i, P).AziY = "     --     "
				End If
				' Zeroing SAngley keeps every cleared cell out of the row sum Lim.
				If SAngley < -LimiteHt Then
					SAngley = 0
					TBAzi(i, P).CooY = 0
					TBAzi(i, P).AziY = "     --     "
				End If
				'--------------------------------------------------------------
				'Déterminer le maximum d'azimuts a afficher
				'------------------------------------------------------------
				Lim = Lim + SAngley
			Next
			' A row counts as empty when the sum of its heights is zero, since every cleared cell
			' was set to 0. The first four rows are always kept.
			If A > 4 Then
				If Lim = 0 Then
					' Rows are the last dimension of TBAzi because ReDim Preserve can only resize
					' the last one. upTBAzi becomes A + 2, which equals the current P, so the
					' first row found empty is kept as the last row.
					upTBAzi = (A + 2)
					ReDim Preserve TBAzi(0 To UBound(TBAzi, 1), 0 To upTBAzi)
					Exit For
				End If
			End If
			P = P + 1
		Next A
		'================================================================================
		'Effacer la période où la droite est inexistante
		'Par rapport à son notoque
		'================================================================================

		For i = Math.Max(1, CInt((azG - azGbis) / 10) + 2) To NColJuin
			TBAzi(i, 3).CooY = 0
			TBAzi(i, 3).AziY = "     --     "
		Next i
		'================================================================================
		'Filtrage des droites azimutales
		'================================================================================
		NORDseptentrional_2Plages_AZIMUTHfiltre_cas11()
		'--------------------------------------------------------------------------------
		'Effacer les ombres dont la valeur X est "--------"
		'--------------------------------------------------------------------------------
		For i = 1 To NColAzi
			If TBAzi(i, 1).Azi = "     *     " Then
				For P = 3 To upTBAzi
					TBAzi(i, P).AziY = "     *     "
				Next P
			End If
		Next i
		'--------------------------------------------------------------------------
		'Attribuer la valeur de   SangleX  à l'abscisse X
		'--------------------------------------------------------------------------
		For i = 1 To NColAzi
			TBAzi(i, 3).CooX = TBAzi(i, 4).CooX
		Next i

		flagAzimut = True

		'================================================================================
		'dessin de la grille
		'Mettre a 'true' la variable pour determiner l'abscisse du centre de la grille
		'================================================================================

		GrilleAzimut()
		NORDseptentrional_2Plages_AZIMUTHdessin_cas11()
	End Sub

	''' <summary>
	''' This clears heights that fall outside the solstice curves TG and TG2, isolated points, and
	''' points beyond LimRDec.
	''' </summary>
	Private Sub NORDseptentrional_2Plages_AZIMUTHfiltre_cas11()
		'Creer les variables reelles de sauvegarde pour les courbes droites et inverses
		Dim A, i, c As Integer
		Dim a1, b1 As Double
		Dim X_x2, X1, X2 As Single
		Dim Y_y2, Y1, Y2 As Single
		Dim NbAzi As Integer
		Dim hype As Double

		' This uses the same rounding as nDb, so NbAzi equals NColJuin and covers exactly the east
		' columns. The separator and the west columns start at NbAzi + 1.
		NbAzi = CInt((azG - azD) / 10) + 1
		'------------------------------------------------------------------
		'Verifier la première plage toute la veille
		'-----------------------------------------------------------------
		For A = 0 To upTG - 1
			X1 = TG(A).X
			Y1 = TG(A).Y
			X2 = TG(A + 1).X
			Y2 = TG(A + 1).Y
			' A segment ending exactly at (0, 0) ends the curve. The upper bound upTG - 1 keeps A
			' + 1 inside TG.
			If X2 = 0 And Y2 = 0 Then Exit For
			For c = upTBAzi To 0 Step -1
				For i = 1 To NbAzi
					' Both options bring the point into the same frame. In centre mode, Dltx was
					' already added to X and Dlty subtracted from Y when the table was built.
					If optXYStyleDroit.Checked = True Then
						X_x2 = TBAzi(i, 4).CooX + CSng(Dltx)
						Y_y2 = TBAzi(i, c).CooY - CSng(Dlty)
					End If
					If optXYCentre.Checked = True Then
						X_x2 = TBAzi(i, 4).CooX
						Y_y2 = TBAzi(i, c).CooY
					End If
					If Y_y2 <= Y1 And Y_y2 >= Y2 Then
						If X1 < X2 Then
							If X_x2 <= X2 Then
								' A zero vertical difference gives an infinite ratio, which
								' Math.Atan turns into ±90 degrees instead of an error. The point
								' is cleared when it lies closer to the vertical than the segment
								' does, seen from its first point.
								a1 = Math.Atan((X2 - X1) / (Y1 - Y2))
								b1 = Math.Atan((X_x2 - X1) / (Y1 - Y_y2))
								If b1 < a1 Then
									TBAzi(i, c).CooY = 0
									TBAzi(i, c).AziY = "     --     "
								End If
							End If
						End If
						If X1 >= X2 Then
							If X_x2 <= X1 Then
								a1 = Math.Atan((X1 - X2) / (Y1 - Y2))
								b1 = Math.Atan((X1 - X_x2) / (Y1 - Y_y2))
								If b1 > a1 Then
									TBAzi(i, c).CooY = 0
									TBAzi(i, c).AziY = "     --     "
								End If
							End If
						End If
					End If

					If X_x2 <= xJuin And Y_y2 > yJuin Then
						TBAzi(i, c).CooY = 0
						TBAzi(i, c).AziY = "     --     "
					End If
					If X_x2 < JuinX And Y_y2 < JuinY Then
						TBAzi(i, c).CooY = 0
						TBAzi(i, c).AziY = "     --     "
					End If


				Next
			Next
		Next
		'----------------------------------------------------------------------------------------
		'Verifier la seconde plage toute la veil
		'----------------------------------------------------------------------------------------
		For A = 0 To upTG2 - 1
			X1 = TG2(A).X
			Y1 = TG2(A).Y
			X2 = TG2(A + 1).X
			Y2 = TG2(A + 1).Y
			If X2 = 0 And Y2 = 0 Then Exit For
			For c = 0 To upTBAzi
				For i = NbAzi + 1 To NColAzi
					If optXYStyleDroit.Checked = True Then
						X_x2 = TBAzi(i, 4).CooX + CSng(Dltx)
						Y_y2 = TBAzi(i, c).CooY - CSng(Dlty)
					End If

					If optXYCentre.Checked = True Then
						X_x2 = TBAzi(i, 4).CooX
						Y_y2 = TBAzi(i, c).CooY
					End If

					' The second-range test depends on which way the June curve runs, given by the
					' order of its two end abscissas.
					If xJuin2 <= Juin2X Then
						If X_x2 >= X1 And Y_y2 <= Y2 Then
							a1 = Math.Atan((Y2 - Y1) / (X2 - X1))
							b1 = Math.Atan((Y_y2 - Y1) / (X_x2 - X1))
							If b1 < a1 Then
								TBAzi(i, c).CooY = 0
								TBAzi(i, c).AziY = "     --     "
							End If
							If X_x2 >= Juin2X And Y_y2 > Juin2Y Then
								TBAzi(i, c).CooY = 0
								TBAzi(i, c).AziY = "     --     "
							End If
							If X_x2 > xJuin2 And Y_y2 < yJuin2 Then
								TBAzi(i, c).CooY = 0
								TBAzi(i, c).AziY = "     --     "
							End If


						End If
						' Inside this branch, anything at or right of Juin2X or below yJuin2 is
						' cleared for every segment, not only near the curve.
						If X_x2 >= Juin2X Then
							TBAzi(i, c).CooY = 0
							TBAzi(i, c).AziY = "     --     "
						End If
						If Y_y2 < yJuin2 Then
							TBAzi(i, c).CooY = 0
							TBAzi(i, c).AziY = "     --     "
						End If
					End If
					If xJuin2 > Juin2X Then
						If X_x2 > X2 And Y_y2 >= Y1 Then
							a1 = Math.Atan((X1 - X2) / (Y2 - Y1))
							b1 = Math.Atan((X1 - X_x2) / (Y_y2 - Y1))
							If b1 < a1 Then
								TBAzi(i, c).CooY = 0
								TBAzi(i, c).AziY = "     --     "
							End If
						End If
						If X_x2 > xJuin2 Then
							TBAzi(i, c).CooY = 0
							TBAzi(i, c).AziY = "     --     "
						End If
					End If
				Next
			Next
		Next
		'-----------------------------------------------------------------------------
		'Si Coordonn"es Juillet et Decembre a 0
		'-----------------------------------------------------------------------------
		If xJuin2 = 0 And Juin2X = 0 Then
			If xDécembre2 = 0 And Décembre2X = 0 Then
				For c = 0 To upTBAzi
					For i = NbAzi + 1 To NColAzi
						TBAzi(i, c).CooY = 0
						TBAzi(i, c).AziY = "     --     "
					Next
				Next
			End If
		End If
		'_________________________________________________________________________
		'Eliminer les azimuts entre les ongles de style et ceux de notoque
		'_________________________________________________________________________
		For i = 1 To NColAzi
			For c = 0 To 2
				' Row 0 is tested for every c. If it holds a value, only the first of rows 0 to 2
				' that is followed by a cleared row is cleared as well.
				If TBAzi(i, 0).CooY <> 0 And TBAzi(i, c + 1).AziY = "     --     " Then
					TBAzi(i, c).AziY = "     --     "
					Exit For
				End If
			Next c
			For c = 0 To upTBAzi - 2
				' A single value between two cleared rows is removed. Exit For stops after the
				' first such value in each column, and the bound upTBAzi - 2 keeps c + 2 in range.
				If TBAzi(i, c).AziY = "     --     " And TBAzi(i, c + 1).CooY <> 0 Then
					If TBAzi(i, c + 2).AziY = "     --     " Then
						TBAzi(i, c + 1).CooY = 0
						TBAzi(i, c + 1).AziY = "     --     "
						Exit For
					End If
				End If
			Next c
		Next i
		'________________________________________________________________________________________________
		'Calcul de la déclinaison des droites azimutales par rapport à l'horizontale
		'Seulement pour la limite de la hauteur de style ou notoque
		'________________________________________________________________________________________________
		For c = 0 To upTBAzi
			For i = 1 To NColAzi
				If optXYStyleDroit.Checked = True Then
					X_x2 = TBAzi(i, 4).CooX + CSng(Dltx)
					Y_y2 = TBAzi(i, c).CooY - CSng(Dlty)
				End If
				If optXYCentre.Checked = True Then
					X_x2 = TBAzi(i, 4).CooX
					Y_y2 = TBAzi(i, c).CooY
				End If
				' This is the distance from the origin of the common frame; points farther than
				' LimRDec are cleared.
				hype = Math.Sqrt(Math.Abs(X_x2 ^ 2) + Math.Abs(Y_y2 ^ 2))
				If hype > LimRDec Then
					TBAzi(i, c).CooY = 0
					TBAzi(i, c).AziY = "     --     "
				End If
			Next
		Next

	End Sub

End Class
