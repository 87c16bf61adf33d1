' Prepares the dial drawing form when it loads. It first attaches a Paint handler to each picture
' box and adds the box to the form. It then fills the latitude, longitude, declination, style,
' table and distance labels from the text boxes of frmParamCadran and from shared numeric values.
' Finally it enables menus and sets their captions from shared flags that record which
' computations are done and which dial orientation and hemisphere apply. The scratch strings Tx1
' to Tx4 are reused from one label to the next, so each section must assign them before it builds
' its text.
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    Private Sub frmDessiner_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each box gets its handler before Controls.Add, so the box already has its painter when
        ' it is first shown; the boxes are added in this order, which is also their order in the
        ' Controls collection.
        AddHandler picBase.Paint, AddressOf picBase_Paint
        Controls.Add(picBase)
        AddHandler picMéridienne.Paint, AddressOf picméridienne_paint
        Controls.Add(picMéridienne)
        AddHandler picFocus.Paint, AddressOf picFocus_Paint
        Controls.Add(picFocus)

        AddHandler picTable.Paint, AddressOf picTable_Paint
        Controls.Add(picTable)
        AddHandler picStyle.Paint, AddressOf picStyle_paint
        Controls.Add(picStyle)
        AddHandler PicStyleConique.Paint, AddressOf picStyleConique_paint
        Controls.Add(PicStyleConique)
        AddHandler picHTU_HML.Paint, AddressOf picHTU_HML_Paint
        Controls.Add(picHTU_HML)
        AddHandler picTemporaires.Paint, AddressOf picTemporaires_paint
        Controls.Add(picTemporaires)
        AddHandler picBabyloniques.Paint, AddressOf picBabyloniques_paint
        Controls.Add(picBabyloniques)
        AddHandler picItaliques.Paint, AddressOf picItaliques_paint
        Controls.Add(picItaliques)
        AddHandler picHS.Paint, AddressOf picHS_Paint
        Controls.Add(picHS)
        AddHandler picCH.Paint, AddressOf picCH_Paint
        Controls.Add(picCH)

        ' The Graphics object from CreateGraphics is kept in the shared field g, so other code can
        ' draw straight onto the form's surface outside a Paint event.
        g = Me.CreateGraphics() ' **** ajouté pour effacer la sténopé
        frmParamCadran.enable = False
        ' If neither hemisphere flag is set, Tx4 keeps whatever it last held. Example: Tx1 "45",
        ' empty minutes, seconds "30", northern hemisphere gives "Latitude = 45°0'30''_Nord".
        If FlagHemiNord = True Then Tx4 = "_Nord"
        If FlagHemiSud = True Then Tx4 = "_Sud"
        Tx1 = frmParamCadran.txtLatDeg.Text
        Tx2 = frmParamCadran.txtLatMin.Text : If Tx2 = "" Then Tx2 = "0"
        Tx3 = frmParamCadran.txtLatSec.Text : If Tx3 = "" Then Tx3 = "0"
        lblLatitude.Text = "Latitude = " & Tx1 & "°" & Tx2 & "'" & Tx3 & "''" & Tx4

        ' The two tests cover every value of flagEst, so the longitude suffix is always replaced
        ' here; empty degree, minute and second boxes are shown as "0".
        If flagEst = True Then Tx4 = "_Est"
        If flagEst = False Then Tx4 = "_Ouest"
        Tx1 = frmParamCadran.txtLongDeg.Text : If Tx1 = "" Then Tx1 = "0"
        Tx2 = frmParamCadran.txtLongMin.Text : If Tx2 = "" Then Tx2 = "0"
        Tx3 = frmParamCadran.txtLongSec.Text : If Tx3 = "" Then Tx3 = "0"
        lblLongitude.Text = "Longitude = " & Tx1 & "°" & Tx2 & "'" & Tx3 & "''" & Tx4

        ' The sign of Déclinaison picks both the label suffix and the ShiftC/ShiftSD offsets; a
        ' negative value gives 2 and -22, a positive one -15 and 0. At exactly zero, neither
        ' branch runs and all three keep their previous values.
        If Déclinaison < 0 Then
            Tx4 = "_Est" : ShiftC = 2 : ShiftSD = -22
        End If
        If Déclinaison > 0 Then
            Tx4 = "_Ouest" : ShiftC = -15 : ShiftSD = 0
        End If
        ' The orientation flags are tested after the sign, so any of them that is set replaces the
        ' Est/Ouest suffix; if several are set, the last one tested wins (Austral over
        ' Septentrional over Méridional).
        If flagMéridional = True Then Tx4 = "_Méridional" : Tx1 = "0" 'OUEst=- EST=+
        If flagSeptentrional = True Then Tx4 = "_Septentrional" : Tx1 = "180" 'OUEst=- EST=+
        If flagAustral = True Then Tx4 = "_Austral" : Tx1 = "180"  '.. OUEst=- EST=+
        ' The degree text is read from the form here, after the orientation tests, so the label
        ' always shows the value typed in txtDécliDeg, or "0" when that box is empty.
        Tx1 = frmParamCadran.txtDécliDeg.Text : If Tx1 = "" Then Tx1 = "0"
        Tx2 = frmParamCadran.txtDécliMin.Text : If Tx2 = "" Then Tx2 = "0"
        Tx3 = frmParamCadran.txtDécliSec.Text : If Tx3 = "" Then Tx3 = "0"
        lblDéclinaison.Text = "Déclinaison = " & Tx1 & "°" & Tx2 & "'" & Tx3 & "''" & Tx4
        Dim s1, s2 As String
        ' St and Sd are shown with four decimals, e.g. 1.5 becomes "1.5000"; "#0" keeps at least
        ' one digit before the separator, so 0.25 shows as "0.2500".
        s1 = Format(St, "#0.0000")
        s2 = Format(Sd, "#0.0000")
        lblStyle.Text = "Style = " & s1 & "   Style droit = " & s2

        ' The table size and the four distances are first shown with three decimals, so a table of
        ' zero size still gets labels such as "0.000".
        LTable = Format(LargeurTable, "#0.000")
        HTable = Format(HauteurTable, "#0.000")
        lblTable.Text = "Table:  L.= " & LTable & "   H.= " & HTable ' « . au lieu de      , »
        DistCbg = Format(CbG, "#0.000")
        DistCbH = Format(CbH, "#0.000")
        DistSDbg = Format(SDbG, "#0.000")
        DistSDbH = Format(SDbH, "#0.000")
        lblDistances.Text = "C.BG. = " & DistCbg & "   C.BH. = " & DistCbH & "              " &
                           "SD.BG. = " & DistSDbg & "   SD.BH. = " & DistSDbH
        mnuStyle.Enabled = True
        mnuStyleDessiner.Enabled = True
        mnuTableParamètres.Enabled = True

        ' With a table defined, the labels are rebuilt and the distances get four decimals instead
        ' of three; e.g. CbG = 12.34567 shows "12.346" from the first pass and then "12.3457"
        ' here.
        If LargeurTable <> 0 And HauteurTable <> 0 Then
            mnuTableParamètres.Text = "Modifier les paramètres de la table"
            ' Drawing the table is offered only while no focus on the table is active.
            If flagFocusTable = False Then mnuTableDessiner.Enabled = True
            LTable = Format(LargeurTable, "#0.000")
            HTable = Format(HauteurTable, "#0.000")
            lblTable.Text = "Table:  L.= " & LTable & "   H.= " & HTable ' « . au lieu de    , »
            DistCbg = Format(CbG, "#0.0000")
            DistCbH = Format(CbH, "#0.0000")
            DistSDbg = Format(SDbG, "#0.0000")
            DistSDbH = Format(SDbH, "#0.0000")
            lblDistances.Text = "C.BG. = " & DistCbg & "   C.BH. = " & DistCbH & "              " &
                                "SD.BG. = " & DistSDbg & "   SD.BH. = " & DistSDbH
        End If

        ' Si le HS et le CH sont faits on ouvre albereg d(AZ,HT)Sol qui ouvrira les menus :
        ' mnuRappoteur, MnuMéridien et mnuCercles
        If flagAzimutHauteurFait = True And flagAzi_HT_Calculfait = True Then
            ' Both the azimuth/height calculation and its companion flag must be set. Among the
            ' caption tests below, the last flag that is true decides; e.g. flagSud and
            ' flagMatinSoir both true give "Effacer le méridien". If none is true, the caption is
            ' left unchanged.
            mnuAzimutHauteur.Enabled = True  ' ouverture de la méridienne et du rappoteur
            ' *** Fonctionnement MENU Supprimer _rap, méridienne et crayonnés du cadran
            If flagSud = True Then mnuEffacerMéridien.Text = "Effacer la méridienne"
            If flagMéridional = True Then mnuEffacerMéridien.Text = "Effacer la méridienne"
            If flagMatinSoir = True Then mnuEffacerMéridien.Text = "Effacer le méridien"
            If flag2PlagesHr = True Then mnuEffacerMéridien.Text = "Effacer le méridien"
            If flagSeptentrional = True Then mnuEffacerMéridien.Text = "Effacer le méridien"
            If flagAustral = True Then mnuEffacerMéridien.Text = "Effacer le méridien"
        End If

        ' flagHSEpure3 is raised here so that later code knows the sidereal hours were drawn; the
        ' erase caption follows the same last-flag-wins rule as above.
        If flagHeuresSidéralesFait = True Then ' ** en prévision du menu SauverSous ...
            mnuAnnée.Enabled = True
            flagHSEpure3 = True

            ' *** Fonctionnement MENU Supprimer _rap, méridienne et crayonnés du cadran
            If flagSud = True Then mnuEffacerMéridienne.Text = "Effacer la méridienne"
            If flagMéridional = True Then mnuEffacerMéridienne.Text = "Effacer la méridienne"
            If flagMatinSoir = True Then mnuEffacerMéridienne.Text = "Effacer le méridien"
            If flag2PlagesHr = True Then mnuEffacerMéridienne.Text = "Effacer le méridien"
            If flagSeptentrional = True Then mnuEffacerMéridienne.Text = "Effacer le méridien"
            If flagAustral = True Then mnuEffacerMéridienne.Text = "Effacer le méridien"
        End If

        ' A completed declination resets the drawing and focus flags to a clean start. The
        ' protractor, meridian and circle menus are disabled until later steps enable them again.
        If flagDéclinaisonFait = True Then
            flagEffacerHeureLégale = False
            flagLégalHiverPrintemps = False
            flagLégalEtéAutomne = False
            flagFocusLégal = False
            flagFocusMéri = False
            flagBaCercles = False
            flagTableDessin = False
            flagColorVar = False
            flagPastilles = False
            mnuDonnéesBrutes.Enabled = True
            mnuRappoteur.Enabled = False
            mnuMéridien.Enabled = False
            mnuRemplacerCercles.Enabled = False
            ' *** Fonctionnement MENU
            If flagSud = True Then mnuMéridien.Text = "Dessiner la méridienne"
            If flagMéridional = True Then mnuMéridien.Text = "Dessiner la méridienne"
            If flagMatinSoir = True Then mnuMéridien.Text = "Dessiner le méridien"
            If flag2PlagesHr = True Then mnuMéridien.Text = "Dessiner le méridien"
            If flagSeptentrional = True Then mnuMéridien.Text = "Dessiner le méridien"
            If flagAustral = True Then mnuMéridien.Text = "Dessiner le méridien"

            ' When the anniversary step is done, the legal-time and focus flags are cleared again
            ' and the anniversary menu is enabled, whatever their earlier state.
            If flagAnniversaireFait = True Then
                flagEffacerHeureLégale = False
                flagLégalHiverPrintemps = False
                flagLégalEtéAutomne = False
                flagFocusLégal = False
                flagFocusMéri = False
                mnuAnniversaire.Enabled = True
            End If
            ' Menu Heures légales
            If flagHeuresLégalesFait = True Then
                ' The three tests split Longitude by its absolute value against one threshold. A
                ' nonzero value at or inside it (e.g. 0.1) gives the universal-time captions.
                ' Exactly zero (e.g. 0), or a value beyond it (e.g. -0.3, whose absolute value is
                ' 0.3), gives the local mean time captions.
                If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then
                    mnuDessinerLégale.Text = "Dessiner l'heure en Temps Universel"
                    mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
                End If
                If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then
                    mnuDessinerLégale.Text = "Dessiner l'heure moyenne locale"
                    mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
                End If
                If Math.Abs(Longitude) > 0.17453292519943278 Then
                    mnuDessinerLégale.Text = "Dessiner l'heure moyenne locale"
                    mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
                End If

            End If

            ' Menu Table
            If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then
                mnuTopHTU_HTM.Text = "Heures en temps universel"
                mnuHTU_HTMEffacerHeures.Text = "Table__Effacer les heures en temps universel"
            End If
            If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then
                mnuTopHTU_HTM.Text = "Heures moyennes locales"
                mnuHTU_HTMEffacerHeures.Text = "Table__Effacer les heures moyennes locales"
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                mnuTopHTU_HTM.Text = "Heures moyennes locales"
                mnuHTU_HTMEffacerHeures.Text = "Table__Effacer les heures moyennes locales"
            End If

            ' Once the UT/local mean hours are ready, the four year-range submenus are shown and
            ' enabled, and the captions chosen above are reconsidered.
            If flagHTU_HTM = True Then
                mnuHTU_HTMAnnéeTable.Enabled = True
                mnuHTU_HTMAnnéeTable.Visible = True
                mnuHTU_HTMAnnéeComplète.Enabled = True
                mnuHTU_HTMAnnéeComplète.Visible = True
                mnuHTM_HTUHiverPrintemps.Enabled = True
                mnuHTM_HTUHiverPrintemps.Visible = True
                mnuHTU_HTMEtéAutomne.Enabled = True
                mnuHTU_HTMEtéAutomne.Visible = True

                ' With flagGreenwich set, the universal-time captions are forced. Only exactly
                ' zero longitude switches the top caption back to local mean hours, and the erase
                ' caption then keeps its universal-time wording without the "Table__" prefix.
                If flagGreenwich = True Then
                    mnuTopHTU_HTM.Text = "Heures en temps universel"
                    mnuHTU_HTMEffacerHeures.Text = "Effacer les heures en temps universel"
                    If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then mnuTopHTU_HTM.Text = "Heures moyennes locales"
                End If
                ' Without flagGreenwich, the captions are recomputed with the same three-way
                ' longitude split used above.
                If flagGreenwich = False Then
                    If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then
                        mnuTopHTU_HTM.Text = "Heures en temps universel"
                        mnuHTU_HTMEffacerHeures.Text = "Table__Effacer les heures en temps universel"
                    End If
                    If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then
                        mnuTopHTU_HTM.Text = "Heures moyennes locales"
                        mnuHTU_HTMEffacerHeures.Text = "Table__Effacer les heures moyennes locales"
                    End If
                    If Math.Abs(Longitude) > 0.17453292519943278 Then
                        mnuTopHTU_HTM.Text = "Heures moyennes locales"
                        mnuHTU_HTMEffacerHeures.Text = "Table__Effacer les heures moyennes locales"
                    End If
                End If

                ' Unlike the menus above, morning and evening are tested here as separate flags,
                ' flagMatin and flagSoir. The last true flag in this order sets the table meridian
                ' caption.
                If flagSud = True Then mnuHTU_HTMMéridienne.Text = "Table__Dessiner la méridienne"
                If flagMéridional = True Then mnuHTU_HTMMéridienne.Text = "Table__Dessiner la méridienne"
                If flagMatin = True Then mnuHTU_HTMMéridienne.Text = "Table__Dessiner le méridien"
                If flagSoir = True Then mnuHTU_HTMMéridienne.Text = "Table__Dessiner le méridien"
                If flag2PlagesHr = True Then mnuHTU_HTMMéridienne.Text = "Table__Dessiner le méridien"
                If flagSeptentrional = True Then mnuHTU_HTMMéridienne.Text = "Table__Dessiner le méridien"
                If flagAustral = True Then mnuHTU_HTMMéridienne.Text = "Table__Dessiner le méridien"

            End If

            ' *** Fonctionnement MENU
            ' Menu Heures particulières
            If flagHeuresDiversesFait = True Then
                ' The blocks run in order, and each one that matches overwrites the state left by
                ' earlier ones. In a given hemisphere, flag2PlagesHr disables the three top menus
                ' even if an earlier block enabled them, while their draw items stay enabled. A
                ' northern dial that is austral, or a southern dial that is septentrional, matches
                ' no block, so the menus keep their previous state.
                If FlagHemiNord = True And flagSud = True Then
                    mnuTemporaires.Enabled = True  ' ouverture du Menu Heures particulières
                    mnuBabyloniques.Enabled = True
                    mnuItaliques.Enabled = True
                    mnuDessinerTemporaires.Enabled = True
                    mnuDessinerBabyloniques.Enabled = True
                    mnuDessinerItaliques.Enabled = True
                End If
                If FlagHemiNord = True And flagMéridional = True Then
                    mnuTemporaires.Enabled = True  ' ouverture du Menu Heures particulières
                    mnuBabyloniques.Enabled = True
                    mnuItaliques.Enabled = True
                    mnuDessinerTemporaires.Enabled = True
                    mnuDessinerBabyloniques.Enabled = True
                    mnuDessinerItaliques.Enabled = True
                End If
                If FlagHemiNord = True And flagMatinSoir = True Then
                    mnuTemporaires.Enabled = True  ' ouverture du Menu Heures particulières
                    mnuBabyloniques.Enabled = True
                    mnuItaliques.Enabled = True
                    mnuDessinerTemporaires.Enabled = True
                    mnuDessinerBabyloniques.Enabled = True
                    mnuDessinerItaliques.Enabled = True
                End If

                ' Two hour ranges: the top menus for temporary, Babylonian and Italian hours are
                ' disabled, but their draw entries are still enabled.
                If FlagHemiNord = True And flag2PlagesHr = True Then
                    mnuTemporaires.Enabled = False
                    mnuBabyloniques.Enabled = False
                    mnuItaliques.Enabled = False
                    mnuDessinerTemporaires.Enabled = True
                    mnuDessinerBabyloniques.Enabled = True
                    mnuDessinerItaliques.Enabled = True
                End If
                If FlagHemiNord = True And flagSeptentrional = True Then
                    mnuTemporaires.Enabled = True  ' ouverture du Menu Heures particulières
                    mnuBabyloniques.Enabled = True
                    mnuItaliques.Enabled = True
                    mnuDessinerTemporaires.Enabled = True
                    mnuDessinerBabyloniques.Enabled = True
                    mnuDessinerItaliques.Enabled = True
                End If
                ' Southern-hemisphere blocks mirror the northern ones, with flagAustral taking the
                ' place of flagSeptentrional.
                If FlagHemiSud = True And flagSud = True Then
                    mnuTemporaires.Enabled = True  ' ouverture du Menu Heures particulières
                    mnuBabyloniques.Enabled = True
                    mnuItaliques.Enabled = True
                    mnuDessinerTemporaires.Enabled = True
                    mnuDessinerBabyloniques.Enabled = True
                    mnuDessinerItaliques.Enabled = True
                End If
                If FlagHemiSud = True And flagMéridional = True Then
                    mnuTemporaires.Enabled = True  ' ouverture du Menu Heures particulières
                    mnuBabyloniques.Enabled = True
                    mnuItaliques.Enabled = True
                    mnuDessinerTemporaires.Enabled = True
                    mnuDessinerBabyloniques.Enabled = True
                    mnuDessinerItaliques.Enabled = True
                End If

                If FlagHemiSud = True And flagMatinSoir = True Then
                    mnuTemporaires.Enabled = True  ' ouverture du Menu Heures particulières
                    mnuBabyloniques.Enabled = True
                    mnuItaliques.Enabled = True
                    mnuDessinerTemporaires.Enabled = True
                    mnuDessinerBabyloniques.Enabled = True
                    mnuDessinerItaliques.Enabled = True
                End If

                ' Same rule as the northern two-range case: only the draw entries remain enabled.
                If FlagHemiSud = True And flag2PlagesHr = True Then
                    mnuTemporaires.Enabled = False
                    mnuBabyloniques.Enabled = False
                    mnuItaliques.Enabled = False
                    mnuDessinerTemporaires.Enabled = True
                    mnuDessinerBabyloniques.Enabled = True
                    mnuDessinerItaliques.Enabled = True
                End If

                ' An austral dial in the southern hemisphere gets the full set of hour menus, like
                ' a septentrional dial in the north.
                If FlagHemiSud = True And flagAustral = True Then
                    mnuTemporaires.Enabled = True  ' ouverture du Menu Heures particulières
                    mnuBabyloniques.Enabled = True
                    mnuItaliques.Enabled = True
                    mnuDessinerTemporaires.Enabled = True
                    mnuDessinerBabyloniques.Enabled = True
                    mnuDessinerItaliques.Enabled = True
                End If
            End If
        Else
        End If

    End Sub

End Class
