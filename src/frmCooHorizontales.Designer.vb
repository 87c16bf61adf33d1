Partial Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCooHorizontales))
        Me.cmdQuitter = New System.Windows.Forms.Button()
        Me.lblLatitude = New System.Windows.Forms.Label()
        Me.lblLongitude = New System.Windows.Forms.Label()
        Me.lblDéclinaison = New System.Windows.Forms.Label()
        Me.lblStyle = New System.Windows.Forms.Label()
        Me.lblSousStylaire = New System.Windows.Forms.Label()
        Me.lblStyleDroit = New System.Windows.Forms.Label()
        Me.lblAziHt = New System.Windows.Forms.Label()
        Me.dgAziHt = New System.Windows.Forms.DataGridView()
        Me.optXYCentre = New System.Windows.Forms.RadioButton()
        Me.optXYStyleDroit = New System.Windows.Forms.RadioButton()
        Me.cmdCalculAZi = New System.Windows.Forms.Button()
        Me.cmdImprimerAzimut = New System.Windows.Forms.Button()
        Me.LblParamètres = New System.Windows.Forms.Label()
        Me.LblChoisir = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblRappel = New System.Windows.Forms.Label()
        Me.txtDistHautTab = New System.Windows.Forms.TextBox()
        Me.txtDistBGauche = New System.Windows.Forms.TextBox()
        Me.txtHauteurTab = New System.Windows.Forms.TextBox()
        Me.txtLargeurTab = New System.Windows.Forms.TextBox()
        Me.lblDistBordHaut = New System.Windows.Forms.Label()
        Me.lblDistBordGauche = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLargeur = New System.Windows.Forms.Label()
        Me.gbLimites = New System.Windows.Forms.GroupBox()
        Me.txtLimitHt = New System.Windows.Forms.TextBox()
        Me.txtLimitAzi = New System.Windows.Forms.TextBox()
        Me.lblLimitHt = New System.Windows.Forms.Label()
        Me.lblLimitAzi = New System.Windows.Forms.Label()
        Me.cmdCalculHt = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pdlImprim = New System.Windows.Forms.PrintDialog()
        Me.pd_PrintPage = New System.Drawing.Printing.PrintDocument()
        Me.lblCentreInac = New System.Windows.Forms.Label()
        Me.lblCadInacSD = New System.Windows.Forms.Label()
        Me.lblC = New System.Windows.Forms.Label()
        Me.lblCD = New System.Windows.Forms.Label()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.cmdImprimerHauteurs = New System.Windows.Forms.Button()
        Me.lblEpure = New System.Windows.Forms.Label()
        CType(Me.dgAziHt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.gbLimites.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdQuitter
        '
        Me.cmdQuitter.BackColor = System.Drawing.Color.Red
        Me.cmdQuitter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitter.Location = New System.Drawing.Point(952, 614)
        Me.cmdQuitter.Name = "cmdQuitter"
        Me.cmdQuitter.Size = New System.Drawing.Size(75, 33)
        Me.cmdQuitter.TabIndex = 0
        Me.cmdQuitter.Text = "Fermer"
        Me.cmdQuitter.UseVisualStyleBackColor = False
        '
        'lblLatitude
        '
        Me.lblLatitude.AutoSize = True
        Me.lblLatitude.Location = New System.Drawing.Point(12, 29)
        Me.lblLatitude.Name = "lblLatitude"
        Me.lblLatitude.Size = New System.Drawing.Size(51, 13)
        Me.lblLatitude.TabIndex = 1
        Me.lblLatitude.Text = "Latitude: "
        '
        'lblLongitude
        '
        Me.lblLongitude.AutoSize = True
        Me.lblLongitude.Location = New System.Drawing.Point(12, 42)
        Me.lblLongitude.Name = "lblLongitude"
        Me.lblLongitude.Size = New System.Drawing.Size(60, 13)
        Me.lblLongitude.TabIndex = 2
        Me.lblLongitude.Text = "Longitude: "
        '
        'lblDéclinaison
        '
        Me.lblDéclinaison.AutoSize = True
        Me.lblDéclinaison.Location = New System.Drawing.Point(12, 55)
        Me.lblDéclinaison.Name = "lblDéclinaison"
        Me.lblDéclinaison.Size = New System.Drawing.Size(68, 13)
        Me.lblDéclinaison.TabIndex = 3
        Me.lblDéclinaison.Text = "Déclinaison: "
        '
        'lblStyle
        '
        Me.lblStyle.AutoSize = True
        Me.lblStyle.Location = New System.Drawing.Point(196, 29)
        Me.lblStyle.Name = "lblStyle"
        Me.lblStyle.Size = New System.Drawing.Size(36, 13)
        Me.lblStyle.TabIndex = 4
        Me.lblStyle.Text = "Style: "
        '
        'lblSousStylaire
        '
        Me.lblSousStylaire.AutoSize = True
        Me.lblSousStylaire.Location = New System.Drawing.Point(196, 42)
        Me.lblSousStylaire.Name = "lblSousStylaire"
        Me.lblSousStylaire.Size = New System.Drawing.Size(72, 13)
        Me.lblSousStylaire.TabIndex = 5
        Me.lblSousStylaire.Text = "Sous stylaire: "
        '
        'lblStyleDroit
        '
        Me.lblStyleDroit.AutoSize = True
        Me.lblStyleDroit.Location = New System.Drawing.Point(196, 55)
        Me.lblStyleDroit.Name = "lblStyleDroit"
        Me.lblStyleDroit.Size = New System.Drawing.Size(59, 13)
        Me.lblStyleDroit.TabIndex = 6
        Me.lblStyleDroit.Text = "Style droit: "
        '
        'lblAziHt
        '
        Me.lblAziHt.AutoSize = True
        Me.lblAziHt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAziHt.ForeColor = System.Drawing.Color.Blue
        Me.lblAziHt.Location = New System.Drawing.Point(15, 149)
        Me.lblAziHt.Name = "lblAziHt"
        Me.lblAziHt.Size = New System.Drawing.Size(0, 16)
        Me.lblAziHt.TabIndex = 7
        '
        'dgAziHt
        '
        Me.dgAziHt.AllowUserToAddRows = False
        Me.dgAziHt.AllowUserToDeleteRows = False
        Me.dgAziHt.AllowUserToResizeColumns = False
        Me.dgAziHt.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Blue
        Me.dgAziHt.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgAziHt.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgAziHt.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgAziHt.BackgroundColor = System.Drawing.Color.Gray
        Me.dgAziHt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgAziHt.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.NullValue = Nothing
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgAziHt.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgAziHt.ColumnHeadersVisible = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAziHt.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgAziHt.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgAziHt.EnableHeadersVisualStyles = False
        Me.dgAziHt.GridColor = System.Drawing.Color.Black
        Me.dgAziHt.Location = New System.Drawing.Point(15, 168)
        Me.dgAziHt.MultiSelect = False
        Me.dgAziHt.Name = "dgAziHt"
        Me.dgAziHt.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Red
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgAziHt.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgAziHt.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Blue
        Me.dgAziHt.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgAziHt.ShowCellErrors = False
        Me.dgAziHt.ShowCellToolTips = False
        Me.dgAziHt.ShowEditingIcon = False
        Me.dgAziHt.ShowRowErrors = False
        Me.dgAziHt.Size = New System.Drawing.Size(1008, 436)
        Me.dgAziHt.TabIndex = 9
        Me.dgAziHt.TabStop = False
        '
        'optXYCentre
        '
        Me.optXYCentre.AutoSize = True
        Me.optXYCentre.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optXYCentre.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optXYCentre.Location = New System.Drawing.Point(15, 125)
        Me.optXYCentre.Name = "optXYCentre"
        Me.optXYCentre.Size = New System.Drawing.Size(220, 19)
        Me.optXYCentre.TabIndex = 11
        Me.optXYCentre.Text = "X=0, Y=0 sur le CENTRE du cadran."
        Me.optXYCentre.UseVisualStyleBackColor = True
        '
        'optXYStyleDroit
        '
        Me.optXYStyleDroit.AutoSize = True
        Me.optXYStyleDroit.BackColor = System.Drawing.Color.Silver
        Me.optXYStyleDroit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optXYStyleDroit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optXYStyleDroit.Location = New System.Drawing.Point(15, 106)
        Me.optXYStyleDroit.Name = "optXYStyleDroit"
        Me.optXYStyleDroit.Size = New System.Drawing.Size(190, 19)
        Me.optXYStyleDroit.TabIndex = 12
        Me.optXYStyleDroit.Text = "X=0, Y=0 sur le STYLE DROIT."
        Me.optXYStyleDroit.UseVisualStyleBackColor = False
        '
        'cmdCalculAZi
        '
        Me.cmdCalculAZi.BackColor = System.Drawing.Color.Red
        Me.cmdCalculAZi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculAZi.Location = New System.Drawing.Point(12, 614)
        Me.cmdCalculAZi.Name = "cmdCalculAZi"
        Me.cmdCalculAZi.Size = New System.Drawing.Size(200, 33)
        Me.cmdCalculAZi.TabIndex = 13
        Me.cmdCalculAZi.Text = "Calculer les droites d'azimuts"
        Me.cmdCalculAZi.UseVisualStyleBackColor = False
        '
        'cmdImprimerAzimut
        '
        Me.cmdImprimerAzimut.BackColor = System.Drawing.Color.Silver
        Me.cmdImprimerAzimut.Enabled = False
        Me.cmdImprimerAzimut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimerAzimut.Location = New System.Drawing.Point(220, 614)
        Me.cmdImprimerAzimut.Name = "cmdImprimerAzimut"
        Me.cmdImprimerAzimut.Size = New System.Drawing.Size(120, 33)
        Me.cmdImprimerAzimut.TabIndex = 14
        Me.cmdImprimerAzimut.Text = "Imprimer azimuts"
        Me.cmdImprimerAzimut.UseVisualStyleBackColor = False
        '
        'LblParamètres
        '
        Me.LblParamètres.AutoSize = True
        Me.LblParamètres.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblParamètres.Location = New System.Drawing.Point(12, 9)
        Me.LblParamètres.Name = "LblParamètres"
        Me.LblParamètres.Size = New System.Drawing.Size(135, 13)
        Me.LblParamètres.TabIndex = 16
        Me.LblParamètres.Text = "Paramètres du cadran."
        '
        'LblChoisir
        '
        Me.LblChoisir.AutoSize = True
        Me.LblChoisir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblChoisir.Location = New System.Drawing.Point(12, 90)
        Me.LblChoisir.Name = "LblChoisir"
        Me.LblChoisir.Size = New System.Drawing.Size(323, 15)
        Me.LblChoisir.TabIndex = 17
        Me.LblChoisir.Text = "Choisir l'origine des coordonnées rectangulaires."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblRappel)
        Me.GroupBox1.Controls.Add(Me.txtDistHautTab)
        Me.GroupBox1.Controls.Add(Me.txtDistBGauche)
        Me.GroupBox1.Controls.Add(Me.txtHauteurTab)
        Me.GroupBox1.Controls.Add(Me.txtLargeurTab)
        Me.GroupBox1.Controls.Add(Me.lblDistBordHaut)
        Me.GroupBox1.Controls.Add(Me.lblDistBordGauche)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblLargeur)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(350, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(671, 79)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Paramètres du dessin sur la table du cadran."
        '
        'lblRappel
        '
        Me.lblRappel.AutoSize = True
        Me.lblRappel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRappel.ForeColor = System.Drawing.Color.Blue
        Me.lblRappel.Location = New System.Drawing.Point(320, 12)
        Me.lblRappel.Name = "lblRappel"
        Me.lblRappel.Size = New System.Drawing.Size(7, 13)
        Me.lblRappel.TabIndex = 8
        Me.lblRappel.Text = vbCrLf
        '
        'txtDistHautTab
        '
        Me.txtDistHautTab.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtDistHautTab.Enabled = False
        Me.txtDistHautTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDistHautTab.Location = New System.Drawing.Point(580, 45)
        Me.txtDistHautTab.MaxLength = 6
        Me.txtDistHautTab.Name = "txtDistHautTab"
        Me.txtDistHautTab.Size = New System.Drawing.Size(77, 20)
        Me.txtDistHautTab.TabIndex = 7
        Me.txtDistHautTab.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDistBGauche
        '
        Me.txtDistBGauche.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtDistBGauche.Enabled = False
        Me.txtDistBGauche.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDistBGauche.Location = New System.Drawing.Point(360, 45)
        Me.txtDistBGauche.MaxLength = 6
        Me.txtDistBGauche.Name = "txtDistBGauche"
        Me.txtDistBGauche.Size = New System.Drawing.Size(77, 20)
        Me.txtDistBGauche.TabIndex = 6
        Me.txtDistBGauche.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtHauteurTab
        '
        Me.txtHauteurTab.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtHauteurTab.Enabled = False
        Me.txtHauteurTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHauteurTab.Location = New System.Drawing.Point(108, 46)
        Me.txtHauteurTab.MaxLength = 5
        Me.txtHauteurTab.Name = "txtHauteurTab"
        Me.txtHauteurTab.Size = New System.Drawing.Size(77, 20)
        Me.txtHauteurTab.TabIndex = 5
        Me.txtHauteurTab.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLargeurTab
        '
        Me.txtLargeurTab.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtLargeurTab.Enabled = False
        Me.txtLargeurTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLargeurTab.Location = New System.Drawing.Point(108, 20)
        Me.txtLargeurTab.MaxLength = 5
        Me.txtLargeurTab.Name = "txtLargeurTab"
        Me.txtLargeurTab.Size = New System.Drawing.Size(77, 20)
        Me.txtLargeurTab.TabIndex = 4
        Me.txtLargeurTab.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDistBordHaut
        '
        Me.lblDistBordHaut.AutoSize = True
        Me.lblDistBordHaut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDistBordHaut.Location = New System.Drawing.Point(465, 28)
        Me.lblDistBordHaut.Name = "lblDistBordHaut"
        Me.lblDistBordHaut.Size = New System.Drawing.Size(116, 39)
        Me.lblDistBordHaut.TabIndex = 3
        Me.lblDistBordHaut.Text = "Distance de l'origine " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "des coordonnées au " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bord HAUT de la table:"
        '
        'lblDistBordGauche
        '
        Me.lblDistBordGauche.AutoSize = True
        Me.lblDistBordGauche.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDistBordGauche.Location = New System.Drawing.Point(230, 28)
        Me.lblDistBordGauche.Name = "lblDistBordGauche"
        Me.lblDistBordGauche.Size = New System.Drawing.Size(131, 39)
        Me.lblDistBordGauche.TabIndex = 2
        Me.lblDistBordGauche.Text = "Distance de l'origine " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "des coordonnées au " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bord GAUCHE de la table:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Hauteur de la table:"
        '
        'lblLargeur
        '
        Me.lblLargeur.AutoSize = True
        Me.lblLargeur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLargeur.Location = New System.Drawing.Point(6, 24)
        Me.lblLargeur.Name = "lblLargeur"
        Me.lblLargeur.Size = New System.Drawing.Size(98, 13)
        Me.lblLargeur.TabIndex = 0
        Me.lblLargeur.Text = "Largeur de la table:"
        '
        'gbLimites
        '
        Me.gbLimites.Controls.Add(Me.txtLimitHt)
        Me.gbLimites.Controls.Add(Me.txtLimitAzi)
        Me.gbLimites.Controls.Add(Me.lblLimitHt)
        Me.gbLimites.Controls.Add(Me.lblLimitAzi)
        Me.gbLimites.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbLimites.Location = New System.Drawing.Point(350, 94)
        Me.gbLimites.Name = "gbLimites"
        Me.gbLimites.Size = New System.Drawing.Size(668, 52)
        Me.gbLimites.TabIndex = 19
        Me.gbLimites.TabStop = False
        Me.gbLimites.Text = "Limites du calcul."
        '
        'txtLimitHt
        '
        Me.txtLimitHt.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtLimitHt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLimitHt.Location = New System.Drawing.Point(555, 19)
        Me.txtLimitHt.MaxLength = 50
        Me.txtLimitHt.Name = "txtLimitHt"
        Me.txtLimitHt.Size = New System.Drawing.Size(100, 20)
        Me.txtLimitHt.TabIndex = 3
        Me.txtLimitHt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLimitAzi
        '
        Me.txtLimitAzi.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtLimitAzi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLimitAzi.Location = New System.Drawing.Point(94, 19)
        Me.txtLimitAzi.MaxLength = 50
        Me.txtLimitAzi.Name = "txtLimitAzi"
        Me.txtLimitAzi.Size = New System.Drawing.Size(345, 20)
        Me.txtLimitAzi.TabIndex = 2
        Me.txtLimitAzi.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblLimitHt
        '
        Me.lblLimitHt.AutoSize = True
        Me.lblLimitHt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitHt.Location = New System.Drawing.Point(473, 15)
        Me.lblLimitHt.Name = "lblLimitHt"
        Me.lblLimitHt.Size = New System.Drawing.Size(80, 26)
        Me.lblLimitHt.TabIndex = 1
        Me.lblLimitHt.Text = "Plage de calcul" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    en hauteur:"
        '
        'lblLimitAzi
        '
        Me.lblLimitAzi.AutoSize = True
        Me.lblLimitAzi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitAzi.Location = New System.Drawing.Point(6, 22)
        Me.lblLimitAzi.Name = "lblLimitAzi"
        Me.lblLimitAzi.Size = New System.Drawing.Size(90, 13)
        Me.lblLimitAzi.TabIndex = 0
        Me.lblLimitAzi.Text = "Limites en azimut:"
        '
        'cmdCalculHt
        '
        Me.cmdCalculHt.BackColor = System.Drawing.Color.Silver
        Me.cmdCalculHt.Enabled = False
        Me.cmdCalculHt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculHt.Location = New System.Drawing.Point(440, 614)
        Me.cmdCalculHt.Name = "cmdCalculHt"
        Me.cmdCalculHt.Size = New System.Drawing.Size(217, 33)
        Me.cmdCalculHt.TabIndex = 20
        Me.cmdCalculHt.Text = "Calculer les courbes de hauteurs"
        Me.cmdCalculHt.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.PapillonGrisF
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(374, 614)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(35, 33)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        '
        'pdlImprim
        '
        Me.pdlImprim.UseEXDialog = True
        '
        'lblCentreInac
        '
        Me.lblCentreInac.AutoSize = True
        Me.lblCentreInac.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCentreInac.Location = New System.Drawing.Point(50, 106)
        Me.lblCentreInac.Name = "lblCentreInac"
        Me.lblCentreInac.Size = New System.Drawing.Size(245, 15)
        Me.lblCentreInac.TabIndex = 23
        Me.lblCentreInac.Text = "Cadran solaire à centre inaccessible."
        Me.lblCentreInac.Visible = False
        '
        'lblCadInacSD
        '
        Me.lblCadInacSD.AutoSize = True
        Me.lblCadInacSD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCadInacSD.ForeColor = System.Drawing.Color.Black
        Me.lblCadInacSD.Location = New System.Drawing.Point(86, 120)
        Me.lblCadInacSD.Name = "lblCadInacSD"
        Me.lblCadInacSD.Size = New System.Drawing.Size(175, 15)
        Me.lblCadInacSD.TabIndex = 24
        Me.lblCadInacSD.Text = "X=0, Y=0  sur le STYLE DROIT."
        Me.lblCadInacSD.Visible = False
        '
        'lblC
        '
        Me.lblC.AutoSize = True
        Me.lblC.Location = New System.Drawing.Point(235, 128)
        Me.lblC.Name = "lblC"
        Me.lblC.Size = New System.Drawing.Size(26, 13)
        Me.lblC.TabIndex = 25
        Me.lblC.Text = "( C )"
        '
        'lblCD
        '
        Me.lblCD.AutoSize = True
        Me.lblCD.Location = New System.Drawing.Point(205, 110)
        Me.lblCD.Name = "lblCD"
        Me.lblCD.Size = New System.Drawing.Size(34, 13)
        Me.lblCD.TabIndex = 26
        Me.lblCD.Text = "( CD )"
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.Enabled = False
        Me.lblNote.ForeColor = System.Drawing.Color.Blue
        Me.lblNote.Location = New System.Drawing.Point(350, 150)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(309, 13)
        Me.lblNote.TabIndex = 27
        Me.lblNote.Text = "( -- ) -> Points calculés sur la table mais hors limites des solstices."
        Me.lblNote.Visible = False
        '
        'cmdImprimerHauteurs
        '
        Me.cmdImprimerHauteurs.Enabled = False
        Me.cmdImprimerHauteurs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimerHauteurs.Location = New System.Drawing.Point(666, 614)
        Me.cmdImprimerHauteurs.Name = "cmdImprimerHauteurs"
        Me.cmdImprimerHauteurs.Size = New System.Drawing.Size(130, 33)
        Me.cmdImprimerHauteurs.TabIndex = 28
        Me.cmdImprimerHauteurs.Text = "Imprimer hauteurs"
        Me.cmdImprimerHauteurs.UseVisualStyleBackColor = False
        '
        'lblEpure
        '
        Me.lblEpure.AutoSize = True
        Me.lblEpure.ForeColor = System.Drawing.Color.Blue
        Me.lblEpure.Location = New System.Drawing.Point(809, 614)
        Me.lblEpure.Name = "lblEpure"
        Me.lblEpure.Size = New System.Drawing.Size(0, 13)
        Me.lblEpure.TabIndex = 29
        '
        'frmCooHorizontales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1039, 656)
        Me.Controls.Add(Me.lblEpure)
        Me.Controls.Add(Me.cmdImprimerHauteurs)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.lblCD)
        Me.Controls.Add(Me.lblC)
        Me.Controls.Add(Me.lblCadInacSD)
        Me.Controls.Add(Me.lblCentreInac)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdCalculHt)
        Me.Controls.Add(Me.gbLimites)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LblChoisir)
        Me.Controls.Add(Me.LblParamètres)
        Me.Controls.Add(Me.cmdImprimerAzimut)
        Me.Controls.Add(Me.cmdCalculAZi)
        Me.Controls.Add(Me.optXYStyleDroit)
        Me.Controls.Add(Me.optXYCentre)
        Me.Controls.Add(Me.dgAziHt)
        Me.Controls.Add(Me.lblAziHt)
        Me.Controls.Add(Me.lblStyleDroit)
        Me.Controls.Add(Me.lblSousStylaire)
        Me.Controls.Add(Me.lblStyle)
        Me.Controls.Add(Me.lblDéclinaison)
        Me.Controls.Add(Me.lblLongitude)
        Me.Controls.Add(Me.lblLatitude)
        Me.Controls.Add(Me.cmdQuitter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1055, 695)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1055, 695)
        Me.Name = "frmCooHorizontales"
        Me.Text = "                                                                                                                   Coordonnées horizontales :   AZIMUT et HAUTEUR du soleil."
        Me.TopMost = True
        CType(Me.dgAziHt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbLimites.ResumeLayout(False)
        Me.gbLimites.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
