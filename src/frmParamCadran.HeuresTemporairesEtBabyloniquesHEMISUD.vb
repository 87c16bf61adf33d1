' Fills the shared line tables HTempo and HBabylo with plate coordinates of hour lines, reading
' shared state such as the latitude, the style values Sst, Sd and AtSst, the plate limits ySd and
' LimRDec, and the CosLat, SinLat, CosDec and SinDec fields. Each routine sweeps an angle in 189
' steps from -Epsilon*JP_GR up to +Epsilon*JP_GR for every line. Each sample becomes a bearing,
' Gisement, and a distance, RXQL, from the origin, and only samples that land on the plate are
' kept. A line is stored either as a start and end pair with a label point or, for HTempo above 58
' degrees of latitude, as one point per sample. Rejected entries are reset to default values, and
' each table is trimmed only when FlagCalculTableOk is set.
Option Explicit On

Partial Public Class frmParamCadran
   Inherits System.Windows.Forms.Form

    Private Sub HeuresTemporairesAUSTRAL()

        Dim RLatitude, RTangLatitude, RDeclinaison, RHeureTemporaire, RBasesNS, RAzimuthIE As Double
        Dim RHeureDistanceQuelconque As Double
        Dim RPointX, RPointY, RPointXX, RPointZZ As Double
        Dim I, H, M As Integer
        Dim FlagIntersection As Boolean
        Dim RHeureJ1, RHeureJ2, Rpas As Double
        Dim RAzireTrig, RangleGS, RangleBZS, RXQL As Double

        ' RécupLat is used as radians: it goes straight into Math.Tan and is multiplied by JP_RDD
        ' before the 58 and 35 degree tests.
        RLatitude = RécupLat
        RTangLatitude = Math.Tan(RLatitude)
        RDeclinaison = -Epsilon * JP_GR
        RBasesNS = -AtSst
        RAzimuthIE = 360 - RécupPosStyle
        Origine = 0

        ' The two latitude branches exclude each other. ReDim without Preserve discards what the
        ' table held before, and its bounds are inclusive, so HTempo(13, 2) has 14 by 3 entries.
        ' Here HTempo(I, 0) keeps the first accepted point and HTempo(I, 1) the last.
        If ((RLatitude * JP_RDD) <= 58) Then

            ReDim HTempo(13, 2)

            For I = 0 To 12

                FlagIntersection = False

                For H = 0 To 188

                    ' Steps are JP_DDR/4, a quarter of a degree, so the 188 steps after the first
                    ' cover 47 degrees.
                    RHeureTemporaire = RDeclinaison + JP_DDR / 4 * H

                    ' The last sample is set to exactly +Epsilon*JP_GR, so the sweep ends on that
                    ' bound even if the quarter steps do not land on it.
                    If H = 188 Then
                        RHeureTemporaire = Epsilon * JP_GR
                    End If

                    CosAnho = RTangLatitude * Math.Tan(RHeureTemporaire)

                    ' J1 and J2 are the two hour angles, in degrees, whose cosine is CosAnho. Acos
                    ' gives J1 between 0 and 180, so J2 = 360 - J1 lies between 180 and 360. For
                    ' example, CosAnho = 0 gives J1 = 90 and J2 = 270.
                    RHeureJ1 = Math.Acos(CosAnho) * JP_RDD
                    RHeureJ2 = 360 - (Math.Acos(CosAnho) * JP_RDD)
                    ' Rpas splits J2 - J1 into 12 equal parts. With J1 = 90 and J2 = 270, Rpas is
                    ' 15 and line I = 3 sits at 135 degrees.
                    Rpas = Math.Abs(RHeureJ2 - RHeureJ1) / 12
                    ' Because J2 >= J1, M is 12 whenever J1 and J2 differ. The value left after
                    ' the last sample of the last line is the one the clean-up pass reads.
                    M = CInt(Fix((RHeureJ2 - RHeureJ1) / Rpas))
                    RHeureDistanceQuelconque = (RHeureJ1 * JP_DDR) + Rpas * I * JP_DDR

                    CotAnHo = 1 / Math.Tan(RHeureDistanceQuelconque)

                    ' The hour angle is combined with the shared latitude and declination sines
                    ' and cosines. Math.Atan only returns values between -pi/2 and pi/2, so the
                    ' tests below choose the quadrant.
                    TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
                    Atab = Math.Atan(TanAtab)

                    ' Origine places Gisement in 0..2*pi. Up to an hour angle of pi, a positive
                    ' Atab stays in the first quadrant and a negative one moves to the second;
                    ' past pi they go to the third and fourth. For example, an hour angle of 200
                    ' degrees with Atab = -0.3 gives Origine = 2*pi and Gisement of about 5.98. An
                    ' Atab of exactly 0 keeps Origine = 0.
                    If Atab >= 0 Then Origine = 0
                    If Atab < 0 Then Origine = JP_Pi
                    If RHeureDistanceQuelconque > JP_Pi And Atab > 0 Then Origine = JP_Pi
                    If RHeureDistanceQuelconque > JP_Pi And Atab < 0 Then Origine = 2 * JP_Pi
                    Gisement = Origine + Atab

                    ' Atab is shifted by pi in the same cases, while a negative Atab past pi stays
                    ' negative. It therefore has the same sine and cosine as Gisement, except for
                    ' a negative Atab at an hour angle of exactly pi. Cos(Atab) and RBasesNS -
                    ' Atab then follow the chosen quadrant.
                    If RHeureDistanceQuelconque < JP_Pi And Atab < 0 Then Atab = Atab + JP_Pi
                    If RHeureDistanceQuelconque > JP_Pi And Atab > 0 Then Atab = Atab + JP_Pi

                    ' LimiteHorizon is a shared field that is overwritten on every sample, so only
                    ' the last sample's value remains.
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))

                    ' RPointXX is the part of Sst along the direction RBasesNS - Atab and RPointX
                    ' the part across it. RPointY is the hypotenuse of that across part and Sd.
                    RangleBZS = RBasesNS - Atab
                    RPointX = Sst * Math.Sin(RangleBZS)
                    RPointXX = Sst * Math.Cos(RangleBZS)
                    RPointY = Math.Sqrt(Math.Abs(RPointX) ^ 2 + Sd ^ 2)

                    ' Abs folds RangleGS into 0..pi/2. It is replaced by pi minus itself when
                    ' Gisement lies at least 90 but under 270 degrees from the RAzimuthIE
                    ' direction. Differences of 270 or more, which are under 90 degrees the other
                    ' way round, are left unchanged.
                    RangleGS = Math.Abs(Math.Atan(RPointY / RPointXX))

                    If Math.Abs(Gisement - RAzimuthIE * JP_DDR) < 3 * JP_Pi / 2 Then
                        If Math.Abs(RAzimuthIE * JP_DDR - Gisement) >= JP_Pi / 2 Then RangleGS = JP_Pi - RangleGS
                    End If

                    ' RXQL is the distance along the Gisement bearing: RPointY times the tangent
                    ' of RangleGS minus the swept angle, plus RPointXX. The stored point is
                    ' (-RXQL*Sin(Gisement), RXQL*Cos(Gisement)), and RPointZZ is its y.
                    RAzireTrig = RangleGS - RHeureTemporaire
                    RXQL = RPointY * Math.Tan(RAzireTrig) + RPointXX
                    RPointZZ = RXQL * Math.Cos(Gisement)

                    ' Until a start is found, the tests run in order on each sample. A sample that
                    ' is low enough but fails a later test is erased, and the search goes on with
                    ' the next sample.
                    If Not FlagIntersection Then

                        ' A point counts as on the plate when its y is at most ySd, with a
                        ' 0.000001 margin for rounding.
                        If RPointZZ < ySd + 0.000001 Then
                            HTempo(I, 0).NH = I
                            HTempo(I, 0).x1 = -(CSng(RXQL * Math.Sin(Gisement)))
                            HTempo(I, 0).y1 = CSng(RXQL * Math.Cos(Gisement))
                            FlagIntersection = True
                        End If

                        ' A distance past LimRDec also resets the NH of the end entry, not only
                        ' the start.
                        If RXQL > LimRDec Then
                            HTempo(I, 0).NH = Nothing
                            HTempo(I, 0).x1 = 0
                            HTempo(I, 0).y1 = 0
                            HTempo(I, 1).NH = Nothing
                            HTempo(I, 1).x1 = 0
                            HTempo(I, 1).y1 = 0
                            FlagIntersection = False
                        End If

                        If RXQL + RPointXX < 0 Then
                            HTempo(I, 0).NH = Nothing
                            HTempo(I, 0).x1 = 0
                            HTempo(I, 0).y1 = 0
                            FlagIntersection = False
                        End If
                        If I = 6 And RLatitude * JP_RDD > 35 Then
                            HTempo(I, 0).NH = Nothing
                            HTempo(I, 0).x1 = 0
                            HTempo(I, 0).y1 = 0
                            FlagIntersection = False
                        End If
                    End If

                    ' On the sample that sets the start, this block also runs, so the end first
                    ' equals the start. Each later sample on the plate moves the end forward. The
                    ' scan stops at the first sample beyond LimRDec or with negative RXQL, leaving
                    ' the end at the last accepted point, and Nx and Ny copy the end as the label.
                    If FlagIntersection Then
                        If RXQL > LimRDec Then Exit For
                        If (RXQL < 0) Then Exit For
                        If RPointZZ < ySd + 0.000001 Then
                            HTempo(I, 1).NH = I
                            HTempo(I, 1).x2 = -CSng(RXQL * Math.Sin(Gisement))
                            HTempo(I, 1).y2 = CSng(RXQL * Math.Cos(Gisement))
                            HTempo(I, 1).Nx = HTempo(I, 1).x2
                            HTempo(I, 1).Ny = HTempo(I, 1).y2
                        End If
                    End If

                Next H
            Next I

            ' This clean-up pass runs after all lines are traced. A start above ySd removes the
            ' line, and so does the 0,0 start of a line that never started when ySd is negative.
            For I = 0 To 12

                If HTempo(I, 0).y1 > (ySd + 0.000001) Then
                    HTempo(I, 0).NH = Nothing
                    HTempo(I, 0).x1 = 0
                    HTempo(I, 0).y1 = 0
                    HTempo(I, 1).NH = Nothing
                    HTempo(I, 1).x2 = 0
                    HTempo(I, 1).y2 = 0
                End If

                ' An end that never moved from its start leaves a zero-length line, which is
                ' removed.
                If HTempo(I, 0).x1 = HTempo(I, 1).x2 And HTempo(I, 0).y1 = HTempo(I, 1).y2 Then
                    HTempo(I, 0).NH = Nothing
                    HTempo(I, 0).x1 = 0
                    HTempo(I, 0).y1 = 0
                    HTempo(I, 1).NH = Nothing
                    HTempo(I, 1).x2 = 0
                    HTempo(I, 1).y2 = 0
                End If

                If I > M Then
                    HTempo(I, 0).NH = Nothing
                    HTempo(I, 0).x1 = 0
                    HTempo(I, 0).y1 = 0
                    HTempo(I, 1).NH = Nothing
                    HTempo(I, 1).x2 = 0
                    HTempo(I, 1).y2 = 0
                End If

            Next I

        End If

        ' Above 58 degrees each line is a polyline. HTempo(I, H) holds the point for sample H, 189
        ' per line, so the table is re-created with room for every sample.
        If ((RLatitude * JP_RDD) > 58) Then

            ReDim HTempo(13, 189)

            For I = 0 To 12

                FlagIntersection = False

                For H = 0 To 188

                    RHeureTemporaire = RDeclinaison + JP_DDR / 4 * H

                    If H = 188 Then
                        RHeureTemporaire = Epsilon * JP_GR
                    End If

                    CosAnho = RTangLatitude * Math.Tan(RHeureTemporaire)

                    RHeureJ1 = Math.Acos(CosAnho) * JP_RDD
                    RHeureJ2 = 360 - (Math.Acos(CosAnho) * JP_RDD)
                    Rpas = Math.Abs(RHeureJ2 - RHeureJ1) / 12
                    M = CInt(Fix((RHeureJ2 - RHeureJ1) / Rpas))
                    RHeureDistanceQuelconque = (RHeureJ1 * JP_DDR) + Rpas * I * JP_DDR

                    CotAnHo = 1 / Math.Tan(RHeureDistanceQuelconque)
                    TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
                    Atab = Math.Atan(TanAtab)

                    If Atab >= 0 Then Origine = 0
                    If Atab < 0 Then Origine = JP_Pi
                    If RHeureDistanceQuelconque > JP_Pi And Atab > 0 Then Origine = JP_Pi
                    If RHeureDistanceQuelconque > JP_Pi And Atab < 0 Then Origine = 2 * JP_Pi
                    Gisement = Origine + Atab

                    If RHeureDistanceQuelconque < JP_Pi And Atab < 0 Then Atab = Atab + JP_Pi
                    If RHeureDistanceQuelconque > JP_Pi And Atab > 0 Then Atab = Atab + JP_Pi

                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))

                    RangleBZS = RBasesNS - Atab
                    RPointX = Sst * Math.Sin(RangleBZS)
                    RPointXX = Sst * Math.Cos(RangleBZS)
                    RPointY = Math.Sqrt(Math.Abs(RPointX) ^ 2 + Sd ^ 2)
                    RangleGS = Math.Abs(Math.Atan(RPointY / RPointXX))

                    If Math.Abs(Gisement - RAzimuthIE * JP_DDR) < 3 * JP_Pi / 2 Then
                        If Math.Abs(RAzimuthIE * JP_DDR - Gisement) >= JP_Pi / 2 Then RangleGS = JP_Pi - RangleGS
                    End If

                    RAzireTrig = RangleGS - RHeureTemporaire
                    RXQL = RPointY * Math.Tan(RAzireTrig) + RPointXX
                    RPointZZ = RXQL * Math.Cos(Gisement)

                    If Not FlagIntersection Then

                        If RPointZZ > ySd + 0.000001 Then
                            HTempo(I, H).NH = Nothing
                            HTempo(I, H).x1 = 0
                            HTempo(I, H).y1 = 0
                        ElseIf RXQL > LimRDec Then
                            HTempo(I, H).NH = Nothing
                            HTempo(I, H).x1 = 0
                            HTempo(I, H).y1 = 0
                        ElseIf RXQL + RPointXX < 0 Then
                            HTempo(I, H).NH = Nothing
                            HTempo(I, H).x1 = 0
                            HTempo(I, H).y1 = 0
                        ElseIf I = 6 Then
                            HTempo(I, H).NH = Nothing
                            HTempo(I, H).x1 = 0
                            HTempo(I, H).y1 = 0
                        Else
                            HTempo(I, H).NH = I
                            HTempo(I, H).x1 = -CSng(RXQL * Math.Sin(Gisement))
                            HTempo(I, H).y1 = CSng(RXQL * Math.Cos(Gisement))
                            HTempo(I, H).Nx = HTempo(I, H).x1
                            HTempo(I, H).Ny = HTempo(I, H).y1
                            If Not (FlagIntersection) Then FlagIntersection = True
                        End If
                    End If

                    ' After the start, every later sample is stored with no plate or distance
                    ' check. The same pass overwrites the label just set, so Nx and Ny stay 0
                    ' except on sample 188, where the final point becomes the label.
                    If FlagIntersection Then
                        HTempo(I, H).NH = I
                        HTempo(I, H).x1 = -CSng(RXQL * Math.Sin(Gisement))
                        HTempo(I, H).y1 = CSng(RXQL * Math.Cos(Gisement))
                        HTempo(I, H).Nx = 0
                        HTempo(I, H).Ny = 0

                        If H = 188 Then
                            HTempo(I, 188).Nx = -CSng(RXQL * Math.Sin(Gisement))
                            HTempo(I, 188).Ny = CSng(RXQL * Math.Cos(Gisement))
                        End If
                    End If

                Next H
            Next I

            ' Points above ySd are erased one by one, so a polyline can keep gaps. The I > M test
            ' uses the last sample's M, as in the other branch.
            For I = 0 To 12
                For H = 0 To 188
                    If HTempo(I, H).y1 > (ySd + 0.000001) Then
                        HTempo(I, H).NH = Nothing
                        HTempo(I, H).x1 = 0
                        HTempo(I, H).y1 = 0
                    End If

                    If I > M Then
                        HTempo(I, H).NH = Nothing
                        HTempo(I, H).x1 = 0
                        HTempo(I, H).y1 = 0
                    End If

                Next H
            Next I

        End If

        ' Without FlagCalculTableOk, HTempo is left exactly as computed here.
        If FlagCalculTableOk Then
            TrimTEMPORAIRES()
        End If

    End Sub

    Private Sub HeuresBabyloniquesHEMISUD()

        Dim RLatitude, RTangLatitude, RDeclinaison, RHeureBabylonique, RBasesNS, RAzimuthIE As Double
        Dim RHeureDistanceQuelconque, RGisementDistanceQuelconque As Double
        Dim RPointX, RPointY, RPointXX, RPointZZ As Double
        Dim I, H, Mini As Integer
        Dim FlagIntersection As Boolean
        Dim RHeureJ1, RHeureJ2, Rpas As Double
        Dim RAzireTrig, RangleGS, RangleBZS, RXQL As Double
        Dim RCotAnHo As Double

        RLatitude = RécupLat
        RTangLatitude = Math.Tan(RLatitude)
        RDeclinaison = -Epsilon * JP_GR
        RBasesNS = -AtSst
        RAzimuthIE = 360 - RécupPosStyle

        ' ReDim discards earlier contents and gives indices 0 to 25 by 0 to 2.
        ReDim HBabylo(25, 2)

        '*******************HEMISUD****************************

        For I = 0 To 24

            FlagIntersection = False

            For H = 0 To 188

                RHeureBabylonique = RDeclinaison + JP_DDR / 4 * H

                If H = 188 Then
                    RHeureBabylonique = Epsilon * JP_GR
                End If

                CosAnho = RTangLatitude * Math.Tan(RHeureBabylonique)

                RHeureJ1 = Math.Acos(CosAnho) * JP_RDD
                RHeureJ2 = 360 - (Math.Acos(CosAnho) * JP_RDD)
                Rpas = 15
                Mini = CInt(Fix((RHeureJ2 - RHeureJ1) / Rpas))
                ' Because J2 = 360 - J1, this midpoint is always 180 degrees. The next three
                ' statements turn it into its Atab-style angle and reuse RHeureDistanceQuelconque
                ' to hold it as the threshold compared with Atab below.
                RHeureDistanceQuelconque = ((RHeureJ1 + RHeureJ2) / 2) * JP_DDR
                RGisementDistanceQuelconque = RHeureJ1 * JP_DDR + Rpas * I * JP_DDR

                RCotAnHo = 1 / Math.Tan(RHeureDistanceQuelconque)
                TanAtab = CosLat / ((CosDec * RCotAnHo) + (SinDec * SinLat))
                RHeureDistanceQuelconque = Math.Atan(TanAtab)

                CotAnHo = 1 / Math.Tan(RGisementDistanceQuelconque)
                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
                Atab = Math.Atan(TanAtab)
                ' Gisement is Origine scaled by JP_DDR, minus Atab, with no quadrant correction.
                ' Origine is not assigned in this method, so it holds whatever earlier code left;
                ' with Origine at 0, Gisement is -Atab.
                Gisement = (Origine - Atab * JP_RDD) * JP_DDR

                RangleBZS = RBasesNS - Atab
                RPointX = Sst * Math.Sin(RangleBZS)
                RPointXX = Sst * Math.Cos(RangleBZS)
                RPointY = Math.Sqrt(Math.Abs(RPointX) ^ 2 + Sd ^ 2)
                RangleGS = Math.Abs(Math.Atan(RPointY / RPointXX))

                ' Unlike the HTempo build, this fold has no 270 degree guard.
                If Math.Abs(RAzimuthIE * JP_DDR - Gisement) >= JP_Pi / 2 Then RangleGS = JP_Pi - RangleGS
                ' Here the swept angle is added to RangleGS, whereas the other two methods
                ' subtract it.
                RAzireTrig = RangleGS + RHeureBabylonique

                RXQL = RPointY * Math.Tan(RAzireTrig) + RPointXX
                RPointZZ = RXQL * Math.Cos(Gisement)

                ' Déclinaison is a shared field, separate from RDeclinaison. At exactly 0 both
                ' blocks run on the same sample, and the second can override the first.
                If Déclinaison <= 0 Then

                    If Not FlagIntersection Then

                        If RPointZZ < ySd + 0.000001 Then
                            HBabylo(I, 0).NH = I
                            HBabylo(I, 0).x1 = CSng(RXQL * Math.Sin(Gisement))
                            HBabylo(I, 0).y1 = CSng(RXQL * Math.Cos(Gisement))
                            FlagIntersection = True
                        End If

                        If RXQL > LimRDec Then
                            HBabylo(I, 0).NH = Nothing
                            HBabylo(I, 0).x1 = 0
                            HBabylo(I, 0).y1 = 0
                            FlagIntersection = False
                        End If

                        If RXQL + RPointXX < 0 Then
                            HBabylo(I, 0).NH = Nothing
                            HBabylo(I, 0).x1 = 0
                            HBabylo(I, 0).y1 = 0
                            FlagIntersection = False
                        End If

                        If RLatitude > 0.9773843811168236 Then
                            If Not (I = 0) And Atab > RHeureDistanceQuelconque Then
                                HBabylo(I, 0).NH = Nothing
                                HBabylo(I, 0).x1 = 0
                                HBabylo(I, 0).y1 = 0
                                FlagIntersection = False
                            End If
                        End If

                        ' Lines after 6 with a bearing past pi are refused while Atab is below the
                        ' threshold.
                        If I > 6 And Gisement > JP_Pi And Atab < RHeureDistanceQuelconque Then
                            HBabylo(I, 0).NH = Nothing
                            HBabylo(I, 0).x1 = 0
                            HBabylo(I, 0).y1 = 0
                            FlagIntersection = False
                        End If

                        If I > Mini Then
                            HBabylo(I, 0).NH = Nothing
                            HBabylo(I, 0).x1 = 0
                            HBabylo(I, 0).y1 = 0
                            FlagIntersection = False
                        End If

                    End If

                    If FlagIntersection Then
                        If I > Mini Then Exit For
                        If RXQL > LimRDec Then Exit For
                        If (RXQL < 0) Then Exit For
                        If RPointZZ < ySd + 0.000001 Then
                            HBabylo(I, 1).NH = I
                            HBabylo(I, 1).x2 = CSng(RXQL * Math.Sin(Gisement))
                            HBabylo(I, 1).y2 = CSng(RXQL * Math.Cos(Gisement))
                            HBabylo(I, 0).Nx = HBabylo(I, 0).x1 + (HBabylo(I, 1).x2 - HBabylo(I, 0).x1) / 2
                            HBabylo(I, 0).Ny = HBabylo(I, 0).y1 + (HBabylo(I, 1).y2 - HBabylo(I, 0).y1) / 2
                        End If
                    End If

                End If

                If Déclinaison >= 0 Then
                    If Not FlagIntersection Then

                        If RPointZZ < ySd + 0.000001 Then
                            HBabylo(I, 0).NH = I
                            HBabylo(I, 0).x1 = CSng(RXQL * Math.Sin(Gisement))
                            HBabylo(I, 0).y1 = CSng(RXQL * Math.Cos(Gisement))
                            FlagIntersection = True
                        End If

                        If RXQL > LimRDec Then
                            HBabylo(I, 0).NH = Nothing
                            HBabylo(I, 0).x1 = 0
                            HBabylo(I, 0).y1 = 0
                            FlagIntersection = False
                        End If

                        If RXQL + RPointXX < 0 Then
                            HBabylo(I, 0).NH = Nothing
                            HBabylo(I, 0).x1 = 0
                            HBabylo(I, 0).y1 = 0
                            FlagIntersection = False
                        End If

                        ' Up to 56 degrees of latitude, lines before 6 with a bearing under pi
                        ' cannot start while Atab is below the threshold.
                        If Atab < RHeureDistanceQuelconque And RLatitude * JP_RDD <= 56 Then
                            If Gisement < JP_Pi And I < 6 Then
                                HBabylo(I, 0).NH = Nothing
                                HBabylo(I, 0).x1 = 0
                                HBabylo(I, 0).y1 = 0
                                FlagIntersection = False
                            End If
                        End If

                        ' Unlike the other block, lines after 6 with a bearing past pi are refused
                        ' here whatever Atab is.
                        If I > 6 And Gisement > JP_Pi Then
                            HBabylo(I, 0).NH = Nothing
                            HBabylo(I, 0).x1 = 0
                            HBabylo(I, 0).y1 = 0
                            FlagIntersection = False
                        End If

                        If I > Mini Then
                            HBabylo(I, 0).NH = Nothing
                            HBabylo(I, 0).x1 = 0
                            HBabylo(I, 0).y1 = 0
                            FlagIntersection = False
                        End If

                    End If

                    If FlagIntersection Then
                        If I > Mini Then Exit For
                        If RXQL > LimRDec Then Exit For
                        If (RXQL < 0) Then Exit For
                        If RPointZZ < ySd + 0.000001 Then
                            HBabylo(I, 1).NH = I
                            HBabylo(I, 1).x2 = CSng(RXQL * Math.Sin(Gisement))
                            HBabylo(I, 1).y2 = CSng(RXQL * Math.Cos(Gisement))
                            HBabylo(I, 0).Nx = CSng(HBabylo(I, 0).x1 + (HBabylo(I, 1).x2 - HBabylo(I, 0).x1) / 2)
                            HBabylo(I, 0).Ny = CSng(HBabylo(I, 0).y1 + (HBabylo(I, 1).y2 - HBabylo(I, 0).y1) / 2)

                        End If

                        ' Lines before 6 whose start x is less than the end x are wiped.
                        ' FlagIntersection stays set, so later samples can still write a new end
                        ' for them.
                        If I < 6 And HBabylo(I, 0).x1 < HBabylo(I, 1).x2 Then
                            HBabylo(I, 0).NH = Nothing
                            HBabylo(I, 0).x1 = 0
                            HBabylo(I, 0).y1 = 0
                            HBabylo(I, 1).NH = Nothing
                            HBabylo(I, 1).x2 = 0
                            HBabylo(I, 1).y2 = 0
                        End If


                        If (RLatitude < 0.00000484813681109535) Then
                            HBabylo(0, 0).NH = Nothing
                            HBabylo(0, 1).NH = Nothing
                        End If

                    End If
                End If

            Next H
        Next I

        ' This final pass removes starts above ySd and zero-length lines before mirroring.
        For I = 0 To 24

            If HBabylo(I, 0).y1 > (ySd + 0.000001) Then
                HBabylo(I, 0).NH = Nothing
                HBabylo(I, 0).x1 = 0
                HBabylo(I, 0).y1 = 0
                HBabylo(I, 1).NH = Nothing
                HBabylo(I, 1).x2 = 0
                HBabylo(I, 1).y2 = 0
            End If

            If HBabylo(I, 0).x1 = HBabylo(I, 1).x2 And HBabylo(I, 0).y1 = HBabylo(I, 1).y2 Then
                HBabylo(I, 0).NH = Nothing
                HBabylo(I, 0).x1 = 0
                HBabylo(I, 0).y1 = 0
                HBabylo(I, 1).NH = Nothing
                HBabylo(I, 1).x2 = 0
                HBabylo(I, 1).y2 = 0
            End If

            ' Lines that still carry an NH are mirrored by negating both x values, and the label
            ' is recomputed from the mirrored ends. A start at x 2 and an end at x 6 become -2 and
            ' -6, with Nx = -4.
            If HBabylo(I, 0).NH <> Nothing Then

                HBabylo(I, 0).x1 = -HBabylo(I, 0).x1
                HBabylo(I, 1).x2 = -HBabylo(I, 1).x2

                HBabylo(I, 0).Nx = HBabylo(I, 0).x1 + (HBabylo(I, 1).x2 - HBabylo(I, 0).x1) / 2
                HBabylo(I, 0).Ny = HBabylo(I, 0).y1 + (HBabylo(I, 1).y2 - HBabylo(I, 0).y1) / 2
            End If

        Next I

        ' Without FlagCalculTableOk, HBabylo is left as computed here.
        If FlagCalculTableOk Then
            TrimBABYLONIQUES()
        End If

    End Sub

    ''' <summary>
    ''' A variant of the HBabylo build in which the number of lines kept, M, comes from the shared
    ''' LGminRad to LGmaxRad span. x is negated as each point is stored, and AtSst is used without
    ''' the sign change the other two methods apply.
    ''' </summary>
    Private Sub HeuresBabyloniquesHEMISUDEST()

        Dim RLatitude, RTangLatitude, RDeclinaison, RHeureBabylonique, RAzimuthIE As Double
        Dim RHeureDistanceQuelconque As Double
        Dim RPointX, RPointY, RPointXX, RPointZZ As Double
        Dim I, H, M As Integer
        Dim FlagIntersection As Boolean
        Dim RHeureJ1, RHeureJ2, Rpas As Double
        Dim RAzireTrig, RangleGS, RangleBZS, RXQL As Double

        RLatitude = RécupLat
        RTangLatitude = Math.Tan(RLatitude)
        RDeclinaison = -Epsilon * JP_GR
        RAzimuthIE = 360 - RécupPosStyle
        ' Origine is reset here and set again on every sample, so this method does not depend on
        ' an earlier value.
        Origine = 0

        ReDim HBabylo(25, 2)

        For I = 0 To 24

            FlagIntersection = False

            For H = 0 To 188

                RHeureBabylonique = RDeclinaison + JP_DDR / 4 * H

                If H = 188 Then
                    RHeureBabylonique = Epsilon * JP_GR
                End If

                CosAnho = RTangLatitude * Math.Tan(RHeureBabylonique)

                RHeureJ1 = Math.Acos(CosAnho) * JP_RDD
                RHeureJ2 = 360 - (Math.Acos(CosAnho) * JP_RDD)
                Rpas = 15
                ' M counts whole 15 degree steps in the LGmaxRad - LGminRad span; a span of pi
                ' radians, 180 degrees, gives 12.
                M = CInt(Fix((LGmaxRad - LGminRad) * JP_RDD / Rpas))
                RHeureDistanceQuelconque = (RHeureJ1 * JP_DDR) + Rpas * I * JP_DDR
                CotAnHo = 1 / Math.Tan(RHeureDistanceQuelconque)
                TanAtab = CosLat / ((CosDec * CotAnHo) + (SinDec * SinLat))
                Atab = Math.Atan(TanAtab)

                ' Only three quadrant rules apply here. A negative Atab always gets Origine = pi,
                ' so Gisement stays within 0..3*pi/2 with no 2*pi case. For example, an hour angle
                ' past pi with Atab = 0.3 gives Gisement = pi + 0.3.
                If Atab >= 0 Then
                    Origine = 0
                End If

                If Atab < 0 Then
                    Origine = JP_Pi
                End If

                If (RHeureDistanceQuelconque > JP_Pi) And (Atab > 0) Then
                    Origine = JP_Pi
                End If

                Gisement = Origine + Atab

                ' A negative Atab is moved into pi/2..pi. Past an hour angle of pi, Atab is then
                ' moved to the third quadrant if it lies strictly between 0 and pi/2, which only
                ' an Atab that was positive from the start can do.
                If Atab < 0 Then
                    Atab = Atab + JP_Pi
                End If

                If (RHeureDistanceQuelconque > JP_Pi) And (Atab > 0) And (Atab < JP_Pi / 2) Then
                    Atab = Atab + JP_Pi
                End If

                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))

                RangleBZS = AtSst - Atab
                RPointX = Sst * Math.Sin(RangleBZS)
                RPointXX = Sst * Math.Cos(RangleBZS)
                RPointY = Math.Sqrt(Math.Abs(RPointX) ^ 2 + Sd ^ 2)
                RangleGS = Math.Abs(Math.Atan(RPointY / RPointXX))

                If Math.Abs(RAzimuthIE * JP_DDR - Gisement) >= JP_Pi / 2 Then RangleGS = JP_Pi - RangleGS
                RAzireTrig = RangleGS - RHeureBabylonique

                RXQL = RPointY * Math.Tan(RAzireTrig) + RPointXX
                RPointZZ = RXQL * Math.Cos(Gisement)

                ' Before the start, the first sample at or below ySd becomes the start unless its
                ' distance passes LimRDec. No LimRDec stop applies after that.
                If Not FlagIntersection Then

                    If RPointZZ < ySd + 0.000001 Then
                        HBabylo(I, 0).NH = I
                        HBabylo(I, 0).x1 = -CSng(RXQL * Math.Sin(Gisement))
                        HBabylo(I, 0).y1 = CSng(RXQL * Math.Cos(Gisement))
                        FlagIntersection = True
                    End If

                    If RXQL > LimRDec Then
                        HBabylo(I, 0).NH = Nothing
                        HBabylo(I, 0).x1 = 0
                        HBabylo(I, 0).y1 = 0
                        FlagIntersection = False
                    End If
                End If

                ' This test and the I > M test run on every sample, even after the start is found.
                ' A sample with RXQL + RPointXX below zero erases the start, so a later sample can
                ' start the line again.
                If RXQL + RPointXX < 0 Then
                    HBabylo(I, 0).NH = Nothing
                    HBabylo(I, 0).x1 = 0
                    HBabylo(I, 0).y1 = 0
                    FlagIntersection = False
                End If

                If I > M Then
                    HBabylo(I, 0).NH = Nothing
                    HBabylo(I, 0).x1 = 0
                    HBabylo(I, 0).y1 = 0
                    FlagIntersection = False
                End If

                ' Each later sample at or below ySd moves the end and re-centres the label halfway
                ' between start and end.
                If FlagIntersection Then
                    If I > M Then Exit For
                    If RPointZZ < ySd + 0.000001 Then
                        HBabylo(I, 1).NH = I
                        HBabylo(I, 1).x2 = -CSng(RXQL * Math.Sin(Gisement))
                        HBabylo(I, 1).y2 = CSng(RXQL * Math.Cos(Gisement))
                        HBabylo(I, 0).Nx = CSng(HBabylo(I, 0).x1 + (HBabylo(I, 1).x2 - HBabylo(I, 0).x1) / 2)
                        HBabylo(I, 0).Ny = CSng(HBabylo(I, 0).y1 + (HBabylo(I, 1).y2 - HBabylo(I, 0).y1) / 2)
                    End If
                End If

            Next H
        Next I

        For I = 0 To 24

            ' A line whose end equals its start has zero length and is removed.
            If HBabylo(I, 0).x1 = HBabylo(I, 1).x2 And HBabylo(I, 0).y1 = HBabylo(I, 1).y2 Then
                HBabylo(I, 0).NH = Nothing
                HBabylo(I, 0).x1 = 0
                HBabylo(I, 0).y1 = 0
                HBabylo(I, 1).NH = Nothing
                HBabylo(I, 1).x2 = 0
                HBabylo(I, 1).y2 = 0
            End If

            ' HBabylo(I, 0).y2 is never written in this method, and ReDim left it at 0, so this
            ' test removes every line whose start y is 0, including lines that never started.
            If HBabylo(I, 0).y1 = 0 And HBabylo(I, 0).y2 = 0 Then
                HBabylo(I, 0).NH = Nothing
                HBabylo(I, 0).x1 = 0
                HBabylo(I, 0).y1 = 0
                HBabylo(I, 1).NH = Nothing
                HBabylo(I, 1).x2 = 0
                HBabylo(I, 1).y2 = 0
            End If

        Next I

        ' Without FlagCalculTableOk, HBabylo is left as computed here.
        If FlagCalculTableOk Then
            TrimBABYLONIQUES()
        End If

    End Sub

End Class
