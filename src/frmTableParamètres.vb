''' <summary>
''' Collects a table's width and height plus either the centre position or the straight style's
''' position, measured from the left and top edges, checks them against the dial-type flags, and
''' derives the other position from the style offsets Dtx and Dty. A successful Calculer click
''' writes the results back to shared globals and builds the table outline and the style segment in
''' centre-relative coordinates. It then clips every month curve (TA to TG, AN and their "2" twins)
''' and the meridian data to the table's left, right and bottom edges. The clipping routines share
''' the bounds xGauche, xDroite and yBas and read the helpers' output through ix and iy, so the
''' bounds must be set before any of them runs. Load prefills the boxes from the same globals, and
''' Quitter re-enables the sibling forms that Load disabled and may hand control back to a calling
''' form.
''' </summary>
Public Class frmTableParamètres
    ''' <summary>
    ''' Loop index shared by the clipping routines and courbesENVELOPPES.
    ''' </summary>
    Dim k As Integer
    ''' <summary>
    ''' Next free slot in the current clipping output array. Each clipping routine resets it to 0
    ''' and at the end copies it into the matching up...tab count, so after the loop it equals the
    ''' number of points written.
    ''' </summary>
    Dim a As Integer
    ''' <summary>
    ''' CEx and CEy hold the centre, which CmdCalculer_Click sets to (0, 0) because the outline is
    ''' built around it; SDx and SDy hold the style foot in that frame. Dtx and Dty are the
    ''' horizontal and vertical offsets of the style foot from the centre, recomputed from Sst and
    ''' AtSst on each Calculer click. Being form fields, they keep their previous values when no
    ''' dial-type flag matches.
    ''' </summary>
    Dim CEx, CEy, SDx, SDy, Dtx, Dty As Double '2012 Dty rajouté
    ''' <summary>
    ''' Table corners in centre-relative coordinates with y increasing upward: A is bottom-left, B
    ''' top-left, C top-right and D bottom-right, as CmdCalculer_Click sets them.
    ''' </summary>
    Dim tAx, tAy As Double
    Dim tBx, tBy As Double
    Dim tCx, tCy As Double
    Dim tDx, tDy As Double
    ''' <summary>
    ''' Clipping bounds copied from the outline: xGauche is the x of the left edge, xDroite the x of
    ''' the right edge and yBas the y of the bottom edge. There is no top bound, so curve points
    ''' above the table are never cut.
    ''' </summary>
    Dim xGauche As Single
    Dim xDroite As Single
    Dim yBas As Single
    ''' <summary>
    ''' Result of the last TrimàGAUCHE, TrimàDROITE or TrimenBAS call. Each call overwrites both
    ''' values, so every caller copies them into its output array in the very next statement.
    ''' </summary>
    Dim ix, iy As Single
    ''' <summary>
    ''' Message text built up piece by piece before it is passed to MsgBox.
    ''' </summary>
    Dim Tt As String '2013
    ''' <summary>
    ''' Centres the form and turns off the three other parameter forms through their enable member;
    ''' cmdQuitter_Click turns them back on. It also resets to black the four labels that the
    ''' Calculer checks may paint red, and then prefills the boxes according to whether the centre
    ''' is accessible.
    ''' </summary>
    Private Sub frmTableParamètres_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        frmParamCadran.enable = False
        FrmCentreInaccessible.enable = False
        frmBonus.enable = False
        lblCentreBH.ForeColor = Color.Black
        lblDistanceSDBG.ForeColor = Color.Black
        lblDistanceSDBH.ForeColor = Color.Black
        lblDistCentreBG.ForeColor = Color.Black
        ' Label2 takes the place of Label1 and lblC only in the inaccessible-centre case below.
        Label2.Visible = False
        lblC.Visible = True
        optCentre.Checked = False
        optStyleD.Checked = False
        'CentreInaccessible
        If flagInaccessibleTable = True Then
            Label1.Visible = False
            Label2.Visible = True
            lblC.Visible = False
            optCentre.Enabled = False
            optCentre.Checked = False
            optCentre.Visible = False
            optStyleD.Enabled = True
            optStyleD.Checked = True
            optStyleD.Visible = True
            txtLargeurTab.Text = ""
            txtLargeurTab.Enabled = True
            txtLargeurTab.BackColor = Color.Lime
            txtHauteurTab.Text = ""
            txtHauteurTab.Enabled = True
            txtHauteurTab.BackColor = Color.Lime
            txtCentreBG.Enabled = True
            txtCentreBG.Enabled = False
            txtCentreBG.Text = ""
            lblDistCentreBG.Visible = False
            txtCentreBG.Visible = False
            txtCentreBH.Enabled = False
            txtCentreBH.Text = ""
            lblCentreBH.Visible = False
            txtCentreBH.Visible = False
            txtDSTBG.Enabled = True
            txtDSTBG.BackColor = Color.Lime
            txtDSTBG.Text = ""
            txtDSTBH.Enabled = True
            txtDSTBH.BackColor = Color.Lime
            txtDSTBH.Text = ""
            ' Calculer is made available right away because the style-foot option is already
            ' checked.
            CmdCalculer.Enabled = True
            CmdCalculer.BackColor = Color.FromArgb(255, 128, 255)
            txtCentreBG.Text = ""
            txtCentreBH.Text = ""
            txtDSTBG.Text = ""
            txtDSTBH.Text = ""
            ' RécupLargeur and the other Récup strings are set at the end of a successful
            ' Calculer, so this block runs only once a table has been computed. The previous
            ' width, height and style distances are appended to the recall labels' captions.
            If RécupLargeur <> Nothing Then
                lblRappelLargeur.Text = lblRappelLargeur.Text + RécupLargeur
                lblRapellHauteur.Text = lblRapellHauteur.Text + RécupHauteur
                lblRappelLargeur.Visible = True
                lblRapellHauteur.Visible = True
                lblRappelTitre.Visible = True
                ' The four flagSDBG and flagSDBH combinations below share the same recall text and
                ' differ only in which style-distance labels turn red. Any False flag also
                ' disables Quitter, so the user has to run Calculer again, which re-enables it.
                If flagSDBG = True And flagSDBH = True Then
                    lblRappelBGauche.Text = lblRappelBGauche.Text + RécupSDBG
                    lblRappelBhaut.Text = lblRappelBhaut.Text + RécupSDBH
                    lblRappelBGauche.Visible = True
                    lblRappelBhaut.Visible = True
                    lblRappelTitre.Visible = True
                End If
                ' Neither distance flag is set, so both recall labels and both entry labels turn
                ' red.
                If flagSDBG = False And flagSDBH = False Then
                    lblRappelBGauche.ForeColor = Color.Red
                    lblDistanceSDBG.ForeColor = Color.Red
                    lblRappelBhaut.ForeColor = Color.Red
                    lblDistanceSDBH.ForeColor = Color.Red
                    lblRappelBGauche.Text = lblRappelBGauche.Text + RécupSDBG
                    lblRappelBhaut.Text = lblRappelBhaut.Text + RécupSDBH
                    lblRappelBGauche.Visible = True
                    lblRappelBhaut.Visible = True
                    lblRappelTitre.Visible = True
                    cmdQuitter.Enabled = False
                End If
                ' Only the left-edge distance is flagged False, so only its labels turn red.
                If flagSDBG = False And flagSDBH = True Then
                    lblRappelBGauche.ForeColor = Color.Red
                    lblDistanceSDBG.ForeColor = Color.Red
                    lblRappelBGauche.Text = lblRappelBGauche.Text + RécupSDBG
                    lblRappelBhaut.Text = lblRappelBhaut.Text + RécupSDBH
                    lblRappelBGauche.Visible = True
                    lblRappelBhaut.Visible = True
                    lblRappelTitre.Visible = True
                    cmdQuitter.Enabled = False
                End If
                ' Only the top-edge distance is flagged False, so only its labels turn red.
                If flagSDBG = True And flagSDBH = False Then
                    lblRappelBhaut.ForeColor = Color.Red
                    lblDistanceSDBH.ForeColor = Color.Red
                    lblRappelBGauche.Text = lblRappelBGauche.Text + RécupSDBG
                    lblRappelBhaut.Text = lblRappelBhaut.Text + RécupSDBH
                    lblRappelBGauche.Visible = True
                    lblRappelBhaut.Visible = True
                    lblRappelTitre.Visible = True
                    cmdQuitter.Enabled = False
                End If
            End If
        Else
            ' Accessible case: each box is refilled from its global with four decimals; for
            ' example, a width of 0.8 shows 0.8000, with the decimal separator depending on the
            ' culture. A value of exactly 0 means the value was never set and leaves the box
            ' empty, which is why Calculer replaces computed zeros with 1E-10.
            txtLargeurTab.Text = (Format(LargeurTable, "#0.0000"))
            If LargeurTable = 0 Then txtLargeurTab.Text = ""
            txtHauteurTab.Text = (Format(HauteurTable, "#0.0000"))
            If HauteurTable = 0 Then txtHauteurTab.Text = ""
            txtCentreBG.Text = (Format(CbG, "#0.0000"))
            If CbG = 0 Then txtCentreBG.Text = ""
            txtCentreBH.Text = (Format(CbH, "#0.0000"))
            If CbH = 0 Then txtCentreBH.Text = ""
            txtDSTBG.Text = (Format(SDbG, "#0.0000"))
            If SDbG = 0 Then txtDSTBG.Text = ""
            txtDSTBH.Text = (Format(SDbH, "#0.0000"))
            If SDbH = 0 Then txtDSTBH.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Enter moves through the boxes in entry order: width, then height (emptied first), then the
    ''' first position box of the selected mode, then its second box, then Calculer. Keyascii is
    ''' shared, not local.
    ''' </summary>
    Private Sub txtLargeurTab_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLargeurTab.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then
            txtHauteurTab.Text = ""
            txtHauteurTab.Focus()
        End If
    End Sub
    Private Sub txtHauteurTab_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHauteurTab.KeyPress
        Keyascii = e.KeyChar
        ' After the height comes the centre-left box in centre mode or the style-left box in style
        ' mode. With neither option checked, focus stays where it is.
        If Keyascii = vbCr Then
            If optCentre.Checked = True Then txtCentreBG.Focus()

            If optStyleD.Checked = True Then txtDSTBG.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Centre-mode chain: left distance, then top distance, then Calculer.
    ''' </summary>
    Private Sub txtCentreBG_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCentreBG.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then txtCentreBH.Focus()

    End Sub
    Private Sub txtCentreBH_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCentreBH.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then CmdCalculer.Focus()

    End Sub
    ''' <summary>
    ''' Style-mode chain: left distance, then top distance, then Calculer.
    ''' </summary>
    Private Sub txtDSTBG_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDSTBG.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then txtDSTBH.Focus()

    End Sub
    Private Sub txtDSTBH_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDSTBH.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then CmdCalculer.Focus()

    End Sub
    ''' <summary>
    ''' Centre mode enables, empties and colours green the width, height and both centre distance
    ''' boxes. It greys out the style distances because Calculer derives them from the centre.
    ''' </summary>
    Private Sub optCentre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCentre.Click
        optStyleD.Checked = False
        txtLargeurTab.Enabled = True
        txtLargeurTab.BackColor = Color.Lime
        txtLargeurTab.Text = ""
        txtHauteurTab.Enabled = True
        txtHauteurTab.BackColor = Color.Lime
        txtHauteurTab.Text = ""
        txtCentreBG.Enabled = True
        txtCentreBG.BackColor = Color.Lime
        txtCentreBG.Text = ""
        txtCentreBH.Enabled = True
        txtCentreBH.BackColor = Color.Lime
        txtCentreBH.Text = ""
        txtDSTBG.Enabled = False
        txtDSTBG.BackColor = Color.FromArgb(224, 224, 224)
        txtDSTBG.Text = ""
        txtDSTBH.Enabled = False
        txtDSTBH.BackColor = Color.FromArgb(224, 224, 224)
        txtDSTBH.Text = ""
        CmdCalculer.Enabled = True
        CmdCalculer.BackColor = Color.FromArgb(255, 128, 255)
        txtLargeurTab.Focus()
    End Sub
    ''' <summary>
    ''' Style-foot mode mirrors optCentre_Click: the style distances are entered, and the centre
    ''' distances are greyed out because Calculer later derives them from the style foot.
    ''' </summary>
    Private Sub optStyleD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optStyleD.Click
        optStyleD.Checked = True
        txtLargeurTab.Enabled = True
        txtLargeurTab.BackColor = Color.Lime
        txtLargeurTab.Text = ""
        txtHauteurTab.Enabled = True
        txtHauteurTab.BackColor = Color.Lime
        txtHauteurTab.Text = ""
        txtCentreBG.Enabled = True
        txtCentreBG.BackColor = Color.Lime
        txtCentreBG.Enabled = False
        txtCentreBG.BackColor = Color.FromArgb(224, 224, 224)
        txtCentreBG.Text = ""
        txtCentreBH.Enabled = False
        txtCentreBH.BackColor = Color.FromArgb(224, 224, 224)
        txtCentreBH.Text = ""
        txtDSTBG.Enabled = True
        txtDSTBG.BackColor = Color.Lime
        txtDSTBG.Text = ""
        txtDSTBH.Enabled = True
        txtDSTBH.BackColor = Color.Lime
        txtDSTBH.Text = ""

        ' Once a mode is chosen, Calculer is enabled and shown in its highlight colour.
        CmdCalculer.Enabled = True
        CmdCalculer.BackColor = Color.FromArgb(255, 128, 255)

        txtLargeurTab.Focus()
    End Sub
    ''' <summary>
    ''' Clicking a size box empties it together with all four position boxes, because every position
    ''' is checked against the table size. Clicking a position box, below, empties only that box.
    ''' </summary>
    Private Sub txtLargeurTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLargeurTab.Click
        txtLargeurTab.Text = ""
        txtCentreBG.Text = ""
        txtCentreBH.Text = ""
        txtDSTBG.Text = ""
        txtDSTBH.Text = ""
    End Sub
    Private Sub txtHauteurTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHauteurTab.Click
        txtHauteurTab.Text = ""
        txtCentreBG.Text = ""
        txtCentreBH.Text = ""
        txtDSTBG.Text = ""
        txtDSTBH.Text = ""
    End Sub
    Private Sub txtCentreBG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCentreBG.Click

        txtCentreBG.Text = ""
    End Sub
    Private Sub txtCentreBH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCentreBH.Click

        txtCentreBH.Text = ""
    End Sub
    Private Sub txtDSTBG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDSTBG.Click

        txtDSTBG.Text = ""
    End Sub
    Private Sub txtDSTBH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDSTBH.Click

        txtDSTBH.Text = ""
    End Sub
    ''' <summary>
    ''' Validates the entries for the selected mode, derives the missing position and then builds
    ''' every drawing array from the table outline. Each rejection shows a message, usually paints
    ''' the offending label red, disables Quitter and leaves the sub before the array building
    ''' further down is reached.
    ''' </summary>
    Private Sub CmdCalculer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCalculer.Click
        ' Records in CompareSst the Sst value this computation uses.
        CompareSst = Sst
        ' Quitter is enabled up front, and every rejection path below disables it again, so it
        ' stays enabled only when no check refuses the input.
        cmdQuitter.Enabled = True
        ' When the table is being modified, the shared arrays DssS, DAzi, TDAzi, DHaut and TiDHaut
        ' are cut back to a single element and their counts zeroed. This drops results built for
        ' the previous table.
        If flagModifTable Then
            ReDim DssS(0)
            upDS = 0
            ReDim DAzi(0, 0)
            upDAzi = 0
            ReDim TDAzi(0, 0)
            upTDAzi = 0
            ReDim DHaut(0, 0)
            upDHaut = 0
            ReDim TiDHaut(0, 0)
            upTiDHaut = 0
        End If
        'Dtx et Dty sont les projections du STYLE sur les 2 axes du repère de la table.    2012
        If FlagHemiNord = True Then
            If flagSud = True Then
                Dtx = Sst * Math.Sin(AtSst)
                Dty = -Sst * Math.Cos(AtSst)
            End If
            ' Meridional dials put the foot on the vertical through the centre (Dtx = 0), with the
            ' same negative Dty as flagSud.
            If flagMéridional = True Then 'Peut etre déclinant
                Dtx = 0
                Dty = -Sst * Math.Cos(AtSst)
            End If
            ' In the northern hemisphere, morning and evening use identical formulas, with Dty
            ' positive where flagSud makes it negative.
            If flagMatinSoir = True Then
                If flagMatin = True Then
                    Dtx = Sst * Math.Sin(AtSst)
                    Dty = Sst * Math.Cos(AtSst)
                End If
                If flagSoir = True Then
                    Dtx = Sst * Math.Sin(AtSst)
                    Dty = Sst * Math.Cos(AtSst)
                End If
            End If
            ' Two-range dials use the same formulas as morning/evening dials in the northern
            ' hemisphere.
            If flag2PlagesHr = True Then
                If flagMatin = True Then
                    Dtx = Sst * Math.Sin(AtSst)
                    Dty = Sst * Math.Cos(AtSst)
                End If
                If flagSoir = True Then
                    Dtx = Sst * Math.Sin(AtSst)
                    Dty = Sst * Math.Cos(AtSst)
                End If
            End If
            ' Septentrional dials also put the foot on the centre's vertical, but with positive
            ' Dty.
            If flagSeptentrional = True Then 'Peut etre déclinant
                Dtx = 0
                Dty = Sst * Math.Cos(AtSst)
            End If
        End If
        ' Southern hemisphere: flagSud and meridional dials match the northern formulas, while
        ' morning/evening and two-range dials negate Dtx.
        If FlagHemiSud = True Then
            If flagSud = True Then
                Dtx = Sst * Math.Sin(AtSst)
                Dty = -Sst * Math.Cos(AtSst)
            End If
            If flagMéridional = True Then
                Dtx = 0
                Dty = -Sst * Math.Cos(AtSst)
            End If
            If flagMatinSoir = True Then
                If flagMatin = True Then
                    Dtx = -Sst * Math.Sin(AtSst)
                    Dty = Sst * Math.Cos(AtSst)
                End If
                If flagSoir = True Then
                    Dtx = -Sst * Math.Sin(AtSst)
                    Dty = Sst * Math.Cos(AtSst)
                End If
            End If
            If flag2PlagesHr = True Then 'Peut etre déclinant ?
                If flagMatin = True Then
                    Dtx = -Sst * Math.Sin(AtSst)
                    ' For the morning part of a two-range dial, flagHeuresDiversesFait turns Dtx
                    ' back to positive.
                    If flagHeuresDiversesFait = True Then Dtx = -Dtx
                    Dty = Sst * Math.Cos(AtSst)
                End If
                If flagSoir = True Then
                    Dtx = -Sst * Math.Sin(AtSst)
                    Dty = Sst * Math.Cos(AtSst)
                End If
            End If
            ' Austral dials use Dtx = 0 and a positive Dty, like septentrional dials in the north.
            If flagAustral = True Then 'Peut etre déclinant
                Dtx = 0
                Dty = Sst * Math.Cos(AtSst)
            End If
        End If
        '2012
        If txtLargeurTab.Text = "" Then
            MsgBox("Vous devez renseigner la zone de texte _Largeur de la table.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Saisie des valeurs de départ incomplète")
            txtLargeurTab.Focus()
            Exit Sub
        End If
        If txtHauteurTab.Text = "" Then
            MsgBox("Vous devez renseigner la zone de texte _Hauteur de la table.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Saisie des valeurs de départ incomplète")
            txtHauteurTab.Focus()
            Exit Sub
        End If
        ' Centre mode: the user gave the centre's distances from the left and top edges, and the
        ' style foot is derived from them.
        If optCentre.Checked = True Then
            ' Val reads the leading number of the text and returns 0 when there is none.
            LargeurTable = Val(txtLargeurTab.Text)
            HauteurTable = Val(txtHauteurTab.Text)
            ' Width divided by height must lie between 0.25 and 4. For example, 1.2 by 0.25 gives
            ' 4.8 and is refused, and a height of 0 with a positive width gives an infinite ratio,
            ' which is refused as well. Both sizes are reset to 0 so that the next Load shows
            ' empty boxes.
            If LargeurTable / HauteurTable > 4 Or LargeurTable / HauteurTable < 0.25 Then
                MsgBox("La différence entre la largeur et la hauteur est trop grande, le calcul est refusé.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Valeurs à modifier.")
                LargeurTable = 0
                HauteurTable = 0
                cmdQuitter.Enabled = False
                Exit Sub
            End If
            ' A ratio of 3 or more, or of one third or less, only warns, and the calculation goes
            ' on. The warning is not shown for two-range dials.
            If flagSeptentrional = False Then 'OK....!
                If flag2plagesOK = False Then
                    If LargeurTable / HauteurTable >= 3 Or LargeurTable / HauteurTable <= 0.33333 Then MsgBox("La différence entre la largeur et la hauteur de la table semble un peu grande ?" & vbCr & "                           Le calcul peut continuer.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Vérification à faire.")
                End If
            End If
            ' The same warning applies to septentrional dials that are not also austral.
            If flagAustral = False And flagSeptentrional = True Then
                If flag2plagesOK = False Then
                    If LargeurTable / HauteurTable >= 3 Or LargeurTable / HauteurTable <= 0.33333 Then MsgBox("La différence entre la largeur et la hauteur de la table semble un peu grande ?" & vbCr & "                           Le calcul peut continuer.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Vérification à faire.")
                End If
            End If
            ' Two-range dials need a table strictly wider than it is tall, so 0.6 by 0.6 is
            ' refused.
            If flag2plagesOK = True Then
                If LargeurTable <= HauteurTable Then
                    Tt = "Dans le cas d'un cadran à 2 plages horaires, la largeur de la table doit être plus grande que la hauteur de la table." & vbCr
                    Tt = Tt + "Le calcul est refusé."
                    MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Valeurs à modifier.")
                    lblLargeur.ForeColor = Color.Red
                    lblHauteur.ForeColor = Color.Red
                    cmdQuitter.Enabled = False
                    Exit Sub
                End If
            End If
            ' Neither centre distance may exceed the matching table size. The offending box is
            ' emptied and given focus.
            CbG = Val(txtCentreBG.Text)
            CbH = Val(txtCentreBH.Text)
            If CbG > LargeurTable Then
                MsgBox("la valeur de la DISTANCE au BORD GAUCHE de la table est trop grande.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Erreur de saisie")
                lblDistCentreBG.ForeColor = Color.Red
                txtCentreBG.Text = "" : txtCentreBG.Focus()
                cmdQuitter.Enabled = False
                Exit Sub
            End If
            If CbH > HauteurTable Then
                MsgBox("la valeur de la DISTANCE au BORD HAUT de la table est plus grande que la hauteur de table.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Erreur de saisie")
                lblCentreBH.ForeColor = Color.Red
                txtCentreBH.Text = "" : txtCentreBH.Focus()
                cmdQuitter.Enabled = False
                Exit Sub
            End If
            '2012
            SDbG = CbG + Dtx
            SDbH = CbH - Dty

            ' Northern-hemisphere placement rules by dial type. The limits apply to the style
            ' foot, but the messages subtract Dtx so that the user sees each bound as a centre
            ' distance.
            If FlagHemiNord = True Then
                ' Two-range dials: the foot must stay within one eighth of the width either side
                ' of the middle. Example: a width of 0.8 allows SDbG from 0.3 to 0.5; with Dtx
                ' 0.05 the messages ask for a centre distance below 0.45 or above 0.25.
                If flagSud = False And flag2plagesOK = True Then
                    If SDbG > LargeurTable / 2 + (LargeurTable / 8) Then
                        Tt = "La distance au bord GAUCHE de la table est trop grande." & vbCr
                        Tt = Tt + "La distance au bord GAUCHE doit être inférieure à " & Format(LargeurTable / 2 + (LargeurTable / 8) - Dtx, "0.000") & vbCr
                        Tt = Tt + "Le calcul est refusé refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                        lblDistCentreBG.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                    If SDbG < LargeurTable / 2 - (LargeurTable / 8) Then
                        Tt = "La distance au bord GAUCHE de la table est trop petite." & vbCr
                        Tt = Tt + "La distance au bord GAUCHE doit être supérieure à " & Format(LargeurTable / 2 - (LargeurTable / 8) - Dtx, "0.000") & vbCr
                        Tt = Tt + "Le calcul est refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                        lblDistCentreBG.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                    ' The foot must be more than 0.02 below the top edge. Because SDbH = CbH -
                    ' Dty, the quoted limit Dty + 0.02 is the smallest acceptable centre distance;
                    ' for example, Dty 0.0866 needs CbH above 0.1066.
                    If SDbH <= 0.02 Then
                        Tt = "                             Le calcul est refusé." & vbCr & vbCr
                        Tt = Tt + "Le STYLE DROIT est en dehors de la table." & vbCr
                        Tt = Tt + "La distance au bord HAUT doit être supérieure à: " & Format(Dty + 0.02, "0.000") & vbCr
                        Tt = Tt + "Soit_augmentez la distance du CENTRE au bord HAUT." & vbCr
                        Tt = Tt + "Soit_diminuez la longueur du STYLE."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "                                                Avertissement.")
                        lblCentreBH.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                End If
                ' Septentrional dials use a narrower band of one fifteenth of the width either
                ' side of the middle, for example 0.325 to 0.425 for a width of 0.75.
                If flagSud = False And flagSeptentrional = True Then
                    If SDbG > LargeurTable / 2 + (LargeurTable / 15) Then
                        Tt = "La distance au bord GAUCHE de la table est trop grande." & vbCr
                        Tt = Tt + "La distance au bord GAUCHE doit être inférieure à " & Format(LargeurTable / 2 + (LargeurTable / 15) - Dtx, "0.000") & vbCr
                        Tt = Tt + "Le calcul est refusé refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                        lblDistCentreBG.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                    If SDbG < LargeurTable / 2 - (LargeurTable / 15) Then
                        Tt = "La distance au bord GAUCHE de la table est trop petite." & vbCr
                        Tt = Tt + "La distance au bord GAUCHE doit être supérieure à " & Format(LargeurTable / 2 - (LargeurTable / 15) - Dtx, "0.000") & vbCr
                        Tt = Tt + "Le calcul est refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                        lblDistCentreBG.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                    If SDbH <= 0.02 Then
                        Tt = "                             Le calcul est refusé." & vbCr & vbCr
                        Tt = Tt + "Le STYLE DROIT est en dehors de la table." & vbCr
                        Tt = Tt + "La distance au bord HAUT doit être supérieure à: " & Format(Dty + 0.02, "0.000") & vbCr
                        Tt = Tt + "Soit_augmentez la distance du CENTRE au bord HAUT." & vbCr
                        Tt = Tt + "Soit_diminuez la longueur du STYLE."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "                                                Avertissement.")
                        lblCentreBH.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                End If
                ' Other single-range, non-south dials: with Déclinaison zero or negative, the foot
                ' must not lie right of the middle. If half the width minus Dtx is 0.01 or less,
                ' no centre distance could satisfy that, so the message blames the style length
                ' instead.
                If flagSud = False And flag2plagesOK = False Then
                    If Déclinaison <= 0 And SDbG > LargeurTable / 2 Then
                        If LargeurTable / 2 - Dtx <= 0.01 Then
                            Tt = "Le STYLE est trop long." & vbCr
                            Tt = Tt + "Soit_diminuer la longueur du STYLE. " & vbCr
                            Tt = Tt + "Soit_augmenter la largeur de la table." & vbCr
                            Tt = Tt + "Le calcul est refusé."
                            MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style trop long pour cette largeur de table.")
                            cmdQuitter.Enabled = False
                            Exit Sub
                        End If
                        Tt = "La distance au bord GAUCHE de la table est trop grande." & vbCr
                        Tt = Tt + "La distance au bord GAUCHE doit être inférieure à " & Format(LargeurTable / 2 - Dtx, "0.000") & vbCr
                        Tt = Tt + "Le calcul est refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                        lblDistCentreBG.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                    ' With a positive Déclinaison (meridional dials excluded), the foot must be at
                    ' least one third of the width from the left edge, for example 0.2667 for a
                    ' width of 0.8.
                    If flagMéridional = False Then
                        If Déclinaison > 0 And SDbG < LargeurTable / 3 Then
                            Tt = "La distance au bord GAUCHE de la table est trop petite." & vbCr
                            Tt = Tt + "La distance au bord GAUCHE doit être supérieure à " & Format(LargeurTable / 3 - Dtx, "0.000") & vbCr
                            Tt = Tt + "Le calcul est refusé."
                            MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                            lblDistCentreBG.ForeColor = Color.Red
                            cmdQuitter.Enabled = False
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' Southern-hemisphere rules. The two-range and austral bands are the same as the
            ' northern two-range and septentrional ones.
            If FlagHemiSud = True Then
                If flagSud = False And flag2plagesOK = True Then
                    If SDbG > LargeurTable / 2 + (LargeurTable / 8) Then
                        Tt = "La distance au bord GAUCHE de la table est trop grande." & vbCr
                        Tt = Tt + "La distance au bord GAUCHE doit être inférieure à " & Format(LargeurTable / 2 + (LargeurTable / 8) - Dtx, "0.000") & vbCr
                        Tt = Tt + "Le calcul est refusé refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                        lblDistCentreBG.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                    If SDbG < LargeurTable / 2 - (LargeurTable / 8) Then
                        Tt = "La distance au bord GAUCHE de la table est trop petite." & vbCr
                        Tt = Tt + "La distance au bord GAUCHE doit être supérieure à " & Format(LargeurTable / 2 - (LargeurTable / 8) - Dtx, "0.000") & vbCr
                        Tt = Tt + "Le calcul est refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                        lblDistCentreBG.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                    If SDbH <= 0.02 Then
                        Tt = "                             Le calcul est refusé." & vbCr & vbCr
                        Tt = Tt + "Le STYLE DROIT est en dehors de la table." & vbCr
                        Tt = Tt + "La distance au bord HAUT doit être supérieure à: " & Format(Dty + 0.02, "0.000") & vbCr
                        Tt = Tt + "Soit_augmentez la distance du CENTRE au bord HAUT." & vbCr
                        Tt = Tt + "Soit_diminuez la longueur du STYLE."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "                                                Avertissement.")
                        lblCentreBH.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                End If
                If flagSud = False And flagAustral = True Then
                    If SDbG > LargeurTable / 2 + (LargeurTable / 15) Then
                        Tt = "La distance au bord GAUCHE de la table est trop grande." & vbCr
                        Tt = Tt + "La distance au bord GAUCHE doit être inférieure à " & Format(LargeurTable / 2 + (LargeurTable / 15) - Dtx, "0.000") & vbCr
                        Tt = Tt + "Le calcul est refusé refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                        lblDistCentreBG.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                    If SDbG < LargeurTable / 2 - (LargeurTable / 15) Then
                        Tt = "La distance au bord GAUCHE de la table est trop petite." & vbCr
                        Tt = Tt + "La distance au bord GAUCHE doit être supérieure à " & Format(LargeurTable / 2 - (LargeurTable / 15) - Dtx, "0.000") & vbCr
                        Tt = Tt + "Le calcul est refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                        lblDistCentreBG.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                    If SDbH <= 0.02 Then
                        Tt = "                             Le calcul est refusé." & vbCr & vbCr
                        Tt = Tt + "Le STYLE DROIT est en dehors de la table." & vbCr
                        Tt = Tt + "La distance au bord HAUT doit être supérieure à: " & Format(Dty + 0.02, "0.000") & vbCr
                        Tt = Tt + "Soit_augmentez la distance du CENTRE au bord HAUT." & vbCr
                        Tt = Tt + "Soit_diminuez la longueur du STYLE."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "                                                Avertissement.")
                        lblCentreBH.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                End If
                ' Southern morning/evening dials reverse the declination test: a positive
                ' Déclinaison forbids a foot right of the middle, with the same style-too-long
                ' fallback.
                If flagMatinSoir = True And flag2PlagesHr = False Then 'Matin-Soir
                    If Déclinaison > 0 And SDbG > LargeurTable / 2 Then
                        If LargeurTable / 2 - Dtx <= 0.01 Then
                            Tt = "Le STYLE est trop long." & vbCr
                            Tt = Tt + "Soit_diminuer la longueur du STYLE. " & vbCr
                            Tt = Tt + "Soit_augmenter la largeur de la table." & vbCr
                            Tt = Tt + "Le calcul est refusé."
                            MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style trop long pour cette largeur de table.")
                            cmdQuitter.Enabled = False
                            Exit Sub
                        End If
                        Tt = "La distance au bord GAUCHE de la table est trop grande." & vbCr
                        Tt = Tt + "La distance au bord GAUCHE doit être inférieure à " & Format(LargeurTable / 2 - Dtx, "0.000") & vbCr
                        Tt = Tt + "Le calcul est refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                        lblDistCentreBG.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                End If
                ' This test applies to every southern dial type: with Déclinaison zero or
                ' negative, the foot must be at least one third of the width from the left edge.
                If Déclinaison <= 0 And SDbG < LargeurTable / 3 Then
                    Tt = "La distance au bord GAUCHE de la table est trop petite." & vbCr
                    Tt = Tt + "La distance au bord GAUCHE doit être supérieure à " & Format(LargeurTable / 3 - Dtx, "0.000") & vbCr
                    Tt = Tt + "Le calcul est refusé."
                    MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                    lblDistCentreBG.ForeColor = Color.Red
                    cmdQuitter.Enabled = False
                    Exit Sub
                End If
            End If
            ' Final bounds for any dial: the foot must lie more than 0.01 inside the left and
            ' right edges, more than 0.01 above the bottom edge and more than 0.02 below the top
            ' edge. Example: width 0.8 and height 0.6 accept SDbG strictly between 0.01 and 0.79
            ' and SDbH strictly between 0.02 and 0.59.
            If SDbG <= 0.01 Then
                Tt = "                             Le calcul est refusé." & vbCr & vbCr
                Tt = Tt + "Le STYLE DROIT est en dehors de la table." & vbCr
                Tt = Tt + "Soit_augmentez la distance du CENTRE au bord GAUCHE." & vbCr
                Tt = Tt + "Soit_diminuez la longueur du STYLE."
                MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "                                                Avertissement.")
                lblDistCentreBG.ForeColor = Color.Red
                cmdQuitter.Enabled = False
                Exit Sub
            End If
            If SDbG >= LargeurTable - 0.01 Then
                Tt = "                             Le calcul est refusé." & vbCr & vbCr
                Tt = Tt + "Le STYLE DROIT est en dehors de la table." & vbCr
                Tt = Tt + "Diminuez la distance du CENTRE au bord GAUCHE." & vbCr
                MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "                                                Avertissement.")
                lblDistCentreBG.ForeColor = Color.Red
                cmdQuitter.Enabled = False
                Exit Sub
            End If
            If SDbH >= HauteurTable - 0.01 Then
                Tt = "                             Le calcul est refusé." & vbCr & vbCr
                Tt = Tt + "Le STYLE DROIT est en dehors de la table." & vbCr
                Tt = Tt + "Soit_diminuez la distance du CENTRE au bord HAUT." & vbCr
                Tt = Tt + "Soit_diminuez la longueur du STYLE."
                MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "                                                Avertissement.")
                lblCentreBH.ForeColor = Color.Red
                cmdQuitter.Enabled = False
                Exit Sub
            End If
            If SDbH <= 0.02 Then
                Tt = "                             Le calcul est refusé." & vbCr & vbCr
                Tt = Tt + "Le STYLE DROIT est en dehors de la table." & vbCr
                Tt = Tt + "La distance au bord HAUT doit être supérieure à: " & Format(Dty + 0.02, "0.000") & vbCr
                Tt = Tt + "Soit_augmentez la distance du CENTRE au bord HAUT." & vbCr
                Tt = Tt + "Soit_diminuez la longueur du STYLE."
                MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "                                                Avertissement.")
                lblCentreBH.ForeColor = Color.Red
                cmdQuitter.Enabled = False
                Exit Sub
            End If
        End If
        ' Style-foot mode: the foot distances are entered directly and the centre is derived after
        ' the checks. The messages here therefore quote bounds for the foot itself, without the
        ' Dtx correction.
        If optStyleD.Checked = True Then
            LargeurTable = Val(txtLargeurTab.Text)
            HauteurTable = Val(txtHauteurTab.Text)
            SDbG = Val(txtDSTBG.Text)
            SDbH = Val(txtDSTBH.Text)
            ' With flagCentreOut True this whole block is bypassed, and the centre-out branch
            ' further down checks only the size ratio.
            If flagCentreOut = False Then
                ' Two-range band of the middle plus or minus one eighth of the width. Unlike
                ' centre mode, this block does not look at the hemisphere.
                If flagSud = False And flag2plagesOK = True Then
                    If SDbG > LargeurTable / 2 + (LargeurTable / 8) Then
                        Tt = "La distance au bord GAUCHE de la table est trop grande." & vbCr
                        Tt = Tt + "La distance au bord GAUCHE doit être inférieure à " & Format(LargeurTable / 2 + (LargeurTable / 8), "0.000") & vbCr
                        Tt = Tt + "Le calcul est refusé refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                        lblDistanceSDBG.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                    If SDbG < LargeurTable / 2 - (LargeurTable / 8) Then
                        Tt = "La distance au bord GAUCHE de la table est trop petite." & vbCr
                        Tt = Tt + "La distance au bord GAUCHE doit être supérieure à " & Format(LargeurTable / 2 - (LargeurTable / 8), "0.000") & vbCr
                        Tt = Tt + "Le calcul est refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                        lblDistanceSDBG.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                    ' A foot at 0.02 or less from the top edge is refused.
                    If SDbH <= 0.02 Then
                        Tt = "                             Le calcul est refusé." & vbCr & vbCr
                        Tt = Tt + "Le STYLE DROIT est mal placé." & vbCr
                        Tt = Tt + "La distance au bord HAUT doit être supérieure à: " & Format(0.02, "0.000") & vbCr
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "                                                Avertissement.")
                        lblDistanceSDBH.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                End If
                ' Septentrional or austral dials use the band of the middle plus or minus one
                ' fifteenth of the width, with the same top-edge minimum.
                If flagSeptentrional = True Or flagAustral = True Then
                    If SDbG > LargeurTable / 2 + (LargeurTable / 15) Then
                        Tt = "La distance au bord GAUCHE de la table est trop grande." & vbCr
                        Tt = Tt + "La distance au bord GAUCHE doit être inférieure à " & Format(LargeurTable / 2 + (LargeurTable / 15), "0.000") & vbCr
                        Tt = Tt + "Le calcul est refusé refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                        lblDistanceSDBG.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                    If SDbG < LargeurTable / 2 - (LargeurTable / 15) Then
                        Tt = "La distance au bord GAUCHE de la table est trop petite." & vbCr
                        Tt = Tt + "La distance au bord GAUCHE doit être supérieure à " & Format(LargeurTable / 2 - (LargeurTable / 15), "0.000") & vbCr
                        Tt = Tt + "Le calcul est refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                        lblDistanceSDBG.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                    If SDbH <= 0.02 Then
                        Tt = "                             Le calcul est refusé." & vbCr & vbCr
                        Tt = Tt + "Le STYLE DROIT est mal placé." & vbCr
                        Tt = Tt + "La distance au bord HAUT doit être supérieure à: " & Format(0.02, "0.000") & vbCr
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "                                                Avertissement.")
                        lblDistanceSDBH.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                    ' After passing, these dials are marked two-range in the shared flag. As a
                    ' result, the ratio warning below is skipped, the width must exceed the
                    ' height, and flag2plagesOK stays True for any later code that reads it.
                    flag2plagesOK = True
                End If
                ' Same ratio limits and reset as in centre mode.
                If LargeurTable / HauteurTable > 4 Or LargeurTable / HauteurTable < 0.25 Then
                    MsgBox("La différence entre la largeur et la hauteur est trop grande, le calcul est refusé.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Valeurs à modifier.")
                    LargeurTable = 0
                    HauteurTable = 0
                    cmdQuitter.Enabled = False
                    Exit Sub
                End If
                If flag2plagesOK = False Then
                    If LargeurTable / HauteurTable >= 3 Or LargeurTable / HauteurTable <= 0.33333 Then MsgBox("La différence entre la largeur et la hauteur de la table semble un peu grande ?" & vbCr & "                           Le calcul peut continuer.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Vérification à faire.")
                End If
                If flag2plagesOK = True Then
                    If LargeurTable <= HauteurTable Then
                        Tt = "Dans le cas d'un cadran à 2 plages horaires, la largeur de la table doit être plus grande que la hauteur de la table." & vbCr
                        Tt = Tt + "Le calcul est refusé."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Valeurs à modifier.")
                        lblLargeur.ForeColor = Color.Red
                        lblHauteur.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                End If
                ' The derived centre, SDbG - Dtx, must lie more than 0.01 inside both side edges.
                ' Example: Dtx 0.05 requires SDbG above 0.06, and with a width of 0.8 it requires
                ' SDbG below 0.84, which the SDbG > LargeurTable test further on narrows to 0.8.
                If flagCentreOut = False And SDbG - Dtx <= 0.01 Then
                    Tt = "La distance au bord GAUCHE de la table est trop petite." & vbCr
                    Tt = Tt + "La distance au bord GAUCHE doit être supérieure à " & Format(Dtx + 0.01, "0.000") & vbCr
                    Tt = Tt + "Le calcul est refusé."
                    MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                    lblDistanceSDBG.ForeColor = Color.Red
                    cmdQuitter.Enabled = False
                    Exit Sub
                End If
                If flagCentreOut = False And SDbG - Dtx >= LargeurTable - 0.01 Then
                    Tt = "La distance au bord GAUCHE de la table est trop grande." & vbCr
                    Tt = Tt + "La distance au bord GAUCHE doit être inférieure à " & Format(LargeurTable + Dtx - 0.01, "0.000") & vbCr
                    Tt = Tt + "Le calcul est refusé."
                    MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Style mal placé.")
                    lblDistanceSDBG.ForeColor = Color.Red
                    cmdQuitter.Enabled = False
                    Exit Sub
                End If
                ' Entered distances larger than the table are refused, and the box is emptied for
                ' re-entry.
                If SDbG > LargeurTable Then
                    MsgBox("la valeur de la DISTANCE au BORD GAUCHE de la table est trop grande.,", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Erreur de saisie.")
                    lblDistanceSDBG.ForeColor = Color.Red
                    txtDSTBG.Text = "" : txtDSTBG.Focus()
                    cmdQuitter.Enabled = False
                    Exit Sub
                End If
                If SDbH > HauteurTable Then
                    MsgBox("la valeur de la DISTANCE au BORD HAUT de la table est plus grande que la hauteur de table.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Erreur de saisie.")
                    lblDistanceSDBH.ForeColor = Color.Red
                    txtDSTBH.Text = "" : txtDSTBH.Focus()
                    cmdQuitter.Enabled = False
                    Exit Sub
                End If
                ' For non-south dials the foot must lie in the top third of the table; for
                ' example, a height of 0.6 requires SDbH below 0.2.
                If flagSud = False Then
                    If SDbH >= HauteurTable / 3 Then
                        Tt = "                             Le calcul est refusé." & vbCr & vbCr
                        Tt = Tt + "Le STYLE DROIT est mal placé." & vbCr
                        Tt = Tt + "La distance au bord HAUT doit être inférieure à: " & Format(HauteurTable / 3, "0.000") & vbCr
                        Tt = Tt + "Diminuez la distance au bord HAUT."
                        MsgBox(Tt, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "                                                Avertissement.")
                        lblDistanceSDBH.ForeColor = Color.Red
                        cmdQuitter.Enabled = False
                        Exit Sub
                    End If
                End If
                ' A foot 0.01 or less from the left edge is refused.
                If SDbG <= 0.01 Then
                    MsgBox("la valeur de la DISTANCE au BORD GAUCHE de la table est trop petite ?", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Avertissement.")
                    lblDistanceSDBG.ForeColor = Color.Red
                    txtDSTBG.Text = "" : txtDSTBG.Focus()
                    cmdQuitter.Enabled = False
                    Exit Sub
                End If
                '2012
                CbG = SDbG - Dtx
                CbH = SDbH + Dty
            End If
        End If
        ' Centre-out dials: only the size ratio is checked, and the centre is derived from the
        ' foot wherever it falls. CbG and CbH may therefore be negative or larger than the table.
        If flagCentreOut = True Then
            If LargeurTable / HauteurTable > 4 Or LargeurTable / HauteurTable < 0.25 Then
                MsgBox("La différence entre la largeur et la hauteur est trop grande, le calcul est refusé.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Valeurs à modifier.")
                LargeurTable = 0
                HauteurTable = 0
                cmdQuitter.Enabled = False
                Exit Sub
            End If
            If LargeurTable / HauteurTable >= 3 Or LargeurTable / HauteurTable <= 0.33333 Then MsgBox("La différence entre la largeur et la hauteur de la table semble un peu grande ?" & vbCr & "                           Le calcul peut continuer.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Vérification à faire.")
            CbG = SDbG - Dtx
            CbH = SDbH + Dty
        End If
        ' Any zero position is replaced with 1E-10 because Load treats exactly 0 as an empty,
        ' never-set value. Shown with three decimals, it still reads 0.000.
        If CbG = 0 Then CbG = 0.0000000001
        If CbH = 0 Then CbH = 0.0000000001
        If SDbG = 0 Then SDbG = 0.0000000001
        If SDbH = 0 Then SDbH = 0.0000000001
        ' The boxes now show the values actually used, with three decimals. In the inaccessible
        ' case, the centre boxes show the >+< marker instead of numbers.
        txtLargeurTab.Text = (Format(LargeurTable, "#0.000"))
        txtHauteurTab.Text = (Format(HauteurTable, "#0.000"))
        txtCentreBG.Text = (Format(CbG, "#0.000"))
        txtCentreBH.Text = (Format(CbH, "#0.000"))
        If flagInaccessibleTable = True Then
            txtCentreBG.Text = ">+<"
            txtCentreBH.Text = ">+<"
        End If
        txtDSTBG.Text = (Format(SDbG, "#0.000"))
        txtDSTBH.Text = (Format(SDbH, "#0.000"))
        ' The Récup strings are what Load appends to the recall labels when the form is opened
        ' again in the inaccessible case.
        RécupLargeur = txtLargeurTab.Text
        RécupHauteur = txtHauteurTab.Text
        RécupSDBG = txtDSTBG.Text
        RécupSDBH = txtDSTBH.Text
        ' Outline corners relative to the centre. Example: width 0.8, height 0.6, CbG 0.3 and CbH
        ' 0.05 give A(-0.3, -0.55), B(-0.3, 0.05), C(0.5, 0.05) and D(0.5, -0.55).
        tAx = 0 - CbG
        tAy = 0 + CbH - HauteurTable
        tBx = tAx
        tBy = tAy + HauteurTable
        tCx = tBx + LargeurTable
        tCy = tBy
        tDx = tCx
        tDy = tAy
        CEx = 0
        CEy = 0
        ' Style foot in the same frame: SDx = SDbG - CbG and SDy = CbH - SDbH. These equal Dtx and
        ' Dty whenever one position was derived from the other, for example (0.05, -0.0866) with
        ' the values above.
        SDx = tAx + SDbG
        SDy = tAy + HauteurTable - SDbH
        ' One segment from the centre, tagged C, to the style foot, tagged SD. Index 0 is
        ' allocated but not filled.
        upDssSty = 1
        ReDim DssSty(upDssSty)
        DssSty(1).Ce = "C"
        DssSty(1).x1 = CEx
        DssSty(1).y1 = CEy
        DssSty(1).x2 = SDx
        DssSty(1).y2 = SDy
        DssSty(1).Sd = "SD"
        ' Accessible case only: the four table edges go into DssTabH(1) to DssTabH(4), traced from
        ' A to B to C to D and back to A, that is left, top, right and bottom. Index 0 is left
        ' unfilled.
        If flagInaccessibleTable = False Then
            upDssTabH = 4
            ReDim DssTabH(upDssTabH)
            DssTabH(1).x1 = tAx
            DssTabH(1).y1 = tAy
            DssTabH(1).x2 = tBx
            DssTabH(1).y2 = tBy
            DssTabH(2).x1 = tBx
            DssTabH(2).y1 = tBy
            DssTabH(2).x2 = tCx
            DssTabH(2).y2 = tCy
            DssTabH(3).x1 = tCx
            DssTabH(3).y1 = tCy
            DssTabH(3).x2 = tDx
            DssTabH(3).y2 = tDy
            DssTabH(4).x1 = tDx
            DssTabH(4).y1 = tDy
            DssTabH(4).x2 = tAx
            DssTabH(4).y2 = tAy
            ' TAtab and TGtab first receive unclipped copies of TA and TG. DécembreTA and JuinTG
            ' rebuild them below when a hemisphere flag is set, so the copies survive only when
            ' neither flag is set.
            courbesENVELOPPES()
            ' The clipping bounds come from the outline just built: xGauche = tAx, xDroite = tDx
            ' and yBas = tAy. They must be set before any clipping routine runs, because those
            ' routines read them through the Trim helpers.
            xGauche = DssTabH(1).x1
            xDroite = DssTabH(4).x1
            yBas = DssTabH(1).y1
            ' Both hemispheres clip the same first set of curves. The second set, whose names end
            ' in 2, is clipped only for two-range dials or for septentrional (north) or austral
            ' (south) dials. The AN curves are included only when flagAnniversaireFait is set.
            If FlagHemiNord = True Then
                DécembreTA()
                NovembreTB()
                OctobreTC()
                SeptembreTD()
                AoûtTE()
                JuilletTF()
                JuinTG()
                If flagAnniversaireFait = True Then AniAN()
                If flag2plagesOK = True Or flagSeptentrional = True Then
                    DécembreTA2()
                    NovembreTB2()
                    OctobreTC2()
                    SeptembreTD2()
                    AoûtTE2()
                    JuilletTF2()
                    JuinTG2()
                    If flagAnniversaireFait = True Then AniAN2()
                End If
            End If
            If FlagHemiSud = True Then
                DécembreTA()
                NovembreTB()
                OctobreTC()
                SeptembreTD()
                AoûtTE()
                JuilletTF()
                JuinTG()
                If flagAnniversaireFait = True Then AniAN()
                If flag2plagesOK = True Or flagAustral = True Then
                    DécembreTA2()
                    NovembreTB2()
                    OctobreTC2()
                    SeptembreTD2()
                    AoûtTE2()
                    JuilletTF2()
                    JuinTG2()
                    If flagAnniversaireFait = True Then AniAN2()
                End If
            End If
            ' The meridian data is trimmed only when flagMéridienneTMFait is set.
            If flagMéridienneTMFait = True Then TrimMéridienneTM()
        End If
        ' Inaccessible case: DssTB holds the table rectangle twice, in indices 0 to 3; index 4 is
        ' allocated but not filled. The x1 to y2 fields put the bottom-left corner at (-0.02,
        ' -0.02), and the CHSD fields put the style foot at the origin.
        If flagInaccessibleTable = True Then
            upDssTB = 4
            ReDim DssTB(upDssTB)
            DssTB(0).x1 = -0.02 : DssTB(0).y1 = -0.02
            DssTB(0).x2 = -0.02 : DssTB(0).y2 = -0.02 + HauteurTable

            DssTB(1).x1 = -0.02 : DssTB(1).y1 = -0.02 + HauteurTable
            DssTB(1).x2 = -0.02 + LargeurTable : DssTB(1).y2 = -0.02 + HauteurTable

            DssTB(2).x1 = -0.02 + LargeurTable : DssTB(2).y1 = -0.02 + HauteurTable
            DssTB(2).x2 = -0.02 + LargeurTable : DssTB(2).y2 = -0.02

            DssTB(3).x1 = -0.02 + LargeurTable : DssTB(3).y1 = -0.02
            DssTB(3).x2 = -0.02 : DssTB(3).y2 = -0.02

            ' Relative to the foot, x runs from -SDbG to width - SDbG and y from -(height - SDbH)
            ' to SDbH. For example, width 0.8, height 0.6, SDbG 0.35 and SDbH 0.15 give x from
            ' -0.35 to 0.45 and y from -0.45 to 0.15.
            DssTB(0).CHSDx1 = -SDbG : DssTB(0).CHSDy1 = -(HauteurTable - SDbH)
            DssTB(0).CHSDx2 = -SDbG : DssTB(0).CHSDy2 = SDbH

            DssTB(1).CHSDx1 = -SDbG : DssTB(1).CHSDy1 = SDbH
            DssTB(1).CHSDx2 = (LargeurTable - SDbG) : DssTB(1).CHSDy2 = SDbH

            DssTB(2).CHSDx1 = (LargeurTable - SDbG) : DssTB(2).CHSDy1 = SDbH
            DssTB(2).CHSDx2 = (LargeurTable - SDbG) : DssTB(2).CHSDy2 = -(HauteurTable - SDbH)

            DssTB(3).CHSDx1 = (LargeurTable - SDbG) : DssTB(3).CHSDy1 = -(HauteurTable - SDbH)
            DssTB(3).CHSDx2 = -SDbG : DssTB(3).CHSDy2 = -(HauteurTable - SDbH)

            flagInaccessTableFait = True
        End If
        ' Once a computation succeeds, the captions on the parameter and drawing forms switch to
        ' their modify wording and the table drawing menu is enabled.
        frmParamCadran.cmdParamTable.Text = "Modifier les paramètres table"
        frmDessiner.mnuTableParamètres.Text = "Modifier les paramètres de la table"
        frmDessiner.mnuTableDessiner.Enabled = True
        '2014
        optCentre.Checked = False : optStyleD.Checked = False
        txtLargeurTab.Enabled = False : txtHauteurTab.Enabled = False : txtCentreBG.Enabled = False : txtCentreBH.Enabled = False : txtDSTBG.Enabled = False : txtDSTBH.Enabled = False
        ' In the normal case, uTCx copies uBaCx and uTCy is (height + width / 2) / 1000; for
        ' example, 0.6 and 0.8 give 0.001. For centre-out dials, both are the mean of width and
        ' height divided by 1000, for example 0.0007.
        If flagCentreOut = False Then
            uTCx = uBaCx
            uTCy = (HauteurTable + LargeurTable / 2) / 1000
        End If
        If flagCentreOut = True Then
            uTCx = ((LargeurTable + HauteurTable) / 2) / 1000
            uTCy = ((LargeurTable + HauteurTable) / 2) / 1000
        End If
        ' The meridian, azimuth, height and axes drawing flags are reset, and the computation is
        ' marked both done and valid.
        flagCHEffacerMéridien = False
        flagAzimut = False : flagHauteur = False : flagTracerAxes = False
        FlagCalculTableFait = True
        FlagCalculTableOk = True
        cmdQuitter.Focus()
    End Sub

    ''' <summary>
    ''' Set only at the end of a successful CmdCalculer_Click; cmdQuitter_Click uses it to decide
    ''' whether to hand control back to a calling form. Its default is False.
    ''' </summary>
    Private FlagCalculTableFait As Boolean
    ''' <summary>
    ''' Turns the three parameter forms back on after Load disabled them. After a successful
    ''' computation, if flagCHCallTableFait or flagHSCallTableFait names the form that opened this
    ''' one, that flag is cleared, the active form is closed and the caller is shown. Otherwise this
    ''' form simply closes.
    ''' </summary>
    Private Sub cmdQuitter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdQuitter.Click
        frmParamCadran.enable = True
        frmBonus.enable = True
        FrmCentreInaccessible.enable = True
        If FlagCalculTableFait = True Then
            ' frmHTU_HTM is kept on top when flagHTU_HTM is set.
            If flagHTU_HTM = True Then frmHTU_HTM.TopMost = True
            If flagCHCallTableFait = True Then
                flagCHCallTableFait = False
                ' ActiveForm is the application's currently active form, normally this one while
                ' its button is being clicked.
                ActiveForm.Close()
                frmCooHorizontales.Show()
                Exit Sub
            End If
            If flagHSCallTableFait = True Then
                flagHSCallTableFait = False
                ActiveForm.Close()
                frmHeuresSidérales.Show()
                Exit Sub
            End If
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clips the TA polyline to the table's left, right and bottom edges and stores the result in
    ''' TAtab, with the point count in upTAtab. Each segment from k to k + 1 is tested in turn. A
    ''' crossing of a side edge or the bottom edge adds the intersection computed by a Trim helper,
    ''' and a segment with both ends inside adds its start point.
    ''' </summary>
    Private Sub DécembreTA()
        ' The output is sized for upTA + 1 points, all zero, before filling.
        ReDim TAtab(upTA)
        a = 0
        ' k stops at upTA - 1 so that TA(k + 1) stays within the array, which holds points 0 to
        ' upTA.
        For k = 0 To upTA - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            ' When the current point and the second-to-last point both lie left of xGauche, only a
            ' left-edge crossing of this segment is recorded and the loop ends. Points gathered
            ' before are kept.
            If TA(k).X < xGauche And TA(upTA - 1).X < xGauche Then
                If TA(k).X > xGauche And TA(k + 1).X < xGauche Then
                    TrimàGAUCHE(TA(k).X, TA(k).Y, TA(k + 1).X, TA(k + 1).Y)
                    TAtab(a).X = ix : TAtab(a).Y = iy : a += 1
                End If
                If TA(k).X < xGauche And TA(k + 1).X > xGauche Then
                    TrimàGAUCHE(TA(k + 1).X, TA(k + 1).Y, TA(k).X, TA(k).Y)
                    TAtab(a).X = ix : TAtab(a).Y = iy : a += 1
                End If
                Exit For '*** sortie de boucle
            End If
            If TA(k).X < xGauche And TA(k + 1).X < xGauche Then a += 0
            ' For a segment entering from the left, the intersection with x = xGauche is added,
            ' with the inside end point passed first.
            If TA(k).X < xGauche And TA(k + 1).X > xGauche Then
                TrimàGAUCHE(TA(k + 1).X, TA(k + 1).Y, TA(k).X, TA(k).Y)
                TAtab(a).X = ix : TAtab(a).Y = iy : a += 1
            End If
            ' For a segment leaving to the left, the intersection is added, again with the inside
            ' end point passed first.
            If TA(k).X > xGauche And TA(k + 1).X < xGauche Then
                TrimàGAUCHE(TA(k).X, TA(k).Y, TA(k + 1).X, TA(k + 1).Y)
                TAtab(a).X = ix : TAtab(a).Y = iy : a += 1
            End If
            If TA(k).X > xDroite And TA(upTA - 1).X > xDroite Then
                If TA(k).X > xDroite And TA(k + 1).X < xDroite Then
                    TrimàDROITE(TA(k).X, TA(k).Y, TA(k + 1).X, TA(k + 1).Y)
                    TAtab(a).X = ix : TAtab(a).Y = iy : a += 1
                End If
                If TA(k).X < xDroite And TA(k + 1).X > xDroite Then
                    TrimàDROITE(TA(k + 1).X, TA(k + 1).Y, TA(k).X, TA(k).Y)
                    TAtab(a).X = ix : TAtab(a).Y = iy : a += 1
                End If
            End If
            If TA(k).X > xDroite And TA(k + 1).X > xDroite Then a += 0
            ' Crossings of x = xDroite, whether leaving to the right or entering from it, add the
            ' intersection from TrimàDROITE.
            If TA(k).X < xDroite And TA(k + 1).X > xDroite Then
                TrimàDROITE(TA(k).X, TA(k).Y, TA(k + 1).X, TA(k + 1).Y)
                TAtab(a).X = ix : TAtab(a).Y = iy : a += 1
            End If
            If TA(k).X > xDroite And TA(k + 1).X < xDroite Then
                TrimàDROITE(TA(k + 1).X, TA(k + 1).Y, TA(k).X, TA(k).Y)
                TAtab(a).X = ix : TAtab(a).Y = iy : a += 1
            End If
            ' Segments with both ends horizontally inside are compared with yBas. If both ends are
            ' above, the start point is added; a crossing adds the bottom intersection from
            ' TrimenBAS; if both are below, nothing is added.
            If TA(k).X < xDroite And TA(k + 1).X < xDroite Then
                If TA(k).X > xGauche And TA(k + 1).X > xGauche Then
                    If TA(k).Y < yBas And TA(k + 1).Y < yBas Then a += 0
                    If TA(k).Y > yBas And TA(k + 1).Y > yBas Then
                        TAtab(a).X = TA(k).X : TAtab(a).Y = TA(k).Y : a += 1
                    End If
                    If TA(k).Y > yBas And TA(k + 1).Y < yBas Then
                        TrimenBAS(TA(k).X, TA(k).Y, TA(k + 1).X, TA(k + 1).Y)
                        TAtab(a).X = ix : TAtab(a).Y = iy : a += 1
                    End If
                    If TA(k).Y < yBas And TA(k + 1).Y > yBas Then
                        TrimenBAS(TA(k + 1).X, TA(k + 1).Y, TA(k).X, TA(k).Y)
                        TAtab(a).X = ix : TAtab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        ' upTAtab receives the number of points written. ReDim Preserve keeps indices 0 to
        ' upTAtab, so the slot at upTAtab itself holds no point written by the loop.
        upTAtab = a
        ReDim Preserve TAtab(upTAtab)
    End Sub
    ''' <summary>
    ''' Same clipping as DécembreTA, applied to TB and written to TBtab and upTBtab. No test here
    ''' ends the loop early, so every segment is visited.
    ''' </summary>
    Private Sub NovembreTB()
        ReDim TBtab(upTB)
        a = 0
        For k = 0 To upTB - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            If TB(k).X < xGauche And TB(upTB - 1).X < xGauche Then
                If TB(k).X > xGauche And TB(k + 1).X < xGauche Then
                    TrimàGAUCHE(TB(k).X, TB(k).Y, TB(k + 1).X, TB(k + 1).Y)
                    TBtab(a).X = ix : TBtab(a).Y = iy : a += 1
                End If
                If TB(k).X < xGauche And TB(k + 1).X > xGauche Then
                    TrimàGAUCHE(TB(k + 1).X, TB(k + 1).Y, TB(k).X, TB(k).Y)
                    TBtab(a).X = ix : TBtab(a).Y = iy : a += 1
                End If
            End If
            If TB(k).X < xGauche And TB(k + 1).X < xGauche Then a += 0
            If TB(k).X < xGauche And TB(k + 1).X > xGauche Then
                TrimàGAUCHE(TB(k + 1).X, TB(k + 1).Y, TB(k).X, TB(k).Y)
                TBtab(a).X = ix : TBtab(a).Y = iy : a += 1
            End If
            If TB(k).X > xGauche And TB(k + 1).X < xGauche Then
                TrimàGAUCHE(TB(k).X, TB(k).Y, TB(k + 1).X, TB(k + 1).Y)
                TBtab(a).X = ix : TBtab(a).Y = iy : a += 1
            End If
            If TB(k).X > xDroite And TB(upTB - 1).X > xDroite Then
                If TB(k).X > xDroite And TB(k + 1).X < xDroite Then
                    TrimàDROITE(TB(k).X, TB(k).Y, TB(k + 1).X, TB(k + 1).Y)
                    TBtab(a).X = ix : TBtab(a).Y = iy : a += 1
                End If
                If TB(k).X < xDroite And TB(k + 1).X > xDroite Then
                    TrimàDROITE(TB(k + 1).X, TB(k + 1).Y, TB(k).X, TB(k).Y)
                    TBtab(a).X = ix : TBtab(a).Y = iy : a += 1
                End If
            End If
            If TB(k).X > xDroite And TB(k + 1).X > xDroite Then a += 0
            If TB(k).X < xDroite And TB(k + 1).X > xDroite Then
                TrimàDROITE(TB(k).X, TB(k).Y, TB(k + 1).X, TB(k + 1).Y)
                TBtab(a).X = ix : TBtab(a).Y = iy : a += 1
            End If
            If TB(k).X > xDroite And TB(k + 1).X < xDroite Then
                TrimàDROITE(TB(k + 1).X, TB(k + 1).Y, TB(k).X, TB(k).Y)
                TBtab(a).X = ix : TBtab(a).Y = iy : a += 1
            End If
            If TB(k).X < xDroite And TB(k + 1).X < xDroite Then
                If TB(k).X > xGauche And TB(k + 1).X > xGauche Then
                    If TB(k).Y < yBas And TB(k + 1).Y < yBas Then a += 0
                    If TB(k).Y > yBas And TB(k + 1).Y > yBas Then
                        TBtab(a).X = TB(k).X : TBtab(a).Y = TB(k).Y : a += 1
                    End If
                    If TB(k).Y > yBas And TB(k + 1).Y < yBas Then
                        TrimenBAS(TB(k).X, TB(k).Y, TB(k + 1).X, TB(k + 1).Y)
                        TBtab(a).X = ix : TBtab(a).Y = iy : a += 1
                    End If
                    If TB(k).Y < yBas And TB(k + 1).Y > yBas Then
                        TrimenBAS(TB(k + 1).X, TB(k + 1).Y, TB(k).X, TB(k).Y)
                        TBtab(a).X = ix : TBtab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upTBtab = a
        ReDim Preserve TBtab(upTBtab)
    End Sub
    ''' <summary>
    ''' Same clipping applied to TC, written to TCtab and upTCtab. Here the loop ends at the first
    ''' segment whose start point and the second-to-last point both lie left of xGauche, or both
    ''' right of xDroite. If point 0 and the second-to-last point both lie left of xGauche, nothing
    ''' is recorded and upTCtab is 0.
    ''' </summary>
    Private Sub OctobreTC()
        ReDim TCtab(upTC)
        a = 0
        For k = 0 To upTC - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            If TC(k).X < xGauche And TC(upTC - 1).X < xGauche Then Exit For '*** sortie de boucle
            If TC(k).X < xGauche And TC(k + 1).X < xGauche Then a += 0
            If TC(k).X < xGauche And TC(k + 1).X > xGauche Then
                TrimàGAUCHE(TC(k + 1).X, TC(k + 1).Y, TC(k).X, TC(k).Y)
                TCtab(a).X = ix : TCtab(a).Y = iy : a += 1
            End If
            If TC(k).X > xGauche And TC(k + 1).X < xGauche Then
                TrimàGAUCHE(TC(k).X, TC(k).Y, TC(k + 1).X, TC(k + 1).Y)
                TCtab(a).X = ix : TCtab(a).Y = iy : a += 1
            End If
            If TC(k).X > xDroite And TC(upTC - 1).X > xDroite Then Exit For '*** sortie de boucle
            If TC(k).X > xDroite And TC(k + 1).X > xDroite Then a += 0
            If TC(k).X < xDroite And TC(k + 1).X > xDroite Then
                TrimàDROITE(TC(k).X, TC(k).Y, TC(k + 1).X, TC(k + 1).Y)
                TCtab(a).X = ix : TCtab(a).Y = iy : a += 1
            End If
            If TC(k).X > xDroite And TC(k + 1).X < xDroite Then
                TrimàDROITE(TC(k + 1).X, TC(k + 1).Y, TC(k).X, TC(k).Y)
                TCtab(a).X = ix : TCtab(a).Y = iy : a += 1
            End If
            If TC(k).X < xDroite And TC(k + 1).X < xDroite Then
                If TC(k).X > xGauche And TC(k + 1).X > xGauche Then
                    If TC(k).Y < yBas And TC(k + 1).Y < yBas Then a += 0
                    If TC(k).Y > yBas And TC(k + 1).Y > yBas Then
                        TCtab(a).X = TC(k).X : TCtab(a).Y = TC(k).Y : a += 1
                    End If
                    If TC(k).Y > yBas And TC(k + 1).Y < yBas Then
                        TrimenBAS(TC(k).X, TC(k).Y, TC(k + 1).X, TC(k + 1).Y)
                        TCtab(a).X = ix : TCtab(a).Y = iy : a += 1
                    End If
                    If TC(k).Y < yBas And TC(k + 1).Y > yBas Then
                        TrimenBAS(TC(k + 1).X, TC(k + 1).Y, TC(k).X, TC(k).Y)
                        TCtab(a).X = ix : TCtab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upTCtab = a
        ReDim Preserve TCtab(upTCtab)
    End Sub
    ''' <summary>
    ''' Same early-exit form as OctobreTC, applied to TD and written to TDtab and upTDtab.
    ''' </summary>
    Private Sub SeptembreTD()
        ReDim TDtab(upTD)
        a = 0
        For k = 0 To upTD - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            If TD(k).X < xGauche And TD(upTD - 1).X < xGauche Then Exit For '*** sortie de boucle
            If TD(k).X < xGauche And TD(k + 1).X < xGauche Then a += 0
            If TD(k).X < xGauche And TD(k + 1).X > xGauche Then
                TrimàGAUCHE(TD(k + 1).X, TD(k + 1).Y, TD(k).X, TD(k).Y)
                TDtab(a).X = ix : TDtab(a).Y = iy : a += 1
            End If
            If TD(k).X > xGauche And TD(k + 1).X < xGauche Then
                TrimàGAUCHE(TD(k).X, TD(k).Y, TD(k + 1).X, TD(k + 1).Y)
                TDtab(a).X = ix : TDtab(a).Y = iy : a += 1
            End If
            If TD(k).X > xDroite And TD(upTD - 1).X > xDroite Then Exit For '*** sortie de boucle
            If TD(k).X > xDroite And TD(k + 1).X > xDroite Then a += 0
            If TD(k).X < xDroite And TD(k + 1).X > xDroite Then
                TrimàDROITE(TD(k).X, TD(k).Y, TD(k + 1).X, TD(k + 1).Y)
                TDtab(a).X = ix : TDtab(a).Y = iy : a += 1
            End If
            If TD(k).X > xDroite And TD(k + 1).X < xDroite Then
                TrimàDROITE(TD(k + 1).X, TD(k + 1).Y, TD(k).X, TD(k).Y)
                TDtab(a).X = ix : TDtab(a).Y = iy : a += 1
            End If
            If TD(k).X < xDroite And TD(k + 1).X < xDroite Then
                If TD(k).X > xGauche And TD(k + 1).X > xGauche Then
                    If TD(k).Y < yBas And TD(k + 1).Y < yBas Then a += 0
                    If TD(k).Y > yBas And TD(k + 1).Y > yBas Then
                        TDtab(a).X = TD(k).X : TDtab(a).Y = TD(k).Y : a += 1
                    End If
                    If TD(k).Y > yBas And TD(k + 1).Y < yBas Then
                        TrimenBAS(TD(k).X, TD(k).Y, TD(k + 1).X, TD(k + 1).Y)
                        TDtab(a).X = ix : TDtab(a).Y = iy : a += 1
                    End If
                    If TD(k).Y < yBas And TD(k + 1).Y > yBas Then
                        TrimenBAS(TD(k + 1).X, TD(k + 1).Y, TD(k).X, TD(k).Y)
                        TDtab(a).X = ix : TDtab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upTDtab = a
        ReDim Preserve TDtab(upTDtab)
    End Sub
    ''' <summary>
    ''' Same early-exit form as OctobreTC, applied to TE and written to TEtab and upTEtab.
    ''' </summary>
    Private Sub AoûtTE()
        ReDim TEtab(upTE)
        a = 0
        For k = 0 To upTE - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            If TE(k).X < xGauche And TE(upTE - 1).X < xGauche Then Exit For '*** sortie de boucle
            If TE(k).X < xGauche And TE(k + 1).X < xGauche Then a += 0

            If TE(k).X < xGauche And TE(k + 1).X > xGauche Then
                TrimàGAUCHE(TE(k + 1).X, TE(k + 1).Y, TE(k).X, TE(k).Y)
                TEtab(a).X = ix : TEtab(a).Y = iy : a += 1
            End If
            If TE(k).X > xGauche And TE(k + 1).X < xGauche Then
                TrimàGAUCHE(TE(k).X, TE(k).Y, TE(k + 1).X, TE(k + 1).Y)
                TEtab(a).X = ix : TEtab(a).Y = iy : a += 1
            End If
            If TE(k).X > xDroite And TE(upTE - 1).X > xDroite Then Exit For '*** sortie de boucle
            If TE(k).X > xDroite And TE(k + 1).X > xDroite Then a += 0
            If TE(k).X < xDroite And TE(k + 1).X > xDroite Then
                TrimàDROITE(TE(k).X, TE(k).Y, TE(k + 1).X, TE(k + 1).Y)
                TEtab(a).X = ix : TEtab(a).Y = iy : a += 1
            End If
            If TE(k).X > xDroite And TE(k + 1).X < xDroite Then
                TrimàDROITE(TE(k + 1).X, TE(k + 1).Y, TE(k).X, TE(k).Y)
                TEtab(a).X = ix : TEtab(a).Y = iy : a += 1
            End If
            If TE(k).X < xDroite And TE(k + 1).X < xDroite Then
                If TE(k).X > xGauche And TE(k + 1).X > xGauche Then
                    If TE(k).Y < yBas And TE(k + 1).Y < yBas Then a += 0
                    If TE(k).Y > yBas And TE(k + 1).Y > yBas Then
                        TEtab(a).X = TE(k).X : TEtab(a).Y = TE(k).Y : a += 1
                    End If
                    If TE(k).Y > yBas And TE(k + 1).Y < yBas Then
                        TrimenBAS(TE(k).X, TE(k).Y, TE(k + 1).X, TE(k + 1).Y)
                        TEtab(a).X = ix : TEtab(a).Y = iy : a += 1
                    End If
                    If TE(k).Y < yBas And TE(k + 1).Y > yBas Then
                        TrimenBAS(TE(k + 1).X, TE(k + 1).Y, TE(k).X, TE(k).Y)
                        TEtab(a).X = ix : TEtab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upTEtab = a
        ReDim Preserve TEtab(upTEtab)
    End Sub
    ''' <summary>
    ''' Same form as NovembreTB, applied to TF and written to TFtab and upTFtab; every segment is
    ''' visited.
    ''' </summary>
    Private Sub JuilletTF()
        ReDim TFtab(upTF)
        a = 0
        For k = 0 To upTF - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            If TF(k).X < xGauche And TF(upTF - 1).X < xGauche Then
                If TF(k).X > xGauche And TF(k + 1).X < xGauche Then
                    TrimàGAUCHE(TF(k).X, TF(k).Y, TF(k + 1).X, TF(k + 1).Y)
                    TFtab(a).X = ix : TFtab(a).Y = iy : a += 1
                End If
                If TF(k).X < xGauche And TF(k + 1).X > xGauche Then

                    TrimàGAUCHE(TF(k + 1).X, TF(k + 1).Y, TF(k).X, TF(k).Y)
                    TFtab(a).X = ix : TFtab(a).Y = iy : a += 1
                End If
            End If

            If TF(k).X < xGauche And TF(k + 1).X < xGauche Then a += 0
            If TF(k).X < xGauche And TF(k + 1).X > xGauche Then

                TrimàGAUCHE(TF(k + 1).X, TF(k + 1).Y, TF(k).X, TF(k).Y)
                TFtab(a).X = ix : TFtab(a).Y = iy : a += 1
            End If
            If TF(k).X > xGauche And TF(k + 1).X < xGauche Then
                TrimàGAUCHE(TF(k).X, TF(k).Y, TF(k + 1).X, TF(k + 1).Y)
                TFtab(a).X = ix : TFtab(a).Y = iy : a += 1
            End If
            If TF(k).X > xDroite And TF(upTF - 1).X > xDroite Then
                If TF(k).X > xDroite And TF(k + 1).X < xDroite Then
                    TrimàDROITE(TF(k).X, TF(k).Y, TF(k + 1).X, TF(k + 1).Y)
                    TFtab(a).X = ix : TFtab(a).Y = iy : a += 1
                End If
                If TF(k).X < xDroite And TF(k + 1).X > xDroite Then
                    TrimàDROITE(TF(k + 1).X, TF(k + 1).Y, TF(k).X, TF(k).Y)
                    TFtab(a).X = ix : TFtab(a).Y = iy : a += 1
                End If
            End If
            If TF(k).X > xDroite And TF(k + 1).X > xDroite Then a += 0
            If TF(k).X < xDroite And TF(k + 1).X > xDroite Then
                TrimàDROITE(TF(k).X, TF(k).Y, TF(k + 1).X, TF(k + 1).Y)
                TFtab(a).X = ix : TFtab(a).Y = iy : a += 1
            End If
            If TF(k).X > xDroite And TF(k + 1).X < xDroite Then
                TrimàDROITE(TF(k + 1).X, TF(k + 1).Y, TF(k).X, TF(k).Y)
                TFtab(a).X = ix : TFtab(a).Y = iy : a += 1
            End If
            If TF(k).X < xDroite And TF(k + 1).X < xDroite Then
                If TF(k).X > xGauche And TF(k + 1).X > xGauche Then
                    If TF(k).Y < yBas And TF(k + 1).Y < yBas Then a += 0
                    If TF(k).Y > yBas And TF(k + 1).Y > yBas Then
                        TFtab(a).X = TF(k).X : TFtab(a).Y = TF(k).Y : a += 1
                    End If
                    If TF(k).Y > yBas And TF(k + 1).Y < yBas Then
                        TrimenBAS(TF(k).X, TF(k).Y, TF(k + 1).X, TF(k + 1).Y)
                        TFtab(a).X = ix : TFtab(a).Y = iy : a += 1
                    End If
                    If TF(k).Y < yBas And TF(k + 1).Y > yBas Then
                        TrimenBAS(TF(k + 1).X, TF(k + 1).Y, TF(k).X, TF(k).Y)
                        TFtab(a).X = ix : TFtab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upTFtab = a
        ReDim Preserve TFtab(upTFtab)
    End Sub
    ''' <summary>
    ''' Same form as NovembreTB, applied to TG and written to TGtab and upTGtab. It rebuilds the
    ''' unclipped copy that courbesENVELOPPES put in TGtab.
    ''' </summary>
    Private Sub JuinTG()
        ReDim TGtab(upTG)
        a = 0
        For k = 0 To upTG - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            If TG(k).X < xGauche And TG(upTG - 1).X < xGauche Then
                If TG(k).X < xGauche And TG(k + 1).X > xGauche Then
                    TrimàGAUCHE(TG(k + 1).X, TG(k + 1).Y, TG(k).X, TG(k).Y)
                    TGtab(a).X = ix : TGtab(a).Y = iy : a += 1
                End If
                If TG(k).X > xGauche And TG(k + 1).X < xGauche Then
                    TrimàGAUCHE(TG(k).X, TG(k).Y, TG(k + 1).X, TG(k + 1).Y)
                    TGtab(a).X = ix : TGtab(a).Y = iy : a += 1
                End If
            End If
            If TG(k).X < xGauche And TG(k + 1).X < xGauche Then a += 0
            If TG(k).X < xGauche And TG(k + 1).X > xGauche Then
                TrimàGAUCHE(TG(k + 1).X, TG(k + 1).Y, TG(k).X, TG(k).Y)
                TGtab(a).X = ix : TGtab(a).Y = iy : a += 1
            End If
            If TG(k).X > xGauche And TG(k + 1).X < xGauche Then
                TrimàGAUCHE(TG(k).X, TG(k).Y, TG(k + 1).X, TG(k + 1).Y)
                TGtab(a).X = ix : TGtab(a).Y = iy : a += 1
            End If
            If TG(k).X > xDroite And TG(upTG - 1).X > xDroite Then
                If TG(k).X < xDroite And TG(k + 1).X > xDroite Then
                    TrimàDROITE(TG(k).X, TG(k).Y, TG(k + 1).X, TG(k + 1).Y)
                    TGtab(a).X = ix : TGtab(a).Y = iy : a += 1
                End If
                If TG(k).X > xDroite And TG(k + 1).X < xDroite Then
                    TrimàDROITE(TG(k + 1).X, TG(k + 1).Y, TG(k).X, TG(k).Y)
                    TGtab(a).X = ix : TGtab(a).Y = iy : a += 1
                End If
            End If
            If TG(k).X > xDroite And TG(k + 1).X > xDroite Then a += 0
            If TG(k).X < xDroite And TG(k + 1).X > xDroite Then
                TrimàDROITE(TG(k).X, TG(k).Y, TG(k + 1).X, TG(k + 1).Y)
                TGtab(a).X = ix : TGtab(a).Y = iy : a += 1
            End If
            If TG(k).X > xDroite And TG(k + 1).X < xDroite Then
                TrimàDROITE(TG(k + 1).X, TG(k + 1).Y, TG(k).X, TG(k).Y)
                TGtab(a).X = ix : TGtab(a).Y = iy : a += 1
            End If
            If TG(k).X < xDroite And TG(k + 1).X < xDroite Then
                If TG(k).X > xGauche And TG(k + 1).X > xGauche Then
                    If TG(k).Y < yBas And TG(k + 1).Y < yBas Then a += 0
                    If TG(k).Y > yBas And TG(k + 1).Y > yBas Then
                        TGtab(a).X = TG(k).X : TGtab(a).Y = TG(k).Y : a += 1
                    End If
                    If TG(k).Y > yBas And TG(k + 1).Y < yBas Then
                        TrimenBAS(TG(k).X, TG(k).Y, TG(k + 1).X, TG(k + 1).Y)
                        TGtab(a).X = ix : TGtab(a).Y = iy : a += 1
                    End If
                    If TG(k).Y < yBas And TG(k + 1).Y > yBas Then
                        TrimenBAS(TG(k + 1).X, TG(k + 1).Y, TG(k).X, TG(k).Y)
                        TGtab(a).X = ix : TGtab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upTGtab = a
        ReDim Preserve TGtab(upTGtab)
    End Sub
    ''' <summary>
    ''' Same form as NovembreTB, applied to the AN curve and written to ANtab and upANtab; it is
    ''' called only when flagAnniversaireFait is set.
    ''' </summary>
    Private Sub AniAN()
        ReDim ANtab(upAN)
        a = 0
        For k = 0 To upAN - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.

            If AN(k).X < xGauche And AN(upAN - 1).X < xGauche Then
                If AN(k).X > xGauche And AN(k + 1).X < xGauche Then
                    TrimàGAUCHE(AN(k).X, AN(k).Y, AN(k + 1).X, AN(k + 1).Y)
                    ANtab(a).X = ix : ANtab(a).Y = iy : a += 1
                End If
                If AN(k).X < xGauche And AN(k + 1).X > xGauche Then
                    TrimàGAUCHE(AN(k + 1).X, AN(k + 1).Y, AN(k).X, AN(k).Y)
                    ANtab(a).X = ix : ANtab(a).Y = iy : a += 1
                End If
            End If
            If AN(k).X < xGauche And AN(k + 1).X < xGauche Then a += 0
            If AN(k).X < xGauche And AN(k + 1).X > xGauche Then
                TrimàGAUCHE(AN(k + 1).X, AN(k + 1).Y, AN(k).X, AN(k).Y)
                ANtab(a).X = ix : ANtab(a).Y = iy : a += 1
            End If
            If AN(k).X > xGauche And AN(k + 1).X < xGauche Then
                TrimàGAUCHE(AN(k).X, AN(k).Y, AN(k + 1).X, AN(k + 1).Y)
                ANtab(a).X = ix : ANtab(a).Y = iy : a += 1
            End If
            If AN(k).X > xDroite And AN(upAN - 1).X > xDroite Then
                If AN(k).X > xDroite And AN(k + 1).X < xDroite Then
                    TrimàDROITE(AN(k).X, AN(k).Y, AN(k + 1).X, AN(k + 1).Y)
                    ANtab(a).X = ix : ANtab(a).Y = iy : a += 1
                End If
                If AN(k).X < xDroite And AN(k + 1).X > xDroite Then
                    TrimàDROITE(AN(k + 1).X, AN(k + 1).Y, AN(k).X, AN(k).Y)
                    ANtab(a).X = ix : ANtab(a).Y = iy : a += 1
                End If
            End If
            If AN(k).X > xDroite And AN(k + 1).X > xDroite Then a += 0
            If AN(k).X < xDroite And AN(k + 1).X > xDroite Then
                TrimàDROITE(AN(k).X, AN(k).Y, AN(k + 1).X, AN(k + 1).Y)
                ANtab(a).X = ix : ANtab(a).Y = iy : a += 1
            End If
            If AN(k).X > xDroite And AN(k + 1).X < xDroite Then
                TrimàDROITE(AN(k + 1).X, AN(k + 1).Y, AN(k).X, AN(k).Y)
                ANtab(a).X = ix : ANtab(a).Y = iy : a += 1
            End If
            If AN(k).X < xDroite And AN(k + 1).X < xDroite Then
                If AN(k).X > xGauche And AN(k + 1).X > xGauche Then
                    If AN(k).Y < yBas And AN(k + 1).Y < yBas Then a += 0
                    If AN(k).Y > yBas And AN(k + 1).Y > yBas Then
                        ANtab(a).X = AN(k).X : ANtab(a).Y = AN(k).Y : a += 1
                    End If
                    If AN(k).Y > yBas And AN(k + 1).Y < yBas Then
                        TrimenBAS(AN(k).X, AN(k).Y, AN(k + 1).X, AN(k + 1).Y)
                        ANtab(a).X = ix : ANtab(a).Y = iy : a += 1
                    End If
                    If AN(k).Y < yBas And AN(k + 1).Y > yBas Then
                        TrimenBAS(AN(k + 1).X, AN(k + 1).Y, AN(k).X, AN(k).Y)
                        ANtab(a).X = ix : ANtab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upANtab = a
        ReDim Preserve ANtab(upANtab)
    End Sub

    ''' <summary>
    ''' The second-set curves all use the early-exit form of OctobreTC; this one clips TA2 into
    ''' TA2tab and upTA2tab.
    ''' </summary>
    Private Sub DécembreTA2()
        ReDim TA2tab(upTA2)
        a = 0
        For k = 0 To upTA2 - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            If TA2(k).X < xGauche And TA2(upTA2 - 1).X < xGauche Then Exit For
            If TA2(k).X < xGauche And TA2(k + 1).X < xGauche Then a += 0
            If TA2(k).X < xGauche And TA2(k + 1).X > xGauche Then
                TrimàGAUCHE(TA2(k + 1).X, TA2(k + 1).Y, TA2(k).X, TA2(k).Y)
                TA2tab(a).X = ix : TA2tab(a).Y = iy : a += 1
            End If
            If TA2(k).X > xGauche And TA2(k + 1).X < xGauche Then
                TrimàGAUCHE(TA2(k).X, TA2(k).Y, TA2(k + 1).X, TA2(k + 1).Y)
                TA2tab(a).X = ix : TA2tab(a).Y = iy : a += 1
            End If
            If TA2(k).X > xDroite And TA2(upTA2 - 1).X > xDroite Then Exit For
            If TA2(k).X > xDroite And TA2(k + 1).X > xDroite Then a += 0
            If TA2(k).X < xDroite And TA2(k + 1).X > xDroite Then
                TrimàDROITE(TA2(k).X, TA2(k).Y, TA2(k + 1).X, TA2(k + 1).Y)
                TA2tab(a).X = ix : TA2tab(a).Y = iy : a += 1
            End If
            If TA2(k).X > xDroite And TA2(k + 1).X < xDroite Then
                TrimàDROITE(TA2(k + 1).X, TA2(k + 1).Y, TA2(k).X, TA2(k).Y)
                TA2tab(a).X = ix : TA2tab(a).Y = iy : a += 1
            End If
            If TA2(k).X < xDroite And TA2(k + 1).X < xDroite Then
                If TA2(k).X > xGauche And TA2(k + 1).X > xGauche Then
                    If TA2(k).Y < yBas And TA2(k + 1).Y < yBas Then a += 0
                    If TA2(k).Y > yBas And TA2(k + 1).Y > yBas Then
                        TA2tab(a).X = TA2(k).X : TA2tab(a).Y = TA2(k).Y : a += 1
                    End If
                    If TA2(k).Y > yBas And TA2(k + 1).Y < yBas Then
                        TrimenBAS(TA2(k).X, TA2(k).Y, TA2(k + 1).X, TA2(k + 1).Y)
                        TA2tab(a).X = ix : TA2tab(a).Y = iy : a += 1
                    End If
                    If TA2(k).Y < yBas And TA2(k + 1).Y > yBas Then
                        TrimenBAS(TA2(k + 1).X, TA2(k + 1).Y, TA2(k).X, TA2(k).Y)
                        TA2tab(a).X = ix : TA2tab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upTA2tab = a
        ReDim Preserve TA2tab(upTA2tab)

    End Sub
    ''' <summary>
    ''' Early-exit form, clipping TB2 into TB2tab and upTB2tab.
    ''' </summary>
    Private Sub NovembreTB2()
        ReDim TB2tab(upTB2)
        a = 0
        For k = 0 To upTB2 - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            If TB2(k).X < xGauche And TB2(upTB2 - 1).X < xGauche Then Exit For
            If TB2(k).X < xGauche And TB2(k + 1).X < xGauche Then a += 0
            If TB2(k).X < xGauche And TB2(k + 1).X > xGauche Then
                TrimàGAUCHE(TB2(k + 1).X, TB2(k + 1).Y, TB2(k).X, TB2(k).Y)
                TB2tab(a).X = ix : TB2tab(a).Y = iy : a += 1
            End If
            If TB2(k).X > xGauche And TB2(k + 1).X < xGauche Then
                TrimàGAUCHE(TB2(k).X, TB2(k).Y, TB2(k + 1).X, TB2(k + 1).Y)
                TB2tab(a).X = ix : TB2tab(a).Y = iy : a += 1
            End If
            If TB2(k).X > xDroite And TB2(upTB2 - 1).X > xDroite Then Exit For
            If TB2(k).X > xDroite And TB2(k + 1).X > xDroite Then a += 0
            If TB2(k).X < xDroite And TB2(k + 1).X > xDroite Then
                TrimàDROITE(TB2(k).X, TB2(k).Y, TB2(k + 1).X, TB2(k + 1).Y)
                TB2tab(a).X = ix : TB2tab(a).Y = iy : a += 1
            End If
            If TB2(k).X > xDroite And TB2(k + 1).X < xDroite Then
                TrimàDROITE(TB2(k + 1).X, TB2(k + 1).Y, TB2(k).X, TB2(k).Y)
                TB2tab(a).X = ix : TB2tab(a).Y = iy : a += 1
            End If
            If TB2(k).X < xDroite And TB2(k + 1).X < xDroite Then
                If TB2(k).X > xGauche And TB2(k + 1).X > xGauche Then
                    If TB2(k).Y < yBas And TB2(k + 1).Y < yBas Then a += 0
                    If TB2(k).Y > yBas And TB2(k + 1).Y > yBas Then
                        TB2tab(a).X = TB2(k).X : TB2tab(a).Y = TB2(k).Y : a += 1
                    End If
                    If TB2(k).Y > yBas And TB2(k + 1).Y < yBas Then
                        TrimenBAS(TB2(k).X, TB2(k).Y, TB2(k + 1).X, TB2(k + 1).Y)
                        TB2tab(a).X = ix : TB2tab(a).Y = iy : a += 1
                    End If
                    If TB2(k).Y < yBas And TB2(k + 1).Y > yBas Then
                        TrimenBAS(TB2(k + 1).X, TB2(k + 1).Y, TB2(k).X, TB2(k).Y)
                        TB2tab(a).X = ix : TB2tab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upTB2tab = a
        ReDim Preserve TB2tab(upTB2tab)

    End Sub
    ''' <summary>
    ''' Early-exit form, clipping TC2 into TC2tab and upTC2tab.
    ''' </summary>
    Private Sub OctobreTC2()
        ReDim TC2tab(upTC2)
        a = 0
        For k = 0 To upTC2 - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            If TC2(k).X < xGauche And TC2(upTC2 - 1).X < xGauche Then Exit For
            If TC2(k).X < xGauche And TC2(k + 1).X < xGauche Then
                a += 0
            End If
            If TC2(k).X < xGauche And TC2(k + 1).X > xGauche Then
                TrimàGAUCHE(TC2(k + 1).X, TC2(k + 1).Y, TC2(k).X, TC2(k).Y)
                TC2tab(a).X = ix : TC2tab(a).Y = iy : a += 1
            End If
            If TC2(k).X > xGauche And TC2(k + 1).X < xGauche Then
                TrimàGAUCHE(TC2(k).X, TC2(k).Y, TC2(k + 1).X, TC2(k + 1).Y)
                TC2tab(a).X = ix : TC2tab(a).Y = iy : a += 1
            End If

            If TC2(k).X > xDroite And TC2(upTC2 - 1).X > xDroite Then Exit For
            If TC2(k).X > xDroite And TC2(k + 1).X > xDroite Then a += 0

            If TC2(k).X < xDroite And TC2(k + 1).X > xDroite Then
                TrimàDROITE(TC2(k).X, TC2(k).Y, TC2(k + 1).X, TC2(k + 1).Y)
                TC2tab(a).X = ix : TC2tab(a).Y = iy : a += 1
            End If
            If TC2(k).X > xDroite And TC2(k + 1).X < xDroite Then
                TrimàDROITE(TC2(k + 1).X, TC2(k + 1).Y, TC2(k).X, TC2(k).Y)
                TC2tab(a).X = ix : TC2tab(a).Y = iy : a += 1
            End If
            If TC2(k).X < xDroite And TC2(k + 1).X < xDroite Then
                If TC2(k).X > xGauche And TC2(k + 1).X > xGauche Then

                    If TC2(k).Y < yBas And TC2(k + 1).Y < yBas Then a += 0
                    If TC2(k).Y > yBas And TC2(k + 1).Y > yBas Then
                        TC2tab(a).X = TC2(k).X : TC2tab(a).Y = TC2(k).Y : a += 1
                    End If
                    If TC2(k).Y > yBas And TC2(k + 1).Y < yBas Then
                        TrimenBAS(TC2(k).X, TC2(k).Y, TC2(k + 1).X, TC2(k + 1).Y)
                        TC2tab(a).X = ix : TC2tab(a).Y = iy : a += 1
                    End If
                    If TC2(k).Y < yBas And TC2(k + 1).Y > yBas Then
                        TrimenBAS(TC2(k + 1).X, TC2(k + 1).Y, TC2(k).X, TC2(k).Y)
                        TC2tab(a).X = ix : TC2tab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upTC2tab = a
        ReDim Preserve TC2tab(upTC2tab)
    End Sub
    ''' <summary>
    ''' Early-exit form, clipping TD2 into TD2tab and upTD2tab.
    ''' </summary>
    Private Sub SeptembreTD2()
        ReDim TD2tab(upTD2)
        a = 0
        For k = 0 To upTD2 - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            If TD2(k).X < xGauche And TD2(upTD2 - 1).X < xGauche Then Exit For
            If TD2(k).X < xGauche And TD2(k + 1).X < xGauche Then
                a += 0
            End If
            If TD2(k).X < xGauche And TD2(k + 1).X > xGauche Then
                TrimàGAUCHE(TD2(k + 1).X, TD2(k + 1).Y, TD2(k).X, TD2(k).Y)
                TD2tab(a).X = ix : TD2tab(a).Y = iy : a += 1
            End If
            If TD2(k).X > xGauche And TD2(k + 1).X < xGauche Then
                TrimàGAUCHE(TD2(k).X, TD2(k).Y, TD2(k + 1).X, TD2(k + 1).Y)
                TD2tab(a).X = ix : TD2tab(a).Y = iy : a += 1
            End If
            If TD2(k).X > xDroite And TD2(upTD2 - 1).X > xDroite Then Exit For
            If TD2(k).X > xDroite And TD2(k + 1).X > xDroite Then a += 0
            If TD2(k).X < xDroite And TD2(k + 1).X > xDroite Then
                TrimàDROITE(TD2(k).X, TD2(k).Y, TD2(k + 1).X, TD2(k + 1).Y)
                TD2tab(a).X = ix : TD2tab(a).Y = iy : a += 1
            End If
            If TD2(k).X > xDroite And TD2(k + 1).X < xDroite Then
                TrimàDROITE(TD2(k + 1).X, TD2(k + 1).Y, TD2(k).X, TD2(k).Y)
                TD2tab(a).X = ix : TD2tab(a).Y = iy : a += 1
            End If
            If TD2(k).X < xDroite And TD2(k + 1).X < xDroite Then
                If TD2(k).X > xGauche And TD2(k + 1).X > xGauche Then
                    If TD2(k).Y < yBas And TD2(k + 1).Y < yBas Then a += 0
                    If TD2(k).Y > yBas And TD2(k + 1).Y > yBas Then
                        TD2tab(a).X = TD2(k).X : TD2tab(a).Y = TD2(k).Y : a += 1
                    End If
                    If TD2(k).Y > yBas And TD2(k + 1).Y < yBas Then
                        TrimenBAS(TD2(k).X, TD2(k).Y, TD2(k + 1).X, TD2(k + 1).Y)
                        TD2tab(a).X = ix : TD2tab(a).Y = iy : a += 1
                    End If
                    If TD2(k).Y < yBas And TD2(k + 1).Y > yBas Then
                        TrimenBAS(TD2(k + 1).X, TD2(k + 1).Y, TD2(k).X, TD2(k).Y)
                        TD2tab(a).X = ix : TD2tab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upTD2tab = a
        ReDim Preserve TD2tab(upTD2tab)
    End Sub
    ''' <summary>
    ''' Early-exit form, clipping TE2 into TE2tab and upTE2tab.
    ''' </summary>
    Private Sub AoûtTE2()
        ReDim TE2tab(upTE2)
        a = 0
        For k = 0 To upTE2 - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            If TE2(k).X < xGauche And TE2(upTE2 - 1).X < xGauche Then Exit For '*** sortie de boucle
            If TE2(k).X < xGauche And TE2(k + 1).X < xGauche Then a += 0
            If TE2(k).X < xGauche And TE2(k + 1).X > xGauche Then
                TrimàGAUCHE(TE2(k + 1).X, TE2(k + 1).Y, TE2(k).X, TE2(k).Y)
                TE2tab(a).X = ix : TE2tab(a).Y = iy : a += 1
            End If
            If TE2(k).X > xGauche And TE2(k + 1).X < xGauche Then
                TrimàGAUCHE(TE2(k).X, TE2(k).Y, TE2(k + 1).X, TE2(k + 1).Y)
                TE2tab(a).X = ix : TE2tab(a).Y = iy : a += 1
            End If
            If TE2(k).X > xDroite And TE2(upTE2 - 1).X > xDroite Then Exit For '*** sortie de boucle
            If TE2(k).X > xDroite And TE2(k + 1).X > xDroite Then a += 0
            If TE2(k).X < xDroite And TE2(k + 1).X > xDroite Then
                TrimàDROITE(TE2(k).X, TE2(k).Y, TE2(k + 1).X, TE2(k + 1).Y)
                TE2tab(a).X = ix : TE2tab(a).Y = iy : a += 1
            End If
            If TE2(k).X > xDroite And TE2(k + 1).X < xDroite Then
                TrimàDROITE(TE2(k + 1).X, TE2(k + 1).Y, TE2(k).X, TE2(k).Y)
                TE2tab(a).X = ix : TE2tab(a).Y = iy : a += 1
            End If
            If TE2(k).X < xDroite And TE2(k + 1).X < xDroite Then
                If TE2(k).X > xGauche And TE2(k + 1).X > xGauche Then
                    If TE2(k).Y < yBas And TE2(k + 1).Y < yBas Then a += 0
                    If TE2(k).Y > yBas And TE2(k + 1).Y > yBas Then
                        TE2tab(a).X = TE2(k).X : TE2tab(a).Y = TE2(k).Y : a += 1
                    End If
                    If TE2(k).Y > yBas And TE2(k + 1).Y < yBas Then
                        TrimenBAS(TE2(k).X, TE2(k).Y, TE2(k + 1).X, TE2(k + 1).Y)
                        TE2tab(a).X = ix : TE2tab(a).Y = iy : a += 1
                    End If
                    If TE2(k).Y < yBas And TE2(k + 1).Y > yBas Then
                        TrimenBAS(TE2(k + 1).X, TE2(k + 1).Y, TE2(k).X, TE2(k).Y)
                        TE2tab(a).X = ix : TE2tab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upTE2tab = a
        ReDim Preserve TE2tab(upTE2tab)
    End Sub
    ''' <summary>
    ''' Early-exit form, clipping TF2 into TF2tab and upTF2tab.
    ''' </summary>
    Private Sub JuilletTF2()
        ReDim TF2tab(upTF2)
        a = 0
        For k = 0 To upTF2 - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            If TF2(k).X < xGauche And TF2(upTF2 - 1).X < xGauche Then Exit For
            If TF2(k).X < xGauche And TF2(k + 1).X < xGauche Then a += 0
            If TF2(k).X < xGauche And TF2(k + 1).X > xGauche Then
                TrimàGAUCHE(TF2(k + 1).X, TF2(k + 1).Y, TF2(k).X, TF2(k).Y)
                TF2tab(a).X = ix : TF2tab(a).Y = iy : a += 1
            End If
            If TF2(k).X > xGauche And TF2(k + 1).X < xGauche Then
                TrimàGAUCHE(TF2(k).X, TF2(k).Y, TF2(k + 1).X, TF2(k + 1).Y)
                TF2tab(a).X = ix : TF2tab(a).Y = iy : a += 1
            End If

            If TF2(k).X > xDroite And TF2(upTF2 - 1).X > xDroite Then Exit For
            If TF2(k).X > xDroite And TF2(k + 1).X > xDroite Then a += 0
            If TF2(k).X < xDroite And TF2(k + 1).X > xDroite Then
                TrimàDROITE(TF2(k).X, TF2(k).Y, TF2(k + 1).X, TF2(k + 1).Y)
                TF2tab(a).X = ix : TF2tab(a).Y = iy : a += 1
            End If
            If TF2(k).X > xDroite And TF2(k + 1).X < xDroite Then
                TrimàDROITE(TF2(k + 1).X, TF2(k + 1).Y, TF2(k).X, TF2(k).Y)
                TF2tab(a).X = ix : TF2tab(a).Y = iy : a += 1
            End If
            If TF2(k).X < xDroite And TF2(k + 1).X < xDroite Then
                If TF2(k).X > xGauche And TF2(k + 1).X > xGauche Then
                    If TF2(k).Y < yBas And TF2(k + 1).Y < yBas Then a += 0
                    If TF2(k).Y > yBas And TF2(k + 1).Y > yBas Then
                        TF2tab(a).X = TF2(k).X : TF2tab(a).Y = TF2(k).Y : a += 1
                    End If
                    If TF2(k).Y > yBas And TF2(k + 1).Y < yBas Then
                        TrimenBAS(TF2(k).X, TF2(k).Y, TF2(k + 1).X, TF2(k + 1).Y)
                        TF2tab(a).X = ix : TF2tab(a).Y = iy : a += 1
                    End If
                    If TF2(k).Y < yBas And TF2(k + 1).Y > yBas Then
                        TrimenBAS(TF2(k + 1).X, TF2(k + 1).Y, TF2(k).X, TF2(k).Y)
                        TF2tab(a).X = ix : TF2tab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upTF2tab = a
        ReDim Preserve TF2tab(upTF2tab)
    End Sub
    ''' <summary>
    ''' Early-exit form, clipping TG2 into TG2tab and upTG2tab.
    ''' </summary>
    Private Sub JuinTG2()
        ReDim TG2tab(upTG2)
        a = 0
        For k = 0 To upTG2 - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            If TG2(k).X < xGauche And TG2(upTG2 - 1).X < xGauche Then Exit For
            If TG2(k).X < xGauche And TG2(k + 1).X < xGauche Then a += 0
            If TG2(k).X < xGauche And TG2(k + 1).X > xGauche Then
                TrimàGAUCHE(TG2(k + 1).X, TG2(k + 1).Y, TG2(k).X, TG2(k).Y)
                TG2tab(a).X = ix : TG2tab(a).Y = iy : a += 1
            End If
            If TG2(k).X > xGauche And TG2(k + 1).X < xGauche Then
                TrimàGAUCHE(TG2(k).X, TG2(k).Y, TG2(k + 1).X, TG2(k + 1).Y)
                TG2tab(a).X = ix : TG2tab(a).Y = iy : a += 1
            End If
            If TG2(k).X > xDroite And TG2(upTG2 - 1).X > xDroite Then Exit For
            If TG2(k).X > xDroite And TG2(k + 1).X > xDroite Then a += 0
            If TG2(k).X < xDroite And TG2(k + 1).X > xDroite Then
                TrimàDROITE(TG2(k).X, TG2(k).Y, TG2(k + 1).X, TG2(k + 1).Y)
                TG2tab(a).X = ix : TG2tab(a).Y = iy : a += 1
            End If
            If TG2(k).X > xDroite And TG2(k + 1).X < xDroite Then
                TrimàDROITE(TG2(k + 1).X, TG2(k + 1).Y, TG2(k).X, TG2(k).Y)
                TG2tab(a).X = ix : TG2tab(a).Y = iy : a += 1
            End If
            If TG2(k).X < xDroite And TG2(k + 1).X < xDroite Then
                If TG2(k).X > xGauche And TG2(k + 1).X > xGauche Then
                    If TG2(k).Y < yBas And TG2(k + 1).Y < yBas Then a += 0
                    If TG2(k).Y > yBas And TG2(k + 1).Y > yBas Then
                        TG2tab(a).X = TG2(k).X : TG2tab(a).Y = TG2(k).Y : a += 1
                    End If
                    If TG2(k).Y > yBas And TG2(k + 1).Y < yBas Then
                        TrimenBAS(TG2(k).X, TG2(k).Y, TG2(k + 1).X, TG2(k + 1).Y)
                        TG2tab(a).X = ix : TG2tab(a).Y = iy : a += 1
                    End If
                    If TG2(k).Y < yBas And TG2(k + 1).Y > yBas Then
                        TrimenBAS(TG2(k + 1).X, TG2(k + 1).Y, TG2(k).X, TG2(k).Y)
                        TG2tab(a).X = ix : TG2tab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upTG2tab = a
        ReDim Preserve TG2tab(upTG2tab)
    End Sub
    ''' <summary>
    ''' Early-exit form, clipping AN2 into AN2tab and upAN2tab; it is called only when
    ''' flagAnniversaireFait is set.
    ''' </summary>
    Private Sub AniAN2()
        ReDim AN2tab(upAN2)
        a = 0
        For k = 0 To upAN2 - 1 'Pour calculer les cooordonnées des points de chute des ombres et construire les courbes.
            If AN2(k).X < xGauche And AN2(upAN2 - 1).X < xGauche Then Exit For
            If AN2(k).X < xGauche And AN2(k + 1).X < xGauche Then a += 0
            If AN2(k).X < xGauche And AN2(k + 1).X > xGauche Then
                TrimàGAUCHE(AN2(k + 1).X, AN2(k + 1).Y, AN2(k).X, AN2(k).Y)
                AN2tab(a).X = ix : AN2tab(a).Y = iy : a += 1
            End If
            If AN2(k).X > xGauche And AN2(k + 1).X < xGauche Then
                TrimàGAUCHE(AN2(k).X, AN2(k).Y, AN2(k + 1).X, AN2(k + 1).Y)
                AN2tab(a).X = ix : AN2tab(a).Y = iy : a += 1
            End If
            If AN2(k).X > xDroite And AN2(upAN2 - 1).X > xDroite Then Exit For
            If AN2(k).X > xDroite And AN2(k + 1).X > xDroite Then a += 0
            If AN2(k).X < xDroite And AN2(k + 1).X > xDroite Then
                TrimàDROITE(AN2(k).X, AN2(k).Y, AN2(k + 1).X, AN2(k + 1).Y)
                AN2tab(a).X = ix : AN2tab(a).Y = iy : a += 1
            End If
            If AN2(k).X > xDroite And AN2(k + 1).X < xDroite Then
                TrimàDROITE(AN2(k + 1).X, AN2(k + 1).Y, AN2(k).X, AN2(k).Y)
                AN2tab(a).X = ix : AN2tab(a).Y = iy : a += 1
            End If
            If AN2(k).X < xDroite And AN2(k + 1).X < xDroite Then
                If AN2(k).X > xGauche And AN2(k + 1).X > xGauche Then
                    If AN2(k).Y < yBas And AN2(k + 1).Y < yBas Then a += 0
                    If AN2(k).Y > yBas And AN2(k + 1).Y > yBas Then
                        AN2tab(a).X = AN2(k).X : AN2tab(a).Y = AN2(k).Y : a += 1
                    End If
                    If AN2(k).Y > yBas And AN2(k + 1).Y < yBas Then
                        TrimenBAS(AN2(k).X, AN2(k).Y, AN2(k + 1).X, AN2(k + 1).Y)
                        AN2tab(a).X = ix : AN2tab(a).Y = iy : a += 1
                    End If
                    If AN2(k).Y < yBas And AN2(k + 1).Y > yBas Then
                        TrimenBAS(AN2(k + 1).X, AN2(k + 1).Y, AN2(k).X, AN2(k).Y)
                        AN2tab(a).X = ix : AN2tab(a).Y = iy : a += 1
                    End If
                End If
            End If
        Next
        upAN2tab = a
        ReDim Preserve AN2tab(upAN2tab)
    End Sub
    ''' <summary>
    ''' Finds where the line through A and B meets the left edge x = xGauche. The slope (Ay - By) /
    ''' (Ax - Bx) goes through Atan and back through Tan, so iy = Ay + (xGauche - Ax) × slope.
    ''' Example: A(0.1, 0), B(-0.5, -0.3) and xGauche -0.3 give a slope of 0.5 and the point (-0.3,
    ''' -0.2), as long as yBas lies below -0.2.
    ''' </summary>
    Private Sub TrimàGAUCHE(ByVal Ax As Single, ByVal Ay As Single, ByVal Bx As Single, ByVal By As Single) 'Ax, Ay = A et Bx, By = B
        Angle = Math.Atan((Ay - By) / (Ax - Bx))
        ix = xGauche
        iy = Ay - (Ax - xGauche) * Math.Tan(Angle)
        ' The side-edge point lies below the table, so the point where the line meets y = yBas is
        ' used instead: ix = Ax + (Ay - yBas) × (Bx - Ax) / (Ay - By).
        If iy < yBas Then
            Angle = Math.Atan((Bx - Ax) / (Ay - By))
            ix = Ax + (Ay - yBas) * Math.Tan(Angle)
            iy = yBas
        End If
    End Sub
    ''' <summary>
    ''' Right-edge counterpart of TrimàGAUCHE: iy = Ay + (xDroite - Ax) × slope, falling back to the
    ''' bottom edge when the point is below yBas. Example: A(0.3, 0), B(0.7, 0.2) and xDroite 0.5
    ''' give a slope of 0.5 and the point (0.5, 0.1).
    ''' </summary>
    Private Sub TrimàDROITE(ByVal Ax As Single, ByVal Ay As Single, ByVal Bx As Single, ByVal By As Single) 'Ax, Ay = A et Bx, By = B
        Angle = Math.Atan((Ay - By) / (Ax - Bx))
        ix = xDroite
        iy = Ay + (xDroite - Ax) * Math.Tan(Angle)
        If iy < yBas Then
            Angle = Math.Atan((Bx - Ax) / (Ay - By))
            ix = Ax + (Ay - yBas) * Math.Tan(Angle)
            iy = yBas
        End If
    End Sub
    ''' <summary>
    ''' Finds where the line through A and B meets the bottom edge y = yBas: ix = Ax + (Ay - yBas) ×
    ''' (Bx - Ax) / (Ay - By). Example: A(0.1, -0.4), B(0.2, -0.7) and yBas -0.55 give 0.1 + 0.15 ×
    ''' 0.3333 = 0.15, so the point is (0.15, -0.55).
    ''' </summary>
    Private Sub TrimenBAS(ByVal Ax As Single, ByVal Ay As Single, ByVal Bx As Single, ByVal By As Single)
        Angle = Math.Atan((Bx - Ax) / (Ay - By))
        ix = Ax + (Ay - yBas) * Math.Tan(Angle)
        iy = yBas
    End Sub
    ''' <summary>
    ''' Copies the meridian point lists MHP and MEA into TabMHP and TabMEA, over indices 0 to each
    ''' count inclusive, together with their R, V and B values. A point below yBas or outside the
    ''' side edges keeps its colour but is moved to (0, 0). The bounds are re-read from DssTabH, so
    ''' DssTabH must already hold the outline.
    ''' </summary>
    Private Sub TrimMéridienneTM()
        xGauche = DssTabH(1).x1
        xDroite = DssTabH(4).x1
        yBas = DssTabH(1).y1
        Dim i As Integer
        upTabMHP = upMHP
        ReDim TabMHP(upTabMHP)
        For i = 0 To upTabMHP
            TabMHP(i).X = MHP(i).X
            TabMHP(i).Y = MHP(i).Y
            If MHP(i).Y < yBas Or MHP(i).X < xGauche Or MHP(i).X > xDroite Then
                TabMHP(i).X = 0
                TabMHP(i).Y = 0
            End If
            TabMHP(i).R = MHP(i).R
            TabMHP(i).V = MHP(i).V
            TabMHP(i).B = MHP(i).B
        Next
        upTabMEA = upMEA
        ReDim TabMEA(upTabMEA)
        For i = 0 To upTabMEA
            TabMEA(i).X = MEA(i).X
            TabMEA(i).Y = MEA(i).Y
            If MEA(i).Y < yBas Or MEA(i).X < xGauche Or MEA(i).X > xDroite Then
                TabMEA(i).X = 0
                TabMEA(i).Y = 0
            End If
            TabMEA(i).R = MEA(i).R
            TabMEA(i).V = MEA(i).V
            TabMEA(i).B = MEA(i).B
        Next
        ' DCMéri entries are copied only when their Y is above yBas. Those outside the side edges
        ' get St × 50 for both coordinates, and entries at or below yBas keep their default
        ' values.
        upTabDCMéri = upDCMéri
        ReDim TabDCMéri(upTabDCMéri)
        For i = 0 To upTabDCMéri
            If DCMéri(i).Y > yBas Then
                TabDCMéri(i).D = DCMéri(i).D
                TabDCMéri(i).X = DCMéri(i).X
                TabDCMéri(i).Y = DCMéri(i).Y
                If DCMéri(i).Y < yBas Or DCMéri(i).X < xGauche Or DCMéri(i).X > xDroite Then
                    TabDCMéri(i).X = (St * 50)
                    TabDCMéri(i).Y = (St * 50)
                End If
                TabDCMéri(i).R = DCMéri(i).R
            End If
        Next
    End Sub
    ''' <summary>
    ''' Gives TAtab and TGtab unclipped copies of TA and TG, over indices 0 to upTA and 0 to upTG
    ''' inclusive, with counts equal to those of the source curves.
    ''' </summary>
    Private Sub courbesENVELOPPES()
        upTAtab = upTA : upTGtab = upTG
        ReDim TAtab(upTAtab)
        ReDim TGtab(upTGtab)
        For k = 0 To upTA
            TAtab(k).X = TA(k).X
            TAtab(k).Y = TA(k).Y
        Next
        For k = 0 To upTG
            TGtab(k).X = TG(k).X
            TGtab(k).Y = TG(k).Y
        Next
    End Sub
End Class
