' Prints the third and last page of hour tables for the current dial, drawing text with GDI+ onto
' the page that the print event supplies. A header comes first, built from the place, latitude,
' longitude and declination fields of the parameter form and from the Greenwich flag. Three
' coordinate tables follow, read from the shared arrays HTempo, Module2.HBabylo and HItaliq. One
' running ordinate, YC, carries the vertical position from table to table, so each table starts
' below however many rows the one before it printed. NbPages is incremented and HasMorePages is
' never set, so the job ends after this page.
Imports System.Drawing.Printing 'ajouté pour PrintDocument

Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Print page handler in which every position is measured from the top-left of the margin box,
    ''' with vertical steps counted in the line height of the 8-point font, so changing that font
    ''' rescales the whole vertical layout.
    ''' </summary>
    Private Sub pd_imprimeHeuresAnciennes5(ByVal sender As Object, ByVal ev As PrintPageEventArgs)

        'Création des variables d'injection des données.
        '------------------------------------------------
        Dim Texte As String
        Dim Texte1 As String
        Dim Texte2 As String
        Dim Texte3 As String
        Dim I As Integer     'N° de la ligne de données.

        Dim G As System.Drawing.Graphics ' Initialisation du support de dessin
        G = ev.Graphics 'Elément de la biblitothèque .

        Dim YC As Single

        ' Pour la gestion des polices utilisés

        Dim Fn8 As New Font("Arial", 8) 'Police utilisée pour le texte courant.
        Dim Tb8 As New Font("Arial", 8, FontStyle.Bold) 'Police utilisée pour le texte courant en gras.

        Dim HFn8 As Single
        Dim Fn11 As New Font("Arial", 11) 'Police utilisée pour le titre.

        Dim Br = New SolidBrush(Color.Black) 'Gestion des couleurs (noir)
        Dim BrBleu = New SolidBrush(Color.Blue) 'Gestion des couleurs (bleu)

        'VARIABLE POUR AJUSTER LA PRÉSENTATION
        Dim sngLine As Single

        ' Déclaration des coordonnées de départ de l’impression
        Dim X0 As Single = ev.MarginBounds.Left
        Dim Y0 As Single = ev.MarginBounds.Top

        'Initialisation du texte
        Texte = Nothing

        'Initialisation de la hauteur des caractères Fn8:
        HFn8 = Fn8.GetHeight(G)

        'VARIABLE CALCULANT LE NOMBRE DE LIGNES À IMPRIMER PAR PAGE
        sngLine = ev.MarginBounds.Height / HFn8


        'Incrémentation du compteur NbPages + 1
        NbPages = NbPages + 1

        'Ecriture du titre de la page ..........................
        '.......................................................

        'Titre de la page.

        Texte = "Heures temporaires, babyloniques et italiques."
        G.DrawString(Texte, Fn11, Br, X0, Y0, New StringFormat)

        Texte = frmParamCadran.txtLieuDit.Text
        G.DrawString(Texte, Tb8, Br, X0, Y0 + 2 * HFn8, New StringFormat)

        ' Each angle is rebuilt from the degree, minute and second text boxes exactly as typed,
        ' followed by the hemisphere or side label, so no numeric check happens here.
        Texte1 = "Latitude: " + frmParamCadran.txtLatDeg.Text + "°" + frmParamCadran.txtLatMin.Text + "'" + frmParamCadran.txtLatSec.Text + "'' " + frmParamCadran.lblNordSud.Text
        Texte2 = "Longitude: " + frmParamCadran.txtLongDeg.Text + "°" + frmParamCadran.txtLongMin.Text + "'" + frmParamCadran.txtLongSec.Text + "'' " + frmParamCadran.lblEstOuest.Text
        Texte3 = "Déclinaison: " + frmParamCadran.txtDécliDeg.Text + "°" + frmParamCadran.txtDécliMin.Text + "'" + frmParamCadran.txtDécliSec.Text + "'' " + frmParamCadran.lblWE.Text


        Texte = Texte1 + "      " + Texte2 + "      " + Texte3
        G.DrawString(Texte, Fn8, Br, X0, Y0 + 3 * HFn8, New StringFormat)

        If flagGreenwich = False Then
            Texte1 = "Option: heure solaire locale."
        End If
        If flagGreenwich = True Then
            Texte1 = "Option: heure solaire de Greenwich."
        End If
        Texte = Texte1
        G.DrawString(Texte, Tb8, BrBleu, X0, Y0 + 4 * HFn8, New StringFormat)

        Texte = "( 3/3 ) Tableau pour dessiner les heures avec les coordonnées retangulaires."
        G.DrawString(Texte, Fn8, BrBleu, X0, Y0 + 5 * HFn8, New StringFormat)

        ' With local time the note fits on row 6, and with Greenwich time it takes rows 6 and 7.
        ' The tables start at row 9 in both cases, which leaves a gap of two lines or one line.
        If flagGreenwich = False Then
            Texte1 = "Ces 3 types d'heures et l'heure solaire locale doivent s'intersecter sur un même point de l'équinoxiale (vérification à faire)."
            Texte = Texte1
            G.DrawString(Texte, Fn8, BrBleu, X0, Y0 + 6 * HFn8, New StringFormat)
        End If

        If flagGreenwich = True Then
            Texte1 = "Ces 3 types d'heures doivent s'intersecter sur un même point de l'équinoxiale et sont décalées par rapport à l'heure solaire"
            Texte = Texte1
            G.DrawString(Texte, Fn8, BrBleu, X0, Y0 + 6 * HFn8, New StringFormat)
            Texte1 = "de Greenwich (voir l'épure, vérication à faire)."
            Texte = Texte1
            G.DrawString(Texte, Fn8, BrBleu, X0, Y0 + 7 * HFn8, New StringFormat)
        End If

        Texte = "HEURES"
        G.DrawString(Texte, Tb8, Br, X0 + 124, Y0 + 9 * HFn8, New StringFormat)

        Texte = "TEMPORAIRES"
        G.DrawString(Texte, Tb8, BrBleu, X0 + 106, Y0 + 11 * HFn8, New StringFormat)

        ' This column header shares its row with the table name, and the data offsets 245/288 and
        ' 383/426 below are set to fall under the x and y labels of this string.
        Texte = "P1>      x1          y1             P2>      x2          y2       "
        G.DrawString(Texte, Tb8, Br, X0 + 220, Y0 + 11 * HFn8, New StringFormat)
        ' YC holds the header row, and each printed entry first advances it by one line, so the
        ' first entry lands at Y0 + 12 line heights.
        YC = Y0 + 11 * HFn8

        For I = 0 To 12
            ' Only column 0 of each row is read. Rows whose NH equals Nothing are skipped without
            ' advancing YC, so gaps in the array leave no blank lines on paper.
            If HTempo(I, 0).NH <> Nothing Then

                YC = YC + 1 * HFn8
                Texte = HTempo(I, 0).NH + "H."

                G.DrawString(Texte, Fn8, Br, X0 + 140, YC, New StringFormat)
                ' The P1 columns receive strX2/strY2 and the P2 columns receive strX1/strY1. The
                ' babylonian table does the same, while the italic table prints them in numeric
                ' order.
                Texte = HTempo(I, 0).strX2

                G.DrawString(Texte, Fn8, Br, X0 + 245, YC, New StringFormat)
                Texte = HTempo(I, 0).strY2
                G.DrawString(Texte, Fn8, Br, X0 + 288, YC, New StringFormat)
                Texte = HTempo(I, 0).strX1
                G.DrawString(Texte, Fn8, Br, X0 + 383, YC, New StringFormat)

                Texte = HTempo(I, 0).strY1
                G.DrawString(Texte, Fn8, Br, X0 + 426, YC, New StringFormat)
            End If
        Next I
        ' Two line steps leave one blank line between the last entry and the next heading, which
        ' shares its new row with its column header.
        YC = YC + 2 * HFn8

        Texte = "BABYLONIQUES"
        G.DrawString(Texte, Tb8, BrBleu, X0 + 103, YC, New StringFormat)

        Texte = "P1>      x1          y1             P2>      x2          y2       "
        G.DrawString(Texte, Tb8, Br, X0 + 220, YC, New StringFormat)

        ' Indices 0 to 24 are scanned here, against 0 to 12 above, so this array needs at least 25
        ' rows in its first dimension.
        For I = 0 To 24
            If Module2.HBabylo(I, 0).NH <> Nothing Then
                YC = YC + 1 * HFn8
                Texte = Module2.HBabylo(I, 0).NH + "H."

                G.DrawString(Texte, Fn8, Br, X0 + 140, YC, New StringFormat)
                Texte = Module2.HBabylo(I, 0).strX2

                G.DrawString(Texte, Fn8, Br, X0 + 245, YC, New StringFormat)
                Texte = Module2.HBabylo(I, 0).strY2
                G.DrawString(Texte, Fn8, Br, X0 + 288, YC, New StringFormat)

                Texte = Module2.HBabylo(I, 0).strX1
                G.DrawString(Texte, Fn8, Br, X0 + 383, YC, New StringFormat)

                Texte = Module2.HBabylo(I, 0).strY1
                G.DrawString(Texte, Fn8, Br, X0 + 426, YC, New StringFormat)
            End If
        Next I
        YC = YC + 2 * HFn8

        Texte = "    ITALIQUES"
        G.DrawString(Texte, Tb8, BrBleu, X0 + 106, YC, New StringFormat)

        Texte = "P1>      x1          y1             P2>      x2          y2       "
        G.DrawString(Texte, Tb8, Br, X0 + 220, YC, New StringFormat)

        ' Italic hours are walked from index 24 down to 0, so they print in reverse array order.
        For I = 24 To 0 Step -1
            If HItaliq(I, 0).NH <> Nothing Then
                YC = YC + 1 * HFn8
                Texte = HItaliq(I, 0).NH + "H."

                G.DrawString(Texte, Fn8, Br, X0 + 140, YC, New StringFormat)
                Texte = HItaliq(I, 0).strX1
                G.DrawString(Texte, Fn8, Br, X0 + 245, YC, New StringFormat)

                Texte = HItaliq(I, 0).strY1
                G.DrawString(Texte, Fn8, Br, X0 + 288, YC, New StringFormat)
                Texte = HItaliq(I, 0).strX2
                G.DrawString(Texte, Fn8, Br, X0 + 383, YC, New StringFormat)

                Texte = HItaliq(I, 0).strY2
                G.DrawString(Texte, Fn8, Br, X0 + 426, YC, New StringFormat)
            End If
        Next I

    End Sub
End Class
