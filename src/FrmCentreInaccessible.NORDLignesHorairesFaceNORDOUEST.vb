Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills AABB with one entry per 5-minute hour line, including each line's seven seasonal
    ''' crossing points, then filters and trims them.
    ''' </summary>
    Private Sub NORDLignesHorairesFaceNORDOUEST()

        ' These are the legend markers written into the AABB text fields below.
        lblAvertissement.Text = " o_ Le soleil est sous l'horizon.         |o|_La droite sort du cadre.         >|+|<_Le point calculé est en dehors de la table."

        '=================== Lignes horaires ======================
        Dim m As Integer
        Dim n As Long
        Dim HeureLg, NewHeureLg, HeureLgGrw As Double
        Dim LgMin, LgMax As Double
        Dim MTHeureMinLg, MTHeureMaxLg As Long
        Dim AtStyle, Xchapeau, Ychapeau, Zchapeau, Pchapeau, AngleEnRadian As Double
        Dim DeltaCentreIndex, H, DeltaH, XAF, YAF As Double
        LgMin = LgMinTrans   '    -180       'Récupération des LIMITES de Longitude de la table
        LgMax = LgMaxTrans     '     180
        upAABB = (LgMax - LgMin) / 125      'Définition de la valeur maximale de la matrice
        ReDim AABB(upAABB)              'redimensionnnement de la matrice (chronologie des calculs pour chaque droite horaire)
        '==============================================================================================================
        MTHeureMinLg = CLng(LgMin) + 125
        MTHeureMaxLg = CLng(LgMax) - 125
        If flagGreenwich = False Then
            LgMin = MTHeureMinLg
            LgMax = MTHeureMaxLg
        End If
        ' If the label reads neither "Est" nor "Ouest", LgMin and LgMax keep the untrimmed limits
        ' for the first and last hour texts.
        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                ' The correction is converted to hundredths and rounded down to whole 1.25° steps,
                ' so shifted lines stay on the 5-minute grid. For example, 4.0 gives Int(3.2) ×
                ' 125 = 375, i.e. 3.75°.
                LgMin = MTHeureMinLg - Int(lgCorrection * 100 / 125) * 125
                LgMax = MTHeureMaxLg - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                LgMin = MTHeureMinLg + Int(lgCorrection * 100 / 125) * 125
                LgMax = MTHeureMaxLg + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        HeureLg = LgMin / 100   'Longitude d'origine de la première HORAIRE
        ' This snaps the longitude down to a quarter degree (one minute of time) within its 15°
        ' hour. For example, 37.3 gives 30 + Int(7.3 × 4) × 0.25 = 37.25. Int floors, so -1.3
        ' gives -1.5 rather than -1.25.
        NewHeureLg = Int((HeureLg - (Int(HeureLg / 15) * 15)) * 4) * 0.25 + (Int(HeureLg / 15) * 15)

        Tx1 = Int(NewHeureLg / 15) 'Définition de l'heure de la droite et conversion en format minutes héxagésimales
        Tx2 = Int((NewHeureLg - Val(Tx1) * 15) * 4)
        ' For example, 37.25° gives Tx1 = 2 and Tx2 = 29, so PremH = 149 minutes.
        PremH = Val(Tx1) * 60 + Val(Tx2)    'Première horaire exprimée en minutes (valeur utilisée pour la création finale du TRIMAP)
        txtPremièreHeure.Text = Tx1 & "h." & Tx2 & "m."    'on transforme PrémièreHr pour pouvoir l'exploiter dans l'alimentation de txtPremièreHeure.Text

        HeureLg = LgMax / 100   'Longitude d'origine de la DERNIERE HORAIRE
        NewHeureLg = Int((HeureLg - (Int(HeureLg / 15) * 15)) * 4) * 0.25 + (Int(HeureLg / 15) * 15)

        Tx1 = Int(NewHeureLg / 15)
        Tx2 = Int((NewHeureLg - Val(Tx1) * 15) * 4)
        DerH = Val(Tx1) * 60 + Val(Tx2)     'Dernière horaire exprimée en minutes (valeur utilisée pour la création finale du TRIMAP)
        txtDernièreHeure.Text = Tx1 & "h." & Tx2 & "m."

        '============================== creation de la matrice AABB(i).variable ===================================
        'i --> incrémentée du nombre de degré de ladroite
        '        i corresponds au dégré de longitude d'une droite horaire
        ' variable  --> les différentes informations obtenues en calculant chaque droite
        '=================================================================================================
        upAABB = (LgMax - LgMin) / 125 + 2      'Définition de la valeur maximale de la matrice
        ' ReDim without Preserve clears the array. The +2 leaves spare slots: for example, limits
        ' 0 and 1000 become 125 to 875, i.e. 7 lines in slots 0 to 6 of an array bounded at 8.
        ReDim AABB(upAABB)              'redimensionnnement de la matrice (chronologie des calculs pour chaque droite horaire)
        '=================================================================================================

        LgMin = MTHeureMinLg
        ' The loop always runs over the trimmed, unshifted range. The Greenwich shift only changes
        ' the first and last hour texts and the labels set inside the loop.
        LgMax = MTHeureMaxLg
        m = 0

        ' n is in hundredths of a degree. A step of 125 is 1.25°, which is 5 minutes of time.
        For n = LgMin To LgMax Step 125

            'Recherche des SHk, Lg, TAN AZk, Sin AZk ------------------------------------------------------
            HeureLg = n / 100
            NewHeureLg = Int((HeureLg - (Int(HeureLg / 15) * 15)) * 4) * 0.25 + (Int(HeureLg / 15) * 15)
            AABB(m).HrcRad = NewHeureLg * (JP_Pi / 180)                'heure exprimée en radians
            ' This is the hour as a decimal: 37.5° gives 2.5.
            AABB(m).H = CSng(NewHeureLg / 15)                       'Récupère la hauteur horaire en degré
            ' Only the label and H use the shifted longitude. The angle itself keeps NewHeureLg
            ' and takes EpsiGrw further down. With a label that is neither "Est" nor "Ouest",
            ' HeureLgGrw keeps its last value.
            If flagGreenwich = True Then                            'true --> le tracé est situé à l'OUEST ou l'EST de greenwich
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    HeureLgGrw = (n - Int(lgCorrection * 100 / 125) * 125) / 100
                    HeureLgGrw = Int((HeureLgGrw - (Int(HeureLgGrw / 15) * 15)) * 4) * 0.25 + (Int(HeureLgGrw / 15) * 15)
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    HeureLgGrw = (n + Int(lgCorrection * 100 / 125) * 125) / 100
                    HeureLgGrw = Int((HeureLgGrw - (Int(HeureLgGrw / 15) * 15)) * 4) * 0.25 + (Int(HeureLgGrw / 15) * 15)
                End If
                Tx1 = Int(HeureLgGrw / 15)             'On transforme la valeur de l'heure en valeurs HMS
                Tx2 = Int((HeureLgGrw - Val(Tx1) * 15) * 4)

                ' flagHeure is true only on whole hours, whose label then carries no minutes.
                If Int((HeureLgGrw - Val(Tx1) * 15) * 4) = 0 Then
                    AABB(m).Heure = Tx1 & "h"
                    AABB(m).flagHeure = True
                Else
                    AABB(m).Heure = Tx1 & "h" & Tx2 & "m"
                    AABB(m).flagHeure = False
                End If
                AABB(m).H = CSng(HeureLgGrw / 15)
            End If

            If flagGreenwich = False Then
                Tx1 = Int(NewHeureLg / 15)
                Tx2 = Int((NewHeureLg - Val(Tx1) * 15) * 4)

                If Int((NewHeureLg - Val(Tx1) * 15) * 4) = 0 Then
                    AABB(m).Heure = Tx1 & "h"
                    AABB(m).flagHeure = True
                Else
                    AABB(m).Heure = Tx1 & "h" & Tx2 & "m"
                    AABB(m).flagHeure = False
                End If
            End If

            ' At 0° Math.Tan returns 0 and the Double division gives Infinity rather than an
            ' error. With CosDec non-zero, TanAtab then comes out 0 and Atab is 0.
            CotAnHo = 1 / Math.Tan(NewHeureLg * (JP_Pi / 180))      'Calcul de la cotangeante de AnHo

            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    CotAnHo = 1 / Math.Tan((NewHeureLg * (JP_Pi / 180)) + EpsiGrw)  'Calcul de la cotangeante de (AnHo + EpsiGrw)
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1 / Math.Tan((NewHeureLg * (JP_Pi / 180)) - EpsiGrw)  'Calcul de la cotangeante de (AnHo - EpsiGrw)
                End If
            End If

            TanAtab = (CosLat) / ((CosDec * CotAnHo) + (SinDec * SinLat))       'Calcul de la tangeante de At du tableau   
            '              'Si tangeante > 0 alors SUN > PI/2 rad ou 90° car declinaison moins forte que la Latitude à l'HORIZON
            '              'Si tangeante < 0 alors SUN > PI/2 rad ou 90°  car declinaison plus forte que la LATITUDE à l'HORIZON

            Atab = Math.Atan(TanAtab)                       'Calcul de l'angle At du tableau (Atab), voir projection de la Latitude sur la table
            '      (longeur de l'horizon sous le centre du cadran)
            If Atab > 0 Then Atab = -(JP_Pi - Atab)  'passage de l'angle Atab au QUATRIEME qaudrant si Tangeante > 0 
            If (HeureLg <= 180) And (Atab < 0) Then Atab = Atab + JP_Pi 'passage de l'angle Atab dans le PREMIER QUADRANT si AtSo aux premières et dernières HORAIRES

            If HeureLg = 180 Then    'poursuite du basculement de l'angle Atab au TROISIEME quadrant de la Table si AtSol aux premières et dernières HORAIRES 
                Atab = Atab + JP_Pi       'Atab > 0 et < Math.pi / 2 ou 90°
            End If

            '================= Definition du vecteur dirigé vers le Sud, Nord----------------------------

            If Atab >= 0 Then Origine = JP_Pi         'SUD = 180° ou PI radians
            ' An Atab of exactly 0 counts as south.
            If Atab < 0 Then Origine = 2 * JP_Pi     'NORD = 0° ou 2Pi rad. ou ORIGINE

            '=================== Calcul de l'AZIMUTH AZk ------------------------------------------------

            Azimuth = (Origine) + Atab              'L'AZIMUTH AZimuth estsituéSUD
            'l'AZIMUTH --> del'ORIENTATION+POSITION
            'Project. dans le Nrd,l'Ouest vers l'Est, ici(+ Atab)
            '  Depuis le cadran PRIMITIF (BASE (180° // HORIZONTALE)
            'Origine = passage du cadran primitif basal sur le cadran horizontal


            '=================== Calcul de l' Angle de chapeau -----------------------------------------

            AtStyle = AtSst - Atab             'Angle At du style (situé à L'Ouest); sa valeur servira au calcul du SousStyle
            'SusStyleinac (voir module 2) : cf projection de l'ombre du gnomon
            '( depuis le point H sur le plan Est-Nord-Ouest ) et représente la distance de projection du
            'point de la pointe sur la Table HORIZONTALE
            'Projection sur le plan ( X, Z)
            Xchapeau = SousStyleinac * Math.Sin(AtStyle)     'Calcul de la projection du système Style/sousStyle sur l'axe ( X, Z)
            ' When Zchapeau is 0, Ychapeau / Zchapeau is Infinity and Atan gives π/2. If Xchapeau
            ' and StyleDroitinac are also 0, the result is NaN.
            Zchapeau = SousStyleinac * Math.Cos(AtStyle)     'Zchapeau se confond pour le calcul avec l'axe XPchapeau 
            'et remplace Pchapeau sur la Table Horizontale

            'Calcul de l'hypoténuse Ychapeau (hypoténuse) pour Calcul de l' Angle de chapeau de la droite horaire
            Ychapeau = Math.Sqrt(Math.Pow(Math.Abs(Xchapeau), 2) + Math.Pow(StyleDroitinac, 2))
            '                   Ychapeau passe de la projection sur l'axe Z à l'axe X + le StyleDroit
            Pchapeau = Math.Abs(Math.Atan(Ychapeau / Zchapeau)) 'Pchapeau : angle de chapeau RADIAN de la droite horaire

            'Dans certains cas (valeurs AtStyle + ou - ) il faut voir passer Pchapeau PI-Pchapeau (en valeur absolue en radian)
            If Math.Abs(PosStyleRécup - Azimuth) >= (JP_Pi / 2) Then  'AZIMUTH et PosStyleRécup diffèrent de 90° ou plus
                'Le style est à l'OUEST le reste est à l'Est
                Pchapeau = JP_Pi - Pchapeau
            End If
            '====================== DEFINITION DES POINTS A et B (start a finish) pour TRACEUR traceStart / traceFinish=================
            '================================ les symétriques par rapport à l'axe AZ sont traités séparément======================
            If CentrePosition = 1 Then abCENTREposition1()
            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()
            ' Nothing in this routine resets the flag. Once it is true the routine leaves at once:
            ' the remaining AABB entries stay as ReDim cleared them, and the filtering and
            ' trimming at the end do not run.
            If flagCalculRefusé = True Then Exit Sub
            '' Fin de la division du travail ========================================================================================
            '========================= CALCUL de LA DECLINAISON =========================================================
            DeltaCentreIndex = Math.Sqrt(Math.Pow(Math.Abs(XcentreINAC - xPA), 2) + Math.Pow(Math.Abs(YcentreINAC - yPA), 2))

            ' The coordinates are stored as text rounded to four decimals. The marker strings
            ' further down replace them in the same fields.
            AABB(m).Ax = Format(xPA, "#0.0000")
            AABB(m).Ay = Format(yPA, "#0.0000")
            AABB(m).Bx = Format(xPB, "#0.0000")
            AABB(m).By = Format(yPB, "#0.0000")
            ' A and B both at x = 0 is taken as no drawable line, and its endpoints show the "|o|"
            ' marker.
            If xPA = 0 And xPB = 0 Then
                AABB(m).Ax = "   |o|   "
                AABB(m).Ay = "   |o|   "
                AABB(m).Bx = "   |o|   "
                AABB(m).By = "   |o|   "

                AABB(m).Dec22 = "  >|x|<  "
                AABB(m).Jan21Nov = "  >|x|<  "
                AABB(m).Fev21Oct = "  >|x|<  "
                AABB(m).Mar21Sep = "  >|x|<  "
                AABB(m).Avr21Aou = "  >|x|<  "
                AABB(m).Mai21Jui = "  >|x|<  "
                AABB(m).Juin21 = "  >|x|<  "
            End If

            '========================= 22 décembre ================================
            AngleEnRadian = Pchapeau - (JP_DECE * (JP_Pi / 200))         'Angle en radian entre La DROITE horaire et un jour donné
            ' The JP_ day values are turned into radians with π/200, so they are read as grads
            ' (400 to a full turn): a value of 20 gives π/10, which is 18°. The noon curve below
            ' uses π/180 instead.
            H = Ychapeau * Math.Tan(AngleEnRadian) + Zchapeau
            DeltaH = H - DeltaCentreIndex      '22 décembre angle AprimeH 
            ' Each point lies at distance H from the off-plate centre along the line. Atab is
            ' measured from the Y axis, hence Sin for X and Cos for Y.
            XAF = XcentreINAC + H * Math.Sin(Atab)
            YAF = YcentreINAC + H * Math.Cos(Atab)

            ' Each day owns one point pair: December xPA/yPA, January xPB/yPB, and so on up to
            ' June xPG/yPG. A day refused here zeroes only its own pair.
            If XAF <= -0.02 Or XAF >= LargeurCadre + 0.02 Then
                AABB(m).Dec22 = "  >|x|<  "      'Refus de la déclinaison horaire par défaut de possibilité de traçage
                AABB(m).xPA = 0
                AABB(m).yPA = 0
            End If
            ' The two tests are complementary for real numbers. If XAF is NaN both are false, and
            ' the fields for this day keep their previous contents.
            If XAF > -0.02 And XAF < LargeurCadre + 0.02 Then

                AABB(m).Dec22 = Format(DeltaH, "#0.0000")
                ' Every accepted day writes the same Atab, so P is set as soon as any day falls
                ' inside the plate's width.
                AABB(m).P = CSng(Atab)
                AABB(m).xPA = XAF
                AABB(m).yPA = YAF

                ' Order matters. A point above YSdC gets the "o" marker of the legend, while one
                ' below 0 gets the outside-table marker. Either way its stored point is zeroed.
                If YAF > YSdC Then  'Vérification de la hauteur de la droite
                    AABB(m).Dec22 = "    o    "      'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    AABB(m).xPA = 0
                    AABB(m).yPA = 0
                End If
                If YAF < 0 Then
                    AABB(m).Dec22 = "  >|x|<  "      'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    AABB(m).xPA = 0
                    AABB(m).yPA = 0
                End If
            End If
            '========================= 21 janvier 21novembre ================================
            AngleEnRadian = Pchapeau - (JP_JAN_NOV * (JP_Pi / 200))        'Angle en radian entre La DROITE horaire et un jour donné 
            H = Ychapeau * Math.Tan(AngleEnRadian) + Zchapeau
            DeltaH = H - DeltaCentreIndex
            XAF = XcentreINAC + H * Math.Sin(Atab)
            YAF = YcentreINAC + H * Math.Cos(Atab)

            If XAF <= -0.02 Or XAF >= LargeurCadre + 0.02 Then
                AABB(m).Jan21Nov = "  >|x|<  "     'Refus de la déclinaison horaire par défaut de possibilité de traçage
                AABB(m).xPB = 0
                AABB(m).yPB = 0
            End If
            If XAF > -0.02 And XAF < LargeurCadre + 0.02 Then

                AABB(m).Jan21Nov = Format(DeltaH, "#0.0000")
                AABB(m).P = CSng(Atab)
                AABB(m).xPB = XAF
                AABB(m).yPB = YAF

                If YAF > YSdC Then      'Verification de la hauteur de la droite
                    AABB(m).Jan21Nov = "    o    "     'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    AABB(m).xPB = 0
                    AABB(m).yPB = 0
                End If
                If YAF < 0 Then
                    AABB(m).Jan21Nov = "  >|x|<  "      'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    AABB(m).xPB = 0
                    AABB(m).yPB = 0
                End If
            End If
            '========================= 21 février  et 21 octobre ================================
            AngleEnRadian = Pchapeau - (JP_FEV_OCT * (JP_Pi / 200))        'Angle en radian entre La DROITE horaire et un jour donné
            H = Ychapeau * Math.Tan(AngleEnRadian) + Zchapeau
            DeltaH = H - DeltaCentreIndex
            XAF = XcentreINAC + H * Math.Sin(Atab)
            YAF = YcentreINAC + H * Math.Cos(Atab)

            If XAF <= -0.02 Or XAF >= LargeurCadre + 0.02 Then
                AABB(m).Fev21Oct = "  >|x|<  "         'Refus de la déclinaison horaire par défaut de possibilité de traçage
                AABB(m).xPC = 0
                AABB(m).yPC = 0
            End If
            If XAF > -0.02 And XAF < LargeurCadre + 0.02 Then

                AABB(m).Fev21Oct = Format(DeltaH, "#0.0000")
                AABB(m).P = CSng(Atab)
                AABB(m).xPC = XAF
                AABB(m).yPC = YAF

                If YAF > YSdC Then  'Vérification de la hauteur de la droite
                    AABB(m).Fev21Oct = "    o    "      'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    AABB(m).xPC = 0
                    AABB(m).yPC = 0
                End If
                If YAF < 0 Then
                    AABB(m).Fev21Oct = "  >|x|<  "      'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    AABB(m).xPC = 0
                    AABB(m).yPC = 0
                End If
            End If
            '========================= 21 mars et 21 septembre ================================
            AngleEnRadian = Pchapeau - (JP_MAR_SEP * (JP_Pi / 200))        'Angle en radian entre La DROITE horaire et un jour donné
            H = Ychapeau * Math.Tan(AngleEnRadian) + Zchapeau
            DeltaH = H - DeltaCentreIndex
            XAF = XcentreINAC + H * Math.Sin(Atab)
            YAF = YcentreINAC + H * Math.Cos(Atab)

            If XAF <= -0.02 Or XAF >= LargeurCadre + 0.02 Then
                AABB(m).Mar21Sep = "  >|x|<  "         'Refus de la déclinaison horaire par défaut de possibilité de traçage
                AABB(m).xPD = 0
                AABB(m).yPD = 0
            End If
            If XAF > -0.02 And XAF < LargeurCadre + 0.02 Then

                AABB(m).Mar21Sep = Format(DeltaH, "#0.0000")
                AABB(m).P = CSng(Atab)
                AABB(m).xPD = XAF
                AABB(m).yPD = YAF

                If YAF > YSdC Then  'Vérification de la hauteur de la droite
                    AABB(m).Mar21Sep = "    o    "      'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    AABB(m).xPD = 0
                    AABB(m).yPD = 0
                End If
                If YAF < 0 Then
                    AABB(m).Mar21Sep = "  >|x|<  "      'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    AABB(m).xPD = 0
                    AABB(m).yPD = 0
                End If
            End If
            '========================= 21 avril et 21 août ================================
            AngleEnRadian = Pchapeau - (JP_AVR_AOU * (JP_Pi / 200))         'Angle en radian entre La DROITE horaire et un jour donné
            H = Ychapeau * Math.Tan(AngleEnRadian) + Zchapeau
            DeltaH = H - DeltaCentreIndex
            XAF = XcentreINAC + H * Math.Sin(Atab)
            YAF = YcentreINAC + H * Math.Cos(Atab)

            If XAF <= -0.02 Or XAF >= LargeurCadre + 0.02 Then
                AABB(m).Avr21Aou = "  >|x|<  "        'Refus de la déclinaison horaire par défaut de possibilité de traçage
                AABB(m).xPE = 0
                AABB(m).yPE = 0
            End If
            If XAF > -0.02 And XAF < LargeurCadre + 0.02 Then

                AABB(m).Avr21Aou = Format(DeltaH, "#0.0000")
                AABB(m).P = CSng(Atab)
                AABB(m).xPE = XAF
                AABB(m).yPE = YAF

                If YAF > YSdC Then  'Vérification de la hauteur de la droite
                    AABB(m).Avr21Aou = "    o    "      'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    AABB(m).xPE = 0
                    AABB(m).yPE = 0
                End If
                If YAF < 0 Then
                    AABB(m).Avr21Aou = "  >|x|<  "      'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    AABB(m).xPE = 0
                    AABB(m).yPE = 0
                End If
            End If
            '========================= 21 mai 21 juillet ================================
            AngleEnRadian = Pchapeau - (JP_MAI_JUIL * (JP_Pi / 200))      'Angle en radian entre La DROITE horaire et un jour donné
            H = Ychapeau * Math.Tan(AngleEnRadian) + Zchapeau
            DeltaH = H - DeltaCentreIndex
            XAF = XcentreINAC + H * Math.Sin(Atab)
            YAF = YcentreINAC + H * Math.Cos(Atab)

            If XAF <= -0.02 Or XAF >= LargeurCadre + 0.02 Then
                AABB(m).Mai21Jui = "  >|x|<  "      'Refus de la déclinaison horaire par défaut de possibilité de traçage
                AABB(m).xPF = 0
                AABB(m).yPF = 0
            End If
            If XAF > -0.02 And XAF < LargeurCadre + 0.02 Then

                AABB(m).Mai21Jui = Format(DeltaH, "#0.0000")
                AABB(m).P = CSng(Atab)
                AABB(m).xPF = XAF
                AABB(m).yPF = YAF

                If YAF > YSdC Then  'Vérification de la hauteur de la droite
                    AABB(m).Mai21Jui = "    o    "      'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    AABB(m).xPF = 0
                    AABB(m).yPF = 0
                End If
                If YAF < 0 Then
                    AABB(m).Mai21Jui = "  >|x|<  "      'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    AABB(m).xPF = 0
                    AABB(m).yPF = 0
                End If
            End If
            '========================= 21 juin ================================
            AngleEnRadian = Pchapeau - (JP_JUIN * (JP_Pi / 200))      'Angle en radian entre La DROITE horaire et un jour donné
            H = Ychapeau * Math.Tan(AngleEnRadian) + Zchapeau
            DeltaH = H - DeltaCentreIndex
            XAF = XcentreINAC + H * Math.Sin(Atab)
            YAF = YcentreINAC + H * Math.Cos(Atab)

            If XAF <= -0.02 Or XAF >= LargeurCadre + 0.02 Then
                AABB(m).Juin21 = "  >|x|<  "        'Refus de la déclinaison horaire par défaut de possibilité de traçage
                AABB(m).xPG = 0
                AABB(m).yPG = 0
            End If
            If XAF > -0.02 And XAF < LargeurCadre + 0.02 Then

                AABB(m).Juin21 = Format(DeltaH, "#0.0000")
                AABB(m).P = CSng(Atab)
                AABB(m).xPG = XAF
                AABB(m).yPG = YAF

                If YAF > YSdC Then  'Vérification de la hauteur de la droite
                    AABB(m).Juin21 = "    o    "        'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    AABB(m).xPG = 0
                    AABB(m).yPG = 0
                End If
                If YAF < 0 Then
                    AABB(m).Juin21 = "  >|x|<  "        'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    AABB(m).xPG = 0
                    AABB(m).yPG = 0
                End If
            End If
            '=========================================================================================
            '============================================================================================================

            m = m + 1       'm va alimenter la matrice AABB() jusqu'à atteindre la valeur de LgMax

        Next n

        '================= Marquage des heures croisantes par une lettre alphabétique (A à Z)==================================
        flagLigneDeclinaison = True         'Pour déterminer si le programme appelle un de ce module

        ' These run only when every hour line was accepted, since a refusal leaves the routine
        ' before this point.
        FiltreHeureDécli()
        FiltreDroitesHORAIRES()

        '======================================= PREMIER FILTRAGE ===============================================
        'Rognage des limites des horaires par les droites de LATITUDEs
        NORDOUESTFiltreLimitesDroitesHORAIRES()
        '================================= SECOND FILTRAGE ========================================================
        'Rognage de la droite horaire sur les droites Sud-Nord-Sud-Ouest-La Table
        TrimDROITEHORAIRE()
    End Sub
    ''' <summary>
    ''' Fills MTMinac with the hour, direction and plate point of the mean-time noon curve for each
    ''' tabulated day.
    ''' </summary>
    Private Sub NORDMéridienneTM()
        '=================== Méridienne Vraie ======================

        'Recherche de l'équation 12 h. et l'équation tableau 
        '================================================================================================================================
        Dim m As Integer
        Dim H1, AngleEnRadian, RePchapeauD, DeltaP, DeltaH As Double
        Dim AtStyle, Xchapeau, Ychapeau, Zchapeau, Pchapeau As Double
        Dim DeltaCentreIndex, XAF, YAF As Double
        Dim Chaine1 As String = ""
        Dim Chaine2 As String = ""
        Dim Chaine3 As String = "" 'Pour filtrage des valeurs du fichier initial
        'Les valeurs sont au format décimal
        lblAvertissement.Text = "                              |o|_La droite sort du cadre.         >|+|<_Le point calculé est en dehors de la table."

        Dim DéclArrondie, DéclMinute As Double
        Dim flagNothing As Boolean

        ' Entry 0 and entry upMTMinac are never processed.
        For m = 1 To (upMTMinac - 1)        'm est la valeur de l'index du fichier texte de la Méridienne vraie
            ' A string of any other length leaves Chaine2 and Chaine3 holding the previous entry's
            ' values, since they are declared outside the loop.
            If Len(MTMinac(m).EqCorrection) = 6 Then        'On extrait les HEURES et MINUTES héxagésimales pour la correction 12 h.
                Chaine2 = Mid(MTMinac(m).EqCorrection, 1, 2) 'On récupère l'HEURE
                Chaine3 = Mid(MTMinac(m).EqCorrection, 4, 2) 'On récupère les MINUTES
            End If
            If Len(MTMinac(m).EqCorrection) = 7 Then        'On extrait les HEURES et MINUTES héxagésimales
                Chaine2 = Mid(MTMinac(m).EqCorrection, 1, 3) 'On récupère l'HEURE
                Chaine3 = Mid(MTMinac(m).EqCorrection, 5, 2) 'On récupère les MINUTES
            End If
            Tx2 = Chaine2       'Tx2 a conservé le signe de l'heure et Tx3 les minutes
            Tx3 = Chaine3
            If Val(Tx2) >= 0 Then flagNothing = False       'l'heure est positive
            If Val(Tx2) < 0 Then flagNothing = True         'l'heure est négative
            ' Val("-0") returns 0, which would lose the sign of a correction smaller than one
            ' minute. The text test keeps it negative.
            If Tx2 = "-0" Then flagNothing = True           'l'heure est moins 0 et inférieure à 01m

            ' The first field is divided by 60 and the second by 3600 before the ×15, so they are
            ' taken as minutes and seconds of time. For example, 14 and 30 give 3.5 + 0.125 =
            ' 3.625°.
            H1 = (Math.Abs(Val(Tx2)) / 60 * 15) + (Math.Abs(Val(Tx3) / 60 * 15 / 60))
            'On met l'heure et les minutes héxagésimales en degré hexagésimaux 

            If flagNothing = False Then
                ' Despite its name, this value is in degrees until it is converted for the
                ' cotangent: a correction of 3.625° gives 176.375°.
                AngleEnRadian = (180 - H1)  'H1 est en degré décimal AngleEnRadian se trouve à l'OUEST (longitude S EST positive) dans le javelot vertical
            End If
            If flagNothing = True Then      'SI L'HEURE EST NEGATIVE
                AngleEnRadian = (180 + H1)  'H1 est en degré décimal AngleEnRadian se trouve à l'EST (longitude S OUEST négative) dans le javelot vertical
            End If

            ' For example, 176.375° gives 11 h, then Int(11.375 × 4) = 45 m, then ((682.5 - 675) ×
            ' 4) = 30 s, i.e. "11h 45m 30s".
            Tx1 = Int(AngleEnRadian / 15)       'On transforme la valeur de l'AngleEnRadian en valeurs HMS
            Tx2 = Int((AngleEnRadian - Val(Tx1) * 15) * 4)
            ' The tiny addition lifts values such as 29.9999999 back to 30 before Int truncates
            ' them to whole seconds.
            Tx3 = (((AngleEnRadian - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4) + 0.00000001
            Tx4 = Int(Tx3)

            MTMinac(m).MTMHeure = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"

            '===== On passe à la déterminatin de la DECLINAISON ================
            If Len(MTMinac(m).EqDeclinaison) = 6 Then   'Cas d'une déclinaison soleil positive
                Chaine1 = Mid(MTMinac(m).EqDeclinaison, 1, 2) 'On récupère le DEGREES
                Chaine2 = Mid(MTMinac(m).EqDeclinaison, 4, 2) 'On récupère les MINUTES

            End If
            If Len(MTMinac(m).EqDeclinaison) = 7 Then   'Cas d'une déclinaison soleil négative
                Chaine1 = Mid(MTMinac(m).EqDeclinaison, 1, 3) 'On récupère le DEGRES + le signe - (+ décimales)
                Chaine2 = Mid(MTMinac(m).EqDeclinaison, 5, 2) 'On récupère les MINUTES

            End If
            Tx1 = Chaine1
            Tx2 = Chaine2
            If Val(Tx1) < 0 Then DéclArrondie = Val(Tx1) - (Val(Tx2) / 60)      'déclinaison négative autour de minuit
            If Val(Tx1) >= 0 Then DéclArrondie = Val(Tx1) + (Val(Tx2) / 60)     'déclinaison positive autour de midi
            ' Same "-0" case for the declination: "-0" with "30" gives -0.5° rather than +0.5°.
            If Tx1 = "-0" Then DéclArrondie = -(Val(Tx1) + (Val(Tx2) / 60))    'déclinaison négative et inférieur à -1 degré
            DéclArrondie = DéclArrondie * cMaE                      'déclinaison et heure de même signe

            CotAnHo = 1 / Math.Tan(AngleEnRadian * (JP_Pi / 180))            'Calcul de la cotangeante de AnHo [ici (180-(Equation 12 h.)) 
            TanAtab = (CosLat) / ((CosDec * CotAnHo) + (SinDec * SinLat))   'Calcul de la tangeante de At du tableau   
            Atab = Math.Atan(TanAtab)           'Calcul de l'angle At du tableau (Atab), voir appellation PHI dans le calcul

            Azimuth = JP_Pi - Atab  'Azimuth AZ par rapport au NORD est une valeur absolue à la projection de l'angle horaire H ( sur la table)
            'qui part du NORD (0 - PI/4 rad angle horaire de la MERIDIENNE de 0 à 6h. matin).

            '================= Déclinaison solaire par rapport à la valeur de 180° dirigée vers le SUD ------------------------

            Gisement = Origine - Atab * (180 / JP_Pi)  'Gisement (en DEGREES) par rapport au SUD 
            ' P is stored in radians and as a Single, so it carries less precision than Gisement.
            MTMinac(m).P = CSng(Gisement * (JP_Pi / 180))    'Passage de Gisement en radians

            '================= Calcul de l' Angle de chapeau du style -----------------------------------------

            AtStyle = AtSst - Atab             'Angle At du style (situé à L'Ouest); sa valeur servira au calcul du SousStyle
            'SusStyleinac (voir module 2) : cf projection de l'ombre du gnomon
            '( depuis le point H sur le plan Est-Nord-Ouest ) et représente la distance de projection du
            'point de la pointe sur la Table HORIZONTALE
            'Projection sur le plan ( X, Z)
            Xchapeau = SousStyleinac * Math.Sin(AtStyle)     'Calcul de la projection du système Style/sousStyle sur l'axe ( X, Z)
            Zchapeau = SousStyleinac * Math.Cos(AtStyle)     'Zchapeau se confond pour le calcul avec l'axe XPchapeau 
            'et remplace Pchapeau sur la Table Horizontale

            'Calcul de l'hypoténuse Ychapeau (hypoténuse) pour Calcul de l' Angle de chapeau de la droite horaire
            Ychapeau = Math.Sqrt(Math.Pow(Math.Abs(Xchapeau), 2) + Math.Pow(StyleDroitinac, 2))
            '                   Ychapeau passe de la projection sur l'axe Z à l'axe X + le StyleDroit
            Pchapeau = Math.Abs(Math.Atan(Ychapeau / Zchapeau)) 'Pchapeau : angle de chapeau RADIAN de la droite horaire
            '================================ Affichage des heures et des lignes horaires =================================
            '====================== DEFINITION DES POINTS A et B (start a finish) pour TRACEUR traceStart / traceFinish===================
            '================================ les symétriques par rapport à l'axe AZ sont traités séparément======================
            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            ' Only positions 2 to 6 are dispatched here. For any other position, xPA to yPB keep
            ' whatever the last call left. A refusal skips FiltreMéridienneNORD.
            If flagCalculRefusé = True Then Exit Sub

            '============================  Fin de la division du travail ==============================================================
            '========================= CALCUL de LA DECLINAISON =========================================================
            DeltaCentreIndex = Math.Sqrt(Math.Pow(Math.Abs(XcentreINAC - xPA), 2) + Math.Pow(Math.Abs(YcentreINAC - yPA), 2))

            MTMinac(m).Ax = Format(xPA, "#0.0000")      'Renseigne la matrice servant à tracer les lignes horaires sur la table
            MTMinac(m).Ay = Format(yPA, "#0.0000")
            MTMinac(m).Bx = Format(xPB, "#0.0000")
            MTMinac(m).By = Format(yPB, "#0.0000")
            If xPA = 0 And xPB = 0 Then
                MTMinac(m).Ax = "   |o|   "
                MTMinac(m).Ay = "   |o|   "
                MTMinac(m).Bx = "   |o|   "
                MTMinac(m).By = "   |o|   "
                MTMinac(m).XPi = 0
                MTMinac(m).YPi = 0
            End If
            '========================= Méridienne Vraie AngleEnRadian = Pchapeau (Radians) + Déclinaison du Soleil (Radians) ================================
            DéclMinute = DéclArrondie * (JP_Pi / 180)     'On a converti la déclinaison de la journée en Radians
            ' The declination is added here in degrees converted to radians, whereas the day
            ' curves subtract their value in grads.
            RePchapeauD = Pchapeau + DéclMinute         'Angle en radian entre La DROITE horaire et un jour donné
            DeltaP = Ychapeau * Math.Tan(RePchapeauD) + Zchapeau
            'DeltaCentreIndex sert de reférence entre le styleDroit et le CENTRE PHYSIQUE du cadran
            DeltaH = DeltaP - DeltaCentreIndex

            XAF = XcentreINAC + DeltaP * Math.Sin(Atab)
            ' Y is measured the opposite way from the hour lines, which add H × Cos(Atab).
            YAF = YcentreINAC - DeltaP * Math.Cos(Atab)

            If XAF <= -0.02 Or XAF >= LargeurCadre + 0.02 Then       'La droite sort du cadre = 2 cm sur le quatre parties du cadran

                MTMinac(m).dAPi = "  >|x|<  "      'Refus du calcul de la distance de la méridienne ou le point calculé est en dehors de la table
                MTMinac(m).XPi = 0
                MTMinac(m).YPi = 0
                MTMinac(m).A = 0
            End If
            If XAF > -0.02 And XAF < LargeurCadre + 0.02 Then

                MTMinac(m).dAPi = Format(DeltaH, "#0.0000")      'XAF, yAF et la distance des méridiennes sont placés dans le tableau
                MTMinac(m).XPi = XAF
                MTMinac(m).YPi = YAF
                MTMinac(m).A = DeltaP

                If YAF < 0 Then
                    MTMinac(m).dAPi = "  >|x|<  "      'Refus de la déclinaison verticale par défaut de possibilité de traçage
                    MTMinac(m).XPi = 0
                    MTMinac(m).YPi = 0
                    MTMinac(m).A = 0
                End If
                ' The vertical limits here are 0 and HauteurTable, not YSdC. Both give the same
                ' marker, and the noon-curve legend has no horizon sign.
                If YAF > HauteurTable Then
                    MTMinac(m).dAPi = "  >|x|<  "      'Refus de la déclinaison horaire par défaut de possibilité de traçage
                    MTMinac(m).XPi = 0
                    MTMinac(m).YPi = 0
                    MTMinac(m).A = 0
                End If
            End If
            '============================================================================================================
        Next m
        FiltreMéridienneNORD()
    End Sub

End Class
