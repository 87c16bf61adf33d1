''' <summary>
''' Centers itself on the screen when loaded; the close button closes whichever form is currently
''' active.
''' </summary>
Public Class frmInfoEpure1

    Private Sub frmInfoEpure1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
    End Sub

    Private Sub cmdFermer_Click(sender As Object, e As EventArgs) Handles cmdFermer.Click
        Form.ActiveForm.Close()
    End Sub
End Class
