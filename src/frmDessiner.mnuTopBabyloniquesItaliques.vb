' These menu handlers on the drawing form switch the sketch between three dial views: Babylonian
' hours, Italian hours and sidereal hours. Each "draw" handler first checks that the raw dial data
' has been drawn and the dial table has been set up. It then marks its display slot active with a
' flagDisplay_N flag and clears the _fait markers of the other slots. Next it hides the other
' picture boxes, shows the box for its view, calls that view's parameter routine and forces a
' repaint. Toggle handlers keep their on/off state in the menu caption itself and copy it into a
' flag for the drawing code, while the erase handlers reset captions and flags and return to the
' raw dial in picBase.
Imports System
Imports System.Math
Imports System.Delegate
Imports System.Object
Imports System.EventArgs
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the Babylonian-hour view. It only goes further when flagDonnéesBrutes and
    ''' FlagCalculTableOk are both True. The three guards below cover the other three combinations,
    ''' each with its own instructions, and each exits before any flag, caption or picture box is
    ''' changed.
    ''' </summary>
    Private Sub mnuDessinerBabyloniques_Click(sender As Object, e As EventArgs) Handles mnuDessinerBabyloniques.Click
        g.Dispose()
        'l'épure existe mais pas dans le bon ordre
        If Not flagDonnéesBrutes And FlagCalculTableOk = True Then
            ' Reached when the raw data has not been drawn but the table has been computed. In VB,
            ' Not binds tighter than And, so Not applies only to flagDonnéesBrutes and And joins
            ' it to the comparison: flagDonnéesBrutes False with FlagCalculTableOk True lands
            ' here.
            tt = "                    Pour activer cette commande.           " & vbCrLf
            tt = tt & "                                    Cliquer sur:" & vbCrLf
            tt = tt & " > Le cadran > Dessiner les données brutes du cadran.                 "
            MsgBox(tt, vbOKOnly + vbExclamation, "                                                   Avertissement.")
            Exit Sub
        End If
        ' Both prerequisites are missing, so the message lists the two steps in the order they
        ' must be done: raw data first, then the table parameters.
        If Not flagDonnéesBrutes And FlagCalculTableOk = False Then
            tt = "                    Pour activer cette commande.           " & vbCrLf
            tt = tt & "                                    Cliquer sur:" & vbCrLf
            tt = tt & " > Le cadran > Dessiner les données brutes du cadran.                 " & vbCrLf
            tt = tt & "      Ensuite vous devez paramètrer la table du cadran." & vbCrLf
            tt = tt & "                                    Cliquer sur:" & vbCrLf
            tt = tt & "  > La table du cadran > Paramètrer la table du cadran." & vbCrLf & vbCrLf
            tt = tt & "NB: Pour mettre à jour les coordonnées polaires du tableau 3,       relancez le calcul des heures temporaires, babyloniques et        italiques à la fermeture de l'épure."
            MsgBox(tt, vbOKOnly + vbExclamation, "                                                   Avertissement.")
            Exit Sub
        End If
        ' The raw data is drawn but the table is not yet set up, so only the table step is asked
        ' for.
        If flagDonnéesBrutes And FlagCalculTableOk = False Then
            tt = "                    Pour activer cette commande,           " & vbCrLf
            tt = tt & "        vous devez paramètrer la table du cadran." & vbCrLf
            tt = tt & "                                  Cliquer sur:" & vbCrLf
            tt = tt & "> La table du cadran > Paramètrer la table du cadran." & vbCrLf & vbCrLf
            tt = tt & "NB: Pour mettre à jour les coordonnées polaires du tableau 3,       relancez le calcul des heures temporaires, babyloniques et        italiques à la fermeture de l'épure."
            MsgBox(tt, vbOKOnly + vbExclamation, "                                                 Avertissement.")
            Exit Sub
        End If
        'On clique ici sur > Dessiner ...
        mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"
        'zone pas globale comme flagMéri dans cadran polaire
        If Abs(Longitude) <= 0.17453292519943278 Then
            ' The caption depends on the absolute value of Longitude against a fixed threshold, so
            ' east and west longitudes are treated alike. For example, Longitude -0.1 gives the
            ' Universal Time caption and 0.2 gives the local mean time caption. The two tests are
            ' complementary, so exactly one of them runs.
            mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
        End If
        If Abs(Longitude) > 0.17453292519943278 Then
            mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
        End If

        'ordre des menus de l'épure.
        'flagDisplay_1
        'flagDisplay_2
        'flagDisplay_3
        'flagDisplay_4
        'flagDisplay_5 cadran + termes babyloniques
        'flagDisplay_6 cadran + termes italiques
        'flagDisplay_7
        'flagDisplay_8

        flagDisplay_5 = True
        ' Slot 5 becomes active and the done markers of every other slot listed above are cleared.
        ' flagDisplay_5_fait itself is left as it was.
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False
        ' flagHeuresBabyloniques is set before FILTRERlaTable is called, so the filter runs with
        ' the Babylonian mode already on. flagTablesTBI is raised only after filtering.
        flagHeuresBabyloniques = True
        FILTRERlaTable()
        flagTablesTBI = True
        ' Every other picture box is hidden and disabled, picTable and picItaliques included, so
        ' picBabyloniques is the only one visible once it is shown below.
        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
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
        picCH.Visible = False
        picCH.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False
        ' Each caption is put in its "Effacer" form to match the flag set True next to it. The
        ' toggle handlers read these captions to decide their next state, so each caption and its
        ' flag must be changed together.
        mnuBabyloniques.Text = "Effacer les heures babyloniques"
        'cette variable flagTrameBabyloniques détermine l'effacement des cercles et droites horaires
        flagTrameBabyloniques = True
        mnuTrameBabyloniques.Text = "Effacer les cercles et les droites horaires"
        'dessin des droites horaires blanches dans le clic
        mnuTrameBabyloniques.Enabled = True
        'cette variable flagSolsticesBabyloniques détermine l'effacement de deux solstices
        flagCleanSolsticesBabyloniques = True
        'donc on efface deux solstices.
        mnuEffacerSolsticesBabyloniques.Text = "Effacer les courbes des solstices"
        'dessin des droites horaires blanches dans le clic
        mnuEffacerSolsticesBabyloniques.Enabled = True
        ' The erase-dial command is enabled only here, after the prerequisites have passed, so the
        ' Babylonian view can be dropped back to the raw dial.
        mnuEffacerCadranBabyloniques.Enabled = True

        'Pour actualiser et afficher l'heure maximale
        picBabyloniques.Enabled = True
        picBabyloniques.Visible = True
        ' PicTableParamètres runs after picBabyloniques is made visible and before Refresh, so the
        ' repaint that Refresh triggers uses the parameters it has just set.
        PicTableParamètres()
        picBabyloniques.Refresh()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Shows or hides the hour circles and hour lines on the Babylonian view. No readiness check is
    ''' made, and the current state is taken only from the caption of mnuTrameBabyloniques.
    ''' </summary>
    Private Sub mnuTrameBabyloniques_Click(sender As Object, e As EventArgs) Handles mnuTrameBabyloniques.Click
        g.Dispose()
        'si l'épure n'existe pas,
        'si la table des heures HTU n'est pas calculée
        'pas besoin de condition pour afficher le cadran

        flagDisplay_5 = True
        ' This handler reasserts slot 5 the same way the draw handler does, so the repaint below
        ' stays on the Babylonian view.
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False

        ' Unlike in the draw handler, picTable is not in this hide list.
        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
        picBase.Visible = False
        picBase.Enabled = False
        picMéridienne.Visible = False
        picMéridienne.Enabled = False
        picFocus.Visible = False
        picFocus.Enabled = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picCH.Visible = False
        picCH.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        'Pour actualiser et afficher l'été et l'hiver
        'si les tables sont calculées

        mnuTrameBabyloniques.Enabled = True
        ' The caption holds the toggle state. "Dessiner…" means the grid is currently hidden, so
        ' the click sets flagTrameBabyloniques True and shows "Effacer…". Any other caption leads
        ' to "Dessiner…" with the flag False. After mnuDessinerBabyloniques the caption is
        ' "Effacer…", so the first click here hides the grid and the second click shows it again.
        If mnuTrameBabyloniques.Text = "Dessiner les cercles et les droites horaires" Then
            mnuTrameBabyloniques.Text = "Effacer les cercles et les droites horaires"
            flagTrameBabyloniques = True
        Else
            ' Of the two assignments, the second one decides the final caption, which is
            ' "Dessiner…".
            mnuTrameBabyloniques.Text = "Effacer les cercles et les droites horaires"
            mnuTrameBabyloniques.Text = "Dessiner les cercles et les droites horaires"
            flagTrameBabyloniques = False
        End If
        ' The view is repainted with the new value of flagTrameBabyloniques. PicTableParamètres is
        ' called first, as in the draw handler.
        picBabyloniques.Enabled = True
        picBabyloniques.Visible = True
        PicTableParamètres()
        picBabyloniques.Refresh()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Shows or hides the two solstice curves on the Babylonian view, with the same caption-driven
    ''' toggle as the grid handler but stored in flagCleanSolsticesBabyloniques.
    ''' </summary>
    Private Sub mnuEffacerSolsticesBabyloniques_Click(sender As Object, e As EventArgs) Handles mnuEffacerSolsticesBabyloniques.Click
        g.Dispose()
        'si l'épure n'existe pas,
        'si la table des heures HTU n'est pas calculée
        'pas besoin de condition pour afficher le cadran

        flagDisplay_5 = True
        ' The same slot-5 reset as in the other Babylonian handlers.
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False

        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
        picBase.Visible = False
        picBase.Enabled = False
        picMéridienne.Visible = False
        picMéridienne.Enabled = False
        picFocus.Visible = False
        picFocus.Enabled = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picCH.Visible = False
        picCH.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        'Pour actualiser et afficher l'été et l'hiver
        'si les tables sont calculées

        mnuTrameBabyloniques.Enabled = True
        ' The caption "Dessiner les courbes des solstices" means the curves are currently erased,
        ' so the click sets flagCleanSolsticesBabyloniques True and switches the caption back to
        ' "Effacer…". From the state left by mnuDessinerBabyloniques (flag True, "Effacer…"), the
        ' first click sets the flag to False.
        If mnuEffacerSolsticesBabyloniques.Text = "Dessiner les courbes des solstices" Then
            mnuEffacerSolsticesBabyloniques.Text = "Effacer les courbes des solstices"
            flagCleanSolsticesBabyloniques = True
        Else
            mnuEffacerSolsticesBabyloniques.Text = "Effacer les courbes des solstices"
            mnuEffacerSolsticesBabyloniques.Text = "Dessiner les courbes des solstices"
            flagCleanSolsticesBabyloniques = False
        End If
        ' The repaint follows the same order as the other handlers: make the box visible, set the
        ' parameters, then Refresh.
        picBabyloniques.Enabled = True
        picBabyloniques.Visible = True
        PicTableParamètres()
        picBabyloniques.Refresh()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Leaves the Babylonian view and returns to the raw dial. Every Babylonian flag, caption and
    ''' enabled state goes back to what mnuDessinerBabyloniques expects to find, and picBase is
    ''' redrawn.
    ''' </summary>
    Private Sub mnuEffacerCadranBabyloniques_Click(sender As Object, e As EventArgs) Handles mnuEffacerCadranBabyloniques.Click
        g.Dispose()
        'si l'épure n'existe pas,
        'si la table des heures HTU n'est pas calculée
        'pas besoin de condition pour afficher le cadran
        flagDisplay_5 = False
        ' Slot 5 is switched off. The done markers of slots 2 to 4 and 6 to 8 are cleared, and the
        ' markers of slots 1 and 5 are left unchanged.
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False

        ' picBase is missing from this hide list because it is shown again at the end. picTable is
        ' also left as it was.
        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
        picMéridienne.Visible = False
        picMéridienne.Enabled = False
        picFocus.Visible = False
        picFocus.Enabled = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picCH.Visible = False
        picCH.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False


        'la trame
        flagTrameBabyloniques = False
        ' The grid flag goes to False, the caption returns to "Effacer…" and the menu is disabled.
        ' The menu stays unusable until mnuDessinerBabyloniques enables it again with the flag
        ' True.
        mnuTrameBabyloniques.Text = "Effacer les cercles et les droites horaires"
        mnuTrameBabyloniques.Enabled = False
        'les deux courbes des solstices.
        flagCleanSolsticesBabyloniques = False
        ' The solstice toggle gets the same treatment: flag False, "Effacer…" caption, menu
        ' disabled.
        mnuEffacerSolsticesBabyloniques.Text = "Effacer les courbes des solstices"
        mnuEffacerSolsticesBabyloniques.Enabled = False
        'Le cadran et le gnomon.
        mnuEffacerCadranBabyloniques.Enabled = False
        'L'état initial est prêt à recevoir les heures babyloniques.
        mnuBabyloniques.Text = "Dessiner les heures babyloniques"
        ' The mode flag is cleared and the caption reverts to "Dessiner…", so a later draw starts
        ' from a clean state. picBabyloniques is then hidden.
        flagHeuresBabyloniques = False
        picBabyloniques.Enabled = False
        picBabyloniques.Visible = False

        ' picBase is made visible and CadranBrutParamètres is called before Refresh, so the raw
        ' dial repaints with fresh parameters.
        picBase.Enabled = True
        picBase.Visible = True
        CadranBrutParamètres()
        picBase.Refresh()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the Italian-hour view. It mirrors mnuDessinerBabyloniques but uses slot 6,
    ''' flagHeuresItaliques and picItaliques, and hides picBabyloniques instead. The same three
    ''' guards let it through only when both the raw data and the table are ready.
    ''' </summary>
    Private Sub mnuDessinerItaliques_Click(sender As Object, e As EventArgs) Handles mnuDessinerItaliques.Click
        g.Dispose()
        'l'épure existe mais pas dans le bon ordre
        If Not flagDonnéesBrutes And FlagCalculTableOk = True Then
            ' The raw data is missing and the table is computed: the same precedence reading as in
            ' the Babylonian handler applies.
            tt = "                    Pour activer cette commande.           " & vbCrLf
            tt = tt & "                                    Cliquer sur:" & vbCrLf
            tt = tt & " > Le cadran > Dessiner les données brutes du cadran.                 "
            MsgBox(tt, vbOKOnly + vbExclamation, "                                                   Avertissement.")
            Exit Sub
        End If
        If Not flagDonnéesBrutes And FlagCalculTableOk = False Then
            ' Both prerequisites are missing, so the steps are listed in the order they must be
            ' done.
            tt = "                    Pour activer cette commande.           " & vbCrLf
            tt = tt & "                                    Cliquer sur:" & vbCrLf
            tt = tt & " > Le cadran > Dessiner les données brutes du cadran.                 " & vbCrLf
            tt = tt & "      Ensuite vous devez paramètrer la table du cadran." & vbCrLf
            tt = tt & "                                    Cliquer sur:" & vbCrLf
            tt = tt & "  > La table du cadran > Paramètrer la table du cadran." & vbCrLf & vbCrLf
            tt = tt & "NB: Pour mettre à jour les coordonnées polaires du tableau 3,       relancez le calcul des heures temporaires, babyloniques et        italiques à la fermeture de l'épure."
            MsgBox(tt, vbOKOnly + vbExclamation, "                                                   Avertissement.")
            Exit Sub
        End If
        If flagDonnéesBrutes And FlagCalculTableOk = False Then
            ' The raw data is present and only the table parameters are missing.
            tt = "                    Pour activer cette commande,           " & vbCrLf
            tt = tt & "        vous devez paramètrer la table du cadran." & vbCrLf
            tt = tt & "                                  Cliquer sur:" & vbCrLf
            tt = tt & "> La table du cadran > Paramètrer la table du cadran." & vbCrLf & vbCrLf
            tt = tt & "NB: Pour mettre à jour les coordonnées polaires du tableau 3,       relancez le calcul des heures temporaires, babyloniques et        italiques à la fermeture de l'épure."
            MsgBox(tt, vbOKOnly + vbExclamation, "                                                 Avertissement.")
            Exit Sub
        End If
        'On clique ici sur > Dessiner ...
        mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"
        'zone pas globale comme flagMéri dans cadran polaire
        If Abs(Longitude) <= 0.17453292519943278 Then
            ' The caption is chosen from the absolute value of Longitude with the same threshold
            ' as the Babylonian handler. Exactly one of the two branches runs.
            mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
        End If
        If Abs(Longitude) > 0.17453292519943278 Then
            mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
        End If

        'ordre des menus de l'épure.
        'flagDisplay_1
        'flagDisplay_2
        'flagDisplay_3
        'flagDisplay_4
        'flagDisplay_5
        'flagDisplay_6 cadran + termes italiques
        'flagDisplay_7
        'flagDisplay_8

        flagDisplay_6 = True
        ' Slot 6 becomes active and the other slots' done markers are cleared. flagDisplay_6_fait
        ' is left untouched.
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False

        ' The Italian mode is set before FILTRERlaTable runs, and flagTablesTBI is raised after
        ' it.
        flagHeuresItaliques = True
        FILTRERlaTable()
        flagTablesTBI = True
        ' The hide list includes picBabyloniques and picTable, so only picItaliques is visible
        ' once it is shown below.
        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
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
        picCH.Visible = False
        picCH.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        ' The captions are put in their "Effacer" form alongside flags set True. The Italian
        ' toggle handlers read the captions to choose their next state.
        mnuItaliques.Text = "Effacer les heures italiques"
        'cette variable flagTrameItaliques détermine l'effacement des cercles et droites horaires
        flagTrameItaliques = True
        mnuTrameItaliques.Text = "Effacer les cercles et les droites horaires"
        'dessin des droites horaires blanches dans le clic
        mnuTrameItaliques.Enabled = True
        'cette variable flagSolsticesItaliques détermine l'effacement de deux solstices
        flagCleanSolsticesItaliques = True
        'donc on efface deux solstices.
        mnuEffacerSolsticesItaliques.Text = "Effacer les courbes des solstices"
        'dessin des droites horaires blanches dans le clic
        mnuEffacerSolsticesItaliques.Enabled = True
        ' The erase-dial command for the Italian view is enabled only after the prerequisites have
        ' passed.
        mnuEffacerCadranItaliques.Enabled = True
        'Pour actualiser et afficher l'heure maximale
        picItaliques.Enabled = True
        picItaliques.Visible = True
        ' The parameters are set after the box is visible and before Refresh triggers the repaint.
        PicTableParamètres()
        picItaliques.Refresh()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Shows or hides the hour circles and lines on the Italian view. The current state is read
    ''' from the caption of mnuTrameItaliques, and no readiness check is made.
    ''' </summary>
    Private Sub mnuTrameItaliques_Click(sender As Object, e As EventArgs) Handles mnuTrameItaliques.Click
        g.Dispose()
        'si l'épure n'existe pas,
        'si la table des heures HTU n'est pas calculée
        'pas besoin de condition pour afficher le cadran

        flagDisplay_6 = True
        ' Reasserts slot 6 as the active display.
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False

        ' picTable is not hidden here, unlike in the draw handler.
        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
        picBase.Visible = False
        picBase.Enabled = False
        picMéridienne.Visible = False
        picMéridienne.Enabled = False
        picFocus.Visible = False
        picFocus.Enabled = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picCH.Visible = False
        picCH.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Enabled = False
        picBabyloniques.Visible = False

        'Pour actualiser et afficher l'été et l'hiver
        'si les tables sont calculées

        mnuTrameItaliques.Enabled = True
        ' "Dessiner…" means the grid is currently hidden, so the click shows it
        ' (flagTrameItaliques True, caption "Effacer…"). Any other caption leads to the flag False
        ' with "Dessiner…". Starting from the draw handler's state, the first click hides the
        ' grid.
        If mnuTrameItaliques.Text = "Dessiner les cercles et les droites horaires" Then
            mnuTrameItaliques.Text = "Effacer les cercles et les droites horaires"
            flagTrameItaliques = True
        Else
            ' The second assignment decides the final caption.
            mnuTrameItaliques.Text = "Effacer les cercles et les droites horaires"
            mnuTrameItaliques.Text = "Dessiner les cercles et les droites horaires"
            flagTrameItaliques = False
        End If
        ' The Italian view is repainted with the new grid flag.
        picItaliques.Enabled = True
        picItaliques.Visible = True
        PicTableParamètres()
        picItaliques.Refresh()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Shows or hides the two solstice curves on the Italian view, using the caption of
    ''' mnuEffacerSolsticesItaliques as the state and flagCleanSolsticesItaliques as the value the
    ''' drawing reads.
    ''' </summary>
    Private Sub mnuEffacerSolsticesItaliques_Click(sender As Object, e As EventArgs) Handles mnuEffacerSolsticesItaliques.Click
        g.Dispose()
        'si l'épure n'existe pas,
        'si la table des heures HTU n'est pas calculée
        'pas besoin de condition pour afficher le cadran

        flagDisplay_6 = True
        ' The same slot-6 reset as in the other Italian handlers.
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False

        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
        picBase.Visible = False
        picBase.Enabled = False
        picMéridienne.Visible = False
        picMéridienne.Enabled = False
        picFocus.Visible = False
        picFocus.Enabled = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picCH.Visible = False
        picCH.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Enabled = False
        picBabyloniques.Visible = False

        'Pour actualiser et afficher l'été et l'hiver
        'si les tables sont calculées

        mnuTrameItaliques.Enabled = True
        ' A "Dessiner…" caption means the curves are erased, so the click sets the flag True and
        ' shows "Effacer…". Otherwise the flag becomes False and the caption becomes "Dessiner…".
        If mnuEffacerSolsticesItaliques.Text = "Dessiner les courbes des solstices" Then
            mnuEffacerSolsticesItaliques.Text = "Effacer les courbes des solstices"
            flagCleanSolsticesItaliques = True
        Else
            mnuEffacerSolsticesItaliques.Text = "Effacer les courbes des solstices"
            mnuEffacerSolsticesItaliques.Text = "Dessiner les courbes des solstices"
            flagCleanSolsticesItaliques = False
        End If
        ' Repaints in the usual order: make visible, set parameters, then Refresh.
        picItaliques.Enabled = True
        picItaliques.Visible = True
        PicTableParamètres()
        picItaliques.Refresh()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Leaves the Italian view for the raw dial. It resets the Italian flags, captions and enabled
    ''' states to what mnuDessinerItaliques expects, then redraws picBase.
    ''' </summary>
    Private Sub mnuEffacerCadranItaliques_Click(sender As Object, e As EventArgs) Handles mnuEffacerCadranItaliques.Click
        g.Dispose()
        'si l'épure n'existe pas,
        'si la table des heures HTU n'est pas calculée
        'pas besoin de condition pour afficher le cadran
        flagDisplay_6 = False
        ' Slot 6 is switched off. The done markers of slots 2 to 5, 7 and 8 are cleared, and slot
        ' 1's marker is left unchanged.
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False

        ' picBase is left out of this list because it is shown at the end, and picTable is not
        ' touched.
        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
        picMéridienne.Visible = False
        picMéridienne.Enabled = False
        picFocus.Visible = False
        picFocus.Enabled = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picCH.Visible = False
        picCH.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Enabled = False
        picBabyloniques.Visible = False

        mnuTrameItaliques.Enabled = True
        'la trame
        flagTrameItaliques = False
        mnuTrameItaliques.Text = "Effacer les cercles et les droites horaires"
        ' The menu ends up disabled, because this line overrides the Enabled = True a few lines
        ' above. The grid flag is False and its caption is in the "Effacer" form.
        mnuTrameItaliques.Enabled = False
        'les deux courbes des solstices.
        flagCleanSolsticesItaliques = False
        mnuEffacerSolsticesItaliques.Text = " Effacer les courbes des solstices"
        mnuEffacerSolsticesItaliques.Enabled = False
        'Le cadran et le gnomon.
        mnuEffacerCadranItaliques.Enabled = False
        'L'état initial est prêt à recevoir les heures Italiques.
        mnuItaliques.Text = "Dessiner les heures italiques"
        ' The Italian mode flag is cleared and picItaliques is hidden, so the caption "Dessiner
        ' les heures italiques" matches the state.
        flagHeuresItaliques = False
        picItaliques.Enabled = False
        picItaliques.Visible = False
        'L'état initial est prêt à recevoir les données brutes.

        picBase.Enabled = True
        ' picBase is shown, its parameters are recomputed by CadranBrutParamètres, and then it is
        ' repainted.
        picBase.Visible = True
        CadranBrutParamètres()
        picBase.Refresh()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the whole-year sidereal-hour view. It returns silently when the sidereal hours have
    ''' not been computed. When they have, it still needs the raw data and shows a warning
    ''' otherwise.
    ''' </summary>
    Private Sub mnuAnnée_Click(sender As Object, e As EventArgs) Handles mnuAnnée.Click
        If Not flagHeuresSidéralesFait Then
            Exit Sub
        End If
        'Il faut avoir tout enlevé pour afficher les heures sidérales
        If Not flagDonnéesBrutes Then
            ' This is the only readiness message here. The table state, FlagCalculTableOk, is not
            ' checked in this handler.
            tt = "             Pour activer cette commande cliquer sur :                     "
            tt = tt & " > Le cadran > Dessiner les données brutes du cadran."
            MsgBox(tt, vbOKOnly + vbExclamation, "                                                Avertissement.")
            Exit Sub
        End If

        ' Resets the focus captions with the same Longitude threshold as the other draw handlers.
        mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"
        If Abs(Longitude) <= 0.17453292519943278 Then
            mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
        End If
        If Abs(Longitude) > 0.17453292519943278 Then
            mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
        End If


        'flagDisplay_1
        'flagDisplay_2
        'flagDisplay_3
        'flagDisplay_4
        'flagDisplay_5 cadran + termes babyloniques
        'flagDisplay_6 cadran + termes italiques
        'flagDisplay_7
        'flagDisplay_8
        'Dans le cas des heures sidérales, le menu Années est créé,
        'mais c'est le cadran puis l'été qui sont en 7, les droites HS puis l'hiver qui sont en 8 et les justifications en 9

        flagDisplay_7 = True
        ' As the comment above says, the sidereal view uses slot 7. All other slots' done markers
        ' are cleared, including slot 8, which holds the sidereal lines and winter.
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_8_fait = False

        ' Makes the season choices and the erase commands of the sidereal view usable, so the
        ' other handlers in this group can be reached from the menu.
        mnuHiverPrintemps.Enabled = True
        mnuHiverPrintemps.Visible = True
        mnuEtéAutomne.Enabled = True
        mnuEtéAutomne.Visible = True
        mnuEffacerCadre.Enabled = True
        mnuEffacerCadre.Visible = True
        mnuEffacerMéridienne.Enabled = True
        mnuEffacerMéridienne.Enabled = True
        mnuEffacerSolsticesSidérales.Enabled = True
        mnuEffacerSolsticesSidérales.Visible = True
        mnuEffacerSidérales.Enabled = True
        mnuEffacerSidérales.Visible = True

        ' picHS is missing from this hide list because it is shown below.
        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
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
        picCH.Visible = False
        picCH.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False


        'Pour actualiser et afficher l'été et l'hiver
        'Si l'hiver et l'été ont été supprimés.
        flagHSEpure1 = False
        ' flagHSEpure3 selects the whole-year drawing. The winter and summer handlers set
        ' flagHSEpure1 or flagHSEpure2 instead. Each handler raises one of the three flags and
        ' clears the other two.
        flagHSEpure2 = False
        flagHSEpure3 = True
        flagHSEffacerCadre = False
        ' The frame caption holds its state: "Dessiner le cadre" means the frame is currently
        ' erased, so flagHSEffacerCadre becomes True. The False set just before is overwritten in
        ' either case.
        If mnuEffacerCadre.Text = "Dessiner le cadre" Then
            flagHSEffacerCadre = True
        Else
            flagHSEffacerCadre = False
        End If
        ' Each dial-type block below applies the same caption test. If several type flags are
        ' True, the result is the same. If none is True, flagHSEffacerMéridienne keeps whatever
        ' value it had before.
        If flagSud = True Then
            If mnuEffacerMéridienne.Text = "Dessiner la méridienne" Then
                flagHSEffacerMéridienne = True
            Else
                flagHSEffacerMéridienne = False
            End If
        End If
        If flagMéridional = True Then
            If mnuEffacerMéridienne.Text = "Dessiner la méridienne" Then
                flagHSEffacerMéridienne = True
            Else
                flagHSEffacerMéridienne = False
            End If
        End If
        If flagMatinSoir = True Then
            If mnuEffacerMéridienne.Text = "Dessiner la méridienne" Then
                flagHSEffacerMéridienne = True
            Else
                flagHSEffacerMéridienne = False
            End If
        End If
        If flag2PlagesHr = True Then
            If mnuEffacerMéridienne.Text = "Dessiner la méridienne" Then
                flagHSEffacerMéridienne = True
            Else
                flagHSEffacerMéridienne = False
            End If
        End If
        If flagSeptentrional = True Then
            If mnuEffacerMéridienne.Text = "Dessiner la méridienne" Then
                flagHSEffacerMéridienne = True
            Else
                flagHSEffacerMéridienne = False
            End If
        End If
        If flagAustral = True Then
            If mnuEffacerMéridienne.Text = "Dessiner la méridienne" Then
                flagHSEffacerMéridienne = True
            Else
                flagHSEffacerMéridienne = False
            End If
        End If
        ' flagHSEffacerSolsticesInac is always raised. The solstice flag uses the opposite sense
        ' from the frame flag: a "Dessiner…" caption gives False, and any other caption gives
        ' True.
        flagHSEffacerSolsticesInac = True
        If mnuEffacerSolsticesSidérales.Text = "Dessiner les courbes des solstices" Then
            flagHSEffacerSolstices = False
        Else
            flagHSEffacerSolstices = True
        End If

        ' The caption-derived flags are all set before HSTableParamètres and Refresh, so the first
        ' repaint already reflects them.
        picHS.Enabled = True
        picHS.Visible = True
        HSTableParamètres()
        picHS.Refresh()
        g.Dispose()
        ' Only septentrional and austral dials get this note. It appears after the repaint, so the
        ' message box shows with the drawing already updated.
        If flagSeptentrional = True Or flagAustral = True Then
            tt = "Sur l'épure, les droites sidérales sont dessinées d'un bord à l'autre du cadre." & vbCrLf
            tt = tt & "Sur le cadran, il faut limiter le dessin des droites sidérales entre la courbe du solstice d'été et la ligne d'horizon passant par le style droit."
            MsgBox(tt, vbOKOnly + vbInformation, "Information pour la réalisation du cadran.")
        End If
        lblCadranType.Text = "Heures sidérales."
        ' Centres the label horizontally on the form. For example, a form Width of 1000 and a
        ' PreferredWidth of 200 give 500 - 100 = 400.
        lblCadranType.Left = CInt(Me.Width / 2) - lblCadranType.PreferredWidth / 2
        lblCadranType.ForeColor = System.Drawing.Color.DodgerBlue
        lblCadranType.Enabled = True
        lblCadranType.Visible = True
    End Sub

    ''' <summary>
    ''' Draws the winter and spring half of the sidereal view. It needs only
    ''' flagHeuresSidéralesFait, with no raw-data check.
    ''' </summary>
    Private Sub mnuHiverPrintemps_Click(sender As Object, e As EventArgs) Handles mnuHiverPrintemps.Click
        If Not flagHeuresSidéralesFait Then
            Exit Sub
        End If
        flagDisplay_7 = True
        ' Stays on slot 7 and clears the other slots' done markers, like the whole-year handler.
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_8_fait = False

        ' These two captions are reset to their "Dessiner" form each time a season is chosen.
        mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen"
        mnuDessinerLégale.Text = "Dessiner l'heure légale"

        ' picHS is left out of the hide list because it is shown below.
        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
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
        picCH.Visible = False
        picCH.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        'Pour actualiser et afficher l'été et l'hiver
        'faire deux options initiales, hiver ou été

        picHS.Enabled = True
        picHS.Visible = True
        HSTableParamètres()
        picHS.Refresh()
        g.Dispose()

        ' Winter and spring is selected by flagHSEpure1 alone, and the other two epure flags are
        ' cleared.
        flagHSEpure1 = True
        flagHSEpure2 = False
        flagHSEpure3 = False

        ' The same construction note as in the whole-year handler, for septentrional or austral
        ' dials only.
        If flagSeptentrional = True Or flagAustral = True Then
            tt = "Sur l'épure, les droites sidérales sont dessinées d'un bord à l'autre du cadre." & vbCrLf
            tt = tt & "Sur le cadran, il faut limiter le dessin des droites sidérales entre la courbe du solstice d'été et la ligne d'horizon passant par le style droit."
            MsgBox(tt, vbOKOnly + vbInformation, "Information pour la réalisation du cadran.")
        End If
        lblCadranType.Text = "Heures siderales: hiver et printemps."
        ' The label is centred with the same formula as in mnuAnnée_Click.
        lblCadranType.Left = CInt(Me.Width / 2) - lblCadranType.PreferredWidth / 2
        lblCadranType.ForeColor = System.Drawing.Color.DodgerBlue
        lblCadranType.Enabled = True
        lblCadranType.Visible = True

        ' This second repaint runs after the epure flags and the label have changed, so the
        ' drawing matches the winter and spring selection.
        picHS.Refresh()

    End Sub

    ''' <summary>
    ''' Draws the summer and autumn half of the sidereal view. It mirrors mnuHiverPrintemps_Click,
    ''' but raises flagHSEpure2 instead.
    ''' </summary>
    Private Sub mnuEtéAutomne_Click(sender As Object, e As EventArgs) Handles mnuEtéAutomne.Click
        If Not flagHeuresSidéralesFait Then
            Exit Sub
        End If
        flagDisplay_7 = True
        ' Slot 7 stays active, and all other slots' done markers are cleared.
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_8_fait = False

        ' The same caption resets as in the winter handler.
        mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen"
        mnuDessinerLégale.Text = "Dessiner l'heure légale"

        ' Every box except picHS is hidden before the sidereal box is shown.
        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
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
        picCH.Visible = False
        picCH.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        picHS.Enabled = True
        picHS.Visible = True
        ' Here HSTableParamètres is followed directly by the first repaint, which happens before
        ' flagHSEpure2 is raised.
        HSTableParamètres()
        g.Dispose()
        picHS.Refresh()

        ' Summer and autumn is selected by flagHSEpure2, and the other two epure flags are
        ' cleared.
        flagHSEpure1 = False
        flagHSEpure2 = True
        flagHSEpure3 = False

        ' The note for septentrional or austral dials is shown once the view has been drawn.
        If flagSeptentrional = True Or flagAustral = True Then
            tt = "Sur l'épure, les droites sidérales sont dessinées d'un bord à l'autre du cadre." & vbCrLf
            tt = tt & "Sur le cadran, il faut limiter le dessin des droites sidérales entre la courbe du solstice d'été et la ligne d'horizon passant par le style droit."
            MsgBox(tt, vbOKOnly + vbInformation, "Information pour la réalisation du cadran.")
        End If
        lblCadranType.Text = "Heures siderales: été et automne."
        ' The label is centred from the form width and the label's preferred width.
        lblCadranType.Left = CInt(Me.Width / 2) - lblCadranType.PreferredWidth / 2
        lblCadranType.ForeColor = System.Drawing.Color.DodgerBlue
        lblCadranType.Enabled = True
        lblCadranType.Visible = True

        ' The final repaint picks up flagHSEpure2 and the new label, so the view shows the summer
        ' and autumn selection.
        picHS.Refresh()

    End Sub

End Class
