Option Explicit On

Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D.Matrix
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This toggles the protractor on the raw dial, using the menu caption to tell which way to go.
    ''' </summary>
    Private Sub mnuRappoteur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRappoteur.Click
        'Rapporteur

        'Données brutes
        If flagDonnéesBrutes = False Then
            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "
            tt = tt & "avant d'activer cette commande."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
            Exit Sub
        End If

        ' Every command starts from the same display state: flagDisplay_1 is set and all eight
        ' _fait flags are cleared, so no earlier display stage counts as done.
        flagDisplay_1 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False
        ' All other picture boxes are hidden and disabled, so picBase, shown below, is the only
        ' one left visible.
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
        picItaliques.Enabled = False
        picItaliques.Visible = False
        ' The menu caption is the only toggle state. The draw branch must exit before the next If,
        ' which would otherwise see the new caption and erase the protractor again at once.
        If mnuRappoteur.Text = "Dessiner le rapporteur" Then
            mnuRappoteur.Text = "Effacer le rapporteur"
            ' flagBaRapporteur is False while the protractor is drawn and True while it is erased.
            flagBaRapporteur = False
            picBase.Enabled = True
            picBase.Visible = True
            CadranBrutParamètres()
            picBase.Refresh()
            g.Dispose()
            Exit Sub
        End If
        ' The caption is switched back before the focus test. With both focus flags set, the
        ' caption changes but flagBaRapporteur keeps its value and nothing is redrawn.
        If mnuRappoteur.Text = "Effacer le rapporteur" Then
            mnuRappoteur.Text = "Dessiner le rapporteur"
            ' The dial is redrawn unless both flagFocusMéri and flagFocusLégal are set.
            If flagFocusMéri = False Or flagFocusLégal = False Then
                flagBaRapporteur = True
                picBase.Enabled = True
                picBase.Visible = True
                CadranBrutParamètres()
                picBase.Refresh()
                g.Dispose()
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub


    Private Sub mnuMéridien_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMéridien.Click
        'Méridien principal
        If flagDonnéesBrutes = False Then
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
        flagDisplay_8_fait = False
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
        picItaliques.Enabled = False
        picItaliques.Visible = False
        ' The item may carry either wording, "la méridienne" or "le méridien", and each pair is
        ' toggled separately. Every block that redraws exits at once, so a later block never sees
        ' the caption just set and undoes it.
        If mnuMéridien.Text = "Dessiner la méridienne" Then
            mnuMéridien.Text = "Effacer la méridienne"
            If flagFocusMéri = False Or flagFocusLégal = False Then
                ' As with the protractor, flagBaMéridien is False when the meridian is drawn and
                ' True when it is erased.
                flagBaMéridien = False
                picBase.Enabled = True
                picBase.Visible = True
                CadranBrutParamètres()
                picBase.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If
        ' If both flagFocusMéri and flagFocusLégal were set, the block above changed the caption
        ' without exiting. This block then changes it back, so the caption ends as it started and
        ' nothing is redrawn. The same cancelling happens for the "méridien" pair below.
        If mnuMéridien.Text = "Effacer la méridienne" Then
            mnuMéridien.Text = "Dessiner la méridienne"
            If flagFocusMéri = False Or flagFocusLégal = False Then
                flagBaMéridien = True
                picBase.Enabled = True
                picBase.Visible = True
                CadranBrutParamètres()
                picBase.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If
        If mnuMéridien.Text = "Dessiner le méridien" Then
            mnuMéridien.Text = "Effacer le méridien"
            If flagFocusMéri = False Or flagFocusLégal = False Then
                flagBaMéridien = False
                picBase.Enabled = True
                picBase.Visible = True
                CadranBrutParamètres()
                picBase.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If
        If mnuMéridien.Text = "Effacer le méridien" Then
            mnuMéridien.Text = "Dessiner le méridien"
            If flagFocusMéri = False Or flagFocusLégal = False Then
                flagBaMéridien = True
                picBase.Enabled = True
                picBase.Visible = True
                CadranBrutParamètres()
                picBase.Refresh()
                g.Dispose()
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub


    Private Sub mnuAnniversaire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAnniversaire.Click
        If flagDonnéesBrutes = False Then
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
        flagDisplay_8_fait = False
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
        picItaliques.Enabled = False
        picItaliques.Visible = False
        If mnuAnniversaire.Text = "Dessiner la courbe anniversaire" Then
            mnuAnniversaire.Text = "Effacer la courbe anniversaire"
            ' flagAnniversaireOK and FlagEffacerAnniversaire are always set to opposite values.
            ' This command has no focus test, so it redraws on every click.
            flagAnniversaireOK = True
            FlagEffacerAnniversaire = False
            CadranBrutParamètres()
            picBase.Visible = True
            picBase.Enabled = True
            picBase.Refresh()
            g.Dispose()
            Exit Sub
        End If
        If mnuAnniversaire.Text = "Effacer la courbe anniversaire" Then
            mnuAnniversaire.Text = "Dessiner la courbe anniversaire"
            flagAnniversaireOK = False
            FlagEffacerAnniversaire = True
            picBase.Visible = True
            picBase.Enabled = True
            CadranBrutParamètres()
            picBase.Refresh()
            g.Dispose()
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub

    Private Sub mnuRemplacerCercles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemplacerCercles.Click
        If flagDonnéesBrutes = False Then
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
        flagDisplay_8_fait = False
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
        picItaliques.Enabled = False
        picItaliques.Visible = False
        If mnuRemplacerCercles.Text = "Remplacer les cercles par les courbes de déclinaisons" Then
            mnuRemplacerCercles.Text = "Remplacer les courbes de déclinaisons par les cercles"
            ' Declination curves and pastilles exclude each other. While curves replace the
            ' circles, the pastille item is disabled and flagPastilles is cleared. If both focus
            ' flags are set, the next block flips the caption back and re-enables mnuPastilles, so
            ' nothing changes.
            mnuPastilles.Enabled = False
            If flagFocusMéri = False Or flagFocusLégal = False Then
                flagBaCercles = True
                flagPastilles = False
                CadranBrutParamètres()
                picBase.Visible = True
                picBase.Enabled = True
                picBase.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If
        ' Clearing flagBaCercles brings the circles back, and mnuPastilles is enabled again so
        ' pastilles can be chosen instead.
        If mnuRemplacerCercles.Text = "Remplacer les courbes de déclinaisons par les cercles" Then
            mnuRemplacerCercles.Text = "Remplacer les cercles par les courbes de déclinaisons"
            mnuPastilles.Enabled = True
            If flagFocusMéri = False Or flagFocusLégal = False Then
                flagBaCercles = False
                picBase.Visible = True
                picBase.Enabled = True
                picBase.Refresh()
                CadranBrutParamètres()
                g.Dispose()
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub mnuDécliColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDécliColor.Click
        If flagDonnéesBrutes = False Then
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
        flagDisplay_8_fait = False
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
        picItaliques.Enabled = False
        picItaliques.Visible = False
        ' flagColorVar selects declination colours running from blue in winter to red in summer
        ' when True, and a single colour when False.
        If mnuDécliColor.Text = "Déclinaisons polychromes, de bleu en hiver à rouge en été" Then
            mnuDécliColor.Text = "Revenir aux déclinaisons monochromes"
            If flagFocusMéri = False Or flagFocusLégal = False Then
                flagColorVar = True
                CadranBrutParamètres()
                picBase.Visible = True
                picBase.Enabled = True
                picBase.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If
        If mnuDécliColor.Text = "Revenir aux déclinaisons monochromes" Then
            mnuDécliColor.Text = "Déclinaisons polychromes, de bleu en hiver à rouge en été"
            If flagFocusMéri = False Or flagFocusLégal = False Then
                flagColorVar = False
                CadranBrutParamètres()
                picBase.Visible = True
                picBase.Enabled = True
                picBase.Refresh()
                g.Dispose()
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub mnuPastilles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPastilles.Click
        If flagDonnéesBrutes = False Then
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
        flagDisplay_8_fait = False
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
        picItaliques.Enabled = False
        picItaliques.Visible = False
        If mnuPastilles.Text = "Remplacer les cercles par des pastilles" Then
            mnuPastilles.Text = "Remplacer les pastilles par les cercles"
            ' This mirrors the declination-curve command. While pastilles are shown, the curve
            ' item is disabled and flagBaCercles is False, so only one replacement of the circles
            ' is active at a time. With both focus flags set, the next block undoes these changes.
            mnuRemplacerCercles.Enabled = False
            If flagFocusMéri = False Or flagFocusLégal = False Then
                flagBaCercles = False
                flagPastilles = True
                CadranBrutParamètres()
                picBase.Visible = True
                picBase.Enabled = True
                picBase.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If
        If mnuPastilles.Text = "Remplacer les pastilles par les cercles" Then
            mnuPastilles.Text = "Remplacer les cercles par des pastilles"
            mnuRemplacerCercles.Enabled = True
            If flagFocusMéri = False Or flagFocusLégal = False Then
                flagBaCercles = False
                flagPastilles = False
                CadranBrutParamètres()
                picBase.Visible = True
                picBase.Enabled = True
                picBase.Refresh()
                g.Dispose()
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub
    Private Sub mnuEffacerMéridienneTM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEffacerMéridienneTM.Click
        If flagDonnéesBrutes = False Then
            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "
            tt = tt & "avant d'activer cette commande."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
            Exit Sub
        End If
        ' With flagGreenwich set, the main meridian item stays disabled; otherwise it is enabled.
        If flagGreenwich = True Then mnuMéridien.Enabled = False
        If flagGreenwich = False Then mnuMéridien.Enabled = True
        flagDisplay_1 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False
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
        picItaliques.Enabled = False
        picItaliques.Visible = False
        If mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen" Then
            mnuEffacerMéridienneTM.Text = "Effacer la méridienne de temps moyen"
            ' Drawing the mean-time meridian makes its focus command available.
            FlagEffacerMéridienneTM = False
            mnuFocusMéri.Enabled = True
            picBase.Visible = True
            picBase.Enabled = True
            CadranBrutParamètres()
            picBase.Refresh()
            g.Dispose()
            Exit Sub
        End If

        ' Erasing the mean-time meridian also ends any focus on it. The minute-lines and focus
        ' captions return to their initial wording, and the focus item is disabled. The menus the
        ' focus disabled are enabled again, the anniversary item only if flagAnniversaireFait is
        ' set.
        If mnuEffacerMéridienneTM.Text = "Effacer la méridienne de temps moyen" Then
            mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen"
            mnuDessinerMinutes.Text = "Dessiner les droites horaires des minutes sur la plage de la méridienne"
            mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"
            FlagEffacerMéridienneTM = True
            mnuFocusMéri.Enabled = False
            If flagAnniversaireFait = True Then mnuAnniversaire.Enabled = True
            mnuRemplacerCercles.Enabled = True
            mnuDécliColor.Enabled = True
            mnuPastilles.Enabled = True
            picBase.Visible = True
            picBase.Enabled = True
            CadranBrutParamètres()
            picBase.Refresh()
            g.Dispose()
            Exit Sub
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' There is no raw-data check here because mnuFocusMéri_Click enables this item when the
    ''' mean-time meridian focus starts and disables it when the focus ends. Both branches leave the
    ''' same menus disabled and show picMéridienne instead of picBase; only the caption and
    ''' flagDesMinutes differ.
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
        flagDisplay_8_fait = False
        g.Dispose()
        picFocus.Visible = False
        picFocus.Enabled = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picCH.Visible = False
        picCH.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picTable.Visible = False
        picTable.Enabled = False
        ' In the focus view, picBase is hidden as well, leaving picMéridienne as the only visible
        ' picture box.
        picBase.Visible = False
        picBase.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False
        ' Exactly one of these three tests holds for any finite Longitude. The Universal Time
        ' caption is chosen only when Longitude is nonzero and within ±0.17453292519943278, which
        ' equals π/18 to about 15 digits. For example, 0.1 or -0.1 gives Universal Time, while 0,
        ' 0.2 or -0.2 gives local mean time.
        If Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
        If Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
        If Abs(Longitude) > 0.17453292519943278 Then mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"

        If mnuDessinerMinutes.Text = "Dessiner les droites horaires des minutes sur la plage de la méridienne" Then
            mnuDessinerMinutes.Text = "Effacer les droites horaires des minutes sur la plage de la méridienne"
            mnuEffacerMéridienneTM.Enabled = False
            mnuRemplacerCercles.Enabled = False
            mnuDécliColor.Enabled = False
            mnuPastilles.Enabled = False
            ' Both branches keep flagFocusMéri set and flagFocusLégal cleared, matching the state
            ' mnuFocusMéri_Click sets when the focus starts.
            flagFocusMéri = True
            flagDesMinutes = True
            flagFocusLégal = False
            mnuAnniversaire.Enabled = False
            picBase.Visible = False
            picBase.Enabled = False
            picMéridienne.Enabled = True
            picMéridienne.Visible = True
            MéridienneParamètres()
            picMéridienne.Refresh()
            g.Dispose()
            Exit Sub
        End If
        If mnuDessinerMinutes.Text = "Effacer les droites horaires des minutes sur la plage de la méridienne" Then
            mnuDessinerMinutes.Text = "Dessiner les droites horaires des minutes sur la plage de la méridienne"
            mnuEffacerMéridienneTM.Enabled = False
            mnuRemplacerCercles.Enabled = False
            mnuDécliColor.Enabled = False
            mnuPastilles.Enabled = False
            flagFocusMéri = True
            flagDesMinutes = False
            flagFocusLégal = False
            mnuAnniversaire.Enabled = False
            picBase.Visible = False
            picBase.Enabled = False
            picMéridienne.Enabled = True
            picMéridienne.Visible = True
            MéridienneParamètres()
            picMéridienne.Refresh()
            g.Dispose()
            Exit Sub
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' This toggles a view limited to the mean-time meridian on picMéridienne. Entering the view
    ''' disables every command that acts on picBase. Leaving it re-enables only the commands whose
    ''' drawings exist, as recorded by the *Fait flags and flagHTU_HTM.
    ''' </summary>
    Private Sub mnuFocusMéri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFocusMéri.Click
        flagDisplay_1 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False
        g.Dispose()
        picFocus.Visible = False
        picFocus.Enabled = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picCH.Visible = False
        picCH.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picTable.Visible = False
        picTable.Enabled = False
        picBase.Visible = False
        picBase.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        If Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
        If Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
        If Abs(Longitude) > 0.17453292519943278 Then mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"

        If mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen" Then
            mnuFocusMéri.Text = "Désactiver le focus sur la méridienne de temps moyen"
            mnuEffacerMéridienneTM.Enabled = False
            mnuRemplacerCercles.Enabled = False
            mnuDécliColor.Enabled = False
            mnuPastilles.Enabled = False
            mnuRappoteur.Enabled = False
            If flagGreenwich = True Then mnuMéridien.Enabled = False
            If flagGreenwich = False Then mnuMéridien.Enabled = False
            mnuAnniversaire.Enabled = False
            mnuTemporaires.Enabled = False
            mnuBabyloniques.Enabled = False
            mnuItaliques.Enabled = False
            mnuDessinerMinutes.Enabled = True
            mnuDessinerLégale.Enabled = False
            mnuFocusHeureLégale.Enabled = False
            mnuHTU_HTMAnnéeComplète.Enabled = False
            mnuHTM_HTUHiverPrintemps.Enabled = False
            mnuHTU_HTMEtéAutomne.Enabled = False
            flagFocusMéri = True
            ' When the legal hours are drawn, their focus is turned off and their items disabled
            ' while this focus is on.
            If flagHeuresLégalesFait = True Then
                flagFocusLégal = False
                mnuDessinerLégale.Enabled = False
                mnuLégalHiverPrintemps.Enabled = False
                mnuLégalEtéAutomne.Enabled = False
                mnuFocusHeureLégale.Enabled = False
            End If
            mnuAnniversaire.Enabled = False
            picBase.Visible = False
            picBase.Enabled = False
            picMéridienne.Enabled = True
            picMéridienne.Visible = True
            MéridienneParamètres()
            picMéridienne.Refresh()
            g.Dispose()
            Exit Sub
        End If

        If mnuFocusMéri.Text = "Désactiver le focus sur la méridienne de temps moyen" Then
            mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"
            ' Leaving the focus resets the minute-lines caption and flagDesMinutes, so the next
            ' focus starts without minute lines.
            mnuDessinerMinutes.Text = "Dessiner les droites horaires des minutes sur la plage de la méridienne"
            mnuEffacerMéridienneTM.Enabled = True
            mnuRemplacerCercles.Enabled = True
            mnuDécliColor.Enabled = True
            mnuPastilles.Enabled = True
            mnuRappoteur.Enabled = True
            If flagGreenwich = True Then mnuMéridien.Enabled = False
            If flagGreenwich = False Then mnuMéridien.Enabled = True
            If flagHeuresDiversesFait = True Then
                mnuTemporaires.Enabled = True
                mnuBabyloniques.Enabled = True
                mnuItaliques.Enabled = True
            End If
            If flagHTU_HTM = True Then
                mnuHTU_HTMAnnéeComplète.Enabled = True
                mnuHTM_HTUHiverPrintemps.Enabled = True
                mnuHTU_HTMEtéAutomne.Enabled = True
            End If
            mnuDessinerMinutes.Enabled = False
            flagFocusMéri = False
            flagDesMinutes = False
            ' flagFocusLégal returns to True only when the legal hours exist.
            If flagHeuresLégalesFait = True Then
                flagFocusLégal = True
                mnuDessinerLégale.Enabled = True
                ' The legal-time sub-items come back only while the legal hours are drawn, that
                ' is, when mnuDessinerLégale shows one of its "Effacer" captions.
                If mnuDessinerLégale.Text = "Effacer l'heure en Temps Universel" Then
                    mnuLégalHiverPrintemps.Enabled = True
                    mnuLégalEtéAutomne.Enabled = True
                    mnuFocusHeureLégale.Enabled = True
                End If
                If mnuDessinerLégale.Text = "Effacer l'heure moyenne locale" Then
                    mnuLégalHiverPrintemps.Enabled = True
                    mnuLégalEtéAutomne.Enabled = True
                    mnuFocusHeureLégale.Enabled = True
                End If
            End If
            If flagAnniversaireFait = True Then mnuAnniversaire.Enabled = True
            ' Under flagGreenwich, the main meridian is put back in its drawn state before the
            ' redraw, even though its menu item stays disabled.
            If flagGreenwich = True Then flagBaMéridien = False
            picMéridienne.Enabled = False
            picMéridienne.Visible = False
            picBase.Visible = True
            picBase.Enabled = True
            CadranBrutParamètres()
            picBase.Refresh()
            g.Dispose()
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub

End Class
