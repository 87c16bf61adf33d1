Option Strict Off
Option Explicit On

Imports RenbeFen.Module1
Imports RenbeFen.Module2

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    '************************************DECLARATIONS GENERALES**************************************************

    Private Sub SUDsoir_AZIMUTH_cas8()
        'trace des autres courbes sur l'horizon
        'en recherche du Nord (cas 8)

        LimiteHt = HauteurTable - DistBH
        'on cherche les courbes déclinantes limites en haut de la représentation 
        'à partir de DistBH la distance du bord haut du mur, hauteur dont l'image est sur le plafond

        Dim i As Integer, j As Integer, IncrW As Integer = 3
        Dim X As Double, Ya As Double 'définit X, Y de travail

        'on créé le tableau source et on remplit le tableau TBAzi
        'on calcule pour le Nord avec les defini ci-dessous avec + pour l'est et - pour l'ouest
        nD = CInt(Math.Round(azD / 10) * 10) : NColAzi = CInt((azG - azD) / 10) + 1 : upTBAzi = LHtMax + 4  'donne le nbr de ligne limite pour le tableau 
        ' Columns are fixed at 19, so NColAzi must stay at 19 or less. Column 0 is never filled by
        ' the loops here. Rows 1 to 4 of each column also hold the label, the X text, Coté and the
        ' numeric X.
        ReDim TBAzi(19, upTBAzi) : ReDim TDAzi(19, 1) : Angle = nD

        Dim azLieu As String, azLieuCourt As String 'définit normalement dans cette routine

        For j = 1 To NColAzi
            TBAzi(j, 1).Aa = Angle
            azLieu = "° Ouest" : azLieuCourt = "°O."
            TBAzi(j, 1).Azi = CStr(Angle) & azLieu
            TDAzi(j, 1).Titre = CStr(Angle) & azLieuCourt
            ' Angles of 180 and above are labelled as 360 - Angle: 200 gives "160° Est" and 180
            ' gives "180° Sud".
            If Angle = 180 Then azLieu = "° Sud" : azLieuCourt = "°S." : TBAzi(j, 1).Azi = CStr(360 - Angle) & azLieu : TDAzi(j, 1).Titre = CStr(360 - Angle) & azLieuCourt
            If Angle > 180 Then azLieu = "° Est" : azLieuCourt = "°E." : TBAzi(j, 1).Azi = CStr(360 - Angle) & azLieu : TDAzi(j, 1).Titre = CStr(360 - Angle) & azLieuCourt

            'on fait toutes les colonnes pour les 2 parties
            If optXYCentre.Checked Then X = X + Dltx
            TBAzi(j, 4).CooX = CSng(X)
            TBAzi(j, 2).AziX = "x= " & Format(X, "#0.0000")
            ' Angle is in degrees and angleDécli is added after conversion, so angleDécli is in
            ' radians. With Angle plus déclinaison at 45° and Sd = 10, X = -10 and Coté ≈ 14.142,
            ' the length along that azimuth line used for every Y below.
            X = -(Math.Tan(((Angle * (Math.PI / 180)) + angleDécli)) * Sd)
            TBAzi(j, 3).Coté = Sd / Math.Cos(((Angle * (Math.PI / 180)) + angleDécli))

            If optXYCentre.Checked Then X = X + Dltx
            TBAzi(j, 4).CooX = CSng(X)
            TBAzi(j, 2).AziX = "x= " & Format(X, "#0.0000")

            ' A column whose X falls outside the wall edges gets an empty label and Coté = 0, so
            ' every Y later computed from it starts at 0. In centre mode the edges are shifted by
            ' Dltx, and a point exactly on an edge also counts as outside.
            If optXYStyleDroit.Checked Then If TBAzi(j, 4).CooX > CSng(DistBD) Or TBAzi(j, 4).CooX < CSng(-DistBG) Then TBAzi(j, 1).Azi = vbNullString : TDAzi(j, 1).Titre = vbNullString : TBAzi(j, 3).Coté = 0 : TBAzi(j, 4).CooX = 0 : TBAzi(j, 2).AziX = "     --     "
            If optXYCentre.Checked Then If TBAzi(j, 4).CooX >= CSng(DistBD + Dltx) Or TBAzi(j, 4).CooX <= CSng(-DistBG + Dltx) Then TBAzi(j, 1).Azi = vbNullString : TDAzi(j, 1).Titre = vbNullString : TBAzi(j, 3).Coté = 0 : TBAzi(j, 4).CooX = 0 : TBAzi(j, 2).AziX = "     --     "

            Angle = Angle + 10
        Next j

        'pour chaque abscisse, définit l'ordonnée
        For i = 1 To upTBAzi - 3
            Lim = 0
            TBAzi(1, i).Aa = i
            For j = 1 To NColAzi  ' il n'existe pas encore une colonne 2
                ' Row IncrW holds the sun altitude IncrW - 3 degrees, so row 3 is the horizon. Y =
                ' -Coté × tan(altitude): with Coté = 14.142 at row 13 (10°), Y ≈ -14.142 × 0.1763
                ' ≈ -2.494.
                Ya = TBAzi(j, 3).Coté * -Math.Tan((IncrW - 3) * (Math.PI / 180))
                If optXYCentre.Checked Then Ya = Ya - Dlty
                TBAzi(j, IncrW).CooY = CSng(Ya)
                TBAzi(j, IncrW).AziY = Format(Ya, "#0.0000")
                If TBAzi(j, 1).Azi = vbNullString Then TBAzi(j, IncrW).AziY = "     --     "
                ' Style mode tests Ya - Dlty and centre mode tests Ya, which already includes
                ' -Dlty, so both compare the same shifted Y with YminPlage.
                If optXYStyleDroit.Checked And Ya - Dlty < YminPlage Then Ya = 0 : TBAzi(j, IncrW).CooY = 0 : TBAzi(j, IncrW).AziY = "     --     "
                If optXYCentre.Checked And Ya < YminPlage Then Ya = 0 : TBAzi(j, IncrW).CooY = 0 : TBAzi(j, IncrW).AziY = "     --     "
                If Ya < -LimiteHt Then Ya = 0 : TBAzi(j, IncrW).CooY = 0 : TBAzi(j, IncrW).AziY = "     --     "
                Lim = Lim + Ya
            Next j
            ' The first rows can never end the table. At row 3 the altitude is 0°, so tan is 0 and
            ' every Y there is 0 (or -Dlty), which would make Lim 0 at once. From i = 5 on, a row
            ' whose kept Y values add up to 0 ends the table at that row, with upTBAzi = i + 2.
            If i > 4 Then
                If Lim = 0 Then
                    upTBAzi = i + 2
                    ReDim Preserve TBAzi(19, upTBAzi) : Exit For
                End If
            End If
            IncrW = IncrW + 1
        Next i

        ' raz les azimuts non situés juste avant le central
        For j = CInt(Math.Round(azG - azGbis) / 10) + 2 To NColAzi
            TBAzi(j, 3).CooY = 0 : TBAzi(j, 3).AziY = "     --     "
        Next j

        'traitement des lignes suivant les caractéristiques du mur
        SUDsoir_AZIMUTHfiltre_cas8()

        'on refait coX coY car ils ont étés transformés par filtre2
        For j = 1 To NColAzi
            TBAzi(j, 3).CooX = TBAzi(j, 4).CooX
        Next j

        flagAzimut = True : GrilleAzimut()
        SUDsoir_AZIMUTHdessin_cas8()
    End Sub

    ''' <summary>
    ''' Blanks every point (CooY = 0, "--") that the TG or TA outline hides or that lies past the
    ''' June, December or LimRDec limits. CooX is never changed.
    ''' </summary>
    Private Sub SUDsoir_AZIMUTHfiltre_cas8()
        'traitement des lignes suivant les caractéristiques du mur  (cas 8)
        Dim iTG As Integer, jTG As Integer, kTG As Integer, XTGM1 As Single, YTGM1 As Single, XTGa As Single, YTGa As Single
        Dim X As Single, Y As Single
        Dim angleTG As Double, angleECK As Double, LgDiago As Double

        ' With upTG = 0 the TG outline is skipped. Segments run from point iTG to iTG + 1 and are
        ' walked from the last one down.
        FlagCourbeInverse = False
        If upTG <> 0 Then
            For iTG = upTG - 1 To 0 Step -1
                'on teste l'existence des points à 0 et donc pas à tracer puis on remonte d'un cran
                XTGM1 = TG(iTG + 1).X : YTGM1 = TG(iTG + 1).Y
                ' A point at (0, 0) marks an empty slot. The segment then moves down one point and
                ' the loop carries on from there.
                If XTGM1 = 0 And YTGM1 = 0 Then iTG = iTG - 1 : XTGM1 = TG(iTG + 1).X : YTGM1 = TG(iTG + 1).Y
                XTGa = TG(iTG).X : YTGa = TG(iTG).Y
                For kTG = 0 To upTBAzi
                    For jTG = 1 To NColAzi
                        'si angle >180 c'est que le mur ne vas plus en s'éloignant mais se rapproche du milieu il faut donc terminer la courbe avant l'inversion
                        If Not FlagCourbeInverse Then
                            ' Both modes compare in the same frame. Style-mode X and Y are shifted
                            ' by Dltx and -Dlty, which centre mode already applied when the table
                            ' was filled.
                            If optXYStyleDroit.Checked Then X = TBAzi(jTG, 4).CooX + CSng(Dltx) : Y = TBAzi(jTG, kTG).CooY - CSng(Dlty)
                            If optXYCentre.Checked Then X = TBAzi(jTG, 4).CooX : Y = TBAzi(jTG, kTG).CooY
                            If Y <= YTGM1 And Y >= YTGa Then
                                If X >= XTGM1 Then
                                    ' The point is hidden when, seen from the upper end of the
                                    ' segment, it lies at a shallower angle than the segment. With
                                    ' Single values a vertical segment gives an infinite ratio,
                                    ' and Atan returns ±π/2 instead of failing.
                                    angleTG = Math.Atan((YTGM1 - YTGa) / (XTGa - XTGM1))
                                    angleECK = Math.Atan((YTGM1 - Y) / (X - XTGM1))
                                    If angleECK < angleTG Then TBAzi(jTG, kTG).CooY = 0 : TBAzi(jTG, kTG).AziY = "     --     "
                                End If
                            End If
                            If X > JuinX And Y > JuinY Then TBAzi(jTG, kTG).CooY = 0 : TBAzi(jTG, kTG).AziY = "     --     "
                        End If
                    Next jTG
                Next kTG
            Next iTG
        End If

        ' FlagCourbeInverse is reset before the TG pass above and again here, before TA is
        ' scanned.
        FlagCourbeInverse = False
        For iTG = upTA - 1 To 0 Step -1
            'on teste l'existence des points à 0 et donc pas à tracer puis on remonte d'un cran
            XTGM1 = TA(iTG + 1).X : YTGM1 = TA(iTG + 1).Y
            If XTGM1 = 0 And YTGM1 = 0 Then iTG = iTG - 1 : XTGM1 = TA(iTG + 1).X : YTGM1 = TA(iTG + 1).Y
            XTGa = TA(iTG).X : YTGa = TA(iTG).Y
            ' TA turns back when a segment's lower-index point lies above the next one. The X of
            ' that point, InversionETEx, splits the two halves tested below.
            If YTGa > YTGM1 Then   'on passe la courbe inverse si c'est elle alors FlagCourbeInverse = True
                InversionETEx = TA(iTG).X  'elle court jusqu'au dessous de l'arbre NS
                FlagCourbeInverse = True
                Exit For
            End If
        Next iTG

        If FlagCourbeInverse Then 'le mur part vers le sud et revient vers le centre en inversant la courbe
            For iTG = upTA - 1 To 0 Step -1
                'on teste l'existence des points à 0 et donc pas à tracer puis on remonte d'un cran
                XTGM1 = TA(iTG + 1).X : YTGM1 = TA(iTG + 1).Y
                If XTGM1 = 0 And YTGM1 = 0 Then iTG = iTG - 1 : XTGM1 = TA(iTG + 1).X : YTGM1 = TA(iTG + 1).Y
                XTGa = TA(iTG).X : YTGa = TA(iTG).Y
                For kTG = upTBAzi To 0 Step -1 'cas capital à la base du tableau TBAzi donc descendorum
                    For jTG = 1 To NColAzi
                        If optXYStyleDroit.Checked Then X = TBAzi(jTG, 4).CooX + CSng(Dltx) : Y = TBAzi(jTG, kTG).CooY - CSng(Dlty)
                        If optXYCentre.Checked Then X = TBAzi(jTG, 4).CooX : Y = TBAzi(jTG, kTG).CooY
                        ' On a turning outline, points right of InversionETEx are tested against
                        ' the descending segments and points left of it against the rising ones.
                        If YTGM1 >= YTGa Then
                            If X >= InversionETEx Then
                                If Y <= YTGM1 And Y >= YTGa Then
                                    If XTGM1 < XTGa Then
                                        If X <= XTGa Then
                                            ' Angles here are measured from the vertical, so the
                                            ' comparison flips between segments leaning right and
                                            ' segments leaning left.
                                            angleTG = Math.Atan((XTGa - XTGM1) / (YTGM1 - YTGa))
                                            angleECK = Math.Atan((X - XTGM1) / (YTGM1 - Y))
                                            If angleECK < angleTG Then TBAzi(jTG, kTG).CooY = 0 : TBAzi(jTG, kTG).AziY = "     --     "
                                        End If
                                    End If

                                    If XTGM1 >= XTGa Then
                                        If X <= XTGM1 Then
                                            angleTG = Math.Atan((XTGM1 - XTGa) / (YTGM1 - YTGa))
                                            angleECK = Math.Atan((XTGM1 - X) / (YTGM1 - Y))
                                            If angleECK > angleTG Then TBAzi(jTG, kTG).CooY = 0 : TBAzi(jTG, kTG).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                If X <= DécembreX And Y > DécembreY Then TBAzi(jTG, kTG).CooY = 0 : TBAzi(jTG, kTG).AziY = "     --     "
                            End If
                        End If
                        If YTGM1 < YTGa Then
                            If X <= InversionETEx Then
                                If Y >= YTGM1 And Y < YTGa Then
                                    If XTGM1 >= XTGa Then
                                        If X >= XTGa Then
                                            angleTG = Math.Atan((YTGa - YTGM1) / (XTGM1 - XTGa))
                                            angleECK = Math.Atan((Y - YTGM1) / (XTGM1 - X))
                                            If angleECK < angleTG Then TBAzi(jTG, kTG).CooY = 0 : TBAzi(jTG, kTG).AziY = "     --     "
                                        End If
                                    End If

                                    If XTGM1 < XTGa Then
                                        If X >= XTGM1 Then
                                            angleTG = Math.Atan((XTGa - XTGM1) / (YTGa - YTGM1))
                                            angleECK = Math.Atan((X - XTGM1) / (Y - YTGM1))
                                            If angleECK < angleTG Then TBAzi(jTG, kTG).CooY = 0 : TBAzi(jTG, kTG).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                If Y > yDécembre Then TBAzi(jTG, kTG).CooY = 0 : TBAzi(jTG, kTG).AziY = "     --     "
                            End If
                        End If
                    Next jTG
                Next kTG
            Next iTG
        End If


        If Not FlagCourbeInverse Then  'le mur termine sur cette ligne avant le décembre
            For iTG = upTA - 1 To 0 Step -1
                'on teste l'existence des points à 0 et donc pas à tracer puis on remonte d'un cran
                XTGM1 = TA(iTG + 1).X : YTGM1 = TA(iTG + 1).Y
                If XTGM1 = 0 And YTGM1 = 0 Then iTG = iTG - 1 : XTGM1 = TA(iTG + 1).X : YTGM1 = TA(iTG + 1).Y
                XTGa = TA(iTG).X : YTGa = TA(iTG).Y
                For kTG = upTBAzi To 0 Step -1 'cas capital à la base du tableau TBAzi donc descendorum
                    For jTG = 1 To NColAzi
                        If optXYStyleDroit.Checked Then X = TBAzi(jTG, 4).CooX + CSng(Dltx) : Y = TBAzi(jTG, kTG).CooY - CSng(Dlty)
                        If optXYCentre.Checked Then X = TBAzi(jTG, 4).CooX : Y = TBAzi(jTG, kTG).CooY
                        If Y <= YTGM1 And Y >= YTGa Then
                            If XTGM1 < XTGa Then
                                If X <= XTGa Then
                                    angleTG = Math.Atan((XTGa - XTGM1) / (YTGM1 - YTGa))
                                    angleECK = Math.Atan((X - XTGM1) / (YTGM1 - Y))
                                    If angleECK < angleTG Then TBAzi(jTG, kTG).CooY = 0 : TBAzi(jTG, kTG).AziY = "     --     "
                                End If
                            End If

                            If XTGM1 >= XTGa Then
                                If X <= XTGM1 Then
                                    angleTG = Math.Atan((XTGM1 - XTGa) / (YTGM1 - YTGa))
                                    angleECK = Math.Atan((XTGM1 - X) / (YTGM1 - Y))
                                    If angleECK > angleTG Then TBAzi(jTG, kTG).CooY = 0 : TBAzi(jTG, kTG).AziY = "     --     "
                                End If
                            End If
                        End If
                        If X <= DécembreX And Y > DécembreY Then TBAzi(jTG, kTG).CooY = 0 : TBAzi(jTG, kTG).AziY = "     --     "
                        If X < xDécembre And Y < yDécembre Then TBAzi(jTG, kTG).CooY = 0 : TBAzi(jTG, kTG).AziY = "     --     "
                    Next jTG
                Next kTG
            Next iTG
        End If

        For jTG = 1 To NColAzi
            For kTG = 0 To 2
                ' When the horizon row has a point and one of rows 1 to 3 is blanked, only the
                ' text of the row just before it is marked too.
                If TBAzi(jTG, 0).CooY <> 0 And TBAzi(jTG, kTG + 1).AziY = "     --     " Then TBAzi(jTG, kTG).AziY = "     --     " : Exit For
            Next kTG

            ' kTG stops at upTBAzi - 2 so that kTG + 2 stays in range. A lone kept point between
            ' two blanked rows is dropped, and only the first such point in each column.
            For kTG = 0 To upTBAzi - 2
                If TBAzi(jTG, kTG).AziY = "     --     " And TBAzi(jTG, kTG + 1).CooY <> 0 Then
                    If TBAzi(jTG, kTG + 2).AziY = "     --     " Then TBAzi(jTG, kTG + 1).CooY = 0 : TBAzi(jTG, kTG + 1).AziY = "     --     " : Exit For
                End If
            Next kTG
        Next jTG

        For kTG = 0 To upTBAzi
            For jTG = 1 To NColAzi
                If optXYStyleDroit.Checked Then X = TBAzi(jTG, 4).CooX + CSng(Dltx) : Y = TBAzi(jTG, kTG).CooY - CSng(Dlty)
                If optXYCentre.Checked Then X = TBAzi(jTG, 4).CooX : Y = TBAzi(jTG, kTG).CooY
                ' This is the distance from the origin: X = 3 and Y = 4 give 5, and the point is
                ' blanked above LimRDec.
                LgDiago = Math.Sqrt((Math.Abs((X ^ 2)) + Math.Abs((Y ^ 2))))
                If LgDiago > LimRDec Then TBAzi(jTG, kTG).CooY = 0 : TBAzi(jTG, kTG).AziY = "     --     "
            Next jTG
        Next kTG

    End Sub
    Private Sub SUDsoir_AZIMUTHdessin_cas8()
        'écriture des azimuts sur l'horizon (cas 8)

        Dim jDAz As Integer, kDAz As Integer, li As Integer, LgTitre As Integer, CooYG As Single
        Dim d2uTCx As Single = (uTCx * 2)
        Dim d4uTCx As Single = (uTCx * 4)
        Dim d5uTCx As Single = (uTCx * 5)

        ' DAzi takes the possibly shortened upTBAzi. li numbers the marker rows from 1 while jDAz
        ' starts at 3.
        upDAzi = upTBAzi : ReDim DAzi(NColAzi, upDAzi)  'on touche pas aux valeurs définies ici  puisqu'elle nous servira pour calculer
        'le recouvrement des courbes de l'est et l'ouest

        li = 1
        If optXYStyleDroit.Checked Then
            For jDAz = 3 To upDAzi
                For kDAz = 1 To NColAzi
                    DAzi(kDAz, li).R = d2uTCx
                    ' Each marker is offset by half its size R on both axes from the point.
                    DAzi(kDAz, li).X = TBAzi(kDAz, 4).CooX - d2uTCx / 2
                    DAzi(kDAz, li).Y = TBAzi(kDAz, jDAz).CooY + d2uTCx / 2
                    ' A blanked point's marker is moved to -3 × LargeurTable, for example -300 for
                    ' a width of 100, which is off the drawing.
                    If TBAzi(kDAz, jDAz).CooY = 0 Or TBAzi(kDAz, jDAz).CooY = 0 Then DAzi(kDAz, li).X = -(LargeurTable * 3)

                    ' Row jDAz is altitude jDAz - 3, read back from the Aa stored above. A
                    ' fraction of 0.5 in Aa/10 gives the middle marker and a fraction of 0 the
                    ' largest. Aa = 15 gives 1.5 and d4uTCx, Aa = 20 gives 2.0 and d5uTCx, and the
                    ' other rows keep d2uTCx.
                    If (TBAzi(1, jDAz - 3).Aa / 10) - Fix(TBAzi(1, jDAz - 3).Aa / 10) = 0.5 Then
                        DAzi(kDAz, li).R = d4uTCx
                        DAzi(kDAz, li).X = TBAzi(kDAz, 4).CooX - d4uTCx / 2
                        DAzi(kDAz, li).Y = TBAzi(kDAz, jDAz).CooY + d4uTCx / 2
                        If TBAzi(kDAz, 4).CooY = 0 And TBAzi(kDAz, jDAz).CooY = 0 Then DAzi(kDAz, li).Y = -(HauteurTable * 3)
                        If TBAzi(kDAz, jDAz).AziY = "     --     " Then DAzi(kDAz, li).X = -(LargeurTable * 3)

                    End If
                    If (TBAzi(1, jDAz - 3).Aa / 10) - Fix(TBAzi(1, jDAz - 3).Aa / 10) = 0 Then
                        DAzi(kDAz, li).R = d5uTCx
                        DAzi(kDAz, li).X = TBAzi(kDAz, 4).CooX - d5uTCx / 2
                        DAzi(kDAz, li).Y = TBAzi(kDAz, jDAz).CooY + d5uTCx / 2
                        If TBAzi(kDAz, 4).CooY = 0 And TBAzi(kDAz, jDAz).CooY = 0 Then DAzi(kDAz, li).Y = -(HauteurTable * 3)
                        If TBAzi(kDAz, jDAz).AziY = "     --     " Then DAzi(kDAz, li).X = -(LargeurTable * 3)
                    End If
                Next kDAz
                li = li + 1
            Next jDAz

            For kDAz = 1 To NColAzi
                For jDAz = 3 To upDAzi

                    If TBAzi(kDAz, jDAz).CooY <> 0 Then
                        LgTitre = Len(TDAzi(kDAz, 1).Titre) : CooYG = LgTitre
                        ' The label sits 20 uTCy from the first kept point of the column and is
                        ' shifted left by half its length at 4 uTCx per character: "160°E." has 6
                        ' characters, so the shift is 12 uTCx.
                        TDAzi(kDAz, 1).pAzX = TBAzi(kDAz, 4).CooX - CooYG / 2 * 4 * uTCx : TDAzi(kDAz, 1).pAzY = TBAzi(kDAz, jDAz).CooY + (20 * uTCy) : Exit For
                    End If
                Next jDAz

            Next kDAz

            For kDAz = 1 To NColAzi
                ' A column whose Y values add up to 0 over all rows loses its title and position.
                CooYG = 0  'on supprime le titre s'il y a pas de courbe sur toute la période du titre
                For jDAz = 3 To upDAzi
                    CooYG = CooYG + TBAzi(kDAz, jDAz).CooY
                Next jDAz
                If CooYG = 0 Then TDAzi(kDAz, 1).Titre = vbNullString : TDAzi(kDAz, 1).pAzX = 0 : TDAzi(kDAz, 1).pAzY = 0
            Next kDAz
        End If

        'pour la version sur le Milieu
        If optXYCentre.Checked Then
            For jDAz = 3 To upDAzi
                For kDAz = 1 To NColAzi
                    DAzi(kDAz, li).R = d2uTCx
                    DAzi(kDAz, li).X = TBAzi(kDAz, 4).CooX - d2uTCx / 2
                    DAzi(kDAz, li).Y = TBAzi(kDAz, jDAz).CooY + d2uTCx / 2
                    If TBAzi(kDAz, jDAz).CooY = 0 Then DAzi(kDAz, li).X = -(LargeurTable * 3)

                    If (TBAzi(1, jDAz - 3).Aa / 10) - Fix(TBAzi(1, jDAz - 3).Aa / 10) = 0.5 Then
                        DAzi(kDAz, li).R = d4uTCx
                        DAzi(kDAz, li).X = TBAzi(kDAz, 4).CooX - d4uTCx / 2
                        DAzi(kDAz, li).Y = TBAzi(kDAz, jDAz).CooY + d4uTCx / 2
                        If TBAzi(kDAz, jDAz).CooY = 0 Then DAzi(kDAz, li).X = -(LargeurTable * 3)

                    End If
                    If (TBAzi(1, jDAz - 3).Aa / 10) - Fix(TBAzi(1, jDAz - 3).Aa / 10) = 0 Then
                        DAzi(kDAz, li).R = d5uTCx
                        DAzi(kDAz, li).X = TBAzi(kDAz, 4).CooX - d5uTCx / 2
                        DAzi(kDAz, li).Y = TBAzi(kDAz, jDAz).CooY + d5uTCx / 2
                        If TBAzi(kDAz, jDAz).CooY = 0 Then DAzi(kDAz, li).X = -(LargeurTable * 3)
                    End If
                Next kDAz
                li = li + 1
            Next jDAz

            For kDAz = 1 To NColAzi
                For jDAz = 3 To upDAzi

                    If TBAzi(kDAz, jDAz).CooY <> 0 Then
                        LgTitre = Len(TDAzi(kDAz, 1).Titre) : CooYG = LgTitre
                        TDAzi(kDAz, 1).pAzX = TBAzi(kDAz, 4).CooX - CooYG / 2 * 4 * uTCx : TDAzi(kDAz, 1).pAzY = TBAzi(kDAz, jDAz).CooY + (20 * uTCy) : Exit For
                    End If
                Next jDAz

            Next kDAz

            For kDAz = 1 To NColAzi
                CooYG = 0  'on supprime le titre s'il y a pas de courbe sur toute la période du titre
                For jDAz = 3 To upDAzi
                    CooYG = CooYG + TBAzi(kDAz, jDAz).CooY
                Next jDAz
                If CooYG = 0 Then TDAzi(kDAz, 1).Titre = vbNullString : TDAzi(kDAz, 1).pAzX = 0 : TDAzi(kDAz, 1).pAzY = 0
            Next kDAz
        End If
        flagCHAzi = True
        ' flagAzimutHauteur is set only when flagCHHauteur is already set.
        If flagCHHauteur Then flagAzimutHauteur = True
    End Sub

End Class
