''' <summary>
''' Computes, for a chosen day and a longitude east or west, the clock time at which the sun crosses
''' the meridian, and prints a fixed page of instructions for measuring a wall's declination.
''' cmdCalculer_Click first rebuilds the EqTp table through TableauEquationDuTemps and
''' MiseAJourTableauEQT, then validates the inputs. It then looks up the day's correction and the
''' adjacent day's correction. TransRadians turns both into angles and interpolates them by
''' longitude into CorrectionDef. The class fields carry these values between the two methods, so
''' TransRadians must run after the lookup. The East/West label's exact text drives the two
''' direction flags.
''' </summary>
Public Class frmProcédure
    ''' <summary>
    ''' Loop index for the date search in cmdCalculer_Click; MiseAJourTableauEQT declares its own
    ''' local k that hides this field.
    ''' </summary>
    Dim k As Integer
    Dim LongD As String
    Dim LongM As String
    Dim LongS As String
    ''' <summary>
    ''' Lookup key built as day text, a space, then month name, matched against EqTp(k).EqDate.
    ''' </summary>
    Dim DteD As String
    ''' <summary>
    ''' Correction text of the selected day, parsed by TransRadians; it keeps the previous
    ''' calculation's value if no table date matches.
    ''' </summary>
    Dim CorD As String
    Dim CorDRad As Double
    ''' <summary>
    ''' Correction text of the adjacent day: the previous day when east, the next day when west,
    ''' wrapping across the year end.
    ''' </summary>
    Dim CorOut As String
    Dim CorOutRad As Double
    ''' <summary>
    ''' The day's correction moved toward the adjacent day's by the fraction longitude degrees /
    ''' 360, in the same unit as ARad.
    ''' </summary>
    Dim CorrectionDef As Double
    ''' <summary>
    ''' Exactly one flag is set by each branch that assigns them; West is the starting direction set
    ''' on load.
    ''' </summary>
    Dim flagOuestt As Boolean
    Dim flagEstt As Boolean
    ''' <summary>
    ''' Full longitude (degrees + minutes/60 + seconds/3600) multiplied by JP_DDR.
    ''' </summary>
    Dim ARad As Double
    Private Sub frmProcédure_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        flagOuestt = True
        ' Places the form's left edge where its right edge was, shifting it right by its own
        ' width.
        Me.Left = Me.Right
    End Sub
    ''' <summary>
    ''' Prints the instruction page on the printer chosen in the dialog, portrait and without
    ''' colour; any exception from printing is shown in a message box.
    ''' </summary>
    Private Sub cmdImprimeProcédure_Click(sender As Object, e As EventArgs) Handles cmdImprimeProcédure.Click
        Dim x As Integer = System.Drawing.Printing.PrinterUnitConvert.Convert(100, _
            System.Drawing.Printing.PrinterUnit.TenthsOfAMillimeter, System.Drawing.Printing.PrinterUnit.Display)
        Me.pdlImprim.UseEXDialog = True
        ' Cancelling the dialog stops here before any document is created.
        If Me.pdlImprim.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim pd As New System.Drawing.Printing.PrintDocument()
        pd.PrinterSettings = pdlImprim.PrinterSettings
        With pd.DefaultPageSettings
            .Landscape = False
            .Color = False
        End With
        Try
            ' A new document is built on each click, and pd_ImprimeLaPage leaves HasMorePages
            ' False, so exactly one page prints.
            'Se produit quand la page commence à être imprimée et dirige le processus d'impression.
            AddHandler pd.PrintPage, AddressOf pd_ImprimeLaPage
            ': Réellement, seul cette ligne lance l'imprimante
            ' Impression; déclenche la Méthode pd_ImprimeLaPage
            pd.Print()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Sub
    Private Sub cmdCalculer_Click(sender As Object, e As EventArgs) Handles cmdCalculer.Click
        ' The table is rebuilt on every click, before validation, so the lookup below always reads
        ' freshly copied corrections.
        TableauEquationDuTemps()    ', le tableau de l'Eq du Temps est construit ici
        MiseAJourTableauEQT()
        ' The combos show the words "Jour" and "Mois" until a choice is made; either placeholder
        ' blocks the calculation.
        If cmbJours.Text = "Jour" Or cmbMois.Text = "Mois" Then
            MsgBox("Aucune date sélectionée ?", MsgBoxStyle.Critical, "Erreur de sélection") : Exit Sub
        End If

        If cmbJours.Text = "" And cmbMois.Text = "" Then
            MsgBox("Aucune date sélectionée ?", MsgBoxStyle.Critical, "Erreur de sélection") : Exit Sub
        End If

        ' Only impossible day/month pairs are refused here; 29 February passes and is mapped to 28
        ' February further down.
        If cmbJours.Text = "30" And cmbMois.Text = "Février" Then
            MsgBox("Calcul refusé, il n'y a que 28 ou 29 jours en Février.", MsgBoxStyle.Critical, "Erreur de sélection") : Exit Sub
        End If

        If cmbJours.Text = "31" And cmbMois.Text = "Février" Then
            MsgBox("Calcul refusé, il n'y a que 28 ou 29 jours en Février.", MsgBoxStyle.Critical, "Erreur de sélection") : Exit Sub
        End If

        If cmbJours.Text = "31" And cmbMois.Text = "Avril" Then
            MsgBox("Calcul refusé, il n'y a que 30 jours en Avril.", MsgBoxStyle.Critical, "Erreur de sélection") : Exit Sub
        End If

        If cmbJours.Text = "31" And cmbMois.Text = "Juin" Then
            MsgBox("Calcul refusé, il n'y a que 30 jours en Juin.", MsgBoxStyle.Critical, "Erreur de sélection") : Exit Sub
        End If

        If cmbJours.Text = "31" And cmbMois.Text = "Septembre" Then
            MsgBox("Calcul refusé, il n'y a que 30 jours en Septembre.", MsgBoxStyle.Critical, "Erreur de sélection") : Exit Sub
        End If

        If cmbJours.Text = "31" And cmbMois.Text = "Novembre" Then
            MsgBox("Calcul refusé, il n'y a que 30 jours en Novembre.", MsgBoxStyle.Critical, "Erreur de sélection") : Exit Sub
        End If

        If txtDeg.Text = "" Then
            MsgBox("Le champs des degrés longitude est vide.", MsgBoxStyle.Critical, "Erreur de saisie")
            txtDeg.Focus()
            Exit Sub
        End If

        ' Val reads only a leading number, so non-numeric text counts as 0 and passes these range
        ' checks.
        If Val(txtDeg.Text) < 0 Then
            MsgBox("La valeur des degrés longitude doit toujours être positive.", MsgBoxStyle.Critical, "Erreur de saisie")
            txtDeg.Text = ""
            txtDeg.Focus()
            Exit Sub
        End If

        If Val(txtDeg.Text) > 180 Then
            MsgBox("La valeur des degrés longitude est trop grande ( >180°)", MsgBoxStyle.Critical, "Erreur de saisie")
            txtDeg.Text = ""
            txtDeg.Focus()
            Exit Sub
        End If

        ' Minutes and seconds must be under 60; empty fields read as 0.
        If Val(txtMin.Text) >= 60 Then
            MsgBox("La valeur des minutes longitude est trop grande ( >60'' ).", MsgBoxStyle.Critical, "Erreur de saisie")
            txtMin.Text = ""
            txtMin.Focus()
            Exit Sub
        End If

        If Val(txtSec.Text) >= 60 Then
            MsgBox("La valeur des secondes longitude est trop grande ( >60'' ).", MsgBoxStyle.Critical, "Erreur de saisie")
            txtSec.Text = ""
            txtSec.Focus()
            Exit Sub
        End If

        ' These strings must match, space for space, the texts set by lblEstOuest_Click; any other
        ' text leaves the flags as they were.
        If lblEstOuest.Text = " Ouest " Then
            flagEstt = False : flagOuestt = True
        End If
        If lblEstOuest.Text = "   Est   " Then
            flagEstt = True : flagOuestt = False
        End If
        DteD = cmbJours.Text & " " & cmbMois.Text

        ' The lookup never looks for a 29 February key, so that day takes the 28 February
        ' correction.
        If DteD = "29 Février" Then
            DteD = "28 Février"
        End If

        ' Stops at the first matching date; the neighbour index wraps at the year ends, using
        ' EqTp(365) before 01 Janvier and EqTp(1) after 31 Décembre.
        For k = 1 To upEqTp - 1
            If flagEstt = True Then
                If DteD = EqTp(k).EqDate Then
                    ' Without this case k - 1 would be 0 for the first day of the year.
                    If DteD = "01 Janvier" Then
                        CorD = EqTp(k).EqCorrection : CorOut = EqTp(365).EqCorrection : Exit For
                    End If
                    If DteD = "31 Décembre" Then
                        CorD = EqTp(k).EqCorrection : CorOut = EqTp(364).EqCorrection : Exit For
                    End If
                    CorD = EqTp(k).EqCorrection : CorOut = EqTp(k - 1).EqCorrection : Exit For
                End If
            End If

            If flagOuestt = True Then
                If DteD = EqTp(k).EqDate Then
                    If DteD = "01 Janvier" Then
                        ' For 01 Janvier going west, the neighbour is simply the next entry, the
                        ' same as the general case.
                        CorD = EqTp(k).EqCorrection : CorOut = EqTp(k + 1).EqCorrection : Exit For
                    End If
                    If DteD = "31 Décembre" Then
                        CorD = EqTp(k).EqCorrection : CorOut = EqTp(1).EqCorrection : Exit For
                    End If
                    CorD = EqTp(k).EqCorrection : CorOut = EqTp(k + 1).EqCorrection : Exit For
                End If
            End If
        Next
        ' Fills CorrectionDef and ARad from CorD, CorOut and the longitude fields.
        TransRadians()
        ' Catches totals just over the limit that the degrees check lets through, such as 180°
        ' 30', whose degree part alone is not above 180.
        If ARad > 180 * JP_DDR Then
            Tx1 = "La valeur de la longitude est trop grande ( >180°)," : Tx2 = "Le calcul est refusé."
            MsgBox(Tx1 & vbCrLf & Tx2, MsgBoxStyle.Critical, "Erreur de saisie") : Exit Sub
        End If

        If flagEstt = True Then
            ' East subtracts the longitude from JP_Pi and west adds it, before the interpolated
            ' correction is applied; a result at or below zero gets jp_360 added.
            Angle = (JP_Pi - ARad) + CorrectionDef
            If Angle <= 0 Then
                Angle = (JP_Pi - ARad) + CorrectionDef + jp_360
            End If
        End If
        If flagOuestt = True Then
            Angle = (JP_Pi + ARad) + CorrectionDef
        End If

        txtMériCad.BackColor = Color.White
        txtHiver.BackColor = Color.Black
        txtEté.BackColor = Color.Black

        ' After conversion by JP_RDD the angle is split into hours of 15, minutes of 1/4 and
        ' seconds; for 183.7: hours Int(12.247) = 12, remainder 3.7, minutes Int(14.8) = 14,
        ' seconds (222 - 210) × 4 = 48.
        Angle = Angle * JP_RDD
        Tx1 = Int(Angle / 15)
        Tx2 = Format(Int((Angle - Val(Tx1) * 15) * 4), "00")
        ' The tiny addition keeps a value meant to be a whole number, such as 47.9999999, from
        ' being truncated one second short by Int.
        Tx3 = ((Angle - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 1E-08
        Tx4 = Format(Int(Tx3), "00")
        txtMériCad.Text = Tx1 & "h." & Tx2 & "m." & Tx4 & "s."

        ' Below these fixed ARad thresholds, which differ for east and west, the winter and summer
        ' fields show the meridian time plus 1 and plus 2 hours; otherwise they stay black.
        If flagEstt = True And ARad <= 0.14398966 Then
            txtHiver.BackColor = Color.White : txtEté.BackColor = Color.White
            Tx1 = Int(Angle / 15) + 1
            txtHiver.Text = Tx1 & "h." & Tx2 & "m." & Tx4 & "s."
            Tx1 = Int(Angle / 15) + 2
            txtEté.Text = Tx1 & "h." & Tx2 & "m." & Tx4 & "s."
        End If

        If flagOuestt = True And ARad <= 0.09133889 Then
            txtHiver.BackColor = Color.White : txtEté.BackColor = Color.White
            Tx1 = Int(Angle / 15) + 1
            txtHiver.Text = Tx1 & "h." & Tx2 & "m." & Tx4 & "s."
            Tx1 = Int(Angle / 15) + 2
            txtEté.Text = Tx1 & "h." & Tx2 & "m." & Tx4 & "s."
        End If
    End Sub
    ''' <summary>
    ''' Shows FrmDéclimur again before closing this form.
    ''' </summary>
    Private Sub cmdQuitter_Click(sender As Object, e As EventArgs) Handles cmdQuitter.Click
        FrmDéclimur.Show()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Toggles the label between the two exact texts that cmdCalculer_Click tests, and recolours
    ''' it.
    ''' </summary>
    Private Sub lblEstOuest_Click(sender As Object, e As EventArgs) Handles lblEstOuest.Click
        If lblEstOuest.Text = " Ouest " Then
            lblEstOuest.ForeColor = Color.Yellow
            lblEstOuest.Text = "   Est   "
            lblEstOuest.BackColor = Color.Blue
            Label4.Text = "Cliquer sur le bouton bleu pour passer d'Est en Ouest."
            ' Needed: without it the second test would match the text just set and flip the label
            ' straight back.
            Exit Sub
        End If
        If lblEstOuest.Text = "   Est   " Then
            lblEstOuest.ForeColor = Color.Black
            lblEstOuest.Text = " Ouest "
            lblEstOuest.BackColor = Color.Red
            Label4.Text = "Cliquer sur le bouton rouge pour passer d'Ouest en Est."
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' KeyPress fires before the typed character enters the box, so the check sees the text as it
    ''' was before this key.
    ''' </summary>
    Private Sub txtDeg_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDeg.KeyPress
        If Val(txtDeg.Text) > 180 Then
            MsgBox("La valeur des degrés est trop grande ( >180° ).", MsgBoxStyle.Critical, "Erreur de saisie")
            txtDeg.Text = ""
            txtDeg.Focus()
            Exit Sub
        Else
            ' Enter moves on to the minutes box; other keys are left to the text box.
            Keyascii = e.KeyChar
            If Keyascii = vbCr Then txtMin.Focus()
        End If
    End Sub
    Private Sub txtMin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMin.KeyPress
        ' The limit here is above 60, so 60 itself passes and is only refused by the
        ' at-or-above-60 check in cmdCalculer_Click.
        If Val(txtMin.Text) > 60 Then
            MsgBox("La valeur des minutes est trop grande ( >60° ).", MsgBoxStyle.Critical, "Erreur de saisie")
            txtMin.Text = ""
            txtMin.Focus()
            Exit Sub
        Else
            Keyascii = e.KeyChar
            If Keyascii = vbCr Then txtSec.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Parses CorD and CorOut, turns them into angles, interpolates CorrectionDef between them by
    ''' longitude, and scales the longitude into ARad. It relies on both texts having been set by
    ''' the lookup in cmdCalculer_Click.
    ''' </summary>
    Private Sub TransRadians()
        Dim FlagSig As Boolean
        Dim A1 As String = ""
        Dim A2 As String = ""

        ' Six characters hold two minute digits, one separator and two second digits; seven add a
        ' leading sign, shifting every field by one.
        If Len(CorD) = 6 Then
            A1 = Mid(CorD, 1, 2)
            A2 = Mid(CorD, 4, 2)
        End If
        If Len(CorD) = 7 Then
            A1 = Mid(CorD, 1, 3)
            A2 = Mid(CorD, 5, 2)
        End If
        ' Any other length leaves A1 and A2 empty, and both read as 0.
        Tx2 = A1 : Tx3 = A2

        ' The sign is read from the minutes part (as text for "-0", which Val reads as 0) and then
        ' applied to the whole value.
        If Val(Tx2) >= 0 Then
            FlagSig = False
        End If
        If Val(Tx2) < 0 Then
            FlagSig = True
        End If
        If Tx2 = "-0" Then FlagSig = True

        ' Time becomes angle at 15 degrees per hour: a minutes part of -03 with seconds 30 gives
        ' -(0.75 + 0.125) = -0.875 degrees before JP_DDR.
        CorDRad = ((Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60))) * JP_DDR
        If FlagSig = True Then CorDRad = -CorDRad

        '  R.A.Midi + Corr
        If Len(CorOut) = 6 Then
            ' Same parsing and sign handling as for CorD, applied to the adjacent day's
            ' correction.
            A1 = Mid(CorOut, 1, 2)
            A2 = Mid(CorOut, 4, 2)
        End If
        If Len(CorOut) = 7 Then
            A1 = Mid(CorOut, 1, 3)
            A2 = Mid(CorOut, 5, 2)
        End If
        Tx2 = A1 : Tx3 = A2

        If Val(Tx2) >= 0 Then
            FlagSig = False
        End If
        If Val(Tx2) < 0 Then
            FlagSig = True
        End If
        If Tx2 = "-0" Then FlagSig = True

        CorOutRad = ((Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60))) * JP_DDR
        If FlagSig = True Then CorOutRad = -CorOutRad
        LongD = txtDeg.Text : LongM = txtMin.Text : LongS = txtSec.Text
        ' Only the whole degrees of longitude drive the interpolation: corrections 10 and 12 with
        ' 90 degrees give 10 + 2 × 90 / 360 = 10.5.
        CorrectionDef = CorDRad + (((CorOutRad - CorDRad) / 360 * Val(LongD)))
        ARad = ((Val(LongD) + Val(LongM) / 60 + Val(LongS) / 3600)) * JP_DDR
    End Sub
    ''' <summary>
    ''' Copies CoEqTp corrections into EqTp(1..365). The source index l runs ahead of the
    ''' destination, with entries 59 to 61 skipped. From l = 124 on, the write offset grows by one
    ''' at l = 124, 186, 279 and 341. Each such block's first value therefore overwrites the last
    ''' slot the block before it filled.
    ''' </summary>
    Private Sub MiseAJourTableauEQT()

        Dim k As Integer = 1
        Dim l As Integer = 0
        ' Source 0..58 goes to destinations 1..59.
        While l <= 58
            EqTp(k).EqCorrection = CoEqTp(l).Correction
            k += 1 : l += 1
        End While
        ' Source 62..93 goes to destinations 60..91, and source 94..123 goes to 92..121.
        l = 62
        While l <= 93
            EqTp(k).EqCorrection = CoEqTp(l).Correction
            k += 1 : l += 1
        End While

        l = 94 : While l <= 123
            EqTp(k).EqCorrection = CoEqTp(l).Correction
            k += 1 : l += 1
        End While

        l = 124
        While l <= 155
            ' With offset 1, source 124 writes EqTp(121), replacing the value source 123 put
            ' there.
            EqTp(k - 1).EqCorrection = CoEqTp(l).Correction
            k += 1 : l += 1
        End While

        l = 156 : While l <= 185
            EqTp(k - 1).EqCorrection = CoEqTp(l).Correction
            k += 1 : l += 1
        End While

        l = 186 : While l <= 217
            ' Offset 2: source 186 rewrites EqTp(182), the last slot of the previous block.
            EqTp(k - 2).EqCorrection = CoEqTp(l).Correction
            k += 1 : l += 1
        End While

        l = 218 : While l <= 248
            EqTp(k - 2).EqCorrection = CoEqTp(l).Correction
            k += 1 : l += 1
        End While

        l = 249 : While l <= 278
            EqTp(k - 2).EqCorrection = CoEqTp(l).Correction
            k += 1 : l += 1
        End While

        l = 279 : While l <= 310
            ' Offset 3: source 279 rewrites EqTp(274).
            EqTp(k - 3).EqCorrection = CoEqTp(l).Correction
            k += 1 : l += 1
        End While

        l = 311 : While l <= 340
            EqTp(k - 3).EqCorrection = CoEqTp(l).Correction
            k += 1 : l += 1
        End While

        l = 341 : While l <= 371
            ' Offset 4: source 341..371 writes EqTp(335..365), the final slot used by the east
            ' lookup.
            EqTp(k - 4).EqCorrection = CoEqTp(l).Correction
            k += 1 : l += 1
        End While

    End Sub
    ''' <summary>
    ''' Draws the whole instruction page at fixed positions from the top-left margin corner.
    ''' </summary>
    Private Sub pd_ImprimeLaPage(ByVal sender As Object, _
    ByVal ev As Drawing.Printing.PrintPageEventArgs)
        Dim gc As Graphics = ev.Graphics
        Dim lm As Single = ev.MarginBounds.Left
        Dim tm As Single = ev.MarginBounds.Top
        Dim vstr As String = Nothing
        ' Créer les polices d'imprimerie.
        Dim fBig As New Drawing.Font("Arial", 10, FontStyle.Bold)
        Dim fBold As New Drawing.Font("Arial", 8, FontStyle.Bold)
        Dim fReg As New Drawing.Font("Arial", 8)
        ' Every line's vertical position is a whole multiple of this height from the top margin,
        ' so gaps in the multiples leave blank lines.
        Dim fLineHeight As Single = fReg.GetHeight(gc)
        '  Définir la hauteur du caractère
        Dim bBrushB As New SolidBrush(Color.Black)
        Dim bBrushR As New SolidBrush(Color.Blue)
        'Imprime la page
        vstr = "Procédure pour calculer la déclinaison d'un mur."
        ' The horizontal offsets added to lm are fixed values in the page's drawing units, set so
        ' that text drawn after a bold heading on the same line follows it.
        gc.DrawString(vstr, fBig, bBrushB, lm + 150, tm, New StringFormat)
        vstr = "La DECLINAISON gnomonique "
        gc.DrawString(vstr, fBold, bBrushR, lm, tm + 3 * fLineHeight, New StringFormat)
        vstr = "est l'angle formé par le méridien en direction de MIDI et la perpendiculaire à la table d'un cadran"
        gc.DrawString(vstr, fReg, bBrushB, lm + 168, tm + 3 * fLineHeight, New StringFormat)

        vstr = "vertical. Cet angle varie de 0° à + 180° vers l'OUEST et de 0° à - 180° vers l'EST."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 4 * fLineHeight, New StringFormat)

        vstr = "L'utilisateur ne doit entrer que des valeurs positives, le signe algébrique est affecté automatiquement par le programme."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 5 * fLineHeight, New StringFormat)

        vstr = "La méthode consiste à tracer la méridienne avec un maximum de précision."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 7 * fLineHeight, New StringFormat)

        vstr = "La précision diminue quand le soleil remonte vers le solstice d'été. La meilleure période se situe entre les solstices et"
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 8 * fLineHeight, New StringFormat)

        vstr = "l'équinoxe +1 mois au printemps et - 1 mois en automne."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 9 * fLineHeight, New StringFormat)

        vstr = "Choisir une journée sans vent."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 10 * fLineHeight, New StringFormat)
        vstr = "Calculer l'heure de passage du soleil au méridien pour le jour de la mesure."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 11 * fLineHeight, New StringFormat)
        vstr = "Règler sa montre avec [ Utilitaires --> Horloge ] ou utiliser le site internet:"
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 12 * fLineHeight, New StringFormat)
        vstr = "time.is"
        gc.DrawString(vstr, fReg, bBrushR, lm + 365, tm + 12 * fLineHeight, New StringFormat)

        vstr = "Mise en œuvre"
        gc.DrawString(vstr, fBold, bBrushR, lm, tm + 14 * fLineHeight, New StringFormat)
        vstr = "(se reporter au graphique de la feuille < Déclinaison d'un mur >)."
        gc.DrawString(vstr, fReg, bBrushR, lm + 82, tm + 14 * fLineHeight, New StringFormat)

        vstr = "Découper une feuille de contreplaqué ( 1.50m par 0.70m )."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 15 * fLineHeight, New StringFormat)

        vstr = "Appliquer le côté long contre le mur et niveler la feuille au niveau de maçon avec des cales, puis mettre des poids de plusieurs"
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 16 * fLineHeight, New StringFormat)
        vstr = "kilos pour la fixer au sol."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 17 * fLineHeight, New StringFormat)

        vstr = "Avec une règle de maçon en aluminium bien ajustée contre le mur, tracer une droite sur le contreplaqué et enlever la règle."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 18 * fLineHeight, New StringFormat)

        vstr = "Suspendre un fil à plomb dans un liquide ( visqueux de préférence ) ou fixer un grand niveau de maçon bien vertical ( scotché"
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 19 * fLineHeight, New StringFormat)
        vstr = "à un parpaing par exemple )."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 20 * fLineHeight, New StringFormat)

        vstr = "A l'instant de l'heure légale ( pour la France ), tracer 2 points sur l'ombre du fil à plomb ou du bord du niveau de maçon."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 21 * fLineHeight, New StringFormat)
        vstr = "Prolonger ces 2 points jusqu'à la droite parallèle au mur pour obtenir le point < A >."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 22 * fLineHeight, New StringFormat)

        vstr = "A ce stade on peut démonter le dispositif et finir le dessin et les mesures dans un endroit confortable."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 23 * fLineHeight, New StringFormat)
        vstr = "A partir du point < A >, avec une règle de mécanicien ou un double-mètre, reporter 3 longueurs d'environ 0.500m puis construire"
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 24 * fLineHeight, New StringFormat)
        vstr = "les triangles, mesurer les côtés avec précision ( 1/10 de mm ) et entrer les valeurs sur la feuille < Déclinaison d'un mur >."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 25 * fLineHeight, New StringFormat)
        vstr = "Il est recommandé de faire 1 ou 2 autres mesures à plusieurs jours d'intervalle. Dans ce cas, ne pas oublier de recalculer le"
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 26 * fLineHeight, New StringFormat)
        vstr = "passage du soleil au méridien à chaque fois."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 27 * fLineHeight, New StringFormat)

        vstr = "Pour plus de précision, il faut remplacer le fil à plomb ou le niveau de maçon par un théodolite bien règlé et viser le soleil"
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 28 * fLineHeight, New StringFormat)
        vstr = "en prenant les précautions d'usage ( filtre solaire et oculaire coudé ) ou projeter l'image du soleil sur un papier blanc."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 29 * fLineHeight, New StringFormat)
        vstr = "L'utilisation d'un théodolite est praticable toute l'année."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 30 * fLineHeight, New StringFormat)

        vstr = "NB: cette méthode est utilisable entre 80° OUEST et 80° EST de déclinaison. De 80° à 180° OUEST ou EST sur une construction"
        gc.DrawString(vstr, fReg, bBrushR, lm, tm + 32 * fLineHeight, New StringFormat)
        vstr = "       moderne et parfaitement rectangulaire on choisira la façade exposée au MIDI pour faire les mesures et on additionnera"
        gc.DrawString(vstr, fReg, bBrushR, lm, tm + 33 * fLineHeight, New StringFormat)
        vstr = "       ou soustraira 90° ou 180 °pour la façade qui portera le cadran."
        gc.DrawString(vstr, fReg, bBrushR, lm, tm + 34 * fLineHeight, New StringFormat)

        vstr = "Autres méthodes."
        gc.DrawString(vstr, fBold, bBrushR, lm, tm + 36 * fLineHeight, New StringFormat)
        vstr = "Voir le site de la COMMISSION DES CADRANS SOLAIRES de la SAF:"
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 37 * fLineHeight, New StringFormat)
        vstr = "       https://ccs.saf-astronomie.fr/les-50-ans-de-la-ccs-1972-2022/"
        gc.DrawString(vstr, fReg, bBrushR, lm, tm + 38 * fLineHeight, New StringFormat)

        vstr = "5 Guides sur les cadrans solaires > ORIENTATION d'un CADRAN et DECLINAISON GNOMONIQUE,"
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 39 * fLineHeight, New StringFormat)
        vstr = "pour déterminer par différentes méthodes, l'orientation d'un cadran solaire, le calculer et l'installer."
        gc.DrawString(vstr, fReg, bBrushB, lm, tm + 40 * fLineHeight, New StringFormat)

    End Sub

End Class
