' Fills the dgwGrille table with temporary, Babylonian and Italian hour data in one of two
' layouts, and rebuilds dgwTcol to hold a copy of that layout's header row. GrilleTemBabIta2 shows
' times across seven date columns. GrilleTemBabIta3 shows two coordinate pairs per hour. Each
' method resets the grid, adds a header row, then adds labelled TEMPORAIRES, BABYLONIQUES and
' ITALIQUES sections read from the TBi, HBABY, HITAL, HTempo, HBabylo and HItaliq arrays as they
' stand. It computes none of those values itself. Each ends by clearing the other grid flags and
' raising flagGrilleTemBabItaFait2 or 3 to match the layout shown.
#Region "Imports"
Option Explicit On
Option Strict On
#End Region

Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

#Region "Déclarations Privées"

#End Region

#Region "Sub"
    ''' <summary>
    ''' Builds the time layout: one hour-label column plus seven date columns, in a single row order
    ''' shared by both hemispheres.
    ''' </summary>
    Private Sub GrilleTemBabIta2()
        With dgwGrille.DefaultCellStyle
            .BackColor = Color.FromArgb(224, 224, 224)
            .ForeColor = Color.Black
            .SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgwGrille
            ' Setting ColumnCount to 0 removes every column and with it every row, so the grid is
            ' rebuilt from scratch on each call.
            .ColumnCount = 0 'nettoyage des colonnes
            .RowCount = 0 'nettoyage des lignes
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgwGrille
            .ColumnCount = 8
        End With
        ' The hemisphere flags are tested separately: if both are true, two full blocks are
        ' appended one after the other, and if neither is true, the grid has eight columns but no
        ' rows.
        If FlagHemiNord = True Then
            Dim rc = dgwGrille.Rows
            rc.Add("           HEURES           ", "         21Dec.        ", "  21Jan./22Nov.  ", "   21Fév./21Oct.  ", " 20Mars/22Sep.", "   21Avr./22Août  ", "   22Mai/22Juil.  ", "         21Juin         ")
            rc.Add(String.Empty)
            rc.Add("TEMPORAIRES")
            Dim t As Integer
            ' TBi is read in blocks of 14 per date column: column k takes TBi(t + 14*k), indices 1
            ' to 13 hold hours 0 to 12, and index 0 of each block holds sunrise and sunset. For
            ' example, t = 5 in the third date column reads TBi(33) under the label "  4 H.".
            For t = 1 To 13
                ' Single-digit labels (t up to 10, hours 0 to 9) get two leading spaces so they
                ' line up with the two-digit labels on the next line.
                If t <= 10 Then rc.Add(New Object() {"  " & CStr(t - 1) & " H.", TBi(t).TeHTemp, TBi(t + 14).TeHTemp, TBi(t + 28).TeHTemp, TBi(t + 42).TeHTemp, TBi(t + 56).TeHTemp, TBi(t + 70).TeHTemp, TBi(t + 84).TeHTemp})
                If t > 10 Then rc.Add(New Object() {CStr(t - 1) & " H.", TBi(t).TeHTemp, TBi(t + 14).TeHTemp, TBi(t + 28).TeHTemp, TBi(t + 42).TeHTemp, TBi(t + 56).TeHTemp, TBi(t + 70).TeHTemp, TBi(t + 84).TeHTemp})   'entrée de données
            Next
            rc.Add("")
            rc.Add("BABYLONIQUES")
            ' Sunrise comes from the first entry of each 14-entry block, TBi(0), TBi(14) and so on
            ' up to TBi(84).
            rc.Add("Lever du soleil", TBi(0).TeLever, TBi(14).TeLever, TBi(28).TeLever, TBi(42).TeLever, TBi(56).TeLever, TBi(70).TeLever, TBi(84).TeLever)
            Dim t1 As Integer
            For t1 = 1 To upHBABY
                ' The first index of HBABY picks the date column (0 to 6) and the second picks the
                ' hour. Only column 0 supplies the hour label, and labels below 10 are padded.
                If t1 < 10 Then rc.Add(New Object() {"  + " & HBABY(0, t1).Heure & " H.", HBABY(0, t1).Hms, HBABY(1, t1).Hms, HBABY(2, t1).Hms, HBABY(3, t1).Hms, HBABY(4, t1).Hms, HBABY(5, t1).Hms, HBABY(6, t1).Hms})
                If t1 >= 10 Then rc.Add(New Object() {"+ " & HBABY(0, t1).Heure & " H.", HBABY(0, t1).Hms, HBABY(1, t1).Hms, HBABY(2, t1).Hms, HBABY(3, t1).Hms, HBABY(4, t1).Hms, HBABY(5, t1).Hms, HBABY(6, t1).Hms})
            Next
            rc.Add("")
            rc.Add("ITALIQUES")
            rc.Add("Coucher du soleil", TBi(0).TeCoucher, TBi(14).TeCoucher, TBi(28).TeCoucher, TBi(42).TeCoucher, TBi(56).TeCoucher, TBi(70).TeCoucher, TBi(84).TeCoucher)
            Dim t2 As Integer
            For t2 = 1 To upHITAL
                ' The label shows both the stored hour and 24 minus the row number. For example,
                ' t2 = 3 gives "+ 21H." after the stored hour.
                If t2 < 10 Then rc.Add(New Object() {" " & HITAL(0, t2).Heure & "H.  ou  + " & CStr(24 - t2) & "H.", HITAL(0, t2).Hms, HITAL(1, t2).Hms, HITAL(2, t2).Hms, HITAL(3, t2).Hms, HITAL(4, t2).Hms, HITAL(5, t2).Hms, HITAL(6, t2).Hms})
                If t2 >= 10 Then rc.Add(New Object() {HITAL(0, t2).Heure & "H.  ou  + " & CStr(24 - t2) & "H.", HITAL(0, t2).Hms, HITAL(1, t2).Hms, HITAL(2, t2).Hms, HITAL(3, t2).Hms, HITAL(4, t2).Hms, HITAL(5, t2).Hms, HITAL(6, t2).Hms})
            Next
        End If
        If FlagHemiSud = True Then
            Dim rc = dgwGrille.Rows
            rc.Add("           HEURES           ", "         21Dec.        ", "  21Jan./22Nov.  ", "   21Fév./21Oct.  ", " 20Mars/22Sep.", "   21Avr./22Août  ", "   22Mai/22Juil.  ", "         21Juin         ")
            rc.Add(String.Empty)
            rc.Add("TEMPORAIRES")
            Dim t As Integer
            For t = 1 To 13
                If t <= 10 Then rc.Add(New Object() {"  " & CStr(t - 1) & " H.", TBi(t).TeHTemp, TBi(t + 14).TeHTemp, TBi(t + 28).TeHTemp, TBi(t + 42).TeHTemp, TBi(t + 56).TeHTemp, TBi(t + 70).TeHTemp, TBi(t + 84).TeHTemp})
                If t > 10 Then rc.Add(New Object() {CStr(t - 1) & " H.", TBi(t).TeHTemp, TBi(t + 14).TeHTemp, TBi(t + 28).TeHTemp, TBi(t + 42).TeHTemp, TBi(t + 56).TeHTemp, TBi(t + 70).TeHTemp, TBi(t + 84).TeHTemp})
            Next
            rc.Add("")
            rc.Add("BABYLONIQUES")
            rc.Add("Lever du soleil", TBi(0).TeLever, TBi(14).TeLever, TBi(28).TeLever, TBi(42).TeLever, TBi(56).TeLever, TBi(70).TeLever, TBi(84).TeLever)
            Dim t1 As Integer
            For t1 = 1 To upHBABY
                ' Here the HBABY columns are read in reverse order, index 6 first and index 0
                ' last, while the temporary rows and the sunrise and sunset rows keep the same
                ' order as in the northern block.
                If t1 < 10 Then rc.Add(New Object() {"  + " & HBABY(0, t1).Heure & " H.", HBABY(6, t1).Hms, HBABY(5, t1).Hms, HBABY(4, t1).Hms, HBABY(3, t1).Hms, HBABY(2, t1).Hms, HBABY(1, t1).Hms, HBABY(0, t1).Hms})
                If t1 >= 10 Then rc.Add(New Object() {"+ " & HBABY(0, t1).Heure & " H.", HBABY(6, t1).Hms, HBABY(5, t1).Hms, HBABY(4, t1).Hms, HBABY(3, t1).Hms, HBABY(2, t1).Hms, HBABY(1, t1).Hms, HBABY(0, t1).Hms})
            Next
            rc.Add("")
            rc.Add("ITALIQUES")
            rc.Add("Coucher du soleil", TBi(0).TeCoucher, TBi(14).TeCoucher, TBi(28).TeCoucher, TBi(42).TeCoucher, TBi(56).TeCoucher, TBi(70).TeCoucher, TBi(84).TeCoucher)
            Dim t2 As Integer
            For t2 = 1 To upHITAL
                ' The HITAL columns are reversed in the same way as HBABY above.
                If t2 < 10 Then rc.Add(New Object() {" " & HITAL(0, t2).Heure & "H.  ou  + " & CStr(24 - t2) & "H.", HITAL(6, t2).Hms, HITAL(5, t2).Hms, HITAL(4, t2).Hms, HITAL(3, t2).Hms, HITAL(2, t2).Hms, HITAL(1, t2).Hms, HITAL(0, t2).Hms})
                If t2 >= 10 Then rc.Add(New Object() {HITAL(0, t2).Heure & "H.  ou  + " & CStr(24 - t2) & "H.", HITAL(6, t2).Hms, HITAL(5, t2).Hms, HITAL(4, t2).Hms, HITAL(3, t2).Hms, HITAL(2, t2).Hms, HITAL(1, t2).Hms, HITAL(0, t2).Hms})
            Next
        End If

        ' dgwTcol is cleared and given only the header row, so it mirrors the column titles of
        ' dgwGrille.
        With dgwTcol
            .ColumnCount = 8
            .RowCount = 0
        End With
        With dgwTcol.Rows
            .Add("           HEURES           ", "         21Dec.        ", "  21Jan./22Nov.  ", "   21Fév./21Oct.  ", " 20Mars/22Sep.", "   21Avr./22Août  ", "   22Mai/22Juil.  ", "         21Juin         ")
        End With

        ' These flags record which grid is displayed. Clearing the others and raising
        ' flagGrilleTemBabItaFait2 marks this layout as the current one.
        flagGrilleDéclinaison = False
        flagGrilleMéridienne = False
        flagGrilleHeuresLégales = False
        flagTableauINACTemBabItaFait = True

        flagGrilleTemBabItaFait1 = False
        flagGrilleTemBabItaFait2 = True
        flagGrilleTemBabItaFait3 = False
    End Sub

    ''' <summary>
    ''' Builds the coordinate layout: for each hour, a P1 pair and a P2 pair of x and y values,
    ''' formatted as text and stored back into the source arrays before display.
    ''' </summary>
    Private Sub GrilleTemBabIta3()
        With dgwGrille.DefaultCellStyle
            .BackColor = Color.FromArgb(224, 224, 224)
            .ForeColor = Color.Black
            .SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgwGrille
            .ColumnCount = 0 'nettoyage des colonnes
            .RowCount = 0 'nettoyage des lignes
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgwGrille
            .ColumnCount = 7
        End With
        With dgwGrille.Rows
            ' Columns 1 and 4 only hold a "*" marker in data rows, to separate the two coordinate
            ' pairs.
            .Add("        HEURES        ", "P1>", "        x1         ", "        y1        ", "P2>", "        x2        ", "        y2        ")
            .Add(String.Empty)
            .Add("TEMPORAIRES")

            ' At latitudes up to and including 58, each hour's first point comes from entry 0 and
            ' its second from entry 1 of HTempo. Above 58, the points are searched for instead.
            If ValLATITUDE <= 58 Then
                Dim t As Integer
                For t = 0 To 12
                    'Chaînes de passage de VARIANT à STRING pour affichage dans Grid
                    HTempo(t, 0).strX1 = Format(HTempo(t, 0).x1, "#0.0000")
                    HTempo(t, 0).strY1 = Format(HTempo(t, 0).y1, "#0.0000")
                    HTempo(t, 0).strX2 = Format(HTempo(t, 1).x2, "#0.0000")
                    HTempo(t, 0).strY2 = Format(HTempo(t, 1).y2, "#0.0000")
                    ' A row is skipped when NH is unset or empty, because VB compares a Nothing
                    ' string as empty. The P1 columns receive the strX2/strY2 values and the P2
                    ' columns receive strX1/strY1.
                    If HTempo(t, 0).NH <> Nothing Then .Add(HTempo(t, 0).NH & " H.", "*", HTempo(t, 0).strX2, HTempo(t, 0).strY2, "*", HTempo(t, 0).strX1, HTempo(t, 0).strY1)
                Next
            End If

            If ValLATITUDE > 58 Then
                Dim t As Integer
                For t = 0 To 12
                    Dim u As Integer
                    ' The forward scan stores the first of the 188 entries with a nonzero x1 as
                    ' strX1/strY1.
                    For u = 0 To 187
                        If HTempo(t, u).x1 <> 0 Then
                            'Chaînes de passage de VARIANT à STRING pour affichage dans Grid
                            HTempo(t, 0).strX1 = Format(HTempo(t, u).x1, "#0.0000")
                            HTempo(t, 0).strY1 = Format(HTempo(t, u).y1, "#0.0000")
                            Exit For
                        End If
                    Next

                    ' The backward scan stores the last nonzero x1 entry as strX2/strY2, taking
                    ' x1/y1 rather than x2/y2. For example, if entries 5 to 40 are nonzero, P1
                    ' shows entry 40 and P2 shows entry 5. If only one entry is nonzero, both
                    ' pairs match.
                    For u = 187 To 0 Step -1
                        If HTempo(t, u).x1 <> 0 Then
                            'Chaînes de passage de VARIANT à STRING pour affichage dans Grid
                            HTempo(t, 0).strX2 = Format(HTempo(t, u).x1, "#0.0000")
                            HTempo(t, 0).strY2 = Format(HTempo(t, u).y1, "#0.0000")

                            ' NH is only set, and a row added, when some nonzero entry exists. An
                            ' hour with none adds no row, but any strX1/strY1 already stored stay
                            ' in place.
                            HTempo(t, 0).NH = CStr(t)
                            .Add(HTempo(t, 0).NH & " H.", "*", HTempo(t, 0).strX2, HTempo(t, 0).strY2, "*", HTempo(t, 0).strX1, HTempo(t, 0).strY1)
                            Exit For
                        End If
                    Next
                Next
            End If

            .Add(String.Empty)
            .Add("BABYLONIQUES")
            Dim t1 As Integer
            ' Babylonian hours 0 to 24 follow the same pattern as the low-latitude temporary
            ' hours: entries 0 and 1, a skip on empty NH, and the pairs swapped into P1/P2.
            For t1 = 0 To 24
                'Chaînes de passage de VARIANT à STRING pour affichage dans Grid
                HBabylo(t1, 0).strX1 = Format(HBabylo(t1, 0).x1, "#0.0000")
                HBabylo(t1, 0).strY1 = Format(HBabylo(t1, 0).y1, "#0.0000")
                HBabylo(t1, 0).strX2 = Format(HBabylo(t1, 1).x2, "#0.0000")
                HBabylo(t1, 0).strY2 = Format(HBabylo(t1, 1).y2, "#0.0000")

                If HBabylo(t1, 0).NH <> Nothing Then .Add(HBabylo(t1, 0).NH & " H.", "*", HBabylo(t1, 0).strX2, HBabylo(t1, 0).strY2, "*", HBabylo(t1, 0).strX1, HBabylo(t1, 0).strY1)
            Next

            .Add(String.Empty)
            .Add("ITALIQUES")
            Dim t2 As Integer
            ' Italian hours are listed from index 24 down to 0, so the rows appear in descending
            ' index order.
            For t2 = 24 To 0 Step -1
                'Chaînes de passage de VARIANT à STRING pour affichage dans Grid
                HItaliq(t2, 0).strX1 = Format(HItaliq(t2, 0).x1, "#0.0000")
                HItaliq(t2, 0).strY1 = Format(HItaliq(t2, 0).y1, "#0.0000")
                HItaliq(t2, 0).strX2 = Format(HItaliq(t2, 1).x2, "#0.0000")
                HItaliq(t2, 0).strY2 = Format(HItaliq(t2, 1).y2, "#0.0000")

                ' Unlike the sections above, P1 here shows strX1/strY1 and P2 shows strX2/strY2.
                If HItaliq(t2, 0).NH <> Nothing Then .Add(HItaliq(t2, 0).NH & " H.", "*", HItaliq(t2, 0).strX1, HItaliq(t2, 0).strY1, "*", HItaliq(t2, 0).strX2, HItaliq(t2, 0).strY2)
            Next
        End With

        With dgwTcol
            .ColumnCount = 7
            .RowCount = 0
        End With
        With dgwTcol.Rows
            .Add("        HEURES        ", "P1>", "        x1         ", "        y1        ", "P2>", "        x2        ", "        y2        ")
        End With

        flagGrilleDéclinaison = False
        flagGrilleMéridienne = False
        flagGrilleHeuresLégales = False
        flagTableauINACTemBabItaFait = True

        ' Raising flagGrilleTemBabItaFait3 and clearing 1 and 2 marks the coordinate layout as the
        ' current one.
        flagGrilleTemBabItaFait1 = False
        flagGrilleTemBabItaFait2 = False
        flagGrilleTemBabItaFait3 = True
    End Sub

#End Region

End Class
