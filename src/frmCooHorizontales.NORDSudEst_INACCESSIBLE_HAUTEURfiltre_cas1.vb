Partial Public Class frmCooHorizontales

    Inherits System.Windows.Forms.Form


    Private Sub NORDSudEst_INACCESSIBLE_HAUTEURfiltre_cas1()
        Dim I, J, k As Integer
        Dim X1, X2, Y1, Y2 As Single
        Dim X, Y As Single
        Dim Aij, Bij As Double
        Dim tan_p, tan_q As Single

        'CE CAS CORRESPOND A DU NORDSud Est INACCESSIBLE.SOUS LE TROPIQUE de CANCER 
        'LE SOLEIL PEUT SE LEVER AVANT le DÉCOUVRANT OU APRÈS le COUCHANT OUS L'ÉQUATEUR    
        '      AVANT DECOUVRANT ?
        Dim YsdTA, Ysd As Single

        Ysd = 0

        For I = 0 To upTAtab - 2
            YsdTA = 0
            X1 = TAtab(I).X
            Y1 = TAtab(I).Y
            X2 = TAtab(I + 1).X
            Y2 = TAtab(I + 1).Y

            ' A point at (0, 0) ends the table data, so the scan stops there.
            If X2 = 0 And Y2 = 0 Then Exit For

            ' The first segment whose X goes back marks the turning point of the envelope.
            If X1 > X2 Then
                YsdTA = TAtab(I).Y 'ordonnée  du découvrant
                Exit For
            End If
        Next

        If xDécembre <= DécembreX Then
            'LA DÉCLINAISON SOLEIL PEUT ÊTRE NULLE OU POSITIVE->JUIN

            For I = 0 To upTAtab - 1
                ' I + 1 reaches upTAtab here, so TAtab needs an element at that index unless a (0,
                ' 0) point ends the loop earlier.
                X1 = TAtab(I).X
                Y1 = TAtab(I).Y
                X2 = TAtab(I + 1).X
                Y2 = TAtab(I + 1).Y

                If X2 = 0 And Y2 = 0 Then Exit For
                'PLEIN SUD derrière la table ; portions de lignes horaires qui se trouvent au sud des Soleils Locaux 
                For k = 1 To NColHaut
                    For J = 0 To upTBHt
                        X = TBHt(1, J).CooX
                        Y = TBHt(k, J).CooY
                        ' The upTAtab > 1 test keeps the index upTAtab - 2 below at 0 or more.
                        ' These tests do not use segment I, so they repeat once per segment with
                        ' the same result.
                        If X > DécembreX And upTAtab > 1 Then
                            If Y > DécembreY Then
                                ' The marker must be exactly five spaces, two dashes, five spaces.
                                ' The clean-up below and the drawing compare HtY with this exact
                                ' string, so any other spelling leaves the point drawn.
                                TBHt(k, J).CooY = 0
                                'coordy
                                TBHt(k, J).HtY = "     --     "
                                'horaire
                            End If

                            'LA FRACTION N'EST EN FAIT QU'UNE PORTION DE LA TABLE - LE DÉCOUVRANT
                            If DécembreY < JuinY Then
                                If Y < DécembreY Then 'AU SOLSTICE D'ÉTÉ LES LS DOIVENT ÊTRE SOUS LE DÉCOUVRANT
                                    TBHt(k, J).CooY = 0
                                    'coordy
                                    TBHt(k, J).HtY = "     --     "
                                    'horaire
                                End If
                            End If


                            tan_p = (TAtab(upTAtab - 2).Y - DécembreY) / (DécembreX - TAtab(upTAtab - 2).X)

                            tan_q = (DécembreY - Y) / (X - DécembreX)

                            Aij = Math.Atan(tan_p)
                            Bij = Math.Atan(tan_q)
                            ' On this side a point is removed when its angle is smaller than the
                            ' edge's; the TGtab passes remove on Bij > Aij, the opposite side.
                            If Bij < Aij Then
                                TBHt(k, J).CooY = 0
                                'coordy
                                TBHt(k, J).HtY = "     --     "
                                'horaire
                            End If
                        End If

                        ' Only rising segments are tested here; descending ones are handled by the
                        ' later X <= X1 And X >= X2 tests.
                        If X1 <= X2 Then
                            If X >= X1 And X <= X2 Then
                                'PLEIN SUD
                                If Y >= Y1 Then
                                    TBHt(k, J).CooY = 0
                                    'coordy
                                    TBHt(k, J).HtY = "     --     "
                                    'horaire
                                End If

                                If Y <= Y1 And Y >= Y2 Then
                                    tan_p = (Y1 - Y2) / (X2 - X1)
                                    ' When X equals X1 the single-precision division gives
                                    ' infinity, or NaN if Y also equals Y1. Atan then gives π/2 or
                                    ' NaN, and neither is below Aij, so that point is kept.
                                    tan_q = (Y1 - Y) / (X - X1)
                                    Aij = Math.Atan(tan_p)
                                    Bij = Math.Atan(tan_q)

                                    If Bij < Aij Then
                                        TBHt(k, J).CooY = 0
                                        'coordy
                                        TBHt(k, J).HtY = "     --     "
                                        'horaire
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        End If

        'LA DÉCLINAISON DU SOLEIL PEUT ÊTRE NULLE OU NÉGATIVE -> DÉCEMBRE

        For I = 0 To upTGtab - 2
            ' Ysd stays 0 when TGtab has no turning point, and the branches below choose on Ysd =
            ' 0 versus Ysd <> 0.
            Ysd = 0
            X1 = TGtab(I).X
            Y1 = TGtab(I).Y
            X2 = TGtab(I + 1).X
            Y2 = TGtab(I + 1).Y

            If X2 = 0 And Y2 = 0 Then Exit For

            If X1 > X2 Then
                Ysd = TGtab(I).Y 'Ysd ordonnée  du découvrant
                Exit For
            End If
        Next


        If xJuin <= JuinX Then
            'LA DÉCLINAISON SOLEIL PEUT ÊTRE NULLE OU POSITIVE->JUIN
            For I = 0 To upTGtab - 1
                X1 = TGtab(I).X
                Y1 = TGtab(I).Y
                X2 = TGtab(I + 1).X
                Y2 = TGtab(I + 1).Y

                If X2 = 0 And Y2 = 0 Then Exit For

                'PLEIN SUD derrière la table ; portions de lignes horaires qui se trouvent au sud des Soleils Locaux
                For k = 1 To NColHaut
                    For J = 0 To upTBHt
                        X = TBHt(1, J).CooX
                        Y = TBHt(k, J).CooY

                        If Ysd = 0 Then

                            If X < xJuin Then
                                TBHt(k, J).CooY = 0
                                'coordy
                                TBHt(k, J).HtY = "     --     "
                                'horaire
                            End If

                            If X > JuinX Then
                                If Y < JuinY Then
                                    tan_p = (TGtab(upTGtab - 2).Y - JuinY) / (JuinX - TGtab(upTGtab - 2).X)
                                    tan_q = (JuinY - Y) / (X - JuinX)

                                    Aij = Math.Atan(tan_p)
                                    Bij = Math.Atan(tan_q)

                                    If Bij > Aij Then
                                        TBHt(k, J).CooY = 0
                                        'coordy
                                        TBHt(k, J).HtY = "     --     "
                                        'horaire
                                    End If
                                End If
                            End If

                            If X1 <= X2 Then
                                If X >= X1 And X <= X2 Then
                                    If Y <= Y2 Then
                                        TBHt(k, J).CooY = 0
                                        'coordy
                                        TBHt(k, J).HtY = "     --     "
                                        'horaire
                                    End If

                                    If Y <= Y1 And Y >= Y2 Then
                                        tan_p = (Y1 - Y2) / (X2 - X1)
                                        tan_q = (Y1 - Y) / (X - X1)

                                        Aij = Math.Atan(tan_p)
                                        Bij = Math.Atan(tan_q)

                                        If Bij > Aij Then
                                            TBHt(k, J).CooY = 0
                                            'coordy
                                            TBHt(k, J).HtY = "     --     "
                                            'horaire
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        If Ysd <> 0 Then
                            If Y >= Ysd Then
                                If X < xJuin Then
                                    TBHt(k, J).CooY = 0
                                    'coordy
                                    TBHt(k, J).HtY = "     --     "
                                    'horaire
                                End If
                                If X >= X1 And X <= X2 Then
                                    If Y <= Y2 Then
                                        TBHt(k, J).CooY = 0
                                        'coordy
                                        TBHt(k, J).HtY = "     --     "
                                        'horaire
                                    End If
                                    If Y <= Y1 And Y >= Y2 Then
                                        tan_p = (Y1 - Y2) / (X2 - X1)
                                        tan_q = (Y1 - Y) / (X - X1)

                                        Aij = Math.Atan(tan_p)
                                        Bij = Math.Atan(tan_q)

                                        If Bij > Aij Then
                                            TBHt(k, J).CooY = 0
                                            'coordy
                                            TBHt(k, J).HtY = "     --     "
                                            'horaire
                                        End If
                                    End If
                                End If
                            End If

                            If Y < Ysd Then
                                If Y < JuinY And X < JuinX Then
                                    TBHt(k, J).CooY = 0
                                    'coordy
                                    TBHt(k, J).HtY = "     --     "
                                    'horaire
                                End If

                                If X <= X1 And X >= X2 Then
                                    If Y <= Y1 Then
                                        tan_p = (Y1 - Y2) / (X1 - X2)
                                        tan_q = (Y1 - Y) / (X1 - X)
                                        Aij = Math.Atan(tan_p)
                                        Bij = Math.Atan(tan_q)

                                        If Bij < Aij Then
                                            TBHt(k, J).CooY = 0
                                            'coordy
                                            TBHt(k, J).HtY = "     --     "
                                            'horaire
                                        End If
                                    End If
                                End If

                                If X < X2 And Y >= Y2 Then
                                    TBHt(k, J).CooY = 0
                                    'coordy
                                    TBHt(k, J).HtY = "     --     "
                                    'horaire
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        End If

        'LATITUDE> 0 ET DECLINAISON NEGATIVE
        If xJuin > JuinX Then
            ' With Ysd = 0 this pass masks nothing, since every test sits inside Ysd <> 0.
            For I = 0 To upTGtab - 1
                X1 = TGtab(I).X
                Y1 = TGtab(I).Y
                X2 = TGtab(I + 1).X
                Y2 = TGtab(I + 1).Y

                If X2 = 0 And Y2 = 0 Then Exit For

                'PLEIN SUD derrière la table ; portions de lignes horaires qui se trouvent au sud des Soleils Locaux
                For k = 1 To NColHaut
                    For J = 0 To upTBHt
                        X = TBHt(1, J).CooX
                        Y = TBHt(k, J).CooY

                        If Ysd <> 0 Then
                            If Y >= Ysd Then
                                If X < xJuin Then
                                    TBHt(k, J).CooY = 0
                                    'coordy
                                    TBHt(k, J).HtY = "     --     "
                                    'horaire
                                End If

                                If X >= X1 And X <= X2 Then
                                    If Y <= Y2 Then
                                        TBHt(k, J).CooY = 0
                                        'coordy
                                        TBHt(k, J).HtY = "     --     "
                                        'horaire
                                    End If

                                    If Y <= Y1 And Y >= Y2 Then
                                        tan_p = (Y1 - Y2) / (X2 - X1)
                                        tan_q = (Y1 - Y) / (X - X1)
                                        Aij = Math.Atan(tan_p)
                                        Bij = Math.Atan(tan_q)

                                        If Bij > Aij Then
                                            TBHt(k, J).CooY = 0
                                            'coordy
                                            TBHt(k, J).HtY = "     --     "
                                            'horaire
                                        End If
                                    End If
                                End If
                            End If

                            If Y < Ysd Then
                                If Y < JuinY And X < JuinX Then
                                    TBHt(k, J).CooY = 0
                                    'coordy
                                    TBHt(k, J).HtY = "     --     "
                                    'horaire
                                End If

                                If X <= X1 And X >= X2 Then
                                    If Y <= Y1 Then
                                        tan_p = (Y1 - Y2) / (X1 - X2)
                                        tan_q = (Y1 - Y) / (X1 - X)
                                        Aij = Math.Atan(tan_p)
                                        Bij = Math.Atan(tan_q)

                                        If Bij < Aij Then
                                            TBHt(k, J).CooY = 0
                                            'coordy
                                            TBHt(k, J).HtY = "     --     "
                                            'horaire
                                        End If
                                    End If
                                End If

                                If X < X2 And Y >= Y2 Then
                                    TBHt(k, J).CooY = 0
                                    'coordy
                                    TBHt(k, J).HtY = "     --     "
                                    'horaire
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        End If

        'RAMENER A ZÉRO LES portions de courbes en dehors de la table
        For k = 1 To NColHaut
            ' Masking only ever sets a point to 0 plus the marker and never restores it, so the
            ' passes above can mask in any order. This clean-up reads the markers and must run
            ' after all of them. It runs only when row 0 of the column is kept: the first of rows
            ' 1 to 3 found masked blanks the label of the row just before it, leaving CooY.
            J = 0
            Do
                If TBHt(k, 0).CooY <> 0 And TBHt(k, J + 1).HtY = "     --     " Then
                    TBHt(k, J).HtY = "     --     "
                    Exit Do
                End If
                J = J + 1
            Loop While J <= 2

            For J = 0 To upTBHt - 2
                ' Removes the first kept point whose rows on both sides are masked, then stops for
                ' this column; J + 2 reaches upTBHt.
                If TBHt(k, J).HtY = "     --     " And TBHt(k, J + 1).CooY <> 0 Then
                    If TBHt(k, J + 2).HtY = "     --     " Then
                        TBHt(k, J + 1).CooY = 0
                        'coordy
                        TBHt(k, J + 1).HtY = "     --     "
                        'horaire
                        Exit For
                    End If
                End If
            Next

            ' Among the last rows, the first kept point after a masked one loses its label only;
            ' CooY stays, but the drawing skips it.
            For J = upTBHt - 3 To upTBHt - 1
                If TBHt(k, J).HtY = "     --     " And TBHt(k, J + 1).CooY <> 0 Then
                    TBHt(k, J + 1).HtY = "     --     "
                    'horaire
                    Exit For
                End If
            Next
        Next
    End Sub


    Private Sub NORDSudEst_INACCESSIBLE_HAUTEURdessin_cas1()
        Dim I, M, J, L As Integer

        Dim rayM, rayQ, rayH As Single 'rayon de chaque dessin (mois,quin.,heure)

        Dim longueurx As Single

        rayM = uTCx * 2
        rayQ = uTCx * 4
        rayH = uTCx * 5

        upDHaut = upTBHt

        ' ReDim without Preserve drops earlier marks. The bound upTBHt fits L, which ends at
        ' upTBHt.
        ReDim DHaut(NColHaut, upDHaut)
        L = 1

        flag1plage = True '(ie début pour tris personnels sur cadrans)
        flag2plages = False '(ii début pour tri personnels sur cadrans)

        For I = 0 To upTBHt - 1
            For J = 1 To NColHaut
                ' Only HtY decides whether a point is drawn; CooY is not checked, so a point whose
                ' label alone was blanked is skipped too.
                If TBHt(J, I).HtY <> "     --     " Then
                    DHaut(J, L).R = rayM
                    ' The R / 2 offsets follow the radius, so the mark keeps the same placement on
                    ' the point when R changes.
                    DHaut(J, L).X = TBHt(1, I).CooX - rayM / 2
                    DHaut(J, L).Y = TBHt(J, I).CooY + rayM / 2

                    '      plus facile de Tester par rapport aux heures plutôt qu'aux horaires en h,mn,s

                    'POINTS HORAIRES HEURES (SUITE SANS RUPTURE)
                    If TBHt(1, I).Aa / 10 - Fix(TBHt(1, I).Aa / 10) = 0.5 Then
                        DHaut(J, L).R = rayQ
                        DHaut(J, L).X = TBHt(1, I).CooX - rayQ / 2
                        DHaut(J, L).Y = TBHt(J, I).CooY + rayQ / 2
                    End If

                    'POINTS HORAIRES HEURES
                    If TBHt(1, I).Aa / 10 - Fix(TBHt(1, I).Aa / 10) = 0 Then
                        DHaut(J, L).R = rayH
                        DHaut(J, L).X = TBHt(1, I).CooX - rayH / 2
                        DHaut(J, L).Y = TBHt(J, I).CooY + rayH / 2
                    End If
                End If
            Next

            L = L + 1
        Next

        'TITRES AXES MOIS ET APRES LA BOUCLE SUIVANTE LES TITRES ARGENT

        'rentrer l-36 ajouté par critique éventuelle
        If Math.Abs(Latitude) > 0.5235987755982984 Then
            For I = 1 To upTiDHaut
                M = Len(TiDHaut(1, I).Titre)
                longueurx = M
                ' The X <= 0 test must run first: a right title shifted past zero would otherwise
                ' get the left shift too. Left titles move 9 times as far: a 6-character title
                ' moves 27 uTCx left, a right one 3 uTCx. Positions change in place, so a second
                ' call shifts them again.
                If TiDHaut(1, I).X <= 0 Then
                    TiDHaut(1, I).X = TiDHaut(1, I).X - longueurx / 2 * 9 * uTCx
                    ' EN COPENHAGUE  9 UX 
                    TiDHaut(1, I).Y = TiDHaut(1, I).Y + 13 * (uTCx + uTCy) / 2
                End If

                If TiDHaut(1, I).X > 0 Then
                    TiDHaut(1, I).X = TiDHaut(1, I).X - longueurx / 2 * uTCx
                    TiDHaut(1, I).Y = TiDHaut(1, I).Y + 13 * (uTCx + uTCy) / 2
                End If
            Next
        End If

        'rentrer l-36 ajouté par critique éventuelle
        If (Math.Abs(Latitude) <= 0.5235987755982984) Then
            For I = 1 To upTiDHaut
                M = Len(TiDHaut(1, I).Titre)
                longueurx = M
                If TiDHaut(1, I).X <= 0 Then
                    TiDHaut(1, I).X = TiDHaut(1, I).X - longueurx / 2 * 9 * uTCx
                    ' EN COPENHAGUE  9 UX 
                    TiDHaut(1, I).Y = TiDHaut(1, I).Y + 15 * (uTCx + uTCy) / 2
                End If

                If TiDHaut(1, I).X > 0 Then
                    TiDHaut(1, I).X = TiDHaut(1, I).X - longueurx / 2 * uTCx
                    TiDHaut(1, I).Y = TiDHaut(1, I).Y + 15 * (uTCx + uTCy) / 2
                End If
            Next
        End If
    End Sub

    Private Sub NORDNordEst_INACCESSIBLE_LimitesAziHt_cas2()
        'NON DÉFINIE CAS2
        'CE CAS CORRESPOND A LA ZONE ÉQUATORIALE OU IL N' Y A PAS DE LIMITE DE CADRAN
        'LE COUCHANT PRÉCÉDE LE COUCHANT ET LE DÉCOUVRANT PRÉCÈDE LE DÉCOUVRANT
        'exemple:LATITUDE: 0-28 NOV et JANVIER

        CourbesENVELOPPESinac()

        Dim decG As Double
        ' JP_RDD is 180/π, so decG is the declination in degrees.
        decG = Module1.RécupDécli * JP_RDD
        angleDécli = -(Module1.RécupDécli)

        DistBD = Module1.LargeurTable - DistBG
        DstGauche = DistBG - 0.01
        DstDroite = DistBD - 0.01

        Dim XminPlagerestreint As Double
        Dim XmaxPlagerestreint As Double

        ' The range is widened by 0.01 on each side and moved to the style origin XSdC, then
        ' clamped to 0.01 inside each table edge.
        XminPlagerestreint = XminPlage - 0.01 - XSdC
        XmaxPlagerestreint = XmaxPlage + 0.01 - XSdC


        If XminPlagerestreint <= -DstGauche Then XminPlagerestreint = -DstGauche
        ' aG and aD below are atan(x / StyleDroitinac) in degrees; x equal to StyleDroitinac gives
        ' 45.
        If XmaxPlagerestreint >= DstDroite Then XmaxPlagerestreint = DstDroite

        'angle gauche
        aG = Math.Atan(XminPlagerestreint / StyleDroitinac) * JP_RDD

        'angle Droite
        aD = Math.Atan(XmaxPlagerestreint / StyleDroitinac) * JP_RDD

        'PHI : LATITUDE EN RADIANS
        Phi = Math.Abs(Module1.RécupLat)

        'DECLI_SOLEIL AU SOLSTICE D'ÉTÉ EN RADIANS
        DécliSol = Module1.JP_JUIN * JP_GR

        'ANGLE AU SOLSTICE D'ÉTÉ AS A FOR LATITUDE ASCENSION RIGHT ASCENSION
        Module1.Angle = Math.Asin(Math.Sin(Phi + DécliSol) - (Math.Cos(Phi + DécliSol) * Math.Tan(Phi)))

        ' angle convertion en degrés et arrondi
        Module1.Angle = (Module1.Angle * JP_RDD) + 1

        Module1.Angle = 90 + Module1.Angle

        azGbis = Math.Round(Module1.Angle) ' pour mémoire

        ' Azimuth gauche
        azG = decG - aG

        ' Azimuth droite
        azD = decG - aD

        ' arrondissement et conversion degré
        azG = Math.Round(azG)
        ' Math.Round rounds halves to even: 12.5 gives 12, 13.5 gives 14. When XminPlage is below
        ' XmaxPlage, aG is the smaller angle and azG the larger azimuth, so the text reads from
        ' azD to azG.
        azD = Math.Round(azD)

        ' Limitation azimutale
        Module1.Tx1 = CStr(azD)
        Module1.Tx2 = "° Est"
        Module1.Tx3 = CStr(azG)
        Module1.Tx4 = "° Est"

        'LIMITES AZIMUTALES
        txtLimitAzi.Text = "De " + Module1.Tx1 + Module1.Tx2 + "  à " + Module1.Tx3 + Module1.Tx4

        NORDNordEst_INACCESSIBLE_AZIMUTH_cas2() 'aziMuth

        Exit Sub
    End Sub


    Private Sub NORDNordEst_INACCESSIBLE_AZIMUTH_cas2()
        'NON DÉFINIE  CAS2
        'azimuth entre azG et azD pas de 10 °
        'initialisations
        Dim I, N, NPAs As Integer
        Dim Y As Double
        Dim xTAG As Double

        Dim NPAS2 As Integer
        Dim azLieu, azLieuCourt As String
        Dim fractÉquinoxe As Double

        ' CInt rounds halves to even. Example: azG = 47, azD = 12 gives 3.5, rounded to 4, so
        ' NColAzi = 5. nD rounds azD to a multiple of 10: 12 gives 10, 15 gives 20, 25 gives 20.
        NPAS2 = CInt((azG - azD) / 10) 'nbre points debut au sud des solstice d'ETE et DECEMBRE

        nD = CInt(Math.Round(azD / 10) * 10) 'azimuth debut  ** imposé CurHh = 10 qui devrait être entré par boite dédiée ErrHh =1 heures

        NColAzi = NPAS2 + 1 'nbre d'azimuth
        upTBAzi = LHtMax + 4 'nbre d'horaires en sus des azimuths de début et de fin
        ' The column bound 19 caps NColAzi at 19, so azG - azD must stay at or below 185 degrees.
        ' ReDim Preserve below may change only the last bound, so this 19 must not change there.
        ReDim TBAzi(19, upTBAzi)
        ReDim TDAzi(19, 1)

        Angle = nD ' tout début au sud détermination des heures limites MATIN ET SOIR

        For I = 1 To NColAzi

            TBAzi(I, 1).Aa = Angle

            azLieu = "° Est"
            azLieuCourt = "°E."

            TBAzi(I, 1).Azi = CStr(Angle) + azLieu

            TDAzi(I, 1).Titre = CStr(Angle) + azLieuCourt

            'STYLE DROIT
            'DISTANCE AUX ÉQUINOXES SUR ABSCISSES x= tan_a(angle)
            fractÉquinoxe = -(Math.Tan((Angle * JP_DDR) + angleDécli)) * StyleDroitinac
            TBAzi(I, 3).Coté = StyleDroitinac / (Math.Cos((Angle * JP_DDR) + angleDécli)) 'NOM = HypothénuseStyleDroitinac
            'TABLEAU DES AZIMUTS EN X
            TBAzi(I, 4).CooX = fractÉquinoxe

            TBAzi(I, 2).AziX = "x= " + Format(fractÉquinoxe, "#0.0000") 'STYLE DROIT
            ' Columns beyond either table edge are blanked but keep their place, so column numbers
            ' still follow the 10-degree steps.
            If (TBAzi(I, 4).CooX > CSng(DistBD)) Or (TBAzi(I, 4).CooX < CSng(-DistBG)) Then
                TBAzi(I, 1).Azi = Nothing
                TDAzi(I, 1).Titre = Nothing
                TBAzi(I, 3).Coté = 0
                TBAzi(I, 4).CooX = 0 'OP EN PLUS
                'StyleDroit
                TBAzi(I, 2).AziX = "     --     " 'STYLE DROIT
            End If

            'AZIMUTH SUIVANT
            Angle = Angle + 10
        Next

        'KLIMI REPRÉSENTE LES TRIANGLES ADDITIONNÉS DU VISEUR PIN
        'ET RADIANS=>DEGRÉS
        'ANGLESTYLE EST ANGLE AVEC EST SIGNIFIE VERS LA DROITE
        'VILLES AVEC LATITUDES INFÉRIEURES A 31 ET SUPÉRIEURES A -31 (II)
        'DÉCLINAISONS DE - Declimax à +Declimax
        'LA river D 0022 SERT A DÉTERMINER ET L1 ET L3 (tan_A = L3/L1)

        '     En+TAxx=TATay ce qui sera une variable en tan
        ' associée à TAMA de symbole Vinclix en degrés

        N = 3 ' triangle 1, 2 et filtre triangle 2
        'LA DÉCLINAISON SOLEIL PEUT ÊTRE NULLE OU POSITIVE->

        LimiteHt = Module1.HauteurTable - DistBH

        For NPAs = 1 To upTBAzi - 3
            Lim = 0.0R
            TBAzi(1, NPAs).Aa = NPAs

            For I = 1 To NColAzi
                ' N = NPAs + 2, so row N holds the point at (N - 3) degrees: row 3 is always 0,
                ' row 4 is -Coté × tan 1°.
                xTAG = TBAzi(I, 3).Coté * -Math.Tan((N - 3) * JP_DDR)
                TBAzi(I, N).CooY = xTAG
                TBAzi(I, N).AziY = Format(xTAG, "#0.0000")
                If (TBAzi(I, 1).Azi = Nothing) Then TBAzi(I, N).AziY = "     --     "

                Y = xTAG

                ' Points beyond -LimiteHt (HauteurTable - DistBH) fall off the table: they are
                ' zeroed and add 0 to Lim.
                If Y < -LimiteHt Then
                    Y = 0
                    TBAzi(I, N).CooY = 0
                    TBAzi(I, N).AziY = "     --     "
                End If

                Lim = Lim + Y
            Next

            ' Row 3 is 0 in every column, so early sums are always 0 and truncation waits until
            ' NPAs > 4. upTBAzi then becomes NPAs + 2, which is N, the all-zero row just written.
            If NPAs > 4 Then
                If (Lim = 0) Then
                    upTBAzi = NPAs + 2
                    ReDim Preserve TBAzi(19, upTBAzi)
                    Exit For
                End If
            End If

            N = N + 1
        Next

        'INTÉGRATION DES DONNÉES DU FILTRE DE L'ENVELOPPE JOURNALIÈRE 1 =JUIN => À + 11.50 ET DÉCEMBRE A+10.50
        '*********************************************************
        NORDNordEst_INACCESSIBLE_AZIMUTHfiltre_cas2()
        '*********************************************************

        'CETTE PARTIE DÉFINIT L'AVANT ET L'ARRIÈRE DU STYLE DROIT

        For I = 1 To NColAzi
            ' This copy runs after the filter call, so row 3 takes whatever X values row 4 holds
            ' then.
            TBAzi(I, 3).CooX = TBAzi(I, 4).CooX
        Next


        flagAzimut = True

        '*******************************************************************
        GrilleAzimut()  '(courbes horaires, Tracé à partir des champs TBHt(colonne,ligne))
        '******************************************************************
        NORDNordEst_INACCESSIBLE_AZIMUTHdessin_cas2() ' TRACE LES LIGNES azimUthALES
        Exit Sub
    End Sub
End Class
