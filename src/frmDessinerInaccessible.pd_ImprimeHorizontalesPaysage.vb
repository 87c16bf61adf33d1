' Prints one page showing the dial layout turned a quarter turn, with vertical legends down the
' right and left edges. An optional pass draws solstice curves, azimuth and height marks, and red
' axes, each controlled by its own flag. The style, a centre cross and labels are always drawn.
' One scale A4 is set first from the table size and the paper. Every model point then goes through
' the same steps: scale by A4, rotate by -PI/2, then shift by CentreDessinY horizontally and
' CentreDessinX vertically, so the table's midpoint lands near the page centre.
Imports System.Drawing.Printing
Imports System.Math

Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form
    'Si la table est verticale LargeurTable est parallèle à South etHauteurTable parallèle à West

    Private Sub pd_ImprimeHorizontalesPaysage(sender As Object, ev As PrintPageEventArgs)
        'Impression des cotes des méridiennes
        Dim g As Graphics, i As Integer, j As Integer, u As Single
        Dim un As Single = -9, deux As Single = -8
        Dim x1 As Single, x2 As Single, y1 As Single, y2 As Single, X3, Y3, X4, Y4, X5, Y5, xTr, yTr As Single
        g = ev.Graphics
        ' PaperSize reports the sheet in hundredths of an inch, and these values are used directly
        ' as drawing coordinates, so every page offset below is in the same unit.
        Dim pLargPage As Single = ev.PageSettings.PaperSize.Width
        Dim pHautPage As Single = ev.PageSettings.PaperSize.Height

        Dim ar As New Font("Arial", 8)
        ' The line height of the 8-point font is the spacing unit for the legend columns and
        ' margins. The third column from the right edge is at pLargPage - 3*u2, the fourth at
        ' 4*u2, and so on.
        Dim u2 As Single = ar.GetHeight(g)
        ' LCadran is the table's height-to-width ratio and Lpage the paper's width-to-height
        ' ratio. Comparing them picks which scale formula follows, and exactly one branch runs for
        ' finite ratios.
        Dim LCadran As Single = HauteurTable / LargeurTable
        Dim Lpage As Single = pLargPage / pHautPage
        Dim Lpage0 = pHautPage / pLargPage  '= 1/Lpage
        Dim Lpage2 As Single = (pHautPage / pLargPage) / HauteurTable
        Dim TLongCerclesAContre As Single
        Dim facteur2 As Single
        ' Curve tables are offset by Nx and Ny to place them on the table. The table outline DssTB
        ' is drawn without this offset.
        Dim Nx As Single = XSdC
        Dim Ny As Single = YSdC
        Dim avance, recule, CentreDessinX, CentreDessinY As Single
        'Legendes      constantes, le centre est le point milieu ou le style coupe le plan horizontal
        If LCadran >= Lpage Then
            ' A4 fits the table height plus a margin of height/1.3 into the paper height. For
            ' example, pHautPage = 1169 and HauteurTable = 100 give A4 = 1169 / 176.9 ≈ 6.61.
            TLongCerclesAContre = 4 / 3
            A4 = pHautPage / (HauteurTable + HauteurTable / 1.3)
            ' X3 = y*A4 + CentreDessinY, so a point at y = (maxY+minY)/2 + YSdC lands at
            ' pLargPage/2. CentreDessinX does the same along the page height, raised by one line
            ' u2.
            CentreDessinY = pLargPage / 2 - (((maxY + minY) / 2) + YSdC) * A4
            CentreDessinX = pHautPage / 2 - (((maxX + minX) / 2) + XSdC) * A4 - u2
        End If

        ' facteur2 replaces the fixed 1.3 margin divisor and shrinks as the table gets relatively
        ' wider. At LCadran = Lpage it equals 0.3 + 1 = 1.3, so both branches agree at the
        ' boundary. For example, Lpage = 0.7075 and LCadran = 0.5 give facteur2 ≈ 0.846, so A4 ≈
        ' pHautPage / (2.18 * HauteurTable).
        If LCadran < Lpage Then 'Le calcul de l'échelle est un peu différent
            TLongCerclesAContre = 1 / (Lpage - 0.25)
            facteur2 = 0.3 + (LCadran - 0.25) * TLongCerclesAContre
            A4 = pHautPage / (HauteurTable + HauteurTable / facteur2)
            CentreDessinY = pLargPage / 2 - (((maxY + minY) / 2) + YSdC) * A4
            CentreDessinX = pHautPage / 2 - (((maxX + minX) / 2) + XSdC) * A4 - u2
        End If
        ' Each pen is tied to one kind of mark: grey for solstice curves, thick black for the
        ' table edge, green for azimuths, aquamarine for heights, red for axes.
        Dim penGrisClair As New Pen(Color.Gray, 0.5)
        Dim penNoir As New Pen(Color.Black, 1)
        Dim penNoirGros As New Pen(Color.Black, 2.5)
        Dim penAqua1 As New Pen(Color.Aquamarine, 1) 'Cercles rencontres hauteurs
        Dim penRouge As New Pen(Color.Red, 1)
        Dim penVertClair As New Pen(Color.Lime, 0.5) 'CH
        Dim penVert As New Pen(Color.Lime, 1)
        Dim pBleu As New Pen(Color.DodgerBlue, 1) 'Azimuts
        Dim CHpBleu As New Pen(Color.YellowGreen, 1) 'CH
        Dim fo As New Drawing.StringFormat()
        ' Every string on this page is drawn with this vertical format, so text runs down the page
        ' in columns.
        fo.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(frmParamCadran.txtLieuDit.Text, New System.Drawing.Font("Arial", 9), Brushes.Black, New PointF(pLargPage - u2 * 3, u2 * 2), fo)
        g.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New System.Drawing.Font("Arial", 8), Brushes.Black, New PointF(pLargPage - u2 * 4, u2 * 2), fo)
        ' The three style options share the fifth column from the right, and each adds the same
        ' height text with a different option name.
        If FrmCentreInaccessible.optStyleDroit.Checked Then
            g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style conique", New System.Drawing.Font("Arial", 8), Brushes.Black, New PointF(pLargPage - u2 * 5, u2 * 2), fo)
        End If
        If FrmCentreInaccessible.optStyleTronqué.Checked Then
            g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style tronqué", New System.Drawing.Font("Arial", 8), Brushes.Black, New PointF(pLargPage - u2 * 5, u2 * 2), fo)

        End If
        'Si on tire le choix maxi
        If FrmCentreInaccessible.optStyleMaxi.Checked Then
            g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style grande largeur", New System.Drawing.Font("Arial", 8), Brushes.Black, New PointF(pLargPage - u2 * 5, u2 * 2), fo)
        End If
        'Dessiner tout de suite la table
        For i = 0 To upDssTB
            ' Each DssTB entry is one edge of the table, drawn from (x1, y1) to (x2, y2) in raw
            ' table coordinates.
            x1 = DssTB(i).x1
            y1 = DssTB(i).y1
            xTr = x1 * A4
            yTr = y1 * -A4
            ' With Cos(-PI/2) ≈ 0 and Sin(-PI/2) = -1, this reduces to X3 = y*A4 + CentreDessinY
            ' and Y3 = x*A4 + CentreDessinX. For example, A4 = 2 and the point (10, 5) give X3 =
            ' 10 + CentreDessinY and Y3 = 20 + CentreDessinX. Model y runs across the page and
            ' model x runs down it.
            X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY  'Ey
            Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
            Dim p1 As New PointF(X3, Y3)

            x2 = DssTB(i).x2
            y2 = DssTB(i).y2
            xTr = x2 * A4
            yTr = y2 * -A4
            X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY  'Ey
            Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
            Dim p2 As New PointF(X3, Y3)
            g.DrawLine(penNoirGros, p1, p2)
        Next
        ' Solstice curves are printed only when this flag is set.
        If flagCHEffacerSolsticesInac Then
            'Tracé des prolongements des solstices 
            For i = 1 To upTAtab - 1
                ' Consecutive points i-1 and i are joined as a polyline. With upTAtab at 1 or
                ' below, the loop body never runs and nothing is drawn.
                x1 = TAtab(i - 1).X + Nx
                y1 = TAtab(i - 1).Y + Ny
                xTr = x1 * A4
                yTr = y1 * -A4
                X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY  'Ey
                Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
                Dim p1 As New PointF(X3, Y3)
                x2 = TAtab(i).X + Nx
                y2 = TAtab(i).Y + Ny
                xTr = x2 * A4
                yTr = y2 * -A4
                X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
                Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
                Dim p2 As New PointF(X3, Y3)
                g.DrawLine(penGrisClair, p1, p2)
            Next
            For i = 1 To upTGtab - 1
                x1 = TGtab(i - 1).X + Nx
                y1 = TGtab(i - 1).Y + Ny
                xTr = x1 * A4
                yTr = y1 * -A4
                X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
                Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
                Dim p1 As New PointF(X3, Y3)
                x2 = TGtab(i).X + Nx
                y2 = TGtab(i).Y + Ny
                xTr = x2 * A4
                yTr = y2 * -A4
                X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
                Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
                Dim p2 As New PointF(X3, Y3)
                g.DrawLine(penGrisClair, p1, p2)
            Next
        End If

        ' This block draws both azimuth marks and height circles. The flagCHAzi and flagCHHauteur
        ' blocks below repeat the same drawing on their own flags, so overlapping flags draw the
        ' marks again.
        If flagAzimutHauteur Then
            'Tracé des lignes
            For i = 1 To NColAzi
                ' Row 1 of TDAzi holds one title per azimuth column, printed 13 units left of its
                ' transformed point.
                x1 = TDAzi(i, 1).pAzX + Nx
                y1 = TDAzi(i, 1).pAzY + Ny
                xTr = x1 * A4
                yTr = y1 * -A4
                X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
                Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
                g.DrawString(TDAzi(i, 1).Titre, New System.Drawing.Font("Arial", 8), Brushes.YellowGreen, New PointF(X3 - 13, Y3), fo)
            Next
            For j = 1 To upDAzi
                For i = 1 To NColAzi
                    x1 = DAzi(i, j).X + Nx
                    y1 = DAzi(i, j).Y + Ny
                    xTr = x1 * A4
                    yTr = y1 * -A4
                    X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
                    Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
                    ' The transformed point is the ellipse's top-left corner, not its centre. Its
                    ' size comes from the radius of column 1 of row j, scaled by A4 and passed
                    ' through the rotation, so every column in a row gets the same size.
                    xTr = DAzi(1, j).R * A4
                    yTr = DAzi(1, j).R * A4
                    X4 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2)
                    Y4 = yTr
                    Dim recVide As New RectangleF(X3, Y3, X4, Y4)
                    g.DrawEllipse(penVert, recVide)
                Next
            Next
            ' Height titles are printed here only when flag1plage is set, whereas the
            ' flagCHHauteur block prints them unconditionally.
            If flag1plage Then
                For i = 1 To upTiDHaut
                    x1 = TiDHaut(1, i).X + Nx
                    y1 = TiDHaut(1, i).Y + Ny
                    xTr = x1 * A4
                    yTr = y1 * -A4
                    X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
                    Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
                    g.DrawString(TiDHaut(1, i).Titre, New System.Drawing.Font("Arial", 8), Brushes.Aqua, New PointF(X3 - 13, Y3), fo)
                Next
            End If
            For j = 0 To upDHaut
                For i = 1 To NColHaut
                    x1 = DHaut(i, j).X + Nx
                    y1 = DHaut(i, j).Y + Ny
                    xTr = x1 * A4
                    yTr = y1 * -A4
                    X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
                    Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
                    ' Unlike the azimuth circles, each height circle takes its own cell's radius
                    ' R.
                    xTr = DHaut(i, j).R * A4
                    yTr = DHaut(i, j).R * A4
                    X4 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2)
                    Y4 = yTr
                    Dim recVide As New RectangleF(X3, Y3, X4, Y4)
                    g.DrawEllipse(penAqua1, recVide)
                Next
            Next

        End If ' Choix coordonnées horizontales
        ' These are the same azimuth titles and circles as in the combined block, drawn when only
        ' azimuths are chosen.
        If flagCHAzi Then
            'Tracé des lignes
            For i = 1 To NColAzi
                x1 = TDAzi(i, 1).pAzX + Nx
                y1 = TDAzi(i, 1).pAzY + Ny
                xTr = x1 * A4
                yTr = y1 * -A4
                X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
                Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
                g.DrawString(TDAzi(i, 1).Titre, New System.Drawing.Font("Arial", 8), Brushes.YellowGreen, New PointF(X3 - 13, Y3), fo)
            Next
            For j = 1 To upDAzi
                For i = 1 To NColAzi
                    x1 = DAzi(i, j).X + Nx
                    y1 = DAzi(i, j).Y + Ny
                    xTr = x1 * A4
                    yTr = y1 * -A4
                    X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
                    Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
                    xTr = DAzi(1, j).R * A4
                    yTr = DAzi(1, j).R * A4
                    X4 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2)
                    Y4 = yTr
                    Dim recVide As New RectangleF(X3, Y3, X4, Y4)
                    g.DrawEllipse(penVert, recVide)
                Next
            Next
        End If
        ' These are the same height titles and circles as in the combined block, without the
        ' flag1plage condition.
        If flagCHHauteur Then
            For i = 1 To upTiDHaut
                x1 = TiDHaut(1, i).X + Nx
                y1 = TiDHaut(1, i).Y + Ny
                xTr = x1 * A4
                yTr = y1 * -A4
                X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
                Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
                g.DrawString(TiDHaut(1, i).Titre, New System.Drawing.Font("Arial", 8), Brushes.Aqua, New PointF(X3 - 13, Y3), fo)
            Next
            For j = 0 To upDHaut
                For i = 1 To NColHaut
                    x1 = DHaut(i, j).X + Nx
                    y1 = DHaut(i, j).Y + Ny
                    xTr = x1 * A4
                    yTr = y1 * -A4
                    X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
                    Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
                    xTr = DHaut(i, j).R * A4
                    yTr = DHaut(i, j).R * A4
                    X4 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2)
                    Y4 = yTr
                    Dim recVide As New RectangleF(X3, Y3, X4, Y4)
                    g.DrawEllipse(penAqua1, recVide)
                Next
            Next
        End If

        ' The first red line keeps model x at DssSty(1).x2 and spans the table's y range taken
        ' from edges 3 and 1, so after the rotation it prints horizontally. The second keeps y at
        ' DssSty(1).y2 and spans the x range, so it prints vertically.
        If flagTracerAxes Then 'Tracer les axes +
            x1 = DssSty(1).x2 + Nx
            y1 = DssTB(3).CHSDy1 + Ny
            xTr = x1 * A4
            yTr = y1 * -A4
            X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
            Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
            Dim p1 As New PointF(X3, Y3)
            x2 = DssSty(1).x2 + Nx
            y2 = DssTB(1).CHSDy1 + Ny
            xTr = x2 * A4
            yTr = y2 * -A4
            X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
            Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
            Dim p2 As New PointF(X3, Y3)
            g.DrawLine(penRouge, p1, p2)
            x1 = DssTB(1).CHSDx1 + Nx
            y1 = DssSty(1).y2 + Ny
            xTr = x1 * A4
            yTr = y1 * -A4
            X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
            Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
            Dim p3 As New PointF(X3, Y3)
            x2 = DssTB(3).CHSDx1 + Nx
            y2 = DssSty(1).y2 + Ny
            xTr = x2 * A4
            yTr = y2 * -A4
            X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
            Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
            Dim p4 As New PointF(X3, Y3)
            g.DrawLine(penRouge, p3, p4)
        End If

        ' Subtracting XSdC and then adding Nx (equal to XSdC) cancels out, leaving the style point
        ' in table coordinates apart from single-precision rounding.
        x1 = CSng(DssSty(0).x1 - XSdC) + Nx
        y1 = CSng(DssSty(0).y1 - YSdC) + Ny
        xTr = x1 * A4
        yTr = y1 * -A4
        X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
        Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
        Dim pSuccessif1 As New PointF(X3, Y3)
        Dim pSuccessif2 As PointF

        x2 = CSng(DssSty(1).x1 - XSdC) + Nx
        y2 = CSng(DssSty(1).y1 - YSdC) + Ny
        xTr = x2 * A4
        yTr = y2 * -A4
        X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
        Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
        pSuccessif2 = New PointF(X3, Y3)
        g.DrawLine(penVertClair, pSuccessif1, pSuccessif2)

        ' Points 2 and 3 of DssSty only anchor their Su and No labels, shifted 12 units left.
        x1 = CSng(DssSty(2).x1 - XSdC) + Nx
        y1 = CSng(DssSty(2).y1 - YSdC) + Ny
        xTr = x1 * A4
        yTr = y1 * -A4
        X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
        Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
        g.DrawString(DssSty(2).Su, New System.Drawing.Font("Arial", 8), Brushes.Lime, New PointF(X3 - 12, Y3), fo)
        x1 = CSng(DssSty(3).x1 - XSdC) + Nx
        y1 = CSng(DssSty(3).y1 - YSdC) + Ny
        xTr = x1 * A4
        yTr = y1 * -A4
        X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY
        Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
        g.DrawString(DssSty(3).No, New System.Drawing.Font("Arial", 8), Brushes.Lime, New PointF(X3 - 12, Y3), fo)

        ' =======   Petite croix au centre du cadran
        x1 = CSng(XSdC)
        ' The cross is centred on (XSdC, YSdC) with no Nx offset, and each arm reaches 8 units on
        ' either side.
        y1 = CSng(YSdC)
        xTr = x1 * A4
        yTr = y1 * -A4
        X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
        Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
        'X3, Y3 coordonnées du str St du SdCC
        Dim centre1 As PointF = New PointF(X3 - 8, Y3)
        Dim centre2 As PointF = New PointF(X3 + 8, Y3)
        Dim centre3 As PointF = New PointF(X3, Y3 - 8)
        Dim centre4 As PointF = New PointF(X3, Y3 + 8)
        g.DrawLine(penNoir, centre1, centre2)
        g.DrawLine(penNoir, centre3, centre4)
        ' =======   Point STr
        g.DrawString("SD", New Font("Arial", 8), Brushes.Black, New PointF(X3, Y3), fo)
        ' The caption is anchored at the midpoint of the start points of table edges 0 and 3.
        x1 = (DssTB(0).x1 + DssTB(3).x1) / 2
        y1 = (DssTB(0).y1 + DssTB(3).y1) / 2
        xTr = x1 * A4
        yTr = y1 * -A4
        X3 = xTr * Cos(-PI / 2) + yTr * Sin(-PI / 2) + CentreDessinY 'Ey
        Y3 = -xTr * Sin(-PI / 2) + yTr * Cos(-PI / 2) + CentreDessinX '-PI/2 créé une rotation anti horaire
        If flagAzimutHauteur Then
            ' The caption is raised by 3 units per character. "Coordonnées horizontales." has 25
            ' characters, so it starts 75 units above the anchor and 1.5 lines to its left.
            u = Len("Coordonnées horizontales.")
            g.DrawString("Coordonnées horizontales.", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(X3 - u2 * 1.5, Y3 - u * 3), fo)
        End If
        If flagCHAzi Then
            u = Len("Coordonnées horizontales: droites d'azimuts.")
            g.DrawString("Coordonnées horizontales: droites d'azimuts.", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(X3 - u2 * 1.5, Y3 - u * 3), fo)
        End If
        If flagCHHauteur Then
            u = Len("Coordonnées horizontales: courbes de hauteurs.")
            g.DrawString("Coordonnées horizontales: courbes de hauteurs.", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(X3 - u2 * 1.5, Y3 - u * 3), fo)
        End If

        'Retombée
        g.DrawString(lblTable.Text & "               " & lblDistances.Text, New System.Drawing.Font("Arial", 8), Brushes.Black, New PointF(u2 + 3, u2 * 2), fo)
        ' HasMorePages is never set, so it keeps its default of False and printing ends after this
        ' one page.
        picCooHori.Focus()
        BringToFront()
    End Sub 'Print_page()
End Class
