' Shows a sundial's parameters and, for a day and month picked in two combo boxes, computes and
' displays its results in one or two grids, with printing. Latitude, longitude and declination are
' read from frmParamCadran text boxes, and other values come from shared flags and variables. The
' load handler and cmdCalculer_Click build the same caption labels, but only the button resets
' them first. The button then validates the date and looks up the sun's declination in EqTp. It
' then dispatches to routines chosen by hemisphere and dial orientation, and finally fills the
' grids. flagInaccessTableFait switches every stage, including printing, between the ordinary path
' and the inaccessible-centre path. Clicking either date combo clears the result arrays and grids.
Partial Public Class frmAnniversaire
    Inherits System.Windows.Forms.Form

    Private Sub frmAnniversaire_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Moves the form right by its own width: with Left 100 and Width 400, Right is 500, so the
        ' new Left is 500.
        Me.Left = Me.Right
        Me.Top = 0

        ' If neither hemisphere flag is set, Tx6 keeps whatever suffix it already held.
        If FlagHemiNord = True Then Tx6 = "_Nord"
        If FlagHemiSud = True Then Tx6 = "_Sud"
        Tx3 = frmParamCadran.txtLatDeg.Text
        Tx4 = frmParamCadran.txtLatMin.Text
        Tx5 = frmParamCadran.txtLatSec.Text

        Dim Valeur As Double
        ' Val returns 0 for blank or non-numeric text, so empty boxes count as zero. The sum only
        ' detects an all-zero latitude, which is labelled _Equateur instead of a hemisphere.
        Valeur = Val(Tx3) + Val(Tx4) + Val(Tx5)
        ' Blank boxes are displayed as "0", so 45, 30 and an empty box give "Latitude:
        ' 45°30'0''_Nord".
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"

        If Valeur <> 0 Then lblAniLati.Text = "Latitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
        If Valeur = 0 Then lblAniLati.Text = "Latitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''_Equateur"

        If flagEst = True Then Tx6 = "_Est"
        If flagEst = False Then Tx6 = "_Ouest"
        Tx3 = frmParamCadran.txtLongDeg.Text
        Tx4 = frmParamCadran.txtLongMin.Text
        Tx5 = frmParamCadran.txtLongSec.Text
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        Valeur = Val(Tx3) + Val(Tx4) + Val(Tx5)
        If Valeur <> 0 Then lblAnilong.Text = "Longitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
        ' A zero longitude gets no east or west suffix.
        If Valeur = 0 Then lblAnilong.Text = "Longitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''"

        ' A negative declination gives _Est and a positive one _Ouest. At exactly zero, Tx6 is
        ' left as the longitude suffix.
        If Déclinaison < 0 Then Tx6 = "_Est"
        If Déclinaison > 0 Then Tx6 = "_Ouest"
        Tx3 = frmParamCadran.txtDécliDeg.Text
        Tx4 = frmParamCadran.txtDécliMin.Text
        Tx5 = frmParamCadran.txtDécliSec.Text
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"

        Valeur = Val(Tx3) + Val(Tx4) + Val(Tx5)

        ' Austral and Septentrional replace the east/west suffix. If both flags are set,
        ' Septentrional wins because it is written last.
        If flagAustral = True Then lblAniDécli.Text = "Déclinaison: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''_Austral"

        If flagSeptentrional = True Then lblAniDécli.Text = "Déclinaison: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''_Septentrional"

        If flagAustral = False And flagSeptentrional = False Then
            If Valeur <> 0 Then lblAniDécli.Text = "Déclinaison: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
            If Valeur = 0 Then lblAniDécli.Text = "Déclinaison: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''_Méridional"
        End If

        If flagGreenwich = True Then lblOption.Text = "Option: heure solaire de Greenwich." Else lblOption.Text = "Option: heure solaire locale."

        If flagInaccessTableFait = False Then
            Dim Value As Double
            Value = St
            ' "#0.0000" keeps at least one integer digit and four decimals: 12.5 gives "12.5000"
            ' and 0.25 gives "0.2500".
            AniSt = Format(Value, "#0.0000")
            ' The value is appended to the label's design-time caption. Here it is not reset
            ' first, unlike in cmdCalculer_Click.
            lblAniStyle.Text = lblAniStyle.Text & AniSt

            Value = Sst
            AniSst = Format(Value, "#0.0000")
            lblAniSousStylaire.Text = lblAniSousStylaire.Text & AniSst

            Value = Sd
            AniSd = Format(Value, "#0.0000")
            lblAniStyleDroit.Text = lblAniStyleDroit.Text & AniSd

            ' The shadow legend is chosen by OmbreCoef. Values other than 3, 4 or 5 leave
            ' LblAvertissement unchanged.
            If OmbreCoef = 3 Then LblAvertissement.Text = " o _Le soleil est sous l'horizon. | _Le soleil est derrière le plan du cadran. x _L'ombre est 3 fois plus longue que le style."
            If OmbreCoef = 4 Then LblAvertissement.Text = " o _Le soleil est sous l'horizon. | _Le soleil est derrière le plan du cadran. x _L'ombre est 4 fois plus longue que le style."
            If OmbreCoef = 5 Then LblAvertissement.Text = " o _Le soleil est sous l'horizon. | _Le soleil est derrière le plan du cadran. x _L'ombre est 5 fois plus longue que le style."

            ' Sets flagAni1plage when either range flag is False and flagAni2plages when either is
            ' True. Neither is cleared here, and cmdCalculer_Click reads them to choose the
            ' one-range or two-range routines.
            If Module1.flagMatinSoir = True Then
                If flag2plages = False Then flagAni1plage = True
                If flag2PlagesHr = False Then flagAni1plage = True
                If flag2plages = True Then flagAni2plages = True
                If flag2PlagesHr = True Then flagAni2plages = True

            End If

        End If


        ' For the inaccessible-centre table, the style and sub-style labels are hidden and only
        ' StyleDroitinac is shown, with its own legend.
        If flagInaccessTableFait = True Then
            lblAniStyle.Visible = False
            lblAniSousStylaire.Visible = False

            Dim Value As Double
            Value = StyleDroitinac
            AniSd = Format(Value, "#0.0000")
            lblAniStyleDroit.Text = lblAniStyleDroit.Text & AniSd

            lblInaaccessible.Visible = True

            LblAvertissement.Text = " o_ Le soleil est sous l'horizon.         |o|_La droite sort du cadre.         >|+|<_Le point calculé est en dehors de la table."
        End If

    End Sub

    ''' <summary>
    ''' Resets every caption first, so that appending values on repeated clicks does not accumulate
    ''' text.
    ''' </summary>
    Private Sub cmdCalculer_Click(sender As Object, e As EventArgs) Handles cmdCalculer.Click

        lblAniLati.Text = "Latitude: "
        lblAnilong.Text = "longitude: "
        lblAniDécli.Text = "Déclinaison: "
        lblAniStyle.Text = "Style: "
        lblAniSousStylaire.Text = "Sous stylaire: "
        lblAniStyleDroit.Text = "Style droit: "

        If FlagHemiNord = True Then Tx6 = "_Nord"
        If FlagHemiSud = True Then Tx6 = "_Sud"
        Tx3 = frmParamCadran.txtLatDeg.Text
        Tx4 = frmParamCadran.txtLatMin.Text
        Tx5 = frmParamCadran.txtLatSec.Text
        Dim Valeur As Double
        Valeur = Val(Tx3) + Val(Tx4) + Val(Tx5)
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        If Valeur <> 0 Then lblAniLati.Text = "Latitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
        If Valeur = 0 Then lblAniLati.Text = "Latitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''_Equateur"

        If flagEst = True Then Tx6 = "_Est"
        If flagEst = False Then Tx6 = "_Ouest"
        Tx3 = frmParamCadran.txtLongDeg.Text
        Tx4 = frmParamCadran.txtLongMin.Text
        Tx5 = frmParamCadran.txtLongSec.Text
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        Valeur = Val(Tx3) + Val(Tx4) + Val(Tx5)
        If Valeur <> 0 Then lblAnilong.Text = "Longitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
        If Valeur = 0 Then lblAnilong.Text = "Longitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''"

        If Déclinaison < 0 Then Tx6 = "_Est"
        If Déclinaison > 0 Then Tx6 = "_Ouest"
        Tx3 = frmParamCadran.txtDécliDeg.Text
        Tx4 = frmParamCadran.txtDécliMin.Text
        Tx5 = frmParamCadran.txtDécliSec.Text
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        Valeur = Val(Tx3) + Val(Tx4) + Val(Tx5)

        If flagAustral = True Then lblAniDécli.Text = "Déclinaison: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''_Austral"
        If flagSeptentrional = True Then lblAniDécli.Text = "Déclinaison: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''_Septentrional"

        If flagAustral = False And flagSeptentrional = False Then
            If Valeur <> 0 Then lblAniDécli.Text = "Déclinaison: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
            If Valeur = 0 Then lblAniDécli.Text = "Déclinaison: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''_Méridional"
        End If

        ' Same style values as at load, but this does not touch the warning legend or the range
        ' flags.
        If flagInaccessTableFait = False Then
            Valeur = St
            AniSt = Format(Valeur, "#0.0000")
            lblAniStyle.Text = lblAniStyle.Text & AniSt

            Valeur = Sst
            AniSst = Format(Valeur, "#0.0000")
            lblAniSousStylaire.Text = lblAniSousStylaire.Text & AniSst

            Valeur = Sd
            AniSd = Format(Valeur, "#0.0000")
            lblAniStyleDroit.Text = lblAniStyleDroit.Text & AniSd
        End If

        If flagInaccessTableFait = True Then
            lblAniStyle.Visible = False
            lblAniSousStylaire.Visible = False

            Valeur = StyleDroitinac
            AniSd = Format(Valeur, "#0.0000")
            lblAniStyleDroit.Text = lblAniStyleDroit.Text & AniSd
        End If

        If Module1.flagGreenwich = True Then lblOption.Text = "Option: heure solaire de Greenwich." Else lblOption.Text = "Option: heure solaire locale."

        Dim TGDeg As String
        TGDeg = frmParamCadran.lblOptDegGrade.Text
        ' Compares the caption exactly, surrounding spaces included. Any other text leaves
        ' lblAngleType as it was.
        If TGDeg = " Grades " Then
            lblAngleType.Text = "Angle de position en:" & TGDeg
            lblAngleType.Visible = True
        End If
        If TGDeg = " Degrés " Then lblAngleType.Visible = False
        ' Validation runs after the captions are rebuilt, so a rejected date still refreshes them.
        ' "Jour" and "Mois" are the unselected combo texts. 29 February passes and is handled
        ' below.
        If cmbJours.Text = "Jour" Or cmbMois.Text = "Mois" Then MsgBox("Aucune date sélectionée ?", vbCritical, "Erreur de sélection") : Exit Sub
        If cmbJours.Text = "" And cmbMois.Text = "" Then MsgBox("Aucune date sélectionée ?", vbCritical, "Erreur de sélection") : Exit Sub
        If cmbJours.Text = "30" And cmbMois.Text = "Février" Then MsgBox("Calcul refusé, il n'y a que 28 ou 29 jours en Février.", vbCritical, "Erreur de sélection") : Exit Sub
        If cmbJours.Text = "31" And cmbMois.Text = "Février" Then MsgBox("Calcul refusé, il n'y a que 28 ou 29 jours en Février.", vbCritical, "Erreur de sélection") : Exit Sub
        If cmbJours.Text = "31" And cmbMois.Text = "Avril" Then MsgBox("Calcul refusé, il n'y a que 30 jours en Avril.", vbCritical, "Erreur de sélection") : Exit Sub
        If cmbJours.Text = "31" And cmbMois.Text = "Juin" Then MsgBox("Calcul refusé, il n'y a que 30 jours en Juin.", vbCritical, "Erreur de sélection") : Exit Sub
        If cmbJours.Text = "31" And cmbMois.Text = "Septembre" Then MsgBox("Calcul refusé, il n'y a que 30 jours en Septembre.", vbCritical, "Erreur de sélection") : Exit Sub
        If cmbJours.Text = "31" And cmbMois.Text = "Novembre" Then MsgBox("Calcul refusé, il n'y a que 30 jours en Novembre.", vbCritical, "Erreur de sélection") : Exit Sub

        ' The "day month" text must match EqTp(i).EqDate exactly, for example "14 Juillet".
        ' DateAniPrint keeps the chosen date, because DateAni is rewritten to "28 Février" for a
        ' leap day.
        DateAni = cmbJours.Text & " " & cmbMois.Text
        DateAniPrint = cmbJours.Text & " " & cmbMois.Text

        If DateAni <> "29 Février" Then

            ' Scans entries 1 to upEqTp and stops at the first match. If no date matches, DécliAni
            ' keeps its previous value.
            For i = 1 To upEqTp

                If DateAni = EqTp(i).EqDate Then
                    Dim f As String = "°"
                    ' Each EqDeclinaison must contain "°". The text before it is the degrees and
                    ' the two characters after it are the minutes: "-23°26" gives -23 - 26/60 =
                    ' -23.4333. The minutes take the sign of the degrees.
                    Dim Position As Integer = InStr(1, EqTp(i).EqDeclinaison, f, CompareMethod.Binary)
                    Dim T As String = Mid(EqTp(i).EqDeclinaison, 1, Position - 1)
                    Dim m As String = Mid(EqTp(i).EqDeclinaison, Position + 1, 2)
                    Tx1 = T
                    Tx2 = m
                    If Val(Tx1) < 0 Then DécliAni = Val(Tx1) - Val(Tx2) / 60
                    If Val(Tx1) >= 0 Then DécliAni = Val(Tx1) + Val(Tx2) / 60
                    Exit For
                End If
            Next
        End If


        ' A leap day averages 28 February with the next table entry, so 28 February must not be
        ' the last entry. For example, -8°20 and -7°58 give (-8.3333 + -7.9667) / 2 = -8.15.
        If DateAni = "29 Février" Then

            DateAni = "28 Février"
            For i = 1 To upEqTp
                If DateAni = EqTp(i).EqDate Then
                    Tx4 = EqTp(i).EqDeclinaison
                    Tx5 = EqTp(i + 1).EqDeclinaison
                    Dim f As String = "°"
                    Dim Position As Integer = InStr(Tx4, f, CompareMethod.Binary)
                    Dim T As String = Mid(Tx4, 1, Position - 1)
                    Dim m As String = Mid(Tx4, Position + 1, 2)
                    Tx1 = T
                    Tx2 = m
                    Dim Decl28F1 As Double
                    If Val(Tx1) < 0 Then Decl28F1 = Val(Tx1) - Val(Tx2) / 60
                    If Val(Tx1) >= 0 Then Decl28F1 = Val(Tx1) + Val(Tx2) / 60

                    Position = InStr(Tx5, f, CompareMethod.Binary)
                    T = Mid(Tx5, 1, Position - 1)
                    m = Mid(Tx5, Position + 1, 2)
                    Tx1 = T
                    Tx2 = m
                    Dim Decl28F2 As Double
                    If Val(Tx1) < 0 Then Decl28F2 = Val(Tx1) - Val(Tx2) / 60
                    If Val(Tx1) >= 0 Then Decl28F2 = Val(Tx1) + Val(Tx2) / 60

                    DécliAni = (Decl28F1 + Decl28F2) / 2
                End If
            Next
        End If

        ' The dispatch depends on hemisphere, then on orientation flags. Every matching flag
        ' triggers its routine, so several routines can run in one click.
        If flagInaccessTableFait = False Then
            If FlagHemiNord = True Then
                If flagSud = True Then HémiNordFaceSud()
                If Module1.flagMéridional = True Then HémiNordMéridional()
                If flagMatinSoir = True Then
                    If flagAni1plage = True And flagMatin = True Then HémiNORDfaceNORDEST()
                    If flagAni1plage = True And flagSoir = True Then HémiNORDfaceNORDOUEST()
                    If flagAni2plages = True And flagMatin = True Then HémiNORDfaceNORDEST2Plages()
                    If flagAni2plages = True And flagSoir = True Then HémiNORDfaceNORDOUEST2Plages()
                End If

                If flagSeptentrional = True Then HémiNORDSEPTENTRIONAL()

                ' AnivAN, plus AnivAN2 when flag2plagesOK is set, runs only when FlagCalculTableOk
                ' is True at this point.
                If FlagCalculTableOk = True Then
                    AnivAN()
                    If flag2plagesOK Then AnivAN2()
                End If

            End If

            If FlagHemiSud = True Then
                If flagSud = True Then HémiSudFaceNord()
                If Module1.flagMéridional = True Then HémiSudMéridional()

                If flagMatinSoir = True Then
                    If flagAni1plage = True And flagMatin = True Then HémiSUDfaceSUDEST()
                    If flagAni1plage = True And flagSoir = True Then HémiSUDfaceSUDOUEST()
                    If flagAni2plages = True And flagMatin = True Then HémiSUDfaceSUDEST2Plages()
                    If flagAni2plages = True And flagSoir = True Then HémiSUDfaceSUDOUEST2Plages()
                End If

                If flagAustral = True Then HémiSUDAUSTRAL()
                If FlagCalculTableOk = True Then
                    AnivAN()
                    If flag2plagesOK Then AnivAN2()
                End If
            End If
            ' Printing is enabled only after a date has passed validation and the calculation path
            ' has run.
            cmdImprimer.BackColor = Color.FromArgb(255, 128, 255)
            cmdImprimer.Enabled = True
            'Afficher le ou les cadres
            GrilleAnniversaire()
        End If

        If flagInaccessTableFait = True Then

            '      3ème cadre: Les lignes horaires
            LargeurCadre = Val(FrmCentreInaccessible.txtLargeurCadre.Text)
            HauteurCadre = Val(FrmCentreInaccessible.txtHauteurCadre.Text)


            If FlagHemiNord = True Then
                If flagSud = True Then NORDLignesHorairesFaceSUD()
                If flagMatinSoir = True Then
                    If flagMatin = True Then NORDLignesHorairesFaceNORDEST()
                    If flagSoir = True Then NORDLignesHorairesFaceNORDOUEST()
                End If
            End If

            If FlagHemiSud = True Then
                If flagSud = True Then SUDLignesHorairesFaceNORD()
                If flagMatinSoir = True Then
                    If flagMatin = True Then SUDLignesHorairesFaceSUDEST()
                    If flagSoir = True Then SUDLignesHorairesFaceSUDOUEST()
                End If
            End If

            ' The inaccessible path always runs AniAN, whichever orientation routines were called,
            ' and then fills its own grid.
            AniAN()
            cmdImprimer.BackColor = Color.FromArgb(255, 128, 255)
            cmdImprimer.Enabled = True
            'Afficher le ou les cadres
            GrilleAnniversaireInaccess()
        End If
    End Sub

    Private Sub cmdImprimer_Click(sender As Object, e As EventArgs) Handles cmdImprimer.Click

        Dim printer As Integer = Printing.PrinterUnitConvert.Convert(100, Printing.PrinterUnit.TenthsOfAMillimeter, Printing.PrinterUnit.Display)
        pdlImprim.UseEXDialog = True
        ' Cancelling the dialog returns before any document is created.
        If pdlImprim.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub


        ' A new document is built on each click. It copies the dialog's printer, prints portrait
        ' in monochrome, and draws pages through pd_Imprimer. Print errors are shown as a message
        ' instead of propagating.
        If flagInaccessTableFait = False Then
            Dim pdImprimer As New Printing.PrintDocument
            pdImprimer.PrinterSettings = pdlImprim.PrinterSettings
            With pdImprimer.DefaultPageSettings
                .Landscape = False
                .Color = False
            End With

            Try
                AddHandler pdImprimer.PrintPage, AddressOf pd_Imprimer
                pdImprimer.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' Same setup, drawing through pd_ImprimerInacc for the inaccessible-centre table.
        If flagInaccessTableFait = True Then
            Dim pdImprimer As New Printing.PrintDocument
            pdImprimer.PrinterSettings = pdlImprim.PrinterSettings
            With pdImprimer.DefaultPageSettings
                .Landscape = False
                .Color = False
            End With
            Try
                AddHandler pdImprimer.PrintPage, AddressOf pd_ImprimerInacc
                pdImprimer.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub

    Private Sub cmdQuitter_Click(sender As Object, e As EventArgs) Handles cmdQuitter.Click
        ' Sets frmParamCadran.enable to True before this form closes.
        frmParamCadran.enable = True
        Me.Close()
    End Sub

    Private Sub cmbJours_Click(sender As Object, e As EventArgs) Handles cmbJours.Click

        ' ReDim without Preserve discards earlier results, leaving one element, or a 1×1 array for
        ' DCAni. Emptying both grids keeps old results from appearing next to a newly chosen day.
        ReDim Ani(0)
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        With dgvGrilleAn1
            .ColumnCount = 0
            .RowCount = 0
        End With
        With dgvGrilleAn2
            .ColumnCount = 0
            .RowCount = 0
        End With
    End Sub

    Private Sub cmbMois_Click(sender As Object, e As EventArgs) Handles cmbMois.Click

        ' Same reset as for the day combo, triggered by choosing a month.
        ReDim Ani(0)
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        With dgvGrilleAn1
            .ColumnCount = 0
            .RowCount = 0
        End With
        With dgvGrilleAn2
            .ColumnCount = 0
            .RowCount = 0
        End With
    End Sub
End Class
