<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHorloge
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHorloge))
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.txtHeure = New System.Windows.Forms.TextBox()
        Me.txtDate = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblSynchroniser1 = New System.Windows.Forms.Label()
        Me.lblSynchroniser2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.BackColor = System.Drawing.Color.Red
        Me.cmdFermer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.Location = New System.Drawing.Point(197, 188)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(75, 23)
        Me.cmdFermer.TabIndex = 0
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = False
        '
        'txtHeure
        '
        Me.txtHeure.BackColor = System.Drawing.Color.Black
        Me.txtHeure.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtHeure.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeure.ForeColor = System.Drawing.Color.White
        Me.txtHeure.Location = New System.Drawing.Point(29, 106)
        Me.txtHeure.Name = "txtHeure"
        Me.txtHeure.Size = New System.Drawing.Size(225, 55)
        Me.txtHeure.TabIndex = 1
        Me.txtHeure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDate
        '
        Me.txtDate.BackColor = System.Drawing.Color.Black
        Me.txtDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDate.ForeColor = System.Drawing.Color.White
        Me.txtDate.Location = New System.Drawing.Point(29, 91)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(225, 15)
        Me.txtDate.TabIndex = 2
        Me.txtDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'lblSynchroniser1
        '
        Me.lblSynchroniser1.AutoSize = True
        Me.lblSynchroniser1.Location = New System.Drawing.Point(10, 10)
        Me.lblSynchroniser1.Name = "lblSynchroniser1"
        Me.lblSynchroniser1.Size = New System.Drawing.Size(268, 26)
        Me.lblSynchroniser1.TabIndex = 3
        Me.lblSynchroniser1.Text = "Pour un maximum de précision, ouvrir les paramètres de" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Windows et synchroniser " &
    "l'horloge."
        '
        'lblSynchroniser2
        '
        Me.lblSynchroniser2.AutoSize = True
        Me.lblSynchroniser2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSynchroniser2.Location = New System.Drawing.Point(21, 43)
        Me.lblSynchroniser2.Name = "lblSynchroniser2"
        Me.lblSynchroniser2.Size = New System.Drawing.Size(240, 26)
        Me.lblSynchroniser2.TabIndex = 4
        Me.lblSynchroniser2.Text = "Paramètres-->Heure et langue--> Date et heure-->" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                    Syn" &
    "chroniser maintenant"
        '
        'frmHorloge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 221)
        Me.Controls.Add(Me.lblSynchroniser2)
        Me.Controls.Add(Me.lblSynchroniser1)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.txtHeure)
        Me.Controls.Add(Me.cmdFermer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHorloge"
        Me.Text = "                               Horloge"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents txtHeure As System.Windows.Forms.TextBox
    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblSynchroniser1 As System.Windows.Forms.Label
    Friend WithEvents lblSynchroniser2 As System.Windows.Forms.Label
End Class
