Imports System.Drawing.Printing

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Méridienne de temps moyen de l'hémisphère choisi, sa table des minutes, puis la grille.
    ''' </summary>
    Private Sub cmdMéridienne_Click(sender As Object, e As EventArgs) Handles cmdMéridienne.Click
        ' The requested hour and minute fields are emptied, so an earlier legal-time request is
        ' not left showing beside the meridian tables.
        txtHLégale.Text = ""
        txtMLégales.Text = ""
        ' lblOrdre1 is the label that cmdTemBabIta_Click turns on with the first table of its
        ' series, so it is hidden when the meridian replaces that series.
        lblOrdre1.Visible = False
        ' Le message des heures moyennes locales sera de nouveau affiché après la méridienne.
        flagHeureLégale = False

        ' These are separate Ifs, not an ElseIf: with both hemisphere flags set, both pairs run,
        ' the southern one last, and with neither set, no meridian routine runs.
        If FlagHemiNord Then
            ' Each hemisphere pairs a meridian routine with its minute-table routine, called in
            ' that order.
            MéridienneTMNORDSud()
            MinutesMTmNORDSud()
        End If
        If FlagHemiSud Then
            MéridienneTMSUDNord()
            MinutesMTmSUDNord()
        End If
        ' The grid is filled after the computation for either hemisphere, so it shows the data
        ' just produced.
        GrilleMéridienne()
        ' Printing is enabled here because cmdImprimer_Click prints the meridian and minute pages
        ' only when flagMeridienne, set below, and flagGrilleMéridienne are both True.
        cmdImprimer.Enabled = True
        ' Clearing the declination, temporary and legal-hour mode flags leaves flagMeridienne as
        ' the only mode flag set, so the next print skips the declination and legal-hour pages.
        flagLigneDeclinaison = False
        flagTemporaire = False
        flagHeuresLégales = False
        flagMeridienne = True
        ' This flag is separate from flagMeridienne, which cmdHlégale_Click and cmdTemBabIta_Click
        ' clear again, so it still records that the mean-time meridian was computed.
        flagMéridienneTMFait = True
    End Sub

    ''' <summary>
    ''' Heures temporaires, babyloniques et italiques: chaque clic affiche le tableau suivant,
    ''' (1/3), (2/3), (3/3) puis de nouveau (1/3), selon la légende du bouton.
    ''' </summary>
    Private Sub cmdTemBabIta_Click(sender As Object, e As EventArgs) Handles cmdTemBabIta.Click
        ' As in cmdMéridienne_Click, the legal-hour request is emptied because this series
        ' replaces that grid.
        txtHLégale.Text = ""
        txtMLégales.Text = ""
        lblInfoTemporaires.Visible = False
        'Zone d'Information.
        If flagTBIinfo = False And flagGreenwich Then
            ' The note is shown only when flagGreenwich is True and no computation of this series
            ' has yet set flagTBIinfo. And evaluates both operands.
            Dim Tx1 As String = "1__Cas: calcul en heures solaires locales." & vbCrLf
            Tx1 &= "Les heures temporaires, babyloniques, italiques et heures solaires locales s'intersectent"
            Tx1 &= " sur un même point de l'équinoxiale." & vbCrLf & vbCrLf
            Tx1 &= "2__Cas: calcul en heures solaires de Greenwich." & vbCrLf
            Tx1 &= "(sur un cadran avec un écart en longitude de + ou - 10°)" & vbCrLf
            Tx1 &= "L'heure solaire de Greenwich est décalée par rapport à l'intersection"
            Tx1 &= " des heures temporaires, babyloniques, italiques sur l'équinoxiale. " & vbCrLf & vbCrLf
            Tx1 &= "A voir en affichant toutes les types d'heures sur l'épure."
            ' MsgBox waits until the note is closed, so the computation below starts only after
            ' that.
            MsgBox(Tx1, MsgBoxStyle.Information, "Remarque.")
        End If
        ' flagTemporaire is set here on every click, and the meridian and legal-hour buttons clear
        ' it.
        flagTemporaire = True

        ' Le calcul n'est fait qu'une fois: les trois grilles le marquent fait, les autres grilles
        ' et un nouveau calcul du cadran l'effacent.
        If flagTableauTemBabItaFait = False Then
            ' The hemisphere routine runs first, then the Babylonian/Italic filter and the three
            ' polar-coordinate routines, in that order.
            If FlagHemiNord Then HeuresAnciennesHémiNORD()
            If FlagHemiSud Then HeuresAnciennesHémiSUD()
            FiltreHeuresBabyItal()
            CooPolairesTemporaires()
            CooPolairesBabyloniques()
            CooPolairesItaliques()
            ' flagTBIinfo is set only on this computing path, so after one computation this
            ' handler does not show the Greenwich note again.
            flagTBIinfo = True
        End If

        ' Enabling print lets cmdImprimer_Click print each table whose flagGrilleTemBabItaFait1, 2
        ' or 3 is True. That handler clears all three after printing.
        cmdImprimer.Enabled = True
        ' Clearing these three mode flags stops cmdImprimer_Click from printing the declination,
        ' meridian and legal-hour pages together with this series.
        flagLigneDeclinaison = False
        flagHeuresLégales = False
        flagMeridienne = False
        ' The text turns black here. Each branch below gives the label the background colour the
        ' button had for that step, then moves the button to the colour of the next step.
        lblAvertissement.ForeColor = Color.Black
        lblAvertissement.Visible = True
        lblAvertissement.Enabled = True
        ' The button caption is the only record of the current step. Captions must keep the
        ' "(2/3)" and "(3/3)" markers, and a caption with neither marker, the first one included,
        ' leads to table 1. InStr returns 0 when the marker is absent.
        If InStr(cmdTemBabIta.Text, "(2/3)") > 0 Then
            GrilleTmbabIta2()                                                 'Tableau deux pour les interpolations.
            lblAvertissement.BackColor = Color.Yellow
            lblAvertissement.Text = "                   (2/3)   Tableau pour dessiner les heures par interpolation sur les courbes de déclinaison.                   "
            ' lblOrdre2 is shown with table 2, and lblOrdre1 is left as it was.
            lblOrdre2.Visible = True
            lblOrdre2.Enabled = True
            cmdTemBabIta.Text = "Afficher le tableau suivant. (3/3)"
            cmdTemBabIta.BackColor = Color.DeepSkyBlue
        ElseIf InStr(cmdTemBabIta.Text, "(3/3)") > 0 Then
            GrilleTmbabIta3()                                                 'Tableau trois en coordonnées polaires.
            lblAvertissement.BackColor = Color.DeepSkyBlue
            lblAvertissement.Text = "                            (3/3)   Tableau pour dessiner les heures avec les coordonnées polaires.                            "
            lblOrdre2.Visible = False                                         'GrilleTmbabIta3 ne masque pas les deux autres.
            lblOrdre2.Enabled = False
            lblOrdre3.Visible = True
            lblOrdre3.Enabled = True
            cmdTemBabIta.Text = "Afficher les heures temporaires, babyloniques, italiques.    (1/3)"
            cmdTemBabIta.BackColor = Color.FromArgb(255, 128, 255)
        Else
            GrilleTmBabIta1()                                                 'Premier tableau.
            lblAvertissement.BackColor = Color.FromArgb(255, 128, 255)
            lblAvertissement.Text = "                                          (1/3)   Heures temporaires, babyloniques, italiques.                                                      "
            ' lblOrdre1 is turned on with table 1. lblOrdre3 is not turned off here, so from the
            ' second cycle on it stays visible until cmdHlégale_Click hides it.
            lblOrdre1.Visible = True
            lblOrdre1.Enabled = True
            cmdTemBabIta.Text = "Afficher le tableau suivant. (2/3)"
            cmdTemBabIta.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Ligne de l'heure moyenne locale (ou en Temps Universel) demandée, pour toutes les dates du
    ''' tableau des heures légales, selon l'hémisphère et la face du cadran.
    ''' </summary>
    Private Sub cmdHlégale_Click(sender As Object, e As EventArgs) Handles cmdHlégale.Click
        ' The requested hour is kept as text and is built before any check. For example, 14 and 30
        ' give "14h.30mn.", and 14 with an empty minute field gives "14h.".
        If (txtMLégales.Text = vbNullString) Then HLégaleDemandée = txtHLégale.Text & "h."
        If (txtMLégales.Text <> vbNullString) Then HLégaleDemandée = txtHLégale.Text & "h." & txtMLégales.Text & "mn."
        Dim TAL As Double
        Dim TAG As Double
        ' The message text is built on every click but is shown only under the condition below.
        Dim Tx1 As String = "1__Toujours dérouler la totalité du tableau avec la barre de défilement." & vbCrLf & vbCrLf
        Tx1 &= "2__Entre 10° Ouest et 10° Est de longitude, l'heure est corrigée de l'écart en longitude et de l'équation du temps (Le résultat du calcul est l'HEURE en TEMPS UNIVERSEL)." & vbCrLf
        Tx1 &= " Sur le cadran, en jouant avec les couleurs et la numérotation des heures on peut lire directement l'heure légale." & vbCrLf
        Tx1 &= "__Dans cette plage de longitude, pour avoir le résultat du calcul en HEURE MOYENNE LOCALE, il faut mettre la longitude à 0°0'0''." & vbCrLf & vbCrLf
        Tx1 &= "3__Au-delà de 10° Ouest et de 10° Est de longitude, l'heure locale est corrigée de l'équation du temps seulement__(Le résultat du calcul est l'HEURE MOYENNE LOCALE)." & vbCrLf & vbCrLf
        Tx1 &= "4__Ce message n'apparaîtra plus par la suite dans les calculs."

        ' TableauHeuresLégales runs before the input checks, so it is called even when the typed
        ' hour is then rejected.
        TableauHeuresLégales()
        ' flagHeureLégale est remis à True par chaque calcul du cadran: le message paraît une fois
        ' après chaque calcul, et de nouveau après la méridienne.
        If flagHeureLégale Or flagMeridienne Then
            MsgBox(Tx1, MsgBoxStyle.Information, "                                                       INFORMATIONS.")
            ' FlagTableauHLfait is set only on the branch where the message is shown.
            FlagTableauHLfait = True
            flagHeureLégale = False
        End If
        ' flagMeridienne is cleared right after the test, so a meridian brings the message back
        ' only on the first legal-hour click after it. Clearing it also stops the meridian pages
        ' from printing.
        flagMeridienne = False
        'Vider les grilles.
        With dgwGrille
            ' Both grids are emptied before validation, so a rejected entry leaves them blank
            ' instead of showing the previous table.
            .ColumnCount = 0
            .RowCount = 0
        End With
        With dgwTCol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblOrdre1.Visible = False
        lblOrdre2.Visible = False
        lblOrdre3.Visible = False
        lblInfoTemporaires.Visible = False
        ' Only minutes above 60 are rejected. A value of 60 passes and counts as a full hour in
        ' LGdem, so 13 h 60 gives 840, the same as 14 h 0. Negative minutes are not caught by this
        ' test.
        If Val(txtMLégales.Text) > 60 Then
            MsgBox("La valeur des minutes est trop grande ( >60' ).", MsgBoxStyle.Critical, "                                    ERREUR de SAISIE")
            txtMLégales.Text = ""
            txtMLégales.Focus()
            Exit Sub
        End If
        'Heure demandée en minutes, puis en angle horaire (radians).
        LGdem = Val(txtHLégale.Text) * 60 + Val(txtMLégales.Text)
        ' One hour counts as 15 degrees and one minute as 15/60 degree, both multiplied by JP_DDR.
        ' For 14 h 30 this gives 210 + 7.5 = 217.5 degrees before the factor.
        TAL = Val(txtHLégale.Text) * 15 * JP_DDR
        TAG = Val(txtMLégales.Text) * 15 / 60 * JP_DDR
        HeureDemandée = TAL + TAG
        ' Avec deux plages, PremH et DerH sont ceux de la deuxième: les limites vont alors du début
        ' de la première plage à la fin de la deuxième.
        Dim HrPrem As Double = PremH
        ' Septentrional and austral faces also take PremH1, like two-range dials.
        If flag2plagesOK Or flagSeptentrional Or flagAustral Then HrPrem = PremH1
        ' Both limits are exclusive: an hour equal to the first limit is rejected as too small,
        ' and one equal to DerH is rejected as too large.
        If LGdem <= HrPrem Then
            MsgBox("La valeur de l'heure demandée est trop petite, elle doit être comprise entre les heures limites.", MsgBoxStyle.Critical, "                                                   ERREUR de SAISIE")
            txtHLégale.Text = ""
            txtMLégales.Text = ""
            txtHLégale.Focus()
            Exit Sub
        End If
        If LGdem >= DerH Then
            MsgBox("La valeur de l'heure demandée est trop grande, elle doit être comprise entre les heures limites", MsgBoxStyle.Critical, "                                                   ERREUR de SAISIE")
            txtHLégale.Text = ""
            txtMLégales.Text = ""
            txtHLégale.Focus()
            Exit Sub
        End If
        ' These Ifs are not exclusive, so one click can run several routines. A south or
        ' meridional face runs the face-south routine, and the morning and evening flags choose
        ' the east or west routine, with one or two ranges depending on flag2plagesOK.
        If FlagHemiNord Then
            If flagSud Or flagMéridional Then HeuresLégalesHémiNordFaceSud()
            If flagMatinSoir And flagMatin And flag2plagesOK = False Then HeuresLégalesHémiNORDfaceNORDEST()
            If flagMatinSoir And flagSoir And flag2plagesOK = False Then HeuresLégalesHémiNORDfaceNORDOUEST()
            If flag2plagesOK And flagMatin Then HeuresLégalesHémiNORDfaceNORDEST2Plages()
            If flag2plagesOK And flagSoir Then HeuresLégalesHémiNORDfaceNORDOUEST2Plages()
        End If
        ' The southern branch mirrors the northern one with the hemispheres' faces swapped, and
        ' adds the austral routine last.
        If FlagHemiSud Then
            If flagSud Or flagMéridional Then HeuresLégalesHémiSudFaceNord()
            If flagMatinSoir And flagMatin And flag2plagesOK = False Then HeuresLégalesHémiSUDfaceSUDEST()
            If flagMatinSoir And flagSoir And flag2plagesOK = False Then HeuresLégalesHémiSUDfaceSUDOUEST()
            If flag2plagesOK And flagMatin Then HeuresLégalesHémiSUDfaceSUDEST2Plages()
            If flag2plagesOK And flagSoir Then HeuresLégalesHémiSUDfaceSUDOUEST2Plages()
            If flagAustral Then HeuresLégalesHémiSUDAUSTRALES()
        End If
        ' The grid is filled once, after whichever routines ran above.
        GrilleHeuresLégales()
        cmdCalculer.BackColor = Color.Red
        cmdCalculer.Enabled = True
        ' With flagHeuresLégales set below, cmdImprimer_Click prints the legal-hour page when
        ' flagGrilleHeuresLégales is also True.
        cmdImprimer.Enabled = True
        flagLigneDeclinaison = False
        flagTemporaire = False
        flagHeuresLégales = True
        flagMeridienne = False
    End Sub

    ''' <summary>
    ''' Imprime la page du style puis, chacune dans son document, la grille affichée.
    ''' </summary>
    Private Sub cmdImprimer_Click(sender As Object, e As EventArgs) Handles cmdImprimer.Click
        ' One printer dialog serves every document printed below. Cancelling it prints nothing,
        ' and the three series flags at the end are then not cleared.
        If cdlImprimer.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' The style page is printed first, and only while flagImpStyleFait is False. This handler
        ' reads that flag but never changes it.
        If flagImpStyleFait = False Then
            ' Each document has its own Try, so a failure shows its message and the following
            ' documents are still attempted.
            Try
                Dim PrStyl As New PrintDocument
                ' Copying the dialog's PrinterSettings sends each document to the printer and
                ' options chosen once above.
                PrStyl.PrinterSettings = cdlImprimer.PrinterSettings
                ' Print raises PrintPage again for as long as the handler sets HasMorePages to
                ' True.
                AddHandler PrStyl.PrintPage, AddressOf pd_ImprimeStyle
                PrStyl.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' Each block below needs a mode flag set by the button last used, together with a second
        ' flag for its grid.
        If flagLigneDeclinaison And flagGrilleDéclinaison Then
            Try
                Dim PrDecl As New PrintDocument
                PrDecl.PrinterSettings = cdlImprimer.PrinterSettings
                AddHandler PrDecl.PrintPage, AddressOf pd_ImprimeLigneDéclinaison
                PrDecl.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' The meridian produces two separate print jobs: the line, then its minute table.
        If flagMeridienne And flagGrilleMéridienne Then
            Try
                Dim PrMerid As New PrintDocument
                PrMerid.PrinterSettings = cdlImprimer.PrinterSettings
                AddHandler PrMerid.PrintPage, AddressOf pd_ImprimeMéridienne
                PrMerid.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Try
                Dim PrMinutes As New PrintDocument
                PrMinutes.PrinterSettings = cdlImprimer.PrinterSettings
                AddHandler PrMinutes.PrintPage, AddressOf pd_ImprimeMinutesMéridienne
                PrMinutes.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' The three tables of this series depend only on their own flags, so each one that is set
        ' prints, whichever button was used last.
        If flagGrilleTemBabItaFait1 Then
            Try
                Dim PrHeureTBI1 As New PrintDocument
                PrHeureTBI1.PrinterSettings = cdlImprimer.PrinterSettings
                AddHandler PrHeureTBI1.PrintPage, AddressOf pd_imprimeHeuresAnciennes1
                PrHeureTBI1.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        If flagGrilleTemBabItaFait2 Then
            Try
                Dim PrHeureTBI2 As New PrintDocument
                PrHeureTBI2.PrinterSettings = cdlImprimer.PrinterSettings
                AddHandler PrHeureTBI2.PrintPage, AddressOf pd_imprimeHeuresAnciennes2
                PrHeureTBI2.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        If flagGrilleTemBabItaFait3 Then
            Try
                Dim PrHeureTBI3 As New PrintDocument
                PrHeureTBI3.PrinterSettings = cdlImprimer.PrinterSettings
                AddHandler PrHeureTBI3.PrintPage, AddressOf pd_imprimeHeuresAnciennes3
                PrHeureTBI3.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        If flagHeuresLégales And flagGrilleHeuresLégales Then
            Try
                Dim PrHeureL As New PrintDocument
                PrHeureL.PrinterSettings = cdlImprimer.PrinterSettings
                AddHandler PrHeureL.PrintPage, AddressOf pd_ImprimeHeuresLégales
                PrHeureL.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        ' These flags are cleared after every print attempt, even when a job failed, so the next
        ' print includes those tables only if the flags are set again.
        flagGrilleTemBabItaFait1 = False
        flagGrilleTemBabItaFait2 = False
        flagGrilleTemBabItaFait3 = False
    End Sub

    Private Sub cmdBonus_Click(sender As Object, e As EventArgs) Handles cmdBonus.Click
        ' frmBonus is used through its default instance, so repeated clicks reuse one window
        ' instead of opening new ones, and BringToFront raises it above this form.
        frmBonus.Show()
        frmBonus.BringToFront()
    End Sub

    Private Sub cmdLisezMoi_Click(sender As Object, e As EventArgs) Handles cmdLisezMoi.Click
        ' This uses the same default-instance pattern as cmdBonus_Click.
        frmLisezmoi.Show()
        frmLisezmoi.BringToFront()
    End Sub

    Private Sub cmdEpaisseur_Click(sender As Object, e As EventArgs) Handles cmdEpaisseur.Click
        ' This uses the same default-instance pattern as cmdBonus_Click.
        frmEpaisseureDuStyle.Show()
        frmEpaisseureDuStyle.BringToFront()
    End Sub

    ''' <summary>
    ''' Ce que le programme dit de lui-même et les références qu'il cite.
    ''' </summary>
    Private Sub cmdAPropos_Click(sender As Object, e As EventArgs) Handles cmdAPropos.Click
        ' The title and version are read from the assembly information at run time, so the box
        ' follows the project settings.
        Dim Tx As String = My.Application.Info.Title & "   version " & My.Application.Info.Version.ToString & vbCrLf & vbCrLf
        Tx &= "Calcul d'un CADRAN SOLAIRE VERTICAL." & vbCrLf
        Tx &= "Ce programme calcule un cadran solaire en coordonnées polaires pour un report rapide et précis à l'aide d'un rapporteur." & vbCrLf & vbCrLf
        Tx &= "Obliquité de l'écliptique: Meeus." & vbCrLf
        Tx &= "Equation du temps: Pierre Bretagnon." & vbCrLf & vbCrLf
        Tx &= "Voir le site de la COMMISSION DES CADRANS SOLAIRES de la SAF:" & vbCrLf
        Tx &= "       https://ccs.saf-astronomie.fr/les-50-ans-de-la-ccs-1972-2022/" & vbCrLf
        Tx &= "et les revues Cadran-Info, téléchargeables gratuitement sur le site de la CCS."
        MsgBox(Tx, MsgBoxStyle.Information, "A propos de RenbeFen.")
    End Sub

    ' Un clic sur une zone rouge la fait passer à l'autre indication, en bleu; un nouveau clic
    ' revient à l'état précédent (Lisez-moi). Comme une nouvelle saisie, le changement périme tous
    ' les résultats: même remise à zéro que le clic dans le champ, le champ gardant sa valeur.
    Private Sub lblNordSud_Click(sender As Object, e As EventArgs) Handles lblNordSud.Click
        ' The label text holds the state. Any text other than exactly "Nord" switches back to
        ' "Nord", so the caption must match these strings.
        If lblNordSud.Text = "Nord" Then
            lblNordSud.Text = "Sud"
            lblNordSud.BackColor = Color.Blue
            lblNordSud.ForeColor = Color.Yellow
        Else
            lblNordSud.Text = "Nord"
            lblNordSud.BackColor = Color.Red
            lblNordSud.ForeColor = Color.Black
        End If
        ' The save and restore surround the call, so the degree field ends with its previous text
        ' whatever txtLatDeg_Click does to it.
        Dim Garde As String = txtLatDeg.Text
        txtLatDeg_Click(sender, e)
        txtLatDeg.Text = Garde
    End Sub

    Private Sub lblEstOuest_Click(sender As Object, e As EventArgs) Handles lblEstOuest.Click
        If lblEstOuest.Text = "Ouest" Then
            lblEstOuest.Text = "Est"
            lblEstOuest.BackColor = Color.Blue
            lblEstOuest.ForeColor = Color.Yellow
        Else
            lblEstOuest.Text = "Ouest"
            lblEstOuest.BackColor = Color.Red
            lblEstOuest.ForeColor = Color.Black
        End If
        Dim Garde As String = txtLongDeg.Text
        ' The longitude degree field gets the same save, call and restore.
        txtLongDeg_Click(sender, e)
        txtLongDeg.Text = Garde
    End Sub

    Private Sub lblWE_Click(sender As Object, e As EventArgs) Handles lblWE.Click
        ' Here the red state is "Est" and the blue one is "Ouest", the reverse of lblEstOuest.
        If lblWE.Text = "Est" Then
            lblWE.Text = "Ouest"
            lblWE.BackColor = Color.Blue
            lblWE.ForeColor = Color.Yellow
        Else
            lblWE.Text = "Est"
            lblWE.BackColor = Color.Red
            lblWE.ForeColor = Color.Black
        End If
        Dim Garde As String = txtDécliDeg.Text
        ' The declination degree field gets the same save, call and restore as latitude.
        txtDécliDeg_Click(sender, e)
        txtDécliDeg.Text = Garde
    End Sub

    Private Sub lblOptDegGrade_Click(sender As Object, e As EventArgs) Handles lblOptDegGrade.Click
        ' The comparison includes the surrounding spaces, so the caption must be exactly " Degrés
        ' " for the switch to grades to happen.
        If lblOptDegGrade.Text = " Degrés " Then
            lblOptDegGrade.Text = " Grades "
            lblOptDegGrade.BackColor = Color.Blue
            lblOptDegGrade.ForeColor = Color.Yellow
            ' flagOptDegSex is False for grades and True for degrees, and it follows the label on
            ' each click.
            flagOptDegSex = False
        Else
            lblOptDegGrade.Text = " Degrés "
            lblOptDegGrade.BackColor = Color.Red
            lblOptDegGrade.ForeColor = Color.Black
            flagOptDegSex = True
        End If
        ' Changing units resets through the latitude handler, in the same way as the north/south
        ' label.
        Dim Garde As String = txtLatDeg.Text
        txtLatDeg_Click(sender, e)
        txtLatDeg.Text = Garde
    End Sub

    ' Entrée passe au champ suivant dans l'ordre de tabulation, jusqu'au bouton de calcul.
    Private Sub txtLieuDit_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLieuDit.KeyPress
        ' Keyascii receives the typed character. Only Enter moves the focus, and because e.Handled
        ' is never set, every other key reaches the text box as usual.
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then txtLatDeg.Focus()
    End Sub
    Private Sub txtLatDeg_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLatDeg.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then txtLatMin.Focus()
    End Sub
    Private Sub txtLatMin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLatMin.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then txtLatSec.Focus()
    End Sub
    Private Sub txtLatSec_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLatSec.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then txtLongDeg.Focus()
    End Sub
    Private Sub txtLongDeg_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLongDeg.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then txtLongMin.Focus()
    End Sub
    Private Sub txtLongMin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLongMin.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then txtLongSec.Focus()
    End Sub
    Private Sub txtLongSec_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLongSec.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then txtDécliDeg.Focus()
    End Sub
    Private Sub txtDécliDeg_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDécliDeg.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then txtDécliMin.Focus()
    End Sub
    Private Sub txtDécliMin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDécliMin.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then txtDécliSec.Focus()
    End Sub
    Private Sub txtDécliSec_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDécliSec.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then txtLgStyle.Focus()
    End Sub
    Private Sub txtLgStyle_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLgStyle.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then txtReport.Focus()
    End Sub
    Private Sub txtReport_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReport.KeyPress
        Keyascii = e.KeyChar
        ' The chain ends on cmdCalculer. Enter only gives that button the focus and does not click
        ' it here.
        If Keyascii = vbCr Then cmdCalculer.Focus()
    End Sub
    Private Sub txtHLégale_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHLégale.KeyPress
        Keyascii = e.KeyChar
        ' The legal-hour fields form a separate two-step chain that ends on cmdHlégale.
        If Keyascii = vbCr Then txtMLégales.Focus()
    End Sub
    Private Sub txtMLégales_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMLégales.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = vbCr Then cmdHlégale.Focus()
    End Sub

End Class
