' Builds the point tables for a dial's temporary-hour and Babylonian-hour lines. For each hour
' index it sweeps the Sun's altitude over 189 steps of a quarter degree and projects each sample
' onto the dial. At each step the horizon azimuths Az1 and Az2 come from latitude and altitude,
' and an hour azimuth is placed between them. That azimuth is turned into a bearing (Gisement) and
' then into a Distance along it, using the style fields Sst, Sd, AtSst and RécupPosStyle. Samples
' whose y stays under ySd and whose Distance stays within LimRDec become line ends in HTempo or
' HBabylo, which each method reallocates before filling. The methods overwrite shared fields such
' as Atab, Gisement, Origine, CosAnho and CotAnHo, and pass the table to TrimTEMPORAIRES or
' TrimBABYLONIQUES only when FlagCalculTableOk is True.
Imports System.Math

Partial Public Class frmParamCadran
    Inherits Form


#Region "FONCTIONS - TABLES HEURES TEMPORAIRES & BABYLONIQUES"

    'Procédures de traitement de la Table Heures Temporaires en cas de sommet du style dans le dièdre SUD.
    Private Sub HeuresTemporairesSEPTENTRIONAL()

        ' Fills HTempo with thirteen temporary-hour lines, HT = 0 to 12, whose azimuths split the
        ' span from Az1 to Az2 into twelve equal parts. At or below the latitude cut only a start
        ' and an end point are kept per line; above it every accepted sample is kept.
        Dim Az1, Az2 As Double
        Dim Lat As Double = RécupLat
        ' Lat is in radians here. Tan(Lat) feeds the horizon relation CosAnho = tan(latitude) ·
        ' tan(altitude) used at every step.
        Dim TanPH As Double = Tan(Lat)
        ' H is the starting altitude of the sweep, the negative of the value the last step is
        ' clamped to.
        Dim H = -Epsilon * JP_GR
        Dim MaxHTempo As Integer

        Origine = 0

        ' The two latitude blocks use complementary tests, so exactly one of them runs for a given
        ' latitude.
        If Lat * JP_RDD <= 58 Then 'Cas des latitudes <=58°
            ' Rows 0 to 13 and columns 0 to 2. Column 0 holds the start point (x1, y1) and column
            ' 1 holds the end point (x2, y2) plus the label position Nx, Ny. ReDim without
            ' Preserve discards the previous table.
            ReDim HTempo(13, 2)
            For HT = 0 To 12
                Dim FlagLim As Boolean = False
                For HP = 0 To 188
                    Dim HauteurSoleil As Double = (H + (0.25 * JP_DDR) * HP) 'Calcul évolution hauteur du Soleil sur 24 h par pas de 15 minutes
                    ' The sweep alone would reach H plus 188 × 0.25 = 47 degrees. Forcing the last
                    ' sample to +Epsilon*JP_GR makes it end exactly at the mirror of H.
                    If HP = 188 Then  'Solution ajustement hauteur au solstice d'été sur fin de journée
                        HauteurSoleil = Epsilon * JP_GR
                    End If
                    ' Math.Acos returns NaN when the absolute value of CosAnho exceeds 1. That NaN
                    ' then carries into every value derived in this step.
                    CosAnho = TanPH * Tan(HauteurSoleil)
                    Az1 = Acos(CosAnho) * JP_RDD
                    ' Az2 mirrors Az1 about 180 degrees, and Acos lies between 0 and 180, so Az2
                    ' is never below Az1.
                    Az2 = 360 - (Acos(CosAnho) * JP_RDD)
                    ' With Az1 = 60 and Az2 = 300, each of the twelve parts is 240 / 12 = 20
                    ' degrees.
                    Dim PasAzHTempo = Abs(Az2 - Az1) / 12
                    ' This value is rewritten at every step, so the check after the loops uses
                    ' whatever the last executed step left. It is 12 whenever Az1 and Az2 differ.
                    MaxHTempo = CInt(Fix((Az2 - Az1) / PasAzHTempo))
                    ' HT = 0 lands on Az1 and HT = 12 on Az2. HT = 6 always lands on 180 degrees,
                    ' for example 60 + 6 × 20 = 180.
                    Dim AzHTempo = (Az1 * JP_DDR + (PasAzHTempo * HT * JP_DDR)) 'Azimut temporaire dans le dièdre sud

                    ' At HT = 6 the angle is π, so Tan is almost zero, CotAnHo becomes huge and
                    ' TanAtab falls to nearly zero.
                    CotAnHo = 1 / Tan(AzHTempo) 'Calcul cotangente de l'angle horaire
                    ' Atan returns a value between −π/2 and π/2. The sign of Atab and the side of
                    ' π that AzHTempo is on then choose the quadrant.
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Atan(TanAtab) 'Calcul angle horizontal
                    ' Quadrant choices: on the near side of π, Gisement lies in [0, π/2) when Atab
                    ' ≥ 0 and in (π/2, π) when Atab < 0. Beyond π it lies in (π, 3π/2) or in
                    ' (3π/2, 2π).
                    If Atab >= 0 Then 'Gisement dans le turn sud
                        Origine = 0
                    End If
                    If Atab < 0 Then 'Gisement dans le dièdre sud
                        Origine = Pi
                    End If
                    If AzHTempo > Pi And Atab > 0 Then
                        Origine = Pi
                    End If

                    If AzHTempo > Pi And Atab < 0 Then
                        Origine = 2 * Pi
                    End If
                    ' Example: Atab = −0.3 with AzHTempo below π gives Origine = π and Gisement ≈
                    ' 2.84.
                    Gisement = Origine + Atab
                    ' After these shifts Atab equals Gisement or differs from it by 2π. The Sin
                    ' and Cos below therefore see the same direction.
                    If AzHTempo < Pi And Atab < 0 Then
                        Atab = Atab + Pi
                    End If
                    If AzHTempo > Pi And Atab > 0 Then
                        Atab = Atab + Pi
                    End If
                    LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))
