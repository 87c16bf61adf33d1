<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTableParamètres
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTableParamètres))
        Me.cmdQuitter = New System.Windows.Forms.Button()
        Me.lblAvertissement = New System.Windows.Forms.Label()
        Me.lblLargeur = New System.Windows.Forms.Label()
        Me.lblHauteur = New System.Windows.Forms.Label()
        Me.txtLargeurTab = New System.Windows.Forms.TextBox()
        Me.txtHauteurTab = New System.Windows.Forms.TextBox()
        Me.lblDistCentreBG = New System.Windows.Forms.Label()
        Me.lblCentreBH = New System.Windows.Forms.Label()
        Me.txtCentreBG = New System.Windows.Forms.TextBox()
        Me.txtCentreBH = New System.Windows.Forms.TextBox()
        Me.lblDistanceSDBG = New System.Windows.Forms.Label()
        Me.lblDistanceSDBH = New System.Windows.Forms.Label()
        Me.txtDSTBG = New System.Windows.Forms.TextBox()
        Me.txtDSTBH = New System.Windows.Forms.TextBox()
        Me.CmdCalculer = New System.Windows.Forms.Button()
        Me.imgPapillon = New System.Windows.Forms.PictureBox()
        Me.optCentre = New System.Windows.Forms.RadioButton()
        Me.optStyleD = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRappelTitre = New System.Windows.Forms.Label()
        Me.lblRappelLargeur = New System.Windows.Forms.Label()
        Me.lblRapellHauteur = New System.Windows.Forms.Label()
        Me.lblRappelBGauche = New System.Windows.Forms.Label()
        Me.lblRappelBhaut = New System.Windows.Forms.Label()
        Me.lblC = New System.Windows.Forms.Label()
        Me.lblSD = New System.Windows.Forms.Label()
        CType(Me.imgPapillon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdQuitter
        '
        Me.cmdQuitter.BackColor = System.Drawing.Color.Red
        Me.cmdQuitter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitter.Location = New System.Drawing.Point(370, 45)
        Me.cmdQuitter.Name = "cmdQuitter"
        Me.cmdQuitter.Size = New System.Drawing.Size(75, 29)
        Me.cmdQuitter.TabIndex = 0
        Me.cmdQuitter.Text = "Valider"
        Me.cmdQuitter.UseVisualStyleBackColor = False
        '
        'lblAvertissement
        '
        Me.lblAvertissement.AutoSize = True
        Me.lblAvertissement.ForeColor = System.Drawing.Color.Blue
        Me.lblAvertissement.Location = New System.Drawing.Point(12, 9)
        Me.lblAvertissement.Name = "lblAvertissement"
        Me.lblAvertissement.Size = New System.Drawing.Size(207, 13)
        Me.lblAvertissement.TabIndex = 1
        Me.lblAvertissement.Text = "Rappel:  le mètre est l'unité du programme."
        '
        'lblLargeur
        '
        Me.lblLargeur.AutoSize = True
        Me.lblLargeur.Location = New System.Drawing.Point(12, 38)
        Me.lblLargeur.Name = "lblLargeur"
        Me.lblLargeur.Size = New System.Drawing.Size(98, 13)
        Me.lblLargeur.TabIndex = 2
        Me.lblLargeur.Text = "Largeur de la table:"
        '
        'lblHauteur
        '
        Me.lblHauteur.AutoSize = True
        Me.lblHauteur.Location = New System.Drawing.Point(12, 65)
        Me.lblHauteur.Name = "lblHauteur"
        Me.lblHauteur.Size = New System.Drawing.Size(100, 13)
        Me.lblHauteur.TabIndex = 3
        Me.lblHauteur.Text = "Hauteur de la table:"
        '
        'txtLargeurTab
        '
        Me.txtLargeurTab.BackColor = System.Drawing.Color.LightGray
        Me.txtLargeurTab.Enabled = False
        Me.txtLargeurTab.Location = New System.Drawing.Point(118, 35)
        Me.txtLargeurTab.MaxLength = 6
        Me.txtLargeurTab.Name = "txtLargeurTab"
        Me.txtLargeurTab.Size = New System.Drawing.Size(50, 20)
        Me.txtLargeurTab.TabIndex = 4
        Me.txtLargeurTab.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtHauteurTab
        '
        Me.txtHauteurTab.BackColor = System.Drawing.Color.LightGray
        Me.txtHauteurTab.Enabled = False
        Me.txtHauteurTab.Location = New System.Drawing.Point(118, 62)
        Me.txtHauteurTab.MaxLength = 6
        Me.txtHauteurTab.Name = "txtHauteurTab"
        Me.txtHauteurTab.Size = New System.Drawing.Size(50, 20)
        Me.txtHauteurTab.TabIndex = 5
        Me.txtHauteurTab.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDistCentreBG
        '
        Me.lblDistCentreBG.AutoSize = True
        Me.lblDistCentreBG.Location = New System.Drawing.Point(12, 128)
        Me.lblDistCentreBG.Name = "lblDistCentreBG"
        Me.lblDistCentreBG.Size = New System.Drawing.Size(131, 26)
        Me.lblDistCentreBG.TabIndex = 6
        Me.lblDistCentreBG.Text = "Distance du CENTRE au " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bord GAUCHE de la table:"
        '
        'lblCentreBH
        '
        Me.lblCentreBH.AutoSize = True
        Me.lblCentreBH.Location = New System.Drawing.Point(10, 160)
        Me.lblCentreBH.Name = "lblCentreBH"
        Me.lblCentreBH.Size = New System.Drawing.Size(126, 26)
        Me.lblCentreBH.TabIndex = 7
        Me.lblCentreBH.Text = "Distance du CENTRE au" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bord HAUT de la table:"
        '
        'txtCentreBG
        '
        Me.txtCentreBG.BackColor = System.Drawing.Color.LightGray
        Me.txtCentreBG.Enabled = False
        Me.txtCentreBG.Location = New System.Drawing.Point(148, 131)
        Me.txtCentreBG.MaxLength = 6
        Me.txtCentreBG.Name = "txtCentreBG"
        Me.txtCentreBG.Size = New System.Drawing.Size(50, 20)
        Me.txtCentreBG.TabIndex = 8
        Me.txtCentreBG.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCentreBH
        '
        Me.txtCentreBH.BackColor = System.Drawing.Color.LightGray
        Me.txtCentreBH.Enabled = False
        Me.txtCentreBH.Location = New System.Drawing.Point(148, 165)
        Me.txtCentreBH.MaxLength = 6
        Me.txtCentreBH.Name = "txtCentreBH"
        Me.txtCentreBH.Size = New System.Drawing.Size(50, 20)
        Me.txtCentreBH.TabIndex = 9
        Me.txtCentreBH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDistanceSDBG
        '
        Me.lblDistanceSDBG.AutoSize = True
        Me.lblDistanceSDBG.Location = New System.Drawing.Point(248, 128)
        Me.lblDistanceSDBG.Name = "lblDistanceSDBG"
        Me.lblDistanceSDBG.Size = New System.Drawing.Size(146, 26)
        Me.lblDistanceSDBG.TabIndex = 11
        Me.lblDistanceSDBG.Text = "Distance du STYLE DROIT" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "au bord GAUCHE de la table:"
        '
        'lblDistanceSDBH
        '
        Me.lblDistanceSDBH.AutoSize = True
        Me.lblDistanceSDBH.Location = New System.Drawing.Point(248, 160)
        Me.lblDistanceSDBH.Name = "lblDistanceSDBH"
        Me.lblDistanceSDBH.Size = New System.Drawing.Size(138, 26)
        Me.lblDistanceSDBH.TabIndex = 12
        Me.lblDistanceSDBH.Text = "Distance du STYLE DROIT" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "au bord HAUT de la table:"
        '
        'txtDSTBG
        '
        Me.txtDSTBG.BackColor = System.Drawing.Color.LightGray
        Me.txtDSTBG.Enabled = False
        Me.txtDSTBG.Location = New System.Drawing.Point(395, 131)
        Me.txtDSTBG.MaxLength = 6
        Me.txtDSTBG.Name = "txtDSTBG"
        Me.txtDSTBG.Size = New System.Drawing.Size(50, 20)
        Me.txtDSTBG.TabIndex = 13
        Me.txtDSTBG.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDSTBH
        '
        Me.txtDSTBH.BackColor = System.Drawing.Color.LightGray
        Me.txtDSTBH.Enabled = False
        Me.txtDSTBH.Location = New System.Drawing.Point(395, 165)
        Me.txtDSTBH.MaxLength = 6
        Me.txtDSTBH.Name = "txtDSTBH"
        Me.txtDSTBH.Size = New System.Drawing.Size(50, 20)
        Me.txtDSTBH.TabIndex = 14
        Me.txtDSTBH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CmdCalculer
        '
        Me.CmdCalculer.BackColor = System.Drawing.Color.LightGray
        Me.CmdCalculer.Enabled = False
        Me.CmdCalculer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCalculer.Location = New System.Drawing.Point(208, 45)
        Me.CmdCalculer.Name = "CmdCalculer"
        Me.CmdCalculer.Size = New System.Drawing.Size(75, 29)
        Me.CmdCalculer.TabIndex = 15
        Me.CmdCalculer.Text = "Calculer"
        Me.CmdCalculer.UseVisualStyleBackColor = False
        '
        'imgPapillon
        '
        Me.imgPapillon.Image = My.Resources.Resources.PapillonGrisC1
        Me.imgPapillon.InitialImage = Nothing
        Me.imgPapillon.Location = New System.Drawing.Point(303, 38)
        Me.imgPapillon.Name = "imgPapillon"
        Me.imgPapillon.Size = New System.Drawing.Size(50, 50)
        Me.imgPapillon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgPapillon.TabIndex = 16
        Me.imgPapillon.TabStop = False
        '
        'optCentre
        '
        Me.optCentre.AutoSize = True
        Me.optCentre.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCentre.ForeColor = System.Drawing.Color.Black
        Me.optCentre.Location = New System.Drawing.Point(240, 85)
        Me.optCentre.Name = "optCentre"
        Me.optCentre.Size = New System.Drawing.Size(67, 19)
        Me.optCentre.TabIndex = 17
        Me.optCentre.Text = "Centre"
        Me.optCentre.UseVisualStyleBackColor = True
        '
        'optStyleD
        '
        Me.optStyleD.AutoSize = True
        Me.optStyleD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStyleD.ForeColor = System.Drawing.Color.Black
        Me.optStyleD.Location = New System.Drawing.Point(240, 103)
        Me.optStyleD.Name = "optStyleD"
        Me.optStyleD.Size = New System.Drawing.Size(89, 19)
        Me.optStyleD.TabIndex = 18
        Me.optStyleD.Text = "Style droit"
        Me.optStyleD.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(98, 94)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 15)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Choisir la référence :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(158, 103)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 15)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Référence :"
        Me.Label2.Visible = False
        '
        'lblRappelTitre
        '
        Me.lblRappelTitre.AutoSize = True
        Me.lblRappelTitre.ForeColor = System.Drawing.Color.Blue
        Me.lblRappelTitre.Location = New System.Drawing.Point(12, 112)
        Me.lblRappelTitre.Name = "lblRappelTitre"
        Me.lblRappelTitre.Size = New System.Drawing.Size(107, 13)
        Me.lblRappelTitre.TabIndex = 21
        Me.lblRappelTitre.Text = "Valeurs précédentes."
        Me.lblRappelTitre.Visible = False
        '
        'lblRappelLargeur
        '
        Me.lblRappelLargeur.AutoSize = True
        Me.lblRappelLargeur.ForeColor = System.Drawing.Color.Green
        Me.lblRappelLargeur.Location = New System.Drawing.Point(12, 127)
        Me.lblRappelLargeur.Name = "lblRappelLargeur"
        Me.lblRappelLargeur.Size = New System.Drawing.Size(75, 13)
        Me.lblRappelLargeur.TabIndex = 22
        Me.lblRappelLargeur.Text = "Largeur table: "
        Me.lblRappelLargeur.Visible = False
        '
        'lblRapellHauteur
        '
        Me.lblRapellHauteur.AutoSize = True
        Me.lblRapellHauteur.ForeColor = System.Drawing.Color.Green
        Me.lblRapellHauteur.Location = New System.Drawing.Point(12, 142)
        Me.lblRapellHauteur.Name = "lblRapellHauteur"
        Me.lblRapellHauteur.Size = New System.Drawing.Size(77, 13)
        Me.lblRapellHauteur.TabIndex = 23
        Me.lblRapellHauteur.Text = "Hauteur table: "
        Me.lblRapellHauteur.Visible = False
        '
        'lblRappelBGauche
        '
        Me.lblRappelBGauche.AutoSize = True
        Me.lblRappelBGauche.ForeColor = System.Drawing.Color.Green
        Me.lblRappelBGauche.Location = New System.Drawing.Point(12, 157)
        Me.lblRappelBGauche.Name = "lblRappelBGauche"
        Me.lblRappelBGauche.Size = New System.Drawing.Size(142, 13)
        Me.lblRappelBGauche.TabIndex = 24
        Me.lblRappelBGauche.Text = "Distance au bord GAUCHE: "
        Me.lblRappelBGauche.Visible = False
        '
        'lblRappelBhaut
        '
        Me.lblRappelBhaut.AutoSize = True
        Me.lblRappelBhaut.ForeColor = System.Drawing.Color.Green
        Me.lblRappelBhaut.Location = New System.Drawing.Point(12, 172)
        Me.lblRappelBhaut.Name = "lblRappelBhaut"
        Me.lblRappelBhaut.Size = New System.Drawing.Size(127, 13)
        Me.lblRappelBhaut.TabIndex = 25
        Me.lblRappelBhaut.Text = "Distance au bord HAUT: "
        Me.lblRappelBhaut.Visible = False
        '
        'lblC
        '
        Me.lblC.AutoSize = True
        Me.lblC.Location = New System.Drawing.Point(305, 88)
        Me.lblC.Name = "lblC"
        Me.lblC.Size = New System.Drawing.Size(26, 13)
        Me.lblC.TabIndex = 26
        Me.lblC.Text = "( C )"
        '
        'lblSD
        '
        Me.lblSD.AutoSize = True
        Me.lblSD.Location = New System.Drawing.Point(327, 106)
        Me.lblSD.Name = "lblSD"
        Me.lblSD.Size = New System.Drawing.Size(34, 13)
        Me.lblSD.TabIndex = 27
        Me.lblSD.Text = "( SD )"
        '
        'frmTableParamètres
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(462, 197)
        Me.Controls.Add(Me.lblSD)
        Me.Controls.Add(Me.lblC)
        Me.Controls.Add(Me.lblRappelBhaut)
        Me.Controls.Add(Me.lblRappelBGauche)
        Me.Controls.Add(Me.lblRapellHauteur)
        Me.Controls.Add(Me.lblRappelLargeur)
        Me.Controls.Add(Me.lblRappelTitre)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.optStyleD)
        Me.Controls.Add(Me.optCentre)
        Me.Controls.Add(Me.imgPapillon)
        Me.Controls.Add(Me.CmdCalculer)
        Me.Controls.Add(Me.txtDSTBH)
        Me.Controls.Add(Me.txtDSTBG)
        Me.Controls.Add(Me.lblDistanceSDBH)
        Me.Controls.Add(Me.lblDistanceSDBG)
        Me.Controls.Add(Me.txtCentreBH)
        Me.Controls.Add(Me.txtCentreBG)
        Me.Controls.Add(Me.lblCentreBH)
        Me.Controls.Add(Me.lblDistCentreBG)
        Me.Controls.Add(Me.txtHauteurTab)
        Me.Controls.Add(Me.txtLargeurTab)
        Me.Controls.Add(Me.lblHauteur)
        Me.Controls.Add(Me.lblLargeur)
        Me.Controls.Add(Me.lblAvertissement)
        Me.Controls.Add(Me.cmdQuitter)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTableParamètres"
        Me.Text = "                                           Paramètrer la table du cadran."
        Me.TopMost = True
        CType(Me.imgPapillon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdQuitter As Button
    Friend WithEvents lblAvertissement As Label
    Friend WithEvents lblLargeur As Label
    Friend WithEvents lblHauteur As Label
    Friend WithEvents txtLargeurTab As TextBox
    Friend WithEvents txtHauteurTab As TextBox
    Friend WithEvents lblDistCentreBG As Label
    Friend WithEvents lblCentreBH As Label
    Friend WithEvents txtCentreBG As TextBox
    Friend WithEvents txtCentreBH As TextBox
    Friend WithEvents lblDistanceSDBG As Label
    Friend WithEvents lblDistanceSDBH As Label
    Friend WithEvents CmdCalculer As Button
    Friend WithEvents imgPapillon As PictureBox
    Friend WithEvents optCentre As RadioButton
    Friend WithEvents optStyleD As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtDSTBG As TextBox
    Friend WithEvents txtDSTBH As TextBox
    Friend WithEvents lblRappelTitre As Label
    Friend WithEvents lblRappelLargeur As Label
    Friend WithEvents lblRapellHauteur As Label
    Friend WithEvents lblRappelBGauche As Label
    Friend WithEvents lblRappelBhaut As Label
    Friend WithEvents lblC As Label
    Friend WithEvents lblSD As Label
End Class
