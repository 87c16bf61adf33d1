' Paints the sidereal-hour dial into picHS on each Paint event, using coordinate tables and flags
' held by the form and filled elsewhere. Every element goes through one model-to-screen mapping: X
' = dx + x * Coef and Y = Ybi - (dy + y * Coef), so model y grows upward while screen y grows
' downward. Outline, frame and hour lines also subtract HSvDx/HSvDy first; the solstice curves,
' meridian and style lines do not. Layers are drawn in a fixed order (outline, solstice curves,
' frame, meridian, hour lines, style lines), so later ones paint over earlier ones. The method
' ends by setting and centring the caption label.
Imports System.Math
Imports System.Windows.Forms


Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

#Region "Dessin heures sidérales"
    ''' <summary>
    ''' Reads the shared tables and only writes the form-level HrX/HrY and the lblCadranType label,
    ''' so it can run on every repaint without changing the drawing data.
    ''' </summary>
    Private Sub picHS_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picHS.Paint
        ' The label offsets shift each hour number 9 px left and 8 px up from the segment
        ' midpoint, so the text sits roughly centred on it.
        Dim Dbx, Dby As Single 'décalage graphique du nombre
        Dbx = -9 : Dby = -8
        Dim x1, y1, x2, y2 As Single
        Dim Gr As Graphics
        Dim Srp As Pen
        Gr = e.Graphics
        Srp = New Pen(Color.White, 2)
        ' One font serves the hour labels and the style labels; it is disposed only at the very
        ' end of the method, after its last use.
        Dim Fnt As New Font("Arial", 10)
        Dim dssp1, dssp2 As PointF
        ' Indexes start at 1, so entry 0 of DssTab is never drawn. Example: dx=10, Coef=2, x1=50,
        ' HSvDx=20 gives X = 10 + 30*2 = 70; with Ybi=400, dy=10, y1=30 and HSvDy=10, Y = 400 -
        ' (10 + 40) = 350.
        For i = 1 To upDssCad
            dssp1.X = dx + (DssTab(i).x1 - HSvDx) * Coef
            dssp1.Y = Ybi - (dy + (DssTab(i).y1 - HSvDy) * Coef)
            dssp2.X = dx + (DssTab(i).x2 - HSvDx) * Coef
            dssp2.Y = Ybi - (dy + (DssTab(i).y2 - HSvDy) * Coef)
            Gr.DrawLine(Srp, dssp1, dssp2)
        Next
        Srp.Dispose()

        'tracage des courbes solstices
        If flagHSEffacerSolstices Then
            Dim Pns As Pen
            Pns = New Pen(Color.Gray, 1)
            ' Each point is joined to the one before it, so points 0 to upTAtab-1 form one open
            ' polyline; with fewer than two points the loop body never runs and nothing is drawn.
            For i = 1 To upTAtab - 1
                x1 = dx + TAtab(i - 1).X * Coef
                y1 = Ybi - (dy + TAtab(i - 1).Y * Coef)
                x2 = dx + TAtab(i).X * Coef
                y2 = Ybi - (dy + TAtab(i).Y * Coef)
                Dim pts1, pts2 As PointF
                pts1 = New PointF(x1, y1)
                pts2 = New PointF(x2, y2)
                Gr.DrawLine(Pns, pts1, pts2)
            Next
            For i = 1 To upTGtab - 1
                x1 = dx + TGtab(i - 1).X * Coef
                y1 = Ybi - (dy + TGtab(i - 1).Y * Coef)
                x2 = dx + TGtab(i).X * Coef
                y2 = Ybi - (dy + TGtab(i).Y * Coef)
                Dim ptg1, ptg2 As PointF
                ptg1 = New PointF(x1, y1)
                ptg2 = New PointF(x2, y2)
                Gr.DrawLine(Pns, ptg1, ptg2)
            Next
            ' The second pair of curves is drawn if any one of these three flags is set.
            If flag2plagesOK Or flagAustral Or flagSeptentrional Then
                'trace de deuxième plage de solstice
                For i = 1 To upTA2tab - 1
                    ' Same polyline scheme as the first curves, over TA2tab and then TG2tab.
                    x1 = dx + TA2tab(i - 1).X * Coef
                    y1 = Ybi - (dy + TA2tab(i - 1).Y * Coef)
                    x2 = dx + TA2tab(i).X * Coef
                    y2 = Ybi - (dy + TA2tab(i).Y * Coef)
                    Dim pts21, pts22 As PointF
                    pts21 = New PointF(x1, y1)
                    pts22 = New PointF(x2, y2)
                    Gr.DrawLine(Pns, pts21, pts22)
                Next
                For i = 1 To upTG2tab - 1
                    x1 = dx + TG2tab(i - 1).X * Coef
                    y1 = Ybi - (dy + TG2tab(i - 1).Y * Coef)
                    x2 = dx + TG2tab(i).X * Coef
                    y2 = Ybi - (dy + TG2tab(i).Y * Coef)
                    Dim ptg21, ptg22 As PointF
                    ptg21 = New PointF(x1, y1)
                    ptg22 = New PointF(x2, y2)
                    Gr.DrawLine(Pns, ptg21, ptg22)
                Next
            End If
            Pns.Dispose()
        End If
        'tracage du cadre
        If Not flagHSEffacerCadre Then
            Dim Pnc As Pen
            Pnc = New Pen(Color.Gray, 1)
            ' The frame is exactly four sides, read from DssCad(1) to DssCad(4); entry 0 is not
            ' used.
            For i = 1 To 4
                Dim cp1, cp2 As PointF
                cp1.X = dx + (DssCad(i).x1 - HSvDx) * Coef
                cp1.Y = Ybi - (dy + (DssCad(i).y1 - HSvDy) * Coef)
                cp2.X = dx + (DssCad(i).x2 - HSvDx) * Coef
                cp2.Y = Ybi - (dy + (DssCad(i).y2 - HSvDy) * Coef)
                Gr.DrawLine(Pnc, cp1, cp2)
            Next
            Pnc.Dispose()
        End If
        'traçage de la méridienne
        If Not flagHSEffacerMéridienne Then
            Dim Mrd As Pen
            Mrd = New Pen(Color.DodgerBlue)
            Dim M1, M2 As PointF
            ' The meridian starts at the first point of style entry 1 and keeps its X, so the line
            ' is vertical, ending at the height of the first point of DssTabH(1).
            M1 = New PointF(dx + DssSty(1).x1 * Coef, Ybi - (dy + DssSty(1).y1 * Coef))
            M2 = New PointF(M1.X, Ybi - (dy + DssTabH(1).y1 * Coef))
            Gr.DrawLine(Mrd, M1, M2)
            Using FntM As New Font("Arial", 12)
                ' The "M" is placed 9 px left of the meridian end and 40 px above it on screen.
                Gr.DrawString("M", FntM, Brushes.DodgerBlue, New PointF(M2.X - 9, M2.Y - 40))
            End Using
            Mrd.Dispose()
        End If
        'traçage des heures sidérales
        If FlagHemiNord Then
            If flagHSEpure1 Then '  Heures 12 à 23
                Dim PnHS As Pen = New Pen(Color.Gold, 1) ' On fixe le pinceau (objet Pen)
                ' upDS is an exclusive upper bound here, so the last entry drawn is upDS-1.
                For i = 12 To upDS - 1
                    ' An entry with Flag = 0 misses the table and is not drawn.
                    If DssS(i).Flag = 0 Then Continue For 'si flag égal à 0 saute la ligne du texte de l'heure sidérale
                    ' The label anchor is the segment midpoint in model units, mapped with the
                    ' same transform plus Dbx/Dby. Example: x1=100 and x2=140 give HrX=120.
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    x1 = dx + (DssS(i).x1 - HSvDx) * Coef
                    y1 = Ybi - (dy + (DssS(i).y1 - HSvDy) * Coef)
                    x2 = dx + (DssS(i).x2 - HSvDx) * Coef
                    y2 = Ybi - (dy + (DssS(i).y2 - HSvDy) * Coef)
                    Dim Ds1, Ds2 As PointF
                    Ds1 = New PointF(x1, y1)
                    Ds2 = New PointF(x2, y2)
                    Gr.DrawLine(PnHS, Ds1, Ds2)
                    Gr.DrawString(DssS(i).Heure, Fnt, Brushes.White, New PointF(dx + (HrX - HSvDx) * Coef + Dbx, Ybi - (dy + (HrY - HSvDy) * Coef) + Dby))
                Next
                PnHS.Dispose()
            End If
            If flagHSEpure2 Then '  Heures 0 à 11 
                Dim PnHS2 As Pen = New Pen(Color.OrangeRed, 1) ' On fixe le pinceau (objet Pen)
                For i = 0 To 11
                    If DssS(i).Flag = 0 Then Continue For 'si flag égal à 0 saute la ligne du texte de l'heure sidérale
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    x1 = dx + (DssS(i).x1 - HSvDx) * Coef
                    y1 = Ybi - (dy + (DssS(i).y1 - HSvDy) * Coef)
                    x2 = dx + (DssS(i).x2 - HSvDx) * Coef
                    y2 = Ybi - (dy + (DssS(i).y2 - HSvDy) * Coef)
                    Dim Ds1, Ds2 As PointF
                    Ds1 = New PointF(x1, y1)
                    Ds2 = New PointF(x2, y2)
                    Gr.DrawLine(PnHS2, Ds1, Ds2)
                    Gr.DrawString(DssS(i).Heure, Fnt, Brushes.White, New PointF(dx + (HrX - HSvDx) * Coef + Dbx, Ybi - (dy + (HrY - HSvDy) * Coef) + Dby))
                Next
                PnHS2.Dispose()
            End If
            ' Draws both ranges in turn with their own pens, giving the same result as flags 1 and
            ' 2 together.
            If flagHSEpure3 Then
                Dim PnHS As Pen = New Pen(Color.Gold, 1) ' On fixe le pinceau (objet Pen)
                For i = 12 To upDS - 1
                    If DssS(i).Flag = 0 Then Continue For 'si flag égal à 0 saute la ligne du texte de l'heure sidérale
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    x1 = dx + (DssS(i).x1 - HSvDx) * Coef
                    y1 = Ybi - (dy + (DssS(i).y1 - HSvDy) * Coef)
                    x2 = dx + (DssS(i).x2 - HSvDx) * Coef
                    y2 = Ybi - (dy + (DssS(i).y2 - HSvDy) * Coef)
                    Dim Ds1, Ds2 As PointF
                    Ds1 = New PointF(x1, y1)
                    Ds2 = New PointF(x2, y2)
                    Gr.DrawLine(PnHS, Ds1, Ds2)
                    Gr.DrawString(DssS(i).Heure, Fnt, Brushes.White, New PointF(dx + (HrX - HSvDx) * Coef + Dbx, Ybi - (dy + (HrY - HSvDy) * Coef) + Dby))
                Next
                PnHS.Dispose()
                Dim PnHS2 As Pen = New Pen(Color.OrangeRed, 1) ' On fixe le pinceau (objet Pen)
                For i = 0 To 11
                    If DssS(i).Flag = 0 Then Continue For 'si flag égal à 0 saute la ligne du texte de l'heure sidérale
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    x1 = dx + (DssS(i).x1 - HSvDx) * Coef
                    y1 = Ybi - (dy + (DssS(i).y1 - HSvDy) * Coef)
                    x2 = dx + (DssS(i).x2 - HSvDx) * Coef
                    y2 = Ybi - (dy + (DssS(i).y2 - HSvDy) * Coef)
                    Dim Ds1, Ds2 As PointF
                    Ds1 = New PointF(x1, y1)
                    Ds2 = New PointF(x2, y2)
                    Gr.DrawLine(PnHS2, Ds1, Ds2)
                    Gr.DrawString(DssS(i).Heure, Fnt, Brushes.White, New PointF(dx + (HrX - HSvDx) * Coef + Dbx, Ybi - (dy + (HrY - HSvDy) * Coef) + Dby))
                Next
                PnHS2.Dispose()
            End If
        End If
        'traçage des heures sidérales
        If FlagHemiSud Then
            If flagHSEpure1 Then
                Dim PnHS As Pen = New Pen(Color.OrangeRed, 1) ' On fixe le pinceau (objet Pen)
                For i = 0 To 11
                    If DssS(i).Flag = 0 Then Continue For 'si flag égal à 0 saute la ligne du texte de l'heure sidérale
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    x1 = dx + (DssS(i).x1 - HSvDx) * Coef
                    y1 = Ybi - (dy + (DssS(i).y1 - HSvDy) * Coef)
                    x2 = dx + (DssS(i).x2 - HSvDx) * Coef
                    y2 = Ybi - (dy + (DssS(i).y2 - HSvDy) * Coef)
                    Dim Ds1, Ds2 As PointF
                    Ds1 = New PointF(x1, y1)
                    Ds2 = New PointF(x2, y2)
                    Gr.DrawLine(PnHS, Ds1, Ds2)
                    Gr.DrawString(DssS(i).Heure, Fnt, Brushes.White, New PointF(dx + (HrX - HSvDx) * Coef + Dbx, Ybi - (dy + (HrY - HSvDy) * Coef) + Dby))
                Next
                PnHS.Dispose()
            End If
            If flagHSEpure2 Then
                Dim PnHS2 As Pen = New Pen(Color.Gold, 1) ' On fixe le pinceau (objet Pen)
                For i = 12 To upDS - 1
                    If DssS(i).Flag = 0 Then Continue For 'si flag égal à 0 saute la ligne du texte de l'heure sidérale
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    x1 = dx + (DssS(i).x1 - HSvDx) * Coef
                    y1 = Ybi - (dy + (DssS(i).y1 - HSvDy) * Coef)
                    x2 = dx + (DssS(i).x2 - HSvDx) * Coef
                    y2 = Ybi - (dy + (DssS(i).y2 - HSvDy) * Coef)
                    Dim Ds1, Ds2 As PointF
                    Ds1 = New PointF(x1, y1)
                    Ds2 = New PointF(x2, y2)
                    Gr.DrawLine(PnHS2, Ds1, Ds2)
                    Gr.DrawString(DssS(i).Heure, Fnt, Brushes.White, New PointF(dx + (HrX - HSvDx) * Coef + Dbx, Ybi - (dy + (HrY - HSvDy) * Coef) + Dby))
                Next
                PnHS2.Dispose()
            End If
            ' Flag 3 draws both ranges, exactly as in the northern block.
            If flagHSEpure3 Then
                Dim PnHS As Pen = New Pen(Color.Gold, 1) ' On fixe le pinceau (objet Pen)
                For i = 12 To upDS - 1
                    If DssS(i).Flag = 0 Then Continue For 'si flag égal à 0 saute la ligne du texte de l'heure sidérale
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    x1 = dx + (DssS(i).x1 - HSvDx) * Coef
                    y1 = Ybi - (dy + (DssS(i).y1 - HSvDy) * Coef)
                    x2 = dx + (DssS(i).x2 - HSvDx) * Coef
                    y2 = Ybi - (dy + (DssS(i).y2 - HSvDy) * Coef)
                    Dim Ds1, Ds2 As PointF
                    Ds1 = New PointF(x1, y1)
                    Ds2 = New PointF(x2, y2)
                    Gr.DrawLine(PnHS, Ds1, Ds2)
                    Gr.DrawString(DssS(i).Heure, Fnt, Brushes.White, New PointF(dx + (HrX - HSvDx) * Coef + Dbx, Ybi - (dy + (HrY - HSvDy) * Coef) + Dby))
                Next
                PnHS.Dispose()
                Dim PnHS2 As Pen = New Pen(Color.OrangeRed, 1) ' On fixe le pinceau (objet Pen)
                For i = 0 To 11
                    If DssS(i).Flag = 0 Then Continue For 'si flag égal à 0 saute la ligne du texte de l'heure sidérale
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    x1 = dx + (DssS(i).x1 - HSvDx) * Coef
                    y1 = Ybi - (dy + (DssS(i).y1 - HSvDy) * Coef)
                    x2 = dx + (DssS(i).x2 - HSvDx) * Coef
                    y2 = Ybi - (dy + (DssS(i).y2 - HSvDy) * Coef)
                    Dim Ds1, Ds2 As PointF
                    Ds1 = New PointF(x1, y1)
                    Ds2 = New PointF(x2, y2)
                    Gr.DrawLine(PnHS2, Ds1, Ds2)
                    Gr.DrawString(DssS(i).Heure, Fnt, Brushes.White, New PointF(dx + (HrX - HSvDx) * Coef + Dbx, Ybi - (dy + (HrY - HSvDy) * Coef) + Dby))
                Next
                PnHS2.Dispose()
            End If
        End If
        ' Traçage des droites de style
        Dim Lln As Pen = New Pen(Color.Lime, 1) ' On fixe le segment
        Dim BCe As Pen = New Pen(Color.White) ' On fixe le BORD CE
        ' Each style entry gives a lime segment plus a small white cross at each end. The cross
        ' arms reach 4 px on one side and 5 px on the other. Example: an end at screen (200,300)
        ' gets a horizontal arm from 196 to 205 and a vertical one from 296 to 305.
        For i = 1 To upDssSty
            Dim Dc, Dc1, Dc2, Dc3, Dc4 As PointF
            Dim Ds, Ds1, Ds2, Ds3, Ds4 As PointF
            Dc.X = dx + DssSty(i).x1 * Coef : Dc.Y = Ybi - (dy + DssSty(i).y1 * Coef)
            Ds.X = dx + DssSty(i).x2 * Coef : Ds.Y = Ybi - (dy + DssSty(i).y2 * Coef)
            Dc1.X = dx + DssSty(i).x1 * Coef - 4 : Dc1.Y = Ybi - (dy + DssSty(i).y1 * Coef)
            Dc2.X = dx + DssSty(i).x1 * Coef + 5 : Dc2.Y = Ybi - (dy + DssSty(i).y1 * Coef)
            Dc3.X = dx + DssSty(i).x1 * Coef : Dc3.Y = Ybi - (dy + DssSty(i).y1 * Coef) - 4
            Dc4.X = dx + DssSty(i).x1 * Coef : Dc4.Y = Ybi - (dy + DssSty(i).y1 * Coef) + 5
            Ds1.X = dx + DssSty(i).x2 * Coef - 4 : Ds1.Y = Ybi - (dy + DssSty(i).y2 * Coef)
            Ds2.X = dx + DssSty(i).x2 * Coef + 5 : Ds2.Y = Ybi - (dy + DssSty(i).y2 * Coef)
            Ds3.X = dx + DssSty(i).x2 * Coef : Ds3.Y = Ybi - (dy + DssSty(i).y2 * Coef) - 5
            Ds4.X = dx + DssSty(i).x2 * Coef : Ds4.Y = Ybi - (dy + DssSty(i).y2 * Coef) + 4
            Gr.DrawLine(Lln, Dc, Ds)
            Gr.DrawLine(BCe, Dc1, Dc2)
            Gr.DrawLine(BCe, Dc3, Dc4)
            Gr.DrawLine(BCe, Ds1, Ds2)
            Gr.DrawLine(BCe, Ds3, Ds4)

            ' The Ce text is anchored at its top-left on the first end; the Sd text is raised 15
            ' px above the second end so it clears the cross.
            Gr.DrawString(DssSty(i).Ce, Fnt, Brushes.White, New PointF(dx + DssSty(i).x1 * Coef, Ybi - (dy + DssSty(i).y1 * Coef)))
            Gr.DrawString(DssSty(i).Sd, Fnt, Brushes.White, New PointF(dx + DssSty(i).x2 * Coef, Ybi - (dy + DssSty(i).y2 * Coef) - 15))
        Next
        Lln.Dispose()
        BCe.Dispose()
        Fnt.Dispose()
        ' These checks run in order, so if several flags are set the last matching text wins, with
        ' flag 3 taking priority. If none is set, the label keeps its previous text.
        If flagHSEpure1 Then lblCadranType.Text = "Heures sidérales: hiver et printemps."
        If flagHSEpure2 Then lblCadranType.Text = "Heures sidérales: été et automne."
        If flagHSEpure3 Then lblCadranType.Text = "Heures sidérales."
        ' The label is centred on the form width rather than the picture box. Example: a form
        ' width of 800 and a preferred label width of 200 give Left = 400 - 100 = 300. The label
        ' is also forced visible on every repaint.
        lblCadranType.Left = CInt(Size.Width / 2) - lblCadranType.PreferredWidth / 2 : lblCadranType.ForeColor = Color.DodgerBlue : lblCadranType.Enabled = True : lblCadranType.Visible = True
    End Sub


#End Region

End Class
