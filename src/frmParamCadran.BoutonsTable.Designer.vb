Partial Class frmParamCadran
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdHlégale As System.Windows.Forms.Button
    Friend WithEvents lblMLD As System.Windows.Forms.Label
    Friend WithEvents lblHLD As System.Windows.Forms.Label
    Friend WithEvents lblHLégaleDemandée As System.Windows.Forms.Label
    Friend WithEvents txtMLégales As System.Windows.Forms.TextBox
    Friend WithEvents txtHLégale As System.Windows.Forms.TextBox
    Friend WithEvents cmdMéridienne As System.Windows.Forms.Button
    Friend WithEvents cmdTemBabIta As System.Windows.Forms.Button
    Friend WithEvents cmdImprimer As System.Windows.Forms.Button
    Friend WithEvents lblAvertissement As System.Windows.Forms.Label
    Friend WithEvents cdlImprimer As System.Windows.Forms.PrintDialog
    Friend WithEvents cmdAPropos As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dgwTCol As DataGridView
    Friend WithEvents dgwGrille As DataGridView
    Friend WithEvents lblOptAPos As Label
    Friend WithEvents lblOptDegGrade As Label
    Friend WithEvents pd_printPage As System.Drawing.Printing.PrintDocument
    Friend WithEvents cmdBonus As Button
    Friend WithEvents cmdEpure As Button
    Friend WithEvents dtpDate As DateTimePicker
    Friend WithEvents lblObliquité As Label
    Friend WithEvents cmdParamTable As Button
    Friend WithEvents lblOrdre1 As Label
    Friend WithEvents lblOrdre2 As Label
    Friend WithEvents lblOrdre3 As Label
    Friend WithEvents lblInfoTemporaires As Label
    Friend WithEvents lblTableFait As Label
    Friend WithEvents lblRapporteur As Label
    Friend WithEvents cmdEpaisseur As Button
End Class
