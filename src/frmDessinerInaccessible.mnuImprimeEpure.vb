Imports System.Math
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing

Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

#Region "Formulaire Anglais en portrait"

#Region "Imprimer l'épure"

    ''' <summary>
    ''' Prints each visible pane as its own job, so several visible panes give several print jobs in
    ''' the order of the tests below. Each pane has a portrait and a landscape page handler.
    ''' </summary>
    Private Sub mnuImprimeEpure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImprimeEpure.Click

        ' Runs before any of the extent tests below, which read minX, maxX, minY and maxY.
        ParamètresDuGraphique()

        ' Only Visible is tested to decide whether a pane is printed. Enabled is not checked, so a
        ' pane that is visible but disabled still gets its own print job.
        If picBaseInaccessible.Visible Then

            ' The handler depends on the drawing's shape. A width of 200 and a height of 300 picks
            ' the portrait handler. A width of 300 and a height of 200 picks the landscape
            ' handler. Equal extents count as portrait.
            If Abs(maxX - minX) <= Abs(maxY - minY) Then

                ' The settings are written into pd_printPage itself before it is handed to the new
                ' document. After any print job, pd_printPage therefore holds Landscape False and
                ' Color True.
                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                ' A print error only shows its message. The method then goes on to test the
                ' remaining panes.
                Try
                    ' A new PrintDocument is created for each job, so AddHandler attaches exactly
                    ' one PrintPage handler to it. Handlers never build up on pd_printPage across
                    ' clicks or panes.
                    With New PrintDocument
                        ' The new document takes its page settings from pd_printPage rather than
                        ' keeping its own defaults. Any other setting stored in pd_printPage, such
                        ' as paper or margins, also reaches this job.
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The document raises PrintPage for each page it prints. This handler
                        ' draws those pages from the form's current state until it reports that no
                        ' more pages follow.
                        AddHandler .PrintPage, AddressOf pd_ImprimeDonnéesBrutesPortrait
                        ' Print runs on the calling thread and returns only when the job's
                        ' PrintPage calls are done. The next pane's job cannot start before this
                        ' one ends.
                        .Print()
                    End With
                Catch Explications As Exception
                    ' The catch covers failures inside the PrintPage handler as well as in Print
                    ' itself, because the handler runs inside Print. A failure partway through
                    ' ends only this pane's job.
                    MessageBox.Show(Explications.Message)
                End Try

            End If

            ' This is the exact complement of the test above, so each visible pane is printed
            ' once.
            If Abs(maxX - minX) > Abs(maxY - minY) Then

                ' These settings are the same as in the portrait branch. Only the handler attached
                ' below differs, so both branches change together if the page settings are edited.
                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    ' As in the portrait branch, a fresh document keeps this handler separate from
                    ' any job started earlier in the same click.
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' This handler is the partner of pd_ImprimeDonnéesBrutesPortrait. Renaming
                        ' either one of the pair means updating this AddressOf as well.
                        AddHandler .PrintPage, AddressOf pd_ImprimeDonnéesBrutesPaysage
                        .Print()
                    End With
                Catch Explications As Exception
                    ' After the message box is closed, control falls through to the picMéridienne
                    ' test below.
                    MessageBox.Show(Explications.Message)
                End Try

            End If

        End If

        ' The same portrait or landscape choice is repeated for every pane. Keep the handler pairs
        ' matched when adding a pane.
        If picMéridienne.Visible Then

            ' The extent test is evaluated again for each pane from the current field values.
            ' ParamètresDuGraphique is not called again between panes.
            If Abs(maxX - minX) <= Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' Each pane has its own portrait handler. Attaching another pane's handler
                        ' here would print that pane's drawing in place of this one.
                        AddHandler .PrintPage, AddressOf pd_ImprimeMéridiennePortrait
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If
            ' For a drawing 400 wide and 100 high, Abs(400) > Abs(100), so the landscape handler
            ' below is the one attached. With 100 by 400, the portrait block above runs instead.
            If Abs(maxX - minX) > Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        AddHandler .PrintPage, AddressOf pd_ImprimeMéridiennePaysage
                        .Print()
                    End With
                Catch Explications As Exception
                    ' Failures in this pane's job do not stop the remaining pane tests.
                    MessageBox.Show(Explications.Message)
                End Try

            End If

        End If

        ' picFocusLégales prints through the pd_ImprimeHeureMoyenne pair, not through handlers
        ' named after the pane. Look for that pair when changing this pane's printed output.
        If picFocusLégales.Visible Then

            If Abs(maxX - minX) <= Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The portrait member of the HeureMoyenne pair, used when height is at
                        ' least width.
                        AddHandler .PrintPage, AddressOf pd_ImprimeHeureMoyennePortrait
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

            If Abs(maxX - minX) > Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The landscape member of the HeureMoyenne pair, used only when width is
                        ' strictly greater than height.
                        AddHandler .PrintPage, AddressOf pd_ImprimeHeureMoyennePaysage
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

        End If

        ' picHTU_HML uses the matching pd_ImprimeHTU_HML pair. Its block sits after
        ' picFocusLégales, so its job follows that pane's job when both are visible.
        If picHTU_HML.Visible Then

            If Abs(maxX - minX) <= Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The portrait handler for picHTU_HML. Its partner is attached in the
                        ' block below.
                        AddHandler .PrintPage, AddressOf pd_ImprimeHTU_HMLPortrait
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

            If Abs(maxX - minX) > Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' This job uses the same pd_printPage settings that the portrait branch
                        ' writes.
                        AddHandler .PrintPage, AddressOf pd_ImprimeHTU_HMLPaysage
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

        End If

        ' picTemporaires is printed by the pd_ImprimeTemporaires pair.
        If picTemporaires.Visible Then

            If Abs(maxX - minX) <= Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The portrait job for picTemporaires.
                        AddHandler .PrintPage, AddressOf pd_ImprimeTemporairesPortrait
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

            If Abs(maxX - minX) > Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The landscape job for picTemporaires.
                        AddHandler .PrintPage, AddressOf pd_ImprimeTemporairesPaysage
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

        End If

        ' picBabyloniques is printed by the pd_ImprimeBabyloniques pair.
        If picBabyloniques.Visible Then

            If Abs(maxX - minX) <= Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The portrait job for picBabyloniques.
                        AddHandler .PrintPage, AddressOf pd_ImprimeBabyloniquesPortrait
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

            If Abs(maxX - minX) > Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The landscape job for picBabyloniques.
                        AddHandler .PrintPage, AddressOf pd_ImprimeBabyloniquesPaysage
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

        End If

        ' picItaliques is printed by the pd_ImprimeItaliques pair.
        If picItaliques.Visible Then

            If Abs(maxX - minX) <= Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The portrait job for picItaliques.
                        AddHandler .PrintPage, AddressOf pd_ImprimeItaliquesPortrait
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

            If Abs(maxX - minX) > Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The landscape job for picItaliques.
                        AddHandler .PrintPage, AddressOf pd_ImprimeItaliquesPaysage
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

        End If

        ' picSidéralesInac is printed by the pd_ImprimeSidérales pair, whose name drops the Inac
        ' suffix.
        If picSidéralesInac.Visible Then

            If Abs(maxX - minX) <= Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The portrait job for picSidéralesInac.
                        AddHandler .PrintPage, AddressOf pd_ImprimeSidéralesPortrait
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

            If Abs(maxX - minX) > Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The landscape job for picSidéralesInac.
                        AddHandler .PrintPage, AddressOf pd_ImprimeSidéralesPaysage
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

        End If

        ' picCooHori is printed by the pd_ImprimeHorizontales pair.
        If picCooHori.Visible Then

            If Abs(maxX - minX) <= Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The portrait job for picCooHori.
                        AddHandler .PrintPage, AddressOf pd_ImprimeHorizontalesPortrait
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

            If Abs(maxX - minX) > Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The landscape job for picCooHori.
                        AddHandler .PrintPage, AddressOf pd_ImprimeHorizontalesPaysage
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

        End If

        ' picStyle is the last pane tested, so when several panes are visible its job is sent
        ' last. picAAAinac has no block here and is never printed by this menu.
        If picStyle.Visible Then

            If Abs(maxX - minX) <= Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The portrait job for picStyle.
                        AddHandler .PrintPage, AddressOf pd_ImprimeStylePortrait
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

            If Abs(maxX - minX) > Abs(maxY - minY) Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = True
                End With

                Try
                    With New PrintDocument
                        .DefaultPageSettings = pd_printPage.DefaultPageSettings
                        ' The landscape job for picStyle.
                        AddHandler .PrintPage, AddressOf pd_ImprimeStylePaysage
                        .Print()
                    End With
                Catch Explications As Exception
                    MessageBox.Show(Explications.Message)
                End Try

            End If

        End If

    End Sub


