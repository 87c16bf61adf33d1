Partial Class frmAnniversaire
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnniversaire))
        Me.cmdQuitter = New System.Windows.Forms.Button()
        Me.cmdCalculer = New System.Windows.Forms.Button()
        Me.cmbMois = New System.Windows.Forms.ComboBox()
        Me.cmbJours = New System.Windows.Forms.ComboBox()
        Me.cmdImprimer = New System.Windows.Forms.Button()
        Me.dgvGrilleAn1 = New System.Windows.Forms.DataGridView()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblOption = New System.Windows.Forms.Label()
        Me.lblDérouler = New System.Windows.Forms.Label()
        Me.lblAniLati = New System.Windows.Forms.Label()
        Me.lblAnilong = New System.Windows.Forms.Label()
        Me.lblAniDécli = New System.Windows.Forms.Label()
        Me.lblAniStyle = New System.Windows.Forms.Label()
        Me.LblAvertissement = New System.Windows.Forms.Label()
        Me.dgvGrilleAn2 = New System.Windows.Forms.DataGridView()
        Me.pdlImprim = New System.Windows.Forms.PrintDialog()
        Me.pd_PrintPage = New System.Drawing.Printing.PrintDocument()
        Me.lblAniSousStylaire = New System.Windows.Forms.Label()
        Me.lblAniStyleDroit = New System.Windows.Forms.Label()
        Me.lblAngleType = New System.Windows.Forms.Label()
        Me.lblInaaccessible = New System.Windows.Forms.Label()
        CType(Me.dgvGrilleAn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGrilleAn2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdQuitter
        '
        Me.cmdQuitter.BackColor = System.Drawing.Color.Red
        Me.cmdQuitter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitter.Location = New System.Drawing.Point(658, 537)
        Me.cmdQuitter.Name = "cmdQuitter"
        Me.cmdQuitter.Size = New System.Drawing.Size(75, 31)
        Me.cmdQuitter.TabIndex = 0
        Me.cmdQuitter.Text = "Fermer"
        Me.cmdQuitter.UseVisualStyleBackColor = False
        '
        'cmdCalculer
        '
        Me.cmdCalculer.BackColor = System.Drawing.Color.Red
        Me.cmdCalculer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculer.Location = New System.Drawing.Point(578, 500)
        Me.cmdCalculer.Name = "cmdCalculer"
        Me.cmdCalculer.Size = New System.Drawing.Size(75, 31)
        Me.cmdCalculer.TabIndex = 1
        Me.cmdCalculer.Text = "Calculer"
        Me.cmdCalculer.UseVisualStyleBackColor = False
        '
        'cmbMois
        '
        Me.cmbMois.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMois.FormattingEnabled = True
        Me.cmbMois.Items.AddRange(New Object() {"Janvier", "Février", "Mars", "Avril", "Mai", "Juin", "Juillet", "Août", "Septembre", "Octobre", "Novembre", "Décembre"})
        Me.cmbMois.Location = New System.Drawing.Point(633, 43)
        Me.cmbMois.MaxDropDownItems = 12
        Me.cmbMois.Name = "cmbMois"
        Me.cmbMois.Size = New System.Drawing.Size(99, 24)
        Me.cmbMois.TabIndex = 4
        Me.cmbMois.Text = "Mois"
        '
        'cmbJours
        '
        Me.cmbJours.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbJours.FormattingEnabled = True
        Me.cmbJours.IntegralHeight = False
        Me.cmbJours.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbJours.Location = New System.Drawing.Point(576, 43)
        Me.cmbJours.MaxDropDownItems = 31
        Me.cmbJours.Name = "cmbJours"
        Me.cmbJours.Size = New System.Drawing.Size(50, 24)
        Me.cmbJours.TabIndex = 5
        Me.cmbJours.Text = "Jour"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.Location = New System.Drawing.Point(657, 500)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(75, 31)
        Me.cmdImprimer.TabIndex = 6
        Me.cmdImprimer.Text = "Imprimer"
        Me.cmdImprimer.UseVisualStyleBackColor = True
        '
        'dgvGrilleAn1
        '
        Me.dgvGrilleAn1.AllowUserToAddRows = False
        Me.dgvGrilleAn1.AllowUserToDeleteRows = False
        Me.dgvGrilleAn1.AllowUserToResizeColumns = False
        Me.dgvGrilleAn1.AllowUserToResizeRows = False
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvGrilleAn1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle20
        Me.dgvGrilleAn1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvGrilleAn1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvGrilleAn1.BackgroundColor = System.Drawing.Color.Gray
        Me.dgvGrilleAn1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvGrilleAn1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGrilleAn1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.dgvGrilleAn1.ColumnHeadersVisible = False
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGrilleAn1.DefaultCellStyle = DataGridViewCellStyle22
        Me.dgvGrilleAn1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvGrilleAn1.EnableHeadersVisualStyles = False
        Me.dgvGrilleAn1.GridColor = System.Drawing.Color.Black
        Me.dgvGrilleAn1.Location = New System.Drawing.Point(12, 42)
        Me.dgvGrilleAn1.MultiSelect = False
        Me.dgvGrilleAn1.Name = "dgvGrilleAn1"
        Me.dgvGrilleAn1.ReadOnly = True
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle23.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGrilleAn1.RowHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.dgvGrilleAn1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle24.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvGrilleAn1.RowsDefaultCellStyle = DataGridViewCellStyle24
        Me.dgvGrilleAn1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvGrilleAn1.ShowCellErrors = False
        Me.dgvGrilleAn1.ShowCellToolTips = False
        Me.dgvGrilleAn1.ShowEditingIcon = False
        Me.dgvGrilleAn1.ShowRowErrors = False
        Me.dgvGrilleAn1.Size = New System.Drawing.Size(539, 535)
        Me.dgvGrilleAn1.TabIndex = 7
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.RenbeFen.My.Resources.Resources.PapillonGrisC1
        Me.PictureBox1.Location = New System.Drawing.Point(638, 420)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(49, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'lblOption
        '
        Me.lblOption.AutoSize = True
        Me.lblOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOption.ForeColor = System.Drawing.Color.Black
        Me.lblOption.Location = New System.Drawing.Point(12, 8)
        Me.lblOption.Name = "lblOption"
        Me.lblOption.Size = New System.Drawing.Size(0, 13)
        Me.lblOption.TabIndex = 12
        Me.lblOption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDérouler
        '
        Me.lblDérouler.AutoSize = True
        Me.lblDérouler.ForeColor = System.Drawing.Color.Blue
        Me.lblDérouler.Location = New System.Drawing.Point(587, 72)
        Me.lblDérouler.Name = "lblDérouler"
        Me.lblDérouler.Size = New System.Drawing.Size(139, 26)
        Me.lblDérouler.TabIndex = 13
        Me.lblDérouler.Text = "Dérouler les listes ci-dessus " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "       et choisir une date."
        '
        'lblAniLati
        '
        Me.lblAniLati.AutoSize = True
        Me.lblAniLati.Location = New System.Drawing.Point(575, 195)
        Me.lblAniLati.Name = "lblAniLati"
        Me.lblAniLati.Size = New System.Drawing.Size(51, 13)
        Me.lblAniLati.TabIndex = 14
        Me.lblAniLati.Text = "Latitude: "
        '
        'lblAnilong
        '
        Me.lblAnilong.AutoSize = True
        Me.lblAnilong.Location = New System.Drawing.Point(575, 210)
        Me.lblAnilong.Name = "lblAnilong"
        Me.lblAnilong.Size = New System.Drawing.Size(60, 13)
        Me.lblAnilong.TabIndex = 15
        Me.lblAnilong.Text = "Longitude: "
        '
        'lblAniDécli
        '
        Me.lblAniDécli.AutoSize = True
        Me.lblAniDécli.Location = New System.Drawing.Point(575, 226)
        Me.lblAniDécli.Name = "lblAniDécli"
        Me.lblAniDécli.Size = New System.Drawing.Size(68, 13)
        Me.lblAniDécli.TabIndex = 16
        Me.lblAniDécli.Text = "Déclinaison: "
        '
        'lblAniStyle
        '
        Me.lblAniStyle.AutoSize = True
        Me.lblAniStyle.Location = New System.Drawing.Point(575, 270)
        Me.lblAniStyle.Name = "lblAniStyle"
        Me.lblAniStyle.Size = New System.Drawing.Size(36, 13)
        Me.lblAniStyle.TabIndex = 17
        Me.lblAniStyle.Text = "Style: "
        '
        'LblAvertissement
        '
        Me.LblAvertissement.AutoSize = True
        Me.LblAvertissement.ForeColor = System.Drawing.Color.Blue
        Me.LblAvertissement.Location = New System.Drawing.Point(5, 26)
        Me.LblAvertissement.Name = "LblAvertissement"
        Me.LblAvertissement.Size = New System.Drawing.Size(0, 13)
        Me.LblAvertissement.TabIndex = 19
        '
        'dgvGrilleAn2
        '
        Me.dgvGrilleAn2.AllowUserToAddRows = False
        Me.dgvGrilleAn2.AllowUserToDeleteRows = False
        Me.dgvGrilleAn2.AllowUserToResizeColumns = False
        Me.dgvGrilleAn2.AllowUserToResizeRows = False
        Me.dgvGrilleAn2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvGrilleAn2.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvGrilleAn2.BackgroundColor = System.Drawing.Color.Gray
        Me.dgvGrilleAn2.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle25.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGrilleAn2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.dgvGrilleAn2.ColumnHeadersVisible = False
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle26.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGrilleAn2.DefaultCellStyle = DataGridViewCellStyle26
        Me.dgvGrilleAn2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvGrilleAn2.EnableHeadersVisualStyles = False
        Me.dgvGrilleAn2.GridColor = System.Drawing.Color.Black
        Me.dgvGrilleAn2.Location = New System.Drawing.Point(12, 42)
        Me.dgvGrilleAn2.MultiSelect = False
        Me.dgvGrilleAn2.Name = "dgvGrilleAn2"
        Me.dgvGrilleAn2.ReadOnly = True
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle27.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGrilleAn2.RowHeadersDefaultCellStyle = DataGridViewCellStyle27
        Me.dgvGrilleAn2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle28.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvGrilleAn2.RowsDefaultCellStyle = DataGridViewCellStyle28
        Me.dgvGrilleAn2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvGrilleAn2.ShowCellErrors = False
        Me.dgvGrilleAn2.ShowCellToolTips = False
        Me.dgvGrilleAn2.ShowEditingIcon = False
        Me.dgvGrilleAn2.ShowRowErrors = False
        Me.dgvGrilleAn2.Size = New System.Drawing.Size(520, 21)
        Me.dgvGrilleAn2.TabIndex = 20
        '
        'pdlImprim
        '
        Me.pdlImprim.UseEXDialog = True
        '
        'pd_PrintPage
        '
        '
        'lblAniSousStylaire
        '
        Me.lblAniSousStylaire.AutoSize = True
        Me.lblAniSousStylaire.Location = New System.Drawing.Point(575, 285)
        Me.lblAniSousStylaire.Name = "lblAniSousStylaire"
        Me.lblAniSousStylaire.Size = New System.Drawing.Size(72, 13)
        Me.lblAniSousStylaire.TabIndex = 22
        Me.lblAniSousStylaire.Text = "Sous stylaire: "
        '
        'lblAniStyleDroit
        '
        Me.lblAniStyleDroit.AutoSize = True
        Me.lblAniStyleDroit.Location = New System.Drawing.Point(575, 300)
        Me.lblAniStyleDroit.Name = "lblAniStyleDroit"
        Me.lblAniStyleDroit.Size = New System.Drawing.Size(59, 13)
        Me.lblAniStyleDroit.TabIndex = 23
        Me.lblAniStyleDroit.Text = "Style droit: "
        '
        'lblAngleType
        '
        Me.lblAngleType.AutoSize = True
        Me.lblAngleType.ForeColor = System.Drawing.Color.Black
        Me.lblAngleType.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAngleType.Location = New System.Drawing.Point(246, 13)
        Me.lblAngleType.Name = "lblAngleType"
        Me.lblAngleType.Size = New System.Drawing.Size(0, 13)
        Me.lblAngleType.TabIndex = 24
        Me.lblAngleType.Visible = False
        '
        'lblInaaccessible
        '
        Me.lblInaaccessible.AutoSize = True
        Me.lblInaaccessible.Location = New System.Drawing.Point(292, 8)
        Me.lblInaaccessible.Name = "lblInaaccessible"
        Me.lblInaaccessible.Size = New System.Drawing.Size(147, 13)
        Me.lblInaaccessible.TabIndex = 25
        Me.lblInaaccessible.Text = "Cadran à centre inaccessible."
        Me.lblInaaccessible.Visible = False
        '
        'frmAnniversaire
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(754, 589)
        Me.Controls.Add(Me.lblInaaccessible)
        Me.Controls.Add(Me.lblAngleType)
        Me.Controls.Add(Me.lblAniStyleDroit)
        Me.Controls.Add(Me.lblAniSousStylaire)
        Me.Controls.Add(Me.dgvGrilleAn2)
        Me.Controls.Add(Me.LblAvertissement)
        Me.Controls.Add(Me.lblAniStyle)
        Me.Controls.Add(Me.lblAniDécli)
        Me.Controls.Add(Me.lblAnilong)
        Me.Controls.Add(Me.lblAniLati)
        Me.Controls.Add(Me.lblDérouler)
        Me.Controls.Add(Me.lblOption)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.dgvGrilleAn1)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Controls.Add(Me.cmbJours)
        Me.Controls.Add(Me.cmbMois)
        Me.Controls.Add(Me.cmdCalculer)
        Me.Controls.Add(Me.cmdQuitter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAnniversaire"
        Me.Text = "                                                                                     Calcul d'une courbe anniversaire."
        Me.TopMost = True
        CType(Me.dgvGrilleAn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGrilleAn2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdQuitter As System.Windows.Forms.Button
    Friend WithEvents cmdCalculer As System.Windows.Forms.Button
    Friend WithEvents cmbMois As System.Windows.Forms.ComboBox
    Friend WithEvents cmbJours As System.Windows.Forms.ComboBox
    Friend WithEvents cmdImprimer As System.Windows.Forms.Button
    Friend WithEvents dgvGrilleAn1 As System.Windows.Forms.DataGridView
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblOption As System.Windows.Forms.Label
    Friend WithEvents lblDérouler As System.Windows.Forms.Label
    Friend WithEvents lblAniLati As System.Windows.Forms.Label
    Friend WithEvents lblAnilong As System.Windows.Forms.Label
    Friend WithEvents lblAniDécli As System.Windows.Forms.Label
    Friend WithEvents lblAniStyle As System.Windows.Forms.Label
    Friend WithEvents LblAvertissement As System.Windows.Forms.Label
    Friend WithEvents dgvGrilleAn2 As System.Windows.Forms.DataGridView
    Friend WithEvents pdlImprim As System.Windows.Forms.PrintDialog
    Friend WithEvents pd_PrintPage As System.Drawing.Printing.PrintDocument


End Class
