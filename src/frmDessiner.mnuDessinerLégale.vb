' Menu handlers for a dial display, each following the same sequence: check that the raw dial data
' has been drawn, reset the shared flagDisplay flags, hide the overlay picture boxes, set the
' layer flags, then redraw through CadranBrutParamètres on picBase or FocusParamètresLégale on
' picFocus, refresh that box and dispose the shared g. The menu captions themselves hold the
' toggle state: each handler compares a caption with an exact string, picks the matching branch,
' and rewrites the caption so the next click takes the opposite branch. Longitude decides whether
' captions use the Universal Time wording or the mean local time wording. The flags set here
' (flagHeuresLégalesFait, flagLégalHiverPrintemps, flagLégalEtéAutomne, flagHeuresTemporaires and
' the others) are read by the drawing routines, so they must be set before those routines are
' called.
Option Explicit On
Imports System.Drawing.Drawing2D
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles the legal-time layer through four captions: draw or erase in Universal Time, and
    ''' draw or erase in mean local time. Drawing sets flagHeuresLégalesFait and
    ''' flagEffacerHeureLégale and enables the seasonal and focus menus. Erasing clears those flags
    ''' and disables the same menus. Both seasonal flags are cleared in all four branches, so this
    ''' command always redraws the full-year version and never one of the seasonal halves.
    ''' </summary>
    Private Sub mnuDessinerLégale_Click(sender As Object, e As EventArgs) Handles mnuDessinerLégale.Click

        ' Every command except the focus toggle refuses to run until flagDonnéesBrutes is set,
        ' shows this warning and returns before any flag or control is touched.
        If flagDonnéesBrutes = False Then
            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "
            tt = tt & "avant d'activer cette commande."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
            Exit Sub
        End If


        ' Each redraw resets these shared flags the same way (flagDisplay_1 on, all eight _fait
        ' flags off), so the drawing routines start from the same state whichever menu triggered
        ' them.
        flagDisplay_1 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False

        ' The overlay boxes are hidden and disabled so that only picBase remains visible after the
        ' redraw below; picBase itself is left alone here and shown in each branch.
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

        ' The branches are tested in sequence and each one ends with Exit Sub, so the caption
        ' rewritten inside a branch cannot also match a later test during the same click. If the
        ' caption matches none of the four strings, nothing runs after the overlays are hidden.
        If mnuDessinerLégale.Text = "Dessiner l'heure en Temps Universel" Then

            mnuDessinerLégale.Text = "Effacer l'heure en Temps Universel"
            mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
            flagHeuresLégalesFait = True
            flagEffacerHeureLégale = True
            flagLégalHiverPrintemps = False
            flagLégalEtéAutomne = False

            ' The mean-time meridian menus are re-enabled only when that meridian has been drawn
            ' and not erased, which restores them if a focus view had disabled them.
            If flagMéridienneTMFait = True And FlagEffacerMéridienneTM = False Then
                mnuEffacerMéridienneTM.Enabled = True
                mnuFocusMéri.Enabled = True
            End If

            ' The winter/spring and summer/autumn variants and the focus view only make sense once
            ' the legal-time layer is drawn, so they are enabled here and disabled again by the
            ' erase branches.
            mnuLégalHiverPrintemps.Enabled = True
            mnuLégalEtéAutomne.Enabled = True
            mnuFocusHeureLégale.Enabled = True

            picBase.Visible = True
            picBase.Enabled = True
            ' The flags are already set at this point, so CadranBrutParamètres draws with the new
            ' layer state; picBase must be visible first so that Refresh repaints it.
            CadranBrutParamètres()
            picBase.Refresh()
            ' g is disposed after the drawing call, so CadranBrutParamètres must leave g assigned
            ' to a live object; if it were Nothing, this line would throw a
            ' NullReferenceException.
            g.Dispose()
            Exit Sub
        End If

        ' Erasing keeps the Universal Time wording by switching the caption back to its draw form,
        ' then redraws without the legal-time layer.
        If mnuDessinerLégale.Text = "Effacer l'heure en Temps Universel" Then

            mnuDessinerLégale.Text = "Dessiner l'heure en Temps Universel"
            flagHeuresLégalesFait = False
            flagEffacerHeureLégale = False
            flagLégalHiverPrintemps = False
            flagLégalEtéAutomne = False

            If flagMéridienneTMFait = True And FlagEffacerMéridienneTM = False Then
                mnuEffacerMéridienneTM.Enabled = True
                mnuFocusMéri.Enabled = True
            End If
            ' The anniversary command is re-enabled only if its drawing has already been done.
            If flagAnniversaireFait = True Then
                mnuAnniversaire.Enabled = True
            End If

            mnuLégalHiverPrintemps.Enabled = False
            mnuLégalEtéAutomne.Enabled = False
            mnuFocusHeureLégale.Enabled = False

            picBase.Visible = True
            picBase.Enabled = True
            CadranBrutParamètres()
            picBase.Refresh()
            g.Dispose()
            Exit Sub
        End If

        ' Same as the Universal Time draw branch, but with the mean local time captions, which the
        ' seasonal handlers choose when Longitude is above the threshold.
        If mnuDessinerLégale.Text = "Dessiner l'heure moyenne locale" Then

            mnuDessinerLégale.Text = "Effacer l'heure moyenne locale"
            mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
            flagHeuresLégalesFait = True
            flagEffacerHeureLégale = True
            flagLégalHiverPrintemps = False
            flagLégalEtéAutomne = False

            If flagMéridienneTMFait = True And FlagEffacerMéridienneTM = False Then
                mnuEffacerMéridienneTM.Enabled = True
                mnuFocusMéri.Enabled = True
            End If

            mnuLégalHiverPrintemps.Enabled = True
            mnuLégalEtéAutomne.Enabled = True
            mnuFocusHeureLégale.Enabled = True

            picBase.Visible = True
            picBase.Enabled = True
            CadranBrutParamètres()
            picBase.Refresh()
            g.Dispose()
            Exit Sub
        End If

        If mnuDessinerLégale.Text = "Effacer l'heure moyenne locale" Then

            mnuDessinerLégale.Text = "Dessiner l'heure moyenne locale"

            flagHeuresLégalesFait = False
            flagEffacerHeureLégale = False
            flagLégalHiverPrintemps = False
            flagLégalEtéAutomne = False

            ' This is the only erase branch that also disables the minutes command; the Universal
            ' Time erase branch leaves it unchanged.
            mnuDessinerMinutes.Enabled = False

            If flagMéridienneTMFait = True And FlagEffacerMéridienneTM = False Then
                mnuEffacerMéridienneTM.Enabled = True
                mnuFocusMéri.Enabled = True
            End If
            If flagAnniversaireFait = True Then
                mnuAnniversaire.Enabled = True
            End If

            mnuLégalHiverPrintemps.Enabled = False
            mnuLégalEtéAutomne.Enabled = False
            mnuFocusHeureLégale.Enabled = False

            picBase.Visible = True
            picBase.Enabled = True
            CadranBrutParamètres()
            picBase.Refresh()
            g.Dispose()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Redraws the legal-time layer for the winter/spring half by setting flagLégalHiverPrintemps
    ''' and clearing the other two legal flags before calling CadranBrutParamètres.
    ''' </summary>
    Private Sub mnuLégalHiverPrintemps_Click(sender As Object, e As EventArgs) Handles mnuLégalHiverPrintemps.Click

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

        ' When the layer has already been drawn, the draw/erase caption is reset to its draw form
        ' in the wording chosen by Longitude, so the next click on it draws the full-year layer
        ' again. For example, Longitude -0.1 gives an absolute value of 0.1, which is at or below
        ' the threshold, so the Universal Time wording is used; Longitude 0.3 is above it, so the
        ' mean local time wording is used.
        If flagHeuresLégalesFait = True Then
            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                mnuDessinerLégale.Text = "Dessiner l'heure en Temps Universel"
                mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                mnuDessinerLégale.Text = "Dessiner l'heure moyenne locale"
                mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
            End If
            mnuDessinerLégale.Enabled = True
        End If

        ' flagEffacerHeureLégale is cleared while flagHeuresLégalesFait is left as it was, so the
        ' drawing routines receive the seasonal flag alone as the selection for this redraw.
        flagEffacerHeureLégale = False
        flagLégalHiverPrintemps = True
        flagLégalEtéAutomne = False

        mnuFocusHeureLégale.Enabled = True

        picBase.Enabled = True
        picBase.Visible = True
        CadranBrutParamètres()
        picBase.Refresh()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Redraws the summer/autumn half with flagLégalEtéAutomne set. Unlike the winter/spring
    ''' handler, it resets the captions without testing flagHeuresLégalesFait and does not change
    ''' whether mnuDessinerLégale is enabled.
    ''' </summary>
    Private Sub mnuLégalEtéAutomne_Click(sender As Object, e As EventArgs) Handles mnuLégalEtéAutomne.Click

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

        ' The two tests split Longitude at the same threshold, one using <= and the other using >,
        ' so exactly one caption pair is written for any numeric value.
        If Math.Abs(Longitude) <= 0.17453292519943278 Then
            mnuDessinerLégale.Text = "Dessiner l'heure en Temps Universel"
            mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
        End If
        If Math.Abs(Longitude) > 0.17453292519943278 Then
            mnuDessinerLégale.Text = "Dessiner l'heure moyenne locale"
            mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
        End If

        ' These three assignments leave only the summer/autumn selection set for
        ' CadranBrutParamètres.
        flagEffacerHeureLégale = False
        flagLégalHiverPrintemps = False
        flagLégalEtéAutomne = True

        mnuFocusHeureLégale.Enabled = True

        picBase.Enabled = True
        picBase.Visible = True
        CadranBrutParamètres()
        picBase.Refresh()
        g.Dispose()

    End Sub


    ''' <summary>
    ''' Switches between the normal dial on picBase and an enlarged legal-time view on picFocus,
    ''' again keyed on the caption text. This handler has no flagDonnéesBrutes check. It also hides
    ''' picBase at the start, and each branch then shows either picFocus or picBase again.
    ''' </summary>
    Private Sub mnuFocusHeureLégale_Click(sender As Object, e As EventArgs) Handles mnuFocusHeureLégale.Click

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

        ' The meridian focus caption is returned to its activate form, and flagFocusMéri is
        ' cleared below, so the two focus views are never both marked active.
        mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"

        ' Turning the focus on disables nearly every drawing command, so no other layer can be
        ' changed while picFocus is showing. Those commands are restored when the focus is turned
        ' off.
        If mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel" Then

            mnuFocusHeureLégale.Text = "Désactiver le focus sur l'heure en Temps Universel"

            mnuRemplacerCercles.Enabled = False

            mnuDécliColor.Enabled = False

            mnuPastilles.Enabled = False
            mnuRappoteur.Enabled = False
            mnuMéridien.Enabled = False
            mnuAnniversaire.Enabled = False

            mnuTemporaires.Enabled = False
            mnuBabyloniques.Enabled = False
            mnuItaliques.Enabled = False
            mnuDessinerLégale.Enabled = False
            mnuLégalHiverPrintemps.Enabled = False
            mnuLégalEtéAutomne.Enabled = False
            mnuEffacerMéridienneTM.Enabled = False
            mnuDessinerMinutes.Enabled = False
            mnuFocusMéri.Enabled = False

            mnuHTU_HTMAnnéeComplète.Enabled = False
            mnuHTM_HTUHiverPrintemps.Enabled = False
            mnuHTU_HTMEtéAutomne.Enabled = False
            ' flagFocusLégal tells the drawing routines that the legal-time focus is active. It
            ' must be set before FocusParamètresLégale runs.
            flagFocusMéri = False
            flagFocusLégal = True
            picFocus.Enabled = True
            picFocus.Visible = True

            ' In the focus branches FocusParamètresLégale replaces CadranBrutParamètres, and
            ' picFocus is refreshed instead of picBase; g is still disposed afterwards.
            FocusParamètresLégale()

            picFocus.Refresh()
            g.Dispose()
            Exit Sub
        End If

        ' Turning the focus off restores the menus disabled above, but only where the matching
        ' prerequisite flag shows that the command is usable (anniversary, diverse hours,
        ' HTU/HTM). It then clears flagFocusLégal and returns to the normal dial.
        If mnuFocusHeureLégale.Text = "Désactiver le focus sur l'heure en Temps Universel" Then

            mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"

            If flagAnniversaireFait = True Then
                mnuAnniversaire.Enabled = True
            End If
            mnuRemplacerCercles.Enabled = True

            mnuDécliColor.Enabled = True

            mnuPastilles.Enabled = True
            mnuRappoteur.Enabled = True
            mnuMéridien.Enabled = True
            ' The temporary, Babylonian and Italic hour commands come back only if
            ' flagHeuresDiversesFait is set; the mean local time branch further down does not
            ' restore them.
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
            mnuDessinerLégale.Enabled = True
            mnuLégalHiverPrintemps.Enabled = True
            mnuLégalEtéAutomne.Enabled = True
            ' The meridian focus is re-enabled only while the meridian is drawn, which the code
            ' detects because its menu reads "Effacer...". When the menu reads "Dessiner...", the
            ' meridian is erased and only the draw/erase command is enabled.
            If flagMéridienneTMFait = True And flagFocusMéri = False Then
                If mnuEffacerMéridienneTM.Text = "Effacer la méridienne de temps moyen" Then
                    mnuEffacerMéridienneTM.Enabled = True
                    mnuFocusMéri.Enabled = True
                End If
                If mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen" Then
                    mnuEffacerMéridienneTM.Enabled = True
                    mnuFocusMéri.Enabled = False
                End If
            End If

            flagFocusLégal = False
            picFocus.Visible = False
            picFocus.Enabled = False
            picBase.Visible = True
            picBase.Enabled = True
            CadranBrutParamètres()
            picBase.Refresh()
            g.Dispose()
            Exit Sub
        End If

        ' The mean local time focus disables a shorter list than the Universal Time branch; the
        ' protractor, meridian, temporary, Babylonian and Italic commands keep their current
        ' state.
        If mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale" Then

            mnuFocusHeureLégale.Text = "Désactiver le focus sur l'heure moyenne locale"

            mnuAnniversaire.Enabled = False
            mnuRemplacerCercles.Enabled = False
            mnuDécliColor.Enabled = False
            mnuPastilles.Enabled = False
            mnuDessinerLégale.Enabled = False
            mnuLégalHiverPrintemps.Enabled = False
            mnuLégalEtéAutomne.Enabled = False
            mnuEffacerMéridienneTM.Enabled = False
            mnuDessinerMinutes.Enabled = False
            mnuFocusMéri.Enabled = False
            mnuHTU_HTMAnnéeComplète.Enabled = False
            mnuHTM_HTUHiverPrintemps.Enabled = False
            mnuHTU_HTMEtéAutomne.Enabled = False
            flagFocusMéri = False
            flagFocusLégal = True
            picFocus.Enabled = True
            picFocus.Visible = True
            FocusParamètresLégale()
            picFocus.Refresh()
            g.Dispose()
            Exit Sub
        End If

        ' Restores the same commands that the mean local time focus disabled, using the same
        ' prerequisite checks, then redraws picBase with CadranBrutParamètres.
        If mnuFocusHeureLégale.Text = "Désactiver le focus sur l'heure moyenne locale" Then

            mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"

            If flagAnniversaireFait = True Then
                mnuAnniversaire.Enabled = True
            End If
            mnuRemplacerCercles.Enabled = True
            mnuDécliColor.Enabled = True
            mnuPastilles.Enabled = True
            mnuDessinerLégale.Enabled = True
            mnuLégalHiverPrintemps.Enabled = True
            mnuLégalEtéAutomne.Enabled = True
            If flagMéridienneTMFait = True And flagFocusMéri = False Then
                If mnuEffacerMéridienneTM.Text = "Effacer la méridienne de temps moyen" Then
                    mnuEffacerMéridienneTM.Enabled = True
                    mnuFocusMéri.Enabled = True
                End If
                If mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen" Then
                    mnuEffacerMéridienneTM.Enabled = True
                    mnuFocusMéri.Enabled = False
                End If
            End If
            If flagHTU_HTM = True Then
                mnuHTU_HTMAnnéeComplète.Enabled = True
                mnuHTM_HTUHiverPrintemps.Enabled = True
                mnuHTU_HTMEtéAutomne.Enabled = True
            End If
            flagFocusLégal = False
            picFocus.Visible = False
            picFocus.Enabled = False
            picBase.Visible = True
            picBase.Enabled = True
            CadranBrutParamètres()

            picBase.Refresh()
            g.Dispose()
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Toggles the temporary-hours layer through flagHeuresTemporaires, reading and rewriting the
    ''' menu caption to track whether the layer is drawn.
    ''' </summary>
    Private Sub mnuTemporaires_Click(sender As Object, e As EventArgs) Handles mnuTemporaires.Click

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

        ' This handler and the two that follow hide picBase together with the other overlays but
        ' leave picTemporaires, picBabyloniques and picItaliques untouched; picBase is shown again
        ' in whichever branch runs.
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


        picTable.Visible = False
        picTable.Enabled = False

        picBase.Visible = False
        picBase.Enabled = False

        picStyle.Visible = False
        picStyle.Enabled = False

        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False

        ' The focus captions are returned to their activate form, using the same Longitude
        ' threshold as the seasonal handlers, so that they match the normal dial drawn here.
        mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"

        If Math.Abs(Longitude) <= 0.17453292519943278 Then
            mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"

        End If
        If Math.Abs(Longitude) > 0.17453292519943278 Then
            mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"

        End If

        ' Drawing sets flagHeuresTemporaires before CadranBrutParamètres is called; erasing clears
        ' it before the same call, so both branches redraw the whole dial.
        If mnuTemporaires.Text = "Dessiner les heures temporaires" Then

            mnuTemporaires.Text = "Effacer les heures temporaires"
            flagHeuresTemporaires = True

            picBase.Enabled = True
            picBase.Visible = True
            CadranBrutParamètres()

            picBase.Refresh()
            g.Dispose()
            Exit Sub
        End If

        If mnuTemporaires.Text = "Effacer les heures temporaires" Then

            mnuTemporaires.Text = "Dessiner les heures temporaires"

            flagHeuresTemporaires = False

            picBase.Enabled = True
            picBase.Visible = True
            CadranBrutParamètres()

            picBase.Refresh()
            g.Dispose()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the temporary-hours toggle, driven by flagHeuresBabyloniques and the
    ''' mnuBabyloniques caption.
    ''' </summary>
    Private Sub mnuBabyloniques_Click(sender As Object, e As EventArgs) Handles mnuBabyloniques.Click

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

        mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"

        If Math.Abs(Longitude) <= 0.17453292519943278 Then
            mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
        End If
        If Math.Abs(Longitude) > 0.17453292519943278 Then
            mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
        End If

        ' The flag has to be set before CadranBrutParamètres runs so that the redraw includes the
        ' Babylonian hours.
        If mnuBabyloniques.Text = "Dessiner les heures babyloniques" Then

            mnuBabyloniques.Text = "Effacer les heures babyloniques"

            flagHeuresBabyloniques = True
            picBase.Enabled = True
            picBase.Visible = True
            CadranBrutParamètres()

            picBase.Refresh()
            g.Dispose()
            Exit Sub
        End If

        If mnuBabyloniques.Text = "Effacer les heures babyloniques" Then

            mnuBabyloniques.Text = "Dessiner les heures babyloniques"

            flagHeuresBabyloniques = False

            picBase.Enabled = True
            picBase.Visible = True
            CadranBrutParamètres()

            picBase.Refresh()
            g.Dispose()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Same pattern again for Italic hours, driven by flagHeuresItaliques and the mnuItaliques
    ''' caption.
    ''' </summary>
    Private Sub mnuItaliques_Click(sender As Object, e As EventArgs) Handles mnuItaliques.Click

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

        mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"

        If Math.Abs(Longitude) <= 0.17453292519943278 Then
            mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
        End If
        If Math.Abs(Longitude) > 0.17453292519943278 Then
            mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
        End If

        If mnuItaliques.Text = "Dessiner les heures italiques" Then

            mnuItaliques.Text = "Effacer les heures italiques"

            flagHeuresItaliques = True
            picBase.Enabled = True
            picBase.Visible = True
            CadranBrutParamètres()

            picBase.Refresh()
            g.Dispose()
            Exit Sub
        End If

        ' Erasing clears flagHeuresItaliques and redraws, so the Italic hour lines disappear while
        ' the other layer flags keep their values.
        If mnuItaliques.Text = "Effacer les heures italiques" Then

            mnuItaliques.Text = "Dessiner les heures italiques"

            flagHeuresItaliques = False

            picBase.Enabled = True
            picBase.Visible = True
            CadranBrutParamètres()

            picBase.Refresh()
            g.Dispose()
            Exit Sub
        End If

    End Sub

End Class
