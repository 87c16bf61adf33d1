' Handles menu clicks on the inaccessible-dial form by switching which picture box is shown,
' enabling or disabling related menus, setting shared Boolean flags and then asking for a redraw.
' The handlers mostly follow one order: reset the flagDisplay flags, hide the other picture boxes,
' set menu captions and flags, make the target picture box visible, call a parameter routine
' (CadranParamètres, FocusLégalesParamètres or StyleParamètres), call Refresh on that box and
' finally dispose the shared g. Toggle state lives in the menu captions: a handler compares a
' caption to an exact French string, swaps it for its opposite and picks its branch from that
' comparison. Several commands refuse to run until flagDonnéesBrutes is set and show a warning box
' instead.
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    'Déclarations des variables privées.

    Private Sub mnuFocusHeureLégaleInac_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFocusHeureLégaleInac.Click

        'Initialisation
        flagDisplay_1 = True
        ' The display flags are reset before anything is shown or drawn. flagDisplay_1 is set just
        ' above, and every _fait flag from 1 to 7 is cleared here, so each redraw starts from the
        ' same flag state; the hour-layer handlers below repeat the same reset.
        flagDisplay_1_fait = False

        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        ' Only picFocusLégales is left visible and enabled, and the other picture boxes are
        ' hidden, so the focus view is the only surface on screen; the exit branches below then
        ' replace it with picBaseInaccessible.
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

        ' The meridian focus caption is put back to its "enter" wording unconditionally, so
        ' opening or closing the legal-time focus always leaves the meridian focus menu offering
        ' activation rather than deactivation.
        mnuFocusMéridienneTMinac.Text = "Focus sur la méridienne de temps moyen"


        ' The menu caption is the toggle state. Four exact captions are recognised: the two UT
        ' wordings and the two local-mean-time wordings. Any other text falls through every test,
        ' and the handler then does nothing beyond the resets above. The other handlers choose
        ' which pair is active from the absolute longitude, so renaming one of these strings here
        ' without renaming it there breaks the toggle.
        If mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel" Then

            mnuFocusHeureLégaleInac.Text = "Désactiver le focus sur l'heure en Temps Universel"

            ' Entering the UT focus disables every drawing command that could change the dial
            ' underneath, including the hour-line, meridian, minute and HTU_HTM raw-data menus.
            ' The exit branch re-enables most of them, some only if the matching "done" flag is
            ' set.
            mnuRemplacerCerclesInac.Enabled = False

            mnuDécliCouleur.Enabled = False
            mnuPastilles.Enabled = False

            mnuDessinerMéridienneTMinac.Enabled = False
            mnuAnniversaireInac.Enabled = False


            mnuDessinerTemporairesInac.Enabled = False
            mnuDessinerBaByloniquesInac.Enabled = False
            mnuDessinerItaliquesInac.Enabled = False

            mnuDessinerLégaleInac.Enabled = False
            mnuLégalesHiverPrintempsInac.Enabled = False
            mnuLégalesEtéAutomneInac.Enabled = False

            mnuDessinerMinutes.Enabled = False
            mnuFocusMéridienneTMinac.Enabled = False
            mnuHTU_HTMAnnéeComplèteDB.Enabled = False
            mnuHTU_HTMHiverPrintempsDB.Enabled = False
            mnuHTU_HTMEtéAutomneDB.Enabled = False


            ' flagFocusMéri is cleared and flagFocusLégal is set before FocusLégalesParamètres
            ' runs, so the two focus modes are not both flagged at once from this point on.
            flagFocusMéri = False
            flagFocusLégal = True
            picFocusLégales.Enabled = True
            picFocusLégales.Visible = True
            FocusLégalesParamètres()
            ' Refresh repaints the control synchronously, so the drawing that uses the shared g is
            ' finished before g is disposed on the next line.
            picFocusLégales.Refresh()
            g.Dispose()

        Else

            ' Leaving the UT focus re-enables each menu according to what has already been drawn.
            ' The dial itself, picBaseInaccessible, is then shown and redrawn through
            ' CadranParamètres.
            If mnuFocusHeureLégaleInac.Text = "Désactiver le focus sur l'heure en Temps Universel" Then
                mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"

                ' The anniversary menu and the three extra hour families come back only when their
                ' "done" flags say they were drawn. Otherwise they stay disabled, as the entry
                ' branch left them.
                If flagAnniversaireFait Then
                    mnuAnniversaireInac.Enabled = True
                End If
                mnuRemplacerCerclesInac.Enabled = True

                mnuDécliCouleur.Enabled = True
                mnuPastilles.Enabled = True

                If flagHeuresDiversesFait Then
                    mnuDessinerTemporairesInac.Enabled = True
                    mnuDessinerBaByloniquesInac.Enabled = True
                    mnuDessinerItaliquesInac.Enabled = True
                End If
                If flagHTU_HTM Then
                    mnuHTU_HTMAnnéeComplèteDB.Enabled = True
                    mnuHTU_HTMHiverPrintempsDB.Enabled = True
                    mnuHTU_HTMEtéAutomneDB.Enabled = True
                End If


                mnuDessinerLégaleInac.Enabled = True
                mnuLégalesHiverPrintempsInac.Enabled = True
                mnuLégalesEtéAutomneInac.Enabled = True

                ' The two meridian tests are mutually exclusive on flagFocusMéri. With
                ' flagMéridienneTMFait True, flagFocusMéri False and the caption "Dessiner la
                ' méridienne de temps moyen", the drawing menu is enabled and the focus menu
                ' disabled; with the caption "Effacer…", both are enabled. With
                ' flagMéridienneTMFait False neither test passes, and both menus stay disabled
                ' from the entry branch.
                If flagMéridienneTMFait And flagFocusMéri = False Then

                    If mnuDessinerMéridienneTMinac.Text = "Effacer la méridienne de temps moyen" Then
                        mnuDessinerMéridienneTMinac.Enabled = True
                        mnuFocusMéridienneTMinac.Enabled = True
                    End If
                    If mnuDessinerMéridienneTMinac.Text = "Dessiner la méridienne de temps moyen" Then
                        mnuDessinerMéridienneTMinac.Enabled = True
                        mnuFocusMéridienneTMinac.Enabled = False
                    End If
                End If

                ' When the meridian focus flag is still set, both meridian menus come back
                ' whatever the caption says.
                If flagMéridienneTMFait And flagFocusMéri Then
                    mnuDessinerMéridienneTMinac.Enabled = True
                    mnuFocusMéridienneTMinac.Enabled = True
                End If

                ' flagFocusLégal is cleared before CadranParamètres runs, mirroring the set done
                ' on entry, so the flag matches the visible view when the redraw happens.
                flagFocusLégal = False
                picFocusLégales.Visible = False
                picFocusLégales.Enabled = False
                picBaseInaccessible.Visible = True
                picBaseInaccessible.Enabled = True
                CadranParamètres()
                picBaseInaccessible.Refresh()
                g.Dispose()
            Else

                ' The local-mean-time pair of captions follows the same pattern, but its entry
                ' branch disables a different set: the anniversary, circle, colour, pastille,
                ' legal-hour and HTU_HTM raw-data menus. The temporary, Babylonian, Italian,
                ' minute and meridian menus keep their current state.
                If mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale" Then
                    mnuFocusHeureLégaleInac.Text = "Désactiver le focus sur l'heure moyenne locale"

                    mnuAnniversaireInac.Enabled = False

                    mnuRemplacerCerclesInac.Enabled = False

                    mnuDécliCouleur.Enabled = False
                    mnuPastilles.Enabled = False

                    mnuDessinerLégaleInac.Enabled = False
                    mnuLégalesHiverPrintempsInac.Enabled = False
                    mnuLégalesEtéAutomneInac.Enabled = False

                    mnuHTU_HTMAnnéeComplèteDB.Enabled = False
                    mnuHTU_HTMHiverPrintempsDB.Enabled = False
                    mnuHTU_HTMEtéAutomneDB.Enabled = False

                    flagFocusMéri = False
                    flagFocusLégal = True
                    picFocusLégales.Enabled = True
                    picFocusLégales.Visible = True
                    ' FocusLégalesParamètres prepares the focus view, and picFocusLégales then
                    ' repaints it before g is disposed, as in the UT branch.
                    FocusLégalesParamètres()
                    picFocusLégales.Refresh()
                    g.Dispose()

                Else
                    ' Leaving the local-mean-time focus restores the same menus as the UT exit,
                    ' including the three extra hour families and the meridian menus, and uses the
                    ' same done-flags.
                    If mnuFocusHeureLégaleInac.Text = "Désactiver le focus sur l'heure moyenne locale" Then
                        mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"

                        If flagAnniversaireFait Then
                            mnuAnniversaireInac.Enabled = True
                        End If
                        mnuRemplacerCerclesInac.Enabled = True

                        mnuDécliCouleur.Enabled = True
                        mnuPastilles.Enabled = True

                        mnuDessinerLégaleInac.Enabled = True
                        mnuLégalesHiverPrintempsInac.Enabled = True
                        mnuLégalesEtéAutomneInac.Enabled = True

                        If flagHeuresDiversesFait Then
                            mnuDessinerTemporairesInac.Enabled = True
                            mnuDessinerBaByloniquesInac.Enabled = True
                            mnuDessinerItaliquesInac.Enabled = True
                        End If

                        If flagMéridienneTMFait And flagFocusMéri = False Then

                            If mnuDessinerMéridienneTMinac.Text = "Effacer la méridienne de temps moyen" Then
                                mnuDessinerMéridienneTMinac.Enabled = True
                                mnuFocusMéridienneTMinac.Enabled = True
                            End If
                            If mnuDessinerMéridienneTMinac.Text = "Dessiner la méridienne de temps moyen" Then
                                mnuDessinerMéridienneTMinac.Enabled = True
                                mnuFocusMéridienneTMinac.Enabled = False
                            End If
                        End If

                        If flagHTU_HTM Then
                            mnuHTU_HTMAnnéeComplèteDB.Enabled = True
                            mnuHTU_HTMHiverPrintempsDB.Enabled = True
                            mnuHTU_HTMEtéAutomneDB.Enabled = True
                        End If

                        If flagMéridienneTMFait And flagFocusMéri Then
                            mnuDessinerMéridienneTMinac.Enabled = True
                            mnuFocusMéridienneTMinac.Enabled = True
                        End If

                        ' This is the same exit sequence as the UT branch: clear flagFocusLégal,
                        ' swap picFocusLégales for picBaseInaccessible and redraw the dial.
                        flagFocusLégal = False
                        picFocusLégales.Visible = False
                        picFocusLégales.Enabled = False
                        picBaseInaccessible.Visible = True
                        picBaseInaccessible.Enabled = True
                        ' Visual Basic accepts a call with no arguments written without
                        ' parentheses, so this has the same effect as CadranParamètres() in the UT
                        ' exit branch.
                        CadranParamètres
                        picBaseInaccessible.Refresh()
                        g.Dispose()
                    Else

                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Toggles the temporary-hours layer on the dial. It requires flagDonnéesBrutes; without it, a
    ''' warning box is shown and nothing else changes, not even the display flags.
    ''' </summary>
    Private Sub mnuDessinerTemporairesInac_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDessinerTemporairesInac.Click

        If Not flagDonnéesBrutes Then
            ' The warning text is built in the shared tt, and the method returns before any flag
            ' or picture box is touched.
            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "
            tt += "avant d'activer cette commande."
            MsgBox(tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "                                                Avertissement.")
            Exit Sub
        End If

        'Initialisation.
        flagDisplay_1 = True
        flagDisplay_1_fait = False

        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        ' All overlay picture boxes, including the legal focus, are hidden. picBaseInaccessible is
        ' shown again further down, so any focus or HTU_HML view open before the click is replaced
        ' by the dial.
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

        mnuFocusMéridienneTMinac.Text = "Focus sur la méridienne de temps moyen"

        ' The legal-time focus caption is reset to its "enter" wording from the absolute
        ' longitude. With Longitude = -0.05, Abs gives 0.05, which is at or below
        ' 0.17453292519943278, so the UT wording is used; with 0.3 the local-mean-time wording is
        ' used. For any longitude other than NaN, exactly one of the two tests is true.
        If System.Math.Abs(Longitude) <= 0.17453292519943278 Then
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"
        End If
        If System.Math.Abs(Longitude) > 0.17453292519943278 Then
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"
        End If


        ' The caption decides the direction. "Dessiner…" turns flagHeurestemporaires on and
        ' changes the caption to "Effacer…", and the reverse turns it off. Both directions redraw
        ' the whole dial through CadranParamètres and Refresh, then dispose g.
        If mnuDessinerTemporairesInac.Text = "Dessiner les heures temporaires" Then
            mnuDessinerTemporairesInac.Text = "Effacer les heures temporaires"
            flagHeurestemporaires = True
            picBaseInaccessible.Enabled = True
            picBaseInaccessible.Visible = True
            CadranParamètres()
            picBaseInaccessible.Refresh()
            g.Dispose()
        Else

            If mnuDessinerTemporairesInac.Text = "Effacer les heures temporaires" Then
                mnuDessinerTemporairesInac.Text = "Dessiner les heures temporaires"
                flagHeurestemporaires = False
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
    ''' Uses the same guard, reset and toggle as the temporary-hours handler, and drives
    ''' flagHeuresBabyloniques from the captions "Dessiner/Effacer les heures babyloniques".
    ''' </summary>
    Private Sub mnuDessinerBaByloniquesInac_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDessinerBaByloniquesInac.Click

        If Not flagDonnéesBrutes Then
            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "
            tt += "avant d'activer cette commande."
            MsgBox(tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "                                                Avertissement.")
            Exit Sub
        End If

        'Initialisation.
        flagDisplay_1 = True
        flagDisplay_1_fait = False

        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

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

        mnuFocusMéridienneTMinac.Text = "Focus sur la méridienne de temps moyen"

        If System.Math.Abs(Longitude) <= 0.17453292519943278 Then
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"
        End If

        If System.Math.Abs(Longitude) > 0.17453292519943278 Then
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"
        End If

        ' A caption matching neither string leaves flagHeuresBabyloniques unchanged and skips the
        ' redraw, although the resets above have already run.
        If mnuDessinerBaByloniquesInac.Text = "Dessiner les heures babyloniques" Then
            mnuDessinerBaByloniquesInac.Text = "Effacer les heures babyloniques"
            flagHeuresBabyloniques = True
            picBaseInaccessible.Enabled = True
            picBaseInaccessible.Visible = True
            CadranParamètres()
            picBaseInaccessible.Refresh()
            g.Dispose()
        Else
            If mnuDessinerBaByloniquesInac.Text = "Effacer les heures babyloniques" Then
                mnuDessinerBaByloniquesInac.Text = "Dessiner les heures babyloniques"
                flagHeuresBabyloniques = False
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
    ''' Uses the same pattern again for flagHeuresItaliques. All three hour-layer handlers keep the
    ''' menu caption and the flag in step, so the caption names the action the next click will take.
    ''' </summary>
    Private Sub mnuDessinerItaliquesInac_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDessinerItaliquesInac.Click

        If Not flagDonnéesBrutes Then
            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "
            tt += "avant d'activer cette commande."
            MsgBox(tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "                                                Avertissement.")
            Exit Sub
        End If

        'Initialisation.
        flagDisplay_1 = True
        flagDisplay_1_fait = False

        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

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

        mnuFocusMéridienneTMinac.Text = "Focus sur la méridienne de temps moyen"

        If System.Math.Abs(Longitude) <= 0.17453292519943278 Then
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"
        End If

        If System.Math.Abs(Longitude) > 0.17453292519943278 Then
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"
        End If


        ' As with the other two layers, the flag is written before CadranParamètres runs, so the
        ' redraw that follows comes after the new value is in place.
        If mnuDessinerItaliquesInac.Text = "Dessiner les heures italiques" Then
            mnuDessinerItaliquesInac.Text = "Effacer les heures italiques"
            flagHeuresItaliques = True
            picBaseInaccessible.Enabled = True
            picBaseInaccessible.Visible = True
            CadranParamètres()
            picBaseInaccessible.Refresh()
            g.Dispose()
        Else
            If mnuDessinerItaliquesInac.Text = "Effacer les heures italiques" Then
                mnuDessinerItaliquesInac.Text = "Dessiner les heures italiques"
                flagHeuresItaliques = False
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
    ''' Shows the style view. Unlike the hour-layer handlers, it has no flagDonnéesBrutes check and
    ''' sets no menus or display flags. It also hides picAAAinac, which the other handlers here
    ''' leave alone.
    ''' </summary>
    Private Sub mnuStyleConique_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStyleConique.Click

        picAAAinac.Visible = False
        picAAAinac.Enabled = False

        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False

        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False

        picCooHori.Enabled = False
        picCooHori.Visible = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False

        picItaliques.Visible = False
        picItaliques.Enabled = False

        picStyle.Enabled = True
        picStyle.Visible = True
        ' StyleParamètres is called, then picStyle is refreshed synchronously, before g is
        ' disposed.
        StyleParamètres()
        picStyle.Refresh()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Runs exactly the same statements as mnuStyleConique_Click; nothing in the handler records
    ''' which style menu was clicked.
    ''' </summary>
    Private Sub mnuStyleTronqué_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStyleTronqué.Click

        picAAAinac.Visible = False
        picAAAinac.Enabled = False

        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False

        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False

        picCooHori.Enabled = False
        picCooHori.Visible = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False

        picItaliques.Visible = False
        picItaliques.Enabled = False



        picStyle.Enabled = True
        picStyle.Visible = True
        StyleParamètres()
        picStyle.Refresh()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Also identical to the conical-style handler, ending with StyleParamètres and a refresh of
    ''' picStyle.
    ''' </summary>
    Private Sub mnuStyleGrandeLargeur_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStyleGrandeLargeur.Click

        picAAAinac.Visible = False
        picAAAinac.Enabled = False

        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False

        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False

        picCooHori.Enabled = False
        picCooHori.Visible = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False

        picItaliques.Visible = False
        picItaliques.Enabled = False

        picStyle.Enabled = True
        picStyle.Visible = True
        StyleParamètres()
        picStyle.Refresh()
        g.Dispose()

    End Sub


    ''' <summary>
    ''' Opens the HTU_HTM view for the full year. It shares the flagDonnéesBrutes guard of the
    ''' hour-layer commands, but it sets flagDisplay_2 instead of flagDisplay_1 before clearing the
    ''' seven done-flags.
    ''' </summary>
    Private Sub mnuHTU_HTMAnnée_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHTU_HTMAnnée.Click
        'Remarque.
        'Tous les flags par sécurité.
        'En fait, seul flagDisplay_2 est indispensable.
        If Not flagDonnéesBrutes Then
            tt = "             Pour activer cette commande, cliquer sur :                     "
            tt += " > Le cadran > Dessiner les données brutes du cadran.                 "
            MsgBox(tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "                                                Avertissement.")
            Exit Sub
        End If

        ' The two focus captions are reset the same way as in the hour-layer handlers, using the
        ' same longitude threshold.
        mnuFocusMéridienneTMinac.Text = "Focus sur la méridienne de temps moyen"

        If System.Math.Abs(Longitude) <= 0.17453292519943278 Then
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"
        End If

        If System.Math.Abs(Longitude) > 0.17453292519943278 Then
            mnuFocusHeureLégaleInac.Text = "Focus sur l'heure moyenne locale"
        End If

        'Initialisation.
        flagDisplay_2 = True
        flagDisplay_1_fait = False

        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        ' The six HTU_HTM sub-menus become visible and enabled here. The season handlers below
        ' show the same ones except the solstice menu.
        mnuHTU_HTMHiverPrintemps.Enabled = True
        mnuHTU_HTMHiverPrintemps.Visible = True
        mnuHTU_HTMEtéAutomne.Enabled = True
        mnuHTU_HTMEtéAutomne.Visible = True
        mnuHTU_HTMDessinerDroites.Enabled = True
        mnuHTU_HTMDessinerDroites.Visible = True
        mnuHTU_HTMEffacerCadre.Enabled = True
        mnuHTU_HTMEffacerCadre.Visible = True
        mnuHTU_HTMEffacerSolstices.Enabled = True
        mnuHTU_HTMEffacerSolstices.Visible = True
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Enabled = True
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Visible = True

        picStyle.Visible = False
        picStyle.Enabled = False
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False
        picCooHori.Visible = False
        picCooHori.Enabled = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False

        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False

        picItaliques.Enabled = False
        picItaliques.Visible = False


        ' The raw-data captions are reset to their fixed wording, and flagHTU_HTMDonnéesBrutes
        ' then marks the full-year raw-data mode.
        mnuHTU_HTMAnnéeComplèteDB.Text = "Données brutes__Année complète"
        mnuHTU_HTMHiverPrintempsDB.Text = "Données brutes__Hiver et Printemps"
        mnuHTU_HTMEtéAutomneDB.Text = "Données brutes__Eté et Automne"

        flagHTU_HTMDonnéesBrutes = True

        ' Each caption names the opposite of its flag, so the next click toggles it. The hour
        ' lines are off, so that menu offers "Dessiner"; the frame and the solstice curves are on,
        ' so their menus offer "Effacer".
        mnuHTU_HTMDessinerDroites.Text = "Dessiner les droites horaires"
        mnuHTU_HTMEffacerCadre.Text = "Effacer le cadre"
        mnuHTU_HTMEffacerSolstices.Text = "Effacer les courbes des solstices"

        flagHTU_HTMCadre = True
        flagHTU_HTMDroitesHoraires = False
        ' Both season flags are cleared, so the full-year view never carries a season selection
        ' over from an earlier click.
        flagHTU_HTMHiverPrintemps = False
        flagHTU_HTMEtéAutomne = False
        flagHTU_HTMSolstices = True

        ' picHTU_HML is the surface refreshed here, after CadranParamètres has run.
        picHTU_HML.Enabled = True
        picHTU_HML.Visible = True
        CadranParamètres()
        picHTU_HML.Refresh()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Switches the HTU_HTM view to winter and spring. There is no flagDonnéesBrutes guard here;
    ''' the full-year handler is the one that sets this menu visible and enabled. The frame,
    ''' hour-line and solstice flags keep whatever values they already had.
    ''' </summary>
    Private Sub mnuHTU_HTMHiverPrintemps_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHTU_HTMHiverPrintemps.Click

        'Initialisation.
        flagDisplay_2 = True
        flagDisplay_1_fait = False

        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        mnuHTU_HTMHiverPrintemps.Enabled = True
        mnuHTU_HTMHiverPrintemps.Visible = True
        mnuHTU_HTMEtéAutomne.Enabled = True
        mnuHTU_HTMEtéAutomne.Visible = True
        mnuHTU_HTMDessinerDroites.Enabled = True
        mnuHTU_HTMDessinerDroites.Visible = True
        mnuHTU_HTMEffacerCadre.Enabled = True
        mnuHTU_HTMEffacerCadre.Visible = True
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Enabled = True
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Visible = True

        picStyle.Visible = False
        picStyle.Enabled = False
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False
        picCooHori.Visible = False
        picCooHori.Enabled = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False

        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False

        picItaliques.Enabled = False
        picItaliques.Visible = False

        mnuHTU_HTMAnnéeComplèteDB.Text = "Données brutes__Année complète"
        mnuHTU_HTMHiverPrintempsDB.Text = "Données brutes__Hiver et Printemps"
        mnuHTU_HTMEtéAutomneDB.Text = "Données brutes__Eté et Automne"

        ' Clearing flagHTU_HTMDonnéesBrutes leaves the full-year raw-data mode. Exactly one season
        ' flag is then set, winter-spring in this handler.
        flagHTU_HTMDonnéesBrutes = False

        flagHTU_HTMHiverPrintemps = True
        flagHTU_HTMEtéAutomne = False

        picHTU_HML.Enabled = True
        picHTU_HML.Visible = True
        CadranParamètres()
        picHTU_HML.Refresh()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Mirrors the winter-spring handler for summer and autumn: same resets and menu visibility,
    ''' flagHTU_HTMDonnéesBrutes cleared, and only flagHTU_HTMEtéAutomne set.
    ''' </summary>
    Private Sub mnuHTU_HTMEtéAutomne_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHTU_HTMEtéAutomne.Click

        'Initialisation.
        flagDisplay_2 = True
        flagDisplay_1_fait = False

        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        mnuHTU_HTMHiverPrintemps.Enabled = True
        mnuHTU_HTMHiverPrintemps.Visible = True
        mnuHTU_HTMEtéAutomne.Enabled = True
        mnuHTU_HTMEtéAutomne.Visible = True
        mnuHTU_HTMDessinerDroites.Enabled = True
        mnuHTU_HTMDessinerDroites.Visible = True
        mnuHTU_HTMEffacerCadre.Enabled = True
        mnuHTU_HTMEffacerCadre.Visible = True
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Enabled = True
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Visible = True

        picStyle.Visible = False
        picStyle.Enabled = False
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False
        picCooHori.Visible = False
        picCooHori.Enabled = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False


        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False

        picItaliques.Enabled = False
        picItaliques.Visible = False


        mnuHTU_HTMAnnéeComplèteDB.Text = "Données brutes__Année complète"
        mnuHTU_HTMHiverPrintempsDB.Text = "Données brutes__Hiver et Printemps"
        mnuHTU_HTMEtéAutomneDB.Text = "Données brutes__Eté et Automne"

        flagHTU_HTMDonnéesBrutes = False

        ' The season flags are written as a pair, so they cannot both be True after either season
        ' handler runs.
        flagHTU_HTMHiverPrintemps = False
        flagHTU_HTMEtéAutomne = True

        ' As in the other HTU_HTM handlers, CadranParamètres runs before the synchronous refresh
        ' of picHTU_HML, and g is disposed only afterwards.
        picHTU_HML.Enabled = True
        picHTU_HML.Visible = True
        CadranParamètres()
        picHTU_HML.Refresh()
        g.Dispose()

    End Sub

End Class
