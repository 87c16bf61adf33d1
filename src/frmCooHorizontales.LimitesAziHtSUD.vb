' Builds the table data behind the azimuth and height scales of a sundial for the cases flagged
' Sud, Méridional, Matin, Soir or Austral, plus one northern two-range height case.
' LimitesAziHtSUD sets the substyle offsets Dltx/Dlty and CHvDx/CHvDy from the style mode and
' orientation flags and snaps the height limit LHtMax. It then runs at most one numbered case,
' with the azimuth routine before the height routine. For case 1, the limits routine turns the
' table edges into left and right azimuths, shows them, and calls the table builder, which fills
' TBAzi before filtering, gridding and drawing. NORDseptentrional_2Plages_HAUTEURdessin_cas11
' turns an existing TBHt table into marker circles in DHaut and shifts the titles in TiDHaut, all
' through form-level arrays and flags that must be filled beforehand.
Imports System.Math

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

#Region "Déclaration Dim      "

#End Region


#Region "Les procedures       "

#Region "Les procedures       HUMAINES"

#Region "Les procedures limites"

    Private Sub NORDseptentrional_2Plages_HAUTEURdessin_cas11()

        Dim I As Integer
        Dim i1 As Integer
        Dim CNTR As Integer
        Dim D_II As Integer 'Mise à jour des N° de ligne  pour aiguille, affichage des valeurs Azimut-Hauteur
        Dim Longueur As Integer
        Dim PositionAngle As Single

        Dim rayon As Single

        Dim rayon3 As Single
        Dim rayon4 As Single
        Dim LatituDegré As Double
        ' Latitude is in radians, and JP_RDD is 180/π, so 0.7854 gives 45°. The 23°
        ' test below uses this absolute value.
        LatituDegré = Abs(Latitude) * JP_RDD
        rayon = uTCx * 2  'uHrs = 2U = 4 mm
        rayon3 = uTCx * 4  ' uDemiHrs  = 2uHrs = 8mm
        rayon4 = uTCx * 5

        ' DHaut gets as many rows as TBHt, and the ReDim wipes earlier markers; rows 1 to upTBHt-1
        ' are written below, so row 0 and the last row keep their defaults.
        upDHaut = upTBHt
        ReDim DHaut(NColHaut, upDHaut)

        I = 1
        flag2plages = True

        ' Straight-style branch: each visible cell gets a marker whose size grades with the value
        ' Aa held in column 1 of its row.
        If optXYStyleDroit.Checked = True Then

            For i1 = 0 To Plage1 Step 1
                For CNTR = 1 To NColHaut Step 1
                    ' Cells holding the placeholder text are skipped and keep the defaults from
                    ' the ReDim.
                    If TBHt(CNTR, i1).HtY <> "     --     " Then
                        DHaut(CNTR, I).R = rayon
                        ' X comes from column 1 of the row, so every marker in a row shares one x;
                        ' the half-size offsets place the box corner relative to the point.
                        DHaut(CNTR, I).X = TBHt(1, i1).CooX - rayon / 2
                        DHaut(CNTR, I).Y = TBHt(CNTR, i1).CooY + rayon / 2

                        ' Fraction test on Aa/10: Aa = 15 gives 1.5 - 1 = 0.5 and takes rayon3; Aa
                        ' = 20 gives 0 and takes rayon4 in the next test; Aa = 12 gives 0.2 and
                        ' keeps rayon.
                        If TBHt(1, i1).Aa / 10 - Fix(TBHt(1, i1).Aa / 10) = 0.5 Then  ' NOTE au 1/2 rayon3 prend la valeur rayon4
                            DHaut(CNTR, I).R = rayon3
                            DHaut(CNTR, I).X = TBHt(1, i1).CooX - rayon3 / 2
                            DHaut(CNTR, I).Y = TBHt(CNTR, i1).CooY + rayon3 / 2
                        End If

                        If TBHt(1, i1).Aa / 10 - Fix(TBHt(1, i1).Aa / 10) = 0 Then  ' NOTE à l'entier= plus grande valeur
                            DHaut(CNTR, I).R = rayon4
                            DHaut(CNTR, I).X = TBHt(1, i1).CooX - rayon4 / 2
                            DHaut(CNTR, I).Y = TBHt(CNTR, i1).CooY + rayon4 / 2
                        End If

                        ' A row whose x equals xCe gets no marker: the three fields go back to
                        ' Nothing, their type's default, which overrides any size chosen above.
                        If TBHt(1, i1).CooX = xCe Then
                            DHaut(CNTR, I).R = Nothing
                            DHaut(CNTR, I).X = Nothing
                            DHaut(CNTR, I).Y = Nothing
                        End If

                    End If
                Next
                I = I + 1
            Next
        End If

        ' Centre branch repeats the sizing but suppresses rows lying at xSd as well as at xCe.
        If optXYCentre.Checked = True Then
            For i1 = 0 To Plage1

                For CNTR = 1 To NColHaut

                    If TBHt(CNTR, i1).HtY <> "     --     " Then
                        DHaut(CNTR, I).R = rayon
                        DHaut(CNTR, I).X = TBHt(1, i1).CooX - rayon / 2
                        DHaut(CNTR, I).Y = TBHt(CNTR, i1).CooY + rayon / 2

                        If TBHt(1, i1).Aa / 10 - Fix(TBHt(1, i1).Aa / 10) = 0.5 Then  ' NOTE au 1/2 rayon3 prend la valeur rayon4
                            DHaut(CNTR, I).R = rayon3
                            DHaut(CNTR, I).X = TBHt(1, i1).CooX - rayon3 / 2
                            DHaut(CNTR, I).Y = TBHt(CNTR, i1).CooY + rayon3 / 2
                        End If

                        If TBHt(1, i1).Aa / 10 - Fix(TBHt(1, i1).Aa / 10) = 0 Then  ' NOTE à l'entier= plus grande valeur
                            DHaut(CNTR, I).R = rayon4
                            DHaut(CNTR, I).X = TBHt(1, i1).CooX - rayon4 / 2
                            DHaut(CNTR, I).Y = TBHt(CNTR, i1).CooY + rayon4 / 2
                        End If

                        If TBHt(1, i1).CooX = xCe Then
                            DHaut(CNTR, I).R = Nothing
                            DHaut(CNTR, I).X = Nothing
                            DHaut(CNTR, I).Y = Nothing
                        End If

                        If TBHt(1, i1).CooX = xSd Then
                            DHaut(CNTR, I).R = Nothing
                            DHaut(CNTR, I).X = Nothing
                            DHaut(CNTR, I).Y = Nothing
                        End If

                    End If

                Next

                I = I + 1

            Next
        End If

        ' Mise à jour des N° de ligne  pour aiguille, affichage des valeurs Azimut-Hauteur et titres
        For D_II = 1 To upTiDHaut Step 1
            ' Centres each column-1 title by moving it left by half its character count in uTCx
            ' units, so a 4-character title moves 2·uTCx. The downward move is 7·(uTCx+uTCy) at
            ' 23° or more and 8·(uTCx+uTCy) below. Positions change in place, so a second run
            ' moves the titles again.
            Longueur = Len(TiDHaut(1, D_II).Titre)
            PositionAngle = Longueur  ' Longueur du mot à écrire
            If LatituDegré >= 23 Then
                TiDHaut(1, D_II).X = TiDHaut(1, D_II).X - (PositionAngle / 2) * uTCx
                TiDHaut(1, D_II).Y = TiDHaut(1, D_II).Y + 14 * (uTCx + uTCy) / 2
            End If
            If LatituDegré < 23 Then
                TiDHaut(1, D_II).X = TiDHaut(1, D_II).X - (PositionAngle / 2) * uTCx
                TiDHaut(1, D_II).Y = TiDHaut(1, D_II).Y + 16 * (uTCx + uTCy) / 2
            End If
        Next


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'PLAGE 2 EN BLEU sans ECHELLE PRECISION DES HEURES   1/4h       MINUTES
        If optXYStyleDroit.Checked = True Then

            For i1 = Plage1 + 2 To upTBHt - 1 Step 1

                For CNTR = 1 To NColHaut

                    If TBHt(CNTR, i1).HtY <> "     --     " Then
                        DHaut(CNTR, I).R = rayon
                        DHaut(CNTR, I).X = TBHt(1, i1).CooX - rayon / 2
                        DHaut(CNTR, I).Y = TBHt(CNTR, i1).CooY + rayon / 2

                        If TBHt(1, i1).Aa / 10 - Fix(TBHt(1, i1).Aa / 10) = 0.5 Then  ' NOTE au 1/2 rayon3 prend la valeur rayon4
                            DHaut(CNTR, I).R = rayon3
                            DHaut(CNTR, I).X = TBHt(1, i1).CooX - rayon3 / 2
                            DHaut(CNTR, I).Y = TBHt(CNTR, i1).CooY + rayon3 / 2
                        End If

                        If TBHt(1, i1).Aa / 10 - Fix(TBHt(1, i1).Aa / 10) = 0 Then  ' NOTE à l'entier= plus grande valeur
                            DHaut(CNTR, I).R = rayon4
                            DHaut(CNTR, I).X = TBHt(1, i1).CooX - rayon4 / 2
                            DHaut(CNTR, I).Y = TBHt(CNTR, i1).CooY + rayon4 / 2
                        End If

                        If TBHt(1, i1).CooX = xCe Then
                            DHaut(CNTR, I).R = Nothing
                            DHaut(CNTR, I).X = Nothing
                            DHaut(CNTR, I).Y = Nothing
                        End If

                    End If

                Next

                I = I + 1

            Next
        End If

        If optXYCentre.Checked = True Then

            For i1 = Plage1 + 2 To upTBHt - 1 Step 1

                For CNTR = 1 To NColHaut

                    If TBHt(CNTR, i1).HtY <> "     --     " Then
                        DHaut(CNTR, I).R = rayon
                        DHaut(CNTR, I).X = TBHt(1, i1).CooX - rayon / 2
                        DHaut(CNTR, I).Y = TBHt(CNTR, i1).CooY + rayon / 2

                        If TBHt(1, i1).Aa / 10 - Fix(TBHt(1, i1).Aa / 10) = 0.5 Then  ' NOTE au 1/2 rayon3 prend la valeur rayon4
                            DHaut(CNTR, I).R = rayon3
                            DHaut(CNTR, I).X = TBHt(1, i1).CooX - rayon3 / 2
                            DHaut(CNTR, I).Y = TBHt(CNTR, i1).CooY + rayon3 / 2
                        End If

                        If TBHt(1, i1).Aa / 10 - Fix(TBHt(1, i1).Aa / 10) = 0 Then  ' NOTE à l'entier= plus grande valeur
                            DHaut(CNTR, I).R = rayon4
                            DHaut(CNTR, I).X = TBHt(1, i1).CooX - rayon4 / 2
                            DHaut(CNTR, I).Y = TBHt(CNTR, i1).CooY + rayon4 / 2
                        End If

                        If TBHt(1, i1).CooX = xCe Then
                            DHaut(CNTR, I).R = Nothing
                            DHaut(CNTR, I).X = Nothing
                            DHaut(CNTR, I).Y = Nothing
                        End If

                        If TBHt(1, i1).CooX = xSd Then
                            DHaut(CNTR, I).R = Nothing
                            DHaut(CNTR, I).X = Nothing
                            DHaut(CNTR, I).Y = Nothing
                        End If

                    End If

                Next

                I = I + 1

            Next
        End If
        ' Mise à jour des N° de ligne  pour aiguille, affichage des valeurs Azimut-Hauteur
        For D_II = 1 To upTiDHaut Step 1
            ' Column-3 titles move further left: half the length times 2·uTCx at 23° or more,
            ' times 9·uTCx below, so a 4-character title moves 4·uTCx or 18·uTCx. Vertical moves
            ' match the column-1 titles.
            Longueur = Len(TiDHaut(3, D_II).Titre)
            PositionAngle = Longueur  ' Longueur du mot à écrire

            If LatituDegré >= 23 Then
                TiDHaut(3, D_II).X = TiDHaut(3, D_II).X - (PositionAngle / 2) * 2 * uTCx
                TiDHaut(3, D_II).Y = TiDHaut(3, D_II).Y + 14 * (uTCx + uTCy) / 2
            End If
            If LatituDegré < 23 Then
                TiDHaut(3, D_II).X = TiDHaut(3, D_II).X - (PositionAngle / 2) * 9 * uTCx
                TiDHaut(3, D_II).Y = TiDHaut(3, D_II).Y + 16 * (uTCx + uTCy) / 2
            End If

        Next

    End Sub

