Option Explicit On

Public Class frmPhotoSat

    ''' <summary>
    ''' Number of finished measurements (0 to 5). It is reset by pasting an image and by the click
    ''' that follows the fourth result.
    ''' </summary>
    Dim Compteur As Integer

    Dim Hémisphère As String

    Dim EstOuOuest As String '' Longitude Ouest (Est ) Le soleil est à l'Ouest (Est) au méridien de Greenwich.

    Dim ValDécli, ValDécli_1, ValDécli_2, ValDécli_3, ValDécli_4 As Double

    Dim StrDécl_1, StrDécl_2, Décli_2, StrDécl_3, Décli_3, StrDécl_4 As String

    Dim Px1, Py1, Px2, Py2, P3x, P3y, EMx, EMy As Single

    Dim Gisem As Double

    ''' <summary>
    ''' Click states: flagP1fait means the first wall point is set and a rubber-band line follows
    ''' the mouse; flagP2Fait means the wall line is finished; flagP3 means the sun side is clicked
    ''' and the result is shown.
    ''' </summary>
    Dim flagP1fait, flagP2Fait, flagP3 As Boolean

    Private Sub frmPhotoSat_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Turned back on by mnuFermer_Click once this form is closed.
        frmParamCadran.enable = False

        Me.CenterToScreen()

        ''Le soleil brillant, émet le plus de rayons vers l'Équateur, c'est pourquoi dans l'hémisphère boréal qui a un climat plus froid que l'hémisphère Sud, 
        ''le soleil est plutôt incliné vers le Sud

        Hémisphère = frmParamCadran.lblNordSud.Text
        ' CalculOrientation compares with "NORD" and "SUD" only, so the label text is turned to
        ' upper case here.
        If Hémisphère = "Nord" Then Hémisphère = "NORD"
        If Hémisphère = "Sud" Then Hémisphère = "SUD"

    End Sub

    '' Menu

    Private Sub mnuColler_Click(sender As Object, e As EventArgs) Handles mnuColler.Click

        ' Both pictures hold the same image. picSat is used to draw the wall, and picAAA shows the
        ' finished line for the sun-side click. Clipboard.GetImage returns Nothing when the
        ' clipboard holds no image.
        Me.picAAA.Image = Clipboard.GetImage()
        Me.picSat.Image = Clipboard.GetImage()

        picAAA.Enabled = False

        picAAA.Visible = False

        picSat.Enabled = True

        picSat.Visible = True

        Compteur = 0
    End Sub

    Private Sub mnuAfficherProcédure_Click(sender As Object, e As EventArgs) Handles mnuAfficherProcédure.Click

        frmInfoPhotoSat.Show()

        frmInfoPhotoSat.BringToFront()

    End Sub

    Private Sub mnuFermer_Click(sender As Object, e As EventArgs) Handles mnuFermer.Click

        Form.ActiveForm.Close()

        frmParamCadran.enable = True

    End Sub

    '' Sur PicSat, on a 2 états:
    ''       flagP1fait = False, lors de ce premier clic, on définit le premier point P1 (Px1, Py1).
    '       flagP1fait = True, lors du deuxième clic, on définit le deuxième point P2 (Px2, Py2).

    Private Sub picSat_Click(sender As Object, e As EventArgs) Handles picSat.Click
        ' Lorsqu'on clique sur picSat

        If Compteur = 5 Then

            lblInfo.Visible = False

            flagP1fait = False : flagP2Fait = False : flagP3 = False

            LblDéclinaison.Text = ""

            ValDécli = 0 : ValDécli_1 = 0 : ValDécli_2 = 0 : ValDécli_3 = 0 : ValDécli_4 = 0

            StrDécl_1 = Nothing : StrDécl_2 = Nothing : Décli_2 = Nothing : StrDécl_3 = Nothing : Décli_3 = Nothing : StrDécl_4 = Nothing

            Compteur = 0

        End If

        If flagP1fait = True Then

            Px2 = Control.MousePosition.X

            ' picSat sits 45 pixels below the top of the form. The form is maximized and
            ' borderless, so screen Y minus 45 is taken as the picture Y, and screen X as the
            ' picture X.
            Py2 = Control.MousePosition.Y - 45

            picSat.Refresh() ' Dessiner dans le picturebox

            ' Clearing flagP1fait stops the rubber band; the next mouse move over picSat swaps in
            ' picAAA.
            flagP2Fait = True : flagP1fait = False

            Exit Sub ' Quitter la procédure

        End If

        Px1 = Control.MousePosition.X

        Py1 = Control.MousePosition.Y - 45

        picSat.Refresh()

        flagP1fait = True

    End Sub

    Private Sub picSat_MouseMove(sender As Object, e As MouseEventArgs) Handles picSat.MouseMove

        ' Once the wall line is finished, picAAA, which draws the fixed P1-P2 segment, takes over
        ' the clicks.
        If flagP2Fait = True Then
            '' Lancer picAAA en avant plan

            picAAA.Enabled = True : picAAA.Visible = True : picSat.Enabled = False : picSat.Visible = False

            Exit Sub

        End If

        EMx = Control.MousePosition.X

        EMy = Control.MousePosition.Y - 45

        picSat.Refresh()

    End Sub

    Private Sub picSat_Paint(sender As Object, e As PaintEventArgs) Handles picSat.Paint

        Dim Dessin As Pen

        Dessin = New Pen(Color.White)

        If (flagP1fait) Then

            Dim X As New PointF(Px1, Py1)

            Dim Y As New PointF(EMx, EMy)

            e.Graphics.DrawLine(Dessin, X, Y)

        End If

        Dessin.Dispose()

        e.Dispose()

    End Sub

    Private Sub picAAA_Click(sender As Object, e As EventArgs) Handles picAAA.Click
        ' Lorsqu'on clique sur picAAA

        If Compteur = 5 Then

            lblInfo.Visible = False

            picAAA.Visible = False

            picSat.Enabled = True : picSat.Visible = True : picAAA.Enabled = False : picAAA.Visible = False

            flagP1fait = False : flagP2Fait = False : flagP3 = False

            LblDéclinaison.Text = ""

            ValDécli = 0 : ValDécli_1 = 0 : ValDécli_2 = 0 : ValDécli_3 = 0 : ValDécli_4 = 0

            StrDécl_1 = Nothing : StrDécl_2 = Nothing : Décli_2 = Nothing : StrDécl_3 = Nothing : Décli_3 = Nothing : StrDécl_4 = Nothing

            Compteur = 0

            Exit Sub

        End If

        ' A click after a shown result goes back to picSat for the next line; Compteur is kept, so
        ' the next result fills the next slot.
        If flagP3 = True Then
            ' Lancer picSat en avant plan

            lblInfo.Visible = False

            picAAA.Enabled = False : picAAA.Visible = False : picSat.Enabled = True : picSat.Visible = True

            flagP1fait = False : flagP2Fait = False : flagP3 = False

            Exit Sub

        End If

        P3x = Control.MousePosition.X

        P3y = Control.MousePosition.Y - 45

        picAAA.Refresh()

        flagP3 = True

        ' Refresh comes first so the line is drawn before the result is computed.
        Dim Q1x As Single = Px1, Q1y As Single = Py1, Q2x As Single = Px2, Q2y As Single = Py2
        CalculOrientation()
        Px1 = Q1x : Py1 = Q1y : Px2 = Q2x : Py2 = Q2y

    End Sub

    Private Sub picAAA_Paint(sender As Object, e As PaintEventArgs) Handles picAAA.Paint

        Dim Dessin As Pen

        Dessin = New Pen(Color.White)

        If flagP2Fait Then

            Dim X As New PointF(Px1, Py1)

            Dim Y As New PointF(Px2, Py2)

            e.Graphics.DrawLine(Dessin, X, Y)

        End If

        Dessin.Dispose()

        e.Dispose()

    End Sub

    Private Sub CalculOrientation()

        Dim P1x, P1y, P2x, P2y As Single

        Dim DifX, DifY, alpha As Double

        Dim Ch As String = ""

        ''Repère en pixels :   Px.     O______ x pixel (screen)


        ''                       y      |   P1
        ''                       pixel P2
        ''                        (screen)

        ''Une fois affiché P1p1x + Long * cos(gisem); Py1 - Long * sin(gisem), repère standard


        ''                    y
        ''                    |   P1
        ''                    P2
        ''                 O_____ x


        ''Pour garder le Gisement inverse de l'affichage

        Py1 = - (Py1) : Py2 = -(Py2) : P3y = -(P3y)

        ' The copies are needed because the one-line If below runs all its statements: Px1/Py1 are
        ' overwritten before Px2/Py2 are set.
        P1x = Px1 : P1y = Py1 : P2x = Px2 : P2y = Py2

        '' P1 doit être le point se trouvant à l'Ouest
        If Px2 < Px1 Or (Px2 = Px1 And Py2 > Py1) Then Px1 = P2x : Py1 = P2y : Px2 = P1x : Py2 = P1y

        ' After the swap dx >= 0, so alpha, the wall bearing from its west end, lies between 0 and
        ' π.
        DifX = (Px2 - Px1) : DifY = (Py2 - Py1)

        MadamZo(DifX, DifY)

        alpha = Gisem

        ' Bearing from the west end P1 to the sun-side click P3, between 0 and 2π. Comparing it
        ' with alpha tells which side of the wall was clicked.
        DifX = (P3x - Px1) : DifY = (P3y - Py1)

        MadamZo(DifX, DifY)

        '' Le Gisement entre 2 points (étoiles), c'est la façon dont la Lunette ou PhotoSat doit se déplacer pour passer d'une étoile à l'autre.
        '' Le Gisement P1GP2 = Gisement P1GP3 - alpha (on tourne dans le sens antiH)

        '' Imaginons que P1 est restée fixe, qu'on déplace la lunette APRÈS La 1re POSE


        '' Si (x2 >x1 = x3) et (y2 > y1 > y3), l'angle tombe dans le 1er cadran et la Déclinaison est négative Nord EST du (N.E) ( à l'Est). 
        ''                                       0 <= ValDécli <= 90 + 90 = 180°, Décli. Nord EST, l'angle vaut 270°.

        ''Si (x2 > x3) et (y2 > y1 < y3), l'angle tombe dans le 2ème cadran et la Déclinaison est négative Nord OUEST du (N.O) (à l'Ouest).
        ''                                        0 >= ValDécli >= -180 - 90 = -270°, Décli. Nord OUEST, l'angle vaut 270°.

        ''Si (x2 > x1 < x3) et (y2 < y1 < y3), l'angle tombe dans le 3ème cadran et la Déclinaison est positive Sud OUEST du (S.O) (à l'Ouest).
        ''                                        0 <= ValDécli <= 0 + 90 = +90, Décli. Sud OUEST, l'angle vaut 90°.

        ''Si (x2 > x1 > x3) et (y2 < y1 > y3), l'angle tombe dans le 4ème cadran et la Déclinaison est positive Sud EST du (S.E) (à l'Ouest).
        ''                                        0 >= ValDécli >= -180 -90 = -270+360 = 90

        If Hémisphère = "NORD" Then

            ' Northern hemisphere. Example: alpha = 120° and Gisem = 200° give ValDécli = 30°,
            ' marked " OUEST.". With Gisem = 60° instead, ValDécli = 120° - 270° = -150°, marked "
            ' EST.".
            If alpha >= (Math.PI / 2) Then
                '' 2me et 4me cadrans

                If (Gisem >= alpha) Then
                    '' Épaisse courbe sur le dessin 2me cadran
                    '' Cadre provient de la 2me condition
                    ValDécli = alpha - (Math.PI / 2)

                    If (ValDécli >= 0) Then EstOuOuest = " OUEST."

                End If

                If Gisem < alpha Then
                    '' Fine courbe sur le dessin, 4me cadran
                    '' Cadre provient de la 4me condition
                    ValDécli = alpha - ((3 * Math.PI) / 2)

                    If ValDécli < 0 Then EstOuOuest = " EST."

                End If

            End If

            If alpha < (Math.PI / 2) Then
                '' 1er et 3me cadrans

                If (Gisem >= alpha) Then
                    '' 1er cadran
                    ValDécli = alpha - (Math.PI / 2)
                    If (ValDécli < 0) Then EstOuOuest = " EST."

                End If

                If Gisem < alpha Then
                    '' 3me cadran
                    ValDécli = alpha + (Math.PI / 2)
                    If (ValDécli >= 0) Then EstOuOuest = " OUEST."

                End If

            End If

        End If

        ' Southern hemisphere. Here ValDécli stays between 0 and π, and only the ranges tell east
        ' from west. If Hémisphère is neither "NORD" nor "SUD", both blocks are skipped and
        ' ValDécli and EstOuOuest keep their previous values.
        If Hémisphère = "SUD" Then

            If alpha >= (Math.PI / 2) Then
                '' 2me et 4me cadrans

                If (Gisem >= alpha) Then
                    '' 2me cadran

                    ValDécli = Math.PI - (alpha - (Math.PI / 2))

                    If (ValDécli >= (Math.PI / 2)) Then EstOuOuest = " OUEST."

                End If

                If Gisem < alpha Then
                    '' 4me cadran

                    ValDécli = alpha - (Math.PI / 2)

                    If (ValDécli <= (Math.PI / 2)) Then EstOuOuest = " EST."

                End If

            End If

            If alpha < (Math.PI / 2) Then
                '' 1er et 3me cadrans

                If (Gisem >= alpha) Then
                    '' 1er cadran

                    ValDécli = alpha + (Math.PI / 2)

                    If (ValDécli >= (Math.PI / 2)) Then EstOuOuest = " EST."

                End If

                If Gisem < alpha Then
                    '' 3me cadran

                    ValDécli = alpha - (Math.PI / 2)

                    If (ValDécli < (Math.PI / 2)) Then EstOuOuest = " OUEST."

                End If

            End If

        End If


        ' The sign is dropped here; the direction is carried only by the EstOuOuest suffix.
        Angle = Math.Abs(ValDécli * (180 / Math.PI))

        ' Degrees, minutes, seconds: Angle = 30.5 gives "30", "30", then 0 seconds, displayed as
        ' "30° 30' 00''".
        Tx1 = CStr(Int(Angle))

        Tx2 = Format(Int((Angle - Val(Tx1)) * 60), "00")

        Tx3 = CStr(((((Angle - Val(Tx1)) * 60) - Val(Tx2)) * 60))

        Dim X As Double = Math.Round(CDbl(Tx3))

        Tx4 = Format(X, "00")

        ' Seconds that round to 60 are carried into the minutes, and from 59 minutes into the
        ' degrees.
        If Tx4 = "60" Then

            Tx4 = "00"

            If Tx2 = "59" Then

                Tx2 = "00"

                Tx1 = Int(Angle) + 1

            End If

            If Tx2 <> "59" Then Tx2 = Format(Int((Angle - Val(Tx1)) * 60) + 1, "00")

        End If

        Ch = Tx1 & "° " & Tx2 & "' " & Tx4 & "'' "


        ' Compteur counts finished measurements: 1 to 4 select the slot, and 5 means all four are
        ' done.
        Compteur = Compteur + 1

        '' Boucle décision valeur déclinaison

        If Compteur = 1 Then

            ValDécli_1 = ValDécli

            '' Valeur 1

            StrDécl_1 = Ch & EstOuOuest

            LblDéclinaison.Text = "(1/4)    Hémisphère " & Hémisphère & ":   Déclinaison = " & StrDécl_1

            ' Centers the label on the form. CInt(1065 / 2) rounds 532.5 to the even 532, so a
            ' 400-pixel label lands at 332.
            Me.LblDéclinaison.Left = CInt(CInt(Me.Size.Width / 2) - Me.LblDéclinaison.PreferredWidth / 2)

            lblInfo.Text = "  Le résultat s'affiche en jaune au-dessus de l'image." & vbCrLf & "Faire 4 mesures pour améliorer légèrement le résultat." & vbCrLf & "Cliquer sur l'image pour commencer une 2me mesure."

            lblInfo.Left = CInt(CInt(Me.Size.Width / 2) - lblInfo.PreferredWidth / 2)

            lblInfo.Top = CInt(Me.picAAA.Height / 2)

            lblInfo.Visible = True

            lblInfo.BringToFront()

            Exit Sub

        End If

        If Compteur = 2 Then

            ValDécli_2 = ValDécli

            '' Valeur 2

            '' Pour l'affichage de la valeur de la 2me position


            Angle = Math.Abs(ValDécli_2 * (180 / Math.PI))

            Tx1 = CStr(Int(Angle))

            Tx2 = Format(Int((Angle - Val(Tx1)) * 60), "00")

            Tx3 = CStr(((((Angle - Val(Tx1)) * 60) - Val(Tx2)) * 60))

            X = Math.Round(CDbl(Tx3))

            Tx4 = Format(X, "00")

            If Tx4 = "60" Then

                Tx4 = "00"

                If Tx2 = "59" Then

                    Tx2 = "00"

                    Tx1 = Int(Angle) + 1

                End If

                If Tx2 <> "59" Then Tx2 = Format(Int((Angle - Val(Tx1)) * 60) + 1, "00")

            End If

            ' Keeps the second single value as text, for the lists shown after the third and
            ' fourth measurements.
            Décli_2 = Tx1 & "° " & Tx2 & "' " & Tx4 & "'' " & EstOuOuest


            ' Averages the signed radian values before dropping the sign: 10° and 12° give 11°,
            ' but -10° and 12° give 1°. The suffix comes from the latest measurement only.
            Angle = Math.Abs((ValDécli_1 + ValDécli_2) * (180 / Math.PI)) / 2

            Tx1 = CStr(Int(Angle))

            Tx2 = Format(Int((Angle - Val(Tx1)) * 60), "00")

            Tx3 = CStr(((((Angle - Val(Tx1)) * 60) - Val(Tx2)) * 60))

            X = Math.Round(CDbl(Tx3))

            Tx4 = Format(X, "00")

            If Tx4 = "60" Then

                Tx4 = "00"

                If Tx2 = "59" Then

                    Tx2 = "00"

                    Tx1 = Int(Angle) + 1

                End If

                If Tx2 <> "59" Then Tx2 = Format(Int((Angle - Val(Tx1)) * 60) + 1, "00")

            End If

            StrDécl_2 = Tx1 & "° " & Tx2 & "' " & Tx4 & "'' "

            ValDécli_2 = ValDécli

            StrDécl_2 = StrDécl_2 & EstOuOuest

            LblDéclinaison.Text = "Hémisphère " & Hémisphère & ":   Déclinaison moyenne = " & StrDécl_2

            Me.LblDéclinaison.Left = CInt(CInt(Me.Size.Width / 2) - Me.LblDéclinaison.PreferredWidth / 2)

            lblInfo.Text = "1ère valeur:  " & StrDécl_1 & vbCrLf & "2me valeur:  " & Ch & EstOuOuest & vbCrLf & "Cliquer sur l'image pour commencer la 3me mesure."

            lblInfo.Left = CInt(CInt(Me.Size.Width / 2) - lblInfo.PreferredWidth / 2)

            lblInfo.Top = CInt(Me.picAAA.Height / 2)

            lblInfo.Visible = True

            lblInfo.BringToFront()

            Exit Sub

        End If

        If Compteur = 3 Then

            ValDécli_3 = ValDécli

            Angle = Math.Abs(ValDécli_3 * (180 / Math.PI))

            Tx1 = CStr(Int(Angle))

            Tx2 = Format(Int((Angle - Val(Tx1)) * 60), "00")

            Tx3 = CStr(((((Angle - Val(Tx1)) * 60) - Val(Tx2)) * 60))

            X = Math.Round(CDbl(Tx3))

            Tx4 = Format(X, "00")

            If Tx4 = "60" Then

                Tx4 = "00"

                If Tx2 = "59" Then

                    Tx2 = "00"

                    Tx1 = Int(Angle) + 1

                End If

                If Tx2 <> "59" Then Tx2 = Format(Int((Angle - Val(Tx1)) * 60) + 1, "00")

            End If

            Décli_3 = Tx1 & "° " & Tx2 & "' " & Tx4 & "'' " & EstOuOuest

            ValDécli_3 = ValDécli


            Angle = Math.Abs((ValDécli_1 + ValDécli_2 + ValDécli_3) * (180 / Math.PI)) / 3

            Tx1 = CStr(Int(Angle))

            Tx2 = Format(Int((Angle - Val(Tx1)) * 60), "00")

            Tx3 = CStr(((((Angle - Val(Tx1)) * 60) - Val(Tx2)) * 60))

            X = Math.Round(CDbl(Tx3))

            Tx4 = Format(X, "00")

            If Tx4 = "60" Then

                Tx4 = "00"

                If Tx2 = "59" Then

                    Tx2 = "00"

                    Tx1 = Int(Angle) + 1

                End If

                If Tx2 <> "59" Then Tx2 = Format(Int((Angle - Val(Tx1)) * 60) + 1, "00")

            End If

            StrDécl_3 = Tx1 & "° " & Tx2 & "' " & Tx4 & "'' "

            ValDécli_3 = ValDécli

            StrDécl_3 = StrDécl_3 & EstOuOuest

            LblDéclinaison.Text = "Hémisphère " & Hémisphère & ":   Déclinaison moyenne = " & StrDécl_3

            Me.LblDéclinaison.Left = CInt(CInt(Me.Size.Width / 2) - Me.LblDéclinaison.PreferredWidth / 2)

            lblInfo.Text = "1ère valeur:  " & StrDécl_1 & vbCrLf & "2me valeur:  " & Décli_2 & vbCrLf & "3me valeur:  " & Ch & EstOuOuest & vbCrLf & "Cliquer sur l'image pour commencer la 4me mesure."

            lblInfo.Left = CInt(CInt(Me.Size.Width / 2) - lblInfo.PreferredWidth / 2)

            lblInfo.Top = CInt(Me.picAAA.Height / 2)

            lblInfo.Visible = True

            lblInfo.BringToFront()

            Exit Sub

        End If

        If Compteur = 4 Then

            ValDécli_4 = ValDécli

            Angle = Math.Abs((ValDécli_1 + ValDécli_2 + ValDécli_3 + ValDécli_4) * (180 / Math.PI)) / 4

            Tx1 = CStr(Int(Angle))

            Tx2 = Format(Int((Angle - Val(Tx1)) * 60), "00")

            Tx3 = CStr(((((Angle - Val(Tx1)) * 60) - Val(Tx2)) * 60))

            X = Math.Round(CDbl(Tx3))

            Tx4 = Format(X, "00")

            If Tx4 = "60" Then

                Tx4 = "00"

                If Tx2 = "59" Then

                    Tx2 = "00"

                    Tx1 = Int(Angle) + 1

                End If

                If Tx2 <> "59" Then Tx2 = Format(Int((Angle - Val(Tx1)) * 60) + 1, "00")

            End If

            StrDécl_4 = Tx1 & "° " & Tx2 & "' " & Tx4 & "'' "

            ValDécli_4 = ValDécli

            StrDécl_4 = StrDécl_4 & EstOuOuest

            LblDéclinaison.Text = "Hémisphère " & Hémisphère & ":   Déclinaison moyenne = " & StrDécl_4

            Me.LblDéclinaison.Left = CInt(CInt(Me.Size.Width / 2) - Me.LblDéclinaison.PreferredWidth / 2)

            lblInfo.Text = "1ère valeur:  " & StrDécl_1 & vbCrLf & "2me valeur:  " & Décli_2 & vbCrLf & "3me valeur:  " & Décli_3 & vbCrLf & "4me valeur:  " & Ch & EstOuOuest & vbCrLf & "Cliquer sur l'image pour retourner au point de départ."

            lblInfo.Left = CInt(CInt(Me.Size.Width / 2) - lblInfo.PreferredWidth / 2)

            lblInfo.Top = CInt(Me.picAAA.Height / 2)

            lblInfo.Visible = True

            lblInfo.BringToFront()

            ' With 5, the next click on either picture clears every value and starts again from
            ' the first measurement.
            Compteur = 5

        End If

    End Sub

    ''' <summary>
    ''' Returns through the Gisem field the bearing of (dx, dy), measured clockwise from +y, in
    ''' radians from 0 to 2π. For example (1, 0) gives π/2, (0, -1) gives π, (-1, 0) gives 3π/2 and
    ''' (-1, 1) gives 7π/4. Each branch divides by the larger leg, so the Atan argument stays within
    ''' -1 to 1. When dx = dy = 0 every branch computes Atan(0/0), and Gisem is NaN.
    ''' </summary>
    Private Sub MadamZo(dx As Double, dy As Double)
        ''GISEMENT dx = (0), dy = (90)
        ''                                0º       aucun avec tous les gisements
        ''                       gisem = 0 + _\

        ''GISEMENT dx > (0), dy = (0+)
        ''                                PI/2ºP  avec rapport affich°  P
        ''                       gisem = PI/2 - _\

        ''GISEMENT dx (0+), dy < (0)
        ''                                PI/2ºP  avec tous les rapports affich°  P
        ''                       gisem = PI/2 - _\

        ''GISEMENT dx = (0), dy = (-90)
        ''                                     aucun avec tous les gisements
        ''                       gisem = PI + _\

        ''GISEMENT dx < (0), dy = (0-)
        ''                                3PI/2ºP  avec rapport affich°  P
        ''                       gisem = 3PI/2 - _\

        ''GISEMENT dx (0-), dy > (0)
        ''                                3PI/2ºP  avec tous les rapports affich°  P
        ''                       gisem = 3PI/2 - _\

        If dx >= 0 And dy >= 0 Then
            ''                           y +
            ''                     +    _\
            ''                   +    _90º \
            ''          0 ___dy__+__dx_____
            ''       90  +  /        +       x +

            '' Si dx = 0, angle est égal à 90°
            '' Si dy = 0, angle est égal à 0°

            If (dy >= dx) Then Gisem = Math.Atan(dx / dy)

            If (dy < dx) Then Gisem = (Math.PI / 2) - Math.Atan(dy / dx)

        End If

        ' The four blocks overlap on the axes and run in order, so the last matching block wins.
        ' dx = 0 with dy > 0 goes through the first block only, and stays 0. The other
        ' axis cases give the same value in both blocks.
        If dx >= 0 And dy <= 0 Then
            ''       90       x +
            ''          0 ___dx__+__-dy__
            ''                +    \    y
            ''                 +    \
            ''                  +_____\

            '' Si x = 0, angle est 180°
            '' Si y = 0, angle 90°

            If Math.Abs(dy) <= dx Then Gisem = (Math.PI / 2) - Math.Atan(dy / dx)

            If (Math.Abs(dy) > dx) Then Gisem = Math.PI + Math.Atan(dx / dy)

        End If

        If dx <= 0 And dy <= 0 Then
            ''  -dy       y                      \(Math.PI + Math.Atan(dx / dy))
            ''   0________+__dx0_       Si -dy > -dx, Gisem = (Math.PI + Math.Atan(dx / dy))
            ''            x +  ___\               Si -dy < -dx, Gisem = (3 * (Math.PI / 2)) - Math.Atan(dy / dx)
            ''             +      \ -90
            ''         -180

            '' Si x = 0, angle est 180°
            '' Si y = 0, angle 270°

            If (dy <= dx) Then Gisem = Math.PI + Math.Atan(dx / dy)

            If (dy > dx) Then Gisem = (3 * (Math.PI / 2)) - Math.Atan(dy / dx)

        End If


        If dx < 0 And dy >= 0 Then
            ''                                    y
            ''         x              /(dy/-dx)
            ''    -dx__\_____0___dy_+____      Si dy < -dx, Gisem = (3 * (Math.PI / 2)) - Math.Atan(dy / dx)
            ''          \           /          Si dy > -dx, Gisem = (2 * Math.PI) + Math.Atan(dx / dy)
            ''           \__-90º___/

            '' Si x = 0, angle 270°
            '' Si y = 0, angle 0°

            If (dy <= -dx) Then Gisem = (3 * (Math.PI / 2)) - Math.Atan(dy / dx)

            If (dy > -dx) Then Gisem = (2 * Math.PI) + Math.Atan(dx / dy)

        End If

    End Sub

End Class
