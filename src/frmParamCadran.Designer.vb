Partial Class frmParamCadran
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParamCadran))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtLieuDit = New System.Windows.Forms.TextBox()
        Me.txtLatDeg = New System.Windows.Forms.TextBox()
        Me.txtLatMin = New System.Windows.Forms.TextBox()
        Me.txtLatSec = New System.Windows.Forms.TextBox()
        Me.txtLongDeg = New System.Windows.Forms.TextBox()
        Me.txtLongMin = New System.Windows.Forms.TextBox()
        Me.txtLongSec = New System.Windows.Forms.TextBox()
        Me.txtDécliDeg = New System.Windows.Forms.TextBox()
        Me.txtDécliMin = New System.Windows.Forms.TextBox()
        Me.txtDécliSec = New System.Windows.Forms.TextBox()
        Me.txtLgStyle = New System.Windows.Forms.TextBox()
        Me.txtReport = New System.Windows.Forms.TextBox()
        Me.lblLieudit = New System.Windows.Forms.Label()
        Me.lblLatitude = New System.Windows.Forms.Label()
        Me.lblLongitude = New System.Windows.Forms.Label()
        Me.lblDéclinaison = New System.Windows.Forms.Label()
        Me.lblLongueurStyle = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblNordSud = New System.Windows.Forms.Label()
        Me.lblEstOuest = New System.Windows.Forms.Label()
        Me.lblWE = New System.Windows.Forms.Label()
        Me.gbLongitude = New System.Windows.Forms.GroupBox()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.lblCorLong = New System.Windows.Forms.Label()
        Me.txtCorlong = New System.Windows.Forms.TextBox()
        Me.gbStyle = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblStyleRésultats7 = New System.Windows.Forms.Label()
        Me.lblStyleRésultats6 = New System.Windows.Forms.Label()
        Me.lblStyleRésultats5 = New System.Windows.Forms.Label()
        Me.lblStyleRésultats4 = New System.Windows.Forms.Label()
        Me.lblStyleRésultats3 = New System.Windows.Forms.Label()
        Me.lblStyleRésultats2 = New System.Windows.Forms.Label()
        Me.lblStyleRésultats1 = New System.Windows.Forms.Label()
        Me.txtStyleReport = New System.Windows.Forms.TextBox()
        Me.txtStyleATabulaire = New System.Windows.Forms.TextBox()
        Me.txtStyleAlpha = New System.Windows.Forms.TextBox()
        Me.txtStyleRapp = New System.Windows.Forms.TextBox()
        Me.txtStyleDroit = New System.Windows.Forms.TextBox()
        Me.txtSousStylaire = New System.Windows.Forms.TextBox()
        Me.txtStyle = New System.Windows.Forms.TextBox()
        Me.cmdCalculer = New System.Windows.Forms.Button()
        Me.cmdQuitter = New System.Windows.Forms.Button()
        Me.imgPap = New System.Windows.Forms.PictureBox()
        Me.lblDeg = New System.Windows.Forms.Label()
        Me.lblMin = New System.Windows.Forms.Label()
        Me.lblSec = New System.Windows.Forms.Label()
        Me.gbHeuresLimites = New System.Windows.Forms.GroupBox()
        Me.lblDernièreHeure = New System.Windows.Forms.Label()
        Me.lblPremièreHeure = New System.Windows.Forms.Label()
        Me.txtDernièreHeure = New System.Windows.Forms.TextBox()
        Me.txtPremièreHeure = New System.Windows.Forms.TextBox()
        Me.cmdAide = New System.Windows.Forms.Button()
        Me.cmdUtilitaires = New System.Windows.Forms.Button()
        Me.cmdLisezMoi = New System.Windows.Forms.Button()
        Me.optHeureLocale = New System.Windows.Forms.RadioButton()
        Me.optHeureGreenwich = New System.Windows.Forms.RadioButton()
        Me.lblOptions = New System.Windows.Forms.Label()
        Me.gbHeuresMoyenne = New System.Windows.Forms.GroupBox()
        Me.cmdHlégale = New System.Windows.Forms.Button()
        Me.lblMLD = New System.Windows.Forms.Label()
        Me.lblHLD = New System.Windows.Forms.Label()
        Me.lblHLégaleDemandée = New System.Windows.Forms.Label()
        Me.txtMLégales = New System.Windows.Forms.TextBox()
        Me.txtHLégale = New System.Windows.Forms.TextBox()
        Me.cmdMéridienne = New System.Windows.Forms.Button()
        Me.cmdTemBabIta = New System.Windows.Forms.Button()
        Me.cmdImprimer = New System.Windows.Forms.Button()
        Me.lblAvertissement = New System.Windows.Forms.Label()
        Me.dgwGrille = New System.Windows.Forms.DataGridView()
        Me.cdlImprimer = New System.Windows.Forms.PrintDialog()
        Me.cmdAPropos = New System.Windows.Forms.Button()
        Me.dgwTCol = New System.Windows.Forms.DataGridView()
        Me.lblOptAPos = New System.Windows.Forms.Label()
        Me.lblOptDegGrade = New System.Windows.Forms.Label()
        Me.pd_printPage = New System.Drawing.Printing.PrintDocument()
        Me.cmdBonus = New System.Windows.Forms.Button()
        Me.cmdEpure = New System.Windows.Forms.Button()
        Me.dtpDate = New System.Windows.Forms.DateTimePicker()
        Me.lblObliquité = New System.Windows.Forms.Label()
        Me.cmdParamTable = New System.Windows.Forms.Button()
        Me.lblOrdre1 = New System.Windows.Forms.Label()
        Me.lblOrdre2 = New System.Windows.Forms.Label()
        Me.lblOrdre3 = New System.Windows.Forms.Label()
        Me.lblInfoTemporaires = New System.Windows.Forms.Label()
        Me.lblTableFait = New System.Windows.Forms.Label()
        Me.lblRapporteur = New System.Windows.Forms.Label()
        Me.cmdEpaisseur = New System.Windows.Forms.Button()
        Me.gbLongitude.SuspendLayout()
        Me.gbStyle.SuspendLayout()
        CType(Me.imgPap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbHeuresLimites.SuspendLayout()
        Me.gbHeuresMoyenne.SuspendLayout()
        CType(Me.dgwGrille, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgwTCol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtLieuDit
        '
        Me.txtLieuDit.BackColor = System.Drawing.Color.White
        Me.txtLieuDit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLieuDit.Location = New System.Drawing.Point(67, 12)
        Me.txtLieuDit.Name = "txtLieuDit"
        Me.txtLieuDit.Size = New System.Drawing.Size(208, 21)
        Me.txtLieuDit.TabIndex = 0
        Me.txtLieuDit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLatDeg
        '
        Me.txtLatDeg.BackColor = System.Drawing.Color.Lime
        Me.txtLatDeg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLatDeg.Location = New System.Drawing.Point(94, 51)
        Me.txtLatDeg.MaxLength = 2
        Me.txtLatDeg.Name = "txtLatDeg"
        Me.txtLatDeg.Size = New System.Drawing.Size(36, 21)
        Me.txtLatDeg.TabIndex = 1
        Me.txtLatDeg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLatMin
        '
        Me.txtLatMin.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtLatMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLatMin.Location = New System.Drawing.Point(136, 51)
        Me.txtLatMin.MaxLength = 2
        Me.txtLatMin.Name = "txtLatMin"
        Me.txtLatMin.Size = New System.Drawing.Size(36, 21)
        Me.txtLatMin.TabIndex = 2
        Me.txtLatMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLatSec
        '
        Me.txtLatSec.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtLatSec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLatSec.Location = New System.Drawing.Point(178, 51)
        Me.txtLatSec.MaxLength = 2
        Me.txtLatSec.Name = "txtLatSec"
        Me.txtLatSec.Size = New System.Drawing.Size(36, 21)
        Me.txtLatSec.TabIndex = 3
        Me.txtLatSec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLongDeg
        '
        Me.txtLongDeg.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtLongDeg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLongDeg.Location = New System.Drawing.Point(94, 77)
        Me.txtLongDeg.MaxLength = 3
        Me.txtLongDeg.Name = "txtLongDeg"
        Me.txtLongDeg.Size = New System.Drawing.Size(36, 21)
        Me.txtLongDeg.TabIndex = 4
        Me.txtLongDeg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLongMin
        '
        Me.txtLongMin.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtLongMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLongMin.Location = New System.Drawing.Point(136, 77)
        Me.txtLongMin.MaxLength = 2
        Me.txtLongMin.Name = "txtLongMin"
        Me.txtLongMin.Size = New System.Drawing.Size(36, 21)
        Me.txtLongMin.TabIndex = 5
        Me.txtLongMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLongSec
        '
        Me.txtLongSec.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtLongSec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLongSec.Location = New System.Drawing.Point(178, 77)
        Me.txtLongSec.MaxLength = 2
        Me.txtLongSec.Name = "txtLongSec"
        Me.txtLongSec.Size = New System.Drawing.Size(36, 21)
        Me.txtLongSec.TabIndex = 6
        Me.txtLongSec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDécliDeg
        '
        Me.txtDécliDeg.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDécliDeg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDécliDeg.Location = New System.Drawing.Point(94, 102)
        Me.txtDécliDeg.MaxLength = 3
        Me.txtDécliDeg.Name = "txtDécliDeg"
        Me.txtDécliDeg.Size = New System.Drawing.Size(36, 21)
        Me.txtDécliDeg.TabIndex = 7
        Me.txtDécliDeg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDécliMin
        '
        Me.txtDécliMin.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDécliMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDécliMin.Location = New System.Drawing.Point(136, 103)
        Me.txtDécliMin.MaxLength = 2
        Me.txtDécliMin.Name = "txtDécliMin"
        Me.txtDécliMin.Size = New System.Drawing.Size(36, 21)
        Me.txtDécliMin.TabIndex = 8
        Me.txtDécliMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDécliSec
        '
        Me.txtDécliSec.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDécliSec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDécliSec.Location = New System.Drawing.Point(178, 103)
        Me.txtDécliSec.MaxLength = 2
        Me.txtDécliSec.Name = "txtDécliSec"
        Me.txtDécliSec.Size = New System.Drawing.Size(36, 21)
        Me.txtDécliSec.TabIndex = 9
        Me.txtDécliSec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLgStyle
        '
        Me.txtLgStyle.BackColor = System.Drawing.Color.Lime
        Me.txtLgStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLgStyle.Location = New System.Drawing.Point(136, 129)
        Me.txtLgStyle.MaxLength = 6
        Me.txtLgStyle.Name = "txtLgStyle"
        Me.txtLgStyle.Size = New System.Drawing.Size(50, 21)
        Me.txtLgStyle.TabIndex = 10
        Me.txtLgStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtReport
        '
        Me.txtReport.BackColor = System.Drawing.Color.Lime
        Me.txtReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReport.Location = New System.Drawing.Point(225, 152)
        Me.txtReport.MaxLength = 6
        Me.txtReport.Name = "txtReport"
        Me.txtReport.Size = New System.Drawing.Size(50, 21)
        Me.txtReport.TabIndex = 11
        Me.txtReport.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblLieudit
        '
        Me.lblLieudit.AutoSize = True
        Me.lblLieudit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLieudit.Location = New System.Drawing.Point(12, 15)
        Me.lblLieudit.Name = "lblLieudit"
        Me.lblLieudit.Size = New System.Drawing.Size(49, 13)
        Me.lblLieudit.TabIndex = 12
        Me.lblLieudit.Text = "Lieu-dit"
        Me.lblLieudit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLatitude
        '
        Me.lblLatitude.AutoSize = True
        Me.lblLatitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLatitude.Location = New System.Drawing.Point(12, 57)
        Me.lblLatitude.Name = "lblLatitude"
        Me.lblLatitude.Size = New System.Drawing.Size(53, 13)
        Me.lblLatitude.TabIndex = 13
        Me.lblLatitude.Text = "Latitude"
        Me.lblLatitude.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLongitude
        '
        Me.lblLongitude.AutoSize = True
        Me.lblLongitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLongitude.Location = New System.Drawing.Point(12, 80)
        Me.lblLongitude.Name = "lblLongitude"
        Me.lblLongitude.Size = New System.Drawing.Size(63, 13)
        Me.lblLongitude.TabIndex = 14
        Me.lblLongitude.Text = "Longitude"
        Me.lblLongitude.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDéclinaison
        '
        Me.lblDéclinaison.AutoSize = True
        Me.lblDéclinaison.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblDéclinaison.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDéclinaison.Location = New System.Drawing.Point(12, 105)
        Me.lblDéclinaison.Name = "lblDéclinaison"
        Me.lblDéclinaison.Size = New System.Drawing.Size(73, 13)
        Me.lblDéclinaison.TabIndex = 15
        Me.lblDéclinaison.Text = "Déclinaison"
        Me.lblDéclinaison.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLongueurStyle
        '
        Me.lblLongueurStyle.AutoSize = True
        Me.lblLongueurStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLongueurStyle.Location = New System.Drawing.Point(12, 132)
        Me.lblLongueurStyle.Name = "lblLongueurStyle"
        Me.lblLongueurStyle.Size = New System.Drawing.Size(108, 13)
        Me.lblLongueurStyle.TabIndex = 16
        Me.lblLongueurStyle.Text = "Longueur du style"
        Me.lblLongueurStyle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 156)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(207, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Valeur pour le report des tangentes"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNordSud
        '
        Me.lblNordSud.BackColor = System.Drawing.Color.Red
        Me.lblNordSud.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNordSud.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNordSud.ForeColor = System.Drawing.Color.Black
        Me.lblNordSud.Location = New System.Drawing.Point(220, 50)
        Me.lblNordSud.Name = "lblNordSud"
        Me.lblNordSud.Size = New System.Drawing.Size(44, 20)
        Me.lblNordSud.TabIndex = 18
        Me.lblNordSud.Text = "Nord"
        Me.lblNordSud.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEstOuest
        '
        Me.lblEstOuest.BackColor = System.Drawing.Color.Red
        Me.lblEstOuest.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEstOuest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstOuest.ForeColor = System.Drawing.Color.Black
        Me.lblEstOuest.Location = New System.Drawing.Point(220, 77)
        Me.lblEstOuest.Name = "lblEstOuest"
        Me.lblEstOuest.Size = New System.Drawing.Size(44, 20)
        Me.lblEstOuest.TabIndex = 19
        Me.lblEstOuest.Text = "Ouest"
        Me.lblEstOuest.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWE
        '
        Me.lblWE.BackColor = System.Drawing.Color.Red
        Me.lblWE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblWE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWE.ForeColor = System.Drawing.Color.Black
        Me.lblWE.Location = New System.Drawing.Point(220, 102)
        Me.lblWE.Name = "lblWE"
        Me.lblWE.Size = New System.Drawing.Size(44, 20)
        Me.lblWE.TabIndex = 20
        Me.lblWE.Text = "Est"
        Me.lblWE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbLongitude
        '
        Me.gbLongitude.BackColor = System.Drawing.Color.Silver
        Me.gbLongitude.Controls.Add(Me.lblNote)
        Me.gbLongitude.Controls.Add(Me.lblCorLong)
        Me.gbLongitude.Controls.Add(Me.txtCorlong)
        Me.gbLongitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbLongitude.Location = New System.Drawing.Point(329, 12)
        Me.gbLongitude.Name = "gbLongitude"
        Me.gbLongitude.Size = New System.Drawing.Size(183, 133)
        Me.gbLongitude.TabIndex = 21
        Me.gbLongitude.TabStop = False
        Me.gbLongitude.Text = "Longitude"
        '
        'lblNote
        '
        Me.lblNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.Location = New System.Drawing.Point(4, 55)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(174, 77)
        Me.lblNote.TabIndex = 2
        Me.lblNote.Text = "Valeur temps de la longitude."
        Me.lblNote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCorLong
        '
        Me.lblCorLong.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCorLong.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCorLong.Location = New System.Drawing.Point(19, 19)
        Me.lblCorLong.Name = "lblCorLong"
        Me.lblCorLong.Size = New System.Drawing.Size(143, 13)
        Me.lblCorLong.TabIndex = 1
        Me.lblCorLong.Text = "Méridien origine"
        Me.lblCorLong.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCorlong
        '
        Me.txtCorlong.BackColor = System.Drawing.Color.White
        Me.txtCorlong.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCorlong.Location = New System.Drawing.Point(19, 33)
        Me.txtCorlong.Name = "txtCorlong"
        Me.txtCorlong.Size = New System.Drawing.Size(143, 21)
        Me.txtCorlong.TabIndex = 0
        Me.txtCorlong.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gbStyle
        '
        Me.gbStyle.BackColor = System.Drawing.Color.Silver
        Me.gbStyle.Controls.Add(Me.Label3)
        Me.gbStyle.Controls.Add(Me.lblStyleRésultats7)
        Me.gbStyle.Controls.Add(Me.lblStyleRésultats6)
        Me.gbStyle.Controls.Add(Me.lblStyleRésultats5)
        Me.gbStyle.Controls.Add(Me.lblStyleRésultats4)
        Me.gbStyle.Controls.Add(Me.lblStyleRésultats3)
        Me.gbStyle.Controls.Add(Me.lblStyleRésultats2)
        Me.gbStyle.Controls.Add(Me.lblStyleRésultats1)
        Me.gbStyle.Controls.Add(Me.txtStyleReport)
        Me.gbStyle.Controls.Add(Me.txtStyleATabulaire)
        Me.gbStyle.Controls.Add(Me.txtStyleAlpha)
        Me.gbStyle.Controls.Add(Me.txtStyleRapp)
        Me.gbStyle.Controls.Add(Me.txtStyleDroit)
        Me.gbStyle.Controls.Add(Me.txtSousStylaire)
        Me.gbStyle.Controls.Add(Me.txtStyle)
        Me.gbStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbStyle.Location = New System.Drawing.Point(526, 12)
        Me.gbStyle.Name = "gbStyle"
        Me.gbStyle.Size = New System.Drawing.Size(529, 133)
        Me.gbStyle.TabIndex = 3
        Me.gbStyle.TabStop = False
        Me.gbStyle.Text = "Style:  résultats du calcul."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(492, 98)
        Me.Label3.MaximumSize = New System.Drawing.Size(18, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 18)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "  "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStyleRésultats7
        '
        Me.lblStyleRésultats7.AutoSize = True
        Me.lblStyleRésultats7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStyleRésultats7.Location = New System.Drawing.Point(278, 100)
        Me.lblStyleRésultats7.Name = "lblStyleRésultats7"
        Me.lblStyleRésultats7.Size = New System.Drawing.Size(131, 13)
        Me.lblStyleRésultats7.TabIndex = 13
        Me.lblStyleRésultats7.Text = "Report de la tangente"
        Me.lblStyleRésultats7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStyleRésultats6
        '
        Me.lblStyleRésultats6.AutoSize = True
        Me.lblStyleRésultats6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStyleRésultats6.Location = New System.Drawing.Point(216, 76)
        Me.lblStyleRésultats6.Name = "lblStyleRésultats6"
        Me.lblStyleRésultats6.Size = New System.Drawing.Size(193, 13)
        Me.lblStyleRésultats6.TabIndex = 12
        Me.lblStyleRésultats6.Text = "Tangente de l'angle TABULAIRE"
        Me.lblStyleRésultats6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStyleRésultats5
        '
        Me.lblStyleRésultats5.AutoSize = True
        Me.lblStyleRésultats5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStyleRésultats5.Location = New System.Drawing.Point(191, 48)
        Me.lblStyleRésultats5.Name = "lblStyleRésultats5"
        Me.lblStyleRésultats5.Size = New System.Drawing.Size(218, 13)
        Me.lblStyleRésultats5.TabIndex = 11
        Me.lblStyleRésultats5.Text = "Angle TABULAIRE de la sous stylaire"
        Me.lblStyleRésultats5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStyleRésultats4
        '
        Me.lblStyleRésultats4.AutoSize = True
        Me.lblStyleRésultats4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStyleRésultats4.Location = New System.Drawing.Point(183, 21)
        Me.lblStyleRésultats4.Name = "lblStyleRésultats4"
        Me.lblStyleRésultats4.Size = New System.Drawing.Size(226, 13)
        Me.lblStyleRésultats4.TabIndex = 10
        Me.lblStyleRésultats4.Text = "Angle de POSITION de la sous stylaire"
        Me.lblStyleRésultats4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStyleRésultats3
        '
        Me.lblStyleRésultats3.AutoSize = True
        Me.lblStyleRésultats3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStyleRésultats3.Location = New System.Drawing.Point(10, 101)
        Me.lblStyleRésultats3.Name = "lblStyleRésultats3"
        Me.lblStyleRésultats3.Size = New System.Drawing.Size(64, 13)
        Me.lblStyleRésultats3.TabIndex = 9
        Me.lblStyleRésultats3.Text = "Style droit"
        Me.lblStyleRésultats3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStyleRésultats2
        '
        Me.lblStyleRésultats2.AutoSize = True
        Me.lblStyleRésultats2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStyleRésultats2.Location = New System.Drawing.Point(10, 74)
        Me.lblStyleRésultats2.Name = "lblStyleRésultats2"
        Me.lblStyleRésultats2.Size = New System.Drawing.Size(79, 13)
        Me.lblStyleRésultats2.TabIndex = 8
        Me.lblStyleRésultats2.Text = "Sous stylaire"
        Me.lblStyleRésultats2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStyleRésultats1
        '
        Me.lblStyleRésultats1.AutoSize = True
        Me.lblStyleRésultats1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStyleRésultats1.Location = New System.Drawing.Point(10, 48)
        Me.lblStyleRésultats1.Name = "lblStyleRésultats1"
        Me.lblStyleRésultats1.Size = New System.Drawing.Size(35, 13)
        Me.lblStyleRésultats1.TabIndex = 7
        Me.lblStyleRésultats1.Text = "Style"
        Me.lblStyleRésultats1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtStyleReport
        '
        Me.txtStyleReport.BackColor = System.Drawing.Color.White
        Me.txtStyleReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStyleReport.Location = New System.Drawing.Point(412, 97)
        Me.txtStyleReport.Name = "txtStyleReport"
        Me.txtStyleReport.Size = New System.Drawing.Size(75, 21)
        Me.txtStyleReport.TabIndex = 6
        Me.txtStyleReport.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtStyleATabulaire
        '
        Me.txtStyleATabulaire.BackColor = System.Drawing.Color.White
        Me.txtStyleATabulaire.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStyleATabulaire.Location = New System.Drawing.Point(412, 71)
        Me.txtStyleATabulaire.Name = "txtStyleATabulaire"
        Me.txtStyleATabulaire.Size = New System.Drawing.Size(100, 21)
        Me.txtStyleATabulaire.TabIndex = 5
        Me.txtStyleATabulaire.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtStyleAlpha
        '
        Me.txtStyleAlpha.BackColor = System.Drawing.Color.White
        Me.txtStyleAlpha.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStyleAlpha.Location = New System.Drawing.Point(412, 44)
        Me.txtStyleAlpha.Name = "txtStyleAlpha"
        Me.txtStyleAlpha.Size = New System.Drawing.Size(100, 21)
        Me.txtStyleAlpha.TabIndex = 4
        Me.txtStyleAlpha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtStyleRapp
        '
        Me.txtStyleRapp.BackColor = System.Drawing.Color.White
        Me.txtStyleRapp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStyleRapp.Location = New System.Drawing.Point(412, 18)
        Me.txtStyleRapp.Name = "txtStyleRapp"
        Me.txtStyleRapp.Size = New System.Drawing.Size(100, 21)
        Me.txtStyleRapp.TabIndex = 3
        Me.txtStyleRapp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtStyleDroit
        '
        Me.txtStyleDroit.BackColor = System.Drawing.Color.White
        Me.txtStyleDroit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStyleDroit.Location = New System.Drawing.Point(93, 97)
        Me.txtStyleDroit.Name = "txtStyleDroit"
        Me.txtStyleDroit.Size = New System.Drawing.Size(80, 21)
        Me.txtStyleDroit.TabIndex = 2
        Me.txtStyleDroit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSousStylaire
        '
        Me.txtSousStylaire.BackColor = System.Drawing.Color.White
        Me.txtSousStylaire.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSousStylaire.Location = New System.Drawing.Point(93, 71)
        Me.txtSousStylaire.MaxLength = 6
        Me.txtSousStylaire.Name = "txtSousStylaire"
        Me.txtSousStylaire.Size = New System.Drawing.Size(80, 21)
        Me.txtSousStylaire.TabIndex = 1
        Me.txtSousStylaire.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtStyle
        '
        Me.txtStyle.BackColor = System.Drawing.Color.White
        Me.txtStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStyle.Location = New System.Drawing.Point(93, 45)
        Me.txtStyle.MaxLength = 6
        Me.txtStyle.Name = "txtStyle"
        Me.txtStyle.Size = New System.Drawing.Size(80, 21)
        Me.txtStyle.TabIndex = 0
        Me.txtStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdCalculer
        '
        Me.cmdCalculer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCalculer.AutoEllipsis = True
        Me.cmdCalculer.BackColor = System.Drawing.Color.Red
        Me.cmdCalculer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculer.Location = New System.Drawing.Point(12, 697)
        Me.cmdCalculer.Name = "cmdCalculer"
        Me.cmdCalculer.Size = New System.Drawing.Size(204, 41)
        Me.cmdCalculer.TabIndex = 22
        Me.cmdCalculer.Text = "Calculer les lignes horaires et les courbes de déclinaison"
        Me.cmdCalculer.UseVisualStyleBackColor = False
        '
        'cmdQuitter
        '
        Me.cmdQuitter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdQuitter.BackColor = System.Drawing.Color.Red
        Me.cmdQuitter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitter.Location = New System.Drawing.Point(984, 697)
        Me.cmdQuitter.Name = "cmdQuitter"
        Me.cmdQuitter.Size = New System.Drawing.Size(70, 39)
        Me.cmdQuitter.TabIndex = 23
        Me.cmdQuitter.Text = "Quitter"
        Me.cmdQuitter.UseVisualStyleBackColor = False
        '
        'imgPap
        '
        Me.imgPap.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgPap.Image = My.Resources.Resources.PapillonGrisC1
        Me.imgPap.InitialImage = Nothing
        Me.imgPap.Location = New System.Drawing.Point(943, 697)
        Me.imgPap.Name = "imgPap"
        Me.imgPap.Size = New System.Drawing.Size(41, 41)
        Me.imgPap.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgPap.TabIndex = 24
        Me.imgPap.TabStop = False
        '
        'lblDeg
        '
        Me.lblDeg.AutoSize = True
        Me.lblDeg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeg.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblDeg.Location = New System.Drawing.Point(105, 35)
        Me.lblDeg.MaximumSize = New System.Drawing.Size(10, 12)
        Me.lblDeg.Name = "lblDeg"
        Me.lblDeg.Size = New System.Drawing.Size(10, 12)
        Me.lblDeg.TabIndex = 25
        Me.lblDeg.Text = "o"
        Me.lblDeg.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblMin
        '
        Me.lblMin.AutoSize = True
        Me.lblMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMin.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblMin.Location = New System.Drawing.Point(148, 39)
        Me.lblMin.MaximumSize = New System.Drawing.Size(10, 10)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(10, 10)
        Me.lblMin.TabIndex = 26
        Me.lblMin.Text = "'"
        Me.lblMin.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblSec
        '
        Me.lblSec.AutoSize = True
        Me.lblSec.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSec.Location = New System.Drawing.Point(188, 39)
        Me.lblSec.MaximumSize = New System.Drawing.Size(12, 10)
        Me.lblSec.Name = "lblSec"
        Me.lblSec.Size = New System.Drawing.Size(12, 10)
        Me.lblSec.TabIndex = 27
        Me.lblSec.Text = """"
        '
        'gbHeuresLimites
        '
        Me.gbHeuresLimites.BackColor = System.Drawing.Color.Silver
        Me.gbHeuresLimites.Controls.Add(Me.lblDernièreHeure)
        Me.gbHeuresLimites.Controls.Add(Me.lblPremièreHeure)
        Me.gbHeuresLimites.Controls.Add(Me.txtDernièreHeure)
        Me.gbHeuresLimites.Controls.Add(Me.txtPremièreHeure)
        Me.gbHeuresLimites.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbHeuresLimites.Location = New System.Drawing.Point(528, 150)
        Me.gbHeuresLimites.Name = "gbHeuresLimites"
        Me.gbHeuresLimites.Size = New System.Drawing.Size(529, 46)
        Me.gbHeuresLimites.TabIndex = 28
        Me.gbHeuresLimites.TabStop = False
        Me.gbHeuresLimites.Text = "Heures limites du calcul."
        '
        'lblDernièreHeure
        '
        Me.lblDernièreHeure.AutoSize = True
        Me.lblDernièreHeure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDernièreHeure.Location = New System.Drawing.Point(289, 24)
        Me.lblDernièreHeure.Name = "lblDernièreHeure"
        Me.lblDernièreHeure.Size = New System.Drawing.Size(77, 13)
        Me.lblDernièreHeure.TabIndex = 3
        Me.lblDernièreHeure.Text = "Dernière heure"
        Me.lblDernièreHeure.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPremièreHeure
        '
        Me.lblPremièreHeure.AutoSize = True
        Me.lblPremièreHeure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPremièreHeure.Location = New System.Drawing.Point(16, 24)
        Me.lblPremièreHeure.Name = "lblPremièreHeure"
        Me.lblPremièreHeure.Size = New System.Drawing.Size(78, 13)
        Me.lblPremièreHeure.TabIndex = 2
        Me.lblPremièreHeure.Text = "Première heure"
        Me.lblPremièreHeure.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDernièreHeure
        '
        Me.txtDernièreHeure.BackColor = System.Drawing.Color.White
        Me.txtDernièreHeure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDernièreHeure.Location = New System.Drawing.Point(368, 21)
        Me.txtDernièreHeure.Name = "txtDernièreHeure"
        Me.txtDernièreHeure.Size = New System.Drawing.Size(144, 21)
        Me.txtDernièreHeure.TabIndex = 1
        Me.txtDernièreHeure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPremièreHeure
        '
        Me.txtPremièreHeure.BackColor = System.Drawing.Color.White
        Me.txtPremièreHeure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPremièreHeure.Location = New System.Drawing.Point(96, 21)
        Me.txtPremièreHeure.Name = "txtPremièreHeure"
        Me.txtPremièreHeure.Size = New System.Drawing.Size(144, 21)
        Me.txtPremièreHeure.TabIndex = 0
        Me.txtPremièreHeure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdAide
        '
        Me.cmdAide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdAide.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAide.Location = New System.Drawing.Point(330, 132)
        Me.cmdAide.MaximumSize = New System.Drawing.Size(90, 37)
        Me.cmdAide.Name = "cmdAide"
        Me.cmdAide.Size = New System.Drawing.Size(90, 0)
        Me.cmdAide.TabIndex = 29
        Me.cmdAide.Text = "Lisez-moi"
        Me.cmdAide.UseVisualStyleBackColor = False
        '
        'cmdUtilitaires
        '
        Me.cmdUtilitaires.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdUtilitaires.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUtilitaires.Location = New System.Drawing.Point(427, 178)
        Me.cmdUtilitaires.Name = "cmdUtilitaires"
        Me.cmdUtilitaires.Size = New System.Drawing.Size(84, 30)
        Me.cmdUtilitaires.TabIndex = 30
        Me.cmdUtilitaires.Text = "Utilitaires"
        Me.cmdUtilitaires.UseVisualStyleBackColor = False
        '
        'cmdLisezMoi
        '
        Me.cmdLisezMoi.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdLisezMoi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLisezMoi.Location = New System.Drawing.Point(329, 178)
        Me.cmdLisezMoi.Name = "cmdLisezMoi"
        Me.cmdLisezMoi.Size = New System.Drawing.Size(84, 30)
        Me.cmdLisezMoi.TabIndex = 31
        Me.cmdLisezMoi.Text = "Lisez-moi"
        Me.cmdLisezMoi.UseVisualStyleBackColor = False
        '
        'optHeureLocale
        '
        Me.optHeureLocale.AutoSize = True
        Me.optHeureLocale.Checked = True
        Me.optHeureLocale.Location = New System.Drawing.Point(67, 223)
        Me.optHeureLocale.Name = "optHeureLocale"
        Me.optHeureLocale.Size = New System.Drawing.Size(121, 17)
        Me.optHeureLocale.TabIndex = 32
        Me.optHeureLocale.TabStop = True
        Me.optHeureLocale.Text = "Heure solaire locale."
        Me.optHeureLocale.UseVisualStyleBackColor = True
        '
        'optHeureGreenwich
        '
        Me.optHeureGreenwich.AutoSize = True
        Me.optHeureGreenwich.Location = New System.Drawing.Point(67, 239)
        Me.optHeureGreenwich.Name = "optHeureGreenwich"
        Me.optHeureGreenwich.Size = New System.Drawing.Size(159, 17)
        Me.optHeureGreenwich.TabIndex = 33
        Me.optHeureGreenwich.Text = "Heure solaire de Greenwich."
        Me.optHeureGreenwich.UseVisualStyleBackColor = True
        '
        'lblOptions
        '
        Me.lblOptions.AutoSize = True
        Me.lblOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptions.Location = New System.Drawing.Point(12, 231)
        Me.lblOptions.Name = "lblOptions"
        Me.lblOptions.Size = New System.Drawing.Size(50, 13)
        Me.lblOptions.TabIndex = 34
        Me.lblOptions.Text = "Options"
        '
        'gbHeuresMoyenne
        '
        Me.gbHeuresMoyenne.BackColor = System.Drawing.Color.Silver
        Me.gbHeuresMoyenne.Controls.Add(Me.cmdHlégale)
        Me.gbHeuresMoyenne.Controls.Add(Me.lblMLD)
        Me.gbHeuresMoyenne.Controls.Add(Me.lblHLD)
        Me.gbHeuresMoyenne.Controls.Add(Me.lblHLégaleDemandée)
        Me.gbHeuresMoyenne.Controls.Add(Me.txtMLégales)
        Me.gbHeuresMoyenne.Controls.Add(Me.txtHLégale)
        Me.gbHeuresMoyenne.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbHeuresMoyenne.Location = New System.Drawing.Point(530, 200)
        Me.gbHeuresMoyenne.Name = "gbHeuresMoyenne"
        Me.gbHeuresMoyenne.Size = New System.Drawing.Size(527, 66)
        Me.gbHeuresMoyenne.TabIndex = 35
        Me.gbHeuresMoyenne.TabStop = False
        Me.gbHeuresMoyenne.Text = "Calcul des heures moyennes locales."
        '
        'cmdHlégale
        '
        Me.cmdHlégale.BackColor = System.Drawing.Color.DarkGray
        Me.cmdHlégale.Enabled = False
        Me.cmdHlégale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHlégale.ForeColor = System.Drawing.Color.Black
        Me.cmdHlégale.Location = New System.Drawing.Point(366, 14)
        Me.cmdHlégale.Name = "cmdHlégale"
        Me.cmdHlégale.Size = New System.Drawing.Size(149, 43)
        Me.cmdHlégale.TabIndex = 7
        Me.cmdHlégale.Text = "Calculer l'heure moyenne locale"
        Me.cmdHlégale.UseVisualStyleBackColor = False
        '
        'lblMLD
        '
        Me.lblMLD.AutoSize = True
        Me.lblMLD.Location = New System.Drawing.Point(250, 16)
        Me.lblMLD.Name = "lblMLD"
        Me.lblMLD.Size = New System.Drawing.Size(31, 16)
        Me.lblMLD.TabIndex = 5
        Me.lblMLD.Text = "mn."
        Me.lblMLD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHLD
        '
        Me.lblHLD.AutoSize = True
        Me.lblHLD.Location = New System.Drawing.Point(192, 16)
        Me.lblHLD.Name = "lblHLD"
        Me.lblHLD.Size = New System.Drawing.Size(22, 16)
        Me.lblHLD.TabIndex = 4
        Me.lblHLD.Text = "H."
        Me.lblHLD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHLégaleDemandée
        '
        Me.lblHLégaleDemandée.AutoSize = True
        Me.lblHLégaleDemandée.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHLégaleDemandée.Location = New System.Drawing.Point(61, 39)
        Me.lblHLégaleDemandée.Name = "lblHLégaleDemandée"
        Me.lblHLégaleDemandée.Size = New System.Drawing.Size(103, 13)
        Me.lblHLégaleDemandée.TabIndex = 3
        Me.lblHLégaleDemandée.Text = "Heure demandée"
        Me.lblHLégaleDemandée.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMLégales
        '
        Me.txtMLégales.BackColor = System.Drawing.Color.DarkGray
        Me.txtMLégales.Enabled = False
        Me.txtMLégales.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMLégales.Location = New System.Drawing.Point(241, 34)
        Me.txtMLégales.MaxLength = 2
        Me.txtMLégales.Name = "txtMLégales"
        Me.txtMLégales.Size = New System.Drawing.Size(46, 21)
        Me.txtMLégales.TabIndex = 1
        Me.txtMLégales.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtHLégale
        '
        Me.txtHLégale.BackColor = System.Drawing.Color.DarkGray
        Me.txtHLégale.Enabled = False
        Me.txtHLégale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHLégale.Location = New System.Drawing.Point(177, 34)
        Me.txtHLégale.MaxLength = 2
        Me.txtHLégale.Name = "txtHLégale"
        Me.txtHLégale.Size = New System.Drawing.Size(47, 21)
        Me.txtHLégale.TabIndex = 0
        Me.txtHLégale.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdMéridienne
        '
        Me.cmdMéridienne.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdMéridienne.BackColor = System.Drawing.Color.DarkGray
        Me.cmdMéridienne.Enabled = False
        Me.cmdMéridienne.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMéridienne.ForeColor = System.Drawing.Color.Black
        Me.cmdMéridienne.Location = New System.Drawing.Point(218, 697)
        Me.cmdMéridienne.Name = "cmdMéridienne"
        Me.cmdMéridienne.Size = New System.Drawing.Size(143, 39)
        Me.cmdMéridienne.TabIndex = 36
        Me.cmdMéridienne.Text = "Calculer la méridienne de temps moyen"
        Me.cmdMéridienne.UseVisualStyleBackColor = False
        '
        'cmdTemBabIta
        '
        Me.cmdTemBabIta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdTemBabIta.BackColor = System.Drawing.Color.DarkGray
        Me.cmdTemBabIta.Enabled = False
        Me.cmdTemBabIta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTemBabIta.ForeColor = System.Drawing.Color.Black
        Me.cmdTemBabIta.Location = New System.Drawing.Point(363, 697)
        Me.cmdTemBabIta.Name = "cmdTemBabIta"
        Me.cmdTemBabIta.Size = New System.Drawing.Size(197, 39)
        Me.cmdTemBabIta.TabIndex = 37
        Me.cmdTemBabIta.Text = "Calculer les heures temporaires," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "babyloniques, italiques.     (1/3)"
        Me.cmdTemBabIta.UseVisualStyleBackColor = False
        '
        'cmdImprimer
        '
        Me.cmdImprimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdImprimer.BackColor = System.Drawing.Color.DarkGray
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.ForeColor = System.Drawing.Color.Black
        Me.cmdImprimer.Location = New System.Drawing.Point(861, 697)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(80, 39)
        Me.cmdImprimer.TabIndex = 38
        Me.cmdImprimer.Text = "Imprimer le tableau"
        Me.cmdImprimer.UseVisualStyleBackColor = False
        '
        'lblAvertissement
        '
        Me.lblAvertissement.AutoSize = True
        Me.lblAvertissement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvertissement.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblAvertissement.Location = New System.Drawing.Point(15, 275)
        Me.lblAvertissement.Name = "lblAvertissement"
        Me.lblAvertissement.Size = New System.Drawing.Size(841, 13)
        Me.lblAvertissement.TabIndex = 39
        Me.lblAvertissement.Text = resources.GetString("lblAvertissement.Text")
        Me.lblAvertissement.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgwGrille
        '
        Me.dgwGrille.AllowUserToAddRows = False
        Me.dgwGrille.AllowUserToDeleteRows = False
        Me.dgwGrille.AllowUserToResizeColumns = False
        Me.dgwGrille.AllowUserToResizeRows = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        Me.dgwGrille.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgwGrille.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgwGrille.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgwGrille.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgwGrille.BackgroundColor = System.Drawing.Color.Gray
        Me.dgwGrille.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgwGrille.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.NullValue = Nothing
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgwGrille.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgwGrille.ColumnHeadersVisible = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgwGrille.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgwGrille.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgwGrille.EnableHeadersVisualStyles = False
        Me.dgwGrille.GridColor = System.Drawing.Color.Black
        Me.dgwGrille.Location = New System.Drawing.Point(14, 291)
        Me.dgwGrille.MinimumSize = New System.Drawing.Size(1040, 400)
        Me.dgwGrille.MultiSelect = False
        Me.dgwGrille.Name = "dgwGrille"
        Me.dgwGrille.ReadOnly = True
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgwGrille.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgwGrille.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.NullValue = Nothing
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        Me.dgwGrille.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgwGrille.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgwGrille.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgwGrille.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.dgwGrille.RowTemplate.DefaultCellStyle.NullValue = Nothing
        Me.dgwGrille.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgwGrille.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Blue
        Me.dgwGrille.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgwGrille.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgwGrille.ShowCellErrors = False
        Me.dgwGrille.ShowCellToolTips = False
        Me.dgwGrille.ShowEditingIcon = False
        Me.dgwGrille.ShowRowErrors = False
        Me.dgwGrille.Size = New System.Drawing.Size(1040, 400)
        Me.dgwGrille.TabIndex = 40
        Me.dgwGrille.TabStop = False
        '
        'cdlImprimer
        '
        Me.cdlImprimer.AllowPrintToFile = False
        Me.cdlImprimer.ShowNetwork = False
        Me.cdlImprimer.UseEXDialog = True
        '
        'cmdAPropos
        '
        Me.cmdAPropos.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdAPropos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAPropos.Location = New System.Drawing.Point(329, 148)
        Me.cmdAPropos.Name = "cmdAPropos"
        Me.cmdAPropos.Size = New System.Drawing.Size(183, 28)
        Me.cmdAPropos.TabIndex = 42
        Me.cmdAPropos.Text = "A propos de RenbeFen."
        Me.cmdAPropos.UseVisualStyleBackColor = False
        '
        'dgwTCol
        '
        Me.dgwTCol.AllowUserToAddRows = False
        Me.dgwTCol.AllowUserToDeleteRows = False
        Me.dgwTCol.AllowUserToResizeColumns = False
        Me.dgwTCol.AllowUserToResizeRows = False
        Me.dgwTCol.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgwTCol.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgwTCol.BackgroundColor = System.Drawing.Color.Gray
        Me.dgwTCol.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgwTCol.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgwTCol.ColumnHeadersHeight = 17
        Me.dgwTCol.ColumnHeadersVisible = False
        Me.dgwTCol.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgwTCol.EnableHeadersVisualStyles = False
        Me.dgwTCol.GridColor = System.Drawing.Color.Black
        Me.dgwTCol.Location = New System.Drawing.Point(14, 291)
        Me.dgwTCol.MaximumSize = New System.Drawing.Size(1020, 21)
        Me.dgwTCol.MinimumSize = New System.Drawing.Size(1020, 21)
        Me.dgwTCol.MultiSelect = False
        Me.dgwTCol.Name = "dgwTCol"
        Me.dgwTCol.ReadOnly = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgwTCol.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgwTCol.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        Me.dgwTCol.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgwTCol.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgwTCol.ShowCellErrors = False
        Me.dgwTCol.ShowCellToolTips = False
        Me.dgwTCol.ShowEditingIcon = False
        Me.dgwTCol.ShowRowErrors = False
        Me.dgwTCol.Size = New System.Drawing.Size(1020, 21)
        Me.dgwTCol.TabIndex = 43
        Me.dgwTCol.TabStop = False
        '
        'lblOptAPos
        '
        Me.lblOptAPos.AutoSize = True
        Me.lblOptAPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptAPos.Location = New System.Drawing.Point(12, 197)
        Me.lblOptAPos.Name = "lblOptAPos"
        Me.lblOptAPos.Size = New System.Drawing.Size(123, 13)
        Me.lblOptAPos.TabIndex = 44
        Me.lblOptAPos.Text = "Angle de position en"
        '
        'lblOptDegGrade
        '
        Me.lblOptDegGrade.BackColor = System.Drawing.Color.Red
        Me.lblOptDegGrade.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOptDegGrade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptDegGrade.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblOptDegGrade.Location = New System.Drawing.Point(136, 192)
        Me.lblOptDegGrade.Name = "lblOptDegGrade"
        Me.lblOptDegGrade.Size = New System.Drawing.Size(59, 23)
        Me.lblOptDegGrade.TabIndex = 45
        Me.lblOptDegGrade.Text = " Degrés "
        Me.lblOptDegGrade.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdBonus
        '
        Me.cmdBonus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdBonus.BackColor = System.Drawing.Color.DarkGray
        Me.cmdBonus.Enabled = False
        Me.cmdBonus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBonus.ForeColor = System.Drawing.Color.Black
        Me.cmdBonus.Location = New System.Drawing.Point(799, 697)
        Me.cmdBonus.Name = "cmdBonus"
        Me.cmdBonus.Size = New System.Drawing.Size(60, 39)
        Me.cmdBonus.TabIndex = 46
        Me.cmdBonus.Text = "Bonus"
        Me.cmdBonus.UseVisualStyleBackColor = False
        '
        'cmdEpure
        '
        Me.cmdEpure.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdEpure.BackColor = System.Drawing.Color.DarkGray
        Me.cmdEpure.Enabled = False
        Me.cmdEpure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEpure.ForeColor = System.Drawing.Color.Black
        Me.cmdEpure.Location = New System.Drawing.Point(562, 697)
        Me.cmdEpure.Name = "cmdEpure"
        Me.cmdEpure.Size = New System.Drawing.Size(60, 39)
        Me.cmdEpure.TabIndex = 47
        Me.cmdEpure.Text = "Epure"
        Me.cmdEpure.UseVisualStyleBackColor = False
        '
        'dtpDate
        '
        Me.dtpDate.Location = New System.Drawing.Point(336, 239)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(167, 20)
        Me.dtpDate.TabIndex = 48
        Me.dtpDate.Visible = False
        '
        'lblObliquité
        '
        Me.lblObliquité.AutoSize = True
        Me.lblObliquité.ForeColor = System.Drawing.Color.Black
        Me.lblObliquité.Location = New System.Drawing.Point(330, 240)
        Me.lblObliquité.Name = "lblObliquité"
        Me.lblObliquité.Size = New System.Drawing.Size(0, 13)
        Me.lblObliquité.TabIndex = 49
        '
        'cmdParamTable
        '
        Me.cmdParamTable.BackColor = System.Drawing.Color.Lime
        Me.cmdParamTable.Enabled = False
        Me.cmdParamTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdParamTable.Location = New System.Drawing.Point(329, 211)
        Me.cmdParamTable.Name = "cmdParamTable"
        Me.cmdParamTable.Size = New System.Drawing.Size(183, 25)
        Me.cmdParamTable.TabIndex = 50
        Me.cmdParamTable.Text = "Paramètrer la table du cadran"
        Me.cmdParamTable.UseVisualStyleBackColor = False
        Me.cmdParamTable.Visible = False
        '
        'lblOrdre1
        '
        Me.lblOrdre1.AutoSize = True
        Me.lblOrdre1.BackColor = System.Drawing.Color.Violet
        Me.lblOrdre1.Enabled = False
        Me.lblOrdre1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrdre1.Location = New System.Drawing.Point(580, 493)
        Me.lblOrdre1.Name = "lblOrdre1"
        Me.lblOrdre1.Size = New System.Drawing.Size(93, 13)
        Me.lblOrdre1.TabIndex = 51
        Me.lblOrdre1.Text = "Tableau ( 1/3 )"
        Me.lblOrdre1.Visible = False
        '
        'lblOrdre2
        '
        Me.lblOrdre2.AutoSize = True
        Me.lblOrdre2.BackColor = System.Drawing.Color.Yellow
        Me.lblOrdre2.Enabled = False
        Me.lblOrdre2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrdre2.Location = New System.Drawing.Point(842, 493)
        Me.lblOrdre2.Name = "lblOrdre2"
        Me.lblOrdre2.Size = New System.Drawing.Size(93, 13)
        Me.lblOrdre2.TabIndex = 52
        Me.lblOrdre2.Text = "Tableau ( 2/3 )"
        Me.lblOrdre2.Visible = False
        '
        'lblOrdre3
        '
        Me.lblOrdre3.AutoSize = True
        Me.lblOrdre3.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.lblOrdre3.Enabled = False
        Me.lblOrdre3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrdre3.Location = New System.Drawing.Point(705, 515)
        Me.lblOrdre3.Name = "lblOrdre3"
        Me.lblOrdre3.Size = New System.Drawing.Size(93, 13)
        Me.lblOrdre3.TabIndex = 53
        Me.lblOrdre3.Text = "Tableau ( 3/3 )"
        Me.lblOrdre3.Visible = False
        '
        'lblInfoTemporaires
        '
        Me.lblInfoTemporaires.AutoSize = True
        Me.lblInfoTemporaires.BackColor = System.Drawing.Color.Gray
        Me.lblInfoTemporaires.Enabled = False
        Me.lblInfoTemporaires.ForeColor = System.Drawing.Color.White
        Me.lblInfoTemporaires.Location = New System.Drawing.Point(710, 292)
        Me.lblInfoTemporaires.Name = "lblInfoTemporaires"
        Me.lblInfoTemporaires.Size = New System.Drawing.Size(325, 208)
        Me.lblInfoTemporaires.TabIndex = 54
        Me.lblInfoTemporaires.Text = resources.GetString("lblInfoTemporaires.Text")
        Me.lblInfoTemporaires.Visible = False
        '
        'lblTableFait
        '
        Me.lblTableFait.AutoSize = True
        Me.lblTableFait.BackColor = System.Drawing.Color.Gray
        Me.lblTableFait.Enabled = False
        Me.lblTableFait.ForeColor = System.Drawing.Color.White
        Me.lblTableFait.Location = New System.Drawing.Point(708, 540)
        Me.lblTableFait.MaximumSize = New System.Drawing.Size(328, 145)
        Me.lblTableFait.Name = "lblTableFait"
        Me.lblTableFait.Size = New System.Drawing.Size(328, 145)
        Me.lblTableFait.TabIndex = 55
        Me.lblTableFait.Text = resources.GetString("lblTableFait.Text")
        Me.lblTableFait.Visible = False
        '
        'lblRapporteur
        '
        Me.lblRapporteur.AutoSize = True
        Me.lblRapporteur.ForeColor = System.Drawing.Color.Blue
        Me.lblRapporteur.Location = New System.Drawing.Point(65, 169)
        Me.lblRapporteur.Name = "lblRapporteur"
        Me.lblRapporteur.Size = New System.Drawing.Size(104, 13)
        Me.lblRapporteur.TabIndex = 56
        Me.lblRapporteur.Text = "( Côté du rapporteur)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdEpaisseur
        '
        Me.cmdEpaisseur.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdEpaisseur.BackColor = System.Drawing.Color.DarkGray
        Me.cmdEpaisseur.Enabled = False
        Me.cmdEpaisseur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEpaisseur.Location = New System.Drawing.Point(624, 697)
        Me.cmdEpaisseur.Name = "cmdEpaisseur"
        Me.cmdEpaisseur.Size = New System.Drawing.Size(173, 39)
        Me.cmdEpaisseur.TabIndex = 57
        Me.cmdEpaisseur.Text = "Epaisseur du style et calcul du 2me centre décalé"
        Me.cmdEpaisseur.UseVisualStyleBackColor = False
        '
        'frmParamCadran
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1069, 746)
        Me.Controls.Add(Me.cmdEpaisseur)
        Me.Controls.Add(Me.lblRapporteur)
        Me.Controls.Add(Me.lblTableFait)
        Me.Controls.Add(Me.lblInfoTemporaires)
        Me.Controls.Add(Me.lblOrdre3)
        Me.Controls.Add(Me.lblOrdre2)
        Me.Controls.Add(Me.lblOrdre1)
        Me.Controls.Add(Me.cmdParamTable)
        Me.Controls.Add(Me.lblObliquité)
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.cmdBonus)
        Me.Controls.Add(Me.lblOptDegGrade)
        Me.Controls.Add(Me.cmdEpure)
        Me.Controls.Add(Me.lblOptAPos)
        Me.Controls.Add(Me.imgPap)
        Me.Controls.Add(Me.dgwTCol)
        Me.Controls.Add(Me.cmdAPropos)
        Me.Controls.Add(Me.dgwGrille)
        Me.Controls.Add(Me.cmdMéridienne)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Controls.Add(Me.cmdTemBabIta)
        Me.Controls.Add(Me.gbHeuresMoyenne)
        Me.Controls.Add(Me.lblAvertissement)
        Me.Controls.Add(Me.lblOptions)
        Me.Controls.Add(Me.optHeureGreenwich)
        Me.Controls.Add(Me.optHeureLocale)
        Me.Controls.Add(Me.cmdLisezMoi)
        Me.Controls.Add(Me.cmdUtilitaires)
        Me.Controls.Add(Me.cmdAide)
        Me.Controls.Add(Me.gbHeuresLimites)
        Me.Controls.Add(Me.lblSec)
        Me.Controls.Add(Me.lblMin)
        Me.Controls.Add(Me.lblDeg)
        Me.Controls.Add(Me.cmdQuitter)
        Me.Controls.Add(Me.cmdCalculer)
        Me.Controls.Add(Me.gbStyle)
        Me.Controls.Add(Me.gbLongitude)
        Me.Controls.Add(Me.lblWE)
        Me.Controls.Add(Me.lblEstOuest)
        Me.Controls.Add(Me.lblNordSud)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblLongueurStyle)
        Me.Controls.Add(Me.lblDéclinaison)
        Me.Controls.Add(Me.lblLongitude)
        Me.Controls.Add(Me.lblLatitude)
        Me.Controls.Add(Me.lblLieudit)
        Me.Controls.Add(Me.txtReport)
        Me.Controls.Add(Me.txtLgStyle)
        Me.Controls.Add(Me.txtDécliSec)
        Me.Controls.Add(Me.txtDécliMin)
        Me.Controls.Add(Me.txtDécliDeg)
        Me.Controls.Add(Me.txtLongSec)
        Me.Controls.Add(Me.txtLongMin)
        Me.Controls.Add(Me.txtLongDeg)
        Me.Controls.Add(Me.txtLatSec)
        Me.Controls.Add(Me.txtLatMin)
        Me.Controls.Add(Me.txtLatDeg)
        Me.Controls.Add(Me.txtLieuDit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(1085, 1440)
        Me.MinimumSize = New System.Drawing.Size(1085, 785)
        Me.Name = "frmParamCadran"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "                                                                                                                                      Calcul d'un CADRAN SOLAIRE VERTICAL"
        Me.TopMost = True
        Me.gbLongitude.ResumeLayout(False)
        Me.gbLongitude.PerformLayout()
        Me.gbStyle.ResumeLayout(False)
        Me.gbStyle.PerformLayout()
        CType(Me.imgPap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbHeuresLimites.ResumeLayout(False)
        Me.gbHeuresLimites.PerformLayout()
        Me.gbHeuresMoyenne.ResumeLayout(False)
        Me.gbHeuresMoyenne.PerformLayout()
        CType(Me.dgwGrille, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgwTCol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
