' Handlers for the dial-settings form that reset derived results when the user changes table
' parameters or the time reference, and open the table, utilities and drawing forms. Results
' computed elsewhere are tracked by shared flags such as flagHeuresSidéralesFait and
' flagAzimutHauteurFait, together with module-level arrays. When a setting that invalidates those
' results changes, each handler here clears the flags, replaces the arrays with one-element
' placeholders and closes the forms that display them. A grey DarkGray back colour marks a command
' as unavailable, and cmdParamTable_Click checks that colour before doing anything. Before the
' drawing form is shown, the hour computation is dispatched from the hemisphere and orientation
' flags.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only when the button caption is the "modify" wording does this reset computed results and
    ''' set flagModifTable; with any other caption it just opens the table-parameters form.
    ''' </summary>
    Private Sub cmdParamTable_Click(sender As Object, e As EventArgs) Handles cmdParamTable.Click
        'si le bouton est désactivé, la procedure est annulée
        If cmdParamTable.BackColor = Color.DarkGray Then Exit Sub

        If cmdParamTable.Text = "Modifier les paramètres table" Then
            ' Drawing the table from the menu is blocked while the parameters are being changed.
            frmDessiner.mnuTableDessiner.Enabled = False

            Dim message As String
            'on supprime les données relatives aux Azimut et hauteurs et/ou aux heures Sidérales
            If flagHeuresSidéralesFait And flagAzimutHauteurFait Then
                message = "Avec la modification des paramètres de la table,"
                message += "les calculs HEURES SIDERALES et COORDONNEES HORIZONTALES seront supprimés." + vbCrLf + vbCrLf
                message += "Vous devrez relancer les calculs pour les afficher sur la nouvelle table."
                MsgBox(message, vbExclamation, "                                                Avertissement.")
                flagHeuresSidéralesFait = False
                flagAzimutHauteurFait = False
                frmCooHorizontales.Close()
                frmHeuresSidérales.Close()

                ' The arrays are replaced by one-element arrays, not set to Nothing, so the old
                ' results are dropped while the variables stay allocated.
                TBAzi = New Azimut(0, 0) {}
                TBHt = New CoHt(0, 0) {}
                DAzi = New DssAzi(0, 0) {}
                DHaut = New DssHaut(0, 0) {}
                TiDHaut = New TitreHaut(0, 0) {}
                DS = New Sidérale(0) {}
                DssS = New DssSideral(0) {}

            End If
            ' In VB, = binds tighter than And, so this reads flagHeuresSidéralesFait And
            ' (flagAzimutHauteurFait = False), meaning only the sidereal result exists.
            If flagHeuresSidéralesFait And flagAzimutHauteurFait = False Then
                message = "Avec la modification des paramètres de la table,"
                message += "le calcul des HEURES SIDERALES sera supprimé." + vbCrLf + vbCrLf
                message += "Vous devrez relancer le calcul pour l'afficher sur la nouvelle table."
                MsgBox(message, vbExclamation, "                                                Avertissement.")
                flagHeuresSidéralesFait = False
                frmHeuresSidérales.Close()

                DS = New Sidérale(0) {}
                DssS = New DssSideral(0) {}

            End If
            If flagHeuresSidéralesFait = False And flagAzimutHauteurFait Then
                message = "Avec la modification des paramètres de la table,"
                message += "le calcul COORDONNEES HORIZONTALES sera supprimé." + vbCrLf + vbCrLf
                message += "Vous devrez relancer le calcul pour l'afficher sur la nouvelle table."
                MsgBox(message, vbExclamation, "                                                Avertissement.")
                flagAzimutHauteurFait = False
                frmCooHorizontales.Close()

                TBAzi = New Azimut(0, 0) {}
                TBHt = New CoHt(0, 0) {}
                DAzi = New DssAzi(0, 0) {}
                DHaut = New DssHaut(0, 0) {}
                TiDHaut = New TitreHaut(0, 0) {}

            End If
        End If
        '___________________________________________________________

        If cmdParamTable.Text = "Modifier les paramètres table" Then
            ' The flag is set only in modify mode, just before the parameters form opens.
            flagModifTable = True
        End If
        ' BringToFront brings the form forward if it was already open behind this one.
        frmTableParamètres.Show()
        frmTableParamètres.BringToFront()

    End Sub

    Private Sub cmdUtilitaires_Click(sender As Object, e As EventArgs) Handles cmdUtilitaires.Click

        'Mémo : flagModifTable record les variables modifiables de la table permettant de sortir et de revenir sans avoir perdu les données saisies
        frmUtilitaires.Show()
        frmUtilitaires.BringToFront()

    End Sub

    Private Sub cmdEpure_Click(sender As Object, e As EventArgs) Handles cmdEpure.Click

        ' The hour routines run here, before the drawing form is shown.
        If flagHTU_HTM = True Then
            DécisionHTU_HTM()
        End If

        'Cette ligne est nécessaire pour rendre visibles ou masqués les menus NOUVELLE EPURE-------
        'lorsqu'on affiche le formulaire dessin si l'anniversaire est fait, on affiche le menu sinon on le masque
        'note le menu anniversaire est masqué par défaut
        'On procède de la même manière pour le menu NOUVELLE EPURE
        'note le menu NOUVELLE EPURE est visible par défaut
        If flagAnniversaireFait = False Then
            ' The two tests keep the anniversary menu's Enabled state equal to
            ' flagAnniversaireFait on every opening of the drawing form.
            frmDessiner.mnuAnniversaire.Enabled = False
        End If
        If flagAnniversaireFait = True Then
            frmDessiner.mnuAnniversaire.Enabled = True
        End If

        frmDessiner.Show()

    End Sub

    ''' <summary>
    ''' Chooses a legal-time routine from the hemisphere flag and the dial orientation flags. The
    ''' tests are independent Ifs, not ElseIf, so every routine whose condition holds runs, in the
    ''' order written.
    ''' </summary>
    Private Sub DécisionHTU_HTM()
        flagMeridienne = False '<- pour que texte solstice dessiné si les heures apparaissent pas dans le bon format alors [hh:mm] !

        ' In the north, the south-facing and meridional cases share one routine, while
        ' flagSeptentrional selects its own.
        If FlagHemiNord = True Then
            'La table des HTU, les cases de la colonne sont en format: hh:mm mais il semble que ce ne soit pas le cas des Heures ?
            If flagSud = True Then HeuresLégalesHémiNordFaceSudhh()
            If flagMéridional = True Then HeuresLégalesHémiNordFaceSudhh()
            If flagMatinSoir = True And flagMatin = True And flag2plagesOK = False Then HeuresLégalesHémiNORDfaceNORDESThh()
            If flagMatinSoir = True And flagSoir = True And flag2plagesOK = False Then HeuresLégalesHémiNORDfaceNORDOUESThh()
            ' flag2plagesOK picks between the one-range and two-range routines for morning
            ' (flagMatin) or evening (flagSoir) faces, and the one-range calls also need
            ' flagMatinSoir.
            If flag2plagesOK = True And flagMatin = True Then HeuresLégalesHémiNORDfaceNORDEST2Plageshh()
            If flag2plagesOK = True And flagSoir = True Then HeuresLégalesHémiNORDfaceNORDOUEST2Plageshh()
            If flagSeptentrional = True Then HeuresLégalesHémiNORDTSEPTENTRIONALhh()
        End If
        ' This mirrors the northern branch, with the north-facing routine used for flagSud and
        ' flagMéridional and flagAustral taking the place of flagSeptentrional.
        If FlagHemiSud = True Then
            If flagSud = True Then HeuresLégalesHémiSudFaceNordhh()
            If flagMéridional = True Then HeuresLégalesHémiSudFaceNordhh()
            If flagMatinSoir = True And flagMatin = True And flag2plagesOK = False Then HeuresLégalesHémiSUDfaceSUDESThh()
            If flagMatinSoir = True And flagSoir = True And flag2plagesOK = False Then HeuresLégalesHémiSUDfaceSUDOUESThh()
            If flag2plagesOK = True And flagMatin = True Then HeuresLégalesHémiSUDfaceSUDEST2Plageshh()
            If flag2plagesOK = True And flagSoir = True Then HeuresLégalesHémiSUDfaceSUDOUEST2Plageshh()
            If flagAustral = True Then HeuresLégalesHémiSUDAUSTRALEShh()
        End If
    End Sub

    ''' <summary>
    ''' Switching to local solar time invalidates everything built on the previous time reference:
    ''' sidereal and horizontal results, the grids, the plage flags, the downstream commands and the
    ''' anniversary data.
    ''' </summary>
    Private Sub optHeureLocale_Click(sender As Object, e As EventArgs) Handles optHeureLocale.Click
        'ajout le 03-07-2025
        'on teste si des calculs ont déjà été faits pour supprimer leur affichage
        If flagHeuresSidéralesFait Then
            flagSidérales = False
            flagHeuresSidéralesFait = False
            DS = New Sidérale(0) {}
            DssCad = New DssCadre(0) {}
            DssTab = New DssTable3(0) {}
            DssSty = New DssStyle(0) {}
            DssS = New DssSideral(0) {}
            DssTabH = New DssTable2(0) {}
            frmHeuresSidérales.Close()
        End If
        If flagAzimutHauteurFait Then
            flagCooHr = False
            flagAzimutHauteurFait = False
            TBAzi = New Azimut(0, 0) {}
            TBHt = New CoHt(0, 0) {}
            DAzi = New DssAzi(0, 0) {}
            TDAzi = New TitreAzi(0, 0) {}
            DHaut = New DssHaut(0, 0) {}
            TiDHaut = New TitreHaut(0, 0) {}
            frmCooHorizontales.Close()
        End If

        ' Setting ColumnCount and RowCount to zero empties both grids of the previous table.
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        With dgwTCol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblAvertissement.Text = ""
        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblTableFait.Enabled = False
        lblTableFait.Visible = False
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False
        lblOrdre3.Enabled = False
        ' Clearing the range flags makes the next table computation determine the plages again.
        flagTableauTemBabItaFait = False
        flag1plage = False
        flag2PlagesHr = False
        flag2plages = False
        flag2plagesOK = False
        ' Each downstream command is both disabled and greyed, so the DarkGray test used elsewhere
        ' treats it as unavailable.
        cmdMéridienne.Enabled = False
        cmdMéridienne.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False
        cmdBonus.Enabled = False
        cmdBonus.BackColor = Color.DarkGray
        cmdEpure.Enabled = False
        cmdEpure.BackColor = Color.DarkGray

        txtHLégale.Text = "" '<- Ajouter le 05-07-2025
        txtMLégales.Text = "" '<- Ajouter le 05-07-2025

        txtHLégale.Text = ""
        txtMLégales.Text = ""

        'Ajouté le 16-07-2025 pour que l'anniversaire soit créé dans un cadran valide
        flagAnniversaireFait = False
        ' The anniversary arrays are reset and the forms that depend on the current dial are
        ' closed, so none of them keeps data from the old time reference.
        CAni = New TCAni(0) {}
        DCAni = New DAni(0, 0) {}
        frmAnniversaire.Close()
        FrmCentreInaccessible.Close()
        frmEpaisseureDuStyle.Close()

    End Sub

    Private Sub optHeureGreenwich_Click(sender As Object, e As EventArgs) Handles optHeureGreenwich.Click

        ' The longitude check applies only when the Greenwich option has just become checked.
        If (optHeureGreenwich.Checked = True) Then

            ' Only whole degrees of 10 or more can exceed the limit. For example, 10° 0' 30" gives
            ' 10 + 0/60 + 30/3600 ≈ 10.008, which is refused, while 10° 0' 0" gives exactly 10 and
            ' is accepted. Val returns 0 for non-numeric text, so a blank field counts as zero.
            If Val(txtLongDeg.Text) >= 10 Then
                'Il faut que le calcul soit refusé et qu'il soit fait en Heure locale
                If Val(txtLongDeg.Text) + Val(txtLongMin.Text) / 60 + Val(txtLongSec.Text) / 3600 > 10 Then
                    MsgBox("Pour l'option <Heure solaire de Greenwich>, la valeur de la longitude ne doit pas dépasser 10° Ouest ou 10° Est," +
                           "  au-delà, le calcul est refusé et sera effectué en <Heure solaire locale>.", vbCritical, "Calcul refusé.")
                    ' On refusal, the selection goes back to local time and the sub exits before
                    ' the reset below, so existing results are not touched here.
                    optHeureLocale.Checked = True
                    Exit Sub
                End If
            End If
        End If
        '____________________________________________________________________________________________________________________________

        'on teste si des calculs ont déjà été faits pour supprimer leur affichage
        If flagHeuresSidéralesFait Then
            ' The reset from here on matches the local-time handler.
            flagSidérales = False
            flagHeuresSidéralesFait = False
            DS = New Sidérale(0) {}
            DssCad = New DssCadre(0) {}
            DssTab = New DssTable3(0) {}
            DssSty = New DssStyle(0) {}
            DssS = New DssSideral(0) {}
            DssTabH = New DssTable2(0) {}
            frmHeuresSidérales.Close()
        End If
        If flagAzimutHauteurFait Then
            flagCooHr = False
            flagAzimutHauteurFait = False
            TBAzi = New Azimut(0, 0) {}
            TBHt = New CoHt(0, 0) {}
            DAzi = New DssAzi(0, 0) {}
            TDAzi = New TitreAzi(0, 0) {}
            DHaut = New DssHaut(0, 0) {}
            TiDHaut = New TitreHaut(0, 0) {}
            frmCooHorizontales.Close()
        End If

        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With
        With dgwTCol
            .ColumnCount = 0
            .RowCount = 0
        End With
        lblAvertissement.Text = ""
        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblTableFait.Enabled = False
        lblTableFait.Visible = False
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False
        lblOrdre3.Enabled = False
        flagTableauTemBabItaFait = False
        flag1plage = False
        flag2PlagesHr = False
        flag2plages = False
        flag2plagesOK = False
        cmdMéridienne.Enabled = False
        cmdMéridienne.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdEpaisseur.BackColor = Color.DarkGray
        cmdEpaisseur.Enabled = False
        cmdBonus.Enabled = False
        cmdBonus.BackColor = Color.DarkGray
        cmdEpure.Enabled = False
        cmdEpure.BackColor = Color.DarkGray
        cmdHlégale.Enabled = False
        cmdHlégale.BackColor = Color.DarkGray
        ' Unlike the local-time handler, which only empties them, this one also greys and disables
        ' the legal hour and minute boxes.
        txtHLégale.Text = ""
        txtHLégale.BackColor = Color.DarkGray
        txtHLégale.Enabled = False
        txtMLégales.Text = ""
        txtMLégales.BackColor = Color.DarkGray
        txtMLégales.Enabled = False

        'Ajouté le 16-07-2025 pour que l'anniversaire soit créé dans un cadran valide
        flagAnniversaireFait = False
        CAni = New TCAni(0) {}
        DCAni = New DAni(0, 0) {}
        frmAnniversaire.Close()
        FrmCentreInaccessible.Close()
        frmEpaisseureDuStyle.Close()

        ' flagTBIinfo is cleared only in this handler, not in the local-time handler.
        flagTBIinfo = False

    End Sub

End Class
