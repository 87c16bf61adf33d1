''' <summary>
''' Offers two buttons: one only closes the active form, and the other restarts the
''' inaccessible-centre computation from empty data. The restart greys out and disables the action
''' buttons of the parameter form and clears its legal-time fields, style fields and grid. It then
''' resets flags, table sizes, distances and the shared result arrays, and closes the side forms.
''' Finally it closes the active form and shows FrmCentreInaccessible.
''' </summary>
Public Class frmDécision

    Private Sub frmDécision_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call Me.CenterToScreen() 'CENTRE LA FENÊTRE SUR L'ÉCRAN.
    End Sub

    Private Sub cmdStyle_Click(sender As Object, e As EventArgs) Handles cmdStyle.Click
        ' Closes whichever form is active at click time, which is this dialog when its own button
        ' was clicked.
        Form.ActiveForm.Close()


    End Sub

    Private Sub cmdStyleDroit_Click(sender As Object, e As EventArgs) Handles cmdStyleDroit.Click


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

        frmParamCadran.Label3.Text = "  "

        With frmParamCadran.dgwGrille
            ' Nothing converts to 0 for these Integer properties, which removes every column and
            ' row from the grid.
            .ColumnCount = Nothing
            .RowCount = Nothing
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver 'Naviguer les "RowHeaders"
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        End With

        'RECOMMENCE LE CADRAN
        flagInaccessibleTable = False 'Initialisation avant redémarrage du calcul.
        flagInaccessTableFait = False

        flagLigneDeclinaison = False 'Initialisation avant redémarrage du calcul.

        flagSDBG = False
        flagSDBH = False

        ' Set back to True after being set to False above, so the flag ends True.
        flagHeureLégale = True
        LargeurTable = 0
        HauteurTable = 0
        DistBG = 0
        DistBH = 0

        ' ReDim without Preserve discards the old contents and leaves each array with a single
        ' element at index 0, or (0, 0) for two-dimensional arrays, which drops the results of the
        ' previous run.
        ReDim TBi(0)
        ReDim CooTbi(0)

        ReDim HTempo(0, 0)
        ReDim NHTem(0)
        ReDim Module2.HBabylo(0, 0)
        ReDim Module1.HBABY(0, 0)
        ReDim NHBab(0)
        ReDim HItaliq(0, 0)
        ReDim HITAL(0, 0)
        ReDim NHIta(0)

        ReDim DssCad(0)
        ReDim DssTab(0)
        ReDim DssSty(0)
        ReDim DssS(0)
        ReDim DssTabH(0)
        ReDim TBAzi(0, 0)
        ReDim TBHt(0, 0)
        ReDim DAzi(0, 0)
        ReDim TDAzi(0, 0)
        ReDim DHaut(0, 0)
        ReDim TiDHaut(0, 0)
        ReDim AABB(0)
        ReDim Trame(0)
        ReDim Ani(0)
        ReDim MTMinac(0)
        ReDim EqTpHL(0)

        flagAnniversaireFait = False

        frmAnniversaire.Close()
        frmCooHorizontales.Close()
        frmHeuresSidérales.Close()

        ' The dialog is closed before Show, because a newly shown form usually becomes the active
        ' one and would otherwise be the one closed.
        Form.ActiveForm.Close()
        FrmCentreInaccessible.Show()


    End Sub
End Class
