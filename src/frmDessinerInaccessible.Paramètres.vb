' These handlers switch the form's drawing area between the horizontal-coordinates picture box
' (azimuth lines, altitude curves, reference axes, solstice curves) and the base dial box. Each
' one hides the other picture boxes, sets mode flags, clears the flagDisplay_N_fait markers, then
' calls a ...Paramètres routine before Refresh. Refresh repaints at once, so the scaling must
' already be set when it runs. Every ...Paramètres routine uses the same fit: it takes a drawing's
' bounds, computes one scale factor Coef for both axes so the drawing fits a given box with a
' margin, and computes offsets dx and dy that centre it. The results go into form-level fields
' (Coef, dx, dy, Xmin..Ymax, Ybi, PicBoxAxeX/Y, DesAxeX/Y).
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports Microsoft.Win32

Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    'Screen
    'Coordonnées réelles

    'Coordonnées d'AHA

    Private Sub mnuAzimutOnly_Click(sender As Object, e As EventArgs) Handles mnuAzimutOnly.Click
        ' Does nothing until flagAzimutHauteurFait is True.
        If flagAzimutHauteurFait = False Then Exit Sub
        ' Makes display 7 the active view and clears every done marker, including its own, so no
        ' view stays marked as already drawn.
        flagDisplay_7 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        ' Resets the meridian item to its default text. The legal-time item's label depends on
        ' Longitude, compared in radians: 10° is about 0.1745 rad, so a Longitude of 0.1 rad gives
        ' the Universal Time label and 0.2 rad gives local mean time.
        mnuDessinerMéridienneTMinac.Text = "Dessiner la méridienne de temps moyen"
        If Abs(Longitude) <= 10 * (PI / 180) Then mnuDessinerLégaleInac.Text = "Dessiner l'heure en Temps Universel"
        If Abs(Longitude) > 10 * (PI / 180) Then mnuDessinerLégaleInac.Text = "Dessiner l'heure moyenne locale"

        ' Hides and disables every other picture box so only picCooHori is left showing.
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False

        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Visible = False
        picItaliques.Enabled = False

        lblCadranType.Text = "Coordonnées horizontales: droites d'azimuts."
        ' Centres the label on the form width, for example a 1200-wide form and a 300-wide label
        ' give Left = 600 - 150 = 450.
        lblCadranType.Left = CInt(Me.Size.Width / 2) - lblCadranType.PreferredWidth / 2
        lblCadranType.ForeColor = Aquamarine
        lblCadranType.Enabled = True
        lblCadranType.Visible = True

        ' Exactly one of the three horizontal-coordinate mode flags is left True: azimuth lines
        ' only.
        flagCHAzi = True
        flagCHHauteur = False
        flagAzimutHauteur = False
        picCooHori.Enabled = True
        picCooHori.Visible = True
        ' The scaling must be computed before Refresh, because Refresh paints at once.
        Call CooHoriParamètres()
        picCooHori.Refresh()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Same sequence as the azimuth handler, differing only in the label text and in raising
    ''' flagCHHauteur instead of flagCHAzi.
    ''' </summary>
    Private Sub mnuHauteurOnly_Click(sender As Object, e As EventArgs) Handles mnuHauteurOnly.Click
        If flagAzimutHauteurFait = False Then Exit Sub

        flagDisplay_7 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        mnuDessinerMéridienneTMinac.Text = "Dessiner la méridienne de temps moyen"
        If Abs(Longitude) <= 10 * (PI / 180) Then mnuDessinerLégaleInac.Text = "Dessiner l'heure en Temps Universel"
        If Abs(Longitude) > 10 * (PI / 180) Then mnuDessinerLégaleInac.Text = "Dessiner l'heure moyenne locale"

        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False

        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Visible = False
        picItaliques.Enabled = False

        lblCadranType.Text = "Coordonnées horizontales: courbes de hauteurs."
        lblCadranType.Left = CInt(Me.Size.Width / 2) - lblCadranType.PreferredWidth / 2
        lblCadranType.ForeColor = Aquamarine
        lblCadranType.Enabled = True
        lblCadranType.Visible = True

        ' Altitude-curves mode: the other two mode flags are cleared so the modes stay exclusive.
        flagCHHauteur = True
        flagCHAzi = False
        flagAzimutHauteur = False

        picCooHori.Enabled = True
        picCooHori.Visible = True
        Call CooHoriParamètres()
        picCooHori.Refresh()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Toggles the reference axes, using the menu item's own text as the state: the text is flipped
    ''' and flagTracerAxes follows it, True while the item offers to erase.
    ''' </summary>
    Private Sub mnuCooTracerAxes_Click(sender As Object, e As EventArgs) Handles mnuCooTracerAxes.Click
        If flagAzimutHauteurFait = False Then Exit Sub

        flagDisplay_7 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        mnuDessinerMéridienneTMinac.Text = "Dessiner la méridienne de temps moyen"
        If Abs(Longitude) <= 10 * (PI / 180) Then mnuDessinerLégaleInac.Text = "Dessiner l'heure en Temps Universel"
        If Abs(Longitude) > 10 * (PI / 180) Then mnuDessinerLégaleInac.Text = "Dessiner l'heure moyenne locale"

        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False

        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Visible = False
        picItaliques.Enabled = False

        ' The box is shown before the branch, so if the menu text matches neither string,
        ' picCooHori is visible but is not rescaled or repainted.
        picCooHori.Enabled = True
        picCooHori.Visible = True
        If mnuCooTracerAxes.Text = "Tracer les axes pour la référence du dessin" Then
            mnuCooTracerAxes.Text = "Effacer les axes pour la référence du dessin"
            flagTracerAxes = True
            picCooHori.Enabled = True
            picCooHori.Visible = True
            Call CooHoriParamètres()
            picCooHori.Refresh()
            g.Dispose()
        Else
            If mnuCooTracerAxes.Text = "Effacer les axes pour la référence du dessin" Then
                mnuCooTracerAxes.Text = "Tracer les axes pour la référence du dessin"
                flagTracerAxes = False
                picCooHori.Enabled = True
                picCooHori.Visible = True
                Call CooHoriParamètres()
                picCooHori.Refresh()
                g.Dispose()
            Else
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles the solstice curves, again with the menu text holding the state.
    ''' </summary>
    Private Sub mnuEffacerSolsticesHorizInac_Click(sender As Object, e As EventArgs) Handles mnuEffacerSolsticesHorizInac.Click
        If flagAzimutHauteurFait = False Then Exit Sub
        flagDisplay_7 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_3_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False

        mnuDessinerMéridienneTMinac.Text = "Dessiner la méridienne de temps moyen"
        If Abs(Longitude) <= 10 * (PI / 180) Then mnuDessinerLégaleInac.Text = "Dessiner l'heure en Temps Universel"
        If Abs(Longitude) > 10 * (PI / 180) Then mnuDessinerLégaleInac.Text = "Dessiner l'heure moyenne locale"
        picBaseInaccessible.Visible = False
        picBaseInaccessible.Enabled = False
        picMéridienne.Enabled = False
        picMéridienne.Visible = False
        picFocusLégales.Enabled = False
        picFocusLégales.Visible = False
        picHTU_HML.Enabled = False
        picHTU_HML.Visible = False
        picSidéralesInac.Visible = False
        picSidéralesInac.Enabled = False
        picStyle.Visible = False
        picStyle.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Visible = False
        picItaliques.Enabled = False

        If mnuEffacerSolsticesHorizInac.Text = "Effacer les courbes des solstices" Then
            mnuEffacerSolsticesHorizInac.Text = "Dessiner les courbes des solstices"
            flagCHEffacerSolsticesInac = False

            picCooHori.Enabled = True
            picCooHori.Visible = True
            Call CooHoriParamètres()
            picCooHori.Refresh()
            g.Dispose()
        Else
            If mnuEffacerSolsticesHorizInac.Text = "Dessiner les courbes des solstices" Then
                mnuEffacerSolsticesHorizInac.Text = "Effacer les courbes des solstices"
                flagCHEffacerSolsticesInac = True
                picCooHori.Enabled = True
                picCooHori.Visible = True
                Call CooHoriParamètres()
                picCooHori.Refresh()
                g.Dispose()
            Else
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaves the horizontal-coordinates view and returns to the base dial. Unlike the other
    ''' handlers, it does not check flagAzimutHauteurFait.
    ''' </summary>
    Private Sub mnuEffacerCooHorizonInac_Click(sender As Object, e As EventArgs) Handles mnuEffacerCooHorizonInac.Click
        ' Restores the default menu texts and turns axes off, so the next visit to the horizontal
        ' view starts without axes and with the solstice item reading "Effacer".
        mnuCooTracerAxes.Text = "Tracer les axes pour la référence du dessin"
        mnuEffacerSolsticesHorizInac.Text = "Effacer les courbes des solstices"
        flagTracerAxes = False

        ' Disables the five horizontal-view items, including this one, so they cannot act while
        ' the base dial is shown.
        mnuAzimutOnly.Enabled = False
        mnuHauteurOnly.Enabled = False
        mnuCooTracerAxes.Enabled = False
        mnuEffacerSolsticesHorizInac.Enabled = False
        mnuEffacerCooHorizonInac.Enabled = False
        picCooHori.Enabled = False
        picCooHori.Visible = False
        picBaseInaccessible.Enabled = True
        picBaseInaccessible.Visible = True
        ' Rescales for picBaseInaccessible before the repaint, so its paint uses that box's fit
        ' instead of the one left by CooHoriParamètres.
        Call CadranParamètres()
        picBaseInaccessible.Refresh()
        g.Dispose()
        ' Display 7 is deactivated only after the base box has been repainted.
        flagDisplay_7 = False
        flagDisplay_7_fait = False
    End Sub

    ''' <summary>
    ''' Fits the table drawing, whose origin is DssTB(0).x1/y1 and whose size is LargeurTable by
    ''' HauteurTable, into picBaseInaccessible.
    ''' </summary>
    Private Sub CadranParamètres()
        Lg = Me.Width
        Ht = Me.Height

        Xmin = DssTB(0).x1
        Ymin = DssTB(0).y1
        Xmax = Xmin + LargeurTable
        Ymax = Ymin + HauteurTable
        ' Ybi is the box's bottom edge, in parent coordinates, raised by 10 pixels.
        Ybi = picBaseInaccessible.Bottom - 10
        ' Pixels of form per drawing unit on each axis. A zero-width or zero-height bounds gives
        ' an infinite ratio in floating-point division, so the other axis is then picked as the
        ' limit.
        Dim kxp As Single = Lg / (Xmax - Xmin)
        Dim kyp As Single = Ht / (Ymax - Ymin)
        Dim kmin As Single
        ' The smaller ratio belongs to the axis that limits the fit, so the same factor is used on
        ' both axes and the aspect ratio is kept.
        If kxp > kyp Then
            kmin = kyp
        Else : kmin = kxp
        End If
        Dim kBox As Single
        ' kBox takes the box-to-form ratio on the same limiting axis, so kmin*kBox equals the box
        ' size on that axis divided by the drawing's span on it.
        If kxp > kyp Then
            kBox = picBaseInaccessible.Height / Ht
        Else : kBox = picBaseInaccessible.Width / Lg
        End If

        ' Margin factor, for example Ht = 800 gives 700/800 = 0.875. A form shorter than 100
        ' pixels makes it zero or negative.
        Dim kMarge As Single = (Ht - 100) / Ht

        ' Worked case: Lg 1200, Ht 800, bounds 300×100, box width 1000. Then kxp = 4, kyp = 8,
        ' width limits, kBox = 1000/1200, and Coef = 4 × 0.833 × 0.875 ≈ 2.917. The 300-unit width
        ' becomes 875 pixels, which is the box width × kMarge.
        Coef = kmin * kBox * kMarge
        ' From here on, Xmin..Ymax hold scaled values, not drawing units. Each routine reloads
        ' them from its source at the start.
        Xmin = Xmin * Coef
        Ymin = Ymin * Coef
        Xmax = Xmax * Coef
        Ymax = Ymax * Coef

        ' dx and dy satisfy Xmin + DesAxeX + dx = PicBoxAxeX (and the same for y). So adding them
        ' to a scaled coordinate puts the middle of the scaled bounds on the box centre.
        PicBoxAxeX = picBaseInaccessible.Width / 2
        PicBoxAxeY = picBaseInaccessible.Height / 2
        DesAxeX = (Xmax - Xmin) / 2
        DesAxeY = (Ymax - Ymin) / 2
        dx = PicBoxAxeX - DesAxeX - Xmin
        dy = PicBoxAxeY - DesAxeY - Ymin
    End Sub

    ''' <summary>
    ''' Same fit as CadranParamètres, for the meridian bounds XMMin..YMMax in picMéridienne.
    ''' </summary>
    Private Sub MéridienneParamètres()
        Lg = Me.Width
        Ht = Me.Height
        ' JpScreen records the form's aspect ratio, for example 1200/800 = 1.5.
        JpScreen = Lg / Ht

        Xmin = XMMin
        Ymin = YMMin
        Xmax = XMMax
        Ymax = YMMax
        ' This box keeps a 30-pixel gap above its bottom edge instead of 10.
        Ybi = picMéridienne.Bottom - 30
        Dim kxp As Single = Lg / (Xmax - Xmin)
        Dim kyp As Single = Ht / (Ymax - Ymin)
        Dim kmin As Single
        If kxp > kyp Then
            kmin = kyp
        Else : kmin = kxp
        End If

        Dim kBox As Single
        If kxp > kyp Then
            kBox = picMéridienne.Height / Ht
        Else : kBox = picMéridienne.Width / Lg
        End If

        Dim kMarge As Single = (Ht - 100) / Ht
        Coef = kmin * kBox * kMarge
        Xmin = Xmin * Coef
        Ymin = Ymin * Coef
        Xmax = Xmax * Coef
        Ymax = Ymax * Coef

        PicBoxAxeX = picMéridienne.Width / 2
        PicBoxAxeY = picMéridienne.Height / 2
        DesAxeX = (Xmax - Xmin) / 2
        DesAxeY = (Ymax - Ymin) / 2
        dx = PicBoxAxeX - DesAxeX - Xmin
        dy = PicBoxAxeY - DesAxeY - Ymin
    End Sub

    ''' <summary>
    ''' Same fit for the legal-hours bounds XHLMin..YHLMax in picFocusLégales, also recording
    ''' JpScreen and a 30-pixel Ybi gap.
    ''' </summary>
    Private Sub FocusLégalesParamètres()
        Lg = Me.Width
        Ht = Me.Height
        JpScreen = Lg / Ht

        Xmin = XHLMin
        Ymin = YHLMin
        Xmax = XHLMax
        Ymax = YHLMax
        Ybi = picFocusLégales.Bottom - 30
        Dim kxp As Single = Lg / (Xmax - Xmin)
        Dim kyp As Single = Ht / (Ymax - Ymin)
        Dim kmin As Single
        If kxp > kyp Then
            kmin = kyp
        Else : kmin = kxp
        End If

        Dim kBox As Single
        If kxp > kyp Then
            kBox = picFocusLégales.Height / Ht
        Else : kBox = picFocusLégales.Width / Lg
        End If

        Dim kMarge As Single = (Ht - 100) / Ht
        Coef = kmin * kBox * kMarge
        Xmin = Xmin * Coef
        Ymin = Ymin * Coef
        Xmax = Xmax * Coef
        Ymax = Ymax * Coef

        PicBoxAxeX = picFocusLégales.Width / 2
        PicBoxAxeY = picFocusLégales.Height / 2
        DesAxeX = (Xmax - Xmin) / 2
        DesAxeY = (Ymax - Ymin) / 2
        dx = PicBoxAxeX - DesAxeX - Xmin
        dy = PicBoxAxeY - DesAxeY - Ymin
    End Sub

    ''' <summary>
    ''' Same fit for picStyle. The bounds depend on which style flag is set.
    ''' </summary>
    Private Sub StyleParamètres()
        Lg = Me.Width
        Ht = Me.Height

        ' If several flags are True, the last matching block wins. If none is True, Xmin..Ymax
        ' keep the scaled values from the previous fit.
        If flagStyleConique = True Then
            Xmin = 0
            ' Conical style uses fixed bounds of 0 to 100 horizontally, with 2 units of padding
            ' above and below.
            Ymin = 0 - 2
            Xmax = 100
            Ymax = 100 + 2
        End If

        If flagStyleTronqué = True Then
            Xmin = (StStSt(0).x1)
            ' Truncated style takes its span from StStSt(0).x1..x2, with slight vertical padding:
            ' 0.002 below zero and 0.003 above StStSt(3).y1.
            Ymin = -0.002
            Xmax = StStSt(0).x2
            Ymax = StStSt(3).y1 + 0.003
        End If

        If flagStyleGrandeLargeur = True Then
            ' Same bounds as the truncated style.
            Xmin = (StStSt(0).x1)
            Ymin = - 0.002
            Xmax = StStSt(0).x2
            Ymax = StStSt(3).y1 + 0.003
        End If

        Ybi = picStyle.Bottom - 10
        Dim kxp As Single = Lg / (Xmax - Xmin)
        Dim kyp As Single = Ht / (Ymax - Ymin)
        Dim kmin As Single
        If kxp > kyp Then
            kmin = kyp
        Else : kmin = kxp
        End If
        Dim kBox As Single
        If kxp > kyp Then
            kBox = picStyle.Height / Ht
        Else
            kBox = picStyle.Width / Lg
        End If
        Dim kMarge As Single = (Ht - 100) / Ht
        Coef = kmin * kBox * kMarge
        Xmin = Xmin * Coef
        Ymin = Ymin * Coef
        Xmax = Xmax * Coef
        Ymax = Ymax * Coef

        PicBoxAxeX = picStyle.Width / 2
        PicBoxAxeY = picStyle.Height / 2
        DesAxeX = (Xmax - Xmin) / 2
        DesAxeY = (Ymax - Ymin) / 2
        dx = PicBoxAxeX - DesAxeX - Xmin
        dy = PicBoxAxeY - DesAxeY - Ymin
    End Sub

    ''' <summary>
    ''' Same fit for picCooHori. The origin comes from DssTB(0).CHSDx1/CHSDy1, with the table size
    ''' converted to Single.
    ''' </summary>
    Private Sub CooHoriParamètres()
        Lg = Me.Width
        Ht = Me.Height

        ' Only the origin differs from CadranParamètres. The table dimensions are the same.
        Xmin = DssTB(0).CHSDx1
        Ymin = DssTB(0).CHSDy1
        Xmax = Xmin + CSng(LargeurTable)
        Ymax = Ymin + CSng(HauteurTable)
        Ybi = picCooHori.Bottom - 10
        Dim kxp As Single = Lg / (Xmax - Xmin)
        Dim kyp As Single = Ht / (Ymax - Ymin)
        Dim kmin As Single
        If kxp > kyp Then
            kmin = kyp
        Else : kmin = kxp
        End If

        Dim kBox As Single
        If kxp > kyp Then
            kBox = picCooHori.Height / Ht
        Else : kBox = picCooHori.Width / Lg
        End If
        Dim kMarge As Single = (Ht - 100) / Ht

        Coef = kmin * kBox * kMarge
        Xmin = Xmin * Coef
        Ymin = Ymin * Coef
        Xmax = Xmax * Coef
        Ymax = Ymax * Coef

        PicBoxAxeX = picCooHori.Width / 2
        PicBoxAxeY = picCooHori.Height / 2
        DesAxeX = (Xmax - Xmin) / 2
        DesAxeY = (Ymax - Ymin) / 2
        dx = PicBoxAxeX - DesAxeX - Xmin
        dy = PicBoxAxeY - DesAxeY - Ymin
    End Sub

    ''' <summary>
    ''' Same bounds as CadranParamètres (DssTB(0).x1/y1 plus the table size), fitted into
    ''' picSidéralesInac instead.
    ''' </summary>
    Private Sub SidéralesInacParamètres()
        Lg = Me.Width
        Ht = Me.Height

        Xmin = DssTB(0).x1
        Ymin = DssTB(0).y1
        Xmax = Xmin + CSng(LargeurTable)
        Ymax = Ymin + CSng(HauteurTable)
        Ybi = picSidéralesInac.Bottom - 10
        Dim kxp As Single = Lg / (Xmax - Xmin)
        Dim kyp As Single = Ht / (Ymax - Ymin)
        Dim kmin As Single
        If kxp > kyp Then
            kmin = kyp
        Else : kmin = kxp
        End If
        Dim kBox As Single
        If kxp > kyp Then
            kBox = picSidéralesInac.Height / Ht
        Else : kBox = picSidéralesInac.Width / Lg
        End If
        Dim kMarge As Single = (Ht - 100) / Ht

        Coef = kmin * kBox * kMarge
        Xmin = Xmin * Coef
        Ymin = Ymin * Coef
        Xmax = Xmax * Coef
        Ymax = Ymax * Coef

        PicBoxAxeX = picSidéralesInac.Width / 2
        PicBoxAxeY = picSidéralesInac.Height / 2
        DesAxeX = (Xmax - Xmin) / 2
        DesAxeY = (Ymax - Ymin) / 2
        dx = PicBoxAxeX - DesAxeX - Xmin
        dy = PicBoxAxeY - DesAxeY - Ymin
    End Sub

End Class
