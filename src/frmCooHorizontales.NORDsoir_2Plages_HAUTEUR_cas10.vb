' Builds and filters a table of altitude lines for two azimuth ranges. Columns are azimuths and
' rows are altitudes in 10° steps, and each cell gets X/Y plotting coordinates. The main routine
' fills Module1.TBHt in order: the first range, a separator column marked "***", then the second
' range. It then calls the filter, which blanks cells (CooY = 0, HtY = "     --     ") lying
' outside the curves in Module2.TA2, TG2 and TG, past the table edges or beyond LimRDec. Label
' positions then go into Module2.TiDHaut, and GrilleHauteur and the drawing routine run last. The
' blank marker string is compared literally everywhere, so it must stay identical in every place.
Imports System.Math
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills X per azimuth column, then Y per altitude row, filters the table, then picks label
    ''' positions. The flags set at the end must be in place before GrilleHauteur and the drawing
    ''' routine read the finished table.
    ''' </summary>
    Private Sub NORDsoir_2Plages_HAUTEUR_cas10()

        Dim I, J, L, N, K, NAzimutBG2, NAzimutBD2, NAzimutBD As Integer
        Dim NAzimutBG As Integer
        Dim Flag As Boolean
        Dim Ht As String = "Ht. = "
        Dim Deg As String = "°"

        ' CInt rounds half to even, so 150.5 becomes 150 and 151.5 becomes 152; every column count
        ' below depends on these integers.
        NAzimutBG2 = CInt(azG2)
        NAzimutBD2 = CInt(azD2)
        NAzimutBD = CInt(azD) 'changement azi en angle par rapport au N
        NAzimutBG = CInt(azG) 'changement azi en angle par rapport au N

        ' One row per 10° of altitude from 0° upward; for LHtMax = 65, Fix gives 6 and NColHaut =
        ' 7 (0° to 60°).
        Module2.NColHaut = CInt(Fix(Module2.LHtMax / 10)) + 1

        ' Column count is the first range plus the second range plus spare columns. For BG2=150,
        ' BD2=170, BG=30, BD=10 this is 20+20+4 = 44. When BG is below BD the second range adds
        ' nothing.
        Module1.upTBHt = CInt(NAzimutBD2 - NAzimutBG2) + (NAzimutBG - NAzimutBD) + 4
        If NAzimutBG - NAzimutBD < 0 Then Module1.upTBHt = CInt(NAzimutBD2 - NAzimutBG2) + 4

        ' Both bounds are upper bounds, so indices 0..NColHaut+1 and 0..upTBHt exist. Column 0 is
        ' never assigned here, but the scans that start at 0 read it.
        Module1.TBHt = New Module1.CoHt(Module2.NColHaut + 1, Module1.upTBHt) {}

        For I = 1 To Module2.NColHaut

            ' Altitude captions are stored across row 1, one per column index: "Ht. = 0°", "Ht. =
            ' 10°", and so on.
            Module1.TBHt(1, I).Hteur = Ht & CStr((I - 1) * 10) & Deg

        Next

        Dim Estouest As String
        Dim azi As Double
        Dim Pt, A1 As Double

        ' Column J of the first range holds azimuth NAzimutBG2+J−1; for 150..170 that is 21
        ' columns, 1 to 21.
        L = NAzimutBD2 - NAzimutBG2
        Module1.Angle = NAzimutBG2
        For J = 1 To L + 1

            ' Reaching angle 0 ends the range early, and J keeps that column, so the second range
            ' starts right after it.
            If Module1.Angle = 0 Then
                Exit For
            End If
            ' Below 180 the label is west, at 180 north, above 180 east as 360−angle: 150 gives
            ' "150° Ouest", 190 gives "170° Est".
            Estouest = "° Ouest"
            If Module1.Angle = 180 Then Estouest = "° Nord"
            azi = Module1.Angle
            If Module1.Angle = 180 Then azi = Module1.Angle
            If Module1.Angle > 180 Then
                Estouest = "° Est"
                azi = 360 - Module1.Angle
            End If


            Module1.TBHt(1, J).Azi = CStr(azi) & Estouest
            Module1.TBHt(1, J).Aa = Module1.Angle
            ' Pt is the tangent offset of the azimuth turned by angleDécli, scaled by Sd. Coté is
            ' the matching hypotenuse Sd/cos. With Sd=100 and 45° net, Pt = 100 and Coté ≈ 141.4.
            ' Coté becomes the base length for every altitude row below.
            Pt = Tan(Module1.Angle * (PI / 180) - angleDécli) * Module1.Sd 'modif
            Module1.TBHt(1, J).Coté = Module1.Sd / Cos(Module1.Angle * (PI / 180) - angleDécli)

            If flagXYStyleDroit = True Then
                Pt = Pt
            End If

            ' In centred mode X is measured from the shifted origin Dltx.
            If optXYCentre.Checked = True Then Pt = Pt - Dltx

            Module1.TBHt(1, J).CooX = CSng(Pt)
            Module1.TBHt(1, J).HtX = Format(Pt, "#0.0000")

            ' A column left of the table edge is blanked. Its empty Azi later blanks that column
            ' in every altitude row too.
            If optXYStyleDroit.Checked = True Then
                If Module1.TBHt(1, J).CooX < (-DistBG) Then
                    Module1.TBHt(1, J).Azi = vbNullString
                    Module1.TBHt(1, J).Aa = Nothing
                    Module1.TBHt(1, J).Coté = Nothing
                    Module1.TBHt(1, J).CooX = Nothing
                    Module1.TBHt(1, J).HtX = "     --     "
                End If
            End If

            ' The centred test uses ≤ with the shifted limit, so a point exactly on the edge is
            ' dropped here but kept in right-aligned mode.
            If optXYCentre.Checked = True Then
                If Module1.TBHt(1, J).CooX <= (-DistBG - Dltx) Then
                    Module1.TBHt(1, J).Azi = vbNullString
                    Module1.TBHt(1, J).Aa = Nothing
                    Module1.TBHt(1, J).Coté = Nothing
                    Module1.TBHt(1, J).CooX = Nothing
                    Module1.TBHt(1, J).HtX = "     --     "
                End If

            End If

            ' The next angle is derived from J rather than incremented, keeping it aligned with
            ' the column index.
            Module1.Angle = NAzimutBG2 + J


        Next



        ' After a full first loop J is L+2, the separator column, so this range starts at L+3.
        ' Angles count down by one from azG, are labelled east, and use 360−angle in the tangent.
        For J = J + 1 To Module1.upTBHt

            ' With both bounds zero there is no second range, and these columns stay unfilled.
            If NAzimutBD = 0 And NAzimutBG = 0 Then Exit For
            Estouest = "° Est"
            Module1.Angle = NAzimutBG
            Module1.TBHt(1, J).Azi = CStr(Module1.Angle) & Estouest
            Module1.TBHt(1, J).Aa = Module1.Angle
            Pt = Tan((360 - Module1.Angle) * (PI / 180) - angleDécli) * Module1.Sd 'modif
            Module1.TBHt(1, J).Coté = Module1.Sd / Cos((360 - Module1.Angle) * (PI / 180) - angleDécli)

            If flagXYStyleDroit = True Then
                Pt = Pt
            End If

            If optXYCentre.Checked = True Then Pt = Pt - Dltx

            Module1.TBHt(1, J).CooX = CSng(Pt)
            Module1.TBHt(1, J).HtX = Format(Pt, "#0.0000")

            If optXYStyleDroit.Checked = True Then
                ' This range is tested against the opposite edge, DistBD.
                If Module1.TBHt(1, J).CooX > DistBD Then
                    Module1.TBHt(1, J).Azi = vbNullString
                    Module1.TBHt(1, J).Aa = Nothing
                    Module1.TBHt(1, J).Coté = Nothing
                    Module1.TBHt(1, J).CooX = Nothing
                    Module1.TBHt(1, J).HtX = "     --     "
                End If
            End If

            If optXYCentre.Checked = True Then
                If Module1.TBHt(1, J).CooX >= DistBD - Dltx Then
                    Module1.TBHt(1, J).Azi = vbNullString
                    Module1.TBHt(1, J).Aa = Nothing
                    Module1.TBHt(1, J).Coté = Nothing
                    Module1.TBHt(1, J).CooX = Nothing
                    Module1.TBHt(1, J).HtX = "     --     "
                End If
            End If

            NAzimutBG = NAzimutBG - 1

        Next


        ' Usable table height below the origin; any Y more negative than −LimiteHt is off the
        ' table.
        LimiteHt = Module1.HauteurTable - DistBH

        ' N is the altitude step for row I, always I−1.
        N = 0

        For I = 1 To Module2.NColHaut

            For J = 1 To NAzimutBD2 - NAzimutBG2 + 1

                ' Y = −Coté·tan(altitude). With Coté 100 and N = 2 (20°), A1 ≈ −36.40. Row 1 (0°)
                ' gives 0, the horizon.
                A1 = Module1.TBHt(1, J).Coté * -Tan(N * 10 * (PI / 180))
                If optXYCentre.Checked = True Then A1 = A1 - Dlty 'modif
                Module1.TBHt(I, J).CooY = CSng(A1)
                Lim = Lim + A1

                Module1.TBHt(I, J).HtY = Format(A1, "#0.0000")

                ' A column blanked in the X pass is blanked in every row.
                If Module1.TBHt(1, J).Azi = vbNullString Then

                    Module1.TBHt(I, J).HtY = "     --     "

                End If

                If A1 < -LimiteHt Then
                    Module1.TBHt(I, J).CooY = 0
                    Module1.TBHt(I, J).HtY = "     --     "
                End If

            Next

            ' After the inner loop J equals BD2−BG2+2, the separator, which is marked "***" in
            ' each row.
            Module1.TBHt(I, J).Azi = "   ***   "
            Module1.TBHt(I, J).HtX = "   ***   "
            Module1.TBHt(I, J).HtY = "   ***   "

            ' The second range uses the same formula, from the column after the separator to
            ' upTBHt.
            For J = J + 1 To Module1.upTBHt

                A1 = Module1.TBHt(1, J).Coté * -Tan(N * 10 * (PI / 180))
                If optXYCentre.Checked = True Then A1 = A1 - Dlty 'modif
                Module1.TBHt(I, J).CooY = CSng(A1)
                Lim = Lim + A1

                Module1.TBHt(I, J).HtY = Format(A1, "#0.0000")

                If Module1.TBHt(1, J).Azi = vbNullString Then

                    Module1.TBHt(I, J).HtY = "     --     "

                End If

                If A1 < -LimiteHt Then
                    Module1.TBHt(I, J).CooY = 0
                    Module1.TBHt(I, J).HtY = "     --     "
                End If


            Next

            N = N + 1

        Next

        ' The filter must run first. The label scans below look for the marker it writes, and it
        ' sets FlagCourbeInverse.
        NORDsoir_2Plages_HAUTEURfiltre_cas10()

        If Not Module2.FlagCourbeInverse Then

            Module2.upTiDHaut = Module2.NColHaut
            ' Label slot 1 is the first range, slot 2 a second run within the first range (inverse
            ' case only), slot 3 the second range. Rows start at 2, which is 10°.
            Module2.TiDHaut = New Module2.TitreHaut(3, Module2.upTiDHaut) {}
            For I = 2 To Module2.NColHaut

                K = 0 : L = 0
                ' K becomes the first and L the last non-blank column of the first range; both
                ' stay 0 for an empty row.
                For J = 0 To NAzimutBD2 - NAzimutBG2 + 1

                    If Not Module1.TBHt(I, J).HtY = "     --     " Then
                        K = J
                        Exit For
                    End If

                Next

                For J = NAzimutBD2 - NAzimutBG2 + 1 To 0 Step -1

                    If Not Module1.TBHt(I, J).HtY = "     --     " Then
                        L = J
                        Exit For
                    End If

                Next

                ' A single point or an empty row ends labelling for this row and all higher ones.
                If K = L Then Exit For

                ' This equals K + (L−K)/6, a sixth of the way into the run: K=3, L=15 gives 9−4 =
                ' 5.
                J = CInt(((L + K) / 2) - ((L - K) / 3))

                Module2.TiDHaut(1, I).Titre = "+ " & CStr((I - 1) * 10) & "°"
                ' X is taken from row 1, where each column's X is stored; Y comes from this row.
                Module2.TiDHaut(1, I).X = Module1.TBHt(1, J).CooX
                A1 = Module1.TBHt(I, J).CooY
                ' A Y of 0 means the filter blanked this cell, so the caption is dropped.
                If A1 = 0 Then Module2.TiDHaut(1, I).Titre = Nothing 'il y a des 0
                ' A Y already below the table is doubled, pushing the label further out.
                If A1 < -LimiteHt Then A1 = A1 * 2
                Module2.TiDHaut(1, I).Y = CSng(A1)

            Next

        End If


        If Not Module2.FlagCourbeInverse Then

            For I = 2 To Module2.NColHaut

                ' K is the last non-blank column, scanning down to the separator. L is the first,
                ' scanning up from BD2−BG2+3. L starts equal to K, so an empty upward search
                ' leaves K = L.
                For J = Module1.upTBHt To NAzimutBD2 - NAzimutBG2 + 2 Step -1

                    If Not Module1.TBHt(I, J).HtY = "     --     " Then
                        K = J
                        Exit For
                    End If

                Next

                L = K
                For J = NAzimutBD2 - NAzimutBG2 + 3 To Module1.upTBHt

                    If Not Module1.TBHt(I, J).HtY = "     --     " Then
                        L = J
                        Exit For
                    End If

                Next

                If K = L Then Exit For

                ' This equals L + 5(K−L)/6, five sixths of the way along: L=25, K=43 gives 34+6 =
                ' 40.
                J = CInt(((L + K) / 2) + ((K - L) / 3))

                Module2.TiDHaut(3, I).Titre = "+ " & CStr((I - 1) * 10) & "°"
                Module2.TiDHaut(3, I).X = Module1.TBHt(1, J).CooX
                A1 = Module1.TBHt(I, J).CooY
                If A1 = 0 Then Module2.TiDHaut(3, I).Titre = Nothing 'il y a des 0
                If A1 < -LimiteHt Then A1 = A1 * 2
                Module2.TiDHaut(3, I).Y = CSng(A1)

            Next

        End If


        '============================================
        '============================================

        If Module2.FlagCourbeInverse Then

            Module2.upTiDHaut = Module2.NColHaut
            Module2.TiDHaut = New Module2.TitreHaut(3, Module2.upTiDHaut) {}

            ' In the inverse case a row of the first range may hold two separate runs, and each
            ' run is labelled at its midpoint.
            For I = 2 To Module2.NColHaut

                Flag = False
                For J = 0 To NAzimutBD2 - NAzimutBG2 + 1


                    ' At the first non-blank column K is recorded and J advanced so the end test
                    ' starts one column later. The run ends at the first blank after a non-blank,
                    ' giving L = J−1 and N = J, where the backward search stops.
                    If Not Flag Then
                        If Not Module1.TBHt(I, J).HtY = "     --     " Then
                            K = J
                            J = J + 1
                            Flag = True
                        End If
                    End If

                    If Flag Then
                        If Module1.TBHt(I, J).HtY = "     --     " And Not Module1.TBHt(I, J - 1).HtY = "     --     " Then
                            L = J - 1

                            Flag = False
                            N = J
                            Exit For
                        End If
                    End If

                Next

                ' The run reached the last column of the first range.
                If Flag Then
                    L = NAzimutBD2 - NAzimutBG2 + 1
                    N = L + 1
                    Flag = False
                End If

                ' Midpoint of the run: K=4, L=11 gives CInt(7.5) = 8, rounded half to even.
                J = CInt((L + K) / 2)

                Module2.TiDHaut(1, I).Titre = "+ " & CStr((I - 1) * 10) & "°"
                Module2.TiDHaut(1, I).X = Module1.TBHt(1, J).CooX
                A1 = Module1.TBHt(I, J).CooY
                If A1 = 0 Then Module2.TiDHaut(1, I).Titre = Nothing 'il y a des 0
                If A1 < -LimiteHt Then A1 = A1 * 2
                Module2.TiDHaut(1, I).Y = CSng(A1)

                '=====================================================================
                For J = NAzimutBD2 - NAzimutBG2 + 1 To N Step -1


                    ' Scans backward from the end of the first range down to N. L is the last
                    ' non-blank column and K the column just after the blank before it, which
                    ' gives the second run.
                    If Not Flag Then
                        If Not Module1.TBHt(I, J).HtY = "     --     " Then
                            L = J
                            J = J - 1
                            Flag = True
                        End If
                    End If

                    If Flag Then
                        If Module1.TBHt(I, J).HtY = "     --     " Then
                            K = J + 1
                            Flag = False
                            Exit For
                        End If
                    End If

                Next

                J = CInt((L + K) / 2)

                Module2.TiDHaut(2, I).Titre = "+ " & CStr((I - 1) * 10) & "°"
                Module2.TiDHaut(2, I).X = Module1.TBHt(1, J).CooX
                A1 = Module1.TBHt(I, J).CooY
                If A1 = 0 Then Module2.TiDHaut(2, I).Titre = Nothing 'il y a des 0
                If A1 < -LimiteHt Then A1 = A1 * 2
                Module2.TiDHaut(2, I).Y = CSng(A1)

                ' The second caption is dropped for a one-point run or when it shares X with the
                ' first caption.
                If L = K Then Module2.TiDHaut(2, I).Titre = Nothing
                If Module2.TiDHaut(1, I).X = Module2.TiDHaut(2, I).X Then Module2.TiDHaut(2, I).Titre = Nothing

            Next

            ' The second range is labelled exactly as in the non-inverse case.
            For I = 2 To Module2.NColHaut

                For J = Module1.upTBHt To NAzimutBD2 - NAzimutBG2 + 2 Step -1

                    If Not Module1.TBHt(I, J).HtY = "     --     " Then
                        K = J
                        Exit For
                    End If

                Next

                L = K
                For J = NAzimutBD2 - NAzimutBG2 + 3 To Module1.upTBHt

                    If Not Module1.TBHt(I, J).HtY = "     --     " Then
                        L = J
                        Exit For
                    End If

                Next

                If K = L Then Exit For

                J = CInt(((L + K) / 2) + ((K - L) / 3))

                Module2.TiDHaut(3, I).Titre = "+ " & CStr((I - 1) * 10) & "°"
                Module2.TiDHaut(3, I).X = Module1.TBHt(1, J).CooX
                A1 = Module1.TBHt(I, J).CooY
                If A1 = 0 Then Module2.TiDHaut(3, I).Titre = Nothing 'il y a des 0
                If A1 < -LimiteHt Then A1 = A1 * 2
                Module2.TiDHaut(3, I).Y = CSng(A1)

            Next

        End If
        '=====================================================================

        flagHauteur = True
        ' These flags are read by GrilleHauteur and the drawing routine, so they are set before
        ' both calls.
        flagCHEffacerMéridien = False
        flagTracerAxes = False
        flagAzi_HT_Calculfait = True
        GrilleHauteur()
        NORDsoir_2Plages_HAUTEURdessin_cas10()

    End Sub

    ''' <summary>
    ''' Blanks cells (CooY = 0, HtY marker). First-range columns are tested against the TA2 and TG2
    ''' curves, second-range columns against TG, then edge cleanup and a radius limit run. It also
    ''' sets FlagCourbeInverse and InversionETEx for the label code.
    ''' </summary>
    Private Sub NORDsoir_2Plages_HAUTEURfiltre_cas10()

        ' Last column of the first range: for azG2=150, azD2=170 it is 21, the separator is 22 and
        ' the second range starts at 23.
        Plage1 = CInt(Round(azD2 - azG2) + 1)

        Dim X1, X2, Y1, Y2 As Single
        Dim Pt1, Pt2 As Single
        Dim DPQpt1, DPQpt2, RefDPQpt1pt2 As Double
        Dim K, I, J As Integer

        ' Each pass takes one TA2 segment, point K to K+1; a (0,0) point ends the list.
        For K = 0 To Module2.upTA2 - 1

            X1 = Module2.TA2(K).X
            Y1 = Module2.TA2(K).Y
            X2 = Module2.TA2(K + 1).X
            Y2 = Module2.TA2(K + 1).Y

            If X2 = 0 And Y2 = 0 Then Exit For

            ' Only segments rising in both Y and X get the tests; others jump to the next segment.
            If Y1 > Y2 Then GoTo Vieux

            If X1 > X2 Then GoTo Vieux

            For J = Plage1 To 0 Step -1

                For I = 1 To Module2.NColHaut

                    ' Both modes end up comparing origin-relative coordinates. Right-aligned
                    ' values lose Dltx/Dlty here; centred values had them removed when built.
                    If optXYStyleDroit.Checked = True Then
                        Pt1 = Module1.TBHt(1, J).CooX - Dltx
                        Pt2 = Module1.TBHt(I, J).CooY - Dlty
                    End If

                    If optXYCentre.Checked = True Then
                        Pt1 = Module1.TBHt(1, J).CooX
                        Pt2 = Module1.TBHt(I, J).CooY
                    End If

                    ' Only points inside the segment's Y band and not right of X2 get the angle
                    ' test.
                    If Pt2 < Y1 Then GoTo Suite1
                    If Pt2 > Y2 Then GoTo Suite1

                    If Pt1 > X2 Then GoTo Suite1

                    ' Both angles are measured from the vertical at the segment start. If the
                    ' point's angle is smaller it lies left of the segment and is blanked. Segment
                    ' (0,0)-(1,2) gives ≈26.6°; point (0,1) gives 0, so it is blanked.
                    DPQpt1 = Atan((X2 - X1) / (Y2 - Y1))
                    DPQpt2 = Atan((Pt1 - X1) / (Pt2 - Y1))
                    If DPQpt2 < DPQpt1 Then
                        Module1.TBHt(I, J).CooY = 0
                        Module1.TBHt(I, J).HtY = "     --     " 'efface point
                    End If
                    If Pt1 < Décembre2X Then
                        Module1.TBHt(I, J).CooY = 0
                        Module1.TBHt(I, J).HtY = "     --     " 'efface point
                    End If

