Imports System.Drawing.Printing

Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

#Region "Impressions portrait et paysage manquantes"

    ' The raw dial in portrait is the landscape page turned back a quarter turn.
    Private Sub pd_ImprimeDonnéesBrutesPortrait(sender As Object, ev As PrintPageEventArgs)
        ImprimeSurFeuilleTournée(ev, AddressOf pd_ImprimeDonnéesBrutesPaysage, -90)
    End Sub

    ' The table focus in landscape is the portrait page turned a quarter turn clockwise.
    Private Sub pd_ImprimeFocusTablePaysage(sender As Object, ev As PrintPageEventArgs)
        ImprimeSurFeuilleTournée(ev, AddressOf pd_ImprimeFocusTablePortrait, 90)
    End Sub

    Private Sub pd_ImprimeTemporairesPortrait(sender As Object, ev As PrintPageEventArgs)
        ImprimeHeuresDiverses(ev, "Heures temporaires", picTemporaires)
    End Sub

    Private Sub pd_ImprimeTemporairesPaysage(sender As Object, ev As PrintPageEventArgs)
        ImprimeSurFeuilleTournée(ev, AddressOf pd_ImprimeTemporairesPortrait, 90)
    End Sub

    Private Sub pd_ImprimeBabyloniquesPortrait(sender As Object, ev As PrintPageEventArgs)
        ImprimeHeuresDiverses(ev, "Heures babyloniques", picBabyloniques)
    End Sub

    Private Sub pd_ImprimeItaliquesPortrait(sender As Object, ev As PrintPageEventArgs)
        ImprimeHeuresDiverses(ev, "Heures italiques", picItaliques)
    End Sub

    Private Sub pd_ImprimeItaliquesPaysage(sender As Object, ev As PrintPageEventArgs)
        ImprimeSurFeuilleTournée(ev, AddressOf pd_ImprimeItaliquesPortrait, 90)
    End Sub

    ''' <summary>
    ''' Runs the PrintPage handler of the other orientation on the sheet turned a quarter turn: the
    ''' handler is given the paper with width and height exchanged, and the Graphics turns its
    ''' drawing back onto the real sheet (Angle 90 clockwise, -90 counter-clockwise).
    ''' </summary>
    Private Sub ImprimeSurFeuilleTournée(ev As PrintPageEventArgs, Impression As PrintPageEventHandler, Angle As Single)
        Dim Papier As PaperSize = ev.PageSettings.PaperSize
        Dim Feuille As PageSettings = CType(ev.PageSettings.Clone(), PageSettings)
        Feuille.PaperSize = New PaperSize(Papier.PaperName, Papier.Height, Papier.Width)
        If Angle > 0 Then ev.Graphics.TranslateTransform(Papier.Width, 0) Else ev.Graphics.TranslateTransform(0, Papier.Height)
        ev.Graphics.RotateTransform(Angle)
        Dim m As Rectangle = ev.MarginBounds
        Impression(Me, New PrintPageEventArgs(ev.Graphics, New Rectangle(m.Y, m.X, m.Height, m.Width),
                                              New Rectangle(0, 0, ev.PageBounds.Height, ev.PageBounds.Width), Feuille))
    End Sub

    ''' <summary>
    ''' Scale A4 of a table printed in landscape, as pd_ImprimeBabyloniquesPaysage computes it: the
    ''' table height against the length of the sheet. Neither test holds for a table higher than
    ''' wide, and A4 is then left as it was.
    ''' </summary>
    Private Sub ÉchellePaysage(Longueur As Single, Largeur As Single)
        Dim ratio1 As Single = HauteurTable / LargeurTable
        Dim ratio2 As Single = Largeur / Longueur
        If ratio1 <= 1 And ratio1 >= ratio2 Then A4 = Longueur / (HauteurTable + HauteurTable / 1.3)
        If ratio1 < ratio2 Then A4 = Longueur / (HauteurTable + HauteurTable / (0.3 + (ratio1 - 0.25) / (ratio2 - 0.25)))
    End Sub

    ''' <summary>
    ''' Prints in portrait the temporary, Babylonian or Italian hour table named by Titre, with the
    ''' layers of pd_ImprimeBabyloniquesPaysage (frame, optional grid, hour lines, solstice curves,
    ''' gnomon, title) and the page of pd_ImprimeFocusTablePortrait (scale, header, table line). On
    ''' the sheet turned for the landscape print the scale is the landscape one.
    ''' </summary>
    Private Sub ImprimeHeuresDiverses(ev As PrintPageEventArgs, Titre As String, Vue As PictureBox)

        Dim page As Graphics = ev.Graphics
        Dim Pta, j As Integer
        Dim PageWidth As Single = ev.PageSettings.PaperSize.Width
        Dim PageHeight As Single = ev.PageSettings.PaperSize.Height
        Dim fontheightTitre As Single = New Font("Arial", 8).GetHeight(page)
        Dim ratio1 As Single = LargeurTable / HauteurTable
        Dim ratio2 As Single = PageWidth / PageHeight

        If ratio1 <= 1 And ratio1 <= ratio2 Then A4 = PageHeight / (HauteurTable + HauteurTable / 5)
        If ratio1 > ratio2 Then A4 = PageHeight / (HauteurTable + HauteurTable / (5 - (ratio1 / ratio2 - 1) * 3 / (1 / ratio2 - 1)))
        If ratio2 > 1 Then ÉchellePaysage(PageWidth, PageHeight)
        Dim decalageX As Single = (PageWidth / 2) - ((maxX + minX) / 2) * A4 - fontheightTitre
        Dim decalageY As Single = (PageHeight / 2) + ((maxY + minY) / 2) * A4

        Dim Pt = Function(x As Single, y As Single) New PointF(x * A4 + decalageX, -y * A4 + decalageY)

        Dim PenGray05 As New Pen(Color.Gray, 0.5)
        Dim PenGray As New Pen(Color.Gray, 1)
        Dim PenBlack05 As New Pen(Color.Black, 1)
        Dim PenBlack As New Pen(Color.Black, 2.5)
        Dim PenLime As New Pen(Color.Lime, 1)

        page.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, fontheightTitre * 2, fontheightTitre)
        page.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, fontheightTitre * 2, fontheightTitre * 2)
        page.DrawString(lblStyle.Text, New Font("Arial", 8), Brushes.Black, fontheightTitre * 2, fontheightTitre * 3)
        If frmParamCadran.optHeureLocale.Checked Then page.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue, fontheightTitre * 2, fontheightTitre * 4)
        If frmParamCadran.optHeureGreenwich.Checked Then page.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue, fontheightTitre * 2, fontheightTitre * 4)
        page.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, fontheightTitre * 2, PageHeight - fontheightTitre * 3)

        Dim Trame, Solstices As Boolean
        Dim Couleur As Color
        Select Case Titre
            Case "Heures temporaires" : Trame = flagTrameTemporaires : Solstices = flagCleanSolsticesTemporaires : Couleur = Color.Gold
            Case "Heures babyloniques" : Trame = flagTrameBabyloniques : Solstices = flagCleanSolsticesBabyloniques : Couleur = Color.Turquoise
            Case Else : Trame = flagTrameItaliques : Solstices = flagCleanSolsticesItaliques : Couleur = Color.Magenta
        End Select

        If flagTablesTBI Then
            For Pta = 1 To upDssTabH
                page.DrawLine(PenBlack, Pt(DssTabH(Pta).x1, DssTabH(Pta).y1), Pt(DssTabH(Pta).x2, DssTabH(Pta).y2))
            Next Pta
        End If

        If Trame Then
            For Pta = 0 To upTabDec
                ' The point is the corner of the circle's square, as on the screen picture.
                Dim p As PointF = Pt(TabDec(Pta).X, TabDec(Pta).Y)
                page.DrawEllipse(PenGray05, p.X, p.Y, TabDec(Pta).R * A4, TabDec(Pta).R * A4)
            Next Pta
            For Pta = 0 To upTabHeure
                page.DrawLine(PenGray, Pt(TabHeure(Pta).x1, TabHeure(Pta).y1), Pt(TabHeure(Pta).x2, TabHeure(Pta).y2))
                Dim p As PointF = Pt(TabHeure(Pta).x3, TabHeure(Pta).y3)
                ' The label ends near its mark: 7 units to the left per character.
                page.DrawString(TabHeure(Pta).Heure, New Font("Arial", 12), Brushes.Gray, p.X - 7 * Len(TabHeure(Pta).Heure), p.Y)
            Next Pta
        End If

        ' An hour line, with its number at the middle of the printed line.
        Dim PenHeure As New Pen(Couleur)
        Dim Ligne = Sub(x1 As Single, y1 As Single, x2 As Single, y2 As Single, N As String)
                        Dim p1 As PointF = Pt(x1, y1)
                        Dim p2 As PointF = Pt(x2, y2)
                        page.DrawLine(PenHeure, p1, p2)
                        page.DrawString(N, New Font("Arial", 9), Brushes.Black, (p1.X + p2.X) / 2, (p1.Y + p2.Y) / 2)
                    End Sub

        Select Case Titre
            Case "Heures temporaires"
                If (RécupLat * (180 / JP_Pi)) <= 58 Then
                    For Pta = 0 To upTabTempo
                        Ligne(TabTempo(Pta).x1, TabTempo(Pta).y1, TabTempo(Pta).x2, TabTempo(Pta).y2, NumTabTempo(Pta).H)
                    Next Pta
                Else
                    ' The 13 curves of TabHTL, joined face by face as picTemporaires_paint joins
                    ' them; slot 188 carries each curve's label.
                    For Pta = 0 To 12
                        If flagSud Or flagMéridional Then
                            For j = 1 To 188
                                If TabHTL(Pta, j).heure = Nothing Then Exit For
                                page.DrawLine(PenHeure, Pt(TabHTL(Pta, j - 1).x, TabHTL(Pta, j - 1).y), Pt(TabHTL(Pta, j).x, TabHTL(Pta, j).y))
                            Next j
                        End If
                        For j = 1 To 187
                            If (flagMatinSoir And TabHTL(Pta, j).heure <> Nothing And TabHTL(Pta, j + 1).x <> 0) Or
                               ((flagSeptentrional Or flagAustral) And TabHTL(Pta, j).heure <> Nothing) Then
                                page.DrawLine(PenHeure, Pt(TabHTL(Pta, j).x, TabHTL(Pta, j).y), Pt(TabHTL(Pta, j + 1).x, TabHTL(Pta, j + 1).y))
                            End If
                        Next j
                        page.DrawString(TabHTL(Pta, 188).heure, New Font("Arial", 9), Brushes.Black, Pt(TabHTL(Pta, 188).xN, TabHTL(Pta, 188).yN))
                    Next Pta
                End If
            Case "Heures babyloniques"
                For Pta = 0 To upTabBabylo
                    Ligne(TabBabylo(Pta).x1, TabBabylo(Pta).y1, TabBabylo(Pta).x2, TabBabylo(Pta).y2, NumTabBabylo(Pta).H)
                Next Pta
            Case Else
                For Pta = 0 To upTabItali
                    Ligne(TabItali(Pta).x1, TabItali(Pta).y1, TabItali(Pta).x2, TabItali(Pta).y2, NumTabItali(Pta).H)
                Next Pta
        End Select

        If Solstices Then
            Dim Trajet = Sub(T() As CTATable, up As Integer)
                             For k As Integer = 1 To up - 1
                                 page.DrawLine(PenGray05, Pt(T(k - 1).X, T(k - 1).Y), Pt(T(k).X, T(k).Y))
                             Next k
                         End Sub
            Trajet(TAtab, upTAtab)
            Trajet(TGtab, upTGtab)
            If flag2plagesOK = True Or flagAustral = True Or flagSeptentrional = True Then
                Trajet(TA2tab, upTA2tab)
                Trajet(TG2tab, upTG2tab)
            End If
        End If

        ' The gnomon in lime, a black cross at each end, Ce at the first end and Sd at the second.
        For Pta = 1 To upDssSty
            Dim p1 As PointF = Pt(DssSty(Pta).x1, DssSty(Pta).y1)
            Dim p2 As PointF = Pt(DssSty(Pta).x2, DssSty(Pta).y2)
            page.DrawLine(PenLime, p1, p2)
            For Each p As PointF In {p1, p2}
                page.DrawLine(PenBlack05, p.X - 5, p.Y, p.X + 5, p.Y)
                page.DrawLine(PenBlack05, p.X, p.Y - 5, p.X, p.Y + 5)
            Next
            page.DrawString(DssSty(Pta).Ce, New Font("Arial", 8), Brushes.Black, p1)
            page.DrawString(DssSty(Pta).Sd, New Font("Arial", 8), Brushes.Black, p2.X - 19, p2.Y - 12)
        Next Pta

        ' The title, centred one line under the table.
        Dim pTitre As PointF = Pt((maxX + minX) / 2, minY)
        page.DrawString(Titre, New Font("Arial", 8), New SolidBrush(Couleur), pTitre.X - Len(Titre) / 2 * 5.8, pTitre.Y + fontheightTitre)

        Vue.Focus()

        BringToFront()

    End Sub

#End Region

End Class
