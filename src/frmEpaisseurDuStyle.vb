Imports System.Drawing.Printing


''' <summary>
''' Screen that turns the gnomon thickness into the offset of the second frame's corner, angle(2),
''' from the first, angle(1). It draws both axes in picAAA and prints a sheet. The on-screen drawing
''' is not to scale: only the direction of the offset is drawn, never its length.
''' </summary>
Public Class frmEpaisseurDuStyle


    Private g As Graphics

    'Les variables communes
    Private Coef As Double = 5 / 6 'coefficient pour l'imprimante. 
    Private Gisem As Double
    ''' <summary>
    ''' Corner and axis ends of frame (1), in picAAA pixels. They are set once on load and never
    ''' change.
    ''' </summary>
    Private a1x, a1y, a1HDx, a1HDy, a1VSx, a1VSy As Single
    Private angle1XY As String = "Angle(1) X=0,Y=0"
    Private Cadre1 As String = "Cadre(1)"
    Private Cad1X, Cad1Y As Single
    ''' <summary>
    ''' Corner and axis ends of frame (2), set by cmdCalculer_Click. They keep their last values
    ''' when no branch of the calculation matches.
    ''' </summary>
    Private a2x, a2y, a2HDx, a2HDy, a2VSx, a2VSy As Single
    Private angle2XY As String = "Angle(2) X=0,Y=0"
    Private Cadre2 As String = "Cadre(2)"
    Private TxCad2X, TxCad2Y, Cad2X, Cad2Y As Single
    ''' <summary>
    ''' Printer copies of the label positions, computed from the scaled corner and then shifted by
    ''' DécalX and DécalY at print time.
    ''' </summary>
    Private i_TxCad2X, i_TxCad2Y, i_Cad2X, i_Cad2Y As Single
    Private StyleGis As Double
    ''' <summary>
    ''' True once a thickness has been accepted. It stops a second calculation and lets the paint
    ''' handler draw frame (2). Only entering txtEpaisseur or closing the form clears it.
    ''' </summary>
    Private FlagCalculEp_OK As Boolean
    'Les variables communes pour l'impression A4
    Private DécalX, DécalY As Single ' [nouveau] "décalage" se sont les coordonnées des angles de la feuille imprimable dans la PrintDocument.
    ''' <summary>
    ''' Corners A to D of the printed frame: A bottom left, B top left, C top right, D bottom right.
    ''' </summary>
    Private aAx, aAy, aBx, aBy, aCx, aCy, aDx, aDy As Single ' [nouveau] coordonnées des angles de la feuille imprimable.

    Private Sub frmEpaisseurDuStyleInac_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        AddHandler picAAA.Paint, AddressOf PicAAA_Paint
        Me.Controls.Add(picAAA)
        g = CreateGraphics()
        ' The two calling forms stay disabled while this screen is open. cmdFermer_Click
        ' re-enables them.
        frmParamCadran.enable = False
        FrmCentreInaccessible.enable = False
        CenterToScreen()
        miseEnPlaceOrigine()
        picAAA.Enabled = True
        picAAA.Visible = True
    End Sub

