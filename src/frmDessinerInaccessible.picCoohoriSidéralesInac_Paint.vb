' Paints two views of a dial on picture boxes: the horizontal-coordinate view (azimuth and height
' circles) and the sidereal-hour view (winter and summer hour segments). Both handlers map model
' coordinates to pixels the same way: X becomes Coef*X + dx and Y becomes Ybi - (Coef*Y + dy), so
' model Y increases upward on screen. Neither handler computes geometry. They read arrays and
' flags held outside these methods, which must be filled before the boxes are painted. Each
' handler also sets the text, colour and centred position of lblCadranType from whichever mode
' flags are set.
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    'VARIABLES LOCALES---------------------------------------------------------------*

    Private Sub picCoohori_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles picCooHori.Paint
        'COORDONNEES HORIZONTALES,. COORDONNEES HORIZONTALES: droites d'azimuts ET COORDONNEES HORIZONTALES: courbes de hauteurs
        Dim j, i As Integer
        Dim XTitreAz As Single
        Dim YTitreAz As Single
        XTitreAz = -9
        YTitreAz = -8
        Dim g As Graphics
        ' This 2-pixel white pen draws the DssTB segments. It is disposed with the other pens near
        ' the end of the method.
        Dim CrayonBlanc As New Pen(Color.White, 2)
        Dim x1, y1, x2, y2 As Single
        ' 1/ Rotations:
        'lignes équinoxiales ou caustiques équinoxiales
        g = e.Graphics
        ' Every DssTB record from 0 to upDssTB inclusive is one segment, drawn here from its
        ' CHSDx1/CHSDy1 and CHSDx2/CHSDy2 fields.
        For j = 0 To upDssTB
            ' Example: with Coef = 2, dx = 100, dy = 50, Ybi = 400, the model point (10, 20) maps
            ' to (120, 400 - (40 + 50)) = (120, 310).
            Dim P1 As New PointF(Coef * DssTB(j).CHSDx1 + dx, Ybi - (DssTB(j).CHSDy1 * Coef + dy))
            Dim P2 As New PointF(Coef * DssTB(j).CHSDx2 + dx, Ybi - (DssTB(j).CHSDy2 * Coef + dy))
            g.DrawLine(CrayonBlanc, P1, P2)
        Next j
        'SOLSTICES D'ETE ET D'HIVER ---------------------------
        If flagCHEffacerSolsticesInac Then
            ' The solstice curves are drawn only when flagCHEffacerSolsticesInac is True. Each
            ' curve is a polyline joining points j-1 and j for j from 1 to upTAtab-1 (or
            ' upTGtab-1). A bound of 1 or less draws nothing.
            Dim C1 As New Pen(Color.Gray, 1)
            'SOLSTICE D'ETE ---------------------------
            For j = 1 To upTAtab - 1
                'T5B
                x1 = Coef * TAtab(j - 1).X + dx
                y1 = Ybi - (TAtab(j - 1).Y * Coef + dy)
                x2 = Coef * TAtab(j).X + dx
                y2 = Ybi - (TAtab(j).Y * Coef + dy)
                Dim P3 As New PointF(x1, y1)
                Dim P4 As New PointF(x2, y2)
                g.DrawLine(C1, P3, P4)
            Next
            For j = 1 To upTGtab - 1
                'solstice d'hiver T6B
                x1 = Coef * TGtab(j - 1).X + dx
                y1 = Ybi - (TGtab(j - 1).Y * Coef + dy)
                x2 = Coef * TGtab(j).X + dx
                y2 = Ybi - (TGtab(j).Y * Coef + dy)
                Dim P5 As New PointF(x1, y1)
                Dim P6 As New PointF(x2, y2)
                g.DrawLine(C1, P5, P6)
            Next
            C1.Dispose()
        End If
        ' The mode flags flagAzimutHauteur, flagCHAzi and flagCHHauteur are tested independently,
        ' so several can be set at once and their drawings then overlap.
        If flagAzimutHauteur Then
            'Azimut:
            'Titre Azimut:
            For i = 1 To NColAzi
                ' The title for each azimuth column is placed at the pAzX/pAzY of that column's
                ' row-1 entry.
                x1 = Coef * TDAzi(i, 1).pAzX + dx
                y1 = Ybi - (TDAzi(i, 1).pAzY * Coef + dy)
                g.DrawString(TDAzi(i, 1).Titre, PoliceArial8, Brushes.YellowGreen, New PointF(x1, y1))
            Next
            ' A new green pen is created for each row j and disposed once every column of that row
            ' is drawn.
            For j = 1 To upDAzi
                Dim CAzim As New Pen(Color.Green, 1)
                For i = 1 To NColAzi
                    'cercles ou  azimut
                    x1 = Coef * DAzi(i, j).X + dx
                    y1 = Ybi - (DAzi(i, j).Y * Coef + dy)
                    ' Width and height both come from DAzi(1, j).R, so every circle in row j has
                    ' the same size. RectangleF takes (x1, y1) as its top-left corner. Example:
                    ' Coef = 2 and R = 15 give a 30-pixel circle extending right and down from the
                    ' mapped point.
                    x2 = Coef * DAzi(1, j).R
                    y2 = Coef * DAzi(1, j).R
                    Dim R1 As New RectangleF(x1, y1, x2, y2)
                    g.DrawEllipse(CAzim, R1)

                Next i
                CAzim.Dispose()
            Next j
            'AZIMUT AUTRES PLAGES -----------------------------
            If flag1plage Then
                'Titre Hauteur:
                For i = 1 To upTiDHaut
                    ' Height titles are written here only when flag1plage is also set. The
                    ' flagCHHauteur branch below writes them unconditionally.
                    x1 = Coef * TiDHaut(1, i).X + dx
                    y1 = Ybi - (TiDHaut(1, i).Y * Coef + dy)
                    g.DrawString(TiDHaut(1, i).Titre, PoliceArial8, Brushes.Aqua, New PointF(x1, y1))
                Next i
            End If

            ' Height rows start at index 0, while azimuth rows start at 1.
            For j = 0 To upDHaut
                Dim CHaut As New Pen(Color.Aquamarine, 1)
                For i = 1 To NColHaut
                    x1 = Coef * DHaut(i, j).X + dx
                    y1 = Ybi - (DHaut(i, j).Y * Coef + dy)
                    ' Unlike the azimuth circles, each height circle takes its own radius from
                    ' DHaut(i, j).R.
                    x2 = Coef * DHaut(i, j).R
                    y2 = Coef * DHaut(i, j).R
                    Dim R2 As New RectangleF(x1, y1, x2, y2)
                    g.DrawEllipse(CHaut, R2)
                Next i
                CHaut.Dispose()
            Next j
        End If
        ' This branch repeats the azimuth titles and circles from the combined mode, without the
        ' height curves.
        If flagCHAzi Then
            'Titre Azimut:
            For i = 1 To NColAzi
                x1 = Coef * TDAzi(i, 1).pAzX + dx
                y1 = Ybi - (TDAzi(i, 1).pAzY * Coef + dy)
                g.DrawString(TDAzi(i, 1).Titre, PoliceArial8, Brushes.YellowGreen, New PointF(x1, y1))
            Next
            For j = 1 To upDAzi
                Dim CAzim As New Pen(Color.Green, 1)
                For i = 1 To NColAzi
                    'cercles ou  azimut normaux
                    x1 = Coef * DAzi(i, j).X + dx
                    y1 = Ybi - (DAzi(i, j).Y * Coef + dy)
                    x2 = Coef * DAzi(1, j).R
                    y2 = Coef * DAzi(1, j).R
                    Dim R1 As New RectangleF(x1, y1, x2, y2)
                    g.DrawEllipse(CAzim, R1)
                Next i
                CAzim.Dispose()
            Next j
        End If
        ' This branch covers the height-only mode: titles are always drawn, followed by every
        ' height circle row from 0 to upDHaut.
        If flagCHHauteur Then
            'Titre Hauteur:
            For i = 1 To upTiDHaut
                x1 = Coef * TiDHaut(1, i).X + dx
                y1 = Ybi - (TiDHaut(1, i).Y * Coef + dy)
                g.DrawString(TiDHaut(1, i).Titre, PoliceArial8, Brushes.Aqua, New PointF(x1, y1))
            Next i
            For j = 0 To upDHaut
                Dim CHaut As New Pen(Color.Aquamarine, 1)
                For i = 1 To NColHaut
                    x1 = Coef * DHaut(i, j).X + dx
                    y1 = Ybi - (DHaut(i, j).Y * Coef + dy)
                    x2 = Coef * DHaut(i, j).R
                    y2 = Coef * DHaut(i, j).R
                    Dim R2 As New RectangleF(x1, y1, x2, y2)
                    g.DrawEllipse(CHaut, R2)
                Next i
                CHaut.Dispose()
            Next j
        End If
        ' 2/ Translation:
        'AXES----------------------
        If flagTracerAxes Then
            ' The red axes are drawn only when flagTracerAxes is set.
            Dim CrayonRouge As New Pen(Color.Red)
            'Axe Est-Ouest:
            x1 = Coef * DssSty(1).x2 + dx
            ' Both ends of this axis share x = DssSty(1).x2, so it is vertical on screen. It runs
            ' between the y values of DssTB(3) and DssTB(1).
            y1 = Ybi - (DssTB(3).CHSDy1 * Coef + dy)
            x2 = Coef * DssSty(1).x2 + dx
            y2 = Ybi - (DssTB(1).CHSDy1 * Coef + dy)
            Dim P5 As New PointF(x1, y1)
            Dim P6 As New PointF(x2, y2)
            g.DrawLine(CrayonRouge, P5, P6)
            'Axe Nord-Sud:
            x1 = Coef * DssTB(1).CHSDx1 + dx
            ' Both ends share y = DssSty(1).y2, so this axis is horizontal. It runs between the x
            ' values of DssTB(1) and DssTB(3).
            y1 = Ybi - (DssSty(1).y2 * Coef + dy)
            x2 = Coef * DssTB(3).CHSDx1 + dx
            y2 = Ybi - (DssSty(1).y2 * Coef + dy)
            Dim P7 As New PointF(x1, y1)
            Dim P8 As New PointF(x2, y2)
            g.DrawLine(CrayonRouge, P7, P8)
            CrayonRouge.Dispose()
        End If

        'DROITE SOLSTICIALE D'ETE-------------------------------------------
        Dim CrayonVertPoisD1 As New Pen(Color.Lime, 1)
        Dim PD1, PD2 As PointF
        'droite solsticiale d'été
        PD1 = New PointF(Coef * (DssSty(0).x1 - XSdC) + dx, Ybi - (Coef * (DssSty(0).y1 - YSdC) + dy))
        PD2 = New PointF(Coef * (DssSty(1).x1 - XSdC) + dx, Ybi - (Coef * (DssSty(1).y1 - YSdC) + dy))
        g.DrawLine(CrayonVertPoisD1, PD1, PD2)
        'Su et No
        Dim SuD1, NoD1 As PointF
        ' The Su and No labels use the same shifted mapping, so they stay aligned with the
        ' solstice line.
        SuD1 = New PointF(Coef * (DssSty(2).x1 - XSdC) + dx, Ybi - (Coef * (DssSty(2).y1 - YSdC) + dy))
        NoD1 = New PointF(Coef * (DssSty(3).x1 - XSdC) + dx, Ybi - (Coef * (DssSty(3).y1 - YSdC) + dy))
        g.DrawString(DssSty(2).Su, PoliceArial8, Brushes.Lime, SuD1)
        g.DrawString(DssSty(3).No, PoliceArial8, Brushes.Lime, NoD1)
        '4/ Centre solstice d'Eté
        Dim CrayonBlanc1 As New Pen(Color.White)

        Dim DF11, DF12, DF13, DF14 As PointF
        ' The cross has arms of 8 pixels on each side of (dx, Ybi - dy), the screen image of
        ' (XSdC, YSdC) under the shifted mapping.
        DF11 = New PointF(dx - 8, (Ybi - dy))
        DF12 = New PointF(dx + 8, (Ybi - dy))
        DF13 = New PointF(dx, (Ybi - dy) - 8)
        DF14 = New PointF(dx, (Ybi - dy) + 8)
        g.DrawLine(CrayonBlanc1, DF11, DF12)
        g.DrawLine(CrayonBlanc1, DF13, DF14)
        ' The "SD" label sits 2 pixels right of the cross centre and 16 pixels above it.
        g.DrawString("SD", PoliceArial10, Brushes.White, New PointF(dx + 2, Ybi - dy - 16))
        ' Only the pens created in this method are disposed. The Brushes members used for text are
        ' shared system brushes and are not disposed.
        CrayonBlanc.Dispose()
        CrayonVertPoisD1.Dispose()
        CrayonBlanc1.Dispose()

        ' These checks run in order and each overwrites the previous one, so flagCHHauteur takes
        ' priority over flagCHAzi, which takes priority over flagAzimutHauteur. With none set, the
        ' label keeps its earlier text.
        If flagAzimutHauteur Then
            lblCadranType.Text = "Coordonnées horizontales."
        End If
        If flagCHAzi Then
            lblCadranType.Text = "Coordonnées horizontales: droites d'azimuts."
        End If
        If flagCHHauteur Then
            lblCadranType.Text = "Coordonnées horizontales: courbes de hauteurs."
        End If

        ' This centres the label on the form width. Example: a width of 800 and a preferred width
        ' of 200 give Left = 400 - 100 = 300.
        Me.lblCadranType.Left = CInt(Me.Size.Width / 2) - Me.lblCadranType.PreferredWidth / 2

        ' Aquamarine marks the horizontal view; the sidereal handler uses DodgerBlue.
        lblCadranType.ForeColor = Color.Aquamarine
        lblCadranType.Enabled = True
        lblCadranType.Visible = True
    End Sub
    ''' <summary>
    ''' Paints the sidereal view: the DssTB segments, the optional solstice curves and frame, the
    ''' hour segments of DssS chosen by hemisphere and epure flag, then the solstice line and its
    ''' centre cross.
    ''' </summary>
    Private Sub picSidéralesInac_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles picSidéralesInac.Paint
        '5-HEURES SIDERALES
        Dim j, i As Integer
        Dim XTitreAz As Single
        Dim YTitreAz As Single
        XTitreAz = -9
        YTitreAz = -8
        Dim g As Graphics
        Dim CrayonBlanc As New Pen(Color.White, 2)
        ' z1, w1, z2 and W2 hold the frame endpoints in pixels.
        Dim x1, y1, x2, y2, z1, w1, z2, W2 As Single
        ' 1/ Rotations:
        'lignes équinoxiales ou caustiques équinoxiales
        g = e.Graphics
        ' The same DssTB records are drawn here, but from their x1/y1/x2/y2 fields instead of the
        ' CHSD fields used in the horizontal view.
        For j = 0 To upDssTB
            Dim P1 As New PointF(Coef * DssTB(j).x1 + dx, Ybi - (DssTB(j).y1 * Coef + dy))
            Dim P2 As New PointF(Coef * DssTB(j).x2 + dx, Ybi - (DssTB(j).y2 * Coef + dy))
            g.DrawLine(CrayonBlanc, P1, P2)
        Next j
        'SOLSTICES D'ETE ET D'HIVER
        If flagHSEffacerSolsticesInac Then
            ' The curves are read from TAtabInacSid and TGtabInacSid, but the loop bounds come
            ' from upTAtab and upTGtab. Drawing happens only when flagHSEffacerSolsticesInac is
            ' True.
            Dim C1 As New Pen(Color.Gray, 1)
            'SOLSTICE D'ETE (DSSTAB1)
            For j = 1 To upTAtab - 1
                'T5B
                x1 = Coef * TAtabInacSid(j - 1).X + dx
                y1 = Ybi - (TAtabInacSid(j - 1).Y * Coef + dy)
                x2 = Coef * TAtabInacSid(j).X + dx
                y2 = Ybi - (TAtabInacSid(j).Y * Coef + dy)
                Dim P3 As New PointF(x1, y1)
                Dim P4 As New PointF(x2, y2)
                g.DrawLine(C1, P3, P4)
            Next
            For j = 1 To upTGtab - 1
                'solstice d'hiver T6B
                x1 = Coef * TGtabInacSid(j - 1).X + dx
                y1 = Ybi - (TGtabInacSid(j - 1).Y * Coef + dy)
                x2 = Coef * TGtabInacSid(j).X + dx
                y2 = Ybi - (TGtabInacSid(j).Y * Coef + dy)
                Dim P5 As New PointF(x1, y1)
                Dim P6 As New PointF(x2, y2)
                g.DrawLine(C1, P5, P6)
            Next
            C1.Dispose()
        End If
        ' The frame is drawn unless flagHSEffacerCadre is True. It consists of the four DssCad
        ' segments with indices 4 to 7.
        If flagHSEffacerCadre = False Then
            'CADRE en gris
            Dim CrayonGris1 As New Pen(Color.Gray, 1)
            For j = 4 To 7
                z1 = Coef * DssCad(j).x1 + dx
                w1 = Ybi - (DssCad(j).y1 * Coef + dy)
                z2 = Coef * DssCad(j).x2 + dx
                W2 = Ybi - (DssCad(j).y2 * Coef + dy)
                Dim PC1 As New PointF(z1, w1)
                Dim PC2 As New PointF(z2, W2)
                g.DrawLine(CrayonGris1, PC1, PC2)
            Next
            CrayonGris1.Dispose()
        End If

        '   HEURES SIDERALES

        ' ÉTÉ en doré:--------------------------------------------
        If FlagHemiNord Then
            ' In the northern hemisphere, epure 1 draws the gold segments, indices 12 to upDS-1.
            If flagHSEpure1 Then
                Dim CrayonDoreN01 As New Pen(Color.Gold, 1)
                For j = 12 To upDS - 1
                    ' A record whose Flag is 0 is skipped, so neither its line nor its hour label
                    ' appears.
                    If DssS(j).Flag = 0 Then Continue For
                    ' HrX and HrY hold the segment midpoint in model units. Example: endpoints (4,
                    ' 2) and (8, 6) give a midpoint of (6, 4), where the hour text is anchored.
                    HrX = (DssS(j).x1 + DssS(j).x2) / 2
                    HrY = (DssS(j).y1 + DssS(j).y2) / 2
                    x1 = DssS(j).x1 * Coef + dx
                    y1 = Ybi - (DssS(j).y1 * Coef + dy)
                    x2 = DssS(j).x2 * Coef + dx
                    y2 = Ybi - (DssS(j).y2 * Coef + dy)
                    Dim P1 As New PointF(x1, y1)
                    Dim P2 As New PointF(x2, y2)
                    g.DrawLine(CrayonDoreN01, P1, P2)
                    ' The hour text starts 9 pixels left of and 8 pixels above the mapped
                    ' midpoint, which moves it toward being centred on the segment.
                    g.DrawString(DssS(j).Heure, PoliceArial10, Brushes.White, New PointF(Coef * HrX + dx - 9, (Ybi - (Coef * HrY + dy)) - 8))
                Next
                CrayonDoreN01.Dispose()
            End If
            ' HIVER en rouge:
            If flagHSEpure2 Then
                ' In the north, epure 2 draws the OrangeRed segments, indices 0 to 11.
                Dim Crayon1 As New Pen(Color.OrangeRed, 1)
                For j = 0 To 11
                    If DssS(j).Flag = 0 Then Continue For
                    HrX = (DssS(j).x1 + DssS(j).x2) / 2
                    HrY = (DssS(j).y1 + DssS(j).y2) / 2
                    x1 = DssS(j).x1 * Coef + dx
                    y1 = Ybi - (DssS(j).y1 * Coef + dy)
                    x2 = DssS(j).x2 * Coef + dx
                    y2 = Ybi - (DssS(j).y2 * Coef + dy)
                    Dim P1 As New PointF(x1, y1)
                    Dim P2 As New PointF(x2, y2)
                    g.DrawLine(Crayon1, P1, P2)
                    g.DrawString(DssS(j).Heure, PoliceArial10, Brushes.White, New PointF(Coef * HrX + dx - 9, (Ybi - (Coef * HrY + dy)) - 8))
                Next
                Crayon1.Dispose()
            End If
            ' Epure 3 draws both ranges. Gold is drawn first and red second, so red lies on top
            ' where they cross.
            If flagHSEpure3 Then
                Dim Crayon1 As New Pen(Color.Gold, 1)
                For j = 12 To upDS - 1
                    If DssS(j).Flag = 0 Then Continue For
                    HrX = (DssS(j).x1 + DssS(j).x2) / 2
                    HrY = (DssS(j).y1 + DssS(j).y2) / 2
                    x1 = DssS(j).x1 * Coef + dx
                    y1 = Ybi - (DssS(j).y1 * Coef + dy)
                    x2 = DssS(j).x2 * Coef + dx
                    y2 = Ybi - (DssS(j).y2 * Coef + dy)
                    Dim P1 As New PointF(x1, y1)
                    Dim P2 As New PointF(x2, y2)
                    g.DrawLine(Crayon1, P1, P2)
                    g.DrawString(DssS(j).Heure, PoliceArial10, Brushes.White, New PointF(Coef * HrX + dx - 9, (Ybi - (Coef * HrY + dy)) - 8))
                Next
                Dim Crayon2 As New Pen(Color.OrangeRed, 1)
                For j = 0 To 11
                    If DssS(j).Flag = 0 Then Continue For
                    HrX = (DssS(j).x1 + DssS(j).x2) / 2
                    HrY = (DssS(j).y1 + DssS(j).y2) / 2
                    x1 = DssS(j).x1 * Coef + dx
                    y1 = Ybi - (DssS(j).y1 * Coef + dy)
                    x2 = DssS(j).x2 * Coef + dx
                    y2 = Ybi - (DssS(j).y2 * Coef + dy)
                    Dim P1 As New PointF(x1, y1)
                    Dim P2 As New PointF(x2, y2)
                    g.DrawLine(Crayon2, P1, P2)
                    g.DrawString(DssS(j).Heure, PoliceArial10, Brushes.White, New PointF(Coef * HrX + dx - 9, (Ybi - (Coef * HrY + dy)) - 8))
                Next
                Crayon1.Dispose()
                Crayon2.Dispose()
            End If


        End If
        ' The southern hemisphere swaps the ranges: epure 1 draws indices 0 to 11 in OrangeRed and
        ' epure 2 draws 12 to upDS-1 in gold. Labels follow the flags, not the hemisphere.
        If FlagHemiSud Then
            If flagHSEpure1 Then
                Dim Crayon1 As New Pen(Color.OrangeRed, 1)
                For j = 0 To 11

                    If DssS(j).Flag = 0 Then Continue For
                    HrX = (DssS(j).x1 + DssS(j).x2) / 2
                    HrY = (DssS(j).y1 + DssS(j).y2) / 2
                    x1 = DssS(j).x1 * Coef + dx
                    y1 = Ybi - (DssS(j).y1 * Coef + dy)
                    x2 = DssS(j).x2 * Coef + dx
                    y2 = Ybi - (DssS(j).y2 * Coef + dy)
                    Dim P1 As New PointF(x1, y1)
                    Dim P2 As New PointF(x2, y2)
                    g.DrawLine(Crayon1, P1, P2)
                    g.DrawString(DssS(j).Heure, PoliceArial10, Brushes.White, New PointF(Coef * HrX + dx - 9, (Ybi - (Coef * HrY + dy)) - 8))
                Next
                Crayon1.Dispose()
            End If

            ' ÉTÉ en doré:--------------------------------------------
            If flagHSEpure2 Then
                ' Southern epure 2 draws the gold range, indices 12 to upDS-1.
                Dim CrayonDoreN01 As New Pen(Color.Gold, 1)
                For j = 12 To upDS - 1
                    If DssS(j).Flag = 0 Then Continue For
                    HrX = (DssS(j).x1 + DssS(j).x2) / 2
                    HrY = (DssS(j).y1 + DssS(j).y2) / 2
                    x1 = DssS(j).x1 * Coef + dx
                    y1 = Ybi - (DssS(j).y1 * Coef + dy)
                    x2 = DssS(j).x2 * Coef + dx
                    y2 = Ybi - (DssS(j).y2 * Coef + dy)
                    Dim P1 As New PointF(x1, y1)
                    Dim P2 As New PointF(x2, y2)
                    g.DrawLine(CrayonDoreN01, P1, P2)
                    g.DrawString(DssS(j).Heure, PoliceArial10, Brushes.White, New PointF(Coef * HrX + dx - 9, (Ybi - (Coef * HrY + dy)) - 8))
                Next
                CrayonDoreN01.Dispose()
            End If
            If flagHSEpure3 Then
                ' Southern epure 3 matches the northern one: gold first, then OrangeRed on top.
                Dim CrayonDoreN01 As New Pen(Color.Gold, 1)
                For j = 12 To upDS - 1
                    If DssS(j).Flag = 0 Then Continue For
                    HrX = (DssS(j).x1 + DssS(j).x2) / 2
                    HrY = (DssS(j).y1 + DssS(j).y2) / 2
                    x1 = DssS(j).x1 * Coef + dx
                    y1 = Ybi - (DssS(j).y1 * Coef + dy)
                    x2 = DssS(j).x2 * Coef + dx
                    y2 = Ybi - (DssS(j).y2 * Coef + dy)
                    Dim P1 As New PointF(x1, y1)
                    Dim P2 As New PointF(x2, y2)
                    g.DrawLine(CrayonDoreN01, P1, P2)
                    g.DrawString(DssS(j).Heure, PoliceArial10, Brushes.White, New PointF(Coef * HrX + dx - 9, (Ybi - (Coef * HrY + dy)) - 8))
                Next
                Dim Crayon1 As New Pen(Color.OrangeRed, 1)
                For j = 0 To 11
                    If DssS(j).Flag = 0 Then Continue For
                    HrX = (DssS(j).x1 + DssS(j).x2) / 2
                    HrY = (DssS(j).y1 + DssS(j).y2) / 2
                    x1 = DssS(j).x1 * Coef + dx
                    y1 = Ybi - (DssS(j).y1 * Coef + dy)
                    x2 = DssS(j).x2 * Coef + dx
                    y2 = Ybi - (DssS(j).y2 * Coef + dy)
                    Dim P1 As New PointF(x1, y1)
                    Dim P2 As New PointF(x2, y2)
                    g.DrawLine(Crayon1, P1, P2)
                    g.DrawString(DssS(j).Heure, PoliceArial10, Brushes.White, New PointF(Coef * HrX + dx - 9, (Ybi - (Coef * HrY + dy)) - 8))
                Next
                CrayonDoreN01.Dispose()
                Crayon1.Dispose()
            End If
        End If

        'DROITE SOLSTICIALE D'ETE-------------------------------------------
        Dim CrayonVertPoisD1 As New Pen(Color.Lime, 1)
        Dim PD1, PD2 As PointF
        'droite solsticiale d'été
        PD1 = New PointF(Coef * DssSty(0).x1 + dx, Ybi - (Coef * DssSty(0).y1 + dy))
        PD2 = New PointF(Coef * DssSty(1).x1 + dx, Ybi - (Coef * DssSty(1).y1 + dy))
        g.DrawLine(CrayonVertPoisD1, PD1, PD2)
        'Su et No
        Dim SuD1, NoD1 As PointF
        SuD1 = New PointF(Coef * DssSty(2).x1 + dx, Ybi - (Coef * DssSty(2).y1 + dy))
        NoD1 = New PointF(Coef * DssSty(3).x1 + dx, Ybi - (Coef * DssSty(3).y1 + dy))
        g.DrawString(DssSty(2).Su, PoliceArial8, Brushes.Lime, SuD1)
        g.DrawString(DssSty(3).No, PoliceArial8, Brushes.Lime, NoD1)
        '4/ Centre solstice d'Eté
        Dim CrayonBlanc1 As New Pen(Color.White)

        Dim DF11, DF12, DF13, DF14 As PointF
        ' The cross has arms of 8 pixels on each side of the mapped point (XSdC, YSdC).
        DF11 = New PointF(Coef * XSdC + dx - 8, (Ybi - (Coef * YSdC + dy)))
        DF12 = New PointF(Coef * XSdC + dx + 8, (Ybi - (Coef * YSdC + dy)))
        DF13 = New PointF(Coef * XSdC + dx, (Ybi - (Coef * YSdC + dy)) - 8)
        DF14 = New PointF(Coef * XSdC + dx, (Ybi - (Coef * YSdC + dy)) + 8)
        g.DrawLine(CrayonBlanc1, DF11, DF12)
        g.DrawLine(CrayonBlanc1, DF13, DF14)
        ' The "SD" label here is 15 pixels above the cross with no horizontal offset.
        g.DrawString("SD", PoliceArial10, Brushes.White, New PointF(Coef * XSdC + dx, Ybi - (Coef * YSdC + dy) - 15))
        CrayonBlanc.Dispose()
        CrayonVertPoisD1.Dispose()
        CrayonBlanc1.Dispose()

        ' Each later flag overwrites the earlier text, so epure 3 takes priority over 2, and 2
        ' over 1. With none set, the label keeps its previous text.
        If flagHSEpure1 = True Then
            lblCadranType.Text = "Heures sidérales: hiver et printemps."
        End If
        If flagHSEpure2 = True Then
            lblCadranType.Text = "Heures sidérales: été et automne."
        End If
        If flagHSEpure3 = True Then
            lblCadranType.Text = "Heures sidérales."
        End If

        ' The label is centred the same way as in the horizontal view: half the form width minus
        ' half the label's preferred width.
        Me.lblCadranType.Left = CInt(Me.Size.Width / 2) - Me.lblCadranType.PreferredWidth / 2

        ' DodgerBlue marks the sidereal view, as opposed to Aquamarine for horizontal coordinates.
        lblCadranType.ForeColor = Color.DodgerBlue
        lblCadranType.Enabled = True
        lblCadranType.Visible = True


    End Sub

End Class
