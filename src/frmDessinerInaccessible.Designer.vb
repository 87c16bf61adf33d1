Partial Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDessinerInaccessible))
        mnuBarre = New MenuStrip
        mnuFichier = New ToolStripMenuItem
        mnuImprimeEpure = New ToolStripMenuItem
        mnuFichierFermer = New ToolStripMenuItem
        mnuInformations = New ToolStripMenuItem
        mnuInfoEpures = New ToolStripMenuItem
        mnuCadranInac = New ToolStripMenuItem
        mnuDonnéesBrutesInac = New ToolStripMenuItem
        mnuEffacerCadreTrame = New ToolStripMenuItem
        mnuAnniversaireInac = New ToolStripMenuItem
        mnuDécliCouleur = New ToolStripMenuItem
        mnuRemplacerCerclesInac = New ToolStripMenuItem
        mnuPastilles = New ToolStripMenuItem
        mnuTrait01 = New ToolStripMenuItem
        mnuDessinerMéridienneTMinac = New ToolStripMenuItem
        mnuDessinerMinutes = New ToolStripMenuItem
        mnuFocusMéridienneTMinac = New ToolStripMenuItem
        mnuTrait02 = New ToolStripMenuItem
        mnuDessinerLégaleInac = New ToolStripMenuItem
        mnuLégalesHiverPrintempsInac = New ToolStripMenuItem
        mnuLégalesEtéAutomneInac = New ToolStripMenuItem
        mnuFocusHeureLégaleInac = New ToolStripMenuItem
        mnuTrait03 = New ToolStripMenuItem
        mnuDessinerTemporairesInac = New ToolStripMenuItem
        mnuDessinerBaByloniquesInac = New ToolStripMenuItem
        mnuDessinerItaliquesInac = New ToolStripMenuItem
        mnuStyle = New ToolStripMenuItem
        mnuStyleConique = New ToolStripMenuItem
        mnuStyleTronqué = New ToolStripMenuItem
        mnuStyleGrandeLargeur = New ToolStripMenuItem
        mnuTopHTU_HTM = New ToolStripMenuItem
        mnuHTU_HTMAnnée = New ToolStripMenuItem
        mnuHTU_HTMHiverPrintemps = New ToolStripMenuItem
        mnuHTU_HTMEtéAutomne = New ToolStripMenuItem
        mnuHTU_HTMDessinerDroites = New ToolStripMenuItem
        mnuHTU_HTMEffacerCadre = New ToolStripMenuItem
        mnuHTU_HTMEffacerSolstices = New ToolStripMenuItem
        mnuHTU_HTMEffacerCadranHeuresMoyennes = New ToolStripMenuItem
        mnuTraitDB = New ToolStripMenuItem
        mnuHTU_HTMAnnéeComplèteDB = New ToolStripMenuItem
        mnuHTU_HTMHiverPrintempsDB = New ToolStripMenuItem
        mnuHTU_HTMEtéAutomneDB = New ToolStripMenuItem
        mnuTopTemporaires = New ToolStripMenuItem
        mnuDessinerTemporaires = New ToolStripMenuItem
        mnuTrameTemporaires = New ToolStripMenuItem
        mnuEffacerSolsticesTemporaires = New ToolStripMenuItem
        mnuEffacerCadranTemporaires = New ToolStripMenuItem
        mnuTopBabylonique = New ToolStripMenuItem
        mnuDessinerBabyloniques = New ToolStripMenuItem
        mnuTrameBabyloniques = New ToolStripMenuItem
        mnuEffacerSolsticesBabyloniques = New ToolStripMenuItem
        mnuEffacerCadranBabyloniques = New ToolStripMenuItem
        mnuTopItaliques = New ToolStripMenuItem
        mnuDessinerItaliques = New ToolStripMenuItem
        mnuTrameItaliques = New ToolStripMenuItem
        mnuEffacerSolsticesItaliques = New ToolStripMenuItem
        mnuEffacerCadranItaliques = New ToolStripMenuItem
        mnuSideralesInac = New ToolStripMenuItem
        mnuAnnéeInac = New ToolStripMenuItem
        mnuHiverPrintempsInac = New ToolStripMenuItem
        mnuEtéAutomneInac = New ToolStripMenuItem
        mnuEffacerCadreSidéralesInac = New ToolStripMenuItem
        mnuEffacerSolsticeSidéralesInac = New ToolStripMenuItem
        mnuEffacerSidéralesInac = New ToolStripMenuItem
        mnuCoordonnéesHorizontales = New ToolStripMenuItem
        mnuAzimutHauteur = New ToolStripMenuItem
        mnuAzimutOnly = New ToolStripMenuItem
        mnuHauteurOnly = New ToolStripMenuItem
        mnuCooTracerAxes = New ToolStripMenuItem
        mnuEffacerSolsticesHorizInac = New ToolStripMenuItem
        mnuEffacerCooHorizonInac = New ToolStripMenuItem
        lblDéclinaison = New Label
        lblDistances = New Label
        lblLatitude = New Label
        lblStyle = New Label
        lblTable = New Label
        lblLongitude = New Label
        picBaseInaccessible = New PictureBox
        picCooHori = New PictureBox
        picSidéralesInac = New PictureBox
        picStyle = New PictureBox
        picTemporairesInac = New PictureBox
        picBabyloniquesInac = New PictureBox
        picItaliquesInac = New PictureBox
        picAAAinac = New PictureBox
        lblCadranType = New Label
        picTemporaires = New PictureBox
        picBabyloniques = New PictureBox
        picItaliques = New PictureBox
        pd_printPage = New System.Drawing.Printing.PrintDocument
        cdlImprimer = New PrintDialog
        picMéridienne = New PictureBox
        picFocusLégales = New PictureBox
        picHTU_HML = New PictureBox
        mnuBarre.SuspendLayout()
        CType(picBaseInaccessible, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(picCooHori, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(picSidéralesInac, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(picStyle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(picTemporairesInac, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(picBabyloniquesInac, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(picItaliquesInac, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(picAAAinac, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(picTemporaires, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(picBabyloniques, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(picItaliques, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(picMéridienne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(picFocusLégales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(picHTU_HML, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuBarre
        '
        mnuBarre.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        mnuBarre.Items.AddRange(New ToolStripItem() {mnuFichier, mnuInformations, mnuCadranInac, mnuStyle, mnuTopHTU_HTM, mnuTopTemporaires, mnuTopBabylonique, mnuTopItaliques, mnuSideralesInac, mnuCoordonnéesHorizontales})
        mnuBarre.Location = New Point(0, 0)
        mnuBarre.Name = "mnuBarre"
        mnuBarre.Size = New Size(1069, 24)
        mnuBarre.TabIndex = 0
        mnuBarre.Text = "MenuStrip1"
        '
        'mnuFichier
        '
        mnuFichier.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        mnuFichier.DropDownItems.AddRange(New ToolStripItem() {mnuImprimeEpure, mnuFichierFermer})
        mnuFichier.ForeColor = Color.White
        mnuFichier.Name = "mnuFichier"
        mnuFichier.Size = New Size(54, 20)
        mnuFichier.Text = "Fichier"
        '
        'mnuImprimeEpure
        '
        mnuImprimeEpure.BackColor = Color.Black
        mnuImprimeEpure.Enabled = False
        mnuImprimeEpure.ForeColor = Color.White
        mnuImprimeEpure.Name = "mnuImprimeEpure"
        mnuImprimeEpure.Size = New Size(162, 22)
        mnuImprimeEpure.Text = "Imprimer l'épure"
        '
        'mnuFichierFermer
        '
        mnuFichierFermer.BackColor = Color.Black
        mnuFichierFermer.ForeColor = Color.White
        mnuFichierFermer.Name = "mnuFichierFermer"
        mnuFichierFermer.Size = New Size(162, 22)
        mnuFichierFermer.Text = "Fermer le dessin"
        '
        'mnuInformations
        '
        mnuInformations.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        mnuInformations.DropDownItems.AddRange(New ToolStripItem() {mnuInfoEpures})
        mnuInformations.ForeColor = Color.White
        mnuInformations.Name = "mnuInformations"
        mnuInformations.Size = New Size(87, 20)
        mnuInformations.Text = "Informations"
        '
        'mnuInfoEpures
        '
        mnuInfoEpures.BackColor = Color.Black
        mnuInfoEpures.ForeColor = Color.White
        mnuInfoEpures.Name = "mnuInfoEpures"
        mnuInfoEpures.Size = New Size(146, 22)
        mnuInfoEpures.Text = "Sur les épures"
        '
        'mnuCadranInac
        '
        mnuCadranInac.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        mnuCadranInac.DropDownItems.AddRange(New ToolStripItem() {mnuDonnéesBrutesInac, mnuEffacerCadreTrame, mnuAnniversaireInac, mnuDécliCouleur, mnuRemplacerCerclesInac, mnuPastilles, mnuTrait01, mnuDessinerMéridienneTMinac, mnuDessinerMinutes, mnuFocusMéridienneTMinac, mnuTrait02, mnuDessinerLégaleInac, mnuLégalesHiverPrintempsInac, mnuLégalesEtéAutomneInac, mnuFocusHeureLégaleInac, mnuTrait03, mnuDessinerTemporairesInac, mnuDessinerBaByloniquesInac, mnuDessinerItaliquesInac})
        mnuCadranInac.ForeColor = Color.White
        mnuCadranInac.Name = "mnuCadranInac"
        mnuCadranInac.Size = New Size(70, 20)
        mnuCadranInac.Text = "Le cadran"
        '
        'mnuDonnéesBrutesInac
        '
        mnuDonnéesBrutesInac.BackColor = Color.Black
        mnuDonnéesBrutesInac.Enabled = False
        mnuDonnéesBrutesInac.ForeColor = Color.White
        mnuDonnéesBrutesInac.Name = "mnuDonnéesBrutesInac"
        mnuDonnéesBrutesInac.Size = New Size(440, 22)
        mnuDonnéesBrutesInac.Text = "Dessiner les données brutes du cadran"
        '
        'mnuEffacerCadreTrame
        '
        mnuEffacerCadreTrame.BackColor = Color.Black
        mnuEffacerCadreTrame.Enabled = False
        mnuEffacerCadreTrame.ForeColor = Color.Yellow
        mnuEffacerCadreTrame.Name = "mnuEffacerCadreTrame"
        mnuEffacerCadreTrame.Size = New Size(440, 22)
        mnuEffacerCadreTrame.Text = "Effacer le cadre et la trame"
        '
        'mnuAnniversaireInac
        '
        mnuAnniversaireInac.BackColor = Color.Black
        mnuAnniversaireInac.Enabled = False
        mnuAnniversaireInac.ForeColor = Color.Aqua
        mnuAnniversaireInac.Name = "mnuAnniversaireInac"
        mnuAnniversaireInac.Size = New Size(440, 22)
        mnuAnniversaireInac.Text = "Dessiner la courbe anniversaire"
        '
        'mnuDécliCouleur
        '
        mnuDécliCouleur.BackColor = Color.Black
        mnuDécliCouleur.Enabled = False
        mnuDécliCouleur.ForeColor = Color.White
        mnuDécliCouleur.Name = "mnuDécliCouleur"
        mnuDécliCouleur.Size = New Size(440, 22)
        mnuDécliCouleur.Text = "Déclinaisons polychromes, de bleu en hiver à rouge en été"
        mnuDécliCouleur.TextAlign = ContentAlignment.MiddleLeft
        mnuDécliCouleur.TextImageRelation = TextImageRelation.TextAboveImage
        '
        'mnuRemplacerCerclesInac
        '
        mnuRemplacerCerclesInac.BackColor = Color.Black
        mnuRemplacerCerclesInac.Enabled = False
        mnuRemplacerCerclesInac.ForeColor = Color.White
        mnuRemplacerCerclesInac.Name = "mnuRemplacerCerclesInac"
        mnuRemplacerCerclesInac.Size = New Size(440, 22)
        mnuRemplacerCerclesInac.Text = "Remplacer les cercles par les courbes de déclinaisons"
        mnuRemplacerCerclesInac.TextImageRelation = TextImageRelation.TextBeforeImage
        '
        'mnuPastilles
        '
        mnuPastilles.BackColor = Color.Black
        mnuPastilles.Enabled = False
        mnuPastilles.ForeColor = Color.White
        mnuPastilles.Name = "mnuPastilles"
        mnuPastilles.Size = New Size(440, 22)
        mnuPastilles.Text = "Remplacer les cercles par des pastilles"
        mnuPastilles.TextAlign = ContentAlignment.MiddleLeft
        mnuPastilles.TextImageRelation = TextImageRelation.TextBeforeImage
        '
        'mnuTrait01
        '
        mnuTrait01.BackColor = Color.Black
        mnuTrait01.ForeColor = Color.White
        mnuTrait01.Name = "mnuTrait01"
        mnuTrait01.Size = New Size(440, 22)
        mnuTrait01.Text = "______________________________________________________"
        '
        'mnuDessinerMéridienneTMinac
        '
        mnuDessinerMéridienneTMinac.BackColor = Color.Black
        mnuDessinerMéridienneTMinac.Enabled = False
        mnuDessinerMéridienneTMinac.ForeColor = Color.Aquamarine
        mnuDessinerMéridienneTMinac.Name = "mnuDessinerMéridienneTMinac"
        mnuDessinerMéridienneTMinac.Size = New Size(440, 22)
        mnuDessinerMéridienneTMinac.Text = "Dessiner la méridienne de temps moyen"
        '
        'mnuDessinerMinutes
        '
        mnuDessinerMinutes.BackColor = Color.Black
        mnuDessinerMinutes.Enabled = False
        mnuDessinerMinutes.ForeColor = Color.Aquamarine
        mnuDessinerMinutes.Name = "mnuDessinerMinutes"
        mnuDessinerMinutes.Size = New Size(440, 22)
        mnuDessinerMinutes.Text = "Dessiner les droites horaires des minutes sur la plage de la méridienne"
        '
        'mnuFocusMéridienneTMinac
        '
        mnuFocusMéridienneTMinac.BackColor = Color.Black
        mnuFocusMéridienneTMinac.Enabled = False
        mnuFocusMéridienneTMinac.ForeColor = Color.Aquamarine
        mnuFocusMéridienneTMinac.Name = "mnuFocusMéridienneTMinac"
        mnuFocusMéridienneTMinac.Size = New Size(440, 22)
        mnuFocusMéridienneTMinac.Text = "Focus sur la méridienne de temps moyen"
        '
        'mnuTrait02
        '
        mnuTrait02.BackColor = Color.Black
        mnuTrait02.ForeColor = Color.White
        mnuTrait02.Name = "mnuTrait02"
        mnuTrait02.Size = New Size(440, 22)
        mnuTrait02.Text = "______________________________________________________"
        '
        'mnuDessinerLégaleInac
        '
        mnuDessinerLégaleInac.BackColor = Color.Black
        mnuDessinerLégaleInac.Enabled = False
        mnuDessinerLégaleInac.ForeColor = Color.LightSalmon
        mnuDessinerLégaleInac.Name = "mnuDessinerLégaleInac"
        mnuDessinerLégaleInac.Size = New Size(440, 22)
        mnuDessinerLégaleInac.Text = "Dessiner l'heure en Temps Universel"
        '
        'mnuLégalesHiverPrintempsInac
        '
        mnuLégalesHiverPrintempsInac.BackColor = Color.Black
        mnuLégalesHiverPrintempsInac.Enabled = False
        mnuLégalesHiverPrintempsInac.ForeColor = Color.LightSalmon
        mnuLégalesHiverPrintempsInac.Name = "mnuLégalesHiverPrintempsInac"
        mnuLégalesHiverPrintempsInac.Size = New Size(440, 22)
        mnuLégalesHiverPrintempsInac.Text = "Dessiner hiver et printemps"
        '
        'mnuLégalesEtéAutomneInac
        '
        mnuLégalesEtéAutomneInac.BackColor = Color.Black
        mnuLégalesEtéAutomneInac.Enabled = False
        mnuLégalesEtéAutomneInac.ForeColor = Color.LightSalmon
        mnuLégalesEtéAutomneInac.Name = "mnuLégalesEtéAutomneInac"
        mnuLégalesEtéAutomneInac.Size = New Size(440, 22)
        mnuLégalesEtéAutomneInac.Text = "Dessiner été et automne"
        '
        'mnuFocusHeureLégaleInac
        '
        mnuFocusHeureLégaleInac.BackColor = Color.Black
        mnuFocusHeureLégaleInac.Enabled = False
        mnuFocusHeureLégaleInac.ForeColor = Color.LightSalmon
        mnuFocusHeureLégaleInac.Name = "mnuFocusHeureLégaleInac"
        mnuFocusHeureLégaleInac.Size = New Size(440, 22)
        mnuFocusHeureLégaleInac.Text = "Focus sur l'heure en Temps Universel"
        '
        'mnuTrait03
        '
        mnuTrait03.BackColor = Color.Black
        mnuTrait03.ForeColor = Color.White
        mnuTrait03.Name = "mnuTrait03"
        mnuTrait03.Size = New Size(440, 22)
        mnuTrait03.Text = "______________________________________________________"
        '
        'mnuDessinerTemporairesInac
        '
        mnuDessinerTemporairesInac.BackColor = Color.Black
        mnuDessinerTemporairesInac.Enabled = False
        mnuDessinerTemporairesInac.ForeColor = Color.Gold
        mnuDessinerTemporairesInac.Name = "mnuDessinerTemporairesInac"
        mnuDessinerTemporairesInac.Size = New Size(440, 22)
        mnuDessinerTemporairesInac.Text = "Dessiner les heures temporaires"
        '
        'mnuDessinerBaByloniquesInac
        '
        mnuDessinerBaByloniquesInac.BackColor = Color.Black
        mnuDessinerBaByloniquesInac.Enabled = False
        mnuDessinerBaByloniquesInac.ForeColor = Color.Turquoise
        mnuDessinerBaByloniquesInac.Name = "mnuDessinerBaByloniquesInac"
        mnuDessinerBaByloniquesInac.Size = New Size(440, 22)
        mnuDessinerBaByloniquesInac.Text = "Dessiner les heures babyloniques"
        '
        'mnuDessinerItaliquesInac
        '
        mnuDessinerItaliquesInac.BackColor = Color.Black
        mnuDessinerItaliquesInac.Enabled = False
        mnuDessinerItaliquesInac.ForeColor = Color.Magenta
        mnuDessinerItaliquesInac.Name = "mnuDessinerItaliquesInac"
        mnuDessinerItaliquesInac.Size = New Size(440, 22)
        mnuDessinerItaliquesInac.Text = "Dessiner les heures italiques"
        '
        'mnuStyle
        '
        mnuStyle.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        mnuStyle.DropDownItems.AddRange(New ToolStripItem() {mnuStyleConique, mnuStyleTronqué, mnuStyleGrandeLargeur})
        mnuStyle.ForeColor = Color.White
        mnuStyle.Name = "mnuStyle"
        mnuStyle.Size = New Size(58, 20)
        mnuStyle.Text = "Le style"
        '
        'mnuStyleConique
        '
        mnuStyleConique.BackColor = Color.Black
        mnuStyleConique.Enabled = False
        mnuStyleConique.ForeColor = Color.White
        mnuStyleConique.Name = "mnuStyleConique"
        mnuStyleConique.Size = New Size(195, 22)
        mnuStyleConique.Text = "Style conique"
        '
        'mnuStyleTronqué
        '
        mnuStyleTronqué.BackColor = Color.Black
        mnuStyleTronqué.Enabled = False
        mnuStyleTronqué.ForeColor = Color.White
        mnuStyleTronqué.Name = "mnuStyleTronqué"
        mnuStyleTronqué.Size = New Size(195, 22)
        mnuStyleTronqué.Text = "Style tronqué"
        '
        'mnuStyleGrandeLargeur
        '
        mnuStyleGrandeLargeur.BackColor = Color.Black
        mnuStyleGrandeLargeur.Enabled = False
        mnuStyleGrandeLargeur.ForeColor = Color.White
        mnuStyleGrandeLargeur.Name = "mnuStyleGrandeLargeur"
        mnuStyleGrandeLargeur.Size = New Size(195, 22)
        mnuStyleGrandeLargeur.Text = "Style de grande largeur"
        '
        'mnuTopHTU_HTM
        '
        mnuTopHTU_HTM.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        mnuTopHTU_HTM.DropDownItems.AddRange(New ToolStripItem() {mnuHTU_HTMAnnée, mnuHTU_HTMHiverPrintemps, mnuHTU_HTMEtéAutomne, mnuHTU_HTMDessinerDroites, mnuHTU_HTMEffacerCadre, mnuHTU_HTMEffacerSolstices, mnuHTU_HTMEffacerCadranHeuresMoyennes, mnuTraitDB, mnuHTU_HTMAnnéeComplèteDB, mnuHTU_HTMHiverPrintempsDB, mnuHTU_HTMEtéAutomneDB})
        mnuTopHTU_HTM.ForeColor = Color.White
        mnuTopHTU_HTM.Name = "mnuTopHTU_HTM"
        mnuTopHTU_HTM.Size = New Size(153, 20)
        mnuTopHTU_HTM.Text = "Heures moyennes locales"
        '
        'mnuHTU_HTMAnnée
        '
        mnuHTU_HTMAnnée.BackColor = Color.Black
        mnuHTU_HTMAnnée.Enabled = False
        mnuHTU_HTMAnnée.ForeColor = Color.White
        mnuHTU_HTMAnnée.Name = "mnuHTU_HTMAnnée"
        mnuHTU_HTMAnnée.Size = New Size(319, 22)
        mnuHTU_HTMAnnée.Text = "Année complète"
        '
        'mnuHTU_HTMHiverPrintemps
        '
        mnuHTU_HTMHiverPrintemps.BackColor = Color.Black
        mnuHTU_HTMHiverPrintemps.Enabled = False
        mnuHTU_HTMHiverPrintemps.ForeColor = Color.White
        mnuHTU_HTMHiverPrintemps.Name = "mnuHTU_HTMHiverPrintemps"
        mnuHTU_HTMHiverPrintemps.Size = New Size(319, 22)
        mnuHTU_HTMHiverPrintemps.Text = "Hiver et printemps"
        '
        'mnuHTU_HTMEtéAutomne
        '
        mnuHTU_HTMEtéAutomne.BackColor = Color.Black
        mnuHTU_HTMEtéAutomne.Enabled = False
        mnuHTU_HTMEtéAutomne.ForeColor = Color.White
        mnuHTU_HTMEtéAutomne.Name = "mnuHTU_HTMEtéAutomne"
        mnuHTU_HTMEtéAutomne.Size = New Size(319, 22)
        mnuHTU_HTMEtéAutomne.Text = "Eté et automne"
        '
        'mnuHTU_HTMDessinerDroites
        '
        mnuHTU_HTMDessinerDroites.BackColor = Color.Black
        mnuHTU_HTMDessinerDroites.Enabled = False
        mnuHTU_HTMDessinerDroites.ForeColor = Color.White
        mnuHTU_HTMDessinerDroites.Name = "mnuHTU_HTMDessinerDroites"
        mnuHTU_HTMDessinerDroites.Size = New Size(319, 22)
        mnuHTU_HTMDessinerDroites.Text = "Dessiner les droites horaires"
        '
        'mnuHTU_HTMEffacerCadre
        '
        mnuHTU_HTMEffacerCadre.BackColor = Color.Black
        mnuHTU_HTMEffacerCadre.Enabled = False
        mnuHTU_HTMEffacerCadre.ForeColor = Color.White
        mnuHTU_HTMEffacerCadre.Name = "mnuHTU_HTMEffacerCadre"
        mnuHTU_HTMEffacerCadre.Size = New Size(319, 22)
        mnuHTU_HTMEffacerCadre.Text = "Effacer le cadre"
        '
        'mnuHTU_HTMEffacerSolstices
        '
        mnuHTU_HTMEffacerSolstices.BackColor = Color.Black
        mnuHTU_HTMEffacerSolstices.Enabled = False
        mnuHTU_HTMEffacerSolstices.ForeColor = Color.White
        mnuHTU_HTMEffacerSolstices.Name = "mnuHTU_HTMEffacerSolstices"
        mnuHTU_HTMEffacerSolstices.Size = New Size(319, 22)
        mnuHTU_HTMEffacerSolstices.Text = "Effacer les courbes des solstices"
        '
        'mnuHTU_HTMEffacerCadranHeuresMoyennes
        '
        mnuHTU_HTMEffacerCadranHeuresMoyennes.BackColor = Color.Black
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Enabled = False
        mnuHTU_HTMEffacerCadranHeuresMoyennes.ForeColor = Color.Lime
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Name = "mnuHTU_HTMEffacerCadranHeuresMoyennes"
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Size = New Size(319, 22)
        mnuHTU_HTMEffacerCadranHeuresMoyennes.Text = "Effacer le cadran des heures moyennes locales"
        '
        'mnuTraitDB
        '
        mnuTraitDB.BackColor = Color.Black
        mnuTraitDB.ForeColor = Color.White
        mnuTraitDB.Name = "mnuTraitDB"
        mnuTraitDB.Size = New Size(319, 22)
        mnuTraitDB.Text = "_________________________________________________"
        '
        'mnuHTU_HTMAnnéeComplèteDB
        '
        mnuHTU_HTMAnnéeComplèteDB.BackColor = Color.Black
        mnuHTU_HTMAnnéeComplèteDB.Enabled = False
        mnuHTU_HTMAnnéeComplèteDB.ForeColor = Color.LightSteelBlue
        mnuHTU_HTMAnnéeComplèteDB.Name = "mnuHTU_HTMAnnéeComplèteDB"
        mnuHTU_HTMAnnéeComplèteDB.Size = New Size(319, 22)
        mnuHTU_HTMAnnéeComplèteDB.Text = "Données brutes__Année complète"
        '
        'mnuHTU_HTMHiverPrintempsDB
        '
        mnuHTU_HTMHiverPrintempsDB.BackColor = Color.Black
        mnuHTU_HTMHiverPrintempsDB.Enabled = False
        mnuHTU_HTMHiverPrintempsDB.ForeColor = Color.LightSteelBlue
        mnuHTU_HTMHiverPrintempsDB.Name = "mnuHTU_HTMHiverPrintempsDB"
        mnuHTU_HTMHiverPrintempsDB.Size = New Size(319, 22)
        mnuHTU_HTMHiverPrintempsDB.Text = "Données brutes__Hiver et Printemps"
        '
        'mnuHTU_HTMEtéAutomneDB
        '
        mnuHTU_HTMEtéAutomneDB.BackColor = Color.Black
        mnuHTU_HTMEtéAutomneDB.Enabled = False
        mnuHTU_HTMEtéAutomneDB.ForeColor = Color.LightSteelBlue
        mnuHTU_HTMEtéAutomneDB.Name = "mnuHTU_HTMEtéAutomneDB"
        mnuHTU_HTMEtéAutomneDB.Size = New Size(319, 22)
        mnuHTU_HTMEtéAutomneDB.Text = "Données brutes__Eté et Automne"
        '
        'mnuTopTemporaires
        '
        mnuTopTemporaires.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        mnuTopTemporaires.DropDownItems.AddRange(New ToolStripItem() {mnuDessinerTemporaires, mnuTrameTemporaires, mnuEffacerSolsticesTemporaires, mnuEffacerCadranTemporaires})
        mnuTopTemporaires.ForeColor = Color.White
        mnuTopTemporaires.Name = "mnuTopTemporaires"
        mnuTopTemporaires.Size = New Size(122, 20)
        mnuTopTemporaires.Text = "Heures temporaires"
        '
        'mnuDessinerTemporaires
        '
        mnuDessinerTemporaires.BackColor = Color.Black
        mnuDessinerTemporaires.Enabled = False
        mnuDessinerTemporaires.ForeColor = Color.Gold
        mnuDessinerTemporaires.Name = "mnuDessinerTemporaires"
        mnuDessinerTemporaires.Size = New Size(294, 22)
        mnuDessinerTemporaires.Text = "Dessiner le cadran des heures temporaires"
        '
        'mnuTrameTemporaires
        '
        mnuTrameTemporaires.BackColor = Color.Black
        mnuTrameTemporaires.Enabled = False
        mnuTrameTemporaires.ForeColor = Color.Gold
        mnuTrameTemporaires.Name = "mnuTrameTemporaires"
        mnuTrameTemporaires.Size = New Size(294, 22)
        mnuTrameTemporaires.Text = "Effacer les cercles et les droites horaires"
        '
        'mnuEffacerSolsticesTemporaires
        '
        mnuEffacerSolsticesTemporaires.BackColor = Color.Black
        mnuEffacerSolsticesTemporaires.Enabled = False
        mnuEffacerSolsticesTemporaires.ForeColor = Color.Gold
        mnuEffacerSolsticesTemporaires.Name = "mnuEffacerSolsticesTemporaires"
        mnuEffacerSolsticesTemporaires.Size = New Size(294, 22)
        mnuEffacerSolsticesTemporaires.Text = "Effacer les courbes des solstices"
        '
        'mnuEffacerCadranTemporaires
        '
        mnuEffacerCadranTemporaires.BackColor = Color.Black
        mnuEffacerCadranTemporaires.Enabled = False
        mnuEffacerCadranTemporaires.ForeColor = Color.Lime
        mnuEffacerCadranTemporaires.Name = "mnuEffacerCadranTemporaires"
        mnuEffacerCadranTemporaires.Size = New Size(294, 22)
        mnuEffacerCadranTemporaires.Text = "Effacer le cadran des heures temporaires"
        '
        'mnuTopBabylonique
        '
        mnuTopBabylonique.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        mnuTopBabylonique.DropDownItems.AddRange(New ToolStripItem() {mnuDessinerBabyloniques, mnuTrameBabyloniques, mnuEffacerSolsticesBabyloniques, mnuEffacerCadranBabyloniques})
        mnuTopBabylonique.ForeColor = Color.White
        mnuTopBabylonique.Name = "mnuTopBabylonique"
        mnuTopBabylonique.Size = New Size(130, 20)
        mnuTopBabylonique.Text = "Heures babyloniques"
        '
        'mnuDessinerBabyloniques
        '
        mnuDessinerBabyloniques.BackColor = Color.Black
        mnuDessinerBabyloniques.Enabled = False
        mnuDessinerBabyloniques.ForeColor = Color.Turquoise
        mnuDessinerBabyloniques.Name = "mnuDessinerBabyloniques"
        mnuDessinerBabyloniques.Size = New Size(302, 22)
        mnuDessinerBabyloniques.Text = "Dessiner le cadran des heures babyloniques"
        '
        'mnuTrameBabyloniques
        '
        mnuTrameBabyloniques.BackColor = Color.Black
        mnuTrameBabyloniques.Enabled = False
        mnuTrameBabyloniques.ForeColor = Color.Turquoise
        mnuTrameBabyloniques.Name = "mnuTrameBabyloniques"
        mnuTrameBabyloniques.Size = New Size(302, 22)
        mnuTrameBabyloniques.Text = "Effacer les cercles et les droites horaires"
        '
        'mnuEffacerSolsticesBabyloniques
        '
        mnuEffacerSolsticesBabyloniques.BackColor = Color.Black
        mnuEffacerSolsticesBabyloniques.Enabled = False
        mnuEffacerSolsticesBabyloniques.ForeColor = Color.Turquoise
        mnuEffacerSolsticesBabyloniques.Name = "mnuEffacerSolsticesBabyloniques"
        mnuEffacerSolsticesBabyloniques.Size = New Size(302, 22)
        mnuEffacerSolsticesBabyloniques.Text = "Effacer les courbes des solstices"
        '
        'mnuEffacerCadranBabyloniques
        '
        mnuEffacerCadranBabyloniques.BackColor = Color.Black
        mnuEffacerCadranBabyloniques.Enabled = False
        mnuEffacerCadranBabyloniques.ForeColor = Color.Lime
        mnuEffacerCadranBabyloniques.Name = "mnuEffacerCadranBabyloniques"
        mnuEffacerCadranBabyloniques.Size = New Size(302, 22)
        mnuEffacerCadranBabyloniques.Text = "Effacer le cadran des heures babyloniques"
        '
        'mnuTopItaliques
        '
        mnuTopItaliques.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        mnuTopItaliques.DropDownItems.AddRange(New ToolStripItem() {mnuDessinerItaliques, mnuTrameItaliques, mnuEffacerSolsticesItaliques, mnuEffacerCadranItaliques})
        mnuTopItaliques.ForeColor = Color.White
        mnuTopItaliques.Name = "mnuTopItaliques"
        mnuTopItaliques.Size = New Size(103, 20)
        mnuTopItaliques.Text = "Heures italiques"
        '
        'mnuDessinerItaliques
        '
        mnuDessinerItaliques.BackColor = Color.Black
        mnuDessinerItaliques.Enabled = False
        mnuDessinerItaliques.ForeColor = Color.Magenta
        mnuDessinerItaliques.Name = "mnuDessinerItaliques"
        mnuDessinerItaliques.Size = New Size(280, 22)
        mnuDessinerItaliques.Text = "Dessiner le cadran des heures italiques"
        '
        'mnuTrameItaliques
        '
        mnuTrameItaliques.BackColor = Color.Black
        mnuTrameItaliques.Enabled = False
        mnuTrameItaliques.ForeColor = Color.Magenta
        mnuTrameItaliques.Name = "mnuTrameItaliques"
        mnuTrameItaliques.Size = New Size(280, 22)
        mnuTrameItaliques.Text = "Effacer les cercles et les droites horaires"
        '
        'mnuEffacerSolsticesItaliques
        '
        mnuEffacerSolsticesItaliques.BackColor = Color.Black
        mnuEffacerSolsticesItaliques.Enabled = False
        mnuEffacerSolsticesItaliques.ForeColor = Color.Magenta
        mnuEffacerSolsticesItaliques.Name = "mnuEffacerSolsticesItaliques"
        mnuEffacerSolsticesItaliques.Size = New Size(280, 22)
        mnuEffacerSolsticesItaliques.Text = "Effacer les courbes des solstices"
        '
        'mnuEffacerCadranItaliques
        '
        mnuEffacerCadranItaliques.BackColor = Color.Black
        mnuEffacerCadranItaliques.Enabled = False
        mnuEffacerCadranItaliques.ForeColor = Color.Lime
        mnuEffacerCadranItaliques.Name = "mnuEffacerCadranItaliques"
        mnuEffacerCadranItaliques.Size = New Size(280, 22)
        mnuEffacerCadranItaliques.Text = "Effacer le cdran des heures italiques"
        '
        'mnuSideralesInac
        '
        mnuSideralesInac.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        mnuSideralesInac.DropDownItems.AddRange(New ToolStripItem() {mnuAnnéeInac, mnuHiverPrintempsInac, mnuEtéAutomneInac, mnuEffacerCadreSidéralesInac, mnuEffacerSolsticeSidéralesInac, mnuEffacerSidéralesInac})
        mnuSideralesInac.ForeColor = Color.White
        mnuSideralesInac.Name = "mnuSideralesInac"
        mnuSideralesInac.Size = New Size(104, 20)
        mnuSideralesInac.Text = "Heures sidérales"
        '
        'mnuAnnéeInac
        '
        mnuAnnéeInac.BackColor = Color.Black
        mnuAnnéeInac.Enabled = False
        mnuAnnéeInac.ForeColor = Color.White
        mnuAnnéeInac.Name = "mnuAnnéeInac"
        mnuAnnéeInac.Size = New Size(240, 22)
        mnuAnnéeInac.Text = "Année complète"
        '
        'mnuHiverPrintempsInac
        '
        mnuHiverPrintempsInac.BackColor = Color.Black
        mnuHiverPrintempsInac.Enabled = False
        mnuHiverPrintempsInac.ForeColor = Color.White
        mnuHiverPrintempsInac.Name = "mnuHiverPrintempsInac"
        mnuHiverPrintempsInac.Size = New Size(240, 22)
        mnuHiverPrintempsInac.Text = "Hiver et printemps"
        '
        'mnuEtéAutomneInac
        '
        mnuEtéAutomneInac.BackColor = Color.Black
        mnuEtéAutomneInac.Enabled = False
        mnuEtéAutomneInac.ForeColor = Color.White
        mnuEtéAutomneInac.Name = "mnuEtéAutomneInac"
        mnuEtéAutomneInac.Size = New Size(240, 22)
        mnuEtéAutomneInac.Text = "Eté et automne"
        '
        'mnuEffacerCadreSidéralesInac
        '
        mnuEffacerCadreSidéralesInac.BackColor = Color.Black
        mnuEffacerCadreSidéralesInac.Enabled = False
        mnuEffacerCadreSidéralesInac.ForeColor = Color.White
        mnuEffacerCadreSidéralesInac.Name = "mnuEffacerCadreSidéralesInac"
        mnuEffacerCadreSidéralesInac.Size = New Size(240, 22)
        mnuEffacerCadreSidéralesInac.Text = "Effacer le cadre"
        '
        'mnuEffacerSolsticeSidéralesInac
        '
        mnuEffacerSolsticeSidéralesInac.BackColor = Color.Black
        mnuEffacerSolsticeSidéralesInac.Enabled = False
        mnuEffacerSolsticeSidéralesInac.ForeColor = Color.White
        mnuEffacerSolsticeSidéralesInac.Name = "mnuEffacerSolsticeSidéralesInac"
        mnuEffacerSolsticeSidéralesInac.Size = New Size(240, 22)
        mnuEffacerSolsticeSidéralesInac.Text = "Effacer les courbes des solstices"
        '
        'mnuEffacerSidéralesInac
        '
        mnuEffacerSidéralesInac.BackColor = Color.Black
        mnuEffacerSidéralesInac.Enabled = False
        mnuEffacerSidéralesInac.ForeColor = Color.Lime
        mnuEffacerSidéralesInac.Name = "mnuEffacerSidéralesInac"
        mnuEffacerSidéralesInac.Size = New Size(240, 22)
        mnuEffacerSidéralesInac.Text = "Effacer les heures sidérales"
        '
        'mnuCoordonnéesHorizontales
        '
        mnuCoordonnéesHorizontales.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        mnuCoordonnéesHorizontales.DropDownItems.AddRange(New ToolStripItem() {mnuAzimutHauteur, mnuAzimutOnly, mnuHauteurOnly, mnuCooTracerAxes, mnuEffacerSolsticesHorizInac, mnuEffacerCooHorizonInac})
        mnuCoordonnéesHorizontales.ForeColor = Color.White
        mnuCoordonnéesHorizontales.Name = "mnuCoordonnéesHorizontales"
        mnuCoordonnéesHorizontales.Size = New Size(157, 20)
        mnuCoordonnéesHorizontales.Text = "Coordonnées horizontales"
        '
        'mnuAzimutHauteur
        '
        mnuAzimutHauteur.BackColor = Color.Black
        mnuAzimutHauteur.Enabled = False
        mnuAzimutHauteur.ForeColor = Color.White
        mnuAzimutHauteur.Name = "mnuAzimutHauteur"
        mnuAzimutHauteur.Size = New Size(293, 22)
        mnuAzimutHauteur.Text = "Azimuts et hauteurs"
        '
        'mnuAzimutOnly
        '
        mnuAzimutOnly.BackColor = Color.Black
        mnuAzimutOnly.Enabled = False
        mnuAzimutOnly.ForeColor = Color.White
        mnuAzimutOnly.Name = "mnuAzimutOnly"
        mnuAzimutOnly.Size = New Size(293, 22)
        mnuAzimutOnly.Text = "Droites d'azimuts"
        '
        'mnuHauteurOnly
        '
        mnuHauteurOnly.BackColor = Color.Black
        mnuHauteurOnly.Enabled = False
        mnuHauteurOnly.ForeColor = Color.White
        mnuHauteurOnly.Name = "mnuHauteurOnly"
        mnuHauteurOnly.Size = New Size(293, 22)
        mnuHauteurOnly.Text = "Courbes de hauteurs"
        '
        'mnuCooTracerAxes
        '
        mnuCooTracerAxes.BackColor = Color.Black
        mnuCooTracerAxes.Enabled = False
        mnuCooTracerAxes.ForeColor = Color.White
        mnuCooTracerAxes.Name = "mnuCooTracerAxes"
        mnuCooTracerAxes.Size = New Size(293, 22)
        mnuCooTracerAxes.Text = "Tracer les axes pour la référence du dessin"
        '
        'mnuEffacerSolsticesHorizInac
        '
        mnuEffacerSolsticesHorizInac.BackColor = Color.Black
        mnuEffacerSolsticesHorizInac.Enabled = False
        mnuEffacerSolsticesHorizInac.ForeColor = Color.White
        mnuEffacerSolsticesHorizInac.Name = "mnuEffacerSolsticesHorizInac"
        mnuEffacerSolsticesHorizInac.Size = New Size(293, 22)
        mnuEffacerSolsticesHorizInac.Text = "Effacer les courbes des solstices"
        '
        'mnuEffacerCooHorizonInac
        '
        mnuEffacerCooHorizonInac.BackColor = Color.Black
        mnuEffacerCooHorizonInac.Enabled = False
        mnuEffacerCooHorizonInac.ForeColor = Color.Lime
        mnuEffacerCooHorizonInac.Name = "mnuEffacerCooHorizonInac"
        mnuEffacerCooHorizonInac.Size = New Size(293, 22)
        mnuEffacerCooHorizonInac.Text = "Effacer les coordonnées horizontales"
        '
        'lblDéclinaison
        '
        lblDéclinaison.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        lblDéclinaison.AutoSize = True
        lblDéclinaison.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        lblDéclinaison.ForeColor = Color.White
        lblDéclinaison.Location = New Point(900, 724)
        lblDéclinaison.Name = "lblDéclinaison"
        lblDéclinaison.Size = New Size(0, 13)
        lblDéclinaison.TabIndex = 1
        '
        'lblDistances
        '
        lblDistances.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), AnchorStyles)
        lblDistances.AutoSize = True
        lblDistances.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        lblDistances.ForeColor = Color.White
        lblDistances.Location = New Point(324, 724)
        lblDistances.Name = "lblDistances"
        lblDistances.Size = New Size(0, 13)
        lblDistances.TabIndex = 2
        '
        'lblLatitude
        '
        lblLatitude.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        lblLatitude.AutoSize = True
        lblLatitude.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        lblLatitude.ForeColor = Color.White
        lblLatitude.Location = New Point(580, 724)
        lblLatitude.Name = "lblLatitude"
        lblLatitude.Size = New Size(0, 13)
        lblLatitude.TabIndex = 3
        '
        'lblStyle
        '
        lblStyle.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), AnchorStyles)
        lblStyle.AutoSize = True
        lblStyle.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        lblStyle.ForeColor = Color.White
        lblStyle.Location = New Point(200, 724)
        lblStyle.Name = "lblStyle"
        lblStyle.Size = New Size(0, 13)
        lblStyle.TabIndex = 4
        '
        'lblTable
        '
        lblTable.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), AnchorStyles)
        lblTable.AutoSize = True
        lblTable.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        lblTable.ForeColor = Color.White
        lblTable.Location = New Point(27, 724)
        lblTable.Name = "lblTable"
        lblTable.Size = New Size(0, 13)
        lblTable.TabIndex = 5
        '
        'lblLongitude
        '
        lblLongitude.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        lblLongitude.AutoSize = True
        lblLongitude.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        lblLongitude.ForeColor = Color.White
        lblLongitude.Location = New Point(734, 724)
        lblLongitude.Name = "lblLongitude"
        lblLongitude.Size = New Size(0, 13)
        lblLongitude.TabIndex = 6
        '
        'picBaseInaccessible
        '
        picBaseInaccessible.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
        picBaseInaccessible.BackColor = Color.Black
        picBaseInaccessible.Enabled = False
        picBaseInaccessible.Location = New Point(1, 25)
        picBaseInaccessible.Name = "picBaseInaccessible"
        picBaseInaccessible.Size = New Size(1065, 689)
        picBaseInaccessible.SizeMode = PictureBoxSizeMode.Normal
        picBaseInaccessible.TabIndex = 7
        picBaseInaccessible.TabStop = False
        picBaseInaccessible.Visible = False
        '
        'picCooHori
        '
        picCooHori.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
        picCooHori.BackColor = Color.Black
        picCooHori.Enabled = False
        picCooHori.Location = New Point(1, 25)
        picCooHori.Name = "picCooHori"
        picCooHori.Size = New Size(1065, 689)
        picCooHori.SizeMode = PictureBoxSizeMode.Normal
        picCooHori.TabIndex = 8
        picCooHori.TabStop = False
        picCooHori.Visible = False
        '
        'picSidéralesInac
        '
        picSidéralesInac.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
        picSidéralesInac.BackColor = Color.Black
        picSidéralesInac.Enabled = False
        picSidéralesInac.Location = New Point(1, 25)
        picSidéralesInac.Name = "picSidéralesInac"
        picSidéralesInac.Size = New Size(1065, 689)
        picSidéralesInac.SizeMode = PictureBoxSizeMode.Normal
        picSidéralesInac.TabIndex = 9
        picSidéralesInac.TabStop = False
        picSidéralesInac.Visible = False
        '
        'picStyle
        '
        picStyle.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
        picStyle.BackColor = Color.Black
        picStyle.Enabled = False
        picStyle.Location = New Point(1, 25)
        picStyle.Name = "picStyle"
        picStyle.Size = New Size(1065, 689)
        picStyle.SizeMode = PictureBoxSizeMode.Normal
        picStyle.TabIndex = 10
        picStyle.TabStop = False
        '
        'picTemporairesInac
        '
        picTemporairesInac.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
        picTemporairesInac.BackColor = Color.Black
        picTemporairesInac.Enabled = False
        picTemporairesInac.Location = New Point(1, 25)
        picTemporairesInac.Name = "picTemporairesInac"
        picTemporairesInac.Size = New Size(1065, 689)
        picTemporairesInac.SizeMode = PictureBoxSizeMode.Normal
        picTemporairesInac.TabIndex = 11
        picTemporairesInac.TabStop = False
        picTemporairesInac.Visible = False
        '
        'picBabyloniquesInac
        '
        picBabyloniquesInac.BackColor = Color.Black
        picBabyloniquesInac.Enabled = False
        picBabyloniquesInac.Location = New Point(1, 25)
        picBabyloniquesInac.Name = "picBabyloniquesInac"
        picBabyloniquesInac.Size = New Size(1065, 689)
        picBabyloniquesInac.SizeMode = PictureBoxSizeMode.AutoSize
        picBabyloniquesInac.TabIndex = 12
        picBabyloniquesInac.TabStop = False
        picBabyloniquesInac.Visible = False
        '
        'picItaliquesInac
        '
        picItaliquesInac.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
        picItaliquesInac.BackColor = Color.Black
        picItaliquesInac.Enabled = False
        picItaliquesInac.Location = New Point(1, 25)
        picItaliquesInac.Name = "picItaliquesInac"
        picItaliquesInac.Size = New Size(1065, 689)
        picItaliquesInac.SizeMode = PictureBoxSizeMode.Normal
        picItaliquesInac.TabIndex = 13
        picItaliquesInac.TabStop = False
        picItaliquesInac.Visible = False
        '
        'picAAAinac
        '
        picAAAinac.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
        picAAAinac.BackColor = Color.Black
        picAAAinac.Enabled = False
        picAAAinac.Location = New Point(1, 25)
        picAAAinac.Name = "picAAAinac"
        picAAAinac.Size = New Size(1065, 689)
        picAAAinac.SizeMode = PictureBoxSizeMode.Normal
        picAAAinac.TabIndex = 14
        picAAAinac.TabStop = False
        '
        'lblCadranType
        '
        lblCadranType.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), AnchorStyles)
        lblCadranType.AutoSize = True
        lblCadranType.Enabled = False
        lblCadranType.Font = New Font("Microsoft Sans Serif", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lblCadranType.ForeColor = Color.Gray
        lblCadranType.Location = New Point(0, 723)
        lblCadranType.Name = "lblCadranType"
        lblCadranType.Size = New Size(0, 16)
        lblCadranType.TabIndex = 15
        lblCadranType.Visible = False
        '
        'picTemporaires
        '
        picTemporaires.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
        picTemporaires.BackColor = Color.Black
        picTemporaires.Enabled = False
        picTemporaires.Location = New Point(1, 25)
        picTemporaires.Name = "picTemporaires"
        picTemporaires.Size = New Size(1065, 689)
        picTemporaires.SizeMode = PictureBoxSizeMode.Normal
        picTemporaires.TabIndex = 16
        picTemporaires.TabStop = False
        picTemporaires.Visible = False
        '
        'picBabyloniques
        '
        picBabyloniques.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
        picBabyloniques.BackColor = Color.Black
        picBabyloniques.Enabled = False
        picBabyloniques.Location = New Point(1, 25)
        picBabyloniques.Name = "picBabyloniques"
        picBabyloniques.Size = New Size(1065, 689)
        picBabyloniques.SizeMode = PictureBoxSizeMode.Normal
        picBabyloniques.TabIndex = 17
        picBabyloniques.TabStop = False
        picBabyloniques.Visible = False
        '
        'picItaliques
        '
        picItaliques.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
        picItaliques.BackColor = Color.Black
        picItaliques.Enabled = False
        picItaliques.Location = New Point(1, 25)
        picItaliques.Name = "picItaliques"
        picItaliques.Size = New Size(1065, 689)
        picItaliques.SizeMode = PictureBoxSizeMode.Normal
        picItaliques.TabIndex = 18
        picItaliques.TabStop = False
        picItaliques.Visible = False
        '
        'cdlImprimer
        '
        cdlImprimer.AllowPrintToFile = False
        cdlImprimer.ShowNetwork = False
        cdlImprimer.UseEXDialog = True
        '
        'picMéridienne
        '
        picMéridienne.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
        picMéridienne.BackColor = Color.Black
        picMéridienne.Enabled = False
        picMéridienne.Location = New Point(1, 25)
        picMéridienne.Name = "picMéridienne"
        picMéridienne.Size = New Size(1065, 689)
        picMéridienne.SizeMode = PictureBoxSizeMode.Normal
        picMéridienne.TabIndex = 19
        picMéridienne.TabStop = False
        picMéridienne.Visible = False
        '
        'picFocusLégales
        '
        picFocusLégales.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
        picFocusLégales.BackColor = Color.Black
        picFocusLégales.Enabled = False
        picFocusLégales.Location = New Point(1, 25)
        picFocusLégales.Name = "picFocusLégales"
        picFocusLégales.Size = New Size(1065, 689)
        picFocusLégales.SizeMode = PictureBoxSizeMode.Normal
        picFocusLégales.TabIndex = 20
        picFocusLégales.TabStop = False
        picFocusLégales.Visible = False
        '
        'picHTU_HML
        '
        picHTU_HML.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
        picHTU_HML.BackColor = Color.Black
        picHTU_HML.Enabled = False
        picHTU_HML.Location = New Point(0, 25)
        picHTU_HML.Name = "picHTU_HML"
        picHTU_HML.Size = New Size(1065, 689)
        picHTU_HML.SizeMode = PictureBoxSizeMode.Normal
        picHTU_HML.TabIndex = 21
        picHTU_HML.TabStop = False
        picHTU_HML.Visible = False
        '
        'frmDessinerInaccessible
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        AutoSize = False
        Me.BackColor = Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        ClientSize = New Size(1069, 746)
        Me.Controls.Add(picHTU_HML)
        Me.Controls.Add(picFocusLégales)
        Me.Controls.Add(picMéridienne)
        Me.Controls.Add(picItaliques)
        Me.Controls.Add(picBabyloniques)
        Me.Controls.Add(picTemporaires)
        Me.Controls.Add(lblCadranType)
        Me.Controls.Add(picAAAinac)
        Me.Controls.Add(picItaliquesInac)
        Me.Controls.Add(picBabyloniquesInac)
        Me.Controls.Add(picTemporairesInac)
        Me.Controls.Add(picStyle)
        Me.Controls.Add(picSidéralesInac)
        Me.Controls.Add(picCooHori)
        Me.Controls.Add(picBaseInaccessible)
        Me.Controls.Add(lblLongitude)
        Me.Controls.Add(lblTable)
        Me.Controls.Add(lblStyle)
        Me.Controls.Add(lblLatitude)
        Me.Controls.Add(lblDistances)
        Me.Controls.Add(lblDéclinaison)
        Me.Controls.Add(mnuBarre)
        FormBorderStyle = FormBorderStyle.None
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        MainMenuStrip = mnuBarre
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmDessinerInaccessible"
        Text = "Dessiner les épures"
        TopMost = True
        WindowState = FormWindowState.Maximized
        mnuBarre.ResumeLayout(False)
        mnuBarre.PerformLayout()
        CType(picBaseInaccessible, System.ComponentModel.ISupportInitialize).EndInit()
        CType(picCooHori, System.ComponentModel.ISupportInitialize).EndInit()
        CType(picSidéralesInac, System.ComponentModel.ISupportInitialize).EndInit()
        CType(picStyle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(picTemporairesInac, System.ComponentModel.ISupportInitialize).EndInit()
        CType(picBabyloniquesInac, System.ComponentModel.ISupportInitialize).EndInit()
        CType(picItaliquesInac, System.ComponentModel.ISupportInitialize).EndInit()
        CType(picAAAinac, System.ComponentModel.ISupportInitialize).EndInit()
        CType(picTemporaires, System.ComponentModel.ISupportInitialize).EndInit()
        CType(picBabyloniques, System.ComponentModel.ISupportInitialize).EndInit()
        CType(picItaliques, System.ComponentModel.ISupportInitialize).EndInit()
        CType(picMéridienne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(picFocusLégales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(picHTU_HML, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
