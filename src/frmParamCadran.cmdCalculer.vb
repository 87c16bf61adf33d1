' Handles the Calculer click on the dial parameter window. It first wipes every result of the
' previous calculation (flags, work arrays, dependent windows, button captions), then checks the
' latitude, longitude, declination, style length and report boxes, stopping at the first bad value
' with a message and focus on that box. With valid input it converts the latitude, refuses values
' at or past the polar limit, and picks the hemisphere from lblNordSud. It then runs the style,
' hour-limit and hour-line routines chosen by shared flags, builds the declination grid and sets
' the follow-up buttons according to the size of Déclinaison. Because nearly all state lives in
' shared flags and arrays, the order of resets and calls matters.
Partial Public Class frmParamCadran
    Inherits Form

    ''' <summary>
    ''' All resets come before any validation, so even a rejected entry leaves the previous results
    ''' discarded, the annex windows closed and the table parameters back at zero.
    ''' </summary>
    Private Sub cmdCalculer_Click(sender As Object, e As EventArgs) Handles cmdCalculer.Click

        ' Vérification de la saisie de la Latitude.

        Dim LatiMax As Double  ' Calcul du Cercle Polaire.
        ' JP_GR is π/200, so (100 - Epsilon) is read in grads and the result is in
        ' radians. Because Latitude is compared with it in radians, both sides must stay in the
        ' same unit.
        LatiMax = (100 - Epsilon) * JP_GR

        ' On remet certaines variables à zéro.
        flagCentreOut = False
        ' flagInaccessTableFait and flagHeuresLégalesFait are cleared again further down; the
        ' second clearing leaves the result unchanged.
        flagInaccessibleTable = False
        flagInaccessTableFait = False
        flagLigneDeclinaison = False
        ' flagHeureLégale is forced True here and nothing before the legal-hour check changes it,
        ' so txtHLégale and txtMLégales are always cleared there. Only the inaccessible-centre
        ' branch at the end sets it back to False.
        flagHeureLégale = True

        flagHeuresLégalesFait = False

        ' Table size and offsets go back to zero. The caption of cmdParamTable near the end reads
        ' LargeurTable and HauteurTable, so it only switches to "Modifier" if a routine called in
        ' between sets both to non-zero values.
        LargeurTable = 0
        HauteurTable = 0
        DistBG = 0
        DistBH = 0
        CbG = 0
        CbH = 0
        SDbG = 0
        SDbH = 0

        ' ReDim without Preserve throws away the old contents and leaves one element per dimension
        ' (index 0). Later routines can then rebuild these tables without seeing values from the
        ' previous dial.
        ReDim TBi(0), CooTbi(0), HTempo(0, 0), NHTem(0), TabTempo(0), TabHTL(0, 0), NumTabTempo(0)
        ReDim HBabylo(0, 0), HBABY(0, 0), NHBab(0), TabBabylo(0), NumTabBabylo(0)
        ReDim HItaliq(0, 0), HITAL(0, 0), NHIta(0), TabItali(0), NumTabItali(0)

        ' Table intermédiaire calcul hr. légales.

        ' Spécial Approximation.
        flagHTU_HTM = False

        ReDim LgHPhh(0, 0), lgEAhh(0, 0), LgHPbr(0, 0), lgEAbr(0, 0), NHH(0)
        ReDim LgHPhh2(0, 0), lgEAhh2(0, 0), LgHPbr2(0, 0), lgEAbr2(0, 0), NHH2(0)

        ReDim DssCad(0), DssTab(0), DssSty(0), DssS(0), DssTabH(0)

        ReDim TBAzi(0, 0), TBHt(0, 0), DAzi(0, 0), TDAzi(0, 0), DHaut(0, 0), TiDHaut(0, 0)

        ' This test must run before flagHeuresSidéralesFait is cleared further down, or the
        ' sidereal window and its arrays would never be reset.
        If flagHeuresSidéralesFait Then
            flagSidérales = False
            flagHeuresSidéralesFait = False

            ReDim DS(0)

            ReDim DssCad(0), DssTab(0), DssSty(0), DssS(0), DssTabH(0)

            ' On the VB default form instance, Close discards the window, so a later Show builds
            ' it again from fresh data.
            frmHeuresSidérales.Close()
        End If

        ' The same ordering rule applies as for the sidereal block: flagAzimutHauteurFait is read
        ' here before the general reset clears it.
        If flagAzimutHauteurFait Then

            flagCooHr = False
            flagAzimutHauteurFait = False

            ReDim TBAzi(0, 0), TBHt(0, 0), DAzi(0, 0), TDAzi(0, 0), DHaut(0, 0), TiDHaut(0, 0)

            frmCooHorizontales.Close()

        End If

        ' These are the equation-of-time, meridian, anniversary and hour tables of the previous
        ' calculation, emptied so that no stale point is drawn.
        ReDim AABB(0), Trame(0), EqTp(0), MHP(0), MEA(0), DCMéri(0), TabMEA(0), TabMHP(0), CAni(0), DCAni(0, 0), TabAni(0), MTMinac(0), EqTpHL(0)
        ReDim StStSt(0), DrHor(0, 0), HeureXY(0), TabHeure(0), TabDec(0)

        ReDim TA(0), TB(0), TC(0), TD(0), TE(0), TF(0), TG(0)

        cmdParamTable.Text = "Paramètrer la table du cadran"
        ' Referencing frmDessiner through its default instance creates that form if it does not
        ' exist yet. Its table menu stays disabled until a table is set up again.
        frmDessiner.mnuTableDessiner.Enabled = False
        frmDessiner.mnuTableParamètres.Text = "Paramètrer la table du cadran"

        ' ON FERME TOUTES LES ANNEXES.
        ' The two-range choice too: shown again below, it loads again and its Load clears flag2PlagesHr,
        ' which a Show of the window left open would not do.
        frmAnniversaire.Close() : frmHeuresSidérales.Close() : frmCooHorizontales.Close() : FrmCentreInaccessible.Close() : frmYesNo2plages.Close()

        ' The equation-of-time tables are rebuilt on every click, before validation, so they are
        ' ready whichever hemisphere or hour routines run afterwards.
        TableauEquationDuTemps()
        MiseAJourTableauEQT()

        ' Both hemisphere flags start False. If lblNordSud holds neither "Nord" nor "Sud", neither
        ' is set below, and none of the style, limit or hour-line routines runs.
        FlagHemiNord = False
        FlagHemiSud = False

        flagMatinSoir = False
        flagMatin = False
        flagSoir = False
        flagSud = False

        flagErrLong = False
        flagErrDécli = False

        ' The orientation flags tested in the hour-line dispatch start False. Only what the style
        ' and hour-limit routines set during this click can select a routine.
        flagSeptentrional = False
        flagMéridional = False
        flagAustral = False
        FlagSeptAus = False

        FlagCalculTableOk = False
        flagInaccessTableFait = False

        flagBaMéridien = False
        flagDéclinaisonFait = False
        flagHeuresLégalesFait = False
        flagHeuresDiversesFait = False
        flagHeuresSidéralesFait = False
        flagMéridienneTMFait = False
        flagAnniversaireFait = False
        flagAzimutHauteurFait = False
        flagEquationTempsFait = False
        flagAjoutCorLongFait = False

        FlagEffacerAnniversaire = False
        FlagEffacerMéridienneTM = False
        flagEffacerHeureLégale = False

        flagLégalHiverPrintemps = False
        flagLégalEtéAutomne = False
        flagFocusLégal = False
        flagFocusMéri = False
        flagPassNumT = False
        flagPassNumB = False
        flagPassNumI = False
        flagTableDessin = False
        flagDessin2Plages = False
        flagTBI2plages = False

        txtHLégale.Text = "" : txtMLégales.Text = ""
        ' The hour-limit labels return to their default captions. The hour routines may rewrite
        ' them before they are copied into AniLPh and AniLDh.
        lblPremièreHeure.Text = "Première heure" : lblDernièreHeure.Text = "Dernière heure"

        ' This stops whenever the latitude box is empty, whatever the last hour box holds.
        If (txtLatDeg.Text = "") Then
            MsgBox("Pour démarrer un calcul, vous devez renseigner les 3 zones de textes en vert foncé:  Latitude,  Longueur du style  et  Valeur pour le report des tangentes.", 16, "Saisie des valeurs de départ incomplète.")
            Exit Sub
        End If

        ' Val reads an empty box as 0 and stops at the first character it cannot parse. Degree
        ' limits are checked with strict comparisons, so 90 and 0 pass while 91 and -1 are
        ' rejected.
        If Val(txtLatDeg.Text) > 90 Then
            MsgBox("la valeur des degrés en latitude est trop grande ( >90° ).", 16, "Erreur de saisie.")
            txtLatDeg.Text = "" : txtLatDeg.Focus()
            Exit Sub
        End If

        If Val(txtLatDeg.Text) < 0 Then
            MsgBox("La valeur des degrés en latitude doit toujours être positive pour changer d'hémisphère entrer une valeur positive et cliquer sur la zone de texte 'Nord' en rouge.", 16, "Erreur de saisie.")
            txtLatDeg.Text = "" : txtLatDeg.Focus()
            Exit Sub
        End If

        ' Minutes and seconds are rejected only above 60, so exactly 60 is accepted and simply
        ' adds one unit to the next field when combined.
        If Val(txtLatMin.Text) > 60 Then
            MsgBox("La valeur des minutes en latitude est trop grande ( >60' ).", 16, "Erreur de saisie.")
            txtLatMin.Text = "" : txtLatMin.Focus()
            Exit Sub
        End If

        If Val(txtLatSec.Text) > 60 Then
            MsgBox("La valeur des secondes en latitude est trop grande ( >60'' ).", 16, "Erreur de saisie.")
            txtLatSec.Text = "" : txtLatSec.Focus()
            Exit Sub
        End If

        ' Longitude and declination degrees go up to 180. Their sign comes from the red East/West
        ' label, not from the number typed.
        If Val(txtLongDeg.Text) > 180 Then
            MsgBox("La valeur des degrés en longitude est trop grande ( >180° ).", 16, "Erreur de saisie.")
            txtLongDeg.Text = "" : txtLongDeg.Focus()
            Exit Sub
        End If

        If Val(txtLongDeg.Text) < 0 Then
            MsgBox("La valeur des degrés en longitude doit toujours être positive pour changer de signe entrer une valeur positive et cliquer sur la zone de texte 'Ouest' en rouge.", 16, "Erreur de saisie.")
            txtLongDeg.Text = "" : txtLongDeg.Focus()
            Exit Sub
        End If

        If Val(txtLongMin.Text) > 60 Then
            MsgBox("La valeur des minutes en longitude est trop grande ( >60' ).", 16, "Erreur de saisie.")
            txtLongMin.Text = "" : txtLongMin.Focus()
            Exit Sub
        End If

        If Val(txtLongSec.Text) > 60 Then
            MsgBox("La valeur des secondes en longitude est trop grande ( >60'' ).", 16, "Erreur de saisie.")
            txtLongSec.Text = "" : txtLongSec.Focus()
            Exit Sub
        End If

        If Val(txtDécliDeg.Text) > 180 Then
            MsgBox("La valeur des degrés en déclinaison est trop grande ( >180° ).", 16, "Erreur de saisie.")
            txtDécliDeg.Text = "" : txtDécliDeg.Focus()
            Exit Sub
        End If

        If Val(txtDécliDeg.Text) < 0 Then
            MsgBox("La valeur des degrés en déclinaison doit toujours être positive pour changer de signe entrer une valeur positive et cliquer sur la zone de texte 'Est' en rouge.", 16, "Erreur de saisie.")
            txtDécliDeg.Text = "" : txtDécliDeg.Focus()
            Exit Sub
        End If

        If Val(txtDécliMin.Text) > 60 Then
            MsgBox("La valeur des minutes en déclinaison est trop grande ( >60' ).", 16, "Erreur de saisie.")
            txtDécliMin.Text = "" : txtDécliMin.Focus()
            Exit Sub
        End If

        If Val(txtDécliSec.Text) > 60 Then
            MsgBox("La valeur des secondes en déclinaison est trop grande ( >60'' ).", 16, "Erreur de saisie.")
            txtDécliSec.Text = "" : txtDécliSec.Focus()
            Exit Sub
        End If

        ' Vérification de la saisie de la longueur du style et valeur pour le report.
        If txtLgStyle.Text = "" Or Val(txtLgStyle.Text) < 0 Then
            MsgBox("Vous devez renseigner la zone de texte <Longueur du style> avec une valeur positive. Le séparateur des décimales doit être un point et non pas une virgule.", 16, "Saisie des valeurs de départ incomplète.")
            txtLgStyle.Text = "" : txtLgStyle.Focus()
            Exit Sub
        End If

        Dim MessTx As String

        ' The style length must lie in (0, 1]. For example, "0.15" passes, "1.2" fails here and
        ' "0" fails on the next check.
        If Val(txtLgStyle.Text) > 1 Then
            MessTx = "La valeur de la <longueur du style> est trop grande ( >1m. )." & vbCrLf & vbCrLf
            MessTx += "                                Entrer:  0.xxxx" & vbCrLf & vbCrLf
            MessTx += "Le séparateur des décimales doit être un point et non pas une virgule."
            MsgBox(MessTx, 16, "Erreur de saisie.")
            txtLgStyle.Text = "" : txtLgStyle.Focus()
            Exit Sub
        End If

        If Val(txtLgStyle.Text) = 0 Then
            MsgBox("la valeur de la <longueur du style> ne doit pas être nulle ( 0 ). Le séparateur des décimales doit être un point et non pas une virgule.", 16, "Erreur de saisie.")
            txtLgStyle.Text = "" : txtLgStyle.Focus()
            Exit Sub
        End If

        ' The report value keeps the same (0, 1] rule and the same checks in the same order as the
        ' style length.
        If txtReport.Text = "" Or Val(txtReport.Text) < 0 Then
            MsgBox("Vous devez renseigner la zone de texte <Valeur pour le report des tangentes> avec une valeur positive. Le séparateur des décimales doit être un point et non pas une virgule.", 16, "Saisie des valeurs de départ incomplète.")
            txtReport.Text = "" : txtReport.Focus()
            Exit Sub
        End If

        If Val(txtReport.Text) > 1 Then
            MessTx = "<Valeur pour le report des tangentes> trop grande ( >1m. )." & vbCrLf & vbCrLf
            MessTx += "                                Entrer:  0.xxxx" & vbCrLf & vbCrLf
            MessTx += "Le séparateur des décimales doit être un point et non pas une virgule."
            MsgBox(MessTx, 16, "Erreur de saisie.")
            txtReport.Text = "" : txtReport.Focus()
            Exit Sub
        End If

        If Val(txtReport.Text) = 0 Then
            MsgBox("la <Valeur pour le report des tangentes> ne doit pas être nulle ( 0 ). Le séparateur des décimales doit être un point et non pas une virgule.", 16, "Erreur de saisie.")
            txtReport.Text = "" : txtReport.Focus()
            Exit Sub
        End If

        ' Calcul possible.

        If lblNordSud.Text = "Nord" Then
            FlagHemiNord = True
            FlagHemiSud = False
        End If

        If lblNordSud.Text = "Sud" Then
            FlagHemiNord = False
            FlagHemiSud = True
        End If

        flagLigneDeclinaison = True
        flagMatinSoir = False

        If flagHeureLégale Then
            txtHLégale.Text = ""
            txtMLégales.Text = ""
        End If

        ' Zones de textes vertes non vides. On commence par calculer la latitude en radians. 
        Latitude = Val(txtLatDeg.Text) + Val(txtLatMin.Text) / 60 + Val(txtLatSec.Text) / 3600
        Latitude *= JP_DDR

        ' The test is inclusive, so a latitude exactly at LatiMax is also refused, and nothing
        ' after this point runs.
        If Latitude >= LatiMax Then
            Tx1 = "L'application ne calcule pas au-delà du Cercle Polaire."
            Tx2 = "La latitude doit être inférieure à :   " & CerclePolaire
            Tx3 = Tx1 & vbCrLf & vbCrLf & Tx2
            MsgBox(Tx3, MsgBoxStyle.Critical, "Latitude trop grande.")
            Exit Sub
        End If

        ' When degrees are at least 10, the full value must not exceed 10. 10°0'0" passes
        ' silently, while 10°0'30" = 10.0083 is refused and switched to local solar time.
        If optHeureGreenwich.Checked Then
            If Val(txtLongDeg.Text) >= 10 Then
                If Val(txtLongDeg.Text) + Val(txtLongMin.Text) / 60 + Val(txtLongSec.Text) / 3600 > 10 Then
                    MsgBox("Pour l'option <Heure solaire de Greenwich>, la valeur de la longitude ne doit pas dépasser 10° Ouest ou 10° Est,  au-delà, le calcul est refusé et sera effectué en <Heure solaire locale>.", 16, "Calcul refusé.")
                    optHeureLocale.Checked = True
                End If

            Else

                ' Below 10 degrees, the red correction note appears only when the combined value
                ' stays under 10. For example, 9°59'0" shows it, but 9°60'0" sums to exactly 10
                ' and does not.
                If Val(txtLongDeg.Text) + Val(txtLongMin.Text) / 60 + Val(txtLongSec.Text) / 3600 < 10 Then
                    txtCorlong.BackColor = Color.Red
                    lblNote.ForeColor = Color.Black
                    lblNote.Text = "Dans le fuseau horaire de GREENWICH, tant que le décalage ne dépasse pas + - 15mn., ajouter cette valeur sur le graphique de correction."
                End If
            End If
        End If


        ' flagGreenwich is set after the possible switch above, so a refused Greenwich request is
        ' computed as local time.
        If optHeureLocale.Checked Then flagGreenwich = False
        If optHeureGreenwich.Checked Then flagGreenwich = True

        AniLieuDit = txtLieuDit.Text

        ' AniReport keeps the raw number, while TxtRpt holds it with four decimals (0.25 becomes
        ' 0.2500, with the current culture's decimal mark).
        AniReport = Val(txtReport.Text)
        Dim RT As Double
        RT = Val(txtReport.Text)
        TxtRpt = Format(RT, "#0.0000")

        ' (*****************************************)
        ' (*            HémiNord, face Sud         *)
        ' (*****************************************)

        If FlagHemiNord Then
            CalculeStyleNord()
        End If

        ' (*****************************************)
        ' (*            HémiSud, face Nord         *)
        ' (*****************************************)

        If FlagHemiSud Then
            CalculeStyleSud()
        End If

        ' These copies are taken before the error checks below. If the style step raised an error,
        ' the Ani fields still hold its text boxes.
        AniRapp = txtStyleRapp.Text
        AniReportStyle = txtStyleReport.Text
        AniHouV = Label3.Text


        ' flagErrLong and flagErrDécli were cleared at the start, so a set flag here comes from
        ' the style step of this click and stops the handler before any hour lines are drawn.
        If flagErrLong Then Exit Sub
        If flagErrDécli Then Exit Sub

        If FlagHemiNord Then
            HeuresLimitesNord()
        End If

        If FlagHemiSud Then
            HeuresLimitesSud()
        End If

        ' The Val of an empty declination box is 0, so it also enables the meridian button.
        ' Another test further down can disable it again.
        If Val(txtDécliDeg.Text) <= 84 Then
            cmdMéridienne.BackColor = Color.FromArgb(255, 128, 255)
            cmdMéridienne.ForeColor = Color.Black
            cmdMéridienne.Enabled = True
        End If

        ' Only colours change here; the Enabled state of both buttons is left as set above.
        If Déclinaison = 0 Then
            cmdMéridienne.BackColor = Color.DarkGray : cmdTemBabIta.BackColor = Color.DarkGray
        End If

        ' Calcul des heures d'ombre.

        If FlagHemiNord Then
            ' These are independent Ifs, so more than one routine can run in one click. Each sets
            ' TestHM_out first, so the value seen by the routine matches its own case.
            If flagSud Then
                TestHM_out = 1
                LignesHorairesHémiNordFaceSud()
            End If

            If flagMéridional Then
                TestHM_out = 1
                LignesHorairesHémiNordMéridional()
            End If

            If flagMatinSoir And flagMatin Then
                TestHM_out = 1
                LignesHorairesHémiNORDfaceNORDEST()
            End If

            If flagMatinSoir And flagSoir Then
                TestHM_out = 1
                LignesHorairesHémiNORDfaceNORDOUEST()
            End If

            ' Spécial décalage heures astronomiques 01/04/2024--------------------------------------------------------------------------------------

            If flagMatin And flag2PlagesHr Then
                TestHM_out = 2
                LignesHorairesHémiNORDfaceNORDEST2Plages()
            End If

            If flagSoir And flag2PlagesHr Then
                TestHM_out = 2
                LignesHorairesHémiNORDfaceNORDOUEST2Plages()
            End If

            If flagSeptentrional Then
                ' flagMatin and flagSoir are cleared only after the morning/evening blocks above
                ' have read them. This affects code run later, not this dispatch.
                flagMatin = False
                flagSoir = False

                TestHM_out = 2
                LignesHorairesHémiNORDSEPTENTRIONAL()
            End If

        End If

        If FlagHemiSud Then
            If flagSud Then
                TestHM_out = 1
                LignesHorairesHémiSudFaceNord()
            End If

            If flagMéridional Then
                TestHM_out = 1
                LignesHorairesHémiSudMéridional()
            End If

            If flagMatinSoir And flagMatin Then
                TestHM_out = 1
                LignesHorairesHémiSUDfaceSUDEST()
            End If

            If flagMatinSoir And flagSoir Then
                TestHM_out = 1
                LignesHorairesHémiSUDfaceSUDOUEST()
            End If

            ' The southern dispatch mirrors the northern one case by case, with flagAustral in
            ' place of flagSeptentrional.
            If flagMatin And flag2PlagesHr Then
                TestHM_out = 2
                LignesHorairesHémiSUDfaceSUDEST2Plages()
            End If

            If flagSoir And flag2PlagesHr Then
                TestHM_out = 2
                LignesHorairesHémiSUDfaceSUDOUEST2Plages()
            End If

            If flagAustral Then
                flagMatin = False
                flagSoir = False

                TestHM_out = 2
                LignesHorairesHémiSUDAUSTRAL()
            End If

        End If

        ' Captured after the hour routines so the saved captions and first/last hours reflect this
        ' calculation.
        AniLPh = lblPremièreHeure.Text
        AniLDh = lblDernièreHeure.Text
        AniPremH = txtPremièreHeure.Text
        AniDerH = txtDernièreHeure.Text


        GrilleDéclinaison()

        cmdTemBabIta.BackColor = Color.FromArgb(255, 128, 255)
        cmdTemBabIta.Visible = True : cmdTemBabIta.Enabled = True

        cmdEpaisseur.BackColor = Color.SkyBlue
        cmdEpaisseur.Visible = True : cmdEpaisseur.Enabled = True

        cmdImprimer.BackColor = Color.FromArgb(255, 128, 255)
        cmdImprimer.Visible = True : cmdImprimer.Enabled = True

        cmdBonus.BackColor = Color.Lime : cmdBonus.Visible = True : cmdBonus.Enabled = True

        cmdEpure.BackColor = Color.Lime : cmdEpure.Visible = True : cmdEpure.Enabled = True

        cmdParamTable.Enabled = True
        ' In VB, "=" binds tighter than Not, so this reads as both dimensions being non-zero.
        If Not LargeurTable = 0 And Not HauteurTable = 0 Then cmdParamTable.Text = "Modifier les paramètres table"
        cmdParamTable.Visible = True

        ' Inside this inclusive band of |Déclinaison| the épure and meridian buttons are disabled
        ' at once. The same band is handled in full further down.
        If Math.Abs(Déclinaison) <= 1.6755160819145547 And Math.Abs(Déclinaison) >= 1.4835298641951786 Then
            cmdEpure.BackColor = Color.DarkGray : cmdEpure.Enabled = False

            cmdMéridienne.BackColor = Color.DarkGray : cmdMéridienne.Enabled = False
        End If

        flagTemporaire = False

        ' Lignes placées le 29/07/2023 v7.
        flagHeuresLégales = False
        flagMeridienne = False
        flagLigneDeclinaison = True
        cmdCalculer.BackColor = Color.Red


        ' Cas des tables condensées.
        ' Décision écran Biface_NouvelleCopie0.

        If Math.Abs(Déclinaison) < 1.4835298641951786 And FlagSauteDécision = False Then
            If (St / Sd) > 4 Then


                ' Fenêtre de table condensée.
                If FlagHemiNord And flagSud Then frmDécision.Show()
                If FlagHemiNord And flagMatinSoir Then frmDécision.Show()
                If FlagHemiSud And flagSud Then frmDécision.Show()
                If FlagHemiSud And flagMatinSoir Then frmDécision.Show()

            End If
        End If

        If Math.Abs(Déclinaison) > 1.6755160819145547 And FlagSauteDécision = False Then
            If (St / Sd) > 4 Then

                ' Fenêtre de table condensée.
                If FlagHemiNord And flagSud Then frmDécision.Show()
                If FlagHemiNord And flagMatinSoir Then frmDécision.Show()
                If FlagHemiSud And flagSud Then frmDécision.Show()
                If FlagHemiSud And flagMatinSoir Then frmDécision.Show()
            End If
        End If

        ' This limit is lower than the band's lower edge, so the meridian button is also disabled
        ' for declinations slightly below the band. It overrides the enabling done earlier.
        If Math.Abs(Déclinaison) > 1.4660765716752353 Then
            cmdMéridienne.BackColor = Color.DarkGray
            cmdMéridienne.ForeColor = Color.Gray
            cmdMéridienne.Enabled = False
        End If

        ' In this band the dial is handed over to FrmCentreInaccessible. Every follow-up button is
        ' greyed, the legal-hour input and style boxes are emptied, the azimuth/height tables and
        ' flags are reset, and the grid is stripped of all columns and rows before that window is
        ' shown.
        If Math.Abs(Déclinaison) <= 1.6755160819145547 And Math.Abs(Déclinaison) >= 1.4835298641951786 Then

            Tx1 = "       Lorsque la déclinaison est = > 85° et = < 95° Est ou Ouest, le centre" &
                        " du cadran devient inaccessible. Voir à ce sujet les livres cités dans: < A propos de RenbeFen >."
            Tx2 = "       Vous allez être dirigé vers une autre feuille pour un calcul centré sur le STYLE DROIT."

            MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, MsgBoxStyle.Information, "                            CAS du CADRAN à CENTRE INACCESSIBLE.")

            cmdMéridienne.BackColor = Color.DarkGray : cmdMéridienne.Enabled = False

            cmdTemBabIta.BackColor = Color.DarkGray : cmdTemBabIta.Enabled = False

            cmdEpure.BackColor = Color.DarkGray : cmdEpure.Enabled = False

            cmdBonus.BackColor = Color.DarkGray : cmdBonus.Enabled = False

            cmdEpaisseur.BackColor = Color.DarkGray : cmdEpaisseur.Enabled = False

            cmdImprimer.BackColor = Color.DarkGray : cmdImprimer.Enabled = False

            txtHLégale.Text = "" : txtMLégales.Text = ""
            txtHLégale.BackColor = Color.DarkGray : txtMLégales.BackColor = Color.DarkGray
            flagHeureLégale = False
            cmdHlégale.BackColor = Color.DarkGray

            txtStyle.Text = "" : txtSousStylaire.Text = "" : txtStyleDroit.Text = ""
            txtStyleRapp.Text = "" : txtStyleAlpha.Text = "" : txtStyleATabulaire.Text = ""
            txtStyleReport.Text = "  " : Label3.Text = ""

            flagAzimutHauteurFait = False
            flagHeuresSidéralesFait = False

            ReDim TBAzi(0, 0), TBHt(0, 0), DAzi(0, 0), TDAzi(0, 0), DHaut(0, 0), TiDHaut(0, 0)

            With dgwGrille
                ' Setting ColumnCount to 0 removes every column of the DataGridView, which also
                ' clears its rows.
                .ColumnCount = 0
                .RowCount = 0
                .ColumnHeadersVisible = False
                .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
                .RowHeadersDefaultCellStyle.BackColor = Color.Silver
                .RowHeadersDefaultCellStyle.ForeColor = Color.Black
                .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
            End With

            ' Ajout le 28.10.22
            FrmCentreInaccessible.Show()
        End If

    End Sub


End Class
