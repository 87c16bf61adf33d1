''' <summary>
''' Lets the user set the shared OmbreCoef to 3, 4 or 5 through three option buttons, which the code
''' keeps mutually exclusive by hand. On load, after centering on its parent, it checks the button
''' matching the current OmbreCoef; any other value leaves the buttons as designed. Each option
''' click sets OmbreCoef and then resets everything computed from it. It clears frmParamCadran's
''' warning label, empties dgwGrille by zeroing its columns and rows, sets flagAnniversaireFait to
''' False, shrinks CAni and DCAni to single elements and closes frmAnniversaire. This reset runs
''' even when the clicked option was already selected.
''' </summary>
Public Class frmOmbreParamètres

    Private Sub frmOmbreParamètres_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToParent()

        If OmbreCoef = 3 Then
            optParam3.Checked = True
            optParam4.Checked = False
            optParam5.Checked = False
        End If
        If OmbreCoef = 4 Then
            optParam3.Checked = False
            optParam4.Checked = True
            optParam5.Checked = False
        End If
        If OmbreCoef = 5 Then
            optParam3.Checked = False
            optParam4.Checked = False
            optParam5.Checked = True
        End If

    End Sub

    Private Sub optParam3_Click(sender As Object, e As EventArgs) Handles optParam3.Click
        OmbreCoef = 3
        optParam3.Checked = True
        optParam4.Checked = False
        optParam5.Checked = False
        frmParamCadran.lblAvertissement.Text = ""
        With frmParamCadran.dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        flagAnniversaireFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        frmAnniversaire.Close()
    End Sub

    Private Sub optParam4_Click(sender As Object, e As EventArgs) Handles optParam4.Click
        OmbreCoef = 4
        optParam3.Checked = False
        optParam4.Checked = True
        optParam5.Checked = False
        frmParamCadran.lblAvertissement.Text = ""
        With frmParamCadran.dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        flagAnniversaireFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        frmAnniversaire.Close()
    End Sub

    Private Sub optParam5_Click(sender As Object, e As EventArgs) Handles optParam5.Click
        OmbreCoef = 5
        optParam3.Checked = False
        optParam4.Checked = False
        optParam5.Checked = True
        frmParamCadran.lblAvertissement.Text = ""
        With frmParamCadran.dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        flagAnniversaireFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        frmAnniversaire.Close()
    End Sub

    Private Sub cmdFermer_Click(sender As Object, e As EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub
End Class
