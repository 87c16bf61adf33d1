' Computes plotting data for a morning sundial layout with two azimuth ranges. The altitude
' routine fills TBHt with one row per degree of azimuth and one column per 10° of altitude, blanks
' rows that fall outside the table, then places the '+ n°' curve labels in TiDHaut before calling
' GrilleHauteur and the drawing routine. The azimuth routine reads TBAzi instead and turns each
' cell into a square marker in DAzi, plus a column title position in TDAzi. Both routines branch
' on optXYStyleDroit and optXYCentre; centre mode shifts X by Dltx and Y by -Dlty. Both finish by
' setting shared flags.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmCooHorizontales
	Inherits System.Windows.Forms.Form
	
    Private Sub SUDmatin_2Plages_AZIMUTHdessin_cas9()

        Dim HtCote As Single
        Dim DessiCarreter As Single 'Points Pl
        Dim DessiCarétoile As Single  ' Points Moy
        Dim DessiCarteroide As Single  ' Points Gr

        ' Sizes scale with uTCx; with uTCx = 1 the squares are 2, 4 and 5 units wide. X is shifted
        ' left and Y up by half the side, so the square is centred on the point.
        DessiCarreter = (uTCx) * 2   'petits carrés
        DessiCarétoile = (uTCx) * 4  'moyens carrés
        DessiCarteroide = (uTCx) * 5

        Dim I As Integer
        Dim j As Integer
        Dim k As Integer
        Dim calcTaille As Integer
        Dim sommehauteurs As Single

        upDAzi = upTBAzi
        ' DAzi is resized to TBAzi's row count; ReDim without Preserve discards the previous
        ' markers.
        ReDim DAzi(NColAzi, upDAzi)

        I = 1
        If (optXYStyleDroit.Checked = True) Then
            For k = 3 To upDAzi
                For j = 1 To NColAzi
                    DAzi(j, I).R = DessiCarreter
                    ' X always comes from row 4 of the column, so every marker in a column shares
                    ' one X; only Y follows row k.
                    DAzi(j, I).X = TBAzi(j, 4).CooX - DessiCarreter / 2
                    DAzi(j, I).Y = TBAzi(j, k).CooY + DessiCarreter / 2

                    If (TBAzi(j, k).CooY = 0) Or (TBAzi(j, k).CooY = 0) Then
                        DAzi(j, I).X = -LargeurTable * 3
                    End If

                    ' The medium and large branches recompute R, X and Y, so they replace the
                    ' small-square values and any earlier hide, and they carry their own hide
                    ' tests.
                    If (TBAzi(1, k - 3).Aa / 10 - System.Math.Truncate(TBAzi(1, k - 3).Aa / 10)) = 0.5 Then
                        DAzi(j, I).R = DessiCarétoile
                        DAzi(j, I).X = TBAzi(j, 4).CooX - DessiCarétoile / 2
                        DAzi(j, I).Y = TBAzi(j, k).CooY + DessiCarétoile / 2
                        ' Y is sent off the table only when both row 4 and row k have zero height;
                        ' a cell showing the placeholder text is hidden through X instead.
                        If (TBAzi(j, 4).CooY = 0 And TBAzi(j, k).CooY = 0) Then
                            DAzi(j, I).Y = -HauteurTable * 3
                        End If
                        If (TBAzi(j, k).AziY = "     --     ") Then
                            DAzi(j, I).X = -LargeurTable * 3
                        End If
                    End If
                    If (TBAzi(1, k - 3).Aa / 10 - System.Math.Truncate(TBAzi(1, k - 3).Aa / 10)) = 0 Then
                        DAzi(j, I).R = DessiCarteroide
                        DAzi(j, I).X = TBAzi(j, 4).CooX - DessiCarteroide / 2
                        DAzi(j, I).Y = TBAzi(j, k).CooY + DessiCarteroide / 2
                        If (TBAzi(j, 4).CooY = 0 And TBAzi(j, k).CooY = 0) Then
                            DAzi(j, I).Y = -HauteurTable * 3
                        End If
                        If (TBAzi(j, k).AziY = "     --     ") Then
                            DAzi(j, I).X = -LargeurTable * 3
                        End If

                    End If

                Next j
                I = I + 1
            Next k
            '-------------------------------------
            'la Plage Ouest
            For j = 1 To NColAzi
                ' The column title goes above the first row, from 3 onward, with a nonzero height.
                ' X is moved left by twice the title length in uTCx units, so an 8-character title
                ' starts 16·uTCx left of the column; Y is raised by 20·uTCy. A column with no such
                ' row keeps its previous title position.
                For k = 3 To upDAzi
                    If TBAzi(j, k).CooY = 0 Then
                    Else
                        calcTaille = Len(TDAzi(j, 1).Titre)
                        HtCote = calcTaille
                        TDAzi(j, 1).pAzX = TBAzi(j, 4).CooX - ((HtCote / 2) * 4) * uTCx 'deltatx
                        TDAzi(j, 1).pAzY = TBAzi(j, k).CooY + 20 * uTCy
                        Exit For
                    End If
                Next k
            Next j

            For j = 1 To NColAzi
                ' A column whose heights over rows 3 to upDAzi sum to zero loses its title and
                ' gets position (0, 0), so no label is placed for it.
                sommehauteurs = 0
                For k = 3 To upDAzi
                    sommehauteurs = sommehauteurs + TBAzi(j, k).CooY
                Next k
                If sommehauteurs = 0 Then
                    TDAzi(j, 1).Titre = Nothing
                    TDAzi(j, 1).pAzX = 0
                    TDAzi(j, 1).pAzY = 0
                End If
            Next j
        End If
        ' Centre mode repeats the straight-mode steps, except that each hide test combines the
        ' placeholder text with a zero height on row k alone.
        If (optXYCentre.Checked = True) Then
            For k = 3 To upDAzi
                For j = 1 To NColAzi
                    DAzi(j, I).R = DessiCarreter
                    DAzi(j, I).X = TBAzi(j, 4).CooX - DessiCarreter / 2
                    DAzi(j, I).Y = TBAzi(j, k).CooY + DessiCarreter / 2

                    ' In centre mode a hidden point has the placeholder text or a zero height: the
                    ' horizon lies at -Dlty, not at 0.
                    If (TBAzi(j, k).AziY = "     --     ") Or (TBAzi(j, k).CooY = 0) Then
                        DAzi(j, I).X = -LargeurTable * 3
                    End If
                    If (TBAzi(1, k - 3).Aa / 10 - System.Math.Truncate(TBAzi(1, k - 3).Aa / 10)) = 0.5 Then
                        DAzi(j, I).R = DessiCarétoile
                        DAzi(j, I).X = TBAzi(j, 4).CooX - DessiCarétoile / 2
                        DAzi(j, I).Y = TBAzi(j, k).CooY + DessiCarétoile / 2
                        If (TBAzi(j, k).AziY = "     --     ") Or (TBAzi(j, k).CooY = 0) Then
                            DAzi(j, I).X = -LargeurTable * 3
                        End If
                    End If
                    If (TBAzi(1, k - 3).Aa / 10 - System.Math.Truncate(TBAzi(1, k - 3).Aa / 10)) = 0 Then
                        DAzi(j, I).R = DessiCarteroide
                        DAzi(j, I).X = TBAzi(j, 4).CooX - DessiCarteroide / 2
                        DAzi(j, I).Y = TBAzi(j, k).CooY + DessiCarteroide / 2
                        If (TBAzi(j, k).AziY = "     --     ") Or (TBAzi(j, k).CooY = 0) Then
                            DAzi(j, I).X = -LargeurTable * 3
                        End If
                    End If

                Next j
                I = I + 1
            Next k
            '-------------------------------------
            'la Plage Ouest
            For j = 1 To NColAzi
                For k = 3 To upDAzi
                    If TBAzi(j, k).CooY = 0 Then
                    Else
                        calcTaille = Len(TDAzi(j, 1).Titre)
                        HtCote = calcTaille
                        TDAzi(j, 1).pAzX = TBAzi(j, 4).CooX - ((HtCote / 2) * 4) * uTCx 'deltatx
                        TDAzi(j, 1).pAzY = TBAzi(j, k).CooY + 20 * uTCy
                        Exit For
                    End If
                Next k
            Next j

            For j = 1 To NColAzi
                sommehauteurs = 0
                For k = 3 To upDAzi
                    sommehauteurs = sommehauteurs + TBAzi(j, k).CooY
                Next k
                If sommehauteurs = 0 Then
                    TDAzi(j, 1).Titre = Nothing
                    TDAzi(j, 1).pAzX = 0
                    TDAzi(j, 1).pAzY = 0
                End If
            Next j
        End If

        ' flagCHAzi marks the azimuth drawing as done; flagAzimutHauteur is raised only when
        ' flagCHHauteur is already set as well.
        flagCHAzi = True 'dessin azimut fait blocqué
        If flagCHHauteur = True Then
            flagAzimutHauteur = True
        End If

    End Sub

	''' <summary>
	''' Fills TBHt(i, k), where i is the altitude column for (i - 1)·10° and k is the azimuth row.
	''' It covers the first range azG..azD and the second range walked down from azG2, then derives
	''' the curve labels. Row turn + 2 separates the two ranges and is marked with asterisks.
	''' </summary>
	Private Sub SUDmatin_2Plages_HAUTEUR_cas9()

        Dim azDeb1 As Integer
        Dim azFin1 As Integer
        Dim azDeb2 As Integer
        Dim azFin2 As Integer

        azDeb1 = azG
        azFin1 = azD
        azDeb2 = azD2
        azFin2 = azG2
        '-----------------------
        'le 15/06/2002
        '--------------
        Const titreHt As String = "Ht. = "
        Const titreAz As String = "°"

        ' One column per 10° of altitude, starting at 0: LHtMax = 65 gives Fix(6.5) + 1 = 7
        ' columns, for 0° to 60°.
        NColHaut = CInt(Fix(LHtMax / 10)) + 1

        Dim argzDeb As Integer
        Dim azNomDéb As String

        ' One row per degree of each range plus four spare rows. For example, azG = 90, azD = 180,
        ' azD2 = 270 and azG2 = 300 give 90 + 30 + 4 = 124. A negative second span is dropped so
        ' it cannot shrink the table.
        upTBHt = CInt((System.Math.Truncate(New Decimal(azFin1 - azDeb1))) + (New Decimal(azFin2 - azDeb2))) + 4
        If (azFin2 - azDeb2) < 0 Then upTBHt = CInt(System.Math.Truncate(New Decimal(azFin1 - azDeb1))) + 4
        ReDim TBHt(NColHaut + 1, upTBHt)

        Dim i As Integer
        '--------------------------------------------------
        For i = 1 To NColHaut
            ' The altitude captions go in the Hteur field of column 1, row i, sharing those cells
            ' with the azimuth rows filled below.
            TBHt(1, i).Hteur = titreHt & CStr((i - 1) * 10) & titreAz
        Next i

        'Plage Sud
        Dim CoorY As Double
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim p As Integer
        Dim titreAzSud As String
        Dim ValAngleRo As Double
        Dim turn As Integer
        Dim coordonnéesX As Double
        Dim coordonnéesY As Double
        Dim flagSommHauteur As Boolean
        argzDeb = azDeb1

        ' turn is the width of the first range. Rows 1 to turn + 1 hold azG, azG + 1, ... azD,
        ' because Angle is recomputed as argzDeb + k at the end of each pass. An Angle of 0 stops
        ' the range early.
        turn = azFin1 - azDeb1
        Angle = azDeb1

        For k = 1 To turn + 1
            If Angle = 0 Then Exit For
            ' Angles below 180 are labelled '° Est', 180 is labelled '° Sud', and angles above 180
            ' are labelled '° Ouest' with 360 - Angle; for example, Angle 200 gives '160° Ouest'.
            azNomDéb = "° Est"
            ValAngleRo = Angle
            If Angle = 180 Then
                azNomDéb = "° Sud"
                ValAngleRo = Angle
            End If
            If Angle > 180 Then
                azNomDéb = "° Ouest"
                ValAngleRo = 360 - Angle
            End If
            titreAzSud = CStr(ValAngleRo) & azNomDéb
            '--------------------------------
            'le 16/02/2008
            '-------------

            '------------------
            TBHt(1, k).Azi = titreAzSud
            TBHt(1, k).Aa = CSng(Angle)

            ' X is Sd times the tangent of the azimuth, scaled by JP_DDR, less angleDécli. Coté is
            ' the matching slant distance, Sd / cos of the same angle, which the altitude pass
            ' later multiplies by tan(altitude) to get Y.
            coordonnéesX = Math.Tan((Angle * JP_DDR) - angleDécli) * Sd

            TBHt(1, k).Coté = Sd / Math.Cos((Angle * JP_DDR) - angleDécli)
            If flagXYStyleDroit = True Then coordonnéesX = coordonnéesX

            If (optXYCentre.Checked = True) Then coordonnéesX = coordonnéesX + Dltx

            TBHt(1, k).CooX = (coordonnéesX)
            TBHt(1, k).HtX = Format(coordonnéesX, "#0.0000")

            ' A row whose X lies beyond the left border DistBG (shifted by Dltx in centre mode) is
            ' blanked. Azi becomes Nothing, which the altitude pass tests later, and HtX shows the
            ' placeholder.
            If optXYStyleDroit.Checked = True Then
                If (TBHt(1, k).CooX < CSng(-DistBG)) Then
                    TBHt(1, k).Azi = Nothing
                    TBHt(1, k).Aa = 0
                    TBHt(1, k).Coté = 0
                    TBHt(1, k).CooX = 0
                    TBHt(1, k).HtX = "     --     "
                End If
            End If

            If optXYCentre.Checked = True Then
                If (TBHt(1, k).CooX <= CSng(-DistBG + Dltx)) Then
                    TBHt(1, k).Azi = Nothing
                    TBHt(1, k).Aa = 0
                    TBHt(1, k).Coté = 0
                    TBHt(1, k).CooX = 0
                    TBHt(1, k).HtX = "     --     "
                End If
            End If

            Angle = argzDeb + k

        Next k

        'Plage Nord
        For k = (k + 1) To upTBHt
            ' After the first loop runs to completion, k equals turn + 2, so the second range
            ' starts at row turn + 3 and row turn + 2 is left for the separator. If both bounds of
            ' the second range are zero, it is skipped.
            If (azFin2 = 0 And azDeb2 = 0) Then Exit For

            azNomDéb = "° Ouest"
            ' Angle comes from the local azFin2, which is decremented at the end of each pass, so
            ' the rows run azG2, azG2 - 1 and downward. The label keeps the raw angle with '°
            ' Ouest', while the tangent uses 360 - Angle.
            Angle = azFin2
            TBHt(1, k).Azi = Angle & azNomDéb
            TBHt(1, k).Aa = CSng(Angle)

            coordonnéesX = Math.Tan(((360 - Angle) * JP_DDR) - angleDécli) * Sd

            TBHt(1, k).Coté = Sd / Math.Cos(((360 - Angle) * JP_DDR) - angleDécli)
            If flagXYStyleDroit = True Then coordonnéesX = coordonnéesX

            If (optXYCentre.Checked = True) Then coordonnéesX = coordonnéesX + Dltx
            TBHt(1, k).CooX = (coordonnéesX)
            TBHt(1, k).HtX = Format(coordonnéesX, "#0.0000")

            If optXYStyleDroit.Checked = True Then
                ' Here the clip is against the right border DistBD, mirroring the left-border test
                ' of the first range.
                If (TBHt(1, k).CooX > CSng(DistBD)) Then
                    TBHt(1, k).Azi = Nothing
                    TBHt(1, k).Aa = 0
                    TBHt(1, k).Coté = 0
                    TBHt(1, k).CooX = 0
                    TBHt(1, k).HtX = "     --     "
                End If
            End If

            If optXYCentre.Checked = True Then
                If (TBHt(1, k).CooX >= CSng(DistBD + Dltx)) Then
                    TBHt(1, k).Azi = Nothing
                    TBHt(1, k).Aa = 0
                    TBHt(1, k).Coté = 0
                    TBHt(1, k).CooX = 0
                    TBHt(1, k).HtX = "     --     "
                End If
            End If

            azFin2 = azFin2 - 1

        Next k
        '---------------------------------

        LimiteHt = HauteurTable - DistBH

        Dim Ht As Integer

        ' Ht counts altitude steps alongside i, so column i uses Ht·10° = (i - 1)·10°. Y is
        ' -Coté·tan(altitude), less Dlty in centre mode. A Y below -LimiteHt, the table height
        ' less DistBH, falls off the table and is stored as 0 with the placeholder. Every computed
        ' Y is also added to Lim.
        Ht = 0
        For i = 1 To NColHaut

            For k = 1 To (turn + 1)

                CoorY = (TBHt(1, k).Coté) * (-1) * Math.Tan(Ht * 10 * JP_DDR)
                If (optXYCentre.Checked = True) Then CoorY = CoorY - Dlty
                TBHt(i, k).CooY = CoorY
                Lim = Lim + CoorY
                TBHt(i, k).HtY = Format(CoorY, "#0.0000")

                ' A row blanked by the border clip shows the placeholder, and since its Coté was
                ' zeroed its CooY is 0, or -Dlty in centre mode.
                If (TBHt(1, k).Azi = Nothing) Then TBHt(i, k).HtY = "     --     "

                '-------------------
                If CoorY < (-LimiteHt) Then
                    TBHt(i, k).CooY = 0
                    TBHt(i, k).HtY = "     --     "
                End If
            Next k

            ' k is turn + 2 here, the separator row between the two ranges.
            TBHt(i, k).Azi = "   ***   "
            TBHt(i, k).HtX = "   ***   "
            TBHt(i, k).HtY = "   ***   "

            For k = (k + 1) To upTBHt
                CoorY = (TBHt(1, k).Coté) * (-1) * Math.Tan(Ht * 10 * JP_DDR)
                If (optXYCentre.Checked = True) Then CoorY = CoorY - Dlty
                TBHt(i, k).CooY = CoorY

                Lim = Lim + CoorY
                TBHt(i, k).HtY = Format(CoorY, "#0.0000")

                If (TBHt(1, k).Azi = Nothing) Then TBHt(i, k).HtY = "     --     "

                '-------------------
                If CoorY < (-LimiteHt) Then
                    TBHt(i, k).CooY = 0
                    TBHt(i, k).HtY = "     --     "
                End If
            Next k
            '---------------------------------------------------
            Ht = Ht + 1
        Next i
        ' The filter runs on the completed TBHt, before any label position is read from it.
        SUDmatin_2Plages_HAUTEURfiltre_cas9()

        'Deuxiéme Chance
        If Not FlagCourbeInverse Then
            '-----------------------------------------------
            upTiDHaut = NColHaut
            ' TiDHaut holds up to three labels per altitude column: slot 1, and for inverse curves
            ' slot 2, on the first range, and slot 3 on the second range. Column 1, which is 0°,
            ' gets no label.
            ReDim TiDHaut(3, upTiDHaut)
            '-----------------------

            For i = 2 To NColHaut     'la ligne 1 est occupée par l'azimut

                ' j is the first row and p the last row of the first range whose HtY is not the
                ' placeholder. When they coincide, the Exit For leaves the whole column loop, so
                ' higher altitudes get no label.
                For k = 0 To (turn + 1)
                    If TBHt(i, k).HtY <> "     --     " Then

                        j = k
                        Exit For
                    End If
                Next k

                '--------------------------------
                For l = (turn + 1) To 0 Step -1
                    If TBHt(i, l).HtY <> "     --     " Then
                        p = l
                        Exit For
                    End If
                Next l

                If (j = p) Then Exit For

                ' The label sits a sixth of the way from j toward p, since (p + j)/2 - (p - j)/3
                ' equals j + (p - j)/6; for example, j = 10 and p = 70 give 40 - 20 = 20. The
                ' result is rounded to Integer on assignment.
                k = ((p + j) / 2) - ((p - j) / 3)

                TiDHaut(1, i).Titre = ("+ " & CStr((i - 1) * 10)) & "°"
                TiDHaut(1, i).X = TBHt(1, k).CooX

                'same qq chose que la ligne 6:
                coordonnéesY = TBHt(i, k).CooY
                '------------------------------------
                'le 16/02/2008
                '-------------
                If coordonnéesY = 0 Then TiDHaut(1, i).Titre = Nothing

                ' A zero height hides the label; a Y below the limit is doubled, moving it further
                ' off the table.
                If coordonnéesY < (-LimiteHt) Then coordonnéesY = coordonnéesY * 2

                TiDHaut(1, i).Y = coordonnéesY
            Next i
            '------------------------------------
            For i = 2 To NColHaut     ' la ligne 5 est occupée par
                ' On the second range, j is the last visible row scanning down from upTBHt and p
                ' is the first visible row from turn + 3, so the roles of j and p are mirrored.
                For l = upTBHt To (turn + 2) Step -1
                    If TBHt(i, l).HtY <> "     --     " Then
                        j = l
                        Exit For
                    End If

                Next l
                '---------------------------------------------
                For k = (turn + 3) To upTBHt
                    If TBHt(i, k).HtY <> "     --     " Then
                        p = k
                        Exit For
                    End If

                Next k

                If (j = p) Then Exit For

                ' This places the label five sixths of the way from p to j: p = 130 and j = 190
                ' give 160 + 20 = 180.
                k = ((p + j) / 2) + ((j - p) / 3)

                TiDHaut(3, i).Titre = "+ " & CStr((i - 1) * 10) & "°"
                TiDHaut(3, i).X = TBHt(1, k).CooX
                '-----------------------------
                'same qq chose que la ligne 3
                coordonnéesY = TBHt(i, k).CooY
                '-------------------------------
                'le 16/02/2008
                '-------------
                If coordonnéesY = 0 Then TiDHaut(3, i).Titre = Nothing

                If coordonnéesY < (-LimiteHt) Then coordonnéesY = coordonnéesY * 2

                TiDHaut(3, i).Y = coordonnéesY
            Next i

        End If
        '-----------------------------------------------
        If FlagCourbeInverse Then
            '-----------------------------------------------
            upTiDHaut = NColHaut
            ReDim TiDHaut(3, upTiDHaut)
            '------------------------------------
            For i = 2 To NColHaut     'la ligne 1 est occupée par l'azimut
                ' Inverse curves can split into two visible runs inside the first range, and
                ' flagSommHauteur tracks whether a run is open. The first visible row sets j; the
                ' first placeholder after a visible row sets p = k - 1 and Ht = k, which is where
                ' the backward scan stops, so Ht serves as a row index here. The flag is cleared
                ' only when a run end is found.
                For k = 0 To (turn + 1) ' Ok le 18/04/2010

                    If flagSommHauteur = False Then
                        If TBHt(i, k).HtY <> "     --     " Then
                            j = k
                            k = k + 1
                            flagSommHauteur = True
                        End If
                    End If

                    If flagSommHauteur = True Then
                        If TBHt(i, k).HtY = "     --     " And TBHt(i, k - 1).HtY <> "     --     " Then
                            p = k - 1
                            flagSommHauteur = False
                            Ht = k
                            Exit For
                        End If
                    End If
                Next k
                '--------------------------------
                k = (p + j) / 2

                ' The first label goes at the middle of that run; for example, j = 12 and p = 40
                ' give row 26.
                TiDHaut(1, i).Titre = ("+ " & CStr((i - 1) * 10)) & "°"
                TiDHaut(1, i).X = TBHt(1, k).CooX

                coordonnéesY = TBHt(i, k).CooY

                If coordonnéesY = 0 Then TiDHaut(1, i).Titre = Nothing
                If coordonnéesY < (-LimiteHt) Then coordonnéesY = coordonnéesY * 2
                TiDHaut(1, i).Y = coordonnéesY
                ' The backward scan from turn + 1 down to Ht finds the last visible row p and the
                ' start j of the run that ends there; the midpoint of that run gets the slot-2
                ' label.
                For l = (turn + 1) To Ht Step -1       'Ok le 18/04/2010
                    If flagSommHauteur = False Then
                        If TBHt(i, l).HtY <> "     --     " Then
                            p = l
                            l = l - 1
                            flagSommHauteur = True
                        End If

                    End If
                    If flagSommHauteur = True Then
                        If TBHt(i, l).HtY = "     --     " Then
                            j = l + 1
                            flagSommHauteur = False
                            Exit For
                        End If

                    End If
                Next l

                '--------------------------------
                k = (p + j) / 2

                TiDHaut(2, i).Titre = ("+ " & CStr((i - 1) * 10)) & "°"
                TiDHaut(2, i).X = TBHt(1, k).CooX

                coordonnéesY = TBHt(i, k).CooY
                If coordonnéesY = 0 Then TiDHaut(2, i).Titre = Nothing
                If coordonnéesY < (-LimiteHt) Then coordonnéesY = coordonnéesY * 2
                TiDHaut(2, i).Y = coordonnéesY
                '------------------------------------------------------------------------------
                'le 30/05/2008
                '-------------
                If p = j Then TiDHaut(2, i).Titre = Nothing
                ' Slot 2 is also dropped when it lands on the same X as slot 1, such as when both
                ' scans reach the same run.
                If TiDHaut(1, i).X = TiDHaut(2, i).X Then TiDHaut(2, i).Titre = Nothing
            Next i
            '------------------------------------

            For i = 2 To NColHaut     ' la ligne 5 est occupée par
                ' The second range is labelled exactly as in the non-inverse branch, filling slot
                ' 3.
                For l = upTBHt To (turn + 2) Step -1
                    If TBHt(i, l).HtY <> "     --     " Then
                        j = l
                        Exit For
                    End If

                Next l
                '---------------------------------------------
                For k = (turn + 3) To upTBHt
                    If TBHt(i, k).HtY <> "     --     " Then
                        p = k
                        Exit For
                    End If

                Next k

                If (j = p) Then Exit For

                k = ((p + j) / 2) + ((j - p) / 3)

                TiDHaut(3, i).Titre = "+ " & CStr((i - 1) * 10) & "°"
                TiDHaut(3, i).X = TBHt(1, k).CooX
                '-----------------------------
                'same qq chose que la ligne 3
                coordonnéesY = TBHt(i, k).CooY
                '-------------------------------
                'le 16/02/2008
                '-------------
                If coordonnéesY = 0 Then TiDHaut(3, i).Titre = Nothing

                If coordonnéesY < (-LimiteHt) Then coordonnéesY = coordonnéesY * 2

                TiDHaut(3, i).Y = coordonnéesY
            Next i

        End If

        ' These flags record that the altitude data is ready; they are set before GrilleHauteur
        ' and the drawing routine run.
        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False

        flagAzi_HT_Calculfait = True

        GrilleHauteur()
        SUDmatin_2Plages_HAUTEURdessin_cas9()


        '---------------------------------

    End Sub


End Class
