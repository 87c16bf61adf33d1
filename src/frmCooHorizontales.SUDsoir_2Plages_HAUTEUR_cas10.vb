' Builds the drawing data for the evening solstice case with two azimuth ranges. The azimuth
' routine turns the TBAzi table into marker blocks (DAzi) and column titles (TDAzi). The height
' routine fills TBHt and places the height-curve titles (TiDHaut). Row 1 of TBHt holds the X
' position and base length for each azimuth, and each later row holds the Y offset for one 10°
' height step. Entries that fall outside the table limits are blanked with a "--" text, and titles
' are placed from the runs of visible entries. Form-level option buttons choose the right or
' centre layout, and flags record which computations are done before GrilleHauteur and the drawing
' routine run.
Imports System.Math

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

#Region "calculs solstices soir 2plages cas 10"

' **********  calcul azimut periode solstice soir **************
    Private Sub SUDsoir_2Plages_AZIMUTHdessin_cas10()  'Soleil D
        'dessin grille azimuts +Méridien. Equinoxe et TiD et HR fait egalement

        Dim co, L, k As Integer
        ' Title length is held as a Single so that half the character count times the character
        ' width stays fractional.
        Dim longueur As Single
        ' Block sizes are two, four and five times uTCx; the larger sizes mark azimuths whose Aa
        ' ends in 5 or 0.
        Dim Defaut, two, four, five As Single
        two = uTCx * 2
        four = uTCx * 4
        five = uTCx * 5

        '******* tableau horizontal des coord de :   DAzi . X > CooX et Y > CooY
        '  + DAzi . R
        upDAzi = upTBAzi ' nbre colonnes
        ' DAzi has one entry per azimuth column L and per table row. k counts the rows filled,
        ' starting at 1 while co starts at 3, so table row co lands in DAzi row co - 2.
        ReDim DAzi(NColAzi, upDAzi)
        k = 1
        'hachurage du fond de table tous les uTCx * 2  Droite
        If optXYStyleDroit.Checked = True Then
            'dessin des blocs croix perles sur axes en option droite

            For co = 3 To upDAzi
                For L = 1 To NColAzi
                    ' Default block: X comes from the column's X in TBAzi row 4 and Y from row co.
                    ' Both are shifted by half the size so the block is centred on the point.
                    DAzi(L, k).R = two
                    DAzi(L, k).X = TBAzi(L, 4).CooX - two / 2
                    DAzi(L, k).Y = TBAzi(L, co).CooY + two / 2
                    If TBAzi(L, co).CooY = 0 Or TBAzi(L, co).CooY = 0 Then
                        ' A CooY of 0 marks a blanked entry; moving X three table widths to the
                        ' left puts the block outside the drawing.
                        DAzi(L, k).X = -LargeurTable * 3
                    End If
                    ''cas limite --> 0 ou 0
                    If TBAzi(1, co - 3).Aa / 10 - Truncate(TBAzi(1, co - 3).Aa / 10) = 0.5 Then
                        ' The test above reads Aa from row co - 3 of column 1. A fractional part
                        ' of Aa/10 equal to 0.5 means Aa ends in 5 (Aa = 15: 1.5 - 1 = 0.5) and
                        ' gives size four. Other values keep size two.
                        DAzi(L, k).R = four
                        ' X is recomputed here, so a CooY of 0 no longer moves the block aside;
                        ' only the "--" text checked below does.
                        DAzi(L, k).X = TBAzi(L, 4).CooX - four / 2
                        DAzi(L, k).Y = TBAzi(L, co).CooY + four / 2
                        If TBAzi(L, 4).CooY = 0 And TBAzi(L, co).CooY = 0 Then
                            ' When both row 4 and row co are at 0, the block is moved three table
                            ' heights away so it is not drawn on the axis.
                            DAzi(L, k).Y = -HauteurTable * 3
                        End If
                        If TBAzi(L, co).AziY = "     --     " Then
                            DAzi(L, k).X = -LargeurTable * 3
                        End If
                    End If

                    ' A fractional part of 0 means Aa is a multiple of ten (Aa = 20: 2 - 2 = 0),
                    ' which gets the largest block.
                    If TBAzi(1, co - 3).Aa / 10 - Truncate(TBAzi(1, co - 3).Aa / 10) = 0 Then
                        DAzi(L, k).R = five
                        DAzi(L, k).X = TBAzi(L, 4).CooX - five / 2
                        DAzi(L, k).Y = TBAzi(L, co).CooY + five / 2
                        If TBAzi(L, 4).CooY = 0 And TBAzi(L, co).CooY = 0 Then
                            DAzi(L, k).Y = -HauteurTable * 3
                        End If
                        If TBAzi(L, co).AziY = "     --     " Then
                            DAzi(L, k).X = -LargeurTable * 3
                        End If
                    End If


                Next L
                k += 1
            Next co
            '******** debut boucle  **** tracer les titres magnetiques et decliné sur axes
            For L = 1 To NColAzi
                For co = 3 To upDAzi
                    ' The title is placed from the first row whose CooY is not 0, so blanked rows
                    ' are skipped.
                    If TBAzi(L, co).CooY = 0 Then Continue For
                    Dim tu As Integer
                    tu = Len(TDAzi(L, 1).Titre)
                    longueur = tu
                    ' Centres the title on the column: half the character count times 4·uTCx. With
                    ' an 8-character title and uTCx = 1, X moves 16 units left.
                    TDAzi(L, 1).pAzX = TBAzi(L, 4).CooX - (longueur / 2) * 4 * uTCx
                    TDAzi(L, 1).pAzY = TBAzi(L, co).CooY + 20 * uTCy
                    ' Only the first visible row sets the title position.
                    Exit For
                Next co
            Next L
            'test total = y 0 alors effacer titres
            For L = 1 To NColAzi
                Defaut = 0.0#
                For co = 3 To upDAzi
                    ' If the CooY values sum to 0, for example when every entry was blanked to 0,
                    ' the title and its position are cleared so nothing is drawn.
                    Defaut = Defaut + TBAzi(L, co).CooY
                Next co
                If Defaut = 0 Then
                    TDAzi(L, 1).Titre = Nothing
                    TDAzi(L, 1).pAzX = 0
                    TDAzi(L, 1).pAzY = 0
                End If
            Next L
            '************** fin boucle *****************************
        End If

        '****************************************************
        ' option centre
        '********************************************************
        If optXYCentre.Checked = True Then
            'dessin des blocs croix perles sur axes en option centre

            For co = 3 To upDAzi
                For L = 1 To NColAzi
                    DAzi(L, k).R = two
                    DAzi(L, k).X = TBAzi(L, 4).CooX - two / 2
                    ' Same block layout as the right option; in the centre layout, positions
                    ' already include the Dltx and Dlty shifts.
                    DAzi(L, k).Y = TBAzi(L, co).CooY + two / 2

                    ' This option finds blanked entries by the "--" text in AziY or by CooY = 0: the
                    ' horizon lies at -Dlty, not at 0.
                    If TBAzi(L, co).AziY = "     --     " Or TBAzi(L, co).CooY = 0 Then
                        DAzi(L, k).X = -LargeurTable * 3
                    End If
                    ''cas limite --> 0 ou 0
                    If TBAzi(1, co - 3).Aa / 10 - Truncate(TBAzi(1, co - 3).Aa / 10) = 0.5 Then
                        DAzi(L, k).R = four
                        DAzi(L, k).X = TBAzi(L, 4).CooX - four / 2
                        DAzi(L, k).Y = TBAzi(L, co).CooY + four / 2
                        If TBAzi(L, co).AziY = "     --     " Or TBAzi(L, co).CooY = 0 Then
                            DAzi(L, k).X = -LargeurTable * 3
                        End If

                        ' As in the right option, a 0 in both row 4 and row co sends the block
                        ' three table heights away.
                        If TBAzi(L, 4).CooY = 0 And TBAzi(L, co).CooY = 0 Then
                            DAzi(L, k).Y = -HauteurTable * 3
                        End If
                    End If

                    If TBAzi(1, co - 3).Aa / 10 - Truncate(TBAzi(1, co - 3).Aa / 10) = 0 Then
                        DAzi(L, k).R = five
                        DAzi(L, k).X = TBAzi(L, 4).CooX - five / 2
                        DAzi(L, k).Y = TBAzi(L, co).CooY + five / 2
                        If TBAzi(L, co).AziY = "     --     " Or TBAzi(L, co).CooY = 0 Then
                            DAzi(L, k).X = -LargeurTable * 3
                        End If

                        If TBAzi(L, 4).CooY = 0 And TBAzi(L, co).CooY = 0 Then
                            DAzi(L, k).Y = -HauteurTable * 3
                        End If
                    End If
                Next L
                k += 1
            Next co
            '******** debut boucle  **** tracer les titres magnetiques et decliné sur axes
            For L = 1 To NColAzi
                For co = 3 To upDAzi
                    If TBAzi(L, co).CooY = 0 Then Continue For
                    Dim tu As Integer
                    tu = Len(TDAzi(L, 1).Titre)
                    longueur = tu
                    TDAzi(L, 1).pAzX = TBAzi(L, 4).CooX - (longueur / 2) * 4 * uTCx
                    TDAzi(L, 1).pAzY = TBAzi(L, co).CooY + 20 * uTCy
                    Exit For
                Next co
            Next L
            'test total = y 0 alors effacer titres
            For L = 1 To NColAzi
                Defaut = 0.0#
                For co = 3 To upDAzi
                    Defaut = Defaut + TBAzi(L, co).CooY
                Next co
                If Defaut = 0 Then
                    TDAzi(L, 1).Titre = Nothing
                    TDAzi(L, 1).pAzX = 0
                    TDAzi(L, 1).pAzY = 0
                End If
            Next L
            '************** fin boucle *****************************
        End If

        ' Marks the azimuth data as ready; the combined azimuth-height flag is set only when the
        ' height data is also done.
        flagCHAzi = True
        If flagCHHauteur = True Then flagAzimutHauteur = True

    End Sub

