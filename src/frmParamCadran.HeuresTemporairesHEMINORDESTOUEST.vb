' Computes the temporary-hour lines for northern latitudes in two mirrored variants, EST and
' OUEST, and writes their plotted coordinates into the shared HTempo array. Each routine sweeps a
' value from -Epsilon*PI/200 to +Epsilon*PI/200 in quarter-degree steps. At each step it turns
' every division line J = 0..12 into a bearing (Gisement) and a radius (ValR), stored as x =
' ValR*Sin(Gisement) and y = ValR*Cos(Gisement). At or below 58° latitude only a start and an end
' point per line are kept; above 58° every sweep step gets its own slot, forming a polyline. Both
' read form fields set elsewhere (CosLat, SinDec, Sst, AtSst, Sd, ySd, LimRDec, LGminRad,
' LGmaxRad), write Origine, Gisement and Atab as scratch, and call TrimTEMPORAIRES at the end only
' when FlagCalculTableOk is True.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills HTempo for the EST variant, with bearings built from an origin of 0. The cleanup keeps
    ''' the lines counted from J = 0 and clears those above LimHoraire.
    ''' </summary>
    Private Sub HeuresTemporairesHEMINORDEST()

        Dim AngA1, Hori As Double
        Dim Lat, Tan_Lat, EpsRad, Pas, AngHor As Double
        Dim AnHoRad, Theta1, Aa, SinAa, Ha, CosHa, r1, alpha, ValR, Hauteur As Double
        Dim pointrempli As Boolean
        Dim I, J, LimHoraire As Integer

        ' Lat is in radians; it is converted to degrees only for the 58° test, and its tangent is
        ' reused by every sweep step.
        Lat = RécupLat
        Tan_Lat = Tan(Lat)
        ' The sweep starts at minus Epsilon scaled by PI/200 and climbs in steps of PI/720 rad,
        ' that is 0.25°.
        EpsRad = -Epsilon * (PI / 200)

        ' Origine is a form field shared with the OUEST routine, so it is reset here; the sign
        ' tests below overwrite it on every step.
        Origine = 0

        If Lat * (180 / PI) <= 58 Then  ' * Programme "HEMINORD" pour les latitudes nord inférieures à 58 * 


            ' ReDim discards any earlier content, so every slot starts at zero. With bounds 0..13
            ' by 0..2, this branch uses only columns 0 and 1 and rows 0..12.
            ReDim HTempo(13, 2)
            For J = 0 To 12
                ' pointrempli records whether line J already has an accepted start point; it
                ' decides whether later steps move the end point instead.
                pointrempli = False

                ' 188 steps of 0.25° would reach -Epsilon*PI/200 + 47°, so index 188 is pinned to
                ' +Epsilon*PI/200 and the sweep ends exactly there.
                For I = 0 To 188 Step 1
                    AnHoRad = EpsRad + (PI / 720) * I
                    If I = 188 Then AnHoRad = Epsilon * (PI / 200)

                    ' Math.Acos returns NaN when the magnitude of CosAnho exceeds 1, and NaN would
                    ' then flow into every value computed below.
                    CosAnho = Tan_Lat * Tan(AnHoRad)
                    Hori = Acos(CosAnho) * (180 / PI)
                    AngA1 = 360 - Acos(CosAnho) * (180 / PI)
                    'Hori et AngA1 les angles horaires sur l'horizon de chaque côté du méridien
                    Pas = Abs(AngA1 - Hori) / 12            'HORIzon CORRIGE horaire
                    ' The span between the two horizon angles is split into 12 equal parts. For
                    ' example, CosAnho = 0 gives Hori = 90°, AngA1 = 270° and Pas = 15°, so J =
                    ' 0..12 run from 90° to 270° in 15° steps.
                    AngHor = Hori * (PI / 180) + Pas * J * (PI / 180)
                    ' AngHor near 0 or PI makes Tan nearly 0 and CotAnHo very large, which drives
                    ' TanAtab toward 0.
                    CotAnHo = 1 / Tan(AngHor)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    LimHoraire = CInt(Fix((LGmaxRad - LGminRad) * (180 / PI) / Pas))
                    Atab = Atan(TanAtab)
                    ' Origine picks the half-turn added to the principal Atan value: 0 when Atab ≥
                    ' 0, PI when Atab < 0, and also PI past PI with Atab > 0. This lets Gisement
                    ' reach the full circle.
                    If Atab >= 0 Then Origine = 0
                    If Atab < 0 Then Origine = PI
                    If AngHor > PI And Atab > 0 Then Origine = PI
                    Gisement = Origine + Atab
                    ' After Gisement is fixed, Atab is re-expressed separately for Theta1.
                    ' Negative values shift by PI, and past PI a value in (0, PI/2) also shifts by
                    ' PI.
                    If Atab < 0 Then Atab = Atab + PI          ' Rapportage de la valeur Atab supérieure à 90°
                    If AngHor > PI And Atab > 0 And Atab < PI / 2 Then Atab = Atab + PI

                    ' Sst and AtSst act as a polar length and angle; Ha and CosHa are its
                    ' components across and along the direction Atab.
                    Theta1 = AtSst - Atab
                    Ha = Sst * Sin(Theta1)

                    CosHa = Sst * Cos(Theta1)

                    r1 = Sqrt(Abs(Ha) ^ 2 + Sd ^ 2)
                    ' SinAa is used as a tangent. When CosHa is 0, the Double division gives
                    ' Infinity and Atan returns PI/2, so no exception is raised.
                    SinAa = r1 / CosHa
                    Aa = Abs(Atan(SinAa))
                    ' When the style position, given in degrees, is a quarter turn or more away
                    ' from Gisement, the angle is replaced by its supplement PI - Aa.
                    If Abs(RécupPosStyle * (PI / 180) - Gisement) >= PI / 2 Then Aa = PI - Aa
                    alpha = Aa - AnHoRad
                    ValR = r1 * Tan(alpha) + CosHa
                    ' Hauteur equals the y coordinate stored below, so the ySd tests compare the
                    ' point's height against ySd with a 1e-6 tolerance.
                    Hauteur = ValR * Cos(Gisement)

                    ' A step below ySd becomes the start, but on the same step a radius beyond
                    ' LimRDec, or ValR + CosHa < 0, clears slot (J,0) and the search goes on.
                    If pointrempli = False Then
                        If Hauteur < ySd + 0.000001 Then
                            HTempo(J, 0).NH = J
                            HTempo(J, 0).x1 = ValR * Sin(Gisement)
                            HTempo(J, 0).y1 = ValR * Cos(Gisement)
                            pointrempli = True
                        End If

                        If ValR > LimRDec Then
                            HTempo(J, 0).NH = Nothing
                            HTempo(J, 0).x1 = 0
                            HTempo(J, 0).y1 = 0
                            pointrempli = False
                        End If

                        If ValR + CosHa < 0 Then
                            HTempo(J, 0).NH = Nothing
                            HTempo(J, 0).x1 = 0
                            HTempo(J, 0).y1 = 0
                            pointrempli = False
                        End If

                    End If

                    ' This block also runs on the step that just set the start, so (J,1) first
                    ' equals (J,0). Later steps move the end point while the height stays under
                    ' ySd, and line J stops at the first radius above LimRDec or below 0.
                    If pointrempli = True Then
                        If ValR > LimRDec Then Exit For
                        If ValR < 0 Then Exit For
                        If Hauteur < ySd + 0.000001 Then
                            HTempo(J, 1).NH = J
                            HTempo(J, 1).x2 = ValR * Sin(Gisement)
                            HTempo(J, 1).y2 = ValR * Cos(Gisement)
                            HTempo(J, 1).Nx = HTempo(J, 1).x2
                            HTempo(J, 1).Ny = HTempo(J, 1).y2
                        End If

                    End If

                Next

            Next
            ' A line is cleared whole when its start lies above ySd, when its start equals its
            ' end, or when J exceeds LimHoraire.
            For J = 0 To 12
                If HTempo(J, 0).y1 > ySd + 0.000001 Then
                    HTempo(J, 0).NH = Nothing
                    HTempo(J, 0).x1 = 0
                    HTempo(J, 0).y1 = 0
                    HTempo(J, 1).NH = Nothing
                    HTempo(J, 1).x2 = 0
                    HTempo(J, 1).y2 = 0

                End If

                ' A line that never got a start keeps zeros in both slots, so this equality test
                ' removes it along with single-point lines.
                If HTempo(J, 0).x1 = HTempo(J, 1).x2 And HTempo(J, 0).y1 = HTempo(J, 1).y2 Then
                    HTempo(J, 0).NH = Nothing
                    HTempo(J, 0).x1 = 0
                    HTempo(J, 0).y1 = 0
                    HTempo(J, 1).NH = Nothing
                    HTempo(J, 1).x2 = 0
                    HTempo(J, 1).y2 = 0

                End If
                If J > LimHoraire Then
                    HTempo(J, 0).NH = Nothing
                    HTempo(J, 0).x1 = 0
                    HTempo(J, 0).y1 = 0
                    HTempo(J, 1).NH = Nothing
                    HTempo(J, 1).x2 = 0
                    HTempo(J, 1).y2 = 0

                End If


            Next
        End If

        If Lat * (180 / PI) > 58 Then  ' * Programme "HEMINORD" pour les latitudes nord supérieures à 58 * 
            ' Bounds are 0..13 by 0..189, and the loops fill columns 0..188.
            ReDim HTempo(13, 189)
            For J = 0 To 12
                pointrempli = False

                For I = 0 To 188 Step 1
                    AnHoRad = EpsRad + (PI / 720) * I
                    If I = 188 Then AnHoRad = Epsilon * (PI / 200)

                    CosAnho = Tan_Lat * Tan(AnHoRad)
                    Hori = Acos(CosAnho) * (180 / PI)
                    AngA1 = 360 - Acos(CosAnho) * (180 / PI)
                    'Hori et AngA1 les angles horaires sur l'horizon de chaque côté du méridien
                    Pas = Abs(AngA1 - Hori) / 12            'HORIzon CORRIGE horaire
                    AngHor = Hori * (PI / 180) + Pas * J * (PI / 180)
                    CotAnHo = 1 / Tan(AngHor)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    LimHoraire = CInt(Fix((LGmaxRad - LGminRad) * (180 / PI) / Pas))
                    Atab = Atan(TanAtab)
                    If Atab >= 0 Then Origine = 0
                    If Atab < 0 Then Origine = PI
                    If AngHor > PI And Atab > 0 Then Origine = PI
                    Gisement = Origine + Atab
                    If Atab < 0 Then Atab = Atab + PI          ' Rapportage de la valeur Atab supérieure à 90°
                    If AngHor > PI And Atab > 0 And Atab < PI / 2 Then Atab = Atab + PI

                    Theta1 = AtSst - Atab
                    Ha = Sst * Sin(Theta1)

                    CosHa = Sst * Cos(Theta1)

                    r1 = Sqrt(Abs(Ha) ^ 2 + Sd ^ 2)
                    SinAa = r1 / CosHa
                    Aa = Abs(Atan(SinAa))
                    If Abs(RécupPosStyle * (PI / 180) - Gisement) >= PI / 2 Then Aa = PI - Aa
                    alpha = Aa - AnHoRad
                    ValR = r1 * Tan(alpha) + CosHa
                    Hauteur = ValR * Cos(Gisement)

                    ' Before the first accepted point, a step is stored only if it is at or below
                    ' ySd, within LimRDec, and has ValR + CosHa ≥ 0; otherwise its slot is zeroed.
                    ' The first stored step sets pointrempli.
                    If pointrempli = False Then

                        If Hauteur > ySd + 0.000001 Then
                            HTempo(J, I).NH = Nothing
                            HTempo(J, I).x1 = 0
                            HTempo(J, I).y1 = 0
                        ElseIf ValR > LimRDec Then
                            HTempo(J, I).NH = Nothing
                            HTempo(J, I).x1 = 0
                            HTempo(J, I).y1 = 0
                        ElseIf ValR + CosHa < 0 Then
                            HTempo(J, I).NH = Nothing
                            HTempo(J, I).x1 = 0
                            HTempo(J, I).y1 = 0
                        Else
                            HTempo(J, I).NH = J
                            HTempo(J, I).x1 = ValR * Sin(Gisement)
                            HTempo(J, I).y1 = ValR * Cos(Gisement)
                            HTempo(J, I).Nx = HTempo(J, I).x1
                            HTempo(J, I).Ny = HTempo(J, I).y1
                            If pointrempli = False Then pointrempli = True
                        End If

                    End If

                    ' Once started, every remaining step is stored without range tests, and Nx and
                    ' Ny are zeroed. Because this also runs on the accepting step, only slot 188
                    ' can end with non-zero Nx and Ny.
                    If pointrempli = True Then
                        HTempo(J, I).NH = J
                        HTempo(J, I).x1 = ValR * Sin(Gisement)
                        HTempo(J, I).y1 = ValR * Cos(Gisement)
                        HTempo(J, I).Nx = 0
                        HTempo(J, I).Ny = 0

                        If I = 188 Then        ' le saut d'angle horaire de 12 heures est indispensable pour tracer la plus 
                            ' longue heure temporaire du 21 juin et alors la nouvelle structure 
                            ' avec (System.Math.Abs(0 - I) = 188
                            ' [i,j].NH =0 provoquerait un traçage 
                            ' a 189 au lieu de 188 points, ce qui provoquerait un décalage ou un bug
                            HTempo(J, 188).Nx = ValR * Sin(Gisement)
                            HTempo(J, 188).Ny = ValR * Cos(Gisement)
                        End If

                    End If

                Next

            Next

            ' Each point above ySd is zeroed on its own, while lines above LimHoraire are zeroed
            ' at every point.
            For J = 0 To 12

                For I = 0 To 188
                    If HTempo(J, I).y1 > ySd + 0.000001 Then
                        HTempo(J, I).NH = Nothing
                        HTempo(J, I).x1 = 0
                        HTempo(J, I).y1 = 0
                    End If
                    If J > LimHoraire Then
                        HTempo(J, I).NH = Nothing
                        HTempo(J, I).x1 = 0
                        HTempo(J, I).y1 = 0
                    End If

                Next I
            Next J
        End If

        ' TrimTEMPORAIRES runs only when FlagCalculTableOk is True, after HTempo is fully built
        ' and cleaned.
        If FlagCalculTableOk = True Then
            Call TrimTEMPORAIRES()
        End If

    End Sub

    ''' <summary>
    ''' Fills HTempo for the OUEST variant with the same sweep and storage layouts. Bearings start
    ''' from an origin of PI, and the cleanup keeps the lines counted from J = 12.
    ''' </summary>
    Private Sub HeuresTemporairesHEMINORDOUEST()

        Dim AngA1, Hori As Double
        Dim Lat, Tan_Lat, EpsRad, Pas, AngHor As Double
        Dim AnHoRad, Theta1, Aa, SinAa, Ha, CosHa, r1, alpha, ValR, Hauteur As Double
        Dim pointrempli As Boolean
        Dim I, J, LimHoraire As Integer

        Lat = RécupLat
        Tan_Lat = Tan(Lat)
        EpsRad = -Epsilon * (PI / 200)

        ' Here the starting origin is PI, which the sign tests below then refine on each step.
        Origine = PI

        'FORMULES *******************************************************
        If Lat * (180 / PI) <= 58 Then ' * Programme "HEMINORD" pour les latitudes nord inférieures à 58 * 

            ReDim HTempo(13, 2)

            For J = 0 To 12
                pointrempli = False
                For I = 0 To 188 Step 1
                    AnHoRad = EpsRad + (PI / 720) * I
                    If I = 188 Then AnHoRad = Epsilon * (PI / 200)

                    CosAnho = Tan_Lat * Tan(AnHoRad)
                    Hori = Acos(CosAnho) * (180 / PI)
                    AngA1 = 360 - Acos(CosAnho) * (180 / PI)
                    'Hori et AngA1 les angles horaires sur l'horizon de chaque côté du méridien
                    Pas = Abs(AngA1 - Hori) / 12 'HORIzon CORRIGE horaire
                    AngHor = Hori * (PI / 180) + Pas * J * (PI / 180)
                    ' For J = 6, AngHor = Hori + |180° - Hori|, which is 180° for any Hori that
                    ' Acos can return. For example, Hori = 70° and 6*Pas = 110° give 180°. The
                    ' 1e-5 rad nudge keeps Tan away from its rounding residue near 0 and puts
                    ' AngHor strictly past PI for the tests below.
                    If J = 6 Then AngHor = AngHor + 0.00001
                    CotAnHo = 1 / Tan(AngHor)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    LimHoraire = CInt(Fix((LGmaxRad - LGminRad) * (180 / PI) / Pas))
                    Atab = Atan(TanAtab)
                    ' * Origine du gisement des heures nord hémisphère
                    If AngHor < PI And Atab < 0 Then Origine = PI
                    ' With Atab in (-PI/2, PI/2), Origine is PI when Atab ≥ 0 or when Atab < 0
                    ' before PI, and 2*PI when Atab < 0 past PI. Gisement therefore falls within
                    ' (PI/2, 2*PI).
                    If AngHor > PI And Atab < 0 Then Origine = 2 * PI
                    If Atab >= 0 Then Origine = PI
                    Gisement = Origine + Atab
                    ' A positive Atab first becomes Atab - PI; then any negative value at or
                    ' before PI gets PI added back. For example, 0.3 before PI becomes -2.84 and
                    ' then 0.3 again, while past PI it stays -2.84.
                    If Atab > 0 Then Atab = -(PI - Atab)
                    If AngHor <= PI And Atab < 0 Then Atab = Atab + PI

                    ' Each step overwrites the form field LimiteHorizon, so only the last step's
                    ' value remains; it grows without bound as Cos(Atab) approaches 0.
                    LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))

                    Theta1 = AtSst - Atab
                    Ha = Sst * Sin(Theta1)

                    CosHa = Sst * Cos(Theta1)

                    r1 = Sqrt(Abs(Ha) ^ 2 + Sd ^ 2)
                    SinAa = r1 / CosHa
                    Aa = Abs(Atan(SinAa))
                    ' The supplement rule is the same as in the EST routine, but Gisement here
                    ' lies in (PI/2, 2*PI), which changes which style positions trigger it.
                    If Abs(RécupPosStyle * (PI / 180) - Gisement) >= PI / 2 Then Aa = PI - Aa
                    alpha = Aa - AnHoRad
                    ValR = r1 * Tan(alpha) + CosHa
                    Hauteur = ValR * Cos(Gisement)

                    ' The two-slot start and end rules match those in the EST routine: a start
                    ' below ySd can be undone on the same step by the LimRDec or ValR + CosHa
                    ' tests.
                    If pointrempli = False Then
                        If Hauteur < ySd + 0.000001 Then
                            HTempo(J, 0).NH = J
                            HTempo(J, 0).x1 = ValR * Sin(Gisement)
                            HTempo(J, 0).y1 = ValR * Cos(Gisement)
                            pointrempli = True
                        End If

                        If ValR > LimRDec Then
                            HTempo(J, 0).NH = Nothing
                            HTempo(J, 0).x1 = 0
                            HTempo(J, 0).y1 = 0
                            pointrempli = False
                        End If

                        If ValR + CosHa < 0 Then
                            HTempo(J, 0).NH = Nothing
                            HTempo(J, 0).x1 = 0
                            HTempo(J, 0).y1 = 0
                            pointrempli = False
                        End If

                    End If

                    If pointrempli = True Then
                        If ValR > LimRDec Then Exit For
                        If ValR < 0 Then Exit For
                        If Hauteur < ySd + 0.000001 Then
                            HTempo(J, 1).NH = J
                            HTempo(J, 1).x2 = ValR * Sin(Gisement)
                            HTempo(J, 1).y2 = ValR * Cos(Gisement)
                            HTempo(J, 1).Nx = HTempo(J, 1).x2
                            HTempo(J, 1).Ny = HTempo(J, 1).y2
                        End If

                    End If

                Next

            Next
            For J = 0 To 12
                If HTempo(J, 0).y1 > ySd + 0.000001 Then
                    HTempo(J, 0).NH = Nothing
                    HTempo(J, 0).x1 = 0
                    HTempo(J, 0).y1 = 0
                    HTempo(J, 1).NH = Nothing
                    HTempo(J, 1).x2 = 0
                    HTempo(J, 1).y2 = 0

                End If

                ' A line with no accepted start keeps zeros in both slots and is removed here,
                ' just like a single-point line.
                If HTempo(J, 0).x1 = HTempo(J, 1).x2 And HTempo(J, 0).y1 = HTempo(J, 1).y2 Then
                    HTempo(J, 0).NH = Nothing
                    HTempo(J, 0).x1 = 0
                    HTempo(J, 0).y1 = 0
                    HTempo(J, 1).NH = Nothing
                    HTempo(J, 1).x2 = 0
                    HTempo(J, 1).y2 = 0

                End If


                ' The mirror of the EST cleanup. For example, LimHoraire = 6 clears J = 0..5 and
                ' keeps 6..12, while LimHoraire ≥ 12 keeps every line.
                If J < 12 - LimHoraire Then
                    HTempo(J, 0).NH = Nothing
                    HTempo(J, 0).x1 = 0
                    HTempo(J, 0).y1 = 0
                    HTempo(J, 1).NH = Nothing
                    HTempo(J, 1).x2 = 0
                    HTempo(J, 1).y2 = 0

                End If


            Next
        End If


        If Lat * (180 / PI) > 58 Then  ' * Programme "HEMINORD" pour les latitudes nord supérieures à 58 * 
            ' The polyline layout matches the EST routine, with one slot per sweep step in columns
            ' 0..188.
            ReDim HTempo(13, 189)


            For J = 0 To 12
                pointrempli = False

                For I = 0 To 188 Step 1
                    AnHoRad = EpsRad + (PI / 720) * I
                    If I = 188 Then AnHoRad = Epsilon * (PI / 200)
                    CosAnho = Tan_Lat * Tan(AnHoRad)
                    Hori = Acos(CosAnho) * (180 / PI)
                    AngA1 = 360 - Acos(CosAnho) * (180 / PI)
                    'Hori et AngA1 les angles horaires sur l'horizon de chaque côté du méridien
                    Pas = Abs(AngA1 - Hori) / 12 'HORIzon CORRIGE horaire
                    AngHor = Hori * (PI / 180) + Pas * J * (PI / 180)
                    ' The J = 6 nudge is repeated here, because without it AngHor lands on PI for
                    ' the same reason as in the two-slot branch.
                    If J = 6 Then AngHor = AngHor + 0.00001
                    CotAnHo = 1 / Tan(AngHor)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    LimHoraire = CInt(Fix((LGmaxRad - LGminRad) * (180 / PI) / Pas))
                    Atab = Atan(TanAtab)
                    ' * Origine du gisement des heures nord hémisphère
                    If AngHor < PI And Atab < 0 Then Origine = PI
                    If AngHor > PI And Atab < 0 Then Origine = 2 * PI
                    If Atab >= 0 Then Origine = PI
                    Gisement = Origine + Atab
                    If Atab > 0 Then Atab = -(PI - Atab)
                    If AngHor <= PI And Atab < 0 Then Atab = Atab + PI

                    LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))

                    Theta1 = AtSst - Atab
                    Ha = Sst * Sin(Theta1)

                    CosHa = Sst * Cos(Theta1)

                    r1 = Sqrt(Abs(Ha) ^ 2 + Sd ^ 2)
                    SinAa = r1 / CosHa
                    Aa = Abs(Atan(SinAa))
                    If Abs(RécupPosStyle * (PI / 180) - Gisement) >= PI / 2 Then Aa = PI - Aa
                    alpha = Aa - AnHoRad
                    ValR = r1 * Tan(alpha) + CosHa
                    Hauteur = ValR * Cos(Gisement)

                    ' The acceptance tests and the later unconditional storage follow the EST
                    ' polyline rules, including non-zero Nx and Ny only at slot 188.
                    If pointrempli = False Then
                        If Hauteur > ySd + 0.000001 Then
                            HTempo(J, I).NH = Nothing
                            HTempo(J, I).x1 = 0
                            HTempo(J, I).y1 = 0
                        ElseIf ValR > LimRDec Then
                            HTempo(J, I).NH = Nothing
                            HTempo(J, I).x1 = 0
                            HTempo(J, I).y1 = 0
                        ElseIf ValR + CosHa < 0 Then
                            HTempo(J, I).NH = Nothing
                            HTempo(J, I).x1 = 0
                            HTempo(J, I).y1 = 0

                        Else
                            HTempo(J, I).NH = J
                            HTempo(J, I).x1 = ValR * Sin(Gisement)
                            HTempo(J, I).y1 = ValR * Cos(Gisement)
                            HTempo(J, I).Nx = HTempo(J, I).x1
                            HTempo(J, I).Ny = HTempo(J, I).y1
                            If pointrempli = False Then pointrempli = True

                        End If
                    End If

                    If pointrempli = True Then
                        HTempo(J, I).NH = J
                        HTempo(J, I).x1 = ValR * Sin(Gisement)
                        HTempo(J, I).y1 = ValR * Cos(Gisement)
                        HTempo(J, I).Nx = 0
                        HTempo(J, I).Ny = 0
                        If I = 188 Then        ' le saut d'angle horaire de 12 heures est indispensable pour tracer la plus 
                            ' longue heure temporaire du 21 juin et alors la nouvelle structure 
                            ' avec (System.Math.Abs(0 - I) = 188
                            ' [j,i].NH =0 provoquerait un traçage 
                            ' a 189 au lieu de 188 points, ce qui provoquerait un décalage ou un bug
                            HTempo(J, 188).Nx = ValR * Sin(Gisement)
                            HTempo(J, 188).Ny = ValR * Cos(Gisement)
                        End If

                    End If


                Next

            Next

            For J = 0 To 12

                For I = 0 To 188
                    If HTempo(J, I).y1 > ySd + 0.000001 Then
                        HTempo(J, I).NH = Nothing
                        HTempo(J, I).x1 = 0
                        HTempo(J, I).y1 = 0
                    End If

                    If J < 12 - LimHoraire Then
                        HTempo(J, I).NH = Nothing
                        HTempo(J, I).x1 = 0
                        HTempo(J, I).y1 = 0
                    End If
                Next I
            Next J


        End If

        ' The trimming step runs only when FlagCalculTableOk is True, after HTempo is fully built
        ' and cleaned.
        If FlagCalculTableOk = True Then
            Call TrimTEMPORAIRES()
        End If


    End Sub

End Class
