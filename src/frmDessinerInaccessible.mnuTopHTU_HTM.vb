Option Strict Off
Option Explicit On
Imports System.Math
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles the hour lines on the local mean time dial (picHTU_HML), hides the other views and
    ''' keeps its submenus available. Like every command here, it begins by clearing all seven
    ''' flagDisplay_N_fait flags, not only the one for its own dial.
    ''' </summary>
    Private Sub mnuHTU_HTMDessinerDroites_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMDessinerDroites.Click

        ' Only flagDisplay_2 is set. The other flagDisplay_N flags keep their values.
        flagDisplay_2 = True                                        'Afficher le cadran des heures moyennes locales
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False


        ' The submenus are enabled and shown on every click. mnuHTU_HTMEffacerCadranHeuresMoyennes
        ' disables them when the dial is closed.
        mnuHTU_HTMHiverPrintemps.Enabled = True                     'Afficher les menus HTU du cadran
        mnuHTU_HTMHiverPrintemps.Visible = True
        mnuHTU_HTMEtéAutomne.Enabled = True
        mnuHTU_HTMEtéAutomne.Visible = True
        mnuHTU_HTMDessinerDroites.Enabled = True
        mnuHTU_HTMDessinerDroites.Visible = True
        mnuHTU_HTMEffacerCadre.Enabled = True
        mnuHTU_HTMEffacerCadre.Visible = True
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Enabled = True
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Visible = True

        ' Every other view is hidden, so picHTU_HML is the only one left to show.
        picStyle.Visible = False                                    'picStyle
        picStyle.Enabled = False
        picBaseInaccessible.Visible = False                         'Cadran inaccessible: base --> INACTIF
        picBaseInaccessible.Enabled = False                         'Cadran inaccessible: base --> INACTIF
        picMéridienne.Enabled = False                           'Cadran TMmoy inaccessible --> INACTIF
        picMéridienne.Visible = False                           'Cadran TMmoy inaccessible --> INACTIF
        picFocusLégales.Enabled = False                             'Cadran TU heures locales légales inaccessible --> INACTIF
        picFocusLégales.Visible = False                             'Cadran TU heures locales légales inaccessible --> INACTIF
        picCooHori.Visible = False                                   'Cadran des coordonnées horaires inaccessible --> INACTIF
        picCooHori.Enabled = False                                   'Cadran des coordonnées horaires inaccessible --> INACTIF
        picSidéralesInac.Visible = False                            'Cadran TSideral inaccessible --> INACTIF
        picSidéralesInac.Enabled = False                        'Cadran TSideral inaccessible --> INACTIF
        picBabyloniques.Visible = False                         'Cadran Babylonique inaccessible --> INACTIF
        picBabyloniques.Enabled = False                         'Cadran Babylonique inaccessible --> INACTIF
        picItaliques.Enabled = False                                'Cadran Italique inaccessible --> INACTIF
        picItaliques.Visible = False                                'Cadran Italique inaccessible --> INACTIF


        ' Only the raw-data labels go back to their "draw" wording. flagAnDB, flagHPDB and
        ' flagEADB keep whatever values they had.
        mnuHTU_HTMAnnéeComplèteDB.Text = "Données brutes__Année complète"
        mnuHTU_HTMHiverPrintempsDB.Text = "Données brutes__Hiver et Printemps"
        mnuHTU_HTMEtéAutomneDB.Text = "Données brutes__Eté et Automne"


        ' The menu text is the toggle state. This branch runs only when the label reads exactly
        ' "Dessiner les droites horaires", and the label is swapped in the same step as
        ' flagHTU_HTMDroitesHoraires. With any other wording the empty Else is taken, so no flag
        ' changes and nothing is redrawn.
        If mnuHTU_HTMDessinerDroites.Text = "Dessiner les droites horaires" Then       'Tracer les droites horaires
            mnuHTU_HTMDessinerDroites.Text = "Effacer les droites horaires"

            flagHTU_HTMDroitesHoraires = True
            picHTU_HML.Enabled = True
            picHTU_HML.Visible = True
            ' CadranParamètres runs after the flag change and before Refresh, so both see the new
            ' value.
            CadranParamètres()
            picHTU_HML.Refresh()
            ' Refresh repaints the control before it returns. g is therefore disposed only after
            ' that repaint has finished.
            g.Dispose()
        ElseIf mnuHTU_HTMDessinerDroites.Text = "Effacer les droites horaires" Then
            mnuHTU_HTMDessinerDroites.Text = "Dessiner les droites horaires"

            flagHTU_HTMDroitesHoraires = False
            picHTU_HML.Enabled = True
            picHTU_HML.Visible = True
            CadranParamètres()
            picHTU_HML.Refresh()
            g.Dispose()

        Else
        End If


    End Sub

    ''' <summary>
    ''' Toggles the frame on the local mean time dial. It follows the same steps as the hour-line
    ''' command, with flagHTU_HTMCadre as the state.
    ''' </summary>
    Private Sub mnuHTU_HTMEffacerCadre_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMEffacerCadre.Click

        flagDisplay_2 = True                                    'Afficher le cadran des heures moyennes locales
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False


        mnuHTU_HTMHiverPrintemps.Enabled = True            'Afficher les menus HTU du cadran
        mnuHTU_HTMHiverPrintemps.Visible = True
        mnuHTU_HTMEtéAutomne.Enabled = True
        mnuHTU_HTMEtéAutomne.Visible = True
        mnuHTU_HTMDessinerDroites.Enabled = True
        mnuHTU_HTMDessinerDroites.Visible = True
        mnuHTU_HTMEffacerCadre.Enabled = True
        mnuHTU_HTMEffacerCadre.Visible = True
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Enabled = True
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Visible = True

        picStyle.Visible = False                                'picStyle
        picStyle.Enabled = False
        picBaseInaccessible.Visible = False                         'Cadran inaccessible: base --> INACTIF
        picBaseInaccessible.Enabled = False                         'Cadran inaccessible: base --> INACTIF
        picMéridienne.Enabled = False                           'Cadran TMmoy inaccessible --> INACTIF
        picMéridienne.Visible = False                           'Cadran TMmoy inaccessible --> INACTIF
        picFocusLégales.Enabled = False                             'Cadran TU heures locales légales inaccessible --> INACTIF
        picFocusLégales.Visible = False                             'Cadran TU heures locales légales inaccessible --> INACTIF
        picCooHori.Visible = False                                   'Cadran des coordonnées horaires inaccessible --> INACTIF
        picCooHori.Enabled = False                                   'Cadran des coordonnées horaires inaccessible --> INACTIF
        picSidéralesInac.Visible = False                            'Cadran TSideral inaccessible --> INACTIF
        picSidéralesInac.Enabled = False                        'Cadran TSideral inaccessible --> INACTIF
        picBabyloniques.Visible = False                         'Cadran Babylonique inaccessible --> INACTIF
        picBabyloniques.Enabled = False                         'Cadran Babylonique inaccessible --> INACTIF
        picItaliques.Enabled = False                                'Cadran Italique inaccessible --> INACTIF
        picItaliques.Visible = False                                'Cadran Italique inaccessible --> INACTIF


        mnuHTU_HTMAnnéeComplèteDB.Text = "Données brutes__Année complète"
        mnuHTU_HTMHiverPrintempsDB.Text = "Données brutes__Hiver et Printemps"
        mnuHTU_HTMEtéAutomneDB.Text = "Données brutes__Eté et Automne"


        ' The label is the state of the frame toggle. Only the two exact wordings below act, and
        ' each one flips flagHTU_HTMCadre and the label together. Any other text falls through the
        ' empty Else with no redraw.
        If mnuHTU_HTMEffacerCadre.Text = "Effacer le cadre" Then       'Dessiner le cadre
            mnuHTU_HTMEffacerCadre.Text = "Dessiner le cadre"

            flagHTU_HTMCadre = False
            picHTU_HML.Enabled = True
            picHTU_HML.Visible = True
            CadranParamètres()
            picHTU_HML.Refresh()
            g.Dispose()
        ElseIf mnuHTU_HTMEffacerCadre.Text = "Dessiner le cadre" Then
            mnuHTU_HTMEffacerCadre.Text = "Effacer le cadre"

            flagHTU_HTMCadre = True
            picHTU_HML.Enabled = True
            picHTU_HML.Visible = True
            CadranParamètres()
            picHTU_HML.Refresh()
            g.Dispose()

        Else
        End If

    End Sub

    ''' <summary>
    ''' Toggles the solstice curves on the local mean time dial, with flagHTU_HTMSolstices as the
    ''' state.
    ''' </summary>
    Private Sub mnuHTU_HTMEffacerSolstices_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMEffacerSolstices.Click

        flagDisplay_2 = True                                    'Afficher le cadran des heures moyennes locales
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False


        mnuHTU_HTMHiverPrintemps.Enabled = True                'Afficher les menus HTU du cadran
        mnuHTU_HTMHiverPrintemps.Visible = True
        mnuHTU_HTMEtéAutomne.Enabled = True
        mnuHTU_HTMEtéAutomne.Visible = True
        mnuHTU_HTMDessinerDroites.Enabled = True
        mnuHTU_HTMDessinerDroites.Visible = True
        mnuHTU_HTMEffacerCadre.Enabled = True
        mnuHTU_HTMEffacerCadre.Visible = True
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Enabled = True
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Visible = True

        picStyle.Visible = False                                'picStyle
        picStyle.Enabled = False
        picBaseInaccessible.Visible = False                         'Cadran inaccessible: base --> INACTIF
        picBaseInaccessible.Enabled = False                         'Cadran inaccessible: base --> INACTIF
        picMéridienne.Enabled = False                           'Cadran TMmoy inaccessible --> INACTIF
        picMéridienne.Visible = False                           'Cadran TMmoy inaccessible --> INACTIF
        picFocusLégales.Enabled = False                             'Cadran TU heures locales légales inaccessible --> INACTIF
        picFocusLégales.Visible = False                             'Cadran TU heures locales légales inaccessible --> INACTIF
        picCooHori.Visible = False                                   'Cadran des coordonnées horaires inaccessible --> INACTIF
        picCooHori.Enabled = False                                   'Cadran des coordonnées horaires inaccessible --> INACTIF
        picSidéralesInac.Visible = False                            'Cadran TSideral inaccessible --> INACTIF
        picSidéralesInac.Enabled = False                        'Cadran TSideral inaccessible --> INACTIF
        picBabyloniques.Visible = False                         'Cadran Babylonique inaccessible --> INACTIF
        picBabyloniques.Enabled = False                         'Cadran Babylonique inaccessible --> INACTIF
        picItaliques.Enabled = False                                'Cadran Italique inaccessible --> INACTIF
        picItaliques.Visible = False                                'Cadran Italique inaccessible --> INACTIF


        mnuHTU_HTMAnnéeComplèteDB.Text = "Données brutes__Année complète"
        mnuHTU_HTMHiverPrintempsDB.Text = "Données brutes__Hiver et Printemps"
        mnuHTU_HTMEtéAutomneDB.Text = "Données brutes__Eté et Automne"


        ' The label is the state of the solstice toggle. Only "Effacer les courbes des solstices"
        ' and "Dessiner les courbes des solstices" act. Any other text leaves flagHTU_HTMSolstices
        ' unchanged and redraws nothing.
        If mnuHTU_HTMEffacerSolstices.Text = "Effacer les courbes des solstices" Then 'Dessiner les solstices
            mnuHTU_HTMEffacerSolstices.Text = "Dessiner les courbes des solstices"

            flagHTU_HTMSolstices = False
            picHTU_HML.Enabled = True
            picHTU_HML.Visible = True
            CadranParamètres()
            picHTU_HML.Refresh()
            g.Dispose()
        ElseIf mnuHTU_HTMEffacerSolstices.Text = "Dessiner les courbes des solstices" Then
            mnuHTU_HTMEffacerSolstices.Text = "Effacer les courbes des solstices"

            flagHTU_HTMSolstices = True
            picHTU_HML.Enabled = True
            picHTU_HML.Visible = True
            CadranParamètres()
            picHTU_HML.Refresh()
            g.Dispose()

        Else
        End If

    End Sub

    ''' <summary>
    ''' Closes the local mean time dial. It resets its labels, disables its submenus, hides
    ''' picHTU_HML and shows the base view in its place.
    ''' </summary>
    Private Sub mnuHTU_HTMEffacerCadranHeuresMoyennes_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMEffacerCadranHeuresMoyennes.Click

        mnuHTU_HTMHiverPrintemps.Text = "Hiver et printemps"
        mnuHTU_HTMEtéAutomne.Text = "Eté et automne"
        ' This "draw" label is paired with flagHTU_HTMDroitesHoraires = False below, so the next
        ' click on the hour lines draws them.
        mnuHTU_HTMDessinerDroites.Text = "Dessiner les droites horaires"
        mnuHTU_HTMEffacerCadre.Text = "Effacer le cadre"
        mnuHTU_HTMEffacerSolstices.Text = "Effacer les courbes des solstices"
        flagHTU_HTMDroitesHoraires = False


        mnuHTU_HTMHiverPrintemps.Enabled = False
        mnuHTU_HTMEtéAutomne.Enabled = False
        mnuHTU_HTMDessinerDroites.Enabled = False
        mnuHTU_HTMEffacerCadre.Enabled = False
        mnuHTU_HTMEffacerSolstices.Enabled = False
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Enabled = False
        ' picHTU_HML is hidden before the base is shown and refreshed, so only the base is visible
        ' after the redraw.
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False

        picBaseInaccessible.Enabled = True
        picBaseInaccessible.Visible = True
        CadranParamètres()
        picBaseInaccessible.Refresh()
        g.Dispose()

        ' flagDisplay_2 is cleared only after the base has been refreshed, so CadranParamètres and
        ' the repaint above still ran with it True. Moving these two lines above the redraw would
        ' change what that redraw sees.
        flagDisplay_2 = False
        flagDisplay_2_fait = False


    End Sub

    ''' <summary>
    ''' Shows or hides the raw data for the whole year on the base view. This is mutually exclusive
    ''' with the two half-year commands below.
    ''' </summary>
    Private Sub mnuHTU_HTMAnnéeComplèteDB_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMAnnéeComplèteDB.Click

        ' A guard: until flagDonnéesBrutes is set, this command only shows the warning. It changes
        ' no flag, label or view.
        If flagDonnéesBrutes = False Then
            tt = "             Pour activer cette commande cliquer sur :                     "
            tt = tt & " > Le cadran > Dessiner les données brutes du cadran."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
        Else

            ' The raw-data commands set flagDisplay_1, although the view they show is
            ' picBaseInaccessible.
            flagDisplay_1 = True                                   'Afficher le cadran des heures en TU
            flagDisplay_1_fait = False
            flagDisplay_2_fait = False
            flagDisplay_3_fait = False
            flagDisplay_4_fait = False
            flagDisplay_5_fait = False
            flagDisplay_6_fait = False
            flagDisplay_7_fait = False

            ' picBaseInaccessible is hidden with all the others. One of the branches below shows
            ' it again.
            picBaseInaccessible.Visible = False                         'Cadran inaccessible: base --> INACTIF
            picBaseInaccessible.Enabled = False                         'Cadran inaccessible: base --> INACTIF
            picStyle.Visible = False
            picStyle.Enabled = False
            picMéridienne.Enabled = False                           'Cadran TMmoy inaccessible --> INACTIF
            picMéridienne.Visible = False                           'Cadran TMmoy inaccessible --> INACTIF
            picFocusLégales.Enabled = False                             'Cadran TU heures locales légales inaccessible --> INACTIF
            picFocusLégales.Visible = False                             'Cadran TU heures locales légales inaccessible --> INACTIF
            picHTU_HML.Enabled = False                                  'Cadran HTU --> INACTIF
            picHTU_HML.Visible = False                                  'Cadran HTU --> INACTIF
            picCooHori.Visible = False                          'Cadran des coordonnées horaires inaccessible --> INACTIF
            picCooHori.Enabled = False                          'Cadran des coordonnées horaires inaccessible --> INACTIF
            picSidéralesInac.Visible = False                        'Cadran TSideral inaccessible --> INACTIF
            picSidéralesInac.Enabled = False                        'Cadran TSideral inaccessible --> INACTIF
            picBabyloniques.Visible = False                         'Cadran Babylonique inaccessible --> INACTIF
            picBabyloniques.Enabled = False                         'Cadran Babylonique inaccessible --> INACTIF
            picItaliques.Enabled = False                                'Cadran Italique inaccessible --> INACTIF
            picItaliques.Visible = False                                'Cadran Italique inaccessible --> INACTIF

            ' The meridian focus label is put back to its default wording every time raw data is
            ' toggled.
            mnuFocusMéridienneTMinac.Text = "Focus sur la méridienne de temps moyen"
            ' The two tests on Abs(Longitude) are complementary, so any real longitude picks
            ' exactly one label. The sign is ignored, and a value exactly at the threshold takes
            ' the Universal Time wording. If Longitude is NaN, both comparisons are False and the
            ' label keeps its earlier text.
            If Abs(Longitude) <= 0.17453292519943278 Then
                mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"
            End If
            If Abs(Longitude) > 0.17453292519943278 Then
                mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"
            End If

            ' The label is the toggle state. Turning one season on resets the other two labels and
            ' flags, so at most one of flagAnDB, flagHPDB and flagEADB is ever True. Turning it
            ' off clears all three. If the label matches neither wording, picBaseInaccessible,
            ' hidden above, stays hidden and no view is left visible.
            If mnuHTU_HTMAnnéeComplèteDB.Text = "Données brutes__Année complète" Then
                mnuHTU_HTMAnnéeComplèteDB.Text = "Effacer données brutes__Année complète"
                mnuHTU_HTMHiverPrintempsDB.Text = "Données brutes__Hiver et Printemps"
                mnuHTU_HTMEtéAutomneDB.Text = "Données brutes__Eté et Automne"

                flagAnDB = True
                flagHPDB = False
                flagEADB = False

                picBaseInaccessible.Enabled = True
                picBaseInaccessible.Visible = True
                CadranParamètres()
                picBaseInaccessible.Refresh()
                g.Dispose()
            ElseIf mnuHTU_HTMAnnéeComplèteDB.Text = "Effacer données brutes__Année complète" Then
                mnuHTU_HTMAnnéeComplèteDB.Text = "Données brutes__Année complète"
                mnuHTU_HTMHiverPrintempsDB.Text = "Données brutes__Hiver et Printemps"
                mnuHTU_HTMEtéAutomneDB.Text = "Données brutes__Eté et Automne"

                flagAnDB = False
                flagHPDB = False
                flagEADB = False

                picBaseInaccessible.Enabled = True
                picBaseInaccessible.Visible = True
                CadranParamètres()
                picBaseInaccessible.Refresh()
                g.Dispose()
            Else
            End If

        End If

    End Sub

    ''' <summary>
    ''' Shows or hides the winter and spring raw data on the base view, replacing any other season.
    ''' </summary>
    Private Sub mnuHTU_HTMHiverPrintempsDB_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMHiverPrintempsDB.Click

        ' The same guard as the full-year command. Nothing is changed while flagDonnéesBrutes is
        ' False.
        If flagDonnéesBrutes = False Then
            tt = "             Pour activer cette commande cliquer sur :                     "
            tt = tt & " > Le cadran > Dessiner les données brutes du cadran."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
        Else

            flagDisplay_1 = True                                    'Afficher le cadran des heures en TU
            flagDisplay_1_fait = False
            flagDisplay_2_fait = False
            flagDisplay_3_fait = False
            flagDisplay_4_fait = False
            flagDisplay_5_fait = False
            flagDisplay_6_fait = False
            flagDisplay_7_fait = False


            picBaseInaccessible.Visible = False                         'Cadran inaccessible: base --> INACTIF
            picBaseInaccessible.Enabled = False                         'Cadran inaccessible: base --> INACTIF
            picStyle.Visible = False
            picStyle.Enabled = False
            picMéridienne.Enabled = False                           'Cadran TMmoy inaccessible --> INACTIF
            picMéridienne.Visible = False                           'Cadran TMmoy inaccessible --> INACTIF
            picFocusLégales.Enabled = False                             'Cadran TU heures locales légales inaccessible --> INACTIF
            picFocusLégales.Visible = False                             'Cadran TU heures locales légales inaccessible --> INACTIF
            picHTU_HML.Enabled = False                                  'Cadran HTU --> INACTIF
            picHTU_HML.Visible = False                                  'Cadran HTU --> INACTIF
            picCooHori.Visible = False                          'Cadran des coordonnées horaires sortant inaccessible --> INACTIF
            picCooHori.Enabled = False                          'Cadran des coordonnées horaires sortant inaccessible --> INACTIF
            picSidéralesInac.Visible = False                        'Cadran TSideral inaccessible --> INACTIF
            picSidéralesInac.Enabled = False                        'Cadran TSideral inaccessible --> INACTIF
            picBabyloniques.Visible = False                         'Cadran Babylonique inaccessible --> INACTIF
            picBabyloniques.Enabled = False                         'Cadran Babylonique inaccessible --> INACTIF
            picItaliques.Enabled = False                                'Cadran Italique inaccessible --> INACTIF
            picItaliques.Visible = False                                'Cadran Italique inaccessible --> INACTIF


            mnuFocusMéridienneTMinac.Text = "Focus sur la méridienne de temps moyen"
            ' The same complementary pair of tests as in the full-year command. East and west
            ' longitudes of equal size get the same wording.
            If Abs(Longitude) <= 0.17453292519943278 Then
                mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"
            End If
            If Abs(Longitude) > 0.17453292519943278 Then
                mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"
            End If

            ' The winter and spring data take over from any other season. The year and summer
            ' labels go back to their "draw" wording, so that a later click on them turns their
            ' data on rather than off.
            If mnuHTU_HTMHiverPrintempsDB.Text = "Données brutes__Hiver et Printemps" Then
                mnuHTU_HTMHiverPrintempsDB.Text = "Effacer données brutes__Hiver et Printemps"
                mnuHTU_HTMAnnéeComplèteDB.Text = "Données brutes__Année complète"
                mnuHTU_HTMEtéAutomneDB.Text = "Données brutes__Eté et Automne"

                flagAnDB = False
                flagHPDB = True
                flagEADB = False

                picBaseInaccessible.Enabled = True
                picBaseInaccessible.Visible = True
                CadranParamètres()
                picBaseInaccessible.Refresh()
                g.Dispose()
            ElseIf mnuHTU_HTMHiverPrintempsDB.Text = "Effacer données brutes__Hiver et Printemps" Then
                mnuHTU_HTMAnnéeComplèteDB.Text = "Données brutes__Année complète"
                mnuHTU_HTMHiverPrintempsDB.Text = "Données brutes__Hiver et Printemps"
                mnuHTU_HTMEtéAutomneDB.Text = "Données brutes__Eté et Automne"

                flagAnDB = False
                flagHPDB = False
                flagEADB = False

                picBaseInaccessible.Enabled = True
                picBaseInaccessible.Visible = True
                CadranParamètres()
                picBaseInaccessible.Refresh()
                g.Dispose()
            Else
            End If

        End If

    End Sub

    ''' <summary>
    ''' Shows or hides the summer and autumn raw data on the base view, replacing any other season.
    ''' </summary>
    Private Sub mnuHTU_HTMEtéAutomneDB_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMEtéAutomneDB.Click

        ' The same guard as the full-year command. Nothing is changed while flagDonnéesBrutes is
        ' False.
        If flagDonnéesBrutes = False Then
            tt = "             Pour activer cette commande cliquer sur :                     "
            tt = tt & " > Le cadran > Dessiner les données brutes du cadran."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
        Else

            flagDisplay_1 = True                                    'Afficher le cadran des heures en TU
            flagDisplay_1_fait = False
            flagDisplay_2_fait = False
            flagDisplay_3_fait = False
            flagDisplay_4_fait = False
            flagDisplay_5_fait = False
            flagDisplay_6_fait = False
            flagDisplay_7_fait = False


            picBaseInaccessible.Visible = False                         'Cadran inaccessible: base --> INACTIF
            picBaseInaccessible.Enabled = False                         'Cadran inaccessible: base --> INACTIF
            picStyle.Visible = False
            picStyle.Enabled = False
            picMéridienne.Enabled = False                           'Cadran TMmoy inaccessible --> INACTIF
            picMéridienne.Visible = False                           'Cadran TMmoy inaccessible --> INACTIF
            picFocusLégales.Enabled = False                             'Cadran TU heures locales légales inaccessible --> INACTIF
            picFocusLégales.Visible = False                             'Cadran TU heures locales légales inaccessible --> INACTIF
            picHTU_HML.Enabled = False                                  'Cadran HTU --> INACTIF
            picHTU_HML.Visible = False                                  'Cadran HTU --> INACTIF
            picCooHori.Visible = False                          'Cadran des coordonnées horaires sortant inaccessible --> INACTIF
            picCooHori.Enabled = False                          'Cadran des coordonnées horaires sortant inaccessible --> INACTIF
            picSidéralesInac.Visible = False                        'Cadran TSideral inaccessible --> INACTIF
            picSidéralesInac.Enabled = False                        'Cadran TSideral inaccessible --> INACTIF
            picBabyloniques.Visible = False                         'Cadran Babylonique inaccessible --> INACTIF
            picBabyloniques.Enabled = False                         'Cadran Babylonique inaccessible --> INACTIF
            picItaliques.Enabled = False                                'Cadran Italique inaccessible --> INACTIF
            picItaliques.Visible = False                                'Cadran Italique inaccessible --> INACTIF


            mnuFocusMéridienneTMinac.Text = "Focus sur la méridienne de temps moyen"
            ' The same complementary pair of tests as in the full-year command. A NaN longitude
            ' leaves the label as it was.
            If Abs(Longitude) <= 0.17453292519943278 Then
                mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"
            End If
            If Abs(Longitude) > 0.17453292519943278 Then
                mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"
            End If

            ' The summer and autumn data take over from any other season. The other two labels are
            ' reset so that their next click draws rather than erases.
            If mnuHTU_HTMEtéAutomneDB.Text = "Données brutes__Eté et Automne" Then
                mnuHTU_HTMEtéAutomneDB.Text = "Effacer données brutes__Eté et Automne"
                mnuHTU_HTMAnnéeComplèteDB.Text = "Données brutes__Année complète"
                mnuHTU_HTMHiverPrintempsDB.Text = "Données brutes__Hiver et Printemps"

                flagAnDB = False
                flagHPDB = False
                flagEADB = True

                picBaseInaccessible.Enabled = True
                picBaseInaccessible.Visible = True
                CadranParamètres()
                picBaseInaccessible.Refresh()
                g.Dispose()
            ElseIf mnuHTU_HTMEtéAutomneDB.Text = "Effacer données brutes__Eté et Automne" Then
                mnuHTU_HTMAnnéeComplèteDB.Text = "Données brutes__Année complète"
                mnuHTU_HTMHiverPrintempsDB.Text = "Données brutes__Hiver et Printemps"
                mnuHTU_HTMEtéAutomneDB.Text = "Données brutes__Eté et Automne"

                flagAnDB = False
                flagHPDB = False
                flagEADB = False

                picBaseInaccessible.Enabled = True
                picBaseInaccessible.Visible = True
                CadranParamètres()
                picBaseInaccessible.Refresh()
                g.Dispose()
            Else
            End If

        End If

    End Sub

    ''' <summary>
    ''' Shows the temporary-hours dial (picTemporaires) with the grid and solstice curves on.
    ''' </summary>
    Private Sub mnuDessinerTemporaires_Click(sender As Object, e As EventArgs) Handles mnuDessinerTemporaires.Click

        ' The guard applies before any flag is touched. Without raw data, the temporary-hours dial
        ' is not shown.
        If flagDonnéesBrutes = False Then
            tt = "             Pour activer cette commande, cliquer sur :                     "
            tt = tt & " > Le cadran > Dessiner les données brutes du cadran.                 "
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
        Else
            ' This command does not toggle. Every click shows the dial with the grid and the
            ' solstice curves on, their labels reading "Effacer", and enables the submenus that
            ' mnuEffacerCadranTemporaires disables.
            flagDisplay_3 = True
            flagDisplay_1_fait = False
            flagDisplay_2_fait = False
            flagDisplay_3_fait = False
            flagDisplay_4_fait = False
            flagDisplay_5_fait = False
            flagDisplay_6_fait = False
            flagDisplay_7_fait = False

            ' flagCleanTempo is False while the temporary-hours dial is shown. Only the closing
            ' command in this file sets it to True.
            flagCleanTempo = False
            picStyle.Visible = False
            picStyle.Enabled = False
            picBaseInaccessible.Visible = False                     'Cadran inaccessible: base --> INACTIF
            picBaseInaccessible.Enabled = False                         'Cadran inaccessible: base --> INACTIF
            picMéridienne.Enabled = False                       'Cadran TMmoy inaccessible --> INACTIF
            picMéridienne.Visible = False                       'Cadran TMmoy inaccessible --> INACTIF
            picFocusLégales.Enabled = False                         'Cadran TU heures locales légales inaccessible --> INACTIF
            picFocusLégales.Visible = False                             'Cadran TU heures légales inaccessible --> INACTIF
            picHTU_HML.Enabled = False                                  'Cadran HTU --> INACTIF
            picHTU_HML.Visible = False                                  'Cadran HTU --> INACTIF
            picCooHori.Visible = False                      'Cadran des coordonnées horaires sortant inaccessible --> INACTIF
            picCooHori.Enabled = False                      'Cadran des coordonnées horaires sortant inaccessible --> INACTIF
            picSidéralesInac.Visible = False                    'Cadran TSideral inaccessible --> INACTIF
            picSidéralesInac.Enabled = False                    'Cadran TSideral inaccessible --> INACTIF
            picBabyloniques.Visible = False                 'Cadran Babylonique sortant inaccessible --> INACTIF
            picBabyloniques.Enabled = False                 'Cadran Babylonique inaccessible --> INACTIF
            picItaliques.Enabled = False                            'Cadran Italique inaccessible --> INACTIF
            picItaliques.Visible = False                            'Cadran Italique inaccessible --> INACTIF


            ' Each flag is set together with the label that describes its next click. A True flag
            ' goes with an "Effacer" label, so the toggles below start in step.
            flagTrameTemporaires = True
            mnuTrameTemporaires.Text = "Effacer les cercles et les droites horaires"
            mnuTrameTemporaires.Enabled = True
            flagCleanSolsticesTemporaires = True
            mnuEffacerSolsticesTemporaires.Text = "Effacer les courbes des solstices"
            mnuEffacerSolsticesTemporaires.Enabled = True
            mnuEffacerCadranTemporaires.Enabled = True
            picTemporaires.Enabled = True
            picTemporaires.Visible = True
            CadranParamètres()
            picTemporaires.Refresh()
            g.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Toggles the circles and hour lines on the temporary-hours dial, then always redraws it.
    ''' </summary>
    Private Sub mnuTrameTemporaires_Click(sender As Object, e As EventArgs) Handles mnuTrameTemporaires.Click

        flagDisplay_3 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        picStyle.Visible = False
        picStyle.Enabled = False
        picBaseInaccessible.Visible = False                     'Cadran inaccessible: base --> INACTIF
        picBaseInaccessible.Enabled = False                         'Cadran inaccessible: base --> INACTIF
        picMéridienne.Enabled = False                       'Cadran TMmoy inaccessible --> INACTIF
        picMéridienne.Visible = False                       'Cadran TMmoy inaccessible --> INACTIF
        picFocusLégales.Enabled = False                         'Cadran TU heures locales légales inaccessible --> INACTIF
        picFocusLégales.Visible = False                             'Cadran TU heures légales inaccessible --> INACTIF
        picHTU_HML.Enabled = False                                  'Cadran HTU --> INACTIF
        picHTU_HML.Visible = False                                  'Cadran HTU --> INACTIF
        picCooHori.Visible = False                      'Cadran des coordonnées horaires sortant inaccessible --> INACTIF
        picCooHori.Enabled = False                      'Cadran des coordonnées horaires sortant inaccessible --> INACTIF
        picSidéralesInac.Visible = False                    'Cadran TSideral inaccessible --> INACTIF
        picSidéralesInac.Enabled = False                    'Cadran TSideral inaccessible --> INACTIF
        picBabyloniques.Visible = False                 'Cadran Babylonique sortant inaccessible --> INACTIF
        picBabyloniques.Enabled = False                 'Cadran Babylonique inaccessible --> INACTIF
        picItaliques.Enabled = False                            'Cadran Italique inaccessible --> INACTIF
        picItaliques.Visible = False                            'Cadran Italique inaccessible --> INACTIF


        ' The item stays enabled after its own click, whichever way the toggle goes.
        mnuTrameTemporaires.Enabled = True
        ' Any label other than the exact "Dessiner" wording takes the Else branch and switches the
        ' grid off. Unlike the mean-time toggles, an unexpected label still leads to a redraw.
        If mnuTrameTemporaires.Text = "Dessiner les cercles et les droites horaires" Then
            mnuTrameTemporaires.Text = "Effacer les cercles et les droites horaires"
            flagTrameTemporaires = True
        Else
            mnuTrameTemporaires.Text = "Effacer les cercles et les droites horaires"
            mnuTrameTemporaires.Text = "Dessiner les cercles et les droites horaires"
            flagTrameTemporaires = False
        End If
        picTemporaires.Enabled = True
        picTemporaires.Visible = True
        CadranParamètres()
        picTemporaires.Refresh()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Toggles the solstice curves on the temporary-hours dial, then always redraws it.
    ''' </summary>
    Private Sub mnuEffacerSolsticesTemporaires_Click(sender As Object, e As EventArgs) Handles mnuEffacerSolsticesTemporaires.Click

        flagDisplay_3 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        picStyle.Visible = False
        picStyle.Enabled = False
        picBaseInaccessible.Visible = False                     'Cadran inaccessible: base --> INACTIF
        picBaseInaccessible.Enabled = False                         'Cadran inaccessible: base --> INACTIF
        picMéridienne.Enabled = False                       'Cadran TMmoy inaccessible --> INACTIF
        picMéridienne.Visible = False                       'Cadran TMmoy inaccessible --> INACTIF
        picFocusLégales.Enabled = False                         'Cadran TU heures locales légales inaccessible --> INACTIF
        picFocusLégales.Visible = False                             'Cadran TU heures légales inaccessible --> INACTIF
        picHTU_HML.Enabled = False                                  'Cadran HTU --> INACTIF
        picHTU_HML.Visible = False                                  'Cadran HTU --> INACTIF
        picCooHori.Visible = False                      'Cadran des coordonnées horaires sortant inaccessible --> INACTIF
        picCooHori.Enabled = False                      'Cadran des coordonnées horaires sortant inaccessible --> INACTIF
        picSidéralesInac.Visible = False                    'Cadran TSideral inaccessible --> INACTIF
        picSidéralesInac.Enabled = False                    'Cadran TSideral inaccessible --> INACTIF
        picBabyloniques.Visible = False                 'Cadran Babylonique sortant inaccessible --> INACTIF
        picBabyloniques.Enabled = False                 'Cadran Babylonique inaccessible --> INACTIF
        picItaliques.Enabled = False                            'Cadran Italique inaccessible --> INACTIF
        picItaliques.Visible = False                            'Cadran Italique inaccessible --> INACTIF


        mnuTrameTemporaires.Enabled = True
        ' Any label other than the exact "Dessiner" wording takes the Else branch and sets
        ' flagCleanSolsticesTemporaires to False. The redraw below happens in both cases.
        If mnuEffacerSolsticesTemporaires.Text = "Dessiner les courbes des solstices" Then
            mnuEffacerSolsticesTemporaires.Text = "Effacer les courbes des solstices"
            flagCleanSolsticesTemporaires = True
        Else
            mnuEffacerSolsticesTemporaires.Text = "Effacer les courbes des solstices"
            mnuEffacerSolsticesTemporaires.Text = "Dessiner les courbes des solstices"
            flagCleanSolsticesTemporaires = False
        End If
        picTemporaires.Enabled = True
        picTemporaires.Visible = True
        CadranParamètres()
        picTemporaires.Refresh()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Closes the temporary-hours dial. It resets its labels and flags, disables its submenus and
    ''' shows the base view.
    ''' </summary>
    Private Sub mnuEffacerCadranTemporaires_Click(sender As Object, e As EventArgs) Handles mnuEffacerCadranTemporaires.Click

        ' flagDisplay_3 is cleared first, so the base redraw below runs without the
        ' temporary-hours display flag.
        flagDisplay_3 = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        flagCleanTempo = True
        picStyle.Visible = False
        picStyle.Enabled = False
        picMéridienne.Enabled = False                       'Cadran TMmoy inaccessible --> INACTIF
        picMéridienne.Visible = False                       'Cadran TMmoy inaccessible --> INACTIF
        picFocusLégales.Enabled = False                         'Cadran TU heures locales légales inaccessible --> INACTIF
        picFocusLégales.Visible = False                             'Cadran TU heures légales inaccessible --> INACTIF
        picHTU_HML.Enabled = False                                  'Cadran HTU --> INACTIF
        picHTU_HML.Visible = False                                      'Cadran HTU --> INACTIF
        picCooHori.Visible = False                          'Cadran des coordonnées horaires sortant inaccessible --> INACTIF
        picCooHori.Enabled = False                          'Cadran des coordonnées horaires sortant inaccessible --> INACTIF
        picSidéralesInac.Visible = False                            'Cadran TSideral inaccessible --> INACTIF
        picSidéralesInac.Enabled = False                        'Cadran TSideral inaccessible --> INACTIF
        picBabyloniques.Visible = False                 'Cadran Babylonique sortant inaccessible --> INACTIF
        picBabyloniques.Enabled = False                     'Cadran Babylonique inaccessible --> INACTIF
        picItaliques.Enabled = False                            'Cadran Italique inaccessible --> INACTIF
        picItaliques.Visible = False                            'Cadran Italique inaccessible --> INACTIF


        ' The flags become False while the labels read "Effacer". The items are disabled here, and
        ' mnuDessinerTemporaires sets both flags True before enabling them again.
        mnuDessinerTemporaires.Text = "Dessiner le cadran des heures temporaires"
        flagTrameTemporaires = False
        mnuTrameTemporaires.Text = "Effacer les cercles et les droites horaires"
        mnuTrameTemporaires.Enabled = False
        flagCleanSolsticesTemporaires = False
        mnuEffacerSolsticesTemporaires.Text = "Effacer les courbes des solstices"
        mnuEffacerSolsticesTemporaires.Enabled = False
        mnuEffacerCadranTemporaires.Enabled = False
        picTemporaires.Enabled = False
        picTemporaires.Visible = False

        ' The base becomes the visible view once picTemporaires, hidden just above, is gone.
        ' flagDisplay_3 was already cleared before this redraw.
        picBaseInaccessible.Enabled = True
        picBaseInaccessible.Visible = True
        CadranParamètres()
        picBaseInaccessible.Refresh()
        g.Dispose()


    End Sub

    ''' <summary>
    ''' Shows the Babylonian-hours dial (picBabyloniques) with the grid and solstice curves on. Its
    ''' submenus become available.
    ''' </summary>
    Private Sub mnuDessinerBabyloniques_Click(sender As Object, e As EventArgs) Handles mnuDessinerBabyloniques.Click

        ' The guard applies before any flag is touched. Without raw data, the Babylonian dial is
        ' not shown.
        If flagDonnéesBrutes = False Then
            tt = "             Pour activer cette commande, cliquer sur :                     "
            tt = tt & " > Le cadran > Dessiner les données brutes du cadran.                 "
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
        Else

            flagDisplay_4 = True
            flagDisplay_1_fait = False
            flagDisplay_2_fait = False
            flagDisplay_3_fait = False
            flagDisplay_4_fait = False
            flagDisplay_5_fait = False
            flagDisplay_6_fait = False
            flagDisplay_7_fait = False

            picStyle.Visible = False
            picStyle.Enabled = False
            picBaseInaccessible.Visible = False                     'Cadran inaccessible: base --> INACTIF
            picBaseInaccessible.Enabled = False                         'Cadran inaccessible: base --> INACTIF
            picMéridienne.Enabled = False                       'Cadran TMmoy inaccessible --> INACTIF
            picMéridienne.Visible = False                       'Cadran TMmoy inaccessible --> INACTIF
            picFocusLégales.Enabled = False                         'Cadran TU heures locales légales inaccessible --> INACTIF
            picFocusLégales.Visible = False                             'Cadran TU heures légales inaccessible --> INACTIF
            picHTU_HML.Enabled = False                                  'Cadran HTU --> INACTIF
            picHTU_HML.Visible = False                                  'Cadran HTU --> INACTIF
            picCooHori.Visible = False                      'Cadran des coordonnées horaires sortant inaccessible --> INACTIF
            picCooHori.Enabled = False                      'Cadran des coordonnées horaires sortant inaccessible --> INACTIF
            picSidéralesInac.Visible = False                    'Cadran TSideral inaccessible --> INACTIF
            picSidéralesInac.Enabled = False                    'Cadran TSideral inaccessible --> INACTIF
            ' picTemporaires is hidden here because this view replaces it. picBabyloniques is not
            ' in the hide list, since it is shown below.
            picTemporaires.Visible = False                  'Cadran temporaire inaccessible --> INACTIF
            picTemporaires.Enabled = False                  'Cadran temporaire inaccessible --> INACTIF
            picItaliques.Enabled = False                            'Cadran Italique inaccessible --> INACTIF
            picItaliques.Visible = False                            'Cadran Italique inaccessible --> INACTIF


            ' This is the same start state as the temporary-hours dial: the grid and solstice
            ' curves are on, with labels that offer to erase them.
            flagTrameBabyloniques = True
            mnuTrameBabyloniques.Text = "Effacer les cercles et les droites horaires"
            mnuTrameBabyloniques.Enabled = True
            flagCleanSolsticesBabyloniques = True
            mnuEffacerSolsticesBabyloniques.Text = "Effacer les courbes des solstices"
            mnuEffacerSolsticesBabyloniques.Enabled = True
            mnuEffacerCadranBabyloniques.Enabled = True
            picBabyloniques.Enabled = True
            picBabyloniques.Visible = True
            CadranParamètres()
            picBabyloniques.Refresh()
            g.Dispose()

        End If

    End Sub

End Class