Avant:
                    ' x1 is the component of Sst across the bearing and y1 the component along it.
                    Dim Diff As Double = AtSst - Atab
                    Dim x1 = Sst * Sin(Diff)
                    Dim y1 = Sst * Cos(Diff)
                    Dim Rayon = Sqrt((x1 ^ 2) + Sd ^ 2)
                    ' When y1 is zero the division gives an infinity and Atan returns π/2, so Beta
                    ' stays finite.
                    Dim Beta = Abs(Atan(Rayon / y1))
                    ' Both tests use the same absolute gap. Beta becomes its supplement only when
                    ' the bearing lies between π/2 and 3π/2 from the style position.
                    If Abs(Gisement - RécupPosStyle * JP_DDR) < 3 * Pi / 2 Then
                        If Abs(RécupPosStyle * JP_DDR - Gisement) >= Pi / 2 Then
                            Beta = Pi - Beta
                        End If
                    End If
                    Dim LAlpha = Beta - HauteurSoleil
                    ' Distance is measured along the bearing from the dial origin. Dess below is
                    ' its y component, compared with ySd using a tolerance of 0.000001.
                    Dim Distance = (Rayon * Tan(LAlpha)) + y1
                    Dim Dess = Distance * Cos(Gisement)
                    ' Searches for a start point: the first step with Dess under ySd records it.
                    ' The tests that follow run in the same step and can undo it, which leaves the
                    ' search open for later steps.
                    If FlagLim = False Then
                        If Dess < ySd + 0.000001 Then
                            HTempo(HT, 0).NH = HT
                            HTempo(HT, 0).x1 = Distance * Sin(Gisement)
                            HTempo(HT, 0).y1 = Distance * Cos(Gisement)
                            FlagLim = True
                        End If
                        If Distance > LimRDec Then
                            HTempo(HT, 0).NH = Nothing
                            HTempo(HT, 0).x1 = 0
                            HTempo(HT, 0).y1 = 0
                            FlagLim = False
                        End If
                        If (Distance + y1) < 0 Then
                            HTempo(HT, 0).NH = Nothing
                            HTempo(HT, 0).x1 = 0
                            HTempo(HT, 0).y1 = 0
                            FlagLim = False
                        End If
                        ' Above 35 degrees of latitude the middle line never gets a start.
                        If HT = 6 And Lat * JP_RDD > 35 Then
                            HTempo(HT, 0).NH = Nothing
                            HTempo(HT, 0).x1 = 0
                            HTempo(HT, 0).y1 = 0
                            FlagLim = False
                        End If
                    End If

                    ' This block also runs in the step that set FlagLim, so column 1 first
                    ' receives the start point itself. If no later step qualifies, start and end
                    ' coincide and the pass after the loops clears the line.
                    If FlagLim = True Then
                        ' Leaving the distance range ends this line's sweep, so column 1 keeps the
                        ' last point that was inside.
                        If Distance > LimRDec Then
                            Exit For
                        End If
                        If Distance < 0 Then
                            Exit For
                        End If
                        If Dess < ySd + 0.000001 Then
                            HTempo(HT, 1).NH = HT
                            HTempo(HT, 1).x2 = Distance * Sin(Gisement)
                            HTempo(HT, 1).y2 = Distance * Cos(Gisement)
                            HTempo(HT, 1).Nx = HTempo(HT, 1).x2
                            HTempo(HT, 1).Ny = HTempo(HT, 1).y2
                        End If
                    End If
                Next HP
            Next HT

            ' Clears whole lines that start above ySd, lines of zero length, and rows beyond
            ' MaxHTempo.
            For T = 0 To 12
                If HTempo(T, 0).y1 > ySd + 0.000001 Then
                    HTempo(T, 0).NH = Nothing
                    HTempo(T, 0).x1 = 0
                    HTempo(T, 0).y1 = 0
                    HTempo(T, 1).NH = Nothing
                    HTempo(T, 1).x2 = 0
                    HTempo(T, 1).y2 = 0
                End If
                If HTempo(T, 0).x1 = HTempo(T, 1).x2 And
                    HTempo(T, 0).y1 = HTempo(T, 1).y2 Then
                    HTempo(T, 0).NH = Nothing
                    HTempo(T, 0).x1 = 0
                    HTempo(T, 0).y1 = 0
                    HTempo(T, 1).NH = Nothing
                    HTempo(T, 1).x2 = 0
                    HTempo(T, 1).y2 = 0
                End If
                If T > MaxHTempo Then
                    HTempo(T, 0).NH = Nothing
                    HTempo(T, 0).x1 = 0
                    HTempo(T, 0).y1 = 0
                    HTempo(T, 1).NH = Nothing
                    HTempo(T, 1).x2 = 0
                    HTempo(T, 1).y2 = 0
                End If
            Next T
        End If


        If Lat * JP_RDD > 58 Then 'Cas des latitudes>58°

            ' One column per altitude step, so each line is kept as a full series of samples
            ' rather than two ends.
            ReDim HTempo(13, 189) 'Les heures temporaires ne possèdent pas de données sur la totalité de la table en latitude > 58°

            For ht = 0 To 12
                Dim FlagLim As Boolean = False
                For HP = 0 To 188
                    Dim HauteurSoleil As Double = H + (0.25 * JP_DDR) * HP
                    If HP = 188 Then  'Solution ajustement hauteur au solstice d'été sur fin de journée
                        HauteurSoleil = Epsilon * JP_GR
                    End If
                    CosAnho = TanPH * Tan(HauteurSoleil)
                    Az1 = Acos(CosAnho) * JP_RDD
                    Az2 = 360 - (Acos(CosAnho) * JP_RDD)
                    Dim PasAzHTempo = Abs(Az2 - Az1) / 12
                    MaxHTempo = CInt(Fix((Az2 - Az1) / PasAzHTempo))
                    Dim AzHTempo = (Az1 * JP_DDR + (PasAzHTempo * ht * JP_DDR)) 'Azimut temporaire dans le dièdre sud


                    CotAnHo = 1 / Tan(AzHTempo)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Atan(TanAtab)
                    If Atab >= 0 Then 'Gisement dans le turn sud
                        Origine = 0
                    End If
                    If Atab < 0 Then 'Gisement dans le dièdre sud
                        Origine = Pi
                    End If
                    If AzHTempo > Pi And Atab > 0 Then
                        Origine = Pi
                    End If

                    If AzHTempo > Pi And Atab < 0 Then
                        Origine = 2 * Pi
                    End If
                    Gisement = Origine + Atab
                    If AzHTempo < Pi And Atab < 0 Then
                        Atab = Atab + Pi
                    End If
                    If AzHTempo > Pi And Atab > 0 Then
                        Atab = Atab + Pi
                    End If
                    LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))
