' Two PrintPage handlers of this form lay out sundial tables on paper. Each rebuilds the same
' header from the form's text boxes and labels, then prints the rows of a shared array. The first
' prints the meridian time lines around noon from MinMer on a single page. The second prints
' sunrise, sunset and temporary hours from TBi and can span several pages. Both handlers share the
' NbPages page counter and the LigneTab start index with the rest of the class, and both write the
' shared Tx1 field.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    '     Imprimer méridienne
    '
    Private Sub pd_ImprimeMinutesMéridienne(ByVal sender As Object, ByVal ev As PrintPageEventArgs)

        Dim g As Graphics = ev.Graphics
        Dim i As Integer
        Dim ligPerPage As Single
        Dim tx As Single = ev.MarginBounds.Left
        Dim ty As Single = ev.MarginBounds.Top
        Dim s As String = Nothing
        Dim f As New Font("Arial", 8) ' Crée une nouvelle police pour dessiner la chaîne.
        Dim fB As New Font("Arial", 8, FontStyle.Bold)
        ' Every vertical position below is ty plus a whole multiple of this font height, so rows
        ' and headings stay aligned if the font changes.
        Dim ht As Single = f.GetHeight(g) ' Obtient la hauteur de la police.
        Dim fA As New Font("Arial", 11) ' Crée une nouvelle police pour dessiner la chaîne.
        Dim bB As New SolidBrush(Color.Black)
        Dim bC As New SolidBrush(Color.Blue)
        Dim ReportMerid As Double

        'Formatage de la valeur du report de style:
        ReportMerid = Val(txtReport.Text)
        ' Val reads only the leading number of the text, or 0 if there is none, and the format
        ' keeps four decimals: "12.3456789" becomes "12.3457" and "3" becomes "3.0000".
        Tx1 = Format(ReportMerid, "#0.0000")

        ligPerPage = ev.MarginBounds.Height / ht
        ' The counter is raised on each page and reset at the end of this handler, because this
        ' handler never requests another page.
        NbPages += 1
        Dim NumPage As String = NbPages

        s = "Méridienne de temps moyen."
        g.DrawString(s, fB, bB, tx, ty, New StringFormat())

        s = "Droites horaires de MIDI moins 20 minutes à MIDI plus 20 minutes."
        g.DrawString(s, fB, bC, tx + 170, ty, New StringFormat())

        s = txtLieuDit.Text
        g.DrawString(s, fB, bB, tx, ty + 1 * ht, New StringFormat())

        Dim stLat As String = "Latitude: " & txtLatDeg.Text & "°" & txtLatMin.Text & "'" & txtLatSec.Text & "'' " & lblNordSud.Text
        Dim stLong As String = "Longitude: " & txtLongDeg.Text & "°" & txtLongMin.Text & "'" & txtLongSec.Text & "'' " & lblEstOuest.Text
        Dim stDecli As String
        Dim stWE As String = lblWE.Text
        ' The checks run in order, so a later flag wins: with both flagMéridional and flagAustral
        ' set, "Austral" is printed in place of the lblWE text.
        If flagMéridional Then stWE = "Méridional"
        If flagSeptentrional Then stWE = "Septentrional"
        If flagAustral Then stWE = "Austral"
        stDecli = "Déclinaison: " & txtDécliDeg.Text & "°" & txtDécliMin.Text & "'" & txtDécliSec.Text & "'' " & stWE

        s = stLat & "      " & stLong & "      " & stDecli
        g.DrawString(s, f, bB, tx, ty + 2 * ht, New StringFormat())

        Dim stStyle As String = "Style: " & txtStyle.Text
        Dim stSousSty As String = "Sous stylaire: " & txtSousStylaire.Text
        Dim stStyleDroit As String = "Style droit: " & txtStyleDroit.Text
        Dim stRapp As String = "A.position sous stylaire: " & txtStyleRapp.Text
        Dim stReport As String = "Report: " & txtStyleReport.Text & "  " & Label3.Text

        s = stStyle & "   " & stSousSty & "   " & stStyleDroit & "         " & stRapp & "    " & stReport
        g.DrawString(s, f, bB, tx, ty + 3 * ht, New StringFormat())

        'Option Flag:
        If flagOptDegSex Then s = ""
        ' With flagOptDegSex set, an empty string is drawn and no unit label appears; otherwise
        ' "Grades" marks the angles as grades.
        If Not flagOptDegSex Then s = "Grades"
        g.DrawString(s, f, bC, tx + 63, ty + 5 * ht, New StringFormat())

        'Report du style:
        s = Tx1
        g.DrawString(s, fB, bC, tx + 132, ty + 5 * ht, New StringFormat())

        'Valeur de déclinaison du Soleil le 21 Décembre:
        s = "21Dec."
        ' The date headings on this line and the ones on the next heading line share x positions,
        ' so each data column serves two dates, such as 21 January over 22 November.
        g.DrawString(s, fB, bB, tx + 213, ty + 5 * ht, New StringFormat())

        'Valeur de déclinaison du Soleil le 21 Janvier:
        s = "21Jan."
        g.DrawString(s, fB, bB, tx + 270, ty + 5 * ht, New StringFormat())

        'Valeur de déclinaison du Soleil le 21 Fevrier:
        s = "21Fev."
        g.DrawString(s, fB, bB, tx + 328, ty + 5 * ht, New StringFormat())

        'Valeur de déclinaison du Soleil le 20 Mars:
        s = "20Mars"
        g.DrawString(s, fB, bB, tx + 385, ty + 5 * ht, New StringFormat())

        'Valeur de déclinaison du Soleil le 21 Avril:
        s = "21Avr."
        g.DrawString(s, fB, bB, tx + 442, ty + 5 * ht, New StringFormat())

        'Valeur de déclinaison du Soleil le 22 Mai:
        s = "22Mai"
        g.DrawString(s, fB, bB, tx + 498, ty + 5 * ht, New StringFormat())

        'Valeur de déclinaison du Soleil le 21 Juin:
        s = "21Juin"
        g.DrawString(s, fB, bB, tx + 555, ty + 5 * ht, New StringFormat())

        s = "Heure"
        g.DrawString(s, fB, bB, tx, ty + 6 * ht, New StringFormat())

        s = "A.position"
        g.DrawString(s, fB, bB, tx + 59, ty + 6 * ht, New StringFormat())

        s = "Report"
        g.DrawString(s, fB, bB, tx + 132, ty + 6 * ht, New StringFormat())

        ' The second heading line starts at tx + 270, so the 21Dec. and 21Juin columns keep a
        ' single date label.
        s = "22Nov."
        g.DrawString(s, fB, bB, tx + 270, ty + 6 * ht, New StringFormat())

        s = "21Oct."
        g.DrawString(s, fB, bB, tx + 328, ty + 6 * ht, New StringFormat())

        s = "22sept."
        g.DrawString(s, fB, bB, tx + 385, ty + 6 * ht, New StringFormat())

        s = "22Août"
        g.DrawString(s, fB, bB, tx + 442, ty + 6 * ht, New StringFormat())

        s = "22Juil."
        g.DrawString(s, fB, bB, tx + 498, ty + 6 * ht, New StringFormat())

        s = "|<----------------------------Distances relatives au point 'C'---------------------------->|"
        g.DrawString(s, f, bC, tx + 213, ty + 8 * ht, New StringFormat())

        ' Rows start one line below the headings, because the loop adds ht before drawing each
        ' row.
        Dim ligb As Single = ty + 7 * ht

        ' Every row from LigneTab to upMinMer is drawn on this page, with no check against the
        ' page height.
        For i = LigneTab To upMinMer

            'Saut de ligne au changement de mois:
            If i = 6 Or i = 11 Or i = 16 Then ligb = ligb + 1 * ht
            If i = 21 Or i - 1 = 21 Then ligb = ligb + 1 * ht
            If i = 26 Or i = 31 Or i = 36 Then ligb = ligb + 1 * ht
            ligb = ligb + 1 * ht

            s = MinMer(i).MTMHeure
            g.DrawString(s, f, bB, tx, ligb, New StringFormat())

            s = MinMer(i).APosition
            g.DrawString(s, f, bB, tx + 64, ligb, New StringFormat())

            s = MinMer(i).Rpt
            g.DrawString(s, f, bB, tx + 125, ligb, New StringFormat())

            s = MinMer(i).TouC
            g.DrawString(s, f, bB, tx + 171, ligb, New StringFormat())

            s = MinMer(i).Dec22
            g.DrawString(s, f, bB, tx + 213, ligb, New StringFormat())

            s = MinMer(i).Jan21Nov
            g.DrawString(s, f, bB, tx + 270, ligb, New StringFormat())

            s = MinMer(i).Fev21Oct
            g.DrawString(s, f, bB, tx + 328, ligb, New StringFormat())

            s = MinMer(i).Mar21Sep
            g.DrawString(s, f, bB, tx + 385, ligb, New StringFormat())

            s = MinMer(i).Avr21Aou
            g.DrawString(s, f, bB, tx + 442, ligb, New StringFormat())

            s = MinMer(i).Mai21Jui
            g.DrawString(s, f, bB, tx + 498, ligb, New StringFormat())

            s = MinMer(i).Juin21
            g.DrawString(s, f, bB, tx + 555, ligb, New StringFormat())

        Next i

        ' NbPages is cleared so the next print job starts counting again, but LigneTab is left as
        ' it was.
        NbPages = 0

    End Sub

    '
    ' Impression des heures anciennes, temporaires, babiloniques, italiques
    '
    '
    Private Sub pd_imprimeHeuresAnciennes1(ByVal sender As Object, ByVal ev As PrintPageEventArgs)

        Dim g As Graphics = ev.Graphics
        Dim i As Integer
        Dim ligPerPage As Single
        Dim ligne As Single
        Dim tx As Single = ev.MarginBounds.Left
        Dim ty As Single = ev.MarginBounds.Top
        Dim s As String = Nothing
        Dim f As New Font("Arial", 8) ' Crée une nouvelle police pour dessiner la chaîne.
        Dim fB As New Font("Arial", 8, FontStyle.Bold)
        ' As in the meridian handler, this height is the unit for all line positions and for the
        ' page capacity computed below.
        Dim ht As Single = f.GetHeight(g) ' Obtient la hauteur de la police.
        Dim fA As New Font("Arial", 11) ' Crée une nouvelle police pour dessiner la chaîne.
        Dim bB As New SolidBrush(Color.Black)
        Dim bC As New SolidBrush(Color.Blue)
        Dim ReportStyle As Double
        ' Counts table rows drawn on this page and stops the page when the row budget is used up.
        Dim ligcum As Integer = 0

        'Formatage de la valeur du report de style:
        ReportStyle = Val(txtReport.Text)
        ' The formatted value goes into the shared Tx1 field, but this page does not draw it.
        Tx1 = Format(ReportStyle, "#0.0000")

        ' The number of font-height lines that fit inside the margins, for example 69 when the
        ' margin height is about 69 times ht.
        ligPerPage = ev.MarginBounds.Height / ht
        NbPages += 1
        Dim NumPage As String = NbPages

        ' NumPage comes from NbPages, which rises once per PrintPage call, so the second page
        ' reads "Page 2".
        s = "Heures temporaires, babyloniques et italiques.                                                    Page " & NumPage
        g.DrawString(s, fA, bB, tx, ty, New StringFormat())

        'Lieu:
        s = txtLieuDit.Text
        g.DrawString(s, fB, bB, tx, ty + 2 * ht, New StringFormat())

        Dim stLat As String = "Latitude: " & txtLatDeg.Text & "°" & txtLatMin.Text & "'" & txtLatSec.Text & "'' " & lblNordSud.Text
        Dim stLong As String = "Longitude: " & txtLongDeg.Text & "°" & txtLongMin.Text & "'" & txtLongSec.Text & "'' " & lblEstOuest.Text
        Dim stDecli As String
        Dim stWE As String = lblWE.Text
        If flagMéridional Then stWE = "Méridional"
        If flagSeptentrional Then stWE = "Septentrional"
        If flagAustral Then stWE = "Austral"
        stDecli = "Déclinaison: " & txtDécliDeg.Text & "°" & txtDécliMin.Text & "'" & txtDécliSec.Text & "'' " & stWE

        s = stLat & "      " & stLong & "      " & stDecli
        g.DrawString(s, f, bB, tx, ty + 3 * ht, New StringFormat())

        Dim stStyle As String = "Style: " & txtStyle.Text
        Dim stSousSty As String = "Sous stylaire: " & txtSousStylaire.Text
        Dim stStyleDroit As String = "Style droit: " & txtStyleDroit.Text
        Dim stRapp As String = "A.position sous stylaire: " & txtStyleRapp.Text
        Dim stReport As String = "Report: " & txtStyleReport.Text & "  " & Label3.Text

        s = stStyle & "   " & stSousSty & "   " & stStyleDroit & "       " & stRapp & "    " & stReport
        g.DrawString(s, f, bB, tx, ty + 4 * ht, New StringFormat())

        ' Exactly one of the two lines applies, so s always holds one option caption before it is
        ' drawn.
        If Not flagGreenwich Then s = "Option: heure solaire locale."
        If flagGreenwich Then s = "Option: heure solaire de Greenwich."
        g.DrawString(s, fB, bC, tx, ty + 5 * ht, New StringFormat())

        s = "Pour dessiner ces différentes droites, interpoler les heures sur les courbes de déclinaison correspondantes."
        g.DrawString(s, f, bC, tx, ty + 6 * ht, New StringFormat())

        s = "Pour les heures babyloniques, cumuler les heures à partir du lever du soleil (0h. lever du soleil)."
        g.DrawString(s, f, bC, tx, ty + 7 * ht, New StringFormat())

        s = "Pour les heures italiques, cumuler les heures à partir du coucher du soleil (0h. coucher du soleil)."
        g.DrawString(s, f, bC, tx, ty + 8 * ht, New StringFormat())

        s = "Pour les heures temporaires, utiliser les heures ci-dessous."
        g.DrawString(s, f, bC, tx, ty + 9 * ht, New StringFormat())

        If Not flagGreenwich Then
            s = "Ces 3 types d'heures et l'heure solaire locale doivent s'intersecter sur un même point de l'équinoxiale (vérification à faire)."
            s = s
            g.DrawString(s, f, bC, tx, ty + 10 * ht, New StringFormat())
        End If

        If flagGreenwich Then
            s = "Ces 3 types d'heures doivent s'intersecter sur un même point de l'équinoxiale et sont décalées par rapport à l'heure solaire"
            s = s
            g.DrawString(s, f, bC, tx, ty + 10 * ht, New StringFormat())
            s = "de Greenwich (vérication à faire, voir l'épure)."
            s = s
            g.DrawString(s, f, bC, tx, ty + 11 * ht, New StringFormat())
        End If

        s = "Date"
        g.DrawString(s, fB, bB, tx, ty + 12 * ht, New StringFormat())

        s = "Déclinaison"
        g.DrawString(s, fB, bB, tx + 89, ty + 12 * ht, New StringFormat())

        s = "Lever"
        g.DrawString(s, fB, bB, tx + 187, ty + 12 * ht, New StringFormat())

        s = "Coucher"
        g.DrawString(s, fB, bB, tx + 261, ty + 12 * ht, New StringFormat())

        s = "Heures temporaires"
        g.DrawString(s, fB, bB, tx + 350, ty + 12 * ht, New StringFormat())

        ' The first row drawn is at least one ht below the column headings.
        ligne = ty + 12 * ht
        ' The loop resumes at LigneTab, which is set when the previous page stopped early.
        For i = LigneTab To upTBi
            ' Twenty lines of the page capacity are kept back for the header, so with 69 lines a
            ' page takes at most 49 rows.
            If ligcum < ligPerPage - 20 Then
                ligne = ligne + 1 * ht
                ' A date row moves down two lines, leaving a blank line before it. A row whose
                ' TeDate is "*" continues the previous date and only fills the temporary-hours
                ' column one line lower.
                If RTrim(TBi(i).TeDate) <> "*" Then
                    ligne = ligne + 1 * ht

                    s = TBi(i).TeDate
                    g.DrawString(s, f, bB, tx, ligne, New StringFormat())

                    s = TBi(i).TeDeclinaison
                    g.DrawString(s, f, bB, tx + 89, ligne, New StringFormat())

                    s = TBi(i).TeLever
                    g.DrawString(s, f, bB, tx + 187, ligne, New StringFormat())

                    s = TBi(i).TeCoucher
                    g.DrawString(s, f, bB, tx + 261, ligne, New StringFormat())

                    ' ligcum counts rows, not printed lines, so the blank line before each date
                    ' row is not charged to the budget.
                    ligcum = ligcum + 1

                ElseIf RTrim(TBi(i).TeDate) = "*" Then

                    ' The hour number is followed by "=" and then its temporary-hour value 53
                    ' units to the right.
                    s = TBi(i).TeHeure & " ="
                    g.DrawString(s, f, bB, tx + 350, ligne, New StringFormat())

                    s = TBi(i).TeHTemp
                    g.DrawString(s, f, bB, tx + 403, ligne, New StringFormat())

                    ligcum = ligcum + 1

                End If
            Else
                ' The index of the first undrawn row is saved so the next PrintPage call starts
                ' there. Exit For leaves i at that same value for the test below.
                LigneTab = i
                Exit For
            End If

        Next i

        ' When the loop runs to the end, i is upTBi + 1, so this test is true only after an early
        ' stop.
        If i <= upTBi Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
            ' Clearing the counter and the start index lets the next print job begin at page 1 and
            ' at row 0.
            NbPages = 0
            LigneTab = 0
            Exit Sub
        End If


    End Sub

End Class
