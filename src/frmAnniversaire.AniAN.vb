' Extends the ends of the anniversary curve held in CAni out to the dial border, fills two grids
' with the Ani table, and prints that table over as many pages as needed. AniAN uses the
' hemisphere, facing and morning/evening flags, and the markers in Ani, to decide which end of
' CAni to extend. MadamZo turns the end segment into a bearing in Gisem. ProlongerDéclinaisons
' follows that bearing to a border corner in DssTB and leaves the point in NewX/NewY, which AniAN
' writes back into CAni. pd_Imprimer relies on NbPages and LigneTab keeping their values between
' PrintPage calls.
Imports System.Math
Imports System.Object
Imports System.Drawing


Partial Public Class frmAnniversaire
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Angle is the slope angle of AB, and iy is where AB meets x = xDroite. If that point lies
    ''' below yBas, AB leaves through the bottom edge first, so the crossing with yBas is used
    ''' instead. The results go to the shared ix, iy and Angle.
    ''' </summary>
    Private Sub TrimàDROITE2(Ax As Single, Ay As Single, Bx As Single, By As Single)
        '------------------------------------------------------------------
        'Ce sous programme test l'éventuelle intersection de la droite 
        'AB avec la limite de droite du cadran (xDroite). Il met à jour les
        'coordonnées (ix,iy).
        '------------------------------------------------------------------
        Angle = Math.Atan((Ay - By) / (Ax - Bx))
        ix = xDroite
        iy = Ay + (xDroite - Ax) * Math.Tan(Angle)

        ' Example: A = (0,0), B = (2,-1), xDroite = 10, yBas = -3 gives iy = -5, which is below
        ' -3. Angle then becomes atan(2), so ix = 0 + 3·2 = 6 and iy = -3, which is the point on y
        ' = -0.5x at y = -3.
        If iy < yBas Then ' Pas d'intersection avec la limite xDroite
            'Calculer le point de coupe avec la droite horizontale yBas
            Angle = Math.Atan((Bx - Ax) / (Ay - By)) ' Ok n° 2
            ix = Ax + (Ay - yBas) * Math.Tan(Angle)
            iy = yBas
        End If
    End Sub
    ''' <summary>
    ''' The crossing with yBas alone, with no check against xDroite: ix = Ax + (Ay - yBas)·(Bx -
    ''' Ax)/(Ay - By). For A = (0,0), B = (2,-1) and yBas = -3 this gives ix = 6.
    ''' </summary>
    Private Sub TrimenBAS2(Ax As Single, Ay As Single, Bx As Single, By As Single)
        ' Déterminer l'intersection de AB avec la limite de bas (yBas).
        '--------------------------------------------------------------
        Angle = Math.Atan((Bx - Ax) / (Ay - By)) ' Ok n° 2
        ix = Ax + (Ay - yBas) * Math.Tan(Angle)
        iy = yBas
    End Sub


    ''' <summary>
    ''' Each block runs in a fixed order: east, morning, west, evening, first for the north and then
    ''' for the south. Any Exit Sub ends the whole routine, which skips every later block, including
    ''' the southern branch. Each block needs at least two points in CAni (upCAni &gt; 1).
    ''' </summary>
    Private Sub AniAN()
        Dim xA As Double, yA As Double, xB As Double, yB As Double
        Dim i As Integer, iH As Integer, flag As Boolean, flagcom As Boolean


        If FlagHemiNord = True Then ' FlagHemiNord
            '------------------------------------
            If flagSud = True And frmParamCadran.lblWE.Text = "Est" Then
                ' When the dial faces "Est", the tail of CAni is extended only if a marker run in
                ' Ani qualifies, as tested below.
                If upCAni <= 1 Then Exit Sub
                ' Finds the first row i where the "  >|x|<  " marker begins. If the row two above
                ' it (iH = i - 2, tested only when iH > 0) holds "    o    ", the search stops
                ' with flag still False and the routine exits. Example: a run starting at i = 5
                ' with Ani(3) = "    o    " means no extension.
                For i = 1 To upAni ' Recherche de >|x|<
                    If Ani(i - 1).PAni <> "  >|x|<  " And Ani(i).PAni = "  >|x|<  " Then
                        iH = i - 2
                        If iH > 0 AndAlso Ani(iH).PAni = "    o    " Then
                            Exit For
                        End If
                        flag = True ' Il y a courbe avant minuit jusqu'à 4 heures
                        Exit For
                    End If
                Next i
                If flag = False Then
                    Exit Sub
                End If
                If flag = True Then ' prolongement
                    ' A and B are the last two points of CAni. The bearing from A to B is extended
                    ' from A to the border, and the border point then replaces B.
                    xA = CAni(upCAni - 2).X
                    yA = CAni(upCAni - 2).Y
                    xB = CAni(upCAni - 1).X
                    yB = CAni(upCAni - 1).Y
                    Call MadamZo(xB - xA, yB - yA)
                    Call ProlongerDéclinaisons(xA, yA)
                    ' Preserve keeps the existing points. The write below still targets upCAni -
                    ' 1, so B is overwritten in place, and upCAni itself is not changed here.
                    ReDim Preserve CAni(upCAni + 1)
                    CAni(upCAni - 1).X = NewX
                    CAni(upCAni - 1).Y = NewY
                End If

            End If
            ' Morning case: the same tail extension as above, but with no marker test.
            If flagMatin = True Then
                If upCAni <= 1 Then Exit Sub
                xA = CAni(upCAni - 2).X
                yA = CAni(upCAni - 2).Y
                xB = CAni(upCAni - 1).X
                yB = CAni(upCAni - 1).Y
                Call MadamZo(xB - xA, yB - yA)
                Call ProlongerDéclinaisons(xA, yA)
                ReDim Preserve CAni(upCAni + 1)
                CAni(upCAni - 1).X = NewX
                CAni(upCAni - 1).Y = NewY
            End If

            ' When the dial faces "Ouest", the head of CAni is extended only if Ani has a row
            ' where a marker run ends.
            If flagSud = True And frmParamCadran.lblWE.Text = "Ouest" Then ' Solstice
                If upCAni <= 1 Then Exit Sub
                For i = 0 To upAni - 1 ' Recherche de >|x|<
                    ' Here the search wants the row where the marker run ends: a marker at i and
                    ' none at i + 1. Stopping at upAni - 1 keeps i + 1 within Ani.
                    If Ani(i).PAni = "  >|x|<  " And Ani(i + 1).PAni <> "  >|x|<  " Then
                        flagcom = True ' Il y a courbe après midi 21.00h jusqu'à 24h
                        Exit For
                    End If
                Next i
                If flagcom = False Then Exit Sub

                If flagcom = True Then
                    ' A and B are swapped, so the bearing runs from CAni(1) back toward CAni(0).
                    ' The projection therefore extends the curve past its first point, and that
                    ' point is replaced. No resize is needed because index 0 is overwritten.
                    xA = CAni(1).X ' Inversion A B
                    yA = CAni(1).Y
                    xB = CAni(0).X
                    yB = CAni(0).Y
                    Call MadamZo(xB - xA, yB - yA)
                    Call ProlongerDéclinaisons(xA, yA)
                    CAni(0).X = NewX
                    CAni(0).Y = NewY
                End If

            End If

            ' Evening case: the same head extension as the "Ouest" case, but with no marker test.
            If flagSoir = True Then
                If upCAni <= 1 Then Exit Sub
                xA = CAni(1).X
                yA = CAni(1).Y
                xB = CAni(0).X
                yB = CAni(0).Y
                Call MadamZo(xB - xA, yB - yA)
                Call ProlongerDéclinaisons(xA, yA)
                CAni(0).X = NewX
                CAni(0).Y = NewY
            End If

        End If
        '------------------- FIN DE PROLONGEMENT DE A-N-'HemisphereNord' ---------------------------

        '=========================== DEBUT PROLONGEMENT 'HemisphereSud' ===========================

        If FlagHemiSud = True Then ' FlagHemiSud

            ' Mirrors the northern branch step for step. flag and flagcom are declared once, so
            ' when both hemisphere flags are True, a value set in the northern branch carries over
            ' into these tests.
            If flagSud = True And frmParamCadran.lblWE.Text = "Est" Then
                If upCAni <= 1 Then Exit Sub
                For i = 1 To upAni ' Recherche de >|x|<
                    If Ani(i - 1).PAni <> "  >|x|<  " And Ani(i).PAni = "  >|x|<  " Then
                        iH = i - 2
                        If iH > 0 AndAlso Ani(iH).PAni = "    o    " Then
                            Exit For
                        End If
                        flag = True ' Il y a courbe avant minuit jusqu'à 4 heures
                        Exit For
                    End If
                Next i
                If flag = False Then Exit Sub

                If flag = True Then ' prolongement
                    xA = CAni(upCAni - 2).X
                    yA = CAni(upCAni - 2).Y
                    xB = CAni(upCAni - 1).X
                    yB = CAni(upCAni - 1).Y
                    Call MadamZo(xB - xA, yB - yA)
                    Call ProlongerDéclinaisons(xA, yA)
                    ReDim Preserve CAni(upCAni + 1)
                    CAni(upCAni - 1).X = NewX
                    CAni(upCAni - 1).Y = NewY
                End If
            End If
            If flagMatin = True Then
                If upCAni <= 1 Then Exit Sub
                xA = CAni(upCAni - 2).X
                yA = CAni(upCAni - 2).Y
                xB = CAni(upCAni - 1).X
                yB = CAni(upCAni - 1).Y
                Call MadamZo(xB - xA, yB - yA)
                Call ProlongerDéclinaisons(xA, yA)
                ReDim Preserve CAni(upCAni + 1)
                CAni(upCAni - 1).X = NewX
                CAni(upCAni - 1).Y = NewY
            End If

            If flagSud = True And frmParamCadran.lblWE.Text = "Ouest" Then ' Solstice
                If upCAni <= 1 Then Exit Sub
                For i = 0 To upAni - 1 ' Recherche de >|x|<
                    If Ani(i).PAni = "  >|x|<  " And Ani(i + 1).PAni <> "  >|x|<  " Then
                        flagcom = True ' Il y a courbe après midi 21.00h jusqu'à 24h
                        Exit For
                    End If
                Next i
                If flagcom = False Then Exit Sub

                If flagcom = True Then
                    xA = CAni(1).X ' Inversion A B
                    yA = CAni(1).Y
                    xB = CAni(0).X
                    yB = CAni(0).Y
                    Call MadamZo(xB - xA, yB - yA)
                    Call ProlongerDéclinaisons(xA, yA)
                    CAni(0).X = NewX
                    CAni(0).Y = NewY
                End If
            End If

            If flagSoir = True Then
                If upCAni <= 1 Then Exit Sub
                xA = CAni(1).X
                yA = CAni(1).Y
                xB = CAni(0).X
                yB = CAni(0).Y
                Call MadamZo(xB - xA, yB - yA)
                Call ProlongerDéclinaisons(xA, yA)
                CAni(0).X = NewX
                CAni(0).Y = NewY
            End If

        End If

    End Sub
    ''' <summary>
    ''' From point A along bearing Gisem, finds where the line meets the border through a corner of
    ''' DssTB. It uses DssTB(3) for bearings up to π (dx ≥ 0) and DssTB(0) beyond π. The vertical
    ''' edge through the corner is tried first; if the crossing falls below the corner's y, the
    ''' horizontal edge through the corner is used. The result is left in NewX and NewY.
    ''' </summary>
    Private Sub ProlongerDéclinaisons(xA As Double, yA As Double)
        '--------------- Algo de prolongement 'prolongerDeclinaisons' --------------------- -
        Dim X2 As Double, Y2 As Double

        '--------------------------------------------------------------------------------------------------------
        If Gisem <= PI Then ' vers 'réf Est'
            X2 = DssTB(3).x1 - xA : Y2 = yA - DssTB(3).y1
            ' tan(π/2 - Gisem) equals dy/dx of the bearing, so NewY is the line's y at x =
            ' DssTB(3).x1. Example: Gisem = π/4, A = (0,0), corner (10,20) gives NewY = 10 < 20.
            ' So NewX = (0 - 20)·tan(3π/4) = 20 and NewY = 20.
            NewY = yA + X2 * Math.Tan(PI / 2 - Gisem)
            If NewY >= DssTB(3).y1 Then NewX = DssTB(3).x1 'test de prolongement...à droite
            If NewY < DssTB(3).y1 Then ' à gauche...terminée par le sommet N1
                NewX = xA + Y2 * Math.Tan(PI - Gisem)
                NewY = DssTB(3).y1
            End If
        End If
        If Gisem > PI Then ' vers 'réf Ouest'
            X2 = DssTB(0).x1 - xA : Y2 = DssTB(0).y1 - yA 'Sud ouest
            ' tan(3π/2 - Gisem) is again dy/dx, and tan(Gisem - π) equals tan(Gisem), giving the
            ' same geometry toward DssTB(0). Example: Gisem = 5π/4, A = (0,0), corner (-10,-20)
            ' gives NewY = -10 ≥ -20, so the point is (-10,-10).
            NewY = yA + X2 * Math.Tan(PI * 3 / 2 - Gisem)
            If NewY >= DssTB(0).y1 Then NewX = DssTB(0).x1 'Sud ouest
            If NewY < DssTB(0).y1 Then
                NewX = xA + Y2 * Math.Tan(Gisem - PI) 'Sudouest
                NewY = DssTB(0).y1
            End If
        End If

    End Sub
    ''' <summary>
    ''' Sets Gisem to the bearing of the vector (dx, dy), measured from +y turning toward +x. Each
    ''' block divides by the larger component, so the atan argument stays within [-1, 1]. On an axis
    ''' two blocks match and the later one wins: straight +y (dx = 0, dy &gt; 0) ends as 2π. dx = dy
    ''' = 0 gives 0/0, so Gisem becomes NaN.
    ''' </summary>
    Private Sub MadamZo(dx As Double, dy As Double)
        '--- Détermine que l'atan(x) est suivant l'axe horizontal ou vertical pour le nouveau radian(gisem)

        If dx >= 0 And dy >= 0 Then
            If dy >= dx Then
                Gisem = Math.Atan(dx / dy)
            End If
            If dy < dx Then
                Gisem = Math.PI / 2 - Math.Atan(dy / dx)
            End If
        End If
        If dx >= 0 And dy <= 0 Then
            If Math.Abs(dy) <= dx Then
                Gisem = Math.PI / 2 - Math.Atan(dy / dx)
            End If
            ' Example: dx = 1, dy = -2 gives |dy| > dx, so Gisem = π + atan(-0.5) ≈ 2.678.
            If Math.Abs(dy) > dx Then
                Gisem = Math.PI + Math.Atan(dx / dy)
            End If
        End If
        If dx <= 0 And dy <= 0 Then

            If dy <= dx Then
                Gisem = Math.PI + Math.Atan(dx / dy)
            End If
            If dy > dx Then
                Gisem = Math.PI * 3 / 2 - Math.Atan(dy / dx)
            End If
        End If
        ' Example: dx = -1, dy = 1 gives dy ≤ -dx, so Gisem = 3π/2 - atan(-1) = 7π/4.
        If dx <= 0 And dy >= 0 Then
            '===========================================================================
            If dy <= -dx Then
                Gisem = Math.PI * 3 / 2 - Math.Atan(dy / dx)
            End If
            If dy > -dx Then
                Gisem = Math.PI * 2 + Math.Atan(dx / dy)
            End If

        End If
    End Sub

    '***********************************************************************
    Private Sub GrilleAnniversaire()

        Dim i As Integer
        ' Rebuilds dgvGrilleAn1 from Ani and resets dgvGrilleAn2 to the same seven-column layout.
        With dgvGrilleAn1.DefaultCellStyle
            .BackColor = Color.FromArgb(224, 224, 224)
            .ForeColor = Color.Black
            .SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With

        With dgvGrilleAn1
            ' Setting ColumnCount to 0 drops all columns and rows, so repeated calls start empty.
            ' Column headers are hidden, so the first added row acts as the header.
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With

        With dgvGrilleAn1
            .ColumnCount = 7
        End With
        With dgvGrilleAn1.Rows
            .Add(New Object() {"  Heure  ", "Angle tabulaire", " Tg et Cotg A.T.", "Angle de position",
                               "  Report  ", " ", "      Courbe     "})
            ' One row for each Ani entry from 0 to upAni. The order of the values must match the
            ' header row above.
            For i = 0 To upAni
                .Add(New Object() {Ani(i).Heure, Ani(i).Ahor, Ani(i).TgAhor, Ani(i).APosition,
                                   Ani(i).Rpt, Ani(i).TouC, Ani(i).PAni})
            Next i
        End With

        '---------------------------------------------------------------------------------
        With dgvGrilleAn2
            ' dgvGrilleAn2 gets the same columns but only the header row.
            .ColumnCount = 7
            .RowCount = 0
        End With
        With dgvGrilleAn2.Rows
            .Add(New Object() {"  Heure  ", "Angle tabulaire", " Tg et Cotg A.T.", "Angle de position",
            "  Report  ", "   ", "      Courbe     "})
        End With


    End Sub
    '***********************************************************************
    Private Sub GrilleAnniversaireInaccess()

        Dim i As Integer
        ' The same grid setup as GrilleAnniversaire, but with nine columns showing each entry's
        ' Ax, Ay, Bx and By, separated by " * " columns.
        With dgvGrilleAn1.DefaultCellStyle
            .BackColor = Color.FromArgb(224, 224, 224)
            .ForeColor = Color.Black
            .SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With

        With dgvGrilleAn1
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With

        With dgvGrilleAn1
            .ColumnCount = 9
        End With
        With dgvGrilleAn1.Rows
            .Add(New Object() {"  Heure  ", " * ", "         Ax         ", "         Ay         ",
                               " * ", "         Bx         ", "         By         ", " * ", "     Courbe     "})
            For i = 0 To upAni
                .Add(New Object() {Ani(i).Heure, " * ", Ani(i).Ax, Ani(i).Ay,
                                   " * ", Ani(i).Bx, Ani(i).By, " * ", Ani(i).PAni})
            Next i
        End With

        '---------------------------------------------------------------------------------
        With dgvGrilleAn2
            .ColumnCount = 9
            .RowCount = 0
        End With
        With dgvGrilleAn2.Rows
            .Add(New Object() {"  Heure  ", " * ", "         Ax         ", "         Ay         ",
                               " * ", "         Bx         ", "         By         ", " * ", "     Courbe     "})

        End With


    End Sub
    'Imprime le tableau illimité sur 1 page ou plusieurs pages '
    Private Sub pd_Imprimer(sender As Object, ev As Printing.PrintPageEventArgs)
        ' PrintPage handler, called once per page. NbPages and LigneTab carry the page number and
        ' the next row between calls. They are reset after the last page, so a new job starts at
        ' page 1, row 0.
        Dim g As Graphics = ev.Graphics
        Dim y As Integer
        Dim lines_per_page As Single, yV1 As Single, yV2 As Single
        Dim xPos As Single = ev.MarginBounds.Left
        Dim yPos As Single = ev.MarginBounds.Top
        Dim Txt As String = Nothing
        Dim Fon3 As New Font("Arial", 8)
        Dim Fon2b As New Font("Arial", 8, FontStyle.Bold)
        ' Every header row is placed at a multiple of this line height below the top margin.
        Dim Hfon2 As Single = Fon3.GetHeight(g)
        Dim Fon3B As New Font("Arial", 11)

        Dim Noir As New SolidBrush(Color.Black)
        Dim Bleu As New SolidBrush(Color.Blue)
        Dim count As Integer = 0

        ' "#0.0000" gives at least one integer digit and four decimals; for example, 2.5 becomes
        ' "2.5000". The value is drawn above the Report column.
        Tx1 = Format(AniReport, "#0.0000")

        ' Not rounded: a margin height of 900 with a line height of 12 gives 75, so at most 59
        ' table lines fit (count < 75 - 16).
        lines_per_page = ev.MarginBounds.Height / Hfon2 'Compte de lignes d'impression
        NbPages += 1

        '--- Entête N° Page -----------------------------------------
        Dim TPage As String = CStr(NbPages)
        Txt = "Courbe anniversaire:                                                                                              Page " & TPage
        g.DrawString(Txt, Fon3B, Noir, xPos, yPos, New StringFormat)
        ' Drawn from the same point as the title; the leading spaces push the day and month clear
        ' of the title text.
        Txt = "                                  " & cmbJours.Text & "  " & cmbMois.Text
        g.DrawString(Txt, Fon3B, Bleu, xPos, yPos, New StringFormat)

        'Entête Latitude Longitude Déclinaison ----------------------------------
        Txt = frmParamCadran.txtLieuDit.Text
        g.DrawString(Txt, Fon2b, Noir, xPos, yPos + 2 * Hfon2, New StringFormat)
        Dim TLatN As String = lblAniLati.Text & "      "
        Dim TLongW As String = lblAnilong.Text & "      "
        Dim TDeclinaison As String = lblAniDécli.Text
        Txt = TLatN & TLongW & TDeclinaison
        g.DrawString(Txt, Fon3, Noir, xPos, yPos + 3 * Hfon2, New StringFormat)

        'Première ligne grille  -----------------------------------------
        Dim TLigne1 As String = "Style: " & AniSt
        Dim TLigne2 As String = "Sous stylaire: " & AniSst
        Dim TLigne3 As String = "Style droit: " & AniSd
        Dim TLigne4 As String = "A.position sous stylaire: " & AniRapp
        Dim TLigne5 As String = "Report: " & AniReportStyle & " " & AniHouV
        Txt = TLigne1 & "   " & TLigne2 & "   " & TLigne3 & "         " & TLigne4 & "    " & TLigne5
        g.DrawString(Txt, Fon3, Noir, xPos, yPos + 4 * Hfon2, New StringFormat)


        'Ligne 5 ------------------------------------------------------------
        If flagGreenwich = False Then TLigne1 = "Option: heure solaire locale."
        If flagGreenwich = True Then TLigne1 = "Option: heure solaire de Greenwich."

        Txt = TLigne1 & "     " & AniLPh & " " & AniPremH & "      " & AniLDh & "  " & AniDerH
        g.DrawString(Txt, Fon3, Noir, xPos, yPos + 5 * Hfon2, New StringFormat)

        ' Ligne 6------------------------------------------------------------
        If OmbreCoef = 3 Then
            Txt = " o _Le soleil est sous l'horizon. | _Le soleil est derrière le plan du cadran." & _
                " x _L'ombre est 3 fois plus longue que le style."
        End If
        If OmbreCoef = 4 Then
            Txt = " o _Le soleil est sous l'horizon. | _Le soleil est derrière le plan du cadran." & _
              " x _L'ombre est 4 fois plus longue que le style."
        End If
        If OmbreCoef = 5 Then
            Txt = " o _Le soleil est sous l'horizon. | _Le soleil est derrière le plan du cadran." & _
              " x _L'ombre est 5 fois plus longue que le style."
        End If
        ' For an OmbreCoef other than 3, 4 or 5, Txt still holds the option line from above, and
        ' that text is drawn again here in blue.
        g.DrawString(Txt, Fon3, Bleu, xPos, yPos + 6 * Hfon2, New StringFormat)

        ' ********************************************************************
        ' Entête 'Degrés' / 'Heures' de la grille
        ' *********************************************************************
        If flagOptDegSex = True Then Txt = ""
        If flagOptDegSex = False Then Txt = "Grades"
        g.DrawString(Txt, Fon3, Bleu, xPos + 63, yPos + 8 * Hfon2, New StringFormat)
        Txt = Tx1
        g.DrawString(Txt, Fon3, Bleu, xPos + 132, yPos + 8 * Hfon2, New StringFormat)

        '---------------------------------------------------------------------------

        ' Création des titres dans la grille
        'Entête de + haut
        Txt = "Heure"
        g.DrawString(Txt, Fon2b, Noir, xPos, yPos + 9 * Hfon2, New StringFormat)
        Txt = "A.position"
        g.DrawString(Txt, Fon2b, Noir, xPos + 59, yPos + 9 * Hfon2, New StringFormat)
        Txt = "Report"
        g.DrawString(Txt, Fon2b, Noir, xPos + 132, yPos + 9 * Hfon2, New StringFormat)
        Txt = DateAniPrint
        g.DrawString(Txt, Fon2b, Noir, xPos + 213, yPos + 9 * Hfon2, New StringFormat)
        Txt = "|<-------->| Distance relative au point 'C'."
        g.DrawString(Txt, Fon3, Bleu, xPos + 213, yPos + 10 * Hfon2, New StringFormat)
        '------------------------------------------------------------------------------

        ' *********************************************************************
        '-----à partir de yV1, imprimer les lignes du tableau tant que la page le permet -------
        yV1 = yPos + 10 * Hfon2 : yV2 = yV1
        ' Starts at LigneTab, the first row not yet printed. yV2 is advanced before each row is
        ' drawn, and printing continues while count stays below lines_per_page - 16.
        For y = LigneTab To upAni ' Nombre de lignes du tableau
            If count < lines_per_page - 16 Then

                'déterminer l'espacement à partir de la marge y de l'entête
                '------------------------------------------------------------------------------
                If Len(RTrim(Ani(y).Heure)) > 3 Then

                    ' count counts line heights. A "********" row, or an hour of three characters
                    ' or fewer, advances two line heights.
                    If Ani(y).Heure = "********" Then
                        yV2 += 2 * Hfon2
                        count += 1
                    Else
                        yV2 += Hfon2
                    End If
                Else ' Heure de 3 caractères au plus: une ligne vide insérée
                    yV2 += 2 * Hfon2
                    count += 1
                End If

                '-------------------Impression de chaque colonne --------------------------
                Txt = Ani(y).Heure
                g.DrawString(Txt, Fon3, Noir, xPos, yV2, New StringFormat)
                Txt = Ani(y).APosition
                g.DrawString(Txt, Fon3, Noir, xPos + 64, yV2, New StringFormat)
                Txt = Ani(y).Rpt
                g.DrawString(Txt, Fon3, Noir, xPos + 125, yV2, New StringFormat)
                Txt = Ani(y).TouC
                g.DrawString(Txt, Fon3, Noir, xPos + 171, yV2, New StringFormat)
                Txt = Ani(y).PAni
                g.DrawString(Txt, Fon3, Noir, xPos + 220, yV2, New StringFormat)

                ' ****************************************
                count += 1
            Else
                ' Saves the row that did not fit, so the next PrintPage call starts with it.
                LigneTab = y
                Exit For
            End If
        Next y
        ' A loop that runs to the end leaves y = upAni + 1. An early exit leaves y ≤ upAni, which
        ' asks for another page.
        If y <= upAni Then ' imprime les nouvelles pages si nécessaire
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
            ' Reset so that the next print job starts again at page 1 and row 0.
            NbPages = 0
            LigneTab = 0
        End If

    End Sub

End Class
