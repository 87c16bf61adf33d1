Partial Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuEffacerCadreTrame As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblCadranType As System.Windows.Forms.Label
    Friend WithEvents mnuEffacerSolsticeSidéralesInac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEffacerSolsticesHorizInac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDessinerTemporaires As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDessinerBabyloniques As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDessinerItaliques As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrameTemporaires As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrameBabyloniques As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTrameItaliques As System.Windows.Forms.ToolStripMenuItem

    Private WithEvents picTemporaires As System.Windows.Forms.PictureBox
    Private WithEvents picBabyloniques As System.Windows.Forms.PictureBox
    Private WithEvents picItaliques As System.Windows.Forms.PictureBox
    Friend WithEvents mnuEffacerSolsticesTemporaires As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEffacerSolsticesBabyloniques As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEffacerSolsticesItaliques As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEffacerCadranTemporaires As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEffacerCadranBabyloniques As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEffacerCadranItaliques As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEffacerSidéralesInac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEffacerCooHorizonInac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImprimeEpure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pd_printPage As System.Drawing.Printing.PrintDocument
    Friend WithEvents cdlImprimer As System.Windows.Forms.PrintDialog

    Friend WithEvents mnuPastilles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDécliCouleur As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picMéridienne As System.Windows.Forms.PictureBox
    Friend WithEvents mnuDessinerMinutes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picFocusLégales As System.Windows.Forms.PictureBox
    Friend WithEvents picHTU_HML As System.Windows.Forms.PictureBox
    Friend WithEvents mnuTopHTU_HTM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHTU_HTMAnnée As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHTU_HTMHiverPrintemps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHTU_HTMEtéAutomne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHTU_HTMDessinerDroites As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHTU_HTMEffacerCadre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHTU_HTMEffacerCadranHeuresMoyennes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHTU_HTMEffacerSolstices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTraitDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHTU_HTMAnnéeComplèteDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHTU_HTMHiverPrintempsDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHTU_HTMEtéAutomneDB As System.Windows.Forms.ToolStripMenuItem
End Class
