''' <summary>
''' Works out a wall's declination from two triangles, each given only by its three side lengths,
''' for the sundial parameter form. Each Calculer handler applies the law of cosines to get the
''' three angles, shows them in degrees, minutes and seconds, and turns angle A into a declination
''' of 90° minus A, labelled Est or Ouest. The handlers share state through the class fields: the
''' two flags record which triangles are done, so the second result to arrive also fills the average
''' box. The hemisphere label swaps the Est/Ouest mapping and wipes every result, and Effacer wipes
''' them too.
''' </summary>
Public Class FrmDéclimur
    Dim Texte As String
    Dim Aa As Double
    Dim Ab As Double
    Dim Ac As Double
    ''' <summary>
    ''' Signed declination of each triangle, 90 minus angle A. The sign selects Est or Ouest and the
    ''' magnitude is what gets displayed.
    ''' </summary>
    Dim ADecli1 As Double
    Dim ADecli2 As Double
    Dim Ca As Double
    Dim Cb As Double
    Dim Cc As Double
    Dim AngleRadian As Double
    Dim CosAa As Double
    Dim CosAb As Double
    Dim CosAc As Double
    Dim Déclinaison As Double
    Dim Déclinaison1 As Double
    Dim Déclinaison2 As Double
    ''' <summary>
    ''' Set once a triangle has produced a declination. The average is computed only when both are
    ''' set, and Effacer, the hemisphere switch and Quitter clear them.
    ''' </summary>
    Dim flagDec1 As Boolean
    Dim flagDec2 As Boolean
    ''' <summary>
    ''' True after the hemisphere label is switched to Sud. It inverts the sign-to-direction mapping
    ''' in both Calculer handlers.
    ''' </summary>
    Dim flagNoSu As Boolean
    ''' <summary>
    ''' Direction suffix of each triangle. The average box always reuses TextDécli1.
    ''' </summary>
    Dim TextDécli1 As String
    Dim TextDécli2 As String
    Dim Tx6 As String
    Dim Tempo As Double
    Private Sub FrmDéclimur_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Left = Me.Left  'Pour ne pas modifier le 'left' défini dans FrmParamCadran.
        ' Start with the Nord mapping. The hemisphere handler is the only other place that changes
        ' this flag.
        flagNoSu = False
    End Sub
    Private Sub cmdCalculer1_Click(sender As Object, e As EventArgs) Handles cmdCalculer1.Click
        'Le Nord du Cadran utilisera Est = +      & Ouest = -. 
        If txtCa.Text = "" Then MsgBox("Vous devez entrer les longueurs des trois côtés.", _
                                           MsgBoxStyle.Critical, "Erreur de saisie") : txtCa.Focus() : Exit Sub
        If txtCb.Text = "" Then MsgBox("Vous devez entrer les longueurs des trois côtés.", _
                                          MsgBoxStyle.Critical, "Erreur de saisie") : txtCa.Focus() : Exit Sub
        If txtCc.Text = "" Then MsgBox("Vous devez entrer les longueurs des trois côtés.", _
                                          MsgBoxStyle.Critical, "Erreur de saisie") : txtCa.Focus() : Exit Sub
        ' Val reads the leading number and gives 0 for text it cannot parse, so such text is
        ' rejected by the zero test below.
        Ca = Val(txtCa.Text)
        Cb = Val(txtCb.Text)
        Cc = Val(txtCc.Text)
        ' Law of cosines for the angle opposite side Ca. For sides 3, 4, 5 the result is
        ' (16+25-9)/40 = 0.8.
        CosAa = (Cb ^ 2 + Cc ^ 2 - Ca ^ 2) / (2 * Cb * Cc)
        ' A zero side would divide by zero, and a cosine outside -1..1 means the three lengths
        ' give no angle for Math.Acos. Both cases clear the inputs and stop before any output is
        ' touched.
        If Ca = 0 Or Cb = 0 Or Cc = 0 Or Math.Abs(CosAa) > 1 Then
            MsgBox("Faute sur l'entrée des longueurs du premier triangle.", _
                MsgBoxStyle.Critical, "Erreur de saisie")
            txtCa.Text = ""
            txtCb.Text = ""
            txtCc.Text = ""
            txtCa.Focus()
            Exit Sub
        End If
        ' The other two cosines are taken only after the first check has passed, because they
        ' divide by Ca.
        CosAb = (Cc ^ 2 + Ca ^ 2 - Cb ^ 2) / (2 * Ca * Cc)
        CosAc = (Ca ^ 2 + Cb ^ 2 - Cc ^ 2) / (2 * Ca * Cb)

        txtAa.BackColor = Color.FromArgb(224, 224, 224)   'Degrisage
        txtAb.BackColor = Color.FromArgb(224, 224, 224)   'Degrisage
        txtAc.BackColor = Color.FromArgb(224, 224, 224)   'Degrisage
        txtDécli1.BackColor = Color.FromArgb(224, 224, 224)   'Degrisage
        '--Angle A
        AngleRadian = Math.Acos(CosAa)   'Rempli Angle
        ' JP_RDD is 180/π. Math.Acos returns 0 to π, so Angle is always 0 to 180.
        Angle = Math.Abs(AngleRadian * JP_RDD)
        ' Declination is the complement of angle A. For the 3-4-5 triangle A is 36.87°, so ADecli1
        ' is 53.13°.
        ADecli1 = 90 - Angle          'Change un peu la formule.
        ' Splits decimal degrees into whole degrees, whole minutes and whole seconds, each
        ' truncated rather than rounded. 36.8699° gives 36, then 0.8699×60 = 52.19 gives 52, then
        ' 0.19×60 gives 11, so the text is 36°52'11''.
        Tx1 = Int(Math.Abs(Angle))
        Tempo = Int((Math.Abs(Angle) - Val(Tx1)) * 60)
        ' Format "00" pads minutes and seconds to two digits. Val of that text gives the minutes
        ' back for the seconds step.
        Tx2 = Format(Tempo, "00")
        Tempo = Int(((Math.Abs(Angle) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
        Tx3 = Format(Tempo, "00")
        txtAa.Text = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
        '--Angle B
        AngleRadian = Math.Acos(CosAb)   'Rempli Angle
        Angle = Math.Abs(AngleRadian * JP_RDD)
        Tx1 = Int(Math.Abs(Angle))
        Tempo = Int((Math.Abs(Angle) - Val(Tx1)) * 60)
        Tx2 = Format(Tempo, "00")
        Tempo = Int(((Math.Abs(Angle) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
        Tx3 = Format(Tempo, "00")
        txtAb.Text = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
        '--Angle C
        AngleRadian = Math.Acos(CosAc)   'Rempli Angle
        Angle = Math.Abs(AngleRadian * JP_RDD)
        Tx1 = Int(Math.Abs(Angle))
        Tempo = Int((Math.Abs(Angle) - Val(Tx1)) * 60)
        Tx2 = Format(Tempo, "00")
        Tempo = Int(((Math.Abs(Angle) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
        Tx3 = Format(Tempo, "00")
        txtAc.Text = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

        '-- Déclinaison 
        Angle = ADecli1     'Remplis défini dans l'Event Affichage. (Angle Déclinaison)
        ' Angle A of exactly 90° gives a zero declination, which carries no direction.
        If Angle = 0 Then TextDécli1 = ""
        'On n'écrit pas sur l'Hémisphère Sud.   Changer les Est & Ouest.
        'Sinon,  Est = - & Ouest = +.
        If flagNoSu = True Then
            ' Triangle 1 maps a positive value to Ouest when flagNoSu is set and to Est otherwise.
            ' Triangle 2 uses the opposite mapping in each case.
            If Angle > 0 Then TextDécli1 = "Ouest"
            If Angle < 0 Then TextDécli1 = "Est"
        Else
            If Angle > 0 Then TextDécli1 = "Est"
            If Angle < 0 Then TextDécli1 = "Ouest"
        End If
        ' Only the magnitude is kept. The direction survives only in TextDécli1.
        Déclinaison1 = Math.Abs(Angle)
        flagDec1 = True                       '  Pour savoir qu'on a deux valeurs.
        ' Moves the cursor to the first side of the second triangle, ready for the next entry.
        txtCaa.Focus()
        Tx1 = Int(Math.Abs(Déclinaison1))
        Tempo = Int((Math.Abs(Déclinaison1) - Val(Tx1)) * 60)
        Tx2 = Format(Tempo, "00")
        Tempo = Int(((Math.Abs(Déclinaison1) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
        Tx3 = Format(Tempo, "00")
        Tx4 = TextDécli1
        txtDécli1.Text = Tx1 & "°" & Tx2 & "'" & Tx3 & "''" & Tx4
        '--Si flagDéclinaison2 = True; Calculer & Afficher la déclinaison moyenne.
        If flagDec2 = True Then
            txtDécliMoyenne.BackColor = Color.Yellow
            ' The mean of the two magnitudes. With 53.13° and 47.00° it is 50.065°, shown as
            ' 50°03'54''.
            Déclinaison = (Déclinaison1 + Déclinaison2) / 2
            Tx1 = Int(Math.Abs(Déclinaison))
            Tempo = Int((Math.Abs(Déclinaison) - Val(Tx1)) * 60)
            Tx2 = Format(Tempo, "00")
            Tempo = Int(((Math.Abs(Déclinaison) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(Tempo, "00")
            ' The average carries triangle 1's direction text whichever triangle finished last.
            Tx4 = TextDécli1
            txtDécliMoyenne.Text = Tx1 & "°" & Tx2 & "'" & Tx3 & "''" & Tx4
        End If
    End Sub
    ''' <summary>
    ''' Same computation as cmdCalculer1_Click on the second set of boxes. It writes ADecli2,
    ''' Déclinaison2 and flagDec2 and reverses the Est/Ouest mapping.
    ''' </summary>
    Private Sub cmdCalculer2_Click(sender As Object, e As EventArgs) Handles cmdCalculer2.Click
        'Le Nord (physique) du Cadran utilisera Est = +      & Ouest = -. 
        If txtCaa.Text = "" Then MsgBox("Vous devez entrer les longueurs des trois côtés.", _
                                               MsgBoxStyle.Critical, "Erreur de saisie") : txtCaa.Focus() : Exit Sub
        If txtCbb.Text = "" Then MsgBox("Vous devez entrer les longueurs des trois côtés.", _
                                               MsgBoxStyle.Critical, "Erreur de saisie") : txtCaa.Focus() : Exit Sub
        If txtCcc.Text = "" Then MsgBox("Vous devez entrer les longueurs des trois côtés.", _
                                               MsgBoxStyle.Critical, "Erreur de saisie") : txtCaa.Focus() : Exit Sub
        Ca = Val(txtCaa.Text)
        Cb = Val(txtCbb.Text)
        Cc = Val(txtCcc.Text)
        ' Ca, Cb and Cc are shared with the first handler. They are overwritten here, so they
        ' always hold whichever triangle was computed last.
        CosAa = (Cb ^ 2 + Cc ^ 2 - Ca ^ 2) / (2 * Cb * Cc)
        If Ca = 0 Or Cb = 0 Or Cc = 0 Or Math.Abs(CosAa) > 1 Then
            MsgBox("Faute sur l'entrée des longueurs du deuxième triangle.", _
                MsgBoxStyle.Critical, "Erreur de saisie")
            txtCaa.Text = ""
            txtCbb.Text = ""
            txtCcc.Text = ""
            txtCaa.Focus()
            Exit Sub
        End If
        CosAb = (Cc ^ 2 + Ca ^ 2 - Cb ^ 2) / (2 * Ca * Cc)
        CosAc = (Ca ^ 2 + Cb ^ 2 - Cc ^ 2) / (2 * Ca * Cb)

        txtAaa.BackColor = Color.FromArgb(224, 224, 224)   'Degrisage
        txtAbb.BackColor = Color.FromArgb(224, 224, 224)   'Degrisage
        txtAcc.BackColor = Color.FromArgb(224, 224, 224)   'Degrisage
        txtDécli2.BackColor = Color.FromArgb(224, 224, 224)   'Degrisage
        '--Angle A
        AngleRadian = Math.Acos(CosAa)   'Rempli Angle
        Angle = Math.Abs(AngleRadian * JP_RDD)
        ' Complement of angle A for the second triangle. Its sign is read below through the
        ' reversed mapping.
        ADecli2 = 90 - Angle          'Change un peu la formule.
        Tx1 = Int(Math.Abs(Angle))
        Tempo = Int((Math.Abs(Angle) - Val(Tx1)) * 60)
        Tx2 = Format(Tempo, "00")
        Tempo = Int(((Math.Abs(Angle) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
        Tx3 = Format(Tempo, "00")
        txtAaa.Text = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
        '--Angle B
        AngleRadian = Math.Acos(CosAb)   'Rempli Angle
        Angle = Math.Abs(AngleRadian * JP_RDD)
        Tx1 = Int(Math.Abs(Angle))
        Tempo = Int((Math.Abs(Angle) - Val(Tx1)) * 60)
        Tx2 = Format(Tempo, "00")
        Tempo = Int(((Math.Abs(Angle) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
        Tx3 = Format(Tempo, "00")
        txtAbb.Text = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
        '--Angle C
        AngleRadian = Math.Acos(CosAc)   'Rempli Angle
        Angle = Math.Abs(AngleRadian * JP_RDD)
        Tx1 = Int(Math.Abs(Angle))
        Tempo = Int((Math.Abs(Angle) - Val(Tx1)) * 60)
        Tx2 = Format(Tempo, "00")
        Tempo = Int(((Math.Abs(Angle) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
        Tx3 = Format(Tempo, "00")
        txtAcc.Text = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

        '-- Déclinaison
        Angle = ADecli2     'Remplis défini dans l'Event Affichage. (Angle Déclinaison)
        If Angle = 0 Then TextDécli2 = ""
        'On n'écrit pas sur l'Hémisphère Sud.   Changer les Est & Ouest.
        'Sinon,  Est = - & Ouest = +.
        If flagNoSu = True Then
            ' This is the reverse of triangle 1: with flagNoSu set, a positive value becomes Est.
            If Angle > 0 Then TextDécli2 = "Est"
            If Angle < 0 Then TextDécli2 = "Ouest"
        Else
            If Angle > 0 Then TextDécli2 = "Ouest"
            If Angle < 0 Then TextDécli2 = "Est"
        End If
        Déclinaison2 = Math.Abs(Angle)
        flagDec2 = True                 '  Pour savoir qu'on a deux valeurs.
        ' Sends focus back to the first triangle's first side.
        txtCa.Focus()
        Tx1 = Int(Math.Abs(Déclinaison2))
        Tempo = Int((Math.Abs(Déclinaison2) - Val(Tx1)) * 60)
        Tx2 = Format(Tempo, "00")
        Tempo = Int(((Math.Abs(Déclinaison2) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
        Tx3 = Format(Tempo, "00")
        Tx4 = TextDécli2
        txtDécli2.Text = Tx1 & "°" & Tx2 & "'" & Tx3 & "''" & Tx4

        '--Si flagDéclinaison1 = True; Calculer & Afficher la déclinaison moyenne.
        If flagDec1 = True Then
            txtDécliMoyenne.BackColor = Color.Yellow
            ' Same average as in the first handler. It is recomputed whenever either triangle is
            ' recalculated, as long as the other one is done.
            Déclinaison = (Déclinaison1 + Déclinaison2) / 2
            Tx1 = Int(Math.Abs(Déclinaison))
            Tempo = Int((Math.Abs(Déclinaison) - Val(Tx1)) * 60)
            Tx2 = Format(Tempo, "00")
            Tempo = Int(((Math.Abs(Déclinaison) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(Tempo, "00")
            ' The direction again comes from triangle 1, not from TextDécli2.
            Tx4 = TextDécli1
            txtDécliMoyenne.Text = Tx1 & "°" & Tx2 & "'" & Tx3 & "''" & Tx4
        End If
    End Sub
    ''' <summary>
    ''' Returns both triangles and the average to the empty state. Output boxes go back to black
    ''' until the next calculation sets them grey again.
    ''' </summary>
    Private Sub cmdEffacer_Click(sender As Object, e As EventArgs) Handles cmdEffacer.Click
        ' Clearing the flags stops a later single calculation from averaging with a value that has
        ' been erased.
        flagDec1 = False
        flagDec2 = False
        txtCa.Text = ""
        txtCb.Text = ""
        txtCc.Text = ""
        txtAa.Text = ""
        txtAb.Text = ""
        txtAc.Text = ""
        txtDécli1.Text = ""
        txtAa.BackColor = Color.Black
        txtAb.BackColor = Color.Black
        txtAc.BackColor = Color.Black
        txtDécli1.BackColor = Color.Black
        txtCaa.Text = ""
        txtCbb.Text = ""
        txtCcc.Text = ""
        txtAaa.Text = ""
        txtAbb.Text = ""
        txtAcc.Text = ""
        txtDécli2.Text = ""
        txtDécliMoyenne.Text = ""
        txtAaa.BackColor = Color.Black
        txtAbb.BackColor = Color.Black
        txtAcc.BackColor = Color.Black
        txtDécli2.BackColor = Color.Black
        txtDécliMoyenne.BackColor = Color.Black
        txtCa.Focus()

    End Sub
    ''' <summary>
    ''' Opens the procedure form alongside this one without closing it.
    ''' </summary>
    Private Sub cmdProcédure_Click(sender As Object, e As EventArgs) Handles cmdProcédure.Click
        txtCa.Focus()
        frmProcédure.Show()
    End Sub
    Private Sub cmdQuitter_Click(sender As Object, e As EventArgs) Handles cmdQuitter.Click
        ' Re-enables the parameter form and clears both flags, then closes the form that is active
        ' at the time of the click.
        frmParamCadran.Enabled = True : flagDec1 = False : flagDec2 = False : ActiveForm.Close()

    End Sub
    ''' <summary>
    ''' The label's current text decides the direction of the toggle. "Nord" switches to " Sud " and
    ''' anything else switches back to "Nord".
    ''' </summary>
    Private Sub lblNordSud_Click(sender As Object, e As EventArgs) Handles lblNordSud.Click
        If lblNordSud.Text = "Nord" Then
            ' Padded with spaces, so the test above never matches it and the next click returns to
            ' Nord.
            lblNordSud.Text = " Sud "
            lblNordSud.BackColor = Color.Blue
            lblNordSud.ForeColor = Color.Yellow
            imgDessin2.Visible = False
            imgDessin1.Visible = True
            ' Only future calculations read this flag, which is why every earlier result is
            ' cleared below.
            flagNoSu = True  'Changer le Hémisphère.
            Label7.Text = "Cliquer sur  ''Sud''  pour changer d'hémisphère."
            txtCa.Focus()
        Else
            lblNordSud.Text = "Nord"
            lblNordSud.BackColor = Color.Red
            lblNordSud.ForeColor = Color.Black
            imgDessin2.Visible = True
            imgDessin1.Visible = False
            flagNoSu = False   'Changer le Hémisphère.
            Label7.Text = "Cliquer sur ''Nord'' pour changer d'hémisphère."
            txtCa.Focus()
        End If
        ' Same reset as Effacer, so no result computed under the old mapping stays on screen or
        ' takes part in an average.
        flagDec1 = False
        flagDec2 = False
        txtCa.Text = ""
        txtCb.Text = ""
        txtCc.Text = ""
        txtAa.Text = ""
        txtAb.Text = ""
        txtAc.Text = ""
        txtDécli1.Text = ""
        txtAa.BackColor = Color.Black
        txtAb.BackColor = Color.Black
        txtAc.BackColor = Color.Black
        txtDécli1.BackColor = Color.Black
        txtCaa.Text = ""
        txtCbb.Text = ""
        txtCcc.Text = ""
        txtAaa.Text = ""
        txtAbb.Text = ""
        txtAcc.Text = ""
        txtDécli2.Text = ""
        txtDécliMoyenne.Text = ""
        txtAaa.BackColor = Color.Black
        txtAbb.BackColor = Color.Black
        txtAcc.BackColor = Color.Black
        txtDécli2.BackColor = Color.Black
        txtDécliMoyenne.BackColor = Color.Black

    End Sub
    ''' <summary>
    ''' Enter in a side box moves to the next side, and after the third side it moves to that
    ''' triangle's Calculer button, so each triangle can be entered from the keyboard alone.
    ''' </summary>
    Private Sub txtCa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCa.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = Chr(13) Then txtCb.Focus()
    End Sub
    Private Sub txtCaa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCaa.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = Chr(13) Then txtCbb.Focus()
    End Sub
    Private Sub txtCb_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCb.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = Chr(13) Then txtCc.Focus()
    End Sub
    Private Sub txtCbb_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCbb.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = Chr(13) Then txtCcc.Focus()
    End Sub
    Private Sub txtCc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCc.KeyPress
        Keyascii = e.KeyChar
        ' Focus is given to the button, not a click, so the user still has to confirm the
        ' calculation.
        If Keyascii = Chr(13) Then cmdCalculer1.Focus()
    End Sub
    Private Sub txtCcc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCcc.KeyPress
        Keyascii = e.KeyChar
        If Keyascii = Chr(13) Then cmdCalculer2.Focus()
    End Sub
End Class
