<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEquationDuTemps
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEquationDuTemps))
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.cmdCalculer = New System.Windows.Forms.Button()
        Me.cmdImprimer = New System.Windows.Forms.Button()
        Me.imgPapillon = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDate = New System.Windows.Forms.TextBox()
        Me.dgEqt = New System.Windows.Forms.DataGridView()
        Me.cmdAjouter = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCorLat = New System.Windows.Forms.TextBox()
        Me.cmdGraphique = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pd_printPage = New System.Drawing.Printing.PrintDocument()
        Me.cdlImprimer = New System.Windows.Forms.PrintDialog()
        Me.lblCorPlus = New System.Windows.Forms.Label()
        CType(Me.imgPapillon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgEqt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.BackColor = System.Drawing.Color.Red
        Me.cmdFermer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.Location = New System.Drawing.Point(1086, 620)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(75, 30)
        Me.cmdFermer.TabIndex = 0
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = False
        '
        'cmdCalculer
        '
        Me.cmdCalculer.BackColor = System.Drawing.Color.Red
        Me.cmdCalculer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculer.Location = New System.Drawing.Point(523, 620)
        Me.cmdCalculer.Name = "cmdCalculer"
        Me.cmdCalculer.Size = New System.Drawing.Size(75, 30)
        Me.cmdCalculer.TabIndex = 1
        Me.cmdCalculer.Text = "Calculer"
        Me.cmdCalculer.UseVisualStyleBackColor = False
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Silver
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.Location = New System.Drawing.Point(966, 620)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(75, 30)
        Me.cmdImprimer.TabIndex = 2
        Me.cmdImprimer.Text = "Imprimer"
        Me.cmdImprimer.UseVisualStyleBackColor = False
        '
        'imgPapillon
        '
        Me.imgPapillon.Image = Global.RenbeFen.My.Resources.Resources.PapillonGrisC1
        Me.imgPapillon.Location = New System.Drawing.Point(1048, 620)
        Me.imgPapillon.Name = "imgPapillon"
        Me.imgPapillon.Size = New System.Drawing.Size(32, 32)
        Me.imgPapillon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgPapillon.TabIndex = 3
        Me.imgPapillon.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(251, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Valeurs données pour  12h.UT  de l'année:"
        '
        'txtDate
        '
        Me.txtDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDate.Location = New System.Drawing.Point(280, 20)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(50, 13)
        Me.txtDate.TabIndex = 5
        Me.txtDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgEqt
        '
        Me.dgEqt.AllowUserToAddRows = False
        Me.dgEqt.AllowUserToDeleteRows = False
        Me.dgEqt.AllowUserToResizeColumns = False
        Me.dgEqt.AllowUserToResizeRows = False
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.Black
        Me.dgEqt.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle14
        Me.dgEqt.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgEqt.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgEqt.BackgroundColor = System.Drawing.Color.Gray
        Me.dgEqt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgEqt.CausesValidation = False
        Me.dgEqt.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.dgEqt.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.NullValue = Nothing
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.Color.Black
        Me.dgEqt.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgEqt.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgEqt.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgEqt.EnableHeadersVisualStyles = False
        Me.dgEqt.GridColor = System.Drawing.Color.Black
        Me.dgEqt.Location = New System.Drawing.Point(5, 55)
        Me.dgEqt.MultiSelect = False
        Me.dgEqt.Name = "dgEqt"
        Me.dgEqt.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        Me.dgEqt.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgEqt.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        Me.dgEqt.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgEqt.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgEqt.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgEqt.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.dgEqt.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgEqt.ShowCellErrors = False
        Me.dgEqt.ShowCellToolTips = False
        Me.dgEqt.ShowEditingIcon = False
        Me.dgEqt.ShowRowErrors = False
        Me.dgEqt.Size = New System.Drawing.Size(1156, 552)
        Me.dgEqt.TabIndex = 6
        Me.dgEqt.TabStop = False
        '
        'cmdAjouter
        '
        Me.cmdAjouter.BackColor = System.Drawing.Color.Silver
        Me.cmdAjouter.Enabled = False
        Me.cmdAjouter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAjouter.ForeColor = System.Drawing.Color.Black
        Me.cmdAjouter.Location = New System.Drawing.Point(616, 620)
        Me.cmdAjouter.Name = "cmdAjouter"
        Me.cmdAjouter.Size = New System.Drawing.Size(234, 30)
        Me.cmdAjouter.TabIndex = 7
        Me.cmdAjouter.Text = "Ajouter la correction de longitude"
        Me.cmdAjouter.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(531, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(172, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Valeur temps de la longitude:"
        '
        'txtCorLat
        '
        Me.txtCorLat.BackColor = System.Drawing.Color.Blue
        Me.txtCorLat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCorLat.ForeColor = System.Drawing.Color.Yellow
        Me.txtCorLat.Location = New System.Drawing.Point(705, 16)
        Me.txtCorLat.Name = "txtCorLat"
        Me.txtCorLat.Size = New System.Drawing.Size(100, 20)
        Me.txtCorLat.TabIndex = 9
        Me.txtCorLat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdGraphique
        '
        Me.cmdGraphique.BackColor = System.Drawing.Color.Silver
        Me.cmdGraphique.Enabled = False
        Me.cmdGraphique.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGraphique.Location = New System.Drawing.Point(868, 620)
        Me.cmdGraphique.Name = "cmdGraphique"
        Me.cmdGraphique.Size = New System.Drawing.Size(80, 30)
        Me.cmdGraphique.TabIndex = 10
        Me.cmdGraphique.Text = "Graphique"
        Me.cmdGraphique.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(808, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(328, 26)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Dans le fuseau horaire de GREENWICH, lorsque cette valeur  ne" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dépasse pas + - 15 mn. on" & " peut l'ajouter au graphique de correction."
        '
        'pd_printPage
        '
        '
        'cdlImprimer
        '
        Me.cdlImprimer.AllowPrintToFile = False
        Me.cdlImprimer.ShowNetwork = False
        Me.cdlImprimer.UseEXDialog = True
        '
        'lblCorPlus
        '
        Me.lblCorPlus.AutoSize = True
        Me.lblCorPlus.Enabled = False
        Me.lblCorPlus.ForeColor = System.Drawing.Color.Blue
        Me.lblCorPlus.Location = New System.Drawing.Point(24, 35)
        Me.lblCorPlus.Name = "lblCorPlus"
        Me.lblCorPlus.Size = New System.Drawing.Size(157, 13)
        Me.lblCorPlus.TabIndex = 13
        Me.lblCorPlus.Text = "Correction de longitude ajoutée."
        Me.lblCorPlus.Visible = False
        '
        'frmEquationDuTemps
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1167, 663)
        Me.Controls.Add(Me.lblCorPlus)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmdGraphique)
        Me.Controls.Add(Me.txtCorLat)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdAjouter)
        Me.Controls.Add(Me.dgEqt)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.imgPapillon)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Controls.Add(Me.cmdCalculer)
        Me.Controls.Add(Me.cmdFermer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1183, 712)
        Me.MinimumSize = New System.Drawing.Size(1085, 702)
        Me.Name = "frmEquationDuTemps"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "                                                                                                                                                                 Table de l'équation du temps"
        Me.TopMost = True
        CType(Me.imgPapillon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgEqt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdFermer As Button
    Friend WithEvents cmdCalculer As Button
    Friend WithEvents cmdImprimer As Button
    Friend WithEvents imgPapillon As PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtDate As TextBox
    Friend WithEvents cmdAjouter As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtCorLat As TextBox
    Friend WithEvents cmdGraphique As Button
    Friend WithEvents dgEqt As DataGridView
    Friend WithEvents Label4 As Label
    Friend WithEvents pd_printPage As Printing.PrintDocument
    Friend WithEvents cdlImprimer As PrintDialog
    Friend WithEvents lblCorPlus As Label
End Class
