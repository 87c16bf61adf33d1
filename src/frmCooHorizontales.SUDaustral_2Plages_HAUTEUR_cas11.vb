' Builds the altitude-line table for a gnomon face over two azimuth ranges, then filters it and
' turns it into drawable marks and labels. SUDaustral_2Plages_HAUTEUR_cas11 fills TBHt, where the
' first index is a 10° altitude column and the second is an azimuth row: the X abscissa sits in
' column 1 and each column holds its own Y. The first range's rows are followed by one separator
' row and then the second range's rows. The filter routine then blanks cells outside the TA and
' TA2 outlines, the table edges and the LimRDec radius. Titles are placed in TiDHaut, the flags
' are set, GrilleHauteur runs, and the drawing routine copies the surviving cells into DHaut with
' a mark size that depends on the azimuth.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    'celui de l'axe des x situé au milieu de la hauteur de la table

    Private Sub SUDaustral_2Plages_HAUTEUR_cas11()
        'Ht Astronomique du soleil en degrés oct deS2P1 azG0=) à NOON (azD=180°)
        'décliNaison plus petit que la latitude
        Dim Hteur As String = "Ht. = "
        Dim Deg As String = "°"
        Dim azLieu As String
        Dim HtRep As Double, azi As Double
        Dim LtRep As Double
        Dim i As Integer, j As Integer
        Dim ia As Integer, ja As Integer 'Allant de azG0 à azD
        Dim ia2 As Integer, ja2 As Integer  'azG2 à azD2
        Dim NbLigne As Integer 'Nombre de lignes des azimuts
        Dim col1 As Integer, col2 As Integer         'Colonnes à conserver
        Dim k As Integer

        'Inutile en cas = Décliniaison Sud (Solstice d'été, donc pas de Plage2)
        ' Azimuts Min et Max
        ia = CInt(azG) : ja = CInt(azD)
        ' The first range is walked upward from azG to azD, and the second range is walked
        ' downward from azG2.
        ia2 = CInt(azG2) : ja2 = CInt(azD2)


        ' One column per 10° of altitude, starting at 0°. For example, LHtMax = 65 gives 7
        ' columns: 0, 10, …, 60°.
        NColHaut = CInt(Math.Truncate(LHtMax / 10)) + 1
        ' The row count is both ranges plus 4 spare rows, one of them the separator. For example,
        ' 100→180 and 260→200 give 80 + 60 + 4 = 144. When the second range is reversed (ia2 <
        ' ja2), only the first range is sized.
        upTBHt = CInt(Math.Truncate(ja - ia) + (ia2 - ja2)) + 4
        If ia2 - ja2 < 0 Then upTBHt = CInt(Math.Truncate(ja - ia)) + 4
        ' The first index is the altitude column (1..NColHaut) and the second is the azimuth row
        ' (0..upTBHt). Row and column 0 exist but are only read, never filled here.
        ReDim TBHt(NColHaut + 1, upTBHt)
        'Remplissage TBHt des Hauteurs
        For j = 1 To NColHaut
            ' The labels go into the Hteur field of entries (1,1)…(1,NColHaut). For example, j = 4
            ' gives "Ht. = 30°".
            TBHt(1, j).Hteur = Hteur & (j - 1) * 10 & Deg
        Next j

        ' Alimenter les Valeurs
        ' A:Azimuts des axes inclinés, Ht:Hauteurs, Cd:Décliniaisons
        NbLigne = ja - ia

        ' Angle steps one degree per row. Row j holds azimuth ia + j − 1, because Angle is
        ' advanced at the end of the body.
        Angle = ia
        For j = 1 To NbLigne + 1
            ' An azimuth of exactly 0 ends the first range early. This leaves j short, which moves
            ' where the second range starts.
            If Angle = 0 Then Exit For
            azLieu = "° Est"
            azi = Angle
            If Angle = 180 Then azLieu = "° Sud" : azi = Angle
            ' Azimuths past 180 are shown as their distance back from 360. For example, 200
            ' becomes "160° Ouest".
            If Angle > 180 Then azLieu = "° Ouest" : azi = 360 - Angle
            TBHt(1, j).Azi = azi & azLieu
            TBHt(1, j).Aa = Angle
            'Azimuts Est : Calcul des Abscisses. angleDécli < 0
            LtRep = -(Math.Tan((angleDécli) - Angle * JP_DDR) * Sd)
            TBHt(1, j).Coté = -(Sd / Math.Cos(angleDécli - Angle * JP_DDR))
            TBHt(1, j).CooX = LtRep
            TBHt(1, j).HtX = Format(LtRep, "#0.0000")
            ' Rows that fall left of −DistBG are wiped. Zeroing Coté makes every height in the row
            ' come out as 0, and the empty Azi later marks those heights with the empty-cell
            ' marker.
            If TBHt(1, j).CooX < -DistBG Then
                TBHt(1, j).Azi = Nothing : TBHt(1, j).Aa = Nothing : TBHt(1, j).Coté = 0 : TBHt(1, j).CooX = 0
                TBHt(1, j).HtX = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
            End If
            Angle = ia + j
        Next j

        'Azimuts Ouest : Calcul des Abscisses. angleDécli < 0
        For j = j + 1 To upTBHt
            ' With no second range (both bounds 0), every row after the separator stays empty.
            If ia2 = 0 And ja2 = 0 Then Exit For
            azLieu = "° Ouest"
            Angle = ia2
            azi = Angle
            If Angle = 180 Then azLieu = "° Sud" : azi = Angle
            ' In this range the labels are reversed compared with the first: below 180 reads
            ' Ouest, and above 180 reads Est with 360 − Angle.
            If Angle > 180 Then azLieu = "° Est" : azi = 360 - Angle
            TBHt(1, j).Azi = azi & azLieu
            TBHt(1, j).Aa = Angle
            ' This is the same tangent as the first range but without the negation, so the second
            ' range lies on the other side of X = 0. It is clipped against DistBD instead of
            ' DistBG.
            LtRep = Math.Tan((angleDécli) - Angle * JP_DDR) * Sd
            TBHt(1, j).Coté = -(Sd / Math.Cos(angleDécli - Angle * JP_DDR))
            TBHt(1, j).CooX = LtRep
            TBHt(1, j).HtX = Format(LtRep, "#0.0000")
            If TBHt(1, j).CooX > DistBD Then
                TBHt(1, j).Azi = Nothing : TBHt(1, j).Aa = Nothing : TBHt(1, j).Coté = 0 : TBHt(1, j).CooX = 0
                TBHt(1, j).HtX = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
            End If
            ' ia2 is decremented instead of adding j. The loop is bounded by upTBHt, not by ja2.
            ia2 = ia2 - 1
        Next j

        ' Any height below −LimiteHt (table height minus DistBH) is blanked in both ranges.
        LimiteHt = HauteurTable - DistBH 'HautTbHt - DistBasTab
        k = 0
        For i = 1 To NColHaut
            For j = 1 To NbLigne + 1
                ' k runs from 0 beside i, so column i uses altitude (i − 1)·10°. The stored CooY
                ' equals Coté·tan(altitude).
                HtRep = TBHt(1, j).Coté * -Math.Tan((k * 10) * JP_DDR)
                'Effacer gnomon, si Hauteur < DistBasTab
                If optXYCentre.Checked = True Then HtRep = HtRep - Dlty
                TBHt(i, j).CooY = -HtRep
                ' Lim is a running sum over every cell of both ranges and is not reset in this
                ' method.
                Lim = Lim + HtRep
                TBHt(i, j).HtY = Format(-HtRep, "#0.0000")
                ' A row wiped by edge clipping has an empty Azi (compared against Nothing as an
                ' empty string), so all of its heights get the empty-cell marker.
                If TBHt(1, j).Azi = Nothing Then TBHt(i, j).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                If -HtRep < -LimiteHt Then
                    TBHt(i, j).CooY = Nothing
                    TBHt(i, j).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                End If
            Next j
            ' After the inner loop j = NbLigne + 2, so the separator row gets the separator marker
            ' in every column.
            TBHt(i, j).Azi = Chr(32) & Chr(32) & Chr(32) & Chr(42) & Chr(42) & Chr(42) & Chr(32) & Chr(32) & Chr(32)
            TBHt(i, j).HtX = Chr(32) & Chr(32) & Chr(32) & Chr(42) & Chr(42) & Chr(42) & Chr(32) & Chr(32) & Chr(32)
            TBHt(i, j).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(42) & Chr(42) & Chr(42) & Chr(32) & Chr(32) & Chr(32)
            ' This is the same calculation for the second range, starting just past the separator.
            For j = j + 1 To upTBHt
                HtRep = TBHt(1, j).Coté * -Math.Tan((k * 10) * JP_DDR)
                If optXYCentre.Checked = True Then HtRep = HtRep - Dlty
                TBHt(i, j).CooY = -HtRep
                Lim = Lim + HtRep
                TBHt(i, j).HtY = Format(-HtRep, "#0.0000")
                If TBHt(1, j).Azi = Nothing Then TBHt(i, j).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                If -HtRep < -LimiteHt Then
                    TBHt(i, j).CooY = Nothing
                    TBHt(i, j).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                End If
            Next j
            k = k + 1
        Next i

        ' The filter must run after TBHt is filled and before the titles are placed, because the
        ' title search looks for cells not holding the empty-cell marker.
        SUDaustral_2Plages_HAUTEURfiltre_cas11() 'filtres pour P2P1 et Autres

        'Placer les Titres relatifs aux Hauteurs
        'Les plages de titres ont un espace de 3 
        'col2 collone incrémentée pour chaque ligne de titre
        'ligne 2 : Plage1 de N$ - DécArd à P1 SudDA
        'ligne 2 : Plage1 de S$ - DécArd à P1 SudDA
        'lignes 3,4,5, si besoin Plage2 de P1.. à Sud 
        upTiDHaut = NColHaut : ReDim TiDHaut(3, upTiDHaut)

        ' Only columns from 10° up get a title. Row 1 of TiDHaut holds first-range titles and row
        ' 3 holds second-range titles.
        For i = 2 To NColHaut 'Titre Heures
            col1 = 0 : col2 = 0
            'Boucle : de Nord à P1: Ht. des Supports au Sud
            For j = 0 To NbLigne + 1
                ' col1 is the first non-empty row and col2 is the last non-empty row in the first
                ' range. Row 0 is included but holds no HtY from this file.
                If TBHt(i, j).HtY <> Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) Then col1 = j : Exit For
            Next j
            For j = NbLigne + 1 To 0 Step -1
                If TBHt(i, j).HtY <> Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) Then col2 = j : Exit For
            Next j

            ' A column with one or no surviving cell ends the loop, so no higher altitude gets a
            ' first-range title either.
            If col1 = col2 Then Exit For

            ' The title goes at the middle row, using CInt banker's rounding. For example, rows 3
            ' and 8 give 5.5 → 6, and rows 3 and 6 give 4.5 → 4.
            j = CInt((col2 + col1) / 2)
            TiDHaut(1, i).Titre = "+ " & (i - 1) * 10 & "°"
            TiDHaut(1, i).X = TBHt(1, j).CooX
            HtRep = TBHt(i, j).CooY
            If HtRep = Nothing Then TiDHaut(1, i).Titre = Nothing 'Plus de Trop Plein
            ' A height already below the limit is doubled before use as the title Y.
            If -HtRep < -LimiteHt Then HtRep = HtRep * 2
            TiDHaut(1, i).Y = HtRep
        Next i
        'Filtres Ht. Titre 2e Rangée - Ligne 3
        For i = 2 To NColHaut 'i : Dcre des Heures
            'Boucle : de Sud (Valeur Max jusqu'à P1-1 valeur de HTY 
            For j = upTBHt To NbLigne + 2 Step -1
                ' Here col1 is the last non-empty row counted from the bottom, and col2 is the
                ' first non-empty row after the separator.
                If TBHt(i, j).HtY <> Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) Then col1 = j : Exit For
            Next j
            For j = NbLigne + 3 To upTBHt
                If TBHt(i, j).HtY <> Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) Then col2 = j : Exit For
            Next j

            If col1 = col2 Then Exit For

            ' This leans three quarters of the way toward col1. For example, col2 = 20 and col1 =
            ' 40 give 30 + 5 = 35.
            j = CInt(((col2 + col1) / 2) + ((col1 - col2) / 4))
            TiDHaut(3, i).Titre = "+ " & (i - 1) * 10 & "°"
            TiDHaut(3, i).X = TBHt(1, j).CooX
            HtRep = TBHt(i, j).CooY
            If HtRep = Nothing Then TiDHaut(3, i).Titre = Nothing 'Plus de Trop Plein
            If -HtRep < -LimiteHt Then HtRep = HtRep * 2
            TiDHaut(3, i).Y = HtRep
        Next i

        ' A title whose Y ended at 0 (Nothing for a numeric) is dropped. Row 2 is never filled in
        ' this file.
        For i = 1 To NColHaut
            If TiDHaut(1, i).Y = Nothing Then TiDHaut(1, i).Titre = Nothing
            If TiDHaut(2, i).Y = Nothing Then TiDHaut(2, i).Titre = Nothing
            If TiDHaut(3, i).Y = Nothing Then TiDHaut(3, i).Titre = Nothing
        Next i

        ' These flags are set before GrilleHauteur so the grid drawing sees the height mode and
        ' the finished calculation.
        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False
        flagAzi_HT_Calculfait = True

        'Tracer Graphiques symétriques des heures / midi
        GrilleHauteur()
        ' DHaut is filled last, from the filtered TBHt and the positioned titles.
        SUDaustral_2Plages_HAUTEURdessin_cas11()
    End Sub

    Private Sub SUDaustral_2Plages_HAUTEURfiltre_cas11()
        'Eliminer HTY negatifs car extérieurs aux Bords et  
        'entourer les Hauteurs Gnomon extérieures au Cadre d'un rectangle
        'Analyse vecteur haut Polygone Décliniaison
        Dim k As Integer
        Dim i As Integer, j As Integer
        Dim Aa0 As Single
        Dim CooY As Single
        Dim PCaX As Single, PCaY As Single
        Dim PCaTanα As Double, DétCaTanα As Double
        Dim Lt As Double
        Dim Col33 As Single
        Dim PCbX As Single, PCbY As Single

        ' Plage1 is the last row of the first range. This puts the separator at Plage1 + 1 and
        ' starts the second range at Plage1 + 2, matching the fill loops.
        Plage1 = CInt(Math.Round(azD - azG) + 1)
        ' Col33 takes the Y of the first TA point that starts a rising-X segment. It stays 0 when
        ' every segment has non-rising X.
        For k = 0 To upTA - 1
            Col33 = 0
            PCaX = TA(k).X : PCaY = TA(k).Y
            PCbX = TA(k + 1).X : PCbY = TA(k + 1).Y
            ' A point with both coordinates 0 (Nothing for Single) ends the outline.
            If PCbX = Nothing And PCbY = Nothing Then Exit For
            If PCaX < PCbX Then Col33 = TA(k).Y : Exit For
        Next k

        'Analyse du vecteur bas
        For k = 0 To upTA - 1
            PCaX = TA(k).X : PCaY = TA(k).Y
            PCbX = TA(k + 1).X : PCbY = TA(k + 1).Y
            If PCbX = Nothing And PCbY = Nothing Then Exit For
            'Champ de l'Etoile
            If PCaX >= PCbX Then
                ' A segment whose X does not rise is treated as the right field, and only the
                ' first-range rows are tested against it.
                For i = 0 To Plage1
                    Aa0 = TBHt(1, i).CooX
                    ' Rows at or right of xDécembre are cleared entirely when Col33 is 0;
                    ' otherwise only the cells above Col33 are cleared.
                    If Aa0 >= xDécembre Then
                        For j = 1 To NColHaut
                            ' Dlty is added only in style-droit mode, because centre mode already
                            ' stored it in CooY.
                            If optXYStyleDroit.Checked = True Then CooY = TBHt(j, i).CooY + Dlty
                            If optXYCentre.Checked = True Then CooY = TBHt(j, i).CooY
                            If Col33 = 0 Then
                                TBHt(j, i).CooY = Nothing
                                TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                            End If
                            If Col33 <> 0 Then
                                If CooY > Col33 Then
                                    TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                                End If
                            End If
                        Next j
                    End If

                    'Dans le champ Droit : Si BasTab<CooY<Hauteur SID0 alors TBHt(i,j).HtY
                    If Aa0 <= PCaX And Aa0 >= PCbX Then
                        For j = 1 To NColHaut
                            If optXYStyleDroit.Checked = True Then CooY = TBHt(j, i).CooY + Dlty
                            If optXYCentre.Checked = True Then CooY = TBHt(j, i).CooY
                            If CooY >= PCbY Then
                                ' The cell's angle seen from PCb is compared with the segment's
                                ' angle. For example, with PCb = (0,0) and PCa = (10,5), the
                                ' segment is atan 0.5 ≈ 0.46. A cell at (4,1) gives atan 0.25 ≈
                                ' 0.24 and is cleared, while a cell at (4,3) gives ≈ 0.64 and is
                                ' kept.
                                PCaTanα = Math.Atan((PCaY - PCbY) / (PCaX - PCbX))
                                DétCaTanα = Math.Atan((CooY - PCbY) / (Aa0 - PCbX))
                                If DétCaTanα < PCaTanα Then
                                    'En dessous de SID0, on supprime
                                    TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                                End If
                            End If
                            If Col33 = 0 Then
                                If CooY <= PCbY Then
                                    TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                                End If
                            End If

                            If Col33 Then
                                If CooY <= PCbY And CooY > Col33 Then
                                    TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                                End If
                            End If
                            ' Cells below DécembreY are also cleared inside the segment's X span.
                            If CooY < DécembreY Then
                                TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                            End If
                        Next j
                    End If
                Next i
            End If

            'Champ Gauche cas d'un Decembre plus grand que Juin. Signe Moins, du Nord vers le Sud 
            If PCaX < PCbX Then
                For i = 0 To Plage1
                    Aa0 = TBHt(1, i).CooX
                    ' For a rising segment, only cells at or under Col33 are tested. A cell is
                    ' cleared if it lies above the segment line or at or above PCaY.
                    If Aa0 >= PCaX And Aa0 <= PCbX Then
                        For j = 1 To NColHaut
                            If optXYStyleDroit.Checked = True Then CooY = TBHt(j, i).CooY + Dlty
                            If optXYCentre.Checked = True Then CooY = TBHt(j, i).CooY
                            If CooY <= Col33 Then
                                If CooY >= PCbY Then
                                    PCaTanα = Math.Atan((PCaY - PCbY) / (PCbX - PCaX))
                                    DétCaTanα = Math.Atan((CooY - PCbY) / (PCbX - Aa0))
                                    If DétCaTanα > PCaTanα Then
                                        TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                                    End If

                                    If CooY >= PCaY Then
                                        TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                                    End If
                                End If
                            End If
                        Next j
                    End If

                    'Dans le champ Gauche, on supprime les points extérieurs aux droites PCaX
                    If Aa0 > DécembreX Then
                        For j = 1 To NColHaut
                            If optXYStyleDroit.Checked = True Then CooY = TBHt(j, i).CooY + Dlty
                            If optXYCentre.Checked = True Then CooY = TBHt(j, i).CooY
                            If CooY <= Col33 Then                 'Col33 valeur de la hauteur intersecance Gauche de déc hHT à DécHtY(i

                                ' Clearing TBHt(1,i).CooX moves the whole row's abscissa to 0 for
                                ' the later radius test and for drawing.
                                TBHt(1, i).CooX = Nothing : TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                            End If
                        Next j
                    End If

                    ' With Col33 set, rows right of xDécembre lose their 0° cell.
                    If Aa0 > xDécembre Then
                        If Col33 <> 0 Then
                            TBHt(1, i).CooY = Nothing : TBHt(1, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                        End If
                    End If
                Next i
            End If 'azD > azG 
        Next k

        ' The separator marker is rewritten on the 0° cell, since the loops above can overwrite it
        ' with the empty-cell marker.
        TBHt(1, Plage1 + 1).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(42) & Chr(42) & Chr(42) & Chr(32) & Chr(32) & Chr(32)

        For k = 0 To upTA2 - 1
            PCaX = TA2(k).X : PCaY = TA2(k).Y
            PCbX = TA2(k + 1).X : PCbY = TA2(k + 1).Y
            ' The second range is clipped against TA2 in the same way, stopping at its all-zero
            ' point.
            If PCbX = Nothing And PCbY = Nothing Then Exit For
            'TBHT(1, Plage1 + 2) : Bornage du champ droit. On supprime ce qui est extérieur à SID0
            For i = Plage1 + 2 To upTBHt
                Aa0 = TBHt(1, i).CooX
                For j = 1 To NColHaut
                    If optXYStyleDroit.Checked = True Then CooY = TBHt(j, i).CooY + Dlty
                    If optXYCentre.Checked = True Then CooY = TBHt(j, i).CooY

                    ' The orientation of the second December point chooses which of two mirrored
                    ' clipping rules applies.
                    If xDécembre2 >= Décembre2X Then
                        If Aa0 <= PCaX And Aa0 >= PCbX Then
                            'Plan Champ droit,condition de 2de plage valide
                            If CooY >= PCaY And CooY <= PCbY Then
                                ' Here the angles are measured from the vertical (dx over dy), and
                                ' a cell whose angle exceeds the segment's is cleared.
                                PCaTanα = Math.Atan((PCaX - PCbX) / (PCbY - PCaY))
                                DétCaTanα = Math.Atan((PCaX - Aa0) / (CooY - PCaY))
                                If DétCaTanα > PCaTanα Then
                                    TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                                End If
                            End If
                            'Plan Champ droit,condition de 2de plage valide
                            If CooY < PCaY Then TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                            If CooY < yDécembre2 Then TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                        End If

                        If Aa0 < Décembre2X Then
                            TBHt(1, i).CooX = Nothing : TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                        End If
                        If CooY < yDécembre2 Then TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                    End If

                    ' In the mirrored case, a cell is cleared when its angle is below the
                    ' segment's, when it lies above PCaY, or when it lies at or left of
                    ' xDécembre2.
                    If xDécembre2 < Décembre2X Then
                        If Aa0 >= PCaX And Aa0 <= PCbX Then
                            'Plan Champ droit,condition de 2de plage valide
                            If CooY >= PCaY And CooY <= PCbY Then
                                PCaTanα = Math.Atan((PCbX - PCaX) / (PCbY - PCaY))
                                DétCaTanα = Math.Atan((Aa0 - PCaX) / (CooY - PCaY))
                                If DétCaTanα < PCaTanα Then
                                    TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                                End If
                            End If
                            'Plan Champ droit,condition de 2de plage valide
                            If CooY > PCaY Then TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                            If Aa0 <= xDécembre2 Then TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                        End If

                        If Aa0 <= xDécembre2 Then TBHt(j, i).CooY = Nothing : TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                    End If
                Next j 'NColHaut
            Next i 'ligne des Azimut
        Next k

        ' The separator marker is restored again after the TA2 pass.
        TBHt(1, Plage1 + 1).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(42) & Chr(42) & Chr(42) & Chr(32) & Chr(32) & Chr(32)

        'Suppression Colone après suppression de colonnes hautes ou Gauches ou droites
        For j = 1 To NColHaut
            ' In each column, if the first data row is set, the first of rows 0–2 followed by an
            ' empty cell is itself marked empty.
            i = 0
            Do
                If TBHt(j, 0).CooY <> Nothing And TBHt(j, i + 1).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) Then TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) : Exit Do
                i = i + 1
            Loop While i <= 2
            ' Only the first isolated cell, an empty cell then a value then an empty cell, is
            ' removed per column before the loop exits.
            For i = 0 To upTBHt - 2
                If TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) And TBHt(j, i + 1).CooY <> Nothing Then
                    If TBHt(j, i + 2).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) Then
                        TBHt(j, i + 1).CooY = Nothing : TBHt(j, i + 1).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                        Exit For
                    End If
                End If
            Next i
        Next j
        'fin Suppression ligne croisée par Colonne 

        'Suppression des Abscisses et Hauteurs situés hors de LimRDec
        For i = 0 To upTBHt
            For j = 1 To NColHaut
                If optXYStyleDroit.Checked = True Then
                    Aa0 = TBHt(1, i).CooX
                    CooY = TBHt(j, i).CooY + Dlty
                End If
                If optXYCentre.Checked = True Then
                    Aa0 = TBHt(1, i).CooX : CooY = TBHt(j, i).CooY
                End If
                ' The distance from the origin is compared with LimRDec. For example, X = 3 and Y
                ' = 4 give 5, which is cleared when LimRDec is 4.5.
                Lt = Math.Sqrt(Math.Abs((Aa0) ^ 2) + Math.Abs((CooY) ^ 2))
                If Lt > LimRDec Then
                    TBHt(j, i).CooY = Nothing
                    TBHt(j, i).HtY = Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32)
                End If
            Next j
        Next i

    End Sub

    Private Sub SUDaustral_2Plages_HAUTEURdessin_cas11()
        'Déclaration des variables 2Plages cas 11
        Dim i As Integer
        Dim j As Integer, k As Integer
        Dim LatArDg As Double
        Dim rdc1 As Single, rdc2 As Single, rdc3 As Single
        Dim col1 As Integer
        Dim l As Single

        'Calcul de la Latitude en degrès
        LatArDg = Math.Abs(Latitude) * JP_RDD
        ' These are the three mark sizes: 2, 4 and 5 times uTCx.
        rdc1 = uTCx * 2 : rdc2 = uTCx * 4 : rdc3 = uTCx * 5

        'Lancement du tracé dessin Gnomon :
        '1ère étape, Remplissage de DHaut(,) avec les valeurs x,y
        upDHaut = upTBHt : ReDim DHaut(NColHaut, upDHaut)
        ' k numbers the DHaut rows from 1, one per TBHt row, whether or not any cell in that row
        ' survived.
        k = 1 : flag2plages = True
        If optXYStyleDroit.Checked Then
            For i = 0 To Plage1
                For j = 1 To NColHaut
                    If TBHt(j, i).HtY <> Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) Then
                        DHaut(j, k).R = rdc1 : DHaut(j, k).X = TBHt(1, i).CooX - rdc1 / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + rdc1 / 2
                        ' The fractional part of Aa/10 picks the size. For example, 135 gives 0.5
                        ' → rdc2, 140 gives 0 → rdc3, and 137 keeps rdc1. X and Y are offset by
                        ' half of R.
                        If TBHt(1, i).Aa / 10 - Math.Truncate(TBHt(1, i).Aa / 10) = 0.5 Then DHaut(j, k).R = rdc2 : DHaut(j, k).X = TBHt(1, i).CooX - rdc2 / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + rdc2 / 2
                        If TBHt(1, i).Aa / 10 - Math.Truncate(TBHt(1, i).Aa / 10) = 0 Then DHaut(j, k).R = rdc3 : DHaut(j, k).X = TBHt(1, i).CooX - rdc3 / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + rdc3 / 2
                        ' A row at xCe gets a zero mark so nothing is drawn there.
                        If TBHt(1, i).CooX = xCe Then DHaut(j, k).R = 0 : DHaut(j, k).X = 0 : DHaut(j, k).Y = 0 'Cercle Vacant du Gnomon
                    End If
                Next j
                k = k + 1
            Next i
        End If
        If optXYCentre.Checked Then
            For i = 0 To Plage1
                For j = 1 To NColHaut
                    If TBHt(j, i).HtY <> Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) Then
                        DHaut(j, k).R = rdc1 : DHaut(j, k).X = TBHt(1, i).CooX - rdc1 / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + rdc1 / 2
                        If TBHt(1, i).Aa / 10 - Math.Truncate(TBHt(1, i).Aa / 10) = 0.5 Then DHaut(j, k).R = rdc2 : DHaut(j, k).X = TBHt(1, i).CooX - rdc2 / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + rdc2 / 2
                        If TBHt(1, i).Aa / 10 - Math.Truncate(TBHt(1, i).Aa / 10) = 0 Then DHaut(j, k).R = rdc3 : DHaut(j, k).X = TBHt(1, i).CooX - rdc3 / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + rdc3 / 2
                        If TBHt(1, i).CooX = xCe Then DHaut(j, k).R = 0 : DHaut(j, k).X = 0 : DHaut(j, k).Y = 0 'Cercle Vacant du Gnomon
                        ' Centre mode also leaves the xSd row blank.
                        If TBHt(1, i).CooX = xSd Then DHaut(j, k).R = 0 : DHaut(j, k).X = 0 : DHaut(j, k).Y = 0 'Cercle Vacant du Gnomon
                    End If
                Next j
                k = k + 1
            Next i
        End If

        'Remplissage des Titres relatifs aux Hauteurs P1 à Sud 
        'Encadrement de la largeur des titres avec la marge pour avoir la marge centrée sur la longitude
        For i = 1 To upTiDHaut
            ' Each title is shifted left by half its length times 2·uTCx, or times 9·uTCx when the
            ' latitude is under 23°. For example, "+ 30°" has length 5, so it moves 5·uTCx left at
            ' latitudes of 23° and above.
            col1 = Len(TiDHaut(1, i).Titre) : l = col1
            ' The Y shift uses the mean of uTCx and uTCy, times 14 or 16.
            If LatArDg >= 23 Then TiDHaut(1, i).X = TiDHaut(1, i).X - (l / 2) * 2 * uTCx : TiDHaut(1, i).Y = TiDHaut(1, i).Y + 14 * (uTCx + uTCy) / 2
            If LatArDg < 23 Then TiDHaut(1, i).X = TiDHaut(1, i).X - (l / 2) * 9 * uTCx : TiDHaut(1, i).Y = TiDHaut(1, i).Y + 16 * (uTCx + uTCy) / 2
        Next i

        'Remplissage DHaut à partir de Sud Pour dessiner les Supports Sud
        If optXYStyleDroit.Checked Then
            ' This starts at Plage1 + 2, skipping the separator column. k carries on from the
            ' first range, and its last value stays below upDHaut.
            For i = Plage1 + 2 To upTBHt - 1
                For j = 1 To NColHaut
                    If TBHt(j, i).HtY <> Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) Then
                        DHaut(j, k).R = rdc1 : DHaut(j, k).X = TBHt(1, i).CooX - rdc1 / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + rdc1 / 2
                        If TBHt(1, i).Aa / 10 - Math.Truncate(TBHt(1, i).Aa / 10) = 0.5 Then DHaut(j, k).R = rdc2 : DHaut(j, k).X = TBHt(1, i).CooX - rdc2 / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + rdc2 / 2
                        If TBHt(1, i).Aa / 10 - Math.Truncate(TBHt(1, i).Aa / 10) = 0 Then DHaut(j, k).R = rdc3 : DHaut(j, k).X = TBHt(1, i).CooX - rdc3 / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + rdc3 / 2
                        If TBHt(1, i).CooX = xCe Then DHaut(j, k).R = 0 : DHaut(j, k).X = 0 : DHaut(j, k).Y = 0 'Cercle Vacant du Gnomon
                    End If
                Next j
                k = k + 1
            Next i
        End If
        If optXYCentre.Checked Then
            For i = Plage1 + 2 To upTBHt - 1
                For j = 1 To NColHaut
                    If TBHt(j, i).HtY <> Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(45) & Chr(45) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) Then
                        DHaut(j, k).R = rdc1 : DHaut(j, k).X = TBHt(1, i).CooX - rdc1 / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + rdc1 / 2
                        If TBHt(1, i).Aa / 10 - Math.Truncate(TBHt(1, i).Aa / 10) = 0.5 Then DHaut(j, k).R = rdc2 : DHaut(j, k).X = TBHt(1, i).CooX - rdc2 / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + rdc2 / 2
                        If TBHt(1, i).Aa / 10 - Math.Truncate(TBHt(1, i).Aa / 10) = 0 Then DHaut(j, k).R = rdc3 : DHaut(j, k).X = TBHt(1, i).CooX - rdc3 / 2 : DHaut(j, k).Y = TBHt(j, i).CooY + rdc3 / 2
                        If TBHt(1, i).CooX = xCe Then DHaut(j, k).R = 0 : DHaut(j, k).X = 0 : DHaut(j, k).Y = 0 'Cercle Vacant du Gnomon
                        If TBHt(1, i).CooX = xSd Then DHaut(j, k).R = 0 : DHaut(j, k).X = 0 : DHaut(j, k).Y = 0 'Cercle Vacant du Gnomon
                    End If
                Next j
                k = k + 1
            Next i
        End If

        '2e étape du dessin, Remplissage des Titres relatifs aux Hauteurs P1 à Sud 
        'Plage1 à Sud
        'Encadrement de la largeur des titres avec la marge pour avoir la marge centrée sur la longitude
        For k = 1 To upTiDHaut
            ' The width comes from the row‑1 title, whose text matches row 3's whenever both were
            ' set. For latitudes under 23°, row 3 uses a factor of uTCx instead of 9·uTCx.
            col1 = Len(TiDHaut(1, k).Titre) : l = col1
            If LatArDg >= 23 Then TiDHaut(3, k).X = TiDHaut(3, k).X - (l / 2) * 2 * uTCx : TiDHaut(3, k).Y = TiDHaut(3, k).Y + 14 * (uTCx + uTCy) / 2
            If LatArDg < 23 Then TiDHaut(3, k).X = TiDHaut(3, k).X - (l / 2) * uTCx : TiDHaut(3, k).Y = TiDHaut(3, k).Y + 16 * (uTCx + uTCy) / 2
        Next k
    End Sub


    Private Sub RécupParam()
        ' The table size is shown with three decimals, and the edge distances with four.
        txtLargeurTab.Text = Format(LargeurTable, "#0.000") : txtHauteurTab.Text = Format(HauteurTable, "#0.000")
        ' DistBG bounds the first range's left clipping and DistBH sets LimiteHt, so this must run
        ' before SUDaustral_2Plages_HAUTEUR_cas11 for those bounds to apply.
        DistBG = SDbG : DistBH = SDbH
        DistSdBordG = 0 : DistSdBordH = 0
        txtDistBGauche.Text = Format(SDbG, "#0.0000")
        txtDistHautTab.Text = Format(SDbH, "#0.0000")
    End Sub

End Class
