''' <summary>
''' Converts an angle typed in one unit (degrees-minutes-seconds, degrees with decimal minutes,
''' decimal degrees, grads, radians or hours-minutes-seconds) into any of the others, driven
''' entirely by the six unit buttons. flagCalcul holds a three-step state. At 0 no unit is chosen,
''' so a click picks the input unit and lays out the text boxes. At 1 input is awaited, so the next
''' click runs TestValeur and, if it passes, TransfoRadians, which stores the angle in ARad and sets
''' flagCalcul to 2. At 2 each click redraws ARad in the clicked unit through FormaAngles, and
''' cmdEffacer returns everything to 0.
''' </summary>
Public Class frmTransfoAngulaires

    ''' <summary>
    ''' Starts in state 0 with validation marked as passing, so nothing blocks input until a unit is
    ''' chosen.
    ''' </summary>
    Private Sub frmTransfoAngulaires_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterToScreen()
        flagCalcul = 0
        flagTestvaleur = True

    End Sub

#Region "Affections"
    ''' <summary>
    ''' Unit flags: each click handler sets its own flag to True and the other five to False, and
    ''' cmdEffacer clears all six, so at most one is True. That one picks the branch in TestValeur,
    ''' TransfoRadians and FormaAngles.
    ''' </summary>
    Dim flagDms As Boolean
    Dim flagDm As Boolean
    Dim flagDd As Boolean
    Dim flagGr As Boolean
    Dim flagRa As Boolean
    Dim flagHms As Boolean
    ''' <summary>
    ''' 0 means no unit chosen, 1 means input awaited in the chosen unit, 2 means ARad holds a
    ''' converted angle ready for display.
    ''' </summary>
    Dim flagCalcul As Integer
    ''' <summary>
    ''' Result of the latest TestValeur call; the click and KeyPress handlers read it right after
    ''' calling TestValeur.
    ''' </summary>
    Dim flagTestvaleur As Boolean
    ''' <summary>
    ''' Angle in radians, kept while flagCalcul stays 2, so several display clicks in a row reuse
    ''' the same value without converting again.
    ''' </summary>
    Dim ARad As Double
    Dim Texte As String
    ''' <summary>
    ''' Scratch value for the rounded seconds or the fractional part written by FormaAngles.
    ''' </summary>
    Dim tempo As Double
#End Region
#Region "Evènements"
    ''' <summary>
    ''' The six unit handlers share one pattern with different layouts: in state 0 the clicked unit
    ''' becomes the input unit, otherwise the input is converted if needed and ARad is shown in the
    ''' clicked unit.
    ''' </summary>
    Private Sub cmdDms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDms.Click
        ' State 0: degrees, minutes and seconds become the input unit, laid out as three boxes
        ' with symbol labels.
        If flagCalcul = 0 Then
            'le calcul ou la formation d'angles a dèjà été fait. RAZ des proprietes.
            flagDm = False
            flagDd = False
            flagGr = False
            flagRa = False
            flagHms = False

            cmdDms.BackColor = Color.Gray
            cmdDm.BackColor = Color.Silver
            cmdDd.BackColor = Color.Silver
            cmdGr.BackColor = Color.Silver
            cmdRa.BackColor = Color.Silver
            cmdHms.BackColor = Color.Silver
            txtA0.Enabled = True
            txtA0.Visible = True
            txtA0.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
            txtA1.Enabled = True
            txtA1.Visible = True
            txtA1.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
            txtA2.Enabled = True
            txtA2.Visible = True
            txtA2.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
            ' Entry limits allow up to 3 digits of degrees and 2 each of minutes and seconds;
            ' TestValeur still enforces the numeric ranges.
            txtA0.Left = 12 : txtA0.Width = 66 : txtA0.MaxLength = 3
            txtA1.Left = 78 : txtA1.Width = 53 : txtA1.MaxLength = 2
            txtA2.Left = 131 : txtA2.Width = 53 : txtA2.MaxLength = 2
            lblA0.Left = 40 : lblA0.Text = "°" : lblA0.Visible = True
            lblA1.Left = 98 : lblA1.Text = "'" : lblA1.Visible = True
            lblA2.Left = 150 : lblA2.Text = "''" : lblA2.Visible = True
            txtA0.Focus()
            flagDms = True
            flagCalcul = 1 'On affiche un type d'angles a transformer.
            ' The red label marks the input unit and stays red through later displays, since only
            ' cmdEffacer resets it.
            lbl6.BackColor = Color.Red

        Else
            ' State 1: on a failed check Exit Sub leaves flagCalcul at 1, so the user can correct
            ' and click again. On success TransfoRadians moves to state 2, so the block below also
            ' runs in this same click and shows the result at once.
            If flagCalcul = 1 Then
                TestValeur()
                If flagTestvaleur = True Then TransfoRadians() Else If flagTestvaleur = False Then Exit Sub
            End If
            ' State 2: no reconversion happens here, so text edited after a display has no effect
            ' until cmdEffacer restarts at state 0.
            If flagCalcul = 2 Then 'Le calcul en radian est fait, on passe au calcul du nouvel angle transformé.
                flagDms = True
                flagDm = False
                flagDd = False
                flagGr = False
                flagRa = False
                flagHms = False

                cmdDms.BackColor = Color.Gray
                cmdDm.BackColor = Color.Silver
                cmdDd.BackColor = Color.Silver
                cmdGr.BackColor = Color.Silver
                cmdRa.BackColor = Color.Silver
                cmdHms.BackColor = Color.Silver
                txtA0.Enabled = True
                txtA0.Visible = True
                txtA0.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
                txtA1.Enabled = True
                txtA1.Visible = True
                txtA1.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
                txtA2.Enabled = True
                txtA2.Visible = True
                txtA2.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
                ' Wider limits than the entry layout leave room for the symbol FormaAngles
                ' appends, as in "360°", "59'" and "59''".
                txtA0.Left = 12 : txtA0.Width = 66 : txtA0.MaxLength = 4
                txtA1.Left = 78 : txtA1.Width = 53 : txtA1.MaxLength = 3
                txtA2.Left = 131 : txtA2.Width = 53 : txtA2.MaxLength = 4
                ' Labels are hidden because the symbols are now part of the box text.
                lblA0.Visible = False
                lblA1.Visible = False
                lblA2.Visible = False
                FormaAngles()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as cmdDms_Click, for degrees with decimal minutes in two boxes.
    ''' </summary>
    Private Sub cmdDm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDm.Click
        If flagCalcul = 0 Then
            'le calcul ou la formation d'angles a dèjà été fait. RAZ des proprietes.
            flagDms = False
            flagDd = False
            flagGr = False
            flagRa = False
            flagHms = False

            cmdDms.BackColor = Color.Silver
            cmdDm.BackColor = Color.Gray
            cmdDd.BackColor = Color.Silver
            cmdGr.BackColor = Color.Silver
            cmdRa.BackColor = Color.Silver
            cmdHms.BackColor = Color.Silver
            txtA0.Enabled = True
            txtA0.Visible = True
            txtA0.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
            txtA1.Enabled = True
            txtA1.Visible = True
            txtA1.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
            txtA2.Enabled = False
            txtA2.Visible = False
            txtA0.Left = 12 : txtA0.Width = 66 : txtA0.MaxLength = 4
            ' The minutes box is widened to 12 characters to take a decimal value such as 30.5.
            txtA1.Left = 78 : txtA1.Width = 106 : txtA1.MaxLength = 12
            lblA0.Left = 39 : lblA0.Text = "°" : lblA0.Visible = True
            lblA1.Left = 118 : lblA1.Text = "', ..." : lblA1.Visible = True
            lblA2.Visible = False
            txtA0.Focus()
            txtA0.Focus()
            flagDm = True
            flagCalcul = 1 'On affiche un type d'angles a transformer.
            lbl7.BackColor = Color.Red
        Else
            If flagCalcul = 1 Then
                TestValeur()
                If flagTestvaleur = True Then TransfoRadians() Else If flagTestvaleur = False Then Exit Sub
            End If
            ' Display layout: txtA2 stays hidden because FormaAngles writes the minutes and their
            ' decimals into txtA1 only.
            If flagCalcul = 2 Then 'Le calcul en radian est fait, on passe au calcul du nouvel angle transformé.
                flagDm = True
                flagDms = False
                flagDd = False
                flagGr = False
                flagRa = False
                flagHms = False

                cmdDms.BackColor = Color.Silver
                cmdDm.BackColor = Color.Gray
                cmdDd.BackColor = Color.Silver
                cmdGr.BackColor = Color.Silver
                cmdRa.BackColor = Color.Silver
                cmdHms.BackColor = Color.Silver
                txtA0.Enabled = True
                txtA0.Visible = True
                txtA0.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
                txtA1.Enabled = True
                txtA1.Visible = True
                txtA1.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
                txtA2.Enabled = False
                txtA2.Visible = False
                txtA0.Left = 12 : txtA0.Width = 66 : txtA0.MaxLength = 4
                txtA1.Left = 77 : txtA1.Width = 94 : txtA1.MaxLength = 12
                lblA0.Visible = False
                lblA1.Visible = False
                lblA2.Visible = False
                FormaAngles()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same pattern, for decimal degrees in a single 16-character box.
    ''' </summary>
    Private Sub cmdDd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDd.Click
        If flagCalcul = 0 Then
            'le calcul ou la formation d'angles a dèjà été fait. RAZ des proprietes.
            flagDms = False
            flagDm = False
            flagGr = False
            flagRa = False
            flagHms = False

            cmdDms.BackColor = Color.Silver
            cmdDm.BackColor = Color.Silver
            cmdDd.BackColor = Color.Gray
            cmdRa.BackColor = Color.Silver
            cmdGr.BackColor = Color.Silver
            cmdHms.BackColor = Color.Silver

            txtA0.Enabled = True : txtA0.Visible = True
            txtA1.Enabled = False : txtA1.Visible = False
            txtA2.Enabled = False : txtA2.Visible = False
            txtA0.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
            txtA0.Left = 12 : txtA0.Width = 172 : txtA0.MaxLength = 16
            lblA0.Left = 85 : lblA0.Text = "°, ..." : lblA0.Visible = True
            lblA1.Visible = False
            lblA2.Visible = False
            txtA0.Focus()
            flagDd = True

            flagCalcul = 1 'On affiche un type d'angles a transformer.
            lbl8.BackColor = Color.Red
        Else
            If flagCalcul = 1 Then
                TestValeur()
                If flagTestvaleur = True Then TransfoRadians() Else If flagTestvaleur = False Then Exit Sub
            End If
            If flagCalcul = 2 Then 'Le calcul en radian est fait, on passe au calcul du nouvel angle transformé.
                flagDd = True
                flagDms = False
                flagDm = False
                flagGr = False
                flagRa = False
                flagHms = False

                cmdDms.BackColor = Color.Silver
                cmdDm.BackColor = Color.Silver
                cmdDd.BackColor = Color.Gray
                cmdRa.BackColor = Color.Silver
                cmdGr.BackColor = Color.Silver
                cmdHms.BackColor = Color.Silver
                txtA0.Enabled = True
                txtA0.Visible = True
                txtA1.Enabled = False
                txtA1.Visible = False
                txtA2.Enabled = False
                txtA2.Visible = False
                txtA0.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
                txtA0.Left = 12 : txtA0.Width = 172 : txtA0.MaxLength = 16
                lblA0.Visible = False
                lblA1.Visible = False
                lblA2.Visible = False
                FormaAngles()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, for radians typed into a single box.
    ''' </summary>
    Private Sub cmdRa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRa.Click
        If flagCalcul = 0 Then
            'le calcul ou la formation d'angles a déjà été fait. RAZ des proprietes.
            flagDms = False
            flagDm = False
            flagDd = False
            flagGr = False
            flagHms = False

            cmdDms.BackColor = Color.Silver
            cmdDm.BackColor = Color.Silver
            cmdDd.BackColor = Color.Silver
            cmdGr.BackColor = Color.Silver
            cmdRa.BackColor = Color.Gray
            cmdHms.BackColor = Color.Silver
            txtA0.Enabled = True
            txtA0.Visible = True
            txtA0.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
            txtA1.Enabled = False
            txtA1.Visible = False
            txtA2.Enabled = False
            txtA2.Visible = False
            txtA0.Left = 12 : txtA0.Width = 172 : txtA0.MaxLength = 16
            txtA0.Focus()
            flagRa = True
            flagCalcul = 1 'On affiche un type d'angles a transformer.
            lbl9.BackColor = Color.Red
        Else
            If flagCalcul = 1 Then
                TestValeur()
                If flagTestvaleur = True Then TransfoRadians() Else If flagTestvaleur = False Then Exit Sub
            End If
            If flagCalcul = 2 Then 'Le calcul en radian est fait, on passe au calcul du nouvel angle transformé.
                flagRa = True
                flagDms = False
                flagDm = False
                flagDd = False
                flagGr = False
                flagHms = False

                cmdDms.BackColor = Color.Silver
                cmdDm.BackColor = Color.Silver
                cmdDd.BackColor = Color.Silver
                cmdGr.BackColor = Color.Silver
                cmdRa.BackColor = Color.Gray
                cmdHms.BackColor = Color.Silver
                txtA0.Enabled = True
                txtA0.Visible = True
                txtA0.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
                txtA1.Enabled = False
                txtA1.Visible = False
                txtA2.Enabled = False
                txtA2.Visible = False
                txtA0.Left = 12 : txtA0.Width = 172 : txtA0.MaxLength = 16
                ' The radian display is the only one that focuses txtA0 first; FormaAngles then
                ' moves focus on to cmdEffacer.
                txtA0.Focus()
                lblA0.Visible = False
                lblA1.Visible = False
                lblA2.Visible = False
                FormaAngles()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same pattern, for grads in a single box.
    ''' </summary>
    Private Sub cmdGr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGr.Click
        If flagCalcul = 0 Then
            'le calcul ou la formation d'angles a déjà été fait. RAZ des proprietes.
            flagDms = False
            flagDm = False
            flagDd = False
            flagRa = False
            flagHms = False

            cmdDms.BackColor = Color.Silver
            cmdDm.BackColor = Color.Silver
            cmdDd.BackColor = Color.Silver
            cmdGr.BackColor = Color.Gray
            cmdRa.BackColor = Color.Silver
            cmdHms.BackColor = Color.Silver
            txtA0.Enabled = True
            txtA0.Visible = True
            txtA0.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
            txtA1.Enabled = False
            txtA1.Visible = False
            txtA2.Enabled = False
            txtA2.Visible = False
            txtA0.Left = 12 : txtA0.Width = 172 : txtA0.MaxLength = 16
            txtA0.Focus()
            flagGr = True
            flagCalcul = 1 'On affiche un type d'angles a transformer.
            lbl10.BackColor = Color.Red
        Else
            If flagCalcul = 1 Then
                TestValeur()
                If flagTestvaleur = True Then TransfoRadians() Else If flagTestvaleur = False Then Exit Sub
            End If
            If flagCalcul = 2 Then 'Le calcul en radian est fait, on passe au calcul du nouvel angle transformé.
                flagGr = True
                flagDms = False
                flagDm = False
                flagDd = False
                flagRa = False
                flagHms = False

                cmdDms.BackColor = Color.Silver
                cmdDm.BackColor = Color.Silver
                cmdDd.BackColor = Color.Silver
                cmdGr.BackColor = Color.Gray
                cmdRa.BackColor = Color.Silver
                cmdHms.BackColor = Color.Silver
                txtA0.Enabled = True
                txtA0.Visible = True
                txtA0.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
                txtA1.Enabled = False
                txtA1.Visible = False
                txtA2.Enabled = False
                txtA2.Visible = False
                txtA0.Left = 12 : txtA0.Width = 172 : txtA0.MaxLength = 16
                lblA0.Visible = False
                lblA1.Visible = False
                lblA2.Visible = False
                FormaAngles()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same pattern, for hours, minutes and seconds of time in three 2-digit boxes.
    ''' </summary>
    Private Sub cmdHms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHms.Click
        If flagCalcul = 0 Then
            'le calcul ou la formation d'angles a déjà été fait. RAZ des proprietes.
            flagDms = False
            flagDm = False
            flagDd = False
            flagGr = False
            flagRa = False
            cmdDms.BackColor = Color.Silver
            cmdDm.BackColor = Color.Silver
            cmdDd.BackColor = Color.Silver
            cmdGr.BackColor = Color.Silver
            cmdRa.BackColor = Color.Silver
            cmdHms.BackColor = Color.Gray
            txtA0.Enabled = True
            txtA0.Visible = True
            txtA0.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
            txtA1.Enabled = True
            txtA1.Visible = True
            txtA1.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
            txtA2.Enabled = True
            txtA2.Visible = True
            txtA2.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
            txtA0.Left = 12 : txtA0.Width = 57 : txtA0.MaxLength = 2
            txtA1.Left = 69 : txtA1.Width = 57 : txtA1.MaxLength = 2
            txtA2.Left = 126 : txtA2.Width = 57 : txtA2.MaxLength = 2
            lblA0.Left = 30 : lblA0.Text = "h." : lblA0.Visible = True
            lblA1.Left = 90 : lblA1.Text = "m." : lblA1.Visible = True
            lblA2.Left = 147 : lblA2.Text = "s." : lblA2.Visible = True
            txtA0.Focus()
            txtA0.Focus()
            flagHms = True
            flagCalcul = 1 'On affiche un type d'angles a transformer.
            lbl11.BackColor = Color.Red
        Else
            If flagCalcul = 1 Then
                TestValeur()
                If flagTestvaleur = True Then TransfoRadians() Else If flagTestvaleur = False Then Exit Sub
            End If
            If flagCalcul = 2 Then 'Le calcul en radian est fait, on passe au calcul du nouvel angle transformé.
                flagHms = True
                flagDms = False
                flagDm = False
                flagDd = False
                flagGr = False
                flagRa = False
                cmdDms.BackColor = Color.Silver
                cmdDm.BackColor = Color.Silver
                cmdDd.BackColor = Color.Silver
                cmdGr.BackColor = Color.Silver
                cmdRa.BackColor = Color.Silver
                cmdHms.BackColor = Color.Gray
                txtA0.Enabled = True
                txtA0.Visible = True
                txtA0.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
                txtA1.Enabled = True
                txtA1.Visible = True
                txtA1.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
                txtA2.Enabled = True
                txtA2.Visible = True
                txtA2.BackColor = Color.FromArgb(&HE0, &HE0, &HE0)
                ' Display limits are wider than the 2-digit entry limits because the formatted
                ' text carries the "h.", "m." and "s." suffixes.
                txtA0.Left = 12 : txtA0.Width = 57 : txtA0.MaxLength = 3
                txtA1.Left = 69 : txtA1.Width = 57 : txtA1.MaxLength = 3
                txtA2.Left = 126 : txtA2.Width = 57 : txtA2.MaxLength = 4
                lblA0.Visible = False
                lblA1.Visible = False
                lblA2.Visible = False
                FormaAngles()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the form to state 0. Boxes are cleared and given a black background, unlike the
    ''' light grey used once a unit is chosen, and all button and marker colours and unit flags are
    ''' reset.
    ''' </summary>
    Private Sub cmdEffacer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEffacer.Click
        txtA0.Text = "" : txtA0.Left = 12 : txtA0.Width = 28 : txtA0.MaxLength = 4
        txtA0.BackColor = Color.Black

        txtA0.Enabled = True : txtA0.Visible = True
        txtA1.Text = "" : txtA1.Left = 35 : txtA1.Width = 28 : txtA1.MaxLength = 3
        txtA1.BackColor = Color.Black

        txtA1.Enabled = True : txtA1.Visible = True
        txtA2.Text = "" : txtA2.Left = 55 : txtA2.Width = 127 : txtA2.MaxLength = 12
        txtA2.BackColor = Color.Black

        txtA2.Enabled = True : txtA2.Visible = True
        lblA0.Visible = False
        lblA1.Visible = False
        lblA2.Visible = False
        cmdDms.BackColor = Color.Silver
        cmdDm.BackColor = Color.Silver
        cmdDd.BackColor = Color.Silver
        cmdGr.BackColor = Color.Silver
        cmdRa.BackColor = Color.Silver
        cmdHms.BackColor = Color.Silver
        lbl6.BackColor = Color.Silver
        lbl7.BackColor = Color.Silver
        lbl8.BackColor = Color.Silver
        lbl9.BackColor = Color.Silver
        lbl10.BackColor = Color.Silver
        lbl11.BackColor = Color.Silver
        flagDms = False : flagDm = False : flagDd = False : flagRa = False : flagGr = False : flagHms = False
        ' Back in state 0, the next unit click starts a new conversion. ARad is left untouched but
        ' is always overwritten before it is shown again.
        flagCalcul = 0
    End Sub

    ''' <summary>
    ''' Re-enables frmParamCadran before closing this form.
    ''' </summary>
    Private Sub cmdQuitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuitter.Click
        frmParamCadran.Enabled = True
        ActiveForm.Close()
    End Sub
    ''' <summary>
    ''' Clicking into the minutes or seconds box validates every field of the chosen unit, so an
    ''' out-of-range earlier value is reported as the user moves on.
    ''' </summary>
    Private Sub txtA1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtA1.Click
        TestValeur()
    End Sub
    Private Sub txtA2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtA2.Click
        TestValeur()
    End Sub
#End Region
#Region "Procedures publiques"
    ''' <summary>
    ''' Checks the boxes of the selected unit in a fixed order and stops at the first failure: it
    ''' shows a message, clears the offending field or fields, focuses the first cleared box and
    ''' sets flagTestvaleur to False. Val reads leading digits and gives 0 for empty text, so blank
    ''' fields pass. With no unit flag set, nothing is checked and the result stays True.
    ''' </summary>
    Public Sub TestValeur()
        flagTestvaleur = True
        If flagDms = True Then
            ' Order is seconds, minutes, degrees, then total. The limits are inclusive, so 60
            ' seconds or 360 degrees alone are accepted.
            If Val(txtA2.Text) > 60 Then
                MsgBox("La valeur des secondes est trop grande ( >60'' ).", MsgBoxStyle.Critical, "Erreur de saisie")
                flagTestvaleur = False
                txtA2.Text = ""
                txtA2.Focus()
                Exit Sub
            Else : If Val(txtA1.Text) > 60 Then
                    MsgBox("La valeur des minutes est trop grande ( >60' ).", MsgBoxStyle.Critical, "Erreur de saisie")
                    flagTestvaleur = False
                    txtA1.Text = ""
                    txtA1.Focus()
                    Exit Sub
                Else : If Val(txtA0.Text) > 360 Then
                        MsgBox("la valeur en degrés est trop grande ( >360° ).", MsgBoxStyle.Critical, "Erreur de saisie")
                        flagTestvaleur = False
                        txtA0.Text = ""
                        txtA0.Focus()
                        Exit Sub
                    Else : If Val(txtA0.Text) * 3600 + Val(txtA1.Text) * 60 + Val(txtA2.Text) > 1296000 Then
                            MsgBox("La valeur totale des saisies est plus grande que ( 360° ).", MsgBoxStyle.Critical, "Erreur de saisie")
                            txtA0.Text = ""
                            txtA1.Text = ""
                            txtA2.Text = ""
                            txtA0.Focus()
                            flagTestvaleur = False
                            Exit Sub
                        End If
                    End If
                End If
            End If
        ElseIf flagDm = True Then
            ' Degrees are checked before minutes here, the reverse of the DMS order.
            If Val(txtA0.Text) > 360 Then
                MsgBox("La valeur des degrés est trop grande ( 360° ).", MsgBoxStyle.Critical, "Erreur de saisie")
                txtA0.Text = ""
                txtA0.Focus()
                flagTestvaleur = False
                Exit Sub
            Else : If Val(txtA1.Text) > 60 Then
                    MsgBox("La valeur des minutes est trop grande ( >60' ).", MsgBoxStyle.Critical, "Erreur de saisie")
                    flagTestvaleur = False
                    txtA1.Text = ""
                    txtA1.Focus()
                    Exit Sub
                Else : If Val(txtA0.Text) * 60 + Val(txtA1.Text) > 21600 Then
                        MsgBox("La valeur totale des saisies est plus grande que ( 360° ).", MsgBoxStyle.Critical, "Erreur de saisie")
                        txtA0.Text = ""
                        txtA1.Text = ""
                        txtA0.Focus()
                        flagTestvaleur = False
                        Exit Sub
                    End If
                End If
            End If
        ElseIf flagDd = True Then
            ' Decimal degrees need only the single upper bound.
            If Val(txtA0.Text) > 360 Then
                MsgBox("La valeur des degrés est trop grande ( >360° ).", MsgBoxStyle.Critical, "Erreur de saisie")
                flagTestvaleur = False
                txtA0.Text = ""
                txtA0.Focus()
                Exit Sub
            End If
        ElseIf flagGr = True Then
            ' 400 grads is the upper bound for the grad box.
            If Val(txtA0.Text) > 400 Then
                MsgBox("La valeur des grades est trop grande ( >400 ).", MsgBoxStyle.Critical, "Erreur de saisie")
                flagTestvaleur = False
                txtA0.Text = ""
                txtA0.Focus()
                Exit Sub
            End If
        ElseIf flagHms = True Then
            ' Order is minutes, seconds, hours, then total.
            If Val(txtA1.Text) > 60 Then
                MsgBox("La valeur des minutes est trop grande ( >60' ).", MsgBoxStyle.Critical, "Erreur de saisie")
                flagTestvaleur = False
                txtA1.Text = ""
                txtA1.Focus()
                Exit Sub
            ElseIf Val(txtA2.Text) > 60 Then
                MsgBox("La valeur des secondes est trop grande ( >60'' ).", MsgBoxStyle.Critical, "Erreur de saisie")
                flagTestvaleur = False
                txtA2.Text = ""
                txtA2.Focus()
                Exit Sub
            Else : If Val(txtA0.Text) > 24 Then
                    MsgBox("La valeur des heures est trop grande ( >24 ).", MsgBoxStyle.Critical, "Erreur de saisie")
                    flagTestvaleur = False
                    txtA0.Text = ""
                    txtA0.Focus()
                    Exit Sub
                Else : If Val(txtA0.Text) * 54000 + Val(txtA1.Text) * 900 + Val(txtA2.Text) * 15 > 1296000 Then
                        MsgBox("La valeur totale des saisies est plus grande que ( 24 heures ).", MsgBoxStyle.Critical, "Erreur de saisie")
                        txtA0.Text = ""
                        txtA1.Text = ""
                        txtA2.Text = ""
                        txtA0.Focus()
                        flagTestvaleur = False
                        Exit Sub
                    End If
                End If

            End If
        ElseIf flagRa = True Then
            ' The radian value is compared with jp_360, the bound the message reports as 2 × Pi.
            If Val(txtA0.Text) > jp_360 Then
                MsgBox("La valeur en radians est trop grande ( >(2 x Pi)).", MsgBoxStyle.Critical, "Erreur de saisie")
                flagTestvaleur = False
                txtA0.Focus()
                txtA0.Text = ""
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes ARad into the boxes in the unit whose flag is set. Angle units are obtained by
    ''' multiplying by JP_RDD, grads by 200 / JP_Pi, and radians are shown as stored.
    ''' </summary>
    Public Sub FormaAngles()
        If flagDms = True Then
            ' Whole degrees, whole minutes, then seconds rounded to an integer. Example: Angle
            ' 10.4999 gives Tx1 10, Tx2 Int(29.994) = 29 and seconds 0.994 × 60 = 59.64, which
            ' rounds to 60.
            Angle = ARad * JP_RDD
            Tx1 = Int(Angle)
            Tx2 = Int((Angle - Val(Tx1)) * 60)
            Tx3 = ((Angle - Val(Tx1)) * 60 - Val(Tx2)) * 60
            tempo = Math.Round(CDbl(Tx3))
            Tx4 = tempo
            ' Carry when seconds round to 60: seconds become 0 and minutes are recomputed plus 1,
            ' so 10.4999 shows 10°30'0''. If minutes were 59, degrees go up by one and minutes are
            ' recomputed from the new Tx1: for 10.99999 that is Int(-0.0006) + 1 = 0, giving
            ' 11°0'0''.
            If Tx4 = "60" Then
                Tx4 = "0"
                If Tx2 = "59" Then
                    Tx2 = "0" : Tx1 = Int(Angle) + 1
                End If
                If Not Tx2 = "59" Then
                    Tx2 = Int((Angle - Val(Tx1)) * 60) + 1
                End If
            End If
            txtA0.Text = Tx1 & "°"
            txtA1.Text = Tx2 & "'"
            txtA2.Text = Tx4 & "''"
        ElseIf flagDm = True Then
            ' Tx4 keeps the whole minutes and tempo their fraction. Format "#.000000" prints the
            ' fraction with no leading zero, so 10.51° shows "10°" and "30'.600000".
            Angle = ARad * JP_RDD
            Tx1 = Int(Angle)
            Tx2 = (Angle - Val(Tx1)) * 60
            Tx4 = Int(Tx2)
            tempo = Tx2 - Tx4
            txtA0.Text = Tx1 & "°"
            txtA1.Text = Tx4 & "'" & Format(tempo, "#.000000")
        ElseIf flagDd = True Then
            ' Same split as above, for degrees only: 10.5° shows "10°.50000000".
            Tx1 = ARad * JP_RDD
            Tx4 = Int(Tx1)
            tempo = Tx1 - Tx4
            txtA0.Text = Tx4 & "°" & Format(tempo, "#.00000000")
        ElseIf flagGr = True Then
            ' Format "0.00000000" keeps a leading zero and eight decimals for grads.
            tempo = ARad * (200 / JP_Pi)
            txtA0.Text = Format(tempo, "0.00000000")
        ElseIf flagHms = True Then
            ' Hours are whole multiples of 15°, each remaining degree is 4 minutes of time, and
            ' each remaining arcminute beyond the minutes is 4 seconds. Example: 37.5° gives 2h,
            ' 7.5 × 4 = 30m, and (450 − 450) × 4 = 0s. The tiny added amount makes a value
            ' computed just below x.5 round up.
            Angle = ARad * JP_RDD
            Tx1 = Int(Angle / 15)
            Tx2 = Int((Angle - Val(Tx1) * 15) * 4)
            Tx3 = ((Angle - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
            tempo = Math.Round(CDbl(Tx3))
            Tx4 = tempo
            ' Same carry as the DMS branch, applied to seconds, minutes and hours.
            If Tx4 = "60" Then
                Tx4 = "0"
                If Tx2 = "59" Then
                    Tx2 = "0" : Tx1 = Int(Angle / 15) + 1
                End If
                If Not Tx2 = "59" Then
                    Tx2 = Int((Angle - Val(Tx1) * 15) * 4) + 1
                End If
            End If
            txtA0.Text = Tx1 & "h."
            txtA1.Text = Tx2 & "m."
            txtA2.Text = Tx4 & "s. "
        ElseIf flagRa = True Then
            ' Radians are shown as stored, and focus moves to cmdEffacer as the next expected
            ' action.
            Tx1 = ARad
            txtA0.Text = Tx1
            cmdEffacer.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Reads the boxes of the selected unit, combines them into one angle, converts it with JP_DDR
    ''' (JP_GR for grads) and stores it in ARad. It is called only after TestValeur passes and
    ''' always moves the state to 2.
    ''' </summary>
    Public Sub TransfoRadians()
        If flagDms = True Then
            ' Example: 10°30'15" gives 10 + 0.5 + 0.0041667 = 10.5041667 degrees before
            ' conversion.
            ARad = Val(txtA0.Text) + Val(txtA1.Text) / 60 + Val(txtA2.Text) / 3600
            ARad = ARad * JP_DDR
        ElseIf flagDm = True Then
            ARad = Val(txtA0.Text) + Val(txtA1.Text) / 60
            ARad = ARad * JP_DDR
        ElseIf flagDd = True Then
            ARad = Val(txtA0.Text) * JP_DDR
        ElseIf flagGr = True Then
            ARad = Val(txtA0.Text) * JP_GR
        ElseIf flagHms = True Then
            ' Each hour is 15°, each minute of time 15/60 = 0.25°, each second 15/3600°. So 2h30m
            ' gives 30 + 7.5 = 37.5° before conversion.
            Dim x As Double = Val(txtA0.Text) * 15 * JP_DDR
            Dim y As Double = Val(txtA1.Text) * 15 / 60 * JP_DDR
            Dim z As Double = Val(txtA2.Text) * 15 / 3600 * JP_DDR
            ARad = x + y + z
        ElseIf flagRa = True Then
            ' A radian entry is taken as typed.
            ARad = Val(txtA0.Text)
        End If

        flagCalcul = 2
    End Sub

#End Region
#Region "KeyPress"
    ''' <summary>
    ''' KeyPress fires before the typed character reaches the box, so TestValeur sees the text as it
    ''' was before this key. A failed check stops Enter from moving on; otherwise Enter moves focus
    ''' to txtA1.
    ''' </summary>
    Private Sub txtA0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtA0.KeyPress
        TestValeur()
        If flagTestvaleur = False Then Exit Sub
        Keyascii = e.KeyChar
        If Keyascii = Chr(13) Then
            Keyascii = ""
            txtA1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same as txtA0_KeyPress, with Enter moving focus on to txtA2.
    ''' </summary>
    Private Sub txtA1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtA1.KeyPress
        TestValeur()
        If flagTestvaleur = False Then Exit Sub
        Keyascii = e.KeyChar
        If Keyascii = Chr(13) Then
            Keyascii = ""
            txtA2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The last box only validates; Enter moves focus nowhere.
    ''' </summary>
    Private Sub txtA2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtA2.KeyPress
        TestValeur()
        If flagTestvaleur = False Then Exit Sub
    End Sub
#End Region
End Class
