' Builds the table of altitude curves for this dial case, from one point per whole degree of
' azimuth running west to east and one row per 10° of altitude. SUDNordOuest_HAUTEUR_cas6 fills
' TBHt with X per azimuth and Y per altitude, blanking points that leave the table. It then calls
' the filter, which hides points against the arm tables TG and TA, the June and December points
' and the radius LimRDec. Next it finds label anchors in TiDHaut, sets flags, calls GrilleHauteur
' and finally the drawing routine, which turns the remaining points into marker squares in DHaut.
' A hidden point is shown by the text "     --     " in HtY, usually with CooY set to 0, and later
' steps test either one, so the order of these calls matters.
Option Explicit On
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

#Region "SUD NordOuest HAUTEUR cas6"
    Private Sub SUDNordOuest_HAUTEUR_cas6()
        ' ihauteur2 is the altitude step, 0, 1, 2…, so the altitude in degrees is ihauteur2 * 10;
        ' it is always CourbeHt - 1 inside the second loop.
        Dim CourbeHt As Integer, ez As Integer, ihauteur2 As Integer
        Dim Ht As String = "Ht. = ", Deg As String = "°"
        ' One azimuth per degree from azG west going east. With azG = 60 and azD = 40, nD is 100
        ' and the angles run from 60 to -40.
        nD = CInt(azG + azD) : ihauteur2 = 0
        ' Number of 10° altitude rows, counting 0°; with LHtMax = 65, Fix(6.5) = 6 and the result
        ' is 7 rows, for 0° to 60°.
        NColHaut = CInt(Fix(LHtMax / 10)) + 1
        ' Height left below the origin; a Y value under -LimiteHt is off the table and is hidden
        ' in the altitude loop.
        LimiteHt = HauteurTable - DistBH
        ' The first index is the altitude row, from 1 to NColHaut, and the second is the azimuth
        ' column, from 0 to nD; row 1 also carries the per-azimuth data (Azi, Aa, Coté, CooX, HtX)
        ' that every other row reuses.
        upTBHt = nD : ReDim TBHt(NColHaut + 1, upTBHt)
        For CourbeHt = 1 To NColHaut
            ' Titles go into row 1 with the row number as the column, so column 3 gets "Ht. =
            ' 20°".
            TBHt(1, CourbeHt).Hteur = Ht & CStr((CourbeHt - 1) * 10) & Deg
        Next
        ' Calcul des coordonnées HY en fonction de la hauteur choisie
        Dim azLieu As String, sfY As Double, sfE As Double, courbe As Integer
        For courbe = 0 To nD
            ' Column 0 is azG; positive angles are west of north and negative ones east.
            Angle = CInt(azG - courbe)
            If Angle > 0 Then azLieu = "° Ouest" : TBHt(1, courbe).Azi = Angle & azLieu : TBHt(1, courbe).Aa = Angle
            If Angle = 0 Then azLieu = "° Nord" : TBHt(1, courbe).Azi = Angle & azLieu : TBHt(1, courbe).Aa = Angle
            ' For east angles, Azi and Aa hold the magnitude, so Aa is never negative and the
            ' drawing step can test it for multiples of 5 and 10.
            If Angle < 0 Then azLieu = "° Est" : TBHt(1, courbe).Azi = -Angle & azLieu : TBHt(1, courbe).Aa = -Angle
            ' The angle plus angleDécli is passed to Math.Tan, so it is in radians; X is -tan of
            ' that sum times Sd, so a sum of 45° gives X = -Sd.
            sfY = (-(Math.Tan(Angle * JP_DDR + angleDécli)) * Sd)
            ' Coté is Sd divided by the cosine, the length from the origin to the point along that
            ' azimuth; each altitude Y is later built from it.
            TBHt(1, courbe).Coté = Sd / Math.Cos(Angle * JP_DDR + angleDécli)
            ' In centred mode the whole X axis is moved by Dltx before the bounds test, which is
            ' why the right-hand bound below also adds Dltx.
            If optXYCentre.Checked = True Then sfY = sfY + Dltx
            TBHt(1, courbe).CooX = CSng(sfY) : TBHt(1, courbe).HtX = Format(sfY, "#0.0000")
            If optXYStyleDroit.Checked = True Then
                ' A point past either table edge has its whole column cleared; Azi = Nothing is
                ' the mark that the altitude loop uses to hide that azimuth in every row.
                If TBHt(1, courbe).CooX >= DistBD Or TBHt(1, courbe).CooX <= -DistBG Then
                    TBHt(1, courbe).Azi = Nothing : TBHt(1, courbe).Aa = 0 : TBHt(1, courbe).Coté = 0 : TBHt(1, courbe).CooX = 0 : TBHt(1, courbe).HtX = "     --     "
                End If
            End If
            If optXYCentre.Checked = True Then
                ' The right bound is shifted by Dltx to match the shifted X, while the left bound
                ' -DistBG is used as it is.
                If TBHt(1, courbe).CooX >= DistBD + Dltx Or TBHt(1, courbe).CooX <= -DistBG Then
                    TBHt(1, courbe).Azi = Nothing : TBHt(1, courbe).Aa = 0 : TBHt(1, courbe).Coté = 0 : TBHt(1, courbe).CooX = 0 : TBHt(1, courbe).HtX = "     --     "
                End If
            End If
        Next
        For CourbeHt = 1 To NColHaut
            For courbe = 0 To nD
                ' Y is -Coté times tan(altitude); with Coté = 100 and ihauteur2 = 2 (20°), tan 20°
                ' ≈ 0.364 gives about -36.4, and at 0° Y is 0.
                sfE = TBHt(1, courbe).Coté * -Math.Tan(ihauteur2 * 10 * JP_DDR)
                ' Centred mode moves Y by -Dlty, matching the Dltx shift on X.
                If optXYCentre.Checked = True Then sfE = sfE - Dlty
                TBHt(CourbeHt, courbe).CooY = CSng(sfE) : TBHt(CourbeHt, courbe).HtY = Format(sfE, "#0.0000")
                ' A column cleared in the X loop keeps its computed CooY, but its text is blanked
                ' so every later "--" test skips it.
                If TBHt(1, courbe).Azi = Nothing Then TBHt(CourbeHt, courbe).HtY = "     --     "
                    ' Below the table height both the value and the text are cleared.
                    If sfE < -LimiteHt Then TBHt(CourbeHt, courbe).CooY = 0 : TBHt(CourbeHt, courbe).HtY = "     --     "
            Next
            ihauteur2 = ihauteur2 + 1
        Next
        ' The filter has to see the full grid, and the label search below has to see its result,
        ' because it looks for runs of visible text.
        SUDNordOuest_HAUTEURfiltre_cas6()
        FlagCourbeInverse = True
        ' Détermine les points d'intersection des 20 azimuths sur les CH Haut.
        Dim ou As Integer, pas As Integer, ob As Integer, mi As Integer, bb As Integer
        ' For each altitude row, slot 1 holds the label of the first visible run of points and
        ' slot 2 the label of a second run, when one exists.
        upTiDHaut = NColHaut : ReDim TiDHaut(3, upTiDHaut)
        ' Starts at 2, so the 0° row never gets a label.
        For CourbeHt = 2 To NColHaut
                ' All run bounds are reset for each row; a bound left at 0 means "not found" and
                ' stops the matching label.
                ou = 0 : pas = 0 : ob = 0 : mi = 0 : ez = 0
            ' Finds the first visible column from 1 on (column 0 is not searched); when a row has
            ' no visible point, ou stays 0 and that row gets no label.
            For courbe = 1 To nD
                If TBHt(CourbeHt, courbe).HtY <> "     --     " Then
                    ou = courbe : ez = courbe + 1
                    Exit For
                End If
            Next
            ' This scan runs up to nD, so when the first run is still visible at the last index
            ' pas is set to nD. AndAlso keeps courbe + 1 from being read when the point at nD
            ' is hidden.
            For courbe = ez To nD
                ' With no start found there is no run to end, so pas stays 0.
                If ou <> 0 Then
                    If courbe = nD And TBHt(CourbeHt, courbe).HtY <> "     --     " Then
                        pas = nD : Exit For
                    End If
                    ' The end of the first run is the last visible point before a hidden one.
                    If TBHt(CourbeHt, courbe).HtY <> "     --     " AndAlso TBHt(CourbeHt, courbe + 1).HtY = "     --     " Then
                        pas = courbe : ez = courbe + 1
                        Exit For ' on à trouvé la limite de la 1ere courbe pour rediriger le tracé.
                    End If
                End If
            Next
            ' A second run is only sought once the first one has ended before nD.
            If pas <> 0 Then
                For courbe = ez To nD
                    ' ez is at least 2 here, so courbe - 1 never goes below 1; the second run
                    ' starts at a visible point that follows a hidden one.
                    If TBHt(CourbeHt, courbe).HtY <> "     --     " And TBHt(CourbeHt, courbe - 1).HtY = "     --     " Then
                        ob = courbe : ez = courbe + 1
                        Exit For   ' on à trouvé le début de la 2em courbe..
                    End If
                Next
                ' The end of the second run is the point before the next hidden one, or nD when
                ' the run reaches the last column.
                For courbe = ez To nD
                    If courbe = nD And TBHt(CourbeHt, courbe).HtY <> "     --     " Then
                        mi = nD
                        Exit For   ' on à trouvé la fin de la 2em courbe si nD n'a pas été trouvé dans la boucle précédente.
                    End If
                    ' Without a second start, mi stays 0 unless the last column is visible.
                    If ob <> 0 Then
                        If TBHt(CourbeHt, courbe).HtY = "     --     " And TBHt(CourbeHt, courbe - 1).HtY <> "     --     " Then
                            mi = courbe - 1
                            Exit For   ' on à trouvé la fin de la 2em courbe.
                        End If
                    End If
                Next
            End If
            If ou <> 0 And pas <> 0 Then
                ' The label sits at the middle of the run; ou = 10 and pas = 30 give bb = 20, and
                ' since CInt rounds halves to even, 10 and 31 also give 20.
                bb = CInt((ou + pas) / 2)
                TiDHaut(1, CourbeHt).Titre = "+ " + CStr((CourbeHt - 1) * 10) + "°"
                ' X comes from row 1, because every altitude row shares the X of its azimuth
                ' column.
                TiDHaut(1, CourbeHt).X = TBHt(1, bb).CooX
                If sfE < -LimiteHt Then sfE = sfE * 2
                TiDHaut(1, CourbeHt).Y = TBHt(CourbeHt, bb).CooY
            End If
            If ob <> 0 And mi <> 0 Then
                ' The second label is put three quarters of the way along its run; ob = 40 and mi
                ' = 60 give 50 + 5 = 55.
                bb = CInt((ob + mi) / 2 + ((mi - ob) / 4))
                TiDHaut(2, CourbeHt).Titre = "+ " + CStr((CourbeHt - 1) * 10) + "°"
                TiDHaut(2, CourbeHt).X = TBHt(1, bb).CooX
                If sfE < -LimiteHt Then sfE = sfE * 2
                TiDHaut(2, CourbeHt).Y = TBHt(CourbeHt, bb).CooY
            End If
        Next
        ' These flags are set before GrilleHauteur and the drawing step are called.
        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False
        flagAzi_HT_Calculfait = True
        GrilleHauteur()
        ' Drawing comes last because it reads the filtered TBHt and moves the label anchors just
        ' found.
        SUDNordOuest_HAUTEURdessin_cas6()
    End Sub
    ' Filtrage des courbes horizontales _________________________________________________________
    Private Sub SUDNordOuest_HAUTEURfiltre_cas6()
        ' Each rule below turns a table point into xX, xY in the frame of the arm tables. Style
        ' mode adds Dltx and subtracts Dlty here, while centred mode already did that in the main
        ' routine, so both cases land in the same frame. A point is hidden by setting CooY to 0
        ' and HtY to "--".
        Dim courbe As Integer, CourbeHt As Integer, ez As Integer, axe As Integer
        Dim CooX As Single, CooY As Single, CooNX As Single, CooNY As Single, xX As Single, xY As Single
        Dim sfE As Double, sfT As Double

        ' le plus haut des arm de la méridienne doit être CP
        If upTG <> 0 Then
            ' TG is walked as segments from axe to axe + 1; a next point at (0, 0) marks the end
            ' of the list.
            For axe = 0 To upTG - 1
                CooX = TG(axe).X : CooY = TG(axe).Y
                CooNX = TG(axe + 1).X : CooNY = TG(axe + 1).Y
                If CooNX = 0 And CooNY = 0 Then Exit For
                ' The June-side rules run only when Latitude is no larger than this fixed value.
                If Latitude <= 1.1170107212763698 Then
                    For ez = 0 To nD
                        For CourbeHt = 1 To NColHaut
                            If optXYStyleDroit.Checked = True Then xX = TBHt(1, ez).CooX + Dltx : xY = TBHt(CourbeHt, ez).CooY - Dlty
                            If optXYCentre.Checked = True Then xX = TBHt(1, ez).CooX : xY = TBHt(CourbeHt, ez).CooY
                            ' filtre autour du solstice de juin.
                            ' le plus haut des arm de la méridienne doit être CP
                            If xX >= JuinX And xX <= xJuin Then
                                ' première face
                                If xX <= CooX And xX >= CooNX Then
                                    ' Ascendante
                                    If CooY < CooNY Then
                                        ' On a rising segment, a point higher than its upper end
                                        ' is on the hidden side.
                                        If xY > CooNY Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     " ' si pt bas supérieur pt haut
                                        If xY >= CooY And xY <= CooNY Then ' si pt bas dans cadrant analys
                                            ' sfT is the slope angle of the segment and sfE the
                                            ' angle from its start to the point. For a segment
                                            ' from (10, 0) to (0, 10), sfT = atan(10/10) = 45°; a
                                            ' point (5, 8) gives sfE = atan(8/5) ≈ 58°, which is
                                            ' above the line, so it is hidden.
                                            sfT = Math.Atan((CooNY - CooY) / (CooX - CooNX))
                                            sfE = Math.Atan((xY - CooY) / (CooX - xX))
                                            If sfE > sfT Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                        End If
                                    End If
                                    ' Descendante
                                    If CooY > CooNY Then
                                        ' On a falling segment, anything above its start is
                                        ' hidden, and points within its Y span are compared by
                                        ' angle with the test reversed.
                                        If xY > CooY Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                        If xY <= CooY And xY >= CooNY Then
                                            sfT = Math.Atan((CooY - CooNY) / (CooX - CooNX))
                                            sfE = Math.Atan((CooY - xY) / (CooX - xX))
                                            If sfE < sfT Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                            ' filtre autour du solstice de juin.
                            If xX > xJuin Then
                                ' This part applies only when yJuin lies more than Sd/17 below
                                ' JuinY; points at or above yJuin are then hidden.
                                If yJuin < JuinY - Sd / 17 Then
                                    If xY >= yJuin Then
                                        TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                    End If
                                    If xY < yJuin Then
                                        ' Past xJuin, the reference slope runs from the June point
                                        ' to TG(1), and points under that line are hidden.
                                        sfT = Math.Atan((TG(1).Y - yJuin) / (xJuin - TG(1).X))
                                        sfE = Math.Atan((xY - yJuin) / (xJuin - xX))
                                        If sfE < sfT Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                    End If
                                End If
                            End If
                        Next
                    Next
                End If
            Next
        End If

        ' initialisation valeur max du cadran Nord.
        Dim YArmMin As Single
        ' YArmMin becomes the Y of the first TA point beyond xDécembre where the arm stops moving
        ' right. It stays 0 when no such turn exists, and the branches below use that 0 to mean
        ' that only a first face exists.
        For axe = 0 To upTA - 1
            YArmMin = 0
            CooX = TA(axe).X : CooY = TA(axe).Y
            CooNX = TA(axe + 1).X : CooNY = TA(axe + 1).Y
            If CooNX = 0 And CooNY = 0 Then Exit For
            If CooX > xDécembre Then
                If CooX >= CooNX Then
                    YArmMin = TA(axe).Y
                    Exit For
                End If
            End If
        Next

        ' filtre sur la méridienne
        If upTA <> 0 Then
            ' The same segment walk as for TG, now over TA, with the same (0, 0) end mark.
            For axe = 0 To upTA - 1
                CooX = TA(axe).X : CooY = TA(axe).Y
                CooNX = TA(axe + 1).X : CooNY = TA(axe + 1).Y
                If CooNX = 0 And CooNY = 0 Then Exit For
                ' ouvertures + de 180°
                If DécembreX <= xDécembre Then
                    ' première face
                    If CooX >= CooNX Then
                        For ez = 0 To nD
                            For CourbeHt = 1 To NColHaut
                                If optXYStyleDroit.Checked = True Then xX = TBHt(1, ez).CooX + Dltx : xY = TBHt(CourbeHt, ez).CooY - Dlty
                                If optXYCentre.Checked = True Then xX = TBHt(1, ez).CooX : xY = TBHt(CourbeHt, ez).CooY
                                ' première face CONVEXE au nord
                                If xX >= 0 Then
                                    If xX <= CooX And xX >= CooNX Then
                                        ' With a single face, points below the segment start are
                                        ' hidden, and points within its rise are hidden when they
                                        ' fall under the line (sfE < sfT).
                                        If YArmMin = 0 Then
                                            If xY < CooY Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                            If xY >= CooY And xY <= CooNY Then
                                                sfT = Math.Atan((CooNY - CooY) / (CooX - CooNX))
                                                sfE = Math.Atan((xY - CooY) / (CooX - xX))
                                                If sfE < sfT Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                    If YArmMin = 0 Then
                                        ' Right of the December point, the reference line runs
                                        ' from there to TA(1); points under yDécembre that are
                                        ' steeper than that line are hidden.
                                        If xX > xDécembre Then
                                            If xY < yDécembre Then
                                                sfT = Math.Atan((TA(1).Y - yDécembre) / (xDécembre - TA(1).X))
                                                sfE = Math.Atan((yDécembre - xY) / (xX - xDécembre))
                                                If sfE > sfT Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                                ' première face CONVEXE au sud
                                If xX < 0 Then
                                    If xX <= CooX And xX >= CooNX Then
                                        ' si seulement première face
                                        If YArmMin = 0 Then
                                            ' On the negative-X side with a single face, a point
                                            ' below the segment end is hidden, then the rising and
                                            ' falling cases are checked by angle.
                                            If xY < CooNY Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                            ' Ascendante
                                            If xY >= CooY And xY <= CooNY Then
                                                sfT = Math.Atan((CooNY - CooY) / (CooX - CooNX))
                                                sfE = Math.Atan((xY - CooY) / (CooX - xX))
                                                If sfE < sfT Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                            End If
                                            ' Descendante
                                            If xY <= CooY And xY >= CooNY Then
                                                sfT = Math.Atan((CooY - CooNY) / (CooX - CooNX))
                                                sfE = Math.Atan((CooY - xY) / (CooX - xX))
                                                If sfE > sfT Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                            End If
                                        End If
                                        ' 2em face
                                        If YArmMin <> 0 Then
                                            ' Once a second face exists, the point is only checked
                                            ' against this segment's line when it lies above
                                            ' YArmMin.
                                            If xY > YArmMin Then ' Si une 2em face est formée par la boucle précédent, tout les pts supérieurs à YMin doive être supprimé.
                                                If xY < CooY Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                                If xY >= CooY And xY <= CooNY Then
                                                    sfT = Math.Atan((CooNY - CooY) / (CooX - CooNX))
                                                    sfE = Math.Atan((xY - CooY) / (CooX - xX))
                                                    If sfE < sfT Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                                End If
                                            End If
                                            ' Points at or below YArmMin and within the segment's
                                            ' rise are still compared by angle.
                                            If xY < CooNY Then
                                                If xY <= YArmMin Then ' si le pt est sous YMin
                                                    If xY >= CooY And xY <= CooNY Then ' et dans le cadre d'analyse
                                                        sfT = Math.Atan((CooNY - CooY) / (CooX - CooNX))
                                                        sfE = Math.Atan((xY - CooY) / (CooX - xX))
                                                        If sfE < sfT Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' si un pt se trouve sous les coordonné d'Arc. décembre par le travers
                                    If CooY < CooNY Then
                                        ' For a rising segment, the whole area left of and below
                                        ' the December point is hidden.
                                        If xX < DécembreX And xY < DécembreY Then
                                            TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                        End If
                                    End If
                                    If CooY >= CooNY Then
                                        If xX < DécembreX And xY < DécembreY Then
                                            ' For a falling segment, the limit is the line from
                                            ' the December point to TA(upTA - 2), so TA must hold
                                            ' at least two points; the atan ratios here are X over
                                            ' Y.
                                            sfT = Math.Atan((TA(upTA - 2).X - DécembreX) / (DécembreY - TA(upTA - 2).Y))
                                            sfE = Math.Atan((xX - DécembreX) / (xY - DécembreY))
                                            If sfE < sfT Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    End If
                    ' 2em face
                    If CooX < CooNX Then
                        ' On the returning face, points between the segment start and YArmMin are
                        ' hidden when they lie left of it or above its line.
                        For ez = 0 To nD
                            For CourbeHt = 1 To NColHaut
                                If optXYStyleDroit.Checked = True Then xX = TBHt(1, ez).CooX + Dltx : xY = TBHt(CourbeHt, ez).CooY - Dlty
                                If optXYCentre.Checked = True Then xX = TBHt(1, ez).CooX : xY = TBHt(CourbeHt, ez).CooY
                                If xY > CooY And xY <= YArmMin Then
                                    If xX < CooX Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                    If xY >= CooY And xY <= CooNY Then
                                        sfT = Math.Atan((CooNY - CooY) / (CooNX - CooX))
                                        sfE = Math.Atan((xY - CooY) / (xX - CooX))
                                        If sfE > sfT Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                    End If
                                End If
                                ' Left of and below xDécembre, yDécembre, the reference line from
                                ' there to TA(1) sets the limit.
                                If xX < xDécembre And xY < yDécembre Then
                                    sfT = Math.Atan((TA(1).Y - yDécembre) / (TA(1).X - xDécembre))
                                    sfE = Math.Atan((yDécembre - xY) / (xDécembre - xX))
                                    If sfE < sfT Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                End If
                            Next
                        Next
                    End If
                End If

                ' ouvertures - de 180°
                If DécembreX > xDécembre Then
                    ' In this opening case each TA segment is tested against every point, and
                    ' anything left of xDécembre is hidden first.
                    For ez = 0 To nD
                        For CourbeHt = 1 To NColHaut
                            ' filtre première face
                            If optXYStyleDroit.Checked = True Then xX = TBHt(1, ez).CooX + Dltx : xY = TBHt(CourbeHt, ez).CooY - Dlty
                            If optXYCentre.Checked = True Then xX = TBHt(1, ez).CooX : xY = TBHt(CourbeHt, ez).CooY
                            ' l'arm de l'hyver ne doit pas dépacé xDécembre
                            If xX < xDécembre Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                            ' première face
                            If CooX <= CooNX Then
                                ' On a face running right, points between YArmMin and the
                                ' segment's upper end are hidden, along with points above the
                                ' line.
                                If xX >= CooX And xX <= CooNX Then
                                    If xY > CooNY And xY <= YArmMin Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                    If xY >= CooY And xY <= CooNY Then
                                        sfT = Math.Atan((CooNY - CooY) / (CooNX - CooX))
                                        sfE = Math.Atan((xY - CooY) / (xX - CooX))
                                        If sfE > sfT Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                    End If
                                End If
                            End If
                            ' 2em face
                            If CooX > CooNX Then
                                ' On a face running left, points at or above the start are hidden
                                ' when they lie under the line from start to end.
                                If xX <= CooX And xX >= CooNX Then
                                    If xY >= CooY Then
                                        ' inférieur au pt haut de la 1ere face
                                        sfT = Math.Atan((CooNY - CooY) / (CooX - CooNX))
                                        sfE = Math.Atan((xY - CooY) / (CooX - xX))
                                        If sfE < sfT Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                    End If
                                End If
                                ' Further left than the segment's end, the band between YArmMin
                                ' and the start Y is hidden.
                                If xX < CooNX Then
                                    ' si un pt se trouve entre Juin et dessous de la première face et se prolonge sous Arc décembre
                                    If xY > YArmMin And xY <= CooY Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                End If
                                ' si le pt se trouve sous arc.décembre par le travers et dépasse la 2em face
                                If xX < DécembreX Then
                                    ' Left of DécembreX, anything at or above YArmMin is hidden.
                                    If xY >= YArmMin Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
                                End If
                            End If
                        Next
                    Next
                End If
            Next
        End If
        ' N'apparaître qu'une courbe pour même azimuth
        For axe = 1 To NColHaut
            ' Looks at columns 0 to 3. When column 0 is visible and the next column is hidden, the
            ' text of the column before the hidden one is blanked, so a curve does not begin with
            ' a lone point.
            courbe = 0
            Do
                If TBHt(axe, 0).CooY <> 0 And TBHt(axe, 1).HtY = "     --     " Then TBHt(axe, 0).HtY = "     --     " : Exit Do
                If TBHt(axe, 0).CooY <> 0 And TBHt(axe, courbe + 1).HtY = "     --     " Then TBHt(axe, courbe).HtY = "     --     " : Exit Do
            courbe = courbe + 1
            Loop Until courbe > 2
            ' On s'assure que next courbe azimuth soit effacée pour un même azimuth.
            For courbe = 0 To nD - 2
                ' A single visible point between two hidden ones is hidden; only the first such
                ' point in a row is changed.
                If TBHt(axe, courbe).HtY = "     --     " And TBHt(axe, courbe + 1).CooY <> 0 Then
                    If TBHt(axe, courbe + 2).HtY = "     --     " Then TBHt(axe, courbe + 1).CooY = 0 : TBHt(axe, courbe + 1).HtY = "     --     " : Exit For
                End If
            Next
            ' Near the end of the row, the first visible point after a hidden one among the last
            ' few columns loses its text.
            For courbe = nD - 3 To nD - 1
                If TBHt(axe, courbe).HtY = "     --     " And TBHt(axe, courbe + 1).CooY <> 0 Then
                    TBHt(axe, courbe + 1).HtY = "     --     " : Exit For
                End If
            Next
        Next
        ' on supprime la courbe horizontale située hors-la-table
        For ez = 0 To nD
            For CourbeHt = 1 To NColHaut
                If optXYStyleDroit.Checked = True Then xX = TBHt(1, ez).CooX + Dltx : xY = TBHt(CourbeHt, ez).CooY - Dlty
                    If optXYCentre.Checked = True Then xX = TBHt(1, ez).CooX : xY = TBHt(CourbeHt, ez).CooY
                    ' calcul de limite.
                    sfE = Math.Sqrt(Math.Abs((xX ^ 2)) + Math.Abs((xY ^ 2)))
                    ' The distance from the origin is compared with LimRDec; xX = 30 and xY = -40
                    ' give 50, which is hidden when LimRDec is below 50.
                    If sfE > LimRDec Then TBHt(CourbeHt, ez).CooY = 0 : TBHt(CourbeHt, ez).HtY = "     --     "
            Next
        Next

    End Sub
    ' Dessine les courbes horizontales
    Private Sub SUDNordOuest_HAUTEURdessin_cas6()
        ' Marker sizes scale with uTCx: 2 for ordinary azimuths, 4 for multiples of 5 and 5 for
        ' multiples of 10.
        Dim uMaxiCBStyleDroit As Single = uTCx * 2
        Dim uMaxiCourbe As Single = uTCx * 4
        Dim uMaxiCourbeMidi As Single = uTCx * 5
        Dim courbe As Integer, CourbeHt As Integer, axe As Integer
        ' DHaut is indexed like TBHt, but its column is axe = courbe + 1, so azimuth column 0 is
        ' stored in DHaut column 1.
        upDHaut = upTBHt : ReDim DHaut(NColHaut, upDHaut)
        axe = 1
        flag1plage = True : flag2plages = False
        If optXYStyleDroit.Checked = True Then
            ' The column loop stops at upTBHt - 1, so axe ends one past the last column it filled.
            For courbe = 0 To upTBHt - 1
                For CourbeHt = 1 To NColHaut
                    If TBHt(CourbeHt, courbe).HtY <> "     --     " Then
                        DHaut(CourbeHt, axe).R = uMaxiCBStyleDroit
                        ' X and Y are offset by half the marker size on each axis, placing a
                        ' square of side R around the point.
                        DHaut(CourbeHt, axe).X = TBHt(1, courbe).CooX - uMaxiCBStyleDroit / 2
                        DHaut(CourbeHt, axe).Y = TBHt(CourbeHt, courbe).CooY + uMaxiCBStyleDroit / 2
                        ' Aa is a whole number, so Aa/10 has fractional part 0.5 only for odd
                        ' multiples of 5; Aa = 35 gives 3.5 - 3 = 0.5 and a size of 4 uTCx.
                        If (TBHt(1, courbe).Aa / 10) - Math.Truncate(CDbl(TBHt(1, courbe).Aa / 10)) = 0.5 Then
                            DHaut(CourbeHt, axe).R = uMaxiCourbe
                            DHaut(CourbeHt, axe).X = TBHt(1, courbe).CooX - uMaxiCourbe / 2
                            DHaut(CourbeHt, axe).Y = TBHt(CourbeHt, courbe).CooY + uMaxiCourbe / 2
                        End If
                        ' A fractional part of 0 means a multiple of 10; Aa = 40 gets the largest
                        ' size, 5 uTCx, and Aa = 37 keeps the size 2.
                        If (TBHt(1, courbe).Aa / 10) - Math.Truncate(CDbl(TBHt(1, courbe).Aa / 10)) = 0 Then
                            DHaut(CourbeHt, axe).R = uMaxiCourbeMidi
                            DHaut(CourbeHt, axe).X = TBHt(1, courbe).CooX - uMaxiCourbeMidi / 2
                            DHaut(CourbeHt, axe).Y = TBHt(CourbeHt, courbe).CooY + uMaxiCourbeMidi / 2
                        End If
                    End If
                Next
                axe = axe + 1
            Next
            ' Row 1 has no title, and Len of Nothing is 0, so only its Y is moved.
            For CourbeHt = 1 To upTiDHaut
                Dim uTitre As Integer = Len(TiDHaut(1, CourbeHt).Titre)
                Dim uTitreH As Single = uTitre
                ' uTitre est calculé de sorte lorsque le Titre augmente et que TiD(1, CourbeHt).X est congruent à zéro
                ' alors on décale la position de TiD(1, CourbeHt).X.
                If TiDHaut(1, CourbeHt).X <= 0 Then TiDHaut(1, CourbeHt).X = TiDHaut(1, CourbeHt).X - uTitreH / 2 * 9 * uTCx 'pour y = 0 uTitre = hauteur
                ' For a title such as "+ 20°" (5 characters), X at or left of 0 moves left by
                ' 5/2*9 = 22.5 uTCx, and X right of 0 by 5 uTCx.
                If TiDHaut(1, CourbeHt).X > 0 Then TiDHaut(1, CourbeHt).X = TiDHaut(1, CourbeHt).X - uTitreH / 2 * 2 * uTCx ' décalage pour x >
                ' Labels are raised by 13 half-units of uTCx + uTCy, while the slot 2 labels below
                ' use 12.
                TiDHaut(1, CourbeHt).Y = TiDHaut(1, CourbeHt).Y + 13 * (uTCx + uTCy) / 2
            Next
            For CourbeHt = 1 To upTiDHaut
                Dim uTitre As Integer = Len(TiDHaut(2, CourbeHt).Titre)
                Dim uTitreH As Single = uTitre
                ' Slot 2 labels are centred on their anchor by half the title length in uTCx.
                TiDHaut(2, CourbeHt).X = TiDHaut(2, CourbeHt).X - uTitreH / 2 * uTCx
                TiDHaut(2, CourbeHt).Y = TiDHaut(2, CourbeHt).Y + 12 * (uTCx + uTCy) / 2
            Next
        End If
        ' Centred mode uses the same size rules; only the label shifts below differ.
        If optXYCentre.Checked = True Then
            For courbe = 0 To upTBHt - 1
                For CourbeHt = 1 To NColHaut
                    If TBHt(CourbeHt, courbe).HtY <> "     --     " Then
                        DHaut(CourbeHt, axe).R = uMaxiCBStyleDroit
                        DHaut(CourbeHt, axe).X = TBHt(1, courbe).CooX - uMaxiCBStyleDroit / 2
                        DHaut(CourbeHt, axe).Y = TBHt(CourbeHt, courbe).CooY + uMaxiCBStyleDroit / 2
                        If (TBHt(1, courbe).Aa / 10) - Math.Truncate(CDbl(TBHt(1, courbe).Aa / 10)) = 0.5 Then
                            DHaut(CourbeHt, axe).R = uMaxiCourbe
                            DHaut(CourbeHt, axe).X = TBHt(1, courbe).CooX - uMaxiCourbe / 2
                            DHaut(CourbeHt, axe).Y = TBHt(CourbeHt, courbe).CooY + uMaxiCourbe / 2
                        End If
                        If (TBHt(1, courbe).Aa / 10) - Math.Truncate(CDbl(TBHt(1, courbe).Aa / 10)) = 0 Then
                            DHaut(CourbeHt, axe).R = uMaxiCourbeMidi
                            DHaut(CourbeHt, axe).X = TBHt(1, courbe).CooX - uMaxiCourbeMidi / 2
                            DHaut(CourbeHt, axe).Y = TBHt(CourbeHt, courbe).CooY + uMaxiCourbeMidi / 2
                        End If
                    End If
                Next
                axe = axe + 1
            Next
            For CourbeHt = 1 To upTiDHaut
                Dim uTitre As Integer = Len(TiDHaut(1, CourbeHt).Titre)
                Dim uTitreH As Single = uTitre
                ' uTitre est calculé de sorte lorsque le Titre augmente et que TiD(1, CourbeHt).X est congruent à zéro
                ' alors on décale la position de TiD(1, CourbeHt).X.
                If TiDHaut(1, CourbeHt).X - Dltx <= 0 Then TiDHaut(1, CourbeHt).X = TiDHaut(1, CourbeHt).X - uTitreH / 2 * 9 * uTCx 'pour y = 0 uTitre = hauteur
                ' To the right of centre the shift is half the title length, not the full length
                ' used in style mode.
                If TiDHaut(1, CourbeHt).X - Dltx > 0 Then TiDHaut(1, CourbeHt).X = TiDHaut(1, CourbeHt).X - uTitreH / 2 * uTCx ' décalage pour x >
                TiDHaut(1, CourbeHt).Y = TiDHaut(1, CourbeHt).Y + 13 * (uTCx + uTCy) / 2
            Next
            For CourbeHt = 1 To upTiDHaut ' uTitre est modifié
                Dim uTitre As Integer = Len(TiDHaut(2, CourbeHt).Titre)
                Dim uTitreH As Single = uTitre
                TiDHaut(2, CourbeHt).X = TiDHaut(2, CourbeHt).X - uTitreH / 2 * uTCx
                TiDHaut(2, CourbeHt).Y = TiDHaut(2, CourbeHt).Y + 12 * (uTCx + uTCy) / 2
            Next
        End If
    End Sub
#End Region
End Class
