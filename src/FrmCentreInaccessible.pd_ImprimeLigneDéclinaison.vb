Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lines 2 to 9 of the table pages printed here: site, place, table, frame, time option and
    ''' style, as on the meridian and minute pages.
    ''' </summary>
    Private Sub ImprimeEnTêteTable(g As Graphics, xLeft As Single, yTop As Single, LineHeight As Single)
        ' Fonts and brush are made for each call. The header fills rows 2 to 9 below yTop, which
        ' leaves rows 0 and 1 for the title the calling page draws at yTop in a larger font.
        Dim Fonte As Font = New Font("Arial", 8)
        Dim FontGras As Font = New Font("Arial", 8, FontStyle.Bold)
        Dim myBrushN As New SolidBrush(Color.Black)
        Dim Nbr As String = Nothing
        Dim Nbr2, Nbr3 As String

        g.DrawString(frmParamCadran.txtLieuDit.Text, FontGras, myBrushN, xLeft, yTop + 2 * LineHeight, New StringFormat)

        ' Latitude, longitude and declination are built from the degree, minute and second text
        ' boxes of frmParamCadran exactly as typed, with no number formatting, and all three share
        ' row 3 with six spaces between them.
        Nbr = "Latitude: " + frmParamCadran.txtLatDeg.Text + "°" + frmParamCadran.txtLatMin.Text + "'" + frmParamCadran.txtLatSec.Text + "'' " + frmParamCadran.lblNordSud.Text
        Nbr2 = "Longitude: " + frmParamCadran.txtLongDeg.Text + "°" + frmParamCadran.txtLongMin.Text + "'" + frmParamCadran.txtLongSec.Text + "'' " + frmParamCadran.lblEstOuest.Text
        Nbr3 = "Déclinaison: " + frmParamCadran.txtDécliDeg.Text + "°" + frmParamCadran.txtDécliMin.Text + "'" + frmParamCadran.txtDécliSec.Text + "'' " + frmParamCadran.lblWE.Text
        g.DrawString(Nbr + "      " + Nbr2 + "      " + Nbr3, Fonte, myBrushN, xLeft, yTop + 3 * LineHeight, New StringFormat)

        g.DrawString("Largeur de la table: " + txtLargeurTable.Text + "   " + "Hauteur de la table: " + txtHauteurTable.Text, Fonte, myBrushN, xLeft, yTop + 4 * LineHeight, New StringFormat)
        g.DrawString("Largeur du cadre: " + txtLargeurCadre.Text + "   " + "Hauteur du cadre: " + txtHauteurCadre.Text + "   " + "Diagonale: " + txtDiagonale.Text, Fonte, myBrushN, xLeft, yTop + 5 * LineHeight, New StringFormat)

        ' The two tests cover both values of flagGreenwich, so Nbr always holds the time option
        ' before row 6 is drawn.
        If flagGreenwich = False Then Nbr = "Option: heure solaire locale."
        If flagGreenwich = True Then Nbr = "Option: heure solaire de Greenwich."
        g.DrawString(Nbr + "     " + lblPremièreHeure.Text + "  " + txtPremièreHeure.Text + "      " + lblDernièreHeure.Text + "  " + txtDernièreHeure.Text, Fonte, myBrushN, xLeft, yTop + 6 * LineHeight, New StringFormat)

        ' The three tests are independent, so the last checked option decides the style label that
        ' starts row 7.
        If optStyleDroit.Checked = True Then Nbr = "Style conique.   "
        If optStyleTronqué.Checked = True Then Nbr = "Style tronqué.   "
        If optStyleMaxi.Checked = True Then Nbr = "Style de grande largeur.   "
        Nbr2 = "Longueur de la sous stylaire: " + txtDimSousStylaire.Text + "   "
        g.DrawString(Nbr + "Longueur du style: " + txtDimStyle.Text + "   " + Nbr2 + "Hauteur du style droit: " + txtDimStyleDroit.Text, Fonte, myBrushN, xLeft, yTop + 7 * LineHeight, New StringFormat)

        g.DrawString("Hauteur du style côté NORD:  " + txtDimCotéNord.Text + "      " + "Hauteur du style côté SUD: " + txtDimCotéSud.Text, Fonte, myBrushN, xLeft, yTop + 8 * LineHeight, New StringFormat)

        ' Row 9 puts the X and Y texts of the north point, the straight style and the south point
        ' side by side.
        Nbr = "Style P. Nord:  X= " + txtCooPointNordX.Text + "  Y= " + txtCooPointNordY.Text + "       "
        Nbr2 = "Style droit:  X= " + txtCooStyleDroitX.Text + "  Y= " + txtCooStyleDroitY.Text + "       "
        Nbr3 = "Style P. Sud:  X= " + txtCooPointsudX.Text + "  Y= " + txtCooPointSudY.Text
        g.DrawString(Nbr + Nbr2 + Nbr3, Fonte, myBrushN, xLeft, yTop + 9 * LineHeight, New StringFormat)
    End Sub

    ''' <summary>
    ''' PrintPage handler for the declination table (the rows of dgwGrille): for each hour line the
    ''' points A and B on the frame and the distances from A of the seven date curves. It pages
    ''' through AABB(0..upAABB) with LigneTab and NbPages, as pd_ImprimeMéridienne does.
    ''' </summary>
    Private Sub pd_ImprimeLigneDéclinaison(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim i As Integer
        Dim g As Graphics = ev.Graphics
        Dim xLeft As Single = ev.MarginBounds.Left
        Dim yTop As Single = ev.MarginBounds.Top
        Dim Fonte As Font = New Font("Arial", 8)
        Dim FontGras As Font = New Font("Arial", 8, FontStyle.Bold)
        ' LineHeight is the height of 8-point Arial in this page's Graphics units. Dividing the
        ' margin height by it gives ylines, the number of text lines the page holds, so the row
        ' limit below follows the paper size and margins.
        Dim LineHeight As Single = Fonte.GetHeight(g)
        Dim myBrushN As New SolidBrush(Color.Black)
        Dim myBrushB As New SolidBrush(Color.Blue)
        Dim ylines As Single = ev.MarginBounds.Height / LineHeight
        Dim nbK As Integer = 0
        Dim yNew As Single
        Dim k As Integer
        ' Colonne holds x offsets from the left margin for the 15 cells of a row: hour, separator,
        ' Ax, Ay, separator, Bx, By, separator, then the seven date columns from index 8 on.
        Dim Colonne() As Single = {0, 46, 62, 107, 150, 166, 208, 250, 264, 314, 365, 416, 467, 516, 567}

        ' NbPages is shared with the other handlers. It grows once per PrintPage call and returns
        ' to 0 only after the last page, so pages are numbered within one job.
        NbPages = NbPages + 1
        g.DrawString("Lignes horaires et courbes d'égales déclinaisons.                                               Page " & NbPages, New Font("Arial", 11), myBrushN, xLeft, yTop, New StringFormat)
        ImprimeEnTêteTable(g, xLeft, yTop, LineHeight)
        g.DrawString("Les lignes horaires sont définies par les points A (Ax,Ay) et B (Bx,By) sur les côtés du cadre.", Fonte, myBrushB, xLeft, yTop + 10 * LineHeight, New StringFormat)
        g.DrawString(" o_ Le soleil est sous l'horizon.         |o|_La droite sort du cadre.         >|+|<_Le point calculé est en dehors de la table.", Fonte, myBrushB, xLeft, yTop + 11 * LineHeight, New StringFormat)

        ' Two heading rows as on the second minute page: December to June above, the paired dates
        ' from November back to July below.
        Dim Entête1() As String = {"21Dec.", "21Jan.", "21Fev.", "20Mars", "21Avr.", "22Mai", "21Juin"}
        Dim Entête2() As String = {"", "22Nov.", "21Oct.", "22sept.", "22Août", "22Juil.", ""}
        For k = 0 To 6
            ' Heading k sits over Colonne(8 + k), the column where the date field of the same rank
            ' is drawn in each row.
            g.DrawString(Entête1(k), FontGras, myBrushN, xLeft + Colonne(8 + k), yTop + 13 * LineHeight, New StringFormat)
            g.DrawString(Entête2(k), FontGras, myBrushN, xLeft + Colonne(8 + k), yTop + 14 * LineHeight, New StringFormat)
        Next k
        g.DrawString("Heure", FontGras, myBrushN, xLeft, yTop + 14 * LineHeight, New StringFormat)
        g.DrawString("Ax", FontGras, myBrushN, xLeft + 75, yTop + 14 * LineHeight, New StringFormat)
        g.DrawString("Ay", FontGras, myBrushN, xLeft + 120, yTop + 14 * LineHeight, New StringFormat)
        g.DrawString("Bx", FontGras, myBrushN, xLeft + 179, yTop + 14 * LineHeight, New StringFormat)
        g.DrawString("By", FontGras, myBrushN, xLeft + 221, yTop + 14 * LineHeight, New StringFormat)
        g.DrawString("|<-----------------------Distances relatives au point 'A'----------------------->|", Fonte, myBrushB, xLeft + 264, yTop + 15 * LineHeight, New StringFormat)
        ' yNew starts on the caption line. Every row moves it down before drawing, so the first
        ' row always lands below the caption.
        yNew = yTop + 15 * LineHeight

        ' The 16 heading lines leave ylines - 18 lines for the rows; a whole hour (at most three
        ' characters, as "12h") is set off by a blank line, which counts too.
        For i = LigneTab To upAABB
            ' nbK counts every line drawn, blank separators included. Once it reaches ylines - 18,
            ' the current index is stored in LigneTab and the loop stops, and the next PrintPage
            ' call resumes from that row. Example: with ylines = 60, up to 42 lines are counted on
            ' a page.
            If nbK < ylines - 18 Then
                ' Trailing spaces are removed before the length test, so an hour text of three
                ' characters or fewer is preceded by a blank line and longer texts are not.
                If Len(RTrim(AABB(i).Heure)) <= 3 Then
                    yNew = yNew + 1 * LineHeight
                    nbK = nbK + 1
                End If
                yNew = yNew + 1 * LineHeight
                ' The "*" cells separate the hour, point A, point B and the distance columns.
                Dim Ligne() As String = {AABB(i).Heure, "*", AABB(i).Ax, AABB(i).Ay, "*", AABB(i).Bx, AABB(i).By, "*",
                    AABB(i).Dec22, AABB(i).Jan21Nov, AABB(i).Fev21Oct, AABB(i).Mar21Sep, AABB(i).Avr21Aou, AABB(i).Mai21Jui, AABB(i).Juin21}
                For k = 0 To 14
                    g.DrawString(Ligne(k), Fonte, myBrushN, xLeft + Colonne(k), yNew, New StringFormat)
                Next k
                nbK = nbK + 1
            Else
                LigneTab = i
                Exit For
            End If
        Next i
        ' After Exit For, i is the first row not yet drawn; after a full pass it is upAABB + 1. On
        ' the last page NbPages and LigneTab return to 0, so the next job starts again at row 0
        ' and page 1.
        If i <= upAABB Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
            NbPages = 0
            LigneTab = 0
        End If
    End Sub

    ''' <summary>
    ''' PrintPage handler for the rows GrilleDéclinaison adds under the table for a truncated or
    ''' full-width style: the points of tangency x1, y1, x2, y2 of each hour line. They fit on one
    ''' page.
    ''' </summary>
    Private Sub pd_ImprimeLigneDéclinaisonSuite(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim i, k As Integer
        Dim g As Graphics = ev.Graphics
        Dim xLeft As Single = ev.MarginBounds.Left
        Dim yTop As Single = ev.MarginBounds.Top
        Dim Fonte As Font = New Font("Arial", 8)
        Dim FontGras As Font = New Font("Arial", 8, FontStyle.Bold)
        Dim LineHeight As Single = Fonte.GetHeight(g)
        Dim myBrushN As New SolidBrush(Color.Black)
        Dim myBrushB As New SolidBrush(Color.Blue)
        Dim yNew As Single = yTop + 13 * LineHeight
        ' Each text carries its name ("x1= 0.1234"), so these columns are wider than the table's.
        Dim Colonne() As Single = {0, 46, 62, 137, 212, 228, 303, 378}
        Dim line As String = Nothing

        g.DrawString("Lignes horaires et courbes d'égales déclinaisons (suite).", New Font("Arial", 11), myBrushN, xLeft, yTop, New StringFormat)
        ImprimeEnTêteTable(g, xLeft, yTop, LineHeight)
        g.DrawString("Points de tangence des lignes horaires.", Fonte, myBrushB, xLeft, yTop + 10 * LineHeight, New StringFormat)

        ' If both flags were True, the later test would win. cmdImprimer prints this page only
        ' when at least one of them is True.
        If flagStyleTronqué Then line = "STYLE tronqué"
        If flagStyleGrandeLargeur Then line = "STYLE grande largeur"
        g.DrawString(line, FontGras, myBrushN, xLeft, yTop + 12 * LineHeight, New StringFormat)
        ' The same rows as in the grid: only the hours whose point x1 was given a text.
        For i = 0 To upHeureXY
            If HeureXY(i).strX1 <> Nothing Then
                yNew = yNew + 1 * LineHeight
                ' Only the hour cell is changed, gaining "H."; the four point texts are drawn as
                ' stored.
                Dim Ligne() As String = {HeureXY(i).Heure & "H.", "*", HeureXY(i).strX1, HeureXY(i).strY1, "*", HeureXY(i).strX2, HeureXY(i).strY2, "*"}
                For k = 0 To 7
                    g.DrawString(Ligne(k), Fonte, myBrushN, xLeft + Colonne(k), yNew, New StringFormat)
                Next k
            End If
        Next i
        ' Nothing is counted or paged here. All rows go on a single page whatever upHeureXY is,
        ' and NbPages and LigneTab are left unchanged.
        ev.HasMorePages = False
    End Sub

    ''' <summary>
    ''' PrintPage handler for the legal-hour table (the rows of dgwGrille): date, correction, points
    ''' A and B and the intersection for EqTpHL(1..upEqTpHL). Rows 1 to 48 are one half of the year
    ''' and rows 49 to 96 the other, headed as on the main form's legal-hour page. Pages with
    ''' LigneTab and NbPages.
    ''' </summary>
    Private Sub pd_ImprimeHeuresLégales(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim i, k As Integer
        Dim g As Graphics = ev.Graphics
        Dim xLeft As Single = ev.MarginBounds.Left
        Dim yTop As Single = ev.MarginBounds.Top
        Dim Fonte As Font = New Font("Arial", 8)
        Dim FontGras As Font = New Font("Arial", 8, FontStyle.Bold)
        Dim LineHeight As Single = Fonte.GetHeight(g)
        Dim myBrushN As New SolidBrush(Color.Black)
        Dim myBrushB As New SolidBrush(Color.Blue)
        Dim ylines As Single = ev.MarginBounds.Height / LineHeight
        Dim nbK As Integer = 0
        Dim yNew As Single
        Dim line As String = Nothing
        ' Seven offsets, one for each field of Entête and of each row's Ligne: date, correction,
        ' Ax, Ay, Bx, By and intersection.
        Dim Colonne() As Single = {0, 85, 170, 215, 274, 316, 372}
        Dim Saison() As String = {"Hiver et Printemps.", "Eté et Automne."}

        ' EqTpHL is read from index 1, so the reset value 0 of LigneTab is raised to 1. On later
        ' pages LigneTab holds the row where the previous page stopped.
        If LigneTab < 1 Then LigneTab = 1
        NbPages = NbPages + 1
        ' Val takes the leading number of the minutes box and the format pads it to two digits, so
        ' "5" prints as "05".
        Dim hTU As String = txtHLégale.Text + "h." + Format(Val(txtMLégales.Text), "#00") + "mn."
        ' The three tests together cover every case, so line is always set. With whole longitude
        ' degrees of 10 or less and a nonzero Longitude the time is called Universal Time; in
        ' every other case it is local mean time.
        If Val(frmParamCadran.txtLongDeg.Text) <= 10 And Math.Abs(Longitude) <> 0 Then line = "Heure en Temps Universel demandée:  " + hTU
        If Val(frmParamCadran.txtLongDeg.Text) <= 10 And Math.Abs(Longitude) = 0 Then line = "Heure moyenne locale demandée:  " + hTU
        If Val(frmParamCadran.txtLongDeg.Text) > 10 Then line = "Heure moyenne locale demandée:  " + hTU
        g.DrawString(line + "                                        Page " & NbPages, New Font("Arial", 11), myBrushN, xLeft, yTop, New StringFormat)
        ImprimeEnTêteTable(g, xLeft, yTop, LineHeight)
        g.DrawString("Les droites sont définies par les points A (Ax,Ay) et B (Bx,By) sur les côtés du cadre.", Fonte, myBrushB, xLeft, yTop + 10 * LineHeight, New StringFormat)
        g.DrawString(" o_ Le soleil est sous l'horizon.         |o|_La droite sort du cadre.         >|+|<_Le point calculé est en dehors de la table.", Fonte, myBrushB, xLeft, yTop + 11 * LineHeight, New StringFormat)

        Dim Entête() As String = {"Date", "Correction", "Ax", "Ay", "Bx", "By", "Intersection"}
        For k = 0 To 6
            ' The four point headings, Ax to By, are shifted 12 units right of their columns,
            ' while the others start at the column edge.
            If k >= 2 And k <= 5 Then
                g.DrawString(Entête(k), FontGras, myBrushN, xLeft + Colonne(k) + 12, yTop + 13 * LineHeight, New StringFormat)
            Else
                g.DrawString(Entête(k), FontGras, myBrushN, xLeft + Colonne(k), yTop + 13 * LineHeight, New StringFormat)
            End If
        Next k
        ' Here yNew starts on the heading line. The season caption before row 1 adds two lines
        ' before any data.
        yNew = yTop + 13 * LineHeight

        ' In the south the two halves of the year come in the other order.
        If FlagHemiSud = True Then Saison = {"Eté et Automne.", "Hiver et Printemps."}
        For i = LigneTab To upEqTpHL
            ' This page's limit is ylines - 16, and each season caption counts as two lines in
            ' nbK.
            If nbK < ylines - 16 Then
                ' Rows 1 and 49 each open a half of the year. Integer division i \ 49 gives 0 for
                ' row 1 and 1 for row 49, which selects the Saison text. Example: i = 49 in the
                ' north gives Saison(1), "Eté et Automne.".
                If i = 1 Or i = 49 Then
                    yNew = yNew + 2 * LineHeight
                    g.DrawString(Saison(i \ 49), FontGras, myBrushN, xLeft, yNew, New StringFormat)
                    nbK = nbK + 2
                End If
                yNew = yNew + 1 * LineHeight
                Dim Ligne() As String = {EqTpHL(i).EqDate, EqTpHL(i).EqCorrection, EqTpHL(i).Ax, EqTpHL(i).Ay, EqTpHL(i).Bx, EqTpHL(i).By, EqTpHL(i).EqIntersection}
                For k = 0 To 6
                    g.DrawString(Ligne(k), Fonte, myBrushN, xLeft + Colonne(k), yNew, New StringFormat)
                Next k
                nbK = nbK + 1
            Else
                LigneTab = i
                Exit For
            End If
        Next i
        ' The closing note on the intersection is drawn only on the last page, two lines below its
        ' last row. LigneTab and NbPages are reset there for the next job.
        If i <= upEqTpHL Then
            ev.HasMorePages = True
        Else
            g.DrawString("L'<Intersection> est la distance relative au point A sur la droite AB.", Fonte, myBrushB, xLeft, yNew + 2 * LineHeight, New StringFormat)
            ev.HasMorePages = False
            NbPages = 0
            LigneTab = 0
        End If
    End Sub

End Class
