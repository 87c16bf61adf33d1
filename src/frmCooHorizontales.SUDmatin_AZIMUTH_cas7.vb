Imports System.Drawing.Drawing2D

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Calculs"

    ''' <summary>
    ''' Checks that the style fits on the left. It then turns the plage x range, clamped to the
    ''' table, into the range of azimuths shown, writes it in txtLimitAzi and runs the azimuth
    ''' computation. azG and azD set here fix the columns used later.
    ''' </summary>
    Private Sub SUDmatin_LimitesAziHt_cas7()
        flagAzi_HT_Calculfait = False

        'Pour la construction du style à l'ombre pour rat longue, qd le style est centré sur l'axe E-W passant par le milieu de table,
        '                                        ( si pas de rectif polaire )
        '                                        ( pas de rectif d'incidence)
        '   - si la SdP solst hiv au bord droit de la méridienne,
        '                                admettre une erreur commise sur les DBxxx

        'SUDPDTientcompte Table désaxée(xSd)-(dd St /4)

        If xDécembre - St / 4 < -SDbG Then
            ' Stops when xDécembre less a quarter of St lies beyond −SDbG. The form is closed, so
            ' nothing below runs.
            Tx1 = "La distance au bord gauche de la table est trop petite." + vbCrLf + vbCrLf
            Tx1 += "Afficher l'épure:" + vbCrLf
            Tx1 += "<Dessiner la table>" + vbCrLf
            Tx1 += "<Modifier les paramètres de la table>" + vbCrLf + vbCrLf
            Tx1 += "Augmenter la distance au bord gauche ou diminuer" + vbCrLf
            Tx1 += "la longueur du style et relancer le calcul." + vbCrLf
            MsgBox(Tx1, MsgBoxStyle.Critical, "Revoir la position ou la longueur du style.")
            Me.Close()
            Exit Sub
        End If

        ' On later calls DistBG is rebuilt from the saved TempoBG, so the Dltx shift is never
        ' added twice.
        If flagCentreFait = True Then
            DistBG = TempoBG + Dltx
        End If

        If flagCentreFait = False Then
            If optXYCentre.Checked Then
                TempoBG = DistBG
                DistBG = DistBG + Dltx
                flagCentreFait = True
            End If
        End If

        '-------------------
        Dim Decli As Double = RécupDécli * JP_RDD
        angleDécli = RécupDécli

        ' LargeurTable 80 with DistBG 30 gives DistBD 50.
        DistBD = LargeurTable - DistBG

        ' The 0.01 inset keeps the clamped ends strictly inside the table edges.
        DstGauche = DistBG - 0.01
        DstDroite = DistBD - 0.01

        Dim x1 As Double = XminPlage - 0.01 - xSd
        Dim X2 As Double = XmaxPlage + 0.01 - xSd

        If x1 < -DstGauche Then
            x1 = -DstGauche
        End If
        If X2 > DstDroite Then
            X2 = DstDroite
        End If

        ' Degrees: x1 = −Sd gives aG = −45°.
        aG = Math.Atan(x1 / Sd) * JP_RDD
        aD = Math.Atan(X2 / Sd) * JP_RDD

        ' Radians, as Math.Sin expects. A negative latitude gives the same limits as its positive
        ' value.
        Phi = Math.Abs(RécupLat)
        DécliSol = JP_JUIN * JP_GR

        ' Math.Asin returns NaN when its argument leaves [−1, 1], and AzDbis is then NaN too.
        Angle = Math.Asin(Math.Sin(Phi + DécliSol) - Math.Cos(Phi + DécliSol) * Math.Tan(Phi))
        Angle = Angle * JP_RDD + 1
        Angle = 90 + Angle

        AzDbis = Math.Round(Angle)

        'Coordonnees AZIMUT ou HEURESOLAIRE du point sur le bord D - (petit couteau)
        azG = Decli + aG
        azD = Decli + aD
        ' Whole degrees. The column count and the first multiple of 10 are both derived from these
        ' values.
        azG = Math.Round(azG)
        azD = Math.Round(azD)

        Tx1 = azG : Tx2 = "° Est"
        Tx3 = azD : Tx4 = "° Est"

        If azD = 180 Then Tx3 = azD : Tx4 = "° Sud"
        ' Beyond 180° the label counts westward: azD = 200 shows "180° Sud  et  160° Ouest".
        If azD > 180 Then Tx3 = " 180° Sud  et  " & 360 - azD : Tx4 = "° Ouest"

        txtLimitAzi.Text = "De " + Tx1 + Tx2 + "  à " + Tx3 + Tx4

        '--------Calcul des limites verticales Azimuth
        SUDmatin_AZIMUTH_cas7()

    End Sub  '<== FIN SUBROUTINE SUDmatin_LimitesAziHt_cas7 ==>

    ''' <summary>
    ''' Fills TBAzi with one column per multiple of 10° from nD and one row per degree of altitude,
    ''' each holding its table x and y. Off-table points are cleared before filtering and drawing
    ''' preparation.
    ''' </summary>
    Private Sub SUDmatin_AZIMUTH_cas7()

        '------------------------------------------------------------------------------------------------
        'CALCUL DES AZIMUTH     CAS7 %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        '------------------------------------------------------------------------------------------------
        LimiteHt = HauteurTable - DistBH


        Dim j, i As Integer
        Dim Dofi As Integer = 3
        Dim N2 As Integer
        'nD premier angle azimut à afficher - Les angles azimuth intermédiaires sont multiples de 10
        'N2 nombre d'angles azimut à afficher sur les background

        N2 = CInt((azD - azG) / 10)
        ' Math.Round sends halves to even: azG = 95 gives nD = 100, but azG = 85 gives 80. CInt
        ' above rounds the same way. With azG = 95 and azD = 152, N2 = CInt(5.7) = 6, so 7 columns
        ' from 100° to 160°.
        nD = CInt(Math.Round(azG / 10) * 10)

        NColAzi = N2 + 1
        ' Leaves rows 3 to LHtMax + 3 for altitudes 0 to LHtMax degrees; the Y loop stops at
        ' upTBAzi − 3.
        upTBAzi = LHtMax + 4

        ' Columns start at j = 1, so NColAzi above 19 raises IndexOutOfRangeException; 19 columns
        ' at 10° steps span 180°. Second index: 1 holds labels and angle, 2 the x text, 3 Coté, 4
        ' x. Rows from 3 up hold the Y of altitude (row − 3)° in other fields of the same
        ' elements.
        ReDim TBAzi(19, upTBAzi)    'N2 = nombre de traits verticaux de l'azimut        'upTBA ligne Altitude
        ReDim TDAzi(19, 1)

        Angle = nD
        '------------------------------------------------------------------------------------------------
        '--------Calcul des angles Azimuth multiples de 10 qui seront affichés sur les background
        '  ---------------------------------------------------------------------------------------------
        Dim Titre As String
        Dim TitreA As String
        Dim Adif As Double
        Dim Y0 As Double

        For j = 1 To NColAzi
            TBAzi(j, 1).Aa = Angle

            Titre = "° Est"        'Azimut____TBAzi(j, 1).Azi
            TitreA = "°E."        'Azimut+++++TDAzi(j, 1).Titre
            TBAzi(j, 1).Azi = Angle & Titre
            TDAzi(j, 1).Titre = Angle & TitreA

            If Angle = 180 Then
                Titre = "° Sud"        'Azimut____TBAzi(j, 1).Azi
                TitreA = "°S."        'Azimut+++++TDAzi(j, 1).Titre
                TBAzi(j, 1).Azi = (360.0 - Angle) & Titre
                TDAzi(j, 1).Titre = (360.0 - Angle) & TitreA
            End If

            If Angle > 180 Then
                Titre = "° Ouest"        'Azimut____TBAzi(j, 1).Azi
                TitreA = "°O."        'Azimut+++++TDAzi(j, 1).Titre
                TBAzi(j, 1).Azi = (360.0 - Angle) & Titre
                TDAzi(j, 1).Titre = (360.0 - Angle) & TitreA
            End If

            'calcul des coordonnees X des azimut multiples de 10 dans BG3, colonne 4
            Adif = Math.Tan(Angle * JP_DDR - angleDécli) * Sd

            TBAzi(j, 3).Coté = Sd / Math.Cos(Angle * JP_DDR - angleDécli)

            If optXYCentre.Checked Then Adif = Adif + Dltx
            TBAzi(j, 4).CooX = Adif
            TBAzi(j, 2).AziX = "x= " & Format(Adif, "#0.0000")

            If optXYStyleDroit.Checked Then
                If TBAzi(j, 4).CooX > DistBD Or TBAzi(j, 4).CooX < -DistBG Then
                    TBAzi(j, 1).Azi = Nothing
                    TDAzi(j, 1).Titre = Nothing
                    TBAzi(j, 3).Coté = 0
                    TBAzi(j, 4).CooX = 0
                    TBAzi(j, 2).AziX = "     --     "
                End If
            End If

            If optXYCentre.Checked Then
                If TBAzi(j, 4).CooX >= DistBD + Dltx Or TBAzi(j, 4).CooX <= -DistBG + Dltx Then
                    TBAzi(j, 1).Azi = Nothing
                    TDAzi(j, 1).Titre = Nothing
                    TBAzi(j, 3).Coté = 0
                    TBAzi(j, 4).CooX = 0
                    TBAzi(j, 2).AziX = "     --     "
                End If
            End If

            Angle = Angle + 10
        Next  '  <=== FIN pour le calcul des coordonnees X des azimut multiples de 10 dans BG3, colonne 4

        '------------------------------------------------------------------------------------------------
        Dim m2 As Integer
        '------------------------------------------------------------------------------------------------
        '------------------------------------------------------------------------------------------------
        '----------Calcul les coordonnees Y multiples de 10 azimuth ci-dessus calculées
        '    Les angles intermédiares seront calculés sur base des angles calculés
        '------------------------------------------------------------------------------------------------
        For m2 = 1 To upTBAzi - 3
            Lim = 0

            ' Element 1 of each row stores the row index m2. This overwrites the angle held in
            ' TBAzi(1, 1).Aa. The drawing step reads TBAzi(1, m − 3).Aa as the altitude of row m.
            TBAzi(1, m2).Aa = m2

            For j = 1 To NColAzi

                'Altitude
                Y0 = TBAzi(j, 3).Coté * (-Math.Tan((Dofi - 3) * JP_DDR))

                If optXYCentre.Checked Then Y0 = Y0 - Dlty
                TBAzi(j, Dofi).CooY = Y0
                TBAzi(j, Dofi).AziY = Format(Y0, "#0.0000")

                ' A column hidden for lying off the table has Coté = 0. Its Y is therefore 0
                ' (−Dlty in the centre option), and only the "--" text marks it.
                If TBAzi(j, 1).Azi = Nothing Then
                    TBAzi(j, Dofi).AziY = "     --     "
                End If

                'bricolage pour ajuster entre 10 et 20 cm de l'hyperbole aux limites
                If optXYStyleDroit.Checked And Y0 - Dlty < YminPlage Then
                    Y0 = 0
                    TBAzi(j, Dofi).CooY = 0
                    TBAzi(j, Dofi).AziY = "     --     "
                End If

                If optXYCentre.Checked And Y0 < YminPlage Then
                    Y0 = 0
                    TBAzi(j, Dofi).CooY = 0
                    TBAzi(j, Dofi).AziY = "     --     "
                End If

                If Y0 < -LimiteHt Then
                    Y0 = 0
                    TBAzi(j, Dofi).CooY = 0
                    TBAzi(j, Dofi).AziY = "     --     "
                End If

                Lim = Y0 + Lim
            Next  'j : NColAzi

            ' Lim sums the kept Y of every column at this altitude. From m2 = 5 on, a zero sum
            ' ends the table: it is cut to this row (m2 + 2), and every later loop only sees rows
            ' up to it.
            If m2 > 4 Then
                If Lim = 0 Then
                    upTBAzi = m2 + 2
                    ReDim Preserve TBAzi(19, upTBAzi)
                    Exit For
                End If
            End If

            Dofi = Dofi + 1


        Next  '  <=== FIN Calcul des coordonnees Y des azimuts

        '------------------------------------------------------------------------------------------------
        'Filtrage des Azimuts intersectés par :     Trajectoire solaire @ 11h, HE, 12h
        'Hyperbole du solstice d'eté
        'Enveloppe du solstice d'hiver,
        'SdP solst d'hiver,
        'Bord haut style  - le truc noteblock(eneffet)
        '---------------------------------------------------------------------------------
        SUDmatin_AZIMUTHfiltre_cas7()

        '------------------------------------------------------------------------------------------------
        'Les coordonnees X des heures de 1 à 12 sans aucun ajustement (meme xCentre)
        '------------------------------------------------------------------------------------------------
        For j = 1 To NColAzi
            ' Element 3 gets the final x only after the filter, which reads x from element 4
            ' alone.
            TBAzi(j, 3).CooX = TBAzi(j, 4).CooX
        Next
        '------------------------------------------------------------------------------------------------
        'Construction des lignes et heures de 1 à 12   /  SdP hiver/ Tropique d'Eté / Tropique d'hiver
        '------------------------------------------------------------------------------------------------
        flagAzimut = True

        GrilleAzimut()    'Toujours à  redessiner pour effacer les murs

        SUDmatin_AZIMUTHdessin_cas7()

    End Sub  '  <=== FIN Subroutine SUDmatin_AZIMUTH_cas7 %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%

    ''' <summary>
    ''' Clears TBAzi points outside the winter envelope TG, the summer curve TA, the December limits
    ''' and the radius LimRDec. A cleared point gets CooY = 0 and AziY "     --     ", and later
    ''' steps test both.
    ''' </summary>
    Private Sub SUDmatin_AZIMUTHfiltre_cas7()

        Dim j As Integer
        Dim p As Integer
        Dim m As Integer
        Dim x1 As Single
        Dim y1 As Single
        Dim X2 As Single
        Dim Y2 As Single
        Dim xx As Single
        Dim YY As Single

        '=================================================================================================
        'Limitation des azimuths = l'enveloppe du solstice d'Hiver (à gauche)
        '=================================================================================================
        FlagCourbeInverse = False
        For m = upTG - 1 To 0 Step -1

            ' A (0,0) entry in TG is treated as unused. Stepping m back one skips the segment
            ' touching it, and the next pass carries on from there, so no segment is tested twice.
            ' Only one such entry in a row is handled, and it must not be met with m = 0, or
            ' TG(-1) is read.
            x1 = TG(m + 1).X
            y1 = TG(m + 1).Y
            If x1 = 0 And y1 = 0 Then
                m = m - 1
                x1 = TG(m + 1).X
                y1 = TG(m + 1).Y
            End If
            X2 = TG(m).X
            Y2 = TG(m).Y

            If y1 <= Y2 Then
                If x1 <= X2 Then

                    For p = upTBAzi To 0 Step -1
                        For j = 1 To NColAzi
                            ' FlagCourbeInverse is reset before this loop and recomputed after it.
                            If FlagCourbeInverse = False Then
                                'Coordonnees du point a controler
                                If optXYStyleDroit.Checked Then
                                    xx = TBAzi(j, 4).CooX + Dltx
                                    YY = TBAzi(j, p).CooY - Dlty
                                End If
                                If optXYCentre.Checked Then
                                    xx = TBAzi(j, 4).CooX
                                    YY = TBAzi(j, p).CooY
                                End If


                                If YY >= y1 Then    'Controle si le pt est dans le plage des méridiennes
                                    If YY <= Y2 Then    'Controle si le pt est dans le plage des méridiennes
                                        If xx <= X2 Then    'Controle si le pt est dans le plage des méridiennes
                                            Dim Angle1 As Double
                                            Dim Angle2 As Double
                                            ' Both angles are measured from the vertical, so
                                            ' Angle2 < Angle1 puts the point left of the envelope
                                            ' segment and it is cleared. The ratios are Single, so
                                            ' YY = y1 gives an infinite ratio and Atan returns
                                            ' ±π/2 instead of throwing; 0/0 gives NaN, every
                                            ' comparison is then false and the point is kept.
                                            Angle1 = Math.Atan((X2 - x1) / (Y2 - y1))
                                            Angle2 = Math.Atan((xx - x1) / (YY - y1))
                                            If Angle2 < Angle1 Then
                                                TBAzi(j, p).CooY = 0
                                                TBAzi(j, p).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If


                                'Azimuth en dessous 11H
                                If xx < xJuin And YY > yJuin Then
                                    TBAzi(j, p).CooY = 0
                                    TBAzi(j, p).AziY = "     --     "
                                End If
                            End If

                        Next  'j : NColAzi
                    Next  'p : noteblocksol

                End If
            End If
        Next  'm : upTG

        FlagCourbeInverse = False

        '=================================================================================================
        'Limitation des azimuths = à l'hyperbole du solstice d'été  et l'enveloppe du solstice d'hiver (à droite)
        '=================================================================================================
        For m = 0 To upTA - 1
            y1 = TA(m).Y
            X2 = TA(m + 1).X
            Y2 = TA(m + 1).Y

            If X2 = 0 And Y2 = 0 Then Exit For

            If Y2 > y1 Then
                If TA(m + 2).Y > Y2 Then
                    InversionETEx = TA(m).X
                    FlagCourbeInverse = True
                    Exit For
                End If

            End If
        Next  'm

        '=================================================================================================

        If FlagCourbeInverse = True Then
            For m = upTA - 1 To 0 Step -1
                x1 = TA(m + 1).X
                y1 = TA(m + 1).Y

                If x1 = 0 And y1 = 0 Then
                    m = m - 1
                    x1 = TA(m + 1).X
                    y1 = TA(m + 1).Y
                End If

                X2 = TA(m).X
                Y2 = TA(m).Y
                For p = upTBAzi To 0 Step -1
                    For j = 1 To NColAzi
                        'Coordonnees du point a controler
                        If optXYStyleDroit.Checked Then
                            xx = TBAzi(j, 4).CooX + Dltx
                            YY = TBAzi(j, p).CooY - Dlty
                        End If
                        If optXYCentre.Checked Then
                            xx = TBAzi(j, 4).CooX
                            YY = TBAzi(j, p).CooY
                        End If

                        ' Falling segments only test points right of InversionETEx, rising ones
                        ' only points left of it.
                        If y1 >= Y2 Then
                            'Azimuth à droite de la source à préserver!!!
                            If xx >= InversionETEx Then
                                If YY <= y1 Then
                                    If YY >= Y2 Then
                                        If x1 >= X2 Then
                                            If xx <= x1 Then
                                                Dim Angle1 As Double
                                                Dim Angle2 As Double
                                                Angle1 = Math.Atan((x1 - X2) / (y1 - Y2))
                                                Angle2 = Math.Atan((x1 - xx) / (y1 - YY))
                                                If Angle2 > Angle1 Then
                                                    TBAzi(j, p).CooY = 0
                                                    TBAzi(j, p).AziY = "     --     "
                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                                'solst d'Hiver
                                If YY > DécembreY Then
                                    TBAzi(j, p).CooY = 0
                                    TBAzi(j, p).AziY = "     --     "
                                End If

                            End If
                        End If

                        If y1 < Y2 Then
                            'Azimuth à gauche de la source à préserver
                            If xx <= InversionETEx Then
                                If YY >= y1 Then
                                    If YY <= Y2 Then

                                        If x1 < X2 Then
                                            If xx >= x1 Then
                                                Dim Angle1 As Double
                                                Dim Angle2 As Double
                                                Angle1 = Math.Atan((X2 - x1) / (Y2 - y1))
                                                Angle2 = Math.Atan((xx - x1) / (YY - y1))
                                                If Angle2 > Angle1 Then
                                                    TBAzi(j, p).CooY = 0
                                                    TBAzi(j, p).AziY = "     --     "
                                                End If
                                            End If
                                        End If

                                        If x1 >= X2 Then
                                            If xx >= X2 Then
                                                Dim Angle1 As Double
                                                Dim Angle2 As Double
                                                Angle1 = Math.Atan((x1 - X2) / (Y2 - y1))
                                                Angle2 = Math.Atan((x1 - xx) / (YY - y1))
                                                If Angle2 < Angle1 Then
                                                    TBAzi(j, p).CooY = 0
                                                    TBAzi(j, p).AziY = "     --     "
                                                End If
                                            End If
                                        End If


                                    End If
                                End If
                            End If
                        End If

                        'Azimuth trop à droite sous le solst dEte
                        If xx >= xDécembre And YY > yDécembre Then
                            TBAzi(j, p).CooY = 0
                            TBAzi(j, p).AziY = "     --     "
                        End If


                    Next  'j : NColAzi
                Next  'p : noteblocksol
            Next  'm : upTA
        End If

        '=================================================================================================

        If FlagCourbeInverse = False Then
            For m = upTA - 1 To 0 Step -1
                x1 = TA(m + 1).X
                y1 = TA(m + 1).Y
                If x1 = 0 And y1 = 0 Then
                    m = m - 1
                    x1 = TA(m + 1).X
                    y1 = TA(m + 1).Y
                End If
                X2 = TA(m).X
                Y2 = TA(m).Y
                For p = upTBAzi To 0 Step -1
                    For j = 1 To NColAzi
                        'Coordonnees du point a controler
                        If optXYStyleDroit.Checked Then
                            xx = TBAzi(j, 4).CooX + Dltx
                            YY = TBAzi(j, p).CooY - Dlty
                        End If
                        If optXYCentre.Checked Then
                            xx = TBAzi(j, 4).CooX
                            YY = TBAzi(j, p).CooY
                        End If
                        ' Here the angles are measured from the horizontal. Angle2 is computed
                        ' before the range tests, so xx = x1 gives an infinite ratio, not an
                        ' exception.
                        If X2 > x1 Then
                            Dim Angle1 As Double
                            Dim Angle2 As Double
                            Angle1 = Math.Atan((Y2 - y1) / (X2 - x1))
                            Angle2 = Math.Atan((YY - y1) / (xx - x1))

                            If YY >= y1 Then
                                If YY <= Y2 Then
                                    If xx >= x1 Then
                                        If Angle2 < Angle1 Then
                                            TBAzi(j, p).CooY = 0
                                            TBAzi(j, p).AziY = "     --     "
                                        End If

                                    End If
                                End If
                            End If
                        End If

                        If X2 < x1 Then
                            Dim Angle1 As Double
                            Dim Angle2 As Double
                            Angle1 = Math.Atan((x1 - X2) / (Y2 - y1))
                            Angle2 = Math.Atan((x1 - xx) / (YY - y1))

                            If YY >= y1 Then
                                If YY <= Y2 Then
                                    If xx >= X2 Then

                                        If Angle2 < Angle1 Then
                                            TBAzi(j, p).CooY = 0
                                            TBAzi(j, p).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        'Azimuth trop à droite sous le solst dEte
                        If xx >= xDécembre And YY > yDécembre Then
                            TBAzi(j, p).CooY = 0
                            TBAzi(j, p).AziY = "     --     "
                        End If

                        'solst d'Hiver!
                        If xx > DécembreX And YY < DécembreY Then
                            TBAzi(j, p).CooY = 0
                            TBAzi(j, p).AziY = "     --     "
                        End If

                    Next  'j : NColAzi
                Next  'p : noteblocksol
            Next  'm : upTA
        End If

        'Uniformiser la longueur des lignes en fonction de la Az la plus élevée à une date
        For j = 1 To NColAzi    'les colonnes verticales
            For p = 0 To 2      'les noteblocksoles

                If TBAzi(j, 0).CooY <> 0 And TBAzi(j, p + 1).AziY = "     --     " Then
                    TBAzi(j, p).AziY = "     --     "
                    Exit For
                End If
            Next p

            ' A single kept point between two cleared rows is cleared too: "--", 12.3, "--"
            ' becomes three "--". Only the first such gap per column is handled.
            For p = 0 To upTBAzi - 2      'les lignes horizontales naturelles
                If TBAzi(j, p).AziY = "     --     " And TBAzi(j, p + 1).CooY <> 0 Then
                    If TBAzi(j, p + 2).AziY = "     --     " Then
                        TBAzi(j, p + 1).CooY = 0
                        TBAzi(j, p + 1).AziY = "     --     "
                        Exit For
                    End If
                End If

            Next  'p : upTBAzi
        Next  'j : NColAzi


        'Effacement des lignes coniques
        For p = 0 To upTBAzi
            For j = 1 To NColAzi
                'Coordonnees du point a controler
                If optXYStyleDroit.Checked Then
                    xx = TBAzi(j, 4).CooX + Dltx
                    YY = TBAzi(j, p).CooY - Dlty
                End If
                If optXYCentre.Checked Then
                    xx = TBAzi(j, 4).CooX
                    YY = TBAzi(j, p).CooY
                End If
                Dim hy As Double
                ' Distance from the frame origin: x = 30, y = −40 gives 50, which is cleared when
                ' LimRDec is below 50.
                hy = Math.Sqrt((Math.Abs(xx ^ 2)) + (Math.Abs(YY ^ 2)))
                If hy > LimRDec Then
                    TBAzi(j, p).CooY = 0
                    TBAzi(j, p).AziY = "     --     "
                End If

            Next  'j : NColAzi
        Next  'p : noteblocksol

    End Sub  'Subroutine SUDmatin_AZIMUTHfiltre_cas7

    ''' <summary>
    ''' Turns kept points into tick rectangles in DAzi and places one label per column; TBAzi must
    ''' already be filtered.
    ''' </summary>
    Private Sub SUDmatin_AZIMUTHdessin_cas7()

        Dim m As Integer
        Dim j As Integer
        Dim p As Integer
        Dim w As Single
        Dim L As Single
        Dim Txt As String
        Dim Ddch As Single
        Dim XY As Single

        Dim vLg As Integer     'variable longueur phrase Azimuth

        ' Tick sizes in uTCx units: 2 for plain degrees, 4 for 5, 15, 25°…, 5 for multiples of
        ' 10°.
        L = uTCx * 2.0F
        w = uTCx * 4.0F
        Ddch = uTCx * 5.0F

        upDAzi = upTBAzi
        ReDim DAzi(NColAzi, upDAzi)

        ' DAzi rows start at 1 while TBAzi rows start at 3, so row 0 and the last two DAzi rows
        ' keep their default values.
        p = 1

        If optXYStyleDroit.Checked Then
            'Cette partie du code aurait pu etre translatée de Dltx et Dlty ici, mais ce n'est pas permis de stocker les coordonnées DA des azimuths.
            For m = 3 To upDAzi
                For j = 1 To NColAzi
                    DAzi(j, p).R = L
                    'réctangles de part et d'autre de la ligne centrale
                    DAzi(j, p).X = TBAzi(j, 4).CooX - L / 2.0F
                    ' The corner is offset by half the size, so the mark is centred on the point.
                    DAzi(j, p).Y = TBAzi(j, m).CooY + L / 2.0F

                    If TBAzi(j, m).AziY = "     --     " Then
                        ' Hidden marks are moved three table widths left: a width of 60 puts them
                        ' at −180, off the drawn table.
                        DAzi(j, p).X = -(LargeurTable * 3)
                    End If
                    'longueur de ligne
                    If TBAzi(1, m - 3).Aa / 10.0F - Fix(TBAzi(1, m - 3).Aa / 10.0F) = 0.5 Then
                        DAzi(j, p).R = w
                        'réctangles de part et d'autre de la ligne centrale
                        DAzi(j, p).X = TBAzi(j, 4).CooX - w / 2.0F
                        DAzi(j, p).Y = TBAzi(j, m).CooY + w / 2.0F

                        If TBAzi(j, m).AziY = "     --     " Then
                            DAzi(j, p).X = -(LargeurTable * 3)
                        End If
                    End If
                    If TBAzi(1, m - 3).Aa / 10.0F - Fix(TBAzi(1, m - 3).Aa / 10.0F) = 0 Then
                        DAzi(j, p).R = Ddch
                        'réctangles de part et d'autre de la ligne centrale
                        DAzi(j, p).X = TBAzi(j, 4).CooX - Ddch / 2.0F
                        DAzi(j, p).Y = TBAzi(j, m).CooY + Ddch / 2.0F

                        If TBAzi(j, m).AziY = "     --     " Then
                            DAzi(j, p).X = -(LargeurTable * 3)
                        End If

                    End If
                Next
                p += 1
            Next

            For j = 1 To NColAzi
                For m = 3 To upDAzi
                    ' The label goes on the first row, from altitude 0 up, whose Y is non-zero.
                    If TBAzi(j, m).CooY <> 0 Then
                        'une coordoonée sur la ligne pour l'afficher
                        Txt = TDAzi(j, 1).Titre
                        vLg = Len(Txt)
                        ' Centred at 4·uTCx per character: "120°E." (6 characters) starts 12·uTCx
                        ' left of the line. Len of Nothing is 0.
                        TDAzi(j, 1).pAzX = TBAzi(j, 4).CooX - (vLg / 2.0F) * 4.0F * uTCx
                        TDAzi(j, 1).pAzY = TBAzi(j, m).CooY + 20.0F * uTCy

                        Exit For
                    End If
                Next
            Next
            'Effacer les Azimuth si hors table
            For j = 1 To NColAzi
                XY = 0.0F
                For m = 3 To upDAzi
                    XY = XY + TBAzi(j, m).CooY
                Next
                ' Signed sum of every Y in the column; zero means every row was cleared, so the
                ' label is removed.
                If XY = 0.0F Then
                    TDAzi(j, 1).Titre = Nothing
                    TDAzi(j, 1).pAzX = 0
                    TDAzi(j, 1).pAzY = 0
                End If
            Next
        End If

        If optXYCentre.Checked Then
            For m = 3 To upDAzi
                For j = 1 To NColAzi
                    DAzi(j, p).R = L
                    'réctangles de part et d'autre de la ligne centrale
                    DAzi(j, p).X = TBAzi(j, 4).CooX - L / 2.0F
                    DAzi(j, p).Y = TBAzi(j, m).CooY + L / 2.0F

                    If TBAzi(j, m).AziY = "     --     " Then
                        DAzi(j, p).X = -(LargeurTable * 3)
                    End If
                    'longueur de ligne
                    If TBAzi(1, m - 3).Aa / 10.0F - Fix(TBAzi(1, m - 3).Aa / 10.0F) = 0.5 Then
                        DAzi(j, p).R = w
                        'réctangles de part et d'autre de la ligne centrale
                        DAzi(j, p).X = TBAzi(j, 4).CooX - w / 2.0F
                        DAzi(j, p).Y = TBAzi(j, m).CooY + w / 2.0F

                        If TBAzi(j, m).AziY = "     --     " Then
                            DAzi(j, p).X = -(LargeurTable * 3)
                        End If
                    End If
                    If TBAzi(1, m - 3).Aa / 10.0F - Fix(TBAzi(1, m - 3).Aa / 10.0F) = 0 Then
                        DAzi(j, p).R = Ddch
                        'réctangles de part et d'autre de la ligne centrale
                        DAzi(j, p).X = TBAzi(j, 4).CooX - Ddch / 2.0F
                        DAzi(j, p).Y = TBAzi(j, m).CooY + Ddch / 2.0F

                        If TBAzi(j, m).AziY = "     --     " Then
                            DAzi(j, p).X = -(LargeurTable * 3)
                        End If

                    End If
                Next
                p += 1
            Next

            For j = 1 To NColAzi
                For m = 3 To upDAzi
                    If TBAzi(j, m).CooY <> 0 Then
                        'une coordoonée sur la ligne pour l'afficher
                        Txt = TDAzi(j, 1).Titre
                        vLg = Len(Txt)
                        TDAzi(j, 1).pAzX = TBAzi(j, 4).CooX - (vLg / 2.0F) * 4.0F * uTCx
                        TDAzi(j, 1).pAzY = TBAzi(j, m).CooY + 20.0F * uTCy

                        Exit For
                    End If
                Next
            Next
            'Effacer les Azimuth si hors table
            For j = 1 To NColAzi
                XY = 0.0F
                For m = 3 To upDAzi
                    XY = XY + TBAzi(j, m).CooY
                Next
                If XY = 0.0F Then
                    TDAzi(j, 1).Titre = Nothing
                    TDAzi(j, 1).pAzX = 0
                    TDAzi(j, 1).pAzY = 0
                End If
            Next
        End If

        flagCHAzi = True

        If flagCHHauteur Then
            flagAzimutHauteur = True
        End If

    End Sub  'Subroutine SUDmatin_AZIMUTHdessin_cas7()

#End Region

End Class
