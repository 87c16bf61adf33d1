Imports System.Math

Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This toggles the hour circle and line grid on the Babylonian view. The menu caption holds
    ''' the state: "Dessiner" means the grid is off and this click turns it on, while "Effacer"
    ''' means the reverse.
    ''' </summary>
    Private Sub mnuTrameBabyloniques_Click(sender As Object, e As EventArgs) Handles mnuTrameBabyloniques.Click
        flagDisplay_4 = True ' Déclenchement de Private Sub generalPaint_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint. Block5
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        'Cacher les images inutiles
        picStyle.Visible = False
        picStyle.Enabled = False
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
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
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        'Menus
        mnuTrameBabyloniques.Enabled = True 'Le menu est déjà actif
        ' The match on the caption is exact. Any caption other than this string falls into the
        ' Else branch and turns the grid off.
        If mnuTrameBabyloniques.Text = "Dessiner les cercles et les droites horaires" Then
            mnuTrameBabyloniques.Text = "Effacer les cercles et les droites horaires" ' Changement de texte du menu et de la variable de commande correspondante
            flagTrameBabyloniques = True
        Else
            mnuTrameBabyloniques.Text = "Effacer les cercles et les droites horaires"
            mnuTrameBabyloniques.Text = "Dessiner les cercles et les droites horaires"
            flagTrameBabyloniques = False
        End If

        'Images
        picBabyloniques.Enabled = True
        ' The picture is shown before the Refresh below, because a hidden control does not get
        ' painted.
        picBabyloniques.Visible = True
        '
        CadranParamètres()
        '
        picBabyloniques.Refresh() 'On rafraichit le picBabyloniques en commençant par recalculer SelectCadreT(), SelectCadreF(). Dans la sub picBabyloniques_Paint(sender As Object, e As PaintEventArgs) Handles picBabyloniques.Paint :
        g.Dispose()

    End Sub

    ''' <summary>
    ''' This toggles the solstice curves on the Babylonian view. flagCleanSolsticesBabyloniques True
    ''' goes with the caption offering to erase, which means the curves are shown.
    ''' </summary>
    Private Sub mnuEffacerSolsticesBabyloniques_Click(sender As Object, e As EventArgs) Handles mnuEffacerSolsticesBabyloniques.Click
        flagDisplay_4 = True ' Déclenchement de Private Sub generalPaint_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint et Block5
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        'Cacher les images inutiles
        picStyle.Visible = False
        picStyle.Enabled = False
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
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
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        'Cacher les  menus 
        mnuTrameBabyloniques.Enabled = True

        ' The match is exact. Any other caption takes the Else branch and hides the curves.
        If mnuEffacerSolsticesBabyloniques.Text = "Dessiner les courbes des solstices" Then 'Changement de texte du menu et de la variable de commande correspondante
            mnuEffacerSolsticesBabyloniques.Text = "Effacer les courbes des solstices"
            flagCleanSolsticesBabyloniques = True
        Else
            mnuEffacerSolsticesBabyloniques.Text = "Effacer les courbes des solstices"
            mnuEffacerSolsticesBabyloniques.Text = "Dessiner les courbes des solstices"
            flagCleanSolsticesBabyloniques = False
        End If

        'Images
        picBabyloniques.Enabled = True
        picBabyloniques.Visible = True
        '
        CadranParamètres()
        '

        picBabyloniques.Refresh() 'On rafraichit le pic Private Sub Sysdial_Paint(sender As Object, e As PaintEventArgs) Handles picBabyloniques.Paint
        g.Dispose()

    End Sub

    ''' <summary>
    ''' This leaves the Babylonian view. It sets flagDisplay_4 and both toggle flags to False,
    ''' disables the three Babylonian menus including this one, and brings back the base picture.
    ''' </summary>
    Private Sub mnuEffacerCadranBabyloniques_Click(sender As Object, e As EventArgs) Handles mnuEffacerCadranBabyloniques.Click
        flagDisplay_4 = False ' 
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        'Cacher les images inutiles
        picStyle.Visible = False
        picStyle.Enabled = False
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
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False

        'Cacher les  menus 
        flagTrameBabyloniques = False
        mnuTrameBabyloniques.Text = "Effacer les cercles et les droites horaires"
        mnuTrameBabyloniques.Enabled = False

        ' Both toggle flags are False after this, so the view starts with grid and curves off
        ' until a toggle is clicked.
        flagCleanSolsticesBabyloniques = False 'Changement de texte du menu et de la variable de commande correspondante
        mnuEffacerSolsticesBabyloniques.Text = "Effacer les courbes des solstices"
        mnuEffacerSolsticesBabyloniques.Enabled = False

        mnuEffacerCadranBabyloniques.Enabled = False

        'Cacher Images
        picBabyloniques.Enabled = False
        picBabyloniques.Visible = False


        'Montrer les autres images
        picBaseInaccessible.Enabled = True
        ' The base picture is made visible before its Refresh so that it actually repaints.
        picBaseInaccessible.Visible = True
        '
        CadranParamètres()
        '
        picBaseInaccessible.Refresh() 'On rafraichit le pic Private Sub Sysdial_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint
        g.Dispose()

    End Sub

    ''' <summary>
    ''' This is the entry into the Italic view. It runs only after the raw dial data has been drawn,
    ''' and each entry resets the grid and solstice toggles to on.
    ''' </summary>
    Private Sub mnuDessinerItaliques_Click(sender As Object, e As EventArgs) Handles mnuDessinerItaliques.Click
        'Est-ce que flagDonnéesBrutes est vrai ?
        If flagDonnéesBrutes = False Then
            tt = "             Pour activer cette commande, cliquer sur :                     "
            tt += " > Le cadran > Dessiner les données brutes du cadran.                 "
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
        Else
            flagDisplay_5 = True ' Déclenchement de Private Sub generalPaint_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint, Block5
            flagDisplay_1_fait = False
            flagDisplay_2_fait = False
            flagDisplay_3_fait = False
            flagDisplay_4_fait = False
            flagDisplay_5_fait = False
            flagDisplay_6_fait = False
            flagDisplay_7_fait = False

            'Cacher les images inutiles
            picStyle.Visible = False
            picStyle.Enabled = False
            picBaseInaccessible.Visible = False
            picBaseInaccessible.Enabled = False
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
            picTemporaires.Visible = False
            picTemporaires.Enabled = False
            picBabyloniques.Enabled = False
            picBabyloniques.Visible = False

            'Afficher les menus utiles
            mnuTrameItaliques.Enabled = True

            ' These are the entry defaults: grid on, and the caption offers to erase it.
            flagTrameItaliques = True 'Choix par défaut
            mnuTrameItaliques.Text = "Effacer les cercles et les droites horaires"
            mnuTrameItaliques.Enabled = True

            flagCleanSolsticesItaliques = True 'Choix par défaut
            ' With the leading space, this caption never equals the "Dessiner" string. The first
            ' solstice toggle click therefore takes the Else branch and turns the curves off,
            ' which matches the on state set here.
            mnuEffacerSolsticesItaliques.Text = " Effacer les courbes des solstices"
            mnuEffacerSolsticesItaliques.Enabled = True

            mnuEffacerCadranItaliques.Enabled = True

            'Images
            picItaliques.Enabled = True
            picItaliques.Visible = True
            '
            CadranParamètres()
            '
            picItaliques.Refresh() 'On rafraichit le picItaliques en commençant par recalculer SelectCadreT(), SelectCadreF(). Dans la sub picItaliques_Paint(sender As Object, e As PaintEventArgs) Handles picItaliques.Paint :
            g.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' This is the Italic counterpart of the Babylonian grid toggle. The caption holds the state
    ''' and is matched exactly.
    ''' </summary>
    Private Sub mnuTrameItaliques_Click(sender As Object, e As EventArgs) Handles mnuTrameItaliques.Click
        flagDisplay_5 = True ' Déclenchement de Private Sub generalPaint_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint et Block5
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        'Cacher les images inutiles
        picStyle.Visible = False
        picStyle.Enabled = False
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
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
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Enabled = False
        picBabyloniques.Visible = False

        'Cacher les  menus 
        mnuTrameItaliques.Enabled = True 'Le menu est déjà actif
        If mnuTrameItaliques.Text = "Dessiner les cercles et les droites horaires" Then
            mnuTrameItaliques.Text = "Effacer les cercles et les droites horaires" ' Changement de texte du menu et de la variable de commande correspondante
            flagTrameItaliques = True
        Else
            mnuTrameItaliques.Text = "Effacer les cercles et les droites horaires"
            mnuTrameItaliques.Text = "Dessiner les cercles et les droites horaires"
            flagTrameItaliques = False
        End If

        'Images
        picItaliques.Enabled = True
        picItaliques.Visible = True
        '
        CadranParamètres()
        '
        picItaliques.Refresh() 'On rafraichit le picItaliques en commençant par recalculer SelectCadreT(), SelectCadreF(). Dans la sub picItaliques_Paint(sender As Object, e As PaintEventArgs) Handles picItaliques.Paint :
        g.Dispose()
    End Sub

    ''' <summary>
    ''' This toggles the Italic solstice curves. True goes with the "Effacer" caption, meaning the
    ''' curves are shown. Any caption other than the exact "Dessiner" string, including the
    ''' space-prefixed default, hides them.
    ''' </summary>
    Private Sub mnuEffacerSolsticesItaliques_Click(sender As Object, e As EventArgs) Handles mnuEffacerSolsticesItaliques.Click
        flagDisplay_5 = True ' Déclenchement de Private Sub generalPaint_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint et Block5
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        'Cacher les images inutiles
        picStyle.Visible = False
        picStyle.Enabled = False
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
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
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Enabled = False
        picBabyloniques.Visible = False

        'Cacher les  menus 
        mnuTrameItaliques.Enabled = True

        If mnuEffacerSolsticesItaliques.Text = "Dessiner les courbes des solstices" Then 'Changement de texte du menu et de la variable de commande correspondante
            mnuEffacerSolsticesItaliques.Text = "Effacer les courbes des solstices"
            flagCleanSolsticesItaliques = True
        Else
            mnuEffacerSolsticesItaliques.Text = "Effacer les courbes des solstices"
            mnuEffacerSolsticesItaliques.Text = "Dessiner les courbes des solstices"
            flagCleanSolsticesItaliques = False
        End If

        'Images
        picItaliques.Enabled = True
        picItaliques.Visible = True
        '
        CadranParamètres()
        '
        picItaliques.Refresh() 'On rafraichit le picItaliques en commençant par recalculer SelectCadreT(), SelectCadreF(). Dans la sub picItaliques_Paint(sender As Object, e As PaintEventArgs) Handles picItaliques.Paint :
        g.Dispose()
    End Sub
    ''' <summary>
    ''' This leaves the Italic view. It sets flagDisplay_5 and both toggles to False, disables the
    ''' Italic menus and shows the base picture again.
    ''' </summary>
    Private Sub mnuEffacerCadranItaliques_Click(sender As Object, e As EventArgs) Handles mnuEffacerCadranItaliques.Click
        flagDisplay_5 = False ' Déclenchement de Private Sub generalPaint_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint et Block5
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        'Cacher les images inutiles
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picStyle.Visible = False 'Cacher les images inutiles
        picStyle.Enabled = False
        picCooHori.Visible = False
        picCooHori.Enabled = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Enabled = False
        picBabyloniques.Visible = False

        'Cacher les  menus 
        mnuTrameItaliques.Enabled = True
        flagTrameItaliques = False
        mnuTrameItaliques.Text = "Effacer les cercles et les droites horaires"
        mnuTrameItaliques.Enabled = False

        flagCleanSolsticesItaliques = False 'Changement de texte du menu et de la variable de commande correspondante
        mnuEffacerSolsticesItaliques.Text = " Effacer les courbes des solstices"
        mnuEffacerSolsticesItaliques.Enabled = False

        mnuEffacerCadranItaliques.Enabled = False

        'Cacher Images
        picItaliques.Enabled = False
        picItaliques.Visible = False

        'Montrer les autres images
        picBaseInaccessible.Enabled = True
        picBaseInaccessible.Visible = True
        '
        CadranParamètres()
        '
        picBaseInaccessible.Refresh() 'On rafraichit le pic Private Sub Sysdial_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint
        g.Dispose()

    End Sub


    ''' <summary>
    ''' This opens the full-year sidereal view. It returns silently when the sidereal hours have not
    ''' been computed, and that check comes before the raw data warning.
    ''' </summary>
    Private Sub mnuAnnéeInac_Click(sender As Object, e As EventArgs) Handles mnuAnnéeInac.Click

        'Des calculs sont-ils faits?
        If flagHeuresSidéralesFait = False Then Exit Sub

        'est-ce que flagDonnéesBrutes est vrai ?
        If flagDonnéesBrutes = 0 Then
            tt = "             Pour activer cette commande cliquer sur :                     "
            tt += " > Le cadran > Dessiner les données brutes du cadran."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
        Else

            ' Because flag 1 is cleared as well, a repaint after this redraws every block and not
            ' just block 6.
            flagDisplay_6 = True ' Déclenchement de Private Sub generalPaint_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint, Block6
            flagDisplay_1_fait = False
            flagDisplay_2_fait = False
            flagDisplay_3_fait = False
            flagDisplay_4_fait = False
            flagDisplay_5_fait = False
            flagDisplay_6_fait = False
            flagDisplay_7_fait = False

            'Afficher tous les menus utiles
            mnuHiverPrintempsInac.Enabled = True
            mnuHiverPrintempsInac.Visible = True

            mnuEtéAutomneInac.Enabled = True
            mnuEtéAutomneInac.Visible = True

            mnuEffacerCadreSidéralesInac.Enabled = True
            mnuEffacerCadreSidéralesInac.Visible = True

            mnuEffacerSolsticeSidéralesInac.Enabled = True
            mnuEffacerSolsticeSidéralesInac.Visible = True

            mnuEffacerSidéralesInac.Enabled = True
            mnuEffacerSidéralesInac.Visible = True

            'Cacher les images inutiles
            picBaseInaccessible.Visible = False
            picBaseInaccessible.Enabled = False
            picMéridienne.Enabled = False
            picMéridienne.Visible = False
            picFocusLégales.Enabled = False
            picFocusLégales.Visible = False
            picHTU_HML.Enabled = False
            picHTU_HML.Visible = False
            picCooHori.Visible = False
            picCooHori.Enabled = False
            picStyle.Visible = False
            picStyle.Enabled = False
            picTemporaires.Visible = False
            picTemporaires.Enabled = False
            picBabyloniques.Visible = False
            picBabyloniques.Enabled = False
            picItaliques.Visible = False
            picItaliques.Enabled = False

            ' On every entry the four captions go back to their defaults, so the sidereal view
            ' always opens in a known state.
            mnuHiverPrintempsInac.Text = "Hiver et printemps"
            mnuEtéAutomneInac.Text = "Eté et automne"
            mnuEffacerCadreSidéralesInac.Text = "Effacer le cadre"
            mnuEffacerSolsticeSidéralesInac.Text = "Effacer les courbes des solstices"

            ' Exactly one of the three epure flags is True. Flag 1 is winter and spring, flag 2 is
            ' summer and autumn, and flag 3 is the full year.
            flagHSEpure1 = False
            flagHSEpure2 = False
            flagHSEpure3 = True
            flagHSEffacerCadre = False
            ' The caption was just reset to "Effacer le cadre", so this always leaves
            ' flagHSEffacerCadre False and the frame drawn.
            If mnuEffacerCadreSidéralesInac.Text = "Dessiner le cadre" Then
                flagHSEffacerCadre = True
            Else
                flagHSEffacerCadre = False
            End If

            ' The polarities are opposite. flagHSEffacerCadre True means the frame is hidden, but
            ' flagHSEffacerSolsticesInac True means the curves are shown. Because of the reset
            ' above, this ends True.
            flagHSEffacerSolsticesInac = True
            If mnuEffacerSolsticeSidéralesInac.Text = "Dessiner les courbes des solstices" Then
                flagHSEffacerSolsticesInac = False
            Else
                flagHSEffacerSolsticesInac = True
            End If

            'Images
            picSidéralesInac.Enabled = True
            picSidéralesInac.Visible = True
            '
            SidéralesInacParamètres()
            '
            picSidéralesInac.Refresh() 'On rafraichit le picSidéralesInac en commençant par recalculer SelectCadreT(), SelectCadreF(). Dans la sub picSidéralesInac_Paint(sender As Object, e As PaintEventArgs) Handles picSidéralesInac.Paint :
            g.Dispose()

            lblCadranType.Text = "Heures sidérales."
            ' This centres the label on the form's outer width. For example, a width of 1000 and a
            ' preferred width of 200 give Left = 500 - 100 = 400.
            lblCadranType.Left = CInt(Me.Size.Width / 2) - (lblCadranType.PreferredWidth / 2)
            lblCadranType.ForeColor = System.Drawing.Color.DodgerBlue
            lblCadranType.Enabled = True
            lblCadranType.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' This shows only winter and spring. It requires the sidereal computation but does not test
    ''' flagDonnéesBrutes. The frame and solstice flags keep their current values, so those toggles
    ''' carry over between seasons.
    ''' </summary>
    Private Sub mnuHiverPrintempsInac_Click(sender As Object, e As EventArgs) Handles mnuHiverPrintempsInac.Click

        'Des calculs sont-ils faits?
        If flagHeuresSidéralesFait = False Then Exit Sub

        flagDisplay_6 = True ' Déclenchement de Private Sub generalPaint_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint, Block6
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        'Cacher les image inutiles
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picCooHori.Visible = False
        picCooHori.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Visible = False
        picItaliques.Enabled = False

        ' Setting only flag 1 True keeps exactly one epure selected.
        flagHSEpure1 = True
        flagHSEpure2 = False
        flagHSEpure3 = False

        'Images
        picSidéralesInac.Enabled = True
        picSidéralesInac.Visible = True
        '
        SidéralesInacParamètres()
        '
        picSidéralesInac.Refresh() 'On rafraichit le picSidéralesInac en commençant par recalculer SelectCadreT(), SelectCadreF(). Dans la sub picSidéralesInac_Paint(sender As Object, e As PaintEventArgs) Handles picSidéralesInac.Paint :
        g.Dispose()

        lblCadranType.Text = "Heures sidérales: hiver et printemps."
        lblCadranType.Left = CInt(Me.Size.Width / 2) - (lblCadranType.PreferredWidth / 2)
        lblCadranType.ForeColor = System.Drawing.Color.DodgerBlue
        lblCadranType.Enabled = True
        lblCadranType.Visible = True

    End Sub


    ''' <summary>
    ''' This is the summer and autumn counterpart. It selects epure 2 and leaves the frame and
    ''' solstice toggles as they are.
    ''' </summary>
    Private Sub mnuEtéAutomneInac_Click(sender As Object, e As EventArgs) Handles mnuEtéAutomneInac.Click

        'Des calculs sont-ils faits?
        If flagHeuresSidéralesFait = False Then Exit Sub

        flagDisplay_6 = True ' Déclenchement de Private Sub generalPaint_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint, Block6
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        'Cacher les image inutiles
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picCooHori.Visible = False
        picCooHori.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Visible = False
        picItaliques.Enabled = False

        flagHSEpure1 = False
        flagHSEpure2 = True
        flagHSEpure3 = False

        'Images
        picSidéralesInac.Enabled = True
        picSidéralesInac.Visible = True
        '
        SidéralesInacParamètres()

        '
        picSidéralesInac.Refresh()
        g.Dispose()

        lblCadranType.Text = "Heures sidérales: été et automne."
        lblCadranType.Left = CInt(Me.Size.Width / 2) - (lblCadranType.PreferredWidth / 2)
        lblCadranType.ForeColor = System.Drawing.Color.DodgerBlue
        lblCadranType.Enabled = True
        lblCadranType.Visible = True

    End Sub
    ''' <summary>
    ''' This toggles the sidereal frame. A "Effacer le cadre" caption sets flagHSEffacerCadre True,
    ''' which hides the frame, and the caption flips to "Dessiner le cadre".
    ''' </summary>
    Private Sub mnuEffacerCadreInac_Click(sender As Object, e As EventArgs) Handles mnuEffacerCadreSidéralesInac.Click

        'Des calculs sont-ils faits?
        If flagHeuresSidéralesFait = False Then Exit Sub

        flagDisplay_6 = True ' Déclenchement de Private Sub generalPaint_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint, Block6
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        'Cacher les images inutiles
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picCooHori.Visible = False
        picCooHori.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Visible = False
        picItaliques.Enabled = False

        'flagHSEffacerCadre pour effacer
        If mnuEffacerCadreSidéralesInac.Text = "Effacer le cadre" Then
            mnuEffacerCadreSidéralesInac.Text = "Dessiner le cadre"
            flagHSEffacerCadre = True

            'Images
            picSidéralesInac.Enabled = True
            picSidéralesInac.Visible = True
            '
            SidéralesInacParamètres()
            '
            picSidéralesInac.Refresh() 'On rafraichit le picSidéralesInac en commençant par recalculer SelectCadreT(), SelectCadreF(). Dans la sub picSidéralesInac_Paint(sender As Object, e As PaintEventArgs) Handles picSidéralesInac.Paint :
            g.Dispose()

        ElseIf mnuEffacerCadreSidéralesInac.Text = "Dessiner le cadre" Then
            mnuEffacerCadreSidéralesInac.Text = "Effacer le cadre"
            flagHSEffacerCadre = False

            'Images
            picSidéralesInac.Enabled = True
            picSidéralesInac.Visible = True
            '
            SidéralesInacParamètres()
            '
            picSidéralesInac.Refresh() 'On rafraichit le picSidéralesInac en commençant par recalculer SelectCadreT(), SelectCadreF(). Dans la sub picSidéralesInac_Paint(sender As Object, e As PaintEventArgs) Handles picSidéralesInac.Paint :
            g.Dispose()

        Else
        End If

    End Sub

    ''' <summary>
    ''' This toggles the sidereal solstice curves. The "Effacer" caption means the curves are shown,
    ''' so this click sets the flag False and hides them.
    ''' </summary>
    Private Sub mnuEffacerSolsticeSidéralesInac_Click(sender As Object, e As EventArgs) Handles mnuEffacerSolsticeSidéralesInac.Click

        'Des calculs sont-ils faits?
        If flagHeuresSidéralesFait = False Then Exit Sub

        flagDisplay_6 = True ' Déclenchement de Private Sub generalPaint_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint, Block6
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        'Cacher les images inutiles
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picCooHori.Visible = False
        picCooHori.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Visible = False
        picItaliques.Enabled = False

        ' As with the frame toggle, a caption matching neither string leaves every picture hidden
        ' and redraws nothing.
        If mnuEffacerSolsticeSidéralesInac.Text = "Effacer les courbes des solstices" Then
            mnuEffacerSolsticeSidéralesInac.Text = "Dessiner les courbes des solstices"
            flagHSEffacerSolsticesInac = False

            'Images
            picSidéralesInac.Enabled = True
            picSidéralesInac.Visible = True
            '
            SidéralesInacParamètres()
            '
            picSidéralesInac.Refresh() 'Pour rafraichir le picSidéralesInac en commençant par recalculer SelectCadreT(), SelectCadreF(). Dans la sub picSidéralesInac_Paint(sender As Object, e As PaintEventArgs) Handles picSidéralesInac.Paint :
            g.Dispose()

        ElseIf mnuEffacerSolsticeSidéralesInac.Text = "Dessiner les courbes des solstices" Then
            mnuEffacerSolsticeSidéralesInac.Text = "Effacer les courbes des solstices"
            flagHSEffacerSolsticesInac = True

            'Images
            picSidéralesInac.Enabled = True
            picSidéralesInac.Visible = True
            '
            picSidéralesInac.Refresh() 'Pour rafraichir le picSidéralesInac en commençant par recalculer SelectCadreT(), SelectCadreF(). Dans la sub picSidéralesInac_Paint(sender As Object, e As PaintEventArgs) Handles picSidéralesInac.Paint :
            g.Dispose()

        Else
        End If
    End Sub

    ''' <summary>
    ''' This leaves the sidereal views. It does not check flagHeuresSidéralesFait, so it works even
    ''' before any computation.
    ''' </summary>
    Private Sub mnuEffacerSidéralesInac_Click(sender As Object, e As EventArgs) Handles mnuEffacerSidéralesInac.Click
        'Status
        mnuHiverPrintempsInac.Text = "Hiver et printemps"
        mnuEtéAutomneInac.Text = "Eté et automne"
        mnuEffacerCadreSidéralesInac.Text = "Effacer le cadre" 'Sans objet cependant?
        mnuEffacerSolsticeSidéralesInac.Text = "Effacer les courbes des solstices"  'Sans objet cependant?

        'Cacher les menus
        mnuHiverPrintempsInac.Enabled = False
        mnuEtéAutomneInac.Enabled = False
        mnuEffacerCadreSidéralesInac.Enabled = False
        mnuEffacerSolsticeSidéralesInac.Enabled = False
        '
        mnuEffacerSidéralesInac.Enabled = False

        'Images
        picSidéralesInac.Enabled = False
        picSidéralesInac.Visible = False

        'Montrer les autres images
        picBaseInaccessible.Enabled = True
        picBaseInaccessible.Visible = True
        '
        CadranParamètres()
        '
        picBaseInaccessible.Refresh() 'On rafraichit le pic Private Sub generalPaint_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint
        g.Dispose()

        ' These are cleared only after the base picture has been refreshed, so that repaint still
        ' sees flagDisplay_6 True.
        flagDisplay_6 = False
        flagDisplay_6_fait = False

    End Sub

    ''' <summary>
    ''' This opens the horizontal coordinate view. It returns silently when no azimuth and height
    ''' computation has been done, and otherwise requires the raw data.
    ''' </summary>
    Private Sub mnuAzimutHauteur_Click(sender As Object, e As EventArgs) Handles mnuAzimutHauteur.Click

        'Des calculs sont-ils faits?
        If flagAzimutHauteurFait = False Then Exit Sub

        'est-ce que flagDonnéesBrutes est vrai ?
        If flagDonnéesBrutes = 0 Then
            tt = "             Pour activer cette commande cliquer sur :                     "
            tt += " > Le cadran > Dessiner les données brutes du cadran."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
        Else

            ' Because flag 1 is cleared too, the next paint redraws every block.
            flagDisplay_7 = True ' Déclenchement de Private Sub generalPaint_Paint(sender As Object, e As PaintEventArgs) Handles picBaseInaccessible.Paint, Block7
            flagDisplay_1_fait = False
            flagDisplay_2_fait = False
            flagDisplay_3_fait = False
            flagDisplay_4_fait = False
            flagDisplay_5_fait = False
            flagDisplay_6_fait = False
            flagDisplay_7_fait = False

            'Afficher tous les menus utiles
            '----------Menus----------
            mnuAzimutOnly.Enabled = True
            mnuAzimutOnly.Visible = True

            mnuHauteurOnly.Enabled = True
            mnuHauteurOnly.Visible = True

            mnuCooTracerAxes.Enabled = True
            mnuCooTracerAxes.Visible = True

            mnuEffacerSolsticesHorizInac.Enabled = True
            mnuEffacerSolsticesHorizInac.Visible = True

            mnuEffacerCooHorizonInac.Enabled = True
            mnuEffacerCooHorizonInac.Visible = True

            '----------Méridiennes----------
            mnuDessinerMéridienneTMinac.Text = "Dessiner la méridienne de temps moyen"

            ' Longitudes up to this bound in absolute value get the Universal Time caption, and
            ' larger ones get the local mean time caption. If Longitude is NaN, neither test holds
            ' and the caption keeps its previous text.
            If Abs(Longitude) <= 0.17453292519943278 Then
                mnuDessinerLégaleInac.Text = "Dessiner l'heure en Temps Universel"
            End If

            If Abs(Longitude) > 0.17453292519943278 Then
                mnuDessinerLégaleInac.Text = "Dessiner l'heure moyenne locale"
            End If

            'Cacher les images inutiles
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
            picStyle.Visible = False
            picStyle.Enabled = False
            picTemporaires.Visible = False
            picTemporaires.Enabled = False
            picBabyloniques.Visible = False
            picBabyloniques.Enabled = False
            picItaliques.Visible = False
            picItaliques.Enabled = False

            'Préparation des valeurs de choix des titres
            mnuAzimutOnly.Text = "Droites d'azimuts"
            mnuHauteurOnly.Text = "Courbes de hauteurs"

            If mnuCooTracerAxes.Text = "Effacer les axes pour la référence du dessin" Then
                mnuCooTracerAxes.Text = "Effacer les axes pour la référence du dessin"
            End If

            If mnuCooTracerAxes.Text = "Tracer les axes pour la référence du dessin" Then
                mnuCooTracerAxes.Text = "Tracer les axes pour la référence du dessin"
            End If

            mnuEffacerSolsticesHorizInac.Text = "Effacer les courbes des solstices"

            'Coordonnées Horizontales réponse par défaut
            flagAzimutHauteur = True ' Sert à bypasser le message d'erreus de tt dans Observateur Position( Observation Horizontale).
            ' Both flags start False on every entry, whatever mode was chosen before.
            flagCHHauteur = False
            flagCHAzi = False

            ' The caption was just set to "Effacer", so this always ends True, which means the
            ' solstice curves are shown. True follows the "Effacer" caption here, the same
            ' polarity as the sidereal solstice flag.
            flagCHEffacerSolsticesInac = True
            If mnuEffacerSolsticesHorizInac.Text = "Dessiner les courbes des solstices" Then
                flagCHEffacerSolsticesInac = False
            Else
                flagCHEffacerSolsticesInac = True
            End If

            'Images
            picCooHori.Enabled = True
            picCooHori.Visible = True
            '
            CooHoriParamètres()
            '
            picCooHori.Refresh() 'On rafraichit le picCooHori en commençant par recalculer SelectCadreT(), SelectCadreF(). Dans la sub picCooHori_Paint(sender As Object, e As PaintEventArgs) Handles picCooHori.Paint :
            g.Dispose()

            lblCadranType.Text = "Coordonnées horizontales."
            ' The same centring rule applies here: half the form's outer width minus half the
            ' label's preferred width.
            lblCadranType.Left = CInt(Me.Size.Width / 2) - (lblCadranType.PreferredWidth / 2)
            lblCadranType.ForeColor = System.Drawing.Color.Aquamarine
            lblCadranType.Enabled = True
            lblCadranType.Visible = True

        End If

    End Sub

End Class
