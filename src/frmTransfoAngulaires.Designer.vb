<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransfoAngulaires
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransfoAngulaires))
        Me.txtA0 = New System.Windows.Forms.TextBox()
        Me.txtA1 = New System.Windows.Forms.TextBox()
        Me.txtA2 = New System.Windows.Forms.TextBox()
        Me.cmdDms = New System.Windows.Forms.Button()
        Me.cmdDm = New System.Windows.Forms.Button()
        Me.cmdDd = New System.Windows.Forms.Button()
        Me.cmdRa = New System.Windows.Forms.Button()
        Me.cmdGr = New System.Windows.Forms.Button()
        Me.cmdHms = New System.Windows.Forms.Button()
        Me.cmdEffacer = New System.Windows.Forms.Button()
        Me.cmdQuitter = New System.Windows.Forms.Button()
        Me.imgPapillon = New System.Windows.Forms.PictureBox()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.lbl4 = New System.Windows.Forms.Label()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.lbl6 = New System.Windows.Forms.Label()
        Me.lbl7 = New System.Windows.Forms.Label()
        Me.lbl8 = New System.Windows.Forms.Label()
        Me.lbl9 = New System.Windows.Forms.Label()
        Me.lbl10 = New System.Windows.Forms.Label()
        Me.lbl11 = New System.Windows.Forms.Label()
        Me.lblA0 = New System.Windows.Forms.Label()
        Me.lblA1 = New System.Windows.Forms.Label()
        Me.lblA2 = New System.Windows.Forms.Label()
        CType(Me.imgPapillon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtA0
        '
        Me.txtA0.BackColor = System.Drawing.Color.Black
        Me.txtA0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtA0.Location = New System.Drawing.Point(12, 23)
        Me.txtA0.Name = "txtA0"
        Me.txtA0.Size = New System.Drawing.Size(28, 21)
        Me.txtA0.TabIndex = 1
        Me.txtA0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtA1
        '
        Me.txtA1.BackColor = System.Drawing.Color.Black
        Me.txtA1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtA1.Location = New System.Drawing.Point(35, 23)
        Me.txtA1.Name = "txtA1"
        Me.txtA1.Size = New System.Drawing.Size(28, 21)
        Me.txtA1.TabIndex = 2
        Me.txtA1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtA2
        '
        Me.txtA2.BackColor = System.Drawing.Color.Black
        Me.txtA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtA2.Location = New System.Drawing.Point(55, 23)
        Me.txtA2.Name = "txtA2"
        Me.txtA2.Size = New System.Drawing.Size(127, 21)
        Me.txtA2.TabIndex = 3
        Me.txtA2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdDms
        '
        Me.cmdDms.BackColor = System.Drawing.Color.Silver
        Me.cmdDms.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDms.Location = New System.Drawing.Point(12, 49)
        Me.cmdDms.Name = "cmdDms"
        Me.cmdDms.Size = New System.Drawing.Size(172, 23)
        Me.cmdDms.TabIndex = 4
        Me.cmdDms.Text = "Degrés,minutes,secondes."
        Me.cmdDms.UseVisualStyleBackColor = False
        '
        'cmdDm
        '
        Me.cmdDm.BackColor = System.Drawing.Color.Silver
        Me.cmdDm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDm.Location = New System.Drawing.Point(12, 78)
        Me.cmdDm.Name = "cmdDm"
        Me.cmdDm.Size = New System.Drawing.Size(172, 23)
        Me.cmdDm.TabIndex = 5
        Me.cmdDm.Text = "Degrés,minutes décimales."
        Me.cmdDm.UseVisualStyleBackColor = False
        '
        'cmdDd
        '
        Me.cmdDd.BackColor = System.Drawing.Color.Silver
        Me.cmdDd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDd.Location = New System.Drawing.Point(12, 107)
        Me.cmdDd.Name = "cmdDd"
        Me.cmdDd.Size = New System.Drawing.Size(172, 23)
        Me.cmdDd.TabIndex = 6
        Me.cmdDd.Text = "Degrés décimaux."
        Me.cmdDd.UseVisualStyleBackColor = False
        '
        'cmdRa
        '
        Me.cmdRa.BackColor = System.Drawing.Color.Silver
        Me.cmdRa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRa.Location = New System.Drawing.Point(219, 49)
        Me.cmdRa.Name = "cmdRa"
        Me.cmdRa.Size = New System.Drawing.Size(172, 23)
        Me.cmdRa.TabIndex = 7
        Me.cmdRa.Text = "Radians."
        Me.cmdRa.UseVisualStyleBackColor = False
        '
        'cmdGr
        '
        Me.cmdGr.BackColor = System.Drawing.Color.Silver
        Me.cmdGr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGr.Location = New System.Drawing.Point(219, 78)
        Me.cmdGr.Name = "cmdGr"
        Me.cmdGr.Size = New System.Drawing.Size(172, 23)
        Me.cmdGr.TabIndex = 8
        Me.cmdGr.Text = "Grades"
        Me.cmdGr.UseVisualStyleBackColor = False
        '
        'cmdHms
        '
        Me.cmdHms.BackColor = System.Drawing.Color.Silver
        Me.cmdHms.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHms.Location = New System.Drawing.Point(219, 107)
        Me.cmdHms.Name = "cmdHms"
        Me.cmdHms.Size = New System.Drawing.Size(172, 23)
        Me.cmdHms.TabIndex = 9
        Me.cmdHms.Text = "Heures,minutes,secondes."
        Me.cmdHms.UseVisualStyleBackColor = False
        '
        'cmdEffacer
        '
        Me.cmdEffacer.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdEffacer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEffacer.Location = New System.Drawing.Point(219, 12)
        Me.cmdEffacer.Name = "cmdEffacer"
        Me.cmdEffacer.Size = New System.Drawing.Size(63, 32)
        Me.cmdEffacer.TabIndex = 0
        Me.cmdEffacer.Text = "Effacer"
        Me.cmdEffacer.UseVisualStyleBackColor = False
        '
        'cmdQuitter
        '
        Me.cmdQuitter.BackColor = System.Drawing.Color.Red
        Me.cmdQuitter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitter.Location = New System.Drawing.Point(328, 12)
        Me.cmdQuitter.Name = "cmdQuitter"
        Me.cmdQuitter.Size = New System.Drawing.Size(63, 32)
        Me.cmdQuitter.TabIndex = 11
        Me.cmdQuitter.Text = "Fermer"
        Me.cmdQuitter.UseVisualStyleBackColor = False
        '
        'imgPapillon
        '
        Me.imgPapillon.Image = My.Resources.Resources.PapillonGrisF
        Me.imgPapillon.Location = New System.Drawing.Point(286, 11)
        Me.imgPapillon.Name = "imgPapillon"
        Me.imgPapillon.Size = New System.Drawing.Size(39, 32)
        Me.imgPapillon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgPapillon.TabIndex = 11
        Me.imgPapillon.TabStop = False
        '
        'lbl1
        '
        Me.lbl1.AutoSize = True
        Me.lbl1.Location = New System.Drawing.Point(12, 142)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(311, 13)
        Me.lbl1.TabIndex = 12
        Me.lbl1.Text = "1__Cliquer sur le type d'angle à transformer: la fenêtre s'éclaircie."
        Me.lbl1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl2
        '
        Me.lbl2.AutoSize = True
        Me.lbl2.Location = New System.Drawing.Point(12, 155)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(335, 13)
        Me.lbl2.TabIndex = 13
        Me.lbl2.Text = "2__Remplir le ou les champs de la fenêtre avec des valeurs positives."
        '
        'lbl3
        '
        Me.lbl3.AutoSize = True
        Me.lbl3.Location = New System.Drawing.Point(12, 168)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(254, 13)
        Me.lbl3.TabIndex = 10
        Me.lbl3.Text = "3__cliquer sur le ou les types d'angles à rechercher. "
        '
        'lbl4
        '
        Me.lbl4.AutoSize = True
        Me.lbl4.Location = New System.Drawing.Point(12, 181)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(264, 13)
        Me.lbl4.TabIndex = 15
        Me.lbl4.Text = "4__Cliquer sur ""Effacer"" et recommencer la séquence."
        '
        'lbl5
        '
        Me.lbl5.AutoSize = True
        Me.lbl5.ForeColor = System.Drawing.Color.Blue
        Me.lbl5.Location = New System.Drawing.Point(41, 206)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(330, 26)
        Me.lbl5.TabIndex = 16
        Me.lbl5.Text = "   L'utilitaire transforme les ""Heures, minutes, secondes,"" en valeurs" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " angulair" & _
    "es et vice versa, ce qui est très pratique pour le gnomoniste." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lbl6
        '
        Me.lbl6.AutoSize = True
        Me.lbl6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl6.Location = New System.Drawing.Point(185, 54)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(12, 15)
        Me.lbl6.TabIndex = 17
        Me.lbl6.Text = " "
        '
        'lbl7
        '
        Me.lbl7.AutoSize = True
        Me.lbl7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl7.Location = New System.Drawing.Point(185, 83)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Size = New System.Drawing.Size(12, 15)
        Me.lbl7.TabIndex = 18
        Me.lbl7.Text = " "
        '
        'lbl8
        '
        Me.lbl8.AutoSize = True
        Me.lbl8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl8.Location = New System.Drawing.Point(185, 112)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(12, 15)
        Me.lbl8.TabIndex = 19
        Me.lbl8.Text = " "
        '
        'lbl9
        '
        Me.lbl9.AutoSize = True
        Me.lbl9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl9.Location = New System.Drawing.Point(393, 54)
        Me.lbl9.Name = "lbl9"
        Me.lbl9.Size = New System.Drawing.Size(12, 15)
        Me.lbl9.TabIndex = 20
        Me.lbl9.Text = " "
        '
        'lbl10
        '
        Me.lbl10.AutoSize = True
        Me.lbl10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl10.Location = New System.Drawing.Point(393, 83)
        Me.lbl10.Name = "lbl10"
        Me.lbl10.Size = New System.Drawing.Size(12, 15)
        Me.lbl10.TabIndex = 21
        Me.lbl10.Text = " "
        '
        'lbl11
        '
        Me.lbl11.AutoSize = True
        Me.lbl11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl11.Location = New System.Drawing.Point(393, 112)
        Me.lbl11.Name = "lbl11"
        Me.lbl11.Size = New System.Drawing.Size(12, 15)
        Me.lbl11.TabIndex = 22
        Me.lbl11.Text = " "
        '
        'lblA0
        '
        Me.lblA0.AutoSize = True
        Me.lblA0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblA0.Location = New System.Drawing.Point(26, 7)
        Me.lblA0.Name = "lblA0"
        Me.lblA0.Size = New System.Drawing.Size(12, 16)
        Me.lblA0.TabIndex = 23
        Me.lblA0.Text = "°"
        Me.lblA0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblA0.Visible = False
        '
        'lblA1
        '
        Me.lblA1.AutoSize = True
        Me.lblA1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblA1.Location = New System.Drawing.Point(32, 7)
        Me.lblA1.Name = "lblA1"
        Me.lblA1.Size = New System.Drawing.Size(11, 16)
        Me.lblA1.TabIndex = 24
        Me.lblA1.Text = "'"
        Me.lblA1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblA1.Visible = False
        '
        'lblA2
        '
        Me.lblA2.AutoSize = True
        Me.lblA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblA2.Location = New System.Drawing.Point(98, 7)
        Me.lblA2.Name = "lblA2"
        Me.lblA2.Size = New System.Drawing.Size(15, 16)
        Me.lblA2.TabIndex = 25
        Me.lblA2.Text = "''"
        Me.lblA2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblA2.Visible = False
        '
        'frmTransfoAngulaires
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(418, 250)
        Me.Controls.Add(Me.lblA2)
        Me.Controls.Add(Me.lblA1)
        Me.Controls.Add(Me.lblA0)
        Me.Controls.Add(Me.lbl11)
        Me.Controls.Add(Me.lbl10)
        Me.Controls.Add(Me.lbl9)
        Me.Controls.Add(Me.lbl8)
        Me.Controls.Add(Me.lbl7)
        Me.Controls.Add(Me.lbl6)
        Me.Controls.Add(Me.lbl5)
        Me.Controls.Add(Me.lbl4)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.imgPapillon)
        Me.Controls.Add(Me.cmdQuitter)
        Me.Controls.Add(Me.cmdEffacer)
        Me.Controls.Add(Me.cmdHms)
        Me.Controls.Add(Me.cmdGr)
        Me.Controls.Add(Me.cmdRa)
        Me.Controls.Add(Me.cmdDd)
        Me.Controls.Add(Me.cmdDm)
        Me.Controls.Add(Me.cmdDms)
        Me.Controls.Add(Me.txtA2)
        Me.Controls.Add(Me.txtA1)
        Me.Controls.Add(Me.txtA0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(434, 289)
        Me.MinimizeBox = False
        Me.Name = "frmTransfoAngulaires"
        Me.Text = "                                     Transformations angulaires"
        Me.TopMost = True
        CType(Me.imgPapillon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtA0 As System.Windows.Forms.TextBox
    Friend WithEvents txtA1 As System.Windows.Forms.TextBox
    Friend WithEvents txtA2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdDms As System.Windows.Forms.Button
    Friend WithEvents cmdDm As System.Windows.Forms.Button
    Friend WithEvents cmdDd As System.Windows.Forms.Button
    Friend WithEvents cmdRa As System.Windows.Forms.Button
    Friend WithEvents cmdGr As System.Windows.Forms.Button
    Friend WithEvents cmdHms As System.Windows.Forms.Button
    Friend WithEvents cmdEffacer As System.Windows.Forms.Button
    Friend WithEvents cmdQuitter As System.Windows.Forms.Button
    Friend WithEvents imgPapillon As System.Windows.Forms.PictureBox
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents lbl7 As System.Windows.Forms.Label
    Friend WithEvents lbl8 As System.Windows.Forms.Label
    Friend WithEvents lbl9 As System.Windows.Forms.Label
    Friend WithEvents lbl10 As System.Windows.Forms.Label
    Friend WithEvents lbl11 As System.Windows.Forms.Label
    Friend WithEvents lblA0 As System.Windows.Forms.Label
    Friend WithEvents lblA1 As System.Windows.Forms.Label
    Friend WithEvents lblA2 As System.Windows.Forms.Label
End Class
