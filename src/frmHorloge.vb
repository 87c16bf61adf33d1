''' <summary>
''' Writes the current date once when the form loads and rewrites the time on each timer tick; the
''' close button shows frmUtilitaires before closing this form.
''' </summary>
Public Class frmHorloge

    Private Sub frmHorloge_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CenterToScreen()
        txtDate.Text = Format(Now, "D")
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' "T" gives the long time pattern of the current culture.
        txtHeure.Text = Format(Now, "T")
    End Sub

    Private Sub cmdFermer_Click(sender As Object, e As EventArgs) Handles cmdFermer.Click
        frmUtilitaires.Show()
        frmUtilitaires.BringToFront()
        Me.Close()
    End Sub

End Class
