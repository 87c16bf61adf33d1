' Computes the thirteen temporary-hour lines (Grav 0 to 12) around the centre XcentreINAC,
' YcentreINAC and stores them in the shared HTempo array, with one method for each of three
' variants. Each method sweeps talpha over 189 samples. For each hour it turns every sample into
' an angle Latste, a shadow bearing Gisement and a signed length LGs, then into frame coordinates
' clipped against LargeurCadre and the Bord margins. Up to 58 degrees each hour keeps only a start
' and an end point; above 58 every sample is kept as a polyline. The methods read and overwrite
' shared fields such as CosAnho, TanAtab, Atab, Origine and Gisement.
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

#Region "Les Temporaires durees 12H"
    ''' <summary>
    ''' First variant. Origine is chosen from the sign of Atab and from whether Latste is past
    ''' JP_Pi, DELTA subtracts talpha, and a point is plotted at XcentreINAC minus LGs times
    ''' sin(Gisement).
    ''' </summary>
    Private Sub SUDestHeuresTEMPORAIRESest()
        Dim Grav, i As Integer         'pour le k
        Dim Lat, Tanlat As Double
        Dim LGs As Double
        Dim talpha As Double         'pour le tan(alpha)
        Dim Atas, SigmaDEST As Double
        Dim Jo, Grsst, Latste, Gnon As Double
        Dim dif, DecT, DELTA As Double
        Dim beta, sA, sB, sC As Double
        Dim Fg As Boolean
        '*lat, dec
        Lat = RécupLat
        ' RécupLat goes straight into Math.Tan, so it must be in radians, while the branch test
        ' below compares ValLATITUDE with 58.
        Tanlat = Math.Tan(Lat)
        ' The sweep starts at -Epsilon*JP_GR, and each step i adds 0.25*JP_DDR, so i = 188 lies
        ' 47*JP_DDR past the start.
        DecT = -Epsilon * JP_GR
        ' Grsst is later scaled by JP_DDR and compared with Gisement to decide whether dif is
        ' replaced by its supplement.
        Grsst = 360 - RécupPosStyle                         'azimut du nord geologique
        '*Latitudes inferieures à 58°
        If ValLATITUDE <= 58 Then
            ' ReDim without Preserve discards earlier HTempo content. Column 0 holds an hour's
            ' first accepted point in x1,y1, and column 1 holds its last accepted point in x2,y2
            ' together with the node Nx,Ny.
            ReDim HTempo(13, 2)
            For Grav = 0 To 12
                ' Fg stays false until this hour has an accepted start point, and it is reset for
                ' each hour.
                Fg = False
                For i = 0 To 188                                     'de 0 à 188? les 12 heures duree tous
                    talpha = DecT + (JP_DDR * 0.25 * i)            'angle horaire (hA temporaire)
                    ' The last sample is set exactly to Epsilon*JP_GR, so the sweep ends on that
                    ' bound whatever the summed steps give.
                    If i = 188 Then talpha = Epsilon * JP_GR
                    '*calcul des levers et couchers
                    CosAnho = Tanlat * Math.Tan(talpha)                'Math.cos_anho
                    ' If tan(lat)*tan(talpha) falls outside -1..1, Math.Acos returns NaN and that
                    ' sample's results become NaN. Jo is 360 minus Atas, so the two values are
                    ' symmetric about 180.
                    Atas = Math.Acos(CosAnho) * JP_RDD

                    Jo = 360 - Math.Acos(CosAnho) * JP_RDD

                    ' SigmaDEST divides the gap between Atas and Jo into 12 equal parts, so Latste
                    ' runs from Atas at Grav 0 to Jo at Grav 12. Example: Atas = 100 gives Jo =
                    ' 260 and SigmaDEST = 160/12 ≈ 13.33. Grav 6 then gives 100 + 80 = 180 before
                    ' the JP_DDR scaling, and Grav 6 gives 180 for any Atas.
                    SigmaDEST = Math.Abs(Jo - Atas) / 12
                    Latste = Atas * JP_DDR + (SigmaDEST * Grav * JP_DDR)

                    ' Once Latste passes LGmaxRad, the rest of this hour's sweep is skipped, and
                    ' any start and end points already stored are kept.
                    If Latste > LGmaxRad Then
                        Exit For
                    End If

                    '*calcul du gisement de l'ombre portee
                    CotAnHo = 1 / Math.Tan(Latste)
                    ' Reads CosLat, CosDec, SinDec and SinLat, which must already hold values.
                    ' When Latste is near a multiple of pi, Math.Tan is near zero and CotAnHo
                    ' becomes very large.
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)
                    ' Math.Atan only returns values between -pi/2 and pi/2, so Origine adds the
                    ' missing half-turn. It is 0 for non-negative Atab, JP_Pi for negative Atab,
                    ' and also JP_Pi when Latste is past JP_Pi with positive Atab. Gisement is
                    ' then the full bearing.
                    If Atab >= 0 Then Origine = 0
                    If Atab < 0 Then Origine = JP_Pi
                    If Latste > JP_Pi And Atab > 0 Then Origine = JP_Pi
                    Gisement = Origine + Atab
                    ' Atab is folded for the beta step below. A negative value gains JP_Pi, so
                    ' -0.5 becomes about 2.64. Past JP_Pi, a value between 0 and JP_90 also gains
                    ' JP_Pi.
                    If Atab < 0 Then Atab = Atab + JP_Pi
                    If Latste > JP_Pi And Atab > 0 And Atab < JP_90 Then Atab = Atab + JP_Pi
                    '*calcul des coordonnees d'un point A du point H (Equinoxes et Solstices)
                    beta = AtSst - Atab
                    sA = SousStyleinac * Math.Sin(beta)
                    sB = SousStyleinac * Math.Cos(beta)
                    sC = Math.Sqrt(Math.Pow(Math.Abs(sA), 2) + Math.Pow(StyleDroitinac, 2))
                    ' dif lies between 0 and pi/2, and a zero sB gives pi/2. When Gisement is a
                    ' quarter turn or more from Grsst, dif is replaced by its supplement.
                    dif = Math.Abs(Math.Atan(sC / sB))
                    If Math.Abs(Grsst * JP_DDR - Gisement) >= JP_90 Then
                        dif = JP_Pi - dif
                    End If
                    ' LGs is the signed distance from the centre along Gisement. Example: sC = 10,
                    ' sB = 5 and DELTA = pi/4 give LGs = 10*1 + 5 = 15.
                    DELTA = dif - talpha
                    LGs = sC * Math.Tan(DELTA) + sB
                    Gnon = XcentreINAC + LGs * Math.Sin(Atab)

                    ' With no start held, the sample is written to column 0 and Fg is set. Any
                    ' failing test below clears it again, so the next sample is tried as the
                    ' start.
                    If Fg = False Then
                        HTempo(Grav, 0).NH = Grav
                        HTempo(Grav, 0).x1 = XcentreINAC - (LGs * Math.Sin(Gisement))
                        HTempo(Grav, 0).y1 = (LGs * Math.Cos(Gisement)) + YcentreINAC
                        If Fg = False Then Fg = True
                        ' Horizontal clip: an x at or left of -BordGauche, or at or right of
                        ' LargeurCadre + BordDroitCadre, rejects the start. The comparison is done
                        ' in single precision.
                        If CSng(XcentreINAC - (LGs * Math.Sin(Gisement))) <= 0 - BordGauche Or CSng(XcentreINAC - (LGs * Math.Sin(Gisement))) >= LargeurCadre + BordDroitCadre Then
                            HTempo(Grav, 0).NH = Nothing
                            HTempo(Grav, 0).x1 = 0
                            HTempo(Grav, 0).y1 = 0
                            Fg = False
                        End If
                        ' Vertical clip: a y below -BordBas rejects the start.
                        If CSng((LGs * Math.Cos(Gisement)) + YcentreINAC) < 0 - BordBas Then
                            HTempo(Grav, 0).NH = Nothing
                            HTempo(Grav, 0).x1 = 0
                            HTempo(Grav, 0).y1 = 0
                            Fg = False
                        End If
                        ' A negative LGs + sB clears both columns, including an end point left by
                        ' earlier samples of this hour.
                        If LGs + sB < 0 Then
                            HTempo(Grav, 0).NH = Nothing
                            HTempo(Grav, 0).x1 = 0
                            HTempo(Grav, 0).y1 = 0
                            HTempo(Grav, 1).NH = Nothing
                            HTempo(Grav, 1).x1 = 0
                            HTempo(Grav, 1).y1 = 0
                            Fg = False
                        End If
                    End If

                    ' This block also runs in the same iteration that accepted the start, so
                    ' column 1 first copies column 0. Each later accepted sample then overwrites
                    ' column 1.
                    If Fg = True Then
                        ' A negative LGs or an x outside the frame ends this hour, and column 1
                        ' keeps the last accepted sample.
                        If LGs < 0 Then
                            Exit For              'car il n y a pas d'ombre portee le style est au bord
                        End If

                        If CSng(XcentreINAC - (LGs * Math.Sin(Gisement))) <= 0 - BordGauche Or CSng(XcentreINAC - (LGs * Math.Sin(Gisement))) >= LargeurCadre + BordDroitCadre Then
                            Exit For              'car il n y a pas d'ombre portee le style est au bord
                        End If

                        HTempo(Grav, 1).NH = Grav
                        'calcul du gisement de l'ombre portee
                        HTempo(Grav, 1).x2 = XcentreINAC - (LGs * Math.Sin(Gisement))
                        HTempo(Grav, 1).y2 = (LGs * Math.Cos(Gisement)) + YcentreINAC
                        '*noeud
                        HTempo(Grav, 1).Nx = HTempo(Grav, 1).x2
                        HTempo(Grav, 1).Ny = HTempo(Grav, 1).y2
                    End If
                Next
            Next

            ' If only the start sample was accepted, column 1 equals column 0, and such
            ' single-point lines are cleared. An hour with no accepted sample is all zeros,
            ' matches this test, and stays zero. Assigning Nothing gives NH its type's default
            ' value.
            For Grav = 0 To 12               'elimination des doublets
                If HTempo(Grav, 0).x1 = HTempo(Grav, 1).x2 And HTempo(Grav, 0).y1 = HTempo(Grav, 1).y2 Then
                    HTempo(Grav, 0).NH = Nothing
                    HTempo(Grav, 0).x1 = 0
                    HTempo(Grav, 0).y1 = 0
                    HTempo(Grav, 1).NH = Nothing
                    HTempo(Grav, 1).x2 = 0
                    HTempo(Grav, 1).y2 = 0
                End If
            Next
        End If
        '*Latitudes superieures à 58°
        If ValLATITUDE > 58 Then
            ' Every sample i of hour Grav is stored in column i as x1,y1, forming a polyline.
            ' Column 188 also carries NH and the node Nx,Ny.
            ReDim HTempo(13, 189)
            '**longitudinale
            For Grav = 0 To 12
                For i = 0 To 188
                    talpha = DecT + (JP_DDR * 0.25 * i)            'angle horaire (hA temporaire)
                    If i = 188 Then talpha = Epsilon * JP_GR
                    '*calcul des levers et couchers
                    CosAnho = Tanlat * Math.Tan(talpha)                'Math.cos_anho
                    Atas = Math.Acos(CosAnho) * JP_RDD

                    Jo = 360 - Math.Acos(CosAnho) * JP_RDD

                    SigmaDEST = Math.Abs(Jo - Atas) / 12
                    ' Same computation as the branch above, but with no LGmaxRad limit and no
                    ' early exit, so all 189 samples are written.
                    Latste = Atas * JP_DDR + (SigmaDEST * Grav * JP_DDR)

                    '*calcul du gisement de l'ombre portee
                    CotAnHo = 1 / Math.Tan(Latste)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)
                    If Atab >= 0 Then Origine = 0
                    If Atab < 0 Then Origine = JP_Pi
                    If Latste > JP_Pi And Atab > 0 Then Origine = JP_Pi
                    Gisement = Origine + Atab
                    If Atab < 0 Then Atab = Atab + JP_Pi
                    If Latste > JP_Pi And Atab > 0 And Atab < JP_90 Then Atab = Atab + JP_Pi
                    '*calcul des coordonnees d'un point A du point H (Equinoxes et Solstices)
                    beta = AtSst - Atab
                    sA = SousStyleinac * Math.Sin(beta)
                    sB = SousStyleinac * Math.Cos(beta)
                    sC = Math.Sqrt(Math.Pow(Math.Abs(sA), 2) + Math.Pow(StyleDroitinac, 2))
                    dif = Math.Abs(Math.Atan(sC / sB))
                    If Math.Abs(Grsst * JP_DDR - Gisement) >= JP_90 Then
                        dif = JP_Pi - dif
                    End If
                    DELTA = dif - talpha
                    LGs = sC * Math.Tan(DELTA) + sB

                    Gnon = XcentreINAC + LGs * Math.Sin(Atab)

                    ' The node is overwritten on every sample, so it ends on the i = 188 sample.
                    ' It is set before the clipping tests below and is not cleared by them.
                    HTempo(Grav, 188).NH = Grav
                    HTempo(Grav, 188).Nx = (XcentreINAC - (LGs * Math.Sin(Gisement)))
                    HTempo(Grav, 188).Ny = (LGs * Math.Cos(Gisement)) + YcentreINAC

                    HTempo(Grav, i).x1 = XcentreINAC - (LGs * Math.Sin(Gisement))
                    HTempo(Grav, i).y1 = (LGs * Math.Cos(Gisement)) + YcentreINAC

                    ' A rejected sample is set to 0,0 in place rather than removed, so the
                    ' polyline keeps 189 entries with zeros at the gaps.
                    If CSng((LGs * Math.Cos(Gisement)) + YcentreINAC) < 0 - BordBas Then
                        HTempo(Grav, i).x1 = 0
                        HTempo(Grav, i).y1 = 0
                    End If
                    If LGs + sB < 0 Then
                        HTempo(Grav, i).x1 = 0
                        HTempo(Grav, i).y1 = 0
                    End If

                    If (xCST - CSng(LGs * Math.Sin(Gisement))) <= 0 - BordGauche Or CSng(XcentreINAC - (LGs * Math.Sin(Gisement))) >= LargeurCadre + BordDroitCadre Then
                        HTempo(Grav, i).x1 = 0
                        HTempo(Grav, i).y1 = 0
                    End If
                Next
            Next
        End If
    End Sub
#End Region
#Region "Les Temporaires durees 12H"
    ''' <summary>
    ''' Second variant. TanAtab has a negated denominator and DELTA adds talpha. Points are plotted
    ''' at XcentreINAC plus LGs times sin(Gisement). Latste must stay between LGminRad and LGmaxRad,
    ''' and LGs must reach LimiteHorizon.
    ''' </summary>
    Private Sub SUDouestHeuresTEMPORAIRES()
        Dim Grav, i As Integer         'pour le k
        Dim Lat, Tanlat As Double
        Dim LGs As Double
        Dim talpha As Double         'pour le tan(alpha)
        Dim Atas, SigmaDEST As Double
        Dim Jo, Latste, Gnon As Double
        Dim dif, DecT, DELTA As Double
        Dim beta, sA, sB, sC As Double
        Dim gn As Single
        Dim Fg As Boolean
        '*lat, dec
        Lat = RécupLat
        Tanlat = Math.Tan(Lat)
        ' Same starting value and quarter-step sweep as the first variant.
        DecT = -Epsilon * JP_GR
        '*Latitudes inferieures à 58°
        If ValLATITUDE <= 58 Then
            '*Decimale
            ReDim HTempo(13, 2)
            For Grav = 0 To 12
                Fg = False
                For i = 0 To 188              'de 0 à 188? les 12 heures duree tous
                    talpha = DecT + (JP_DDR * 0.25 * i)            'angle horaire (hA temporaire)
                    If i = 188 Then talpha = Epsilon * JP_GR
                    '*calcul des levers et couchers
                    CosAnho = Tanlat * Math.Tan(talpha)                'Math.cos_anho
                    Atas = Math.Acos(CosAnho) * JP_RDD

                    Jo = 360 - Math.Acos(CosAnho) * JP_RDD

                    SigmaDEST = Math.Abs(Jo - Atas) / 12
                    Latste = Atas * JP_DDR + (SigmaDEST * Grav * JP_DDR)

                    ' A sample whose Latste is below LGminRad ends this hour's sweep, even if no
                    ' start has been found yet.
                    If Latste < LGminRad Then
                        Exit For
                    End If

                    '*calcul du gisement de l'ombre portee
                    CotAnHo = 1 / Math.Tan(Latste)
                    ' Both denominator terms are negated compared with the other variants, which
                    ' flips the sign of TanAtab and Atab.
                    TanAtab = CosLat / (-CosDec * CotAnHo + -SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)
                    ' Origine is not assigned in this method, so Gisement uses whatever value the
                    ' field already holds. Atab is converted by JP_RDD before the difference, and
                    ' the result is scaled back by JP_DDR.
                    Gisement = (Origine - (Atab * JP_RDD)) * JP_DDR
                    ' The limit is the absolute value of DeltaHorizon over cos(Atab), less
                    ' BordBas. A cos(Atab) near zero makes the limit very large and rejects the
                    ' sample.
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab)) - BordBas
                    '*calcul des coordonnees d'un point A du point H (Equinoxes et Solstices)
                    beta = AtSst - Atab
                    sA = SousStyleinac * Math.Sin(beta)
                    sB = SousStyleinac * Math.Cos(beta)
                    sC = Math.Sqrt(Math.Pow(Math.Abs(sA), 2) + Math.Pow(StyleDroitinac, 2))              'LST Longueur Style Theoriquede la cloche heures temporaire
                    dif = Math.Abs(Math.Atan(sC / sB))
                    If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= JP_90 Then
                        dif = JP_Pi - dif
                    End If
                    DELTA = dif + talpha
                    LGs = sC * Math.Tan(DELTA) + sB
                    ' Gnon, used for the horizontal tests, is based on Atab, while the stored x is
                    ' based on Gisement. gn is the absolute vertical offset from YcentreINAC and
                    ' is rejected when it exceeds YcentreINAC.
                    Gnon = XcentreINAC + LGs * Math.Sin(Atab)
                    gn = Math.Abs(CSng(LGs * Math.Cos(Gisement)))

                    ' The ElseIf chain stops at the first failing test. A sample becomes the start
                    ' only when all four tests pass, and only then is Fg set.
                    If Fg = False Then
                        '**modif a 35.7
                        If LGs < LimiteHorizon Then
                            HTempo(Grav, 0).NH = Nothing
                            HTempo(Grav, 0).x1 = 0
                            HTempo(Grav, 0).y1 = 0
                        ElseIf Gnon <= 0 - BordGauche Or Gnon >= LargeurCadre + BordDroitCadre Then
                            HTempo(Grav, 0).NH = Nothing
                            HTempo(Grav, 0).x1 = 0
                            HTempo(Grav, 0).y1 = 0
                        ElseIf gn > CSng(YcentreINAC) Then
                            HTempo(Grav, 0).NH = Nothing
                            HTempo(Grav, 0).x1 = 0
                            HTempo(Grav, 0).y1 = 0
                        ElseIf LGs + sB < 0 Then
                            HTempo(Grav, 0).NH = Nothing
                            HTempo(Grav, 0).x1 = 0
                            HTempo(Grav, 0).y1 = 0
                        Else
                            HTempo(Grav, 0).NH = Grav
                            HTempo(Grav, 0).x1 = (LGs * Math.Sin(Gisement)) + XcentreINAC
                            HTempo(Grav, 0).y1 = (LGs * Math.Cos(Gisement)) + YcentreINAC
                            If Fg = False Then Fg = True
                        End If
                    End If

                    If Fg = True Then
                        '**modif a 35.7
                        If Latste > LGmaxRad Then
                            Exit For
                        ElseIf LGs < LimiteHorizon Then
                            Exit For
                        ElseIf Gnon <= 0 - BordGauche Or Gnon >= LargeurCadre + BordDroitCadre Then
                            Exit For
                        ElseIf gn > CSng(YcentreINAC) Then
                            Exit For
                        ElseIf LGs < 0 Then
                            Exit For
                        Else
                            HTempo(Grav, 1).NH = Grav
                            'calcul du gisement de l'ombre portee
                            HTempo(Grav, 1).x2 = (LGs * Math.Sin(Gisement)) + XcentreINAC
                            HTempo(Grav, 1).y2 = (LGs * Math.Cos(Gisement)) + YcentreINAC
                            '*noeud
                            HTempo(Grav, 1).Nx = HTempo(Grav, 1).x2
                            HTempo(Grav, 1).Ny = HTempo(Grav, 1).y2
                        End If
                    End If
                Next
            Next
            ' Clears hours whose start and end are the same point, as in the first variant.
            For Grav = 0 To 12               'elimination des doublets
                If HTempo(Grav, 0).x1 = HTempo(Grav, 1).x2 And HTempo(Grav, 0).y1 = HTempo(Grav, 1).y2 Then
                    HTempo(Grav, 0).NH = Nothing
                    HTempo(Grav, 0).x1 = 0
                    HTempo(Grav, 0).y1 = 0
                    HTempo(Grav, 1).NH = Nothing
                    HTempo(Grav, 1).x2 = 0
                    HTempo(Grav, 1).y2 = 0
                End If
            Next
        End If
        '*Latitudes superieures à 58°
        If ValLATITUDE > 58 Then
            '*Longitudinale
            ReDim HTempo(13, 189)
            ' Each sample is written to column i and then zeroed by any of the four tests that
            ' fails. The node in column 188 is set before those tests.
            For Grav = 0 To 12
                Fg = False
                For i = 0 To 188
                    talpha = DecT + (JP_DDR * 0.25 * i)            'angle horaire (hA temporaire)
                    If i = 188 Then talpha = Epsilon * JP_GR
                    '*calcul des levers et couchers
                    CosAnho = Tanlat * Math.Tan(talpha)                'Math.cos_anho
                    Atas = Math.Acos(CosAnho) * JP_RDD

                    Jo = 360 - Math.Acos(CosAnho) * JP_RDD

                    SigmaDEST = Math.Abs(Jo - Atas) / 12
                    Latste = Atas * JP_DDR + (SigmaDEST * Grav * JP_DDR)

                    ' The LGminRad cut-off also applies here and ends the polyline early, so the
                    ' remaining columns keep their ReDim defaults.
                    If Latste < LGminRad Then
                        Exit For
                    End If

                    '*calcul du gisement de l'ombre portee
                    CotAnHo = 1 / Math.Tan(Latste)
                    TanAtab = CosLat / (-CosDec * CotAnHo + -SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)

                    Gisement = (Origine - (Atab * JP_RDD)) * JP_DDR                            'gisement de l'ombre partie
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab)) - BordBas
                    '*calcul des coordonnees d'un point A du point H (Equinoxes et Solstices)
                    beta = AtSst - Atab
                    sA = SousStyleinac * Math.Sin(beta)
                    sB = SousStyleinac * Math.Cos(beta)
                    sC = Math.Sqrt(Math.Pow(Math.Abs(sA), 2) + Math.Pow(StyleDroitinac, 2))
                    dif = Math.Abs(Math.Atan(sC / sB))
                    If Math.Abs(RécupPosStyle * JP_DDR - Gisement) >= JP_90 Then
                        dif = JP_Pi - dif
                    End If
                    DELTA = dif + talpha
                    LGs = sC * Math.Tan(DELTA) + sB
                    Gnon = XcentreINAC + LGs * Math.Sin(Atab)
                    gn = Math.Abs(CSng(LGs * Math.Cos(Gisement)))

                    HTempo(Grav, 188).NH = Grav

                    HTempo(Grav, i).x1 = LGs * Math.Sin(Gisement) + XcentreINAC
                    HTempo(Grav, i).y1 = LGs * Math.Cos(Gisement) + YcentreINAC

                    ' The node can therefore hold a point that the tests then zero in column i.
                    HTempo(Grav, 188).Nx = LGs * Math.Sin(Gisement) + XcentreINAC
                    HTempo(Grav, 188).Ny = LGs * Math.Cos(Gisement) + YcentreINAC

                    If LGs < LimiteHorizon Then
                        HTempo(Grav, i).x1 = 0
                        HTempo(Grav, i).y1 = 0
                    End If
                    If gn > CSng(YcentreINAC) Then
                        HTempo(Grav, i).x1 = 0
                        HTempo(Grav, i).y1 = 0
                    End If
                    If LGs + sB < 0 Then
                        HTempo(Grav, i).x1 = 0
                        HTempo(Grav, i).y1 = 0
                    End If
                    If Gnon <= 0 - BordGauche Or Gnon >= LargeurCadre + BordDroitCadre Then
                        HTempo(Grav, i).x1 = 0
                        HTempo(Grav, i).y1 = 0
                    End If
                    ' For hour 12 only, the first sample after i = 0 that lies left of the frame
                    ' takes the previous sample's values, becomes the node, and ends the sweep. If
                    ' the previous sample was rejected, these copied values are 0,0.
                    If Grav = 12 And Gnon <= 0 - BordGauche And i > 0 Then
                        HTempo(Grav, i).x1 = HTempo(Grav, i - 1).x1
                        HTempo(Grav, i).y1 = HTempo(Grav, i - 1).y1
                        HTempo(Grav, 188).Nx = HTempo(Grav, i).x1
                        HTempo(Grav, 188).Ny = HTempo(Grav, i).y1
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub
#End Region
#Region "Les Temporaires durees 12H"
    ''' <summary>
    ''' Third variant. Origine starts at JP_Pi, DELTA subtracts talpha, Grav 6 is nudged, and
    ''' LimiteHorizon is based on Gisement.
    ''' </summary>
    Private Sub SUDouestHeuresTEMPORAIRESouest()
        Dim Grav, i As Integer         'pour le k
        Dim Lat, Tanlat As Double
        Dim LGs As Double
        Dim talpha As Double         'pour le tan(alpha)
        Dim Atas, SigmaDEST As Double
        Dim Jo, Grsst, Latste, Gnon As Double
        Dim dif, DecT, DELTA As Double
        Dim beta, sA, sB, sC As Double
        Dim Fg As Boolean
        '*lat, dec
        Lat = RécupLat
        Tanlat = Math.Tan(Lat)
        DecT = -Epsilon * JP_GR
        Grsst = 360 - RécupPosStyle                         'azimut du nord geologique
        ' Set before the loop because the quadrant tests below leave Origine unchanged when Latste
        ' equals JP_Pi with negative Atab. In that case it keeps the value from the previous
        ' sample.
        Origine = JP_Pi
        '*Latitudes inferieures à 58°
        If Lat * JP_RDD <= 58 Then
            '*Decimale
            ReDim HTempo(13, 2)
            For Grav = 0 To 12
                Fg = False
                For i = 0 To 188
                    talpha = DecT + (JP_DDR * 0.25 * i)            'angle horaire (hA temporaire)
                    If i = 188 Then talpha = Epsilon * JP_GR

                    '*calcul des levers et couchers
                    CosAnho = Tanlat * Math.Tan(talpha)                'Math.cos_anho
                    Atas = Math.Acos(CosAnho) * JP_RDD

                    Jo = 360 - Math.Acos(CosAnho) * JP_RDD

                    SigmaDEST = Math.Abs(Jo - Atas) / 12
                    Latste = Atas * JP_DDR + (SigmaDEST * Grav * JP_DDR)

                    ' Grav 6 always falls halfway between Atas and Jo, as shown in the SigmaDEST
                    ' example, where Math.Tan of Latste is near zero. The tiny offset moves Latste
                    ' off that exact value.
                    If Grav = 6 Then Latste = Latste + 0.00001 '***
                    '*calcul du gisement de l'ombre portee
                    CotAnHo = 1 / Math.Tan(Latste)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)

                    ' Example: Atab = -0.3 gives Gisement = JP_Pi - 0.3 while Latste is below
                    ' JP_Pi, and jp_360 - 0.3 after it. Positive Atab always adds to JP_Pi.
                    If Latste < JP_Pi And Atab < 0 Then Origine = JP_Pi
                    If Latste > JP_Pi And Atab < 0 Then Origine = jp_360
                    If Atab >= 0 Then Origine = JP_Pi
                    Gisement = Origine + Atab

                    ' Example: Atab = 0.5 first becomes 0.5 - JP_Pi ≈ -2.64, then returns to 0.5
                    ' if Latste is at most JP_Pi. Up to JP_Pi, positive Atab is unchanged and
                    ' negative Atab gains JP_Pi. Past JP_Pi, positive Atab drops by JP_Pi and
                    ' negative Atab stays.
                    If Atab > 0 Then Atab = -(JP_Pi - Atab)
                    If Latste <= JP_Pi And Atab < 0 Then Atab = Atab + JP_Pi

                    ' Here the divisor is cos(Gisement) and BordBas is not subtracted.
                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Gisement))

                    beta = AtSst - Atab
                    sA = SousStyleinac * Math.Sin(beta)
                    sB = SousStyleinac * Math.Cos(beta)
                    sC = Math.Sqrt(Math.Pow(Math.Abs(sA), 2) + Math.Pow(StyleDroitinac, 2))
                    dif = Math.Abs(Math.Atan(sC / sB))
                    If Math.Abs(Grsst * JP_DDR - Gisement) >= JP_90 Then
                        dif = JP_Pi - dif
                    End If
                    DELTA = dif - talpha
                    LGs = sC * Math.Tan(DELTA) + sB
                    Gnon = XcentreINAC + LGs * Math.Sin(Gisement)

                    ' The first test that fails clears the start. When all four pass, the sample
                    ' is stored in column 0 and Fg is set.
                    If Fg = False Then
                        '**Modif 35.7
                        If LGs < LimiteHorizon Then
                            HTempo(Grav, 0).NH = Nothing
                            HTempo(Grav, 0).x1 = 0
                            HTempo(Grav, 0).y1 = 0
                        ElseIf CSng(XcentreINAC - (LGs * Math.Sin(Gisement))) <= 0 - BordGauche Or CSng(XcentreINAC - (LGs * Math.Sin(Gisement))) >= LargeurCadre + BordDroitCadre Then
                            HTempo(Grav, 0).NH = Nothing
                            HTempo(Grav, 0).x1 = 0
                            HTempo(Grav, 0).y1 = 0
                        ElseIf CSng((LGs * Math.Cos(Gisement)) + YcentreINAC) < 0 - BordBas Then
                            HTempo(Grav, 0).NH = Nothing
                            HTempo(Grav, 0).x1 = 0
                            HTempo(Grav, 0).y1 = 0
                        ElseIf LGs + sB < 0 Then
                            HTempo(Grav, 0).NH = Nothing
                            HTempo(Grav, 0).x1 = 0
                            HTempo(Grav, 0).y1 = 0
                        Else
                            HTempo(Grav, 0).NH = Grav
                            HTempo(Grav, 0).x1 = XcentreINAC - (LGs * Math.Sin(Gisement))
                            HTempo(Grav, 0).y1 = (LGs * Math.Cos(Gisement)) + YcentreINAC
                            If Fg = False Then Fg = True
                        End If
                    End If

                    ' After the start, a negative LGs or an x outside the frame ends the hour.
                    ' Otherwise column 1 and the node move to this sample.
                    If Fg = True Then
                        '**Modif 35.7
                        If LGs < 0 Then
                            Exit For                                  'car il n y a pas d'ombre portee le style est au bord
                        ElseIf CSng(XcentreINAC - (LGs * Math.Sin(Gisement))) <= 0 - BordGauche Or CSng(XcentreINAC - (LGs * Math.Sin(Gisement))) >= LargeurCadre + BordDroitCadre Then
                            Exit For                                  'car il n y a pas d'ombre portee le style avance 01
                        Else
                            HTempo(Grav, 1).NH = Grav
                            'calcul du gisement de l'ombre portee
                            HTempo(Grav, 1).x2 = XcentreINAC - (LGs * Math.Sin(Gisement))
                            HTempo(Grav, 1).y2 = (LGs * Math.Cos(Gisement)) + YcentreINAC
                            '*noeud
                            HTempo(Grav, 1).Nx = HTempo(Grav, 1).x2
                            HTempo(Grav, 1).Ny = HTempo(Grav, 1).y2
                        End If
                    End If
                Next
            Next

            '*elimination des doublets
            For Grav = 0 To 12
                ' Clears hours where only the start sample was accepted.
                If HTempo(Grav, 0).x1 = HTempo(Grav, 1).x2 And HTempo(Grav, 0).y1 = HTempo(Grav, 1).y2 Then
                    HTempo(Grav, 0).NH = Nothing
                    HTempo(Grav, 0).x1 = 0
                    HTempo(Grav, 0).y1 = 0
                    HTempo(Grav, 1).NH = Nothing
                    HTempo(Grav, 1).x2 = 0
                    HTempo(Grav, 1).y2 = 0
                End If
            Next
        End If
        '*Latitudes superieures à 58°
        If Lat * JP_RDD > 58 Then
            ' Above 58, samples are stored per column as a polyline, with the node in column 188
            ' as in the first variant.
            ReDim HTempo(13, 189)
            '*Longitudinale
            For Grav = 0 To 12
                Fg = False
                For i = 0 To 188
                    talpha = DecT + (JP_DDR * 0.25 * i)            'angle horaire (hA temporaire)
                    If i = 188 Then talpha = Epsilon * JP_GR
                    '*calcul des levers et couchers
                    CosAnho = Tanlat * Math.Tan(talpha)                'Math.cos_anho
                    Atas = Math.Acos(CosAnho) * JP_RDD

                    Jo = 360 - Math.Acos(CosAnho) * JP_RDD

                    SigmaDEST = Math.Abs(Jo - Atas) / 12
                    Latste = Atas * JP_DDR + (SigmaDEST * Grav * JP_DDR)
                    ' Same Grav 6 offset as the branch above.
                    If Grav = 6 Then Latste = Latste + 0.00001

                    '*calcul du gisement de l'ombre portee
                    CotAnHo = 1 / Math.Tan(Latste)
                    TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                    Atab = Math.Atan(TanAtab)

                    If Latste < JP_Pi And Atab < 0 Then Origine = JP_Pi
                    If Latste > JP_Pi And Atab < 0 Then Origine = jp_360                            '** 35.7 OK
                    If Atab >= 0 Then Origine = JP_Pi
                    Gisement = Origine + Atab

                    If Atab > 0 Then Atab = -(JP_Pi - Atab)
                    If Latste <= JP_Pi And Atab < 0 Then Atab = Atab + JP_Pi                            '** 35.7

                    LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Gisement))

                    beta = AtSst - Atab
                    sA = SousStyleinac * Math.Sin(beta)
                    sB = SousStyleinac * Math.Cos(beta)
                    sC = Math.Sqrt(Math.Pow(Math.Abs(sA), 2) + Math.Pow(StyleDroitinac, 2))
                    dif = Math.Abs(Math.Atan(sC / sB))
                    If Math.Abs(Grsst * JP_DDR - Gisement) >= JP_90 Then
                        dif = JP_Pi - dif
                    End If
                    DELTA = dif - talpha
                    LGs = sC * Math.Tan(DELTA) + sB
                    Gnon = XcentreINAC + LGs * Math.Sin(Gisement)

                    ' The node is written before the clipping tests and overwritten on each
                    ' sample.
                    HTempo(Grav, 188).NH = Grav
                    HTempo(Grav, 188).Nx = XcentreINAC - (LGs * Math.Sin(Gisement))
                    HTempo(Grav, 188).Ny = (LGs * Math.Cos(Gisement)) + YcentreINAC

                    HTempo(Grav, i).x1 = XcentreINAC - (LGs * Math.Sin(Gisement))
                    HTempo(Grav, i).y1 = (LGs * Math.Cos(Gisement)) + YcentreINAC
                    '**modif 35.7
                    If CSng((LGs * Math.Cos(Gisement)) + YcentreINAC) < 0 - BordBas Then
                        HTempo(Grav, i).x1 = 0
                        HTempo(Grav, i).y1 = 0
                    End If
                    If LGs + sB < 0 Then
                        HTempo(Grav, i).x1 = 0
                        HTempo(Grav, i).y1 = 0
                    End If
                    If CSng(XcentreINAC - (LGs * Math.Sin(Gisement))) <= 0 - BordGauche Or CSng(XcentreINAC - (LGs * Math.Sin(Gisement))) >= LargeurCadre + BordDroitCadre Then
                        HTempo(Grav, i).x1 = 0
                        HTempo(Grav, i).y1 = 0
                    End If
                    ' Hours 0 to 3 are cleared on every sample, so above 58 only hours 4 to 12
                    ' keep a polyline and node. Assigning Nothing gives NH its type's default
                    ' value.
                    If Grav < 4 Then
                        HTempo(Grav, 188).NH = Nothing
                        HTempo(Grav, 188).Nx = 0
                        HTempo(Grav, 188).Ny = 0

                        HTempo(Grav, i).x1 = 0
                        HTempo(Grav, i).y1 = 0
                    End If
                Next
            Next
        End If
    End Sub

#End Region

End Class
