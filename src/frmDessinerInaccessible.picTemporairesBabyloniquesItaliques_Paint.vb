' Three Paint handlers draw the same layered chart onto three picture boxes. They differ only in
' which hour-line table they read, the colour of those lines and the caption text. Every point
' goes through one mapping, screen X = dx + x*Coef and screen Y = Ybi - (dy + y*Coef), so stored
' coordinates have Y growing upward while the screen's grows downward. Layers are painted in a
' fixed order, so later ones sit on top: base segments, an optional grid of circles and hour
' ticks, the hour lines with their names, optional TA and TG polylines, the lime marker with its
' two texts, then the south cross. The handlers only read the shared arrays and scalars, which
' must be filled before a box repaints; the exceptions are HrX, HrY and lblCadranType, which each
' paint rewrites.
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These fonts are shared by all three handlers and every instance of the form, so a repaint
    ''' never allocates fonts. Sizes 8, 10, 11 and 12 go to the marker texts, the SD text, the
    ''' hour-line names and the grid hour labels respectively.
    ''' </summary>
    Private Shared ReadOnly policeArial8 As New Font("Arial", 8)
    Private Shared ReadOnly policeArial10 As New Font("Arial", 10)
    Private Shared ReadOnly policeArial11 As New Font("Arial", 11)
    Private Shared ReadOnly policeArial12 As New Font("Arial", 12)

#Region "Heures temporaires, babyloniques, italiques"

    ''' <summary>
    ''' Runs whenever picTemporaires repaints. It is the only handler with a latitude switch,
    ''' choosing between straight hour lines and day-by-day polylines read from HTempo.
    ''' </summary>
    Private Sub picTemporaires_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles picTemporaires.Paint

        'GRAPHIQUE
        Dim formGraphics As Graphics = e.Graphics

#Region "DessinerBaseGéographiqueTemp"

        'DESSIN DE LA BASE GEOGRAPHIQUE
        Dim stylo09 As New Pen(Color.White, 2)
        Dim i As Integer
        Dim j As Integer
        For i = 0 To upDssTB
            ' Each DssTB record is one segment. Y is flipped by subtracting from Ybi: with Ybi =
            ' 500, dy = 20, Coef = 2 and y1 = 100, the point lands at screen Y 500 - (20 + 200) =
            ' 280.
            Dim Point1 As New PointF(dx + DssTB(i).x1 * Coef, Ybi - (dy + DssTB(i).y1 * Coef))
            Dim Point2 As New PointF(dx + DssTB(i).x2 * Coef, Ybi - (dy + DssTB(i).y2 * Coef))
            formGraphics.DrawLine(stylo09, Point1, Point2)
        Next 'i
        ' A pen is a GDI+ resource, so it is released as soon as its layer is finished rather than
        ' kept across repaints.
        stylo09.Dispose()
#End Region

#Region "dessinerDécoursTemp"
        ' The grid layer is optional. When the flag is False, only the layers from the later
        ' regions appear.
        If flagTrameTemporaires = True Then

            Dim hX, hY, hW, hH As Single       ' variables de dessin d'une courbe diurne
            Dim NB As Integer         ' variables de positionnement du texte (mots dessinés) dans le quadrillage
            Dim PoL As Single        ' variable de longueur texte 1
            Dim stylo07 As Pen
            Dim rec07 As RectangleF

            For i = 0 To upDcliXY
                ' A fresh pen is created for each row and disposed after that row's seven columns
                ' are drawn.
                stylo07 = New Pen(Color.Gray, 1)

                For j = 2 To 8
                    ' A zero X or Y marks an empty slot, so such a point is skipped instead of
                    ' being drawn at the mapped origin. Only columns 2 to 8 are drawn, and column
                    ' 1 only supplies R.
                    If (DcliXY(i, j).X <> 0) And (DcliXY(i, j).Y <> 0) Then
                        hX = dx + DcliXY(i, j).X * Coef
                        hY = Ybi - (dy + DcliXY(i, j).Y * Coef)
                        ' Width and height both come from R in column 1, so every circle in row i
                        ' has the same size. The mapped point is the rectangle's corner, not its
                        ' centre: with R = 3 and Coef = 2, the circle is 6 px across and extends
                        ' right and down from that point.
                        hW = DcliXY(i, 1).R * Coef
                        hH = DcliXY(i, 1).R * Coef
                        rec07 = New RectangleF(hX, hY, hW, hH)
                        formGraphics.DrawEllipse(stylo07, rec07)
                    End If
                Next j
                stylo07.Dispose()

            Next i


            Dim stylo15 As Pen
            stylo15 = New Pen(Color.Gray, 2)

            'DESSIN DES TRAITS HORAIRES
            For i = 0 To upHeureXY
                ' Len returns 0 for a Nothing string, so a missing label gets no shift. Otherwise
                ' the text moves left 7 px per character: "10" starts 14 px left of the x3 anchor,
                ' which roughly right-aligns it there.
                NB = Len(HeureXY(i).Heure)
                PoL = -7 * NB

                hX = dx + HeureXY(i).x1 * Coef
                hY = Ybi - (dy + HeureXY(i).y1 * Coef)
                hW = dx + HeureXY(i).x2 * Coef
                hH = Ybi - (dy + HeureXY(i).y2 * Coef)

                ' HrX and HrY are not locals of this method. Here they hold the mapped x3/y3 label
                ' anchor, and every later loop and handler overwrites them.
                HrX = dx + HeureXY(i).x3 * Coef
                HrY = Ybi - (dy + HeureXY(i).y3 * Coef)

                Dim Point1 As New PointF(hX, hY)
                Dim Point2 As New PointF(hW, hH)

                ' Once executed, On Error Resume Next stays in force until the method returns, and
                ' any failing statement after it is skipped silently. Because it sits inside the
                ' grid branch, that suppression covers the hour lines, polylines and markers below
                ' only when flagTrameTemporaires is True.
                On Error Resume Next
                formGraphics.DrawLine(stylo15, Point1, Point2)

                formGraphics.DrawString(HeureXY(i).Heure, policeArial12, Brushes.Gray, New PointF(HrX + PoL, HrY))
            Next
            stylo15.Dispose()

        End If
#End Region

#Region "DessinerHeuresTempo"

        'DESSIN HEURES
        '*************
        'Periode où les heures sont de durée fixe tous les jours
        '-------------------------------------------------------
        If ValLATITUDE <= 58 Then
            ' Up to latitude 58, each of the 13 hour lines is one straight segment from column 0's
            ' start point to column 1's end point. Above 58 the next block draws polylines
            ' instead, and when flagCleanTempo is True neither block draws hour lines at all.
            For i = 0 To 12 'de la banque de données, charger les lignes
                Dim stylo06 As New Pen(Color.Gold)

                Dim hX, hY, hW2, hH2 As Single       ' variables de dessin lignes
                hX = dx + HTempo(i, 0).x1 * Coef
                hY = Ybi - (dy + HTempo(i, 0).y1 * Coef)
                hW2 = dx + HTempo(i, 1).x2 * Coef
                hH2 = Ybi - (dy + HTempo(i, 1).y2 * Coef)

                Dim Point1 As New PointF(hX, hY)
                Dim Point2 As New PointF(hW2, hH2)

                formGraphics.DrawLine(stylo06, Point1, Point2)
                stylo06.Dispose()

                ' The name is anchored at the segment's midpoint. With ends at (100, 40) and (300,
                ' 240), the text's top-left corner is at (200, 140).
                HrX = (hX + hW2) / 2
                HrY = (hY + hH2) / 2

                formGraphics.DrawString(HTempo(i, 0).NH, policeArial11, Brushes.White, New PointF(HrX, HrY))
            Next
        End If

        '/////////////////////////////////////////////

        'Periode où les heures sont de durée variable tous les jours (mais sont toutes égales entre elles dans une même journée)
        '-----------------------------------------------------------------------------------------------------------------------
        If ValLATITUDE > 58 And flagCleanTempo = False Then
            ' varPointC keeps the first usable column of each hour line. varPointD holds only the
            ' last usable column of the row being processed and is reused from row to row.
            Dim varPointC(12) As Integer, varPointD As Integer

            '1) dessiner toutes les lignes, mois par mois, jour par jour, heure par heure
            '   et obtenir la 1ère et la dernière abscisse de chaque ligne
            For i = 0 To 12
                ' Columns j and j + 1 are joined when j has a nonzero x1 and j + 1 a nonzero y1,
                ' so a run of zeros splits the curve into separate pieces. Here j + 1 reaches 188,
                ' the same column whose NH text is drawn later.
                For j = 0 To 187
                    If HTempo(i, j).x1 <> 0 Then

                        If HTempo(i, j + 1).y1 <> 0 Then

                            Dim stylo06 As New Pen(Color.Gold)
                            Dim hX1, hY1, hX2, hY2 As Single
                            hX1 = dx + HTempo(i, j).x1 * Coef
                            hY1 = Ybi - (dy + HTempo(i, j).y1 * Coef)
                            hX2 = dx + HTempo(i, j + 1).x1 * Coef
                            hY2 = Ybi - (dy + HTempo(i, j + 1).y1 * Coef)

                            Dim Point1 As New PointF(hX1, hY1)
                            Dim Point2 As New PointF(hX2, hY2)

                            formGraphics.DrawLine(stylo06, Point1, Point2)
                            stylo06.Dispose()

                        End If
                    End If
                Next
            Next

            '2) Position sur l'axe des abscisses de la première ligne textuelle
            '   et position de la date du solstice de chaque mois
            For i = 0 To 12
                ' A nonzero column 0 settles the start at 0 immediately. Otherwise the first j
                ' where both that column and the next are nonzero becomes the start, and a row
                ' with no such pair keeps the array's default of 0.
                For j = 0 To 186
                    If HTempo(i, 0).x1 <> 0 Then
                        varPointC(i) = 0
                        Exit For
                    Else
                        If (HTempo(i, j).x1 <> 0) And (HTempo(i, j + 1).x1 <> 0) Then
                            varPointC(i) = j
                            Exit For
                        End If
                    End If
                Next j

            Next i

            '3) Position sur l'axe des abscisses de la dernière ligne textuelle
            '   et position de la date du solstice de chaque mois
            For i = 0 To 12
                ' This backward scan mirrors the previous loop: a nonzero column 186 gives 186 at
                ' once, else the highest j where j and j + 1 are both nonzero. With no match,
                ' varPointD keeps its value from the previous row, or 0 on the first.
                For j = 186 To 0 Step -1
                    If HTempo(i, 186).x1 <> 0 Then
                        varPointD = 186
                        Exit For
                    Else
                        If (HTempo(i, j + 1).x1 <> 0) And (HTempo(i, j).x1 <> 0) Then
                            varPointD = j
                            Exit For
                        End If
                    End If
                Next j

                ' The name goes on the middle column between the two ends. CInt rounds halves to
                ' even, so C = 10 and D = 171 give 90.5, which becomes column 90.
                j = CInt((varPointC(i) + varPointD) / 2)

                Dim NH As String
                ' If the middle column is empty, the line gets no name. Otherwise the text stored
                ' in column 188 is drawn at that middle point.
                If HTempo(i, j).x1 = 0 Then
                    NH = Nothing
                Else
                    HrX = dx + HTempo(i, j).x1 * Coef
                    HrY = Ybi - (dy + HTempo(i, j).y1 * Coef)
                    NH = HTempo(i, 188).NH
                    formGraphics.DrawString(NH, policeArial11, Brushes.White, New PointF(HrX, HrY))
                End If
            Next i


        End If
#End Region

#Region "EcrireSoltices 1"

        ' Each polyline joins a point to the one before it, for indexes 1 to upTA - 1 and 1 to
        ' upTG - 1, so its last segment ends at index upTA - 1 (or upTG - 1). A bound below 2
        ' draws nothing.
        If flagCleanSolsticesTemporaires Then
            '*** Solstices ***
            '*****************
            'Lignes des solstices
            Dim stylo13 As New Pen(Color.Gray, 1)
            Dim hX, hY, hW, hH As Single
            Dim I1 As Integer
            For I1 = 1 To upTA - 1
                hX = dx + TA(I1 - 1).X * Coef
                hY = Ybi - (dy + TA(I1 - 1).Y * Coef)
                hW = dx + TA(I1).X * Coef
                hH = Ybi - (dy + TA(I1).Y * Coef)

                Dim Point1 As New PointF(hX, hY)
                Dim Point2 As New PointF(hW, hH)

                formGraphics.DrawLine(stylo13, Point1, Point2)
            Next I1

            For I1 = 1 To upTG - 1
                hX = dx + TG(I1 - 1).X * Coef
                hY = Ybi - (dy + TG(I1 - 1).Y * Coef)
                hW = dx + TG(I1).X * Coef
                hH = Ybi - (dy + TG(I1).Y * Coef)

                Dim Point1 As New PointF(hX, hY)
                Dim Point2 As New PointF(hW, hH)

                formGraphics.DrawLine(stylo13, Point1, Point2)

            Next I1
            stylo13.Dispose()


        End If
#End Region

#Region "EcrireSoltice 2"
        'Solstices
        '---------
        '*** Solstice d'été
        Dim stylo12 As New Pen(Color.Lime, 1)

        ' Entries 0 and 1 of DssSty are the two ends of the lime segment, while entries 2 and 3
        ' only anchor the Su and No texts. The table therefore needs at least four entries.
        Dim ESu1 As New PointF(dx + DssSty(0).x1 * Coef, Ybi - (dy + DssSty(0).y1 * Coef))
        Dim ESu2 As New PointF(dx + DssSty(1).x1 * Coef, Ybi - (dy + DssSty(1).y1 * Coef))
        formGraphics.DrawLine(stylo12, ESu1, ESu2)
        stylo12.Dispose()

        formGraphics.DrawString(DssSty(2).Su, policeArial8, Brushes.Lime, New PointF(dx + DssSty(2).x1 * Coef, Ybi - (dy + DssSty(2).y1 * Coef)))

        '*** Solstice d'hiver
        formGraphics.DrawString(DssSty(3).No, policeArial8, Brushes.Lime, New PointF(dx + DssSty(3).x1 * Coef, Ybi - (dy + DssSty(3).y1 * Coef)))

        'Le Sud
        '------
        Dim stylo10 As New Pen(Color.White)
        ' The south cross is two 16 px strokes centred on the mapped (XSdC, YSdC). Its size is in
        ' pixels and does not scale with Coef, and the SD text's top edge starts 15 px above the
        ' centre.
        Dim SD1 As New PointF(dx + (XSdC * Coef) - 8, Ybi - (dy + YSdC * Coef))
        Dim SD2 As New PointF(dx + (XSdC * Coef) + 8, Ybi - (dy + YSdC * Coef))
        Dim SD3 As New PointF(dx + (XSdC * Coef), Ybi - (dy + YSdC * Coef) - 8)
        Dim SD4 As New PointF(dx + (XSdC * Coef), Ybi - (dy + YSdC * Coef) + 8)

        formGraphics.DrawLine(stylo10, SD1, SD2)

        formGraphics.DrawLine(stylo10, SD3, SD4)
        stylo10.Dispose()

        formGraphics.DrawString("SD", policeArial10, Brushes.White, New PointF(dx + (XSdC * Coef), Ybi - (dy + YSdC * Coef) - 15))

        'Label indicateur de choix du type de cadran
        lblCadranType.Text = "Heures temporaires"
        ' Centres the caption on the form's width: on a 900 px wide form with a label preferring
        ' 140 px, Left becomes 450 - 70 = 380. Because this runs inside Paint, it is redone on
        ' every repaint of this box.
        lblCadranType.Left = CInt(CInt(Size.Width / 2) - lblCadranType.PreferredWidth / 2)
        ' Gold matches the hour lines drawn above, so the caption colour shows which chart is on
        ' screen.
        lblCadranType.ForeColor = Color.Gold
        lblCadranType.Enabled = True
        lblCadranType.Visible = True
#End Region

    End Sub

    ''' <summary>
    ''' Same layers as the temporary-hour handler, except the hour lines come from HBabylo and are
    ''' always drawn as 26 straight turquoise segments, with no latitude test. The caption reads
    ''' Heures babyloniques.
    ''' </summary>
    Private Sub picBabyloniques_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles picBabyloniques.Paint

        'GRAPHIQUE
        Dim formGraphics As Graphics = e.Graphics

