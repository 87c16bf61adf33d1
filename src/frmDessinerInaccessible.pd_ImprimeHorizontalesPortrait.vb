' Prints the horizontal-coordinate view of the dial on one portrait A4 page. It draws a header,
' the table outline, optional equinox and solstice curves, azimuth lines and height curves, the
' axes, the two styles with their labels, a title and a footer. The code first works out one scale
' (A4) and two origins from the paper size and the table proportions. Every drawing coordinate
' then maps to the page as x*A4 + origin and y*-A4 + origin, and the minus sign makes drawing y
' point upward. The flags decide which layers print; apart from writing the shared scale A4, the
' handler only reads the class's arrays and flags.
Option Strict Off
Option Explicit On
Imports System.Math

Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs for each printed page; because ev.HasMorePages is never set to True, the print job ends
    ''' after this single page.
    ''' </summary>
    Private Sub pd_ImprimeHorizontalesPortrait(ByVal sender As Object, ByVal ev As Drawing.Printing.PrintPageEventArgs)
        ' configuration d'imprssion pour faire tenir le cadran dans une page A4 Portrait

        Dim gr As Graphics = ev.Graphics
        Dim i As Integer, j As Integer
        Dim DeltaX As Single = -9, DeltaY As Single = -8
        Dim x As Single, y As Single
        Dim zx As Single, zy As Single
        Dim x0 As Single, y0 As Single, x1 As Single, y1 As Single
        Dim pt0 As PointF, pt1 As PointF
        Dim longTitre As Single
        Dim texteTitre As String
        Dim nbPXW As Single, nbPXH As Single

        ' PaperSize is given in hundredths of an inch (A4 portrait is 827 by 1169), and these
        ' numbers are used directly as page units for every position below.
        nbPXW = ev.PageSettings.PaperSize.Width ' largeur complete A4 portrait '(hor)
        nbPXH = ev.PageSettings.PaperSize.Height ' hauteur complete A4 portrait '(vert)
        Dim fontTitre As System.Drawing.Font = New System.Drawing.Font("Arial", 8)
        Dim fontLieuDit As System.Drawing.Font = New System.Drawing.Font("Arial", 9)
        Dim hauteurLignes As Single
        ' The header rows, the left margin, the footer position and the x0 shift are all multiples
        ' of this line height.
        hauteurLignes = fontTitre.GetHeight(gr)

        Dim rap1 As Single ' rapport dessins
        Dim rap2 As Single ' rapport A4
        ' rap1 is the table's width/height ratio and rap2 is the page's; comparing them decides
        ' whether the page height or the page width limits the scale.
        rap1 = LargeurTable / HauteurTable
        rap2 = nbPXW / nbPXH
        Dim rap3 As Single ' rapport pour déterminer A4 et le décalage des axes
        ' With 827 by 1169, rap3 = 3/(1.4135 - 1) ≈ 7.26.
        rap3 = 3 / (nbPXH / nbPXW - 1)
        Dim v As Single ' rapport
        ' Chosen so that LargeurTable*v equals rap1/rap2.
        v = nbPXH / nbPXW / HauteurTable
        Dim k As Single ' décalage F  y par rapport à Fx
        '*************************************A4******************************
        If rap1 <= 1 And rap1 <= rap2 Then
            '                      dessin en mode  portrait: soit dessin bord haut , soit dessin bord gauche (partie barillet au  dessous)
            A4 = nbPXH / (HauteurTable + HauteurTable / 5)
            ' A4 fits the table height plus one fifth of it into the page height, e.g.
            ' HauteurTable = 100 gives 1169/120 ≈ 9.74 units per drawing unit. x0 and y0 put the
            ' point ((maxX+minX)/2 + XSdC, (maxY+minY)/2 + YSdC) at the page centre, moved left by
            ' one line height; y0 adds because page y grows downward.
            x0 = nbPXW / 2 - ((maxX + minX) / 2 + XSdC) * A4 - hauteurLignes
            y0 = nbPXH / 2 + ((maxY + minY) / 2 + YSdC) * A4
            x1 = x0 + XSdC * A4
            y1 = y0 - YSdC * A4
        End If


        ' Tables proportionally wider than the page; with rap2 < 1 this and the block above never
        ' both apply.
        If rap1 > rap2 Then
            ' k is a margin divisor that falls as the table gets wider: k = 5 when rap1 = rap2,
            ' and k = 5 - 0.4135*7.26 ≈ 2 for a square table.
            k = 5 - (LargeurTable * v - 1) * rap3
            ' Width-limited scale with a fifth of the width as margin.
            A4 = nbPXW / (LargeurTable + LargeurTable / 5)
            ' If k stays positive, the larger of the width-based scale and the
            ' height-with-1/k-margin scale wins; k ≤ 0 keeps the width-based scale.
            If k > 0 Then A4 = Max(A4, nbPXH / (HauteurTable + HauteurTable / k))
            '                     dessin en mode Landscape (paysage): soit bord droit soit bord haut(non imprimable sur l'imprimante)
            x0 = nbPXW / 2 - ((maxX + minX) / 2 + XSdC) * A4 - hauteurLignes
            y0 = nbPXH / 2 + ((maxY + minY) / 2 + YSdC) * A4
            x1 = x0 + XSdC * A4
            y1 = y0 - YSdC * A4
        End If

        ' CrayonEqui5 below is only another name for CrayonDetailInac, so it is not disposed
        ' separately.
        Dim CrayonDetailInac As Pen = New Pen(Color.Gray, 0.5F)
        Dim CrayonAxes As Pen = New Pen(Color.Black, 1.0F)
        Dim CrayonLimites As Pen = New Pen(Color.Black, 2.5F)
        Dim CrayonBasDet1 As Pen = New Pen(Color.Aquamarine, 1.0F)
        Dim CrayonBasDet3 As Pen = New Pen(Color.Red, 1.0F)
        Dim CrayonCarEqui As Pen = New Pen(Color.Lime, 0.5F)
        Dim CrayonEqui4 As Pen = New Pen(Color.Lime, 1.0F)
        Dim CrayonSol1 As Pen = New Pen(Color.DodgerBlue, 1.0F)
        Dim CrayonSol3 As Pen = New Pen(Color.YellowGreen, 1.0F)
        ' Header rows start two line heights from the left, at rows 1 to 4.
        gr.DrawString(frmParamCadran.txtLieuDit.Text, fontLieuDit, Brushes.Black, hauteurLignes * 2, hauteurLignes)
        gr.DrawString(lblLatitude.Text + "     " + lblLongitude.Text + "     " + lblDéclinaison.Text, fontTitre, Brushes.Black, hauteurLignes * 2, hauteurLignes * 2)
        gr.DrawString("Hauteur du style droit:  " + FrmCentreInaccessible.txtDimStyleDroit.Text, fontTitre, Brushes.Black, hauteurLignes * 2, hauteurLignes * 3)
        gr.DrawString("Coordonnées horizontales.", fontTitre, Brushes.DodgerBlue, hauteurLignes * 2, hauteurLignes * 4)


        '*************************************************Table Bas*********************************************
        For i = 0 To upDssTB ' Déssins de la table
            ' Table segments are mapped from origin (x0, y0), not from (x1, y1).
            x = DssTB(i).x1
            y = DssTB(i).y1
            x = x * A4 + x0
            y = y * -A4 + y0
            pt0 = New PointF(x, y)
            zx = DssTB(i).x2
            zy = DssTB(i).y2
            zx = zx * A4 + x0
            zy = zy * -A4 + y0
            pt1 = New PointF(zx, zy)
            gr.DrawLine(CrayonLimites, pt0, pt1)
        Next i
        '*************************************************Equinoxes/Solstices*********************************************
        If flagCHEffacerSolsticesInac Then
            ' Joins consecutive points 0 through upTAtab-1 with a polyline.
            For i = 1 To upTAtab - 1
                Dim CrayonEqui5 As Pen = CrayonDetailInac
                x = TAtab(i - 1).X
                y = TAtab(i - 1).Y
                x = x * A4 + x1
                y = y * -A4 + y1
                pt0 = New PointF(x, y)
                zx = TAtab(i).X
                zy = TAtab(i).Y
                zx = zx * A4 + x1
                zy = zy * -A4 + y1
                pt1 = New PointF(zx, zy)
                gr.DrawLine(CrayonEqui5, pt0, pt1)
            Next i
            For i = 1 To upTGtab - 1
                Dim CrayonEqui5 As Pen = CrayonDetailInac
                x = TGtab(i - 1).X
                y = TGtab(i - 1).Y
                x = x * A4 + x1
                y = y * -A4 + y1
                pt0 = New PointF(x, y)
                zx = TGtab(i).X
                zy = TGtab(i).Y
                zx = zx * A4 + x1
                zy = zy * -A4 + y1
                pt1 = New PointF(zx, zy)
                gr.DrawLine(CrayonEqui5, pt0, pt1)
            Next i
        End If
        '*************************************************Droites d'azimut*********************************************
        If flagAzimutHauteur Then
            ' Azimuth labels take their position from the pAz fields of row 1 of TDAzi.
            For i = 1 To NColAzi
                x = TDAzi(i, 1).pAzX
                y = TDAzi(i, 1).pAzY
                x = x * A4 + x1
                y = y * -A4 + y1
                gr.DrawString(TDAzi(i, 1).Titre, fontTitre, Brushes.YellowGreen, New PointF(x, y))
            Next i
            For j = 1 To upDAzi
                For i = 1 To NColAzi
                    x = DAzi(i, j).X
                    y = DAzi(i, j).Y
                    x = x * A4 + x1
                    y = y * -A4 + y1
                    ' Every column i uses the radius of column 1 for mark j, and RectangleF puts
                    ' the point at the circle's upper-left corner, not at its centre.
                    zx = DAzi(1, j).R * A4
                    zy = DAzi(1, j).R * A4
                    Dim rect4 As RectangleF = New RectangleF(x, y, zx, zy)
                    gr.DrawEllipse(CrayonEqui4, rect4)
                Next i
            Next j
            '*************************************************Courbes de hauteurs*********************************************

            If flag1plage Then
                ' Height labels take only row 1 of TiDHaut.
                For i = 1 To upTiDHaut
                    x = TiDHaut(1, i).X
                    y = TiDHaut(1, i).Y
                    x = x * A4 + x1
                    y = y * -A4 + y1
                    gr.DrawString(TiDHaut(1, i).Titre, fontTitre, Brushes.Aqua, New PointF(x, y))
                Next i
            End If
            ' Height marks start at index 0, while azimuth marks start at index 1, and each mark
            ' uses its own radius.
            For j = 0 To upDHaut
                For i = 1 To NColHaut
                    x = DHaut(i, j).X
                    y = DHaut(i, j).Y
                    x = x * A4 + x1
                    y = y * -A4 + y1
                    zx = DHaut(i, j).R * A4
                    zy = DHaut(i, j).R * A4
                    Dim rect4 As RectangleF = New RectangleF(x, y, zx, zy)
                    gr.DrawEllipse(CrayonBasDet1, rect4)
                Next i
            Next j
        End If

        '*************************************************Que les droites d'azimut*********************************************
        If flagCHAzi Then
            For i = 1 To NColAzi
                x = TDAzi(i, 1).pAzX
                y = TDAzi(i, 1).pAzY
                x = x * A4 + x1
                y = y * -A4 + y1
                gr.DrawString(TDAzi(i, 1).Titre, fontTitre, Brushes.YellowGreen, New PointF(x, y))
            Next i
            '*************************************************Droites d'azimut*********************************************
            For j = 1 To upDAzi
                For i = 1 To NColAzi
                    x = DAzi(i, j).X
                    y = DAzi(i, j).Y
                    x = x * A4 + x1
                    y = y * -A4 + y1
                    zx = DAzi(1, j).R * A4
                    zy = DAzi(1, j).R * A4
                    Dim rect4 As RectangleF = New RectangleF(x, y, zx, zy)
                    gr.DrawEllipse(CrayonEqui4, rect4)
                Next i
            Next j
        End If


        '*************************************************Que les courbes de hauteurs*********************************************

        If flagCHHauteur Then
            ' Same labels and marks as the combined block, printed when only height curves are
            ' selected.
            For i = 1 To upTiDHaut
                x = TiDHaut(1, i).X
                y = TiDHaut(1, i).Y
                x = x * A4 + x1
                y = y * -A4 + y1
                gr.DrawString(TiDHaut(1, i).Titre, fontTitre, Brushes.Aqua, New PointF(x, y))
            Next i
            For j = 0 To upDHaut
                For i = 1 To NColHaut
                    x = DHaut(i, j).X
                    y = DHaut(i, j).Y
                    x = x * A4 + x1
                    y = y * -A4 + y1
                    zx = DHaut(i, j).R * A4
                    zy = DHaut(i, j).R * A4
                    Dim rect4 As RectangleF = New RectangleF(x, y, zx, zy)
                    gr.DrawEllipse(CrayonBasDet1, rect4)
                Next i
            Next j
        End If

        '*************************************************Axes et Soleil vrai*********************************************
        If flagTracerAxes = True Then
            ' The vertical axis sits at DssSty(1).x2 and spans the CHSDy1 values of table entries
            ' 3 and 1; the horizontal axis sits at DssSty(1).y2 and spans their CHSDx1 values,
            ' both mapped from (x1, y1).
            x = DssSty(1).x2
            y = DssTB(3).CHSDy1
            x = x * A4 + x1
            y = y * -A4 + y1
            zx = DssSty(1).x2
            zy = DssTB(1).CHSDy1
            zx = zx * A4 + x1
            zy = zy * -A4 + y1
            pt0 = New PointF(x, y)
            pt1 = New PointF(zx, zy)
            gr.DrawLine(CrayonBasDet3, pt0, pt1)
            x = DssTB(1).CHSDx1
            y = DssSty(1).y2
            x = x * A4 + x1
            y = y * -A4 + y1
            zx = DssTB(3).CHSDx1
            zy = DssSty(1).y2
            zx = zx * A4 + x1
            zy = zy * -A4 + y1
            pt0 = New PointF(x, y)
            pt1 = New PointF(zx, zy)
            gr.DrawLine(CrayonBasDet3, pt0, pt1)
        End If

        '*************************************************Les deux styles*********************************************
        x = DssSty(0).x1 - XSdC
        ' Subtracting XSdC and then mapping from x1 cancels out, since (x - XSdC)*A4 + x1 = x*A4 +
        ' x0, so the styles land in the same frame as the table outline.
        y = DssSty(0).y1 - YSdC
        x = x * A4 + x1
        y = y * -A4 + y1
        pt0 = New PointF(x, y)

        Dim zx1 As Single = DssSty(1).x1 - XSdC
        Dim zy1 As Single = DssSty(1).y1 - YSdC
        zx1 = zx1 * A4 + x1
        zy1 = zy1 * -A4 + y1
        pt1 = New PointF(zx1, zy1)
        gr.DrawLine(CrayonCarEqui, pt0, pt1)
        '*************************************************Etiquettes Sols St Nord*********************************************
        x = DssSty(2).x1 - XSdC
        y = DssSty(2).y1 - YSdC
        x = x * A4 + x1
        y = y * -A4 + y1

        ' The Su and No texts are written at style points 2 and 3.
        gr.DrawString(DssSty(2).Su, fontTitre, Brushes.Lime, New PointF(x, y))
        zx = DssSty(3).x1 - XSdC
        zy = DssSty(3).y1 - YSdC
        zx = zx * A4 + x1
        zy = zy * -A4 + y1
        gr.DrawString(DssSty(3).No, fontTitre, Brushes.Lime, New PointF(zx, zy))

        '*************************************************Etiquettes styles*********************************************

        x = XSdC
        ' Mapping (XSdC, YSdC) from (x0, y0) gives exactly the point (x1, y1), the origin of the
        ' curves.
        y = YSdC

        x = x * A4 + x0
        y = y * -A4 + y0
        ' A cross 16 units wide and high, labelled "SD" 15 units above its centre.
        Dim ptL As PointF = New PointF(x - 8, y)
        Dim ptR As PointF = New PointF(x + 8, y)
        Dim ptT As PointF = New PointF(x, y - 8)
        Dim ptB As PointF = New PointF(x, y + 8)
        gr.DrawLine(CrayonAxes, ptL, ptR)
        gr.DrawLine(CrayonAxes, ptT, ptB)
        gr.DrawString("SD", fontTitre, Brushes.Black, New PointF(x, y - 15))

        '*************************************** titres ********************************************

        x = nbPXW / 2
        ' The title goes one line below the first table point, centred on the page width.
        y = DssTB(0).y1
        y = y * -A4 + y0
        If flagAzimutHauteur Then
            texteTitre = "Coordonnées horizontales: droites d'azimuts et courbes de hauteurs. "
            longTitre = Len(texteTitre)
            ' Centring assumes about 5.8 units per character, e.g. a 45-character title starts
            ' 45*2.9 = 130.5 units left of centre.
            gr.DrawString(texteTitre, fontTitre, Brushes.Aquamarine, x - longTitre * 2.9, y + hauteurLignes)
        End If
        '*************************************************Les E/S*********************************************
        If flagCHAzi Then
            texteTitre = "Coordonnées horizontales: droites d'azimuts."
            longTitre = Len(texteTitre)
            gr.DrawString(texteTitre, fontTitre, Brushes.Aquamarine, x - longTitre * 2.9, y + hauteurLignes)
        End If
        If flagCHHauteur Then
            texteTitre = "Coordonnées horizontales: courbes de hauteurs."
            longTitre = Len(texteTitre)
            gr.DrawString(texteTitre, fontTitre, Brushes.Aquamarine, x - longTitre * 2.9, y + hauteurLignes)
        End If
        ' Footer sits four line heights above the bottom edge of the paper.
        gr.DrawString(lblTable.Text + "               " + lblDistances.Text, fontTitre, Brushes.Black, hauteurLignes * 2, nbPXH - hauteurLignes * 4)
        ' Pens and fonts are disposed once all drawing is done; the Brushes members are shared
        ' objects and are left alone.
        CrayonDetailInac.Dispose()
        CrayonAxes.Dispose()
        CrayonLimites.Dispose()
        CrayonBasDet1.Dispose()
        CrayonBasDet3.Dispose()
        CrayonCarEqui.Dispose()
        CrayonEqui4.Dispose()
        CrayonSol1.Dispose()
        CrayonSol3.Dispose()
        fontTitre.Dispose()
        fontLieuDit.Dispose()

        ' After printing, focus returns to the picture box and the form is brought to the front.
        picCooHori.Focus()
        Me.BringToFront()

    End Sub
End Class
