<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfoPhotoSat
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.lblProcédure = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.BackColor = System.Drawing.Color.White
        Me.cmdFermer.Location = New System.Drawing.Point(433, 233)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(75, 23)
        Me.cmdFermer.TabIndex = 0
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = False
        '
        'lblProcédure
        '
        Me.lblProcédure.AutoSize = True
        Me.lblProcédure.Location = New System.Drawing.Point(12, 9)
        Me.lblProcédure.Name = "lblProcédure"
        Me.lblProcédure.TabIndex = 1
        Me.lblProcédure.Text = "1. Faire une copie d'écran d'une vue satellite du mur, le nord en haut de l'image." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "2. Menu Edition, Coller la copie d'écran." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "3. Cliquer sur une extrémité du mur, puis sur l'autre extrémité." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "4. Cliquer du côté du mur qui reçoit le cadran." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "    La déclinaison s'affiche en jaune au-dessus de l'image." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "5. Cliquer sur l'image et recommencer: 4 mesures donnent la déclinaison moyenne." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "6. Menu Fichier, Fermer."
        '
        'frmInfoPhotoSat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(520, 268)
        Me.Controls.Add(Me.lblProcédure)
        Me.Controls.Add(Me.cmdFermer)
        Me.Name = "frmInfoPhotoSat"
        Me.Text = "Déclinaison d'après photo: la procédure"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents lblProcédure As System.Windows.Forms.Label
End Class