#Region "DessinerBaseGéographiqueBabylo"

        'DESSIN DE LA BASE GEOGRAPHIQUE
        Dim stylo09 As New Pen(Color.White, 2)
        Dim i As Integer
        For i = 0 To upDssTB
            Dim Point1 As New PointF(dx + DssTB(i).x1 * Coef, Ybi - (dy + DssTB(i).y1 * Coef))
            Dim Point2 As New PointF(dx + DssTB(i).x2 * Coef, Ybi - (dy + DssTB(i).y2 * Coef))
            formGraphics.DrawLine(stylo09, Point1, Point2)
        Next i
        stylo09.Dispose()
#End Region

#Region "dessinerDécoursBabylo"
        If flagTrameBabyloniques Then
            Dim j As Integer
            Dim hX, hY, hW, hH As Single       ' variables de dessin d'une courbe diurne
            Dim NB As Integer         ' variables de positionnement du texte (mots dessinés) dans le quadrillage
            Dim PoL As Single        ' variable de longueur texte 1
            Dim stylo07 As Pen
            Dim rec07 As RectangleF
            ' This grid is identical in all three charts and reads the same DcliXY and HeureXY
            ' tables, so a change to it must be repeated in each handler.
            For i = 0 To upDcliXY
                stylo07 = New Pen(Color.Gray, 1)

                For j = 2 To 8
                    If (DcliXY(i, j).X <> 0) And (DcliXY(i, j).Y <> 0) Then
                        hX = dx + DcliXY(i, j).X * Coef
                        hY = Ybi - (dy + DcliXY(i, j).Y * Coef)
                        hW = DcliXY(i, 1).R * Coef
                        hH = DcliXY(i, 1).R * Coef
                        rec07 = New RectangleF(hX, hY, hW, hH)
                        formGraphics.DrawEllipse(stylo07, rec07)
                    End If
                Next j
                stylo07.Dispose()
            Next i

            Dim stylo15 As Pen
            stylo15 = New Pen(Color.Gray, 2)

            'DESSIN DES TRAITS HORAIRES
            For i = 0 To upHeureXY
                NB = Len(HeureXY(i).Heure)
                PoL = -7 * NB

                hX = dx + HeureXY(i).x1 * Coef
                hY = Ybi - (dy + HeureXY(i).y1 * Coef)
                hW = dx + HeureXY(i).x2 * Coef
                hH = Ybi - (dy + HeureXY(i).y2 * Coef)

                HrX = dx + HeureXY(i).x3 * Coef
                HrY = Ybi - (dy + HeureXY(i).y3 * Coef)

                Dim Point1 As New PointF(hX, hY)
                Dim Point2 As New PointF(hW, hH)

                ' As in the temporary chart, error suppression starts only when
                ' flagTrameBabyloniques is True. With the flag False, a failure in the hour-line
                ' or marker drawing below is raised normally.
                On Error Resume Next

                formGraphics.DrawLine(stylo15, Point1, Point2)

                formGraphics.DrawString(HeureXY(i).Heure, policeArial12, Brushes.Gray, New PointF(HrX + PoL, HrY))
            Next
            stylo15.Dispose()
        End If
