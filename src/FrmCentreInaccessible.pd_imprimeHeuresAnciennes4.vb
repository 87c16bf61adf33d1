' Prints one page of a sundial drawing table that lists temporary, Babylonian and Italic hours for
' seven date columns, drawing straight onto ev.Graphics with the signature of a PrintPage handler.
' The site name, coordinates and declination come from the text boxes of frmParamCadran. The
' Greenwich option comes from flagGreenwich, and the hour values come from the shared arrays TBi,
' HBABY and HITAL, which must be filled before printing starts. One row counter limits how many
' data rows fit across all three tables. FlagHemiNord and FlagHemiSud each run their own block,
' and the two blocks differ only in the column order used for HBABY and HITAL.
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays everything out on a fixed grid. X positions are page-unit offsets from the left margin,
    ''' and y positions are whole multiples of the 8-point line height below the top margin. The
    ''' header lines therefore sit at rows 0, 2, 3, 4, 5, 6 (and 7), and each hemisphere block
    ''' starts its first table at row 12.
    ''' </summary>
    Private Sub pd_imprimeHeuresAnciennes4(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        ' nlignes keeps the value LigneTab had when a table started, and line is the shared loop
        ' index for all six loops.
        Dim nlignes, line As Integer
        Dim g As Graphics = ev.Graphics
        ' lpp is the page capacity in rows. nspd is the running y position of the row being drawn.
        Dim lpp, nspd As Single
        Dim xpos As Single = ev.MarginBounds.Left
        Dim ypos As Single = ev.MarginBounds.Top
        Dim out As String = Nothing
        Dim af As New Font("Arial", 8)
        Dim bf As New Font("Arial", 8, Drawing.FontStyle.Bold)
        ' Measured from the regular 8-point font on the printer Graphics. Every row step uses this
        ' one height, including rows in bold and the 11-point title.
        Dim lineheight As Single = af.GetHeight(g)
        Dim titleFont As New Font("Arial", 11)

        Dim brush_black As New SolidBrush(Color.Black)
        Dim brush_blue As New SolidBrush(Color.Blue)
        ' Counts only data rows, and it is never reset between the temporary, Babylonian and
        ' Italic tables. The three tables therefore share one row budget.
        Dim nlptp As Integer = 0
        ' Page capacity in rows, as a fraction. For example, a margin height of 950 with a line
        ' height of 14 gives about 67.86. The test below then allows rows while nlptp is under
        ' 51.86, so 52 data rows (0 to 51) are drawn.
        lpp = ev.MarginBounds.Height / lineheight
        ' NbPages is a shared counter that goes up by one each time this page is printed.
        NbPages = NbPages + 1

        out = "Heures temporaires, babyloniques et italiques."
        ' The title is drawn exactly at the top-left margin corner, with a plain StringFormat and
        ' no wrapping width.
        g.DrawString(out, titleFont, brush_black, xpos, ypos, New StringFormat)

        out = frmParamCadran.txtLieuDit.Text
        ' The site name goes two rows below the title, leaving row 1 blank.
        g.DrawString(out, bf, brush_black, xpos, ypos + (2 * lineheight), New StringFormat)

        ' Builds degrees, minutes, seconds and the hemisphere label by joining the text boxes as
        ' typed. No number is parsed, so whatever text is in the boxes is printed.
        Dim vlat As String = "Latitude: " & frmParamCadran.txtLatDeg.Text & "°" & frmParamCadran.txtLatMin.Text & "'" & frmParamCadran.txtLatSec.Text & "'' " & frmParamCadran.lblNordSud.Text
        Dim vlong As String = "Longitude: " & frmParamCadran.txtLongDeg.Text & "°" & frmParamCadran.txtLongMin.Text & "'" & frmParamCadran.txtLongSec.Text & "'' " & frmParamCadran.lblEstOuest.Text
        Dim vdec As String = "Déclinaison: " & frmParamCadran.txtDécliDeg.Text & "°" & frmParamCadran.txtDécliMin.Text & "'" & frmParamCadran.txtDécliSec.Text & "'' " & frmParamCadran.lblWE.Text
        ' Latitude, longitude and declination share row 3, separated by six spaces.
        out = vlat & "      " & vlong & "      " & vdec

        g.DrawString(out, af, brush_black, xpos, ypos + (3 * lineheight), New StringFormat)

        ' vlat is reused as a scratch string for the option line. Only one of the two tests
        ' matches, so exactly one option text reaches row 4.
        If flagGreenwich = False Then vlat = "Option: heure solaire locale."
        If flagGreenwich = True Then vlat = "Option: heure solaire de Greenwich."
        out = vlat

        g.DrawString(out, bf, brush_blue, xpos, ypos + (4 * lineheight), New StringFormat)

        ' The "( 2/3 )" prefix is fixed text and is not derived from NbPages.
        out = "( 2/3 ) Tableau pour dessiner les heures par interpolation sur les courbes de déclinaison."
        g.DrawString(out, af, brush_blue, xpos, ypos + (5 * lineheight), New StringFormat)
        ' The local-time note fits on row 6. The Greenwich note is split over rows 6 and 7, and
        ' the table heading at row 9 stays put in both cases.
        If flagGreenwich = False Then
            vlat = "Ces 3 types d'heures et l'heure solaire locale doivent s'intersecter sur un même point de l'équinoxiale (vérification à faire)."
            out = vlat
            g.DrawString(out, af, brush_blue, xpos, ypos + (6 * lineheight), New StringFormat)
        End If
        If flagGreenwich = True Then
            vlat = "Ces 3 types d'heures doivent s'intersecter sur un même point de l'équinoxiale et sont décalées par rapport à l'heure solaire"
            out = vlat
            g.DrawString(out, af, brush_blue, xpos, ypos + (6 * lineheight), New StringFormat)
            vlat = "de Greenwich (voir l'épure, vérication à faire)."
            out = vlat
            g.DrawString(out, af, brush_blue, xpos, ypos + (7 * lineheight), New StringFormat)
        End If
        'AFFICHE les heures
        'Temporaires

        out = "HEURES"
        ' "HEURES" sits on row 9. Each table label is then drawn on the same row as its date
        ' headings.
        g.DrawString(out, bf, brush_black, xpos + 22, ypos + (9 * lineheight), New StringFormat)
        ' Northern layout: HBABY and HITAL are read with column indexes 0 to 6 from left to right.
        If FlagHemiNord = True Then
            out = "TEMPORAIRES"
            g.DrawString(out, bf, brush_blue, xpos + 3, ypos + (12 * lineheight), New StringFormat)
            out = "21Dec."
            ' Date headings use x offsets 104 to 587, which differ slightly from the value offsets
            ' 91 to 574 used in the rows below. Both sets have to change together to keep the
            ' columns aligned.
            g.DrawString(out, bf, brush_black, xpos + 104, ypos + (12 * lineheight), New StringFormat)
            out = "21Jan./22Nov."
            g.DrawString(out, bf, brush_black, xpos + 160, ypos + (12 * lineheight), New StringFormat)
            out = "21Fev./21Oct."
            g.DrawString(out, bf, brush_black, xpos + 245, ypos + (12 * lineheight), New StringFormat)
            out = "20Mars/22sept."
            g.DrawString(out, bf, brush_black, xpos + 326, ypos + (12 * lineheight), New StringFormat)
            out = "21Avr.22Août"
            g.DrawString(out, bf, brush_black, xpos + 415, ypos + (12 * lineheight), New StringFormat)
            out = "22Mai/22Juil."
            g.DrawString(out, bf, brush_black, xpos + 496, ypos + (12 * lineheight), New StringFormat)
            out = "21Juin"
            g.DrawString(out, bf, brush_black, xpos + 587, ypos + (12 * lineheight), New StringFormat)
            ' nspd starts on the heading row. Each pass adds one line before drawing, so hour 0
            ' lands on row 13.
            nspd = ypos + (12 * lineheight)
            ' Snapshot of LigneTab taken before the first table. It is the value written back to
            ' LigneTab when a table runs out of room.
            nlignes = LigneTab
            ' Thirteen rows, for hours 0 to 12.
            For line = 0 To 12
                ' Only data rows count toward nlptp. Headings and the sunrise and sunset rows are
                ' left out, and subtracting 16 rows from lpp is the only allowance made for them
                ' and for the top header.
                If nlptp < (lpp - 16) Then
                    nspd = nspd + (1 * lineheight)
                    out = line & "H."
                    ' Single-digit hours get two leading spaces so the "H." lines up with
                    ' two-digit labels. For example, 7 prints as "  7H." and 12 prints as "12H.".
                    If line < 10 Then out = "  " & line & "H."
                    g.DrawString(out, af, brush_black, xpos + 32, nspd, New StringFormat)
                    ' TBi is read in blocks of 14 entries per date column. Entry 0 of each block
                    ' holds sunrise and sunset, and entries 1 to 13 hold hours 0 to 12. For
                    ' example, hour 5 in the third column is TBi(5 + 29) = TBi(34), which is block
                    ' start 28 plus 6.
                    out = TBi(line + 1).TeHTemp
                    g.DrawString(out, af, brush_black, xpos + 91, nspd, New StringFormat)
                    out = TBi(line + 15).TeHTemp
                    g.DrawString(out, af, brush_black, xpos + 164, nspd, New StringFormat)
                    out = TBi(line + 29).TeHTemp
                    g.DrawString(out, af, brush_black, xpos + 247, nspd, New StringFormat)
                    out = TBi(line + 43).TeHTemp
                    g.DrawString(out, af, brush_black, xpos + 332, nspd, New StringFormat)
                    out = TBi(line + 57).TeHTemp
                    g.DrawString(out, af, brush_black, xpos + 417, nspd, New StringFormat)
                    out = TBi(line + 71).TeHTemp
                    g.DrawString(out, af, brush_black, xpos + 497, nspd, New StringFormat)
                    out = TBi(line + 85).TeHTemp
                    g.DrawString(out, af, brush_black, xpos + 574, nspd, New StringFormat)

                    ' Counted only when a row was actually drawn, so the total reflects rows on
                    ' the page.
                    nlptp = nlptp + 1
                Else
                    ' When the page is full, the remaining rows of this table are dropped. The
                    ' headings of the later tables still print, but their loops exit on the first
                    ' pass because nlptp no longer changes.
                    LigneTab = nlignes
                    Exit For
                End If
            Next line
            'babyloniques
            nspd = nspd + (2 * lineheight)
            ' The Babylonian heading lands two rows below the last drawn row, with one blank row
            ' in between.
            out = "BABYLONIQUES"
            g.DrawString(out, bf, brush_blue, xpos, nspd, New StringFormat)
            out = "21Dec."
            g.DrawString(out, bf, brush_black, xpos + 104, nspd, New StringFormat)
            out = "21Jan./22Nov."
            g.DrawString(out, bf, brush_black, xpos + 160, nspd, New StringFormat)
            out = "21Fev./21Oct."
            g.DrawString(out, bf, brush_black, xpos + 245, nspd, New StringFormat)
            out = "20Mars/22sept."
            g.DrawString(out, bf, brush_black, xpos + 326, nspd, New StringFormat)
            out = "21Avr.22Août"
            g.DrawString(out, bf, brush_black, xpos + 415, nspd, New StringFormat)
            out = "22Mai/22Juil."
            g.DrawString(out, bf, brush_black, xpos + 496, nspd, New StringFormat)
            out = "21Juin"
            g.DrawString(out, bf, brush_black, xpos + 587, nspd, New StringFormat)
            ' The sunrise row follows the headings directly and is not counted in nlptp. It always
            ' prints, even after the row limit is hit.
            nspd = nspd + (1 * lineheight)
            out = "Lever du soleil"

            g.DrawString(out, af, brush_black, xpos + 9, nspd, New StringFormat)
            ' Sunrise times come from entry 0 of each 14-entry TBi block: 0, 14, 28, 42, 56, 70
            ' and 84.
            out = TBi(0).TeLever
            g.DrawString(out, af, brush_black, xpos + 91, nspd, New StringFormat)
            out = TBi(14).TeLever
            g.DrawString(out, af, brush_black, xpos + 164, nspd, New StringFormat)
            out = TBi(28).TeLever
            g.DrawString(out, af, brush_black, xpos + 247, nspd, New StringFormat)
            out = TBi(42).TeLever
            g.DrawString(out, af, brush_black, xpos + 332, nspd, New StringFormat)
            out = TBi(56).TeLever
            g.DrawString(out, af, brush_black, xpos + 417, nspd, New StringFormat)
            out = TBi(70).TeLever
            g.DrawString(out, af, brush_black, xpos + 497, nspd, New StringFormat)
            out = TBi(84).TeLever
            g.DrawString(out, af, brush_black, xpos + 574, nspd, New StringFormat)
            ' upHBABY sets the row count. If it is below 1, the loop body never runs and only the
            ' heading and sunrise rows appear.
            For line = 1 To upHBABY
                If nlptp < (lpp - 16) Then
                    nspd = nspd + (1 * lineheight)
                    out = "+" & line & "H."
                    ' Labels count hours after sunrise, such as "  +3H.", padded the same way as
                    ' the temporary hours.
                    If line < 10 Then out = "  +" & line & "H."
                    g.DrawString(out, af, brush_black, xpos + 27, nspd, New StringFormat)
                    ' The first HBABY index is the date column and the second is the hour after
                    ' sunrise.
                    out = HBABY(0, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 91, nspd, New StringFormat)
                    out = HBABY(1, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 164, nspd, New StringFormat)
                    out = HBABY(2, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 247, nspd, New StringFormat)
                    out = HBABY(3, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 332, nspd, New StringFormat)
                    out = HBABY(4, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 417, nspd, New StringFormat)
                    out = HBABY(5, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 497, nspd, New StringFormat)
                    out = HBABY(6, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 574, nspd, New StringFormat)
                    nlptp = nlptp + 1
                Else
                    LigneTab = nlignes
                    Exit For
                End If
            Next line
            'italiques
            nspd = nspd + (2 * lineheight)
            ' The Italic heading is shifted 12 units right, unlike the Babylonian heading at the
            ' margin.
            out = "ITALIQUES"
            g.DrawString(out, bf, brush_blue, xpos + 12, nspd, New StringFormat)
            out = "21Dec."
            g.DrawString(out, bf, brush_black, xpos + 104, nspd, New StringFormat)
            out = "21Jan./22Nov."
            g.DrawString(out, bf, brush_black, xpos + 160, nspd, New StringFormat)
            out = "21Fev./21Oct."
            g.DrawString(out, bf, brush_black, xpos + 245, nspd, New StringFormat)
            out = "20Mars/22sept."
            g.DrawString(out, bf, brush_black, xpos + 326, nspd, New StringFormat)
            out = "21Avr.22Août"
            g.DrawString(out, bf, brush_black, xpos + 415, nspd, New StringFormat)
            out = "22Mai/22Juil."
            g.DrawString(out, bf, brush_black, xpos + 496, nspd, New StringFormat)
            out = "21Juin"
            g.DrawString(out, bf, brush_black, xpos + 587, nspd, New StringFormat)
            nspd = nspd + (1 * lineheight)
            out = "Coucher du soleil"
            ' The sunset row is drawn at the margin and uses TeCoucher from the same block starts
            ' as the sunrise row.
            g.DrawString(out, af, brush_black, xpos, nspd, New StringFormat)
            out = TBi(0).TeCoucher

            g.DrawString(out, af, brush_black, xpos + 91, nspd, New StringFormat)
            out = TBi(14).TeCoucher
            g.DrawString(out, af, brush_black, xpos + 164, nspd, New StringFormat)
            out = TBi(28).TeCoucher
            g.DrawString(out, af, brush_black, xpos + 247, nspd, New StringFormat)
            out = TBi(42).TeCoucher
            g.DrawString(out, af, brush_black, xpos + 332, nspd, New StringFormat)
            out = TBi(56).TeCoucher
            g.DrawString(out, af, brush_black, xpos + 417, nspd, New StringFormat)
            out = TBi(70).TeCoucher
            g.DrawString(out, af, brush_black, xpos + 497, nspd, New StringFormat)
            out = TBi(84).TeCoucher
            g.DrawString(out, af, brush_black, xpos + 574, nspd, New StringFormat)
            ' upHITAL sets the row count. A value below 1 leaves only the heading and sunset rows.
            For line = 1 To upHITAL
                If nlptp < (lpp - 16) Then
                    nspd = nspd + (1 * lineheight)
                    out = "-" & line & "H. ou +" & 24 - line & "H."
                    If line < 10 Then out = "  -" & line & "H. ou +" & 24 - line & "H."
                    g.DrawString(out, af, brush_black, xpos + 7, nspd, New StringFormat)
                    ' Same column mapping as the Babylonian table: HITAL(0, line) goes under the
                    ' 21Dec. heading.
                    out = HITAL(0, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 91, nspd, New StringFormat)
                    out = HITAL(1, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 164, nspd, New StringFormat)
                    out = HITAL(2, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 247, nspd, New StringFormat)
                    out = HITAL(3, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 332, nspd, New StringFormat)
                    out = HITAL(4, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 417, nspd, New StringFormat)
                    out = HITAL(5, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 497, nspd, New StringFormat)
                    out = HITAL(6, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 574, nspd, New StringFormat)
                    nlptp = nlptp + 1
                Else
                    LigneTab = nlignes
                    Exit For
                End If
            Next line
        End If
        'Temporaires

        If FlagHemiSud = True Then
            ' Southern layout: this block repeats the northern one with the same headings,
            ' positions and TBi order.
            out = "TEMPORAIRES"
            g.DrawString(out, bf, brush_blue, xpos + 3, ypos + (12 * lineheight), New StringFormat)
            out = "21Dec."
            g.DrawString(out, bf, brush_black, xpos + 104, ypos + (12 * lineheight), New StringFormat)
            out = "21Jan./22Nov."
            g.DrawString(out, bf, brush_black, xpos + 160, ypos + (12 * lineheight), New StringFormat)
            out = "21Fev./21Oct."
            g.DrawString(out, bf, brush_black, xpos + 245, ypos + (12 * lineheight), New StringFormat)
            out = "20Mars/22sept."
            g.DrawString(out, bf, brush_black, xpos + 326, ypos + (12 * lineheight), New StringFormat)
            out = "21Avr.22Août"
            g.DrawString(out, bf, brush_black, xpos + 415, ypos + (12 * lineheight), New StringFormat)
            out = "22Mai/22Juil."
            g.DrawString(out, bf, brush_black, xpos + 496, ypos + (12 * lineheight), New StringFormat)
            out = "21Juin"
            g.DrawString(out, bf, brush_black, xpos + 587, ypos + (12 * lineheight), New StringFormat)
            nspd = ypos + (12 * lineheight)
            ' Taken again here so this block writes back the LigneTab value it started with.
            nlignes = LigneTab
            For line = 0 To 12
                ' The same shared budget applies. If the northern block also ran on this page, its
                ' rows already count against lpp - 16.
                If nlptp < (lpp - 16) Then
                    nspd = nspd + (1 * lineheight)
                    out = line & "H."
                    If line < 10 Then out = "  " & line & "H."
                    g.DrawString(out, af, brush_black, xpos + 32, nspd, New StringFormat)
                    ' TBi is read in the same block order as in the northern table, so the
                    ' temporary hours are not mirrored.
                    out = TBi(line + 1).TeHTemp
                    g.DrawString(out, af, brush_black, xpos + 91, nspd, New StringFormat)
                    out = TBi(line + 15).TeHTemp
                    g.DrawString(out, af, brush_black, xpos + 164, nspd, New StringFormat)
                    out = TBi(line + 29).TeHTemp
                    g.DrawString(out, af, brush_black, xpos + 247, nspd, New StringFormat)
                    out = TBi(line + 43).TeHTemp
                    g.DrawString(out, af, brush_black, xpos + 332, nspd, New StringFormat)
                    out = TBi(line + 57).TeHTemp
                    g.DrawString(out, af, brush_black, xpos + 417, nspd, New StringFormat)
                    out = TBi(line + 71).TeHTemp
                    g.DrawString(out, af, brush_black, xpos + 497, nspd, New StringFormat)
                    out = TBi(line + 85).TeHTemp
                    g.DrawString(out, af, brush_black, xpos + 574, nspd, New StringFormat)
                    nlptp = nlptp + 1
                Else
                    LigneTab = nlignes
                    Exit For
                End If
            Next line
            'babyloniques
            nspd = nspd + (2 * lineheight)
            out = "BABYLONIQUES"
            g.DrawString(out, bf, brush_blue, xpos, nspd, New StringFormat)
            out = "21Dec."
            g.DrawString(out, bf, brush_black, xpos + 104, nspd, New StringFormat)
            out = "21Jan./22Nov."
            g.DrawString(out, bf, brush_black, xpos + 160, nspd, New StringFormat)
            out = "21Fev./21Oct."
            g.DrawString(out, bf, brush_black, xpos + 245, nspd, New StringFormat)
            out = "20Mars/22sept."
            g.DrawString(out, bf, brush_black, xpos + 326, nspd, New StringFormat)
            out = "21Avr.22Août"
            g.DrawString(out, bf, brush_black, xpos + 415, nspd, New StringFormat)
            out = "22Mai/22Juil."
            g.DrawString(out, bf, brush_black, xpos + 496, nspd, New StringFormat)
            out = "21Juin"
            g.DrawString(out, bf, brush_black, xpos + 587, nspd, New StringFormat)
            nspd = nspd + (1 * lineheight)
            out = "Lever du soleil"

            g.DrawString(out, af, brush_black, xpos + 9, nspd, New StringFormat)
            ' Sunrise values keep the northern block order.
            out = TBi(0).TeLever
            g.DrawString(out, af, brush_black, xpos + 91, nspd, New StringFormat)
            out = TBi(14).TeLever
            g.DrawString(out, af, brush_black, xpos + 164, nspd, New StringFormat)
            out = TBi(28).TeLever
            g.DrawString(out, af, brush_black, xpos + 247, nspd, New StringFormat)
            out = TBi(42).TeLever
            g.DrawString(out, af, brush_black, xpos + 332, nspd, New StringFormat)
            out = TBi(56).TeLever
            g.DrawString(out, af, brush_black, xpos + 417, nspd, New StringFormat)
            out = TBi(70).TeLever
            g.DrawString(out, af, brush_black, xpos + 497, nspd, New StringFormat)
            out = TBi(84).TeLever
            g.DrawString(out, af, brush_black, xpos + 574, nspd, New StringFormat)
            ' The row count again comes from upHBABY.
            For line = 1 To upHBABY
                If nlptp < (lpp - 16) Then
                    nspd = nspd + (1 * lineheight)
                    out = "+" & line & "H."
                    If line < 10 Then out = "  +" & line & "H."
                    g.DrawString(out, af, brush_black, xpos + 27, nspd, New StringFormat)
                    ' Column indexes run from 6 down to 0. HBABY(6, line) prints under the 21Dec.
                    ' heading and HBABY(0, line) under 21Juin, which mirrors the northern order.
                    out = HBABY(6, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 91, nspd, New StringFormat)
                    out = HBABY(5, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 164, nspd, New StringFormat)
                    out = HBABY(4, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 247, nspd, New StringFormat)
                    out = HBABY(3, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 332, nspd, New StringFormat)
                    out = HBABY(2, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 417, nspd, New StringFormat)
                    out = HBABY(1, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 497, nspd, New StringFormat)
                    out = HBABY(0, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 574, nspd, New StringFormat)
                    nlptp = nlptp + 1
                Else
                    ' On overflow the rest of the Babylonian rows are dropped, and the Italic loop
                    ' that follows exits on its first pass.
                    LigneTab = nlignes
                    Exit For
                End If
            Next line
            'italiques
            nspd = nspd + (2 * lineheight)
            out = "ITALIQUES"
            g.DrawString(out, bf, brush_blue, xpos + 12, nspd, New StringFormat)
            out = "21Dec."
            g.DrawString(out, bf, brush_black, xpos + 104, nspd, New StringFormat)
            out = "21Jan./22Nov."
            g.DrawString(out, bf, brush_black, xpos + 160, nspd, New StringFormat)
            out = "21Fev./21Oct."
            g.DrawString(out, bf, brush_black, xpos + 245, nspd, New StringFormat)
            out = "20Mars/22sept."
            g.DrawString(out, bf, brush_black, xpos + 326, nspd, New StringFormat)
            out = "21Avr.22Août"
            g.DrawString(out, bf, brush_black, xpos + 415, nspd, New StringFormat)
            out = "22Mai/22Juil."
            g.DrawString(out, bf, brush_black, xpos + 496, nspd, New StringFormat)
            out = "21Juin"
            g.DrawString(out, bf, brush_black, xpos + 587, nspd, New StringFormat)
            nspd = nspd + (1 * lineheight)
            out = "Coucher du soleil"
            g.DrawString(out, af, brush_black, xpos, nspd, New StringFormat)
            ' Sunset values keep the same block order as in the northern table.
            out = TBi(0).TeCoucher

            g.DrawString(out, af, brush_black, xpos + 91, nspd, New StringFormat)
            out = TBi(14).TeCoucher
            g.DrawString(out, af, brush_black, xpos + 164, nspd, New StringFormat)
            out = TBi(28).TeCoucher
            g.DrawString(out, af, brush_black, xpos + 247, nspd, New StringFormat)
            out = TBi(42).TeCoucher
            g.DrawString(out, af, brush_black, xpos + 332, nspd, New StringFormat)
            out = TBi(56).TeCoucher
            g.DrawString(out, af, brush_black, xpos + 417, nspd, New StringFormat)
            out = TBi(70).TeCoucher
            g.DrawString(out, af, brush_black, xpos + 497, nspd, New StringFormat)
            out = TBi(84).TeCoucher
            g.DrawString(out, af, brush_black, xpos + 574, nspd, New StringFormat)
            ' The row count again comes from upHITAL.
            For line = 1 To upHITAL
                If nlptp < (lpp - 16) Then
                    nspd = nspd + (1 * lineheight)
                    out = "-" & line & "H. ou +" & 24 - line & "H."
                    If line < 10 Then out = "  -" & line & "H. ou +" & 24 - line & "H."
                    g.DrawString(out, af, brush_black, xpos + 7, nspd, New StringFormat)
                    ' Mirrored like the Babylonian rows: HITAL(6, line) goes in the leftmost date
                    ' column and HITAL(0, line) in the rightmost.
                    out = HITAL(6, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 91, nspd, New StringFormat)
                    out = HITAL(5, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 164, nspd, New StringFormat)
                    out = HITAL(4, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 247, nspd, New StringFormat)
                    out = HITAL(3, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 332, nspd, New StringFormat)
                    out = HITAL(2, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 417, nspd, New StringFormat)
                    out = HITAL(1, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 497, nspd, New StringFormat)
                    out = HITAL(0, line).Hms
                    g.DrawString(out, af, brush_black, xpos + 574, nspd, New StringFormat)
                    nlptp = nlptp + 1
                Else
                    ' The last overflow exit. Nothing is drawn after this loop, so any rows that
                    ' did not fit are simply omitted from the page.
                    LigneTab = nlignes
                    Exit For
                End If
            Next line
        End If
    End Sub

End Class
