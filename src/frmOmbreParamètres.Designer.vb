<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOmbreParamètres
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOmbreParamètres))
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.optParam3 = New System.Windows.Forms.RadioButton()
        Me.optParam4 = New System.Windows.Forms.RadioButton()
        Me.optParam5 = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblAvertissement = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.BackColor = System.Drawing.Color.Silver
        Me.cmdFermer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.Location = New System.Drawing.Point(255, 96)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(75, 23)
        Me.cmdFermer.TabIndex = 0
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = False
        '
        'optParam3
        '
        Me.optParam3.AutoSize = True
        Me.optParam3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optParam3.Location = New System.Drawing.Point(26, 50)
        Me.optParam3.Name = "optParam3"
        Me.optParam3.Size = New System.Drawing.Size(196, 17)
        Me.optParam3.TabIndex = 1
        Me.optParam3.TabStop = True
        Me.optParam3.Text = "L'ombre = 3 fois la longueur du style."
        Me.optParam3.UseVisualStyleBackColor = True
        '
        'optParam4
        '
        Me.optParam4.AutoSize = True
        Me.optParam4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optParam4.Location = New System.Drawing.Point(26, 73)
        Me.optParam4.Name = "optParam4"
        Me.optParam4.Size = New System.Drawing.Size(196, 17)
        Me.optParam4.TabIndex = 2
        Me.optParam4.TabStop = True
        Me.optParam4.Text = "L'ombre = 4 fois la longueur du style."
        Me.optParam4.UseVisualStyleBackColor = True
        '
        'optParam5
        '
        Me.optParam5.AutoSize = True
        Me.optParam5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optParam5.Location = New System.Drawing.Point(26, 96)
        Me.optParam5.Name = "optParam5"
        Me.optParam5.Size = New System.Drawing.Size(196, 17)
        Me.optParam5.TabIndex = 3
        Me.optParam5.TabStop = True
        Me.optParam5.Text = "L'ombre = 5 fois la longueur du style."
        Me.optParam5.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.PapillonGrisC1
        Me.PictureBox1.Location = New System.Drawing.Point(278, 55)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(31, 31)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'lblAvertissement
        '
        Me.lblAvertissement.AutoSize = True
        Me.lblAvertissement.ForeColor = System.Drawing.Color.Blue
        Me.lblAvertissement.Location = New System.Drawing.Point(0, 10)
        Me.lblAvertissement.Name = "lblAvertissement"
        Me.lblAvertissement.Size = New System.Drawing.Size(352, 26)
        Me.lblAvertissement.TabIndex = 5
        Me.lblAvertissement.Text = "   A chaque modification de la longueur de l'ombre, la grille sera effacée." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Il faut rel" &
    "ancer les calculs pour la prise en compte du nouveau paramètre."
        '
        'frmOmbreParamètres
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(354, 136)
        Me.Controls.Add(Me.lblAvertissement)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.optParam5)
        Me.Controls.Add(Me.optParam4)
        Me.Controls.Add(Me.optParam3)
        Me.Controls.Add(Me.cmdFermer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOmbreParamètres"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Paramètrer la longueur de l'ombre."
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdFermer As Button
    Friend WithEvents optParam3 As RadioButton
    Friend WithEvents optParam4 As RadioButton
    Friend WithEvents optParam5 As RadioButton
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblAvertissement As Label
End Class