#End Region

#Region "dessinerHeuresBabylo"

        ' Indexes 0 to 25 give 26 lines, each using x1/y1 of column 0 and x2/y2 of column 1. An
        ' unfilled zero entry maps to screen point (dx, Ybi - dy), so both columns must be set for
        ' every row.
        For i = 0 To 25 'de la banque de données, charger les lignes
            Dim stylo06 As New Pen(Color.Turquoise)

            Dim hX, hY, hW2, hH2 As Single       ' variables de dessin lignes
            hX = dx + HBabylo(i, 0).x1 * Coef
            hY = Ybi - (dy + HBabylo(i, 0).y1 * Coef)
            hW2 = dx + HBabylo(i, 1).x2 * Coef
            hH2 = Ybi - (dy + HBabylo(i, 1).y2 * Coef)

            Dim Point1 As New PointF(hX, hY)
            Dim Point2 As New PointF(hW2, hH2)

            formGraphics.DrawLine(stylo06, Point1, Point2)
            stylo06.Dispose()

            ' HrX and HrY are overwritten with each midpoint, so after this loop they hold the
            ' last line's name anchor.
            HrX = (hX + hW2) / 2
            HrY = (hY + hH2) / 2

            formGraphics.DrawString(HBabylo(i, 0).NH, policeArial11, Brushes.White, New PointF(HrX, HrY))
        Next

        '*/////////*
