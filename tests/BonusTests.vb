Imports System.Reflection

''' <summary>
''' The bonus and utility forms, reached as the program reaches them: frmBonus and frmUtilitaires
''' (and FrmCentreInaccessible for the inaccessible centre), on a wall at 48°N 2°E declining 10° east,
''' style 0.1 m. Prints go to the default cups-pdf printer and are counted as the PDFs it writes.
''' </summary>
Public Class BonusTests

    ''' <summary>The main form computed for the wall, after leaving any inaccessible-centre dial as its Quitter does.</summary>
    Private Shared Function Calculé() As RenbeFen.frmParamCadran
        If RenbeFen.Module2.flagInaccessTableFait Then
            Dim ci = RenbeFen.My.Forms.FrmCentreInaccessible
            ci.Show() : Activer(ci) : ci.cmdQuitter.PerformClick()
        End If
        Dim f = Ui.Principal()
        Ui.Saisir(f, "48", "2", "10")
        f.lblEstOuest.Text = "Est" : f.lblWE.Text = "Est"
        f.cmdCalculer.PerformClick()
        Ui.Messages.Clear()
        Return f
    End Function

    ''' <summary>Gives a form the X input focus, as a click does, so that it is Form.ActiveForm (its Quitter closes that).</summary>
    Private Shared Sub Activer(f As Form)
        Using p = Process.Start(New ProcessStartInfo("xdotool", "windowfocus " & f.Handle.ToInt64()) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        For i = 1 To 50
            Application.DoEvents()
            If Form.ActiveForm Is f Then Exit For
            Threading.Thread.Sleep(20)
        Next
    End Sub

    ''' <summary>Runs form work that prints and checks that the printer writes at least as many PDFs (other jobs may share it).</summary>
    Private Shared Sub Imprimés(attendus As Integer, action As Action)
        Dim dossier = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        IO.Directory.CreateDirectory(dossier)
        Dim avant = IO.Directory.GetFiles(dossier)
        Ui.Run(action)
        For i = 1 To 100
            If IO.Directory.GetFiles(dossier).Except(avant).Count() >= attendus Then Exit For
            Threading.Thread.Sleep(300)
        Next
        Assert.InRange(IO.Directory.GetFiles(dossier).Except(avant).Count(), attendus, 99)
    End Sub

    Private Shared Function Dessin(c As Control) As Integer
        Application.DoEvents()
        Using b As New Bitmap(c.Width, c.Height)
            c.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
            Return Ui.PixelsDessinés(b)
        End Using
    End Function

    ''' <summary>Checks that the last page of a height-curve print ends with the grid's last row (under its three title rows): rows are one line apart from the given line under the top margin, a page holding its 969 units in lines less 16.</summary>
    Private Shared Sub DernièreLigneImprimée(c As RenbeFen.frmCooHorizontales, impression As String, première As Integer)
        Dim pages = Inaccessible.Pages(c, impression), h As Single
        Using g = Graphics.FromImage(pages(0)), f As New Font("Arial", 8)
            h = f.GetHeight(g)
        End Using
        Dim ligne = première + c.dgAziHt.RowCount - 4 - (pages.Count - 1) * CInt(Math.Ceiling(969 / h - 16)), p = pages.Last()
        Assert.True(Ui.PixelsDessinés(p.Clone(New RectangleF(100, 100 + ligne * h, 627, h), p.PixelFormat)) > 0)
    End Sub

    ''' <summary>Frames the table from a frmBonus button: its warning, a 0.8 x 0.1 m table refused, then a 0.8 x 0.6 m one with the centre 0.3 m from the left and 0.05 m from the top, which places the style's foot.</summary>
    Private Shared Sub Table(bouton As Func(Of RenbeFen.frmBonus, Button))
        Calculé()
        Dim b = RenbeFen.My.Forms.frmBonus
        b.Show()
        bouton(b).PerformClick()
        Assert.Equal("AVERTISSEMENT.", Ui.Messages.Single().Trim())
        Dim t = RenbeFen.My.Forms.frmTableParamètres
        t.optCentre.Checked = True : t.optCentre.PerformClick()
        t.txtLargeurTab.Text = "0.8" : t.txtHauteurTab.Text = "0.1" : t.txtCentreBG.Text = "0.3" : t.txtCentreBH.Text = "0.05"
        t.CmdCalculer.PerformClick()
        Assert.Equal("Valeurs à modifier.", Ui.Messages.Last())
        t.txtHauteurTab.Text = "0.6" : t.txtCentreBG.Text = "0.3" : t.txtCentreBH.Text = "0.05"
        t.CmdCalculer.PerformClick()
        Assert.Equal("0,288", t.txtDSTBG.Text)
        Assert.Equal("0,124", t.txtDSTBH.Text)
        Activer(t) : t.cmdQuitter.PerformClick()
    End Sub

    <Fact>
    Public Sub AnglesConvertBothWaysAndTooManyMinutesAreRefused()
        Ui.Run(Sub()
                   Calculé()
                   Dim t = RenbeFen.My.Forms.frmTransfoAngulaires
                   t.Show()
                   t.cmdEffacer.PerformClick()
                   t.cmdDms.PerformClick()
                   t.txtA0.Text = "12" : t.txtA1.Text = "30" : t.txtA2.Text = "36"
                   t.cmdDd.PerformClick()
                   Assert.Equal("12°,51000000", t.txtA0.Text)
                   t.cmdRa.PerformClick()
                   Assert.StartsWith("0,218340", t.txtA0.Text)
                   t.cmdEffacer.PerformClick()
                   t.cmdDd.PerformClick()
                   t.txtA0.Text = "12.51"
                   t.cmdDms.PerformClick()
                   Assert.Equal({"12°", "30'", "36''"}, {t.txtA0.Text, t.txtA1.Text, t.txtA2.Text})
                   t.cmdEffacer.PerformClick()
                   t.cmdDms.PerformClick()
                   t.txtA0.Text = "12" : t.txtA1.Text = "75"
                   t.cmdDd.PerformClick()
                   Assert.Equal({"Erreur de saisie"}, Ui.Messages)
                   Assert.Equal("", t.txtA1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub EquationOfTimeTableLongitudeCorrectionCurveAndPrint()
        Imprimés(2, Sub()
                                  Calculé()
                                  Dim u = RenbeFen.My.Forms.frmUtilitaires
                                  u.Show() : u.cmdEquationDuTemps.PerformClick()
                                  Dim q = RenbeFen.My.Forms.frmEquationDuTemps
                                  Assert.Equal("- 0h 8m 0s", q.txtCorLat.Text)
                                  q.cmdCalculer.PerformClick()
                                  ' 11 February, at 12h UT.
                                  Assert.Equal("  11      +14m13s  ", q.dgEqt.Rows(10).Cells(1).Value)
                                  q.cmdGraphique.PerformClick()
                                  Assert.True(Dessin(RenbeFen.My.Forms.frmEQTdessin.picEQTP) > 5000)
                                  RenbeFen.My.Forms.frmEQTdessin.cmdImprimer.PerformClick()
                                  q.cmdAjouter.PerformClick()
                                  ' 2° east: 8 minutes earlier.
                                  Assert.Equal("  11        +6m13s  ", q.dgEqt.Rows(10).Cells(1).Value)
                                  q.cmdImprimer.PerformClick()
                              End Sub)
    End Sub

    <Fact>
    Public Sub LongitudeCorrectionWhoseSecondsRoundToAMinuteIsAddedOnce()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   RenbeFen.My.Forms.frmEquationDuTemps.Close()
                   ' 2°14'59'' east: 8m59.93s, shown as 9m0s.
                   f.txtLongMin.Text = "14" : f.txtLongSec.Text = "59"
                   f.cmdCalculer.PerformClick()
                   Dim u = RenbeFen.My.Forms.frmUtilitaires
                   u.Show() : u.cmdEquationDuTemps.PerformClick()
                   Dim q = RenbeFen.My.Forms.frmEquationDuTemps
                   Dim texte = q.txtCorLat.Text
                   q.cmdCalculer.PerformClick()
                   Dim avant = RenbeFen.Module2.EQTAnnée(10).Co
                   q.cmdAjouter.PerformClick()
                   Dim après = RenbeFen.Module2.EQTAnnée(10).Co
                   q.Close()
                   Assert.Equal("- 0h 9m 0s", texte)
                   Assert.InRange(avant - après, 8.99, 9.01)
               End Sub)
    End Sub

    <Fact>
    Public Sub WallDeclinationFromTwoTrianglesAndMeridianTimeAndPrint()
        Imprimés(1, Sub()
                                  Calculé()
                                  Dim u = RenbeFen.My.Forms.frmUtilitaires
                                  u.Show() : u.cmdDéclinaison.PerformClick()
                                  Dim d = RenbeFen.My.Forms.FrmDéclimur
                                  d.cmdEffacer.PerformClick()
                                  d.txtCa.Text = "3" : d.txtCb.Text = "4" : d.txtCc.Text = "5"
                                  d.cmdCalculer1.PerformClick()
                                  d.txtCaa.Text = "4" : d.txtCbb.Text = "3" : d.txtCcc.Text = "5"
                                  d.cmdCalculer2.PerformClick()
                                  Assert.Equal({"36°52'11''", "53°07'48''Est", "36°52'11''Ouest", "44°59'59''Est"},
                                               {d.txtAa.Text, d.txtDécli1.Text, d.txtDécli2.Text, d.txtDécliMoyenne.Text})
                                  d.txtCa.Text = "1" : d.txtCb.Text = "1" : d.txtCc.Text = "5"
                                  d.cmdCalculer1.PerformClick()
                                  Assert.Equal({"Erreur de saisie"}, Ui.Messages)
                                  d.cmdProcédure.PerformClick()
                                  Dim p = RenbeFen.My.Forms.frmProcédure
                                  p.cmbJours.Text = "30" : p.cmbMois.Text = "Février"
                                  p.cmdCalculer.PerformClick()
                                  Assert.Equal("Erreur de sélection", Ui.Messages.Last())
                                  ' 11 February at 2° west: 12h + 14m13s + 8m.
                                  p.cmbJours.Text = "11" : p.txtDeg.Text = "2" : p.txtMin.Text = "0" : p.txtSec.Text = "0"
                                  p.cmdCalculer.PerformClick()
                                  Assert.Equal({"12h.22m.12s.", "13h.22m.12s.", "14h.22m.12s."}, {p.txtMériCad.Text, p.txtHiver.Text, p.txtEté.Text})
                                  p.cmdImprimeProcédure.PerformClick()
                              End Sub)
    End Sub

    <Fact>
    Public Sub MeridianTimeKeepsTheSignOfACorrectionUnderOneMinute()
        Ui.Run(Sub()
                   Calculé()
                   Dim u = RenbeFen.My.Forms.frmUtilitaires
                   u.Show() : u.cmdDéclinaison.PerformClick()
                   RenbeFen.My.Forms.FrmDéclimur.cmdProcédure.PerformClick()
                   Dim p = RenbeFen.My.Forms.frmProcédure
                   p.lblEstOuest.Text = "   Est   "
                   p.cmbJours.Text = "18" : p.cmbMois.Text = "Avril" : p.txtDeg.Text = "2" : p.txtMin.Text = "21" : p.txtSec.Text = "0"
                   p.cmdCalculer.PerformClick()
                   ' The sun at 12h UT on 18 April 2018, the table's year (6682 days after J2000), from the almanac's
                   ' low-precision formulas: the equation of time, signed as the table signs it (+14m in February),
                   ' is its right ascension less its mean longitude, about -38 s.
                   Dim n = 6682.0, L = 280.46 + 0.9856474 * n, g = (357.528 + 0.9856003 * n) * Math.PI / 180
                   Dim λ = (L + 1.915 * Math.Sin(g) + 0.02 * Math.Sin(2 * g)) * Math.PI / 180, ε = (23.439 - 0.0000004 * n) * Math.PI / 180
                   Dim eqt = Math.IEEERemainder(Math.Atan2(Math.Cos(ε) * Math.Sin(λ), Math.Cos(λ)) * 180 / Math.PI - L, 360) * 240
                   ' 12h less 2°21' (9m24s) plus the equation of time.
                   Dim t = p.txtMériCad.Text.Split("."c)
                   p.cmdQuitter.PerformClick()
                   Assert.InRange(Val(t(0)) * 3600 + Val(t(1)) * 60 + Val(t(2)), 43200 - 564 + eqt - 10, 43200 - 564 + eqt + 10)
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintsTheConstructionAdviceTheGuideAndTheInaccessibleCentreNotes()
        Imprimés(4, Sub()
                                  Calculé()
                                  Dim u = RenbeFen.My.Forms.frmUtilitaires
                                  u.Show() : u.cmdConseils.PerformClick()
                                  RenbeFen.My.Forms.frmLisezmoi.Show()
                                  RenbeFen.My.Forms.frmLisezmoi.cmdImprimer.PerformClick()
                                  RenbeFen.My.Forms.frmInformationsImportantes.Show()
                                  RenbeFen.My.Forms.frmInformationsImportantes.cmdImprimer.PerformClick()
                                  Assert.Equal(3, Ui.Messages.Count)
                              End Sub)
    End Sub

    ''' <summary>Puts the pointer on a point of frmPhotoSat's picture (which reads it on screen, 45 pixels lower) and raises the event.</summary>
    Private Shared Sub Souris(c As Control, x As Integer, y As Integer, évènement As String)
        Cursor.Position = New Point(x, y + 45)
        Application.DoEvents()
        Dim arg As EventArgs = If(évènement = "OnClick", EventArgs.Empty, New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
        GetType(Control).GetMethod(évènement, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {arg})
    End Sub

    <Fact>
    Public Sub DeclinationFromTheSatelliteImageClicks()
        Ui.Run(Sub()
                   Calculé()
                   Dim u = RenbeFen.My.Forms.frmUtilitaires
                   u.Show() : u.cmdGoogle.PerformClick()
                   Dim ps = RenbeFen.My.Forms.frmPhotoSat
                   ps.mnuColler.PerformClick()
                   ' The wall from (100, 300) to (300, 200), the mouse moving on, then the sun side at (300, 400).
                   Souris(ps.picSat, 100, 300, "OnClick")
                   Souris(ps.picSat, 300, 200, "OnClick")
                   Souris(ps.picSat, 300, 210, "OnMouseMove")
                   Souris(ps.picAAA, 300, 400, "OnClick")
                   Assert.Equal("(1/4)    Hémisphère NORD:   Déclinaison = 26° 33' 54''  EST.", ps.LblDéclinaison.Text)
                   ps.mnuAfficherProcédure.PerformClick()
                   Assert.True(RenbeFen.My.Forms.frmInfoPhotoSat.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub StyleThicknessPlacesTheSecondCentreAndPrints()
        Imprimés(1, Sub()
                                  Calculé()
                                  Dim e = RenbeFen.My.Forms.frmEpaisseureDuStyle
                                  e.Show()
                                  Assert.Equal("188°53'11''", e.txtRécupGisement.Text)
                                  e.txtEpaisseur.Text = "0.2"
                                  e.cmdCalculer.PerformClick()
                                  Assert.Equal({"Valeur trop grande."}, Ui.Messages)
                                  e.txtEpaisseur.Text = "0.02"
                                  e.cmdCalculer.PerformClick()
                                  Assert.Equal({"- 0,0198", "+ 0,0031"}, {e.txtX.Text, e.txtY.Text})
                                  Assert.True(Dessin(e.PicAAA) > 300)
                                  e.cmdImprimer.PerformClick()
                              End Sub)
    End Sub

    <Fact>
    Public Sub AzimuthLinesAndAltitudeCurvesOnTheTableAndPrints()
        Imprimés(3, Sub()
                                  Table(Function(b) b.cmdHauteurAzimut)
                                  Dim c = RenbeFen.My.Forms.frmCooHorizontales
                                  Assert.True(c.Visible)
                                  c.optXYCentre.Checked = False : c.optXYStyleDroit.Checked = False
                                  c.cmdCalculAZi.PerformClick()
                                  Assert.Equal("Avertissement.", Ui.Messages.Last())
                                  c.optXYCentre.Checked = True
                                  c.cmdCalculAZi.PerformClick()
                                  Assert.Equal("Droites d'azimuts.", c.lblAziHt.Text)
                                  ' From 80° east to 70° west, 10° apart; the south line passes through the centre.
                                  Assert.Equal(18, c.dgAziHt.ColumnCount)
                                  Assert.Equal({"80° Est", "0° Sud", "70° Ouest"}, {c.dgAziHt.Rows(0).Cells(1).Value, c.dgAziHt.Rows(0).Cells(9).Value, c.dgAziHt.Rows(0).Cells(16).Value})
                                  Assert.Equal("x= 0,0000", c.dgAziHt.Rows(1).Cells(9).Value)
                                  c.cmdImprimerAzimut.PerformClick()
                                  c.cmdCalculHt.PerformClick()
                                  Assert.Equal("Courbes de hauteurs.", c.lblAziHt.Text)
                                  Assert.True(c.dgAziHt.RowCount > 100)
                                  c.cmdImprimerHauteurs.PerformClick()
                              End Sub)
    End Sub

    ''' <summary>
    ''' Computes the wall at the given latitude and hemisphere, 2°E, declining to the given side, frames
    ''' a 0.8 x 0.6 m table from frmBonus's "Azimuts et hauteurs" with the centre at the given distances
    ''' from the left and top edges, and runs the work on frmCooHorizontales; the main form is set back
    ''' to the north after.
    ''' </summary>
    Private Shared Sub Azimuts(latitude As String, hémisphère As String, décli As String, côté As String, centreBG As String, centreBH As String, travail As Action(Of RenbeFen.frmCooHorizontales))
        Dim f = Calculé()
        Try
            Ui.Saisir(f, latitude, "2", décli)
            f.lblNordSud.Text = hémisphère : f.lblEstOuest.Text = côté : f.lblWE.Text = côté
            f.cmdCalculer.PerformClick()
            Dim b = RenbeFen.My.Forms.frmBonus
            b.Show() : b.cmdHauteurAzimut.PerformClick()
            Dim t = RenbeFen.My.Forms.frmTableParamètres
            t.optCentre.Checked = True : t.optCentre.PerformClick()
            t.txtLargeurTab.Text = "0.8" : t.txtHauteurTab.Text = "0.6" : t.txtCentreBG.Text = centreBG : t.txtCentreBH.Text = centreBH
            t.CmdCalculer.PerformClick()
            Activer(t) : t.cmdQuitter.PerformClick()
            travail(RenbeFen.My.Forms.frmCooHorizontales)
        Finally
            f.lblNordSud.Text = "Nord"
        End Try
    End Sub

    ''' <summary>The azimuth lines of a wall at 48°S declining 10° to the given side, on the table that Table frames, with the given origin.</summary>
    Private Shared Sub AzimutsSud(côté As String, styleDroit As Boolean, travail As Action(Of RenbeFen.frmCooHorizontales))
        Azimuts("48", "Sud", "10", côté, "0.3", "0.05", Sub(c)
                                                              c.optXYCentre.Checked = Not styleDroit : c.optXYStyleDroit.Checked = styleDroit
                                                              c.cmdCalculAZi.PerformClick()
                                                              travail(c)
                                                          End Sub)
    End Sub

    <Fact>
    Public Sub HiddenAzimuthPointsOfASouthernWestWallAreDrawnOffTheTable()
        Ui.Run(Sub() AzimutsSud("Ouest", True, Sub(c)
                                                  Assert.Equal("De 87° Ouest  à  0°Nord  et  70° Est", c.txtLimitAzi.Text)
                                                  ' From 1° up a Y of 0 is a hidden point: its circle lies off the table.
                                                  For i = 1 To RenbeFen.Module2.NColAzi
                                                      For r = 4 To RenbeFen.Module1.upTBAzi
                                                          Dim m = RenbeFen.Module2.DAzi(i, r - 2)
                                                          If RenbeFen.Module1.TBAzi(i, r).CooY = 0 Then Assert.True(m.X < -RenbeFen.Module1.LargeurTable OrElse m.Y < -RenbeFen.Module1.HauteurTable, $"{i}, {r - 3}°")
                                                      Next
                                                  Next
                                                  ' At 0° every Y is 0: the 80° Ouest line, seen from 0° up, keeps its circle there.
                                                  Assert.Equal({"80° Ouest", "0,0000"}, {c.dgAziHt.Rows(0).Cells(1).Value, c.dgAziHt.Rows(3).Cells(1).Value})
                                                  Assert.True(RenbeFen.Module2.DAzi(1, 1).X > -RenbeFen.Module1.LargeurTable)
                                              End Sub))
    End Sub

    <Fact>
    Public Sub AzimuthLinesOfASouthernEastWallKeepTheirPointsAlongTheWinterCurve()
        Ui.Run(Sub() AzimutsSud("Est", False, Sub(c)
                                                Assert.Equal("De 68° Ouest  à  0°Nord  et  89° Est", c.txtLimitAzi.Text)
                                                ' The 30° Ouest line at 13°, inside the winter solstice curve.
                                                Assert.Equal({"30° Ouest", "13°", "-0,0942"}, {c.dgAziHt.Rows(0).Cells(4).Value, c.dgAziHt.Rows(16).Cells(0).Value, c.dgAziHt.Rows(16).Cells(4).Value})
                                            End Sub))
    End Sub

    <Fact>
    Public Sub AltitudeCurvesOfANorthWestWallLeaveTheAzimuthLinesAsComputed()
        ' 48° N, a wall declining 100° west: one evening range.
        Ui.Run(Sub() Azimuts("48", "Nord", "100", "Ouest", "0.6", "0.3", Sub(c)
                                                                              c.optXYStyleDroit.PerformClick()
                                                                              c.cmdCalculAZi.PerformClick()
                                                                              Dim azimuts = RenbeFen.Module1.TBAzi.Cast(Of RenbeFen.Module1.Azimut)().Select(Function(a) a.AziY).ToList()
                                                                              c.cmdCalculHt.PerformClick()
                                                                              Assert.Equal("Courbes de hauteurs.", c.lblAziHt.Text)
                                                                              ' The altitude filter blanks altitude points only.
                                                                              Assert.Equal(azimuts, RenbeFen.Module1.TBAzi.Cast(Of RenbeFen.Module1.Azimut)().Select(Function(a) a.AziY).ToList())
                                                                          End Sub))
    End Sub

    <Fact>
    Public Sub AltitudeTableOfASouthernEastWallEndsAtItsAzimuthLimit()
        Ui.Run(Sub() AzimutsSud("Est", True, Sub(c)
                                               Assert.Equal("De 68° Ouest  à  0°Nord  et  89° Est", c.txtLimitAzi.Text)
                                               c.cmdCalculHt.PerformClick()
                                               ' One row a degree from 68° west to 89° east, under the three title rows.
                                               Assert.Equal(3 + 158, c.dgAziHt.RowCount)
                                               Assert.Equal("89° Est", c.dgAziHt.Rows(c.dgAziHt.RowCount - 1).Cells(0).Value)
                                           End Sub))
    End Sub

    <Fact>
    Public Sub AltitudeCurvesPrintEndsWithTheLastAzimuthOfTheTable()
        Ui.Run(Sub() AzimutsSud("Est", True, Sub(c)
                                               c.cmdCalculHt.PerformClick()
                                               DernièreLigneImprimée(c, "pd_ImprimerCourbesHt", 15)
                                           End Sub))
    End Sub

    <Fact>
    Public Sub SouthernMorningAltitudeTableNamesAzimuthsPastTheSouthAsWest()
        ' 5° S, a wall declining 150° east: one morning range, from 74° east past the south (180°).
        Ui.Run(Sub() Azimuts("5", "Sud", "150", "Est", "0.45", "0.2", Sub(c)
                                                                           Assert.True(c.Visible)
                                                                           c.optXYCentre.Checked = True
                                                                           c.cmdCalculAZi.PerformClick()
                                                                           c.cmdCalculHt.PerformClick()
                                                                           Assert.Equal("Courbes de hauteurs.", c.lblAziHt.Text)
                                                                           ' One row per degree: 181° is 179° west, as the azimuth lines name it.
                                                                           Dim azimuts = c.dgAziHt.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToList()
                                                                           Assert.Equal("179° Ouest", azimuts(azimuts.IndexOf("180° Sud") + 1))
                                                                       End Sub))
    End Sub

    <Fact>
    Public Sub SouthernEveningAltitudeTableEndsAtItsAzimuthLimit()
        ' 5° S, a wall declining 150° west: one evening range, from 74° west past the south (180°).
        Ui.Run(Sub() Azimuts("5", "Sud", "150", "Ouest", "0.35", "0.2", Sub(c)
                                                                             Assert.True(c.Visible)
                                                                             c.optXYCentre.Checked = True
                                                                             c.cmdCalculAZi.PerformClick()
                                                                             Assert.Equal("De 74° Ouest  à  180° Sud  et  154° Est", c.txtLimitAzi.Text)
                                                                             c.cmdCalculHt.PerformClick()
                                                                             ' One row a degree from 74° west to 154° east (206°), under the three title rows.
                                                                             Assert.Equal(3 + 133, c.dgAziHt.RowCount)
                                                                             Assert.Equal("154° Est", c.dgAziHt.Rows(c.dgAziHt.RowCount - 1).Cells(0).Value)
                                                                         End Sub))
    End Sub

    <Fact>
    Public Sub SiderealHourLinesOnTheTableAndPrint()
        Imprimés(1, Sub()
                                  Table(Function(b) b.cmdSidérales)
                                  Dim s = RenbeFen.My.Forms.frmHeuresSidérales
                                  s.cmdCalculer.PerformClick()
                                  Assert.Equal(15, s.dgSidérales1.RowCount)
                                  Assert.Equal(15, s.dgSidérales2.RowCount)
                                  s.cmdImprimer.PerformClick()
                              End Sub)
    End Sub

    <Fact>
    Public Sub AnniversaryCurveForADayAndPrint()
        Imprimés(1, Sub()
                                  Calculé()
                                  Dim b = RenbeFen.My.Forms.frmBonus
                                  b.Show() : b.cmdAnniversaire.PerformClick()
                                  Dim a = RenbeFen.My.Forms.frmAnniversaire
                                  a.cmbJours.Text = "31" : a.cmbMois.Text = "Juin"
                                  a.cmdCalculer.PerformClick()
                                  Assert.Equal({"Erreur de sélection"}, Ui.Messages)
                                  a.cmbJours.Text = "14" : a.cmbMois.Text = "Juillet"
                                  a.cmdCalculer.PerformClick()
                                  Dim r = a.dgvGrilleAn1.Rows(3).Cells
                                  Assert.Equal({"5h50m", "262°40'", "V"}, {r(0).Value, r(3).Value, r(5).Value})
                                  ' Whole hours take two lines: no row may reach the one inch margin.
                                  For Each p In Inaccessible.Pages(a, "pd_Imprimer")
                                      Assert.Equal(0, Ui.PixelsDessinés(p.Clone(New Rectangle(0, p.Height - 100, p.Width, 100), p.PixelFormat)))
                                  Next
                                  a.cmdImprimer.PerformClick()
                              End Sub)
    End Sub

    <Fact>
    Public Sub AnniversaryReportOfANorthWestWallFollowsEachHourLine()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   ' A wall declining 120° west: on summer evenings its hour lines come within 45° of the vertical.
                   Ui.Saisir(f, "48", "2", "120")
                   f.lblWE.Text = "Ouest"
                   f.cmdCalculer.PerformClick()
                   RenbeFen.My.Forms.frmAnniversaire.Close()
                   Dim b = RenbeFen.My.Forms.frmBonus
                   b.Show() : b.cmdAnniversaire.PerformClick()
                   Dim a = RenbeFen.My.Forms.frmAnniversaire
                   a.cmbJours.Text = "14" : a.cmbMois.Text = "Juillet"
                   a.cmdCalculer.PerformClick()
                   ' At 19h the line is 40°42' from the vertical: its report is its tangent times the 0.1 m report.
                   Dim r = a.dgvGrilleAn1.Rows.Cast(Of DataGridViewRow)().First(Function(x) CStr(x.Cells(0).Value) = "19h").Cells
                   Assert.Equal({"-40°42'49''", "-0,86056", "-0,0861 "}, {r(1).Value, r(2).Value, r(4).Value})
               End Sub)
    End Sub

    <Fact>
    Public Sub InaccessibleCentreAnniversaryCoordinatesSiderealThicknessAndPrints()
        Imprimés(6, Sub()
                                  Dim ci = Inaccessible.Cadran("88", tronqué:=True)
                                  ci.cmdBonus.PerformClick()
                                  RenbeFen.My.Forms.frmBonus.cmdAnniversaire.PerformClick()
                                  Dim a = RenbeFen.My.Forms.frmAnniversaire
                                  a.cmbJours.Text = "14" : a.cmbMois.Text = "Juillet"
                                  a.cmdCalculer.PerformClick()
                                  Assert.True(a.dgvGrilleAn1.RowCount > 50)
                                  ' Whole hours take two lines: no row may reach the last half inch of the page.
                                  For Each p In Inaccessible.Pages(a, "pd_ImprimerInacc")
                                      Assert.Equal(0, Ui.PixelsDessinés(p.Clone(New Rectangle(0, p.Height - 50, p.Width, 50), p.PixelFormat)))
                                  Next
                                  a.cmdImprimer.PerformClick()
                                  ci.cmdBonus.PerformClick()
                                  RenbeFen.My.Forms.frmBonus.cmdHauteurAzimut.PerformClick()
                                  Dim c = RenbeFen.My.Forms.frmCooHorizontales
                                  Assert.True(c.optXYStyleDroit.Checked)
                                  c.cmdCalculAZi.PerformClick()
                                  Assert.True(c.dgAziHt.RowCount > 50)
                                  c.cmdImprimerAzimut.PerformClick()
                                  c.cmdCalculHt.PerformClick()
                                  c.cmdImprimerHauteurs.PerformClick()
                                  ci.cmdBonus.PerformClick()
                                  RenbeFen.My.Forms.frmBonus.cmdSidérales.PerformClick()
                                  Dim s = RenbeFen.My.Forms.frmHeuresSidérales
                                  s.cmdCalculerInac.PerformClick()
                                  Assert.Equal(15, s.dgSidérales1.RowCount)
                                  s.cmdImprimer.PerformClick()
                                  ci.cmdEpaisseur.PerformClick()
                                  Dim e = RenbeFen.My.Forms.frmEpaisseurDuStyle
                                  e.txtEpaisseur.Text = "0"
                                  e.cmdCalculer.PerformClick()
                                  Assert.Equal("Valeur nulle.", Ui.Messages.Last())
                                  e.txtEpaisseur.Text = "0.01"
                                  e.cmdCalculer.PerformClick()
                                  Assert.NotEqual("", e.txtX.Text)
                                  e.cmdImprimer.PerformClick()
                                  Activer(ci) : ci.cmdQuitter.PerformClick()
                              End Sub)
    End Sub

    <Fact>
    Public Sub InaccessibleCentreAnniversaryWithASinglePointOnTheTable()
        ' A wall declining 88° east on a 0.3 x 0.2 m table: near the summer solstice the day's curve
        ' leaves one point on the table, at 48° N with the style's foot 0.05 m from the left edge, at
        ' 48° S with it 0.25 m from the left edge. One point gives no direction to extend.
        Inaccessible.Ranger()
        Ui.Run(Sub()
                   For Each c In {({"Nord", "0.05", "Juin"}), ({"Sud", "0.25", "Décembre"})}
                       Dim f = Ui.Principal()
                       f.lblNordSud.Text = c(0)
                       Try
                           Dim ci = Inaccessible.Cadran("88", tronqué:=True, bordGauche:=c(1), largeur:="0.3", hauteur:="0.2")
                           ci.cmdBonus.PerformClick()
                           RenbeFen.My.Forms.frmBonus.cmdAnniversaire.PerformClick()
                           Dim a = RenbeFen.My.Forms.frmAnniversaire
                           a.cmbJours.Text = "11" : a.cmbMois.Text = c(2)
                           a.cmdCalculer.PerformClick()
                           Dim points = a.dgvGrilleAn1.Rows.Cast(Of DataGridViewRow)().Skip(1).Select(Function(r) CStr(r.Cells(8).Value)).Where(Function(v) v IsNot Nothing AndAlso v.Trim() <> ">|x|<" AndAlso v.Trim() <> "o")
                           Assert.Equal(1, points.Count())
                           a.Close()
                           Activer(ci) : ci.cmdQuitter.PerformClick()
                       Finally
                           f.lblNordSud.Text = "Nord"
                       End Try
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub InaccessibleCentreAltitudeTableOfANorthWestWallEndsAtItsAzimuthLimit()
        ' Closes the forms an earlier test may have left open with other settings.
        Inaccessible.Ranger()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("100", bordGauche:="0.65", côté:="Ouest")
                   ci.cmdBonus.PerformClick()
                   RenbeFen.My.Forms.frmBonus.cmdHauteurAzimut.PerformClick()
                   Dim c = RenbeFen.My.Forms.frmCooHorizontales
                   c.cmdCalculAZi.PerformClick()
                   Assert.Equal("De 27° Ouest  à 128° Ouest", c.txtLimitAzi.Text)
                   c.cmdCalculHt.PerformClick()
                   ' One row a degree from 27° to 128° west, under the three title rows.
                   Assert.Equal(3 + 102, c.dgAziHt.RowCount)
                   Assert.Equal("128° Ouest", c.dgAziHt.Rows(c.dgAziHt.RowCount - 1).Cells(0).Value)
                   Activer(ci) : ci.cmdQuitter.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub InaccessibleCentreAltitudeCurvesPrintEndsWithTheLastAzimuth()
        Inaccessible.Ranger()
        Ui.Run(Sub()
                   Dim ci = Inaccessible.Cadran("100", bordGauche:="0.65", côté:="Ouest")
                   ci.cmdBonus.PerformClick()
                   RenbeFen.My.Forms.frmBonus.cmdHauteurAzimut.PerformClick()
                   Dim c = RenbeFen.My.Forms.frmCooHorizontales
                   c.cmdCalculAZi.PerformClick()
                   c.cmdCalculHt.PerformClick()
                   DernièreLigneImprimée(c, "pd_ImprimerCourbesHtInaccessible", 14)
                   Activer(ci) : ci.cmdQuitter.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub ClockShadowLengthAndHoursForm()
        Ui.Run(Sub()
                   Calculé()
                   RenbeFen.My.Forms.frmUtilitaires.Show() : RenbeFen.My.Forms.frmUtilitaires.cmdHorloge.PerformClick()
                   Dim h = RenbeFen.My.Forms.frmHorloge
                   Assert.Equal(Format(Now, "D"), h.txtDate.Text)
                   RenbeFen.My.Forms.frmUtilitaires.Show() : RenbeFen.My.Forms.frmUtilitaires.cmdOmbreParamètres.PerformClick()
                   Dim o = RenbeFen.My.Forms.frmOmbreParamètres
                   Assert.True(o.optParam4.Checked)
                   o.optParam5.PerformClick()
                   Assert.Equal(5.0, RenbeFen.Module1.OmbreCoef)
                   Assert.Equal(0, RenbeFen.My.Forms.frmParamCadran.dgwGrille.ColumnCount)
                   o.optParam4.PerformClick()
                   ' With no table yet, the hours form sends to the table settings first.
                   Dim b = RenbeFen.My.Forms.frmBonus
                   b.Show()
                   Assert.Equal("Heures en Temps Universel", b.cmdHTU_HTM.Text)
                   b.cmdHTU_HTM.PerformClick()
                   Assert.Equal("AVERTISSEMENT.", Ui.Messages.Single().Trim())
                   Assert.Equal("Heures en temps universel.", RenbeFen.My.Forms.frmHTU_HTM.Text.Trim())
                   Assert.True(RenbeFen.My.Forms.frmTableParamètres.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub SouthernDialLeavesTheDecemberPointBeforeSunriseBeyondTheHorizon()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   Try
                       ' 34° S, 151° E, a wall declining 60° east: on 22 December the sun rises at about
                       ' 4h52m solar time, so at 4h50m the point lies beyond the horizon, at 4h55m on the dial.
                       Ui.Saisir(f, "34", "151", "60")
                       f.lblNordSud.Text = "Sud"
                       f.cmdCalculer.PerformClick()
                       Dim décembre = Function(h As String) RenbeFen.Module1.lgHr.First(Function(r) r.Heure = h).Dec22.Trim()
                       Assert.Equal({"o", "0,1499"}, {décembre("4h50m"), décembre("4h55m")})
                   Finally
                       f.lblNordSud.Text = "Nord"
                   End Try
               End Sub)
    End Sub

    ''' <summary>The hours of the sidereal lines drawn (Flag 1) for a wall at 48°N 2°E declining to the given side, on a 0.3 x 0.2 m table framed from frmBonus with the centre at the given distances from the left and top edges.</summary>
    Private Shared Function HeuresSidéralesTracées(décli As String, côté As String, centreBG As String, centreBH As String) As String
        Dim f = Calculé()
        Ui.Saisir(f, "48", "2", décli)
        f.lblEstOuest.Text = côté : f.lblWE.Text = côté
        f.cmdCalculer.PerformClick()
        Dim b = RenbeFen.My.Forms.frmBonus
        b.Show() : b.cmdSidérales.PerformClick()
        Dim t = RenbeFen.My.Forms.frmTableParamètres
        t.optCentre.Checked = True : t.optCentre.PerformClick()
        t.txtLargeurTab.Text = "0.3" : t.txtHauteurTab.Text = "0.2" : t.txtCentreBG.Text = centreBG : t.txtCentreBH.Text = centreBH
        t.CmdCalculer.PerformClick()
        Activer(t) : t.cmdQuitter.PerformClick()
        Dim s = RenbeFen.My.Forms.frmHeuresSidérales
        s.Show() : s.cmdCalculer.PerformClick()
        Return String.Join(" ", RenbeFen.Module2.DssS.Where(Function(l) l.Flag = 1).Select(Function(l) If(l.Heure, "?")))
    End Function

    <Fact>
    Public Sub SiderealLinesThatFallKeepTheirHourAfterALineOffTheTable()
        Ui.Run(Sub()
                   ' On a small table some lines miss it; each falling line drawn after one still shows its hour.
                   Assert.Equal("7 8 9 10 11 12 13 14 15 16 17 18 19 20 21 22 23 0 1 2 3", HeuresSidéralesTracées("10", "Est", "0.15", "0.02"))
                   ' The same on a morning wall declining 135° east, whose lines another routine computes.
                   Assert.Equal("18 17 16 11 10 9 8 7 6 5 4 3 2 1 24 23 22 21 20 19", HeuresSidéralesTracées("135", "Est", "0.05", "0.1"))
               End Sub)
    End Sub

    <Fact>
    Public Sub StyleThicknessOfAFullSouthWallIsToTheRightAndIsComputedAgainAfterTabbingIntoTheBox()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   Ui.Saisir(f, "48", "2", "0")
                   f.cmdCalculer.PerformClick()
                   RenbeFen.My.Forms.frmEpaisseureDuStyle.Close()
                   Dim e = RenbeFen.My.Forms.frmEpaisseureDuStyle
                   e.Show()
                   e.txtEpaisseur.Text = "0.02"
                   e.cmdCalculer.PerformClick()
                   ' C(2) is drawn right of C(1), so X is positive as in the other sectors.
                   Assert.Equal({"+ 0,0200", "0,0000"}, {e.txtX.Text, e.txtY.Text})
                   ' Coming back into the box, by the keyboard as by a click, starts a new entry.
                   Activer(e) : e.txtEpaisseur.Focus()
                   Assert.Equal("", e.txtEpaisseur.Text)
                   e.txtEpaisseur.Text = "0.01"
                   e.cmdCalculer.PerformClick()
                   Assert.Equal("+ 0,0100", e.txtX.Text)
                   e.cmdFermer.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Pastes a 1000 x 700 picture into a new frmPhotoSat, draws the wall from (x1, y1) to (x2, y2) and clicks its sun side at (x3, y3).</summary>
    Private Shared Function Photo(x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer, x3 As Integer, y3 As Integer) As RenbeFen.frmPhotoSat
        RenbeFen.My.Forms.frmPhotoSat = Nothing
        Clipboard.SetImage(New Bitmap(1000, 700))
        Dim u = RenbeFen.My.Forms.frmUtilitaires
        u.Show() : u.cmdGoogle.PerformClick()
        Dim ps = RenbeFen.My.Forms.frmPhotoSat
        ps.mnuColler.PerformClick()
        Souris(ps.picSat, x1, y1, "OnClick")
        Souris(ps.picSat, x2, y2, "OnClick")
        Souris(ps.picSat, x2, y2 + 10, "OnMouseMove")
        Souris(ps.picAAA, x3, y3, "OnClick")
        Return ps
    End Function

    <Fact>
    Public Sub SatelliteDeclinationCarriesRoundedSecondsAndKeepsTheWallDrawn()
        Ui.Run(Sub()
                   Calculé()
                   ' A wall rising 70 pixels over 121 declines 30° 02' 59.7'' east.
                   Dim ps = Photo(100, 300, 221, 230, 221, 400)
                   Assert.Equal("(1/4)    Hémisphère NORD:   Déclinaison = 30° 03' 00''  EST.", ps.LblDéclinaison.Text)
                   Assert.True(Dessin(ps.picAAA) > 20)
                   RenbeFen.My.Forms.frmPhotoSat = Nothing
               End Sub)
    End Sub

    <Fact>
    Public Sub SatelliteDeclinationOfANorthSouthWallFollowsTheClickedSide()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   Try
                       ' The wall drawn upwards, the sun on its west side, then in the south on its east side.
                       Assert.Equal("(1/4)    Hémisphère NORD:   Déclinaison = 90° 00' 00''  OUEST.", Photo(200, 400, 200, 100, 100, 250).LblDéclinaison.Text)
                       f.lblNordSud.Text = "Sud"
                       Assert.Equal("(1/4)    Hémisphère SUD:   Déclinaison = 90° 00' 00''  EST.", Photo(200, 400, 200, 100, 300, 250).LblDéclinaison.Text)
                   Finally
                       f.lblNordSud.Text = "Nord"
                       RenbeFen.My.Forms.frmPhotoSat = Nothing
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub AWideTableIsQuestionedOnce()
        Ui.Run(Sub()
                   Calculé()
                   Dim b = RenbeFen.My.Forms.frmBonus
                   b.Show() : b.cmdHauteurAzimut.PerformClick()
                   Dim t = RenbeFen.My.Forms.frmTableParamètres
                   t.optCentre.Checked = True : t.optCentre.PerformClick()
                   t.txtLargeurTab.Text = "0.9" : t.txtHauteurTab.Text = "0.25" : t.txtCentreBG.Text = "0.3" : t.txtCentreBH.Text = "0.05"
                   Ui.Messages.Clear()
                   t.CmdCalculer.PerformClick()
                   Assert.Equal({"Vérification à faire."}, Ui.Messages)
                   Activer(t) : t.cmdQuitter.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub ClearedAnglesAreNotCheckedAsTheLastFormatAndMoreThan24HoursAreRefused()
        Ui.Run(Sub()
                   Calculé()
                   Dim t = RenbeFen.My.Forms.frmTransfoAngulaires
                   t.Show()
                   t.cmdEffacer.PerformClick()
                   t.cmdDd.PerformClick()
                   t.txtA0.Text = "12.51"
                   t.cmdDms.PerformClick()
                   t.cmdEffacer.PerformClick()
                   ' No format is chosen yet, so 75 is not taken for minutes of the last one.
                   t.txtA1.Text = "75"
                   Souris(t.txtA2, 0, 0, "OnClick")
                   Assert.Empty(Ui.Messages)
                   t.cmdHms.PerformClick()
                   ' 23 h 60 m 60 s is 24 h 1 m.
                   t.txtA0.Text = "23" : t.txtA1.Text = "60" : t.txtA2.Text = "60"
                   t.cmdDms.PerformClick()
                   Assert.Equal({"Erreur de saisie"}, Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub ATableTooNarrowForTheStyleLeavesNothingToValidate()
        Ui.Run(Sub()
                   Dim f = Calculé()
                   ' 48° N, a wall declining 100° east: a morning dial, framed 0.8 m wide, then 0.1 m.
                   Ui.Saisir(f, "48", "2", "100")
                   f.cmdCalculer.PerformClick()
                   Dim b = RenbeFen.My.Forms.frmBonus
                   b.Show() : b.cmdHauteurAzimut.PerformClick()
                   Dim t = RenbeFen.My.Forms.frmTableParamètres
                   For Each largeur In {"0.8", "0.1"}
                       t.optCentre.Checked = True : t.optCentre.PerformClick()
                       t.txtLargeurTab.Text = largeur : t.txtHauteurTab.Text = "0.3" : t.txtCentreBG.Text = "0.05" : t.txtCentreBH.Text = "0.1"
                       t.CmdCalculer.PerformClick()
                   Next
                   Assert.Equal("Style trop long pour cette largeur de table.", Ui.Messages.Last())
                   Assert.False(t.cmdQuitter.Enabled)
                   t.Close()
               End Sub)
    End Sub
End Class
