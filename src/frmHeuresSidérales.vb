Imports System.Windows


Partial Public Class frmHeuresSidérales
    Inherits System.Windows.Forms.Form


    Private Sub frmHeuresSidérales_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '
        'Initialisations
        '===============
        Me.CenterToParent()
        '
        frmParamCadran.enable = False 'désactivation du form de départ (balayage indésirable de la souris + atténuation de son aspect)
        '
        If flagInaccessTableFait = True Then 'désactivation du form de départ pour les cadrans inaccessibles (balayage indésirable de la souris + atténuation de son aspect)
            ' The same flagInaccessTableFait test is repeated in CmdQuitter_Click so that both
            ' forms are disabled and re-enabled together.
            FrmCentreInaccessible.enable = False
        End If
        '
        If flagRefaireLeCalcul Then
            '
            txtHauteurTab.Text = "" : txtLargeurTab.Text = ""
            txtCentreBG.Text = "" : txtCentreBH.Text = "" : txtDSTBG.Text = "" : txtDSTBH.Text = ""

            ' Printing stays off until the tables are computed again with the new precision.
            cmdImprimer.BackColor = Color.Silver : cmdImprimer.Enabled = False
            flagModifTable = True  'permet de pouvoir modifier à nouveau la Precision de la table 
            '
            With dgSidérales1
                ' Setting ColumnCount to 0 also removes every row, so the grid is empty before it
                ' is rebuilt.
                .ColumnCount = 0 : .RowCount = 0 'efface tout avant la ré'écriture des valeurs avec la nouvelle precision
            End With
            '
            With dgSidérales2
                .ColumnCount = 0 : .RowCount = 0 'efface tout avant la ré'écriture des valeurs avec la nouvelle precision
            End With
            '
            flagRefaireLeCalcul = False 'passage au calcul sans pour autant fermer FrmHeures sidérales et relancer les calculs
        End If
        '

        flagHSEpure1 = False 'c'est la première fois que le tracé des droites Sidérales se fera pour ce cadran
        flagHSEpure2 = False
        flagHSEpure3 = False
        '
        flagHSEffacerCadre = False 'ne pas effacer le cadre de l'image de fond à la première lecture du form 
        flagHeuresSidéralesFait = False
        '
        If FlagHemiNord = True Then Tx6 = "_Nord"
        If FlagHemiSud = True Then Tx6 = "_Sud"
        Tx3 = frmParamCadran.txtLatDeg.Text
        Tx4 = frmParamCadran.txtLatMin.Text
        Tx5 = frmParamCadran.txtLatSec.Text
        ' mem is summed from the raw text before the "0" substitutions and only tests whether
        ' degrees, minutes and seconds are all zero.
        Dim mem As Double = Val(Tx3) + Val(Tx4) + Val(Tx5)
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        If mem <> 0 Then lblLatitude.Text = "Latitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
        ' A latitude of exactly zero gets the equator suffix in place of the hemisphere one.
        If mem = 0 Then lblLatitude.Text = "Latitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & "_Equateur"
        '

        If flagEst = True Then Tx6 = "_Est"
        If flagEst = False Then Tx6 = "_Ouest"
        Tx3 = frmParamCadran.txtLongDeg.Text
        Tx4 = frmParamCadran.txtLongMin.Text
        Tx5 = frmParamCadran.txtLongSec.Text
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        mem = Val(Tx3) + Val(Tx4) + Val(Tx5)
        If mem <> 0 Then lblLongitude.Text = "Longitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
        ' A zero longitude is shown with no East or West suffix.
        If mem = 0 Then lblLongitude.Text = "Longitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''"
        '
        If Déclinaison < 0 Then Tx6 = "_Est"
        If Déclinaison > 0 Then Tx6 = "_Ouest"
        Tx3 = frmParamCadran.txtDécliDeg.Text
        Tx4 = frmParamCadran.txtDécliMin.Text
        Tx5 = frmParamCadran.txtDécliSec.Text
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        mem = Val(Tx3) + Val(Tx4) + Val(Tx5)
        ' The Austral and Septentrional labels take priority over the East, West or Méridional
        ' suffixes below.
        If flagAustral Then lblDéclinaison.Text = "Déclinaison " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & "_Austral"
        If flagSeptentrional Then lblDéclinaison.Text = "Déclinaison " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & "_Septentrional"
        If flagAustral = False And flagSeptentrional = False Then
            If mem <> 0 Then lblDéclinaison.Text = "Déclinaison " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
            If mem = 0 Then lblDéclinaison.Text = "Déclinaison " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & "_Méridional"
        End If
        '
        If flagInaccessTableFait = False Then
            '
            cmdCalculer.Enabled = True : cmdCalculer.Visible = True
            cmdCalculerInac.Enabled = False : cmdCalculerInac.Visible = False
            '
            Dim a As Double
            a = St
            ' The value is appended to the caption already in the label.
            lblStyle.Text = lblStyle.Text & Format(a, "#0.0000")
            a = Sst
            lblSousStylaire.Text = lblSousStylaire.Text & Format(a, "#0.0000")

            a = Sd
            lblStyleDroit.Text = lblStyleDroit.Text & Format(a, "#0.0000")
            ' The half-years swap between hemispheres, since the northern winter and spring fall
            ' in the southern summer and autumn.
            If FlagHemiNord = True Then
                lblSemestre1.Text = "Hiver et printemps." : lblSemestre2.Text = "Eté et automne."
            End If
            If FlagHemiSud = True Then
                lblSemestre1.Text = "Eté et automne." : lblSemestre2.Text = "Hiver et printemps."
            End If
            ' Board sizes use three decimals and distances use four, e.g. 0.25 shows as "0.250"
            ' and 12.5 as "12.5000".
            txtLargeurTab.Text = Format(LargeurTable, "#0.000")
            txtHauteurTab.Text = Format(HauteurTable, "#0.000")
            txtCentreBG.Text = Format(CbG, "#0.0000")
            txtCentreBH.Text = Format(CbH, "#0.0000")
            txtDSTBG.Text = Format(SDbG, "#0.0000")
            txtDSTBH.Text = Format(SDbH, "#0.0000")
        End If
        '
        If flagInaccessTableFait = True Then 'désactivation du form de départ pour les cadrans inaccessibles (balayage indésirable de la souris + atténuation de son aspect)

            ' Only the matching compute button is visible, so the wrong calculation cannot be
            ' started.
            cmdCalculer.Enabled = False : cmdCalculer.Visible = False
            cmdCalculerInac.Enabled = True : cmdCalculerInac.Visible = True
            lblStyle.Text = lblStyle.Text & "/"
            lblSousStylaire.Text = lblSousStylaire.Text & "/"
            lblStyleDroit.Text = lblStyleDroit.Text & Format(StyleDroitinac, "#0.0000")

            If FlagHemiNord = True Then
                lblSemestre1.Text = "Hiver et printemps." : lblSemestre2.Text = "Eté et automne."
            End If
            If FlagHemiSud = True Then
                lblSemestre1.Text = "Eté et automne." : lblSemestre2.Text = "Hiver et printemps."
            End If
            txtLargeurTab.Text = Format(LargeurTable, "#0.000")
            txtHauteurTab.Text = Format(HauteurTable, "#0.000")
            txtCentreBG.Text = "/"
            txtCentreBH.Text = "/"
            txtDSTBG.Text = Format(SDbG, "#0.0000")
            txtDSTBH.Text = Format(SDbH, "#0.0000")
            '
            lblCooC.Text = "Coordonnées du CENTRE:           x= /               y= /"
            lblCooSD.Text = "Coordonnées du STYLE DROIT:  x= + " & Format(XSdC, "#0.0000") & "   y= + " & Format(YSdC, "#0.0000")
        End If
        '
        flagSidérales = True
    End Sub

    Private Sub CmdQuitter_Click(sender As Object, e As EventArgs) Handles CmdQuitter.Click
        '
        frmParamCadran.enable = True 'réactivation du form de départ
        '
        If flagInaccessTableFait = True Then 'réactivation du form de départ pour les cadrans inaccessibles
            ' This re-enables what Load disabled when flagInaccessTableFait was True.
            FrmCentreInaccessible.enable = True
        End If

        '
        ActiveForm.Close()
    End Sub

End Class
