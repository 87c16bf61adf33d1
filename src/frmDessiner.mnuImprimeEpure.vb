' Prints whichever drawing panel is visible and switches the form between its drawing panels from
' menu commands. To print, the code copies the visible drawing's bounds into the shared
' minX/maxX/minY/maxY fields or compares LargeurTable with HauteurTable. From that result it picks
' a portrait or landscape PrintPage handler and passes it to a new PrintDocument. The display
' commands hide the other picture boxes, show and enable one of them, run its parameter routine
' and then Refresh it so it redraws. Closing empties the shared arrays, clears the focus flags and
' closes the info form and the active form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Convert
Imports System
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Partial Public Class frmDessiner
	Inherits System.Windows.Forms.Form
#Region "menus"
	''' <summary>
	''' Prints the visible drawing. Each check below is a separate If, not an ElseIf, so every
	''' visible panel whose condition holds sends its own print job. The display commands in this
	''' file leave one panel visible at a time.
	''' </summary>
	Private Sub mnuImprimeEpure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImprimeEpure.Click

		' Runs before any bounds are copied, so the blocks below start from the state it leaves.
		' Several later blocks call it again before they choose an orientation.
		ParamètresDuGraphique()

		' The raw dial takes its bounds from XcadMin..YcadMax, and the shape of that box decides
		' the handler.
		If picBase.Visible = True Then
			minX = XcadMin
			maxX = XcadMax
			minY = YcadMin
			maxY = YcadMax

			'impression en portrait
			If Abs(maxX - minX) <= Abs(maxY - minY) Then
				' Example: X from -50 to 50 gives a width of 100 and Y from -80 to 60 gives a
				' height of 140. Since 100 <= 140, the portrait handler is used. PageSettings is a
				' reference type, so _pageSettings is the same object as
				' pd_printPage.DefaultPageSettings, and setting Color here also changes
				' pd_printPage's defaults.
				Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
				_pageSettings.Landscape = False
				_pageSettings.Color = True
				'picBase pour imprimer l'image de l'epure choisie dans frmParamCadran
				Try
					Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
					AddHandler Impression.PrintPage, AddressOf pd_ImprimeDonnéesBrutesPortrait
					Impression.DefaultPageSettings = _pageSettings
					' Print raises PrintPage on the handler added above. Any exception from the
					' printing system is shown in a message box, and the method then goes on to
					' the next block instead of stopping.
					Impression.Print()
				Catch exc As Exception
					MessageBox.Show(exc.Message)
				Finally
				End Try
			End If

			'impression en paysage
			If Abs(maxX - minX) > Abs(maxY - minY) Then
				' The strict > is the complement of the <= test above, so for a given set of
				' bounds exactly one of the two raw-dial jobs is sent.
				Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
				_pageSettings.Landscape = False
				_pageSettings.Color = True
				'picBase pour imprimer l'image de l'epure choisie dans frmParamCadran
				Try
					Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
					AddHandler Impression.PrintPage, AddressOf pd_ImprimeDonnéesBrutesPaysage
					Impression.DefaultPageSettings = _pageSettings
					Impression.Print()
				Catch exc As Exception
					MessageBox.Show(exc.Message)
				Finally
				End Try
			End If
		End If
		' The meridian panel uses its own bounds, XMMin..YMMax, with the same portrait/landscape
		' split as the raw dial.
		If picMéridienne.Visible = True Then
			minX = XMMin
			maxX = XMMax
			minY = YMMin
			maxY = YMMax

			'impression en portrait
			If Abs(maxX - minX) <= Abs(maxY - minY) Then
				Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
				_pageSettings.Landscape = False
				_pageSettings.Color = True
				Try
					Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
					AddHandler Impression.PrintPage, AddressOf pd_ImprimeMéridiennePortrait
					Impression.DefaultPageSettings = _pageSettings
					Impression.Print()
				Catch exc As Exception
					MessageBox.Show(exc.Message)
				Finally
				End Try
			End If

			'impression en paysage
			If Abs(maxX - minX) > Abs(maxY - minY) Then
				Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
				_pageSettings.Landscape = False
				_pageSettings.Color = True
				Try
					Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
					AddHandler Impression.PrintPage, AddressOf pd_ImprimeMéridiennePaysage
					Impression.DefaultPageSettings = _pageSettings
					Impression.Print()
				Catch exc As Exception
					MessageBox.Show(exc.Message)
				Finally
				End Try
			End If
		End If



		If picFocus.Visible = True Then
			' This block sets no bounds of its own. The comparison below therefore uses minX..maxY
			' as they stand after ParamètresDuGraphique and any earlier block in this method.
			ParamètresDuGraphique()

			'impression en portrait
			If Abs(maxX - minX) <= Abs(maxY - minY) Then
				Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
				_pageSettings.Landscape = False
				_pageSettings.Color = True
				Try
					Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
					AddHandler Impression.PrintPage, AddressOf pd_ImprimeHeureMoyenneLocalePortrait
					Impression.DefaultPageSettings = _pageSettings
					Impression.Print()
				Catch exc As Exception
					MessageBox.Show(exc.Message)
				Finally
				End Try
			End If

			'impression en paysage
			If Abs(maxX - minX) > Abs(maxY - minY) Then
				Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
				_pageSettings.Landscape = False
				_pageSettings.Color = True
				Try
					Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
					AddHandler Impression.PrintPage, AddressOf pd_ImprimeHeureMoyenneLocalePaysage
					Impression.DefaultPageSettings = _pageSettings
					Impression.Print()
				Catch exc As Exception
					MessageBox.Show(exc.Message)
				Finally
				End Try
			End If
		End If

		' The table-style panels choose by LargeurTable against HauteurTable instead of by the
		' bounds. Example: 300 wide by 400 high prints portrait. VB's And evaluates both operands
		' here.
		If picTable.Visible = True And LargeurTable < HauteurTable Then
			ParamètresDuGraphique()

			'impression en portrait

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeFocusTablePortrait
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If
		' The >= test complements the < test above, so a square table (equal width and height)
		' goes to the landscape handler.
		If picTable.Visible = True And LargeurTable >= HauteurTable Then
			ParamètresDuGraphique()

			'impression en paysage

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeFocusTablePaysage
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If

		' picHTU_HML reuses the LargeurTable/HauteurTable test of the table, not dimensions of its
		' own.
		If picHTU_HML.Visible = True And LargeurTable < HauteurTable Then
			ParamètresDuGraphique()

			'impression en portrait

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeHTU_HMLPortrait
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If

		If picHTU_HML.Visible = True And LargeurTable >= HauteurTable Then
			ParamètresDuGraphique()

			'impression en paysage

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeHTU_HMLPaysage
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If

		' Same LargeurTable/HauteurTable split, applied to picTemporaires.
		If picTemporaires.Visible = True And LargeurTable < HauteurTable Then
			ParamètresDuGraphique()

			'impression en portrait

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeTemporairesPortrait
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If

		If picTemporaires.Visible = True And LargeurTable >= HauteurTable Then
			ParamètresDuGraphique()

			'impression en paysage

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeTemporairesPaysage
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If

		' Same LargeurTable/HauteurTable split, applied to picBabyloniques.
		If picBabyloniques.Visible = True And LargeurTable < HauteurTable Then
			ParamètresDuGraphique()

			'impression en portrait

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeBabyloniquesPortrait
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If

		If picBabyloniques.Visible = True And LargeurTable >= HauteurTable Then
			ParamètresDuGraphique()

			'impression en paysage

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeBabyloniquesPaysage
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If
		' Same LargeurTable/HauteurTable split, applied to picItaliques.
		If picItaliques.Visible = True And LargeurTable < HauteurTable Then
			ParamètresDuGraphique()

			'impression en portrait

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeItaliquesPortrait
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If

		If picItaliques.Visible = True And LargeurTable >= HauteurTable Then
			ParamètresDuGraphique()

			'impression en paysage

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeItaliquesPaysage
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If
		' Same LargeurTable/HauteurTable split, applied to picHS.
		If picHS.Visible = True And LargeurTable < HauteurTable Then
			ParamètresDuGraphique()

			'impression en portrait

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeSidéralesPortrait
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If

		If picHS.Visible = True And LargeurTable >= HauteurTable Then
			ParamètresDuGraphique()

			'impression en paysage

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeSidéralesPaysage
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If
		' Same LargeurTable/HauteurTable split, applied to picCH.
		If picCH.Visible = True And LargeurTable < HauteurTable Then
			ParamètresDuGraphique()

			'impression en portrait

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeHorizontalesPortrait
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If

		If picCH.Visible = True And LargeurTable >= HauteurTable Then
			ParamètresDuGraphique()

			'impression en paysage

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeHorizontalesPaysage
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If

		' The style panel's bounds come from StStSt. The x range is taken from element 3, and the
		' y range from element 1, with y2 as the minimum and y1 as the maximum. Orientation is
		' chosen by comparing Sd with Sst, not by the bounds.
		If picStyle.Visible = True And Sd > Sst Then
			minX = StStSt(3).x1
			maxX = StStSt(3).x2
			minY = StStSt(1).y2
			maxY = StStSt(1).y1

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				'portrait
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeStylePortrait
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If

		' Sd <= Sst is the complement of the test above, so exactly one style job is sent when
		' picStyle is visible.
		If picStyle.Visible = True And Sd <= Sst Then
			minX = StStSt(3).x1
			maxX = StStSt(3).x2
			minY = StStSt(1).y2
			maxY = StStSt(1).y1

			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				'paysage
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeStylePaysage
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If

		' The conical style prints with fixed bounds, 0 to 100 horizontally and -2 to 102
		' vertically, whatever the computed data is. This panel has only a portrait handler.
		If PicStyleConique.Visible = True Then
			minX = 0
			maxX = 100
			minY = -2
			maxX = 100
			maxY = 102
			Dim _pageSettings As Printing.PageSettings = pd_printPage.DefaultPageSettings
			_pageSettings.Landscape = False
			_pageSettings.Color = True
			Try
				'portrait
				Dim Impression As Printing.PrintDocument = New Printing.PrintDocument()
				AddHandler Impression.PrintPage, AddressOf pd_ImprimeStyleConiquePortrait
				Impression.DefaultPageSettings = _pageSettings
				Impression.Print()
			Catch exc As Exception
				MessageBox.Show(exc.Message)
			Finally
			End Try
		End If

	End Sub

	''' <summary>
	''' Returns the shared state to empty before the drawing form closes, so the next drawing
	''' session starts clean.
	''' </summary>
	Private Sub mnuFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFermer.Click
		' ReDim without Preserve discards the contents, leaving each array with only index 0
		' (TabHTL becomes 1 by 1).
		ReDim TabHeure(0)
		ReDim TabDec(0)
		ReDim TabTempo(0)
		ReDim TabHTL(0, 0)
		ReDim NumTabTempo(0)
		ReDim TabBabylo(0)
		ReDim NumTabBabylo(0)
		ReDim TabItali(0)
		ReDim NumTabItali(0)
		' Makes the parameter form usable again for the next calculation.
		frmParamCadran.enable = True
		' Clears the focus and axis flags so those modes do not carry over into the next drawing.
		flagFocusMéri = False
		flagFocusLégal = False
		flagFocusTable = False
		flagTracerAxes = False

		frmInfoEpure1.Close()

		' g is a Graphics object at form level, released before the form closes.
		g.Dispose()
		' ActiveForm is whichever form the application currently has active. When this menu is
		' clicked, that is this form.
		ActiveForm.Close()

	End Sub

	''' <summary>
	''' Shows the information form. mnuFermer closes the same instance.
	''' </summary>
	Private Sub mnuInfoEpures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfoEpures.Click
		frmInfoEpure1.Show()
	End Sub

	Private Sub mnuStyleDessiner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuStyleDessiner.Click

		'fermer tous les autres graphiques
		picAAA.Visible = False
		' Hides and disables every other drawing panel, so picStyle ends up as the only visible
		' one. The print command then picks the style job through its Visible test.
		picAAA.Enabled = False
		picBase.Visible = False
		picBase.Enabled = False
		picMéridienne.Visible = False
		picMéridienne.Enabled = False
		picFocus.Visible = False
		picFocus.Enabled = False
		picHTU_HML.Enabled = False
		picHTU_HML.Visible = False
		picTable.Visible = False
		picTable.Enabled = False
		PicStyleConique.Visible = False
		PicStyleConique.Enabled = False
		picCH.Visible = False
		picCH.Enabled = False
		picHS.Visible = False
		picHS.Enabled = False
		picTemporaires.Visible = False
		picTemporaires.Enabled = False
		picBabyloniques.Visible = False
		picBabyloniques.Enabled = False
		picItaliques.Enabled = False
		picItaliques.Visible = False
		picStyle.Visible = True
		picStyle.Enabled = True

		' The parameters are prepared before Refresh, so the forced repaint draws with them.
		picStyleParamètres()
		picStyle.Refresh()

		' g is released after the repaint.
		g.Dispose()

	End Sub

	Private Sub mnuStyleConique_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStyleConique.Click

		' The conical style is computed first, so its results exist when picStyleConiqueParamètres
		' and the repaint run.
		CalculStyleConique()
		picAAA.Visible = False
		picAAA.Enabled = False
		picBase.Visible = False
		picBase.Enabled = False
		picMéridienne.Visible = False
		picMéridienne.Enabled = False
		picFocus.Visible = False
		picFocus.Enabled = False
		picHTU_HML.Enabled = False
		picHTU_HML.Visible = False
		picTable.Visible = False
		picTable.Enabled = False
		picStyle.Visible = False
		picStyle.Enabled = False
		picCH.Visible = False
		picCH.Enabled = False
		picHS.Visible = False
		picHS.Enabled = False
		picTemporaires.Visible = False
		picTemporaires.Enabled = False
		picBabyloniques.Visible = False
		picBabyloniques.Enabled = False
		picItaliques.Enabled = False
		picItaliques.Visible = False
		' Only PicStyleConique is left visible, which sends the print command to its fixed-bounds
		' portrait job.
		PicStyleConique.Visible = True
		PicStyleConique.Enabled = True

		picStyleConiqueParamètres()
		PicStyleConique.Refresh()

		g.Dispose()

	End Sub

	Private Sub mnuDonnéesBrutes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDonnéesBrutes.Click

		' Turns display step 1 back on and clears the done flags for steps 1 to 8, so the raw
		' dial's display sequence runs again from the start.
		flagDisplay_1 = True
		flagDisplay_1_fait = False
		flagDisplay_2_fait = False
		flagDisplay_3_fait = False
		flagDisplay_4_fait = False
		flagDisplay_5_fait = False
		flagDisplay_6_fait = False
		flagDisplay_7_fait = False
		flagDisplay_8_fait = False
		picAAA.Visible = False
		picAAA.Enabled = False

		' Restores the protractor, meridian and circle menus to their starting labels, with the
		' matching flags: protractor and meridian on, declination curves off.
		mnuRappoteur.Enabled = True
		mnuMéridien.Enabled = True
		mnuRemplacerCercles.Enabled = True
		flagDonnéesBrutes = True
		mnuRappoteur.Text = "Dessiner le rapporteur"
		mnuMéridien.Text = "Dessiner la méridienne"
		' The label reads "méridien" instead of "méridienne" when any one of the four flags is
		' set.
		If flagMatinSoir Or flag2plagesOK Or flagSeptentrional Or flagAustral Then mnuMéridien.Text = "Dessiner le méridien"
		mnuRemplacerCercles.Text = "Remplacer les cercles par les courbes de déclinaisons"
		flagBaRapporteur = True
		flagBaMéridien = True
		flagBaCercles = False
		mnuRemplacerCercles.Enabled = True
		mnuDécliColor.Enabled = True
		mnuPastilles.Enabled = True

		'remise des menus table et focus/ et afficher la table, heures temporaires
		mnuTableParamètres.Enabled = True
		mnuTable.Enabled = True
		' If table focus was left on, its label is reset and table drawing is enabled again.
		If mnuTableFocus.Text = ("Désactiver le focus sur table") Then
			mnuTableFocus.Text = ("Focus sur la table")
			mnuTableDessiner.Enabled = True
		End If

		' Empties the declination array so the raw dial starts without declination data.
		ReDim TabDec(0)

		' The temporary, Babylonian and Italian hour menus come back only if those hours have
		' already been computed.
		If flagHeuresDiversesFait = True Then
			mnuTemporaires.Enabled = True
			mnuBabyloniques.Enabled = True
			mnuItaliques.Enabled = True
		End If

		' Offers the mean-time meridian again when it has already been computed. Its minutes and
		' focus options stay off until it is redrawn.
		If flagMéridienneTMFait = True Then
			mnuEffacerMéridienneTM.Text = ("Dessiner la méridienne de temps moyen")
			mnuEffacerMéridienneTM.Enabled = True
			mnuDessinerMinutes.Text = ("Dessiner les droites horaires des minutes sur la plage de la méridienne")
			mnuDessinerMinutes.Enabled = False
			flagDesMinutes = False
			mnuFocusMéri.Text = ("Focus sur la méridienne de temps moyen")
			mnuFocusMéri.Enabled = False
			flagFocusMéri = False
			FlagEffacerMéridienneTM = True
		End If

		If flagAnniversaireFait = True Then
			mnuAnniversaire.Enabled = True
		End If

		If flagHeuresLégalesFait = True Then

			' Longitude is in radians, and 10 * PI / 180 is about 0.1745, that is 10 degrees. The
			' three tests cover every value and exactly one matches. Examples: 0.05 gives the
			' Universal Time labels, exactly 0 gives local mean time, and 0.3 also gives local
			' mean time.
			If Abs(Longitude) <= 10 * PI / 180 And Abs(Longitude) <> 0.0# Then
				mnuDessinerLégale.Text = ("Dessiner l'heure en Temps Universel")
				mnuDessinerLégale.Enabled = True
				mnuFocusHeureLégale.Text = ("Focus sur l'heure en Temps Universel")
				mnuFocusHeureLégale.Enabled = False
				mnuLégalHiverPrintemps.Text = ("Dessiner hiver et printemps")
				mnuLégalHiverPrintemps.Enabled = False
				mnuLégalEtéAutomne.Text = ("Dessiner été et automne")
				mnuLégalEtéAutomne.Enabled = False
			End If
			If Abs(Longitude) <= 10 * PI / 180 And Abs(Longitude) = 0.0# Then
				mnuDessinerLégale.Text = ("Dessiner l'heure moyenne locale")
				mnuDessinerLégale.Enabled = True
				mnuFocusHeureLégale.Text = ("Focus sur l'heure moyenne locale")
				mnuFocusHeureLégale.Enabled = False
				mnuLégalHiverPrintemps.Text = ("Dessiner hiver et printemps")
				mnuLégalHiverPrintemps.Enabled = False
				mnuLégalEtéAutomne.Text = ("Dessiner été et automne")
				mnuLégalEtéAutomne.Enabled = False
			End If

			' Beyond 10 degrees the local mean time labels are used, as for a longitude of zero.
			' In every case the focus and season menus stay disabled until the hours are redrawn.
			If Abs(Longitude) > 10 * PI / 180 Then
				mnuDessinerLégale.Text = ("Dessiner l'heure moyenne locale")
				mnuDessinerLégale.Enabled = True
				mnuFocusHeureLégale.Text = ("Focus sur l'heure moyenne locale")
				mnuFocusHeureLégale.Enabled = False
				mnuLégalHiverPrintemps.Text = ("Dessiner hiver et printemps")
				mnuLégalHiverPrintemps.Enabled = False
				mnuLégalEtéAutomne.Text = ("Dessiner été et automne")
				mnuLégalEtéAutomne.Enabled = False
			End If

		End If

		g.Dispose()
		' Hides every other panel. picAAA was already hidden above.
		picMéridienne.Visible = False
		picMéridienne.Enabled = False
		picFocus.Visible = False
		picFocus.Enabled = False
		picHTU_HML.Enabled = False
		picHTU_HML.Visible = False
		picTable.Visible = False
		picTable.Enabled = False
		picCH.Visible = False
		picCH.Enabled = False
		picHS.Visible = False
		picHS.Enabled = False
		picStyle.Visible = False
		picStyle.Enabled = False
		PicStyleConique.Visible = False
		PicStyleConique.Enabled = False
		picTemporaires.Visible = False
		picTemporaires.Enabled = False
		picBabyloniques.Visible = False
		picBabyloniques.Enabled = False
		picItaliques.Visible = False
		picItaliques.Enabled = False
		' The raw dial panel is shown last, so it is the only visible panel for the print command
		' and the repaint.
		picBase.Visible = True
		picBase.Enabled = True

		' Prepares the raw dial's parameters before Refresh, so the forced repaint uses them.
		CadranBrutParamètres()

		picBase.Refresh()

		g.Dispose()

	End Sub

#End Region

End Class
