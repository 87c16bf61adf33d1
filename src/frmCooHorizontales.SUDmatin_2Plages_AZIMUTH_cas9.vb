Imports System.Math

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    Private Sub SUDmatin_2Plages_LimitesAziHt_cas9()
        flagAzi_HT_Calculfait = False

        ' Me.Close does not end this method, so Exit Sub is needed to stop the calculation from
        ' going on.
        If SDbG + St / 2 > LargeurTable Then
            Tx1 = "La distance au bord gauche de la table est trop grande." & vbCrLf & vbCrLf
            Tx1 = Tx1 & "Afficher l'épure:" & vbCrLf
            Tx1 = Tx1 & "<Dessiner la table>" & vbCrLf
            Tx1 = Tx1 & "<Modifier les paramètres de la table>" & vbCrLf & vbCrLf
            Tx1 = Tx1 & "Diminuer la distance au bord gauche ou diminuer" & vbCrLf
            Tx1 = Tx1 & "la longueur du style et relancer le calcul." & vbCrLf
            MsgBox(Tx1, MsgBoxStyle.Critical, "Revoir la position ou la longueur du style.")
            Me.Close()
            Exit Sub
        End If

        ' Once the centre origin has shifted DistBG, later runs rebuild it from the saved TempoBG,
        ' so Dltx is added once and not once per run.
        If flagCentreFait Then
            DistBG = TempoBG + Dltx
        End If
        If Not flagCentreFait Then
            If optXYCentre.Checked = True Then
                TempoBG = DistBG
                DistBG = DistBG + Dltx
                flagCentreFait = True
            End If
        End If
        Dim radDécli As Double
        ' RécupDécli is used as radians, since it enters Tan directly through angleDécli. radDécli
        ' holds the same angle in degrees so it can be added to aG and aD.
        radDécli = RécupDécli * (180 / PI)
        angleDécli = RécupDécli
        ' Abs makes a southern latitude give the same results as a northern one of equal size.
        Phi = Abs(RécupLat)
        'Angle du SOLSTICE D'ÉTÉ : &.
        DécliSol = JP_JUIN * (PI / 2 / 100)
        ' JP_JUIN is scaled so that 100 maps to PI/2; for example 26 gives 26 × PI / 200 ≈ 0.408
        ' rad ≈ 23.4°. The Asin argument must stay within [-1, 1] or Angle becomes NaN. Example:
        ' Phi 45° and DécliSol 23.4° give sin 68.4° - cos 68.4° × tan 45° ≈ 0.9298 - 0.3681 =
        ' 0.5617. Asin of that is 34.17°, adding 1 gives 35.17, and 90 + that gives 125.17,
        ' rounded to azGbis = 125.
        Angle = Asin(Sin(Phi + DécliSol) - Cos(Phi + DécliSol) * Tan(Phi))
        Angle = Angle * (180 / PI) + 1 'Ajout 1 degré de sécurité.
        Angle = 90 + Angle
        ' Math.Round rounds halves to the even neighbour, so 124.5 gives 124 and 125.5 gives 126;
        ' the same holds for azG, azD, azG2 and azD2 below. Angle stays in the shared field.
        azGbis = Math.Round((Angle))    'MODIF. 01/02/2024
        'Borner en °||° les courbes des solstices d'été et d'hiver.
        DistBD = LargeurTable - DistBG
        ' Taking 0.01 off keeps the clamped abscissas just inside the table edges.
        DstGauche = DistBG - 0.01
        DstDroite = DistBD - 0.01

        'les variables xG et xD sont les abscisses des limites gauche et droite
        'de la plage extérieure. ajout 0.01 de sécurité:
        Dim xG As Double, xD As Double
        ' xG and xD are measured from the style foot xSd and clamped to the table. Atan(x / Sd)
        ' then gives the angle seen from the style: xG = -10 with Sd = 10 gives aG = -45°, and
        ' with radDécli = 90 this gives azG = 45.
        xG = XminPlage - 0.01 - xSd
        xD = XmaxPlage + 0.01 - xSd
        If xG < -DstGauche Then xG = -DstGauche
        If xD > DstDroite Then xD = DstDroite
        aG = Atan(xG / Sd) * (180 / PI)
        aD = Atan(xD / Sd) * (180 / PI)
        azG = radDécli + aG
        azD = radDécli + aD
        azG = Math.Round((azG))     'MODIF. 01/02/2024
        azD = Math.Round((azD))     'MODIF. 01/02/2024

        'Sauver azimuts pour info de la plage d'été avant les calculs.
        Tx1 = azD : Tx2 = azG : Tx3 = "°Est" : If azD = 180 Then Tx3 = "°Sud"

        Dim xG2 As Double, xD2 As Double
        xG2 = XminPlage2 - 0.01 - xSd
        xD2 = XmaxPlage2 + 0.01 - xSd
        If xG2 < -DstGauche Then xG2 = -DstGauche
        If xD2 > DstDroite Then xD2 = DstDroite
        aG2 = Atan(xG2 / Sd) * (180 / PI)
        aD2 = Atan(xD2 / Sd) * (180 / PI)
        ' The winter range is counted back from 360: radDécli = 90 with aG2 = 30 gives azG2 = 240.
        azG2 = 360 - (radDécli + aG2)
        azD2 = 360 - (radDécli + aD2)
        azG2 = Math.Round((azG2))     'MODIF. 01/02/2024
        azD2 = Math.Round((azD2))     'MODIF. 01/02/2024

        'Sauver azimuts pour info de la plage d'hiver avant les calculs.
        Tx4 = azG2 : Tx5 = azD2

        txtLimitAzi.Text = "De " & Tx2 & "°Est à " & Tx1 & Tx3 & "  <et>  " _
        & Tx4 & "°Ouest à " & Tx5 & "°Ouest"
        ' Past 180, the summer end is shown as 180°Sud plus 360 - azD to the west, with Int
        ' truncating; azD = 200 shows 160°Ouest.
        If azD > 180 Then
            txtLimitAzi.Text = "De " & Tx2 & "°Est à 180°Sud et " & Int(360 - azD) & "°Ouest  <et>  " _
            & Tx4 & "°Ouest à " & Tx5 & "°Ouest"
        End If
        ' Equal winter limits mean an empty winter range, which is shown as "0 x 0".
        If azG2 = azD2 Then
            txtLimitAzi.Text = "De " & Tx2 & "°Est à " & Tx1 & Tx3 & "  <et>  0 x 0"
            If azD > 180 Then
                txtLimitAzi.Text = "De " & Tx2 & "°Est à 180°Sud et " & Int(360 - azD) & "°Ouest  <et>  " _
                & "0 x 0"
            End If
            If azG2 > 180 And azD > 180 Then
                txtLimitAzi.Text = "De " & Tx2 & "°Est à 180°Sud et " & Int(360 - azD) & "°Ouest  <et>  " _
                & "0 x 0"
            End If
        End If
        'Traiter cas particulier: plage 2 Ete > pl 1 Hiver.
        If xJuin2 = 0 And Juin2X = 0 Then
            ' This runs last so that, when both the June2 and December2 coordinates are zero, it
            ' overrides the text set above.
            If xDécembre2 = 0 And Décembre2X = 0 Then
                txtLimitAzi.Text = "De " & Tx2 & "°Est à " & Tx1 & Tx3 & "  <et>  " _
                & "0 x 0"
                If azD > 180 Then
                    txtLimitAzi.Text = "De " & Tx2 & "°Est à 180°Sud et " & Int(360 - azD) & "°Ouest  <et>  " _
                    & "0 x 0"
                End If
            End If
        End If

        ' This needs azG, azD, azG2, azD2 and azGbis, which are set above.
        SUDmatin_2Plages_AZIMUTH_cas9()

    End Sub

    ''' <summary>
    ''' Fills TBAzi with row 1 labels, row 2 x text, Coté in row 3, CooX in row 4, and CooY from row
    ''' 3 down, one row per degree. Columns go left part (summer), then the central node, then the
    ''' right part (winter).
    ''' </summary>
    Private Sub SUDmatin_2Plages_AZIMUTH_cas9()

        'Déterminer nb de colonnes du tableau:
        Dim Nbcol1 As Integer = CInt((azD - azG) / 10) 'nb cols total plage 1 ete.
        ' CInt also rounds halves to even. Example: azG = 45 and azD = 125 give Nbcol1 = 8, so the
        ' left part has 9 columns.
        Dim Nbcol2 As Integer = CInt((azG2 - azD2) / 10) 'nb cols total plage 2 hiv.
        ' The left part starts at azG snapped to a multiple of 10 and steps up by 10; the right
        ' part starts at azG2 snapped the same way and steps down. With Math.Round, 45 snaps to 40
        ' and 55 to 60.
        nD = Math.Round(azG / 10) * 10
        nG = Math.Round(azG2 / 10) * 10
        ' Example: Nbcol1 = 8 and Nbcol2 = 3 give 9 + 4 + 1 = 14 columns, the extra 1 being the
        ' central node. TBAzi and TDAzi are redimensioned below with a first bound of 19, or
        ' NColAzi when larger. ReDim without Preserve empties both tables on every run.
        NColAzi = Nbcol1 + 1 + (Nbcol2 + 1) + 1 'node central compte aussi.

        'définir upTBAzi=str Som, upTBAzi -1=str Virg, 1 str d'écart.
        upTBAzi = LHtMax + 4

        'Ajustement du tableau Table Azimut à la nouvelle dimension:
        ReDim TBAzi(Math.Max(19, NColAzi), upTBAzi)

        'Ajustement du tableau d'affichage des azimut à la nouvelle dimension:
        ReDim TDAzi(Math.Max(19, NColAzi), 1)

        'utiliser des strings pour travailler avec les azimuths < 10.
        Dim numazi$, numaziD$, Abreviazi$
        Dim Tempo#, XAzi#, YAzi#
        Dim cola%

        ''''''PARTIE GAUCHE'''''

        For cola% = 1 To Nbcol1 + 1

            'Noter les angles-heures.
            TBAzi(cola%, 1).Aa = nD

            'Convertir en string pour les calculs et créer Titre1.
            numazi$ = "° Est" : Abreviazi$ = "°E." : Angle = nD : Tempo = Angle
            If Angle = 180 Then
                numazi$ = "° Sud" : Abreviazi$ = "°S." : Tempo = Angle
            End If
            ' Azimuths past 180 are labelled west and shown as 360 - Angle, so 200 shows as 160°
            ' Ouest.
            If Angle > 180 Then
                numazi$ = "° Ouest" : Abreviazi$ = "°O." : Tempo = 360 - Angle
            End If
            'Noter les azimuths.
            TBAzi(cola%, 1).Azi = Tempo & numazi$
            TDAzi(cola%, 1).Titre = Tempo & Abreviazi$

            'Convertir angles-heures (Angle) en abscisses horiz(XAzi) ou C(0;0)
            XAzi = Tan(Angle * (PI / 180) - angleDécli) * Sd
            'Convertir si origine du repere = bord gauche de la table.
            If flagXYStyleDroit Then
                XAzi = XAzi
            End If
            If optXYCentre.Checked = True Then
                XAzi = XAzi + Dltx
            End If
            'Noter les coord. XAzi en cm de C, les gnomons (Sd) et les azi. AziX.
            TBAzi(cola%, 3).Coté = Sd / Cos(Angle * (PI / 180) - angleDécli)
            ' XAzi is tan(Angle - décli) × Sd with Angle in degrees and angleDécli in radians, and
            ' Coté is Sd / cos of the same angle. Angle 50, angleDécli PI/2 and Sd 10 give XAzi ≈
            ' -8.39 and Coté ≈ 13.05. Near 90° from the declination both grow without bound.
            TBAzi(cola%, 4).CooX = XAzi
            TBAzi(cola%, 2).AziX = "x= " & Format(XAzi, "#0.0000")

            'Filtrer les valeurs plus petites que -DistBG et les mettre à 0.
            If optXYStyleDroit.Checked Then
                ' A cleared column gets CooX 0 and Coté 0, so its Y rows come out 0 as well; a
                ' real point at x = 0 cannot be told from a cleared one.
                If TBAzi(cola%, 4).CooX < -DistBG Then
                    TBAzi(cola%, 1).Azi = Nothing
                    TDAzi(cola%, 1).Titre = Nothing
                    TBAzi(cola%, 3).Coté = 0
                    TBAzi(cola%, 4).CooX = 0
                    TBAzi(cola%, 2).AziX = "     --     "
                End If
            End If
            'Filtrer les valeurs plus petites que -DistBG et les mettre à 0.
            If optXYCentre.Checked Then
                ' In centre mode CooX already includes Dltx, so the bound is shifted by the same
                ' amount; here the edge value itself is cleared too.
                If TBAzi(cola%, 4).CooX <= -DistBG + Dltx Then
                    TBAzi(cola%, 1).Azi = Nothing
                    TDAzi(cola%, 1).Titre = Nothing
                    TBAzi(cola%, 3).Coté = 0
                    TBAzi(cola%, 4).CooX = 0
                    TBAzi(cola%, 2).AziX = "     --     "
                End If
            End If
            nD = nD + 10

        Next cola%

        'Mettre le Node central Azi°s Coté CooX:
        TBAzi(cola%, 1).Azi = ("     *     ")
        ' The For loop above leaves cola% at Nbcol1 + 2, one past its last pass, so the central
        ' node takes the column right after the left part, and the right part starts one column
        ' later.
        TBAzi(cola%, 1).Coté = 0
        ''''''''''''''''''''''''


        ''''''PARTIE DROITE''''''
        For cola% = cola% + 1 To NColAzi

            'On sort de la boucle au besoin:
            If azG2 = 0 And azD2 = 0 Then Exit For

            'Convertir en string pour les calculs et créer Titre1 et Titre2.
            numaziD$ = "° Ouest" : Abreviazi$ = "°O." : Angle = nG
            ' On a one-line If, every statement after Then, across the colons, is conditional.
            If Angle = 180 Then numaziD$ = "° Sud" : Abreviazi$ = "°S."
            'Noter les azimuths.
            TBAzi(cola%, 1).Azi = Angle & numaziD$
            TDAzi(cola%, 1).Titre = Angle & Abreviazi$

            'Convertir angles-heures (Angle) en abscisses horiz(XAzi) ou C(0;0)
            XAzi = Tan((360 - Angle) * (PI / 180) - angleDécli) * Sd
            'Convertir si origine du repere = bord gauche de la table.
            If flagXYStyleDroit Then
                XAzi = XAzi
            End If
            If optXYCentre.Checked Then
                XAzi = XAzi + Dltx
            End If
            'Noter les coord. XAzi en cm de C, les gnomons (Sd) et les azi. AziX.
            TBAzi(cola%, 3).Coté = Sd / Cos((360 - Angle) * (PI / 180) - angleDécli)
            ' Winter azimuths are mirrored through 360, matching azG2 and azD2.
            TBAzi(cola%, 4).CooX = XAzi
            TBAzi(cola%, 2).AziX = "x= " & Format(XAzi, "#0.0000")

            'Filtrer les valeurs plus grandes que DistBD et les mettre à 0.
            If optXYStyleDroit.Checked Then
                If TBAzi(cola%, 4).CooX > DistBD Then
                    TBAzi(cola%, 1).Azi = Nothing
                    TDAzi(cola%, 1).Titre = Nothing
                    TBAzi(cola%, 3).Coté = 0
                    TBAzi(cola%, 4).CooX = 0
                    TBAzi(cola%, 2).AziX = "     --     "
                End If
            End If
            'Filtrer les valeurs plus grandes que DistBD et les mettre à 0.
            If optXYCentre.Checked Then
                If TBAzi(cola%, 4).CooX >= DistBD + Dltx Then
                    TBAzi(cola%, 1).Azi = Nothing
                    TDAzi(cola%, 1).Titre = Nothing
                    TBAzi(cola%, 3).Coté = 0
                    TBAzi(cola%, 4).CooX = 0
                    TBAzi(cola%, 2).AziX = "     --     "
                End If
            End If
            nG = nG - 10

        Next cola%
        ''''''''''''''''''''''''''''''


        'Calculs des zones limites horizontales de l'ombre du style.
        LimiteHt = HauteurTable - DistBH
        ' LimiteHt is the depth of table below the style; any Y beyond -LimiteHt is off the table.
        Dim rangé% = 3

        ' rangb% runs from 1 to upTBAzi - 3 while rangé% runs from 3 to upTBAzi - 1, so the two
        ' always differ by 2.
        For rangb% = 1 To upTBAzi - 3 'pour les 3 rangées striées de jour.

            Lim = 0
            TBAzi(1, rangb%).Aa = rangb%

            For cola% = 1 To NColAzi

                ' Row rangé% holds the line at (rangé% - 3) degrees below the horizontal, so row 3
                ' is 0° and row 8 is 5°. Example: Coté 13.05 at row 8 gives 13.05 × -tan 5° ≈
                ' -1.142.
                YAzi = TBAzi(cola%, 3).Coté * -Tan((rangé% - 3) * (PI / 180))
                If optXYCentre.Checked Then YAzi = YAzi - Dlty
                TBAzi(cola%, rangé%).CooY = YAzi
                ' In the tests below, style-mode Y is shifted by Dlty so both origins compare with
                ' YminPlage in the same frame.
                TBAzi(cola%, rangé%).AziY = Format(YAzi, "#0.0000")

                'Filtres pour éliminer les annexes inutiles.
                If optXYStyleDroit.Checked And YAzi - Dlty < YminPlage Then
                    YAzi = 0
                    TBAzi(cola%, rangé%).CooY = 0
                    TBAzi(cola%, rangé%).AziY = "     --     "
                End If
                If optXYCentre.Checked And YAzi < YminPlage Then
                    YAzi = 0
                    TBAzi(cola%, rangé%).CooY = 0
                    TBAzi(cola%, rangé%).AziY = "     --     "
                End If
                ' Cleared Y values are set to 0 before they are summed, so they do not count in
                ' Lim.
                If YAzi < -LimiteHt Then
                    YAzi = 0
                    TBAzi(cola%, rangé%).CooY = 0
                    TBAzi(cola%, rangé%).AziY = "     --     "
                End If
                'Totaliser.
                Lim = Lim + YAzi

            Next cola%

            'Redim TBAzi si aucun élément dess. pour éviter la fréquence lumineuse.
            If rangb% > 4 Then
                ' Only rows after the fourth can end the table. The first row with no kept Y sets
                ' upTBAzi to its own row index (rangb% + 2, which equals rangé%), so that empty
                ' row stays as the last one. ReDim Preserve may change only the last dimension,
                ' which is the one cut here.
                If Lim = 0 Then
                    upTBAzi = rangb% + 2
                    ReDim Preserve TBAzi(UBound(TBAzi, 1), upTBAzi)
                    Exit For
                End If
            End If

            rangé% = rangé% + 1
        Next rangb%

        'Mise à 0 des valeurs négatives (< 0 ou > 0 à cause du renversement):
        For cola% = CInt((azD - azGbis) / 10) + 2 To Nbcol1 + 1
            ' Clears the 0° row from column CInt((azD - azGbis) / 10) + 2 onward; azD = 145 and
            ' azGbis = 125 start at column 4. If the start passes Nbcol1 + 1, nothing is cleared.
            TBAzi(cola%, 3).CooY = 0
            TBAzi(cola%, 3).AziY = "     --     "
        Next

        ' The filter needs the Y rows filled and must run before the central-node marks and the
        ' CooX copy below.
        SUDmatin_2Plages_AZIMUTHfiltre_cas9()

        'Compléter Aa et Coté.
        For cola% = 1 To NColAzi
            ' The central node is found by its exact label text, which must match the one written
            ' after the left loop.
            If TBAzi(cola%, 1).Azi = "     *     " Then
                For rangé% = 3 To upTBAzi
                    TBAzi(cola%, rangé%).AziY = "     *     "
                Next rangé%
            End If
        Next cola%

        'Copier les valeurs absc hor. TBAzi(w,3) dans TBAzi(w,4) du node central.
        For cola% = 1 To NColAzi
            ' The filter reads X from row 4, so the copy into row 3 is made only after it.
            TBAzi(cola%, 3).CooX = TBAzi(cola%, 4).CooX
        Next cola%

        ' flagAzimut is set before the grid and the drawing are built.
        flagAzimut = True
        GrilleAzimut()
        SUDmatin_2Plages_AZIMUTHdessin_cas9()
    End Sub

    ''' <summary>
    ''' Erases cells (CooY 0, AziY "     --     ") that fall outside the solstice curves TG, TA and
    ''' TA2 or beyond LimRDec. A (0,0) curve point marks an entry set to 0.
    ''' </summary>
    Private Sub SUDmatin_2Plages_AZIMUTHfiltre_cas9()

        Dim i%, cola%, ch%
        Dim XA1a, YA1a, XA1b, YA1b As Single
        Dim XA2, YA2 As Single
        Dim tanRetro, tanAzimHoriz, tanInter As Double

        'Déterminer nb colonnes du tableau à gauche ou = à droite du nodecentral.
        Dim NBcolD% = CInt((azD - azG) / 10) + 1

        'Dériver les limites droites de la plage inverse(Eté):
        '1) obtenir les 2 points de la courbe droite Décembre.
        If upTG <> 0 Then
            ' NBcolD% equals Nbcol1 + 1, so these filters cover the left part only, and the
            ' central node is column NBcolD% + 1. When upTG is 0, this first filter is skipped.
            For i = upTG - 1 To 0 Step -1
                XA1a = TG(i + 1).X : YA1a = TG(i + 1).Y
                'Ajout condition d'une mise à 0 en cours de liste.
                If XA1a = 0 And YA1a = 0 Then
                    ' Lowering i inside the For also moves the loop itself, so the next pass
                    ' resumes one segment lower.
                    i = i - 1
                    XA1a = TG(i + 1).X : YA1a = TG(i + 1).Y
                End If
                XA1b = TG(i).X : YA1b = TG(i).Y
                '2) Si azimut en dessous de plage alors colorier en blanc.
                '(Si les bonnes valeurs sont en dessous sup et hors plage alors aussi colorier en blanc.)
                '©filtre 1 azim sup de la standard.
                If YA1a <= YA1b Then
                    If XA1a <= XA1b Then
                        For ch = upTBAzi To 0 Step -1
                            For cola = 1 To NBcolD%
                                ' This reads FlagCourbeInverse before it is reset and recomputed
                                ' further down, so it sees the value left by the previous run.
                                If FlagCourbeInverse = False Then 'mode std.
                                    If optXYStyleDroit.Checked Then
                                        ' Style-mode values are moved by Dltx and Dlty into the
                                        ' frame of the curve points; centre-mode values are used
                                        ' as stored.
                                        XA2 = TBAzi(cola, 4).CooX + Dltx : YA2 = TBAzi(cola, ch).CooY - Dlty
                                    End If
                                    If optXYCentre.Checked Then
                                        XA2 = TBAzi(cola, 4).CooX : YA2 = TBAzi(cola, ch).CooY
                                    End If
                                    '3) azim est dans la partie supérieure.
                                    If YA2 >= YA1a And YA2 <= YA1b Then
                                        '4) azim. est à gauche de l'axes droit.
                                        If XA2 <= XA1b Then
                                            '5) filtres sur mode rétro-unidirec.
                                            tanRetro = Atan((XA1b - XA1a) /
                                                            (YA1b - YA1a))
                                            ' Double division by zero does not throw. A flat
                                            ' segment gives plus or minus PI/2, and 0/0 gives NaN,
                                            ' for which every comparison is false, so such a cell
                                            ' is kept.
                                            tanAzimHoriz = Atan((XA2 - XA1a) /
                                                                (YA2 - YA1a))
                                            If tanAzimHoriz < tanRetro Then
                                                '7) on efface si elem est dans la plage rétro-unidirec.
                                                TBAzi(cola, ch).CooY = 0
                                                TBAzi(cola, ch).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                    ' Cells left of and above the June point are erased whatever
                                    ' the segment.
                                    If XA2 < xJuin And YA2 > yJuin Then
                                        TBAzi(cola, ch).CooY = 0
                                        TBAzi(cola, ch).AziY = "     --     "
                                    End If
                                End If
                            Next 'cola
                        Next 'ch
                    End If
                End If
            Next 'i
        End If  'upTG<>0 limites G Décem.

        'Dériver les limites gauches de la plage inverse(Hiv):
        '1) obtenir les 2 points de la courbe gauche Janv.
        '   et si inverse fait alors juin2X=points scotchés.
        '   Sinon juin2X=points non scotchés.
        FlagCourbeInverse = False
        ' The flag is reset here, so a run without an inversion leaves it False.
        For i = 0 To upTA - 1
            YA1a = TA(i).Y
            XA1b = TA(i + 1).X : YA1b = TA(i + 1).Y
            'Ajout condition d'une mise à 0 en cours de liste.
            If XA1b = 0 And YA1b = 0 Then Exit For
            If YA1b > YA1a Then
                ' This looks two points ahead, so TA must hold entries up to upTA + 1. The search
                ' stops at the first (0,0) point or at the first point after which Y rises twice
                ' in a row. That point's X becomes InversionETEx.
                If TA(i + 2).Y > YA1b Then
                    InversionETEx = TA(i).X
                    FlagCourbeInverse = True
                    Exit For
                End If
            End If
        Next
        '2) Si azimut en dessous de plage alors colorier en blanc.
        If FlagCourbeInverse Then
            ' Points right of InversionETEx are tested against falling segments, and points left
            ' of it against rising ones.
            For i = upTA - 1 To 0 Step -1
                XA1a = TA(i + 1).X : YA1a = TA(i + 1).Y
                'Ajout condition d'une mise à 0 en cours de liste.
                If XA1a = 0 And YA1a = 0 Then
                    i = i - 1
                    XA1a = TA(i + 1).X : YA1a = TA(i + 1).Y
                End If
                XA1b = TA(i).X : YA1b = TA(i).Y
                For ch = upTBAzi To 0 Step -1
                    For cola = 1 To NBcolD%
                        If optXYStyleDroit.Checked Then
                            XA2 = TBAzi(cola, 4).CooX + Dltx : YA2 = TBAzi(cola, ch).CooY - Dlty
                        End If
                        If optXYCentre.Checked Then
                            XA2 = TBAzi(cola, 4).CooX : YA2 = TBAzi(cola, ch).CooY
                        End If
                        'Filtre 4 azim inf et à droite du pt d'inversion.
                        'Les mettre en blanc.
                        '©filtre 1bis azim sup de la test1 ©.
                        If YA1a >= YA1b Then
                            If XA2 >= InversionETEx Then
                                '5) azim est dans la partie supérieure.
                                If YA2 <= YA1a And YA2 >= YA1b Then
                                    '6) azim est à droite de l'axes droit.
                                    If XA1a >= XA1b Then
                                        '7) azim est à gauche de l'originel.
                                        If XA2 <= XA1a Then
                                            '8) filtres sur mode rétro-unidirec.
                                            tanRetro = Atan((XA1a - XA1b) /
                                                            (YA1a - YA1b))
                                            tanAzimHoriz = Atan((XA1a - XA2) /
                                                                (YA1a - YA2))
                                            If tanAzimHoriz > tanRetro Then
                                                '9) on efface si elem est dans la plage rétro-unidirec.
                                                TBAzi(cola, ch).CooY = 0
                                                TBAzi(cola, ch).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                                ' In this branch, cells above DécembreY or right of DécembreX are
                                ' erased.
                                If YA2 > DécembreY Then
                                    TBAzi(cola, ch).CooY = 0
                                    TBAzi(cola, ch).AziY = "     --     "
                                End If
                                If XA2 > DécembreX Then
                                    TBAzi(cola, ch).CooY = 0
                                    TBAzi(cola, ch).AziY = "     --     "
                                End If
                            End If
                        End If
                        'Filtre 5 azim G sup et à gauche du pt d'inversion.
                        If YA1a < YA1b Then
                            If XA2 <= InversionETEx Then
                                'The.1
                                'azim est dans la partie supérieure.
                                If YA2 >= YA1a And YA2 <= YA1b Then
                                    'filtres sur mode rétro-unidirec partie supérieure.
                                    If XA1a < XA1b Then 'partie gauche gmm inversée.
                                        If XA2 >= XA1a Then 'elem à droite de l'originel.
                                            tanRetro = Atan((XA1b - XA1a) /
                                                            (YA1b - YA1a))
                                            tanAzimHoriz = Atan((XA2 - XA1a) /
                                                                (YA2 - YA1a))
                                            If tanAzimHoriz > tanRetro Then
                                                '9) on efface si elem est dans la plage rétro-unidirec.
                                                TBAzi(cola, ch).CooY = 0
                                                TBAzi(cola, ch).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                    If XA1a >= XA1b Then 'partie D gmm avancée(zizag)ou droite.
                                        If XA2 >= XA1b Then 'elem à droite de l'originel.
                                            tanRetro = Atan((XA1a - XA1b) /
                                                            (YA1b - YA1a))
                                            tanAzimHoriz = Atan((XA1a - XA2) /
                                                                (YA2 - YA1a))
                                            If tanAzimHoriz < tanRetro Then
                                                '9) on efface si elem est dans la plage rétro-unidirec.
                                                TBAzi(cola, ch).CooY = 0
                                                TBAzi(cola, ch).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        If XA2 >= xDécembre And YA2 > yDécembre Then
                            TBAzi(cola, ch).CooY = 0
                            TBAzi(cola, ch).AziY = "     --     "
                        End If
                    Next
                Next
            Next
        End If

        'Même filtre si la plage d'Hiv. est non scotchée avec la 1ère d'Ete:
        If FlagCourbeInverse = False Then
            'Dériver les limites gauches de la plage inverse(Hiv):
            '1) obtenir les 2 points de la courbe gauche Janv.
            For i = upTA - 1 To 0 Step -1
                ' These are the same TA segments, used when no inversion was found.
                XA1a = TA(i + 1).X : YA1a = TA(i + 1).Y
                'Ajout condition d'une mise à 0 en cours de liste.
                If XA1a = 0 And YA1a = 0 Then
                    i = i - 1
                    XA1a = TA(i + 1).X : YA1a = TA(i + 1).Y
                End If
                XA1b = TA(i).X : YA1b = TA(i).Y
                For ch = upTBAzi To 0 Step -1
                    For cola = 1 To NBcolD%
                        If optXYStyleDroit.Checked Then
                            XA2 = TBAzi(cola, 4).CooX + Dltx : YA2 = TBAzi(cola, ch).CooY - Dlty
                        End If
                        If optXYCentre.Checked Then
                            XA2 = TBAzi(cola, 4).CooX : YA2 = TBAzi(cola, ch).CooY
                        End If
                        '2) Si azimut en dessous de plage alors colorier en blanc.
                        '©filtre 1ter azim sup de la test2©.
                        If XA1b > XA1a Then 'partie gauche gmm inversée ou standard gauche.
                            'The.2
                            tanRetro = Atan((YA1b - YA1a) / (XA1b - XA1a))
                            ' This is computed before the range test, and XA2 = XA1a gives an
                            ' infinity or NaN rather than an exception.
                            tanAzimHoriz = Atan((YA2 - YA1a) / (XA2 - XA1a))
                            If YA2 >= YA1a And YA2 <= YA1b Then
                                'filtres sur mode rétro-unidirec.
                                If XA2 >= XA1a Then 'elem à droite de l'originel.
                                    If tanAzimHoriz < tanRetro Then
                                        '9) on efface si elem est dans la plage rétro-unidirec.
                                        TBAzi(cola, ch).CooY = 0
                                        TBAzi(cola, ch).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        If XA1b < XA1a Then 'partie D gmm avancée(zizag)ou droite.
                            'The.3
                            tanRetro = Atan((XA1a - XA1b) / (YA1b - YA1a))
                            tanAzimHoriz = Atan((XA1a - XA2) / (YA2 - YA1a))
                            If YA2 >= YA1a And YA2 <= YA1b Then
                                'filtres sur mode rétro-unidirec.
                                If XA2 >= XA1b Then 'elem à droite de l'originel.
                                    If tanAzimHoriz < tanRetro Then
                                        '9) on efface si elem est dans la plage rétro-unidirec.
                                        TBAzi(cola, ch).CooY = 0
                                        TBAzi(cola, ch).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        If XA2 >= xDécembre And YA2 > yDécembre Then
                            TBAzi(cola, ch).CooY = 0
                            TBAzi(cola, ch).AziY = "     --     "
                        End If
                        If XA2 > DécembreX And YA2 < DécembreY Then
                            TBAzi(cola, ch).CooY = 0
                            TBAzi(cola, ch).AziY = "     --     "
                        End If
                    Next
                Next
            Next
        End If


        'Si plage 1 Eté < plage 2 Hiver: xDécembre2 >= Décembre2X.
        If xDécembre2 >= Décembre2X Then
            ' The two second-range blocks have complementary conditions, so exactly one runs. It
            ' walks the right part and the central node, from NColAzi down to NBcolD% + 1.
            For cola = NColAzi To NBcolD% + 1 Step -1

                If optXYStyleDroit.Checked Then
                    XA2 = TBAzi(cola, 4).CooX + Dltx
                End If
                If optXYCentre.Checked Then
                    XA2 = TBAzi(cola, 4).CooX
                End If

                For i = 0 To upTA2 - 1
                    ' A column is tested only against segments whose X span covers it.
                    XA1a = TA2(i).X : YA1a = TA2(i).Y
                    XA1b = TA2(i + 1).X : YA1b = TA2(i + 1).Y
                    'Ajout condition d'une mise à 0 en cours de liste.
                    If XA1b = 0 And YA1b = 0 Then Exit For

                    'Partie principale gauche de la courbe gmm Décembre2.
                    If XA2 <= XA1a And XA2 >= XA1b Then
                        'Chercher les intersections des ptsNONinclus avec la courbe chercher_max.
                        For ch = 0 To upTBAzi
                            If optXYStyleDroit.Checked Then
                                YA2 = TBAzi(cola, ch).CooY - Dlty
                            End If
                            If optXYCentre.Checked Then
                                YA2 = TBAzi(cola, ch).CooY
                            End If

                            '2) Si azimut en dessous de plage alors colorier en blanc.
                            '©filtre 2 azim sup des déb2Y.
                            'filtres sur mode rétro-unidirec.
                            If YA2 >= YA1a And YA2 <= YA1b Then 'The.3 démarrer sous le pt A.
                                tanRetro = Atan((XA1a - XA1b) / (YA1b - YA1a))
                                tanAzimHoriz = Atan((XA1a - XA2) / (YA2 - YA1a))
                                If tanAzimHoriz > tanRetro Then
                                    '9) on efface si elem est dans la plage rétro-unidirec.
                                    TBAzi(cola, ch).CooY = 0
                                    TBAzi(cola, ch).AziY = "     --     "
                                End If
                            End If
                            If YA2 < YA1a Then
                                TBAzi(cola, ch).CooY = 0
                                TBAzi(cola, ch).AziY = "     --     "
                            End If
                            'Eliminer les x/y extrêpolés < xminPlage/yminPlage
                            If YA2 < yDécembre2 Then
                                TBAzi(cola, ch).CooY = 0
                                TBAzi(cola, ch).AziY = "     --     "
                            End If
                        Next
                    End If
                Next

                ' Columns outside the span from Décembre2X to xDécembre2 are cleared on every row.
                If XA2 <= Décembre2X Then
                    For ch = 0 To upTBAzi
                        TBAzi(cola, ch).CooY = 0
                        TBAzi(cola, ch).AziY = "     --     "
                    Next
                End If
                If XA2 > xDécembre2 Then
                    For ch = 0 To upTBAzi 'vider la 2pl.
                        TBAzi(cola, ch).CooY = 0
                        TBAzi(cola, ch).AziY = "     --     "
                    Next
                End If

            Next
        End If

        'Si Plage 1 d'Eté > plage 2 d'Hiver: xDécembre2 < Décembre2X.
        If xDécembre2 < Décembre2X Then
            For cola = NColAzi To NBcolD% + 1 Step -1

                If optXYStyleDroit.Checked Then
                    XA2 = TBAzi(cola, 4).CooX + Dltx
                End If
                If optXYCentre.Checked Then
                    XA2 = TBAzi(cola, 4).CooX
                End If

                For i = 0 To upTA2 - 1
                    XA1a = TA2(i).X : YA1a = TA2(i).Y
                    XA1b = TA2(i + 1).X : YA1b = TA2(i + 1).Y
                    'Ajout condition d'une mise à 0 en cours de liste.
                    If XA1b = 0 And YA1b = 0 Then Exit For

                    'Partie principale droite de la courbe sup gmm Décembre2.
                    If XA2 >= XA1a And XA2 <= XA1b Then
                        'Chercher les intersections des ptsNONinclus avec la courbe chercher_max.
                        For ch = 0 To upTBAzi
                            If optXYStyleDroit.Checked Then
                                YA2 = TBAzi(cola, ch).CooY - Dlty
                            End If
                            If optXYCentre.Checked Then
                                YA2 = TBAzi(cola, ch).CooY
                            End If

                            '2) Si azimut en dessous de plage alors colorier en blanc.
                            '©filtre 2 azim sup > déb2Y.
                            'filtres sur mode rétro-unidirec.
                            If YA2 >= YA1a And YA2 <= YA1b Then 'The.3 démarrer sous le pt A.
                                tanRetro = Atan((XA1b - XA1a) / (YA1b - YA1a))
                                tanAzimHoriz = Atan((XA2 - XA1a) / (YA2 - YA1a))
                                If tanAzimHoriz < tanRetro Then
                                    '9) on efface si elem est dans la plage rétro-unidirec.
                                    TBAzi(cola, ch).CooY = 0
                                    TBAzi(cola, ch).AziY = "     --     "
                                End If
                            End If
                            If YA2 > YA1a Then
                                TBAzi(cola, ch).CooY = 0
                                TBAzi(cola, ch).AziY = "     --     "
                            End If
                        Next
                    End If
                Next

                If XA2 <= xDécembre2 Then
                    For ch = 0 To upTBAzi
                        TBAzi(cola, ch).CooY = 0
                        TBAzi(cola, ch).AziY = "     --     "
                    Next
                End If

            Next
        End If

        'Mise à vide des portions non valables situées de part et d'autre des ancres
        'ex: ancre à la fin de la rang. 0, Annexe après l'ancre, supprimer l'ancre et l'annexe.
        For cola = 1 To NColAzi
            ' If row 0 holds a Y, the first erased row among rows 1 to 3 also erases the row just
            ' before it; for example, row 1 erased removes row 0.
            For ch = 0 To 2 'plGauche, plDroite, CentreCadran.
                ' "     --     " is the erased-cell marker and is matched here by its exact text,
                ' so every place that writes it must keep the same spacing.
                If TBAzi(cola, 0).CooY <> 0 And TBAzi(cola, ch + 1).AziY = "     --     " Then 'seuls les ancres sont à 0.
                    TBAzi(cola, ch).AziY = "     --     "
                    Exit For
                End If
            Next
            ' A single kept cell between two erased rows is erased too, but only the first such
            ' cell in each column; rows 4 and 6 erased with row 5 kept removes row 5.
            For ch = 0 To upTBAzi - 2
                If TBAzi(cola, ch).AziY = "     --     " And TBAzi(cola, ch + 1).CooY <> 0 Then
                    If TBAzi(cola, ch + 2).AziY = "     --     " Then
                        TBAzi(cola, ch + 1).CooY = 0
                        TBAzi(cola, ch + 1).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next
        Next 'fin enlever annexes après ancre.

        'Filtre 6 Plus grand que raymax
        For ch = 0 To upTBAzi
            For cola = 1 To NColAzi
                If optXYStyleDroit.Checked Then
                    XA2 = TBAzi(cola, 4).CooX + Dltx : YA2 = TBAzi(cola, ch).CooY - Dlty
                End If
                If optXYCentre.Checked Then
                    XA2 = TBAzi(cola, 4).CooX : YA2 = TBAzi(cola, ch).CooY
                End If
                '23) detminer le rayon de chaque azimth.
                tanInter = Sqrt(Abs(XA2 ^ 2) + Abs(YA2 ^ 2))
                ' The radius uses row 4's X for every row; a cell farther than LimRDec from the
                ' origin is erased. For example, x 3 and y 4 give 5.
                If tanInter > LimRDec Then
                    TBAzi(cola, ch).CooY = 0
                    TBAzi(cola, ch).AziY = "     --     "
                End If
            Next cola
        Next ch

    End Sub

End Class
