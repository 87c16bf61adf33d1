Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

#Region "Impression - Paysage par rotation"

    ''' <summary>
    ''' A paysage page is the portrait page turned a quarter turn clockwise on the sheet. The
    ''' portrait handler lays its page out on a sheet with the sides swapped, through the Graphics
    ''' turned by 90 degrees about the top right corner: a point (x, y) of that page lands on
    ''' (width - y, x) of the sheet.
    ''' </summary>
    Private Sub ImprimePaysage(ev As Printing.PrintPageEventArgs, Portrait As Printing.PrintPageEventHandler)
        Dim Feuille As Printing.PaperSize = ev.PageSettings.PaperSize
        Dim Page As Printing.PageSettings = CType(ev.PageSettings.Clone(), Printing.PageSettings)
        Page.PaperSize = New Printing.PaperSize(Feuille.PaperName, Feuille.Height, Feuille.Width)
        ev.Graphics.TranslateTransform(Feuille.Width, 0)
        ev.Graphics.RotateTransform(90)
        Dim Marges As Rectangle = ev.MarginBounds
        Dim evPaysage As New Printing.PrintPageEventArgs(ev.Graphics, New Rectangle(Marges.Top, Feuille.Width - Marges.Right, Marges.Height, Marges.Width), New Rectangle(0, 0, Feuille.Height, Feuille.Width), Page)
        Portrait(Me, evPaysage)
        ev.HasMorePages = evPaysage.HasMorePages
    End Sub

    Private Sub pd_ImprimeMéridiennePaysage(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
        ImprimePaysage(ev, AddressOf pd_ImprimeMéridiennePortrait)
    End Sub

    Private Sub pd_ImprimeHeureMoyennePaysage(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
        ImprimePaysage(ev, AddressOf pd_ImprimeHeureMoyennePortrait)
    End Sub

    Private Sub pd_ImprimeTemporairesPaysage(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
        ImprimePaysage(ev, AddressOf pd_ImprimeTemporairesPortrait)
    End Sub

    ''' <summary>
    ''' pd_ImprimeItaliquesPortrait fits the table to a page taller than wide only, so the turned
    ''' page is laid out by the temporary-hour page, which also fits a page wider than tall.
    ''' </summary>
    Private Sub pd_ImprimeItaliquesPaysage(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
        ImprimePaysage(ev, Sub(s, e) ImprimeHeuresTemporairesItaliques(e, True))
    End Sub

#End Region

#Region "Impression - Focus sur l'heure légale"

    ''' <summary>
    ''' PrintPage handler for the legal-hour focus: the header of the meridian page, then the
    ''' drawing of picFocusLégales fitted, as on that page, to the height of the box minX..maxY that
    ''' ParamètresDuGraphique takes from XHLMin..YHLMax. One page.
    ''' </summary>
    Private Sub pd_ImprimeHeureMoyennePortrait(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
        Dim g As Graphics = ev.Graphics
        Dim paperWidth As Single = ev.PageSettings.PaperSize.Width
        Dim paperheight As Single = ev.PageSettings.PaperSize.Height
        Dim hauteurLigne As Single = New Font("Arial", 8).GetHeight(g)
        Dim Titre As String = "Heure moyenne locale:  "

        ' Five lines of text above the drawing and eleven below, as on the meridian page.
        A4 = (paperheight - hauteurLigne * 16) / (maxY - minY)
        Dim xCentre As Single = paperWidth / 2 - (maxX * A4 + minX * A4) / 2
        Dim yCentre As Single = maxY * A4 + (hauteurLigne * 5)

        'zone adresse
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, hauteurLigne * 2, hauteurLigne * 1)
        g.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, hauteurLigne * 2, hauteurLigne * 2)
        If FrmCentreInaccessible.optStyleDroit.Checked = True Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style conique", New Font("Arial", 8), Brushes.Black, hauteurLigne * 2, hauteurLigne * 3)
        If FrmCentreInaccessible.optStyleTronqué.Checked = True Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style tronqué", New Font("Arial", 8), Brushes.Black, hauteurLigne * 2, hauteurLigne * 3)
        If FrmCentreInaccessible.optStyleMaxi.Checked = True Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style grande largeur", New Font("Arial", 8), Brushes.Black, hauteurLigne * 2, hauteurLigne * 3)
        ' The same three longitude cases as the legal-hour menus; the season chosen comes first.
        If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then Titre = "Heure en Temps Universel:  "
        If flagEffacerHeureLégale = False And flagLégalHiverPrintemps = True Then Titre = "Hiver et printemps _ " & Titre
        If flagEffacerHeureLégale = False And flagLégalEtéAutomne = True Then Titre = "Eté et automne _ " & Titre
        g.DrawString(Titre & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, hauteurLigne * 2, hauteurLigne * 4)
        If FrmCentreInaccessible.optHeureLocale.Checked = True Then g.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue, hauteurLigne * 2, hauteurLigne * 5)
        If FrmCentreInaccessible.optHeureGreenwich.Checked = True Then g.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue, hauteurLigne * 2, hauteurLigne * 5)

        DessinerFocusLégales(g, A4, xCentre, yCentre, True)

        g.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, hauteurLigne * 2, paperheight - hauteurLigne * 4)
        picFocusLégales.Focus()
        Me.BringToFront()
    End Sub

#End Region

#Region "Impression - Heures temporaires"

    Private Sub pd_ImprimeTemporairesPortrait(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
        ImprimeHeuresTemporairesItaliques(ev, False)
    End Sub

    ''' <summary>
    ''' The page of pd_ImprimeBabyloniquesPortrait with the temporary hours of picTemporaires_Paint
    ''' (or, with Italiques, the Italic hours). A page taller than wide is fitted as that page does;
    ''' one wider than tall (the turned paysage page) as pd_ImprimeBabyloniquesPaysage does.
    ''' </summary>
    Private Sub ImprimeHeuresTemporairesItaliques(ev As Printing.PrintPageEventArgs, Italiques As Boolean)
        Dim g As Graphics = ev.Graphics
        Dim l, c As Integer
        Dim wf As Single = ev.PageSettings.PaperSize.Width
        Dim hf As Single = ev.PageSettings.PaperSize.Height
        Dim hs As Single = New Font("Arial", 8).GetHeight(g)
        Dim RWH As Single = LargeurTable / HauteurTable
        Dim DecalX, DecalY, Cadran As Single
        If wf <= hf Then
            If RWH <= 1 And RWH <= wf / hf Then A4 = hf / (HauteurTable + HauteurTable / 5)
            If RWH > wf / hf Then A4 = hf / (HauteurTable + HauteurTable / (5 - (LargeurTable * hf / wf / HauteurTable - 1) * 3 / (hf / wf - 1)))
            If RWH > wf / hf And (A4 < wf / (LargeurTable + LargeurTable / 5) Or LargeurTable * A4 > wf) Then A4 = wf / (LargeurTable + LargeurTable / 5)
        Else
            If 1 / RWH >= hf / wf Then A4 = wf / (HauteurTable + HauteurTable / 1.3)
            If 1 / RWH < hf / wf Then
                Cadran = 0.3 + (1 / RWH - 0.25) / (hf / wf - 0.25)
                A4 = wf / (HauteurTable + HauteurTable / Cadran)
            End If
        End If
        DecalX = wf / 2 - (maxX + minX) / 2 * A4 - hs
        DecalY = hf / 2 + (maxY + minY) / 2 * A4
        Dim P = Function(X As Single, Y As Single) New PointF(X * A4 + DecalX, Y * (-A4) + DecalY)

        Dim AvecTrame As Boolean = If(Italiques, flagTrameItaliques, flagTrameTemporaires)
        Dim Solstices As Boolean = If(Italiques, flagCleanSolsticesItaliques, flagCleanSolsticesTemporaires)
        Dim Couleur As Color = If(Italiques, Color.Magenta, Color.Orange)
        Dim Titre As String = If(Italiques, "Heures italiques", "Heures temporaires")
        Dim pGrisFin As New Pen(Color.Gray, 0.5!)

        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, hs * 2, hs)
        g.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, hs * 2, hs * 2)
        If FrmCentreInaccessible.optStyleDroit.Checked = True Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style conique", New Font("Arial", 8), Brushes.Black, hs * 2, hs * 3)
        If FrmCentreInaccessible.optStyleTronqué.Checked = True Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style tronqué", New Font("Arial", 8), Brushes.Black, hs * 2, hs * 3)
        If FrmCentreInaccessible.optStyleMaxi.Checked = True Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style grande largeur", New Font("Arial", 8), Brushes.Black, hs * 2, hs * 3)
        If FrmCentreInaccessible.optHeureLocale.Checked = True Then g.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue, hs * 2, hs * 4)
        If FrmCentreInaccessible.optHeureGreenwich.Checked = True Then g.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue, hs * 2, hs * 4)

        'Distances de la table
        For l = 0 To upDssTB
            g.DrawLine(New Pen(Color.Black, 2.5!), P(DssTB(l).x1, DssTB(l).y1), P(DssTB(l).x2, DssTB(l).y2))
        Next l

        'Table : day circles and modern hour lines
        If AvecTrame = True Then
            For l = 0 To upDcliXY
                For c = 2 To 8
                    If DcliXY(l, c).X <> 0 And DcliXY(l, c).Y <> 0 Then
                        Dim pt As PointF = P(DcliXY(l, c).X, DcliXY(l, c).Y)
                        g.DrawEllipse(pGrisFin, New RectangleF(pt.X, pt.Y, DcliXY(l, 1).R * A4, DcliXY(l, 1).R * A4))
                    End If
                Next c
            Next l
            For l = 0 To upHeureXY
                g.DrawLine(New Pen(Color.Gray, 1.0F), P(HeureXY(l).x1, HeureXY(l).y1), P(HeureXY(l).x2, HeureXY(l).y2))
                Dim pt As PointF = P(HeureXY(l).x3, HeureXY(l).y3)
                g.DrawString(HeureXY(l).Heure, New Font("Arial", 12), Brushes.Gray, New PointF(pt.X - 7 * Len(HeureXY(l).Heure), pt.Y))
            Next l
        End If

        'Heures, numbered at the middle of each line
        If Italiques Then
            For l = 0 To 25
                Dim HI1 As PointF = P(HItaliq(l, 0).x1, HItaliq(l, 0).y1)
                Dim HI2 As PointF = P(HItaliq(l, 1).x2, HItaliq(l, 1).y2)
                g.DrawLine(New Pen(Couleur, 1.0F), HI1, HI2)
                g.DrawString(HItaliq(l, 0).NH, New Font("Arial", 9), Brushes.Black, New PointF((HI1.X + HI2.X) / 2, (HI1.Y + HI2.Y) / 2))
            Next l
        ElseIf ValLATITUDE <= 58 Then
            ' Hours of a fixed length every day: one straight line each.
            For l = 0 To 12
                Dim HT1 As PointF = P(HTempo(l, 0).x1, HTempo(l, 0).y1)
                Dim HT2 As PointF = P(HTempo(l, 1).x2, HTempo(l, 1).y2)
                g.DrawLine(New Pen(Couleur, 1.0F), HT1, HT2)
                g.DrawString(HTempo(l, 0).NH, New Font("Arial", 9), Brushes.Black, New PointF((HT1.X + HT2.X) / 2, (HT1.Y + HT2.Y) / 2))
            Next l
        ElseIf flagCleanTempo = False Then
            ' Hours of a varying length: each line is a chain of points, numbered at the point
            ' halfway between its first and last drawn segment (slot 188 holds the number).
            For l = 0 To 12
                Dim Premier As Integer = -1, Dernier As Integer = 0
                For c = 0 To 187
                    If HTempo(l, c).x1 <> 0 And HTempo(l, c + 1).y1 <> 0 Then
                        g.DrawLine(New Pen(Couleur, 1.0F), P(HTempo(l, c).x1, HTempo(l, c).y1), P(HTempo(l, c + 1).x1, HTempo(l, c + 1).y1))
                    End If
                    If c <= 186 And HTempo(l, c).x1 <> 0 And HTempo(l, c + 1).x1 <> 0 Then
                        If Premier < 0 Then Premier = c
                        Dernier = c
                    End If
                Next c
                If HTempo(l, 0).x1 <> 0 Then Premier = 0
                If HTempo(l, 186).x1 <> 0 Then Dernier = 186
                c = CInt((Math.Max(Premier, 0) + Dernier) / 2)
                If HTempo(l, c).x1 <> 0 Then g.DrawString(HTempo(l, 188).NH, New Font("Arial", 9), Brushes.Black, P(HTempo(l, c).x1, HTempo(l, c).y1))
            Next l
        End If

        'Trajets des solstices
        If Solstices = True Then
            For l = 1 To upTA - 1
                g.DrawLine(pGrisFin, P(TA(l - 1).X, TA(l - 1).Y), P(TA(l).X, TA(l).Y))
            Next l
            For l = 1 To upTG - 1
                g.DrawLine(pGrisFin, P(TG(l - 1).X, TG(l - 1).Y), P(TG(l).X, TG(l).Y))
            Next l
        End If

        'Setting du style
        g.DrawLine(New Pen(Color.Lime, 1.0F), P(DssSty(0).x1, DssSty(0).y1), P(DssSty(1).x1, DssSty(1).y1))
        g.DrawString(DssSty(2).Su, New Font("Arial", 8), Brushes.Lime, P(DssSty(2).x1, DssSty(2).y1))
        g.DrawString(DssSty(3).No, New Font("Arial", 8), Brushes.Lime, P(DssSty(3).x1, DssSty(3).y1))

        'Style déplacé
        Dim SD As PointF = P(XSdC, YSdC)
        g.DrawLine(Pens.Black, SD.X - 8, SD.Y, SD.X + 8, SD.Y)
        g.DrawLine(Pens.Black, SD.X, SD.Y - 8, SD.X, SD.Y + 8)
        g.DrawString("SD", New Font("Arial", 8), Brushes.Black, New PointF(SD.X, SD.Y - 15))

        'Table et distances de la table
        Dim Milieu As PointF = P((maxX + minX) / 2, minY)
        g.DrawString(Titre, New Font("Arial", 8), New SolidBrush(Couleur), Milieu.X - Len(Titre) / 2 * 5.8, Milieu.Y + hs)
        g.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, hs * 2, hf - hs * 4)

        If Italiques Then picItaliques.Focus() Else picTemporaires.Focus()
        Me.BringToFront()
    End Sub

#End Region

End Class
