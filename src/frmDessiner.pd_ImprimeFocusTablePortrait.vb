Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    '-------------- Impression Grand Format Portrait sans boite dialogue ---------------------
    Private Sub pd_ImprimeFocusTablePortrait(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)

        ' Every drawing call in this handler goes through g. The handler never sets
        ' ev.HasMorePages, which stays False, so the print job ends after this single page.
        Dim g As Graphics = ev.Graphics

        ' m is the loop index of most loops below. Inside the astronomical and legal-time blocks,
        ' m is also reused to hold the red component of a segment's pen colour; no code relies on
        ' its value once a loop has ended.
        Dim m As Integer
        Dim largeurTexte As Single
        Dim px As Single
        Dim py As Single
        Dim pxc As Single
        Dim pyc As Single
        Dim px2 As Single
        Dim py2 As Single
        Dim pxH As Single
        Dim pyH As Single
        Dim longueurHr As Integer
        Dim DécalP As Single
        Dim i, j As Integer
        Dim ppN As Integer
        Dim indexColor As Integer
        ' FormatPapier receives the sheet width and Décal the sheet height, both in the hundredths
        ' of an inch that PaperSize reports. Every scale and centring value below is derived from
        ' these two numbers.
        Dim FormatPapier As Single
        Dim Décal As Single
        ' ------------------ format portrait a4  -----------------

        Dim pbleu01 As New Pen(Color.FromArgb(0, 0, 255), Width:=1)
        ' The seven north pens form a ramp from 0,0,255 through light blues and greens to
        ' 255,166,56 and 255,0,0. In colour mode, colour index 2 to 8 of a TabDec point picks them
        ' in that order, and the seven curves A to G of circle mode use them one each.
        Dim pbleu02 As New Pen(Color.FromArgb(59, 175, 255), Width:=1)
        Dim pbleu03 As New Pen(Color.FromArgb(116, 255, 226), Width:=1)
        Dim pvert01 As New Pen(Color.FromArgb(168, 255, 173), Width:=1)
        Dim pvert02 As New Pen(Color.FromArgb(225, 255, 114), Width:=1)
        Dim pvert03 As New Pen(Color.FromArgb(255, 166, 56), Width:=1)
        Dim ppain As New Pen(Color.FromArgb(255, 0, 0), Width:=1)

        ' The north brushes repeat the seven pen colours, so a filled disc and its outline for the
        ' same colour index match.
        Dim SBbleu01 As New SolidBrush(Color.FromArgb(0, 0, 255))
        Dim Sbbleu02 As New SolidBrush(Color.FromArgb(59, 175, 255))
        Dim Sbbleu03 As New SolidBrush(Color.FromArgb(116, 255, 226))
        Dim Sbvert01 As New SolidBrush(Color.FromArgb(168, 255, 173))
        Dim Sbvert02 As New SolidBrush(Color.FromArgb(225, 255, 114))
        Dim Sbvert03 As New SolidBrush(Color.FromArgb(255, 166, 56))
        Dim Sbpain As New SolidBrush(Color.FromArgb(255, 0, 0))

        ' ------------------ format portrait a4 sud -----------------

        Dim SUDpbleu01 As New Pen(Color.FromArgb(255, 0, 0), Width:=1)
        ' Each south pen is its north counterpart with red and blue swapped, for example
        ' 59,175,255 becomes 255,175,59. The south ramp therefore runs from red to blue, and
        ' southern outlines and curves pick these pens by the same index as in the north.
        Dim SUDpbleu02 As New Pen(Color.FromArgb(255, 175, 59), Width:=1)
        Dim SUDpbleu03 As New Pen(Color.FromArgb(226, 255, 116), Width:=1)
        Dim SUDpvert01 As New Pen(Color.FromArgb(173, 255, 168), Width:=1)
        Dim SUDpvert02 As New Pen(Color.FromArgb(114, 255, 225), Width:=1)
        Dim SUDpvert03 As New Pen(Color.FromArgb(56, 166, 255), Width:=1)
        Dim SUDppain As New Pen(Color.FromArgb(0, 0, 255), Width:=1)

        ' Unlike the south pens, these brushes carry exactly the north colours. The fill loop gets
        ' a reversed ramp by taking them in reverse order: index 2 uses SUDSbpain and index 8 uses
        ' SUDSBbleu01.
        Dim SUDSBbleu01 As New SolidBrush(Color.FromArgb(0, 0, 255))
        Dim SUDSbbleu02 As New SolidBrush(Color.FromArgb(59, 175, 255))
        Dim SUDSbbleu03 As New SolidBrush(Color.FromArgb(116, 255, 226))
        Dim SUDSbvert01 As New SolidBrush(Color.FromArgb(168, 255, 173))
        Dim SUDSbvert02 As New SolidBrush(Color.FromArgb(225, 255, 114))
        Dim SUDSbvert03 As New SolidBrush(Color.FromArgb(255, 166, 56))
        Dim SUDSbpain As New SolidBrush(Color.FromArgb(255, 0, 0))

        ' récup largeur papier format portrait
        FormatPapier = ev.PageSettings.PaperSize.Width

        ' récup hauteur papier format portrait
        Décal = ev.PageSettings.PaperSize.Height

        ''  hauteur de ligne du texte
        Dim policeTexte As New Font("Arial", 8)
        ' Despite its name, largeurTexte is the line height of Arial 8 measured on this page's
        ' Graphics, in the page's units. It is the step for the header lines, the footer position,
        ' the left shift of the whole table and several label offsets.
        largeurTexte = policeTexte.GetHeight(g)


        ' largeur table / hauteur table
        Dim FormatTable As Single = (LargeurTable / HauteurTable)

        ' format page
        Dim FormatPage As Single = (FormatPapier / Décal)

        ' coef
        Dim coef As Single = 3 / ((Décal / FormatPapier) - 1)

        ' décimètre
        Dim décim As Single = Décal / FormatPapier / HauteurTable


        ' On a portrait sheet only one of the first two branches applies. FormatPage is below 1
        ' there, so a FormatTable at or under FormatPage is also under 1, and any larger ratio
        ' goes to the second branch. If neither branch matches, A4 keeps whatever value it already
        ' held, because it is not a local of this method.
        If FormatTable <= 1 And FormatTable <= FormatPage Then
            ' The table height plus one fifth of it is stretched to fill the sheet height.
            ' Example: Décal 1169 and HauteurTable 100 give A4 = 1169 / 120 ≈ 9.74 page units per
            ' table unit, which leaves a vertical margin of about one sixth of the page.
            A4 = Décal / (HauteurTable + (HauteurTable / 5))
            ' The table's horizontal midpoint (maxX + minX) / 2 is mapped to the page's horizontal
            ' centre, and then everything moves left by one text height. Check: midX * A4 + pxc =
            ' FormatPapier / 2 - largeurTexte.
            pxc = ((FormatPapier / 2) - ((maxX + minX) / 2) * A4) - largeurTexte
            ' The y offset is added rather than subtracted because table y is later multiplied by
            ' -A4. The vertical midpoint then lands exactly on Décal / 2, and a larger table y
            ' moves up the page.
            pyc = (Décal / 2) + ((maxY + minY) / 2) * A4
        End If

        If FormatTable > FormatPage Then
            ' When the table is relatively wider than the sheet, ici replaces the fixed divisor 5.
            ' coef is 3 / (Décal / FormatPapier - 1), and décim is that height-to-width ratio
            ' divided by HauteurTable. Example with a sheet of 827 by 1169 and a table of 40 by
            ' 50: coef ≈ 7.26, LargeurTable * décim ≈ 1.13, so ici ≈ 5 - 0.13 * 7.26 ≈ 4.05. On a
            ' square sheet the divisor of coef is zero and coef becomes infinite.
            Dim ici As Single = 5 - ((LargeurTable * décim) - 1) * coef
            ' Continuing the example, A4 = 1169 / (50 + 50 / 4.05) ≈ 18.75. The first branch would
            ' give 1169 / 60 ≈ 19.48, so here the margin widens as the table gets wider relative
            ' to its height.
            A4 = Décal / (HauteurTable + (HauteurTable / ici))
            pxc = ((FormatPapier / 2) - ((maxX + minX) / 2) * A4) - largeurTexte
            pyc = (Décal / 2) + ((maxY + minY) / 2) * A4
        End If

        ' Sheet turned a quarter turn by pd_ImprimeFocusTablePaysage: the scale of the landscape prints.
        If FormatPage > 1 Then
            ÉchellePaysage(FormatPapier, Décal)
            ' pxc and pyc are recomputed with the same formulas because they depend on A4, which
            ' may differ after ÉchellePaysage. This block runs after the first two, so its result
            ' is the one kept whenever FormatPage exceeds 1.
            pxc = ((FormatPapier / 2) - ((maxX + minX) / 2) * A4) - largeurTexte
            pyc = (Décal / 2) + ((maxY + minY) / 2) * A4
        End If

        '''''''''''''' initialisation Pen gris avant-plan
        Dim pgris5 As New Pen(Color.Gray, 0.5)
        Dim pgris10 As New Pen(Color.Gray, 1)
        ''''''''''''''' initialisation Pen noir avant-plan
        Dim pn5 As New Pen(Color.Black, 0.5)
        Dim pn10 As New Pen(Color.Black, 1)
        Dim pn25 As New Pen(Color.Black, 2.5)

        '''''''''''' initialisation Pen Orange  
        Dim porange As New Pen(Color.Orange, 0.5)

        'Pen Rouge
        Dim pRouge05 As New Pen(Color.Red, 0.5)
        Dim pRouge10 As New Pen(Color.Red, 1)

        'Pen Vert
        Dim pvert As New Pen(Color.Lime, 1)

        '''''''''''  initialisation Pen bleu  
        Dim pbleuDarn05 As New Pen(Color.DodgerBlue, 0.5)
        Dim pbleuDarn10 As New Pen(Color.DodgerBlue, 1)

        '''' initialisation Pen Claret  
        Dim pclaret05 As New Pen(Color.Turquoise, 0.5)

        '''''''''''' initialisation Pen Fuchsia
        Dim pFuchsia As New Pen(Color.Magenta, 0.5)

        '' Brush Rouge
        Dim pinceauRouge As New SolidBrush(Color.Red)

        '' Brush Noir 
        Dim pinceauNoir As New SolidBrush(Color.Black)

        ''   Brush DarnBleu 
        Dim pinceauBleu As New SolidBrush(Color.DodgerBlue)

        ' The header starts two text heights from the left edge, with one line per text height
        ' from the top: place name, then latitude, longitude and declination, then the style. The
        ' hour mode follows on the fourth line. A new Font object is built for each call.
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, largeurTexte * 2, largeurTexte)
        g.DrawString(Me.lblLatitude.Text & "     " & Me.lblLongitude.Text & "     " & Me.lblDéclinaison.Text _
        , New Font("Arial", 8), Brushes.Black, largeurTexte * 2, largeurTexte * 2)
        g.DrawString(Me.lblStyle.Text, New Font("Arial", 8), Brushes.Black, largeurTexte * 2, largeurTexte * 3)

        ' Both hour options write to the same fourth header line; if neither is checked, that line
        ' stays empty.
        If frmParamCadran.optHeureLocale.Checked Then g.DrawString("Heure solaire locale." _
        , New Font("Arial", 8), Brushes.DodgerBlue, largeurTexte * 2, largeurTexte * 4)

        If frmParamCadran.optHeureGreenwich.Checked Then g.DrawString("Heure solaire de Greenwich." _
        , New Font("Arial", 8), Brushes.DodgerBlue, largeurTexte * 2, largeurTexte * 4)

        ' The footer holding the table and distance labels sits three text heights above the
        ' bottom edge given by Décal, whatever the table's scale.
        g.DrawString(Me.lblTable.Text & "               " & Me.lblDistances.Text, New Font("Arial", 8), Brushes.Black, largeurTexte * 2, Décal - largeurTexte * 3)

        ''''   TABLE A4 ======================================

        '''''''''''''''  dessine construction du rapporteur  '''''''''''''''''''''''''''''''''''''''''

        If flagBaRapporteur = False Then
            ' When flagBaRapporteur is False, the protractor construction is drawn as one thin
            ' gray line per DRap entry, from index 0 to upDRap inclusive.
            For m = 0 To upDRap
                px = DRap(m).x1
                py = DRap(m).y1
                ' Every table point below goes through the same mapping: page x = x * A4 + pxc and
                ' page y = -y * A4 + pyc. This turns the table's upward y axis into the page's
                ' downward one. With A4 = 10, pxc = 300 and pyc = 500, table point (4, 6) lands at
                ' (340, 440).
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                Dim pText1 As New PointF(px, py)  ' Text

                px2 = DRap(m).x2
                py2 = DRap(m).y2
                px2 = (px2 * A4) + pxc
                py2 = (py2 * -A4) + pyc
                Dim pText2 As New PointF(px2, py2)  ' Text

                g.DrawLine(pgris5, pText1, pText2)
            Next
        End If
        ''  '' dessine méridien forme ligne 
        If flagBaMéridien = False Then

            ' The meridian is a vertical segment at table x xCe. It spans the y range of the first
            ' DssTabH entry, from its y2 end to its y1 end.
            px = xCe
            py = DssTabH(1).y2
            px = (px * A4) + pxc
            py = (py * -A4) + pyc

            Dim pMerText1 As New PointF(px, py)  ' Text

            px2 = xCe
            py2 = DssTabH(1).y1
            px2 = (px2 * A4) + pxc
            py2 = (py2 * -A4) + pyc

            Dim pMerText2 As New PointF(px2, py2)  ' Text

            g.DrawLine(pbleuDarn05, pMerText1, pMerText2)
            ' The M is drawn 6 units left of the y1 end and two text heights above it, so it sits
            ' just over that end of the line.
            g.DrawString("M", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(px2 - 6, py2 - largeurTexte * 2))

        End If


        ''''''''''''''   DESSINE les éléments du cadran table csv  ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        '' DESSINE Les points sans pastilles
        If flagBaCercles = False Then
            ' This pass draws only the outlines of the TabDec points, and only when flagBaCercles
            ' is False; circle mode further down draws joined curves instead.
            For m = 0 To upTabDec

                px = TabDec(m).X
                py = TabDec(m).Y
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                ' Width and height are both R * A4, so each mark is a circle whose diameter is the
                ' point's R at table scale. Example: R = 0.5 and A4 = 10 give a circle 5 units
                ' across.
                pxH = TabDec(m).R * A4
                pyH = TabDec(m).R * A4
                indexColor = TabDec(m).D
                ' The mapped point is the rectangle's top-left corner, not its centre, so each
                ' circle extends to the right of and below that point.
                Dim RectF As New RectangleF(px, py, pxH, pyH)


                ' Without the colour option, the outline is red for plain hour marks and black as
                ' soon as temporary, Babylonian or Italian hours are shown. The two conditions are
                ' complements, so exactly one of them applies.
                If flagColorVar = False Then

                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        g.DrawEllipse(pRouge05, RectF)
                    End If

                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawEllipse(pn5, RectF)
                    End If

                End If
                ' In colour mode the pen follows the point's D value: values 2 to 8 each select
                ' one colour, and any other value draws nothing for that point.
                If flagColorVar = True Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        ' The two hemisphere flags are tested independently. If both were True,
                        ' the same circle would be outlined twice, with the south pen last.
                        If FlagHemiNord = True Then
                            If indexColor = 2 Then g.DrawEllipse(pbleu01, RectF)
                            If indexColor = 3 Then g.DrawEllipse(pbleu02, RectF)
                            If indexColor = 4 Then g.DrawEllipse(pbleu03, RectF)
                            If indexColor = 5 Then g.DrawEllipse(pvert01, RectF)
                            If indexColor = 6 Then g.DrawEllipse(pvert02, RectF)
                            If indexColor = 7 Then g.DrawEllipse(pvert03, RectF)
                            If indexColor = 8 Then g.DrawEllipse(ppain, RectF)
                        End If

                        If FlagHemiSud = True Then
                            If indexColor = 2 Then g.DrawEllipse(SUDpbleu01, RectF)
                            If indexColor = 3 Then g.DrawEllipse(SUDpbleu02, RectF)
                            If indexColor = 4 Then g.DrawEllipse(SUDpbleu03, RectF)
                            If indexColor = 5 Then g.DrawEllipse(SUDpvert01, RectF)
                            If indexColor = 6 Then g.DrawEllipse(SUDpvert02, RectF)
                            If indexColor = 7 Then g.DrawEllipse(SUDpvert03, RectF)
                            If indexColor = 8 Then g.DrawEllipse(SUDppain, RectF)
                        End If

                    End If

                    ' Showing any of the three special hour systems overrides the colour ramp with
                    ' thin black outlines, just as in non-colour mode.
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawEllipse(pn5, RectF)
                    End If

                End If

            Next
        End If

        '' DESSINE Les pastilles
        If flagPastilles = True Then
            ' This pass does not depend on flagBaCercles. Discs are filled over the same
            ' rectangles used for the outlines, so when both passes run, each disc covers the
            ' inside of its outline.
            For m = 0 To upTabDec

                px = TabDec(m).X
                py = TabDec(m).Y
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                pxH = TabDec(m).R * A4
                pyH = TabDec(m).R * A4
                indexColor = TabDec(m).D

                If flagColorVar = False Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then

                        ' FillEllipse uses the same top-left position and the same R * A4 size as
                        ' the outline pass, so fills and outlines coincide.
                        g.FillEllipse(pinceauRouge, px, py, pxH, pyH)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.FillEllipse(pinceauNoir, px, py, pxH, pyH)
                    End If
                End If
                If flagColorVar = True Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        If FlagHemiNord = True Then
                            If indexColor = 2 Then g.FillEllipse(SBbleu01, px, py, pxH, pyH)
                            If indexColor = 3 Then g.FillEllipse(Sbbleu02, px, py, pxH, pyH)
                            If indexColor = 4 Then g.FillEllipse(Sbbleu03, px, py, pxH, pyH)
                            If indexColor = 5 Then g.FillEllipse(Sbvert01, px, py, pxH, pyH)
                            If indexColor = 6 Then g.FillEllipse(Sbvert02, px, py, pxH, pyH)
                            If indexColor = 7 Then g.FillEllipse(Sbvert03, px, py, pxH, pyH)
                            If indexColor = 8 Then g.FillEllipse(Sbpain, px, py, pxH, pyH)
                        End If
                        ' In the south the colour index walks the brushes backwards: 2 takes
                        ' 255,0,0 and 8 takes 0,0,255. Each index therefore gets a fill close to
                        ' the colour the south pens give its outline.
                        If FlagHemiSud = True Then
                            If indexColor = 2 Then g.FillEllipse(SUDSbpain, px, py, pxH, pyH)
                            If indexColor = 3 Then g.FillEllipse(SUDSbvert03, px, py, pxH, pyH)
                            If indexColor = 4 Then g.FillEllipse(SUDSbvert02, px, py, pxH, pyH)
                            If indexColor = 5 Then g.FillEllipse(SUDSbvert01, px, py, pxH, pyH)
                            If indexColor = 6 Then g.FillEllipse(SUDSbbleu03, px, py, pxH, pyH)
                            If indexColor = 7 Then g.FillEllipse(SUDSbbleu02, px, py, pxH, pyH)
                            If indexColor = 8 Then g.FillEllipse(SUDSBbleu01, px, py, pxH, pyH)
                        End If

                    End If
                    ' As with the outlines, any of the three special hour systems turns every disc
                    ' black.
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.FillEllipse(pinceauNoir, px, py, pxH, pyH)
                    End If
                End If
            Next
        End If

        ' In circle mode each of the seven curves A to G is drawn as a polyline joining
        ' consecutive stored points. Their second-range copies may follow below.
        If flagBaCercles = True Then


            ' Each step joins point m - 1 to point m, so the last point joined is upTAtab - 1.
            ' With upTAtab at 1 or less, the loop body never runs.
            For m = 1 To upTAtab - 1

                px = TAtab(m - 1).X
                py = TAtab(m - 1).Y
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                px2 = TAtab(m).X
                py2 = TAtab(m).Y
                px2 = px2 * A4 + pxc
                py2 = py2 * -A4 + pyc
                Dim p1 As New PointF(px, py)  ' Text
                Dim pC As New PointF(px2, py2)  ' Text

                ' The pen choice follows the point rules. Without colour it is red or black; with
                ' any special hour system it is black; otherwise each curve and hemisphere has one
                ' fixed colour, and curve A takes the first pen of the ramp.
                If flagColorVar = False Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        g.DrawLine(pRouge05, p1, pC)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawLine(pn5, p1, pC)
                    End If
                End If
                If flagColorVar = True Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        If FlagHemiNord = True Then g.DrawLine(pbleu01, p1, pC)
                        If FlagHemiSud = True Then g.DrawLine(SUDpbleu01, p1, pC)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawLine(pn5, p1, pC)
                    End If
                End If

            Next

            ' Curve B follows the same rules and takes the second ramp colour in colour mode.
            For m = 1 To upTBtab - 1

                px = TBtab(m - 1).X
                py = TBtab(m - 1).Y
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                px2 = TBtab(m).X
                py2 = TBtab(m).Y
                px2 = px2 * A4 + pxc
                py2 = py2 * -A4 + pyc
                Dim p1 As New PointF(px, py)  ' Text
                Dim pC As New PointF(px2, py2)  ' Text

                If flagColorVar = False Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        g.DrawLine(pRouge05, p1, pC)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawLine(pn5, p1, pC)
                    End If
                End If
                If flagColorVar = True Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        If FlagHemiNord = True Then g.DrawLine(pbleu02, p1, pC)
                        If FlagHemiSud = True Then g.DrawLine(SUDpbleu02, p1, pC)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawLine(pn5, p1, pC)
                    End If
                End If
            Next

            ' Curve C takes the third ramp colour.
            For m = 1 To upTCtab - 1

                px = TCtab(m - 1).X
                py = TCtab(m - 1).Y
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                px2 = TCtab(m).X
                py2 = TCtab(m).Y
                px2 = px2 * A4 + pxc
                py2 = py2 * -A4 + pyc
                Dim p1 As New PointF(px, py)  ' Text
                Dim pC As New PointF(px2, py2)  ' Text

                If flagColorVar = False Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        g.DrawLine(pRouge05, p1, pC)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawLine(pn5, p1, pC)
                    End If
                End If
                If flagColorVar = True Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        If FlagHemiNord = True Then g.DrawLine(pbleu03, p1, pC)
                        If FlagHemiSud = True Then g.DrawLine(SUDpbleu03, p1, pC)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawLine(pn5, p1, pC)
                    End If
                End If

            Next

            ' Curve D takes the fourth ramp colour, the first of the green-named pens.
            For m = 1 To upTDtab - 1

                px = TDtab(m - 1).X
                py = TDtab(m - 1).Y
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                px2 = TDtab(m).X
                py2 = TDtab(m).Y
                px2 = px2 * A4 + pxc
                py2 = py2 * -A4 + pyc
                Dim p1 As New PointF(px, py)  ' Text
                Dim pC As New PointF(px2, py2)  ' Text

                If flagColorVar = False Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        g.DrawLine(pRouge05, p1, pC)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawLine(pn5, p1, pC)
                    End If
                End If
                If flagColorVar = True Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        If FlagHemiNord = True Then g.DrawLine(pvert01, p1, pC)
                        If FlagHemiSud = True Then g.DrawLine(SUDpvert01, p1, pC)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawLine(pn5, p1, pC)
                    End If
                End If
            Next

            ' Curve E takes the fifth ramp colour.
            For m = 1 To upTEtab - 1

                px = TEtab(m - 1).X
                py = TEtab(m - 1).Y
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                px2 = TEtab(m).X
                py2 = TEtab(m).Y
                px2 = px2 * A4 + pxc
                py2 = py2 * -A4 + pyc
                Dim p1 As New PointF(px, py)  ' Text
                Dim pC As New PointF(px2, py2)  ' Text

                If flagColorVar = False Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        g.DrawLine(pRouge05, p1, pC)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawLine(pn5, p1, pC)
                    End If
                End If
                If flagColorVar = True Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        If FlagHemiNord = True Then g.DrawLine(pvert02, p1, pC)
                        If FlagHemiSud = True Then g.DrawLine(SUDpvert02, p1, pC)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawLine(pn5, p1, pC)
                    End If
                End If

            Next

            ' Curve F takes the sixth ramp colour, orange in the north.
            For m = 1 To upTFtab - 1

                px = TFtab(m - 1).X
                py = TFtab(m - 1).Y
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                px2 = TFtab(m).X
                py2 = TFtab(m).Y
                px2 = px2 * A4 + pxc
                py2 = py2 * -A4 + pyc
                Dim p1 As New PointF(px, py)  ' Text
                Dim pC As New PointF(px2, py2)  ' Text

                If flagColorVar = False Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        g.DrawLine(pRouge05, p1, pC)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawLine(pn5, p1, pC)
                    End If
                End If
                If flagColorVar = True Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        If FlagHemiNord = True Then g.DrawLine(pvert03, p1, pC)
                        If FlagHemiSud = True Then g.DrawLine(SUDpvert03, p1, pC)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawLine(pn5, p1, pC)
                    End If
                End If

            Next

            ' Curve G closes the set with the last ramp colour: red in the north and blue in the
            ' south.
            For m = 1 To upTGtab - 1

                px = TGtab(m - 1).X
                py = TGtab(m - 1).Y
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                px2 = TGtab(m).X
                py2 = TGtab(m).Y
                px2 = px2 * A4 + pxc
                py2 = py2 * -A4 + pyc
                Dim p1 As New PointF(px, py)  ' Text
                Dim pC As New PointF(px2, py2)  ' Text

                If flagColorVar = False Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        g.DrawLine(pRouge05, p1, pC)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawLine(pn5, p1, pC)
                    End If
                End If
                If flagColorVar = True Then
                    If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                        If FlagHemiNord = True Then g.DrawLine(ppain, p1, pC)
                        If FlagHemiSud = True Then g.DrawLine(SUDppain, p1, pC)
                    End If
                    If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                        g.DrawLine(pn5, p1, pC)
                    End If
                End If
            Next

            ''''''''''''''''''''' voir les coordonnées Hiver-  Calculer Tangentes  2°Plage


            If flag2plagesOK = True Or flagSeptentrional = True Or flagAustral = True Then
                ' The second-range curves A2 to G2 are drawn only when flag2plagesOK,
                ' flagSeptentrional or flagAustral is set. They reuse the first range's colour for
                ' each letter, so matching curves of both ranges look the same.
                For m = 1 To upTA2tab - 1

                    px = TA2tab(m - 1).X
                    py = TA2tab(m - 1).Y
                    px = (px * A4) + pxc
                    py = (py * -A4) + pyc
                    px2 = TA2tab(m).X
                    py2 = TA2tab(m).Y
                    px2 = px2 * A4 + pxc
                    py2 = py2 * -A4 + pyc
                    Dim p1 As New PointF(px, py)  ' Text
                    Dim pC As New PointF(px2, py2)  ' Text

                    If flagColorVar = False Then
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            g.DrawLine(pRouge05, p1, pC)
                        End If
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawLine(pn5, p1, pC)
                        End If
                    End If
                    If flagColorVar = True Then
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If FlagHemiNord = True Then g.DrawLine(pbleu01, p1, pC)
                            If FlagHemiSud = True Then g.DrawLine(SUDpbleu01, p1, pC)

                        End If
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawLine(pn5, p1, pC)
                        End If
                    End If

                Next

                ' B2 pairs with B: second ramp colour, same pen rules.
                For m = 1 To upTB2tab - 1

                    px = TB2tab(m - 1).X
                    py = TB2tab(m - 1).Y
                    px = (px * A4) + pxc
                    py = (py * -A4) + pyc
                    px2 = TB2tab(m).X
                    py2 = TB2tab(m).Y
                    px2 = px2 * A4 + pxc
                    py2 = py2 * -A4 + pyc
                    Dim p1 As New PointF(px, py)  ' Text
                    Dim pC As New PointF(px2, py2)  ' Text

                    If flagColorVar = False Then
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            g.DrawLine(pRouge05, p1, pC)
                        End If
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawLine(pn5, p1, pC)
                        End If
                    End If
                    If flagColorVar = True Then
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If FlagHemiNord = True Then g.DrawLine(pbleu02, p1, pC)
                            If FlagHemiSud = True Then g.DrawLine(SUDpbleu02, p1, pC)

                        End If
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawLine(pn5, p1, pC)
                        End If
                    End If
                Next

                ' C2 pairs with C: third ramp colour.
                For m = 1 To upTC2tab - 1

                    px = TC2tab(m - 1).X
                    py = TC2tab(m - 1).Y
                    px = (px * A4) + pxc
                    py = (py * -A4) + pyc
                    px2 = TC2tab(m).X
                    py2 = TC2tab(m).Y
                    px2 = px2 * A4 + pxc
                    py2 = py2 * -A4 + pyc
                    Dim p1 As New PointF(px, py)  ' Text
                    Dim pC As New PointF(px2, py2)  ' Text

                    If flagColorVar = False Then
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            g.DrawLine(pRouge05, p1, pC)
                        End If
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawLine(pn5, p1, pC)
                        End If
                    End If
                    If flagColorVar = True Then
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If FlagHemiNord = True Then g.DrawLine(pbleu03, p1, pC)
                            If FlagHemiSud = True Then g.DrawLine(SUDpbleu03, p1, pC)

                        End If
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawLine(pn5, p1, pC)
                        End If
                    End If
                Next

                ' D2 pairs with D: fourth ramp colour.
                For m = 1 To upTD2tab - 1

                    px = TD2tab(m - 1).X
                    py = TD2tab(m - 1).Y
                    px = (px * A4) + pxc
                    py = (py * -A4) + pyc
                    px2 = TD2tab(m).X
                    py2 = TD2tab(m).Y
                    px2 = px2 * A4 + pxc
                    py2 = py2 * -A4 + pyc
                    Dim p1 As New PointF(px, py)  ' Text
                    Dim pC As New PointF(px2, py2)  ' Text

                    If flagColorVar = False Then
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            g.DrawLine(pRouge05, p1, pC)
                        End If
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawLine(pn5, p1, pC)
                        End If
                    End If
                    If flagColorVar = True Then
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If FlagHemiNord = True Then g.DrawLine(pvert01, p1, pC)
                            If FlagHemiSud = True Then g.DrawLine(SUDpvert01, p1, pC)

                        End If
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawLine(pn5, p1, pC)
                        End If
                    End If
                Next

                ' E2 pairs with E: fifth ramp colour.
                For m = 1 To upTE2tab - 1

                    px = TE2tab(m - 1).X
                    py = TE2tab(m - 1).Y
                    px = (px * A4) + pxc
                    py = (py * -A4) + pyc
                    px2 = TE2tab(m).X
                    py2 = TE2tab(m).Y
                    px2 = px2 * A4 + pxc
                    py2 = py2 * -A4 + pyc
                    Dim p1 As New PointF(px, py)  ' Text
                    Dim pC As New PointF(px2, py2)  ' Text

                    If flagColorVar = False Then
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            g.DrawLine(pRouge05, p1, pC)
                        End If
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawLine(pn5, p1, pC)
                        End If
                    End If
                    If flagColorVar = True Then
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If FlagHemiNord = True Then g.DrawLine(pvert02, p1, pC)
                            If FlagHemiSud = True Then g.DrawLine(SUDpvert02, p1, pC)

                        End If
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawLine(pn5, p1, pC)
                        End If
                    End If
                Next

                ' F2 pairs with F: sixth ramp colour.
                For m = 1 To upTF2tab - 1

                    px = TF2tab(m - 1).X
                    py = TF2tab(m - 1).Y
                    px = (px * A4) + pxc
                    py = (py * -A4) + pyc
                    px2 = TF2tab(m).X
                    py2 = TF2tab(m).Y
                    px2 = px2 * A4 + pxc
                    py2 = py2 * -A4 + pyc
                    Dim p1 As New PointF(px, py)  ' Text
                    Dim pC As New PointF(px2, py2)  ' Text

                    If flagColorVar = False Then
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            g.DrawLine(pRouge05, p1, pC)
                        End If
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawLine(pn5, p1, pC)
                        End If
                    End If
                    If flagColorVar = True Then
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If FlagHemiNord = True Then g.DrawLine(pvert03, p1, pC)
                            If FlagHemiSud = True Then g.DrawLine(SUDpvert03, p1, pC)

                        End If
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawLine(pn5, p1, pC)
                        End If
                    End If
                Next

                ' G2 pairs with G and closes the second range with the last ramp colour.
                For m = 1 To upTG2tab - 1

                    px = TG2tab(m - 1).X
                    py = TG2tab(m - 1).Y
                    px = (px * A4) + pxc
                    py = (py * -A4) + pyc
                    px2 = TG2tab(m).X
                    py2 = TG2tab(m).Y
                    px2 = px2 * A4 + pxc
                    py2 = py2 * -A4 + pyc
                    Dim p1 As New PointF(px, py)  ' Text
                    Dim pC As New PointF(px2, py2)  ' Text

                    If flagColorVar = False Then
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            g.DrawLine(pRouge05, p1, pC)
                        End If
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawLine(pn5, p1, pC)
                        End If
                    End If
                    If flagColorVar = True Then
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If FlagHemiNord = True Then g.DrawLine(ppain, p1, pC)
                            If FlagHemiSud = True Then g.DrawLine(SUDppain, p1, pC)

                        End If
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then
                            g.DrawLine(pn5, p1, pC)
                        End If
                    End If
                Next
            End If
        End If

        ''''   '''''''''''''''''   dessine les heures  et méridien forme ligne ''''''''''''''''''''''''''''
        For m = 0 To upTabHeure

            ' The label's left shift grows by 7 units per character of TabHeure's text, so "12"
            ' gives DécalP = -14. The text actually drawn comes from HeureXY at the same index, so
            ' the two arrays are read in step.
            longueurHr = Len(TabHeure(m).Heure)
            DécalP = -7 * longueurHr
            px = TabHeure(m).x1
            py = TabHeure(m).y1
            px = (px * A4) + pxc
            py = (py * -A4) + pyc
            px2 = TabHeure(m).x2
            py2 = TabHeure(m).y2
            px2 = (px2 * A4) + pxc
            py2 = (py2 * -A4) + pyc
            ' HrX and HrY are not locals, so the mapped label position of the last hour stays in
            ' them after printing.
            HrX = TabHeure(m).x3
            HrY = TabHeure(m).y3
            HrX = (HrX * A4) + pxc
            HrY = (HrY * -A4) + pyc

            Dim HrText1 As New PointF(px, py)  ' Text
            Dim HrText2 As New PointF(px2, py2)  ' Text

            ' Each hour line is drawn with the 1-unit black pen from point 1 to point 2; its label
            ' is placed using the third point (x3, y3).
            g.DrawLine(pn10, HrText1, HrText2)   'dessine la droite Horaire

            ' An hour labelled exactly "0" is drawn in white, so it does not show on white paper;
            ' every other label is black. The two tests are complementary, so each label is drawn
            ' once.
            If HeureXY(m).Heure = "0" Then
                g.DrawString(HeureXY(m).Heure, New Font("Arial", 12), Brushes.White _
                            , New PointF(HrX + DécalP, HrY))
            End If
            If HeureXY(m).Heure <> "0" Then
                g.DrawString(HeureXY(m).Heure, New Font("Arial", 12), Brushes.Black _
                            , New PointF(HrX + DécalP, HrY))
            End If

        Next

        '''''''''''''' affiche le tracé du Méridien Moyenne Heure  table   ''''''''''''''''
        If flagMéridienneTMFait = True And FlagEffacerMéridienneTM = False Then

            ' Segments join entry m to entry m + 1 for m from 1 to upTabMHP - 1, so entry 0 is
            ' never used and the last entry reached is upTabMHP. A zero Y at either end skips the
            ' segment, which splits the curve into separate pieces.
            For m = 1 To upTabMHP - 1
                If TabMHP(m).Y <> 0 And TabMHP(m + 1).Y <> 0 Then

                    ' Each segment takes its colour from the start entry's R, V and B fields, and
                    ' a new Pen is built for every segment. Color.FromArgb throws
                    ' ArgumentException if any of the three lies outside 0 to 255.
                    i = TabMHP(m).R
                    j = TabMHP(m).V
                    indexColor = TabMHP(m).B
                    Dim pMéridHP As New Pen(Color.FromArgb(i, j, indexColor), 1.5)
                    px = TabMHP(m).X
                    py = TabMHP(m).Y
                    px = (px * A4) + pxc
                    py = (py * -A4) + pyc
                    px2 = TabMHP(m + 1).X
                    py2 = TabMHP(m + 1).Y
                    px2 = (px2 * A4) + pxc
                    py2 = (py2 * -A4) + pyc
                    Dim p1 As New PointF(px, py)  ' Marque
                    Dim p2 As New PointF(px2, py2) ' Marque
                    g.DrawLine(pMéridHP, p1, p2)

                End If
            Next

            ' The EA curve follows the same skip and colour rules as the HP curve above.
            For m = 1 To upTabMEA - 1
                If TabMEA(m).Y <> 0 And TabMEA(m + 1).Y <> 0 Then

                    i = TabMEA(m).R
                    j = TabMEA(m).V
                    indexColor = TabMEA(m).B
                    Dim pMéridEA As New Pen(Color.FromArgb(i, j, indexColor), 1.5)
                    px = TabMEA(m).X
                    py = TabMEA(m).Y
                    px = (px * A4) + pxc
                    py = (py * -A4) + pyc
                    px2 = TabMEA(m + 1).X
                    py2 = TabMEA(m + 1).Y
                    px2 = (px2 * A4) + pxc
                    py2 = (py2 * -A4) + pyc
                    Dim p1 As New PointF(px, py)  ' Marque
                    Dim p2 As New PointF(px2, py2) ' Marque
                    g.DrawLine(pMéridEA, p1, p2)
                End If
            Next
            ' In the north the two curves are closed into one loop. A blue segment joins the last
            ' TabMEA entry to the first TabMHP entry. When entry 182 of MHP and of MEA both have
            ' non-zero Y, a red segment also joins the first TabMEA entry to TabMHP entry 182.
            If FlagHemiNord = True Then
                ' cumul Monté avec la Descend
                Dim pMérd As New Pen(Color.FromArgb(0, 0, 255), Width:=1.5)
                px = TabMEA(upTabMEA).X
                py = TabMEA(upTabMEA).Y
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                px2 = TabMHP(1).X
                py2 = TabMHP(1).Y
                px2 = (px2 * A4) + pxc
                py2 = (py2 * -A4) + pyc
                Dim p1 As New PointF(px, py)  ' Marque
                Dim p2 As New PointF(px2, py2) ' Marque
                g.DrawLine(pMérd, p1, p2)
                If MHP(182).Y <> 0 And MEA(182).Y <> 0 Then
                    Dim ppMeri As New Pen(Color.FromArgb(255, 0, 0), Width:=1.5)
                    px = TabMEA(1).X
                    py = TabMEA(1).Y
                    px = (px * A4) + pxc
                    py = (py * -A4) + pyc
                    px2 = TabMHP(182).X
                    py2 = TabMHP(182).Y
                    px2 = (px2 * A4) + pxc
                    py2 = (py2 * -A4) + pyc
                    Dim p3 As New PointF(px, py)  ' Marque
                    Dim p4 As New PointF(px2, py2) ' Marque
                    g.DrawLine(ppMeri, p3, p4)
                End If
            End If
            ' In the south the closing segments swap roles and colours. A red segment runs from
            ' the first TabMEA entry to TabMHP entry upTabMHP - 1. A blue one runs from TabMEA
            ' entry upTabMEA - 1 to the first TabMHP entry, drawn only when MHP(182).Y and
            ' TabMEA(182).Y are non-zero.
            If FlagHemiSud = True Then
                ' cumul Descendant avec la montante sud
                Dim pMérdSud As New Pen(Color.FromArgb(255, 0, 0), Width:=1.5)
                px = TabMEA(1).X
                py = TabMEA(1).Y
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                px2 = TabMHP(upTabMHP - 1).X
                py2 = TabMHP(upTabMHP - 1).Y
                px2 = (px2 * A4) + pxc
                py2 = (py2 * -A4) + pyc
                Dim p1 As New PointF(px, py)  ' Marque
                Dim p2 As New PointF(px2, py2) ' Marque
                g.DrawLine(pMérdSud, p1, p2)
                If MHP(182).Y <> 0 And TabMEA(182).Y <> 0 Then
                    Dim pMerSud As New Pen(Color.FromArgb(0, 0, 255), Width:=1.5)
                    px = TabMEA(upTabMEA - 1).X
                    py = TabMEA(upTabMEA - 1).Y
                    px = (px * A4) + pxc
                    py = (py * -A4) + pyc
                    px2 = TabMHP(1).X
                    py2 = TabMHP(1).Y
                    px2 = (px2 * A4) + pxc
                    py2 = (py2 * -A4) + pyc
                    Dim p3 As New PointF(px, py)  ' Marque
                    Dim p4 As New PointF(px2, py2) ' Marque
                    g.DrawLine(pMerSud, p3, p4)
                End If
            End If

            '' dessine les cercles gradués du méridien
            Dim pcercles3 As New Pen(Color.Black, 1)
            ' For each graduation entry, from 0 to upTabDCMéri inclusive, the label D and a small
            ' black circle are placed at the entry's mapped position.
            For m = 0 To upTabDCMéri
                px2 = TabDCMéri(m).X
                py2 = TabDCMéri(m).Y
                px2 = (px2 * A4) + pxc
                py2 = (py2 * -A4) + pyc

                ' Points with positive table x get their label just to the right; points with
                ' negative x get it two text heights to the left. A point at exactly x = 0 gets
                ' its circle but no label.
                If TabDCMéri(m).X > 0 Then
                    g.DrawString(TabDCMéri(m).D, New Font("Arial", 8), Brushes.Gray, _
                        New PointF(px2 + largeurTexte * 0.05, py2))  'TRacés heures du méridien
                End If
                If TabDCMéri(m).X < 0 Then
                    g.DrawString(TabDCMéri(m).D, New Font("Arial", 8), Brushes.Gray, _
                        New PointF(px2 - largeurTexte * 2, py2))  'TRacés heures du méridien
                End If

                px = TabDCMéri(m).X
                py = TabDCMéri(m).Y
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                pxH = TabDCMéri(m).R
                pyH = TabDCMéri(m).R
                ' These circles are sized at half of R * A4, unlike the TabDec marks. R = 4 with
                ' A4 = 10 gives a circle 20 units across, again anchored at its top-left corner.
                pxH = (pxH * A4) / 2
                pyH = pxH
                Dim RectF As New RectangleF(px, py, pxH, pyH)
                g.DrawEllipse(pcercles3, RectF)
            Next

            ' Choosing Greenwich time sets flagBaMéridien to False before the test below. The flag
            ' is not local, so the change remains after this call unless other code sets it back.
            If frmParamCadran.optHeureGreenwich.Checked = True Then flagBaMéridien = False
            '' dessine méridien forme ligne
            If flagBaMéridien = False Then

                Dim pMer2 As New Pen(Color.DodgerBlue)

                ' This second meridian runs at table x dx, from YcadMax down to the y2 end of the
                ' fourth DssTabH entry. It uses a DodgerBlue pen of the default width 1.
                px = dx
                py = YcadMax
                px = (px * A4) + pxc
                py = (py * -A4) + pyc

                Dim pMerText1 As New PointF(px, py)  ' Text

                px2 = dx
                py2 = DssTabH(4).y2
                px2 = (px2 * A4) + pxc
                py2 = (py2 * -A4) + pyc


                Dim pMerText2 As New PointF(px2, py2)  ' Text
                g.DrawLine(pMer2, pMerText1, pMerText2)

                ' The label point is the same y2 end computed just above; the M is offset the same
                ' way as on the first meridian line.
                px2 = dx
                py2 = DssTabH(4).y2
                px2 = (px2 * A4) + pxc
                py2 = (py2 * -A4) + pyc
                g.DrawString("M", New Font("Arial", 8), Brushes.DodgerBlue, New PointF(px2 - 6, py2 - largeurTexte * 2))
            End If

        End If

        ''''''''''''''' TEMPORAIRES
        If flagHeuresTemporaires = True Then
            ' The product RécupLat * JP_RDD chooses the data source. At or below 58, straight
            ' segments come from TabTempo and labels from NumTabTempo; above 58, the TabHTL grid
            ' is used. The two tests are complementary, so exactly one source is drawn.
            If RécupLat * JP_RDD <= 58 Then
                ' Each TabTempo entry from 0 to upTabTempo is a complete segment with its own two
                ' endpoints, so no entry depends on its neighbours.
                For m = 0 To upTabTempo

                    px = TabTempo(m).x1
                    py = TabTempo(m).y1
                    px = (px * A4) + pxc
                    py = (py * -A4) + pyc
                    px2 = TabTempo(m).x2
                    py2 = TabTempo(m).y2
                    px2 = (px2 * A4) + pxc
                    py2 = (py2 * -A4) + pyc

                    Dim pTangHP As New PointF(px, py)  ' Text
                    Dim pTangEA As New PointF(px2, py2)  ' Text
                    g.DrawLine(porange, pTangHP, pTangEA)   'dessine la droite Ligne Tempo
                Next

                ' Each NumTabTempo label draws its H text with the text's top-left corner at the
                ' mapped x, y.
                For m = 0 To upNumTabTempo

                    px = NumTabTempo(m).x
                    py = NumTabTempo(m).y
                    px = (px * A4) + pxc
                    py = (py * -A4) + pyc
                    g.DrawString(NumTabTempo(m).H, New Font("Arial", 8), Brushes.Orange _
                        , New PointF(px, py))

                Next

            End If

            If RécupLat * JP_RDD > 58 Then

                ' TabHTL holds 13 rows, indexes 0 to 12, each a run of points along its columns.
                ' Under flagSud each row is drawn as segments from column j - 1 to column j,
                ' starting at column 0.
                If flagSud Then     ' heures sud
                    For i = 0 To 12
                        For j = 1 To 188
                            ' A row stops at its first column whose heure is Nothing. In Visual
                            ' Basic, comparing a String with Nothing by = is also True for an
                            ' empty string, so an empty heure ends the row as well.
                            If TabHTL(i, j).heure = Nothing Then Exit For
                            px = TabHTL(i, j - 1).x
                            py = TabHTL(i, j - 1).y
                            px = (px * A4) + pxc
                            py = (py * -A4) + pyc
                            px2 = TabHTL(i, j).x
                            py2 = TabHTL(i, j).y
                            px2 = (px2 * A4) + pxc
                            py2 = (py2 * -A4) + pyc

                            Dim pTangHP As New PointF(px, py)  ' Text
                            Dim pTangEA As New PointF(px2, py2)  ' Text
                            g.DrawLine(porange, pTangHP, pTangEA)   'dessine la droite Ligne Tempo
                        Next
                    Next
                End If

                ' Under flagMatinSoir the segments join column j to column j + 1. Gaps are skipped
                ' rather than ending the row, so one row can yield several separate pieces.
                If flagMatinSoir Then
                    For i = 0 To 12
                        For j = 1 To 187
                            If TabHTL(i, j).heure = Nothing Then Continue For
                            ' If x is a numeric field, comparing it with Nothing tests for zero,
                            ' so a next point at x = 0 is treated as absent.
                            If TabHTL(i, j + 1).x = Nothing Then Continue For
                            px = TabHTL(i, j).x
                            py = TabHTL(i, j).y
                            px = (px * A4) + pxc
                            py = (py * -A4) + pyc
                            px2 = TabHTL(i, j + 1).x
                            py2 = TabHTL(i, j + 1).y
                            px2 = (px2 * A4) + pxc
                            py2 = (py2 * -A4) + pyc


                            Dim pTangHP As New PointF(px, py)  ' Text
                            Dim pTangEA As New PointF(px2, py2)  ' Text
                            g.DrawLine(porange, pTangHP, pTangEA)   'dessine la droite Ligne Tempo

                        Next
                    Next
                End If
                ' The septentrional and austral case also joins j to j + 1, but it tests only the
                ' start point's heure; the end point is used as stored.
                If flagSeptentrional Or flagAustral Then
                    For i = 0 To 12
                        For j = 1 To 187
                            If TabHTL(i, j).heure = Nothing Then Continue For
                            px = TabHTL(i, j).x
                            py = TabHTL(i, j).y
                            px = (px * A4) + pxc
                            py = (py * -A4) + pyc
                            px2 = TabHTL(i, j + 1).x
                            py2 = TabHTL(i, j + 1).y
                            px2 = (px2 * A4) + pxc
                            py2 = (py2 * -A4) + pyc

                            Dim pTangHP As New PointF(px, py)  ' Text
                            Dim pTangEA As New PointF(px2, py2)  ' Text
                            g.DrawLine(porange, pTangHP, pTangEA)   'dessine la droite Ligne Heures

                        Next
                    Next
                End If
                ' Column 188 of each row holds the position of that row's main label, read from
                ' xN, yN rather than x, y. All 13 rows get this label whether or not they hold any
                ' points.
                For i = 0 To 12 '  noms des heures des pptes latitudes
                    px = TabHTL(i, 188).xN
                    py = TabHTL(i, 188).yN
                    px = (px * A4) + pxc
                    py = (py * -A4) + pyc
                    g.DrawString(TabHTL(i, 188).heure, New Font("Arial", 8), Brushes.Orange _
                        , New PointF(px, py))  'Tracés Heures tempo sud tropical

                    ' A further label goes at the last point of each run, meaning a column whose
                    ' heure is set while the next column's heure is empty. Example: with heure set
                    ' in columns 5 to 9 and empty at 10, the label is drawn at column 9's xN, yN.
                    For j = 1 To 187   '  noms des heures des hautes latitudes
                        If TabHTL(i, j).heure = Nothing Then Continue For
                        If TabHTL(i, j + 1).heure <> Nothing Then Continue For
                        px = TabHTL(i, j).xN
                        py = TabHTL(i, j).yN
                        px = (px * A4) + pxc
                        py = (py * -A4) + pyc
                        g.DrawString(TabHTL(i, j).heure, New Font("Arial", 8), Brushes.Orange _
                            , New PointF(px, py))

                    Next
                Next

            End If
        End If

        '''''''''''''''''''''' BABYLONIQUES ''''''''''''''''''''''''''''''''''
        If flagHeuresBabyloniques = True Then
            ' Babylonian hours are independent segments from TabBabylo entries 0 to upTabBabylo,
            ' drawn with the thin turquoise pen.
            For m = 0 To upTabBabylo

                ''   coordonnées dans le tableau
                px = TabBabylo(m).x1
                py = TabBabylo(m).y1
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                px2 = TabBabylo(m).x2
                py2 = TabBabylo(m).y2
                px2 = (px2 * A4) + pxc
                py2 = (py2 * -A4) + pyc

                Dim pTangHP As New PointF(px, py)  ' Text
                Dim pTangEA As New PointF(px2, py2)  ' Text
                g.DrawLine(pclaret05, pTangHP, pTangEA)   'dessine la droite Ligne Babylonique BrHoraire

            Next

            ' The Babylonian labels are drawn in turquoise, like their lines, with each text's
            ' top-left corner at its mapped point.
            For m = 0 To upNumTabBabylo

                px = NumTabBabylo(m).x
                py = NumTabBabylo(m).y
                px = (px * A4) + pxc
                py = (py * -A4) + pyc

                g.DrawString(NumTabBabylo(m).H, New Font("Arial", 8), Brushes.Turquoise _
                    , New PointF(px, py))  'Tracés Heures tempo Babylo

            Next

        End If
        '''''''''''''''''''' HEURES ITALIQUES   ''''''''''''''''''''''''''''''''''

        If flagHeuresItaliques = True Then
            ' Italian hours follow the Babylonian pattern: independent segments from TabItali,
            ' drawn with the thin magenta pen.
            For m = 0 To upTabItali

                ''   coordonnées dans le tableau
                px = TabItali(m).x1
                py = TabItali(m).y1
                px = (px * A4) + pxc
                py = (py * -A4) + pyc
                px2 = TabItali(m).x2
                py2 = TabItali(m).y2
                px2 = (px2 * A4) + pxc
                py2 = (py2 * -A4) + pyc

                Dim pItal As New PointF(px, py)  ' Text
                Dim pEItal As New PointF(px2, py2)  ' Text
                g.DrawLine(pFuchsia, pItal, pEItal)   'dessine la droite Ligne heures Italiques

            Next

            ' The Italian labels come from NumTabItali and are drawn in magenta to match their
            ' lines.
            For m = 0 To upNumTabItali

                px = NumTabItali(m).x
                py = NumTabItali(m).y
                px = (px * A4) + pxc
                py = (py * -A4) + pyc

                g.DrawString(NumTabItali(m).H, New Font("Arial", 8), Brushes.Magenta _
                    , New PointF(px, py))

            Next

        End If
        ''''''''''''''' Anniversaire '''''''''''''''''''''''
        If flagAnniversaireOK = True And FlagEffacerAnniversaire = False Then

            ' Anniversary marks are outlined squares of side R * A4, with the top-left corner at
            ' the mapped point. Entries with R = 0 fall into the empty If branch and are skipped.
            If flag2plagesOK = False Then
                For m = 0 To upTabAni
                    If TabAni(m).R = 0 Then          ' condition pour sortir un anniveraire table
                    Else                             ' dessin anniversaire a4
                        px = TabAni(m).X
                        py = TabAni(m).Y
                        px = (px * A4) + pxc
                        py = (py * -A4) + pyc
                        pxH = TabAni(m).R * A4
                        pyH = TabAni(m).R * A4
                        ' Rectangle takes Integer arguments, so the Single position and size are
                        ' converted to whole units here, unlike the RectangleF used for the
                        ' circles.
                        Dim Rect As New Rectangle(px, py, pxH, pyH)
                        g.DrawRectangle(pbleuDarn05, Rect)

                    End If
                Next

            End If

            ' This block repeats the first one's drawing, and the two tests do not exclude each
            ' other. With flag2plagesOK False and flagSeptentrional or flagAustral True, both
            ' blocks run and each square is drawn twice at the same place.
            If flag2plagesOK = True Or flagSeptentrional = True Or flagAustral = True Then
                For m = 0 To upTabAni
                    If TabAni(m).R = 0 Then          ' condition pour sortir un anniveraire table
                    Else                             ' dessin anniversaire a4
                        px = TabAni(m).X
                        py = TabAni(m).Y

                        px = (px * A4) + pxc
                        py = (py * -A4) + pyc
                        pxH = TabAni(m).R * A4
                        pyH = TabAni(m).R * A4
                        Dim Rect As New Rectangle(px, py, pxH, pyH)
                        g.DrawRectangle(pbleuDarn05, Rect)

                    End If
                Next

            End If
        End If
        '''''''''''''''''''''''' heures légales HP/EA table '''''''''''''''''''''''''''''''
        If flagHeuresLégalesFait = True Then
            ' The two season flags select one of three drawings. When both are True, none of the
            ' three conditions holds and no legal-time curve is drawn.
            If flagLégalHiverPrintemps = False And flagLégalEtéAutomne = False Then

                ' With neither season flag set, both the HP and EA curves are drawn with 1.5-unit
                ' pens. A segment is skipped when either end has zero Y, and each segment takes
                ' its colour from its start entry's R, V and B.
                For m = 1 To upLgHP - 1
                    If TabLgHP(m).Y <> 0 And TabLgHP(m + 1).Y <> 0 Then
                        i = TabLgHP(m).R
                        j = TabLgHP(m).V
                        indexColor = TabLgHP(m).B
                        Dim pLegalHP As New Pen(Color.FromArgb(i, j, indexColor), 1.5)
                        px = TabLgHP(m).X
                        py = TabLgHP(m).Y
                        px = (px * A4) + pxc
                        py = (py * -A4) + pyc
                        px2 = TabLgHP(m + 1).X
                        py2 = TabLgHP(m + 1).Y
                        px2 = (px2 * A4) + pxc
                        py2 = (py2 * -A4) + pyc
                        Dim p1 As New PointF(px, py)  ' Marque
                        Dim p2 As New PointF(px2, py2) ' Marque
                        g.DrawLine(pLegalHP, p1, p2)

                    End If
                Next

                For m = 1 To upLgEA - 1
                    If TablgEA(m).Y <> 0 And TablgEA(m + 1).Y <> 0 Then
                        i = TablgEA(m).R
                        j = TablgEA(m).V
                        indexColor = TablgEA(m).B
                        Dim legalEA As New Pen(Color.FromArgb(i, j, indexColor), 1.5)
                        px = TablgEA(m).X
                        py = TablgEA(m).Y
                        px = (px * A4) + pxc
                        py = (py * -A4) + pyc
                        px2 = TablgEA(m + 1).X
                        py2 = TablgEA(m + 1).Y
                        px2 = (px2 * A4) + pxc
                        py2 = (py2 * -A4) + pyc
                        Dim p1 As New PointF(px, py)  ' Marque
                        Dim p2 As New PointF(px2, py2) ' Marque
                        g.DrawLine(legalEA, p1, p2)
                    End If
                Next

            End If
            ' Winter-spring only: the north gets the HP curve and the south the EA curve, both
            ' with thinner 1-unit pens.
            If flagLégalHiverPrintemps = True And flagLégalEtéAutomne = False Then

                If FlagHemiNord = True Then

                    For m = 1 To upLgHP - 1
                        If TabLgHP(m).Y <> 0 And TabLgHP(m + 1).Y <> 0 Then
                            i = TabLgHP(m).R
                            j = TabLgHP(m).V
                            indexColor = TabLgHP(m).B
                            Dim pLegalHP As New Pen(Color.FromArgb(i, j, indexColor), 1)
                            px = TabLgHP(m).X
                            py = TabLgHP(m).Y
                            px = (px * A4) + pxc
                            py = (py * -A4) + pyc
                            px2 = TabLgHP(m + 1).X
                            py2 = TabLgHP(m + 1).Y
                            px2 = (px2 * A4) + pxc
                            py2 = (py2 * -A4) + pyc
                            Dim p1 As New PointF(px, py)  ' Marque
                            Dim p2 As New PointF(px2, py2) ' Marque
                            g.DrawLine(pLegalHP, p1, p2)
                        End If
                    Next

                End If

                If FlagHemiSud = True Then

                    For m = 1 To upLgEA - 1
                        If TablgEA(m).Y <> 0 And TablgEA(m + 1).Y <> 0 Then
                            i = TablgEA(m).R
                            j = TablgEA(m).V
                            indexColor = TablgEA(m).B
                            Dim legalEA As New Pen(Color.FromArgb(i, j, indexColor), 1)
                            px = TablgEA(m).X
                            py = TablgEA(m).Y
                            px = (px * A4) + pxc
                            py = (py * -A4) + pyc
                            px2 = TablgEA(m + 1).X
                            py2 = TablgEA(m + 1).Y
                            px2 = (px2 * A4) + pxc
                            py2 = (py2 * -A4) + pyc
                            Dim p1 As New PointF(px, py)  ' Marque
                            Dim p2 As New PointF(px2, py2) ' Marque
                            g.DrawLine(legalEA, p1, p2)
                        End If
                    Next

                End If

            End If
            ' Summer-autumn only: the pairing reverses, with EA for the north and HP for the
            ' south.
            If flagLégalEtéAutomne = True And flagLégalHiverPrintemps = False Then

                If FlagHemiNord = True Then

                    For m = 1 To upLgEA - 1
                        If TablgEA(m).Y <> 0 And TablgEA(m + 1).Y <> 0 Then
                            i = TablgEA(m).R
                            j = TablgEA(m).V
                            indexColor = TablgEA(m).B
                            Dim legalEA As New Pen(Color.FromArgb(i, j, indexColor), 1)
                            px = TablgEA(m).X
                            py = TablgEA(m).Y
                            px = (px * A4) + pxc
                            py = (py * -A4) + pyc
                            px2 = TablgEA(m + 1).X
                            py2 = TablgEA(m + 1).Y
                            px2 = (px2 * A4) + pxc
                            py2 = (py2 * -A4) + pyc
                            Dim p1 As New PointF(px, py)  ' Marque
                            Dim p2 As New PointF(px2, py2) ' Marque
                            g.DrawLine(legalEA, p1, p2)
                        End If
                    Next

                End If

                If FlagHemiSud = True Then

                    For m = 1 To upLgHP - 1
                        If TabLgHP(m).Y <> 0 And TabLgHP(m + 1).Y <> 0 Then
                            i = TabLgHP(m).R
                            j = TabLgHP(m).V
                            indexColor = TabLgHP(m).B
                            Dim pLegalHP As New Pen(Color.FromArgb(i, j, indexColor), 1)
                            px = TabLgHP(m).X
                            py = TabLgHP(m).Y
                            px = (px * A4) + pxc
                            py = (py * -A4) + pyc
                            px2 = TabLgHP(m + 1).X
                            py2 = TabLgHP(m + 1).Y
                            px2 = (px2 * A4) + pxc
                            py2 = (py2 * -A4) + pyc
                            Dim p1 As New PointF(px, py)  ' Marque
                            Dim p2 As New PointF(px2, py2) ' Marque
                            g.DrawLine(pLegalHP, p1, p2)
                        End If
                    Next

                End If

            End If

        End If

        '''''''''''' DEBUT Dessine tracés des Astronomiques  table ''''''''''''''''
        If flagAC = True Then
            'hiver printemps
            For i = 1 To NbHeures
                ' For each hour i, columns 1 to 47 are joined to column j + 1, so column 48 is the
                ' last one read from LgHPhh. Both ends of a segment need non-zero Y.
                For j = 1 To 47
                    If LgHPhh(i, j).Y <> 0 And LgHPhh(i, j + 1).Y <> 0 Then

                        ' m and ppN hold the red and green components read from the segment's
                        ' start entry, and B gives blue.
                        m = LgHPhh(i, j).R
                        ppN = LgHPhh(i, j).V
                        indexColor = LgHPhh(i, j).B
                        Dim pHiver As New Pen(Color.FromArgb(m, ppN, indexColor), 1.5)
                        px = LgHPhh(i, j).X
                        py = LgHPhh(i, j).Y
                        px = (px * A4) + pxc
                        py = (py * -A4) + pyc
                        px2 = LgHPhh(i, j + 1).X
                        py2 = LgHPhh(i, j + 1).Y
                        px2 = (px2 * A4) + pxc
                        py2 = (py2 * -A4) + pyc
                        Dim p1 As New PointF(px, py)  ' Marque
                        Dim p2 As New PointF(px2, py2) ' Marque
                        g.DrawLine(pHiver, p1, p2)

                    End If
                Next
            Next
            'Eté Automne
            For i = 1 To NbHeures
                ' The EA table is walked one column further: j runs to 48, so column 49 is read as
                ' the end of the last segment.
                For j = 1 To 48
                    If lgEAhh(i, j).Y <> 0 And lgEAhh(i, j + 1).Y <> 0 Then

                        m = lgEAhh(i, j).R
                        ppN = lgEAhh(i, j).V
                        indexColor = lgEAhh(i, j).B
                        Dim pCruzEA As New Pen(Color.FromArgb(m, ppN, indexColor), 1.5)

                        px = lgEAhh(i, j).X
                        py = lgEAhh(i, j).Y
                        px = (px * A4) + pxc
                        py = (py * -A4) + pyc
                        px2 = lgEAhh(i, j + 1).X
                        py2 = lgEAhh(i, j + 1).Y
                        px2 = (px2 * A4) + pxc
                        py2 = (py2 * -A4) + pyc
                        Dim p1 As New PointF(px, py)  ' Marque
                        Dim p2 As New PointF(px2, py2) ' Marque
                        g.DrawLine(pCruzEA, p1, p2)

                    End If
                Next

            Next
        End If
        '''''''''''' FIN Dessine tracés des Astronomiques  table '''''''''''''''''

        '''''''''''' DEBUT Dessine tracés des lgHP  table '''''''''''''''''

        If flagHP = True Then
            ' flagHP chooses the table by hemisphere, LgHPhh in the north and lgEAhh in the south,
            ' with 1-unit pens. flagAC, flagHP and flagEA are tested separately, so with flagAC
            ' also set, the same curves are drawn again over the 1.5-unit ones.
            For i = 1 To NbHeures
                If FlagHemiNord = True Then
                    For j = 1 To 47
                        If LgHPhh(i, j).Y <> 0 And LgHPhh(i, j + 1).Y <> 0 Then

                            m = LgHPhh(i, j).R
                            ppN = LgHPhh(i, j).V
                            indexColor = LgHPhh(i, j).B
                            Dim pHiver As New Pen(Color.FromArgb(m, ppN, indexColor), 1)
                            px = LgHPhh(i, j).X
                            py = LgHPhh(i, j).Y
                            px = (px * A4) + pxc
                            py = (py * -A4) + pyc
                            px2 = LgHPhh(i, j + 1).X
                            py2 = LgHPhh(i, j + 1).Y
                            px2 = (px2 * A4) + pxc
                            py2 = (py2 * -A4) + pyc
                            Dim p1 As New PointF(px, py)  ' Marque
                            Dim p2 As New PointF(px2, py2) ' Marque
                            g.DrawLine(pHiver, p1, p2)

                        End If
                    Next
                End If
                If FlagHemiSud = True Then
                    For j = 1 To 48
                        If lgEAhh(i, j).Y <> 0 And lgEAhh(i, j + 1).Y <> 0 Then

                            m = lgEAhh(i, j).R
                            ppN = lgEAhh(i, j).V
                            indexColor = lgEAhh(i, j).B
                            Dim pCruzEA As New Pen(Color.FromArgb(m, ppN, indexColor), 1)

                            px = lgEAhh(i, j).X
                            py = lgEAhh(i, j).Y
                            px = (px * A4) + pxc
                            py = (py * -A4) + pyc
                            px2 = lgEAhh(i, j + 1).X
                            py2 = lgEAhh(i, j + 1).Y
                            px2 = (px2 * A4) + pxc
                            py2 = (py2 * -A4) + pyc
                            Dim p1 As New PointF(px, py)  ' Marque
                            Dim p2 As New PointF(px2, py2) ' Marque
                            g.DrawLine(pCruzEA, p1, p2)


                        End If
                    Next
                End If
            Next

        End If

        '''''''''''' FIN Dessine tracés des lgHP  table '''''''''''''''''

        '''''''''''' DEBUT Dessine tracés des lgEA  table '''''''''''''''''

        If flagEA = True Then
            ' flagEA mirrors flagHP: lgEAhh for the north and LgHPhh for the south, with the same
            ' column limits of 48 and 47.
            For i = 1 To NbHeures
                If FlagHemiNord = True Then
                    For j = 1 To 48
                        If lgEAhh(i, j).Y <> 0 And lgEAhh(i, j + 1).Y <> 0 Then
                            m = lgEAhh(i, j).R
                            ppN = lgEAhh(i, j).V
                            indexColor = lgEAhh(i, j).B
                            Dim pEA As New Pen(Color.FromArgb(m, ppN, indexColor), 1)
                            px = lgEAhh(i, j).X
                            py = lgEAhh(i, j).Y
                            px = (px * A4) + pxc
                            py = (py * -A4) + pyc
                            px2 = lgEAhh(i, j + 1).X
                            py2 = lgEAhh(i, j + 1).Y
                            px2 = (px2 * A4) + pxc
                            py2 = (py2 * -A4) + pyc
                            Dim p1 As New PointF(px, py)  ' Marque
                            Dim p2 As New PointF(px2, py2) ' Marque
                            g.DrawLine(pEA, p1, p2)

                        End If
                    Next

                End If

                If FlagHemiSud = True Then
                    For j = 1 To 47
                        If LgHPhh(i, j).Y <> 0 And LgHPhh(i, j + 1).Y <> 0 Then
                            m = LgHPhh(i, j).R
                            ppN = LgHPhh(i, j).V
                            indexColor = LgHPhh(i, j).B
                            Dim pHP As New Pen(Color.FromArgb(m, ppN, indexColor), 1)
                            px = LgHPhh(i, j).X
                            py = LgHPhh(i, j).Y
                            px = (px * A4) + pxc
                            py = (py * -A4) + pyc
                            px2 = LgHPhh(i, j + 1).X
                            py2 = LgHPhh(i, j + 1).Y
                            px2 = (px2 * A4) + pxc
                            py2 = (py2 * -A4) + pyc
                            Dim p1 As New PointF(px, py)  ' Marque
                            Dim p2 As New PointF(px2, py2) ' Marque
                            g.DrawLine(pHP, p1, p2)

                        End If
                    Next
                End If
            Next

        End If


        '''''''''''' FIN Dessine tracés des lgEA  table '''''''''''''''''

        ''''  DEBUT    pour 2 plages tracés table  ''
        If flag2plagesOK = True Or flagSeptentrional = True Or flagAustral = True Then
            ' The second-range tables LgHPhh2 and lgEAhh2, over NbHeures2 hours, go through the
            ' same three flag tests as the first range. They are drawn under the same range
            ' condition as the second-range circle curves.
            If flagAC = True Then
                'hiver printemps
                For i = 1 To NbHeures2
                    For j = 1 To 47
                        If LgHPhh2(i, j).Y <> 0 And LgHPhh2(i, j + 1).Y <> 0 Then

                            m = LgHPhh2(i, j).R
                            ppN = LgHPhh2(i, j).V
                            indexColor = LgHPhh2(i, j).B
                            Dim pHiver As New Pen(Color.FromArgb(m, ppN, indexColor), 1.5)
                            px = LgHPhh2(i, j).X
                            py = LgHPhh2(i, j).Y
                            px = (px * A4) + pxc
                            py = (py * -A4) + pyc
                            px2 = LgHPhh2(i, j + 1).X
                            py2 = LgHPhh2(i, j + 1).Y
                            px2 = (px2 * A4) + pxc
                            py2 = (py2 * -A4) + pyc
                            Dim p1 As New PointF(px, py)  ' Marque
                            Dim p2 As New PointF(px2, py2) ' Marque
                            g.DrawLine(pHiver, p1, p2)

                        End If
                    Next
                Next
                'Eté Automne
                For i = 1 To NbHeures2
                    For j = 1 To 48
                        If lgEAhh2(i, j).Y <> 0 And lgEAhh2(i, j + 1).Y <> 0 Then

                            m = lgEAhh2(i, j).R
                            ppN = lgEAhh2(i, j).V
                            indexColor = lgEAhh2(i, j).B
                            Dim pCruzEA As New Pen(Color.FromArgb(m, ppN, indexColor), 1.5)

                            px = lgEAhh2(i, j).X
                            py = lgEAhh2(i, j).Y
                            px = (px * A4) + pxc
                            py = (py * -A4) + pyc
                            px2 = lgEAhh2(i, j + 1).X
                            py2 = lgEAhh2(i, j + 1).Y
                            px2 = (px2 * A4) + pxc
                            py2 = (py2 * -A4) + pyc
                            Dim p1 As New PointF(px, py)  ' Marque
                            Dim p2 As New PointF(px2, py2) ' Marque
                            g.DrawLine(pCruzEA, p1, p2)

                        End If
                    Next

                Next

            End If
            ' As for the first range, flagHP draws LgHPhh2 in the north and lgEAhh2 in the south
            ' with 1-unit pens.
            If flagHP = True Then
                For i = 1 To NbHeures2
                    If FlagHemiNord = True Then
                        For j = 1 To 47
                            If LgHPhh2(i, j).Y <> 0 And LgHPhh2(i, j + 1).Y <> 0 Then

                                m = LgHPhh2(i, j).R
                                ppN = LgHPhh2(i, j).V
                                indexColor = LgHPhh2(i, j).B
                                Dim pHiver As New Pen(Color.FromArgb(m, ppN, indexColor), 1)
                                px = LgHPhh2(i, j).X
                                py = LgHPhh2(i, j).Y
                                px = (px * A4) + pxc
                                py = (py * -A4) + pyc
                                px2 = LgHPhh2(i, j + 1).X
                                py2 = LgHPhh2(i, j + 1).Y
                                px2 = (px2 * A4) + pxc
                                py2 = (py2 * -A4) + pyc
                                Dim p1 As New PointF(px, py)  ' Marque
                                Dim p2 As New PointF(px2, py2) ' Marque
                                g.DrawLine(pHiver, p1, p2)

                            End If
                        Next
                    End If
                    If FlagHemiSud = True Then
                        For j = 1 To 48
                            If lgEAhh2(i, j).Y <> 0 And lgEAhh2(i, j + 1).Y <> 0 Then

                                m = lgEAhh2(i, j).R
                                ppN = lgEAhh2(i, j).V
                                indexColor = lgEAhh2(i, j).B
                                Dim pCruzEA As New Pen(Color.FromArgb(m, ppN, indexColor), 1)

                                px = lgEAhh2(i, j).X
                                py = lgEAhh2(i, j).Y
                                px = (px * A4) + pxc
                                py = (py * -A4) + pyc
                                px2 = lgEAhh2(i, j + 1).X
                                py2 = lgEAhh2(i, j + 1).Y
                                px2 = (px2 * A4) + pxc
                                py2 = (py2 * -A4) + pyc
                                Dim p1 As New PointF(px, py)  ' Marque
                                Dim p2 As New PointF(px2, py2) ' Marque
                                g.DrawLine(pCruzEA, p1, p2)

                            End If
                        Next
                    End If
                Next

            End If

            ' flagEA mirrors the block above for the second range: lgEAhh2 in the north and
            ' LgHPhh2 in the south.
            If flagEA = True Then
                For i = 1 To NbHeures2
                    If FlagHemiNord = True Then
                        For j = 1 To 48
                            If lgEAhh2(i, j).Y <> 0 And lgEAhh2(i, j + 1).Y <> 0 Then
                                m = lgEAhh2(i, j).R
                                ppN = lgEAhh2(i, j).V
                                indexColor = lgEAhh2(i, j).B
                                Dim pEA As New Pen(Color.FromArgb(m, ppN, indexColor), 1)
                                px = lgEAhh2(i, j).X
                                py = lgEAhh2(i, j).Y
                                px = (px * A4) + pxc
                                py = (py * -A4) + pyc
                                px2 = lgEAhh2(i, j + 1).X
                                py2 = lgEAhh2(i, j + 1).Y
                                px2 = (px2 * A4) + pxc
                                py2 = (py2 * -A4) + pyc
                                Dim p1 As New PointF(px, py)  ' Marque
                                Dim p2 As New PointF(px2, py2) ' Marque
                                g.DrawLine(pEA, p1, p2)

                            End If
                        Next

                    End If

                    If FlagHemiSud = True Then
                        For j = 1 To 47
                            If LgHPhh2(i, j).Y <> 0 And LgHPhh2(i, j + 1).Y <> 0 Then
                                m = LgHPhh2(i, j).R
                                ppN = LgHPhh2(i, j).V
                                indexColor = LgHPhh2(i, j).B
                                Dim pHP As New Pen(Color.FromArgb(m, ppN, indexColor), 1)
                                px = LgHPhh2(i, j).X
                                py = LgHPhh2(i, j).Y
                                px = (px * A4) + pxc
                                py = (py * -A4) + pyc
                                px2 = LgHPhh2(i, j + 1).X
                                py2 = LgHPhh2(i, j + 1).Y
                                px2 = (px2 * A4) + pxc
                                py2 = (py2 * -A4) + pyc
                                Dim p1 As New PointF(px, py)  ' Marque
                                Dim p2 As New PointF(px2, py2) ' Marque
                                g.DrawLine(pHP, p1, p2)

                            End If
                        Next

                    End If
                Next

            End If
        End If


        '''  DEBUT des styles table '''''''''''
        ''  '' dessine le style Table

        For m = 1 To upDssTabH

            ' Each DssTabH entry from 1 to upDssTabH is drawn as a segment with the 2.5-unit black
            ' pen; entry 0 is not drawn here.
            px = DssTabH(m).x1
            py = DssTabH(m).y1
            px = (px * A4) + pxc
            py = (py * -A4) + pyc
            px2 = DssTabH(m).x2
            py2 = DssTabH(m).y2
            px2 = (px2 * A4) + pxc
            py2 = (py2 * -A4) + pyc
            Dim pText1 As New PointF(px, py)  ' Text
            Dim pText2 As New PointF(px2, py2)  ' Text

            g.DrawLine(pn25, pText1, pText2)

        Next

        ''  '' dessine la table du cadran A4

        Dim largeurTitre As Single = Len("Table du cadran") / 2

        ' The title is centred horizontally on the table's midpoint and placed at minY. Because y
        ' is flipped, minY is the table's lowest point on the page.
        px = (maxX + minX) / 2
        py = minY   ' donnée de la function basegeImage
        px = (px * A4) + pxc
        py = (py * -A4) + pyc

        ' largeurTitre is half the title's character count, 15 / 2 = 7.5, and 7.5 * 5.8 shifts the
        ' text 43.5 units to the left. The text sits one text height below the table's lowest
        ' point.
        g.DrawString("Table du cadran", New Font("Arial", 8), Brushes.Black, px - largeurTitre * 5.8, py + largeurTexte)

        ''   Table A4  imprime les styles pour grand format et petit format
        ''   dessine les style du Cadran A4  sans réduction

        For m = 1 To upDssSty

            ' Each style entry becomes a green line from (x1, y1) to (x2, y2). Its Ce text is
            ' drawn at the start, and its Sd text 19 units left of and 12 units above the end.
            px = DssSty(m).x1
            py = DssSty(m).y1
            px = (px * A4) + pxc
            py = (py * -A4) + pyc
            px2 = DssSty(m).x2
            py2 = DssSty(m).y2
            px2 = (px2 * A4) + pxc
            py2 = (py2 * -A4) + pyc
            Dim pText1 As New PointF(px, py)  ' Text
            Dim pText2 As New PointF(px2, py2)  ' Text

            g.DrawString(DssSty(m).Ce, New Font("Arial", 8), Brushes.Black, New PointF(px, py))
            ''  texte Sd  article
            g.DrawString(DssSty(m).Sd, New Font("Arial", 8), Brushes.Black, New PointF(px2 - 19, py2 - 12))

            px = DssSty(m).x1
            py = DssSty(m).y1
            ' The next point pairs build small crosses at both ends of the style. At the start,
            ' the horizontal bar runs from 4 units left to 5 units right, and the vertical bar
            ' from 4 units above to 5 units below, so each bar is 9 units long.
            px = (px * A4) + pxc - 4    ' on retranche pour centrer
            py = (py * -A4) + pyc
            px2 = DssSty(m).x1
            py2 = DssSty(m).y1
            px2 = (px2 * A4) + pxc + 5       ' on ajoute pour centrer
            py2 = (py2 * -A4) + pyc

            Dim pCercleA4 As New PointF(px, py)
            Dim pCercleA41 As New PointF(px2, py2)

            px = DssSty(m).x1
            py = DssSty(m).y1
            px = (px * A4) + pxc
            py = (py * -A4) + pyc - 4
            px2 = DssSty(m).x1
            py2 = DssSty(m).y1
            px2 = (px2 * A4) + pxc
            py2 = (py2 * -A4) + pyc + 5

            Dim pCercleA42 As New PointF(px, py)
            Dim pCercleA43 As New PointF(px2, py2)

            ' At the end point the horizontal bar again spans -4 to +5. The vertical bar spans 5
            ' units above to 4 units below, the reverse of the start cross's split.
            px = DssSty(m).x2
            py = DssSty(m).y2
            px = (px * A4) + pxc - 4
            py = (py * -A4) + pyc
            px2 = DssSty(m).x2
            py2 = DssSty(m).y2
            px2 = (px2 * A4) + pxc + 5
            py2 = (py2 * -A4) + pyc

            Dim pCercleB4 As New PointF(px, py)
            Dim pCercleB41 As New PointF(px2, py2)

            px = DssSty(m).x2
            py = DssSty(m).y2
            px = (px * A4) + pxc
            py = (py * -A4) + pyc - 5
            px2 = DssSty(m).x2
            py2 = DssSty(m).y2
            px2 = (px2 * A4) + pxc
            py2 = (py2 * -A4) + pyc + 4

            Dim pCercleB42 As New PointF(px, py)
            Dim pCercleB43 As New PointF(px2, py2)

            ' The green style line is drawn first and the black crosses last, so the crosses sit
            ' on top of the line at both ends.
            g.DrawLine(pvert, pText1, pText2)
            g.DrawLine(pn10, pCercleA4, pCercleA41)
            g.DrawLine(pn10, pCercleA42, pCercleA43)
            g.DrawLine(pn10, pCercleB4, pCercleB41)
            g.DrawLine(pn10, pCercleB42, pCercleB43)
        Next
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''


        ' set focus to table
        picTable.Focus()

        ' After the page is drawn, the handler sets focus to picTable and brings the form to the
        ' front. These calls act on the window, not on the printed page.
        Me.BringToFront()

    End Sub

End Class
