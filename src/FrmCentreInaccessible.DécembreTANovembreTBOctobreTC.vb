' Recomputes the legal-time table from the equation-of-time table, and moves one end point of
' three curve point arrays, TA, TB and TC, for December, November and October.
' MiseAjourDuTableauHeuresLégales fills each EqTpHL entry by finding the EqTp row with the same
' EqDate, scanning forward so that each search resumes just after the previous match. The three
' curve methods share one pattern: the hemisphere flags, flagSud with the text of
' frmParamCadran.lblWE, and flagMatin or flagSoir decide whether the last or the first point of
' the array is moved. A move passes the step between two end points to MadamZo, calls
' ProlongerDéclinaisons from the inner point, and then writes the shared NewX and NewY into the
' end point, so those two calls must come before the write.
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies declination, correction, R, V and B from EqTp into each EqTpHL entry whose EqDate
    ''' matches. EqTpHL entries 1 to 6 are looked up only among EqTp rows 356 to 366, and later
    ''' entries only among rows 1 to 356, so each part of EqTpHL must follow EqTp's date order for
    ''' the forward scan to find its rows.
    ''' </summary>
    Private Sub MiseAjourDuTableauHeuresLégales()
        Dim i As Integer
        Dim j As Integer ' Pour une mise à jour rapide de EqTpHL à partir du tableau EqTp
        ' Lowest EqTp index the next search may look at; each match moves it just past the row
        ' found, so one pass walks EqTp about once rather than once per entry.
        Dim jDébut As Integer

        ' Rapport du 9 août 2022 à 12h57

        ' "  le caractère variable de l'équation du temps doit être
        ' enregistré pour une gnomonique précise sous peine que les heures
        ' se "promènent" d'un jour à un autre
        ' il convient donc de recalculer le tableau des heures légales
        ' quand modifications des paramètres : longitude ou fuseau horaires
        ' tous les quarts d'heure il faudrait calculer l'équation du temps
        ' ou encore ajuster les corrections de la ligne des 12h

        ' Utilisation de AddHours()
        ' http://www.tutorialspoint.com/vb.net/vb.net_date_time.htm
        ' nouvelleDate= ancienDate.AddHours(i)
        ' où i est le nombre d'heures à ajouter à la date ancienDate
        ''''
        ' sequentially determines start date (j) in EqTp() from EqTpHL()
        ' and once found copies this index id (j) in EqTpHL dates
        ' thereby keeping a sequential searching
        ' idea proposed October 23 2022 on main CaSolar site

        jDébut = 356
        ' lines i= 1 to 6 already ok considering the correction must be done
        For i = 1 To 6
            ' When no row in the range has the date, the loop ends without a copy, the EqTpHL
            ' entry keeps its old values and jDébut stays put, so the next entry is searched from
            ' the same place.
            For j = jDébut To 366
                If EqTpHL(i).EqDate = EqTp(j).EqDate Then
                    EqTpHL(i).EqDeclinaison = EqTp(j).EqDeclinaison
                    EqTpHL(i).EqCorrection = EqTp(j).EqCorrection
                    EqTpHL(i).R = EqTp(j).R
                    EqTpHL(i).V = EqTp(j).V
                    EqTpHL(i).B = EqTp(j).B
                    ' For example, if EqTpHL(1) matches EqTp(358), jDébut becomes 359 and
                    ' EqTpHL(2) is compared from EqTp(359) on, never with rows 356 to 358.
                    jDébut = j + 1
                    Exit For

                End If

            Next j

        Next i

        ' Restarted at 1 because entries from 7 on are searched in the lower range of EqTp,
        ' whatever row the first part's search stopped at.
        jDébut = 1
        For i = 7 To upEqTpHL


            ' The bound 356 caps this part: a date that only occurs above row 356 is not found
            ' here, and that entry keeps its earlier values.
            For j = jDébut To 356
                If EqTpHL(i).EqDate = EqTp(j).EqDate Then
                    EqTpHL(i).EqDeclinaison = EqTp(j).EqDeclinaison
                    EqTpHL(i).EqCorrection = EqTp(j).EqCorrection


                    EqTpHL(i).R = EqTp(j).R
                    EqTpHL(i).V = EqTp(j).V
                    EqTpHL(i).B = EqTp(j).B

                    jDébut = j + 1
                    Exit For
                End If

            Next j

        Next i
    End Sub

    ''' <summary>
    ''' Moves one end point of the TA curve, whose marker column in AABB is Dec22. Runs with flagSud
    ''' and lblWE "Est", and morning runs, replace the last point; runs with lblWE "Ouest", and
    ''' evening runs, replace the first point. Any failed guard or search leaves through Exit Sub,
    ''' which also skips every later block, including the whole southern branch when it happens in
    ''' the northern one.
    ''' </summary>
    Private Sub DécembreTA()
        '' Courbe TA ; dates en Décembre

        '' Hémisphère Nord

        Dim i As Integer
        ' Set by the marker search and not reset between blocks.
        Dim flagDéc As Boolean
        Dim Xp As Double, Yp As Double, X As Double, Y As Double
        ''''''''

        If FlagHemiNord Then ' Hémisphère Nord

            '''''   flag Sud Est    


            If flagSud And frmParamCadran.lblWE.Text = "Est" Then

                ' Trouver debut Dec
                If upTA <= 1 Then Exit Sub
                ' Solstice (Hiver) :

                For i = 1 To upAABB
                    ' Finds the first row where a run of "  >|x|<  " markers starts in Dec22.
                    ' Example: row 1 holds "    o    ", row 2 other text, rows 3 and 4 the marker;
                    ' at i = 3 row 2 is not a marker and row 3 is, so the run starts at row 3.
                    If AABB(i - 1).Dec22 <> "  >|x|<  " And AABB(i).Dec22 = "  >|x|<  " Then
                        ' In the northern east case, a run whose row two places earlier holds "
                        ' o    " leaves flagDéc False, so the method ends with no change; in the
                        ' example above row 1 holds it, so nothing is moved. Row i - 2 is only
                        ' examined when i is 3 or more.
                        If i - 2 > 0 AndAlso AABB(i - 2).Dec22 = "    o    " Then
                            Exit For
                        Else
                            flagDéc = True
                            Exit For

                        End If
                    End If
                Next i

                ' Returning here also prevents the morning extension below.
                If flagDéc = False Then Exit Sub

                If flagDéc = True Then

                    ' Worked example: with upTA = 10, TA(8) = (100, 50) and TA(9) = (110, 45),
                    ' MadamZo receives (10, -5) and ProlongerDéclinaisons starts from (100, 50).
                    Xp = TA(upTA - 2).X
                    Yp = TA(upTA - 2).Y
                    X = TA(upTA - 1).X
                    Y = TA(upTA - 1).Y
                    MadamZo(X - Xp, Y - Yp)
                    ProlongerDéclinaisons(Xp, Yp)
                    ' Grows TA to upper bound upTA + 1, keeping its points, before the end point
                    ' at upTA - 1 is overwritten.
                    ReDim Preserve TA(upTA + 1)
                    TA(upTA - 1).X = NewX
                    TA(upTA - 1).Y = NewY

                End If

            End If

            ''''''


            ' C'est le matin !!!
            If flagMatin Then
                ' The upTA <= 1 guard keeps upTA - 2 at 0 or more. This block does not look at
                ' flagSud, so when it and the east block both apply, it runs right after the east
                ' block in the same call.
                If upTA <= 1 Then Exit Sub
                Xp = TA(upTA - 2).X
                Yp = TA(upTA - 2).Y
                X = TA(upTA - 1).X
                Y = TA(upTA - 1).Y
                MadamZo(X - Xp, Y - Yp)
                ProlongerDéclinaisons(Xp, Yp)
                ReDim Preserve TA(upTA + 1)
                TA(upTA - 1).X = NewX
                TA(upTA - 1).Y = NewY
            End If

            ''''''''''


            ' flag Sud Ouest    


            If flagSud And frmParamCadran.lblWE.Text = "Ouest" Then

                ' Trouver debut Dec
                If upTA <= 1 Then Exit Sub
                ' Solstice (Hiver) :

                For i = 0 To upAABB - 1
                    ' Finds the row where a marker run ends in Dec22: that row holds the marker
                    ' and the next one does not. Stopping at upAABB - 1 keeps i + 1 in range. With
                    ' markers at rows 4 and 5 and other text at row 6, i = 5.
                    If AABB(i).Dec22 = "  >|x|<  " And AABB(i + 1).Dec22 <> "  >|x|<  " Then
                        flagDéc = True
                        Exit For
                    End If
                Next i

                If flagDéc = False Then Exit Sub

                If flagDéc = True Then

                    ' On this side the step runs from TA(1) to TA(0), and the first point is
                    ' overwritten in place; TA is not resized.
                    Xp = TA(1).X
                    Yp = TA(1).Y
                    X = TA(0).X
                    Y = TA(0).Y
                    MadamZo(X - Xp, Y - Yp)
                    ProlongerDéclinaisons(Xp, Yp)
                    TA(0).X = NewX
                    TA(0).Y = NewY
                End If

            End If

            '''''''''

            ' C'est le Soir ( flag Sud Ouest )

            ' Madame Zo 
            If flagSoir Then
                ' Evening moves the first point as the west block does, and again needs at least
                ' indices 0 and 1.
                If upTA <= 1 Then Exit Sub
                Xp = TA(1).X
                Yp = TA(1).Y
                X = TA(0).X
                Y = TA(0).Y

                MadamZo(X - Xp, Y - Yp)
                ProlongerDéclinaisons(Xp, Yp)
                TA(0).X = NewX
                TA(0).Y = NewY
            End If

        End If


        '' Hémisphère Sud

        If FlagHemiSud Then ' Hémisphère Sud

            '  flags Nord-Est
            If flagSud And frmParamCadran.lblWE.Text = "Est" Then

                ' Trouver debut Dec
                If upTA <= 1 Then Exit Sub
                ' Solstice (Hiver) :

                For i = 1 To upAABB
                    ' Southern east case: the first run start found sets flagDéc, with no test for
                    ' "    o    " two rows earlier.
                    If AABB(i - 1).Dec22 <> "  >|x|<  " And AABB(i).Dec22 = "  >|x|<  " Then
                        flagDéc = True
                        Exit For
                    End If
                Next i

                If flagDéc = False Then Exit Sub

                If flagDéc = True Then


                    Xp = TA(upTA - 2).X
                    Yp = TA(upTA - 2).Y
                    X = TA(upTA - 1).X
                    Y = TA(upTA - 1).Y
                    MadamZo(X - Xp, Y - Yp)
                    ProlongerDéclinaisons(Xp, Yp)
                    ' Same resize and last-point overwrite as the northern east case.
                    ReDim Preserve TA(upTA + 1)
                    TA(upTA - 1).X = NewX
                    TA(upTA - 1).Y = NewY
                End If

            End If


            ' C'est le matin ! (flags nord-est)
            If flagMatin Then

                If upTA <= 1 Then Exit Sub
                Xp = TA(upTA - 2).X
                Yp = TA(upTA - 2).Y
                X = TA(upTA - 1).X
                Y = TA(upTA - 1).Y
                MadamZo(X - Xp, Y - Yp)
                ProlongerDéclinaisons(Xp, Yp)
                ReDim Preserve TA(upTA + 1)
                TA(upTA - 1).X = NewX
                TA(upTA - 1).Y = NewY
            End If

            '  flags Nord-Ouest            
            If flagSud And frmParamCadran.lblWE.Text = "Ouest" Then

                ' Trouver debut Dec
                If upTA <= 1 Then Exit Sub
                ' Solstice (Hiver) :

                For i = 0 To upAABB - 1
                    ' Same end-of-run search as the northern west case.
                    If AABB(i).Dec22 = "  >|x|<  " And AABB(i + 1).Dec22 <> "  >|x|<  " Then
                        flagDéc = True
                        Exit For
                    End If
                Next i

                If flagDéc = False Then Exit Sub

                If flagDéc = True Then
                    Xp = TA(1).X
                    Yp = TA(1).Y
                    X = TA(0).X
                    Y = TA(0).Y
                    MadamZo(X - Xp, Y - Yp)
                    ProlongerDéclinaisons(Xp, Yp)

                    TA(0).X = NewX
                    TA(0).Y = NewY
                End If

            End If
            '''''''''''''

            ' C'est le Soir ! (flag nord-ouest)
            If flagSoir Then

                If upTA <= 1 Then Exit Sub
                Xp = TA(1).X
                Yp = TA(1).Y
                X = TA(0).X
                Y = TA(0).Y

                MadamZo(X - Xp, Y - Yp)
                ProlongerDéclinaisons(Xp, Yp)
                TA(0).X = NewX
                TA(0).Y = NewY
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same end-point move as DécembreTA, applied to TB with upper bound upTB and the Jan21Nov
    ''' column of AABB.
    ''' </summary>
    Private Sub NovembreTB()
        ' Novembre / Janvier 
        ' Courbe TB 
        ' Tracé de la courbe (11,12,13,14,15,16,17,18,19,20,21) Novembre / Janvier !

        ' Hémisphère Nord 

        Dim i As Integer
        Dim flagNov As Boolean
        Dim Xp As Double, Yp As Double, X As Double, Y As Double
        '''''''''''

        If FlagHemiNord Then ' Hémisphère Nord

            ' flags Sud-Est
            If flagSud And frmParamCadran.lblWE.Text = "Est" Then

                ' Trouver debut Nov
                If upTB <= 1 Then Exit Sub
                ' Solstice (Hiver) :

                For i = 1 To upAABB
                    ' Start of the first marker run in Jan21Nov; a "    o    " two rows before it,
                    ' checked only when i is 3 or more, cancels the change.
                    If AABB(i - 1).Jan21Nov <> "  >|x|<  " And AABB(i).Jan21Nov = "  >|x|<  " Then
                        If i - 2 > 0 AndAlso AABB(i - 2).Jan21Nov = "    o    " Then
                            Exit For
                        Else
                            flagNov = True
                            Exit For

                        End If
                    End If
                Next i

                ' Returning here also skips the morning, west, evening and southern blocks.
                If flagNov = False Then Exit Sub

                If flagNov = True Then

                    Xp = TB(upTB - 2).X
                    Yp = TB(upTB - 2).Y
                    X = TB(upTB - 1).X
                    Y = TB(upTB - 1).Y

                    MadamZo(X - Xp, Y - Yp)
                    ProlongerDéclinaisons(Xp, Yp)
                    ' Enlarges TB while keeping its points; the new point then overwrites TB(upTB
                    ' - 1).
                    ReDim Preserve TB(upTB + 1)
                    TB(upTB - 1).X = NewX
                    TB(upTB - 1).Y = NewY
                End If

            End If

            ' C'est le matin ! ( flag Sud Est )
            If flagMatin Then
                ' Requires upTB of at least 2 so that TB(upTB - 2) exists.
                If upTB <= 1 Then Exit Sub
                Xp = TB(upTB - 2).X
                Yp = TB(upTB - 2).Y
                X = TB(upTB - 1).X
                Y = TB(upTB - 1).Y
                MadamZo(X - Xp, Y - Yp)
                ProlongerDéclinaisons(Xp, Yp)
                ReDim Preserve TB(upTB + 1)
                TB(upTB - 1).X = NewX
                TB(upTB - 1).Y = NewY
            End If

            ' flag Sud Ouest            
            If flagSud And frmParamCadran.lblWE.Text = "Ouest" Then

                ' Trouver debut Nov
                If upTB <= 1 Then Exit Sub
                ' Solstice (Hiver) :

                For i = 0 To upAABB - 1
                    ' End of the first marker run in Jan21Nov; i stops at upAABB - 1 so that i + 1
                    ' stays in range.
                    If AABB(i).Jan21Nov = "  >|x|<  " And AABB(i + 1).Jan21Nov <> "  >|x|<  " Then
                        flagNov = True
                        Exit For
                    End If
                Next i

                If flagNov = False Then Exit Sub

                If flagNov = True Then
                    ' TB(0) is moved along the step from TB(1) to TB(0); TB keeps its size.
                    Xp = TB(1).X
                    Yp = TB(1).Y
                    X = TB(0).X
                    Y = TB(0).Y
                    MadamZo(X - Xp, Y - Yp)
                    ProlongerDéclinaisons(Xp, Yp)


                    TB(0).X = NewX
                    TB(0).Y = NewY
                End If

            End If

            ' C'est le Soir ! (Flag Sud-Ouest)
            If flagSoir Then
                If upTB <= 1 Then Exit Sub
                Xp = TB(1).X
                Yp = TB(1).Y
                X = TB(0).X
                Y = TB(0).Y

                MadamZo(X - Xp, Y - Yp)
                ProlongerDéclinaisons(Xp, Yp)
                TB(0).X = NewX
                TB(0).Y = NewY
            End If

        End If


        '' Hémisphère Sud 

        If FlagHemiSud Then ' Hémisphère Sud

            ' flag Sud Est            
            If flagSud And frmParamCadran.lblWE.Text = "Est" Then

                ' Trouver debut Nov
                If upTB <= 1 Then Exit Sub
                ' Solstice (Hiver) :
                For i = 1 To upAABB
                    ' Southern east case accepts the first run start without the "    o    " test.
                    If AABB(i - 1).Jan21Nov <> "  >|x|<  " And AABB(i).Jan21Nov = "  >|x|<  " Then

                        flagNov = True
                        Exit For

                    End If
                Next i


                If flagNov = False Then Exit Sub

                If flagNov = True Then


                    Xp = TB(upTB - 2).X
                    Yp = TB(upTB - 2).Y
                    X = TB(upTB - 1).X
                    Y = TB(upTB - 1).Y
                    MadamZo(X - Xp, Y - Yp)
                    ProlongerDéclinaisons(Xp, Yp)
                    ReDim Preserve TB(upTB + 1)
                    TB(upTB - 1).X = NewX
                    TB(upTB - 1).Y = NewY
                End If

            End If


            ' C'est le matin ! ( flag Sud Est )
            If flagMatin Then

                If upTB <= 1 Then Exit Sub
                Xp = TB(upTB - 2).X
                Yp = TB(upTB - 2).Y
                X = TB(upTB - 1).X
                Y = TB(upTB - 1).Y
                MadamZo(X - Xp, Y - Yp)
                ProlongerDéclinaisons(Xp, Yp)
                ReDim Preserve TB(upTB + 1)
                TB(upTB - 1).X = NewX
                TB(upTB - 1).Y = NewY
            End If

            ' flag Sud Ouest            
            If flagSud And frmParamCadran.lblWE.Text = "Ouest" Then

                ' Trouver debut Nov
                If upTB <= 1 Then Exit Sub
                ' Solstice (Hiver) :

                For i = 0 To upAABB - 1
                    ' Same end-of-run search as the northern west case.
                    If AABB(i).Jan21Nov = "  >|x|<  " And AABB(i + 1).Jan21Nov <> "  >|x|<  " Then
                        flagNov = True
                        Exit For
                    End If
                Next i

                If flagNov = False Then Exit Sub

                If flagNov = True Then
                    Xp = TB(1).X
                    Yp = TB(1).Y
                    X = TB(0).X
                    Y = TB(0).Y

                    MadamZo(X - Xp, Y - Yp)
                    ProlongerDéclinaisons(Xp, Yp)
                    TB(0).X = NewX
                    TB(0).Y = NewY
                End If

            End If

            ' C'est le Soir ! ( flag Sud Ouest )
            If flagSoir Then
                ' Evening moves the first point from TB(1), without looking at flagSud.
                If upTB <= 1 Then Exit Sub
                Xp = TB(1).X
                Yp = TB(1).Y
                X = TB(0).X
                Y = TB(0).Y
                MadamZo(X - Xp, Y - Yp)
                ProlongerDéclinaisons(Xp, Yp)
                TB(0).X = NewX
                TB(0).Y = NewY
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same pattern for TC, bounded by upTC, using the Fev21Oct column of AABB.
    ''' </summary>
    Private Sub OctobreTC()
        ' Courbe TC , dates en Octobre 
        ' phénomène en apparence symétrique de Mars,
        ' il faudra ajuster les corrections en conséquence
        ' Hémisphère Nord 

        Dim i As Integer
        Dim flagOct As Boolean
        Dim Xp As Double, Yp As Double, X As Double, Y As Double
        ''''''''''''''''''''''''

        If FlagHemiNord Then ' Hémisphère Nord

            ' flag Sud Est            
            If flagSud And frmParamCadran.lblWE.Text = "Est" Then

                ' Trouver début Oct
                If upTC <= 1 Then Exit Sub
                ' Solstice (Hiver) :

                For i = 1 To upAABB
                    ' Start of the first marker run in Fev21Oct; a "    o    " two rows back,
                    ' examined only from i = 3, stops the method.
                    If AABB(i - 1).Fev21Oct <> "  >|x|<  " And AABB(i).Fev21Oct = "  >|x|<  " Then
                        If i - 2 > 0 AndAlso AABB(i - 2).Fev21Oct = "    o    " Then
                            Exit For
                        Else
                            flagOct = True
                            Exit For

                        End If
                    End If
                Next i

                If flagOct = False Then Exit Sub

                If flagOct = True Then


                    Xp = TC(upTC - 2).X
                    Yp = TC(upTC - 2).Y
                    X = TC(upTC - 1).X
                    Y = TC(upTC - 1).Y
                    MadamZo(X - Xp, Y - Yp)
                    ProlongerDéclinaisons(Xp, Yp)
                    ' Example: with upTC = 5, the step is TC(4) minus TC(3), ProlongerDéclinaisons
                    ' starts from TC(3), and the resize asks for upper bound 6.
                    ReDim Preserve TC(upTC + 1)
                    TC(upTC - 1).X = NewX
                    TC(upTC - 1).Y = NewY
                End If

            End If

            ' C'est le matin ! ( Flag Sud Est )
            If flagMatin Then
                If upTC <= 1 Then Exit Sub
                Xp = TC(upTC - 2).X
                Yp = TC(upTC - 2).Y
                X = TC(upTC - 1).X
                Y = TC(upTC - 1).Y
                MadamZo(X - Xp, Y - Yp)
                ProlongerDéclinaisons(Xp, Yp)
                ReDim Preserve TC(upTC + 1)
                TC(upTC - 1).X = NewX
                TC(upTC - 1).Y = NewY
            End If


            ' flag Sud Ouest            
            If flagSud And frmParamCadran.lblWE.Text = "Ouest" Then

                ' Trouver début Oct
                If upTC <= 1 Then Exit Sub
                ' Solstice (Hiver) :

                For i = 0 To upAABB - 1
                    ' End-of-run search; with markers at rows 0 and 1 and other text at row 2, i =
                    ' 1.
                    If AABB(i).Fev21Oct = "  >|x|<  " And AABB(i + 1).Fev21Oct <> "  >|x|<  " Then
                        flagOct = True
                        Exit For
                    End If
                Next i

                If flagOct = False Then Exit Sub

                If flagOct = True Then
                    ' The first point TC(0) is replaced, with the step taken from TC(1) to TC(0).
                    Xp = TC(1).X
                    Yp = TC(1).Y
                    X = TC(0).X
                    Y = TC(0).Y
                    MadamZo(X - Xp, Y - Yp)
                    ProlongerDéclinaisons(Xp, Yp)

                    TC(0).X = NewX
                    TC(0).Y = NewY
                End If

            End If

            ' C'est le soir ! ( flag Sud Ouest )
            If flagSoir Then
                If upTC <= 1 Then Exit Sub
                Xp = TC(1).X
                Yp = TC(1).Y
                X = TC(0).X
                Y = TC(0).Y
                MadamZo(X - Xp, Y - Yp)
                ProlongerDéclinaisons(Xp, Yp)
                TC(0).X = NewX
                TC(0).Y = NewY
            End If

        End If


        ' Hémisphère Sud 

        If FlagHemiSud Then ' Hémisphère Sud

            ' flag Sud Est 
            If flagSud And frmParamCadran.lblWE.Text = "Est" Then

                ' Trouver début Oct
                If upTC <= 1 Then Exit Sub
                ' Solstice (Hiver) :

                For i = 1 To upAABB
                    ' Southern east case: no "    o    " test, so any run start found allows the
                    ' change.
                    If AABB(i - 1).Fev21Oct <> "  >|x|<  " And AABB(i).Fev21Oct = "  >|x|<  " Then
                        flagOct = True
                        Exit For
                    End If
                Next i

                If flagOct = False Then Exit Sub

                If flagOct = True Then


                    Xp = TC(upTC - 2).X
                    Yp = TC(upTC - 2).Y
                    X = TC(upTC - 1).X
                    Y = TC(upTC - 1).Y
                    MadamZo(X - Xp, Y - Yp)
                    ProlongerDéclinaisons(Xp, Yp)
                    ReDim Preserve TC(upTC + 1)
                    TC(upTC - 1).X = NewX
                    TC(upTC - 1).Y = NewY
                End If

            End If
            ' C'est le matin (Flag Sud Est)
            If flagMatin Then
                ' Morning in the south also replaces the last point of TC and grows the array.
                If upTC <= 1 Then Exit Sub
                Xp = TC(upTC - 2).X
                Yp = TC(upTC - 2).Y
                X = TC(upTC - 1).X
                Y = TC(upTC - 1).Y
                MadamZo(X - Xp, Y - Yp)
                ProlongerDéclinaisons(Xp, Yp)
                ReDim Preserve TC(upTC + 1)
                TC(upTC - 1).X = NewX
                TC(upTC - 1).Y = NewY

            End If


            ' flag Sud Ouest            
            If flagSud And frmParamCadran.lblWE.Text = "Ouest" Then

                ' Trouver début Oct
                If upTC <= 1 Then Exit Sub
                ' Solstice (Hiver) :

                For i = 0 To upAABB - 1
                    ' Same end-of-run search as the northern west case.
                    If AABB(i).Fev21Oct = "  >|x|<  " And AABB(i + 1).Fev21Oct <> "  >|x|<  " Then
                        flagOct = True
                        Exit For
                    End If
                Next i

                If flagOct = False Then Exit Sub

                If flagOct = True Then
                    Xp = TC(1).X
                    Yp = TC(1).Y
                    X = TC(0).X
                    Y = TC(0).Y
                    MadamZo(X - Xp, Y - Yp)
                    ProlongerDéclinaisons(Xp, Yp)
                    TC(0).X = NewX
                    TC(0).Y = NewY
                End If

            End If

            ' C'est le soir ! ( Flag Sud Ouest )
            If flagSoir Then

                ' Evening replaces TC(0) and needs upTC of at least 2.
                If upTC <= 1 Then Exit Sub
                Xp = TC(1).X
                Yp = TC(1).Y
                X = TC(0).X
                Y = TC(0).Y
                MadamZo(X - Xp, Y - Yp)
                ProlongerDéclinaisons(Xp, Yp)
                TC(0).X = NewX
                TC(0).Y = NewY
            End If

        End If


    End Sub

End Class