' **********  calcul hauteur periode solstice soir **************
    Private Sub SUDsoir_2Plages_HAUTEUR_cas10()  'Soleil D

        ' ValEntiere and e are the start and end azimuths of the first range, f and g those of the
        ' second. c becomes the count step of the first range.
        Dim c, L, R, d, e, co, ValEntiere, f, g As Integer
        Dim posDebut, posFin As Integer
        Dim o As Double
        Dim Ht As String   'Hauteur := String[7]
        Dim degre As String = "°"
        Dim flagCoupure As Boolean


        Ht = "Ht. = "   'texte + chiffres


        '***********************************************************

        '****************************************************************************

        ValEntiere = CInt(azG)
        e = CInt(azD)
        f = CInt(azG2)
        g = CInt(azD2)

        ' One height row per 10° up to LHtMax, plus the 0° row. LHtMax = 60 gives 6 + 1 = 7 rows.
        L = CInt(Fix(LHtMax / 10)) + 1  'Croissant -30 à +20 va   ajoute une ligne juste en dessous pour el tracé courbe meridien -40
        NColHaut = L

        ' Columns: both ranges plus 4 spare entries. azG = 100, azD = 150, azG2 = 250, azD2 = 200
        ' gives 50 + 50 + 4 = 104.
        upTBHt = CInt(Truncate(e - ValEntiere) + (f - g)) + 4

        ' When f < g the second range is empty, so only the first range and the spares are sized.
        If f - g < 0 Then upTBHt = Truncate(e - ValEntiere) + 4
        'taille des tableaux
        ReDim TBHt(NColHaut + 1, upTBHt)

        'tracer tableau de hauteur
        For L = 1 To NColHaut
            ' Height labels are stored along row 1, one per height row, from "Ht. = 0°" upward.
            TBHt(1, L).Hteur = Ht & ((L - 1) * 10) & degre
        Next L

        Dim ValBase, AngSoleil As Double
        Dim DA As String 'direction d'azimut
        Dim DAcoté As Double
        ' ValBase scales everything. X is tan(angle)·ValBase, and Coté = ValBase/cos(angle) is the
        ' slanted length later multiplied by the height tangents.
        ValBase = Sd

        ' The first range has c + 1 entries, from ValEntiere up to e in 1° steps.
        c = e - ValEntiere
        Angle = ValEntiere
        For L = 1 To c + 1
            ' An azimuth of 0 ends the first range early; L then stays at that index.
            If Angle = 0 Then Exit For
            DA = "° Est"
            DAcoté = Angle
            If Angle = 180 Then
                DA = "° S"
                DAcoté = Angle
            End If
            TBHt(1, L).Azi = DAcoté & DA
            TBHt(1, L).Aa = CSng(Angle)
            ' The azimuth is turned into radians by JP_DDR and offset by angleDécli before the
            ' tangent and cosine are taken.
            AngSoleil = Tan((Angle * JP_DDR) + angleDécli) * ValBase
            TBHt(1, L).Coté = ValBase / Cos((Angle * JP_DDR) + angleDécli)

            If flagXYStyleDroit = True Then AngSoleil = AngSoleil
            ' In the centre layout all X values are shifted by Dltx so they are measured from the
            ' table centre.
            If optXYCentre.Checked = True Then AngSoleil = AngSoleil + Dltx
            TBHt(1, L).CooX = CSng(AngSoleil)
            TBHt(1, L).HtX = AngSoleil.ToString("#0.0000")
            If optXYStyleDroit.Checked = True Then
                ' Entries left of the left border are blanked: Azi Nothing, values 0 and "--"
                ' text, which later loops test for.
                If TBHt(1, L).CooX < -DistBG Then
                    TBHt(1, L).Azi = Nothing
                    TBHt(1, L).Aa = 0
                    TBHt(1, L).Coté = 0
                    TBHt(1, L).CooX = 0
                    TBHt(1, L).HtX = "     --     "
                End If
            End If
            If optXYCentre.Checked = True Then
                If TBHt(1, L).CooX <= -DistBG + Dltx Then
                    TBHt(1, L).Azi = Nothing
                    TBHt(1, L).Aa = 0
                    TBHt(1, L).Coté = 0
                    TBHt(1, L).CooX = 0
                    TBHt(1, L).HtX = "     --     "
                End If
            End If

            ' The angle for entry L + 1 is ValEntiere + L, so entry L holds ValEntiere + L - 1.
            Angle = ValEntiere + L
        Next L

        ' After a full first loop L = c + 2, so the second range starts at c + 3, and index c + 2
        ' is left for the "***" separator. It fills f - g + 2 entries, from f down to g - 1.
        For R = L + 1 To upTBHt
            If f = 0 And g = 0 Then Exit For
            DA = "° Ouest"
            Angle = f
            DAcoté = Angle
            If Angle = 180 Then
                DA = "° Sud"
                DAcoté = Angle
            End If
            ' Angles past 180 are shown from the other side: 200 becomes "160° Est".
            If Angle > 180 Then
                DA = "° Est"
                DAcoté = 360 - Angle
            End If
            TBHt(1, R).Azi = DAcoté & DA
            TBHt(1, R).Aa = CSng(Angle)
            ' The second range is mirrored: the tangent is negated and angleDécli is subtracted
            ' instead of added.
            AngSoleil = -Tan((Angle * JP_DDR) - angleDécli) * ValBase
            TBHt(1, R).Coté = ValBase / Cos((Angle * JP_DDR) - angleDécli)

            If flagXYStyleDroit = True Then AngSoleil = AngSoleil
            If optXYCentre.Checked = True Then AngSoleil = AngSoleil + Dltx
            TBHt(1, R).CooX = CSng(AngSoleil)
            TBHt(1, R).HtX = AngSoleil.ToString("#0.0000")
            If optXYStyleDroit.Checked = True Then
                If TBHt(1, R).CooX > DistBD Then
                    TBHt(1, R).Azi = Nothing
                    TBHt(1, R).Aa = 0
                    TBHt(1, R).Coté = 0
                    TBHt(1, R).CooX = 0
                    TBHt(1, R).HtX = "     --     "
                End If
            End If
            If optXYCentre.Checked = True Then
                ' In the centre layout the right border is shifted by Dltx like the X values.
                If TBHt(1, R).CooX >= DistBD + Dltx Then
                    TBHt(1, R).Azi = Nothing
                    TBHt(1, R).Aa = 0
                    TBHt(1, R).Coté = 0
                    TBHt(1, R).CooX = 0
                    TBHt(1, R).HtX = "     --     "
                End If

            End If
            ' Each entry steps the second-range azimuth down by 1°.
            f -= 1
        Next R
        '*********************************************************

        LimiteHt = (HauteurTable - DistBH)

        ' d counts the height rows; row L uses a height of 10·d degrees, with d = L - 1.
        d = 0 'décalage d'angle de 0 à 80 -30 -20
        For L = 1 To NColHaut
            For R = 1 To c + 1 'periode de dates sans les longeurs
                ' Y is -Coté·tan(height). With Coté = 100 and d = 2 (20°), o ≈ -36.40. In the
                ' centre layout Dlty is also subtracted.
                o = TBHt(1, R).Coté * -System.Math.Tan(d * 10 * JP_DDR)
                If optXYCentre.Checked = True Then o -= Dlty
                TBHt(L, R).CooY = CSng(o)
                Lim = Lim + o
                TBHt(L, R).HtY = o.ToString("#0.0000")
                ' An entry whose azimuth was blanked stays "--" on every height row.
                If TBHt(1, R).Azi = Nothing Then
                    TBHt(L, R).HtY = "     --     "  ' espaces 8 cara
                End If
                ' Points below -LimiteHt are set to 0 and "--", so the title scans and the Y = 0
                ' checks below treat them as absent.
                If o < -LimiteHt Then
                    TBHt(L, R).CooY = 0
                    TBHt(L, R).HtY = "     --     " 'Laisser les traits horizontaux 8 cara
                End If
            Next R
            ' R is c + 2 here, the separator entry between the two ranges.
            TBHt(L, R).Azi = "   ***   "
            TBHt(L, R).HtX = "   ***   "
            TBHt(L, R).HtY = "   ***   "
            ' The start R + 1 is evaluated once, so the second range starts at c + 3.
            For R = R + 1 To upTBHt
                o = TBHt(1, R).Coté * -System.Math.Tan(d * 10 * JP_DDR)
                If optXYCentre.Checked = True Then o -= Dlty
                TBHt(L, R).CooY = CSng(o)
                Lim = Lim + o
                TBHt(L, R).HtY = o.ToString("#0.0000")
                If TBHt(1, R).Azi = Nothing Then
                    TBHt(L, R).HtY = "     --     "  ' espaces 8 cara
                End If
                If o < -LimiteHt Then
                    TBHt(L, R).CooY = 0
                    TBHt(L, R).HtY = "     --     " 'Laisser les traits horizontaux 8 cara
                End If
            Next R
            d += 1 'decale angle de 10 par courbes meridiens
        Next L
        ' The filter runs on the filled TBHt before the titles read it.
        SUDsoir_2Plages_HAUTEURfiltre_cas10()
        ' Titres haut

        If FlagCourbeInverse = False Then
            ' TiDHaut holds up to three titles per height row: slot 1 for the first range, slot 3
            ' for the second, and slot 2 for a second run in inverse mode.
            upTiDHaut = NColHaut
            ReDim TiDHaut(3, upTiDHaut)

            ' Titles start at row 2 (10°); the 0° row gets none.
            For L = 2 To NColHaut  ' 3a 16
                flagCoupure = False
                posDebut = 0 : posFin = 0
                For co = 0 To c + 1
                    If TBHt(L, co).HtY <> "     --     " Then
                        posDebut = co
                        Exit For
                    End If
                Next co
                For co = c + 1 To 0 Step -1
                    If TBHt(L, co).HtY <> "     --     " Then
                        posFin = co
                        Exit For
                    End If
                Next co
                ' One visible entry, or none, gives posDebut = posFin; Exit For then ends the
                ' title loop for this row and all the following ones.
                If posDebut = posFin Then Exit For
                ' The title sits left of the run's middle. posDebut = 10 and posFin = 40 give 25 -
                ' 10 = 15.
                co = CInt((posFin + posDebut) / 2 - (posFin - posDebut) / 3) ' position titre  / 2 pour le milieu
                TiDHaut(1, L).Titre = "+ " & ((L - 1) * 10) & "°"
                TiDHaut(1, L).X = TBHt(1, co).CooX
                o = TBHt(L, co).CooY
                If o = 0 Then TiDHaut(1, L).Titre = Nothing
                If o < -LimiteHt Then
                    o = o * 2
                End If
                TiDHaut(1, L).Y = CSng(o)
            Next L
            For L = 2 To NColHaut  ' 3a 16
                ' The downward scan from the outer end gives posDebut the highest visible index,
                ' and the upward scan from c + 3 gives posFin the lowest. So here posDebut >
                ' posFin.
                For co = upTBHt To c + 2 Step -1
                    If TBHt(L, co).HtY <> "     --     " Then
                        posDebut = co
                        Exit For
                    End If
                Next co
                For co = c + 3 To upTBHt
                    If TBHt(L, co).HtY <> "     --     " Then
                        posFin = co
                        Exit For
                    End If
                Next co
                If posDebut = posFin Then Exit For
                ' The title sits right of the middle. posFin = 60 and posDebut = 90 give 75 + 10 =
                ' 85.
                co = CInt((posFin + posDebut) / 2 + (posDebut - posFin) / 3) ' position titre
                TiDHaut(3, L).Titre = "+ " & ((L - 1) * 10) & "°"
                TiDHaut(3, L).X = TBHt(1, co).CooX
                o = TBHt(L, co).CooY
                If o = 0 Then TiDHaut(3, L).Titre = Nothing
                If o < -LimiteHt Then
                    o = o * 2
                End If
                TiDHaut(3, L).Y = CSng(o)
            Next L
        End If

        If FlagCourbeInverse = True Then
            'flagCoupure = false pour les courbe inverse....
            upTiDHaut = NColHaut
            ReDim TiDHaut(3, upTiDHaut)

            For L = 2 To NColHaut  ' 3a 16
                posDebut = 0 : posFin = 0
                For co = 0 To c + 1
                    If TBHt(L, co).HtY <> "     --     " Then
                        posDebut = co
                        Exit For
                    End If
                Next co
                For co = c + 1 To 0 Step -1
                    If TBHt(L, co).HtY <> "     --     " Then
                        posFin = co
                        Exit For
                    End If
                Next co
                If posDebut = posFin Then Exit For
                ' In inverse mode the first-range title sits exactly at the run's midpoint.
                co = CInt((posFin + posDebut) / 2) ' position titre 
                TiDHaut(1, L).Titre = "+ " & ((L - 1) * 10) & "°"
                TiDHaut(1, L).X = TBHt(1, co).CooX
                o = TBHt(L, co).CooY
                If o = 0 Then TiDHaut(1, L).Titre = Nothing
                If o < -LimiteHt Then
                    o = o * 2
                End If
                TiDHaut(1, L).Y = CSng(o)
            Next L
            For L = 2 To NColHaut  ' 3a 16
                flagCoupure = False
                ' Finds the outermost visible run of the second range. The first visible entry
                ' from the top is posFin, and the first blank below it sets posDebut to co + 1. d
                ' keeps that blank's index for the next scan.
                For co = upTBHt To c + 2 Step -1
                    If flagCoupure = False Then
                        If TBHt(L, co).HtY <> "     --     " Then
                            posFin = co
                            ' The decrement plus the loop step moves two indices per pass; the
                            ' check below looks at the entry just below posFin on the same pass.
                            co = co - 1
                            flagCoupure = True
                        End If
                    End If
                    If flagCoupure = True Then
                        If TBHt(L, co).HtY = "     --     " Then
                            posDebut = co + 1
                            flagCoupure = False
                            d = co
                            Exit For
                        End If
                    End If
                Next co
                co = CInt((posFin + posDebut) / 2) ' position titre
                TiDHaut(3, L).Titre = "+ " & ((L - 1) * 10) & "°"
                TiDHaut(3, L).X = TBHt(1, co).CooX
                o = TBHt(L, co).CooY
                If o = 0 Then TiDHaut(3, L).Titre = Nothing
                If o < -LimiteHt Then
                    o = o * 2
                End If
                TiDHaut(3, L).Y = CSng(o)
                If posFin = posDebut Then TiDHaut(3, L).Titre = Nothing
                ' A title at the same X as the first-range title would overlap it, so it is
                ' dropped.
                If TiDHaut(1, L).X = TiDHaut(3, L).X Then TiDHaut(3, L).Titre = Nothing
                ' The second scan starts at the blank found above and looks for the next visible
                ' run inward; its midpoint gets the slot-2 title.
                For co = d To c + 2 Step -1
                    If flagCoupure = False Then
                        If TBHt(L, co).HtY <> "     --     " Then
                            posFin = co
                            co = co - 1
                            flagCoupure = True
                        End If
                    End If
                    If flagCoupure = True Then
                        If TBHt(L, co).HtY = "     --     " Then
                            posDebut = co + 1
                            flagCoupure = False
                            Exit For
                        End If
                    End If
                Next co
                co = CInt((posFin + posDebut) / 2)
                TiDHaut(2, L).Titre = "+ " & ((L - 1) * 10) & "°"
                TiDHaut(2, L).X = TBHt(1, co).CooX
                o = TBHt(L, co).CooY
                If o = 0 Then TiDHaut(2, L).Titre = Nothing
                If o < -LimiteHt Then
                    o = o * 2
                End If
                TiDHaut(2, L).Y = CSng(o)
                If posFin = posDebut Then TiDHaut(2, L).Titre = Nothing
            Next L
            ' = 0 donc inexistant
        End If

        For L = 1 To NColHaut
            ' Any title whose Y ended at 0 marks a missing point, so its text is cleared in all
            ' three slots.
            If TiDHaut(1, L).Y = 0 Then TiDHaut(1, L).Titre = Nothing
            If TiDHaut(2, L).Y = 0 Then TiDHaut(2, L).Titre = Nothing
            If TiDHaut(3, L).Y = 0 Then TiDHaut(3, L).Titre = Nothing
        Next L

        ' These flags record that heights are computed and stop the meridian erase and axis
        ' drawing.
        flagHauteur = True
        '================================================================
        flagCHEffacerMéridien = False
        flagTracerAxes = False

        flagAzi_HT_Calculfait = True

        '==========================================================================================================================


        Call GrilleHauteur()
        ' The height grid is drawn first, then the routine that draws from TBHt and TiDHaut.
        Call SUDsoir_2Plages_HAUTEURdessin_cas10()


    End Sub
#End Region
End Class
