Imports System.Math

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clicking the degrees field empties it and throws away everything computed from the previous
    ''' settings: result fields, tables, dependent buttons and the secondary windows. The same
    ''' sequence is repeated in the minutes, seconds and style-length handlers, so a change here has
    ''' to be copied to them.
    ''' </summary>
    Private Sub txtDécliDeg_Click(sender As Object, e As EventArgs) Handles txtDécliDeg.Click
        ' The field is emptied on every click, including a click made only to move the caret, so
        ' the previous degree value is lost each time.
        txtDécliDeg.Text = ""
        ' Red and enabled marks that the dial has to be calculated again before the dependent
        ' actions become available.
        cmdCalculer.BackColor = Color.Red
        cmdCalculer.Enabled = True

        ' Each dependent button is both disabled and greyed; a disabled button raises no Click, so
        ' none of them can act on results that no longer match the inputs.
        cmdMéridienne.Enabled = False
        ' bouton Méridienne
        cmdMéridienne.BackColor = Color.DarkGray

        '' btn Tempora Babyloniennes /Italiennes
        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray

        'bouton imprimer
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray

        'bouton Heures légales
        cmdHlégale.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray

        'bouton Bonus
        cmdBonus.Enabled = False
        cmdBonus.BackColor = Color.DarkGray

        'bouton Epure
        cmdEpure.Enabled = False
        cmdEpure.BackColor = Color.DarkGray

        'btn Epaisseur
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False

        ' Only the caption is put back to its initial wording; cmdParamTable's Enabled state is
        ' left as it is.
        cmdParamTable.Text = "Paramètrer la table du cadran"

        ' Results of the previous calculation, emptied so no old value stays next to the changed
        ' input.
        txtCorlong.Text = ""
        txtStyle.Text = ""
        txtSousStylaire.Text = ""
        txtStyleDroit.Text = ""
        txtStyleRapp.Text = ""
        txtStyleAlpha.Text = ""
        txtStyleATabulaire.Text = ""
        txtStyleReport.Text = ""
        Label3.Text = "  "

        ' Réinitialisation des 2 paramètres pour calculer 2 DHP successifs
        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""

        ' RAZ pour l'Heure Légale et Minutes légales
        txtHLégale.Text = ""
        txtMLégales.Text = ""


        lblAvertissement.Text = ""

        ' Print and hour-range state from the previous calculation is dropped together with the
        ' results it describes.
        flagImpStyleFait = False

        flag1plage = False
        flag2PlagesHr = False
        flag2plages = False

        flag2plagesOK = False

        'radioaction afficher sidérales, etc.
        gbHeuresMoyenne.Enabled = False
        lblHLégaleDemandée.Enabled = False
        lblHLD.Enabled = False
        lblMLD.Enabled = False

        cmdHlégale.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        ' ligne texte
        txtHLégale.BackColor = Color.DarkGray
        txtHLégale.Enabled = False
        ' ligne texte
        txtMLégales.BackColor = Color.DarkGray
        txtMLégales.Enabled = False

        'Raz - réinitalisation de dgwGrille
        With dgwGrille
            ' Both counts go to 0 so the grid keeps neither columns nor rows; these setters throw
            ' InvalidOperationException when DataSource is set, so both grids have to stay
            ' unbound.
            .ColumnCount = 0
            .RowCount = 0
        End With

        'Raz - réinitalisation de dgwTCol
        With dgwTCol
            .ColumnCount = 0
            .RowCount = 0
        End With


        ' Hidden as well as disabled, so no message from the previous table stays on screen.
        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblTableFait.Enabled = False
        lblTableFait.Visible = False

        ' labels affichage Tempora Babylh..()
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False
        lblOrdre3.Enabled = False


        ' Done only when the sidereal hours were computed; the flag is cleared inside, so the
        ' arrays are reset and the window closed once per result.
        If flagHeuresSidéralesFait = True Then

            flagSidérales = False
            flagHeuresSidéralesFait = False

            ' RAZ au cas où avant première éxécution
            ReDim DS(0)
            ReDim DssCad(0)
            ReDim DssTab(0)
            ReDim DssSty(0)
            ReDim DssS(0)
            ReDim DssTabH(0)

            ' The window is closed as well, so it cannot keep showing values of the previous dial.
            frmHeuresSidérales.Close()

        End If

        ' Same pattern for azimuth and height: reset and close only when a result exists, and
        ' clear the flag so it happens once.
        If flagAzimutHauteurFait = True Then

            flagCooHr = False
            flagAzimutHauteurFait = False

            ' Each two-dimensional array shrinks to a single (0, 0) cell; ReDim cannot change the
            ' number of dimensions, so the rank must stay 2.
            ReDim TBAzi(0 To 0, 0 To 0)
            ReDim TBHt(0 To 0, 0 To 0)

            ReDim DAzi(0 To 0, 0 To 0)
            ReDim TDAzi(0 To 0, 0 To 0)
            ReDim DHaut(0 To 0, 0 To 0)
            ReDim TiDHaut(0 To 0, 0 To 0)

            frmCooHorizontales.Close()

        End If
        ' Unlike the two blocks above, the anniversary results are reset and their window closed
        ' on every click, whether or not they were computed.
        flagAnniversaireFait = False
        ' Réinitialisation pour le calcul des Anniversatires 
        ReDim CAni(0)
        ReDim DCAni(0 To 0, 0 To 0)

        frmAnniversaire.Close()

        ' Femer le formulaire pour le centre du cadran inaccessible 
        FrmCentreInaccessible.Close()
        ' Femer le formulaire pour l'epaisseur du cadran
        frmEpaisseureDuStyle.Close()



    End Sub

    ''' <summary>
    ''' Same reset as txtDécliDeg_Click, for the declination minutes; keep the copies in step.
    ''' </summary>
    Private Sub txtDécliMin_Click(sender As Object, e As EventArgs) Handles txtDécliMin.Click

        txtDécliMin.Text = ""
        cmdCalculer.BackColor = Color.Red
        cmdCalculer.Enabled = True

        cmdMéridienne.Enabled = False
        ' bouton Méridienne
        cmdMéridienne.BackColor = Color.DarkGray

        '' btn Tempora Babyloniennes /Italiennes
        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray

        'bouton imprimer
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray

        'bouton Heures légales
        cmdHlégale.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray

        'bouton Bonus
        cmdBonus.Enabled = False
        cmdBonus.BackColor = Color.DarkGray

        'bouton Epure
        cmdEpure.Enabled = False
        cmdEpure.BackColor = Color.DarkGray

        'btn Epaisseur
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

        ' Réinitialisation des 2 paramètres pour calculer 2 DHP successifs
        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""

        ' RAZ pour l'Heure Légale et Minutes légales
        txtHLégale.Text = ""
        txtMLégales.Text = ""


        lblAvertissement.Text = ""

        flagImpStyleFait = False

        flag1plage = False
        flag2PlagesHr = False
        flag2plages = False

        flag2plagesOK = False

        'radioaction afficher sidérales, etc.
        gbHeuresMoyenne.Enabled = False
        lblHLégaleDemandée.Enabled = False
        lblHLD.Enabled = False
        lblMLD.Enabled = False

        cmdHlégale.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        ' ligne texte
        txtHLégale.BackColor = Color.DarkGray
        txtHLégale.Enabled = False
        ' ligne texte
        txtMLégales.BackColor = Color.DarkGray
        txtMLégales.Enabled = False

        'Raz - réinitalisation de dgwGrille
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With

        'Raz - réinitalisation de dgwTCol
        With dgwTCol
            .ColumnCount = 0
            .RowCount = 0
        End With


        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblTableFait.Enabled = False
        lblTableFait.Visible = False

        ' labels affichage Tempora Babylh..()
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False
        lblOrdre3.Enabled = False


        If flagHeuresSidéralesFait = True Then

            flagSidérales = False
            flagHeuresSidéralesFait = False

            ' RAZ au cas où avant première éxécution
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

            ReDim TBAzi(0 To 0, 0 To 0)
            ReDim TBHt(0 To 0, 0 To 0)

            ReDim DAzi(0 To 0, 0 To 0)
            ReDim TDAzi(0 To 0, 0 To 0)
            ReDim DHaut(0 To 0, 0 To 0)
            ReDim TiDHaut(0 To 0, 0 To 0)

            frmCooHorizontales.Close()

        End If
        flagAnniversaireFait = False
        ' Réinitialisation pour le calcul des Anniversatires 
        ReDim CAni(0)
        ReDim DCAni(0 To 0, 0 To 0)

        frmAnniversaire.Close()

        ' Femer le formulaire pour le centre du cadran inaccessible 
        FrmCentreInaccessible.Close()
        ' Femer le formulaire pour l'epaisseur du cadran
        frmEpaisseureDuStyle.Close()
    End Sub

    ''' <summary>
    ''' Same reset as txtDécliDeg_Click, for the declination seconds.
    ''' </summary>
    Private Sub txtDécliSec_Click(sender As Object, e As EventArgs) Handles txtDécliSec.Click
        txtDécliSec.Text = ""
        cmdCalculer.BackColor = Color.Red
        cmdCalculer.Enabled = True

        cmdMéridienne.Enabled = False
        ' bouton Méridienne
        cmdMéridienne.BackColor = Color.DarkGray

        '' btn Tempora Babyloniennes /Italiennes
        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray

        'bouton imprimer
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray

        'bouton Heures légales
        cmdHlégale.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray

        'bouton Bonus
        cmdBonus.Enabled = False
        cmdBonus.BackColor = Color.DarkGray

        'bouton Epure
        cmdEpure.Enabled = False
        cmdEpure.BackColor = Color.DarkGray

        'btn Epaisseur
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

        ' Réinitialisation des 2 paramètres pour calculer 2 DHP successifs
        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""

        ' RAZ pour l'Heure Légale et Minutes légales
        txtHLégale.Text = ""
        txtMLégales.Text = ""


        lblAvertissement.Text = ""

        flagImpStyleFait = False

        flag1plage = False
        flag2PlagesHr = False
        flag2plages = False

        flag2plagesOK = False

        'radioaction afficher sidérales, etc.
        gbHeuresMoyenne.Enabled = False
        lblHLégaleDemandée.Enabled = False
        lblHLD.Enabled = False
        lblMLD.Enabled = False

        cmdHlégale.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        ' ligne texte
        txtHLégale.BackColor = Color.DarkGray
        txtHLégale.Enabled = False
        ' ligne texte
        txtMLégales.BackColor = Color.DarkGray
        txtMLégales.Enabled = False

        'Raz - réinitalisation de dgwGrille
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With

        'Raz - réinitalisation de dgwTCol
        With dgwTCol
            .ColumnCount = 0
            .RowCount = 0
        End With


        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblTableFait.Enabled = False
        lblTableFait.Visible = False

        ' labels affichage Tempora Babylh..()
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False
        lblOrdre3.Enabled = False


        If flagHeuresSidéralesFait = True Then

            flagSidérales = False
            flagHeuresSidéralesFait = False

            ' RAZ au cas où avant première éxécution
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

            ReDim TBAzi(0 To 0, 0 To 0)
            ReDim TBHt(0 To 0, 0 To 0)

            ReDim DAzi(0 To 0, 0 To 0)
            ReDim TDAzi(0 To 0, 0 To 0)
            ReDim DHaut(0 To 0, 0 To 0)
            ReDim TiDHaut(0 To 0, 0 To 0)

            frmCooHorizontales.Close()

        End If
        flagAnniversaireFait = False
        ' Réinitialisation pour le calcul des Anniversatires 
        ReDim CAni(0)
        ReDim DCAni(0 To 0, 0 To 0)

        frmAnniversaire.Close()

        ' Femer le formulaire pour le centre du cadran inaccessible 
        FrmCentreInaccessible.Close()
        ' Femer le formulaire pour l'epaisseur du cadran
        frmEpaisseureDuStyle.Close()
    End Sub

    ''' <summary>
    ''' Same reset as txtDécliDeg_Click, for the style length; it drops exactly the same results as
    ''' a change of declination.
    ''' </summary>
    Private Sub txtLgStyle_Click(sender As Object, e As EventArgs) Handles txtLgStyle.Click

        txtLgStyle.Text = ""
        cmdCalculer.BackColor = Color.Red
        cmdCalculer.Enabled = True

        cmdMéridienne.Enabled = False
        ' bouton Méridienne
        cmdMéridienne.BackColor = Color.DarkGray

        '' btn Tempora Babyloniennes /Italiennes
        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray

        'bouton imprimer
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray

        'bouton Heures légales
        cmdHlégale.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray

        'bouton Bonus
        cmdBonus.Enabled = False
        cmdBonus.BackColor = Color.DarkGray

        'bouton Epure
        cmdEpure.Enabled = False
        cmdEpure.BackColor = Color.DarkGray

        'btn Epaisseur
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

        ' Réinitialisation des 2 paramètres pour calculer 2 DHP successifs
        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""

        ' RAZ pour l'Heure Légale et Minutes légales
        txtHLégale.Text = ""
        txtMLégales.Text = ""


        lblAvertissement.Text = ""

        flagImpStyleFait = False

        flag1plage = False
        flag2PlagesHr = False
        flag2plages = False

        flag2plagesOK = False

        'radioaction afficher sidérales, etc.
        gbHeuresMoyenne.Enabled = False
        lblHLégaleDemandée.Enabled = False
        lblHLD.Enabled = False
        lblMLD.Enabled = False

        cmdHlégale.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        ' ligne texte
        txtHLégale.BackColor = Color.DarkGray
        txtHLégale.Enabled = False
        ' ligne texte
        txtMLégales.BackColor = Color.DarkGray
        txtMLégales.Enabled = False

        'Raz - réinitalisation de dgwGrille
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With

        'Raz - réinitalisation de dgwTCol
        With dgwTCol
            .ColumnCount = 0
            .RowCount = 0
        End With


        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblTableFait.Enabled = False
        lblTableFait.Visible = False

        ' labels affichage Tempora Babylh..()
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False
        lblOrdre3.Enabled = False


        If flagHeuresSidéralesFait = True Then

            flagSidérales = False
            flagHeuresSidéralesFait = False

            ' RAZ au cas où avant première éxécution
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

            ReDim TBAzi(0 To 0, 0 To 0)
            ReDim TBHt(0 To 0, 0 To 0)

            ReDim DAzi(0 To 0, 0 To 0)
            ReDim TDAzi(0 To 0, 0 To 0)
            ReDim DHaut(0 To 0, 0 To 0)
            ReDim TiDHaut(0 To 0, 0 To 0)

            frmCooHorizontales.Close()

        End If
        flagAnniversaireFait = False
        ' Réinitialisation pour le calcul des Anniversatires 
        ReDim CAni(0)
        ReDim DCAni(0 To 0, 0 To 0)

        frmAnniversaire.Close()

        ' Femer le formulaire pour le centre du cadran inaccessible 
        FrmCentreInaccessible.Close()
        ' Femer le formulaire pour l'epaisseur du cadran
        frmEpaisseureDuStyle.Close()
    End Sub

    ''' <summary>
    ''' Resets like txtDécliDeg_Click except that cmdParamTable's caption, the sidereal-hour and
    ''' azimuth/height arrays, their flags and their windows are left untouched; only the
    ''' anniversary results and the remaining windows are dropped.
    ''' </summary>
    Private Sub txtReport_Click(sender As Object, e As EventArgs) Handles txtReport.Click

        txtReport.Text = ""
        cmdCalculer.BackColor = Color.Red
        cmdCalculer.Enabled = True

        cmdMéridienne.Enabled = False
        ' bouton Méridienne
        cmdMéridienne.BackColor = Color.DarkGray

        '' btn Tempora Babyloniennes /Italiennes
        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray

        'bouton imprimer
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray

        'bouton Heures légales
        cmdHlégale.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray

        'bouton Bonus
        cmdBonus.Enabled = False
        cmdBonus.BackColor = Color.DarkGray

        'bouton Epure
        cmdEpure.Enabled = False
        cmdEpure.BackColor = Color.DarkGray

        'btn Epaisseur
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False

        txtCorlong.Text = ""
        txtStyle.Text = ""
        txtSousStylaire.Text = ""
        txtStyleDroit.Text = ""
        txtStyleRapp.Text = ""
        txtStyleAlpha.Text = ""
        txtStyleATabulaire.Text = ""
        txtStyleReport.Text = ""
        Label3.Text = "  "

        ' Réinitialisation des 2 paramètres pour calculer 2 DHP successifs
        txtPremièreHeure.Text = ""
        txtDernièreHeure.Text = ""

        ' RAZ pour l'Heure Légale et Minutes légales
        txtHLégale.Text = ""
        txtMLégales.Text = ""


        lblAvertissement.Text = ""

        flagImpStyleFait = False

        flag1plage = False
        flag2PlagesHr = False
        flag2plages = False

        flag2plagesOK = False

        'radioaction afficher sidérales, etc.
        gbHeuresMoyenne.Enabled = False
        lblHLégaleDemandée.Enabled = False
        lblHLD.Enabled = False
        lblMLD.Enabled = False

        cmdHlégale.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        ' ligne texte
        txtHLégale.BackColor = Color.DarkGray
        txtHLégale.Enabled = False
        ' ligne texte
        txtMLégales.BackColor = Color.DarkGray
        txtMLégales.Enabled = False

        'Raz - réinitalisation de dgwGrille
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With

        'Raz - réinitalisation de dgwTCol
        With dgwTCol
            .ColumnCount = 0
            .RowCount = 0
        End With


        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblTableFait.Enabled = False
        lblTableFait.Visible = False

        ' labels affichage Tempora Babylh..()
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False
        lblOrdre3.Enabled = False

        ' The anniversary results are cleared for this field too, with no check of
        ' flagAnniversaireFait.
        flagAnniversaireFait = False
        ' Réinitialisation pour le calcul des Anniversatires 
        ReDim CAni(0)
        ReDim DCAni(0 To 0, 0 To 0)

        frmAnniversaire.Close()
        ' Femer le formulaire pour le centre du cadran inaccessible 
        FrmCentreInaccessible.Close()
        ' Femer le formulaire pour l'epaisseur du cadran
        frmEpaisseureDuStyle.Close()

    End Sub

    ''' <summary>
    ''' Only this field is emptied; buttons, tables, flags and computed results are not touched
    ''' here.
    ''' </summary>
    Private Sub txtHLégale_Click(sender As Object, e As EventArgs) Handles txtHLégale.Click
        txtHLégale.Text = ""
    End Sub

    ''' <summary>
    ''' Same as txtHLégale_Click, for the minutes field.
    ''' </summary>
    Private Sub txtMLégales_Click(sender As Object, e As EventArgs) Handles txtMLégales.Click
        txtMLégales.Text = ""
    End Sub

    ''' <summary>
    ''' ActiveForm is the shared Form.ActiveForm property: the form that is active in the
    ''' application when the click is handled is the one closed.
    ''' </summary>
    Private Sub cmdQuitter_Click(sender As Object, e As EventArgs) Handles cmdQuitter.Click
        ActiveForm.Close()
    End Sub

End Class
