' Handlers on the inaccessible-centre form that discard derived results whenever an input they
' depend on changes: the hour-reference option, the style option, the straight-style height or the
' table parameters. Most of them check the shared "done" flags (flagHeuresSidéralesFait,
' flagAzimutHauteurFait and others), shrink the matching result arrays, close the secondary form
' showing them, empty the grids and coordinate boxes, and grey out and disable the buttons that
' consume those results, so the user must recompute in order. cmdParamètrerLaTable_Click sets
' flagInaccessibleTable, which txtStyleDroit_Click requires before it accepts a height. The
' Greenwich option also checks the longitude and falls back to local solar hour when it is too
' large. The KeyPress handlers move focus on Enter to guide the order of entry.
Option Strict Off
Option Explicit On

Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every click of the Greenwich option, even if it was already checked. Sidereal and
    ''' horizontal results are discarded before the longitude test, so they are lost even when the
    ''' choice is refused.
    ''' </summary>
    Private Sub optHeureGreenwich_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optHeureGreenwich.Click

        ' Sidereal results are only torn down when they exist; ReDim X(0) leaves a one-element
        ' array rather than Nothing, so later code that reads element 0 still finds an array.
        If flagHeuresSidéralesFait = True Then
            'Suppression des résultats de Co-heures sidérales qui ne vont plus servir:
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
        ' Same teardown for the horizontal (azimuth and height) results; the 2-D arrays are cut to
        ' a single (0, 0) cell.
        If flagAzimutHauteurFait = True Then
            'Suppression des résultats de Co-heures horizontales  qui ne vont plus servir:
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

        ' The longitude limit only applies when the option ends up checked.
        If optHeureGreenwich.Checked = True Then
            ' The degrees field is tested alone first, so minutes and seconds only count once
            ' degrees reach 10. Val reads the leading number of the text and gives 0 for
            ' non-numeric text.
            If Val(frmParamCadran.txtLongDeg.Text) >= 10 Then
                ' Decimal longitude = deg + min/60 + sec/3600. Example: 10° 0' 30" gives 10 + 0 +
                ' 30/3600 ≈ 10.0083 > 10, so it is refused; 10° 0' 0" gives exactly 10 and is
                ' accepted, because the test is strictly greater.
                If Val(frmParamCadran.txtLongDeg.Text) + Val(frmParamCadran.txtLongMin.Text) / 60 + Val(frmParamCadran.txtLongSec.Text) / 3600 > 10 Then
                    MsgBox("Pour l'option <Heure solaire de Greenwich>, la valeur de la longitude ne " & _
                           "doit pas dépasser 10° Ouest ou 10° Est,  au-delà, le calcul est refusé et sera" & _
                           " effectué en <Heure solaire locale>.", _
                           MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, _
                           "                                                     CALCUL REFUSE")
                    ' Switching the checked radio to local hour replaces the refused choice. Exit
                    ' Sub then leaves the grids, buttons and legal-hour boxes below as they were.
                    optHeureLocale.Checked = True
                    Exit Sub
                End If
            End If
        End If
        ' Both grids are emptied, because their contents were computed under the previous hour
        ' reference.
        With Me.dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        With Me.dgwTcol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblOrdre1.Visible = False
        lblOrdre2.Visible = False
        ' Temporary, Babylonian and Italian hour tables are cut to one cell. The button caption
        ' returns to its "(1/3)" first-stage text, so the staged calculation starts over.
        ReDim HTempo(0, 0)
        ReDim HBabylo(0, 0)
        ReDim HItaliq(0, 0)
        cmdTemBabIta.Text = "Calculer les heures temporaires, babyloniques, italiques.     (1/3)"
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        lblInfoTemporaires.Visible = False
        lblAvertissement.Visible = False

        ' Anniversary results are discarded and their form is closed without checking
        ' flagAnniversaireFait.
        flagAnniversaireFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        frmAnniversaire.Close()

        ' Disabled buttons are also painted DarkGray, so their look matches their state. The order
        ' of these pairs does not matter.
        cmdMéridienne.Enabled = False
        cmdMéridienne.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdHLégale.Enabled = False
        cmdHLégale.BackColor = Color.DarkGray
        ' The legal-hour inputs are emptied and locked; they only make sense after a new
        ' calculation re-enables them.
        txtHLégale.Text = ""
        txtHLégale.BackColor = Color.DarkGray
        txtHLégale.Enabled = False
        txtMLégales.Text = ""
        txtMLégales.BackColor = Color.DarkGray
        txtMLégales.Enabled = False
        ' txtCorlong is highlighted and lblNote is rewritten to say that, under the Greenwich
        ' option, the dial reading must not be corrected by this value.
        txtCorlong.BackColor = Color.Blue
        txtCorlong.ForeColor = Color.Yellow
        lblNote.ForeColor = Color.Blue
        lblNote.Text = "    Dans le cas de l'option:     <Heure solaire de Greenwich.> " & _
            "l'heure lue sur le cadran ne doit pas être corrigée de cette valeur."

        ' Resets the form's own flagTBIinfo along with the shared flags.
        Me.flagTBIinfo = False
    End Sub
    ''' <summary>
    ''' Choosing the straight style invalidates sidereal and horizontal results and every
    ''' style-dependent coordinate and dimension. Unlike the Greenwich handler, it leaves the
    ''' anniversary results and the legal-hour boxes alone. optStyleTronqué_Click and
    ''' optStyleMaxi_Click have the same body, so a change here should be made in all three.
    ''' </summary>
    Private Sub optStyleDroit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optStyleDroit.Click
        If flagHeuresSidéralesFait = True Then
            'Suppression des résultats de Co-heures sidérales qui ne vont plus servir:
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
            'Suppression des résultats de Co-heures horizontales  qui ne vont plus servir:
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
        'Efface les résultats anterieurs provenant des sous-CIT:
        txtCooN.Text = ""
        ' Only the coordinate and dimension boxes that depend on the style are emptied; the table
        ' and frame boxes keep their values.
        txtCooPointNordX.Text = ""
        txtCooPointNordY.Text = ""
        txtCooPointsudX.Text = ""
        txtCooPointSudY.Text = ""
        txtCooS.Text = ""
        txtCooSD.Text = ""
        txtCooStyleDroitX.Text = ""
        txtCooStyleDroitY.Text = ""
        txtDimCotéNord.Text = ""
        txtDimCotéSud.Text = ""
        txtDimSousStylaire.Text = ""
        txtDimStyle.Text = ""
        txtDimStyleDroit.Text = ""
        cmdMéridienne.BackColor = Color.DarkGray
        cmdMéridienne.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False

        ' Thickness, drawing, bonus and print buttons are locked too, because they all depend on
        ' the style geometry.
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False
        cmdEpure.BackColor = Color.DarkGray
        cmdEpure.Enabled = False
        cmdBonus.BackColor = Color.DarkGray
        cmdBonus.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False

        ' flagImpStyleFait is cleared so that no print step reuses the old style.
        flagImpStyleFait = False
        With Me.dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        With Me.dgwTcol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblOrdre1.Visible = False
        lblOrdre2.Visible = False
        ReDim HTempo(0, 0)
        ReDim HBabylo(0, 0)
        ReDim HItaliq(0, 0)
        cmdTemBabIta.Text = "Calculer les heures temporaires, babyloniques, italiques.     (1/3)"
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        lblInfoTemporaires.Visible = False
        lblAvertissement.Visible = False
    End Sub
    ''' <summary>
    ''' Same invalidation as optStyleDroit_Click, run when the truncated style is chosen.
    ''' </summary>
    Private Sub optStyleTronqué_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optStyleTronqué.Click
        If flagHeuresSidéralesFait = True Then
            'Suppression des résultats de Co-heures sidérales qui ne vont plus servir:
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
            'Suppression des résultats de Co-heures horizontales  qui ne vont plus servir:
            flagCooHr = False
            flagAzimutHauteurFait = False
            ReDim TBAzi(0, 0)
            ReDim TBHt(0, 0)
            ReDim DAzi(0, 0)
            ReDim TDAzi(0, 0)
            ReDim DHaut(0, 0)
            ReDim TiDHaut(0, 0)
            ' The horizontal-coordinates form is closed only when its results existed, as the flag
            ' above ensures.
            frmCooHorizontales.Close()
        End If
        'Efface les résultats anterieurs provenant des sous-CIT:
        txtCooN.Text = ""
        txtCooPointNordX.Text = ""
        txtCooPointNordY.Text = ""
        txtCooPointsudX.Text = ""
        txtCooPointSudY.Text = ""
        txtCooS.Text = ""
        txtCooSD.Text = ""
        txtCooStyleDroitX.Text = ""
        txtCooStyleDroitY.Text = ""
        txtDimCotéNord.Text = ""
        txtDimCotéSud.Text = ""
        txtDimSousStylaire.Text = ""
        txtDimStyle.Text = ""
        txtDimStyleDroit.Text = ""
        cmdMéridienne.BackColor = Color.DarkGray
        cmdMéridienne.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False
        cmdEpure.BackColor = Color.DarkGray
        cmdEpure.Enabled = False
        cmdBonus.BackColor = Color.DarkGray
        cmdBonus.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False
        flagImpStyleFait = False
        With Me.dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        With Me.dgwTcol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblOrdre1.Visible = False
        lblOrdre2.Visible = False
        ReDim HTempo(0, 0)
        ReDim HBabylo(0, 0)
        ReDim HItaliq(0, 0)
        cmdTemBabIta.Text = "Calculer les heures temporaires, babyloniques, italiques.     (1/3)"
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        lblInfoTemporaires.Visible = False
        lblAvertissement.Visible = False
    End Sub
    ''' <summary>
    ''' Same invalidation again, for the maximal style option.
    ''' </summary>
    Private Sub optStyleMaxi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optStyleMaxi.Click
        If flagHeuresSidéralesFait = True Then
            'Suppression des résultats de Co-heures sidérales qui ne vont plus servir:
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
            'Suppression des résultats de Co-heures horizontales  qui ne vont plus servir:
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
        'Efface les résultats anterieurs provenant des sous-CIT:
        txtCooN.Text = ""
        txtCooPointNordX.Text = ""
        txtCooPointNordY.Text = ""
        txtCooPointsudX.Text = ""
        txtCooPointSudY.Text = ""
        txtCooS.Text = ""
        txtCooSD.Text = ""
        txtCooStyleDroitX.Text = ""
        txtCooStyleDroitY.Text = ""
        txtDimCotéNord.Text = ""
        txtDimCotéSud.Text = ""
        txtDimSousStylaire.Text = ""
        txtDimStyle.Text = ""
        txtDimStyleDroit.Text = ""
        cmdMéridienne.BackColor = Color.DarkGray
        cmdMéridienne.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False
        cmdEpure.BackColor = Color.DarkGray
        cmdEpure.Enabled = False
        cmdBonus.BackColor = Color.DarkGray
        cmdBonus.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False
        ' The print-style flag is reset here as in the two other style handlers.
        flagImpStyleFait = False
        With Me.dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        With Me.dgwTcol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblOrdre1.Visible = False
        lblOrdre2.Visible = False
        ReDim HTempo(0, 0)
        ReDim HBabylo(0, 0)
        ReDim HItaliq(0, 0)
        cmdTemBabIta.Text = "Calculer les heures temporaires, babyloniques, italiques.     (1/3)"
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        lblInfoTemporaires.Visible = False
        lblAvertissement.Visible = False
    End Sub
    ''' <summary>
    ''' Keyascii is a form-level field, not a local. Pressing Enter in the hour box moves focus to
    ''' the minutes box, and from there the minutes handler moves it to cmdHLégale.
    ''' </summary>
    Private Sub txtHLégale_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHLégale.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then
            Keyascii = ""
            txtMLégales.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter in the minutes box moves focus to the legal-hour button, ending the hour, minutes,
    ''' button sequence.
    ''' </summary>
    Private Sub txtMLégales_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMLégales.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then
            Keyascii = ""
            cmdHLégale.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter after typing the style height jumps to the main calculate button.
    ''' </summary>
    Private Sub txtStyleDroit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStyleDroit.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then
            Keyascii = ""
            cmdCalculer.Focus()
        End If
    End Sub
    ''' <summary>
    ''' A click empties the box, so each click starts a fresh entry.
    ''' </summary>
    Private Sub txtHLégale_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHLégale.Click
        txtHLégale.Text = ""
    End Sub
    Private Sub txtMLégales_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMLégales.Click
        txtMLégales.Text = ""
    End Sub
    ''' <summary>
    ''' A click on the height box invalidates everything derived from the height. Those flags and
    ''' the anniversary results are reset before the guard below, so they are lost even when the
    ''' click is refused.
    ''' </summary>
    Private Sub txtStyleDroit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStyleDroit.Click
        flagHeuresDiversesFait = False
        flagAnniversaireFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        frmAnniversaire.Close()
        Me.flagTableauINACTemBabItaFait = False
        ' flagInaccessibleTable is set True only by cmdParamètrerLaTable_Click in this code. Until
        ' then the user gets a warning, focus goes to the table button, and nothing else is
        ' cleared.
        If flagInaccessibleTable = False Then
            tx1 = "Il faut paramètrer la table du cadran avant d'entrer la hauteur du style droit."
            tx2 = "Choisir aussi l'OPTION STYLE qui doit figurer sur le cadran."
            MsgBox(tx1 + vbCrLf + vbCrLf + tx2, MsgBoxStyle.Critical, "AVERTISSEMENT")
            cmdParamètrerLaTable.Focus()
            Exit Sub
        End If
        'Si la table du cadran a été paramètrée, la hauteur du style droit est effacée:
        If flagInaccessTableFait = True Then
            txtStyleDroit.Text = ""
        End If
        'Efface les résultats anterieurs provenant des sous-CIT:
        txtBordDroit.Text = ""
        txtBordGauche.Text = ""
        txtBordInférieur.Text = ""
        txtBordSupérieur.Text = ""
        txtCooN.Text = ""
        txtCooPointNordX.Text = ""
        txtCooPointNordY.Text = ""
        txtCooPointsudX.Text = ""
        txtCooPointSudY.Text = ""
        txtCooS.Text = ""
        txtCooSD.Text = ""
        txtCooStyleDroitX.Text = ""
        txtCooStyleDroitY.Text = ""
        txtDiagonale.Text = ""
        txtDimCotéNord.Text = ""
        txtDimCotéSud.Text = ""
        txtDimSousStylaire.Text = ""
        txtDimStyle.Text = ""
        txtDimStyleDroit.Text = ""
        txtHauteurCadre.Text = ""
        txtLargeurCadre.Text = ""
        txtSDX.Text = ""
        txtSDy.Text = ""

        cmdBonus.BackColor = Color.DarkGray
        cmdBonus.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False
        cmdEpure.BackColor = Color.DarkGray
        cmdEpure.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False
        cmdMéridienne.BackColor = Color.DarkGray
        cmdMéridienne.Enabled = False
        With Me.dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        With Me.dgwTcol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblOrdre1.Visible = False
        lblOrdre2.Visible = False
        ReDim HTempo(0, 0)
        ReDim HBabylo(0, 0)
        ReDim HItaliq(0, 0)
        cmdTemBabIta.Text = "Calculer les heures temporaires, babyloniques, italiques.     (1/3)"
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        lblInfoTemporaires.Visible = False
        lblAvertissement.Visible = False
        ' Here the sidereal and horizontal teardown runs last, after the guard, so a refused click
        ' keeps those results.
        If flagHeuresSidéralesFait = True Then
            'Suppression des résultats de Co-heures sidérales qui ne vont plus servir:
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
            'Suppression des résultats de Co-heures horizontales  qui ne vont plus servir:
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
    End Sub
    ''' <summary>
    ''' Show followed by BringToFront brings the information form to the front, even when it is
    ''' already open behind this one.
    ''' </summary>
    Private Sub cmdLisezMoi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLisezMoi.Click
        frmInformationsImportantes.Show()
        frmInformationsImportantes.BringToFront()
    End Sub
    ''' <summary>
    ''' Starts table setup by clearing every table-dependent value, including the table width and
    ''' height boxes, then opens the parameter form.
    ''' </summary>
    Private Sub cmdParamètrerLaTable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdParamètrerLaTable.Click

        txtBordDroit.Text = ""
        txtBordGauche.Text = ""
        txtBordInférieur.Text = ""
        txtBordSupérieur.Text = ""
        txtCooN.Text = ""
        txtCooPointNordX.Text = ""
        txtCooPointNordY.Text = ""
        txtCooPointsudX.Text = ""
        txtCooPointSudY.Text = ""
        txtCooS.Text = ""
        txtCooSD.Text = ""
        txtCooStyleDroitX.Text = ""
        txtCooStyleDroitY.Text = ""
        txtDiagonale.Text = ""
        txtDimCotéNord.Text = ""
        txtDimCotéSud.Text = ""
        txtDimSousStylaire.Text = ""
        txtDimStyle.Text = ""
        txtDimStyleDroit.Text = ""
        txtHauteurCadre.Text = ""
        txtHauteurTable.Text = ""
        txtLargeurCadre.Text = ""
        txtLargeurTable.Text = ""
        txtSDX.Text = ""
        txtSDy.Text = ""
        cmdBonus.BackColor = Color.DarkGray
        cmdBonus.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False
        cmdEpure.BackColor = Color.DarkGray
        cmdEpure.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False
        cmdMéridienne.BackColor = Color.DarkGray
        cmdMéridienne.Enabled = False
        With Me.dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        With Me.dgwTcol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblOrdre1.Visible = False
        lblOrdre2.Visible = False
        ReDim HTempo(0, 0)
        ReDim HBabylo(0, 0)
        ReDim HItaliq(0, 0)
        cmdTemBabIta.Text = "Calculer les heures temporaires, babyloniques, italiques.     (1/3)"
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        lblInfoTemporaires.Visible = False
        lblAvertissement.Visible = False
        ' Only DS, DssSty and DssS are shrunk here; DssCad, DssTab and DssTabH keep their
        ' contents, while the flag still marks the sidereal results as not done.
        If flagHeuresSidéralesFait = True Then
            'Suppression des résultats de Co-heures sidérales qui ne vont plus servir:
            flagSidérales = False
            flagHeuresSidéralesFait = False
            ReDim DS(0)
            ReDim DssSty(0)
            ReDim DssS(0)
            frmHeuresSidérales.Close()
        End If
        If flagAzimutHauteurFait = True Then
            'Suppression des résultats de Co-heures horizontales  qui ne vont plus servir:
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
        ' Diverse-hours, anniversary and tables-done flags are reset together with the anniversary
        ' arrays, whatever their previous state.
        flagHeuresDiversesFait = False
        flagAnniversaireFait = False
        Me.flagTableauINACTemBabItaFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        frmAnniversaire.Close()
        ' Set before the parameter form opens, so it stays True even if that form is closed
        ' without input. From then on, txtStyleDroit_Click accepts a height.
        flagInaccessibleTable = True
        frmTableParamètres.Show()
        frmTableParamètres.BringToFront()
    End Sub
End Class
