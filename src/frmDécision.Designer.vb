<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDécision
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
    'Elle peut être modifiée à l’aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l’aide de l’éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDécision))
        Me.cmdStyle = New System.Windows.Forms.Button()
        Me.cmdStyleDroit = New System.Windows.Forms.Button()
        Me.lblBaratin = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdStyle
        '
        Me.cmdStyle.BackColor = System.Drawing.Color.Lime
        Me.cmdStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStyle.Location = New System.Drawing.Point(60, 125)
        Me.cmdStyle.Name = "cmdStyle"
        Me.cmdStyle.Size = New System.Drawing.Size(130, 40)
        Me.cmdStyle.TabIndex = 0
        Me.cmdStyle.Text = "Conserver la priorité à la longueur du STYLE." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.cmdStyle.UseVisualStyleBackColor = False
        '
        'cmdStyleDroit
        '
        Me.cmdStyleDroit.BackColor = System.Drawing.Color.Lime
        Me.cmdStyleDroit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStyleDroit.Location = New System.Drawing.Point(220, 125)
        Me.cmdStyleDroit.Name = "cmdStyleDroit"
        Me.cmdStyleDroit.Size = New System.Drawing.Size(130, 40)
        Me.cmdStyleDroit.TabIndex = 1
        Me.cmdStyleDroit.Text = "Priorité à la hauteur du STYLE DROIT."
        Me.cmdStyleDroit.UseVisualStyleBackColor = False
        '
        'lblBaratin
        '
        Me.lblBaratin.AutoSize = True
        Me.lblBaratin.Location = New System.Drawing.Point(22, 20)
        Me.lblBaratin.Name = "lblBaratin"
        Me.lblBaratin.Size = New System.Drawing.Size(363, 91)
        Me.lblBaratin.TabIndex = 2
        Me.lblBaratin.Text = resources.GetString("lblBaratin.Text")
        '
        'frmDécision
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(404, 184)
        Me.Controls.Add(Me.lblBaratin)
        Me.Controls.Add(Me.cmdStyleDroit)
        Me.Controls.Add(Me.cmdStyle)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(420, 223)
        Me.MinimizeBox = False
        Me.Name = "frmDécision"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "           Choisir le calcul avec priorité:   STYLE ou STYLE DROIT."
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdStyle As System.Windows.Forms.Button
    Friend WithEvents cmdStyleDroit As System.Windows.Forms.Button
    Friend WithEvents lblBaratin As System.Windows.Forms.Label
End Class