#End Region

#End Region


#Region "Les procedures       Inaccessible et SUD"


#Region "Les procedures       Inaccessible et SUD limites"
    ''' <summary>
    ''' Later If blocks overwrite the Dltx, Dlty and CHvDx/CHvDy values set by earlier ones. When
    ''' several orientation flags are true, the last matching block wins, with flagAustral checked
    ''' last.
    ''' </summary>
    Private Sub LimitesAziHtSUD()
        FlagPassNordEst = False
        FlagPassNordOuest = False

        ' Clearing flag2PlagesHr means the two-range offset block further down runs only for
        ' tables that are not inaccessible, and that block uses Sst.
        If flagInaccessTableFait = True Then
            flag2PlagesHr = False
        End If

        If optXYStyleDroit.Checked = True Then

            If flagSud = True Or flagMéridional = True Then

                'SUD du TROPIQUE Cancer : TABLEAU INACCESSIBLE
                If flagInaccessTableFait = True Then
                    ' Splits the substyle length along AtSst. A length of 10 with AtSst = π/6
                    ' gives Dltx = 5 and Dlty = 8.66, and CHvD flips the y sign to (5, -8.66).
                    ' Inaccessible tables use SousStyleinac for the length, the others use Sst.
                    Dltx = SousStyleinac * Sin(AtSst)   'Style à partir de l'axe Est-Ouest
                    Dlty = SousStyleinac * Cos(AtSst)
                    CHvDx = Dltx
                    CHvDy = -Dlty
                End If

                If flagInaccessTableFait = False Then          'SUD du TROPIQUE Cancer : TABLEAU 
                    Dltx = Sst * Sin(AtSst)
                    Dlty = Sst * Cos(AtSst)
                    CHvDx = Dltx
                    CHvDy = -Dlty
                End If

            End If

            If flagMatinSoir = True And flag2PlagesHr = False Then

                'SUD du TROPIQUE Cancer : INACCESSIBLE TABLEAU
                If flagInaccessTableFait = True Then
                    ' The morning and evening branches compute the same values. Both components
                    ' are negated relative to the Sud case, so the example above gives (-5, -8.66)
                    ' and CHvD = (-5, 8.66).
                    If flagMatin = True Then
                        Dltx = -SousStyleinac * Sin(AtSst)
                        Dlty = -(SousStyleinac * Cos(AtSst))
                        CHvDx = Dltx
                        CHvDy = -Dlty
                    End If

                    If flagSoir = True Then
                        Dltx = -SousStyleinac * Sin(AtSst)
                        Dlty = -(SousStyleinac * Cos(AtSst))
                        CHvDx = Dltx
                        CHvDy = -Dlty
                    End If

                End If
                ' SUD du TROPIQUE Cancer : TABLEAU 
                If flagInaccessTableFait = False Then
                    If flagMatin = True Then
                        Dltx = -Sst * Sin(AtSst)
                        Dlty = -(Sst * Cos(AtSst))
                        CHvDx = Dltx
                        CHvDy = -Dlty
                    End If

                    If flagSoir = True Then
                        Dltx = -Sst * Sin(AtSst)
                        Dlty = -(Sst * Cos(AtSst))
                        CHvDx = Dltx
                        CHvDy = -Dlty
                    End If
                End If

            End If

            If flagMatinSoir = False And flag2PlagesHr = True Then

                ' SUD du TROPIQUE Cancer : TABLEAU 
                If flagMatin = True Then
                    Dltx = -Sst * Sin(AtSst)
                    Dlty = -(Sst * Cos(AtSst))
                    CHvDx = Dltx
                    CHvDy = -Dlty
                End If

                If flagSoir = True Then
                    Dltx = -Sst * Sin(AtSst)
                    Dlty = -(Sst * Cos(AtSst))
                    CHvDx = Dltx
                    CHvDy = -Dlty
                End If

            End If

            ' Austral keeps the x offset at zero and, unlike the other straight-style cases,
            ' leaves CHvDy positive.
            If flagAustral = True Then   '                                         STYLE DROIT

                Dltx = 0
                Dlty = Sst * Cos(AtSst)
                CHvDx = Dltx
                CHvDy = Dlty

            End If

        End If

        ' Centre mode uses the same Dltx/Dlty signs as straight style, but every block here zeroes
        ' CHvDx and CHvDy.
        If optXYCentre.Checked = True Then

            If flagSud = True Or flagMéridional = True Then
                Dltx = Sst * Sin(AtSst)
                Dlty = Sst * Cos(AtSst)
                CHvDx = 0
                CHvDy = 0
            End If

            If flagMatinSoir = True And flag2PlagesHr = False Then

                'SUD du TROPIQUE Cancer : TABLEAU 
                If flagMatin = True Then
                    Dltx = -Sst * Sin(AtSst)
                    Dlty = -(Sst * Cos(AtSst))
                    CHvDx = 0
                    CHvDy = 0
                End If

                If flagSoir = True Then
                    Dltx = -Sst * Sin(AtSst)
                    Dlty = -(Sst * Cos(AtSst))
                    CHvDx = 0
                    CHvDy = 0
                End If

            End If

            If flagMatinSoir = False And flag2PlagesHr = True Then

                'SUD du TROPIQUE Cancer : TABLEAU 
                If flagMatin = True Then
                    Dltx = -Sst * Sin(AtSst)
                    Dlty = -(Sst * Cos(AtSst))
                    CHvDx = 0
                    CHvDy = 0
                End If

                If flagSoir = True Then
                    Dltx = -Sst * Sin(AtSst)
                    Dlty = -(Sst * Cos(AtSst))
                    CHvDx = 0
                    CHvDy = 0
                End If

            End If

            If flagAustral = True Then
                Dltx = 0
                Dlty = Sst * Cos(AtSst)
                CHvDx = 0
                CHvDy = 0
            End If

        End If

        ' Starts from 90 minus the absolute latitude in degrees, adds the absolute JP_JUIN × 0.9
        ' term plus a 5° margin, then snaps up. A total of 73 becomes 80, and a total of 91
        ' becomes 85.
        LHtMin = 0
        LHtMax = 90 - System.Math.Abs(Latitude * JP_RDD) + System.Math.Abs(JP_JUIN * 0.9) + 5
        If LHtMax <= 70 Then LHtMax = 70
        If LHtMax > 70 And LHtMax <= 80 Then LHtMax = 80
        If LHtMax > 80 Then LHtMax = 85

        ' After the snap LHtMax is always 70, 80 or 85, so Int leaves it unchanged.
        txtLimitHt.Text = "De 0°  à  + " & Int(LHtMax) & "°"
        lblNote.Enabled = True
        lblNote.Visible = True


        ' Each matched case runs its azimuth routine when flagAzi is set and its height routine
        ' when flagHt is set, then leaves. Inaccessible tables try Sud by the east/west label,
        ' then morning, then evening; an unmatched combination does nothing.
        If flagInaccessTableFait = True Then

            If flagSud = True Then   'SUD style Droit ou Centre

                ' The label must read exactly "Est" or "Ouest"; any other text falls through to
                ' the morning and evening tests.
                If frmParamCadran.lblWE.Text = "Est" Then

                    If flagAzi Then
                        SUDNordEst_INACCESSIBLE_LimitesAziHt_cas1()
                    End If

                    If flagHt Then
                        SUDNordEst_INACCESSIBLE_HAUTEUR_cas1()
                    End If
                    Exit Sub
                End If

                If frmParamCadran.lblWE.Text = "Ouest" Then

                    If flagAzi Then
                        SUDNordOuest_INACCESSIBLE_LimitesAziHt_cas3()
                    End If

                    If flagHt Then
                        SUDNordOuest_INACCESSIBLE_HAUTEUR_cas3()
                    End If
                    Exit Sub
                End If
            End If

            If flagMatin = True Then
                If flagAzi Then
                    SUDSudEst_INACCESSIBLE_LimitesAziHt_cas2()
                End If

                If flagHt Then
                    SUDSUDEst_INACCESSIBLE_HAUTEUR_cas2()
                End If
                Exit Sub
            End If


            If flagSoir = True Then
                If flagAzi Then
                    SUDSudOuest_INACCESSIBLE_LimitesAziHt_cas4()
                End If

                If flagHt Then
                    SUDSudOuest_INACCESSIBLE_HAUTEUR_cas4()
                End If
                Exit Sub
            End If

        End If

        ' Accessible tables try Sud or Méridional by label, then single-range morning and evening,
        ' then two-range morning and evening, with Austral last, where no Exit Sub is needed.
        If flagInaccessTableFait = False Then

            If flagSud = True Or flagMéridional = True Then


                If frmParamCadran.lblWE.Text = "Est" Then

                    If flagAzi Then
                        SUDNordEst_LimitesAziHt_cas5()
                    End If

                    If flagHt Then
                        SUDNordEst_HAUTEUR_cas5()
                    End If
                    Exit Sub
                End If

                If frmParamCadran.lblWE.Text = "Ouest" Then

                    If flagAzi Then
                        SUDNordOuest_LimitesAziHt_cas6()
                    End If

                    If flagHt Then
                        SUDNordOuest_HAUTEUR_cas6()
                    End If
                    Exit Sub
                End If

            End If


            If flag2plagesOK = False And flagMatin = True Then

                If flagAzi Then
                    SUDmatin_LimitesAziHt_cas7()
                End If

                If flagHt Then
                    SUDmatin_HAUTEUR_cas7()
                End If
                Exit Sub
            End If

            If flag2plagesOK = False And flagSoir = True Then

                If flagAzi Then
                    SUDsoir_LimitesAziHt_cas8()
                End If

                If flagHt Then
                    SUDsoir_HAUTEUR_cas8()
                End If
                Exit Sub
            End If

            If flag2plagesOK = True And flagMatin = True Then

                If flagAzi Then
                    SUDmatin_2Plages_LimitesAziHt_cas9()
                End If

                If flagHt Then
                    SUDmatin_2Plages_HAUTEUR_cas9()
                End If
                Exit Sub
            End If

            If flag2plagesOK = True And flagSoir = True Then

                If flagAzi Then
                    SUDsoir_2Plages_LimitesAziHt_cas10()
                End If

                If flagHt Then
                    SUDsoir_2Plages_HAUTEUR_cas10()
                End If
                Exit Sub
            End If

            If flagAustral = True Then

                If flagAzi Then
                    SUDaustral_2Plages_LimitesAziHt_cas11()
                End If

                If flagHt Then
                    SUDaustral_2Plages_HAUTEUR_cas11()
                End If
            End If

        Else

        End If

    End Sub

#End Region


#Region "Les procedures       Inaccessible et SUD limites AZIMUT"

    ''' <summary>
    ''' Turns the usable table width into left and right azimuth limits, writes them to txtLimitAzi
    ''' and builds the azimuth table. CourbesENVELOPPESinac runs before XminPlage and XmaxPlage are
    ''' read.
    ''' </summary>
    Private Sub SUDNordEst_INACCESSIBLE_LimitesAziHt_cas1()

        CourbesENVELOPPESinac()

        ' RécupDécli is in radians: the degree copy feeds the azimuth sums here, while angleDécli
        ' keeps radians for the tangents in the table builder.
        Dim AngleDécliDegré As Double = RécupDécli * JP_RDD
        angleDécli = RécupDécli


        ' The right margin is the table width left after the left distance. Width 100 with DistBG
        ' 40 gives DistBD 60, and the limits become 39.99 and 59.99 so they stay just inside the
        ' edges.
        DistBD = LargeurTable - DistBG

        DstGauche = DistBG - 0.01
        DstDroite = DistBD - 0.01

        ' Range extents are measured from XSdC, widened by 0.01 and clamped to the margins, so an
        ' extent of -50 with DstGauche 39.99 becomes -39.99.
        Dim xminC As Double = XminPlage - 0.01 - XSdC
        Dim xmaxC As Double = XmaxPlage + 0.01 - XSdC

        If xminC < -DstGauche Then
            xminC = -DstGauche
        End If

        If xmaxC > DstDroite Then
            xmaxC = DstDroite
        End If

        ' Each x offset becomes the angle seen from the foot of a style of length StyleDroitinac,
        ' so x = -10 with length 10 gives -45°.
        aG = Atan(xminC / StyleDroitinac) * JP_RDD    'Ici azG est négatif dans l'atan mais positf pour le réel
        aD = Atan(xmaxC / StyleDroitinac) * JP_RDD

        Phi = Abs(RécupLat)
        ' JP_GR is 0.9 × π/180, so DécliSol is JP_JUIN × 0.9 degrees in radians.
        ' This is the same quantity that is added to LHtMax.
        DécliSol = JP_JUIN * JP_GR    ' en radians

        ' Phi and DécliSol are both in radians. The Asin result goes to degrees, gains 1°, is
        ' offset by 90° and rounded into azGbis; an argument outside [-1, 1] makes Asin return
        ' NaN.
        Angle = Asin(Sin(Phi + DécliSol) - Cos(Phi + DécliSol) * Tan(Phi))

        Angle = Angle * JP_RDD + 1
        Angle = 90 + Angle
        azGbis = Round(Angle)

        ' azG counts west of north and azD counts east of north. With aG = -45°, aD = 30° and a
        ' 20° declination, azG = 25 and azD = 50.
        azG = -aG - AngleDécliDegré  'Azimut Gauche par rapport au Nord   Ouest
        azD = AngleDécliDegré + aD    'Azimut Droit par rapport au Nord    Est


        ' Math.Round rounds halves to even by default, so 24.5 becomes 24.
        azG = Round(azG)
        azD = Round(azD)

        Tx3 = azD
        Tx4 = "° Est"


        ' A positive azG puts the left limit west of north, so the text passes through 0° north;
        ' 25 and 50 read "De 25° Ouest à 0°Nord et 50° Est".
        If azG > 0 Then     'Azimut les plages sont de part et d'autre du plan Nord

            Tx1 = azG
            Tx2 = "° Ouest"

            txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à  0°Nord  et  " & Tx3 & Tx4  'De Azg Ouest A Azd Est
        End If

        ' A zero or negative azG puts the left limit on the east side and is negated for display,
        ' so azG = -12 shows "De 12° Est".
        If azG <= 0 Then
            Dim AzimutG As Double = azG * -1
            If AzimutG > 0 Then   'les 2 plages sont du côté Est

                Tx1 = AzimutG
                Tx2 = "° Est"

                txtLimitAzi.Text = "De " & Tx1 & Tx2 & "  à  " & Tx3 & Tx4  'De Azg EST A Azd Est
            End If

            If AzimutG = 0 Then
                txtLimitAzi.Text = "De  0°Nord  à" & Tx3 & Tx4
            End If

        End If

        ' The table builder reads the azG and azD set above, so this call must come after them.
        SUDNordEst_INACCESSIBLE_AZIMUTH_cas1()

    End Sub

