' Prints the results of the anniversary curve over as many pages as needed, one page for each
' PrintPage event. Each page repeats a header with the date, the place and the dial settings.
' Those values are read from controls on frmParamCadran and FrmCentreInaccessible, and from the
' flagGreenwich and DateAniPrint fields. Below the header come rows of the Ani array, starting at
' index LigneTab. The page counter NbPages and the resume index LigneTab persist between events,
' and the handler sets both back to zero after the last page, so the next print job starts again
' at page one and row zero.
Partial Public Class frmAnniversaire
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call draws one full page and then sets ev.HasMorePages, which tells the print document
    ''' whether to raise the event again for the rows still left.
    ''' </summary>
    Private Sub pd_ImprimerInacc(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        'Objet: Imprimer les résultats intermédiaires du calcul
        'dans l'ordre des formules. 
        Dim i As Integer
        Dim Grph As Graphics = ev.Graphics
        Dim upMP As Single
        Dim p As Single
        ' Despite the names, yMP holds the left margin and is passed as the horizontal coordinate
        ' of every DrawString, while xMP holds the top margin and is used as the vertical one.
        Dim yMP As Single = ev.MarginBounds.Left
        Dim xMP As Single = ev.MarginBounds.Top
        Dim t As String = Nothing
        Dim fnt As New Font("Arial", 8)
        Dim gras As New Font("Arial", 8, FontStyle.Bold)
        ' The height is measured on the printer Graphics, and every vertical position on the page
        ' is a multiple of it counted from the top margin.
        Dim lineheight As Single = fnt.GetHeight(Grph)
        Dim fntTitre As New Font("Arial", 11)
        Dim stbBlack As New SolidBrush(Color.Black)
        Dim stbBlue As New SolidBrush(Color.Blue)
        Dim ligneImprimées As Integer = 0


        upMP = ev.MarginBounds.Height / lineheight 'Calcul du nombre de lignes par page

        ' NbPages goes up by one on each event of the same job, so the second call prints "Page
        ' 2".
        NbPages += 1
        Dim strPages As String = CStr(NbPages)
        t = "Courbe anniversaire:                                                                                              Page " & strPages
        Grph.DrawString(t, fntTitre, stbBlack, yMP, xMP, New StringFormat())


        'Données saisies:
        t = "                                  " & cmbJours.Text & "  " & cmbMois.Text
        ' This is drawn at the same point as the title, and the run of leading spaces pushes the
        ' day and month to the right of "Courbe anniversaire:" on the same line.
        Grph.DrawString(t, fntTitre, stbBlue, yMP, xMP, New StringFormat())

        t = frmParamCadran.txtLieuDit.Text 'txtLieuDit
        Grph.DrawString(t, gras, stbBlack, yMP, xMP + 2 * lineheight, New StringFormat())

        Dim L0 As String = lblAniLati.Text & Space(6)
        Dim L1 As String = lblAnilong.Text & Space(6)
        Dim L2 As String = lblAniDécli.Text
        t = L0 & L1 & L2
        Grph.DrawString(t, fnt, stbBlack, yMP, xMP + 3 * lineheight, New StringFormat())

        L0 = "Largeur de la table: " & FrmCentreInaccessible.txtLargeurTable.Text
        L1 = "Hauteur de la table: " & FrmCentreInaccessible.txtHauteurTable.Text 'txtHauteurTable
        t = L0 & Space(3) & L1
        Grph.DrawString(t, fnt, stbBlack, yMP, xMP + 4 * lineheight, New StringFormat())

        L0 = "Largeur du cadre: " & FrmCentreInaccessible.txtLargeurCadre.Text 'txtLargeurCadre
        L1 = "Hauteur du cadre: " & FrmCentreInaccessible.txtHauteurCadre.Text 'txtHauteurCadre
        L2 = "Diagonale: " & FrmCentreInaccessible.txtDiagonale.Text
        t = L0 & Space(3) & L1 & Space(3) & L2
        Grph.DrawString(t, fnt, stbBlack, yMP, xMP + 5 * lineheight, New StringFormat())

        'Option de longitude 
        If flagGreenwich = False Then L0 = "Option: heure solaire locale."
        If flagGreenwich = True Then L0 = "Option: heure solaire de Greenwich."

        ' t is built while L0 still holds the longitude option. L0 is then reused for the style
        ' name, which begins the text printed at line seven.
        t = L0 & Space(5) & FrmCentreInaccessible.lblPremièreHeure.Text & "  " & FrmCentreInaccessible.txtPremièreHeure.Text & Space(6) & FrmCentreInaccessible.lblDernièreHeure.Text & "  " & FrmCentreInaccessible.txtDernièreHeure.Text 'lblPremièreHeure,txtPremièreHeure,lblDernièreHeure,txtDernièreHeure
        If FrmCentreInaccessible.optStyleDroit.Checked = True Then L0 = "Style conique." & Space(3)  'optStyleDroit
        If FrmCentreInaccessible.optStyleTronqué.Checked = True Then L0 = "Style tronqué." & Space(3) 'optStyleTronqué
        If FrmCentreInaccessible.optStyleMaxi.Checked = True Then L0 = "Style de grande largeur." & Space(3) 'optStyleMaxi
        Grph.DrawString(t, fnt, stbBlack, yMP, xMP + 6 * lineheight, New StringFormat())

        L0 = L0 & "Longueur du style: " & FrmCentreInaccessible.txtDimStyle.Text & Space(3) 'txtDimStyle
        L1 = "Longueur de la sous stylaire: " & FrmCentreInaccessible.txtDimSousStylaire.Text & Space(3) 'txtDimSousStylaire
        L2 = "Hauteur du style droit: " & FrmCentreInaccessible.txtDimStyleDroit.Text 'txtDimStyleDroit
        t = L0 & L1 & L2
        Grph.DrawString(t, fnt, stbBlack, yMP, xMP + 7 * lineheight, New StringFormat())

        L0 = "Hauteur du style côté NORD:" & Space(2) & FrmCentreInaccessible.txtDimCotéNord.Text & Space(6) 'txtDimCotéNord
        L1 = "Hauteur du style côté SUD: " & FrmCentreInaccessible.txtDimCotéSud.Text 'txtDimCotéSud
        t = L0 & L1
        Grph.DrawString(t, fnt, stbBlack, yMP, xMP + 8 * lineheight, New StringFormat())

        L0 = "Point Nord:" & Space(2) & "X= " & FrmCentreInaccessible.txtCooPointNordX.Text & Space(4) & "Y= " & FrmCentreInaccessible.txtCooPointNordY.Text & Space(7) 'txtCooPointNordX,txtCooPointNordY
        L1 = "Style droit:" & Space(2) & "X= " & FrmCentreInaccessible.txtCooStyleDroitX.Text & Space(2) & "Y= " & FrmCentreInaccessible.txtCooStyleDroitY.Text & Space(7) 'txtCooStyleDroitX,txtCooStyleDroitY
        L2 = "Point Sud:" & Space(2) & "X= " & FrmCentreInaccessible.txtCooPointsudX.Text & Space(2) & "Y= " & FrmCentreInaccessible.txtCooPointSudY.Text ' txtCooPointsudX,txtCooPointSudY
        t = L0 & L1 & L2
        Grph.DrawString(t, fnt, stbBlack, yMP, xMP + 9 * lineheight, New StringFormat())

        t = "Les lignes horaires sont définies par les points A et B sur les côtés du cadre."
        Grph.DrawString(t, fnt, stbBlack, yMP, xMP + 10 * lineheight, New StringFormat())

        t = "Les coordonnées rectangulaires des points A et B figurent dans les colonnes (Ax,Ay) et (Bx,BY)."
        Grph.DrawString(t, fnt, stbBlack, yMP, xMP + 11 * lineheight, New StringFormat())

        t = " o_ Le soleil est sous l'horizon,     |o|_La droite sort du cadre,    >|+|<_Le point calculé est en dehors de la table."
        Grph.DrawString(t, fnt, stbBlue, yMP, xMP + 12 * lineheight, New StringFormat())


        'Entêtes des résultats
        t = "Heure"
        Grph.DrawString(t, gras, stbBlack, yMP, xMP + 14 * lineheight, New StringFormat())
        t = "Ax"
        Grph.DrawString(t, gras, stbBlack, yMP + 75, xMP + 14 * lineheight, New StringFormat())
        t = "Ay"
        Grph.DrawString(t, gras, stbBlack, yMP + 120, xMP + 14 * lineheight, New StringFormat())
        t = "Bx"
        Grph.DrawString(t, gras, stbBlack, yMP + 179, xMP + 14 * lineheight, New StringFormat())
        t = "By"
        Grph.DrawString(t, gras, stbBlack, yMP + 221, xMP + 14 * lineheight, New StringFormat())

        ' DateAniPrint heads the last column, and the blue legend under it describes that column
        ' as a distance measured from point A.
        t = DateAniPrint
        Grph.DrawString(t, gras, stbBlack, yMP + 269, xMP + 14 * lineheight, New StringFormat())
        t = "|<-------->| Distance relative au point 'A'."
        Grph.DrawString(t, fnt, stbBlue, yMP + 269, xMP + 15 * lineheight, New StringFormat())

        ' p is the vertical cursor. It starts on the last header line and is moved down before
        ' each row is drawn, so the first row lands one or two lines lower.
        p = xMP + 15 * lineheight

        ' Example: if the margins hold 60 lines, rows keep printing while ligneImprimées is below
        ' 44. A row printed after a blank line adds 2 to that count, and an ordinary row adds 1.
        For i = LigneTab To (upAni - 2)
            ' The 16 lines taken by the header block are removed from the page capacity. The count
            ' is in lines: a row spaced by two lines counts twice.
            If ligneImprimées < upMP - 16 Then
                'traitement des espaces intercalaires



                If Len(RTrim(Ani(i).Heure)) <= 3 Then
                    ' A row whose hour has three characters or fewer after trimming, or is
                    ' "********", gets a blank line above it. The cursor moves down two lines, and
                    ' the extra line is counted against the page capacity.
                    p = p + (2 * lineheight)
                    ligneImprimées = ligneImprimées + 1
                Else
                    If Ani(i).Heure = "********" Then
                        p = p + (2 * lineheight)
                        ligneImprimées = ligneImprimées + 1
                    Else
                        ' An ordinary hour row follows the previous row directly, one line lower.
                        p = p + 1 * lineheight
                    End If
                End If

                t = Ani(i).Heure


                Grph.DrawString(t, fnt, stbBlack, yMP, p, New StringFormat())
                t = "*"
                ' The columns sit at fixed offsets from the left margin. The "*" separators at 46,
                ' 150 and 250 split the hour, the A pair, the B pair and the PAni value, and these
                ' offsets line up roughly under the header labels drawn at 75, 120, 179, 221 and
                ' 269.
                Grph.DrawString(t, fnt, stbBlack, yMP + 46, p, New StringFormat())
                t = Ani(i).Ax 'Points d'intersections Ax
                Grph.DrawString(t, fnt, stbBlack, yMP + 62, p, New StringFormat())
                t = Ani(i).Ay 'Ay
                Grph.DrawString(t, fnt, stbBlack, yMP + 107, p, New StringFormat())
                t = "*"
                Grph.DrawString(t, fnt, stbBlack, yMP + 150, p, New StringFormat())
                t = Ani(i).Bx 'Bx
                Grph.DrawString(t, fnt, stbBlack, yMP + 166, p, New StringFormat())
                t = Ani(i).By 'By
                Grph.DrawString(t, fnt, stbBlack, yMP + 208, p, New StringFormat())
                t = "*"
                Grph.DrawString(t, fnt, stbBlack, yMP + 250, p, New StringFormat())
                t = Ani(i).PAni
                Grph.DrawString(t, fnt, stbBlack, yMP + 276, p, New StringFormat())

                ligneImprimées = ligneImprimées + 1
            Else
                ' The row that did not fit is saved in LigneTab so that the next page begins with
                ' it. No row is skipped or printed twice.
                LigneTab = i
                Exit For
            End If
        Next i

        ' When the loop runs to the end, i finishes at upAni - 1. If the range was empty from the
        ' start, i stays at LigneTab, which is already above upAni - 2. So i is at most upAni - 2
        ' only after the early exit, which means rows are still waiting.
        If i <= (upAni - 2) Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
            ' Clearing both fields here lets a later print job restart at page one with the first
            ' row.
            NbPages = 0
            LigneTab = 0

        End If

    End Sub

End Class