Recalc:             Dim Diff As Double = AtSst - Atab
                    Dim x1 = Sst * Sin(Diff)
                    Dim y1 = Sst * Cos(Diff)

                    Dim Rayon = Sqrt((x1 ^ 2) + Sd ^ 2)

                    Dim Beta = Abs(Atan(Rayon / y1))
                    If Abs(Gisement - RécupPosStyle * JP_DDR) < 3 * Pi / 2 Then
                        If Abs(RécupPosStyle * JP_DDR - Gisement) >= Pi / 2 Then
                            Beta = Pi - Beta
                        End If
                    End If
                    Dim LAlpha = Beta - HauteurSoleil

                    Dim Distance = (Rayon * Tan(LAlpha)) + y1
                    Dim Dess = Distance * Cos(Gisement)
                    ' In this ElseIf chain each rejection clears only this step's cell. The first
                    ' step that passes all four tests stores its point and sets FlagLim. HT = 6 is
                    ' always rejected at these latitudes.
                    If FlagLim = False Then
                        If Dess > ySd + 0.000001 Then
                            HTempo(ht, HP).NH = Nothing
                            HTempo(ht, HP).x1 = 0
                            HTempo(ht, HP).y1 = 0
                        ElseIf Distance > LimRDec Then
                            HTempo(ht, HP).NH = Nothing
                            HTempo(ht, HP).x1 = 0
                            HTempo(ht, HP).y1 = 0
                        ElseIf (Distance + y1) < 0 Then
                            HTempo(ht, HP).NH = Nothing
                            HTempo(ht, HP).x1 = 0
                            HTempo(ht, HP).y1 = 0
                        ElseIf ht = 6 Then
                            HTempo(ht, HP).NH = Nothing
                            HTempo(ht, HP).x1 = 0
                            HTempo(ht, HP).y1 = 0
                        Else
                            HTempo(ht, HP).NH = ht
                            HTempo(ht, HP).x1 = Distance * Sin(Gisement)
                            HTempo(ht, HP).y1 = Distance * Cos(Gisement)
                            HTempo(ht, HP).Nx = HTempo(ht, HP).x1
                            HTempo(ht, HP).Ny = HTempo(ht, HP).y1
                            If FlagLim = False Then
                                FlagLim = True
                            End If
                        End If
                    End If

                    ' Runs in the same step that set the flag, so the Nx and Ny written just above
                    ' are zeroed again. From here on, every later step is stored with no range
                    ' test.
                    If FlagLim = True Then
                        HTempo(ht, HP).NH = ht
                        HTempo(ht, HP).x1 = Distance * Sin(Gisement)
                        HTempo(ht, HP).y1 = Distance * Cos(Gisement)
                        HTempo(ht, HP).Nx = 0
                        HTempo(ht, HP).Ny = 0


                        ' Only the final sample keeps a label position.
                        If HP = 188 Then
                            HTempo(ht, 188).Nx = Distance * Sin(Gisement)
                            HTempo(ht, 188).Ny = Distance * Cos(Gisement)
                        End If
                    End If
                Next HP
            Next ht

            ' Cell-by-cell version of the pass used for lower latitudes. No zero-length test is
            ' needed because cells are single points.
            For T = 0 To 12
                For HP = 0 To 188
                    If HTempo(T, HP).y1 > ySd + 0.000001 Then
                        HTempo(T, HP).NH = Nothing
                        HTempo(T, HP).x1 = 0
                        HTempo(T, HP).y1 = 0
                    End If
                    If T > MaxHTempo Then
                        HTempo(T, HP).NH = Nothing
                        HTempo(T, HP).x1 = 0
                        HTempo(T, HP).y1 = 0
                    End If
                Next HP
            Next T
        End If
        ' When the flag is not True, the table stays exactly as computed.
        If FlagCalculTableOk = True Then
            TrimTEMPORAIRES()
        End If
    End Sub

    'Procédures de traitement de la Table Heures Babyloniques en cas de sommet du style dans le dièdre NORD-Sud.
    Private Sub HeuresBabyloniquesHEMINORD()

        ' Builds twenty-five Babylonian lines, HB = 0 to 24, spaced 15 degrees apart from Az1.
        ' Each line keeps a start, an end and a label at their midpoint. Separate rejection rules
        ' apply for negative and for positive Déclinaison.
        Dim Az1, Az2 As Double
        Dim Lat As Double = RécupLat
        Dim TanPH As Double = Tan(Lat)
        Dim HauteurSoleil As Double
        Dim H = -Epsilon * JP_GR
        ' Rows 0 to 25 and columns 0 to 2, with the same column roles as the temporary-hour table.
        ReDim HBabylo(25, 2)

        Dim PasAzHBabylo As Double

        Dim MaxHBabylo As Integer
        Dim Ref1 As Double
        Dim Ref2 As Double


        For HB = 0 To 24
            Dim FlagLim As Boolean = False
            For HP = 0 To 188

                HauteurSoleil = (H + (0.25 * JP_DDR) * HP)    'Calcul évolution hauteur du Soleil sur 24 h par pas de 15 minutes
                If HP = 188 Then
                    HauteurSoleil = Epsilon * JP_GR
                End If
                CosAnho = TanPH * Tan(HauteurSoleil)        'Calcul angle zénithal du Soleil

                Az1 = Acos(CosAnho) * JP_RDD    'Limite horizon levant
                Az2 = 360 - (Acos(CosAnho) * JP_RDD)    'Limite horizon couchant

                PasAzHBabylo = 15
                ' With Az1 = 60 and Az2 = 300 this gives 240 / 15 = 16, so rows 17 to 24 are
                ' refused a start and stop their sweep.
                MaxHBabylo = CInt(Fix((Az2 - Az1) / PasAzHBabylo))    'Calcul nombre itération max (arrêt de la boucle de recherche des publications des limites horaires)

                ' Because Az2 = 360 − Az1, this midpoint is always 180 degrees.
                Ref1 = (((Az1 + Az2) / 2) * JP_DDR)
                ' Example: HB = 4 with Az1 = 60 gives 60 + 60 = 120 degrees.
                Ref2 = ((Az1 * JP_DDR + (PasAzHBabylo * HB * JP_DDR)))

                CotAnHo = 1 / Tan(Ref1)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)      'Calcul angle horizontal pour chaque itération
                ' Ref1 now holds the horizontal angle of the middle azimuth. It serves as the
                ' reference for the Atab comparisons below.
                Ref1 = Atan(TanAtab)

                CotAnHo = (1 / Tan(Ref2))
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Atan(TanAtab)

                ' Origine is not assigned in this method, so the value left in the shared field by
                ' earlier code shifts the bearing. With Origine at 0 the bearing is simply −Atab.
                Gisement = (Origine - Atab * JP_RDD) * JP_DDR
