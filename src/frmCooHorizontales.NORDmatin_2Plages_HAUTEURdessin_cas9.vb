' Builds the point, title and azimuth-table data for two-range layouts on the form. The morning
' routine turns the kept cells of the height table TBHt into sized point markers in DHaut and
' shifts the title positions in TiDHaut. The evening limits routine checks that the style fits on
' the table, works out the azimuth limits of both ranges, writes them to txtLimitAzi, and then
' calls the azimuth routine. That routine fills TBAzi and TDAzi with one column per 10° azimuth
' line and one Y row per degree of elevation, blanking cells that fall off the table. It then
' trims the rows and passes the table to the filter, grid and drawing routines. The limits routine
' must run first, because the azG2, azD2, azG, azD and azGbis values it sets drive the column
' count and headings of the azimuth table.
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    'NORDmatin_2Plages_HAUTEURdessin_cas9

    '//////////////////////////////////////////////////////////////////////
    '///////////DESSIN DES COORDONNEES POLAIRE réduites droite/////////////
    '/////////2 PLAGES D'HORAIRE/cas9/Matin/Style unique/Nord/36<L<66°/////
    Private Sub NORDmatin_2Plages_HAUTEURdessin_cas9()
        ' Fills DHaut with one marker per kept TBHt cell for the first range (rows 0 to Plage1)
        ' and the second range (rows Plage1 + 2 to upTBHt - 1), then shifts the W, M and T titles
        ' by their text length.
        Dim i As Integer, n As Integer, azI As Single
        Dim nW As Integer, nM As Integer, uL As Integer
        ' Latitude is turned from radians to degrees and made positive, so its sign never matters;
        ' Lat is used only at the end to choose the T-title offsets at the 23° threshold.
        Dim Lat As Double = Math.Abs(Latitude) * 180 / JP_Pi
        ' r1, r2 and r3 are the three marker sizes stored in R. Below, X is moved back and Y
        ' forward by half the size, so each stored point is a corner of an r-by-r box around the
        ' cell.
        Dim r1 As Single = uTCx * 2
        Dim r2 As Single = uTCx * 4
        Dim r3 As Single = uTCx * 5
        '//////////////////////////////////////////
        upDHaut = upTBHt
        ' DHaut keeps TBHt's row bound, and its columns 1 to NColHaut match TBHt's. The highest n
        ' written is upTBHt - 1, so every write fits.
        ReDim DHaut(NColHaut, upDHaut)
        ' In the first range TBHt row i goes to DHaut row i + 1. After that range n equals Plage1
        ' + 2, so in the second range DHaut row n equals TBHt row i.
        n = 1                       'Compteur
        flag2plages = True
        If optXYStyleDroit.Checked = True Then
            'dessin de W
            For i = 0 To Plage1 'Entête
                For nW = 1 To NColHaut 'lignes de Midi à Midi
                    ' Cells holding the dash placeholder are skipped and their DHaut cell keeps
                    ' its default values. n still advances once per row, which keeps DHaut rows
                    ' aligned with TBHt rows.
                    If TBHt(nW, i).HtY <> "     --     " Then
                        '   '//////enregistrement //tout Petits\Points////////////
                        DHaut(nW, n).R = r1
                        ' X always comes from column 1 of the row, whatever the column, while Y
                        ' comes from the cell's own column.
                        DHaut(nW, n).X = TBHt(1, i).CooX - r1 / 2
                        DHaut(nW, n).Y = TBHt(nW, i).CooY + r1 / 2
                        '   '//////enregistrement //Points Moyens////////////
                        azI = TBHt(1, i).Aa / 10
                        If (azI - Math.Truncate(azI)) = 0.5 Then
                            DHaut(nW, n).R = r2
                            DHaut(nW, n).X = TBHt(1, i).CooX - r2 / 2
                            DHaut(nW, n).Y = TBHt(nW, i).CooY + r2 / 2
                        End If
                        '   ''//////enregistrement //Points Grand\Points////////////
                        If (azI - Math.Truncate(azI)) = 0 Then
                            DHaut(nW, n).R = r3
                            DHaut(nW, n).X = TBHt(1, i).CooX - r3 / 2
                            DHaut(nW, n).Y = TBHt(nW, i).CooY + r3 / 2
                        End If
                        '   ''//////enregistrement //Centres\Points////////////
                        If TBHt(1, i).CooX = xCe Then
                            ' When column 1's CooX is exactly equal to xCe, the cell is reset to
                            ' size 0 at the origin. This overrides whatever size was chosen above.
                            DHaut(nW, n).R = 0
                            DHaut(nW, n).X = 0
                            DHaut(nW, n).Y = 0
                        End If
                    End If
                Next nW
                ' n advances once per TBHt row, whether or not any cell in that row was kept.
                n = n + 1
            Next i
        End If
        'n----------------------------------------------------------------------------
        If optXYCentre.Checked = True Then
            'dessin de M
            For i = 0 To Plage1 'Entête
                For nM = 1 To NColHaut 'lignes de Midi à Midi
                    ' This mirrors the W branch, except that it adds the xSd reset below.
                    If TBHt(nM, i).HtY <> "     --     " Then
                        'qW--------------------------------------------------------------------------------
                        '//////enreg //tout Petits\Points////////////
                        DHaut(nM, n).R = r1
                        DHaut(nM, n).X = TBHt(1, i).CooX - r1 / 2
                        DHaut(nM, n).Y = TBHt(nM, i).CooY + r1 / 2

                        '//////enreg //Points Moyens////////////
                        azI = TBHt(1, i).Aa / 10
                        If (azI - Math.Truncate(azI)) = 0.5 Then
                            DHaut(nM, n).R = r2
                            DHaut(nM, n).X = TBHt(1, i).CooX - r2 / 2
                            DHaut(nM, n).Y = TBHt(nM, i).CooY + r2 / 2
                        End If

                        '//////enreg //Points Grand\Points////////////
                        If (azI - Math.Truncate(azI)) = 0 Then
                            DHaut(nM, n).R = r3
                            DHaut(nM, n).X = TBHt(1, i).CooX - r3 / 2
                            DHaut(nM, n).Y = TBHt(nM, i).CooY + r3 / 2
                        End If

                        '//////enreg //Centres\Points////////////
                        If TBHt(1, i).CooX = xCe Then
                            DHaut(nM, n).R = 0
                            DHaut(nM, n).X = 0
                            DHaut(nM, n).Y = 0
                        End If

                        '//////enreg //SOUDURE entre \Points////////////
                        If TBHt(1, i).CooX = xSd Then
                            ' Only the M branches reset rows whose column-1 CooX equals xSd; the W
                            ' branches never do.
                            DHaut(nM, n).R = 0
                            DHaut(nM, n).X = 0
                            DHaut(nM, n).Y = 0
                        End If
                    End If
                Next nM
                n = n + 1
            Next i
        End If
        '//////---------------------------------------------------------------
        '//////Enregistrement TiDHaut///////////////////////////////////////////////
        '//////Enregistrement des titres studio W M L T/////
        'nN--------------------------------------------
        If FlagCourbeInverse = False Then
            ' Titles are moved in place, so each call shifts them again from wherever they already
            ' sit.
            For i = 1 To upTiDHaut
                uL = Len(TiDHaut(1, i).Titre)
                azI = uL
                ' azI / 2 * 2 * uTCx is simply length times uTCx. A 3-character title with uTCx =
                ' 1 moves 3 to the left, and Y moves by 6 * (uTCx + uTCy). Len of a Nothing title
                ' is 0, so such a title only moves in Y.
                TiDHaut(1, i).X = TiDHaut(1, i).X - (azI / 2 * 2 * uTCx)
                TiDHaut(1, i).Y = TiDHaut(1, i).Y + (12 * (uTCx + uTCy) / 2)
            Next i
        End If
        'nI--------------------------------------------
        If FlagCourbeInverse = True Then
            ' With FlagCourbeInverse set, row-1 titles drop by 7 units instead of 6, and row-2
            ' titles are shifted as well.
            For i = 1 To upTiDHaut
                uL = Len(TiDHaut(1, i).Titre)
                azI = uL
                TiDHaut(1, i).X = TiDHaut(1, i).X - (azI / 2 * 2 * uTCx)
                TiDHaut(1, i).Y = TiDHaut(1, i).Y + (14 * (uTCx + uTCy) / 2)
            Next i
            For i = 1 To upTiDHaut
                uL = Len(TiDHaut(2, i).Titre)
                azI = uL
                ' Row-2 titles move 6 * uTCx per character; a 3-character title with uTCx = 1
                ' moves 18 to the left.
                TiDHaut(2, i).X = TiDHaut(2, i).X - (azI / 2 * 12 * uTCx)
                TiDHaut(2, i).Y = TiDHaut(2, i).Y + (12 * (uTCx + uTCy) / 2)
            Next i
        End If
        'nI--------------------------------------------
        'nA--------------------------------------------
        'nD--F84--------------
        If optXYStyleDroit.Checked = True Then
            ' Row Plage1 + 1 gets no marker and does not advance n.
            For i = Plage1 + 2 To upTBHt - 1
                ' In this range n equals i, so each DHaut row matches its TBHt row.
                For nW = 1 To NColHaut 'lignes de Midi à Midi
                    If TBHt(nW, i).HtY <> "     --     " Then
                        '   '//////enregistrement //tout Petits\Points////////////
                        DHaut(nW, n).R = r1
                        DHaut(nW, n).X = TBHt(1, i).CooX - r1 / 2
                        DHaut(nW, n).Y = TBHt(nW, i).CooY + r1 / 2
                        '   '//////enregistrement //Points Moyens////////////
                        azI = TBHt(1, i).Aa / 10
                        If (azI - Math.Truncate(azI)) = 0.5 Then
                            DHaut(nW, n).R = r2
                            DHaut(nW, n).X = TBHt(1, i).CooX - r2 / 2
                            DHaut(nW, n).Y = TBHt(nW, i).CooY + r2 / 2
                        End If
                        '   ''//////enregistrement //Points Grand\Points////////////
                        If (azI - Math.Truncate(azI)) = 0 Then
                            DHaut(nW, n).R = r3
                            DHaut(nW, n).X = TBHt(1, i).CooX - r3 / 2
                            DHaut(nW, n).Y = TBHt(nW, i).CooY + r3 / 2
                        End If
                        '   ''//////enregistrement //Centres\Points////////////
                        If TBHt(1, i).CooX = xCe Then
                            DHaut(nW, n).R = 0
                            DHaut(nW, n).X = 0
                            DHaut(nW, n).Y = 0
                        End If
                    End If
                Next nW
                n = n + 1
            Next i
        End If
        'nD--F84--------------
        If optXYCentre.Checked = True Then
            ' This is the same M pass as above, applied to the second range, with n continuing
            ' from the W pass or from the first range.
            For i = Plage1 + 2 To upTBHt - 1
                For nM = 1 To NColHaut 'lignes de Midi à Midi
                    If TBHt(nM, i).HtY <> "     --     " Then
                        '//////enreg //tout Petits\Points////////////
                        DHaut(nM, n).R = r1
                        DHaut(nM, n).X = TBHt(1, i).CooX - r1 / 2
                        DHaut(nM, n).Y = TBHt(nM, i).CooY + r1 / 2

                        '//////enreg //Points Moyens////////////
                        azI = TBHt(1, i).Aa / 10
                        If (azI - Math.Truncate(azI)) = 0.5 Then
                            DHaut(nM, n).R = r2
                            DHaut(nM, n).X = TBHt(1, i).CooX - r2 / 2
                            DHaut(nM, n).Y = TBHt(nM, i).CooY + r2 / 2
                        End If

                        '//////enreg //Points Grand\Points////////////
                        If (azI - Math.Truncate(azI)) = 0 Then
                            DHaut(nM, n).R = r3
                            DHaut(nM, n).X = TBHt(1, i).CooX - r3 / 2
                            DHaut(nM, n).Y = TBHt(nM, i).CooY + r3 / 2
                        End If

                        '//////enreg //Centres\Points////////////
                        If TBHt(1, i).CooX = xCe Then
                            DHaut(nM, n).R = 0
                            DHaut(nM, n).X = 0
                            DHaut(nM, n).Y = 0
                        End If

                        '//////enreg //SOUDURE entre \Points////////////
                        If TBHt(1, i).CooX = xSd Then
                            DHaut(nM, n).R = 0
                            DHaut(nM, n).X = 0
                            DHaut(nM, n).Y = 0
                        End If
                    End If
                Next nM
                n = n + 1
            Next i
        End If
        'nA--------------------------------------------
        'nT--------------------------------------------
        If Lat >= 23 Then
            ' At 23° of latitude or more, T titles move 4.5 * uTCx per character and drop by 6 *
            ' (uTCx + uTCy).
            For i = 1 To upTiDHaut
                uL = Len(TiDHaut(3, i).Titre)
                azI = uL
                TiDHaut(3, i).X = TiDHaut(3, i).X - (azI / 2 * 9 * uTCx)
                TiDHaut(3, i).Y = TiDHaut(3, i).Y + (12 * (uTCx + uTCy) / 2)
            Next i
        End If
        If Lat < 23 Then
            ' Below 23°, T titles move 6 * uTCx per character and drop by 5.5 * (uTCx + uTCy).
            For i = 1 To upTiDHaut
                uL = Len(TiDHaut(3, i).Titre)
                azI = uL
                TiDHaut(3, i).X = TiDHaut(3, i).X - (azI / 2 * 12 * uTCx)
                TiDHaut(3, i).Y = TiDHaut(3, i).Y + (11 * (uTCx + uTCy) / 2)
            Next i
        End If
    End Sub
    '---------------------------------------------------------------------------
    '//////////////////////////////////////////////////////////////////////
    '//////////////LIMITES azimutales   ET    LIMITES HT////////////
    '//////////////PAR RAPPORT AU LEVER\COUCHER DU SOLEIL ///////////////////////////////////////////////////
    '//////////////2 PLAGES D'HORAIRES/cas10/Soir/Style unique/Nord//////
    Private Sub NORDsoir_2Plages_LimitesAziHt_cas10()
        ' The flag is cleared before any check, so the early exit below leaves it False.
        flagAzi_HT_Calculfait = False
        'JJJ ZONE QUI CONTROLE LES DISTANCES SUR LA TABLE
        If SDbG + St / 2 > LargeurTable Then
            Tx1 = "La distance au bord gauche de la table est trop grande." & vbCrLf & vbCrLf
            Tx1 += "Afficher l'épure:" & vbCrLf
            Tx1 += "<Dessiner la table>" & vbCrLf
            Tx1 += "<Modifier les paramètres de la table>" & vbCrLf & vbCrLf
            Tx1 += "Diminuer la distance au bord gauche ou diminuer" & vbCrLf
            Tx1 += "la longueur du style et relancer le calcul." & vbCrLf
            MsgBox(Tx1, MsgBoxStyle.Critical, "Revoir la position ou la longueur du style.")
            ' Exit Sub stops the rest of the routine from running on the form being closed.
            Me.Close()
            Exit Sub
        End If
        'JJJ
        Dim Ls As Double = RécupDécli * 180 / JP_Pi
        angleDécli = RécupDécli
        Phi = Math.Abs(RécupLat)
        ' JP_JUIN is divided by 100 after the degree-to-radian conversion.
        DécliSol = (JP_JUIN) * JP_Pi / 180 / 100
        ' The angle is turned into degrees and increased by 1 and then by 90. Its rounded value,
        ' azGbis, later decides which columns lose their horizon row.
        Angle = Math.Asin(Math.Sin(Phi + DécliSol) - Math.Cos(Phi + DécliSol) * Math.Tan(Phi)) 'jour j décembre    
        Angle = Angle * 180 / JP_Pi + 1
        Angle += 90

        'ns++++++++++++++++++++
        'disp=pasAzimut, aa=angle azimutal, Ho=horaire
        azGbis = Math.Round(Angle)
        'ncalage---------------
        '//'calcul des distances / Soudure Bord Droit et Bord Gauche
        If optXYStyleDroit.Checked = True Then
            ' The usable distances sit 0.01 inside each table edge. With the centre option, the
            ' left edge is measured from DistBG + Dltx.
            DistBD = LargeurTable - DistBG
            DstGauche = DistBG - 0.01
            DstDroite = DistBD - 0.01
        End If
        If optXYCentre.Checked = True Then
            DistBD = LargeurTable - (DistBG + Dltx)
            DstGauche = DistBG + Dltx - 0.01
            DstDroite = DistBD - 0.01
        End If
        'n-----------------------
        Dim Dx2 As Double = XminPlage2 - 0.01 - xSd
        Dim Dx4 As Double = XmaxPlage2 + 0.01 - xSd
        If Dx2 < -DstGauche Then Dx2 = -DstGauche
        If Dx4 > DstDroite Then Dx4 = DstDroite
        ' The angle is measured from the style foot at distance Sd and added to Ls. For example,
        ' Sd = 10 and Dx4 = 10 give 45°, and with Ls = 140 this gives azD2 = 185.
        aG2 = Math.Atan(Dx2 / Sd) * 180 / JP_Pi
        aD2 = Math.Atan(Dx4 / Sd) * 180 / JP_Pi
        azG2 = Ls + aG2
        azD2 = Ls + aD2
        azG2 = Math.Round(azG2) 'nWG
        azD2 = Math.Round(azD2) 'nWD
        Tx1 = azG2
        Tx2 = azD2
        Tx3 = "°Ouest"
        ' An azD2 of exactly 180 is labelled Nord. Above 180, the text below splits it, so 185
        ' reads "180°Nord et 175°Est".
        If azD2 = 180 Then Tx3 = "°Nord"
        'nx------------------------------------------------
        Dim Dx1 As Double = XminPlage - 0.01 - xSd
        Dim Dx3 As Double = XmaxPlage + 0.01 - xSd
        If Dx1 < -DstGauche Then Dx1 = -DstGauche
        If Dx3 > DstDroite Then Dx3 = DstDroite
        aG = Math.Atan(Dx1 / Sd) * 180 / JP_Pi
        aD = Math.Atan(Dx3 / Sd) * 180 / JP_Pi
        ' The first range is measured the other way round: Ls = 140 and aG = -20 give azG = 240.
        azG = 360 - (Ls + aG)
        azD = 360 - (Ls + aD)
        azG = Math.Round(azG) 'nM
        azD = Math.Round(azD) 'nWM
        Tx4 = azD
        Tx5 = azG
        txtLimitAzi.Text = "De " + Tx1 + "°Ouest à " + Tx2 + Tx3 + "  <et>  " + Tx5 + "°Est à " + Tx4 + "°Est"
        If azD2 > 180 Then txtLimitAzi.Text = "De " + Tx1 + "°Ouest à 180°Nord et " + CStr(Int(360 - azD2)) + "°Est  <et>  " + Tx5 + "°Est à " + Tx4 + "°Est"
        ' Equal azG and azD mean the first range is empty, so it is written as "0 x 0".
        If azG = azD Then
            txtLimitAzi.Text = "De " + Tx1 + "°Ouest à " + Tx2 + Tx3 + "  <et>  0 x 0"
            If azD2 > 180 Then txtLimitAzi.Text = "De " + Tx1 + "°Ouest à 180°Nord et " + CStr(Int(360 - azD2)) + "°Est  <et>  0 x 0"
        End If
        ' The first range also reads "0 x 0" when all four solstice positions are zero. The
        ' azimuth routine runs after the text is set, in every case.
        If xJuin = 0 And JuinX = 0 Then
            If xDécembre = 0 And DécembreX = 0 Then
                txtLimitAzi.Text = "De " + Tx1 + "°Ouest à " + Tx2 + Tx3 + "  <et>  0 x 0"
                If azD2 > 180 Then txtLimitAzi.Text = "De " + Tx1 + "°Ouest à 180°Nord et " + CStr(Int(360 - azD2)) + "°Est  <et>  0 x 0"
            End If
        End If
        '---------------------------------------------------------------------------
        '////////////////////////////////////////////////////////////
        '///////LIGNES partie2:HORAIRES\PLAGES, Y=f(X)///////////////
        '//////2 PLAGES D'HORAIRE,Style unique, Soir/Nord/36<ls<66°///
        NORDsoir_2Plages_AZIMUTH_cas10()
        'gl--------------------------------------------------------------
    End Sub

    '---------------------------------------------------------------------------
    '////////////////////////////////////////////////////////////
    '///////LIGNES partie2:HORAIRES\PLAGES, Y=f(X)///////////////
    '//////2 PLAGES D'HORAIRE,Style unique, Soir/Nord/36<ls<66°///
    Private Sub NORDsoir_2Plages_AZIMUTH_cas10()
        Dim L1 As Integer, L2 As Integer, j As Integer
        Dim txDir1 As String, txDir2 As String, txAbr As String
        Dim aa As Double, x As Double
        ' Each count is the number of 10° steps across one range. NbLsEst spans azG2 to azD2, the
        ' columns labelled Ouest below. CInt rounds halves to even.
        Dim NbLsEst As Integer = CInt((azD2 - azG2) / 10)
        Dim NbLsOuest As Integer = CInt((azG - azD) / 10)
        ' Math.Round rounds halves to even, so an azimuth of 145 gives 14.5, then 14, then 140,
        ' while 155 gives 160.
        nD = Math.Round(azG / 10) * 10
        nG = Math.Round(azG2 / 10) * 10
        ' West lines, one separator column, then East lines: NbLsEst = 4 and NbLsOuest = 3 give 10
        ' columns; TBAzi takes 19 columns, or NColAzi when larger.
        NColAzi = NbLsEst + 1 + (NbLsOuest + 1) + 1
        ' This starting row bound is trimmed later by the elevation loop.
        upTBAzi = LHtMax + 4
        ReDim TBAzi(Math.Max(19, NColAzi), upTBAzi)
        ReDim TDAzi(Math.Max(19, NColAzi), 1)
        Angle = nG
        ' Row 1 holds the labels, row 2 the X text, row 3 the Coté and row 4 CooX. The elevation
        ' rows from row 3 on receive CooY and AziY.
        For j = 1 To NbLsEst + 1
            TBAzi(j, 1).Aa = nG
            txDir1 = "° Ouest"
            txAbr = "°O."
            Angle = nG
            aa = Angle
            ' Angles of 180 are labelled Nord, and larger ones are labelled Est and shown as 360
            ' minus the angle.
            If Angle = 180 Then
                txDir1 = "° Nord"
                txAbr = "°N."
                aa = Angle
            End If
            If Angle > 180 Then
                txDir1 = "° Est"
                txAbr = "°E."
                aa = 360 - Angle
            End If
            TBAzi(j, 1).Azi = aa & txDir1
            TDAzi(j, 1).Titre = aa & txAbr
            ' x is Sd * tan(azimuth - angleDécli), and Coté is Sd / cos of the same angle. A 45°
            ' difference with Sd = 10 gives x = 10 and Coté ≈ 14.14.
            x = Math.Tan(Angle * JP_Pi / 180 - angleDécli) * Sd
            TBAzi(j, 3).Coté = Sd / Math.Cos(Angle * JP_Pi / 180 - angleDécli)
            '//Condition flagXYstyleDroit\Centre----------------
            If optXYCentre.Checked = True Then x -= Dltx
            TBAzi(j, 4).CooX = x
            TBAzi(j, 2).AziX = "x= " & Format(x, "#0.0000")
            If optXYStyleDroit.Checked = True Then
                '//Elimination des distances limites horizontales\à gauche
                If TBAzi(j, 4).CooX < -DistBG Then
                    TBAzi(j, 1).Azi = Nothing : TDAzi(j, 1).Titre = Nothing
                    TBAzi(j, 3).Coté = 0 : TBAzi(j, 4).CooX = 0
                    TBAzi(j, 2).AziX = "     --     "
                End If
            End If
            If optXYCentre.Checked = True Then
                '//Elimination des distances limites horizontales\à gauche
                If TBAzi(j, 4).CooX <= -DistBG - Dltx Then
                    TBAzi(j, 1).Azi = Nothing : TDAzi(j, 1).Titre = Nothing
                    TBAzi(j, 3).Coté = 0 : TBAzi(j, 4).CooX = 0
                    TBAzi(j, 2).AziX = "     --     "
                End If
            End If
            nG += 10
        Next
        ' After the loop, j is NbLsEst + 2, and that column becomes the star separator.
        TBAzi(j, 1).Azi = "     *     "
        TBAzi(j, 1).Coté = 0
        '/////NE-------------------------------------
        For j = j + 1 To NColAzi
            '//Condition sur nD\nX\sstyle droit \gauche\cetntre
            If azG = 0 And azD = 0 Then
                ' When azG and azD are both 0, the East columns keep their default empty values.
                Exit For
            End If
            txDir2 = "° Est"
            txAbr = "°E."
            Angle = nD
            '//Si azimut = Nord
            If Angle = 180 Then
                txDir2 = "° Nord"
                txAbr = "°N."
            End If
            TBAzi(j, 1).Azi = Angle & txDir2
            TDAzi(j, 1).Titre = Angle & txAbr
            ' East azimuths are mirrored as 360 - Angle before the same tangent formula is
            ' applied.
            x = Math.Tan((360 - Angle) * JP_Pi / 180 - angleDécli) * Sd
            TBAzi(j, 3).Coté = Sd / Math.Cos((360 - Angle) * JP_Pi / 180 - angleDécli)
            '//Condition flagXYstyleDroit\Centre----------------
            If optXYCentre.Checked = True Then x -= Dltx
            TBAzi(j, 4).CooX = x
            TBAzi(j, 2).AziX = "x= " & Format(x, "#0.0000")
            If optXYStyleDroit.Checked = True Then
                '//elimination des distances limites horizontales\à droite
                If TBAzi(j, 4).CooX > DistBD Then
                    TBAzi(j, 1).Azi = Nothing : TDAzi(j, 1).Titre = Nothing
                    TBAzi(j, 3).Coté = 0 : TBAzi(j, 4).CooX = 0
                    TBAzi(j, 2).AziX = "     --     "
                End If
            End If
            If optXYCentre.Checked = True Then
                '//elimination des distances limites horizontales\à droite
                If TBAzi(j, 4).CooX >= DistBD - Dltx Then
                    TBAzi(j, 1).Azi = Nothing : TDAzi(j, 1).Titre = Nothing
                    TBAzi(j, 3).Coté = 0 : TBAzi(j, 4).CooX = 0
                    TBAzi(j, 2).AziX = "     --     "
                End If
            End If
            ' nD counts down from the rounded azG in 10° steps.
            nD -= 10
        Next

        '///LIMITE ANGULAIRE------------LIMITE ANGULAIRE---------
        LimiteHt = HauteurTable - DistBH
        Dim Y As Double
        L2 = 3
        ' L2 is always L1 + 2, and row L2 holds elevation L2 - 3 degrees, so row 3 is 0° and row
        ' 48 is 45°.
        For L1 = 1 To upTBAzi - 3
            Lim = 0
            TBAzi(1, L1).Aa = L1
            For j = 1 To NColAzi
                ' Y is -Coté * tan(elevation); a Coté of 10 at 45° gives Y = -10.
                Y = (TBAzi(j, 3).Coté) * (-Math.Tan((L2 - 3) * JP_Pi / 180))
                '//Condition flagXYstyleDroit\Centre----------------
                If optXYCentre.Checked = True Then Y -= Dlty
                TBAzi(j, L2).CooY = Y
                TBAzi(j, L2).AziY = Format(Y, "#0.0000")
                '//elimination des distances limites horizontales\à gauche
                If optXYStyleDroit.Checked = True And (Y - Dlty) < YminPlage2 Then
                    Y = 0
                    TBAzi(j, L2).CooY = 0
                    TBAzi(j, L2).AziY = "     --     "
                End If
                If optXYCentre.Checked = True And Y < YminPlage2 Then
                    Y = 0
                    TBAzi(j, L2).CooY = 0
                    TBAzi(j, L2).AziY = "     --     "
                End If
                '//elimination de la limite haut
                If Y < -LimiteHt Then
                    Y = 0
                    TBAzi(j, L2).CooY = 0
                    TBAzi(j, L2).AziY = "     --     "
                End If
                Lim += Y
            Next
            ' From L1 = 5 on, the first row whose Y values sum to zero, as when every cell was
            ' blanked, ends the table. upTBAzi becomes that row, L1 + 2. ReDim Preserve can change
            ' only the last dimension, which here is the row bound.
            If L1 > 4 Then
                If Lim = 0 Then
                    upTBAzi = L1 + 2
                    ReDim Preserve TBAzi(UBound(TBAzi, 1), upTBAzi)
                    Exit For
                End If
            End If
            L2 += 1
        Next

        '//Efface les mesures en dessous de l'horizontale---------------------
        For j = Math.Max(1, CInt((azG - azGbis) / 10) + 2) To NbLsEst + 1
            TBAzi(j, 3).CooY = 0
            TBAzi(j, 3).AziY = "     --     "
        Next
        '---------------------------------------------------------------------
        NORDsoir_2Plages_AZIMUTHfiltre_cas10()
        '---------------------------------------------------------------------
        '//////Efface les lignes en dessous de l'horizontale-----------------------
        For j = 1 To NColAzi
            ' After the filter, the separator column gets a star in every row from 3 to the
            ' trimmed bound.
            If TBAzi(j, 1).Azi = "     *     " Then
                For L2 = 3 To upTBAzi
                    TBAzi(j, L2).AziY = "     *     "
                Next
            End If
        Next
        '---------------------------------------------------------------------
        '//////Enregistrement des CooX dans la ligne 3-----------------------
        For j = 1 To NColAzi
            ' Row 3's CooX is set only now, after the elevation loop has finished writing CooY
            ' values.
            TBAzi(j, 3).CooX = TBAzi(j, 4).CooX
        Next
        'flaggl--------------------------------------------------------------
        flagAzimut = True
        GrilleAzimut()
        NORDsoir_2Plages_AZIMUTHdessin_cas10()
    End Sub
End Class
