<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPhotoSat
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPhotoSat))
        Me.mnuBarre = New System.Windows.Forms.MenuStrip()
        Me.mnuFichier = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFermer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdition = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuColler = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProcédure = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAfficherProcédure = New System.Windows.Forms.ToolStripMenuItem()
        Me.picSat = New System.Windows.Forms.PictureBox()
        Me.LblDéclinaison = New System.Windows.Forms.Label()
        Me.picAAA = New System.Windows.Forms.PictureBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.mnuBarre.SuspendLayout()
        CType(Me.picSat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAAA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuBarre
        '
        Me.mnuBarre.BackColor = System.Drawing.Color.Black
        Me.mnuBarre.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFichier, Me.mnuEdition, Me.mnuProcédure})
        Me.mnuBarre.Location = New System.Drawing.Point(0, 0)
        Me.mnuBarre.Name = "mnuBarre"
        Me.mnuBarre.Size = New System.Drawing.Size(1065, 24)
        Me.mnuBarre.TabIndex = 0
        Me.mnuBarre.Text = "MenuStrip1"
        '
        'mnuFichier
        '
        Me.mnuFichier.BackColor = System.Drawing.Color.Black
        Me.mnuFichier.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFermer})
        Me.mnuFichier.ForeColor = System.Drawing.Color.White
        Me.mnuFichier.Name = "mnuFichier"
        Me.mnuFichier.Size = New System.Drawing.Size(54, 20)
        Me.mnuFichier.Text = "Fichier"
        '
        'mnuFermer
        '
        Me.mnuFermer.AutoSize = False
        Me.mnuFermer.BackColor = System.Drawing.Color.Black
        Me.mnuFermer.ForeColor = System.Drawing.Color.White
        Me.mnuFermer.Name = "mnuFermer"
        Me.mnuFermer.Size = New System.Drawing.Size(150, 22)
        Me.mnuFermer.Text = "Fermer"
        Me.mnuFermer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuEdition
        '
        Me.mnuEdition.AutoSize = False
        Me.mnuEdition.BackColor = System.Drawing.Color.Black
        Me.mnuEdition.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuColler})
        Me.mnuEdition.ForeColor = System.Drawing.Color.White
        Me.mnuEdition.Name = "mnuEdition"
        Me.mnuEdition.Size = New System.Drawing.Size(94, 20)
        Me.mnuEdition.Text = "Edition"
        '
        'mnuColler
        '
        Me.mnuColler.BackColor = System.Drawing.Color.Black
        Me.mnuColler.ForeColor = System.Drawing.Color.White
        Me.mnuColler.Name = "mnuColler"
        Me.mnuColler.Size = New System.Drawing.Size(191, 22)
        Me.mnuColler.Text = "Coller la copie d'écran"
        Me.mnuColler.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuProcédure
        '
        Me.mnuProcédure.BackColor = System.Drawing.Color.Black
        Me.mnuProcédure.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAfficherProcédure})
        Me.mnuProcédure.ForeColor = System.Drawing.Color.White
        Me.mnuProcédure.Name = "mnuProcédure"
        Me.mnuProcédure.Size = New System.Drawing.Size(73, 20)
        Me.mnuProcédure.Text = "Procédure"
        Me.mnuProcédure.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuAfficherProcédure
        '
        Me.mnuAfficherProcédure.BackColor = System.Drawing.Color.Black
        Me.mnuAfficherProcédure.ForeColor = System.Drawing.Color.White
        Me.mnuAfficherProcédure.Name = "mnuAfficherProcédure"
        Me.mnuAfficherProcédure.Size = New System.Drawing.Size(185, 22)
        Me.mnuAfficherProcédure.Text = "Afficher la procédure"
        Me.mnuAfficherProcédure.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picSat
        '
        Me.picSat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picSat.BackColor = System.Drawing.Color.Black
        Me.picSat.Cursor = System.Windows.Forms.Cursors.Cross
        Me.picSat.Enabled = False
        Me.picSat.Location = New System.Drawing.Point(0, 45)
        Me.picSat.Name = "picSat"
        Me.picSat.Size = New System.Drawing.Size(1065, 713)
        Me.picSat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picSat.TabIndex = 1
        Me.picSat.TabStop = False
        Me.picSat.Visible = False
        '
        'LblDéclinaison
        '
        Me.LblDéclinaison.AutoSize = True
        Me.LblDéclinaison.BackColor = System.Drawing.Color.Black
        Me.LblDéclinaison.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDéclinaison.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LblDéclinaison.Location = New System.Drawing.Point(12, 24)
        Me.LblDéclinaison.Name = "LblDéclinaison"
        Me.LblDéclinaison.Size = New System.Drawing.Size(0, 20)
        Me.LblDéclinaison.TabIndex = 2
        '
        'picAAA
        '
        Me.picAAA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picAAA.BackColor = System.Drawing.Color.Black
        Me.picAAA.Cursor = System.Windows.Forms.Cursors.Default
        Me.picAAA.Enabled = False
        Me.picAAA.Location = New System.Drawing.Point(0, 45)
        Me.picAAA.Name = "picAAA"
        Me.picAAA.Size = New System.Drawing.Size(1065, 713)
        Me.picAAA.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAAA.TabIndex = 3
        Me.picAAA.TabStop = False
        Me.picAAA.Visible = False
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.BackColor = System.Drawing.Color.White
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.Black
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(45, 15)
        Me.lblInfo.TabIndex = 4
        Me.lblInfo.Text = "Label1"
        Me.lblInfo.Visible = False
        '
        'frmPhotoSat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(1065, 746)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.picAAA)
        Me.Controls.Add(Me.LblDéclinaison)
        Me.Controls.Add(Me.picSat)
        Me.Controls.Add(Me.mnuBarre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuBarre
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPhotoSat"
        Me.Text = "Déclinaison d'après photo."
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mnuBarre.ResumeLayout(False)
        Me.mnuBarre.PerformLayout()
        CType(Me.picSat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAAA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuBarre As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFichier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFermer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuColler As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProcédure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAfficherProcédure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picSat As System.Windows.Forms.PictureBox
    Friend WithEvents LblDéclinaison As System.Windows.Forms.Label
    Friend WithEvents picAAA As System.Windows.Forms.PictureBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
End Class
