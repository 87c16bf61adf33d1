''' <summary>
''' On load, the form centres itself on its parent, warns if the dial table has no size, and titles
''' itself universal time or local mean time from flagGreenwich and Longitude. flagHTU_HTM is set at
''' the end of each load, so the size check runs only on the first load. OK simply closes the form.
''' </summary>
Public Class frmHTU_HTM
	Private Tt As String
	'
	Private Sub frmHTU_HTM_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
		CenterToParent()
		'
		If Not flagHTU_HTM Then
			' The table counts as unset only when width and height are both 0; the warning does
			' not stop loading, and the parameters form opens alongside.
			If LargeurTable = 0 And HauteurTable = 0 Then
				Tt = "        Vous devez commencer par" & vbCrLf
				Tt += "<< Paramètrer la table du cadran. >>" & vbCrLf
				Tt += "   avant d'exécuter cette commande."
				MsgBox(Tt, MsgBoxStyle.Critical, "                               AVERTISSEMENT.")
				frmTableParamètres.Show()
				frmTableParamètres.BringToFront()
			End If
		End If
		'
		If flagGreenwich Then
			Me.Text = "                                     Heures en temps universel."
			' The second clause implies the first, so this holds only when Longitude is exactly 0.
			If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then
				Me.Text = "                                        Heures moyennes locales."
			End If
		End If
		If flagGreenwich = False Then
			' Without the Greenwich flag, a nonzero longitude within the threshold gives universal
			' time, while zero or beyond-threshold longitude gives local mean time.
			If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then
				Me.Text = "                                     Heures en temps universel."
			End If
			If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then
				Me.Text = "                                        Heures moyennes locales."
			End If
			If Math.Abs(Longitude) > 0.17453292519943278 Then
				Me.Text = "                                        Heures moyennes locales."
			End If
		End If
		'
		flagHTU_HTM = True 'on a déjà ouvert une fois le popup, pas besoin de l'ouvrir apres???
	End Sub
	'
	Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
		Close()
	End Sub
	'
End Class