#Region "Privé"
    'dessin des coordonnées un cadrant d'où origines coordonnées classiques et coordonnées relatives, cadres et style.
    'Le centre du cadran sera au centre de la pictureBox
    Private Sub miseEnPlaceOrigine()
        ' Degrees to radians. Every range test below assumes StyleGis lies between 0 and 2π. A
        ' value outside it matches neither summer range.
        StyleGis = RécupPosStyle * JP_DDR
        'Coordonnées X et Y de l'angle(1) et axes et cadre (1):
        a1x = 242 'vaut (pictureBox width)/2
        a1y = 363 'vaut (pictureBox height)- 45 (pour le cadre (343+20))
        a1HDx = 484 'vaut (pictureBox width)/2 + 242 = width
        a1HDy = 363
        a1VSx = 242
        a1VSy = 0 'vaut (pictureBox height)- (45+363)  = 0
        ' Fixed position of the "Cadre(1)" label on the horizontal axis of angle(1).
        Cad1X = 395
        Cad1Y = 363
    End Sub

    'cette Procedure réinitalise les valeurs et efface les inscriptions au cas où il s'agit d'un "changement d'avis " et on recommence
    ' les calculs avec une autre epaisseur.
    Private Sub txtEpaisseur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEpaisseur.Click, txtEpaisseur.Enter
        g.Dispose() 'efface l'image avec l'éventuel(le) 1er style et ou graphique
        picAAA.Enabled = False 'désactive la zone graphique
        ' Clears the accepted state so cmdCalculer can run again with a new thickness. Printing
        ' stays off until then.
        FlagCalculEp_OK = False 'réinitialise
        txtEpaisseur.Text = "" 'réinitialise
        txtX.Text = "" 'réinitialise
        txtY.Text = "" 'réinitialise
        txtX.Enabled = False 'desactive le txtX 
        txtY.Enabled = False 'desactive le txtY
        cmdImprimer.BackColor = Color.DarkGray ''grise le cmdImprimer
        cmdImprimer.Enabled = False 'desactive le cmdImprimer
        picAAA.Enabled = True 'reactive la zone graphique
    End Sub

    'Ici on calcule, dessin du 1er style et du 2me cadre avec arcs inférieurs( les arcs supérieurs seront faits dans une page de recadrage) et impression les caractéristiques
    'On  y met en place tous les éléments du cadran à fabriquer
    Private Sub cmdCalculer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalculer.Click
        ' Only the first calculation after a reset is done. Further clicks do nothing until
        ' txtEpaisseur is clicked or tabbed into.
        If FlagCalculEp_OK Then
            Exit Sub 'on a déjà fait
        Else 'premier calcul donc OK
            g.Dispose() 'efface l'image précédente, ici seulement l'axe horizontal
            picAAA.Enabled = False 'désactive la zone graphique

            Dim Alpha As Double
            Dim deltaX As Double
            Dim deltaY As Double
            ' Val reads only a leading number with a period as decimal separator. An entry such as
            ' "0,005" gives 0 and is rejected as zero. Only zero and values above 0.019 are
            ' refused.
            Dim Ep As Double = Val(txtEpaisseur.Text)
            If Ep = 0 Then
                MsgBox("L'épaisseur du style ne doit pas être nulle.", MsgBoxStyle.Critical, "Valeur nulle.")
                Exit Sub
            Else
                ' 0.019 m is the 19 mm limit shown in lblRappel.
                If Ep > 0.019 Then
                    MsgBox("L'épaisseur du style ne doit pas dépasser 19mm.", MsgBoxStyle.Critical, "Valeur trop grande.")
                    Exit Sub
                Else
                    ' Rewrites the entry with four decimals. "0.0190" fills the six characters
                    ' allowed by txtEpaisseur.
                    txtEpaisseur.Text = Format(Ep, "#0.0000")
                    'calculs du angle(2), donc valeur alpha theta et des coordonnées relatives du 2me angle
                    'facteur décisif  la position du style
                    ' 1er vérif des hémi


                    ' calculs pour HemiNord affichage longueur en mêtres des coordonnées
                    If FlagHemiNord Then
                        'en été
                        If flagSud Then
                            'style entre -180 et -90 donc entre 180 et 360 soit entre PI et 2*PI
                            If StyleGis > (JP_Pi) And StyleGis <= jp_360 Then
                                'calculs du angle(2) donc alpha
                                Alpha = StyleGis + JP_90
                                'coordonnées relatives du 2me angle:
                                deltaX = Ep * Math.Sin((jp_360 - Alpha))
                                ' Worked example, StyleGis = 270° (3π/2): Alpha = 2π, so the angle
                                ' used is 0. deltaX = 0 and deltaY = Ep. The screen corner moves
                                ' 80 px straight up to (242, 283).
                                deltaY = Ep * Math.Cos((jp_360 - Alpha))
                                ' The displayed sign is the fixed prefix followed by the formatted
                                ' value.
                                txtX.Text = "- " + Format(deltaX, "#0.0000")
                                txtY.Text = "+ " + Format(deltaY, "#0.0000")
                                ' The offset is always drawn 80 px long in the direction of the
                                ' real one, whatever Ep is.
                                a2x = 242 - (80 * Math.Sin((jp_360 - Alpha)))
                                a2y = 363 - (80 * Math.Cos((jp_360 - Alpha)))
                                a2HDx = 484
                                a2HDy = a2y
                                a2VSx = a2x
                                a2VSy = 0
                                ' For a corner moved left, the angle(2) label goes 95 px to its
                                ' left so it does not cover axis (1). The "Cadre(2)" label goes
                                ' 250 px up its vertical axis.
                                TxCad2X = a2x - 95
                                TxCad2Y = a2y - 15
                                Cad2X = a2x - 15
                                Cad2Y = a2y - 250
                                'en reduction pour imprimante
                                i_TxCad2X = CSng(a2x * Coef) - 95
                                i_TxCad2Y = CSng(a2y * Coef) - 13
                                i_Cad2X = CSng(a2x * Coef) - 15
                                i_Cad2Y = CSng(a2y * Coef) - 240
                            End If
                            'STYLE = OU > 0 ET >= MAIS < STRICT 180
                            If StyleGis >= 0 And StyleGis < (JP_Pi) Then
                                'calculs du angle(2) donc alpha
                                Alpha = StyleGis - JP_90
                                'coordonnées relatives du 2me angle:
                                deltaX = Ep * Math.Sin(Alpha)
                                ' Worked example, StyleGis = 135° (3π/4), Ep = 0.0100: Alpha =
                                ' π/4, so deltaX = deltaY = 0.0071. The screen corner moves to
                                ' (298.57, 306.43).
                                deltaY = Ep * Math.Cos(Alpha)
                                txtX.Text = "+ " + Format(deltaX, "#0.0000")
                                txtY.Text = "+ " + Format(deltaY, "#0.0000")
                                a2x = 242 + (80 * Math.Sin(Alpha))
                                a2y = 363 - (80 * Math.Cos(Alpha))
                                a2HDx = 484
                                a2HDy = a2y
                                a2VSx = a2x
                                a2VSy = 0
                                ' For a corner moved right, the labels sit to the right of the new
                                ' vertical axis.
                                TxCad2X = a2x + 10
                                TxCad2Y = a2y - 15
                                Cad2X = a2x
                                Cad2Y = a2y - 250
                                'en reduction pour imprimante
                                i_TxCad2X = CSng(a2x * Coef) + 7
                                i_TxCad2Y = CSng(a2y * Coef) - 13
                                i_Cad2X = CSng(a2x * Coef)
                                i_Cad2Y = CSng(a2y * Coef) - 240
                            End If
                        End If
                        'en hiver
                        If flagMatin Then
                            'CALCUL POUR MATIN
                            Alpha = StyleGis + jp_270
                            'coordonnées relatives du 2me angle:
                            deltaX = Ep * Math.Sin((jp_360 - Alpha))
                            ' In the northern hemisphere the flagSud, flagMatin and flagSoir
                            ' blocks are tested one after another. When more than one flag is set,
                            ' the last matching block decides every value.
                            deltaY = Ep * Math.Cos((jp_360 - Alpha))
                            txtX.Text = "- " + Format(deltaX, "#0.0000")
                            txtY.Text = "+ " + Format(deltaY, "#0.0000")
                            a2x = 242 - (80 * Math.Sin((jp_360 - Alpha)))
                            a2y = 363 - (80 * Math.Cos((jp_360 - Alpha)))
                            a2HDx = 484
                            a2HDy = a2y
                            a2VSx = a2x
                            a2VSy = 0
                            TxCad2X = a2x - 95
                            TxCad2Y = a2y - 15
                            Cad2X = a2x - 15
                            Cad2Y = a2y - 250
                            'en reduction pour imprimante
                            i_TxCad2X = CSng(a2x * Coef) - 95
                            i_TxCad2Y = CSng(a2y * Coef) - 13
                            i_Cad2X = CSng(a2x * Coef) - 15
                            i_Cad2Y = CSng(a2y * Coef) - 240

                        End If
                        If flagSoir Then
                            'CALCUL POUR SOIR
                            Alpha = StyleGis - jp_270
                            'coordonnées relatives du 2me angle:
                            deltaX = Ep * Math.Sin(Alpha)
                            ' The evening case uses Alpha = StyleGis - 3π/2 with the same formulas
                            ' as the upper summer range.
                            deltaY = Ep * Math.Cos(Alpha)
                            txtX.Text = "+ " + Format(deltaX, "#0.0000")
                            txtY.Text = "+ " + Format(deltaY, "#0.0000")
                            a2x = 242 + (80 * Math.Sin(Alpha))
                            a2y = 363 - (80 * Math.Cos(Alpha))
                            a2HDx = 484
                            a2HDy = a2y
                            a2VSx = a2x
                            a2VSy = 0
                            TxCad2X = a2x + 10
                            TxCad2Y = a2y - 15
                            Cad2X = a2x
                            Cad2Y = a2y - 250
                            'en reduction pour imprimante
                            i_TxCad2X = CSng(a2x * Coef) + 7
                            i_TxCad2Y = CSng(a2y * Coef) - 13
                            i_Cad2X = CSng(a2x * Coef)
                            i_Cad2Y = CSng(a2y * Coef) - 240
                        End If

                    End If

                    ' calculs pour HemiSud affichage longueur en mêtres des coordonnées


                    If FlagHemiSud Then

                        'en été
                        'style entre -180 et -90 donc entre 180 et 360 soit entre PI et 2*PI
                        If StyleGis > (JP_Pi) And StyleGis <= jp_360 Then
                            'calculs du angle(2) donc alpha
                            Alpha = StyleGis + JP_90
                            'coordonnées relatives du 2me angle:
                            deltaX = Ep * Math.Sin((jp_360 - Alpha))
                            ' In the southern hemisphere the summer ranges are tested without any
                            ' flag. One of them sets the values whenever StyleGis is in range, and
                            ' a set flagMatin or flagSoir then overwrites them.
                            deltaY = Ep * Math.Cos((jp_360 - Alpha))
                            txtX.Text = "- " + Format(deltaX, "#0.0000")
                            txtY.Text = "+ " + Format(deltaY, "#0.0000")
                            a2x = 242 - (80 * Math.Sin((jp_360 - Alpha)))
                            a2y = 363 - (80 * Math.Cos((jp_360 - Alpha)))
                            a2HDx = 484
                            a2HDy = a2y
                            a2VSx = a2x
                            a2VSy = 0
                            TxCad2X = a2x - 95
                            TxCad2Y = a2y - 15
                            Cad2X = a2x - 15
                            Cad2Y = a2y - 250
                            'en reduction pour imprimante
                            i_TxCad2X = CSng(a2x * Coef) - 95
                            i_TxCad2Y = CSng(a2y * Coef) - 13
                            i_Cad2X = CSng(a2x * Coef) - 15
                            i_Cad2Y = CSng(a2y * Coef) - 240
                        End If
                        'STYLE = OU > 0 ET >= MAIS < STRICT 180
                        If StyleGis >= 0 And StyleGis < (JP_Pi) Then
                            'calculs du angle(2) donc alpha
                            Alpha = StyleGis - JP_90
                            'coordonnées relatives du 2me angle:
                            deltaX = Ep * Math.Sin(Alpha)
                            deltaY = Ep * Math.Cos(Alpha)
                            txtX.Text = "+ " + Format(deltaX, "#0.0000")
                            txtY.Text = "+ " + Format(deltaY, "#0.0000")
                            a2x = 242 + (80 * Math.Sin(Alpha))
                            a2y = 363 - (80 * Math.Cos(Alpha))
                            a2HDx = 484
                            a2HDy = a2y
                            a2VSx = a2x
                            a2VSy = 0
                            TxCad2X = a2x + 10
                            TxCad2Y = a2y - 15
                            Cad2X = a2x
                            Cad2Y = a2y - 250
                            'en reduction pour imprimante
                            i_TxCad2X = CSng(a2x * Coef) + 7
                            i_TxCad2Y = CSng(a2y * Coef) - 13
                            i_Cad2X = CSng(a2x * Coef)
                            i_Cad2Y = CSng(a2y * Coef) - 240
                        End If

                        'en hiver
                        'CALCUL POUR MATIN
                        If flagMatin Then
                            ' Morning and evening swap formulas between hemispheres. Southern
                            ' morning uses the northern evening formula.
                            Alpha = StyleGis - jp_270
                            'coordonnées relatives du 2me angle:
                            deltaX = Ep * Math.Sin(Alpha)
                            deltaY = Ep * Math.Cos(Alpha)
                            txtX.Text = "+ " + Format(deltaX, "#0.0000")
                            txtY.Text = "+ " + Format(deltaY, "#0.0000")
                            a2x = 242 + (80 * Math.Sin(Alpha))
                            a2y = 363 - (80 * Math.Cos(Alpha))
                            a2HDx = 484
                            a2HDy = a2y
                            a2VSx = a2x
                            a2VSy = 0
                            TxCad2X = a2x + 10
                            TxCad2Y = a2y - 15
                            Cad2X = a2x
                            Cad2Y = a2y - 250
                            'en reduction pour imprimante
                            i_TxCad2X = CSng(a2x * Coef) + 7
                            i_TxCad2Y = CSng(a2y * Coef) - 13
                            i_Cad2X = CSng(a2x * Coef)
                            i_Cad2Y = CSng(a2y * Coef) - 240
                        End If
                        'CALCUL POUR SOIR
                        If flagSoir Then
                            ' Southern evening uses the northern morning formula.
                            Alpha = StyleGis + jp_270
                            'coordonnées relatives du 2me angle:
                            deltaX = Ep * Math.Sin((jp_360 - Alpha))
                            deltaY = Ep * Math.Cos((jp_360 - Alpha))
                            txtX.Text = "- " + Format(deltaX, "#0.0000")
                            txtY.Text = "+ " + Format(deltaY, "#0.0000")
                            a2x = 242 - (80 * Math.Sin((jp_360 - Alpha)))
                            a2y = 363 - (80 * Math.Cos((jp_360 - Alpha)))
                            a2HDx = 484
                            a2HDy = a2y
                            a2VSx = a2x
                            a2VSy = 0
                            TxCad2X = a2x - 95
                            TxCad2Y = a2y - 15
                            Cad2X = a2x - 15
                            Cad2Y = a2y - 250
                            'en reduction pour imprimante
                            i_TxCad2X = CSng(a2x * Coef) - 95
                            i_TxCad2Y = CSng(a2y * Coef) - 13
                            i_Cad2X = CSng(a2x * Coef) - 15
                            i_Cad2Y = CSng(a2y * Coef) - 240
                        End If
                    End If

                    txtX.Enabled = True
                    txtY.Enabled = True
                    cmdImprimer.BackColor = Color.Lime
                    cmdImprimer.Enabled = True
                    ' The flag must be set before the next repaint so PicAAA_Paint draws axis (2).
                    ' The print corners are prepared only after a successful calculation.
                    FlagCalculEp_OK = True
                    picAAA.Enabled = True
                    ParamètresImprimeGraphique()
                End If
            End If
        End If
    End Sub
