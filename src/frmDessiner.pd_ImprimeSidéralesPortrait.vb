Imports System.Drawing.Drawing2D
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Print handler for one portrait page. Every table point (x, y) reaches the page through x *
    ''' A4 + JustifX and y * -A4 + JustifY. The y value is negated because table y grows upward and
    ''' page y grows downward. Sidereal lines and the frame are first shifted by HSvDx, HSvDy; hour
    ''' lines and styles are not.
    ''' </summary>
    Private Sub pd_ImprimeSidéralesPortrait(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim i, j As Integer
        Dim Avancement As Single = -9                          'décalage vertical de l'impression
        Dim DécalDroit As Single = -8                          'décalage horizontal de l'impression
        Dim MargeDroit As Single                             'décalage horizontal du dessin
        Dim MargeGauch As Single                             'décalage horizontal du dessin
        Dim MargeBas As Single                               'décalage vertical du dessin
        Dim x1, y1, x2, y2 As Single
        Dim CoulFdbas As Single = 0                          'Longueur hachures
        Dim MargeImp As Single
        Dim Graphique As Graphics
        Graphique = ev.Graphics

        Dim ForePolice8 As New Font("Arial", 8)   'choix de la police
        Dim fontHeight As Single
        fontHeight = ForePolice8.GetHeight(Graphique) 'mesure la hauteur d'une ligne de texte

        'Calcul du coefficient d'agrandissement
        Dim RapportX, RapportY As Single
        Dim IpA4 As Single, IpA3 As Single
        Dim AdaptePort As Single
        Dim EspaceOk As Single
        Dim JustifX, JustifY As Single
        ' Calcul du coefficient d'agrandissement
        RapportX = LargeurTable / HauteurTable    'format de la table
        ' Width over height of the paper. It is below 1 for portrait paper, about 0.707 for A4
        ' (827 x 1169 hundredths of an inch).
        RapportY = ev.PageSettings.PaperSize.Width / ev.PageSettings.PaperSize.Height ' format vertical du papier

        ' For A4 portrait, 1169 / 827 - 1 is about 0.4135, so EspaceOk starts near 7.26.
        AdaptePort = (ev.PageSettings.PaperSize.Height / ev.PageSettings.PaperSize.Width) - 1
        EspaceOk = 3.0 / AdaptePort
        ' LargeurTable * IpA3 equals RapportX / RapportY, the table's width-to-height ratio
        ' measured against the paper's.
        IpA3 = (ev.PageSettings.PaperSize.Height / ev.PageSettings.PaperSize.Width) / HauteurTable

        'format paysage
        If RapportX <= 1.0 And RapportX <= RapportY Then
            ' The table plus a fifth of its height fills the page height. Example: HauteurTable
            ' 100 on A4 gives A4 = 1169 / 120, about 9.74.
            A4 = ev.PageSettings.PaperSize.Height / (HauteurTable + (HauteurTable / 5))
            JustifX = (ev.PageSettings.PaperSize.Width / 2) - ((maxX + minX) / 2 * A4) - fontHeight 'j'efface les colonnes en tirant le contenu à gauche
            ' Plus rather than minus because the y axis is flipped; the middle of minY..maxY lands
            ' on the vertical centre of the page.
            JustifY = (ev.PageSettings.PaperSize.Height / 2) + ((maxY + minY) / 2 * A4) ', où se trouve le centre horizontal du dessin
        End If

        'format portrait
        If RapportX > RapportY Then
            ' This works out to 5 - 3 * (RapportX / RapportY - 1) / AdaptePort, which is 5 when
            ' RapportX equals RapportY. Example on A4 with a square table (RapportX 1): 5 - 3 *
            ' 0.4135 / 0.4135 = 2. Then A4 = 1169 / 150, about 7.79, and a 100-unit width takes
            ' 779 of the 827 available.
            EspaceOk = 5.0 - (((LargeurTable * IpA3) - 1) * EspaceOk)
            A4 = ev.PageSettings.PaperSize.Height / (HauteurTable + (HauteurTable / EspaceOk))
            JustifX = (ev.PageSettings.PaperSize.Width / 2) - ((maxX + minX) / 2 * A4) - fontHeight 'j'efface les colonnes en tirant le contenu à gauche
            JustifY = (ev.PageSettings.PaperSize.Height / 2) + ((maxY + minY) / 2 * A4) ', où se trouve le centre horizontal du dessin
        End If

        ' déclare les stylos
        Dim StyloGris As New Pen(Color.Gray, 0.5)    ' déclaration du nom de l'objet, la couleur, la taille du trait
        Dim StyloNoir As New Pen(Color.Black, 1.0)
        Dim StyloNoir2 As New Pen(Color.Black, 2.5)
        Dim StyloVert2 As New Pen(Color.Lime, 1.0)
        Dim StyloBleu2 As New Pen(Color.DodgerBlue, 0.5)
        Dim StyloJaune As New Pen(Color.Gold, 1.0)
        Dim StyloOrange As New Pen(Color.OrangeRed, 1.0)
        ' lieudit de la table
        Graphique.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, fontHeight * 2, fontHeight)
        'latitude, longitude, déclinaison et style
        Graphique.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, fontHeight * 2, fontHeight * 2)
        Graphique.DrawString(lblStyle.Text, New Font("Arial", 8), Brushes.Black, fontHeight * 2, fontHeight * 3)
        ' type de distances
        Graphique.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, fontHeight * 2, ev.PageSettings.PaperSize.Height - fontHeight * 3)

        '               Dessin extérieur
        ' heures 
        For j = 1 To upDssTabH
            x1 = DssTabH(j).x1                     '1ere extremité sur l'axe du x
            y1 = DssTabH(j).y1                     '1ere extremité sur l'axe du y
            x1 = (x1 * A4) + JustifX
            y1 = (y1 * -A4) + JustifY

            x2 = DssTabH(j).x2                     '2eme extremité sur l'axe du x
            y2 = DssTabH(j).y2                     '2eme extremité sur l'axe du y
            x2 = (x2 * A4) + JustifX
            y2 = (y2 * -A4) + JustifY

            Dim p1 As New PointF(x1, y1)    'the 1st tick point
            Dim p2 As New PointF(x2, y2)    'the 2sd tick point
            Graphique.DrawLine(StyloNoir2, p1, p2)        'Dessin du premier trait 
        Next j

        'equinoxe et solstice
        If flagHSEpure1 = True Then 'heures sidérales hiver-printemps
            MargeDroit = Len("Heures sidérales: hiver et printemps.") / 2
            x1 = (minX + maxX) / 2
            y1 = minY
            x1 = (x1 * A4) + JustifX
            y1 = (y1 * -A4) + JustifY
            Graphique.DrawString("Heures sidérales: hiver et printemps.", New Font("Arial", 8), Brushes.DodgerBlue, x1 - (MargeDroit * 5.8), y1 + fontHeight)

        End If
        If flagHSEpure2 = True Then 'heures sidérales été-automne
            MargeDroit = Len("Heures sidérales: été et automne.") / 2
            x1 = (minX + maxX) / 2
            y1 = minY
            x1 = (x1 * A4) + JustifX
            y1 = (y1 * -A4) + JustifY
            Graphique.DrawString("Heures sidérales: été et automne.", New Font("Arial", 8), Brushes.DodgerBlue, x1 - (MargeDroit * 5.8), y1 + fontHeight)
        End If
        If flagHSEpure3 = True Then
            MargeDroit = Len("Heures sidérales.") / 2
            x1 = (minX + maxX) / 2
            y1 = minY
            x1 = (x1 * A4) + JustifX
            y1 = (y1 * -A4) + JustifY
            Graphique.DrawString("Heures sidérales.", New Font("Arial", 8), Brushes.DodgerBlue, x1 - (MargeDroit * 5.8), y1 + fontHeight)
        End If
        ' The solstice curves are drawn only when this flag is True.
        If flagHSEffacerSolstices = True Then
            ' Each curve is a polyline where segment j joins point j - 1 to point j. Points 0 to
            ' upTAtab - 1 are used, and with fewer than two points nothing is drawn. The same
            ' holds for TGtab, TA2tab and TG2tab.
            For j = 1 To upTAtab - 1
                x1 = TAtab(j - 1).X                     '1ere extremité sur l'axe du x
                y1 = TAtab(j - 1).Y                     '1ere extremité sur l'axe du y
                x1 = (x1 * A4) + JustifX
                y1 = (y1 * -A4) + JustifY

                x2 = TAtab(j).X                     '2eme extremité sur l'axe du x
                y2 = TAtab(j).Y                     '2eme extremité sur l'axe du y
                x2 = (x2 * A4) + JustifX
                y2 = (y2 * -A4) + JustifY

                Dim p1 As New PointF(x1, y1)        'the 1st tick point
                Dim p2 As New PointF(x2, y2)        'the 2sd tick point
                Graphique.DrawLine(StyloGris, p1, p2)        'Dessin du premier trait 
            Next j
            For j = 1 To upTGtab - 1
                x1 = TGtab(j - 1).X                     '1ere extremité sur l'axe du x
                y1 = TGtab(j - 1).Y                     '1ere extremité sur l'axe du y
                x1 = (x1 * A4) + JustifX
                y1 = (y1 * -A4) + JustifY

                x2 = TGtab(j).X                     '2eme extremité sur l'axe du x
                y2 = TGtab(j).Y                     '2eme extremité sur l'axe du y
                x2 = (x2 * A4) + JustifX
                y2 = (y2 * -A4) + JustifY

                Dim p1 As New PointF(x1, y1)        'the 1st tick point
                Dim p2 As New PointF(x2, y2)        'the 2sd tick point
                Graphique.DrawLine(StyloGris, p1, p2)        'Dessin du premier trait 
            Next j
            'heures inégales sur la moitié manquante de la table
            If flag2plagesOK Or flagAustral Or flagSeptentrional Then
                For j = 1 To upTA2tab - 1
                    x1 = TA2tab(j - 1).X                     '1ere extremité sur l'axe du x
                    y1 = TA2tab(j - 1).Y                     '1ere extremité sur l'axe du y
                    x1 = (x1 * A4) + JustifX
                    y1 = (y1 * -A4) + JustifY

                    x2 = TA2tab(j).X                     '2eme extremité sur l'axe du x
                    y2 = TA2tab(j).Y                     '2eme extremité sur l'axe du y
                    x2 = (x2 * A4) + JustifX
                    y2 = (y2 * -A4) + JustifY

                    Dim p1 As New PointF(x1, y1)        'the 1st tick point
                    Dim p2 As New PointF(x2, y2)        'the 2sd tick point
                    Graphique.DrawLine(StyloGris, p1, p2)        'Dessin du premier trait 
                Next j
                For j = 1 To upTG2tab - 1
                    x1 = TG2tab(j - 1).X                     '1ere extremité sur l'axe du x
                    y1 = TG2tab(j - 1).Y                     '1ere extremité sur l'axe du y
                    x1 = (x1 * A4) + JustifX
                    y1 = (y1 * -A4) + JustifY

                    x2 = TG2tab(j).X                     '2eme extremité sur l'axe du x
                    y2 = TG2tab(j).Y                     '2eme extremité sur l'axe du y
                    x2 = (x2 * A4) + JustifX
                    y2 = (y2 * -A4) + JustifY

                    Dim p1 As New PointF(x1, y1)        'the 1st tick point
                    Dim p2 As New PointF(x2, y2)        'the 2sd tick point
                    Graphique.DrawLine(StyloGris, p1, p2)        'Dessin du premier trait 
                Next j
            End If
        End If


        ' The frame is drawn unless flagHSEffacerCadre is True. DssCad holds its four sides at
        ' indexes 1 to 4.
        If flagHSEffacerCadre = False Then
            'Dessin du cadre
            Dim StyloGris1 As New Pen(Color.Gray, 1.0)
            For j = 1 To 4
                ' HSvDx, HSvDy move the frame by the same amount as the sidereal lines, so the two
                ' stay aligned on paper.
                x1 = DssCad(j).x1 - HSvDx
                y1 = DssCad(j).y1 - HSvDy
                x1 = (x1 * A4) + JustifX
                y1 = (y1 * -A4) + JustifY

                x2 = DssCad(j).x2 - HSvDx
                y2 = DssCad(j).y2 - HSvDy
                x2 = (x2 * A4) + JustifX
                y2 = (y2 * -A4) + JustifY

                Dim p1 As New PointF(x1, y1)        '1ere position à droite-haut (x,y)
                Dim p2 As New PointF(x2, y2)        '2eme position à gauche-bas
                Graphique.DrawLine(StyloGris, p1, p2)        'on dessine le trait du 1er p1 jusqu'au 2eme p2
            Next j
        End If


        'Méridienne
        If flagHSEffacerMéridienne = False Then
            x1 = DssSty(1).x1
            y1 = DssSty(1).y1
            x1 = (x1 * A4) + JustifX
            y1 = (y1 * -A4) + JustifY
            x2 = DssSty(1).x1
            y2 = DssTabH(1).y1
            x2 = (x2 * A4) + JustifX
            y2 = (y2 * -A4) + JustifY

            Dim p1 As New PointF(x1, y1)        'the 1st tick point
            Dim p2 As New PointF(x2, y2)        'the 2sd tick point
            Graphique.DrawLine(StyloBleu2, p1, p2)
            ' "M" sits 6 units left of the hour-line end of the meridian and two line heights
            ' above it.
            Graphique.DrawString("M", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(x2 - 3 * 2, y2 - (fontHeight * 2)))
        End If

        'Heures sidérales
        If FlagHemiNord Then
            If flagHSEpure1 Then
                For j = 12 To upDS - 1
                    ' An entry with Flag 0 misses the table and is not drawn.
                    If DssS(j).Flag = 0 Then Continue For
                    ' The hour text is anchored at the midpoint of the line, after the same HSvDx,
                    ' HSvDy shift as the line itself.
                    HrX = ((DssS(j).x1 - HSvDx + (DssS(j).x2 - HSvDx)) / 2)    '12 est le FlagHS pour afficher les heures en entier dans toutes les tables.
                    HrY = ((DssS(j).y1 - HSvDy + (DssS(j).y2 - HSvDy)) / 2)
                    HrX = (HrX * A4) + JustifX
                    HrY = (HrY * -A4) + JustifY

                    x1 = DssS(j).x1 - HSvDx
                    y1 = DssS(j).y1 - HSvDy
                    x1 = (x1 * A4) + JustifX
                    y1 = (y1 * -A4) + JustifY

                    x2 = DssS(j).x2 - HSvDx
                    y2 = DssS(j).y2 - HSvDy
                    x2 = (x2 * A4) + JustifX
                    y2 = (y2 * -A4) + JustifY

                    Dim p1 As New PointF(x1, y1)        '1ere position à droite-haut (x,y)
                    Dim p2 As New PointF(x2, y2)        '2eme position à gauche-bas
                    Graphique.DrawLine(StyloJaune, p1, p2)        'on dessine le trait du 1er p1 jusqu'au 2eme p2
                    Graphique.DrawString(DssS(j).Heure, New Font("Arial", 8), Brushes.Black, New PointF(HrX, HrY))
                Next j
            End If
            If flagHSEpure2 Then
                For j = 0 To 11
                    If DssS(j).Flag = 0 Then Continue For
                    HrX = ((DssS(j).x1 - HSvDx + (DssS(j).x2 - HSvDx)) / 2)    '12 est le FlagHS pour afficher les heures en entier dans toutes les tables.
                    HrY = ((DssS(j).y1 - HSvDy + (DssS(j).y2 - HSvDy)) / 2)
                    HrX = (HrX * A4) + JustifX
                    HrY = (HrY * -A4) + JustifY

                    x1 = DssS(j).x1 - HSvDx
                    y1 = DssS(j).y1 - HSvDy
                    x1 = (x1 * A4) + JustifX
                    y1 = (y1 * -A4) + JustifY

                    x2 = DssS(j).x2 - HSvDx
                    y2 = DssS(j).y2 - HSvDy
                    x2 = (x2 * A4) + JustifX
                    y2 = (y2 * -A4) + JustifY

                    Dim p1 As New PointF(x1, y1)        '1ere position à droite-haut (x,y)
                    Dim p2 As New PointF(x2, y2)        '2eme position à gauche-bas
                    Graphique.DrawLine(StyloOrange, p1, p2)        'on dessine le trait du 1er p1 jusqu'au 2eme p2
                    Graphique.DrawString(DssS(j).Heure, New Font("Arial", 8), Brushes.Black, New PointF(HrX, HrY))
                Next j
            End If
            If flagHSEpure3 Then
                For j = 12 To upDS - 1
                    If DssS(j).Flag = 0 Then Continue For
                    HrX = ((DssS(j).x1 - HSvDx + (DssS(j).x2 - HSvDx)) / 2)    '12 est le FlagHS pour afficher les heures en entier dans toutes les tables.
                    HrY = ((DssS(j).y1 - HSvDy + (DssS(j).y2 - HSvDy)) / 2)
                    HrX = (HrX * A4) + JustifX
                    HrY = (HrY * -A4) + JustifY

                    x1 = DssS(j).x1 - HSvDx
                    y1 = DssS(j).y1 - HSvDy
                    x1 = (x1 * A4) + JustifX
                    y1 = (y1 * -A4) + JustifY

                    x2 = DssS(j).x2 - HSvDx
                    y2 = DssS(j).y2 - HSvDy
                    x2 = (x2 * A4) + JustifX
                    y2 = (y2 * -A4) + JustifY

                    Dim p1 As New PointF(x1, y1)        '1ere position à droite-haut (x,y)
                    Dim p2 As New PointF(x2, y2)        '2eme position à gauche-bas
                    Graphique.DrawLine(StyloJaune, p1, p2)        'on dessine le trait du 1er p1 jusqu'au 2eme p2
                    Graphique.DrawString(DssS(j).Heure, New Font("Arial", 8), Brushes.Black, New PointF(HrX, HrY))
                Next j
                For j = 0 To 11
                    If DssS(j).Flag = 0 Then Continue For
                    HrX = ((DssS(j).x1 - HSvDx + (DssS(j).x2 - HSvDx)) / 2)    '12 est le FlagHS pour afficher les heures en entier dans toutes les tables.
                    HrY = ((DssS(j).y1 - HSvDy + (DssS(j).y2 - HSvDy)) / 2)
                    HrX = (HrX * A4) + JustifX
                    HrY = (HrY * -A4) + JustifY

                    x1 = DssS(j).x1 - HSvDx
                    y1 = DssS(j).y1 - HSvDy
                    x1 = (x1 * A4) + JustifX
                    y1 = (y1 * -A4) + JustifY

                    x2 = DssS(j).x2 - HSvDx
                    y2 = DssS(j).y2 - HSvDy
                    x2 = (x2 * A4) + JustifX
                    y2 = (y2 * -A4) + JustifY

                    Dim p1 As New PointF(x1, y1)        '1ere position à droite-haut (x,y)
                    Dim p2 As New PointF(x2, y2)        '2eme position à gauche-bas
                    Graphique.DrawLine(StyloOrange, p1, p2)        'on dessine le trait du 1er p1 jusqu'au 2eme p2
                    Graphique.DrawString(DssS(j).Heure, New Font("Arial", 8), Brushes.Black, New PointF(HrX, HrY))
                Next j
            End If
        End If

        If FlagHemiSud Then
            'Heures sidérales 
            If flagHSEpure1 Then
                For j = 0 To 11
                    If DssS(j).Flag = 0 Then Continue For
                    HrX = ((DssS(j).x1 - HSvDx + (DssS(j).x2 - HSvDx)) / 2)    '12 est le FlagHS pour afficher les heures en entier dans toutes les tables.
                    HrY = ((DssS(j).y1 - HSvDy + (DssS(j).y2 - HSvDy)) / 2)
                    HrX = (HrX * A4) + JustifX
                    HrY = (HrY * -A4) + JustifY

                    x1 = DssS(j).x1 - HSvDx
                    y1 = DssS(j).y1 - HSvDy
                    x1 = (x1 * A4) + JustifX
                    y1 = (y1 * -A4) + JustifY

                    x2 = DssS(j).x2 - HSvDx
                    y2 = DssS(j).y2 - HSvDy
                    x2 = (x2 * A4) + JustifX
                    y2 = (y2 * -A4) + JustifY

                    Dim p1 As New PointF(x1, y1)        '1ere position à droite-haut (x,y)
                    Dim p2 As New PointF(x2, y2)        '2eme position à gauche-bas
                    Graphique.DrawLine(StyloOrange, p1, p2)        'on dessine le trait du 1er p1 jusqu'au 2eme p2
                    Graphique.DrawString(DssS(j).Heure, New Font("Arial", 8), Brushes.Black, New PointF(HrX, HrY))
                Next j
            End If
            If flagHSEpure2 Then
                For j = 12 To upDS - 1
                    If DssS(j).Flag = 0 Then Continue For
                    HrX = ((DssS(j).x1 - HSvDx + (DssS(j).x2 - HSvDx)) / 2)    '12 est le FlagHS pour afficher les heures en entier dans toutes les tables.
                    HrY = ((DssS(j).y1 - HSvDy + (DssS(j).y2 - HSvDy)) / 2)
                    HrX = (HrX * A4) + JustifX
                    HrY = (HrY * -A4) + JustifY

                    x1 = DssS(j).x1 - HSvDx
                    y1 = DssS(j).y1 - HSvDy
                    x1 = (x1 * A4) + JustifX
                    y1 = (y1 * -A4) + JustifY

                    x2 = DssS(j).x2 - HSvDx
                    y2 = DssS(j).y2 - HSvDy
                    x2 = (x2 * A4) + JustifX
                    y2 = (y2 * -A4) + JustifY

                    Dim p1 As New PointF(x1, y1)        '1ere position à droite-haut (x,y)
                    Dim p2 As New PointF(x2, y2)        '2eme position à gauche-bas
                    Graphique.DrawLine(StyloJaune, p1, p2)        'on dessine le trait du 1er p1 jusqu'au 2eme p2
                    Graphique.DrawString(DssS(j).Heure, New Font("Arial", 8), Brushes.Black, New PointF(HrX, HrY))
                Next j
            End If
            If flagHSEpure3 Then
                For j = 12 To upDS - 1
                    If DssS(j).Flag = 0 Then Continue For
                    HrX = ((DssS(j).x1 - HSvDx + (DssS(j).x2 - HSvDx)) / 2)    '12 est le FlagHS pour afficher les heures en entier dans toutes les tables.
                    HrY = ((DssS(j).y1 - HSvDy + (DssS(j).y2 - HSvDy)) / 2)
                    HrX = (HrX * A4) + JustifX
                    HrY = (HrY * -A4) + JustifY

                    x1 = DssS(j).x1 - HSvDx
                    y1 = DssS(j).y1 - HSvDy
                    x1 = (x1 * A4) + JustifX
                    y1 = (y1 * -A4) + JustifY

                    x2 = DssS(j).x2 - HSvDx
                    y2 = DssS(j).y2 - HSvDy
                    x2 = (x2 * A4) + JustifX
                    y2 = (y2 * -A4) + JustifY

                    Dim p1 As New PointF(x1, y1)        '1ere position à droite-haut (x,y)
                    Dim p2 As New PointF(x2, y2)        '2eme position à gauche-bas
                    Graphique.DrawLine(StyloJaune, p1, p2)        'on dessine le trait du 1er p1 jusqu'au 2eme p2
                    Graphique.DrawString(DssS(j).Heure, New Font("Arial", 8), Brushes.Black, New PointF(HrX, HrY))
                Next j
                For j = 0 To 11
                    If DssS(j).Flag = 0 Then Continue For
                    HrX = ((DssS(j).x1 - HSvDx + (DssS(j).x2 - HSvDx)) / 2)    '12 est le FlagHS pour afficher les heures en entier dans toutes les tables.
                    HrY = ((DssS(j).y1 - HSvDy + (DssS(j).y2 - HSvDy)) / 2)
                    HrX = (HrX * A4) + JustifX
                    HrY = (HrY * -A4) + JustifY

                    x1 = DssS(j).x1 - HSvDx
                    y1 = DssS(j).y1 - HSvDy
                    x1 = (x1 * A4) + JustifX
                    y1 = (y1 * -A4) + JustifY

                    x2 = DssS(j).x2 - HSvDx
                    y2 = DssS(j).y2 - HSvDy
                    x2 = (x2 * A4) + JustifX
                    y2 = (y2 * -A4) + JustifY

                    Dim p1 As New PointF(x1, y1)        '1ere position à droite-haut (x,y)
                    Dim p2 As New PointF(x2, y2)        '2eme position à gauche-bas
                    Graphique.DrawLine(StyloOrange, p1, p2)        'on dessine le trait du 1er p1 jusqu'au 2eme p2
                    Graphique.DrawString(DssS(j).Heure, New Font("Arial", 8), Brushes.Black, New PointF(HrX, HrY))
                Next j
            End If
        End If

        'styles
        For j = 1 To upDssSty
            x1 = DssSty(j).x1
            y1 = DssSty(j).y1
            x1 = (x1 * A4) + JustifX
            y1 = (y1 * -A4) + JustifY

            x2 = DssSty(j).x2
            y2 = DssSty(j).y2
            x2 = (x2 * A4) + JustifX
            y2 = (y2 * -A4) + JustifY

            Dim p1 As New PointF(x1, y1)        'the 1st tick point
            Dim p2 As New PointF(x2, y2)        'the 2sd tick point

            Graphique.DrawString(DssSty(j).Ce, New Font("Arial", 8), Brushes.Black, New PointF(x1, y1))
            Graphique.DrawString(DssSty(j).Sd, New Font("Arial", 8), Brushes.Black, New PointF(x2 - 19, y2 - 12))

            ' Cross arms are 9 units long. At the first end they run -4 to +5 both across and
            ' down. At the second end they run -4 to +5 across and -5 to +4 down.
            x1 = DssSty(j).x1
            y1 = DssSty(j).y1
            x1 = (x1 * A4) + JustifX - 4
            y1 = (y1 * -A4) + JustifY

            x2 = DssSty(j).x1
            y2 = DssSty(j).y1
            x2 = (x2 * A4) + JustifX + 5
            y2 = (y2 * -A4) + JustifY
            Dim p3 As New PointF(x1, y1)        'the 1st tick point
            Dim p4 As New PointF(x2, y2)        'the 2sd tick point

            x1 = DssSty(j).x1
            y1 = DssSty(j).y1
            x1 = (x1 * A4) + JustifX
            y1 = (y1 * -A4) + JustifY - 4

            x2 = DssSty(j).x1
            y2 = DssSty(j).y1
            x2 = (x2 * A4) + JustifX
            y2 = (y2 * -A4) + JustifY + 5
            Dim p5 As New PointF(x1, y1)        'the 1st tick point
            Dim p6 As New PointF(x2, y2)        'the 2sd tick point

            x1 = DssSty(j).x2
            y1 = DssSty(j).y2
            x1 = (x1 * A4) + JustifX - 4
            y1 = (y1 * -A4) + JustifY

            x2 = DssSty(j).x2
            y2 = DssSty(j).y2
            x2 = (x2 * A4) + JustifX + 5
            y2 = (y2 * -A4) + JustifY
            Dim p7 As New PointF(x1, y1)        'the 1st tick point
            Dim p8 As New PointF(x2, y2)        'the 2sd tick point

            x1 = DssSty(j).x2
            y1 = DssSty(j).y2
            x1 = (x1 * A4) + JustifX
            y1 = (y1 * -A4) + JustifY - 5

            x2 = DssSty(j).x2
            y2 = DssSty(j).y2
            x2 = (x2 * A4) + JustifX
            y2 = (y2 * -A4) + JustifY + 4
            Dim p9 As New PointF(x1, y1)        'the 1st tick point
            Dim p10 As New PointF(x2, y2)        'the 2sd tick point
            ' All ten points are computed before drawing. The green line is drawn first so the
            ' crosses lie on top of it.
            Graphique.DrawLine(StyloVert2, p1, p2)        'Dessin du premier trait 
            Graphique.DrawLine(StyloNoir, p3, p4)
            Graphique.DrawLine(StyloNoir, p5, p6)
            Graphique.DrawLine(StyloNoir, p7, p8)
            Graphique.DrawLine(StyloNoir, p9, p10)
        Next j

        '                lancer l'impression
        'barre hor.: la redessiner avant son impression
        picHS.Focus()   'Refresh() la rend invisible en mode portrait
        Me.BringToFront()
    End Sub

End Class
