' Prints one portrait page of a dial drawing with sidereal hour lines, scaled to fit the paper and
' centred on the page. The handler reads geometry from shared arrays: DssTB for the bold outline,
' TAtabInacSid and TGtabInacSid for the two curves, DssCad for the frame, DssS for the hour
' segments and DssSty for the cardinal marks. Form-level flags decide which of these are drawn. It
' first computes the scale A4 and the offsets MargeX/MargeY. Every model point then goes through
' x*A4+MargeX and y*-A4+MargeY before drawing, so those must be set before any drawing step.
' HasMorePages is never set, so the document ends after this page.
Imports System.Drawing.Printing

Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    Private Sub pd_ImprimeSidéralesPortrait(sender As Object, ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim g As Drawing.Graphics = ev.Graphics
        Dim I As Integer, v As Integer
        Dim MargeInitX As Single = -9
        Dim MargeInitY As Single = -8
        Dim x1 As Single, y1 As Single, x2 As Single, y2 As Single, ch As String, LenText As Single

        ' PaperSize reports hundredths of an inch, the same unit the printer Graphics uses by
        ' default, so these sizes feed the drawing coordinates directly.
        Dim widthAv As Single = ev.PageSettings.PaperSize.Width
        Dim heightAv As Single = ev.PageSettings.PaperSize.Height

        ''Police pour l'impression
        Dim MaPolicePourImprimer As New Drawing.Font("Arial", 8.0!)
        ' One line height of the 8-point font is reused as the unit for header spacing, the left
        ' text margin and the footer position.
        Dim HaPolice As Single = MaPolicePourImprimer.GetHeight(g)

        ' rapport is the table's width-to-height ratio, compared below with the paper's ratio to
        ' choose whether height or width limits the scale.
        Dim rapport As Single = CSng(LargeurTable / HauteurTable)
        '--------------- format A4 portrait
        Dim ProportionA4P As Single = widthAv / heightAv   'proportion d'une feuille A4 portrait

        ' EcartJustifié grows as the paper gets closer to square. For a sheet of 827 x 1169,
        ' 1169/827 ≈ 1.4136, so the value is 3/0.4136 ≈ 7.25.
        Dim EcartJustifié As Single = CSng(3 / ((heightAv / widthAv) - 1))
        ' Multiplying LargeurTable by ProportionT gives rapport divided by ProportionA4P, which is
        ' the table's ratio relative to the paper's.
        Dim ProportionT As Single = CSng((heightAv / widthAv) / HauteurTable)

        Dim upTABouleA4 As Single, MargeX As Single, MargeY As Single

        ' This branch handles a table that is relatively taller than the page. Here the height
        ' limits the scale, and A4 = heightAv/(1.2*HauteurTable) leaves a fifth of the table
        ' height as margin. For example, 1169/(500*1.2) ≈ 1.95. If neither branch matches, A4
        ' keeps the value it already had and both margins stay zero.
        If rapport <= 1 And rapport <= ProportionA4P Then
            A4 = CSng(heightAv / (HauteurTable + HauteurTable / 5))
            ' The midpoint of the drawing's extent, shifted by XSdC and YSdC, is placed at the
            ' page centre. MargeX is then nudged left by one font height. MargeY adds instead of
            ' subtracting because y is negated when points are mapped.
            MargeX = CSng((widthAv / 2) - ((((maxX + minX) / 2) + XSdC) * A4)) - HaPolice    ' pour mettre le centre au centre de la feuille
            MargeY = CSng((heightAv / 2) + (((maxY + minY) / 2) + YSdC) * A4)
        End If

        ' A wider table gets a margin divisor that shrinks below 5 as the table outgrows the
        ' paper's ratio. For example, with a relative ratio of 1.1 and EcartJustifié 7.25, the
        ' divisor is 5 - 0.1*7.25 = 4.275.
        If rapport > ProportionA4P Then
            upTABouleA4 = CSng(5 - ((LargeurTable * ProportionT) - 1) * EcartJustifié)
            A4 = CSng(heightAv / (HauteurTable + HauteurTable / upTABouleA4))
            ' The width-fitting scale widthAv/(1.2*LargeurTable) replaces A4 when the height-based
            ' scale is smaller than it or would make the table wider than the sheet. This also
            ' catches results from a divisor near or below zero.
            If A4 < widthAv / (LargeurTable + LargeurTable / 5) Or LargeurTable * A4 > widthAv Then A4 = CSng(widthAv / (LargeurTable + LargeurTable / 5))

            MargeX = CSng((widthAv / 2) - ((((maxX + minX) / 2) + XSdC) * A4)) - HaPolice
            MargeY = CSng((heightAv / 2) + (((maxY + minY) / 2) + YSdC) * A4)
        End If

        Dim MonStyloTit As New Pen(Color.Gray, 0.5!)
        Dim MonStylo As New Pen(Color.Black, 1.0!)
        Dim monstylogras As New Pen(Color.Black, 2.5!)
        Dim monStyloVert As New Pen(Color.Lime, 0.5!)
        Dim MonStyloBleu As New Pen(Color.DodgerBlue, 1.0!)
        Dim MonStyloJaune As New Pen(Color.Gold, 1.0!)
        Dim MonStyloOrange As New Pen(Color.OrangeRed, 1.0!)

        ' The header lines sit at one to four font heights from the top, starting two font heights
        ' from the left edge. The place name and the style height are read from other open forms.
        g.DrawString(My.Forms.frmParamCadran.txtLieuDit.Text, New Drawing.Font("Arial", 9.0!), Drawing.Brushes.Black,
                     HaPolice * 2, HaPolice)
        g.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text,
                     New Drawing.Font("Arial", 8.0!), Drawing.Brushes.Black, HaPolice * 2, HaPolice * 2)
        g.DrawString("Hauteur du style droit:  " & My.Forms.FrmCentreInaccessible.txtDimStyleDroit.Text,
                     New Drawing.Font("Arial", 8.0!), Drawing.Brushes.Black, HaPolice * 2, HaPolice * 3)
        g.DrawString("Heures sidérales.", New Drawing.Font("Arial", 8.0!), Drawing.Brushes.DodgerBlue,
                     HaPolice * 2, HaPolice * 4)

        ' pXA and pYA are reused as the two ends of every segment drawn below. They do not mean an
        ' X axis and a Y axis.
        Dim pXA As PointF, pYA As PointF
        Dim pHr1 As PointF, pHr6 As PointF

        '--------------------------------------------  les ACTES
        For v = 0 To upDssTB     ' les actes
            ' Each bold outline segment is mapped with the same transform. For example, with A4=2,
            ' MargeX=400 and MargeY=600, the point (10, 50) lands at (420, 500). upDssTB is the
            ' last index drawn.
            x1 = DssTB(v).x1
            y1 = DssTB(v).y1
            x1 *= A4
            x1 += MargeX

            y1 *= -A4
            y1 += MargeY
            pXA = New PointF(x1, y1)

            x2 = DssTB(v).x2
            y2 = DssTB(v).y2

            x2 *= A4
            x2 = x2 + MargeX

            y2 *= -A4
            y2 = y2 + MargeY
            pYA = New PointF(x2, y2)

            g.DrawLine(monstylogras, pXA, pYA)
        Next

        '-----------------------------------------les tropiques
        If flagHSEffacerSolsticesInac = True Then
            ' The two curves are drawn as polylines joining each point to the previous one,
            ' covering indices 0 to upTAtab-1. If the count is 1 or less, nothing is drawn. They
            ' are drawn only when the flag is True.
            For v = 1 To upTAtab - 1
                x1 = TAtabInacSid(v - 1).X
                y1 = TAtabInacSid(v - 1).Y

                x1 *= A4
                x1 = x1 + MargeX

                y1 *= -A4
                y1 = y1 + MargeY
                pYA = New PointF(x1, y1)

                x2 = TAtabInacSid(v).X
                y2 = TAtabInacSid(v).Y

                x2 *= A4
                x2 = x2 + MargeX

                y2 *= -A4
                y2 = y2 + MargeY
                pXA = New PointF(x2, y2)

                g.DrawLine(MonStyloTit, pYA, pXA)
            Next

            For v = 1 To upTGtab - 1
                x1 = TGtabInacSid(v - 1).X
                y1 = TGtabInacSid(v - 1).Y

                x1 *= A4
                x1 = x1 + MargeX

                y1 *= -A4
                y1 = y1 + MargeY
                pXA = New PointF(x1, y1)

                x2 = TGtabInacSid(v).X
                y2 = TGtabInacSid(v).Y

                x2 *= A4
                x2 = x2 + MargeX

                y2 *= -A4
                y2 = y2 + MargeY
                pYA = New PointF(x2, y2)

                g.DrawLine(MonStyloTit, pXA, pYA)
            Next
        End If

        ' -------------------- les quadrillages
        If flagHSEffacerCadre = False Then
            ' Only frame segments 4 to 7 of DssCad are printed, in thin grey, and only when
            ' flagHSEffacerCadre is False.
            For v = 4 To 7
                x1 = DssCad(v).x1
                y1 = DssCad(v).y1

                x1 *= A4
                x1 = x1 + MargeX

                y1 *= -A4
                y1 = y1 + MargeY
                pXA = New PointF(x1, y1)

                x2 = DssCad(v).x2
                y2 = DssCad(v).y2

                x2 *= A4
                x2 = x2 + MargeX

                y2 *= -A4
                y2 = y2 + MargeY
                pYA = New PointF(x2, y2)

                g.DrawLine(MonStyloTit, pXA, pYA)
            Next
        End If

        '-----------------------------------------les heures sidérales
        If FlagHemiNord = True Then
            If flagHSEpure1 = True Then

                For I = 12 To upDS - 1
                    ' An entry with Flag 0 is not drawn.
                    If DssS(I).Flag = 0 Then Continue For

                    ' The label anchor is the midpoint of the segment, scaled like any other
                    ' point. It is stored in HrX and HrY, which are declared outside this method.
                    HrX = DssS(I).x1 + DssS(I).x2
                    HrX /= 2
                    HrY = DssS(I).y1 + DssS(I).y2
                    HrY /= 2

                    HrX *= A4
                    HrX += MargeX
                    HrY *= -A4
                    HrY += MargeY

                    x1 = DssS(I).x1
                    y1 = DssS(I).y1
                    x1 *= A4
                    x1 += MargeX

                    y1 *= -A4
                    y1 += MargeY
                    pXA = New PointF(x1, y1)

                    x2 = DssS(I).x2
                    y2 = DssS(I).y2
                    x2 *= A4
                    x2 += MargeX

                    y2 *= -A4
                    y2 += MargeY
                    pYA = New PointF(x2, y2)

                    g.DrawLine(MonStyloJaune, pXA, pYA)
                    g.DrawString(DssS(I).Heure, New Drawing.Font("Arial", 8.0!), Drawing.Brushes.Black,
                                   New PointF(HrX, HrY))
                Next
            End If

            If flagHSEpure2 = True Then
                ' Flag 0 entries are skipped here as in every hour loop, so neither their line nor
                ' their label is printed.
                For I = 0 To 11
                    If DssS(I).Flag = 0 Then Continue For

                    HrX = DssS(I).x1 + DssS(I).x2
                    HrX /= 2
                    HrY = DssS(I).y1 + DssS(I).y2
                    HrY /= 2

                    HrX *= A4
                    HrX += MargeX
                    HrY *= -A4
                    HrY += MargeY

                    x1 = DssS(I).x1
                    y1 = DssS(I).y1
                    x1 *= A4
                    x1 += MargeX

                    y1 *= -A4
                    y1 += MargeY
                    pXA = New PointF(x1, y1)

                    x2 = DssS(I).x2
                    y2 = DssS(I).y2
                    x2 *= A4
                    x2 += MargeX

                    y2 *= -A4
                    y2 += MargeY
                    pYA = New PointF(x2, y2)
                    g.DrawLine(MonStyloOrange, pXA, pYA)
                    g.DrawString(DssS(I).Heure, New Drawing.Font("Arial", 8.0!), Drawing.Brushes.Black,
                                   New PointF(HrX, HrY))
                Next
            End If

            If flagHSEpure3 = True Then
                For I = 12 To upDS - 1
                    If DssS(I).Flag = 0 Then Continue For

                    HrX = DssS(I).x1 + DssS(I).x2
                    HrX /= 2
                    HrY = DssS(I).y1 + DssS(I).y2
                    HrY /= 2

                    HrX *= A4
                    HrX += MargeX
                    HrY *= -A4
                    HrY += MargeY

                    x1 = DssS(I).x1
                    y1 = DssS(I).y1
                    x1 *= A4
                    x1 += MargeX

                    y1 *= -A4
                    y1 += MargeY
                    pXA = New PointF(x1, y1)

                    x2 = DssS(I).x2
                    y2 = DssS(I).y2
                    x2 *= A4
                    x2 += MargeX

                    y2 *= -A4
                    y2 += MargeY
                    pYA = New PointF(x2, y2)
                    g.DrawLine(MonStyloJaune, pXA, pYA)
                    g.DrawString(DssS(I).Heure, New Drawing.Font("Arial", 8.0!), Drawing.Brushes.Black,
                                   New PointF(HrX, HrY))
                Next
                ' Option 3 runs both halves one after the other in the same colours that options 1
                ' and 2 use separately.
                For I = 0 To 11
                    If DssS(I).Flag = 0 Then Continue For
                    HrX = DssS(I).x1 + DssS(I).x2
                    HrX /= 2
                    HrY = DssS(I).y1 + DssS(I).y2
                    HrY /= 2
                    HrX *= A4
                    HrX += MargeX
                    HrY *= -A4
                    HrY += MargeY

                    x1 = DssS(I).x1
                    y1 = DssS(I).y1
                    x1 *= A4
                    x1 += MargeX

                    y1 *= -A4
                    y1 += MargeY
                    pXA = New PointF(x1, y1)

                    x2 = DssS(I).x2
                    y2 = DssS(I).y2
                    x2 *= A4
                    x2 += MargeX

                    y2 *= -A4
                    y2 += MargeY
                    pYA = New PointF(x2, y2)
                    g.DrawLine(MonStyloOrange, pXA, pYA)
                    g.DrawString(DssS(I).Heure, New Drawing.Font("Arial", 8.0!), Drawing.Brushes.Black,
                                   New PointF(HrX, HrY))
                Next
            End If
        End If

        ' This block is checked separately from the northern one, so if both hemisphere flags are
        ' True the selected hour lines are printed twice.
        If FlagHemiSud = True Then
            If flagHSEpure1 = True Then

                ' In the southern hemisphere, option 1 prints the orange entries 0 to 11 instead
                ' of the gold half.
                For I = 0 To 11
                    If DssS(I).Flag = 0 Then Continue For

                    HrX = DssS(I).x1 + DssS(I).x2
                    HrX /= 2
                    HrY = DssS(I).y1 + DssS(I).y2
                    HrY /= 2

                    HrX *= A4
                    HrX += MargeX
                    HrY *= -A4
                    HrY += MargeY

                    x1 = DssS(I).x1
                    y1 = DssS(I).y1
                    x1 *= A4
                    x1 += MargeX

                    y1 *= -A4
                    y1 += MargeY
                    pXA = New PointF(x1, y1)

                    x2 = DssS(I).x2
                    y2 = DssS(I).y2
                    x2 *= A4
                    x2 += MargeX

                    y2 *= -A4
                    y2 += MargeY
                    pYA = New PointF(x2, y2)
                    g.DrawLine(MonStyloOrange, pXA, pYA)
                    g.DrawString(DssS(I).Heure, New Drawing.Font("Arial", 8.0!), Drawing.Brushes.Black,
                                   New PointF(HrX, HrY))
                Next
            End If

            If flagHSEpure2 = True Then
                ' Option 2 in the southern hemisphere takes the gold entries 12 to upDS-1.
                For I = 12 To upDS - 1
                    If DssS(I).Flag = 0 Then Continue For

                    HrX = DssS(I).x1 + DssS(I).x2
                    HrX /= 2
                    HrY = DssS(I).y1 + DssS(I).y2
                    HrY /= 2

                    HrX *= A4
                    HrX += MargeX
                    HrY *= -A4
                    HrY += MargeY

                    x1 = DssS(I).x1
                    y1 = DssS(I).y1
                    x1 *= A4
                    x1 += MargeX

                    y1 *= -A4
                    y1 += MargeY
                    pXA = New PointF(x1, y1)

                    x2 = DssS(I).x2
                    y2 = DssS(I).y2
                    x2 *= A4
                    x2 += MargeX

                    y2 *= -A4
                    y2 += MargeY
                    pYA = New PointF(x2, y2)
                    g.DrawLine(MonStyloJaune, pXA, pYA)
                    g.DrawString(DssS(I).Heure, New Drawing.Font("Arial", 8.0!), Drawing.Brushes.Black,
                                   New PointF(HrX, HrY))
                Next
            End If

            If flagHSEpure3 = True Then
                ' Both halves are drawn for option 3, gold first and then orange, which matches
                ' the northern order.
                For I = 12 To upDS - 1
                    If DssS(I).Flag = 0 Then Continue For

                    HrX = DssS(I).x1 + DssS(I).x2
                    HrX /= 2
                    HrY = DssS(I).y1 + DssS(I).y2
                    HrY /= 2

                    HrX *= A4
                    HrX += MargeX
                    HrY *= -A4
                    HrY += MargeY

                    x1 = DssS(I).x1
                    y1 = DssS(I).y1
                    x1 *= A4
                    x1 += MargeX

                    y1 *= -A4
                    y1 += MargeY
                    pXA = New PointF(x1, y1)

                    x2 = DssS(I).x2
                    y2 = DssS(I).y2
                    x2 *= A4
                    x2 += MargeX

                    y2 *= -A4
                    y2 += MargeY
                    pYA = New PointF(x2, y2)
                    g.DrawLine(MonStyloJaune, pXA, pYA)
                    g.DrawString(DssS(I).Heure, New Drawing.Font("Arial", 8.0!), Drawing.Brushes.Black,
                                   New PointF(HrX, HrY))
                Next
                For I = 0 To 11
                    If DssS(I).Flag = 0 Then Continue For

                    HrX = DssS(I).x1 + DssS(I).x2
                    HrX /= 2
                    HrY = DssS(I).y1 + DssS(I).y2
                    HrY /= 2
                    HrX *= A4
                    HrX += MargeX
                    HrY *= -A4
                    HrY += MargeY

                    x1 = DssS(I).x1
                    y1 = DssS(I).y1
                    x1 *= A4
                    x1 += MargeX

                    y1 *= -A4
                    y1 += MargeY
                    pXA = New PointF(x1, y1)

                    x2 = DssS(I).x2
                    y2 = DssS(I).y2
                    x2 *= A4
                    x2 += MargeX

                    y2 *= -A4
                    y2 += MargeY
                    pYA = New PointF(x2, y2)
                    g.DrawLine(MonStyloOrange, pXA, pYA)
                    g.DrawString(DssS(I).Heure, New Drawing.Font("Arial", 8.0!), Drawing.Brushes.Black,
                                   New PointF(HrX, HrY))
                Next
            End If
        End If

        '----------------------------------------------------les points cardinaux

        x1 = DssSty(0).x1
        ' Only the x1/y1 fields of DssSty are used. Entries 0 and 1 give the ends of the green
        ' line, and entries 2 and 3 give the anchor points of their Su and No texts.
        y1 = DssSty(0).y1
        x1 *= A4
        x1 = x1 + MargeX

        y1 *= -A4
        y1 = y1 + MargeY
        pHr6 = New PointF(x1, y1)

        x2 = DssSty(1).x1
        y2 = DssSty(1).y1
        x2 *= A4
        x2 = x2 + MargeX

        y2 *= -A4
        y2 = y2 + MargeY
        pHr1 = New PointF(x2, y2)

        g.DrawLine(monStyloVert, pHr6, pHr1)

        x1 = DssSty(2).x1
        y1 = DssSty(2).y1
        x1 *= A4
        x1 = x1 + MargeX

        y1 *= -A4
        y1 = y1 + MargeY

        ' The text is drawn with its top-left corner at the mapped point, so it sits below and to
        ' the right of that point.
        g.DrawString(DssSty(2).Su, New Drawing.Font("Arial", 8.0!), Drawing.Brushes.Lime,
                     New PointF(x1, y1))

        x2 = DssSty(3).x1
        y2 = DssSty(3).y1

        x2 *= A4
        x2 = x2 + MargeX

        y2 *= -A4
        y2 = y2 + MargeY

        g.DrawString(DssSty(3).No, New Drawing.Font("Arial", 8.0!), Drawing.Brushes.Lime,
                     New PointF(x2, y2))

        'les centres inaccessibles
        x1 = XSdC
        ' The centre point (XSdC, YSdC) uses the same transform as the geometry, so the cross
        ' lands at the page centre only when that point is also the extent's midpoint.
        y1 = YSdC

        x1 *= A4
        x1 = x1 + MargeX

        y1 *= -A4
        y1 = y1 + MargeY
        ' The cross arms are fixed at 8 page units and do not scale with A4, so the mark stays the
        ' same printed size at any scale.
        Dim pXC As New PointF(x1 - 8, y1)    ' marque le centre du point SdC
        Dim pYC As New PointF(x1 + 8, y1)
        Dim pXDC As New PointF(x1, y1 - 8)
        Dim pYDC As New PointF(x1, y1 + 8)

        g.DrawLine(MonStylo, pXC, pYC)
        g.DrawLine(MonStylo, pXDC, pYDC)
        ' The "SD" label is lifted 15 units so it sits above the cross rather than over it.
        g.DrawString("SD", New Drawing.Font("Arial", 8.0!), Drawing.Brushes.Black,
               New PointF(x1, y1 - 15))

        ' The caption baseline comes from the first outline point's page y, and the caption starts
        ' one font height below it.
        x1 = widthAv / 2
        y1 = DssTB(0).y1
        y1 *= -A4
        y1 += MargeY

        '--------------------------------------------------- Text
        If flagHSEpure1 = True Then
            ch = "Heures sidérales: hiver et printemps."
            ' The caption is roughly centred by assuming about 5.8 units per character. For
            ' example, "Heures sidérales: année complète." has 33 characters, so it starts 33*2.9
            ' ≈ 95.7 units left of the page centre. If several options are set, their captions
            ' print at the same spot and overlap.
            LenText = Len(ch)
            g.DrawString(ch, New Drawing.Font("Arial", 8.0!), Drawing.Brushes.DodgerBlue,
                   CSng(x1 - LenText * 2.9), y1 + HaPolice)
        End If
        If flagHSEpure2 = True Then
            ch = "Heures sidérales: été et automne."
            LenText = Len(ch)
            g.DrawString(ch, New Drawing.Font("Arial", 8.0!), Drawing.Brushes.DodgerBlue,
             CSng(x1 - LenText * 2.9), y1 + HaPolice)
        End If
        If flagHSEpure3 = True Then
            ch = "Heures sidérales: année complète."
            LenText = Len(ch)
            g.DrawString(ch, New Drawing.Font("Arial", 8.0!), Drawing.Brushes.DodgerBlue,
             CSng(x1 - LenText * 2.9), y1 + HaPolice)
        End If

        ' The footer is placed four font heights above the bottom of the sheet, using the paper
        ' size rather than the printable bounds.
        g.DrawString(lblTable.Text & "               " & lblDistances.Text, New Drawing.Font("Arial", 8.0!), Drawing.Brushes.Black,
                     HaPolice * 2, heightAv - HaPolice * 4)



        ' After printing, focus returns to the picture control and the form is brought to the
        ' front.
        picSidéralesInac.Focus()
        Me.BringToFront()

    End Sub

End Class
