Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form


#Region "Disposition des signaux:Nord à Nord-Est par filtre : CAS des ACCES:Est/Ouest"

    ' Description des sub-procédures :
    ' ---------------------------------
    ' NORDNordEst_INACCESSIBLE_AZIMUTHfiltre_cas2
    ' NORDNordEst_INACCESSIBLE_AZIMUTHdessin_cas2
    '
    ' NORDNordEst_INACCESSIBLE_HAUTEURfiltre_cas2
    ' NORDNordEst_INACCESSIBLE_HAUTEURdessin_cas2


    '---------------------------------------------------------------------------------------------
    ' CAS N°2 : Filtre des données selon CAS N°2 : NORD à NORD-EST :INACCESSIBLE : COMMUNICATION
    '---------------------------------------------------------------------------------------------

#Region "*** CADRAN AZIMUTHAL : filtre CAS N°2"

    ''' <summary>
    ''' Blanks the TBAzi cells the sun cannot reach, checked against the December outline TAtab and
    ''' the June outline TGtab. A blanked cell gets CooY = 0 and the text "     --     ", and later
    ''' passes test either one. A cell whose real ordinate is 0 cannot be told from a blanked one.
    ''' Up to the final cleanup, each test reads only the cell's own CooY and its column's X, and it
    ''' can only blank. So the segment order and the repeated passes for each segment cannot change
    ''' which cells end up blank.
    ''' </summary>
    Private Sub NORDNordEst_INACCESSIBLE_AZIMUTHfiltre_cas2()

        Dim Col As Integer
        Dim n As Integer
        Dim C As Integer
        Dim Xacc, Yacc As Single
        Dim Xtb1, Ytb1 As Single
        Dim Xtb2, Ytb2 As Single
        Dim pente1, pente2 As Double

        '---------------------------------
        ' Filtre selon Altitude méridienne
        '---------------------------------
        Dim YouestMERIDIEN As Single
        'Détermination de YOuestMERIDIEN
        For C = 0 To (upTAtab - 2)
            YouestMERIDIEN = 0
            Xtb1 = Module2.TAtab(C).X
            Ytb1 = Module2.TAtab(C).Y
            Xtb2 = Module2.TAtab(C + 1).X
            Ytb2 = Module2.TAtab(C + 1).Y
            ' A (0,0) vertex ends the used part of TAtab, so a real vertex at the origin would
            ' also end the scan there. YouestMERIDIEN stays 0 when X never decreases.
            If Xtb2 = 0 And Ytb2 = 0 Then Exit For
            ' The first vertex after which X decreases is the turning point, and its Y is kept.
            If Xtb1 > Xtb2 Then
                YouestMERIDIEN = Module2.TAtab(C).Y
                Exit For
            End If
        Next C

        '-----------------------------------------------
        ' Filtre selon l'ALTITUDE DU solstice de décembre 
        ' si l'abscisse du solstice de décembre <= 
        ' abscisse du solstice de juin  
        '-----------------------------------------------
        If xDécembre <= DécembreX Then
            ' C + 1 reaches upTAtab, so TAtab needs at least upTAtab + 1 entries unless a (0,0)
            ' vertex stops the loop first.
            For C = 0 To (upTAtab - 1)
                Xtb1 = Module2.TAtab(C).X
                Ytb1 = Module2.TAtab(C).Y
                Xtb2 = Module2.TAtab(C + 1).X
                Ytb2 = Module2.TAtab(C + 1).Y
                If Xtb2 = 0 And Ytb2 = 0 Then Exit For
                For Col = 1 To NColAzi
                    For n = 0 To upTBAzi
                        ' Row 4 holds the X of the whole column, and every row of the column is
                        ' tested at that X.
                        Xacc = Module1.TBAzi(Col, 4).CooX
                        Yacc = Module1.TBAzi(Col, n).CooY
                        ' Test n°1 : surface ouest : accessible
                        If Xacc > DécembreX And upTAtab > 1 Then
                            If Yacc > DécembreY Then
                                Module1.TBAzi(Col, n).CooY = 0
                                Module1.TBAzi(Col, n).AziY = "     --     "
                            End If
                            ' Test n°2:surface désécliptique ici AU DESSUS:inaccessible
                            If DécembreY > JuinY Then
                                If Yacc > DécembreY Then
                                    Module1.TBAzi(Col, n).CooY = 0
                                    Module1.TBAzi(Col, n).AziY = "     --     "
                                End If
                                ' Beyond DécembreX, a cell is blanked when its drop from the
                                ' December point is shallower than the line from vertex upTAtab -
                                ' 2 to that point, which puts it on the greater-Y side of that
                                ' line. If the vertex and the point share an X, the ratio is
                                ' infinite and pente1 is 90°.
                                pente1 = Math.Atan((Module2.TAtab(upTAtab - 2).Y - DécembreY) / (DécembreX - Module2.TAtab(upTAtab - 2).X))
                                pente2 = Math.Atan((DécembreY - Yacc) / (Xacc - DécembreX))
                                If pente2 < pente1 Then
                                    Module1.TBAzi(Col, n).CooY = 0
                                    Module1.TBAzi(Col, n).AziY = "     --     "
                                End If
                            End If
                            ' Test n°3 : surface désécliptique  ici EN DESSOUS:inaccessible
                            If DécembreY < JuinY Then
                                If Yacc < DécembreY Then
                                    Module1.TBAzi(Col, n).CooY = 0
                                    Module1.TBAzi(Col, n).AziY = "     --     "
                                End If
                            End If

                        End If

                        '-----------------------------
                        ' COMPARAISON DES 2 PENTES
                        '-----------------------------
                        ' et filtrage
                        '-----------
                        'Si les OPPOSITES > EGALES 
                        'COOY = 0 
                        '-----------
                        If Xtb1 <= Xtb2 Then
                            ' Only segments where X grows from vertex 1 to vertex 2, and only
                            ' columns whose X falls inside them. A cell at or past Ytb1 is dropped
                            ' outright. A cell between Ytb2 and Ytb1 is dropped when it lies on
                            ' the greater-Y side of the segment.
                            If Xacc >= Xtb1 And Xacc <= Xtb2 Then
                                ' test 1:Si Yacc > Ytb1 Then ligne éliminée
                                If Yacc >= Ytb1 Then
                                    Module1.TBAzi(Col, n).CooY = 0
                                    Module1.TBAzi(Col, n).AziY = "     --     "
                                End If
                                ' test 2:Sinon
                                If Yacc <= Ytb1 And Yacc >= Ytb2 Then
                                    ' pente1 is the segment's drop angle from vertex 1 and pente2
                                    ' is the cell's drop angle from the same vertex. Example:
                                    ' segment (0,10)-(10,0) gives pente1 = 45°. The cell (5,8)
                                    ' gives pente2 = atan(2/5) = 21.8°, so it lies above the line,
                                    ' which has Y 5 at X 5, and is blanked. At Xacc = Xtb1 the
                                    ' floating division gives Infinity, pente2 becomes 90° and the
                                    ' cell is kept by this test.
                                    pente1 = Math.Atan((Ytb1 - Ytb2) / (Xtb2 - Xtb1))
                                    pente2 = Math.Atan((Ytb1 - Yacc) / (Xacc - Xtb1))
                                    If pente2 < pente1 Then
                                        Module1.TBAzi(Col, n).CooY = 0
                                        Module1.TBAzi(Col, n).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If

                    Next n
                Next Col

            Next C
        End If

        '--------------------------------------
        ' NORMALE : DECREMENT ABSCISSE
        ' CAS des surfaces supérieures à l'EST 
        ' le long de la surface méridienne
        '--------------------------------------
        Dim YdroitMERIDIEN As Single
        'Détermination de YdroitMERIDIEN
        For C = 0 To (upTGtab - 2)
            YdroitMERIDIEN = 0
            Xtb1 = Module2.TGtab(C).X
            Ytb1 = Module2.TGtab(C).Y
            Xtb2 = Module2.TGtab(C + 1).X
            Ytb2 = Module2.TGtab(C + 1).Y
            If Xtb2 = 0 And Ytb2 = 0 Then Exit For
            If Xtb1 > Xtb2 Then
                ' YdroitMERIDIEN stays 0 when TGtab has no turning point, and that selects the
                ' meridian branch below. A turning point at Y = 0 selects it as well.
                YdroitMERIDIEN = Module2.TGtab(C).Y
                Exit For
            End If
        Next C

        '----------------------------------------------
        ' NORMALE : DECREMENT ABSCISSE
        ' 
        ' Filtre selon l'ALTITUDE DU solstice de JUIN
        ' si l'abscisse du solstice de JUIN >
        ' Abscisse du solstice de décembre
        '----------------------------------------------
        If xJuin <= JuinX Then
            For C = 0 To (upTGtab - 1)
                Xtb1 = Module2.TGtab(C).X
                Ytb1 = Module2.TGtab(C).Y
                Xtb2 = Module2.TGtab(C + 1).X
                Ytb2 = Module2.TGtab(C + 1).Y
                If Xtb2 = 0 And Ytb2 = 0 Then Exit For
                For Col = 1 To NColAzi
                    For n = 0 To upTBAzi
                        Xacc = Module1.TBAzi(Col, 4).CooX
                        Yacc = Module1.TBAzi(Col, n).CooY

                        'Partie MERIDIENNE
                        If YdroitMERIDIEN = 0 Then
                            'testA
                            If Xacc < xJuin Then
                                ' Meridian branch: everything left of xJuin goes. Past JuinX and
                                ' below JuinY, a cell is checked against the line from vertex
                                ' upTGtab - 2 through the June point. Here the steeper drop
                                ' blanks, which is the reverse of the December side.
                                Module1.TBAzi(Col, n).CooY = 0
                                Module1.TBAzi(Col, n).AziY = "     --     "
                            End If
                            'testB
                            If Xacc > JuinX And Yacc < JuinY Then
                                pente1 = Math.Atan((Module2.TGtab(upTGtab - 2).Y - JuinY) / (JuinX - Module2.TGtab(upTGtab - 2).X))
                                pente2 = Math.Atan((JuinY - Yacc) / (Xacc - JuinX))
                                If pente2 > pente1 Then
                                    Module1.TBAzi(Col, n).CooY = 0
                                    Module1.TBAzi(Col, n).AziY = "     --     "
                                End If
                            End If
                            ' Same segment test as on the December side with the comparison
                            ' reversed. A cell at or below Ytb2, or on the smaller-Y side of the
                            ' segment, is blanked.
                            If Xtb1 <= Xtb2 Then
                                If Xacc >= Xtb1 And Xacc <= Xtb2 Then
                                    If Yacc <= Ytb2 Then
                                        Module1.TBAzi(Col, n).CooY = 0
                                        Module1.TBAzi(Col, n).AziY = "     --     "
                                    End If
                                    If Yacc <= Ytb1 And Yacc >= Ytb2 Then
                                        pente1 = Math.Atan((Ytb1 - Ytb2) / (Xtb2 - Xtb1))
                                        pente2 = Math.Atan((Ytb1 - Yacc) / (Xacc - Xtb1))
                                        If pente2 > pente1 Then
                                            Module1.TBAzi(Col, n).CooY = 0
                                            Module1.TBAzi(Col, n).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        'Partie SUPERIEURE
                        If YdroitMERIDIEN <> 0 Then
                            ' testA / partieA (PARTIE D'ALTITUDE SUPERIEURE)
                            If Yacc >= YdroitMERIDIEN Then
                                If Xacc < xJuin Then
                                    Module1.TBAzi(Col, n).CooY = 0
                                    Module1.TBAzi(Col, n).AziY = "     --     "
                                End If
                                'testA / partieB :traitement de la surface est (versant Est)
                                If Xacc >= Xtb1 And Xacc <= Xtb2 Then
                                    If Yacc <= Ytb2 Then
                                        Module1.TBAzi(Col, n).CooY = 0
                                        Module1.TBAzi(Col, n).AziY = "     --     "
                                    End If
                                    If Yacc <= Ytb1 And Yacc >= Ytb2 Then
                                        pente1 = Math.Atan((Ytb1 - Ytb2) / (Xtb2 - Xtb1))
                                        pente2 = Math.Atan((Ytb1 - Yacc) / (Xacc - Xtb1))
                                        If pente2 > pente1 Then
                                            Module1.TBAzi(Col, n).CooY = 0
                                            Module1.TBAzi(Col, n).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If

                            'testB / partieA: (PARTIE D'ALTITUDE INFERIEURE)
                            If Yacc < YdroitMERIDIEN Then
                                'SI Yacc < 720 And Xacc < 720 alors filtre
                                'a)Incrément sur abscisse de la table et
                                'b)Décrément sur abscisse de la table
                                If Yacc < JuinY And Xacc < JuinX Then
                                    ' The box left of JuinX and below JuinY is blanked whatever
                                    ' the segment.
                                    Module1.TBAzi(Col, n).CooY = 0
                                    Module1.TBAzi(Col, n).AziY = "     --     "
                                End If
                                ' partie A : 
                                ' L'abscisse du solstice de décembre 
                                ' <> de l'abscisse du solstice de juin 
                                ' OU
                                ' le méridien <> EGAL 0
                                If Xacc <= Xtb1 And Xacc >= Xtb2 Then
                                    If Yacc <= Ytb1 Then
                                        pente1 = Math.Atan((Ytb1 - Ytb2) / (Xtb1 - Xtb2))
                                        pente2 = Math.Atan((Ytb1 - Yacc) / (Xtb1 - Xacc))
                                        If pente2 < pente1 Then
                                            Module1.TBAzi(Col, n).CooY = 0
                                            Module1.TBAzi(Col, n).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                'partie B :
                                ' L'abscisse du solstice de DECEMBRE
                                '<>
                                ' l'abscisse du solstice de juin
                                ' Remplacement de Xacc <= xJuin par Xacc < xtb2
                                If Xacc < Xtb2 And Yacc >= Ytb2 Then
                                    ' Any cell left of Xtb2 with Y at or past Ytb2 is blanked, and
                                    ' this is repeated for every TGtab segment in turn.
                                    Module1.TBAzi(Col, n).CooY = 0
                                    Module1.TBAzi(Col, n).AziY = "     --     "
                                End If
                            End If
                        End If

                    Next n
                Next Col

            Next C
        End If


        '--------------------------------------
        ' NORMALE : DECREMENT ABSCISSE
        ' CAS des surfaces supérieures à l'EST 
        ' Filtre selon l'ALTITUDE DU solstice de JUIN
        ' si l'abscisse du solstice de JUIN >
        ' Abscisse du solstice de décembre
        '--------------------------------------

        If xJuin > JuinX Then
            ' With xJuin greater than JuinX only the upper and lower parts run. If TGtab has no
            ' turning point, this block blanks nothing.
            For C = 0 To (upTGtab - 1)
                Xtb1 = Module2.TGtab(C).X
                Ytb1 = Module2.TGtab(C).Y
                Xtb2 = Module2.TGtab(C + 1).X
                Ytb2 = Module2.TGtab(C + 1).Y
                If Xtb2 = 0 And Ytb2 = 0 Then Exit For
                For Col = 1 To NColAzi
                    For n = 0 To upTBAzi
                        Xacc = Module1.TBAzi(Col, 4).CooX
                        Yacc = Module1.TBAzi(Col, n).CooY

                        'Partie SUPERIEURE
                        If YdroitMERIDIEN <> 0 Then
                            ' testA / partieA (PARTIE D'ALTITUDE SUPERIEURE)
                            If Yacc >= YdroitMERIDIEN Then
                                If Xacc < xJuin Then
                                    Module1.TBAzi(Col, n).CooY = 0
                                    Module1.TBAzi(Col, n).AziY = "     --     "
                                End If
                                'testA / partieB :traitement de la surface est (versant Est)
                                If Xacc >= Xtb1 And Xacc <= Xtb2 Then
                                    If Yacc <= Ytb2 Then
                                        Module1.TBAzi(Col, n).CooY = 0
                                        Module1.TBAzi(Col, n).AziY = "     --     "
                                    End If
                                    If Yacc <= Ytb1 And Yacc >= Ytb2 Then
                                        pente1 = Math.Atan((Ytb1 - Ytb2) / (Xtb2 - Xtb1))
                                        pente2 = Math.Atan((Ytb1 - Yacc) / (Xacc - Xtb1))
                                        If pente2 > pente1 Then
                                            Module1.TBAzi(Col, n).CooY = 0
                                            Module1.TBAzi(Col, n).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                            'testB / partieA: (PARTIE D'ALTITUDE INFERIEURE)
                            If Yacc < YdroitMERIDIEN Then
                                'SI Yacc < 720 And Xacc < 720 alors filtre
                                'a)Incrément sur abscisse de la table et
                                'b)Décrément sur abscisse de la table
                                If Yacc < JuinY And Xacc < JuinX Then
                                    Module1.TBAzi(Col, n).CooY = 0
                                    Module1.TBAzi(Col, n).AziY = "     --     "
                                End If
                                ' partie A : 
                                ' L'abscisse du solstice de décembre 
                                ' <> de l'abscisse du solstice de juin 
                                ' OU
                                ' le méridien <> EGAL 0
                                If Xacc <= Xtb1 And Xacc >= Xtb2 Then
                                    If Yacc <= Ytb1 Then
                                        pente1 = Math.Atan((Ytb1 - Ytb2) / (Xtb1 - Xtb2))
                                        pente2 = Math.Atan((Ytb1 - Yacc) / (Xtb1 - Xacc))
                                        If pente2 < pente1 Then
                                            Module1.TBAzi(Col, n).CooY = 0
                                            Module1.TBAzi(Col, n).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                'partie B :
                                ' L'abscisse du solstice de DECEMBRE
                                '<>
                                ' l'abscisse du solstice de juin
                                ' Remplacement de Xacc <= xJuin par Xacc < xtb2
                                If Xacc < Xtb2 And Yacc >= Ytb2 Then
                                    Module1.TBAzi(Col, n).CooY = 0
                                    Module1.TBAzi(Col, n).AziY = "     --     "
                                End If
                            End If
                        End If

                    Next n
                Next Col
            Next C
        End If

        ' ----------------------------------------
        ' SUPPRESSION :"     --     " en trop et 
        ' non valable
        ' ------------------------------------------------------------
        '
        ' Colonne :
        ' ---------
        For Col = 1 To NColAzi
            ' Reads rows 1 to 3, so upTBAzi must be at least 3. When row 0 holds a value and one
            ' of rows 1 to 3 is blanked, the row before it is marked too. Only the text changes
            ' and CooY keeps its value. At most one row per column is marked this way.
            For n = 0 To 2
                If Module1.TBAzi(Col, 0).CooY <> 0 And Module1.TBAzi(Col, n + 1).AziY = "     --     " Then
                    Module1.TBAzi(Col, n).AziY = "     --     "
                    Exit For
                End If
            Next n
            ' A single kept cell between two blanked ones is dropped. This happens only for the
            ' first such cell in a column, scanning from row 0.
            For n = 0 To upTBAzi - 2
                If Module1.TBAzi(Col, n).AziY = "     --     " And _
                Module1.TBAzi(Col, n + 1).CooY <> 0 Then
                    If Module1.TBAzi(Col, n + 2).AziY = "     --     " Then
                        Module1.TBAzi(Col, n + 1).CooY = 0
                        Module1.TBAzi(Col, n + 1).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next n
        Next Col

    End Sub

