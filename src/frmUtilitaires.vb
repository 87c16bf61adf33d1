' Presents a menu of utility buttons and prints a fixed page of construction advice. Each
' navigation button shows another form through its default instance and then closes this menu, so
' the menu never stays open alongside the tool it launched. The print button runs a print dialog,
' builds a PrintDocument from the chosen settings and attaches a page handler. That handler draws
' every line of text at fixed coordinates measured from the page margins. The click handler and
' the page handler share no fields: all their state lives in local variables and the
' PrintPageEventArgs passed to the handler.
Imports System.Drawing.Printing

''' <summary>
''' Form acting as a launcher: it holds no data of its own, and apart from printing, every action
''' hands control to another form.
''' </summary>
Public Class frmUtilitaires

    ''' <summary>
    ''' Runs once when the form loads, before it is first shown, so centering here places the window
    ''' over the form that opened it with no visible jump.
    ''' </summary>
    Private Sub frmUtilitaires_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Centrage de la form sur la form appelante
        '-----------------------------------------
        Me.CenterToParent()
    End Sub

    '==============================
    '          UTILITAIRES
    '==============================

    Private Sub cmdEquationDuTemps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEquationDuTemps.Click
        'Afficher la form Equation du temps
        '-----------------------------------
        frmEquationDuTemps.Show()
        ' Closing after Show keeps the order "open target, then close menu"; the target is already
        ' on screen when this form goes away, so the user never sees the application without an
        ' open window.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same launch-then-close pattern as the other buttons, opening the angle transformation form.
    ''' </summary>
    Private Sub cmdTransfoA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTransfoA.Click
        'Afficher la form Transformations angulaires
        '--------------------------------------------
        frmTransfoAngulaires.Show()
        ' Closing this form does not affect the form just shown, which is a separate default
        ' instance.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the shadow-length parameter form and then closes the menu, following the same sequence
    ''' as the buttons above.
    ''' </summary>
    Private Sub cmdOmbreParamètres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOmbreParamètres.Click
        'Afficher la form Longueur de l'ombre
        '-------------------------------------
        frmOmbreParamètres.Show()
        ' The menu closes only after the target form has been shown.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the clock form, which the printed advice also refers to as the way to set a watch
    ''' during final adjustment.
    ''' </summary>
    Private Sub cmdHorloge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHorloge.Click
        'Afficher la form Horloge
        '-------------------------
        frmHorloge.Show()
        ' Same close step as the other launch buttons.
        Me.Close()
    End Sub

    ''' <summary>
    ''' The handler's name refers to declination, but the form it opens is FrmDéclimur, so anyone
    ''' tracing this button should go by the form named in the code.
    ''' </summary>
    Private Sub cmdDéclinaison_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDéclinaison.Click
        'Afficher la form Calculard
        '---------------------------
        FrmDéclimur.Show()
        ' Closes the menu after the declination form is shown.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the satellite photo form, and unlike the other launch buttons it also brings that form
    ''' to the front.
    ''' </summary>
    Private Sub cmdGoogle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGoogle.Click
        'Affichage de la page Google Earth, ou Géoportail
        '--------------------------------------------------
        frmPhotoSat.Show()
        ' BringToFront puts the form on top of the z-order even if its default instance was
        ' already open behind other windows, where Show alone may leave it hidden.
        frmPhotoSat.BringToFront()
        ' The menu closes only after the photo form has been raised.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Prints one page of advice: the user picks a printer, the page is forced to portrait and
    ''' monochrome, and the drawing itself is done by pd_ImprimeConseils_1 through the PrintPage
    ''' event.
    ''' </summary>
    Private Sub cmdConseils_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConseils.Click
        '  "Conseils de construction"   imprime depuis cmdConseils
        '---------------------------------------------------------
        Dim InchTimes100 As Integer = System.Drawing.Printing.PrinterUnitConvert.Convert(100, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.Display)

        ' Selects the extended Windows print dialog instead of the older style; the chosen printer
        ' and options are read back from cdlImprimer.PrinterSettings after the dialog closes.
        cdlImprimer.UseEXDialog = True
        ' Any result other than OK, such as Cancel or closing the dialog, leaves the method before
        ' a PrintDocument is created, so nothing is sent to the printer.
        If cdlImprimer.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        '---------------------------------------------------------

        Dim pd As New System.Drawing.Printing.PrintDocument()
        ' Gives the document the printer, copy count and page range chosen in the dialog; without
        ' this it would print to the system default printer.
        pd.PrinterSettings = cdlImprimer.PrinterSettings
        ' pageSetup is the document's own default page settings object, not a separate one, so the
        ' two assignments below change the settings every printed page starts from.
        Dim pageSetup As PageSettings = pd.DefaultPageSettings
        ' Forces portrait orientation whatever the printer's default is; every fixed x offset and
        ' line position in the page handler assumes a portrait page.
        pageSetup.Landscape = False
        ' Asks for monochrome output. The blue text may then print in black or grey depending on
        ' the driver.
        pageSetup.Color = False

        ' Only the handler hookup and the Print call are protected. The print dialog above runs
        ' outside the Try.
        Try
            ' The handler must be attached before Print is called, because Print raises PrintPage
            ' during the call; attaching it afterwards would produce an empty job.
            AddHandler pd.PrintPage, AddressOf pd_ImprimeConseils_1

            ' Print runs synchronously: it raises PrintPage for each page until a handler leaves
            ' HasMorePages false, then ends the job. Printer or driver errors come back here as
            ' exceptions.
            pd.Print()

        Catch ex As Exception
            ' A failure is reported only by its message; the method then ends, and no retry is
            ' attempted.
            MessageBox.Show(ex.Message)

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Closes the menu without opening any other form.
    ''' </summary>
    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        'Fermeture de la form 
        '--------------------
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws the whole advice page on one PrintPage call. Every position is measured from the
    ''' top-left corner of the margin rectangle, and each text line is placed at y0 + n *
    ''' intervalleLignes, where n is a row number chosen by hand. Rows that are skipped give the
    ''' blank lines between sections, for example rows 1 and 2 after the title and rows 10, 15 and
    ''' 19 before the next headings. HasMorePages is never set, so it keeps its default false and
    ''' the job stops after this page. Text on rows 7, 37 and 56 continues a line at a fixed x
    ''' offset, which is not measured from the width of the text before it.
    ''' </summary>
    Private Sub pd_ImprimeConseils_1(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        '       MISE DES Labels DANS LA PAGE
        '       ----------------------------
        Dim printaire As Graphics = ev.Graphics
        ' MarginBounds uses the Graphics units of the print page, which are hundredths of an inch
        ' by default, so with the default one-inch margins x0 and y0 are both 100.
        Dim x0 As Single = ev.MarginBounds.Left
        ' Every row's vertical position is added to this top margin, so a larger top margin moves
        ' the whole block down and may push the last rows off the page.
        Dim y0 As Single = ev.MarginBounds.Top
        ' One string variable is reassigned before each DrawString call; it only holds the current
        ' line.
        Dim texte As String = Nothing
        ' The 10-point bold font is used only for the title on row 0; the row spacing is set by
        ' the 8-point font instead.
        Dim police_10_Bold As Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
        Dim police_8_Bold As Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
        ' Regular 8-point font for all body text, headings and references.
        Dim police_8 As New System.Drawing.Font("Arial", 8)
        ' Row height comes from the 8-point font measured on the printer's Graphics, so spacing
        ' follows that Graphics object's units. For example, if it measures 12.8 units, row 11
        ' ("Epure.") lands at y0 + 140.8 and row 57, the last line, at y0 + 729.6.
        Dim intervalleLignes As Single = police_8.GetHeight(printaire)
        ' Black brush for paragraph text.
        Dim stylo_noir As SolidBrush = New SolidBrush(System.Drawing.Color.Black)
        ' Blue brush for the title, section headings such as "Epure." and "Matériel.", inline
        ' references and the closing instruction on row 57.
        Dim stylo_bleu As SolidBrush = New SolidBrush(System.Drawing.Color.Blue)

        '       ================================================================================
        '       ================================================================================
        '                               AFFICHAGE DES TEXTES
        '       ================================================================================
        '       ================================================================================
        '       Ligne 1
        '       -------
        texte = "Conseils de construction: dessin, gravure, et mise en place."
        '       Centrer le page Titre
        '       ---------------------
        printaire.DrawString(texte, police_10_Bold, stylo_bleu, x0 + 98, y0, New StringFormat())

        '       Ligne 4
        '       -------
        texte = "1__Visiter les sites internet sur les cadrans solaires avant d'entreprendre le projet."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 3 * intervalleLignes, New StringFormat())

        '       Ligne 5
        '       -------
        texte = "2__Cadran solaire se limitant aux droites des heures, demi-heures, et quarts d'heures: la construction est très simple, le cadran"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 4 * intervalleLignes, New StringFormat())

        '       Ligne 6
        '       -------
        texte = "peut être de grande dimension, situé à n'importe quelle hauteur et peint directement sur la façade. Voir les revues Cadran-Info"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 5 * intervalleLignes, New StringFormat())

        '       Ligne 7
        '       -------
        texte = "N°12, N°15, N°16, N°20 pour réaliser un poncif et les différentes techniques de peinture. Ces revues sont téléchargeables"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 6 * intervalleLignes, New StringFormat())

        '       Ligne 8
        '       -------
        texte = "gratuitement sur le site de la CCS:"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 7 * intervalleLignes, New StringFormat())

        '       Ligne 9
        '       -------
        texte = "https//ccs.saf-astronomie;fr/cadran-info/"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_bleu, x0 + 180, y0 + 7 * intervalleLignes, New StringFormat())

        '       Ligne 10
        '       --------
        texte = "3__Cadran solaire avec un maximum de précision: le cadran sera gravé sur un marbre fixé à faible hauteur pour faciliter la lecture,"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 8 * intervalleLignes, New StringFormat())

        '       Ligne 11
        '       --------
        texte = "les côtés seront inférieurs à 2 mètre, Le dessin et la gravure se feront sur un établi à l'horizontale."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 9 * intervalleLignes, New StringFormat())

        '       Ligne 13
        '       --------
        texte = "Epure."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_bleu, x0, y0 + 11 * intervalleLignes, New StringFormat())

        '       Ligne 14
        '       --------
        texte = "Toujours dessiner une épure sur calque ou sur film polyester à l'échelle 1/1 ou 1/2 et disposer les écritures et l'ornementation"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 12 * intervalleLignes, New StringFormat())

        '       Ligne 15
        '       --------
        texte = "pour obtenir un bel équilibre dans la composition. Si on dispose d'un logiciel de dessin comme Autocad, entrer manuellement les"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 13 * intervalleLignes, New StringFormat())

        '       Ligne 16
        '       --------
        texte = "valeurs calculées par le programme, faire l'habillage complet, puis imprimer l'épure à l'échelle 1/1 sur table traçante."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 14 * intervalleLignes, New StringFormat())

        '       Ligne 17
        '       --------
        texte = "Ecritures."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_bleu, x0, y0 + 16 * intervalleLignes, New StringFormat())

        '       Ligne 18
        '       --------
        texte = "Utiliser <Word> ou un autre traitement de texte, choisir la fonte et sa hauteur, imprimer les mots à l'échelle 1/1 et découper les"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 17 * intervalleLignes, New StringFormat())

        '       Ligne 19
        '       --------
        texte = "lettres au cutter pour faire un pochoir. Transférer le texte sur le cadran avec une pointe à graver."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 18 * intervalleLignes, New StringFormat())

        '       Ligne 21
        '       --------
        texte = "Matériel."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_bleu, x0, y0 + 20 * intervalleLignes, New StringFormat())

        '       Ligne 22
        '       --------
        texte = "Un crayon, un compas, une pointe à graver, une équerre et une règle de mécanicien d'une longueur de 1 mètre. Faire découper un"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 21 * intervalleLignes, New StringFormat())

        '       Ligne 23
        '       --------
        texte = "marbre à la bonne dimension chez un marbrier façonnier et faire doucir la surface qui recevra le dessin. Récuperer plusieurs"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 22 * intervalleLignes, New StringFormat())

        '       Ligne 24
        '       --------
        texte = "chutes pour les essais de gravure et de peinture. Choisir un marbre pas trop tendre et de belle couleur. Eviter le marbre de"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 23 * intervalleLignes, New StringFormat())

        '       Ligne 25
        '       --------
        texte = "Carrare, trop blanc et gênant pour la lecture en plein soleil et qui se déforme avec les intempéries. L'ardoise est un support"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 24 * intervalleLignes, New StringFormat())

        '       Ligne 26
        '       --------
        texte = "idéal, facile à graver et à percer. Le style et ses équerres de fixations seront en inox et réalisés par un atelier de mécanique"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 25 * intervalleLignes, New StringFormat())

        '       Ligne 27
        '       --------
        texte = "aux dimensions et à la précision données par le calcul. La visserie sera aussi en inox et le diamètre de tous les perçages, marbre"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 26 * intervalleLignes, New StringFormat())

        '       Ligne 28
        '       --------
        texte = "compris, doivent être plus grand d'un 1/2 millimètre que le diamètre des boulons pour permettre les derniers ajustements. Eviter"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 27 * intervalleLignes, New StringFormat())

        '       Ligne 29
        '       --------
        texte = "les peintures à base d'huile qui vont tacher le marbre en profondeur, choisir les peintures pour monuments funéraires. La feuille"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 28 * intervalleLignes, New StringFormat())

        '       Ligne 30
        '       --------
        texte = "d'or est très bien pour l'ardoise."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 29 * intervalleLignes, New StringFormat())

        '       Ligne 32
        '       --------
        texte = "Gravure."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_bleu, x0, y0 + 31 * intervalleLignes, New StringFormat())

        '       Ligne 33
        '       --------
        texte = "Avec un peu d'entrainement il est facile de graver le marbre avec de petites meules diamantées en prenant quelques précautions"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 32 * intervalleLignes, New StringFormat())

        '       Ligne 34
        '       --------
        texte = "car les outils de gravure font beaucoup de fines poussières dangereuses à respirer. Avec une éponge, faire une flaque sur la zone"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 33 * intervalleLignes, New StringFormat())

        '       Ligne 35
        '       --------
        texte = "à graver pour que la poussière se diffuse dans l'eau. Quand la flaque est saturée, éponger la flaque et recommencer l'opération."
        '       Avancer d'une ligne
        '       --------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 34 * intervalleLignes, New StringFormat())

        '       Ligne 36
        '       ---------
        texte = "Pour le marériel de gravure, rechercher sur internet < Moteur Movix Moviluty > et voir la documentation pour flexible, porte-outils,"
        '       Avancer d'une ligne
        '       --------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 35 * intervalleLignes, New StringFormat())

        '       Ligne 37
        '       ---------
        texte = "série de petites meules diamantées, mini fraises HSS, etc. Voir également le site internet pour marbriers-sculpteurs-graveurs"
        '       Avancer d'une ligne
        '       --------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 36 * intervalleLignes, New StringFormat())

        '       Ligne 38
        '       ---------
        texte = "< https//www.joseph.paris >"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_bleu, x0, y0 + 37 * intervalleLignes, New StringFormat())
        ' This text shares row 37 with the blue bracketed reference just drawn; it is a separate
        ' DrawString call so it can be printed in black.
        texte = "outillage,dorure et peinture sur marbre."
        ' The x offset of 140 is fixed by hand to start after the blue text. If that text or its
        ' font changes, this offset must be adjusted by hand, or the two pieces will overlap or
        ' leave a gap.
        printaire.DrawString(texte, police_8, stylo_noir, x0 + 140, y0 + 37 * intervalleLignes, New StringFormat())

        '       Ligne 39
        '       ---------
        texte = "Mise en place et réglages définitifs du cadran."
        ' The last section heading sits on row 39 and leaves row 38 blank. The rows after it run
        ' without gaps through row 57, so any lines added here push the bottom of the text closer
        ' to the lower margin.
        printaire.DrawString(texte, police_8, stylo_bleu, x0, y0 + 39 * intervalleLignes, New StringFormat())

        '       Ligne 40
        '       --------
        texte = "1__Dans le cas d'un cadran normal, faire 2 gravures fines, longues de 1cm et parallèles à 10cm de la MERIDIENNE sur le bord"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 40 * intervalleLignes, New StringFormat())

        '       Ligne 41
        '       --------
        texte = "inférieur et sur le bord supérieur du cadran et du côté opposé à la direction du style triangulaire."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 41 * intervalleLignes, New StringFormat())

        '       Ligne 42
        '       --------
        texte = "2__Dans le cas d'un cadran à centre inaccessible, choisir le bord gauche ou le bord droit du cadre pour décaler la parallèle."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 42 * intervalleLignes, New StringFormat())

        '       Ligne 43
        '       --------
        texte = "Avant la fixation définitive, le cadran doit pouvoir jouer dans ses supports pour permettre les petits ajustements. Prévoir un"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 43 * intervalleLignes, New StringFormat())

        '       Ligne 44
        '       --------
        texte = "jeu d'un centimètre entre le cadran et le mur et de 2 à 3mm en hauteur. Découper une feuille de contreplaqué (ep. = 2mm) aux"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 44 * intervalleLignes, New StringFormat())

        '       Ligne 45
        '       --------
        texte = "dimensions du cadran + 3mm en hauteur. Sceller 2 supports parfaitement à l'horizontale avec un niveau de maçon. Après séchage,"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 45 * intervalleLignes, New StringFormat())

        '       Ligne 46
        '       --------
        texte = "poser le contreplaqué sur ces 2 supports et sceller le 3me support de retenue en partie haute."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 46 * intervalleLignes, New StringFormat())

        '       Ligne 47
        '       --------
        texte = "Ensuite il est plus précis d'utiliser un fil à plomb de fabrication personnelle plutôt qu'un niveau de maçon et on choisira un"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 47 * intervalleLignes, New StringFormat())

        '       Ligne 48
        '       --------
        texte = "jour sans vent pour se caler sur la parallèle à la MERIDIENNE. Le fil à plomb sera réalisé avec du fil de pêche en nylon et un"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 48 * intervalleLignes, New StringFormat())

        '       Ligne 49
        '       --------
        texte = "poids assez lourd pour mettre le fil en tension. Faire passer le fil à plomb sur la gravure du bord supérieur (voir plus haut)"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 49 * intervalleLignes, New StringFormat())

        '       Ligne 50
        '       --------
        texte = "et le fixer avec un serre-joint."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 50 * intervalleLignes, New StringFormat())

        '       Ligne 51
        '       --------
        texte = "1er réglage: basculer le cadran pour faire coïncider le fil à plomb avec la gravure inférieure puis caler sur un des supports.  "
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 51 * intervalleLignes, New StringFormat())

        '       Ligne 52
        '       --------
        texte = "2me réglage: incliner le cadran jusqu'à effleurer le fil avec la surface de la table et caler sur le 3me support."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 52 * intervalleLignes, New StringFormat())

        '       Ligne 53
        '       --------
        texte = "3me réglage: avec une montre bien réglée, faire coïncider [ l'heure lue sur le cadran plus la valeur temps de la longitude plus"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 53 * intervalleLignes, New StringFormat())

        '       Ligne 54
        '       --------
        texte = "la correction de l'équation du temps pour le date de la mise en place ] avec [ l'heure de la montre ]. Modifier l'orientation autour"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 54 * intervalleLignes, New StringFormat())

        '       Ligne 55
        '       --------
        texte = "d'un axe vertical en poussant ou tirant sur un des côtés. Pour régler une montre, faire [ Utilitaires --> Horloge ] ou utiliser le"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 55 * intervalleLignes, New StringFormat())

        '       Ligne 56
        '       --------
        texte = "site internet:"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_noir, x0, y0 + 56 * intervalleLignes, New StringFormat())

        '       Ligne 57
        '       --------
        texte = "time.is"
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_bleu, x0 + 66, y0 + 56 * intervalleLignes, New StringFormat())

        '       Ligne 58
        '       --------
        texte = "Reprendre ces 3 réglages tant que la perfection n'est pas atteinte puis fixer définitivent le cadran."
        '       Avancer d'une ligne
        '       -------------------
        printaire.DrawString(texte, police_8, stylo_bleu, x0, y0 + 57 * intervalleLignes, New StringFormat())

    End Sub

End Class
