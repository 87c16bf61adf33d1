<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEQTdessin
#Region "Code généré par le Concepteur Windows Form "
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEQTdessin))
        Me.picEQTP = New System.Windows.Forms.PictureBox()
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.cmdImprimer = New System.Windows.Forms.Button()
        Me.pd_printPage = New System.Drawing.Printing.PrintDocument()
        Me.cdlImprimer = New System.Windows.Forms.PrintDialog()
        CType(Me.picEQTP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picEQTP
        '
        Me.picEQTP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picEQTP.BackColor = System.Drawing.Color.Black
        Me.picEQTP.Location = New System.Drawing.Point(0, 0)
        Me.picEQTP.Name = "picEQTP"
        Me.picEQTP.Size = New System.Drawing.Size(1066, 750)
        Me.picEQTP.TabIndex = 1
        Me.picEQTP.TabStop = False
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.BackColor = System.Drawing.Color.Red
        Me.cmdFermer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.Location = New System.Drawing.Point(932, 705)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(75, 29)
        Me.cmdFermer.TabIndex = 2
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = False
        '
        'cmdImprimer
        '
        Me.cmdImprimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImprimer.BackColor = System.Drawing.Color.Lime
        Me.cmdImprimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.Location = New System.Drawing.Point(840, 705)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(75, 29)
        Me.cmdImprimer.TabIndex = 3
        Me.cmdImprimer.Text = "Imprimer"
        Me.cmdImprimer.UseVisualStyleBackColor = False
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
        'frmEQTdessin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1069, 746)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.picEQTP)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEQTdessin"
        Me.Text = " Graphique de l'équation du temps"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.picEQTP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Private components As System.ComponentModel.IContainer
#End Region

    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents cmdImprimer As System.Windows.Forms.Button
    Friend WithEvents pd_printPage As System.Drawing.Printing.PrintDocument
    Friend WithEvents cdlImprimer As System.Windows.Forms.PrintDialog
    Friend WithEvents picEQTP As System.Windows.Forms.PictureBox
End Class
