' Hides the azimuth marks of a sundial table that fall outside the drawable area, then turns the
' survivors into sized marker boxes and title positions. NORDsoir_2Plages_AZIMUTHfiltre_cas10
' marks rejected entries of TBAzi in place, setting CooY to 0 and AziY to the "     --     "
' marker, by testing each point against the TA2, TG2 and TG polylines, fixed clip corners and a
' radius limit. NORDsoir_2Plages_AZIMUTHdessin_cas10 then reads those zeroed or marked entries to
' build DAzi and TDAzi, so it expects TBAzi already filtered. Columns 1..NbAzi form the first
' range, tested against TA2 and TG2, and the remaining columns up to NColAzi form the second,
' tested against TG. The drawing step sets flagCHAzi and, when flagCHHauteur is already set,
' flagAzimutHauteur.
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

#Region "Ajout version 2.1 nov 2023"

#End Region

#Region "Ajout version 2.2 fév 2024"

#End Region

    'Ajouté version 1.1 août 2020
#Region "Juin 12 X33"

#End Region
    'Ajouté version 1.1 août 2020
#Region "Juin 2 12 X33"

#End Region
    'Ajouté version 1.1 août 2020
#Region "Décembre 12 X33"

#End Region
    'Ajouté version 1.1 août 2020
#Region "Décembre 2 12 X33"

#End Region
#Region "Altaz Juin Déc"
#End Region