#End Region

#Region "Solstices babylo 1"

        ' This layer has its own flag, separate from those of the other two charts, so each box
        ' can show or hide the TA/TG polylines independently.
        If flagCleanSolsticesBabyloniques Then

            '*** Solstices ***
            '*****************
            'Lignes des solstices
            Dim stylo13 As New Pen(Color.Gray, 1)
            Dim I1 As Integer
            For I1 = 1 To upTA - 1
                Dim hX, hY, hW, hH As Single
                hX = dx + TA(I1 - 1).X * Coef
                hY = Ybi - (dy + TA(I1 - 1).Y * Coef)
                hW = dx + TA(I1).X * Coef
                hH = Ybi - (dy + TA(I1).Y * Coef)

                Dim Point1 As New PointF(hX, hY)
                Dim Point2 As New PointF(hW, hH)

                formGraphics.DrawLine(stylo13, Point1, Point2)
            Next I1

            For I1 = 1 To upTG - 1
                Dim hX, hY, hW, hH As Single
                hX = dx + TG(I1 - 1).X * Coef
                hY = Ybi - (dy + TG(I1 - 1).Y * Coef)
                hW = dx + TG(I1).X * Coef
                hH = Ybi - (dy + TG(I1).Y * Coef)

                Dim Point1 As New PointF(hX, hY)
                Dim Point2 As New PointF(hW, hH)

                formGraphics.DrawLine(stylo13, Point1, Point2)
            Next I1
            stylo13.Dispose()

        End If
