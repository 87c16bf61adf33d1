Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Math
Imports System.Drawing.Imaging

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    Private Sub HeuresBabyloniquesHEMISUDOUEST()
        'HEURES BABYLONIQUES pour les lieux de l'HEMISPHERE SUD à l'OUEST

        Dim Azh, Azb, NHoARAD, EpsiloND, RécupLatARAD, TanLat As Double 'résultats sur paillasse
        Dim EpsiloN, Z1 As Double
        Dim Trace As Boolean
        Dim NhoAABImax As Integer
        Dim INCRÉMHH, Deltaataab As Double
        Dim Sp, Sps, R1, B6, B5, R2 As Double
        Dim POSNH As Double
        Dim NumHeure, ncouche As Integer

        RécupLatARAD = RécupLat 'latitude ARAD du lieu
        TanLat = Tan(RécupLatARAD)

        ' The sweep starts at −Epsilon × π/200 rad, and the last layer is forced to +Epsilon ×
        ' π/200.
        EpsiloND = -Module1.Epsilon * JP_GR 'épsilon en radians

        ' POSNH mirrors the style position, so 30 gives 330. It is converted with π/180 before
        ' being compared with Gisement.
        POSNH = 360.0# - RécupPosStyle 'Position du style

        '-------------------------------------------
        'POINT DE DEPART DE NumHeure EST LE MIDI !!!
        Origine = JP_Pi 'le midi est pris comme référence
        '-------------------------------------------
        HBabylo = New NEWBabyloniques(25, 2) {}

        ' HBabylo has rows 0 to 25 and columns 0 to 2. Only rows 0 to 24 are written, with column
        ' 0 holding the start and label point and column 1 holding the end.
        For NumHeure = 0 To 24 'parcours des 25 heures (les 12 de la radiale cartésienne + 12 illico dessous)

            Trace = False 'trace des limites des heures au delà de la plage constellée géographique

            For ncouche = 0 To 188 'parcourt des cercles de déclinaison de l'écliptique

                ' Layer n lies n × 0.25° (π/720 rad) above EpsiloND, so layer 100 is EpsiloND +
                ' 25°.
                EpsiloN = EpsiloND + 0.0043633231299858195 * ncouche
                If ncouche = 188 Then EpsiloN = Module1.Epsilon * JP_GR  'POUR FORCER A 23,44 LE 189 ème PARALLELE CAR LE PAS ENTRAINE PARFOIS LE 23,26 !!!!
                ' If the absolute value of TanLat times tan(EpsiloN) exceeds 1, Acos returns NaN.
                ' Every comparison against NaN is false, so that layer neither starts, ends nor
                ' rejects a line, and Trace keeps its value.
                CosAnho = TanLat * Tan(EpsiloN)

                'Calcul de l'azimut des heures équaux NORMAL HEMISPHERE SUD HH
                Azh = ACos(CosAnho) * JP_RDD
                Azb = 360 - ACos(CosAnho) * JP_RDD
                ' Each hour line lies INCRÉMHH × NumHeure degrees past Azh. For example, Azh = 80°
                ' and NumHeure = 3 give 125°, or 2.18 rad.
                INCRÉMHH = 15
                NhoAABImax = CInt(Fix((LGmaxRad - LGminRad) * JP_RDD / INCRÉMHH))
                'Calcul des heures équaux en latitude
                NHoARAD = Azh * JP_DDR + INCRÉMHH * NumHeure * JP_DDR

                '***cotangente de l'angle horaire pour NHo
                CotAnho = 1 / Tan(NHoARAD)

                '***Calcul de la tangente de l'azimut du lever pour l'HEMISPHERE SUD HH
                TanAtab = CosLat / (CosDec * CotAnho + SinDec * SinLat)
                '***Calcul de l'azimut commun à tous les styles
                Atab = Atan(TanAtab)

                ' At 180° Tan(NHoARAD) is near zero, so CotAnho is huge and Atab is near zero with
                ' a sign that depends on rounding. The 0.0003 rad nudge makes Atab positive, so
                ' the Atab >= 0 test below sets Origine to 180°. The test is exact equality, so
                ' only a value equal to the literal takes this path.
                If NHoARAD = JP_Pi Then
                    Atab = Atab + 0.0003
                    Origine = JP_Pi ' 180°
                End If


                ' Atan returns only −π/2 to π/2, so Origine (π or 2π here) puts Gisement in the
                ' right half-turn. For example, Atab = −0.3 past 180° gives Gisement = 2π − 0.3 ≈
                ' 5.98.
                If NHoARAD < JP_Pi And Atab < 0 Then
                    Origine = JP_Pi ' 180°
                End If

                If NHoARAD > JP_Pi And Atab < 0 Then
                    Origine = jp_360 '360°
                End If
                If Atab >= 0 Then
                    Origine = JP_Pi ' 180°
                End If


                Gisement = Origine + Atab 'AZIMUT EQUATORIAL

                ' Once Gisement is fixed, Atab is re-expressed for the edge calculation. A
                ' positive Atab becomes Atab − π, then π is added back up to 180°, and again at
                ' exactly 180°. For example, Atab = 0.5 ends as 0.5 before 180° and as 0.5 − π
                ' after it.
                If Atab > 0 Then Atab = -(JP_Pi - Atab)
                If NHoARAD <= JP_Pi And Atab < 0 Then
                    Atab = Atab + JP_Pi
                End If
                If NHoARAD = JP_Pi Then
                    Atab = Atab + JP_Pi
                End If

                'L ARETE
                Deltaataab = AtSst - Atab
                ' Sp and Sps split Sst along and across Deltaataab, and R1 is the hypotenuse with
                ' Sd. For example, Sst = 10 and Deltaataab = 30° give Sp = 5 and Sps = 8.66, and
                ' with Sd = 12, R1 = 13.
                Sp = Sst * System.Math.Sin(Deltaataab)
                Sps = Sst * Cos(Deltaataab)
                R1 = System.Math.Sqrt(System.Math.Pow(System.Math.Abs(Sp), 2) + System.Math.Pow(Sd, 2))
                ' If Sps is zero, R1 / Sps is infinite and Atan gives π/2, unless R1 is zero too,
                ' which gives NaN.
                B6 = Abs(System.Math.Atan(R1 / Sps))
                ' Atan after Abs gives only 0 to π/2. When POSNH and Gisement are 90° or more
                ' apart, the obtuse angle π − B6 is used instead.
                If Abs(POSNH * JP_DDR - Gisement) >= JP_90 Then B6 = JP_Pi - B6
                B5 = B6 - EpsiloN 'angle à i
                ' R2 is the radius along Gisement, and a start with R2 below zero is rejected
                ' further down.
                R2 = R1 * Tan(B5) + Sps 'distance

                'Rectangulaire
                Z1 = R2 * System.Math.Cos(Gisement)

                ' The first layer whose Z1 is below ySd, within a 1e-6 tolerance, gives the start
                ' point of the hour.
                If Not Trace Then
                    'RECHERCHE LE DEBUT DES HEURES -> HBabylo(NH).NH = Heure Babylonique en cours
                    If Z1 < ySd + 0.000001 Then
                        HBabylo(NumHeure, 0).NH = NumHeure

                        ' x is the negated sine component and y equals Z1. Both are stored as
                        ' Single, so the later equality tests compare these rounded values.
                        HBabylo(NumHeure, 0).x1 = -CSng(R2 * System.Math.Sin(Gisement))
                        HBabylo(NumHeure, 0).y1 = CSng(R2 * Cos(Gisement))
                        Trace = True
                    End If
                    ' Each test from here down can erase a start recorded a few lines above in the
                    ' same layer and turn Trace off again. The search then goes on with the next
                    ' layer, so a start is kept only when it passes every one of these tests.
                    If NHoARAD < LGminRad Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If

                    If NHoARAD > LGmaxRad Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If
                    If R2 < 0 Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If
                    If R2 > LimRDec Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If
                    If R2 + Sps < 0 Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If

                End If

                ' The start block above runs in the same layer, so when Trace turns on there, this
                ' block records the end at the very same point. Later layers only move the end
                ' outward. An hour that never reaches a second qualifying layer keeps its start
                ' equal to its end, and the coincidence pass after the loops clears it.
                If Trace Then
                    If R2 > LimRDec Then
                        ' Once a line has started, the first layer beyond LimRDec ends the scan
                        ' for this hour, and the end keeps the last point recorded inside the
                        ' limit.
                        Exit For
                    End If

                    'RECHERCHE la FIN DES HEURES
                    If Z1 < ySd + 0.000001 Then
                        HBabylo(NumHeure, 1).NH = NumHeure
                        HBabylo(NumHeure, 1).x2 = -CSng(R2 * System.Math.Sin(Gisement))
                        HBabylo(NumHeure, 1).y2 = CSng(R2 * Cos(Gisement))

                        ' The label point Nx, Ny is the midpoint of start and end, recomputed
                        ' every time the end moves. For example, a start at (2, 1) and an end at
                        ' (6, 5) give (4, 3).
                        HBabylo(NumHeure, 0).Nx = CSng(HBabylo(NumHeure, 0).x1 + (HBabylo(NumHeure, 1).x2 - HBabylo(NumHeure, 0).x1) / 2)
                        HBabylo(NumHeure, 0).Ny = CSng(HBabylo(NumHeure, 0).y1 + (HBabylo(NumHeure, 1).y2 - HBabylo(NumHeure, 0).y1) / 2)
                    End If
                    ' For a latitude below 4.85e-6 rad, both NH markers of hour 0 are cleared on
                    ' every traced layer, while its coordinates are kept.
                    If RécupLatARAD < 0.00000484813681109535 Then 'pôle
                        HBabylo(0, 0).NH = Nothing
                        HBabylo(0, 1).NH = Nothing
                    End If

                End If 'trace
            Next ncouche
        Next NumHeure
        '################################################FIN PREMIERE PARTIE

        'MISE A NOTHING des heures dont la position est confondue avec la suivante
        For NumHeure = 0 To 24 'parcours des 25 heures (les 12 de la radiale cartésienne + 12 illico dessous)
            ' An equal start and end means the hour got only one point, and both ends are reset.
            ' Entries never written also compare equal here, which leaves them unchanged.
            If HBabylo(NumHeure, 0).x1 = HBabylo(NumHeure, 1).x2 And HBabylo(NumHeure, 0).y1 = HBabylo(NumHeure, 1).y2 Then
                HBabylo(NumHeure, 0).NH = Nothing
                HBabylo(NumHeure, 0).x1 = 0
                HBabylo(NumHeure, 0).y1 = 0
                HBabylo(NumHeure, 1).NH = Nothing
                HBabylo(NumHeure, 1).x2 = 0
                HBabylo(NumHeure, 1).y2 = 0
            End If
        Next NumHeure

        'Calcul TrimBABYLONIQUES
        If FlagCalculTableOk Then
            ' Trimming runs only when FlagCalculTableOk is set; otherwise HBabylo stays as
            ' computed here.
            TrimBABYLONIQUES()
        End If

    End Sub

    Private Sub HeuresBabyloniquesHEMISUDEST2plages()
        'HEURES BABYLONIQUES pour les lieux de l'HEMISPHERE SUD AVEC 2 PLAGES A L'EST

        Dim Azh, Azb, Nho, EpsiloND, RécupLatARAD, TanLat As Double 'résultats sur paillasse
        Dim EpsiloN, Z1 As Double
        Dim Trace As Boolean
        Dim Deltaataab As Double
        Dim Sp, Sps, RJ, R1, B5, R2 As Double
        Dim POSNH As Double
        Dim NumHeure, ncouche As Integer

        Dim debP1, finP1, debP2, finP2 As Double
        RécupLatARAD = RécupLat 'latitude ARAD du lieu

        TanLat = Tan(RécupLatARAD)

        EpsiloND = -Module1.Epsilon * JP_GR 'épsilon en radians

        POSNH = 360.0# - RécupPosStyle 'Position du style

        '-------------------------------------------
        'POINT DE DEPART DE NumHeure EST LE MIDI !!!
        Origine = 0.0# 'le midi est pris comme référence
        '-------------------------------------------

        Dim INCRÉMHH As Double = 15

        '***CONVERSION EN RADIAN DES PLAGES HORAIRES POUR UN STYLE EQUATORIAL***
        debP1 = ((Int((Plage1PremHeure - Int(Plage1PremHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage1PremHeure / 15) * 15) * JP_DDR
        ' These conversions split the value into whole 15° blocks and a remainder, floor the
        ' remainder to 0.25°, and then add one more 0.25° step before converting with π/180. For
        ' example, 97.3 gives 90 + 7.5 = 97.5°, and an exact 90 gives 90.25°.
        finP1 = ((Int((Plage1DerHeure - Int(Plage1DerHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage1DerHeure / 15) * 15) * JP_DDR
        debP2 = ((Int((Plage2PremHeure - Int(Plage2PremHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage2PremHeure / 15) * 15) * JP_DDR
        finP2 = ((Int((Plage2DerHeure - Int(Plage2DerHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage2DerHeure / 15) * 15) * JP_DDR


        HBabylo = New NEWBabyloniques(25, 2) {}

        'FRAPPE DES HEURES BABY
        For NumHeure = 0 To 24 'parcours des 25 heures (les 12 de la radiale cartésienne + 12 illico dessous)

            Trace = False 'trace des limites des heures au delà de la plage constellée géographique

            For ncouche = 0 To 188 'parcourt des cercles de déclinaison de l'écliptique

                EpsiloN = EpsiloND + 0.0043633231299858195 * ncouche
                If ncouche = 188 Then EpsiloN = Module1.Epsilon * JP_GR  'POUR FORCER A 23,44 LE 189 ème PARALLELE CAR LE PAS ENTRAINE PARFOIS LE 23,26 !!!!
                CosAnho = TanLat * Tan(EpsiloN)

                'Calcul de l'azimut des heures équaux NORMAL HEMISPHERE SUD HH
                Azh = ACos(CosAnho) * JP_RDD
                Azb = 360 - ACos(CosAnho) * JP_RDD
                'Calcul des heures équaux en latitude
                Nho = Azh * JP_DDR + INCRÉMHH * NumHeure * JP_DDR

                '***cotangente de l'angle horaire pour NHo
                CotAnho = 1 / Tan(Nho)

                '***Calcul de la tangente de l'azimut du lever pour l'HEMISPHERE SUD HH
                TanAtab = CosLat / (CosDec * CotAnho + SinDec * SinLat)


                '***Calcul de l'azimut commun à tous les styles
                Atab = Atan(TanAtab)

                ' The later tests override the earlier ones, so their order matters. For example,
                ' Atab = 0.4 with Nho past 180° gives Origine π and Gisement π + 0.4, and Atab =
                ' −0.3 there gives 2π − 0.3.
                If Atab >= 0 Then
                    Origine = 0
                End If
                If Atab < 0 Then
                    Origine = JP_Pi ' 180
                End If
                If Nho > JP_Pi And Atab > 0 Then
                    Origine = JP_Pi ' 180
                End If
                If Nho > JP_Pi And Atab < 0 Then
                    Origine = jp_360 '360
                End If
                Gisement = Origine + Atab 'AZIMUT EQUATORIAL

                ' A negative Atab before 180° and a positive Atab after it are shifted by π, and
                ' an Atab of exactly zero is left unchanged. For example, −0.3 before 180° becomes
                ' 2.84.
                If Nho < JP_Pi And Atab < 0 Then
                    Atab = Atab + JP_Pi
                End If
                If Nho > JP_Pi And Atab > 0 Then
                    Atab = Atab + JP_Pi
                End If

                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))

                'L ARETE
                Deltaataab = AtSst - Atab
                Sp = Sst * System.Math.Sin(Deltaataab)
                Sps = Sst * Cos(Deltaataab)
                RJ = System.Math.Sqrt(System.Math.Pow(Abs(Sp), 2) + System.Math.Pow(Sd, 2))
                R1 = Abs(System.Math.Atan(RJ / Sps))
                ' Unlike the single-range west variant, a separation of 270° or more counts as
                ' acute here, so directions lying across the 0/360° wrap keep the Atan value.
                If Abs(Gisement - POSNH * JP_DDR) < jp_270 Then
                    If Abs(POSNH * JP_DDR - Gisement) >= JP_90 Then R1 = JP_Pi - R1
                End If
                B5 = R1 - EpsiloN 'angle à i
                R2 = RJ * Tan(B5) + Sps 'distance

                'Rectangulaire
                Z1 = R2 * Cos(Gisement)

                If Not Trace Then
                    'RECHERCHE LE DEBUT DES HEURES -> HBabylo(NH).NH = Heure Babylonique en cours
                    If Z1 < ySd + 0.000001 Then
                        HBabylo(NumHeure, 0).NH = NumHeure

                        HBabylo(NumHeure, 0).x1 = -CSng(R2 * System.Math.Sin(Gisement))
                        HBabylo(NumHeure, 0).y1 = CSng(R2 * Cos(Gisement))
                        Trace = True
                    End If
                    ' A start is rejected when Nho lies before range 1, in the gap between the
                    ' ranges, or after range 2. An Nho exactly on a bound is accepted.
                    If Nho < debP1 Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If
                    If Nho > finP1 And Nho < debP2 Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If
                    If Nho > finP2 Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If
                    If R2 > LimRDec Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If
                    If R2 + Sps < 0 Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If

                End If

                'VERIFIE LA PRESENCE DE L HEURE AVEC DEBUT DE CADRAN
                If Trace Then
                    If R2 > LimRDec Then
                        Exit For
                    End If
                    ' In this variant a negative R2 after the start also ends the scan, keeping
                    ' the last end recorded.
                    If R2 < 0 Then
                        Exit For
                    End If

                    'RECHERCHE la FIN DES HEURES
                    If Z1 < ySd + 0.000001 Then
                        HBabylo(NumHeure, 1).NH = NumHeure

                        HBabylo(NumHeure, 1).x2 = -CSng(R2 * System.Math.Sin(Gisement))
                        HBabylo(NumHeure, 1).y2 = CSng(R2 * Cos(Gisement))

                        HBabylo(NumHeure, 0).Nx = CSng(HBabylo(NumHeure, 0).x1 + (HBabylo(NumHeure, 1).x2 - HBabylo(NumHeure, 0).x1) / 2)
                        HBabylo(NumHeure, 0).Ny = CSng(HBabylo(NumHeure, 0).y1 + (HBabylo(NumHeure, 1).y2 - HBabylo(NumHeure, 0).y1) / 2)
                    End If

                End If 'trace
            Next ncouche
        Next NumHeure

        '################################################FIN PREMIERE PARTIE
        For NumHeure = 0 To 24
            'SUPPRIMER LES DOUBLES AUX LIMITES DU CADRAN
            If HBabylo(NumHeure, 0).y1 > ySd + 0.000001 Then
                ' A stored start above ySd + 1e-6 clears both ends of the hour. Since y1 is
                ' written only from a Z1 below that bound, this catches Single rounding and
                ' entries left at zero when ySd is below zero.
                HBabylo(NumHeure, 0).NH = Nothing
                HBabylo(NumHeure, 0).x1 = 0
                HBabylo(NumHeure, 0).y1 = 0
                HBabylo(NumHeure, 1).NH = Nothing
                HBabylo(NumHeure, 1).x2 = 0
                HBabylo(NumHeure, 1).y2 = 0
            End If

            'MISE A NOTHING des heures dont la position est confondue avec la suivante
            If HBabylo(NumHeure, 0).x1 = HBabylo(NumHeure, 1).x2 And HBabylo(NumHeure, 0).y1 = HBabylo(NumHeure, 1).y2 Then
                HBabylo(NumHeure, 0).NH = Nothing
                HBabylo(NumHeure, 0).x1 = 0
                HBabylo(NumHeure, 0).y1 = 0
                HBabylo(NumHeure, 1).NH = Nothing
                HBabylo(NumHeure, 1).x2 = 0
                HBabylo(NumHeure, 1).y2 = 0
            End If
        Next NumHeure

        'Calcul TrimBABYLONIQUES
        If FlagCalculTableOk Then
            TrimBABYLONIQUES()
        End If

    End Sub

    Private Sub HeuresBabyloniquesHEMISUDOUEST2plages()
        'HEURES BABYLONIQUES pour les lieux de l'HEMISPHERE SUD AVEC 2 PLAGES A L'OUEST

        Dim Azh, Azb, Nho, EpsiloND, RécupLatARAD, TanLat As Double 'résultats sur paillasse
        Dim EpsiloN, Z1 As Double
        Dim Trace As Boolean
        Dim Deltaataab As Double
        Dim Sp, Sps, RJ, R1, B5, R2 As Double
        Dim POSNH As Double
        Dim NumHeure, ncouche As Integer

        RécupLatARAD = RécupLat 'latitude ARAD du lieu

        TanLat = Tan(RécupLatARAD)

        EpsiloND = -Module1.Epsilon * JP_GR 'épsilon en radians

        POSNH = 360.0# - RécupPosStyle 'Position du style

        '-------------------------------------------
        'POINT DE DEPART DE NumHeure EST LE MIDI !!!
        Origine = 0.0# 'le midi est pris comme référence
        '-------------------------------------------

        Dim INCRÉMHH As Double = 15


        '***CONVERSION EN RADIAN DES PLAGES HORAIRES POUR UN STYLE EQUATORIAL***
        Dim POSDÉBP1 As Double = ((Int((Plage1PremHeure - Int(Plage1PremHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage1PremHeure / 15) * 15) * JP_DDR
        ' This is the same conversion as in the east variant, so 97.3 becomes 97.5° and 90 becomes
        ' 90.25° before converting to radians.
        Dim POSfinP1 As Double = ((Int((Plage1DerHeure - Int(Plage1DerHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage1DerHeure / 15) * 15) * JP_DDR
        Dim POSDÉBP2 As Double = ((Int((Plage2PremHeure - Int(Plage2PremHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage2PremHeure / 15) * 15) * JP_DDR
        Dim POSfinP2 As Double = ((Int((Plage2DerHeure - Int(Plage2DerHeure / 15) * 15) * 4) + 1) * 0.25 + Int(Plage2DerHeure / 15) * 15) * JP_DDR


        HBabylo = New NEWBabyloniques(25, 2) {}

        'FRAPPE DES HEURES BABY
        For NumHeure = 0 To 24 'parcours des 25 heures (les 12 de la radiale cartésienne + 12 illico dessous)

            Trace = False 'trace des limites des heures au delà de la plage constellée géographique

            For ncouche = 0 To 188 'parcourt des cercles de déclinaison de l'écliptique

                EpsiloN = EpsiloND + 0.0043633231299858195 * ncouche
                If ncouche = 188 Then EpsiloN = Module1.Epsilon * JP_GR  'POUR FORCER A 23,44 LE 189 ème PARALLELE CAR LE PAS ENTRAINE PARFOIS LE 23,26 !!!!
                CosAnho = TanLat * Tan(EpsiloN)

                'Calcul de l'azimut des heures équaux NORMAL HEMISPHERE SUD HH
                Azh = ACos(CosAnho) * JP_RDD
                Azb = 360 - ACos(CosAnho) * JP_RDD
                'Calcul des heures équaux en latitude
                Nho = Azh * JP_DDR + INCRÉMHH * NumHeure * JP_DDR

                '***cotangente de l'angle horaire pour NHo
                CotAnho = 1 / Tan(Nho)

                '***Calcul de la tangente de l'azimut du lever pour l'HEMISPHERE SUD HH
                TanAtab = CosLat / (CosDec * CotAnho + SinDec * SinLat)

                '***Calcul de l'azimut commun à tous les styles
                Atab = Atan(TanAtab)

                ' Nho below 180° and Nho from 180° on are handled in separate blocks. In this
                ' block an Atab of exactly zero sets no Origine, so the value left over from the
                ' previous layer is used.
                If Nho < JP_Pi Then
                    If Atab > 0 Then
                        Origine = 0
                    End If

                    If Atab < 0 Then
                        Origine = JP_Pi 'on prend le haut
                    End If

                    If Nho > JP_Pi And Atab > 0 Then
                        Origine = JP_Pi
                    End If

                    Gisement = Origine + Atab 'AZIMUT EQUATORIAL DE L'HEURE COMPTEE CLASSIQUEMENT DE 0 à 182°

                    If Atab < 0 Then
                        Atab = Atab + JP_Pi
                    End If

                    If Nho > JP_Pi And Atab > 0 And Atab < JP_90 Then
                        Atab = Atab + JP_Pi
                    End If

                    LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))
                End If

                If Nho >= JP_Pi Then 'DÉCLENCHEMENT __/ d'un 180 HHP ou S'
                    If Nho = JP_Pi Then
                        Atab = Atab + 0.0003
                        Origine = JP_Pi
                    End If
                    If Nho < JP_Pi And Atab < 0 Then
                        Origine = JP_Pi ' ajout 180° à la valeur HHS
                    End If
                    If Nho > JP_Pi And Atab < 0 Then
                        Origine = jp_360 'ajout 360° à la valeur HHS
                    End If
                    If Atab >= 0 Then
                        Origine = JP_Pi ' 180
                    End If
                    Gisement = Origine + Atab 'AZIMUT EQUATORIAL DE L'HEURE COMPTEE CLASSIQUEMENT DE 0 à 180°

                    If Atab > 0 Then Atab = -(JP_Pi - Atab)
                    If Nho <= JP_Pi And Atab < 0 Then
                        Atab = Atab + JP_Pi
                    End If

                    If Nho = JP_Pi Then
                        Atab = Atab + JP_Pi
                    End If

                    LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))

                End If

                'L' ARETE
                Deltaataab = AtSst - Atab
                Sp = Sst * System.Math.Sin(Deltaataab)
                Sps = Sst * Cos(Deltaataab)
                RJ = System.Math.Sqrt(System.Math.Pow(Abs(Sp), 2) + System.Math.Pow(Sd, 2))
                R1 = Abs(System.Math.Atan(RJ / Sps))
                ' Below 180° the flip uses the same 90° to 270° window as the east variant. Above
                ' 180° any separation of 90° or more flips. When Nho equals the 180° literal
                ' exactly, no flip is applied.
                If Nho < JP_Pi Then
                    If Abs(Gisement - POSNH * JP_DDR) < jp_270 Then
                        If Abs(POSNH * JP_DDR - Gisement) >= JP_90 Then R1 = JP_Pi - R1
                    End If
                End If
                If Nho > JP_Pi Then
                    If Abs(POSNH * JP_DDR - Gisement) >= JP_90 Then R1 = JP_Pi - R1
                End If
                B5 = R1 - EpsiloN 'angle à i
                R2 = RJ * Tan(B5) + Sps 'distance

                'Rectangulaire
                Z1 = R2 * Cos(Gisement)

                If Not Trace Then
                    'RECHERCHE LE DEBUT DES HEURES -> HBabylo(NH).NH = Heure Babylonique en cours
                    If Z1 < ySd + 0.000001 Then
                        HBabylo(NumHeure, 0).NH = NumHeure

                        HBabylo(NumHeure, 0).x1 = -CSng(R2 * System.Math.Sin(Gisement))
                        HBabylo(NumHeure, 0).y1 = CSng(R2 * Cos(Gisement))
                        Trace = True
                    End If
                    If Nho < POSDÉBP1 Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If
                    If Nho > POSfinP1 And Nho < POSDÉBP2 Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If
                    If Nho > POSfinP2 Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If
                    If R2 < 0 Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If
                    If R2 > LimRDec Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If
                    If R2 + Sps < 0 Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If

                End If

                'VERIFIE LA PRESENCE DE L HEURE AVEC DEBUT DE CADRAN
                If Trace Then
                    If R2 > LimRDec Then
                        Exit For
                    End If

                    'RECHERCHE la FIN DES HEURES
                    If Z1 < ySd + 0.000001 Then
                        HBabylo(NumHeure, 1).NH = NumHeure

                        HBabylo(NumHeure, 1).x2 = -CSng(R2 * System.Math.Sin(Gisement))
                        HBabylo(NumHeure, 1).y2 = CSng(R2 * Cos(Gisement))

                        HBabylo(NumHeure, 0).Nx = CSng(HBabylo(NumHeure, 0).x1 + (HBabylo(NumHeure, 1).x2 - HBabylo(NumHeure, 0).x1) / 2)
                        HBabylo(NumHeure, 0).Ny = CSng(HBabylo(NumHeure, 0).y1 + (HBabylo(NumHeure, 1).y2 - HBabylo(NumHeure, 0).y1) / 2)
                    End If

                End If 'trace
            Next ncouche
        Next NumHeure

        '################################################FIN PREMIERE PARTIE
        For NumHeure = 0 To 24
            'SUPPRIMER LES DOUBLES AUX LIMITES DU CADRAN
            If HBabylo(NumHeure, 0).y1 > ySd + 0.000001 Then
                HBabylo(NumHeure, 0).NH = Nothing
                HBabylo(NumHeure, 0).x1 = 0
                HBabylo(NumHeure, 0).y1 = 0
                HBabylo(NumHeure, 1).NH = Nothing
                HBabylo(NumHeure, 1).x2 = 0
                HBabylo(NumHeure, 1).y2 = 0
            End If

            'MISE A NOTHING des heures dont la position est confondue avec la suivante
            If HBabylo(NumHeure, 0).x1 = HBabylo(NumHeure, 1).x2 And HBabylo(NumHeure, 0).y1 = HBabylo(NumHeure, 1).y2 Then
                HBabylo(NumHeure, 0).NH = Nothing
                HBabylo(NumHeure, 0).x1 = 0
                HBabylo(NumHeure, 0).y1 = 0
                HBabylo(NumHeure, 1).NH = Nothing
                HBabylo(NumHeure, 1).x2 = 0
                HBabylo(NumHeure, 1).y2 = 0
            End If
        Next NumHeure

        'Calcul TrimBABYLONIQUES
        If FlagCalculTableOk Then
            TrimBABYLONIQUES()
        End If

    End Sub
    Private Sub HeuresBabyloniquesAUSTRAL()

        Dim Azh, Azb, Nho, EpsiloND, RécupLatARAD, TanLat As Double 'résultats sur paillasse
        Dim EpsiloN, Z1, INCRÉMHH As Double
        Dim Trace As Boolean
        Dim Deltaataab As Double
        Dim Sp, Sps, RJ, R1, B5, R2 As Double
        Dim STYLEPARCOUREAUST, POSNH As Double
        Dim NumHeure, ncouche, Nhoo, nh1 As Integer

        RécupLatARAD = RécupLat 'latitude ARAD du lieu

        TanLat = Tan(RécupLatARAD)

        EpsiloND = -Module1.Epsilon * JP_GR 'épsilon en radians

        ' The sign of AtSst is reversed here, so Deltaataab is measured from −AtSst, unlike in the
        ' other variants.
        STYLEPARCOUREAUST = -AtSst

        POSNH = 360.0# - RécupPosStyle 'Position du style

        '-------------------------------------------
        'POINT DE DEPART DE l'heure EST LE MIDI !!!
        Origine = 0 'le midi est pris comme référence
        '-------------------------------------------

        INCRÉMHH = 15

        HBabylo = New NEWBabyloniques(25, 2) {}

        For NumHeure = 0 To 24 'parcours des 25 heures (les 12 de la radiale cartésienne + 12 illico dessous)

            Trace = False 'trace des limites des heures au delà de la plage constellée géographique

            For ncouche = 0 To 188 'parcourt des cercles de déclinaison de l'écliptique

                EpsiloN = EpsiloND + 0.0043633231299858195 * ncouche
                If ncouche = 188 Then EpsiloN = Module1.Epsilon * JP_GR  'POUR FORCER A 23,44 LE 189 ème PARALLELE CAR LE PAS ENTRAINE PARFOIS LE 23,26 !!!!
                CosAnho = TanLat * Tan(EpsiloN)

                'Calcul de l'azimut des heures équaux NORMAL HEMISPHERE SUD HH
                Azh = ACos(CosAnho) * JP_RDD
                Azb = 360 - ACos(CosAnho) * JP_RDD
                ' This counts whole 15° steps between Azh and Azb = 360 − Azh, truncated. For
                ' example, Azh = 100° gives Fix(160 / 15) = 10. Only the value from the last layer
                ' evaluated, for NumHeure 24, survives for the final pass. If Azh exceeds 180° the
                ' count is negative and that pass does nothing.
                Nhoo = CInt(Fix((Azb - Azh) / INCRÉMHH))
                'Calcul des heures équaux en latitude
                Nho = Azh * JP_DDR + INCRÉMHH * NumHeure * JP_DDR

                '***cotangente de l'angle horaire pour NHo
                CotAnho = 1 / Tan(Nho)

                '***Calcul de la tangente de l'azimut du lever pour l'HEMISPHERE SUD HH
                TanAtab = CosLat / (CosDec * CotAnho + SinDec * SinLat)


                '***Calcul de l'azimut commun à tous les styles
                Atab = Atan(TanAtab)

                If Atab >= 0 Then
                    Origine = 0
                End If
                If Atab < 0 Then
                    Origine = JP_Pi ' 180
                End If
                If Nho > JP_Pi And Atab > 0 Then
                    Origine = JP_Pi
                End If
                If Nho > JP_Pi And Atab < 0 Then
                    Origine = jp_360
                End If

                Gisement = Origine + Atab 'AZIMUT EQUATORIAL DE L'HEURE COMPTEE CLASSIQUEMENT DE 0 à 180°

                If Nho < JP_Pi And Atab < 0 Then
                    Atab = Atab + JP_Pi
                End If

                If Nho > JP_Pi And Atab > 0 Then
                    Atab = Atab + JP_Pi
                End If

                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))

                'L' ARETE
                Deltaataab = STYLEPARCOUREAUST - Atab
                Sp = Sst * System.Math.Sin(Deltaataab)
                Sps = Sst * Cos(Deltaataab)
                RJ = System.Math.Sqrt(System.Math.Pow(Abs(Sp), 2) + System.Math.Pow(Sd, 2))
                R1 = Abs(System.Math.Atan(RJ / Sps))
                If Abs(Gisement - POSNH * JP_DDR) < jp_270 Then
                    If Abs(POSNH * JP_DDR - Gisement) >= JP_90 Then R1 = JP_Pi - R1
                End If
                B5 = R1 - EpsiloN 'angle à i
                R2 = RJ * Tan(B5) + Sps 'distance

                'Rectangulaire
                Z1 = R2 * Cos(Gisement)

                If Not Trace Then
                    'RECHERCHE LE DEBUT DES HEURES -> HBabylo(NH).NH = Heure Babylonique en cours
                    If Z1 < ySd + 0.000001 Then
                        HBabylo(NumHeure, 0).NH = NumHeure

                        HBabylo(NumHeure, 0).x1 = -CSng(R2 * System.Math.Sin(Gisement))
                        HBabylo(NumHeure, 0).y1 = CSng(R2 * Cos(Gisement))
                        Trace = True
                    End If
                    ' There are no hour-range limits in this variant, so only the radius tests can
                    ' reject a start.
                    If R2 > LimRDec Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If
                    If R2 + Sps < 0 Then
                        HBabylo(NumHeure, 0).NH = Nothing
                        HBabylo(NumHeure, 0).x1 = Nothing
                        HBabylo(NumHeure, 0).y1 = Nothing
                        Trace = False
                    End If
                End If

                'VERIFIE LA PRESENCE DE L HEURE AVEC DEBUT DE CADRAN
                If Trace Then
                    If R2 > LimRDec Then
                        Exit For
                    End If
                    ' A negative R2 after the start stops this hour's scan, just as exceeding
                    ' LimRDec does.
                    If R2 < 0 Then
                        Exit For
                    End If

                    'RECHERCHE la FIN DES HEURES
                    If Z1 < ySd + 0.000001 Then
                        HBabylo(NumHeure, 1).NH = NumHeure
                        HBabylo(NumHeure, 1).x2 = -CSng(R2 * System.Math.Sin(Gisement))
                        HBabylo(NumHeure, 1).y2 = CSng(R2 * Cos(Gisement))

                        HBabylo(NumHeure, 0).Nx = CSng(HBabylo(NumHeure, 0).x1 + (HBabylo(NumHeure, 1).x2 - HBabylo(NumHeure, 0).x1) / 2)
                        HBabylo(NumHeure, 0).Ny = CSng(HBabylo(NumHeure, 0).y1 + (HBabylo(NumHeure, 1).y2 - HBabylo(NumHeure, 0).y1) / 2)
                    End If

                End If 'trace
            Next ncouche
        Next NumHeure

        For NumHeure = 0 To 24
            'SUPPRIMER LES DOUBLES AUX LIMITES DU CADRAN
            'DE MEME AINSI QUE LES POINTS EN DESSOUS DE L'ORIGINE DE L'ARETE
            If HBabylo(NumHeure, 0).y1 > ySd + 0.000001 Then
                HBabylo(NumHeure, 0).NH = Nothing
                HBabylo(NumHeure, 0).x1 = 0
                HBabylo(NumHeure, 0).y1 = 0
                HBabylo(NumHeure, 1).NH = Nothing
                HBabylo(NumHeure, 1).x2 = 0
                HBabylo(NumHeure, 1).y2 = 0
            End If

            'MISE A NOTHING des heures dont la position est confondue avec la suivante
            If HBabylo(NumHeure, 0).x1 = HBabylo(NumHeure, 1).x2 And HBabylo(NumHeure, 0).y1 = HBabylo(NumHeure, 1).y2 Then
                HBabylo(NumHeure, 0).NH = Nothing
                HBabylo(NumHeure, 0).x1 = 0
                HBabylo(NumHeure, 0).y1 = 0
                HBabylo(NumHeure, 1).NH = Nothing
                HBabylo(NumHeure, 1).x2 = 0
                HBabylo(NumHeure, 1).y2 = 0
            End If
        Next NumHeure

        'MISE A NOTHING des heures dont la position est confondue avec la suivante
        For NumHeure = 0 To Nhoo
            ' A later hour whose start x equals that of an hour up to Nhoo is cleared, and only x1
            ' is compared. An earlier hour already cleared to x1 = 0 therefore also clears a later
            ' one whose start x is exactly 0.
            For nh1 = Nhoo + 1 To 24
                If HBabylo(NumHeure, 0).x1 = HBabylo(nh1, 0).x1 Then
                    HBabylo(nh1, 0).NH = Nothing
                    HBabylo(nh1, 0).x1 = 0
                    HBabylo(nh1, 0).y1 = 0
                    HBabylo(nh1, 1).NH = Nothing
                    HBabylo(nh1, 1).x2 = 0
                    HBabylo(nh1, 1).y2 = 0
                End If
            Next
        Next NumHeure

        'Calcul TrimBABYLONIQUES
        If FlagCalculTableOk Then
            TrimBABYLONIQUES()
        End If
    End Sub
End Class
