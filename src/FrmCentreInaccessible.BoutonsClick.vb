Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks that the table was set up and a straight style height given. It then computes the
    ''' frame, the style point, the hour lines and the month curves, and resets every table that
    ''' depended on the previous result.
    ''' </summary>
    Private Sub cmdCalculer_Click(sender As Object, e As EventArgs) Handles cmdCalculer.Click
        ' The run flags are reset first so that a refusal or a meridian table from an earlier
        ' click is not taken for this run's result.
        flagHeureLégale = True            'Pour savoir si l'option HL a été cliquée pour préparer certaines dispositions sur le cadran.
        flagHeuresLégalesFait = False     'Pour savoir si l'option HL a été cliquée et le calcul réalisé.
        flagCalculRefusé = False          'Pour contrôler si le calcul est possible ou non.
        flagMéridienneTMFait = False      'Pour savoir si l'option Méridienne a été cliquée.
        flagBaMéridien = False

        If flagInaccessibleTable = False Then               '21-08-2020
            Tx1 = "Commencer par paramètrer la table du cadran, puis entrer la hauteur du style droit avant de lancer le calcul."
            Tx2 = "Choisir aussi l'OPTION STYLE qui doit figurer sur le cadran."
            MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, MsgBoxStyle.Critical, "Avertissement")
            cmdParamètrerLaTable.Focus()
            Exit Sub                                        '21-08-2020
        End If                                             '21-08-2020

        ' This second guard catches a table that was opened but not completed. Both cases send the
        ' user back to the table button with the same message.
        If flagInaccessibleTable = True And flagInaccessTableFait = False Then
            Tx1 = "Commencer par paramètrer la table du cadran, puis entrer la hauteur du style droit avant de lancer le calcul."
            Tx2 = "Choisir aussi l'OPTION STYLE qui doit figurer sur le cadran."
            MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, MsgBoxStyle.Critical, "Avertissement")
            cmdParamètrerLaTable.Focus()

            Exit Sub                                        '21-08-2020
        End If                                             '21-08-2020

        ' Val reads a dot as the decimal separator whatever the regional settings, so "0.25" is
        ' taken as 0.25 here.
        If flagInaccessTableFait = True Then
            If txtStyleDroit.Text = "" Then
                MsgBox("Entrer une hauteur inférieure à 1 mètre pour le style droit", MsgBoxStyle.Critical, "Hauteur du style droit manquante.")
                txtStyleDroit.Focus()
                Exit Sub
            End If
            ' Only a height above 1 is refused and cleared; exactly 1 is accepted.
            If Val(txtStyleDroit.Text) > 1 Then
                MsgBox("la hauteur du style droit est trop grande ( > 1 mètre ).", MsgBoxStyle.Critical, "Saisie trop grande")
                txtStyleDroit.Text = ""
                txtStyleDroit.Focus()
                Exit Sub
            End If
        End If

        'Pour le réafficher grisé et si changement.
        txtBordDroit.Enabled = True
        txtBordGauche.Enabled = True
        txtBordInférieur.Enabled = True
        txtBordSupérieur.Enabled = True
        txtCooN.Enabled = True
        txtCooPointNordX.Enabled = True
        txtCooPointNordY.Enabled = True
        txtCooPointsudX.Enabled = True
        txtCooPointSudY.Enabled = True
        txtCooS.Enabled = True
        txtCooSD.Enabled = True
        txtCooStyleDroitX.Enabled = True
        txtCooStyleDroitY.Enabled = True
        txtDiagonale.Enabled = True
        txtDimCotéNord.Enabled = True
        txtDimCotéSud.Enabled = True
        txtDimSousStylaire.Enabled = True
        txtDimStyle.Enabled = True
        txtDimStyleDroit.Enabled = True
        txtHauteurCadre.Enabled = True
        txtHauteurTable.Enabled = True
        txtLargeurCadre.Enabled = True
        txtLargeurTable.Enabled = True

        txtSDX.Enabled = True
        txtSDy.Enabled = True

        lblAvertissement.Visible = True                                    '16-10-2021
        lblOrdre1.Visible = False                                          '16-10-2021
        lblInfoTemporaires.Visible = False                                 '16-10-2021

        txtHLégale.Text = ""
        txtMLégales.Text = ""

        '================================================================================================================================================================
        'Traitements de saisies non obligatoires
        If optHeureLocale.Checked Then
            flagGreenwich = False
            txtCorlong.BackColor = Color.White
            txtCorlong.ForeColor = Color.Black
            lblNote.ForeColor = Color.Black
            lblNote.Text = "Dans le fuseau horaire de GREENWICH, tant que l'écart ne dépasse pas + - 15mn., ajouter cette valeur sur le graphique de correction."
        End If
        If optHeureGreenwich.Checked Then
            flagGreenwich = True                                                                                                                                                       '05-12-2020
            txtCorlong.BackColor = Color.Blue
            txtCorlong.ForeColor = Color.Yellow                                                                                                                                          '21-09-2020
            lblNote.ForeColor = Color.Blue
            lblNote.Text = "    Dans le cas de l'option:     <Heure solaire de Greenwich.> l'heure lue sur le cadran ne doit pas être corrigée de cette valeur."                   '15-01-2020
        End If
        'Ci-dessous, suppression du bouton Méridienne si la déclinaison atteint 85°.
        If Math.Abs(Déclinaison) >= 1.4835298641951786 Then
            cmdMéridienne.BackColor = Color.DarkGray                                                                                                                           '21-09-2020
            cmdMéridienne.ForeColor = Color.Gray                                                                                                                               '21-09-2020
            cmdMéridienne.Enabled = False                                                                                                                                      '21-09-2020
        End If
        '=====================================================================================================================================================================

        'Dans le cas où la table est faite.
        If flagInaccessTableFait = True Then
            'CALCUL du CADRAN
            'On utilise les valeurs mesurées sur la table du cadran.
            'Dimensions de la table du cadran.

            txtLargeurTable.Text = Format(LargeurTable, "#0.000")
            txtHauteurTable.Text = Format(HauteurTable, "#0.000")

            'Dimensions des limites du cadran.
            LargeurCadre = LargeurTable - 0.04
            HauteurCadre = HauteurTable - 0.04
            Diagonale = Math.Sqrt(LargeurCadre ^ 2 + HauteurCadre ^ 2)

            'Pour les valeurs du cadran qui reprennent le résultat du calcul.
            txtLargeurCadre.Text = Format(LargeurCadre, "#0.0000")
            txtHauteurCadre.Text = Format(HauteurCadre, "#0.0000")
            txtDiagonale.Text = Format(Diagonale, "#0.0000")
            txtBordGauche.Text = "X= 0.0000"                      '23-01-2021
            txtBordSupérieur.Text = "Y=" & "+" & Format(HauteurCadre, "#0.0000")
            txtBordDroit.Text = "X=" & "+" & Format(LargeurCadre, "#0.0000")
            txtBordInférieur.Text = "Y= 0.0000"                   '23-01-2021

            'Coordonnées du point Style Droit
            XSdC = SDbG - 0.02
            YSdC = HauteurTable - SDbH - 0.02
            txtSDX.Text = "+" & Format(XSdC, "#0.0000")
            txtSDy.Text = "+" & Format(YSdC, "#0.0000")
            gbStyleDroit.BackColor = Color.Lime

            'Mémoriser les segments du cadre.
            upDssCad = 4                                  '23-01-2021
            ReDim DssCad(upDssCad)

            ' The four segments run round the frame from the origin: left edge up, top edge right,
            ' right edge down, bottom edge back to the origin. Each one starts where the previous
            ' one ends.
            DssCad(0).x1 = 0.0!
            DssCad(0).y1 = 0.0!
            DssCad(0).x2 = 0.0!
            DssCad(0).y2 = HauteurCadre

            DssCad(1).x1 = 0.0!
            DssCad(1).y1 = HauteurCadre
            DssCad(1).x2 = LargeurCadre
            DssCad(1).y2 = HauteurCadre

            DssCad(2).x1 = LargeurCadre
            DssCad(2).y1 = HauteurCadre
            DssCad(2).x2 = LargeurCadre
            DssCad(2).y2 = 0.0!

            DssCad(3).x1 = LargeurCadre
            DssCad(3).y1 = 0.0!
            DssCad(3).x2 = 0.0!
            DssCad(3).y2 = 0.0!
            'A ce stade, tout est préparé.
            cmdBonus.BackColor = System.Drawing.Color.Lime                         '16-10-2021
            cmdBonus.Enabled = True                                               '16-10-2021
            cmdTemBabIta.BackColor = Color.FromArgb(255, 128, 255)                         '21-09-2020
            cmdTemBabIta.Enabled = True                                         '16-10-2021
            cmdEpaisseur.BackColor = Color.SkyBlue                                                                                                         '21-09-2020
            cmdEpaisseur.Enabled = True                                               '16-10-2021
            cmdEpure.BackColor = Color.Lime                                                                                                               '21-09-2020
            cmdEpure.Enabled = True                                                   '16-10-2021
            cmdImprimer.BackColor = Color.FromArgb(255, 128, 255)                                  '21-09-20
            cmdImprimer.Enabled = True                                                '16-10-2021
            ' JP_RDD is degrees per radian, so this compares in degrees. Between 84°
            ' and 85° the button is disabled here even though the radian test above let it pass.
            If Math.Abs(Déclinaison * JP_RDD) >= 84.0 Then
                cmdMéridienne.BackColor = Color.DarkGray                                                                                                                           '21-09-2020
                cmdMéridienne.ForeColor = Color.Gray                                                                                                                               '21-09-2020
                cmdMéridienne.Enabled = False                                                                                                                                      '21-09-2020
            End If                                                        'Si le calcul a moins de 6° de distance à la méridienne, désactiver le bouton.
            ' The two tests are complementary, so on this path the meridian button always ends
            ' either enabled or disabled, whatever an earlier run left.
            If Math.Abs(Déclinaison * JP_RDD) < 84.0 Then
                cmdMéridienne.BackColor = Color.FromArgb(255, 128, 255)
                cmdMéridienne.Enabled = True
            End If
            ' This must come after the block that enables the thickness button, otherwise the
            ' straight style choice would be overridden.
            If optStyleDroit.Checked Then
                cmdEpaisseur.BackColor = Color.DarkGray
                cmdEpaisseur.Enabled = False
            End If

        End If
        ' The refusal flag is tested after the style step and again after the hour lines. When it
        ' is set, the month curves, the reset of dependent tables and the declination grid are all
        ' skipped, so the previous results stay in place.
        If FlagHemiNord = True Then NORDstyle()
        If FlagHemiSud = True Then SUDstyle()

        If flagCalculRefusé = True Then Exit Sub
        '------------------------------------------------------------------------------------- Lignes horaires --------------------------------------------------------------------------------------------------
        If FlagHemiNord Then
            If flagSud Then NORDLignesHorairesFaceSUD()
            If flagMatinSoir And flagMatin Then NORDLignesHorairesFaceNORDEST()
            If flagMatinSoir And flagSoir Then NORDLignesHorairesFaceNORDOUEST()
            If flagCalculRefusé = True Then Exit Sub                    'Si un point de lumière s'approche trop près de la méridienne.
        End If
        If FlagHemiSud Then
            If flagSud = True Then SUDLignesHorairesFaceNORD()
            If flagMatinSoir = True And flagMatin = True Then SUDLignesHorairesFaceSUDEST()
            If flagMatinSoir = True And flagSoir = True Then SUDLignesHorairesFaceSUDOUEST()
            If flagCalculRefusé = True Then Exit Sub                        ' Si un point de lumière s'approche trop près de la méridienne.
        End If
        ' The month curves are built only once the hour lines have passed without refusal.
        DécembreTA()
        NovembreTB()
        OctobreTC()
        SeptembreTD()
        AoûtTE()
        JuilletTF()
        JuinTG()                      ' au 15-10-2007
        ' From here on, everything built from the previous frame is marked stale. This covers the
        ' ancient hours table, the various hours flag and the hour line arrays, which are shrunk
        ' to one element so nothing from the last run can be drawn.
        flagModifTable = True
        cmdParamètrerLaTable.Text = "Modifier les paramètres table"
        flagTableauINACTemBabItaFait = False
        flagHeuresDiversesFait = False                         '21-08-2020
        flagHTU_HTM = False
        ReDim LgHPhh(0, 0)
        ReDim lgEAhh(0, 0)
        ReDim LgHPbr(0, 0)
        ReDim lgEAbr(0, 0)
        ReDim NHH(0)
        GrilleDéclinaison()
    End Sub
    Private Sub cmdMéridienne_Click(sender As Object, e As EventArgs) Handles cmdMéridienne.Click
        txtHLégale.Text = ""
        txtMLégales.Text = ""
        lblPremièreHeure.Text = "Première heure"
        lblDernièreHeure.Text = "Dernière heure"

        lblOrdre1.Visible = False                                                             '15-12-2017

        ' The hemisphere is read from the parameter form's label. Any other text leaves both
        ' hemisphere flags as they were.
        If frmParamCadran.lblNordSud.Text = "Nord" Then
            FlagHemiNord = True
            FlagHemiSud = False
        End If
        If frmParamCadran.lblNordSud.Text = "Sud" Then
            FlagHemiNord = False
            FlagHemiSud = True
        End If

        flagHeureLégale = False
        flagMeridienne = True

        'Compléter pour toutes les options tracées dans le cadre afin de réinitialiser le formulaire récupéré, 14-02-2016.
        If flagHeureLégale Then
            txtHLégale.Text = ""
            txtMLégales.Text = ""
            flagHeureLégale = False

        End If
        'Récupérer toutes les données pour dessiner le résultat du calcul sur la méridienne.
        upMTMinac = upEqTp
        ReDim MTMinac(upMTMinac)
        For i As Integer = 1 To upEqTp
            MTMinac(i).EqDate = EqTp(i).EqDate
            MTMinac(i).EqDeclinaison = EqTp(i).EqDeclinaison
            MTMinac(i).EqCorrection = EqTp(i).EqCorrection
            MTMinac(i).R = EqTp(i).R
            MTMinac(i).V = EqTp(i).V
            MTMinac(i).B = EqTp(i).B
        Next i

        'Construction des courbes de Déclinaison sur la méridienne, si sud ou nord.

        If FlagHemiNord And flagSud = True Then
            NORDMéridienneTM()
            MinutesMTmNORD()                                ' 25-11-2021
        End If
        If FlagHemiSud And flagSud = True Then
            SUDMéridienneTM()
            MinutesMTmSUD()                               ' 25-11-2021
        End If
        GrilleMéridienne()
        cmdImprimer.Enabled = True
        '16-10-2021, flagLigneDeclinaison=False si autre calcul.
        flagLigneDeclinaison = False
        flagTemporaire = False
        flagHeuresLégales = False
        flagMeridienne = True
        flagMéridienneTMFait = True                                                             '02-03-25
    End Sub
    ''' <summary>
    ''' Each click shows the next of three tables on the same grid, cycling 1, 2, 3 and back to 1.
    ''' </summary>
    Private Sub cmdTemBabIta_Click(sender As Object, e As EventArgs) Handles cmdTemBabIta.Click
        txtHLégale.Text = ""
        txtMLégales.Text = ""
        lblInfoTemporaires.Visible = False
        'Zone d'Information.
        If flagTBIinfo = False Then
            Dim Tx1 As String = "1__Cas: calcul en heures solaires locales." & vbCrLf
            Tx1 = Tx1 & "Les heures temporaires, babyloniques, italiques et heures solaires locales s'intersectent"
            Tx1 = Tx1 & " sur un même point de l'équinoxiale." & vbCrLf & vbCrLf
            Tx1 = Tx1 & "2__Cas: calcul en heures solaires de Greenwich." & vbCrLf
            Tx1 = Tx1 & "(sur un cadran avec un écart en longitude de + ou - 10°)" & vbCrLf
            Tx1 = Tx1 & "L'heure solaire de Greenwich est décalée par rapport à l'intersection"
            Tx1 = Tx1 & " des heures temporaires, babyloniques, italiques sur l'équinoxiale. " & vbCrLf & vbCrLf
            Tx1 = Tx1 & "A voir en affichant toutes les types d'heures sur l'épure."
            If flagGreenwich Then
                MsgBox(Tx1, MsgBoxStyle.Information, "Remarque.")
            End If
        End If
        flagTemporaire = True

        ' The ancient hours are recomputed and filtered on every click, before the text test, so
        ' each of the three tables reads freshly computed values.
        If FlagHemiNord Then
            NORDHeuresAnciennes()
            FiltreINACHeuresBabyItal()
            flagTBIinfo = True                                                                 '01-12-2021
        End If
        If FlagHemiSud Then
            SUDHeuresAnciennes()
            FiltreINACHeuresBabyItal()
            flagTBIinfo = True                                                                 '01-12-2021
        End If
        '=============================================================================================================================================================
        If cmdTemBabIta.Text = "Calculer les heures temporaires, babyloniques, italiques.     (1/3)" Then
            GrilleTemBabIta1()                                                             'Premier tableau en taille normale
            cmdImprimer.Enabled = True                                                         '02-01-2021
            '16-10-2021, flagLigneDeclinaison=False si autre calcul.
            flagLigneDeclinaison = False
            flagTemporaire = True                                                             '23-02-2021
            flagHeuresLégales = False
            flagMeridienne = False
            lblAvertissement.BackColor = Color.FromArgb(255, 128, 255)                          '08-09-2021
            lblAvertissement.ForeColor = Color.Black                                           '08-09-2021
            lblAvertissement.Visible = True                                                    '08-04-2025
            lblAvertissement.Enabled = True                                                   '12-09-2021
            lblAvertissement.Text = "                                          (1/3)   Heures temporaires, babyloniques, italiques.                                                      "         '08-09-2021
            lblOrdre1.BackColor = Color.FromArgb(255, 128, 255)                                 '08-09-2021
            lblOrdre1.Visible = True                                                           '09-09-2021
            lblOrdre1.Enabled = True                                                           '09-09-2021
            lblOrdre2.Visible = False                                                          '12-09-2021
            lblOrdre2.Enabled = False                                                         '12-09-2021
            lblOrdre1.Text = "Tableau (1 / 3)"                                                  '08-09-2021
            cmdTemBabIta.Text = "Afficher le tableau suivant. (2/3)"                           '03-08-2023
            cmdTemBabIta.BackColor = Color.Yellow                                              '12-09-2021
        Else
            If cmdTemBabIta.Text = "Afficher le tableau suivant. (2/3)" Then
                GrilleTemBabIta2()                                                         'Tableau deux pour les interpolations.
                cmdImprimer.Enabled = True                                                     '02-01-2021
                '16-10-2021, flagLigneDeclinaison=False si autre calcul.
                flagLigneDeclinaison = False                                                                                                                                '16-10-2021
                flagTemporaire = True                                                         '23-02-2021
                flagHeuresLégales = False
                flagMeridienne = False                                                                 '27-03-2021
                lblAvertissement.BackColor = Color.Yellow                                         '09-09-2021
                lblAvertissement.ForeColor = Color.Black                                           '09-09-2021
                lblAvertissement.Visible = True                                                '12-04-2025
                lblAvertissement.Enabled = True                                                   '12-09-2021
                lblAvertissement.Text = "                   (2/3)   Tableau pour dessiner les heures par interpolation sur les courbes de déclinaison.                   "           '08-09-2021
                lblOrdre1.Visible = False                                                          '12-09-2021
                lblOrdre1.Enabled = False                                                         '12-09-2021
                lblOrdre2.Visible = True                                                           '09-09-2021
                lblOrdre2.Enabled = True                                                           '09-09-2021
                lblOrdre2.Text = "Tableau (2 / 3)"
                cmdTemBabIta.Text = "Afficher le tableau suivant. (3/3)"                        '03-08-2023
                cmdTemBabIta.BackColor = Color.DeepSkyBlue                                           '12-09-2021
            Else
                If cmdTemBabIta.Text = "Afficher le tableau suivant. (3/3)" Then
                    GrilleTemBabIta3()                                                        'Troisième tableau en taille normale.
                    cmdImprimer.Enabled = True                                                     '02-01-2021
                    '16-10-2021, flagLigneDeclinaison=False si autre calcul.
                    flagLigneDeclinaison = False                                                                                                                                '16-10-2021
                    flagTemporaire = True                                                         '23-02-2021
                    flagHeuresLégales = False
                    flagMeridienne = False                                                                 '27-03-2021
                    lblAvertissement.BackColor = Color.DeepSkyBlue                                           '09-09-2021
                    lblAvertissement.ForeColor = Color.Black                                           '09-09-2021
                    lblAvertissement.Visible = True                                                  '12-04-2025
                    lblAvertissement.Enabled = True                                                   '12-09-2021
                    lblAvertissement.Text = "                            (3/3)   Tableau pour dessiner les heures avec les coordonnées retangulaires.                            "             '08-09-2021
                    lblOrdre1.BackColor = Color.DeepSkyBlue                                             '08-09-2021
                    lblOrdre1.Visible = True                                                           '12-09-2021
                    lblOrdre1.Enabled = True                                                          '12-09-2021
                    lblOrdre2.Visible = False                                                          '12-09-2021
                    lblOrdre2.Enabled = False                                                          '12-09-2021
                    lblInfoTemporaires.Visible = True                                                 '16-10-2021
                    lblOrdre1.Location.Offset(100, 0)                                                 '16-10-2021
                    lblOrdre1.Text = "Tableau (3 / 3)"                                                  '08-09-2021
                    cmdTemBabIta.Text = "Afficher les heures temporaires, babyloniques, italiques.    (1/3)"                    '03-08-2023
                    cmdTemBabIta.BackColor = Color.FromArgb(255, 128, 255)                                           '12-09-2021
                Else
                    If cmdTemBabIta.Text = "Afficher les heures temporaires, babyloniques, italiques.    (1/3)" Then                 '08-04-2025
                        GrilleTemBabIta1()                                                             'Premier tableau en taille normale
                        cmdImprimer.Enabled = True                                                         '02-01-2021
                        '16-10-2021, flagLigneDeclinaison=False si autre calcul.
                        flagLigneDeclinaison = False
                        flagTemporaire = True                                                             '23-02-2021
                        flagHeuresLégales = False
                        flagMeridienne = False
                        lblAvertissement.BackColor = Color.FromArgb(255, 128, 255)                          '08-09-2021
                        lblAvertissement.ForeColor = Color.Black                                           '08-09-2021
                        lblAvertissement.Visible = True                                                    '08-04-2025
                        lblAvertissement.Enabled = True                                                   '12-09-2021
                        lblAvertissement.Text = "                                          (1/3)   Heures temporaires, babyloniques, italiques.                                                      "         '08-09-2021
                        lblOrdre1.BackColor = Color.FromArgb(255, 128, 255)                                 '08-09-2021
                        lblOrdre1.Visible = True                                                           '09-09-2021
                        lblOrdre1.Enabled = True                                                           '09-09-2021
                        lblOrdre2.Visible = False                                                          '12-09-2021
                        lblOrdre2.Enabled = False                                                         '12-09-2021
                        lblOrdre1.Text = "Tableau (1 / 3)"                                                  '08-09-2021
                        cmdTemBabIta.Text = "Afficher le tableau suivant. (2/3)"                           '03-08-2023
                        cmdTemBabIta.BackColor = Color.Yellow
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub cmdHLégale_Click(sender As Object, e As EventArgs) Handles cmdHLégale.Click
        'L'option style est verrouillée sur le style droit.
        optStyleDroit.Checked = True
        optStyleTronqué.Checked = False
        optStyleMaxi.Checked = False
        If (txtMLégales.Text = vbNullString) Then HLégaleDemandée = txtHLégale.Text & "h."
        If (txtMLégales.Text <> vbNullString) Then HLégaleDemandée = txtHLégale.Text & "h." & txtMLégales.Text & "mn."
        Dim TAL As Double
        Dim TAG As Double
        Dim Tx1 As String = "1__Toujours dérouler la totalité du tableau avec la barre de défilement." & vbCrLf & vbCrLf
        Tx1 = Tx1 & "2__Entre 10° Ouest et 10° Est de longitude, l'heure est corrigée de l'écart en longitude et de l'équation du temps (Le résultat du calcul est l'HEURE en TEMPS UNIVERSEL)." & vbCrLf
        Tx1 = Tx1 & " Sur le cadran, en jouant avec les couleurs et la numérotation des heures on peut lire directement l'heure légale." & vbCrLf
        Tx1 = Tx1 & "__Dans cette plage de longitude, pour avoir le résultat du calcul en HEURE MOYENNE LOCALE, il faut mettre la longitude à 0°0'0'' sur la feuille précédente." & vbCrLf & vbCrLf
        Tx1 = Tx1 & "3__Au-delà de 10° Ouest et de 10° Est de longitude, l'heure locale est corrigée de l'équation du temps seulement__(Le résultat du calcul est l'HEURE MOYENNE LOCALE)." & vbCrLf & vbCrLf
        Tx1 = Tx1 & "4__L'option style est verrouillée sur le STYLE CONIQUE." & vbCrLf & vbCrLf
        Tx1 = Tx1 & "5__Ce message n'apparaîtra plus par la suite dans les calculs."

        ' The legal hours table is built before the inputs are checked, so it is refreshed even
        ' when the requested hour is then rejected.
        TableauHeuresLégales()
        ' flagHeureLégale is set True by each new calculation and cleared here. The note therefore
        ' appears once after each calculation, and again when coming from the meridian table.
        If flagHeureLégale Then                             'Le message informationnel ne s'affichera que si l'option HL est cliquée à nouveau.
            MsgBox(Tx1, MsgBoxStyle.Information, "                                                       INFORMATIONS.")
            FlagTABLEhlFaite = True
            flagHeureLégale = False
        ElseIf flagHeureLégale = False And flagMeridienne Then
            MsgBox(Tx1, MsgBoxStyle.Information, "                                                       INFORMATIONS.")
            FlagTABLEhlFaite = True
            flagHeureLégale = False
        End If
        flagMeridienne = False
        'Vider les grilles.
        With dgwGrille
            ' Both grids are emptied before the hour is validated, so a rejected hour leaves them
            ' blank.
            .ColumnCount = 0
            .RowCount = 0
        End With
        With dgwTcol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblOrdre1.Visible = False
        lblOrdre2.Visible = False
        lblInfoTemporaires.Visible = False
        ' 60 itself is accepted; only values above it are refused.
        If Val(txtMLégales.Text) > 60 Then
            MsgBox("La valeur des minutes est trop grande ( >60' ).", MsgBoxStyle.Critical, "                                    ERREUR de SAISIE")
            txtMLégales.Text = ""
            txtMLégales.Focus()
        Else
            'Heure demandée en minutes, puis en angle horaire.
            LGdem = Val(txtHLégale.Text) * 60 + Val(txtMLégales.Text)
            TAL = Val(txtHLégale.Text) * 15 * JP_DDR
            TAG = Val(txtMLégales.Text) * 15 / 60 * JP_DDR
            HeureDemandée = TAL + TAG
            ' Both limits are exclusive: a time equal to PremH or DerH is refused, and both fields
            ' are cleared.
            If LGdem <= PremH Then
                MsgBox("La valeur de l'heure demandée est trop petite, elle doit être comprise entre les heures limites.", MsgBoxStyle.Critical, "                                                   ERREUR de SAISIE")
                txtHLégale.Text = ""
                txtMLégales.Text = ""
                txtHLégale.Focus()
            ElseIf LGdem >= DerH Then
                MsgBox("La valeur de l'heure demandée est trop grande, elle doit être comprise entre les heures limites", MsgBoxStyle.Critical, "                                                   ERREUR de SAISIE")
                txtHLégale.Text = ""
                txtMLégales.Text = ""
                txtHLégale.Focus()
            Else
                flagMeridienne = False
                optStyleDroit.Checked = True
                optStyleTronqué.Checked = False
                optStyleMaxi.Checked = False
                'Pour l'hémisphère Nord
                If FlagHemiNord And flagSud Then NORDHeuresLégalesFaceSUD()
                If FlagHemiNord And flagMatin Then NORDHeuresLégalesFaceNORDEST()
                If FlagHemiNord And flagSoir Then NORDHeuresLégalesFaceNORDOUEST()
                'Pour l'hémisphère Sud
                If FlagHemiSud And flagSud Then SUDHeuresLégalesFaceNORD()
                If FlagHemiSud And flagMatin Then SUDHeuresLégalesFaceSUDEST()
                If FlagHemiSud And flagSoir Then SUDHeuresLégalesFaceSUDOUEST()
                GrilleHeuresLégales()
                cmdCalculer.BackColor = Color.Red
                cmdCalculer.Enabled = True
                cmdImprimer.Enabled = True                                                     '02-01-2021
                '16-10-2021, flagLigneDeclinaison=False si autre calcul.
                flagLigneDeclinaison = False
                flagTemporaire = False
                flagHeuresLégales = True                                      '23-02-2021
                flagMeridienne = False
            End If
        End If
    End Sub
    Private Sub cmdEpure_Click(sender As Object, e As EventArgs) Handles cmdEpure.Click
        ' flagHTU_HTM is cleared by every new calculation, so this decision runs only if something
        ' set it after the last calculation.
        If flagHTU_HTM = True Then DécisionHTU_HTMinac()           '01-01-2024
        ' The anniversary menu item is enabled exactly when flagAnniversaireFait is True; the
        ' drawing form is shown in either case.
        If flagAnniversaireFait = False Then
            frmDessinerInaccessible.mnuAnniversaireInac.Enabled = False            '01-01-2024
            frmDessinerInaccessible.Show()
        End If
        If flagAnniversaireFait = True Then
            frmDessinerInaccessible.mnuAnniversaireInac.Enabled = True             '01-01-2024
            frmDessinerInaccessible.Show()
        End If
        frmDessinerInaccessible.Show()
    End Sub
    Private Sub cmdUtilitaires_Click(sender As Object, e As EventArgs) Handles cmdUtilitaires.Click
        frmUtilitaires.Show()                                             '08-08-2020
        frmUtilitaires.BringToFront()
    End Sub
    Private Sub cmdEpaisseur_Click(sender As Object, e As EventArgs) Handles cmdEpaisseur.Click
        frmEpaisseurDuStyle.Show()
        frmEpaisseurDuStyle.BringToFront()        '16-10-2021
    End Sub
    Private Sub cmdBonus_Click(sender As Object, e As EventArgs) Handles cmdBonus.Click
        frmBonus.Show()
        frmBonus.BringToFront()
    End Sub
End Class