#End Region

        'Solstices
        '---------
        '*** Solstice d'été
        Dim stylo12 As New Pen(Color.Lime, 1)

        ' This marker and south-cross drawing is repeated verbatim in all three handlers, so any
        ' change to the DssSty layout or the XSdC/YSdC mapping must be made three times.
        Dim ESu1 As New PointF(dx + DssSty(0).x1 * Coef, Ybi - (dy + DssSty(0).y1 * Coef))
        Dim ESu2 As New PointF(dx + DssSty(1).x1 * Coef, Ybi - (dy + DssSty(1).y1 * Coef))
        formGraphics.DrawLine(stylo12, ESu1, ESu2)
        stylo12.Dispose()

        formGraphics.DrawString(DssSty(2).Su, policeArial8, Brushes.Lime, New PointF(dx + DssSty(2).x1 * Coef, Ybi - (dy + DssSty(2).y1 * Coef)))

        '*** Solstice d'hiver
        formGraphics.DrawString(DssSty(3).No, policeArial8, Brushes.Lime, New PointF(dx + DssSty(3).x1 * Coef, Ybi - (dy + DssSty(3).y1 * Coef)))

        'Le Sud
        '------
        Dim stylo10 As New Pen(Color.White)
        Dim SD1 As New PointF(dx + (XSdC * Coef) - 8, Ybi - (dy + YSdC * Coef))
        Dim SD2 As New PointF(dx + (XSdC * Coef) + 8, Ybi - (dy + YSdC * Coef))
        Dim SD3 As New PointF(dx + (XSdC * Coef), Ybi - (dy + YSdC * Coef) - 8)
        Dim SD4 As New PointF(dx + (XSdC * Coef), Ybi - (dy + YSdC * Coef) + 8)

        formGraphics.DrawLine(stylo10, SD1, SD2)

        formGraphics.DrawLine(stylo10, SD3, SD4)
        stylo10.Dispose()

        formGraphics.DrawString("SD", policeArial10, Brushes.White, New PointF(dx + (XSdC * Coef), Ybi - (dy + YSdC * Coef) - 15))

        'Label indicateur de choix du type de cadran
        lblCadranType.Text = "Heures babyloniques"
        ' Turquoise matches this chart's hour lines.
        lblCadranType.Left = CInt(CInt(Size.Width / 2) - lblCadranType.PreferredWidth / 2)
        lblCadranType.ForeColor = Color.Turquoise
        lblCadranType.Enabled = True
        lblCadranType.Visible = True

    End Sub

    ''' <summary>
    ''' The third variant draws the same layers, with hour lines from HItaliq in magenta and the
    ''' caption Heures italiques. Like the Babylonian chart, it has no latitude branch.
    ''' </summary>
    Private Sub picItaliques_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles picItaliques.Paint

        'GRAPHIQUE
        Dim formGraphics As Graphics = e.Graphics

