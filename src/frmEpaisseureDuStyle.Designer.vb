<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEpaisseureDuStyle
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEpaisseureDuStyle))
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblRappel = New System.Windows.Forms.Label()
        Me.lblEpaisseur = New System.Windows.Forms.Label()
        Me.txtEpaisseur = New System.Windows.Forms.TextBox()
        Me.cmdCalculer = New System.Windows.Forms.Button()
        Me.gbCoordonnées = New System.Windows.Forms.GroupBox()
        Me.txtY = New System.Windows.Forms.TextBox()
        Me.txtX = New System.Windows.Forms.TextBox()
        Me.lblY = New System.Windows.Forms.Label()
        Me.lblX = New System.Windows.Forms.Label()
        Me.cmdImprimer = New System.Windows.Forms.Button()
        Me.lblRécupGisement = New System.Windows.Forms.Label()
        Me.txtRécupGisement = New System.Windows.Forms.TextBox()
        Me.pd_printPage = New System.Drawing.Printing.PrintDocument()
        Me.cdlImprimer = New System.Windows.Forms.PrintDialog()
        Me.picPapillon = New System.Windows.Forms.PictureBox()
        Me.PicAAA = New System.Windows.Forms.PictureBox()
        Me.gbCoordonnées.SuspendLayout()
        CType(Me.picPapillon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicAAA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.BackColor = System.Drawing.Color.Red
        Me.cmdFermer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.ForeColor = System.Drawing.Color.Black
        Me.cmdFermer.Location = New System.Drawing.Point(633, 517)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(100, 30)
        Me.cmdFermer.TabIndex = 0
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = False
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Location = New System.Drawing.Point(7, 10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(739, 39)
        Me.lblInfo.TabIndex = 1
        Me.lblInfo.Text = resources.GetString("lblInfo.Text")
        '
        'lblRappel
        '
        Me.lblRappel.AutoSize = True
        Me.lblRappel.ForeColor = System.Drawing.Color.Blue
        Me.lblRappel.Location = New System.Drawing.Point(520, 295)
        Me.lblRappel.Name = "lblRappel"
        Me.lblRappel.Size = New System.Drawing.Size(204, 26)
        Me.lblRappel.TabIndex = 3
        Me.lblRappel.Text = "Rappel: le mètre est l'unité du programme." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "     Epaisseur maxi autorisée: 0.1000 m."
        '
        'lblEpaisseur
        '
        Me.lblEpaisseur.AutoSize = True
        Me.lblEpaisseur.Location = New System.Drawing.Point(534, 336)
        Me.lblEpaisseur.Name = "lblEpaisseur"
        Me.lblEpaisseur.Size = New System.Drawing.Size(92, 26)
        Me.lblEpaisseur.TabIndex = 4
        Me.lblEpaisseur.Text = "Epaisseur du style" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    (4 décimales)"
        '
        'txtEpaisseur
        '
        Me.txtEpaisseur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEpaisseur.Location = New System.Drawing.Point(632, 340)
        Me.txtEpaisseur.MaxLength = 6
        Me.txtEpaisseur.Name = "txtEpaisseur"
        Me.txtEpaisseur.Size = New System.Drawing.Size(70, 20)
        Me.txtEpaisseur.TabIndex = 5
        Me.txtEpaisseur.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdCalculer
        '
        Me.cmdCalculer.BackColor = System.Drawing.Color.Lime
        Me.cmdCalculer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculer.Location = New System.Drawing.Point(585, 375)
        Me.cmdCalculer.Name = "cmdCalculer"
        Me.cmdCalculer.Size = New System.Drawing.Size(75, 30)
        Me.cmdCalculer.TabIndex = 6
        Me.cmdCalculer.Text = "Calculer"
        Me.cmdCalculer.UseVisualStyleBackColor = False
        '
        'gbCoordonnées
        '
        Me.gbCoordonnées.BackColor = System.Drawing.Color.DarkGray
        Me.gbCoordonnées.Controls.Add(Me.txtY)
        Me.gbCoordonnées.Controls.Add(Me.txtX)
        Me.gbCoordonnées.Controls.Add(Me.lblY)
        Me.gbCoordonnées.Controls.Add(Me.lblX)
        Me.gbCoordonnées.Location = New System.Drawing.Point(513, 440)
        Me.gbCoordonnées.Name = "gbCoordonnées"
        Me.gbCoordonnées.Size = New System.Drawing.Size(220, 55)
        Me.gbCoordonnées.TabIndex = 7
        Me.gbCoordonnées.TabStop = False
        Me.gbCoordonnées.Text = "Coordonnées de C(2) relatives à C(1)."
        '
        'txtY
        '
        Me.txtY.Enabled = False
        Me.txtY.Location = New System.Drawing.Point(140, 22)
        Me.txtY.MaxLength = 7
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(60, 20)
        Me.txtY.TabIndex = 3
        Me.txtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtX
        '
        Me.txtX.Enabled = False
        Me.txtX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtX.Location = New System.Drawing.Point(40, 22)
        Me.txtX.MaxLength = 7
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(60, 20)
        Me.txtX.TabIndex = 2
        Me.txtX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblY
        '
        Me.lblY.AutoSize = True
        Me.lblY.Location = New System.Drawing.Point(115, 25)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(20, 13)
        Me.lblY.TabIndex = 1
        Me.lblY.Text = "Y="
        '
        'lblX
        '
        Me.lblX.AutoSize = True
        Me.lblX.Location = New System.Drawing.Point(15, 25)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(23, 13)
        Me.lblX.TabIndex = 0
        Me.lblX.Text = "X= "
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.DarkGray
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.Location = New System.Drawing.Point(511, 517)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(100, 30)
        Me.cmdImprimer.TabIndex = 8
        Me.cmdImprimer.Text = "Imprimer"
        Me.cmdImprimer.UseVisualStyleBackColor = False
        '
        'lblRécupGisement
        '
        Me.lblRécupGisement.AutoSize = True
        Me.lblRécupGisement.ForeColor = System.Drawing.Color.Blue
        Me.lblRécupGisement.Location = New System.Drawing.Point(500, 100)
        Me.lblRécupGisement.Name = "lblRécupGisement"
        Me.lblRécupGisement.Size = New System.Drawing.Size(177, 13)
        Me.lblRécupGisement.TabIndex = 10
        Me.lblRécupGisement.Text = "Angle de position de la sous-stylaire:"
        '
        'txtRécupGisement
        '
        Me.txtRécupGisement.BackColor = System.Drawing.Color.Silver
        Me.txtRécupGisement.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRécupGisement.ForeColor = System.Drawing.Color.Blue
        Me.txtRécupGisement.Location = New System.Drawing.Point(675, 100)
        Me.txtRécupGisement.MaxLength = 12
        Me.txtRécupGisement.Name = "txtRécupGisement"
        Me.txtRécupGisement.ReadOnly = True
        Me.txtRécupGisement.Size = New System.Drawing.Size(70, 13)
        Me.txtRécupGisement.TabIndex = 11
        Me.txtRécupGisement.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cdlImprimer
        '
        Me.cdlImprimer.AllowPrintToFile = False
        Me.cdlImprimer.ShowNetwork = False
        Me.cdlImprimer.UseEXDialog = True
        '
        'picPapillon
        '
        Me.picPapillon.Image = My.Resources.Resources.PapillonGrisF
        Me.picPapillon.Location = New System.Drawing.Point(602, 180)
        Me.picPapillon.Name = "picPapillon"
        Me.picPapillon.Size = New System.Drawing.Size(50, 50)
        Me.picPapillon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPapillon.TabIndex = 9
        Me.picPapillon.TabStop = False
        '
        'PicAAA
        '
        Me.PicAAA.BackColor = System.Drawing.Color.Black
        Me.PicAAA.Location = New System.Drawing.Point(12, 65)
        Me.PicAAA.Name = "PicAAA"
        Me.PicAAA.Size = New System.Drawing.Size(484, 484)
        Me.PicAAA.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicAAA.TabIndex = 13
        Me.PicAAA.TabStop = False
        '
        'frmEpaisseureDuStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(747, 561)
        Me.Controls.Add(Me.PicAAA)
        Me.Controls.Add(Me.txtRécupGisement)
        Me.Controls.Add(Me.lblRécupGisement)
        Me.Controls.Add(Me.picPapillon)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Controls.Add(Me.gbCoordonnées)
        Me.Controls.Add(Me.cmdCalculer)
        Me.Controls.Add(Me.txtEpaisseur)
        Me.Controls.Add(Me.lblEpaisseur)
        Me.Controls.Add(Me.lblRappel)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.cmdFermer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEpaisseureDuStyle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "                                                                              Epa" & _
    "isseur du style et calcul du 2me centre."
        Me.TopMost = True
        Me.gbCoordonnées.ResumeLayout(False)
        Me.gbCoordonnées.PerformLayout()
        CType(Me.picPapillon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicAAA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblRappel As System.Windows.Forms.Label
    Friend WithEvents lblEpaisseur As System.Windows.Forms.Label
    Friend WithEvents txtEpaisseur As System.Windows.Forms.TextBox
    Friend WithEvents cmdCalculer As System.Windows.Forms.Button
    Friend WithEvents gbCoordonnées As System.Windows.Forms.GroupBox
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents lblY As System.Windows.Forms.Label
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents cmdImprimer As System.Windows.Forms.Button
    Friend WithEvents picPapillon As System.Windows.Forms.PictureBox
    Friend WithEvents lblRécupGisement As System.Windows.Forms.Label
    Friend WithEvents txtRécupGisement As System.Windows.Forms.TextBox
    Friend WithEvents pd_printPage As System.Drawing.Printing.PrintDocument
    Friend WithEvents cdlImprimer As System.Windows.Forms.PrintDialog
    Friend WithEvents PicAAA As System.Windows.Forms.PictureBox
End Class
