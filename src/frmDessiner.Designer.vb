Partial Class frmDessiner
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmDessiner))
        Me.mnuBarreDeMenus = New System.Windows.Forms.MenuStrip()
        Me.mnuFichier = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImprimeEpure = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFermer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInformations = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInfoEpures = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCadran = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDonnéesBrutes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRappoteur = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMéridien = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAnniversaire = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDécliColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemplacerCercles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPastilles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrait01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEffacerMéridienneTM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDessinerMinutes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFocusMéri = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrait02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDessinerLégale = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLégalHiverPrintemps = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLégalEtéAutomne = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFocusHeureLégale = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrait03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTemporaires = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBabyloniques = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItaliques = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableFocus = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableDessiner = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLigne = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableParamètres = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStyle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStyleDessiner = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStyleConique = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTopHTU_HTM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHTU_HTMAnnéeTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHTU_HTMHiverPrintempsTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHTM_HTUEtéAutomneTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHTU_HTMDessinerDroites = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHTU_HTMMéridienne = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHTU_HTMSolstices = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHTU_HTMEffacerHeures = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTraitTa = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHTU_HTMAnnéeComplète = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHTM_HTUHiverPrintemps = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHTU_HTMEtéAutomne = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTopTemporaires = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDessinerTemporaires = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrameTemporaires = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEffacerSolsticesTemporaires = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEffacerCadranTemporaires = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTopBabyloniques = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDessinerBabyloniques = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrameBabyloniques = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEffacerSolsticesBabyloniques = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEffacerCadranBabyloniques = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTopItaliques = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDessinerItaliques = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrameItaliques = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEffacerSolsticesItaliques = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEffacerCadranItaliques = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSidérales = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAnnée = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHiverPrintemps = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEtéAutomne = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEffacerCadre = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEffacerMéridienne = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEffacerSolsticesSidérales = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEffacerSidérales = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCoorHorizontales = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAzimutHauteur = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAzimut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHauteur = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEffacerMéridien = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTracerAxes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEffacerSolsticesHorizontales = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEffacerCooHorizon = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.picHS = New System.Windows.Forms.PictureBox()
        Me.lblDéclinaison = New System.Windows.Forms.Label()
        Me.lblLongitude = New System.Windows.Forms.Label()
        Me.lblLatitude = New System.Windows.Forms.Label()
        Me.lblTable = New System.Windows.Forms.Label()
        Me.lblStyle = New System.Windows.Forms.Label()
        Me.lblDistances = New System.Windows.Forms.Label()
        Me.picCH = New System.Windows.Forms.PictureBox()
        Me.picBase = New System.Windows.Forms.PictureBox()
        Me.mnuInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.picFocus = New System.Windows.Forms.PictureBox()
        Me.picTable = New System.Windows.Forms.PictureBox()
        Me.picStyle = New System.Windows.Forms.PictureBox()
        Me.picTemporaires = New System.Windows.Forms.PictureBox()
        Me.picBabyloniques = New System.Windows.Forms.PictureBox()
        Me.picItaliques = New System.Windows.Forms.PictureBox()
        Me.picAAA = New System.Windows.Forms.PictureBox()
        Me.lblCadranType = New System.Windows.Forms.Label()
        Me.pd_printPage = New System.Drawing.Printing.PrintDocument()
        Me.cdlImprimer = New System.Windows.Forms.PrintDialog()
        Me.picMéridienne = New System.Windows.Forms.PictureBox()
        Me.PicStyleConique = New System.Windows.Forms.PictureBox()
        Me.picHTU_HML = New System.Windows.Forms.PictureBox()
        Me.mnuBarreDeMenus.SuspendLayout()
        CType(Me.picHS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStyle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTemporaires, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBabyloniques, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picItaliques, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAAA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMéridienne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicStyleConique, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHTU_HML, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuBarreDeMenus
        '
        Me.mnuBarreDeMenus.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.mnuBarreDeMenus.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuBarreDeMenus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFichier, Me.mnuInformations, Me.mnuCadran, Me.mnuTable, Me.mnuStyle, Me.mnuTopHTU_HTM, Me.mnuTopTemporaires, Me.mnuTopBabyloniques, Me.mnuTopItaliques, Me.mnuSidérales, Me.mnuCoorHorizontales, Me.ToolStripMenuItem1})
        Me.mnuBarreDeMenus.Location = New System.Drawing.Point(0, 0)
        Me.mnuBarreDeMenus.Name = "mnuBarreDeMenus"
        Me.mnuBarreDeMenus.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.mnuBarreDeMenus.Size = New System.Drawing.Size(1069, 24)
        Me.mnuBarreDeMenus.TabIndex = 1
        '
        'mnuFichier
        '
        Me.mnuFichier.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.mnuFichier.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuFichier.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImprimeEpure, Me.mnuFermer})
        Me.mnuFichier.ForeColor = System.Drawing.Color.White
        Me.mnuFichier.Name = "mnuFichier"
        Me.mnuFichier.Size = New System.Drawing.Size(59, 20)
        Me.mnuFichier.Text = "Fichiers"
        Me.mnuFichier.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuImprimeEpure
        '
        Me.mnuImprimeEpure.BackColor = System.Drawing.Color.Black
        Me.mnuImprimeEpure.Enabled = False
        Me.mnuImprimeEpure.ForeColor = System.Drawing.Color.White
        Me.mnuImprimeEpure.Name = "mnuImprimeEpure"
        Me.mnuImprimeEpure.Size = New System.Drawing.Size(162, 22)
        Me.mnuImprimeEpure.Text = "Imprimer l'épure"
        '
        'mnuFermer
        '
        Me.mnuFermer.BackColor = System.Drawing.Color.Black
        Me.mnuFermer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuFermer.ForeColor = System.Drawing.Color.White
        Me.mnuFermer.Name = "mnuFermer"
        Me.mnuFermer.Size = New System.Drawing.Size(162, 22)
        Me.mnuFermer.Text = "Fermer le dessin"
        Me.mnuFermer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuInformations
        '
        Me.mnuInformations.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.mnuInformations.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInfoEpures})
        Me.mnuInformations.ForeColor = System.Drawing.Color.White
        Me.mnuInformations.Name = "mnuInformations"
        Me.mnuInformations.Size = New System.Drawing.Size(87, 20)
        Me.mnuInformations.Text = "Informations"
        Me.mnuInformations.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuInfoEpures
        '
        Me.mnuInfoEpures.BackColor = System.Drawing.Color.Black
        Me.mnuInfoEpures.ForeColor = System.Drawing.Color.White
        Me.mnuInfoEpures.Name = "mnuInfoEpures"
        Me.mnuInfoEpures.Size = New System.Drawing.Size(146, 22)
        Me.mnuInfoEpures.Text = "Sur les épures"
        Me.mnuInfoEpures.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuCadran
        '
        Me.mnuCadran.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.mnuCadran.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuCadran.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDonnéesBrutes, Me.mnuRappoteur, Me.mnuMéridien, Me.mnuAnniversaire, Me.mnuDécliColor, Me.mnuRemplacerCercles, Me.mnuPastilles, Me.mnuTrait01, Me.mnuEffacerMéridienneTM, Me.mnuDessinerMinutes, Me.mnuFocusMéri, Me.mnuTrait02, Me.mnuDessinerLégale, Me.mnuLégalHiverPrintemps, Me.mnuLégalEtéAutomne, Me.mnuFocusHeureLégale, Me.mnuTrait03, Me.mnuTemporaires, Me.mnuBabyloniques, Me.mnuItaliques})
        Me.mnuCadran.ForeColor = System.Drawing.Color.White
        Me.mnuCadran.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuCadran.Name = "mnuCadran"
        Me.mnuCadran.Size = New System.Drawing.Size(70, 20)
        Me.mnuCadran.Text = "Le cadran"
        Me.mnuCadran.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuDonnéesBrutes
        '
        Me.mnuDonnéesBrutes.BackColor = System.Drawing.Color.Black
        Me.mnuDonnéesBrutes.Enabled = False
        Me.mnuDonnéesBrutes.ForeColor = System.Drawing.Color.White
        Me.mnuDonnéesBrutes.Name = "mnuDonnéesBrutes"
        Me.mnuDonnéesBrutes.Size = New System.Drawing.Size(444, 22)
        Me.mnuDonnéesBrutes.Text = "Dessiner les données brutes du cadran"
        '
        'mnuRappoteur
        '
        Me.mnuRappoteur.BackColor = System.Drawing.Color.Black
        Me.mnuRappoteur.Enabled = False
        Me.mnuRappoteur.ForeColor = System.Drawing.Color.White
        Me.mnuRappoteur.Name = "mnuRappoteur"
        Me.mnuRappoteur.Size = New System.Drawing.Size(444, 22)
        Me.mnuRappoteur.Text = "Dessiner le rapporteur"
        '
        'mnuMéridien
        '
        Me.mnuMéridien.BackColor = System.Drawing.Color.Black
        Me.mnuMéridien.Enabled = False
        Me.mnuMéridien.ForeColor = System.Drawing.Color.White
        Me.mnuMéridien.Name = "mnuMéridien"
        Me.mnuMéridien.Size = New System.Drawing.Size(444, 22)
        Me.mnuMéridien.Text = "Dessiner la méridienne"
        '
        'mnuAnniversaire
        '
        Me.mnuAnniversaire.BackColor = System.Drawing.Color.Black
        Me.mnuAnniversaire.Enabled = False
        Me.mnuAnniversaire.ForeColor = System.Drawing.Color.DodgerBlue
        Me.mnuAnniversaire.Name = "mnuAnniversaire"
        Me.mnuAnniversaire.Size = New System.Drawing.Size(444, 22)
        Me.mnuAnniversaire.Text = "Dessiner la courbe anniversaire"
        '
        'mnuDécliColor
        '
        Me.mnuDécliColor.BackColor = System.Drawing.Color.Black
        Me.mnuDécliColor.Enabled = False
        Me.mnuDécliColor.ForeColor = System.Drawing.Color.White
        Me.mnuDécliColor.Name = "mnuDécliColor"
        Me.mnuDécliColor.Size = New System.Drawing.Size(444, 22)
        Me.mnuDécliColor.Text = "Déclinaisons polychromes, de bleu en hiver à rouge en été"
        Me.mnuDécliColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuDécliColor.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        '
        'mnuRemplacerCercles
        '
        Me.mnuRemplacerCercles.BackColor = System.Drawing.Color.Black
        Me.mnuRemplacerCercles.Enabled = False
        Me.mnuRemplacerCercles.ForeColor = System.Drawing.Color.White
        Me.mnuRemplacerCercles.Name = "mnuRemplacerCercles"
        Me.mnuRemplacerCercles.Size = New System.Drawing.Size(444, 22)
        Me.mnuRemplacerCercles.Text = "Remplacer les cercles par les courbes de déclinaisons"
        Me.mnuRemplacerCercles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuPastilles
        '
        Me.mnuPastilles.BackColor = System.Drawing.Color.Black
        Me.mnuPastilles.Enabled = False
        Me.mnuPastilles.ForeColor = System.Drawing.Color.White
        Me.mnuPastilles.Name = "mnuPastilles"
        Me.mnuPastilles.Size = New System.Drawing.Size(444, 22)
        Me.mnuPastilles.Text = "Remplacer les cercles par des pastilles"
        Me.mnuPastilles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuTrait01
        '
        Me.mnuTrait01.BackColor = System.Drawing.Color.Black
        Me.mnuTrait01.ForeColor = System.Drawing.Color.White
        Me.mnuTrait01.Name = "mnuTrait01"
        Me.mnuTrait01.Size = New System.Drawing.Size(444, 22)
        Me.mnuTrait01.Text = "__________________________________________________________________________"
        '
        'mnuEffacerMéridienneTM
        '
        Me.mnuEffacerMéridienneTM.BackColor = System.Drawing.Color.Black
        Me.mnuEffacerMéridienneTM.Enabled = False
        Me.mnuEffacerMéridienneTM.ForeColor = System.Drawing.Color.Aquamarine
        Me.mnuEffacerMéridienneTM.Name = "mnuEffacerMéridienneTM"
        Me.mnuEffacerMéridienneTM.Size = New System.Drawing.Size(444, 22)
        Me.mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen"
        '
        'mnuDessinerMinutes
        '
        Me.mnuDessinerMinutes.BackColor = System.Drawing.Color.Black
        Me.mnuDessinerMinutes.Enabled = False
        Me.mnuDessinerMinutes.ForeColor = System.Drawing.Color.Aquamarine
        Me.mnuDessinerMinutes.Name = "mnuDessinerMinutes"
        Me.mnuDessinerMinutes.Size = New System.Drawing.Size(444, 22)
        Me.mnuDessinerMinutes.Text = "Dessiner les droites horaires des minutes sur la plage de la méridienne"
        '
        'mnuFocusMéri
        '
        Me.mnuFocusMéri.BackColor = System.Drawing.Color.Black
        Me.mnuFocusMéri.Enabled = False
        Me.mnuFocusMéri.ForeColor = System.Drawing.Color.Aquamarine
        Me.mnuFocusMéri.Name = "mnuFocusMéri"
        Me.mnuFocusMéri.Size = New System.Drawing.Size(444, 22)
        Me.mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"
        '
        'mnuTrait02
        '
        Me.mnuTrait02.BackColor = System.Drawing.Color.Black
        Me.mnuTrait02.ForeColor = System.Drawing.Color.White
        Me.mnuTrait02.Name = "mnuTrait02"
        Me.mnuTrait02.Size = New System.Drawing.Size(444, 22)
        Me.mnuTrait02.Text = "__________________________________________________________________________"
        '
        'mnuDessinerLégale
        '
        Me.mnuDessinerLégale.BackColor = System.Drawing.Color.Black
        Me.mnuDessinerLégale.Enabled = False
        Me.mnuDessinerLégale.ForeColor = System.Drawing.Color.LightSalmon
        Me.mnuDessinerLégale.Name = "mnuDessinerLégale"
        Me.mnuDessinerLégale.Size = New System.Drawing.Size(444, 22)
        Me.mnuDessinerLégale.Text = "Dessiner l'heure en Temps Universel"
        '
        'mnuLégalHiverPrintemps
        '
        Me.mnuLégalHiverPrintemps.BackColor = System.Drawing.Color.Black
        Me.mnuLégalHiverPrintemps.Enabled = False
        Me.mnuLégalHiverPrintemps.ForeColor = System.Drawing.Color.LightSalmon
        Me.mnuLégalHiverPrintemps.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuLégalHiverPrintemps.Name = "mnuLégalHiverPrintemps"
        Me.mnuLégalHiverPrintemps.Size = New System.Drawing.Size(444, 22)
        Me.mnuLégalHiverPrintemps.Text = "Dessiner hiver et printemps"
        '
        'mnuLégalEtéAutomne
        '
        Me.mnuLégalEtéAutomne.BackColor = System.Drawing.Color.Black
        Me.mnuLégalEtéAutomne.Enabled = False
        Me.mnuLégalEtéAutomne.ForeColor = System.Drawing.Color.LightSalmon
        Me.mnuLégalEtéAutomne.Name = "mnuLégalEtéAutomne"
        Me.mnuLégalEtéAutomne.Size = New System.Drawing.Size(444, 22)
        Me.mnuLégalEtéAutomne.Text = "Dessiner été et automne"
        '
        'mnuFocusHeureLégale
        '
        Me.mnuFocusHeureLégale.BackColor = System.Drawing.Color.Black
        Me.mnuFocusHeureLégale.Enabled = False
        Me.mnuFocusHeureLégale.ForeColor = System.Drawing.Color.LightSalmon
        Me.mnuFocusHeureLégale.Name = "mnuFocusHeureLégale"
        Me.mnuFocusHeureLégale.Size = New System.Drawing.Size(444, 22)
        Me.mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
        '
        'mnuTrait03
        '
        Me.mnuTrait03.BackColor = System.Drawing.Color.Black
        Me.mnuTrait03.ForeColor = System.Drawing.Color.White
        Me.mnuTrait03.Name = "mnuTrait03"
        Me.mnuTrait03.Size = New System.Drawing.Size(444, 22)
        Me.mnuTrait03.Text = "__________________________________________________________________________"
        '
        'mnuTemporaires
        '
        Me.mnuTemporaires.BackColor = System.Drawing.Color.Black
        Me.mnuTemporaires.Enabled = False
        Me.mnuTemporaires.ForeColor = System.Drawing.Color.Gold
        Me.mnuTemporaires.Name = "mnuTemporaires"
        Me.mnuTemporaires.Size = New System.Drawing.Size(444, 22)
        Me.mnuTemporaires.Text = "Dessiner les heures temporaires"
        '
        'mnuBabyloniques
        '
        Me.mnuBabyloniques.BackColor = System.Drawing.Color.Black
        Me.mnuBabyloniques.Enabled = False
        Me.mnuBabyloniques.ForeColor = System.Drawing.Color.Turquoise
        Me.mnuBabyloniques.Name = "mnuBabyloniques"
        Me.mnuBabyloniques.Size = New System.Drawing.Size(444, 22)
        Me.mnuBabyloniques.Text = "Dessiner les heures babyloniques"
        '
        'mnuItaliques
        '
        Me.mnuItaliques.BackColor = System.Drawing.Color.Black
        Me.mnuItaliques.Enabled = False
        Me.mnuItaliques.ForeColor = System.Drawing.Color.Magenta
        Me.mnuItaliques.Name = "mnuItaliques"
        Me.mnuItaliques.Size = New System.Drawing.Size(444, 22)
        Me.mnuItaliques.Text = "Dessiner les heures italiques"
        '
        'mnuTable
        '
        Me.mnuTable.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.mnuTable.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTableFocus, Me.mnuTableDessiner, Me.mnuLigne, Me.mnuTableParamètres})
        Me.mnuTable.ForeColor = System.Drawing.Color.White
        Me.mnuTable.Name = "mnuTable"
        Me.mnuTable.Size = New System.Drawing.Size(116, 20)
        Me.mnuTable.Text = "La table du cadran"
        Me.mnuTable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuTableFocus
        '
        Me.mnuTableFocus.BackColor = System.Drawing.Color.Black
        Me.mnuTableFocus.Enabled = False
        Me.mnuTableFocus.ForeColor = System.Drawing.Color.White
        Me.mnuTableFocus.Name = "mnuTableFocus"
        Me.mnuTableFocus.Size = New System.Drawing.Size(229, 22)
        Me.mnuTableFocus.Text = "Focus sur la table"
        '
        'mnuTableDessiner
        '
        Me.mnuTableDessiner.BackColor = System.Drawing.Color.Black
        Me.mnuTableDessiner.Enabled = False
        Me.mnuTableDessiner.ForeColor = System.Drawing.Color.White
        Me.mnuTableDessiner.Name = "mnuTableDessiner"
        Me.mnuTableDessiner.Size = New System.Drawing.Size(229, 22)
        Me.mnuTableDessiner.Text = "Dessiner la table"
        '
        'mnuLigne
        '
        Me.mnuLigne.BackColor = System.Drawing.Color.Black
        Me.mnuLigne.ForeColor = System.Drawing.Color.White
        Me.mnuLigne.Name = "mnuLigne"
        Me.mnuLigne.Size = New System.Drawing.Size(229, 22)
        Me.mnuLigne.Text = "-------------------------------"
        '
        'mnuTableParamètres
        '
        Me.mnuTableParamètres.BackColor = System.Drawing.Color.Black
        Me.mnuTableParamètres.ForeColor = System.Drawing.Color.White
        Me.mnuTableParamètres.Name = "mnuTableParamètres"
        Me.mnuTableParamètres.Size = New System.Drawing.Size(229, 22)
        Me.mnuTableParamètres.Text = "Paramètrer la table du cadran"
        '
        'mnuStyle
        '
        Me.mnuStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.mnuStyle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuStyle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStyleDessiner, Me.mnuStyleConique})
        Me.mnuStyle.ForeColor = System.Drawing.Color.White
        Me.mnuStyle.ImageTransparentColor = System.Drawing.Color.Gray
        Me.mnuStyle.Name = "mnuStyle"
        Me.mnuStyle.Size = New System.Drawing.Size(58, 20)
        Me.mnuStyle.Text = "Le style"
        Me.mnuStyle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuStyleDessiner
        '
        Me.mnuStyleDessiner.BackColor = System.Drawing.Color.Black
        Me.mnuStyleDessiner.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuStyleDessiner.ForeColor = System.Drawing.Color.White
        Me.mnuStyleDessiner.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuStyleDessiner.Name = "mnuStyleDessiner"
        Me.mnuStyleDessiner.Size = New System.Drawing.Size(157, 22)
        Me.mnuStyleDessiner.Text = "Dessiner le style"
        Me.mnuStyleDessiner.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'mnuStyleConique
        '
        Me.mnuStyleConique.BackColor = System.Drawing.Color.Black
        Me.mnuStyleConique.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuStyleConique.ForeColor = System.Drawing.Color.White
        Me.mnuStyleConique.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuStyleConique.Name = "mnuStyleConique"
        Me.mnuStyleConique.Size = New System.Drawing.Size(157, 22)
        Me.mnuStyleConique.Text = "Style conique"
        Me.mnuStyleConique.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'mnuTopHTU_HTM
        '
        Me.mnuTopHTU_HTM.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.mnuTopHTU_HTM.CheckOnClick = True
        Me.mnuTopHTU_HTM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuTopHTU_HTM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHTU_HTMAnnéeTable, Me.mnuHTU_HTMHiverPrintempsTable, Me.mnuHTM_HTUEtéAutomneTable, Me.mnuHTU_HTMDessinerDroites, Me.mnuHTU_HTMMéridienne, Me.mnuHTU_HTMSolstices, Me.mnuHTU_HTMEffacerHeures, Me.mnuTraitTa, Me.mnuHTU_HTMAnnéeComplète, Me.mnuHTM_HTUHiverPrintemps, Me.mnuHTU_HTMEtéAutomne})
        Me.mnuTopHTU_HTM.ForeColor = System.Drawing.Color.White
        Me.mnuTopHTU_HTM.Name = "mnuTopHTU_HTM"
        Me.mnuTopHTU_HTM.Size = New System.Drawing.Size(153, 20)
        Me.mnuTopHTU_HTM.Text = "Heures moyennes locales"
        '
        'mnuHTU_HTMAnnéeTable
        '
        Me.mnuHTU_HTMAnnéeTable.BackColor = System.Drawing.Color.Black
        Me.mnuHTU_HTMAnnéeTable.Enabled = False
        Me.mnuHTU_HTMAnnéeTable.ForeColor = System.Drawing.Color.White
        Me.mnuHTU_HTMAnnéeTable.Name = "mnuHTU_HTMAnnéeTable"
        Me.mnuHTU_HTMAnnéeTable.Size = New System.Drawing.Size(299, 22)
        Me.mnuHTU_HTMAnnéeTable.Text = "Table__Année complète"
        '
        'mnuHTU_HTMHiverPrintempsTable
        '
        Me.mnuHTU_HTMHiverPrintempsTable.BackColor = System.Drawing.Color.Black
        Me.mnuHTU_HTMHiverPrintempsTable.Enabled = False
        Me.mnuHTU_HTMHiverPrintempsTable.ForeColor = System.Drawing.Color.White
        Me.mnuHTU_HTMHiverPrintempsTable.Name = "mnuHTU_HTMHiverPrintempsTable"
        Me.mnuHTU_HTMHiverPrintempsTable.Size = New System.Drawing.Size(299, 22)
        Me.mnuHTU_HTMHiverPrintempsTable.Text = "Table__Hiver et printemps"
        '
        'mnuHTM_HTUEtéAutomneTable
        '
        Me.mnuHTM_HTUEtéAutomneTable.BackColor = System.Drawing.Color.Black
        Me.mnuHTM_HTUEtéAutomneTable.Enabled = False
        Me.mnuHTM_HTUEtéAutomneTable.ForeColor = System.Drawing.Color.White
        Me.mnuHTM_HTUEtéAutomneTable.Name = "mnuHTM_HTUEtéAutomneTable"
        Me.mnuHTM_HTUEtéAutomneTable.Size = New System.Drawing.Size(299, 22)
        Me.mnuHTM_HTUEtéAutomneTable.Text = "Table__Eté et automne"
        '
        'mnuHTU_HTMDessinerDroites
        '
        Me.mnuHTU_HTMDessinerDroites.BackColor = System.Drawing.Color.Black
        Me.mnuHTU_HTMDessinerDroites.Enabled = False
        Me.mnuHTU_HTMDessinerDroites.ForeColor = System.Drawing.Color.White
        Me.mnuHTU_HTMDessinerDroites.Name = "mnuHTU_HTMDessinerDroites"
        Me.mnuHTU_HTMDessinerDroites.Size = New System.Drawing.Size(299, 22)
        Me.mnuHTU_HTMDessinerDroites.Text = "Table__Dessiner les droites horaires"
        '
        'mnuHTU_HTMMéridienne
        '
        Me.mnuHTU_HTMMéridienne.BackColor = System.Drawing.Color.Black
        Me.mnuHTU_HTMMéridienne.Enabled = False
        Me.mnuHTU_HTMMéridienne.ForeColor = System.Drawing.Color.White
        Me.mnuHTU_HTMMéridienne.Name = "mnuHTU_HTMMéridienne"
        Me.mnuHTU_HTMMéridienne.Size = New System.Drawing.Size(299, 22)
        Me.mnuHTU_HTMMéridienne.Text = "Table__Dessiner la méridienne"
        '
        'mnuHTU_HTMSolstices
        '
        Me.mnuHTU_HTMSolstices.BackColor = System.Drawing.Color.Black
        Me.mnuHTU_HTMSolstices.Enabled = False
        Me.mnuHTU_HTMSolstices.ForeColor = System.Drawing.Color.White
        Me.mnuHTU_HTMSolstices.Name = "mnuHTU_HTMSolstices"
        Me.mnuHTU_HTMSolstices.Size = New System.Drawing.Size(299, 22)
        Me.mnuHTU_HTMSolstices.Text = "Table__Effacer les courbes des solstices"
        '
        'mnuHTU_HTMEffacerHeures
        '
        Me.mnuHTU_HTMEffacerHeures.BackColor = System.Drawing.Color.Black
        Me.mnuHTU_HTMEffacerHeures.Enabled = False
        Me.mnuHTU_HTMEffacerHeures.ForeColor = System.Drawing.Color.Lime
        Me.mnuHTU_HTMEffacerHeures.Name = "mnuHTU_HTMEffacerHeures"
        Me.mnuHTU_HTMEffacerHeures.Size = New System.Drawing.Size(299, 22)
        Me.mnuHTU_HTMEffacerHeures.Text = "Table__Effacer les heures moyennes locales"
        '
        'mnuTraitTa
        '
        Me.mnuTraitTa.BackColor = System.Drawing.Color.Black
        Me.mnuTraitTa.ForeColor = System.Drawing.Color.White
        Me.mnuTraitTa.Name = "mnuTraitTa"
        Me.mnuTraitTa.Size = New System.Drawing.Size(299, 22)
        Me.mnuTraitTa.Text = "_____________________________________________"
        '
        'mnuHTU_HTMAnnéeComplète
        '
        Me.mnuHTU_HTMAnnéeComplète.BackColor = System.Drawing.Color.Black
        Me.mnuHTU_HTMAnnéeComplète.Enabled = False
        Me.mnuHTU_HTMAnnéeComplète.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.mnuHTU_HTMAnnéeComplète.Name = "mnuHTU_HTMAnnéeComplète"
        Me.mnuHTU_HTMAnnéeComplète.Size = New System.Drawing.Size(299, 22)
        Me.mnuHTU_HTMAnnéeComplète.Text = "Année complète"
        '
        'mnuHTM_HTUHiverPrintemps
        '
        Me.mnuHTM_HTUHiverPrintemps.BackColor = System.Drawing.Color.Black
        Me.mnuHTM_HTUHiverPrintemps.Enabled = False
        Me.mnuHTM_HTUHiverPrintemps.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.mnuHTM_HTUHiverPrintemps.Name = "mnuHTM_HTUHiverPrintemps"
        Me.mnuHTM_HTUHiverPrintemps.Size = New System.Drawing.Size(299, 22)
        Me.mnuHTM_HTUHiverPrintemps.Text = "Hiver et printemps"
        '
        'mnuHTU_HTMEtéAutomne
        '
        Me.mnuHTU_HTMEtéAutomne.BackColor = System.Drawing.Color.Black
        Me.mnuHTU_HTMEtéAutomne.Enabled = False
        Me.mnuHTU_HTMEtéAutomne.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.mnuHTU_HTMEtéAutomne.Name = "mnuHTU_HTMEtéAutomne"
        Me.mnuHTU_HTMEtéAutomne.Size = New System.Drawing.Size(299, 22)
        Me.mnuHTU_HTMEtéAutomne.Text = "Eté et automne"
        '
        'mnuTopTemporaires
        '
        Me.mnuTopTemporaires.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.mnuTopTemporaires.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDessinerTemporaires, Me.mnuTrameTemporaires, Me.mnuEffacerSolsticesTemporaires, Me.mnuEffacerCadranTemporaires})
        Me.mnuTopTemporaires.ForeColor = System.Drawing.Color.White
        Me.mnuTopTemporaires.Name = "mnuTopTemporaires"
        Me.mnuTopTemporaires.Size = New System.Drawing.Size(122, 20)
        Me.mnuTopTemporaires.Text = "Heures temporaires"
        '
        'mnuDessinerTemporaires
        '
        Me.mnuDessinerTemporaires.BackColor = System.Drawing.Color.Black
        Me.mnuDessinerTemporaires.Enabled = False
        Me.mnuDessinerTemporaires.ForeColor = System.Drawing.Color.Gold
        Me.mnuDessinerTemporaires.Name = "mnuDessinerTemporaires"
        Me.mnuDessinerTemporaires.Size = New System.Drawing.Size(294, 22)
        Me.mnuDessinerTemporaires.Text = "Dessiner le cadran des heures temporaires"
        '
        'mnuTrameTemporaires
        '
        Me.mnuTrameTemporaires.BackColor = System.Drawing.Color.Black
        Me.mnuTrameTemporaires.Enabled = False
        Me.mnuTrameTemporaires.ForeColor = System.Drawing.Color.Gold
        Me.mnuTrameTemporaires.Name = "mnuTrameTemporaires"
        Me.mnuTrameTemporaires.Size = New System.Drawing.Size(294, 22)
        Me.mnuTrameTemporaires.Text = "Effacer les cercles et les droites horaires"
        '
        'mnuEffacerSolsticesTemporaires
        '
        Me.mnuEffacerSolsticesTemporaires.BackColor = System.Drawing.Color.Black
        Me.mnuEffacerSolsticesTemporaires.Enabled = False
        Me.mnuEffacerSolsticesTemporaires.ForeColor = System.Drawing.Color.Gold
        Me.mnuEffacerSolsticesTemporaires.Name = "mnuEffacerSolsticesTemporaires"
        Me.mnuEffacerSolsticesTemporaires.Size = New System.Drawing.Size(294, 22)
        Me.mnuEffacerSolsticesTemporaires.Text = "Effacer les courbes des solstices"
        '
        'mnuEffacerCadranTemporaires
        '
        Me.mnuEffacerCadranTemporaires.BackColor = System.Drawing.Color.Black
        Me.mnuEffacerCadranTemporaires.Enabled = False
        Me.mnuEffacerCadranTemporaires.ForeColor = System.Drawing.Color.Lime
        Me.mnuEffacerCadranTemporaires.Name = "mnuEffacerCadranTemporaires"
        Me.mnuEffacerCadranTemporaires.Size = New System.Drawing.Size(294, 22)
        Me.mnuEffacerCadranTemporaires.Text = "Effacer le cadran des heures temporaires"
        '
        'mnuTopBabyloniques
        '
        Me.mnuTopBabyloniques.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.mnuTopBabyloniques.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDessinerBabyloniques, Me.mnuTrameBabyloniques, Me.mnuEffacerSolsticesBabyloniques, Me.mnuEffacerCadranBabyloniques})
        Me.mnuTopBabyloniques.ForeColor = System.Drawing.Color.White
        Me.mnuTopBabyloniques.Name = "mnuTopBabyloniques"
        Me.mnuTopBabyloniques.Size = New System.Drawing.Size(130, 20)
        Me.mnuTopBabyloniques.Text = "Heures babyloniques"
        '
        'mnuDessinerBabyloniques
        '
        Me.mnuDessinerBabyloniques.BackColor = System.Drawing.Color.Black
        Me.mnuDessinerBabyloniques.Enabled = False
        Me.mnuDessinerBabyloniques.ForeColor = System.Drawing.Color.Turquoise
        Me.mnuDessinerBabyloniques.Name = "mnuDessinerBabyloniques"
        Me.mnuDessinerBabyloniques.Size = New System.Drawing.Size(302, 22)
        Me.mnuDessinerBabyloniques.Text = "Dessiner le cadran des heures babyloniques"
        '
        'mnuTrameBabyloniques
        '
        Me.mnuTrameBabyloniques.BackColor = System.Drawing.Color.Black
        Me.mnuTrameBabyloniques.Enabled = False
        Me.mnuTrameBabyloniques.ForeColor = System.Drawing.Color.Turquoise
        Me.mnuTrameBabyloniques.Name = "mnuTrameBabyloniques"
        Me.mnuTrameBabyloniques.Size = New System.Drawing.Size(302, 22)
        Me.mnuTrameBabyloniques.Text = "Effacer les cercles et les droites horaires"
        '
        'mnuEffacerSolsticesBabyloniques
        '
        Me.mnuEffacerSolsticesBabyloniques.BackColor = System.Drawing.Color.Black
        Me.mnuEffacerSolsticesBabyloniques.Enabled = False
        Me.mnuEffacerSolsticesBabyloniques.ForeColor = System.Drawing.Color.Turquoise
        Me.mnuEffacerSolsticesBabyloniques.Name = "mnuEffacerSolsticesBabyloniques"
        Me.mnuEffacerSolsticesBabyloniques.Size = New System.Drawing.Size(302, 22)
        Me.mnuEffacerSolsticesBabyloniques.Text = "Effacer les courbes des solstices"
        '
        'mnuEffacerCadranBabyloniques
        '
        Me.mnuEffacerCadranBabyloniques.BackColor = System.Drawing.Color.Black
        Me.mnuEffacerCadranBabyloniques.Enabled = False
        Me.mnuEffacerCadranBabyloniques.ForeColor = System.Drawing.Color.Lime
        Me.mnuEffacerCadranBabyloniques.Name = "mnuEffacerCadranBabyloniques"
        Me.mnuEffacerCadranBabyloniques.Size = New System.Drawing.Size(302, 22)
        Me.mnuEffacerCadranBabyloniques.Text = "Effacer le cadran des heures babyloniques"
        '
        'mnuTopItaliques
        '
        Me.mnuTopItaliques.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.mnuTopItaliques.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDessinerItaliques, Me.mnuTrameItaliques, Me.mnuEffacerSolsticesItaliques, Me.mnuEffacerCadranItaliques})
        Me.mnuTopItaliques.ForeColor = System.Drawing.Color.White
        Me.mnuTopItaliques.Name = "mnuTopItaliques"
        Me.mnuTopItaliques.Size = New System.Drawing.Size(103, 20)
        Me.mnuTopItaliques.Text = "Heures italiques"
        '
        'mnuDessinerItaliques
        '
        Me.mnuDessinerItaliques.BackColor = System.Drawing.Color.Black
        Me.mnuDessinerItaliques.Enabled = False
        Me.mnuDessinerItaliques.ForeColor = System.Drawing.Color.Magenta
        Me.mnuDessinerItaliques.Name = "mnuDessinerItaliques"
        Me.mnuDessinerItaliques.Size = New System.Drawing.Size(280, 22)
        Me.mnuDessinerItaliques.Text = "Dessiner le cadran des heures italiques "
        '
        'mnuTrameItaliques
        '
        Me.mnuTrameItaliques.BackColor = System.Drawing.Color.Black
        Me.mnuTrameItaliques.Enabled = False
        Me.mnuTrameItaliques.ForeColor = System.Drawing.Color.Magenta
        Me.mnuTrameItaliques.Name = "mnuTrameItaliques"
        Me.mnuTrameItaliques.Size = New System.Drawing.Size(280, 22)
        Me.mnuTrameItaliques.Text = "Effacer les cercles et les droites horaires"
        '
        'mnuEffacerSolsticesItaliques
        '
        Me.mnuEffacerSolsticesItaliques.BackColor = System.Drawing.Color.Black
        Me.mnuEffacerSolsticesItaliques.Enabled = False
        Me.mnuEffacerSolsticesItaliques.ForeColor = System.Drawing.Color.Magenta
        Me.mnuEffacerSolsticesItaliques.Name = "mnuEffacerSolsticesItaliques"
        Me.mnuEffacerSolsticesItaliques.Size = New System.Drawing.Size(280, 22)
        Me.mnuEffacerSolsticesItaliques.Text = "Effacer les courbes des solstices"
        '
        'mnuEffacerCadranItaliques
        '
        Me.mnuEffacerCadranItaliques.BackColor = System.Drawing.Color.Black
        Me.mnuEffacerCadranItaliques.Enabled = False
        Me.mnuEffacerCadranItaliques.ForeColor = System.Drawing.Color.Lime
        Me.mnuEffacerCadranItaliques.Name = "mnuEffacerCadranItaliques"
        Me.mnuEffacerCadranItaliques.Size = New System.Drawing.Size(280, 22)
        Me.mnuEffacerCadranItaliques.Text = "Effacer le cadran des heures italiques"
        '
        'mnuSidérales
        '
        Me.mnuSidérales.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.mnuSidérales.CheckOnClick = True
        Me.mnuSidérales.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuSidérales.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAnnée, Me.mnuHiverPrintemps, Me.mnuEtéAutomne, Me.mnuEffacerCadre, Me.mnuEffacerMéridienne, Me.mnuEffacerSolsticesSidérales, Me.mnuEffacerSidérales})
        Me.mnuSidérales.ForeColor = System.Drawing.Color.White
        Me.mnuSidérales.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuSidérales.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuSidérales.Name = "mnuSidérales"
        Me.mnuSidérales.Size = New System.Drawing.Size(104, 20)
        Me.mnuSidérales.Text = "Heures sidérales"
        Me.mnuSidérales.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuAnnée
        '
        Me.mnuAnnée.BackColor = System.Drawing.Color.Black
        Me.mnuAnnée.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuAnnée.Enabled = False
        Me.mnuAnnée.ForeColor = System.Drawing.Color.White
        Me.mnuAnnée.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuAnnée.Name = "mnuAnnée"
        Me.mnuAnnée.Size = New System.Drawing.Size(240, 22)
        Me.mnuAnnée.Text = "Année complète"
        Me.mnuAnnée.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuHiverPrintemps
        '
        Me.mnuHiverPrintemps.BackColor = System.Drawing.Color.Black
        Me.mnuHiverPrintemps.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuHiverPrintemps.Enabled = False
        Me.mnuHiverPrintemps.ForeColor = System.Drawing.Color.White
        Me.mnuHiverPrintemps.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuHiverPrintemps.Name = "mnuHiverPrintemps"
        Me.mnuHiverPrintemps.Size = New System.Drawing.Size(240, 22)
        Me.mnuHiverPrintemps.Text = "Hiver et printemps"
        Me.mnuHiverPrintemps.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuEtéAutomne
        '
        Me.mnuEtéAutomne.BackColor = System.Drawing.Color.Black
        Me.mnuEtéAutomne.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuEtéAutomne.Enabled = False
        Me.mnuEtéAutomne.ForeColor = System.Drawing.Color.White
        Me.mnuEtéAutomne.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuEtéAutomne.Name = "mnuEtéAutomne"
        Me.mnuEtéAutomne.Size = New System.Drawing.Size(240, 22)
        Me.mnuEtéAutomne.Text = "Eté et automne"
        Me.mnuEtéAutomne.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuEffacerCadre
        '
        Me.mnuEffacerCadre.BackColor = System.Drawing.Color.Black
        Me.mnuEffacerCadre.Enabled = False
        Me.mnuEffacerCadre.ForeColor = System.Drawing.Color.White
        Me.mnuEffacerCadre.Name = "mnuEffacerCadre"
        Me.mnuEffacerCadre.Size = New System.Drawing.Size(240, 22)
        Me.mnuEffacerCadre.Text = "Effacer le cadre"
        Me.mnuEffacerCadre.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuEffacerMéridienne
        '
        Me.mnuEffacerMéridienne.BackColor = System.Drawing.Color.Black
        Me.mnuEffacerMéridienne.Enabled = False
        Me.mnuEffacerMéridienne.ForeColor = System.Drawing.Color.White
        Me.mnuEffacerMéridienne.Name = "mnuEffacerMéridienne"
        Me.mnuEffacerMéridienne.Size = New System.Drawing.Size(240, 22)
        Me.mnuEffacerMéridienne.Text = "Effacer la méridienne"
        Me.mnuEffacerMéridienne.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuEffacerSolsticesSidérales
        '
        Me.mnuEffacerSolsticesSidérales.BackColor = System.Drawing.Color.Black
        Me.mnuEffacerSolsticesSidérales.Enabled = False
        Me.mnuEffacerSolsticesSidérales.ForeColor = System.Drawing.Color.White
        Me.mnuEffacerSolsticesSidérales.Name = "mnuEffacerSolsticesSidérales"
        Me.mnuEffacerSolsticesSidérales.Size = New System.Drawing.Size(240, 22)
        Me.mnuEffacerSolsticesSidérales.Text = "Effacer les courbes des solstices"
        '
        'mnuEffacerSidérales
        '
        Me.mnuEffacerSidérales.BackColor = System.Drawing.Color.Black
        Me.mnuEffacerSidérales.Enabled = False
        Me.mnuEffacerSidérales.ForeColor = System.Drawing.Color.Lime
        Me.mnuEffacerSidérales.Name = "mnuEffacerSidérales"
        Me.mnuEffacerSidérales.Size = New System.Drawing.Size(240, 22)
        Me.mnuEffacerSidérales.Text = "Effacer les heures sidérales"
        '
        'mnuCoorHorizontales
        '
        Me.mnuCoorHorizontales.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.mnuCoorHorizontales.CheckOnClick = True
        Me.mnuCoorHorizontales.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuCoorHorizontales.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAzimutHauteur, Me.mnuAzimut, Me.mnuHauteur, Me.mnuEffacerMéridien, Me.mnuTracerAxes, Me.mnuEffacerSolsticesHorizontales, Me.mnuEffacerCooHorizon})
        Me.mnuCoorHorizontales.ForeColor = System.Drawing.Color.White
        Me.mnuCoorHorizontales.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuCoorHorizontales.Name = "mnuCoorHorizontales"
        Me.mnuCoorHorizontales.Size = New System.Drawing.Size(157, 20)
        Me.mnuCoorHorizontales.Text = "Coordonnées horizontales"
        Me.mnuCoorHorizontales.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuAzimutHauteur
        '
        Me.mnuAzimutHauteur.BackColor = System.Drawing.Color.Black
        Me.mnuAzimutHauteur.Enabled = False
        Me.mnuAzimutHauteur.ForeColor = System.Drawing.Color.White
        Me.mnuAzimutHauteur.Name = "mnuAzimutHauteur"
        Me.mnuAzimutHauteur.Size = New System.Drawing.Size(293, 22)
        Me.mnuAzimutHauteur.Text = "Azimut et hauteur"
        '
        'mnuAzimut
        '
        Me.mnuAzimut.BackColor = System.Drawing.Color.Black
        Me.mnuAzimut.Enabled = False
        Me.mnuAzimut.ForeColor = System.Drawing.Color.White
        Me.mnuAzimut.Name = "mnuAzimut"
        Me.mnuAzimut.Size = New System.Drawing.Size(293, 22)
        Me.mnuAzimut.Text = "Droites d'azimut"
        Me.mnuAzimut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuHauteur
        '
        Me.mnuHauteur.BackColor = System.Drawing.Color.Black
        Me.mnuHauteur.Enabled = False
        Me.mnuHauteur.ForeColor = System.Drawing.Color.White
        Me.mnuHauteur.Name = "mnuHauteur"
        Me.mnuHauteur.Size = New System.Drawing.Size(293, 22)
        Me.mnuHauteur.Text = "Courbes de hauteur"
        '
        'mnuEffacerMéridien
        '
        Me.mnuEffacerMéridien.BackColor = System.Drawing.Color.Black
        Me.mnuEffacerMéridien.Enabled = False
        Me.mnuEffacerMéridien.ForeColor = System.Drawing.Color.White
        Me.mnuEffacerMéridien.Name = "mnuEffacerMéridien"
        Me.mnuEffacerMéridien.Size = New System.Drawing.Size(293, 22)
        Me.mnuEffacerMéridien.Text = "Effacer la méridienne"
        '
        'mnuTracerAxes
        '
        Me.mnuTracerAxes.BackColor = System.Drawing.Color.Black
        Me.mnuTracerAxes.Enabled = False
        Me.mnuTracerAxes.ForeColor = System.Drawing.Color.White
        Me.mnuTracerAxes.Name = "mnuTracerAxes"
        Me.mnuTracerAxes.Size = New System.Drawing.Size(293, 22)
        Me.mnuTracerAxes.Text = "Tracer les axes pour la référence du dessin"
        '
        'mnuEffacerSolsticesHorizontales
        '
        Me.mnuEffacerSolsticesHorizontales.BackColor = System.Drawing.Color.Black
        Me.mnuEffacerSolsticesHorizontales.Enabled = False
        Me.mnuEffacerSolsticesHorizontales.ForeColor = System.Drawing.Color.White
        Me.mnuEffacerSolsticesHorizontales.Name = "mnuEffacerSolsticesHorizontales"
        Me.mnuEffacerSolsticesHorizontales.Size = New System.Drawing.Size(293, 22)
        Me.mnuEffacerSolsticesHorizontales.Text = "Effacer les courbes des solstices"
        '
        'mnuEffacerCooHorizon
        '
        Me.mnuEffacerCooHorizon.BackColor = System.Drawing.Color.Black
        Me.mnuEffacerCooHorizon.Enabled = False
        Me.mnuEffacerCooHorizon.ForeColor = System.Drawing.Color.Lime
        Me.mnuEffacerCooHorizon.Name = "mnuEffacerCooHorizon"
        Me.mnuEffacerCooHorizon.Size = New System.Drawing.Size(293, 22)
        Me.mnuEffacerCooHorizon.Text = "Effacer les coordonnées horizontales"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(12, 20)
        '
        'picHS
        '
        Me.picHS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picHS.BackColor = System.Drawing.Color.Black
        Me.picHS.Enabled = False
        Me.picHS.Location = New System.Drawing.Point(1, 25)
        Me.picHS.Name = "picHS"
        Me.picHS.Size = New System.Drawing.Size(1065, 689)
        Me.picHS.TabIndex = 2
        Me.picHS.TabStop = False
        Me.picHS.Visible = False
        '
        'lblDéclinaison
        '
        Me.lblDéclinaison.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDéclinaison.AutoSize = True
        Me.lblDéclinaison.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.lblDéclinaison.ForeColor = System.Drawing.Color.White
        Me.lblDéclinaison.Location = New System.Drawing.Point(880, 724)
        Me.lblDéclinaison.Name = "lblDéclinaison"
        Me.lblDéclinaison.Size = New System.Drawing.Size(0, 13)
        Me.lblDéclinaison.TabIndex = 3
        '
        'lblLongitude
        '
        Me.lblLongitude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLongitude.AutoSize = True
        Me.lblLongitude.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.lblLongitude.ForeColor = System.Drawing.Color.White
        Me.lblLongitude.Location = New System.Drawing.Point(714, 724)
        Me.lblLongitude.Name = "lblLongitude"
        Me.lblLongitude.Size = New System.Drawing.Size(0, 13)
        Me.lblLongitude.TabIndex = 4
        '
        'lblLatitude
        '
        Me.lblLatitude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLatitude.AutoSize = True
        Me.lblLatitude.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.lblLatitude.ForeColor = System.Drawing.Color.White
        Me.lblLatitude.Location = New System.Drawing.Point(560, 724)
        Me.lblLatitude.Name = "lblLatitude"
        Me.lblLatitude.Size = New System.Drawing.Size(0, 13)
        Me.lblLatitude.TabIndex = 5
        '
        'lblTable
        '
        Me.lblTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTable.AutoSize = True
        Me.lblTable.ForeColor = System.Drawing.Color.White
        Me.lblTable.Location = New System.Drawing.Point(235, 724)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(0, 13)
        Me.lblTable.TabIndex = 6
        '
        'lblStyle
        '
        Me.lblStyle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStyle.AutoSize = True
        Me.lblStyle.ForeColor = System.Drawing.Color.White
        Me.lblStyle.Location = New System.Drawing.Point(27, 724)
        Me.lblStyle.Name = "lblStyle"
        Me.lblStyle.Size = New System.Drawing.Size(0, 13)
        Me.lblStyle.TabIndex = 7
        '
        'lblDistances
        '
        Me.lblDistances.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDistances.AutoSize = True
        Me.lblDistances.ForeColor = System.Drawing.Color.White
        Me.lblDistances.Location = New System.Drawing.Point(415, 724)
        Me.lblDistances.Name = "lblDistances"
        Me.lblDistances.Size = New System.Drawing.Size(7, 13)
        Me.lblDistances.TabIndex = 8
        Me.lblDistances.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'picCH
        '
        Me.picCH.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picCH.BackColor = System.Drawing.Color.Black
        Me.picCH.Enabled = False
        Me.picCH.Location = New System.Drawing.Point(1, 25)
        Me.picCH.Name = "picCH"
        Me.picCH.Size = New System.Drawing.Size(1065, 689)
        Me.picCH.TabIndex = 14
        Me.picCH.TabStop = False
        Me.picCH.Visible = False
        '
        'picBase
        '
        Me.picBase.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picBase.BackColor = System.Drawing.Color.Black
        Me.picBase.Location = New System.Drawing.Point(1, 25)
        Me.picBase.Name = "picBase"
        Me.picBase.Size = New System.Drawing.Size(1065, 689)
        Me.picBase.TabIndex = 15
        Me.picBase.TabStop = False
        Me.picBase.Visible = False
        '
        'mnuInfo
        '
        Me.mnuInfo.BackColor = System.Drawing.Color.Black
        Me.mnuInfo.ForeColor = System.Drawing.Color.White
        Me.mnuInfo.Name = "mnuInfo"
        Me.mnuInfo.Size = New System.Drawing.Size(87, 20)
        Me.mnuInfo.Text = "?????????????????????????????"
        '
        'picFocus
        '
        Me.picFocus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picFocus.BackColor = System.Drawing.Color.Black
        Me.picFocus.Enabled = False
        Me.picFocus.Location = New System.Drawing.Point(1, 25)
        Me.picFocus.Name = "picFocus"
        Me.picFocus.Size = New System.Drawing.Size(1065, 689)
        Me.picFocus.TabIndex = 16
        Me.picFocus.TabStop = False
        Me.picFocus.Visible = False
        '
        'picTable
        '
        Me.picTable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picTable.BackColor = System.Drawing.Color.Black
        Me.picTable.Enabled = False
        Me.picTable.Location = New System.Drawing.Point(1, 25)
        Me.picTable.Name = "picTable"
        Me.picTable.Size = New System.Drawing.Size(1065, 689)
        Me.picTable.TabIndex = 17
        Me.picTable.TabStop = False
        Me.picTable.Visible = False
        '
        'picStyle
        '
        Me.picStyle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picStyle.BackColor = System.Drawing.Color.Black
        Me.picStyle.Enabled = False
        Me.picStyle.Location = New System.Drawing.Point(1, 25)
        Me.picStyle.Name = "picStyle"
        Me.picStyle.Size = New System.Drawing.Size(1065, 689)
        Me.picStyle.TabIndex = 18
        Me.picStyle.TabStop = False
        Me.picStyle.Visible = False
        '
        'picTemporaires
        '
        Me.picTemporaires.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picTemporaires.BackColor = System.Drawing.Color.Black
        Me.picTemporaires.Enabled = False
        Me.picTemporaires.Location = New System.Drawing.Point(1, 25)
        Me.picTemporaires.Name = "picTemporaires"
        Me.picTemporaires.Size = New System.Drawing.Size(1065, 689)
        Me.picTemporaires.TabIndex = 19
        Me.picTemporaires.TabStop = False
        Me.picTemporaires.Visible = False
        '
        'picBabyloniques
        '
        Me.picBabyloniques.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picBabyloniques.BackColor = System.Drawing.Color.Black
        Me.picBabyloniques.Location = New System.Drawing.Point(1, 25)
        Me.picBabyloniques.Name = "picBabyloniques"
        Me.picBabyloniques.Size = New System.Drawing.Size(1065, 689)
        Me.picBabyloniques.TabIndex = 20
        Me.picBabyloniques.TabStop = False
        Me.picBabyloniques.Visible = False
        '
        'picItaliques
        '
        Me.picItaliques.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picItaliques.BackColor = System.Drawing.Color.Black
        Me.picItaliques.Enabled = False
        Me.picItaliques.Location = New System.Drawing.Point(1, 25)
        Me.picItaliques.Name = "picItaliques"
        Me.picItaliques.Size = New System.Drawing.Size(1065, 689)
        Me.picItaliques.TabIndex = 21
        Me.picItaliques.TabStop = False
        Me.picItaliques.Visible = False
        '
        'picAAA
        '
        Me.picAAA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picAAA.BackColor = System.Drawing.Color.Black
        Me.picAAA.Enabled = False
        Me.picAAA.Location = New System.Drawing.Point(1, 25)
        Me.picAAA.Name = "picAAA"
        Me.picAAA.Size = New System.Drawing.Size(1065, 689)
        Me.picAAA.TabIndex = 22
        Me.picAAA.TabStop = False
        '
        'lblCadranType
        '
        Me.lblCadranType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCadranType.AutoSize = True
        Me.lblCadranType.Enabled = False
        Me.lblCadranType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCadranType.Location = New System.Drawing.Point(0, 723)
        Me.lblCadranType.Name = "lblCadranType"
        Me.lblCadranType.Size = New System.Drawing.Size(0, 16)
        Me.lblCadranType.TabIndex = 23
        Me.lblCadranType.Visible = False
        '
        'cdlImprimer
        '
        Me.cdlImprimer.AllowPrintToFile = False
        Me.cdlImprimer.ShowNetwork = False
        Me.cdlImprimer.UseEXDialog = True
        '
        'picMéridienne
        '
        Me.picMéridienne.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picMéridienne.BackColor = System.Drawing.Color.Black
        Me.picMéridienne.Enabled = False
        Me.picMéridienne.Location = New System.Drawing.Point(1, 25)
        Me.picMéridienne.Name = "picMéridienne"
        Me.picMéridienne.Size = New System.Drawing.Size(1065, 689)
        Me.picMéridienne.TabIndex = 24
        Me.picMéridienne.TabStop = False
        Me.picMéridienne.Visible = False
        '
        'PicStyleConique
        '
        Me.PicStyleConique.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicStyleConique.BackColor = System.Drawing.Color.Black
        Me.PicStyleConique.Enabled = False
        Me.PicStyleConique.Location = New System.Drawing.Point(1, 25)
        Me.PicStyleConique.Name = "PicStyleConique"
        Me.PicStyleConique.Size = New System.Drawing.Size(1065, 689)
        Me.PicStyleConique.TabIndex = 25
        Me.PicStyleConique.TabStop = False
        Me.PicStyleConique.Visible = False
        '
        'picHTU_HML
        '
        Me.picHTU_HML.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picHTU_HML.BackColor = System.Drawing.Color.Black
        Me.picHTU_HML.Enabled = False
        Me.picHTU_HML.Location = New System.Drawing.Point(1, 25)
        Me.picHTU_HML.Name = "picHTU_HML"
        Me.picHTU_HML.Size = New System.Drawing.Size(1065, 689)
        Me.picHTU_HML.TabIndex = 26
        Me.picHTU_HML.TabStop = False
        Me.picHTU_HML.Visible = False
        '
        'frmDessiner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = False
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1069, 746)
        Me.Controls.Add(Me.picHTU_HML)
        Me.Controls.Add(Me.PicStyleConique)
        Me.Controls.Add(Me.picMéridienne)
        Me.Controls.Add(Me.lblCadranType)
        Me.Controls.Add(Me.picAAA)
        Me.Controls.Add(Me.picItaliques)
        Me.Controls.Add(Me.picBabyloniques)
        Me.Controls.Add(Me.picTemporaires)
        Me.Controls.Add(Me.picStyle)
        Me.Controls.Add(Me.picTable)
        Me.Controls.Add(Me.picFocus)
        Me.Controls.Add(Me.picBase)
        Me.Controls.Add(Me.picCH)
        Me.Controls.Add(Me.lblDistances)
        Me.Controls.Add(Me.lblStyle)
        Me.Controls.Add(Me.lblTable)
        Me.Controls.Add(Me.lblLatitude)
        Me.Controls.Add(Me.lblLongitude)
        Me.Controls.Add(Me.lblDéclinaison)
        Me.Controls.Add(Me.picHS)
        Me.Controls.Add(Me.mnuBarreDeMenus)
        Me.ForeColor = System.Drawing.Color.Gray
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuBarreDeMenus
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDessiner"
        Me.Text = " Dessiner les épures et les graphiques"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mnuBarreDeMenus.ResumeLayout(False)
        Me.mnuBarreDeMenus.PerformLayout()
        CType(Me.picHS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStyle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTemporaires, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBabyloniques, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picItaliques, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAAA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMéridienne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicStyleConique, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHTU_HML, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
