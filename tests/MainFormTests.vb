Imports System.IO
Imports System.Reflection
Imports RenbeFen.Module1

''' <summary>
''' The main form's buttons, red labels and fields, used as the program joins them: a wall at
''' 48° N, 2° E declining 10° east, style and report 0.1 m, computed first.
''' </summary>
Public Class MainFormTests

    Private Shared Function Calculé() As RenbeFen.frmParamCadran
        Dim f = Ui.Principal()
        Ui.Saisir(f, "48", "2", "10")
        f.lblEstOuest.Text = "Est" : f.lblWE.Text = "Est"
        f.cmdCalculer.PerformClick()
        Return f
    End Function

    ''' <summary>Raises a control's event as a click or a key does.</summary>
    Private Shared Sub Lever(c As Control, evt As String, e As EventArgs)
        GetType(Control).GetMethod("On" & evt, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Private Shared Function Ligne(g As DataGridView, premier As String) As DataGridViewRow
        Return g.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = premier)
    End Function

    <Fact>
    Public Sub MéridienneFillsTheMeanTimeTableAndItsMinutes()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   f.cmdMéridienne.PerformClick()
                   ' Header row, then EqTp(1 .. upEqTp - 1).
                   Assert.Equal(upEqTp, f.dgwGrille.RowCount)
                   ' On 1 January the sun is about 3.5 min late: the mean noon line is at 11h56m solar time.
                   Assert.Equal("01 Janvier", f.dgwGrille.Rows(1).Cells(0).Value)
                   Assert.StartsWith("11h 56m", CStr(f.dgwGrille.Rows(1).Cells(2).Value))
                   ' Minute 0 of the minutes table is noon, on the meridian (position angle 180°).
                   Assert.Equal("Midi", MinMer(21).MTMHeure)
                   Assert.Equal(Math.PI, MinMer(21).P, 6)
                   Assert.True(f.cmdImprimer.Enabled)
                   ' Imprimer prints the table, then its minutes page: a second print of the table starts at "Page 1" again.
                   Dim premier = Inaccessible.Pages(f, "pd_ImprimeMéridienne")
                   Inaccessible.Pages(f, "pd_ImprimeMinutesMéridienne")
                   Dim second = Inaccessible.Pages(f, "pd_ImprimeMéridienne")
                   Assert.True(Inaccessible.MêmeImage(premier(0), second(0)))
               End Sub)
    End Sub

    <Fact>
    Public Sub TemBabItaShowsItsThreeTablesInTurn()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   f.cmdTemBabIta.PerformClick()
                   ' (1/3) Sunrise at the winter solstice, 48° N: 7h55m solar time.
                   Assert.Equal("21Dec.", f.dgwGrille.Rows(1).Cells(0).Value)
                   Assert.Equal("7h 55m 06s", CStr(f.dgwGrille.Rows(1).Cells(2).Value).Trim())
                   Assert.Equal("Afficher le tableau suivant. (2/3)", f.cmdTemBabIta.Text)
                   f.cmdTemBabIta.PerformClick()
                   ' (2/3) The sixth temporary hour is noon on every date.
                   Dim six = Ligne(f.dgwGrille, "  6 H.")
                   For c = 1 To 7
                       Assert.Equal("12h 00m 00s", six.Cells(c).Value)
                   Next
                   f.cmdTemBabIta.PerformClick()
                   ' (3/3) Polar coordinates: the noon line has no report on the horizontal side.
                   six = Ligne(f.dgwGrille, "6 H.")
                   Assert.Equal("0,0000", six.Cells(3).Value)
                   Assert.Equal("H", six.Cells(4).Value)
                   Assert.True(f.lblOrdre3.Visible)
                   Assert.False(f.lblOrdre2.Visible)
                   Assert.EndsWith("(1/3)", f.cmdTemBabIta.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub BabylonianHoursOfASouthernWallMirrorThoseOfTheNorthernOne()
        Ui.Run(Sub()
                   Dim f = Ui.Principal()
                   Try
                       ' Across the equator the sky is mirrored: a southern wall gets the lines of the northern one, x reversed.
                       ' A wall facing the pole at 60° N and 60° S, then one declining 130° west at 40° N and 40° S.
                       For Each d In {"60:180", "40:130"}
                           Dim lignes As New List(Of String)
                           For Each ns In {"Nord", "Sud"}
                               Ui.Saisir(f, d.Split(":"c)(0), "2", d.Split(":"c)(1))
                               f.lblNordSud.Text = ns : f.lblEstOuest.Text = "Est" : f.lblWE.Text = "Ouest"
                               f.cmdCalculer.PerformClick()
                               f.cmdTemBabIta.PerformClick()
                               Dim s = If(ns = "Nord", 1, -1)
                               lignes.Add(String.Join(" ", Enumerable.Range(0, 25).Select(Function(i) String.Join(";", {s * HBabylo(i, 0).x1, HBabylo(i, 0).y1, s * HBabylo(i, 1).x2, HBabylo(i, 1).y2}.Select(Function(v) Math.Round(v, 4) + 0)))))
                           Next
                           Assert.Equal(lignes(0), lignes(1))
                           Assert.NotEqual(String.Join(" ", Enumerable.Repeat("0;0;0;0", 25)), lignes(0))
                       Next
                   Finally
                       f.lblNordSud.Text = "Nord" : f.lblWE.Text = "Est"
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub HeureLégaleGivesTheLineOfTheHourAsked()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   f.txtHLégale.Text = "10" : f.txtMLégales.Text = "30"
                   f.cmdHlégale.PerformClick()
                   Assert.Equal({"INFORMATIONS."}, Ui.Messages.Select(Function(m) m.Trim()))
                   Assert.Equal("10h.30mn.", HLégaleDemandée)
                   ' Header row and the 96 dates of the table, 22 December first.
                   Assert.Equal(97, f.dgwGrille.RowCount)
                   Assert.Equal("22 Décembre", EqTpHL(1).EqDate)
                   Assert.StartsWith("193°", EqTpHL(1).EqAPosition)
                   Assert.True(flagHeuresLégales)
               End Sub)
    End Sub

    <Fact>
    Public Sub HeureLégaleRefusesMinutesOverSixtyAndHoursPastTheLastOne()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   f.txtHLégale.Text = "10" : f.txtMLégales.Text = "75"
                   f.cmdHlégale.PerformClick()
                   Assert.Equal("ERREUR de SAISIE", Ui.Messages.Last().Trim())
                   Assert.Equal("", f.txtMLégales.Text)
                   Assert.Equal(0, f.dgwGrille.RowCount)
                   ' The last hour on this wall is 17h30.
                   Ui.Messages.Clear()
                   f.txtHLégale.Text = "18" : f.txtMLégales.Text = ""
                   f.cmdHlégale.PerformClick()
                   Assert.Equal({"ERREUR de SAISIE"}, Ui.Messages.Select(Function(m) m.Trim()))
                   Assert.Equal("", f.txtHLégale.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ImprimerPrintsTheStylePageAndTheGridShown()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   f.txtHLégale.Text = "10" : f.txtMLégales.Text = "30"
                   f.cmdHlégale.PerformClick()
                   Dim dossier = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
                   Directory.CreateDirectory(dossier)
                   Dim avant = Directory.GetFiles(dossier).ToList()
                   f.cmdImprimer.PerformClick()
                   ' The printer writes each job as a PDF: the style page, then the legal-hour table.
                   Dim nouveaux As New List(Of String)
                   For i = 1 To 60
                       nouveaux = Directory.GetFiles(dossier).Except(avant).ToList()
                       If nouveaux.Count >= 2 Then Exit For
                       Threading.Thread.Sleep(500)
                   Next
                   ' At least these two: other programs may print to the same folder meanwhile.
                   Assert.True(nouveaux.Count >= 2, nouveaux.Count & " PDF")
                   Threading.Thread.Sleep(500)
                   For Each fichier In nouveaux
                       Assert.Matches("/Type\s*/Page\b", File.ReadAllText(fichier))
                   Next
                   Assert.True(flagImpStyleFait)
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintsTheHourLineTableAboveTheBottomMargin()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   ' A whole hour is set off by a blank line: no row may reach the one inch margin.
                   For Each p In Inaccessible.Pages(f, "pd_ImprimeLigneDéclinaison")
                       Assert.Equal(0, Ui.PixelsDessinés(p.Clone(New Rectangle(0, p.Height - 100, p.Width, 100), p.PixelFormat)))
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub WallSideLabelPutsTheDialOnTheOtherSide()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   Assert.Equal("188°53'11''", f.txtStyleRapp.Text)
                   Lever(f.lblWE, "Click", EventArgs.Empty)
                   ' The wall now declines west; the old results are gone, the typed values stay.
                   Assert.Equal("Ouest", f.lblWE.Text)
                   Assert.Equal(Color.Blue, f.lblWE.BackColor)
                   Assert.Equal("", f.txtStyleRapp.Text)
                   Assert.False(f.cmdMéridienne.Enabled)
                   Assert.Equal("10", f.txtDécliDeg.Text)
                   f.cmdCalculer.PerformClick()
                   Assert.Equal("171°06'48''", f.txtStyleRapp.Text)
                   Assert.Equal("6h.35m.", f.txtPremièreHeure.Text)
                   Assert.Equal("18h.25m.", f.txtDernièreHeure.Text)
                   Lever(f.lblWE, "Click", EventArgs.Empty)
                   Assert.Equal("Est", f.lblWE.Text)
                   Assert.Equal(Color.Red, f.lblWE.BackColor)
               End Sub)
    End Sub

    ''' <summary>
    ''' Types a wall as the user does (a click on the declination empties it), computes it and
    ''' gives its hours and hour lines; the two-range choice window is left as it is.
    ''' </summary>
    Private Shared Function LignesDuMur(f As RenbeFen.frmParamCadran, lat As String, ns As String, décli As String, côté As String) As String
        Lever(f.txtDécliDeg, "Click", EventArgs.Empty)
        Ui.Saisir(f, lat.Split(":"c)(0), "2", décli)
        f.txtLatMin.Text = lat.Split(":"c)(1)
        f.lblNordSud.Text = ns : f.lblEstOuest.Text = "Est" : f.lblWE.Text = côté
        f.cmdCalculer.PerformClick()
        Return f.txtPremièreHeure.Text & " " & f.txtDernièreHeure.Text & " " & String.Join(",", lgHr.Take(upLgHr + 1).Select(Function(l) l.Heure))
    End Function

    <Fact>
    Public Sub AWallComputedWhileTheTwoRangeChoiceIsOpenGetsTheLinesItGetsAlone()
        Ui.Run(Sub()
                   Dim f = Ui.Principal()
                   Try
                       ' At 58°30' N a wall declining 160° offers the choice of two ranges; the user leaves the window
                       ' open after the east wall and computes the west wall, twice.
                       RenbeFen.My.Forms.frmYesNo2plages.Close()
                       Dim seul = LignesDuMur(f, "58:30", "Nord", "160", "Ouest")
                       Assert.True(RenbeFen.My.Forms.frmYesNo2plages.Visible)
                       RenbeFen.My.Forms.frmYesNo2plages.Close()
                       LignesDuMur(f, "58:30", "Nord", "160", "Est")
                       Assert.Equal(seul, LignesDuMur(f, "58:30", "Nord", "160", "Ouest"))
                       Assert.Equal(seul, LignesDuMur(f, "58:30", "Nord", "160", "Ouest"))
                       Assert.DoesNotContain("CADRAN AVEC 2 PLAGES HORAIRES.", Ui.Messages.Select(Function(m) m.Trim()))
                   Finally
                       RenbeFen.My.Forms.frmYesNo2plages.Close()
                       ' No choice was made, and only a choice lets the next walls be asked about an inaccessible centre again.
                       FlagSauteDécision = False
                       f.lblNordSud.Text = "Nord" : f.lblWE.Text = "Est"
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub DegreesLabelGivesThePositionAnglesInGrades()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   Lever(f.lblOptDegGrade, "Click", EventArgs.Empty)
                   Try
                       Assert.False(flagOptDegSex)
                       f.cmdCalculer.PerformClick()
                       ' 188°53'11'' × 400 / 360 = 209.874 grades.
                       Assert.Equal("209,8738  Gr.", f.txtStyleRapp.Text)
                   Finally
                       Lever(f.lblOptDegGrade, "Click", EventArgs.Empty)
                   End Try
                   Assert.Equal(" Degrés ", f.lblOptDegGrade.Text)
                   Assert.True(flagOptDegSex)
               End Sub)
    End Sub

    <Fact>
    Public Sub EnterMovesToTheNextFieldThenToTheButton()
        Ui.Run(Sub()
                   Dim f = Ui.Principal()
                   f.Activate()
                   f.txtLgStyle.Focus()
                   Lever(f.txtLgStyle, "KeyPress", New KeyPressEventArgs(ChrW(13)))
                   Assert.Same(f.txtReport, f.ActiveControl)
                   Lever(f.txtReport, "KeyPress", New KeyPressEventArgs(ChrW(13)))
                   Assert.Same(f.cmdCalculer, f.ActiveControl)
                   f.txtMLégales.Enabled = True : f.cmdHlégale.Enabled = True
                   Lever(f.txtMLégales, "KeyPress", New KeyPressEventArgs(ChrW(13)))
                   Assert.Same(f.cmdHlégale, f.ActiveControl)
               End Sub)
    End Sub

    <Fact>
    Public Sub BonusLisezMoiEpaisseurAndAProposOpenTheirWindows()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   f.cmdBonus.PerformClick()
                   f.cmdLisezMoi.PerformClick()
                   f.cmdEpaisseur.PerformClick()
                   Assert.True(RenbeFen.My.Forms.frmBonus.Visible)
                   Assert.True(RenbeFen.My.Forms.frmLisezmoi.Visible)
                   Assert.True(RenbeFen.My.Forms.frmEpaisseureDuStyle.Visible)
                   RenbeFen.My.Forms.frmBonus.Close()
                   RenbeFen.My.Forms.frmLisezmoi.Close()
                   RenbeFen.My.Forms.frmEpaisseureDuStyle.Close()
                   f.cmdAPropos.PerformClick()
                   Assert.Equal({"A propos de RenbeFen."}, Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub HourLineTableSignsTheAnglesNearNoonAndMarksTheSecondsOf90Degrees()
        Ui.Run(Sub()
                   Dim f = Ui.Principal()
                   Ui.Saisir(f, "48", "2", "0")
                   f.lblEstOuest.Text = "Est" : f.lblWE.Text = "Est"
                   f.cmdCalculer.PerformClick()
                   ' A south wall: the 11h55 line lies 0°50' on the morning side of noon, the 18h line is horizontal.
                   Dim angle = Function(h As String) lgHr.First(Function(l) l.Heure = h).Ahor
                   Assert.Equal("-0°50'11''", angle("11h55m"))
                   Assert.Equal("+90°00'00''", angle("18h"))
               End Sub)
    End Sub

    <Fact>
    Public Sub HeureLégaleOnANorthWestWallGivesEachDateItsOwnSolarTime()
        Ui.Run(Sub()
                   Dim f = Ui.Principal()
                   Ui.Saisir(f, "48", "2", "120")
                   f.lblEstOuest.Text = "Est" : f.lblWE.Text = "Ouest"
                   f.cmdCalculer.PerformClick()
                   f.txtHLégale.Text = "17" : f.txtMLégales.Text = "0"
                   f.cmdHlégale.PerformClick()
                   ' 22 December: the correction is -9m27s, so legal 17h is solar 17h9m27s; a day later -8m57s.
                   Assert.Equal("- 09m 27s", EqTpHL(1).EqCorrection)
                   Assert.Equal("17h 9m 27s", EqTpHL(1).EqHeure)
                   Assert.Equal("17h 8m 57s", EqTpHL(2).EqHeure)
               End Sub)
    End Sub

    ' --- The legal hours of a southern wall, and the latitude check (frmParamCadran.cmdCalculer, .HeuresLégalesHémiSUDfaceSUDESThh, .HeuresLégalesHémiSUDfaceSUDOUESThh) ---

    ''' <summary>
    ''' A southern wall declining 100° east or west, computed, framed by a 0.6 x 0.4 m table with the
    ''' style's foot 0.2 m from the top, then its épure opened with the mean time hours (Bonus). The
    ''' main form is put back to north and east.
    ''' </summary>
    Private Shared Sub HeuresMoyennesAuSud(lat As String, lng As String, côté As String, bg As String)
        Dim f = Ui.Principal()
        Try
            Ui.Saisir(f, lat, lng, "100")
            f.lblNordSud.Text = "Sud" : f.lblEstOuest.Text = "Est" : f.lblWE.Text = côté
            f.cmdCalculer.PerformClick()
            f.cmdParamTable.PerformClick()
            Dim t = RenbeFen.My.Forms.frmTableParamètres
            t.optCentre.PerformClick()
            t.txtLargeurTab.Text = "0.6" : t.txtHauteurTab.Text = "0.4" : t.txtCentreBG.Text = bg : t.txtCentreBH.Text = "0.2"
            t.CmdCalculer.PerformClick()
            t.cmdQuitter.PerformClick()
            ' The hours form is closed first, so that it loads again as after its OK.
            RenbeFen.My.Forms.frmHTU_HTM.Close()
            f.cmdBonus.PerformClick()
            RenbeFen.My.Forms.frmBonus.cmdHTU_HTM.PerformClick()
            RenbeFen.My.Forms.frmHTU_HTM.cmdOK.PerformClick()
            f.cmdEpure.PerformClick()
            RenbeFen.My.Forms.frmDessiner.Close()
        Finally
            f.lblNordSud.Text = "Nord" : f.lblWE.Text = "Est"
        End Try
    End Sub

    <Fact>
    Public Sub MeanHoursOfASouthernMorningWallKeepTheWholeFirstHourAndNumberTheLast()
        Ui.Run(Sub()
                   ' Maseru, 29° S: the wall gets the sun from 5h solar (LgMinTrans = 5 × 1500).
                   HeuresMoyennesAuSud("29", "27", "Est", "0.5")
                   Assert.Equal(7500.0, LgMinTrans)
                   ' The 5h line is drawn in the second half of the year; its number falls off the table.
                   Assert.Contains(Enumerable.Range(1, 49), Function(i) RenbeFen.Module2.lgEAhh(1, i).X <> 0)
                   Assert.Equal({Nothing, "6", "7", "8", "9", "10", "11"}, RenbeFen.Module2.NHH.Skip(1).Select(Function(n) n.Heure))
               End Sub)
    End Sub

    <Fact>
    Public Sub MeanHoursOfASouthernEveningWallNumberTheLastHour()
        Ui.Run(Sub()
                   ' Johannesburg, 26° S: the last hour line, 18h, is drawn and numbered.
                   HeuresMoyennesAuSud("26", "28", "Ouest", "0.1")
                   Assert.Contains(Enumerable.Range(1, 48), Function(i) RenbeFen.Module2.LgHPhh(NbHeures, i).X <> 0)
                   Assert.Equal("18", RenbeFen.Module2.NHH(NbHeures).Heure)
               End Sub)
    End Sub

    <Fact>
    Public Sub CalculerRefusesALatitudeEmptiedAfterACalculation()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   Assert.Equal("17h.30m.", f.txtDernièreHeure.Text)
                   ' Emptied from the keyboard, not by a click that would clear the results.
                   f.txtLatDeg.Text = ""
                   f.cmdCalculer.PerformClick()
                   Assert.Equal({"Saisie des valeurs de départ incomplète."}, Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub ObliquityIsThatOfTheYearWhateverTheCultureWritesDatesIn()
        Ui.Run(Sub()
                   Dim f = Ui.Principal()
                   Dim avant = Epsilon, lu As Double
                   Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                   Try
                       ' The year first, as in 2026/12/17.
                       Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ja-JP")
                       Inaccessible.Appeler(f, "Meeus")
                       lu = Epsilon
                   Finally
                       Threading.Thread.CurrentThread.CurrentCulture = culture
                       Inaccessible.Appeler(f, "Meeus")
                   End Try
                   Assert.Equal(avant, lu)
               End Sub)
    End Sub
End Class
