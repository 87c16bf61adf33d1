' Handles the menu commands of the form that draws an inaccessible dial: each handler toggles one
' drawing option, sets the shared flags that the drawing routines read, hides the other picture
' boxes and shows one, then calls CadranParamètres or MéridienneParamètres and refreshes the box
' it showed. Menu captions double as state: a handler compares its item's Text with a fixed French
' string to choose between drawing and erasing, then writes the opposite caption, so these strings
' must match exactly in every handler that reads or resets them. Most commands refuse to run until
' flagDonnéesBrutes is set. Every handler sets flagDisplay_1 and clears the seven
' flagDisplay_n_fait flags before redrawing, and Abs comes from the System.Math import.
Imports System.Math

Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Switches the base dial between drawing circles and drawing pastilles, and redraws it on
    ''' picBaseInaccessible.
    ''' </summary>
    Private Sub mnuPastilles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPastilles.Click
        ' The raw dial data must be drawn first; without it the user gets a warning and nothing
        ' changes.
        If Not flagDonnéesBrutes Then
            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "
            tt = tt & "avant d'activer cette commande."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
            Exit Sub
        End If
        ' All display steps are marked as not done, so the next redraw starts from the first step.
        flagDisplay_1 = True
        flagDisplay_1_fait = False

        flagDisplay_2_fait = False

        flagDisplay_3_fait = False

        flagDisplay_4_fait = False

        flagDisplay_5_fait = False

        flagDisplay_6_fait = False

        flagDisplay_7_fait = False


        ' Every other view is hidden here, and picBaseInaccessible is shown again only inside the
        ' branches below.
        picMéridienne.Enabled = False
        picMéridienne.Visible = False

        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False

        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False

        picCooHori.Visible = False
        picCooHori.Enabled = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False

        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Visible = False
        picItaliques.Enabled = False

        ' The caption tells which mode is active: if it still offers pastilles, the circles are
        ' showing and the pastilles are now turned on.
        If mnuPastilles.Text = "Remplacer les cercles par des pastilles" Then
            mnuPastilles.Text = "Remplacer les pastilles par les cercles"
            ' The circle replacement command is disabled while pastilles are in use.
            mnuRemplacerCerclesInac.Enabled = False


            ' Redraws unless both focus flags are set. For example, flagFocusMéri True and
            ' flagFocusLégal False gives Not True Or Not False, which is True, so the dial is
            ' redrawn.
            If Not flagFocusMéri Or Not flagFocusLégal Then
                flagBaCercles = False
                flagPastilles = True
                ' flagBaCercles and flagPastilles are set before CadranParamètres runs, so it
                ' draws with the new mode.
                CadranParamètres()
                picBaseInaccessible.Visible = True
                picBaseInaccessible.Enabled = True
                picBaseInaccessible.Refresh()
                g.Dispose()
                ' Leaving here keeps the second test below from seeing the caption just written
                ' and toggling it straight back.
                Exit Sub
            End If
        End If


        ' Returns to circles. When both focus flags are set, the first block does not exit, so
        ' control reaches this test with the caption it just changed; the caption flips back, the
        ' circle command is re-enabled, and nothing is redrawn.
        If mnuPastilles.Text = "Remplacer les pastilles par les cercles" Then
            mnuPastilles.Text = "Remplacer les cercles par des pastilles"
            mnuRemplacerCerclesInac.Enabled = True

            If Not flagFocusMéri Or Not flagFocusLégal Then
                flagBaCercles = False
                flagPastilles = False
                CadranParamètres()
                picBaseInaccessible.Visible = True
                picBaseInaccessible.Enabled = True
                picBaseInaccessible.Refresh()
                g.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Toggles the mean time meridian on the base dial, using the item's caption to choose between
    ''' drawing and erasing.
    ''' </summary>
    Private Sub mnuDessinerMéridienneTMinac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDessinerMéridienneTMinac.Click
        If Not flagDonnéesBrutes Then
            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "
            tt = tt & "avant d'activer cette commande."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
            Exit Sub
        End If
        flagDisplay_1 = True
        flagDisplay_1_fait = False

        flagDisplay_2_fait = False

        flagDisplay_3_fait = False

        flagDisplay_4_fait = False

        flagDisplay_5_fait = False

        flagDisplay_6_fait = False

        flagDisplay_7_fait = False


        picMéridienne.Visible = False
        picMéridienne.Enabled = False

        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False

        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False

        picCooHori.Visible = False
        picCooHori.Enabled = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False

        picStyle.Visible = False
        picStyle.Enabled = False

        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        If mnuDessinerMéridienneTMinac.Text = "Dessiner la méridienne de temps moyen" Then

            mnuDessinerMéridienneTMinac.Text = "Effacer la méridienne de temps moyen"

            ' Clearing FlagEffacerMéridienneTM lets the meridian be drawn, and the focus command
            ' becomes available only while the meridian is shown.
            FlagEffacerMéridienneTM = False

            mnuFocusMéridienneTMinac.Enabled = True

            picBaseInaccessible.Visible = True
            picBaseInaccessible.Enabled = True

            CadranParamètres()

            picBaseInaccessible.Refresh()
            g.Dispose()

            Exit Sub
        End If

        ' On erase, the minutes and focus captions are reset to their starting text, so those
        ' toggles begin in their draw state next time.
        If mnuDessinerMéridienneTMinac.Text = "Effacer la méridienne de temps moyen" Then
            mnuDessinerMéridienneTMinac.Text = "Dessiner la méridienne de temps moyen"
            mnuDessinerMinutes.Text = "Dessiner les droites horaires des minutes sur la plage de la méridienne"
            mnuFocusMéridienneTMinac.Text = "Focus sur la méridienne de temps moyen"

            FlagEffacerMéridienneTM = True
            mnuFocusMéridienneTMinac.Enabled = False

            ' The birthday command comes back only if it has been drawn before.
            If flagAnniversaireFait Then mnuAnniversaireInac.Enabled = True

            ' The base dial options blocked during the meridian focus are made available again.
            mnuRemplacerCerclesInac.Enabled = True
            mnuDécliCouleur.Enabled = True
            mnuPastilles.Enabled = True

            picBaseInaccessible.Visible = True
            picBaseInaccessible.Enabled = True

            CadranParamètres()

            picBaseInaccessible.Refresh()
            g.Dispose()

            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Toggles the minute hour lines drawn on the meridian view; it has no raw data check and is
    ''' enabled by mnuFocusMéridienneTMinac when focus starts and disabled when focus ends.
    ''' </summary>
    Private Sub mnuDessinerMinutes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDessinerMinutes.Click
        flagDisplay_1 = True
        flagDisplay_1_fait = False

        flagDisplay_2_fait = False

        flagDisplay_3_fait = False

        flagDisplay_4_fait = False

        flagDisplay_5_fait = False

        flagDisplay_6_fait = False

        flagDisplay_7_fait = False

        g.Dispose()

        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False

        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False

        picCooHori.Visible = False
        picCooHori.Enabled = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False
        ' The base dial is hidden as well, because the minute lines are drawn on picMéridienne.
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False

        picStyle.Visible = False
        picStyle.Enabled = False

        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        ' The local time label depends on the size of Longitude against a fixed threshold:
        ' Longitude of -0.05 gives an absolute value at or below it and selects "Temps Universel",
        ' while 0.3 exceeds it and selects the local mean time label. The two tests are
        ' complementary, so exactly one applies.
        If Abs(Longitude) <= 0.17453292519943278 Then
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"
        End If
        If Abs(Longitude) > 0.17453292519943278 Then
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"
        End If

        ' Drawing the minutes disables the frame erase command and the base dial options; both
        ' branches keep flagFocusMéri True and flagFocusLégal False, differing only in
        ' flagDessinerMinutes.
        If mnuDessinerMinutes.Text = "Dessiner les droites horaires des minutes sur la plage de la méridienne" Then
            mnuDessinerMinutes.Text = "Effacer les droites horaires des minutes sur la plage de la méridienne"

            mnuEffacerCadreTrame.Enabled = False

            mnuDessinerMéridienneTMinac.Enabled = False
            mnuRemplacerCerclesInac.Enabled = False
            mnuDécliCouleur.Enabled = False
            mnuPastilles.Enabled = False

            flagFocusMéri = True
            flagDessinerMinutes = True
            flagFocusLégal = False

            mnuAnniversaireInac.Enabled = False


            picBaseInaccessible.Visible = False
            picBaseInaccessible.Enabled = False
            picMéridienne.Enabled = True
            picMéridienne.Visible = True
            ' MéridienneParamètres runs after the flags are set and picMéridienne is visible, then
            ' the meridian view is refreshed.
            MéridienneParamètres()

            picMéridienne.Refresh()
            g.Dispose()
            Exit Sub
        End If

        ' Erasing the minutes re-enables the frame erase command but keeps the base dial options
        ' locked, since the meridian focus is still active.
        If mnuDessinerMinutes.Text = "Effacer les droites horaires des minutes sur la plage de la méridienne" Then
            mnuDessinerMinutes.Text = "Dessiner les droites horaires des minutes sur la plage de la méridienne"

            mnuEffacerCadreTrame.Enabled = True

            mnuDessinerMéridienneTMinac.Enabled = False
            mnuRemplacerCerclesInac.Enabled = False
            mnuDécliCouleur.Enabled = False
            mnuPastilles.Enabled = False

            flagFocusMéri = True
            flagDessinerMinutes = False
            flagFocusLégal = False

            mnuAnniversaireInac.Enabled = False


            picBaseInaccessible.Visible = False
            picBaseInaccessible.Enabled = False
            picMéridienne.Enabled = True
            picMéridienne.Visible = True
            MéridienneParamètres()

            picMéridienne.Refresh()
            g.Dispose()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Enters or leaves the zoomed view of the mean time meridian, swapping picBaseInaccessible for
    ''' picMéridienne and locking or restoring the commands that act on the base dial.
    ''' </summary>
    Private Sub mnuFocusMéridienneTMinac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFocusMéridienneTMinac.Click
        flagDisplay_1 = True
        flagDisplay_1_fait = False

        flagDisplay_2_fait = False

        flagDisplay_3_fait = False

        flagDisplay_4_fait = False

        flagDisplay_5_fait = False

        flagDisplay_6_fait = False

        flagDisplay_7_fait = False

        g.Dispose()

        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False

        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False

        picCooHori.Visible = False
        picCooHori.Enabled = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False

        picStyle.Visible = False
        picStyle.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False

        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        If Abs(Longitude) <= 0.17453292519943278 Then
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"
        End If
        If Abs(Longitude) > 0.17453292519943278 Then
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"
        End If

        ' Entering focus disables every base dial and hour line command, enabling only the minute
        ' lines command, which works on the meridian view.
        If mnuFocusMéridienneTMinac.Text = "Focus sur la méridienne de temps moyen" Then
            mnuFocusMéridienneTMinac.Text = "Désactiver le focus sur la méridienne de temps moyen"
            mnuDessinerMéridienneTMinac.Enabled = False
            mnuRemplacerCerclesInac.Enabled = False
            mnuDécliCouleur.Enabled = False
            mnuPastilles.Enabled = False

            mnuAnniversaireInac.Enabled = False
            mnuDessinerTemporairesInac.Enabled = False
            mnuDessinerBaByloniquesInac.Enabled = False
            mnuDessinerItaliquesInac.Enabled = False
            mnuDessinerMinutes.Enabled = True
            mnuFocusHeureLégaleInac.Enabled = False
            mnuDessinerTemporairesInac.Enabled = False
            mnuDessinerBaByloniquesInac.Enabled = False
            mnuDessinerItaliquesInac.Enabled = False
            flagFocusMéri = True

            ' If legal hours have been drawn, the legal focus is turned off and its commands are
            ' locked, so only one focus is active.
            If flagHeuresLégalesFait Then
                flagFocusLégal = False
                mnuDessinerLégaleInac.Enabled = False
                mnuLégalesHiverPrintempsInac.Enabled = False
                mnuLégalesEtéAutomneInac.Enabled = False
                mnuFocusHeureLégaleInac.Enabled = False
            End If

            mnuAnniversaireInac.Enabled = False
            picBaseInaccessible.Visible = False
            picBaseInaccessible.Enabled = False
            picMéridienne.Enabled = True
            picMéridienne.Visible = True
            MéridienneParamètres()

            picMéridienne.Refresh()
            g.Dispose()
            Exit Sub
        End If

        ' Leaving focus resets the minutes caption and restores the base dial commands.
        If mnuFocusMéridienneTMinac.Text = "Désactiver le focus sur la méridienne de temps moyen" Then
            mnuFocusMéridienneTMinac.Text = "Focus sur la méridienne de temps moyen"
            mnuDessinerMinutes.Text = "Dessiner les droites horaires des minutes sur la plage de la méridienne"
            mnuEffacerCadreTrame.Enabled = True
            mnuDessinerMéridienneTMinac.Enabled = True
            mnuRemplacerCerclesInac.Enabled = True
            mnuDécliCouleur.Enabled = True
            mnuPastilles.Enabled = True

            ' Temporary, Babylonian and Italian hour commands are restored only when those hours
            ' have been drawn; the flagHTU_HTM test below enables the same items under the same
            ' condition.
            If flagHeuresDiversesFait Then
                mnuDessinerTemporairesInac.Enabled = True
                mnuDessinerBaByloniquesInac.Enabled = True
                mnuDessinerItaliquesInac.Enabled = True
            End If

            If flagHTU_HTM Then
                If flagHeuresDiversesFait Then
                    mnuDessinerTemporairesInac.Enabled = True
                    mnuDessinerBaByloniquesInac.Enabled = True
                    mnuDessinerItaliquesInac.Enabled = True
                End If
            End If

            ' The minute lines belong to the focus view, so their command and flag are cleared on
            ' leaving.
            mnuDessinerMinutes.Enabled = False
            flagFocusMéri = False
            flagDessinerMinutes = False

            ' The legal focus taken away on entry is given back only if legal hours were drawn.
            If flagHeuresLégalesFait Then
                flagFocusLégal = True
                mnuDessinerLégaleInac.Enabled = True
                mnuLégalesHiverPrintempsInac.Enabled = True
                mnuLégalesEtéAutomneInac.Enabled = True
                mnuFocusHeureLégaleInac.Enabled = True
            End If

            If flagAnniversaireFait Then mnuAnniversaireInac.Enabled = True
            picMéridienne.Enabled = False
            picMéridienne.Visible = False
            picBaseInaccessible.Visible = True
            picBaseInaccessible.Enabled = True
            ' The base dial is shown again and redrawn with the restored flags.
            CadranParamètres()

            picBaseInaccessible.Refresh()
            g.Dispose()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Draws or erases the legal hour lines; the caption holds one of four states, Universal Time
    ''' or local mean time in either draw or erase form, and the seasonal handlers set which label
    ''' applies.
    ''' </summary>
    Private Sub mnuDessinerLégaleInac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDessinerLégaleInac.Click
        If Not flagDonnéesBrutes Then
            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "
            tt = tt & "avant d'activer cette commande."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
            Exit Sub
        End If

        flagDisplay_1 = True
        flagDisplay_1_fait = False

        flagDisplay_2_fait = False

        flagDisplay_3_fait = False

        flagDisplay_4_fait = False

        flagDisplay_5_fait = False

        flagDisplay_6_fait = False

        flagDisplay_7_fait = False

        picMéridienne.Visible = False
        picMéridienne.Enabled = False

        ' Unlike the meridian commands, this one makes picFocusLégales visible in addition to the
        ' base dial.
        picFocusLégales.Enabled = True
        picFocusLégales.Visible = True

        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False

        picCooHori.Visible = False
        picCooHori.Enabled = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False

        picStyle.Visible = False
        picStyle.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False

        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        ' Drawing in Universal Time marks the legal hours as drawn and clears both seasonal
        ' variants, so only the plain legal hours are shown.
        If mnuDessinerLégaleInac.Text = "Dessiner l'heure en Temps Universel" Then
            mnuDessinerLégaleInac.Text = "Effacer l'heure en Temps Universel"
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"

            flagHeuresLégalesFait = True
            flagEffacerHeureLégale = True

            flagLégalHiverPrintemps = False
            flagLégalEtéAutomne = False

            ' If the meridian has been drawn and not erased, its commands are made available again
            ' while the minute lines stay disabled.
            If flagMéridienneTMFait And Not FlagEffacerMéridienneTM Then
                mnuDessinerMéridienneTMinac.Enabled = True
                mnuDessinerMinutes.Enabled = False
                mnuFocusMéridienneTMinac.Enabled = True
            End If

            mnuLégalesHiverPrintempsInac.Enabled = True
            mnuLégalesEtéAutomneInac.Enabled = True

            mnuFocusHeureLégaleInac.Enabled = True

            picBaseInaccessible.Visible = True
            picBaseInaccessible.Enabled = True

            CadranParamètres()

            picBaseInaccessible.Refresh()
            g.Dispose()
            Exit Sub
        End If

        ' Erasing clears all the legal hour flags and disables the seasonal and focus commands,
        ' which need the legal hours drawn.
        If mnuDessinerLégaleInac.Text = "Effacer l'heure en Temps Universel" Then
            mnuDessinerLégaleInac.Text = "Dessiner l'heure en Temps Universel"
            flagHeuresLégalesFait = False
            flagEffacerHeureLégale = False
            flagLégalHiverPrintemps = False
            flagLégalEtéAutomne = False

            If flagMéridienneTMFait And Not FlagEffacerMéridienneTM Then
                mnuDessinerMéridienneTMinac.Enabled = True
                mnuDessinerMinutes.Enabled = False
                mnuFocusMéridienneTMinac.Enabled = True
            End If

            If flagAnniversaireFait Then mnuAnniversaireInac.Enabled = True
            mnuLégalesHiverPrintempsInac.Enabled = False
            mnuLégalesEtéAutomneInac.Enabled = False
            mnuFocusHeureLégaleInac.Enabled = False

            picBaseInaccessible.Visible = True
            picBaseInaccessible.Enabled = True

            CadranParamètres()

            picBaseInaccessible.Refresh()
            g.Dispose()
            Exit Sub
        End If

        ' Same as the Universal Time branch, but for the local mean time label chosen when
        ' Longitude exceeds the threshold.
        If mnuDessinerLégaleInac.Text = "Dessiner l'heure moyenne locale" Then
            mnuDessinerLégaleInac.Text = "Effacer l'heure moyenne locale"
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"

            flagHeuresLégalesFait = True

            flagEffacerHeureLégale = True

            flagLégalHiverPrintemps = False

            flagLégalEtéAutomne = False

            If flagMéridienneTMFait And Not FlagEffacerMéridienneTM Then
                mnuDessinerMéridienneTMinac.Enabled = True
                mnuDessinerMinutes.Enabled = False
                mnuFocusMéridienneTMinac.Enabled = True

            End If

            mnuLégalesHiverPrintempsInac.Enabled = True
            mnuLégalesEtéAutomneInac.Enabled = True

            mnuFocusHeureLégaleInac.Enabled = True

            picBaseInaccessible.Visible = True
            picBaseInaccessible.Enabled = True

            CadranParamètres()

            picBaseInaccessible.Refresh()
            g.Dispose()
            Exit Sub
        End If

        ' Erase branch for the local mean time label, with the same flag and menu changes as the
        ' Universal Time erase.
        If mnuDessinerLégaleInac.Text = "Effacer l'heure moyenne locale" Then
            mnuDessinerLégaleInac.Text = "Dessiner l'heure moyenne locale"
            flagHeuresLégalesFait = False

            flagEffacerHeureLégale = False

            flagLégalHiverPrintemps = False

            flagLégalEtéAutomne = False

            If flagMéridienneTMFait And Not FlagEffacerMéridienneTM Then
                mnuDessinerMéridienneTMinac.Enabled = True
                mnuDessinerMinutes.Enabled = False
                mnuFocusMéridienneTMinac.Enabled = True

            End If

            If flagAnniversaireFait Then mnuAnniversaireInac.Enabled = True
            mnuLégalesHiverPrintempsInac.Enabled = False
            mnuLégalesEtéAutomneInac.Enabled = False

            mnuFocusHeureLégaleInac.Enabled = False

            picBaseInaccessible.Visible = True
            picBaseInaccessible.Enabled = True

            CadranParamètres()

            picBaseInaccessible.Refresh()
            g.Dispose()
            Exit Sub
        End If

        'Fin menu "Dessiner l'heure légale"...

    End Sub

    ''' <summary>
    ''' Draws the winter and spring variant of the legal hours; flagLégalHiverPrintemps is set and
    ''' the summer and autumn flag is cleared, so only one season variant is active.
    ''' </summary>
    Private Sub mnuLégalesHiverPrintempsInac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLégalesHiverPrintempsInac.Click

        If Not flagDonnéesBrutes Then
            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "
            tt = tt & "avant d'activer cette commande."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
            Exit Sub
        End If

        flagDisplay_1 = True
        flagDisplay_1_fait = False

        flagDisplay_2_fait = False

        flagDisplay_3_fait = False

        flagDisplay_4_fait = False

        flagDisplay_5_fait = False

        flagDisplay_6_fait = False

        flagDisplay_7_fait = False

        picMéridienne.Visible = False
        picMéridienne.Enabled = False

        picFocusLégales.Enabled = True
        picFocusLégales.Visible = True

        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False

        picCooHori.Visible = False
        picCooHori.Enabled = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False

        picStyle.Visible = False
        picStyle.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False

        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        ' The main legal hour caption is reset to its draw form only when legal hours are already
        ' drawn, with the label picked by the Longitude threshold; flagHeuresLégalesFait itself is
        ' left as it is.
        If flagHeuresLégalesFait Then
            If Abs(Longitude) <= 0.17453292519943278 Then
                mnuDessinerLégaleInac.Text = "Dessiner l'heure en Temps Universel"
                mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"
            End If
            If Abs(Longitude) > 0.17453292519943278 Then
                mnuDessinerLégaleInac.Text = "Dessiner l'heure moyenne locale"
                mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"
            End If
            mnuDessinerLégaleInac.Enabled = True
        End If

        ' flagEffacerHeureLégale is cleared so the seasonal lines replace the plain legal hours on
        ' the redraw.
        flagEffacerHeureLégale = False
        flagLégalHiverPrintemps = True
        flagLégalEtéAutomne = False
        mnuFocusHeureLégaleInac.Enabled = True

        picBaseInaccessible.Enabled = True
        picBaseInaccessible.Visible = True
        CadranParamètres()

        picBaseInaccessible.Refresh()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the summer and autumn variant of the legal hours, setting flagLégalEtéAutomne and
    ''' clearing the winter and spring flag.
    ''' </summary>
    Private Sub mnuLégalesEtéAutomneInac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLégalesEtéAutomneInac.Click
        If Not flagDonnéesBrutes Then
            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "
            tt = tt & "avant d'activer cette commande."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
            Exit Sub
        End If

        flagDisplay_1 = True
        flagDisplay_1_fait = False

        flagDisplay_2_fait = False

        flagDisplay_3_fait = False

        flagDisplay_4_fait = False

        flagDisplay_5_fait = False

        flagDisplay_6_fait = False

        flagDisplay_7_fait = False

        picMéridienne.Visible = False
        picMéridienne.Enabled = False

        picFocusLégales.Enabled = True
        picFocusLégales.Visible = True

        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False

        picCooHori.Visible = False
        picCooHori.Enabled = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False

        picStyle.Visible = False
        picStyle.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False

        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        ' Unlike the winter and spring handler, the captions are reset to their draw form whether
        ' or not legal hours have been drawn.
        If Abs(Longitude) <= 0.17453292519943278 Then
            mnuDessinerLégaleInac.Text = "Dessiner l'heure en Temps Universel"
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"
        End If
        If Abs(Longitude) > 0.17453292519943278 Then
            mnuDessinerLégaleInac.Text = "Dessiner l'heure moyenne locale"
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"
        End If

        ' The seasonal flags are exclusive, and flagEffacerHeureLégale is cleared before
        ' CadranParamètres redraws the dial.
        flagEffacerHeureLégale = False
        flagLégalHiverPrintemps = False
        flagLégalEtéAutomne = True

        mnuFocusHeureLégaleInac.Enabled = True

        picBaseInaccessible.Enabled = True
        picBaseInaccessible.Visible = True
        CadranParamètres()

        picBaseInaccessible.Refresh()
        g.Dispose()
    End Sub

End Class
