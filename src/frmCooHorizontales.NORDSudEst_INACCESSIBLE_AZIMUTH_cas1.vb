Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

#Region "----- NORD SudEst----- Limites INACCESSIBLES AZI HT nord_estINACCESSIBLES"
    ''' <summary>
    ''' This computes the reachable azimuth range and its text, then builds the azimuth grid. azG
    ''' and azD left here are read by the height builder, so this must run first.
    ''' </summary>
    Private Sub NORDSudEst_INACCESSIBLE_LimitesAziHt_cas1()

        CourbesENVELOPPESinac()

        Dim AnglePLACED = RécupDécli * (180 / Math.PI)

        ' angleDécli stays in radians and is added to each azimuth in radians in the CoX and Coté
        ' formulas.
        angleDécli = -RécupDécli
        DistBD = LargeurTable - DistBG   'distance table btt-droit
        ' The 0.01 margin keeps clamped positions just inside the table edges.
        DstGauche = DistBG - 0.01
        DstDroite = DistBD - 0.01

        'XminPlage et XmaxPlage ont été récupérés dans Module1.PlageScintillante dans Module1pT24
        Dim XmyMinPlage = XminPlage - 0.01 - XSdC
        Dim XmyMaxPlage = XmaxPlage + 0.01 - XSdC

        If XmyMinPlage < -DstGauche Then XmyMinPlage = -DstGauche
        If XmyMaxPlage > DstDroite Then XmyMaxPlage = DstDroite

        ' This is the angle from the style foot to the clamped edge. For example, XmyMinPlage =
        ' −StyleDroitinac gives −45°.
        aG = (Math.Atan(XmyMinPlage / StyleDroitinac) * (180 / Math.PI))
        aD = (Math.Atan(XmyMaxPlage / StyleDroitinac) * (180 / Math.PI))

        Phi = Math.Abs(RécupLat)

        ' This scales JP_JUIN by π/200 (grads to radians). Phi and DécliSol are added, so both
        ' must be in radians.
        DécliSol = JP_JUIN * (Math.PI / 200)
        ' The Asin argument must stay within −1..1, otherwise Angle becomes NaN and so does
        ' azGbis.
        Angle = Math.Asin(Math.Sin(Phi + DécliSol) - Math.Cos(Phi + DécliSol) * Math.Tan(Phi))
        Angle = Angle * (180 / Math.PI) + 1
        Angle = 90 + Angle
        ' For example, Asin giving 20° becomes 20 + 1 + 90 = 111.
        azGbis = Math.Round(Angle)

        ' For example, AnglePLACED 30 with aG −20 gives azG 50, and aD 40 gives azD 10. Both are
        ' rounded to whole degrees below.
        azG = AnglePLACED - aG
        azD = aD - AnglePLACED
        azG = Math.Round(azG)
        azD = Math.Round(azD)

        Tx1 = azG   'Angle de l'azimuth gauche 
        Tx2 = "° Est"
        If azD > 0 Then
            Tx3 = azD     'Angle de l'azimuth droit 
            Tx4 = "° Ouest"
            Me.txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à  " & "0°Sud  et  " & Tx3 & Tx4
        End If
        If azD <= 0 Then
            ' This overwrites azD with its magnitude. NTD and nD, computed later from azG + azD,
            ' read this changed value and not the signed one.
            azD = -azD
            If azD > 0 Then
                Tx3 = azD   'Angle de l'azimuth droit 
                Me.txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à  " & Tx3 & Tx2
            End If
            If azD = 0 Then Me.txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à  " & "0°Sud"
        End If

        'INACCESSIBLES AZIMUTHS construction du tableau des Aziths selon Azislimites - cas1
        NORDSudEst_INACCESSIBLE_AZIMUTH_cas1()

    End Sub
    Private Sub NORDSudEst_INACCESSIBLE_AZIMUTH_cas1()

        'intialisation pour chaque constuction et  utilisé dans frm_CoordAzimut .. au départ

        'Variables INACCESSIBLE AZIMUTH ic limiteAz()
        Dim Ha As Integer, N As Integer, Ic As Integer, NTD As Integer
        Dim azimutchx As String, azimRepchx As String, CoX As Double

        '"limites azimuts" construction du tableau des cotes et des aziths selon Azislimites
        NTD = (azG + azD) / 10    'Nombre d'azimuth ext à droite la table   depuis azG
        ' Math.Floor takes the lower ten. azG 45 gives 4.5, then 4, then 40, and azG 47 gives 40,
        ' so the first column never lies above azG.
        nG = (Math.Floor(azG / 10)) * 10  'Angle gauche arrondi (d abord à la dizaine inf)
        Module2.NColAzi = NTD + 1  'Nombre de Rangées de titres Azimuths

        upTBAzi = LHtMax + 4   'Nbre de ligne Ht-Az-Tx
        ' The first index runs 0 to 19, so NColAzi must stay at 19 or below. In the second index,
        ' 1 holds the titles (and the altitude in column 1's Aa), 2 the X text, 3 Coté and later a
        ' copy of CooX, and 4 CooX. From index 3 upward, CooY/AziY hold altitude index − 3, so
        ' altitude LHtMax sits at LHtMax + 3.
        ReDim TBAzi(19, upTBAzi), TDAzi(19, 1)

        'Remplir TBTiAzi
        Angle = nG
        For N = 1 To Module2.NColAzi
            If Angle > 0 Then       '*** (entre neg et ZODiaque 1 première colonne)
                azimutchx = "° Est" : azimRepchx = "°E."
                TBAzi(N, 1).Azi = Angle & azimutchx
                TDAzi(N, 1).Titre = Angle & azimRepchx
            End If
            If Angle < 0 Then       '***(dans la partie ouest entre -2 et ZODiaque)
                azimutchx = "° Ouest" : azimRepchx = "°O."
                TBAzi(N, 1).Azi = (-Angle) & azimutchx
                TDAzi(N, 1).Titre = (-Angle) & azimRepchx
            End If
            If Angle = 0 Then       '**** (azimuth Sud particulier) 
                azimutchx = "° Sud" : azimRepchx = "°S."
                TBAzi(N, 1).Azi = Angle & azimutchx
                TDAzi(N, 1).Titre = Angle & azimRepchx
            End If

            'construction tableau des positions X des azimuths
            CoX = -(Math.Tan((Angle * (Math.PI / 180)) + angleDécli) * StyleDroitinac)
            TBAzi(N, 3).Coté = StyleDroitinac / Math.Cos(Angle * (Math.PI / 180) + angleDécli)
            TBAzi(N, 4).CooX = CoX    'X de l'azimuth sur table "pivot complet"...
            TBAzi(N, 2).AziX = "x= " & Format(CoX, "#0.0000")

            ' A blanked column keeps Coté 0, so every Y computed from it below is 0 as well.
            If TBAzi(N, 4).CooX >= DistBD Or TBAzi(N, 4).CooX <= -DistBG Then
                TBAzi(N, 1).Azi = Nothing
                TDAzi(N, 1).Titre = Nothing
                TBAzi(N, 3).Coté = 0
                TBAzi(N, 4).CooX = 0
                TBAzi(N, 2).AziX = "     --     "
            End If

            Angle = Angle - 10
        Next

        'Remplir arrays TB Azimuths : azimuths et TitresAzi + positions X Max des titres de hauteur
        Ic = 3      'à la deuxième  on sjoute 1 à IC le compte de 3 correspond à l 'écart entre AZI et Colones COO pour commencer à la 4eme colone...
        LimiteHt = HauteurTable - DistBH

        For Ha = 1 To upTBAzi - 3   'hauteurs minimum et maximum
            Lim = 0
            TBAzi(1, Ha).Aa = Ha 'remplir titrerep par hauteurs
            For N = 1 To Module2.NColAzi
                Dim CoY As Double

                ' Y is −Coté × tan(altitude), with altitude = Ic − 3 degrees. For example, Coté 10
                ' at 45° gives −10. Altitude 0 always gives Y 0, so by Y it cannot be told from a
                ' cleared point.
                CoY = TBAzi(N, 3).Coté * -(Math.Tan((Ic - 3) * (Math.PI / 180)))
                TBAzi(N, Ic).CooY = CoY    'Y de l'Azimuth à la Hauteur
                TBAzi(N, Ic).AziY = Format(CoY, "#0.0000")
                If TBAzi(N, 1).Azi = Nothing Then TBAzi(N, Ic).AziY = "     --     "
                'Control limitehauteur()
                If CoY < -LimiteHt Then
                    CoY = 0
                    TBAzi(N, Ic).CooY = 0
                    TBAzi(N, Ic).AziY = "     --     "
                End If
                Lim = Lim + CoY
            Next
            ' The check starts at altitude 4° (Ha 5). It stops when the sum of Y over all columns
            ' is zero, which is the same test that treats a column as having no drawable point.
            If Ha > 4 Then
                If Lim = 0 Then
                    ' Ic equals Ha + 2 here, so the all-zero row is kept as the last index. ReDim
                    ' Preserve can only resize this last dimension.
                    upTBAzi = Ha + 2
                    ReDim Preserve TBAzi(19, upTBAzi)
                    Exit For
                End If
            End If
            Ic += 1
        Next

        'Controle last azimuth gche / ht non accessibles seulement
        If TBAzi(Module2.NColAzi, 4).CooX < 0 Then
            For Ha = 1 To upTBAzi   'transypostion pour climite table de l7avant derniere colonne
                TDAzi(Module2.NColAzi, 1).Titre = Nothing
                TBAzi(Module2.NColAzi, Ha).CooY = 0
                TBAzi(Module2.NColAzi, Ha).AziY = "     --     "
            Next
        End If

        'Contrôle azimuths par rapport aux HORIZONS
        '
        'traitements des Horizons / azimuths valables et invalides 
        NORDSudEst_INACCESSIBLE_AZIMUTHfiltre_cas1()

        'réajustement des limites des x axes pour dessin
        For N = 1 To Module2.NColAzi
            ' This copy must follow the filter, which reads CooX from index 4.
            TBAzi(N, 3).CooX = TBAzi(N, 4).CooX
        Next

        Module2.flagAzimut = True

        GrilleAzimut()

        'DESSINS des Azimuths et Titres
        NORDSudEst_INACCESSIBLE_AZIMUTHdessin_cas1()

    End Sub
    ''' <summary>
    ''' A grid point is cleared by setting CooY to 0 and AziY to dashes. The drawing code reads only
    ''' these two values.
    ''' </summary>
    Private Sub NORDSudEst_INACCESSIBLE_AZIMUTHfiltre_cas1()

        'Variables limites Horizons Azimuths convertis en coordonnées
        Dim Ac As Integer, N As Integer, Na As Integer, xAsc As Single, yAsc As Single
        Dim xAnext As Single, yAnext As Single
        Dim Ta As Double, Tz As Double
        Dim Tgamma As Single

        Dim BoxGabY As Single
        '
        'Control INACCESSIBLE HORIZON ASCENSION et Gamma RECTIFIE  si BTT ACTIVE
        '
        For Ac = 0 To Module2.upTAtab - 2
            BoxGabY = 0
            xAsc = Module2.TAtab(Ac).X : yAsc = Module2.TAtab(Ac).Y
            xAnext = Module2.TAtab(Ac + 1).X : yAnext = Module2.TAtab(Ac + 1).Y
            ' (0,0) marks the end of the used points, so a real point at the origin also ends the
            ' scan.
            If xAnext = 0 And yAnext = 0 Then Exit For
            If xAsc > xAnext Then
                BoxGabY = Module2.TAtab(Ac).Y
                Exit For
            End If
        Next
        If xDécembre <= DécembreX Then   'controle par rapport minimum via  DECEMBRE
            ' Index Ac + 1 reaches upTAtab, so TAtab must have an element at upTAtab. The same
            ' holds for TGtab below.
            For Ac = 0 To Module2.upTAtab - 1
                xAsc = Module2.TAtab(Ac).X : yAsc = Module2.TAtab(Ac).Y
                xAnext = Module2.TAtab(Ac + 1).X : yAnext = Module2.TAtab(Ac + 1).Y
                If xAnext = 0 And yAnext = 0 Then Exit For

                'à chaque ligne de Atab et > xDec on controle la ligne corespondante pour chaque azimuth Tbaz : yZ AZ inf yA
                For N = 1 To Module2.NColAzi
                    For Na = 0 To upTBAzi
                        Dim xZ As Single, yz As Single
                        xZ = TBAzi(N, 4).CooX   'X Azimuth
                        yz = TBAzi(N, Na).CooY

                        If xZ > DécembreX And Module2.upTAtab > 1 Then
                            'cotes assujetties au 2 dernieres coordonnées de TAtable sans filtre !!
                            If yz > DécembreY Then
                                TBAzi(N, Na).CooY = 0
                                TBAzi(N, Na).AziY = "     --     "
                            End If
                            If DécembreY < JuinY Then
                                If yz < DécembreY Then
                                    TBAzi(N, Na).CooY = 0
                                    TBAzi(N, Na).AziY = "     --     "
                                End If
                            End If
                            ' Ta is the angle of the last segment, from the second-last point to
                            ' the December point. Tz is the angle from the December point to the
                            ' grid point. Past DécembreX, points on the cut side of that segment's
                            ' extension are cleared. xZ > DécembreX keeps Tz's denominator
                            ' non-zero.
                            Ta = Math.Atan((Module2.TAtab(Module2.upTAtab - 2).Y - DécembreY) / (DécembreX - Module2.TAtab(Module2.upTAtab - 2).X))
                            Tz = Math.Atan((DécembreY - yz) / (xZ - DécembreX))
                            If Tz < Ta Then
                                TBAzi(N, Na).CooY = 0
                                TBAzi(N, Na).AziY = "     --     "
                            End If
                        End If
                        If xAsc <= xAnext Then
                            If xZ >= xAsc And xZ <= xAnext Then
                                If yz >= yAsc Then
                                    TBAzi(N, Na).CooY = 0
                                    TBAzi(N, Na).AziY = "     --     "
                                End If
                                If yz <= yAsc And yz >= yAnext Then
                                    ' Comparing the angle from the segment start to the point
                                    ' against the segment's own angle decides which side of the
                                    ' segment the point lies on, without computing the curve's Y
                                    ' at xZ.
                                    Ta = Math.Atan((yAsc - yAnext) / (xAnext - xAsc))
                                    Tz = Math.Atan((yAsc - yz) / (xZ - xAsc))
                                    If Tz < Ta Then
                                        TBAzi(N, Na).CooY = 0
                                        TBAzi(N, Na).AziY = "     --     "
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        End If

        'Control azimuths rectifiés si BTT active
        For Ac = 0 To Module2.upTGtab - 2
            Tgamma = 0
            xAsc = Module2.TGtab(Ac).X : yAsc = Module2.TGtab(Ac).Y
            xAnext = Module2.TGtab(Ac + 1).X : yAnext = Module2.TGtab(Ac + 1).Y
            If xAnext = 0 And yAnext = 0 Then Exit For
            If xAsc > xAnext Then
                Tgamma = Module2.TGtab(Ac).Y
                Exit For
            End If
        Next
        ' This mirrors the December pass on TGtab with reversed comparisons (Tz > Ta), so the
        ' opposite side of each segment is cleared.
        If xJuin <= JuinX Then   ' controle par rapport minimum via JUIN 
            For Ac = 0 To Module2.upTGtab - 1
                xAsc = Module2.TGtab(Ac).X : yAsc = Module2.TGtab(Ac).Y
                xAnext = Module2.TGtab(Ac + 1).X : yAnext = Module2.TGtab(Ac + 1).Y
                If xAnext = 0 And yAnext = 0 Then Exit For
                For N = 1 To Module2.NColAzi
                    For Na = 0 To upTBAzi
                        Dim xZ As Single, yz As Single
                        xZ = TBAzi(N, 4).CooX   'X Azimuth
                        yz = TBAzi(N, Na).CooY

                        'traitement Ht et Az limites sur BTA Gamma vierge

                        If Tgamma = 0 Then   '-----------------------------------------------------------------------Tgamma=0

                            'Première ligne de BTTgamma et <  JuinX (Axe des y orienté vers + vers - bas de BTT)
                            'NB : BTT déjà rectifié  ensuite, Titre Ht :  Cotes HtY : Ac = 0 : ligne de Atab +  Tgamma = 0 : première ligne de BTTgamma (pas de titre ni de limites à traiter)
                            If xZ < xJuin Then  'Hors Gamma
                                TBAzi(N, Na).CooY = 0
                                TBAzi(N, Na).AziY = "     --     "
                            End If

                            'mi hauteur et au delà < JuinX et < JuinY
                            If xZ > JuinX And yz < JuinY Then
                                Ta = Math.Atan((Module2.TGtab(Module2.upTGtab - 2).Y - JuinY) / (JuinX - Module2.TGtab(Module2.upTGtab - 2).X))
                                Tz = Math.Atan((JuinY - yz) / (xZ - JuinX))
                                If Tz > Ta Then
                                    TBAzi(N, Na).CooY = 0
                                    TBAzi(N, Na).AziY = "     --     "
                                End If
                            End If

                            'derniers points 
                            If xAsc <= xAnext Then
                                If xZ >= xAsc And xZ <= xAnext Then
                                    If yz <= yAnext Then
                                        TBAzi(N, Na).CooY = 0
                                        TBAzi(N, Na).AziY = "     --     "
                                    End If
                                    If yz <= yAsc And yz >= yAnext Then
                                        Ta = Math.Atan((yAsc - yAnext) / (xAnext - xAsc))
                                        Tz = Math.Atan((yAsc - yz) / (xZ - xAsc))
                                        If Tz > Ta Then
                                            TBAzi(N, Na).CooY = 0
                                            TBAzi(N, Na).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If

                        End If    'fin premières lignes de Gamma  

                        If Tgamma <> 0 Then   '-----------------------------------------------------------------------Tgamma<>0

                            '1ere sructure : mi hauteur et au delà yaxe orienté vers + vers le bas
                            If yz >= Tgamma Then   'hauteur
                                If xZ < xJuin Then   '<Juin
                                    TBAzi(N, Na).CooY = 0
                                    TBAzi(N, Na).AziY = "     --     "
                                End If
                                If xZ >= xAsc And xZ <= xAnext Then  'X et  X+1
                                    If yz <= yAnext Then  'Y saisie
                                        TBAzi(N, Na).CooY = 0
                                        TBAzi(N, Na).AziY = "     --     "
                                    End If
                                    If yz <= yAsc And yz >= yAnext Then
                                        Ta = Math.Atan((yAsc - yAnext) / (xAnext - xAsc)) : Tz = Math.Atan((yAsc - yz) / (xZ - xAsc)) 'l= R soit yz = xZ même axe x et y 
                                        If Tz > Ta Then
                                            TBAzi(N, Na).CooY = 0
                                            TBAzi(N, Na).AziY = "     --     "
                                        End If
                                    End If
                                End If


                            End If '-------------------------------------------------------------fin première structure supérieure

                            '2ème structure préalable :  1ere hauteur - <JuinX - <JuinY
                            If yz < Tgamma Then
                                If yz < JuinY And xZ < JuinX Then
                                    TBAzi(N, Na).CooY = 0 : TBAzi(N, Na).AziY = "     --     "
                                End If
                                If xZ <= xAsc And xZ >= xAnext Then  'Limites exclusives ?
                                    If yz <= yAsc Then  ' schéma 2ème struture
                                        Ta = Math.Atan((yAsc - yAnext) / (xAsc - xAnext)) : Tz = Math.Atan((yAsc - yz) / (xAsc - xZ))  'yy > xz mm axe dC
                                        If Tz < Ta Then
                                            TBAzi(N, Na).CooY = 0
                                            TBAzi(N, Na).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                If xZ < xAnext And yz >= yAnext Then
                                    TBAzi(N, Na).CooY = 0
                                    TBAzi(N, Na).AziY = "     --     "
                                End If
                            End If

                        End If     'si Tgamma<> 0
                    Next              'Na
                Next                  'N
            Next
        End If

        'Comparaison entre Azimuth et Horizon BTG si elle existe et  LOC si elle existe
        If xJuin > JuinX Then   ' controle par rapport minimum via JUIN 
            For Ac = 0 To Module2.upTGtab - 1
                xAsc = Module2.TGtab(Ac).X : yAsc = Module2.TGtab(Ac).Y
                xAnext = Module2.TGtab(Ac + 1).X : yAnext = Module2.TGtab(Ac + 1).Y
                If xAnext = 0 And yAnext = 0 Then Exit For
                For N = 1 To Module2.NColAzi
                    For Na = 0 To upTBAzi
                        Dim xZ As Single, yz As Single
                        xZ = TBAzi(N, 4).CooX   'X Azimuth
                        yz = TBAzi(N, Na).CooY

                        '1ere sructure : mi hauteur et au delà yaxe orienté vers + vers le bas
                        If Tgamma <> 0 Then   '------------------------------------------------Tgamma<>0
                            If yz >= Tgamma Then   'hauteur

                                If xZ < xJuin Then   '<Juin
                                    TBAzi(N, Na).CooY = 0
                                    TBAzi(N, Na).AziY = "     --     "
                                End If

                                If xZ >= xAsc And xZ <= xAnext Then  'X et  X+1
                                    If yz <= yAnext Then  'Y saisie
                                        TBAzi(N, Na).CooY = 0
                                        TBAzi(N, Na).AziY = "     --     "
                                    End If
                                    If yz <= yAsc And yz >= yAnext Then
                                        Ta = Math.Atan((yAsc - yAnext) / (xAnext - xAsc)) : Tz = Math.Atan((yAsc - yz) / (xZ - xAsc)) 'l= R soit yz = xZ même axe x et y 
                                        If Tz > Ta Then
                                            TBAzi(N, Na).CooY = 0
                                            TBAzi(N, Na).AziY = "     --     "
                                        End If
                                    End If
                                End If
                            End If '------------------------------------------fin de première structure supérieure

                            '2ème structure préalable :  1ere hauteur - <JuinX - <JuinY
                            If yz < Tgamma Then
                                If yz < JuinY And xZ < JuinX Then
                                    TBAzi(N, Na).CooY = 0 : TBAzi(N, Na).AziY = "     --     "
                                End If
                                If xZ <= xAsc And xZ >= xAnext Then  'Limites exclusives ?
                                    If yz <= yAsc Then  ' schéma 2ème struture
                                        Ta = Math.Atan((yAsc - yAnext) / (xAsc - xAnext)) : Tz = Math.Atan((yAsc - yz) / (xAsc - xZ))  'yy > xz mm axe dC
                                        If Tz < Ta Then
                                            TBAzi(N, Na).CooY = 0
                                            TBAzi(N, Na).AziY = "     --     "
                                        End If
                                    End If
                                End If
                                If xZ < xAnext And yz >= yAnext Then
                                    TBAzi(N, Na).CooY = 0 : TBAzi(N, Na).AziY = "     --     "
                                End If
                            End If

                        End If     'si Tgamma<> 0
                    Next              'Na
                Next                  'N
            Next
        End If

        'traitements des Horizons / azimuths valables et invalides
        '
        For N = 1 To Module2.NColAzi
            Ac = 0
            Do
                If TBAzi(N, 0).CooY <> 0 And TBAzi(N, Ac + 1).AziY = "     --     " Then
                    TBAzi(N, Ac).AziY = "     --     "
                    Exit Do
                End If
                Ac += 1
            Loop While Ac <= 2
            ' A single surviving value between two dashed rows is cleared. Only the first such
            ' case per column is handled.
            For Ac = 0 To upTBAzi - 2
                If TBAzi(N, Ac).AziY = "     --     " And TBAzi(N, Ac + 1).CooY <> 0 Then
                    If TBAzi(N, Ac + 2).AziY = "     --     " Then
                        TBAzi(N, Ac + 1).CooY = 0 : TBAzi(N, Ac + 1).AziY = "     --     "
                        Exit For
                    End If
                End If
            Next
        Next
    End Sub
    Private Sub NORDSudEst_INACCESSIBLE_AZIMUTHdessin_cas1()

        'Variables pour DESSIN des Azimuths et leurs Titres
        Dim Ac As Integer, N As Integer, Ha As Integer, lT As Integer
        Dim Juin As Single
        Dim TAzi As String     'Titre Azimuths provisoire pour mémoriser TDAzi(1, 1).Titre
        'X et Y des azimuths de l'horizon
        'X = Haut-Gauche Centre du PT X
        Dim pAziXY As Single = uTCx * 2, Box As Single = uTCx * 4, BoxCv As Single = uTCx * 5  'draw.Box est plus grand mais sera masqué par le PT

        upDAzi = upTBAzi
        ReDim DAzi(Module2.NColAzi, upDAzi)  'upTBAzi
        Ac = 1
        For Ha = 3 To upDAzi
            For N = 1 To Module2.NColAzi
                DAzi(N, Ac).R = pAziXY
                DAzi(N, Ac).X = TBAzi(N, 4).CooX - pAziXY / 2
                DAzi(N, Ac).Y = TBAzi(N, Ha).CooY + pAziXY / 2

                ' A zero Y moves the marker to X = −3 × LargeurTable, outside the table.
                If TBAzi(N, Ha).CooY = 0 Or TBAzi(N, Ha).CooY = 0 Then    ' ligne des hauteurs limitation de Hauteur inaccessible ?
                    DAzi(N, Ac).X = -LargeurTable * 3
                End If

                ' Row Ha − 3's Aa equals the altitude of row Ha. Altitudes ending in 5 get Box: 15
                ' gives 1.5 − 1 = 0.5. Multiples of 10 get BoxCv. Row 0's Aa is never written, so
                ' altitude 0 counts as a multiple of 10.
                If TBAzi(1, Ha - 3).Aa / 10 - Fix(TBAzi(1, Ha - 3).Aa / 10) = 0.5 Then
                    DAzi(N, Ac).R = Box
                    DAzi(N, Ac).X = TBAzi(N, 4).CooX - Box / 2
                    DAzi(N, Ac).Y = TBAzi(N, Ha).CooY + Box / 2

                    If TBAzi(N, Ha).CooY = 0 Then   ' ligne des hauteurs limitation de Hauteur inaccessible ?
                        DAzi(N, Ac).Y = -HauteurTable * 3
                    End If
                End If
                If TBAzi(1, Ha - 3).Aa / 10 - Fix(TBAzi(1, Ha - 3).Aa / 10) = 0 Then
                    DAzi(N, Ac).R = BoxCv
                    DAzi(N, Ac).X = TBAzi(N, 4).CooX - BoxCv / 2
                    DAzi(N, Ac).Y = TBAzi(N, Ha).CooY + BoxCv / 2

                    If TBAzi(N, Ha).CooY = 0 And (Ha > 3 Or TBAzi(N, 4).CooY = 0) Then   ' ligne des hauteurs limitation de Hauteur inaccessible ?
                        DAzi(N, Ac).Y = -HauteurTable * 3
                    End If
                End If
            Next
            Ac += 1
        Next

        'Remplir la ligne des titres Azimuths 3ème colone
        For N = 1 To Module2.NColAzi
            For Ha = 3 To upDAzi
                If TBAzi(N, Ha).CooY <> 0 Then
                    lT = Len(TDAzi(N, 1).Titre)
                    ' Each character is taken as 4 uTCx wide. For example, "40°E." (5 characters)
                    ' is shifted 10 uTCx left to centre it.
                    Dim lTx As Single = lT : TDAzi(N, 1).pAzX = TBAzi(N, 4).CooX - (lTx / 2) * 4 * uTCx
                    TDAzi(N, 1).pAzY = TBAzi(N, Ha).CooY + 26 * uTCy    ' augmentation de l'écart entre titre et ligne des Az
                    Exit For
                End If
            Next
        Next

        'positions X des titres Azimuth
        TAzi = TDAzi(1, 1).Titre
        For N = 1 To Module2.NColAzi
            Juin = 0
            For Ha = 3 To upDAzi
                Juin = Juin + TBAzi(N, Ha).CooY
            Next
            ' A zero sum of Y means the column has no drawable point, so its title is dropped.
            If Juin = 0 Then
                TDAzi(N, 1).Titre = Nothing : TDAzi(N, 1).pAzX = 0 : TDAzi(N, 1).pAzY = 0
            End If
        Next
        If Latitude > 15 * JP_DDR Then
            If TBAzi(1, 3).CooY = 0 And TDAzi(1, 1).Titre = Nothing Then
                lT = Len(TAzi)
                Dim lTx As Single = lT
                TDAzi(1, 1).Titre = TAzi : TDAzi(1, 1).pAzX = TBAzi(1, 4).CooX - (lTx / 2) * 4 * uTCx : TDAzi(1, 1).pAzY = 0 + 26 * uTCy    ' augmentation de l'écart entre titres et ligne des Az
            End If
        End If
        flagCHAzi = True
        If flagCHHauteur = True Then flagAzimutHauteur = True 'affichers hauteur et azimuth en mode ! et sans actualisation
    End Sub