#End Region

#Region "Menu Fichier Fermer"

    ''' <summary>
    ''' Clears the axis flag and releases g before the form closes.
    ''' </summary>
    Private Sub mnuFichierFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFichierFermer.Click

        ' The flag is cleared before Close, so code that reads flagTracerAxes while the form is
        ' closing already sees False.
        flagTracerAxes = False

        ' g is disposed here as well as after every redraw below. The disposal comes before Close,
        ' while the form is still open.
        g.Dispose()

        ' Close raises the form's closing events. Any code in them runs after both lines above.
        Close()

    End Sub

#End Region

#Region "Dessiner les données brutes du cadran"

    ''' <summary>
    ''' Entry point for every other drawing menu here. It sets flagDonnéesBrutes, which the other
    ''' handlers check before doing anything.
    ''' </summary>
    Private Sub mnuDonnéesBrutesInac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDonnéesBrutesInac.Click

        ' Each redraw starts with this reset: flagDisplay_1 set and every flagDisplay_n_fait
        ' cleared. The other handlers repeat it.
        flagDisplay_1 = True

        flagDisplay_1_fait = False

        flagDisplay_2_fait = False

        flagDisplay_3_fait = False

        flagDisplay_4_fait = False

        flagDisplay_5_fait = False

        flagDisplay_6_fait = False

        ' Seven done-flags are cleared. A new flagDisplay_n_fait must also be cleared here and in
        ' every handler below that repeats this reset.
        flagDisplay_7_fait = False

        '________________________

        picAAAinac.Visible = False

        ' Every overlay pane is hidden and disabled, so only picBaseInaccessible stays on screen.
        picAAAinac.Enabled = False

        '_____________________________

        picMéridienne.Enabled = False

        ' For some panes Enabled is set before Visible, and for others after. Either order leaves
        ' the pane hidden and disabled.
        picMéridienne.Visible = False

        '_____________________________

        picFocusLégales.Enabled = False

        picFocusLégales.Visible = False

        '_____________________________

        picHTU_HML.Enabled = False

        picHTU_HML.Visible = False

        '_____________________________

        picCooHori.Enabled = False

        picCooHori.Visible = False

        '_____________________________

        picSidéralesInac.Enabled = False

        picSidéralesInac.Visible = False

        '_____________________________

        picStyle.Visible = False

        picStyle.Enabled = False

        '_____________________________

        picTemporaires.Visible = False

        picTemporaires.Enabled = False

        '_____________________________

        picBabyloniques.Visible = False

        picBabyloniques.Enabled = False

        '_____________________________

        picItaliques.Visible = False

        ' After this block no overlay pane is visible. Until another menu shows one, the print
        ' menu then finds only picBaseInaccessible to print.
        picItaliques.Enabled = False

        '_____________________________

        mnuEffacerCadreTrame.ForeColor = Color.Yellow

        ' These options can only be used after the raw data has been drawn.
        mnuEffacerCadreTrame.Enabled = True '''' disponible

        ' Only Enabled is set for these menus, and their captions are left as they are. A toggle
        ' caption changed earlier keeps its state across this redraw.
        mnuRemplacerCerclesInac.Enabled = True

        mnuDécliCouleur.Enabled = True

        mnuPastilles.Enabled = True

        '______________________________

        flagDonnéesBrutes = True

        ' This must be set before the other menu handlers run. Without it they show the warning
        ' and return.
        picBaseInaccessible.Enabled = True

        ' Enabled and Visible are both True before the parameters are computed and the pane is
        ' refreshed.
        picBaseInaccessible.Visible = True

        ' The parameters are computed before Refresh, so the repaint uses the current settings.
        CadranParamètres()

        ' Refresh invalidates the pane and repaints it at once. The paint therefore runs with the
        ' values CadranParamètres just set, and it finishes before g.Dispose below.
        picBaseInaccessible.Refresh()

        ' g is released after each redraw, here and in every handler below.
        g.Dispose()

    End Sub

