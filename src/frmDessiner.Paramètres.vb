' Computes, for each drawing panel of the form, a scale factor Coef and offsets dx, dy that fit a
' drawing's coordinates into its picture box, and handles three menu commands for the
' horizontal-coordinate panel picCH. Each Paramètres routine reads the form size and one panel's
' size, then writes shared fields such as Coef, PicBoxAxeX, DesAxeX, dx and dy, overwriting
' whatever the previous routine left there. The menu handlers hide the other panels, flip state
' flags and menu captions, call the matching routine, refresh the panel and then dispose g.
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles the reference axes on picCH. The menu caption itself holds the on/off state, and
    ''' flagTracerAxes mirrors it.
    ''' </summary>
    Private Sub mnuTracerAxes_Click(sender As Object, e As EventArgs) Handles mnuTracerAxes.Click

        ' Nothing happens until flagAzimutHauteurFait is True.
        If flagAzimutHauteurFait = False Then Exit Sub
        ' Marks display 8 as active and clears the done flags of displays 1 to 7, so none of them
        ' is recorded as done.
        flagdisplay_8 = True
        flagDisplay_1_fait = False : flagDisplay_2_fait = False : flagDisplay_3_fait = False : flagDisplay_4_fait = False
        flagDisplay_5_fait = False : flagDisplay_6_fait = False : flagDisplay_7_fait = False
        mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen"
        ' The caption of mnuDessinerLégale depends on the absolute Longitude: one caption up to
        ' the fixed threshold, the other above it.
        If Math.Abs(Longitude) <= 0.17453292519943278 Then mnuDessinerLégale.Text = "Dessiner l'heure en Temps Universel"
        If Math.Abs(Longitude) > 0.17453292519943278 Then mnuDessinerLégale.Text = "Dessiner l'heure moyenne locale"
        ' Hides and disables the other drawing panels listed here, so that picCH is the one left
        ' shown by this handler.
        picStyle.Visible = False : picStyle.Enabled = False
        PicStyleConique.Visible = False : PicStyleConique.Enabled = False
        picBase.Visible = False : picBase.Enabled = False
        picMéridienne.Visible = False : picMéridienne.Enabled = False
        picFocus.Visible = False : picFocus.Enabled = False
        picHTU_HML.Enabled = False : picHTU_HML.Visible = False
        picTable.Visible = False : picTable.Enabled = False
        picHS.Visible = False : picHS.Enabled = False
        picTemporaires.Visible = False : picTemporaires.Enabled = False
        picBabyloniques.Visible = False : picBabyloniques.Enabled = False
        picItaliques.Enabled = False : picItaliques.Visible = False

        ' A caption matching neither label leaves the flag and picCH untouched, and only the
        ' hiding above takes effect.
        If mnuTracerAxes.Text = "Tracer les axes pour la référence du dessin" Then
            mnuTracerAxes.Text = "Effacer les axes pour la référence du dessin" : flagTracerAxes = True
            picCH.Enabled = True : picCH.Visible = True
            ' Scale and offsets are recomputed for picCH before Refresh, which repaints the
            ' control at once, so the repaint sees the current values; g is disposed only after
            ' that.
            CoHTableParamètres() 'définit les paramètres ecran
            picCH.Refresh()
            g.Dispose()
        Else
            If mnuTracerAxes.Text = "Effacer les axes pour la référence du dessin" Then
                mnuTracerAxes.Text = "Tracer les axes pour la référence du dessin" : flagTracerAxes = False
                picCH.Enabled = True : picCH.Visible = True
                CoHTableParamètres() 'définit les paramètres ecran
                picCH.Refresh()
                g.Dispose()

            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Toggles the solstice curves on picCH in the same way as the axes handler.
    ''' flagCHEffacerSolstices is True while the caption offers "Effacer" and False while it offers
    ''' "Dessiner".
    ''' </summary>
    Private Sub mnuEffacerSolsticesHorizontales_Click(sender As Object, e As EventArgs) Handles mnuEffacerSolsticesHorizontales.Click

        If flagAzimutHauteurFait = False Then Exit Sub
        flagdisplay_8 = True
        flagDisplay_1_fait = False : flagDisplay_2_fait = False : flagDisplay_3_fait = False : flagDisplay_4_fait = False
        flagDisplay_5_fait = False : flagDisplay_6_fait = False : flagDisplay_7_fait = False
        mnuEffacerMéridienneTM.Text = "Dessiner la méridienne de temps moyen"
        If Math.Abs(Longitude) <= 0.17453292519943278 Then mnuDessinerLégale.Text = "Dessiner l'heure en Temps Universel"
        If Math.Abs(Longitude) > 0.17453292519943278 Then mnuDessinerLégale.Text = "Dessiner l'heure moyenne locale"
        picStyle.Visible = False : picStyle.Enabled = False
        PicStyleConique.Visible = False : PicStyleConique.Enabled = False
        picBase.Visible = False : picBase.Enabled = False
        picMéridienne.Visible = False : picMéridienne.Enabled = False
        picFocus.Visible = False : picFocus.Enabled = False
        picHTU_HML.Enabled = False : picHTU_HML.Visible = False
        picTable.Visible = False : picTable.Enabled = False
        picHS.Visible = False : picHS.Enabled = False
        picTemporaires.Visible = False : picTemporaires.Enabled = False
        picBabyloniques.Visible = False : picBabyloniques.Enabled = False
        picItaliques.Enabled = False : picItaliques.Visible = False

        ' A click on the "Effacer" caption clears the flag and switches the caption to "Dessiner",
        ' and the reverse; any other caption changes neither.
        If mnuEffacerSolsticesHorizontales.Text = "Effacer les courbes des solstices" Then
            mnuEffacerSolsticesHorizontales.Text = "Dessiner les courbes des solstices" : flagCHEffacerSolstices = False
            picCH.Enabled = True : picCH.Visible = True
            ' Same order as for the axes: parameters first, then the repaint, then g is disposed.
            CoHTableParamètres() 'définit les paramètres ecran
            picCH.Refresh()
            g.Dispose()
        Else
            If mnuEffacerSolsticesHorizontales.Text = "Dessiner les courbes des solstices" Then
                mnuEffacerSolsticesHorizontales.Text = "Effacer les courbes des solstices" : flagCHEffacerSolstices = True
                picCH.Enabled = True : picCH.Visible = True
                CoHTableParamètres() 'définit les paramètres ecran
                picCH.Refresh()
                g.Dispose()

            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaves the horizontal-coordinate view: it resets the picCH menus to their initial captions,
    ''' disables them, hides picCH and redraws picBase. Unlike the two toggles above, it has no
    ''' flagAzimutHauteurFait guard.
    ''' </summary>
    Private Sub mnuEffacerCooHorizon_Click(sender As Object, e As EventArgs) Handles mnuEffacerCooHorizon.Click

        mnuTracerAxes.Text = "Tracer les axes pour la référence du dessin"
        mnuEffacerSolsticesHorizontales.Text = "Effacer les courbes des solstices"
        ' The orientation flags are tested in turn with no Else, so when several are True the last
        ' matching one sets the caption.
        If flagSud Then mnuEffacerMéridien.Text = "Effacer la méridienne"
        If flagMéridional Then mnuEffacerMéridien.Text = "Effacer la méridienne"
        If flagMatinSoir Then mnuEffacerMéridien.Text = "Effacer la méridien"
        If flag2plages Then mnuEffacerMéridien.Text = "Effacer la méridien"
        If flagSeptentrional Then mnuEffacerMéridien.Text = "Effacer la méridien"
        If flagAustral Then mnuEffacerMéridien.Text = "Effacer la méridien"
        flagTracerAxes = False
        ' Disables this menu itself along with the azimuth, height, meridian, axes and solstice
        ' items; none of them is re-enabled in this file.
        mnuAzimut.Enabled = False : mnuHauteur.Enabled = False : mnuEffacerMéridien.Enabled = False
        mnuTracerAxes.Enabled = False : mnuEffacerSolsticesHorizontales.Enabled = False : mnuEffacerCooHorizon.Enabled = False
        picCH.Enabled = False : picCH.Visible = False
        picBase.Enabled = True : picBase.Visible = True
        ' picBase is made visible before its parameters are computed and it is refreshed, the same
        ' order the picCH handlers use.
        CadranBrutParamètres() 'définit les paramètres ecran
        picBase.Refresh()
        g.Dispose()
        ' Clears display 8's active and done flags, undoing what the two toggles set.
        flagdisplay_8 = False : flagDisplay_8_fait = False

    End Sub
    ''' <summary>
    ''' Fits the dial box (origin XcadMin, YcadMin, size LCad by HCad) into picBase. Coefmin keeps
    ''' the smaller of the two form-to-drawing ratios so the drawing fits both ways, and CoefEcr
    ''' rescales from form to panel on that same axis. Example: form 1000 by 800, drawing 2 by 1
    ''' units, picBase 600 wide gives Coeffx 500 and Coeffy 800, so Coefmin is 500 and CoefEcr is
    ''' 0.6. Coefy is 0.875, so Coef is 262.5.
    ''' </summary>
    Private Sub CadranBrutParamètres()
        Lg = Me.Width : Ht = Me.Height : JpScreen = Lg / Ht
        Xmin = XcadMin : Ymin = YcadMin : Xmax = Xmin + LCad : Ymax = Ymin + HCad
        ' Ybi lies 30 pixels above the panel's bottom edge, in the coordinates of the panel's
        ' parent.
        Ybi = picBase.Bottom - 30
        'calcul du coefficient  de conversion d'échelle
        Dim Coeffx, Coeffy, Coefmin, CoefEcr, Coefy As Single
        Coeffx = Lg / (Xmax - Xmin) : Coeffy = Ht / (Ymax - Ymin)
        If Coeffx > Coeffy Then Coefmin = Coeffy Else Coefmin = Coeffx
        If Coeffx > Coeffy Then CoefEcr = picBase.Height / Ht Else CoefEcr = picBase.Width / Lg
        ' Coefy trims 100 pixels from the form height. If the form is 100 pixels high or less,
        ' Coefy and therefore Coef drop to zero or below.
        Coefy = (Ht - 100) / Ht
        Coef = Coefmin * CoefEcr * Coefy
        'calcul des nvelles limites échantillonnées
        Xmin = Xmin * Coef : Ymin = Ymin * Coef : Xmax = Xmax * Coef : Ymax = Ymax * Coef
        PicBoxAxeX = picBase.Width / 2 : PicBoxAxeY = picBase.Height / 2
        DesAxeX = (Xmax - Xmin) / 2 : DesAxeY = (Ymax - Ymin) / 2
        ' dx and dy shift the scaled drawing so its centre lands on the panel's centre. Example:
        ' scaled Xmin 10 and Xmax 110 on a panel 300 wide give PicBoxAxeX 150, DesAxeX 50 and dx
        ' 90, so x 10 maps to 100 and x 110 to 200, centred on 150.
        dx = PicBoxAxeX - DesAxeX - Xmin : dy = PicBoxAxeY - DesAxeY - Ymin

    End Sub
    ''' <summary>
    ''' Same fit as CadranBrutParamètres, for the box XMMin, YMMin, LMCad by HMCad on picMéridienne.
    ''' </summary>
    Private Sub MéridienneParamètres()
        Lg = Me.Width : Ht = Me.Height : JpScreen = Lg / Ht
        Xmin = XMMin : Ymin = YMMin : Xmax = Xmin + LMCad : Ymax = Ymin + HMCad
        Ybi = picMéridienne.Bottom - 30
        'calcul du coefficient  de conversion d'échelle
        Dim Coeffx, Coeffy, Coefmin, CoefEcr, Coefy As Single
        Coeffx = Lg / (Xmax - Xmin) : Coeffy = Ht / (Ymax - Ymin)
        If Coeffx > Coeffy Then Coefmin = Coeffy Else Coefmin = Coeffx
        If Coeffx > Coeffy Then CoefEcr = picMéridienne.Height / Ht Else CoefEcr = picMéridienne.Width / Lg
        Coefy = (Ht - 100) / Ht
        Coef = Coefmin * CoefEcr * Coefy
        'calcul des nvelles limites échantillonnées
        Xmin = Xmin * Coef : Ymin = Ymin * Coef : Xmax = Xmax * Coef : Ymax = Ymax * Coef
        PicBoxAxeX = picMéridienne.Width / 2 : PicBoxAxeY = picMéridienne.Height / 2
        DesAxeX = (Xmax - Xmin) / 2 : DesAxeY = (Ymax - Ymin) / 2
        dx = PicBoxAxeX - DesAxeX - Xmin : dy = PicBoxAxeY - DesAxeY - Ymin

    End Sub
    ''' <summary>
    ''' Same fit, for the box XHLMin, YHLMin, LHLCad by HHLCad on picFocus.
    ''' </summary>
    Private Sub FocusParamètresLégale()
        Lg = Me.Width : Ht = Me.Height : JpScreen = Lg / Ht
        Xmin = XHLMin : Ymin = YHLMin : Xmax = Xmin + LHLCad : Ymax = Ymin + HHLCad
        Ybi = picFocus.Bottom - 30
        'calcul du coefficient  de conversion d'échelle
        Dim Coeffx, Coeffy, Coefmin, CoefEcr, Coefy As Single
        Coeffx = Lg / (Xmax - Xmin) : Coeffy = Ht / (Ymax - Ymin)
        If Coeffx > Coeffy Then Coefmin = Coeffy Else Coefmin = Coeffx
        If Coeffx > Coeffy Then CoefEcr = picFocus.Height / Ht Else CoefEcr = picFocus.Width / Lg
        Coefy = (Ht - 100) / Ht
        Coef = Coefmin * CoefEcr * Coefy
        'calcul des nvelles limites échantillonnées
        Xmin = Xmin * Coef : Ymin = Ymin * Coef : Xmax = Xmax * Coef : Ymax = Ymax * Coef
        PicBoxAxeX = picFocus.Width / 2 : PicBoxAxeY = picFocus.Height / 2
        DesAxeX = (Xmax - Xmin) / 2 : DesAxeY = (Ymax - Ymin) / 2
        dx = PicBoxAxeX - DesAxeX - Xmin : dy = PicBoxAxeY - DesAxeY - Ymin

    End Sub
    ''' <summary>
    ''' Takes the table's extent from DssTabH: x runs from entry 1's x1 to entry 4's x1, and y from
    ''' entry 1's y1 to its y2, so these entries must be filled before this runs. The limits are
    ''' kept in locals, so the shared Xmin to Ymax fields keep their previous values; only Lg, Ht,
    ''' JpScreen, Ybi, Coef and the axis and offset fields change.
    ''' </summary>
    Private Sub PicTableParamètres()
        Dim Xm, Xmx, Ym, Ymx As Single
        ' on fixe les limites du picturebox en utilisant les limites du graphique (en x,y) construit dans les procédures de dessins
        Xm = DssTabH(1).x1 : Xmx = DssTabH(4).x1 : Ym = DssTabH(1).y1 : Ymx = DssTabH(1).y2
        Lg = Me.Width : Ht = Me.Height : JpScreen = Lg / Ht : Ybi = picTable.Bottom - 30
        'calcul du coefficient  de conversion d'échelle
        Dim Coeffx, Coeffy, Coefmin, CoefEcr, Coefy As Single
        Coeffx = Lg / (Xmx - Xm) : Coeffy = Ht / (Ymx - Ym)
        If Coeffx > Coeffy Then Coefmin = Coeffy Else Coefmin = Coeffx
        If Coeffx > Coeffy Then CoefEcr = picTable.Height / Ht Else CoefEcr = picTable.Width / Lg
        Coefy = (Ht - 100) / Ht
        Coef = Coefmin * CoefEcr * Coefy
        'calcul des nvelles limites échantillonnées
        Xm = Xm * Coef : Ym = Ym * Coef : Xmx = Xmx * Coef : Ymx = Ymx * Coef
        PicBoxAxeX = picTable.Width / 2 : PicBoxAxeY = picTable.Height / 2
        DesAxeX = (Xmx - Xm) / 2 : DesAxeY = (Ymx - Ym) / 2
        dx = PicBoxAxeX - DesAxeX - Xm : dy = PicBoxAxeY - DesAxeY - Ym

    End Sub
    ''' <summary>
    ''' Fits picStyle: x spans StStSt(3).x1 to x2, and y runs from a small negative margin up to Sd
    ''' plus 0.02. Here Ybi sits 10 pixels above the bottom instead of 30, and JpScreen is not
    ''' written.
    ''' </summary>
    Private Sub picStyleParamètres()

        Lg = Me.Width : Ht = Me.Height
        ' on fixe les limites du picturebox en utilisant les limites du graphique (en x,y) construit dans les procédures de dessins
        Xmin = StStSt(3).x1 : Ymin = -0.002 : Xmax = StStSt(3).x2 : Ymax = Sd + 0.02 : Ybi = picStyle.Bottom - 10
        'calcul du coefficient  de conversion d'échelle
        Dim Coeffx, Coeffy, Coefmin, CoefEcr, Coefy As Single
        Coeffx = Lg / (Xmax - Xmin) : Coeffy = Ht / (Ymax - Ymin)
        If Coeffx > Coeffy Then Coefmin = Coeffy Else Coefmin = Coeffx
        If Coeffx > Coeffy Then CoefEcr = picStyle.Height / Ht Else CoefEcr = picStyle.Width / Lg
        Coefy = (Ht - 100) / Ht
        Coef = Coefmin * CoefEcr * Coefy
        'calcul des nvelles limites échantillonnées
        Xmin = Xmin * Coef : Ymin = Ymin * Coef : Xmax = Xmax * Coef : Ymax = Ymax * Coef
        PicBoxAxeX = picStyle.Width / 2 : PicBoxAxeY = picStyle.Height / 2
        DesAxeX = (Xmax - Xmin) / 2 : DesAxeY = (Ymax - Ymin) / 2
        dx = PicBoxAxeX - DesAxeX - Xmin
        dy = PicBoxAxeY - DesAxeY - Ymin

    End Sub
    ''' <summary>
    ''' Uses a fixed frame of 0 to 100 across and -2 to 102 up, independent of any computed data.
    ''' Example: with a form of 1000 by 800, Coeffx is 10 and Coeffy is about 7.69, so the height
    ''' limits the scale.
    ''' </summary>
    Private Sub picStyleConiqueParamètres()

        Lg = Me.Width : Ht = Me.Height
        ' on fixe les limites du picturebox en utilisant les limites du graphique (en x,y) construit dans les procédures de dessins
        Xmin = 0 : Ymin = -2 : Xmax = 100 : Ymax = 102 : Ybi = PicStyleConique.Bottom - 10
        'calcul du coefficient  de conversion d'échelle
        Dim Coeffx, Coeffy, Coefmin, CoefEcr, Coefy As Single
        Coeffx = Lg / (Xmax - Xmin) : Coeffy = Ht / (Ymax - Ymin)
        If Coeffx > Coeffy Then Coefmin = Coeffy Else Coefmin = Coeffx
        If Coeffx > Coeffy Then CoefEcr = PicStyleConique.Height / Ht Else CoefEcr = PicStyleConique.Width / Lg
        Coefy = (Ht - 100) / Ht
        Coef = Coefmin * CoefEcr * Coefy
        'calcul des nvelles limites échantillonnées
        Xmin = Xmin * Coef : Ymin = Ymin * Coef : Xmax = Xmax * Coef : Ymax = Ymax * Coef
        PicBoxAxeX = PicStyleConique.Width / 2 : PicBoxAxeY = PicStyleConique.Height / 2
        DesAxeX = (Xmax - Xmin) / 2 : DesAxeY = (Ymax - Ymin) / 2
        dx = PicBoxAxeX - DesAxeX - Xmin
        dy = PicBoxAxeY - DesAxeY - Ymin


    End Sub
    ''' <summary>
    ''' Fits picHS to a box starting at DssTabH(1) and sized LargeurTable by HauteurTable, both
    ''' converted to Single before the additions.
    ''' </summary>
    Private Sub HSTableParamètres()

        Lg = Me.Width : Ht = Me.Height
        ' on fixe les limites du picturebox equivalente des graphiques (en x,y) construit dans les procédures de dessins
        Xmin = DssTabH(1).x1 : Ymin = DssTabH(1).y1 : Xmax = Xmin + CSng(LargeurTable) : Ymax = Ymin + CSng(HauteurTable)
        Ybi = picHS.Bottom - 30
        'calcul du coefficient  de conversion d'échelle
        Dim Coeffx, Coeffy, Coefmin, CoefEcr, Coefy As Single
        Coeffx = Lg / (Xmax - Xmin) : Coeffy = Ht / (Ymax - Ymin)
        If Coeffx > Coeffy Then Coefmin = Coeffy Else Coefmin = Coeffx
        If Coeffx > Coeffy Then CoefEcr = picHS.Height / Ht Else CoefEcr = picHS.Width / Lg
        Coefy = (Ht - 100) / Ht
        Coef = Coefmin * CoefEcr * Coefy
        'calcul des nvelles limites échantillonnées
        Xmin = Xmin * Coef : Ymin = Ymin * Coef : Xmax = Xmax * Coef : Ymax = Ymax * Coef
        PicBoxAxeX = picHS.Width / 2 : PicBoxAxeY = picHS.Height / 2
        DesAxeX = (Xmax - Xmin) / 2 : DesAxeY = (Ymax - Ymin) / 2
        dx = PicBoxAxeX - DesAxeX - Xmin
        dy = PicBoxAxeY - DesAxeY - Ymin

    End Sub
    ''' <summary>
    ''' Uses the same box as HSTableParamètres but for picCH; the three menu handlers above call it
    ''' just before refreshing picCH.
    ''' </summary>
    Private Sub CoHTableParamètres()

        Lg = Me.Width : Ht = Me.Height : JpScreen = Lg / Ht
        ' on fixe les limites du picturebox en utilisant les limites du graphique (en x,y) construit dans les procédures de dessins
        Xmin = DssTabH(1).x1 : Ymin = DssTabH(1).y1 : Xmax = Xmin + CSng(LargeurTable) : Ymax = Ymin + CSng(HauteurTable) : Ybi = picCH.Bottom - 30
        'calcul du coefficient  de conversion d'échelle
        Dim Coeffx, Coeffy, Coefmin, CoefEcr, Coefy As Single
        Coeffx = Lg / (Xmax - Xmin) : Coeffy = Ht / (Ymax - Ymin)
        If Coeffx > Coeffy Then Coefmin = Coeffy Else Coefmin = Coeffx
        If Coeffx > Coeffy Then CoefEcr = picCH.Height / Ht Else CoefEcr = picCH.Width / Lg
        ' Coefy trims 100 pixels of form height, then Coef combines the three factors, exactly as
        ' in CadranBrutParamètres.
        Coefy = (Ht - 100) / Ht : Coef = Coefmin * CoefEcr * Coefy
        'calcul des nvelles limites échantillonnées
        Xmin = Xmin * Coef : Ymin = Ymin * Coef : Xmax = Xmax * Coef : Ymax = Ymax * Coef
        PicBoxAxeX = picCH.Width / 2 : PicBoxAxeY = picCH.Height / 2
        DesAxeX = (Xmax - Xmin) / 2 : DesAxeY = (Ymax - Ymin) / 2
        dx = PicBoxAxeX - DesAxeX - Xmin
        dy = PicBoxAxeY - DesAxeY - Ymin

    End Sub
End Class
