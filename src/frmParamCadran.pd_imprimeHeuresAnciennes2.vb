Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Imaging

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one page of the hours report from TBi, HBABY and HITAL, which must already be filled.
    ''' Each call counts as one more page in NbPages.
    ''' </summary>
    Private Sub pd_imprimeHeuresAnciennes2(ByVal sender As Object, ByVal ev As PrintPageEventArgs)

        Dim g As Graphics = ev.Graphics

        'Déclaration des variables
        Dim leftMargin As Single
        Dim topMargin As Single
        Dim LineHeight As Single
        Dim Line As String = Nothing
        Dim fFont = New Font("Arial", 8)
        Dim fFontG = New Font("Arial", 8, FontStyle.Bold)

        ' Every row sits at a whole multiple of this height below the top margin, so the small
        ' font sets the pitch of the whole page, the 11-point title included.
        Dim MaHeight = fFont.GetHeight(g)
        Dim fFontT = New Font("Arial", 11)
        Dim theBrush As New SolidBrush(Color.Black)
        Dim theBrush2 As New SolidBrush(Color.Blue)
        Dim theFormat As New StringFormat

        Dim NbLigneOK As Single

        Dim T1 As Double

        Dim i As Integer, j As Integer

        ' Val reads only a leading number, takes a point as the decimal separator and gives 0 for
        ' text it cannot read, so "3,5" yields 3.
        T1 = Val(Me.txtReport.Text)
        ' Always four decimals, so 12.5 becomes "12.5000". Format uses the current culture's
        ' decimal separator.
        Tx1 = Format(T1, "#0.0000")

        Dim CompteurLigne As Integer = 0

        '--- Bords de page
        leftMargin = ev.MarginBounds.Left
        topMargin = ev.MarginBounds.Top

        'Calcul Nb Ligne maxi par page
        NbLigneOK = ev.MarginBounds.Height / MaHeight
        NbPages = NbPages + 1

        'Nom de la feuille sur la sortie imprimante
        Line = "Heures temporaires, babyloniques et italiques."
        g.DrawString(Line, fFontT, theBrush, leftMargin, topMargin, theFormat)

        'Affichage du Nom du lieu
        Line = txtLieuDit.Text
        g.DrawString(Line, fFontG, theBrush, leftMargin, topMargin + 2 * MaHeight, theFormat)

        Dim z1 As String
        Dim z2 As String

        ' Later flags overwrite earlier ones, so Austral wins over Septentrional, and
        ' Septentrional wins over Méridional. With none set, the label text is kept.
        Dim cardWE As String = Me.lblWE.Text
        If flagMéridional = True Then cardWE = "Méridional"
        If flagSeptentrional = True Then cardWE = "Septentrional"
        If flagAustral = True Then cardWE = "Austral"

        Line = "Latitude: " & txtLatDeg.Text & "°" & txtLatMin.Text & "'" & txtLatSec.Text & "''" & " " & lblNordSud.Text
        z1 = "Longitude: " & txtLongDeg.Text & "°" & txtLongMin.Text & "'" & txtLongSec.Text & "''" & " " & lblEstOuest.Text
        z2 = "Déclinaison: " & txtDécliDeg.Text & "°" & txtDécliMin.Text & "'" & txtDécliSec.Text & "''" & " " & cardWE
        Line = Line + "      " + z1 + "      " + z2
        g.DrawString(Line, fFont, theBrush, leftMargin, topMargin + 3 * MaHeight, theFormat)

        ' Exactly one of the two option lines is printed, because the flag is tested for both
        ' values.
        If flagGreenwich = False Then Line = "Option: heure solaire locale."
        If flagGreenwich = True Then Line = "Option: heure solaire de Greenwich."

        g.DrawString(Line, fFontG, theBrush2, leftMargin, topMargin + 4 * MaHeight, theFormat)

        '-----------------------------------------------------
        Line = "( 2/3 ) Tableau pour dessiner les heures par interpolation sur les courbes de déclinaison."
        g.DrawString(Line, fFont, theBrush2, leftMargin, topMargin + 5 * MaHeight, theFormat)

        If flagGreenwich = False Then
            Line = "Ces 3 types d'heures et l'heure solaire locale doivent s'intersecter sur un même point de l'équinoxiale (vérification à faire)."
            g.DrawString(Line, fFont, theBrush2, leftMargin, topMargin + 6 * MaHeight, theFormat)
        End If

        ' The Greenwich note takes two rows (6 and 7). The tables start at row 9 in either case,
        ' so that both notes fit.
        If flagGreenwich = True Then
            Line = "Ces 3 types d'heures doivent s'intersecter sur un même point de l'équinoxiale et sont décalées par rapport à l'heure solaire"
            g.DrawString(Line, fFont, theBrush2, leftMargin, topMargin + 6 * MaHeight, theFormat)
            Line = "de Greenwich (voir l'épure, vérication à faire)."
            g.DrawString(Line, fFont, theBrush2, leftMargin, topMargin + 7 * MaHeight, theFormat)
        End If

        Line = "HEURES"

        '---INTITULES -->
        g.DrawString(Line, fFontG, theBrush, leftMargin + 22, topMargin + 9 * MaHeight, theFormat)

        ' Both hemisphere branches start from the same row. If neither flag is set, the page
        ' carries only the heading block.
        If FlagHemiNord = True Then

            Line = "TEMPORAIRES"

            g.DrawString(Line, fFontG, theBrush2, leftMargin + 3, topMargin + 11 * MaHeight, theFormat)

            ' Header x offsets differ slightly from the data offsets below (104 against 91, 160
            ' against 164, and so on). The same pairs are repeated for all three tables, so moving
            ' a column means changing every header and data line that uses its offset.
            Line = "21Dec."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 104, topMargin + 11 * MaHeight, theFormat)

            Line = "21Jan./22Nov."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 160, topMargin + 11 * MaHeight, theFormat)
            Line = "21Fev./21Oct."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 245, topMargin + 11 * MaHeight, theFormat)
            Line = "20Mars/22sept."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 326, topMargin + 11 * MaHeight, theFormat)

            Line = "21Avr.22Août"
            g.DrawString(Line, fFontG, theBrush, leftMargin + 415, topMargin + 11 * MaHeight, theFormat)
            Line = "22Mai/22Juil."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 496, topMargin + 11 * MaHeight, theFormat)

            Line = "21Juin"
            g.DrawString(Line, fFontG, theBrush, leftMargin + 587, topMargin + 11 * MaHeight, theFormat)

            LineHeight = topMargin + 11 * MaHeight
            ' OldLigneTab keeps LigneTab as it was before the tables, so it can be put back when
            ' the page runs out of room.
            Dim OldLigneTab As Integer

            OldLigneTab = LigneTab

            'Imprime Tableau pour dessiner les heures par interpolation sur les courbes de déclinaison
            For i = 0 To 12
                ' Only data rows add to CompteurLigne, and the counter is shared by all three
                ' tables. The 16 subtracted lines are the only allowance for titles, headings and
                ' the sunrise and sunset rows. With NbLigneOK at 80, rows print while fewer than
                ' 64 have been drawn.
                If CompteurLigne < NbLigneOK - 16 Then
                    LineHeight = LineHeight + 1 * MaHeight
                    Line = i & "H."
                    ' Two spaces pad one-digit hours so that "  3H." lines up roughly with "12H."
                    ' in the proportional font.
                    If i < 10 Then Line = " " & " " & i & "H."

                    g.DrawString(Line, fFont, theBrush, leftMargin + 32, LineHeight, theFormat)

                    ' TBi holds seven blocks of 14 entries, one block per date column. Entry 0 of
                    ' each block feeds the sunrise and sunset rows, and entries 1 to 13 are hours
                    ' 0 to 12. Hour 3 in the third column is TBi(3 + 1 + 28) = TBi(32).
                    Line = TBi(i + 1).TeHTemp
                    g.DrawString(Line, fFont, theBrush, leftMargin + 91, LineHeight, theFormat)
                    Line = TBi(i + 1 + 14).TeHTemp
                    g.DrawString(Line, fFont, theBrush, leftMargin + 164, LineHeight, theFormat)
                    Line = TBi(i + 1 + 28).TeHTemp
                    g.DrawString(Line, fFont, theBrush, leftMargin + 247, LineHeight, theFormat)
                    Line = TBi(i + 1 + 42).TeHTemp
                    g.DrawString(Line, fFont, theBrush, leftMargin + 332, LineHeight, theFormat)
                    Line = TBi(i + 1 + 56).TeHTemp
                    g.DrawString(Line, fFont, theBrush, leftMargin + 417, LineHeight, theFormat)
                    Line = TBi(i + 1 + 70).TeHTemp
                    g.DrawString(Line, fFont, theBrush, leftMargin + 497, LineHeight, theFormat)
                    Line = TBi(i + 1 + 84).TeHTemp
                    g.DrawString(Line, fFont, theBrush, leftMargin + 574, LineHeight, theFormat)
                    CompteurLigne = CompteurLigne + 1
                Else
                    ' Exit For leaves only this loop. The later tables still draw their headings,
                    ' but their row loops test the same counter and print no rows.
                    LigneTab = OldLigneTab
                    Exit For
                End If
            Next i

            ' Two line heights leave one blank row before the next table's headings.
            LineHeight = LineHeight + 2 * MaHeight
            Line = "BABYLONIQUES"
            g.DrawString(Line, fFontG, theBrush2, leftMargin, LineHeight, theFormat)

            Line = "21Dec."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 104, LineHeight, theFormat)

            Line = "21Jan./22Nov."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 160, LineHeight, theFormat)
            Line = "21Fev./21Oct."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 245, LineHeight, theFormat)
            Line = "20Mars/22sept."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 326, LineHeight, theFormat)

            Line = "21Avr.22Août"
            g.DrawString(Line, fFontG, theBrush, leftMargin + 415, LineHeight, theFormat)
            Line = "22Mai/22Juil."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 496, LineHeight, theFormat)

            Line = "21Juin"
            g.DrawString(Line, fFontG, theBrush, leftMargin + 587, LineHeight, theFormat)

            'Lever du soleil
            LineHeight = LineHeight + 1 * MaHeight
            Line = "Lever du soleil"
            g.DrawString(Line, fFont, theBrush, leftMargin + 9, LineHeight, theFormat)
            ' Entries 0, 14, 28 and up to 84 are the first of each date block; they carry sunrise
            ' and sunset rather than an hour.
            Line = TBi(0).TeLever
            g.DrawString(Line, fFont, theBrush, leftMargin + 91, LineHeight, theFormat)
            Line = TBi(14).TeLever
            g.DrawString(Line, fFont, theBrush, leftMargin + 164, LineHeight, theFormat)
            Line = TBi(28).TeLever
            g.DrawString(Line, fFont, theBrush, leftMargin + 247, LineHeight, theFormat)
            Line = TBi(42).TeLever
            g.DrawString(Line, fFont, theBrush, leftMargin + 332, LineHeight, theFormat)
            Line = TBi(56).TeLever
            g.DrawString(Line, fFont, theBrush, leftMargin + 417, LineHeight, theFormat)
            Line = TBi(70).TeLever
            g.DrawString(Line, fFont, theBrush, leftMargin + 497, LineHeight, theFormat)
            Line = TBi(84).TeLever
            g.DrawString(Line, fFont, theBrush, leftMargin + 574, LineHeight, theFormat)

            ' HBABY's first index is the date column, 0 to 6 from left to right in this branch.
            ' upHBABY sets how many hour rows are tried. If it is below 1, no rows are printed.
            For j = 1 To upHBABY
                If CompteurLigne < NbLigneOK - 16 Then
                    LineHeight = LineHeight + 1 * MaHeight
                    Line = "+" & j & "H."
                    If j < 10 Then Line = " " & " " & "+" & j & "H."

                    g.DrawString(Line, fFont, theBrush, leftMargin + 27, LineHeight, theFormat)

                    Line = HBABY(0, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 91, LineHeight, theFormat)
                    Line = HBABY(1, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 164, LineHeight, theFormat)
                    Line = HBABY(2, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 247, LineHeight, theFormat)
                    Line = HBABY(3, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 332, LineHeight, theFormat)
                    Line = HBABY(4, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 417, LineHeight, theFormat)
                    Line = HBABY(5, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 497, LineHeight, theFormat)
                    Line = HBABY(6, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 574, LineHeight, theFormat)

                    CompteurLigne = CompteurLigne + 1
                Else
                    LigneTab = OldLigneTab
                    Exit For
                End If
            Next j

            '--------------------

            LineHeight = LineHeight + 2 * MaHeight
            Line = "ITALIQUES"
            g.DrawString(Line, fFontG, theBrush2, leftMargin + 12, LineHeight, theFormat)

            Line = "21Dec."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 104, LineHeight, theFormat)

            Line = "21Jan./22Nov."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 160, LineHeight, theFormat)
            Line = "21Fev./21Oct."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 245, LineHeight, theFormat)
            Line = "20Mars/22sept."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 326, LineHeight, theFormat)

            Line = "21Avr.22Août"
            g.DrawString(Line, fFontG, theBrush, leftMargin + 415, LineHeight, theFormat)
            Line = "22Mai/22Juil."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 496, LineHeight, theFormat)

            Line = "21Juin"
            g.DrawString(Line, fFontG, theBrush, leftMargin + 587, LineHeight, theFormat)

            'Coucher du soleil
            LineHeight = LineHeight + 1 * MaHeight
            Line = "Coucher du soleil"
            g.DrawString(Line, fFont, theBrush, leftMargin, LineHeight, theFormat)
            Line = TBi(0).TeCoucher
            g.DrawString(Line, fFont, theBrush, leftMargin + 91, LineHeight, theFormat)
            Line = TBi(14).TeCoucher
            g.DrawString(Line, fFont, theBrush, leftMargin + 164, LineHeight, theFormat)
            Line = TBi(28).TeCoucher
            g.DrawString(Line, fFont, theBrush, leftMargin + 247, LineHeight, theFormat)
            Line = TBi(42).TeCoucher
            g.DrawString(Line, fFont, theBrush, leftMargin + 332, LineHeight, theFormat)
            Line = TBi(56).TeCoucher
            g.DrawString(Line, fFont, theBrush, leftMargin + 417, LineHeight, theFormat)
            Line = TBi(70).TeCoucher
            g.DrawString(Line, fFont, theBrush, leftMargin + 497, LineHeight, theFormat)
            Line = TBi(84).TeCoucher
            g.DrawString(Line, fFont, theBrush, leftMargin + 574, LineHeight, theFormat)

            ' Same layout and row limit as the Babylonian table, with upHITAL setting the number
            ' of rows.
            For j = 1 To upHITAL
                If CompteurLigne < NbLigneOK - 16 Then
                    LineHeight = LineHeight + 1 * MaHeight
                    ' Each row names the hour both as -j and as +(24 - j). For example, j = 3
                    ' prints "-3H. ou +21H.".
                    Line = "-" & j & "H. ou +" & (24 - j) & "H."
                    If j < 10 Then Line = " " & " " & "-" & j & "H. ou +" & (24 - j) & "H."

                    g.DrawString(Line, fFont, theBrush, leftMargin + 7, LineHeight, theFormat)

                    Line = HITAL(0, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 91, LineHeight, theFormat)
                    Line = HITAL(1, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 164, LineHeight, theFormat)
                    Line = HITAL(2, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 247, LineHeight, theFormat)
                    Line = HITAL(3, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 332, LineHeight, theFormat)
                    Line = HITAL(4, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 417, LineHeight, theFormat)
                    Line = HITAL(5, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 497, LineHeight, theFormat)
                    Line = HITAL(6, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 574, LineHeight, theFormat)

                    CompteurLigne = CompteurLigne + 1
                Else
                    LigneTab = OldLigneTab
                    Exit For
                End If
            Next j


        End If

        ' This branch repeats the northern layout line for line. Only the HBABY and HITAL column
        ' order differs.
        If FlagHemiSud = True Then

            Line = "TEMPORAIRES"

            g.DrawString(Line, fFontG, theBrush2, leftMargin + 3, topMargin + 11 * MaHeight, theFormat)

            Line = "21Dec."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 104, topMargin + 11 * MaHeight, theFormat)

            Line = "21Jan./22Nov."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 160, topMargin + 11 * MaHeight, theFormat)
            Line = "21Fev./21Oct."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 245, topMargin + 11 * MaHeight, theFormat)
            Line = "20Mars/22sept."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 326, topMargin + 11 * MaHeight, theFormat)

            Line = "21Avr.22Août"
            g.DrawString(Line, fFontG, theBrush, leftMargin + 415, topMargin + 11 * MaHeight, theFormat)
            Line = "22Mai/22Juil."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 496, topMargin + 11 * MaHeight, theFormat)

            Line = "21Juin"
            g.DrawString(Line, fFontG, theBrush, leftMargin + 587, topMargin + 11 * MaHeight, theFormat)

            LineHeight = topMargin + 11 * MaHeight
            Dim OldLigneTab As Integer

            OldLigneTab = LigneTab


            'Imprime Tableau pour dessiner les heures par interpolation sur les courbes de déclinaison
            For i = 0 To 12
                If CompteurLigne < NbLigneOK - 16 Then
                    LineHeight = LineHeight + 1 * MaHeight
                    Line = i & "H."
                    If i < 10 Then Line = " " & " " & i & "H."

                    g.DrawString(Line, fFont, theBrush, leftMargin + 32, LineHeight, theFormat)

                    ' TBi is read in the same block order as in the northern branch, entry i + 1
                    ' of each 14-entry block.
                    Line = TBi(i + 1).TeHTemp
                    g.DrawString(Line, fFont, theBrush, leftMargin + 91, LineHeight, theFormat)
                    Line = TBi(i + 1 + 14).TeHTemp
                    g.DrawString(Line, fFont, theBrush, leftMargin + 164, LineHeight, theFormat)
                    Line = TBi(i + 1 + 28).TeHTemp
                    g.DrawString(Line, fFont, theBrush, leftMargin + 247, LineHeight, theFormat)
                    Line = TBi(i + 1 + 42).TeHTemp
                    g.DrawString(Line, fFont, theBrush, leftMargin + 332, LineHeight, theFormat)
                    Line = TBi(i + 1 + 56).TeHTemp
                    g.DrawString(Line, fFont, theBrush, leftMargin + 417, LineHeight, theFormat)
                    Line = TBi(i + 1 + 70).TeHTemp
                    g.DrawString(Line, fFont, theBrush, leftMargin + 497, LineHeight, theFormat)
                    Line = TBi(i + 1 + 84).TeHTemp
                    g.DrawString(Line, fFont, theBrush, leftMargin + 574, LineHeight, theFormat)
                    CompteurLigne = CompteurLigne + 1
                Else
                    LigneTab = OldLigneTab
                    Exit For
                End If
            Next i

            LineHeight = LineHeight + 2 * MaHeight
            Line = "BABYLONIQUES"
            g.DrawString(Line, fFontG, theBrush2, leftMargin, LineHeight, theFormat)

            Line = "21Dec."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 104, LineHeight, theFormat)

            Line = "21Jan./22Nov."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 160, LineHeight, theFormat)
            Line = "21Fev./21Oct."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 245, LineHeight, theFormat)
            Line = "20Mars/22sept."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 326, LineHeight, theFormat)

            Line = "21Avr.22Août"
            g.DrawString(Line, fFontG, theBrush, leftMargin + 415, LineHeight, theFormat)
            Line = "22Mai/22Juil."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 496, LineHeight, theFormat)

            Line = "21Juin"
            g.DrawString(Line, fFontG, theBrush, leftMargin + 587, LineHeight, theFormat)

            'Lever du soleil
            LineHeight = LineHeight + 1 * MaHeight
            Line = "Lever du soleil"
            g.DrawString(Line, fFont, theBrush, leftMargin + 9, LineHeight, theFormat)
            Line = TBi(0).TeLever
            g.DrawString(Line, fFont, theBrush, leftMargin + 91, LineHeight, theFormat)
            Line = TBi(14).TeLever
            g.DrawString(Line, fFont, theBrush, leftMargin + 164, LineHeight, theFormat)
            Line = TBi(28).TeLever
            g.DrawString(Line, fFont, theBrush, leftMargin + 247, LineHeight, theFormat)
            Line = TBi(42).TeLever
            g.DrawString(Line, fFont, theBrush, leftMargin + 332, LineHeight, theFormat)
            Line = TBi(56).TeLever
            g.DrawString(Line, fFont, theBrush, leftMargin + 417, LineHeight, theFormat)
            Line = TBi(70).TeLever
            g.DrawString(Line, fFont, theBrush, leftMargin + 497, LineHeight, theFormat)
            Line = TBi(84).TeLever
            g.DrawString(Line, fFont, theBrush, leftMargin + 574, LineHeight, theFormat)

            For j = 1 To upHBABY
                If CompteurLigne < NbLigneOK - 16 Then
                    LineHeight = LineHeight + 1 * MaHeight
                    Line = "+" & j & "H."
                    If j < 10 Then Line = " " & " " & "+" & j & "H."

                    g.DrawString(Line, fFont, theBrush, leftMargin + 27, LineHeight, theFormat)

                    ' Here the date index runs from 6 down to 0 while the column headings stay the
                    ' same. The column headed 21Dec. therefore shows the entries that the northern
                    ' branch prints under 21Juin.
                    Line = HBABY(6, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 91, LineHeight, theFormat)
                    Line = HBABY(5, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 164, LineHeight, theFormat)
                    Line = HBABY(4, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 247, LineHeight, theFormat)
                    Line = HBABY(3, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 332, LineHeight, theFormat)
                    Line = HBABY(2, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 417, LineHeight, theFormat)
                    Line = HBABY(1, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 497, LineHeight, theFormat)
                    Line = HBABY(0, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 574, LineHeight, theFormat)

                    CompteurLigne = CompteurLigne + 1
                Else
                    LigneTab = OldLigneTab
                    Exit For
                End If
            Next j

            '--------------------

            LineHeight = LineHeight + 2 * MaHeight
            Line = "ITALIQUES"
            g.DrawString(Line, fFontG, theBrush2, leftMargin + 12, LineHeight, theFormat)

            Line = "21Dec."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 104, LineHeight, theFormat)

            Line = "21Jan./22Nov."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 160, LineHeight, theFormat)
            Line = "21Fev./21Oct."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 245, LineHeight, theFormat)
            Line = "20Mars/22sept."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 326, LineHeight, theFormat)

            Line = "21Avr.22Août"
            g.DrawString(Line, fFontG, theBrush, leftMargin + 415, LineHeight, theFormat)
            Line = "22Mai/22Juil."
            g.DrawString(Line, fFontG, theBrush, leftMargin + 496, LineHeight, theFormat)

            Line = "21Juin"
            g.DrawString(Line, fFontG, theBrush, leftMargin + 587, LineHeight, theFormat)

            'Coucher du soleil
            LineHeight = LineHeight + 1 * MaHeight
            Line = "Coucher du soleil"
            g.DrawString(Line, fFont, theBrush, leftMargin, LineHeight, theFormat)
            Line = TBi(0).TeCoucher
            g.DrawString(Line, fFont, theBrush, leftMargin + 91, LineHeight, theFormat)
            Line = TBi(14).TeCoucher
            g.DrawString(Line, fFont, theBrush, leftMargin + 164, LineHeight, theFormat)
            Line = TBi(28).TeCoucher
            g.DrawString(Line, fFont, theBrush, leftMargin + 247, LineHeight, theFormat)
            Line = TBi(42).TeCoucher
            g.DrawString(Line, fFont, theBrush, leftMargin + 332, LineHeight, theFormat)
            Line = TBi(56).TeCoucher
            g.DrawString(Line, fFont, theBrush, leftMargin + 417, LineHeight, theFormat)
            Line = TBi(70).TeCoucher
            g.DrawString(Line, fFont, theBrush, leftMargin + 497, LineHeight, theFormat)
            Line = TBi(84).TeCoucher
            g.DrawString(Line, fFont, theBrush, leftMargin + 574, LineHeight, theFormat)


            For j = 1 To upHITAL
                If CompteurLigne < NbLigneOK - 16 Then
                    LineHeight = LineHeight + 1 * MaHeight
                    Line = "-" & j & "H. ou +" & (24 - j) & "H."
                    If j < 10 Then Line = " " & " " & "-" & j & "H. ou +" & (24 - j) & "H."

                    g.DrawString(Line, fFont, theBrush, leftMargin + 7, LineHeight, theFormat)

                    ' Same reversed order as the Babylonian table: HITAL(6, j) goes under 21Dec.
                    ' and HITAL(0, j) under 21Juin.
                    Line = HITAL(6, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 91, LineHeight, theFormat)
                    Line = HITAL(5, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 164, LineHeight, theFormat)
                    Line = HITAL(4, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 247, LineHeight, theFormat)
                    Line = HITAL(3, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 332, LineHeight, theFormat)
                    Line = HITAL(2, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 417, LineHeight, theFormat)
                    Line = HITAL(1, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 497, LineHeight, theFormat)
                    Line = HITAL(0, j).Hms
                    g.DrawString(Line, fFont, theBrush, leftMargin + 574, LineHeight, theFormat)

                    CompteurLigne = CompteurLigne + 1
                Else
                    LigneTab = OldLigneTab
                    Exit For
                End If
            Next j


        End If

        'Fin de Page


        '***********************************************************************

    End Sub


End Class
