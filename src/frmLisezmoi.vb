' Shows a help window for the sundial program and, on request, prints its content as a two-page
' user guide in French. The print button first asks the user to pick a printer. It then builds two
' separate PrintDocument jobs in turn, each using the chosen printer settings, portrait
' orientation and monochrome output. Each job is wired to one PrintPage handler: the first draws
' the usage notes (data entry, results, protractor definition, layout steps and remarks), and the
' second draws a worked demo and a quick A4 drawing walkthrough. Both handlers place every text
' line at the page's top-left margin plus a row index times the height of the 8-point font, so the
' whole layout lives in those fixed offsets.
Imports System.Drawing.Printing
Imports System.Windows.Forms.Form
Public Class frmLisezmoi
    ''' <summary>
    ''' Runs when the form first loads and centres the window over its parent form before the user
    ''' sees it.
    ''' </summary>
    Private Sub frmLisezmoi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CenterToParent()
    End Sub

    ''' <summary>
    ''' Closes whichever form is active at the moment of the click rather than referring to this
    ''' instance directly; because the click comes from this window's own button, that is normally
    ''' this help window.
    ''' </summary>
    Private Sub cmdQuitter_Click(sender As Object, e As EventArgs) Handles cmdQuitter.Click
        ActiveForm.Close()
    End Sub

    ''' <summary>
    ''' Prints the guide as two print jobs of one page each. The user picks the printer once, and
    ''' both jobs reuse that choice; cancelling the dialog prints nothing.
    ''' </summary>
    Private Sub cmdImprimer_Click(sender As Object, e As EventArgs) Handles cmdImprimer.Click

        ' Declared once and reassigned for the second page. Each assignment is a brand new
        ' document with its own PrintPage handler, so the two handlers never fire on the same
        ' document.
        Dim myPrintDoc As PrintDocument
        ' Converts 100 tenths of a millimetre (10 mm) into display units of hundredths of an inch:
        ' 10 mm is about 0.3937 inch, so x2 receives 39.
        Dim x2 As Integer = PrinterUnitConvert.Convert(100, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.Display)

        ' The extended dialog style has to be set before ShowDialog is called for it to apply to
        ' this showing.
        pdlImprim.UseEXDialog = True
        ' Any result other than OK, such as Cancel or closing the dialog, leaves here before any
        ' document is created.
        If pdlImprim.ShowDialog() <> DialogResult.OK Then Exit Sub ' imprimante

        ' One Try covers both jobs: if the first Print throws, the second page is never sent and
        ' the user sees only the exception message.
        Try
            '1ère page ________________________________________________________________________
            myPrintDoc = New PrintDocument
            With myPrintDoc
                ' Copies the dialog's printer choice into the document; without this the job would
                ' go to the system's default printer instead of the one the user picked.
                .PrinterSettings = pdlImprim.PrinterSettings
                ' Portrait is forced here whatever orientation was chosen in the dialog, because
                ' the handlers' fixed offsets and row counts are laid out for a tall page.
                .DefaultPageSettings.Landscape = False ' True=Paysage;  False=Portrait
                ' Requests black and white output even though the handlers draw with a blue brush,
                ' so on a printer that honours this setting the blue headings come out without
                ' colour.
                .DefaultPageSettings.Color = False  ' True = réglage couleur de l'imprimante;  False = force le noir et blanc
                ' The handler draws exactly one page and never sets HasMorePages, which stays
                ' False, so this job ends after a single PrintPage call.
                AddHandler .PrintPage, AddressOf pd_ImprimeLaPage1
                ' Print raises PrintPage during this call and returns once the page has been
                ' handed to the spooler; only then is the second document built.
                .Print()
            End With
            '2ème page ________________________________________________________________________
            myPrintDoc = New PrintDocument
            With myPrintDoc
                .PrinterSettings = pdlImprim.PrinterSettings
                .DefaultPageSettings.Landscape = False
                .DefaultPageSettings.Color = False
                ' Same settings as the first job, but wired to the second page's handler; because
                ' it is a separate PrintDocument, it is spooled as a second job.
                AddHandler .PrintPage, AddressOf pd_ImprimeLaPage2
                .Print()
            End With

        Catch ex As Exception
            ' Any failure in either job ends up here as a plain message box, including exceptions
            ' thrown from inside a PrintPage handler, and nothing is retried.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Draws the first page, the usage instructions. Coordinates are in the printer Graphics'
    ''' default page unit, hundredths of an inch, which is the same unit MarginBounds uses. Each
    ''' line is drawn at topMrg plus its row times fontHeight, and skipped row numbers leave blank
    ''' lines between sections.
    ''' </summary>
    Private Sub pd_ImprimeLaPage1(sender As Object, ev As PrintPageEventArgs)

        Dim gr As Graphics = ev.Graphics
        ' MarginBounds is the page minus its margins; with the default one-inch margins, leftMrg
        ' and topMrg are both 100, one inch in from the paper edge.
        Dim leftMrg As Single = ev.MarginBounds.Left
        Dim topMrg As Single = ev.MarginBounds.Top
        Dim str As String = Nothing

        '__Object font___________________________________________________
        Dim fntDosisNormal10B As New Font("Arial", 10, FontStyle.Bold)
        ' Three fonts are used: 10-point bold for the page title, 8-point bold for section
        ' headings and 8-point regular for body text.
        Dim fntDosisNormal8B As New Font("Arial", 8, FontStyle.Bold)
        Dim fntDosisNormal8 As New Font("Arial", 8)

        ' The row step comes from the regular 8-point font, measured in this Graphics' page units,
        ' and bold lines use the same step. Eight points is 8/72 inch and Arial's line spacing is
        ' a little more, about 13 hundredths of an inch, so row 10 lands roughly 1.3 inch below
        ' topMrg.
        Dim fontHeight As Single = fntDosisNormal8.GetHeight(gr)
        ' Black is used for body text, and blue for section headings and the notes that should
        ' stand out.
        Dim fb1 As New SolidBrush(Color.Black)
        Dim fb2 As New SolidBrush(Color.Blue)

        str = "UTILISATION DU PROGRAMME"
        ' The title's offset of 197 hundredths of an inch is fixed and not computed from the
        ' string width, so changing the title text does not re-centre it.
        gr.DrawString(str, fntDosisNormal10B, fb1, leftMrg + 197, topMrg, New StringFormat)

        str = "Ce programme calcule un cadran solaire en coordonnées polaires pour un report rapide et précis avec un rapporteur."
        ' Text starts at row 3, leaving two blank rows under the title. Each DrawString is given
        ' only a point, not a layout rectangle, so nothing wraps: every long sentence has to be
        ' split into separate strings by hand, one per row.
        gr.DrawString(str, fntDosisNormal8B, fb2, leftMrg, topMrg + 3 * fontHeight, New StringFormat)

        str = "Saisie des données."
        gr.DrawString(str, fntDosisNormal8B, fb2, leftMrg, topMrg + 5 * fontHeight, New StringFormat)

        str = "1__Dans le menu  'Options'  de GOOGLE EARTH, choisir:  degrés, minutes, secondes, puis récupérer la latitude et la longitude"
        ' Numbered items start at leftMrg; their continuation lines are shifted 20 units (0.2
        ' inch) to the right so they read as a hanging indent.
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 6 * fontHeight, New StringFormat)
        str = "du cadran solaire en bas à droite de l'image."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 7 * fontHeight, New StringFormat)

        str = "2__Renseigner les zones de textes en vert avec les éléments du cadran et sans signe algébrique. Les zones en vert foncé sont"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 8 * fontHeight, New StringFormat)
        str = "obligatoires, les zones en vert clair sont facultatives et prennent la valeur ' 0 ' si la zone est vide."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 9 * fontHeight, New StringFormat)
        str = "L'unité dans le programme est le mètre."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 10 * fontHeight, New StringFormat)

        str = "3__Cliquer sur les zones rouges pour changer l'hémisphère, la longitude, la déclinaison ou le type d'angle. Les zones"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 11 * fontHeight, New StringFormat)
        str = "deviennent bleues avec les nouvelles indications et les valeurs (+) (-) s'inversent en interne dans le programme. Un nouveau"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 12 * fontHeight, New StringFormat)
        str = "clic revient à l'état précédent. Pour calculer la <Déclinaison>, voir dans <Utilitaires>."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 13 * fontHeight, New StringFormat)

        str = "4__Entrer la longueur du style:  l'unité est le mètre ( entrer 0.252 pour un style de 252mm. ),Pour la précision du dessin,"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 14 * fontHeight, New StringFormat)
        str = "les résultats du calcul sont affichés avec 4 décimales, c'est à dire le 1/10 de millimètre. Un dessinateur cartographe travaille"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 15 * fontHeight, New StringFormat)
        str = "au 1/10 de millimètre."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 16 * fontHeight, New StringFormat)

        str = "5__Valeur pour le report des tangentes: de 10cm. à 1m. selon les dimensions du cadran. _ (entrer 0.31 pour 31cm.)"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 17 * fontHeight, New StringFormat)

        str = "6__Option: Heure solaire locale__ Dans ce cas, l'heure lue sur le cadran doit être corrigée de l'équation du temps plus la"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 18 * fontHeight, New StringFormat)
        str = "correction de longitude pour avoir l'heure légale."
        ' This continuation uses a larger offset than the usual 20, as does the continuation of
        ' the Greenwich option two rows below, so each lines up under the text after its 'Option:'
        ' label rather than under the item number.
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 172, topMrg + 19 * fontHeight, New StringFormat)
        str = "Option: Heure solaire de Greenwich__à utiliser lorsque le décalage horaire est important. Dans ce cas, l'heure doit être"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 20 * fontHeight, New StringFormat)
        str = "corrigée de l'équation du temps seulement."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 211, topMrg + 21 * fontHeight, New StringFormat)

        str = "      Un graphique de correction de l'EQUATION du TEMPS doit toujours figurer sur un cadran solaire de précision et il faut"
        ' The leading spaces in the string act as the paragraph's first-line indent, since
        ' DrawString has no indent setting of its own here.
        gr.DrawString(str, fntDosisNormal8, fb2, leftMrg, topMrg + 22 * fontHeight, New StringFormat)
        str = "commencer par lire la correction de l'heure avant de lire l'heure."
        gr.DrawString(str, fntDosisNormal8, fb2, leftMrg, topMrg + 23 * fontHeight, New StringFormat)

        str = "Résultats du calcul."
        ' Section headings use the bold font in blue and are preceded by an empty row (24 here)
        ' that separates them from the previous block.
        gr.DrawString(str, fntDosisNormal8B, fb2, leftMrg, topMrg + 25 * fontHeight, New StringFormat)

        str = "      Le tableau affiche les lignes horaires calculées toutes les 5 minutes dans les limites d'éclairement de la table. On retiendra"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 26 * fontHeight, New StringFormat)
        str = "pour l'impression, les colonnes qui affichent : ¨Heure¨, ¨Angle de position¨, ¨Report¨, ¨V¨ ou ¨H¨, et l'intersection des"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 27 * fontHeight, New StringFormat)
        str = "7 courbes d'égales déclinaisons (l'origine des valeurs étant le CENTRE du CADRAN (C), voir la définition ci-dessous)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 28 * fontHeight, New StringFormat)

        str = "      En cours de calcul, les opérations permises et les commandes sont activées ou désactivées en fonction des options choisies,"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 29 * fontHeight, New StringFormat)
        str = "de l'orientation du cadran et de ses coordonnées géographiques. Les entrées sont modifables, un clic sur la zone de texte efface"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 30 * fontHeight, New StringFormat)
        str = "la valeur précédente et tous les calculs pour forcer la relance du calcul avec les nouveaux paramètres. Un message d'erreur est"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 31 * fontHeight, New StringFormat)
        str = "renvoyé dans le cas d'entrées hors limites, de même qu'un message d'information prévient les situations particulières."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 32 * fontHeight, New StringFormat)

        str = "Définition du rapporteur."
        gr.DrawString(str, fntDosisNormal8B, fb2, leftMrg, topMrg + 34 * fontHeight, New StringFormat)

        str = "      Le rapporteur est de forme carrée. Le CENTRE du RAPPORTEUR est le CENTRE du CADRAN (C). L'origine 0° ou 0 Gr."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 35 * fontHeight, New StringFormat)
        str = "des angles de position est le zénith. Sur les côtés horizontaux ¨H¨ on reporte les tangentes des angles de position et sur"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 36 * fontHeight, New StringFormat)
        str = "les cotés verticaux ¨V¨ on reporte les cotangentes des angles de position."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 37 * fontHeight, New StringFormat)

        str = "Informations importantes pour dessiner le rapporteur et le cadran."
        gr.DrawString(str, fntDosisNormal8B, fb2, leftMrg, topMrg + 39 * fontHeight, New StringFormat)

        str = "      Le point d'implantation du style polaire  ¨C¨, point de Convergence des lignes horaires est appelé CENTRE du CADRAN."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 40 * fontHeight, New StringFormat)
        str = "Ce point est l'origine des coordonnées polaires et CENTRE du RAPPORTEUR."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 41 * fontHeight, New StringFormat)
        str = "1__Par le point ¨C¨, tracer une droite verticale ( la méridienne ) qui sera la référence 0° /  0 Gr. au zénith pour l'angle de"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 42 * fontHeight, New StringFormat)
        str = "position et l'origine 0.oooo m.  pour le report des tangentes."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 43 * fontHeight, New StringFormat)

        str = "2__Par le point ¨C¨, tracer une droite horizontale qui aura pour référence 90° / 100 Gr. ou 270° / 300 Gr. pour l'angle de position"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 44 * fontHeight, New StringFormat)
        str = "et 0.oooo m. pour le report des cotangentes. Dans chaque cadran (++) (+-) (--) (-+), ces droites forment les 2 côtés de"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 45 * fontHeight, New StringFormat)
        str = "4 carrés dont la longueur du côté (Valeur pour le report des tangentes.) est fixée en fonction des dimensions du cadran"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 46 * fontHeight, New StringFormat)
        str = "solaire. En règle générale, il y a 2 carrés possibles sur un cadran solaire, 3 lorsqu'il y a 2 plages horaires et 4 quand"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 47 * fontHeight, New StringFormat)
        str = "le cadran est septentrional ou austral."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 48 * fontHeight, New StringFormat)

        str = "3__A partir de ¨C¨, et de chaque côté de la méridienne ou de la droite horizontale, dessiner les carrés avec précision en les"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 49 * fontHeight, New StringFormat)
        str = "vérifiant par les diagonales. Sur les côtés opposés à la méridienne, reporter la valeur des (+)(-) ¨Report¨ cotangente"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 50 * fontHeight, New StringFormat)
        str = "marquée ¨V¨ pour vertical, avec l'origine 0.oooo sur la droite horizontale passant par ¨C¨. Sur les côtés opposés à la droite"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 51 * fontHeight, New StringFormat)
        str = "horizontale, reporter la valeur des (+)(-) ¨Report¨ tangente marquée ¨H¨ pour horizontal, avec l'origine 0.oooo sur la méridienne."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 52 * fontHeight, New StringFormat)
        str = "4__Utiliser l'angle de position pour situer correctement les directions et reporter les valeurs ¨Report¨."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 53 * fontHeight, New StringFormat)

        str = "Epures."
        gr.DrawString(str, fntDosisNormal8B, fb2, leftMrg, topMrg + 55 * fontHeight, New StringFormat)

        str = "      Les épures sont faites pour aider l'utilisateur à mettre en place le dessin sur la table du cadran et lui éviter de commettre"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 56 * fontHeight, New StringFormat)
        str = "des fautes de report. Toutes les épures sont imprimables avec blanc/noir inversé automatiquement."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 57 * fontHeight, New StringFormat)

        '__NB________________________________________________________________________________
        str = "NB:"
        ' The 'NB:' label and the first remark share row 59: the label sits at leftMrg and the
        ' remark is shifted 20 units right, so the remark list starts on the heading's own row.
        gr.DrawString(str, fntDosisNormal8B, fb2, leftMrg, topMrg + 59 * fontHeight, New StringFormat)
        str = "__En fonction des calculs autorisés, les boutons de commandes sont actifs ou inactifs."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 59 * fontHeight, New StringFormat)
        str = "__Les entrées sont toujours vérifiées avant de lancer le calcul."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 60 * fontHeight, New StringFormat)
        str = "__En cas de données incorrectes, il y a un message d'avertissement pour faire la correction."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 61 * fontHeight, New StringFormat)
        str = "__Quand on entre des données, valider avec la touche ¨ENTRER¨. La valeur est vérifiée et le focus passe automatiquement"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 62 * fontHeight, New StringFormat)
        str = "sur la zone de texte suivante."
        ' Continuation lines inside the NB list are indented 34 rather than 20, which carries them
        ' past the leading underscores of their item.
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 34, topMrg + 63 * fontHeight, New StringFormat)
        str = "__Dans les entrées de valeurs numériques avec décimales, le séparateur des décimales doit toujours être un point,"
        ' The decimal-point warning and its continuation are drawn with the blue brush so they
        ' stand out from the black remarks around them.
        gr.DrawString(str, fntDosisNormal8, fb2, leftMrg + 20, topMrg + 64 * fontHeight, New StringFormat)
        str = "une virgule retournera des calculs faux."
        gr.DrawString(str, fntDosisNormal8, fb2, leftMrg + 34, topMrg + 65 * fontHeight, New StringFormat)
        str = "__L'obliquité de l'écliptique est calculée pour l'année en cours. La déclinaison du soleil et l'équation du temps sont"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 66 * fontHeight, New StringFormat)
        str = "calculées pour MIDI (TU) de l'année en cours."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 34, topMrg + 67 * fontHeight, New StringFormat)
        '_____________________________________________________________________________________
        str = "                                   1er calcul pour une prise en main du programme sur la page suivante."
        ' Row 71 is the last on the page. Rows are placed by index only and never compared with
        ' MarginBounds.Bottom, so any line added after this one must still fit on the sheet at
        ' this font height. The leading spaces push the text toward the middle of the line.
        gr.DrawString(str, fntDosisNormal8B, fb2, leftMrg, topMrg + 71 * fontHeight, New StringFormat)

    End Sub

    ''' <summary>
    ''' Draws the second page: a demo with sample inputs and menu steps, then a short walkthrough
    ''' for drawing a small dial on an A4 sheet. It follows the first page's scheme, with its own
    ''' fonts, brushes and row indices starting again at the top margin.
    ''' </summary>
    Private Sub pd_ImprimeLaPage2(sender As Object, ev As PrintPageEventArgs)

        Dim gr As Graphics = ev.Graphics
        Dim leftMrg As Single = ev.MarginBounds.Left
        Dim topMrg As Single = ev.MarginBounds.Top
        Dim str As String = Nothing

        '__Object font___________________________________________________
        Dim fntDosisNormal10B As New Font("Arial", 10, FontStyle.Bold)
        Dim fntDosisNormal8B As New Font("Arial", 8, FontStyle.Bold)
        Dim fntDosisNormal8 As New Font("Arial", 8)

        ' Measured again here because each PrintPage call receives its own Graphics, so the value
        ' from the first page is not available to this handler.
        Dim fontHeight As Single = fntDosisNormal8.GetHeight(gr)
        Dim fb1 As New SolidBrush(Color.Black)
        Dim fb2 As New SolidBrush(Color.Blue)

        str = "DEMO"
        ' The shorter title gets a larger fixed offset (257) than the first page's title (197);
        ' neither offset is measured from the text.
        gr.DrawString(str, fntDosisNormal10B, fb1, leftMrg + 257, topMrg, New StringFormat)

        str = "1)__Latitude:         46  57  46  Nord"
        ' Step numbers are part of the text. Several rows share one step number, and rows 8, 10,
        ' 13, 20 and 26 are skipped to separate the step groups.
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 3 * fontHeight, New StringFormat)
        str = "1)__Longitude:        3  36  19  Est"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 4 * fontHeight, New StringFormat)
        str = "1)__Déclinaison:   35  58  07  Ouest"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 5 * fontHeight, New StringFormat)
        ' Sample values are in metres and use a decimal point, matching the first page's warning
        ' that a comma gives wrong results.
        str = "1)__Longueur du style:  0.5417 (avec point décimal)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 6 * fontHeight, New StringFormat)
        str = "1)__Valeur pour le report des tangentes;  0.4000 (avec point décimal)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 7 * fontHeight, New StringFormat)
        str = "2)__Exécuter les différents calculs, puis cliquer sur:  -Epure-."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 9 * fontHeight, New StringFormat)
        str = "3)__Cliquer sur:  Le cadran > Dessiner les données brutes, > etc."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 11 * fontHeight, New StringFormat)
        str = "3)__Cliquer sur:  La table du cadran > Paramètrer la table du cadran."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 12 * fontHeight, New StringFormat)
        str = "4)__Sur la fenêtre   -Paramètrer la table du cadran-,   cliquer sur:  l'option -Choisir la référence > Centre (C)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 14 * fontHeight, New StringFormat)
        str = "4)__Largeur de la table:    2.20 (avec point décimal)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 15 * fontHeight, New StringFormat)
        str = "4)__Hauteur de la table:   1.65 (avec point décimal)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 16 * fontHeight, New StringFormat)
        str = "4)__Distance du CENTRE au bord GAUCHE de la table:   1.23 (avec point décimal)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 17 * fontHeight, New StringFormat)
        str = "4)__Distance du CENTRE au bord HAUT de la table:         0.02 (avec point décimal)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 18 * fontHeight, New StringFormat)
        str = "4)__Cliquer sur:  Calculer > Fermer."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 19 * fontHeight, New StringFormat)
        str = "5)__Cliquer sur:  La table du cadran > Dessiner la table."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 21 * fontHeight, New StringFormat)
        str = "5)__Cliquer sur:  La table du cadran > Focus sur la table."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 22 * fontHeight, New StringFormat)
        str = "5)__Si d'autres types d'heures sont calculés les menus sont activés. Afficher les épures et appuyer sur la barre d'espace pour"
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 23 * fontHeight, New StringFormat)
        str = "parcourir les épures en boucle."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg + 20, topMrg + 24 * fontHeight, New StringFormat)
        str = "5)__Cliquer sur:  Fichiers > Fermer le dessin ou > Imprimer l'épure."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 25 * fontHeight, New StringFormat)
        str = "6)__Relancer la procédure avec > Angle de position en Grades."
        ' Both step 6 lines are blue, marking them as a second run of the demo with different
        ' options.
        gr.DrawString(str, fntDosisNormal8, fb2, leftMrg, topMrg + 27 * fontHeight, New StringFormat)
        str = "6)__                     et                    > Options: Heure solaire de Greenwich."
        gr.DrawString(str, fntDosisNormal8, fb2, leftMrg, topMrg + 28 * fontHeight, New StringFormat)
        '_______________________________________________________________________________________
        str = "DESSINER"
        ' The second part's header sits at row 31, after two blank rows, at a fixed offset of 250
        ' units.
        gr.DrawString(str, fntDosisNormal8B, fb1, leftMrg + 250, topMrg + 31 * fontHeight, New StringFormat)
        str = "Calculer et dessiner rapidement un cadran sur une feuille d'imprimante au format A4."
        gr.DrawString(str, fntDosisNormal8, fb2, leftMrg, topMrg + 34 * fontHeight, New StringFormat)
        str = "1)__Revenir sur la feuille de calcul, conserver les valeurs latitude, longitude et déclinaison et modifier les entrées suivantes."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 35 * fontHeight, New StringFormat)
        ' The style length drops from the demo's 0.5417 to 0.054, and the tangent value below it
        ' from 0.4000 to 0.120, so the dial fits on a printer sheet.
        str = "1)__Longueur du style:  0.054 (avec point décimal)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 36 * fontHeight, New StringFormat)
        str = "1)__Valeur pour le report des tangentes:  0.120 (avec point décimal)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 37 * fontHeight, New StringFormat)
        str = "1)__Calculer les lignes horaires et les courbes de déclinaison."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 38 * fontHeight, New StringFormat)
        str = "1)__Imprimer le tableau."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 39 * fontHeight, New StringFormat)
        str = "2)__Cliquer sur -Paramètrer la table du cadran-."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 41 * fontHeight, New StringFormat)
        str = "2)__Sur la fenêtre  -Paramètrer la table du cadran-, cliquer sur:  l'option -Choisir la référence > Centre (C)-."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 42 * fontHeight, New StringFormat)
        ' The table size, 0.297 by 0.21, is the A4 sheet of 297 by 210 mm expressed in metres, the
        ' program's unit.
        str = "2)__Largeur de la table:    0.297 (avec point décimal)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 43 * fontHeight, New StringFormat)
        str = "2)__Hauteur de la table:   0.21 (avec point décimal)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 44 * fontHeight, New StringFormat)
        str = "2)__Distance du CENTRE au bord GAUCHE de la table:   0.135 (avec point décimal)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 45 * fontHeight, New StringFormat)
        str = "2)__Distance du CENTRE au bord HAUT de la table:         0.005 (avec point décimal)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 46 * fontHeight, New StringFormat)
        str = "2)__Cliquer sur:  -Calculer > Fermer-."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 47 * fontHeight, New StringFormat)
        str = "3)__Sur la fenêtre principale, cliquer sur:  -Epure-."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 49 * fontHeight, New StringFormat)
        str = "4)__Cliquer sur:  -Le cadran > Dessiner les données brutes-."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 51 * fontHeight, New StringFormat)
        str = "4)__Cliquer sur:                    > Dessiner le rapporteur."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 52 * fontHeight, New StringFormat)
        str = "4)__Cliquer sur:                    > Dessiner la méridienne."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 53 * fontHeight, New StringFormat)
        str = "4)__Cliquer sur:                    > Remplacer les cercles par les courbes de déclinaisons."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 54 * fontHeight, New StringFormat)
        str = "4)__Cliquer sur:  -La table du cadran > Dessiner la table-."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 55 * fontHeight, New StringFormat)
        str = "4)__Cliquer sur:                                  > Focus sur la table."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 56 * fontHeight, New StringFormat)
        str = "4)__Cliquer sur:  -Fichiers > Imprimer l'épure et > Fermer le dessin-."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 57 * fontHeight, New StringFormat)
        str = "4)__Vous pouvez revenir à chaque instant sur la fenêtre:  -Epures-."
        gr.DrawString(str, fntDosisNormal8, fb2, leftMrg, topMrg + 58 * fontHeight, New StringFormat)
        '_______________________________________________________________________
        str = "5)__Sur une feuille A4, fixer le centre du cadran. Par le point 'C', tracer la droite horizon et la droite méridienne."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 60 * fontHeight, New StringFormat)
        ' The diagonal quoted here follows from the square side entered above as the tangent
        ' value: 0.120 × √2 ≈ 0.1697.
        str = "5)__Dessiner les carrés (+-) et (--) du rapporteur en contrôlant la forme avec les diagonales (= 0.1697)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 61 * fontHeight, New StringFormat)
        str = "5)__Reporter les heures rondes (8h.9h,10h, etc.) sur les cotés du rapporteur avec la valeur de la colonne  -Report-."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 62 * fontHeight, New StringFormat)
        str = "5)__Tracer les lignes horaires."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 63 * fontHeight, New StringFormat)
        str = "5)__Sur chaqque droite horaire en partant du point 'C' origine 0.0000, reporter les intersections des courbes de déclinaisons."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 64 * fontHeight, New StringFormat)
        str = "5)__Tracer les courbes de déclinaison."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 65 * fontHeight, New StringFormat)
        str = "5)__Procéder de la même façon pour dessiner les autres type d'heures, la sous stylaire ou une courbe anniversaire (Bonus)."
        gr.DrawString(str, fntDosisNormal8, fb1, leftMrg, topMrg + 66 * fontHeight, New StringFormat)

        ' The closing notes are blue and fill rows 68 to 71, ending on the same last row as the
        ' first page.
        str = "Dans les BONUS, calculer et dessiner un cadran à heures sidérales ou un cadran pour les coordonnées horizontales du soleil."
        gr.DrawString(str, fntDosisNormal8, fb2, leftMrg, topMrg + 68 * fontHeight, New StringFormat)
        str = "Pour ces 2 types de cadrans, les calculs sont en coordonnées rectangulaires (voir les épures)."
        gr.DrawString(str, fntDosisNormal8, fb2, leftMrg, topMrg + 69 * fontHeight, New StringFormat)
        str = "Par défaut, les calculs sont faits avec une ombre limitée à 4 fois la longueur du style. Pour modifier cette limite (x3,x4,x5),"
        gr.DrawString(str, fntDosisNormal8, fb2, leftMrg, topMrg + 70 * fontHeight, New StringFormat)
        str = "sur la fenêtre principale, cliquer sur: -> Utilitaires -> Paramètrer la longueur de l'ombre."
        gr.DrawString(str, fntDosisNormal8, fb2, leftMrg, topMrg + 71 * fontHeight, New StringFormat)

    End Sub
End Class
