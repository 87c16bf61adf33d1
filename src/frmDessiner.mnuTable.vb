' Menu handlers for the table on the dial drawing form. None of them runs until the raw dial data
' has been drawn (flagDonnéesBrutes). The parameters command discards earlier sidereal,
' horizontal-coordinate and UT / local-mean results before it opens frmTableParamètres. The draw
' command switches the table on or off on picBase through CadranBrutParamètres. The focus command
' filters the table and shows it alone on picTable. The handlers share the form-level flags, the
' message buffers tt, tt2 and tt3, and the graphics object g, which is disposed right after each
' panel Refresh.
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the table parameter form. Results computed on the old table are discarded first,
    ''' because they would no longer match the new table.
    ''' </summary>
    Private Sub mnuTableParamètres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableParamètres.Click
        ' Guard: the table is built on the raw dial data, so without it the handler only warns and
        ' returns.
        If Not (flagDonnéesBrutes) Then
            tt = "             Pour activer cette commande cliquer sur :                     "
            tt = tt & " > Le cadran > Dessiner les données brutes du cadran."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
            Exit Sub
        End If

        ' Chooses the hour label for the warning text from Longitude, using the threshold
        ' 0.17453292519943278. With Longitude = 0.1 the first test matches and the label is Temps
        ' Universel. With Longitude = 0 only the second matches, giving local mean hours. With
        ' Longitude = 0.2 only the third matches, again giving local mean hours. Exactly one of
        ' the three tests is true, so tt2 and tt3 are always set.
        If (Math.Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0) Then
            tt2 = "HEURES en TEMPS UNIVERSEL seront supprimés."
            tt3 = "HEURES en TEMPS UNIVERSEL"
        End If
        If (Math.Abs(Longitude) <= 0.17453292519943278 And Longitude = 0) Then
            tt2 = "HEURES MOYENNES LOCALES seront supprimés."
            tt3 = "HEURES MOYENNES LOCALES"
        End If
        If (Math.Abs(Longitude) > 0.17453292519943278) Then
            tt2 = "HEURES MOYENNES LOCALES seront supprimés."
            tt3 = "HEURES MOYENNES LOCALES"
        End If
        ' Results are discarded only when the menu is in its "modify" state. In any other state
        ' the form opens directly.
        If (mnuTableParamètres.Text = "Modifier les paramètres de la table") Then
            ' The seven Ifs below test combinations of sidereal (flagHeuresSidéralesFait),
            ' horizontal (flagAzimutHauteurFait) and UT / local-mean (flagHTU_HTM) results. Each
            ' branch clears the flags it tested, so any later test fails and at most one branch
            ' runs. When all three flags are False, nothing is discarded and no warning appears.
            ' This branch, with only hour results, clears those results alone and leaves
            ' flagModifTable unchanged.
            If Not (flagHeuresSidéralesFait) And Not (flagAzimutHauteurFait) And flagHTU_HTM Then
                tt = "Avec la modification des paramètres de la table les calculs" & vbCrLf
                tt = tt & "des " & tt3 & " seront supprimés." & vbCrLf & vbCrLf
                tt = tt & "Vous devrez relancer les calculs."
                MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")

                EffacerHeuresTU()
                picBase.Refresh() : g.Dispose()
            End If
            ' Sidereal and horizontal results exist but no hour results. Both result forms are
            ' closed and their arrays are shrunk to a single element.
            If flagHeuresSidéralesFait And flagAzimutHauteurFait And Not (flagHTU_HTM) Then
                tt = "Avec la modification des paramètres de la table les calculs"
                tt = tt & "HEURES SIDERALES et COORDONNEES HORIZONTALES seront supprimés." & vbCrLf & vbCrLf
                tt = tt & "Vous devrez relancer les calculs pour les afficher sur la nouvelle table."
                MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")

                flagHeuresSidéralesFait = False
                flagAzimutHauteurFait = False
                frmCooHorizontales.Close()
                frmHeuresSidérales.Close()
                ' ReDim without Preserve discards the old contents. Drawing code that reads these
                ' arrays must see the matching done flags as False, which is set just above.
                ReDim TBAzi(0, 0), TBHt(0, 0), DAzi(0, 0), DHaut(0, 0), TiDHaut(0, 0)
                ReDim DS(0), DssS(0)
                ' Every branch except the hours-only one sets flagModifTable to record that the
                ' table changed after results existed.
                flagModifTable = True
                flagHeuresSidéralesFait = False
                frmHeuresSidérales.Close()
                ' The year and season drawing menus and the erase menus are disabled. They would
                ' otherwise act on results that no longer exist, until the calculations are run
                ' again.
                mnuAnnée.Enabled = False : mnuHiverPrintemps.Enabled = False
                mnuEtéAutomne.Enabled = False
                mnuEffacerCadre.Enabled = False
                mnuEffacerMéridienne.Enabled = False : mnuEffacerSolsticesSidérales.Enabled = False
                mnuEffacerSidérales.Enabled = False

                flagAzimutHauteurFait = False
                frmCooHorizontales.Close()
                mnuAzimutHauteur.Enabled = False : mnuAzimut.Enabled = False : mnuHauteur.Enabled = False
                mnuEffacerMéridien.Enabled = False : mnuTracerAxes.Enabled = False
                mnuEffacerSolsticesHorizontales.Enabled = False
                mnuEffacerCooHorizon.Enabled = False
                picBase.Refresh() : g.Dispose()
            End If
            ' Only sidereal results exist. Only DS and DssS are released, but the
            ' horizontal-coordinate flag, form and menus are reset as well. This leaves both
            ' groups in the same not-computed state.
            If flagHeuresSidéralesFait And Not (flagAzimutHauteurFait) And Not (flagHTU_HTM) Then
                tt = "Avec la modification des paramètres de la table,"
                tt = tt & "le calcul des HEURES SIDERALES sera supprimé." & vbCrLf & vbCrLf
                tt = tt & "Vous devrez relancer le calcul pour l' afficher sur la nouvelle table."
                MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")

                flagHeuresSidéralesFait = False
                frmHeuresSidérales.Close() : ReDim DS(0), DssS(0)
                flagModifTable = True
                flagHeuresSidéralesFait = False
                frmHeuresSidérales.Close()


                mnuAnnée.Enabled = False : mnuHiverPrintemps.Enabled = False
                mnuEtéAutomne.Enabled = False
                mnuEffacerCadre.Enabled = False
                mnuEffacerMéridienne.Enabled = False : mnuEffacerSolsticesSidérales.Enabled = False
                mnuEffacerSidérales.Enabled = False

                flagAzimutHauteurFait = False
                frmCooHorizontales.Close()
                mnuAzimutHauteur.Enabled = False : mnuAzimut.Enabled = False : mnuHauteur.Enabled = False
                mnuEffacerMéridien.Enabled = False : mnuTracerAxes.Enabled = False
                mnuEffacerSolsticesHorizontales.Enabled = False
                mnuEffacerCooHorizon.Enabled = False
                picBase.Refresh() : g.Dispose()
            End If
            ' Only horizontal results exist. Its five arrays are released, and the sidereal flag,
            ' form and menus are reset as in the other branches.
            If Not (flagHeuresSidéralesFait) And flagAzimutHauteurFait And Not (flagHTU_HTM) Then
                tt = "Avec la modification des paramètres de la table,"
                tt = tt & "le calcul COORDONNEES HORIZONTALES sera supprimé." & vbCrLf & vbCrLf
                tt = tt & "Vous devrez relancer le calcul pour l' afficher sur la nouvelle table."
                MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")

                flagAzimutHauteurFait = False
                frmCooHorizontales.Close()
                ReDim TBAzi(0, 0), TBHt(0, 0), DAzi(0, 0), DHaut(0, 0), TiDHaut(0, 0)
                flagModifTable = True
                flagHeuresSidéralesFait = False
                frmHeuresSidérales.Close()


                mnuAnnée.Enabled = False : mnuHiverPrintemps.Enabled = False
                mnuEtéAutomne.Enabled = False
                mnuEffacerCadre.Enabled = False
                mnuEffacerMéridienne.Enabled = False : mnuEffacerSolsticesSidérales.Enabled = False
                mnuEffacerSidérales.Enabled = False

                flagAzimutHauteurFait = False
                frmCooHorizontales.Close()
                mnuAzimutHauteur.Enabled = False : mnuAzimut.Enabled = False : mnuHauteur.Enabled = False
                mnuEffacerMéridien.Enabled = False : mnuTracerAxes.Enabled = False
                mnuEffacerSolsticesHorizontales.Enabled = False
                mnuEffacerCooHorizon.Enabled = False
                picBase.Refresh() : g.Dispose()
            End If
            ' All three result sets exist. tt2 supplies the hour label chosen from Longitude for
            ' the warning.
            If flagHeuresSidéralesFait And flagAzimutHauteurFait And flagHTU_HTM Then
                tt = "Avec la modification des paramètres de la table, les calculs" & vbCrLf
                tt = tt & "des HEURES SIDERALES,COORDONNEES HORIZONTALES et" & vbCrLf
                tt = tt & tt2 & vbCrLf & vbCrLf
                tt = tt & "Vous devrez relancer les calculs."
                MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")

                ' flagHTU_HTM is cleared here, then cleared again inside EffacerHeuresTU, which
                ' also resets the hour menus and arrays.
                flagHTU_HTM = False
                flagHeuresSidéralesFait = False : flagAzimutHauteurFait = False
                frmCooHorizontales.Close() : frmHeuresSidérales.Close()
                ReDim TBAzi(0, 0), TBHt(0, 0), DAzi(0, 0), DHaut(0, 0), TiDHaut(0, 0)
                ReDim DS(0), DssS(0)
                flagModifTable = True
                flagHeuresSidéralesFait = False
                frmHeuresSidérales.Close()

                EffacerHeuresTU()

                mnuAnnée.Enabled = False : mnuHiverPrintemps.Enabled = False
                mnuEtéAutomne.Enabled = False
                mnuEffacerCadre.Enabled = False
                mnuEffacerMéridienne.Enabled = False : mnuEffacerSolsticesSidérales.Enabled = False
                mnuEffacerSidérales.Enabled = False

                flagAzimutHauteurFait = False
                frmCooHorizontales.Close()
                mnuAzimutHauteur.Enabled = False : mnuAzimut.Enabled = False : mnuHauteur.Enabled = False
                mnuEffacerMéridien.Enabled = False : mnuTracerAxes.Enabled = False
                mnuEffacerSolsticesHorizontales.Enabled = False
                mnuEffacerCooHorizon.Enabled = False
                picBase.Refresh() : g.Dispose()
            End If
            ' Sidereal and hour results exist. EffacerHeuresTU runs before the sidereal reset, and
            ' the horizontal group is disabled too.
            If flagHeuresSidéralesFait And Not (flagAzimutHauteurFait) And flagHTU_HTM Then
                tt = "Avec la modification des paramètres de la table, les calculs" & vbCrLf
                tt = tt & "des HEURES SIDERALES et " & tt3 & vbCrLf
                tt = tt & "seront supprimés" & vbCrLf & vbCrLf
                tt = tt & "Vous devrez relancer les calculs."
                MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")

                EffacerHeuresTU()

                flagHeuresSidéralesFait = False
                frmHeuresSidérales.Close() : ReDim DS(0), DssS(0)
                flagModifTable = True
                flagHeuresSidéralesFait = False
                frmHeuresSidérales.Close()


                mnuAnnée.Enabled = False : mnuHiverPrintemps.Enabled = False
                mnuEtéAutomne.Enabled = False
                mnuEffacerCadre.Enabled = False
                mnuEffacerMéridienne.Enabled = False : mnuEffacerSolsticesSidérales.Enabled = False
                mnuEffacerSidérales.Enabled = False

                flagAzimutHauteurFait = False
                frmCooHorizontales.Close()
                mnuAzimutHauteur.Enabled = False : mnuAzimut.Enabled = False : mnuHauteur.Enabled = False
                mnuEffacerMéridien.Enabled = False : mnuTracerAxes.Enabled = False
                mnuEffacerSolsticesHorizontales.Enabled = False
                mnuEffacerCooHorizon.Enabled = False
                picBase.Refresh() : g.Dispose()
            End If
            ' Horizontal and hour results exist. The message names the hours through tt2, which
            ' already ends with "seront supprimés."
            If Not (flagHeuresSidéralesFait) And flagAzimutHauteurFait And flagHTU_HTM Then
                tt = "Avec la modification des paramètres de la table, les calculs" & vbCrLf
                tt = tt & "des COORDONNEES HORIZONTALES et " & tt2 & vbCrLf & vbCrLf
                tt = tt & "Vous devrez relancer les calculs."
                MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")

                EffacerHeuresTU()

                flagAzimutHauteurFait = False
                frmCooHorizontales.Close()
                ReDim TBAzi(0, 0), TBHt(0, 0), DAzi(0, 0), DHaut(0, 0), TiDHaut(0, 0)
                flagModifTable = True
                flagHeuresSidéralesFait = False
                frmHeuresSidérales.Close()


                mnuAnnée.Enabled = False : mnuHiverPrintemps.Enabled = False
                mnuEtéAutomne.Enabled = False
                mnuEffacerCadre.Enabled = False
                mnuEffacerMéridienne.Enabled = False : mnuEffacerSolsticesSidérales.Enabled = False
                mnuEffacerSidérales.Enabled = False

                flagAzimutHauteurFait = False
                frmCooHorizontales.Close()
                mnuAzimutHauteur.Enabled = False : mnuAzimut.Enabled = False : mnuHauteur.Enabled = False
                mnuEffacerMéridien.Enabled = False : mnuTracerAxes.Enabled = False
                mnuEffacerSolsticesHorizontales.Enabled = False
                mnuEffacerCooHorizon.Enabled = False
                picBase.Refresh() : g.Dispose()
            End If
        End If

        ' These steps run in every case, including after the guard at the menu text. The parameter
        ' form is shown and brought to the front.
        frmTableParamètres.Show() : frmTableParamètres.BringToFront()
        ' The draw menu and table flag are reset so the next draw click redraws the table from the
        ' new parameters. Focus stays unavailable until that happens.
        mnuTableDessiner.Text = "Dessiner la table"
        mnuTableFocus.Enabled = False
        flagTableDessin = False
    End Sub

    ''' <summary>Clears the UT / local-mean hour results and their menus, as every change of the table does.</summary>
    Private Sub EffacerHeuresTU()
        ' All per-period hour flags are cleared together, so no hour drawing survives a table
        ' change.
        flagHTU_HTM = False
        flagAC = False : flagHP = False : flagEA = False : flagAnT = False
        flagHPT = False : flagEAT = False
        flagDhT = False : flagMéT = False : flagSoT = False
        mnuHTU_HTMAnnéeTable.Enabled = False
        mnuHTU_HTMHiverPrintempsTable.Enabled = False
        mnuHTM_HTUEtéAutomneTable.Enabled = False

        mnuHTU_HTMDessinerDroites.Enabled = False

        mnuHTU_HTMMéridienne.Enabled = False
        mnuHTU_HTMSolstices.Enabled = False
        mnuHTU_HTMEffacerHeures.Enabled = False

        mnuHTU_HTMAnnéeComplète.Enabled = False
        mnuHTM_HTUHiverPrintemps.Enabled = False
        mnuHTU_HTMEtéAutomne.Enabled = False

        ' The four hour arrays of each set are reduced to a single element, releasing the old
        ' traced lines.
        ReDim LgHPbr(0, 0), LgHPhh(0, 0), lgEAbr(0, 0), lgEAhh(0, 0)
        ReDim LgHPbr2(0, 0), LgHPhh2(0, 0), lgEAbr2(0, 0), lgEAhh2(0, 0)
    End Sub

    'GESTION des menus 
    '---------------------
    '-----------------------
    Private Sub mnuTableDessiner_Click(sender As Object, e As EventArgs) Handles mnuTableDessiner.Click
        ' Same guard as the parameters command: the table cannot be drawn or erased before the raw
        ' dial data exists.
        If Not (flagDonnéesBrutes) Then
            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "
            tt = tt & "avant d'activer cette commande."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
            Exit Sub
        End If
        ' Dimensions and distances are shown with three decimals by the "#0.000" format. For
        ' example, LargeurTable = 1.5 gives "1.500", and CbG = 0.25 gives "0.250" thanks to the
        ' leading 0 placeholder.
        LTable = Format(LargeurTable, "#0.000") : HTable = Format(HauteurTable, "#0.000")
        lblTable.Text = "Table:  L.= " & LTable & "   H.= " & HTable

        DistCbg = Format(CbG, "#0.000")
        DistCbH = Format(CbH, "#0.000")
        DistSDbg = Format(SDbG, "#0.000")
        DistSDbH = Format(SDbH, "#0.000")
        lblDistances.Text = "C.BG. = " & DistCbg & "   C.BH. = " & DistCbH & "              SD.BG. = " & DistSDbg & "   SD.BH. = " & DistSDbH

        ' All overlay panels are hidden and disabled, so only picBase remains visible for either
        ' the draw or the erase path.
        picAAA.Visible = False

        picMéridienne.Visible = False : picMéridienne.Enabled = False
        picFocus.Visible = False : picFocus.Enabled = False
        picHTU_HML.Enabled = False : picHTU_HML.Visible = False
        picTable.Visible = False : picTable.Enabled = False
        picCH.Visible = False : picCH.Enabled = False
        picHS.Visible = False : picHS.Enabled = False
        picStyle.Visible = False : picStyle.Enabled = False
        PicStyleConique.Visible = False : PicStyleConique.Enabled = False
        picTemporaires.Visible = False : picTemporaires.Enabled = False
        picBabyloniques.Visible = False : picBabyloniques.Enabled = False
        picItaliques.Enabled = False : picItaliques.Visible = False

        ' The menu text doubles as a toggle state. "Dessiner la table" draws the table and
        ' switches the menu to "Effacer la table", which then allows focus.
        If mnuTableDessiner.Text = "Dessiner la table" Then
            mnuTableDessiner.Text = "Effacer la table"
            mnuTableFocus.Enabled = True
            flagTableDessin = True : flagTableOK = True : FlagOkOk = True
            picBase.Visible = True : picBase.Enabled = True
            CadranBrutParamètres()
            picBase.Refresh() : g.Dispose()
            ' This Exit Sub is needed. The menu text was just changed to "Effacer la table", so
            ' without it the next test would match at once and erase the table drawn here.
            Exit Sub
        End If

        ' Erase path: the menu switches back to the draw state, and every focus display flag is
        ' reset so no focus view remains marked as done.
        If mnuTableDessiner.Text = "Effacer la table" Then
            mnuTableDessiner.Text = "Dessiner la table"
            flagDisplay_2 = False
            flagDisplay_3_fait = False
            flagDisplay_4_fait = False
            flagDisplay_5_fait = False
            flagDisplay_6_fait = False
            flagDisplay_7_fait = False
            flagDisplay_8_fait = False
            mnuTableFocus.Enabled = False
            flagTableOK = False
            picBase.Visible = True : picBase.Enabled = True
            ' The same redraw call is used for both paths. What CadranBrutParamètres renders
            ' depends on the flags set just before it.
            CadranBrutParamètres()
            picBase.Refresh() : g.Dispose()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Shows the table alone in focus mode on picTable. The command is enabled only after the table
    ''' has been drawn.
    ''' </summary>
    Private Sub mnuTableFocus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableFocus.Click
        ' flagDisplay_2 is set and every later display flag is cleared, so the other focus views
        ' are recomputed when next requested.
        flagDisplay_2 = True
        flagDisplay_3_fait = False : flagDisplay_4_fait = False : flagDisplay_5_fait = False : flagDisplay_6_fait = False
        flagDisplay_7_fait = False : flagDisplay_8_fait = False
        mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"
        ' The same threshold picks the menu labels, but here Longitude = 0 falls on the Temps
        ' Universel side. Only values beyond 0.17453292519943278 give the local mean hour labels.
        If (Math.Abs(Longitude) <= 0.17453292519943278) Then mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
        If (Math.Abs(Longitude) > 0.17453292519943278) Then mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"

        ' The table is filtered before any panel is switched, so PicTableParamètres below draws
        ' from the filtered state.
        FILTRERlaTable()

        picAAA.Visible = False
        ' picBase and every overlay panel are hidden, so picTable is the only visible drawing
        ' surface.
        picBase.Visible = False : picBase.Enabled = False
        picMéridienne.Visible = False : picMéridienne.Enabled = False
        picFocus.Visible = False : picFocus.Enabled = False
        picHTU_HML.Enabled = False : picHTU_HML.Visible = False
        picCH.Visible = False : picCH.Enabled = False
        picHS.Visible = False : picHS.Enabled = False
        picStyle.Visible = False : picStyle.Enabled = False
        PicStyleConique.Visible = False : PicStyleConique.Enabled = False
        picTemporaires.Visible = False : picTemporaires.Enabled = False
        picBabyloniques.Visible = False : picBabyloniques.Enabled = False
        picItaliques.Enabled = False : picItaliques.Visible = False

        ' The drawing menu label follows the same Longitude rule as the focus labels above.
        If (Math.Abs(Longitude) <= 0.17453292519943278) Then mnuDessinerLégale.Text = "Dessiner l'heure en Temps Universel"
        If (Math.Abs(Longitude) > 0.17453292519943278) Then mnuDessinerLégale.Text = "Dessiner l'heure moyenne locale"

        ' picTable is made visible before it is drawn. Refresh repaints it, and g is then disposed
        ' as after every repaint in this form.
        picTable.Visible = True : picTable.Enabled = True
        PicTableParamètres()
        picTable.Refresh() : g.Dispose()
    End Sub

End Class