Recalc13:       Dim Diff As Double = AtSst - Atab
                Dim x1 = Sst * Sin(Diff)
                Dim y1 = Sst * Cos(Diff)
                Dim Rayon = Sqrt((x1 ^ 2) + Sd ^ 2)
                Dim Beta = Abs(Atan(Rayon / y1))

                ' Unlike the temporary-hour case there is no upper bound, so any gap of π/2 or
                ' more swaps Beta for its supplement.
                If Abs(RécupPosStyle * JP_DDR - Gisement) >= Pi / 2 Then
                    Beta = Pi - Beta
                End If
                ' The altitude is added here, whereas the other two methods subtract it.
                Dim LAlpha = Beta + HauteurSoleil

                Dim Distance = (Rayon * Tan(LAlpha)) + y1
                Dim Dess = Distance * Cos(Gisement)
                ' A Déclinaison of exactly 0 meets both conditions. Both blocks then run in turn
                ' within one step, and the second sees FlagLim as the first left it.
                If Déclinaison <= 0 Then
                    If FlagLim = False Then
                        If Dess < ySd + 0.000001 Then
                            HBabylo(HB, 0).NH = HB
                            HBabylo(HB, 0).x1 = Distance * Sin(Gisement)
                            HBabylo(HB, 0).y1 = Distance * Cos(Gisement)
                            FlagLim = True
                        End If

                        If Distance > LimRDec Then
                            HBabylo(HB, 0).NH = Nothing
                            HBabylo(HB, 0).x1 = 0
                            HBabylo(HB, 0).y1 = 0
                            FlagLim = False
                        End If

                        If (Distance + y1) < 0 Then
                            HBabylo(HB, 0).NH = Nothing
                            HBabylo(HB, 0).x1 = 0
                            HBabylo(HB, 0).y1 = 0
                            FlagLim = False
                        End If

                        ' Above 56 degrees of latitude, every line except HB = 0 whose angle
                        ' exceeds the middle reference is refused a start.
                        If HB <> 0 And Lat > 56 * JP_DDR Then
                            If Atab > Ref1 Then
                                HBabylo(HB, 0).NH = Nothing
                                HBabylo(HB, 0).x1 = 0
                                HBabylo(HB, 0).y1 = 0
                                FlagLim = False
                            End If
                        End If

                        ' Lines past HB = 6 whose bearing is beyond π and whose angle is under the
                        ' reference are refused a start.
                        If HB > 6 Then
                            If Gisement > Pi Then
                                If Atab < Ref1 Then
                                    HBabylo(HB, 0).NH = Nothing
                                    HBabylo(HB, 0).x1 = 0
                                    HBabylo(HB, 0).y1 = 0
                                    FlagLim = False
                                End If
                            End If
                        End If

                        If HB > MaxHBabylo Then                 'Si l'indice de publication dépasse le nombre de zones du quart concerné...
                            HBabylo(HB, 0).NH = Nothing
                            HBabylo(HB, 0).x1 = 0
                            HBabylo(HB, 0).y1 = 0
                            FlagLim = False
                        End If       'Les coordonnées Xn=Yn=0

                    End If

                    If FlagLim = True Then
                        If HB > MaxHBabylo Then                                  'Si l'indice de publication dépasse le nombre de zones du quart concerné...
                            Exit For                                            'Pan ! On arrête là
                        End If
                        If Distance > LimRDec Then
                            Exit For
                        End If
                        If Distance < 0 Then
                            Exit For
                        End If

                        If Dess < ySd + 0.000001 Then
                            HBabylo(HB, 1).NH = HB
                            HBabylo(HB, 1).x2 = Distance * Sin(Gisement)
                            HBabylo(HB, 1).y2 = Distance * Cos(Gisement)
                            ' The label sits halfway between start and end. For example, x1 = 2
                            ' and x2 = 6 give Nx = 2 + 4 / 2 = 4.
                            HBabylo(HB, 0).Nx = HBabylo(HB, 0).x1 + (HBabylo(HB, 1).x2 - HBabylo(HB, 0).x1) / 2
                            HBabylo(HB, 0).Ny = HBabylo(HB, 0).y1 + (HBabylo(HB, 1).y2 - HBabylo(HB, 0).y1) / 2
                        End If
                    End If
                End If

                If Déclinaison >= 0 Then
                    If FlagLim = False Then
                        If Dess < ySd + 0.000001 Then
                            HBabylo(HB, 0).NH = HB
                            HBabylo(HB, 0).x1 = Distance * Sin(Gisement)
                            HBabylo(HB, 0).y1 = Distance * Cos(Gisement)
                            FlagLim = True
                        End If

                        If Distance > LimRDec Then
                            HBabylo(HB, 0).NH = Nothing
                            HBabylo(HB, 0).x1 = 0
                            HBabylo(HB, 0).y1 = 0
                            FlagLim = False
                        End If

                        If (Distance + y1) < 0 Then
                            HBabylo(HB, 0).NH = Nothing
                            HBabylo(HB, 0).x1 = 0
                            HBabylo(HB, 0).y1 = 0
                            FlagLim = False
                        End If

                        ' At or below 56 degrees, early lines (HB < 6) on the near side of π whose
                        ' angle is under the reference are refused.
                        If Atab < Ref1 And Lat * JP_RDD <= 56 Then
                            If Gisement < Pi And HB < 6 Then
                                HBabylo(HB, 0).NH = Nothing
                                HBabylo(HB, 0).x1 = 0
                                HBabylo(HB, 0).y1 = 0
                                FlagLim = False
                            End If
                        End If
                        'Suppression des coordonnées des tempos qui ne sont pas dans la limite de rotation du style
                        If HB > 6 Then
                            If Gisement > Pi Then
                                HBabylo(HB, 0).NH = Nothing
                                HBabylo(HB, 0).x1 = 0
                                HBabylo(HB, 0).y1 = 0
                                FlagLim = False
                            End If
                        End If

                        If HB > MaxHBabylo Then     'Si l'indice de publication dépasse le nombre de zones du quart concerné...
                            HBabylo(HB, 0).NH = Nothing
                            HBabylo(HB, 0).x1 = 0
                            HBabylo(HB, 0).y1 = 0
                            FlagLim = False
                        End If   'Les coordonnées Xn=Yn=0

                    End If


                    If FlagLim = True Then

                        If HB > MaxHBabylo Then                                  'Si l'indice de publication dépasse le nombre de zones du quart concerné...
                            Exit For                                            'Pan ! On arrête là
                        End If

                        If Distance > LimRDec Then
                            Exit For
                        End If

                        If Distance < 0 Then
                            Exit For
                        End If

                        If Dess < ySd + 0.000001 Then
                            HBabylo(HB, 1).NH = HB
                            HBabylo(HB, 1).x2 = Distance * Sin(Gisement)
                            HBabylo(HB, 1).y2 = Distance * Cos(Gisement)
                            HBabylo(HB, 0).Nx = HBabylo(HB, 0).x1 + (HBabylo(HB, 1).x2 - HBabylo(HB, 0).x1) / 2
                            HBabylo(HB, 0).Ny = HBabylo(HB, 0).y1 + (HBabylo(HB, 1).y2 - HBabylo(HB, 0).y1) / 2
                        End If
                        ' For HB < 6, a line whose start x is left of its end x is wiped from both
                        ' columns.
                        If HB < 6 Then
                            If HBabylo(HB, 0).x1 < HBabylo(HB, 1).x2 Then
                                HBabylo(HB, 0).NH = Nothing
                                HBabylo(HB, 0).x1 = 0
                                HBabylo(HB, 0).y1 = 0
                                HBabylo(HB, 1).NH = Nothing
                                HBabylo(HB, 1).x2 = 0
                                HBabylo(HB, 1).y2 = 0
                            End If
                        End If

                        ' Below this latitude only the labels of row 0 are blanked. Its
                        ' coordinates are kept.
                        If Lat < 4.84813681109535E-06 Then
                            HBabylo(0, 0).NH = Nothing
                            HBabylo(0, 1).NH = Nothing
                        End If
                    End If
                End If
            Next HP
        Next HB

        ' Clears lines that start above ySd and lines whose start and end coincide.
        For T = 0 To 24
            If HBabylo(T, 0).y1 > ySd + 0.000001 Then
                HBabylo(T, 0).NH = Nothing
                HBabylo(T, 0).x1 = 0
                HBabylo(T, 0).y1 = 0
                HBabylo(T, 1).NH = Nothing
                HBabylo(T, 1).x2 = 0
                HBabylo(T, 1).y2 = 0
            End If
            If HBabylo(T, 0).x1 = HBabylo(T, 1).x2 And
                       HBabylo(T, 0).y1 = HBabylo(T, 1).y2 Then
                HBabylo(T, 0).NH = Nothing
                HBabylo(T, 0).x1 = 0
                HBabylo(T, 0).y1 = 0
                HBabylo(T, 1).NH = Nothing
                HBabylo(T, 1).x2 = 0
                HBabylo(T, 1).y2 = 0
            End If
        Next T

        If FlagCalculTableOk = True Then
            TrimBABYLONIQUES()
        End If
    End Sub

    'Procédures de traitement de la Table Heures Babyloniques en cas de sommet du style dans le dièdre NORD-Est.
    Private Sub HeuresBabyloniquesHEMINORDEST()

        ' Same sweep as the Babylonian method above, with these differences: Origine is reset, the
        ' quadrant is chosen without a 2π case, altitude is subtracted, and the line count is
        ' capped by the span from LGminRad to LGmaxRad.
        Dim Az1, Az2 As Double
        Dim Lat As Double = RécupLat
        Dim TanPH As Double = Tan(Lat)
        Dim H = -Epsilon * JP_GR

        Origine = 0
        ReDim HBabylo(25, 2)

        Dim PasAzHBabylo As Double
        Dim AzHBabylo As Double

        For Hb = 0 To 24
            Dim FlagLim As Boolean = False
            For HP = 0 To 188

                Dim HauteurSoleil As Double = H + (0.25 * JP_DDR) * HP    'Calcul évolution hauteur du Soleil sur 24 h par pas de 15 minutes
                If HP = 188 Then
                    HauteurSoleil = Epsilon * JP_GR
                End If
                CosAnho = TanPH * Tan(HauteurSoleil)        'Calcul angle zénithal du Soleil

                Az1 = Acos(CosAnho) * JP_RDD    'Limite horizon levant
                Az2 = 360 - (Acos(CosAnho) * JP_RDD)    'Limite horizon couchant
                PasAzHBabylo = 15
                ' Example: a span of 90 degrees gives 90 / 15 = 6, so only HB = 0 to 6 survive.
                Dim MaxHBabylo = CInt(Fix((LGmaxRad - LGminRad) * JP_RDD / PasAzHBabylo))    'Calcul nombre itération max (arrêt de la boucle de recherche des publications des limites horaires)

                AzHBabylo = (Az1 * JP_DDR + (PasAzHBabylo * Hb * JP_DDR))

                CotAnHo = 1 / Tan(AzHBabylo)                'Calcul cotangente de l'angle horaire
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)      'Calcul angle horizontal pour chaque itération
                Atab = Atan(TanAtab)                'Calcul Azimut limite tempo (gisement)

                ' With no 2π case, Gisement always falls in [0, 3π/2). A negative Atab beyond π
                ' still takes Origine = π.
                If Atab >= 0 Then 'Gisement dans le turn sud
                    Origine = 0
                End If
                If Atab < 0 Then 'Gisement dans le dièdre sud
                    Origine = Pi
                End If
                If AzHBabylo > Pi And Atab > 0 Then
                    Origine = Pi
                End If

                Gisement = Origine + Atab
                ' A negative Atab is shifted by π whichever side it is on. The bound below π/2
                ' stops a value that was just shifted from being shifted again.
                If Atab < 0 Then
                    Atab = Atab + Pi
                End If

                If AzHBabylo > Pi And Atab > 0 And Atab < Pi / 2 Then
                    Atab = Atab + Pi
                End If

