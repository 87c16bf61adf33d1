' Sets up the horizontal-coordinates window for a sundial table and tears it down again. On load
' it locks the parameter form, and the inaccessible-centre form when that table is done. If a
' recalculation is flagged, it first clears earlier inputs and results. It then builds the
' latitude, longitude and declination captions from the parameter form's degree, minute and second
' boxes and the shared direction flags, shows the style values, and fills the table size and
' offsets from shared values before displaying the calculation-range limits. The quit button
' undoes the locks set on load.
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    Public Shared Property enable As Boolean


    Private Sub frmCooHorizontales_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Me.CenterToParent()
        ' Blocks the parameter form while this window is open; cmdQuitter_Click sets it back to
        ' True.
        frmParamCadran.enable = False

        ' Only the inaccessible-centre form's lock depends on its table being done, matching the
        ' same test on quit.
        If flagInaccessTableFait = True Then
            FrmCentreInaccessible.enable = False
        End If

        lblC.Visible = True
        lblCD.Visible = True
        'Si l'opérateur a modifié la valeur du CD sur la table zénith
        If flagRefaireLeCalcul = True Then
            ' Emptying the size and offset boxes and disabling the follow-up buttons makes the
            ' operator supply the table again before any height calculation or printing.
            txtHauteurTab.Text = ""
            txtLargeurTab.Text = ""
            txtDistBGauche.Text = ""
            txtDistHautTab.Text = ""

            txtLimitAzi.Text = ""
            txtLimitHt.Text = ""

            cmdCalculHt.BackColor = Color.Silver
            cmdCalculHt.Enabled = False

            cmdImprimerAzimut.BackColor = Color.Silver
            cmdImprimerAzimut.Enabled = False

            lblRappel.Text = ""
            lblAziHt.Text = ""

            optXYCentre.Checked = False
            optXYStyleDroit.Checked = False

            flagModifTable = True 'pour ne refaire le calcul que si modif. des données

            ' Setting both counts to zero drops every column and row of the previous
            ' azimuth/height results.
            With dgAziHt
                .ColumnCount = 0
                .RowCount = 0
            End With

            ' The flag is cleared so a later reopening keeps the entered data instead of wiping it
            ' again.
            flagRefaireLeCalcul = False
        End If


        ' If neither hemisphere flag is set, Tx6 keeps whatever suffix it held before.
        If FlagHemiNord = True Then
            Tx6 = "_Nord"
        End If
        If FlagHemiSud = True Then
            Tx6 = "_Sud"
        End If
        Tx3 = frmParamCadran.txtLatDeg.Text
        Tx4 = frmParamCadran.txtLatMin.Text
        Tx5 = frmParamCadran.txtLatSec.Text
        ' Blank or non-numeric boxes give Val 0, so degrees, minutes and seconds of 0, 0, 0 sum to
        ' 0 and the caption ends in "_Equateur" instead of a hemisphere.
        Dim Somme As Double = Val(Tx3) + Val(Tx4) + Val(Tx5)
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        If Somme <> 0 Then lblLatitude.Text = "Latitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
        If Somme = 0 Then lblLatitude.Text = "Latitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & "_Equateur"

        If flagEst = True Then Tx6 = "_Est"
        If flagEst = False Then Tx6 = "_Ouest"
        Tx3 = frmParamCadran.txtLongDeg.Text
        Tx4 = frmParamCadran.txtLongMin.Text
        Tx5 = frmParamCadran.txtLongSec.Text
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        Somme = Val(Tx3) + Val(Tx4) + Val(Tx5)
        If Somme <> 0 Then lblLongitude.Text = "Longitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
        ' A longitude of 0°0'0'' is shown without any east or west suffix.
        If Somme = 0 Then lblLongitude.Text = "Longitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''"

        ' The sign of Déclinaison picks the suffix: -5 gives "_Est", 5 gives "_Ouest", and exactly
        ' 0 leaves the longitude suffix in Tx6.
        If Déclinaison < 0 Then Tx6 = "_Est"
        If Déclinaison > 0 Then Tx6 = "_Ouest"
        Tx3 = frmParamCadran.txtDécliDeg.Text
        Tx4 = frmParamCadran.txtDécliMin.Text
        Tx5 = frmParamCadran.txtDécliSec.Text
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        Somme = Val(Tx3) + Val(Tx4) + Val(Tx5)
        ' The austral and septentrional cases replace the east/west wording. If both flags were
        ' set, the septentrional caption, written second, is the one shown.
        If flagAustral = True Then lblDéclinaison.Text = "Déclinaison " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & "_Austral"
        If flagSeptentrional = True Then lblDéclinaison.Text = "Déclinaison " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & "_Septentrional"
        If flagAustral = False And flagSeptentrional = False Then
            If Somme <> 0 Then lblDéclinaison.Text = "Déclinaison " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
            If Somme = 0 Then lblDéclinaison.Text = "Déclinaison " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & "_Méridional"
        End If

        '-------- ARRONDIS (modif. 04/2019) ---------------
        Dim Va As Double = St
        ' The number is appended to the label's existing caption with four decimals, so 12.3456789
        ' becomes "12.3457".
        lblStyle.Text = lblStyle.Text & Format(Va, "#0.0000")

        Va = Sst
        lblSousStylaire.Text = lblSousStylaire.Text & Format(Va, "#0.0000")

        Va = Sd
        Dim SdT As String = Format(Va, "#0.0000")
        lblStyleDroit.Text = lblStyleDroit.Text & SdT
        '-----------------------------------------
        If flagInaccessTableFait = True Then
            ' For an inaccessible centre the style and substyle are shown as "/". The straight
            ' style comes from StyleDroitinac instead of Sd.
            lblStyle.Text = "Style: /"
            lblSousStylaire.Text = "Sous stylaire: /"
            Va = StyleDroitinac
            SdT = Format(Va, "#0.0000")
            lblStyleDroit.Text = "Style droit:" & SdT
        End If

        '----------------------------------------
        txtLargeurTab.Text = Format(LargeurTable, "#0.000")
        txtHauteurTab.Text = Format(HauteurTable, "#0.000")

        ' The working offsets start from SDbG and SDbH, and the edge distances of the straight
        ' style are reset to 0.
        DistBG = SDbG : DistBH = SDbH
        DistSdBordG = 0
        DistSdBordH = 0
        txtDistBGauche.Text = Format(SDbG, "#0.0000")
        txtDistHautTab.Text = Format(SDbH, "#0.0000")

        If flagInaccessTableFait = True Then
            LblChoisir.Visible = False
            ' With an inaccessible centre, coordinates are forced to be measured from the straight
            ' style, and the choice buttons are hidden.
            optXYStyleDroit.Checked = True : optXYStyleDroit.Visible = False
            optXYCentre.Checked = False : optXYCentre.Visible = False
            lblCentreInac.Visible = True
            lblCadInacSD.Visible = True
            lblC.Visible = False
            lblCD.Visible = False
        End If

        '----------------------------------------
        'affichage des limites de la plage de calcul: équateur, tropiques, Polaire, Arctique
        LimitePlageDeCalcul()
        '----------------------------------------
        If flag2plagesOK = True Then
            'affichage de la 2ème PC 
            LimitePlageDeCalcul2()
        End If
        '-------------------------------------
        If flagSeptentrional = True Then
            'affichage de la PC-S 
            LimitePlageDeCalcul2()   '31/01/2020
        End If
        '-------------------------------------
        If flagAustral = True Then
            'affichage de la PC-A 
            LimitePlageDeCalcul2()
        End If
        '--------------------------------------

        flagCooHr = True

    End Sub

    Private Sub cmdQuitter_Click(sender As System.Object, e As System.EventArgs) Handles cmdQuitter.Click

        frmParamCadran.enable = True

        If flagInaccessTableFait = True Then
            FrmCentreInaccessible.enable = True
        End If
        ' Closes whichever form is currently active, which is this one when its own button was
        ' clicked.
        Form.ActiveForm.Close()

    End Sub

End Class
