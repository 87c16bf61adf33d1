Option Strict Off
Option Explicit On

Imports System.Drawing

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

''' <summary>
''' Removes grid points that fall outside the day curves. A point is removed by setting CooY to 0
''' and HtY to "     --     ". Later passes and the drawing compare HtY against that exact text, so
''' every copy of it must stay identical.
''' </summary>
Private Sub SUDsoir_2Plages_HAUTEURfiltre_cas10()
'---------------------------------------------------------------------------------
'filtrage du quadrillage hauteur suivant limites jours
'---------------------------------------------------------------------------------
Dim I As Integer
Dim j As Integer
Dim k As Integer
Dim X0 As Single
Dim Y0 As Single
Dim X1 As Single
Dim Y1 As Single

Dim x0bis As Single 'pour la limite de décembre
Dim y0bis As Single 'pour la limite de décembre

Dim angLim As Double
Dim AngPt As Double

Dim Dst As Double 'distance d'un point courant

'----------------------------------------------------------
'calcul de la plage horaire
'----------------------------------------------------------
    Plage1 = Math.Round(azD - azG) + 1     'plage horaire entre les limites du quadrillage
                 
'----------------------------------------------------------
'filtre aire du Jour d'Eté (Juin)
'----------------------------------------------------------
    For I = 0 To upTA - 1                            'tableau d'élements du trajet du style

        X0 = TA(I).X
        Y0 = TA(I).Y
        X1 = TA(I + 1).X
        Y1 = TA(I + 1).Y
        If X1 = 0 And Y1 = 0 Then Exit For

        ' Columns 0 to Plage1 hold the first hour range. Column Plage1 + 1 separates the ranges,
        ' and the second range runs from Plage1 + 2 to upTBHt.
        For k = 0 To Plage1                               'suivant axe des X par plage horaire tableau 1

            For j = 1 To NColHaut                         'suivant axe des Y nombre de tableaux colonnes 

                If optXYStyleDroit.Checked = True Then    'style droit x0bis y0bis 
                    ' x is always read from row 1 of the column. Zeroing TBHt(1, k).CooX therefore
                    ' moves x0bis to 0 for every later j and every later segment in that column.
                    x0bis = TBHt(1, k).CooX   'assure le retour au premier élément de la ligne en X car 
                    y0bis = TBHt(j, k).CooY   'il est possible que x0bis y0bis aient été déplacés(sfc du J. d'Eté)

                    ' In straight-style mode the tests run on a shifted copy of the point: x +
                    ' Dltx and y - Dlty. The stored table values are not moved.
                    x0bis = x0bis + CSng(Dltx)
                    y0bis = y0bis - CSng(Dlty)

                End If

                If optXYCentre.Checked = True Then        'style centre x0bis y0bis 
                    x0bis = TBHt(1, k).CooX
                    y0bis = TBHt(j, k).CooY
                End If

                ' The branches at this line and at the later xDécembre < DécembreX test are
                ' complementary, so exactly one of them runs for each point.
                If xDécembre >= DécembreX Then            'montée du style plus haut que le midi Juin

                    If x0bis <= X0 And x0bis >= X1 Then

                        If y0bis <= Y0 And y0bis >= Y1 Then

                            ' If Y0 = Y1 the Single division gives an infinity and Atan returns
                            ' ±π/2 without an exception. If both differences are 0 the result is
                            ' NaN, every comparison is False, and the point is kept.
                            angLim = Math.Atan((X0 - X1) / (Y0 - Y1))               'test à angles
                            AngPt = Math.Atan((X0 - x0bis) / (Y0 - y0bis))
                            ' A point whose direction from (X0, Y0) is steeper than the segment
                            ' lies beyond it and is dropped.
                            If AngPt > angLim Then
                                TBHt(j, k).CooY = 0
                                TBHt(j, k).HtY = "     --     "
                            End If

                        End If

                        ' This test does not depend on the angle test. Any point in the segment's
                        ' x span lying below Y0 is dropped, whichever segment is being processed.
                        If y0bis < Y0 Then                'pour point de Xcentre sur méridien en dessous limite
                            TBHt(j, k).CooY = 0
                            TBHt(j, k).HtY = "     --     "
                        End If

                        If y0bis < DécembreY Then         'pour point de Xcentre sur méridien en dessous fin Décembre)
                            TBHt(j, k).CooY = 0
                            TBHt(j, k).HtY = "     --     "
                        End If

                    End If

                    If x0bis < DécembreX Then
                        TBHt(1, k).CooX = 0
                        TBHt(j, k).CooY = 0
                        TBHt(j, k).HtY = "     --     "
                    End If

                    If x0bis > xDécembre Then                   'midi Juin
                        TBHt(1, k).CooX = 0
                        TBHt(j, k).CooY = 0
                        TBHt(j, k).HtY = "     --     "
                    End If

                End If

                If xDécembre < DécembreX Then

                    If x0bis >= X0 And x0bis <= X1 Then

                        If y0bis <= Y0 And y0bis >= Y1 Then

                            angLim = Math.Atan((X1 - X0) / (Y0 - Y1))               'test à angles
                            AngPt = Math.Atan((x0bis - X0) / (Y0 - y0bis))
                            If AngPt > angLim Then
                                TBHt(j, k).CooY = 0
                                TBHt(j, k).HtY = "     --     "
                            End If

                        End If

                        If y0bis > Y1 Then                'pour point de Xcentre sur méridien en dessous limite
                            TBHt(j, k).CooY = 0
                            TBHt(j, k).HtY = "     --     "
                        End If

                        If x0bis >= DécembreX Then         'pour point de Xcentre sur méridien à droite de DécembreX",Longitude limite hz Décembre
                            TBHt(j, k).CooY = 0
                            TBHt(j, k).HtY = "     --     "
                        End If

                    End If

                    If x0bis >= DécembreX Then
                        TBHt(j, k).CooY = 0
                        TBHt(j, k).HtY = "     --     "
                    End If

                End If

                ' test cercle midi et on efface le quadrillage hauteur
                If azG = azD Then
                        ' When azG equals azD the range is a single azimuth, so every point in the
                        ' first range is cleared.
                        TBHt(j, k).CooY = 0
                        TBHt(j, k).HtY = "     --     "
                    End If

            Next j

        Next k

    Next I

    ' Row 1 of the separator column gets "***" in place of "--", marking the gap between the two
    ' ranges.
    TBHt(1, Plage1 + 1).HtY = "   ***   " 'pour épure PopUp aire Jour d'Eté

' When both the June and December markers are 0, the whole first range is blanked, including Azi
' and HtX.
If xJuin = 0 And JuinX = 0 Then 'donc vérif si stylesimple Droite pour effacer table ci-dessous
    If xDécembre = 0 And DécembreX = 0 Then
        For k = 0 To Plage1           'suivant axe des Tex par colonne
            For j = 1 To NColHaut     'suivant axe des Y
                TBHt(j, k).Azi = "     --     "
                TBHt(j, k).HtX = "     --     "
                TBHt(j, k).CooY = 0
                TBHt(j, k).HtY = "     --     "
            Next j
        Next k
    End If
End If

'---------------------------------------------------------------
'filtre aire du Jour d'Hiver en deux parties via 2 segments
'---------------------------------------------------------------
If upTG2 = 0 Then GoTo filtreIn


'---------------------------------------------------------------
'partie courbure hyperbole branche Gauche droite
'---------------------------------------------------------------

        For I = upTG2 - 1 To 0 Step -1              'tableau d'éléments du trajet du style

        X0 = TG2(I + 1).X
        Y0 = TG2(I + 1).Y

' Only one trailing (0,0) point is skipped, by stepping the loop variable back by one. The same
' pattern is repeated for TA2 further down.
If X0 = 0 And Y0 = 0 Then
    I = I - 1
        X0 = TG2(I + 1).X
        Y0 = TG2(I + 1).Y
End If

            X1 = TG2(I).X
            Y1 = TG2(I).Y

            For k = Plage1 + 2 To upTBHt                        'suivant axe des X par plage horaire tableau 1
                For j = 1 To NColHaut

                    ' FlagCourbeInverse still holds the value it had on entry here. It is reset
                    ' only after this block.
                    If FlagCourbeInverse = False Then

                        If optXYStyleDroit.Checked = True Then    'style droit x0bis y0bis 
                            x0bis = TBHt(1, k).CooX   'assure le retour au premier élément de la ligne en X car 
                            y0bis = TBHt(j, k).CooY   'il est possible que x0bis y0bis aient été déplacés(sfc du J. d'Eté)

                            x0bis = x0bis + CSng(Dltx)
                            y0bis = y0bis - CSng(Dlty)

                        End If

                        If optXYCentre.Checked = True Then        'style centre x0bis y0bis 
                            x0bis = TBHt(1, k).CooX
                            y0bis = TBHt(j, k).CooY
                        End If

                        If y0bis <= Y0 And y0bis >= Y1 Then

                                If x0bis >= X0 Then
                                ' The angles here are measured against the x axis (dy over dx),
                                ' the reverse of the first-range tests. A point is dropped when
                                ' its angle is smaller.
                                angLim = Math.Atan((Y0 - Y1) / (X1 - X0))
                                    AngPt = Math.Atan((Y0 - y0bis) / (x0bis - X0))
                                    If AngPt < angLim Then
                                        TBHt(j, k).CooY = 0
                                        TBHt(j, k).HtY = "     --     "
                                    End If
                                End If
                            End If

                        ' Anything both right of Juin2X and above Juin2Y is dropped, whatever
                        ' segment is being processed.
                        If x0bis > Juin2X And y0bis > Juin2Y Then   'effacement
                                TBHt(j, k).CooY = 0
                            TBHt(j, k).HtY = "     --     "
                        End If

                    End If

                Next j
            Next k

        Next I

filtreIn:

    ' The flag is reset before the scan, so only the current TA2 path decides between the inverted
    ' and the normal right-branch pass.
    FlagCourbeInverse = False
'--------------------------------------------------------------------------------------
'filtre pour branche Droite aire Jour d'Hiver -  cas du Hsol inférieur à la Haut. Gnom
'o phi- delta  < 0
'cas de la branche cette branche de courbe monte car il n'y a pas d'effet d'ombre Gnomon
'--------------------------------------------------------------------------------------
    For I = upTA2 - 1 To 0 Step -1                            'tableau d'éléments du trajet du style

        X0 = TA2(I + 1).X
        Y0 = TA2(I + 1).Y

If X0 = 0 And Y0 = 0 Then
    I = I - 1
        X0 = TA2(I + 1).X
        Y0 = TA2(I + 1).Y
End If

        X1 = TA2(I).X
        Y1 = TA2(I).Y
                    ' Scanning from the end, the first segment whose y rises marks the inversion.
                    ' Its x becomes the split abscissa, and the scan stops there.
                    If Y1 > Y0 Then
            InversionETEx = TA2(I).X
            FlagCourbeInverse = True
            GoTo nextbraDextre
            End If
        Next I
nextbraDextre:

'------------------------------------------
'Test flag
'------------------------------------------
If FlagCourbeInverse = True Then GoTo testbranchedroiteInversee

    ' The normal pass is also guarded by FlagCourbeInverse = False, so exactly one of the two
    ' right-branch passes runs.
    GoTo nextbrancheDroitenormale

testbranchedroiteInversee:
'--------------------------------------------------------------------
' branche cubique Droite aire Jour d'Hiver - cas du Hsol inférieur à
' la hauteur du Gnomon: courbe montante car Hsol<HGnom
'--------------------------------------------------------------------

For I = upTA2 - 1 To 0 Step -1

        X0 = TA2(I + 1).X
        Y0 = TA2(I + 1).Y

If X0 = 0 And Y0 = 0 Then
    I = I - 1
        X0 = TA2(I + 1).X
        Y0 = TA2(I + 1).Y
End If

X1 = TA2(I).X
Y1 = TA2(I).Y

                   For k = upTBHt To Plage1 + 2 Step -1
                        For j = 1 To NColHaut

                            If optXYStyleDroit.Checked = True Then    'style droit x0bis y0bis 
                                x0bis = TBHt(1, k).CooX   'assure le retour au premier élément de la ligne en X car 
                                y0bis = TBHt(j, k).CooY   'il est possible que x0bis y0bis aient été déplacés(sfc du J. d'Eté)

                                x0bis = x0bis + CSng(Dltx)
                                y0bis = y0bis - CSng(Dlty)

                            End If

                            If optXYCentre.Checked = True Then        'style centre x0bis y0bis 
                                x0bis = TBHt(1, k).CooX
                                y0bis = TBHt(j, k).CooY
                            End If


                            ' Descending segments act only on points at or right of InversionETEx.
                            ' Ascending segments act only on points at or left of it.
                            If Y0 >= Y1 Then

                                If x0bis >= InversionETEx Then       'supprime zone hors limite abscisse aire J. d'Eté
                                          
                                    If y0bis <= Y0 And y0bis >= Y1 Then

                                        If X0 < X1 Then                             ' x0bis entre X0 X1
                                            If x0bis <= X1 Then
                                                angLim = Math.Atan((X1 - X0) / (Y0 - Y1))
                                                AngPt = Math.Atan((x0bis - X0) / (Y0 - y0bis))
                                                If AngPt < angLim Then
                                                    TBHt(j, k).CooY = 0
                                                    TBHt(j, k).HtY = "     --     "
                                                End If
                                            End If
                                        End If

                                        If X0 >= X1 Then                             ' x0bis entre X0 X1
                                            If x0bis <= X0 Then
                                                angLim = Math.Atan((X0 - X1) / (Y0 - Y1))
                                                AngPt = Math.Atan((X0 - x0bis) / (Y0 - y0bis))
                                                If AngPt > angLim Then
                                                    TBHt(j, k).CooY = 0
                                                    TBHt(j, k).HtY = "     --     "
                                                End If
                                            End If
                                        End If

                                    End If

                                    ' Same 22-XII limit as in the normal pass: left of Décembre2X
                                    ' and above Décembre2Y is outside.
                                    If x0bis <= Décembre2X And y0bis > Décembre2Y Then 'supprime zone hors limits 22-XII
                                        TBHt(j, k).CooY = 0
                                        TBHt(j, k).HtY = "     --     "
                                    End If

                                End If

                            End If

                            If Y0 < Y1 Then

                                If x0bis <= InversionETEx Then

                                    If y0bis >= Y0 And y0bis < Y1 Then

                                        If X0 >= X1 Then                                         ' x0bis entre X0 X1
                                            If x0bis >= X1 Then
                                                angLim = Math.Atan((Y1 - Y0) / (X0 - X1))
                                                AngPt = Math.Atan((y0bis - Y0) / (X0 - x0bis))
                                                If AngPt < angLim Then
                                                    TBHt(j, k).CooY = 0
                                                    TBHt(j, k).HtY = "     --     "
                                                End If
                                            End If
                                        End If

                                        If X0 < X1 Then                             ' x0bis entre X0 X1
                                            If x0bis >= X0 Then
                                                angLim = Math.Atan((X1 - X0) / (Y1 - Y0))
                                                AngPt = Math.Atan((x0bis - X0) / (y0bis - Y0))
                                                If AngPt < angLim Then
                                                    TBHt(j, k).CooY = 0
                                                    TBHt(j, k).HtY = "     --     "
                                                End If
                                            End If
                                        End If

                                    End If

                                    ' Left of the split, anything above yDécembre2 is dropped even
                                    ' when no segment covers it.
                                    If y0bis > yDécembre2 Then 'supprime zone hors limite ordonnée 22-XII
                                        TBHt(j, k).CooY = 0
                                        TBHt(j, k).HtY = "     --     "
                                    End If

                                End If
                            End If

                        Next j
                    Next k

Next I

'-----------------------------------
'traitement branche DROITE NORMALE Hauteur > Hgnom
'-----------------------------------
nextbrancheDroitenormale:

    If FlagCourbeInverse = False Then

        For I = upTA2 - 1 To 0 Step -1                            'tableau d'éléments du trajet du style

            X0 = TA2(I + 1).X
            Y0 = TA2(I + 1).Y

            If X0 = 0 And Y0 = 0 Then
                I = I - 1
                X0 = TA2(I + 1).X
                Y0 = TA2(I + 1).Y
            End If

                    X1 = TA2(I).X
                    Y1 = TA2(I).Y

            For k = upTBHt To Plage1 + 2 Step -1                             'tableau d'élements du trajet du style

                For j = 1 To NColHaut                         'suivant axe des Y nbr de tableaux colonnes 


                    If optXYStyleDroit.Checked = True Then    'style droit x0bis y0bis 
                        x0bis = TBHt(1, k).CooX   'assure le retour au premier élément de la ligne en X car 
                        y0bis = TBHt(j, k).CooY   'il est possible que x0bis y0bis aient été déplacés(sfc du J. d'Eté)

                        x0bis = x0bis + CSng(Dltx)
                        y0bis = y0bis - CSng(Dlty)

                    End If

                    If optXYCentre.Checked = True Then        'style centre x0bis y0bis 
                        x0bis = TBHt(1, k).CooX
                        y0bis = TBHt(j, k).CooY
                    End If

                    If y0bis <= Y0 And y0bis >= Y1 Then                         ' y0bis entre Y0 Y1
                        If X0 < X1 Then                                         ' x0bis entre X0 X1
                            If x0bis <= X1 Then
                                angLim = Math.Atan((X1 - X0) / (Y0 - Y1))
                                AngPt = Math.Atan((x0bis - X0) / (Y0 - y0bis))
                                If AngPt < angLim Then
                                    TBHt(j, k).CooY = 0
                                    TBHt(j, k).HtY = "     --     "
                                End If
                            End If
                        End If

                        If X0 >= X1 Then       ' x0bis entre X0 X1
                            If x0bis <= X0 Then
                                angLim = Math.Atan((X0 - X1) / (Y0 - Y1))
                                AngPt = Math.Atan((X0 - x0bis) / (Y0 - y0bis))
                                If AngPt > angLim Then
                                    TBHt(j, k).CooY = 0
                                    TBHt(j, k).HtY = "     --     "
                                End If
                            End If
                        End If

                    End If

                    If x0bis <= Décembre2X And y0bis > Décembre2Y Then
                        TBHt(j, k).CooY = 0
                        TBHt(j, k).HtY = "     --     "
                    End If
'------------------------------------------
'effacement pour courbe sfc d'mID-Hiver < limite sfc débutante D-Hiver
'------------------------------------------
                    If x0bis < xDécembre2 And y0bis < yDécembre2 Then
                        TBHt(j, k).CooY = 0
                        TBHt(j, k).HtY = "     --     "
                    End If

                    ' Every point below yDécembre2 is dropped whatever its x, which covers the
                    ' combined test just above as well.
                    If y0bis < yDécembre2 Then
                        TBHt(j, k).CooY = 0
                        TBHt(j, k).HtY = "     --     "
                    End If

                Next j
            Next k

        Next I

    End If

'--------------------------------------------------------------------------------
'test fin de traitement si une vallée haut dans les parties CA12-15
'--------------------------------------------------------------------------------


nextstyledroit:
' For a row whose column 0 is kept, the column just before the first cleared one among columns 1
' to 3 has its label blanked. Only HtY changes and CooY stays. Drawing tests HtY alone, so that
' point is not drawn.
For j = 1 To NColHaut
    For k = 0 To 2
        If TBHt(j, 0).CooY <> 0 And TBHt(j, k + 1).HtY = "     --     " Then
            TBHt(j, k).HtY = "     --     "
            Exit For
        End If
    Next k
Next j

' A kept point with a cleared neighbour on each side (k and k+2) is cleared too. Only the first
' such point in each row is handled, because of Exit For. k stops at upTBHt - 2 so that k + 2
' stays in range.
For j = 1 To NColHaut
        For k = 0 To upTBHt - 2
            If TBHt(j, k).HtY = "     --     " And TBHt(j, k + 1).CooY <> 0 Then
                If TBHt(j, k + 2).HtY = "     --     " Then
                TBHt(j, k + 1).CooY = 0
            TBHt(j, k + 1).HtY = "     --     "
            Exit For
                End If
            End If

        Next k
    Next j

'---------------------------------------------------
'supprime les abscisses et orddonées dépassant Projection Erreur Rossum
'---------------------------------------------------

    For k = 0 To upTBHt    'suivant axe des Y
        For j = 1 To NColHaut    'suivant axe des X nbr tableaux
            ' This pass covers every column, the separator column included.
            If optXYStyleDroit.Checked = True Then    'style droit x0bis y0bis 
                x0bis = TBHt(1, k).CooX   'assure le retour au premier élément de la ligne en X car 
                y0bis = TBHt(j, k).CooY   'il est possible que x0bis y0bis aient été déplacés(sfc du J. d'Eté)

                x0bis = x0bis + CSng(Dltx)
                y0bis = y0bis - CSng(Dlty)

            End If

            If optXYCentre.Checked = True Then        'style centre x0bis y0bis 
                x0bis = TBHt(1, k).CooX
                y0bis = TBHt(j, k).CooY
            End If

            ' Distance from the origin of the tested point. For example, x0bis = 30 and y0bis = 40
            ' give Dst = 50, which is cleared when LimRDec is below 50.
            Dst = Math.Sqrt(Math.Abs(x0bis ^ 2) + Math.Abs(y0bis ^ 2))

            If Dst > LimRDec Then
                TBHt(j, k).CooY = 0
                TBHt(j, k).HtY = "     --     "
            End If
        Next j
    Next k
nextsup_10:

End Sub

''' <summary>
''' Builds the DHaut marker table from the filtered grid and moves the titles into place. Its result
''' depends on the HtY markers and FlagCourbeInverse left by the filter.
''' </summary>
Private Sub SUDsoir_2Plages_HAUTEURdessin_cas10()
Dim uTCx2 As Single
Dim uTCx4 As Single
Dim uTCx5 As Single

Dim I As Integer
Dim j As Integer
Dim k As Integer
Dim TailleTexteHt As Integer
Dim WW As Single

Dim Lat As Double
' JP_RDD is 180/π, so Lat is the absolute latitude in degrees.
Lat = Math.Abs(Latitude) * JP_RDD

uTCx2 = uTCx * 2
uTCx4 = uTCx * 4
uTCx5 = uTCx * 5

upDHaut = upTBHt
' ReDim without Preserve resets every entry to 0, so cleared points leave no marker.
ReDim DHaut(NColHaut, upDHaut)

    ' k counts DHaut columns across both ranges and is not reset between them. The first range
    ' fills 1 to Plage1 + 1, and the second continues from Plage1 + 2.
    k = 1
    flag2plages = True

    If optXYStyleDroit.Checked = True Then
        For I = 0 To Plage1                         'suivant axe des Tex par colonne
            For j = 1 To NColHaut                   'suivant axe des Y nbr tableaux
                If TBHt(j, I).HtY <> "     --     " Then
                    DHaut(j, k).R = uTCx2
                    ' The marker position is offset by half its size from the grid point. R, X and
                    ' Y are always set together.
                    DHaut(j, k).X = TBHt(1, I).CooX - uTCx2 / 2
                    DHaut(j, k).Y = TBHt(j, I).CooY + uTCx2 / 2

                    ' For whole values of Aa, a fraction of 0.5 means a multiple of 5 that is not
                    ' a multiple of 10, and it gets size 4. A fraction of 0 means a multiple of
                    ' 10, and it gets size 5. For example Aa = 35 gives 3.5 - 3 = 0.5, so uTCx4.
                    ' Any other value keeps uTCx2.
                    If TBHt(1, I).Aa / 10 - Fix(TBHt(1, I).Aa / 10) = 0.5 Then
                        DHaut(j, k).R = uTCx4
                        DHaut(j, k).X = TBHt(1, I).CooX - uTCx4 / 2
                        DHaut(j, k).Y = TBHt(j, I).CooY + uTCx4 / 2
                    End If

                    If TBHt(1, I).Aa / 10 - Fix(TBHt(1, I).Aa / 10) = 0 Then
                        DHaut(j, k).R = uTCx5
                        DHaut(j, k).X = TBHt(1, I).CooX - uTCx5 / 2
                        DHaut(j, k).Y = TBHt(j, I).CooY + uTCx5 / 2
                    End If

                    ' A column lying exactly on xCe gets no marker.
                    If TBHt(1, I).CooX = xCe Then
                        DHaut(j, k).R = 0
                        DHaut(j, k).X = 0
                        DHaut(j, k).Y = 0
                    End If

                End If
            Next j
            
            k = k + 1     'pour matrice Dhaut
        Next I
    End If

    If optXYCentre.Checked = True Then
        For I = 0 To Plage1                     'suivant axe des Tex par colonne
            For j = 1 To NColHaut               'suivant axe des Y nbr tableaux
                If TBHt(j, I).HtY <> "     --     " Then
                    DHaut(j, k).R = uTCx2
                    DHaut(j, k).X = TBHt(1, I).CooX - uTCx2 / 2
                    DHaut(j, k).Y = TBHt(j, I).CooY + uTCx2 / 2

                    If TBHt(1, I).Aa / 10 - Fix(TBHt(1, I).Aa / 10) = 0.5 Then
                        DHaut(j, k).R = uTCx4
                        DHaut(j, k).X = TBHt(1, I).CooX - uTCx4 / 2
                        DHaut(j, k).Y = TBHt(j, I).CooY + uTCx4 / 2
                    End If

                    If TBHt(1, I).Aa / 10 - Fix(TBHt(1, I).Aa / 10) = 0 Then
                        DHaut(j, k).R = uTCx5
                        DHaut(j, k).X = TBHt(1, I).CooX - uTCx5 / 2
                        DHaut(j, k).Y = TBHt(j, I).CooY + uTCx5 / 2
                    End If

                    If TBHt(1, I).CooX = xCe Then
                        DHaut(j, k).R = 0
                        DHaut(j, k).X = 0
                        DHaut(j, k).Y = 0
                    End If

                    ' In centre mode a column on xSd is skipped as well.
                    If TBHt(1, I).CooX = xSd Then
                        DHaut(j, k).R = 0
                        DHaut(j, k).X = 0
                        DHaut(j, k).Y = 0
                    End If
                End If
            Next j

            k = k + 1     'pour matrice Dhaut
        Next I
    End If

'---------------------------------------------
'traitement des titres
'---------------------------------------------
For I = 1 To upTiDHaut

    TailleTexteHt = Len(TiDHaut(3, I).Titre)
    WW = TailleTexteHt

    ' WW / 2 * 2 * uTCx equals WW * uTCx. A 10-character title therefore moves 10 * uTCx left
    ' here, and 5 * uTCx below 23°. Each call adds to the stored position, so repeated calls shift
    ' the titles again.
    If Lat >= 23 Then
        TiDHaut(3, I).X = TiDHaut(3, I).X - WW / 2 * 2 * uTCx 'calcule des coordonnées abscisse en caractères
        TiDHaut(3, I).Y = TiDHaut(3, I).Y + 14 * (uTCx + uTCy) / 2
    End If

    If Lat < 23 Then
        TiDHaut(3, I).X = TiDHaut(3, I).X - WW / 2 * 1 * uTCx 'calcule des coordonnées abscisse en caractères
        TiDHaut(3, I).Y = TiDHaut(3, I).Y + 16 * (uTCx + uTCy) / 2
    End If
Next I

'----------------------------------------------------------
'dessin horizontales filtrées branche d'hiver ou d'été suivant l'hémisphère
'----------------------------------------------------------

If optXYStyleDroit.Checked = True Then
        ' Drawing of the second range starts at Plage1 + 2 and stops at upTBHt - 1. Column upTBHt
        ' gets no marker.
        For I = Plage1 + 2 To upTBHt - 1
            For j = 1 To NColHaut
                If TBHt(j, I).HtY <> "     --     " Then
                DHaut(j, k).R = uTCx2
                DHaut(j, k).X = TBHt(1, I).CooX - uTCx2 / 2
                DHaut(j, k).Y = TBHt(j, I).CooY + uTCx2 / 2

                    If TBHt(1, I).Aa / 10 - Fix(TBHt(1, I).Aa / 10) = 0.5 Then
                    DHaut(j, k).R = uTCx4
                    DHaut(j, k).X = TBHt(1, I).CooX - uTCx4 / 2
                    DHaut(j, k).Y = TBHt(j, I).CooY + uTCx4 / 2
                    End If

                    If TBHt(1, I).Aa / 10 - Fix(TBHt(1, I).Aa / 10) = 0 Then
                    DHaut(j, k).R = uTCx5
                    DHaut(j, k).X = TBHt(1, I).CooX - uTCx5 / 2
                    DHaut(j, k).Y = TBHt(j, I).CooY + uTCx5 / 2
                    End If

                    If TBHt(1, I).CooX = xCe Then
                        DHaut(j, k).R = 0
                        DHaut(j, k).X = 0
                        DHaut(j, k).Y = 0
                    End If

                End If

            Next j
            k = k + 1
        Next I

    End If

If optXYCentre.Checked = True Then

    For I = Plage1 + 2 To upTBHt - 1
        For j = 1 To NColHaut
            If TBHt(j, I).HtY <> "     --     " Then
                DHaut(j, k).R = uTCx2
                DHaut(j, k).X = TBHt(1, I).CooX - uTCx2 / 2
                DHaut(j, k).Y = TBHt(j, I).CooY + uTCx2 / 2

                If TBHt(1, I).Aa / 10 - Fix(TBHt(1, I).Aa / 10) = 0.5 Then
                    DHaut(j, k).R = uTCx4
                    DHaut(j, k).X = TBHt(1, I).CooX - uTCx4 / 2
                    DHaut(j, k).Y = TBHt(j, I).CooY + uTCx4 / 2
                End If

                If TBHt(1, I).Aa / 10 - Fix(TBHt(1, I).Aa / 10) = 0 Then
                    DHaut(j, k).R = uTCx5
                    DHaut(j, k).X = TBHt(1, I).CooX - uTCx5 / 2
                    DHaut(j, k).Y = TBHt(j, I).CooY + uTCx5 / 2
                End If

                If TBHt(1, I).CooX = xCe Then
                    DHaut(j, k).R = 0
                    DHaut(j, k).X = 0
                    DHaut(j, k).Y = 0
                End If
                If TBHt(1, I).CooX = xSd Then
                    DHaut(j, k).R = 0
                    DHaut(j, k).X = 0
                    DHaut(j, k).Y = 0
                End If
            End If
        Next j
        k = k + 1
    Next I

End If

If FlagCourbeInverse = False Then
'---------------------------------------------
'traitement du titre au JUIN d'Eté
'---------------------------------------------
For I = 1 To upTiDHaut
    TailleTexteHt = Len(TiDHaut(1, I).Titre)
    WW = TailleTexteHt
    ' WW / 2 * 9 * uTCx is 4.5 * WW * uTCx. For example, a 10-character title moves 45 * uTCx.
    TiDHaut(1, I).X = TiDHaut(1, I).X - WW / 2 * 9 * uTCx  'calcule des coordonnées abscisse en caractères
    TiDHaut(1, I).Y = TiDHaut(1, I).Y + 12 * (uTCx + uTCy) / 2
Next I

End If

' The hour legend titles in row 2 are moved only when the curve is inverted.
If FlagCourbeInverse = True Then
'---------------------------------------------
'traitement du titre au JUIN d'Eté
'---------------------------------------------
For I = 1 To upTiDHaut
    TailleTexteHt = Len(TiDHaut(1, I).Titre)
    WW = TailleTexteHt
    TiDHaut(1, I).X = TiDHaut(1, I).X - WW / 2 * 9 * uTCx  'calcule des coordonnées abscisse en caractères
    TiDHaut(1, I).Y = TiDHaut(1, I).Y + 14 * (uTCx + uTCy) / 2
Next I

'----------------------------------------------------------
'traitement des titres pour légende des heures
'----------------------------------------------------------
For I = 1 To upTiDHaut
    TailleTexteHt = Len(TiDHaut(2, I).Titre)
    WW = TailleTexteHt
    TiDHaut(2, I).X = TiDHaut(2, I).X - WW / 2 * 8 * uTCx  'calcule des coordonnées abscisse en caractères
    TiDHaut(2, I).Y = TiDHaut(2, I).Y + 16 * (uTCx + uTCy) / 2
Next I
End If

End Sub

''' <summary>
''' Checks that the style fits on the table, then works out the two azimuth ranges, shows them and
''' draws the azimuths. If the style does not fit, the form closes and nothing else runs.
''' </summary>
Private Sub SUDaustral_2Plages_LimitesAziHt_cas11()

    flagAzi_HT_Calculfait = False

'----------------------------------------------------------------
'calcul des limites des différents graphes
'----------------------------------------------------------------
'test distance au bord gauche encore jouable par rapport à la longueur S,SDbG=< LinW - S/2
If SDbG + St / 2 > LargeurTable Then

    Tx1 = "La distance au bord gauche de la table est trop grande." & vbCrLf & vbCrLf
    Tx1 = Tx1 & "Afficher l'épure:" & vbCrLf
    Tx1 = Tx1 & "<Dessiner la table>" & vbCrLf
    Tx1 = Tx1 & "<Modifier les paramètres de la table>" & vbCrLf & vbCrLf
    Tx1 = Tx1 & "Diminuer la distance au bord gauche ou diminuer" & vbCrLf
    Tx1 = Tx1 & "la longueur du style et relancer le calcul." & vbCrLf

    MsgBox(Tx1, MsgBoxStyle.Critical, "Revoir la position ou la longueur du style.")
    ' After Close the GoTo skips every calculation and the azimuth call.
    Close()
GoTo exitSub

End If

' la prise d'effet du flag=true est en fin de sub
If flagCentreFait = True Then
    ' On later calls DistBG is rebuilt from TempoBG, so Dltx is added only once. Once
    ' flagCentreFait is set, this runs whichever option is checked.
    DistBG = TempoBG + Dltx        'reset de DistBG donc à faire avant Calcul des limites
End If

If flagCentreFait = False Then
    If optXYCentre.Checked = True Then
        TempoBG = DistBG
        DistBG = DistBG + Dltx
        flagCentreFait = True
    End If
End If

'angle de déclimetre horizontal au sol pour azimuts caractéristiques

Dim AngDéclimètre2 As Double

' RécupDécli is in radians; AngDéclimètre2 is the same angle in degrees.
AngDéclimètre2 = RécupDécli * JP_RDD 'en degrés

angleDécli = RécupDécli         'en rad

Phi = Math.Abs(RécupLat)             'rad latitude positive dan l'hémisphère Sud,valeur absolue de la latitude

' The factor equals π/200, so 100 gives π/2.
DécliSol = JP_JUIN * JP_GR                 'radians Déclimètre au sol

'---------------------------------------------------------------------
'azimuth au SOL des soleils couchants DEBUT et FIN de Jour d'ETE
'formule du cours tome 2 page 79 ref XVI
'---------------------------------------------------------------------
Angle = Math.Asin(Math.Sin(Phi + DécliSol) - (Math.Cos(Phi + DécliSol) * Math.Tan(Phi)))   'angle y0=flèche planté SMG de L'ombre (référence x0=hauteur du style)
' Math.Asin returns NaN when its argument is outside -1 to 1, and the NaN passes on into Angle.
Angle = Angle * JP_RDD + 1           '+1degré pour l'angle azimut picot d'ombre       
Angle = 90 + Angle          'passage à l'azimuth

'---------------------------------------------------------------------
'calcul double branche Hyperbole
'---------------------------------------------------------------------


'calcul des distances pour Limites Azimuth
Limites_AzimuthHyperbole2_aust:

azGbis = Math.Round(Angle)


'-------------------------------------------------------------------
'premiers calculs olis avec distances gauche/droite inverses

DistBD = LargeurTable - DistBG 'distance bord droit de la table jusqu'à la projection du Gnomon

' The 0.01 margin keeps the limit just inside each table edge.
DstGauche = DistBG - 0.01
DstDroite = DistBD - 0.01

Dim X09 As Double
Dim X10 As Double

' Positions are taken relative to xSd and widened by 0.01. The next lines clamp them to the table.
X09 = (XminPlage - 0.01) - xSd
X10 = (XmaxPlage + 0.01) - xSd

    If X09 < (-DstGauche) Then X09 = -DstGauche 'limite la distance en dehors de la table
    If X10 > DstDroite Then X10 = DstDroite

    ' The bound is the angle seen from distance Sd. For example, X09 = -Sd gives -45°.
    aG = Math.Atan(X09 / Sd) * JP_RDD    'borne gauche
    aD = Math.Atan(X10 / Sd) * JP_RDD    'borne droite

'Angles Azimut

azG = AngDéclimètre2 + aG    'bornes gauche droite
azD = AngDéclimètre2 + aD

' Math.Round rounds halves to even by default, so 44.5 gives 44 and 45.5 gives 46.
azG = Math.Round(azG)      'on arrondit
azD = Math.Round(azD)

'----------------------------------------------------------------
'pour affichage
'----------------------------------------------------------------

Tx1 = CStr(azG)
Tx2 = CStr(azD)

Tx3 = "°Est"
' "°Sud" is used only when azD is exactly 180.
If azD = 180 Then Tx3 = "°Sud"

'azimuth sur 360 digitale/declimetre du 30/09/2023
'bornes gauche et droite de l'hyperbole et astuce du 360 pour avoir un azimuth positif pour lectue par déclimètre

Dim X13 As Double
Dim X14 As Double

X13 = (XminPlage2 - 0.01) - xSd
X14 = (XmaxPlage2 + 0.01) - xSd

    If X13 < (-DstGauche) Then X13 = -DstGauche 'limite la distance en dehors de la table
    If X14 > DstDroite Then X14 = DstDroite

    aG2 = Math.Atan(X13 / Sd) * JP_RDD    'borne gauche
    aD2 = Math.Atan(X14 / Sd) * JP_RDD    'borne droite

' For the west range the azimuth is taken from 360. For example, a declination of 10° and aG2 =
' 30° give 320.
azG2 = 360 - (AngDéclimètre2 + aG2)      'borne gauche
azD2 = 360 - (AngDéclimètre2 + aD2)      'borne droite

azG2 = Math.Round(azG2)
azD2 = Math.Round(azD2)


    ' The text shows Tx5 (from azG2) before Tx4 (from azD2).
    Tx4 = CStr(azD2)
    Tx5 = CStr(azG2)
    
'affichage azimuth Est Ouest à compléter par les angles de décli inverses 360 O vers E suivant les limites graphiques Décli/Style

    txtLimitAzi.Text = "De " + Tx1 + "°Est" & " à " & Tx2 & Tx3 & "  <et>  " & Tx5 & "°Ouest" & " à " & Tx4 & "°Ouest"

    ' When azD passes 180, the first range is shown as ending at 180°Sud.
    If azD > 180 Then txtLimitAzi.Text = "De " + Tx1 + "°Est à 180°Sud" & "  <et>  " & Tx5 & "°Ouest à " & Tx4 & "°Ouest"

' Reached only when the table check passed.
SUDaustral_2Plages_AZIMUTH_cas11()

exitSub:

End Sub

End Class