' This test runs for every point, including those that skipped the band test.
Suite1:

                    If Pt1 < Décembre2X And Pt2 > Décembre2Y Then
                        Module1.TBHt(I, J).CooY = 0
                        Module1.TBHt(I, J).HtY = "     --     " 'efface point
                    End If

                Next

            Next

Vieux:

        Next

        ' Looks for a TG2 point where Y stops falling and starts rising, reading the point after
        ' K+1. The start X of that segment becomes InversionETEx, and the inverse branch is used.
        FlagCourbeInverse = False
        For K = 0 To Module2.upTG2 - 1

            Y1 = Module2.TG2(K).Y
            X2 = Module2.TG2(K + 1).X
            Y2 = Module2.TG2(K + 1).Y

            If X2 = 0 And Y2 = 0 Then Exit For

            If Y2 < Y1 Then
                If Module2.TG2(K + 2).Y > Y2 Then
                    InversionETEx = Module2.TG2(K).X
                    Module2.FlagCourbeInverse = True
                    Exit For
                End If
            End If

        Next

        If Module2.FlagCourbeInverse Then

            For K = 0 To Module2.upTG2 - 1

                X1 = Module2.TG2(K).X
                Y1 = Module2.TG2(K).Y
                X2 = Module2.TG2(K + 1).X
                Y2 = Module2.TG2(K + 1).Y

                If X2 = 0 And Y2 = 0 Then Exit For

                For J = Plage1 To 0 Step -1

                    For I = 1 To Module2.NColHaut

                        If optXYStyleDroit.Checked = True Then
                            Pt1 = Module1.TBHt(1, J).CooX - Dltx
                            Pt2 = Module1.TBHt(I, J).CooY - Dlty
                        End If

                        If optXYCentre.Checked = True Then
                            Pt1 = Module1.TBHt(1, J).CooX
                            Pt2 = Module1.TBHt(I, J).CooY
                        End If

                        ' Falling segments right of InversionETEx: inside the Y band and not right
                        ' of X1, a point whose angle from the upper end exceeds the segment's is
                        ' blanked. Points above yJuin2 are blanked here too.
                        If Y1 < Y2 Then GoTo Suite2 'ATTENTION TG2
                        If Pt1 < InversionETEx Then GoTo Suite2

                        If Pt2 <= Y1 And Pt2 >= Y2 Then
                            If X1 >= X2 Then
                                If Pt1 <= X1 Then
                                    DPQpt1 = Atan((X1 - X2) / (Y1 - Y2))
                                    DPQpt2 = Atan((X1 - Pt1) / (Y1 - Pt2))
                                    If DPQpt2 > DPQpt1 Then
                                        Module1.TBHt(I, J).CooY = 0 'ok
                                        Module1.TBHt(I, J).HtY = "     --     " 'efface point
                                    End If
                                End If
                            End If
                        End If

                        If Pt2 > yJuin2 Then
                            Module1.TBHt(I, J).CooY = 0
                            Module1.TBHt(I, J).HtY = "     --     " 'efface point
                        End If

