Imports System.IO.Ports
Imports System.Math

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills HItaliq with up to 25 Italian-hour lines, one row per H from 0 to 24, labelled 24
    ''' − H, by sweeping declination for each hour. Column 0 holds the start point and the label
    ''' position; column 1 holds the end point. Any earlier content of HItaliq is discarded by
    ''' the ReDim.
    ''' </summary>
    Private Sub HeuresItaliquesHEMINORDEST2plages()
        'Calcul des heures italiques
        'Récupération lat angle en DD
        'Récupération déclinaison angle en DD
        'Récupération heure coucher soleil angle en DD
        'Calcul courbe Atab
        'Calcul courbes heures italiques

        Dim HAurore As Double           'Heure angle limite sur la courbe AT
        Dim HCrépuscule As Double       'Heure angle limite sur la courbe AT

        'Angle Lat, Eps, Epsilon, Décli en degrés 
        'Mais radians pour les 7 dernières variables
        Dim Latitude As Double = RécupLat
        Dim TanLat As Double = Math.Tan(Latitude)
        ' The declination sweep starts here and ends at the same magnitude with a positive
        ' sign at Dec = 188.
        Dim DeclinaiI As Double = -Epsilon * JP_GR

        Origine = 0 'Origine des angles

        Dim Gam As Double           'Angle AT-Atab
        Dim CosGam As Double
        Dim SinGam As Double
        Dim DistanceBase As Double
        Dim FoiGam As Double        'Angle par rapport à la perpendiculaire au fil sd flèche
        Dim Alpha As Double         'Angle alpha
        Dim OC As Double            'Longueur OC
        Dim ZH2 As Double

        Dim Dec As Integer
        Dim H As Integer            'Incrément de creation des plages de déclinaison.
        'Ces plages sont sommées pour avoir le curseur courant Dec

        Dim pH As Double = 15       'Pas des valeurs d'angle horaire = 15 degrés
        Const pDec = 0.25           'Pas des valeurs de déclinaison en degrés

        Dim HA As Double            'Courant de l'angle horaire

        Dim GisRadFin As Double     'Azimut
        Dim X As Double             'Coordonnées
        Dim Y As Double             'Coordonnées

        Dim DebHItaliq As Boolean   'Flag de début de création du tableau Italiques

        'Définir les 4 variables ci-dessous en radians pour comparer aux ha de la courbeATab
        '---------------------------------------------------------------------
        'Déterminer les heures d'arrêt des italiques 24 heures / 2 plages d'arrêt 
        'pour ne pas dessiner les lignes verticales à ces phases.
        'Plage1PremHeure, Plage1DerHeure, Plage2PremHeure, Plage2DerHeure 
        'sont les variables cochées, déclarées sous la forme double et définies en 
        'DMS au clic du bouton OK 
        'Passage 1ère plage en DD 
        'On ajoute 1/4 d'heure dans les heures d'arrêt des italiques 
        'car on a vu que les couleurs du lever de soleil italique avaient tendance à 
        'mordre le 1/4 d'heure précédent cf. Lever RDM
        'Tourne en deg
        Dim Pl1PremHeure As Double = (Int((Plage1PremHeure - Int(Plage1PremHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage1PremHeure / 15) * 15
        ' Each of the four bounds, Pl1PremHeure included, is raised to the next 0.25 step
        ' strictly above it. A bound already on a step still moves up. Example: 97.3 gives 90
        ' + (Int(7.3 × 4) + 1) × 0.25 = 97.5, and 97.5 gives 97.75.
        Dim Pl1DerHeure As Double = (Int((Plage1DerHeure - Int(Plage1DerHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage1DerHeure / 15) * 15
        Dim Pl2PremHeure As Double = (Int((Plage2PremHeure - Int(Plage2PremHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage2PremHeure / 15) * 15
        Dim Pl2DerHeure As Double = (Int((Plage2DerHeure - Int(Plage2DerHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage2DerHeure / 15) * 15
        'Passage de ces 4 variables en rad
        Pl1PremHeure = Pl1PremHeure * JP_DDR
        Pl1DerHeure = Pl1DerHeure * JP_DDR
        Pl2PremHeure = Pl2PremHeure * JP_DDR
        Pl2DerHeure = Pl2DerHeure * JP_DDR

        'Dimension du tableau HItaliq
        ReDim HItaliq(25, 2)

        'DEBUTPAS1

        'Complément calcul pour calcul flèche fil sd
        'flêche= Sd/Cos(HA) trouvée pour HA=0 et HA=pi/2 entre 45 et  -45 deg soit 90 deg environ =1.5708 rad
        'l'angle Gam par rapport à la perpendiculaire sous Autocad dans le tableau italiques correspondra 
        'à la courbe 90 + ou - la déclinaison d = pi/2 +/-d. 
        'le Cos(Gam) et le Sin(Gam) sont calculés par rapport à 90 et Cos(Gam-pi/2) correspond au cos décalé de 45 deg
        'dans les 2 sens lorsque les ha varient de -45 à +45 deg
        'DEBUTPAS2
        'Pour Dec = 0 jusqu'à 24 par pas H de 1 heure
        For H = 0 To 24
            DebHItaliq = False
            For Dec = 0 To 188
                Alpha = DeclinaiI + JP_DDR * pDec * Dec
                ' Steps 0 to 187 cover 0 to 46.75° from DeclinaiI. The last step is set to
                ' exactly +Epsilon times the same factor, so the sweep always ends on the end
                ' opposite DeclinaiI, whatever Epsilon is.
                If Dec = 188 Then
                    Alpha = Epsilon * JP_GR
                End If
                'ENDPAS2

                CosAnho = Tan(Alpha) * TanLat


                ' Math.Acos returns NaN when CosAnho lies outside −1..1. Every comparison with
                ' NaN is False, so such a step neither starts nor extends a line. HA below is
                ' HCrépuscule minus 15° per H. Example: Acos = 90° gives HCrépuscule = 270°,
                ' and H = 6 then gives HA = 180° with label 18.
                HAurore = Acos(CosAnho) * JP_RDD
                HCrépuscule = 360 - Acos(CosAnho) * JP_RDD

                'DEBUTPAS3
                'L'angle en h de l'heure italique ou horaire, H remplace I pour éviter les confusions avec i fin (inverse de n)
                HA = HCrépuscule * JP_DDR - pH * H * JP_DDR
                'pH=15 deg

                'Calcul de l'azimut AT par angle horaire H
                CotAnHo = 1 / Tan(HA)
                ' Double division does not throw. Where Tan(HA) is near 0, that is with HA
                ' near 0 or π, CotAnHo becomes very large and Atab tends to 0 as long as
                ' CosDec is not 0.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                'Calcul de l'azimut AT par angle horraire H
                Atab = Atan(TanAtab)

                ' Atan gives Atab in −π/2..π/2. The tests below put Gisement = Origine + Atab
                ' in one quadrant. With HA ≤ π it is 0..π/2 for Atab ≥ 0 and π/2..π for Atab <
                ' 0. With HA > π it is π..3π/2 and 3π/2..2π. The HA > π tests must stay after
                ' the sign tests because they override Origine. With HA > π and Atab exactly
                ' 0, Origine stays 0.
                If Atab >= 0 Then
                    Origine = 0                                 'Origine des angles dans le matorb est nord aval
                End If

                If Atab < 0 Then
                    Origine = Pi
                End If

                'Si l'heure italique est le matin, on ajoute 180° (pi)
                If HA > Pi And Atab > 0 Then
                    Origine = Pi
                End If

                If HA > Pi And Atab < 0 Then
                    Origine = 2 * Pi
                End If


                Gisement = Origine + Atab                       'Gisement d'OC

                ' These shifts come after Gisement is formed, so they change Gam and
                ' LimiteHorizon but never the bearing. When HA is exactly π, neither shift
                ' applies.
                If HA < Pi And Atab < 0 Then
                    Atab = Atab + Pi
                End If

                If HA > Pi And Atab > 0 Then
                    Atab = Atab + Pi
                End If

                'ENDPAS3

                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))

                'DEBUTPAS4
                Gam = AtSst - Atab
                ' SinGam and OC are the parts of Sst across and along the direction given by
                ' Gam = AtSst − Atab.
                SinGam = Sst * Sin(Gam)

                '06/01/06
                'Calcul de cosGam en fonction de l'endroit où l'on est 
                'OC depend de la latitude du lieu
                'On considère 3 cas:
                'Eté:ctn
                'Equinoxe:nofil
                'Hiver:cts
                'ENDPAS4

                'DEBUTPAS5
                OC = Sst * Cos(Gam)
                'ENDPAS5

                'DEBUTPAS6
                DistanceBase = Sqrt(Abs(SinGam) ^ 2 + Sd ^ 2)
                ' When OC is 0 the ratio is infinite and FoiGam becomes π/2. Abs keeps FoiGam
                ' in 0..π/2 before the possible flip below.
                FoiGam = Abs(Atan(DistanceBase / OC))

                'Si l'azimut de l'aiguille 181_323 <> 0 
                'Et l'écart entre l'azimut de l'aiguille et l'azimut de OC > 90 deg
                If Abs(Gisement - RécupPosStyle * JP_DDR) < jp_270 Then
                    ' Flips FoiGam to π − FoiGam when the unwrapped gap between Gisement and
                    ' the style position is at least π/2 and under 3π/2 (4.712…). Example:
                    ' Gisement 200° against RécupPosStyle 10° is a 190° gap and flips. 350°
                    ' against 10° is a 340° gap and does not flip, because across 0 the two
                    ' are only 20° apart.
                    If Abs(RécupPosStyle * JP_DDR - Gisement) >= Pi * 0.5 Then
                        FoiGam = Pi - FoiGam
                    End If
                End If

                ' Alpha is reused here and no longer holds the declination. It is reassigned
                ' from Dec at the top of the next step, so only the code below this line sees
                ' the new meaning.
                Alpha = FoiGam - Alpha
                ' ZH2 is the signed distance from the origin along bearing Gisement. The x
                ' coordinate takes Sin(Gisement) and the y coordinate takes Cos(Gisement).
                ZH2 = DistanceBase * Tan(Alpha) + OC

                'Les ZH2 obtenus servent à dessiner le tracé des italiques vu du nord (pour y<=ymin)

                X = ZH2 * Cos(Gisement)
                'ENDPAS6

                'DEBUTPAS7
                If DebHItaliq = False Then
                    ' X holds ZH2 × Cos(Gisement), the same value stored as y1, so this is a
                    ' test on y. The 0.000001 keeps points lying exactly on ySd. A start taken
                    ' here can still be cancelled by the tests below in the same step. In that
                    ' case DebHItaliq goes back to False and the next Dec tries again.
                    If X < ySd + 0.000001 Then
                        ' DEBUTPAS8
                        HItaliq(H, 0).NH = CStr((24 - H))
                        HItaliq(H, 0).x1 = ZH2 * Sin(Gisement)      'Coordonnée x du premier point de la ligne italique courante
                        HItaliq(H, 0).y1 = ZH2 * Cos(Gisement)      'Coordonnée y du premier point de la ligne italique courante
                        DebHItaliq = True
                        'ENDPAS8
                    End If

                    'Eviter de tracer les lignes verticales pour différentes heures d'arrêt des italiques
                    'premier passage, ajout dans les tests de la valeur 1/4 d'heure

                    If HA < Pl1PremHeure Then
                        HItaliq(H, 0).NH = Nothing
                        HItaliq(H, 0).x1 = 0
                        HItaliq(H, 0).y1 = 0
                        DebHItaliq = False
                    End If

                    ' A start is kept only when HA lies in Pl1PremHeure..Pl1DerHeure or in
                    ' Pl2PremHeure..Pl2DerHeure, ends included. The end point set further down
                    ' is never checked against these ranges.
                    If HA > Pl1DerHeure And HA < Pl2PremHeure Then
                        HItaliq(H, 0).NH = Nothing
                        HItaliq(H, 0).x1 = 0
                        HItaliq(H, 0).y1 = 0
                        DebHItaliq = False
                    End If

                    If HA > Pl2DerHeure Then
                        HItaliq(H, 0).NH = Nothing
                        HItaliq(H, 0).x1 = 0
                        HItaliq(H, 0).y1 = 0
                        DebHItaliq = False
                    End If

                    'pb d'affichage si le Zh2 consideré est hors cadran dessinable
                    If ZH2 > LimRDec Then
                        HItaliq(H, 0).NH = Nothing
                        HItaliq(H, 0).x1 = 0
                        HItaliq(H, 0).y1 = 0
                        DebHItaliq = False
                    End If
                    'pb d'affichage si le Zh2 consideré est hors cadran dessinable
                    If ZH2 + OC < 0 Then
                        HItaliq(H, 0).NH = Nothing
                        HItaliq(H, 0).x1 = 0
                        HItaliq(H, 0).y1 = 0
                        DebHItaliq = False
                    End If
                End If

                'ENDPAS7

                'DEBUTPAS13
                If DebHItaliq = True Then

                    'Fin     
                    If ZH2 > LimRDec Then
                        ' Exit For leaves only the Dec loop. The line for this H keeps its
                        ' last accepted end point, and the next H starts afresh with
                        ' DebHItaliq reset.
                        Exit For
                    End If

                    'Fin     
                    If ZH2 < 0 Then
                        Exit For
                    End If

                    'DEBUTPAS14
                    If X < ySd + 0.000001 Then
                        ' The end point is overwritten at every accepted step, so it ends up
                        ' as the last one. In the step that sets the start, the end equals the
                        ' start.
                        HItaliq(H, 1).NH = CStr((24 - H))
                        HItaliq(H, 1).x2 = ZH2 * Sin(Gisement)      'Coordonnée x du deuxième point suivant de la ligne italique courante
                        HItaliq(H, 1).y2 = ZH2 * Cos(Gisement)      'Coordonnée y du deuxième point suivant de la ligne italique courante
                        ' The label position is the midpoint of start and end. It is
                        ' recomputed with each new end and stored as Single on column 0.
                        ' Example: x1 = 10 and x2 = 30 give Nx = 20.
                        HItaliq(H, 0).Nx = CSng((HItaliq(H, 0).x1 + (HItaliq(H, 1).x2 - HItaliq(H, 0).x1) / 2))
                        HItaliq(H, 0).Ny = CSng((HItaliq(H, 0).y1 + (HItaliq(H, 1).y2 - HItaliq(H, 0).y1) / 2))
                    End If
                    'ENDPAS14

                End If 'ENDPAS13
            Next 'Next pas3
        Next 'Next pas2


        'DEBUTPAS15
        'Suppresion des heures affichees au Nord du carré jaune
        'Cette procédure est doublée par la procédure qui suit valable dans le cas où la première courbe est calculée 
        'en partie
        For H = 0 To 24
            ' Runs after all hours, so a start above ySd clears both columns of the line.
            If HItaliq(H, 0).y1 > ySd + 0.000001 Then
                HItaliq(H, 0).NH = Nothing
                HItaliq(H, 0).x1 = 0
                HItaliq(H, 0).y1 = 0
                HItaliq(H, 1).NH = Nothing
                HItaliq(H, 1).x2 = 0
                HItaliq(H, 1).y2 = 0
            End If
            ' Uses exact Double equality. It removes rows never started, which have both
            ' points at 0,0. It also removes lines that got only one point, which would have
            ' zero length.
            If HItaliq(H, 0).x1 = HItaliq(H, 1).x2 And HItaliq(H, 0).y1 = HItaliq(H, 1).y2 Then
                'Suppresion des heures superposees entre elles
                HItaliq(H, 0).NH = Nothing
                HItaliq(H, 0).x1 = 0
                HItaliq(H, 0).y1 = 0
                HItaliq(H, 1).NH = Nothing
                HItaliq(H, 1).x2 = 0
                HItaliq(H, 1).y2 = 0
            End If
        Next
        'ENDPAS15

        'Suppression de la moitié des heures affichées si le cran 27 est sélectionné
        If FlagCalculTableOk Then
            TrimITALIQUES()
        End If
    End Sub 'Fin de la procedure 2 plages PACT


    ''' <summary>
    ''' Same sweep as HeuresItaliquesHEMINORDEST2plages, with different quadrant handling around
    ''' HA = π. A negative ZH2 rejects only the start point and does not end a started line.
    ''' </summary>
    Private Sub HeuresItaliquesHEMINORDOUEST2plages()
        'Calcul des heures italiques
        'Récupération lat angle en DD
        'Récupération déclinaison angle en DD
        'Récupération heure coucher soleil angle en DD
        'Calcul courbe Atab
        'Calcul courbes heures italiques

        Dim HAurore As Double           'Heure angle limite sur la courbe AT
        Dim HCrépuscule As Double       'Heure angle limite sur la courbe AT

        'Angle Lat, Eps, Epsilon, Décli en degrés 
        'Mais radians pour les 7 dernières variables
        Dim Latitude As Double = RécupLat
        Dim TanLat As Double = Math.Tan(Latitude)
        Dim DeclinaiI As Double = -Epsilon * JP_GR

        Origine = 0 'Origine des angles

        Dim Gam As Double           'Angle AT-Atab
        Dim CosGam As Double
        Dim SinGam As Double
        Dim DistanceBase As Double
        Dim FoiGam As Double        'Angle par rapport à la perpendiculaire au fil sd flèche
        Dim Alpha As Double         'Angle alpha
        Dim OC As Double            'Longueur OC
        Dim ZH2 As Double

        Dim Dec As Integer
        Dim H As Integer            'Incrément de creation des plages de déclinaison.
        'Ces plages sont sommées pour avoir le curseur courant Dec

        Dim pH As Double = 15       'Pas des valeurs d'angle horaire = 15 degrés
        Const pDec = 0.25           'Pas des valeurs de déclinaison en degrés

        Dim HA As Double            'Courant de l'angle horaire

        Dim GisRadFin As Double     'Azimut
        Dim X As Double             'Coordonnées
        Dim Y As Double             'Coordonnées

        Dim DebHItaliq As Boolean   'Flag de début de création du tableau Italiques


        'Définir les 4 variables ci-dessous en radians pour comparer aux ha de la courbeATab
        '---------------------------------------------------------------------
        'Déterminer les heures d'arrêt des italiques 24 heures / 2 plages d'arrêt 
        'pour ne pas dessiner les lignes verticales à ces phases.
        'Plage1PremHeure, Plage1DerHeure, Plage2PremHeure, Plage2DerHeure 
        'sont les variables cochées, déclarées sous la forme double et définies en 
        'DMS au clic du bouton OK 
        'Passage 1ère plage en DD 

        'On ajoute 1/4 d'heure dans les heures d'arrêt des italiques 
        'car on a vu que les couleurs du lever de soleil italique avaient tendance à 
        'mordre le 1/4 d'heure précédent cf. Lever RDM
        'Tourne en deg

        Dim Pl1PremHeure As Double = (Int((Plage1PremHeure - Int(Plage1PremHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage1PremHeure / 15) * 15
        Dim Pl1DerHeure As Double = (Int((Plage1DerHeure - Int(Plage1DerHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage1DerHeure / 15) * 15
        Dim Pl2PremHeure As Double = (Int((Plage2PremHeure - Int(Plage2PremHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage2PremHeure / 15) * 15
        Dim Pl2DerHeure As Double = (Int((Plage2DerHeure - Int(Plage2DerHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage2DerHeure / 15) * 15
        'Passage de ces 4 variables en rad
        Pl1PremHeure = Pl1PremHeure * JP_DDR
        Pl1DerHeure = Pl1DerHeure * JP_DDR
        Pl2PremHeure = Pl2PremHeure * JP_DDR
        Pl2DerHeure = Pl2DerHeure * JP_DDR


        'Dimension du tableau HItaliq
        ReDim HItaliq(25, 2)

        'DEBUTPAS1

        'Complément calcul pour calcul flèche fil sd
        'flêche= Sd/Cos(HA) trouvée pour HA=0 et HA=pi/2 entre 45 et  -45 deg soit 90 deg environ =1.5708 rad
        'l'angle Gam par rapport à la perpendiculaire sous Autocad dans le tableau italiques correspondra 
        'à la courbe 90 + ou - la déclinaison d = pi/2 +/-d. 
        'le Cos(Gam) et le Sin(Gam) sont calculés par rapport à 90 et Cos(Gam-pi/2) correspond au cos décalé de 45 deg
        'dans les 2 sens lorsque les ha varient de -45 à +45 deg

        'DEBUTPAS2
        'Pour Dec = 0 jusqu'à 24 par pas H de 1 heure
        For H = 0 To 24

            DebHItaliq = False

            For Dec = 0 To 188

                Alpha = DeclinaiI + JP_DDR * pDec * Dec
                If Dec = 188 Then
                    Alpha = Epsilon * JP_GR
                End If
                'ENDPAS2

                CosAnho = Tan(Alpha) * TanLat


                HAurore = Acos(CosAnho) * JP_RDD
                HCrépuscule = 360 - Acos(CosAnho) * JP_RDD

                'DEBUTPAS3
                'L'angle en h de l'heure italique ou horaire, H remplace I pour éviter les confusions avec i fin (inverse de n)
                HA = HCrépuscule * JP_DDR - pH * H * JP_DDR
                'pH=15 deg

                'Calcul de l'azimut AT par angle horaire H
                CotAnHo = 1 / Tan(HA)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

                'Calcul de l'azimut AT par angle horraire H

                Atab = Atan(TanAtab)

                ' For HA < π, Gisement is Atab when Atab > 0 and π + Atab when Atab < 0. If
                ' Atab is exactly 0, Origine is not reset and keeps its value from the
                ' previous step.
                If HA < Pi Then
                    If Atab > 0 Then
                        Origine = 0
                    End If

                    If Atab < 0 Then
                        Origine = Pi
                    End If

                    'Si l'heure italique est le matin, on ajoute 180° (pi)
                    If HA > Pi And Atab > 0 Then
                        Origine = Pi
                    End If

                    Gisement = Origine + Atab

                    If Atab < 0 Then
                        Atab = Atab + Pi
                    End If

                    If HA > Pi And Atab > 0 And Atab < (Pi * 0.5) Then
                        Atab = Atab + Pi
                    End If
                    LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))
                    'Coordonnees du point mais repere moins x implicite Ok avec le sens trigo 
                    'm est le rayon de la base chercé, le rayon du cercle de base
                End If

                ' For HA > π, Gisement is π + Atab when Atab ≥ 0 and 2π + Atab when Atab < 0,
                ' so it lies in π..2π. A positive Atab is then turned into Atab − π, but only
                ' after Gisement is set.
                If HA >= Pi Then
                    If HA = Pi Then
                        ' Applies only when HA equals π exactly. Atab is shifted by 0.0003 rad
                        ' before Gisement is formed.
                        Atab = Atab + 0.0003
                        Origine = Pi
                    End If

                    If HA < Pi And Atab < 0 Then
                        Origine = Pi
                    End If

                    If HA > Pi And Atab < 0 Then
                        Origine = 2 * Pi
                    End If

                    If Atab >= 0 Then
                        Origine = Pi
                    End If

                    Gisement = Origine + Atab

                    If Atab > 0 Then
                        Atab = -(Pi - Atab)
                    End If

                    If HA <= Pi And Atab < 0 Then
                        Atab = Atab + Pi
                    End If

                    If HA = Pi Then
                        Atab = Atab + Pi
                    End If
                    LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))
                    'Coordonnees du point mais repere moins x implicite Ok avec le sens trigo 
                    'm est le rayon de la base chercée, le rayon du cercle de base
                End If


                'ENDPAS3

                'DEBUTPAS4
                ' compris entre 20 et 160, l'extremité de l'arc s'incline vers la droite
                'avec inclinaison
                Gam = AtSst - Atab
                SinGam = Sst * Sin(Gam)
                'ENDPAS4

                'DEBUTPAS5
                OC = Sst * Cos(Gam)
                'ENDPAS5

                'DEBUTPAS6
                DistanceBase = Sqrt(Abs(SinGam) ^ 2 + Sd ^ 2)
                FoiGam = Abs(Atan(DistanceBase / OC))


                ' Below π the flip uses the same 3π/2 guard as the east version. Above π, any
                ' unwrapped gap of at least π/2 flips. At HA exactly π there is no flip.
                If HA < Pi Then
                    'Si l'azimut de l'aiguille 181_323 <> 0 
                    'Et l'écart entre l'azimut de l'aiguille et l'azimut de OC > 90 deg
                    If Abs(Gisement - RécupPosStyle * JP_DDR) < jp_270 Then
                        If Abs(RécupPosStyle * JP_DDR - Gisement) >= Pi * 0.5 Then
                            FoiGam = Pi - FoiGam
                        End If
                    End If
                End If

                If HA > Pi Then
                    If Abs(RécupPosStyle * JP_DDR - Gisement) >= Pi * 0.5 Then
                        FoiGam = Pi - FoiGam
                    End If
                End If


                Alpha = FoiGam - Alpha
                ZH2 = DistanceBase * Tan(Alpha) + OC
                'Les ZH2 obtenus servent à dessiner le tracé des italiques vu du nord (pour y<=ymin)

                X = ZH2 * Cos(Gisement)

                'ENDPAS6

                'DEBUTPAS7
                If DebHItaliq = False Then
                    If X < ySd + 0.000001 Then
                        ' DEBUTPAS8
                        HItaliq(H, 0).NH = CStr((24 - H))
                        HItaliq(H, 0).x1 = ZH2 * Sin(Gisement)      'Coordonnée x du premier point de la ligne italique courante
                        HItaliq(H, 0).y1 = ZH2 * Cos(Gisement)      'Coordonnée y du premier point de la ligne italique courante
                        DebHItaliq = True
                        'ENDPAS8
                    End If
                    'Eviter de tracer les lignes verticales pour différentes heures d'arrêt des italiques
                    'premier passage, ajout dans les tests de la valeur 1/4 d'heure

                    If HA < Pl1PremHeure Then
                        HItaliq(H, 0).NH = Nothing
                        HItaliq(H, 0).x1 = 0
                        HItaliq(H, 0).y1 = 0
                        DebHItaliq = False
                    End If

                    If HA > Pl1DerHeure And HA < Pl2PremHeure Then
                        HItaliq(H, 0).NH = Nothing
                        HItaliq(H, 0).x1 = 0
                        HItaliq(H, 0).y1 = 0
                        DebHItaliq = False
                    End If

                    If HA > Pl2DerHeure Then
                        HItaliq(H, 0).NH = Nothing
                        HItaliq(H, 0).x1 = 0
                        HItaliq(H, 0).y1 = 0
                        DebHItaliq = False
                    End If

                    If ZH2 < 0 Then
                        HItaliq(H, 0).NH = Nothing
                        HItaliq(H, 0).x1 = 0
                        HItaliq(H, 0).y1 = 0
                        DebHItaliq = False
                    End If

                    'pb d'affichage si le Zh2 consideré est hors cadran dessinable
                    If ZH2 > LimRDec Then
                        HItaliq(H, 0).NH = Nothing
                        HItaliq(H, 0).x1 = 0
                        HItaliq(H, 0).y1 = 0
                        DebHItaliq = False
                    End If
                    'pb d'affichage si le Zh2 consideré est hors cadran dessinable
                    If ZH2 + OC < 0 Then
                        HItaliq(H, 0).NH = Nothing
                        HItaliq(H, 0).x1 = 0
                        HItaliq(H, 0).y1 = 0
                        DebHItaliq = False
                    End If
                End If

                'ENDPAS7


                'DEBUTPAS13
                If DebHItaliq = True Then
                    'Fin 
                    If ZH2 > LimRDec Then
                        ' Only ZH2 > LimRDec ends a started line here. A negative ZH2 is
                        ' rejected for the start point alone, above.
                        Exit For
                    End If

                    'DEBUTPAS14
                    If X < ySd + 0.000001 Then
                        HItaliq(H, 1).NH = CStr((24 - H))
                        HItaliq(H, 1).x2 = ZH2 * Sin(Gisement)      'Coordonnée x du deuxième point suivant de la ligne italique courante
                        HItaliq(H, 1).y2 = ZH2 * Cos(Gisement)      'Coordonnée y du deuxième point suivant de la ligne italique courante
                        HItaliq(H, 0).Nx = CSng((HItaliq(H, 0).x1 + (HItaliq(H, 1).x2 - HItaliq(H, 0).x1) / 2))
                        HItaliq(H, 0).Ny = CSng((HItaliq(H, 0).y1 + (HItaliq(H, 1).y2 - HItaliq(H, 0).y1) / 2))
                    End If
                    'ENDPAS14

                End If 'ENDPAS13
            Next 'Next pas3
        Next 'Next pas2

        'DEBUTPAS15
        'Suppresion des heures affichees au Nord du carré jaune
        For H = 0 To 24
            If HItaliq(H, 0).y1 > ySd + 0.000001 Then
                HItaliq(H, 0).NH = Nothing
                HItaliq(H, 0).x1 = 0
                HItaliq(H, 0).y1 = 0
                HItaliq(H, 1).NH = Nothing
                HItaliq(H, 1).x2 = 0
                HItaliq(H, 1).y2 = 0
            End If

            If HItaliq(H, 0).x1 = HItaliq(H, 1).x2 And HItaliq(H, 0).y1 = HItaliq(H, 1).y2 Then
                'Suppresion des heures superposees entre elles
                HItaliq(H, 0).NH = Nothing
                HItaliq(H, 0).x1 = 0
                HItaliq(H, 0).y1 = 0
                HItaliq(H, 1).NH = Nothing
                HItaliq(H, 1).x2 = 0
                HItaliq(H, 1).y2 = 0
            End If
        Next
        'ENDPAS15

        'Suppression de la moitié des heures affichées si le cran 27 est sélectionné
        If FlagCalculTableOk Then
            TrimITALIQUES()
        End If
    End Sub

    ''' <summary>
    ''' Same sweep as the east version but without the two time ranges. It is followed by a pass
    ''' that clears later rows sharing a start x with an earlier row.
    ''' </summary>
    Private Sub HeuresItaliquesSEPTENTRIONAL()
        'Calcul des heures italiques
        'Récupération lat angle en DD
        'Récupération déclinaison angle en DD
        'Récupération heure coucher soleil angle en DD
        'Calcul courbe Atab
        'Calcul courbes heures italiques

        Dim HAurore As Double           'Heure angle limite sur la courbe AT
        Dim HCrépuscule As Double       'Heure angle limite sur la courbe AT

        'Angle Lat, Eps, Epsilon, Décli en degrés 
        'Mais radians pour les 7 dernières variables
        Dim Latitude As Double = RécupLat
        Dim TanLat As Double = Math.Tan(Latitude)
        Dim DeclinaiI As Double = -Epsilon * JP_GR

        Origine = 0 'Origine des angles

        Dim Gam As Double           'Angle AT-Atab
        Dim CosGam As Double
        Dim SinGam As Double
        Dim DistanceBase As Double
        Dim FoiGam As Double        'Angle par rapport à la perpendiculaire au fil sd flèche
        Dim Alpha As Double         'Angle alpha
        Dim OC As Double            'Longueur OC
        Dim ZH2 As Double

        Dim Dec As Integer
        Dim H As Integer            'Incrément de creation des plages de déclinaison.
        'Ces plages sont sommées pour avoir le curseur courant Dec

        Dim pH As Double = 15       'Pas des valeurs d'angle horaire = 15 degrés
        Const pDec = 0.25           'Pas des valeurs de déclinaison en degrés

        Dim HA As Double            'Courant de l'angle horaire

        Dim GisRadFin As Double     'Azimut
        Dim X As Double             'Coordonnées
        Dim Y As Double             'Coordonnées

        Dim DebHItaliq As Boolean   'Flag de début de création du tableau Italiques


        'Déterminer les heures d'arrêt des italiques 24 heures / 2 plages d'arrêt 
        'pour ne pas dessiner les lignes verticales à ces phases.
        'Plage1PremHeure, Plage1DerHeure, Plage2PremHeure, Plage2DerHeure 
        'sont les variables cochées, déclarées sous la forme double et définies en 
        'DMS au clic du bouton OK 
        'Passage 1ère plage en DD 

        'Elaguer la méridienne par rapport à la première et la dernière italique
        Dim Intervalhoraire As Integer

        'Dimension du tableau HItaliq
        ReDim HItaliq(25, 2)

        'DEBUTPAS1

        'Complément calcul pour calcul flèche fil sd
        'flêche= Sd/Cos(HA) trouvée pour HA=0 et HA=pi/2 entre 45 et  -45 deg soit 90 deg environ =1.5708 rad
        'l'angle Gam par rapport à la perpendiculaire sous Autocad dans le tableau italiques correspondra 
        'à la courbe 90 + ou - la déclinaison d = pi/2 +/-d. 
        'le Cos(Gam) et le Sin(Gam) sont calculés par rapport à 90 et Cos(Gam-pi/2) correspond au cos décalé de 45 deg
        'dans les 2 sens lorsque les ha varient de -45 à +45 deg

        'DEBUTPAS2
        'Pour Dec = 0 jusqu'à 24 par pas H de 1 heure
        For H = 0 To 24

            DebHItaliq = False

            For Dec = 0 To 188

                Alpha = DeclinaiI + JP_DDR * pDec * Dec
                If Dec = 188 Then
                    Alpha = Epsilon * JP_GR
                End If
                'ENDPAS2

                CosAnho = Math.Tan(Alpha) * TanLat


                HAurore = Acos(CosAnho) * JP_RDD
                ' HCrépuscule − HAurore equals 360° − 2 × Acos(CosAnho), so Intervalhoraire
                ' below lies in 0..24. Example: Acos = 90° gives 180 / 15 = 12. It is
                ' overwritten at every step, so the pruning after the loops uses the value
                ' from the last step computed. If CosAnho leaves −1..1 the difference is NaN
                ' and CInt raises OverflowException.
                HCrépuscule = 360 - Acos(CosAnho) * JP_RDD

                'ENDPAS3
                'NOTE , 05/01
                'Elaguer les CA par rapport à la première et à la dernière italique de la courbe
                Intervalhoraire = CInt(Fix((HCrépuscule - HAurore) / pH))

                'DEBUTPAS3
                'L'angle en h de l'heure italique ou horaire, H remplace I pour éviter les confusions avec i fin (inverse de n)
                HA = HCrépuscule * JP_DDR - pH * H * JP_DDR
                'pH=15 deg

                'Calcul de l'azimut AT par angle horaire H
                CotAnHo = 1 / Math.Tan(HA)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

                'Calcul de l'azimut AT par angle horraire H

                Atab = Atan(TanAtab)

                If Atab >= 0 Then
                    Origine = 0                                 'Origine des angles dans le matorb est nord aval
                End If

                If Atab < 0 Then
                    Origine = Pi
                End If

                'Si l'heure italique est le matin, on ajoute 180° (pi)
                If HA > Pi And Atab > 0 Then
                    Origine = Pi
                End If

                If HA > Pi And Atab < 0 Then
                    Origine = 2 * Pi
                End If

                Gisement = Origine + Atab                       'Gisement d'OC

                If HA < Pi And Atab < 0 Then
                    Atab = Atab + Pi
                End If

                If HA > Pi And Atab > 0 Then
                    Atab = Atab + Pi
                End If

                'ENDPAS3

                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))

                'DEBUTPAS4
                Gam = AtSst - Atab
                SinGam = Sst * Sin(Gam)

                '06/01/06
                'Calcul de cosGam en fonction de l'endroit où l'on est 
                'OC depend de la latitude du lieu
                'On considère 3 cas:
                'Eté:ctn
                'Equinoxe:nofil
                'Hiver:cts
                'ENDPAS4

                'DEBUTPAS5
                OC = Sst * Cos(Gam)
                'ENDPAS5

                'DEBUTPAS6
                DistanceBase = Sqrt(Abs(SinGam) ^ 2 + Sd ^ 2)
                FoiGam = Abs(Atan(DistanceBase / OC))


                'Si l'azimut de l'aiguille 181_323 <> 0 
                'Et l'écart entre l'azimut de l'aiguille et l'azimut de OC > 90 deg
                If Abs(Gisement - RécupPosStyle * JP_DDR) < jp_270 Then
                    If Abs(RécupPosStyle * JP_DDR - Gisement) >= Pi * 0.5 Then
                        FoiGam = Pi - FoiGam
                    End If
                End If


                Alpha = FoiGam - Alpha
                ZH2 = DistanceBase * Tan(Alpha) + OC

                'Les ZH2 obtenus servent à dessiner le tracé des italiques vu du nord (pour y<=ymin)

                X = ZH2 * Cos(Gisement)
                'ENDPAS6

                'DEBUTPAS7
                If DebHItaliq = False Then
                    ' There is no time-range gate here. Any start that passes this y test and
                    ' the two distance tests below is kept.
                    If X < ySd + 0.000001 Then
                        ' DEBUTPAS8
                        HItaliq(H, 0).NH = CStr((24 - H))
                        HItaliq(H, 0).x1 = ZH2 * Sin(Gisement)      'Coordonnée x du premier point de la ligne italique courante
                        HItaliq(H, 0).y1 = ZH2 * Cos(Gisement)      'Coordonnée y du premier point de la ligne italique courante
                        DebHItaliq = True
                        'ENDPAS8
                    End If

                    'pb d'affichage si le Zh2 consideré est hors cadran dessinable
                    If ZH2 > LimRDec Then
                        HItaliq(H, 0).NH = Nothing
                        HItaliq(H, 0).x1 = 0
                        HItaliq(H, 0).y1 = 0
                        DebHItaliq = False


                    End If
                    'pb d'affichage si le Zh2 consideré est hors cadran dessinable
                    If ZH2 + OC < 0 Then
                        HItaliq(H, 0).NH = Nothing
                        HItaliq(H, 0).x1 = 0
                        HItaliq(H, 0).y1 = 0
                        DebHItaliq = False
                    End If
                End If

                'ENDPAS7

                'DEBUTPAS13
                If DebHItaliq = True Then

                    'Fin     
                    If ZH2 > LimRDec Then
                        Exit For
                    End If

                    'Fin     
                    If ZH2 < 0 Then
                        Exit For
                    End If

                    'DEBUTPAS14
                    If X < ySd + 0.000001 Then
                        HItaliq(H, 1).NH = CStr((24 - H))
                        HItaliq(H, 1).x2 = ZH2 * Sin(Gisement)      'Coordonnée x du deuxième point suivant de la ligne italique courante
                        HItaliq(H, 1).y2 = ZH2 * Cos(Gisement)      'Coordonnée y du deuxième point suivant de la ligne italique courante
                        HItaliq(H, 0).Nx = CSng((HItaliq(H, 0).x1 + (HItaliq(H, 1).x2 - HItaliq(H, 0).x1) / 2))
                        HItaliq(H, 0).Ny = CSng((HItaliq(H, 0).y1 + (HItaliq(H, 1).y2 - HItaliq(H, 0).y1) / 2))
                    End If
                    'ENDPAS14

                End If 'ENDPAS13
            Next 'Next pas3
        Next 'Next pas2


        'DEBUTPAS15
        'Suppresion des heures affichees au Nord du carré jaune
        'Cette procédure est doublée par la procédure qui suit valable dans le cas où la première courbe est calculée 
        'en partie
        For H = 0 To 24
            If HItaliq(H, 0).y1 > ySd + 0.000001 Then
                HItaliq(H, 0).NH = Nothing
                HItaliq(H, 0).x1 = 0
                HItaliq(H, 0).y1 = 0
                HItaliq(H, 1).NH = Nothing
                HItaliq(H, 1).x2 = 0
                HItaliq(H, 1).y2 = 0
            End If
            If HItaliq(H, 0).x1 = HItaliq(H, 1).x2 And HItaliq(H, 0).y1 = HItaliq(H, 1).y2 Then
                'Suppresion des heures superposees entre elles
                HItaliq(H, 0).NH = Nothing
                HItaliq(H, 0).x1 = 0
                HItaliq(H, 0).y1 = 0
                HItaliq(H, 1).NH = Nothing
                HItaliq(H, 1).x2 = 0
                HItaliq(H, 1).y2 = 0
            End If
        Next
        'ENDPAS15


        'Elaguer les CA par rapport à la première italique de la courbe: 
        'il arrive que l'italique de 18h sort de la limite basse car le calcul s'arrète
        'à z=0. L'élaguage est en basses latitudes.

        '05/01/06
        'Supprimer la partie de la méridienne la plus basse dont la ligne italique 18h est sortie

        For H = 0 To Intervalhoraire
            ' Dec is reused here as a row index. A row after Intervalhoraire is cleared when
            ' its start x exactly equals that of any row up to Intervalhoraire. An empty
            ' earlier row (x1 = 0) therefore clears any later row whose x1 is 0. With
            ' Intervalhoraire = 24 this loop does not run.
            For Dec = Intervalhoraire + 1 To 24
                If HItaliq(H, 0).x1 = HItaliq(Dec, 0).x1 Then
                    HItaliq(Dec, 0).NH = Nothing
                    HItaliq(Dec, 0).x1 = 0
                    HItaliq(Dec, 0).y1 = 0
                    HItaliq(Dec, 1).NH = Nothing
                    HItaliq(Dec, 1).x2 = 0
                    HItaliq(Dec, 1).y2 = 0
                End If
            Next
        Next

        'Suppression de la moitié des heures affichées si le cran 27 est sélectionné
        If FlagCalculTableOk Then
            TrimITALIQUES()
        End If


    End Sub
End Class
