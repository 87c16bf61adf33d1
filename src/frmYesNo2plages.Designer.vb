<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYesNo2plages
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmYesNo2plages))
        Me.cmd2Plages = New System.Windows.Forms.Button()
        Me.cmd1Plage = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmd2Plages
        '
        Me.cmd2Plages.BackColor = System.Drawing.Color.Lime
        Me.cmd2Plages.Location = New System.Drawing.Point(251, 160)
        Me.cmd2Plages.Name = "cmd2Plages"
        Me.cmd2Plages.Size = New System.Drawing.Size(193, 32)
        Me.cmd2Plages.TabIndex = 1
        Me.cmd2Plages.Text = "Cadran avec 2 PLAGES HORAIRES."
        Me.cmd2Plages.UseVisualStyleBackColor = False
        '
        'cmd1Plage
        '
        Me.cmd1Plage.BackColor = System.Drawing.Color.Lime
        Me.cmd1Plage.Location = New System.Drawing.Point(30, 160)
        Me.cmd1Plage.Name = "cmd1Plage"
        Me.cmd1Plage.Size = New System.Drawing.Size(193, 32)
        Me.cmd1Plage.TabIndex = 0
        Me.cmd1Plage.Text = "Cadran avec 1 PLAGE HORAIRE."
        Me.cmd1Plage.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(460, 91)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(10, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(375, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "                           Cliquez sur la commande de votre choix et relancez " &
    "le calcul."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(83, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(306, 26)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Si vous relancez une 2me fois le calcul, cette boite de dialogue" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "s'affiche de nouv" &
    "eau pour changer votre choix et ainsi de suite."
        '
        'frmYesNo2plages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(474, 207)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmd1Plage)
        Me.Controls.Add(Me.cmd2Plages)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(490, 246)
        Me.MinimizeBox = False
        Me.Name = "frmYesNo2plages"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "     Choisir un cadran avec 1 PLAGE HORAIRE ou  avec 2 PLAGES HORAIRES."
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmd2Plages As Button
    Friend WithEvents cmd1Plage As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
End Class