#Region "DessinerBaseGéographiqueItaliq"

        'DESSIN DE LA BASE GEOGRAPHIQUE
        Dim stylo09 As New Pen(Color.White, 2)
        Dim i As Integer
        For i = 0 To upDssTB
            Dim Point1 As New PointF(dx + DssTB(i).x1 * Coef, Ybi - (dy + DssTB(i).y1 * Coef))
            Dim Point2 As New PointF(dx + DssTB(i).x2 * Coef, Ybi - (dy + DssTB(i).y2 * Coef))
            formGraphics.DrawLine(stylo09, Point1, Point2)
        Next i
        stylo09.Dispose()
#End Region

#Region "dessinerDécoursItaliq"
        If flagTrameItaliques Then
            Dim j As Integer
            Dim hX, hY, hW, hH As Single       ' variables de dessin d'une courbe diurne
            Dim NB As Integer         ' variables de positionnement du texte (mots dessinés) dans le quadrillage
            Dim PoL As Single        ' variable de longueur texte 1
            Dim stylo07 As Pen
            Dim rec07 As RectangleF
            For i = 0 To upDcliXY
                stylo07 = New Pen(Color.Gray, 1)

                For j = 2 To 8
                    If (DcliXY(i, j).X <> 0) And (DcliXY(i, j).Y <> 0) Then
                        hX = dx + DcliXY(i, j).X * Coef
                        hY = Ybi - (dy + DcliXY(i, j).Y * Coef)
                        hW = DcliXY(i, 1).R * Coef
                        hH = DcliXY(i, 1).R * Coef
                        rec07 = New RectangleF(hX, hY, hW, hH)
                        formGraphics.DrawEllipse(stylo07, rec07)
                    End If
                Next j
                stylo07.Dispose()
            Next i

            Dim stylo15 As Pen
            stylo15 = New Pen(Color.Gray, 2)

            'DESSIN DES TRAITS HORAIRES
            For i = 0 To upHeureXY
                NB = Len(HeureXY(i).Heure)
                PoL = -7 * NB

                hX = dx + HeureXY(i).x1 * Coef
                hY = Ybi - (dy + HeureXY(i).y1 * Coef)
                hW = dx + HeureXY(i).x2 * Coef
                hH = Ybi - (dy + HeureXY(i).y2 * Coef)

                HrX = dx + HeureXY(i).x3 * Coef
                HrY = Ybi - (dy + HeureXY(i).y3 * Coef)

                Dim Point1 As New PointF(hX, hY)
                Dim Point2 As New PointF(hW, hH)

                ' Here too, error suppression starts only when flagTrameItaliques is True, and it
                ' then covers the rest of the handler.
                On Error Resume Next

                formGraphics.DrawLine(stylo15, Point1, Point2)

                formGraphics.DrawString(HeureXY(i).Heure, policeArial12, Brushes.Gray, New PointF(HrX + PoL, HrY))

            Next
            stylo15.Dispose()
        End If
