Option Strict Off
Option Explicit On

Imports System.Drawing.Printing


Partial Public Class frmHeuresSidérales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps run in a fixed order: check the sub-style, then the table outline, style point,
    ''' centre, frame, and finally the hour formulas and grids that read those fields.
    ''' </summary>
    Private Sub cmdCalculer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalculer.Click
        Dim MessXX As String

        If flagCooHr = True Then               ' Ces 2 lignes obligent à effacer les courbes précédentes.
            RécupParam()
            flagCooHr = False
        End If

        If flagSidérales = True Then           'Ces ligne obligent à effacer la GrilleSidérale "Nord" ou "Sud"
            RécupParam()
        End If

        MessXX = "Suite à une modification dans les entrées du programme," & vbCrLf
        MessXX = MessXX & "la SOUS STYLAIRE à changée et vous devez:" & vbCrLf & vbCrLf
        MessXX = MessXX & "              << Paramètrer la table du cadran. >>" & vbCrLf & vbCrLf
        MessXX = MessXX & "avant d'exécuter cette commande."

        ' The calculation goes on only when Sst equals CompareSst and CompareSst is not 0. Every
        ' other case resets CbG, CbH, SDbG and SDbH to 0, opens frmTableParamètres and closes this
        ' form.
        If CompareSst = 0 Then
            MsgBox(MessXX, MsgBoxStyle.Critical, "                                                Avertissement.")
            CbG = 0
            CbH = 0
            SDbG = 0
            SDbH = 0

            frmTableParamètres.Show()
            Me.Close()

        Else
            If Sst > CompareSst Then
                MsgBox(MessXX, MsgBoxStyle.Critical, "                                                Avertissement.")
                CbG = 0
                CbH = 0
                SDbG = 0
                SDbH = 0
                frmTableParamètres.Show()
                Me.Close()

            Else
                If Sst < CompareSst Then
                    MsgBox(MessXX, MsgBoxStyle.Critical, "                                                Avertissement.")
                    CbG = 0
                    CbH = 0
                    SDbG = 0
                    SDbH = 0

                    frmTableParamètres.Show()
                    Me.Close()

                Else


                    ' AAx and AAy are only ever set to 0 in this form, so corner tA is (-0.02,
                    ' -0.02). The table outline spans LargeurTable by HauteurTable from there.
                    tAx = AAx - 0.02 '--------------------------------------------------------------------------le dessin doit emplir toute la table en Dss#0
                    tAy = AAy - 0.02
                    tBx = tAx
                    tBy = tAy + HauteurTable
                    tCx = tBx + LargeurTable
                    tCy = tBy
                    tDx = tCx
                    tDy = tAy

                    upDssTab = 4 '------------------------------------------------------------------Il n'y a que 4 segments.

                    ' ReDim gives indices 0 to 4. Index 0 is unused, and segments 1 to 4 run
                    ' A-B-C-D-A to close the table outline.
                    ReDim DssTab(upDssTab)

                    DssTab(1).x1 = tAx
                    DssTab(1).y1 = tAy
                    DssTab(1).x2 = tBx
                    DssTab(1).y2 = tBy

                    DssTab(2).x1 = tBx
                    DssTab(2).y1 = tBy
                    DssTab(2).x2 = tCx
                    DssTab(2).y2 = tCy

                    DssTab(3).x1 = tCx
                    DssTab(3).y1 = tCy
                    DssTab(3).x2 = tDx
                    DssTab(3).y2 = tDy

                    DssTab(4).x1 = tDx
                    DssTab(4).y1 = tDy
                    DssTab(4).x2 = tAx
                    DssTab(4).y2 = tAy


                    '========================================================================================Formules Savoie=============================
                    '__________________________________________Formule Savoie:(Dltx et Dlty ont leur signe et inversent le HG et le BD d'où les deux tests)___________________
                    Dltx = Sst * Math.Sin(AtSst)
                    ' Dltx and Dlty split Sst along angle AtSst, with y negated. Sst = 10 and
                    ' AtSst = 0 give Dltx = 0 and Dlty = -10.
                    Dlty = -(Sst * Math.Cos(AtSst))



                    'Nota: Les coordonnées du Saint-Esprit (SD ^) ont été calculées par la routine Savoie! (pas de calcul ici.)


                    SDx = SDbG - 0.02 '-----------Moins 0.02cm est EXIGE pour une table sans cadre (dessin dans Dss#0).
                    ' SDbH is measured down from the top edge, hence the subtraction from
                    ' HauteurTable. HauteurTable = 20 and SDbH = 5 give SDy = 14.98.
                    SDy = HauteurTable - SDbH - 0.02 '-----------Moins 0.02cm est exigé pour une table sans cadre.

                    '============================================================================================================

                    If SDy > HauteurTable - 0.04 Then
                        ' The refusal fires exactly when SDbH < 0.02, which includes the 0 left by
                        ' the reset above.
                        MessXX = "                             Le calcul est refusé." & vbCrLf & vbCrLf
                        MessXX = MessXX & "Modifier les paramètres du dessin sur la table du cadran." & vbCrLf
                        MessXX = MessXX & "Augmenter la distance du CENTRE au bord HAUT."
                        MsgBox(MessXX, MsgBoxStyle.Critical, "                                                Avrtissement")

                    Else

                        '----------------------------------------------------------------hémisphére NORD--------------
                        If FlagHemiNord = True Then

                            '________________________________________ Calcul des coordonnees du centre_______________________

                            CEx = SDx - Dltx
                            ' In the north CEx is always SDx - Dltx. CEy starts as SDy - Dlty, and
                            ' any of the three flag tests below flips it to SDy + Dlty.
                            CEy = SDy - Dlty
                            ' HSvDx and HSvDy mirror the centre, and every change to CEx or CEy
                            ' below is copied to them.
                            HSvDx = CEx
                            HSvDy = CEy



                            If flagMatinSoir = True Then
                                CEy = SDy + Dlty
                                HSvDy = CEy
                            End If



                            If flag2PlagesHr = True Then
                                CEy = SDy + Dlty
                                HSvDy = CEy
                            End If


                            If flagSeptentrional = True Then

                                CEy = SDy + Dlty
                                HSvDy = CEy

                            End If


                        End If


                        'hémisphére SUD------------------------------------------------------------------------
                        If FlagHemiSud = True Then


                            ' The south tests run in order and the last true one wins.
                            ' flagMatinSoir, flag2PlagesHr and flagAustral put the centre at SDx +
                            ' Dltx, SDy + Dlty. If no flag here is set, CEx and CEy keep their
                            ' previous values.
                            If flagSud = True Then

                                CEx = SDx - Dltx
                                CEy = SDy - Dlty
                                HSvDx = CEx
                                HSvDy = CEy

                            End If


                            If flagMéridional = True Then

                                CEx = SDx - Dltx
                                CEy = SDy - Dlty
                                HSvDx = CEx
                                HSvDy = CEy

                            End If


                            If flagMatinSoir = True Then

                                CEx = SDx + Dltx
                                CEy = SDy + Dlty
                                HSvDx = CEx
                                HSvDy = CEy

                            End If


                            If flag2PlagesHr = True Then

                                CEx = SDx + Dltx
                                CEy = SDy + Dlty
                                HSvDx = CEx
                                HSvDy = CEy

                            End If


                            If flagAustral = True Then

                                CEx = SDx + Dltx
                                CEy = SDy + Dlty
                                HSvDx = CEx
                                HSvDy = CEy
                            End If

                        End If




                        ' Format follows the current culture, so the decimal separator depends on
                        ' Windows settings.
                        lblCooC.Text = "Coordonnées du CENTRE:           x= " & Format(CEx, "#0.0000") & "   y= " & Format(CEy, "#0.0000")
                        lblCooSD.Text = "Coordonnées du STYLE DROIT:  x= " & Format(SDx, "#0.0000") & "   y= " & Format(SDy, "#0.0000")


                        '__________________________________________________________________________________________________________________

                        'Determination du cadre qui ne dépend que des coordonnées du Style droit et de la dimension de la table du cadran. 

                        AAx = 0
                        ' The frame is as high as the style point (SDy) and 0.04 narrower than the
                        ' table. LargeurTable = 30 and SDy = 20 give CCx = 29.96 and
                        ' DiagoSidérales of about 36.02.
                        AAy = 0

                        BBx = 0
                        BBy = SDy

                        CCx = LargeurTable - 0.04
                        CCy = SDy

                        DDx = LargeurTable - 0.04
                        DDy = 0

                        LargeurCadre = CCx
                        HauteurCadre = CCy

                        DiagoSidérales = Math.Sqrt(CCx ^ 2 + CCy ^ 2)

                        '--------------------------------------------------------------------\\Dessin du CADRE\\-------------------------------------------------------

                        'Les ordonnees -1- viennent d'etre chargées par Pb6. 
                        'Ces valeurs sont utilisées ici pour établir la décimalisation du réticule. elles ne sont pas recalculables.

                        upDssCad = 4 '----------------------------------------------------------------Il n'y a que 4 segments.

                        ReDim DssCad(upDssCad)

                        DssCad(1).x1 = CSng(AAx) 'CSng() transforme "Double" (X.X#) en "Single" (X.X!).
                        DssCad(1).y1 = CSng(AAy)
                        DssCad(1).x2 = CSng(BBx)
                        DssCad(1).y2 = CSng(BBy)

                        DssCad(2).x1 = CSng(BBx)
                        DssCad(2).y1 = CSng(BBy)
                        DssCad(2).x2 = CSng(CCx)
                        DssCad(2).y2 = CSng(CCy)

                        DssCad(3).x1 = CSng(CCx)
                        DssCad(3).y1 = CSng(CCy)
                        DssCad(3).x2 = CSng(DDx)
                        DssCad(3).y2 = CSng(DDy)

                        DssCad(4).x1 = CSng(DDx)
                        DssCad(4).y1 = CSng(DDy)
                        DssCad(4).x2 = CSng(AAx)
                        DssCad(4).y2 = CSng(AAy)


                        'Des courbes sont tracées et il faut imprimer, mais le contrôle des MARGES (-3-)
                        'ne peut se faire PAR ecran MAIS facilement par logiciel. Meme s'il peut en resulter UN decalage.
                        'Les MARGES SONT ajustées (par défaut) par calage du logiciel, en rappel on établira un Papier Hors-Norme!!

                        cmdImprimer.BackColor = Color.FromArgb(255, 128, 255)
                        cmdImprimer.Enabled = True

                        ' ```````````````````````````````````\\Hémisphère du NORD\\```````````````````````````````````````````````````````````

                        If FlagHemiNord = True And flagMatinSoir = False Then FormulesSavoieNord()
                        ' These tests are not exclusive. flagMéridional can call
                        ' FormulesSavoieNord a second time, and NORDNORD also runs when
                        ' flagMatinSoir is False but flag2PlagesHr or flagSeptentrional is set.
                        ' FormulesSavoieNord reads SDx, SDy, CEx and the frame corners set above,
                        ' so these calls must stay after them.
                        If FlagHemiNord = True And flagMéridional = True Then FormulesSavoieNord()
                        If FlagHemiNord = True And flagMatinSoir = True Then FormulesSavoieNORDNORD()
                        If FlagHemiNord = True And flag2PlagesHr = True Then FormulesSavoieNORDNORD()
                        If FlagHemiNord = True And flagSeptentrional = True Then FormulesSavoieNORDNORD()

                        ' ```````````````````````````````````\\Hémisphère du SUD\\```````````````````````````````````````````````````````````

                        If FlagHemiSud = True And flagMatinSoir = False Then FormulesSavoieSud()
                        If FlagHemiSud = True And flagMéridional = True Then FormulesSavoieSud()
                        If FlagHemiSud = True And flagMatinSoir = True Then FormulesSavoieSUDSUD()
                        If FlagHemiSud = True And flag2PlagesHr = True Then FormulesSavoieSUDSUD()
                        If FlagHemiSud = True And flagAustral = True Then FormulesSavoieSUDSUD()

                        GrilleSidérales1() 'appel la Grille depuis cette forme.
                        GrilleSidérales2() 'appel la Grille depuis cette forme.

                    End If

                End If


            End If

        End If

    End Sub

    ''' <summary>
    ''' The inaccessible-table variant builds a seven-segment frame from YSdC and calls the inac
    ''' routines and grids.
    ''' </summary>
    Private Sub cmdCalculerInac_Click(sender As Object, e As EventArgs) Handles cmdCalculerInac.Click


        'any condition - comparative ....

        AAx = 0
        AAy = 0

        BBx = 0
        ' Here the frame height is YSdC instead of SDy. This handler has no Sst check and does not
        ' recompute SDx, SDy, CEx or the table corners.
        BBy = YSdC

        CCx = LargeurTable - 0.04
        CCy = YSdC

        DDx = LargeurTable - 0.04
        DDy = 0

        LargeurCadre = CCx
        HauteurCadre = CCy

        DiagoSidérales = Math.Sqrt(CCx ^ 2 + CCy ^ 2)


        '--------------------------------------------------------------------\\Dessin du CADRE\\-------------------------------------------------------

        'Les ordonnees -1- viennent d'etre chargées par Pb6. 
        'Ces valeurs sont utilisées ici pour établir la décimalisation du réticule. elles ne sont pas recalculables.

        upDssCad = 7 '----------------------------------------------------------------Il sagit de 7 segments représentant le CADRE.

        ' Preserve keeps entries 0 to 3. Entry 4 is rewritten and 5 to 7 are added, so segments 4
        ' to 7 close the rectangle D-A-B-C-D.
        ReDim Preserve DssCad(upDssCad) '---------------Préserve le dessin des courbes saisonnières et inverse la grille.

        DssCad(4).x1 = DDx
        DssCad(4).y1 = DDy
        DssCad(4).x2 = AAx
        DssCad(4).y2 = AAy
        '==========================================================================
        DssCad(5).x1 = AAx
        DssCad(5).y1 = AAy
        DssCad(5).x2 = BBx
        DssCad(5).y2 = BBy

        DssCad(6).x1 = BBx
        DssCad(6).y1 = BBy
        DssCad(6).x2 = CCx
        DssCad(6).y2 = CCy

        DssCad(7).x1 = CCx
        DssCad(7).y1 = CCy
        DssCad(7).x2 = DDx
        DssCad(7).y2 = DDy


        'Des courbes sont tracées et il faut imprimer, mais le contrôle des MARGES (-3-)
        'ne peut se faire PAR ecran MAIS facilement par logiciel. Meme s'il peut en resulter UN decalage.
        'Les MARGES SONT ajustées (par défaut) par calage du logiciel, en rappel on établira un Papier Hors-Norme!!

        cmdImprimer.BackColor = Color.FromArgb(255, 128, 255)
        cmdImprimer.Enabled = True

        ' ```````````````````````````````````\\Hémisphère du NORD\\```````````````````````````````````````````````````````````


        If FlagHemiNord = True And flagMatinSoir = False Then FormulesSavoieNORDinac()
        ' As in cmdCalculer_Click, the tests overlap, so more than one routine can run, in the
        ' order written.
        If FlagHemiNord = True And flagMatinSoir = True Then FormulesSavoieNORDNORDinac()
        If FlagHemiNord = True And flag2PlagesHr = True Then FormulesSavoieNORDNORDinac()
        If FlagHemiNord = True And flagSeptentrional = True Then FormulesSavoieNORDNORDinac()

        ' ```````````````````````````````````\\Hémisphère du SUD\\```````````````````````````````````````````````````````````

        If FlagHemiSud = True And flagMatinSoir = False Then FormulesSavoieSUDinac()
        If FlagHemiSud = True And flagMatinSoir = True Then FormulesSavoieSUDSUDinac()
        If FlagHemiSud = True And flag2PlagesHr = True Then FormulesSavoieSUDSUDinac()
        If FlagHemiSud = True And flagAustral = True Then FormulesSavoieSUDSUDinac()


        CourbesENVELOPPESinac() 'appel la Grille depuis cette forme.
        INACGrilleSidérales1() 'appel la Grille depuis cette forme.
        INACGrilleSidérales2()


    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        '+++++++++++++++++Boite de dialogue de l'Imprimante.+++++++++++++++++

        Dim Marges As Integer '----------définir les marges en cents (1,2mm environ).

        ' 100 tenths of a millimetre is 10 mm, which Display units (hundredths of an inch) turn
        ' into about 39.
        Marges = PrinterUnitConvert.Convert(100, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.Display)

        pdlImprim.UseEXDialog = True
        If pdlImprim.ShowDialog() <> DialogResult.OK Then Exit Sub

        'Section risquée----\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/\\__/


        If flagInaccessTableFait = False Then

            Dim pd As New Drawing.Printing.PrintDocument
            pd.PrinterSettings = pdlImprim.PrinterSettings
            With pd.DefaultPageSettings

                .Landscape = False 'Horizontal (980 pixels)non autorisé --> imprimante SYSTEME.
                .Color = False 'Couleur ne permet pas l'impression sélective sur toner (imp. multicouleurs)
                .Margins = New Margins(Marges, Marges, Marges, Marges)
                'en dizième de mm*(1000/1041) --> /10000 --> cmm en pouce (inches).
            End With

            ' Any exception from printing is shown in a message box and not rethrown.
            Try
                AddHandler pd.PrintPage, AddressOf pd_ImprimerLesGrilles
                pd.Print()

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        If flagInaccessTableFait = True Then

            Dim pd As New Drawing.Printing.PrintDocument
            pd.PrinterSettings = pdlImprim.PrinterSettings
            With pd.DefaultPageSettings

                .Landscape = False
                .Color = False
                .Margins = New Margins(Marges, Marges, Marges, Marges)
            End With

            Try
                AddHandler pd.PrintPage, AddressOf pd_INACImprimerLesGrilles
                pd.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Fills DS with formatted strings and DssS with numeric end points, one sidereal hour line per
    ''' hour 0 to 23, clipped to the frame AA-BB-CC-DD. Lines that leave the frame get Flag = 0 and
    ''' blank fields.
    ''' </summary>
    Private Sub FormulesSavoieNord()
        Dim A As Integer, B As Integer '----------------------------------Astrolabe = 360°.
        Dim azy As Double, AzyMer As Double '-----------------------------Azimut du Point° sphérique (Coordonnées sphériques).
        Dim ChaineSt As String '------------------------------------------Il s'agit du use d'Astrolabe un String.
        Dim CoJPJUIN As Double
        Dim Dcos As Double, Dsin As Double
        Dim Dh As Double '---------------------------------------------------Ecart par rapport au méridien.
        Dim N As Double
        Dim AzBG As Double, AzHG As Double
        Dim PtBGx, PtBGy, Sx, Sy As Double
        Dim S1, S2 As Double
        Dim CodBGx, CodBGy As Double '-----------------------------------------Codiriger
        Dim CodHGx, CodHGy As Double '-----------------------------------------
        Dim alpha As Double
        Dim DxA As Double, DyA As Double
        Dim CxABd As Double, CyABd As Double

        'Seuleument cette FNC donne le tan genre normal de la BONNE Déclinaison, Jmoy et Jmin, Les autres sont par analogie et non formels (multiplions par 2).
        CoJPJUIN = Math.Tan(JP_JUIN * JP_GR)

        ' CoJPJUIN, computed just above, takes JP_JUIN in grads (pi/200 per grad); 50 grads gives
        ' a tangent of 1.
        AzBG = 3.6651914291880883
        AzHG = 1.9198621771937605

        ' upDS = 24 gives DS and DssS indices 0 to 24. ReDim clears every entry first.
        upDS = 24
        Dh = 0.0#
        ReDim DS(upDS)
        ReDim DssS(upDS)
        For A = 1 To upDS
            ' Dh counts whole hours from 0 at 15 degrees per hour, in radians. For example, Dh = 3
            ' gives 45 degrees = 0.7854 rad.
            N = Dh * 15 * JP_DDR


            'La cure (-1-) n'intervient pas
            'car les points se déterminent en partant de
            'la droite de référence issue du STYLE DROIT.
            'Alors que la courbe saisonnière s'approche du style se terminant sur le cadre
            ' la droite issue du CG au cadre ne passe pas par le STYLE DROIT ... c'est la DROITE EQUINOXIALE.


            'Il s'agit de la Latitude du lieu.SAVOIE pour une visée sous la droite issue du STYLE .

            Dcos = SinDec * Math.Sin(N - AzBG) + SinLat * CosDec * Math.Cos(N - AzBG) - CosLat * CosDec * CoJPJUIN * Math.Sin(AzBG)
            Dsin = CosDec * Math.Sin(N - AzBG) - SinLat * SinDec * Math.Cos(N - AzBG) + CosLat * SinDec * CoJPJUIN * Math.Sin(AzBG)
            azy = -(CosLat * Math.Cos(N - AzBG)) - (SinLat * CoJPJUIN * Math.Sin(AzBG))

            ' Each hour line is fixed by two projected points, one for angle AzBG here and one for
            ' AzHG below, offset from the style point (SDx, SDy) and scaled by Sd. A Dcos of 0
            ' gives Infinity or NaN rather than an exception.
            PtBGx = ((Sd * (Dsin / Dcos)) + SDx)
            PtBGy = ((Sd * (azy / Dcos)) + SDy)

            Dcos = SinDec * Math.Sin(N - AzHG) + SinLat * CosDec * Math.Cos(N - AzHG) - CosLat * CosDec * CoJPJUIN * Math.Sin(AzHG)
            Dsin = CosDec * Math.Sin(N - AzHG) - SinLat * SinDec * Math.Cos(N - AzHG) + CosLat * SinDec * CoJPJUIN * Math.Sin(AzHG)
            azy = -(CosLat * Math.Cos(N - AzHG)) - (SinLat * CoJPJUIN * Math.Sin(AzHG))

            Sx = ((Sd * (Dsin / Dcos)) + SDx)
            Sy = ((Sd * (azy / Dcos)) + SDy)

            CodBGx = (Sx - PtBGx)
            CodBGy = (Sy - PtBGy)

            ' The points are swapped whenever CodBGx <= 0, so S1 and S2 are always taken on a line
            ' run from left to right. After a swap CodBGx becomes -CodBGx >= 0, and CodBGy changes
            ' sign as well.
            If CodBGx <= 0 And CodBGy <= 0 Then
                alpha = PtBGx
                CodHGx = Sx
                PtBGx = CodHGx
                Sx = alpha

                alpha = PtBGy
                CodHGy = Sy
                PtBGy = CodHGy
                Sy = alpha

                'recalculons CodBG..
                CodBGx = (Sx - PtBGx)
                CodBGy = (Sy - PtBGy)

            End If

            ' When CodBGx is exactly 0 and CodBGy was negative, the block above makes CodBGy
            ' positive and this block swaps the points back, leaving CodBGy negative.
            If CodBGx <= 0 And CodBGy > 0 Then
                alpha = PtBGx
                CodHGx = Sx
                PtBGx = CodHGx
                Sx = alpha

                alpha = PtBGy
                CodHGy = Sy
                PtBGy = CodHGy
                Sy = alpha

                'recalculons CodBG..

                CodBGx = (Sx - PtBGx)
                CodBGy = (Sy - PtBGy)

            End If



            ' S1 is the slope dy/dx and S2 its inverse. They are used to meet vertical and
            ' horizontal frame edges. A vertical line (CodBGx = 0) or a horizontal one (CodBGy =
            ' 0) gives an infinite or NaN ratio in Double arithmetic, not an exception.
            S1 = (CodBGy / CodBGx)
            S2 = (CodBGx / CodBGy)

            'Le Style Droit est un point particulier à prendre
            'en recourant à l'étude TEORIQUE et le point doit
            'appartenir à la droite 'D en 'r'.

            'le point sur le Méridien

            B = (A - 7) '----------------------Le point 360° correspond au point '7h00mn. ou '19h00mn.

            ' A runs from 1 to 24, so A - 7 spans -6 to 17, and the wrap sends -6..-1 to 18..23.
            ' Hour "0" lands in slot 18 and hour "6" in slot 0. Slot 24 is never written and keeps
            ' what ReDim gave it.
            If B < 0 Then
                B = 24 + B
            End If

            ChaineSt = CStr(Dh) '--------------------------------------------Fait le choix de « ChaineSt » String.






            DS(B).Heure = ChaineSt
            DssS(B).Heure = ChaineSt

            'il y a eu un déplacement du MÉRIDIEN, du ST et des points qui sont eux des intersections sphériques, dorénavant le seul point à retenir sera le

            'point MÉRIDIEN , unique à tous les menuets saisonniers, affecté d'un déplacement par rapport au tracé du S'' d'îlot au point H'' méridien.

            If CodBGx >= 0 And CodBGy >= 0 Then

                'Déplaçons au MÉRIDIEN.

                AzyMer = PtBGy + ((CEx - PtBGx) * S1)
                ' Rising case, where the line climbs to the right. AzyMer is the line's y where it
                ' crosses x = CEx, the centre.
                DS(B).My = Format(AzyMer, "#0.0000")

                'Déterminons les points origine et fin

                'Point origine SUR LA DROITE D'ORIGINE.

                '1) DxB=0 , DyB=CodY2+((DxB-CodX2)*S1)
                'Sera-t-il sur la droite d'origine ?

                DxA = 0
                ' AAx is 0, so this is the line's y at the left edge of the frame.
                DyA = PtBGy + ((AAx - PtBGx) * S1)

                ' Origine records the edge the start point lies on: "Cg" for x = 0 here, "Ci" for
                ' y = 0 below. Exactly one of the two tests holds.
                If DyA >= AAy Then
                    DS(B).Dx1 = Format(DxA, "#0.0000")
                    DssS(B).x1 = DxA
                    DS(B).Dy1 = Format(DyA, "#0.0000")
                    DssS(B).y1 = DyA
                    DS(B).Origine = "Cg"
                End If

                '2) DyD=0 , DxD=CodX2+((DyD-CodY2)*S2)
                'Sera-t-il sur la droite d'origine que paradoxalement en dessous de GD !!?
                If DyA < AAy Then
                    DyA = 0
                    DxA = PtBGx + ((AAy - PtBGy) * S2)
                    DS(B).Dx1 = Format(DxA, "#0.0000")
                    DssS(B).x1 = DxA
                    DS(B).Dy1 = Format(DyA, "#0.0000")
                    DssS(B).y1 = DyA
                    DS(B).Origine = "Ci"
                End If
                '......................................................................Déterminons le point fin sur le cadre.
                'Point FIN sur le cadre.

                '1) DxF=LargeurCadre, DyF=CodY2+((LargeurCadre-CodX2)*S1). 'sur la droite équinoxiale à partir du point Sgm de la droite issue du CG.
                'Sera-t-il dans l'intervalle de 0 à HauteurCadre.

                CxABd = CCx
                ' The end is first tried on the right edge x = CCx. If that lies above the top
                ' CCy, it is moved onto the top edge and tagged "Cs".
                CyABd = PtBGy + ((CCx - PtBGx) * S1)

                If CyABd <= CCy Then
                    DS(B).Dx2 = Format(CxABd, "#0.0000")
                    DssS(B).x2 = CxABd
                    DS(B).Dy2 = Format(CyABd, "#0.0000")
                    DssS(B).y2 = CyABd
                    DS(B).Fin = "Cd"
                End If

                '2) On imagine le point fin traversant
                'le sommet du CADRE en (DxD=LargeurCadre et DyD=HauteurCadre).
                'DyD=HauteurCadre, DxD=CodX2+((HauteurCadre-CodY2)*S2)
                'Sera-t dans l'intervalle de 0 à LargeurCadre.

                If CyABd > CCy Then
                    CyABd = CCy
                    CxABd = PtBGx + ((CCy - PtBGy) * S2)
                    DS(B).Dx2 = Format(CxABd, "#0.0000")
                    DssS(B).x2 = CxABd
                    DS(B).Dy2 = Format(CyABd, "#0.0000")
                    DssS(B).y2 = CyABd
                    DS(B).Fin = "Cs"
                End If

                'Le point DO dans l'intervalle de 0 à HauteurCadre--> CoDx1=0 et de CoDy2=CodY2+(CoDx2-CodX2)*S1) dans l'intervalle 0 à LargeurCadre.


                'Remplir le tableau « DssS() » offrant les points successifs du SIDÉRAL.

                DssS(B).Flag = 1

                '////////////////////////////////////////////////////////////////////Cadre simple.////////////////////////////////////////////////////////////////////

                'Ici AA, BB, CC et DD correspondent aux sommets du cadre « AABBCCDD » du dessin.

                '===========================================Cas simple "Ci" dans l'intervalle entre "AAy" et DDy................................................

                If AzyMer < AAy Then '----------------------------------------------------------------------------Ci situé sous AA.

                    ' Flag was just set to 1, so every clearing test below must come after it.
                    ' Each one resets Flag to 0 and blanks both the DS strings and the DssS
                    ' coordinates and hour of this slot.
                    If DxA < AAx Or DxA > DDx Then '-----------------------------------------------------------Ci situé hors intervalle.
                        DS(B).Dx1 = ""
                        DS(B).Dy1 = ""
                        DssS(B).x1 = 0
                        DssS(B).y1 = 0
                        DssS(B).Heure = vbNullString
                        DS(B).My = ""
                        DS(B).Dx2 = ""
                        DS(B).Dy2 = ""
                        DssS(B).x2 = 0
                        DssS(B).y2 = 0
                        DS(B).Origine = ""
                        DS(B).Fin = ""
                        DssS(B).Flag = 0
                    End If

                    If CxABd < AAx Or CxABd > DDx Then '-----------------------------------------------------------Cd situé hors intervalle.
                        DS(B).Dx1 = ""
                        DS(B).Dy1 = ""
                        DssS(B).x1 = 0
                        DssS(B).y1 = 0
                        DssS(B).Heure = vbNullString
                        DS(B).My = ""
                        DS(B).Dx2 = ""
                        DS(B).Dy2 = ""
                        DssS(B).x2 = 0
                        DssS(B).y2 = 0
                        DS(B).Origine = ""
                        DS(B).Fin = ""
                        DssS(B).Flag = 0
                    End If

                End If
                ' tAy is -0.02, so the threshold is -0.015. A line whose centre crossing and both
                ' ends all lie below it is dropped.
                If AzyMer < tAy + 0.005 Then
                    If DyA < tAy + 0.005 And CyABd < tAy + 0.005 Then
                        DS(B).Dx1 = ""
                        DS(B).Dy1 = ""
                        DssS(B).x1 = 0
                        DssS(B).y1 = 0
                        DssS(B).Heure = vbNullString
                        DS(B).My = ""
                        DS(B).Dx2 = ""
                        DS(B).Dy2 = ""
                        DssS(B).x2 = 0
                        DssS(B).y2 = 0
                        DS(B).Origine = ""
                        DS(B).Fin = ""
                        DssS(B).Flag = 0
                    End If
                End If

            End If


            '/////////////////////////////////Suppression des MÉRIDIENS hors du 'MYmin' [sous SDy ] & 0 < 'MYmax' > SDy ''/////////////////////////////////


            If AzyMer < 0 Or AzyMer > SDy Then '-------------------------------------------02change pour décaler vers la droite la courbe d'ivernement vers le Style Droit ++++
                ' Only the meridian value is blanked when the centre crossing falls outside 0 to
                ' SDy, the frame height; the end points stay.
                DS(B).My = ""
            End If

            'Les travaux à l'intétieur des bornes sont plus précis.

            '/////////////////Déterminer si les courbes collent au-dessus du CADRE ET GOMMER les hors-cadres horizontaux////////////////////////////

            If DxA < 0 Then '----------------------------------------------------------------La limite gauche est OK.
                ' These tests sit outside the rising-case block, so they run for every hour,
                ' whichever case applied. An origin or end outside 0 to LargeurCadre drops the
                ' whole line.
                DS(B).Dx1 = ""
                DS(B).Dy1 = ""
                DssS(B).x1 = 0
                DssS(B).y1 = 0
                DssS(B).Heure = vbNullString
                DS(B).My = ""
                DS(B).Dx2 = ""
                DS(B).Dy2 = ""
                DssS(B).x2 = 0
                DssS(B).y2 = 0
                DS(B).Origine = ""
                DS(B).Fin = ""
                DssS(B).Flag = 0
            End If

            If DxA > LargeurCadre Then '-----------------------------------------------------------La limite droite est OK.
                DS(B).Dx1 = ""
                DS(B).Dy1 = ""
                DssS(B).x1 = 0
                DssS(B).y1 = 0
                DssS(B).Heure = vbNullString
                DS(B).My = ""
                DS(B).Dx2 = ""
                DS(B).Dy2 = ""
                DssS(B).x2 = 0
                DssS(B).y2 = 0
                DS(B).Origine = ""
                DS(B).Fin = ""
                DssS(B).Flag = 0
            End If


            '#############################Supprimons les courbes aux limites horizontales du CADRE#############################

            If CxABd < 0 Then '--------------------------------------------------------------------La limite gauche est OK.
                DS(B).Dx1 = ""
                DS(B).Dy1 = ""
                DssS(B).x1 = 0
                DssS(B).y1 = 0
                DssS(B).Heure = vbNullString
                DS(B).My = ""
                DS(B).Dx2 = ""
                DS(B).Dy2 = ""
                DssS(B).x2 = 0
                DssS(B).y2 = 0
                DS(B).Origine = ""
                DS(B).Fin = ""
                DssS(B).Flag = 0
            End If

            If CxABd > LargeurCadre Then '---------------------------------------------------------La limite droite est OK.
                DS(B).Dx1 = ""
                DS(B).Dy1 = ""
                DssS(B).x1 = 0
                DssS(B).y1 = 0
                DssS(B).Heure = vbNullString
                DS(B).My = ""
                DS(B).Dx2 = ""
                DS(B).Dy2 = ""
                DssS(B).x2 = 0
                DssS(B).y2 = 0
                DS(B).Origine = ""
                DS(B).Fin = ""
                DssS(B).Flag = 0
            End If


            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++_+++++++++++++++++++++++++++++++++++++++++++++++++++")
            '+++++++++++++++++++++++++++++++Second cas où le point d'origine Ci est une intersection avec la branche gauche de l'équinoxiale.+++++++++")
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++")
            If CodBGx >= 0 And CodBGy < 0 Then

                ' Falling case, where the line drops to the right. The start is tried on the left
                ' edge and moved to the top BBy if above it. The end is tried on the right edge
                ' DDx and moved to the bottom DDy if below it.
                AzyMer = PtBGy + ((CEx - PtBGx) * S1)
                DS(B).My = Format(AzyMer, "#0.0000")
                DssS(B).Heure = ChaineSt

                '1) DxB=0 , DyB=CodY2+((DxB-CodX2)*S1)
                'Sera-t-il sur la droite d'origine ?

                DxA = 0
                DyA = PtBGy + ((AAx - PtBGx) * S1)

                If DyA <= BBy Then
                    DS(B).Dx1 = Format(DxA, "#0.0000")
                    DssS(B).x1 = DxA
                    DS(B).Dy1 = Format(DyA, "#0.0000")
                    DssS(B).y1 = DyA
                    DS(B).Origine = "Cg"
                End If

                '2) DyD=dyC ' si horizontale confondue avec la droite BC , DxD=CodX2+((DyD-CodY2)*S2)
                'Sera-t-il sur la droite d'origine cette fois à gauche.

                If DyA > BBy Then
                    DyA = BBy
                    DxA = PtBGx + ((BBy - PtBGy) * S2)
                    DS(B).Dx1 = Format(DxA, "#0.0000")
                    DssS(B).x1 = DxA
                    DS(B).Dy1 = Format(DyA, "#0.0000")
                    DssS(B).y1 = DyA
                    DS(B).Origine = "Cs"
                End If
                '......................................................................Déterminons le point fin DD ou FIN sur le cadre.
                'Point FIN sur le cadre.

                '1) DxF=DxD, DyF=CodY2+((DxD-CodX2)*S1).
                'Sera-t-il sur la droite d'origine.

                CxABd = DDx
                CyABd = PtBGy + ((DDx - PtBGx) * S1)

                If CyABd >= DDy Then
                    DS(B).Dx2 = Format(CxABd, "#0.0000")
                    DssS(B).x2 = CxABd
                    DS(B).Dy2 = Format(CyABd, "#0.0000")
                    DssS(B).y2 = CyABd
                    DS(B).Fin = "Cd"
                End If

                '2) DyF=0 , DxF=CodX2+((DyD-CodY2)*S2)
                'Sera-t-il sur la droite d'origine que paradoxalement en dessous de GD !!?
                If CyABd < DDy Then
                    CyABd = DDy
                    CxABd = PtBGx + ((DDy - PtBGy) * S2)
                    DS(B).Dx2 = Format(CxABd, "#0.0000")
                    DssS(B).x2 = CxABd
                    DS(B).Dy2 = Format(CyABd, "#0.0000")
                    DssS(B).y2 = CyABd
                    DS(B).Fin = "Ci"
                End If

                'Remplir le tableau « DssS() » offrant les points successifs du SIDÉRAL.

                DssS(B).Flag = 1

                '################################################################################Cadre simple.################################################################################

                'Ici AA et DD correspondent aux sommets du coin à gauche en BAS du cadre « AABBCCDD » du dessin.

                '==================================================================Les points origine et fin sont dans l'intervalle horizontal.=================================================================

                If AzyMer < AAy Then '----------------------------------------------------------------------------Ci situé sous AA.

                    If DxA < AAx Or DxA > DDx Then '-----------------------------------------------------------Ci situé hors intervalle.
                        DS(B).Dx1 = ""
                        DS(B).Dy1 = ""
                        DssS(B).x1 = 0
                        DssS(B).y1 = 0
                        DssS(B).Heure = vbNullString
                        DS(B).My = ""
                        DS(B).Dx2 = ""
                        DS(B).Dy2 = ""
                        DssS(B).x2 = 0
                        DssS(B).y2 = 0
                        DS(B).Origine = ""
                        DS(B).Fin = ""
                        DssS(B).Flag = 0
                    End If

                    If CxABd < AAx Or CxABd > DDx Then '-----------------------------------------------------------Cd situé hors intervalle.
                        DS(B).Dx1 = ""
                        DS(B).Dy1 = ""
                        DssS(B).x1 = 0
                        DssS(B).y1 = 0
                        DssS(B).Heure = vbNullString
                        DS(B).My = ""
                        DS(B).Dx2 = ""
                        DS(B).Dy2 = ""
                        DssS(B).x2 = 0
                        DssS(B).y2 = 0
                        DS(B).Origine = ""
                        DS(B).Fin = ""
                        DssS(B).Flag = 0
                    End If

                End If
                If AzyMer < tAy + 0.005 Then
                    If DyA < tAy + 0.005 And CyABd < tAy + 0.005 Then
                        DS(B).Dx1 = ""
                        DS(B).Dy1 = ""
                        DssS(B).x1 = 0
                        DssS(B).y1 = 0
                        DssS(B).Heure = vbNullString
                        DS(B).My = ""
                        DS(B).Dx2 = ""
                        DS(B).Dy2 = ""
                        DssS(B).x2 = 0
                        DssS(B).y2 = 0
                        DS(B).Origine = ""
                        DS(B).Fin = ""
                        DssS(B).Flag = 0
                    End If
                End If

                '/////////////////////////////////Suppression des MÉRIDIENS hors du 'MYmin' [sous SDy ] & 0 < 'MYmax' > SDy ''/////////////////////////////////

                If AzyMer < 0 Or AzyMer > SDy Then '-------------------------------------------02change pour décaler vers la droite la courbe d'ivernement vers le Style Droit ++++
                    DS(B).My = ""
                End If

                'Les travaux à l'intétieur des bornes sont plus précis.

                '/////////////////Déterminer si les courbes collent au-dessus du CADRE ET GOMMER les hors-cadres horizontaux////////////////////////////

                If DxA < 0 Then '----------------------------------------------------------------La limite gauche est OK.
                    DS(B).Dx1 = ""
                    DS(B).Dy1 = ""
                    DssS(B).x1 = 0
                    DssS(B).y1 = 0
                    DssS(B).Heure = vbNullString
                    DS(B).My = ""
                    DS(B).Dx2 = ""
                    DS(B).Dy2 = ""
                    DssS(B).x2 = 0
                    DssS(B).y2 = 0
                    DS(B).Origine = ""
                    DS(B).Fin = ""
                    DssS(B).Flag = 0
                End If

                If DxA > LargeurCadre Then '-----------------------------------------------------------La limite droite est OK.
                    DS(B).Dx1 = ""
                    DS(B).Dy1 = ""
                    DssS(B).x1 = 0
                    DssS(B).y1 = 0
                    DssS(B).Heure = vbNullString
                    DS(B).My = ""
                    DS(B).Dx2 = ""
                    DS(B).Dy2 = ""
                    DssS(B).x2 = 0
                    DssS(B).y2 = 0
                    DS(B).Origine = ""
                    DS(B).Fin = ""
                    DssS(B).Flag = 0
                End If


                '#############################Supprimons les courbes aux limites horizontales du CADRE#############################

                If CxABd < 0 Then '--------------------------------------------------------------------La limite gauche est OK.
                    DS(B).Dx1 = ""
                    DS(B).Dy1 = ""
                    DssS(B).x1 = 0
                    DssS(B).y1 = 0
                    DssS(B).Heure = vbNullString
                    DS(B).My = ""
                    DS(B).Dx2 = ""
                    DS(B).Dy2 = ""
                    DssS(B).x2 = 0
                    DssS(B).y2 = 0
                    DS(B).Origine = ""
                    DS(B).Fin = ""
                    DssS(B).Flag = 0
                End If

                If CxABd > LargeurCadre Then '---------------------------------------------------------La limite droite est OK.
                    DS(B).Dx1 = ""
                    DS(B).Dy1 = ""
                    DssS(B).x1 = 0
                    DssS(B).y1 = 0
                    DssS(B).Heure = vbNullString
                    DS(B).My = ""
                    DS(B).Dx2 = ""
                    DS(B).Dy2 = ""
                    DssS(B).x2 = 0
                    DssS(B).y2 = 0
                    DS(B).Origine = ""
                    DS(B).Fin = ""
                    DssS(B).Flag = 0
                End If


            End If

            ' Dh advances one hour per pass, so it always equals A - 1 at the top of the loop.
            Dh = Dh + 1.0#
        Next
        ' Both flags are set after all 24 hours, even when every line was cleared.
        flagHeuresSidéralesFait = True
        FlagHemiNord = True
    End Sub

End Class
