Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
''' <summary>
''' Window that draws one year of the equation of time over a day-by-minute grid, both on screen and
''' on a printed portrait page. It reads values declared outside this class: flagBissextile picks
''' the 365- or 366-day grid, TestEQTP picks which 40-minute window the scale shows, EQTAnnée holds
''' the curve points and upEQTAnnée bounds how many of them are drawn.
''' </summary>
Public Class frmEQTdessin
    ''' <summary>
    ''' Lg and Ht are the picture box size in pixels. CoefX, CoefY, A4 and Ybi are set in
    ''' ParamètresDuGraphiques and read by both the paint and the print handlers.
    ''' </summary>
    Dim JpScreen, Lg, Ht, A4, CoefX, CoefY, Xmin, Ymin, Xmax, Ymax, Ybi As Single
    Dim PicBoxAxeX, PicBoxAxeY, DesAxeX, DesAxeY, dx, dy As Single
    Dim Ax, Ay, Bx, By, Cx, Cy, Ddx, Ddy As Single
    ''' <summary>
    ''' Builds the grid tables that both paint and print read, then sets the scale factors.
    ''' Verticales and Horizontales must be filled before the first paint or print, because both
    ''' loops index them up to 36 and 40 without checks. CoefX, CoefY and Ybi stay 0 until
    ''' ParamètresDuGraphiques runs at the end of this method, and it sizes them from the picture
    ''' box as it is at that moment.
    ''' </summary>
    Private Sub frmEQTdessin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToParent()
        Me.Show() 'Pleine page
        '___________________________________________
        '_____Construction de la structure des 37 droites verticales________
        '     utilisée pour dessiner le graphique dans PAINT.vb
        Dim n, k As Integer
        ' Verticales gets 37 entries: for each of the 12 months a month-start line plus lines at
        ' day 10 and day 20, then one closing year-end line (12 × 3 + 1).
        ReDim Verticales(36) : k = 0
        ' On every third n, k jumps to the day count at that month's start (0, 31, 59, 90, …); in
        ' between it advances by 10. Example: n = 4 gives k = 41 and a line at x = 73, day 10 of
        ' February.
        If flagBissextile = False Then
            For n = 0 To 36   ' donc 37 droites verticales pour une année non bissextile
                If n = 0 Then k = 0 : Verticales(n).EpLigne = 3
                If n = 3 Then k = 31 : Verticales(n).EpLigne = 2
                If n = 6 Then k = 59 : Verticales(n).EpLigne = 2
                If n = 9 Then k = 90 : Verticales(n).EpLigne = 2
                If n = 12 Then k = 120 : Verticales(n).EpLigne = 2
                If n = 15 Then k = 151 : Verticales(n).EpLigne = 2
                If n = 18 Then k = 181 : Verticales(n).EpLigne = 2
                If n = 21 Then k = 212 : Verticales(n).EpLigne = 2
                If n = 24 Then k = 243 : Verticales(n).EpLigne = 2
                If n = 27 Then k = 273 : Verticales(n).EpLigne = 2
                If n = 30 Then k = 304 : Verticales(n).EpLigne = 2
                If n = 33 Then k = 334 : Verticales(n).EpLigne = 2
                ' n = 36 is the year end at k = 364, x = 396, drawn thick like the year start. The
                ' horizontal rows end at this same x.
                If n = 36 Then k = 364 : Verticales(n).EpLigne = 3
                ' Every n that is not on a month boundary gets the thin 10-day tick.
                If n <> 0 And n <> 3 And n <> 6 And n <> 9 And n <> 12 And n <> 15 And _
                   n <> 18 And n <> 21 And n <> 24 And n <> 27 And n <> 30 And n <> 33 And n <> 36 Then Verticales(n).EpLigne = 1
                ' The 32-unit offset leaves a left margin for the minute labels. Every vertical
                ' runs from unit 3 to unit 43, the bottom and top horizontal rows.
                Verticales(n).x1 = k + 32 : Verticales(n).y1 = 3 : Verticales(n).x2 = k + 32 : Verticales(n).y2 = 43
                k = k + 10
            Next n
        End If
        ' In a leap year every month start from March on is one day later, and the year end moves
        ' to k = 365, x = 397.
        If flagBissextile = True Then
            For n = 0 To 36   ' donc 37 droites verticales pour une année bissextile
                If n = 0 Then k = 0 : Verticales(n).EpLigne = 3
                If n = 3 Then k = 31 : Verticales(n).EpLigne = 2
                If n = 6 Then k = 60 : Verticales(n).EpLigne = 2
                If n = 9 Then k = 91 : Verticales(n).EpLigne = 2
                If n = 12 Then k = 121 : Verticales(n).EpLigne = 2
                If n = 15 Then k = 152 : Verticales(n).EpLigne = 2
                If n = 18 Then k = 182 : Verticales(n).EpLigne = 2
                If n = 21 Then k = 213 : Verticales(n).EpLigne = 2
                If n = 24 Then k = 244 : Verticales(n).EpLigne = 2
                If n = 27 Then k = 274 : Verticales(n).EpLigne = 2
                If n = 30 Then k = 305 : Verticales(n).EpLigne = 2
                If n = 33 Then k = 335 : Verticales(n).EpLigne = 2
                If n = 36 Then k = 365 : Verticales(n).EpLigne = 3
                If n <> 0 And n <> 3 And n <> 6 And n <> 9 And n <> 12 And n <> 15 And _
                   n <> 18 And n <> 21 And n <> 24 And n <> 27 And n <> 30 And n <> 33 And n <> 36 Then Verticales(n).EpLigne = 1
                Verticales(n).x1 = k + 32 : Verticales(n).y1 = 3 : Verticales(n).x2 = k + 32 : Verticales(n).y2 = 43
                k = k + 10
            Next n
        End If
        '___________________________________________
        '_____Construction de la structure des 41 droites horizontales________
        '     utilisée pour dessiner le graphique dans PAINT.vb
        ReDim Horizontales(41) : k = 0
        ' One row per minute. Row n sits at y = n + 3, so rows 0 to 40 span units 3 to 43. Rows 0
        ' and 40 are the thick edges, every fifth row is medium and the rest are thin. k stays 0
        ' here, so every row starts at x = 32.
        If flagBissextile = False Then
            For n = 0 To 40   ' donc 41 droites horizontales= 0 + 1 axe des jours du mois
                If n = 0 Then Horizontales(n).EpLigne = 3
                If n = 5 Then Horizontales(n).EpLigne = 2
                If n = 10 Then Horizontales(n).EpLigne = 2
                If n = 15 Then Horizontales(n).EpLigne = 2
                If n = 20 Then Horizontales(n).EpLigne = 2
                If n = 25 Then Horizontales(n).EpLigne = 2
                If n = 30 Then Horizontales(n).EpLigne = 2
                If n = 35 Then Horizontales(n).EpLigne = 2
                If n = 40 Then Horizontales(n).EpLigne = 3
                If n <> 0 And n <> 5 And n <> 10 And n <> 15 And n <> 20 And n <> 25 And n <> 30 And n <> 35 And n <> 40 Then Horizontales(n).EpLigne = 1
                ' The row ends at 32 + 364 = 396, the x of the last vertical line; the leap branch
                ' ends at 397 to match.
                Horizontales(n).x1 = k + 32 : Horizontales(n).y1 = n + 3 : Horizontales(n).x2 = k + 364 + 32 : Horizontales(n).y2 = n + 3
            Next n
        End If
        ' Only the right end of each row differs from the non-leap branch.
        If flagBissextile = True Then
            For n = 0 To 40   ' donc 41 droites horizontales= 0 + 1 axe des jours du mois
                If n = 0 Then Horizontales(n).EpLigne = 3
                If n = 5 Then Horizontales(n).EpLigne = 2
                If n = 10 Then Horizontales(n).EpLigne = 2
                If n = 15 Then Horizontales(n).EpLigne = 2
                If n = 20 Then Horizontales(n).EpLigne = 2
                If n = 25 Then Horizontales(n).EpLigne = 2
                If n = 30 Then Horizontales(n).EpLigne = 2
                If n = 35 Then Horizontales(n).EpLigne = 2
                If n = 40 Then Horizontales(n).EpLigne = 3
                If n <> 0 And n <> 5 And n <> 10 And n <> 15 And n <> 20 And n <> 25 And n <> 30 And n <> 35 And n <> 40 Then Horizontales(n).EpLigne = 1
                Horizontales(n).x1 = k + 32 : Horizontales(n).y1 = n + 3 : Horizontales(n).x2 = k + 365 + 32 : Horizontales(n).y2 = n + 3
            Next n
        End If
        '___________________________________________
        ' ___________________Repaint du Form DES 3 GRAPHIQUES.
        AddHandler picEQTP.Paint, AddressOf Me.picEQTP_Paint
        Me.Controls.Add(picEQTP)
        '___________________________________________
        'Routine Algèbrique Rotation de -90° et Changements d'échelle.
        ParamètresDuGraphiques()
        ' PAINTEvent voir en-bas.
    End Sub

    ''' <summary>
    ''' Prints the graph on one page through pd_ImprimeGraphique. The document goes to the printer
    ''' in its default printer settings, and no dialog is shown.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        pd_printPage.DefaultPageSettings.Landscape = False      ' La page est en Portrait, pas en Paysage
        pd_printPage.DefaultPageSettings.Color = True           ' La page est-elle de imprimable en couleur?
        Try
            'Impression proprement dite du graphique
            Dim doc As PrintDocument = New PrintDocument()
            doc.DefaultPageSettings = pd_printPage.DefaultPageSettings
            ' The document is new on each click, so the handler is attached once per print. The
            ' handler never sets HasMorePages, so exactly one page prints.
            AddHandler doc.PrintPage, AddressOf pd_ImprimeGraphique ' Paint()
            'Envoi du document à l'imprimante.
            doc.Print()
        Catch ex As Exception
            ' Any failure while printing is shown in a message box, and the form stays open.
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        ' Closes whichever form is active. Clicking this button activates this form, so this
        ' window is the one that closes.
        System.Windows.Forms.Form.ActiveForm.Close()
    End Sub

    ''' <summary>
    ''' Sets the scale from the picture box size. CoefX maps 414 day units onto its width and CoefY
    ''' maps 48 units onto its height. The grid uses x from 32 to 397 and y from 3 to 43; the rest
    ''' is margin for captions, labels and day numbers. Example for a 1066 × 750 box: CoefX ≈ 2.575
    ''' and CoefY = 15.625.
    ''' </summary>
    Private Sub ParamètresDuGraphiques()
        ' Read once. Nothing in this class recomputes these values, so paint and print keep the
        ' size found when the form loaded.
        Lg = picEQTP.Width : Ht = picEQTP.Height
        ' A4 scales screen pixels up for the printed page. Example: a box 1066 pixels wide gives
        ' A4 = 1139 / 1066 ≈ 1.068. A4 multiplies only the grid, centre-line and curve
        ' coordinates; printed text positions don't use it.
        A4 = 1139 / Lg  ' Facteur d'aggrandissement critique de l'impression qui respecte 
        '                le ratio écran/papier-A4: 1.48 car PictureBox -> A4 --> plus grand.

        ' Structure Algébrique conventionnelle alterne la construction de la DRAWING
        ' en sens vertical puis rotation pour la rendre enfin horizontale.
        '--------------------------------------------------------------------------------
        ' 414 jours pour Leap year etator = 23 max +  42 min = 65 degrés. /////////////
        ' 48 lignes verticales (+3 pour marges) rotatées 90° au final.
        ' construction d'une structure verticale (DRAWING = VBA) lignes verticales 
        ' contenue dans 414 pixels et 48 lignes horizontales contenues dans Ht/48.
        ' Trois graphiques contenus dans La PictureBox*****.

        ' CoefX et CoefY sont les 2 coefficients d'aggrandissement en fonction des
        ' dimensions de la PictureBox; Lg pour la Largeur et Ht pour la longueur.
        ' jours d'années bissextiles

        CoefX = Lg / 414 : CoefY = Ht / 48
        ' Bottom is measured in the form's client coordinates, while the paint handler draws in
        ' the picture box's own coordinates. The two agree only while the box stays at top 0, as
        ' the designer places it. Every grid and curve y is measured upward from this base.
        Ybi = (picEQTP.Bottom)  '  la base vraie de la 'pictureBox' .

    End Sub

    ' _______________________________________________________________
    ' _______Routine FORM_PAINT pour dessiner le Graphique__________
    ' _______________________________________________________________
    Private Sub picEQTP_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picEQTP.Paint

        '_______________________________________
        'Lignes de dessin standards
        Dim g As Graphics = e.Graphics
        'gris foncé pour linge horizontale et verticale 1 pixel
        Dim GrisF1 As New Pen(Color.DimGray, 1)     'une graduation.
        'gris moyen pour Lignes 2 pixels d'épaisseurs*******
        Dim GrisM2 As New Pen(Color.Gray, 2)     ' 1 graduation sur 5 (1/5)
        'gris moyen pour Lignes 4 pixels d'épaisseurs*******
        Dim GrisM4 As New Pen(Color.Gray, 4)     ' 1 graduation sur 10 (4H=12V)
        'JAUNE pour la courbe de l'équation du temps
        Dim JauneM1 As New Pen(Color.Yellow, 1)    'ligne lien
        'Lignes 2 pixels d'épaisseurs
        Dim BlancM2 As New Pen(Color.White, 2)      ' ligne centrale
        '----------------------------------------------------------------------
        Dim n As Integer
        ' Grid and curve points use x = units × CoefX and y = Ybi - units × CoefY, so unit 0 is
        ' the bottom edge and larger units go up. Text positions instead use units × CoefY
        ' measured down from the top. With Ybi at 48 units, grid unit u lies 48 - u units from the
        ' top.
        Dim x1, x2, y1, y2 As Single

        'INSCRIPTIONS-----------------------------------------------------------------
        If flagCalculerEqt And flagcalculerCorLong = False Then
            ' Comparison binds tighter than And, so this reads flagCalculerEqt And
            ' (flagcalculerCorLong = False). When both flags are True or both are False, neither
            ' caption is drawn; the two branches never both run.
            g.DrawString("VARIATION de l'EQUATION du TEMPS  à  12h.TU.", New Font("arial", 12), _
                         Brushes.White, New PointF(10 * CoefX, ((1.7) * CoefY)))
            ' Text positions are grid units times CoefX and CoefY, counted from the top-left of
            ' the box, so they move with the box like the lines do. Font sizes stay fixed.
            g.DrawString("Calculs avec option  <Heure solaire locale>:  dessiner ce graphique sur le cadran quand la valeur temps de la longitude dépasse (+)(-)15 mn.", New Font("arial", 10), _
                         Brushes.LightBlue, New PointF(165 * CoefX, ((1) * CoefY)))
            g.DrawString("Calculs avec option  <Heure solaire de Greenwich>:  dessiner ce graphique sur le cadran.", New Font("arial", 10), _
                         Brushes.LightBlue, New PointF(165 * CoefX, ((1.7) * CoefY)))
            g.DrawString("Cadran à heures légales:  NE PAS DESSINER DE GRAPHIQUE.", New Font("arial", 10), _
                         Brushes.LightBlue, New PointF(165 * CoefX, ((2.4) * CoefY)))
        End If
        ' Once ChaineCorLong is appended the title is longer, so the note lines start at 196 units
        ' instead of 165.
        If flagCalculerEqt = False And flagcalculerCorLong = True Then
            g.DrawString("VARIATION de l'EQUATION du TEMPS  à  12h.TU  avec valeur temps de la longitude ajoutée:  " & _
                         ChaineCorLong, New Font("arial", 12), _
                         Brushes.White, New PointF(9 * CoefX, ((1.7) * CoefY)))
            g.DrawString("Calculs avec option  <Heure solaire locale>:  dessiner ce graphique sur le cadran quand la valeur temps de la longitude ne dépasse pas (+)(-)15 mn.", New Font("arial", 10), _
                         Brushes.LightBlue, New PointF(196 * CoefX, ((1) * CoefY)))
            g.DrawString("Calculs avec option  <Heure solaire de Greenwich>:  utiliser l'autre graphique sans la correction de longitude ajoutée.", New Font("arial", 10), _
                         Brushes.LightBlue, New PointF(196 * CoefX, ((1.7) * CoefY)))
            g.DrawString("Cadran à heures légales:  NE PAS DESSINER DE GRAPHIQUE.", New Font("arial", 10), _
                         Brushes.LightBlue, New PointF(196 * CoefX, ((2.4) * CoefY)))
        End If

        ' Month names are placed by hand, 8 to 12 day units right of each month's start line:
        ' January at 42 for the line at 32, February at 73 for the line at 63.
        If flagBissextile = False Then
            '________________________________________
            ' Nommer les mois civils____________________
            g.DrawString("Janvier", New Font("arial", 10), _
                         Brushes.White, New PointF(42 * CoefX, ((4) * CoefY)))
            g.DrawString("Février", New Font("arial", 10), _
                         Brushes.White, New PointF(73 * CoefX, ((4) * CoefY)))
            g.DrawString("Mars", New Font("arial", 10), _
                         Brushes.White, New PointF(103 * CoefX, ((4) * CoefY)))
            g.DrawString("Avril", New Font("arial", 10), _
                         Brushes.White, New PointF(134 * CoefX, ((4) * CoefY)))
            g.DrawString("Mai", New Font("arial", 10), _
                         Brushes.White, New PointF(164 * CoefX, ((4) * CoefY)))
            g.DrawString("Juin", New Font("arial", 10), _
                         Brushes.White, New PointF(195 * CoefX, ((4) * CoefY)))
            g.DrawString("Juillet", New Font("arial", 10), _
                         Brushes.White, New PointF(224 * CoefX, ((4) * CoefY)))
            g.DrawString("Août", New Font("arial", 10), _
                         Brushes.White, New PointF(256 * CoefX, ((4) * CoefY)))
            g.DrawString("Septembre", New Font("arial", 10), _
                         Brushes.White, New PointF(283 * CoefX, ((4) * CoefY)))
            g.DrawString("Octobre", New Font("arial", 10), _
                         Brushes.White, New PointF(314 * CoefX, ((4) * CoefY)))
            g.DrawString("Novembre", New Font("arial", 10), _
                         Brushes.White, New PointF(344 * CoefX, ((4) * CoefY)))
            g.DrawString("Décembre", New Font("arial", 10), _
                         Brushes.White, New PointF(374 * CoefX, ((4) * CoefY)))
        End If
        ' In a leap year the names from February on sit one unit further right, following the
        ' one-day shift of the grid after February.
        If flagBissextile = True Then
            '________________________________________
            ' Nommer les mois civils____________________
            g.DrawString("Janvier", New Font("arial", 10), _
                         Brushes.White, New PointF(42 * CoefX, ((4) * CoefY)))
            g.DrawString("Février", New Font("arial", 10), _
                         Brushes.White, New PointF(74 * CoefX, ((4) * CoefY)))
            g.DrawString("Mars", New Font("arial", 10), _
                         Brushes.White, New PointF(104 * CoefX, ((4) * CoefY)))
            g.DrawString("Avril", New Font("arial", 10), _
                         Brushes.White, New PointF(135 * CoefX, ((4) * CoefY)))
            g.DrawString("Mai", New Font("arial", 10), _
                         Brushes.White, New PointF(165 * CoefX, ((4) * CoefY)))
            g.DrawString("Juin", New Font("arial", 10), _
                         Brushes.White, New PointF(196 * CoefX, ((4) * CoefY)))
            g.DrawString("Juillet", New Font("arial", 10), _
                         Brushes.White, New PointF(225 * CoefX, ((4) * CoefY)))
            g.DrawString("Août", New Font("arial", 10), _
                         Brushes.White, New PointF(257 * CoefX, ((4) * CoefY)))
            g.DrawString("Septembre", New Font("arial", 10), _
                         Brushes.White, New PointF(284 * CoefX, ((4) * CoefY)))
            g.DrawString("Octobre", New Font("arial", 10), _
                         Brushes.White, New PointF(315 * CoefX, ((4) * CoefY)))
            g.DrawString("Novembre", New Font("arial", 10), _
                         Brushes.White, New PointF(345 * CoefX, ((4) * CoefY)))
            g.DrawString("Décembre", New Font("arial", 10), _
                         Brushes.White, New PointF(375 * CoefX, ((4) * CoefY)))
        End If
        ' Day-of-month numbers appear only under January, 45.3 units from the top, just below the
        ' bottom row (45 units from the top when Ybi is 48 units). Their x values (31, 40, 50, 61)
        ' sit about one unit left of the lines for day 0, 10, 20 and 31.
        g.DrawString("0", New Font("arial", 10), _
                     Brushes.White, New PointF(31 * CoefX, ((45.3) * CoefY)))
        g.DrawString("10", New Font("arial", 10), _
        Brushes.White, New PointF(40 * CoefX, ((45.3) * CoefY)))
        g.DrawString("20", New Font("arial", 10), _
        Brushes.White, New PointF(50 * CoefX, ((45.3) * CoefY)))
        g.DrawString("31", New Font("arial", 10), _
                        Brushes.White, New PointF(61 * CoefX, ((45.3) * CoefY)))

        '================================================================================================
        'CALCULS ET DRAWING DES 2 AXES DES ORDONNÉES********************************************************
        'Définir les 2 axes au point-zéro-0 à 23h31mn59sc GMT du 31 Décembre avant*****************************
        'Chaque jour fait donc 96ème de Ht et chaque minute Ht/1440. *****************************************
        'Axe centrale horizontal passe par la ligne  45 le jour de l'Equinoxe de l'Année en question****************
        'C'est à dire 45 jours plus tard, la 24 février pour les années séculaires Bissextiles*********************
        ' le 21 (en K5) mars pour les autres années Bissextiles, et k15 pour années non bissextiles*********************
        'NOMBRE DE LIGNES VERTICALES à ENSEMBLE GRADUÉ ÉGUAL AUX LIGNES OBLIQUES des 5M****************************
        ' Il y'en'a 36 lignes verticales en largeur de 10 pixels pour la PictureBox = 360 pixels.***************
        '================================================================================================

        '________________________________________
        'DESSIN DES LIGNES VERTICALES pour les jours 'du mois'********

        For n = 0 To 36 ' donc 37 droites verticales pour une année non bissextile. c'est le
            '-----------------------------------------------------------------
            'calcul dit 'élément par élément' puisque chaque trait est une ligne 
            ' indépendemment des autres à tracer.
            ' Cette méthode a l'avantage de permettre de tracer uniquement ce qui est visible.
            'Principe: tracer la ligne s'il a un musicien *******************************'sur la chaise*********
            'Si chaque chaise est tracée la ligne de 12 chaises le 'Tenor'
            ' est relative à la précédente qui est dérivée de la Principale
            ' Pour les origines de la structure à point zéro au 31 Décembre.
            x1 = (Verticales(n).x1) * CoefX : y1 = Ybi - (Verticales(n).y1) * CoefY
            x2 = (Verticales(n).x2) * CoefX : y2 = Ybi - (Verticales(n).y2) * CoefY
            Dim p1 As New PointF(x1, y1)
            Dim p2 As New PointF(x2, y2)
            ' EpLigne 1, 2 and 3 select pens 1, 2 and 4 pixels wide; any other value draws no
            ' line.
            If Verticales(n).EpLigne = 1 Then g.DrawLine(GrisF1, p1, p2)              ' graduation.
            If Verticales(n).EpLigne = 2 Then g.DrawLine(GrisM2, p1, p2)              ' 1 graduation sur 5 (1/5).
            If Verticales(n).EpLigne = 3 Then g.DrawLine(GrisM4, p1, p2)              ' 1 graduation sur 10 (4ht=12vert).
        Next n
        '================================================================================================
        'DESSIN DES LIGNES HORIZONTALES à chaque jour 'plus 1' = 366 premiers**************************
        '================================================================================================
        For n = 0 To 40
            '-----------------------------------------------------------------
            x1 = (Horizontales(n).x1) * CoefX : y1 = Ybi - (Horizontales(n).y1) * CoefY
            x2 = (Horizontales(n).x2) * CoefX : y2 = Ybi - (Horizontales(n).y2) * CoefY
            Dim p1 As New PointF(x1, y1)
            Dim p2 As New PointF(x2, y2)
            ' Same width mapping as the verticals; a row whose EpLigne is not 1, 2 or 3 is
            ' skipped.
            If Horizontales(n).EpLigne = 1 Then g.DrawLine(GrisF1, p1, p2)          ' graduation.
            If Horizontales(n).EpLigne = 2 Then g.DrawLine(GrisM2, p1, p2)          ' 1 graduation sur 5 (1/5).
            If Horizontales(n).EpLigne = 3 Then g.DrawLine(GrisM4, p1, p2)          ' 1 graduation sur 10 (4ht=12vert).
        Next n

        '*****
        'Documentations des Courbes
        ' d'Equation du Temps pour chaque jour*************************************************
        ' (36 L  /325 J) =113250
        ' (77 L / 325 J) =236850

        'Changements de dimension seulement pour
        ' la hauteur, la longueur étant mesurée par le jour.
        'X  représente la longitude mais AUSSI le (N)ième jour de l'année. Donc
        'Y = y jusque x jours de l'année
        '===============================================================================================

        If TestEQTP = 0 Then
            '___________________________________________
            'Description à gauche dans Graphique N O 0 : Max =+20mn MinI=-20mn
            g.DrawString("+20 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((4.5) * CoefY)))
            ' Scale labels stand at 4.5, 9.5, … 44.5 units from the top, half a unit above every
            ' fifth row: grid unit 43, the top row, is 5 units from the top when Ybi is 48 units.
            ' Only TestEQTP values 0 to 7 draw labels, a centre line and a curve; any other value
            ' leaves the grid bare.
            g.DrawString("+15 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((9.5) * CoefY)))
            g.DrawString("+10 mn.", New Font("arial", 12), _
                       Brushes.White, New PointF(16 * CoefX, ((14.5) * CoefY)))
            g.DrawString(" +5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((19.5) * CoefY)))
            g.DrawString("  0 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((24.5) * CoefY)))
            g.DrawString(" -5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((29.5) * CoefY)))
            g.DrawString("-10 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((34.5) * CoefY)))
            g.DrawString("-15 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((39.5) * CoefY)))
            g.DrawString("-20 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((44.5) * CoefY)))
            'Ligne 'centrale' 
            x1 = (Horizontales(20).x1) * CoefX : y1 = (Ybi - (Horizontales(20).y1) * CoefY)
            ' Row 20 is unit 23, where Co = 0 is drawn for scales 0 and 1.
            x2 = (Horizontales(20).x2) * CoefX : y2 = (Ybi - (Horizontales(20).y2) * CoefY)
            Dim pCentre1 As New PointF(x1, y1)
            Dim pCentre2 As New PointF(x2, y2)
            g.DrawLine(BlancM2, pCentre1, pCentre2)          ' Blanc.
            '--------------------------------------------
            '%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
            'Les arrondis ci-ou variables pour les Points P et D se font via
            '0.49 à l'égal de C% et de Xd qui comprennent une (.5) en vue d'arrondir les data colligés%D
            '%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
            'DRAWING DES LIGNES pour le +  

            For ii As Integer = 0 To (upEQTAnnée - 2)          '300, ou (1+ upEQTAnnée) jours = 365 (en l'absence de 1904)
                ' Each pass joins point ii to point ii + 1, hence the bound upEQTAnnée - 2: the
                ' last index read is upEQTAnnée - 1, and with fewer than two points no segment is
                ' drawn. x = j + 31 puts j = 1 on the year-start line at 32 day units. Adding 23
                ' puts Co = 0 on row 20 (unit 23), the white centre line, and Co = +20 and -20 on
                ' the top and bottom rows (units 43 and 3). Example with CoefY = 15.625: Co = -5
                ' gives 18 units, drawn 281.25 pixels above Ybi. Nothing clamps Co, so values
                ' beyond ±20 are drawn past the grid edges.
                x1 = (EQTAnnée(ii).j + 31) * CoefX : y1 = Ybi - (EQTAnnée(ii).Co + 23) * CoefY ' le 0 est le 23
                x2 = (EQTAnnée(ii + 1).j + 31) * CoefX : y2 = (Ybi) - (EQTAnnée(ii + 1).Co + 23) * CoefY
                Dim p1 As New PointF(x1, y1)
                Dim p2 As New PointF(x2, y2)
                'lignes plein; elle pas 'pointillé', vue l'emploi de 'tous' les points de la structure
                g.DrawLine(JauneM1, p1, p2)
            Next

        End If
        '__________________________
        '===========================================================================================================
        '___________________________________________
        '___________________________________________
        'Description à gauche dans Graphique N O 1: Max =+20mn MinI=-20mn  , valeurs=plage utilisée
        'Dans la route B Page paint.vb,  iplage =* iplage * 5.
        'Facteur de multiplication par 5 si LatJour-Lat < 55  = iplage 4 * 5 = 20. donc valeurs=+/-20.
        '===========================================================================================================
        If TestEQTP = 1 Then
            'Description à gauche dans Graphique N O 1 : Max =+20mn MinI=-20mn
            g.DrawString("+20 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((4.5) * CoefY)))
            ' Scale 1 draws exactly like scale 0: the same labels, centre row 20 and no offset on
            ' the curve.
            g.DrawString("+15 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((9.5) * CoefY)))
            g.DrawString("+10 mn.", New Font("arial", 12), _
                       Brushes.White, New PointF(16 * CoefX, ((14.5) * CoefY)))
            g.DrawString(" +5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((19.5) * CoefY)))
            g.DrawString("  0 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((24.5) * CoefY)))
            g.DrawString(" -5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((29.5) * CoefY)))
            g.DrawString("-10 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((34.5) * CoefY)))
            g.DrawString("-15 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((39.5) * CoefY)))
            g.DrawString("-20 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((44.5) * CoefY)))
            'Ligne 'centrale' 
            x1 = (Horizontales(20).x1) * CoefX : y1 = (Ybi - (Horizontales(20).y1) * CoefY)
            x2 = (Horizontales(20).x2) * CoefX : y2 = (Ybi - (Horizontales(20).y2) * CoefY)
            Dim pCentre1 As New PointF(x1, y1)
            Dim pCentre2 As New PointF(x2, y2)
            g.DrawLine(BlancM2, pCentre1, pCentre2)          ' Blanc.
            '--------------------------------------------
            For ii As Integer = 0 To (upEQTAnnée - 2)          '300, ou (1+ upEQTAnnée) jours = 365 (en l'absence de 1904)
                x1 = (EQTAnnée(ii).j + 31) * CoefX : y1 = Ybi - (EQTAnnée(ii).Co + 23) * CoefY ' le 0 est le 23
                x2 = (EQTAnnée(ii + 1).j + 31) * CoefX : y2 = (Ybi) - (EQTAnnée(ii + 1).Co + 23) * CoefY
                Dim p1 As New PointF(x1, y1)
                Dim p2 As New PointF(x2, y2)
                'lignes plein; elle pas 'pointillé', vue l'emploi de 'tous' les points de la structure
                g.DrawLine(JauneM1, p1, p2)
            Next

        End If
        '=========================================================================================
        '___________________________________________
        '___________________________________________
        'Description à gauche dans Graphique N O 2: Max =+25mn MinI=-15mn , valeurs=plage utilisée divisée par 2 
        'Dans la route B Page paint.vb,  iplage =* iplage * 5.
        'Facteur de multiplication par 5 si LatJour-Lat < 55  = iplage * 5 = 20. donc valeurs=+/-***(22.5 ou 20 ???)
        '=========================================================================================
        If TestEQTP = 2 Then
            'Description à gauche dans Graphique N O 2: Max =+25mn MinI=-15mn
            'Facteur multiplication par 5 si LatJour-Lat < 55  = iplage 3.5 * 5 = 17.5 donc modulée/2. valeurs=+/-22.5.
            '(==== mais on veut ===PAS 22.5 mais 20 +5 +5). *******
            g.DrawString("+25 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((4.5) * CoefY)))
            g.DrawString("+20 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((9.5) * CoefY)))
            g.DrawString("+15 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((14.5) * CoefY)))
            g.DrawString("+10 mn.", New Font("arial", 12), _
                       Brushes.White, New PointF(16 * CoefX, ((19.5) * CoefY)))
            g.DrawString(" +5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((24.5) * CoefY)))
            g.DrawString("  0 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((29.5) * CoefY)))
            g.DrawString(" -5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((34.5) * CoefY)))
            g.DrawString("-10 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((39.5) * CoefY)))
            g.DrawString("-15 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((44.5) * CoefY)))
            'Ligne 'centrale' 
            x1 = (Horizontales(15).x1) * CoefX : y1 = (Ybi - (Horizontales(15).y1) * CoefY)
            ' Row 15 is unit 18, where Co = 0 falls for this scale.
            x2 = (Horizontales(15).x2) * CoefX : y2 = (Ybi - (Horizontales(15).y2) * CoefY)
            Dim pCentre1 As New PointF(x1, y1)
            Dim pCentre2 As New PointF(x2, y2)
            g.DrawLine(BlancM2, pCentre1, pCentre2)
            '--------------------------------------------
            For ii As Integer = 0 To (upEQTAnnée - 2)
                ' Scale 2 shifts the curve down 5 units, so Co = 0 falls on unit 18 (row 15), Co =
                ' +25 on the top row and Co = -15 on the bottom row. This offset, the centre row
                ' and the label list must change together; for every scale the centre row is 20
                ' plus the offset.
                x1 = (EQTAnnée(ii).j + 31) * CoefX : y1 = Ybi - (EQTAnnée(ii).Co + 23 - 5) * CoefY ' le centre est 15, la base est le 23
                x2 = (EQTAnnée(ii + 1).j + 31) * CoefX : y2 = Ybi - (EQTAnnée(ii + 1).Co + 23 - 5) * CoefY
                Dim p1 As New PointF(x1, y1)
                Dim p2 As New PointF(x2, y2)
                g.DrawLine(JauneM1, p1, p2)
            Next

        End If
        '_________________________
        '===========================================================================================================
        '___________________________________________
        '___________________________________________
        'Description à gauche dans Graphique N O 3: Max =+30mn MinI=-10mn , valeurs=plage utilisée 
        'Dans la route B Page paint.vb,  iplage =* iplage * 5.
        'Facteur de multiplication par 5 si LatJour-Lat < 55  = iplage 2* 5 = 10.
        '===========================================================================================================
        If TestEQTP = 3 Then
            'Description à gauche dans Graphique N O 3: Max =+30mn MinI=-10mn
            g.DrawString("+30 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((4.5) * CoefY)))
            g.DrawString("+25 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((9.5) * CoefY)))
            g.DrawString("+20 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((14.5) * CoefY)))
            g.DrawString("+15 mn.", New Font("arial", 12), _
                       Brushes.White, New PointF(16 * CoefX, ((19.5) * CoefY)))
            g.DrawString("+10 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((24.5) * CoefY)))
            g.DrawString(" +5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((29.5) * CoefY)))
            g.DrawString("  0 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((34.5) * CoefY)))
            g.DrawString(" -5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((39.5) * CoefY)))
            g.DrawString("-10 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((44.5) * CoefY)))
            'Ligne 'centrale' 
            x1 = (Horizontales(10).x1) * CoefX : y1 = (Ybi - (Horizontales(10).y1) * CoefY)
            ' Row 10 is unit 13, where Co = 0 falls for scale 3.
            x2 = (Horizontales(10).x2) * CoefX : y2 = (Ybi - (Horizontales(10).y2) * CoefY)
            Dim pCentre1 As New PointF(x1, y1)
            Dim pCentre2 As New PointF(x2, y2)
            g.DrawLine(BlancM2, pCentre1, pCentre2)
            '--------------------------------------------
            For ii As Integer = 0 To (upEQTAnnée - 2)
                ' Offset -10 puts Co = 0 on unit 13 (row 10); the grid then covers +30 at the top
                ' to -10 at the bottom.
                x1 = (EQTAnnée(ii).j + 31) * CoefX : y1 = Ybi - (EQTAnnée(ii).Co + 23 - 10) * CoefY ' le 10 est le zéro 13
                x2 = (EQTAnnée(ii + 1).j + 31) * CoefX : y2 = Ybi - (EQTAnnée(ii + 1).Co + 23 - 10) * CoefY
                Dim p1 As New PointF(x1, y1)
                Dim p2 As New PointF(x2, y2)
                g.DrawLine(JauneM1, p1, p2)
            Next

        End If
        '_________________________________________________
        '___________________________________________
        'Description à gauche dans Graphique N O 4: Max =+35mn MinI=-5mn , valeurs=plage utilisée
        'Facteur de multiplication par 5 si LatJour-Lat < 55  = iplage 2* 5 = 10.
        '===========================================================================================================
        If TestEQTP = 4 Then
            'Description à gauche dans Graphique N O 4:
            g.DrawString("+35 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((4.5) * CoefY)))
            g.DrawString("+30 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((9.5) * CoefY)))
            g.DrawString("+25 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((14.5) * CoefY)))
            g.DrawString("+20 mn.", New Font("arial", 12), _
                       Brushes.White, New PointF(16 * CoefX, ((19.5) * CoefY)))
            g.DrawString("+15 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((24.5) * CoefY)))
            g.DrawString("+10 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((29.5) * CoefY)))
            g.DrawString(" +5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((34.5) * CoefY)))
            g.DrawString("  0 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((39.5) * CoefY)))
            g.DrawString(" -5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((44.5) * CoefY)))
            'Ligne 'centrale' 
            x1 = (Horizontales(5).x1) * CoefX : y1 = (Ybi - (Horizontales(5).y1) * CoefY)
            ' Row 5 is unit 8, where Co = 0 falls for scale 4.
            x2 = (Horizontales(5).x2) * CoefX : y2 = (Ybi - (Horizontales(5).y2) * CoefY)
            Dim pCentre1 As New PointF(x1, y1)
            Dim pCentre2 As New PointF(x2, y2)
            g.DrawLine(BlancM2, pCentre1, pCentre2)
            '--------------------------------------------
            For ii As Integer = 0 To (upEQTAnnée - 2)
                ' Offset -15 puts Co = 0 on unit 8 (row 5); the grid covers +35 to -5.
                x1 = (EQTAnnée(ii).j + 31) * CoefX : y1 = Ybi - (EQTAnnée(ii).Co + 23 - 15) * CoefY ' le 15 est le zéro 
                x2 = (EQTAnnée(ii + 1).j + 31) * CoefX : y2 = Ybi - (EQTAnnée(ii + 1).Co + 23 - 15) * CoefY
                Dim p1 As New PointF(x1, y1)
                Dim p2 As New PointF(x2, y2)
                g.DrawLine(JauneM1, p1, p2)
            Next

        End If
        '_________________________________________________
        '___________________________________________
        'Description à gauche dans Graphique N O 5: Max =+15mn MinI=-25mn , valeurs=plage utilisée
        'Facteur de multiplication par 5 si LatJour-Lat < 55  = iplage 2* 5 = 10.
        '===========================================================================================================
        If TestEQTP = 5 Then
            'Description à gauche dans Graphique N O 5: 
            g.DrawString("+15 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((4.5) * CoefY)))
            g.DrawString("+10 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((9.5) * CoefY)))
            g.DrawString(" +5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((14.5) * CoefY)))
            g.DrawString("  0 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((19.5) * CoefY)))
            g.DrawString(" -5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((24.5) * CoefY)))
            g.DrawString("-10 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((29.5) * CoefY)))
            g.DrawString("-15 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((34.5) * CoefY)))
            g.DrawString("-20 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((39.5) * CoefY)))
            g.DrawString("-25 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((44.5) * CoefY)))
            'Ligne 'centrale' 
            x1 = (Horizontales(25).x1) * CoefX : y1 = (Ybi - (Horizontales(25).y1) * CoefY)
            ' Row 25 is unit 28, where Co = 0 falls for scale 5.
            x2 = (Horizontales(25).x2) * CoefX : y2 = (Ybi - (Horizontales(25).y2) * CoefY)
            Dim pCentre1 As New PointF(x1, y1)
            Dim pCentre2 As New PointF(x2, y2)
            g.DrawLine(BlancM2, pCentre1, pCentre2)
            '--------------------------------------------
            For ii As Integer = 0 To (upEQTAnnée - 2)
                ' Offset +5 puts Co = 0 on unit 28 (row 25); the grid covers +15 to -25.
                x1 = (EQTAnnée(ii).j + 31) * CoefX : y1 = Ybi - (EQTAnnée(ii).Co + 23 + 5) * CoefY
                x2 = (EQTAnnée(ii + 1).j + 31) * CoefX : y2 = Ybi - (EQTAnnée(ii + 1).Co + 23 + 5) * CoefY
                Dim p1 As New PointF(x1, y1)
                Dim p2 As New PointF(x2, y2)
                g.DrawLine(JauneM1, p1, p2)
            Next

        End If
        '_________________________________________________
        '___________________________________________
        'Description à gauche dans Graphique N O 6: ix=+10mn MinI=-30mn , valeurs=plage utilisée
        '===========================================================================================================
        If TestEQTP = 6 Then
            'Description à gauche dans Graphique N O 6: 
            g.DrawString("+10 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((4.5) * CoefY)))
            g.DrawString(" +5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((9.5) * CoefY)))
            g.DrawString("  0 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((14.5) * CoefY)))
            g.DrawString(" -5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((19.5) * CoefY)))
            g.DrawString("-10 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((24.5) * CoefY)))
            g.DrawString("-15 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((29.5) * CoefY)))
            g.DrawString("-20 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((34.5) * CoefY)))
            g.DrawString("-25 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((39.5) * CoefY)))
            g.DrawString("-30 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((44.5) * CoefY)))
            'Ligne 'centrale' 
            x1 = (Horizontales(30).x1) * CoefX : y1 = (Ybi - (Horizontales(30).y1) * CoefY)
            ' Row 30 is unit 33, where Co = 0 falls for scale 6.
            x2 = (Horizontales(30).x2) * CoefX : y2 = (Ybi - (Horizontales(30).y2) * CoefY)
            Dim pCentre1 As New PointF(x1, y1)
            Dim pCentre2 As New PointF(x2, y2)
            g.DrawLine(BlancM2, pCentre1, pCentre2)
            '--------------------------------------------
            For ii As Integer = 0 To (upEQTAnnée - 2)
                ' Offset +10 puts Co = 0 on unit 33 (row 30); the grid covers +10 to -30.
                x1 = (EQTAnnée(ii).j + 31) * CoefX : y1 = Ybi - (EQTAnnée(ii).Co + 23 + 10) * CoefY
                x2 = (EQTAnnée(ii + 1).j + 31) * CoefX : y2 = Ybi - (EQTAnnée(ii + 1).Co + 23 + 10) * CoefY
                Dim p1 As New PointF(x1, y1)
                Dim p2 As New PointF(x2, y2)
                g.DrawLine(JauneM1, p1, p2)
            Next

        End If
        '_________________________________________________
        '___________________________________________
        'Description à gauche dans Graphique N O 7: iMax =+5mn MinI=-35mn , valeurs=plage utilisée
        '===========================================================================================================
        If TestEQTP = 7 Then
            'Description à gauche dans Graphique N O 7: 
            g.DrawString(" +5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((4.5) * CoefY)))
            g.DrawString("  0 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((9.5) * CoefY)))
            g.DrawString(" -5 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((14.5) * CoefY)))
            g.DrawString("-10 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((19.5) * CoefY)))
            g.DrawString("-15 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((24.5) * CoefY)))
            g.DrawString("-20 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((29.5) * CoefY)))
            g.DrawString("-25 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((34.5) * CoefY)))
            g.DrawString("-30 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((39.5) * CoefY)))
            g.DrawString("-35 mn.", New Font("arial", 12), _
                        Brushes.White, New PointF(16 * CoefX, ((44.5) * CoefY)))
            'Ligne 'centrale' 
            x1 = (Horizontales(35).x1) * CoefX : y1 = (Ybi - (Horizontales(35).y1) * CoefY)
            ' Row 35 is unit 38, where Co = 0 falls for scale 7.
            x2 = (Horizontales(35).x2) * CoefX : y2 = (Ybi - (Horizontales(35).y2) * CoefY)
            Dim pCentre1 As New PointF(x1, y1)
            Dim pCentre2 As New PointF(x2, y2)
            g.DrawLine(BlancM2, pCentre1, pCentre2)
            '--------------------------------------------
            For ii As Integer = 0 To (upEQTAnnée - 2)
                ' Offset +15 puts Co = 0 on unit 38 (row 35); the grid covers +5 to -35.
                x1 = (EQTAnnée(ii).j + 31) * CoefX : y1 = Ybi - (EQTAnnée(ii).Co + 23 + 15) * CoefY
                x2 = (EQTAnnée(ii + 1).j + 31) * CoefX : y2 = Ybi - (EQTAnnée(ii + 1).Co + 23 + 15) * CoefY
                Dim p1 As New PointF(x1, y1)
                Dim p2 As New PointF(x2, y2)
                g.DrawLine(JauneM1, p1, p2)
            Next

        End If
        '_________________________________________________
        '_________________________________________________

    End Sub

    ' _______________________________________________________________
    ' _______Routine PRINTDOCUMENT HANDLERS, MEMO et CDLIMPRIMER____
    ' _______________________________________________________________

    Private Sub pd_ImprimeGraphique(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        ' _______________________________________________________________
        '                  DESSIN  DESSIN           '
        ' _______________________________________________________________
        Dim g As Graphics = ev.Graphics
        'gris foncé pour linge horizontale et verticale 1 pixel
        Dim GrisF1 As New Pen(Color.DimGray, 0.5)  'une graduation.
        'gris moyen pour Lignes 2 pixels d'épaisseurs*******
        Dim GrisM2 As New Pen(Color.Gray, 1.5)       ' 1 graduation sur 5 (1/5)
        'gris moyen pour Lignes 4 pixels d'épaisseurs*******
        Dim GrisM4 As New Pen(Color.Gray, 3.5)     ' 1 graduation sur 10 (4ht=12vert)
        'ROUGE pour la courbe de l'équation du temps
        Dim RougeM1 As New Pen(Color.Red, 1)     ' Le/la 'zéro-12h'.
        'Lignes 2 pixels d'épaisseurs
        Dim NoirM2 As New Pen(Color.Black, 2.5)      ' ligne centrale
        '''''''''''''''''
        'Orientations vertical des textes
        Dim sfVertical As StringFormat = New StringFormat
        ' DirectionVertical turns each string a quarter turn, so the text runs down the page
        ' alongside the rotated graph. Printed text does not go through the rotation: each
        ' position is a fixed page offset plus 10 × CoefX or 4 × CoefY, so it follows the screen
        ' size only through those terms.
        sfVertical.FormatFlags = StringFormatFlags.DirectionVertical

        Dim n As Integer
        ' yy1 and xy2 hold the rotated y of the first and second end of each grid line; the curve
        ' loops use yy1 and yy2 for the same role. Each screen point is scaled by A4 before it is
        ' rotated, so A4 stretches both axes alike.
        Dim x1, x2, Y1, Y2, xx1, xx2, yy1, xy2, yy2 As Single
        ' Same caption rule as on screen: one of the two captions, or none when both flags are
        ' equal.
        If flagCalculerEqt And flagcalculerCorLong = False Then
            g.DrawString("VARIATION de l'EQUATION du TEMPS  à  12h.TU.", New Font("Arial", 10), _
                         Brushes.Black, (10) * CoefX + (700), ((1.7) * CoefY), sfVertical)
            g.DrawString("Calculs avec option  <Heure solaire locale>:  dessiner ce graphique sur le cadran quand la valeur temps de la longitude dépasse (+)(-)15 mn.", New Font("arial", 8), _
             Brushes.DodgerBlue, (10) * CoefX + (700), 400, sfVertical)
            g.DrawString("Calculs avec option  <Heure solaire de Greenwich>:  dessiner ce graphique sur le cadran.", New Font("Arial", 8), _
             Brushes.DodgerBlue, (10) * CoefX + (685), 400, sfVertical)
            g.DrawString("Cadran à heures légales:  NE PAS DESSINER DE GRAPHIQUE.", New Font("Arial", 8), _
             Brushes.DodgerBlue, (10) * CoefX + (670), 400, sfVertical)
        End If
        If flagCalculerEqt = False And flagcalculerCorLong = True Then
            g.DrawString("VARIATION de l'EQUATION du TEMPS  à  12h.TU  avec valeur temps de la longitude ajoutée:  " & _
                         ChaineCorLong, New Font("Arial", 10), _
                         Brushes.Black, (9) * CoefX + (700), ((1.7) * CoefY), sfVertical)

            g.DrawString("Calculs avec option  <Heure solaire locale>:  dessiner ce graphique sur le cadran quand la valeur temps de la longitude ne dépasse pas (+)(-)15 mn.", New Font("Arial", 8), _
                         Brushes.DodgerBlue, (10) * CoefX + (670), 350, sfVertical)
            g.DrawString("Calculs avec option  <Heure solaire de Greenwich>:  utiliser l'autre graphique sans la correction de longitude ajoutée.", New Font("Arial", 8), _
                         Brushes.DodgerBlue, (10) * CoefX + (655), 350, sfVertical)
            g.DrawString("Cadran à heures légales:  NE PAS DESSINER DE GRAPHIQUE.", New Font("Arial", 8), _
                         Brushes.DodgerBlue, (10) * CoefX + (640), 350, sfVertical)

        End If

        ' Month names go in one column at page x = 10 × CoefX + 600, placed down the page at
        ' hand-set offsets from TheBaseY.
        If flagBissextile = False Then
            '________________________________________
            ' Nommer les mois civils____________________
            Dim TheBaseY As Single = (4) * CoefY
            g.DrawString("Janvier", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (21), sfVertical)
            g.DrawString("Février", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (108), sfVertical)
            g.DrawString("Mars", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (190), sfVertical)
            g.DrawString("Avril", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (276), sfVertical)
            g.DrawString("Mai", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (360), sfVertical)
            g.DrawString("Juin", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (445), sfVertical)
            g.DrawString("Juillet", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (522), sfVertical)
            g.DrawString("Août", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (612), sfVertical)
            g.DrawString("Septembre", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (681), sfVertical)
            g.DrawString("Octobre", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (770), sfVertical)
            g.DrawString("Novembre", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (851), sfVertical)
            g.DrawString("Décembre", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (932), sfVertical)
        End If
        If flagBissextile = True Then
            '________________________________________
            ' Nommer les mois civils____________________
            Dim TheBaseY As Single = (4) * CoefY
            g.DrawString("Janvier", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (21), sfVertical)
            g.DrawString("Février", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (108), sfVertical)
            g.DrawString("Mars", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (190), sfVertical)
            g.DrawString("Avril", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (276), sfVertical)
            g.DrawString("Mai", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (360), sfVertical)
            g.DrawString("Juin", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (445), sfVertical)
            g.DrawString("Juillet", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (522), sfVertical)
            g.DrawString("Août", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (612), sfVertical)
            g.DrawString("Septembre", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (681), sfVertical)
            g.DrawString("Octobre", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (770), sfVertical)
            g.DrawString("Novembre", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (851), sfVertical)
            g.DrawString("Décembre", New Font("arial", 8), _
                         Brushes.Black, (10) * CoefX + (600), (TheBaseY) + (932), sfVertical)
        End If
        ' The January day numbers go in one column at page x = 10 × CoefX + 55.
        Dim TheBase As Single = (4) * CoefY
        g.DrawString("0", New Font("arial", 8), _
        Brushes.Black, (10) * CoefX + (55), (TheBase) - (2), sfVertical)
        g.DrawString("10", New Font("arial", 8), _
        Brushes.Black, (10) * CoefX + (55), (TheBase) + (19), sfVertical)
        g.DrawString("20", New Font("arial", 8), _
        Brushes.Black, (10) * CoefX + (55), (TheBase) + (47), sfVertical)
        g.DrawString("31", New Font("arial", 8), _
        Brushes.Black, (10) * CoefX + (55), (TheBase) + (76), sfVertical)
        'DESSIN DES LIGNES VERTICALES pour les jours 'du mois'********

        For n = 0 To 36 ' donc 37 droites verticales pour une année non bissextile, c'est le
            '-----------------------------------------------------------------
            ' calcul dit 'élément par élément' puisque chaque trait 
            'est une ligne  ' indépendemment des autres à tracer.
            ' Cette méthode a l'avantage de permettre de tracer uniquement ce 
            'qui est visible.
            'Principe: tracer la ligne s'il a un musicien ******************************'**sur la chaise********
            'Si chaque chaise est tracée la ligne de 12 chaises le -Tenor- 
            'est relative à la précédente qui est dérivée de la Principale
            ' Pour les origines de la structure à point zéro au 31 Décembre.
            x1 = (Verticales(n).x1) * CoefX * A4 : Y1 = ((Ybi - (Verticales(n).y1) * CoefY) * A4)
            ' Rotation by -90°: Math.Sin(-π/2) is -1 and Math.Cos(-π/2) is about 6e-17, so xx1
            ' comes out as 710 - Y1 and yy1 as x1, up to rounding. The screen's day axis becomes
            ' the page's downward axis, and the screen's vertical axis is mirrored onto page x, so
            ' what is drawn higher on screen lands further right on paper. Example: x1 = 100 and
            ' Y1 = 300 give the page point (410, 100). The 710 shift applies to page x only; page
            ' y gets no offset, so the year starts at x1 itself.
            xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))

            x2 = (Verticales(n).x2) * CoefX * A4 : Y2 = (Ybi - (Verticales(n).y2) * CoefY) * A4
            xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            xy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))

            Dim p1 As New PointF(xx1, yy1)
            ' (xx2, xy2) is the rotated far end of the line.
            Dim p2 As New PointF(xx2, xy2)

            ' Print pens are 0.5, 1.5 and 3.5 wide, against 1, 2 and 4 on screen, measured in the
            ' printer Graphics' page units. EpLigne picks among them the same way it does on
            ' screen.
            If Verticales(n).EpLigne = 1 Then g.DrawLine(GrisF1, p1, p2)              ' graduation.
            If Verticales(n).EpLigne = 2 Then g.DrawLine(GrisM2, p1, p2)              ' 1 graduation sur 5 (1/5).
            If Verticales(n).EpLigne = 3 Then g.DrawLine(GrisM4, p1, p2)              ' 1 graduation sur 10 (4ht=12vert).
        Next n
        '================================================================================================
        'DESSIN DES LIGNES HORIZONTALES à chaque jour 'plus 1' = 366 premiers**************************
        '================================================================================================
        For n = 0 To 40
            '_____________________________________________________________________
            x1 = (Horizontales(n).x1) * CoefX * A4 : Y1 = ((Ybi - (Horizontales(n).y1) * CoefY) * A4)
            ' The horizontal rows go through the same scale-then-rotate steps as the verticals, so
            ' on paper they run down the page.
            xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))

            x2 = (Horizontales(n).x2) * CoefX * A4 : Y2 = (Ybi - (Horizontales(n).y2) * CoefY) * A4
            xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            xy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))

            Dim p1 As New PointF(xx1, yy1)
            Dim p2 As New PointF(xx2, xy2)

            If Horizontales(n).EpLigne = 1 Then g.DrawLine(GrisF1, p1, p2)          ' graduation.
            If Horizontales(n).EpLigne = 2 Then g.DrawLine(GrisM2, p1, p2)          ' 1 graduation sur 5 (1/5).
            If Horizontales(n).EpLigne = 3 Then g.DrawLine(GrisM4, p1, p2)          ' 1 graduation sur 10 (4ht=12vert).
        Next n

        'Documentations des Courbes
        ' d'Equation du Temps pour chaque jour*************************************************
        ' (36 L  /325 J) =113250
        ' (77 L / 325 J) =236850

        'Changements de dimension seulement pour
        ' la hauteur, la longueur étant mesurée par le jour.
        'X  représente la longitude mais AUSSI le (N)ième jour de l'année. Donc
        'Y = y jusque x jours de l'année
        '===============================================================================================


        If TestEQTP = 0 Then
            '___________________________________________
            'Description à gauche dans Graphique N O 0 : Max =+20mn MinI=-20mn
            g.DrawString("+20 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (593), 35), sfVertical)
            ' Printed scale labels stand in one row at page y = 35, one per 5 minutes and 66 units
            ' apart. They run from 10 × CoefX + 65 for the lowest value to + 593 for the highest,
            ' so higher values sit further right, matching the mirrored vertical axis.
            g.DrawString("+15 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (527), 35), sfVertical)
            g.DrawString("+10 mn.", New Font("arial", 9), _
                      Brushes.Black, New PointF((10) * CoefX + (461), 35), sfVertical)
            g.DrawString(" +5 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (395), 35), sfVertical)
            g.DrawString("  0 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (329), 35), sfVertical)
            g.DrawString(" -5 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (263), 35), sfVertical)
            g.DrawString("-10 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (197), 35), sfVertical)
            g.DrawString("-15 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (131), 35), sfVertical)
            g.DrawString("-20 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (65), 35), sfVertical)
            'Ligne 'centrale' 
            x1 = (Horizontales(20).x1) * CoefX * A4 : Y1 = ((Ybi - (Horizontales(20).y1) * CoefY) * A4)
            ' The centre row for scale 0 is Horizontales(20), scaled by A4 and rotated like the
            ' grid. It is drawn in black, 2.5 wide.
            xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
            x2 = (Horizontales(20).x2) * CoefX * A4 : Y2 = (Ybi - (Horizontales(20).y2) * CoefY) * A4
            xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            xy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
            Dim pCentre1 As New PointF(xx1, yy1)
            Dim pCentre2 As New PointF(xx2, xy2)
            g.DrawLine(NoirM2, pCentre1, pCentre2)          ' ligne centrale Noire.
            '--------------------------------------------

            'DRAWING DES LIGNES pour le zéro sur le cadran = équation*******
            For ii As Integer = 0 To (upEQTAnnée - 2)
                ' The printed curve uses the screen formula (j + 31, and Co + 23 with the same
                ' per-scale offset), multiplies it by A4, then rotates it. Any change to a screen
                ' offset must be repeated here.
                x1 = ((EQTAnnée(ii).j + 31) * CoefX) * A4
                Y1 = (((Ybi - (EQTAnnée(ii).Co + 23) * CoefY)) * A4)
                xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
                yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
                '=========================================================
                x2 = ((EQTAnnée(ii + 1).j + 31) * CoefX) * A4
                Y2 = ((Ybi - (EQTAnnée(ii + 1).Co + 23) * CoefY) * A4)
                xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
                yy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
                Dim p1 As New PointF(xx1, yy1)
                Dim p2 As New PointF(xx2, yy2)
                'lignes plein; elle pas 'pointillé', vue l'emploi de 'tous' les points de la structure
                g.DrawLine(RougeM1, p1, p2)
            Next

        End If
        '__________________________
        '===========================================================================================================
        '___________________________________________
        '___________________________________________
        'Description à gauche dans Graphique N O 1: Max =+20mn MinI=-20mn  , valeurs=plage utilisée
        'Dans la route B Page paint.vb,  iplage =* iplage * 5.
        'Facteur de multiplication par 5 si LatJour-Lat < 55  = iplage 4 * 5 = 20. donc valeurs=+/-20.
        '===========================================================================================================
        If TestEQTP = 1 Then
            'Description à gauche dans Graphique N O 1 : Max =+20mn MinI=-20mn
            g.DrawString("+20 mn.", New Font("arial", 9), _
                       Brushes.Black, New PointF((10) * CoefX + (593), 35), sfVertical)
            ' Scale 1 prints exactly like scale 0.
            g.DrawString("+15 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (527), 35), sfVertical)
            g.DrawString("+10 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (461), 35), sfVertical)
            g.DrawString(" +5 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (395), 35), sfVertical)
            g.DrawString("  0 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (329), 35), sfVertical)
            g.DrawString(" -5 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (263), 35), sfVertical)
            g.DrawString("-10 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (197), 35), sfVertical)
            g.DrawString("-15 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (131), 35), sfVertical)
            g.DrawString("-20 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (65), 35), sfVertical)

            'Ligne 'centrale' 
            x1 = (Horizontales(20).x1) * CoefX * A4 : Y1 = ((Ybi - (Horizontales(20).y1) * CoefY) * A4)
            xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
            x2 = (Horizontales(20).x2) * CoefX * A4 : Y2 = (Ybi - (Horizontales(20).y2) * CoefY) * A4
            xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            xy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
            Dim pCentre1 As New PointF(xx1, yy1)
            Dim pCentre2 As New PointF(xx2, xy2)
            g.DrawLine(NoirM2, pCentre1, pCentre2)          ' ligne centrale Noire.
            '--------------------------------------------

            'DRAWING DES LIGNES pour le zéro sur le cadran = équation*******
            For ii As Integer = 0 To (upEQTAnnée - 2)
                x1 = ((EQTAnnée(ii).j + 31) * CoefX) * A4
                Y1 = (((Ybi - (EQTAnnée(ii).Co + 23) * CoefY)) * A4)
                xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
                yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
                '=========================================================
                x2 = ((EQTAnnée(ii + 1).j + 31) * CoefX) * A4
                Y2 = ((Ybi - (EQTAnnée(ii + 1).Co + 23) * CoefY) * A4)
                xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
                yy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
                Dim p1 As New PointF(xx1, yy1)
                Dim p2 As New PointF(xx2, yy2)
                'lignes plein; elle pas 'pointillé', vue l'emploi de 'tous' les points de la structure
                g.DrawLine(RougeM1, p1, p2)
            Next

        End If
        '=========================================================================================
        '___________________________________________
        '___________________________________________
        'Description à gauche dans Graphique N O 2: Max =+25mn MinI=-15mn , valeurs=plage utilisée divisée par 2 
        'Dans la route B Page paint.vb,  iplage =* iplage * 5.
        'Facteur de multiplication par 5 si LatJour-Lat < 55  = iplage * 5 = 20. donc valeurs=+/-***(22.5 ou 20 ???)
        '=========================================================================================
        If TestEQTP = 2 Then
            'Description à gauche dans Graphique N O 2: Max =+25mn MinI=-15mn
            'Facteur multiplication par 5 si LatJour-Lat < 55  = iplage 3.5 * 5 = 17.5 donc modulée/2. valeurs=+/-22.5.
            '(==== mais on veut ===PAS 22.5 mais 20 +5 +5). *******
            g.DrawString("+25 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (593), 35), sfVertical)
            g.DrawString("+20 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (527), 35), sfVertical)
            g.DrawString("+15 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (461), 35), sfVertical)
            g.DrawString("+10 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (395), 35), sfVertical)
            g.DrawString(" +5 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (329), 35), sfVertical)
            g.DrawString("  0 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (263), 35), sfVertical)
            g.DrawString(" -5 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (197), 35), sfVertical)
            g.DrawString("-10 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (131), 35), sfVertical)
            g.DrawString("-15 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (65), 35), sfVertical)
            'Ligne 'centrale' 
            x1 = (Horizontales(15).x1) * CoefX * A4 : Y1 = ((Ybi - (Horizontales(15).y1) * CoefY) * A4)
            xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
            x2 = (Horizontales(15).x2) * CoefX * A4 : Y2 = (Ybi - (Horizontales(15).y2) * CoefY) * A4
            xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            xy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
            Dim pCentre1 As New PointF(xx1, yy1)
            Dim pCentre2 As New PointF(xx2, xy2)
            g.DrawLine(NoirM2, pCentre1, pCentre2)         ' ligne centrale Noire.
            '--------------------------------------------
            'DRAWING DES LIGNES pour le zéro sur le cadran = équation*******
            For ii As Integer = 0 To (upEQTAnnée - 2)
                x1 = ((EQTAnnée(ii).j + 31) * CoefX) * A4
                ' Same -5 offset as on screen for scale 2, matching centre row 15.
                Y1 = (((Ybi - (EQTAnnée(ii).Co + 23 - 5) * CoefY)) * A4)
                xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
                yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
                '=========================================================
                x2 = ((EQTAnnée(ii + 1).j + 31) * CoefX) * A4
                Y2 = ((Ybi - (EQTAnnée(ii + 1).Co + 23 - 5) * CoefY) * A4)
                xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
                yy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
                Dim p1 As New PointF(xx1, yy1)
                Dim p2 As New PointF(xx2, yy2)

                g.DrawLine(RougeM1, p1, p2)
            Next

        End If
        '_________________________
        '===========================================================================================================
        '___________________________________________
        '___________________________________________
        'Description à gauche dans Graphique N O 3: Max =+30mn MinI=-10mn , valeurs=plage utilisée 
        'Dans la route B Page paint.vb,  iplage =* iplage * 5.
        'Facteur de multiplication par 5 si LatJour-Lat < 55  = iplage 2* 5 = 10.
        '===========================================================================================================
        If TestEQTP = 3 Then
            'Description à gauche dans Graphique N O 3: Max =+30mn MinI=-10mn
            g.DrawString("+30 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (593), 35), sfVertical)
            g.DrawString("+25 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (527), 35), sfVertical)
            g.DrawString("+20 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (461), 35), sfVertical)
            g.DrawString("+15 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (395), 35), sfVertical)
            g.DrawString("+10 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (329), 35), sfVertical)
            g.DrawString(" +5 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (263), 35), sfVertical)
            g.DrawString("  0 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (197), 35), sfVertical)
            g.DrawString(" -5 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (131), 35), sfVertical)
            g.DrawString("-10 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (65), 35), sfVertical)
            'Ligne 'centrale' 
            x1 = (Horizontales(10).x1) * CoefX * A4 : Y1 = ((Ybi - (Horizontales(10).y1) * CoefY) * A4)
            xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
            x2 = (Horizontales(10).x2) * CoefX * A4 : Y2 = (Ybi - (Horizontales(10).y2) * CoefY) * A4
            xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            xy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
            Dim pCentre1 As New PointF(xx1, yy1)
            Dim pCentre2 As New PointF(xx2, xy2)
            g.DrawLine(NoirM2, pCentre1, pCentre2)         ' ligne centrale Noire.
            '--------------------------------------------
            'DRAWING DES LIGNES pour le zéro sur le cadran = équation*******
            For ii As Integer = 0 To (upEQTAnnée - 2)
                x1 = ((EQTAnnée(ii).j + 31) * CoefX) * A4
                ' Same -10 offset as on screen for scale 3, matching centre row 10.
                Y1 = (((Ybi - (EQTAnnée(ii).Co + 23 - 10) * CoefY)) * A4)
                xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
                yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
                '=========================================================
                x2 = ((EQTAnnée(ii + 1).j + 31) * CoefX) * A4
                Y2 = ((Ybi - (EQTAnnée(ii + 1).Co + 23 - 10) * CoefY) * A4)
                xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
                yy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
                Dim p1 As New PointF(xx1, yy1)
                Dim p2 As New PointF(xx2, yy2)

                g.DrawLine(RougeM1, p1, p2)
            Next

        End If
        '_________________________________________________
        '___________________________________________
        'Description à gauche dans Graphique N O 4: Max =+35mn MinI=-5mn , valeurs=plage utilisée
        'Facteur de multiplication par 5 si LatJour-Lat < 55  = iplage 2* 5 = 10.
        '===========================================================================================================
        If TestEQTP = 4 Then
            'Description à gauche dans Graphique N O 4:
            g.DrawString("+35 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (593), 35), sfVertical)
            g.DrawString("+30 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (527), 35), sfVertical)
            g.DrawString("+25 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (461), 35), sfVertical)
            g.DrawString("+20 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (395), 35), sfVertical)
            g.DrawString("+15 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (329), 35), sfVertical)
            g.DrawString("+10 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (263), 35), sfVertical)
            g.DrawString(" +5 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (197), 35), sfVertical)
            g.DrawString("  0 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (131), 35), sfVertical)
            g.DrawString(" -5 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (65), 35), sfVertical)
            'Ligne 'centrale' 
            x1 = (Horizontales(5).x1) * CoefX * A4 : Y1 = ((Ybi - (Horizontales(5).y1) * CoefY) * A4)
            xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
            x2 = (Horizontales(5).x2) * CoefX * A4 : Y2 = (Ybi - (Horizontales(5).y2) * CoefY) * A4
            xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            xy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
            Dim pCentre1 As New PointF(xx1, yy1)
            Dim pCentre2 As New PointF(xx2, xy2)
            g.DrawLine(NoirM2, pCentre1, pCentre2)          ' ligne centrale Noire.
            '--------------------------------------------
            'DRAWING DES LIGNES pour le zéro sur le cadran = équation*******
            For ii As Integer = 0 To (upEQTAnnée - 2)
                x1 = ((EQTAnnée(ii).j + 31) * CoefX) * A4
                ' Same -15 offset as on screen for scale 4, matching centre row 5.
                Y1 = (((Ybi - (EQTAnnée(ii).Co + 23 - 15) * CoefY)) * A4)
                xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
                yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
                '=========================================================
                x2 = ((EQTAnnée(ii + 1).j + 31) * CoefX) * A4
                Y2 = ((Ybi - (EQTAnnée(ii + 1).Co + 23 - 15) * CoefY) * A4)
                xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
                yy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
                Dim p1 As New PointF(xx1, yy1)
                Dim p2 As New PointF(xx2, yy2)
                'lignes plein; elle pas 'pointillé', vue l'emploi de 'tous' les points de la structure
                g.DrawLine(RougeM1, p1, p2)
            Next
        End If
        '_________________________________________________
        '___________________________________________
        'Description à gauche dans Graphique N O 5: Max =+15mn MinI=-25mn , valeurs=plage utilisée
        'Facteur de multiplication par 5 si LatJour-Lat < 55  = iplage 2* 5 = 10.
        '===========================================================================================================
        If TestEQTP = 5 Then
            'Description à gauche dans Graphique N O 5: 
            g.DrawString("+15 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (593), 35), sfVertical)
            g.DrawString("+10 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (527), 35), sfVertical)
            g.DrawString(" +5 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (461), 35), sfVertical)
            g.DrawString("  0 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (395), 35), sfVertical)
            g.DrawString(" -5 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (329), 35), sfVertical)
            g.DrawString("-10 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (263), 35), sfVertical)
            g.DrawString("-15 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (197), 35), sfVertical)
            g.DrawString("-20 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (131), 35), sfVertical)
            g.DrawString("-25 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (65), 35), sfVertical)
            'Ligne 'centrale' 
            x1 = (Horizontales(25).x1) * CoefX * A4 : Y1 = ((Ybi - (Horizontales(25).y1) * CoefY) * A4)
            xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
            x2 = (Horizontales(25).x2) * CoefX * A4 : Y2 = (Ybi - (Horizontales(25).y2) * CoefY) * A4
            xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            xy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
            Dim pCentre1 As New PointF(xx1, yy1)
            Dim pCentre2 As New PointF(xx2, xy2)
            g.DrawLine(NoirM2, pCentre1, pCentre2)          ' ligne centrale Noire.
            '--------------------------------------------
            'DRAWING DES LIGNES pour le zéro sur le cadran = équation*******
            For ii As Integer = 0 To (upEQTAnnée - 2)
                x1 = ((EQTAnnée(ii).j + 31) * CoefX) * A4
                ' Same +5 offset as on screen for scale 5, matching centre row 25.
                Y1 = (((Ybi - (EQTAnnée(ii).Co + 23 + 5) * CoefY)) * A4)
                xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
                yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
                '=========================================================
                x2 = ((EQTAnnée(ii + 1).j + 31) * CoefX) * A4
                Y2 = ((Ybi - (EQTAnnée(ii + 1).Co + 23 + 5) * CoefY) * A4)
                xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
                yy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
                Dim p1 As New PointF(xx1, yy1)
                Dim p2 As New PointF(xx2, yy2)
                g.DrawLine(RougeM1, p1, p2)
            Next

        End If
        '_________________________________________________
        '___________________________________________
        'Description à gauche dans Graphique N O 6: ix=+10mn MinI=-30mn , valeurs=plage utilisée
        '===========================================================================================================
        If TestEQTP = 6 Then
            'Description à gauche dans Graphique N O 6: 
            g.DrawString("+10 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (593), 35), sfVertical)
            g.DrawString(" +5 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (527), 35), sfVertical)
            g.DrawString("  0 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (461), 35), sfVertical)
            g.DrawString(" -5 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (395), 35), sfVertical)
            g.DrawString("-10 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (329), 35), sfVertical)
            g.DrawString("-15 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (263), 35), sfVertical)
            g.DrawString("-20 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (197), 35), sfVertical)
            g.DrawString("-25 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (131), 35), sfVertical)
            g.DrawString("-30 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (65), 35), sfVertical)
            'Ligne 'centrale' 
            x1 = (Horizontales(30).x1) * CoefX * A4 : Y1 = ((Ybi - (Horizontales(30).y1) * CoefY) * A4)
            xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
            x2 = (Horizontales(30).x2) * CoefX * A4 : Y2 = (Ybi - (Horizontales(30).y2) * CoefY) * A4
            xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            xy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
            Dim pCentre1 As New PointF(xx1, yy1)
            Dim pCentre2 As New PointF(xx2, xy2)
            g.DrawLine(NoirM2, pCentre1, pCentre2)          ' ligne centrale Noire.
            '--------------------------------------------

            'DRAWING DES LIGNES pour le zéro sur le cadran = équation*******
            For ii As Integer = 0 To (upEQTAnnée - 2)
                x1 = ((EQTAnnée(ii).j + 31) * CoefX) * A4
                ' Same +10 offset as on screen for scale 6, matching centre row 30.
                Y1 = (((Ybi - (EQTAnnée(ii).Co + 23 + 10) * CoefY)) * A4)
                xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
                yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
                '=========================================================
                x2 = ((EQTAnnée(ii + 1).j + 31) * CoefX) * A4
                Y2 = ((Ybi - (EQTAnnée(ii + 1).Co + 23 + 10) * CoefY) * A4)
                xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
                yy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
                Dim p1 As New PointF(xx1, yy1)
                Dim p2 As New PointF(xx2, yy2)
                g.DrawLine(RougeM1, p1, p2)
            Next

        End If
        '_________________________________________________
        '___________________________________________
        'Description à gauche dans Graphique N O 7: iMax =+5mn MinI=-35mn , valeurs=plage utilisée
        '===========================================================================================================
        If TestEQTP = 7 Then
            'Description à gauche dans Graphique N O 7: 
            g.DrawString(" +5 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (593), 35), sfVertical)
            g.DrawString("  0 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (527), 35), sfVertical)
            g.DrawString(" -5 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (461), 35), sfVertical)
            g.DrawString("-10 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (395), 35), sfVertical)
            g.DrawString("-15 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (329), 35), sfVertical)
            g.DrawString("-20 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (263), 35), sfVertical)
            g.DrawString("-25 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (197), 35), sfVertical)
            g.DrawString("-30 mn.", New Font("arial", 9), _
                          Brushes.Black, New PointF((10) * CoefX + (131), 35), sfVertical)
            g.DrawString("-35 mn.", New Font("arial", 9), _
                         Brushes.Black, New PointF((10) * CoefX + (65), 35), sfVertical)
            'Ligne 'centrale' 
            x1 = (Horizontales(35).x1) * CoefX * A4 : Y1 = ((Ybi - (Horizontales(35).y1) * CoefY) * A4)
            xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
            x2 = (Horizontales(35).x2) * CoefX * A4 : Y2 = (Ybi - (Horizontales(35).y2) * CoefY) * A4
            xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
            'yy1 = (1st term) + (2nd term) + Y Center
            xy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
            Dim pCentre1 As New PointF(xx1, yy1)
            Dim pCentre2 As New PointF(xx2, xy2)
            g.DrawLine(NoirM2, pCentre1, pCentre2)          ' ligne centrale Noire.
            '--------------------------------------------
            'DRAWING DES LIGNES pour le zéro sur le cadran = équation*******
            For ii As Integer = 0 To (upEQTAnnée - 2)
                x1 = ((EQTAnnée(ii).j + 31) * CoefX) * A4
                ' Same +15 offset as on screen for scale 7, matching centre row 35.
                Y1 = (((Ybi - (EQTAnnée(ii).Co + 23 + 15) * CoefY)) * A4)
                xx1 = (x1 * Math.Cos(-Math.PI / 2) + (Y1 * Math.Sin(-Math.PI / 2))) + 710
                yy1 = (-x1 * Math.Sin(-Math.PI / 2) + (Y1 * (Math.Cos(-Math.PI / 2))))
                '=========================================================
                x2 = ((EQTAnnée(ii + 1).j + 31) * CoefX) * A4
                Y2 = ((Ybi - (EQTAnnée(ii + 1).Co + 23 + 15) * CoefY) * A4)
                xx2 = (x2 * Math.Cos(-Math.PI / 2) + (Y2 * Math.Sin(-Math.PI / 2))) + 710
                yy2 = (-x2 * Math.Sin(-Math.PI / 2) + (Y2 * (Math.Cos(-Math.PI / 2))))
                Dim p1 As New PointF(xx1, yy1)
                Dim p2 As New PointF(xx2, yy2)
                'lignes plein; elle pas 'pointillé', vue l'emploi de 'tous' les points de la structure
                g.DrawLine(RougeM1, p1, p2)
            Next

        End If
        '_________________________________________________

        'Focus sur le bouton Fermer.
        cmdFermer.Focus()
    End Sub

End Class
