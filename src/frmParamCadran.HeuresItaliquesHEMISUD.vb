' Computes the start and end points of italic hour lines for three dial variants and stores them
' in the shared HItaliq table. Each row is one hour index from 0 to 24. Column 0 holds the label,
' the start point and the midpoint, and column 1 holds the end point. Each routine sweeps a
' declination range for every hour and projects the hour angle onto the dial using shared values
' such as CosLat, SinLat, CosDec, SinDec, Sst, Sd, AtSst, ySd and LimRDec, which must be set
' before the routine runs. It keeps the first and last samples that pass the limits, clean-up
' passes then clear hours that fail, and TrimITALIQUES runs last when FlagCalculTableOk is set.
Partial Public Class frmParamCadran
    Inherits Form

    ''' <summary>
    ''' Builds each hour's segment from the declination sweep, with the start taken from the first
    ''' accepted sample and the end from the last. It then clears failing or duplicate hours and
    ''' mirrors x before trimming.
    ''' </summary>
    Private Sub HeuresItaliquesHEMISUD()

        Const PI As Double = JP_Pi
        ' Despite its name, TanDec is the tangent of the latitude RécupLat; each sample multiplies
        ' it by tan(Delta).
        Dim TanDec As Double = Math.Tan(RécupLat)
        ' Delta runs from -Epsilon to +Epsilon, and the factor PI/200 converts grads to radians.
        Dim DeltaInf As Double = -Epsilon * (PI / 200)
        Dim AtDeclinaison As Double
        Dim Delta As Double
        Dim LargDelta As Double
        Dim Angle1 As Double
        Dim AngleSst As Double
        Dim Angle2 As Double
        Dim Gis1 As Double
        Dim Gis2 As Double
        Dim R1 As Double
        Dim R2 As Double
        Dim IndexH As Integer
        Dim ParDelta As Integer
        Dim index As Integer
        Dim Depart As Double
        Dim Fin As Double
        Dim IndexHlim As Integer
        Dim NH As Boolean
        Dim Rm As Double
        Dim Angle3 As Double
        Dim Distvert As Double
        ' Negating AtSst here makes AngleSst below differ in sign from the east and west routines,
        ' which use AtSst directly.
        Dim AtSstOppose As Double = -AtSst
        ' PosStyle is the complement of RécupPosStyle to 360 degrees; it is converted to radians
        ' before it is compared with Gisement.
        Dim PosStyle As Double = 360 - RécupPosStyle

        ' ReDim without Preserve discards the previous table, so every row starts with NH =
        ' Nothing and zero coordinates. The bounds 25 and 2 give rows 0 to 25 and columns 0 to 2,
        ' but only rows 0 to 24 and columns 0 and 1 are written.
        ReDim HItaliq(25, 2)

        ' NH is reset for each hour, so every hour builds its own segment, and Exit For below
        ' leaves only that hour's declination sweep.
        For IndexH = 0 To 24
            NH = False
            ' The 189 samples are PI/720 rad (0.25°) apart and span 47° from DeltaInf. The last
            ' sample is pinned to the upper bound so the sweep always ends exactly at +Epsilon.
            For ParDelta = 0 To 188
                Delta = DeltaInf + PI / 720 * ParDelta
                If ParDelta = 188 Then Delta = Epsilon * (PI / 200)

                ' Math.Acos returns NaN when CosAnho leaves [-1, 1]. NaN then makes every later
                ' comparison in the sample false, so nothing is stored.
                CosAnho = TanDec * Math.Tan(Delta)

                AtDeclinaison = Math.Acos(CosAnho) * (180 / PI)

                ' Angle1 is 360° minus AtDeclinaison. For example, Delta = 0 gives CosAnho = 0,
                ' AtDeclinaison = 90° and Angle1 = 270°.
                Angle1 = 360 - Math.Acos(CosAnho) * (180 / PI)

                LargDelta = 15                                                                        ' paramètre en degré
                ' IndexHlim counts the whole 15° hours between the two hour angles. At Delta = 0
                ' this is (270 - 90) / 15 = 12, and hours past that index are rejected below.
                IndexHlim = CInt(Fix((Angle1 - AtDeclinaison) / LargDelta))
                ' The midpoint of AtDeclinaison and 360 - AtDeclinaison is always 180°, so Depart
                ' briefly equals PI before it is replaced.
                Depart = (AtDeclinaison + Angle1) / 2 * (PI / 180)
                ' Fin steps back IndexH hours from Angle1. For example, at Delta = 0 and IndexH =
                ' 3, Fin = 270° - 45° = 225°.
                Fin = Angle1 * (PI / 180) - LargDelta * IndexH * (PI / 180)
                Angle3 = 1 / Math.Tan(Depart)

                ' Depart is computed from the shared CotAnHo before this sample updates it. It is
                ' only read by the Déclinaison >= 0 test against Atab.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Depart = Math.Atan(TanAtab)

                CotAnHo = 1 / Math.Tan(Fin)

                ' Atab is the hour-line angle on the dial, obtained from the cotangent of Fin and
                ' the shared sines and cosines. Math.Atan keeps it within (-PI/2, PI/2).
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)

                ' Here Origine is read in degrees, whereas the east and west routines add a radian
                ' Origine. Gisement is the line's direction in radians.
                Gisement = (Origine - Atab * (180 / PI)) * (PI / 180)

                AngleSst = AtSstOppose - Atab
                Gis1 = Sst * Math.Sin(AngleSst)

                Gis2 = Sst * Math.Cos(AngleSst)

                ' Angle2 combines the |Gis1| offset with Sd. R1 is the angle whose tangent is
                ' Angle2 / Gis2, and it becomes PI - R1 when the hour line points 90° or more away
                ' from PosStyle.
                Angle2 = Math.Sqrt(Math.Abs(Gis1) ^ 2 + Sd ^ 2)

                R1 = Math.Abs(Math.Atan(Angle2 / Gis2))
                If Math.Abs(PosStyle * (PI / 180) - Gisement) >= PI / 2 Then
                    R1 = PI - R1
                End If
                ' Adding Delta to R1 gives R2, and Rm is the signed distance along the hour line.
                ' Distvert is the vertical part of Rm, which is compared with ySd.
                R2 = R1 + Delta
                Rm = Angle2 * Math.Tan(R2) + Gis2
                Distvert = Rm * Math.Cos(Gisement)


                ' When Déclinaison is exactly 0, both this block and the next one run on the same
                ' sample.
                If Déclinaison <= 0 Then

                    ' While no start is held, a sample below ySd (with a 1e-6 tolerance) is stored
                    ' as the start. The rejection tests below then run in the same pass, so the
                    ' start survives only if it passes all of them; otherwise the row is cleared
                    ' and the search continues.
                    If NH = False Then
                        If Distvert < ySd + 0.000001 Then
                            ' The label is 24 - IndexH, so hour index 0 is labelled "24". Later
                            ' tests compare that label as text.
                            HItaliq(IndexH, 0).NH = 24 - IndexH
                            HItaliq(IndexH, 0).x1 = Rm * Math.Sin(Gisement)
                            HItaliq(IndexH, 0).y1 = Rm * Math.Cos(Gisement)
                            NH = True

                        End If

                        If Rm > LimRDec Then
                            HItaliq(IndexH, 0).NH = vbNullString
                            HItaliq(IndexH, 0).x1 = 0
                            HItaliq(IndexH, 0).y1 = 0
                            NH = False
                        End If

                        If Rm + Gis2 < 0 Then
                            HItaliq(IndexH, 0).NH = vbNullString
                            HItaliq(IndexH, 0).x1 = 0
                            HItaliq(IndexH, 0).y1 = 0
                            NH = False
                        End If

                        ' Hours past index 12 cannot take a start while Gisement is below PI.
                        If IndexH > 12 And Gisement < PI Then
                            HItaliq(IndexH, 0).NH = vbNullString
                            HItaliq(IndexH, 0).x1 = 0
                            HItaliq(IndexH, 0).y1 = 0
                            NH = False
                        End If

                        If IndexH > IndexHlim Then
                            HItaliq(IndexH, 0).NH = vbNullString
                            HItaliq(IndexH, 0).x1 = 0
                            HItaliq(IndexH, 0).y1 = 0
                            NH = False
                        End If
                    End If

                    ' Once a start exists, the sweep stops at the first sample that is past
                    ' IndexHlim, beyond LimRDec or has a negative Rm. Column 1 therefore keeps the
                    ' last accepted sample before that point.
                    If NH = True Then

                        If IndexH > IndexHlim Then
                            Exit For
                        End If

                        If Rm > LimRDec Then
                            Exit For
                        End If

                        If Rm < 0 Then
                            Exit For
                        End If

                        If Distvert < ySd + 0.000001 Then
                            HItaliq(IndexH, 1).NH = 24 - IndexH
                            HItaliq(IndexH, 1).x2 = Rm * Math.Sin(Gisement)
                            HItaliq(IndexH, 1).y2 = Rm * Math.Cos(Gisement)
                            ' Nx and Ny are recomputed every time the end moves, so they always
                            ' match the final end point.
                            HItaliq(IndexH, 0).Nx = (HItaliq(IndexH, 0).x1 + (HItaliq(IndexH, 1).x2 - HItaliq(IndexH, 0).x1) / 2)
                            HItaliq(IndexH, 0).Ny = (HItaliq(IndexH, 0).y1 + (HItaliq(IndexH, 1).y2 - HItaliq(IndexH, 0).y1) / 2)

                        End If
                    End If
                End If

                If Déclinaison >= 0 Then

                    If NH = False Then
                        If Distvert < ySd + 0.000001 Then
                            HItaliq(IndexH, 0).NH = 24 - IndexH
                            HItaliq(IndexH, 0).x1 = Rm * Math.Sin(Gisement)
                            HItaliq(IndexH, 0).y1 = Rm * Math.Cos(Gisement)
                            NH = True

                        End If

                        If Rm > LimRDec Then
                            HItaliq(IndexH, 0).NH = vbNullString
                            HItaliq(IndexH, 0).x1 = 0
                            HItaliq(IndexH, 0).y1 = 0
                            NH = False
                        End If

                        If Rm + Gis2 < 0 Then
                            HItaliq(IndexH, 0).NH = vbNullString
                            HItaliq(IndexH, 0).x1 = 0
                            HItaliq(IndexH, 0).y1 = 0
                            NH = False
                        End If
                        ' si Déclinaison est positive, pour pouvoir afficher l'heure italique de XII locale dans le cas des latitudes négatives et négatives et positives on empêche de prendre à compter du solstice d'été un angle horaire supérieur à l'angle de la latitude complémentaire de AB
                        If ParDelta > 6 And Gisement < PI Then
                            If Atab > Depart Then
                                HItaliq(IndexH, 0).NH = vbNullString
                                HItaliq(IndexH, 0).x1 = 0
                                HItaliq(IndexH, 0).y1 = 0
                                NH = False
                            End If
                        End If

                        If IndexH > IndexHlim Then
                            HItaliq(IndexH, 0).NH = vbNullString
                            HItaliq(IndexH, 0).x1 = 0
                            HItaliq(IndexH, 0).y1 = 0
                            NH = False
                        End If
                    End If

                    If NH = True Then

                        If IndexH > IndexHlim Then
                            Exit For
                        End If

                        If Rm > LimRDec Then
                            Exit For
                        End If

                        If Rm < 0 Then
                            Exit For
                        End If
                        If Distvert < ySd + 0.000001 Then
                            HItaliq(IndexH, 1).NH = 24 - IndexH
                            HItaliq(IndexH, 1).x2 = Rm * Math.Sin(Gisement)
                            HItaliq(IndexH, 1).y2 = Rm * Math.Cos(Gisement)
                            HItaliq(IndexH, 0).Nx = HItaliq(IndexH, 0).x1 + (HItaliq(IndexH, 1).x2 - HItaliq(IndexH, 0).x1) / 2
                            HItaliq(IndexH, 0).Ny = HItaliq(IndexH, 0).y1 + (HItaliq(IndexH, 1).y2 - HItaliq(IndexH, 0).y1) / 2
                        End If
                    End If
                End If
            Next

        Next

        ' Rejet des heures ne cotoyant pas l'horizon
        For IndexH = 0 To 24
            ' A start above ySd clears both columns of that hour.
            If HItaliq(IndexH, 0).y1 > ySd + 0.000001 Then
                HItaliq(IndexH, 0).NH = vbNullString
                HItaliq(IndexH, 0).x1 = 0
                HItaliq(IndexH, 0).y1 = 0
                HItaliq(IndexH, 1).NH = vbNullString
                HItaliq(IndexH, 1).x2 = 0
                HItaliq(IndexH, 1).y2 = 0
            End If
            ' A segment whose end equals its start is cleared. This covers an hour with one
            ' accepted sample and also a row that was never filled, where every value is zero.
            If HItaliq(IndexH, 0).x1 = HItaliq(IndexH, 1).x2 And HItaliq(IndexH, 0).y1 = HItaliq(IndexH, 1).y2 Then
                HItaliq(IndexH, 0).NH = vbNullString
                HItaliq(IndexH, 0).x1 = 0
                HItaliq(IndexH, 0).y1 = 0
                HItaliq(IndexH, 1).NH = vbNullString
                HItaliq(IndexH, 1).x2 = 0
                HItaliq(IndexH, 1).y2 = 0
            End If
        Next

        ' The scan stops at the first empty label, and an empty label may be Nothing or "" because
        ' VB compares them as equal. When a later hour shares the same start x, the earlier hour
        ' is cleared, so the later index survives.
        If Déclinaison <= 0 Then

            For index = 0 To 23

                If HItaliq(index, 0).NH = vbNullString Then
                    Exit For
                Else
                    For IndexH = index + 1 To 24
                        If HItaliq(IndexH, 0).x1 = HItaliq(index, 0).x1 Then
                            HItaliq(index, 0).NH = vbNullString
                            HItaliq(index, 0).x1 = 0
                            HItaliq(index, 0).y1 = 0
                            HItaliq(index, 1).NH = vbNullString
                            HItaliq(index, 1).x2 = 0
                            HItaliq(index, 1).y2 = 0
                        End If
                    Next
                End If
            Next

            ' For the row labelled "24", the segment is cleared if it runs from positive to
            ' negative x or starts at negative x. These x values are not yet mirrored.
            If HItaliq(0, 0).NH = "24" Then
                If HItaliq(0, 0).x1 > 0 And HItaliq(0, 1).x2 < 0 Then
                    HItaliq(0, 0).NH = vbNullString
                    HItaliq(0, 0).x1 = 0
                    HItaliq(0, 0).y1 = 0
                    HItaliq(0, 1).NH = vbNullString
                    HItaliq(0, 1).x2 = 0
                    HItaliq(0, 1).y2 = 0
                End If
                If HItaliq(0, 0).x1 < 0 Then
                    HItaliq(0, 0).NH = vbNullString
                    HItaliq(0, 0).x1 = 0
                    HItaliq(0, 0).y1 = 0
                    HItaliq(0, 1).NH = vbNullString
                    HItaliq(0, 1).x2 = 0
                    HItaliq(0, 1).y2 = 0
                End If
            End If
        End If

        ' In this branch, duplicates are matched on end x and the later hour is cleared, so the
        ' earlier index survives.
        If Déclinaison >= 0 Then
            For index = 0 To 23

                If HItaliq(index, 0).NH = vbNullString Then
                    Exit For
                Else
                    For IndexH = index + 1 To 24
                        If HItaliq(IndexH, 1).x2 = HItaliq(index, 1).x2 Then

                            HItaliq(IndexH, 0).NH = vbNullString
                            HItaliq(IndexH, 0).x1 = 0
                            HItaliq(IndexH, 0).y1 = 0
                            HItaliq(IndexH, 1).NH = vbNullString
                            HItaliq(IndexH, 1).x2 = 0
                            HItaliq(IndexH, 1).y2 = 0
                        End If
                    Next
                End If
            Next
            If HItaliq(0, 0).NH = "24" Then
                If HItaliq(0, 0).x1 > 0 And HItaliq(0, 1).x2 < 0 Then
                    HItaliq(0, 0).NH = vbNullString
                    HItaliq(0, 0).x1 = 0
                    HItaliq(0, 0).y1 = 0
                    HItaliq(0, 1).NH = vbNullString
                    HItaliq(0, 1).x2 = 0
                    HItaliq(0, 1).y2 = 0
                End If
            End If
        End If


        ' Mirroring after the tests keeps every sign test above in unmirrored coordinates. Rows 0
        ' to 23 that still have a label get negated x values and a recomputed midpoint, while row
        ' 24 is not changed.
        For IndexH = 0 To 23
            If HItaliq(IndexH, 0).NH <> vbNullString Then
                HItaliq(IndexH, 0).x1 = -HItaliq(IndexH, 0).x1
                HItaliq(IndexH, 1).x2 = -HItaliq(IndexH, 1).x2

                HItaliq(IndexH, 0).Nx = (HItaliq(IndexH, 0).x1 + (HItaliq(IndexH, 1).x2 - HItaliq(IndexH, 0).x1) / 2)
                HItaliq(IndexH, 0).Ny = (HItaliq(IndexH, 0).y1 + (HItaliq(IndexH, 1).y2 - HItaliq(IndexH, 0).y1) / 2)
            End If
        Next

        ' TrimITALIQUES is called on the finished table only when FlagCalculTableOk is set.
        If FlagCalculTableOk = True Then
            TrimITALIQUES()
        End If

    End Sub
    ''' <summary>
    ''' Runs the same sweep with different conventions: Origine is in radians and chosen from Atab
    ''' and Fin, R2 is R1 - Delta, and x is negated when stored. The hour range is bounded by
    ''' LGminRad and LGmaxRad, and the clean-up is shorter.
    ''' </summary>
    Private Sub HeuresItaliquesHEMISUDEST()

        Const PI As Double = JP_Pi
        Dim TanDec As Double = Math.Tan(RécupLat)
        Dim DeltaInf As Double = -Epsilon * (PI / 200)
        Dim AtDeclinaison As Double
        Dim Delta As Double
        Dim LargDelta As Double
        Dim Angle1 As Double
        Dim AngleSst As Double
        Dim Angle2 As Double
        Dim Gis1 As Double
        Dim Gis2 As Double
        Dim R1 As Double
        Dim R2 As Double
        Dim IndexH As Integer
        Dim ParDelta As Integer
        Dim Fin As Double
        Dim IndexHlim As Integer
        Dim NH As Boolean
        Dim Rm As Double
        Dim Distvert As Double
        Dim PosStyle As Double = 360 - RécupPosStyle

        ' The shared Origine is reset on each call and reassigned for each sample.
        Origine = 0

        ReDim HItaliq(25, 2)

        For IndexH = 0 To 24
            NH = False
            For ParDelta = 0 To 188
                Delta = DeltaInf + PI / 720 * ParDelta
                If ParDelta = 188 Then Delta = Epsilon * (PI / 200)

                CosAnho = TanDec * Math.Tan(Delta)

                AtDeclinaison = Math.Acos(CosAnho) * (180 / PI)

                Angle1 = 360 - Math.Acos(CosAnho) * (180 / PI)

                LargDelta = 15                                                                        ' paramètre en degré
                ' IndexHlim counts the whole 15° hours in the span LGmaxRad - LGminRad; for
                ' example, a span of PI rad (180°) gives 12.
                IndexHlim = CInt(Fix((LGmaxRad - LGminRad) * (180 / PI) / LargDelta))
                Fin = Angle1 * (PI / 180) - LargDelta * IndexH * (PI / 180)


                CotAnHo = 1 / Math.Tan(Fin)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)

                ' Origine picks the quadrant. A non-negative Atab keeps 0, a negative Atab gets
                ' PI, and a positive Atab with Fin past PI also gets PI.
                If Atab >= 0 Then Origine = 0
                If Atab < 0 Then Origine = PI
                If Fin > PI And Atab > 0 Then Origine = PI

                Gisement = Origine + Atab

                ' A negative Atab gains PI, and it gains PI again if Fin > PI and it is now
                ' positive. For example, Atab = -0.3 with Fin = 4 becomes 2.84 and then 5.98,
                ' which equals -0.3 + 2·PI and so leaves sine and cosine unchanged.
                If Atab < 0 Then Atab = Atab + PI
                If Fin > PI And Atab > 0 Then Atab = Atab + PI

                ' LimiteHorizon is written to the shared field from DeltaHorizon and the shifted
                ' Atab, and it grows very large when cos(Atab) is near zero.
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))

                ' AtSst is used without negation here, unlike in HeuresItaliquesHEMISUD.
                AngleSst = AtSst - Atab
                Gis1 = Sst * Math.Sin(AngleSst)

                Gis2 = Sst * Math.Cos(AngleSst)

                Angle2 = Math.Sqrt(Math.Abs(Gis1) ^ 2 + Sd ^ 2)

                R1 = Math.Abs(Math.Atan(Angle2 / Gis2))

                If Math.Abs(PosStyle * (PI / 180) - Gisement) >= PI / 2 Then
                    R1 = PI - R1
                End If

                ' This routine subtracts Delta, whereas HeuresItaliquesHEMISUD adds it.
                R2 = R1 - Delta
                Rm = Angle2 * Math.Tan(R2) + Gis2
                Distvert = Rm * Math.Cos(Gisement)

                ' Besides the ySd test, a start is rejected when Fin lies outside LGminRad to
                ' LGmaxRad, when Rm + Gis2 is negative, or when Rm exceeds LimRDec. IndexHlim
                ' plays no part in these tests.
                If NH = False Then
                    If Distvert < ySd + 0.000001 Then
                        HItaliq(IndexH, 0).NH = 24 - IndexH
                        ' x is negated when it is stored, so this routine needs no mirror pass at
                        ' the end.
                        HItaliq(IndexH, 0).x1 = -Rm * Math.Sin(Gisement)
                        HItaliq(IndexH, 0).y1 = Rm * Math.Cos(Gisement)
                        NH = True

                    End If

                    ' greb1
                    If Fin < LGminRad Then
                        HItaliq(IndexH, 0).NH = vbNullString
                        HItaliq(IndexH, 0).x1 = 0
                        HItaliq(IndexH, 0).y1 = 0
                        NH = False
                    End If
                    ' greb2
                    If Fin > LGmaxRad Then
                        HItaliq(IndexH, 0).NH = vbNullString
                        HItaliq(IndexH, 0).x1 = 0
                        HItaliq(IndexH, 0).y1 = 0
                        NH = False
                    End If
                    ' greb3
                    If Rm + Gis2 < 0 Then
                        HItaliq(IndexH, 0).NH = vbNullString
                        HItaliq(IndexH, 0).x1 = 0
                        HItaliq(IndexH, 0).y1 = 0
                        NH = False
                    End If
                    ' greb4
                    If Rm > LimRDec Then
                        HItaliq(IndexH, 0).NH = vbNullString
                        HItaliq(IndexH, 0).x1 = 0
                        HItaliq(IndexH, 0).y1 = 0
                        NH = False
                    End If
                End If

                ' Once a start is held, only Rm > LimRDec ends the sweep. The column-0 label is
                ' rewritten and column 1 takes the end point.
                If NH = True Then
                    ' greb4
                    If Rm > LimRDec Then
                        Exit For
                    End If

                    If Distvert < ySd + 0.000001 Then
                        HItaliq(IndexH, 0).NH = 24 - IndexH
                        HItaliq(IndexH, 1).x2 = -Rm * Math.Sin(Gisement)
                        HItaliq(IndexH, 1).y2 = Rm * Math.Cos(Gisement)
                        HItaliq(IndexH, 0).Nx = (HItaliq(IndexH, 0).x1 + (HItaliq(IndexH, 1).x2 - HItaliq(IndexH, 0).x1) / 2)
                        HItaliq(IndexH, 0).Ny = (HItaliq(IndexH, 0).y1 + (HItaliq(IndexH, 1).y2 - HItaliq(IndexH, 0).y1) / 2)

                    End If
                End If
            Next

        Next

        ' Rejet des heures ne cotoyant pas l'horizon

        For IndexH = 0 To 24
            ' A segment whose start equals its end is cleared, which includes rows that were never
            ' filled.
            If HItaliq(IndexH, 0).x1 = HItaliq(IndexH, 1).x2 And HItaliq(IndexH, 0).y1 = HItaliq(IndexH, 1).y2 Then
                HItaliq(IndexH, 0).NH = vbNullString
                HItaliq(IndexH, 0).x1 = 0
                HItaliq(IndexH, 0).y1 = 0
                HItaliq(IndexH, 1).NH = vbNullString
                HItaliq(IndexH, 1).x2 = 0
                HItaliq(IndexH, 1).y2 = 0
            End If
            ' This routine never writes y2 into column 0, so it stays at its ReDim default of 0.
            ' The test therefore clears an hour whenever its start y1 is exactly zero.
            If HItaliq(IndexH, 0).y1 = 0 And HItaliq(IndexH, 0).y2 = 0 Then
                HItaliq(IndexH, 0).NH = vbNullString
                HItaliq(IndexH, 0).x1 = 0
                HItaliq(IndexH, 0).y1 = 0
                HItaliq(IndexH, 1).NH = vbNullString
                HItaliq(IndexH, 1).x2 = 0
                HItaliq(IndexH, 1).y2 = 0
            End If
        Next

        ' TrimITALIQUES runs only when FlagCalculTableOk is set.
        If FlagCalculTableOk = True Then
            TrimITALIQUES()
        End If

    End Sub
    ''' <summary>
    ''' Works like the east routine, except that Origine starts at PI and is chosen between PI and
    ''' 2·PI. It also adds an Rm &lt; 0 rejection and keeps only the degenerate-segment clean-up.
    ''' </summary>
    Private Sub HeuresItaliquesHEMISUDOUEST()

        Const PI As Double = JP_Pi
        Dim TanDec As Double = Math.Tan(RécupLat)
        Dim DeltaInf As Double = -Epsilon * (PI / 200)
        Dim AtDeclinaison As Double
        Dim Delta As Double
        Dim LargDelta As Double
        Dim Angle1 As Double
        Dim AngleSst As Double
        Dim Angle2 As Double
        Dim Gis1 As Double
        Dim Gis2 As Double
        Dim R1 As Double
        Dim R2 As Double
        Dim IndexH As Integer
        Dim ParDelta As Integer
        Dim Fin As Double
        Dim IndexHlim As Integer
        Dim NH As Boolean
        Dim Rm As Double
        Dim Distvert As Double
        Dim PosStyle As Double = 360 - RécupPosStyle

        ' Origine starts at PI and is overwritten for each sample by the rules below.
        Origine = PI
        ReDim HItaliq(25, 2)

        For IndexH = 0 To 24
            NH = False

            For ParDelta = 0 To 188

                Delta = DeltaInf + PI / 720 * ParDelta
                If ParDelta = 188 Then Delta = Epsilon * (PI / 200)
                CosAnho = TanDec * Math.Tan(Delta)
                AtDeclinaison = Math.Acos(CosAnho) * (180 / PI)
                Angle1 = 360 - Math.Acos(CosAnho) * (180 / PI)
                LargDelta = 15                                                                        ' paramètre en degré
                IndexHlim = CInt(Fix((LGmaxRad - LGminRad) * (180 / PI) / LargDelta))
                Fin = Angle1 * (PI / 180) - LargDelta * IndexH * (PI / 180)
                CotAnHo = 1 / Math.Tan(Fin)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)

                '  grebouille
                If Fin = PI Then
                    ' When Fin equals PI exactly, Atab is nudged by 0.0003 rad and Origine is
                    ' forced to PI.
                    Atab = Atab + 0.0003
                    Origine = PI
                End If

                ' Origine is PI for a non-negative Atab or for a negative Atab with Fin < PI, and
                ' 2·PI for a negative Atab with Fin > PI. Gisement is then Origine + Atab.
                If Fin < PI And Atab < 0 Then Origine = PI
                If Fin > PI And Atab < 0 Then Origine = PI * 2
                If Atab >= 0 Then Origine = PI


                Gisement = Origine + Atab

                ' For example, Fin < PI with Atab = 0.5 first becomes 0.5 - PI and then returns to
                ' 0.5, while Fin > PI keeps 0.5 - PI. A negative Atab gains PI only when Fin <=
                ' PI, and at Fin = PI one more PI is added.
                If Atab > 0 Then Atab = -(PI - Atab)
                If Fin <= PI And Atab < 0 Then Atab = Atab + PI
                If Fin = PI Then Atab = Atab + PI

                ' LimiteHorizon is refreshed in the shared field from the remapped Atab.
                LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab))

                AngleSst = AtSst - Atab
                Gis1 = Sst * Math.Sin(AngleSst)
                Gis2 = Sst * Math.Cos(AngleSst)
                Angle2 = Math.Sqrt(Math.Abs(Gis1) ^ 2 + Sd ^ 2)
                R1 = Math.Abs(Math.Atan(Angle2 / Gis2))

                If Math.Abs(PosStyle * (PI / 180) - Gisement) >= PI / 2 Then
                    R1 = PI - R1
                End If

                ' As in the east routine, Delta is subtracted from R1.
                R2 = R1 - Delta
                Rm = Angle2 * Math.Tan(R2) + Gis2
                Distvert = Rm * Math.Cos(Gisement)

                ' A start is rejected when Fin lies outside LGminRad to LGmaxRad, when Rm is
                ' negative, when Rm exceeds LimRDec, or when Rm + Gis2 is negative. Each rejection
                ' clears the row and continues the search.
                If NH = False Then
                    If Distvert < ySd + 0.000001 Then
                        HItaliq(IndexH, 0).NH = 24 - IndexH
                        HItaliq(IndexH, 0).x1 = -Rm * Math.Sin(Gisement)
                        HItaliq(IndexH, 0).y1 = Rm * Math.Cos(Gisement)
                        NH = True

                    End If

                    ' greb1
                    If Fin < LGminRad Then
                        HItaliq(IndexH, 0).NH = vbNullString
                        HItaliq(IndexH, 0).x1 = 0
                        HItaliq(IndexH, 0).y1 = 0
                        NH = False
                    End If
                    ' greb2
                    If Fin > LGmaxRad Then
                        HItaliq(IndexH, 0).NH = vbNullString
                        HItaliq(IndexH, 0).x1 = 0
                        HItaliq(IndexH, 0).y1 = 0
                        NH = False
                    End If
                    ' greb3
                    If Rm < 0 Then
                        HItaliq(IndexH, 0).NH = vbNullString
                        HItaliq(IndexH, 0).x1 = 0
                        HItaliq(IndexH, 0).y1 = 0
                        NH = False
                    End If
                    ' greb4
                    If Rm > LimRDec Then
                        HItaliq(IndexH, 0).NH = vbNullString
                        HItaliq(IndexH, 0).x1 = 0
                        HItaliq(IndexH, 0).y1 = 0
                        NH = False
                    End If
                    ' greb5
                    If Rm + Gis2 < 0 Then
                        HItaliq(IndexH, 0).NH = vbNullString
                        HItaliq(IndexH, 0).x1 = 0
                        HItaliq(IndexH, 0).y1 = 0
                        NH = False
                    End If

                End If

                ' Once a start exists, the end and midpoint follow each later sample below ySd
                ' until Rm exceeds LimRDec.
                If NH = True Then
                    ' greb4
                    If Rm > LimRDec Then
                        Exit For
                    End If

                    If Distvert < ySd + 0.000001 Then
                        HItaliq(IndexH, 1).NH = 24 - IndexH
                        HItaliq(IndexH, 1).x2 = -Rm * Math.Sin(Gisement)
                        HItaliq(IndexH, 1).y2 = Rm * Math.Cos(Gisement)
                        HItaliq(IndexH, 0).Nx = (HItaliq(IndexH, 0).x1 + (HItaliq(IndexH, 1).x2 - HItaliq(IndexH, 0).x1) / 2)
                        HItaliq(IndexH, 0).Ny = (HItaliq(IndexH, 0).y1 + (HItaliq(IndexH, 1).y2 - HItaliq(IndexH, 0).y1) / 2)

                    End If

                End If

            Next

        Next

        ' Rejet des heures ne cotoyant pas l'horizon
        For IndexH = 0 To 24
            ' Hours whose start equals their end are cleared, and these include rows that were
            ' never filled.
            If HItaliq(IndexH, 0).x1 = HItaliq(IndexH, 1).x2 And HItaliq(IndexH, 0).y1 = HItaliq(IndexH, 1).y2 Then
                HItaliq(IndexH, 0).NH = vbNullString
                HItaliq(IndexH, 0).x1 = 0
                HItaliq(IndexH, 0).y1 = 0
                HItaliq(IndexH, 1).NH = vbNullString
                HItaliq(IndexH, 1).x2 = 0
                HItaliq(IndexH, 1).y2 = 0
            End If
        Next

        ' TrimITALIQUES runs only when FlagCalculTableOk is set.
        If FlagCalculTableOk = True Then
            TrimITALIQUES()
        End If

    End Sub
End Class
