Partial Class frmHeuresSidérales
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHeuresSidérales))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtDSTBG = New System.Windows.Forms.TextBox()
        Me.CmdQuitter = New System.Windows.Forms.Button()
        Me.lblParamètres = New System.Windows.Forms.Label()
        Me.lblLatitude = New System.Windows.Forms.Label()
        Me.lblLongitude = New System.Windows.Forms.Label()
        Me.lblDéclinaison = New System.Windows.Forms.Label()
        Me.lblStyle = New System.Windows.Forms.Label()
        Me.lblSousStylaire = New System.Windows.Forms.Label()
        Me.lblStyleDroit = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblSDroit = New System.Windows.Forms.Label()
        Me.lblCentre = New System.Windows.Forms.Label()
        Me.txtDSTBH = New System.Windows.Forms.TextBox()
        Me.lblDistanceSDBH = New System.Windows.Forms.Label()
        Me.lblDistanceSDBG = New System.Windows.Forms.Label()
        Me.txtCentreBH = New System.Windows.Forms.TextBox()
        Me.lblCentreBH = New System.Windows.Forms.Label()
        Me.txtCentreBG = New System.Windows.Forms.TextBox()
        Me.lblDistCentreBG = New System.Windows.Forms.Label()
        Me.txtHauteurTab = New System.Windows.Forms.TextBox()
        Me.txtLargeurTab = New System.Windows.Forms.TextBox()
        Me.lblHauteurTable = New System.Windows.Forms.Label()
        Me.lblLargeurTable = New System.Windows.Forms.Label()
        Me.lblCooC = New System.Windows.Forms.Label()
        Me.lblCooSD = New System.Windows.Forms.Label()
        Me.lblInfo1 = New System.Windows.Forms.Label()
        Me.lblInfo2 = New System.Windows.Forms.Label()
        Me.dgSidérales1 = New System.Windows.Forms.DataGridView()
        Me.lblSemestre1 = New System.Windows.Forms.Label()
        Me.cmdCalculer = New System.Windows.Forms.Button()
        Me.cmdImprimer = New System.Windows.Forms.Button()
        Me.lblImg1 = New System.Windows.Forms.Label()
        Me.lblImg2 = New System.Windows.Forms.Label()
        Me.lblImg3 = New System.Windows.Forms.Label()
        Me.lblImg4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblSemestre2 = New System.Windows.Forms.Label()
        Me.dgSidérales2 = New System.Windows.Forms.DataGridView()
        Me.pdlImprim = New System.Windows.Forms.PrintDialog()
        Me.pd_PrintPage = New System.Drawing.Printing.PrintDocument()
        Me.imgPapillon = New System.Windows.Forms.PictureBox()
        Me.imgCad = New System.Windows.Forms.PictureBox()
        Me.cmdCalculerInac = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgSidérales1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSidérales2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPapillon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtDSTBG
        '
        Me.txtDSTBG.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtDSTBG.Enabled = False
        Me.txtDSTBG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDSTBG.Location = New System.Drawing.Point(599, 35)
        Me.txtDSTBG.MaxLength = 6
        Me.txtDSTBG.Name = "txtDSTBG"
        Me.txtDSTBG.Size = New System.Drawing.Size(50, 20)
        Me.txtDSTBG.TabIndex = 11
        Me.txtDSTBG.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CmdQuitter
        '
        Me.CmdQuitter.BackColor = System.Drawing.Color.Red
        Me.CmdQuitter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdQuitter.ForeColor = System.Drawing.Color.Black
        Me.CmdQuitter.Location = New System.Drawing.Point(915, 560)
        Me.CmdQuitter.Name = "CmdQuitter"
        Me.CmdQuitter.Size = New System.Drawing.Size(75, 30)
        Me.CmdQuitter.TabIndex = 0
        Me.CmdQuitter.Text = "Fermer"
        Me.CmdQuitter.UseVisualStyleBackColor = False
        '
        'lblParamètres
        '
        Me.lblParamètres.AutoSize = True
        Me.lblParamètres.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParamètres.ForeColor = System.Drawing.Color.Black
        Me.lblParamètres.Location = New System.Drawing.Point(12, 9)
        Me.lblParamètres.Name = "lblParamètres"
        Me.lblParamètres.Size = New System.Drawing.Size(135, 13)
        Me.lblParamètres.TabIndex = 1
        Me.lblParamètres.Text = "Paramètres du cadran."
        '
        'lblLatitude
        '
        Me.lblLatitude.AutoSize = True
        Me.lblLatitude.Location = New System.Drawing.Point(12, 29)
        Me.lblLatitude.Name = "lblLatitude"
        Me.lblLatitude.Size = New System.Drawing.Size(48, 13)
        Me.lblLatitude.TabIndex = 2
        Me.lblLatitude.Text = "Latitude:"
        '
        'lblLongitude
        '
        Me.lblLongitude.AutoSize = True
        Me.lblLongitude.Location = New System.Drawing.Point(12, 42)
        Me.lblLongitude.Name = "lblLongitude"
        Me.lblLongitude.Size = New System.Drawing.Size(57, 13)
        Me.lblLongitude.TabIndex = 3
        Me.lblLongitude.Text = "Longitude:"
        '
        'lblDéclinaison
        '
        Me.lblDéclinaison.AutoSize = True
        Me.lblDéclinaison.Location = New System.Drawing.Point(12, 55)
        Me.lblDéclinaison.Name = "lblDéclinaison"
        Me.lblDéclinaison.Size = New System.Drawing.Size(65, 13)
        Me.lblDéclinaison.TabIndex = 4
        Me.lblDéclinaison.Text = "Déclinaison:"
        '
        'lblStyle
        '
        Me.lblStyle.AutoSize = True
        Me.lblStyle.Location = New System.Drawing.Point(196, 29)
        Me.lblStyle.Name = "lblStyle"
        Me.lblStyle.Size = New System.Drawing.Size(33, 13)
        Me.lblStyle.TabIndex = 5
        Me.lblStyle.Text = "Style:"
        '
        'lblSousStylaire
        '
        Me.lblSousStylaire.AutoSize = True
        Me.lblSousStylaire.Location = New System.Drawing.Point(196, 42)
        Me.lblSousStylaire.Name = "lblSousStylaire"
        Me.lblSousStylaire.Size = New System.Drawing.Size(69, 13)
        Me.lblSousStylaire.TabIndex = 6
        Me.lblSousStylaire.Text = "Sous stylaire:"
        '
        'lblStyleDroit
        '
        Me.lblStyleDroit.AutoSize = True
        Me.lblStyleDroit.Location = New System.Drawing.Point(196, 55)
        Me.lblStyleDroit.Name = "lblStyleDroit"
        Me.lblStyleDroit.Size = New System.Drawing.Size(56, 13)
        Me.lblStyleDroit.TabIndex = 7
        Me.lblStyleDroit.Text = "Style droit:"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Silver
        Me.GroupBox1.Controls.Add(Me.lblSDroit)
        Me.GroupBox1.Controls.Add(Me.lblCentre)
        Me.GroupBox1.Controls.Add(Me.txtDSTBH)
        Me.GroupBox1.Controls.Add(Me.lblDistanceSDBH)
        Me.GroupBox1.Controls.Add(Me.txtDSTBG)
        Me.GroupBox1.Controls.Add(Me.lblDistanceSDBG)
        Me.GroupBox1.Controls.Add(Me.txtCentreBH)
        Me.GroupBox1.Controls.Add(Me.lblCentreBH)
        Me.GroupBox1.Controls.Add(Me.txtCentreBG)
        Me.GroupBox1.Controls.Add(Me.lblDistCentreBG)
        Me.GroupBox1.Controls.Add(Me.txtHauteurTab)
        Me.GroupBox1.Controls.Add(Me.txtLargeurTab)
        Me.GroupBox1.Controls.Add(Me.lblHauteurTable)
        Me.GroupBox1.Controls.Add(Me.lblLargeurTable)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(341, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(660, 105)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Paramètres du dessin sur la table du cadran."
        '
        'lblSDroit
        '
        Me.lblSDroit.AutoSize = True
        Me.lblSDroit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSDroit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSDroit.Location = New System.Drawing.Point(575, 16)
        Me.lblSDroit.Name = "lblSDroit"
        Me.lblSDroit.Size = New System.Drawing.Size(78, 13)
        Me.lblSDroit.TabIndex = 15
        Me.lblSDroit.Text = "STYLE DROIT"
        '
        'lblCentre
        '
        Me.lblCentre.AutoSize = True
        Me.lblCentre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCentre.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCentre.Location = New System.Drawing.Point(362, 16)
        Me.lblCentre.Name = "lblCentre"
        Me.lblCentre.Size = New System.Drawing.Size(51, 13)
        Me.lblCentre.TabIndex = 14
        Me.lblCentre.Text = "CENTRE"
        '
        'txtDSTBH
        '
        Me.txtDSTBH.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtDSTBH.Enabled = False
        Me.txtDSTBH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDSTBH.Location = New System.Drawing.Point(600, 71)
        Me.txtDSTBH.MaxLength = 6
        Me.txtDSTBH.Name = "txtDSTBH"
        Me.txtDSTBH.Size = New System.Drawing.Size(50, 20)
        Me.txtDSTBH.TabIndex = 13
        Me.txtDSTBH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDistanceSDBH
        '
        Me.lblDistanceSDBH.AutoSize = True
        Me.lblDistanceSDBH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDistanceSDBH.Location = New System.Drawing.Point(445, 65)
        Me.lblDistanceSDBH.Name = "lblDistanceSDBH"
        Me.lblDistanceSDBH.Size = New System.Drawing.Size(138, 26)
        Me.lblDistanceSDBH.TabIndex = 12
        Me.lblDistanceSDBH.Text = "Distance du STYLE DROIT" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "au bord HAUT de la table:"
        '
        'lblDistanceSDBG
        '
        Me.lblDistanceSDBG.AutoSize = True
        Me.lblDistanceSDBG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDistanceSDBG.Location = New System.Drawing.Point(445, 30)
        Me.lblDistanceSDBG.Name = "lblDistanceSDBG"
        Me.lblDistanceSDBG.Size = New System.Drawing.Size(146, 26)
        Me.lblDistanceSDBG.TabIndex = 9
        Me.lblDistanceSDBG.Text = "Distance du STYLE DROIT" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "au bord GAUCHE de la table:" &
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtCentreBH
        '
        Me.txtCentreBH.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtCentreBH.Enabled = False
        Me.txtCentreBH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCentreBH.Location = New System.Drawing.Point(362, 71)
        Me.txtCentreBH.MaxLength = 6
        Me.txtCentreBH.Name = "txtCentreBH"
        Me.txtCentreBH.Size = New System.Drawing.Size(50, 20)
        Me.txtCentreBH.TabIndex = 8
        Me.txtCentreBH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCentreBH
        '
        Me.lblCentreBH.AutoSize = True
        Me.lblCentreBH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCentreBH.Location = New System.Drawing.Point(220, 66)
        Me.lblCentreBH.Name = "lblCentreBH"
        Me.lblCentreBH.Size = New System.Drawing.Size(126, 26)
        Me.lblCentreBH.TabIndex = 7
        Me.lblCentreBH.Text = "Distance du CENTRE au" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bord HAUT de la table:"
        '
        'txtCentreBG
        '
        Me.txtCentreBG.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtCentreBG.Enabled = False
        Me.txtCentreBG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCentreBG.Location = New System.Drawing.Point(362, 35)
        Me.txtCentreBG.MaxLength = 6
        Me.txtCentreBG.Name = "txtCentreBG"
        Me.txtCentreBG.Size = New System.Drawing.Size(50, 20)
        Me.txtCentreBG.TabIndex = 6
        Me.txtCentreBG.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDistCentreBG
        '
        Me.lblDistCentreBG.AutoSize = True
        Me.lblDistCentreBG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDistCentreBG.Location = New System.Drawing.Point(220, 30)
        Me.lblDistCentreBG.Name = "lblDistCentreBG"
        Me.lblDistCentreBG.Size = New System.Drawing.Size(131, 26)
        Me.lblDistCentreBG.TabIndex = 5
        Me.lblDistCentreBG.Text = "Distance du CENTRE au " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bord GAUCHE de la table:"
        '
        'txtHauteurTab
        '
        Me.txtHauteurTab.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtHauteurTab.Enabled = False
        Me.txtHauteurTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHauteurTab.Location = New System.Drawing.Point(128, 64)
        Me.txtHauteurTab.MaxLength = 6
        Me.txtHauteurTab.Name = "txtHauteurTab"
        Me.txtHauteurTab.Size = New System.Drawing.Size(50, 20)
        Me.txtHauteurTab.TabIndex = 4
        Me.txtHauteurTab.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLargeurTab
        '
        Me.txtLargeurTab.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtLargeurTab.Enabled = False
        Me.txtLargeurTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLargeurTab.Location = New System.Drawing.Point(128, 38)
        Me.txtLargeurTab.MaxLength = 6
        Me.txtLargeurTab.Name = "txtLargeurTab"
        Me.txtLargeurTab.Size = New System.Drawing.Size(50, 20)
        Me.txtLargeurTab.TabIndex = 3
        Me.txtLargeurTab.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblHauteurTable
        '
        Me.lblHauteurTable.AutoSize = True
        Me.lblHauteurTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHauteurTable.Location = New System.Drawing.Point(23, 68)
        Me.lblHauteurTable.Name = "lblHauteurTable"
        Me.lblHauteurTable.Size = New System.Drawing.Size(100, 13)
        Me.lblHauteurTable.TabIndex = 1
        Me.lblHauteurTable.Text = "Hauteur de la table:"
        '
        'lblLargeurTable
        '
        Me.lblLargeurTable.AutoSize = True
        Me.lblLargeurTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLargeurTable.Location = New System.Drawing.Point(23, 42)
        Me.lblLargeurTable.Name = "lblLargeurTable"
        Me.lblLargeurTable.Size = New System.Drawing.Size(98, 13)
        Me.lblLargeurTable.TabIndex = 0
        Me.lblLargeurTable.Text = "Largeur de la table:"
        '
        'lblCooC
        '
        Me.lblCooC.AutoSize = True
        Me.lblCooC.Location = New System.Drawing.Point(12, 80)
        Me.lblCooC.Name = "lblCooC"
        Me.lblCooC.Size = New System.Drawing.Size(135, 13)
        Me.lblCooC.TabIndex = 9
        Me.lblCooC.Text = "Coordonnées du CENTRE:"
        '
        'lblCooSD
        '
        Me.lblCooSD.AutoSize = True
        Me.lblCooSD.Location = New System.Drawing.Point(12, 95)
        Me.lblCooSD.Name = "lblCooSD"
        Me.lblCooSD.Size = New System.Drawing.Size(162, 13)
        Me.lblCooSD.TabIndex = 10
        Me.lblCooSD.Text = "Coordonnées du STYLE DROIT:"
        '
        'lblInfo1
        '
        Me.lblInfo1.AutoSize = True
        Me.lblInfo1.ForeColor = System.Drawing.Color.Black
        Me.lblInfo1.Location = New System.Drawing.Point(186, 440)
        Me.lblInfo1.Name = "lblInfo1"
        Me.lblInfo1.Size = New System.Drawing.Size(756, 52)
        Me.lblInfo1.TabIndex = 11
        Me.lblInfo1.Text = resources.GetString("lblInfo1.Text")
        '
        'lblInfo2
        '
        Me.lblInfo2.AutoSize = True
        Me.lblInfo2.ForeColor = System.Drawing.Color.Blue
        Me.lblInfo2.Location = New System.Drawing.Point(186, 533)
        Me.lblInfo2.Name = "lblInfo2"
        Me.lblInfo2.Size = New System.Drawing.Size(364, 13)
        Me.lblInfo2.TabIndex = 12
        Me.lblInfo2.Text = "L'origine des coordonnées  X=0, Y=0,  est l'angle inférieur gauche du cadre."
        '
        'dgSidérales1
        '
        Me.dgSidérales1.AllowUserToAddRows = False
        Me.dgSidérales1.AllowUserToDeleteRows = False
        Me.dgSidérales1.AllowUserToResizeColumns = False
        Me.dgSidérales1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Blue
        Me.dgSidérales1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgSidérales1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgSidérales1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgSidérales1.BackgroundColor = System.Drawing.Color.Gray
        Me.dgSidérales1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgSidérales1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSidérales1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgSidérales1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSidérales1.ColumnHeadersVisible = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSidérales1.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgSidérales1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgSidérales1.EnableHeadersVisualStyles = False
        Me.dgSidérales1.GridColor = System.Drawing.Color.Black
        Me.dgSidérales1.Location = New System.Drawing.Point(12, 145)
        Me.dgSidérales1.MultiSelect = False
        Me.dgSidérales1.Name = "dgSidérales1"
        Me.dgSidérales1.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Red
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSidérales1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgSidérales1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Blue
        Me.dgSidérales1.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgSidérales1.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgSidérales1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgSidérales1.ShowCellErrors = False
        Me.dgSidérales1.ShowCellToolTips = False
        Me.dgSidérales1.ShowEditingIcon = False
        Me.dgSidérales1.ShowRowErrors = False
        Me.dgSidérales1.Size = New System.Drawing.Size(484, 288)
        Me.dgSidérales1.TabIndex = 13
        '
        'lblSemestre1
        '
        Me.lblSemestre1.AutoSize = True
        Me.lblSemestre1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSemestre1.ForeColor = System.Drawing.Color.Blue
        Me.lblSemestre1.Location = New System.Drawing.Point(12, 129)
        Me.lblSemestre1.Name = "lblSemestre1"
        Me.lblSemestre1.Size = New System.Drawing.Size(0, 13)
        Me.lblSemestre1.TabIndex = 14
        '
        'cmdCalculer
        '
        Me.cmdCalculer.BackColor = System.Drawing.Color.Red
        Me.cmdCalculer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculer.Location = New System.Drawing.Point(320, 498)
        Me.cmdCalculer.Name = "cmdCalculer"
        Me.cmdCalculer.Size = New System.Drawing.Size(98, 30)
        Me.cmdCalculer.TabIndex = 16
        Me.cmdCalculer.Text = "Calculer"
        Me.cmdCalculer.UseVisualStyleBackColor = False
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Silver
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.Location = New System.Drawing.Point(320, 552)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(98, 30)
        Me.cmdImprimer.TabIndex = 18
        Me.cmdImprimer.Text = "Imprimer"
        Me.cmdImprimer.UseVisualStyleBackColor = False
        '
        'lblImg1
        '
        Me.lblImg1.AutoSize = True
        Me.lblImg1.ForeColor = System.Drawing.Color.Blue
        Me.lblImg1.Location = New System.Drawing.Point(90, 498)
        Me.lblImg1.Name = "lblImg1"
        Me.lblImg1.Size = New System.Drawing.Size(26, 26)
        Me.lblImg1.TabIndex = 21
        Me.lblImg1.Text = "X=0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Y=0"
        '
        'lblImg2
        '
        Me.lblImg2.AutoSize = True
        Me.lblImg2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImg2.Location = New System.Drawing.Point(64, 478)
        Me.lblImg2.Name = "lblImg2"
        Me.lblImg2.Size = New System.Drawing.Size(36, 14)
        Me.lblImg2.TabIndex = 22
        Me.lblImg2.Text = "2 cm."
        '
        'lblImg3
        '
        Me.lblImg3.AutoSize = True
        Me.lblImg3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImg3.Location = New System.Drawing.Point(123, 534)
        Me.lblImg3.Name = "lblImg3"
        Me.lblImg3.Size = New System.Drawing.Size(36, 14)
        Me.lblImg3.TabIndex = 23
        Me.lblImg3.Text = "2 cm."
        '
        'lblImg4
        '
        Me.lblImg4.AutoSize = True
        Me.lblImg4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImg4.Location = New System.Drawing.Point(80, 544)
        Me.lblImg4.Name = "lblImg4"
        Me.lblImg4.Size = New System.Drawing.Size(40, 14)
        Me.lblImg4.TabIndex = 24
        Me.lblImg4.Text = "Cadre"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(73, 579)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 14)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Table"
        '
        'lblSemestre2
        '
        Me.lblSemestre2.AutoSize = True
        Me.lblSemestre2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSemestre2.ForeColor = System.Drawing.Color.Blue
        Me.lblSemestre2.Location = New System.Drawing.Point(519, 129)
        Me.lblSemestre2.Name = "lblSemestre2"
        Me.lblSemestre2.Size = New System.Drawing.Size(0, 13)
        Me.lblSemestre2.TabIndex = 28
        '
        'dgSidérales2
        '
        Me.dgSidérales2.AllowUserToAddRows = False
        Me.dgSidérales2.AllowUserToDeleteRows = False
        Me.dgSidérales2.AllowUserToResizeColumns = False
        Me.dgSidérales2.AllowUserToResizeRows = False
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Blue
        Me.dgSidérales2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgSidérales2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgSidérales2.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgSidérales2.BackgroundColor = System.Drawing.Color.Gray
        Me.dgSidérales2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgSidérales2.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSidérales2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgSidérales2.ColumnHeadersVisible = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSidérales2.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgSidérales2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgSidérales2.EnableHeadersVisualStyles = False
        Me.dgSidérales2.GridColor = System.Drawing.Color.Black
        Me.dgSidérales2.Location = New System.Drawing.Point(519, 145)
        Me.dgSidérales2.MultiSelect = False
        Me.dgSidérales2.Name = "dgSidérales2"
        Me.dgSidérales2.ReadOnly = True
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Red
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSidérales2.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgSidérales2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.Blue
        Me.dgSidérales2.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgSidérales2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgSidérales2.ShowCellErrors = False
        Me.dgSidérales2.ShowCellToolTips = False
        Me.dgSidérales2.ShowEditingIcon = False
        Me.dgSidérales2.ShowRowErrors = False
        Me.dgSidérales2.Size = New System.Drawing.Size(484, 288)
        Me.dgSidérales2.TabIndex = 29
        '
        'pdlImprim
        '
        Me.pdlImprim.UseEXDialog = True
        '
        'pd_PrintPage
        '
        '
        'imgPapillon
        '
        Me.imgPapillon.Image = My.Resources.Resources.PapillonGrisF
        Me.imgPapillon.Location = New System.Drawing.Point(705, 523)
        Me.imgPapillon.Name = "imgPapillon"
        Me.imgPapillon.Size = New System.Drawing.Size(50, 50)
        Me.imgPapillon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgPapillon.TabIndex = 20
        Me.imgPapillon.TabStop = False
        '
        'imgCad
        '
        Me.imgCad.Image = My.Resources.Resources._19
        Me.imgCad.Location = New System.Drawing.Point(15, 435)
        Me.imgCad.Name = "imgCad"
        Me.imgCad.Size = New System.Drawing.Size(160, 160)
        Me.imgCad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgCad.TabIndex = 15
        Me.imgCad.TabStop = False
        '
        'cmdCalculerInac
        '
        Me.cmdCalculerInac.BackColor = System.Drawing.Color.Lime
        Me.cmdCalculerInac.Enabled = False
        Me.cmdCalculerInac.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculerInac.Location = New System.Drawing.Point(320, 498)
        Me.cmdCalculerInac.Name = "cmdCalculerInac"
        Me.cmdCalculerInac.Size = New System.Drawing.Size(98, 30)
        Me.cmdCalculerInac.TabIndex = 31
        Me.cmdCalculerInac.Text = "Calculer"
        Me.cmdCalculerInac.UseVisualStyleBackColor = False
        Me.cmdCalculerInac.Visible = False
        '
        'frmHeuresSidérales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1015, 606)
        Me.Controls.Add(Me.cmdCalculerInac)
        Me.Controls.Add(Me.dgSidérales2)
        Me.Controls.Add(Me.lblSemestre2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblImg4)
        Me.Controls.Add(Me.lblImg3)
        Me.Controls.Add(Me.lblImg2)
        Me.Controls.Add(Me.lblImg1)
        Me.Controls.Add(Me.imgPapillon)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Controls.Add(Me.cmdCalculer)
        Me.Controls.Add(Me.imgCad)
        Me.Controls.Add(Me.lblSemestre1)
        Me.Controls.Add(Me.dgSidérales1)
        Me.Controls.Add(Me.lblInfo2)
        Me.Controls.Add(Me.lblInfo1)
        Me.Controls.Add(Me.lblCooSD)
        Me.Controls.Add(Me.lblCooC)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblStyleDroit)
        Me.Controls.Add(Me.lblSousStylaire)
        Me.Controls.Add(Me.lblStyle)
        Me.Controls.Add(Me.lblDéclinaison)
        Me.Controls.Add(Me.lblLongitude)
        Me.Controls.Add(Me.lblLatitude)
        Me.Controls.Add(Me.lblParamètres)
        Me.Controls.Add(Me.CmdQuitter)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1031, 645)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1031, 645)
        Me.Name = "frmHeuresSidérales"
        Me.Text = "                                                                                                                                                         HEURES SIDERALES."
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgSidérales1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSidérales2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPapillon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
