<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEpaisseurDuStyle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEpaisseurDuStyle))
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.picAAA = New System.Windows.Forms.PictureBox()
        Me.lblRappel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEpaisseur = New System.Windows.Forms.TextBox()
        Me.gbCoordonnées = New System.Windows.Forms.GroupBox()
        Me.txtY = New System.Windows.Forms.TextBox()
        Me.txtX = New System.Windows.Forms.TextBox()
        Me.lblY = New System.Windows.Forms.Label()
        Me.lblX = New System.Windows.Forms.Label()
        Me.cmdCalculer = New System.Windows.Forms.Button()
        Me.cmdImprimer = New System.Windows.Forms.Button()
        Me.picPapillon = New System.Windows.Forms.PictureBox()
        Me.pd_printPage = New System.Drawing.Printing.PrintDocument()
        Me.cdlImprimer = New System.Windows.Forms.PrintDialog()
        CType(Me.picAAA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCoordonnées.SuspendLayout()
        CType(Me.picPapillon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.BackColor = System.Drawing.Color.Red
        Me.cmdFermer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.ForeColor = System.Drawing.Color.Black
        Me.cmdFermer.Location = New System.Drawing.Point(642, 542)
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
        Me.lblInfo.Size = New System.Drawing.Size(746, 78)
        Me.lblInfo.TabIndex = 1
        Me.lblInfo.Text = resources.GetString("lblInfo.Text")
        '
        'picAAA
        '
        Me.picAAA.BackColor = System.Drawing.Color.Black
        Me.picAAA.Location = New System.Drawing.Point(10, 91)
        Me.picAAA.Name = "picAAA"
        Me.picAAA.Size = New System.Drawing.Size(484, 484)
        Me.picAAA.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAAA.TabIndex = 2
        Me.picAAA.TabStop = False
        '
        'lblRappel
        '
        Me.lblRappel.AutoSize = True
        Me.lblRappel.ForeColor = System.Drawing.Color.Blue
        Me.lblRappel.Location = New System.Drawing.Point(525, 320)
        Me.lblRappel.Name = "lblRappel"
        Me.lblRappel.Size = New System.Drawing.Size(204, 26)
        Me.lblRappel.TabIndex = 5
        Me.lblRappel.Text = "Rappel: le mètre est l'unité du programme." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "     Epaisseur maxi autorisée:" & 
    " 0.0190 m."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(539, 365)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 26)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Epaisseur du style" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    (4 décimales)"
        '
        'txtEpaisseur
        '
        Me.txtEpaisseur.Location = New System.Drawing.Point(637, 370)
        Me.txtEpaisseur.MaxLength = 6
        Me.txtEpaisseur.Name = "txtEpaisseur"
        Me.txtEpaisseur.Size = New System.Drawing.Size(70, 20)
        Me.txtEpaisseur.TabIndex = 7
        Me.txtEpaisseur.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gbCoordonnées
        '
        Me.gbCoordonnées.BackColor = System.Drawing.Color.DarkGray
        Me.gbCoordonnées.Controls.Add(Me.txtY)
        Me.gbCoordonnées.Controls.Add(Me.txtX)
        Me.gbCoordonnées.Controls.Add(Me.lblY)
        Me.gbCoordonnées.Controls.Add(Me.lblX)
        Me.gbCoordonnées.Location = New System.Drawing.Point(513, 446)
        Me.gbCoordonnées.Name = "gbCoordonnées"
        Me.gbCoordonnées.Size = New System.Drawing.Size(225, 55)
        Me.gbCoordonnées.TabIndex = 9
        Me.gbCoordonnées.TabStop = False
        Me.gbCoordonnées.Text = "Angle(2) relatif à angle(1)"
        '
        'txtY
        '
        Me.txtY.Enabled = False
        Me.txtY.Location = New System.Drawing.Point(142, 22)
        Me.txtY.MaxLength = 7
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(60, 20)
        Me.txtY.TabIndex = 3
        Me.txtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtX
        '
        Me.txtX.Enabled = False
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
        Me.lblY.Location = New System.Drawing.Point(117, 25)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(20, 13)
        Me.lblY.TabIndex = 1
        Me.lblY.Text = "Y="
        '
        'lblX
        '
        Me.lblX.AutoSize = True
        Me.lblX.ForeColor = System.Drawing.Color.Black
        Me.lblX.Location = New System.Drawing.Point(15, 25)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(20, 13)
        Me.lblX.TabIndex = 0
        Me.lblX.Text = "X="
        '
        'cmdCalculer
        '
        Me.cmdCalculer.BackColor = System.Drawing.Color.Lime
        Me.cmdCalculer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculer.Location = New System.Drawing.Point(590, 400)
        Me.cmdCalculer.Name = "cmdCalculer"
        Me.cmdCalculer.Size = New System.Drawing.Size(75, 30)
        Me.cmdCalculer.TabIndex = 8
        Me.cmdCalculer.Text = "Calculer"
        Me.cmdCalculer.UseVisualStyleBackColor = False
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.DarkGray
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.ForeColor = System.Drawing.Color.Black
        Me.cmdImprimer.Location = New System.Drawing.Point(511, 542)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(100, 30)
        Me.cmdImprimer.TabIndex = 10
        Me.cmdImprimer.Text = "Imprimer"
        Me.cmdImprimer.UseVisualStyleBackColor = False
        '
        'picPapillon
        '
        Me.picPapillon.Image = My.Resources.Resources.PapillonGrisF
        Me.picPapillon.Location = New System.Drawing.Point(608, 180)
        Me.picPapillon.Name = "picPapillon"
        Me.picPapillon.Size = New System.Drawing.Size(50, 50)
        Me.picPapillon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPapillon.TabIndex = 11
        Me.picPapillon.TabStop = False
        '
        'cdlImprimer
        '
        Me.cdlImprimer.AllowPrintToFile = False
        Me.cdlImprimer.ShowNetwork = False
        Me.cdlImprimer.UseEXDialog = True
        '
        'frmEpaisseurDuStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(756, 586)
        Me.Controls.Add(Me.picPapillon)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Controls.Add(Me.cmdCalculer)
        Me.Controls.Add(Me.gbCoordonnées)
        Me.Controls.Add(Me.txtEpaisseur)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblRappel)
        Me.Controls.Add(Me.picAAA)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.cmdFermer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEpaisseurDuStyle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "                                                             Epaisseur du" &
    " style et calcul de la 2me origine des coordonnées. "
        Me.TopMost = True
        CType(Me.picAAA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCoordonnées.ResumeLayout(False)
        Me.gbCoordonnées.PerformLayout()
        CType(Me.picPapillon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents picAAA As System.Windows.Forms.PictureBox
    Friend WithEvents lblRappel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEpaisseur As System.Windows.Forms.TextBox
    Friend WithEvents gbCoordonnées As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCalculer As System.Windows.Forms.Button
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents lblY As System.Windows.Forms.Label
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents cmdImprimer As System.Windows.Forms.Button
    Friend WithEvents picPapillon As PictureBox
    Friend WithEvents pd_printPage As System.Drawing.Printing.PrintDocument
    Friend WithEvents cdlImprimer As PrintDialog
End Class
