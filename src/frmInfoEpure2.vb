''' <summary>
''' Information window that centers itself on screen when loaded, and whose close button closes
''' whichever form is active at click time.
''' </summary>
Public Class frmInfoEpure2

    Private Sub frmInfoEpure2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        System.Windows.Forms.Form.ActiveForm.Close()
    End Sub
End Class
