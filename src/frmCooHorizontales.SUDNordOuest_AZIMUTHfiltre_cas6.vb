' Hides the plotted azimuth points of a grid that fall outside a region bounded by two polylines
' and a radius, then turns the points still shown into sized markers and places one title per
' column. The filter takes each point's x from row 4 of its column and its y from its own row.
' Both are shifted by Dltx and Dlty when optXYStyleDroit is checked. A point is hidden by setting
' its CooY to 0 and its AziY to the dash string. The drawing routine reads those two marks back,
' so it only reflects the masks once the filter has run on the same TBAzi contents. Both routines
' share form-level state: TBAzi, TG, TA, DAzi, TDAzi and the December and June reference values.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Masks TBAzi points in passes run in order: against the TG polyline, then against the TA
    ''' polyline in one of two regimes chosen by comparing DécembreX with xDécembre, then an
    ''' isolated-point cleanup, then a radius cut at LimRDec. Masks are only added, never undone.
    ''' Because a hidden CooY is 0, later passes see that point at y 0 (or -Dlty) and may hide it
    ''' again without effect.
    ''' </summary>
    Private Sub SUDNordOuest_AZIMUTHfiltre_cas6()
        'D'abors on élimine les valeurs nuls en X et Y
        'ensuite on ne conserve que la première valeurs
        'en X la plus grande (positive ou négative)
        'ou en Y la plus haute (positive ou négative)
        'enfin on supprime les ligne qui ne sont pas de type
        'donnée, ligne
        'exemple par ligne nuls et par données, alors dans le
        'tableau de données les coordonnées seront idiquées à Zéro
        'Pour une meilleur visibilité, si les coordonnées sont mises à zéro
        'alors les autres colonnès titulée Aa ou Ma seront marquées avec --
        Dim A As Integer
        Dim iLig As Integer
        Dim iX As Integer
        Dim x1 As Single
        Dim y1 As Single
        Dim x2 As Single
        Dim y2 As Single
        Dim xPoint As Single
        Dim yPoint As Single
        Dim AngleLigne As Double
        Dim AngleDte As Double
        Dim dist As Double
        ' y3 is the y of the first TA vertex right of xDécembre that starts a leftward or vertical
        ' segment; 0 means none was found and selects the branches tested with y3 = 0 below.
        Dim y3 As Single
        '----------------------------------------------------
        'pour éliminer ce qui est avant le solstice d'hiver  l'année ci-dessous en cours
        'on garde ce qui est en Y supérieur ou égal
        'oui pour optStyleGauche ou optStyleDroit
        If Not upTG = 0 Then
            ' TG is walked as segments from vertex A to A+1, and a vertex at (0,0) ends the
            ' polyline, so no segment can end at the origin.
            For A = 0 To upTG - 1
                x1 = TG(A).X
                y1 = TG(A).Y
                x2 = TG(A + 1).X
                y2 = TG(A + 1).Y
                If x2 = 0 And y2 = 0 Then Exit For
                For iX = 1 To NColAzi
                    For iLig = 0 To upTBAzi
                        ' If neither option button is checked, xPoint and yPoint keep the values
                        ' left from the previous cell.
                        If optXYStyleDroit.Checked Then
                            ' Every row of a column takes its x from row 4's CooX, so a column is
                            ' treated as one vertical line of points.
                            xPoint = TBAzi(iX, 4).CooX + Dltx
                            yPoint = TBAzi(iX, iLig).CooY - Dlty
                        End If
                        If optXYCentre.Checked Then
                            xPoint = TBAzi(iX, 4).CooX
                            yPoint = TBAzi(iX, iLig).CooY
                        End If

                        '------------------------------
                        If xDécembre = 0 And DécembreX = 0 Then
                            If xPoint < XminPlage - St / 18 And flagMéridional = False Then
                                TBAzi(iX, iLig).CooY = Nothing
                                TBAzi(iX, iLig).AziY = "     --     "
                            End If
                        End If
                        If xPoint >= JuinX Then
                            'sous ligne solstice d'hiver en cours
                            If xPoint <= x1 And xPoint >= x2 Then
                                ' For a segment rising leftwards, points above y2 are hidden, and
                                ' so are points in the y1 to y2 band lying above the segment. With
                                ' x1=20, y1=-10, x2=10, y2=-4, the segment climbs atan(6/10) =
                                ' 31.0°. A point at (15,-5) climbs atan(5/5) = 45° from (x1,y1),
                                ' so it lies above the line (whose y there is -7) and is hidden.
                                If y1 <= y2 Then
                                    If yPoint > y2 Then
                                        TBAzi(iX, iLig).CooY = Nothing
                                        TBAzi(iX, iLig).AziY = "     --     "
                                    End If
                                    If (yPoint >= y1 And yPoint <= y2) Then
                                        AngleLigne = System.Math.Atan((y2 - y1) / (x1 - x2))
                                        ' When xPoint equals x1 the division yields an infinity, or
                                        ' NaN when yPoint also equals y1. Atan of an infinity is
                                        ' ±90°, and a NaN fails every comparison, so that point is
                                        ' left as it is.
                                        AngleDte = System.Math.Atan((yPoint - y1) / (x1 - xPoint))
                                        If AngleDte > AngleLigne Then
                                            TBAzi(iX, iLig).CooY = Nothing
                                            TBAzi(iX, iLig).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                ' For a segment falling leftwards, points above y2 within its x
                                ' span are hidden.
                                If y1 > y2 Then
                                    If yPoint > y2 Then
                                        TBAzi(iX, iLig).CooY = Nothing
                                        TBAzi(iX, iLig).AziY = "     --     "
                                    End If
                                    If (yPoint >= y1 And yPoint <= y2) Then
                                        AngleLigne = System.Math.Atan((y2 - y1) / (x2 - x1))
                                        AngleDte = System.Math.Atan((yPoint - y1) / (xPoint - x1))
                                        If AngleDte > AngleLigne Then
                                            TBAzi(iX, iLig).CooY = Nothing
                                            TBAzi(iX, iLig).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        '----------------------------
                    Next iLig
                Next iX
                'sous ligne solstice d'hiver en Y supérieur
                For iX = 1 To NColAzi
                    ' This pass sits inside the segment loop, so it repeats once per TG segment.
                    ' In columns right of xJuin it hides points above yJuin, and also points below
                    ' yJuin when yJuin is lower than -3 times St.
                    If optXYStyleDroit.Checked Then xPoint = TBAzi(iX, 4).CooX + Dltx
                    If optXYCentre.Checked Then xPoint = TBAzi(iX, 4).CooX
                    If xPoint > xJuin Then
                        For iLig = 0 To upTBAzi
                            If optXYStyleDroit.Checked Then yPoint = TBAzi(iX, iLig).CooY - Dlty
                            If optXYCentre.Checked Then yPoint = TBAzi(iX, iLig).CooY
                            If yPoint > yJuin Then
                                TBAzi(iX, iLig).CooY = Nothing
                                TBAzi(iX, iLig).AziY = "     --     "
                            End If
                            If yJuin < (-St * 3) Then
                                If yPoint < yJuin Then
                                    TBAzi(iX, iLig).CooY = Nothing
                                    TBAzi(iX, iLig).AziY = "     --     "
                                End If
                            End If
                        Next iLig
                    End If
                Next iX
            Next A
        End If

        ' Example: TA vertices (5,2) then (3,1) with xDécembre 4 give y3 = 2, since 5 > 4 and 5 >=
        ' 3. The search stops at the (0,0) terminator, and a found y of exactly 0 reads the same
        ' as none found.
        For A = 0 To upTA - 1
            y3 = 0
            x1 = TA(A).X
            y1 = TA(A).Y
            x2 = TA(A + 1).X
            y2 = TA(A + 1).Y
            If x2 = 0 And y2 = 0 Then Exit For
            If x1 > xDécembre Then
                If x1 >= x2 Then
                    y3 = TA(A).Y
                    Exit For
                End If
            End If
        Next A


        '---------------------------------------------------
        'Exemple avec sol hiver et Sol été
        'Ouest-nord-ouest en bas sol hiver
        If Not upTA = 0 Then
            ' TA segments are read as TG's were, stopping at a (0,0) vertex, and each segment runs
            ' its own full pass over the grid.
            For A = 0 To upTA - 1
                x1 = TA(A).X
                y1 = TA(A).Y
                x2 = TA(A + 1).X
                y2 = TA(A + 1).Y
                If x2 = 0 And y2 = 0 Then Exit For
                ' This regime applies when DécembreX is at or left of xDécembre; the test does not
                ' depend on A but is repeated per segment. Leftward segments (x1 >= x2) hide
                ' points under the segment, and rightward ones (x1 < x2) trim around y1, y3 and
                ' the December point.
                If DécembreX <= xDécembre Then
                    If x1 >= x2 Then
                        For iX = 1 To NColAzi
                            For iLig = 0 To upTBAzi
                                If optXYStyleDroit.Checked Then
                                    xPoint = TBAzi(iX, 4).CooX + Dltx
                                    yPoint = TBAzi(iX, iLig).CooY - Dlty
                                End If
                                If optXYCentre.Checked Then
                                    xPoint = TBAzi(iX, 4).CooX
                                    yPoint = TBAzi(iX, iLig).CooY
                                End If

                                'pas trop à gauche
                                If xPoint < DécembreX And flagMéridional = False Then
                                    TBAzi(iX, iLig).CooY = Nothing
                                    TBAzi(iX, iLig).AziY = "     --     "
                                End If
                                'ligne
                                If xPoint <= 0 Then
                                    'avec le Y de la nouvelle ligne
                                    If xPoint <= x1 And xPoint >= x2 Then
                                        'y valeurs
                                        '    Is hiver 1
                                        If y3 = 0 Then
                                            ' Without y3, any point in the span below y2 is
                                            ' hidden; the angle tests then hide band points lying
                                            ' under the segment, whether it rises or falls.
                                            If yPoint < y2 Then
                                                TBAzi(iX, iLig).CooY = Nothing
                                                TBAzi(iX, iLig).AziY = "     --     "
                                            End If
                                            If (yPoint >= y1 And yPoint <= y2) Then
                                                AngleLigne = System.Math.Atan((y2 - y1) / (x1 - x2))
                                                AngleDte = System.Math.Atan((yPoint - y1) / (x1 - xPoint))
                                                If AngleDte < AngleLigne Then
                                                    TBAzi(iX, iLig).CooY = Nothing
                                                    TBAzi(iX, iLig).AziY = "     --     "
                                                End If
                                            End If
                                            ' For a falling segment x1=-10, y1=6, x2=-20, y2=2 and
                                            ' a point (-15,3), the segment drops atan(4/10) =
                                            ' 21.8°. The point drops atan(3/5) = 31.0° from
                                            ' (x1,y1), more steeply, so it lies under the line (y
                                            ' 4 there) and is hidden.
                                            If (yPoint <= y1 And yPoint >= y2) Then
                                                AngleLigne = System.Math.Atan((y1 - y2) / (x1 - x2))
                                                AngleDte = System.Math.Atan((y1 - yPoint) / (x1 - xPoint))
                                                If AngleDte > AngleLigne Then
                                                    TBAzi(iX, iLig).CooY = Nothing
                                                    TBAzi(iX, iLig).AziY = "     --     "
                                                End If
                                            End If
                                        End If
                                        '  ---------------------------
                                        'au dessus d'un bord Y mais avant le limite du bord
                                        If Not y3 = 0 Then
                                            ' With y3 found, points above y3 but below y1 are
                                            ' hidden. Points in the y1 to y2 band are hidden when
                                            ' below the segment, whether they sit above y3 or at
                                            ' or below it.
                                            If yPoint > y3 Then
                                                If yPoint < y1 Then
                                                    TBAzi(iX, iLig).CooY = Nothing
                                                    TBAzi(iX, iLig).AziY = "     --     "
                                                End If
                                                If (yPoint >= y1 And yPoint <= y2) Then
                                                    AngleLigne = System.Math.Atan((y2 - y1) / (x1 - x2))
                                                    AngleDte = System.Math.Atan((yPoint - y1) / (x1 - xPoint))
                                                    If AngleDte < AngleLigne Then
                                                        TBAzi(iX, iLig).CooY = Nothing
                                                        TBAzi(iX, iLig).AziY = "     --     "
                                                    End If
                                                End If
                                            End If
                                            If (yPoint < y2 And yPoint <= y3) Then
                                                If (yPoint >= y1 And yPoint <= y2) Then
                                                    AngleLigne = System.Math.Atan((y2 - y1) / (x1 - x2))
                                                    AngleDte = System.Math.Atan((yPoint - y1) / (x1 - xPoint))
                                                    If AngleDte < AngleLigne Then
                                                        TBAzi(iX, iLig).CooY = Nothing
                                                        TBAzi(iX, iLig).AziY = "     --     "
                                                    End If
                                                End If

                                            End If
                                        End If
                                    End If

                                End If
                                'end if de xPoint <= 0
                                'avec les Y inférieur
                                If xPoint > 0 Then
                                    ' Right of 0 and only when y3 is 0, points in the span below
                                    ' y1 are hidden, and in the y1 to y2 band those below the
                                    ' segment.
                                    If (xPoint <= x1 And xPoint >= x2) Then
                                        If y3 = 0 Then
                                            If yPoint < y1 Then
                                                TBAzi(iX, iLig).CooY = Nothing
                                                TBAzi(iX, iLig).AziY = "     --     "
                                            End If
                                            If (yPoint >= y1 And yPoint <= y2) Then
                                                AngleLigne = System.Math.Atan((y2 - y1) / (x1 - x2))
                                                AngleDte = System.Math.Atan((yPoint - y1) / (x1 - xPoint))
                                                If AngleDte < AngleLigne Then
                                                    TBAzi(iX, iLig).CooY = Nothing
                                                    TBAzi(iX, iLig).AziY = "     --     "
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                'end if de xPoint > 0

                                'à droite , seulement en dessous de la ligne solstice d'hiver
                                If y3 = 0 Then
                                    ' Right of and below the December point, a point is hidden
                                    ' when its drop from (xDécembre,yDécembre) is steeper than
                                    ' TA(1)'s rise towards it, always using TA(1) whatever segment
                                    ' A is. Example: December point (0,0) and TA(1) = (-10,5) give
                                    ' atan(5/10) = 26.6°. Point (10,-8) drops 38.7° and is hidden;
                                    ' point (10,-3) drops 16.7° and stays.
                                    If xPoint > xDécembre Then
                                        If yPoint < yDécembre Then
                                            AngleLigne = System.Math.Atan((TA(1).Y - yDécembre) / (xDécembre - TA(1).X))
                                            AngleDte = System.Math.Atan((yDécembre - yPoint) / (xPoint - xDécembre))
                                            If AngleDte > AngleLigne Then
                                                TBAzi(iX, iLig).CooY = Nothing
                                                TBAzi(iX, iLig).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                End If
                                '---------------------------
                            Next iLig
                        Next iX

                    End If
                    ' For a rightward segment, points strictly between y1 and y3 in its span are
                    ' hidden; with y3 = 0 that is the band between y1 and 0. Points at or below y1
                    ' are compared by slope measured from (x1,y1), where x1 < x2 makes both
                    ' denominators negative.
                    If x1 < x2 Then
                        For iX = 1 To NColAzi
                            For iLig = 0 To upTBAzi
                                If optXYStyleDroit.Checked Then
                                    xPoint = TBAzi(iX, 4).CooX + Dltx
                                    yPoint = TBAzi(iX, iLig).CooY - Dlty
                                End If
                                If optXYCentre.Checked Then
                                    xPoint = TBAzi(iX, 4).CooX
                                    yPoint = TBAzi(iX, iLig).CooY
                                End If
                                'Hiver 2
                                'DATA dans la ligne qui va en partant de la gauche vers la droite
                                'et au dessus de la ligne en partant de la droite vers la gauche
                                'ajout au plus bas de la ligne dite ligne droite
                                If xPoint >= x1 And xPoint <= x2 Then
                                    If yPoint > y1 And yPoint < y3 Then
                                        TBAzi(iX, iLig).CooY = Nothing
                                        TBAzi(iX, iLig).AziY = "     --     "
                                    End If
                                    If yPoint <= y1 Then
                                        AngleLigne = System.Math.Atan((y1 - y2) / (x1 - x2))
                                        AngleDte = System.Math.Atan((y1 - yPoint) / (x1 - xPoint))
                                        If AngleDte < AngleLigne Then
                                            TBAzi(iX, iLig).CooY = Nothing
                                            TBAzi(iX, iLig).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                '----------------------------
                                'à gauche de la ligne de en Y
                                If yPoint <= y3 And xPoint < xDécembre Then
                                    TBAzi(iX, iLig).CooY = Nothing
                                    TBAzi(iX, iLig).AziY = "     --     "
                                End If
                                If xPoint < xDécembre And yPoint < yDécembre Then
                                    TBAzi(iX, iLig).CooY = Nothing
                                    TBAzi(iX, iLig).AziY = "     --     "
                                End If
                            Next iLig
                        Next iX
                    End If
                End If 'end big if
                ' This regime applies when DécembreX is right of xDécembre. Every point left of
                ' xDécembre is hidden outright, as is every point left of DécembreX at or above
                ' y3, and the segment tests below trim the rest.
                If DécembreX > xDécembre Then
                    For iX = 1 To NColAzi
                        For iLig = 0 To upTBAzi
                            If optXYStyleDroit.Checked Then
                                xPoint = TBAzi(iX, 4).CooX + Dltx
                                yPoint = TBAzi(iX, iLig).CooY - Dlty
                            End If
                            If optXYCentre.Checked Then
                                xPoint = TBAzi(iX, 4).CooX
                                yPoint = TBAzi(iX, iLig).CooY
                            End If
                            'à gauche de la nouvelle ligne de Table
                            If xPoint < DécembreX And yPoint >= y3 Then
                                TBAzi(iX, iLig).CooY = Nothing
                                TBAzi(iX, iLig).AziY = "     --     "
                            End If
                            If xPoint < xDécembre Then
                                TBAzi(iX, iLig).CooY = Nothing
                                TBAzi(iX, iLig).AziY = "     --     "
                            End If
                            'ligne
                            '----------------------------
                            'Ligne en partant de la droite vers la gauche
                            'sans le Y
                            If x1 <= x2 Then
                                ' For a rightward or vertical segment, points in its span above y2
                                ' and up to y3 are hidden, and so are those in the y1 to y2 band
                                ' lying above the segment line.
                                If xPoint >= x1 And xPoint <= x2 Then
                                    If yPoint > y2 And yPoint <= y3 Then
                                        TBAzi(iX, iLig).CooY = Nothing
                                        TBAzi(iX, iLig).AziY = "     --     "
                                    End If
                                    If (yPoint >= y1 And yPoint <= y2) Then
                                        AngleLigne = System.Math.Atan((y2 - y1) / (x2 - x1))
                                        AngleDte = System.Math.Atan((yPoint - y1) / (xPoint - x1))
                                        If AngleDte > AngleLigne Then
                                            TBAzi(iX, iLig).CooY = Nothing
                                            TBAzi(iX, iLig).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If

                            'Ligne
                            '         -----------------------------
                            'Ligne Ouest-nord-ouest en bas
                            If x1 > x2 Then

                                ' For a leftward segment the same band and slope rules as the y3
                                ' branch of the other regime apply. Two cuts follow: left of x2
                                ' between y2 and y3, and at or left of xDécembre at or below y3.
                                If xPoint <= x1 And xPoint >= x2 Then
                                    If yPoint > y3 Then
                                        If yPoint < y1 Then
                                            TBAzi(iX, iLig).CooY = Nothing
                                            TBAzi(iX, iLig).AziY = "     --     "
                                        End If
                                        If (yPoint >= y1 And yPoint <= y2) Then
                                            AngleLigne = System.Math.Atan((y2 - y1) / (x1 - x2))
                                            AngleDte = System.Math.Atan((yPoint - y1) / (x1 - xPoint))
                                            If AngleDte < AngleLigne Then
                                                TBAzi(iX, iLig).CooY = Nothing
                                                TBAzi(iX, iLig).AziY = "     --     "
                                            End If
                                        End If
                                    End If
                                    If yPoint < y2 Then
                                        If yPoint <= y3 Then
                                            If (yPoint >= y1 And yPoint <= y2) Then
                                                AngleLigne = System.Math.Atan((y2 - y1) / (x1 - x2))
                                                AngleDte = System.Math.Atan((yPoint - y1) / (x1 - xPoint))
                                                If AngleDte < AngleLigne Then
                                                    TBAzi(iX, iLig).CooY = Nothing
                                                    TBAzi(iX, iLig).AziY = "     --     "
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                '---------------------------------------------
                                'avant le Bords en Y
                                If xPoint < x2 Then
                                    If yPoint < y3 And yPoint >= y2 Then
                                        TBAzi(iX, iLig).CooY = Nothing
                                        TBAzi(iX, iLig).AziY = "     --     "
                                    End If
                                End If
                                'pas en dessus de la ligne Y
                                If xPoint <= xDécembre And yPoint <= y3 Then
                                    TBAzi(iX, iLig).CooY = Nothing
                                    TBAzi(iX, iLig).AziY = "     --     "
                                End If
                            End If
                        Next iLig
                    Next iX
                End If
            Next A
        End If 'end of if ola TA existe

        '''''data supprimer pour une note de vérification

        For iX = 1 To NColAzi
            ' When row 0 is still shown and one of rows 1 to 3 is hidden, the row just above the
            ' first such hidden row gets the dash label but keeps its CooY.
            For iLig = 0 To 2
                If Not TBAzi(iX, 0).CooY = Nothing And TBAzi(iX, iLig + 1).AziY = "     --     " Then
                    TBAzi(iX, iLig).AziY = "     --     "
                    Exit For
                End If
            Next iLig
            ' The first shown row lying between two dash-labelled rows is hidden as well, so a
            ' lone point is not left standing in the column; only the first such row per column is
            ' handled.
            For iLig = 0 To upTBAzi - 2
                If TBAzi(iX, iLig).AziY = "     --     " And Not TBAzi(iX, iLig + 1).CooY = Nothing Then
                    If TBAzi(iX, iLig + 2).AziY = "     --     " Then
                        TBAzi(iX, iLig + 1).CooY = Nothing
                        TBAzi(iX, iLig + 1).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next iLig
        Next iX

        For iLig = 0 To upTBAzi
            For iX = 1 To NColAzi
                If optXYStyleDroit.Checked Then
                    xPoint = TBAzi(iX, 4).CooX + Dltx
                    yPoint = TBAzi(iX, iLig).CooY - Dlty
                End If
                If optXYCentre.Checked Then
                    xPoint = TBAzi(iX, 4).CooX
                    yPoint = TBAzi(iX, iLig).CooY
                End If
                ' Any point farther than LimRDec from the origin of the shifted frame is hidden: a
                ' point at (30,40) lies 50 away and is hidden when LimRDec is 45. Points already
                ' hidden are measured at y 0 or -Dlty, which changes nothing for them.
                dist = System.Math.Sqrt(System.Math.Abs(xPoint ^ 2) + System.Math.Abs(yPoint ^ 2))
                If dist > LimRDec Then
                    TBAzi(iX, iLig).CooY = Nothing
                    TBAzi(iX, iLig).AziY = "     --     "
                End If
            Next iX
        Next iLig
    End Sub

    ''' <summary>
    ''' Builds the DAzi markers for rows 3 onward of TBAzi and sets one title position per column in
    ''' TDAzi, moving hidden markers far outside the table. The two option buttons select
    ''' near-identical branches that differ in how a hidden point is recognised and in the column-1
    ''' title restore.
    ''' </summary>
    Private Sub SUDNordOuest_AZIMUTHdessin_cas6()
        'Dans le cas de grandeurs sur papier des dates spécifique
        'par exemple le 14 décembre à -75° devrait avoir un rayon
        'de 12mm, mais dans le cas où cela limite la visualisation
        'du diagramme, alors ces exception sont indiquer par de
        'cercle de rayon plus grand et placer entre les différentes
        'date si elles se conduit dans une plage particulière ( cas pas
        'si différent des autres cas pour le moment
        'exemple les rayons sont indiquer de 10, 12 et 14 pixels
        'pour le moment
        '-20/11/2014   -75°
        '-12/21/2014   -81°
        '    22/11/2014   -75°
        '    12/12/2014   -81°
        '-the azimuth as a title for each date,
        Dim iX As Integer
        Dim iLig As Integer
        Dim tP As Integer
        Dim nLen As Integer
        Dim sTicre As Single
        Dim stitre1 As String

        ' Marker diameters are 2, 4 and 5 times uTCx for the small, medium and large sizes.
        Dim unpafix As Single 'le facteur de largeur pour le titre est doublé car les écritures
        Dim deuxpafix As Single
        Dim troispafix As Single

        'par rapport au dessin de la coordonenée de ligne M ou ligne norme
        '-----------------------------------------------
        '   Point de la ligne
        '-----------------------------------------------
        unpafix = uTCx * 2
        deuxpafix = uTCx * 4
        troispafix = uTCx * 5
        ' ReDim without Preserve discards the previous DAzi, so entries not written below stay at
        ' default zeros: row 0 and, since tP starts at 1 while rows start at 3, the last two rows.
        upDAzi = upTBAzi
        ReDim DAzi(NColAzi, upDAzi)
        ' Throughout the row loops tP equals iLig minus 2.
        tP = 1
        If optXYStyleDroit.Checked Then
            For iLig = 3 To upDAzi
                For iX = 1 To NColAzi
                    'cas normal
                    DAzi(iX, tP).R = unpafix
                    ' The stored X and Y are shifted by half the diameter so the circle of
                    ' diameter R centres on the point.
                    DAzi(iX, tP).X = TBAzi(iX, 4).CooX - unpafix / 2
                    DAzi(iX, tP).Y = TBAzi(iX, iLig).CooY + unpafix / 2
                    'cas particulière non imprimé
                    If TBAzi(iX, iLig).CooY = Nothing Or TBAzi(iX, iLig).CooY = Nothing Then DAzi(iX, tP).X = -(LargeurTable * 3)
                    '----------------
                    If (TBAzi(1, iLig - 3).Aa / 10 - System.Math.Truncate(TBAzi(1, iLig - 3).Aa / 10)) = 0.5 Then
                        DAzi(iX, tP).R = deuxpafix
                        DAzi(iX, tP).X = TBAzi(iX, 4).CooX - deuxpafix / 2
                        DAzi(iX, tP).Y = TBAzi(iX, iLig).CooY + deuxpafix / 2
                        'cas particulière non imprimé
                        If TBAzi(iX, iLig).CooY = Nothing Then DAzi(iX, tP).X = -(LargeurTable * 3)
                        ' The y is moved off only when row 4's CooY is also 0.
                        If TBAzi(iX, 4).CooY = Nothing And TBAzi(iX, iLig).CooY = Nothing Then DAzi(iX, tP).Y = -(HauteurTable * 3)
                    End If
                    If (TBAzi(1, iLig - 3).Aa / 10 - System.Math.Truncate(TBAzi(1, iLig - 3).Aa / 10)) = 0 Then
                        DAzi(iX, tP).R = troispafix
                        DAzi(iX, tP).X = TBAzi(iX, 4).CooX - troispafix / 2
                        DAzi(iX, tP).Y = TBAzi(iX, iLig).CooY + troispafix / 2
                        ' For large markers the x is moved off only from row 4 onward, so a hidden
                        ' row-3 large marker keeps its x.
                        If iLig > 3 And TBAzi(iX, iLig).CooY = Nothing Then DAzi(iX, tP).X = -(LargeurTable * 3)
                        If TBAzi(iX, 4).CooY = Nothing And TBAzi(iX, iLig).CooY = Nothing Then DAzi(iX, tP).Y = -(HauteurTable * 3)
                    End If
                Next iX
                tP += 1
            Next iLig
            '-----------------------------------------------
            '   Point des écritures de ligne
            '-----------------------------------------------
            For iX = 1 To NColAzi
                ' The title goes at the first shown row of each column. pAzX centres the text
                ' assuming 4 times uTCx per character, so a 6-character title with uTCx = 1 starts
                ' 12 left of the column; pAzY is offset 20 times uTCy from the point. A column
                ' with no shown row keeps its earlier positions.
                For iLig = 3 To upDAzi
                    If Not TBAzi(iX, iLig).CooY = Nothing Then

                        nLen = Microsoft.VisualBasic.Len(TDAzi(iX, 1).Titre)
                        sTicre = nLen
                        'titre avec la même taille que la date sous forme de ligne
                        TDAzi(iX, 1).pAzX = TBAzi(iX, 4).CooX - sTicre / 2 * 4 * uTCx
                        TDAzi(iX, 1).pAzY = TBAzi(iX, iLig).CooY + 20 * uTCy
                        Exit For
                    End If
                Next iLig
            Next iX


            ' Column 1's title is saved before the clearing loop so it can be put back below.
            stitre1 = TDAzi(1, 1).Titre
            For iX = 1 To NColAzi
                ' A title and its positions are cleared when the CooY values of rows 3 onward sum
                ' to 0, as they do when every one is hidden.
                sTicre = 0
                For iLig = 3 To upDAzi
                    sTicre = sTicre + TBAzi(iX, iLig).CooY
                Next iLig
                If sTicre = 0 Then
                    TDAzi(iX, 1).Titre = Nothing
                    TDAzi(iX, 1).pAzX = Nothing
                    TDAzi(iX, 1).pAzY = Nothing
                End If
            Next iX
            ' When Latitude exceeds 15 times JP_DDR, column 1's title is put back if its row 3 is
            ' hidden and the title was just cleared. It goes at the column's x and a y of 20 times
            ' uTCy, since Nothing adds as 0.
            If Not Latitude <= 15 * JP_DDR Then

                If TBAzi(1, 3).CooY = Nothing And TDAzi(1, 1).Titre = Nothing Then
                    nLen = Microsoft.VisualBasic.Len(stitre1)
                    sTicre = nLen
                    'titre avec la même taille que la date sous forme de ligne
                    TDAzi(1, 1).Titre = stitre1
                    TDAzi(1, 1).pAzX = TBAzi(1, 4).CooX - sTicre / 2 * 4 * uTCx
                    TDAzi(1, 1).pAzY = Nothing + 20 * uTCy
                End If
            End If
        End If
        ' In the centre layout a hidden marker is recognised by its dash label rather than a zero
        ' CooY. Its y is moved off only when row 4's CooY is at or below JuinY and its own CooY is
        ' 0.
        If optXYCentre.Checked Then
            For iLig = 3 To upDAzi
                For iX = 1 To NColAzi
                    'cas normal
                    DAzi(iX, tP).R = unpafix
                    DAzi(iX, tP).X = TBAzi(iX, 4).CooX - unpafix / 2
                    DAzi(iX, tP).Y = TBAzi(iX, iLig).CooY + unpafix / 2
                    'cas particulière non imprimé
                    If TBAzi(iX, iLig).AziY = "     --     " Then DAzi(iX, tP).X = -(LargeurTable * 3)
                    If TBAzi(iX, 4).CooY <= JuinY And TBAzi(iX, iLig).CooY = Nothing Then DAzi(iX, tP).Y = -(HauteurTable * 3)
                    '----------------
                    If (TBAzi(1, iLig - 3).Aa / 10 - System.Math.Truncate(TBAzi(1, iLig - 3).Aa / 10)) = 0.5 Then
                        DAzi(iX, tP).R = deuxpafix
                        DAzi(iX, tP).X = TBAzi(iX, 4).CooX - deuxpafix / 2
                        DAzi(iX, tP).Y = TBAzi(iX, iLig).CooY + deuxpafix / 2
                        'cas particulière non imprimé
                        If TBAzi(iX, iLig).AziY = "     --     " Then DAzi(iX, tP).X = -(LargeurTable * 3)
                        If TBAzi(iX, 4).CooY <= JuinY And TBAzi(iX, iLig).CooY = Nothing Then DAzi(iX, tP).Y = -(HauteurTable * 3)
                    End If
                    If (TBAzi(1, iLig - 3).Aa / 10 - System.Math.Truncate(TBAzi(1, iLig - 3).Aa / 10)) = 0 Then
                        DAzi(iX, tP).R = troispafix
                        DAzi(iX, tP).X = TBAzi(iX, 4).CooX - troispafix / 2
                        DAzi(iX, tP).Y = TBAzi(iX, iLig).CooY + troispafix / 2
                        If TBAzi(iX, iLig).AziY = "     --     " Then DAzi(iX, tP).X = -(LargeurTable * 3)
                        If TBAzi(iX, 4).CooY <= JuinY And TBAzi(iX, iLig).CooY = Nothing Then DAzi(iX, tP).Y = -(HauteurTable * 3)
                    End If
                Next iX
                tP += 1
            Next iLig
            '-----------------------------------------------
            '   Point des écritures de ligne
            '-----------------------------------------------
            For iX = 1 To NColAzi
                For iLig = 3 To upDAzi
                    If Not TBAzi(iX, iLig).CooY = Nothing Then
                        nLen = Microsoft.VisualBasic.Len(TDAzi(iX, 1).Titre)
                        sTicre = nLen
                        'titre avec la même taille que la date sous forme de ligne
                        TDAzi(iX, 1).pAzX = TBAzi(iX, 4).CooX - sTicre / 2 * 4 * uTCx
                        TDAzi(iX, 1).pAzY = TBAzi(iX, iLig).CooY + 20 * uTCy
                        Exit For
                    End If
                Next iLig
            Next iX
            ' Titles are cleared by the same zero-sum rule as in the other layout, but no column-1
            ' title is restored here.
            For iX = 1 To NColAzi
                sTicre = 0
                For iLig = 3 To upDAzi
                    sTicre = sTicre + TBAzi(iX, iLig).CooY
                Next iLig
                If sTicre = 0 Then
                    TDAzi(iX, 1).Titre = Nothing
                    TDAzi(iX, 1).pAzX = Nothing
                    TDAzi(iX, 1).pAzY = Nothing
                End If
            Next iX
        End If




        'en mode text
        'remplacer la date par azimut uniquement pour les >3 lignes

        flagCHAzi = True
        ' flagAzimutHauteur is raised only when flagCHHauteur is already true; neither flag is
        ' cleared in this routine.
        If flagCHHauteur = True Then flagAzimutHauteur = True


    End Sub

End Class
