' Clicking any of the six latitude or longitude entry boxes (degrees, minutes, seconds) empties
' that box and puts the form back into a state where all results must be computed again. Each
' handler runs the same reset in the same order. Only cmdCalculer is left enabled, dependent
' commands are disabled and greyed, derived text fields and both grids are emptied, and the range
' and print flags go back to False. Arrays filled by the sidereal-hour and azimuth/altitude steps
' are cut down to a single element, and their forms are closed, but only when their done-flags are
' set. The anniversary data and two more forms are reset on every click. Because the six bodies
' are copies, a change to the reset has to be repeated in each one to keep the boxes consistent.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on Click rather than on TextChanged, so just entering the box counts as a change. Even
    ''' if the user types the same degrees again, every earlier result is treated as stale.
    ''' </summary>
    Private Sub txtLatDeg_Click(sender As Object, e As EventArgs) Handles txtLatDeg.Click
        ' Emptying the clicked box makes the user type the value again before the next calculation
        ' can use it.
        txtLatDeg.Text = ""
        ' The red background marks cmdCalculer as the single action now open. It is enabled again
        ' even if an earlier run disabled it.
        cmdCalculer.BackColor = Color.Red
        cmdCalculer.Enabled = True
        ' Each dependent command is disabled and set to DarkGray as a pair, so its look always
        ' matches its state. All of them work on results that new coordinates make invalid.
        cmdMéridienne.Enabled = False
        cmdMéridienne.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray
        cmdBonus.Enabled = False
        cmdBonus.BackColor = Color.DarkGray
        cmdEpure.Enabled = False
        cmdEpure.BackColor = Color.DarkGray
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False
        ' Puts the caption back to its first wording, since the table set-up step can change it
        ' once a table exists.
        cmdParamTable.Text = "Paramètrer la table du cadran"
        ' txtCorlong and the style fields below held values worked out from the old coordinates,
        ' so they are emptied rather than left to mislead.
        txtCorlong.Text = ""

        txtStyle.Text = ""
        txtSousStylaire.Text = ""
        txtStyleDroit.Text = ""
        txtStyleRapp.Text = ""
        txtStyleAlpha.Text = ""
        txtStyleATabulaire.Text = ""
        txtStyleReport.Text = ""
        Label3.Text = "  "
        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""
        txtHLégale.Text = ""
        txtMLégales.Text = ""
        lblAvertissement.Text = ""
        ' Every range-related flag and flagImpStyleFait is set to False, so later steps act as if
        ' no choice or printout had been made for these coordinates.
        flagImpStyleFait = False
        flag1plage = False
        flag2PlagesHr = False
        flag2plages = False
        flag2plagesOK = False
        ' The group box and its labels are disabled here. Later code has to turn them back on once
        ' a valid calculation exists.
        gbHeuresMoyenne.Enabled = False
        lblHLégaleDemandée.Enabled = False
        lblHLD.Enabled = False
        lblMLD.Enabled = False
        ' The legal-time boxes are emptied above and are also greyed and disabled here, so no
        ' legal-time value can be typed until they are re-enabled.
        cmdHlégale.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        txtHLégale.BackColor = Color.DarkGray
        txtHLégale.Enabled = False
        txtMLégales.BackColor = Color.DarkGray
        txtMLégales.Enabled = False
        ' Setting ColumnCount and RowCount to 0 leaves both grids with no columns and no rows, so
        ' no table from the old coordinates stays on screen.
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        With dgwTCol
            .ColumnCount = 0
            .RowCount = 0
        End With
        ' The information and order labels are both hidden and disabled, so they neither show nor
        ' react until a new table is built.
        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblTableFait.Enabled = False
        lblTableFait.Visible = False
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False
        lblOrdre3.Enabled = False
        ' The sidereal arrays are reset only when that computation has run. ReDim without Preserve
        ' throws away the contents; DS(0), for example, leaves an array of Length 1 holding the
        ' default value.
        If flagHeuresSidéralesFait = True Then
            flagSidérales = False
            flagHeuresSidéralesFait = False
            ReDim DS(0)
            ReDim DssCad(0)
            ReDim DssTab(0)
            ReDim DssSty(0)
            ReDim DssS(0)
            ReDim DssTabH(0)
            ' The form that showed the discarded sidereal values is closed, so it cannot go on
            ' showing numbers for the old location.
            frmHeuresSidérales.Close()
        End If

        ' ReDim TBAzi(0, 0) and its companions leave 1 × 1 arrays, one element each. Reading any
        ' index past 0 after this would throw until the azimuth/altitude step fills them again.
        If flagAzimutHauteurFait = True Then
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

        ' Unlike the two blocks above, the anniversary data is cleared without first testing
        ' flagAnniversaireFait. It is reset and its form closed on every click.
        flagAnniversaireFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        frmAnniversaire.Close()

        ' These two forms are closed on every click, with no flag checked, so their content cannot
        ' outlive the coordinates it came from.
        FrmCentreInaccessible.Close()
        frmEpaisseureDuStyle.Close()
    End Sub

    ''' <summary>
    ''' Same reset as the degrees box; only the emptied box, txtLatMin, differs.
    ''' </summary>
    Private Sub txtLatMin_Click(sender As Object, e As EventArgs) Handles txtLatMin.Click
        txtLatMin.Text = ""
        ' Whichever box is clicked, cmdCalculer ends up red and enabled, so any later
        ' recalculation always starts from here.
        cmdCalculer.BackColor = Color.Red
        cmdCalculer.Enabled = True
        cmdMéridienne.Enabled = False
        cmdMéridienne.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray
        cmdBonus.Enabled = False
        cmdBonus.BackColor = Color.DarkGray
        cmdEpure.Enabled = False
        cmdEpure.BackColor = Color.DarkGray
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False
        ' The same caption is restored in all six handlers. Editing the literal in one place only
        ' would make the button text depend on which box was clicked.
        cmdParamTable.Text = "Paramètrer la table du cadran"
        txtCorlong.Text = ""

        txtStyle.Text = ""
        txtSousStylaire.Text = ""
        txtStyleDroit.Text = ""
        txtStyleRapp.Text = ""
        txtStyleAlpha.Text = ""
        txtStyleATabulaire.Text = ""
        txtStyleReport.Text = ""
        Label3.Text = "  "
        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""
        txtHLégale.Text = ""
        txtMLégales.Text = ""
        lblAvertissement.Text = ""
        flagImpStyleFait = False
        flag1plage = False
        flag2PlagesHr = False
        flag2plages = False
        flag2plagesOK = False
        ' The average-hours group and legal-time labels are disabled just as in the degrees
        ' handler.
        gbHeuresMoyenne.Enabled = False
        lblHLégaleDemandée.Enabled = False
        lblHLD.Enabled = False
        lblMLD.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        txtHLégale.BackColor = Color.DarkGray
        txtHLégale.Enabled = False
        txtMLégales.BackColor = Color.DarkGray
        txtMLégales.Enabled = False
        ' The two grids are emptied in the same order here as in the other handlers: dgwGrille
        ' first, then dgwTCol.
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        With dgwTCol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblTableFait.Enabled = False
        lblTableFait.Visible = False
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False
        lblOrdre3.Enabled = False
        ' When flagHeuresSidéralesFait is False the sidereal arrays and form are left as they are,
        ' since nothing was computed for them.
        If flagHeuresSidéralesFait = True Then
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

        ' Both flags are set to False before the arrays are shrunk, so a later run of the
        ' azimuth/altitude step must rebuild them from the new coordinates.
        If flagAzimutHauteurFait = True Then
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

        ' The anniversary reset runs whatever the flag holds; CAni ends with one element and DCAni
        ' as a 1 × 1 array.
        flagAnniversaireFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        frmAnniversaire.Close()

        FrmCentreInaccessible.Close()
        frmEpaisseureDuStyle.Close()
    End Sub

    ''' <summary>
    ''' Seconds-of-latitude version of the same reset; the sequence below matches the degrees
    ''' handler step for step.
    ''' </summary>
    Private Sub txtLatSec_Click(sender As Object, e As EventArgs) Handles txtLatSec.Click
        txtLatSec.Text = ""
        cmdCalculer.BackColor = Color.Red
        cmdCalculer.Enabled = True
        cmdMéridienne.Enabled = False
        cmdMéridienne.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray
        cmdBonus.Enabled = False
        cmdBonus.BackColor = Color.DarkGray
        cmdEpure.Enabled = False
        cmdEpure.BackColor = Color.DarkGray
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False
        cmdParamTable.Text = "Paramètrer la table du cadran"
        ' Corrections held in txtCorlong and the style boxes depend on the old location, so they
        ' are emptied even though only the seconds changed.
        txtCorlong.Text = ""

        txtStyle.Text = ""
        txtSousStylaire.Text = ""
        txtStyleDroit.Text = ""
        txtStyleRapp.Text = ""
        txtStyleAlpha.Text = ""
        txtStyleATabulaire.Text = ""
        txtStyleReport.Text = ""
        Label3.Text = "  "
        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""
        txtHLégale.Text = ""
        txtMLégales.Text = ""
        lblAvertissement.Text = ""
        ' With all these flags False, later code treats no hour range as chosen, whatever was
        ' selected before.
        flagImpStyleFait = False
        flag1plage = False
        flag2PlagesHr = False
        flag2plages = False
        flag2plagesOK = False
        gbHeuresMoyenne.Enabled = False
        lblHLégaleDemandée.Enabled = False
        lblHLD.Enabled = False
        lblMLD.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        txtHLégale.BackColor = Color.DarkGray
        txtHLégale.Enabled = False
        txtMLégales.BackColor = Color.DarkGray
        txtMLégales.Enabled = False
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        With dgwTCol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblTableFait.Enabled = False
        lblTableFait.Visible = False
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False
        lblOrdre3.Enabled = False
        ' Resetting the sidereal arrays to one element each (DssCad(0) has Length 1) frees the
        ' earlier table while keeping every array non-Nothing.
        If flagHeuresSidéralesFait = True Then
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

        If flagAzimutHauteurFait = True Then
            flagCooHr = False
            flagAzimutHauteurFait = False
            ' TBAzi, TBHt, DAzi, TDAzi, DHaut and TiDHaut are all reset together, so none of them
            ' can keep data that no longer matches the others.
            ReDim TBAzi(0, 0)
            ReDim TBHt(0, 0)
            ReDim DAzi(0, 0)
            ReDim TDAzi(0, 0)
            ReDim DHaut(0, 0)
            ReDim TiDHaut(0, 0)
            frmCooHorizontales.Close()
        End If

        flagAnniversaireFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        frmAnniversaire.Close()

        FrmCentreInaccessible.Close()
        frmEpaisseureDuStyle.Close()
    End Sub

    ''' <summary>
    ''' Longitude degrees: the same reset as for latitude, because both coordinates feed the same
    ''' calculation.
    ''' </summary>
    Private Sub txtLongDeg_Click(sender As Object, e As EventArgs) Handles txtLongDeg.Click
        txtLongDeg.Text = ""
        ' Longitude changes invalidate the same results as latitude changes, so the same set of
        ' buttons is re-armed or disabled.
        cmdCalculer.BackColor = Color.Red
        cmdCalculer.Enabled = True
        cmdMéridienne.Enabled = False
        cmdMéridienne.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray
        cmdBonus.Enabled = False
        cmdBonus.BackColor = Color.DarkGray
        cmdEpure.Enabled = False
        cmdEpure.BackColor = Color.DarkGray
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False
        cmdParamTable.Text = "Paramètrer la table du cadran"
        txtCorlong.Text = ""

        txtStyle.Text = ""
        txtSousStylaire.Text = ""
        txtStyleDroit.Text = ""
        txtStyleRapp.Text = ""
        txtStyleAlpha.Text = ""
        txtStyleATabulaire.Text = ""
        txtStyleReport.Text = ""
        Label3.Text = "  "
        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""
        txtHLégale.Text = ""
        txtMLégales.Text = ""
        lblAvertissement.Text = ""
        flagImpStyleFait = False
        flag1plage = False
        flag2PlagesHr = False
        flag2plages = False
        flag2plagesOK = False
        ' The legal-time controls go back to their disabled grey state in the same way here.
        gbHeuresMoyenne.Enabled = False
        lblHLégaleDemandée.Enabled = False
        lblHLD.Enabled = False
        lblMLD.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        txtHLégale.BackColor = Color.DarkGray
        txtHLégale.Enabled = False
        txtMLégales.BackColor = Color.DarkGray
        txtMLégales.Enabled = False
        ' Both grids lose all their columns and rows before any arrays are reset.
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        With dgwTCol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblTableFait.Enabled = False
        lblTableFait.Visible = False
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False
        lblOrdre3.Enabled = False
        ' The sidereal block is the same in every handler; when its flag is set, the flag values
        ' and array sizes after this click are the same whichever coordinate box was clicked.
        If flagHeuresSidéralesFait = True Then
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

        If flagAzimutHauteurFait = True Then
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

        ' The anniversary data is cleared on every click, so any anniversary result has to be
        ' computed again after each coordinate edit.
        flagAnniversaireFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        frmAnniversaire.Close()

        FrmCentreInaccessible.Close()
        frmEpaisseureDuStyle.Close()
    End Sub

    ''' <summary>
    ''' Longitude minutes: the same reset, emptying txtLongMin.
    ''' </summary>
    Private Sub txtLongMin_Click(sender As Object, e As EventArgs) Handles txtLongMin.Click
        txtLongMin.Text = ""
        cmdCalculer.BackColor = Color.Red
        cmdCalculer.Enabled = True
        cmdMéridienne.Enabled = False
        cmdMéridienne.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray
        cmdBonus.Enabled = False
        cmdBonus.BackColor = Color.DarkGray
        cmdEpure.Enabled = False
        cmdEpure.BackColor = Color.DarkGray
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False
        ' The caption reset and the clearing of txtCorlong follow the same order as in the other
        ' handlers.
        cmdParamTable.Text = "Paramètrer la table du cadran"
        txtCorlong.Text = ""

        txtStyle.Text = ""
        txtSousStylaire.Text = ""
        txtStyleDroit.Text = ""
        txtStyleRapp.Text = ""
        txtStyleAlpha.Text = ""
        txtStyleATabulaire.Text = ""
        txtStyleReport.Text = ""
        Label3.Text = "  "
        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""
        txtHLégale.Text = ""
        txtMLégales.Text = ""
        lblAvertissement.Text = ""
        ' These five flags are cleared together in each handler, so one of them cannot stay True
        ' while the others are False.
        flagImpStyleFait = False
        flag1plage = False
        flag2PlagesHr = False
        flag2plages = False
        flag2plagesOK = False
        gbHeuresMoyenne.Enabled = False
        lblHLégaleDemandée.Enabled = False
        lblHLD.Enabled = False
        lblMLD.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        txtHLégale.BackColor = Color.DarkGray
        txtHLégale.Enabled = False
        txtMLégales.BackColor = Color.DarkGray
        txtMLégales.Enabled = False
        ' After this the grids show nothing until a new table is built.
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        With dgwTCol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblTableFait.Enabled = False
        lblTableFait.Visible = False
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False
        lblOrdre3.Enabled = False
        If flagHeuresSidéralesFait = True Then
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

        ' Closing frmCooHorizontales only after its arrays are shrunk means the form is never left
        ' open with data that has already been reset.
        If flagAzimutHauteurFait = True Then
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

        flagAnniversaireFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        frmAnniversaire.Close()

        ' These closes run last and unconditionally in each handler.
        FrmCentreInaccessible.Close()
        frmEpaisseureDuStyle.Close()
    End Sub

    ''' <summary>
    ''' Longitude seconds: the last of the six copies of the reset.
    ''' </summary>
    Private Sub txtLongSec_Click(sender As Object, e As EventArgs) Handles txtLongSec.Click
        txtLongSec.Text = ""
        ' As in every copy, only cmdCalculer is left ready, so calculating again is the one path
        ' forward.
        cmdCalculer.BackColor = Color.Red
        cmdCalculer.Enabled = True
        cmdMéridienne.Enabled = False
        cmdMéridienne.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray
        cmdBonus.Enabled = False
        cmdBonus.BackColor = Color.DarkGray
        cmdEpure.Enabled = False
        cmdEpure.BackColor = Color.DarkGray
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False
        cmdParamTable.Text = "Paramètrer la table du cadran"
        txtCorlong.Text = ""

        txtStyle.Text = "  "
        txtSousStylaire.Text = ""
        txtStyleDroit.Text = ""
        txtStyleRapp.Text = ""
        txtStyleAlpha.Text = ""
        txtStyleATabulaire.Text = ""
        txtStyleReport.Text = ""
        Label3.Text = ""
        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""
        txtHLégale.Text = ""
        txtMLégales.Text = ""
        lblAvertissement.Text = ""
        ' These flags are set to False here just as in the other five handlers.
        flagImpStyleFait = False
        flag1plage = False
        flag2PlagesHr = False
        flag2plages = False
        flag2plagesOK = False
        gbHeuresMoyenne.Enabled = False
        lblHLégaleDemandée.Enabled = False
        lblHLD.Enabled = False
        lblMLD.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        txtHLégale.BackColor = Color.DarkGray
        txtHLégale.Enabled = False
        txtMLégales.BackColor = Color.DarkGray
        txtMLégales.Enabled = False
        ' The grids are emptied here in the same way as in the other handlers.
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        With dgwTCol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblTableFait.Enabled = False
        lblTableFait.Visible = False
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False
        lblOrdre3.Enabled = False
        ' Only when flagHeuresSidéralesFait is True are the sidereal flags cleared, the arrays cut
        ' to one element and the form closed.
        If flagHeuresSidéralesFait = True Then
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

        ' The azimuth/altitude arrays are cut to 1 × 1 and frmCooHorizontales is closed only if
        ' flagAzimutHauteurFait was set.
        If flagAzimutHauteurFait = True Then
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

        ' The anniversary arrays are always reset here too, leaving CAni with Length 1.
        flagAnniversaireFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        frmAnniversaire.Close()

        FrmCentreInaccessible.Close()
        frmEpaisseureDuStyle.Close()
    End Sub

End Class