#End Region

#Region "dessinerHeuresItaliq"

        ' Uses the same 26-row layout as HBabylo: column 0 gives the start point and the name,
        ' column 1 the end point.
        For i = 0 To 25 'de la banque de données, charger les lignes
            Dim stylo06 As New Pen(Color.Magenta)

            Dim hX, hY, hW2, hH2 As Single       ' variables de dessin lignes
            hX = dx + HItaliq(i, 0).x1 * Coef
            hY = Ybi - (dy + HItaliq(i, 0).y1 * Coef)
            hW2 = dx + HItaliq(i, 1).x2 * Coef
            hH2 = Ybi - (dy + HItaliq(i, 1).y2 * Coef)

            Dim Point1 As New PointF(hX, hY)
            Dim Point2 As New PointF(hW2, hH2)

            formGraphics.DrawLine(stylo06, Point1, Point2)
            stylo06.Dispose()

            ' The midpoint rule is the same as in the other charts, so the name sits halfway along
            ' each magenta segment.
            HrX = (hX + hW2) / 2
            HrY = (hY + hH2) / 2

            formGraphics.DrawString(HItaliq(i, 0).NH, policeArial11, Brushes.White, New PointF(HrX, HrY))
        Next

        '*/////////*
#End Region

#Region "EcrireSoltice italiq 1"

        ' Draws the same two polylines as the other charts, under this chart's own flag.
        If flagCleanSolsticesItaliques Then
            '*** Solstices ***
            '*****************
            'Lignes des solstices
            Dim stylo13 As New Pen(Color.Gray, 1)
            Dim I1 As Integer
            For I1 = 1 To upTA - 1
                Dim hX, hY, hW, hH As Single
                hX = dx + TA(I1 - 1).X * Coef
                hY = Ybi - (dy + TA(I1 - 1).Y * Coef)
                hW = dx + TA(I1).X * Coef
                hH = Ybi - (dy + TA(I1).Y * Coef)

                Dim Point1 As New PointF(hX, hY)
                Dim Point2 As New PointF(hW, hH)

                formGraphics.DrawLine(stylo13, Point1, Point2)

            Next I1

            For I1 = 1 To upTG - 1
                Dim hX, hY, hW, hH As Single
                hX = dx + TG(I1 - 1).X * Coef
                hY = Ybi - (dy + TG(I1 - 1).Y * Coef)
                hW = dx + TG(I1).X * Coef
                hH = Ybi - (dy + TG(I1).Y * Coef)

                Dim Point1 As New PointF(hX, hY)
                Dim Point2 As New PointF(hW, hH)

                formGraphics.DrawLine(stylo13, Point1, Point2)
            Next I1
            stylo13.Dispose()

        End If
