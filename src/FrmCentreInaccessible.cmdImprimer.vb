' Handles printing and closing for a form that builds and prints sundial tables. The print handler
' asks for a printer once, then for each enabled section (style, declination lines, meridian,
' three old-hour grids, legal hours) creates a new PrintDocument, writes the page layout into the
' pd_printPage template, copies that layout and the chosen printer across with AppliquerRéglages,
' attaches the section's PrintPage routine and prints it as a separate job. The quit handler
' resets the shared flags and arrays and closes related forms. DécisionHTU_HTMinac chooses the
' legal-hours routine from the hemisphere and facing flags.
Imports System.Drawing.Printing

Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form


    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click

        ' Converts 100 tenths of a millimetre (10 mm) to display units, which are hundredths of an
        ' inch: 10 / 25.4 × 100 ≈ 39.37, giving about 39. The Margins constructor takes hundredths
        ' of an inch, so every page gets a margin of roughly 1 cm on all four sides.
        Dim flDrx As Integer = PrinterUnitConvert.Convert(100, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.Display)

        ' Uses the newer Windows print dialog style instead of the older one.
        cdlImprimer.UseEXDialog = True
        ' Cancelling leaves straight away, so nothing prints and the three old-hour flags reset at
        ' the end of this method stay set.
        If cdlImprimer.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        '*******************************************************************

        If flagImpStyleFait = False Then
            ' The template page settings must be written before AppliquerRéglages runs, because
            ' that method reads them from pd_printPage. Every section here uses portrait,
            ' monochrome and the 10 mm margins.
            With pd_printPage.DefaultPageSettings
                .Landscape = False
                .Color = False
                .Margins = New Drawing.Printing.Margins(flDrx, flDrx, flDrx, flDrx)
            End With

            ' Each job has its own Try, so if one section fails its message is shown and the
            ' following sections still print.
            Try
                'Lancer l'impression
                Dim PrStyl As New PrintDocument
                AppliquerRéglages(PrStyl)
                ' The handler goes on a new document, so only this section's page routine draws
                ' into this job.
                AddHandler PrStyl.PrintPage, AddressOf pd_ImprimeStyle
                PrStyl.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
            End Try
        End If

        '****************************************************************************

        If flagLigneDeclinaison = True And flagGrilleDéclinaison = True Then

            ' The declination lines print only when both the line flag and the grid flag are set.
            With pd_printPage.DefaultPageSettings
                .Landscape = False
                .Color = False
                .Margins = New Drawing.Printing.Margins(flDrx, flDrx, flDrx, flDrx)
            End With

            Try
                'Lancer l'impression
                Dim PrDecl As New PrintDocument
                AppliquerRéglages(PrDecl)
                AddHandler PrDecl.PrintPage, AddressOf pd_ImprimeLigneDéclinaison
                PrDecl.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
            End Try

            ' A continuation job is added only for a truncated or full-width style. It is checked
            ' after the main declination job, whether or not that job succeeded.
            If flagStyleTronqué = True Or flagStyleGrandeLargeur = True Then

                With pd_printPage.DefaultPageSettings
                    .Landscape = False
                    .Color = False
                    .Margins = New Drawing.Printing.Margins(flDrx, flDrx, flDrx, flDrx)
                End With

                Try
                    'Lancer l'impression
                    Dim PrDeclSuite As New PrintDocument
                    AppliquerRéglages(PrDeclSuite)
                    AddHandler PrDeclSuite.PrintPage, AddressOf pd_ImprimeLigneDéclinaisonSuite
                    PrDeclSuite.Print()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                End Try

            End If
        End If

        '*************************************************************************************************************************

        If flagMeridienne = True And flagGrilleMéridienne = True Then

            ' The meridian section produces three separate jobs, the main drawing and two minute
            ' tables. All three reuse these settings, because the template is not changed again
            ' between them.
            With pd_printPage.DefaultPageSettings
                .Landscape = False
                .Color = False
                .Margins = New Drawing.Printing.Margins(flDrx, flDrx, flDrx, flDrx)
            End With

            Try
                'Lancer l'impression
                Dim PrMerid As New PrintDocument
                AppliquerRéglages(PrMerid)
                AddHandler PrMerid.PrintPage, AddressOf pd_ImprimeMéridienne
                PrMerid.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
            End Try

            ' The first minute table prints even if the main meridian job failed, since each job
            ' is caught separately.
            Try
                'Lancer l'impression
                Dim pr_Méridienne1 As New PrintDocument
                AppliquerRéglages(pr_Méridienne1)
                AddHandler pr_Méridienne1.PrintPage, AddressOf pd_ImprimeMinutesMéridienne1
                pr_Méridienne1.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
            End Try

            Try
                'Lancer l'impression
                Dim pr_Méridienne As New PrintDocument
                AppliquerRéglages(pr_Méridienne)
                AddHandler pr_Méridienne.PrintPage, AddressOf pd_ImprimeMinutesMéridienne2
                pr_Méridienne.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
            End Try
        End If

        '***************************************************************************************************************************
        If flagGrilleTemBabItaFait1 = True Then

            ' The three old-hour grids are tested separately. Any combination of them can print,
            ' and each one is its own job.
            With pd_printPage.DefaultPageSettings
                .Landscape = False
                .Color = False
                .Margins = New Drawing.Printing.Margins(flDrx, flDrx, flDrx, flDrx)
            End With

            Try
                'Lancer l'impression
                Dim PrHeureTBI3 As New PrintDocument
                AppliquerRéglages(PrHeureTBI3)
                AddHandler PrHeureTBI3.PrintPage, AddressOf pd_imprimeHeuresAnciennes3
                PrHeureTBI3.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
            End Try
        End If

        If flagGrilleTemBabItaFait2 = True Then

            With pd_printPage.DefaultPageSettings
                .Landscape = False
                .Color = False
                .Margins = New Drawing.Printing.Margins(flDrx, flDrx, flDrx, flDrx)
            End With

            Try
                'Lancer l'impression
                Dim PrHeureTBI4 As New PrintDocument
                AppliquerRéglages(PrHeureTBI4)
                AddHandler PrHeureTBI4.PrintPage, AddressOf pd_imprimeHeuresAnciennes4
                PrHeureTBI4.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
            End Try
        End If

        If flagGrilleTemBabItaFait3 = True Then

            With pd_printPage.DefaultPageSettings
                .Landscape = False
                .Color = False
                .Margins = New Drawing.Printing.Margins(flDrx, flDrx, flDrx, flDrx)
            End With

            Try
                'Lancer l'impression
                Dim PrHeureTBI5 As New PrintDocument
                AppliquerRéglages(PrHeureTBI5)
                AddHandler PrHeureTBI5.PrintPage, AddressOf pd_imprimeHeuresAnciennes5
                PrHeureTBI5.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
            End Try
        End If
        '--------------------------------------------------------------------------------------------------------------------------------------
        If flagHeuresLégales = True And flagGrilleHeuresLégales = True Then

            With pd_printPage.DefaultPageSettings
                .Landscape = False
                .Color = False
                .Margins = New Drawing.Printing.Margins(flDrx, flDrx, flDrx, flDrx)
            End With

            Try
                'Lancer l'impression
                Dim PrHeureL As New PrintDocument
                AppliquerRéglages(PrHeureL)
                AddHandler PrHeureL.PrintPage, AddressOf pd_ImprimeHeuresLégales
                PrHeureL.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)

            Finally
            End Try

        End If
        ' Only these three flags are cleared after printing, so those grids must be rebuilt and
        ' flagged again before they can print a second time. The other section flags are left as
        ' they are.
        flagGrilleTemBabItaFait1 = False
        flagGrilleTemBabItaFait2 = False
        flagGrilleTemBabItaFait3 = False


    End Sub

    ''' <summary>
    ''' Returns the shared state to its starting point before the form closes. Most arrays are cut
    ''' back to one element instead of being set to Nothing.
    ''' </summary>
    Private Sub cmdQuitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuitter.Click

        '----------------------------------------------------------------------------------------------------------------------------
        flagCentreOut = False
        flagInaccessibleTable = False 'Retour personnalisation possible
        flagInaccessTableFait = False
        flagLigneDeclinaison = False
        flagHeureLégale = True
        LargeurTable = 0.0
        HauteurTable = 0.0
        DistBG = 0.0
        DistBH = 0.0

        ' ReDim with upper bound 0 leaves one-element arrays, so later code that reads element 0
        ' or the array length still finds an array.
        ReDim TBi(0)
        ReDim CooTbi(0)

        ReDim NHTem(0)


        ReDim HBABY(0, 0)

        ReDim NHBab(0)


        ReDim HITAL(0, 0)
        ReDim NHIta(0)
        ReDim NHTem(0)

        flagHTU_HTM = False
        ReDim LgHPhh(0, 0)
        ReDim lgEAhh(0, 0)
        ReDim LgHPbr(0, 0)
        ReDim lgEAbr(0, 0)
        ReDim NHH(0)

        ReDim DssCad(0)
        ReDim DssTab(0)
        ReDim DssSty(0)
        ReDim DssS(0)
        ReDim DssTabH(0)

        ReDim TBAzi(0, 0)
        ReDim TBHt(0, 0)
        ReDim DAzi(0, 0)
        ReDim TDAzi(0, 0)
        ReDim DHaut(0, 0)
        ReDim TiDHaut(0, 0)


        ' The sidereal-hours state and form are cleared here only if that computation was done.
        If flagHeuresSidéralesFait = True Then
            flagSidérales = False
            flagHeuresSidéralesFait = False
            ReDim DS(0)
            ReDim DssCad(0)
            ReDim DssTab(0)
            ReDim DssSty(0)
            ReDim DssS(0)
            ReDim DssTabH(0)
            frmHeuresSidérales.Close()
        End If

        ' The azimuth/altitude state is cleared in the same way, but only after it was computed.
        ' Its flag and its companion form are reset too.
        If flagAzimutHauteurFait = True Then
            flagCooHr = False
            flagAzimutHauteurFait = False
            ReDim TBAzi(0, 0)
            ReDim TBHt(0, 0)
            ReDim DAzi(0, 0)
            ReDim TDAzi(0, 0)
            ReDim DHaut(0, 0)
            ReDim TiDHaut(0, 0)
            frmCooHorizontales.Close()
        End If

        ' These arrays are cleared on every quit, whichever computations ran.
        ReDim AABB(0)
        ReDim Trame(0)
        ReDim EqTp(0)
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        ReDim MTMinac(0)
        ReDim EqTpHL(0)
        ReDim StStSt(0)
        ReDim DrHor(0, 0)
        ReDim HeureXY(0)
        ReDim TA(0)
        ReDim TB(0)
        ReDim TC(0)
        ReDim TD(0)
        ReDim TE(0)
        ReDim TF(0)
        ReDim TG(0)

        '----------------------------------------------------------------------------------------------------------------------------
        frmDessiner.mnuTableDessiner.Enabled = False
        ' Restores the caption used when no table has been set up yet, in both the drawing menu
        ' and the dial settings form.
        frmDessiner.mnuTableParamètres.Text = "Paramètrer la table du cadran"
        frmParamCadran.cmdParamTable.Text = "Paramètrer la table du cadran"

        frmAnniversaire.Close()

        frmHeuresSidérales.Close()
        frmCooHorizontales.Close()
        ' ActiveForm is the form that has focus at the moment of the click. It is closed after the
        ' companion forms.
        ActiveForm.Close()
    End Sub

    ''' <summary>
    ''' Turns off the meridian, forces the straight style option, then runs the legal-hours routine
    ''' matching the hemisphere and facing. The Ifs are independent, so if several facing flags are
    ''' set at once, each matching routine runs in the order written.
    ''' </summary>
    Private Sub DécisionHTU_HTMinac()

        flagMeridienne = False

        optStyleDroit.Checked = True
        optStyleTronqué.Checked = False
        optStyleMaxi.Checked = False

        ' Northern hemisphere: south face, then the morning (north-east) and evening (north-west)
        ' faces.
        If FlagHemiNord = True And flagSud = True Then NORDHeuresLégalesFaceSUDhh()
        If FlagHemiNord = True And flagMatin = True Then NORDHeuresLégalesFaceNORDESThh()
        If FlagHemiNord = True And flagSoir = True Then NORDHeuresLégalesFaceNORDOUESThh()

        ' Southern hemisphere mirrors the northern case: north face, then the morning (south-east)
        ' and evening (south-west) faces.
        If FlagHemiSud = True And flagSud = True Then SUDHeuresLégalesFaceNORDhh()
        If FlagHemiSud = True And flagMatin = True Then SUDHeuresLégalesFaceSUDESThh()
        If FlagHemiSud = True And flagSoir = True Then SUDHeuresLégalesFaceSUDOUESThh()


    End Sub

    ''' <summary>
    ''' Prepares one print job. It takes the printer chosen in cdlImprimer and the orientation,
    ''' colour and margins currently held on pd_printPage, so callers set pd_printPage first.
    ''' </summary>
    Private Sub AppliquerRéglages(ByVal doc As PrintDocument)
        doc.PrinterSettings = cdlImprimer.PrinterSettings
        With doc.DefaultPageSettings
            .Landscape = pd_printPage.DefaultPageSettings.Landscape
            .Color = pd_printPage.DefaultPageSettings.Color
            .Margins = pd_printPage.DefaultPageSettings.Margins
        End With
    End Sub


End Class
