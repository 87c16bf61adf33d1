' Menu handlers on the drawing form switch between three drawings: the dial table panel
' picHTU_HML, the raw dial panel picBase and the temporary-hours panel picTemporaires. Each
' handler follows the same path. It marks one flagDisplay_N as active, clears the _fait flags of
' the others and hides the competing picture boxes. It then flips a drawing flag, calls the
' matching parameter routine (PicTableParamètres or CadranBrutParamètres), calls Refresh on the
' shown panel and finally disposes the shared g. Most toggles read their state from the menu
' item's current Text, so the exact label strings are part of the logic and must match across
' handlers.
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles the meridian line on the table drawing. The label wording depends on the dial-type
    ''' flags in Module1, so each group compares and rewrites its own pair of strings.
    ''' </summary>
    Private Sub mnuHTU_HTMMéridienne_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMMéridienne.Click
        ' Makes display 3 the active one and clears the _fait markers of every other display;
        ' display 3's own _fait flag is left unchanged.
        flagDisplay_3 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False
        ' Re-enables the six table menu items, which mnuHTU_HTMEffacerHeures_Click disables; any
        ' item of the group reached through this handler brings the rest back.
        mnuHTU_HTMHiverPrintempsTable.Enabled = True
        mnuHTU_HTMHiverPrintempsTable.Visible = True
        mnuHTM_HTUEtéAutomneTable.Enabled = True
        mnuHTM_HTUEtéAutomneTable.Visible = True
        mnuHTU_HTMDessinerDroites.Enabled = True
        mnuHTU_HTMDessinerDroites.Visible = True
        mnuHTU_HTMMéridienne.Enabled = True
        mnuHTU_HTMMéridienne.Visible = True
        mnuHTU_HTMSolstices.Enabled = True
        mnuHTU_HTMSolstices.Visible = True
        mnuHTU_HTMEffacerHeures.Enabled = True
        mnuHTU_HTMEffacerHeures.Visible = True
        ' Hides every other drawing panel so that only picHTU_HML is visible when it is redrawn
        ' below.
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
        picTable.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picCH.Visible = False
        picCH.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False
        ' Puts the three season items back to their "show" wording, while flagAC, flagHP and
        ' flagEA keep their values here.
        mnuHTU_HTMAnnéeComplète.Text = "Année complète"
        mnuHTM_HTUHiverPrintemps.Text = "Hiver et printemps"
        mnuHTU_HTMEtéAutomne.Text = "Eté et automne"
        ' South-facing or meridional dials use the feminine "la méridienne" labels; the other two
        ' groups below use "le méridien".
        If Module1.flagSud Or Module1.flagMéridional Then
            ' The Exit Sub after each toggle is required: without it, the next If would see the
            ' label just written and flip it straight back. If the label matches neither string of
            ' its group, control falls through to the next group, and when no group matches,
            ' nothing is redrawn.
            If mnuHTU_HTMMéridienne.Text = "Table__Dessiner la méridienne" Then
                mnuHTU_HTMMéridienne.Text = "Table__Effacer la méridienne"
                flagMéT = True
                picHTU_HML.Enabled = True
                picHTU_HML.Visible = True
                ' Order matters: the flag and label are set first, the parameter routine runs, and
                ' Refresh repaints picHTU_HML at once, so the repaint sees flagMéT before g is
                ' disposed.
                PicTableParamètres()
                picHTU_HML.Refresh()
                g.Dispose()
                Exit Sub
            End If
            If mnuHTU_HTMMéridienne.Text = "Table__Effacer la méridienne" Then
                mnuHTU_HTMMéridienne.Text = "Table__Dessiner la méridienne"
                flagMéT = False
                picHTU_HML.Enabled = True
                picHTU_HML.Visible = True
                PicTableParamètres()
                picHTU_HML.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If
        ' Morning and evening dials share the "le méridien" wording. When flagSud or
        ' flagMéridional is also set, the group above has already handled the click and exited.
        If Module1.flagMatin Or Module1.flagSoir Then
            If mnuHTU_HTMMéridienne.Text = "Table__Dessiner le méridien" Then
                mnuHTU_HTMMéridienne.Text = "Table__Effacer le méridien"
                flagMéT = True
                picHTU_HML.Enabled = True
                picHTU_HML.Visible = True
                PicTableParamètres()
                picHTU_HML.Refresh()
                g.Dispose()
                Exit Sub
            End If
            If mnuHTU_HTMMéridienne.Text = "Table__Effacer le méridien" Then
                mnuHTU_HTMMéridienne.Text = "Table__Dessiner le méridien"
                flagMéT = False
                picHTU_HML.Enabled = True
                picHTU_HML.Visible = True
                PicTableParamètres()
                picHTU_HML.Refresh()
                g.Dispose()
                Exit Sub
            End If
        End If
        ' Uses the same labels as the morning/evening group, so this group only acts when neither
        ' earlier group matched and exited first.
        If Module1.flag2PlagesHr Or Module1.flagSeptentrional Or Module1.flagAustral Then
            If mnuHTU_HTMMéridienne.Text = "Table__Dessiner le méridien" Then
                mnuHTU_HTMMéridienne.Text = "Table__Effacer le méridien"
                flagMéT = True
                picHTU_HML.Enabled = True
                picHTU_HML.Visible = True
                PicTableParamètres()
                picHTU_HML.Refresh()
                g.Dispose()
                Exit Sub
            End If
            ' No Exit Sub is needed here because this is the last step of the handler.
            If mnuHTU_HTMMéridienne.Text = "Table__Effacer le méridien" Then
                mnuHTU_HTMMéridienne.Text = "Table__Dessiner le méridien"
                flagMéT = False
                picHTU_HML.Enabled = True
                picHTU_HML.Visible = True
                PicTableParamètres()
                picHTU_HML.Refresh()
                g.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles the solstice curves on the table drawing, using the same panel setup as the meridian
    ''' handler.
    ''' </summary>
    Private Sub mnuHTU_HTMSolstices_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMSolstices.Click
        flagDisplay_3 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False
        mnuHTU_HTMHiverPrintempsTable.Enabled = True
        mnuHTU_HTMHiverPrintempsTable.Visible = True
        mnuHTM_HTUEtéAutomneTable.Enabled = True
        mnuHTM_HTUEtéAutomneTable.Visible = True
        mnuHTU_HTMDessinerDroites.Enabled = True
        mnuHTU_HTMDessinerDroites.Visible = True
        mnuHTU_HTMMéridienne.Enabled = True
        mnuHTU_HTMMéridienne.Visible = True
        mnuHTU_HTMSolstices.Enabled = True
        mnuHTU_HTMSolstices.Visible = True
        mnuHTU_HTMEffacerHeures.Enabled = True
        mnuHTU_HTMEffacerHeures.Visible = True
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
        picTable.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picCH.Visible = False
        picCH.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False
        mnuHTU_HTMAnnéeComplète.Text = "Année complète"
        mnuHTM_HTUHiverPrintemps.Text = "Hiver et printemps"
        mnuHTU_HTMEtéAutomne.Text = "Eté et automne"
        ' flagSoT becomes True when the label switches to the "Dessiner" wording and False when it
        ' switches to "Effacer", so the flag is True exactly while the menu offers to draw the
        ' curves.
        If mnuHTU_HTMSolstices.Text = "Table__Effacer les courbes des solstices" Then
            mnuHTU_HTMSolstices.Text = "Table__Dessiner les courbes des solstices"
            flagSoT = True
            picHTU_HML.Enabled = True
            picHTU_HML.Visible = True
            PicTableParamètres()
            picHTU_HML.Refresh()
            g.Dispose()
        ElseIf mnuHTU_HTMSolstices.Text = "Table__Dessiner les courbes des solstices" Then
            mnuHTU_HTMSolstices.Text = "Table__Effacer les courbes des solstices"
            flagSoT = False
            picHTU_HML.Enabled = True
            picHTU_HML.Visible = True
            PicTableParamètres()
            picHTU_HML.Refresh()
            g.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Leaves the table view: it resets every table label to its starting wording, disables the
    ''' whole table menu group including this item, and returns to the raw dial drawing.
    ''' </summary>
    Private Sub mnuHTU_HTMEffacerHeures_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMEffacerHeures.Click
        mnuHTU_HTMHiverPrintempsTable.Text = "Table__Hiver et printemps"
        mnuHTM_HTUEtéAutomneTable.Text = "Table__Eté et automne"
        mnuHTU_HTMDessinerDroites.Text = "Table__Dessiner les droites horaires"
        mnuHTU_HTMMéridienne.Text = "Table__Dessiner la méridienne"
        ' The solstice label is reset to its "Effacer" wording while flagSoT keeps whatever value
        ' it had.
        mnuHTU_HTMSolstices.Text = "Table__Effacer les courbes des solstices"
        mnuHTU_HTMHiverPrintempsTable.Enabled = False
        mnuHTM_HTUEtéAutomneTable.Enabled = False
        mnuHTU_HTMDessinerDroites.Enabled = False
        mnuHTU_HTMMéridienne.Enabled = False
        mnuHTU_HTMSolstices.Enabled = False
        mnuHTU_HTMEffacerHeures.Enabled = False
        ' Swaps panels so that picBase is the only one redrawn by CadranBrutParamètres and
        ' Refresh.
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picBase.Enabled = True
        picBase.Visible = True
        CadranBrutParamètres()
        picBase.Refresh()
        g.Dispose()
        ' The display 3 flags are cleared only after the synchronous repaint, so picBase is
        ' painted while flagDisplay_3 is still True.
        flagDisplay_3 = False
        flagDisplay_3_fait = False
    End Sub

    ''' <summary>
    ''' Shows or erases the hour lines for the full year on the raw dial. It works only once the raw
    ''' dial data has been drawn (flagDonnéesBrutes).
    ''' </summary>
    Private Sub mnuHTU_HTMAnnéeComplète_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMAnnéeComplète.Click
        ' Without the raw data, the handler only shows a warning and changes no flag or panel.
        If Not flagDonnéesBrutes Then
            tt = "             Pour activer cette commande cliquer sur :                     "
            tt &= " > Le cadran > Dessiner les données brutes du cadran."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
        Else
            ' Makes display 1 active and clears every _fait marker, including its own, so display
            ' 1 is treated as not yet done.
            flagDisplay_1 = True
            flagDisplay_1_fait = False
            flagDisplay_2_fait = False
            flagDisplay_3_fait = False
            flagDisplay_4_fait = False
            flagDisplay_5_fait = False
            flagDisplay_6_fait = False
            flagDisplay_7_fait = False
            flagDisplay_8_fait = False
            ' All panels are hidden, picBase included. picBase is shown again only inside the
            ' toggle branches, so if the label matches neither string, the form is left with these
            ' panels hidden. picTemporaires, picBabyloniques and picItaliques are not touched
            ' here.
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
            ' Resets the focus labels. The legal-hour label depends on the absolute longitude: for
            ' example, 0.1 gives the Universal Time wording and 0.2 gives the local mean time
            ' wording. The two tests are complementary, so exactly one applies unless Longitude is
            ' NaN, which leaves the label unchanged.
            mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"
            If Math.Abs(Module1.Longitude) <= 0.17453292519943278 Then mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
            If Math.Abs(Module1.Longitude) > 0.17453292519943278 Then mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
            ' The three season choices are exclusive: selecting one sets its flag, clears the
            ' other two flags and rewrites their labels to the "show" wording, so at most one of
            ' flagAC, flagHP and flagEA is True.
            If mnuHTU_HTMAnnéeComplète.Text = "Année complète" Then
                mnuHTU_HTMAnnéeComplète.Text = "Effacer l'année complète"
                mnuHTM_HTUHiverPrintemps.Text = "Hiver et printemps"
                mnuHTU_HTMEtéAutomne.Text = "Eté et automne"
                flagAC = True
                flagHP = False
                flagEA = False
                picBase.Enabled = True
                picBase.Visible = True
                CadranBrutParamètres()
                picBase.Refresh()
                g.Dispose()
            ElseIf mnuHTU_HTMAnnéeComplète.Text = "Effacer l'année complète" Then
                mnuHTU_HTMAnnéeComplète.Text = "Année complète"
                mnuHTM_HTUHiverPrintemps.Text = "Hiver et printemps"
                mnuHTU_HTMEtéAutomne.Text = "Eté et automne"
                flagAC = False
                flagHP = False
                flagEA = False
                picBase.Enabled = True
                picBase.Visible = True
                CadranBrutParamètres()
                picBase.Refresh()
                g.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the full-year handler, but selects the winter-and-spring set through flagHP.
    ''' </summary>
    Private Sub mnuHTM_HTUHiverPrintemps_Click(sender As Object, e As EventArgs) Handles mnuHTM_HTUHiverPrintemps.Click
        If Not flagDonnéesBrutes Then
            tt = "             Pour activer cette commande cliquer sur :                     "
            tt &= " > Le cadran > Dessiner les données brutes du cadran."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
        Else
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
            If Math.Abs(Module1.Longitude) <= 0.17453292519943278 Then mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
            If Math.Abs(Module1.Longitude) > 0.17453292519943278 Then mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
            ' The first click sets flagHP and relabels this item as an erase command; the next
            ' click clears all three season flags.
            If mnuHTM_HTUHiverPrintemps.Text = "Hiver et printemps" Then
                mnuHTM_HTUHiverPrintemps.Text = "Effacer hiver et printemps"
                mnuHTU_HTMAnnéeComplète.Text = "Année complète"
                mnuHTU_HTMEtéAutomne.Text = "Eté et automne"
                flagAC = False
                flagHP = True
                flagEA = False
                picBase.Enabled = True
                picBase.Visible = True
                CadranBrutParamètres()
                picBase.Refresh()
                g.Dispose()
            ElseIf mnuHTM_HTUHiverPrintemps.Text = "Effacer hiver et printemps" Then
                mnuHTU_HTMAnnéeComplète.Text = "Année complète"
                mnuHTM_HTUHiverPrintemps.Text = "Hiver et printemps"
                mnuHTU_HTMEtéAutomne.Text = "Eté et automne"
                flagAC = False
                flagHP = False
                flagEA = False
                picBase.Enabled = True
                picBase.Visible = True
                CadranBrutParamètres()
                picBase.Refresh()
                g.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the other two season handlers, selecting the summer-and-autumn set through
    ''' flagEA.
    ''' </summary>
    Private Sub mnuHTU_HTMEtéAutomne_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMEtéAutomne.Click
        If Not flagDonnéesBrutes Then
            tt = "             Pour activer cette commande cliquer sur :                     "
            tt &= " > Le cadran > Dessiner les données brutes du cadran."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
        Else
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
            If Math.Abs(Module1.Longitude) <= 0.17453292519943278 Then mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
            If Math.Abs(Module1.Longitude) > 0.17453292519943278 Then mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
            ' Selecting this set clears flagAC and flagHP so that only the summer-and-autumn set
            ' is drawn; erasing clears all three.
            If mnuHTU_HTMEtéAutomne.Text = "Eté et automne" Then
                mnuHTU_HTMEtéAutomne.Text = "Effacer été et automne"
                mnuHTU_HTMAnnéeComplète.Text = "Année complète"
                mnuHTM_HTUHiverPrintemps.Text = "Hiver et printemps"
                flagAC = False
                flagHP = False
                flagEA = True
                picBase.Enabled = True
                picBase.Visible = True
                CadranBrutParamètres()
                picBase.Refresh()
                g.Dispose()
            ElseIf mnuHTU_HTMEtéAutomne.Text = "Effacer été et automne" Then
                mnuHTU_HTMAnnéeComplète.Text = "Année complète"
                mnuHTM_HTUHiverPrintemps.Text = "Hiver et printemps"
                mnuHTU_HTMEtéAutomne.Text = "Eté et automne"
                flagAC = False
                flagHP = False
                flagEA = False
                picBase.Enabled = True
                picBase.Visible = True
                CadranBrutParamètres()
                picBase.Refresh()
                g.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws the temporary-hours dial. It needs both the raw dial data (flagDonnéesBrutes) and a
    ''' computed table (Module1.FlagCalculTableOk).
    ''' </summary>
    Private Sub mnuDessinerTemporaires_Click(sender As Object, e As EventArgs) Handles mnuDessinerTemporaires.Click
        ' g is disposed on entry, before any branch, so even the warning paths release it.
        g.Dispose()
        ' The three warning branches cover each missing prerequisite. The text lists only the menu
        ' steps still needed: the raw dial, the table, or both.
        If Not flagDonnéesBrutes And Module1.FlagCalculTableOk Then
            tt = "                    Pour activer cette commande.           " & vbCrLf
            tt &= "                                    Cliquer sur:" & vbCrLf
            tt &= " > Le cadran > Dessiner les données brutes du cadran.                 "
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                   Avertissement.")
        ElseIf Not flagDonnéesBrutes And Not Module1.FlagCalculTableOk Then
            tt = "                    Pour activer cette commande.           " & vbCrLf
            tt &= "                                    Cliquer sur:" & vbCrLf
            tt &= " > Le cadran > Dessiner les données brutes du cadran.                 " & vbCrLf
            tt &= "      Ensuite vous devez paramètrer la table du cadran." & vbCrLf
            tt &= "                                    Cliquer sur:" & vbCrLf
            tt &= "  > La table du cadran > Paramètrer la table du cadran." & vbCrLf & vbCrLf
            tt &= "NB: Pour mettre à jour les coordonnées polaires du tableau 3,       relancez le calcul des heures temporaires, babyloniques et        italiques à la fermeture de l'épure."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                   Avertissement.")
        ElseIf flagDonnéesBrutes And Not Module1.FlagCalculTableOk Then
            tt = "                    Pour activer cette commande,           " & vbCrLf
            tt &= "        vous devez paramètrer la table du cadran." & vbCrLf
            tt &= "                                  Cliquer sur:" & vbCrLf
            tt &= "> La table du cadran > Paramètrer la table du cadran." & vbCrLf & vbCrLf
            tt &= "NB: Pour mettre à jour les coordonnées polaires du tableau 3,       relancez le calcul des heures temporaires, babyloniques et        italiques à la fermeture de l'épure."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                 Avertissement.")
        Else
            ' Both prerequisites hold. The focus labels are reset with the same longitude test
            ' used by the season handlers.
            mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"
            If Math.Abs(Module1.Longitude) <= 0.17453292519943278 Then mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
            If Math.Abs(Module1.Longitude) > 0.17453292519943278 Then mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
            flagDisplay_4 = True
            flagDisplay_1_fait = False
            flagDisplay_2_fait = False
            flagDisplay_3_fait = False
            flagDisplay_5_fait = False
            flagDisplay_6_fait = False
            flagDisplay_7_fait = False
            flagDisplay_8_fait = False
            ' flagCleanTempo is cleared to undo a previous erase. FILTRERlaTable runs after
            ' flagHeuresTemporaires is set and before the panel is drawn, and flagTablesTBI is
            ' raised in Module2 right after it.
            flagCleanTempo = False
            flagHeuresTemporaires = True
            FILTRERlaTable()
            Module2.flagTablesTBI = True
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
            picBabyloniques.Visible = False
            picBabyloniques.Enabled = False
            picItaliques.Enabled = False
            picItaliques.Visible = False
            ' The label rewritten here belongs to mnuTemporaires, not to the clicked item, so
            ' clicking this item again redraws rather than toggles.
            mnuTemporaires.Text = "Effacer les heures temporaires"
            ' The dial starts with both the hour circles/lines and the solstice curves drawn.
            ' Their labels therefore show the "Effacer" wording, matching the True flags that the
            ' two toggle handlers below expect.
            flagTrameTemporaires = True
            mnuTrameTemporaires.Text = "Effacer les cercles et les droites horaires"
            mnuTrameTemporaires.Enabled = True
            flagCleanSolsticesTemporaires = True
            mnuEffacerSolsticesTemporaires.Text = "Effacer les courbes des solstices"
            mnuEffacerSolsticesTemporaires.Enabled = True
            mnuEffacerCadranTemporaires.Enabled = True
            picTemporaires.Enabled = True
            picTemporaires.Visible = True
            ' The parameters are computed, then Refresh repaints picTemporaires at once with the
            ' new flags before g is disposed.
            PicTableParamètres()
            picTemporaires.Refresh()
            g.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the hour circles and hour lines on the temporary-hours dial, keeping flagDisplay_4
    ''' active.
    ''' </summary>
    Private Sub mnuTrameTemporaires_Click(sender As Object, e As EventArgs) Handles mnuTrameTemporaires.Click
        g.Dispose()
        flagDisplay_4 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_5_fait = False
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
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False
        mnuTrameTemporaires.Enabled = True
        ' Any label other than the "Dessiner" wording, including the "Effacer" one set by the draw
        ' handler, switches to "Dessiner" and clears the flag. flagTrameTemporaires is therefore
        ' True exactly while the label offers to erase.
        If mnuTrameTemporaires.Text = "Dessiner les cercles et les droites horaires" Then
            mnuTrameTemporaires.Text = "Effacer les cercles et les droites horaires"
            flagTrameTemporaires = True
        Else
            mnuTrameTemporaires.Text = "Effacer les cercles et les droites horaires"
            mnuTrameTemporaires.Text = "Dessiner les cercles et les droites horaires"
            flagTrameTemporaires = False
        End If
        ' The temporary-hours panel is always shown and redrawn, whichever way the toggle went.
        picTemporaires.Enabled = True
        picTemporaires.Visible = True
        PicTableParamètres()
        picTemporaires.Refresh()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Toggles the solstice curves on the temporary-hours dial with the same text-driven pattern as
    ''' the circle/line toggle.
    ''' </summary>
    Private Sub mnuEffacerSolsticesTemporaires_Click(sender As Object, e As EventArgs) Handles mnuEffacerSolsticesTemporaires.Click
        g.Dispose()
        flagDisplay_4 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_5_fait = False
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
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False
        mnuTrameTemporaires.Enabled = True
        ' flagCleanSolsticesTemporaires is True exactly while the label shows the "Effacer"
        ' wording; any other label text leads to the "Dessiner" state with the flag cleared.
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
        PicTableParamètres()
        picTemporaires.Refresh()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Removes the temporary-hours dial and returns to the raw dial. Labels and flags go back to
    ''' the state that mnuDessinerTemporaires_Click expects before drawing.
    ''' </summary>
    Private Sub mnuEffacerCadranTemporaires_Click(sender As Object, e As EventArgs) Handles mnuEffacerCadranTemporaires.Click
        g.Dispose()
        flagDisplay_4 = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False
        ' flagDisplay_4 is cleared and flagCleanTempo raised, and mnuDessinerTemporaires_Click
        ' clears it again on the next draw.
        flagCleanTempo = True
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
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False
        ' The circle/line and solstice labels return to their "Effacer" wording with their flags
        ' False, and their items are disabled. A later draw sets the flags True again, so labels
        ' and flags match once more.
        mnuDessinerTemporaires.Text = "Dessiner le cadran des heures temporaires"
        flagTrameTemporaires = False
        mnuTrameTemporaires.Text = "Effacer les cercles et les droites horaires"
        mnuTrameTemporaires.Enabled = False
        flagCleanSolsticesTemporaires = False
        mnuEffacerSolsticesTemporaires.Text = "Effacer les courbes des solstices"
        mnuEffacerSolsticesTemporaires.Enabled = False
        mnuEffacerCadranTemporaires.Enabled = False
        mnuTemporaires.Text = "Dessiner les heures temporaires"
        flagHeuresTemporaires = False
        picTemporaires.Enabled = False
        picTemporaires.Visible = False
        ' picBase is shown and redrawn from the raw dial parameters in place of the hidden
        ' temporary-hours panel.
        picBase.Enabled = True
        picBase.Visible = True
        CadranBrutParamètres()
        picBase.Refresh()
        g.Dispose()
    End Sub
End Class
