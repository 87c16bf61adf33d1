<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDéclimur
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDéclimur))
        Me.cmdQuitter = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdProcédure = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblNordSud = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCa = New System.Windows.Forms.TextBox()
        Me.txtCb = New System.Windows.Forms.TextBox()
        Me.txtCc = New System.Windows.Forms.TextBox()
        Me.txtAa = New System.Windows.Forms.TextBox()
        Me.txtAb = New System.Windows.Forms.TextBox()
        Me.txtAc = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtDécli1 = New System.Windows.Forms.TextBox()
        Me.cmdCalculer1 = New System.Windows.Forms.Button()
        Me.txtCaa = New System.Windows.Forms.TextBox()
        Me.txtCbb = New System.Windows.Forms.TextBox()
        Me.txtCcc = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtAaa = New System.Windows.Forms.TextBox()
        Me.txtAbb = New System.Windows.Forms.TextBox()
        Me.txtAcc = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtDécli2 = New System.Windows.Forms.TextBox()
        Me.cmdCalculer2 = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtDécliMoyenne = New System.Windows.Forms.TextBox()
        Me.cmdEffacer = New System.Windows.Forms.Button()
        Me.imgDessin2 = New System.Windows.Forms.PictureBox()
        Me.imgDessin1 = New System.Windows.Forms.PictureBox()
        Me.imgPapillon = New System.Windows.Forms.PictureBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        CType(Me.imgDessin2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgDessin1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPapillon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdQuitter
        '
        Me.cmdQuitter.BackColor = System.Drawing.Color.Red
        Me.cmdQuitter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitter.Location = New System.Drawing.Point(897, 424)
        Me.cmdQuitter.Name = "cmdQuitter"
        Me.cmdQuitter.Size = New System.Drawing.Size(75, 30)
        Me.cmdQuitter.TabIndex = 0
        Me.cmdQuitter.Text = "Fermer"
        Me.cmdQuitter.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(276, 20)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Calcul de la déclinaison d'un mur."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(12, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(281, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Méthode personnelle pour caculer la déclinaison d'un mur."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(272, 78)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'cmdProcédure
        '
        Me.cmdProcédure.BackColor = System.Drawing.Color.Red
        Me.cmdProcédure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProcédure.ForeColor = System.Drawing.Color.Lime
        Me.cmdProcédure.Location = New System.Drawing.Point(12, 150)
        Me.cmdProcédure.Name = "cmdProcédure"
        Me.cmdProcédure.Size = New System.Drawing.Size(270, 36)
        Me.cmdProcédure.TabIndex = 10
        Me.cmdProcédure.Text = "Procédure et calcul de l'heure de passage " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "du soleil au méridien du cadran."
        Me.cmdProcédure.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(425, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 18)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Hémisphère"
        '
        'lblNordSud
        '
        Me.lblNordSud.AutoSize = True
        Me.lblNordSud.BackColor = System.Drawing.Color.Red
        Me.lblNordSud.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNordSud.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNordSud.Location = New System.Drawing.Point(525, 15)
        Me.lblNordSud.Name = "lblNordSud"
        Me.lblNordSud.Size = New System.Drawing.Size(49, 22)
        Me.lblNordSud.TabIndex = 12
        Me.lblNordSud.Text = "Nord"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(390, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(226, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Cliquer sur ""Nord"" pour changer d'hémisphère."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(100, 203)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 16)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "1er Triangle"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(794, 98)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(98, 16)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "2me Triangle"
        '
        'txtCa
        '
        Me.txtCa.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtCa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCa.Location = New System.Drawing.Point(72, 231)
        Me.txtCa.MaxLength = 6
        Me.txtCa.Name = "txtCa"
        Me.txtCa.Size = New System.Drawing.Size(45, 21)
        Me.txtCa.TabIndex = 16
        Me.txtCa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCb
        '
        Me.txtCb.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtCb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCb.Location = New System.Drawing.Point(72, 257)
        Me.txtCb.MaxLength = 6
        Me.txtCb.Name = "txtCb"
        Me.txtCb.Size = New System.Drawing.Size(45, 21)
        Me.txtCb.TabIndex = 17
        Me.txtCb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCc
        '
        Me.txtCc.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtCc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCc.Location = New System.Drawing.Point(72, 283)
        Me.txtCc.MaxLength = 6
        Me.txtCc.Name = "txtCc"
        Me.txtCc.Size = New System.Drawing.Size(45, 21)
        Me.txtCc.TabIndex = 18
        Me.txtCc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAa
        '
        Me.txtAa.BackColor = System.Drawing.Color.Black
        Me.txtAa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAa.Location = New System.Drawing.Point(187, 231)
        Me.txtAa.Name = "txtAa"
        Me.txtAa.Size = New System.Drawing.Size(79, 21)
        Me.txtAa.TabIndex = 19
        Me.txtAa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAb
        '
        Me.txtAb.BackColor = System.Drawing.Color.Black
        Me.txtAb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAb.Location = New System.Drawing.Point(187, 257)
        Me.txtAb.Name = "txtAb"
        Me.txtAb.Size = New System.Drawing.Size(79, 21)
        Me.txtAb.TabIndex = 20
        Me.txtAb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAc
        '
        Me.txtAc.BackColor = System.Drawing.Color.Black
        Me.txtAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAc.Location = New System.Drawing.Point(187, 283)
        Me.txtAc.Name = "txtAc"
        Me.txtAc.Size = New System.Drawing.Size(79, 21)
        Me.txtAc.TabIndex = 21
        Me.txtAc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(28, 234)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(38, 13)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Côté a"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(28, 260)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Côté b"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(28, 286)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 13)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Côté c"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(136, 234)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "Angle A"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(136, 260)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 13)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Angle B"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(136, 286)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(44, 13)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "Angle C"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(28, 320)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(62, 13)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "Déclinaison"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDécli1
        '
        Me.txtDécli1.BackColor = System.Drawing.Color.Black
        Me.txtDécli1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDécli1.Location = New System.Drawing.Point(103, 317)
        Me.txtDécli1.Name = "txtDécli1"
        Me.txtDécli1.Size = New System.Drawing.Size(100, 21)
        Me.txtDécli1.TabIndex = 29
        Me.txtDécli1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdCalculer1
        '
        Me.cmdCalculer1.BackColor = System.Drawing.Color.Lime
        Me.cmdCalculer1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculer1.Location = New System.Drawing.Point(117, 343)
        Me.cmdCalculer1.Name = "cmdCalculer1"
        Me.cmdCalculer1.Size = New System.Drawing.Size(75, 30)
        Me.cmdCalculer1.TabIndex = 30
        Me.cmdCalculer1.Text = "Calculer"
        Me.cmdCalculer1.UseVisualStyleBackColor = False
        '
        'txtCaa
        '
        Me.txtCaa.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtCaa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCaa.Location = New System.Drawing.Point(760, 127)
        Me.txtCaa.MaxLength = 6
        Me.txtCaa.Name = "txtCaa"
        Me.txtCaa.Size = New System.Drawing.Size(45, 21)
        Me.txtCaa.TabIndex = 31
        Me.txtCaa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCbb
        '
        Me.txtCbb.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtCbb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCbb.Location = New System.Drawing.Point(760, 153)
        Me.txtCbb.MaxLength = 6
        Me.txtCbb.Name = "txtCbb"
        Me.txtCbb.Size = New System.Drawing.Size(45, 21)
        Me.txtCbb.TabIndex = 32
        Me.txtCbb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCcc
        '
        Me.txtCcc.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtCcc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCcc.Location = New System.Drawing.Point(760, 178)
        Me.txtCcc.MaxLength = 6
        Me.txtCcc.Name = "txtCcc"
        Me.txtCcc.Size = New System.Drawing.Size(45, 21)
        Me.txtCcc.TabIndex = 33
        Me.txtCcc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(716, 130)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(38, 13)
        Me.Label16.TabIndex = 34
        Me.Label16.Text = "Côté a"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(716, 156)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(38, 13)
        Me.Label17.TabIndex = 35
        Me.Label17.Text = "Côté b"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(716, 181)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(38, 13)
        Me.Label18.TabIndex = 36
        Me.Label18.Text = "Côté c"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAaa
        '
        Me.txtAaa.BackColor = System.Drawing.Color.Black
        Me.txtAaa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAaa.Location = New System.Drawing.Point(876, 127)
        Me.txtAaa.Name = "txtAaa"
        Me.txtAaa.Size = New System.Drawing.Size(79, 21)
        Me.txtAaa.TabIndex = 37
        Me.txtAaa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAbb
        '
        Me.txtAbb.BackColor = System.Drawing.Color.Black
        Me.txtAbb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAbb.Location = New System.Drawing.Point(876, 152)
        Me.txtAbb.Name = "txtAbb"
        Me.txtAbb.Size = New System.Drawing.Size(79, 21)
        Me.txtAbb.TabIndex = 38
        Me.txtAbb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAcc
        '
        Me.txtAcc.BackColor = System.Drawing.Color.Black
        Me.txtAcc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAcc.Location = New System.Drawing.Point(876, 177)
        Me.txtAcc.Name = "txtAcc"
        Me.txtAcc.Size = New System.Drawing.Size(79, 21)
        Me.txtAcc.TabIndex = 39
        Me.txtAcc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(825, 130)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(44, 13)
        Me.Label19.TabIndex = 40
        Me.Label19.Text = "Angle A"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(824, 155)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(44, 13)
        Me.Label20.TabIndex = 41
        Me.Label20.Text = "Angle B"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(826, 181)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(44, 13)
        Me.Label21.TabIndex = 42
        Me.Label21.Text = "Angle C"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(716, 214)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(62, 13)
        Me.Label22.TabIndex = 43
        Me.Label22.Text = "Déclinaison"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDécli2
        '
        Me.txtDécli2.BackColor = System.Drawing.Color.Black
        Me.txtDécli2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDécli2.Location = New System.Drawing.Point(793, 210)
        Me.txtDécli2.Name = "txtDécli2"
        Me.txtDécli2.Size = New System.Drawing.Size(100, 21)
        Me.txtDécli2.TabIndex = 44
        Me.txtDécli2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdCalculer2
        '
        Me.cmdCalculer2.BackColor = System.Drawing.Color.Lime
        Me.cmdCalculer2.FlatAppearance.BorderColor = System.Drawing.SystemColors.ButtonShadow
        Me.cmdCalculer2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculer2.Location = New System.Drawing.Point(807, 236)
        Me.cmdCalculer2.Name = "cmdCalculer2"
        Me.cmdCalculer2.Size = New System.Drawing.Size(75, 30)
        Me.cmdCalculer2.TabIndex = 45
        Me.cmdCalculer2.Text = "Calculer"
        Me.cmdCalculer2.UseVisualStyleBackColor = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(716, 333)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(138, 13)
        Me.Label23.TabIndex = 46
        Me.Label23.Text = "Déclinaison moyenne ="
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDécliMoyenne
        '
        Me.txtDécliMoyenne.BackColor = System.Drawing.Color.Black
        Me.txtDécliMoyenne.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDécliMoyenne.Location = New System.Drawing.Point(855, 330)
        Me.txtDécliMoyenne.Name = "txtDécliMoyenne"
        Me.txtDécliMoyenne.Size = New System.Drawing.Size(100, 21)
        Me.txtDécliMoyenne.TabIndex = 47
        Me.txtDécliMoyenne.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdEffacer
        '
        Me.cmdEffacer.BackColor = System.Drawing.Color.Lime
        Me.cmdEffacer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEffacer.Location = New System.Drawing.Point(870, 356)
        Me.cmdEffacer.Name = "cmdEffacer"
        Me.cmdEffacer.Size = New System.Drawing.Size(75, 30)
        Me.cmdEffacer.TabIndex = 48
        Me.cmdEffacer.Text = "Effacer"
        Me.cmdEffacer.UseVisualStyleBackColor = False
        '
        'imgDessin2
        '
        Me.imgDessin2.BackColor = System.Drawing.Color.White
        Me.imgDessin2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgDessin2.Image = My.Resources.Resources.ImgNord
        Me.imgDessin2.Location = New System.Drawing.Point(290, 62)
        Me.imgDessin2.Name = "imgDessin2"
        Me.imgDessin2.Size = New System.Drawing.Size(420, 392)
        Me.imgDessin2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgDessin2.TabIndex = 5
        Me.imgDessin2.TabStop = False
        '
        'imgDessin1
        '
        Me.imgDessin1.BackColor = System.Drawing.Color.White
        Me.imgDessin1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgDessin1.Image = My.Resources.Resources.ImgSud
        Me.imgDessin1.Location = New System.Drawing.Point(290, 62)
        Me.imgDessin1.Name = "imgDessin1"
        Me.imgDessin1.Size = New System.Drawing.Size(420, 392)
        Me.imgDessin1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgDessin1.TabIndex = 2
        Me.imgDessin1.TabStop = False
        Me.imgDessin1.Visible = False
        '
        'imgPapillon
        '
        Me.imgPapillon.Image = My.Resources.Resources.PapillonGrisC1
        Me.imgPapillon.Location = New System.Drawing.Point(897, 34)
        Me.imgPapillon.Name = "imgPapillon"
        Me.imgPapillon.Size = New System.Drawing.Size(49, 49)
        Me.imgPapillon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgPapillon.TabIndex = 1
        Me.imgPapillon.TabStop = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Silver
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(414, 372)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(68, 13)
        Me.Label24.TabIndex = 49
        Me.Label24.Text = "Fil à plomb"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Silver
        Me.Label25.Location = New System.Drawing.Point(518, 372)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(104, 13)
        Me.Label25.TabIndex = 50
        Me.Label25.Text = "dans un bain d'huile."
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Silver
        Me.Label26.ForeColor = System.Drawing.Color.Red
        Me.Label26.Location = New System.Drawing.Point(471, 405)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(59, 13)
        Me.Label26.TabIndex = 51
        Me.Label26.Text = "Méridienne"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(8, 380)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(275, 78)
        Me.Label28.TabIndex = 53
        Me.Label28.Text = resources.GetString("Label28.Text")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Silver
        Me.Label3.Location = New System.Drawing.Point(354, 158)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Règle"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(11, 135)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(137, 13)
        Me.Label27.TabIndex = 55
        Me.Label27.Text = "Cliquer ici pour commencer."
        '
        'FrmDéclimur
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(984, 466)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.cmdEffacer)
        Me.Controls.Add(Me.txtDécliMoyenne)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.cmdCalculer2)
        Me.Controls.Add(Me.txtDécli2)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtAcc)
        Me.Controls.Add(Me.txtAbb)
        Me.Controls.Add(Me.txtAaa)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtCcc)
        Me.Controls.Add(Me.txtCbb)
        Me.Controls.Add(Me.txtCaa)
        Me.Controls.Add(Me.cmdCalculer1)
        Me.Controls.Add(Me.txtDécli1)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtAc)
        Me.Controls.Add(Me.txtAb)
        Me.Controls.Add(Me.txtAa)
        Me.Controls.Add(Me.txtCc)
        Me.Controls.Add(Me.txtCb)
        Me.Controls.Add(Me.txtCa)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblNordSud)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdProcédure)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.imgDessin2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.imgDessin1)
        Me.Controls.Add(Me.imgPapillon)
        Me.Controls.Add(Me.cmdQuitter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1000, 505)
        Me.MinimizeBox = False
        Me.Name = "FrmDéclimur"
        Me.Text = "                                                                                                                                          Déclinaison d'un mur."
        Me.TopMost = True
        CType(Me.imgDessin2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgDessin1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPapillon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdQuitter As Button
    Friend WithEvents imgPapillon As PictureBox
    Friend WithEvents imgDessin1 As PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents imgDessin2 As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents cmdProcédure As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents lblNordSud As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtCa As TextBox
    Friend WithEvents txtCb As TextBox
    Friend WithEvents txtCc As TextBox
    Friend WithEvents txtAa As TextBox
    Friend WithEvents txtAb As TextBox
    Friend WithEvents txtAc As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents txtDécli1 As TextBox
    Friend WithEvents cmdCalculer1 As Button
    Friend WithEvents txtCaa As TextBox
    Friend WithEvents txtCbb As TextBox
    Friend WithEvents txtCcc As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents txtAaa As TextBox
    Friend WithEvents txtAbb As TextBox
    Friend WithEvents txtAcc As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents txtDécli2 As TextBox
    Friend WithEvents cmdCalculer2 As Button
    Friend WithEvents Label23 As Label
    Friend WithEvents txtDécliMoyenne As TextBox
    Friend WithEvents cmdEffacer As Button
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label27 As Label
End Class