Recalc:         Dim Diff As Double = AtSst - Atab
                Dim x1 = Sst * Sin(Diff)
                Dim y1 = Sst * Cos(Diff)
                Dim Rayon = Sqrt((x1 ^ 2) + Sd ^ 2)

                Dim Beta = Abs(Atan(Rayon / y1))
                If Abs(RécupPosStyle * JP_DDR - Gisement) >= Pi / 2 Then
                    Beta = Pi - Beta
                End If

                Dim LAlpha = Beta - HauteurSoleil

                Dim Distance = (Rayon * Tan(LAlpha)) + y1
                Dim Dess = Distance * Cos(Gisement)

                If FlagLim = False Then
                    If Dess < ySd + 0.000001 Then
                        HBabylo(Hb, 0).NH = Hb
                        HBabylo(Hb, 0).x1 = Distance * Sin(Gisement)
                        HBabylo(Hb, 0).y1 = Distance * Cos(Gisement)
                        FlagLim = True
                    End If

                    If Distance > LimRDec Then
                        HBabylo(Hb, 0).NH = Nothing
                        HBabylo(Hb, 0).x1 = 0
                        HBabylo(Hb, 0).y1 = 0
                        FlagLim = False
                    End If
                End If

                ' These two tests sit outside the FlagLim check. They can cancel a start already
                ' recorded and reopen the search at a later step.
                If (Distance + y1) < 0 Then
                    HBabylo(Hb, 0).NH = Nothing
                    HBabylo(Hb, 0).x1 = 0
                    HBabylo(Hb, 0).y1 = 0
                    FlagLim = False
                End If

                If Hb > MaxHBabylo Then
                    HBabylo(Hb, 0).NH = Nothing
                    HBabylo(Hb, 0).x1 = 0
                    HBabylo(Hb, 0).y1 = 0
                    FlagLim = False
                End If

                ' There is no distance exit here. The end point keeps moving while Dess stays
                ' under ySd, until the last step.
                If FlagLim = True Then
                    If Hb > MaxHBabylo Then                                  'Si l'indice de publication dépasse le nombre de zones du quart concerné...
                        Exit For                                            'Pan ! On arrête là
                    End If
                    If Dess < ySd + 0.000001 Then
                        HBabylo(Hb, 1).NH = Hb
                        HBabylo(Hb, 1).x2 = Distance * Sin(Gisement)
                        HBabylo(Hb, 1).y2 = Distance * Cos(Gisement)
                        HBabylo(Hb, 0).Nx = HBabylo(Hb, 0).x1 + (HBabylo(Hb, 1).x2 - HBabylo(Hb, 0).x1) / 2
                        HBabylo(Hb, 0).Ny = HBabylo(Hb, 0).y1 + (HBabylo(Hb, 1).y2 - HBabylo(Hb, 0).y1) / 2
                    End If
                End If
            Next HP
        Next Hb

        ' Lines whose start and end coincide are cleared.
        For T = 0 To 24
            If HBabylo(T, 0).x1 = HBabylo(T, 1).x2 And
                   HBabylo(T, 0).y1 = HBabylo(T, 1).y2 Then

                HBabylo(T, 0).NH = Nothing
                HBabylo(T, 0).x1 = 0
                HBabylo(T, 0).y1 = 0
                HBabylo(T, 1).NH = Nothing
                HBabylo(T, 1).x2 = 0
                HBabylo(T, 1).y2 = 0
            End If

            ' Column 0's y2 is never assigned in this method, so after the ReDim it is zero. Any
            ' row whose start y1 is zero, including every cancelled start, is cleared in both
            ' columns.
            If HBabylo(T, 0).y1 = 0 And HBabylo(T, 0).y2 = 0 Then

                HBabylo(T, 0).NH = Nothing
                HBabylo(T, 0).x1 = 0
                HBabylo(T, 0).y1 = 0
                HBabylo(T, 1).NH = Nothing
                HBabylo(T, 1).x2 = 0
                HBabylo(T, 1).y2 = 0
            End If

        Next T

        ' The Babylonian table is trimmed only when the flag is True.
        If FlagCalculTableOk = True Then
            TrimBABYLONIQUES()
        End If
    End Sub

#End Region

End Class
