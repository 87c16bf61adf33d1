''' <summary>
''' The views of the épure (frmDessiner) painted on a Bitmap: a wall at 48°N 2°E declining 10° east
''' with a style of 0.1 m, computed on the main form and drawn by the épure's menus.
''' </summary>
Public Class DessinerPaintTests
    Implements IDisposable

    ''' <summary>Closes the épure and the table form, so that the next test loads them anew.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Run(Sub()
                   For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) TypeOf x Is RenbeFen.frmDessiner OrElse TypeOf x Is RenbeFen.frmTableParamètres).ToList()
                       f.Close()
                   Next
                   Application.DoEvents()
               End Sub)
    End Sub

    ''' <summary>Computes the dial, then opens the épure with the raw data drawn.</summary>
    Private Shared Function Epure(Optional avant As Action(Of RenbeFen.frmParamCadran) = Nothing) As RenbeFen.frmDessiner
        Dim f = Ui.Principal()
        Ui.Saisir(f, "48", "2", "10")
        f.lblEstOuest.Text = "Est" : f.lblWE.Text = "Est"
        f.cmdCalculer.PerformClick()
        If avant IsNot Nothing Then avant(f)
        f.cmdEpure.PerformClick()
        Dim d = RenbeFen.My.Forms.frmDessiner
        d.mnuDonnéesBrutes.PerformClick()
        Return d
    End Function

    ''' <summary>The named view of the épure painted on a Bitmap, once it is the one shown.</summary>
    Private Shared Function Image(d As RenbeFen.frmDessiner, nom As String) As Bitmap
        Dim p = d.Controls(nom)
        Assert.True(p.Visible)
        Dim b As New Bitmap(p.Width, p.Height)
        p.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
        Return b
    End Function

    <Fact>
    Public Sub RawDataPaintsTheColouredDeclinationsAndTheHourLines()
        Ui.Run(Sub()
                   Dim d = Epure()
                   d.mnuDécliColor.PerformClick()
                   Dim b = Image(d, "picBase")
                   ' White hour lines, and the December column of the circles in blue.
                   Assert.True(Inaccessible.Contient(b, Color.White))
                   Assert.True(Inaccessible.Contient(b, Color.FromArgb(0, 0, 255)))
                   Assert.Equal("Données brutes", d.lblCadranType.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub FocusOnTheMeanTimeMeridianPaintsItsCurve()
        Ui.Run(Sub()
                   Dim d = Epure(Sub(f) f.cmdMéridienne.PerformClick())
                   d.mnuEffacerMéridienneTM.PerformClick()
                   d.mnuFocusMéri.PerformClick()
                   Dim b = Image(d, "picMéridienne")
                   Dim milieu = RenbeFen.Module2.MHP(RenbeFen.Module2.upMHP \ 2)
                   Assert.True(Inaccessible.Contient(b, Color.FromArgb(milieu.R, milieu.V, milieu.B)))
                   Assert.Equal("Focus sur la méridienne de temps moyen", d.lblCadranType.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub FocusOnTheLegalHourPaintsItsCurve()
        Ui.Run(Sub()
                   Dim d = Epure(Sub(f)
                                     f.txtHLégale.Text = "14" : f.txtMLégales.Text = "30"
                                     f.cmdHlégale.PerformClick()
                                 End Sub)
                   d.mnuDessinerLégale.PerformClick()
                   d.mnuFocusHeureLégale.PerformClick()
                   Dim b = Image(d, "picFocus")
                   Dim milieu = RenbeFen.Module2.LgHP(RenbeFen.Module2.upLgHP \ 2)
                   Assert.True(Inaccessible.Contient(b, Color.FromArgb(milieu.R, milieu.V, milieu.B)))
                   Assert.Equal("Heure en Temps Universel:  14h.30mn.", d.lblCadranType.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub FocusOnTheTablePaintsItsOutlineAndColouredPoints()
        Ui.Run(Sub()
                   Dim d = Epure()
                   d.mnuDécliColor.PerformClick()
                   Table(d, "0.3", "0.2", "0.15", "0.02")
                   d.mnuTableDessiner.PerformClick()
                   d.mnuTableFocus.PerformClick()
                   Dim b = Image(d, "picTable")
                   ' The outline and the hour lines in white; the December points in blue, while the
                   ' table's unused slots (column 0) take no colour.
                   Assert.True(Inaccessible.Contient(b, Color.White))
                   Assert.True(Inaccessible.Contient(b, Color.FromArgb(0, 0, 255)))
                   Assert.Equal("Table du cadran", d.lblCadranType.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheConicalStyleRunsDownItsRightEdge()
        Ui.Run(Sub()
                   Dim d = Epure()
                   d.mnuStyleConique.PerformClick()
                   Dim b = Image(d, "PicStyleConique")
                   ' The cone's right edge is white at x = 55.5, halfway between y = 17.5 and 57.
                   Dim champ = Function(nom As String) CSng(GetType(RenbeFen.frmDessiner).GetField(nom, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d))
                   Dim x = CInt(champ("dx") + 55.5 * champ("Coef")), y = CInt(champ("Ybi") - (champ("dy") + 37 * champ("Coef")))
                   Assert.True((From i In {-1, 0, 1} From j In {-1, 0, 1} Where b.GetPixel(x + i, y + j).ToArgb() = Color.White.ToArgb()).Any())
               End Sub)
    End Sub

    ''' <summary>
    ''' At 48°N declining 30° west, sidereal entries 1 to 11 miss the table and 12 meets it: the
    ''' summer and autumn view leaves out the gold line of winter entry 12.
    ''' </summary>
    <Fact>
    Public Sub SiderealHoursOfSummerAndAutumnLeaveOutTheLinesOfWinterAndSpring()
        Ui.Run(Sub()
                   Dim d = Epure(Sub(f)
                                     Ui.Saisir(f, "48", "2", "30")
                                     f.lblEstOuest.Text = "Ouest" : f.lblWE.Text = "Ouest"
                                     f.cmdCalculer.PerformClick()
                                     Dim t = RenbeFen.My.Forms.frmTableParamètres
                                     t.Show() : t.optCentre.PerformClick()
                                     t.txtLargeurTab.Text = "0.3" : t.txtHauteurTab.Text = "0.2" : t.txtCentreBG.Text = "0.15" : t.txtCentreBH.Text = "0.1"
                                     t.CmdCalculer.PerformClick() : t.cmdQuitter.PerformClick()
                                     Dim s = RenbeFen.My.Forms.frmHeuresSidérales
                                     s.Show() : s.cmdCalculer.PerformClick() : s.Close()
                                     f.lblEstOuest.Text = "Est" : f.lblWE.Text = "Est"
                                 End Sub)
                   d.mnuAnnée.PerformClick() : d.mnuHiverPrintemps.PerformClick()
                   Dim hiver = Image(d, "picHS")
                   d.mnuEtéAutomne.PerformClick()
                   Dim été = Image(d, "picHS")
                   ' Entry 0 is drawn in red, and no gold line of winter comes back in red.
                   Dim rouge = Function(x As Integer, y As Integer) été.GetPixel(x, y).ToArgb() = Color.OrangeRed.ToArgb()
                   Assert.True(Inaccessible.Contient(été, Color.OrangeRed))
                   Assert.InRange((From x In Enumerable.Range(0, été.Width) From y In Enumerable.Range(0, été.Height) Where rouge(x, y) AndAlso hiver.GetPixel(x, y).ToArgb() = Color.Gold.ToArgb()).Count(), 0, 20)
               End Sub)
    End Sub

    ''' <summary>Sets the table from the épure's menu: its size, and its centre's distances from the left and top edges.</summary>
    Private Shared Sub Table(d As RenbeFen.frmDessiner, largeur As String, hauteur As String, gauche As String, haut As String)
        d.mnuTableParamètres.PerformClick()
        Dim t = RenbeFen.My.Forms.frmTableParamètres
        t.optCentre.PerformClick()
        t.txtLargeurTab.Text = largeur : t.txtHauteurTab.Text = hauteur : t.txtCentreBG.Text = gauche : t.txtCentreBH.Text = haut
        t.CmdCalculer.PerformClick()
        t.cmdQuitter.PerformClick()
    End Sub

    ''' <summary>
    ''' A wall at 48°N declining 10° east with a style of 0.3 m, on a table 0.2 m wide and 0.8 m
    ''' high with the centre 0.1 m from its left and top edges, shown by the given menu: the pixels
    ''' of the given colour painted outside the table's frame (2 pixels of slack).
    ''' </summary>
    Private Shared Function HorsDuCadreÉtroit(vue As Func(Of RenbeFen.frmDessiner, ToolStripMenuItem), nom As String, couleur As Color) As Integer
        Dim d = Epure(Sub(f)
                          Ui.Saisir(f, "48", "2", "10", "0.3")
                          f.cmdCalculer.PerformClick()
                          f.cmdTemBabIta.PerformClick()
                      End Sub)
        Table(d, "0.2", "0.8", "0.1", "0.1")
        vue(d).PerformClick()
        Dim b = Image(d, nom)
        Dim champ = Function(n As String) CSng(GetType(RenbeFen.frmDessiner).GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d))
        Dim cadre = RenbeFen.Module2.DssTabH
        Dim gauche = champ("dx") + cadre(1).x1 * champ("Coef"), droite = champ("dx") + cadre(4).x1 * champ("Coef")
        Dim haut = champ("Ybi") - (champ("dy") + cadre(1).y2 * champ("Coef")), bas = champ("Ybi") - (champ("dy") + cadre(1).y1 * champ("Coef"))
        Return (From x In Enumerable.Range(0, b.Width) From y In Enumerable.Range(0, b.Height)
                Where (x < gauche - 2 OrElse x > droite + 2 OrElse y < haut - 2 OrElse y > bas + 2) AndAlso b.GetPixel(x, y).ToArgb() = couleur.ToArgb()).Count()
    End Function

    ''' <summary>
    ''' Babylonian hours 6 and 7 run from beyond the right edge of the narrow table to beyond its
    ''' left edge: each is cut at both edges, so none of their turquoise shows outside the frame.
    ''' </summary>
    <Fact>
    Public Sub BabylonianLinesCrossingBothSidesOfANarrowTableStayInsideItsFrame()
        Ui.Run(Sub()
                   Assert.Equal(0, HorsDuCadreÉtroit(Function(d) d.mnuDessinerBabyloniques, "picBabyloniques", Color.Turquoise))
               End Sub)
    End Sub

    ''' <summary>
    ''' Italic hours 17 and 18 run from beyond the left edge of the same table to beyond its right
    ''' edge: each is cut at both edges, so none of their magenta shows outside the frame.
    ''' </summary>
    <Fact>
    Public Sub ItalicLinesCrossingBothSidesOfANarrowTableStayInsideItsFrame()
        Ui.Run(Sub()
                   Assert.Equal(0, HorsDuCadreÉtroit(Function(d) d.mnuDessinerItaliques, "picItaliques", Color.Magenta))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheMaximizedMenuBarShowsItsLastMenus()
        Ui.Run(Sub()
                   Dim d = Epure()
                   ' The menu bar follows the maximized window, not the designed size, once the
                   ' window manager has maximized it.
                   Ui.Attendre(Function() d.mnuCoorHorizontales.Visible)
                   Assert.True(d.mnuSidérales.Visible)
                   Assert.True(d.mnuCoorHorizontales.Visible)
               End Sub)
    End Sub
End Class
