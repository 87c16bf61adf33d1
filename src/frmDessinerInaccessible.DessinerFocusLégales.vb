Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paints the focus on the legal hour: the layers of the meridian focus (picMéridienne_Paint)
    ''' without the minutes and the mean-time meridian, with the legal-hour curves of the dial
    ''' instead, on the scale FocusLégalesParamètres sets for the box XHLMin..YHLMax.
    ''' </summary>
    Private Sub picFocusLégales_Paint(sender As Object, e As PaintEventArgs)
        DessinerFocusLégales(e.Graphics, Coef, dx, Ybi - dy, False)

        If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then
            lblCadranType.Text = "Focus sur l'heure en Temps Universel"
        Else
            lblCadranType.Text = "Focus sur l'heure moyenne locale"
        End If
        lblCadranType.Left = CInt(Me.Size.Width / 2) - lblCadranType.PreferredWidth / 2
        lblCadranType.ForeColor = Color.Aquamarine
        lblCadranType.Enabled = True
        lblCadranType.Visible = True
        ' Printing is enabled only once a full paint has reached this point.
        mnuImprimeEpure.Enabled = True
    End Sub

    ''' <summary>
    ''' Draws the legal-hour focus on g. A model point (X, Y) goes to (Ox + X * Echelle, Oy - Y *
    ''' Echelle): on screen Echelle = Coef, Ox = dx, Oy = Ybi - dy; on paper Echelle = A4 and the page
    ''' centre. On paper (Papier) the light pens of the black screen give way to dark ones, as in the
    ''' print handlers of this form.
    ''' </summary>
    Private Sub DessinerFocusLégales(g As Graphics, Echelle As Single, Ox As Single, Oy As Single, Papier As Boolean)
        Dim P = Function(X As Single, Y As Single) New PointF(Ox + X * Echelle, Oy - Y * Echelle)
        Dim j, f As Integer
        Dim Encre As Color = If(Papier, Color.Black, Color.White)
        Dim BrosseEncre As Brush = If(Papier, Brushes.Black, Brushes.White)
        ' Day curves blue to red in the north, red to blue in the south (columns 2 to 8, then TA..TG).
        Dim Nord() As Color = {Color.FromArgb(0, 0, 255), Color.FromArgb(59, 175, 255), Color.FromArgb(116, 255, 226), Color.FromArgb(168, 255, 173), Color.FromArgb(225, 255, 114), Color.FromArgb(255, 166, 56), Color.FromArgb(255, 0, 0)}
        Dim Sud() As Color = {Color.FromArgb(255, 0, 0), Color.FromArgb(255, 175, 59), Color.FromArgb(226, 255, 116), Color.FromArgb(173, 255, 168), Color.FromArgb(114, 255, 225), Color.FromArgb(56, 166, 255), Color.FromArgb(0, 0, 255)}
        ' On paper the day curves turn black under the temporary, Babylonian or Italic hours.
        Dim Noir As Boolean = Papier And (flagHeurestemporaires Or flagHeuresBabyloniques Or flagHeuresItaliques)
        Dim Couleur = Function(k As Integer) As Color
                          If Noir Then Return Color.Black
                          If flagColorVar = False Then Return Color.Red
                          If FlagHemiSud = True Then Return Sud(k)
                          Return Nord(k)
                      End Function
        Dim Epais As Single = If(Papier, 0.5F, 1.0F)

        'Table
        For j = 0 To upDssTB
            g.DrawLine(New Pen(Encre, If(Papier, 2.5F, 2.0F)), P(DssTB(j).x1, DssTB(j).y1), P(DssTB(j).x2, DssTB(j).y2))
        Next j
        'Cadre et trame
        If flagCadreTrame = True Then
            Dim PenCadre As New Pen(Color.Gray, Epais)
            For j = 0 To 4
                g.DrawLine(PenCadre, P(DssCad(j).x1, DssCad(j).y1), P(DssCad(j).x2, DssCad(j).y2))
            Next j
            For j = 0 To upTrame
                g.DrawLine(PenCadre, P(Trame(j).Ax, Trame(j).Ay), P(Trame(j).Bx, Trame(j).By))
            Next j
        End If
        'Cercles et pastilles : (X, Y) is the top-left corner, R the side of the box.
        For j = 0 To upDcliXY
            For f = 2 To 8
                If DcliXY(j, f).X <> 0 Then
                    Dim pt As PointF = P(DcliXY(j, f).X, DcliXY(j, f).Y)
                    Dim rect As New RectangleF(pt.X, pt.Y, DcliXY(j, 1).R * Echelle, DcliXY(j, 1).R * Echelle)
                    If flagBaCercles = False Then g.DrawEllipse(New Pen(Couleur(f - 2), Epais), rect)
                    If flagPastilles = True Then g.FillEllipse(New SolidBrush(Couleur(f - 2)), rect)
                End If
            Next f
        Next j
        'Cordes TA à TG
        If flagBaCercles = True Then
            Dim Cordes()() As CTA = {TA, TB, TC, TD, TE, TF, TG}
            Dim upCordes() As Integer = {upTA, upTB, upTC, upTD, upTE, upTF, upTG}
            For f = 0 To 6
                For j = 1 To upCordes(f) - 1
                    g.DrawLine(New Pen(Couleur(f), Epais), P(Cordes(f)(j - 1).X, Cordes(f)(j - 1).Y), P(Cordes(f)(j).X, Cordes(f)(j).Y))
                Next j
            Next f
        End If
        'Lignes des heures
        For j = 0 To upHeureXY
            g.DrawLine(New Pen(Encre, 1), P(HeureXY(j).x1, HeureXY(j).y1), P(HeureXY(j).x2, HeureXY(j).y2))
            Dim pt As PointF = P(HeureXY(j).x3, HeureXY(j).y3)
            g.DrawString(HeureXY(j).Heure, New Font("Arial", 12), BrosseEncre, New PointF(pt.X - 7 * Len(HeureXY(j).Heure), pt.Y))
        Next j
        'Heures temporaires
        If flagHeurestemporaires = True Then
            Dim PenTempo As New Pen(If(Papier, Color.Orange, Color.Gold))
            Dim BrosseTempo As Brush = If(Papier, Brushes.Orange, Brushes.Gold)
            If ValLATITUDE <= 58 Then
                For j = 0 To 12
                    g.DrawLine(PenTempo, P(HTempo(j, 0).x1, HTempo(j, 0).y1), P(HTempo(j, 1).x2, HTempo(j, 1).y2))
                    g.DrawString(HTempo(j, 0).NH, New Font("Arial", 8), BrosseTempo, P(HTempo(j, 1).Nx, HTempo(j, 1).Ny))
                Next j
            Else
                For j = 0 To 12
                    For f = 0 To 187
                        If HTempo(j, f).x1 <> 0 And HTempo(j, f + 1).y1 <> 0 Then g.DrawLine(PenTempo, P(HTempo(j, f).x1, HTempo(j, f).y1), P(HTempo(j, f + 1).x1, HTempo(j, f + 1).y1))
                    Next f
                    ' Slot 188 holds the label; when it is empty the label goes where each run ends.
                    If HTempo(j, 188).x1 <> 0 Then
                        g.DrawString(HTempo(j, 188).NH, New Font("Arial", 8), BrosseTempo, P(HTempo(j, 188).Nx, HTempo(j, 188).Ny))
                    Else
                        For f = 1 To 188
                            If HTempo(j, f).x1 = 0 And HTempo(j, f - 1).y1 <> 0 Then g.DrawString(HTempo(j, 188).NH, New Font("Arial", 8), BrosseTempo, P(HTempo(j, f - 1).x1, HTempo(j, f - 1).y1))
                        Next f
                    End If
                Next j
            End If
        End If
        'Heures babyloniques et italiques
        If flagHeuresBabyloniques = True Then
            For j = 0 To 25
                g.DrawLine(New Pen(Color.Turquoise), P(HBabylo(j, 0).x1, HBabylo(j, 0).y1), P(HBabylo(j, 1).x2, HBabylo(j, 1).y2))
            Next j
            For j = 0 To 24
                g.DrawString(HBabylo(j, 0).NH, New Font("Arial", 8), Brushes.Turquoise, P(HBabylo(j, 0).Nx, HBabylo(j, 0).Ny))
            Next j
        End If
        If flagHeuresItaliques = True Then
            For j = 0 To 25
                g.DrawLine(New Pen(Color.Magenta), P(HItaliq(j, 0).x1, HItaliq(j, 0).y1), P(HItaliq(j, 1).x2, HItaliq(j, 1).y2))
            Next j
            For j = 0 To 24
                g.DrawString(HItaliq(j, 0).NH, New Font("Arial", 8), Brushes.Magenta, P(HItaliq(j, 0).Nx, HItaliq(j, 0).Ny))
            Next j
        End If
        'Heures légales : both halves of the year, or the one chosen, each point with its own colour.
        If flagHeuresLégalesFait = True Then
            Dim PenRepère As New Pen(Encre, 1)
            If flagEffacerHeureLégale = True Or flagLégalHiverPrintemps = True Then
                For j = 1 To upLgHP - 1
                    If LgHP(j).Y <> 0 And LgHP(j + 1).Y <> 0 Then g.DrawLine(New Pen(Color.FromArgb(LgHP(j).R, LgHP(j).V, LgHP(j).B), 1.5), P(LgHP(j).X, LgHP(j).Y), P(LgHP(j + 1).X, LgHP(j + 1).Y))
                Next j
                For j = 1 To 6
                    Dim pt As PointF = P(DCHlegHP(j).X, DCHlegHP(j).Y)
                    g.DrawEllipse(PenRepère, New RectangleF(pt.X, pt.Y, DCHlegHP(j).R * Echelle, DCHlegHP(j).R * Echelle))
                Next j
            End If
            If flagEffacerHeureLégale = True Or flagLégalEtéAutomne = True Then
                For j = 1 To upLgEA - 1
                    If lgEA(j).Y <> 0 And lgEA(j + 1).Y <> 0 Then g.DrawLine(New Pen(Color.FromArgb(lgEA(j).R, lgEA(j).V, lgEA(j).B), 1.5), P(lgEA(j).X, lgEA(j).Y), P(lgEA(j + 1).X, lgEA(j + 1).Y))
                Next j
                For j = 1 To 6
                    Dim pt As PointF = P(DCHlegEA(j).X, DCHlegEA(j).Y)
                    g.DrawEllipse(PenRepère, New RectangleF(pt.X, pt.Y, DCHlegEA(j).R * Echelle, DCHlegEA(j).R * Echelle))
                Next j
            End If
        End If
        'Anniversaires
        If flagAnniversaireOK = True And (Papier = False Or FlagEffacerAnniversaire = False) Then
            For j = 0 To upDCAni
                If DCAni(j, 0).R <> 0 Then
                    Dim pt As PointF = P(DCAni(j, 1).X, DCAni(j, 1).Y)
                    g.DrawRectangle(New Pen(If(Papier, Color.DodgerBlue, Color.RoyalBlue), Epais), New Rectangle(CInt(pt.X), CInt(pt.Y), CInt(DCAni(j, 0).R * Echelle), CInt(DCAni(j, 0).R * Echelle)))
                End If
            Next j
        End If
        'Style droit : a cross 16 units wide with "SD" 15 units above.
        Dim SD As PointF = P(XSdC, YSdC)
        g.DrawLine(New Pen(Encre), SD.X - 8, SD.Y, SD.X + 8, SD.Y)
        g.DrawLine(New Pen(Encre), SD.X, SD.Y - 8, SD.X, SD.Y + 8)
        g.DrawString("SD", New Font("Arial", If(Papier, 8, 10)), BrosseEncre, New PointF(SD.X, SD.Y - 15))
    End Sub

End Class
