' Prepares the centre-inaccessible form for building its declination, hour, azimuth and height
' tables, and throws away earlier results when the user switches to local time. Both handlers work
' on shared flags and arrays. Loading marks every table step as not done and shrinks each table to
' a single element. It sets labels for the chosen hemisphere, then shows the form and initialises
' it. The local-time click discards the sidereal and azimuth-height results and their windows,
' empties both grids, and greys out the buttons that need a fresh table.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports RenbeFen.ClassDessinCentreInaccessible
Imports RenbeFen.ClassDessinPage

Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

#Region "----------------Formation de la Table de déclinaison-Heure-Azi-Hau---------------"

    Public Shared Property enable As Boolean
    ''' <summary>
    ''' Runs once when the form loads. Every flag set to False here makes the matching table step
    ''' count as not yet computed, so its command has to run again.
    ''' </summary>
    Private Sub FrmCentreInaccessible_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CenterToScreen()

        flagTableauINACTemBabItaFait = False

        flagGrilleDéclinaison = False
        flagGrilleMéridienne = False
        flagGrilleHeuresLégales = False
        flagGrilleTemBabItaFait1 = False
        flagGrilleTemBabItaFait2 = False
        flagGrilleTemBabItaFait3 = False

        ' ReDim without Preserve drops the old contents. Index 0 stays valid, so code that indexes
        ' these arrays never meets Nothing before the tables are rebuilt.
        ReDim TBi(0)
        ReDim CooTbi(0)

        ReDim HTempo(0, 0)
        ReDim NHTem(0)
        ReDim TabTempo(0)
        ReDim TabHTL(0, 0)
        ReDim NumTabTempo(0)

        ReDim HBabylo(0, 0)
        ReDim HBABY(0, 0)
        ReDim NHBab(0)
        ReDim TabBabylo(0)
        ReDim NumTabBabylo(0)

        ReDim HItaliq(0, 0)
        ReDim HITAL(0, 0)
        ReDim NHIta(0)
        ReDim TabItali(0)
        ReDim NumTabItali(0)

        flagHTU_HTM = False

        ReDim LgHPhh(0, 0)
        ReDim lgEAhh(0, 0)
        ReDim LgHPbr(0, 0)
        ReDim lgEAbr(0, 0)
        ReDim NHH(0)

        ReDim TBAzi(0, 0)
        ReDim TBHt(0, 0)

        ReDim DAzi(0, 0)
        ReDim TDAzi(0, 0)
        ReDim DHaut(0, 0)
        ReDim TiDHaut(0, 0)

        ReDim DssCad(0)
        ReDim DssTab(0)
        ReDim DssSty(0)
        ReDim DssS(0)
        ReDim DssTabH(0)

        ReDim AABB(0)

        ReDim Trame(0)

        'Tableau des déclinaisons annuelles pour faire l'anniversaire
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        ReDim TabAni(0)

        'Les méridiennes
        ReDim MTMinac(0)
        ReDim MHP(0)
        ReDim MEA(0)
        ReDim DCMéri(0)
        ReDim DMéri(0)
        ReDim TabMEA(0)
        ReDim TabMHP(0)
        ReDim EqTpHL(0)

        ReDim StStSt(0)
        ReDim DrHor(0, 0)
        ReDim HeureXY(0)
        ReDim TabHeure(0)
        ReDim TabDec(0)

        ReDim TA(0)
        ReDim TB(0)
        ReDim TC(0)
        ReDim TD(0)
        ReDim TE(0)
        ReDim TF(0)
        ReDim TG(0)

        flagCentreOut = True

        flagModifTable = False
        RécupLargeur = Nothing
        lblOrdre1.Visible = False
        ' The two hemisphere tests are independent. In the south the north-side labels read "sud"
        ' and the south-side labels read "nord". If neither flag is True, the designer texts stay.
        If FlagHemiNord = True Then
            lblDimCotéNord.Text = "Côté nord:"
            lblDimCotéSud.Text = "Côté sud:"
            lblCooPointNord.Text = "Point nord:"
            lblCooPointSud.Text = "Point sud:"
        End If

        If FlagHemiSud = True Then
            lblDimCotéNord.Text = "Côté sud:"
            lblDimCotéSud.Text = "Côté nord:"
            lblCooPointNord.Text = "Point sud:"
            lblCooPointSud.Text = "Point nord:"
        End If

        flagAzimutHauteurFait = False
        flagHeuresSidéralesFait = False

        flagLigneDeclinaison = False
        ' The form is shown before Initialiser runs and before Focus is called, because Focus has
        ' no effect on a control that is not yet visible.
        Show()
        Initialiser()
        cmdParamètrerLaTable.Focus()
    End Sub

    ''' <summary>
    ''' Choosing local time makes any sidereal or azimuth-height results out of date. Each set is
    ''' cleared and its window closed only if its done-flag shows it was computed.
    ''' </summary>
    Private Sub optHeureLocale_Click(sender As Object, e As EventArgs) Handles optHeureLocale.Click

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

        ' Setting ColumnCount to 0 removes every column and therefore every row. Setting RowCount
        ' afterwards keeps the grid empty.
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
        End With

        With dgwTcol
            .ColumnCount = 0
            .RowCount = 0
        End With

        lblOrdre1.Visible = False
        lblOrdre2.Visible = False

        ReDim HTempo(0, 0)
        ReDim HBabylo(0, 0)
        ReDim HItaliq(0, 0)

        ' The temporary, Babylonian and Italic hours command goes back to its first of three steps
        ' and stays disabled until the table is rebuilt.
        cmdTemBabIta.Text = "Calculer les heures temporaires, babyloniques, italiques.     (1/3)"
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdTemBabIta.Enabled = False
        lblInfoTemporaires.Visible = False
        lblAvertissement.Visible = False
        flagAnniversaireFait = False
        ReDim CAni(0)
        ReDim DCAni(0, 0)
        ' The anniversary window is closed whether or not it was open, and its declination arrays
        ' have already been emptied.
        frmAnniversaire.Close()
        cmdMéridienne.Enabled = False
        cmdMéridienne.BackColor = Color.DarkGray

        cmdTemBabIta.Enabled = False
        cmdTemBabIta.BackColor = Color.DarkGray
        cmdImprimer.Enabled = False
        cmdImprimer.BackColor = Color.DarkGray
        cmdHLégale.Enabled = False
        cmdHLégale.BackColor = Color.DarkGray
        txtHLégale.Text = ""
        txtMLégales.Text = ""

        txtHLégale.Text = ""
        txtMLégales.Text = ""

        ' The correction box and the note get back their default colours and the Greenwich note
        ' text.
        txtCorlong.BackColor = Color.White
        txtCorlong.ForeColor = Color.Black
        lblNote.ForeColor = Color.Black
        lblNote.Text = "Dans le fuseau horaire de GREENWICH, tant que l'écart ne dépasse pas + - 15mn., ajouter cette valeur sur le graphique de correction."
    End Sub

#End Region

End Class
