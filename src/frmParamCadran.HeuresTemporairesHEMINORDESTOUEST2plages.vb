' Builds the temporary-hour table for a wall dial in the form-level array HTempo, using two
' near-mirror routines whose names end in EST and OUEST. Each routine sweeps 13 hour indices J
' against 189 samples of Milieu. Each sample pair gives an hour angle, a line direction Gisement
' and a length Hauteur, and the routine keeps the points that pass the ySd, LimRDec and Hauteur +
' Alpha2 tests. Latitude decides the storage: when LatRadians * JP_RDD is at most 58, only a start
' and an end point are kept per hour; above 58, every sample is kept as a polyline. Both routines
' overwrite shared form state such as Origine, Gisement, Atab and CosAnho, then call
' TrimTEMPORAIRES when FlagCalculTableOk is set.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The EST and OUEST routines share the sampling, the hour spacing, the storage and the
    ''' cleanup. They differ in how Gisement and Atab are put into their quadrant, in how HtAzim is
    ''' reflected, in dropping the midpoint hour J = 6, and in which end of the hour range the Lim
    ''' test clears.
    ''' </summary>
    Private Sub HeuresTemporairesHEMINORDEST2plages() 'Dans les cadrans murale on ajoute les heures paires 1 seuls plan rectiligne avec deux plages valides
        Const Pi As Double = JP_Pi
        Dim LatRadians, Tangente, Milieu, REp, AHS1, AHS2, Decalage As Double 'variables double precision
        Dim AngleGisement As Double
        Dim Hs, HtCoupe, HtAzim, Alpha2, Distance As Double
        Dim Alpha, Hauteur, x3 As Double
        Dim I, J As Integer 'Variables entieres
        Dim PresenceTempo As Boolean
        Dim Lim As Integer
        ' Tangente feeds CosAnho for every sample. REp and Epsilon * JP_GR are the two ends of the
        ' Milieu sweep.
        LatRadians = RécupLat
        Tangente = Math.Tan(LatRadians)
        REp = -Epsilon * JP_GR
        Origine = 0
        ' The tests <= 58 and > 58 are complementary, so for an ordinary latitude exactly one
        ' branch fills HTempo.
        If LatRadians * JP_RDD <= 58 Then
            ' ReDim without Preserve reallocates HTempo with default-zero entries, so nothing from
            ' an earlier run survives. In this branch, column 0 holds an hour's first kept point
            ' (x1, y1) and column 1 holds its last kept point (x2, y2).
            ReDim HTempo(13, 2)
            For J = 0 To 12
                ' PresenceTempo records that hour J has found its first in-range point. It is
                ' reset for each hour, so each line is traced on its own.
                PresenceTempo = False
                For I = 0 To 188
                    Milieu = REp + I * 0.25 * JP_DDR '(1.25%180.0)*d2R
                    ' The last sample is pinned to +Epsilon*JP_GR, mirroring REp, so
                    ' the sweep ends exactly there rather than at REp + 188*0.25°.
                    If I = 188 Then Milieu = Epsilon * JP_GR
                    CosAnho = Tangente * Math.Tan(Milieu)
                    ' AHS1 and AHS2 are symmetric about 180, so the span AHS2 - AHS1 equals 360 -
                    ' 2*AHS1. When |CosAnho| exceeds 1, Math.Acos returns NaN and so does every
                    ' value built from it. In this branch every comparison with NaN is False, so
                    ' such a sample stores nothing.
                    AHS1 = Math.Acos(CosAnho) * JP_RDD
                    AHS2 = (360 - Math.Acos(CosAnho) * JP_RDD)
                    ' Decalage is one twelfth of the span, so AngleGisement runs from AHS1 at J =
                    ' 0 to AHS2 at J = 12. Example: AHS1 = 90 gives AHS2 = 270 and Decalage = 15,
                    ' and J = 6 gives 180, which is Pi after JP_DDR. Algebraically, AHS1 + 6*(360
                    ' - 2*AHS1)/12 = 180, so J = 6 is the midpoint.
                    Decalage = Math.Abs(AHS2 - AHS1) / 12
                    ' The span divided by one twelfth of itself is 12 in exact arithmetic. Fix
                    ' truncates, so a quotient just under 12 yields 11. The cleanup loop reads
                    ' only the Lim left by the last sample computed.
                    Lim = CInt(Fix((AHS2 - AHS1) / Decalage))
                    AngleGisement = (AHS1 * JP_DDR) + (Decalage * J * JP_DDR)
                    CotAnHo = 1 / Math.Tan(AngleGisement)
                    ' Math.Atan returns values in (-Pi/2, Pi/2) and so loses the quadrant. The
                    ' tests that follow restore it from the sign of Atab and the side of Pi that
                    ' AngleGisement is on.
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)
                    ' These lines run in order and later ones override earlier ones. Below Pi,
                    ' Atab 0.3 gives Gisement 0.3 and Atab -0.3 gives Pi - 0.3. Above Pi, Atab 0.3
                    ' gives Pi + 0.3 and Atab -0.3 gives 2*Pi - 0.3. Gisement therefore stays in
                    ' [0, 2*Pi).
                    If Atab >= 0 Then Origine = 0
                    If Atab < 0 Then Origine = (Pi)
                    If AngleGisement > Pi And Atab > 0 Then Origine = (Pi)
                    If AngleGisement > Pi And Atab < 0 Then Origine = (2 * Pi)
                    Gisement = (Origine) + Atab
                    ' Atab is shifted only after Gisement is fixed, so the shift changes Hs and
                    ' the later trigonometry but not the direction of the line. A negative Atab
                    ' below Pi moves into (Pi/2, Pi), and a positive Atab above Pi moves into (Pi,
                    ' 3*Pi/2).
                    If AngleGisement < Pi And Atab < 0 Then Atab = Atab + (Pi)
                    If AngleGisement > Pi And Atab > 0 Then Atab = Atab + (Pi)
                    ' When Math.Cos(Atab) is zero, the Double division gives an infinite
                    ' LimiteHorizon and raises no error.
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))
                    ' Sst is split into its sine and cosine parts along Hs. Distance combines
                    ' HtCoupe with Sd, and HtAzim lies in [0, Pi/2] because of Math.Abs.
                    Hs = AtSst - Atab
                    HtCoupe = Sst * Math.Sin(Hs)
                    Alpha2 = Sst * Math.Cos(Hs)
                    Distance = Math.Sqrt(Math.Pow(Math.Abs(HtCoupe), 2) + Math.Pow(Sd, 2))
                    HtAzim = Math.Abs(Math.Atan(Distance / Alpha2))
                    ' HtAzim becomes Pi - HtAzim when Gisement and RécupPosStyle (converted with
                    ' JP_DDR) differ by at least Pi/2 but less than 3*Pi/2. For example, 0.4
                    ' becomes about 2.74.
                    If Math.Abs(Gisement - RécupPosStyle * JP_DDR) < (3 / 2 * Pi) Then
                        If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= ((Pi) / 2) Then
                            HtAzim = Pi - HtAzim
                        End If
                    End If
                    Alpha = HtAzim - Milieu
                    ' Hauteur is the length along direction Gisement. Its sine projection is x and
                    ' its cosine projection is y, so x3 is the y that gets tested against ySd with
                    ' a 0.000001 tolerance.
                    Hauteur = Distance * Math.Tan(Alpha) + Alpha2
                    x3 = (Hauteur * Math.Cos(Gisement))
                    ' Until a point is kept, these tests run in sequence and later ones can undo
                    ' the first. A sample under ySd is stored, then discarded again if Hauteur
                    ' exceeds LimRDec, if Hauteur + Alpha2 is negative, or if J = 6 when
                    ' LatRadians * JP_RDD exceeds 35.
                    If PresenceTempo = False Then
                        If x3 < ySd + 0.000001 Then
                            HTempo(J, 0).NH = J
                            HTempo(J, 0).x1 = (Hauteur * Math.Sin(Gisement))
                            HTempo(J, 0).y1 = (Hauteur * Math.Cos(Gisement))
                            PresenceTempo = True
                        End If
                        If Hauteur > LimRDec Then
                            HTempo(J, 0).NH = Nothing
                            HTempo(J, 0).x1 = 0
                            HTempo(J, 0).y1 = 0
                            PresenceTempo = False
                        End If
                        If Hauteur + Alpha2 < 0 Then
                            HTempo(J, 0).NH = Nothing
                            HTempo(J, 0).x1 = 0
                            HTempo(J, 0).y1 = 0
                            PresenceTempo = False
                        End If
                        ' J = 6 is the hour whose AngleGisement sits on Pi, where Math.Tan is near
                        ' zero and CotAnHo is very large. Above 35, this branch never starts that
                        ' hour's line.
                        If J = 6 And LatRadians * JP_RDD > 35 Then
                            HTempo(J, 0).NH = Nothing
                            HTempo(J, 0).x1 = 0
                            HTempo(J, 0).y1 = 0
                            PresenceTempo = False
                        End If
                    End If
                    If PresenceTempo = True Then
                        If Hauteur > LimRDec Then Exit For
                        If Hauteur < 0 Then Exit For
                        If x3 < ySd + 0.000001 Then
                            HTempo(J, 1).NH = J
                            HTempo(J, 1).x2 = (Hauteur * Math.Sin(Gisement))
                            HTempo(J, 1).y2 = (Hauteur * Math.Cos(Gisement))
                            HTempo(J, 1).Nx = HTempo(J, 1).x2
                            HTempo(J, 1).Ny = HTempo(J, 1).y2
                        End If
                    End If
                Next
            Next
            ' The cleanup clears both columns of an hour together, so the drawn segment either
            ' keeps both of its ends or vanishes.
            For J = 0 To 12
                If HTempo(J, 0).y1 > ySd + 0.000001 Then
                    HTempo(J, 0).NH = Nothing
                    HTempo(J, 0).x1 = 0
                    HTempo(J, 0).y1 = 0
                    HTempo(J, 1).NH = Nothing
                    HTempo(J, 1).x2 = 0
                    HTempo(J, 1).y2 = 0
                End If
                ' Equal start and end points mean only one sample passed. Hours never started also
                ' match here, because all four coordinates are still zero.
                If HTempo(J, 0).x1 = HTempo(J, 1).x2 And HTempo(J, 0).y1 = HTempo(J, 1).y2 Then
                    HTempo(J, 0).NH = Nothing
                    HTempo(J, 0).x1 = 0
                    HTempo(J, 0).y1 = 0
                    HTempo(J, 1).NH = Nothing
                    HTempo(J, 1).x2 = 0
                    HTempo(J, 1).y2 = 0
                End If
                ' With Lim at 12, no hour is cleared. If truncation gave 11, hour 12 is dropped.
                If J > Lim Then
                    HTempo(J, 0).NH = Nothing
                    HTempo(J, 0).x1 = 0
                    HTempo(J, 0).y1 = 0
                    HTempo(J, 1).NH = Nothing
                    HTempo(J, 1).x2 = 0
                    HTempo(J, 1).y2 = 0
                End If
            Next
        End If
        ' Each sample gets its own slot HTempo(J, I), so an hour becomes a polyline of up to 189
        ' points.
        If LatRadians * JP_RDD > 58 Then 'Latitude positive
            ReDim HTempo(13, 189)
            For J = 0 To 12
                PresenceTempo = False
                For I = 0 To 188
                    Milieu = REp + I * 0.25 * JP_DDR '(1.25%180.0)*d2R
                    If I = 188 Then Milieu = Epsilon * JP_GR
                    CosAnho = Tangente * Math.Tan(Milieu)
                    AHS1 = Math.Acos(CosAnho) * JP_RDD
                    AHS2 = (360 - Math.Acos(CosAnho) * JP_RDD)
                    Decalage = Math.Abs(AHS2 - AHS1) / 12
                    Lim = CInt(Fix((AHS2 - AHS1) / Decalage))
                    AngleGisement = (AHS1 * JP_DDR) + (Decalage * J * JP_DDR)
                    CotAnHo = 1.0 / Math.Tan(AngleGisement)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)
                    If Atab >= 0 Then Origine = 0
                    If Atab < 0 Then Origine = (Pi)
                    If AngleGisement > Pi And Atab > 0 Then Origine = (Pi)
                    If AngleGisement > Pi And Atab < 0 Then Origine = (2 * Pi)
                    Gisement = (Origine) + Atab
                    If AngleGisement < Pi And Atab < 0 Then Atab = Atab + (Pi)
                    If AngleGisement > Pi And Atab > 0 Then Atab = Atab + (Pi)
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))
                    Hs = AtSst - Atab
                    HtCoupe = Sst * Math.Sin(Hs)
                    Alpha2 = Sst * Math.Cos(Hs)
                    Distance = Math.Sqrt(Math.Pow(Math.Abs(HtCoupe), 2) + Math.Pow(Sd, 2))
                    HtAzim = Math.Abs(Math.Atan(Distance / Alpha2))
                    If Math.Abs(Gisement - RécupPosStyle * JP_DDR) < (3 / 2 * Pi) Then
                        If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= ((Pi) / 2) Then
                            HtAzim = Pi - HtAzim
                        End If
                    End If
                    Alpha = HtAzim - Milieu
                    Hauteur = Distance * Math.Tan(Alpha) + Alpha2
                    x3 = (Hauteur * Math.Cos(Gisement))
                    ' Before the first kept point, the tests are exclusive and ordered: above ySd,
                    ' above LimRDec, Hauteur + Alpha2 below zero, then J = 6 at any latitude in
                    ' this branch. A sample that passes all four starts the line.
                    If PresenceTempo = False Then
                        If x3 > ySd + 0.000001 Then 'Supérieur à Limite T2
                            HTempo(J, I).NH = Nothing
                            HTempo(J, I).x1 = 0
                            HTempo(J, I).y1 = 0
                        ElseIf Hauteur > LimRDec Then 'Supérieur à limite bdc
                            HTempo(J, I).NH = Nothing
                            HTempo(J, I).x1 = 0
                            HTempo(J, I).y1 = 0
                        ElseIf Hauteur + Alpha2 < 0 Then 'Ombre portée
                            HTempo(J, I).NH = Nothing
                            HTempo(J, I).x1 = 0
                            HTempo(J, I).y1 = 0
                        ElseIf J = 6 Then 'Midi
                            HTempo(J, I).NH = Nothing
                            HTempo(J, I).x1 = 0
                            HTempo(J, I).y1 = 0
                        Else 'Donc on est dans la bonne plage horizontale
                            HTempo(J, I).NH = J
                            HTempo(J, I).x1 = (Hauteur * Math.Sin(Gisement))
                            HTempo(J, I).y1 = (Hauteur * Math.Cos(Gisement))
                            HTempo(J, I).Nx = HTempo(J, I).x1
                            HTempo(J, I).Ny = HTempo(J, I).y1
                            If PresenceTempo = False Then PresenceTempo = True
                        End If
                    End If
                    ' This block runs for the very sample that started the line, so the Nx and Ny
                    ' set just above are reset to 0 at once. After the start, every sample is
                    ' stored without the ySd, LimRDec or Hauteur + Alpha2 tests. Only I = 188
                    ' keeps Nx and Ny, as the end of the polyline.
                    If PresenceTempo = True Then
                        HTempo(J, I).NH = J
                        HTempo(J, I).x1 = (Hauteur * Math.Sin(Gisement))
                        HTempo(J, I).y1 = (Hauteur * Math.Cos(Gisement))
                        HTempo(J, I).Nx = 0
                        HTempo(J, I).Ny = 0
                        If I = 188 Then
                            HTempo(J, 188).Nx = (Hauteur * Math.Sin(Gisement))
                            HTempo(J, 188).Ny = (Hauteur * Math.Cos(Gisement))
                        End If
                    End If
                Next
            Next
            ' Because storing after the start is unconditional, this pass is what removes samples
            ' lying above ySd. It clears samples one by one, so an hour can lose points from the
            ' middle or from its end.
            For J = 0 To 12
                For I = 0 To 188
                    If HTempo(J, I).y1 > ySd + 0.000001 Then
                        HTempo(J, I).NH = Nothing
                        HTempo(J, I).x1 = 0
                        HTempo(J, I).y1 = 0
                    End If
                    ' Lim comes from the last sample of hour 12, and it applies to every hour
                    ' here.
                    If J > Lim Then
                        HTempo(J, I).NH = Nothing
                        HTempo(J, I).x1 = 0
                        HTempo(J, I).y1 = 0
                    End If
                Next
            Next
        End If
        ' TrimTEMPORAIRES runs only after HTempo is fully built and filtered, and only when
        ' FlagCalculTableOk is True.
        If FlagCalculTableOk = True Then TrimTEMPORAIRES()
    End Sub

    ''' <summary>
    ''' This variant uses the same sweep, storage and cleanup as the EST routine. Here the quadrant
    ''' handling is split at AngleGisement = Pi, the midpoint hour J = 6 is not excluded, and the
    ''' Lim test clears hours from the low end.
    ''' </summary>
    Private Sub HeuresTemporairesHEMINORDOUEST2plages() 'Dans les cadrans murale on ajoute les heures paires 1 seuls plan rectiligne avec deux plages valides
        Const Pi As Double = JP_Pi
        Dim LatRadians, Tangente, Milieu, REp, AHS1, AHS2, Decalage As Double 'variables double precision
        Dim AngleGisement As Double
        Dim Hs, HtCoupe, HtAzim, Alpha2, Distance As Double
        Dim Alpha, Hauteur, x3 As Double
        Dim I, J As Integer 'Variables entieres
        Dim PresenceTempo As Boolean
        Dim Lim As Integer
        LatRadians = RécupLat
        Tangente = Math.Tan(LatRadians)
        REp = -Epsilon * JP_GR
        Origine = 0
        If LatRadians * JP_RDD <= 58 Then
            ReDim HTempo(13, 2)
            For J = 0 To 12
                PresenceTempo = False
                For I = 0 To 188
                    Milieu = REp + I * 0.25 * JP_DDR '(1.25%180.0)*d2R
                    If I = 188 Then Milieu = Epsilon * JP_GR
                    CosAnho = Tangente * Math.Tan(Milieu)
                    AHS1 = Math.Acos(CosAnho) * JP_RDD
                    AHS2 = (360 - Math.Acos(CosAnho) * JP_RDD)
                    Decalage = Math.Abs(AHS2 - AHS1) / 12
                    Lim = CInt(Fix((AHS2 - AHS1) / Decalage))
                    AngleGisement = (AHS1 * JP_DDR) + (Decalage * J * JP_DDR)
                    CotAnHo = 1 / Math.Tan(AngleGisement)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)

                    ' Below Pi, Atab 0.3 gives Origine 0 and Gisement 0.3, while Atab -0.3 gives
                    ' Gisement Pi - 0.3 and then Atab becomes Pi - 0.3. If Atab is exactly 0,
                    ' neither test matches, so Origine keeps its value from the previous sample.
                    If AngleGisement < Pi Then
                        If Atab > 0 Then Origine = 0
                        If Atab < 0 Then Origine = (Pi)
                        If AngleGisement > Pi And Atab > 0 Then Origine = (Pi)
                        Gisement = (Origine) + Atab
                        If Atab < 0 Then Atab = Atab + (Pi)
                        If AngleGisement > Pi And Atab > 0 And Atab < (Pi / 2) Then Atab = Atab + (Pi)
                        LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))
                    End If
                    ' At or above Pi, Atab 0.4 gives Origine Pi and Gisement Pi + 0.4, and then
                    ' Atab becomes 0.4 - Pi. Atab -0.4 gives Origine 2*Pi and Gisement 2*Pi - 0.4,
                    ' and Atab stays -0.4. The 0.0003 nudge applies only when the floating-point
                    ' AngleGisement equals Pi exactly.
                    If AngleGisement >= Pi Then
                        If AngleGisement = Pi Then
                            Atab = Atab + 0.0003 'On gruge en floly le déclin = 0 !
                            Origine = (Pi)
                        End If
                        If AngleGisement < Pi And Atab < 0 Then Origine = (Pi)
                        If AngleGisement > Pi And Atab < 0 Then Origine = (2 * Pi)
                        If Atab >= 0 Then Origine = (Pi)
                        Gisement = (Origine) + Atab
                        If Atab > 0 Then Atab = -((Pi) - Atab)
                        If AngleGisement <= Pi And Atab < 0 Then Atab = Atab + (Pi)
                        If AngleGisement = Pi Then Atab = Atab + (Pi)
                        LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))
                    End If
                    Hs = AtSst - Atab
                    HtCoupe = Sst * Math.Sin(Hs)
                    Alpha2 = Sst * Math.Cos(Hs)
                    Distance = Math.Sqrt(Math.Pow(Math.Abs(HtCoupe), 2) + Math.Pow(Sd, 2))
                    HtAzim = Math.Abs(Math.Atan(Distance / Alpha2))
                    If AngleGisement < Pi Then
                        If Math.Abs(Gisement - RécupPosStyle * JP_DDR) < (3 / 2 * Pi) Then
                            If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= ((Pi) / 2) Then
                                HtAzim = Pi - HtAzim
                            End If
                        End If
                    End If
                    ' At or above Pi, the reflection depends only on a separation of at least Pi/2
                    ' from RécupPosStyle. The 3*Pi/2 upper bound used below Pi does not apply
                    ' here.
                    If AngleGisement >= Pi Then
                        If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= ((Pi) / 2) Then
                            HtAzim = Pi - HtAzim
                        End If
                    End If
                    Alpha = HtAzim - Milieu
                    Hauteur = Distance * Math.Tan(Alpha) + Alpha2
                    x3 = (Hauteur * Math.Cos(Gisement))
                    ' These are the same start-point tests as in the EST routine but without the J
                    ' = 6 case, so the midpoint hour can be kept at any latitude.
                    If PresenceTempo = False Then
                        If x3 < ySd + 0.000001 Then
                            HTempo(J, 0).NH = J
                            HTempo(J, 0).x1 = (Hauteur * Math.Sin(Gisement))
                            HTempo(J, 0).y1 = (Hauteur * Math.Cos(Gisement))
                            PresenceTempo = True
                        End If
                        If Hauteur > LimRDec Then
                            HTempo(J, 0).NH = Nothing
                            HTempo(J, 0).x1 = 0
                            HTempo(J, 0).y1 = 0
                            PresenceTempo = False
                        End If
                        If Hauteur + Alpha2 < 0 Then
                            HTempo(J, 0).NH = Nothing
                            HTempo(J, 0).x1 = 0
                            HTempo(J, 0).y1 = 0
                            PresenceTempo = False
                        End If
                    End If
                    If PresenceTempo = True Then
                        If Hauteur > LimRDec Then Exit For
                        If Hauteur < 0 Then Exit For
                        If x3 < ySd + 0.000001 Then
                            HTempo(J, 1).NH = J
                            HTempo(J, 1).x2 = (Hauteur * Math.Sin(Gisement))
                            HTempo(J, 1).y2 = (Hauteur * Math.Cos(Gisement))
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
                If HTempo(J, 0).x1 = HTempo(J, 1).x2 And HTempo(J, 0).y1 = HTempo(J, 1).y2 Then
                    HTempo(J, 0).NH = Nothing
                    HTempo(J, 0).x1 = 0
                    HTempo(J, 0).y1 = 0
                    HTempo(J, 1).NH = Nothing
                    HTempo(J, 1).x2 = 0
                    HTempo(J, 1).y2 = 0
                End If
                ' This mirrors the EST test. With Lim at 12, 12 - Lim is 0 and nothing is cleared;
                ' with Lim at 11, hour 0 is dropped.
                If J < (12 - Lim) Then
                    HTempo(J, 0).NH = Nothing
                    HTempo(J, 0).x1 = 0
                    HTempo(J, 0).y1 = 0
                    HTempo(J, 1).NH = Nothing
                    HTempo(J, 1).x2 = 0
                    HTempo(J, 1).y2 = 0
                End If
            Next
        End If
        ' This branch uses per-sample polyline storage, as in the EST routine, with the OUEST
        ' quadrant rules.
        If LatRadians * JP_RDD > 58 Then 'Latitude positive
            ReDim HTempo(13, 189)
            For J = 0 To 12
                PresenceTempo = False
                For I = 0 To 188
                    Milieu = REp + I * 0.25 * JP_DDR '(1.25%180.0)*d2R
                    If I = 188 Then Milieu = Epsilon * JP_GR
                    CosAnho = Tangente * Math.Tan(Milieu)
                    AHS1 = Math.Acos(CosAnho) * JP_RDD
                    AHS2 = (360 - Math.Acos(CosAnho) * JP_RDD)
                    Decalage = Math.Abs(AHS2 - AHS1) / 12
                    Lim = CInt(Fix((AHS2 - AHS1) / Decalage))
                    AngleGisement = (AHS1 * JP_DDR) + (Decalage * J * JP_DDR)
                    CotAnHo = 1 / Math.Tan(AngleGisement)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)
                    If AngleGisement < Pi Then
                        If Atab > 0 Then Origine = 0
                        If Atab < 0 Then Origine = (Pi)
                        If AngleGisement > Pi And Atab > 0 Then Origine = (Pi)
                        Gisement = (Origine) + Atab
                        If Atab < 0 Then Atab = Atab + (Pi)
                        If AngleGisement > Pi And Atab > 0 And Atab < (Pi / 2) Then Atab = Atab + (Pi)
                        LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))
                    End If
                    If AngleGisement >= Pi Then
                        If AngleGisement = Pi Then
                            Atab = Atab + 0.0003 'On gruge en floly le déclin = 0 !
                            Origine = (Pi)
                        End If
                        If AngleGisement < Pi And Atab < 0 Then Origine = (Pi)
                        If AngleGisement > Pi And Atab < 0 Then Origine = (2 * Pi)
                        If Atab >= 0 Then Origine = (Pi)
                        Gisement = (Origine) + Atab
                        If Atab > 0 Then Atab = -((Pi) - Atab)
                        If AngleGisement <= Pi And Atab < 0 Then Atab = Atab + (Pi)
                        If AngleGisement = Pi Then Atab = Atab + (Pi)
                        LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))
                    End If
                    Hs = AtSst - Atab
                    HtCoupe = Sst * Math.Sin(Hs)
                    Alpha2 = Sst * Math.Cos(Hs)
                    Distance = Math.Sqrt(Math.Pow(Math.Abs(HtCoupe), 2) + Math.Pow(Sd, 2))
                    HtAzim = Math.Abs(Math.Atan(Distance / Alpha2))
                    If AngleGisement < Pi Then
                        If Math.Abs(Gisement - RécupPosStyle * JP_DDR) < (3 / 2 * Pi) Then
                            If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= ((Pi) / 2) Then
                                HtAzim = Pi - HtAzim
                            End If
                        End If
                    End If
                    ' The test is strictly above Pi here. A sample whose AngleGisement is exactly
                    ' Pi therefore gets no reflection in this branch, while the low-latitude
                    ' branch uses >= Pi.
                    If AngleGisement > Pi Then
                        If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= ((Pi) / 2) Then
                            HtAzim = Pi - HtAzim
                        End If
                    End If
                    Alpha = HtAzim - Milieu
                    Hauteur = Distance * Math.Tan(Alpha) + Alpha2
                    x3 = (Hauteur * Math.Cos(Gisement))
                    ' The ordered start tests match the EST routine minus the J = 6 case. As
                    ' there, the first passing sample starts an hour that keeps every later
                    ' sample.
                    If PresenceTempo = False Then
                        If x3 > ySd + 0.000001 Then 'Supérieur à Limite T2
                            HTempo(J, I).NH = Nothing
                            HTempo(J, I).x1 = 0
                            HTempo(J, I).y1 = 0
                        ElseIf Hauteur > LimRDec Then 'Supérieur à limite bdc
                            HTempo(J, I).NH = Nothing
                            HTempo(J, I).x1 = 0
                            HTempo(J, I).y1 = 0
                        ElseIf Hauteur + Alpha2 < 0 Then 'Ombre portée
                            HTempo(J, I).NH = Nothing
                            HTempo(J, I).x1 = 0
                            HTempo(J, I).y1 = 0
                        Else 'Donc on est dans la bonne plage horizontale
                            HTempo(J, I).NH = J
                            HTempo(J, I).x1 = (Hauteur * Math.Sin(Gisement))
                            HTempo(J, I).y1 = (Hauteur * Math.Cos(Gisement))
                            HTempo(J, I).Nx = HTempo(J, I).x1
                            HTempo(J, I).Ny = HTempo(J, I).y1
                            If PresenceTempo = False Then PresenceTempo = True
                        End If
                    End If
                    ' As in the EST routine, this resets Nx and Ny to 0 for the sample that just
                    ' started the line. Only I = 188 keeps the end coordinates.
                    If PresenceTempo = True Then
                        HTempo(J, I).NH = J
                        HTempo(J, I).x1 = (Hauteur * Math.Sin(Gisement))
                        HTempo(J, I).y1 = (Hauteur * Math.Cos(Gisement))
                        HTempo(J, I).Nx = 0
                        HTempo(J, I).Ny = 0
                        If I = 188 Then
                            HTempo(J, 188).Nx = (Hauteur * Math.Sin(Gisement))
                            HTempo(J, 188).Ny = (Hauteur * Math.Cos(Gisement))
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
                    ' Lim comes from the last computed sample. Hours below 12 - Lim are cleared,
                    ' which is none when Lim is 12.
                    If J < (12 - Lim) Then
                        HTempo(J, I).NH = Nothing
                        HTempo(J, I).x1 = 0
                        HTempo(J, I).y1 = 0
                    End If
                Next
            Next
        End If
        ' TrimTEMPORAIRES is reached only after both the filling loop and the cleanup loop of the
        ' chosen branch have finished.
        If FlagCalculTableOk = True Then TrimTEMPORAIRES()
    End Sub

End Class
