Imports System.Drawing.Printing
Imports System.Reflection

''' <summary>
''' The print jobs of the épure (mnuImprimeEpure), each run on an A4 page drawn over a Bitmap:
''' the place and wall of the Start tests (48°N 2°E, declining 10° east) on a 0.7 m square table.
''' </summary>
Public Class DessinerPrintTests

    Private Shared ReadOnly Champs As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Calculer, the ancient hours, the table, then the épure with its raw dial.</summary>
    Private Shared Function Épure() As RenbeFen.frmDessiner
        Dim f = Ui.Principal()
        Ui.Saisir(f, "48", "2", "10")
        f.lblEstOuest.Text = "Est" : f.lblWE.Text = "Est"
        f.txtLieuDit.Text = "Essai"
        f.cmdCalculer.PerformClick()
        f.cmdTemBabIta.PerformClick()
        Dim t = RenbeFen.My.Forms.frmTableParamètres
        t.Show()
        t.optCentre.PerformClick()
        t.txtLargeurTab.Text = "0.7" : t.txtHauteurTab.Text = "0.7"
        t.txtCentreBG.Text = "0.35" : t.txtCentreBH.Text = "0.25"
        t.CmdCalculer.PerformClick()
        t.cmdQuitter.PerformClick()
        f.cmdEpure.PerformClick()
        Dim d = RenbeFen.My.Forms.frmDessiner
        d.mnuDonnéesBrutes.PerformClick()
        Return d
    End Function

    ''' <summary>Runs the work on the open épure, then closes it as Fermer leaves the main form.</summary>
    Private Shared Sub AvecÉpure(travail As Action(Of RenbeFen.frmDessiner))
        Ui.Run(Sub()
                   Dim d = Épure()
                   Try
                       travail(d)
                   Finally
                       d.Close()
                       ' The main form repaints what the épure covered now, not while the tests end.
                       Application.DoEvents()
                   End Try
               End Sub)
    End Sub

    ''' <summary>Shows a view by its menu and sets the limits as mnuImprimeEpure does for it.</summary>
    Private Shared Sub Vue(d As RenbeFen.frmDessiner, ParamArray menus As ToolStripMenuItem())
        For Each m In menus
            m.PerformClick()
        Next
        GetType(RenbeFen.frmDessiner).GetMethod("ParamètresDuGraphique", Champs).Invoke(d, Nothing)
    End Sub

    ''' <summary>Runs one PrintPage handler of the épure on a page of the given paper size.</summary>
    Private Shared Function Page(d As RenbeFen.frmDessiner, handler As String, Optional largeur As Integer = 827, Optional hauteur As Integer = 1169) As Bitmap
        Dim b As New Bitmap(largeur, hauteur)
        Dim g = Graphics.FromImage(b)
        g.Clear(Color.White)
        Dim réglages As New PageSettings With {.PaperSize = New PaperSize("A4", largeur, hauteur)}
        Dim ev As New PrintPageEventArgs(g, New Rectangle(0, 0, largeur, hauteur), New Rectangle(0, 0, largeur, hauteur), réglages)
        GetType(RenbeFen.frmDessiner).GetMethod(handler, Champs).Invoke(d, {d, ev})
        g.Dispose()
        Return b
    End Function

    Private Shared Function A4(d As RenbeFen.frmDessiner) As Single
        Return CSng(GetType(RenbeFen.frmDessiner).GetField("A4", Champs).GetValue(d))
    End Function

    ''' <summary>The table's frame: the rows and columns that hold its long black edges.</summary>
    Private Shared Function Cadre(b As Bitmap) As Rectangle
        Dim noir = Function(x As Integer, y As Integer) b.GetPixel(x, y).GetBrightness() < 0.25
        Dim lignes = Enumerable.Range(0, b.Height).Where(Function(y) Enumerable.Range(0, b.Width).Count(Function(x) noir(x, y)) > b.Width / 4).ToList()
        Dim colonnes = Enumerable.Range(0, b.Width).Where(Function(x) Enumerable.Range(0, b.Height).Count(Function(y) noir(x, y)) > b.Height / 4).ToList()
        Return Rectangle.FromLTRB(colonnes.Min(), lignes.Min(), colonnes.Max(), lignes.Max())
    End Function

    ''' <summary>Counts the pixels of a hue in a part of the page.</summary>
    Private Shared Function Teinte(b As Bitmap, r As Rectangle, teinteDe As Func(Of Color, Boolean)) As Integer
        Dim n = 0
        For x = Math.Max(r.Left, 0) To Math.Min(r.Right, b.Width - 1)
            For y = Math.Max(r.Top, 0) To Math.Min(r.Bottom, b.Height - 1)
                If teinteDe(b.GetPixel(x, y)) Then n += 1
            Next
        Next
        Return n
    End Function

    Private Shared ReadOnly Doré As Func(Of Color, Boolean) = Function(c) c.R > 150 And c.B < c.R - 100 And c.G > c.B + 60
    Private Shared ReadOnly Turquoise As Func(Of Color, Boolean) = Function(c) c.R < c.G - 80 And c.R < c.B - 80
    Private Shared ReadOnly Magenta As Func(Of Color, Boolean) = Function(c) c.G < c.R - 100 And c.G < c.B - 100
    Private Shared ReadOnly Sombre As Func(Of Color, Boolean) = Function(c) c.GetBrightness() < 0.4
    Private Shared ReadOnly Rouge As Func(Of Color, Boolean) = Function(c) c.R > 200 And c.G < 90 And c.B < 90

    ''' <summary>Portrait: hour lines inside the frame and the title under it.</summary>
    Private Shared Sub LignesEtTitrePortrait(b As Bitmap, teinteDe As Func(Of Color, Boolean))
        Dim c = Cadre(b)
        Assert.True(Teinte(b, c, teinteDe) > 200)
        Assert.True(Teinte(b, Rectangle.FromLTRB(c.Left, c.Bottom + 3, c.Right, b.Height), teinteDe) > 20)
    End Sub

    ''' <summary>Landscape (the portrait turned clockwise): the title left of the frame.</summary>
    Private Shared Sub LignesEtTitrePaysage(b As Bitmap, teinteDe As Func(Of Color, Boolean))
        Dim c = Cadre(b)
        Assert.True(Teinte(b, c, teinteDe) > 200)
        Assert.True(Teinte(b, Rectangle.FromLTRB(0, c.Top, c.Left - 3, c.Bottom), teinteDe) > 20)
    End Sub

    <Fact>
    Public Sub RawDialInPortraitIsTheLandscapePageTurnedBack()
        AvecÉpure(Sub(d)
                      ' The raw dial's limits, as mnuImprimeEpure sets them for picBase.
                      Dim t = GetType(RenbeFen.frmDessiner)
                      t.GetField("minX", Champs).SetValue(d, RenbeFen.Module2.XcadMin)
                      t.GetField("maxX", Champs).SetValue(d, RenbeFen.Module2.XcadMax)
                      t.GetField("minY", Champs).SetValue(d, RenbeFen.Module2.YcadMin)
                      t.GetField("maxY", Champs).SetValue(d, RenbeFen.Module2.YcadMax)
                      Dim portrait = Page(d, "pd_ImprimeDonnéesBrutesPortrait")
                      Dim paysage = Page(d, "pd_ImprimeDonnéesBrutesPaysage", 1169, 827)
                      paysage.RotateFlip(RotateFlipType.Rotate270FlipNone)
                      ' Each drawn pixel of the portrait is drawn, within a pixel, on the landscape turned back.
                      Dim dessiné = Function(b As Bitmap, x As Integer, y As Integer) b.GetPixel(x, y).ToArgb() <> Color.White.ToArgb()
                      Dim dessinés = 0, écarts = 0
                      For x = 1 To portrait.Width - 2 Step 2
                          For y = 1 To portrait.Height - 2 Step 2
                              If Not dessiné(portrait, x, y) Then Continue For
                              dessinés += 1
                              If Not (From i In {-1, 0, 1} From j In {-1, 0, 1} Where dessiné(paysage, x + i, y + j)).Any() Then écarts += 1
                          Next
                      Next
                      Assert.True(dessinés > 1000)
                      Assert.True(écarts < dessinés / 100)
                  End Sub)
    End Sub

    <Fact>
    Public Sub TableFocusInLandscapeTakesTheLandscapeScale()
        AvecÉpure(Sub(d)
                      Vue(d, d.mnuTableDessiner, d.mnuTableFocus)
                      Dim b = Page(d, "pd_ImprimeFocusTablePaysage")
                      Dim échelle = A4(d)
                      ' The Babylonian page is printed only from its own view.
                      Vue(d, d.mnuDessinerBabyloniques)
                      Page(d, "pd_ImprimeBabyloniquesPaysage")
                      Assert.Equal(A4(d), échelle)
                      ' The header, turned with the page, runs down the right edge.
                      Assert.True(Teinte(b, Rectangle.FromLTRB(Cadre(b).Right + 3, 0, b.Width, b.Height), Sombre) > 100)
                  End Sub)
    End Sub

    <Fact>
    Public Sub TemporaryHoursPrintInPortrait()
        AvecÉpure(Sub(d)
                      Vue(d, d.mnuDessinerTemporaires)
                      LignesEtTitrePortrait(Page(d, "pd_ImprimeTemporairesPortrait"), Doré)
                  End Sub)
    End Sub

    <Fact>
    Public Sub TemporaryHoursPrintInLandscape()
        AvecÉpure(Sub(d)
                      Vue(d, d.mnuDessinerTemporaires)
                      LignesEtTitrePaysage(Page(d, "pd_ImprimeTemporairesPaysage"), Doré)
                  End Sub)
    End Sub

    <Fact>
    Public Sub MeridianInLandscapeDrawsTheDialInBlackOnlyWithTheTemporaryHours()
        AvecÉpure(Sub(d)
                      Vue(d, d.mnuDessinerTemporaires)
                      Dim b = Page(d, "pd_ImprimeMéridiennePaysage", 1169, 827)
                      Dim feuille = New Rectangle(0, 0, b.Width, b.Height)
                      ' The circles and hour lines are black, with no red drawn over them.
                      Assert.True(Teinte(b, feuille, Sombre) > 1000)
                      Assert.Equal(0, Teinte(b, feuille, Rouge))
                  End Sub)
    End Sub

    <Fact>
    Public Sub InaccessibleRawDialInLandscapeDrawsItsCirclesInBlackOnlyWithTheTemporaryHours()
        Try
            Ui.Run(Sub()
                       Dim ci = Inaccessible.Cadran("88")
                       ci.cmdTemBabIta.PerformClick()
                       Dim d = Inaccessible.Epure(ci)
                       d.mnuDessinerTemporairesInac.PerformClick()
                       Inaccessible.Appeler(d, "ParamètresDuGraphique")
                       Dim b = Inaccessible.Pages(d, "pd_ImprimeDonnéesBrutesPaysage").Single()
                       Dim feuille = New Rectangle(0, 0, b.Width, b.Height)
                       Assert.True(Teinte(b, feuille, Sombre) > 1000)
                       Assert.Equal(0, Teinte(b, feuille, Rouge))
                   End Sub)
        Finally
            Inaccessible.Ranger()
        End Try
    End Sub

    <Fact>
    Public Sub BabylonianHoursPrintInPortrait()
        AvecÉpure(Sub(d)
                      Vue(d, d.mnuDessinerBabyloniques)
                      LignesEtTitrePortrait(Page(d, "pd_ImprimeBabyloniquesPortrait"), Turquoise)
                  End Sub)
    End Sub

    <Fact>
    Public Sub ItalianHoursPrintInPortrait()
        AvecÉpure(Sub(d)
                      Vue(d, d.mnuDessinerItaliques)
                      LignesEtTitrePortrait(Page(d, "pd_ImprimeItaliquesPortrait"), Magenta)
                  End Sub)
    End Sub

    <Fact>
    Public Sub ItalianHoursPrintInLandscapeAtTheBabylonianScale()
        AvecÉpure(Sub(d)
                      Vue(d, d.mnuDessinerItaliques)
                      Dim b = Page(d, "pd_ImprimeItaliquesPaysage")
                      Dim échelle = A4(d)
                      ' The Babylonian page is printed only from its own view.
                      Vue(d, d.mnuDessinerBabyloniques)
                      Page(d, "pd_ImprimeBabyloniquesPaysage")
                      Assert.Equal(A4(d), échelle)
                      LignesEtTitrePaysage(b, Magenta)
                  End Sub)
    End Sub

    ''' <summary>
    ''' A wall facing due north at 48°N 2°E (declining 180°) has a second hour range: its mean time page
    ''' in landscape, on a 0.6 x 0.4 m table, writes that range's hour numbers in winter and spring as
    ''' in summer and autumn, turned with the page at the same place.
    ''' </summary>
    <Fact>
    Public Sub SecondRangeHourNumbersOfWinterAndSpringAreWrittenAsThoseOfSummerAndAutumn()
        Ui.Run(Sub()
                   Dim f = Ui.Principal()
                   Ui.Saisir(f, "48", "2", "180")
                   f.cmdCalculer.PerformClick()
                   f.cmdParamTable.PerformClick()
                   Dim t = RenbeFen.My.Forms.frmTableParamètres
                   t.optCentre.PerformClick()
                   t.txtLargeurTab.Text = "0.6" : t.txtHauteurTab.Text = "0.4" : t.txtCentreBG.Text = "0.3" : t.txtCentreBH.Text = "0.1"
                   t.CmdCalculer.PerformClick() : t.cmdQuitter.PerformClick()
                   ' The hours form is closed first, so that it loads again as after its OK.
                   RenbeFen.My.Forms.frmHTU_HTM.Close()
                   f.cmdBonus.PerformClick()
                   RenbeFen.My.Forms.frmBonus.cmdHTU_HTM.PerformClick()
                   RenbeFen.My.Forms.frmHTU_HTM.cmdOK.PerformClick()
                   f.cmdEpure.PerformClick()
                   Dim d = RenbeFen.My.Forms.frmDessiner
                   Try
                       Assert.Equal("18", RenbeFen.Module2.NHH2(2).Heure)
                       Vue(d, d.mnuDonnéesBrutes, d.mnuHTU_HTMAnnéeTable, d.mnuHTU_HTMHiverPrintempsTable)
                       Dim hiver = Page(d, "pd_ImprimeHTU_HMLPaysage")
                       Vue(d, d.mnuHTM_HTUEtéAutomneTable)
                       Dim été = Page(d, "pd_ImprimeHTU_HMLPaysage")
                       ' The frame, the grey date lines and the numbers are the dark ink of both pages.
                       Assert.InRange(Enumerable.Range(0, été.Width).Sum(Function(x) Enumerable.Range(0, été.Height).Count(Function(y) Sombre(hiver.GetPixel(x, y)) AndAlso Not Sombre(été.GetPixel(x, y)))), 0, 20)
                   Finally
                       d.Close()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Summer and autumn print the sidereal entries 0 to 11 alone, winter and spring 12 to 23: at 48°N
    ''' declining 30° west, entries 1 to 11 miss the table and 12 meets it.
    ''' </summary>
    <Fact>
    Public Sub SiderealHoursOfSummerAndAutumnLeaveOutTheLinesOfWinterAndSpring()
        For Each cas In {({"0.3", "0.2", "0.15", "0.1"}, "Paysage"), ({"0.2", "0.3", "0.03", "0.2"}, "Portrait")}
            Ui.Run(Sub()
                       Dim f = Ui.Principal()
                       Ui.Saisir(f, "48", "2", "30")
                       f.lblEstOuest.Text = "Ouest" : f.lblWE.Text = "Ouest"
                       f.cmdCalculer.PerformClick()
                       Dim t = RenbeFen.My.Forms.frmTableParamètres
                       t.Show() : t.optCentre.PerformClick()
                       t.txtLargeurTab.Text = cas.Item1(0) : t.txtHauteurTab.Text = cas.Item1(1)
                       t.txtCentreBG.Text = cas.Item1(2) : t.txtCentreBH.Text = cas.Item1(3)
                       t.CmdCalculer.PerformClick() : t.cmdQuitter.PerformClick()
                       Dim s = RenbeFen.My.Forms.frmHeuresSidérales
                       s.Show() : s.cmdCalculer.PerformClick() : s.Close()
                       f.cmdEpure.PerformClick()
                       Dim d = RenbeFen.My.Forms.frmDessiner
                       Try
                           Vue(d, d.mnuDonnéesBrutes, d.mnuAnnée, d.mnuHiverPrintemps)
                           Dim hiver = Page(d, "pd_ImprimeSidérales" & cas.Item2)
                           Vue(d, d.mnuEtéAutomne)
                           Dim été = Page(d, "pd_ImprimeSidérales" & cas.Item2)
                           ' Entry 0 is drawn in red, and no gold line of the winter page comes back in red.
                           Assert.True(Teinte(été, New Rectangle(0, 0, été.Width, été.Height), Rouge) > 0)
                           Assert.InRange(Enumerable.Range(0, été.Width).Sum(Function(x) Enumerable.Range(0, été.Height).Count(Function(y) Rouge(été.GetPixel(x, y)) AndAlso Doré(hiver.GetPixel(x, y)))), 0, 20)
                       Finally
                           d.Close()
                           f.lblEstOuest.Text = "Est" : f.lblWE.Text = "Est"
                       End Try
                   End Sub)
        Next
    End Sub
End Class