#End Region

#Region "Publics"
    ' Ici le programme envoie le style à l'impression
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' 100 tenths of a millimetre (10 mm) in display units, hundredths of an inch: 39.
        Dim margeMax As Integer = PrinterUnitConvert.Convert(100, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.Display)
        With pd_printPage.DefaultPageSettings
            .Landscape = False
            .Color = False
            .Margins = New Printing.Margins(margeMax, margeMax, margeMax, margeMax)
        End With
        Try
            Dim PrintDoc As New PrintDocument()
            PrintDoc.DefaultPageSettings = pd_printPage.DefaultPageSettings
            AddHandler PrintDoc.PrintPage, AddressOf pd_ImprimeEpaisseur
            ' Printing goes straight to the default printer, and any failure, such as no printer,
            ' is only shown in a message box.
            PrintDoc.Print()
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        Finally
        End Try
    End Sub
    't Procedure de fermeture du programme
    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        FlagCalculEp_OK = False
        frmParamCadran.enable = True
        FrmCentreInaccessible.enable = True
        Close()
    End Sub
    'paint pour les dessins du cadran avant calcul de l'épaisseur, dessin du 1er angle et du cadre 1 et dessin des pts coordonnées du cadrant à fabriquer
    Private Sub PicAAA_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picAAA.Paint
        'màj objet Graphics pour utiliser les propriétés, méthodes et constructeurs de Graphics 
        Dim g As Graphics = e.Graphics

        'Déclare deux Pens (plumes), une blanche et une lime.
        Dim myPen As Pen = New Pen(Color.White)
        Dim myPenLime As Pen = New Pen(Color.Lime)

        'déclare ttes les variables
        Dim pt1 As PointF 'angle1
        Dim pt1HD As PointF 'horizontalDroit
        Dim pt1VS As PointF 'verticalSupérieur

        '2me couple de variable pour l'angle2 et la bissectrice:
        Dim pt2 As PointF 'angle2
        Dim pt2HD As PointF 'horizontalDroit
        Dim pt2VS As PointF 'verticalSupérieur
        'coordonnées de l'angle(1)
        pt1 = New PointF(a1x, a1y)
        pt1HD = New PointF(a1HDx, a1HDy)
        pt1VS = New PointF(a1VSx, a1VSy)
        'donc axe(1)
        g.DrawLine(myPen, pt1, pt1HD)
        g.DrawLine(myPen, pt1, pt1VS)
        g.DrawString(angle1XY, New Font("Arial", 8), Brushes.White, New PointF(a1x + 5, a1y))
        g.DrawString(Cadre1, New Font("Arial", 8), Brushes.White, New PointF(Cad1X + 5, Cad1Y))
        'Les coordonnées et les cadres sont calculés après appui sur le bouton cmdCalculer et à cet endroit on dessine tout le reste.
        If FlagCalculEp_OK Then
            'dessin des lignes pour la situation inf. gauche du cadre(2) :
            pt2 = New PointF(a2x, a2y)
            pt2HD = New PointF(a2HDx, a2HDy)
            pt2VS = New PointF(a2VSx, a2VSy)
            'donc affichage axe(2) de couleur lime
            g.DrawLine(myPenLime, pt2, pt2HD)
            g.DrawLine(myPenLime, pt2, pt2VS)
            'et texte en haut à gauche des cadres:
            g.DrawString(angle2XY, New Font("Arial", 8), Brushes.Lime, New PointF(TxCad2X, TxCad2Y))
            Dim nFormat As New StringFormat
            ' Writes "Cadre(2)" vertically, upward along the new vertical axis.
            nFormat.FormatFlags = StringFormatFlags.DirectionVertical
            'avec StringFormat à cette hauteur on écrit à la verticale
            g.DrawString(Cadre2, New Font("Arial", 8), Brushes.Lime, Cad2X, Cad2Y, nFormat)
        End If

    End Sub
    'ici on définit les paramètres d'impressions
    Private Sub ParamètresImprimeGraphique()
        ' Fixed page position of the printed frame, independent of the margins. Only the text is
        ' placed relative to MarginBounds.
        DécalX = 202
        DécalY = 295 'définition du décalage.
        'd'abord les angles est défini par rapport à l'image dans la picPapillon et on tient compte de la réduction pour l'imprimante.
        aAx = 0 + DécalX
        ' 484 * 5/6 = 403.33, so the printed square spans from (202, 295) to (605.33, 698.33).
        aAy = CSng(484 * Coef) + DécalY
        aBx = 0 + DécalX '484 est la base et, en même temps la verticale droite du nouveau cadre,
        aBy = 0 + DécalY 'dans l'image.
        aCx = CSng(484 * Coef) + DécalX
        aCy = 0 + DécalY
        aDx = CSng(484 * Coef) + DécalX
        aDy = CSng(484 * Coef) + DécalY
    End Sub

    'impression d'un A4 avec les coordonnées de l'angle et dessin
    Private Sub pd_ImprimeEpaisseur(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)

        Dim gr As Graphics = ev.Graphics
        Dim mgLeft As Single = ev.MarginBounds.Left
        Dim mgTop As Single = ev.MarginBounds.Top

        Dim NewPage As String = Nothing
        Dim l_regular As New Font("Arial", 8)
        Dim l_bold As New Font("Arial", 8, FontStyle.Bold)
        ' Every text row is a multiple of the 8 pt Arial line height. Changing that font moves
        ' every row, but the drawing stays at its fixed page coordinates and may then overlap.
        Dim lineHeight As Single = l_regular.GetHeight(gr)
        Dim h_regular As New Font("Arial", 11)

        Dim blackBrush = New SolidBrush(Color.Black)
        Dim blueBrush = New SolidBrush(Color.Blue)
        Dim nLn As Integer = 0
        Dim s As String = "Epaisseur du style et déplacement du cadre."
        'par défaut lors de la conception de l'image, l'échelle est un pixel pour un 1/100eme de centimêtre

        NewPage = s
        gr.DrawString(NewPage, h_regular, blackBrush, mgLeft, mgTop, New StringFormat)
        'la page est imprimée sur une feuille A4, le processus sera donc différent par rapport à l'image étant donné que l'ecran pdb est plus petit que la feuille A4.
        'les textes seront en 10pt soit 4 datas.
        NewPage = frmParamCadran.txtLieuDit.Text
        gr.DrawString(NewPage, l_regular, blackBrush, mgLeft, mgTop + (2 * lineHeight), New StringFormat)
        'récupération et formatage des coordonnées du cadrant:
        Dim LatitudeY As String = "Latitude: " + frmParamCadran.txtLatDeg.Text + "°" + frmParamCadran.txtLatMin.Text + "'" + _
                                      frmParamCadran.txtLatSec.Text + "'' " + frmParamCadran.lblNordSud.Text
        Dim LongitudeX As String = "Longitude: " + frmParamCadran.txtLongDeg.Text + "°" + frmParamCadran.txtLongMin.Text + "'" + _
                                        frmParamCadran.txtLongSec.Text + "'' " + frmParamCadran.lblEstOuest.Text

        Dim declinaison As String
        Dim MeridSeptenAustral As String = frmParamCadran.lblWE.Text
        ' Later flags override earlier ones. lblWE's text is kept only when none of the three is
        ' set.
        If flagMéridional Then MeridSeptenAustral = "Méridional"
        If flagSeptentrional Then MeridSeptenAustral = "Septentrional"
        If flagAustral Then MeridSeptenAustral = "Austral"
        declinaison = "Déclinaison: " + frmParamCadran.txtDécliDeg.Text + "°" + frmParamCadran.txtDécliMin.Text + "'" + _
                                       frmParamCadran.txtDécliSec.Text + "'' " + MeridSeptenAustral
        NewPage = LatitudeY + "      " + LongitudeX + "      " + declinaison
        gr.DrawString(NewPage, l_regular, blackBrush, mgLeft, mgTop + (3 * lineHeight), New StringFormat)
        'Si on est dans un cran avec un style tronqué ou un style complet.
        If FrmCentreInaccessible.optStyleTronqué.Checked Then
            NewPage = "Style tronqué: " + FrmCentreInaccessible.txtDimStyle.Text
        End If
        If FrmCentreInaccessible.optStyleMaxi.Checked Then
            NewPage = "Style de grande largeur: " + FrmCentreInaccessible.txtDimStyle.Text
        End If
        gr.DrawString(NewPage, l_regular, blackBrush, mgLeft, mgTop + (4 * lineHeight), New StringFormat)
        NewPage = "Cadran à centre inaccessible." + frmParamCadran.txtStyleRapp.Text
        gr.DrawString(NewPage, l_regular, blueBrush, mgLeft, mgTop + (5 * lineHeight), New StringFormat)
        NewPage = "Epaisseur du style:  " + txtEpaisseur.Text
        gr.DrawString(NewPage, l_regular, blackBrush, mgLeft, mgTop + (7 * lineHeight), New StringFormat)
        'bissectrice et Coordonnées angle
        NewPage = "Coordonnées de l'angle inférieur gauche du cadre."
        gr.DrawString(NewPage, l_regular, blackBrush, mgLeft, mgTop + (9 * lineHeight), New StringFormat)
        NewPage = "Angle(2) relatif à Angle(1):      X= " + txtX.Text + "    Y= " + txtY.Text
        gr.DrawString(NewPage, l_regular, blackBrush, mgLeft, mgTop + (10 * lineHeight), New StringFormat)
        'début du dessin,
        '1er deux pens,une noire la seconde lime:
        Dim myPen As Pen = New Pen(Color.Black, 1) 'contour noir fin
        Dim myPenLime As Pen = New Pen(Color.Lime, 1) 'contour lime fin
        Dim pt1 As PointF ' coordonnées de l'angle inférieur gauche du cadre
        Dim pt2 As PointF 'début cadre supérieur
        Dim pt7 As PointF
        Dim pt8 As PointF
        ' les coins A,B,C,D du nouveau cadre:
        pt1 = New PointF(aAx, aAy)
        pt2 = New PointF(aBx, aBy) 'même pt2 pour premier cadre
        pt7 = New PointF(aCx, aCy)
        pt8 = New PointF(aDx, aDy)
        'début vé comme on dessine un cadre.
        gr.DrawLine(myPen, pt1, pt2) 'verticale gauche
        gr.DrawLine(myPen, pt2, pt7) 'horizontale haut
        gr.DrawLine(myPen, pt7, pt8) 'verticale droite
        gr.DrawLine(myPen, pt8, pt1) 'horizontale bas; complété en vé
        '    angle a1 cadre B
        Dim pt3 As PointF
        Dim pt3HD As PointF 'horizontalDroit
        Dim pt3VS As PointF 'verticalSupérieur
        'coordonnées de l'angle(1) pour le 2me cadre
        pt3 = New PointF((a1x * Coef) + DécalX, (a1y * Coef) + DécalY)
        pt3HD = New PointF((a1HDx * Coef) + DécalX, (a1HDy * Coef) + DécalY)
        pt3VS = New PointF((a1VSx * Coef) + DécalX, (a1VSy * Coef) + DécalY)
        'donc axe(1) complétant le cadre B
        gr.DrawLine(myPen, pt3, pt3HD)
        gr.DrawLine(myPen, pt3, pt3VS)
        'affichage dans cadre(1) du 2me cadre du angle(1) et texte en haut à gauche des cadres:
        gr.DrawString(angle1XY, New Font("Arial", 8), Brushes.Black, New PointF((a1x * Coef) + DécalX, (a1y * Coef) + DécalY))
        gr.DrawString(Cadre1, New Font("Arial", 8), Brushes.Black, New PointF((Cad1X * Coef) + DécalX, (Cad1Y * Coef) + DécalY))

        'dessin des lignes pour la situation inf. gauche du nouveau cadre(3) :
        Dim pt4 As PointF
        Dim pt4HD As PointF
        Dim pt4VS As PointF
        pt4 = New PointF((a2x * Coef) + DécalX, (a2y * Coef) + DécalY)
        pt4HD = New PointF((a2HDx * Coef) + DécalX, (a2HDy * Coef) + DécalY)
        pt4VS = New PointF((a2VSx * Coef) + DécalX, (a2VSy * Coef) + DécalY)
        'donc affichage axe(2) de couleur lime
        gr.DrawLine(myPenLime, pt4, pt4HD)
        gr.DrawLine(myPenLime, pt4, pt4VS)
        'et texte en haut à gauche des cadres:
        gr.DrawString(angle2XY, New Font("Arial", 8), Brushes.Lime, New PointF(i_TxCad2X + DécalX, i_TxCad2Y + DécalY))
        Dim nFormat As New StringFormat
        nFormat.FormatFlags = StringFormatFlags.DirectionVertical
        'avec StringFormat à cette hauteur on écrit à la verticale
        gr.DrawString(Cadre2, New Font("Arial", 8), Brushes.Lime, i_Cad2X + DécalX, (i_Cad2Y * Coef) + DécalY, nFormat)

        'imprime un texte des ajustements à faire:
        s = "Zoom sur l'angle inférieur gauche du cadre."
        ' The 197-unit indent and the rows from 47 down are placed by hand beneath the drawing.
        ' The indents on the advice lines continue the text after each blue heading on the same
        ' row.
        gr.DrawString(s, l_regular, blackBrush, mgLeft + 197, mgTop + (47 * lineHeight), New StringFormat)
        s = "__Les lignes horaires"
        gr.DrawString(s, l_regular, blueBrush, mgLeft, mgTop + (54 * lineHeight), New StringFormat)
        s = "seront dessinées de part et d'autre du style. Dans le cas du style tronqué, le prolongement"
        gr.DrawString(s, l_regular, blackBrush, mgLeft + 110, mgTop + (54 * lineHeight), New StringFormat)
        s = "du style sera laissé vide."
        gr.DrawString(s, l_regular, blackBrush, mgLeft, mgTop + (55 * lineHeight), New StringFormat)

        s = "__Les heures temporaires, babyloniques et italiques"
        gr.DrawString(s, l_regular, blueBrush, mgLeft, mgTop + (56 * lineHeight), New StringFormat)
        s = "seront complètement dessinées avec les 2 cadres. Il en résultera"
        gr.DrawString(s, l_regular, blackBrush, mgLeft + 263, mgTop + (56 * lineHeight), New StringFormat)
        s = "2 lignes parallèles pour chaque droite horaire. Seules les parties correspondantes à chaque plage horaire seront"
        gr.DrawString(s, l_regular, blackBrush, mgLeft, mgTop + (57 * lineHeight), New StringFormat)
        s = "conservées.Dans le cas du style style tronqué, le prolongement du style sera laissé vide."
        gr.DrawString(s, l_regular, blackBrush, mgLeft, mgTop + (58 * lineHeight), New StringFormat)

        s = "__Les heures sidérales"
        gr.DrawString(s, l_regular, blueBrush, mgLeft, mgTop + (59 * lineHeight), New StringFormat)
        s = "seront complètement dessinées avec les 2 cadres. Il en résultera 2 lignes parallèles pour"
        gr.DrawString(s, l_regular, blackBrush, mgLeft + 120, mgTop + (59 * lineHeight), New StringFormat)
        s = "chaque droite horaire. Seules les parties correspondantes à chaque plage horaire seront conservées. Dans le cas"
        gr.DrawString(s, l_regular, blackBrush, mgLeft, mgTop + (60 * lineHeight), New StringFormat)
        s = "du style style tronqué, le prolongement du style sera laissé vide."
        gr.DrawString(s, l_regular, blackBrush, mgLeft, mgTop + (61 * lineHeight), New StringFormat)

        s = "__Les coordonnées horizontales"
        gr.DrawString(s, l_regular, blueBrush, mgLeft, mgTop + (62 * lineHeight), New StringFormat)
        s = "seront dessinées avec les 2 cadres. Pour le dessin,les recommandations sont les"
        gr.DrawString(s, l_regular, blackBrush, mgLeft + 165, mgTop + (62 * lineHeight), New StringFormat)
        s = "mêmes que ci-dessus."
        gr.DrawString(s, l_regular, blackBrush, mgLeft, mgTop + (63 * lineHeight), New StringFormat)

        s = "__Pour les cadrans d'heures sidérales ou de coordonnées horizontales, il préférable d'utiliser un style conique."
        gr.DrawString(s, l_regular, blueBrush, mgLeft, mgTop + (64 * lineHeight), New StringFormat)
    End Sub
#End Region
End Class
