Imports System.Math

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    Private Sub NORDNordEst_INACCESSIBLE_HAUTEURdessin_cas2()
        'CAS 2: PAS D'ANGLE NORD NORD-EST SUR L'ABSCISSE DES AZIMUTHS
        Dim ChH, Te1, k2, Le1 As Integer
        Dim rH1, rH2, rH3 As Single
        rH1 = uTCx * 2
        rH2 = uTCx * 4
        rH3 = uTCx * 5
        upDHaut = upTBHt
        ReDim DHaut(NColHaut, upDHaut)
        ChH = 1
        flag1plage = True : flag2plages = False
        For Te1 = 0 To upTBHt - 1
            For k2 = 1 To NColHaut
                'TEST sur la valeur de "HtY" pour ne mettre les Hauteurs qu'il faut dans le tableau DHaut
                If TBHt(k2, Te1).HtY <> "     --     " Then
                    DHaut(k2, ChH).R = rH1
                    DHaut(k2, ChH).X = TBHt(1, Te1).CooX - rH1 / 2
                    DHaut(k2, ChH).Y = TBHt(k2, Te1).CooY + rH1 / 2
                    '-----------------------------------------
                    If TBHt(1, Te1).Aa / 10 - Fix(TBHt(1, Te1).Aa / 10) = 0.5 Then
                        DHaut(k2, ChH).R = rH2
                        DHaut(k2, ChH).X = TBHt(1, Te1).CooX - rH2 / 2
                        DHaut(k2, ChH).Y = TBHt(k2, Te1).CooY + rH2 / 2
                    End If
                    '-----------------------------------------
                    If TBHt(1, Te1).Aa / 10 - Fix(TBHt(1, Te1).Aa / 10) = 0 Then
                        DHaut(k2, ChH).R = rH3
                        DHaut(k2, ChH).X = TBHt(1, Te1).CooX - rH3 / 2
                        DHaut(k2, ChH).Y = TBHt(k2, Te1).CooY + rH3 / 2
                    End If
                    ' A point on xCe gets R, X and Y of 0, so no dot is drawn there.
                    If TBHt(1, Te1).CooX = xCe Then '----modif 25
                        DHaut(k2, ChH).R = 0
                        DHaut(k2, ChH).X = 0
                        DHaut(k2, ChH).Y = 0
                    End If
                    '----------------------------------
                End If
            Next k2
            ' ChH advances on every row, even when all columns are "--", so DHaut row Te1+1 stays
            ' aligned with TBHt row Te1.
            ChH = ChH + 1
        Next Te1
        ' MOUVEMENT pour centrer les noms des heures.
        If Abs(Latitude) > 30 * JP_DDR Then '-HR1-La5
            ' Titles shift left by half their length. Left-side ones (X<=0) shift 9 times more.
            ' Example: a 4-character title moves 18·uTCx on the left and 2·uTCx on the right.
            ' Above 30° latitude the drop is 13 units, otherwise 15.
            For Te1 = 1 To upTiDHaut
                Le1 = Len(TiDHaut(1, Te1).Titre)
                Dim uu As Single = Le1
                If TiDHaut(1, Te1).X <= 0 Then
                    TiDHaut(1, Te1).X = TiDHaut(1, Te1).X - (uu / 2) * 9 * uTCx
                    TiDHaut(1, Te1).Y = TiDHaut(1, Te1).Y + 13 * ((uTCx + uTCy) / 2)
                End If
                If TiDHaut(1, Te1).X > 0 Then
                    TiDHaut(1, Te1).X = TiDHaut(1, Te1).X - (uu / 2) * uTCx
                    TiDHaut(1, Te1).Y = TiDHaut(1, Te1).Y + 13 * ((uTCx + uTCy) / 2)
                End If
            Next Te1
        End If
        If Abs(Latitude) <= 30 * JP_DDR Then '-HR1-La5
            For Te1 = 1 To upTiDHaut
                Le1 = Len(TiDHaut(1, Te1).Titre)
                Dim uu As Single = Le1
                If TiDHaut(1, Te1).X <= 0 Then
                    TiDHaut(1, Te1).X = TiDHaut(1, Te1).X - (uu / 2) * 9 * uTCx
                    TiDHaut(1, Te1).Y = TiDHaut(1, Te1).Y + 15 * ((uTCx + uTCy) / 2)
                End If
                If TiDHaut(1, Te1).X > 0 Then
                    TiDHaut(1, Te1).X = TiDHaut(1, Te1).X - (uu / 2) * uTCx
                    TiDHaut(1, Te1).Y = TiDHaut(1, Te1).Y + 15 * ((uTCx + uTCy) / 2)
                End If
            Next Te1
        End If
    End Sub
    '----------------------------------------------------------------------
    Private Sub NORDSudOuest_INACCESSIBLE_LimitesAziHt_cas3()
        'LIMITES AZIMUTHS MINI ET MAXI ENTRE:
        '1- le BD et les Enveloppes solsticiales asymétriques
        Call CourbesENVELOPPESinac()
        Dim RécliD As Double
        RécliD = RécupDécli * JP_RDD
        angleDécli = RécupDécli
        '-----------------------------------
        DistBD = LargeurTable - DistBG
        ' The 0.01 margin keeps the extreme limits strictly inside the borders.
        DstGauche = DistBG - 0.01
        DstDroite = DistBD - 0.01
        '-----------------------------------
        Dim xGg As Double = (XminPlage - 0.01) - XSdC
        Dim xDr As Double = (XmaxPlage + 0.01) - XSdC
        'Recadrage inverse au cas où le mouvement SdC déborderait l'emplacement des pts jour
        If xGg < -DstGauche Then xGg = -DstGauche
        If xDr > DstDroite Then xDr = DstDroite
        '-----------------------------------
        aG = Atan(xGg / StyleDroitinac) * JP_RDD
        aD = Atan(xDr / StyleDroitinac) * JP_RDD
        '------------------------------------------------------------------------------
        '2- la Limite à la fonction: azimuth=0° sud avec la hauteur minimale couvrant la plage de variation du Soleil
        '-------------------------------------------------------
        'Recherche de l'intersection du Soleil et du BD avec l'angle d'inclinaison phi du style
        'Egalite de : y=x(tan Phi)^-1      avec      x=(ytan Phi)^-1 .....à résoudre pour Récup=phi
        Phi = Abs(RécupLat)
        DécliSol = JP_JUIN * JP_GR
        ' Asin returns NaN if its argument leaves [-1, 1].
        Angle = Asin(Sin(Phi + DécliSol) - Cos(Phi + DécliSol) * Tan(Phi))
        Angle = Angle * JP_RDD + 1 '----10/5/25
        Angle = 90 + Angle
        azGbis = Math.Round(Angle)
        '-------------------------------------------------------
        azG = -aG - RécliD
        azD = aD + RécliD
        'Arrondi par défaut ou par excès
        azG = Math.Round(azG)
        'RECTIFICATION1 DU BUG CONCERNANT l'azimut du cas3 et 4----------------------
        azD = Math.Round(azD)
        '----------------------------------------------------------------------------
        Tx3 = CStr(azD) : Tx4 = "° Ouest"
        ' azD is always labelled Ouest. A positive azG adds a 0°Sud stop, a negative azG is shown
        ' as a west angle, and zero starts at 0°Sud.
        If azG > 0 Then
            Tx1 = CStr(azG) : Tx2 = "° Est"
            txtLimitAzi.Text = "De " + Tx1 + Tx2 + "  à  0°Sud" + "  et  " + Tx3 + Tx4
        End If
        If azG <= 0 Then
            Dim aaxx As Double = azG * -1
            If aaxx > 0 Then
                Tx1 = CStr(aaxx) : Tx2 = "° Ouest"
                txtLimitAzi.Text = "De " + Tx1 + Tx2 + "  à  " + Tx3 + Tx4
            End If
            If aaxx = 0 Then
                txtLimitAzi.Text = "De " + " 0°Sud" + "  à" + Tx3 + Tx4
            End If
        End If
        '------------------------------------------
        Call NORDSudOuest_INACCESSIBLE_AZIMUTH_cas3()
    End Sub
    Private Sub NORDSudOuest_INACCESSIBLE_AZIMUTH_cas3()
        'Use: flagAzimut
        Dim dag, NC, hc, Li1 As Integer
        Dim xg, BY As Double
        ' CInt rounds halves to even and Math.Floor takes the lower ten. Example: azG=34, azD=47
        ' gives dag=CInt(8.1)=8, NColAzi=9 and nG=Floor(3.4)*10=30, so the columns run 30, 20,
        ' ... -50.
        dag = CInt((azG + azD) / 10) : nG = CInt(Math.Floor(azG / 10) * 10)
        NColAzi = dag + 1
        '-------------------
        upTBAzi = LHtMax + 4
        ' ReDim clears earlier contents. The first dimension is fixed at 19, so NColAzi must stay
        ' within it.
        ReDim TBAzi(19, upTBAzi)
        ReDim TDAzi(19, 1)
        '-------------------
        Angle = nG
        For NC = 1 To NColAzi 'nombre de colonnes du tableau
            '-------------------------------------Donner la valeur des azimuths dans TBAzi(nC,1)
            Dim azLieu, azLieuCourt As String
            If Angle > 0 Then
                azLieu = "° Est" : azLieuCourt = "°E."
                TBAzi(NC, 1).Azi = CStr(Angle) + azLieu
                TDAzi(NC, 1).Titre = CStr(Angle) + azLieuCourt
            End If
            If Angle < 0 Then
                azLieu = "° Ouest" : azLieuCourt = "°O."
                TBAzi(NC, 1).Azi = CStr(-Angle) + azLieu
                TDAzi(NC, 1).Titre = CStr(-Angle) + azLieuCourt
            End If
            If Angle = 0 Then
                azLieu = "° Sud" : azLieuCourt = "°S."
                TBAzi(NC, 1).Azi = CStr(Angle) + azLieu
                TDAzi(NC, 1).Titre = CStr(Angle) + azLieuCourt
            End If
            '---------------------------------------Donner la valeur du coté de l'azimuth dans TBAzi(nC,3).Coté
            '-----------attention si Angle est# 0, le coté du triangle rectangle est donné par
            xg = -(Tan((Angle * JP_DDR) + angleDécli)) * StyleDroitinac
            TBAzi(NC, 3).Coté = StyleDroitinac / Cos((Angle * JP_DDR) + angleDécli)
            '-----------Donner la valeur de X(CI) dans TBAzi(nC,4).CooX
            'attention xg utilisée pour incrémenter DepX pour le dessin
            TBAzi(NC, 4).CooX = xg
            '-----------Donner les Titres des valeurs de X(CI)
            TBAzi(NC, 2).AziX = "x= " + Format(xg, "#0.0000")
            '-----------Faire disparaitre les valeurs extérieures au BD
            If TBAzi(NC, 4).CooX >= CSng(DistBD) Or TBAzi(NC, 4).CooX <= CSng(-DistBG) Then
                TBAzi(NC, 1).Azi = Nothing : TDAzi(NC, 1).Titre = Nothing
                TBAzi(NC, 3).Coté = 0
                TBAzi(NC, 4).CooX = 0 : TBAzi(NC, 2).AziX = "     --     "
            End If
            '------------Incrémenter l'azimuth de 10 Degrés
            Angle = Angle - 10
        Next NC
        '-------------------------------------Donner les valeurs des hauteurs par incrémentation dans TBAzi(nG,hc)
        hc = 3 '1er hc et 2ème =titres
        'REDIMENSION:
        LimiteHt = HauteurTable - DistBH
        For Li1 = 1 To upTBAzi - 3
            Lim = 0
            ' Aa at index a holds a, so the dot sizing below reads altitude a as TBAzi(1, a).Aa.
            ' Index 0 is never set and stays 0, so the 0° row counts as a multiple of 10.
            TBAzi(1, Li1).Aa = Li1
            For NC = 1 To NColAzi
                ' Row hc holds altitude hc-3 degrees, and Y grows downward, so BY is negative
                ' above the base line. Example: Coté 10 at altitude 45° (hc = 48) gives BY = -10.
                BY = TBAzi(NC, 3).Coté * -(Tan((hc - 3) * JP_DDR))
                TBAzi(NC, hc).CooY = BY
                TBAzi(NC, hc).AziY = Format(BY, "#0.0000")
                'Filtrage des valeurs
                '1er filtrage :---------------------------------------------
                If TBAzi(NC, 1).Azi = Nothing Then
                    TBAzi(NC, hc).AziY = "     --     "
                End If
                ' Points above the table ceiling are zeroed, so they add nothing to Lim.
                If BY < -LimiteHt Then 'LimiteHt: c'est la hauteur qui délimite le plafond.
                    BY = 0 : TBAzi(NC, hc).CooY = BY : TBAzi(NC, hc).AziY = "     --     "
                End If
                '-----------------------------------------------------------
                Lim = Lim + BY
            Next NC
            If Li1 > 4 Then
                If Lim = 0 Then 'instruction destinée à éliminer la hauteur 90°ele. 'Arcsin(1), ce qui libère une ligne
                    ' Rows beyond altitude 4° stop at the first row where every column is zero.
                    ' ReDim Preserve keeps the data and shrinks only the last dimension, which is
                    ' the one allowed to change.
                    upTBAzi = Li1 + 2 'nouvelle redimension
                    ReDim Preserve TBAzi(19, upTBAzi)
                    Exit For
                End If
            End If
            hc = hc + 1
        Next Li1
        '-------------------------------------------------------------------Ajout15d19
        If TBAzi(NColAzi, 4).CooX < 0 Then
            'L'azimuth 30° Ouest est le dernier élément du tableau TBAzi(19,n).CooX
            'elle contient obligatoirement la valeur Nothing
            'remarquez l'instruction ajoutée ci-dessous:-----------------------ajout1/5/d19
            For Li1 = 1 To upTBAzi
                TDAzi(NColAzi, 1).Titre = Nothing 'arrive en fin de courbe
                TBAzi(NColAzi, Li1).CooY = 0 : TBAzi(NColAzi, Li1).AziY = "     --     "
            Next Li1
        End If
        '-------------------------------------------------
        'Filtrage des courbes sortant des BDs
        Call NORDSudOuest_INACCESSIBLE_AZIMUTHfiltre_cas3()
        ' Runs after the filter, which still reads row 4, so row 3 gets the final X of each
        ' column.
        For NC = 1 To NColAzi
            TBAzi(NC, 3).CooX = TBAzi(NC, 4).CooX
        Next
        flagAzimut = True
        'affichage des grilles
        Call GrilleAzimut()
        Call NORDSudOuest_INACCESSIBLE_AZIMUTHdessin_cas3()
    End Sub
    ''' <summary>
    ''' Hides height points of each azimuth curve lying outside the December (TAtab) and June
    ''' (TGtab) envelopes. A hidden point has CooY=0 and AziY "--".
    ''' </summary>
    Private Sub NORDSudOuest_INACCESSIBLE_AZIMUTHfiltre_cas3()
        Dim k1, k2, k As Integer
        Dim XX1, YY1, XX2, YY2, HCX, HCY As Single
        Dim a1, a2 As Double

        '----AJOUT2707: Filtrage pour la cloche d'été à mi-pente*****
        Dim AMidPente As Single
        Dim AMidPenteJuin As Single
        For k = 0 To upTAtab - 2    'les 2 pts sont joints
            AMidPente = 0
            XX1 = TAtab(k).X : YY1 = TAtab(k).Y           'Pt pour vu au couchant
            XX2 = TAtab(k + 1).X : YY2 = TAtab(k + 1).Y   'Pt suivant pour vu au levant
            If XX2 = 0 And YY2 = 0 Then Exit For 'Ajout042
            If XX1 > XX2 Then AMidPente = TAtab(k).Y : Exit For
        Next k
        '-------------- Décembre-------------------------------
        If xDécembre <= DécembreX Then
            ' The loop reads k+1 up to upTAtab, so TAtab must have an element at index upTAtab.
            For k = 0 To upTAtab - 1    'les 2 pts sont joints
                XX1 = TAtab(k).X : YY1 = TAtab(k).Y           'Pt pour vu au couchant
                XX2 = TAtab(k + 1).X : YY2 = TAtab(k + 1).Y   'Pt suivant pour vu au levant
                If XX2 = 0 And YY2 = 0 Then Exit For 'Ajout042
                For k1 = 1 To NColAzi
                    For k2 = 0 To upTBAzi
                        HCX = TBAzi(k1, 4).CooX : HCY = TBAzi(k1, k2).CooY  '----modif051a
                        'Test: Effacer la partie supérieure <> "      -    " de la courbe en cas d'ombre portée (le CI par exemple)======
                        If HCX < xDécembre And upTAtab > 1 Then
                            'Mise en évidence des ombres portées sur la Coupole
                            If HCY > yDécembre Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                            '---------06092024
                            '--------new modif pour supprimer la diagonale
                            If yDécembre < yJuin Then
                                If HCY < yDécembre Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                            End If
                            '---------de 'new   à 'new supprime la diagonale
                            'Mise en cas des ombres portée intérieures
                            Dim aTs, aTi As Double    'Aj301225
                            ' When the two X values are equal, Atan of ±Infinity gives ±π/2. When
                            ' 0/0 gives NaN, the comparison is False and nothing is hidden.
                            aTs = Math.Atan((TAtab(1).Y - yDécembre) / (TAtab(1).X - xDécembre)) : aTi = Math.Atan((yDécembre - HCY) / (xDécembre - HCX))
                            If aTi < aTs Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                        End If

                        ' On a segment going right, a point whose angle from the segment start
                        ' exceeds the segment slope lies past the envelope and is hidden.
                        If XX1 <= XX2 Then
                            If HCX >= XX1 And HCX <= XX2 Then
                                If HCY >= YY2 Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                If HCY >= YY1 And HCY <= YY2 Then
                                    a1 = Math.Atan((YY2 - YY1) / (XX2 - XX1)) : a2 = Math.Atan((HCY - YY1) / (HCX - XX1))
                                    If a2 > a1 Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                End If
                            End If
                        End If
                    Next k2
                Next k1
            Next k
        End If
        '-------------------Juin-------------------------------
        For k = 0 To upTGtab - 2    'les 2 pts sont joints
            AMidPenteJuin = 0
            XX1 = TGtab(k).X : YY1 = TGtab(k).Y         'Pt pour vu au couchant
            XX2 = TGtab(k + 1).X : YY2 = TGtab(k + 1).Y 'Pt suivant pour vu au levant
            ' A point at (0,0) ends the envelope list. Points after it are ignored.
            If XX2 = 0 And YY2 = 0 Then Exit For 'Ajout042
            If XX2 < xJuin Then
                If XX1 < XX2 Then AMidPenteJuin = TGtab(k).Y : Exit For
            End If
        Next k
        ' The June clipping rules differ depending on whether xJuin is left or right of JuinX.
        If xJuin <= JuinX Then '---------modif034
            For k = 0 To upTGtab - 1    'les 2 pts sont joints
                XX1 = TGtab(k).X : YY1 = TGtab(k).Y         'Pt pour vu au couchant
                XX2 = TGtab(k + 1).X : YY2 = TGtab(k + 1).Y 'Pt suivant pour vu au levant
                If XX2 = 0 And YY2 = 0 Then Exit For 'Ajout042
                For k1 = 1 To NColAzi
                    For k2 = 0 To upTBAzi
                        HCX = TBAzi(k1, 4).CooX : HCY = TBAzi(k1, k2).CooY '(06/08 modif051a)
                        If AMidPenteJuin = 0 Then '----Pas de point d'inflexion
                            If HCX > JuinX Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                            If HCX < xJuin And HCY < yJuin Then 'partie la plus basse de la courbe
                                a1 = Math.Atan((TGtab(1).Y - yJuin) / (TGtab(1).X - xJuin)) : a2 = Math.Atan((yJuin - HCY) / (xJuin - HCX))
                                If a2 > a1 Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                            End If
                            If XX1 <= XX2 Then
                                If HCX >= XX1 And HCX <= XX2 Then
                                    If HCY <= YY1 Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                    If HCY >= YY1 And HCY <= YY2 Then
                                        a1 = Math.Atan((YY2 - YY1) / (XX2 - XX1)) : a2 = Math.Atan((HCY - YY1) / (HCX - XX1))
                                        If a2 < a1 Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        '----Il y a un point d'inflexion
                        If AMidPenteJuin <> 0 Then
                            If HCY >= AMidPenteJuin Then '<== Deux cas possibles
                                If HCX > JuinX Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                If HCX >= XX1 And HCX <= XX2 Then
                                    If HCY <= YY1 Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                    If HCY >= YY1 And HCY <= YY2 Then
                                        a1 = Math.Atan((YY2 - YY1) / (XX2 - XX1)) : a2 = Math.Atan((HCY - YY1) / (HCX - XX1))
                                        If a2 < a1 Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                    End If
                                End If
                            End If
                            If HCY < AMidPenteJuin Then '<== HCY < à AMidPente: Deux cas possibles-2
                                If HCY < yJuin And HCX > xJuin Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                If HCX <= XX1 And HCX >= XX2 Then
                                    If HCY >= YY1 Then
                                        a1 = Math.Atan((YY2 - YY1) / (XX1 - XX2)) : a2 = Math.Atan((HCY - YY1) / (XX1 - HCX))
                                        If a2 > a1 Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                    End If
                                End If
                                If HCX > XX1 And HCY >= YY2 Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                            End If
                        End If
                    Next k2
                Next k1
            Next k
        End If
        If xJuin > JuinX Then
            For k = 0 To upTGtab - 1    'les 2 pts sont joints
                XX1 = TGtab(k).X : YY1 = TGtab(k).Y         'Pt pour vu au couchant
                XX2 = TGtab(k + 1).X : YY2 = TGtab(k + 1).Y 'Pt suivant pour vu au levant
                If XX2 = 0 And YY2 = 0 Then Exit For 'Ajout042
                For k1 = 1 To NColAzi
                    For k2 = 0 To upTBAzi
                        HCX = TBAzi(k1, 4).CooX : HCY = TBAzi(k1, k2).CooY '(06/08 modif051a)
                        If AMidPenteJuin <> 0 Then
                            If HCY >= AMidPenteJuin Then '<== Deux cas possibles
                                If HCX > JuinX Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                If HCX >= XX1 And HCX <= XX2 Then
                                    If HCY <= YY1 Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                    If HCY >= YY1 And HCY <= YY2 Then
                                        a1 = Math.Atan((YY2 - YY1) / (XX2 - XX1)) : a2 = Math.Atan((HCY - YY1) / (HCX - XX1))
                                        If a2 < a1 Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                    End If
                                End If
                            End If
                            If HCY < AMidPenteJuin Then '<== HCY < à AMidPente: Deux cas possibles-2
                                If HCX > xJuin Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                If HCY < yJuin And HCX > xJuin Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                If HCX <= XX1 And HCX >= XX2 Then
                                    If HCY >= YY1 Then
                                        a1 = Math.Atan((YY2 - YY1) / (XX1 - XX2)) : a2 = Math.Atan((HCY - YY1) / (XX1 - HCX))
                                        If a2 > a1 Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                        If AMidPenteJuin = 0 Then '----Pas de point d'inflexion
                            If HCX > xJuin Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                            If HCY < yJuin And HCX > xJuin Then 'partie la plus basse de la courbe
                                TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                            End If
                            If HCX <= XX1 And HCX >= XX2 Then
                                If HCY >= YY1 And HCX > JuinX Then
                                    a1 = Math.Atan((YY2 - YY1) / (XX1 - XX2)) : a2 = Math.Atan((HCY - YY1) / (XX1 - HCX))
                                    If a2 > a1 Then TBAzi(k1, k2).CooY = 0 : TBAzi(k1, k2).AziY = "     --     "
                                End If
                            End If
                        End If
                    Next k2
                Next k1
            Next k
        End If

        '-----Filtre sup et inf juste pour sup. les "     --     " qui traine au début et à la fin des courbes.
        For k1 = 1 To NColAzi   ' n colonnes Azi
            For k2 = 0 To 2        'juste au début
                If TBAzi(k1, 0).CooY <> 0 And TBAzi(k1, k2 + 1).AziY = "     --     " Then TBAzi(k1, k2).AziY = "     --     " : Exit For
            Next k2
            For k2 = 0 To upTBAzi - 2
                If TBAzi(k1, k2).AziY = "     --     " And TBAzi(k1, k2 + 1).CooY <> 0 Then
                    If TBAzi(k1, k2 + 2).AziY = "     --     " Then
                        TBAzi(k1, k2 + 1).CooY = 0 : TBAzi(k1, k2 + 1).AziY = "     --     " : Exit For '-----modif25
                    End If
                End If
            Next k2
        Next k1
    End Sub
    Private Sub NORDSudOuest_INACCESSIBLE_AZIMUTHdessin_cas3()
        'DEFINITION DES DIMENSIONS ET LOCALISATION DES PTS DESSINS
        'Cas4 (Valable aussi pour le cas3 sauf l'usage du "ii" qui déplace de 4 places le sy rapport au cas4)
        'Variables
        Dim k1, k2, k3, L1 As Integer
        Dim rH1, rH2, rH3, S4, S5 As Single
        Dim NAzi As String
        '------------------------------------------------------------------------------
        'définition des dimensions du cercle à dessiner
        rH1 = uTCx * 2
        rH2 = uTCx * 4
        rH3 = uTCx * 5
        upDAzi = upTBAzi
        ReDim DAzi(NColAzi, upDAzi)
        ' Localiser les pts sur X, Y
        k3 = 1 '------------------------------anc51----------------
        ' DAzi row k3 = k2-2, so DAzi row 1 holds altitude 0.
        For k2 = 3 To upDAzi
            For k1 = 1 To NColAzi
                DAzi(k1, k3).R = rH1
                DAzi(k1, k3).X = TBAzi(k1, 4).CooX - rH1 / 2
                DAzi(k1, k3).Y = TBAzi(k1, k2).CooY + rH1 / 2
                ' A hidden point is pushed three table widths to the left so it falls outside the
                ' drawing. The size branches below recompute X and hide by Y instead, on the 0°
                ' row only when row 4's CooY is also 0.
                If TBAzi(k1, k2).CooY = 0 Or TBAzi(k1, k2).CooY = 0 Then
                    DAzi(k1, k3).X = -LargeurTable * 3
                End If
                '------------------------------------------
                If TBAzi(1, k2 - 3).Aa / 10 - Fix(TBAzi(1, k2 - 3).Aa / 10) = 0.5 Then
                    DAzi(k1, k3).R = rH2
                    DAzi(k1, k3).X = TBAzi(k1, 4).CooX - rH2 / 2
                    DAzi(k1, k3).Y = TBAzi(k1, k2).CooY + rH2 / 2
                    If TBAzi(k1, k2).CooY = 0 Then DAzi(k1, k3).Y = -HauteurTable * 3
                End If
                '------------------------------------------
                If TBAzi(1, k2 - 3).Aa / 10 - Fix(TBAzi(1, k2 - 3).Aa / 10) = 0 Then
                    DAzi(k1, k3).R = rH3
                    DAzi(k1, k3).X = TBAzi(k1, 4).CooX - rH3 / 2
                    DAzi(k1, k3).Y = TBAzi(k1, k2).CooY + rH3 / 2
                    If TBAzi(k1, k2).CooY = 0 And (k2 > 3 Or TBAzi(k1, 4).CooY = 0) Then DAzi(k1, k3).Y = -HauteurTable * 3
                End If
            Next k1
            k3 = k3 + 1
        Next k2
        '---Mvt des titres des courbes ajouté le 26-08-2024
        For k1 = 1 To NColAzi
            ' Each title goes above the first visible point of its curve, 26·uTCy up, centred by
            ' half its length times 4·uTCx.
            For k2 = 3 To upDAzi
                If TBAzi(k1, k2).CooY <> 0 Then
                    L1 = Len(TDAzi(k1, 1).Titre) : S4 = L1
                    TDAzi(k1, 1).pAzX = TBAzi(k1, 4).CooX - (S4 / 2) * 4 * uTCx : TDAzi(k1, 1).pAzY = TBAzi(k1, k2).CooY + 26 * uTCy
                    Exit For
                End If
            Next k2
        Next
        ' Keeps the first title before the loop below can clear it.
        NAzi = TDAzi(1, 1).Titre
        For k1 = 1 To NColAzi
            S5 = 0
            For k2 = 3 To upDAzi
                S5 = S5 + TBAzi(k1, k2).CooY
            Next k2
            ' A column with no visible point loses its title and position.
            If S5 = 0 Then
                TDAzi(k1, 1).Titre = Nothing : TDAzi(k1, 1).pAzX = 0 : TDAzi(k1, 1).pAzY = 0
            End If
        Next
        '2509 140150 '010125
        If Latitude > 15 * JP_DDR Then
            If TBAzi(1, 3).CooY = 0 And TDAzi(1, 1).Titre = Nothing Then
                L1 = Len(NAzi) : S4 = L1
                TDAzi(1, 1).Titre = NAzi : TDAzi(1, 1).pAzX = TBAzi(1, 4).CooX - (S4 / 2) * 4 * uTCx : TDAzi(1, 1).pAzY = 0 + 26 * uTCy
            End If
        End If
        flagCHAzi = True
        ' The combined flag is set only once the height table is also done.
        If flagCHHauteur = True Then flagAzimutHauteur = True
    End Sub

End Class
