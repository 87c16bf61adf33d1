' Handles the buttons and origin options of the horizontal-coordinates form, and picks the
' northern-hemisphere drawing case. The intended order is: choose an origin (centre or straight
' style), run the azimuth-line command, then the height-curve command, then print the matching
' result. The option handlers load the origin distances into the text boxes, reset the drawing
' flags, clear the grid and disable the later buttons. Each compute command checks the text boxes,
' sets the flagAzi/flagHt pair and calls the hemisphere routine, which sets the Dltx, Dlty, CHvDx
' and CHvDy offsets and calls one case routine. The print commands attach a PrintPage handler
' chosen from those flags, FlagCouper and flagInaccessTableFait, all of which live outside this
' file.
Imports System.Drawing.Printing

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the azimuth-line step. It stops unless the stored CompareSst matches the current Sst
    ''' and an origin option is checked. It then sets flagAzi, checks the table boxes and calls the
    ''' hemisphere routine. On success it enables the heights command and the azimuth print button
    ''' and greys out the heights print button. Every failed check shows a message and leaves
    ''' through Exit Sub, but flagAzi, FlagCouper and flagHt stay as already set.
    ''' </summary>
    Private Sub cmdCalculAzi_Click(sender As Object, e As EventArgs) Handles cmdCalculAZi.Click

        'Recalcule des paramètres du cadran si novelle station.
        'vérifie  si sousstyl CompareSst pas changée.
        '      - Si oui, affiche les paramètres tab cadrans. END
        '      - Si Non paramètres tab cadrans avec la NOUVELLE SST
        If Module1.flagSidérales Then
            ' RécupParam runs at most once per raising of flagSidérales, because the flag is
            ' cleared right after. It runs before the sub-style comparison below.
            Call RécupParam()
            Module1.flagSidérales = False
        End If


        ' Tt is a shared message buffer: this text serves the three sub-style checks, and Tt is
        ' reassigned further down for the origin message.
        Tt = "Suite à une modification dans les entrées du programme," & vbCrLf
        Tt += "la SOUS STYLAIRE à changée et vous devez:" & vbCrLf & vbCrLf
        Tt += "              << Paramètrer la table du cadran. >>" & vbCrLf & vbCrLf
        Tt += "avant d'exécuter cette commande."


        ' Together the three tests let execution continue only when CompareSst is nonzero and
        ' equal to Sst. For example, Sst = 12.5 with CompareSst = 12.4 takes the branch below.
        ' Each refusal clears CbG, CbH, SDbG and SDbH, opens frmTableParamètres and closes this
        ' form.
        If CompareSst = 0 Then
            MsgBox(Tt, MsgBoxStyle.Critical, "Avertissement.") : CbG = 0 : CbH = 0 : SDbG = 0 : SDbH = 0
            frmTableParamètres.Show() : Me.Close()
            Exit Sub
        End If

        If Sst > CompareSst Then
            MsgBox(Tt, MsgBoxStyle.Critical, "Avertissement.") : CbG = 0 : CbH = 0 : SDbG = 0 : SDbH = 0
            frmTableParamètres.Show() : Me.Close() : Exit Sub
        End If

        If Sst < CompareSst Then
            MsgBox(Tt, MsgBoxStyle.Critical, "Avertissement.") : CbG = 0 : CbH = 0 : SDbG = 0 : SDbH = 0
            frmTableParamètres.Show() : Me.Close() : Exit Sub
        End If


        Tt = "Il faut choisir l'origine des coordonnées rectangulaires" & vbCrLf
        Tt += "avant d'exécuter cette commande."

        ' With neither option checked, for example before any origin was picked, the command stops
        ' here. Only the two option handlers check an origin.
        If optXYCentre.Checked = False And optXYStyleDroit.Checked = False Then
            MsgBox(Tt, MsgBoxStyle.Critical, "Avertissement.") : Exit Sub
        End If


        ' flagAzi and flagHt are set as a pair before the hemisphere call, so that call runs only
        ' the azimuth routine of the chosen case.
        flagAzi = True

        ' FlagCouper = False also makes cmdImprimerAzimut_Click pick the whole-line handler
        ' pd_ImprimerDroitesAzi.
        FlagCouper = False                  'Dessine les droites et les courbes de Ht entières.

        If flagHt Then flagHt = False

        ' Each box is tested for emptiness before any Val comparison, so an empty entry gets its
        ' own message instead of being read as 0. Focus goes back to the faulty box.
        If txtLargeurTab.Text = "" Then
            MsgBox("Vous devez renseigner la zone de texte _Largeur de la table.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Saisie des valeurs de départ incomplète")
            txtLargeurTab.Text = "" : txtLargeurTab.Focus() : Exit Sub
        End If

        If txtHauteurTab.Text = "" Then
            MsgBox("Vous devez renseigner la zone de texte _Hauteur de la table.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Saisie des valeurs de départ incomplète")
            txtHauteurTab.Text = "" : txtHauteurTab.Focus() : Exit Sub
        End If

        If txtDistBGauche.Text = "" Then
            MsgBox("Vous devez renseigner la zone de texte _Distance de l'origine des coordonnées X=0, Y=O, au bord GAUCHE de la table.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Saisie des valeurs de départ incomplète")
            txtDistBGauche.Text = "" : txtDistBGauche.Focus() : Exit Sub
        End If

        ' Val compares the numbers, not the text. A width of "2.5" with a left distance of "3" is
        ' refused, while equal values pass.
        If Val(txtDistBGauche.Text) > Val(txtLargeurTab.Text) Then
            MsgBox("la valeur de la _Distance de l'origine des coordonnées X=0, Y=0, au bord GAUCHE de la table" + " est trop grande,", MsgBoxStyle.Critical, "Erreur de saisie")
            txtDistBGauche.Text = "" : txtDistBGauche.Focus() : Exit Sub
        End If

        If txtDistHautTab.Text = "" Then
            MsgBox("Vous devez remplir la zone de texte _Distance de l'origine des coordonnées X=0, Y=0, au bord HAUT de la table.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Saisie des valeurs de départ incomplète")
            txtDistHautTab.Text = "" : txtDistHautTab.Focus() : Exit Sub
        End If

        If Val(txtDistHautTab.Text) > 1 Then
            MsgBox("la valeur de la _Distance de l'origine des coordonnées X=0, Y=0, au bord HAUT de la table est trop grande.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Erreur de saisie")
            txtDistHautTab.Text = "" : txtDistHautTab.Focus() : Exit Sub
        End If

        ' This check compares with the stored HauteurTable, not with the text typed in
        ' txtHauteurTab.
        If Val(txtDistHautTab.Text) > HauteurTable Then
            MsgBox("la valeur de la _Distance de l'origine des coordonnées X=0, Y=0, au bord HAUT de la table est plus grande que la hauteur de table.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Erreur de saisie")
            txtDistHautTab.Text = "" : txtDistHautTab.Focus() : Exit Sub
        End If

        ' The two hemisphere flags are tested separately. In the northern case, LimitesAziHtNORD
        ' sets the offsets and calls the case routine chosen by flagAzi.
        If FlagHemiNord Then Call LimitesAziHtNORD()
        If FlagHemiSud Then Call LimitesAziHtSUD()


        lblAziHt.Text = "Droites d'azimuts."
        lblEpure.Text = "Coordonnées horizontales" & vbCrLf & "EPURE inactive."

        ' The heights command becomes available and turns red, and the azimuth print button turns
        ' pink. The heights print button stays grey until cmdCalculHt_Click succeeds.
        cmdCalculHt.Enabled = True

        cmdCalculHt.BackColor = Color.Red
        cmdImprimerAzimut.BackColor = Color.FromArgb(255, 128, 255)
        cmdImprimerAzimut.Enabled = True


        cmdImprimerHauteurs.BackColor = Color.Silver
        cmdImprimerHauteurs.Enabled = False


        cmdCalculHt.Focus()

    End Sub

    ''' <summary>
    ''' Runs the height-curve step. Unlike the azimuth step, it makes no sub-style comparison and no
    ''' origin check. It derives Dltx and Dlty from the checked option, runs the same box checks and
    ''' calls the hemisphere routine with flagHt set. On success it swaps which print button is
    ''' active and sets flagAzimutHauteurFait. The flags and offsets set at the top stay changed if
    ''' a later check exits.
    ''' </summary>
    Private Sub cmdCalculHt_Click(sender As Object, e As EventArgs) Handles cmdCalculHt.Click

        'Recalcule des paramètres du cadran si novelle station.
        'vérifie  si sousstyl CompareSst pas changée.
        '      - Si oui, affiche les paramètres tab cadrans. END
        '      - Si Non paramètres tab cadrans avec la NOUVELLE SST
        If Module1.flagSidérales Then
            Call RécupParam()
            Module1.flagSidérales = False
        End If


        ' Raising flagHt and clearing flagAzi before the hemisphere call makes it run only the
        ' HAUTEUR routine of the case.
        flagHt = True

        If flagAzi Then flagAzi = False

        'Pour le style droit
        If optXYStyleDroit.Checked = True Then                'origine des coordonnées sur le style droit.

            ' With the origin on the style foot, no shift is applied in either direction.
            Dltx = 0                            'pour un ST_DROIT Droites verticales
            Dlty = 0                            'Droites horizontales
        End If

        'Pour le centre du cadran
        If optXYCentre.Checked = True Then                    'origine des coordonnées sur le centre du cadran.

            ' This is a polar-to-rectangular conversion with Sst as the length and AtSst as an
            ' angle in radians, since Math.Sin and Math.Cos expect radians. Example: Sst = 10,
            ' AtSst = 0.5236 (30°) gives Dltx = 5 and Dlty ≈ 8.66.
            Dltx = Sst * Math.Sin(AtSst)
            ' In the southern hemisphere each of these two flags flips the sign of x. If both are
            ' true, the flips cancel and Dltx keeps its sign.
            If FlagHemiSud And flagMatinSoir Then Dltx = -Dltx
            If FlagHemiSud And flag2PlagesHr Then Dltx = -Dltx
            Dlty = Sst * Math.Cos(AtSst)
        End If

        If txtLargeurTab.Text = "" Then
            MsgBox("Vous devez renseigner la zone de texte _Largeur de la table.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Saisie des valeurs de départ incomplète")
            txtLargeurTab.Text = "" : txtLargeurTab.Focus() : Exit Sub
        End If

        If txtHauteurTab.Text = "" Then
            MsgBox("Vous devez renseigner la zone de texte _Hauteur de la table.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Saisie des valeurs de départ incomplète")
            txtHauteurTab.Text = "" : txtHauteurTab.Focus() : Exit Sub
        End If
        If txtDistBGauche.Text = "" Then
            MsgBox("Vous devez renseigner la zone de texte _Distance de l'origine des coordonnées X=0, Y=O, au bord GAUCHE de la table.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Saisie des valeurs de départ incomplète")
            txtDistBGauche.Text = "" : txtDistBGauche.Focus() : Exit Sub
        End If

        If Val(txtDistBGauche.Text) > Val(txtLargeurTab.Text) Then
            MsgBox("la valeur de la _Distance de l'origine des coordonnées X=0, Y=0, au bord GAUCHE de la table" + " est trop grande,", MsgBoxStyle.Critical, "Erreur de saisie")
            txtDistBGauche.Text = "" : txtDistBGauche.Focus() : Exit Sub
        End If

        If txtDistHautTab.Text = "" Then
            MsgBox("Vous devez remplir la zone de texte _Distance de l'origine des coordonnées X=0, Y=0, au bord HAUT de la table.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Saisie des valeurs de départ incomplète")
            txtDistHautTab.Text = "" : txtDistHautTab.Focus() : Exit Sub
        End If

        If Val(txtDistHautTab.Text) > 1 Then
            MsgBox("la valeur de la _Distance de l'origine des coordonnées X=0, Y=0, au bord HAUT de la table est trop grande.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Erreur de saisie")
            txtDistHautTab.Text = "" : txtDistHautTab.Focus() : Exit Sub
        End If

        If Val(txtDistHautTab.Text) > HauteurTable Then
            MsgBox("la valeur de la _Distance de l'origine des coordonnées X=0, Y=0, au bord HAUT de la table est plus grande que la hauteur de table .", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Erreur de saisie")
            txtDistHautTab.Text = "" : txtDistHautTab.Focus() : Exit Sub
        End If

        ' In the northern case, LimitesAziHtNORD sets Dltx and Dlty again, with Dlty negated,
        ' whenever one of its cases matches. That replaces the values computed above.
        If FlagHemiNord Then Call LimitesAziHtNORD()
        If FlagHemiSud Then Call LimitesAziHtSUD()

        lblAziHt.Text = "Courbes de hauteurs."
        lblEpure.Text = "Coordonnées horizontales" & vbCrLf & "EPURE active."

        ' Once the curves are computed, only the heights print button is active, and focus returns
        ' to the azimuth command.
        cmdImprimerAzimut.BackColor = Color.Silver
        cmdImprimerAzimut.Enabled = False

        cmdImprimerHauteurs.BackColor = Color.FromArgb(255, 128, 255)
        cmdImprimerHauteurs.Enabled = True

        cmdCalculAZi.Focus()

        flagAzimutHauteurFait = True        'Allume le fait que c'est plus possible d'effacer les méridiens.

    End Sub


    ''' <summary>
    ''' Asks for a printer, then builds a portrait, monochrome PrintDocument with equal margins. It
    ''' attaches one of four PrintPage handlers, chosen by flagInaccessTableFait and FlagCouper.
    ''' Nothing prints unless flagAzi is True. A print exception is shown in a message box rather
    ''' than passed on.
    ''' </summary>
    Private Sub cmdImprimerAzimut_Click(sender As Object, e As EventArgs) Handles cmdImprimerAzimut.Click

        'Multiples des 2,54mm pour la définition des marges
        Dim Unités As Integer
        ' 100 tenths of a millimetre is 10 mm. Display units are hundredths of an inch, so Unités
        ' comes out near 39 and is used for all four margins.
        Unités = PrinterUnitConvert.Convert(100, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.Display)



        pdlImprim.UseEXDialog = True
        ' UseEXDialog asks for the newer-style Windows print dialog. Cancelling leaves without
        ' printing.
        If pdlImprim.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' The four blocks cover accessible or inaccessible table crossed with whole or cut lines.
        ' Their page settings are identical; only the handler differs.
        If flagInaccessTableFait = False Then
            If flagAzi = True And FlagCouper = False Then

                Dim p As New Drawing.Printing.PrintDocument
                p.PrinterSettings = pdlImprim.PrinterSettings
                With p.DefaultPageSettings
                    .Landscape = False                              'Paysage true ou false
                    .Color = False                                      'Couleur true ou false
                    .Margins = New Drawing.Printing.Margins(Unités, Unités, Unités, Unités)
                End With

                Try
                    ' A new document is created on each click, so the handler is attached once per
                    ' document. Print raises PrintPage for each page, and an exception from the
                    ' handler lands in the Catch.
                    AddHandler p.PrintPage, AddressOf pd_ImprimerDroitesAzi
                    p.Print()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If

            ' FlagCouper = True selects the handler for cut lines. cmdCalculAzi_Click itself
            ' always leaves FlagCouper False.
            If flagAzi = True And FlagCouper = True Then
                Dim p As New Drawing.Printing.PrintDocument
                p.PrinterSettings = pdlImprim.PrinterSettings
                With p.DefaultPageSettings
                    .Landscape = False                              'Paysage true ou false
                    .Color = False                                      'Couleur true ou false
                    .Margins = New Drawing.Printing.Margins(Unités, Unités, Unités, Unités)
                End With

                Try
                    AddHandler p.PrintPage, AddressOf pd_ImprimerDroitesSuivantes
                    p.Print()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If

        End If ' fin de flagInaccessTableFait = False

        ' Same choice as above, routed to the Inaccessible variants of the two handlers.
        If flagInaccessTableFait = True Then
            If flagAzi = True And FlagCouper = False Then

                Dim p As New Drawing.Printing.PrintDocument
                p.PrinterSettings = pdlImprim.PrinterSettings
                With p.DefaultPageSettings
                    .Landscape = False                              'Paysage true ou false
                    .Color = False                                      'Couleur true ou false
                    .Margins = New Drawing.Printing.Margins(Unités, Unités, Unités, Unités)
                End With


                Try
                    AddHandler p.PrintPage, AddressOf pd_ImprimerDroitesAziInaccessible
                    p.Print()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If

            If flagAzi = True And FlagCouper = True Then

                Dim p As New Drawing.Printing.PrintDocument
                p.PrinterSettings = pdlImprim.PrinterSettings
                With p.DefaultPageSettings
                    .Landscape = False                              'Paysage true ou false
                    .Color = False                                      'Couleur true ou false
                    .Margins = New Drawing.Printing.Margins(Unités, Unités, Unités, Unités)
                End With

                Try
                    AddHandler p.PrintPage, AddressOf pd_ImprimerDroitesSuivantesInaccessible
                    p.Print()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If

        End If ' fin de flagInaccessTableFait = True


    End Sub

    ''' <summary>
    ''' Same printing pattern as the azimuth command, but it needs flagHt, which cmdCalculHt_Click
    ''' sets and cmdCalculAzi_Click clears. There is no whole-line or cut-line distinction, so only
    ''' the table type picks the handler.
    ''' </summary>
    Private Sub cmdImprimerHauteurs_Click(sender As Object, e As EventArgs) Handles cmdImprimerHauteurs.Click

        'Multiples des 2,54mm pour la définition des marges
        Dim Unités As Integer
        ' Same 10 mm margins, about 39 display units.
        Unités = PrinterUnitConvert.Convert(100, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.Display)

        pdlImprim.UseEXDialog = True
        If pdlImprim.ShowDialog() <> DialogResult.OK Then Exit Sub

        If flagInaccessTableFait = False Then
            If flagHt = True Then


                Dim p As New Drawing.Printing.PrintDocument
                p.PrinterSettings = pdlImprim.PrinterSettings
                With p.DefaultPageSettings
                    .Landscape = False                              'Paysage true ou false
                    .Color = False                                      'Couleur true ou false
                    .Margins = New Drawing.Printing.Margins(Unités, Unités, Unités, Unités)
                End With

                Try
                    AddHandler p.PrintPage, AddressOf pd_ImprimerCourbesHt
                    p.Print()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        End If ' fin de flagInaccessTableFait = False

        If flagInaccessTableFait = True Then
            If flagHt = True Then

                Dim p As New Drawing.Printing.PrintDocument
                p.PrinterSettings = pdlImprim.PrinterSettings
                With p.DefaultPageSettings
                    .Landscape = False                              'Paysage true ou false
                    .Color = False                                      'Couleur true ou false
                    .Margins = New Drawing.Printing.Margins(Unités, Unités, Unités, Unités)
                End With


                Try
                    AddHandler p.PrintPage, AddressOf pd_ImprimerCourbesHtInaccessible
                    p.Print()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        End If ' fin de flagInaccessTableFait = True

    End Sub

    ''' <summary>
    ''' Makes the dial centre the origin. The width and height boxes are refilled from LargeurTable
    ''' and HauteurTable with three decimals, for example 1.2 becomes "1.200". The origin distances
    ''' are loaded from CbG and CbH, and the drawing flags are reset. The grid is cleared and the
    ''' downstream buttons are disabled, so the azimuth step has to run again.
    ''' </summary>
    Private Sub optXYCentre_Click(sender As Object, e As EventArgs) Handles optXYCentre.Click

        optXYCentre.Checked = True
        optXYStyleDroit.Checked = False
        lblRappel.Text = "Origine des coordonnées sur le CENTRE du cadran."
        txtLargeurTab.Text = Format(LargeurTable, "#0.000") : txtHauteurTab.Text = Format(HauteurTable, "#0.000")
        txtLimitAzi.Text = "" : txtLimitHt.Text = ""

        ' DistBG and DistBH hold the working distances. For an evening dial (flagSoir), the left
        ' distance comes from SDbG instead of CbG.
        DistBG = CbG
        DistBH = CbH
        If flagSoir = True Then DistBG = SDbG

        DistSdBordG = 0                             'Efface les distances des segments tracés
        DistSdBordH = 0

        ' Four decimals, for example 0.25 becomes "0.2500". The compute commands check these
        ' boxes.
        txtDistBGauche.Text = Format(CbG, "#0.0000") : txtDistHautTab.Text = Format(CbH, "#0.0000")

        flagXYStyleDroit = False
        flagXYCentre = True
        flagAzimut = False
        flagHauteur = False

        flagCHEffacerMéridien = False
        flagTracerAxes = False

        ' The heights command and the azimuth print button are disabled. Only a new run of
        ' cmdCalculAzi_Click re-enables them after the origin changes.
        cmdCalculHt.BackColor = Color.Silver
        cmdCalculHt.Enabled = False

        cmdImprimerAzimut.BackColor = Color.Silver
        cmdImprimerAzimut.Enabled = False


        ' Setting ColumnCount to 0 removes every column, and with it every row, so no values from
        ' the previous origin remain shown.
        With dgAziHt
            .ColumnCount = 0
            .RowCount = 0
        End With

    End Sub

    ''' <summary>
    ''' Makes the straight style the origin. It mirrors the centre handler, but both distances come
    ''' from SDbG and SDbH with no evening special case, and flagCentreFait is also cleared.
    ''' </summary>
    Private Sub optXYStyleDroit_Click(sender As Object, e As EventArgs) Handles optXYStyleDroit.Click

        optXYStyleDroit.Checked = True
        optXYCentre.Checked = False
        lblRappel.Text = "Origine des coordonnées sur le STYLE DROIT."
        txtLargeurTab.Text = Format(LargeurTable, "#0.000") : txtHauteurTab.Text = Format(HauteurTable, "#0.000")
        txtLimitAzi.Text = "" : txtLimitHt.Text = ""

        DistBG = SDbG
        DistBH = SDbH
        DistSdBordG = 0                         'Efface les distances des segments tracés
        DistSdBordH = 0

        txtDistBGauche.Text = Format(SDbG, "#0.0000") : txtDistHautTab.Text = Format(SDbH, "#0.0000")

        flagXYStyleDroit = True
        flagXYCentre = False
        flagAzimut = False
        flagHauteur = False

        flagCHEffacerMéridien = False
        flagTracerAxes = False

        cmdCalculHt.BackColor = Color.Silver
        cmdCalculHt.Enabled = False

        cmdImprimerAzimut.BackColor = Color.Silver
        cmdImprimerAzimut.Enabled = False

        'Empêche l'effacement du style droit si on déplace l'origine des ccordonnées
        flagCentreFait = False

        With dgAziHt
            .ColumnCount = 0
            .RowCount = 0
        End With

    End Sub


    ''' <summary>
    ''' Sets the northern-hemisphere offsets from the checked origin and the season and position
    ''' flags, computes the height limits and calls one case routine. The offset cases are separate
    ''' If blocks, so a later match overwrites the offsets set by an earlier one. The dispatch
    ''' section exits after its first match. Callers must set flagAzi or flagHt first, because each
    ''' case calls the routine for whichever flag is True.
    ''' </summary>
    Private Sub LimitesAziHtNORD()

        'Dans l'hémisphère Nord
        'Droite d'azimut verticales montante ou descendante.
        'Courbes de hauteurs déplacés sur la ST de la SdB
        'Quelques soient les saisons et la Latitude.

        FlagPassNordEst = False
        FlagPassNordOuest = False

        ' An inaccessible table forces flag2PlagesHr off, so case 3 below is skipped for it.
        If flagInaccessTableFait = True Then

            flag2PlagesHr = False

        End If

        'Pour un ST DROIT
        If optXYStyleDroit.Checked Then

            'Case 1.La station S0 se trouve au Sud ou au niveau du Prime Méridien.
            If flagSud = True Or flagMéridional = True Then

                If flagInaccessTableFait = True Then

                    ' An inaccessible table uses SousStyleinac as the length instead of Sst. With
                    ' length 10 and AtSst = 30°, Dltx = 5 and Dlty ≈ -8.66, and CHvDx and CHvDy
                    ' copy both unchanged.
                    Dltx = SousStyleinac * Math.Sin(AtSst)
                    Dlty = -(SousStyleinac * Math.Cos(AtSst))
                    CHvDx = Dltx : CHvDy = Dlty
                End If
                If flagInaccessTableFait = False Then

                    Dltx = Sst * Math.Sin(AtSst)

                    Dlty = -(Sst * Math.Cos(AtSst))
                    CHvDx = Dltx : CHvDy = Dlty
                End If

            End If


            'Case 2.L'hemispère Nord,saison mixte la seule ST coupe l'équateur.
            If flagMatinSoir And flag2PlagesHr = False Then

                ' In this mixed-season case, CHvDy takes the opposite sign of Dlty, unlike case 1.
                ' The evening branch negates x in Dltx but not in CHvDx. With a length of 10 at
                ' 30°, morning gives Dltx = 5 and CHvDx = 5, while evening gives Dltx = -5 and
                ' CHvDx = 5.
                If flagInaccessTableFait = True Then

                    If flagMatin = True Then
                        Dltx = SousStyleinac * Math.Sin(AtSst)

                        Dlty = -(SousStyleinac * Math.Cos(AtSst))
                        CHvDx = Dltx : CHvDy = -Dlty
                    End If


                    If flagSoir = True Then
                        Dltx = -SousStyleinac * Math.Sin(AtSst)

                        Dlty = -(SousStyleinac * Math.Cos(AtSst))
                        CHvDx = -Dltx : CHvDy = -Dlty
                    End If

                End If

                If flagInaccessTableFait = False Then

                    If flagMatin = True Then
                        Dltx = Sst * Math.Sin(AtSst)

                        Dlty = -(Sst * Math.Cos(AtSst))
                        CHvDx = Dltx : CHvDy = -Dlty
                    End If


                    If flagSoir = True Then
                        Dltx = -Sst * Math.Sin(AtSst)

                        Dlty = -(Sst * Math.Cos(AtSst))
                        CHvDx = -Dltx : CHvDy = -Dlty
                    End If

                End If

            End If
            'Case 3.l'hemisphère Nord, saison mixte les 2 ST coupent l'équateur de chaque coté
            'Ce cas ne peut se produire que sur l'hémisphère Sud.
            If flagMatinSoir = False And flag2PlagesHr = True Then

                ' Case 3 does not test the table type and always uses Sst. An inaccessible table
                ' cannot reach it, because flag2PlagesHr was cleared above.
                If flagMatin = True Then
                    Dltx = Sst * Math.Sin(AtSst)

                    Dlty = -(Sst * Math.Cos(AtSst))
                    CHvDx = Dltx : CHvDy = -Dlty
                End If


                If flagSoir = True Then
                    Dltx = -Sst * Math.Sin(AtSst)

                    Dlty = -(Sst * Math.Cos(AtSst))
                    CHvDx = -Dltx : CHvDy = -Dlty
                End If

            End If


            'Case 4. l'hemisphère Nord, saison = Solstice d'Été
            If flagSeptentrional = True Then
                ' The solstice case removes the x shift. It is tested last in the style branch, so
                ' it replaces any offsets an earlier match set.
                Dltx = 0
                Dlty = -(Sst * Math.Cos(AtSst))
                CHvDx = Dltx : CHvDy = -Dlty
            End If


        End If 'Fin du ST DROIT


        'Pour le centre du cadran ----------------------------------
        If optXYCentre.Checked Then

            'Case 1. au Sud ou au niveau du Prime Méridien.
            If flagSud = True Or flagMéridional = True Then

                ' With the centre as origin, Dltx and Dlty are set as for the style, without
                ' regard to the table type. CHvDx and CHvDy stay 0 in every centre case.
                Dltx = Sst * Math.Sin(AtSst)

                Dlty = -(Sst * Math.Cos(AtSst))
                CHvDx = 0 : CHvDy = 0
            End If


            'Case 2. Saison MIXTE les 2 ST sont dans le même hémisphère
            If flagMatinSoir = True And flag2PlagesHr = False Then

                ' Morning and evening differ only in the sign of Dltx. The same holds in case 3
                ' below.
                If flagMatin = True Then

                    Dltx = Sst * Math.Sin(AtSst)

                    Dlty = -(Sst * Math.Cos(AtSst))
                    CHvDx = 0 : CHvDy = 0
                End If


                If flagSoir = True Then
                    Dltx = -Sst * Math.Sin(AtSst)

                    Dlty = -(Sst * Math.Cos(AtSst))
                    CHvDx = 0 : CHvDy = 0
                End If

            End If
            'Case 3. Saison MIXTE les 2 ST ne sont pas dans le même hémisphère
            If flagMatinSoir = False And flag2PlagesHr = True Then

                If flagMatin = True Then
                    Dltx = Sst * Math.Sin(AtSst)

                    Dlty = -(Sst * Math.Cos(AtSst))
                    CHvDx = 0 : CHvDy = 0
                End If


                If flagSoir = True Then
                    Dltx = -Sst * Math.Sin(AtSst)

                    Dlty = -(Sst * Math.Cos(AtSst))
                    CHvDx = 0 : CHvDy = 0
                End If

            End If


            'Case 4. Solstice d'Été
            If flagSeptentrional = True Then
                Dltx = 0
                Dlty = -(Sst * Math.Cos(AtSst))
                CHvDx = 0 : CHvDy = 0
            End If

        End If 'Fin du CENTRE du cadran

        ' LHtMax is rounded up to 70, 80 or 85. A raw value of 63 becomes 70, 75.3 becomes 80, and
        ' 88 becomes 85, so Int only truncates an already whole number for the label.
        LHtMin = 0
        LHtMax = 90 - Math.Abs(Latitude * JP_RDD) + Math.Abs(JP_JUIN * 0.9) + 5
        If LHtMax <= 70 Then LHtMax = 70
        If LHtMax > 70 And LHtMax <= 80 Then LHtMax = 80
        If LHtMax > 80 Then LHtMax = 85
        txtLimitHt.Text = "De 0°  à  + " & Int(LHtMax) & "°"
        lblNote.Enabled = True : lblNote.Visible = True


        'TABLE INACCESSIBLE
        If flagInaccessTableFait = True Then

            ' For a southern station, the text "Est" or "Ouest" shown in lblWE on frmParamCadran
            ' picks the east or west routines. Any other text falls through to the morning or
            ' evening test below.
            If flagSud = True Then
                If frmParamCadran.lblWE.Text = "Est" Then
                    If flagAzi = True Then Call NORDSudEst_INACCESSIBLE_LimitesAziHt_cas1()
                    If flagHt = True Then Call NORDSudEst_INACCESSIBLE_HAUTEUR_cas1()
                    Exit Sub
                End If

                If frmParamCadran.lblWE.Text = "Ouest" Then
                    If flagAzi = True Then Call NORDSudOuest_INACCESSIBLE_LimitesAziHt_cas3()
                    If flagHt = True Then Call NORDSudOuest_INACCESSIBLE_HAUTEUR_cas3()
                    Exit Sub
                End If
            End If


            'Dans tous autres endroits de la terre, l'hemispère Nord.
            If flagMatin = True Then
                If flagAzi = True Then Call NORDNordEst_INACCESSIBLE_LimitesAziHt_cas2()
                If flagHt = True Then Call NORDNordEst_INACCESSIBLE_HAUTEUR_cas2()
                Exit Sub
            End If

            If flagSoir = True Then
                If flagAzi = True Then Call NORDNordOuest_INACCESSIBLE_LimitesAziHt_cas4()
                If flagHt = True Then Call NORDNordOuest_INACCESSIBLE_HAUTEUR_cas4()
                Exit Sub
            End If


        End If

        'TABLE ACCESSIBLE
        If flagInaccessTableFait = False Then

            ' The accessible-table order is south or meridian first, then the single-range morning
            ' or evening cases, then the two-range cases (flag2plagesOK), and septentrional last.
            ' If no flag matches, no case routine is called.
            If flagSud = True Or flagMéridional = True Then
                If frmParamCadran.lblWE.Text = "Est" Then

                    If flagAzi = True Then Call NORDSudEst_LimitesAziHt_cas5()
                    If flagHt = True Then Call NORDSudEst_HAUTEUR_cas5()
                    Exit Sub

                End If

                If frmParamCadran.lblWE.Text = "Ouest" Then

                    If flagAzi = True Then Call NORDSudOUEST_LimitesAziHt_cas6()
                    If flagHt = True Then Call NORDSudOUEST_HAUTEUR_cas6()
                    Exit Sub

                End If
            End If

            'Dans l'hémisphère Nord, 1 seule ST, matin, car le soleil  n'est pas au Sud.
            If flag2plagesOK = False And flagMatin = True Then
                If flagAzi = True Then Call NORDmatin_LimitesAziHt_cas7()
                If flagHt = True Then Call NORDmatin_HAUTEUR_cas7()
                Exit Sub

            End If


            'Dans l'hémisphère Nord, 1 seule ST, soir.
            If flag2plagesOK = False And flagSoir = True Then
                If flagAzi = True Then Call NORDsoir_LimitesAziHt_cas8()
                If flagHt = True Then Call NORDsoir_HAUTEUR_cas8()
                Exit Sub

            End If

            '2 plages horaires possible, ST1 matin.
            If flag2plagesOK = True And flagMatin = True Then
                If flagAzi = True Then Call NORDmatin_2Plages_LimitesAziHt_cas9()
                If flagHt = True Then Call NORDmatin_2Plages_HAUTEUR_cas9()
                Exit Sub

            End If

            '2 plages horaires possible, ST2 soir.
            If flag2plagesOK = True And flagSoir = True Then
                If flagAzi = True Then Call NORDsoir_2Plages_LimitesAziHt_cas10()
                If flagHt = True Then Call NORDsoir_2Plages_HAUTEUR_cas10()
                Exit Sub

            End If


            'Cas septentrional.
            If flagSeptentrional = True Then
                If flagAzi = True Then Call NORDseptentrional_2Plages_LimitesAziHt_cas11()
                If flagHt = True Then Call NORDseptentrional_2Plages_HAUTEUR_cas11()
            End If

        End If

    End Sub


End Class
