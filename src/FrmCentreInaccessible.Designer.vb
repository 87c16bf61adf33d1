Partial Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCentreInaccessible))
        Me.cmdQuitter = New System.Windows.Forms.Button()
        Me.gbParamètres = New System.Windows.Forms.GroupBox()
        Me.txtDécli = New System.Windows.Forms.TextBox()
        Me.txtLongi = New System.Windows.Forms.TextBox()
        Me.txtLati = New System.Windows.Forms.TextBox()
        Me.lblDécli = New System.Windows.Forms.Label()
        Me.lblLongi = New System.Windows.Forms.Label()
        Me.lblLati = New System.Windows.Forms.Label()
        Me.lblDéclinaison = New System.Windows.Forms.Label()
        Me.lblLongitude = New System.Windows.Forms.Label()
        Me.lblLatitude = New System.Windows.Forms.Label()
        Me.cmdLisezMoi = New System.Windows.Forms.Button()
        Me.lblStyleDroit = New System.Windows.Forms.Label()
        Me.cmdParamètrerLaTable = New System.Windows.Forms.Button()
        Me.txtStyleDroit = New System.Windows.Forms.TextBox()
        Me.cmdUtilitaires = New System.Windows.Forms.Button()
        Me.gbCorLong = New System.Windows.Forms.GroupBox()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.txtCorlong = New System.Windows.Forms.TextBox()
        Me.lblCorlong = New System.Windows.Forms.Label()
        Me.gbDémarrage = New System.Windows.Forms.GroupBox()
        Me.lblRapel = New System.Windows.Forms.Label()
        Me.optHeureGreenwich = New System.Windows.Forms.RadioButton()
        Me.optHeureLocale = New System.Windows.Forms.RadioButton()
        Me.lblOptions = New System.Windows.Forms.Label()
        Me.cmdBonus = New System.Windows.Forms.Button()
        Me.imgCad = New System.Windows.Forms.PictureBox()
        Me.gbLeCadre = New System.Windows.Forms.GroupBox()
        Me.txtBordInférieur = New System.Windows.Forms.TextBox()
        Me.txtBordDroit = New System.Windows.Forms.TextBox()
        Me.txtBordSupérieur = New System.Windows.Forms.TextBox()
        Me.txtBordGauche = New System.Windows.Forms.TextBox()
        Me.txtDiagonale = New System.Windows.Forms.TextBox()
        Me.txtHauteurCadre = New System.Windows.Forms.TextBox()
        Me.txtLargeurCadre = New System.Windows.Forms.TextBox()
        Me.lblBordInférieur = New System.Windows.Forms.Label()
        Me.lblBordDroit = New System.Windows.Forms.Label()
        Me.lblBordSupérieur = New System.Windows.Forms.Label()
        Me.lblCotéGauche = New System.Windows.Forms.Label()
        Me.lblDiagonale = New System.Windows.Forms.Label()
        Me.lblHauteurCadre = New System.Windows.Forms.Label()
        Me.lblLargeurCadre = New System.Windows.Forms.Label()
        Me.gbLaTable = New System.Windows.Forms.GroupBox()
        Me.txtHauteurTable = New System.Windows.Forms.TextBox()
        Me.txtLargeurTable = New System.Windows.Forms.TextBox()
        Me.lblHauteurTable = New System.Windows.Forms.Label()
        Me.lblLargeurTable = New System.Windows.Forms.Label()
        Me.lblImg1 = New System.Windows.Forms.Label()
        Me.lblImg2 = New System.Windows.Forms.Label()
        Me.lblImg3 = New System.Windows.Forms.Label()
        Me.lblImg4 = New System.Windows.Forms.Label()
        Me.lblImg5 = New System.Windows.Forms.Label()
        Me.lblInfoCoo = New System.Windows.Forms.Label()
        Me.dgwGrille = New System.Windows.Forms.DataGridView()
        Me.cmdCalculer = New System.Windows.Forms.Button()
        Me.gbStyle = New System.Windows.Forms.GroupBox()
        Me.txtDimCotéSud = New System.Windows.Forms.TextBox()
        Me.lblDimCotéSud = New System.Windows.Forms.Label()
        Me.lblCooY = New System.Windows.Forms.Label()
        Me.lblCooX = New System.Windows.Forms.Label()
        Me.txtCooS = New System.Windows.Forms.TextBox()
        Me.txtCooSD = New System.Windows.Forms.TextBox()
        Me.txtCooN = New System.Windows.Forms.TextBox()
        Me.txtCooPointSudY = New System.Windows.Forms.TextBox()
        Me.txtCooPointsudX = New System.Windows.Forms.TextBox()
        Me.txtCooStyleDroitY = New System.Windows.Forms.TextBox()
        Me.txtCooStyleDroitX = New System.Windows.Forms.TextBox()
        Me.txtCooPointNordY = New System.Windows.Forms.TextBox()
        Me.txtCooPointNordX = New System.Windows.Forms.TextBox()
        Me.lblCooPointSud = New System.Windows.Forms.Label()
        Me.lbCooStyleDroit = New System.Windows.Forms.Label()
        Me.lblCooPointNord = New System.Windows.Forms.Label()
        Me.txtDimCotéNord = New System.Windows.Forms.TextBox()
        Me.txtDimSousStylaire = New System.Windows.Forms.TextBox()
        Me.txtDimStyleDroit = New System.Windows.Forms.TextBox()
        Me.txtDimStyle = New System.Windows.Forms.TextBox()
        Me.lblDimCotéNord = New System.Windows.Forms.Label()
        Me.lblDimSousStylaire = New System.Windows.Forms.Label()
        Me.lblDimStyleDroit = New System.Windows.Forms.Label()
        Me.lblDimStyle = New System.Windows.Forms.Label()
        Me.optStyleMaxi = New System.Windows.Forms.RadioButton()
        Me.optStyleTronqué = New System.Windows.Forms.RadioButton()
        Me.optStyleDroit = New System.Windows.Forms.RadioButton()
        Me.gbHeuresLimites = New System.Windows.Forms.GroupBox()
        Me.txtDernièreHeure = New System.Windows.Forms.TextBox()
        Me.txtPremièreHeure = New System.Windows.Forms.TextBox()
        Me.lblDernièreHeure = New System.Windows.Forms.Label()
        Me.lblPremièreHeure = New System.Windows.Forms.Label()
        Me.gbHeuresMoyennes = New System.Windows.Forms.GroupBox()
        Me.cmdHLégale = New System.Windows.Forms.Button()
        Me.txtMLégales = New System.Windows.Forms.TextBox()
        Me.txtHLégale = New System.Windows.Forms.TextBox()
        Me.lblMLd = New System.Windows.Forms.Label()
        Me.lblHld = New System.Windows.Forms.Label()
        Me.lblHLégaleDemandée = New System.Windows.Forms.Label()
        Me.gbStyleDroit = New System.Windows.Forms.GroupBox()
        Me.txtSDy = New System.Windows.Forms.TextBox()
        Me.lblSDy = New System.Windows.Forms.Label()
        Me.txtSDX = New System.Windows.Forms.TextBox()
        Me.lblSDx = New System.Windows.Forms.Label()
        Me.lblAvertissement = New System.Windows.Forms.Label()
        Me.cmdMéridienne = New System.Windows.Forms.Button()
        Me.cmdTemBabIta = New System.Windows.Forms.Button()
        Me.cmdEpure = New System.Windows.Forms.Button()
        Me.cmdImprimer = New System.Windows.Forms.Button()
        Me.imgPap = New System.Windows.Forms.PictureBox()
        Me.cmdEpaisseur = New System.Windows.Forms.Button()
        Me.dgwTcol = New System.Windows.Forms.DataGridView()
        Me.pd_printPage = New System.Drawing.Printing.PrintDocument()
        Me.cdlImprimer = New System.Windows.Forms.PrintDialog()
        Me.lblOrdre1 = New System.Windows.Forms.Label()
        Me.lblInfoTemporaires = New System.Windows.Forms.Label()
        Me.lblOrdre2 = New System.Windows.Forms.Label()
        Me.gbParamètres.SuspendLayout()
        Me.gbCorLong.SuspendLayout()
        Me.gbDémarrage.SuspendLayout()
        CType(Me.imgCad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbLeCadre.SuspendLayout()
        Me.gbLaTable.SuspendLayout()
        CType(Me.dgwGrille, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbStyle.SuspendLayout()
        Me.gbHeuresLimites.SuspendLayout()
        Me.gbHeuresMoyennes.SuspendLayout()
        Me.gbStyleDroit.SuspendLayout()
        CType(Me.imgPap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgwTcol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'cmdQuitter
        Me.cmdQuitter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdQuitter.BackColor = System.Drawing.Color.Red
        Me.cmdQuitter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitter.Location = New System.Drawing.Point(1145, 698)
        Me.cmdQuitter.Name = "cmdQuitter"
        Me.cmdQuitter.Size = New System.Drawing.Size(75, 39)
        Me.cmdQuitter.TabIndex = 0
        Me.cmdQuitter.Text = "Fermer"
        Me.cmdQuitter.UseVisualStyleBackColor = False
        'gbParamètres
        Me.gbParamètres.BackColor = System.Drawing.Color.DarkGray
        Me.gbParamètres.Controls.Add(Me.txtDécli)
        Me.gbParamètres.Controls.Add(Me.txtLongi)
        Me.gbParamètres.Controls.Add(Me.txtLati)
        Me.gbParamètres.Controls.Add(Me.lblDécli)
        Me.gbParamètres.Controls.Add(Me.lblLongi)
        Me.gbParamètres.Controls.Add(Me.lblLati)
        Me.gbParamètres.Controls.Add(Me.lblDéclinaison)
        Me.gbParamètres.Controls.Add(Me.lblLongitude)
        Me.gbParamètres.Controls.Add(Me.lblLatitude)
        Me.gbParamètres.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbParamètres.Location = New System.Drawing.Point(10, 12)
        Me.gbParamètres.Name = "gbParamètres"
        Me.gbParamètres.Size = New System.Drawing.Size(230, 104)
        Me.gbParamètres.TabIndex = 1
        Me.gbParamètres.TabStop = False
        Me.gbParamètres.Text = "Paramètres du cadran"
        'txtDécli
        Me.txtDécli.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDécli.Location = New System.Drawing.Point(102, 74)
        Me.txtDécli.Name = "txtDécli"
        Me.txtDécli.Size = New System.Drawing.Size(65, 23)
        Me.txtDécli.TabIndex = 15
        Me.txtDécli.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtLongi
        Me.txtLongi.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLongi.Location = New System.Drawing.Point(102, 47)
        Me.txtLongi.Name = "txtLongi"
        Me.txtLongi.Size = New System.Drawing.Size(65, 23)
        Me.txtLongi.TabIndex = 14
        Me.txtLongi.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtLati
        Me.txtLati.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLati.Location = New System.Drawing.Point(102, 21)
        Me.txtLati.Name = "txtLati"
        Me.txtLati.Size = New System.Drawing.Size(65, 23)
        Me.txtLati.TabIndex = 6
        Me.txtLati.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblDécli
        Me.lblDécli.AutoSize = True
        Me.lblDécli.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDécli.ForeColor = System.Drawing.Color.Black
        Me.lblDécli.Location = New System.Drawing.Point(168, 79)
        Me.lblDécli.Name = "lblDécli"
        Me.lblDécli.Size = New System.Drawing.Size(0, 13)
        Me.lblDécli.TabIndex = 5
        'lblLongi
        Me.lblLongi.AutoSize = True
        Me.lblLongi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLongi.ForeColor = System.Drawing.Color.Black
        Me.lblLongi.Location = New System.Drawing.Point(168, 51)
        Me.lblLongi.Name = "lblLongi"
        Me.lblLongi.Size = New System.Drawing.Size(0, 13)
        Me.lblLongi.TabIndex = 4
        'lblLati
        Me.lblLati.AutoSize = True
        Me.lblLati.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLati.ForeColor = System.Drawing.Color.Black
        Me.lblLati.Location = New System.Drawing.Point(168, 25)
        Me.lblLati.Name = "lblLati"
        Me.lblLati.Size = New System.Drawing.Size(0, 13)
        Me.lblLati.TabIndex = 3
        'lblDéclinaison
        Me.lblDéclinaison.AutoSize = True
        Me.lblDéclinaison.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDéclinaison.Location = New System.Drawing.Point(15, 76)
        Me.lblDéclinaison.Name = "lblDéclinaison"
        Me.lblDéclinaison.Size = New System.Drawing.Size(87, 15)
        Me.lblDéclinaison.TabIndex = 2
        Me.lblDéclinaison.Text = "Déclinaison:"
        'lblLongitude
        Me.lblLongitude.AutoSize = True
        Me.lblLongitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLongitude.Location = New System.Drawing.Point(15, 48)
        Me.lblLongitude.Name = "lblLongitude"
        Me.lblLongitude.Size = New System.Drawing.Size(75, 15)
        Me.lblLongitude.TabIndex = 1
        Me.lblLongitude.Text = "Longitude:"
        'lblLatitude
        Me.lblLatitude.AutoSize = True
        Me.lblLatitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLatitude.Location = New System.Drawing.Point(15, 22)
        Me.lblLatitude.Name = "lblLatitude"
        Me.lblLatitude.Size = New System.Drawing.Size(63, 15)
        Me.lblLatitude.TabIndex = 0
        Me.lblLatitude.Text = "Latitude:"
        'cmdLisezMoi
        Me.cmdLisezMoi.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdLisezMoi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLisezMoi.ForeColor = System.Drawing.Color.Yellow
        Me.cmdLisezMoi.Location = New System.Drawing.Point(10, 118)
        Me.cmdLisezMoi.Name = "cmdLisezMoi"
        Me.cmdLisezMoi.Size = New System.Drawing.Size(230, 31)
        Me.cmdLisezMoi.TabIndex = 2
        Me.cmdLisezMoi.Text = "Informations importantes" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.cmdLisezMoi.UseVisualStyleBackColor = False
        'lblStyleDroit
        Me.lblStyleDroit.AutoSize = True
        Me.lblStyleDroit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStyleDroit.Location = New System.Drawing.Point(13, 79)
        Me.lblStyleDroit.Name = "lblStyleDroit"
        Me.lblStyleDroit.Size = New System.Drawing.Size(148, 15)
        Me.lblStyleDroit.TabIndex = 3
        Me.lblStyleDroit.Text = "Hauteur du style droit:"
        'cmdParamètrerLaTable
        Me.cmdParamètrerLaTable.BackColor = System.Drawing.Color.Red
        Me.cmdParamètrerLaTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdParamètrerLaTable.ForeColor = System.Drawing.Color.Lime
        Me.cmdParamètrerLaTable.Location = New System.Drawing.Point(15, 24)
        Me.cmdParamètrerLaTable.Name = "cmdParamètrerLaTable"
        Me.cmdParamètrerLaTable.Size = New System.Drawing.Size(230, 28)
        Me.cmdParamètrerLaTable.TabIndex = 4
        Me.cmdParamètrerLaTable.Text = "Paramètrer la table du cadran"
        Me.cmdParamètrerLaTable.UseVisualStyleBackColor = False
        'txtStyleDroit
        Me.txtStyleDroit.BackColor = System.Drawing.Color.White
        Me.txtStyleDroit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStyleDroit.Location = New System.Drawing.Point(177, 78)
        Me.txtStyleDroit.MaxLength = 6
        Me.txtStyleDroit.Name = "txtStyleDroit"
        Me.txtStyleDroit.Size = New System.Drawing.Size(68, 22)
        Me.txtStyleDroit.TabIndex = 5
        Me.txtStyleDroit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'cmdUtilitaires
        Me.cmdUtilitaires.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdUtilitaires.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUtilitaires.Location = New System.Drawing.Point(448, 245)
        Me.cmdUtilitaires.Name = "cmdUtilitaires"
        Me.cmdUtilitaires.Size = New System.Drawing.Size(82, 35)
        Me.cmdUtilitaires.TabIndex = 6
        Me.cmdUtilitaires.Text = "Utilitaires"
        Me.cmdUtilitaires.UseVisualStyleBackColor = False
        'gbCorLong
        Me.gbCorLong.BackColor = System.Drawing.Color.DarkGray
        Me.gbCorLong.Controls.Add(Me.lblNote)
        Me.gbCorLong.Controls.Add(Me.txtCorlong)
        Me.gbCorLong.Controls.Add(Me.lblCorlong)
        Me.gbCorLong.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbCorLong.Location = New System.Drawing.Point(254, 12)
        Me.gbCorLong.Name = "gbCorLong"
        Me.gbCorLong.Size = New System.Drawing.Size(180, 135)
        Me.gbCorLong.TabIndex = 7
        Me.gbCorLong.TabStop = False
        Me.gbCorLong.Text = "Longitude"
        'lblNote
        Me.lblNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.Location = New System.Drawing.Point(3, 57)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(174, 75)
        Me.lblNote.TabIndex = 2
        Me.lblNote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtCorlong
        Me.txtCorlong.BackColor = System.Drawing.Color.White
        Me.txtCorlong.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCorlong.Location = New System.Drawing.Point(19, 32)
        Me.txtCorlong.Name = "txtCorlong"
        Me.txtCorlong.Size = New System.Drawing.Size(143, 21)
        Me.txtCorlong.TabIndex = 1
        Me.txtCorlong.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblCorlong
        Me.lblCorlong.AutoSize = True
        Me.lblCorlong.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCorlong.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCorlong.Location = New System.Drawing.Point(41, 18)
        Me.lblCorlong.Name = "lblCorlong"
        Me.lblCorlong.Size = New System.Drawing.Size(97, 13)
        Me.lblCorlong.TabIndex = 0
        Me.lblCorlong.Text = "Méridien origine"
        'gbDémarrage
        Me.gbDémarrage.BackColor = System.Drawing.Color.Lime
        Me.gbDémarrage.Controls.Add(Me.lblRapel)
        Me.gbDémarrage.Controls.Add(Me.optHeureGreenwich)
        Me.gbDémarrage.Controls.Add(Me.optHeureLocale)
        Me.gbDémarrage.Controls.Add(Me.lblOptions)
        Me.gbDémarrage.Controls.Add(Me.lblStyleDroit)
        Me.gbDémarrage.Controls.Add(Me.txtStyleDroit)
        Me.gbDémarrage.Controls.Add(Me.cmdParamètrerLaTable)
        Me.gbDémarrage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDémarrage.ForeColor = System.Drawing.Color.Black
        Me.gbDémarrage.Location = New System.Drawing.Point(12, 155)
        Me.gbDémarrage.Name = "gbDémarrage"
        Me.gbDémarrage.Size = New System.Drawing.Size(262, 149)
        Me.gbDémarrage.TabIndex = 8
        Me.gbDémarrage.TabStop = False
        Me.gbDémarrage.Text = "Démarrage"
        'lblRapel
        Me.lblRapel.AutoSize = True
        Me.lblRapel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRapel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblRapel.Location = New System.Drawing.Point(10, 56)
        Me.lblRapel.Name = "lblRapel"
        Me.lblRapel.Size = New System.Drawing.Size(241, 15)
        Me.lblRapel.TabIndex = 9
        Me.lblRapel.Text = "Rappel: le mètre est l'unité du programme."
        'optHeureGreenwich
        Me.optHeureGreenwich.AutoSize = True
        Me.optHeureGreenwich.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optHeureGreenwich.Location = New System.Drawing.Point(75, 120)
        Me.optHeureGreenwich.Name = "optHeureGreenwich"
        Me.optHeureGreenwich.Size = New System.Drawing.Size(159, 17)
        Me.optHeureGreenwich.TabIndex = 8
        Me.optHeureGreenwich.TabStop = True
        Me.optHeureGreenwich.Text = "Heure solaire de Greenwich."
        Me.optHeureGreenwich.UseVisualStyleBackColor = True
        'optHeureLocale
        Me.optHeureLocale.AutoSize = True
        Me.optHeureLocale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optHeureLocale.Location = New System.Drawing.Point(75, 101)
        Me.optHeureLocale.Name = "optHeureLocale"
        Me.optHeureLocale.Size = New System.Drawing.Size(121, 17)
        Me.optHeureLocale.TabIndex = 7
        Me.optHeureLocale.TabStop = True
        Me.optHeureLocale.Text = "Heure solaire locale."
        Me.optHeureLocale.UseVisualStyleBackColor = True
        'lblOptions
        Me.lblOptions.AutoSize = True
        Me.lblOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptions.Location = New System.Drawing.Point(13, 108)
        Me.lblOptions.Name = "lblOptions"
        Me.lblOptions.Size = New System.Drawing.Size(56, 15)
        Me.lblOptions.TabIndex = 6
        Me.lblOptions.Text = "Options"
        'cmdBonus
        Me.cmdBonus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdBonus.BackColor = System.Drawing.Color.DarkGray
        Me.cmdBonus.Enabled = False
        Me.cmdBonus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBonus.Location = New System.Drawing.Point(883, 698)
        Me.cmdBonus.Name = "cmdBonus"
        Me.cmdBonus.Size = New System.Drawing.Size(80, 39)
        Me.cmdBonus.TabIndex = 9
        Me.cmdBonus.Text = "Bonus"
        Me.cmdBonus.UseVisualStyleBackColor = False
        'imgCad
        Me.imgCad.Image = My.Resources.Resources._19
        Me.imgCad.Location = New System.Drawing.Point(283, 155)
        Me.imgCad.Name = "imgCad"
        Me.imgCad.Size = New System.Drawing.Size(150, 150)
        Me.imgCad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgCad.TabIndex = 10
        Me.imgCad.TabStop = False
        'gbLeCadre
        Me.gbLeCadre.BackColor = System.Drawing.Color.DarkGray
        Me.gbLeCadre.Controls.Add(Me.txtBordInférieur)
        Me.gbLeCadre.Controls.Add(Me.txtBordDroit)
        Me.gbLeCadre.Controls.Add(Me.txtBordSupérieur)
        Me.gbLeCadre.Controls.Add(Me.txtBordGauche)
        Me.gbLeCadre.Controls.Add(Me.txtDiagonale)
        Me.gbLeCadre.Controls.Add(Me.txtHauteurCadre)
        Me.gbLeCadre.Controls.Add(Me.txtLargeurCadre)
        Me.gbLeCadre.Controls.Add(Me.lblBordInférieur)
        Me.gbLeCadre.Controls.Add(Me.lblBordDroit)
        Me.gbLeCadre.Controls.Add(Me.lblBordSupérieur)
        Me.gbLeCadre.Controls.Add(Me.lblCotéGauche)
        Me.gbLeCadre.Controls.Add(Me.lblDiagonale)
        Me.gbLeCadre.Controls.Add(Me.lblHauteurCadre)
        Me.gbLeCadre.Controls.Add(Me.lblLargeurCadre)
        Me.gbLeCadre.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbLeCadre.Location = New System.Drawing.Point(1050, 92)
        Me.gbLeCadre.Name = "gbLeCadre"
        Me.gbLeCadre.Size = New System.Drawing.Size(170, 181)
        Me.gbLeCadre.TabIndex = 12
        Me.gbLeCadre.TabStop = False
        Me.gbLeCadre.Text = "Le cadre"
        'txtBordInférieur
        Me.txtBordInférieur.Enabled = False
        Me.txtBordInférieur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBordInférieur.Location = New System.Drawing.Point(90, 151)
        Me.txtBordInférieur.MaxLength = 8
        Me.txtBordInférieur.Name = "txtBordInférieur"
        Me.txtBordInférieur.Size = New System.Drawing.Size(65, 20)
        Me.txtBordInférieur.TabIndex = 13
        Me.txtBordInférieur.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtBordDroit
        Me.txtBordDroit.Enabled = False
        Me.txtBordDroit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBordDroit.Location = New System.Drawing.Point(90, 129)
        Me.txtBordDroit.MaxLength = 8
        Me.txtBordDroit.Name = "txtBordDroit"
        Me.txtBordDroit.Size = New System.Drawing.Size(65, 20)
        Me.txtBordDroit.TabIndex = 12
        Me.txtBordDroit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtBordSupérieur
        Me.txtBordSupérieur.Enabled = False
        Me.txtBordSupérieur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBordSupérieur.Location = New System.Drawing.Point(90, 107)
        Me.txtBordSupérieur.MaxLength = 8
        Me.txtBordSupérieur.Name = "txtBordSupérieur"
        Me.txtBordSupérieur.Size = New System.Drawing.Size(65, 20)
        Me.txtBordSupérieur.TabIndex = 11
        Me.txtBordSupérieur.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtBordGauche
        Me.txtBordGauche.Enabled = False
        Me.txtBordGauche.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBordGauche.Location = New System.Drawing.Point(90, 85)
        Me.txtBordGauche.MaxLength = 8
        Me.txtBordGauche.Name = "txtBordGauche"
        Me.txtBordGauche.Size = New System.Drawing.Size(65, 20)
        Me.txtBordGauche.TabIndex = 10
        Me.txtBordGauche.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtDiagonale
        Me.txtDiagonale.Enabled = False
        Me.txtDiagonale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiagonale.Location = New System.Drawing.Point(90, 63)
        Me.txtDiagonale.MaxLength = 6
        Me.txtDiagonale.Name = "txtDiagonale"
        Me.txtDiagonale.Size = New System.Drawing.Size(65, 20)
        Me.txtDiagonale.TabIndex = 9
        Me.txtDiagonale.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtHauteurCadre
        Me.txtHauteurCadre.Enabled = False
        Me.txtHauteurCadre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHauteurCadre.Location = New System.Drawing.Point(90, 41)
        Me.txtHauteurCadre.MaxLength = 6
        Me.txtHauteurCadre.Name = "txtHauteurCadre"
        Me.txtHauteurCadre.Size = New System.Drawing.Size(65, 20)
        Me.txtHauteurCadre.TabIndex = 8
        Me.txtHauteurCadre.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtLargeurCadre
        Me.txtLargeurCadre.Enabled = False
        Me.txtLargeurCadre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLargeurCadre.Location = New System.Drawing.Point(90, 19)
        Me.txtLargeurCadre.MaxLength = 6
        Me.txtLargeurCadre.Name = "txtLargeurCadre"
        Me.txtLargeurCadre.Size = New System.Drawing.Size(65, 20)
        Me.txtLargeurCadre.TabIndex = 7
        Me.txtLargeurCadre.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblBordInférieur
        Me.lblBordInférieur.AutoSize = True
        Me.lblBordInférieur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBordInférieur.Location = New System.Drawing.Point(16, 154)
        Me.lblBordInférieur.Name = "lblBordInférieur"
        Me.lblBordInférieur.Size = New System.Drawing.Size(72, 13)
        Me.lblBordInférieur.TabIndex = 6
        Me.lblBordInférieur.Text = "Bord inférieur:"
        'lblBordDroit
        Me.lblBordDroit.AutoSize = True
        Me.lblBordDroit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBordDroit.Location = New System.Drawing.Point(16, 132)
        Me.lblBordDroit.Name = "lblBordDroit"
        Me.lblBordDroit.Size = New System.Drawing.Size(55, 13)
        Me.lblBordDroit.TabIndex = 5
        Me.lblBordDroit.Text = "Bord droit:"
        'lblBordSupérieur
        Me.lblBordSupérieur.AutoSize = True
        Me.lblBordSupérieur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBordSupérieur.Location = New System.Drawing.Point(15, 110)
        Me.lblBordSupérieur.Name = "lblBordSupérieur"
        Me.lblBordSupérieur.Size = New System.Drawing.Size(78, 13)
        Me.lblBordSupérieur.TabIndex = 4
        Me.lblBordSupérieur.Text = "Bord supérieur:"
        'lblCotéGauche
        Me.lblCotéGauche.AutoSize = True
        Me.lblCotéGauche.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCotéGauche.Location = New System.Drawing.Point(15, 88)
        Me.lblCotéGauche.Name = "lblCotéGauche"
        Me.lblCotéGauche.Size = New System.Drawing.Size(71, 13)
        Me.lblCotéGauche.TabIndex = 3
        Me.lblCotéGauche.Text = "Bord gauche:"
        'lblDiagonale
        Me.lblDiagonale.AutoSize = True
        Me.lblDiagonale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiagonale.Location = New System.Drawing.Point(15, 66)
        Me.lblDiagonale.Name = "lblDiagonale"
        Me.lblDiagonale.Size = New System.Drawing.Size(58, 13)
        Me.lblDiagonale.TabIndex = 2
        Me.lblDiagonale.Text = "Diagonale:"
        'lblHauteurCadre
        Me.lblHauteurCadre.AutoSize = True
        Me.lblHauteurCadre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHauteurCadre.Location = New System.Drawing.Point(15, 44)
        Me.lblHauteurCadre.Name = "lblHauteurCadre"
        Me.lblHauteurCadre.Size = New System.Drawing.Size(48, 13)
        Me.lblHauteurCadre.TabIndex = 1
        Me.lblHauteurCadre.Text = "Hauteur:"
        'lblLargeurCadre
        Me.lblLargeurCadre.AutoSize = True
        Me.lblLargeurCadre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLargeurCadre.Location = New System.Drawing.Point(15, 22)
        Me.lblLargeurCadre.Name = "lblLargeurCadre"
        Me.lblLargeurCadre.Size = New System.Drawing.Size(46, 13)
        Me.lblLargeurCadre.TabIndex = 0
        Me.lblLargeurCadre.Text = "Largeur:"
        'gbLaTable
        Me.gbLaTable.BackColor = System.Drawing.Color.DarkGray
        Me.gbLaTable.Controls.Add(Me.txtHauteurTable)
        Me.gbLaTable.Controls.Add(Me.txtLargeurTable)
        Me.gbLaTable.Controls.Add(Me.lblHauteurTable)
        Me.gbLaTable.Controls.Add(Me.lblLargeurTable)
        Me.gbLaTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbLaTable.Location = New System.Drawing.Point(1050, 12)
        Me.gbLaTable.Name = "gbLaTable"
        Me.gbLaTable.Size = New System.Drawing.Size(170, 70)
        Me.gbLaTable.TabIndex = 13
        Me.gbLaTable.TabStop = False
        Me.gbLaTable.Text = "La table"
        'txtHauteurTable
        Me.txtHauteurTable.Enabled = False
        Me.txtHauteurTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHauteurTable.Location = New System.Drawing.Point(90, 41)
        Me.txtHauteurTable.MaxLength = 5
        Me.txtHauteurTable.Name = "txtHauteurTable"
        Me.txtHauteurTable.Size = New System.Drawing.Size(65, 20)
        Me.txtHauteurTable.TabIndex = 3
        Me.txtHauteurTable.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtLargeurTable
        Me.txtLargeurTable.Enabled = False
        Me.txtLargeurTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLargeurTable.Location = New System.Drawing.Point(90, 19)
        Me.txtLargeurTable.MaxLength = 5
        Me.txtLargeurTable.Name = "txtLargeurTable"
        Me.txtLargeurTable.Size = New System.Drawing.Size(65, 20)
        Me.txtLargeurTable.TabIndex = 2
        Me.txtLargeurTable.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblHauteurTable
        Me.lblHauteurTable.AutoSize = True
        Me.lblHauteurTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHauteurTable.Location = New System.Drawing.Point(15, 44)
        Me.lblHauteurTable.Name = "lblHauteurTable"
        Me.lblHauteurTable.Size = New System.Drawing.Size(48, 13)
        Me.lblHauteurTable.TabIndex = 1
        Me.lblHauteurTable.Text = "Hauteur:"
        'lblLargeurTable
        Me.lblLargeurTable.AutoSize = True
        Me.lblLargeurTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLargeurTable.Location = New System.Drawing.Point(15, 22)
        Me.lblLargeurTable.Name = "lblLargeurTable"
        Me.lblLargeurTable.Size = New System.Drawing.Size(46, 13)
        Me.lblLargeurTable.TabIndex = 0
        Me.lblLargeurTable.Text = "Largeur:"
        'lblImg1
        Me.lblImg1.AutoSize = True
        Me.lblImg1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblImg1.Location = New System.Drawing.Point(353, 211)
        Me.lblImg1.Name = "lblImg1"
        Me.lblImg1.Size = New System.Drawing.Size(26, 26)
        Me.lblImg1.TabIndex = 14
        Me.lblImg1.Text = "X=0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Y=0"
        'lblImg2
        Me.lblImg2.AutoSize = True
        Me.lblImg2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImg2.ForeColor = System.Drawing.Color.Black
        Me.lblImg2.Location = New System.Drawing.Point(327, 196)
        Me.lblImg2.Name = "lblImg2"
        Me.lblImg2.Size = New System.Drawing.Size(38, 13)
        Me.lblImg2.TabIndex = 15
        Me.lblImg2.Text = "2 cm."
        'lblImg3
        Me.lblImg3.AutoSize = True
        Me.lblImg3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImg3.Location = New System.Drawing.Point(381, 247)
        Me.lblImg3.Name = "lblImg3"
        Me.lblImg3.Size = New System.Drawing.Size(38, 13)
        Me.lblImg3.TabIndex = 16
        Me.lblImg3.Text = "2 cm."
        'lblImg4
        Me.lblImg4.AutoSize = True
        Me.lblImg4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImg4.Location = New System.Drawing.Point(338, 256)
        Me.lblImg4.Name = "lblImg4"
        Me.lblImg4.Size = New System.Drawing.Size(40, 13)
        Me.lblImg4.TabIndex = 17
        Me.lblImg4.Text = "Cadre"
        'lblImg5
        Me.lblImg5.AutoSize = True
        Me.lblImg5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImg5.Location = New System.Drawing.Point(330, 291)
        Me.lblImg5.Name = "lblImg5"
        Me.lblImg5.Size = New System.Drawing.Size(39, 13)
        Me.lblImg5.TabIndex = 18
        Me.lblImg5.Text = "Table"
        'lblInfoCoo
        Me.lblInfoCoo.AutoSize = True
        Me.lblInfoCoo.ForeColor = System.Drawing.Color.Blue
        Me.lblInfoCoo.Location = New System.Drawing.Point(445, 282)
        Me.lblInfoCoo.Name = "lblInfoCoo"
        Me.lblInfoCoo.Size = New System.Drawing.Size(181, 26)
        Me.lblInfoCoo.TabIndex = 19
        Me.lblInfoCoo.Text = "L'origine des coordonnées X=0, Y=0," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "est l'angle inférieur gau" &
    "che du cadre."
        'dgwGrille
        Me.dgwGrille.AllowUserToAddRows = False
        Me.dgwGrille.AllowUserToDeleteRows = False
        Me.dgwGrille.AllowUserToResizeColumns = False
        Me.dgwGrille.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgwGrille.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgwGrille.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgwGrille.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgwGrille.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgwGrille.BackgroundColor = System.Drawing.Color.Gray
        Me.dgwGrille.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgwGrille.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgwGrille.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgwGrille.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgwGrille.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgwGrille.EnableHeadersVisualStyles = False
        Me.dgwGrille.GridColor = System.Drawing.Color.Black
        Me.dgwGrille.Location = New System.Drawing.Point(12, 315)
        Me.dgwGrille.MinimumSize = New System.Drawing.Size(1208, 375)
        Me.dgwGrille.MultiSelect = False
        Me.dgwGrille.Name = "dgwGrille"
        Me.dgwGrille.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgwGrille.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgwGrille.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Black
        Me.dgwGrille.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgwGrille.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgwGrille.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgwGrille.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgwGrille.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.dgwGrille.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgwGrille.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Blue
        Me.dgwGrille.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgwGrille.ShowCellErrors = False
        Me.dgwGrille.ShowCellToolTips = False
        Me.dgwGrille.ShowEditingIcon = False
        Me.dgwGrille.ShowRowErrors = False
        Me.dgwGrille.Size = New System.Drawing.Size(1208, 375)
        Me.dgwGrille.TabIndex = 16
        'cmdCalculer
        Me.cmdCalculer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCalculer.BackColor = System.Drawing.Color.Red
        Me.cmdCalculer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculer.ForeColor = System.Drawing.Color.Black
        Me.cmdCalculer.Location = New System.Drawing.Point(10, 698)
        Me.cmdCalculer.Name = "cmdCalculer"
        Me.cmdCalculer.Size = New System.Drawing.Size(212, 42)
        Me.cmdCalculer.TabIndex = 20
        Me.cmdCalculer.Text = "Calculer les lignes horaires et les" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " courbes de d" &
    "éclinaison"
        Me.cmdCalculer.UseVisualStyleBackColor = False
        'gbStyle
        Me.gbStyle.BackColor = System.Drawing.Color.DarkGray
        Me.gbStyle.Controls.Add(Me.txtDimCotéSud)
        Me.gbStyle.Controls.Add(Me.lblDimCotéSud)
        Me.gbStyle.Controls.Add(Me.lblCooY)
        Me.gbStyle.Controls.Add(Me.lblCooX)
        Me.gbStyle.Controls.Add(Me.txtCooS)
        Me.gbStyle.Controls.Add(Me.txtCooSD)
        Me.gbStyle.Controls.Add(Me.txtCooN)
        Me.gbStyle.Controls.Add(Me.txtCooPointSudY)
        Me.gbStyle.Controls.Add(Me.txtCooPointsudX)
        Me.gbStyle.Controls.Add(Me.txtCooStyleDroitY)
        Me.gbStyle.Controls.Add(Me.txtCooStyleDroitX)
        Me.gbStyle.Controls.Add(Me.txtCooPointNordY)
        Me.gbStyle.Controls.Add(Me.txtCooPointNordX)
        Me.gbStyle.Controls.Add(Me.lblCooPointSud)
        Me.gbStyle.Controls.Add(Me.lbCooStyleDroit)
        Me.gbStyle.Controls.Add(Me.lblCooPointNord)
        Me.gbStyle.Controls.Add(Me.txtDimCotéNord)
        Me.gbStyle.Controls.Add(Me.txtDimSousStylaire)
        Me.gbStyle.Controls.Add(Me.txtDimStyleDroit)
        Me.gbStyle.Controls.Add(Me.txtDimStyle)
        Me.gbStyle.Controls.Add(Me.lblDimCotéNord)
        Me.gbStyle.Controls.Add(Me.lblDimSousStylaire)
        Me.gbStyle.Controls.Add(Me.lblDimStyleDroit)
        Me.gbStyle.Controls.Add(Me.lblDimStyle)
        Me.gbStyle.Controls.Add(Me.optStyleMaxi)
        Me.gbStyle.Controls.Add(Me.optStyleTronqué)
        Me.gbStyle.Controls.Add(Me.optStyleDroit)
        Me.gbStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbStyle.Location = New System.Drawing.Point(448, 12)
        Me.gbStyle.Name = "gbStyle"
        Me.gbStyle.Size = New System.Drawing.Size(591, 140)
        Me.gbStyle.TabIndex = 21
        Me.gbStyle.TabStop = False
        Me.gbStyle.Text = "Options, dimensions et coordonnées du style."
        'txtDimCotéSud
        Me.txtDimCotéSud.Enabled = False
        Me.txtDimCotéSud.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDimCotéSud.Location = New System.Drawing.Point(290, 111)
        Me.txtDimCotéSud.MaxLength = 6
        Me.txtDimCotéSud.Name = "txtDimCotéSud"
        Me.txtDimCotéSud.Size = New System.Drawing.Size(50, 20)
        Me.txtDimCotéSud.TabIndex = 26
        Me.txtDimCotéSud.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblDimCotéSud
        Me.lblDimCotéSud.AutoSize = True
        Me.lblDimCotéSud.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDimCotéSud.Location = New System.Drawing.Point(195, 114)
        Me.lblDimCotéSud.Name = "lblDimCotéSud"
        Me.lblDimCotéSud.Size = New System.Drawing.Size(52, 13)
        Me.lblDimCotéSud.TabIndex = 25
        Me.lblDimCotéSud.Text = "Côté sud:"
        'lblCooY
        Me.lblCooY.AutoSize = True
        Me.lblCooY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCooY.Location = New System.Drawing.Point(510, 33)
        Me.lblCooY.Name = "lblCooY"
        Me.lblCooY.Size = New System.Drawing.Size(15, 13)
        Me.lblCooY.TabIndex = 24
        Me.lblCooY.Text = "Y"
        'lblCooX
        Me.lblCooX.AutoSize = True
        Me.lblCooX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCooX.Location = New System.Drawing.Point(454, 33)
        Me.lblCooX.Name = "lblCooX"
        Me.lblCooX.Size = New System.Drawing.Size(15, 13)
        Me.lblCooX.TabIndex = 23
        Me.lblCooX.Text = "X"
        'txtCooS
        Me.txtCooS.Enabled = False
        Me.txtCooS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCooS.Location = New System.Drawing.Point(546, 93)
        Me.txtCooS.MaxLength = 1
        Me.txtCooS.Name = "txtCooS"
        Me.txtCooS.Size = New System.Drawing.Size(30, 20)
        Me.txtCooS.TabIndex = 22
        Me.txtCooS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtCooSD
        Me.txtCooSD.Enabled = False
        Me.txtCooSD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCooSD.Location = New System.Drawing.Point(546, 70)
        Me.txtCooSD.MaxLength = 2
        Me.txtCooSD.Name = "txtCooSD"
        Me.txtCooSD.Size = New System.Drawing.Size(30, 20)
        Me.txtCooSD.TabIndex = 21
        Me.txtCooSD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtCooN
        Me.txtCooN.Enabled = False
        Me.txtCooN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCooN.Location = New System.Drawing.Point(546, 47)
        Me.txtCooN.MaxLength = 1
        Me.txtCooN.Name = "txtCooN"
        Me.txtCooN.Size = New System.Drawing.Size(30, 20)
        Me.txtCooN.TabIndex = 20
        Me.txtCooN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtCooPointSudY
        Me.txtCooPointSudY.Enabled = False
        Me.txtCooPointSudY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCooPointSudY.Location = New System.Drawing.Point(491, 93)
        Me.txtCooPointSudY.MaxLength = 7
        Me.txtCooPointSudY.Name = "txtCooPointSudY"
        Me.txtCooPointSudY.Size = New System.Drawing.Size(52, 20)
        Me.txtCooPointSudY.TabIndex = 19
        Me.txtCooPointSudY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtCooPointsudX
        Me.txtCooPointsudX.Enabled = False
        Me.txtCooPointsudX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCooPointsudX.Location = New System.Drawing.Point(436, 93)
        Me.txtCooPointsudX.MaxLength = 7
        Me.txtCooPointsudX.Name = "txtCooPointsudX"
        Me.txtCooPointsudX.Size = New System.Drawing.Size(52, 20)
        Me.txtCooPointsudX.TabIndex = 18
        Me.txtCooPointsudX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtCooStyleDroitY
        Me.txtCooStyleDroitY.Enabled = False
        Me.txtCooStyleDroitY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCooStyleDroitY.Location = New System.Drawing.Point(491, 70)
        Me.txtCooStyleDroitY.MaxLength = 7
        Me.txtCooStyleDroitY.Name = "txtCooStyleDroitY"
        Me.txtCooStyleDroitY.Size = New System.Drawing.Size(52, 20)
        Me.txtCooStyleDroitY.TabIndex = 17
        Me.txtCooStyleDroitY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtCooStyleDroitX
        Me.txtCooStyleDroitX.Enabled = False
        Me.txtCooStyleDroitX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCooStyleDroitX.Location = New System.Drawing.Point(436, 70)
        Me.txtCooStyleDroitX.MaxLength = 7
        Me.txtCooStyleDroitX.Name = "txtCooStyleDroitX"
        Me.txtCooStyleDroitX.Size = New System.Drawing.Size(52, 20)
        Me.txtCooStyleDroitX.TabIndex = 16
        Me.txtCooStyleDroitX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtCooPointNordY
        Me.txtCooPointNordY.Enabled = False
        Me.txtCooPointNordY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCooPointNordY.Location = New System.Drawing.Point(491, 47)
        Me.txtCooPointNordY.MaxLength = 7
        Me.txtCooPointNordY.Name = "txtCooPointNordY"
        Me.txtCooPointNordY.Size = New System.Drawing.Size(52, 20)
        Me.txtCooPointNordY.TabIndex = 15
        Me.txtCooPointNordY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtCooPointNordX
        Me.txtCooPointNordX.Enabled = False
        Me.txtCooPointNordX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCooPointNordX.Location = New System.Drawing.Point(436, 47)
        Me.txtCooPointNordX.MaxLength = 7
        Me.txtCooPointNordX.Name = "txtCooPointNordX"
        Me.txtCooPointNordX.Size = New System.Drawing.Size(52, 20)
        Me.txtCooPointNordX.TabIndex = 14
        Me.txtCooPointNordX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblCooPointSud
        Me.lblCooPointSud.AutoSize = True
        Me.lblCooPointSud.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCooPointSud.Location = New System.Drawing.Point(377, 96)
        Me.lblCooPointSud.Name = "lblCooPointSud"
        Me.lblCooPointSud.Size = New System.Drawing.Size(54, 13)
        Me.lblCooPointSud.TabIndex = 13
        Me.lblCooPointSud.Text = "Point sud:"
        'lbCooStyleDroit
        Me.lbCooStyleDroit.AutoSize = True
        Me.lbCooStyleDroit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCooStyleDroit.Location = New System.Drawing.Point(377, 73)
        Me.lbCooStyleDroit.Name = "lbCooStyleDroit"
        Me.lbCooStyleDroit.Size = New System.Drawing.Size(56, 13)
        Me.lbCooStyleDroit.TabIndex = 12
        Me.lbCooStyleDroit.Text = "Style droit:"
        'lblCooPointNord
        Me.lblCooPointNord.AutoSize = True
        Me.lblCooPointNord.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCooPointNord.Location = New System.Drawing.Point(377, 50)
        Me.lblCooPointNord.Name = "lblCooPointNord"
        Me.lblCooPointNord.Size = New System.Drawing.Size(58, 13)
        Me.lblCooPointNord.TabIndex = 11
        Me.lblCooPointNord.Text = "Point nord:"
        'txtDimCotéNord
        Me.txtDimCotéNord.Enabled = False
        Me.txtDimCotéNord.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDimCotéNord.Location = New System.Drawing.Point(290, 88)
        Me.txtDimCotéNord.MaxLength = 6
        Me.txtDimCotéNord.Name = "txtDimCotéNord"
        Me.txtDimCotéNord.Size = New System.Drawing.Size(50, 20)
        Me.txtDimCotéNord.TabIndex = 10
        Me.txtDimCotéNord.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtDimSousStylaire
        Me.txtDimSousStylaire.Enabled = False
        Me.txtDimSousStylaire.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDimSousStylaire.Location = New System.Drawing.Point(290, 42)
        Me.txtDimSousStylaire.MaxLength = 6
        Me.txtDimSousStylaire.Name = "txtDimSousStylaire"
        Me.txtDimSousStylaire.Size = New System.Drawing.Size(50, 20)
        Me.txtDimSousStylaire.TabIndex = 9
        Me.txtDimSousStylaire.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtDimStyleDroit
        Me.txtDimStyleDroit.Enabled = False
        Me.txtDimStyleDroit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDimStyleDroit.Location = New System.Drawing.Point(290, 65)
        Me.txtDimStyleDroit.MaxLength = 6
        Me.txtDimStyleDroit.Name = "txtDimStyleDroit"
        Me.txtDimStyleDroit.Size = New System.Drawing.Size(50, 20)
        Me.txtDimStyleDroit.TabIndex = 8
        Me.txtDimStyleDroit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtDimStyle
        Me.txtDimStyle.Enabled = False
        Me.txtDimStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDimStyle.Location = New System.Drawing.Point(290, 19)
        Me.txtDimStyle.MaxLength = 6
        Me.txtDimStyle.Name = "txtDimStyle"
        Me.txtDimStyle.Size = New System.Drawing.Size(50, 20)
        Me.txtDimStyle.TabIndex = 7
        Me.txtDimStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblDimCotéNord
        Me.lblDimCotéNord.AutoSize = True
        Me.lblDimCotéNord.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDimCotéNord.Location = New System.Drawing.Point(195, 91)
        Me.lblDimCotéNord.Name = "lblDimCotéNord"
        Me.lblDimCotéNord.Size = New System.Drawing.Size(56, 13)
        Me.lblDimCotéNord.TabIndex = 6
        Me.lblDimCotéNord.Text = "Côté nord:"
        'lblDimSousStylaire
        Me.lblDimSousStylaire.AutoSize = True
        Me.lblDimSousStylaire.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDimSousStylaire.Location = New System.Drawing.Point(195, 45)
        Me.lblDimSousStylaire.Name = "lblDimSousStylaire"
        Me.lblDimSousStylaire.Size = New System.Drawing.Size(69, 13)
        Me.lblDimSousStylaire.TabIndex = 5
        Me.lblDimSousStylaire.Text = "Sous stylaire:"
        'lblDimStyleDroit
        Me.lblDimStyleDroit.AutoSize = True
        Me.lblDimStyleDroit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDimStyleDroit.Location = New System.Drawing.Point(195, 68)
        Me.lblDimStyleDroit.Name = "lblDimStyleDroit"
        Me.lblDimStyleDroit.Size = New System.Drawing.Size(56, 13)
        Me.lblDimStyleDroit.TabIndex = 4
        Me.lblDimStyleDroit.Text = "Style droit:"
        'lblDimStyle
        Me.lblDimStyle.AutoSize = True
        Me.lblDimStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDimStyle.Location = New System.Drawing.Point(195, 22)
        Me.lblDimStyle.Name = "lblDimStyle"
        Me.lblDimStyle.Size = New System.Drawing.Size(33, 13)
        Me.lblDimStyle.TabIndex = 3
        Me.lblDimStyle.Text = "Style:"
        'optStyleMaxi
        Me.optStyleMaxi.AutoSize = True
        Me.optStyleMaxi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStyleMaxi.Location = New System.Drawing.Point(15, 93)
        Me.optStyleMaxi.Name = "optStyleMaxi"
        Me.optStyleMaxi.Size = New System.Drawing.Size(161, 17)
        Me.optStyleMaxi.TabIndex = 2
        Me.optStyleMaxi.TabStop = True
        Me.optStyleMaxi.Text = "Style de grande largeur."
        Me.optStyleMaxi.UseVisualStyleBackColor = True
        'optStyleTronqué
        Me.optStyleTronqué.AutoSize = True
        Me.optStyleTronqué.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStyleTronqué.Location = New System.Drawing.Point(15, 68)
        Me.optStyleTronqué.Name = "optStyleTronqué"
        Me.optStyleTronqué.Size = New System.Drawing.Size(104, 17)
        Me.optStyleTronqué.TabIndex = 1
        Me.optStyleTronqué.TabStop = True
        Me.optStyleTronqué.Text = "Style tronqué."
        Me.optStyleTronqué.UseVisualStyleBackColor = True
        'optStyleDroit
        Me.optStyleDroit.AutoSize = True
        Me.optStyleDroit.Checked = True
        Me.optStyleDroit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStyleDroit.Location = New System.Drawing.Point(15, 43)
        Me.optStyleDroit.Name = "optStyleDroit"
        Me.optStyleDroit.Size = New System.Drawing.Size(106, 17)
        Me.optStyleDroit.TabIndex = 0
        Me.optStyleDroit.TabStop = True
        Me.optStyleDroit.Text = "Style conique."
        Me.optStyleDroit.UseVisualStyleBackColor = True
        'gbHeuresLimites
        Me.gbHeuresLimites.BackColor = System.Drawing.Color.DarkGray
        Me.gbHeuresLimites.Controls.Add(Me.txtDernièreHeure)
        Me.gbHeuresLimites.Controls.Add(Me.txtPremièreHeure)
        Me.gbHeuresLimites.Controls.Add(Me.lblDernièreHeure)
        Me.gbHeuresLimites.Controls.Add(Me.lblPremièreHeure)
        Me.gbHeuresLimites.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbHeuresLimites.Location = New System.Drawing.Point(536, 160)
        Me.gbHeuresLimites.Name = "gbHeuresLimites"
        Me.gbHeuresLimites.Size = New System.Drawing.Size(508, 48)
        Me.gbHeuresLimites.TabIndex = 22
        Me.gbHeuresLimites.TabStop = False
        Me.gbHeuresLimites.Text = "Heures limites du calcul."
        'txtDernièreHeure
        Me.txtDernièreHeure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDernièreHeure.Location = New System.Drawing.Point(351, 21)
        Me.txtDernièreHeure.Name = "txtDernièreHeure"
        Me.txtDernièreHeure.Size = New System.Drawing.Size(144, 21)
        Me.txtDernièreHeure.TabIndex = 3
        Me.txtDernièreHeure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtPremièreHeure
        Me.txtPremièreHeure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPremièreHeure.Location = New System.Drawing.Point(95, 21)
        Me.txtPremièreHeure.Name = "txtPremièreHeure"
        Me.txtPremièreHeure.Size = New System.Drawing.Size(144, 21)
        Me.txtPremièreHeure.TabIndex = 2
        Me.txtPremièreHeure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblDernièreHeure
        Me.lblDernièreHeure.AutoSize = True
        Me.lblDernièreHeure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDernièreHeure.Location = New System.Drawing.Point(274, 25)
        Me.lblDernièreHeure.Name = "lblDernièreHeure"
        Me.lblDernièreHeure.Size = New System.Drawing.Size(77, 13)
        Me.lblDernièreHeure.TabIndex = 1
        Me.lblDernièreHeure.Text = "Dernière heure"
        'lblPremièreHeure
        Me.lblPremièreHeure.AutoSize = True
        Me.lblPremièreHeure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPremièreHeure.ForeColor = System.Drawing.Color.Black
        Me.lblPremièreHeure.Location = New System.Drawing.Point(16, 24)
        Me.lblPremièreHeure.Name = "lblPremièreHeure"
        Me.lblPremièreHeure.Size = New System.Drawing.Size(78, 13)
        Me.lblPremièreHeure.TabIndex = 0
        Me.lblPremièreHeure.Text = "Première heure"
        'gbHeuresMoyennes
        Me.gbHeuresMoyennes.BackColor = System.Drawing.Color.DarkGray
        Me.gbHeuresMoyennes.Controls.Add(Me.cmdHLégale)
        Me.gbHeuresMoyennes.Controls.Add(Me.txtMLégales)
        Me.gbHeuresMoyennes.Controls.Add(Me.txtHLégale)
        Me.gbHeuresMoyennes.Controls.Add(Me.lblMLd)
        Me.gbHeuresMoyennes.Controls.Add(Me.lblHld)
        Me.gbHeuresMoyennes.Controls.Add(Me.lblHLégaleDemandée)
        Me.gbHeuresMoyennes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbHeuresMoyennes.Location = New System.Drawing.Point(536, 214)
        Me.gbHeuresMoyennes.Name = "gbHeuresMoyennes"
        Me.gbHeuresMoyennes.Size = New System.Drawing.Size(508, 66)
        Me.gbHeuresMoyennes.TabIndex = 23
        Me.gbHeuresMoyennes.TabStop = False
        Me.gbHeuresMoyennes.Text = "Calcul des heures moyennes locales"
        'cmdHLégale
        Me.cmdHLégale.BackColor = System.Drawing.Color.DarkGray
        Me.cmdHLégale.Enabled = False
        Me.cmdHLégale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHLégale.Location = New System.Drawing.Point(370, 14)
        Me.cmdHLégale.Name = "cmdHLégale"
        Me.cmdHLégale.Size = New System.Drawing.Size(125, 41)
        Me.cmdHLégale.TabIndex = 5
        Me.cmdHLégale.Text = "Calculer l'heure" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "moyenne locale"
        Me.cmdHLégale.UseVisualStyleBackColor = False
        'txtMLégales
        Me.txtMLégales.BackColor = System.Drawing.Color.DarkGray
        Me.txtMLégales.Enabled = False
        Me.txtMLégales.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMLégales.Location = New System.Drawing.Point(241, 34)
        Me.txtMLégales.MaxLength = 2
        Me.txtMLégales.Name = "txtMLégales"
        Me.txtMLégales.Size = New System.Drawing.Size(46, 21)
        Me.txtMLégales.TabIndex = 4
        Me.txtMLégales.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtHLégale
        Me.txtHLégale.BackColor = System.Drawing.Color.DarkGray
        Me.txtHLégale.Enabled = False
        Me.txtHLégale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHLégale.Location = New System.Drawing.Point(177, 34)
        Me.txtHLégale.MaxLength = 2
        Me.txtHLégale.Name = "txtHLégale"
        Me.txtHLégale.Size = New System.Drawing.Size(47, 21)
        Me.txtHLégale.TabIndex = 3
        Me.txtHLégale.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblMLd
        Me.lblMLd.AutoSize = True
        Me.lblMLd.Location = New System.Drawing.Point(250, 16)
        Me.lblMLd.Name = "lblMLd"
        Me.lblMLd.Size = New System.Drawing.Size(31, 16)
        Me.lblMLd.TabIndex = 2
        Me.lblMLd.Text = "mn."
        'lblHld
        Me.lblHld.AutoSize = True
        Me.lblHld.Location = New System.Drawing.Point(192, 16)
        Me.lblHld.Name = "lblHld"
        Me.lblHld.Size = New System.Drawing.Size(22, 16)
        Me.lblHld.TabIndex = 1
        Me.lblHld.Text = "H."
        'lblHLégaleDemandée
        Me.lblHLégaleDemandée.AutoSize = True
        Me.lblHLégaleDemandée.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHLégaleDemandée.Location = New System.Drawing.Point(61, 39)
        Me.lblHLégaleDemandée.Name = "lblHLégaleDemandée"
        Me.lblHLégaleDemandée.Size = New System.Drawing.Size(103, 13)
        Me.lblHLégaleDemandée.TabIndex = 0
        Me.lblHLégaleDemandée.Text = "Heure demandée"
        'gbStyleDroit
        Me.gbStyleDroit.BackColor = System.Drawing.Color.DarkGray
        Me.gbStyleDroit.Controls.Add(Me.txtSDy)
        Me.gbStyleDroit.Controls.Add(Me.lblSDy)
        Me.gbStyleDroit.Controls.Add(Me.txtSDX)
        Me.gbStyleDroit.Controls.Add(Me.lblSDx)
        Me.gbStyleDroit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbStyleDroit.Location = New System.Drawing.Point(448, 160)
        Me.gbStyleDroit.Name = "gbStyleDroit"
        Me.gbStyleDroit.Size = New System.Drawing.Size(82, 74)
        Me.gbStyleDroit.TabIndex = 24
        Me.gbStyleDroit.TabStop = False
        Me.gbStyleDroit.Text = "Style Droit"
        'txtSDy
        Me.txtSDy.Enabled = False
        Me.txtSDy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSDy.Location = New System.Drawing.Point(20, 45)
        Me.txtSDy.MaxLength = 7
        Me.txtSDy.Name = "txtSDy"
        Me.txtSDy.Size = New System.Drawing.Size(52, 21)
        Me.txtSDy.TabIndex = 3
        Me.txtSDy.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblSDy
        Me.lblSDy.AutoSize = True
        Me.lblSDy.Location = New System.Drawing.Point(2, 48)
        Me.lblSDy.Name = "lblSDy"
        Me.lblSDy.Size = New System.Drawing.Size(19, 13)
        Me.lblSDy.TabIndex = 2
        Me.lblSDy.Text = "Y:"
        'txtSDX
        Me.txtSDX.Enabled = False
        Me.txtSDX.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSDX.Location = New System.Drawing.Point(20, 18)
        Me.txtSDX.MaxLength = 7
        Me.txtSDX.Name = "txtSDX"
        Me.txtSDX.Size = New System.Drawing.Size(52, 21)
        Me.txtSDX.TabIndex = 1
        Me.txtSDX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblSDx
        Me.lblSDx.AutoSize = True
        Me.lblSDx.Location = New System.Drawing.Point(2, 21)
        Me.lblSDx.Name = "lblSDx"
        Me.lblSDx.Size = New System.Drawing.Size(19, 13)
        Me.lblSDx.TabIndex = 0
        Me.lblSDx.Text = "X:"
        'lblAvertissement
        Me.lblAvertissement.AutoSize = True
        Me.lblAvertissement.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblAvertissement.Location = New System.Drawing.Point(650, 300)
        Me.lblAvertissement.Name = "lblAvertissement"
        Me.lblAvertissement.Size = New System.Drawing.Size(0, 13)
        Me.lblAvertissement.TabIndex = 25
        'cmdMéridienne
        Me.cmdMéridienne.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdMéridienne.BackColor = System.Drawing.Color.DarkGray
        Me.cmdMéridienne.Enabled = False
        Me.cmdMéridienne.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMéridienne.Location = New System.Drawing.Point(231, 698)
        Me.cmdMéridienne.Name = "cmdMéridienne"
        Me.cmdMéridienne.Size = New System.Drawing.Size(143, 39)
        Me.cmdMéridienne.TabIndex = 26
        Me.cmdMéridienne.Text = "Calculer la méridienne" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "des temps moyens"
        Me.cmdMéridienne.UseVisualStyleBackColor = False
        'cmdTemBabIta
        Me.cmdTemBabIta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdTemBabIta.BackColor = System.Drawing.Color.DarkGray
        Me.cmdTemBabIta.Enabled = False
        Me.cmdTemBabIta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTemBabIta.Location = New System.Drawing.Point(384, 698)
        Me.cmdTemBabIta.Name = "cmdTemBabIta"
        Me.cmdTemBabIta.Size = New System.Drawing.Size(212, 38)
        Me.cmdTemBabIta.TabIndex = 27
        Me.cmdTemBabIta.Text = "Calculer les heures temporaires," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "babyloniques, itali" &
    "ques.     (1/3)"
        Me.cmdTemBabIta.UseVisualStyleBackColor = False
        'cmdEpure
        Me.cmdEpure.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdEpure.BackColor = System.Drawing.Color.DarkGray
        Me.cmdEpure.Enabled = False
        Me.cmdEpure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEpure.Location = New System.Drawing.Point(606, 698)
        Me.cmdEpure.Name = "cmdEpure"
        Me.cmdEpure.Size = New System.Drawing.Size(75, 39)
        Me.cmdEpure.TabIndex = 28
        Me.cmdEpure.Text = "Epure"
        Me.cmdEpure.UseVisualStyleBackColor = False
        'cmdImprimer
        Me.cmdImprimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdImprimer.BackColor = System.Drawing.Color.DarkGray
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.Location = New System.Drawing.Point(975, 698)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(91, 39)
        Me.cmdImprimer.TabIndex = 29
        Me.cmdImprimer.Text = "Imprimer le tableau"
        Me.cmdImprimer.UseVisualStyleBackColor = False
        'imgPap
        Me.imgPap.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgPap.Image = My.Resources.Resources.PapillonGrisF
        Me.imgPap.InitialImage = Nothing
        Me.imgPap.Location = New System.Drawing.Point(1083, 697)
        Me.imgPap.Name = "imgPap"
        Me.imgPap.Size = New System.Drawing.Size(49, 47)
        Me.imgPap.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgPap.TabIndex = 30
        Me.imgPap.TabStop = False
        'cmdEpaisseur
        Me.cmdEpaisseur.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdEpaisseur.BackColor = System.Drawing.Color.DarkGray
        Me.cmdEpaisseur.Enabled = False
        Me.cmdEpaisseur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEpaisseur.Location = New System.Drawing.Point(691, 698)
        Me.cmdEpaisseur.Name = "cmdEpaisseur"
        Me.cmdEpaisseur.Size = New System.Drawing.Size(180, 38)
        Me.cmdEpaisseur.TabIndex = 31
        Me.cmdEpaisseur.Text = "Epaisseur du style et" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "décalage des lignes horaires" &
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.cmdEpaisseur.UseVisualStyleBackColor = False
        'dgwTcol
        Me.dgwTcol.AllowUserToAddRows = False
        Me.dgwTcol.AllowUserToDeleteRows = False
        Me.dgwTcol.AllowUserToResizeColumns = False
        Me.dgwTcol.AllowUserToResizeRows = False
        Me.dgwTcol.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgwTcol.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgwTcol.BackgroundColor = System.Drawing.Color.Gray
        Me.dgwTcol.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgwTcol.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgwTcol.ColumnHeadersHeight = 20
        Me.dgwTcol.ColumnHeadersVisible = False
        Me.dgwTcol.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgwTcol.EnableHeadersVisualStyles = False
        Me.dgwTcol.GridColor = System.Drawing.Color.Black
        Me.dgwTcol.Location = New System.Drawing.Point(12, 316)
        Me.dgwTcol.MaximumSize = New System.Drawing.Size(1188, 19)
        Me.dgwTcol.MinimumSize = New System.Drawing.Size(1188, 19)
        Me.dgwTcol.MultiSelect = False
        Me.dgwTcol.Name = "dgwTcol"
        Me.dgwTcol.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgwTcol.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgwTcol.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        Me.dgwTcol.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgwTcol.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgwTcol.ShowCellErrors = False
        Me.dgwTcol.ShowCellToolTips = False
        Me.dgwTcol.ShowEditingIcon = False
        Me.dgwTcol.ShowRowErrors = False
        Me.dgwTcol.Size = New System.Drawing.Size(1188, 19)
        Me.dgwTcol.TabIndex = 32
        Me.dgwTcol.TabStop = False
        'cdlImprimer
        Me.cdlImprimer.AllowPrintToFile = False
        Me.cdlImprimer.ShowNetwork = False
        Me.cdlImprimer.UseEXDialog = True
        'lblOrdre1
        Me.lblOrdre1.AutoSize = True
        Me.lblOrdre1.BackColor = System.Drawing.Color.Silver
        Me.lblOrdre1.Enabled = False
        Me.lblOrdre1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrdre1.ForeColor = System.Drawing.Color.Black
        Me.lblOrdre1.Location = New System.Drawing.Point(818, 493)
        Me.lblOrdre1.Name = "lblOrdre1"
        Me.lblOrdre1.Size = New System.Drawing.Size(85, 13)
        Me.lblOrdre1.TabIndex = 33
        Me.lblOrdre1.Text = "Tableau (1/3)"
        Me.lblOrdre1.Visible = False
        'lblInfoTemporaires
        Me.lblInfoTemporaires.AutoSize = True
        Me.lblInfoTemporaires.BackColor = System.Drawing.Color.Gray
        Me.lblInfoTemporaires.ForeColor = System.Drawing.Color.White
        Me.lblInfoTemporaires.Location = New System.Drawing.Point(580, 338)
        Me.lblInfoTemporaires.Name = "lblInfoTemporaires"
        Me.lblInfoTemporaires.Size = New System.Drawing.Size(551, 143)
        Me.lblInfoTemporaires.TabIndex = 34
        Me.lblInfoTemporaires.Text = resources.GetString("lblInfoTemporaires.Text")
        Me.lblInfoTemporaires.Visible = False
        'lblOrdre2
        Me.lblOrdre2.AutoSize = True
        Me.lblOrdre2.BackColor = System.Drawing.Color.Yellow
        Me.lblOrdre2.Enabled = False
        Me.lblOrdre2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrdre2.Location = New System.Drawing.Point(980, 493)
        Me.lblOrdre2.Name = "lblOrdre2"
        Me.lblOrdre2.Size = New System.Drawing.Size(93, 13)
        Me.lblOrdre2.TabIndex = 35
        Me.lblOrdre2.Text = "Tableau ( 2/3 )"
        Me.lblOrdre2.Visible = False
        'FrmCentreInaccessible
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1232, 746)
        Me.Controls.Add(Me.lblOrdre2)
        Me.Controls.Add(Me.lblInfoTemporaires)
        Me.Controls.Add(Me.lblOrdre1)
        Me.Controls.Add(Me.dgwTcol)
        Me.Controls.Add(Me.cmdEpaisseur)
        Me.Controls.Add(Me.imgPap)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Controls.Add(Me.cmdEpure)
        Me.Controls.Add(Me.cmdTemBabIta)
        Me.Controls.Add(Me.cmdMéridienne)
        Me.Controls.Add(Me.lblAvertissement)
        Me.Controls.Add(Me.gbStyleDroit)
        Me.Controls.Add(Me.gbHeuresMoyennes)
        Me.Controls.Add(Me.gbHeuresLimites)
        Me.Controls.Add(Me.gbStyle)
        Me.Controls.Add(Me.cmdCalculer)
        Me.Controls.Add(Me.dgwGrille)
        Me.Controls.Add(Me.lblInfoCoo)
        Me.Controls.Add(Me.lblImg5)
        Me.Controls.Add(Me.lblImg4)
        Me.Controls.Add(Me.lblImg3)
        Me.Controls.Add(Me.lblImg2)
        Me.Controls.Add(Me.lblImg1)
        Me.Controls.Add(Me.gbLaTable)
        Me.Controls.Add(Me.gbLeCadre)
        Me.Controls.Add(Me.imgCad)
        Me.Controls.Add(Me.cmdBonus)
        Me.Controls.Add(Me.gbDémarrage)
        Me.Controls.Add(Me.gbCorLong)
        Me.Controls.Add(Me.cmdUtilitaires)
        Me.Controls.Add(Me.cmdLisezMoi)
        Me.Controls.Add(Me.gbParamètres)
        Me.Controls.Add(Me.cmdQuitter)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(1248, 1440)
        Me.MinimumSize = New System.Drawing.Size(1248, 785)
        Me.Name = "FrmCentreInaccessible"
        Me.Text = resources.GetString("$this.Text")
        Me.TopMost = True
        Me.gbParamètres.ResumeLayout(False)
        Me.gbParamètres.PerformLayout()
        Me.gbCorLong.ResumeLayout(False)
        Me.gbCorLong.PerformLayout()
        Me.gbDémarrage.ResumeLayout(False)
        Me.gbDémarrage.PerformLayout()
        CType(Me.imgCad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbLeCadre.ResumeLayout(False)
        Me.gbLeCadre.PerformLayout()
        Me.gbLaTable.ResumeLayout(False)
        Me.gbLaTable.PerformLayout()
        CType(Me.dgwGrille, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbStyle.ResumeLayout(False)
        Me.gbStyle.PerformLayout()
        Me.gbHeuresLimites.ResumeLayout(False)
        Me.gbHeuresLimites.PerformLayout()
        Me.gbHeuresMoyennes.ResumeLayout(False)
        Me.gbHeuresMoyennes.PerformLayout()
        Me.gbStyleDroit.ResumeLayout(False)
        Me.gbStyleDroit.PerformLayout()
        CType(Me.imgPap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgwTcol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
