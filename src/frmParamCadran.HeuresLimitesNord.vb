Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works out the first and last sunlit hour angles in degrees. With flagSeptentrional it fills
    ''' the two-range limits (Plage1/Plage2). Otherwise it fills either the two-range limits, when
    ''' flag2plages and flag2PlagesHr are set, or the single range LGmin/LGmax. The results are
    ''' copied into the Trans and AniH values used later.
    ''' </summary>
    Private Sub HeuresLimitesNord()
        'Pour les latitudes Nord
        'Recalcul de la 1ère et de la dernière heure d'un mois donné:
        'Estimation de l'heure local du lever et du coucher 
        'Les calculs sont basés l'article tiré du site Web
        'At = [acos (sin a / tan l)
        'Où @t = (l'heure moins 12) x pi/12 rad
        'Cos Anho = tan l x tan A,
        'Où A = déclinaison (solaire), rad, positive pour l'été Nord 
        'Et l = la latitude du lieu Nord, rad.
        '"Les Formules de Steward originales sont:
        'sin h0 = sin A x sin L +/- Cos A x cos L
        'avec h0 l'alttitude du "topos" ... (l'angle à partir du plan horizontal)
        'cos @ = 1/(sin L x cos A) +/- tan A x cot L
        'avec @ l'angle horaire ou hauteur de soleil (à partir de la méridienne) et
        'L = latitude et A déclinaison (modifié dans chaque cas pour donner l'angle
        'désiré, et pas besoin du signe qq. part... 
        'sin 0 = sin A/sin A0 où ...0 est l'azimuth du "topos"
        'cos @ = sin A / (sin L x cos A) + cos L x cot A
        '*******************************************************************
        'AniHmin1, AniHMax1, AniHmin2 et AniHMax2 sont aussi utilisés dans la
        'construction de Table...
        'Ces variables (et les suivantes aussi) gardent la mémoire de ces valeurs
        'pour la création d'un tableau (Distances) qui fait la correspondance
        'entre la lg d'un point de la courbe et les hres (et les angles) correspondantes
        'En plus, ces valeurs sont le départ de la création des courbes d'anisophases

        'les courbes équiangulaires (azimuth d'heure constant)...! Pas de minutes!
        'Les calculs pour l'heure qui suit le lever ou l'heure qui précède le coucher
        Dim CosA As Double
        Dim Lat As Double
        Dim TanLat As Double

        'l'angle horaire de juin (solstice d'été donc déclunaison positive de 0.40927
        'rad ... c'est juste pour trouver les limites de coucher et de lever du soleil
        'pour l'été (limite 2 plages).

        DecliJuin = JP_JUIN * (JP_Pi / 200)
        Dim txtDécliRad As Double
        'Les valeurs d'écran changent pour chaque mois
        txtDécliRad = Val(txtDécliDeg.Text) + Val(txtDécliMin.Text) / 60 + Val(txtDécliSec.Text) / 3600

        'Coucher et lever pour l'angle de déclinaison de juin
        'Les heures (A t) et les azimuth ( Az) et ZénithBdV (d) angulaires
        'Ces valeurs sont importantes pour la construction de courbes loc. essentiellement.

        CosA = Math.Acos(Math.Sin(DecliJuin) / Math.Tan(Math.Abs(Latitude)))
        CosA = CosA * (180 / JP_Pi)

        ' When the three fields add up to zero, the seconds are replaced by a tiny offset. An
        ' all-zero entry then never gives Lat = 0 or TanLat = 0.
        If (Val(txtLatDeg.Text) + Val(txtLatMin.Text) + Val(txtLatSec.Text)) = 0 Then
            Lat = Val(txtLatDeg.Text) + Val(txtLatMin.Text) / 60 + 0.001 / 360
        Else
            Lat = Val(txtLatDeg.Text) + Val(txtLatMin.Text) / 60 + Val(txtLatSec.Text) / 3600
        End If
        Lat = Lat * (JP_Pi / 180)
        TanLat = Math.Tan(Lat)

        Angle = Math.Atan(Math.Tan(Déclinaison) / SinLat)
        CosAnho = TanLat * Math.Tan(DecliJuin)
        HeureLever = Math.Acos(CosAnho) * (180 / JP_Pi)
        ' Sunset mirrors sunrise about 180. Example: HeureLever = 110 gives HeureCoucher = 250.
        HeureCoucher = 360 - (Math.Acos(CosAnho) * (180 / JP_Pi))
        AlphaLevCouch = Math.Asin(Math.Sin(Lat + DecliJuin) - Math.Cos(Lat + DecliJuin) * TanLat) * (180 / JP_Pi)

        Limite2Plages = 180 - AlphaLevCouch + 0.5

        If Not flagSeptentrional Then
            If Not flag1plage And Not flag2plages Then
                If Math.Abs(Lat) < 1.1611481607438368 Then
                    If txtDécliRad > Limite2Plages Then

                        FlagSauteDécision = True
                        flag2PlagesHr = True
                        ' The table button is greyed out and disabled before the two-range choice
                        ' dialog is shown.
                        cmdParamTable.BackColor = Color.DarkGray
                        cmdParamTable.Enabled = False
                        frmYesNo2plages.Show()
                    End If
                End If
            End If
        End If

        'Donc dans l'hémisphere Nord
        'Pour les mois de Mars à Septembre
        'une seule plage annuelle les heures limites HeureLever et Couvher
        If flagSeptentrional Then
            flag2PlagesHr = False
            'le dessin de courbe "plage 1" et de la courbe "plage 2" est exactement similaire
            'On transforme ce calcul d'heure en LOCALNESS G (degrés)
            If Math.Abs(Latitude) <= 0.3785037371158371 Then
                'On entre ici pour les latitudes inférieures à (pi/2 - arctan(Math.Sin(Declijuin)))
                Plage1PremHeure = HeureLever
                Plage1DerHeure = 180
                Plage2PremHeure = 90
                Plage2DerHeure = HeureCoucher

                ' Rounds an hour angle up to the next quarter degree within its 15° hour. An exact
                ' quarter still moves up. Example: 97.3 gives 90 + (29+1)*0.25 = 97.5, and 97.25
                ' also gives 97.5.
                LGminPlage1 = (Int((Plage1PremHeure - (Int(Plage1PremHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage1PremHeure / 15) * 15
                LGmaxPlage1 = (Int((Plage1DerHeure - (Int(Plage1DerHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage1DerHeure / 15) * 15
                ' Range 2 starts from Plage1DerHeure (180), not from Plage2PremHeure, so both
                ' ranges meet at noon.
                LGminPlage2 = (Int((Plage1DerHeure - (Int(Plage1DerHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage1DerHeure / 15) * 15
                LGmaxPlage2 = (Int((Plage2DerHeure - (Int(Plage2DerHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage2DerHeure / 15) * 15
            Else
                'Pour les latitudes supérieures à (pi/2 - arctan(Math.Sin(Declijuin)))
                Plage1PremHeure = HeureLever
                ' Both limits are mirrored about 180 by CosA in degrees. Example: CosA = 60 gives
                ' 120 and 240.
                Plage1DerHeure = 90 + (90 - CosA)
                Plage2PremHeure = 270 - (90 - (CosA))
                Plage2DerHeure = HeureCoucher

                LGminPlage1 = (Int((Plage1PremHeure - (Int(Plage1PremHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage1PremHeure / 15) * 15
                LGmaxPlage1 = (Int((Plage1DerHeure - (Int(Plage1DerHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage1DerHeure / 15) * 15
                LGminPlage2 = (Int((Plage2PremHeure - (Int(Plage2PremHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage2PremHeure / 15) * 15
                LGmaxPlage2 = (Int((Plage2DerHeure - (Int(Plage2DerHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage2DerHeure / 15) * 15
            End If
            ' Changes units: the limit becomes hundredths of a degree, floored to a multiple of
            ' 125 (1.25°). Example: 97.5 gives 9750/125 = 78, so 9750. From here the LG values are
            ' no longer in degrees.
            LGminPlage1 = Int((LGminPlage1 * 100) / 125) * 125
            LGmaxPlage1 = Int((LGmaxPlage1 * 100) / 125) * 125
            LGminPlage2 = Int((LGminPlage2 * 100) / 125) * 125
            LGmaxPlage2 = Int((LGmaxPlage2 * 100) / 125) * 125

            LgMinTrans1 = LGminPlage1
            LgMaxTrans1 = LGmaxPlage1
            LgMinTrans2 = LGminPlage2
            LgMaxTrans2 = LGmaxPlage2

            'Pour hémisphere Nord assigner les vlrs du 1er jour des mois étés
            AniHmin1 = LGminPlage1
            AniHMax1 = LGmaxPlage1
            AniHmin2 = LGminPlage2
            AniHMax2 = LGmaxPlage2

            'Fin hémisphère Nord.

            'on entre ici pour les latitudes Sud!!!
        Else
            Dim Dem As Double
            Dim Dem1 As Double
            Dim Dem2 As Double

            If Not flagSud And flagMatinSoir Then

                If flag2plages And flag2PlagesHr Then
                    flagSeptentrional = False
                    Dem = Math.Tan(Déclinaison) / SinLat
                    Angle = Math.Atan(Dem)
                    Dem2 = Math.Cos(Angle) * Math.Tan(DecliJuin) * (1 / Math.Tan(Latitude))
                    ' Clamped to [-1, 1] so that Math.Acos below never gets an argument outside
                    ' its domain and never returns NaN.
                    If Dem2 > 1 Then Dem2 = 1
                    If Dem2 < -1 Then Dem2 = -1

                    Dem1 = Angle - Math.Acos(Dem2)
                    Dem = Angle + Math.Acos(Dem2)
                    Plage1PremHeure = HeureLever

                    Plage1DerHeure = Dem * (180 / JP_Pi)
                    ' The same as 360 + Dem1 in degrees. Dem1 is usually negative, so this lands
                    ' below 360. Example: Dem1 = -0.5 rad gives 360 - 28.65 = 331.35.
                    Plage2PremHeure = 180 + (180 + (Dem1 * (180 / JP_Pi)))

                    Plage2DerHeure = HeureCoucher

                    LGminPlage1 = (Int((Plage1PremHeure - (Int(Plage1PremHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage1PremHeure / 15) * 15
                    LGmaxPlage1 = (Int((Plage1DerHeure - (Int(Plage1DerHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage1DerHeure / 15) * 15
                    LGminPlage2 = (Int((Plage2PremHeure - (Int(Plage2PremHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage2PremHeure / 15) * 15
                    LGmaxPlage2 = (Int((Plage2DerHeure - (Int(Plage2DerHeure / 15) * 15)) * 4) + 1) * 0.25 + Int(Plage2DerHeure / 15) * 15

                    LGminPlage1 = Int((LGminPlage1 * 100) / 125) * 125
                    LGmaxPlage1 = Int((LGmaxPlage1 * 100) / 125) * 125
                    LGminPlage2 = Int((LGminPlage2 * 100) / 125) * 125
                    LGmaxPlage2 = Int((LGmaxPlage2 * 100) / 125) * 125

                    LgMinTrans1 = LGminPlage1
                    LgMaxTrans1 = LGmaxPlage1
                    LgMinTrans2 = LGminPlage2
                    LgMaxTrans2 = LGmaxPlage2

                    'Pour hémisphere Sud assigner les vlrs du 1er jour des mois étés
                    AniHmin1 = LGminPlage1
                    AniHMax1 = LGmaxPlage1
                    AniHmin2 = LGminPlage2
                    AniHMax2 = LGmaxPlage2
                    'les plages ici sont _first & _Last

                    Exit Sub

                ElseIf Not (flag2plages) And Not flagSeptentrional Then
                    Dem = Math.Tan(Déclinaison) / SinLat
                    Angle = Math.Atan(Dem)
                    Dem2 = Math.Cos(Angle) * Math.Tan(DecliJuin) * (1 / Math.Tan(Latitude))
                    If Dem2 > 1 Then Dem2 = 1
                    If Dem2 < -1 Then Dem2 = -1

                    Dem1 = Angle - Math.Acos(Dem2)
                    Dem = Angle + Math.Acos(Dem2)
                    ' For a positive declination the day ends at sunset, and an evening dial
                    ' starts at the wall's limit. For a negative one it starts at sunrise, and a
                    ' morning dial ends at the wall's limit.
                    If Déclinaison >= 0 Then
                        DerniereHeure = HeureCoucher
                        If flagSoir Then PremiereHeure = 180 + (180 + (Dem1 * (180 / JP_Pi)))
                    ElseIf Déclinaison < 0 Then
                        PremiereHeure = HeureLever
                        If flagMatin Then DerniereHeure = Dem * (180 / JP_Pi)
                    End If
                End If

            End If

            If flagSud And Not flagMatinSoir Then
                'Pour la latitude Sud ici  !heures limites _first et _last!
                Dem = Math.Tan(Déclinaison) / SinLat
                Angle = Math.Atan(Dem)
                Dem2 = Math.Cos(Angle) * Math.Tan(DecliJuin) * (1 / Math.Tan(Latitude))

                If Dem2 > 1 Then Dem2 = 1
                If Dem2 < -1 Then Dem2 = -1

                Dem1 = Angle - Math.Acos(Dem2)
                Dem = Angle + Math.Acos(Dem2)
                'Les heures limites et leurs codes ... 
                If Déclinaison >= 0 Then
                    DerniereHeure = HeureCoucher
                    PremiereHeure = (Angle + Math.Acos(Dem2)) * (180 / JP_Pi)
                ElseIf Déclinaison < 0 Then
                    PremiereHeure = HeureLever
                    ' The end of the range is the wall's own limit, 360 + Dem1 in degrees, not
                    ' sunset.
                    DerniereHeure = 360 + ((Angle - Math.Acos(Dem2)) * (180 / JP_Pi))
                End If
                'voir Table De construction pour le sud mat ou soir ou toute la journee

            End If

            If flagMéridional Then
                Dem = Math.Tan(Déclinaison) / SinLat
                Angle = Math.Atan(Dem)
                Dem2 = Math.Cos(Angle) * Math.Tan(DecliJuin) * (1 / Math.Tan(Latitude))
                If Dem2 > 1 Then Dem2 = 1
                If Dem2 < -1 Then Dem2 = -1

                Dem1 = Angle - Math.Acos(Dem2)
                Dem = Angle + Math.Acos(Dem2)
                PremiereHeure = HeureLever
                DerniereHeure = HeureCoucher
            End If

            'on prends des bornes entières 'inférieures) entre 0 et 90, puis 90 et 180, etc
            LGmin = (Int(((PremiereHeure - (Int(PremiereHeure / 15) * 15)) * 4)) * 0.25) + (Int(PremiereHeure / 15) * 15)

            LGmax = (Int(((DerniereHeure - (Int(DerniereHeure / 15) * 15)) * 4)) * 0.25) + (Int(DerniereHeure / 15) * 15)

            ' The radian limits are taken here, from quarter-degree values still in degrees,
            ' before the scaling below multiplies them by 100.
            LGminRad = LGmin * (JP_Pi / 180)
            LGmaxRad = LGmax * (JP_Pi / 180)

            ' Example: 97.25 gives 9725/125 = 77.8, floored to 77, so 9625.
            LGmin = Int((LGmin * 100) / 125) * 125
            LGmax = Int((LGmax * 100) / 125) * 125

            LgMinTrans = LGmin
            LgMaxTrans = LGmax

            'Pour hémisphere Sud assigner les vlrs du 1er jour des mois étés
            AniHmin = LGmin
            AniHMax = LGmax

        End If
    End Sub
End Class