Suite2:

                        ' Rising segments left of the inversion use the angle test from the lower
                        ' end, with separate formulas for segments going right and going left.
                        If Y1 <= Y2 Then

                            If Pt1 <= InversionETEx Then
                                If Pt2 >= Y1 And Pt2 < Y2 Then

                                    If X1 < X2 Then
                                        If Pt1 >= X1 Then
                                            DPQpt1 = Atan((X2 - X1) / (Y2 - Y1))
                                            DPQpt2 = Atan((Pt1 - X1) / (Pt2 - Y1))
                                            If DPQpt2 > DPQpt1 Then
                                                Module1.TBHt(I, J).CooY = 0 'ok
                                                Module1.TBHt(I, J).HtY = "     --     " 'efface point
                                            End If
                                        End If
                                    End If

                                    If X1 >= X2 Then
                                        If Pt1 >= X2 Then
                                            DPQpt1 = Atan((X1 - X2) / (Y2 - Y1))
                                            DPQpt2 = Atan((X1 - Pt1) / (Y2 - Pt2))
                                            If DPQpt2 < DPQpt1 Then
                                                Module1.TBHt(I, J).CooY = 0 'ok
                                                Module1.TBHt(I, J).HtY = "     --     " 'efface point
                                            End If
                                        End If
                                    End If
                                End If


                            End If
                        End If


                        ' These two limits apply on every segment pass, on either side of the
                        ' inversion.
                        If Pt1 > Juin2X Then
                            If Pt2 >= Juin2Y Then
                                Module1.TBHt(I, J).CooY = 0
                                Module1.TBHt(I, J).HtY = "     --     " 'efface point
                            End If
                        End If

                        If Pt1 > xJuin2 Then
                            Module1.TBHt(I, J).CooY = 0
                            Module1.TBHt(I, J).HtY = "     --     " 'efface point
                        End If

                    Next

                Next

            Next

        End If

        ' Without inversion every TG2 segment gets the rising-segment tests.
        If Module2.FlagCourbeInverse = False Then

            For K = 0 To Module2.upTG2 - 1

                X1 = Module2.TG2(K).X
                Y1 = Module2.TG2(K).Y
                X2 = Module2.TG2(K + 1).X
                Y2 = Module2.TG2(K + 1).Y

                If X2 = 0 And Y2 = 0 Then Exit For

                For J = Plage1 To 0 Step -1

                    For I = 1 To Module2.NColHaut

                        If optXYStyleDroit.Checked = True Then
                            Pt1 = Module1.TBHt(1, J).CooX - Dltx
                            Pt2 = Module1.TBHt(I, J).CooY - Dlty
                        End If

                        If optXYCentre.Checked = True Then
                            Pt1 = Module1.TBHt(1, J).CooX
                            Pt2 = Module1.TBHt(I, J).CooY
                        End If

                        If Pt2 >= Y1 And Pt2 < Y2 Then
                            If X1 < X2 Then
                                If Pt1 >= X1 Then
                                    DPQpt1 = Atan((X2 - X1) / (Y2 - Y1))
                                    DPQpt2 = Atan((Pt1 - X1) / (Pt2 - Y1))
                                    If DPQpt2 > DPQpt1 Then
                                        Module1.TBHt(I, J).CooY = 0
                                        Module1.TBHt(I, J).HtY = "     --     " 'efface point
                                    End If
                                End If
                            End If


                            If X1 >= X2 Then
                                If Pt1 >= X2 Then
                                    DPQpt1 = Atan((X1 - X2) / (Y2 - Y1))
                                    DPQpt2 = Atan((X1 - Pt1) / (Y2 - Pt2))
                                    If DPQpt2 < DPQpt1 Then
                                        Module1.TBHt(I, J).CooY = 0
                                        Module1.TBHt(I, J).HtY = "     --     " 'efface point
                                    End If
                                End If

                            End If

                        End If


                        If Pt1 > Juin2X Then
                            If Pt2 >= Juin2Y Then
                                Module1.TBHt(I, J).CooY = 0
                                Module1.TBHt(I, J).HtY = "     --     " 'efface point
                            End If
                        End If

                        If Pt1 > xJuin2 Then
                            If Pt2 < yJuin2 Then
                                Module1.TBHt(I, J).CooY = 0
                                Module1.TBHt(I, J).HtY = "     --     " 'efface point
                            End If
                        End If

                        ' Any point below yJuin2 is blanked, which includes the case tested just
                        ' above.
                        If Pt2 < yJuin2 Then
                            Module1.TBHt(I, J).CooY = 0
                            Module1.TBHt(I, J).HtY = "     --     " 'efface point
                        End If

                    Next

                Next

            Next

        End If

        '===== TG =================================================

        For K = 0 To Module2.upTG - 1

            ' Each TG segment is checked against the second range, columns Plage1+2 to upTBHt. The
            ' branch depends on whether xJuin lies left of JuinX.
            X1 = Module2.TG(K).X
            Y1 = Module2.TG(K).Y
            X2 = Module2.TG(K + 1).X
            Y2 = Module2.TG(K + 1).Y

            If X2 = 0 And Y2 = 0 Then Exit For

            If xJuin <= JuinX Then
                For J = Plage1 + 2 To Module1.upTBHt

                    For I = 1 To Module2.NColHaut

                        If optXYStyleDroit.Checked = True Then
                            Pt1 = Module1.TBHt(1, J).CooX - Dltx
                            Pt2 = Module1.TBHt(I, J).CooY - Dlty
                        End If

                        If optXYCentre.Checked = True Then
                            Pt1 = Module1.TBHt(1, J).CooX
                            Pt2 = Module1.TBHt(I, J).CooY
                        End If


                        ' The angle is measured from the horizontal at X1. A point dropping faster
                        ' than the segment is blanked: segment (0,10)-(10,0) gives 45°, point
                        ' (5,2) gives atan(8/5) ≈ 58°, so it is blanked.
                        If Pt1 >= X1 And Pt1 <= X2 Then

                            DPQpt1 = Atan((Y1 - Y2) / (X2 - X1))
                            DPQpt2 = Atan((Y1 - Pt2) / (Pt1 - X1))

                            If DPQpt2 > DPQpt1 Then
                                Module1.TBHt(I, J).CooY = 0
                                Module1.TBHt(I, J).HtY = "     --     " 'efface point
                            End If
                        End If

                        If Pt1 < xJuin Then
                            Module1.TBHt(I, J).CooY = 0
                            Module1.TBHt(I, J).HtY = "     --     " 'efface point
                        End If

                        If Pt1 <= JuinX And Pt2 < JuinY Then
                            Module1.TBHt(I, J).CooY = 0
                            Module1.TBHt(I, J).HtY = "     --     " 'efface point
                        End If

                    Next

                Next

            End If

            If xJuin > JuinX Then
                For J = Plage1 + 2 To Module1.upTBHt

                    For I = 1 To Module2.NColHaut

                        If optXYStyleDroit.Checked = True Then
                            Pt1 = Module1.TBHt(1, J).CooX - Dltx
                            Pt2 = Module1.TBHt(I, J).CooY - Dlty
                        End If

                        If optXYCentre.Checked = True Then
                            Pt1 = Module1.TBHt(1, J).CooX
                            Pt2 = Module1.TBHt(I, J).CooY
                        End If

                        ' Falling segments are tested by angle from the upper end, with one
                        ' formula per X direction.
                        If Pt2 <= Y1 And Pt2 >= Y2 Then

                            If X1 < X2 Then
                                If Pt1 <= X2 Then
                                    DPQpt1 = Atan((X2 - X1) / (Y1 - Y2))
                                    DPQpt2 = Atan((Pt1 - X1) / (Y1 - Pt2))
                                    If DPQpt2 < DPQpt1 Then
                                        Module1.TBHt(I, J).CooY = 0
                                        Module1.TBHt(I, J).HtY = "     --     " 'efface point
                                    End If
                                End If
                            End If


                            If X1 >= X2 Then
                                If Pt1 <= X1 Then
                                    DPQpt1 = Atan((X1 - X2) / (Y1 - Y2))
                                    DPQpt2 = Atan((X1 - Pt1) / (Y1 - Pt2))
                                    If DPQpt2 > DPQpt1 Then
                                        Module1.TBHt(I, J).CooY = 0
                                        Module1.TBHt(I, J).HtY = "     --     " 'efface point
                                    End If
                                End If
                            End If
                        End If

                        If Pt1 <= xJuin Then
                            If Pt2 > yJuin Then
                                Module1.TBHt(I, J).CooY = 0
                                Module1.TBHt(I, J).HtY = "     --     " 'efface point
                            End If
                        End If

                        If Pt1 < JuinX Then
                            If Pt2 < JuinY Then
                                Module1.TBHt(I, J).CooY = 0
                                Module1.TBHt(I, J).HtY = "     --     " 'efface point
                            End If
                        End If

                    Next

                Next

            End If

        Next

        ' Marks the separator column in row 1.
        Module1.TBHt(1, Plage1 + 1).HtY = "   ***   "

        ' When all four curve positions are zero, the whole second range is blanked.
        If xJuin = 0 And JuinX = 0 Then
            If xDécembre = 0 And DécembreX = 0 Then

                For J = Plage1 + 2 To Module1.upTBHt
                    For I = 1 To Module2.NColHaut

                        Module1.TBHt(I, J).Azi = "     --     "

                        Module1.TBHt(I, J).HtX = "     --     "

                        Module1.TBHt(I, J).CooY = 0

                        Module1.TBHt(I, J).HtY = "     --     "

                    Next

                Next

            End If

        End If

        ' Row cleanup. If the row starts with a point in column 1 and one of columns 1 to 3 is
        ' blanked, the column just before that blank is blanked as well.
        For I = 1 To Module2.NColHaut

            ' A nonzero CooY in column 1 is required; otherwise the row is left unchanged.
            For J = 0 To 2

                If Not Module1.TBHt(I, 1).CooY = 0 Then
                    If Module1.TBHt(I, J + 1).HtY = "     --     " Then
                        Module1.TBHt(I, J).HtY = "     --     "
                        Exit For
                    End If
                Else
                    Exit For
                End If

            Next


            ' A lone value between two blanks is removed, at most one per row: blank, value, blank
            ' in columns 4, 5, 6 blanks column 5.
            For J = 0 To Module1.upTBHt - 2

                If Module1.TBHt(I, J).HtY = "     --     " And Not Module1.TBHt(I, J + 1).CooY = 0 Then
                    If Module1.TBHt(I, J + 2).HtY = "     --     " Then
                        Module1.TBHt(I, J + 1).CooY = 0
                        Module1.TBHt(I, J + 1).HtY = "     --     "
                        Exit For
                    End If
                End If

            Next

        Next

        For J = 0 To Module1.upTBHt
            For I = 1 To Module2.NColHaut


                If optXYStyleDroit.Checked = True Then
                    Pt1 = Module1.TBHt(1, J).CooX - Dltx
                    Pt2 = Module1.TBHt(I, J).CooY - Dlty
                End If

                If optXYCentre.Checked = True Then
                    Pt1 = Module1.TBHt(1, J).CooX
                    Pt2 = Module1.TBHt(I, J).CooY
                End If

                ' Distance from the origin: Pt1=3, Pt2=4 gives 5. Cells farther than LimRDec are
                ' blanked.
                RefDPQpt1pt2 = Sqrt(Abs((Pt1) ^ 2) + Abs((Pt2) ^ 2))

                If RefDPQpt1pt2 > LimRDec Then

                    Module1.TBHt(I, J).CooY = 0
                    Module1.TBHt(I, J).HtY = "     --     " 'efface point

                End If

            Next

        Next

    End Sub

End Class
