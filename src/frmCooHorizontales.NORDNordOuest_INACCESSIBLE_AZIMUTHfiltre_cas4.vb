Option Strict Off
Option Explicit On

Imports System
Imports System.Math
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Drawing

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

#Region "Nord et Ouest du nord inaccessible obtus / Horizon visible en azimut et hauteur dans une fenêtre "
    ''' <summary>
    ''' Hides azimuth grid points that lie behind the walls in TAtab and TGtab or below the horizon
    ''' lines through the December and June points. It works by zeroing their Y and putting "--" in
    ''' their labels.
    ''' </summary>
    Private Sub NORDNordOuest_INACCESSIBLE_AZIMUTHfiltre_cas4() 'Boucles comparaison mur déterminent l'effacement des points cachés Z<Zt (mur<table)  
        Dim ip, jp, kp As Integer
        Dim xt1, yt1, xt2, yt2 As Single
        Dim xP, yP As Single
        Dim tangpm, tangph As Double
        Dim ygrille As Single 'Décembre
        Dim ygrilleS As Single 'Juin
        '--------------------------------------Nord inaccessible
        '----------------------------------------------------------------------------------------Mur
        For ip = 0 To upTAtab - 2  'Lecture du Tableau de valeurs
            ' This finds the first segment where x decreases and keeps the Y of its start. If
            ' there is none, ygrille stays 0.
            ygrille = 0
            xt1 = TAtab(ip).X 'table au dessus du mur éventuel
            yt1 = TAtab(ip).Y 'table au dessus du mur éventuel
            xt2 = TAtab(ip + 1).X
            yt2 = TAtab(ip + 1).Y
            ' A (0, 0) point ends the table, so (0, 0) can never be a real vertex.
            If xt2 = 0 And yt2 = 0 Then Exit For
            If xt1 > xt2 Then
                ygrille = TAtab(ip).Y 'macon >table'(ygrille)
                Exit For
            End If
        Next ip
        If xDécembre <= DécembreX Then
            ' Reading ip + 1 up to upTAtab needs TAtab to be sized past upTAtab. The search above
            ' stops one earlier.
            For ip = 0 To upTAtab - 1 'Lecture du Tableau de valeurs
                xt1 = TAtab(ip).X 'table au dessus du mur éventuel
                yt1 = TAtab(ip).Y 'table au dessus du mur éventuel
                xt2 = TAtab(ip + 1).X
                yt2 = TAtab(ip + 1).Y
                If xt2 = 0 And yt2 = 0 Then Exit For
                For kp = 1 To NColAzi  'Pour lecture du tableau
                    For jp = 0 To upTBAzi 'Pour lecture du tableau
                        ' Every row of an azimuth column shares the x of row 4, so TBAzi needs at
                        ' least five rows per column.
                        xP = TBAzi(kp, 4).CooX
                        yP = TBAzi(kp, jp).CooY

                        'Horizon ouest - grille et mur  (placé avant le mur, pour uniformité entre nord obtus et nord aigu)
                        If xP < xDécembre And upTAtab > 1 Then
                            If yP > yDécembre Then
                                ' A hidden point is marked by CooY = 0 together with the "--"
                                ' label, and later passes test either field. Nothing in this
                                ' method restores CooY, so hiding is one-way, and later segments
                                ' read yP = 0 for points already hidden.
                                TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                            End If
                            If yDécembre < yJuin Then
                                If yP < yDécembre Then
                                    TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                End If
                            End If
                            tangpm = Math.Atan((TAtab(1).Y - yDécembre) / (TAtab(1).X - xDécembre))
                            tangph = Math.Atan((yDécembre - yP) / (xDécembre - xP))
                            If tangph < tangpm Then TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                        End If

                        '----Mur Ouest sup Nord-------
                        If xt1 <= xt2 Then 'si forgeonne = 0 TBhaut(.....1
                            'image du point p au dessous du fronton ou du mur
                            'Condition 1: image au dessous sommet du mur ou fronton
                            If xP >= xt1 And xP <= xt2 Then
                                If yP >= yt2 Then 'on considere ygrilleC
                                    TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                End If
                                'Condition 2: image entre faitage et corniche
                                If yP >= yt1 And yP <= yt2 Then 'image entre egout et faitiere
                                    ' A point inside the span is hidden when the slope from the
                                    ' segment start to the point is greater than the segment's own
                                    ' slope. If xP equals xt1, the floating division gives an
                                    ' infinity or NaN rather than an exception, and a NaN compares
                                    ' false.
                                    tangpm = Math.Atan((yt2 - yt1) / (xt2 - xt1))
                                    tangph = Math.Atan((yP - yt1) / (xP - xt1))
                                    If tangph > tangpm Then TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                End If
                            End If
                        End If
                    Next jp 'upTBhaut
                Next kp 'NColhaut
            Next ip  'upTAtab     
        End If
        '-------------------------------------------------------------------------------------------------------------------
        For ip = 0 To upTGtab - 2  'Lecture du Tableau de valeurs
            ' This finds the first rising segment that lies wholly left of xJuin and keeps the Y
            ' of its start. If there is none, ygrilleS stays 0, and the loops below take the
            ' horizon branch for that case.
            ygrilleS = 0
            xt1 = TGtab(ip).X 'table au dessus du mur éventuel
            yt1 = TGtab(ip).Y 'table au dessus du mur éventuel
            xt2 = TGtab(ip + 1).X
            yt2 = TGtab(ip + 1).Y
            If xt2 = 0 And yt2 = 0 Then Exit For

            If xt2 < xJuin Then

                'Cette modif est apportée car avec certaines configurations il y a une erreur d'arrondi 
                'du yGrilleS du aux différences entre les precision de TAGtab et yJuin
                'il en découle la création d'un yGrilleS = 0 et donc la pas prise ne compte de l'obstacle
                'on prend ainsi en compte l'obstacle en ecrivant yGrillesS = TGtab(ip).Y
                If xt1 < xt2 Then
                    ygrilleS = TGtab(ip).Y  'table > mur
                    Exit For
                End If

            End If
        Next ip
        If xJuin <= JuinX Then
            For ip = 0 To upTGtab - 1 'Lecture du Tableau de valeurs
                xt1 = TGtab(ip).X 'table au dessus du mur éven  
                yt1 = TGtab(ip).Y
                xt2 = TGtab(ip + 1).X
                yt2 = TGtab(ip + 1).Y
                If xt2 = 0 And yt2 = 0 Then Exit For
                For kp = 1 To NColAzi  'Pour lecture du tableau
                    For jp = 0 To upTBAzi 'Pour lecture du tableau
                        xP = TBAzi(kp, 4).CooX
                        yP = TBAzi(kp, jp).CooY
                        ' Zero is used as "no segment found", so a real rising segment starting at
                        ' Y = 0 would also be treated as absent.
                        If ygrilleS = 0 Then
                            'Horizon ouest

                            If xP > JuinX Then
                                TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     " 'JuinX est la coo X de l'intersection couvre-feu Nord est 
                            End If
                            If xP < xJuin And yP < yJuin Then
                                tangpm = Math.Atan((TGtab(1).Y - yJuin) / (TGtab(1).X - xJuin))
                                tangph = Math.Atan((yJuin - yP) / (xJuin - xP))
                                If tangph > tangpm Then
                                    TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                End If
                            End If
                            'Mur sup Nord-------
                            If xt1 <= xt2 Then 'si forgeonne = 0 TBhaut(.....1
                                'image du point p au dessous du fronton ou du mur
                                'Condition 1: image au dessous sommet du mur ou fronton
                                If xP >= xt1 And xP <= xt2 Then
                                    If yP <= yt1 Then
                                        TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                    End If
                                    'Condition 2: image entre faitage et corniche
                                    If yP >= yt1 And yP <= yt2 Then 'image entre egout et faitiere
                                        tangpm = Math.Atan((yt2 - yt1) / (xt2 - xt1))
                                        tangph = Math.Atan((yP - yt1) / (xP - xt1))
                                        If tangph < tangpm Then TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        'Horizon ouest - grille et mur
                        If ygrilleS <> 0 Then
                            '----Mur 2 inaccessible Ouest sup Nord-------
                            If yP >= ygrilleS Then
                                'horizon ouest sup nord 
                                If xP > JuinX Then
                                    'horizon ouest inf nord 
                                    TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                End If
                                'Mur sup Nord-------
                                If xP >= xt1 And xP <= xt2 Then
                                    'image du point p au dessous du fronton ou du mur
                                    'Condition 1: image au dessous sommet du mur ou fronton
                                    If yP <= yt1 Then
                                        TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                    End If
                                    'Condition 2: image entre faitage et corniche
                                    If yP >= yt1 And yP <= yt2 Then 'image entre egout et faitiere
                                        tangpm = Math.Atan((yt2 - yt1) / (xt2 - xt1))
                                        tangph = Math.Atan((yP - yt1) / (xP - xt1))
                                        If tangph < tangpm Then TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                    End If
                                End If
                            End If

                            '----Mur inaccessible Ouest inf Nord-------
                            If yP < ygrilleS Then
                                If yP < yJuin And xP > xJuin Then
                                    TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                End If
                                '---- mur 2-------
                                If xP <= xt1 And xP >= xt2 Then
                                    '    'image du point p au dessous du mur
                                    '    'Condition 1: image au dessous sommet du mur ou fronton
                                    'Additif GRILLE-2
                                    If yP >= yt1 Then
                                        ' The run is written as xt1 - xt2 so that it stays
                                        ' positive for a segment that runs toward smaller x.
                                        tangpm = Math.Atan((yt2 - yt1) / (xt1 - xt2))
                                        tangph = Math.Atan((yP - yt1) / (xt1 - xP))
                                        If tangph > tangpm Then
                                            TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                If xP > xt1 And yP >= yt2 Then TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                            End If
                        End If
                    Next jp 'upTBhaut
                Next kp 'NColAzi
            Next ip 'upTAtab
        End If

        ' This is the case where the June point lies past JuinX. Points beyond xJuin are hidden
        ' whatever ygrilleS is, and the horizon slope test on TGtab(1) is not applied.
        If xJuin > JuinX Then
            For ip = 0 To upTGtab - 1 'Lecture du Tableau de valeurs
                xt1 = TGtab(ip).X 'table au dessus du mur éven  
                yt1 = TGtab(ip).Y
                xt2 = TGtab(ip + 1).X
                yt2 = TGtab(ip + 1).Y
                If xt2 = 0 And yt2 = 0 Then Exit For
                For kp = 1 To NColAzi  'Pour lecture du tableau
                    For jp = 0 To upTBAzi 'Pour lecture du tableau
                        xP = TBAzi(kp, 4).CooX
                        yP = TBAzi(kp, jp).CooY
                        If ygrilleS <> 0 Then
                            '----Mur 2 inaccessible Ouest sup Nord-------
                            If yP >= ygrilleS Then
                                'horizon ouest sup nord 
                                If xP > JuinX Then
                                    'horizon ouest inf nord 
                                    TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                End If
                                'Mur sup Nord-------
                                If xP >= xt1 And xP <= xt2 Then
                                    'image du point p au dessous du fronton ou du mur
                                    'Condition 1: image au dessous sommet du mur ou fronton
                                    If yP <= yt1 Then
                                        TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                    End If
                                    'Condition 2: image entre faitage et corniche
                                    If yP >= yt1 And yP <= yt2 Then 'image entre egout et faitiere
                                        tangpm = Math.Atan((yt2 - yt1) / (xt2 - xt1))
                                        tangph = Math.Atan((yP - yt1) / (xP - xt1))
                                        If tangph < tangpm Then TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                    End If
                                End If
                            End If

                            '----Mur inaccessible Ouest inf Nord-------
                            If yP < ygrilleS Then
                                If xP > xJuin Then TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                If yP < yJuin And xP > xJuin Then
                                    TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                End If

                                '---- mur 2-------
                                If xP <= xt1 And xP >= xt2 Then
                                    '    'image du point p au dessous du mur
                                    '    'Condition 1: image au dessous sommet du mur ou fronton
                                    'Additif GRILLE-2
                                    If yP >= yt1 Then
                                        tangpm = Math.Atan((yt2 - yt1) / (xt1 - xt2))
                                        tangph = Math.Atan((yP - yt1) / (xt1 - xP))
                                        If tangph > tangpm Then
                                            TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                        End If
                                    End If
                                End If

                            End If
                        End If
                        If ygrilleS = 0 Then
                            If xP > xJuin Then TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                            If yP < yJuin And xP > xJuin Then
                                TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                            End If

                            '---- mur 2-------
                            If xP <= xt1 And xP >= xt2 Then
                                '    'image du point p au dessous du mur
                                '    'Condition 1: image au dessous sommet du mur ou fronton
                                'Additif GRILLE-2
                                If yP >= yt1 And xP > JuinX Then
                                    tangpm = Math.Atan((yt2 - yt1) / (xt1 - xt2))
                                    tangph = Math.Atan((yP - yt1) / (xt1 - xP))
                                    If tangph > tangpm Then
                                        TBAzi(kp, jp).CooY = 0 : TBAzi(kp, jp).AziY = "     --     "
                                    End If
                                End If
                            End If

                        End If

                    Next jp 'upTBhaut
                Next kp 'NColAzi
            Next ip 'upTAtab
        End If

        ' For a column whose first row is visible, a hidden row among rows 1 to 3 also blanks the
        ' label of the row before it. Only AziY changes here, CooY is kept, and only the first
        ' such row in each column is handled.
        For kp = 1 To NColAzi
            For jp = 0 To 2
                If TBAzi(kp, 0).CooY <> 0 And TBAzi(kp, jp + 1).AziY = "     --     " Then
                    TBAzi(kp, jp).AziY = "     --     "
                    Exit For
                End If
            Next jp
            ' A single visible point between two hidden rows is hidden too, but only the first
            ' case in each column. The loop stops at upTBAzi - 2 so that jp + 2 stays in range.
            For jp = 0 To upTBAzi - 2
                If TBAzi(kp, jp).AziY = "     --     " And TBAzi(kp, jp + 1).CooY <> 0 Then
                    If TBAzi(kp, jp + 2).AziY = "     --     " Then
                        TBAzi(kp, jp + 1).CooY = 0 : TBAzi(kp, jp + 1).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next jp
        Next kp

    End Sub

    ''' <summary>
    ''' Builds the marker sizes and positions and the column titles of the azimuth grid from TBAzi,
    ''' after masking.
    ''' </summary>
    Private Sub NORDNordOuest_INACCESSIBLE_AZIMUTHdessin_cas4()
        Dim i, j, k, jj As Integer
        Dim lenTitre As Integer
        Dim Rayon As Single
        Dim R As Single
        Dim C1 As Single
        Dim C2 As Single
        C1 = uTCx * 2
        C2 = uTCx * 4
        Rayon = uTCx * 5
        upDAzi = upTBAzi
        ReDim DAzi(0 To NColAzi, 0 To upDAzi)
        ' DAzi rows start at 1 for table row 3, so row jj matches table row jj + 2.
        jj = 1
        ' Markers and titles are built only for the StyleDroit option. The flags below are set in
        ' every case.
        If optXYStyleDroit.Checked = True Then
            For j = 3 To upDAzi
                For k = 1 To NColAzi
                    DAzi(k, jj).R = C1
                    DAzi(k, jj).X = TBAzi(k, 4).CooX - C1 / 2
                    DAzi(k, jj).Y = TBAzi(k, j).CooY + C1 / 2

                    ' A hidden point is moved to x = -3 × LargeurTable instead of being removed,
                    ' so DAzi keeps one entry per row.
                    If TBAzi(k, j).AziY = "     --     " Then
                        DAzi(k, jj).X = -LargeurTable * 3
                    End If
                    ' The fraction of Aa/10 sets the marker size. Aa = 25 gives 2.5 - 2 = 0.5, a
                    ' multiple of 5 that is not a multiple of 10, so it gets C2. Aa = 30 gives 0,
                    ' so it gets Rayon. Aa = 27 keeps C1. The size is read from column 1 at row j
                    ' - 3, not from row j.
                    If TBAzi(1, j - 3).Aa / 10 - (Truncate(TBAzi(1, j - 3).Aa / 10)) = 0.5 Then
                        DAzi(k, jj).R = C2
                        DAzi(k, jj).X = TBAzi(k, 4).CooX - C2 / 2
                        DAzi(k, jj).Y = TBAzi(k, j).CooY + C2 / 2
                        If TBAzi(k, j).AziY = "     --     " Then
                            DAzi(k, jj).X = -LargeurTable * 3
                        End If
                    Else
                        If TBAzi(1, j - 3).Aa / 10 - (Truncate(TBAzi(1, j - 3).Aa / 10)) = 0 Then
                            DAzi(k, jj).R = Rayon
                            DAzi(k, jj).X = TBAzi(k, 4).CooX - Rayon / 2
                            DAzi(k, jj).Y = TBAzi(k, j).CooY + Rayon / 2
                            If TBAzi(k, j).AziY = "     --     " Then
                                DAzi(k, jj).X = -LargeurTable * 3
                            End If
                        End If
                    End If

                Next k 'NCol
                jj = jj + 1
            Next j 'upTAzi

            'Titre Azimut (lenTitre = longueur de la chaine = nombre de caractères)
            For k = 1 To NColAzi
                For j = 3 To upDAzi

                    'Titre Azimut
                    If TBAzi(k, j).CooY <> 0 Then
                        lenTitre = Len(TDAzi(k, 1).Titre)
                        R = lenTitre
                        ' The title is centred on its column at 4 × uTCx per character. For
                        ' example, a 10-character title is shifted left by 20 × uTCx. It sits at
                        ' the first visible row.
                        TDAzi(k, 1).pAzX = TBAzi(k, 4).CooX - R / 2 * 4 * uTCx
                        TDAzi(k, 1).pAzY = TBAzi(k, j).CooY + 26 * uTCy
                        Exit For
                    End If

                Next j
            Next k
            'Effacement du titre de l'azimut si mur table cache l'azimuth !
            For k = 1 To NColAzi
                R = 0
                For j = 3 To upDAzi
                    ' Hidden rows hold CooY = 0, so a column with every row hidden sums to 0 and
                    ' loses its title.
                    R = R + TBAzi(k, j).CooY
                Next j
                If R = 0 Then TDAzi(k, 1).Titre = Nothing : TDAzi(k, 1).pAzX = 0 : TDAzi(k, 1).pAzY = 0
            Next k
        End If
        ' flagAzimutHauteur is set only once both the azimuth grid and the altitude grid are done.
        flagCHAzi = True
        If flagCHHauteur = True Then flagAzimutHauteur = True
    End Sub

    ''' <summary>
    ''' Builds the altitude grid with one column per degree of azimuth and one line per 10° of
    ''' altitude. It then clears points out of range, masks walls, and places the altitude labels.
    ''' </summary>
    Private Sub NORDNordOuest_INACCESSIBLE_HAUTEUR_cas4() 'Calcul des termes de la boucle d'altitude
        Dim i, j, k, ini, iniDeb, iniFin As Integer
        Dim Chaine As String
        Dim Chaine1 As String
        Dim tang As Double
        Dim tang1 As Double
        Dim tang2 As Double
        Chaine = "Ht. = "
        Chaine1 = "°"
        ' This is one column per whole degree, inclusive of both ends. For example, azG = -60 and
        ' azD = -20 give 41.
        nD = CInt(azD - azG) + 1
        ini = 0
        ' Altitude lines are 10° apart, starting at 0°. For example, LHtMax = 65 gives 7 lines,
        ' from 0° to 60°.
        NColHaut = CInt(Fix(LHtMax / 10)) + 1
        LimiteHt = HauteurTable - DistBH

        upTBHt = nD - 1
        ReDim TBHt(0 To NColHaut + 1, 0 To upTBHt)
        'Chaine et Hauteur
        For j = 1 To NColHaut '(1->nhauteur de tableau de la boucle en hauteur)
            TBHt(1, j).Hteur = Chaine & (j - 1) * 10 & Chaine1
        Next j

        For j = 0 To upTBHt
            Angle = CInt(Abs(azG) + j)
            Chaine = "° Ouest"
            TBHt(1, j).Azi = Angle & Chaine 'X
            TBHt(1, j).Aa = Angle

            ' This is a gnomonic projection of the azimuth onto the wall. With Angle minus the
            ' declination equal to 45°, x = StyleDroitinac and Coté = 1.414 × StyleDroitinac.
            ' angleDécli is subtracted from radians, so it must already be in radians.
            tang1 = Math.Tan(Angle * PI / 180 - angleDécli) * StyleDroitinac
            TBHt(1, j).Coté = StyleDroitinac / Math.Cos(Angle * PI / 180 - angleDécli)
            TBHt(1, j).CooX = tang1
            TBHt(1, j).HtX = Format(tang1, "#0.0000")
            ' An azimuth whose x falls outside [-DistBG, DistBD] is cleared. The Nothing in Azi
            ' then blanks that column on every altitude line.
            If TBHt(1, j).CooX > CSng(DistBD) Or TBHt(1, j).CooX < CSng(-DistBG) Then
                'saisie effacement DistBD
                TBHt(1, j).Azi = Nothing
                TBHt(1, j).Aa = 0
                TBHt(1, j).Coté = 0
                TBHt(1, j).CooX = 0
                TBHt(1, j).HtX = "     --     "
            End If
        Next j

        For k = 1 To NColHaut '(1->nhauteur de tableau de la boucle en hauteur)
            For j = 0 To upTBHt
                ' ini starts at 0, so the first altitude line is the horizon at y = 0. For
                ' example, at 30° with Coté = 1, y = -0.577.
                tang = TBHt(1, j).Coté * -Math.Tan(ini * 10 * PI / 180)

                ' With the Centre option, the whole grid is shifted down by Dlty before the lower
                ' limit is tested.
                If optXYCentre.Checked = True Then
                    tang = tang - Dlty
                End If
                TBHt(k, j).CooY = tang
                TBHt(k, j).HtY = Format(tang, "#0.0000")
                If TBHt(1, j).Azi = Nothing Then
                    TBHt(k, j).HtY = "     --     "
                End If
                If tang < -LimiteHt Then
                    TBHt(k, j).CooY = 0
                    TBHt(k, j).HtY = "     --     "
                End If
            Next j
            ini = ini + 1
        Next k

        ' Only the row-1 labels from AzDbis onward are blanked here. Their CooY values stay.
        If azD < azGbis Then 'L'azimut est situé à gauche du mur 2 .   
            iniDeb = CInt(AzDbis - azG) + 1
            iniFin = upTBHt
            For j = iniDeb To iniFin
                TBHt(1, j).HtY = "     --     "
            Next j
        End If

        '----------------------------------------------------------------------------------------Mur
        NORDNordOuest_INACCESSIBLE_HAUTEURfiltre_cas4()

        '----TiDHaut=angle coin inf droit réel (Azimut et hauteur)
        upTiDHaut = NColHaut
        ReDim TiDHaut(1, upTiDHaut)
        Dim kini As Integer
        Dim kfin As Integer
        ' Each line from 10° up is labelled at the middle of its first and last visible points.
        ' When these coincide, this line and all higher ones get no label.
        For k = 2 To NColHaut '2
            kini = 0 : kfin = 0
            For j = 0 To upTBHt
                If TBHt(k, j).HtY <> "     --     " Then
                    kini = j
                    Exit For
                End If
            Next j
            For j = upTBHt To 0 Step -1
                If TBHt(k, j).HtY <> "     --     " Then
                    kfin = j
                    Exit For
                End If
            Next j
            If kini = kfin Then Exit For
            ' CInt rounds a half to the even integer, so the label column is not always the upper
            ' middle. For example, kini = 3 and kfin = 8 give 5.5, which rounds to 6, while kini =
            ' 2 and kfin = 7 give 4.5, which rounds to 4.
            j = CInt((kfin + kini) / 2)
            TiDHaut(1, k).Titre = "+ " & ((k - 1) * 10) & "°"
            TiDHaut(1, k).X = TBHt(1, j).CooX
            tang1 = TBHt(k, j).CooY
            ' A Y of 0 marks a hidden point, so that point gets no label.
            If tang1 = 0 Then
                TiDHaut(1, k).Titre = Nothing
            End If
            If tang1 < -LimiteHt Then
                tang1 = tang1 * 2
            End If
            TiDHaut(1, k).Y = tang1
        Next k

        ' The wall filter must run before the label search, because the search reads the HtY
        ' values the filter sets. The flags are set before the grid and drawing routines that
        ' follow.
        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False
        GrilleHauteur()
        NORDNordOuest_INACCESSIBLE_HAUTEURdessin_cas4()
    End Sub

#End Region
End Class
