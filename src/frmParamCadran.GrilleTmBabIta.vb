' Partial frmParamCadran routines that rebuild the dgwGrille table for one of four views from
' arrays held in the imported modules: legal-hour angles, temporary hours for each date,
' temporary, babylonian and italic hours across seven dates, and the P1/P2 position table. Each
' routine deletes and re-creates the columns, writes the column titles as an ordinary first row
' because the real column headers are hidden, then appends one row per array entry. dgwTCol gets
' only the same title row. The routines only read the module arrays and their up* bounds, so those
' must be filled before a call. Each routine ends by setting the shared flags that record which
' view is on screen.
Imports RenbeFen.Module1
Imports RenbeFen.Module2

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    '########################################################################
    '########################################################################
    ' GRILLE DES ANGLES DES HEURES LEGALES                                  '
    ' Affichage de EqHL()                                                   '
    '########################################################################
    Private Sub GrilleHeuresLégales()
        Dim i As Integer
        '
        ' Afichage ou pas de La Table de tps
        '
        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False
        '
        ' Propriétés du datagridview grille des hl
        '
        With dgwGrille.DefaultCellStyle
            .BackColor = Color.FromArgb(224, 224, 224)
            .ForeColor = Color.Black
            .SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgwGrille
            ' Setting ColumnCount to 0 removes every column, and with them every row. The column
            ' count set just after then creates fresh text columns, so nothing from the previous
            ' view remains.
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised    'pour affichage en relief de l'entête ligne
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgwGrille
            ' There are eight columns, matching the eight values per EqTpHL entry. Rows.Add fills
            ' the cells left to right, and a call with fewer values leaves the remaining cells
            ' empty.
            .ColumnCount = 8
        End With
        With dgwGrille.Rows
            ' With ColumnHeadersVisible False, this first added row acts as the visible title row.
            ' Data therefore starts at grid row 1, and the spaces in the titles widen the
            ' auto-sized text.
            .Add("         Date         ", "Correction", "  Angle tabulaire  ", " Tg et Cotg A.T. ", " Angle de position ", "     Report     ", "   ", "  Intersection  ")
            ' Entries are read from index 1 through upEqTpHL, so EqTpHL(0) is never shown. If
            ' upEqTpHL is below 1, only the title row appears.
            For i = 1 To upEqTpHL
                .Add(EqTpHL(i).EqDate, EqTpHL(i).EqCorrection, EqTpHL(i).EqAhor, EqTpHL(i).EqTgAHor, EqTpHL(i).EqAPosition, EqTpHL(i).EqRpt, EqTpHL(i).EqTouC, EqTpHL(i).EqIntersection)
            Next i
        End With
        ' dgwTCol is cut to the same eight columns and emptied of rows, then given only the title
        ' row. Its data rows are not filled by this routine.
        With dgwTCol
            .ColumnCount = 8
            .RowCount = 0
        End With
        With dgwTCol.Rows
            .Add("         Date         ", "Correction", "  Angle tabulaire  ", " Tg et Cotg A.T. ", " Angle de position ", "     Report     ", "   ", "  Intersection  ")
        End With
        '
        ' AVERTISSEMENT
        ' Propriété 
        '
        lblAvertissement.BackColor = Color.FromArgb(224, 224, 224)    'Blanc fumé
        lblAvertissement.ForeColor = Color.FromArgb(0, 0, 192)
        lblAvertissement.Enabled = True
        ' Only OmbreCoef values 3, 4 and 5 set the warning text. Any other value leaves whatever
        ' text the label already held.
        If OmbreCoef = 3 Then lblAvertissement.Text = "                                                o_Le soleil est sous l'horizon.    | _Le soleil est derrière le plan du cadran.    x_L'ombre est 3 fois plus longue que le style."
        If OmbreCoef = 4 Then lblAvertissement.Text = "                                                o_Le soleil est sous l'horizon.    | _Le soleil est derrière le plan du cadran.    x_L'ombre est 4 fois plus longue que le style."
        If OmbreCoef = 5 Then lblAvertissement.Text = "                                                o_Le soleil est sous l'horizon.    | _Le soleil est derrière le plan du cadran.    x_L'ombre est 5 fois plus longue que le style."

        '
        ' EtatDeFlag
        '
        flagGrilleDéclinaison = False
        flagGrilleHeuresLégales = True
        flagGrilleMéridienne = False
        flagGrilleTemBabItaFait1 = False
        flagGrilleTemBabItaFait2 = False
        flagGrilleTemBabItaFait3 = False
        flagTableauTemBabItaFait = False
        '
        ' Label(s) Boutons
        ' Propriétés 
        '
        cmdTemBabIta.Text = "Calculer les heures temporaires, babyloniques, italiques.     (1/3)"
        cmdTemBabIta.BackColor = Color.FromArgb(255, 128, 255)
        lblTableFait.Enabled = False
        lblTableFait.Visible = False
    End Sub
    '########################################################################
    ' GRILLE DES ANGLES DES HEURES TEMPORAIRES                              '
    ' Affichage de TBi()                                                    '
    '########################################################################
    Private Sub GrilleTmBabIta1()
        ' Lists TBi one entry per row, six values each. Unlike the legal-hour grid, the loop
        ' starts at index 0.
        Dim i As Integer
        '
        ' Afichage ou pas de La Table de tps
        '
        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False

        With dgwGrille.DefaultCellStyle
            .BackColor = Color.FromArgb(224, 224, 224)
            .ForeColor = Color.Black
            .SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised    'pour affichage en relief de l'entête ligne
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgwGrille
            .ColumnCount = 6
        End With
        With dgwGrille.Rows
            .Add("           Date          ", " Déclinaison ", "        Lever        ", "     Coucher     ", "      Heure      ", "Heures temporaires ")
            ' The loop runs from 0 to upTBi inclusive, so the grid holds upTBi + 2 rows counting
            ' the title row.
            For i = 0 To upTBi
                .Add(TBi(i).TeDate, TBi(i).TeDeclinaison, TBi(i).TeLever, TBi(i).TeCoucher, TBi(i).TeHeure, TBi(i).TeHTemp)
            Next i
        End With
        '
        ' GRILLE DES ANGLES DES HEURES TEMPORAIRES COLORIEE         
        ' Affichage de TCol()                                       
        '
        With dgwTCol
            .ColumnCount = 6
            .RowCount = 0
        End With
        With dgwTCol.Rows
            .Add("           Date          ", " Déclinaison ", "        Lever        ", "     Coucher     ", "      Heure      ", "Heures temporaires ")   'entetes des colonnes
        End With
        '
        ' Label(s) Boutons, etat
        ' Propriétés 
        '
        lblTableFait.Enabled = False
        lblTableFait.Visible = False
        '
        ' restoration des booleans Fait Cmd
        '
        flagGrilleDéclinaison = False
        flagGrilleHeuresLégales = False
        flagGrilleMéridienne = False

        flagTableauTemBabItaFait = True
        flagGrilleTemBabItaFait1 = True
        flagGrilleTemBabItaFait2 = False
        flagGrilleTemBabItaFait3 = False

    End Sub
    '########################################################################
    ' GRILLE DES ANGLES DES HEURES TEMPORAIRES ET BABYLONIQUES ET ITALIQUES '
    ' Affichage de TBi() puis HBABY()                                      '
    ' Affichage de TBi() puis HITAL()                                      '
    '########################################################################
    Private Sub GrilleTmbabIta2()
        ' Turns the flat TBi array into a table with the hours as rows and seven dates as columns,
        ' and adds rows for the babylonian and italic hours taken from HBABY and HITAL.
        Dim i As Integer
        '
        ' Afichage ou pas de La Table de tps
        '
        lblInfoTemporaires.Enabled = False
        lblInfoTemporaires.Visible = False
        lblOrdre1.Visible = False
        lblOrdre1.Enabled = False
        lblOrdre2.Visible = False
        lblOrdre2.Enabled = False
        lblOrdre3.Visible = False

        With dgwGrille.DefaultCellStyle
            .BackColor = Color.FromArgb(224, 224, 224)
            .ForeColor = Color.Black
            .SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised    'pour affichage en relief de l'entête ligne
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgwGrille
            .ColumnCount = 8
        End With
        ' The northern and southern blocks are tested separately. If both flags are True, both
        ' tables are appended one after the other. If neither is True, dgwGrille is left with
        ' columns but no rows.
        If FlagHemiNord Then
            With dgwGrille.Rows
                .Add("           HEURES           ", "         21Dec.        ", "  21Jan./22Nov.  ", "   21Fév./21Oct.  ", " 20Mars/22Sep.", "   21Avr./22Août  ", "   22Mai/22Juil.  ", "         21Juin         ")
                .Add("")
                .Add("TEMPORAIRES")
                ' TBi is read as seven blocks of 14 entries, one block per date column: block
                ' offset 14*k for column k (0 to 6). In each block, entry 0 holds the sunrise and
                ' sunset times, and entries 1 to 13 hold temporary hours 0 to 12. For example, i =
                ' 3 gives the label "  2 H." and reads TBi(3), TBi(17), TBi(31) … TBi(87). The
                ' highest index read is 84 + 13 = 97.
                For i = 1 To 13
                    ' The two branches differ only in the leading spaces. Labels 0 to 9 get two
                    ' spaces so that they line up with the two-digit labels 10 to 12.
                    If i <= 10 Then
                        .Add("  " & CStr(i - 1) & " H.", TBi(i).TeHTemp, TBi(i + 14).TeHTemp, TBi(i + 28).TeHTemp, TBi(i + 42).TeHTemp, TBi(i + 56).TeHTemp, TBi(i + 70).TeHTemp, TBi(i + 84).TeHTemp)
                    End If
                    If i > 10 Then
                        .Add("" & CStr(i - 1) & " H.", TBi(i).TeHTemp, TBi(i + 14).TeHTemp, TBi(i + 28).TeHTemp, TBi(i + 42).TeHTemp, TBi(i + 56).TeHTemp, TBi(i + 70).TeHTemp, TBi(i + 84).TeHTemp)
                    End If
                Next
                .Add("")
                .Add("BABYLONIQUES")
                ' The sunrise time from each block's entry 0 (indices 0, 14, … 84) heads the
                ' babylonian rows, which count hours from sunrise.
                .Add("Lever du soleil", TBi(0).TeLever, TBi(14).TeLever, TBi(28).TeLever, TBi(42).TeLever, TBi(56).TeLever, TBi(70).TeLever, TBi(84).TeLever)
                ' HBABY is indexed (date column, hour). The row label uses the Heure of date
                ' column 0 for the whole row, so every date column is taken to share the same hour
                ' number at each index.
                For i = 1 To upHBABY
                    If i < 10 Then
                        ' The padding test uses the loop index i, not the Heure value printed, so
                        ' the alignment depends on the two agreeing in width.
                        .Add("  + " & CStr(HBABY(0, i).Heure) & " H.", HBABY(0, i).Hms, HBABY(1, i).Hms, HBABY(2, i).Hms, HBABY(3, i).Hms, HBABY(4, i).Hms, HBABY(5, i).Hms, HBABY(6, i).Hms)
                    End If
                    If i >= 10 Then
                        .Add("+ " & CStr(HBABY(0, i).Heure) & " H.", HBABY(0, i).Hms, HBABY(1, i).Hms, HBABY(2, i).Hms, HBABY(3, i).Hms, HBABY(4, i).Hms, HBABY(5, i).Hms, HBABY(6, i).Hms)
                    End If
                Next
                .Add("")
                .Add("ITALIQUES")
                ' The italic rows are anchored on each block's sunset time, mirroring the sunrise
                ' row used for the babylonian hours.
                .Add("Coucher du soleil", TBi(0).TeCoucher, TBi(14).TeCoucher, TBi(28).TeCoucher, TBi(42).TeCoucher, TBi(56).TeCoucher, TBi(70).TeCoucher, TBi(84).TeCoucher)
                ' Each label shows both the stored Heure and 24 - i. For example, i = 5 prints
                ' HITAL(0,5).Heure followed by "ou  + 19H.".
                For i = 1 To upHITAL
                    If i < 10 Then
                        .Add(" " & CStr(HITAL(0, i).Heure) & "H.  ou  + " & CStr(24 - i) & "H.", HITAL(0, i).Hms, HITAL(1, i).Hms, HITAL(2, i).Hms, HITAL(3, i).Hms, HITAL(4, i).Hms, HITAL(5, i).Hms, HITAL(6, i).Hms)
                    End If
                    If i >= 10 Then
                        .Add(CStr(HITAL(0, i).Heure) & "H.  ou  + " & CStr(24 - i) & "H.", HITAL(0, i).Hms, HITAL(1, i).Hms, HITAL(2, i).Hms, HITAL(3, i).Hms, HITAL(4, i).Hms, HITAL(5, i).Hms, HITAL(6, i).Hms)
                    End If
                Next
            End With
        End If

        ' In the southern hemisphere, the temporary rows and the sunrise and sunset rows keep the
        ' northern order. Only the HBABY and HITAL columns are reversed: date index 6 goes under
        ' the first ("21Dec.") column and index 0 under the last, while the column titles stay the
        ' same.
        If FlagHemiSud Then
            With dgwGrille.Rows
                .Add("           HEURES           ", "         21Dec.        ", "  21Jan./22Nov.  ", "   21Fév./21Oct.  ", " 20Mars/22Sep.", "   21Avr./22Août  ", "   22Mai/22Juil.  ", "         21Juin         ")
                .Add("")
                .Add("TEMPORAIRES")
                For i = 1 To 13
                    If i <= 10 Then
                        .Add("  " & CStr(i - 1) & " H.", TBi(i).TeHTemp, TBi(i + 14).TeHTemp, TBi(i + 28).TeHTemp, TBi(i + 42).TeHTemp, TBi(i + 56).TeHTemp, TBi(i + 70).TeHTemp, TBi(i + 84).TeHTemp)
                    End If
                    If i > 10 Then
                        .Add("" & CStr(i - 1) & " H.", TBi(i).TeHTemp, TBi(i + 14).TeHTemp, TBi(i + 28).TeHTemp, TBi(i + 42).TeHTemp, TBi(i + 56).TeHTemp, TBi(i + 70).TeHTemp, TBi(i + 84).TeHTemp)
                    End If
                Next

                .Add("")
                .Add("BABYLONIQUES")
                .Add("Lever du soleil", TBi(0).TeLever, TBi(14).TeLever, TBi(28).TeLever, TBi(42).TeLever, TBi(56).TeLever, TBi(70).TeLever, TBi(84).TeLever)
                For i = 1 To upHBABY
                    If i < 10 Then
                        .Add("  + " & CStr(HBABY(0, i).Heure) & " H.", HBABY(6, i).Hms, HBABY(5, i).Hms, HBABY(4, i).Hms, HBABY(3, i).Hms, HBABY(2, i).Hms, HBABY(1, i).Hms, HBABY(0, i).Hms)
                    End If
                    If i >= 10 Then
                        .Add("+ " & CStr(HBABY(0, i).Heure) & " H.", HBABY(6, i).Hms, HBABY(5, i).Hms, HBABY(4, i).Hms, HBABY(3, i).Hms, HBABY(2, i).Hms, HBABY(1, i).Hms, HBABY(0, i).Hms)
                    End If
                Next
                .Add("")
                .Add("ITALIQUES")
                .Add("Coucher du soleil", TBi(0).TeCoucher, TBi(14).TeCoucher, TBi(28).TeCoucher, TBi(42).TeCoucher, TBi(56).TeCoucher, TBi(70).TeCoucher, TBi(84).TeCoucher)
                For i = 1 To upHITAL
                    If i < 10 Then
                        ' The italic rows reverse the columns the same way as the babylonian rows
                        ' above, from HITAL(6, i) down to HITAL(0, i).
                        .Add(" " & CStr(HITAL(0, i).Heure) & "H.  ou  + " & CStr(24 - i) & "H.", HITAL(6, i).Hms, HITAL(5, i).Hms, HITAL(4, i).Hms, HITAL(3, i).Hms, HITAL(2, i).Hms, HITAL(1, i).Hms, HITAL(0, i).Hms)
                    End If
                    If i >= 10 Then
                        .Add(CStr(HITAL(0, i).Heure) & "H.  ou  + " & CStr(24 - i) & "H.", HITAL(6, i).Hms, HITAL(5, i).Hms, HITAL(4, i).Hms, HITAL(3, i).Hms, HITAL(2, i).Hms, HITAL(1, i).Hms, HITAL(0, i).Hms)
                    End If
                Next
            End With
        End If
        '
        ' GRILLE DES ANGLES DES HEURES VULGAIRES PAR JOUR LORSQU'IL Y A 2 LEVER ET 2 COUCHER   
        ' Affichage de TCol()                                                                  
        '
        With dgwTCol
            .ColumnCount = 8
            .RowCount = 0
        End With
        With dgwTCol.Rows
            .Add("           HEURES           ", "         21Dec.        ", "  21Jan./22Nov.  ", "   21Fév./21Oct.  ", " 20Mars/22Sep.", "   21Avr./22Août  ", "   22Mai/22Juil.  ", "         21Juin         ")    'entetes des colonnes
        End With
        '
        ' Label(s) Boutons, etat
        ' Propriétés 
        '
        lblTableFait.Enabled = False
        lblTableFait.Visible = False
        '
        ' restoration des booleans Fait Cmd
        '
        flagGrilleDéclinaison = False
        flagGrilleHeuresLégales = False
        flagGrilleMéridienne = False

        ' This call marks the second TemBabIta view; the first and third step flags are cleared.
        flagTableauTemBabItaFait = True
        flagGrilleTemBabItaFait1 = False
        flagGrilleTemBabItaFait2 = True
        flagGrilleTemBabItaFait3 = False

    End Sub
    '########################################################################
    ' GRILLE DES TEMPORAIRES VULGAIRES BABY ET ITALI POUR P1                '
    ' P2. Affichage de Htempo et de Hbabylo et de Hitaliq                   '
    ' Calcul de TabTempo,TabBabylo, TabItali                                '
    '########################################################################
    '########################################################################
    ' AU REGARD DES REGLES DE LA 1ER REBELION
    '   Soleil de Nord:  on garde la première. P1 
    '   Soleil de Sud: on garde la deuxième. P2. 
    'P1<----P2 POUR TOUS LES CADRANS
    '########################################################################
    Private Sub GrilleTmbabIta3()
        Dim i As Integer
        '
        ' Afichage ou pas de La Table de tps
        '
        lblInfoTemporaires.Enabled = True
        lblInfoTemporaires.Visible = True
        lblTableFait.Enabled = True
        lblTableFait.Visible = True

        With dgwGrille.DefaultCellStyle
            .BackColor = Color.FromArgb(224, 224, 224)
            .ForeColor = Color.Black
            .SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With

        With dgwGrille
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised    'pour affichage en relief de l'entête ligne
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With

        With dgwGrille
            ' There are eleven columns: the hour label, then a "P1>" marker column followed by
            ' four P1 values, then a "P2>" marker column followed by four P2 values. The marker
            ' columns stay empty in data rows.
            .ColumnCount = 11
        End With
        '########################################################################
        ' tant que le fichier n'est pas calculé !Non( calcultableok)
        '########################################################################
        If FlagCalculTableOk = False Then
            With dgwGrille.Rows
                .Add("       HEURES       ", "P1>", "Angle de position", "    Report    ", "   ", "    C->P1    ", "P2>", "Angle de position", "    Report    ", "   ", "    C->P2    ")
                .Add("")
                ' The section row places "P1" and "P2" under the two marker columns and leaves the
                ' value columns blank.
                .Add("TEMPORAIRES", "P1", "", "", "", "", "P2")
                ' The second index selects the position: 0 supplies the P1 fields (Apos1, Report1,
                ' HouV1, PtoC1) and 1 supplies the P2 fields. The row label comes from the index-0
                ' entry only.
                For i = 0 To 12
                    ' In VB, = Nothing compares against the default value of NH's type, so entries
                    ' still at their default are skipped and leave no gap row. The empty Then
                    ' branch is what makes the skip.
                    If HTempo(i, 0).NH = Nothing Then
                    Else
                        .Add(HTempo(i, 0).NH & " H.", "", HTempo(i, 0).Apos1, HTempo(i, 0).Report1, HTempo(i, 0).HouV1, HTempo(i, 0).PtoC1, "", HTempo(i, 1).Apos2, HTempo(i, 1).Report2, HTempo(i, 1).HouV2, HTempo(i, 1).PtoC2)
                    End If
                Next
                .Add("")
                .Add("BABYLONIQUES", "P1", "", "", "", "", "P2")
                ' Babylonian entries are scanned over indices 0 to 24, and only the set ones
                ' produce rows.
                For i = 0 To 24
                    If HBabylo(i, 0).NH = Nothing Then
                    Else
                        .Add(HBabylo(i, 0).NH & " H.", "", HBabylo(i, 0).Apos1, HBabylo(i, 0).Report1, HBabylo(i, 0).HouV1, HBabylo(i, 0).PtoC1, "", HBabylo(i, 1).Apos2, HBabylo(i, 1).Report2, HBabylo(i, 1).HouV2, HBabylo(i, 1).PtoC2)
                    End If
                Next
                .Add("")
                .Add("ITALIQUES", "P1", "", "", "", "", "P2")
                ' Italic entries are listed from index 24 down to 0, so they appear in the reverse
                ' order of the babylonian rows.
                For i = 24 To 0 Step -1
                    If HItaliq(i, 0).NH = Nothing Then
                    Else
                        .Add(HItaliq(i, 0).NH & " H.", "", HItaliq(i, 0).Apos1, HItaliq(i, 0).Report1, HItaliq(i, 0).HouV1, HItaliq(i, 0).PtoC1, "", HItaliq(i, 1).Apos2, HItaliq(i, 1).Report2, HItaliq(i, 1).HouV2, HItaliq(i, 1).PtoC2)
                    End If
                Next
            End With
        End If
        '########################################################################
        ' si le fichier est calculeTourneDegreCalculOK est vrai
        '########################################################################
        If FlagCalculTableOk Then
            With dgwGrille.Rows
                .Add("       HEURES       ", "P1>", "Angle de position", "    Report    ", "   ", "    C->P1    ", "P2>", "Angle de position", "    Report    ", "   ", "    C->P2    ")
                .Add("")
                .Add("TEMPORAIRES", "P1", "", "", "", "", "P2")
                ' Entries whose heure equals its type's default are skipped, so any unset slot up
                ' to upTabTempo is simply left out.
                For i = 0 To upTabTempo
                    If TabTempo(i).heure = Nothing Then
                    Else
                        .Add(TabTempo(i).heure & " H.", "", TabTempo(i).Apos1, TabTempo(i).Report1, TabTempo(i).HouV1, TabTempo(i).PtoC1, "", TabTempo(i).Apos2, TabTempo(i).Report2, TabTempo(i).HouV2, TabTempo(i).PtoC2)
                    End If
                Next
                .Add("")
                .Add("BABYLONIQUES", "P1", "", "", "", "", "P2")
                For i = 0 To upTabBabylo
                    If TabBabylo(i).heure = Nothing Then
                    Else
                        .Add(TabBabylo(i).heure & " H.", "", TabBabylo(i).Apos1, TabBabylo(i).Report1, TabBabylo(i).HouV1, TabBabylo(i).PtoC1, "", TabBabylo(i).Apos2, TabBabylo(i).Report2, TabBabylo(i).HouV2, TabBabylo(i).PtoC2)
                    End If
                Next
                .Add("")
                .Add("ITALIQUES", "P1", "", "", "", "", "P2")
                ' The italic table is also shown from its top index down to 0, matching the order
                ' used in the uncomputed branch.
                For i = upTabItali To 0 Step -1
                    If TabItali(i).heure = Nothing Then
                    Else
                        .Add(TabItali(i).heure & " H.", "", TabItali(i).Apos1, TabItali(i).Report1, TabItali(i).HouV1, TabItali(i).PtoC1, "", TabItali(i).Apos2, TabItali(i).Report2, TabItali(i).HouV2, TabItali(i).PtoC2)
                    End If
                Next
            End With
        End If
        '
        ' GRILLE DES TEMPORAIRES COLORIEE         
        ' Affichage de TCol() pour P1           
        ' Affichage de TCol() pour P2   
        With dgwTCol
            .ColumnCount = 11
            .RowCount = 0
        End With
        With dgwTCol.Rows
            .Add("       HEURES       ", "P1>", "Angle de position", "    Report    ", "   ", "    C->P1    ", "P2>", "Angle de position", "    Report    ", "   ", "    C->P2    ")    'entetes des colonnes
        End With

        '
        '    Label(s) Boutons, etat
        ' Propriétés 
        '
        lblTableFait.Enabled = True
        lblTableFait.Visible = True
        '
        ' restoration des booleans Fait Cmd
        '
        flagGrilleDéclinaison = False
        flagGrilleHeuresLégales = False
        flagGrilleMéridienne = False

        ' This call marks the third TemBabIta view. As in the other two temporary views,
        ' flagTableauTemBabItaFait stays True, and only this step's flag is set among the three.
        flagTableauTemBabItaFait = True
        flagGrilleTemBabItaFait1 = False
        flagGrilleTemBabItaFait2 = False
        flagGrilleTemBabItaFait3 = True

    End Sub
End Class
