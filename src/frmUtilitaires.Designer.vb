<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUtilitaires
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUtilitaires))
        Me.imgPapillon = New System.Windows.Forms.PictureBox()
        Me.cmdTransfoA = New System.Windows.Forms.Button()
        Me.cmdDéclinaison = New System.Windows.Forms.Button()
        Me.cmdEquationDuTemps = New System.Windows.Forms.Button()
        Me.cmdGoogle = New System.Windows.Forms.Button()
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.cmdConseils = New System.Windows.Forms.Button()
        Me.cmdOmbreParamètres = New System.Windows.Forms.Button()
        Me.lblCalculs = New System.Windows.Forms.Label()
        Me.lblParamètres = New System.Windows.Forms.Label()
        Me.lblDivers = New System.Windows.Forms.Label()
        Me.pd_printPage = New System.Drawing.Printing.PrintDocument()
        Me.cdlImprimer = New System.Windows.Forms.PrintDialog()
        Me.lblDéclinaison = New System.Windows.Forms.Label()
        Me.cmdHorloge = New System.Windows.Forms.Button()
        CType(Me.imgPapillon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgPapillon
        '
        Me.imgPapillon.Image = My.Resources.Resources.PapillonDarkGray
        Me.imgPapillon.Location = New System.Drawing.Point(65, 376)
        Me.imgPapillon.Name = "imgPapillon"
        Me.imgPapillon.Size = New System.Drawing.Size(31, 31)
        Me.imgPapillon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgPapillon.TabIndex = 0
        Me.imgPapillon.TabStop = False
        '
        'cmdTransfoA
        '
        Me.cmdTransfoA.BackColor = System.Drawing.Color.White
        Me.cmdTransfoA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTransfoA.Location = New System.Drawing.Point(13, 66)
        Me.cmdTransfoA.Name = "cmdTransfoA"
        Me.cmdTransfoA.Size = New System.Drawing.Size(210, 30)
        Me.cmdTransfoA.TabIndex = 4
        Me.cmdTransfoA.Text = "Transformations angulaires."
        Me.cmdTransfoA.UseVisualStyleBackColor = False
        '
        'cmdDéclinaison
        '
        Me.cmdDéclinaison.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdDéclinaison.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDéclinaison.Location = New System.Drawing.Point(13, 217)
        Me.cmdDéclinaison.Name = "cmdDéclinaison"
        Me.cmdDéclinaison.Size = New System.Drawing.Size(210, 30)
        Me.cmdDéclinaison.TabIndex = 2
        Me.cmdDéclinaison.Text = "Calculer la déclinaison du cadran."
        Me.cmdDéclinaison.UseVisualStyleBackColor = False
        '
        'cmdEquationDuTemps
        '
        Me.cmdEquationDuTemps.BackColor = System.Drawing.Color.White
        Me.cmdEquationDuTemps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEquationDuTemps.Location = New System.Drawing.Point(13, 30)
        Me.cmdEquationDuTemps.Name = "cmdEquationDuTemps"
        Me.cmdEquationDuTemps.Size = New System.Drawing.Size(210, 30)
        Me.cmdEquationDuTemps.TabIndex = 1
        Me.cmdEquationDuTemps.Text = "Calculer l'équation du temps."
        Me.cmdEquationDuTemps.UseVisualStyleBackColor = False
        '
        'cmdGoogle
        '
        Me.cmdGoogle.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdGoogle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGoogle.Location = New System.Drawing.Point(13, 253)
        Me.cmdGoogle.Name = "cmdGoogle"
        Me.cmdGoogle.Size = New System.Drawing.Size(210, 37)
        Me.cmdGoogle.TabIndex = 5
        Me.cmdGoogle.Text = "Calculer la déclinaison du cadran avec Google Earth ou Géoportail."
        Me.cmdGoogle.UseVisualStyleBackColor = False
        '
        'cmdFermer
        '
        Me.cmdFermer.BackColor = System.Drawing.Color.Red
        Me.cmdFermer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.Location = New System.Drawing.Point(148, 377)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(75, 30)
        Me.cmdFermer.TabIndex = 7
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = False
        '
        'cmdConseils
        '
        Me.cmdConseils.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdConseils.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConseils.Location = New System.Drawing.Point(13, 314)
        Me.cmdConseils.Name = "cmdConseils"
        Me.cmdConseils.Size = New System.Drawing.Size(210, 50)
        Me.cmdConseils.TabIndex = 8
        Me.cmdConseils.Text = "Conseils de construction:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dessin, gravure et mise en place." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Imprimer (1 page)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.cmdConseils.UseVisualStyleBackColor = False
        '
        'cmdOmbreParamètres
        '
        Me.cmdOmbreParamètres.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdOmbreParamètres.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOmbreParamètres.Location = New System.Drawing.Point(13, 123)
        Me.cmdOmbreParamètres.Name = "cmdOmbreParamètres"
        Me.cmdOmbreParamètres.Size = New System.Drawing.Size(210, 30)
        Me.cmdOmbreParamètres.TabIndex = 9
        Me.cmdOmbreParamètres.Text = "Paramètrer la longueur de l'ombre."
        Me.cmdOmbreParamètres.UseVisualStyleBackColor = False
        '
        'lblCalculs
        '
        Me.lblCalculs.AutoSize = True
        Me.lblCalculs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalculs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCalculs.Location = New System.Drawing.Point(13, 9)
        Me.lblCalculs.Name = "lblCalculs"
        Me.lblCalculs.Size = New System.Drawing.Size(58, 15)
        Me.lblCalculs.TabIndex = 10
        Me.lblCalculs.Text = "Calculs:"
        '
        'lblParamètres
        '
        Me.lblParamètres.AutoSize = True
        Me.lblParamètres.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParamètres.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblParamètres.Location = New System.Drawing.Point(13, 102)
        Me.lblParamètres.Name = "lblParamètres"
        Me.lblParamètres.Size = New System.Drawing.Size(145, 15)
        Me.lblParamètres.TabIndex = 11
        Me.lblParamètres.Text = "Longueur de l'ombre:"
        '
        'lblDivers
        '
        Me.lblDivers.AutoSize = True
        Me.lblDivers.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDivers.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDivers.Location = New System.Drawing.Point(13, 294)
        Me.lblDivers.Name = "lblDivers"
        Me.lblDivers.Size = New System.Drawing.Size(51, 15)
        Me.lblDivers.TabIndex = 12
        Me.lblDivers.Text = "Divers:"
        '
        'cdlImprimer
        '
        Me.cdlImprimer.AllowPrintToFile = False
        Me.cdlImprimer.ShowNetwork = False
        Me.cdlImprimer.UseEXDialog = True
        '
        'lblDéclinaison
        '
        Me.lblDéclinaison.AutoSize = True
        Me.lblDéclinaison.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDéclinaison.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDéclinaison.Location = New System.Drawing.Point(13, 158)
        Me.lblDéclinaison.Name = "lblDéclinaison"
        Me.lblDéclinaison.Size = New System.Drawing.Size(155, 15)
        Me.lblDéclinaison.TabIndex = 13
        Me.lblDéclinaison.Text = "Déclinaison du cadran:"
        '
        'cmdHorloge
        '
        Me.cmdHorloge.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdHorloge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHorloge.Location = New System.Drawing.Point(13, 180)
        Me.cmdHorloge.Name = "cmdHorloge"
        Me.cmdHorloge.Size = New System.Drawing.Size(210, 30)
        Me.cmdHorloge.TabIndex = 14
        Me.cmdHorloge.Text = "Horloge"
        Me.cmdHorloge.UseVisualStyleBackColor = False
        '
        'frmUtilitaires
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.ClientSize = New System.Drawing.Size(238, 421)
        Me.Controls.Add(Me.cmdHorloge)
        Me.Controls.Add(Me.lblDéclinaison)
        Me.Controls.Add(Me.lblDivers)
        Me.Controls.Add(Me.lblParamètres)
        Me.Controls.Add(Me.lblCalculs)
        Me.Controls.Add(Me.cmdOmbreParamètres)
        Me.Controls.Add(Me.cmdConseils)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.cmdGoogle)
        Me.Controls.Add(Me.cmdEquationDuTemps)
        Me.Controls.Add(Me.cmdDéclinaison)
        Me.Controls.Add(Me.cmdTransfoA)
        Me.Controls.Add(Me.imgPapillon)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(800, 466)
        Me.MinimizeBox = False
        Me.Name = "frmUtilitaires"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "                      Utilitaires"
        Me.TopMost = True
        CType(Me.imgPapillon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imgPapillon As System.Windows.Forms.PictureBox
    Friend WithEvents cmdTransfoA As System.Windows.Forms.Button
    Friend WithEvents cmdDéclinaison As System.Windows.Forms.Button
    Friend WithEvents cmdEquationDuTemps As System.Windows.Forms.Button
    Friend WithEvents cmdGoogle As System.Windows.Forms.Button
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents cmdConseils As System.Windows.Forms.Button
    Friend WithEvents cmdOmbreParamètres As System.Windows.Forms.Button
    Friend WithEvents lblCalculs As System.Windows.Forms.Label
    Friend WithEvents lblParamètres As System.Windows.Forms.Label
    Friend WithEvents lblDivers As System.Windows.Forms.Label
    Friend WithEvents pd_printPage As System.Drawing.Printing.PrintDocument
    Friend WithEvents cdlImprimer As System.Windows.Forms.PrintDialog
Friend WithEvents lblDéclinaison As System.Windows.Forms.Label
Friend WithEvents cmdHorloge As System.Windows.Forms.Button
End Class
