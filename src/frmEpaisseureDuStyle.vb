' Computes where a second centre C(2) lies relative to the first centre C(1) for a sundial style
' of a given thickness. It shows both centres and the style edges on a 484-unit square picture,
' and prints the result with an explanatory sheet. On load, MiseEnPlaceOrigine uses MadamZo to get
' the bearings of the square's corners from C1 and then finds where the style line leaves the
' square. cmdCalculer_Click validates the thickness and computes C2, the second edge point and the
' X/Y offsets. It then sets FlagCalculEp_OK and calls ParamètresGraphiquesImprim to rescale the
' geometry into page coordinates for the print handler. All steps share state through form fields,
' and the print button is enabled only after a completed calculation.
Imports System.Drawing.Printing

Public Class frmEpaisseureDuStyle
    ''' <summary>
    ''' Alias of JP_Pi, used by the paint and print handlers to pick label sides.
    ''' </summary>
    Const Pi As Double = JP_Pi
    Dim g As Graphics
    ''' <summary>
    ''' Scale from the 484-unit screen square to the printed page: 484 × 5/6 ≈ 403.3 page units per
    ''' side.
    ''' </summary>
    Dim Coef As Double = 5 / 6
    ''' <summary>
    ''' Output slot of MadamZo; callers must copy it out right after each call because the next call
    ''' overwrites it.
    ''' </summary>
    Dim Gisem As Double
    ''' <summary>
    ''' Bearings from C1 to the square's bottom-left, top-left, top-right and bottom-right corners;
    ''' they bound the sectors that decide which edge a style line hits.
    ''' </summary>
    Dim GisA, GisB, GisC, GisD As Double
    Dim Zénith As String = "Zénith"
    Dim xZé, yZé As Single
    Dim aZénith As String
    Dim xaZé, yaZé As Single
    Dim MMéridienne As String = "Méridienne"
    Dim xMMé, yMMé As Single
    ''' <summary>
    ''' Endpoints of the vertical meridian line drawn at x = 242, the middle of the 484-unit square.
    ''' </summary>
    Dim M1x, M1y, M2x, M2y As Single
    ''' <summary>
    ''' The centre label texts are fixed strings; the actual offset of C2 is shown in txtX and txtY
    ''' instead.
    ''' </summary>
    Dim Centre1 As String = "C(1)  x=0,y=0"
    Dim C1x, C1y As Single
    Dim Centre2 As String = "C(2)  x=0,y=0"
    Dim C2x, C2y As Single
    ''' <summary>
    ''' LimStyle1 is where the style line from C1 leaves the square, and LimStyle2 is where the
    ''' parallel line from C2 does.
    ''' </summary>
    Dim LimStyle1x, LimStyle1y, LimStyle2x, LimStyle2y As Single
    ''' <summary>
    ''' Style bearing, measured clockwise from screen-up in the same convention as MadamZo, so it
    ''' can be compared directly with GisA..GisD.
    ''' </summary>
    Dim StyleGis As Double
    ''' <summary>
    ''' True after a successful calculation; it gates the drawing of C2 and makes cmdCalculer_Click
    ''' return early until txtEpaisseur_Click clears it.
    ''' </summary>
    Dim FlagCalculEp_OK As Boolean
    Dim DécalX, DécalY As Single
    ''' <summary>
    ''' Corners of the printed frame, filled by ParamètresGraphiquesImprim.
    ''' </summary>
    Dim aAx, aAy, aBx, aBy, aCx, aCy, aDx, aDy As Single
    ''' <summary>
    ''' The d_ fields are page-coordinate copies of the screen points, produced by
    ''' ParamètresGraphiquesImprim and read only by the print handler.
    ''' </summary>
    Dim d_M1x, d_M1y, d_M2x, d_M2y As Single
    Dim d_xZé, d_yZé, d_xaZé, d_yaZé As Single
    Dim d_xMMé, d_yMMé As Single
    Dim d_C1x, d_C1y, d_LimStyle1x, d_LimStyle1y As Single
    Dim d_C2x, d_C2y, d_LimStyle2x, d_LimStyle2y As Single

    Private Sub frmEpaisseureDuStyle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler PicAAA.Paint, AddressOf PicAAA_Paint ' si on ne l'ajoute pas, le dessin saute.
        Me.Controls.Add(Me.PicAAA)
        g = Me.CreateGraphics
        ' The parameter form stays disabled while this form is open; cmdFermer_Click sets enable
        ' back to True.
        frmParamCadran.enable = False
        CenterToScreen()
        txtRécupGisement.Text = frmParamCadran.txtStyleRapp.Text
        ' Must run before the first paint, since it fills C1, the labels and LimStyle1 that
        ' PicAAA_Paint draws.
        MiseEnPlaceOrigine()
        PicAAA.Enabled = True
        PicAAA.Visible = True
    End Sub

    ''' <summary>
    ''' Builds the fixed part of the diagram in a 484 × 484 square whose y grows downward, with the
    ''' meridian down the middle. The dial-type flags choose whether C1 sits in the upper or lower
    ''' part, and the style bearing then picks which edge the style line reaches.
    ''' </summary>
    Private Sub MiseEnPlaceOrigine()
        ' RécupPosStyle scaled by JP_DDR gives the bearing that every sector test below compares
        ' against.
        StyleGis = RécupPosStyle * JP_DDR
        'dessin initial.
        'm1m2
        M1x = 242
        M1y = 27
        M2x = 242
        M2y = 484
        'Zénith
        xZé = 224
        yZé = 2
        'azénith
        If flagOptDegSex = True Then
            aZénith = "0 °"
            xaZé = 235
            yaZé = 12
        End If
        If flagOptDegSex = False Then
            aZénith = "0 Gr."
            xaZé = 229
            yaZé = 12
        End If
        'Méridienne
        If flagSud = True Or flagMéridional = True Then
            MMéridienne = "Méridienne"
            xMMé = 242
            yMMé = 420
        End If
        If flagMatin = True Or flagSoir = True _
        Or flag2plagesOK = True Or flagSeptentrional = True Or flagAustral = True Then
            MMéridienne = "Méridien"
            xMMé = 242
            yMMé = 430
        End If
        'Centre1, C1
        If flagSud = True Or flagMéridional = True Then C1x = 242 : C1y = 121
        If flagMatin = True Or flagSoir = True _
        Or flag2plagesOK = True Or flagSeptentrional = True Or flagAustral = True Then C1x = 242 : C1y = 363

        'détermination de GisA, B, C, D
        If flagSud = True Or flagMéridional = True Then
            'GisA
            MadamZo(-242, -363)
            ' Each argument pair is the corner minus C1, with y flipped to point up: with C1 =
            ' (242,121), the bottom-left corner (0,484) gives (-242, -363).
            GisA = Gisem
            'GisB
            MadamZo(-242, 121)
            GisB = Gisem
            'GisC
            MadamZo(242, 121)
            GisC = Gisem
            'GisD
            MadamZo(242, -363)
            GisD = Gisem
        End If
        If flagMatin = True Or flagSoir = True Or flag2plagesOK = True Or flagSeptentrional = True Or flagAustral = True Then
            'GisA
            MadamZo(-242, -121)
            ' With C1 = (242,363), the same corners give shorter downward and longer upward
            ' components: bottom-left (0,484) becomes (-242, -121).
            GisA = Gisem
            'GisB
            MadamZo(-242, 363)
            GisB = Gisem
            'GisC
            MadamZo(242, 363)
            GisC = Gisem
            'GisD
            MadamZo(242, -121)
            GisD = Gisem
        End If

        'limstyle1
        If StyleGis > GisA And StyleGis <= GisB Then
            ' Left-edge sector: the line meets x = 0, which is 242 units left of C1, so the
            ' vertical offset is 242·tan of the angle away from jp_270. Above jp_270 the point
            ' rises, below it the point falls.
            LimStyle1x = 0
            If StyleGis > jp_270 Then LimStyle1y = C1y - CSng(242 * Math.Tan(StyleGis - jp_270))
            If StyleGis = jp_270 Then LimStyle1y = C1y
            If StyleGis < jp_270 Then LimStyle1y = C1y + CSng(242 * Math.Tan(jp_270 - StyleGis))
        End If

        ' Top-edge sector right of vertical: the edge y = 0 is C1y above C1, so x = C1x +
        ' C1y·tan(StyleGis). With C1 = (242,121) and a tangent of 0.5, x = 302.5. LimStyle1y is
        ' not set here and keeps its earlier value.
        If StyleGis > 0 And StyleGis <= GisC Then
            LimStyle1x = C1x + CSng(C1y * Math.Tan(StyleGis))
        End If

        ' Septentrional and Austral dials force the style line straight up to the meridian top
        ' (242,27). Because the sector tests after this still run, a later match can overwrite
        ' LimStyle1x.
        If flagSeptentrional = True Or flagAustral = True Then
            LimStyle1x = 242
            LimStyle1y = 27
        End If

        If StyleGis > GisB And StyleGis < 360 Then
            ' Mirror of the top-edge case for bearings left of vertical, using the angle remaining
            ' up to jp_360.
            LimStyle1x = C1x - CSng(C1y * Math.Tan(jp_360 - StyleGis))
        End If

        If StyleGis > GisC And StyleGis <= GisD Then
            ' Right-edge sector: the line meets x = 484, which is 242 units right of C1, and y is
            ' offset by 242·tan of the angle away from JP_90.
            LimStyle1x = 484
            If StyleGis < JP_90 Then LimStyle1y = C1y - CSng(242 * Math.Tan(JP_90 - StyleGis))
            If StyleGis = JP_90 Then LimStyle1y = C1y
            If StyleGis > JP_90 Then LimStyle1y = C1y + CSng(242 * Math.Tan(StyleGis - JP_90))
        End If


        If StyleGis > GisD And StyleGis <= GisA Then
            ' Bottom-edge sector: the edge is 484 − C1y below C1. A Méridional dial forces x = 242
            ' straight down, but the test after it can still move x for bearings above JP_Pi.
            LimStyle1y = 484
            If StyleGis < JP_Pi Then LimStyle1x = C1x + CSng((484 - C1y) * Math.Tan(JP_Pi - StyleGis))
            If flagMéridional = True Then LimStyle1x = 242
            If StyleGis > JP_Pi Then LimStyle1x = C1x - CSng((484 - C1y) * Math.Tan(StyleGis - JP_Pi))
        End If

    End Sub
    ''' <summary>
    ''' Runs on click and on Enter, so tabbing into the thickness box also resets the result. It
    ''' clears the thickness and offsets, disables printing and clears FlagCalculEp_OK, which lets
    ''' cmdCalculer_Click run again and stops PicAAA_Paint drawing C2.
    ''' </summary>
    Private Sub txtEpaisseur_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEpaisseur.Click, txtEpaisseur.Enter
        'efface tracé sur l'image
        g.Dispose()
        PicAAA.Enabled = False
        FlagCalculEp_OK = False
        txtEpaisseur.Text = ""
        txtX.Text = "" : txtY.Text = ""
        txtX.Enabled = False : txtY.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray : cmdImprimer.Enabled = False
        PicAAA.Enabled = True
    End Sub

    Private Sub cmdCalculer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCalculer.Click
        ' After a successful calculation this button does nothing until txtEpaisseur is clicked
        ' or tabbed into, which clears FlagCalculEp_OK.
        If FlagCalculEp_OK Then Exit Sub
        g.Dispose()
        PicAAA.Enabled = False
        ' e2 is the thickness, Ex and Ey are its projections reported as C2's offset from C1, and
        ' Angle is a working angle each branch derives from StyleGis.
        Dim e2, Ex, Ey, Angle As Double
        ' Val returns 0 for empty or non-numeric text, so such input gets the zero message. Only
        ' zero and values above 0.1 are rejected, and the 0.1 limit matches the 10 cm message, so
        ' the value is taken in metres.
        e2 = Val(txtEpaisseur.Text)
        If e2 = 0 Then MsgBox("L'épaisseur du style ne doit pas être nulle.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Valeur nulle.") : Exit Sub
        If e2 > 0.1 Then MsgBox("L'épaisseur du style ne doit pas dépasser 10cm.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Valeur trop grande.") : Exit Sub
        ' The box is rewritten with four decimals so the printed sheet shows the normalised value.
        txtEpaisseur.Text = Format(e2, "#0.0000")

        'C2
        If StyleGis > GisA And StyleGis <= GisB Then
            ' The branches follow the same sectors as MiseEnPlaceOrigine. In each branch C2 is 70
            ' units from C1, because its offsets are the cosine and sine of a single angle, so the
            ' screen gap is schematic and the real thickness appears only in Ex and Ey.
            If StyleGis > jp_270 Then
                Angle = StyleGis + JP_90
                C2x = CSng(C1x - 70 * Math.Cos(Angle - jp_270))
                C2y = CSng(C1y - 70 * Math.Sin(Angle - jp_270))
                'LimStyle2(point de tangence entre la gaine droite du style et la projection du cône)
                LimStyle2x = 0
                ' The line from C2 parallel to the style is extended to the left edge. If it would
                ' cross above the top (y < 0), the next lines move the end point onto the top edge
                ' instead.
                LimStyle2y = C2y + CSng(C2x * Math.Tan(jp_270 - StyleGis))
                If LimStyle2y < 0 Then
                    LimStyle2y = 0
                    LimStyle2x = C2x - CSng(C2y * Math.Tan(jp_360 - StyleGis))
                End If
                'calculs.
                Ex = e2 * Math.Sin(Angle)
                Ey = e2 * Math.Cos(Angle)
                ' The sign shown is a text prefix chosen per branch; Format adds its own minus
                ' only if the product itself comes out negative.
                txtX.Text = "+ " & Format(Ex, "#0.0000")
                txtY.Text = "+ " & Format(Ey, "#0.0000")
            End If

            If StyleGis = jp_270 Then
                'C2
                C2x = C1x - 70 : C2y = C1y
                'LimStyle2(point de tangence entre la gaine droite du style et la projection du cône)
                'point de tangence entre style et cône 
                LimStyle2x = 0
                LimStyle2y = C2y
                'calculs.
                Ex = 0
                Ey = e2 * Math.Sin(Angle - jp_270)
                txtX.Text = Format(Ex, "#0.0000") & ""
                txtY.Text = "+ " & Format(Ey, "#0.0000")
            End If

            If StyleGis < jp_270 Then
                Angle = StyleGis + JP_90
                C2x = CSng(C1x - 70 * Math.Cos(Angle - jp_270))
                C2y = CSng(C1y - 70 * Math.Sin(Angle - jp_270))
                'LimStyle2(point de tangence entre la gaine droite du style et la projection du cône)
                LimStyle2x = 0
                LimStyle2y = C2y + CSng(C2x * Math.Tan(jp_270 - StyleGis))
                'calculs.
                Ex = e2 * Math.Cos(Angle - jp_270)
                Ey = e2 * Math.Sin(Angle - jp_270)
                txtX.Text = "- " & Format(Ex, "#0.0000")
                txtY.Text = "+ " & Format(Ey, "#0.0000")
            End If
        End If

        If StyleGis > 0 And StyleGis <= GisC Then
            ' Top-edge sector: C2 is offset perpendicular to the style, and the parallel line runs
            ' up to y = 0 from C2.
            Angle = StyleGis + jp_270
            C2x = CSng(C1x - 70 * Math.Cos(Angle - jp_270))
            C2y = CSng(C1y - 70 * Math.Sin(Angle - jp_270))
            'implant(point de tangence entre la gaine droite du style et la projection du cône)
            LimStyle2x = C2x + CSng(C2y * Math.Tan(StyleGis))
            LimStyle2y = 0
            'calculs.
            Ex = e2 * Math.Cos(StyleGis)
            Ey = e2 * Math.Sin(StyleGis)
            txtX.Text = "- " & Format(Ex, "#0.0000")
            txtY.Text = "+ " & Format(Ey, "#0.0000")
        End If

        ' Septentrional and Austral: C2 sits 70 units left of C1, its line goes straight up, and
        ' the offset is X = −e2, Y = 0. These blocks are independent tests, so a later matching
        ' block overwrites C2, LimStyle2 and the text boxes, and the last match wins.
        If flagSeptentrional = True Or flagAustral = True Then
            'C2
            C2x = C1x - 70 : C2y = C1y
            'implant(point de tangence entre la gaine droite du style et la projection du cône)
            LimStyle2x = C2x
            LimStyle2y = 0
            'calculs.
            Ex = e2
            Ey = 0
            txtX.Text = "- " & Format(Ex, "#0.0000")
            txtY.Text = Format(Ey, "#0.0000") & ""
        End If

        If StyleGis > GisB And StyleGis < 360 Then
            Angle = StyleGis - jp_270
            C2x = CSng(C1x + 70 * Math.Cos(jp_360 - StyleGis))
            C2y = CSng(C1y - 70 * Math.Sin(jp_360 - StyleGis))
            'LimStyle2(point de tangence entre la gaine droite du style et la projection du cône)
            LimStyle2x = C2x - CSng(C2y * Math.Tan(jp_360 - StyleGis))
            LimStyle2y = 0
            'calculs.
            Ex = e2 * Math.Cos(jp_360 - StyleGis)
            Ey = e2 * Math.Sin(jp_360 - StyleGis)
            txtX.Text = "+ " & Format(Ex, "#0.0000")
            txtY.Text = "+ " & Format(Ey, "#0.0000")
        End If

        If StyleGis > GisC And StyleGis <= GisD Then 'GisD ne doit pas dépasser 90, dressage vers le haut
            If StyleGis < JP_90 Then 'inclinaison vers le haut vers la droite donc angle aigu 
                Angle = StyleGis - JP_90
                C2x = CSng(C1x + 70 * Math.Cos(Angle - JP_90))
                C2y = CSng(C1y + 70 * Math.Sin(Angle - JP_90))
                'implant(point de tangence entre la gaine droite du style et la projection du cône)
                LimStyle2x = 484
                ' Runs to the right edge x = 484. If the result is above the top, the next lines
                ' clamp it to the top edge.
                LimStyle2y = C2y + CSng((484 - C2x) * Math.Tan(StyleGis - JP_90))
                If LimStyle2y < 0 Then
                    LimStyle2y = 0
                    LimStyle2x = C2x + CSng(C2y * Math.Tan(StyleGis))
                End If
                'calculs.
                Ex = Math.Abs(e2 * Math.Cos(JP_90 - Angle))
                Ey = e2 * Math.Sin(JP_90 - Angle)
                txtX.Text = "- " & Format(Ex, "#0.0000")
                txtY.Text = "+ " & Format(Ey, "#0.0000")
            End If
            If StyleGis = JP_90 Then
                C2x = C1x + 70 : C2y = C1y
                'LimStyle2(point de tangence entre la gaine droite du style et la projection du cône)
                LimStyle2x = 484
                LimStyle2y = C2y
                'calculs.
                Ex = 0
                Ey = e2 * Math.Sin(Angle - jp_270)
                txtX.Text = Format(Ex, "#0.0000") & ""
                txtY.Text = "+ " & Format(Ey, "#0.0000")
            End If
            If StyleGis > JP_90 Then 'inclinaison vers le haut vers la gauche donc angle aigu 
                Angle = StyleGis - JP_90
                C2x = CSng(C1x + 70 * Math.Cos(Angle - JP_90))
                C2y = CSng(C1y + 70 * Math.Sin(Angle - JP_90))
                'LimStyle2(point de tangence entre la gaine droite du style et la projection du cône)
                LimStyle2x = 484
                LimStyle2y = C2y + CSng((484 - C2x) * Math.Tan(StyleGis - JP_90))
                'calculs.
                Ex = e2 * Math.Cos(JP_90 - Angle)
                Ey = e2 * Math.Sin(JP_90 - Angle)
                txtX.Text = "+ " & Format(Ex, "#0.0000")
                txtY.Text = "+ " & Format(Ey, "#0.0000")
            End If
        End If

        If StyleGis > GisD And StyleGis <= GisA Then 'GisA ne doit pas dépasser 180, le dressage est vers la gauche 
            If StyleGis < JP_Pi Then  'inclinaison vers le haut droite donc angle aigu 
                Angle = StyleGis - JP_90
                C2x = CSng(C1x + 70 * Math.Cos(JP_90 - Angle))
                C2y = CSng(C1y - 70 * Math.Sin(JP_90 - Angle))
                'implant(point de tangence entre la gaine droite du style et la projection du cône)
                LimStyle2y = 484
                ' Runs to the bottom edge. If that point lies beyond the right side (x > 484), the
                ' next lines clamp it to the right edge.
                LimStyle2x = C2x + CSng((484 - C2y) * Math.Tan(JP_Pi - StyleGis))
                If LimStyle2x > 484 Then
                    LimStyle2x = 484
                    LimStyle2y = C2y - CSng((484 - C2x) * Math.Tan(JP_90 - StyleGis))
                End If
                'calculs.
                Ex = e2 * Math.Sin(Angle)
                Ey = e2 * Math.Cos(Angle)
                txtX.Text = "+ " & Format(Ex, "#0.0000")
                txtY.Text = "+ " & Format(Ey, "#0.0000")
            End If

            ' Méridional: C2 sits 70 units right of C1, its line goes straight down to the bottom
            ' edge, and the offset is X = +e2, Y = 0.
            If flagMéridional = True Then
                'C2
                C2x = C1x + 70 : C2y = C1y
                'implant(point de tangence entre la gaine droite du style et la projection du cône)
                LimStyle2x = C2x
                LimStyle2y = 484
                'calculs.
                Ex = e2
                Ey = 0
                txtX.Text = "+ " & Format(Ex, "#0.0000")
                txtY.Text = Format(Ey, "#0.0000") & ""
            End If

            If StyleGis > JP_Pi Then  'inclinaison 
                Angle = StyleGis + JP_90
                C2x = CSng(C1x - 70 * Math.Cos(Angle - jp_270))
                C2y = CSng(C1y - 70 * Math.Sin(Angle - jp_270))
                LimStyle2y = 484
                ' Runs to the bottom edge. If that point lies left of the square, the next lines
                ' clamp it to the left edge x = 0.
                LimStyle2x = C2x - CSng((484 - C2y) * Math.Tan(StyleGis - JP_Pi))
                If LimStyle2x < 0 Then
                    LimStyle2x = 0
                    LimStyle2y = C2y + CSng(C2x * Math.Tan(jp_270 - StyleGis))
                End If
                'calculs.
                Ex = e2 * Math.Cos(Angle - jp_270)
                Ey = e2 * Math.Sin(Angle - jp_270)
                txtX.Text = "- " & Format(Ex, "#0.0000")
                txtY.Text = "+ " & Format(Ey, "#0.0000")
            End If
        End If

        txtX.Enabled = True : txtY.Enabled = True
        cmdImprimer.BackColor = Color.Lime : cmdImprimer.Enabled = True
        ' Set only after every branch has run; the paint handler draws C2 only when this flag is
        ' True.
        FlagCalculEp_OK = True
        PicAAA.Enabled = True
        ' Must come after the branches because it copies the freshly computed C2 and LimStyle2
        ' into page coordinates.
        ParamètresGraphiquesImprim()

    End Sub

    ''' <summary>
    ''' 100 tenths of a millimetre (10 mm) are converted to hundredths of an inch, about 39, for
    ''' equal margins. The settings go on pd_printPage, and each click copies them into a new
    ''' PrintDocument that prints one page through pd_ImprimeEpaisseur. Any exception from Print is
    ''' shown as a message.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        Dim marges As Integer
        marges = PrinterUnitConvert.Convert(100, _
        PrinterUnit.TenthsOfAMillimeter, PrinterUnit.Display)
        With pd_printPage.DefaultPageSettings
            .Landscape = False
            .Color = False
            .Margins = New Margins(marges, marges, marges, marges)
        End With

        Try
            Dim pd As New PrintDocument
            pd.DefaultPageSettings = pd_printPage.DefaultPageSettings
            AddHandler pd.PrintPage, AddressOf pd_ImprimeEpaisseur
            pd.Print()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        ' Re-enables the parameter form that Load disabled before closing.
        frmParamCadran.enable = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes into Gisem the bearing of (dx, dy), measured clockwise from +dy toward +dx, in the
    ''' range 0 to jp_360. Each quadrant is split at its diagonal so the atan argument stays within
    ''' ±1. On axes several blocks match and the later one wins, so (0, positive) gives jp_360, not
    ''' 0, and (0,0) gives NaN via 0/0. For example, (242,121) gives JP_90 − atan(0.5), about JP_90
    ''' − 0.4636.
    ''' </summary>
    Private Sub MadamZo(ByVal dx As Double, ByVal dy As Double)
        'calcul du gisement (en radians) d'un vecteur par ses cosinus directeurs.
        If dx >= 0 And dy >= 0 Then
            If dy >= dx Then Gisem = Math.Atan(dx / dy)
            If dy < dx Then Gisem = JP_90 - Math.Atan(dy / dx)
        End If
        If dx >= 0 And dy <= 0 Then
            ' dy is negative here, so atan(dy/dx) is negative and the result exceeds JP_90:
            ' (242,−121) gives JP_90 + 0.4636.
            If Math.Abs(dy) <= dx Then Gisem = JP_90 - Math.Atan(dy / dx)
            If Math.Abs(dy) > dx Then Gisem = JP_Pi + Math.Atan(dx / dy)
        End If
        If dx <= 0 And dy <= 0 Then
            If dy <= dx Then Gisem = JP_Pi + Math.Atan(dx / dy)
            If dy > dx Then Gisem = jp_270 - Math.Atan(dy / dx)
        End If
        If dx <= 0 And dy >= 0 Then
            If dy <= -dx Then Gisem = jp_270 - Math.Atan(dy / dx)
            If dy > -dx Then Gisem = jp_360 + Math.Atan(dx / dy)
        End If
    End Sub

    ''' <summary>
    ''' Redraws everything from the fields on each repaint using e.Graphics, so the picture reflects
    ''' the latest MiseEnPlaceOrigine and cmdCalculer_Click results. Pens and the font are disposed
    ''' at the end.
    ''' </summary>
    Private Sub PicAAA_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicAAA.Paint
        Dim grf As Graphics = e.Graphics
        'déclaration des outils graphiques
        'crayons 
        Dim Apen As New Pen(Color.White, 1)
        Dim Limpen As New Pen(Color.DodgerBlue, 1)
        Dim StyleCadranpen As New Pen(Color.Lime, 1)
        Dim f8 As New Font("Arial", 8)
        'dessin de la ligne nord sud géographique du cadran
        Dim p1 As New PointF(M1x, M1y)
        Dim p2 As New PointF(M2x, M2y)
        grf.DrawLine(Limpen, p1, p2)
        grf.DrawString(Zénith, f8, Brushes.DodgerBlue, New PointF(xZé, yZé))
        grf.DrawString(aZénith, f8, Brushes.DodgerBlue, New PointF(xaZé, yaZé))
        Dim sf As New StringFormat()
        sf.FormatFlags = StringFormatFlags.DirectionVertical
        grf.DrawString(MMéridienne, f8, Brushes.DodgerBlue, xMMé, yMMé, sf)
        'points C1 puis C2 et axes le trait horizontal est dessiné de C1 à C2.
        Dim C1 As New PointF(C1x, C1y)
        Dim A1 As New PointF(C1x - 8, C1y)
        Dim A2 As New PointF(C1x + 8, C1y)
        Dim A3 As New PointF(C1x, C1y + 8)
        Dim A4 As New PointF(C1x, C1y - 8)
        grf.DrawLine(Apen, A1, A2)
        grf.DrawLine(Apen, A3, A4)
        'affichage Centre1 
        If StyleGis >= Pi Then
            If StyleGis <= jp_270 Then grf.DrawString(Centre1, f8, Brushes.White, New PointF(C1x + 10, C1y - 6))
            If StyleGis > jp_270 Then grf.DrawString(Centre1, f8, Brushes.White, New PointF(C1x - 80, C1y - 6))

        End If

        If StyleGis < Pi Then
            If StyleGis <= JP_90 Then grf.DrawString(Centre1, f8, Brushes.White, New PointF(C1x + 10, C1y - 6))
            If StyleGis > JP_90 Then grf.DrawString(Centre1, f8, Brushes.White, New PointF(C1x - 80, C1y - 6))
        End If
        'tracé de Limite du style (trait) 
        If Sd / Sst < 50 Then
            Dim LimStyle1 As New PointF(LimStyle1x, LimStyle1y)
            grf.DrawLine(StyleCadranpen, C1, LimStyle1)
        End If

        ' C2, its label and both C2 lines appear only after a successful calculation.
        If FlagCalculEp_OK = True Then
            Dim C2 As New PointF(C2x, C2y)
            Dim A5 As New PointF(C2x - 8, C2y)
            Dim A6 As New PointF(C2x + 8, C2y)
            Dim A7 As New PointF(C2x, C2y + 8)
            Dim A8 As New PointF(C2x, C2y - 8)
            grf.DrawLine(Apen, A5, A6)
            grf.DrawLine(Apen, A7, A8)
            'affichage Centre2
            If StyleGis >= Pi Then
                If StyleGis <= jp_270 Then grf.DrawString(Centre2, f8, Brushes.Lime, New PointF(C2x - 75, C2y - 15))
                If StyleGis > jp_270 Then grf.DrawString(Centre2, f8, Brushes.Lime, New PointF(C2x + 5, C2y - 15))
            End If
            If StyleGis < Pi Then
                If StyleGis <= JP_90 Then grf.DrawString(Centre2, f8, Brushes.Lime, New PointF(C2x - 75, C2y - 15))
                If StyleGis > JP_90 Then grf.DrawString(Centre2, f8, Brushes.Lime, New PointF(C2x + 5, C2y - 15))

            End If
            'tracé de C1C2
            grf.DrawLine(StyleCadranpen, C1, C2)
            'tracé de Limite du style (trait) 
            Dim LimStyle2 As New PointF(LimStyle2x, LimStyle2y)
            If Sd / Sst < 50 Then grf.DrawLine(StyleCadranpen, C2, LimStyle2)

        End If

        f8.Dispose()
        Apen.Dispose()
        Limpen.Dispose()
        StyleCadranpen.Dispose()
    End Sub
    'calculs pour dessin de l'imprimé
    Private Sub ParamètresGraphiquesImprim()
        Dim DécalX As Single = 202.0F
        Dim DécalY As Single = 270.0F
        'A
        aAx = 0.0F + DécalX
        aAy = CSng(484 * Coef) + DécalY
        'B
        aBx = 0.0F + DécalX
        aBy = 0.0F + DécalY
        'C
        aCx = CSng(484 * Coef) + DécalX
        aCy = 0.0F + DécalY
        'D
        aDx = CSng(484 * Coef) + DécalX
        aDy = CSng(484 * Coef) + DécalY

        d_M1x = CSng(M1x * Coef) + DécalX
        d_M1y = CSng(M1y * Coef) + DécalY
        d_M2x = CSng(M2x * Coef) + DécalX
        d_M2y = CSng(M2y * Coef) + DécalY
        d_xZé = CSng(xZé * Coef) + DécalX - 2
        d_yZé = CSng(yZé * Coef) + DécalY - 1
        d_xaZé = CSng(xaZé * Coef) + DécalX - 2
        d_yaZé = CSng(yaZé * Coef) + DécalY
        d_xMMé = CSng(xMMé * Coef) + DécalX
        d_yMMé = CSng(yMMé * Coef) + DécalY - 10
        d_C1x = CSng(C1x * Coef) + DécalX
        d_C1y = CSng(C1y * Coef) + DécalY

        d_C2x = CSng(C2x * Coef) + DécalX
        d_C2y = CSng(C2y * Coef) + DécalY
        d_LimStyle1x = CSng(LimStyle1x * Coef) + DécalX
        d_LimStyle1y = CSng(LimStyle1y * Coef) + DécalY
        d_LimStyle2x = CSng(LimStyle2x * Coef) + DécalX
        d_LimStyle2y = CSng(LimStyle2y * Coef) + DécalY
    End Sub
    ''' <summary>
    ''' Prints a single page: header rows at multiples of p (the 8-point font height), then the
    ''' scaled diagram, then the notes. Values come directly from frmParamCadran's text boxes and
    ''' this form's result boxes.
    ''' </summary>
    Private Sub pd_ImprimeEpaisseur(ByVal sender As Object, _
    ByVal ev As PrintPageEventArgs)
        Dim g As Graphics = ev.Graphics
        '
        Dim xMargin As Single '// X marge
        Dim yMargin As Single '// Y marge
        '
        Dim str As String = Nothing 'String servant é formater
        Dim font As New Font("Arial", 8)
        'initialisation des marges etc..
        Dim boldFont As New Font("Arial", 8, _
        FontStyle.Bold)
        Dim stringPos As StringFormat
        xMargin = ev.MarginBounds.Left
        yMargin = ev.MarginBounds.Top
        'Le p y sera incrémenté a chaque ligne par ceci
        Dim p As Single = font.GetHeight(g)
        Dim font2 As New Font("Arial", 11)
        Dim TitreStyle As New SolidBrush(Color.Black)
        Dim Rappo As New SolidBrush(Color.Blue)

        Dim yyy As Integer = 0

        'imprime les valeurs

        str = "Epaisseur du style et coordonnées du 2me centre."
        g.DrawString(str, font2, TitreStyle, xMargin, yMargin, New StringFormat)
        str = frmParamCadran.txtLieuDit.Text
        g.DrawString(str, font, TitreStyle, xMargin, yMargin + (2 * p), New StringFormat)

        Dim strLat, strLong, strDécli, strTexte As String
        strLat = "Latitude: " + frmParamCadran.txtLatDeg.Text + "°" + _
        frmParamCadran.txtLatMin.Text + "'" + frmParamCadran.txtLatSec.Text + "'' " + _
        frmParamCadran.lblNordSud.Text
        strLong = "Longitude: " + frmParamCadran.txtLongDeg.Text + "°" + _
        frmParamCadran.txtLongMin.Text + "'" + frmParamCadran.txtLongSec.Text + "'' " + _
        frmParamCadran.lblEstOuest.Text
        Dim lblWE As String
        lblWE = frmParamCadran.lblWE.Text
        'en attendant le label pour le circum, je force
        If flagMéridional = True Then lblWE = "Méridional"
        If flagSeptentrional = True Then lblWE = "Septentrional"
        If flagAustral = True Then lblWE = "Austral"
        '
        strDécli = "Déclinaison: " + frmParamCadran.txtDécliDeg.Text + "°" + _
        frmParamCadran.txtDécliMin.Text + "'" + frmParamCadran.txtDécliSec.Text + "'' " + _
        lblWE

        str = strLat + "      " + strLong + "      " + strDécli
        g.DrawString(str, font, TitreStyle, xMargin, yMargin + (3 * p), New StringFormat)
        strLat = "Style: " + frmParamCadran.txtStyle.Text
        strLong = "Sous stylaire: " + frmParamCadran.txtSousStylaire.Text
        strDécli = "Style droit: " + frmParamCadran.txtStyleDroit.Text
        str = strLat + "   " + strLong + "   " + strDécli
        g.DrawString(str, font, TitreStyle, xMargin, yMargin + (4 * p), New StringFormat)
        strLat = "Angle de position de la sous stylaire: " + frmParamCadran.txtStyleRapp.Text
        str = strLat
        g.DrawString(str, font, Rappo, xMargin, yMargin + (5 * p), New StringFormat)
        'épaisseur du style
        strLat = "Epaisseur du style:  " + txtEpaisseur.Text
        str = strLat
        g.DrawString(str, font, TitreStyle, xMargin, yMargin + (7 * p), New StringFormat)
        'coordonnées de C2
        strLat = "Coordonnées de C(2) relatives à C(1):      " + _
        "X= " + txtX.Text + "    Y= " + txtY.Text
        str = strLat
        g.DrawString(str, font, TitreStyle, xMargin, yMargin + (8 * p), New StringFormat)

        'crayons et pointAAAA
        Dim Grund As New Pen(Color.Black, 1)
        Dim RouteMerid As New Pen(Color.DodgerBlue, 1)
        Dim StyleCadran As New Pen(Color.Lime, 1)
        'dessin du cadre
        Dim pA, pB, pC, pD As New PointF
        ' A is bottom-left, B top-left, C top-right and D bottom-right, matching the corner naming
        ' used by MadamZo's callers.
        pA.X = aAx : pA.Y = aAy
        pB.X = aBx : pB.Y = aBy
        pC.X = aCx : pC.Y = aCy
        pD.X = aDx : pD.Y = aDy
        g.DrawLine(Grund, pA, pB) : g.DrawLine(Grund, pB, pC)
        g.DrawLine(Grund, pC, pD) : g.DrawLine(Grund, pD, pA)
        'dessin de la méridienne du cadran
        Dim d_p1, d_p2 As New PointF
        d_p1.X = d_M1x : d_p1.Y = d_M1y
        d_p2.X = d_M2x : d_p2.Y = d_M2y
        g.DrawLine(RouteMerid, d_p1, d_p2)
        g.DrawString(Zénith, New Font("Arial", 8), Brushes.DodgerBlue, New PointF(d_xZé, d_yZé))
        g.DrawString(aZénith, New Font("Arial", 8), Brushes.DodgerBlue, New PointF(d_xaZé, d_yaZé))

        Dim sf As New StringFormat()
        sf.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(MMéridienne, New Font("Arial", 8), Brushes.DodgerBlue, _
        d_xMMé, d_yMMé, sf)
        'point C1
        Dim d_C1, d_A1, d_A2, d_A3, d_A4 As New PointF

        d_C1.X = d_C1x : d_C1.Y = d_C1y
        d_A1.X = d_C1x - 7 : d_A1.Y = d_C1y
        d_A2.X = d_C1x + 7 : d_A2.Y = d_C1y
        d_A3.X = d_C1x : d_A3.Y = d_C1y + 7
        d_A4.X = d_C1x : d_A4.Y = d_C1y - 7
        g.DrawLine(Grund, d_A1, d_A2)
        g.DrawLine(Grund, d_A3, d_A4)
        ' Same label-side rule as the screen, with offsets reduced for the page scale.
        If StyleGis >= Pi Then
            If StyleGis <= jp_270 Then g.DrawString(Centre1, New Font("Arial", 8), Brushes.Black, New PointF(d_C1x + 8, d_C1y - 5))
            If StyleGis > jp_270 Then g.DrawString(Centre1, New Font("Arial", 8), Brushes.Black, New PointF(d_C1x - 80, d_C1y - 5))
        End If

        If StyleGis < Pi Then
            If StyleGis <= JP_90 Then g.DrawString(Centre1, New Font("Arial", 8), Brushes.Black, New PointF(d_C1x + 8, d_C1y - 5))
            If StyleGis > JP_90 Then g.DrawString(Centre1, New Font("Arial", 8), Brushes.Black, New PointF(d_C1x - 80, d_C1y - 5))
        End If
        'tracé de Limite du style (trait) 
        Dim d_LimStyle1 As New PointF(d_LimStyle1x, d_LimStyle1y)
        If Sd / Sst < 50 Then g.DrawLine(StyleCadran, d_C1, d_LimStyle1)

        'point C2
        Dim d_C2, d_A5, d_A6, d_A7, d_A8 As New PointF
        ' C2 is drawn here without checking FlagCalculEp_OK; the print button is enabled only
        ' after a calculation has set it.
        d_C2.X = d_C2x : d_C2.Y = d_C2y
        d_A5.X = d_C2x - 7 : d_A5.Y = d_C2y
        d_A6.X = d_C2x + 7 : d_A6.Y = d_C2y
        d_A7.X = d_C2x : d_A7.Y = d_C2y + 7
        d_A8.X = d_C2x : d_A8.Y = d_C2y - 7
        g.DrawLine(Grund, d_A5, d_A6)
        g.DrawLine(Grund, d_A7, d_A8)
        If StyleGis >= Pi Then
            If StyleGis <= jp_270 Then g.DrawString(Centre2, New Font("Arial", 8), Brushes.Lime, New PointF(d_C2x - 75, d_C2y - 12))
            If StyleGis > jp_270 Then g.DrawString(Centre2, New Font("Arial", 8), Brushes.Lime, New PointF(d_C2x + 4, d_C2y - 12))
        End If
        If StyleGis < Pi Then
            If StyleGis <= JP_90 Then g.DrawString(Centre2, New Font("Arial", 8), Brushes.Lime, New PointF(d_C2x - 75, d_C2y - 12))
            If StyleGis > JP_90 Then g.DrawString(Centre2, New Font("Arial", 8), Brushes.Lime, New PointF(d_C2x + 4, d_C2y - 12))
        End If
        'tracé de C1(origine)C2
        g.DrawLine(StyleCadran, d_C1, d_C2)

        'tracé de Limite du style (trait) 
        Dim d_LimStyle2 As New PointF(d_LimStyle2x, d_LimStyle2y)
        If Sd / Sst < 50 Then g.DrawLine(StyleCadran, d_C2, d_LimStyle2)
        'affichage de la note explicative 
        str = "Zoom sur le Centre du cadran."
        ' The notes use rows 45 to 63 of p, below the frame; the fixed x offsets on the black text
        ' make it continue after the blue lead-in on the same row.
        g.DrawString(str, font, TitreStyle, xMargin + 226, yMargin + (45 * p), New StringFormat)
        str = "__Dessiner un rapporteur pour chaque centre."
        g.DrawString(str, font, TitreStyle, xMargin, yMargin + (52 * p), New StringFormat)
        str = "__Les lignes horaires"
        g.DrawString(str, font, Rappo, xMargin, yMargin + (53 * p), New StringFormat)
        str = "seront dessinées de part et d'autre du style. Le prolongement du style sera laissé vide."
        g.DrawString(str, font, TitreStyle, xMargin + 110, yMargin + (53 * p), New StringFormat)
        str = "__Les heures temporaires, babyloniques et italiques"
        g.DrawString(str, font, Rappo, xMargin, yMargin + (54 * p), New StringFormat)
        str = "seront complètement dessinées avec les 2 rapporteurs. Il en"
        g.DrawString(str, font, TitreStyle, xMargin + 263, yMargin + (54 * p), New StringFormat)
        str = "résultera 2 lignes parallèles pour chaque droite horaire. Seules les parties correspondantes à chaque plage"
        g.DrawString(str, font, TitreStyle, xMargin, yMargin + (55 * p), New StringFormat)
        str = "horaire seront conservées, la plage dans le prolongement du style sera laissée vide."
        g.DrawString(str, font, TitreStyle, xMargin, yMargin + (56 * p), New StringFormat)
        str = "__Les heures sidérales"
        g.DrawString(str, font, Rappo, xMargin, yMargin + (57 * p), New StringFormat)
        str = "seront dessinées avec 2 styles droits et 2 cadres. les coordonnées SD(2) relatives à SD(1)"
        g.DrawString(str, font, TitreStyle, xMargin + 120, yMargin + (57 * p), New StringFormat)
        str = "ainsi que celles des 4 angles du cadre sont les mêmes que les coordonnées relatives du centre. L'épaisseur du style"
        g.DrawString(str, font, TitreStyle, xMargin, yMargin + (58 * p), New StringFormat)
        str = "doit être petite ( < 1.9cm. ). Il en résultera 2 lignes parallèles pour chaque droite horaire. Seules les parties"
        g.DrawString(str, font, TitreStyle, xMargin, yMargin + (59 * p), New StringFormat)
        str = "correspondantes à chaque côté du style seront conservées, la plage dans le prolongement du style sera laissée vide."
        g.DrawString(str, font, TitreStyle, xMargin, yMargin + (60 * p), New StringFormat)
        str = "__Les coordonnées horizontales"
        g.DrawString(str, font, Rappo, xMargin, yMargin + (61 * p), New StringFormat)
        str = "seront dessinées, soit avec les 2 centres soit avec les 2 styles droits. Pour le dessin,"
        g.DrawString(str, font, TitreStyle, xMargin + 165, yMargin + (61 * p), New StringFormat)
        str = "les recommandations sont les mêmes que ci-dessus."
        g.DrawString(str, font, TitreStyle, xMargin, yMargin + (62 * p), New StringFormat)
        str = "__Pour les cadrans d'heures sidérales ou de coordonnées horizontales, il préférable d'utiliser un style conique."
        g.DrawString(str, font, Rappo, xMargin, yMargin + (63 * p), New StringFormat)
    End Sub

End Class
