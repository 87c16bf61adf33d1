' Hides the solar hour points that fall outside the shadow envelopes, turns the kept points into
' marker squares and shifted hour titles, and builds the azimuth limit text and azimuth table for
' the north-west case. The filter walks the envelope polylines TGtab and TAtab one segment at a
' time. It marks each rejected point of TBHt by setting its CooY to 0 and its HtY to the dash
' marker. The drawing routine then copies into DHaut only the points whose HtY is not that marker,
' so the filter must run first. The limits routine sets azG, azD, angleDécli and the table
' distances, then calls the azimuth routine, which reads them to lay out TBAzi columns 10 degrees
' apart and rows one degree apart before its own filter, grid and drawing calls.
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on TBHt in place in three passes. The first uses the right envelope TGtab when xJuin
    ''' is at or right of JuinX. The second uses the left envelope TAtab in one of two exclusive
    ''' branches chosen by comparing xDécembre with DécembreX. The third cleans up isolated points
    ''' in each column. Nothing is returned; each rejected point ends with the dash marker in HtY,
    ''' and usually with CooY 0.
    ''' </summary>
    Private Sub SUDSudEst_INACCESSIBLE_HAUTEURfiltre_cas2()
        '  AVEC OMBRE LIMITE DE HAUTEUR, cas "INACCESSIBLE"

        '  'OPTIONS'
        '  -------
        '  -masquer les parties des azimuts solaires inaccessibles (> Soleil)

        '-------------------------------------------------------------------


        Dim coA As Integer
        Dim coL As Integer, L As Integer
        Dim Xa As Single, Ya As Single
        ' Yo receives the Y of the first envelope vertex after which X starts to increase; it
        ' stays 0 when no such vertex is found, and step B uses 0 to choose its first branch.
        Dim Xb As Single, Yb As Single, Yo As Single
        Dim Xd As Single, Yd As Single
        Dim Tg_limit As Double, Tg_Sol As Double

        '=============================================================
        '   filtre des COURBES DE HAUTEURS solaires:

        '   masquer la partie des courbes située au delà du soleil
        '                       ET
        '   rendre TRANSPARENT des courbes non autorisées

        '=============================================================


        '=========================================================
        ' ETAPE A: zone DROITe
        '         (entre Juin et Décembre)
        '=========================================================

        ' Conditions ::   Enveloppe DROITE
        '                                        ET
        '                 SOLEIL entre 21 juin et 21 décembre

        '==========================================================

        Yo = 0 '     ordonnée origine axe Xdroit(Y=0)

        For coA = 0 To upTGtab - 2  ' TGtab(coA).X= Coté en radians

            Xa = TGtab(coA).X       ' TGtab(coA).Y= AZIMUTutés en radians
            Ya = TGtab(coA).Y
            Xb = TGtab(coA + 1).X
            Yb = TGtab(coA + 1).Y

            ' A next vertex at exactly (0,0) ends the used part of the table, so a real vertex at
            ' the origin would cut the scan short.
            If Xb = 0.0 And Yb = 0.0 Then Exit For

            If Xa < Xb Then
                Yo = TGtab(coA).Y
                Exit For
            End If

        Next coA

        '*****  si SOLEIL entre 21 juin et 21 décembre
        If xJuin >= JuinX Then

            ' Each segment from vertex a to vertex b is tested against every hour point of every
            ' column, so any segment can reject a point.
            For coA = 0 To upTGtab - 1     ' TGtab(coA).X= Coté en radians
                Xa = TGtab(coA).X          ' TGtab(coA).Y= AZIMUTutés en radians
                Ya = TGtab(coA).Y
                Xb = TGtab(coA + 1).X
                Yb = TGtab(coA + 1).Y

                If Xb = 0.0 And Yb = 0.0 Then Exit For

                For coL = 1 To NColHaut          '  NColHaut= n° de la dernière colonne d'azimuts solaires à 0h, 1h, 2h...(paires variables)
                    For L = 0 To upTBHt          '  TBHt(0,coL).CooY= Solstice Juin  ::  TBHt(NColHaut,coA).CooY= Solstice Décembre

                        ' Every column of row L shares the X of column 1; only Y differs per
                        ' column.
                        Xd = TBHt(1, L).CooX
                        ' Yd is read again for each segment, so a later segment sees a point
                        ' rejected by an earlier one with a Y of 0.
                        Yd = TBHt(coL, L).CooY    '** Si sol inacessible, Tbheure(coL,L).CooY=0 (prévu lors du dessin)

                        ' A point left of the June reference is rejected when it is at or above
                        ' JuinY. Below JuinY, the angle from the June point to the point is
                        ' compared with the angle from the June point to the penultimate envelope
                        ' vertex. Example: June point (1, 0.5) and vertex (2, 1.5) give Atan(1) =
                        ' 0.785 rad; point (0, 0.4) gives Atan(0.1) = 0.0997, which is smaller, so
                        ' the point is hidden.
                        If Xd < JuinX And upTGtab > 1 Then      ' Si SOLEIL avant 21juin, ombre droite non visible

                            If Yd >= JuinY Then
                                TBHt(coL, L).CooY = 0
                                TBHt(coL, L).HtY = "     --     "
                            End If

                            ' Both tests use the same Yd, read before the first test changed CooY,
                            ' so exactly one of them applies to each point.
                            If Yd < JuinY Then     ' Si SOLEIL avant 21juin
                                Tg_limit = Math.Atan((TGtab(upTGtab - 2).Y - JuinY) / (TGtab(upTGtab - 2).X - JuinX))
                                Tg_Sol = Math.Atan((JuinY - Yd) / (JuinX - Xd))
                                If Tg_Sol < Tg_limit Then
                                    TBHt(coL, L).CooY = 0
                                    TBHt(coL, L).HtY = "     --     "
                                End If
                            End If
                        End If

                        ' Only segments running toward smaller X act here, and only on points
                        ' right of JuinX that lie in the segment's X span. Points at or above Ya
                        ' are hidden, and points between Yb and Ya are hidden when above the line
                        ' through a and b. Example: a (2, 1), b (1, 0), point (1.5, 0.2) give a
                        ' segment angle of Atan(1) = 0.785 and a point angle of Atan(0.8 / 0.5) =
                        ' 1.012, which is not smaller, so the point stays.
                        If Xa >= Xb And Xd > JuinX Then
                            If Xd <= Xa And Xd >= Xb Then   '*** SOLEIL entre 21 juin et 21 décembre

                                If Yd >= Ya Then
                                    TBHt(coL, L).CooY = 0
                                    TBHt(coL, L).HtY = "     --     "
                                End If
                                If Yd <= Ya And Yd >= Yb Then
                                    ' When Xa equals Xb the floating division gives an infinity,
                                    ' or NaN if Ya equals Yb too, instead of an error; Atan then
                                    ' yields π/2 or NaN, and a NaN comparison is false, so the
                                    ' point stays.
                                    Tg_limit = Math.Atan((Ya - Yb) / (Xa - Xb))
                                    Tg_Sol = Math.Atan((Ya - Yd) / (Xa - Xd))
                                    If Tg_Sol < Tg_limit Then
                                        TBHt(coL, L).CooY = 0
                                        TBHt(coL, L).HtY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                    Next L
                Next coL

            Next coA
        End If
        '========================================================================

        '=========================================================
        ' ETAPE B: zone GAUCHE SUD
        '         (entre 21 Décembre et 21 juin)
        '=========================================================

        ' Conditions :: SOLEIL entre 21 Décembre et 21 juin

        '==========================================================

        '*****  GAUCHE enveloppe SUD

        Yo = 0

        ' Runs the same scan as step A, now over TAtab. Example: X values 0.8, 0.6, 0.7 make the
        ' second pair the first rising one, so Yo is TAtab(1).Y.
        For coA = 0 To upTAtab - 2  ' TAtab(coA).X= Coté en radians

            Xa = TAtab(coA).X       ' TAtab(coA).Y= AZIMUTutés en radians
            Ya = TAtab(coA).Y
            Xb = TAtab(coA + 1).X
            Yb = TAtab(coA + 1).Y

            If Xb = 0.0 And Yb = 0.0 Then Exit For

            If Xa < Xb Then
                Yo = TAtab(coA).Y
                Exit For
            End If

        Next coA

        '*****  si SOLEIL entre 21 Décembre et 21 juin
        If xDécembre >= DécembreX Then

            ' Runs when xDécembre is at or right of DécembreX; the inner branch depends on whether
            ' Yo is 0.
            For coA = 0 To upTAtab - 1     ' TAtab(coA).X= Coté en radians
                Xa = TAtab(coA).X          ' TAtab(coA).Y= AZIMUTutés en radians
                Ya = TAtab(coA).Y
                Xb = TAtab(coA + 1).X
                Yb = TAtab(coA + 1).Y

                If Xb = 0.0 And Yb = 0.0 Then Exit For

                For coL = 1 To NColHaut          '  NColHaut= n° de la dernière colonne d'azimuts solaires à 0h, 1h, 2h...(paires variables)
                    For L = 0 To upTBHt          '  TBHt(0,coL).CooY= Solstice Juin  ::  TBHt(NColHaut,coA).CooY= Solstice Décembre

                        Xd = TBHt(1, L).CooX
                        Yd = TBHt(coL, L).CooY    '** Si sol inacessible, Tbheure(coL,L).CooY=0 (prévu lors du dessin)

                        '*******   SI  ENVELOPPE CENTRALE HORIZONTALE

                        If Yo = 0 Then
                            ' With no rising segment, every point right of xDécembre is hidden. A
                            ' point left of DécembreX and below DécembreY is hidden when its angle
                            ' from the December point exceeds the angle to the penultimate TAtab
                            ' vertex, which is the reverse of the comparison used on the June
                            ' side.
                            If Xd > xDécembre Then
                                TBHt(coL, L).CooY = 0
                                TBHt(coL, L).HtY = "     --     "
                            End If

                            If Xd < DécembreX Then
                                If Yd < DécembreY Then
                                    Tg_limit = Math.Atan((TAtab(upTAtab - 2).Y - DécembreY) / (TAtab(upTAtab - 2).X - DécembreX))
                                    Tg_Sol = Math.Atan((DécembreY - Yd) / (DécembreX - Xd))
                                    If Tg_Sol > Tg_limit Then
                                        TBHt(coL, L).CooY = 0
                                        TBHt(coL, L).HtY = "     --     "
                                    End If
                                End If
                            End If
                            ' Inside a segment running toward smaller X, points at or below Yb are
                            ' hidden, and points between Yb and Ya are hidden when below the
                            ' segment line, so the upper side is kept.
                            If Xd >= DécembreX And Xa >= Xb Then
                                If Xd <= Xa And Xd >= Xb Then
                                    If Yd <= Yb Then
                                        TBHt(coL, L).CooY = 0
                                        TBHt(coL, L).HtY = "     --     "
                                    End If
                                    If Yd <= Ya And Yd >= Yb Then
                                        Tg_limit = Math.Atan((Ya - Yb) / (Xa - Xb))
                                        Tg_Sol = Math.Atan((Ya - Yd) / (Xa - Xd))
                                        If Tg_Sol > Tg_limit Then
                                            TBHt(coL, L).CooY = 0
                                            TBHt(coL, L).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        '********************************************
                        If Yo <> 0 Then


                            ' Points at or above Yo are hidden right of xDécembre, and inside a
                            ' segment's X span they are hidden when on or below the segment. The
                            ' span test Xb ≤ Xd ≤ Xa cannot hold when Xa < Xb, so only segments
                            ' with Xa ≥ Xb act here.
                            If Yd >= Yo Then
                                If Xd >= xDécembre Then
                                    TBHt(coL, L).CooY = 0
                                    TBHt(coL, L).HtY = "     --     "
                                End If
                                If Xd <= Xa And Xd >= Xb Then
                                    If Yd <= Yb Then
                                        TBHt(coL, L).CooY = 0
                                        TBHt(coL, L).HtY = "     --     "
                                    End If
                                    If Yd <= Ya And Yd >= Yb Then
                                        Tg_limit = Math.Atan((Ya - Yb) / (Xa - Xb))
                                        Tg_Sol = Math.Atan((Ya - Yd) / (Xa - Xd))
                                        If Tg_Sol > Tg_limit Then
                                            TBHt(coL, L).CooY = 0
                                            TBHt(coL, L).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If

                            ' Points below Yo are hidden right of DécembreX. Inside a segment
                            ' whose X increases, they are hidden at or above Ya, or between the
                            ' two ends when above the segment line.
                            If Yd < Yo Then
                                If Xd > DécembreX Then
                                    TBHt(coL, L).CooY = 0
                                    TBHt(coL, L).HtY = "     --     "
                                End If
                                If Yd < DécembreY And Xd > DécembreX Then
                                    TBHt(coL, L).CooY = 0
                                    TBHt(coL, L).HtY = "     --     "
                                End If
                                If Xd >= Xa And Xd <= Xb Then
                                    If Yd >= Ya Then
                                        TBHt(coL, L).CooY = 0
                                        TBHt(coL, L).HtY = "     --     "
                                    End If
                                    If Yd <= Ya And Yd >= Yb Then
                                        Tg_limit = Math.Atan((Ya - Yb) / (Xb - Xa))
                                        Tg_Sol = Math.Atan((Ya - Yd) / (Xd - Xa))
                                        If Tg_Sol < Tg_limit Then
                                            TBHt(coL, L).CooY = 0
                                            TBHt(coL, L).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next L
                Next coL
            Next coA
        End If

        '*****  si SOLEIL avant le 21 Décembre
        If xDécembre < DécembreX Then

            ' Applies the same tests as the branch for a nonzero Yo above, here when xDécembre is
            ' left of DécembreX; when Yo is 0 this pass leaves TBHt unchanged.
            For coA = 0 To upTAtab - 1     ' TAtab(coA).X= Coté en radians
                Xa = TAtab(coA).X          ' TAtab(coA).Y= AZIMUTutés en radians
                Ya = TAtab(coA).Y
                Xb = TAtab(coA + 1).X
                Yb = TAtab(coA + 1).Y

                If Xb = 0.0 And Yb = 0.0 Then Exit For

                For coL = 1 To NColHaut
                    For L = 0 To upTBHt

                        Xd = TBHt(1, L).CooX
                        Yd = TBHt(coL, L).CooY

                        If Yo <> 0 Then

                            If Yd >= Yo Then
                                If Xd >= xDécembre Then
                                    TBHt(coL, L).CooY = 0
                                    TBHt(coL, L).HtY = "     --     "
                                End If
                                If Xd <= Xa And Xd >= Xb Then
                                    If Yd <= Yb Then
                                        TBHt(coL, L).CooY = 0
                                        TBHt(coL, L).HtY = "     --     "
                                    End If
                                    If Yd <= Ya And Yd >= Yb Then
                                        Tg_limit = Math.Atan((Ya - Yb) / (Xa - Xb))
                                        Tg_Sol = Math.Atan((Ya - Yd) / (Xa - Xd))
                                        If Tg_Sol > Tg_limit Then
                                            TBHt(coL, L).CooY = 0
                                            TBHt(coL, L).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If

                            If Yd < Yo Then
                                If Xd > DécembreX Then
                                    TBHt(coL, L).CooY = 0
                                    TBHt(coL, L).HtY = "     --     "
                                End If
                                If Yd < DécembreY And Xd > DécembreX Then
                                    TBHt(coL, L).CooY = 0
                                    TBHt(coL, L).HtY = "     --     "
                                End If
                                If Xd >= Xa And Xd <= Xb Then
                                    If Yd >= Ya Then
                                        TBHt(coL, L).CooY = 0
                                        TBHt(coL, L).HtY = "     --     "
                                    End If
                                    If Yd <= Ya And Yd >= Yb Then
                                        Tg_limit = Math.Atan((Ya - Yb) / (Xb - Xa))
                                        Tg_Sol = Math.Atan((Ya - Yd) / (Xd - Xa))
                                        If Tg_Sol < Tg_limit Then
                                            TBHt(coL, L).CooY = 0
                                            TBHt(coL, L).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next L
                Next coL
            Next coA
        End If


        '============================================================
        '   INTERRUPTION(coupure) des COURBES TECHNIQUEMENT inaccessibles
        '============================================================

        For coL = 1 To NColHaut             '* incrémentation horizontale
            '*****  coupure en haut

            For coA = 0 To 2        '*******   rectangle en haut à sauter
                ' Scans rows 0 to 2 from the top. If row 0 still has a Y and one of rows 1 to 3 is
                ' rejected, the row just above the first rejected one gets the marker in HtY only.
                ' If row 0 has a Y of 0 and row 1 is rejected, row 0 is marked. The second test
                ' does not depend on coA, so it can only fire on the first pass. Example: rows 0
                ' and 1 kept and row 2 rejected leads coA 1 to mark row 1.
                If TBHt(coL, 0).CooY <> 0 And TBHt(coL, coA + 1).HtY = "     --     " Then
                    TBHt(coL, coA).HtY = "     --     "
                    Exit For
                End If
                If TBHt(coL, 0).CooY = 0 And TBHt(coL, 1).HtY = "     --     " Then  '******* supprime le rectangle en haut
                    TBHt(coL, 0).HtY = "     --     "
                    Exit For
                End If
            Next coA
            '*****  coupure au milieu

            For coA = 0 To upTBHt - 2
                ' Rejects a lone point that still has a Y when the rows just above and below it
                ' are marked, then stops scanning that column, so only the first such gap per
                ' column is closed.
                If TBHt(coL, coA).HtY = "     --     " And TBHt(coL, coA + 1).CooY <> 0 Then
                    If TBHt(coL, coA + 2).HtY = "     --     " Then      '*******   rectangle à sauter
                        TBHt(coL, coA + 1).CooY = 0
                        TBHt(coL, coA + 1).HtY = "     --     "
                        Exit For
                    End If
                End If
            Next coA

            '*** filtre des dernières valeurs de chaque colonne

            For coA = upTBHt - 3 To upTBHt - 1
                ' After the first marked row among the last rows whose next row still has a Y,
                ' that next row gets the marker in HtY only. This is enough to stop it being
                ' drawn, because the drawing step tests only HtY.
                If TBHt(coL, coA).HtY = "     --     " And TBHt(coL, coA + 1).CooY <> 0 Then
                    TBHt(coL, coA + 1).HtY = "     --     "
                    Exit For
                End If
            Next coA

        Next coL
        '=======================================================
    End Sub


    ''' <summary>
    ''' Copies the kept points of TBHt into DHaut as squares sized by column 1's Aa, then shifts the
    ''' hour titles in TiDHaut by their text length, with offsets that depend on latitude. It reads
    ''' only HtY to tell kept points from rejected ones, so the filter must have run first.
    ''' </summary>
    Private Sub SUDSudEst_INACCESSIBLE_HAUTEURdessin_cas2()
        '  'OPTIONS'
        '  -------

        'AUCUNE

        '-------------------------------------------------------------------

        Const PI As Double = JP_Pi

        Dim coA As Integer
        Dim coL As Integer, L As Integer
        Dim R1 As Single, R2 As Single, TailleRect3 As Single
        Dim Xm As Single
        Dim LatDegré As Double

        ' Marker sides are R1 by default, R2 when Aa / 10 has a fractional part of 0.5, and
        ' TailleRect3 when it has none. Example: Aa 15 gives 1.5 − 1 = 0.5, so R2; Aa 20 gives 0,
        ' so TailleRect3; Aa 13 keeps R1.
        R1 = uTCx * 2
        R2 = uTCx * 4
        TailleRect3 = uTCx * 5

        LatDegré = Math.Abs(Latitude) * (180 / PI)

        '===============================================================

        upDHaut = upTBHt        'upTBHt= limite de lignes d'heure (sans coupure des hc bas)
        ' ReDim without Preserve discards the earlier DHaut contents, so entries for rejected
        ' points keep their default values.
        ReDim DHaut(NColHaut, upDHaut)

        ' L rises once per TBHt row whether or not anything in that row is kept, so TBHt row coA
        ' lands in DHaut row coA + 1, and the last row read, upTBHt − 1, fills DHaut row upDHaut.
        L = 1                 'ligne de début 

        flag1plage = True
        flag2plages = False 'on part sur 1 plage par défaut (traversant le sud: 2 si plage de sept à mars par exemple)

        For coA = 0 To upTBHt - 1
            For coL = 1 To NColHaut  ' NColHaut= n° de la dernière colonne d'azimuts solaires à 0h, 1h, 2h...(paires variables)
                If TBHt(coL, coA).HtY <> "     --     " Then

                    DHaut(coL, L).R = R1
                    ' X is offset down and Y up by half the marker size, so the stored position is
                    ' a corner of a square around the hour point.
                    DHaut(coL, L).X = TBHt(1, coA).CooX - R1 / 2
                    DHaut(coL, L).Y = TBHt(coL, coA).CooY + R1 / 2

                    If TBHt(1, coA).Aa / 10 - Math.Truncate(TBHt(1, coA).Aa / 10) = 0.5 Then
                        DHaut(coL, L).R = R2
                        DHaut(coL, L).X = TBHt(1, coA).CooX - R2 / 2
                        DHaut(coL, L).Y = TBHt(coL, coA).CooY + R2 / 2
                    End If

                    If TBHt(1, coA).Aa / 10 - Math.Truncate(TBHt(1, coA).Aa / 10) = 0 Then
                        DHaut(coL, L).R = TailleRect3
                        DHaut(coL, L).X = TBHt(1, coA).CooX - TailleRect3 / 2
                        DHaut(coL, L).Y = TBHt(coL, coA).CooY + TailleRect3 / 2
                    End If

                    ' Points on the line X = xCe get a zero size and position, whatever size was
                    ' chosen above.
                    If TBHt(1, coA).CooX = xCe Then
                        DHaut(coL, L).R = 0
                        DHaut(coL, L).X = 0
                        DHaut(coL, L).Y = 0
                    End If

                End If
            Next coL
            L = L + 1
        Next coA
        '  '=========================================
        '   '******** Titres horaires

        If Math.Abs(Latitude) > PI / 6 Then
            ' Latitude is compared in radians, with π/6 equal to 30°. Above that, titles at X ≤ 0
            ' move left by 11 × uTCx per half character, and titles at X > 0 move left by uTCx per
            ' half character. Example: with uTCx 1 and a 4-character title, the left title moves
            ' 22 and the right one moves 2. Each title takes only one branch, since the left shift
            ' keeps X at or below 0.
            For coA = 1 To upTiDHaut

                coL = Len(TiDHaut(1, coA).Titre)
                Xm = coL
                If TiDHaut(1, coA).X <= 0 Then
                    TiDHaut(1, coA).X = TiDHaut(1, coA).X - Xm / 2 * 11 * uTCx
                    TiDHaut(1, coA).Y = TiDHaut(1, coA).Y + 7 * (uTCx + uTCy) / 2
                End If

                '======================================================================


                If TiDHaut(1, coA).X > 0 Then
                    TiDHaut(1, coA).X = TiDHaut(1, coA).X - Xm / 2 * uTCx
                    TiDHaut(1, coA).Y = TiDHaut(1, coA).Y + 12 * (uTCx + uTCy) / 2
                End If
            Next coA

        End If
        '==========================================================
        If Math.Abs(Latitude) <= PI / 6 Then    'latitude <= à 30°
            ' At 30° or less, left titles move 12 × uTCx per half character, and titles on both
            ' sides get Y increased by 14 times the mean of uTCx and uTCy.
            For coA = 1 To upTiDHaut
                coL = Len(TiDHaut(1, coA).Titre)
                Xm = coL
                If TiDHaut(1, coA).X <= 0 Then
                    TiDHaut(1, coA).X = TiDHaut(1, coA).X - Xm / 2 * 12 * uTCx
                    TiDHaut(1, coA).Y = TiDHaut(1, coA).Y + 14 * (uTCx + uTCy) / 2
                End If
                '======================================================================   

                If TiDHaut(1, coA).X > 0 Then
                    TiDHaut(1, coA).X = TiDHaut(1, coA).X - Xm / 2 * uTCx
                    TiDHaut(1, coA).Y = TiDHaut(1, coA).Y + 14 * (uTCx + uTCy) / 2
                End If

            Next coA

        End If
    End Sub

    ''' <summary>
    ''' Computes the west and east azimuth limits from the usable width of the table and the style
    ''' length StyleDroitinac, writes them to txtLimitAzi, and then builds the azimuth table. It
    ''' calls CourbesENVELOPPESinac first and leaves azG, azD, angleDécli, DistBD and DistBG set for
    ''' the azimuth routine it calls at the end.
    ''' </summary>
    Private Sub SUDNordOuest_INACCESSIBLE_LimitesAziHt_cas3()
        '   cas "INACCESSIBLE":
        '   Affichage des limites d'AZIMUTS totaux:(présence du soleil de LEVER à COUCHER du Soleil
        '=========================================================================================
        '   Le calcul d'amplitude est effectué à partir de la position de la table
        '=========================================================================================

        Const PI As Double = JP_Pi

        Dim Az As Double
        Dim RécupDstD As Double, RécupDstG As Double
        Dim Nul As Double

        '*******************************************************************
        '*******************  ENVELOPPES   ********************************

        '=== Appel Zone d'affichage

        Call CourbesENVELOPPESinac()

        'azimut du soleil au réveil puis au coucher
        Az = RécupDécli * (180 / PI)
        ' angleDécli, the negation of RécupDécli, is later added to every column angle in the
        ' azimuth routine.
        angleDécli = -RécupDécli

        '******************************************************
        '****************** LIMITE de TRAVAIL *****************

        '   DistBD= Koeff  EW:   W----->E(0°)
        '   LargeurTable= dist(en mètres) de la Table
        ' DistBG= distance( en mètres ): bord gauche au soleil à 0h (midi)

        DistBD = LargeurTable - DistBG

        ' Each table side is shrunk by 0.01, while the range from XminPlage to XmaxPlage is
        ' widened by 0.01 and measured from XSdC; the widened range is then clamped to the shrunk
        ' sides. Example: DistBG 0.4 and XminPlage − XSdC of −0.5 give RécupDstG −0.51, which is
        ' clamped to −0.39.
        DstGauche = DistBG - 0.01
        DstDroite = DistBD - 0.01

        RécupDstG = XminPlage - 0.01 - XSdC
        RécupDstD = XmaxPlage + 0.01 - XSdC


        If RécupDstG < -DstGauche Then RécupDstG = -DstGauche
        If RécupDstD > DstDroite Then RécupDstD = DstDroite

        '******************************************************************

        aG = Math.Atan(RécupDstG / (StyleDroitinac)) * (180 / PI)
        ' aG and aD are the angles, in degrees, of the two limits seen across StyleDroitinac, and
        ' azG and azD measure them from Az. Example: RécupDstG −0.5 with StyleDroitinac 0.5 gives
        ' aG −45; with Az 10 and aD 30, azG is 55 and azD is 20, and the text reads "De 55° Ouest
        ' à  0°Nord  et  20° Est".
        aD = Math.Atan(RécupDstD / (StyleDroitinac)) * (180 / PI)
        Phi = Math.Abs(RécupLat)


        ' PI/200 converts a value in grads to radians, and Phi is used in radians. The Asin result
        ' is turned into degrees, raised by 1 and by 90, and rounded into azGbis; Asin gives NaN
        ' when its argument leaves [−1, 1].
        DécliSol = JP_JUIN * (PI / 200)   ' formule déclinaison lors du solstice de Juin
        Angle = Math.Asin(Math.Sin(Phi + DécliSol) - Math.Cos(Phi + DécliSol) * Math.Tan(Phi))
        Angle = Angle * (180 / PI) + 1
        Angle = 90 + Angle

        azGbis = Math.Round(Angle)
        '******************************************************************

        azG = Az - aG
        azD = aD - Az

        azG = Math.Round(azG)
        azD = Math.Round(azD)

        '----------------------------------------------------------------------------------
        Tx1 = azG
        Tx2 = "° Ouest"

        ' A positive azD means the range passes north into the east, so both sides are named.
        If azD > 0 Then
            Tx3 = azD
            Tx4 = "° Est"

            'ZONE 1-2:   -sud

            txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à  0°Nord  et  " & Tx3 & Tx4

        End If
        '********* APRES-MIDI

        If azD <= 0 Then

            ' When azD is 0 or below, both limits are west; Nul turns azD into a positive west
            ' angle, and a Nul of 0 is shown as "0°Nord". Example: azD −12 gives Nul 12 and "De
            ' 55° Ouest  à  12° Ouest".
            Nul = azD * (-1)

            If Nul > 0 Then
                Tx3 = Nul

                Tx4 = "° Ouest"

                txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à  " & Tx3 & Tx4
            End If

            If Nul = 0 Then
                txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à  0°Nord"
            End If
        End If

        ' Called last because it reads azG, azD and angleDécli as set above.
        SUDNordOuest_INACCESSIBLE_AZIMUTH_cas3()

    End Sub


    ''' <summary>
    ''' Builds one TBAzi column per 10° step from nG downward, holding its labels, table X and slant
    ''' distance, then one row per degree of height. Anything off the table is blanked. The filter,
    ''' the amplitude copy, the grid and the drawing calls follow, in that order.
    ''' </summary>
    Private Sub SUDNordOuest_INACCESSIBLE_AZIMUTH_cas3()

        '=========================================================
        Const PI As Double = JP_Pi

        Dim co As Integer, coA As Integer, coL As Integer
        Dim NbAzi As Integer
        Dim azLieu As String, azLieuCourt As String
        Dim CoordY As Double, CoordYbis As Double

        ' CInt rounds halves to even. For example, azG 47 and azD 28 give 7.5, so 8 steps; nG
        ' is then 40, not above azG.
        NbAzi = CInt((azG + azD) / 10)
        nG = CInt(Math.Floor(azG / 10) * 10)
        NColAzi = NbAzi + 1

        upTBAzi = LHtMax + 4

        ' Columns go up to index 19, so a NColAzi above 19 would raise an
        ' IndexOutOfRangeException.
        ReDim TBAzi(19, upTBAzi)
        ReDim TDAzi(19, 1)

        Angle = nG

        For coL = 1 To NColAzi

            ' Positive angles are west, negative angles are east and labelled by their magnitude,
            ' and 0 is north; the full label goes to TBAzi row 1 and the short title to TDAzi.
            If Angle > 0 Then
                azLieu = "° Ouest"
                azLieuCourt = "°O."
                TBAzi(coL, 1).Azi = Angle & azLieu
                TDAzi(coL, 1).Titre = Angle & azLieuCourt
            End If

            If Angle < 0 Then
                azLieu = "° Est"
                azLieuCourt = "°E."
                TBAzi(coL, 1).Azi = -Angle & azLieu
                TDAzi(coL, 1).Titre = -Angle & azLieuCourt
            End If

            If Angle = 0 Then
                azLieu = "° Nord"
                azLieuCourt = "°N."
                TBAzi(coL, 1).Azi = Angle & azLieu
                TDAzi(coL, 1).Titre = Angle & azLieuCourt
            End If


            '===============================================================

            ' Colonne 2:   cheminement décimal des longitudes (= x). 

            CoordY = -Math.Tan(Angle * (PI / 180) + angleDécli) * (StyleDroitinac)

            ' The column's X is −tan(angle + angleDécli) × StyleDroitinac, and Coté,
            ' StyleDroitinac divided by the cosine of the same angle, is the slant distance later
            ' used for heights. Example: angle 40°, angleDécli 0 and StyleDroitinac 0.5 give X
            ' −0.4195 and Coté 0.6527.
            TBAzi(coL, 3).Coté = StyleDroitinac / Math.Cos((Angle * (PI / 180)) + angleDécli)

            TBAzi(coL, 4).CooX = CoordY
            TBAzi(coL, 2).AziX = "x= " & Format(CoordY, "#0.0000")

            ' Columns whose X reaches DistBD or −DistBG are blanked, and their Coté of 0 makes
            ' every height computed for them below 0.
            If TBAzi(coL, 4).CooX >= CSng(DistBD) Or TBAzi(coL, 4).CooX <= CSng(-DistBG) Then
                TBAzi(coL, 1).Azi = Nothing
                TDAzi(coL, 1).Titre = Nothing
                TBAzi(coL, 3).Coté = 0
                TBAzi(coL, 4).CooX = 0
                TBAzi(coL, 2).AziX = "     --     "
            End If

            '===============================================================
            Angle = Angle - 10
        Next coL


        '******************************************************************
        '*****     LIMITE HORIZONTALE

        coA = 3
        ' coA starts at 3 and rises with co, so row coA holds heights for an elevation of coA − 3
        ' degrees: row 3 is 0° and row 13 is 10°. Heights below −LimiteHt are zeroed. Example:
        ' Coté 0.6527 at 10° gives −0.1151.
        LimiteHt = HauteurTable - DistBH

        For co = 1 To upTBAzi - 3
            Lim = 0

            TBAzi(1, co).Aa = co

            For coL = 1 To NColAzi

                CoordYbis = TBAzi(coL, 3).Coté * -Math.Tan((coA - 3) * (PI / 180))

                TBAzi(coL, coA).CooY = CoordYbis
                TBAzi(coL, coA).AziY = Format(CoordYbis, "#0.0000")

                If TBAzi(coL, 1).Azi = Nothing Then
                    TBAzi(coL, coA).AziY = "     --     "
                End If

                If CoordYbis < -LimiteHt Then
                    CoordYbis = 0
                    TBAzi(coL, coA).CooY = 0
                    TBAzi(coL, coA).AziY = "     --     "
                End If

                Lim = Lim + CoordYbis
            Next coL

            ' Lim sums the row's heights over all columns; when it is 0 after row 4, upTBAzi
            ' becomes co + 2 and ReDim Preserve trims the rows. The co > 4 guard matters because
            ' the first row is at 0°, where tan is 0 and Lim is always 0.
            If co > 4 Then
                If Lim = 0 Then
                    upTBAzi = (co + 2)
                    ReDim Preserve TBAzi(19, upTBAzi)
                    Exit For
                End If
            End If

            coA = coA + 1
        Next co


        '===============================================================
        ' RENDANT INVISIBLES les azimuts de la dernière colonne
        '===============================================================

        If TBAzi(NColAzi, 4).CooX < 0 Then

            ' When the last column lands left of the origin, its title is removed. The CooY values
            ' in rows 3 to upTBAzi are also blanked.
            For co = 3 To upTBAzi
                TDAzi(NColAzi, 1).Titre = Nothing
                TBAzi(NColAzi, co).CooY = 0
                TBAzi(NColAzi, co).AziY = "     --     "
            Next co

        End If
        '***************************************************************

        Call SUDNordOuest_INACCESSIBLE_AZIMUTHfiltre_cas3()

        '===============================================================

        For coL = 1 To NColAzi      '    Initialisation Calcul d'amplitude
            ' Row 3's CooX takes row 4's CooX after the filter call, so it holds whatever the
            ' filter left there.
            TBAzi(coL, 3).CooX = TBAzi(coL, 4).CooX
        Next coL

        ' flagAzimut is set just before GrilleAzimut and the drawing call.
        flagAzimut = True
        Call GrilleAzimut()

        Call SUDNordOuest_INACCESSIBLE_AZIMUTHdessin_cas3()

    End Sub

End Class