#End Region


#Region "Les procedures       Inaccessible et SUD limites AZIMUT DESSIN"

    ''' <summary>
    ''' Fills TBAzi with one column per 10° of azimuth and one row per degree of height, and blanks
    ''' points that fall off the table. It then trims unused height rows and passes the table to the
    ''' filter, grid and drawing routines.
    ''' </summary>
    Private Sub SUDNordEst_INACCESSIBLE_AZIMUTH_cas1()

        Dim i2 As Integer
        Dim CadranI As Integer

        Dim Intervalle As Integer  ' l'intervalle
        ' CInt rounds halves to even and Floor rounds down. Example: azG = 25 and azD = 50 give
        ' Intervalle = CInt(7.5) = 8 and NColAzi = 9. nG = Floor(2.5) × 10 = 20, so columns run from
        ' 20° west to 60° east, past azD; columns beyond the table edges are blanked below.
        Intervalle = CInt((azG + azD) / 10)   '10 par 10 10°=2U...  20 par 20 20°=4U... 
        ' nG rounds the west limit down to a multiple of 10 and is the first column's angle. Each
        ' later column is 10° lower, where positive means west and negative means east.
        nG = CInt(Floor(azG / 10) * 10)
        NColAzi = Intervalle + 1   ' NColAzi = Nombre de lignes de cadran Azimut


        ' One row per degree of height plus extra rows, so LHtMax 80 gives upTBAzi 84. TBAzi has
        ' column slots 0..19, so NColAzi must stay at or below 19.
        upTBAzi = LHtMax + 4

        ReDim TBAzi(19, upTBAzi)
        ReDim TDAzi(19, 1)

        Angle = nG

        Dim AzTxt As String
        Dim AzTxtBis As String
        Dim CooY As Double
        Dim tmpCooX As Double

        For i2 = 1 To NColAzi  '     LeCadran  = Number de colonne sur l'axe horizontal des azimuts

            If Angle > 0 Then
                AzTxt = "° Ouest"
                AzTxtBis = "°O."
                TBAzi(i2, 1).Azi = Angle & AzTxt
                TDAzi(i2, 1).Titre = Angle & AzTxtBis
            End If

            If Angle < 0 Then
                AzTxt = "° Est"
                AzTxtBis = "°E."
                TBAzi(i2, 1).Azi = -Angle & AzTxt
                TDAzi(i2, 1).Titre = -Angle & AzTxtBis
            End If

            If Angle = 0 Then
                AzTxt = "° Nord"
                AzTxtBis = "°N."
                TBAzi(i2, 1).Azi = Angle & AzTxt
                TDAzi(i2, 1).Titre = Angle & AzTxtBis
            End If

            ' JP_DDR is π/180. Example: Angle = 20 with angleDécli = 20° and
            ' StyleDroitinac = 10 gives x = -10·tan 40° = -8.39 and Coté = 10/cos 40° = 13.05.
            tmpCooX = -(Tan(Angle * JP_DDR + angleDécli) * StyleDroitinac)
            TBAzi(i2, 3).Coté = StyleDroitinac / Cos(Angle * JP_DDR + angleDécli)   'l'hypothénuse du triangle
            TBAzi(i2, 4).CooX = tmpCooX
            TBAzi(i2, 2).AziX = "x= " & Format(tmpCooX, "#0.0000")

            ' A column whose x lies on or beyond either table edge keeps its slot but loses its
            ' label, hypotenuse and x, and row 2 shows the placeholder. Its reset hypotenuse then
            ' yields y = 0 at every height.
            If TBAzi(i2, 4).CooX >= DistBD Or TBAzi(i2, 4).CooX <= -DistBG Then
                TBAzi(i2, 1).Azi = Nothing
                TDAzi(i2, 1).Titre = Nothing
                TBAzi(i2, 3).Coté = Nothing
                TBAzi(i2, 4).CooX = Nothing
                TBAzi(i2, 2).AziX = "     --     "
            End If


            Angle = Angle - 10

        Next    ' i2

        ' Rows 1 and 2 hold text, so height data start at row 3; row CadranI holds height CadranI
        ' - 3 degrees. Aa goes to row hauteur while the y values go to row hauteur + 2.
        CadranI = 3 'CadranI est la colonne des données concernées

        LimiteHt = HauteurTable - DistBH
        Dim hauteur As Integer
        ' With upTBAzi 84 this runs hauteur 1..81, which fills rows 3..83 for heights 0..80°.
        For hauteur = 1 To upTBAzi - 3 Step 1
            Lim = 0
            TBAzi(1, hauteur).Aa = hauteur

            For i2 = 1 To NColAzi  '     LeCadran  = Number de lignes sur l'axe horizontal des azimuts
                ' y = -Coté·tan(height), so Coté 13.05 at 10° gives -2.30. Points below -LimiteHt
                ' are cleared and add nothing to Lim.
                CooY = TBAzi(i2, 3).Coté * -Tan((CadranI - 3) * JP_DDR)
                TBAzi(i2, CadranI).CooY = CooY
                TBAzi(i2, CadranI).AziY = Format(CooY, "#0.0000")

                ' Comparing a String with Nothing also matches an empty string, so cleared columns
                ' show the placeholder at every height.
                If TBAzi(i2, 1).Azi = Nothing Then
                    TBAzi(i2, CadranI).AziY = "     --     "
                End If

                If CooY < -LimiteHt Then
                    CooY = 0
                    TBAzi(i2, CadranI).CooY = Nothing
                    TBAzi(i2, CadranI).AziY = "     --     "
                End If

                Lim = Lim + CooY
            Next
            ' Lim is the sum of a row's y values. The hauteur > 4 guard stops the 0° row, whose
            ' points are all 0, from ending the table. After that, a row summing to 0 sets upTBAzi
            ' to its own index, and ReDim Preserve keeps the rows already filled.
            If hauteur > 4 Then
                If Lim = 0 Then

                    upTBAzi = hauteur + 2
                    ReDim Preserve TBAzi(19, upTBAzi)

                    Exit For
                End If
            End If

            CadranI = CadranI + 1
        Next

        ' When the last column's x is negative, its y values and title are blanked for rows 1 to
        ' upTBAzi - 1; its x in row 4 stays.
        If TBAzi(NColAzi, 4).CooX < 0 Then
            For CadranI = 1 To upTBAzi - 1 Step 1
                TDAzi(NColAzi, 1).Titre = Nothing
                TBAzi(NColAzi, CadranI).CooY = Nothing
                TBAzi(NColAzi, CadranI).AziY = "     --     "
            Next
        End If

        ' The filter runs before row 3 receives the x values. GrilleAzimut and the drawing routine
        ' then run with flagAzimut set.
        SUDNordEst_INACCESSIBLE_AZIMUTHfiltre_cas1()

        ' Row 3 takes a copy of each column's x from row 4, so both rows carry the same x before
        ' the grid is built.
        For i2 = 1 To NColAzi Step 1
            TBAzi(i2, 3).CooX = TBAzi(i2, 4).CooX
        Next i2
        flagAzimut = True
        GrilleAzimut()
        SUDNordEst_INACCESSIBLE_AZIMUTHdessin_cas1()


    End Sub

#End Region

#End Region

#End Region

End Class