#End Region

#Region "----- NORD SudEst-----HAUTEURs NordEstINACCESSIBLES start"
    Private Sub NORDSudEst_INACCESSIBLE_HAUTEUR_cas1()

        '2 - Remplissage Titres Hauteurs (entre 90° et 0°) 
        Dim HtC As String = "Ht. = ", azimutchx As String = "°"

        'Variables INACCESSIBLE HAUTEUR iv()
        Dim Ha As Integer, Ic As Integer, N As Integer
        Dim CoX As Double, CoY As Double

        '"limites hauteurs" construction du tableau des cotes et des aziths selon Haulimites
        nD = CInt(azG + azD) + 1      'à droite depuis Azi gauche
        Ic = 0              'à la deuxième  on sjoute 1 à IC le compte de 3 correspond à l 'écart entre AZI et Colones COO pour commencer à la 4eme colone...
        ' Fix truncates. For example, LHtMax 65 gives 6 + 1 = 7 columns, for altitudes 0° to 60°.
        Module2.NColHaut = CInt(Fix(LHtMax / 10)) + 1        '+ 1 : Antéhisto absent sur dessin
        LimiteHt = HauteurTable - DistBH 'Dist au PT de la table     

        upTBHt = nD - 1       'nbre de ligneds d azis et coones  avec les deux lignes de titres
        ReDim TBHt(Module2.NColHaut + 1, upTBHt)

        'Remplir TBTiHAut
        For Ha = 1 To Module2.NColHaut        'hauteur maximust sensibilité verticale avec zodiaque inclus plus 0....
            TBHt(1, Ha).Hteur = HtC & (Ha - 1) * 10 & azimutchx
        Next

        For Ha = 0 To upTBHt             'controle aziths au dela de 90° et autres Ha neg écartés
            ' Row Ha holds azimuth azG − Ha, one degree per row. Positive is east, 0 is south and
            ' negative is west, and Aa stores the magnitude.
            Angle = CInt(azG - Ha)       'translation 2 lignes plus basses dans nord est INACCESSIBLES  ( Zodiaque charnière des valeurs de Angle < 0 et de Angle > 0 dans GrilleZodiaque)
            If Angle > 0 Then
                azimutchx = "° Est"
                TBHt(1, Ha).Azi = Angle & azimutchx : TBHt(1, Ha).Aa = Angle
            End If
            If Angle = 0 Then
                azimutchx = "° Sud"
                TBHt(1, Ha).Azi = Angle & azimutchx : TBHt(1, Ha).Aa = Angle
            End If
            If Angle < 0 Then
                azimutchx = "° Ouest"
                TBHt(1, Ha).Azi = -Angle & azimutchx : TBHt(1, Ha).Aa = -Angle
            End If

            CoX = -(Math.Tan((Angle * (Math.PI / 180)) + angleDécli) * StyleDroitinac)
            TBHt(1, Ha).Coté = (StyleDroitinac / Math.Cos(Angle * (Math.PI / 180) + angleDécli))
            TBHt(1, Ha).CooX = CoX   'X de l'azimuth sur table "pivot complet"...
            TBHt(1, Ha).HtX = Format(CoX, "#0.0000")

            If TBHt(1, Ha).CooX >= DistBD Or TBHt(1, Ha).CooX <= -DistBG Then
                TBHt(1, Ha).Azi = Nothing
                TBHt(1, Ha).Aa = 0
                TBHt(1, Ha).Coté = 0
                TBHt(1, Ha).CooX = 0
                TBHt(1, Ha).HtX = "     --     "
            End If
        Next

        For N = 1 To Module2.NColHaut           'Colonne 2
            For Ha = 0 To upTBHt    'Ligne
                ' Column N uses altitude (N − 1) × 10, since Ic = N − 1, and always uses column
                ' 1's Coté for its row.
                CoY = (TBHt(1, Ha).Coté * -(Math.Tan((Ic * 10) * (Math.PI / 180))))
                TBHt(N, Ha).CooY = CoY
                TBHt(N, Ha).HtY = Format(CoY, "#0.0000")
                If TBHt(1, Ha).Azi = Nothing Then TBHt(N, Ha).HtY = "     --     "
                'Control limitehauteur()
                If CoY < -LimiteHt Then TBHt(N, Ha).CooY = 0 : TBHt(N, Ha).HtY = "     --     "
            Next
            Ic += 1
        Next

        'traitements des limites d'azimuths non valables pour chaque Horizon, cas vertical
        '
        NORDSudEst_INACCESSIBLE_HAUTEURfiltre_cas1()

        Dim minHa As Integer, maxHa As Integer

        'Remplir arrays TiDHaut: Ht - CoX (Texte, coordonnées)
        upTiDHaut = Module2.NColHaut
        ReDim TiDHaut(1, upTiDHaut)
        For Ha = 2 To Module2.NColHaut
            minHa = 0 : maxHa = 0
            For N = 0 To upTBHt
                If TBHt(Ha, N).HtY <> "     --     " Then minHa = N : Exit For
            Next
            For N = upTBHt To 0 Step -1
                If TBHt(Ha, N).HtY <> "     --     " Then maxHa = N : Exit For
            Next
            ' minHa and maxHa stay 0 when a column has no value. Once they are equal, every
            ' higher column is skipped and keeps no title.
            If minHa = maxHa Then Exit For
            ' Assigning to an Integer rounds half to even. For example, (3 + 6) / 2 = 4.5 gives
            ' row 4.
            N = (maxHa + minHa) / 2
            TiDHaut(1, Ha).Titre = "+ " & (Ha - 1) * 10 & "°"
            TiDHaut(1, Ha).X = TBHt(1, N).CooX              'Ha - 1 : Ha = colonne
            CoY = TBHt(Ha, N).CooY
            If CoY = 0 Then TiDHaut(1, Ha).Titre = Nothing
            If CoY < -LimiteHt Then CoY = CoY * 2
            TiDHaut(1, Ha).Y = CoY
        Next

        'Flags allowing Vdraw Hauteurs
        flagHauteur = True
        flagCHEffacerMéridien = False : flagTracerAxes = False

        GrilleHauteur()
        '
        'DESSIN des hauteurs 
        '
        NORDSudEst_INACCESSIBLE_HAUTEURdessin_cas1()

    End Sub

#End Region

End Class
