''' <summary>
''' Checks that loading the main form fills the equation-of-time table and the June and December
''' declinations, that computing a wall at 48° N, 2° E declining 10° gives its style lengths and
''' first and last hours, and that an empty latitude is refused. Each test runs on the UI thread
''' through Ui.Run, which clears Messages first and closes any modal box.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub LoadFillsTheEquationOfTimeAndTheMonthDeclinations()
        Ui.Run(Sub()
                   Ui.Principal()
                   Assert.Equal(RenbeFen.Module1.upCoEqtp, RenbeFen.Module1.CoEqTp.Length - 1)
                   ' 11 February: the equation of time is about 14 minutes.
                   Assert.InRange(Math.Abs(RenbeFen.Module1.CoEqTp(31 + 10).Y), 13.5, 14.7)
                   ' June declination: the obliquity, about 23.44° = 26.04 grads.
                   Assert.InRange(RenbeFen.Module1.JP_JUIN, 26.0, 26.1)
                   Assert.InRange(RenbeFen.Module1.JP_DECE, -26.1, -26.0)
               End Sub)
    End Sub

    <Fact>
    Public Sub CalculerGivesTheStyleAndTheHourLines()
        Ui.Run(Sub()
                   Dim f = Ui.Principal()
                   Ui.Saisir(f, "48", "2", "10")
                   f.lblEstOuest.Text = "Est" : f.lblWE.Text = "Est"
                   f.cmdCalculer.PerformClick()
                   ' Ui.Run records the caption of every modal box it closes, so an empty list
                   ' means Calculer opened none.
                   Assert.Empty(Ui.Messages)
                   ' Straight style = style × sin(s) and sub-style = style × cos(s), with sin(s) = cos 48° × cos 10°.
                   Assert.Equal("0,1000", f.txtStyle.Text)
                   Assert.Equal("0,0659", f.txtStyleDroit.Text)
                   Assert.Equal("0,0752", f.txtSousStylaire.Text)
                   Assert.Equal("5h.40m.", f.txtPremièreHeure.Text)
                   Assert.Equal("17h.30m.", f.txtDernièreHeure.Text)
                   Assert.True(f.dgwGrille.RowCount > 100)
               End Sub)
    End Sub

    <Fact>
    Public Sub CalculerRefusesAnEmptyLatitude()
        Ui.Run(Sub()
                   Dim f = Ui.Principal()
                   Ui.Saisir(f, "", "2", "10")
                   f.txtDernièreHeure.Text = ""
                   f.cmdCalculer.PerformClick()
                   ' Exactly one box is expected, with this caption.
                   Assert.Equal({"Saisie des valeurs de départ incomplète."}, Ui.Messages)
               End Sub)
    End Sub
End Class