#End Region

#Region "Effacer le cadre et la trame"

    ''' <summary>
    ''' Toggles the frame and grid. The current state is read from the menu text, so both strings
    ''' must match the designer text exactly.
    ''' </summary>
    Private Sub mnuEffacerCadreTrame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEffacerCadreTrame.Click

        ' Refuses to act until the raw data has been drawn.
        If Not flagDonnéesBrutes Then

            ' The warning text is built in two parts and passed to MsgBox.
            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "

            tt &= "avant d'activer cette commande."

            ' MsgBox is modal. The method ends once it is dismissed, with no flag, pane or caption
            ' changed.
            MsgBox(tt, MsgBoxStyle.Exclamation, _
             "                                                Avertissement.")

        Else

            flagDisplay_1 = True

            flagDisplay_1_fait = False

            flagDisplay_2_fait = False

            flagDisplay_3_fait = False

            flagDisplay_4_fait = False

            flagDisplay_5_fait = False

            flagDisplay_6_fait = False

            flagDisplay_7_fait = False

            '_____________________________

            picCooHori.Visible = False

            ' Unlike mnuDonnéesBrutesInac_Click, this handler leaves picAAAinac untouched. Only
            ' the nine overlay panes listed here are hidden.
            picCooHori.Enabled = False

            '_____________________________

            picMéridienne.Enabled = False

            picMéridienne.Visible = False

            '_____________________________

            picFocusLégales.Enabled = False

            ' picFocusLégales is hidden here even though one branch below shows it again. That
            ' branch sets Enabled and Visible back to True before the refresh.
            picFocusLégales.Visible = False

            '_____________________________

            picHTU_HML.Enabled = False

            picHTU_HML.Visible = False

            '_____________________________


            picSidéralesInac.Visible = False

            picSidéralesInac.Enabled = False

            '_____________________________

            picStyle.Visible = False

            picStyle.Enabled = False

            '_____________________________

            picTemporaires.Visible = False

            picTemporaires.Enabled = False

            '_____________________________

            picBabyloniques.Visible = False

            picBabyloniques.Enabled = False

            '_____________________________

            picItaliques.Visible = False

            picItaliques.Enabled = False

            '_____________________________

            If mnuEffacerCadreTrame.Text = "Effacer le cadre et la trame" Then

                ' The menu text is changed here, before the redraw.
                mnuEffacerCadreTrame.Text = "Dessiner le cadre et la trame"

                ' Both branches reset the mean-time meridian focus menu to its default caption.
                mnuFocusMéridienneTMinac.Text = "Focus sur la méridienne de temps moyen"

                ' flagFocusLégal decides which pane is redrawn: the legal-time focus pane or the
                ' base dial.
                If Not flagFocusLégal Then

                    ' flagCadreTrame becomes False when the caption switches to the Dessiner text,
                    ' and True when it switches back to the Effacer text. So after a redraw
                    ' through this method, the flag is True exactly when the caption offers to
                    ' erase.
                    flagCadreTrame = False

                    picBaseInaccessible.Enabled = True

                    picBaseInaccessible.Visible = True

                    ' flagCadreTrame is set before CadranParamètres and Refresh, so whichever of
                    ' them reads it sees the new value.
                    CadranParamètres()

                    picBaseInaccessible.Refresh()

                    g.Dispose()

                    ' Exactly one of the two branches always runs, and both exit. This keeps the
                    ' test below from seeing the text just written and switching it back.
                    Exit Sub

                End If

                ' This test is reached only when flagFocusLégal is True, because the False case
                ' has already exited above.
                If flagFocusLégal Then

                    flagCadreTrame = False

                    picFocusLégales.Enabled = True

                    picFocusLégales.Visible = True

                    ' The focus pane is set up by FocusLégalesParamètres rather than
                    ' CadranParamètres. The same flag change is therefore redrawn through the
                    ' legal-time pane's own parameters.
                    FocusLégalesParamètres()

                    picFocusLégales.Refresh()

                    g.Dispose()

                    Exit Sub

                End If

            End If

            ' Reached only when the text was "Dessiner le cadre et la trame" on entry.
            If mnuEffacerCadreTrame.Text = "Dessiner le cadre et la trame" Then

                ' For example, a caption of "Dessiner le cadre et la trame" on entry fails the
                ' first test, matches here, and becomes "Effacer le cadre et la trame" with
                ' flagCadreTrame True. If the caption matches neither string, the panes stay
                ' hidden and nothing is redrawn.
                mnuEffacerCadreTrame.Text = "Effacer le cadre et la trame"

                mnuFocusMéridienneTMinac.Text = "Focus sur la méridienne de temps moyen"

                If Not flagFocusLégal Then

                    flagCadreTrame = True

                    picBaseInaccessible.Enabled = True

                    picBaseInaccessible.Visible = True

                    CadranParamètres()

                    picBaseInaccessible.Refresh()

                    g.Dispose()

                    Exit Sub

                End If

                ' This last block needs no Exit Sub, because the method ends right after it.
                If flagFocusLégal Then

                    flagCadreTrame = True

                    picFocusLégales.Enabled = True

                    picFocusLégales.Visible = True

                    FocusLégalesParamètres()

                    picFocusLégales.Refresh()

                    g.Dispose()

                Else

                End If


            Else

            End If

        End If

    End Sub

