<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBonus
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBonus))
        Me.cmdAnniversaire = New System.Windows.Forms.Button()
        Me.cmdHauteurAzimut = New System.Windows.Forms.Button()
        Me.cmdSidérales = New System.Windows.Forms.Button()
        Me.cmdQuitter = New System.Windows.Forms.Button()
        Me.ImgPapillon = New System.Windows.Forms.PictureBox()
        Me.cmdHTU_HTM = New System.Windows.Forms.Button()
        CType(Me.ImgPapillon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAnniversaire
        '
        Me.cmdAnniversaire.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdAnniversaire.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnniversaire.Location = New System.Drawing.Point(12, 12)
        Me.cmdAnniversaire.Name = "cmdAnniversaire"
        Me.cmdAnniversaire.Size = New System.Drawing.Size(135, 29)
        Me.cmdAnniversaire.TabIndex = 1
        Me.cmdAnniversaire.Text = "Courbe anniversaire"
        Me.cmdAnniversaire.UseVisualStyleBackColor = False
        '
        'cmdHauteurAzimut
        '
        Me.cmdHauteurAzimut.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdHauteurAzimut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHauteurAzimut.Location = New System.Drawing.Point(12, 137)
        Me.cmdHauteurAzimut.Name = "cmdHauteurAzimut"
        Me.cmdHauteurAzimut.Size = New System.Drawing.Size(135, 28)
        Me.cmdHauteurAzimut.TabIndex = 6
        Me.cmdHauteurAzimut.Text = "Azimuts et hauteurs"
        Me.cmdHauteurAzimut.UseVisualStyleBackColor = False
        '
        'cmdSidérales
        '
        Me.cmdSidérales.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdSidérales.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSidérales.Location = New System.Drawing.Point(12, 99)
        Me.cmdSidérales.Name = "cmdSidérales"
        Me.cmdSidérales.Size = New System.Drawing.Size(135, 28)
        Me.cmdSidérales.TabIndex = 2
        Me.cmdSidérales.Text = "Heures sidérales"
        Me.cmdSidérales.UseVisualStyleBackColor = False
        '
        'cmdQuitter
        '
        Me.cmdQuitter.BackColor = System.Drawing.Color.Red
        Me.cmdQuitter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitter.Location = New System.Drawing.Point(157, 137)
        Me.cmdQuitter.Name = "cmdQuitter"
        Me.cmdQuitter.Size = New System.Drawing.Size(75, 28)
        Me.cmdQuitter.TabIndex = 3
        Me.cmdQuitter.Text = "Fermer"
        Me.cmdQuitter.UseVisualStyleBackColor = False
        '
        'ImgPapillon
        '
        Me.ImgPapillon.Image = My.Resources.Resources.PapillonDarkGray
        Me.ImgPapillon.Location = New System.Drawing.Point(178, 60)
        Me.ImgPapillon.Name = "ImgPapillon"
        Me.ImgPapillon.Size = New System.Drawing.Size(38, 38)
        Me.ImgPapillon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImgPapillon.TabIndex = 4
        Me.ImgPapillon.TabStop = False
        '
        'cmdHTU_HTM
        '
        Me.cmdHTU_HTM.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdHTU_HTM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHTU_HTM.ForeColor = System.Drawing.Color.Black
        Me.cmdHTU_HTM.Location = New System.Drawing.Point(12, 51)
        Me.cmdHTU_HTM.Name = "cmdHTU_HTM"
        Me.cmdHTU_HTM.Size = New System.Drawing.Size(135, 38)
        Me.cmdHTU_HTM.TabIndex = 7
        Me.cmdHTU_HTM.Text = "Heures moyenne locale"
        Me.cmdHTU_HTM.UseVisualStyleBackColor = False
        '
        'frmBonus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.ClientSize = New System.Drawing.Size(244, 178)
        Me.Controls.Add(Me.cmdHTU_HTM)
        Me.Controls.Add(Me.ImgPapillon)
        Me.Controls.Add(Me.cmdQuitter)
        Me.Controls.Add(Me.cmdSidérales)
        Me.Controls.Add(Me.cmdHauteurAzimut)
        Me.Controls.Add(Me.cmdAnniversaire)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBonus"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "                             Bonus"
        Me.TopMost = True
        CType(Me.ImgPapillon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdAnniversaire As Button
    Friend WithEvents cmdHauteurAzimut As Button
    Friend WithEvents cmdSidérales As Button
    Friend WithEvents cmdQuitter As Button
    Friend WithEvents ImgPapillon As PictureBox
    Friend WithEvents cmdHTU_HTM As Button
End Class
