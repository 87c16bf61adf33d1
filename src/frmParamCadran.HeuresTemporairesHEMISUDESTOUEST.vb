Option Explicit On

Imports System
Imports System.Math
Imports Microsoft
Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds HTempo with the temporary-hour lines for an east wall in the southern hemisphere.
    ''' Hour L (0 to 12) sits L twelfths of the way from LMinEst to LMaxEst and is swept over 189
    ''' samples of LHtabulé. Only hours 0 to LN are kept. CosAnHo, CotAnHo, TanAtab, Atab, Gisement
    ''' and Origine are class fields, so after return they hold the last sample's values.
    ''' </summary>
    Private Sub HeuresTemporairesHEMISUDEST()

        ' les heures temporaires en hémisphère Sud revêtent un aspect différent
        ' du fait de l'inversion du point de départ. Le 0h correspond au lever 
        ' du soleil et se fait vers l'ouest. A 12h le soleil arrive depuis l'Est
        ' le Nord Est ou le sud-Est. Dans ces cas
        ' le Gisement observé n'est plus (180° - SubOrigine) - Azimut, mais 
        ' (180° + 180° - SubOrigine) - Azimut donc puisque toujours valeur absolue,
        ' on a +360 - subOrigine - Azimut. Je vais vérifier essayer ce concept. 
        ' Mais la différence n'est valable que l'été lorsque le soleil se lève Est Nord Est.
        ' car le reste du temps, c'est à l'Est, Sud Est et Sud que le soleil se lève. 
        ' donc la réponse de gisement sera le reste de la première équation soit Azimut - SubOrigine - 180° 

        Dim PasCotAn As Double
        Dim LHtabulé As Double
        Dim LAtsst, LS2, LS3, LSS3, LS4, LS6, LS7, LRd As Double
        Dim J, L As Integer
        Dim FlagHTemporaire As Boolean
        Dim LN As Integer
        Dim LRecupLat As Double
        Dim LTanLat As Double
        Dim LMinEst, LMaxEst, LMi12 As Double
        Dim LDebEpsilon, LAzStyle As Double

        LRecupLat = RécupLat
        LTanLat = Tan(LRecupLat)

        ' On fait l'hypothèse que la latitude est trop faible pour obtenir la durée d'onde du
        ' jour le plus long pour l'hémisphère Sud, soit en équateriel par exemple.
        Origine = 0
        LDebEpsilon = -Epsilon * JP_GR
        ' The style azimuth is mirrored as 360 − RécupPosStyle, so 100 becomes 260. It stays in
        ' degrees and is converted with degtrad only where it is compared with Gisement in
        ' radians.
        LAzStyle = 360 - RécupPosStyle

        ' on traite le cas où aucun jour ne dépasse une durée plus longue que celui des
        ' l'équinoxe
        If ((LRecupLat * JP_RDD) <= 58) Then
            ' ReDim without Preserve discards the previous table. Column 0 holds each hour's start
            ' (x1, y1). Column 1 holds its end (x2, y2), copied into Nx and Ny. Row 13 and column
            ' 2 are not written here.
            ReDim HTempo(13, 2)
            For L = 0 To 12
                FlagHTemporaire = False
                For J = 0 To 188
                    ' Samples step by 0.0043633231299858195 rad (0.25°), so 188 steps span 47°
                    ' from LDebEpsilon. The last sample is pinned to the negation of the start, so
                    ' the sweep ends exactly there.
                    LHtabulé = LDebEpsilon + J * 0.0043633231299858195
                    If J = 188 Then
                        LHtabulé = Epsilon * JP_GR
                    End If
                    ' With LMinEst = acos(tan lat · tan LHtabulé) and LMaxEst = 360 − LMinEst, the
                    ' arc is split into 12 equal steps. For example, a product of 0 gives 90° and
                    ' 270° and PasCotAn = 15°, so hour L lies at 90 + 15L degrees. A product
                    ' outside [−1, 1] makes Acos return NaN. Every test below then fails, and that
                    ' sample stores nothing.
                    CosAnHo = LTanLat * Tan(LHtabulé)
                    ' Calcul de la période pour chaque mois
                    LMinEst = (Acos(CosAnHo) * JP_RDD)
                    LMaxEst = (360 - (Acos(CosAnHo) * JP_RDD))
                    PasCotAn = Abs(LMaxEst - LMinEst) / 12
                    LMi12 = LMinEst * JP_DDR + PasCotAn * L * JP_DDR
                    CotAnHo = 1 / Tan(LMi12)

                    ' CosDec and SinDec are fields that are not changed in this loop, so across
                    ' samples only CotAnHo changes TanAtab. A zero denominator gives ±Infinity,
                    ' and Atan maps that to ±pi/2.
                    TanAtab = (CosLat / (CosDec * CotAnHo + SinDec * SinLat))
                    ' LN is recomputed for every sample, so the pruning after the loops uses the
                    ' value from the last sample evaluated for L = 12. That is sample 188, or
                    ' wherever Exit For stopped. For example, a 100° bearing range with PasCotAn =
                    ' 15 gives Fix(6.67) = 6.
                    LN = CInt(Fix(((LGmaxRad - LGminRad) * JP_RDD) / PasCotAn))
                    Atab = Atan(TanAtab)
                    If Atab >= 0 Then
                        Origine = 0
                    End If
                    If Atab < 0 Then
                        Origine = pi
                    End If
                    If LMi12 > pi And Atab > 0 Then
                        Origine = pi
                    End If
                    ' Gisement is built from the raw Atan result, before Atab is shifted. Moving
                    ' the shifts above this line changes the bearing. For example, a raw −0.3
                    ' gives Gisement = pi − 0.3.
                    Gisement = Origine + (Atab)
                    If Atab < 0 Then
                        Atab += pi
                    End If

                    ' on corrige l'angle du solstice d'été au 23/06 par son gisement 
                    ' vrai par rapport au solstice d'été
                    If LMi12 > pi And Atab > 0 And Atab < (pi / 2) Then
                        Atab = Atab + pi
                    End If

                    ' Here Atab always equals Gisement, because every branch above adds the same 0
                    ' or pi to both.
                    LAtsst = AtSst - Atab
                    LS2 = Sst * Sin(LAtsst)
                    LS3 = Sst * Cos(LAtsst)
                    LSS3 = Sqrt(Pow(Abs(LS2), 2) + Pow(Sd, 2))
                    ' When LS3 = 0 the division gives ±Infinity. Its Atan is ±pi/2, so LS4 becomes
                    ' pi/2 instead of raising an error.
                    LS4 = Abs(Atan(LSS3 / LS3))
                    ' When the mirrored style azimuth and the bearing are 90° or more apart, the
                    ' angle is measured from the other side as pi − LS4.
                    If Abs(LAzStyle * JP_DDR - Gisement) >= pi / 2 Then
                        LS4 = pi - LS4
                    End If
                    LS6 = LS4 - LHtabulé
                    LS7 = LSS3 * Tan(LS6) + LS3
                    ' LRd is the y of the stored point. Since x = −LS7·sin Gisement, bearing 0
                    ' points along +y. For example, Gisement = pi/2 gives x = −LS7 and y ≈ 0.
                    LRd = LS7 * Cos(Gisement)
                    ' The first sample at or below ySd becomes the start. The 1e-6 tolerance keeps
                    ' points lying on ySd. The two checks after it can cancel that start in the
                    ' same sample, so they must stay after the assignment.
                    If FlagHTemporaire = False Then
                        If LRd < ySd + 0.000001 Then
                            HTempo(L, 0).NH = L
                            HTempo(L, 0).x1 = -(LS7 * Sin(Gisement))
                            HTempo(L, 0).y1 = (LS7 * Cos(Gisement))
                            FlagHTemporaire = True
                        End If
                        If LS7 > LimRDec Then
                            HTempo(L, 0).NH = Nothing
                            HTempo(L, 0).x1 = 0
                            HTempo(L, 0).y1 = 0
                            FlagHTemporaire = False
                        End If
                        If LS7 + LS3 < 0 Then
                            HTempo(L, 0).NH = Nothing
                            HTempo(L, 0).x1 = 0
                            HTempo(L, 0).y1 = 0
                            FlagHTemporaire = False
                        End If
                    End If
                    ' This block also runs in the sample that just set the flag, so the start is
                    ' normally copied to the end as well. An hour with no later valid sample then
                    ' has start equal to end. Exit For leaves the last stored end point in place.
                    If FlagHTemporaire = True Then
                        If LS7 > LimRDec Then
                            Exit For
                        End If
                        If LS7 < 0 Then
                            Exit For
                        End If
                        If LRd < ySd + 0.000001 Then
                            HTempo(L, 1).NH = L
                            HTempo(L, 1).x2 = -(LS7 * Sin(Gisement))
                            HTempo(L, 1).y2 = (LS7 * Cos(Gisement))

                            HTempo(L, 1).Nx = HTempo(L, 1).x2
                            HTempo(L, 1).Ny = HTempo(L, 1).y2
                        End If
                    End If
                Next J
            Next L

            For L = 0 To 12
                ' An hour is dropped whole, in both columns, in three cases: its start lies above
                ' ySd, its start and end coincide (one sample only, or never started with both at
                ' 0, 0), or it lies past LN.
                If HTempo(L, 0).y1 > ySd + 0.000001 Then
                    HTempo(L, 0).NH = Nothing
                    HTempo(L, 0).x1 = 0
                    HTempo(L, 0).y1 = 0
                    HTempo(L, 1).NH = Nothing
                    HTempo(L, 1).x2 = 0
                    HTempo(L, 1).y2 = 0
                End If
                If HTempo(L, 0).x1 = HTempo(L, 1).x2 And HTempo(L, 0).y1 = HTempo(L, 1).y2 Then
                    HTempo(L, 0).NH = Nothing
                    HTempo(L, 0).x1 = 0
                    HTempo(L, 0).y1 = 0
                    HTempo(L, 1).NH = Nothing
                    HTempo(L, 1).x2 = 0
                    HTempo(L, 1).y2 = 0
                End If
                ' The east wall keeps hours 0 to LN. For example, LN = 6 keeps hours 0 to 6.
                If L > LN Then
                    HTempo(L, 0).NH = Nothing
                    HTempo(L, 0).x1 = 0
                    HTempo(L, 0).y1 = 0
                    HTempo(L, 1).NH = Nothing
                    HTempo(L, 1).x2 = 0
                    HTempo(L, 1).y2 = 0
                End If
            Next L
        End If

        ' Cas où la latitude autorise l'observation de la durée d'onde du
        ' jour le plus long. Hémisphère Sud, latitude 59° et plus
        ' On commence par calculer la période la plus longue et celle la plus courte
        If ((LRecupLat * JP_RDD) > 58) Then
            ' There is one column per sample, 0 to 188. Column 189 and row 13 are not written
            ' here. Each cell's point is in x1, y1. Nx and Ny end non-zero only in column 188,
            ' because the block below zeroes them for every other sample once the hour has
            ' started.
            ReDim HTempo(13, 189)
            For L = 0 To 12
                FlagHTemporaire = False
                For J = 0 To 188
                    LHtabulé = LDebEpsilon + J * 0.0043633231299858195
                    If J = 188 Then
                        LHtabulé = Epsilon * JP_GR
                    End If
                    CosAnHo = LTanLat * Tan(LHtabulé)
                    ' Calcul de la période pour chaque mois
                    LMinEst = (Acos(CosAnHo) * JP_RDD)
                    LMaxEst = (360 - (Acos(CosAnHo) * JP_RDD))
                    PasCotAn = (Abs(LMaxEst - LMinEst) / 12)

                    LMi12 = LMinEst * JP_DDR + PasCotAn * L * JP_DDR
                    CotAnHo = 1 / Tan(LMi12)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

                    LN = CInt(Fix(((LGmaxRad - LGminRad) * JP_RDD) / PasCotAn))
                    Atab = Atan(TanAtab)
                    If Atab >= 0 Then
                        Origine = 0
                    End If
                    If Atab < 0 Then
                        Origine = pi
                    End If
                    If LMi12 > pi And Atab > 0 Then
                        Origine = pi
                    End If
                    Gisement = Origine + (Atab)
                    If Atab < 0 Then
                        Atab += pi
                    End If
                    ' on corrige l'angle du solstice d'été au 23/06 par son gisement 
                    ' vrai par rapport au solstice d'été
                    If LMi12 > pi And Atab > 0 And Atab < (pi / 2) Then
                        Atab = Atab + pi
                    End If
                    LAtsst = AtSst - Atab
                    LS2 = Sst * Sin(LAtsst)
                    LS3 = Sst * Cos(LAtsst)
                    LSS3 = Sqrt(Pow(Abs(LS2), 2) + Pow(Sd, 2))

                    ' pour contrer la valeur absolue de SS3, LS4 si AtSst > 6h en été
                    LS4 = Abs((Atan(LSS3 / LS3)))
                    If Abs(LAzStyle * JP_DDR - Gisement) >= pi / 2 Then
                        LS4 = (pi) - LS4
                    End If
                    LS6 = LS4 - LHtabulé
                    LS7 = LSS3 * Tan(LS6) + LS3
                    ' on vérifie si Rd dépasse ymax ou ymin
                    LRd = (LS7 * Cos(Gisement))

                    ' si RD hauteur > ymax , alors on remet HTempo à 0 
                    ' si LS7 < LimRDec et Rd > ymax, alors  LS7 = Nothing pour retrouver Rd = ymax
                    ' Calcul des points limites pour tracer la première heure temporaire de lever.
                    ' On décale lorsque Rd = ymax. la valeur de HTempo dans la colonne XY
                    If FlagHTemporaire = False Then
                        ' A sample is cleared if it lies above ySd, goes beyond LimRDec, or has
                        ' LS7 + LS3 < 0. The first sample that passes all three starts the hour.
                        If LRd > ySd + 0.000001 Then
                            HTempo(L, J).NH = Nothing
                            HTempo(L, J).x1 = 0
                            HTempo(L, J).y1 = 0
                            ' si RD hauteur > ymin : cas du lever
                        Else
                            If LS7 > LimRDec Then
                                HTempo(L, J).NH = Nothing
                                HTempo(L, J).x1 = 0
                                HTempo(L, J).y1 = 0
                            Else
                                If LS7 + LS3 < 0 Then
                                    HTempo(L, J).NH = Nothing
                                    HTempo(L, J).x1 = 0
                                    HTempo(L, J).y1 = 0
                                Else
                                    HTempo(L, J).NH = L
                                    HTempo(L, J).x1 = -(LS7 * Sin(Gisement))
                                    HTempo(L, J).y1 = (LS7 * Cos(Gisement))

                                    HTempo(L, J).Nx = HTempo(L, J).x1
                                    HTempo(L, J).Ny = HTempo(L, J).y1
                                    If FlagHTemporaire = False Then
                                        FlagHTemporaire = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Once the hour has started, every remaining sample is stored without the
                    ' range tests. Points above ySd are cleared only by the pass after the loops,
                    ' and LimRDec is not applied again.
                    If FlagHTemporaire = True Then
                        HTempo(L, J).NH = L
                        HTempo(L, J).x1 = -(LS7 * Sin(Gisement))
                        HTempo(L, J).y1 = (LS7 * Cos(Gisement))
                        HTempo(L, J).Nx = 0
                        HTempo(L, J).Ny = 0
                        If J = 188 Then
                            HTempo(L, 188).Nx = -(LS7 * Sin(Gisement))
                            HTempo(L, 188).Ny = (LS7 * Cos(Gisement))
                        End If
                    End If

                Next J
            Next L
            For L = 0 To 12
                For J = 0 To 188
                    ' Only NH, x1 and y1 are cleared here. Nx and Ny in column 188 stay as set.
                    If HTempo(L, J).y1 > ySd + 0.000001 Then
                        HTempo(L, J).NH = Nothing
                        HTempo(L, J).x1 = 0
                        HTempo(L, J).y1 = 0
                    End If
                    If L > LN Then
                        HTempo(L, J).NH = Nothing
                        HTempo(L, J).x1 = 0
                        HTempo(L, J).y1 = 0
                    End If
                Next J
            Next L
        End If
        ' Trimming runs only when FlagCalculTableOk is True. Otherwise HTempo keeps the untrimmed
        ' entries built above.
        If FlagCalculTableOk = True Then
            TrimTEMPORAIRES()
        End If


    End Sub
    ''' <summary>
    ''' Uses the same sweep as the east routine. Here bearings start from pi, or 2pi past the middle
    ''' of the arc, and the kept hours are 12 − LN to 12 instead of 0 to LN.
    ''' </summary>
    Private Sub HeuresTemporairesHEMISUDOUEST()

        ' les heures temporaires en hémisphère Sud revêtent un aspect différent
        ' du fait de l'inversion du point de départ. Le 0h correspond au lever 
        ' du soleil et se fait vers l'ouest. A 12h le soleil arrive depuis l'Est
        ' le Nord Est ou le sud-Est. Dans ces cas
        ' le Gisement observé n'est plus (180° - SubOrigine) - Azimut, mais 
        ' (180° + 180° - SubOrigine) - Azimut donc puisque toujours valeur absolue,
        ' on a +360 - subOrigine - Azimut. Je vais vérifier essayer ce concept. 
        ' Mais la différence n'est valable que l'été lorsque le soleil se lève Est Nord Est.
        ' car le reste du temps, c'est à l'Est, Sud Est et Sud que le soleil se lève. 
        ' donc la réponse de gisement sera le reste de la première équation soit Azimut - SubOrigine - 180° 

        Dim PasCotAn As Double
        Dim LHtabulé As Double
        Dim LAtsst, LS2, LS3, LSS3, LS4, LS6, LS7, LRd As Double
        Dim J, L As Integer
        Dim FlagHTemporaire As Boolean
        Dim Flag2HTemporaire As UInteger
        Dim LN As Integer
        Dim LRecupLat As Double
        Dim LTanLat As Double
        Dim LMinEst, LMaxEst, LMi12 As Double
        Dim LDebEpsilon, LAzStyle As Double

        LRecupLat = RécupLat
        LTanLat = Tan(LRecupLat)
        LDebEpsilon = -Epsilon * JP_GR

        ' En Hémisphère Sud, l'origine des gisements se fait à 180° puisque les heures temporaires
        ' se lisent d'Est en Ouest, un 12h Temporaire se placera donc en adoptant un gisement de 
        ' origine 180° auquel il faut ajouter l'azimut (180° + Azimut)
        Origine = pi

        ' On fait l'hypothèse que la latitude est trop faible pour obtenir la durée d'onde du
        ' jour le plus long pour l'hémisphère Sud, soit en équateriel par exemple.
        LAzStyle = 360 - RécupPosStyle
        Flag2HTemporaire = 0

        ' on traite le cas où aucun jour ne dépasse une durée plus longue que celui des
        ' l'équinoxe
        If ((LRecupLat * JP_RDD) <= 58) Then
            ReDim HTempo(13, 2)
            For L = 0 To 12
                FlagHTemporaire = False
                For J = 0 To 188
                    LHtabulé = LDebEpsilon + J * 0.0043633231299858195
                    If J = 188 Then
                        LHtabulé = Epsilon * JP_GR
                    End If
                    CosAnHo = LTanLat * Tan(LHtabulé)
                    ' Calcul de la période pour chaque mois
                    LMinEst = (Acos(CosAnHo) * JP_RDD)
                    LMaxEst = (360 - (Acos(CosAnHo) * JP_RDD))
                    PasCotAn = Abs(LMaxEst - LMinEst) / 12
                    LMi12 = LMinEst * JP_DDR + PasCotAn * L * JP_DDR
                    ' Bug de l'hémisphère Sud, Module 1.
                    If L = 6 Then
                        LMi12 += 0.00001
                    End If

                    CotAnHo = 1 / Tan(LMi12)

                    TanAtab = (CosLat / (CosDec * CotAnHo + SinDec * SinLat))
                    LN = CInt(Fix(((LGmaxRad - LGminRad) * JP_RDD) / PasCotAn))
                    Atab = Atan(TanAtab)
                    ' If LMi12 equals pi exactly and Atab < 0, none of these three tests fires.
                    ' Origine then keeps the previous sample's value, or the pi set before the
                    ' loops.
                    If LMi12 < pi And Atab < 0 Then
                        Origine = pi
                    End If
                    If LMi12 > pi And Atab < 0 Then
                        Origine = 2 * pi
                    End If
                    If Atab >= 0 Then
                        Origine = pi
                    End If
                    ' Atab and Gisement end up differing by 0, pi or 2pi. For example, a raw angle
                    ' of 0.4 before pi gives Gisement = pi + 0.4 but Atab = 0.4. A difference of
                    ' pi flips the signs of LS2 and LS3 below.
                    Gisement = Origine + (Atab)
                    If Atab > 0 Then
                        Atab = -(pi - Atab)
                    End If
                    If LMi12 <= pi And Atab < 0 Then
                        Atab += pi
                    End If

                    LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))

                    LAtsst = AtSst - Atab
                    LS2 = Sst * Sin(LAtsst)
                    LS3 = Sst * Cos(LAtsst)
                    LSS3 = Sqrt(Pow(Abs(LS2), 2) + Pow(Sd, 2))
                    LS4 = Abs(Atan(LSS3 / LS3))
                    If Abs(LAzStyle * JP_DDR - Gisement) >= pi / 2 Then
                        LS4 = pi - LS4
                    End If
                    LS6 = LS4 - LHtabulé
                    LS7 = LSS3 * Tan(LS6) + LS3
                    LRd = LS7 * Cos(Gisement)
                    If FlagHTemporaire = False Then
                        If LRd < ySd + 0.000001 Then
                            HTempo(L, 0).NH = L
                            HTempo(L, 0).x1 = -(LS7 * Sin(Gisement))
                            HTempo(L, 0).y1 = (LS7 * Cos(Gisement))
                            FlagHTemporaire = True
                        End If
                        If LS7 > LimRDec Then
                            HTempo(L, 0).NH = Nothing
                            HTempo(L, 0).x1 = 0
                            HTempo(L, 0).y1 = 0
                            FlagHTemporaire = False
                        End If
                        If LS7 + LS3 < 0 Then
                            HTempo(L, 0).NH = Nothing
                            HTempo(L, 0).x1 = 0
                            HTempo(L, 0).y1 = 0
                            FlagHTemporaire = False
                        End If

                    End If
                    If FlagHTemporaire = True Then
                        If LS7 > LimRDec Then
                            Exit For
                        End If
                        If LS7 < 0 Then
                            Exit For
                        End If
                        If LRd < ySd + 0.000001 Then
                            HTempo(L, 1).NH = L
                            HTempo(L, 1).x2 = -(LS7 * Sin(Gisement))
                            HTempo(L, 1).y2 = (LS7 * Cos(Gisement))

                            HTempo(L, 1).Nx = HTempo(L, 1).x2
                            HTempo(L, 1).Ny = HTempo(L, 1).y2
                        End If
                    End If

                Next J
            Next L

            For L = 0 To 12
                If HTempo(L, 0).y1 > ySd + 0.000001 Then
                    HTempo(L, 0).NH = Nothing
                    HTempo(L, 0).x1 = 0
                    HTempo(L, 0).y1 = 0
                    HTempo(L, 1).NH = Nothing
                    HTempo(L, 1).x2 = 0
                    HTempo(L, 1).y2 = 0
                End If
                If HTempo(L, 0).x1 = HTempo(L, 1).x2 And HTempo(L, 0).y1 = HTempo(L, 1).y2 Then
                    HTempo(L, 0).NH = Nothing
                    HTempo(L, 0).x1 = 0
                    HTempo(L, 0).y1 = 0
                    HTempo(L, 1).NH = Nothing
                    HTempo(L, 1).x2 = 0
                    HTempo(L, 1).y2 = 0
                End If
                ' The west wall keeps hours 12 − LN to 12. For example, LN = 6 keeps hours 6 to
                ' 12.
                If L < 12 - LN Then
                    HTempo(L, 0).NH = Nothing
                    HTempo(L, 0).x1 = 0
                    HTempo(L, 0).y1 = 0
                    HTempo(L, 1).NH = Nothing
                    HTempo(L, 1).x2 = 0
                    HTempo(L, 1).y2 = 0
                End If
            Next L
        End If

        ' Cas où la latitude autorise l'observation de la durée d'onde du
        ' jour le plus long. Hémisphère Sud, latitude 59° et plus
        ' On commence par calculer la période la plus longue et celle la plus courte
        If ((LRecupLat * JP_RDD) > 58) Then
            ReDim HTempo(13, 189)
            For L = 0 To 12
                FlagHTemporaire = False
                For J = 0 To 188
                    LHtabulé = LDebEpsilon + J * 0.0043633231299858195
                    If J = 188 Then
                        LHtabulé = Epsilon * JP_GR
                    End If
                    CosAnHo = LTanLat * Tan(LHtabulé)
                    ' Calcul de la période pour chaque mois
                    LMinEst = (Acos(CosAnHo) * JP_RDD)
                    LMaxEst = (360 - (Acos(CosAnHo) * JP_RDD))
                    PasCotAn = (Abs(LMaxEst - LMinEst) / 12)
                    LMi12 = LMinEst * JP_DDR + PasCotAn * L * JP_DDR
                    If L = 6 Then LMi12 += 0.00001
                    CotAnHo = 1 / Tan(LMi12)

                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    LN = CInt(Fix(((LGmaxRad - LGminRad) * JP_RDD) / PasCotAn))

                    Atab = Atan(TanAtab)
                    If LMi12 < pi And Atab < 0 Then
                        Origine = pi
                    End If
                    If LMi12 > pi And Atab < 0 Then
                        Origine = 2 * pi
                    End If
                    If Atab >= 0 Then
                        Origine = pi
                    End If
                    Gisement = Origine + (Atab)
                    If Atab > 0 Then
                        Atab = -(pi - Atab)
                    End If
                    If LMi12 <= pi And Atab < 0 Then
                        Atab += pi
                    End If

                    ' Limitation de la droite d'horizon à x2 (DeltaX2) dimensions du diagramme
                    LimiteHorizon = Abs(DeltaHorizon / Cos(Atab))

                    LAtsst = AtSst - Atab
                    LS2 = Sst * Sin(LAtsst)
                    LS3 = Sst * Cos(LAtsst)
                    LSS3 = Sqrt(Pow(Abs(LS2), 2) + Pow(Sd, 2))
                    LS4 = Abs(Atan(LSS3 / LS3))
                    If Abs(LAzStyle * JP_DDR - Gisement) >= pi / 2 Then
                        LS4 = pi - LS4
                    End If
                    LS6 = LS4 - LHtabulé
                    LS7 = LSS3 * Tan(LS6) + LS3
                    ' on vérifie si Rd dépasse ymax ou ymin
                    LRd = LS7 * Cos(Gisement)

                    ' si RD hauteur > ymax , alors on remet HTempo à 0 
                    ' si LS7 < LimRDec et Rd > ymax, alors  LS7 = Nothing pour retrouver Rd = ymax
                    ' Calcul des points limites pour tracer la première heure temporaire de lever.
                    ' On décale lorsque Rd = ymax. la valeur de HTempo dans la colonne XY
                    If FlagHTemporaire = False Then
                        If LRd > ySd + 0.000001 Then
                            HTempo(L, J).NH = Nothing
                            HTempo(L, J).x1 = 0
                            HTempo(L, J).y1 = 0
                            ' si RD hauteur > ymin : cas du lever
                        Else
                            If LS7 > LimRDec Then
                                HTempo(L, J).NH = Nothing
                                HTempo(L, J).x1 = 0
                                HTempo(L, J).y1 = 0
                            Else
                                If LS7 + LS3 < 0 Then
                                    HTempo(L, J).NH = Nothing
                                    HTempo(L, J).x1 = 0
                                    HTempo(L, J).y1 = 0
                                Else
                                    HTempo(L, J).NH = L
                                    HTempo(L, J).x1 = -(LS7 * Sin(Gisement))
                                    HTempo(L, J).y1 = (LS7 * Cos(Gisement))

                                    HTempo(L, J).Nx = HTempo(L, J).x1
                                    HTempo(L, J).Ny = HTempo(L, J).y1
                                    If FlagHTemporaire = False Then
                                        FlagHTemporaire = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If FlagHTemporaire = True Then
                        HTempo(L, J).NH = L
                        HTempo(L, J).x1 = -(LS7 * Sin(Gisement))
                        HTempo(L, J).y1 = (LS7 * Cos(Gisement))
                        HTempo(L, J).Nx = 0
                        HTempo(L, J).Ny = 0
                        If J = 188 Then
                            HTempo(L, 188).Nx = -(LS7 * Sin(Gisement))
                            HTempo(L, 188).Ny = (LS7 * Cos(Gisement))
                        End If
                    End If

                Next J
            Next L
            For L = 0 To 12
                For J = 0 To 188
                    If HTempo(L, J).y1 > ySd + 0.000001 Then
                        HTempo(L, J).NH = Nothing
                        HTempo(L, J).x1 = 0
                        HTempo(L, J).y1 = 0
                    End If
                    If L < 12 - LN Then
                        HTempo(L, J).NH = Nothing
                        HTempo(L, J).x1 = 0
                        HTempo(L, J).y1 = 0
                    End If
                Next J
            Next L
        End If
        If FlagCalculTableOk = True Then
            TrimTEMPORAIRES()
        End If

    End Sub

End Class
