''' <summary>
''' Acts as a menu of extra tools: each button opens another form and then closes this one. The
''' heights/azimuth and sidereal-hours buttons first check shared values in Module1. If both table
''' dimensions are zero, or the stored Sst no longer matches CompareSst, they show a warning in Tt,
''' clear the CbG, CbH, SDbG and SDbH values, set a call flag, and send the user to
''' frmTableParamètres. Only when those checks pass do they open frmCooHorizontales or
''' frmHeuresSidérales. On load, the text of the time-conversion button is chosen from flagGreenwich
''' and the magnitude of Module1.Longitude.
''' </summary>
Public Class frmBonus
    ''' <summary>
    ''' Buffer for warning text, rebuilt by each click handler before it is shown, so nothing
    ''' carries over between clicks.
    ''' </summary>
    Private Tt As String
    Public Shared Property enable As Boolean
    Private Sub frmBonus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CenterToParent()
        ' With flagGreenwich set, the caption defaults to universal time and switches to local
        ' mean time only in the case tested just below.
        If Module1.flagGreenwich Then
            Me.cmdHTU_HTM.Text = "Heures en Temps Universel"
            ' Both tests together hold only when Longitude is exactly 0, so any nonzero longitude
            ' keeps the universal-time caption.
            If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Math.Abs(Module1.Longitude) = 0.0R Then
                Me.cmdHTU_HTM.Text = "Heures moyennes locales"
            End If
        End If
        If Not Module1.flagGreenwich Then
            ' Without flagGreenwich, a longitude of magnitude 0.05 passes this test and gets the
            ' universal-time caption, while exactly 0 falls to the next test instead.
            If (Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Math.Abs(Module1.Longitude) <> 0.0R) Then
                Me.cmdHTU_HTM.Text = "Heures en Temps Universel"
            End If
            If Math.Abs(Module1.Longitude) <= 0.17453292519943278 And Math.Abs(Module1.Longitude) = 0.0R Then
                Me.cmdHTU_HTM.Text = "Heures moyennes locales"
            End If
            ' A magnitude of 0.3, above the threshold, gives the local-mean caption, so exactly 0
            ' and large longitudes share that caption.
            If Math.Abs(Module1.Longitude) > 0.17453292519943278 Then
                Me.cmdHTU_HTM.Text = "Heures moyennes locales"
            End If
        End If
    End Sub
    Private Sub cmdAnniversaire_Click(sender As Object, e As EventArgs) Handles cmdAnniversaire.Click
        frmAnniversaire.Show()
        frmAnniversaire.BringToFront()
        Me.Close()
    End Sub
    Private Sub cmdHTU_HTM_Click(sender As Object, e As EventArgs) Handles cmdHTU_HTM.Click
        frmHTU_HTM.Show()
        ' frmHTU_HTM is kept above other windows only when both table dimensions are nonzero.
        If (Module1.LargeurTable <> 0.0R) And (Module1.HauteurTable <> 0.0R) Then
            frmHTU_HTM.TopMost = True
        End If
        frmHTU_HTM.BringToFront()
        Me.Close()
    End Sub
    Private Sub cmdHauteurAzimut_Click(sender As Object, e As EventArgs) Handles cmdHauteurAzimut.Click

        Tt = "  Vous devez << Paramètrer la table du cadran. >>" & vbCrLf
        Tt += "avant d'exécuter cette commande." & vbCrLf
        Tt += vbCrLf
        Tt += "   La lecture des coordonnées horizontales du soleil" & vbCrLf
        Tt += "s'effectue avec le point d'ombre de l'extrémité du STYLE" & vbCrLf
        Tt += "entre les courbes des SOLSTICES." & vbCrLf
        Tt += vbCrLf
        Tt += "RECOMMANDATION." & vbCrLf
        Tt += "Vérification à faire quand le calcul est terminé:" & vbCrLf
        Tt += "Activez  <Epure>" & vbCrLf
        Tt += "puis      <La table du cadran>" & vbCrLf
        Tt += "             <Dessiner la table>" & vbCrLf
        Tt += "             <Focus sur la table>" & vbCrLf
        Tt += "Si le style DROIT et les 2 courbes de SOLSTICE ne sont" & vbCrLf
        Tt += "pas bien disposés sur la table, alors:" & vbCrLf
        Tt += "             <Modifier les paramètres table>" & vbCrLf
        Tt += vbCrLf
        Tt += "Reprendre la modification des paramètres de la table," & vbCrLf
        Tt += "puis dessiner la table et afficher le focus jusqu'à" & vbCrLf
        Tt += "obtenir une disposition convenable." & vbCrLf

        ' Both dimensions must be zero to redirect, so a table with only one dimension set passes
        ' on to the Sst checks.
        If Module1.LargeurTable = 0.0R And Module1.HauteurTable = 0.0R Then
            MsgBox(Tt, MsgBoxStyle.Critical, "                                             AVERTISSEMENT.")
            ' The flag is set before frmTableParamètres opens, so that form is shown with it
            ' already true.
            Module1.flagCHCallTableFait = True
            frmTableParamètres.Show()
            frmTableParamètres.BringToFront()
            Me.Close()
            Exit Sub
        End If

        Tt = "Suite à une modification dans les entrées du programme," & vbCrLf
        Tt += "la SOUS STYLAIRE à changée et vous devez:" & vbCrLf
        Tt += vbCrLf
        Tt += "              << Paramètrer la table du cadran. >>" & vbCrLf
        Tt += vbCrLf
        Tt += "avant d'exécuter cette commande."

        ' This test and the two after it pass through only when CompareSst is nonzero and exactly
        ' equal to Sst. For example, Sst 1.2 against CompareSst 1.2 opens the
        ' horizontal-coordinates form, while 1.2 against 1.3 redirects.
        If Module1.CompareSst = 0.0R Then
            MsgBox(Tt, MsgBoxStyle.Critical, "                                                AVERTISSEMENT.")
            ' These values are cleared before the redirect, so values from the earlier Sst are not
            ' left set.
            Module1.CbG = 0.0R
            Module1.CbH = 0.0R
            Module1.SDbG = 0.0R
            Module1.SDbH = 0.0R
            Module1.flagCHCallTableFait = True
            frmTableParamètres.Show()
            Me.Close()
            Exit Sub
        End If
        If Module1.Sst > Module1.CompareSst Then
            MsgBox(Tt, MsgBoxStyle.Critical, "                                                AVERTISSEMENT.")
            Module1.CbG = 0.0R
            Module1.CbH = 0.0R
            Module1.SDbG = 0.0R
            Module1.SDbH = 0.0R
            Module1.flagCHCallTableFait = True
            frmTableParamètres.Show()
            Me.Close()
            Exit Sub
        End If
        If Module1.Sst < Module1.CompareSst Then
            MsgBox(Tt, MsgBoxStyle.Critical, "                                                AVERTISSEMENT.")
            Module1.CbG = 0.0R
            Module1.CbH = 0.0R
            Module1.SDbG = 0.0R
            Module1.SDbH = 0.0R
            Module1.flagCHCallTableFait = True
            frmTableParamètres.Show()
            Me.Close()
            Exit Sub
        End If
        ' Reached only after both the table-size check and the Sst checks have passed.
        frmCooHorizontales.Show()
        frmCooHorizontales.BringToFront()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Follows the same checks as cmdHauteurAzimut_Click but sets flagHSCallTableFait instead of
    ''' flagCHCallTableFait, and opens frmHeuresSidérales.
    ''' </summary>
    Private Sub cmdSidérales_Click(sender As Object, e As EventArgs) Handles cmdSidérales.Click
        Tt = "        Vous devez commencer par" & vbCrLf
        Tt += "<< Paramètrer la table du cadran. >>" & vbCrLf
        Tt += "   avant d'exécuter cette commande."

        ' Uses a shorter warning than the heights/azimuth command, but the same rule that both
        ' dimensions are zero.
        If Module1.LargeurTable = 0.0R And Module1.HauteurTable = 0.0R Then
            MsgBox(Tt, MsgBoxStyle.Critical, "                               AVERTISSEMENT.")
            Module1.flagHSCallTableFait = True
            frmTableParamètres.Show()
            frmTableParamètres.BringToFront()
            Me.Close()
            Exit Sub
        End If

        Tt = "Suite à une modification dans les entrées du programme," & vbCrLf
        Tt += "la SOUS STYLAIRE à changée et vous devez:" & vbCrLf
        Tt += vbCrLf
        Tt += "              << Paramètrer la table du cadran. >>" & vbCrLf
        Tt += vbCrLf
        Tt += "avant d'exécuter cette commande."

        ' As in the heights/azimuth handler, these three tests let the sidereal form open only
        ' when CompareSst is nonzero and equal to Sst.
        If Module1.CompareSst = 0.0R Then
            MsgBox(Tt, MsgBoxStyle.Critical, "                                                AVERTISSEMENT.")
            Module1.CbG = 0.0R
            Module1.CbH = 0.0R
            Module1.SDbG = 0.0R
            Module1.SDbH = 0.0R
            Module1.flagHSCallTableFait = True
            frmTableParamètres.Show()
            Me.Close()
            Exit Sub
        End If
        If Module1.Sst > Module1.CompareSst Then
            MsgBox(Tt, MsgBoxStyle.Critical, "                                                AVERTISSEMENT.")
            Module1.CbG = 0.0R
            Module1.CbH = 0.0R
            Module1.SDbG = 0.0R
            Module1.SDbH = 0.0R
            Module1.flagHSCallTableFait = True
            frmTableParamètres.Show()
            Me.Close()
            Exit Sub
        End If
        If Module1.Sst < Module1.CompareSst Then
            MsgBox(Tt, MsgBoxStyle.Critical, "                                                AVERTISSEMENT.")
            Module1.CbG = 0.0R
            Module1.CbH = 0.0R
            Module1.SDbG = 0.0R
            Module1.SDbH = 0.0R
            Module1.flagHSCallTableFait = True
            frmTableParamètres.Show()
            Me.Close()
            Exit Sub
        End If
        frmHeuresSidérales.Show()
        frmHeuresSidérales.BringToFront()
        Me.Close()
    End Sub
    Private Sub cmdQuitter_Click(sender As Object, e As EventArgs) Handles cmdQuitter.Click
        ' Closes whichever form is currently active, which is this form while its own button is
        ' being clicked.
        Form.ActiveForm.Close()
    End Sub
End Class