#End Region

#Region "Menu Anniversaire"

    ''' <summary>
    ''' Shows or hides the anniversary curve on the base dial. The state is kept in the menu text.
    ''' </summary>
    Private Sub mnuAnniversaireInac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAnniversaireInac.Click

        ' This is the same guard as in the other menus. With flagDonnéesBrutes False, only the
        ' warning is shown.
        If Not flagDonnéesBrutes Then

            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "

            tt &= "avant d'activer cette commande."

            MsgBox(tt, MsgBoxStyle.Exclamation, _
             "                                                Avertissement.")

        Else

            flagDisplay_1 = True

            flagDisplay_1_fait = False

            flagDisplay_2_fait = False

            flagDisplay_3_fait = False

            flagDisplay_4_fait = False

            flagDisplay_5_fait = False

            flagDisplay_6_fait = False

            flagDisplay_7_fait = False

            '_____________________________

            picCooHori.Visible = False

            ' Every overlay is hidden before the branch, and both branches then show
            ' picBaseInaccessible alone.
            picCooHori.Enabled = False

            '_____________________________

            picMéridienne.Enabled = False

            picMéridienne.Visible = False

            '_____________________________

            picFocusLégales.Enabled = False

            picFocusLégales.Visible = False

            '_____________________________

            picHTU_HML.Enabled = False

            picHTU_HML.Visible = False

            '_____________________________


            picSidéralesInac.Visible = False

            picSidéralesInac.Enabled = False

            '_____________________________

            picStyle.Visible = False

            picStyle.Enabled = False

            '_____________________________

            picTemporaires.Visible = False

            picTemporaires.Enabled = False

            '_____________________________

            picBabyloniques.Visible = False

            picBabyloniques.Enabled = False

            '_____________________________

            picItaliques.Visible = False

            picItaliques.Enabled = False

            '_____________________________
            If mnuAnniversaireInac.Text = "Dessiner la courbe anniversaire" Then

                ' flagAnniversaireOK and FlagEffacerAnniversaire are always set to opposite
                ' values.
                mnuAnniversaireInac.Text = "Effacer la courbe anniversaire"

                flagAnniversaireOK = True

                FlagEffacerAnniversaire = False

                ' The focus flags are not tested here, unlike in the circles and colour menus, so
                ' the base dial is always the pane redrawn.
                picBaseInaccessible.Visible = True

                picBaseInaccessible.Enabled = True

                ' For example, a caption of "Dessiner la courbe anniversaire" on entry becomes
                ' "Effacer la courbe anniversaire", with flagAnniversaireOK True and
                ' FlagEffacerAnniversaire False. CadranParamètres and Refresh then redraw with
                ' those flags.
                CadranParamètres()

                picBaseInaccessible.Refresh()

                g.Dispose()

            Else

                ' An If/Else is used here, so no Exit Sub is needed. Any other menu text does
                ' nothing.
                If mnuAnniversaireInac.Text = "Effacer la courbe anniversaire" Then

                    ' The reverse case: the Effacer caption becomes the Dessiner caption, with
                    ' flagAnniversaireOK False and FlagEffacerAnniversaire True, followed by the
                    ' same redraw of the base dial.
                    mnuAnniversaireInac.Text = "Dessiner la courbe anniversaire"

                    flagAnniversaireOK = False

                    FlagEffacerAnniversaire = True

                    picBaseInaccessible.Visible = True

                    picBaseInaccessible.Enabled = True

                    CadranParamètres()

                    picBaseInaccessible.Refresh()

                    g.Dispose()

                Else

                End If

            End If

        End If

    End Sub

#End Region

#Region "Remplacer les cercles par les courbes de déclinaisons"

    ''' <summary>
    ''' Switches between declination circles and declination curves. The state is taken from the
    ''' menu text.
    ''' </summary>
    Private Sub mnuRemplacerCerclesInac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemplacerCerclesInac.Click

        If Not flagDonnéesBrutes Then

            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "

            tt &= "avant d'activer cette commande."

            MsgBox(tt, MsgBoxStyle.Exclamation, _
             "                                                Avertissement.")

        Else

            flagDisplay_1 = True

            flagDisplay_1_fait = False

            flagDisplay_2_fait = False

            flagDisplay_3_fait = False

            flagDisplay_4_fait = False

            flagDisplay_5_fait = False

            flagDisplay_6_fait = False

            flagDisplay_7_fait = False

            '_____________________________

            picCooHori.Visible = False

            picCooHori.Enabled = False

            '_____________________________

            picMéridienne.Enabled = False

            picMéridienne.Visible = False

            '_____________________________

            picFocusLégales.Enabled = False

            picFocusLégales.Visible = False

            '_____________________________

            picHTU_HML.Enabled = False

            picHTU_HML.Visible = False

            '_____________________________

            picSidéralesInac.Visible = False

            picSidéralesInac.Enabled = False

            '_____________________________

            picStyle.Visible = False

            picStyle.Enabled = False

            '_____________________________

            picTemporaires.Visible = False

            picTemporaires.Enabled = False

            '_____________________________

            picBabyloniques.Visible = False

            picBabyloniques.Enabled = False

            '_____________________________

            picItaliques.Visible = False

            picItaliques.Enabled = False

            '_____________________________

            If mnuRemplacerCerclesInac.Text = "Remplacer les cercles par les courbes de déclinaisons" Then

                ' The text is changed before the redraw, and the test below reads the text again.
                mnuRemplacerCerclesInac.Text = "Remplacer les courbes de déclinaisons par les cercles"

                ' Dots are turned off and their menu is locked while curves are shown. Switching
                ' back re-enables the menu but leaves flagPastilles False.
                mnuPastilles.Enabled = False

                ' This is true unless both flagFocusMéri and flagFocusLégal are set. Only then is
                ' the base dial redrawn.
                If Not flagFocusMéri Or Not flagFocusLégal Then

                    ' flagBaCercles True goes with the caption that offers to return to circles.
                    ' False goes with the caption that offers curves.
                    flagBaCercles = True

                    ' flagPastilles is cleared before CadranParamètres, so the parameters for this
                    ' redraw already see the dots turned off.
                    flagPastilles = False

                    picBaseInaccessible.Visible = True

                    picBaseInaccessible.Enabled = True

                    ' The base dial's parameters are recomputed with the new flags before Refresh
                    ' repaints it.
                    CadranParamètres()

                    picBaseInaccessible.Refresh()

                    g.Dispose()

                    ' Keeps the next test from matching the text just written. Without it the same
                    ' click would undo the change.
                    Exit Sub

                End If

            End If

            ' For example, with flagFocusMéri False, a caption of "Remplacer les courbes de
            ' déclinaisons par les cercles" on entry skips the first block. It matches here and
            ' becomes the circles-to-curves caption, with flagBaCercles False.
            If mnuRemplacerCerclesInac.Text = "Remplacer les courbes de déclinaisons par les cercles" Then

                mnuRemplacerCerclesInac.Text = "Remplacer les cercles par les courbes de déclinaisons"

                ' The dots menu becomes available again with the circles.
                mnuPastilles.Enabled = True

                ' How this test resolves: if either focus flag is False, it is True and the base
                ' dial is redrawn. If both are True, it is False, and only the caption and the
                ' dots menu change.
                If Not flagFocusMéri Or Not flagFocusLégal Then

                    flagBaCercles = False

                    picBaseInaccessible.Visible = True

                    picBaseInaccessible.Enabled = True

                    CadranParamètres()

                    picBaseInaccessible.Refresh()

                    ' As in every handler here, g is disposed only after Refresh has returned.
                    g.Dispose()

                Else

                End If

            Else

            End If

        End If

    End Sub

#End Region

#Region "Menu Décliraisons En Couleurs"
    ''' <summary>
    ''' Switches the declination lines between one colour and a blue-to-red range. The state is
    ''' taken from the menu text.
    ''' </summary>
    Private Sub mnuDécliCouleur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDécliCouleur.Click

        If Not flagDonnéesBrutes Then

            tt = "Cliquer le menu ''Dessiner les données brutes du cadran'' "

            tt &= "avant d'activer cette commande."

            MsgBox(tt, MsgBoxStyle.Exclamation, _
             "                                                Avertissement.")

        Else

            flagDisplay_1 = True

            flagDisplay_1_fait = False

            flagDisplay_2_fait = False

            flagDisplay_3_fait = False

            flagDisplay_4_fait = False

            flagDisplay_5_fait = False

            flagDisplay_6_fait = False

            flagDisplay_7_fait = False

            '_____________________________

            picMéridienne.Enabled = False

            ' This handler's hide list starts with picMéridienne and, like the other toggles,
            ' leaves picAAAinac as it is.
            picMéridienne.Visible = False

            '_____________________________

            picFocusLégales.Enabled = False

            picFocusLégales.Visible = False

            '_____________________________

            picHTU_HML.Enabled = False

            picHTU_HML.Visible = False

            '_____________________________

            picCooHori.Visible = False

            picCooHori.Enabled = False

            '_____________________________

            picSidéralesInac.Visible = False

            picSidéralesInac.Enabled = False

            '_____________________________

            picStyle.Visible = False

            picStyle.Enabled = False

            '_____________________________

            picTemporaires.Visible = False

            picTemporaires.Enabled = False

            '_____________________________

            picBabyloniques.Visible = False

            picBabyloniques.Enabled = False

            '_____________________________

            picItaliques.Visible = False

            picItaliques.Enabled = False

            '_____________________________

            '_____________________________

            '  Nouveau menu "Déclinaison en couleurs"

            If mnuDécliCouleur.Text = "Déclinaisons polychromes, de bleu en hiver à rouge en été" Then

                ' The text is changed first, and the redraw below depends on the focus flags.
                mnuDécliCouleur.Text = "Revenir aux déclinaisons monochromes"

                '________________

                If Not flagFocusMéri Or Not flagFocusLégal Then

                    ' The redraw happens only when the two focus flags are not both set.
                    flagColorVar = True

                    ' Here the parameters are computed before the pane is made visible. The
                    ' Refresh below still repaints with them.
                    CadranParamètres()

                    picBaseInaccessible.Visible = True

                    picBaseInaccessible.Enabled = True

                    picBaseInaccessible.Refresh()   ' rafraîssement avec CadranParamètres()

                    g.Dispose()

                    ' Keeps the next test from matching the text just written in this same click.
                    Exit Sub

                End If

            End If

            ' For example, a caption of "Revenir aux déclinaisons monochromes" on entry skips the
            ' first test and matches here. It becomes the polychrome caption, and with at least
            ' one focus flag clear, flagColorVar is set False and the base dial is redrawn.
            If mnuDécliCouleur.Text = "Revenir aux déclinaisons monochromes" Then

                mnuDécliCouleur.Text = "Déclinaisons polychromes, de bleu en hiver à rouge en été"

                ' Same focus condition as above. flagColorVar goes back to False only when the
                ' base dial is redrawn.
                If Not flagFocusMéri Or Not flagFocusLégal Then

                    flagColorVar = False

                    CadranParamètres()

                    picBaseInaccessible.Visible = True

                    picBaseInaccessible.Enabled = True

                    picBaseInaccessible.Refresh()  ' rafraîssement avec CadranParamètres()

                    ' Refresh has already repainted the pane with the new flagColorVar by the time
                    ' g is disposed.
                    g.Dispose()

                Else

                End If

            Else

            End If

        End If

    End Sub

#End Region


#End Region

End Class
