' Prints a one-page portrait sheet of the sundial drawing, with one PrintPage handler for
' Babylonian hours and one for Italic hours. The two handlers differ only in the hour table,
' colour, flags, caption and picture box they use. Each handler first derives a scale A4 and
' offsets DecalX/DecalY from the paper size and the table's extent. It then maps every model point
' to the page through x*A4+DecalX and y*(-A4)+DecalY, so that model y runs up the page. The
' geometry arrays, bounds and flags the handlers read must be filled before the print job starts,
' and the handlers also overwrite the shared A4, HrX and HrY.
Imports System.Drawing.Printing
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' PrintPage handler for the Babylonian sheet. It never sets ev.HasMorePages, which defaults to
    ''' False, so the job ends after this single page.
    ''' </summary>
    Private Sub pd_ImprimeBabyloniquesPortrait(sender As Object, ev As PrintPageEventArgs)
        Dim g As Graphics = ev.Graphics
        Dim l, c, p As Integer
        Dim x1, y1, x2, y2, x3, y3, w, x5 As Single
        Dim wf As Single = ev.PageSettings.PaperSize.Width
        Dim hf As Single = ev.PageSettings.PaperSize.Height
        Dim fnt As New Font("Arial", 8)
        Dim hs As Single = fnt.GetHeight(g)
        ' RWH is the table's width-to-height aspect and Ratio is the paper's. These two values
        ' choose which of the two scaling blocks below runs.
        Dim RWH As Single = LargeurTable / HauteurTable
        Dim Ratio As Single = wf / hf
        ' With portrait paper hf/wf is above 1, so this is positive; for example wf=800 and
        ' hf=1200 give 3/(1.5-1)=6.
        Dim LargeurTransparence As Single = 3 / (hf / wf - 1)
        Dim AlphaHf As Single = hf / wf / HauteurTable
        Dim Alpha, DecalX, DecalY As Single
        ' Tall table on taller paper: the height alone sets the scale, leaving a fifth of the
        ' table height as margin. Example: HauteurTable=10 and hf=1200 give A4=1200/12=100.
        If RWH <= 1 And RWH <= Ratio Then
            A4 = hf / (HauteurTable + HauteurTable / 5)
            ' Puts the midpoint of minX..maxX at the page's horizontal centre, then shifts it left
            ' by one text line height.
            DecalX = wf / 2 - (maxX + minX) / 2 * A4 - hs
            ' Because y is negated, adding the centre times A4 here maps (maxY+minY)/2 exactly to
            ' hf/2.
            DecalY = hf / 2 + (maxY + minY) / 2 * A4
        End If
        ' Wide table: Alpha shrinks as the table gets wider relative to the paper. Example:
        ' wf=800, hf=1200, LargeurTable=20, HauteurTable=10 give AlphaHf=0.15, Alpha=5-(3-1)*6=-7
        ' and A4=1200/(10-1.43)=140.
        If RWH > Ratio Then
            Alpha = 5 - (LargeurTable * AlphaHf - 1) * LargeurTransparence
            A4 = hf / (HauteurTable + HauteurTable / Alpha)
            ' Falls back to a width-based scale with a one-fifth margin when the height-based
            ' value is smaller or would overflow the page. In the example, 20*140=2800>800, so A4
            ' becomes 800/24≈33.3.
            If A4 < wf / (LargeurTable + LargeurTable / 5) Or LargeurTable * A4 > wf Then A4 = wf / (LargeurTable + LargeurTable / 5)
            DecalX = wf / 2 - (maxX + minX) / 2 * A4 - hs
            DecalY = hf / 2 + (maxY + minY) / 2 * A4
        End If

        Dim pGrisFin As New Pen(Color.Gray, 0.5!)
        Dim pGris As New Pen(Color.Gray, 1.0F)
        Dim pNoir As New Pen(Color.Black, 1.0F)
        Dim pNoirGras As New Pen(Color.Black, 2.5!)
        Dim pTurquoise As New Pen(Color.Turquoise, 1.0F)
        Dim pRouge As New Pen(Color.Red, 1.0F)
        Dim pLime As New Pen(Color.Lime, 1.0F)

        ' The header lines sit at multiples of hs (one 8-point line height), starting one line
        ' from the top and indented two lines from the left.
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, hs * 2, hs)
        g.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, hs * 2, hs * 2)

        ' All three style options write to the same row 3*hs. Likewise the two time options share
        ' row 4*hs.
        If FrmCentreInaccessible.optStyleDroit.Checked = True Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style conique", New Font("Arial", 8), Brushes.Black, hs * 2, hs * 3)
        If FrmCentreInaccessible.optStyleTronqué.Checked = True Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style tronqué", New Font("Arial", 8), Brushes.Black, hs * 2, hs * 3)
        If FrmCentreInaccessible.optStyleMaxi.Checked = True Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style grande largeur", New Font("Arial", 8), Brushes.Black, hs * 2, hs * 3)
        If FrmCentreInaccessible.optHeureLocale.Checked = True Then g.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue, hs * 2, hs * 4)
        If FrmCentreInaccessible.optHeureGreenwich.Checked = True Then g.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue, hs * 2, hs * 4)

        'Distances de la table
        For l = 0 To upDssTB
            ' Each DssTB entry is one segment from (x1,y1) to (x2,y2), drawn with the thick 2.5
            ' pen.
            x1 = DssTB(l).x1
            y1 = DssTB(l).y1
            x1 = x1 * A4 + DecalX
            y1 = y1 * (-A4) + DecalY
            Dim P1 As New PointF(x1, y1)
            x2 = DssTB(l).x2
            y2 = DssTB(l).y2
            x2 = x2 * A4 + DecalX
            y2 = y2 * (-A4) + DecalY
            Dim P2 As New PointF(x2, y2)
            g.DrawLine(pNoirGras, P1, P2)
        Next

        'Table 
        If flagTrameBabyloniques = True Then
            For l = 0 To upDcliXY
                For c = 2 To 8
                    ' Only cells in columns 2 to 8 whose X and Y are both non-zero are drawn.
                    ' Column 1 of the same row supplies only the size.
                    If DcliXY(l, c).X <> 0 And DcliXY(l, c).Y <> 0 Then
                        x1 = DcliXY(l, c).X ' x centre table
                        y1 = DcliXY(l, c).Y ' y centre table
                        x1 = x1 * A4 + DecalX
                        y1 = y1 * (-A4) + DecalY
                        x2 = DcliXY(l, 1).R * A4 ' Diamètre du cadran horizontal
                        y2 = DcliXY(l, 1).R * A4 ' Diamètre du cadran horizontal
                        ' RectangleF takes the upper-left corner, so the transformed point is the
                        ' circle's top-left corner. The width and height are both R*A4.
                        Dim PRect As New RectangleF(x1, y1, x2, y2)
                        g.DrawEllipse(pGrisFin, PRect)
                    End If
                Next
            Next

            'Droites horaires 
            For l = 0 To upHeureXY
                p = Len(HeureXY(l).Heure)
                ' The label is moved left 7 units per character, so that longer hour strings end
                ' near the same point.
                x5 = -7 * p ' Décalage pour positionner les heures
                'Heures Modernes
                x1 = HeureXY(l).x1
                y1 = HeureXY(l).y1
                x1 = x1 * A4 + DecalX
                y1 = y1 * (-A4) + DecalY
                Dim HM1 As New PointF(x1, y1)
                x2 = HeureXY(l).x2
                y2 = HeureXY(l).y2
                x2 = x2 * A4 + DecalX
                y2 = y2 * (-A4) + DecalY
                Dim HM2 As New PointF(x2, y2)
                ' HrX and HrY are not declared in this method, so these writes change state shared
                ' with the rest of the form.
                HrX = HeureXY(l).x3
                HrY = HeureXY(l).y3
                HrX = HrX * A4 + DecalX
                HrY = HrY * (-A4) + DecalY
                ' Once executed, this stays in force for the rest of the method. Every later
                ' runtime error on this page then skips to the next statement instead of stopping
                ' the print.
                On Error Resume Next
                g.DrawLine(pGris, HM1, HM2)
                g.DrawString(HeureXY(l).Heure, New Font("Arial", 12), Brushes.Gray, New PointF(HrX + x5, HrY))
            Next
        End If

        'Heures
        For l = 0 To 25
            'Heures Babyloniques
            x1 = HBabylo(l, 0).x1
            ' 26 hour lines: the start comes from column 0 (x1,y1) and the end from column 1
            ' (x2,y2) of the same row. The NH label is also taken from column 0.
            y1 = HBabylo(l, 0).y1
            x1 = x1 * A4 + DecalX
            y1 = y1 * (-A4) + DecalY
            Dim HB1 As New PointF(x1, y1)
            x2 = HBabylo(l, 1).x2
            y2 = HBabylo(l, 1).y2
            x2 = x2 * A4 + DecalX
            y2 = y2 * (-A4) + DecalY
            Dim HB2 As New PointF(x2, y2)
            g.DrawLine(pTurquoise, HB1, HB2)
            ' The label is anchored at the midpoint of the already transformed end points, so it
            ' sits halfway along the drawn line.
            HrX = (x1 + x2) / 2
            HrY = (y1 + y2) / 2
            g.DrawString(HBabylo(l, 0).NH, New Font("Arial", 9), Brushes.Black, New PointF(HrX, HrY))
        Next l

        'Trajet babylonique
        If flagCleanSolsticesBabyloniques = True Then
            ' Draws a polyline through TA(0)..TA(upTA-1), one segment per consecutive pair. The
            ' loop needs upTA of at least 2 to draw anything.
            For l = 1 To upTA - 1
                x1 = TA(l - 1).X
                y1 = TA(l - 1).Y
                x1 = x1 * A4 + DecalX
                y1 = y1 * (-A4) + DecalY
                Dim TA1 As New PointF(x1, y1)
                x2 = TA(l).X
                y2 = TA(l).Y
                x2 = x2 * A4 + DecalX
                y2 = y2 * (-A4) + DecalY
                Dim TA2 As New PointF(x2, y2)
                g.DrawLine(pGrisFin, TA1, TA2)
            Next

            'Trajet cancérien
            For l = 1 To upTG - 1
                ' Same polyline construction as above, over TG(0)..TG(upTG-1).
                x1 = TG(l - 1).X
                y1 = TG(l - 1).Y
                x1 = x1 * A4 + DecalX
                y1 = y1 * (-A4) + DecalY
                Dim TG1 As New PointF(x1, y1)
                x2 = TG(l).X
                y2 = TG(l).Y
                x2 = x2 * A4 + DecalX
                y2 = y2 * (-A4) + DecalY
                Dim TG2 As New PointF(x2, y2)
                g.DrawLine(pGrisFin, TG1, TG2)
            Next
        End If

        'Setting du style
        x1 = DssSty(0).x1
        ' DssSty entries 0 and 1 give the line's end points. Entries 2 and 3 give only the anchors
        ' for the Su and No texts.
        y1 = DssSty(0).y1
        x1 = x1 * A4 + DecalX
        y1 = y1 * (-A4) + DecalY
        Dim ST1 As New PointF(x1, y1)
        x2 = DssSty(1).x1
        y2 = DssSty(1).y1
        x2 = x2 * A4 + DecalX
        y2 = y2 * (-A4) + DecalY
        Dim ST2 As New PointF(x2, y2)
        g.DrawLine(pLime, ST1, ST2)
        x1 = DssSty(2).x1
        y1 = DssSty(2).y1
        x1 = x1 * A4 + DecalX
        y1 = y1 * (-A4) + DecalY
        g.DrawString(DssSty(2).Su, New Font("Arial", 8), Brushes.Lime, New PointF(x1, y1))
        x2 = DssSty(3).x1
        y2 = DssSty(3).y1
        x2 = x2 * A4 + DecalX
        y2 = y2 * (-A4) + DecalY
        g.DrawString(DssSty(3).No, New Font("Arial", 8), Brushes.Lime, New PointF(x2, y2))

        'Style déplacé
        x1 = XSdC
        y1 = YSdC
        x1 = x1 * A4 + DecalX
        y1 = y1 * (-A4) + DecalY
        ' Draws a 16-unit cross centred on (XSdC,YSdC), labelled 15 units above the centre.
        Dim SD1 As New PointF(x1 - 8, y1)
        Dim SD2 As New PointF(x1 + 8, y1)
        Dim SD3 As New PointF(x1, y1 - 8)
        Dim SD4 As New PointF(x1, y1 + 8)
        g.DrawLine(pNoir, SD1, SD2)
        g.DrawLine(pNoir, SD3, SD4)
        g.DrawString("SD", New Font("Arial", 8), Brushes.Black, New PointF(x1, y1 - 15))

        'Table et distances de la table
        w = (Len("Heures babyloniques") / 2)
        x1 = (maxX + minX) / 2
        y1 = minY
        x1 = x1 * A4 + DecalX
        ' minY maps to the lowest point of the drawing on the page, so the caption lands one line
        ' below the drawing.
        y1 = y1 * (-A4) + DecalY
        g.DrawString("Heures babyloniques", New Font("Arial", 8), Brushes.Turquoise, x1 - w * 5.8, y1 + hs)
        ' This footer is placed four line heights above the bottom edge of the paper.
        g.DrawString(vbNullString & lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, hs * 2, hf - hs * 4)

        ' This runs on every page event and moves focus back to the Babylonian picture box after
        ' printing.
        picBabyloniques.Focus()
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' PrintPage handler for the Italic sheet. It uses the same scaling, header, grid and style
    ''' drawing as the Babylonian handler, and it also prints a single page.
    ''' </summary>
    Private Sub pd_ImprimeItaliquesPortrait(sender As Object, ev As PrintPageEventArgs)
        Dim g As Graphics = ev.Graphics
        Dim l, c, p As Integer
        Dim x1, y1, x2, y2, x3, y3, w, x5 As Single
        Dim wf As Single = ev.PageSettings.PaperSize.Width
        Dim hf As Single = ev.PageSettings.PaperSize.Height
        Dim fnt As New Font("Arial", 8)
        Dim hs As Single = fnt.GetHeight(g)
        Dim RWH As Single = LargeurTable / HauteurTable
        Dim Ratio As Single = wf / hf
        Dim LargeurTransparence As Single = 3 / (hf / wf - 1)
        Dim AlphaHf As Single = hf / wf / HauteurTable
        Dim Alpha, DecalX, DecalY As Single
        ' This uses the same two scaling cases as the Babylonian handler. Each time it runs it
        ' overwrites the shared A4 with the scale for this page.
        If RWH <= 1 And RWH <= Ratio Then
            A4 = hf / (HauteurTable + HauteurTable / 5)
            DecalX = wf / 2 - (maxX + minX) / 2 * A4 - hs
            DecalY = hf / 2 + (maxY + minY) / 2 * A4
        End If
        If RWH > Ratio Then
            Alpha = 5 - (LargeurTable * AlphaHf - 1) * LargeurTransparence
            A4 = hf / (HauteurTable + HauteurTable / Alpha)
            If A4 < wf / (LargeurTable + LargeurTable / 5) Or LargeurTable * A4 > wf Then A4 = wf / (LargeurTable + LargeurTable / 5)
            DecalX = wf / 2 - (maxX + minX) / 2 * A4 - hs
            DecalY = hf / 2 + (maxY + minY) / 2 * A4
        End If

        Dim pGrisFin As New Pen(Color.Gray, 0.5!)
        Dim pGris As New Pen(Color.Gray, 1.0F)
        Dim pNoir As New Pen(Color.Black, 1.0F)
        Dim pNoirGras As New Pen(Color.Black, 2.5!)
        Dim pMagenta As New Pen(Color.Magenta, 1.0F)
        Dim pRouge As New Pen(Color.Red, 1.0F)
        Dim pLime As New Pen(Color.Lime, 1.0F)

        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, hs * 2, hs)
        g.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, hs * 2, hs * 2)

        If FrmCentreInaccessible.optStyleDroit.Checked = True Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style conique", New Font("Arial", 8), Brushes.Black, hs * 2, hs * 3)
        If FrmCentreInaccessible.optStyleTronqué.Checked = True Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style tronqué", New Font("Arial", 8), Brushes.Black, hs * 2, hs * 3)
        If FrmCentreInaccessible.optStyleMaxi.Checked = True Then g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style grande largeur", New Font("Arial", 8), Brushes.Black, hs * 2, hs * 3)
        If FrmCentreInaccessible.optHeureLocale.Checked = True Then g.DrawString("Heure solaire locale.", New Font("Arial", 8), Brushes.DodgerBlue, hs * 2, hs * 4)
        If FrmCentreInaccessible.optHeureGreenwich.Checked = True Then g.DrawString("Heure solaire de Greenwich.", New Font("Arial", 8), Brushes.DodgerBlue, hs * 2, hs * 4)

        'Distances de la table
        For l = 0 To upDssTB
            x1 = DssTB(l).x1
            y1 = DssTB(l).y1
            x1 = x1 * A4 + DecalX
            y1 = y1 * (-A4) + DecalY
            Dim P1 As New PointF(x1, y1)
            x2 = DssTB(l).x2
            y2 = DssTB(l).y2
            x2 = x2 * A4 + DecalX
            y2 = y2 * (-A4) + DecalY
            Dim P2 As New PointF(x2, y2)
            g.DrawLine(pNoirGras, P1, P2)
        Next

        'Table 
        If flagTrameItaliques = True Then
            For l = 0 To upDcliXY
                For c = 2 To 8
                    ' As before, a cell is skipped unless both X and Y are non-zero, and its
                    ' diameter comes from column 1.
                    If DcliXY(l, c).X <> 0 And DcliXY(l, c).Y <> 0 Then
                        x1 = DcliXY(l, c).X ' x centre table
                        y1 = DcliXY(l, c).Y ' y centre table
                        x1 = x1 * A4 + DecalX
                        y1 = y1 * (-A4) + DecalY
                        x2 = DcliXY(l, 1).R * A4 ' Diamètre du cadran horizontal
                        y2 = DcliXY(l, 1).R * A4 ' Diamètre du cadran horizontal
                        Dim PRect As New RectangleF(x1, y1, x2, y2)
                        g.DrawEllipse(pGrisFin, PRect)
                    End If
                Next
            Next

            'Droites horaires 
            For l = 0 To upHeureXY
                p = Len(HeureXY(l).Heure)
                x5 = -7 * p ' Décalage pour positionner les heures
                'Heures Modernes
                x1 = HeureXY(l).x1
                y1 = HeureXY(l).y1
                x1 = x1 * A4 + DecalX
                y1 = y1 * (-A4) + DecalY
                Dim HM1 As New PointF(x1, y1)
                x2 = HeureXY(l).x2
                y2 = HeureXY(l).y2
                x2 = x2 * A4 + DecalX
                y2 = y2 * (-A4) + DecalY
                Dim HM2 As New PointF(x2, y2)
                HrX = HeureXY(l).x3
                HrY = HeureXY(l).y3
                HrX = HrX * A4 + DecalX
                HrY = HrY * (-A4) + DecalY
                ' From here on, runtime errors are skipped for the rest of this method, but only
                ' when the grid block runs.
                On Error Resume Next
                g.DrawLine(pGris, HM1, HM2)
                g.DrawString(HeureXY(l).Heure, New Font("Arial", 12), Brushes.Gray, New PointF(HrX + x5, HrY))
            Next
        End If

        'Heures
        For l = 0 To 25
            'Heures Italiques
            x1 = HItaliq(l, 0).x1
            ' HItaliq rows follow the same layout as HBabylo: column 0 gives the start and the
            ' label, column 1 gives the end.
            y1 = HItaliq(l, 0).y1
            x1 = x1 * A4 + DecalX
            y1 = y1 * (-A4) + DecalY
            Dim HI1 As New PointF(x1, y1)
            x2 = HItaliq(l, 1).x2
            y2 = HItaliq(l, 1).y2
            x2 = x2 * A4 + DecalX
            y2 = y2 * (-A4) + DecalY
            Dim HI2 As New PointF(x2, y2)
            g.DrawLine(pMagenta, HI1, HI2)
            HrX = (x1 + x2) / 2
            HrY = (y1 + y2) / 2
            ' The hour label is drawn at the midpoint of the magenta line.
            g.DrawString(HItaliq(l, 0).NH, New Font("Arial", 9), Brushes.Black, New PointF(HrX, HrY))
        Next l

        'Trajet Italique
        If flagCleanSolsticesItaliques = True Then
            ' These traces depend on flagCleanSolsticesItaliques, but they draw the same TA and TG
            ' points as the Babylonian sheet.
            For l = 1 To upTA - 1
                x1 = TA(l - 1).X
                y1 = TA(l - 1).Y
                x1 = x1 * A4 + DecalX
                y1 = y1 * (-A4) + DecalY
                Dim TA1 As New PointF(x1, y1)
                x2 = TA(l).X
                y2 = TA(l).Y
                x2 = x2 * A4 + DecalX
                y2 = y2 * (-A4) + DecalY
                Dim TA2 As New PointF(x2, y2)
                g.DrawLine(pGrisFin, TA1, TA2)
            Next

            'Trajet cancérien
            For l = 1 To upTG - 1
                x1 = TG(l - 1).X
                y1 = TG(l - 1).Y
                x1 = x1 * A4 + DecalX
                y1 = y1 * (-A4) + DecalY
                Dim TG1 As New PointF(x1, y1)
                x2 = TG(l).X
                y2 = TG(l).Y
                x2 = x2 * A4 + DecalX
                y2 = y2 * (-A4) + DecalY
                Dim TG2 As New PointF(x2, y2)
                g.DrawLine(pGrisFin, TG1, TG2)
            Next
        End If
        'Setting du style
        x1 = DssSty(0).x1
        ' The style line and its Su/No labels are taken from the same DssSty entries as on the
        ' Babylonian sheet.
        y1 = DssSty(0).y1
        x1 = x1 * A4 + DecalX
        y1 = y1 * (-A4) + DecalY
        Dim ST1 As New PointF(x1, y1)
        x2 = DssSty(1).x1
        y2 = DssSty(1).y1
        x2 = x2 * A4 + DecalX
        y2 = y2 * (-A4) + DecalY
        Dim ST2 As New PointF(x2, y2)
        g.DrawLine(pLime, ST1, ST2)
        x1 = DssSty(2).x1
        y1 = DssSty(2).y1
        x1 = x1 * A4 + DecalX
        y1 = y1 * (-A4) + DecalY
        g.DrawString(DssSty(2).Su, New Font("Arial", 8), Brushes.Lime, New PointF(x1, y1))
        x2 = DssSty(3).x1
        y2 = DssSty(3).y1
        x2 = x2 * A4 + DecalX
        y2 = y2 * (-A4) + DecalY
        g.DrawString(DssSty(3).No, New Font("Arial", 8), Brushes.Lime, New PointF(x2, y2))

        'Style déplacé
        x1 = XSdC
        y1 = YSdC
        x1 = x1 * A4 + DecalX
        y1 = y1 * (-A4) + DecalY
        Dim SD1 As New PointF(x1 - 8, y1)
        Dim SD2 As New PointF(x1 + 8, y1)
        Dim SD3 As New PointF(x1, y1 - 8)
        Dim SD4 As New PointF(x1, y1 + 8)
        g.DrawLine(pNoir, SD1, SD2)
        g.DrawLine(pNoir, SD3, SD4)
        g.DrawString("SD", New Font("Arial", 8), Brushes.Black, New PointF(x1, y1 - 15))

        'Table et distances de la table
        w = (Len("Heures italiques") / 2)
        x1 = (maxX + minX) / 2
        y1 = minY
        x1 = x1 * A4 + DecalX
        y1 = y1 * (-A4) + DecalY
        g.DrawString("Heures italiques", New Font("Arial", 8), Brushes.Magenta, x1 - w * 5.8, y1 + hs)

        ' The footer text is the same as on the Babylonian sheet and sits at the same height above
        ' the paper's bottom edge.
        g.DrawString(vbNullString & lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), Brushes.Black, hs * 2, hf - hs * 4)

        ' Focus goes to the Italic picture box after each page is drawn.
        picItaliques.Focus()
        Me.BringToFront()
    End Sub

End Class
