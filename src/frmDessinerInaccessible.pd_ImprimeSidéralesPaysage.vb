Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

#Region "Déclarations et procédures pour les cadrans penchés"


#End Region
#Region "Déclarations et procédures pour les sidérales penchées"

#End Region

#Region "Procédures Impression"
#Region "Sidérales Paysages"
    ''' <summary>
    ''' Handler for a PrintPage event. It draws the whole plan on one page and never sets
    ''' HasMorePages, so printing stops after this page. Every table point goes through the same
    ''' scale, flip and quarter-turn before it is drawn.
    ''' </summary>
    Private Sub pd_ImprimeSidéralesPaysage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim g As Graphics = ev.Graphics
        Dim i As Integer

        'Césure du texte en bas 
        Dim CesureY As Single = -9
        'Césure du marquage des cheminées en x
        Dim CesureX As Single = -8

        Dim x1 As Single
        Dim y1 As Single
        Dim x2 As Single
        Dim y2 As Single
        Dim dx As Single
        Dim dy As Single
        Dim x5 As Single
        Dim y5 As Single

        ' PaperSize is in hundredths of an inch. That matches the printer Graphics' default
        ' Display unit, so these values serve directly as drawing coordinates.
        Dim largeurPage As Single = ev.PageSettings.PaperSize.Width
        Dim hauteurPage As Single = ev.PageSettings.PaperSize.Height
        Dim Format As Single
        Dim FormatInverse As Single
        Dim Coef As Single
        Dim FacteurEchelle As Single
        Dim police As Font = New Font("Arial", 8)
        Dim HauteurPolice As Single = police.GetHeight(g)
        Dim RepereX As Single
        Dim RepereY As Single

        ' Table aspect, height over width, compared with the paper's width over height (Format).
        FacteurEchelle = HauteurTable / LargeurTable
        Format = largeurPage / hauteurPage
        FormatInverse = hauteurPage / largeurPage

        Dim ECheck As Single = hauteurPage / largeurPage / HauteurTable
        ' First case: the table is at least as tall, relative to its width, as the paper ratio.
        If FacteurEchelle >= Format Then
            Coef = 4 / 3 '1.33

            ' The table height plus a margin of 1/1.3 of it fills the page height. Example:
            ' hauteurPage 1169 and HauteurTable 100 give A4 = 1169 / 176.9 ≈ 6.61.
            A4 = hauteurPage / (HauteurTable + (HauteurTable / 1.3))

            'Repère pied du style
            RepereX = (largeurPage / 2 - ((maxY + minY) / 2 + YSdC) * A4)
            ' Table x sets the vertical position. The extra HauteurPolice lifts the plan by one
            ' text line.
            RepereY = CSng(hauteurPage / 2 - ((maxX + minX) / 2 + XSdC) * A4) - HauteurPolice
        End If
        ' Second case: a flatter table. FacteurEchelle is remapped so that 0.25 gives 0.3 and
        ' Format gives 1.3. At the boundary, A4 therefore equals the first case's hauteurPage /
        ' (HauteurTable + HauteurTable / 1.3), with no jump in scale. Example with Format 0.707:
        ' Coef ≈ 2.188, and a table ratio of 0.5 gives 0.3 + 0.25 × 2.188 ≈ 0.847.
        If FacteurEchelle < Format Then
            Coef = 1 / (Format - 0.25)
            'Le coefficient donne l'extension maximale en fonction du format
            FacteurEchelle = 0.3 + (FacteurEchelle - 0.25) * Coef
            A4 = hauteurPage / (HauteurTable + HauteurTable / FacteurEchelle)

            'Repère pied du style
            RepereX = (largeurPage / 2 - ((maxY + minY) / 2 + YSdC) * A4)
            RepereY = CSng(hauteurPage / 2 - ((maxX + minX) / 2 + XSdC) * A4) - HauteurPolice
        End If


        Dim StyloGris As New System.Drawing.Pen(Color.Gray, 0.5)
        Dim StyloNoir As New System.Drawing.Pen(Color.Black, 1)
        Dim StyloNoirFinGras As New System.Drawing.Pen(Color.Black, 2.5)
        Dim StyloVertFin As New System.Drawing.Pen(Color.Lime, 0.5)
        Dim StyloBleuMoyen As New System.Drawing.Pen(Color.DodgerBlue, 1)
        Dim StyloOr As New System.Drawing.Pen(Color.Gold, 1)
        Dim StyloRougeOrangé As New System.Drawing.Pen(Color.OrangeRed, 1)

        Dim Pf As New System.Drawing.StringFormat
        ' Text runs top to bottom, turned a quarter-turn to follow the rotated plan.
        Pf.FormatFlags = StringFormatFlags.DirectionVertical

        'Lieu dit
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), System.Drawing.Brushes.Black, largeurPage - HauteurPolice * 3, HauteurPolice * 2, Pf)
        'Latitude, longitude et déclinaison
        g.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), System.Drawing.Brushes.Black, largeurPage - HauteurPolice * 4, HauteurPolice * 2, Pf)

        ' The three style options write to the same spot, five font heights in from the right
        ' edge, after the site at three and the coordinates at four. If more than one were
        ' checked, the labels would overprint.
        If FrmCentreInaccessible.optStyleDroit.Checked = True Then
            g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style conique", New Font("Arial", 8), System.Drawing.Brushes.Black, largeurPage - HauteurPolice * 5, HauteurPolice * 2, Pf)
        End If
        If FrmCentreInaccessible.optStyleTronqué.Checked = True Then
            g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style tronqué", New Font("Arial", 8), System.Drawing.Brushes.Black, largeurPage - HauteurPolice * 5, HauteurPolice * 2, Pf)
        End If
        If FrmCentreInaccessible.optStyleMaxi.Checked = True Then
            g.DrawString("Hauteur du style droit:  " & FrmCentreInaccessible.txtDimStyleDroit.Text & "  __  Option: Style grande largeur", New Font("Arial", 8), System.Drawing.Brushes.Black, largeurPage - HauteurPolice * 5, HauteurPolice * 2, Pf)
        End If

        'Tracer les divisions temporaires.
        For i = 0 To upDssTB
            x1 = DssTB(i).x1 'le x du point de départ
            y1 = DssTB(i).y1 'le y du point de départ
            ' Table y is negated, then the point is turned by −90°. With cos ≈ 0 and sin = −1, the
            ' result is page x = RepereX + y·A4 and page y = RepereY + x·A4. Example: (2, 3) with
            ' A4 = 10, RepereX = 100 and RepereY = 50 gives (130, 70).
            dx = x1 * A4
            dy = y1 * -A4
            ' Math.Cos(-Math.PI / 2) is about 6e-17 rather than exactly 0, so the cross term adds
            ' a negligible amount.
            x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
            y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
            Dim pT1 As New PointF(x5, y5)

            x2 = DssTB(i).x2 'le x du point d'arrivée
            y2 = DssTB(i).y2 'le y....
            dx = x2 * A4
            dy = y2 * -A4
            x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
            y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
            Dim pT2 As New PointF(x5, y5)
            ' These divisions use the thickest pen, 2.5, so they stand out from the grey frame and
            ' curves.
            g.DrawLine(StyloNoirFinGras, pT1, pT2)
        Next i

        'Pour la boîte sans les heures incluses dans le cadre
        If flagHSEffacerSolsticesInac = True Then
            ' Joins each point to the one before it, drawing the summer solstice as a polyline
            ' from index 0 onward. The solstice curves are drawn only when this flag is True.
            For i = 1 To upTAtab - 1
                'Solstice été.
                x1 = TAtabInacSid(i - 1).X 'le x du point de départ
                y1 = TAtabInacSid(i - 1).Y 'le y du point de départ
                dx = x1 * A4
                dy = y1 * -A4
                x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                Dim Seuil1 As New PointF(x5, y5)
                x2 = TAtabInacSid(i).X 'le x du point d'arrivée
                y2 = TAtabInacSid(i).Y 'le y....
                dx = x2 * A4
                dy = y2 * -A4
                x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                Dim Seuil2 As New PointF(x5, y5)
                g.DrawLine(StyloGris, Seuil1, Seuil2)
            Next i
            For i = 1 To upTGtab - 1
                'Solstice d'hiver
                x1 = TGtabInacSid(i - 1).X 'le x du point de départ
                y1 = TGtabInacSid(i - 1).Y 'le y du point de départ
                dx = x1 * A4
                dy = y1 * -A4
                x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                Dim Seuil3 As New PointF(x5, y5)
                x2 = TGtabInacSid(i).X 'le x du point d'arrivée
                y2 = TGtabInacSid(i).Y 'le y....
                dx = x2 * A4
                dy = y2 * -A4
                x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                Dim Seuil4 As New PointF(x5, y5)
                g.DrawLine(StyloGris, Seuil3, Seuil4)
            Next i
        End If
        ' Only entries 4 to 7 of DssCad are traced here, as four grey segments.
        If flagHSEffacerCadre = False Then
            'Traçages du contour du cadre ou boîte
            For i = 4 To 7
                x1 = DssCad(i).x1 'le x du point de départ
                y1 = DssCad(i).y1 'le y du point de départ
                dx = x1 * A4
                dy = y1 * -A4
                x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                Dim Seuil3 As New PointF(x5, y5)

                x2 = DssCad(i).x2 'le x du point d'arrivée
                y2 = DssCad(i).y2 'le y....
                dx = x2 * A4
                dy = y2 * -A4
                x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                Dim Seuil4 As New PointF(x5, y5)
                g.DrawLine(StyloGris, Seuil3, Seuil4)
            Next i

        End If
        '#######################
        'Les lignes avec les heures entières dans le cadran
        'Traitement de l'hémisphère Nord
        If FlagHemiNord = True Then
            'Traitement de l'hiver et du printemps
            If flagHSEpure1 = True Then
                ' Northern hemisphere, first option: entries from 12 onward, in gold. Gold always
                ' marks this index range and OrangeRed always marks 0 to 11, in both hemispheres.
                For i = 12 To upDS - 1
                    ' An entry with Flag 0 is not drawn.
                    If DssS(i).Flag = 0 Then Continue For
                    'Point pour heure
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    'Rotation de 90°
                    dx = HrX * A4
                    dy = HrY * -A4
                    HrX = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    HrY = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY

                    Dim pHr As New PointF(HrX, HrY)


                    'Traçage en pleine longueur
                    x1 = DssS(i).x1 'le x du point de départ
                    y1 = DssS(i).y1 'le y du point de départ
                    dx = x1 * A4
                    dy = y1 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil3 As New PointF(x5, y5)

                    x2 = DssS(i).x2 'le x du point d'arrivée
                    y2 = DssS(i).y2 'le y....
                    dx = x2 * A4
                    dy = y2 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil4 As New PointF(x5, y5)
                    g.DrawLine(StyloOr, Seuil3, Seuil4)
                    ' The label is shifted 15 units left on the page so it sits beside its line
                    ' instead of on it.
                    g.DrawString(DssS(i).Heure, New Drawing.Font("Arial", 8), Brushes.Black, New PointF(pHr.X - 15, pHr.Y), Pf)
                Next i
            End If

            ' Northern hemisphere, second option: entries 0 to 11, in OrangeRed.
            If flagHSEpure2 = True Then
                'Traitement de l'été et de l'automne 
                For i = 0 To 11
                    If DssS(i).Flag = 0 Then Continue For
                    'Point pour heure
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    'Rotation de 90°
                    dx = HrX * A4
                    dy = HrY * -A4
                    HrX = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    HrY = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY

                    Dim pHr As New PointF(HrX, HrY)

                    x1 = DssS(i).x1 'le x du point de départ
                    y1 = DssS(i).y1 'le y du point de départ
                    dx = x1 * A4
                    dy = y1 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil3 As New PointF(x5, y5)

                    x2 = DssS(i).x2 'le x du point d'arrivée
                    y2 = DssS(i).y2 'le y....
                    dx = x2 * A4
                    dy = y2 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil4 As New PointF(x5, y5)
                    g.DrawLine(StyloRougeOrangé, Seuil3, Seuil4)
                    g.DrawString(DssS(i).Heure, New Drawing.Font("Arial", 8), Brushes.Black, New PointF(pHr.X - 15, pHr.Y), Pf)

                Next i
            End If
            'Traitement de l'année au complet.
            If flagHSEpure3 = True Then
                'Traitement de l'hiver et du printemps
                For i = 12 To upDS - 1
                    If DssS(i).Flag = 0 Then Continue For
                    'Point pour heure
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    'Rotation de 90°
                    dx = HrX * A4
                    dy = HrY * -A4
                    HrX = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    HrY = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY

                    Dim pHr As New PointF(HrX, HrY)

                    'Traçage en pleine longueur
                    x1 = DssS(i).x1 'le x du point de départ
                    y1 = DssS(i).y1 'le y du point de départ
                    dx = x1 * A4
                    dy = y1 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil3 As New PointF(x5, y5)

                    x2 = DssS(i).x2 'le x du point d'arrivée
                    y2 = DssS(i).y2 'le y....
                    dx = x2 * A4
                    dy = y2 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil4 As New PointF(x5, y5)
                    g.DrawLine(StyloOr, Seuil3, Seuil4)
                    g.DrawString(DssS(i).Heure, New Drawing.Font("Arial", 8), Brushes.Black, New PointF(pHr.X - 15, pHr.Y), Pf)
                Next i
                'Traitement de l'été et de l'automne 
                For i = 0 To 11
                    If DssS(i).Flag = 0 Then Continue For
                    'Point pour heure
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    'Rotation de 90°
                    dx = HrX * A4
                    dy = HrY * -A4
                    HrX = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    HrY = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY

                    Dim pHr As New PointF(HrX, HrY)

                    x1 = DssS(i).x1 'le x du point de départ
                    y1 = DssS(i).y1 'le y du point de départ
                    dx = x1 * A4
                    dy = y1 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil3 As New PointF(x5, y5)

                    x2 = DssS(i).x2 'le x du point d'arrivée
                    y2 = DssS(i).y2 'le y....
                    dx = x2 * A4
                    dy = y2 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil4 As New PointF(x5, y5)
                    g.DrawLine(StyloRougeOrangé, Seuil3, Seuil4)
                    g.DrawString(DssS(i).Heure, New Drawing.Font("Arial", 8), Brushes.Black, New PointF(pHr.X - 15, pHr.Y), Pf)

                Next i
            End If
        End If

        '#######################################################################
        'Traitement de l'hémisphère sud 
        If FlagHemiSud = True Then

            ' In the southern hemisphere the index ranges are swapped. The first option draws
            ' entries 0 to 11 and the second draws entries from 12 onward, while each range keeps
            ' its colour.
            If flagHSEpure1 = True Then
                'Traitement de l'été et de l'automne 
                For i = 0 To 11
                    If DssS(i).Flag = 0 Then Continue For
                    'Point pour heure
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    'Rotation de 90°
                    dx = HrX * A4
                    dy = HrY * -A4
                    HrX = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    HrY = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY

                    Dim pHr As New PointF(HrX, HrY)


                    x1 = DssS(i).x1 'le x du point de départ
                    y1 = DssS(i).y1 'le y du point de départ
                    dx = x1 * A4
                    dy = y1 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil3 As New PointF(x5, y5)

                    x2 = DssS(i).x2 'le x du point d'arrivée
                    y2 = DssS(i).y2 'le y....
                    dx = x2 * A4
                    dy = y2 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil4 As New PointF(x5, y5)
                    g.DrawLine(StyloRougeOrangé, Seuil3, Seuil4)

                    g.DrawString(DssS(i).Heure, New Drawing.Font("Arial", 8), Brushes.Black, New PointF(pHr.X - 15, pHr.Y), Pf)

                Next i
            End If
            ' Southern second option: entries from 12 onward, in gold, as in the north's first
            ' option.
            If flagHSEpure2 = True Then

                'Traitement de l'hiver et du printemps
                For i = 12 To upDS - 1
                    If DssS(i).Flag = 0 Then Continue For
                    'Point pour heure
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    'Rotation de 90°
                    dx = HrX * A4
                    dy = HrY * -A4
                    HrX = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    HrY = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY

                    Dim pHr As New PointF(HrX, HrY)


                    'Traçage en pleine longueur
                    x1 = DssS(i).x1 'le x du point de départ
                    y1 = DssS(i).y1 'le y du point de départ
                    dx = x1 * A4
                    dy = y1 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil3 As New PointF(x5, y5)

                    x2 = DssS(i).x2 'le x du point d'arrivée
                    y2 = DssS(i).y2 'le y....
                    dx = x2 * A4
                    dy = y2 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil4 As New PointF(x5, y5)
                    g.DrawLine(StyloOr, Seuil3, Seuil4)
                    g.DrawString(DssS(i).Heure, New Drawing.Font("Arial", 8), Brushes.Black, New PointF(pHr.X - 15, pHr.Y), Pf)
                Next i
            End If

            'Traitement de l'année complète
            If flagHSEpure3 = True Then
                'Traitement de l'hiver et du printemps
                For i = 12 To upDS - 1
                    If DssS(i).Flag = 0 Then Continue For
                    'Point pour heure
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    'Rotation de 90°
                    dx = HrX * A4
                    dy = HrY * -A4
                    HrX = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    HrY = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY

                    Dim pHr As New PointF(HrX, HrY)


                    'Traçage en pleine longueur
                    x1 = DssS(i).x1 'le x du point de départ
                    y1 = DssS(i).y1 'le y du point de départ
                    dx = x1 * A4
                    dy = y1 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil3 As New PointF(x5, y5)

                    x2 = DssS(i).x2 'le x du point d'arrivée
                    y2 = DssS(i).y2 'le y....
                    dx = x2 * A4
                    dy = y2 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil4 As New PointF(x5, y5)
                    g.DrawLine(StyloOr, Seuil3, Seuil4)
                    g.DrawString(DssS(i).Heure, New Drawing.Font("Arial", 8), Brushes.Black, New PointF(pHr.X - 15, pHr.Y), Pf)
                Next i
                'Traitement de l'été et de l'automne 
                For i = 0 To 11
                    If DssS(i).Flag = 0 Then Continue For
                    'Point pour heure
                    HrX = (DssS(i).x1 + DssS(i).x2) / 2
                    HrY = (DssS(i).y1 + DssS(i).y2) / 2
                    'Rotation de 90°
                    dx = HrX * A4
                    dy = HrY * -A4
                    HrX = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    HrY = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY

                    Dim pHr As New PointF(HrX, HrY)


                    x1 = DssS(i).x1 'le x du point de départ
                    y1 = DssS(i).y1 'le y du point de départ
                    dx = x1 * A4
                    dy = y1 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil3 As New PointF(x5, y5)

                    x2 = DssS(i).x2 'le x du point d'arrivée
                    y2 = DssS(i).y2 'le y....
                    dx = x2 * A4
                    dy = y2 * -A4
                    x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
                    y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
                    Dim Seuil4 As New PointF(x5, y5)
                    g.DrawLine(StyloRougeOrangé, Seuil3, Seuil4)
                    g.DrawString(DssS(i).Heure, New Drawing.Font("Arial", 8), Brushes.Black, New PointF(pHr.X - 15, pHr.Y), Pf)
                Next i
            End If
        End If

        '###############################################################
        'Le style
        x1 = DssSty(0).x1 'le x du point de départ
        ' The style is one line from the start point of DssSty(0) to the start point of DssSty(1).
        ' Only the x1 and y1 fields of these entries are read.
        y1 = DssSty(0).y1 'le y du point de départ
        dx = x1 * A4
        dy = y1 * -A4
        x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
        y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
        Dim point0 As New PointF(x5, y5)

        x2 = DssSty(1).x1 'le x du point d'arrivée
        y2 = DssSty(1).y1 'le y....
        dx = x2 * A4
        dy = y2 * -A4
        x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
        y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY

        Dim point1 As New PointF(x5, y5)
        g.DrawLine(StyloVertFin, point0, point1)
        x1 = DssSty(2).x1 'le x du point de départ
        y1 = DssSty(2).y1 'le y du point de départ
        dx = x1 * A4
        dy = y1 * -A4
        x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
        y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY

        ' The labels of entries 2 and 3 are placed at their start points and shifted 12 units
        ' left, drawn in the style's lime colour.
        g.DrawString(DssSty(2).Su, New Drawing.Font("Arial", 8), Brushes.Lime, x5 - 12, y5, Pf)

        x2 = DssSty(3).x1 'le x du point d'arrivée
        y2 = DssSty(3).y1 'le y....
        dx = x2 * A4
        dy = y2 * -A4
        x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
        y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY

        g.DrawString(DssSty(3).No, New Drawing.Font("Arial", 8), Brushes.Lime, x5 - 12, y5, Pf)

        '############################################################
        'Traçage de la projection du centre du style sur la table
        'Position de la projection du style sur la table.
        x1 = XSdC
        ' XSdC and YSdC go through the same transform as the plan, so the cross lines up with the
        ' printed lines.
        y1 = YSdC
        dx = x1 * A4
        dy = y1 * -A4
        x5 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
        y5 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY

        'Traçages du croix pour le style.
        Dim p1 As New PointF(x5 - 8, y5)
        ' A cross 16 units wide and high, fixed in page units, so its size does not follow A4.
        Dim p2 As New PointF(x5 + 8, y5)
        Dim p3 As New PointF(x5, y5 - 8)
        Dim p4 As New PointF(x5, y5 + 8)
        g.DrawLine(StyloNoir, p1, p2)
        g.DrawLine(StyloNoir, p3, p4)
        g.DrawString("SD", New Drawing.Font("Arial", 8), Brushes.Black, x5, y5, Pf)
        '############################################################
        'Les textes qui indiquent la saison des heures sidérales.
        'Point départ texte

        x1 = (DssTB(0).x1 + DssTB(3).x1) / 2 'le x du point de départ
        ' Midpoint of the start points of divisions 0 and 3. After the transform below, x1 and y1
        ' hold page coordinates rather than table values.
        y1 = (DssTB(0).y1 + DssTB(3).y1) / 2 'le y du point de départ
        dx = x1 * A4
        dy = y1 * -A4
        x1 = CSng(dx * Math.Cos(-Math.PI / 2) + dy * Math.Sin(-Math.PI / 2)) + RepereX
        y1 = CSng(-dx * Math.Sin(-Math.PI / 2) + dy * Math.Cos(-Math.PI / 2)) + RepereY
        ' All three notes share one anchor. If more than one option flag were True, they would
        ' overprint.
        If flagHSEpure1 = True Then
            Dim Lg As Integer = Len("Heures sidérales: hiver et printemps.")
            ' Each string starts 3 page units per character above the anchor, so a longer note
            ' begins higher. Example: 36 characters start 108 units up.
            g.DrawString("Heures sidérales: hiver et printemps.", New Drawing.Font("Arial", 8), Brushes.DodgerBlue, x1 - HauteurPolice * 1.5, y1 - Lg * 3, Pf)
        End If
        If flagHSEpure2 = True Then
            Dim Lg As Integer = Len("Heures sidérales: été et automne.")
            g.DrawString("Heures sidérales: été et automne.", New Drawing.Font("Arial", 8), Brushes.DodgerBlue, x1 - HauteurPolice * 1.5, y1 - Lg * 3, Pf)
        End If
        If flagHSEpure3 = True Then
            Dim Lg As Integer = Len("Heures sidérales: année complète.")
            g.DrawString("Heures sidérales: année complète.", New Drawing.Font("Arial", 8), Brushes.DodgerBlue, x1 - HauteurPolice * 1.5, y1 - Lg * 3, Pf)
        End If

        'En bas à gauche de la boîte
        g.DrawString(lblTable.Text & "               " & lblDistances.Text, New Font("Arial", 8), System.Drawing.Brushes.Black, HauteurPolice + 3, HauteurPolice * 2, Pf)

        'Remet le focus dans PicturBox.
        picSidéralesInac.Focus()
        'Remet la forme en position supérieure si ril y  écrasement par une autre forme.
        BringToFront()
    End Sub
#End Region
#End Region
End Class
