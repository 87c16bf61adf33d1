' Computes the points of 10-degree height lines for a sundial table over a range of whole-degree
' azimuths, removes the points that fall outside the table or beyond the boundary curves, and
' prepares the titles and marker rectangles used to draw them. NORDmatin_HAUTEUR_cas7 fills TBHt,
' where the second index is the azimuth step and the first is the height column; first index 1
' also holds each azimuth's label, X coordinate and radial distance. It then calls
' NORDmatin_HAUTEURfiltre_cas7, which blanks cells by writing the dash text TX90 and a zero Y, and
' which sets FlagCourbeInverse. Titles in TiDHaut are then placed from the cells left standing,
' and NORDmatin_HAUTEURdessin_cas7 turns those cells into DHaut markers.
' NORDsoir_LimitesAziHt_cas8 supplies the whole-degree azimuth range azG/azD that the table is
' sized from, or closes the form when the style sits too far left.
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds TBHt column by column from shared fields (azG, azD, Sd, angleDécli, table distances),
    ''' filters it, places the titles, then sets the drawing flags and draws; the order matters
    ''' because titles are found by looking for cells that survived the filter.
    ''' </summary>
    Private Sub NORDmatin_HAUTEUR_cas7() 'sez. + sez. orientées
        Dim iT, ilig, col, LH1, LH2 As Integer
        Dim Unite, OH, OV As Boolean 'OH->les horizontales traversent des courbes, OV ->les verticales traversent des courbes
        Dim booleen As Boolean
        Dim DeltaX, DeltaY As Double
        Dim ChantH, ChantV, CH1, CH2, CV1, CV2 As Single 'yHaut yBas (coo des courbes) xGche xDte
        Dim Ht, Deg, TX54, azLieu As String
        Const TX90 As String = "     --     "
        Ht = "Ht. = "
        Deg = "°"
        ' Counts the whole degrees from azD to azG inclusive; for example azG = 120 and azD = 60
        ' give 61 azimuths, so upTBHt = 60 and indexes run 0..60.
        nD = CInt(azG - azD) + 1
        Dim NbrHt_2 As Integer = 0
        ' One height column per 10 degrees up to LHtMax; for example LHtMax = 45 gives Fix(4.5) +
        ' 1 = 5 columns for 0, 10, 20, 30 and 40 degrees.
        NColHaut = CInt(Fix(LHtMax / 10)) + 1
        ' Points whose Y goes below -LimiteHt fall off the table and are blanked further down.
        LimiteHt = (HauteurTable - DistBH)
        upTBHt = nD - 1
        ' ReDim clears any earlier table; every cell starts with empty strings and zero
        ' coordinates, so later tests against TX90 only see dashes that were written on purpose.
        ReDim TBHt(NColHaut + 1, upTBHt)
        'les hT: la direction des radiales ne change pas selon antmerid ou aprmerid
        'colonne des titres de HAUTEUR
        For col = 1 To NColHaut
            ' The height labels are stored along the second index of the first height column, not
            ' in a separate array.
            TBHt(1, col).Hteur = Ht & CStr((col - 1) * 10) & Deg
        Next
        'DSD colonne des AZIMUTs + colonne des CoGauche et colonne des CoDroit(projections horizontales)
        For iT = 0 To upTBHt
            ' Each step adds one degree to |azD|, so index iT stands for azimuth |azD| + iT.
            Angle = CInt(Math.Abs(azD) + iT)
            azLieu = "° Est"
            TBHt(1, iT).Azi = CStr(Angle) & azLieu
            ' Azimuths up to 179 keep the "Est" label, 180 is shown as "180° Nord" and anything
            ' above is folded back, for example 200 becomes "160° Ouest".
            If Angle = 180 Then
                azLieu = "° Nord"
                TBHt(1, iT).Azi = CStr(360 - Angle) & azLieu
            End If
            If Angle > 180 Then
                azLieu = "° Ouest"
                TBHt(1, iT).Azi = CStr(360 - Angle) & azLieu
            End If
            ' Aa keeps the raw angle in degrees; the drawing step reads its last digit to choose
            ' the marker size.
            TBHt(1, iT).Aa = CSng(Angle)
            ' The radial for this azimuth meets the line at distance Sd at X = -tan(angle)·Sd, and
            ' Coté is the length of that radial, Sd/cos(angle); Coté is reused below to get the Y
            ' of every height.
            DeltaX = -(Math.Tan(Angle * JP_DDR + angleDécli) * Sd)
            TBHt(1, iT).Coté = Sd / Math.Cos(Angle * JP_DDR + angleDécli)
            ' With the centred style every X is moved by Dltx, so the edge tests below also shift
            ' their limits by Dltx.
            If optXYCentre.Checked Then DeltaX += Dltx
            TBHt(1, iT).CooX = CSng(DeltaX)
            TBHt(1, iT).HtX = Format(DeltaX, "#0.0000")
            'LH-LH-LH
            If optXYStyleDroit.Checked Then
                ' A radial that leaves the table past the right edge DistBD or the left edge
                ' -DistBG is cleared; the empty Azi marks the whole azimuth as dead for every
                ' height column below.
                If TBHt(1, iT).CooX > CSng(DistBD) Or TBHt(1, iT).CooX < CSng(-DistBG) Then
                    TBHt(1, iT).Azi = vbNullString
                    TBHt(1, iT).Aa = 0
                    TBHt(1, iT).Coté = 0
                    TBHt(1, iT).CooX = 0
                    TBHt(1, iT).HtX = TX90
                End If
            End If
            If optXYCentre.Checked Then
                ' Same edge test for the centred style, with both limits moved by Dltx and the
                ' limits themselves counted as outside.
                If TBHt(1, iT).CooX >= CSng(DistBD + Dltx) Or TBHt(1, iT).CooX <= CSng(-DistBG + Dltx) Then
                    TBHt(1, iT).Azi = vbNullString
                    TBHt(1, iT).Aa = 0
                    TBHt(1, iT).Coté = 0
                    TBHt(1, iT).CooX = 0
                    TBHt(1, iT).HtX = TX90
                End If
            End If
        Next
        'DSD colonnes "Coordonnees Y" des hauteurs + colonne titres de Hauteur deja crees
        For col = 1 To NColHaut
            For iT = 0 To upTBHt
                ' Y is the radial length times the tangent of the height, negated; for example
                ' Coté = 100 at 20 degrees gives about -36.4, and column 1 (0 degrees) always
                ' gives 0 before the centring offset.
                DeltaY = TBHt(1, iT).Coté * -Math.Tan(NbrHt_2 * 10 * JP_DDR)
                If optXYCentre.Checked Then DeltaY -= Dlty
                TBHt(col, iT).CooY = CSng(DeltaY)
                TBHt(col, iT).HtY = Format(DeltaY, "#0.0000")
                'LH-LH-LH
                If TBHt(1, iT).Azi = vbNullString Then TBHt(col, iT).HtY = TX90
                ' With the right-hand style the comparison removes Dlty first, so both styles test
                ' the same table position against YminPlage.
                If optXYStyleDroit.Checked And DeltaY - Dlty < YminPlage Then
                    TBHt(col, iT).CooY = 0
                    TBHt(col, iT).HtY = TX90
                End If
                If optXYCentre.Checked And DeltaY < YminPlage Then
                    TBHt(col, iT).CooY = 0
                    TBHt(col, iT).HtY = TX90
                End If
                ' Points lower than the usable table height are dropped whatever the style.
                If DeltaY < -LimiteHt Then
                    TBHt(col, iT).CooY = 0
                    TBHt(col, iT).HtY = TX90
                End If
            Next
            ' NbrHt_2 is left holding NColHaut after this loop; the inverse-curve branch later
            ' overwrites it with a scan position.
            NbrHt_2 += 1
        Next
        ' Beyond azGbis only the first height column is dashed, from index azGbis - azD + 1 to the
        ' end.
        If azD < azGbis Then
            For iT = CInt(azGbis - azD) + 1 To upTBHt
                TBHt(1, iT).HtY = TX90
            Next
        End If
        ' Must run before the titles: it dashes hidden cells and decides FlagCourbeInverse, which
        ' chooses between the two title branches below.
        NORDmatin_HAUTEURfiltre_cas7() 'ombres portées courbes gauche et droite
        'les titres des hauteurs
        '____________________________TITRES
        If FlagCourbeInverse = False Then
            ' Normal curve: one title per height column, stored in row 1 of TiDHaut.
            upTiDHaut = NColHaut
            ReDim TiDHaut(1, upTiDHaut)
            ' Starts at 2, so the 0-degree column never gets a title.
            For col = 2 To NColHaut
                'on compare toutes solutions non --- , c'est donc ordné
                LH1 = 0 : LH2 = 0
                ' LH1 is the first non-dash azimuth of this column; it stays 0 if the whole column
                ' is dashed.
                For iT = 0 To upTBHt
                    If TBHt(col, iT).HtY <> TX90 Then
                        LH1 = iT
                        Exit For
                    End If
                Next
                ' LH2 is the last non-dash azimuth, found by scanning backwards.
                For iT = upTBHt To 0 Step -1
                    If TBHt(col, iT).HtY <> TX90 Then
                        LH2 = iT
                        Exit For
                    End If
                Next
                ' A column with one point or none (LH1 = LH2) ends the title pass for it and for
                ' all higher columns.
                If LH1 = LH2 Then Exit For 'ON SORT DE LA BOUCLE
                ' Picks a spot before the middle of the filled run; for example LH1 = 10 and LH2 =
                ' 40 give 25 - 10 = 15.
                iT = CInt((LH2 + LH1) / 2 - (LH2 - LH1) / 3)
                TiDHaut(1, col).Titre = "+ " & (col - 1) * 10 & "°"   'le TITRE de la colonne
                TiDHaut(1, col).X = TBHt(1, iT).CooX
                DeltaY = TBHt(col, iT).CooY ' ou iT AZI
                ' A zero Y at the chosen spot means the cell was blanked, so the title is emptied
                ' rather than drawn at Y = 0.
                If DeltaY = 0 Then TiDHaut(1, col).Titre = vbNullString
                ' Values already below the table limit are doubled, which pushes the title further
                ' down.
                If DeltaY < -LimiteHt Then DeltaY = (DeltaY * 2)
                TiDHaut(1, col).Y = CSng(DeltaY)                ' insertion de la colonne titre dans la colonne table
            Next
        End If
        'ici on détecte le style courbe inverse
        'un style avec une courbe dont une branche descend puis remonte: STYLE "EN GRENOUILLE"
        'on partage alors la courbe en deux branches avec deux titres par colonne
        '>>>>> TYPE GRENOUILLE <<<<<<TYPE INVERSE<<<<<<<<<<<<<<<<<<<<<<<<<<<<<
        If FlagCourbeInverse Then 'ICI LE STYLE EST INVERSE
            ' Curve that descends and then rises: each column gets two titles, row 1 for the
            ' descending branch and row 2 for the rising one.
            upTiDHaut = NColHaut
            ReDim TiDHaut(2, upTiDHaut)
            For col = 2 To NColHaut
                For iT = 0 To upTBHt
                    ' booleen carries the scan state across iterations: False while looking for
                    ' the first filled cell, True while looking for the dash that ends the run.
                    If Not booleen = True Then             'le premier du parcour qui n'est pas ---
                        If TBHt(col, iT).HtY <> TX90 Then
                            LH1 = iT
                            ' Changing the For variable moves the scan on by one, so the
                            ' end-of-run test just below looks at the next cell straight away.
                            If iT < upTBHt Then iT += 1 'on regarde si le suivant n'est pas ---
                            booleen = True
                        End If
                    End If
                    If booleen Then
                        'detection de la descente de la courbe
                        If TBHt(col, iT).HtY = TX90 And TBHt(col, iT - 1).HtY <> TX90 Then  'le suivant est --- (premier ---- apres le debutHt rempli)
                            LH2 = iT - 1
                            booleen = False
                            NbrHt_2 = iT
                            Exit For
                        End If
                    End If
                    'FIN detection de la descente de la courbe
                Next

                'on détecte la deuxieme phase du style INVERSE c'est a dire la montee
                iT = CInt((LH2 + LH1) / 2)
                TiDHaut(1, col).Titre = "+ " & (col - 1) * 10 & "°"   'le TITRE de la colonne
                TiDHaut(1, col).X = TBHt(1, iT).CooX
                DeltaY = TBHt(col, iT).CooY ' ou iT AZI
                If DeltaY = 0 Then TiDHaut(1, col).Titre = vbNullString
                If DeltaY < -LimiteHt Then DeltaY = (DeltaY * 2)
                TiDHaut(1, col).Y = CSng(DeltaY)                   ' insertion de la colonne titre dans la colonne table
                ' Backward scan from the last azimuth down to where the descending run ended: LH2
                ' becomes the last filled cell and LH1 the cell just after the first dash found
                ' going back.
                For iT = upTBHt To NbrHt_2 Step -1
                    If Not booleen = True Then             'le premier du parcour qui n'est pas ---
                        If TBHt(col, iT).HtY <> TX90 Then
                            LH2 = iT
                            ' Moving the loop variable back by one makes the dash test look at the
                            ' previous cell in the same pass.
                            iT += -1 'on regarde si le suivant n'est pas ---
                            booleen = True
                        End If
                    End If
                    If booleen Then
                        If TBHt(col, iT).HtY = TX90 Then   'premier ---- apres le debutHt rempli
                            LH1 = iT + 1
                            booleen = False
                            Exit For
                        End If
                    End If
                Next
                ' The second title goes at the middle of the rising run.
                iT = CInt((LH2 + LH1) / 2)
                TiDHaut(2, col).Titre = "+ " & (col - 1) * 10 & "°"   'le TITRE de la colonne
                TiDHaut(2, col).X = TBHt(1, iT).CooX
                DeltaY = TBHt(col, iT).CooY ' ou iT AZI
                If DeltaY = 0 Then TiDHaut(2, col).Titre = vbNullString
                If DeltaY < -LimiteHt Then DeltaY = (DeltaY * 2)
                TiDHaut(2, col).Y = CSng(DeltaY)                ' insertion de la colonne titre dans la colonne table
                ' A rising run of a single cell gets no second title.
                If LH2 = LH1 Then TiDHaut(2, col).Titre = vbNullString
                'il y a deux branches si:
                'TiDHaut(2, col).Titre <> vbNullString et TiDHaut(1, col).X <> TiDHaut(2, col).X
                If TiDHaut(1, col).X = TiDHaut(2, col).X Then TiDHaut(2, col).Titre = vbNullString
            Next 'cas8a et 9b
        End If               'ici le style est inversé
        ' These flags are read by GrilleHauteur and the drawing code; flagAzi_HT_Calculfait is
        ' reset by NORDsoir_LimitesAziHt_cas8 before a new range is computed.
        flagHauteur = True
        flagCHEffacerMéridien = False
        flagTracerAxes = False
        flagAzi_HT_Calculfait = True
        GrilleHauteur()
        NORDmatin_HAUTEURdessin_cas7()
    End Sub

    ''' <summary>
    ''' Blanks TBHt cells against the TA and TG polylines, then removes stray points and everything
    ''' beyond radius LimRDec; a blanked cell always gets Y = 0 and the TX90 text.
    ''' </summary>
    Private Sub NORDmatin_HAUTEURfiltre_cas7() 'dessin des ombres portées courbes gauche et droite
        Dim bFlag, FlagOui As Boolean
        Dim iT, iTb, ilig, col, columnStart, columnEnd, LH1, LH2 As Integer
        Dim xGche1, yGche1, xGche2, yGche2, XSty, YSty, GaucheRad, DroiteRad, Hh, MUH, MUV, AngOmbreG, AngOmbreD, XCH1, YCH2, XCV1, YCV2 As Single
        ' These locals hide any members with the same names, so the segment ends read here never
        ' reach the other methods that use XminPlage or YminPlage.
        Dim XminPlage, YminPlage, XmaxPlage, YmaxPlage As Single
        Dim aG, aD, DiS As Double
        Const TX90 As String = "     --     "
        'cas 8 et 9
        FlagCourbeInverse = False
        ' TA pass, skipped when TA is empty: each pair of consecutive points is one segment, and a
        ' (0, 0) second point ends the list.
        If upTA <> 0 Then
            For iT = 0 To upTA - 1
                XminPlage = TA(iT).X
                YminPlage = TA(iT).Y
                XmaxPlage = TA(iT + 1).X
                YmaxPlage = TA(iT + 1).Y
                If XmaxPlage = 0 And YmaxPlage = 0 Then Exit For
                ' Slope of the segment measured from the vertical: dx divided by the drop in Y.
                aG = Math.Atan((XmaxPlage - XminPlage) / (YminPlage - YmaxPlage))
                For col = 0 To upTBHt
                    For ilig = 1 To NColHaut
                        ' FlagCourbeInverse is reset before this TA pass and recomputed from TG
                        ' after it.
                        If Not FlagCourbeInverse Then
                            ' The cell is moved into the same frame as the TA/TG points; the
                            ' right-hand style adds Dltx and removes Dlty, while the centred style
                            ' already includes them.
                            If optXYStyleDroit.Checked Then
                                XSty = TBHt(1, col).CooX + CSng(Dltx)
                                YSty = TBHt(ilig, col).CooY - CSng(Dlty)
                            End If
                            If optXYCentre.Checked Then
                                XSty = TBHt(1, col).CooX
                                YSty = TBHt(ilig, col).CooY
                            End If
                            'item reconnu entre deux limites de ht
                            If YSty <= YminPlage And YSty >= YmaxPlage Then
                                If XSty >= XminPlage Then
                                    aG = Math.Atan((XmaxPlage - XminPlage) / (YminPlage - YmaxPlage))
                                    aD = Math.Atan((XSty - XminPlage) / (YminPlage - YSty))
                                    If aD > aG Then
                                        TBHt(ilig, col).CooY = 0
                                        TBHt(ilig, col).HtY = TX90
                                    End If
                                End If
                            End If
                            ' Everything above and right of the xDécembre/yDécembre corner is also
                            ' removed.
                            If XSty > xDécembre And YSty > yDécembre Then
                                TBHt(ilig, col).CooY = 0
                                TBHt(ilig, col).HtY = TX90
                            End If
                        End If
                    Next
                Next
            Next
        End If
        ' TG decides the curve type: the first segment whose end is higher than its start marks a
        ' curve that rises again, and its start X (InversionETEx) splits the table into descending
        ' and rising parts.
        FlagCourbeInverse = False
        For iT = 0 To upTG - 1
            XminPlage = TG(iT).X
            YminPlage = TG(iT).Y
            XmaxPlage = TG(iT + 1).X
            YmaxPlage = TG(iT + 1).Y
            If XmaxPlage = 0 And YmaxPlage = 0 Then Exit For
            If YmaxPlage > YminPlage Then
                InversionETEx = TG(iT).X
                FlagCourbeInverse = True
                Exit For
            End If
        Next
        'cas inverse uniquement pour les 8 ==> de 8a ou 8b        et un seul cas, le 9b
        If FlagCourbeInverse Then
            ' Inverse curve: falling segments only act right of InversionETEx and rising ones only
            ' left of it, so each branch removes points on its own side.
            For iT = 0 To upTG - 1
                XminPlage = TG(iT).X
                YminPlage = TG(iT).Y
                XmaxPlage = TG(iT + 1).X
                YmaxPlage = TG(iT + 1).Y
                If XmaxPlage = 0 And YmaxPlage = 0 Then Exit For
                For col = upTBHt To 0 Step -1
                    For ilig = 1 To NColHaut
                        If optXYStyleDroit.Checked Then
                            XSty = TBHt(1, col).CooX + CSng(Dltx)
                            YSty = TBHt(ilig, col).CooY - CSng(Dlty)
                        End If
                        If optXYCentre.Checked Then
                            XSty = TBHt(1, col).CooX
                            YSty = TBHt(ilig, col).CooY
                        End If
                        'pour la partie qui monte
                        If YminPlage >= YmaxPlage Then
                            If XSty >= InversionETEx Then
                                If YSty <= YminPlage And YSty >= YmaxPlage Then 'la flaque du dessus
                                    ' Segment going right: a point is kept only if its angle from
                                    ' the segment start is at least the segment's own angle.
                                    If XminPlage < XmaxPlage Then
                                        If XSty <= XmaxPlage Then
                                            aG = Math.Atan((XmaxPlage - XminPlage) / (YminPlage - YmaxPlage))
                                            aD = Math.Atan((XSty - XminPlage) / (YminPlage - YSty))
                                            If aD < aG Then
                                                TBHt(ilig, col).CooY = 0
                                                TBHt(ilig, col).HtY = TX90
                                            End If
                                        End If
                                    End If
                                    ' Segment going left: the same test mirrored, with both angles
                                    ' measured leftward from the segment start.
                                    If XminPlage >= XmaxPlage Then
                                        If XSty <= XminPlage Then
                                            aG = Math.Atan((XminPlage - XmaxPlage) / (YminPlage - YmaxPlage))
                                            aD = Math.Atan((XminPlage - XSty) / (YminPlage - YSty))
                                            If aD > aG Then
                                                TBHt(ilig, col).CooY = 0
                                                TBHt(ilig, col).HtY = TX90
                                            End If
                                        End If
                                    End If
                                End If
                                ' The area left of xJuin and above yJuin is removed on the falling
                                ' side.
                                If XSty <= xJuin And YSty > yJuin Then
                                    TBHt(ilig, col).CooY = 0
                                    TBHt(ilig, col).HtY = TX90
                                End If
                            End If
                        End If
                        'pour la partie qui descend
                        If YminPlage < YmaxPlage Then
                            'enleve la partie qui concerne la descente
                            If XSty <= InversionETEx Then
                                If YSty >= YminPlage And YSty < YmaxPlage Then 'la flaque du dessus
                                    If XminPlage >= XmaxPlage Then
                                        If XSty >= XmaxPlage Then
                                            ' For rising segments both angles are measured from
                                            ' the horizontal (dy over dx), not from the vertical
                                            ' as above.
                                            aG = Math.Atan((YmaxPlage - YminPlage) / (XminPlage - XmaxPlage))
                                            aD = Math.Atan((YSty - YminPlage) / (XminPlage - XSty))
                                            If aD < aG Then
                                                TBHt(ilig, col).CooY = 0
                                                TBHt(ilig, col).HtY = TX90
                                            End If
                                        End If
                                    End If
                                    If XminPlage < XmaxPlage Then
                                        If XSty >= XminPlage Then
                                            aG = Math.Atan((XmaxPlage - XminPlage) / (YmaxPlage - YminPlage))
                                            aD = Math.Atan((XSty - XminPlage) / (YSty - YminPlage))
                                            If aD < aG Then
                                                TBHt(ilig, col).CooY = 0
                                                TBHt(ilig, col).HtY = TX90
                                            End If
                                        End If
                                    End If
                                End If
                                ' Any point of the descending side above JuinY is removed.
                                If YSty > JuinY Then
                                    TBHt(ilig, col).CooY = 0
                                    TBHt(ilig, col).HtY = TX90
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        End If
        ' Normal curve: every TG segment is tested with no inversion split, followed by two corner
        ' cut-offs around the June point.
        If Not FlagCourbeInverse Then           'on en profite pour placer la flaque qui est effacée par le style (par l'ombre style)
            For iT = 0 To upTG - 1
                XminPlage = TG(iT).X
                YminPlage = TG(iT).Y
                XmaxPlage = TG(iT + 1).X
                YmaxPlage = TG(iT + 1).Y
                If XmaxPlage = 0 And YmaxPlage = 0 Then Exit For
                For col = upTBHt To 0 Step -1
                    For ilig = 1 To NColHaut
                        If optXYStyleDroit.Checked Then
                            XSty = TBHt(1, col).CooX + CSng(Dltx)
                            YSty = TBHt(ilig, col).CooY - CSng(Dlty)
                        End If
                        If optXYCentre.Checked Then
                            XSty = TBHt(1, col).CooX
                            YSty = TBHt(ilig, col).CooY
                        End If
                        If YSty <= YminPlage And YSty >= YmaxPlage Then 'la flaque du dessus
                            If XminPlage < XmaxPlage Then
                                If XSty <= XmaxPlage Then
                                    aG = Math.Atan((XmaxPlage - XminPlage) / (YminPlage - YmaxPlage))
                                    aD = Math.Atan((XSty - XminPlage) / (YminPlage - YSty))
                                    If aD < aG Then
                                        TBHt(ilig, col).CooY = 0
                                        TBHt(ilig, col).HtY = TX90
                                    End If
                                End If
                            End If
                            If XminPlage >= XmaxPlage Then
                                If XSty <= XminPlage Then
                                    aG = Math.Atan((XminPlage - XmaxPlage) / (YminPlage - YmaxPlage))
                                    aD = Math.Atan((XminPlage - XSty) / (YminPlage - YSty))
                                    If aD > aG Then
                                        TBHt(ilig, col).CooY = 0
                                        TBHt(ilig, col).HtY = TX90
                                    End If
                                End If
                            End If
                        End If
                        ' Left of xJuin and above yJuin is outside the usable area.
                        If XSty <= xJuin And YSty > yJuin Then
                            TBHt(ilig, col).CooY = 0
                            TBHt(ilig, col).HtY = TX90
                        End If
                        ' Left of JuinX and below JuinY is outside as well.
                        If XSty < JuinX And YSty < JuinY Then
                            TBHt(ilig, col).CooY = 0
                            TBHt(ilig, col).HtY = TX90
                        End If
                    Next
                Next
            Next
        End If
        'placement du point style hauteur pour (orientées, vertical oblique) STYLE DROIT LH-LH-LH
        For ilig = 1 To NColHaut
            iT = 0
            Do
                If TBHt(ilig, 0).CooY <> 0 And TBHt(ilig, iT + 1).HtY = TX90 Then
                    TBHt(ilig, iT).HtY = TX90
                    Exit Do
                End If
                iT += 1
            Loop While iT <= 2
            'pour toute les colonnnes de toutes les lignes
            For iT = 0 To upTBHt - 2
                If TBHt(ilig, iT).HtY = TX90 And TBHt(ilig, iT + 1).CooY <> 0 Then
                    If TBHt(ilig, iT + 2).HtY = TX90 Then
                        TBHt(ilig, iT + 1).CooY = 0
                        TBHt(ilig, iT + 1).HtY = TX90
                        Exit For
                    End If
                End If
            Next
        Next
        'dernier filtrage
        For col = 0 To upTBHt
            For ilig = 1 To NColHaut
                If optXYStyleDroit.Checked Then
                    'pour le STYLE DROIT
                    XSty = TBHt(1, col).CooX + CSng(Dltx)
                    YSty = TBHt(ilig, col).CooY - CSng(Dlty)
                End If
                If optXYCentre.Checked Then
                    'pour le STYLE centre
                    XSty = TBHt(1, col).CooX
                    YSty = TBHt(ilig, col).CooY
                End If
                DiS = Math.Sqrt(Math.Abs(XSty ^ 2) + Math.Abs(YSty ^ 2))
                If DiS > LimRDec Then
                    TBHt(ilig, col).CooY = 0
                    TBHt(ilig, col).HtY = TX90
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Turns the surviving TBHt cells into DHaut marker squares and moves the titles so their text
    ''' sits around their anchor points.
    ''' </summary>
    Private Sub NORDmatin_HAUTEURdessin_cas7() 'sez. + sez. orientées
        Dim Larg, iT, ipt, lignecol, col, columnStart, columnEnd, LH1, LH2 As Integer
        Dim D As Single
        Const TX90 As String = "     --     "
        'cas7 et cas8a et b et c(hauteur 8à18)et cas9
        Dim SeqN1 As Single = uTCx * 2
        Dim SeqN10 As Single = uTCx * 4
        Dim SeqN11 As Single = uTCx * 5
        upDHaut = upTBHt
        ReDim DHaut(NColHaut, upDHaut)
        ' ipt goes up once per azimuth, so DHaut's second index is iT + 1; the loops stop at
        ' upTBHt - 1, so the last azimuth gets no marker.
        ipt = 1 'la colonne de DHaut qui contient les titres et coo et dimm
        Flag1plage = True
        Flag2plages = False
        If optXYStyleDroit.Checked Then
            For iT = 0 To upTBHt - 1
                For lignecol = 1 To NColHaut
                    If TBHt(lignecol, iT).HtY <> TX90 Then
                        DHaut(lignecol, ipt).R = SeqN1
                        DHaut(lignecol, ipt).X = TBHt(1, iT).CooX - SeqN1 / 2
                        DHaut(lignecol, ipt).Y = TBHt(lignecol, iT).CooY + SeqN1 / 2
                        ' The fractional part of Aa/10 picks the size; for example Aa = 45 gives
                        ' 4.5 - 4 = 0.5 (medium) and Aa = 40 gives 0 (large). X and Y are moved by
                        ' half the size.
                        If TBHt(1, iT).Aa / 10 - Math.Truncate(TBHt(1, iT).Aa / 10) = 0.5 Then
                            DHaut(lignecol, ipt).R = SeqN10
                            DHaut(lignecol, ipt).X = TBHt(1, iT).CooX - SeqN10 / 2
                            DHaut(lignecol, ipt).Y = TBHt(lignecol, iT).CooY + SeqN10 / 2
                        End If
                        If TBHt(1, iT).Aa / 10 - Math.Truncate(TBHt(1, iT).Aa / 10) = 0 Then
                            DHaut(lignecol, ipt).R = SeqN11
                            DHaut(lignecol, ipt).X = TBHt(1, iT).CooX - SeqN11 / 2
                            DHaut(lignecol, ipt).Y = TBHt(lignecol, iT).CooY + SeqN11 / 2
                        End If
                        ' A point exactly at X = xCe gets a zero-size marker at (0, 0), so nothing
                        ' is drawn there.
                        If TBHt(1, iT).CooX = CSng(xCe) Then
                            DHaut(lignecol, ipt).R = 0
                            DHaut(lignecol, ipt).X = 0
                            DHaut(lignecol, ipt).Y = 0
                        End If
                    End If
                Next
                ipt += 1
            Next
        End If
        If optXYCentre.Checked Then
            For iT = 0 To upTBHt - 1
                For lignecol = 1 To NColHaut
                    If TBHt(lignecol, iT).HtY <> TX90 Then
                        DHaut(lignecol, ipt).R = SeqN1
                        DHaut(lignecol, ipt).X = TBHt(1, iT).CooX - SeqN1 / 2
                        DHaut(lignecol, ipt).Y = TBHt(lignecol, iT).CooY + SeqN1 / 2
                        If TBHt(1, iT).Aa / 10 - Math.Truncate(TBHt(1, iT).Aa / 10) = 0.5 Then
                            DHaut(lignecol, ipt).R = SeqN10
                            DHaut(lignecol, ipt).X = TBHt(1, iT).CooX - SeqN10 / 2
                            DHaut(lignecol, ipt).Y = TBHt(lignecol, iT).CooY + SeqN10 / 2
                        End If
                        If TBHt(1, iT).Aa / 10 - Math.Truncate(TBHt(1, iT).Aa / 10) = 0 Then
                            DHaut(lignecol, ipt).R = SeqN11
                            DHaut(lignecol, ipt).X = TBHt(1, iT).CooX - SeqN11 / 2
                            DHaut(lignecol, ipt).Y = TBHt(lignecol, iT).CooY + SeqN11 / 2
                        End If
                        If TBHt(1, iT).CooX = CSng(xCe) Then
                            DHaut(lignecol, ipt).R = 0
                            DHaut(lignecol, ipt).X = 0
                            DHaut(lignecol, ipt).Y = 0
                        End If
                        ' The centred style also suppresses the marker at X = xSd.
                        If TBHt(1, iT).CooX = CSng(xSd) Then
                            DHaut(lignecol, ipt).R = 0
                            DHaut(lignecol, ipt).X = 0
                            DHaut(lignecol, ipt).Y = 0
                        End If
                    End If
                Next
                ipt += 1
            Next
        End If
        'écriture des titres obligatoirement apres la passe des premiers points
        If Not FlagCourbeInverse Then
            For iT = 1 To upTiDHaut
                Larg = Len(TiDHaut(1, iT).Titre)
                D = Larg
                ' Title moved left by its length times uTCx and up by 6·(uTCx + uTCy); for example
                ' "+ 30°" has 5 characters and moves left by 5·uTCx.
                TiDHaut(1, iT).X = TiDHaut(1, iT).X - (D / 2) * 2 * uTCx
                TiDHaut(1, iT).Y = TiDHaut(1, iT).Y + (12 * (uTCx + uTCy) / 2)
            Next
        End If
        If FlagCourbeInverse Then
            For iT = 1 To upTiDHaut
                Larg = Len(TiDHaut(1, iT).Titre)
                D = Larg
                TiDHaut(1, iT).X = TiDHaut(1, iT).X - (D / 2) * 2 * uTCx
                ' Inverse curve: first-branch titles are raised a bit more, by 7·(uTCx + uTCy).
                TiDHaut(1, iT).Y = TiDHaut(1, iT).Y + (14 * (uTCx + uTCy) / 2)
            Next
            For iT = 1 To upTiDHaut
                Larg = Len(TiDHaut(2, iT).Titre)
                D = Larg
                ' Second-branch titles move left by 6·uTCx per character, much further than the
                ' first branch, and are raised like the normal titles.
                TiDHaut(2, iT).X = TiDHaut(2, iT).X - (D / 2) * 12 * uTCx
                TiDHaut(2, iT).Y = TiDHaut(2, iT).Y + (12 * (uTCx + uTCy) / 2)
            Next
        End If
    End Sub
#Region "NOS --- limites azimutales"

    ''' <summary>
    ''' Checks that the style fits on the table, then works out the whole-degree azimuth range shown
    ''' for the heights and continues with NORDsoir_AZIMUTH_cas8.
    ''' </summary>
    Private Sub NORDsoir_LimitesAziHt_cas8()
        flagAzi_HT_Calculfait = False 'ICI pour les hauteurs
        'la position du style est au dela de la largeur de la table
        If JuinX - CSng(St / 4) < -CSng(SDbG) Then
            Tx1 = "La distance au bord gauche de la table est trop petite." & vbCrLf & vbCrLf
            Tx1 &= "Afficher l'épure:" & vbCrLf
            Tx1 &= "<Dessiner la table>" & vbCrLf
            Tx1 &= "<Modifier les paramètres de la table>" & vbCrLf & vbCrLf
            Tx1 &= "Augmenter la distance au bord gauche ou diminuer" & vbCrLf
            Tx1 &= "la longueur du style et relancer le calcul." & vbCrLf
            MsgBox(Tx1, MsgBoxStyle.Critical, "Revoir la position ou la longueur du style.")
            Close()
        Else
            'AZIMUTHS maxi et mini pour les Hauteurs 
            'on n'affiche les hauteurs que si le soleil lève ou se couche sur la table
            Dim DécliDeg, xGauche, xDroite As Double
            ' RécupDécli is kept as it is in angleDécli, which the tangent terms in cas7 add to
            ' Angle·JP_DDR, and is scaled by JP_RDD for the degree sums below.
            DécliDeg = RécupDécli * JP_RDD
            angleDécli = RécupDécli
            ' DistBD is the width left to the right of the style; the 0.01 margins keep the edge
            ' points inside the table.
            If optXYStyleDroit.Checked Then
                DistBD = LargeurTable - DistBG
                DstGauche = DistBG - 0.01
                DstDroite = DistBD - 0.01
            End If
            If optXYCentre.Checked Then
                DistBD = LargeurTable - (DistBG + Dltx)
                DstGauche = DistBG + Dltx - 0.01
                DstDroite = DistBD - 0.01
            End If
            ' The plage extents are taken relative to xSd, widened by 0.01 and clamped to the
            ' table margins before being turned into edge angles with Atan(x / Sd).
            xGauche = XminPlage - 0.01 - xSd
            xDroite = XmaxPlage + 0.01 - xSd
            If xGauche < -DstGauche Then xGauche = -DstGauche
            If xDroite > DstDroite Then xDroite = DstDroite
            aG = Math.Atan(xGauche / Sd) * JP_RDD
            aD = Math.Atan(xDroite / Sd) * JP_RDD
            Phi = Math.Abs(RécupLat)
            DécliSol = JP_JUIN * JP_GR
            ' Angle is computed from Phi and DécliSol, then one degree and 90 are added and the
            ' result is rounded into AzDbis.
            Angle = Math.Asin(Math.Sin(Phi + DécliSol) - Math.Cos(Phi + DécliSol) * Math.Tan(Phi))
            'on ajoute 1: parceque l'azimuth est mini au lever et au coucher
            Angle = Angle * JP_RDD + 1
            Angle = 90 + Angle
            AzDbis = Math.Round(Angle)
            azG = DécliDeg + aG
            azD = DécliDeg + aD
            ' Rounding to whole degrees makes azG - azD a whole number, which cas7 uses directly
            ' as the size of its azimuth table.
            azG = Math.Round(azG)
            azD = Math.Round(azD)
            Tx1 = CStr(azG)
            Tx2 = "° Ouest"
            Tx3 = CStr(azD)
            Tx4 = "° Ouest"
            If azD = 180 Then
                Tx3 = CStr(azD)
                Tx4 = "° Nord"
            End If
            ' Above 180 the right limit is shown in two parts; for example azD = 195 gives " 180°
            ' Nord  et  165° Est".
            If azD > 180 Then
                Tx3 = " 180° Nord  et  " & CStr(360 - azD)
                Tx4 = "° Est"
            End If
            txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à " & Tx3 & Tx4
            NORDsoir_AZIMUTH_cas8()
        End If
    End Sub
#End Region

End Class
