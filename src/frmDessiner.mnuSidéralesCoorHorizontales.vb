' Manages the drawing menu for two derived dial views and the return to the base dial: the
' sidereal-hours view in picHS, the horizontal-coordinates view in picCH, and the base dial in
' picBase. Most handlers follow the same path. They check that the view was computed, mark display
' 7 or 8 as current and clear the other "_fait" flags, and hide the other picture boxes. They then
' set form-level flags, show the target picture box, call HSTableParamètres or CoHTableParamètres,
' Refresh it, and call g.Dispose(). The menu captions themselves hold each toggle's state: a click
' compares the caption with a fixed French string, swaps it for the opposite text and sets the
' matching flagHSEffacer* or flagCHEffacer* flag before the redraw. The caption strings written
' and compared here must therefore stay identical character for character, or a click hides the
' panels and redraws nothing.
Imports System.Diagnostics.Process
Imports System.Math

Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

#Region "Menu Dessinner"
    '__________________________________________________________________________
    '                       Menu Dessinner
    ' 
    Private Sub mnuEffacerCadre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEffacerCadre.Click
        'Rétablit (efface) le cadran complet des heures sidérales
        'Le bouton Effacer le cadran devient Dessiner le cadran
        If flagHeuresSidéralesFait = False Then Exit Sub
        ' Marks the sidereal-hours view (display 7) as current and clears the "_fait" flags of
        ' displays 1 to 6 and 8; flagDisplay_7_fait is not reset here, unlike in
        ' mnuEffacerSidérales_Click.
        flagDisplay_7 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_8_fait = False
        ' Both captions go back to their "Dessiner" text whatever they held before, so their own
        ' toggles restart from the draw state.
        mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen"
        mnuDessinerLégale.Text = "Dessiner l'heure légale"
        ' Hides every other view's picture box; picHS itself is not touched here and is only shown
        ' and redrawn below when the caption matches one of the two texts.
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

        ' The caption is the toggle state: "Effacer le cadre" means the frame is currently drawn.
        ' This branch switches to the erased state by setting flagHSEffacerCadre before
        ' HSTableParamètres and the Refresh, so the redraw runs with the new value. The Exit Sub
        ' matters: without it the next If would match the caption just written and flip everything
        ' back.
        If mnuEffacerCadre.Text = "Effacer le cadre" Then
            mnuEffacerCadre.Text = "Dessiner le cadre"
            flagHSEffacerCadre = True
            picHS.Enabled = True
            picHS.Visible = True
            HSTableParamètres()
            picHS.Refresh()
            g.Dispose()
            Exit Sub
        End If
        ' Opposite branch: the caption returns to "Effacer le cadre" and flagHSEffacerCadre is
        ' cleared before the redraw. If the caption holds neither text, neither branch runs and
        ' the other panels stay hidden with nothing redrawn.
        If mnuEffacerCadre.Text = "Dessiner le cadre" Then
            mnuEffacerCadre.Text = "Effacer le cadre"
            flagHSEffacerCadre = False
            picHS.Enabled = True
            picHS.Visible = True
            HSTableParamètres()
            picHS.Refresh()
            g.Dispose()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Toggles the meridian on the sidereal-hours view. The dial-type flags choose which caption
    ''' wording is compared: south and meridional dials use "la méridienne", and the other listed
    ''' types use "le méridien". Each pair of branches otherwise works like the frame toggle,
    ''' setting flagHSEffacerMéridienne before HSTableParamètres and exiting at once.
    ''' </summary>
    Private Sub mnuEffacerMéridienne_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEffacerMéridienne.Click
        'Rétablit (efface) le cadran complet des heures sidérales
        'Le bouton Effacer le cadran devient Dessiner le cadran
        If flagHeuresSidéralesFait = False Then Exit Sub
        ' Same preparation as mnuEffacerCadre_Click; the two lists of flags and hidden panels must
        ' be kept in step when a panel is added.
        flagDisplay_7 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_8_fait = False
        mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen"
        mnuDessinerLégale.Text = "Dessiner l'heure légale"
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
        'Cadran Sud
        If flagSud = True Then
            ' Example with flagSud True and the caption "Effacer la méridienne": a click changes
            ' it to "Dessiner la méridienne", sets flagHSEffacerMéridienne to True and redraws
            ' picHS. The next click hits the second branch and restores both.
            If mnuEffacerMéridienne.Text = "Effacer la méridienne" Then
                mnuEffacerMéridienne.Text = "Dessiner la méridienne"
                flagHSEffacerMéridienne = True
                picHS.Enabled = True
                picHS.Visible = True
                HSTableParamètres()
                picHS.Refresh()
                g.Dispose()
                Exit Sub
            End If
            ' Reached only when the first branch did not match, because that branch always exits.
            If mnuEffacerMéridienne.Text = "Dessiner la méridienne" Then
                mnuEffacerMéridienne.Text = "Effacer la méridienne"
                flagHSEffacerMéridienne = False
                picHS.Enabled = True
                picHS.Visible = True
                HSTableParamètres()
                picHS.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If
        'Cadran méridional
        If flagMéridional = True Then
            ' Meridional dials share the south wording. Every matching branch ends in Exit Sub, so
            ' when several type flags are True, the first one in order (south, meridional,
            ' morning/evening, two-range, northern, austral) whose caption matches is the one that
            ' acts.
            If mnuEffacerMéridienne.Text = "Effacer la méridienne" Then
                mnuEffacerMéridienne.Text = "Dessiner la méridienne"
                flagHSEffacerMéridienne = True
                picHS.Enabled = True
                picHS.Visible = True
                HSTableParamètres()
                picHS.Refresh()
                g.Dispose()
                Exit Sub
            End If
            If mnuEffacerMéridienne.Text = "Dessiner la méridienne" Then
                mnuEffacerMéridienne.Text = "Effacer la méridienne"
                flagHSEffacerMéridienne = False
                picHS.Enabled = True
                picHS.Visible = True
                HSTableParamètres()
                picHS.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If

        'Cadran matin / soir
        If flagMatinSoir = True Then
            ' From here on the wording is "le méridien". A caption still reading "la méridienne"
            ' matches none of these branches, so nothing is toggled for these types.
            If mnuEffacerMéridienne.Text = "Effacer le méridien" Then
                mnuEffacerMéridienne.Text = "Dessiner le méridien"
                flagHSEffacerMéridienne = True
                picHS.Enabled = True
                picHS.Visible = True
                HSTableParamètres()
                picHS.Refresh()
                g.Dispose()
                Exit Sub
            End If
            If mnuEffacerMéridienne.Text = "Dessiner le méridien" Then
                mnuEffacerMéridienne.Text = "Effacer le méridien"
                flagHSEffacerMéridienne = False
                picHS.Enabled = True
                picHS.Visible = True
                HSTableParamètres()
                picHS.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If

        'Cadran Canadien
        If flag2PlagesHr = True Then
            ' Same toggle for the two-range dial, driven by flag2PlagesHr.
            If mnuEffacerMéridienne.Text = "Effacer le méridien" Then
                mnuEffacerMéridienne.Text = "Dessiner le méridien"
                flagHSEffacerMéridienne = True
                picHS.Enabled = True
                picHS.Visible = True
                HSTableParamètres()
                picHS.Refresh()
                g.Dispose()
                Exit Sub
            End If
            If mnuEffacerMéridienne.Text = "Dessiner le méridien" Then
                mnuEffacerMéridienne.Text = "Effacer le méridien"
                flagHSEffacerMéridienne = False
                picHS.Enabled = True
                picHS.Visible = True
                HSTableParamètres()
                picHS.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If

        'Cadran Septentrional
        If flagSeptentrional = True Then
            ' Same toggle for the northern dial.
            If mnuEffacerMéridienne.Text = "Effacer le méridien" Then
                mnuEffacerMéridienne.Text = "Dessiner le méridien"
                flagHSEffacerMéridienne = True
                picHS.Enabled = True
                picHS.Visible = True
                HSTableParamètres()
                picHS.Refresh()
                g.Dispose()
                Exit Sub
            End If
            If mnuEffacerMéridienne.Text = "Dessiner le méridien" Then
                mnuEffacerMéridienne.Text = "Effacer le méridien"
                flagHSEffacerMéridienne = False
                picHS.Enabled = True
                picHS.Visible = True
                HSTableParamètres()
                picHS.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If

        'Cadran australien
        If flagAustral = True Then
            ' The Else attached to this If ends the Sub when flagAustral is False. When no type
            ' flag and caption match, the panels hidden above stay hidden and picHS is neither
            ' refreshed nor re-enabled.
            If mnuEffacerMéridienne.Text = "Effacer le méridien" Then
                mnuEffacerMéridienne.Text = "Dessiner le méridien"
                flagHSEffacerMéridienne = True
                picHS.Enabled = True
                picHS.Visible = True
                HSTableParamètres()
                picHS.Refresh()
                g.Dispose()
                Exit Sub
            End If
            If mnuEffacerMéridienne.Text = "Dessiner le méridien" Then
                mnuEffacerMéridienne.Text = "Effacer le méridien"
                flagHSEffacerMéridienne = False
                picHS.Enabled = True
                picHS.Visible = True
                HSTableParamètres()
                picHS.Refresh()
                g.Dispose()
                Exit Sub
            End If
        Else : Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Toggles the solstice curves on the sidereal-hours view. Its flag polarity is the reverse of
    ''' the frame and meridian toggles: switching the caption to "Dessiner..." sets
    ''' flagHSEffacerSolstices to False, and switching back to "Effacer..." sets it to True. The
    ''' flag is therefore True while the caption offers to erase the curves.
    ''' </summary>
    Private Sub mnuEffacerSolsticesSidérales_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEffacerSolsticesSidérales.Click
        'Rétablit (efface) le cadran complet des heures sidérales
        'Le bouton Effacer le cadran devient Dessiner le cadran
        If flagHeuresSidéralesFait = False Then Exit Sub
        ' Same display bookkeeping as the other sidereal toggles.
        flagDisplay_7 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_8_fait = False
        mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen"
        mnuDessinerLégale.Text = "Dessiner l'heure légale"

        ' picAAA is hidden here in addition to the panels the frame and meridian toggles hide.
        picAAA.Visible = False
        picStyle.Visible = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
        picStyle.Enabled = False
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

        ' Example: the caption "Effacer les courbes des solstices" becomes "Dessiner les courbes
        ' des solstices", the flag becomes False and picHS is redrawn. The Exit Sub then stops the
        ' next test from undoing it.
        If mnuEffacerSolsticesSidérales.Text = "Effacer les courbes des solstices" Then
            mnuEffacerSolsticesSidérales.Text = "Dessiner les courbes des solstices"
            flagHSEffacerSolstices = False
            picHS.Enabled = True
            picHS.Visible = True
            HSTableParamètres()
            picHS.Refresh()
            g.Dispose()
            Exit Sub
        End If
        ' Reverse branch; a caption matching neither text leaves the flag and picHS as they were.
        If mnuEffacerSolsticesSidérales.Text = "Dessiner les courbes des solstices" Then
            mnuEffacerSolsticesSidérales.Text = "Effacer les courbes des solstices"
            flagHSEffacerSolstices = True
            picHS.Enabled = True
            picHS.Visible = True
            HSTableParamètres()
            picHS.Refresh()
            g.Dispose()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Leaves the sidereal-hours view for the base dial. It restores the sidereal captions and
    ''' disables the six sidereal menu items, this one included, so those toggles cannot be clicked
    ''' until they are enabled again.
    ''' </summary>
    Private Sub mnuEffacerSidérales_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEffacerSidérales.Click
        ' The frame, meridian and solstice captions are reset to their "Effacer" text, so the next
        ' time the sidereal view is shown these toggles start from the drawn state.
        mnuHiverPrintemps.Text = "Hiver et printemps"
        mnuEtéAutomne.Text = "Eté et automne"
        mnuEffacerCadre.Text = "Effacer le cadre"
        ' The meridian caption wording must match the dial type, because
        ' mnuEffacerMéridienne_Click recognises "la méridienne" only for south and meridional
        ' dials and "le méridien" for the others. The Else also covers the case where no type flag
        ' is set.
        If flagSud = True OrElse flagMéridional = True Then
            mnuEffacerMéridienne.Text = "Effacer la méridienne"
        Else
            mnuEffacerMéridienne.Text = "Effacer le méridien"
        End If
        mnuEffacerSolsticesSidérales.Text = "Effacer les courbes des solstices"
        mnuHiverPrintemps.Enabled = False
        mnuEtéAutomne.Enabled = False
        mnuEffacerCadre.Enabled = False
        mnuEffacerMéridienne.Enabled = False
        mnuEffacerSolsticesSidérales.Enabled = False
        mnuEffacerSidérales.Enabled = False
        ' picHS is hidden before picBase is shown, and CadranBrutParamètres runs before the
        ' Refresh so the base dial is redrawn with fresh parameters.
        picHS.Enabled = False
        picHS.Visible = False
        picBase.Enabled = True
        picBase.Visible = True
        CadranBrutParamètres()
        picBase.Refresh()
        g.Dispose()
        ' Both the current-display and done flags for display 7 are cleared here, so the sidereal
        ' view is neither current nor marked done afterwards.
        flagDisplay_7 = False
        flagDisplay_7_fait = False
    End Sub

    ''' <summary>
    ''' Switches to the horizontal-coordinates view in its combined azimuth-and-height mode. It
    ''' requires that flagAzimutHauteurFait is set and, unlike the azimuth and height handlers, also
    ''' that flagDonnéesBrutes is set. If that second check fails, a warning is shown instead of
    ''' exiting silently.
    ''' </summary>
    Private Sub mnuAzimutHauteur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAzimutHauteur.Click
        'Retour du cadran coordonnees horizontales vers le cadran coordonnées
        'Azimut et Hauteur.
        If flagAzimutHauteurFait = False Then Exit Sub
        If flagDonnéesBrutes = False Then
            tt = "             " &
                   "Pour activer cette commande cliquer sur :" &
                         "                     "
            tt = tt & " > Le cadran > Dessiner les données brutes du cadran."
            ' The padding spaces in the message and title lay out the text inside the MsgBox. The
            ' handler returns afterwards without changing any state.
            MsgBox(tt, MsgBoxStyle.Exclamation,
            "                                                Avertissement.")
            Exit Sub
        End If
        mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"
        ' The two tests are complementary, so exactly one caption applies. Example: Longitude =
        ' -0.2 gives Abs = 0.2, which is greater than 0.17453292519943278, so the local mean time
        ' wording is used. Longitude = 0.1 keeps the Universal Time wording. The same threshold is
        ' repeated below and in the azimuth, height and meridian handlers, so changing it means
        ' changing every copy.
        If Abs(Longitude) <= 0.17453292519943278 Then
            mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
        End If
        If Abs(Longitude) > 0.17453292519943278 Then
            mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
        End If
        ' flagdisplay_8 marks the horizontal-coordinates view as current. The done flags of
        ' displays 1 to 7 are cleared, display 7 included.
        flagdisplay_8 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        ' Makes the horizontal-view menu items visible and enabled. Within this code, mnuAzimut
        ' and mnuHauteur are enabled only here, so those handlers become reachable after this one
        ' has run.
        mnuAzimut.Enabled = True
        mnuHauteur.Enabled = True
        mnuEffacerMéridien.Visible = True
        mnuEffacerMéridien.Enabled = True
        mnuTracerAxes.Visible = True
        mnuTracerAxes.Enabled = True
        mnuEffacerCooHorizon.Enabled = True
        mnuEffacerCooHorizon.Visible = True
        mnuEffacerSolsticesHorizontales.Visible = True
        mnuEffacerSolsticesHorizontales.Enabled = True
        mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen"
        ' Same threshold test as for the focus caption, applied to the legal-time caption.
        If Abs(Longitude) <= 0.17453292519943278 Then
            mnuDessinerLégale.Text = "Dessiner l'heure en Temps Universel"
        End If
        If Abs(Longitude) > 0.17453292519943278 Then
            mnuDessinerLégale.Text = "Dessiner l'heure moyenne locale"
        End If
        ' picHS is hidden as well, so the sidereal view is removed when the horizontal view is
        ' shown.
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
        picHS.Visible = False
        picHS.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        ' The three mode flags are kept mutually exclusive: this handler selects the combined
        ' mode, mnuAzimut_Click the azimuth lines and mnuHauteur_Click the height curves.
        flagAzimutHauteur = True
        flagCHHauteur = False
        flagCHAzi = False
        ' The solstice and meridian flags are rebuilt from the current captions rather than reset,
        ' so an element the user erased before stays erased on return. A caption matching neither
        ' string leaves flagCHEffacerSolstices unchanged.
        If mnuEffacerSolsticesHorizontales.Text = "Effacer les courbes des solstices" Then
            flagCHEffacerSolstices = True
        End If
        If mnuEffacerSolsticesHorizontales.Text = "Dessiner les courbes des solstices" Then
            flagCHEffacerSolstices = False
        End If

        If mnuTracerAxes.Text = "Effacer les axes pour la référence du dessin" Then
            mnuTracerAxes.Text = "Effacer les axes pour la référence du dessin"
        End If
        If mnuTracerAxes.Text = "Tracer les axes pour la référence du dessin" Then
            mnuTracerAxes.Text = "Tracer les axes pour la référence du dessin"
        End If

        ' Uses the same type-to-wording mapping as the meridian toggle: a "Dessiner..." caption
        ' means the meridian is erased, so the flag is True, and any other caption gives False.
        ' Each If assigns the flag, so if several type flags are True the last one tested decides.
        If flagSud = True Then
            If mnuEffacerMéridien.Text = "Dessiner la méridienne" Then
                flagCHEffacerMéridien = True
            Else : flagCHEffacerMéridien = False
            End If
        End If

        If flagMéridional = True Then
            If mnuEffacerMéridien.Text = "Dessiner la méridienne" Then
                flagCHEffacerMéridien = True
            Else : flagCHEffacerMéridien = False
            End If
        End If

        If flagMatinSoir = True Then
            If mnuEffacerMéridien.Text = "Dessiner le méridien" Then
                flagCHEffacerMéridien = True
            Else : flagCHEffacerMéridien = False
            End If
        End If

        If flag2PlagesHr = True Then
            If mnuEffacerMéridien.Text = "Dessiner le méridien" Then
                flagCHEffacerMéridien = True
            Else : flagCHEffacerMéridien = False
            End If
        End If

        If flagSeptentrional = True Then
            If mnuEffacerMéridien.Text = "Dessiner le méridien" Then
                flagCHEffacerMéridien = True
            Else : flagCHEffacerMéridien = False
            End If
        End If

        If flagAustral = True Then
            If mnuEffacerMéridien.Text = "Dessiner le méridien" Then
                flagCHEffacerMéridien = True
            Else : flagCHEffacerMéridien = False
            End If
        End If

        ' All flags are set before CoHTableParamètres and the Refresh, so the redraw runs with
        ' their final values.
        picCH.Enabled = True
        picCH.Visible = True
        CoHTableParamètres()
        picCH.Refresh()
        g.Dispose()
        lblCadranType.Text = "Coordonnées horizontales."
        ' Centres the label horizontally. For a form 1000 pixels wide and a label preferring 300,
        ' Left = 500 - 150 = 350. Only the first half goes through CInt; the difference is a
        ' Double that is converted implicitly on assignment.
        lblCadranType.Left = CInt(Me.Size.Width / 2) - _
        Me.lblCadranType.PreferredWidth / 2
        lblCadranType.ForeColor = System.Drawing.Color.Aquamarine
        lblCadranType.Enabled = True
        lblCadranType.Visible = True
    End Sub

    ''' <summary>
    ''' Switches the horizontal-coordinates view to azimuth lines only. It does not re-check
    ''' flagDonnéesBrutes, does not update the focus captions and does not rebuild the solstice and
    ''' meridian flags, so those keep their last values.
    ''' </summary>
    Private Sub mnuAzimut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAzimut.Click
        If flagAzimutHauteurFait = False Then Exit Sub

        ' Same display bookkeeping and legal-time caption choice as the combined mode.
        flagdisplay_8 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen"
        If Abs(Longitude) <= 0.17453292519943278 Then
            mnuDessinerLégale.Text = "Dessiner l'heure en Temps Universel"
        End If
        If Abs(Longitude) > 0.17453292519943278 Then
            mnuDessinerLégale.Text = "Dessiner l'heure moyenne locale"
        End If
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
        picHS.Visible = False
        picHS.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        ' Selects azimuth mode and clears the other two mode flags. Here the label is updated
        ' before the redraw, whereas the combined mode updates it after.
        flagCHAzi = True
        flagCHHauteur = False
        flagAzimutHauteur = False
        lblCadranType.Text = "Coordonnées horizontales: droites d'azimut."
        ' Same centring arithmetic as in mnuAzimutHauteur_Click.
        lblCadranType.Left = CInt(Me.Size.Width / 2) -
        Me.lblCadranType.PreferredWidth / 2
        lblCadranType.ForeColor = System.Drawing.Color.Aquamarine
        lblCadranType.Enabled = True
        lblCadranType.Visible = True
        picCH.Enabled = True
        picCH.Visible = True
        CoHTableParamètres()
        picCH.Refresh()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Switches the horizontal view to height curves. Apart from the mode flag and the label text,
    ''' it matches mnuAzimut_Click step for step, including the missing flagDonnéesBrutes check.
    ''' </summary>
    Private Sub mnuHauteur_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHauteur.Click
        'On transforme le cadran coordonnées horizontales (shéma pour circuler)
        'en cadran des courbes de hauteur (changement du menu déroulant et de 
        'l'option Hauteur en Courbes de hauteur
        If flagAzimutHauteurFait = False Then Exit Sub

        ' Display 8 becomes current and displays 1 to 7 are marked not done.
        flagdisplay_8 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen"
        If Abs(Longitude) <= 0.17453292519943278 Then
            mnuDessinerLégale.Text = "Dessiner l'heure en Temps Universel"
        End If
        If Abs(Longitude) > 0.17453292519943278 Then
            mnuDessinerLégale.Text = "Dessiner l'heure moyenne locale"
        End If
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
        picTable.Visible = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picTable.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        flagCHHauteur = True 'N.B.: cadran coordonnées horizontales
        flagCHAzi = False
        flagAzimutHauteur = False
        lblCadranType.Text = "Coordonnées horizontales: courbes de hauteur."
        lblCadranType.Left = CInt(Me.Size.Width / 2) - _
        Me.lblCadranType.PreferredWidth / 2
        lblCadranType.ForeColor = System.Drawing.Color.Aquamarine
        lblCadranType.Enabled = True
        lblCadranType.Visible = True

        ' picCH is shown and redrawn last, after flagCHHauteur is set, so CoHTableParamètres runs
        ' with height mode active.
        picCH.Enabled = True
        picCH.Visible = True
        CoHTableParamètres()
        picCH.Refresh()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Toggles the meridian on the horizontal-coordinates view. It mirrors
    ''' mnuEffacerMéridienne_Click but uses mnuEffacerMéridien, flagCHEffacerMéridien, picCH and
    ''' CoHTableParamètres. mnuAzimutHauteur_Click reads the captions written here to rebuild
    ''' flagCHEffacerMéridien, so both must use the same strings.
    ''' </summary>
    Private Sub mnuEffacerMéridien_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEffacerMéridien.Click
        'Efface le méridien sur le cadran des coordonnées horizontales
        If flagAzimutHauteurFait = False Then Exit Sub
        ' Same bookkeeping as the other horizontal-view handlers; picAAA is hidden here as well.
        flagdisplay_8 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        picAAA.Visible = False
        mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen"
        If Abs(Longitude) <= 0.17453292519943278 Then
            mnuDessinerLégale.Text = "Dessiner l'heure en Temps Universel"
        End If
        If Abs(Longitude) > 0.17453292519943278 Then
            mnuDessinerLégale.Text = "Dessiner l'heure moyenne locale"
        End If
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
        picHS.Visible = False
        picHS.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False
        'Cadran Sud
        If flagSud = True Then
            ' Example with flagSud True: "Effacer la méridienne" becomes "Dessiner la méridienne",
            ' flagCHEffacerMéridien becomes True and picCH is redrawn. The Exit Sub stops the next
            ' If from matching the new caption and reverting it.
            If mnuEffacerMéridien.Text = "Effacer la méridienne" Then
                mnuEffacerMéridien.Text = "Dessiner la méridienne"
                flagCHEffacerMéridien = True
                picCH.Enabled = True
                picCH.Visible = True
                CoHTableParamètres()
                picCH.Refresh()
                g.Dispose()
                Exit Sub
            End If
            ' Reverse branch for south dials; it clears flagCHEffacerMéridien so the meridian is
            ' drawn again on the redraw.
            If mnuEffacerMéridien.Text = "Dessiner la méridienne" Then
                mnuEffacerMéridien.Text = "Effacer la méridienne"
                flagCHEffacerMéridien = False
                picCH.Enabled = True
                picCH.Visible = True
                CoHTableParamètres()
                picCH.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If
        'Cadran méridional
        If flagMéridional = True Then
            If mnuEffacerMéridien.Text = "Effacer la méridienne" Then
                mnuEffacerMéridien.Text = "Dessiner la méridienne"
                flagCHEffacerMéridien = True
                picCH.Enabled = True
                picCH.Visible = True
                CoHTableParamètres()
                picCH.Refresh()
                g.Dispose()
                Exit Sub
            End If
            If mnuEffacerMéridien.Text = "Dessiner la méridienne" Then
                mnuEffacerMéridien.Text = "Effacer la méridienne"
                flagCHEffacerMéridien = False
                picCH.Enabled = True
                picCH.Visible = True
                CoHTableParamètres()
                picCH.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If

        'Cadran matin / soir
        If flagMatinSoir = True Then
            ' The remaining dial types use the "le méridien" wording. As in the sidereal toggle,
            ' the first type flag in order whose caption matches is the one that acts.
            If mnuEffacerMéridien.Text = "Effacer le méridien" Then
                mnuEffacerMéridien.Text = "Dessiner le méridien"
                flagCHEffacerMéridien = True
                picCH.Enabled = True
                picCH.Visible = True
                CoHTableParamètres()
                picCH.Refresh()
                g.Dispose()
                Exit Sub
            End If
            If mnuEffacerMéridien.Text = "Dessiner le méridien" Then
                mnuEffacerMéridien.Text = "Effacer le méridien"
                flagCHEffacerMéridien = False
                picCH.Enabled = True
                picCH.Visible = True
                CoHTableParamètres()
                picCH.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If

        'Cadran Canadien
        If flag2PlagesHr = True Then
            ' Same toggle for the two-range dial.
            If mnuEffacerMéridien.Text = "Effacer le méridien" Then
                mnuEffacerMéridien.Text = "Dessiner le méridien"
                flagCHEffacerMéridien = True
                picCH.Enabled = True
                picCH.Visible = True
                CoHTableParamètres()
                picCH.Refresh()
                g.Dispose()
                Exit Sub
            End If
            If mnuEffacerMéridien.Text = "Dessiner le méridien" Then
                mnuEffacerMéridien.Text = "Effacer le méridien"
                flagCHEffacerMéridien = False
                picCH.Enabled = True
                picCH.Visible = True
                CoHTableParamètres()
                picCH.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If

        'Cadran Septentrional
        If flagSeptentrional = True Then
            ' Same toggle for the northern dial.
            If mnuEffacerMéridien.Text = "Effacer le méridien" Then
                mnuEffacerMéridien.Text = "Dessiner le méridien"
                flagCHEffacerMéridien = True
                picCH.Enabled = True
                picCH.Visible = True
                CoHTableParamètres()
                picCH.Refresh()
                g.Dispose()
                Exit Sub
            End If
            If mnuEffacerMéridien.Text = "Dessiner le méridien" Then
                mnuEffacerMéridien.Text = "Effacer le méridien"
                flagCHEffacerMéridien = False
                picCH.Enabled = True
                picCH.Visible = True
                CoHTableParamètres()
                picCH.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If

        'Cadran australien
        If flagAustral = True Then
            ' In the austral case the first branch exits after the redraw. If the caption matches
            ' neither text, the inner Else ends the Sub; if flagAustral is False, the outer Else
            ' does.
            If mnuEffacerMéridien.Text = "Effacer le méridien" Then
                mnuEffacerMéridien.Text = "Dessiner le méridien"
                flagCHEffacerMéridien = True
                picCH.Enabled = True
                picCH.Visible = True
                CoHTableParamètres()
                picCH.Refresh()
                g.Dispose()
                Exit Sub
            End If
            ' Reached only when the caption reads "Dessiner le méridien"; the Sub ends right after
            ' this redraw because nothing follows the If.
            If mnuEffacerMéridien.Text = "Dessiner le méridien" Then
                mnuEffacerMéridien.Text = "Effacer le méridien"
                flagCHEffacerMéridien = False
                picCH.Enabled = True
                picCH.Visible = True
                CoHTableParamètres()
                picCH.Refresh()
                g.Dispose()
            Else : Exit Sub
            End If
        Else : Exit Sub
        End If

    End Sub
#End Region 'Menu Dessiner

End Class
