''' <summary>
''' Small dialog that centers itself on the screen when it loads and closes when its button is
''' clicked.
''' </summary>
Public Class frmInfoPhotoSat

    Private Sub frmInfoPhotoSat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub
End Class