#End Region
#Region "*** CADRAN AZIMUTHAL : dessin CAS N°2"

    ''' <summary>
    ''' Turns the filtered TBAzi rows into circles in DAzi. The default size is Dia (2 uTCx), with
    ''' dzd1 (4 uTCx) and dzd2 (5 uTCx) for the larger marks. It then places each column's title
    ''' beyond its first kept point and sets the drawing flags.
    ''' </summary>
    Private Sub NORDNordEst_INACCESSIBLE_AZIMUTHdessin_cas2()

        'CAS2

        Dim C, N, Col As Integer
        Dim Dia, dzd1, dzd2, ypos, tyR, tyX As Single
        Dia = uTCx * 2
        dzd1 = uTCx * 4
        dzd2 = uTCx * 5
        '-------------------------------------------------
        ' recopiage des norm dans des normtbl de dessin
        '-------------------------------------------------
        upDAzi = upTBAzi
        ' ReDim without Preserve drops the previous drawing table.
        ReDim Module2.DAzi(NColAzi, upDAzi)

        'boucle voie
        For Col = 1 To NColAzi
            'boucle normales (point voies pairs)
            N = 1

            ' TBAzi rows 3 to upDAzi land in DAzi rows 1 to upDAzi - 2. Rows 0 to 2 are not drawn,
            ' and DAzi row 0 and the last two rows keep their defaults.
            For C = 3 To upDAzi
                DAzi(Col, N).R = Dia
                ' X and Y give the circle's corner, half a diameter from the point: CooX 50 with
                ' Dia 2 gives X 49.
                DAzi(Col, N).X = Module1.TBAzi(Col, 4).CooX - Dia / 2
                DAzi(Col, N).Y = Module1.TBAzi(Col, C).CooY + Dia / 2

                ' A blanked point is moved three table widths to the left, off the face.
                If Module1.TBAzi(Col, C).CooY = 0 Or Module1.TBAzi(Col, C).CooY = 0 _
                    Then DAzi(Col, N).X = -1 * (Module1.LargeurTable * 3)

                'dessin des 1/4 d'heure 
                If TBAzi(1, C - 3).Aa / 10 - Math.Truncate(TBAzi(1, C - 3).Aa / 10) = 0.5 Then
                    DAzi(Col, N).R = dzd1
                    DAzi(Col, N).X = Module1.TBAzi(Col, 4).CooX - dzd1 / 2
                    DAzi(Col, N).Y = Module1.TBAzi(Col, C).CooY + dzd1 / 2
                    ' For these marks the point is hidden through Y instead.
                    If (Module1.TBAzi(Col, C).CooY = 0) _
                       Then DAzi(Col, N).Y = -(Module1.HauteurTable * 3)
                End If

                'dessin des 1/2 heure 
                If TBAzi(1, C - 3).Aa / 10 - Math.Truncate(TBAzi(1, C - 3).Aa / 10) = 0 Then
                    DAzi(Col, N).R = dzd2
                    DAzi(Col, N).X = Module1.TBAzi(Col, 4).CooX - dzd2 / 2
                    DAzi(Col, N).Y = Module1.TBAzi(Col, C).CooY + dzd2 / 2
                    If (Module1.TBAzi(Col, C).CooY = 0) And (C > 3 Or Module1.TBAzi(Col, 4).CooY = 0) _
                       Then DAzi(Col, N).Y = -(Module1.HauteurTable * 3)
                End If

                N = N + 1
            Next C
        Next Col
        '
        '------------------
        ' TitreDessin Pos X
        '------------------
        '
        'boucle voie (point voies pairs)
        For Col = 1 To NColAzi

            ' Recherche de la position en Y sans colmatage première composante
            'ou plus haute
            '---------------------------------------------------------------

            For C = 3 To upDAzi
                If Not Module1.TBAzi(Col, C).CooY = 0 Then
                    tyR = Len(Module2.TDAzi(Col, 1).Titre)
                    tyX = tyR
                    ' Title width is reckoned at 4 uTCx per character and centred on the column. A
                    ' 6-character title with uTCx 1.5 starts 18 left of CooX. It sits 26 uTCy
                    ' beyond the first kept row from row 3.
                    TDAzi(Col, 1).pAzX = Module1.TBAzi(Col, 4).CooX - (tyX / 2 * 4 * uTCx)
                    TDAzi(Col, 1).pAzY = Module1.TBAzi(Col, C).CooY + (26 * uTCy)
                    Exit For
                End If
            Next C
        Next Col
        '
        'Colmatage des titres des voies
        '-------------------------------
        For Col = 1 To NColAzi
            ' A column whose rows 3 onward are all blank sums to 0 and loses its title. This also
            ' clears any position the loop above did not overwrite.
            ypos = 0
            For C = 3 To upDAzi
                ypos = ypos + Module1.TBAzi(Col, C).CooY
            Next C
            'Colmatage du Titre du CADRAN HORAIRE
            '------------------------------------ 
            If ypos = 0 Then
                Module2.TDAzi(Col, 1).Titre = Nothing
                TDAzi(Col, 1).pAzX = 0
                TDAzi(Col, 1).pAzY = 0
            End If
        Next

        'flags  :Titre en abscisse
        '*************************
        flagCHAzi = True
        'flags:Hauteur & azimuth
        '***********************
        If flagCHHauteur Then flagAzimutHauteur = True

    End Sub

#End Region
#Region "*** CADRAN HAUTEUR : filtre CAS N°2"

    ''' <summary>
    ''' Builds the altitude table TBHt: one row per whole degree of azimuth from Abs(azD) and one
    ''' column per 10° of altitude from 0°. It blanks what falls off the face, runs the filter, then
    ''' places the altitude titles and draws.
    ''' </summary>
    Private Sub NORDNordEst_INACCESSIBLE_HAUTEUR_cas2()
        Dim C, N, Col, Ligne, col1, col2 As Integer
        Dim prefix, degre, AziEst As String
        Dim YY As Double
        Dim col3 As Integer
        prefix = "Ht. = "
        degre = "°"
        AziEst = "° Est"

        'Initialisation des variables :nD et nG
        '**************************************
        nD = CInt(azG - azD) + 1

        'Constitution de la table des angles horaires
        '********************************************
        Col = 0
        ' LHtMax 47 gives 5 columns, 0° to 40°.
        NColHaut = CInt(Fix(LHtMax / 10)) + 1


        'nombre de colonnes  
        LimiteHt = HauteurTable - DistBH

        ' Rows run from 0 to nD - 1, so there are nD azimuths. With azD 10 and nD 46 the angles go
        ' from 10° to 55°.
        upTBHt = nD - 1
        ReDim Module1.TBHt(NColHaut + 1, upTBHt)


        ''HEURES
        For C = 1 To Module2.NColHaut
            ' The labels are stored along the row index of column 1, so upTBHt must be at least
            ' NColHaut.
            Module1.TBHt(1, C).Hteur = prefix & CStr((C - 1) * 10) & degre
        Next C


        'AZIMUTH : DEBUT
        For N = 0 To upTBHt
            ' Filtration des LP non validées

            Module1.Angle = CInt(System.Math.Abs(azD) + N)

            ' The angle above uses Abs(azD), so a negative azD gives the same rows as a positive
            ' one.
            Module1.TBHt(1, N).Azi = CStr(Module1.Angle) & AziEst
            Module1.TBHt(1, N).Aa = Module1.Angle

            ' X : CCW
            YY = -(Math.Tan(Module1.Angle * JP_DDR + angleDécli) * StyleDroitinac)

            ' JP_DDR is π/180, and angleDécli is added already in radians. With
            ' Angle 30, angleDécli 0.2618 (15°) and StyleDroitinac 100, the sum is 45°, giving
            ' CooX = -100 and Coté = 141.42. As the sum nears 90°, both values grow without bound,
            ' and the width test below then blanks such rows.
            Module1.TBHt(1, N).Coté = StyleDroitinac / Math.Cos(Module1.Angle * JP_DDR + angleDécli)

            Module1.TBHt(1, N).CooX = YY
            Module1.TBHt(1, N).HtX = Format(YY, "#0.0000")

            'compare b1 YY avec DistBD et Distbg pour la largeur du cadran
            If Module1.TBHt(1, N).CooX > DistBD Or Module1.TBHt(1, N).CooX < -DistBG Then
                Module1.TBHt(1, N).Azi = Nothing
                Module1.TBHt(1, N).Aa = 0
                Module1.TBHt(1, N).Coté = 0
                Module1.TBHt(1, N).CooX = 0
                Module1.TBHt(1, N).HtX = "     --     "
            End If
        Next N

        'Calcul de l'ordonnée 
        '--------------------

        For Col = 1 To Module2.NColHaut
            For Ligne = 0 To upTBHt
                ' Ordinate = -Coté × tan(altitude): Coté 141.42 at 20° gives -51.47. Column 1 is
                ' 0° and always gives 0, the same value as a blanked cell. It also overwrites
                ' column 1's CooY, which shares its row with the azimuth fields.
                YY = Module1.TBHt(1, Ligne).Coté * -Math.Tan((Col - 1) * 10 * JP_DDR)

                Module1.TBHt(Col, Ligne).CooY = YY
                Module1.TBHt(Col, Ligne).HtY = Format(YY, "#0.0000")
                If Module1.TBHt(1, Ligne).Azi = Nothing Then Module1.TBHt(Col, Ligne).HtY = "     --     "

                ' Ordinates past -LimiteHt do not fit on the face and are blanked.
                If YY < -LimiteHt Then
                    Module1.TBHt(Col, Ligne).CooY = 0
                    Module1.TBHt(Col, Ligne).HtY = "     --     "
                End If
            Next Ligne
        Next Col
        ''''''' AZIMUTH : FIN'''''''''''

        'boucle de gauche : Fin 
        '-----------------------
        If azD < azGbis Then
            ' Rows from here on are marked in column 1 by text only, so CooY keeps its value and
            ' the filter still reads it. azD 10 with azGbis 40 marks rows 31 onward, which are
            ' angles from 41°.
            Col1 = CInt(azGbis - azD) + 1
            'Colmatage de la gauche
            '----------------------
            For Ligne = Col1 To upTBHt
                Module1.TBHt(1, Ligne).HtY = "     --     "
            Next Ligne
        End If

        ' amorces :
        ' haut/bas
        '----------

        Dim w2 As Integer

        'filtration des données
        '----------------------
        Call NORDNordEst_INACCESSIBLE_HAUTEURfiltre_cas2()

        '--------------
        ' HAUT et BAS 
        '--------------
        'w2:colonne avec Ord saille et titre en abscisse
        '***********************************************
        '
        ' HAUT
        ' -----
        Module2.upTiDHaut = NColHaut
        ' ReDim clears earlier titles. The entry for column 1 (0°) is never filled.
        ReDim Module2.TiDHaut(1, upTiDHaut)

        For Col = 2 To NColHaut
            col2 = 0 : col3 = 0
            For Ligne = 0 To upTBHt
                ' First and last rows of this altitude column that are not marked blank. col2 and
                ' col3 stay 0 when no such row exists.
                If Module1.TBHt(Col, Ligne).HtY <> "     --     " Then
                    col2 = Ligne
                    Exit For
                End If
            Next Ligne

            For Ligne = upTBHt To 0 Step -1
                If Module1.TBHt(Col, Ligne).HtY <> "     --     " Then
                    col3 = Ligne
                    Exit For
                End If
            Next Ligne

            ' Exit For leaves the column loop, so when the first and last kept rows coincide, no
            ' higher altitude gets a title either.
            If col2 = col3 Then Exit For
            ' Middle row of the kept span. CInt rounds halves to even: rows 3 and 6 give 4, and
            ' rows 5 and 8 give 6.
            w2 = CInt((col3 + col2) / 2)
            Module2.TiDHaut(1, Col).Titre = "+ " & CStr((Col - 1) * 10) & "°"
            Module2.TiDHaut(1, Col).X = Module1.TBHt(1, w2).CooX
            YY = Module1.TBHt(Col, w2).CooY

            ' A middle cell at 0 is blank, so the text is dropped while X and Y are still stored.
            If YY = 0 Then
                Module2.TiDHaut(1, Col).Titre = Nothing
            End If

            If YY < -LimiteHt Then
                YY = YY * 2
            End If
            Module2.TiDHaut(1, Col).Y = YY

        Next Col

        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False

        Call GrilleHauteur()
        Call NORDNordEst_INACCESSIBLE_HAUTEURdessin_cas2()
    End Sub

    ''' <summary>
    ''' Altitude counterpart of the azimuth filter, applied to TBHt. Ligne walks the altitude
    ''' columns and Col walks the azimuth rows, with X taken from column 1 of each row. In the
    ''' December block, the slope test runs for every cell beyond DécembreX, and the lower test runs
    ''' when DécembreY is below JuinY.
    ''' </summary>
    Private Sub NORDNordEst_INACCESSIBLE_HAUTEURfiltre_cas2()

        Dim Ligne, Col, N As Integer
        Dim Xacc, Yacc As Single
        Dim Xtb1, Ytb1 As Single
        Dim Xtb2, Ytb2 As Single
        Dim pente1, pente2 As Double

        '---------------------------------
        ' Filtre selon Altitude méridienne
        '---------------------------------
        Dim YouestMERIDIEN As Single
        'Détermination de YOuestMERIDIEN
        For N = 0 To (upTAtab - 2)
            YouestMERIDIEN = 0
            Xtb1 = Module2.TAtab(N).X
            Ytb1 = Module2.TAtab(N).Y
            Xtb2 = Module2.TAtab(N + 1).X
            Ytb2 = Module2.TAtab(N + 1).Y
            If Xtb2 = 0 And Ytb2 = 0 Then Exit For
            If Xtb1 > Xtb2 Then
                YouestMERIDIEN = Module2.TAtab(N).Y
                Exit For
            End If
        Next N

        '-----------------------------------------------
        ' Filtre selon l'ALTITUDE DU solstice de décembre 
        ' si l'abscisse du solstice de décembre <= 
        ' abscisse du solstice de juin  
        '-----------------------------------------------
        If xDécembre <= DécembreX Then
            For N = 0 To (upTAtab - 1)
                Xtb1 = Module2.TAtab(N).X
                Ytb1 = Module2.TAtab(N).Y
                Xtb2 = Module2.TAtab(N + 1).X
                Ytb2 = Module2.TAtab(N + 1).Y
                If Xtb2 = 0 And Ytb2 = 0 Then Exit For
                For Ligne = 1 To NColHaut
                    For Col = 0 To upTBHt
                        ' Rows off the face width have their column 1 X set to 0.
                        Xacc = Module1.TBHt(1, Col).CooX
                        Yacc = Module1.TBHt(Ligne, Col).CooY
                        ' Test n°1 : surface ouest : accessible
                        If Xacc > DécembreX And upTAtab > 1 Then
                            If Yacc > DécembreY Then
                                Module1.TBHt(Ligne, Col).CooY = 0
                                Module1.TBHt(Ligne, Col).HtY = "     --     "
                            End If
                            ' Test n°2 : surface désécliptique : inaccessible
                            If DécembreY < JuinY Then
                                If Yacc < DécembreY Then
                                    Module1.TBHt(Ligne, Col).CooY = 0
                                    Module1.TBHt(Ligne, Col).HtY = "     --     "
                                End If
                            End If
                            pente1 = Math.Atan((Module2.TAtab(upTAtab - 2).Y - DécembreY) / (DécembreX - Module2.TAtab(upTAtab - 2).X))
                            pente2 = Math.Atan((DécembreY - Yacc) / (Xacc - DécembreX))
                            If pente2 < pente1 Then
                                Module1.TBHt(Ligne, Col).CooY = 0
                                Module1.TBHt(Ligne, Col).HtY = "     --     "
                            End If
                        End If

                        '-----------------------------
                        ' COMPARAISON DES 2 PENTES
                        '-----------------------------
                        ' et filtrage
                        '-----------
                        'Si les OPPOSITES > EGALES 
                        'COOY = 0 
                        '-----------
                        If Xtb1 <= Xtb2 Then
                            If Xacc >= Xtb1 And Xacc <= Xtb2 Then
                                ' test 1:Si Yacc > Ytb1 Then ligne éliminée
                                If Yacc >= Ytb1 Then
                                    Module1.TBHt(Ligne, Col).CooY = 0
                                    Module1.TBHt(Ligne, Col).HtY = "     --     "
                                End If
                                ' test 2:Sinon
                                If Yacc <= Ytb1 And Yacc >= Ytb2 Then
                                    pente1 = Math.Atan((Ytb1 - Ytb2) / (Xtb2 - Xtb1))
                                    pente2 = Math.Atan((Ytb1 - Yacc) / (Xacc - Xtb1))
                                    If pente2 < pente1 Then
                                        Module1.TBHt(Ligne, Col).CooY = 0
                                        Module1.TBHt(Ligne, Col).HtY = "     --     "
                                    End If
                                End If
                            End If
                        End If

                    Next Col
                Next Ligne

            Next N
        End If

        '--------------------------------------
        ' NORMALE : DECREMENT ABSCISSE
        ' CAS des surfaces supérieures à l'EST 
        ' le long de la surface méridienne
        '--------------------------------------

        Dim YdroitMERIDIEN As Single
        'Détermination de YdroitMERIDIEN
        For N = 0 To (upTGtab - 2)
            YdroitMERIDIEN = 0
            Xtb1 = Module2.TGtab(N).X
            Ytb1 = Module2.TGtab(N).Y
            Xtb2 = Module2.TGtab(N + 1).X
            Ytb2 = Module2.TGtab(N + 1).Y
            If Xtb2 = 0 And Ytb2 = 0 Then Exit For
            If Xtb1 > Xtb2 Then
                YdroitMERIDIEN = Module2.TGtab(N).Y
                Exit For
            End If
        Next N

        '----------------------------------------------
        ' NORMALE : DECREMENT ABSCISSE
        ' 
        ' Filtre selon l'ALTITUDE DU solstice de JUIN
        ' si l'abscisse du solstice de JUIN >
        ' Abscisse du solstice de décembre
        '----------------------------------------------
        If xJuin <= JuinX Then
            For N = 0 To (upTGtab - 1)
                Xtb1 = Module2.TGtab(N).X
                Ytb1 = Module2.TGtab(N).Y
                Xtb2 = Module2.TGtab(N + 1).X
                Ytb2 = Module2.TGtab(N + 1).Y
                If Xtb2 = 0 And Ytb2 = 0 Then Exit For
                For Ligne = 1 To NColHaut
                    For Col = 0 To upTBHt
                        Xacc = Module1.TBHt(1, Col).CooX
                        Yacc = Module1.TBHt(Ligne, Col).CooY

                        'Partie MERIDIENNE
                        If YdroitMERIDIEN = 0 Then
                            'testA
                            If Xacc < xJuin Then
                                'Incrément sur abscisse de la table
                                Module1.TBHt(Ligne, Col).CooY = 0
                                Module1.TBHt(Ligne, Col).HtY = "     --     "
                            End If
                            'testB
                            If Xacc > JuinX And Yacc < JuinY Then
                                'Décrément sur abscisse de la table
                                pente1 = Math.Atan((Module2.TGtab(upTGtab - 2).Y - JuinY) / (JuinX - Module2.TGtab(upTGtab - 2).X))
                                pente2 = Math.Atan((JuinY - Yacc) / (Xacc - JuinX))
                                If pente2 > pente1 Then
                                    Module1.TBHt(Ligne, Col).CooY = 0
                                    Module1.TBHt(Ligne, Col).HtY = "     --     "
                                End If
                            End If
                            If Xtb1 <= Xtb2 Then
                                If Xacc >= Xtb1 And Xacc <= Xtb2 Then
                                    If Yacc <= Ytb2 Then
                                        Module1.TBHt(Ligne, Col).CooY = 0
                                        Module1.TBHt(Ligne, Col).HtY = "     --     "
                                    End If
                                    If Yacc <= Ytb1 And Yacc >= Ytb2 Then
                                        pente1 = Math.Atan((Ytb1 - Ytb2) / (Xtb2 - Xtb1))
                                        pente2 = Math.Atan((Ytb1 - Yacc) / (Xacc - Xtb1))
                                        If pente2 > pente1 Then
                                            Module1.TBHt(Ligne, Col).CooY = 0
                                            Module1.TBHt(Ligne, Col).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        'Partie SUPERIEURE
                        If YdroitMERIDIEN <> 0 Then
                            ' testA / partieA (PARTIE D'ALTITUDE SUPERIEURE)
                            If Yacc >= YdroitMERIDIEN Then
                                If Xacc < xJuin Then
                                    Module1.TBHt(Ligne, Col).CooY = 0
                                    Module1.TBHt(Ligne, Col).HtY = "     --     "
                                End If
                                'testA / partieB :traitement de la surface est (versant Est)
                                If Xacc >= Xtb1 And Xacc <= Xtb2 Then
                                    If Yacc <= Ytb2 Then
                                        Module1.TBHt(Ligne, Col).CooY = 0
                                        Module1.TBHt(Ligne, Col).HtY = "     --     "
                                    End If
                                    If Yacc <= Ytb1 And Yacc >= Ytb2 Then
                                        pente1 = Math.Atan((Ytb1 - Ytb2) / (Xtb2 - Xtb1))
                                        pente2 = Math.Atan((Ytb1 - Yacc) / (Xacc - Xtb1))
                                        If pente2 > pente1 Then
                                            Module1.TBHt(Ligne, Col).CooY = 0
                                            Module1.TBHt(Ligne, Col).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If

                            'testB / partieA: (PARTIE D'ALTITUDE INFERIEURE)
                            If Yacc < YdroitMERIDIEN Then
                                'SI Yacc < 720 And Xacc < 720 alors filtre
                                'a)Incrément sur abscisse de la table et
                                'b)Décrément sur abscisse de la table
                                If Yacc < JuinY And Xacc < JuinX Then
                                    Module1.TBHt(Ligne, Col).CooY = 0
                                    Module1.TBHt(Ligne, Col).HtY = "     --     "
                                End If
                                ' partie A : 
                                ' L'abscisse du solstice de décembre 
                                ' <> de l'abscisse du solstice de juin 
                                ' OU
                                ' le méridien <> EGAL 0
                                If Xacc <= Xtb1 And Xacc >= Xtb2 Then
                                    If Yacc <= Ytb1 Then
                                        pente1 = Math.Atan((Ytb1 - Ytb2) / (Xtb1 - Xtb2))
                                        pente2 = Math.Atan((Ytb1 - Yacc) / (Xtb1 - Xacc))
                                        If pente2 < pente1 Then
                                            Module1.TBHt(Ligne, Col).CooY = 0
                                            Module1.TBHt(Ligne, Col).HtY = "     --     "
                                        End If
                                    End If
                                End If
                                'partie B :
                                ' L'abscisse du solstice de DECEMBRE
                                '<>
                                ' l'abscisse du solstice de juin
                                ' Remplacement de Xacc <= xJuin par Xacc < xtb2
                                If Xacc < Xtb2 And Yacc >= Ytb2 Then
                                    Module1.TBHt(Ligne, Col).CooY = 0
                                    Module1.TBHt(Ligne, Col).HtY = "     --     "
                                End If
                            End If
                        End If

                    Next Col
                Next Ligne

            Next N
        End If

        '--------------------------------------
        ' NORMALE : DECREMENT ABSCISSE
        ' CAS des surfaces supérieures à l'EST 
        ' Filtre selon l'ALTITUDE DU solstice de JUIN
        ' si l'abscisse du solstice de JUIN >
        ' Abscisse du solstice de décembre
        '--------------------------------------

        If xJuin > JuinX Then
            For N = 0 To (upTGtab - 1)
                Xtb1 = Module2.TGtab(N).X
                Ytb1 = Module2.TGtab(N).Y
                Xtb2 = Module2.TGtab(N + 1).X
                Ytb2 = Module2.TGtab(N + 1).Y
                If Xtb2 = 0 And Ytb2 = 0 Then Exit For
                For Ligne = 1 To NColHaut
                    For Col = 0 To upTBHt
                        Xacc = Module1.TBHt(1, Col).CooX
                        Yacc = Module1.TBHt(Ligne, Col).CooY

                        'Partie SUPERIEURE
                        If YdroitMERIDIEN <> 0 Then
                            ' testA / partieA (PARTIE D'ALTITUDE SUPERIEURE)
                            If Yacc >= YdroitMERIDIEN Then
                                If Xacc < xJuin Then
                                    Module1.TBHt(Ligne, Col).CooY = 0
                                    Module1.TBHt(Ligne, Col).HtY = "     --     "
                                End If
                                'testA / partieB :traitement de la surface est (versant Est)
                                If Xacc >= Xtb1 And Xacc <= Xtb2 Then
                                    If Yacc <= Ytb2 Then
                                        Module1.TBHt(Ligne, Col).CooY = 0
                                        Module1.TBHt(Ligne, Col).HtY = "     --     "
                                    End If
                                    If Yacc <= Ytb1 And Yacc >= Ytb2 Then
                                        pente1 = Math.Atan((Ytb1 - Ytb2) / (Xtb2 - Xtb1))
                                        pente2 = Math.Atan((Ytb1 - Yacc) / (Xacc - Xtb1))
                                        If pente2 > pente1 Then
                                            Module1.TBHt(Ligne, Col).CooY = 0
                                            Module1.TBHt(Ligne, Col).HtY = "     --     "
                                        End If
                                    End If
                                End If
                            End If
                            'testB / partieA: (PARTIE D'ALTITUDE INFERIEURE)
                            If Yacc < YdroitMERIDIEN Then
                                'SI Yacc < 720 And Xacc < 720 alors filtre
                                'a)Incrément sur abscisse de la table et
                                'b)Décrément sur abscisse de la table
                                If Yacc < JuinY And Xacc < JuinX Then
                                    Module1.TBHt(Ligne, Col).CooY = 0
                                    Module1.TBHt(Ligne, Col).HtY = "     --     "
                                End If
                                ' partie A : 
                                ' L'abscisse du solstice de décembre 
                                ' <> de l'abscisse du solstice de juin 
                                ' OU
                                ' le méridien <> EGAL 0
                                If Xacc <= Xtb1 And Xacc >= Xtb2 Then
                                    If Yacc <= Ytb1 Then
                                        pente1 = Math.Atan((Ytb1 - Ytb2) / (Xtb1 - Xtb2))
                                        pente2 = Math.Atan((Ytb1 - Yacc) / (Xtb1 - Xacc))
                                        If pente2 < pente1 Then
                                            Module1.TBHt(Ligne, Col).CooY = 0
                                            Module1.TBHt(Ligne, Col).HtY = "     --     "
                                        End If
                                    End If
                                End If
                                'partie B :
                                ' L'abscisse du solstice de DECEMBRE
                                '<>
                                ' l'abscisse du solstice de juin
                                ' Remplacement de Xacc <= xJuin par Xacc < xtb2
                                If Xacc < Xtb2 And Yacc >= Ytb2 Then
                                    Module1.TBHt(Ligne, Col).CooY = 0
                                    Module1.TBHt(Ligne, Col).HtY = "     --     "
                                End If
                            End If
                        End If

                    Next Col
                Next Ligne

            Next N
        End If

        ' ------------------------------SUPPRESSION
        ' HAUTEUR : avec non valable
        ' ------------------------------
        '
        ' Colonne :
        ' ---------
        For Ligne = 1 To NColHaut
            ' Reads rows 1 to 3, so upTBHt must be at least 3. Column 1 is never touched, because
            ' its row 0 ordinate is always 0.
            For Col = 0 To 2
                If Module1.TBHt(Ligne, 0).CooY <> 0 And Module1.TBHt(Ligne, Col + 1).HtY = "     --     " Then
                    Module1.TBHt(Ligne, Col).HtY = "     --     "
                    Exit For
                End If
            Next Col
            For Col = 0 To upTBHt - 2
                If Module1.TBHt(Ligne, Col).HtY = "     --     " And Module1.TBHt(Ligne, Col + 1).CooY <> 0 Then
                    If Module1.TBHt(Ligne, Col + 2).HtY = "     --     " Then
                        Module1.TBHt(Ligne, Col + 1).CooY = 0
                        Module1.TBHt(Ligne, Col + 1).HtY = "     --     "
                        Exit For
                    End If
                End If
            Next Col

            ' Near the end of the column, the kept cell after the first blanked one among rows
            ' upTBHt - 3 to upTBHt - 1 is marked by text only. This needs upTBHt of at least 3.
            For Col = upTBHt - 3 To upTBHt - 1
                If Module1.TBHt(Ligne, Col).HtY = "     --     " And Module1.TBHt(Ligne, Col + 1).CooY <> 0 Then
                    Module1.TBHt(Ligne, Col + 1).HtY = "     --     "
                    Exit For
                End If
            Next Col

        Next Ligne

    End Sub

#End Region

#End Region

End Class
