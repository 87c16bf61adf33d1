' Filters a grid of plotted height points against boundary polylines and a radius, turns the
' remaining points into sized drawing markers, and computes azimuth limits and an azimuth–height
' table for a second layout. All four routines work on form-level arrays shared with the rest of
' the class. The filter reads TBHt and blanks points in place; the drawing routine then reads TBHt
' to fill DHaut and shift the TiDHaut labels, so the filter has to run first. A point is dropped
' by setting its CooY to 0 and its HtY to SoulDroite. The limits routine sets azG and azD and then
' calls the azimuth routine, which builds TBAzi and TDAzi, runs its own filter and grid steps, and
' draws.
Option Explicit On
Imports System.Math
Imports RenbeFen.Module1
Imports RenbeFen.Module2

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Blanks the TBHt points that fall outside the allowed region and returns nothing; the result
    ''' is the state of CooY and HtY in TBHt. Four stages run in order: the TG polyline test (only
    ''' when Latitude is at most 64°), the TA polyline test, a per-column cleanup of isolated rows,
    ''' and a radius test against LimRDec. Every assignment either clears a point or marks its HtY,
    ''' so a point cleared by one stage is never restored by a later one.
    ''' </summary>
    Private Sub SUDNordEst_HAUTEURfiltre_cas5()
        Dim indexA, indexC, indexL As Integer
        ' X and Y hold the point being tested. XD1,YD1 and XD2,YD2 are the two ends of the current
        ' boundary segment, called D1 and D2 below.
        Dim XD1, YD1, XD2, YD2, X, Y As Single
        ' BusT is the angle of the boundary segment and BusTB is the angle from a segment end to
        ' the point; comparing the two tells on which side of the segment line the point lies.
        Dim BusT, BusTB, B As Double
        ' Holds the start Y of the first TA segment whose X increases; 0 means no such segment was
        ' found.
        Dim XysD1p As Single
        If upTG <> 0 Then
            ' Walks TG as consecutive segments TG(i)–TG(i+1), stopping at the first end point
            ' equal to (0,0) or after upTG segments.
            For indexA = 0 To upTG - 1
                XD1 = TG(indexA).X
                YD1 = TG(indexA).Y
                XD2 = TG(indexA + 1).X
                YD2 = TG(indexA + 1).Y
                If XD2 = 0 And YD2 = 0 Then Exit For
                ' Latitude is compared in radians here, so the TG test applies only at latitudes
                ' up to 64°.
                If Latitude <= 64.0 * PI / 180.0 Then
                    For indexL = 0 To upTBHt
                        For indexC = 1 To NColHaut
                            ' In StyleDroit mode the stored coordinates are shifted by Dltx and
                            ' Dlty before testing; in Centre mode they are used as stored. In both
                            ' modes X comes from column 1 of the row, so every point in a row
                            ' shares one X.
                            If optXYStyleDroit.Checked = True Then
                                X = TBHt(1, indexL).CooX + CSng(Dltx)
                                Y = TBHt(indexC, indexL).CooY - CSng(Dlty)
                            End If
                            If optXYCentre.Checked = True Then
                                X = TBHt(1, indexL).CooX
                                Y = TBHt(indexC, indexL).CooY
                            End If
                            ' Only points whose X lies between JuinX and xJuin, and also within
                            ' the segment's X span (from XD2 up to XD1, with X decreasing along
                            ' the segment), are tested against the segment.
                            If X >= JuinX And X <= xJuin Then
                                If X <= XD1 And X >= XD2 Then
                                    If YD1 >= YD2 Then
                                        If Y > YD1 Then
                                            TBHt(indexC, indexL).CooY = 0
                                            TBHt(indexC, indexL).HtY = SoulDroite
                                        End If
                                        If Y <= YD1 And Y >= YD2 Then
                                            ' Both angles are measured from D1, and BusTB < BusT
                                            ' means the point lies above the segment line.
                                            ' Example: D1=(10,5), D2=(0,0) and point (4,4) give
                                            ' BusT=atan(0.5)≈26.6° and BusTB=atan(1/6)≈9.5°, so
                                            ' the point is cleared; the line at X=4 is at Y=2.
                                            BusT = Atan((YD1 - YD2) / (XD1 - XD2))
                                            BusTB = Atan((YD1 - Y) / (XD1 - X))
                                            If BusTB < BusT Then
                                                TBHt(indexC, indexL).CooY = 0
                                                TBHt(indexC, indexL).HtY = SoulDroite
                                            End If
                                        End If
                                    End If
                                    ' For a segment rising towards smaller X, points above YD2 are
                                    ' cleared outright. Points between YD1 and YD2 are cleared
                                    ' when they lie above the segment line, which here means BusTB
                                    ' > BusT.
                                    If YD1 < YD2 Then
                                        If Y > YD2 Then
                                            TBHt(indexC, indexL).CooY = 0
                                            TBHt(indexC, indexL).HtY = SoulDroite
                                        End If
                                        If Y >= YD1 And Y <= YD2 Then
                                            BusT = Atan((YD2 - YD1) / (XD1 - XD2))
                                            BusTB = Atan((Y - YD1) / (XD1 - X))
                                            If BusTB > BusT Then
                                                TBHt(indexC, indexL).CooY = 0
                                                TBHt(indexC, indexL).HtY = SoulDroite
                                            End If
                                        End If
                                        ' Separately from the line test, any point at negative X
                                        ' that lies above JuinY is cleared.
                                        If X < 0 And Y > JuinY Then
                                            TBHt(indexC, indexL).CooY = 0
                                            TBHt(indexC, indexL).HtY = SoulDroite
                                        End If
                                    End If
                                End If
                            End If
                            ' Points left of JuinX are handled only when JuinY sits more than
                            ' Sd/17 below yJuin, and those at or above JuinY are cleared. This
                            ' block does not depend on the current segment, so it repeats with the
                            ' same outcome for each TG segment.
                            If X < JuinX And JuinY < yJuin - Sd / 17.0 Then
                                If Y >= JuinY Then
                                    TBHt(indexC, indexL).CooY = 0
                                    TBHt(indexC, indexL).HtY = SoulDroite
                                End If
                                ''''''POINTS à gauche du paysage mais sans
                                ''''''dépassement de la ligne Juin
                                If Y < JuinY Then
                                    ' The reference slope runs from the Juin point to TG(upTG -
                                    ' 2), so TG needs at least two entries here. A point below
                                    ' JuinY is cleared when its drop from the Juin point is
                                    ' shallower than that slope.
                                    BusT = Atan((TG(upTG - 2).Y - JuinY) / (TG(upTG - 2).X - JuinX))
                                    BusTB = Atan((JuinY - Y) / (JuinX - X))
                                End If
                                If BusTB < BusT Then
                                    TBHt(indexC, indexL).CooY = 0
                                    TBHt(indexC, indexL).HtY = SoulDroite
                                End If
                            End If
                        Next
                    Next
                End If
            Next
        End If
        '' Test abscisse initiale : dès qu'elle est trouvée sort de la boucle
        For indexA = 0 To upTA - 1
            ' XysD1p is reset on each pass. If the loop reaches the (0,0) terminator or runs out
            ' of segments, it stays 0 and the later tests take their "no rising segment" branches.
            XysD1p = 0.0
            XD1 = TA(indexA).X
            YD1 = TA(indexA).Y
            XD2 = TA(indexA + 1).X
            YD2 = TA(indexA + 1).Y
            If XD2 = 0 And YD2 = 0 Then Exit For
            If XD1 < XD2 Then
                XysD1p = TA(indexA).Y
                Exit For
            End If
        Next
        ' Runs the second filter, against the TA polyline. The branch taken depends on whether
        ' DécembreX lies left or right of xDécembre and on whether X rises or falls along the
        ' current segment.
        If upTA <> 0 Then
            For indexA = 0 To upTA - 1
                XD1 = TA(indexA).X
                YD1 = TA(indexA).Y
                XD2 = TA(indexA + 1).X
                YD2 = TA(indexA + 1).Y
                If XD2 = 0 And YD2 = 0 Then Exit For
                If DécembreX <= xDécembre Then
                    ' For segments whose X decreases along TA, points at X ≥ 0 inside the
                    ' segment's span are cleared when they lie below it, using angles measured
                    ' from D2.
                    If XD1 >= XD2 Then
                        For indexL = 0 To upTBHt
                            For indexC = 1 To NColHaut
                                If optXYStyleDroit.Checked = True Then
                                    X = TBHt(1, indexL).CooX + CSng(Dltx)
                                    Y = TBHt(indexC, indexL).CooY - CSng(Dlty)
                                End If
                                If optXYCentre.Checked = True Then
                                    X = TBHt(1, indexL).CooX
                                    Y = TBHt(indexC, indexL).CooY
                                End If
                                If X >= 0 Then
                                    If X <= XD1 And X >= XD2 Then
                                        If XysD1p = 0 Then
                                            If X < DécembreX And Y < DécembreY Then
                                                TBHt(indexC, indexL).CooY = 0
                                                TBHt(indexC, indexL).HtY = SoulDroite
                                            End If
                                            If Y < YD2 Then
                                                TBHt(indexC, indexL).CooY = 0
                                                TBHt(indexC, indexL).HtY = SoulDroite
                                            End If
                                            If Y <= YD1 And Y >= YD2 Then
                                                BusT = Atan((YD1 - YD2) / (XD1 - XD2))
                                                ' BusTB < BusT means the point lies below the
                                                ' segment line. Example: D1=(10,5), D2=(0,0) and
                                                ' point (4,1) give BusT≈26.6° and
                                                ' BusTB=atan(0.25)≈14°, so the point is cleared; the
                                                ' line at X=4 is at Y=2.
                                                BusTB = Atan((Y - YD2) / (X - XD2))
                                                If BusTB < BusT Then
                                                    TBHt(indexC, indexL).CooY = 0
                                                    TBHt(indexC, indexL).HtY = SoulDroite
                                                End If
                                            End If
                                        End If
                                        ' When a rising segment was found, only points with Y from
                                        ' XysD1p up to just below YD2 are cleared, instead of
                                        ' every point under YD2.
                                        If XysD1p <> 0 Then
                                            If Y < YD2 And Y >= XysD1p Then
                                                TBHt(indexC, indexL).CooY = 0
                                                TBHt(indexC, indexL).HtY = SoulDroite
                                            End If
                                            If Y <= YD1 And Y >= YD2 Then
                                                BusT = Atan((YD1 - YD2) / (XD1 - XD2))
                                                BusTB = Atan((Y - YD2) / (X - XD2))
                                                If BusTB < BusT Then
                                                    TBHt(indexC, indexL).CooY = 0
                                                    TBHt(indexC, indexL).HtY = SoulDroite
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' Regardless of the segment span (for X ≥ 0), XysD1p splits
                                    ' the area to the right of the Décembre points. Points below
                                    ' XysD1p are cleared right of DécembreX, and points at or
                                    ' above it are cleared right of xDécembre.
                                    If XysD1p <> 0 Then
                                        If X > DécembreX And Y < XysD1p Then
                                            TBHt(indexC, indexL).CooY = 0
                                            TBHt(indexC, indexL).HtY = SoulDroite
                                        End If
                                        If X > xDécembre And Y >= XysD1p Then
                                            TBHt(indexC, indexL).CooY = 0
                                            TBHt(indexC, indexL).HtY = SoulDroite
                                        End If
                                    End If
                                    ''trapméridd>DecemmberX sur altitude nord
                                    If XysD1p = 0 Then
                                        ' With no rising segment, a point right of xDécembre and
                                        ' below yDécembre is cleared when its angle from
                                        ' (xDécembre, yDécembre) is less than the slope from TA(1)
                                        ' to that point.
                                        If X > xDécembre And Y < yDécembre Then
                                            BusT = Atan((yDécembre - TA(1).Y) / (xDécembre - TA(1).X))
                                            BusTB = Atan((Y - yDécembre) / (X - xDécembre))
                                            If BusTB < BusT Then
                                                TBHt(indexC, indexL).CooY = 0
                                                TBHt(indexC, indexL).HtY = SoulDroite
                                            End If
                                        End If
                                    End If
                                End If
                                ' Points at negative X are tested only against segments whose Y
                                ' falls (YD1 > YD2), using the same below-the-line rule as at X ≥
                                ' 0.
                                If X < 0 Then
                                    If YD1 > YD2 Then
                                        If X <= XD1 And X >= XD2 Then
                                            If XysD1p = 0 Then
                                                If Y < YD2 Then
                                                    TBHt(indexC, indexL).CooY = 0
                                                    TBHt(indexC, indexL).HtY = SoulDroite
                                                End If
                                            End If
                                            If XysD1p <> 0 Then
                                                If Y < YD2 And Y >= XysD1p Then
                                                    TBHt(indexC, indexL).CooY = 0
                                                    TBHt(indexC, indexL).HtY = SoulDroite
                                                End If
                                            End If
                                            ''trapézoidal<DecembreX sur altitude nord
                                            If Y <= YD1 And Y >= YD2 Then
                                                BusT = Atan((YD1 - YD2) / (XD1 - XD2))
                                                BusTB = Atan((Y - YD2) / (X - XD2))
                                                If BusTB < BusT Then
                                                    TBHt(indexC, indexL).CooY = 0
                                                    TBHt(indexC, indexL).HtY = SoulDroite
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' A point left of DécembreX and below DécembreY is compared
                                    ' with the slope from the Décembre point to TA(upTA - 2). Here
                                    ' a steeper drop (BusTB > BusT) clears the point.
                                    If XysD1p = 0 Then
                                        If X < DécembreX And Y < DécembreY Then
                                            BusT = Atan((TA(upTA - 2).Y - DécembreY) / (TA(upTA - 2).X - DécembreX))
                                            BusTB = Atan((DécembreY - Y) / (DécembreX - X))
                                            If BusTB > BusT Then
                                                TBHt(indexC, indexL).CooY = 0
                                                TBHt(indexC, indexL).HtY = SoulDroite
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    End If
                End If
                If DécembreX <= xDécembre Then
                    ' For segments whose X increases, points right of DécembreX with Y at most
                    ' XysD1p are cleared. Inside the span, points between YD1 and XysD1p are
                    ' cleared, and so are points at or below YD1 that lie above the line D1–D2.
                    If XD1 < XD2 Then
                        For indexL = 0 To upTBHt
                            For indexC = 1 To NColHaut
                                If optXYStyleDroit.Checked = True Then
                                    X = TBHt(1, indexL).CooX + CSng(Dltx)
                                    Y = TBHt(indexC, indexL).CooY - CSng(Dlty)
                                End If
                                If optXYCentre.Checked = True Then
                                    X = TBHt(1, indexL).CooX
                                    Y = TBHt(indexC, indexL).CooY
                                End If
                                If X > DécembreX And Y <= XysD1p Then
                                    TBHt(indexC, indexL).CooY = 0
                                    TBHt(indexC, indexL).HtY = SoulDroite
                                End If
                                If X >= XD1 And X <= XD2 Then
                                    If Y > YD1 And Y < XysD1p Then
                                        TBHt(indexC, indexL).CooY = 0
                                        TBHt(indexC, indexL).HtY = SoulDroite
                                    End If
                                    If Y <= YD1 Then
                                        ' Angles are measured from D2 back towards smaller X.
                                        ' Example: D1=(0,5), D2=(10,0) and point (4,4) give
                                        ' BusT≈26.6° and BusTB=atan(4/6)≈33.7°, which is greater
                                        ' than BusT, so the point is cleared; the line at X=4 is
                                        ' at Y=3.
                                        BusT = Atan((YD1 - YD2) / (XD2 - XD1))
                                        BusTB = Atan((Y - YD2) / (XD2 - X))
                                        If BusTB > BusT Then
                                            TBHt(indexC, indexL).CooY = 0
                                            TBHt(indexC, indexL).HtY = SoulDroite
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    End If
                End If
                ' When DécembreX lies right of xDécembre, the same XysD1p split and segment-line
                ' tests apply to every X, with no separate handling for X ≥ 0 and X < 0.
                If DécembreX > xDécembre Then
                    For indexL = 0 To upTBHt
                        For indexC = 1 To NColHaut
                            If optXYStyleDroit.Checked = True Then
                                X = TBHt(1, indexL).CooX + CSng(Dltx)
                                Y = TBHt(indexC, indexL).CooY - CSng(Dlty)
                            End If
                            If optXYCentre.Checked = True Then
                                X = TBHt(1, indexL).CooX
                                Y = TBHt(indexC, indexL).CooY
                            End If
                            If X > xDécembre And Y >= XysD1p Then
                                TBHt(indexC, indexL).CooY = 0
                                TBHt(indexC, indexL).HtY = SoulDroite
                            End If
                            If X > DécembreX And Y < XysD1p Then
                                TBHt(indexC, indexL).CooY = 0
                                TBHt(indexC, indexL).HtY = SoulDroite
                            End If
                            If XD1 >= XD2 Then
                                If X <= XD1 And X >= XD2 Then
                                    If Y >= XysD1p Then
                                        If Y <= YD1 Then
                                            BusT = Atan((YD1 - YD2) / (XD1 - XD2))
                                            BusTB = Atan((Y - YD2) / (X - XD2))
                                            If BusTB < BusT Then
                                                TBHt(indexC, indexL).CooY = 0
                                                TBHt(indexC, indexL).HtY = SoulDroite
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ''altit lim trapezoidal<DecembreX
                            If XD1 < XD2 Then
                                If X >= XD1 And X <= XD2 Then
                                    If Y <= YD1 Then
                                        BusT = Atan((YD1 - YD2) / (XD2 - XD1))
                                        BusTB = Atan((Y - YD2) / (XD2 - X))
                                        If BusTB > BusT Then
                                            TBHt(indexC, indexL).CooY = 0
                                            TBHt(indexC, indexL).HtY = SoulDroite
                                        End If
                                    End If
                                End If
                                ''trapezoidal>DecembreX
                                If X > XD2 Then
                                    If Y < XysD1p And Y >= YD2 Then
                                        TBHt(indexC, indexL).CooY = 0
                                        TBHt(indexC, indexL).HtY = SoulDroite
                                    End If
                                End If
                            End If
                        Next
                    Next
                End If
            Next
        End If
        ' Cleans up each column along its rows. The first loop marks the row just before the first
        ' cleared row among rows 1 to 3, provided row 0 of the column still has a nonzero CooY;
        ' only HtY is set and CooY is kept.
        For indexC = 1 To NColHaut
            For indexL = 0 To 2
                If TBHt(indexC, 0).CooY <> 0 And TBHt(indexC, indexL + 1).HtY = SoulDroite Then
                    TBHt(indexC, indexL).HtY = SoulDroite
                    Exit For
                End If
            Next
            ' A single kept row sandwiched between two cleared rows is cleared as well, but only
            ' the first such row in each column. Example: a pattern of cleared, kept, cleared at
            ' rows 4–6 clears row 5.
            For indexL = 0 To upTBHt - 2
                If TBHt(indexC, indexL).HtY = SoulDroite Then
                    If TBHt(indexC, indexL + 1).CooY <> 0 Then
                        If TBHt(indexC, indexL + 2).HtY = SoulDroite Then
                            TBHt(indexC, indexL + 1).CooY = 0
                            TBHt(indexC, indexL + 1).HtY = SoulDroite
                            Exit For
                        End If
                    End If
                End If
            Next
            ' Near the end of the column, the row after the first cleared row among the last three
            ' is marked (HtY only) if it still has a nonzero CooY. This loop reads index upTBHt -
            ' 3, so the column needs at least four rows.
            For indexL = upTBHt - 3 To upTBHt - 1
                If TBHt(indexC, indexL).HtY = SoulDroite Then
                    If TBHt(indexC, indexL + 1).CooY <> 0 Then
                        TBHt(indexC, indexL + 1).HtY = SoulDroite
                        Exit For
                    End If
                End If
            Next
        Next
        ' The last test clears points farther than LimRDec from the origin, after the same
        ' mode-dependent shift as the earlier tests.
        For indexL = 0 To upTBHt
            For indexC = 1 To NColHaut
                If optXYStyleDroit.Checked = True Then
                    X = TBHt(1, indexL).CooX + CSng(Dltx)
                    Y = TBHt(indexC, indexL).CooY - CSng(Dlty)
                End If
                If optXYCentre.Checked = True Then
                    X = TBHt(1, indexL).CooX
                    Y = TBHt(indexC, indexL).CooY
                End If

                ' B is the Euclidean distance. For X=3 and Y=4, B is 5, so the point is cleared
                ' whenever LimRDec is below 5.
                B = Sqrt(Abs(X ^ 2) + Abs(Y ^ 2))

                If B > LimRDec Then
                    TBHt(indexC, indexL).CooY = 0
                    TBHt(indexC, indexL).HtY = SoulDroite
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Turns the points the filter left visible into circle markers in DHaut and moves the TiDHaut
    ''' labels into place. DHaut is reallocated, so any element not written keeps its default
    ''' values.
    ''' </summary>
    Private Sub SUDNordEst_HAUTEURdessin_cas5()
        Dim j, indexL, indexC, T1 As Integer
        Dim R1, rRDec1, RRDec2 As Single
        ' Marker diameters are multiples of uTCx: 2 for an ordinary row, and 4 or 5 for the rows
        ' picked out by Aa below.
        R1 = uTCx * 2.0
        rRDec1 = uTCx * 4.0
        RRDec2 = uTCx * 5.0
        upDHaut = upTBHt
        ReDim DHaut(NColHaut, upDHaut)
        ' j counts rows from 1 while indexL counts from 0, so TBHt row indexL lands in DHaut row
        ' indexL + 1. The last TBHt row, upTBHt, is not drawn.
        j = 1
        flag1plage = True
        flag2plages = False
        If optXYStyleDroit.Checked = True Then
            For indexL = 0 To upTBHt - 1
                For indexC = 1 To NColHaut
                    If TBHt(indexC, indexL).HtY <> SoulDroite Then
                        DHaut(indexC, j).R = R1
                        ' X and Y give the marker's bounding corner, which is the point offset by
                        ' half the diameter on each axis.
                        DHaut(indexC, j).X = TBHt(1, indexL).CooX - (R1 / 2)
                        DHaut(indexC, j).Y = TBHt(indexC, indexL).CooY + (R1 / 2)
                        ' Marker size follows the row's Aa in column 1. If Aa/10 has a fractional
                        ' part of 0.5 (e.g. Aa=15 gives 1.5), rRDec1 is used. If Aa/10 is whole
                        ' (e.g. Aa=20), RRDec2 is used. Any other value (e.g. Aa=13) keeps R1.
                        If (TBHt(1, indexL).Aa / 10) - Truncate(TBHt(1, indexL).Aa / 10) = 0.5 Then
                            DHaut(indexC, j).R = rRDec1
                            DHaut(indexC, j).X = TBHt(1, indexL).CooX - (rRDec1 / 2)
                            DHaut(indexC, j).Y = TBHt(indexC, indexL).CooY + (rRDec1 / 2)
                        End If
                        If (TBHt(1, indexL).Aa / 10) - Truncate(TBHt(1, indexL).Aa / 10) = 0 Then
                            DHaut(indexC, j).R = RRDec2
                            DHaut(indexC, j).X = TBHt(1, indexL).CooX - (RRDec2 / 2)
                            DHaut(indexC, j).Y = TBHt(indexC, indexL).CooY + (RRDec2 / 2)
                        End If
                    End If
                Next
                j = j + 1
            Next
            ' Row-1 labels are shifted left in proportion to their length: 9·uTCx per half
            ' character on the left side (X ≤ 0) and 2·uTCx on the right. Their Y is also
            ' increased by 13 times the mean of uTCx and uTCy. Example: a 6-character title with
            ' uTCx=1 moves 27 units at X ≤ 0 and 6 units otherwise. The change is written into
            ' TiDHaut itself, so each call shifts the labels again.
            For indexL = 1 To upTiDHaut
                T1 = Len(TiDHaut(1, indexL).Titre)
                Dim Fh As Single = T1
                If TiDHaut(1, indexL).X <= 0.0 Then
                    TiDHaut(1, indexL).X = TiDHaut(1, indexL).X - ((Fh / 2) * 9 * uTCx)
                End If
                If TiDHaut(1, indexL).X > 0.0 Then
                    TiDHaut(1, indexL).X = TiDHaut(1, indexL).X - ((Fh / 2) * 2 * uTCx)
                End If
                TiDHaut(1, indexL).Y = TiDHaut(1, indexL).Y + 13 * (uTCx + uTCy) / 2.0
            Next
            ' Row-2 labels are centred on their X by half their length in uTCx, and their Y is
            ' increased by 12 times the mean of uTCx and uTCy.
            For indexL = 1 To upTiDHaut
                T1 = Len(TiDHaut(2, indexL).Titre)
                Dim Fh As Single = T1
                TiDHaut(2, indexL).X = TiDHaut(2, indexL).X - ((Fh / 2) * uTCx)
                TiDHaut(2, indexL).Y = TiDHaut(2, indexL).Y + 12 * (uTCx + uTCy) / 2.0
            Next
        End If
        ' Centre mode builds exactly the same markers; only the rules for placing labels differ.
        If optXYCentre.Checked = True Then
            For indexL = 0 To upTBHt - 1
                For indexC = 1 To NColHaut
                    If TBHt(indexC, indexL).HtY <> SoulDroite Then
                        DHaut(indexC, j).R = R1
                        DHaut(indexC, j).X = TBHt(1, indexL).CooX - (R1 / 2)
                        DHaut(indexC, j).Y = TBHt(indexC, indexL).CooY + (R1 / 2)
                        If (TBHt(1, indexL).Aa / 10) - Truncate(TBHt(1, indexL).Aa / 10) = 0.5 Then
                            DHaut(indexC, j).R = rRDec1
                            DHaut(indexC, j).X = TBHt(1, indexL).CooX - (rRDec1 / 2)
                            DHaut(indexC, j).Y = TBHt(indexC, indexL).CooY + (rRDec1 / 2)
                        End If
                        If (TBHt(1, indexL).Aa / 10) - Truncate(TBHt(1, indexL).Aa / 10) = 0 Then
                            DHaut(indexC, j).R = RRDec2
                            DHaut(indexC, j).X = TBHt(1, indexL).CooX - (RRDec2 / 2)
                            DHaut(indexC, j).Y = TBHt(indexC, indexL).CooY + (RRDec2 / 2)
                        End If
                    End If
                Next
                j = j + 1
            Next
            For indexL = 1 To upTiDHaut
                T1 = Len(TiDHaut(1, indexL).Titre)
                Dim Fh As Single = T1
                ' The side test removes the Dltx offset before comparing with 0. Right-side labels
                ' move by uTCx per half character here, instead of 2·uTCx.
                If TiDHaut(1, indexL).X - Dltx <= 0.0 Then
                    TiDHaut(1, indexL).X = TiDHaut(1, indexL).X - ((Fh / 2) * 9 * uTCx)
                End If
                If TiDHaut(1, indexL).X - Dltx > 0.0 Then
                    TiDHaut(1, indexL).X = TiDHaut(1, indexL).X - ((Fh / 2) * uTCx)
                End If
                TiDHaut(1, indexL).Y = TiDHaut(1, indexL).Y + 13 * (uTCx + uTCy) / 2.0
            Next
            For indexL = 1 To upTiDHaut
                T1 = Len(TiDHaut(2, indexL).Titre)
                Dim Fh As Single = T1
                TiDHaut(2, indexL).X = TiDHaut(2, indexL).X - ((Fh / 2) * uTCx)
                TiDHaut(2, indexL).Y = TiDHaut(2, indexL).Y + 12 * (uTCx + uTCy) / 2.0
            Next
        End If
    End Sub
    ''' <summary>
    ''' Computes the left and right azimuth limits azG and azD from the usable table width and the
    ''' declination, shows them in txtLimitAzi, and then builds the azimuth table.
    ''' </summary>
    Private Sub SUDNordOuest_LimitesAziHt_cas6()
        flagAzi_HT_Calculfait = False
        Dim Dcli As Double
        ' angleDécli keeps the declination in radians with its sign reversed, while Dcli is the
        ' same value in degrees with its original sign.
        angleDécli = -RécupDécli
        Dcli = RécupDécli * (180.0 / PI)
        ' The usable widths on each side are taken 0.01 inside the table edges. In Centre mode the
        ' left distance includes Dltx and the right one excludes it.
        If optXYStyleDroit.Checked = True Then
            DistBD = LargeurTable - DistBG
            DstGauche = DistBG - 0.01
            DstDroite = DistBD - 0.01
        End If
        If optXYCentre.Checked = True Then
            DistBD = LargeurTable - (DistBG + Dltx)
            DstGauche = DistBG + Dltx - 0.01
            DstDroite = DistBD - 0.01
        End If
        Dim X1, X2 As Double
        ' The range from XminPlage to XmaxPlage is widened by 0.01 at each end, measured from xSd,
        ' and then clamped to those usable widths.
        X1 = XminPlage - 0.01 - xSd
        X2 = XmaxPlage + 0.01 - xSd
        If X1 < -DstGauche Then X1 = -DstGauche
        If X2 > DstDroite Then X2 = DstDroite
        ' These are angles seen from distance Sd, in degrees. X = Sd gives 45°, and a negative X1
        ' gives a negative aG.
        aG = Atan(X1 / Sd) * (180.0 / PI)
        aD = Atan(X2 / Sd) * (180.0 / PI)
        Phi = Abs(RécupLat)
        ' Multiplying by π/200 converts from grads to radians.
        DécliSol = JP_JUIN * (PI / 200.0)
        ' The arcsine result is turned into degrees, increased by 1 and then by 90, and rounded to
        ' give azGbis.
        Angle = Asin(Sin(Phi + DécliSol) - Cos(Phi + DécliSol) * Tan(Phi))
        Angle = Angle * (180.0 / PI) + 1
        Angle = 90.0 + Angle
        azGbis = Round(Angle)
        ' Both limits are measured from the declination. Example: Dcli=10, aG=-30 and aD=40 give
        ' azG=40 and azD=30. Math.Round rounds halves to the even neighbour, so 12.5 becomes 12.
        azG = Dcli - aG
        azD = aD - Dcli
        azG = Round(azG)
        azD = Round(azD)

        Tx1 = CStr(azG)
        Tx2 = "° Ouest"
        Tx3 = CStr(azD)
        Tx4 = "° Est"
        ' With azG=40 and azD=30, the text reads "De 40° Ouest  à  0°Nord  et  30° Est".
        txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à  " & "0°Nord  et  " & Tx3 & Tx4
        ' The azimuth table uses the azG and azD values set just above, so it has to be built
        ' after them.
        SUDNordOuest_AZIMUTH_cas6()
    End Sub
    ''' <summary>
    ''' Builds TBAzi with one column per 10° of azimuth, starting at nG and stepping down by 10 each
    ''' column. Each column holds a label, an X position, a slant distance and the Y of each whole
    ''' degree of height; the table is then filtered, copied and drawn.
    ''' </summary>
    Private Sub SUDNordOuest_AZIMUTH_cas6()
        Dim Nc, indexC, indexL, indexL2 As Integer
        Dim Y, Ang2, Xd As Double
        ' Example: azG=37 and azD=42 give Nc=CInt(7.9)=8, nG=30 and 9 columns at 30°O, 20°O, 10°O,
        ' 0°N and 10°E through 50°E. TBAzi and TDAzi are sized for column indexes up to 19, so
        ' NColAzi must not exceed 19.
        Nc = CInt((azG + azD) / 10.0)
        nG = CInt(Floor(azG / 10.0) * 10.0)
        NColAzi = Nc + 1
        upTBAzi = LHtMax + 4
        ' Rows are used as follows: row 1 holds labels, row 2 the X text, row 3 the slant distance
        ' Coté and row 4 CooX. The CooY and AziY fields of rows 3 onward hold the heights.
        ReDim TBAzi(19, upTBAzi)
        ReDim TDAzi(19, 1)
        Angle = nG
        Dim azLieu, azLieuCourt As String
        For indexC = 1 To NColAzi
            If Angle > 0 Then
                azLieu = "° Ouest"
                azLieuCourt = "°O."
                TBAzi(indexC, 1).Azi = CStr(Angle) & azLieu
                TDAzi(indexC, 1).Titre = CStr(Angle) & azLieuCourt
            End If
            If Angle < 0 Then
                azLieu = "° Est"
                azLieuCourt = "°E."
                TBAzi(indexC, 1).Azi = CStr(-Angle) & azLieu
                TDAzi(indexC, 1).Titre = CStr(-Angle) & azLieuCourt
            End If
            If Angle = 0 Then
                azLieu = "° Nord"
                azLieuCourt = "°N."
                TBAzi(indexC, 1).Azi = CStr(Angle) & azLieu
                TDAzi(indexC, 1).Titre = CStr(Angle) & azLieuCourt
            End If
            ' Each column angle is turned by the declination. Xd = -Sd·tan(Ang2) is where that
            ' direction meets the line at distance Sd, and Coté = Sd/cos(Ang2) is the distance
            ' along the direction to that point. Example: Ang2=45° and Sd=1 give Xd=-1 and
            ' Coté≈1.414.
            Ang2 = Angle * (PI / 180.0) + angleDécli
            Xd = -(Tan(Ang2) * Sd)
            TBAzi(indexC, 3).Coté = Sd / Cos(Ang2)
            If optXYCentre.Checked = True Then
                Xd = Xd + Dltx
            End If
            TBAzi(indexC, 4).CooX = Xd
            TBAzi(indexC, 2).AziX = "x= " + Format(Xd, "#0.0000")
            If optXYStyleDroit.Checked = True Then
                ' A column whose X reaches either table edge is blanked: its labels are removed,
                ' its numbers zeroed and its text set to SoulDroite. In Centre mode the right edge
                ' is shifted by Dltx.
                If TBAzi(indexC, 4).CooX >= CSng(DistBD) Or TBAzi(indexC, 4).CooX <= CSng(-DistBG) Then
                    TBAzi(indexC, 1).Azi = Nothing
                    TDAzi(indexC, 1).Titre = Nothing
                    TBAzi(indexC, 3).Coté = 0
                    TBAzi(indexC, 4).CooX = 0
                    TBAzi(indexC, 2).AziX = SoulDroite
                End If
            End If
            If optXYCentre.Checked = True Then
                If TBAzi(indexC, 4).CooX >= CSng(DistBD + Dltx) Or TBAzi(indexC, 4).CooX <= CSng(-DistBG) Then
                    TBAzi(indexC, 1).Azi = Nothing
                    TDAzi(indexC, 1).Titre = Nothing
                    TBAzi(indexC, 3).Coté = 0
                    TBAzi(indexC, 4).CooX = 0
                    TBAzi(indexC, 2).AziX = SoulDroite
                End If
            End If
            Angle = Angle - 10
        Next
        ' indexL2 is always indexL + 2 and maps row r to a height of r - 3 degrees, so row 3 is 0°
        ' and row 4 is 1°.
        indexL2 = 3
        LimiteHt = HauteurTable - DistBH
        For indexL = 1 To upTBAzi - 3
            Lim = 0.0
            TBAzi(1, indexL).Aa = indexL
            For indexC = 1 To NColAzi
                ' Y is the height drop along the slant distance. Example: Coté=2 at 1° gives Y =
                ' -2·tan(1°) ≈ -0.0349.
                Y = (TBAzi(indexC, 3).Coté) * (-Tan((indexL2 - 3) * (PI / 180.0)))
                If optXYCentre.Checked = True Then
                    Y = Y - Dlty
                End If
                TBAzi(indexC, indexL2).CooY = Y
                TBAzi(indexC, indexL2).AziY = Format(Y, "#0.0000")
                ' Blanked columns still receive a CooY; only their text is replaced by SoulDroite.
                If TBAzi(indexC, 1).Azi = Nothing Then TBAzi(indexC, indexL2).AziY = SoulDroite
                ' Points below the usable height LimiteHt are set to zero and then count as empty
                ' in the row sum.
                If Y < -LimiteHt Then
                    Y = 0.0
                    TBAzi(indexC, indexL2).CooY = 0.0
                    TBAzi(indexC, indexL2).AziY = SoulDroite
                End If
                Lim = Lim + Y
            Next
            ' After the first four rows, a row whose Y values sum to 0 ends the table. upTBAzi is
            ' cut to indexL + 2, which is that row's own index, and ReDim Preserve keeps the rows
            ' already filled.
            If indexL > 4 Then
                If Lim = 0.0 Then
                    upTBAzi = indexL + 2
                    ReDim Preserve TBAzi(19, upTBAzi)
                    Exit For
                End If
            End If
            indexL2 = indexL2 + 1
        Next
        ' If the last column lies at negative X, all of its heights are cleared and its short
        ' title is removed.
        If TBAzi(NColAzi, 4).CooX < 0.0 Then
            For indexL = 1 To upTBAzi
                TDAzi(NColAzi, 1).Titre = Nothing
                TBAzi(NColAzi, indexL).CooY = 0.0
                TBAzi(NColAzi, indexL).AziY = SoulDroite
            Next
        End If
        ' The filter runs before row 3's CooX is copied from row 4, and the grid and drawing steps
        ' run after both.
        SUDNordOuest_AZIMUTHfiltre_cas6()
        For indexC = 1 To NColAzi
            TBAzi(indexC, 3).CooX = TBAzi(indexC, 4).CooX
        Next
        flagAzimut = True
        GrilleAzimut()
        SUDNordOuest_AZIMUTHdessin_cas6()
    End Sub
End Class