#End Region

        'Solstices
        '---------
        '*** Solstice d'été
        Dim stylo12 As New Pen(Color.Lime, 1)

        Dim ESu1 As New PointF(dx + DssSty(0).x1 * Coef, Ybi - (dy + DssSty(0).y1 * Coef))
        Dim ESu2 As New PointF(dx + DssSty(1).x1 * Coef, Ybi - (dy + DssSty(1).y1 * Coef))
        formGraphics.DrawLine(stylo12, ESu1, ESu2)
        stylo12.Dispose()

        formGraphics.DrawString(DssSty(2).Su, policeArial8, Brushes.Lime, New PointF(dx + DssSty(2).x1 * Coef, Ybi - (dy + DssSty(2).y1 * Coef)))

        '*** Solstice d'hiver
        formGraphics.DrawString(DssSty(3).No, policeArial8, Brushes.Lime, New PointF(dx + DssSty(3).x1 * Coef, Ybi - (dy + DssSty(3).y1 * Coef)))

        'Le Sud
        '------
        Dim stylo10 As New Pen(Color.White)
        ' The cross is again a fixed 16 px in each direction around the mapped south point,
        ' regardless of zoom.
        Dim SD1 As New PointF(dx + (XSdC * Coef) - 8, Ybi - (dy + YSdC * Coef))
        Dim SD2 As New PointF(dx + (XSdC * Coef) + 8, Ybi - (dy + YSdC * Coef))
        Dim SD3 As New PointF(dx + (XSdC * Coef), Ybi - (dy + YSdC * Coef) - 8)
        Dim SD4 As New PointF(dx + (XSdC * Coef), Ybi - (dy + YSdC * Coef) + 8)

        formGraphics.DrawLine(stylo10, SD1, SD2)

        formGraphics.DrawLine(stylo10, SD3, SD4)
        stylo10.Dispose()

        formGraphics.DrawString("SD", policeArial10, Brushes.White, New PointF(dx + (XSdC * Coef), Ybi - (dy + YSdC * Coef) - 15))

        'Label indicateur de choix du type de cadran
        lblCadranType.Text = "Heures italiques"
        ' Same centring rule as the other captions: half the form width minus half the label's
        ' preferred width.
        lblCadranType.Left = CInt(CInt(Size.Width / 2) - lblCadranType.PreferredWidth / 2)
        ' Magenta matches this chart's hour lines.
        lblCadranType.ForeColor = Color.Magenta
        lblCadranType.Enabled = True
        lblCadranType.Visible = True

    End Sub


#End Region

End Class
