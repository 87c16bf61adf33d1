Imports System.Drawing.Printing
Imports System.Reflection

''' <summary>
''' The dial whose centre cannot be reached: a wall at 48°N 2°E declining east, a table 0.8 x 0.6 m
''' with the straight style's foot 0.15 m from the left edge and 0.1 m from the top, a straight
''' style 0.2 m high.
''' </summary>
Friend NotInheritable Class Inaccessible

    ''' <summary>
    ''' Types the place and the wall on the main form and computes it, then sets the table and the
    ''' style on FrmCentreInaccessible and computes the dial there. The wall declines east unless
    ''' côté says "Ouest", and stands at 2° E unless longitude says otherwise.
    ''' </summary>
    Public Shared Function Cadran(décli As String, Optional tronqué As Boolean = False, Optional bordGauche As String = "0.15", Optional largeur As String = "0.8", Optional hauteur As String = "0.6", Optional côté As String = "Est", Optional longitude As String = "2") As RenbeFen.FrmCentreInaccessible
        Dim f = Ui.Principal()
        Ui.Saisir(f, "48", longitude, décli)
        f.lblEstOuest.Text = "Est" : f.lblWE.Text = côté
        f.txtLieuDit.Text = "Essai"
        f.cmdCalculer.PerformClick()
        ' Below 85° the main form asks through frmDécision; its choice of the straight style closes
        ' it through Form.ActiveForm, which a display without a window manager never has, then shows
        ' FrmCentreInaccessible.
        Dim décision = Application.OpenForms.OfType(Of RenbeFen.frmDécision)().FirstOrDefault()
        If décision IsNot Nothing Then décision.Close() : RenbeFen.My.Forms.FrmCentreInaccessible.Show()
        Dim ci = RenbeFen.My.Forms.FrmCentreInaccessible
        ci.cmdParamètrerLaTable.PerformClick()
        Dim t = RenbeFen.My.Forms.frmTableParamètres
        t.txtLargeurTab.Text = largeur : t.txtHauteurTab.Text = hauteur : t.txtDSTBG.Text = bordGauche : t.txtDSTBH.Text = "0.1"
        t.CmdCalculer.PerformClick()
        t.cmdQuitter.PerformClick()
        If tronqué Then ci.optStyleTronqué.PerformClick() Else ci.optStyleDroit.PerformClick()
        ci.txtStyleDroit.Text = "0.2"
        Ui.Messages.Clear()
        ci.cmdCalculer.PerformClick()
        Return ci
    End Function

    ''' <summary>
    ''' Closes the forms a test opened, so that the next one opens them anew and no grid or drawing
    ''' is still being painted when the tests end.
    ''' </summary>
    Public Shared Sub Ranger()
        Ui.Run(Sub()
                   For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) TypeOf x Is RenbeFen.FrmCentreInaccessible OrElse TypeOf x Is RenbeFen.frmDessinerInaccessible OrElse TypeOf x Is RenbeFen.frmTableParamètres).ToList()
                       f.Close()
                   Next
                   Application.DoEvents()
               End Sub)
    End Sub

    ''' <summary>The épure of the dial with the raw data drawn, as its menu draws it.</summary>
    Public Shared Function Epure(ci As RenbeFen.FrmCentreInaccessible) As RenbeFen.frmDessinerInaccessible
        ci.cmdEpure.PerformClick()
        Dim d = RenbeFen.My.Forms.frmDessinerInaccessible
        d.mnuDonnéesBrutesInac.PerformClick()
        Return d
    End Function

    ''' <summary>Calls a private member of a form, as its own events do.</summary>
    Public Shared Sub Appeler(form As Form, nom As String, ParamArray args() As Object)
        form.GetType().GetMethod(nom, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, args)
    End Sub

    ''' <summary>
    ''' Runs a PrintPage handler on A4 pages drawn in Bitmaps (hundredths of an inch, margins of one
    ''' inch), page after page while it asks for more. Large gives the page with its sides swapped.
    ''' </summary>
    Public Shared Function Pages(form As Form, handler As String, Optional large As Boolean = False) As List(Of Bitmap)
        Dim w As Integer = If(large, 1169, 827), h As Integer = If(large, 827, 1169)
        Dim page As New PageSettings() With {.PaperSize = New PaperSize("A4", w, h)}
        Dim l As New List(Of Bitmap)
        Do
            Dim b As New Bitmap(w, h)
            Dim ev As PrintPageEventArgs
            Using g = Graphics.FromImage(b)
                g.Clear(Color.White)
                ev = New PrintPageEventArgs(g, New Rectangle(100, 100, w - 200, h - 200), New Rectangle(0, 0, w, h), page)
                Appeler(form, handler, form, ev)
            End Using
            l.Add(b)
            If Not ev.HasMorePages Then Return l
        Loop While l.Count < 10
        Return l
    End Function

    ''' <summary>Whether the two pictures are the same, pixel for pixel.</summary>
    Public Shared Function MêmeImage(a As Bitmap, b As Bitmap) As Boolean
        Dim fa As New IO.MemoryStream, fb As New IO.MemoryStream
        a.Save(fa, Imaging.ImageFormat.Png) : b.Save(fb, Imaging.ImageFormat.Png)
        Return fa.ToArray().SequenceEqual(fb.ToArray())
    End Function

    ''' <summary>Whether the picture holds a pixel of exactly this colour.</summary>
    Public Shared Function Contient(b As Bitmap, c As Color) As Boolean
        For x = 0 To b.Width - 1
            For y = 0 To b.Height - 1
                If b.GetPixel(x, y).ToArgb() = c.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Share of the cells of a 12 x 12 grid where two pictures of one size agree on holding ink or
    ''' not.
    ''' </summary>
    Public Shared Function Accord(a As Bitmap, b As Bitmap) As Double
        Dim n = 0
        For i = 0 To 11
            For j = 0 To 11
                If Encre(a, i, j) = Encre(b, i, j) Then n += 1
            Next
        Next
        Return n / 144
    End Function

    Private Shared Function Encre(b As Bitmap, i As Integer, j As Integer) As Boolean
        For x = i * b.Width \ 12 To (i + 1) * b.Width \ 12 - 1 Step 2
            For y = j * b.Height \ 12 To (j + 1) * b.Height \ 12 - 1 Step 2
                If b.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' A paysage page is the portrait page turned a quarter turn clockwise: the handler's page
    ''' must match the portrait handler's page laid out with the sides swapped, then turned.
    ''' </summary>
    Public Shared Sub PaysageTourné(d As RenbeFen.frmDessinerInaccessible, paysage As String, portrait As String)
        Dim p = Pages(d, paysage).Single()
        Dim tourné = Pages(d, portrait, large:=True).Single()
        tourné.RotateFlip(RotateFlipType.Rotate90FlipNone)
        Assert.True(Ui.PixelsDessinés(p) > 1000)
        Assert.InRange(Accord(p, tourné), 0.95, 1.0)
    End Sub
End Class

Public Class InaccessibleCentreTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Inaccessible.Ranger()
    End Sub

    <Fact>
    Public Sub LoadTakesThePlaceAndTheWallAndMarksTheCentreOut()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("88")
                   Assert.True(RenbeFen.Module1.flagCentreOut)
                   Assert.Equal("48°0'0''", ci.txtLati.Text)
                   Assert.Equal("Nord", ci.lblLati.Text)
                   Assert.Equal("88°0'0''", ci.txtDécli.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub CalculerGivesTheHourLinesEveryFiveMinutesAndTheStyleFoot()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("88")
                   Assert.Empty(Ui.Messages)
                   ' The frame is the table less 2 cm each way; the foot lies 2 cm nearer its corner.
                   Assert.Equal(Format(0.76, "#0.0000"), ci.txtLargeurCadre.Text)
                   Assert.Equal("+" & Format(0.13, "#0.0000"), ci.txtSDX.Text)
                   Assert.Equal("+" & Format(0.48, "#0.0000"), ci.txtSDy.Text)
                   ' A heading row, one row per hour line, a closing row.
                   Assert.Equal(RenbeFen.Module1.upAABB + 3, ci.dgwGrille.RowCount)
                   Assert.Equal("4h", RenbeFen.Module1.AABB(0).Heure)
                   Assert.Equal("4h5m", RenbeFen.Module1.AABB(1).Heure)
               End Sub)
    End Sub

    <Fact>
    Public Sub CalculerRefusesAFootTooFarFromTheLeftEdgeOfAnEastWall()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("88", bordGauche:="0.6")
                   Assert.Equal({"Calcul refusé"}, Ui.Messages)
                   ' The table comes back for the distance to be corrected.
                   Assert.True(Application.OpenForms.OfType(Of RenbeFen.frmTableParamètres)().Single().Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub MeridianListsTheDaysOfTheYear()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("80")
                   Assert.True(ci.cmdMéridienne.Enabled)
                   ci.cmdMéridienne.PerformClick()
                   Assert.True(RenbeFen.Module2.flagMéridienneTMFait)
                   ' A heading row and the days 1 to upEqTp - 1.
                   Assert.Equal(RenbeFen.Module1.upEqTp, ci.dgwGrille.RowCount)
                   Assert.Equal(RenbeFen.Module1.EqTp(1).EqDate, RenbeFen.Module1.MTMinac(1).EqDate)
               End Sub)
    End Sub

    <Fact>
    Public Sub MeridianPrintedAgainAfterItsMinutePagesStartsAtPageOne()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("80")
                   ci.cmdMéridienne.PerformClick()
                   ' Imprimer prints the table, then the two minute pages, each as its own job.
                   Inaccessible.Pages(ci, "pd_ImprimeMéridienne")
                   Dim premier = Inaccessible.Pages(ci, "pd_ImprimeMéridienne")
                   Inaccessible.Pages(ci, "pd_ImprimeMinutesMéridienne1")
                   Inaccessible.Pages(ci, "pd_ImprimeMinutesMéridienne2")
                   Dim second = Inaccessible.Pages(ci, "pd_ImprimeMéridienne")
                   ' The same pages, "Page 1" on the first one included.
                   Assert.Equal(premier.Count, second.Count)
                   For p = 0 To premier.Count - 1
                       Assert.True(Inaccessible.MêmeImage(premier(p), second(p)), "page " & (p + 1))
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub TemBabItaCyclesThroughItsThreeTables()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("88")
                   ci.cmdTemBabIta.PerformClick()
                   Assert.Equal("Tableau (1 / 3)", ci.lblOrdre1.Text)
                   Assert.True(RenbeFen.Module2.flagHeuresDiversesFait)
                   ci.cmdTemBabIta.PerformClick()
                   Assert.Equal("Tableau (2 / 3)", ci.lblOrdre2.Text)
                   ci.cmdTemBabIta.PerformClick()
                   Assert.Equal("Tableau (3 / 3)", ci.lblOrdre1.Text)
                   Assert.Equal("Afficher les heures temporaires, babyloniques, italiques.    (1/3)", ci.cmdTemBabIta.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub LegalHourListsEveryDateOfTheTable()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("88")
                   ci.txtHLégale.Text = "8" : ci.txtMLégales.Text = "30"
                   ci.cmdHLégale.PerformClick()
                   Assert.Equal("8h.30mn.", RenbeFen.Module1.HLégaleDemandée)
                   Assert.True(RenbeFen.Module2.flagHeuresLégalesFait)
                   Assert.Equal(RenbeFen.Module1.upEqTpHL + 1, ci.dgwGrille.RowCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub LegalHourGivesEachDateItsOwnSolarTime()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("88")
                   ci.txtHLégale.Text = "8" : ci.txtMLégales.Text = "30"
                   ci.cmdHLégale.PerformClick()
                   ' On 22 December 8h30 at 2° E is 8m later by the longitude and 1m27s by the
                   ' equation of time.
                   Assert.Equal("- 09m 27s", RenbeFen.Module1.EqTpHL(1).EqCorrection)
                   Assert.Equal("8h 39m 27s", RenbeFen.Module1.EqTpHL(1).EqHeure)
               End Sub)
    End Sub

    <Fact>
    Public Sub CancellingThePrintDialogPrintsNothing()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("88")
                   Assert.True(ci.cmdImprimer.Enabled)
                   Ui.Réponse = DialogResult.Cancel
                   ci.cmdImprimer.PerformClick()
                   Assert.False(RenbeFen.Module1.flagImpStyleFait)
               End Sub)
    End Sub

    <Fact>
    Public Sub LegalHourRefusesMoreThanSixtyMinutes()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("88")
                   ci.txtHLégale.Text = "8" : ci.txtMLégales.Text = "75"
                   ci.cmdHLégale.PerformClick()
                   Assert.Contains(Ui.Messages, Function(m) m.Trim() = "ERREUR de SAISIE")
                   Assert.Equal("", ci.txtMLégales.Text)
                   Assert.Equal(0, ci.dgwGrille.RowCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintsTheDeclinationTableOverPagesAndStartsAgainAfter()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("88")
                   Dim p = Inaccessible.Pages(ci, "pd_ImprimeLigneDéclinaison")
                   ' 102 rows and their blank lines need two pages of 1 inch margins.
                   Assert.Equal(2, p.Count)
                   Assert.Equal(0, RenbeFen.Module1.LigneTab)
                   Assert.Equal(0, RenbeFen.Module1.NbPages)
                   Assert.True(Ui.PixelsDessinés(p(1)) > 1000)
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintsTheTangencyPointsOfATruncatedStyle()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("88", tronqué:=True)
                   Dim p = Inaccessible.Pages(ci, "pd_ImprimeLigneDéclinaisonSuite").Single()
                   Assert.Contains(RenbeFen.Module2.HeureXY, Function(h) h.strX1 <> Nothing)
                   ' Rows are printed under the 13 heading lines (one line is about 13 hundredths).
                   Assert.True(Ui.PixelsDessinés(p.Clone(New Rectangle(100, 100 + 14 * 13, 627, 200), p.PixelFormat)) > 100)
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintsTheLegalHourTableOnTwoPages()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("88")
                   ci.txtHLégale.Text = "8" : ci.txtMLégales.Text = "30"
                   ci.cmdHLégale.PerformClick()
                   Dim p = Inaccessible.Pages(ci, "pd_ImprimeHeuresLégales")
                   Assert.Equal(2, p.Count)
                   Assert.Equal(0, RenbeFen.Module1.LigneTab)
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintsTheTemporaryHourTableAboveTheBottomMargin()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("88")
                   ci.cmdTemBabIta.PerformClick()
                   ' A date row takes two lines, an hour row one: no row may reach the one inch margin.
                   For Each p In Inaccessible.Pages(ci, "pd_imprimeHeuresAnciennes3")
                       Assert.Equal(0, Ui.PixelsDessinés(p.Clone(New Rectangle(0, p.Height - 100, p.Width, 100), p.PixelFormat)))
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub LegalHourOfANorthWestWallPutsTheDateOnItsShadowLine()
        Ui.Run(Sub()
                   ' Toulouse, a wall declining 92° west; a table 0.6 x 0.6 whose straight style, 0.1 m
                   ' high, has its foot at (0.43, 0.48) of the frame.
                   Dim f = Ui.Principal()
                   Ui.Saisir(f, "43", "1", "92", "0.2")
                   f.txtLatMin.Text = "36" : f.txtLongMin.Text = "26"
                   f.lblEstOuest.Text = "Est" : f.lblWE.Text = "Ouest"
                   f.cmdCalculer.PerformClick()
                   Dim ci = RenbeFen.My.Forms.FrmCentreInaccessible
                   ci.cmdParamètrerLaTable.PerformClick()
                   Dim t = RenbeFen.My.Forms.frmTableParamètres
                   t.txtLargeurTab.Text = "0.6" : t.txtHauteurTab.Text = "0.6" : t.txtDSTBG.Text = "0.45" : t.txtDSTBH.Text = "0.1"
                   t.CmdCalculer.PerformClick()
                   t.cmdQuitter.PerformClick()
                   ci.optStyleDroit.PerformClick()
                   ci.txtStyleDroit.Text = "0.1"
                   ci.cmdCalculer.PerformClick()
                   ci.txtHLégale.Text = "15" : ci.txtMLégales.Text = "0"
                   ci.cmdHLégale.PerformClick()
                   ' On 22 December 15h00 is 15h07m11s solar, 46.80° past noon, the sun at -23°26'.
                   Dim d = RenbeFen.Module1.EqTpHL(1)
                   Assert.Equal("- 07m 11s", d.EqCorrection)
                   Dim φ = 43.6 * Math.PI / 180, mur = 92 * Math.PI / 180
                   Dim H = (45 + 7 / 4 + 11 / 240) * Math.PI / 180, δ = -(23 + 26 / 60) * Math.PI / 180
                   ' The sun towards east, north and up, then along the wall's outward normal and its
                   ' rightward side.
                   Dim e = -Math.Cos(δ) * Math.Sin(H), n = Math.Cos(φ) * Math.Sin(δ) - Math.Sin(φ) * Math.Cos(δ) * Math.Cos(H)
                   Dim u = Math.Sin(φ) * Math.Sin(δ) + Math.Cos(φ) * Math.Cos(δ) * Math.Cos(H)
                   Dim sN = -e * Math.Sin(mur) - n * Math.Cos(mur), sX = e * Math.Cos(mur) - n * Math.Sin(mur)
                   ' The shadow of the style's tip, and the centre, where the polar axis through the tip
                   ' meets the wall: the date's line joins them.
                   Dim x = 0.43 - 0.1 * sX / sN, y = 0.48 - 0.1 * u / sN
                   Dim k = 0.1 / (-Math.Cos(φ) * Math.Cos(mur))
                   Dim xC = 0.43 + k * Math.Cos(φ) * Math.Sin(mur), yC = 0.48 - k * Math.Sin(φ)
                   Dim écart = Function(px As String, py As String) Math.Abs((CDbl(px) - x) * (yC - y) - (CDbl(py) - y) * (xC - x)) / Math.Sqrt((xC - x) ^ 2 + (yC - y) ^ 2)
                   Assert.InRange(écart(d.Ax, d.Ay), 0, 0.0002)
                   Assert.InRange(écart(d.Bx, d.By), 0, 0.0002)
               End Sub)
    End Sub

    <Fact>
    Public Sub LegalHourOfASouthernEastWallGivesEachDateItsOwnSolarHour()
        Ui.Run(Sub()
                   Dim f = Ui.Principal()
                   f.lblNordSud.Text = "Sud"
                   Try
                       Dim ci = Inaccessible.Cadran("88", bordGauche:="0.6")
                       ci.txtHLégale.Text = "8" : ci.txtMLégales.Text = "0"
                       ci.cmdHLégale.PerformClick()
                       ' Each date's solar hour is 8h less that date's own correction.
                       Dim d1 = RenbeFen.Module1.EqTpHL(1), d2 = RenbeFen.Module1.EqTpHL(2)
                       Assert.Equal("- 09m 27s", d1.EqCorrection)
                       Assert.Equal("8h 9m 27s", d1.EqHeure)
                       Assert.Equal("- 08m 57s", d2.EqCorrection)
                       Assert.Equal("8h 8m 57s", d2.EqHeure)
                   Finally
                       f.lblNordSud.Text = "Nord"
                   End Try
               End Sub)
    End Sub
End Class

Public Class InaccessibleDrawingTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Inaccessible.Ranger()
    End Sub

    ''' <summary>The legal hour 8h30 computed, drawn, then the focus on it.</summary>
    Private Shared Function FocusLégal() As RenbeFen.frmDessinerInaccessible
        Dim ci = Inaccessible.Cadran("88")
        ci.txtHLégale.Text = "8" : ci.txtMLégales.Text = "30"
        ci.cmdHLégale.PerformClick()
        Dim d = Inaccessible.Epure(ci)
        d.mnuDessinerLégaleInac.PerformClick()
        d.mnuFocusHeureLégaleInac.PerformClick()
        Return d
    End Function

    <Fact>
    Public Sub LoadWritesThePlaceAndOffersTheRawData()
        Ui.Run(Sub()
                   Dim d = Inaccessible.Epure(Inaccessible.Cadran("88"))
                   Assert.Equal("Latitude = 48°0'0''_Nord", d.lblLatitude.Text)
                   Assert.True(d.mnuDonnéesBrutesInac.Enabled)
                   Assert.True(d.picBaseInaccessible.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheRawDialBoxFollowsTheMaximizedWindow()
        Ui.Run(Sub()
                   Dim d = Inaccessible.Epure(Inaccessible.Cadran("88"))
                   ' The window manager maximizes the window beyond its designed 1069 x 746.
                   Ui.Attendre(Function() d.ClientSize.Width > 1069)
                   Assert.InRange(d.ClientSize.Width - d.picBaseInaccessible.Right, 0, 10)
                   Assert.InRange(d.ClientSize.Height - d.picBaseInaccessible.Bottom, 0, 60)
               End Sub)
    End Sub

    <Fact>
    Public Sub AKeyShowsTheDialAgainFromAFocus()
        Ui.Run(Sub()
                   Dim d = FocusLégal()
                   Assert.False(d.picBaseInaccessible.Visible)
                   Inaccessible.Appeler(d, "OnKeyPress", New KeyPressEventArgs(" "c))
                   Assert.True(d.picBaseInaccessible.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub FocusOnTheLegalHourPaintsItsCurve()
        Ui.Run(Sub()
                   Dim d = FocusLégal()
                   Assert.True(d.picFocusLégales.Visible)
                   Dim b As New Bitmap(d.picFocusLégales.Width, d.picFocusLégales.Height)
                   d.picFocusLégales.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
                   Dim milieu = RenbeFen.Module2.LgHP(RenbeFen.Module2.upLgHP \ 2)
                   Assert.True(Inaccessible.Contient(b, Color.FromArgb(milieu.R, milieu.V, milieu.B)))
                   Assert.Equal("Focus sur l'heure en Temps Universel", d.lblCadranType.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' At 20° E the legal hour is the local mean time. With the mean time hours of the Bonus form and
    ''' their raw data drawn for the whole year, leaving the focus on that hour offers the three raw
    ''' data items again, as leaving the focus on the Universal Time hour does.
    ''' </summary>
    <Fact>
    Public Sub LeavingTheLocalMeanTimeFocusOffersTheRawDataOfTheMeanTimeHoursAgain()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("88", longitude:="20")
                   ci.txtHLégale.Text = "8" : ci.txtMLégales.Text = "30"
                   ci.cmdHLégale.PerformClick()
                   ' The hours form is closed first, so that it loads again as after its OK.
                   RenbeFen.My.Forms.frmHTU_HTM.Close()
                   ci.cmdBonus.PerformClick()
                   RenbeFen.My.Forms.frmBonus.cmdHTU_HTM.PerformClick()
                   RenbeFen.My.Forms.frmHTU_HTM.cmdOK.PerformClick()
                   Dim d = Inaccessible.Epure(ci)
                   d.mnuHTU_HTMAnnéeComplèteDB.PerformClick()
                   d.mnuDessinerLégaleInac.PerformClick()
                   d.mnuFocusHeureLégaleInac.PerformClick()
                   Assert.Equal("Désactiver le focus sur l'heure moyenne locale", d.mnuFocusHeureLégaleInac.Text)
                   Assert.False(d.mnuHTU_HTMAnnéeComplèteDB.Enabled)
                   d.mnuFocusHeureLégaleInac.PerformClick()
                   Assert.True(d.picBaseInaccessible.Visible)
                   Assert.Equal({True, True, True}, {d.mnuHTU_HTMAnnéeComplèteDB.Enabled, d.mnuHTU_HTMHiverPrintempsDB.Enabled, d.mnuHTU_HTMEtéAutomneDB.Enabled})
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintsTheLegalHourFocus()
        Ui.Run(Sub()
                   Dim d = FocusLégal()
                   Inaccessible.Appeler(d, "ParamètresDuGraphique")
                   Dim p = Inaccessible.Pages(d, "pd_ImprimeHeureMoyennePortrait").Single()
                   Dim milieu = RenbeFen.Module2.LgHP(RenbeFen.Module2.upLgHP \ 2)
                   Assert.True(Inaccessible.Contient(p, Color.FromArgb(milieu.R, milieu.V, milieu.B)))
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintsTheLegalHourFocusTurned()
        Ui.Run(Sub()
                   Dim d = FocusLégal()
                   Inaccessible.Appeler(d, "ParamètresDuGraphique")
                   Inaccessible.PaysageTourné(d, "pd_ImprimeHeureMoyennePaysage", "pd_ImprimeHeureMoyennePortrait")
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintsTheMeridianFocusTurned()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("80")
                   ci.cmdMéridienne.PerformClick()
                   Dim d = Inaccessible.Epure(ci)
                   d.mnuFocusMéridienneTMinac.PerformClick()
                   Inaccessible.Appeler(d, "ParamètresDuGraphique")
                   Inaccessible.PaysageTourné(d, "pd_ImprimeMéridiennePaysage", "pd_ImprimeMéridiennePortrait")
               End Sub)
    End Sub

    ''' <summary>
    ''' The temporary, Babylonian and Italic hours computed and the épure open on them. The épure prints
    ''' a table taller than wide in portrait, a wider one in paysage.
    ''' </summary>
    Private Shared Function HeuresAnciennes(Optional portrait As Boolean = False) As RenbeFen.frmDessinerInaccessible
        Dim ci = If(portrait, Inaccessible.Cadran("88", largeur:="0.6", hauteur:="0.8"), Inaccessible.Cadran("88"))
        ci.cmdTemBabIta.PerformClick()
        Dim d = Inaccessible.Epure(ci)
        d.mnuDessinerTemporairesInac.PerformClick()
        Inaccessible.Appeler(d, "ParamètresDuGraphique")
        Return d
    End Function

    <Fact>
    Public Sub PrintsTheTemporaryHours()
        Ui.Run(Sub()
                   Dim p = Inaccessible.Pages(HeuresAnciennes(portrait:=True), "pd_ImprimeTemporairesPortrait").Single()
                   Assert.True(Inaccessible.Contient(p, Color.Orange))
                   Assert.False(Inaccessible.Contient(p, Color.Magenta))
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintsTheTemporaryHoursTurned()
        Ui.Run(Sub() Inaccessible.PaysageTourné(HeuresAnciennes(), "pd_ImprimeTemporairesPaysage", "pd_ImprimeTemporairesPortrait"))
    End Sub

    <Fact>
    Public Sub PrintsTheItalicHoursTurned()
        Ui.Run(Sub()
                   Dim p = Inaccessible.Pages(HeuresAnciennes(), "pd_ImprimeItaliquesPaysage").Single()
                   Assert.True(Inaccessible.Contient(p, Color.Magenta))
                   Assert.False(Inaccessible.Contient(p, Color.Orange))
               End Sub)
    End Sub

    <Fact>
    Public Sub TemporaryHourLabelsAboveFiftyEightDegreesSitHalfwayAlongTheirOwnLines()
        Ui.Run(Sub()
                   ' Helsinki, 60°10' N 24°56' E: beyond 58° each temporary hour is a curve, and the
                   ' curves start and end at different points of the year.
                   Dim f = Ui.Principal()
                   Ui.Saisir(f, "60", "24", "88")
                   f.txtLatMin.Text = "10" : f.txtLongMin.Text = "56"
                   f.lblEstOuest.Text = "Est" : f.lblWE.Text = "Est"
                   f.cmdCalculer.PerformClick()
                   Dim décision = Application.OpenForms.OfType(Of RenbeFen.frmDécision)().FirstOrDefault()
                   If décision IsNot Nothing Then décision.Close() : RenbeFen.My.Forms.FrmCentreInaccessible.Show()
                   Dim ci = RenbeFen.My.Forms.FrmCentreInaccessible
                   ci.cmdParamètrerLaTable.PerformClick()
                   Dim t = RenbeFen.My.Forms.frmTableParamètres
                   t.txtLargeurTab.Text = "0.8" : t.txtHauteurTab.Text = "0.6" : t.txtDSTBG.Text = "0.15" : t.txtDSTBH.Text = "0.1"
                   t.CmdCalculer.PerformClick()
                   t.cmdQuitter.PerformClick()
                   ci.optStyleDroit.PerformClick()
                   ci.txtStyleDroit.Text = "0.2"
                   ci.cmdCalculer.PerformClick()
                   ci.cmdTemBabIta.PerformClick()
                   Dim d = Inaccessible.Epure(ci)
                   d.mnuDessinerTemporaires.PerformClick()
                   Dim pic = d.Controls.Find("picTemporaires", True).Single()
                   Dim b As New Bitmap(pic.Width, pic.Height)
                   pic.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
                   Dim champ = Function(nom As String) CSng(d.GetType().GetField(nom, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d))
                   Dim H = RenbeFen.Module2.HTempo, courbes = 0, sansNuméro As New List(Of Integer)
                   For i = 0 To 12
                       ' Each hour's white number is written halfway between the first and the last
                       ' segment of its own curve.
                       Dim traits = Enumerable.Range(0, 187).Where(Function(j) H(i, j).x1 <> 0 And H(i, j + 1).x1 <> 0).ToList()
                       If traits.Count = 0 Then Continue For
                       courbes += 1
                       Dim m = CInt((traits.First() + traits.Last()) / 2)
                       Dim x = CInt(champ("dx") + H(i, m).x1 * champ("Coef")), y = CInt(champ("Ybi") - (champ("dy") + H(i, m).y1 * champ("Coef")))
                       Dim blanc = Function(px As Integer, py As Integer) px >= 0 AndAlso py >= 0 AndAlso px < b.Width AndAlso py < b.Height AndAlso Math.Min(b.GetPixel(px, py).R, Math.Min(b.GetPixel(px, py).G, b.GetPixel(px, py).B)) > 200
                       If Not Enumerable.Range(x, 10).Any(Function(px) Enumerable.Range(y, 17).Any(Function(py) blanc(px, py))) Then sansNuméro.Add(i)
                   Next
                   ' The hours 0 to 5 reach the table.
                   Assert.Equal(6, courbes)
                   Assert.Empty(sansNuméro)
               End Sub)
    End Sub

    ''' <summary>With the dial alone shown by the keys, a key brings it back from the style view.</summary>
    <Fact>
    Public Sub AKeyShowsTheDialAgainFromTheStyle()
        Ui.Run(Sub()
                   Dim d = Inaccessible.Epure(Inaccessible.Cadran("88"))
                   Inaccessible.Appeler(d, "OnKeyPress", New KeyPressEventArgs(" "c))
                   d.mnuStyleConique.PerformClick()
                   Assert.False(d.picBaseInaccessible.Visible)
                   Inaccessible.Appeler(d, "OnKeyPress", New KeyPressEventArgs(" "c))
                   Assert.True(d.picBaseInaccessible.Visible)
               End Sub)
    End Sub
End Class
