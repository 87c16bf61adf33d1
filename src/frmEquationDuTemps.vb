' Shows a year of daily equation-of-time values in a twelve-month grid. It lets the user add or
' remove a longitude time correction and prints either table on one page. Load turns the shared
' angle lgCorrection into an hours-minutes-seconds text and a signed correction in minutes.
' Calculer copies the daily values into EQTAnnée and fills the grid from the mJCor strings.
' Ajouter toggles between adding the correction, which builds the mJCorLong strings through
' CorrectionDeLongitude, and removing it. flagCalculerEqt and flagcalculerCorLong, which both
' buttons set opposite to each other, choose which strings GrilleEqt shows and which page the
' print button draws.
Imports System.Drawing.Printing
Public Class frmEquationDuTemps

    ''' <summary>
    ''' Longitude as degrees, minutes and seconds with Est/Ouest, built in cmdAjouter_Click and
    ''' printed only on the corrected page.
    ''' </summary>
    Private ImpressionLongitude As String
    ''' <summary>
    ''' Signed correction in minutes of time, set once in Load. cmdAjouter adds it to every EQTAnnée
    ''' value and later subtracts the same value, so the two clicks cancel out.
    ''' </summary>
    Private LongitudeCorrection As Single
    Private LongitudeMinutes As Single
    Private LongitudeSecondes As Single

    ''' <summary>
    ''' Computes the longitude correction before any table exists, so the hours-minutes-seconds text
    ''' and LongitudeCorrection are ready when cmdAjouter is clicked.
    ''' </summary>
    Private Sub frmEquationDuTemps_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        CenterToParent()

        Show()
        txtDate.Text = Année

        'Calcul de  correction de lontitude
        Angle = lgCorrection
        ' Each 15° is one hour and each leftover degree is 4 minutes. For example, Angle = 2.3
        ' gives 0 h, Int(9.2) = 9 m, and seconds ((2.3×60) − 9×15)×4 = 12.
        Tx1 = CStr(Int(Angle / 15))                                                     'Heures
        Tx2 = CStr(Int((Angle - Val(Tx1) * 15) * 4))                               'Minutes
        ' The tiny addition lifts values that should be whole but land just below, so the rounding
        ' below does not drop a second.
        Tx3 = CStr(((Angle - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001)   'Secondes
        Dim arr As Double
        ' Math.Round with no mode rounds halves to even, so 12.5 s shows as 12 and 13.5 s as 14.
        arr = Math.Round(CDbl(Tx3))
        Tx4 = CStr(arr)

        ' A rounded 60 s is shown as 0 s, and the minute count is recomputed one higher. The
        ' 59-minute branch also steps the hour count.
        If (Tx4 = "60") Then
            Tx4 = "0"
            Tx3 = "0"
            If Tx2 = "59" Then
                Tx2 = "0"
                Tx1 = CStr(Int(Angle / 15) + 1)
            End If
            If Tx2 <> "59" Then Tx2 = CStr(Int((Angle - Val(Tx1) * 15) * 4) + 1)
        End If

        LongitudeMinutes = Val(Tx2)
        ' Seconds become a fraction of a minute: s × 1.6666 / 100 is close to s / 60, so 30 s
        ' gives 0.49998. This uses the unrounded seconds in Tx3 (0 once carried into the minutes),
        ' not the rounded Tx4.
        LongitudeSecondes = CSng(CSng(Val(Tx3)) * 1.6666) / 100

        ' Only minutes and seconds go into LongitudeCorrection; the hour figure appears in the
        ' text only. For 2.3° east this gives "+ 0h 9m 12s" and 9 + 12×1.6666/100 ≈ 9.19999.
        If Longitude < 0.0 Then
            txtCorLat.Text = "- " & Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
            LongitudeCorrection = -(LongitudeMinutes + LongitudeSecondes)
        End If
        If Longitude >= 0.0 Then
            txtCorLat.Text = "+ " & Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
            LongitudeCorrection = LongitudeMinutes + LongitudeSecondes
        End If

        ' Keeps a copy of the displayed correction text in the shared ChaineCorLong.
        ChaineCorLong = txtCorLat.Text
        TestEQTP = 0
        'Condition du choix: heure locale ou heure de GREENWICH.
        If frmParamCadran.optHeureLocale.Checked = True Then Label4.Visible = True
        If frmParamCadran.optHeureGreenwich.Checked = True Then Label4.Visible = False
        'Condition de choix du centre inaccessible: heure locale ou heure de GREENWICH.
        If FrmCentreInaccessible.optHeureLocale.Checked = True Then Label4.Visible = True
        If FrmCentreInaccessible.optHeureGreenwich.Checked = True Then Label4.Visible = False

    End Sub
    ''' <summary>
    ''' Builds the plain table. The flags mark plain mode for GrilleEqt and for printing, and the
    ''' buttons are set for what may follow.
    ''' </summary>
    Private Sub cmdCalculer_Click(sender As Object, e As EventArgs) Handles cmdCalculer.Click
        flagCalculerEqt = True
        flagcalculerCorLong = False
        flagEquationTempsFait = True
        TestEQTP = 0

        ' Ajouter is disabled when LgCor lies outside ±0.06548475353482718; the local/Greenwich
        ' tests below can still change that.
        If LgCor > 0.06548475353482718 Or LgCor < -0.06548475353482718 Then
            cmdAjouter.BackColor = Color.Silver
            cmdAjouter.ForeColor = Color.LightGray
            cmdAjouter.Enabled = False
        Else
            cmdAjouter.BackColor = Color.Lime
            cmdAjouter.Enabled = True
            cmdAjouter.Visible = True
        End If

        'Condition du choix: heure locale ou heure de GREENWICH.
        If frmParamCadran.optHeureLocale.Checked = True Then
            Label4.Visible = True
            If cmdAjouter.Text = "Soustraire la correction de longitude" Then
                cmdAjouter.Text = "Ajouter la correction de longitude"
            End If
            ' Local time enables Ajouter even if the LgCor test greyed it, and it keeps that
            ' test's grey colours. A leftover "Soustraire" caption is reset so the next click
            ' adds.
            cmdAjouter.Enabled = True
        End If

        ' Greenwich time always disables Ajouter, since no longitude correction applies.
        If frmParamCadran.optHeureGreenwich.Checked = True Then
            cmdAjouter.BackColor = Color.Silver
            cmdAjouter.ForeColor = Color.LightGray
            cmdAjouter.Enabled = False
            Label4.Visible = False
        End If
        'Condition de choix du centre inaccessible: heure locale ou heure de GREENWICH.
        If FrmCentreInaccessible.optHeureLocale.Checked = True Then
            ' Runs after the frmParamCadran tests, so a checked option here overrides their
            ' result.
            Label4.Visible = True
            If cmdAjouter.Text = "Soustraire la correction de longitude" Then
                cmdAjouter.Text = "Ajouter la correction de longitude"
            End If
            cmdAjouter.Enabled = True
        End If

        If FrmCentreInaccessible.optHeureGreenwich.Checked = True Then
            cmdAjouter.BackColor = Color.Silver
            cmdAjouter.ForeColor = Color.LightGray
            cmdAjouter.Enabled = False
            Label4.Visible = False
        End If

        ' Graph and print become available only after a table has been calculated.
        cmdGraphique.BackColor = Color.Lime
        cmdGraphique.Enabled = True

        cmdImprimer.BackColor = Color.Lime
        cmdImprimer.Enabled = True

        'Calculé pour 12h UT.

        If flagBissextile = False Then upEQTAnnée = 365
        ' ReDim sets the upper bound, so EQTAnnée gets 366 or 367 elements and indexes 0 to
        ' upEQTAnnée.
        If flagBissextile Then upEQTAnnée = 366

        ReDim EQTAnnée(upEQTAnnée)
        Dim i As Integer
        Dim k As Integer = 0
        Dim Jour As Single = 1
        ' Copies the Y value of each CoEqTp entry whose X and Y are both nonzero into EQTAnnée,
        ' packed from index 0. Entries are numbered as days from 1 in the order they are met.
        For i = 0 To upCoEqtp

            'Si CoEqtp(i) contient des valeurs nulles on les ignore
            If CoEqTp(i).X = 0 And CoEqTp(i).Y = 0 Then
                i = i + 1
            End If
            'On ne passe dans cette condition que lorsque CoEqtp(i) n'est plus nulle
            If CoEqTp(i).X <> 0 And CoEqTp(i).Y <> 0 Then
                ' For example, if the first two kept entries have Y = −3.2 and −3.6, they become
                ' EQTAnnée(0) = (1, −3.2) and EQTAnnée(1) = (2, −3.6).
                EQTAnnée(k).j = Jour
                EQTAnnée(k).Co = CoEqTp(i).Y
                k = k + 1
                Jour = Jour + 1
            End If
        Next

        'Lancement de la prodécure pour créer la TABLE DE L'équation du temps
        Call GrilleEqt()

    End Sub

    ''' <summary>
    ''' Toggles the longitude correction on and off, using the button caption to tell which state is
    ''' current. It also formats the longitude for the corrected printout.
    ''' </summary>
    Private Sub cmdAjouter_Click(sender As Object, e As EventArgs) Handles cmdAjouter.Click
        Dim i As Integer
        Dim Correction As Single

        flagCalculerEqt = False
        flagcalculerCorLong = True
        flagAjoutCorLongFait = True
        TestEQTP = 0

        'Affichage de la longitude
        Angle = RécupLong * JP_RDD
        If flagEst Then Tx5 = " Est"
        If flagEst = False Then Tx5 = " Ouest"

        ' Splits degrees into whole degrees, minutes and seconds. For example, Angle = 2.5 gives
        ' "2°30'00'' Est".
        Tx1 = CStr(Int(Angle))                               'Degrés
        Tx2 = CStr(Int((Angle - Val(Tx1)) * 60))             'Minutes
        Dim arr As Double
        ' Abs keeps the seconds part unsigned before it is formatted to two digits.
        arr = Math.Abs(((Angle - Val(Tx1)) * 60 - Val(Tx2)) * 60)
        Tx3 = Format(arr, "00")                              'Secondes
        ' A longitude of exactly zero is printed with no Est/Ouest suffix.
        If Angle <> 0.0 Then ImpressionLongitude = Tx1 & "°" & Tx2 & "'" & Tx3 & "''" & Tx5
        If Angle = 0.0 Then ImpressionLongitude = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

        ' Add branch. Flags were set above for corrected mode, so the grid built next shows
        ' mJCorLong.
        If cmdAjouter.Text = "Ajouter la correction de longitude" Then
            cmdAjouter.Text = "Soustraire la correction de longitude"
            lblCorPlus.Enabled = True                       'Activé le label.
            lblCorPlus.Visible = True
            ' CorrectionDeLongitude must run first, because GrilleEqt reads the mJCorLong strings
            ' it writes.
            Call CorrectionDeLongitude()
            Call GrilleEqt()
            'Recherche de la correction maximun
            For i = 0 To upEQTAnnée
                Correction = EQTAnnée(i).Co + LongitudeCorrection
                EQTAnnée(i).Co = Correction
            Next

            ' Finds the largest corrected value, starting from the first element.
            Dim AutoCor As Single = EQTAnnée(0).Co
            For i = 0 To upEQTAnnée
                If EQTAnnée(i).Co > AutoCor Then
                    AutoCor = EQTAnnée(i).Co
                End If
            Next

            ' Maps the maximum into 5-minute bands, for example 17.3 → 1 and 3.0 → 6. A maximum at
            ' or below −4 or above 35 leaves TestEQTP at the 0 set above.
            If AutoCor > 11.0 And AutoCor <= 15.0 Then TestEQTP = 0
            If AutoCor > 15.0 And AutoCor <= 20.0 Then TestEQTP = 1
            If AutoCor > 20.0 And AutoCor <= 25.0 Then TestEQTP = 2
            If AutoCor > 25.0 And AutoCor <= 30.0 Then TestEQTP = 3
            If AutoCor > 30.0 And AutoCor <= 35.0 Then TestEQTP = 4
            If AutoCor > 6.0 And AutoCor <= 11.0 Then TestEQTP = 5
            If AutoCor > 1.0 And AutoCor <= 6.0 Then TestEQTP = 6
            If AutoCor > -4.0 And AutoCor <= 1.0 Then TestEQTP = 7

        ElseIf cmdAjouter.Text = "Soustraire la correction de longitude" Then
            ' Remove branch. It goes back to plain mode, redraws the grid from mJCor, and
            ' subtracts the same LongitudeCorrection added earlier.
            cmdAjouter.Text = "Ajouter la correction de longitude"
            lblCorPlus.Enabled = False                      'Inactivé le label.
            lblCorPlus.Visible = False
            flagCalculerEqt = True
            flagcalculerCorLong = False
            TestEQTP = 0
            Call GrilleEqt()
            For i = 0 To upEQTAnnée
                Correction = EQTAnnée(i).Co - LongitudeCorrection
                EQTAnnée(i).Co = Correction
            Next
        Else

        End If

    End Sub
    ''' <summary>
    ''' Prints one page after the print dialog. The mode flag picks the plain or the corrected page
    ''' handler. A cancelled dialog prints nothing.
    ''' </summary>
    Private Sub cmdImprimer_Click(sender As Object, e As EventArgs) Handles cmdImprimer.Click

        Dim margin As Integer = Printing.PrinterUnitConvert.Convert(100, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.Display)

        cdlImprimer.UseEXDialog = True
        If cdlImprimer.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' The click handlers set the two flags opposite to each other, so after either button,
        ' only one of these blocks prints.
        If flagCalculerEqt Then
            Dim Doc As New PrintDocument
            Doc.PrinterSettings = cdlImprimer.PrinterSettings
            With Doc.DefaultPageSettings
                .Landscape = False
                .Color = False
            End With

            Try
                ' Any printing error is shown in a message box instead of being thrown.
                AddHandler Doc.PrintPage, AddressOf pd_ImprimeEquatemps
                Doc.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
            End Try
        End If

        If flagcalculerCorLong Then
            Dim Doc As New PrintDocument
            Doc.PrinterSettings = cdlImprimer.PrinterSettings
            With Doc.DefaultPageSettings
                .Landscape = False
                .Color = False
            End With

            Try
                AddHandler Doc.PrintPage, AddressOf pd_ImprimeEquaCorLong
                Doc.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the default instance of frmEQTdessin. That form reads whatever shared state this form
    ''' has left.
    ''' </summary>
    Private Sub cmdGraphique_Click(sender As Object, e As EventArgs) Handles cmdGraphique.Click
        frmEQTdessin.Show()
    End Sub

    Private Sub cmdFermer_Click(sender As Object, e As EventArgs) Handles cmdFermer.Click
        'Avant de quitter il faut libéré l'espace memoire du tableau.
        ReDim EQTAnnée(0)
        ' Closes the form that is active, which is this one when its own button was clicked.
        ' EQTAnnée has just been shrunk to a single element.
        ActiveForm.Close()
    End Sub

    ''' <summary>
    ''' Builds the corrected text for each filled day. It adds the rounded longitude correction to
    ''' the day's Y value in minutes and stores the result, with the day number, in mJCorLong.
    ''' </summary>
    Private Sub CorrectionDeLongitude()

        'Calcul de  correction de lontitude
        Angle = lgCorrection
        Tx1 = CStr(Int(Angle / 15))                                                     'Heures
        Tx2 = CStr(Int((Angle - Val(Tx1) * 15) * 4))                               'Minutes
        Tx3 = CStr(((Angle - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001)   'Secondes
        Dim arr As Double
        arr = Math.Round(CDbl(Tx3))
        Tx4 = CStr(arr)

        If (Tx4 = "60") Then
            Tx4 = "0"
            If Tx2 = "59" Then
                Tx2 = "0"
                Tx1 = CStr(Int(Angle / 15) + 1)
            End If
            If Tx2 <> "59" Then Tx2 = CStr(Int((Angle - Val(Tx1) * 15) * 4) + 1)
        End If

        ' Unlike Load, the seconds here come from the rounded Tx4 divided by 60. So 12 s adds 0.2
        ' minutes, and the result takes the sign of Longitude.
        Dim CorLong As Double = Val(Tx2)
        Dim CorSec As Double = Val(Tx4) / 60
        Dim CorRésultante As Double = CorLong + CorSec
        If Longitude < 0.0 Then CorRésultante = -CorRésultante
        If Longitude >= 0.0 Then CorRésultante = CorRésultante

        Dim i As Integer
        Dim MJours As Integer
        Dim Minute As Double
        Dim Degres As Double
        Dim Seconde As Double

        ' Val reads the leading number of mJCor, so blank slots, such as the unused days of short
        ' months, give 0 and are skipped.
        For i = 0 To upCoEqtp
            arr = Val(CoEqTp(i).mJCor)
            If arr <> 0.0 Then

                With CoEqTp(i)
                    MJours = .Jour
                    Minute = .Y
                    Minute = Minute + CorRésultante
                    ' Splits corrected minutes into whole minutes and seconds. For example, Y =
                    ' −4.5 plus 9.2 gives 4.7, which is 4 m and 42 s.
                    Degres = Math.Truncate(Minute)
                    Seconde = Math.Abs((Minute - Degres) * 60)

                    ' Extra spaces before one-digit days keep the day numbers aligned in the
                    ' column.
                    If MJours < 10 Then Tx1 = "    " & Format(MJours, "0") & "      "
                    If MJours >= 10 Then Tx1 = "  " & Format(MJours, "00") & "      "

                    Tx2 = Format(Seconde, "00")

                    ' Minute counts below 10 get leading spaces and those of 10 or more do not, so
                    ' the signs line up. Seconds are shown unsigned.
                    arr = Math.Abs(Degres)
                    If arr < 10.0 Then
                        Tx3 = Format(arr, "0")
                        If Minute >= 0.0 Then Tx4 = "  +" & Tx3 & "m" & Tx2 & "s  "
                        If Minute < 0.0 Then Tx4 = "   -" & Tx3 & "m" & Tx2 & "s  "
                    End If
                    If arr >= 10.0 Then
                        Tx3 = Format(arr, "00")
                        If Minute >= 0.0 Then Tx4 = "+" & Tx3 & "m" & Tx2 & "s  "
                        If Minute < 0.0 Then Tx4 = "-" & Tx3 & "m" & Tx2 & "s  "
                    End If

                    ' For day 5 in the example above, the stored text is "    5        +4m42s  ".
                    .mJCorLong = Tx1 + Tx4

                End With
            End If
        Next

    End Sub

    ''' <summary>
    ''' Draws the plain table on a single page. The top half holds January to June and the bottom
    ''' half July to December, each as six columns of 31 rows.
    ''' </summary>
    Private Sub pd_ImprimeEquatemps(sender As Object, ev As PrintPageEventArgs)

        Dim i As Integer
        Dim yPos As Single
        Dim leftMargin As Single
        Dim topMargin As Single
        Dim printFont As Font
        Dim largeFont As Font
        Dim lineheight As Single
        Dim lineCount As Single
        Dim myBrush As SolidBrush
        Dim printBrush As SolidBrush
        Dim pagePrint As Graphics = ev.Graphics

        leftMargin = ev.MarginBounds.Left
        topMargin = ev.MarginBounds.Top

        Dim line As String = Nothing

        printFont = New Font("Arial", 8)
        largeFont = New Font("Arial", 8, FontStyle.Bold)

        lineheight = printFont.GetHeight(pagePrint)
        Dim titleFont As Font = New Font("Arial", 11)
        myBrush = New SolidBrush(Color.Black)
        printBrush = New SolidBrush(Color.Blue)
        ' Shifts the whole printout 50 units left of the margin bound, to fit six columns.
        leftMargin -= 50

        ' Calculate the number of lines per page.
        lineCount = ev.MarginBounds.Height / lineheight
        ' The title takes the year from txtDate, which Load filled.
        Dim arrTest1 As String = "   " & txtDate.Text
        line = "Table de l'équation du temps pour l'année:" & arrTest1 & "   à   12h.UT"
        pagePrint.DrawString(line, titleFont, myBrush, leftMargin, topMargin, New StringFormat)
        'Calcul pour 12heures UT
        line = "Janvier"
        ' Column offsets of about 120 units are matched by the day cells below, which sit 5 units
        ' further left.
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin, topMargin + (4 * lineheight), New StringFormat)
        line = "Février"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 123, topMargin + (4 * lineheight), New StringFormat)
        line = "Mars"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 247, topMargin + (4 * lineheight), New StringFormat)
        line = "Avril"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 369, topMargin + (4 * lineheight), New StringFormat)
        line = "Mai"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 488, topMargin + (4 * lineheight), New StringFormat)
        line = "Juin"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 608, topMargin + (4 * lineheight), New StringFormat)

        yPos = topMargin + ((4) * lineheight)

        ' Month m of the half is read from index 31×m + i, so the slots for days 29 to 31 of
        ' shorter months print whatever those slots hold.
        For i = 0 To 30          'Le plus petit mois de l'année (Février) compte 29 jours au maximum car Février bissextile en début d'année.

            yPos += 1 * lineheight
            line = CoEqTp(i).mJCor
            pagePrint.DrawString(line, printFont, myBrush, leftMargin - 5, yPos, New StringFormat)
            line = CoEqTp(i + 31).mJCor
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 118, yPos, New StringFormat)
            line = CoEqTp(i + 62).mJCor
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 242, yPos, New StringFormat)
            line = CoEqTp(i + 93).mJCor
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 364, yPos, New StringFormat)
            line = CoEqTp(i + 124).mJCor
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 483, yPos, New StringFormat)
            line = CoEqTp(i + 155).mJCor
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 603, yPos, New StringFormat)

        Next

        'Calcul pour 12heures UT
        line = "Juillet"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin, topMargin + (38 * lineheight), New StringFormat)
        line = "Août"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 123, topMargin + (38 * lineheight), New StringFormat)
        line = "Septembre"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 247, topMargin + (38 * lineheight), New StringFormat)
        line = "Octobre"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 369, topMargin + (38 * lineheight), New StringFormat)
        line = "Novembre"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 488, topMargin + (38 * lineheight), New StringFormat)
        line = "Décembre"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 608, topMargin + (38 * lineheight), New StringFormat)

        yPos = topMargin + ((38) * lineheight)

        ' Indexes 186 to 371 cover July to December with the same 31-slot layout.
        For i = 0 To 30          'Le plus petit mois de l'année (Février) compte 29 jours au maximum car Février bissextile en début d'année.

            yPos += 1 * lineheight
            line = CoEqTp(i + 186).mJCor
            pagePrint.DrawString(line, printFont, myBrush, leftMargin - 5, yPos, New StringFormat)
            line = CoEqTp(i + 217).mJCor
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 118, yPos, New StringFormat)
            line = CoEqTp(i + 248).mJCor
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 242, yPos, New StringFormat)
            line = CoEqTp(i + 279).mJCor
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 364, yPos, New StringFormat)
            line = CoEqTp(i + 310).mJCor
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 483, yPos, New StringFormat)
            line = CoEqTp(i + 341).mJCor
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 603, yPos, New StringFormat)

        Next

    End Sub

    ''' <summary>
    ''' Same layout as the plain page, but it prints mJCorLong. Everything below the title is moved
    ''' down two lines to make room for the correction line.
    ''' </summary>
    Private Sub pd_ImprimeEquaCorLong(sender As Object, ev As PrintPageEventArgs)

        Dim i As Integer
        Dim yPos As Single
        Dim leftMargin As Single
        Dim topMargin As Single
        Dim printFont As Font
        Dim largeFont As Font
        Dim lineheight As Single
        Dim lineCount As Single
        Dim myBrush As SolidBrush
        Dim printBrush As SolidBrush
        Dim pagePrint As Graphics = ev.Graphics

        leftMargin = ev.MarginBounds.Left
        topMargin = ev.MarginBounds.Top

        Dim line As String = Nothing

        printFont = New Font("Arial", 8)
        largeFont = New Font("Arial", 8, FontStyle.Bold)

        lineheight = printFont.GetHeight(pagePrint)
        Dim titleFont As Font = New Font("Arial", 11)
        myBrush = New SolidBrush(Color.Black)
        printBrush = New SolidBrush(Color.Blue)
        leftMargin -= 50

        ' Calculate the number of lines per page.
        lineCount = ev.MarginBounds.Height / lineheight
        'TITRE
        Dim arrTest1 As String = "   " & txtDate.Text
        line = "Table de l'équation du temps pour l'année:" & arrTest1 & "   à   12h.UT"
        pagePrint.DrawString(line, titleFont, myBrush, leftMargin, topMargin, New StringFormat)

        ' Prints the correction text that Load put in txtCorLat, in blue, two lines below the
        ' title.
        arrTest1 = "    " & txtCorLat.Text
        line = "Avec la valeur temps en longitude ajoutée:" & arrTest1
        pagePrint.DrawString(line, titleFont, printBrush, leftMargin, topMargin + (2 * lineheight), New StringFormat)

        ' The longitude from cmdAjouter_Click goes on the same line, further right.
        arrTest1 = "Longitude: " & ImpressionLongitude
        yPos = topMargin + (2 * lineheight)
        line = arrTest1
        pagePrint.DrawString(line, printFont, myBrush, leftMargin + 435, yPos, New StringFormat)

        line = "Janvier"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin, topMargin + (6 * lineheight), New StringFormat)
        line = "Février"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 123, topMargin + (6 * lineheight), New StringFormat)
        line = "Mars"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 247, topMargin + (6 * lineheight), New StringFormat)
        line = "Avril"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 369, topMargin + (6 * lineheight), New StringFormat)
        line = "Mai"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 488, topMargin + (6 * lineheight), New StringFormat)
        line = "Juin"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 608, topMargin + (6 * lineheight), New StringFormat)

        yPos = topMargin + ((6) * lineheight)

        For i = 0 To 30          'Le plus petit mois de l'année (Février) compte 29 jours au maximum car Février bissextile en début d'année.

            yPos += 1 * lineheight
            line = CoEqTp(i).mJCorLong
            pagePrint.DrawString(line, printFont, myBrush, leftMargin - 5, yPos, New StringFormat)
            line = CoEqTp(i + 31).mJCorLong
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 118, yPos, New StringFormat)
            line = CoEqTp(i + 62).mJCorLong
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 242, yPos, New StringFormat)
            line = CoEqTp(i + 93).mJCorLong
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 364, yPos, New StringFormat)
            line = CoEqTp(i + 124).mJCorLong
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 483, yPos, New StringFormat)
            line = CoEqTp(i + 155).mJCorLong
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 603, yPos, New StringFormat)

        Next

        line = "Juillet"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin, topMargin + (40 * lineheight), New StringFormat)
        line = "Août"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 123, topMargin + (40 * lineheight), New StringFormat)
        line = "Septembre"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 247, topMargin + (40 * lineheight), New StringFormat)
        line = "Octobre"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 369, topMargin + (40 * lineheight), New StringFormat)
        line = "Novembre"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 488, topMargin + (40 * lineheight), New StringFormat)
        line = "Décembre"
        pagePrint.DrawString(line, largeFont, myBrush, leftMargin + 608, topMargin + (40 * lineheight), New StringFormat)

        yPos = topMargin + ((40) * lineheight)

        ' Reads July to December from indexes 186 to 371.
        For i = 0 To 30          'Le plus petit mois de l'année (Février) compte 29 jours au maximum car Février bissextile en début d'année.

            yPos += 1 * lineheight
            line = CoEqTp(i + 186).mJCorLong
            pagePrint.DrawString(line, printFont, myBrush, leftMargin - 5, yPos, New StringFormat)
            line = CoEqTp(i + 217).mJCorLong
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 118, yPos, New StringFormat)
            line = CoEqTp(i + 248).mJCorLong
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 242, yPos, New StringFormat)
            line = CoEqTp(i + 279).mJCorLong
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 364, yPos, New StringFormat)
            line = CoEqTp(i + 310).mJCorLong
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 483, yPos, New StringFormat)
            line = CoEqTp(i + 341).mJCorLong
            pagePrint.DrawString(line, printFont, myBrush, leftMargin + 603, yPos, New StringFormat)

        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch each time it is called. It has twelve month columns and 31
    ''' rows, and row i holds day i+1 of every month.
    ''' </summary>
    Private Sub GrilleEqt()
        Dim i As Integer
        'Vider le dg avant de le charger avec la méthode ci-dessous.
        With dgEqt
            ' Setting the counts to zero drops all old columns and rows before they are added
            ' again.
            .ColumnCount = 0
            .RowCount = 0
        End With
        'Montre les lignes vides pour recevoir les données.
        With dgEqt
            .ColumnHeadersVisible = True
            ' All columns share the name "1"; only the header text tells them apart.
            .Columns.Add("1", "     Janvier")
            .Columns.Add("1", "     Février")
            .Columns.Add("1", "     Mars")
            .Columns.Add("1", "     Avril")
            .Columns.Add("1", "     Mai")
            .Columns.Add("1", "     Juin")
            .Columns.Add("1", "     Juillet")
            .Columns.Add("1", "     Août")
            .Columns.Add("1", "      Septembre")
            .Columns.Add("1", "        Octobre")
            .Columns.Add("1", "      Novembre")
            .Columns.Add("1", "      Décembre")

            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(128, 255, 128)
        End With

        ' Plain mode reads mJCor for each month's 31-slot block at 31×m + i.
        If flagCalculerEqt Then
            With dgEqt.Rows
                For i = 0 To 30
                    .Add(CoEqTp(i + 0).mJCor, CoEqTp(i + 31).mJCor, CoEqTp(i + 62).mJCor,
                         CoEqTp(i + 93).mJCor, CoEqTp(i + 124).mJCor, CoEqTp(i + 155).mJCor,
                         CoEqTp(i + 186).mJCor, CoEqTp(i + 217).mJCor, CoEqTp(i + 248).mJCor,
                         CoEqTp(i + 279).mJCor, CoEqTp(i + 310).mJCor, CoEqTp(i + 341).mJCor)
                Next
            End With
        End If

        ' Corrected mode reads mJCorLong instead. If neither flag is set, only the empty headers
        ' are shown.
        If flagcalculerCorLong Then
            With dgEqt.Rows
                For i = 0 To 30
                    .Add(CoEqTp(i + 0).mJCorLong, CoEqTp(i + 31).mJCorLong, CoEqTp(i + 62).mJCorLong,
                     CoEqTp(i + 93).mJCorLong, CoEqTp(i + 124).mJCorLong, CoEqTp(i + 155).mJCorLong,
                     CoEqTp(i + 186).mJCorLong, CoEqTp(i + 217).mJCorLong, CoEqTp(i + 248).mJCorLong,
                     CoEqTp(i + 279).mJCorLong, CoEqTp(i + 310).mJCorLong, CoEqTp(i + 341).mJCorLong)
                Next
            End With
        End If

    End Sub
End Class
