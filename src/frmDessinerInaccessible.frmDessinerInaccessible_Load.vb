' Sets up the drawing form when it loads: it attaches a Paint handler to each of ten picture boxes
' and adds them to the form, takes a Graphics for the form surface, and copies location, style and
' table values from FrmCentreInaccessible and shared fields into caption labels. It then enables,
' disables or renames menu items according to shared completion flags, and resets several drawing
' flags so later handlers start from a known state. The order of the flag blocks matters, because
' the declination block disables menus that the blocks after it re-enable. A separate handler
' opens the epure information form.
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

#Region "Chargement du formulaire et des paramètres"
    Private Sub frmDessinerInaccessible_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Gestionnaire d'événements 'Paint' :
        AddHandler picBaseInaccessible.Paint, AddressOf picBaseinaccessible_Paint
        Me.Controls.Add(picBaseInaccessible)

        AddHandler picMéridienne.Paint, AddressOf picMéridienne_Paint
        Me.Controls.Add(picMéridienne)

        AddHandler picFocusLégales.Paint, AddressOf picFocusLégales_Paint
        Me.Controls.Add(picFocusLégales)

        AddHandler picStyle.Paint, AddressOf picStyle_Paint
        Me.Controls.Add(picStyle)

        AddHandler picHTU_HML.Paint, AddressOf picHTU_HML_Paint
        Me.Controls.Add(picHTU_HML)

        AddHandler picTemporaires.Paint, AddressOf picTemporaires_Paint
        Me.Controls.Add(picTemporaires)

        AddHandler picBabyloniques.Paint, AddressOf picBabyloniques_Paint
        Me.Controls.Add(picBabyloniques)

        AddHandler picItaliques.Paint, AddressOf picItaliques_Paint
        Me.Controls.Add(picItaliques)

        AddHandler picCooHori.Paint, AddressOf picCoohori_Paint
        Me.Controls.Add(picCooHori)

        AddHandler picSidéralesInac.Paint, AddressOf picSidéralesInac_Paint
        Me.Controls.Add(picSidéralesInac)

        ' g is a form-level Graphics from CreateGraphics; what is drawn through it is not kept, so
        ' it disappears at the next repaint of the form, unlike what the Paint handlers draw.
        g = Me.CreateGraphics()

        'Charger les titres des paramètres figurant plus bas:
        Tx1 = FrmCentreInaccessible.txtLati.Text
        Tx2 = FrmCentreInaccessible.lblLati.Text
        ' The caption joins the text box value and the label text with an underscore, e.g. "45.2"
        ' and "X" give "Latitude = 45.2_X".
        lblLatitude.Text = "Latitude = " & Tx1 & "_" & Tx2

        Tx1 = FrmCentreInaccessible.txtLongi.Text
        Tx2 = FrmCentreInaccessible.lblLongi.Text
        ' In VB, comparing a String with Nothing using = is also true for an empty string, so an
        ' empty lblLongi gives "Longitude = 2.35" with no underscore; the two tests are mutually
        ' exclusive.
        If Tx2 = Nothing Then
            lblLongitude.Text = "Longitude = " & Tx1 & Tx2
        End If
        If Tx2 <> Nothing Then
            lblLongitude.Text = "Longitude = " & Tx1 & "_" & Tx2
        End If

        Tx1 = FrmCentreInaccessible.txtDécli.Text
        Tx2 = FrmCentreInaccessible.lblDécli.Text
        lblDéclinaison.Text = "Déclinaison = " & Tx1 & "_" & Tx2

        Dim sdr As Double
        Dim sdr_F As String

        ' Val reads the leading number and stops at the first character it cannot parse, so "1,25"
        ' gives 1 and an empty box gives 0; Format then shows four decimals, so 1 is shown as
        ' 1.0000.
        sdr = Val(FrmCentreInaccessible.txtStyleDroit.Text)
        sdr_F = Format(sdr, "#0.0000")
        lblStyle.Text = "Style droit = " & sdr_F

        Dim Largeur_F As String
        Dim Hauteur_F As String

        ' LargeurTable and HauteurTable are not set here; they are only shown here, rounded to
        ' three decimals.
        Largeur_F = Format(LargeurTable, "#0.000")
        Hauteur_F = Format(HauteurTable, "#0.000")
        lblTable.Text = "Table:  L.= " & Largeur_F & "   H.= " & Hauteur_F

        Dim SDbG_F As String
        Dim SDbH_F As String

        SDbG_F = Format(SDbG, "#0.000")
        SDbH_F = Format(SDbH, "#0.000")
        lblDistances.Text = "Style droit au bord gauche de la table. = " & SDbG_F & "        Style droit au bord supérieur de la table. = " & SDbH_F

        'Invisible et désactivé :
        picBaseInaccessible.Enabled = False
        picBaseInaccessible.Visible = False

        picMéridienne.Enabled = False
        picMéridienne.Visible = False

        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False

        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False

        picCooHori.Enabled = False
        picCooHori.Visible = False

        picSidéralesInac.Enabled = False
        picSidéralesInac.Visible = False

        picStyle.Enabled = False
        picStyle.Visible = False

        ' This block clears the focus and seasonal flags, sets flagCadreTrame and disables nearly
        ' every drawing menu, leaving only the raw-data item on; the blocks below must run after
        ' it so that each step already done can re-enable its own item.
        If flagDéclinaisonFait = True Then

            flagEffacerHeureLégale = False
            flagLégalHiverPrintemps = False
            flagLégalEtéAutomne = False
            flagFocusLégal = False
            flagFocusMéri = False

            flagCadreTrame = True

            flagBaCercles = False
            flagPastilles = False

            flagColorVar = False

            mnuDonnéesBrutesInac.Enabled = True

            mnuEffacerCadreTrame.Enabled = False

            mnuAnniversaireInac.Enabled = False

            mnuRemplacerCerclesInac.Enabled = False

            mnuDessinerMéridienneTMinac.Enabled = False

            mnuFocusMéridienneTMinac.Enabled = False

            mnuDessinerLégaleInac.Enabled = False

            mnuLégalesHiverPrintempsInac.Enabled = False

            mnuLégalesEtéAutomneInac.Enabled = False

            mnuFocusHeureLégaleInac.Enabled = False

            mnuDessinerTemporairesInac.Enabled = False

            mnuDessinerBaByloniquesInac.Enabled = False

            mnuDessinerItaliquesInac.Enabled = False

        End If

        If flagAnniversaireFait = True Then

            flagEffacerHeureLégale = False
            flagLégalHiverPrintemps = False
            flagLégalEtéAutomne = False
            flagFocusLégal = False
            flagFocusMéri = False

            ' The anniversary item is re-enabled after the declination block turned it off, and
            ' the same focus and seasonal flags are cleared again.
            mnuAnniversaireInac.Enabled = True

        End If

        If flagMéridienneTMFait = True Then

            mnuDessinerMéridienneTMinac.Enabled = True

            ' Besides enabling the menu, this marks the mean-time meridian as something that can
            ' be erased.
            FlagEffacerMéridienneTM = True

        End If

        If flagHeuresLégalesFait = True Then

            ' Three tests split Longitude by absolute value: a nonzero value up to
            ' 0.17453292519943278 selects the universal-time captions, while exactly 0 or anything
            ' above the threshold selects the local-mean-time captions; e.g. 0.1 gives UT, 0 and
            ' -0.3 give local mean time.
            If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then

                mnuDessinerLégaleInac.Text = "Dessiner l'heure en Temps Universel"

                mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"

            End If

            If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then

                mnuDessinerLégaleInac.Text = "Dessiner l'heure moyenne locale"

                mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"

            End If

            If Math.Abs(Longitude) > 0.17453292519943278 Then

                mnuDessinerLégaleInac.Text = "Dessiner l'heure moyenne locale"

                mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"

            End If

            ' The item is enabled whichever caption was chosen.
            mnuDessinerLégaleInac.Enabled = True

        End If

        If flagHeuresDiversesFait = True Then
            ' These are the three "Inac" items; the items of the same names without that suffix
            ' are enabled further down under the same flag.
            mnuDessinerTemporairesInac.Enabled = True
            mnuDessinerBaByloniquesInac.Enabled = True
            mnuDessinerItaliquesInac.Enabled = True
        End If

        '----------------------------
        If flagAnniversaireFait = True Then

            flagEffacerHeureLégale = False
            flagLégalHiverPrintemps = False
            flagLégalEtéAutomne = False
            flagFocusLégal = False
            flagFocusMéri = False

            mnuAnniversaireInac.Enabled = True

        End If
        '-----------------------------

        If FrmCentreInaccessible.optStyleDroit.Checked = True Then

            ' Each option enables one style menu, sets its flag and clears the other two; if
            ' several were checked the last test wins, and if none is, the three flags keep their
            ' earlier values.
            mnuStyleConique.Enabled = True
            flagStyleConique = True

            mnuStyleTronqué.Enabled = False
            flagStyleTronqué = False

            mnuStyleGrandeLargeur.Enabled = False
            flagStyleGrandeLargeur = False

        End If

        If FrmCentreInaccessible.optStyleTronqué.Checked = True Then

            mnuStyleConique.Enabled = False
            flagStyleConique = False

            mnuStyleTronqué.Enabled = True
            flagStyleTronqué = True

            mnuStyleGrandeLargeur.Enabled = False
            flagStyleGrandeLargeur = False

        End If

        If FrmCentreInaccessible.optStyleMaxi.Checked = True Then

            mnuStyleConique.Enabled = False
            flagStyleConique = False

            mnuStyleTronqué.Enabled = False
            flagStyleTronqué = False

            mnuStyleGrandeLargeur.Enabled = True
            flagStyleGrandeLargeur = True

        End If

        ' The top-menu captions follow the same three-way split on Longitude as the legal-time
        ' items above.
        If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then
            mnuTopHTU_HTM.Text = "Heures en temps universel"
            mnuHTU_HTMEffacerCadranHeuresMoyennes.Text = "Effacer les heures en temps universel"
        End If

        If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then
            mnuTopHTU_HTM.Text = "Heures moyennes locales"
            mnuHTU_HTMEffacerCadranHeuresMoyennes.Text = "Effacer les heures moyennes locales"
        End If

        If Math.Abs(Longitude) > 0.17453292519943278 Then
            mnuTopHTU_HTM.Text = "Heures moyennes locales"
            mnuHTU_HTMEffacerCadranHeuresMoyennes.Text = "Effacer les heures moyennes locales"
        End If

        If flagHTU_HTM = True Then
            ' With flagHTU_HTM set, the year and half-year items are shown and enabled, and the
            ' captions are worked out again.
            mnuHTU_HTMAnnée.Enabled = True
            mnuHTU_HTMAnnée.Visible = True

            mnuHTU_HTMAnnéeComplèteDB.Enabled = True
            mnuHTU_HTMAnnéeComplèteDB.Visible = True
            mnuHTU_HTMHiverPrintempsDB.Enabled = True
            mnuHTU_HTMHiverPrintempsDB.Visible = True
            mnuHTU_HTMEtéAutomneDB.Enabled = True
            mnuHTU_HTMEtéAutomneDB.Visible = True

            ' With flagGreenwich the universal-time captions are used for every Longitude except
            ' exactly 0; e.g. 0.5 gives UT here although it gave local mean time above.
            If flagGreenwich Then
                mnuTopHTU_HTM.Text = "Heures en temps universel"
                mnuHTU_HTMEffacerCadranHeuresMoyennes.Text = "Effacer les heures en temps universel"
                If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then
                    mnuTopHTU_HTM.Text = "Heures moyennes locales"
                    mnuHTU_HTMEffacerCadranHeuresMoyennes.Text = "Effacer les heures moyennes locales"
                End If
            End If

            If Not flagGreenwich Then
                ' Without flagGreenwich the same split as earlier is applied again, so the
                ' captions end up as they were set before this block.
                If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then
                    mnuTopHTU_HTM.Text = "Heures en temps universel"
                    mnuHTU_HTMEffacerCadranHeuresMoyennes.Text = "Effacer les heures en temps universel"
                End If
                If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then
                    mnuTopHTU_HTM.Text = "Heures moyennes locales"
                    mnuHTU_HTMEffacerCadranHeuresMoyennes.Text = "Effacer les heures moyennes locales"
                End If
                If Math.Abs(Longitude) > 0.17453292519943278 Then
                    mnuTopHTU_HTM.Text = "Heures moyennes locales"
                    mnuHTU_HTMEffacerCadranHeuresMoyennes.Text = "Effacer les heures moyennes locales"
                End If
            End If

        End If

        If flagHeuresDiversesFait = True Then

            mnuDessinerTemporaires.Enabled = True

            mnuDessinerBabyloniques.Enabled = True

            mnuDessinerItaliques.Enabled = True

        End If

        If flagHeuresSidéralesFait = True Then

            mnuAnnéeInac.Enabled = True
            mnuAnnéeInac.Visible = True

            ' flagHSEpure3 is set together with the year menu, so the sidereal-time drawing state
            ' is marked ready.
            flagHSEpure3 = True

        End If

        If flagAzimutHauteurFait = True Then

            mnuAzimutHauteur.Enabled = True
            mnuAzimutHauteur.Visible = True

        End If

    End Sub


#End Region

#Region "Info sur les épures"
    Private Sub mnuInfoEpures_Click(sender As Object, e As EventArgs) Handles mnuInfoEpures.Click
        ' Show opens the default instance of frmInfoEpure2 modelessly, so this form stays usable
        ' while it is open.
        frmInfoEpure2.Show()
    End Sub

#End Region

End Class
