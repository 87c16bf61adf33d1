' Turns the samples in Ani into the drawing tables of the anniversary curve. For each sample, a
' row of DCAni is given a size (ronde, bl or noire) chosen from the fractional part of H. Point
' lists are built from the rows with non-zero A: AN and CAni, or AN/AN2 and CAni/CAni2 when a row
' whose Heure is "********" splits the samples into two ranges. Points are computed as X = A·sin
' P, Y = A·cos P, or taken from XPi, YPi in the Inacc variant. AnivAN and AnivAN2 then clip AN or
' AN2 to the zone bounded by xGauche, xDroite and yBas from DssTabH, reading crossing points from
' ix, iy as set by trim routines such as TrimàGAUCHE2. AnivAN needs AN and upAN left by
' FiltrerLaCourbe or FiltrerLaCourbe2Plages, and AnivAN2 needs AN2 from FiltrerLaCourbe2Plages;
' Angle and all the arrays and bounds are shared rather than local, so every call overwrites them.
Partial Public Class frmAnniversaire
    Inherits Form

    ''' <summary>
    ''' Builds DCAni from every sample, then AN from all non-zero points and CAni from the first
    ''' unbroken run of non-zero points, computing each point from A and P.
    ''' </summary>
    Private Sub FiltrerLaCourbe() 'COURBE D'ANNIVERSAIRE SOLEIL en cadran avec hauteurs inférieures à 0°
        Dim i, j, df As Integer
        Dim H1, H2 As Single
        ' Sizes scale with uBaCx: for uBaCx = 10, ronde = 20, bl = 33 and noire = 46.
        Dim ronde As Single = uBaCx * 2
        Dim bl As Single = uBaCx * 3.3
        Dim noire As Single = uBaCx * 4.6
        upDCAni = upAni
        'Construction du tabeau DECLARATION DES FERMES DCAni[2,3]
        ReDim DCAni(upDCAni, 2)
        ' DCAni has one row per sample, indices 0 to upAni; columns 0 and 1 are filled here and
        ' column 2 keeps its default values.
        For i = 0 To upDCAni
            DCAni(i, 0).H = Ani(i).H
            H1 = DCAni(i, 0).H
            Angle = Ani(i).P
            ' DCAni(i, 1).R is set to ronde on every row and none of the cases below change it.
            DCAni(i, 1).R = ronde
            'la ronde correspond aux Heures entièrees
            'liste des 5 premières variables
            H2 = H1 - Fix(Ani(i).H)
            ' H2 is the fractional part of H; for H = 9.5, H2 = 0.5. A whole hour clears the row,
            ' and any other fraction first gets ronde with Ro 8.
            If H2 = 0 Then
                DCAni(i, 0).R = 0
                DCAni(i, 0).Ro = 0
                DCAni(i, 1).X = 0
                DCAni(i, 1).Y = 0
                DCAni(i, 1).Xo = 0
                DCAni(i, 1).Yo = 0
                DCAni(i, 1).XF = 0
                DCAni(i, 1).YF = 0
            End If
            If H2 <> 0 Then
                DCAni(i, 0).R = ronde
                DCAni(i, 0).Ro = 8 '8 ptx par uBaCx
                ' X, Y is the centre Xo, Yo shifted by −R/2 in X and +R/2 in Y, and XF, YF by
                ' R/2.5; with centre (100, 50) and R = 20, X, Y = (90, 60) and XF, YF = (92, 58).
                DCAni(i, 1).X = Ani(i).A * Math.Sin(Angle) - ronde / 2
                DCAni(i, 1).Y = Ani(i).A * Math.Cos(Angle) + ronde / 2
                DCAni(i, 1).Xo = Ani(i).A * Math.Sin(Angle)
                DCAni(i, 1).Yo = Ani(i).A * Math.Cos(Angle)
                DCAni(i, 1).XF = Ani(i).A * Math.Sin(Angle) - ronde / 2.5
                DCAni(i, 1).YF = Ani(i).A * Math.Cos(Angle) + ronde / 2.5
            End If

            ' The cases run in order, so quarters (0.25, 0.75) and the half (0.5) overwrite the
            ' ronde values set just above; the tests use exact equality on H2.
            If H2 = 0.25 Or H2 = 0.75 Then
                DCAni(i, 0).R = bl
                DCAni(i, 0).Ro = 12 ' 12 ptx par uBaCx
                DCAni(i, 1).X = Ani(i).A * Math.Sin(Angle) - bl / 2
                DCAni(i, 1).Y = Ani(i).A * Math.Cos(Angle) + bl / 2
                DCAni(i, 1).Xo = Ani(i).A * Math.Sin(Angle)
                DCAni(i, 1).Yo = Ani(i).A * Math.Cos(Angle)
                DCAni(i, 1).XF = Ani(i).A * Math.Sin(Angle) - bl / 2.5
                DCAni(i, 1).YF = Ani(i).A * Math.Cos(Angle) + bl / 2.5
            End If

            ' Half hours get the largest size, noire with Ro 16; for uBaCx = 10 and centre (100,
            ' 50), X, Y = (77, 73).
            If H2 = 0.5 Then
                DCAni(i, 0).R = noire
                DCAni(i, 0).Ro = 16 ' 16 ptx par uBaCx
                DCAni(i, 1).X = Ani(i).A * Math.Sin(Angle) - noire / 2
                DCAni(i, 1).Y = Ani(i).A * Math.Cos(Angle) + noire / 2
                DCAni(i, 1).Xo = Ani(i).A * Math.Sin(Angle)
                DCAni(i, 1).Yo = Ani(i).A * Math.Cos(Angle)
                DCAni(i, 1).XF = Ani(i).A * Math.Sin(Angle) - noire / 2.5
                DCAni(i, 1).YF = Ani(i).A * Math.Cos(Angle) + noire / 2.5
            End If

            ' Tested last, so A = 0 clears whatever size was chosen above, leaving only H and
            ' DCAni(i, 1).R set.
            If Ani(i).A = 0 Then
                DCAni(i, 0).R = 0
                DCAni(i, 1).XF = 0
                DCAni(i, 1).YF = 0
                DCAni(i, 1).X = 0
                DCAni(i, 1).Y = 0
                DCAni(i, 0).Ro = 0
                DCAni(i, 1).Xo = 0
                DCAni(i, 1).Yo = 0
            End If
        Next i

        'FILTRER COURBE SOLEIL POUR  ANALYSE ZONE CADRAN--------------------------------
        'EFFECTUER UNE REMISE à ZERO DES VALEURS DES CONSTANTES AVANT CHAQUE FILTRAGE
        j = 0
        df = 0 'Détection présence coordonnées non nulles

        ' AN holds up to 1261 entries before compaction, so the loop needs at most 1260 non-zero
        ' samples.
        upAN = 1260 'Intervalle d'heures = 5 minutes
        ReDim AN(upAN)

        ' An isolated first point is cleared in Ani itself, after DCAni was built, so DCAni keeps
        ' its row but AN and the CAni run skip it.
        If Ani(0).A <> 0 And Ani(1).A = 0 Then
            Ani(0).A = 0
            Ani(0).P = 0
        End If

        ' Each sample is written at AN(j), but j only advances when A ≠ 0, so zero samples are
        ' overwritten by the next point; with A = 0, 5, 7, 0 for samples 0 to 3, AN(0) and AN(1)
        ' come from 5 and 7, AN(2) = (0, 0), and upAN = 2.
        For i = 0 To upAni - 1
            Angle = Ani(i).P
            AN(j).X = Ani(i).A * Math.Sin(Angle)
            AN(j).Y = Ani(i).A * Math.Cos(Angle)
            If Ani(i).A <> 0 Then
                j += 1
                df = 1
            End If
        Next i
        ' upAN is the count of non-zero points; after ReDim Preserve AN has one extra last entry
        ' that is not a counted point.
        upAN = j
        ReDim Preserve AN(upAN)
        'FILTRER LES COURBES POUR POINTS NEGATIFS---------------------------------------
        'EFFECTUER UNE REMISE à ZERO DES VALEURS DES CONSTANTES AVANT CHAQUE FILTRAGE
        j = 0
        df = 0 'Détection présence coordonnées non nulles

        upCAni = 1260 'Intervalle d'heures = 5 minutes
        ReDim CAni(upCAni)

        ' Leading zero samples are overwritten, and the first zero after a non-zero point (df = 1)
        ' ends the loop; with A = 0, 3, 4, 0, 6, CAni(0) and CAni(1) come from 3 and 4, CAni(2) =
        ' (0, 0), upCAni = 2, and the 6 is dropped. Unlike the AN loop, this one runs up to
        ' upDCAni = upAni.
        For i = 0 To upDCAni
            Angle = Ani(i).P
            CAni(j).X = Ani(i).A * Math.Sin(Angle)
            CAni(j).Y = Ani(i).A * Math.Cos(Angle)
            If Ani(i).A <> 0 Then
                j += 1
                df = 1
            Else
                j = j
            End If
            If Ani(i).A = 0 And df = 1 Then
                df = 0
                Exit For
            End If
        Next i
        upCAni = j
        ReDim Preserve CAni(upCAni)
        ' Raised only after DCAni, AN and CAni have all been rebuilt.
        flagAnniversaireFait = True
    End Sub
    ''' <summary>
    ''' Same DCAni table as FiltrerLaCourbe, but the coordinates come from XPi, YPi of each sample
    ''' and the sizes are larger; AN is not rebuilt here.
    ''' </summary>
    Private Sub FiltrerLaCourbeInacc() 'COURBE D'ANNIVERSAIRE SOLEIL en cadran avec hauteurs inférieures à 0°
        Dim i, j, df As Integer
        Dim H1, H2 As Single
        Dim ronde As Single = uBaCx * 2
        ' For uBaCx = 10, ronde = 20, bl = 40 and noire = 60.
        Dim bl As Single = uBaCx * 4
        Dim noire As Single = uBaCx * 6
        upDCAni = upAni
        'Construction du tabeau DECLARATION DES FERMES DCAni[2,3]
        ReDim DCAni(upDCAni, 2)
        For i = 0 To upDCAni
            DCAni(i, 0).H = Ani(i).H
            H1 = Ani(i).H
            H2 = H1 - Fix(Ani(i).H)
            If H2 = 0 Then
                DCAni(i, 0).R = 0
                DCAni(i, 0).Ro = 0
                DCAni(i, 1).X = 0
                DCAni(i, 1).Y = 0
                DCAni(i, 1).Xo = 0
                DCAni(i, 1).Yo = 0
                DCAni(i, 1).XF = 0
                DCAni(i, 1).YF = 0
            End If
            If H2 <> 0 Then
                DCAni(i, 0).R = ronde
                DCAni(i, 0).Ro = 8 '8 ptx par uBaCx
                DCAni(i, 1).X = Ani(i).XPi - ronde / 2
                DCAni(i, 1).Y = Ani(i).YPi + ronde / 2
                DCAni(i, 1).Xo = Ani(i).XPi
                DCAni(i, 1).Yo = Ani(i).YPi
                DCAni(i, 1).XF = Ani(i).XPi - ronde / 2.5
                DCAni(i, 1).YF = Ani(i).YPi + ronde / 2.5
            End If

            If H2 = 0.25 Or H2 = 0.75 Then
                DCAni(i, 0).R = bl
                DCAni(i, 0).Ro = 12 ' 12 ptx par uBaCx
                DCAni(i, 1).X = Ani(i).XPi - bl / 2
                DCAni(i, 1).Y = Ani(i).YPi + bl / 2
                DCAni(i, 1).Xo = Ani(i).XPi
                DCAni(i, 1).Yo = Ani(i).YPi
                DCAni(i, 1).XF = Ani(i).XPi - bl / 2.5
                DCAni(i, 1).YF = Ani(i).YPi + bl / 2.5
            End If

            If H2 = 0.5 Then
                DCAni(i, 0).R = noire
                DCAni(i, 0).Ro = 16 ' 16 ptx par uBaCx
                DCAni(i, 1).X = Ani(i).XPi - noire / 2
                DCAni(i, 1).Y = Ani(i).YPi + noire / 2
                DCAni(i, 1).Xo = Ani(i).XPi
                DCAni(i, 1).Yo = Ani(i).YPi
                DCAni(i, 1).XF = Ani(i).XPi - noire / 2.5
                DCAni(i, 1).YF = Ani(i).YPi + noire / 2.5
            End If

            ' Clearing still depends on A = 0 even though the coordinates above come from XPi,
            ' YPi.
            If Ani(i).A = 0 Then
                DCAni(i, 0).R = 0
                DCAni(i, 0).Ro = 0
                DCAni(i, 1).XF = 0
                DCAni(i, 1).YF = 0
                DCAni(i, 1).X = 0
                DCAni(i, 1).Y = 0
                DCAni(i, 0).Ro = 0
                DCAni(i, 1).Xo = 0
                DCAni(i, 1).Yo = 0
            End If
        Next i
        'FILTRER LES COURBES POUR POINTS NEGATIFS---------------------------------------
        'EFFECTUER UNE REMISE à ZERO DES VALEURS DES CONSTANTES AVANT CHAQUE FILTRAGE
        upCAni = 1260 'Intervalle d'heures = 5 minutes
        ReDim CAni(upCAni)
        j = 0
        ' df starts at 0 as a local, so leading zero samples never end the loop; the first zero
        ' after a non-zero sample does.
        For i = 0 To upDCAni
            CAni(j).X = Ani(i).XPi
            CAni(j).Y = Ani(i).YPi
            If Ani(i).A = 0 Then
                j = j
            Else
                j += 1
                df = 1
            End If
            If Ani(i).A = 0 And df = 1 Then
                df = 0
                Exit For
            End If
            ' CAni is resized to j on every pass that does not exit, so it shrinks from 1261
            ' entries on the first pass and then grows by one per kept point. With A = 0, 3, 4, 0,
            ' the exiting pass has already written the XPi, YPi of that zero sample at CAni(2),
            ' and it stays as the last entry with upCAni = 2.
            upCAni = j
            ReDim Preserve CAni(upCAni)
        Next i
        flagAnniversaireFait = True
    End Sub
    ''' <summary>
    ''' Two-range variant: rows before the "********" separator go to AN and CAni, rows after it to
    ''' AN2 and CAni2, and DCAni is filled as in FiltrerLaCourbe.
    ''' </summary>
    Private Sub FiltrerLaCourbe2Plages() ' deux plages d'heures
        Dim i, j, k, df As Integer
        Dim H1, H2 As Single
        Dim ronde As Single = uBaCx * 2
        Dim bl As Single = uBaCx * 3.3
        Dim noire As Single = uBaCx * 4.6

        ' The DCAni table stops one row short of upAni, or two rows short when the latitude field
        ' text is exactly "0".
        upDCAni = upAni - 1 '09/03/2024
        If frmParamCadran.txtLatDeg.Text = "0" Then upDCAni = upAni - 2

        'Construction du tabeau DECLARATION DES FERMES DCAni[2,3]
        ReDim DCAni(upDCAni, 2)
        For i = 0 To upDCAni
            ' With flag2PlagesHr set, the last row upDCAni is left at its default values.
            If flag2PlagesHr Then If i = upDCAni Then Exit For
            ' A separator row is stepped over by moving the loop variable, so its DCAni row stays
            ' at default values and the following row is handled in this pass.
            If Ani(i).Heure = "********" Then
                i = i + 1
            End If
            DCAni(i, 0).H = Ani(i).H
            H1 = Ani(i).H
            Angle = Ani(i).P
            DCAni(i, 1).R = ronde
            'la ronde correspond aux Heures entièrees
            'liste des 5 premières variables
            H2 = H1 - Fix(Ani(i).H)
            If H2 = 0 Then
                DCAni(i, 0).R = 0
                DCAni(i, 0).Ro = 0
                DCAni(i, 1).X = 0
                DCAni(i, 1).Y = 0
                DCAni(i, 1).Xo = 0
                DCAni(i, 1).Yo = 0
                DCAni(i, 1).XF = 0
                DCAni(i, 1).YF = 0
            End If
            If H2 <> 0 Then
                DCAni(i, 0).R = ronde
                DCAni(i, 0).Ro = 8 '8 ptx par uBaCx
                DCAni(i, 1).X = Ani(i).A * Math.Sin(Angle) - ronde / 2
                DCAni(i, 1).Y = Ani(i).A * Math.Cos(Angle) + ronde / 2
                DCAni(i, 1).Xo = Ani(i).A * Math.Sin(Angle)
                DCAni(i, 1).Yo = Ani(i).A * Math.Cos(Angle)
                DCAni(i, 1).XF = Ani(i).A * Math.Sin(Angle) - ronde / 2.5
                DCAni(i, 1).YF = Ani(i).A * Math.Cos(Angle) + ronde / 2.5
            End If

            If H2 = 0.25 Or H2 = 0.75 Then
                DCAni(i, 0).R = bl
                DCAni(i, 0).Ro = 12 ' 12 ptx par uBaCx
                DCAni(i, 1).X = Ani(i).A * Math.Sin(Angle) - bl / 2
                DCAni(i, 1).Y = Ani(i).A * Math.Cos(Angle) + bl / 2
                DCAni(i, 1).Xo = Ani(i).A * Math.Sin(Angle)
                DCAni(i, 1).Yo = Ani(i).A * Math.Cos(Angle)
                DCAni(i, 1).XF = Ani(i).A * Math.Sin(Angle) - bl / 2.5
                DCAni(i, 1).YF = Ani(i).A * Math.Cos(Angle) + bl / 2.5
            End If

            If H2 = 0.5 Then
                DCAni(i, 0).R = noire
                DCAni(i, 0).Ro = 16 ' 16 ptx par uBaCx
                DCAni(i, 1).X = Ani(i).A * Math.Sin(Angle) - noire / 2
                DCAni(i, 1).Y = Ani(i).A * Math.Cos(Angle) + noire / 2
                DCAni(i, 1).Xo = Ani(i).A * Math.Sin(Angle)
                DCAni(i, 1).Yo = Ani(i).A * Math.Cos(Angle)
                DCAni(i, 1).XF = Ani(i).A * Math.Sin(Angle) - noire / 2.5
                DCAni(i, 1).YF = Ani(i).A * Math.Cos(Angle) + noire / 2.5
            End If

            If Ani(i).A = 0 Then
                DCAni(i, 0).R = 0
                DCAni(i, 0).Ro = 0
                DCAni(i, 1).XF = 0
                DCAni(i, 1).YF = 0
                DCAni(i, 1).X = 0
                DCAni(i, 1).Y = 0
                DCAni(i, 1).Xo = 0
                DCAni(i, 1).Yo = 0
            End If
        Next i

        'FILTRER COURBE SOLEIL POUR  ANALYSE ZONE CADRAN--------------------------------
        'EFFECTUER UNE REMISE à ZERO DES VALEURS DES CONSTANTES AVANT CHAQUE FILTRAGE
        j = 0
        df = 0 'Détection présence coordonnées non nulles
        ' AN and AN2 each start with 1261 entries and are trimmed to their counts below.
        upAN = 1260 'Intervalle d'heures = 5 minutes
        upAN2 = 1260
        ReDim AN(upAN)
        ReDim AN2(upAN2)
        ' As in FiltrerLaCourbe, an isolated first point is cleared in Ani.
        If Ani(0).A <> 0 And Ani(1).A = 0 Then
            Ani(0).A = 0
            Ani(0).P = 0
        End If

        ' The local k starts at 0 and selects the target: 0 fills AN, 2 fills AN2; zero samples
        ' are overwritten as in FiltrerLaCourbe.
        For i = 0 To upAni - 1
            If k = 0 Then
                Angle = Ani(i).P
                AN(j).X = Ani(i).A * Math.Sin(Angle)
                AN(j).Y = Ani(i).A * Math.Cos(Angle)
                If Ani(i).A <> 0 Then
                    j += 1
                    df = 1 'présence coordonnées
                End If
                ' When the next row is the separator, AN is closed at j points, i moves onto the
                ' separator and j restarts at 0. The same pass then enters the k = 2 branch with i
                ' on the separator row, so AN2(0) is written from that row and counted only if its
                ' A is non-zero. Reading Ani(i + 1) needs Ani to have an entry after upAni - 1.
                If Ani(i + 1).Heure = "********" Then
                    upAN = j
                    ReDim Preserve AN(upAN)
                    k = 2
                    i = i + 1
                    upCAni = j
                    ReDim Preserve CAni(upCAni)
                    j = 0
                End If
            End If 'k=2

            If k = 2 Then
                Angle = Ani(i).P
                AN2(j).X = Ani(i).A * Math.Sin(Angle)
                AN2(j).Y = Ani(i).A * Math.Cos(Angle)
                If Ani(i).A <> 0 Then
                    j += 1
                    df = 1
                End If
            End If
        Next i
        ' upAN2 takes whatever j holds at the end: the AN2 count after a separator or, with no
        ' separator, the AN count, while AN keeps its 1260 upper bound.
        upAN2 = j
        ReDim Preserve AN2(upAN2)

        'FILTRER LES COURBES POUR POINTS NEGATIFS---------------------------------------
        'EFFECTUER UNE REMISE à ZERO DES VALEURS DES CONSTANTES AVANT CHAQUE FILTRAGE
        j = 0
        k = 0
        ' Unlike the AN loops, these loops keep every non-zero point of a range rather than
        ' stopping at the first zero, and they need no range to hold more than 195 non-zero
        ' points.
        upCAni = 195 'Intervalle d'heures = 5 minutes
        upCAni2 = 195 'Intervalle d'heures = 5 minutes

        ReDim CAni(upCAni)
        ReDim CAni2(upCAni2)

        ' Same split as above, but over rows 0 to upDCAni.
        For i = 0 To upDCAni
            If k = 0 Then
                Angle = Ani(i).P
                CAni(j).X = Ani(i).A * Math.Sin(Angle)
                CAni(j).Y = Ani(i).A * Math.Cos(Angle)
                If Ani(i).A <> 0 Then
                    j += 1
                End If
                If Ani(i + 1).Heure = "********" Then
                    k = 2
                    i = i + 1
                    upCAni = j
                    ReDim Preserve CAni(upCAni)
                    j = 0
                End If
            End If 'k=2

            If k = 2 Then
                Angle = Ani(i).P
                CAni2(j).X = Ani(i).A * Math.Sin(Angle)
                CAni2(j).Y = Ani(i).A * Math.Cos(Angle)
                If Ani(i).A <> 0 Then
                    j += 1
                End If
            End If
        Next i
        upCAni2 = j
        ReDim Preserve CAni2(upCAni2)
        flagAnniversaireFait = True
    End Sub

    ''' <summary>
    ''' Clips the AN polyline to the zone with X strictly between xGauche and xDroite and Y above
    ''' yBas. The start point of each segment lying inside is stored in ANtab, along with the
    ''' crossing point of each segment that enters or leaves the zone.
    ''' </summary>
    Private Sub AnivAN()
        xGauche = DssTabH(1).x1
        xDroite = DssTabH(4).x1
        yBas = DssTabH(1).y1
        ' ANtab starts with the same upper bound as AN; the counter a is the next write index.
        ReDim ANtab(upAN) 'La dimension de AN est celle du nombre d'éléments de AN() on obtiendra un tableau sans valeur nulle
        a = 0
        ' Segments go from AN(k) to AN(k + 1), so the last one ends on the extra last entry of AN;
        ' with upAN = 0 the loop does not run and ANtab keeps a single empty entry.
        For k = 0 To upAN - 1
            ' Stops once the current point and the last counted point AN(upAN - 1) are both left
            ' of xGauche; the same test is made on the right side below.
            If AN(k).X < xGauche And AN(upAN - 1).X < xGauche Then Exit For
            'PLAGE AZIMUTS NEGATIFS
            If AN(k).X < xGauche And AN(k + 1).X < xGauche Then
                a = a
            End If
            ' TrimàGAUCHE2 is called with the point right of xGauche first in both crossing cases,
            ' and its result is read from ix, iy.
            If AN(k).X < xGauche And AN(k + 1).X > xGauche Then
                TrimàGAUCHE2(AN(k + 1).X, AN(k + 1).Y, AN(k).X, AN(k).Y)
                ANtab(a).X = ix
                ANtab(a).Y = iy
                a = a + 1
            End If
            If AN(k).X > xGauche And AN(k + 1).X < xGauche Then
                TrimàGAUCHE2(AN(k).X, AN(k).Y, AN(k + 1).X, AN(k + 1).Y)
                ANtab(a).X = ix
                ANtab(a).Y = iy
                a = a + 1
            End If
            'PLAGE AZIMUTS POSITIFS
            If AN(k).X > xDroite And AN(upAN - 1).X > xDroite Then Exit For
            If AN(k).X > xDroite And AN(k + 1).X > xDroite Then
                a = a
            End If
            ' TrimàDROITE2 likewise gets the point left of xDroite first.
            If AN(k).X < xDroite And AN(k + 1).X > xDroite Then
                TrimàDROITE2(AN(k).X, AN(k).Y, AN(k + 1).X, AN(k + 1).Y)
                ANtab(a).X = ix
                ANtab(a).Y = iy
                a = a + 1
            End If
            If AN(k).X > xDroite And AN(k + 1).X < xDroite Then
                TrimàDROITE2(AN(k + 1).X, AN(k + 1).Y, AN(k).X, AN(k).Y)
                ANtab(a).X = ix
                ANtab(a).Y = iy
                a = a + 1
            End If
            ' Only segments with both ends strictly between xGauche and xDroite are tested against
            ' yBas. For a segment fully above yBas only its start is stored, because its end is
            ' the start of the next segment. A point exactly on a boundary passes none of these
            ' strict tests, so such a segment adds nothing here.
            If AN(k).X < xDroite And AN(k + 1).X < xDroite Then
                If AN(k).X > xGauche And AN(k + 1).X > xGauche Then
                    'PLAGES HORAIRES PREMIERE PARTIE

                    If AN(k).Y < yBas And AN(k + 1).Y < yBas Then
                        a = a
                    End If
                    If AN(k).Y > yBas And AN(k + 1).Y > yBas Then
                        ANtab(a).X = AN(k).X
                        ANtab(a).Y = AN(k).Y
                        a = a + 1
                    End If
                    If AN(k).Y > yBas And AN(k + 1).Y < yBas Then
                        ' TrimenBAS2 gets the point above yBas first, in both crossing cases.
                        TrimenBAS2(AN(k).X, AN(k).Y, AN(k + 1).X, AN(k + 1).Y)
                        ANtab(a).X = ix
                        ANtab(a).Y = iy
                        a = a + 1
                    End If
                    If AN(k).Y < yBas And AN(k + 1).Y > yBas Then
                        TrimenBAS2(AN(k + 1).X, AN(k + 1).Y, AN(k).X, AN(k).Y)
                        ANtab(a).X = ix
                        ANtab(a).Y = iy
                        a = a + 1
                    End If
                End If
            End If
        Next k
        ' upANtab is the number of stored points; after ReDim Preserve, ANtab has one more entry,
        ' which this loop never wrote.
        upANtab = a
        ReDim Preserve ANtab(upANtab) 'Redirection des données en temps solaire avec normalisation du nombre de lignes de la zone intérieure avec fermetures d'heure filtrées
    End Sub
    ''' <summary>
    ''' Same clipping for AN2 into AN2tab, using upAN2 and upAN2tab as bounds.
    ''' </summary>
    Private Sub AnivAN2()
        xGauche = DssTabH(1).x1
        xDroite = DssTabH(4).x1
        yBas = DssTabH(1).y1
        ReDim AN2tab(upAN2) 'La dimension de AN2 est celle du nombre d'éléments de AN2() on obtiendra un tableau sans valeur nulle
        a = 0
        ' The early exits compare against AN2(upAN2 - 1), the last counted point of the second
        ' range.
        For k = 0 To upAN2 - 1
            If AN2(k).X < xGauche And AN2(upAN2 - 1).X < xGauche Then Exit For
            'PLAGE AZIMUTS NEGATIFS
            If AN2(k).X < xGauche And AN2(k + 1).X < xGauche Then
                a = a
            End If
            If AN2(k).X < xGauche And AN2(k + 1).X > xGauche Then
                TrimàGAUCHE2(AN2(k + 1).X, AN2(k + 1).Y, AN2(k).X, AN2(k).Y)
                AN2tab(a).X = ix
                AN2tab(a).Y = iy
                a = a + 1
            End If
            If AN2(k).X > xGauche And AN2(k + 1).X < xGauche Then
                TrimàGAUCHE2(AN2(k).X, AN2(k).Y, AN2(k + 1).X, AN2(k + 1).Y)
                AN2tab(a).X = ix
                AN2tab(a).Y = iy
                a = a + 1
            End If
            'PLAGE AZIMUTS POSITIFS
            If AN2(k).X > xDroite And AN2(upAN2 - 1).X > xDroite Then Exit For
            If AN2(k).X > xDroite And AN2(k + 1).X > xDroite Then
                a = a
            End If
            If AN2(k).X < xDroite And AN2(k + 1).X > xDroite Then
                TrimàDROITE2(AN2(k).X, AN2(k).Y, AN2(k + 1).X, AN2(k + 1).Y)
                AN2tab(a).X = ix
                AN2tab(a).Y = iy
                a = a + 1
            End If
            If AN2(k).X > xDroite And AN2(k + 1).X < xDroite Then
                TrimàDROITE2(AN2(k + 1).X, AN2(k + 1).Y, AN2(k).X, AN2(k).Y)
                AN2tab(a).X = ix
                AN2tab(a).Y = iy
                a = a + 1
            End If
            If AN2(k).X < xDroite And AN2(k + 1).X < xDroite Then
                If AN2(k).X > xGauche And AN2(k + 1).X > xGauche Then
                    'PLAGES HORAIRES PREMIERE PARTIE

                    If AN2(k).Y < yBas And AN2(k + 1).Y < yBas Then
                        a = a
                    End If
                    If AN2(k).Y > yBas And AN2(k + 1).Y > yBas Then
                        AN2tab(a).X = AN2(k).X
                        AN2tab(a).Y = AN2(k).Y
                        a = a + 1
                    End If
                    If AN2(k).Y > yBas And AN2(k + 1).Y < yBas Then
                        TrimenBAS2(AN2(k).X, AN2(k).Y, AN2(k + 1).X, AN2(k + 1).Y)
                        AN2tab(a).X = ix
                        AN2tab(a).Y = iy
                        a = a + 1
                    End If
                    If AN2(k).Y < yBas And AN2(k + 1).Y > yBas Then
                        TrimenBAS2(AN2(k + 1).X, AN2(k + 1).Y, AN2(k).X, AN2(k).Y)
                        AN2tab(a).X = ix
                        AN2tab(a).Y = iy
                        a = a + 1
                    End If
                End If
            End If
        Next k
        upAN2tab = a
        ReDim Preserve AN2tab(upAN2tab) 'Redirection des données en temps solaire avec normalisation du nombre de lignes de la zone intérieure avec fermetures d'heure filtrées
    End Sub
    ''' <summary>
    ''' Intersects the line through A and B with x = xGauche. If that crossing falls below yBas, it
    ''' uses the crossing with y = yBas instead, and writes the result to ix, iy.
    ''' </summary>
    Private Sub TrimàGAUCHE2(Ax As Single, Ay As Single, Bx As Single, By As Single)
        'PLACEMENT ax ay bx by
        Angle = Math.Atan((Ay - By) / (Ax - Bx))
        ' Tan(Angle) equals the slope (Ay - By)/(Ax - Bx); callers pass points on opposite sides
        ' of xGauche, so Ax ≠ Bx. For A = (10, 5), B = (-10, -5) and xGauche = 0, the slope is 0.5
        ' and iy = 5 - 10 × 0.5 = 0. This overwrites the shared Angle.
        ix = xGauche
        iy = Ay - (Ax - xGauche) * Math.Tan(Angle)
        ' Here x is solved on y = yBas using the inverse slope (Bx - Ax)/(Ay - By); in the same
        ' example with yBas = 2, the inverse slope is -2, so ix = 10 + 3 × (-2) = 4 and iy = 2.
        If iy < yBas Then
            Angle = Math.Atan((Bx - Ax) / (Ay - By))
            ix = Ax + (Ay - yBas) * Math.Tan(Angle)
            iy = yBas
        End If
    End Sub
End Class
