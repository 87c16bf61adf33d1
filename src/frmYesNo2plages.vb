''' <summary>
''' Dialog that records whether the dial has 1 or 2 hourly ranges. Both buttons run the same reset
''' of frmParamCadran and of the computed tables, then set the choice flags, so the two handlers
''' must stay identical except for their final flags.
''' </summary>
Public Class frmYesNo2plages

    Private Sub frmyesno2plages_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        ' This is cleared on every load, so closing the dialog without clicking a button leaves
        ' flag2PlagesHr False while the other choice flags keep their previous values.
        flag2PlagesHr = False
    End Sub

    Private Sub cmd2Plages_Click(sender As Object, e As EventArgs) Handles cmd2Plages.Click
        '    Cette commande fait les mêmes actions que les procédures "Private Sub Form_Load()" et "Private Sub Command1(index%)"
        ' du continu2.
        ' Pour tout savoir su ce continu2 voir à cette sub.

        '== Mise à jour des menus pour ne pas avoir des '''valeurs erronée dans ceux-ci.

        frmParamCadran.cmdMéridienne.BackColor = Color.DarkGray
        ' The result commands are greyed and disabled so that none of them is used on the tables
        ' cleared below.
        frmParamCadran.cmdMéridienne.Enabled = False
        frmParamCadran.cmdTemBabIta.BackColor = Color.DarkGray
        frmParamCadran.cmdTemBabIta.Enabled = False

        frmParamCadran.cmdEpure.BackColor = Color.DarkGray
        frmParamCadran.cmdEpure.Enabled = False

        frmParamCadran.cmdBonus.BackColor = Color.DarkGray
        frmParamCadran.cmdBonus.Enabled = False

        frmParamCadran.cmdImprimer.BackColor = Color.DarkGray
        frmParamCadran.cmdImprimer.Enabled = False
        frmParamCadran.txtHLégale.Text = ""
        frmParamCadran.txtMLégales.Text = ""
        frmParamCadran.txtHLégale.BackColor = Color.DarkGray
        frmParamCadran.txtMLégales.BackColor = Color.DarkGray
        flagHeureLégale = False
        frmParamCadran.cmdHlégale.BackColor = Color.DarkGray

        frmParamCadran.txtStyle.Text = ""
        frmParamCadran.txtSousStylaire.Text = ""
        frmParamCadran.txtStyleDroit.Text = ""
        frmParamCadran.txtStyleRapp.Text = ""
        frmParamCadran.txtStyleAlpha.Text = ""
        frmParamCadran.txtStyleATabulaire.Text = ""
        frmParamCadran.txtStyleReport.Text = ""
        frmParamCadran.txtPremièreHeure.Text = ""
        frmParamCadran.txtDernièreHeure.Text = ""
        frmParamCadran.Label3.Text = "  "

        With frmParamCadran.dgwGrille
            ' Setting ColumnCount to 0 also removes every row of the grid.
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With

        '=== Initialisations de Diverses Variables ===
        flagInaccessibleTable = False
        flagInaccessTableFait = False
        flagLigneDeclinaison = False

        ' This later assignment is the value flagHeureLégale holds when the handler ends.
        flagHeureLégale = True
        '== Initialisations Tables
        LargeurTable = 0
        HauteurTable = 0
        DistBG = 0
        DistBH = 0
        ' ReDim to (0) leaves one-element arrays with only index 0, not empty ones, and drops the
        ' old contents because Preserve is not used.
        ReDim TBi(0)
        ReDim CooTbi(0)
        ReDim HTempo(0, 0)
        ReDim NHTem(0)
        ReDim HBabylo(0, 0)
        ReDim HBABY(0, 0)
        ReDim NHBab(0)
        ReDim HItaliq(0, 0)
        ReDim HITAL(0, 0)
        ReDim NHIta(0)

        '== Heures sidérales correspondant aux heures italiques.

        If flagHeuresSidéralesFait Then
            flagSidérales = False
            flagHeuresSidéralesFait = False
            ReDim DS(0)
            ReDim DssCad(0)
            ReDim DssTab(0)
            ReDim DssSty(0)
            ReDim DssS(0)
            ReDim DssTabH(0)
            frmHeuresSidérales.Close()
        End If

        '== Tables des Azimuts et des Hauteurs de Projection
        If flagAzimutHauteurFait Then
            flagCooHr = False
            flagAzimutHauteurFait = False
            ReDim TBAzi(0, 0)
            ReDim TBHt(0, 0)
            ReDim DAzi(0, 0)
            ReDim TDAzi(0, 0)
            ReDim DHaut(0, 0)
            ReDim TiDHaut(0, 0)
            frmCooHorizontales.Close()
        End If

        '== Initialisations tables pour cadran couché.
        ReDim AABB(0)
        ReDim Trame(0)
        ReDim EqTp(0)
        ReDim Ani(0)
        ReDim MTMinac(0)
        ReDim EqTpHL(0)

        '== Dates des signes du zodiaque.  
        flagAnniversaireFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        ' Unlike the sidereal and azimuth windows, this window is closed unconditionally.
        frmAnniversaire.Close()

        '=== Initialisations des indicateurs de cadrans.

        flagMatinSoir = False
        flag1plage = False
        ' For two ranges, flag2plagesOK is True and flagMatinSoir is False. cmd1Plage_Click sets
        ' the opposite values.
        flag2plages = True
        flag2PlagesHr = True         '   Ne pas toucher ce flag.

        flagAni2plages = True              '  Ne pas toucher ce flag.
        flagAni1plage = False              '  Ne pas toucher ce flag.
        FlagSauteDécision = False
        flag2plagesOK = True

        ' This closes the form that is active during the click, which while this handler runs is
        ' this dialog.
        ActiveForm.Close()
    End Sub

    ''' <summary>
    ''' This runs the same reset as cmd2Plages_Click. Only the flags set at the end differ.
    ''' </summary>
    Private Sub cmd1Plage_Click(sender As Object, e As EventArgs) Handles cmd1Plage.Click
        '=== Mises à jour pour ne pas avoir des valeurs erronées dans ceux-ci. ===

        frmParamCadran.cmdMéridienne.BackColor = Color.DarkGray
        frmParamCadran.cmdMéridienne.Enabled = False
        frmParamCadran.cmdTemBabIta.BackColor = Color.DarkGray
        frmParamCadran.cmdTemBabIta.Enabled = False

        frmParamCadran.cmdEpure.BackColor = Color.DarkGray
        frmParamCadran.cmdEpure.Enabled = False

        frmParamCadran.cmdBonus.BackColor = Color.DarkGray
        frmParamCadran.cmdBonus.Enabled = False

        frmParamCadran.cmdImprimer.BackColor = Color.DarkGray
        frmParamCadran.cmdImprimer.Enabled = False
        frmParamCadran.txtHLégale.Text = ""
        frmParamCadran.txtMLégales.Text = ""
        frmParamCadran.txtHLégale.BackColor = Color.DarkGray
        frmParamCadran.txtMLégales.BackColor = Color.DarkGray
        flagHeureLégale = False
        frmParamCadran.cmdHlégale.BackColor = Color.DarkGray

        frmParamCadran.txtStyle.Text = ""
        frmParamCadran.txtSousStylaire.Text = ""
        frmParamCadran.txtStyleDroit.Text = ""
        frmParamCadran.txtStyleRapp.Text = ""
        frmParamCadran.txtStyleAlpha.Text = ""
        frmParamCadran.txtStyleATabulaire.Text = ""
        frmParamCadran.txtStyleReport.Text = ""
        frmParamCadran.txtPremièreHeure.Text = ""
        frmParamCadran.txtDernièreHeure.Text = ""
        frmParamCadran.Label3.Text = "  "

        With frmParamCadran.dgwGrille
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With

        '=== Initialisations de Diverses Variables ===
        flagInaccessibleTable = False
        flagInaccessTableFait = False
        flagLigneDeclinaison = False

        flagHeureLégale = True
        '== Initialisations Tables une plage.
        LargeurTable = 0
        HauteurTable = 0
        DistBG = 0
        DistBH = 0
        ReDim TBi(0)
        ReDim CooTbi(0)
        ReDim HTempo(0, 0)
        ReDim NHTem(0)
        ReDim HBabylo(0, 0)
        ReDim HBABY(0, 0)
        ReDim NHBab(0)
        ReDim HItaliq(0, 0)
        ReDim HITAL(0, 0)
        ReDim NHIta(0)

        '== Heures sidérales correspondant aux heures italiques.

        If flagHeuresSidéralesFait Then
            flagSidérales = False
            flagHeuresSidéralesFait = False
            ReDim DS(0)
            ReDim DssCad(0)
            ReDim DssTab(0)
            ReDim DssSty(0)
            ReDim DssS(0)
            ReDim DssTabH(0)
            frmHeuresSidérales.Close()
        End If

        '== Tables des Azimuts et des Hauteurs de Projection
        If flagAzimutHauteurFait Then
            flagCooHr = False
            flagAzimutHauteurFait = False
            ReDim TBAzi(0, 0)
            ReDim TBHt(0, 0)
            ReDim DAzi(0, 0)
            ReDim TDAzi(0, 0)
            ReDim DHaut(0, 0)
            ReDim TiDHaut(0, 0)
            frmCooHorizontales.Close()
        End If

        '== Initialisations tables pour cadran horizontal couché.
        ReDim AABB(0)
        ReDim Trame(0)
        ReDim EqTp(0)
        ReDim Ani(0)
        ReDim MTMinac(0)
        ReDim EqTpHL(0)

        '== Dates des signes du zodiaque.  
        flagAnniversaireFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        frmAnniversaire.Close()

        ' For one range, flagMatinSoir is True and flag2plagesOK is False, the reverse of
        ' cmd2Plages_Click.
        flagMatinSoir = True
        flag2plages = False
        flag1plage = True
        flag2PlagesHr = False 'Ne pas toucher ce flag.

        flagAni1plage = True           'Ne pas toucher ce flag.
        flagAni2plages = False          '   Ne pas toucher ce flag.
        FlagSauteDécision = False
        flag2plagesOK = False

        '== Fermeture de la boite de dialogue.
        ActiveForm.Close()
    End Sub
End Class
