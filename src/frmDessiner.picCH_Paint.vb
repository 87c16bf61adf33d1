' Paints the picCH dial view on each Paint event. Stored model coordinates become pixels through
' one mapping: dx plus the value times Coef across, and Ybi minus the scaled value down, so model
' y grows upward while screen y grows downward. It reads form-level tables (DssTabH frame
' segments, the TAtab/TGtab curves and their second-range counterparts, the DAzi and DHaut circle
' grids, the TiDHaut and TDAzi labels, the DssSty style segments), and a set of flags decides
' which layers appear. Layers are drawn frame first and style last, so later ones sit on top, and
' the caption lblCadranType is then set and centred.
Imports System.Drawing.Drawing2D

Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each pen is created just before its layer and disposed right after it, while fonts are
    ''' either disposed explicitly or wrapped in Using; e.Graphics belongs to the event and is only
    ''' drawn on.
    ''' </summary>
    Private Sub picCH_Paint(sender As Object, e As PaintEventArgs) Handles picCH.Paint

        Dim i, j As Integer
        Dim X0 As Single = -9
        Dim Y0 As Single = -8

        Dim X1, Y1, X2, Y2 As Single
        Dim g As Graphics

        g = e.Graphics

        ' A two-pixel white pen makes the dial frame stand out against the thinner one-pixel
        ' layers drawn after it.
        Dim penW As New Pen(Color.White, 2)
        ' One 8-point font serves every label layer below and is disposed only after the style
        ' loop.
        Dim fontA8 As New Font("Arial", 8)

        Dim debXY, finXY As PointF

        '============================================================================================================================================
        'Procédure modifiée le 26/05/2012
        '============================================================================================================================================


        '============================================================================================================================================
        'Tracé des lignes continues du cadran.
        'La modification du sens de calcul des hauteurs a entrainé une modification de l'affichage du cadre du cadran. Le tracé commence par en bas.

        For i = 1 To upDssTabH
            ' Horizontal mapping, e.g. dx = 10, Coef = 2 and x1 = 5 give X1 = 10 + 5 * 2 = 20
            ' pixels.
            X1 = dx + (DssTabH(i).x1) * Coef
            ' Vertical mapping flips the axis, e.g. Ybi = 500, dy = 10, Coef = 2 and y1 = 5 give
            ' 500 - (10 + 10) = 480, so larger model heights land higher on screen.
            Y1 = Ybi - (dy + DssTabH(i).y1 * Coef)
            X2 = dx + (DssTabH(i).x2) * Coef
            Y2 = Ybi - (dy + DssTabH(i).y2 * Coef)
            debXY = New PointF(X1, Y1)
            finXY = New PointF(X2, Y2)

            ' Each DssTabH entry is its own segment with both ends stored, so entries 1 to
            ' upDssTabH need not join one another.
            g.DrawLine(penW, debXY, finXY)

        Next
        penW.Dispose()
        '============================================================================================================================================
        '============================================================================================================================================
        'Traçé des cercles des hauteurs, couleur Gray
        'La modification du sens de calcul des hauteurs a entrainé une modification de l'affichage du cadre du cadran. Le tracé commence par en bas.

        If (flagAzimutHauteurFait And flagAzi_HT_Calculfait) Then
            If flagCHEffacerSolstices Then
                Dim penGray As New Pen(Color.Gray, 1)
                Dim debTAXY, finTAXY, debTGXY, finTGXY As PointF
                ' Points are joined as a polyline: pass i draws from point i-1 to point i, so
                ' indices 0 to upTAtab-1 are used; upTAtab = 4 gives three segments, and a value
                ' below 2 draws nothing.
                For i = 1 To upTAtab - 1
                    X1 = dx + (TAtab(i - 1).X) * Coef
                    Y1 = Ybi - (dy + TAtab(i - 1).Y * Coef)
                    X2 = dx + (TAtab(i).X) * Coef
                    Y2 = Ybi - (dy + TAtab(i).Y * Coef)
                    debTAXY = New PointF(X1, Y1)
                    finTAXY = New PointF(X2, Y2)
                    g.DrawLine(penGray, debTAXY, finTAXY)
                Next
                ' TGtab is joined the same way as TAtab, from index 0 up to upTGtab-1.
                For i = 1 To upTGtab - 1
                    X1 = dx + (TGtab(i - 1).X) * Coef
                    Y1 = Ybi - (dy + TGtab(i - 1).Y * Coef)
                    X2 = dx + (TGtab(i).X) * Coef
                    Y2 = Ybi - (dy + TGtab(i).Y * Coef)
                    debTGXY = New PointF(X1, Y1)
                    finTGXY = New PointF(X2, Y2)
                    g.DrawLine(penGray, debTGXY, finTGXY)
                Next

                'Il suffit de remplacer flag2plagesOK par flag2plagesOK Or flagAustral Or flagSeptentrional… 05/12/2014

                If flag2plagesOK Or flagAustral Or flagSeptentrional Then
                    For i = 1 To upTA2tab - 1
                        X1 = dx + (TA2tab(i - 1).X) * Coef
                        Y1 = Ybi - (dy + TA2tab(i - 1).Y * Coef)
                        X2 = dx + (TA2tab(i).X) * Coef
                        Y2 = Ybi - (dy + TA2tab(i).Y * Coef)
                        debTAXY = New PointF(X1, Y1)
                        finTAXY = New PointF(X2, Y2)
                        g.DrawLine(penGray, debTAXY, finTAXY)
                    Next
                    For i = 1 To upTG2tab - 1
                        X1 = dx + (TG2tab(i - 1).X) * Coef
                        Y1 = Ybi - (dy + TG2tab(i - 1).Y * Coef)
                        X2 = dx + (TG2tab(i).X) * Coef
                        Y2 = Ybi - (dy + TG2tab(i).Y * Coef)
                        debTGXY = New PointF(X1, Y1)
                        finTGXY = New PointF(X2, Y2)
                        g.DrawLine(penGray, debTGXY, finTGXY)
                    Next
                End If
                penGray.Dispose()
            End If
        End If
        '============================================================================================================================================

        If Not flagCHEffacerMéridien Then
            Dim penDodger As New Pen(Color.DodgerBlue)
            Dim debMerXY, finMerXY As PointF
            ' The meridian is vertical at the x of the first style segment's start and runs
            ' between the y1 values of DssTabH(3) and DssTabH(1), so DssTabH needs at least three
            ' entries here.
            X1 = dx + (DssSty(1).x1) * Coef
            Y1 = Ybi - (dy + DssTabH(3).y1 * Coef)
            X2 = dx + (DssSty(1).x1) * Coef
            Y2 = Ybi - (dy + DssTabH(1).y1 * Coef)
            debMerXY = New PointF(X1, Y1)
            finMerXY = New PointF(X2, Y2)

            g.DrawLine(penDodger, debMerXY, finMerXY)
            penDodger.Dispose()
            Using fontA12 As New Font("Arial", 12)
                ' The letter is placed 9 pixels left of and 40 pixels above the end at DssTabH(1)
                ' height; an end at (300, 450) puts the text corner at (291, 410).
                g.DrawString("M", fontA12, Brushes.DodgerBlue, New PointF(X2 - 9, Y2 - 40))
            End Using
        End If

        If flagTracerAxes Then
            ' Draws a red cross through the start point of the first style segment: a vertical
            ' line matching the meridian and a horizontal one at that point's height.
            If flagXYCentre Then
                Dim penred As New Pen(Color.Red)
                Dim debrouge1, finrouge1, debGris1, finGris1 As PointF
                X1 = dx + (DssSty(1).x1) * Coef
                Y1 = Ybi - (dy + DssTabH(3).y1 * Coef)
                X2 = dx + (DssSty(1).x1) * Coef
                Y2 = Ybi - (dy + DssTabH(1).y1 * Coef)
                debrouge1 = New PointF(X1, Y1)
                finrouge1 = New PointF(X2, Y2)

                g.DrawLine(penred, debrouge1, finrouge1)

                ' The horizontal arm spans from DssTabH(1).x1 to DssTabH(3).x1 at the y of
                ' DssSty(1) start.
                X1 = dx + (DssTabH(1).x1) * Coef
                Y1 = Ybi - (dy + DssSty(1).y1 * Coef)
                X2 = dx + (DssTabH(3).x1) * Coef
                Y2 = Ybi - (dy + DssSty(1).y1 * Coef)

                debGris1 = New PointF(X1, Y1)
                finGris1 = New PointF(X2, Y2)

                g.DrawLine(penred, debGris1, finGris1)
                penred.Dispose()
            End If

            ' The same cross is repeated through the end point (x2, y2) of the first style
            ' segment, with the vertical arm at x2 and the horizontal arm at y2.
            If flagXYStyleDroit Then
                Dim penred As New Pen(Color.Red)
                Dim debrougeD, finrougeD, debGrisD, finGrisD As PointF

                X1 = dx + (DssSty(1).x2) * Coef
                Y1 = Ybi - (dy + DssTabH(3).y1 * Coef)
                X2 = dx + (DssSty(1).x2) * Coef
                Y2 = Ybi - (dy + DssTabH(1).y1 * Coef)
                debrougeD = New PointF(X1, Y1)
                finrougeD = New PointF(X2, Y2)
                g.DrawLine(penred, debrougeD, finrougeD)

                X1 = dx + (DssTabH(1).x1) * Coef
                Y1 = Ybi - (dy + DssSty(1).y2 * Coef)
                X2 = dx + (DssTabH(3).x1) * Coef
                Y2 = Ybi - (dy + DssSty(1).y2 * Coef)

                debGrisD = New PointF(X1, Y1)
                finGrisD = New PointF(X2, Y2)

                g.DrawLine(penred, debGrisD, finGrisD)
                penred.Dispose()

            End If
        End If
        ' Full horizontal-coordinates mode, drawn in this order: azimuth labels, azimuth circles,
        ' height labels, then height circles.
        If flagAzimutHauteur Then
            For i = 1 To NColAzi
                ' Here the shift CHvDx/CHvDy is added in model units before scaling, and dy is
                ' added after scaling; CHvDx = 1 with Coef = 2 moves the point 2 pixels right.
                X1 = dx + (TDAzi(i, 1).pAzX + CHvDx) * Coef
                Y1 = Ybi - ((TDAzi(i, 1).pAzY + CHvDy) * Coef + dy)
                g.DrawString(TDAzi(i, 1).Titre, fontA8, Brushes.YellowGreen, New PointF(X1, Y1))
            Next
            For j = 1 To upDAzi
                Dim penVertD1 As New Pen(Color.Green, 1)
                For i = 1 To NColAzi
                    X1 = dx + (DAzi(i, j).X + CHvDx) * Coef
                    Y1 = Ybi - ((DAzi(i, j).Y + CHvDy) * Coef + dy)
                    ' The computed point becomes the top-left corner of the bounding box, not the
                    ' centre, and both sides equal R * Coef, so the diameter is R * Coef; every
                    ' circle in row j takes its radius from column 1 of that row.
                    X2 = DAzi(1, j).R * Coef
                    Y2 = DAzi(1, j).R * Coef
                    Dim MonRectangle As New RectangleF(X1, Y1, X2, Y2)
                    g.DrawEllipse(penVertD1, MonRectangle)
                Next
                penVertD1.Dispose()
            Next

            ' With one range, only label row 1 is drawn normally, and rows 1 and 2 are drawn when
            ' FlagCourbeInverse is set.
            If flag1plage Then
                If Not FlagCourbeInverse Then
                    For i = 1 To upTiDHaut
                        X1 = dx + (TiDHaut(1, i).X + CHvDx) * Coef
                        Y1 = Ybi - ((TiDHaut(1, i).Y + CHvDy) * Coef + dy)
                        g.DrawString(TiDHaut(1, i).Titre, fontA8, Brushes.Aqua, New PointF(X1, Y1))
                    Next
                End If
                If FlagCourbeInverse Then
                    For i = 1 To upTiDHaut
                        X1 = dx + (TiDHaut(1, i).X + CHvDx) * Coef
                        Y1 = Ybi - ((TiDHaut(1, i).Y + CHvDy) * Coef + dy)
                        g.DrawString(TiDHaut(1, i).Titre, fontA8, Brushes.Aqua, New PointF(X1, Y1))

                        X1 = dx + (TiDHaut(2, i).X + CHvDx) * Coef
                        Y1 = Ybi - ((TiDHaut(2, i).Y + CHvDy) * Coef + dy)
                        g.DrawString(TiDHaut(2, i).Titre, fontA8, Brushes.Aqua, New PointF(X1, Y1))
                    Next
                End If
            End If


            ' Two ranges use label rows 1 to 3; if flag1plage is also set, rows 1 and 2 are drawn
            ' a second time at the same positions.
            If flag2plages Then
                For i = 1 To upTiDHaut
                    X1 = dx + (TiDHaut(1, i).X + CHvDx) * Coef
                    Y1 = Ybi - ((TiDHaut(1, i).Y + CHvDy) * Coef + dy)
                    g.DrawString(TiDHaut(1, i).Titre, fontA8, Brushes.Aqua, New PointF(X1, Y1))
                    X1 = dx + (TiDHaut(2, i).X + CHvDx) * Coef
                    Y1 = Ybi - ((TiDHaut(2, i).Y + CHvDy) * Coef + dy)
                    g.DrawString(TiDHaut(2, i).Titre, fontA8, Brushes.Aqua, New PointF(X1, Y1))
                    X1 = dx + (TiDHaut(3, i).X + CHvDx) * Coef
                    Y1 = Ybi - ((TiDHaut(3, i).Y + CHvDy) * Coef + dy)
                    g.DrawString(TiDHaut(3, i).Titre, fontA8, Brushes.Aqua, New PointF(X1, Y1))
                Next
            End If

            For j = 1 To upDHaut
                Dim penAigueMarine1 As New Pen(Color.Aquamarine, 1)
                For i = 1 To NColHaut
                    X1 = dx + (DHaut(i, j).X + CHvDx) * Coef
                    Y1 = Ybi - ((DHaut(i, j).Y + CHvDy) * Coef + dy)
                    ' Unlike the azimuth circles, each DHaut cell supplies its own radius.
                    X2 = DHaut(i, j).R * Coef
                    Y2 = DHaut(i, j).R * Coef
                    Dim MonRectangle As New RectangleF(X1, Y1, X2, Y2)
                    g.DrawEllipse(penAigueMarine1, MonRectangle)
                Next
                penAigueMarine1.Dispose()
            Next
        End If

        ' Azimuth-only mode repeats the azimuth labels and circles from the full mode, without any
        ' height layer.
        If flagCHAzi Then
            For i = 1 To NColAzi
                X1 = dx + (TDAzi(i, 1).pAzX + CHvDx) * Coef
                Y1 = Ybi - ((TDAzi(i, 1).pAzY + CHvDy) * Coef + dy)
                g.DrawString(TDAzi(i, 1).Titre, fontA8, Brushes.YellowGreen, New PointF(X1, Y1))
            Next
            For j = 1 To upDAzi
                Dim penVertD As New Pen(Color.Green, 1)
                For i = 1 To NColAzi
                    X1 = dx + (DAzi(i, j).X + CHvDx) * Coef
                    Y1 = Ybi - ((DAzi(i, j).Y + CHvDy) * Coef + dy)
                    X2 = DAzi(1, j).R * Coef
                    Y2 = DAzi(1, j).R * Coef
                    Dim MonRectangle As New RectangleF(X1, Y1, X2, Y2)
                    g.DrawEllipse(penVertD, MonRectangle)
                Next
                penVertD.Dispose()
            Next

        End If
        '============================================================================================================================================
        'Modif affichage des seuls cercles des hauteurs dans la courbe, 05/12/2013.
        '============================================================================================================================================
        If flagCHHauteur Then   '================================================================================ concerne les lignes de hauteurs
            '============================================================================================================================================
            For i = 1 To upTiDHaut
                ' FlagCourbeInverse is tested on each pass; when it is False only row 1 is
                ' labelled, and when it is True rows 1 and 2 are labelled.
                If Not FlagCourbeInverse Then
                    X1 = dx + (TiDHaut(1, i).X + CHvDx) * Coef
                    Y1 = Ybi - ((TiDHaut(1, i).Y + CHvDy) * Coef + dy)
                    g.DrawString(TiDHaut(1, i).Titre, fontA8, Brushes.Aqua, New PointF(X1, Y1))
                End If
                If FlagCourbeInverse Then
                    X1 = dx + (TiDHaut(1, i).X + CHvDx) * Coef
                    Y1 = Ybi - ((TiDHaut(1, i).Y + CHvDy) * Coef + dy)
                    g.DrawString(TiDHaut(1, i).Titre, fontA8, Brushes.Aqua, New PointF(X1, Y1))
                    X1 = dx + (TiDHaut(2, i).X + CHvDx) * Coef
                    Y1 = Ybi - ((TiDHaut(2, i).Y + CHvDy) * Coef + dy)
                    g.DrawString(TiDHaut(2, i).Titre, fontA8, Brushes.Aqua, New PointF(X1, Y1))
                End If
            Next

            ' With two ranges, rows 1 and 2 are redrawn over the labels just placed and row 3 is
            ' added.
            If flag2plages Then
                For i = 1 To upTiDHaut
                    X1 = dx + (TiDHaut(1, i).X + CHvDx) * Coef
                    Y1 = Ybi - ((TiDHaut(1, i).Y + CHvDy) * Coef + dy)
                    g.DrawString(TiDHaut(1, i).Titre, fontA8, Brushes.Aqua, New PointF(X1, Y1))
                    X1 = dx + (TiDHaut(2, i).X + CHvDx) * Coef
                    Y1 = Ybi - ((TiDHaut(2, i).Y + CHvDy) * Coef + dy)
                    g.DrawString(TiDHaut(2, i).Titre, fontA8, Brushes.Aqua, New PointF(X1, Y1))
                    X1 = dx + (TiDHaut(3, i).X + CHvDx) * Coef
                    Y1 = Ybi - ((TiDHaut(3, i).Y + CHvDy) * Coef + dy)
                    g.DrawString(TiDHaut(3, i).Titre, fontA8, Brushes.Aqua, New PointF(X1, Y1))
                Next
            End If

            For j = 1 To upDHaut
                Dim penAigueMarine1 As New Pen(Color.Aquamarine, 1)
                For i = 1 To NColHaut
                    X1 = dx + (DHaut(i, j).X + CHvDx) * Coef
                    Y1 = Ybi - ((DHaut(i, j).Y + CHvDy) * Coef + dy)
                    ' As in the full mode, the diameter is each cell's own R * Coef, and the box's
                    ' top-left corner is the mapped point.
                    Dim MonRectangle As New RectangleF(X1, Y1, DHaut(i, j).R * Coef, DHaut(i, j).R * Coef)
                    g.DrawEllipse(penAigueMarine1, MonRectangle)
                Next
                penAigueMarine1.Dispose()
            Next
        End If
        '============================================================================================================================================
        Dim penLime As New Pen(Color.Lime, 1)
        Dim penGras As New Pen(Color.White)

        ' Each style segment gets a lime line from start to end, a small white cross at each end
        ' and two white labels.
        For i = 1 To upDssSty
            Dim debstyXY, finstyXY, debhauXY, fhauXY, debbasXY, fbasXY As PointF
            Dim debgriXY, fingriXY, debGauXY, fGauXY As PointF

            X1 = dx + (DssSty(i).x1) * Coef
            Y1 = Ybi - (dy + DssSty(i).y1 * Coef)
            X2 = dx + (DssSty(i).x2) * Coef
            Y2 = Ybi - (dy + DssSty(i).y2 * Coef)
            debstyXY = New PointF(X1, Y1)
            finstyXY = New PointF(X2, Y2)
            ' The start tick runs from 4 pixels left to 5 pixels right of the start point, so it
            ' is 9 pixels wide and not quite centred.
            X1 = dx + (DssSty(i).x1) * Coef - 4
            Y1 = Ybi - (dy + DssSty(i).y1 * Coef)
            X2 = dx + (DssSty(i).x1) * Coef + 5
            Y2 = Ybi - (dy + DssSty(i).y1 * Coef)
            debhauXY = New PointF(X1, Y1)
            fhauXY = New PointF(X2, Y2)
            X1 = dx + (DssSty(i).x1) * Coef
            ' The vertical start tick likewise runs from 4 pixels above to 5 below.
            Y1 = Ybi - (dy + DssSty(i).y1 * Coef) - 4
            debbasXY = New PointF(X1, Y1)
            Y1 = Ybi - (dy + DssSty(i).y1 * Coef) + 5
            fbasXY = New PointF(X1, Y1)
            X1 = dx + (DssSty(i).x2) * Coef - 4
            Y1 = Ybi - (dy + DssSty(i).y2 * Coef)
            debgriXY = New PointF(X1, Y1)
            X1 = dx + (DssSty(i).x2) * Coef + 5
            Y1 = Ybi - (dy + DssSty(i).y2 * Coef)
            fingriXY = New PointF(X1, Y1)
            X1 = dx + (DssSty(i).x2) * Coef
            ' At the end point the vertical tick is flipped, from 5 pixels above to 4 below, while
            ' the horizontal one keeps the -4 to +5 span.
            Y1 = Ybi - (dy + DssSty(i).y2 * Coef) - 5
            debGauXY = New PointF(X1, Y1)
            Y1 = Ybi - (dy + DssSty(i).y2 * Coef) + 4
            fGauXY = New PointF(X1, Y1)


            g.DrawLine(penLime, debstyXY, finstyXY)
            g.DrawLine(penGras, debhauXY, fhauXY)
            g.DrawLine(penGras, debbasXY, fbasXY)
            g.DrawLine(penGras, debgriXY, fingriXY)
            g.DrawLine(penGras, debGauXY, fGauXY)

            Using fontA10 As New Font("Arial", 10)
                ' Ce is written with its top-left corner at the start point, and Sd 15 pixels
                ' above the end point so it clears the end cross.
                g.DrawString(DssSty(i).Ce, fontA10, Brushes.White, New PointF(dx + (DssSty(i).x1) * Coef, Ybi - (dy + DssSty(i).y1 * Coef)))
                g.DrawString(DssSty(i).Sd, fontA10, Brushes.White, New PointF(dx + (DssSty(i).x2) * Coef, Ybi - (dy + DssSty(i).y2 * Coef) - 15))
            End Using
        Next
        penLime.Dispose()
        penGras.Dispose()
        fontA8.Dispose()
        ' These checks run in sequence, so the last set flag wins: flagCHHauteur overrides
        ' flagCHAzi, which overrides flagAzimutHauteur, and with none set the previous text stays.
        If flagAzimutHauteur Then
            lblCadranType.Text = "Coordonnées horizontales."
        End If
        If flagCHAzi Then
            lblCadranType.Text = "Coordonnées horizontales: droites d'azimuts."
        End If
        If flagCHHauteur Then
            lblCadranType.Text = "Coordonnées horizontales: courbes de hauteurs."
        End If

        ' Centres the caption on the form width, e.g. width 800 and preferred width 200 give 400 -
        ' 100 = 300; CInt rounds half to even, so a width of 801 gives a half of 400.
        lblCadranType.Left = CInt(CInt(Me.Size.Width / 2) - lblCadranType.PreferredWidth / 2)
        lblCadranType.ForeColor = Color.Aquamarine
        lblCadranType.Enabled = True
        lblCadranType.Visible = True
    End Sub
End Class