#Region "Ajout version 2.2 fév 2024"

    ''' <summary>
    ''' Works in place on TBAzi: a point is x = TBAzi(S, 4).CooX and y = TBAzi(S, J).CooY, both
    ''' reduced by Dltx/Dlty when optXYStyleDroit is checked. A rejected point always gets CooY = 0
    ''' and the marker text, so each later pass and the drawing routine can recognise it.
    ''' </summary>
    Private Sub NORDsoir_2Plages_AZIMUTHfiltre_cas10()
        'Cas Méridienne TOURNE horizon vertical
        'AZIMUTH
        Dim NbAzi As Integer

        Dim S As Integer, J As Integer, A As Integer
        Dim x0_Ms As Single, y0_Ms As Single, x1_Ms As Single, y1_Ms As Single
        Dim x0_Js As Single, y0_Js As Single
        ' The two angles are compared to decide on which side of a curve segment a point lies.
        Dim oldPenté As Double, NewPenté As Double, Dist As Double

        ' Number of columns in the first range, one per 10 units between azG2 and azD2, both ends
        ' included: azG2 = -30 and azD2 = 90 give 12 + 1 = 13 columns.
        NbAzi = CInt((azD2 - azG2) / 10) + 1


        'EQUINOXES SANS TOURNER
        'Inutile de rejeter ceux situés sur analemme supérieur gauche ;
        'ils ne rentrent pas dans l'écran et seront masqués par les ANTIHO

        FlagCourbeInverse = False
        ' Walks TA2 as a polyline, one segment from point A to point A + 1 at a time.
        For A = 0 To upTA2 - 1
            x0_Ms = TA2(A).X
            y0_Ms = TA2(A).Y
            x1_Ms = TA2(A + 1).X
            y1_Ms = TA2(A + 1).Y
            ' A next point at (0, 0) ends the polyline, so the unused tail of the array is never
            ' treated as a segment.
            If x1_Ms = 0 And y1_Ms = 0 Then Exit For
            ' Only segments rising in both x and y are used for this pass.
            If y0_Ms <= y1_Ms Then
                If x0_Ms <= x1_Ms Then
                    'Analemme TropiqueNord
                    For J = upTBAzi To 0 Step -1
                        For S = 1 To NbAzi
                            ' FlagCourbeInverse is reset before this loop. It is set again after
                            ' this loop, when TG2 is scanned.
                            If Not FlagCourbeInverse Then
                                'sans tenir compte du centre
                                If optXYStyleDroit.Checked Then
                                    x0_Js = TBAzi(S, 4).CooX - CSng(Dltx)
                                    y0_Js = TBAzi(S, J).CooY - CSng(Dlty)
                                End If
                                If optXYCentre.Checked Then
                                    x0_Js = TBAzi(S, 4).CooX
                                    y0_Js = TBAzi(S, J).CooY
                                End If
                                ' The point is tested only if its y lies within the segment's y
                                ' span and it is not right of the segment's end.
                                If y0_Js >= y0_Ms And y0_Js <= y1_Ms Then
                                    If x0_Js <= x1_Ms Then
                                        ' Both angles are taken as dx/dy from the segment start,
                                        ' so they can be compared directly because dy is positive
                                        ' for the segment and for the point.
                                        oldPenté = Math.Atan((x1_Ms - x0_Ms) / ((y1_Ms - y0_Ms)))
                                        NewPenté = Math.Atan((x0_Js - x0_Ms) / ((y0_Js - y0_Ms)))
                                        ' A smaller angle means less x offset per unit of y than
                                        ' the segment itself, so the point sits on the segment's
                                        ' start side of the line and is rejected.
                                        If NewPenté < oldPenté Then
                                            TBAzi(S, J).CooY = 0
                                            TBAzi(S, J).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                ' Independently of the curve, any point left of Décembre2X and
                                ' beyond Décembre2Y is rejected.
                                If x0_Js < Décembre2X And y0_Js > Décembre2Y Then
                                    TBAzi(S, J).CooY = 0
                                    TBAzi(S, J).AziY = "     --     "
                                End If
                            End If
                        Next
                    Next
                End If
            End If
        Next
        FlagCourbeInverse = False
        ' Looks for a turn in TG2: a point whose y is below both its neighbours. InversionETEx
        ' keeps the x of the point just before that turn, and the later passes split the curve at
        ' that x.
        For A = 0 To upTG2 - 1
            y0_Ms = TG2(A).Y
            x1_Ms = TG2(A + 1).X
            y1_Ms = TG2(A + 1).Y
            If x1_Ms = 0 And y1_Ms = 0 Then Exit For
            If y1_Ms < y0_Ms Then
                If TG2(A + 2).Y > y1_Ms Then
                    InversionETEx = TG2(A).X
                    FlagCourbeInverse = True
                    Exit For
                End If
            End If
        Next

        'Analemme TropiqueNord
        If FlagCourbeInverse Then
            ' Curve with a turn: descending segments only judge points right of InversionETEx,
            ' rising segments only points left of it, so each point is tested against the branch
            ' facing it.
            For A = 0 To upTG2 - 1
                x0_Ms = TG2(A).X
                y0_Ms = TG2(A).Y
                x1_Ms = TG2(A + 1).X
                y1_Ms = TG2(A + 1).Y
                If x1_Ms = 0 And y1_Ms = 0 Then Exit For

                For J = upTBAzi To 0 Step -1
                    For S = 1 To NbAzi
                        If optXYStyleDroit.Checked Then
                            x0_Js = TBAzi(S, 4).CooX - CSng(Dltx)
                            y0_Js = TBAzi(S, J).CooY - CSng(Dlty)
                        End If
                        If optXYCentre.Checked Then
                            x0_Js = TBAzi(S, 4).CooX
                            y0_Js = TBAzi(S, J).CooY
                        End If

                        ' Descending segment: the angles use positive differences measured from
                        ' the segment start, and a point with a larger angle than the segment is
                        ' rejected.
                        If y0_Ms >= y1_Ms Then
                            If x0_Js >= InversionETEx Then
                                If y0_Js <= y0_Ms And y0_Js >= y1_Ms Then
                                    If x0_Ms >= x1_Ms Then
                                        If x0_Js <= x0_Ms Then
                                            oldPenté = Math.Atan((x0_Ms - x1_Ms) / ((y0_Ms - y1_Ms)))
                                            NewPenté = Math.Atan((x0_Ms - x0_Js) / ((y0_Ms - y0_Js)))
                                            If NewPenté > oldPenté Then
                                                TBAzi(S, J).CooY = 0
                                                TBAzi(S, J).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                                ' Beyond yJuin2 on this side of the turn, the point is rejected
                                ' whatever the segment test gave.
                                If y0_Js > yJuin2 Then
                                    TBAzi(S, J).CooY = 0
                                    TBAzi(S, J).AziY = "     --     "
                                End If
                            End If
                        End If
                        ' Rising segment: two cases by the segment's x direction, each with the
                        ' angle comparison oriented so that the same side of the line is rejected.
                        If y0_Ms < y1_Ms Then
                            If x0_Js <= InversionETEx Then
                                If y0_Js >= y0_Ms And y0_Js <= y1_Ms Then
                                    If x0_Ms < x1_Ms Then
                                        If x0_Js >= x0_Ms Then
                                            oldPenté = Math.Atan((x1_Ms - x0_Ms) / ((y1_Ms - y0_Ms)))
                                            NewPenté = Math.Atan((x0_Js - x0_Ms) / ((y0_Js - y0_Ms)))
                                            If NewPenté > oldPenté Then
                                                TBAzi(S, J).CooY = 0
                                                TBAzi(S, J).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                    ' Segment going back in x: angles are measured toward smaller
                                    ' x, and a point with a smaller angle than the segment is
                                    ' rejected.
                                    If x0_Ms >= x1_Ms Then
                                        If x0_Js >= x1_Ms Then
                                            oldPenté = Math.Atan((x0_Ms - x1_Ms) / ((y1_Ms - y0_Ms)))
                                            NewPenté = Math.Atan((x0_Ms - x0_Js) / ((y0_Js - y0_Ms)))
                                            If NewPenté < oldPenté Then
                                                TBAzi(S, J).CooY = 0
                                                TBAzi(S, J).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' Fixed clips applied for every segment: beyond the Juin2X/Juin2Y corner,
                        ' or anywhere right of xJuin2.
                        If x0_Js >= Juin2X And y0_Js > Juin2Y Then
                            TBAzi(S, J).CooY = 0
                            TBAzi(S, J).AziY = "     --     "
                        End If
                        If x0_Js > xJuin2 Then
                            TBAzi(S, J).CooY = 0
                            TBAzi(S, J).AziY = "     --     "
                        End If
                    Next
                Next
            Next
        End If


        ' Curve without a turn: every segment is tried on every first-range point, and the y-span
        ' test decides which segment applies.
        If Not FlagCourbeInverse Then
            For A = 0 To upTG2 - 1
                x0_Ms = TG2(A).X
                y0_Ms = TG2(A).Y
                x1_Ms = TG2(A + 1).X
                y1_Ms = TG2(A + 1).Y
                If x1_Ms = 0 And y1_Ms = 0 Then Exit For
                For J = upTBAzi To 0 Step -1
                    For S = 1 To NbAzi
                        If optXYStyleDroit.Checked Then
                            x0_Js = TBAzi(S, 4).CooX - CSng(Dltx)
                            y0_Js = TBAzi(S, J).CooY - CSng(Dlty)
                        End If
                        If optXYCentre.Checked Then
                            x0_Js = TBAzi(S, 4).CooX
                            y0_Js = TBAzi(S, J).CooY
                        End If
                        If y0_Js >= y0_Ms And y0_Js <= y1_Ms Then
                            If x0_Ms < x1_Ms Then
                                If x0_Js >= x0_Ms Then
                                    oldPenté = Math.Atan((x1_Ms - x0_Ms) / ((y1_Ms - y0_Ms)))
                                    NewPenté = Math.Atan((x0_Js - x0_Ms) / ((y0_Js - y0_Ms)))
                                    If NewPenté > oldPenté Then
                                        TBAzi(S, J).CooY = 0
                                        TBAzi(S, J).AziY = "     --     "
                                    End If
                                End If
                            End If
                            If x0_Ms >= x1_Ms Then
                                If x0_Js >= x1_Ms Then
                                    oldPenté = Math.Atan((x0_Ms - x1_Ms) / ((y1_Ms - y0_Ms)))
                                    NewPenté = Math.Atan((x0_Ms - x0_Js) / ((y0_Js - y0_Ms)))
                                    If NewPenté < oldPenté Then
                                        TBAzi(S, J).CooY = 0
                                        TBAzi(S, J).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        If x0_Js >= Juin2X And y0_Js > Juin2Y Then
                            TBAzi(S, J).CooY = 0
                            TBAzi(S, J).AziY = "     --     "
                        End If
                        ' Unlike the turned case, right of xJuin2 a point is rejected only when it
                        ' is also below yJuin2.
                        If x0_Js > xJuin2 And y0_Js < yJuin2 Then
                            TBAzi(S, J).CooY = 0
                            TBAzi(S, J).AziY = "     --     "
                        End If
                    Next
                Next
            Next
        End If


        ' Second range, columns NbAzi + 1 to NColAzi, tested against the TG polyline, with the
        ' same (0, 0) end marker.
        For A = 0 To upTG - 1
            x0_Ms = TG(A).X
            y0_Ms = TG(A).Y
            x1_Ms = TG(A + 1).X
            y1_Ms = TG(A + 1).Y
            If x1_Ms = 0 And y1_Ms = 0 Then Exit For
            ' When xJuin does not exceed JuinX, the test works by column x instead of by row y.
            If xJuin <= JuinX Then
                For S = NbAzi + 1 To NColAzi
                    If optXYStyleDroit.Checked Then x0_Js = TBAzi(S, 4).CooX - CSng(Dltx)
                    If optXYCentre.Checked Then x0_Js = TBAzi(S, 4).CooX
                    ' A whole column at or left of xJuin is blanked, for every row.
                    If x0_Js <= xJuin Then
                        For J = 0 To upTBAzi
                            TBAzi(S, J).CooY = 0 : TBAzi(S, J).AziY = "     --     "
                        Next
                    End If
                    ' Within the segment's x span the angles use dy/dx from the segment start, and
                    ' a point with a larger angle than the segment is rejected.
                    If x0_Js >= x0_Ms And x0_Js <= x1_Ms Then
                        For J = 0 To upTBAzi
                            If optXYStyleDroit.Checked Then y0_Js = TBAzi(S, J).CooY - CSng(Dlty)
                            If optXYCentre.Checked Then y0_Js = TBAzi(S, J).CooY
                            oldPenté = Math.Atan((y0_Ms - y1_Ms) / (x1_Ms - x0_Ms))
                            NewPenté = Math.Atan((y0_Ms - y0_Js) / ((x0_Js - x0_Ms)))
                            If NewPenté > oldPenté Then
                                TBAzi(S, J).CooY = 0 : TBAzi(S, J).AziY = "     --     "
                            End If
                        Next
                    End If
                Next
            End If

            ' When xJuin exceeds JuinX, the test goes back to the y-span form used for TG2, with
            ' both segment directions handled.
            If xJuin > JuinX Then
                For J = 0 To upTBAzi
                    For S = NbAzi + 1 To NColAzi
                        If optXYStyleDroit.Checked Then
                            x0_Js = TBAzi(S, 4).CooX - CSng(Dltx)
                            y0_Js = TBAzi(S, J).CooY - CSng(Dlty)
                        End If
                        If optXYCentre.Checked Then
                            x0_Js = TBAzi(S, 4).CooX
                            y0_Js = TBAzi(S, J).CooY
                        End If
                        If y0_Js <= y0_Ms And y0_Js >= y1_Ms Then
                            If x0_Ms < x1_Ms Then
                                If x0_Js <= x1_Ms Then
                                    oldPenté = Math.Atan((x1_Ms - x0_Ms) / ((y0_Ms - y1_Ms)))
                                    NewPenté = Math.Atan((x0_Js - x0_Ms) / ((y0_Ms - y0_Js)))
                                    If NewPenté < oldPenté Then
                                        TBAzi(S, J).CooY = 0
                                        TBAzi(S, J).AziY = "     --     "
                                    End If
                                End If
                            End If
                            If x0_Ms >= x1_Ms Then
                                If x0_Js <= x0_Ms Then
                                    oldPenté = Math.Atan((x0_Ms - x1_Ms) / ((y0_Ms - y1_Ms)))
                                    NewPenté = Math.Atan((x0_Ms - x0_Js) / ((y0_Ms - y0_Js)))
                                    If NewPenté > oldPenté Then
                                        TBAzi(S, J).CooY = 0
                                        TBAzi(S, J).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        ' Corner clips for this case: at or left of xJuin and beyond yJuin, or
                        ' left of JuinX and below JuinY.
                        If x0_Js <= xJuin And y0_Js > yJuin Then
                            TBAzi(S, J).CooY = 0
                            TBAzi(S, J).AziY = "     --     "
                        End If
                        If x0_Js < JuinX And y0_Js < JuinY Then
                            TBAzi(S, J).CooY = 0
                            TBAzi(S, J).AziY = "     --     "
                        End If
                    Next
                Next
            End If
        Next

        ' When xJuin, JuinX, xDécembre and DécembreX are all zero, the whole second range is
        ' blanked.
        If xJuin = 0 And JuinX = 0 Then
            If xDécembre = 0 And DécembreX = 0 Then
                For J = 0 To upTBAzi
                    For S = NbAzi + 1 To NColAzi
                        TBAzi(S, J).CooY = 0 : TBAzi(S, J).AziY = "     --     "
                    Next
                Next
            End If
        End If

        ' Cleanup for each column after the curve tests.
        For S = 1 To NColAzi
            For J = 0 To 2
                ' If row 0 still has a y but one of rows 1 to 3 is marked, only the label of the
                ' row just before it is marked, and the first match ends the loop; CooY is left as
                ' is.
                If TBAzi(S, 0).CooY <> 0 And TBAzi(S, J + 1).AziY = "     --     " Then
                    TBAzi(S, J).AziY = "     --     "
                    Exit For
                End If
            Next
            ' A single live row between two marked rows is also rejected. Example: rows 5 and 7
            ' marked and row 6 live, so row 6 is cleared. Only the first such row in each column
            ' is handled.
            For J = 0 To upTBAzi - 2
                If TBAzi(S, J).AziY = "     --     " And TBAzi(S, J + 1).CooY <> 0 Then
                    If TBAzi(S, J + 2).AziY = "     --     " Then
                        TBAzi(S, J + 1).CooY = 0
                        TBAzi(S, J + 1).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next
        Next

        ' Final limit over every column: any point whose distance from the origin exceeds LimRDec
        ' is rejected.
        For J = 0 To upTBAzi
            For S = 1 To NColAzi
                If optXYStyleDroit.Checked Then
                    x0_Js = TBAzi(S, 4).CooX - CSng(Dltx)
                    y0_Js = TBAzi(S, J).CooY - CSng(Dlty)
                End If
                If optXYCentre.Checked Then
                    x0_Js = TBAzi(S, 4).CooX
                    y0_Js = TBAzi(S, J).CooY
                End If
                ' Plain Euclidean distance: x = 300 and y = 400 give 500, which is rejected when
                ' LimRDec is 450.
                Dist = Math.Sqrt(Math.Abs(x0_Js ^ 2) + Math.Abs(y0_Js ^ 2))
                If Dist > LimRDec Then
                    TBAzi(S, J).CooY = 0
                    TBAzi(S, J).AziY = "     --     "
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Builds DAzi marker boxes from TBAzi rows 3 to upDAzi and places one title for each column in
    ''' TDAzi. It relies on the zero CooY and marker text left by the filter to hide entries.
    ''' </summary>
    Private Sub NORDsoir_2Plages_AZIMUTHdessin_cas10()
        Dim A As Integer, B As Integer, J As Integer, ImCol As Integer
        Dim x As Single, R As Single, R_Mini As Single, R_Moyen As Single, R_Maxi As Single
        Dim SumTBAzi As Single
        Dim LgTitre As Integer


        ' Three marker sizes, in uTCx units: 2 by default, 4 and 5 for the rows chosen by the Aa
        ' test below.
        R_Mini = uTCx * 2
        R_Moyen = uTCx * 4
        R_Maxi = uTCx * 5

        ' DAzi has as many columns as TBAzi, and its second index follows ImCol.
        upDAzi = upTBAzi
        ReDim DAzi(NColAzi, upDAzi)

        ' ImCol advances once for each row J from 3, so row J is stored at DAzi index J - 2.
        ImCol = 1

        'AZIMUTHS
        If optXYStyleDroit.Checked Then
            'Pour respect des régles d'écriture
            For J = 3 To upDAzi
                For A = 1 To NColAzi
                    DAzi(A, ImCol).R = R_Mini
                    ' The box corner is shifted by half the size on each axis from the point.
                    DAzi(A, ImCol).X = TBAzi(A, 4).CooX - R_Mini / 2
                    DAzi(A, ImCol).Y = TBAzi(A, J).CooY + R_Mini / 2
                    ' A zero CooY hides the mark by moving it three table widths to the left, off
                    ' the drawing.
                    If TBAzi(A, J).CooY = 0.0! Or TBAzi(A, J).CooY = 0.0! Then
                        DAzi(A, ImCol).X = -LargeurTable * 3
                    End If

                    ' The size for row J depends on Aa from row J - 3 of column 1, so it applies
                    ' to the whole row. Aa / 10 with a fractional part of exactly 0.5 selects the
                    ' medium size: Aa = 15 gives 1.5 - 1 = 0.5. Aa = 12 gives 0.2 and keeps the
                    ' small size.
                    If TBAzi(1, J - 3).Aa / 10 - Math.Truncate(TBAzi(1, J - 3).Aa / 10) = 0.5 Then
                        DAzi(A, ImCol).R = R_Moyen
                        DAzi(A, ImCol).X = TBAzi(A, 4).CooX - R_Moyen / 2
                        DAzi(A, ImCol).Y = TBAzi(A, J).CooY + R_Moyen / 2
                        If TBAzi(A, J).CooY = 0.0! Then
                            DAzi(A, ImCol).Y = -HauteurTable * 3
                        End If
                    End If

                    ' A multiple of 10, for example Aa = 20 giving 2 - 2 = 0, selects the largest
                    ' size. A hidden mark is moved three table heights up off the drawing.
                    If TBAzi(1, J - 3).Aa / 10 - Math.Truncate(TBAzi(1, J - 3).Aa / 10) = 0 Then
                        DAzi(A, ImCol).R = R_Maxi
                        DAzi(A, ImCol).X = TBAzi(A, 4).CooX - R_Maxi / 2
                        DAzi(A, ImCol).Y = TBAzi(A, J).CooY + R_Maxi / 2
                        ' On row 3 a zero CooY hides the mark only when row 4's CooY is also zero;
                        ' on later rows a zero always hides it.
                        If TBAzi(A, J).CooY = 0.0! And (J > 3 Or TBAzi(A, 4).CooY = 0.0!) Then
                            DAzi(A, ImCol).Y = -HauteurTable * 3
                        End If
                    End If
                Next
                ImCol += 1
            Next

            'TITRES_AZIMUTHS
            For A = 1 To NColAzi
                ' The title goes at the first row from 3 that has a nonzero CooY.
                For J = 3 To upDAzi
                    If TBAzi(A, J).CooY <> 0 Then
                        LgTitre = Len(TDAzi(A, 1).Titre)
                        x = LgTitre
                        ' The title is centred on the column x by its character count, at 4 uTCx
                        ' per character: a 6-character title starts 12 uTCx left of CooX. It is
                        ' raised 20 uTCy above the point.
                        TDAzi(A, 1).pAzX = TBAzi(A, 4).CooX - x / 2 * 4 * uTCx
                        TDAzi(A, 1).pAzY = TBAzi(A, J).CooY + 20 * uTCy
                        Exit For
                    End If
                Next
            Next

            ' A column whose rows 3 to upDAzi add up to zero loses its title and position.
            For A = 1 To NColAzi
                SumTBAzi = 0
                For J = 3 To upDAzi
                    SumTBAzi = SumTBAzi + TBAzi(A, J).CooY
                Next
                If SumTBAzi = 0 Then
                    TDAzi(A, 1).Titre = Nothing
                    TDAzi(A, 1).pAzX = 0
                    TDAzi(A, 1).pAzY = 0
                End If
            Next
        End If

        ' Centre mode: same sizes and placement, but a hidden entry is detected by its AziY marker
        ' rather than by a zero CooY, and it is always moved off to the left.
        If optXYCentre.Checked Then
            For J = 3 To upDAzi
                For A = 1 To NColAzi
                    DAzi(A, ImCol).R = R_Mini
                    DAzi(A, ImCol).X = TBAzi(A, 4).CooX - R_Mini / 2
                    DAzi(A, ImCol).Y = TBAzi(A, J).CooY + R_Mini / 2
                    If TBAzi(A, J).AziY = "     --     " Then
                        DAzi(A, ImCol).X = -LargeurTable * 3
                    End If

                    If TBAzi(1, J - 3).Aa / 10 - Math.Truncate(TBAzi(1, J - 3).Aa / 10) = 0.5 Then
                        DAzi(A, ImCol).R = R_Moyen
                        DAzi(A, ImCol).X = TBAzi(A, 4).CooX - R_Moyen / 2
                        DAzi(A, ImCol).Y = TBAzi(A, J).CooY + R_Moyen / 2
                        If TBAzi(A, J).AziY = "     --     " Then
                            DAzi(A, ImCol).X = -LargeurTable * 3
                        End If
                    End If

                    If TBAzi(1, J - 3).Aa / 10 - Math.Truncate(TBAzi(1, J - 3).Aa / 10) = 0 Then
                        DAzi(A, ImCol).R = R_Maxi
                        DAzi(A, ImCol).X = TBAzi(A, 4).CooX - R_Maxi / 2
                        DAzi(A, ImCol).Y = TBAzi(A, J).CooY + R_Maxi / 2
                        If TBAzi(A, J).AziY = "     --     " Then
                            DAzi(A, ImCol).X = -LargeurTable * 3
                        End If
                    End If
                Next
                ImCol += 1
            Next

            'TITRES_AZIMUTHS
            For A = 1 To NColAzi
                For J = 3 To upDAzi
                    If TBAzi(A, J).CooY <> 0 Then
                        LgTitre = Len(TDAzi(A, 1).Titre)
                        x = LgTitre
                        TDAzi(A, 1).pAzX = TBAzi(A, 4).CooX - x / 2 * 4 * uTCx
                        TDAzi(A, 1).pAzY = TBAzi(A, J).CooY + 20 * uTCy
                        Exit For
                    End If
                Next
            Next

            For A = 1 To NColAzi
                SumTBAzi = 0
                For J = 3 To upDAzi
                    SumTBAzi = SumTBAzi + TBAzi(A, J).CooY
                Next
                If SumTBAzi = 0 Then
                    TDAzi(A, 1).Titre = Nothing
                    TDAzi(A, 1).pAzX = 0
                    TDAzi(A, 1).pAzY = 0
                End If
            Next
        End If
        ' Marks the azimuth drawing as ready; flagAzimutHauteur is raised only when the height
        ' drawing flag is already set.
        flagCHAzi = True
        If flagCHHauteur Then flagAzimutHauteur = True
    End Sub
#End Region

End Class
