Partial Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuBarre As MenuStrip
    Friend WithEvents mnuFichier As ToolStripMenuItem
    Friend WithEvents mnuFichierFermer As ToolStripMenuItem
    Friend WithEvents mnuInformations As ToolStripMenuItem
    Friend WithEvents mnuInfoEpures As ToolStripMenuItem
    Friend WithEvents mnuCadranInac As ToolStripMenuItem
    Friend WithEvents mnuCoordonnéesHorizontales As ToolStripMenuItem
    Friend WithEvents mnuAzimutHauteur As ToolStripMenuItem
    Friend WithEvents mnuAzimutOnly As ToolStripMenuItem
    Friend WithEvents mnuHauteurOnly As ToolStripMenuItem
    Friend WithEvents mnuCooTracerAxes As ToolStripMenuItem
    Friend WithEvents lblDéclinaison As Label
    Friend WithEvents lblDistances As Label
    Friend WithEvents lblLatitude As Label
    Friend WithEvents lblStyle As Label
    Friend WithEvents lblTable As Label
    Friend WithEvents lblLongitude As Label
    Friend WithEvents picBaseInaccessible As PictureBox
    Friend WithEvents picCooHori As PictureBox
    Friend WithEvents mnuSideralesInac As ToolStripMenuItem
    Friend WithEvents mnuAnnéeInac As ToolStripMenuItem
    Friend WithEvents mnuHiverPrintempsInac As ToolStripMenuItem
    Friend WithEvents mnuEtéAutomneInac As ToolStripMenuItem
    Friend WithEvents mnuEffacerCadreSidéralesInac As ToolStripMenuItem
    Friend WithEvents mnuDonnéesBrutesInac As ToolStripMenuItem
    Friend WithEvents picSidéralesInac As PictureBox
    Friend WithEvents mnuStyle As ToolStripMenuItem
    Friend WithEvents mnuStyleConique As ToolStripMenuItem
    Friend WithEvents mnuStyleTronqué As ToolStripMenuItem
    Friend WithEvents mnuStyleGrandeLargeur As ToolStripMenuItem
    Friend WithEvents mnuTopTemporaires As ToolStripMenuItem
    Friend WithEvents mnuTopBabylonique As ToolStripMenuItem
    Friend WithEvents mnuTopItaliques As ToolStripMenuItem

    Private WithEvents picTemporairesInac As PictureBox
    Private WithEvents picStyle As PictureBox

    Private WithEvents picBabyloniquesInac As PictureBox

    Private WithEvents picItaliquesInac As PictureBox

    Private WithEvents picAAAinac As PictureBox
    Friend WithEvents mnuAnniversaireInac As ToolStripMenuItem
    Friend WithEvents mnuRemplacerCerclesInac As ToolStripMenuItem
    Friend WithEvents mnuTrait01 As ToolStripMenuItem
    Friend WithEvents mnuDessinerMéridienneTMinac As ToolStripMenuItem
    Friend WithEvents mnuFocusMéridienneTMinac As ToolStripMenuItem
    Friend WithEvents mnuTrait02 As ToolStripMenuItem
    Friend WithEvents mnuDessinerLégaleInac As ToolStripMenuItem
    Friend WithEvents mnuLégalesHiverPrintempsInac As ToolStripMenuItem
    Friend WithEvents mnuLégalesEtéAutomneInac As ToolStripMenuItem
    Friend WithEvents mnuFocusHeureLégaleInac As ToolStripMenuItem
    Friend WithEvents mnuTrait03 As ToolStripMenuItem
    Friend WithEvents mnuDessinerTemporairesInac As ToolStripMenuItem
    Friend WithEvents mnuDessinerBaByloniquesInac As ToolStripMenuItem
    Friend WithEvents mnuDessinerItaliquesInac As ToolStripMenuItem
End Class
