Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    Private Sub NORDHeuresLégalesFaceSUD()

        Dim ligne As Integer                      ' Ces paramètres concernent la
        Dim HoAnOM, Result, Result2, EstOuest As Double  ' méthode de résolution 
        Dim DeclOM2HL As Double ' graphique.
        Dim AsS, Xs, Ys, Ls, EpsilonS, H As Double
        Dim XS0, XMA, DeltaS1, xPxi, yPyi As Double
        Dim Ouest As Boolean

        Dim M As String = ""
        Dim Mi As String = ""
        Dim DcMi As String = ""

        MiseAjourDuTableauHeuresLégales()

        lblAvertissement.Text = " o_ Le soleil est sous l'horizon.         " &
            "|o|_La droite sort du cadre.         >|+|<_Le point calculé est en dehors de la table."

        ' HLeg is resized without Preserve, discarding its contents, and index 0 is never filled
        ' by the loop.
        upHleg = upEqTpHL                                               ' Redimensionnement
        ReDim HLeg(upHleg)                                              ' du tableau des
        ' HeureDemandée is a shared field converted in place, so it must hold radians on entry and
        ' holds degrees afterwards. A second call without resetting it would scale it again.
        HeureDemandée = HeureDemandée * (180 / JP_Pi)        ' heures légales.

        Dim LgCorDeg As Double = LgCor * (180 / JP_Pi)

        For ligne = 1 To upEqTpHL

            ' The correction is read as a 2- or 3-character minutes field and a 2-digit seconds
            ' field. Any other length leaves Mi and DcMi from the previous row, where Mi may hold
            ' declination minutes written below.
            If Len(EqTpHL(ligne).EqCorrection) = 6 Then
                Mi = Mid(EqTpHL(ligne).EqCorrection, 1, 2)
                DcMi = Mid(EqTpHL(ligne).EqCorrection, 4, 2)
            End If
            If Len(EqTpHL(ligne).EqCorrection) = 7 Then
                Mi = Mid(EqTpHL(ligne).EqCorrection, 1, 3)
                DcMi = Mid(EqTpHL(ligne).EqCorrection, 5, 2)
            End If
            Tx2 = Mi
            Tx3 = DcMi

            ' mp records the sign for each row: 2 for positive, 1 for negative.
            If Val(Tx2) >= 0 Then Ouest = False : HLeg(ligne).mp = 2 ' Si le signe de la longitude
            If Val(Tx2) < 0 Then Ouest = True : HLeg(ligne).mp = 1   ' est "-" alors Ouest = True.
            ' Val("-0") is 0, so a negative correction under one minute would lose its sign
            ' without this test.
            If Tx2 = "-0" Then Ouest = True : HLeg(ligne).mp = 1     ' Sinon, Ouest = False.

            ' Minutes of time become degrees at 15° per hour. With minutes −12 and seconds 30:
            ' 12/60×15 + 30/60×15/60 = 3 + 0.125 = 3.125, made −3.125 below.
            EstOuest = (Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60))
            ' Il s'agit de la longitude en décimal. La conversion est faîte au moyen de la relation
            ' angle décimal=(Degré*15)+((Minute*15)/60)+((Seconde*15)/3600).
            If Ouest = True Then EstOuest = -EstOuest : Ouest = False ' Si le signe de la longitude est
            ' "-" alors la valeur de la longitude est négative. Sinon la valeur de la longitude
            ' est positive.

            ' Longitude and LgCor are in radians, so the 10° limit is written in radians.
            If Math.Abs(Longitude) <= 10 * JP_Pi / 180 Then
                Result = (EstOuest) + LgCorDeg              ' Conversion de la valeur de EstOuest
                HoAnOM = HeureDemandée - Result             ' Calcul de l'Heure Angulaire Omogramme
            End If
            ' Above 10°, Result is not recomputed, so the sign tests below see its value from the
            ' previous row, or 0 on the first row.
            If Math.Abs(Longitude) > 10 * JP_Pi / 180 Then
                HoAnOM = HeureDemandée - EstOuest
            End If

            Tx1 = Int(HoAnOM / 15)                      ' C est Ca la conversion de la valeur
            Tx2 = Int((HoAnOM - Val(Tx1) * 15) * 4)     ' des Heures angulaires Locales Vraies
            Tx3 = (((HoAnOM - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001 ' de la longitude
            Tx4 = Int(Tx3)
            EqTpHL(ligne).EqHeure = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"

            ' Conversion de la valeur de Result, si Result > 0
            If Result > 0 Then
                Tx1 = Int(Result / 15)
                Tx2 = Int((Result - Val(Tx1) * 15) * 4)
                ' The tiny addend keeps a value such as 11.9999999 from truncating to 11 seconds.
                Tx3 = (((Result - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                ' Only minutes and seconds are kept and Tx1 is dropped, so a correction of 15° or
                ' more loses its hours. Result = 1.3 gives Tx2 = Int(5.2) = 5 and Tx3 = (78 − 75)
                ' × 4 = 12, so "+ 05m 12s". This 9-character string is not read by the 6/7-length
                ' parsing above.
                EqTpHL(ligne).EqCorrection = "+ " & Tx2 & "m " & Tx4 & "s"
            End If
            ' Conversion de la valeur de Result, si Result < 0
            If Result < 0 Then
                ' A Result of exactly 0 matches neither block and leaves EqCorrection unchanged.
                Result2 = -Result
                Tx1 = Int(Result2 / 15)
                Tx2 = Int((Result2 - Val(Tx1) * 15) * 4)
                Tx3 = (((Result2 - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(ligne).EqCorrection = "- " & Tx2 & "m " & Tx4 & "s"
            End If

            If Len(EqTpHL(ligne).EqDeclinaison) = 6 Then
                M = Mid(EqTpHL(ligne).EqDeclinaison, 1, 2)
                Mi = Mid(EqTpHL(ligne).EqDeclinaison, 4, 2)
            End If
            If Len(EqTpHL(ligne).EqDeclinaison) = 7 Then
                M = Mid(EqTpHL(ligne).EqDeclinaison, 1, 3)
                Mi = Mid(EqTpHL(ligne).EqDeclinaison, 5, 2)
            End If
            Tx1 = M
            Tx2 = Mi

            ' Minutes follow the sign of the degrees: −23 and 26 give −23.433°.
            If Val(Tx1) < 0 Then DeclOM2HL = Val(Tx1) - Val(Tx2) / 60
            If Val(Tx1) >= 0 Then DeclOM2HL = Val(Tx1) + Val(Tx2) / 60
            ' Same "-0" guard: "-0" with 30 minutes gives −0.5° instead of +0.5°.
            If Tx1 = "-0" Then DeclOM2HL = -(Val(Tx1) + Val(Tx2) / 60)

            DeclOM2HL = DeclOM2HL * cMaE

            ' Calcul de coTangente Horaire Anglaire :
            CotAnHo = 1 / Math.Tan(HoAnOM * (JP_Pi / 180))

            ' Calcul de la Tangente de l'Azimuth :                     
            TanAtab = CosLat / (cosDec * CotAnHo + SinDec * SinLat)

            ' Calcul de l'Azimuth :                     
            Atab = Math.Atan(TanAtab)
            ' Azimuth is a form-level field, read by the EpsilonS test below.
            Azimuth = JP_Pi - Atab
            HLeg(ligne).P = Atab

            ' Calcul de l'azimuth du sous-style
            AsS = (AtSst) - Atab

            ' Calcul de la sous-tangente correspondant à l'heure d'omogramme
            Xs = SousStyleinac * Math.Sin(AsS) ' Xs est la sous-tangente 
            Ys = SousStyleinac * Math.Cos(AsS) ' Ys est la sous-normale correspondant à l'heure d'omogramme.

            ' Calcul du nouveau style
            Ls = Math.Sqrt(((Math.Abs(Xs)) ^ 2) + (StyleDroitinac ^ 2)) ' Ls est la longueur du nouveau style 
            EpsilonS = Math.Abs(Math.Atan(Ls / Ys))                       ' EspilonS est l'angle du nouveau style avec l'horizontale
            ' Abs of Atan gives 0 to 90°. When the style direction and the azimuth differ by a
            ' quarter turn or more, the supplement is taken so the angle can exceed 90°. If Ys is
            ' 0, Ls / Ys is Infinity and EpsilonS becomes 90°.
            If Math.Abs(PosStyleRécup - Azimuth) >= JP_Pi / 2 Then EpsilonS = JP_Pi - EpsilonS

            ' Selon la Position du centre par rapport au centre de la table :
            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()

            ' Leaving here skips the remaining rows and the final filter. Rows already processed
            ' keep their new values.
            If flagCalculRefusé = True Then Exit Sub

            ' Calcul de la sous-tangente correspondant à l'heure légale
            XS0 = Math.Sqrt(((Math.Abs(XcentreINAC - xPA)) ^ 2) + ((Math.Abs(YcentreINAC - yPA)) ^ 2))

            ' Ecrire les coordonnées cartésiennes des Points A et B (heure légale) dans la variable EqTpHL().Ax,Ay,Bx,By:
            EqTpHL(ligne).Ax = Format(xPA, "#0.0000")
            EqTpHL(ligne).Ay = Format(yPA, "#0.0000")
            EqTpHL(ligne).Bx = Format(xPB, "#0.0000")
            EqTpHL(ligne).By = Format(yPB, "#0.0000")

            ' A zero pair xPA = xPB = 0 is treated as the line leaving the frame, shown as |o| in
            ' the legend.
            If xPA = 0 And xPB = 0 Then
                EqTpHL(ligne).Ax = "   |o|   "
                EqTpHL(ligne).Ay = "   |o|   "
                EqTpHL(ligne).Bx = "   |o|   "
                EqTpHL(ligne).By = "   |o|   "
                EqTpHL(ligne).XPi = 0
                EqTpHL(ligne).YPi = 0
            End If

            ' The declination is added here, while the north-east routine subtracts it.
            H = (EpsilonS) + (DeclOM2HL * (JP_Pi / 180))

            ' Calcul de la Sous-tangente-ombre correspondant à l'heure légale
            XMA = Ls * Math.Tan(H) + Ys

            ' Calcul de l'erreur :
            DeltaS1 = XMA - XS0

            ' Calcul des coordonnées du point de l'ombre sur le cadran :
            ' Dans la position N-S :
            xPxi = XcentreINAC + XMA * Math.Sin(Atab)
            ' y decreases as XMA grows here, and increases in the north-east routine.
            yPyi = YcentreINAC - XMA * Math.Cos(Atab)

            ' A 0.02 margin is allowed on each side of the frame width. The two tests are
            ' complements except for NaN, which passes neither and leaves the row's intersection
            ' fields as they were.
            If xPxi <= -0.02 Or xPxi >= LargeurCadre + 0.02 Then
                EqTpHL(ligne).EqIntersection = "  >|x|<  "
                EqTpHL(ligne).XPi = 0
                EqTpHL(ligne).YPi = 0
                EqTpHL(ligne).S = 0
            End If

            If xPxi > -0.02 And xPxi < LargeurCadre + 0.02 Then
                ' DeltaS1 is the gap between the shadow distance XMA and the centre-to-A distance
                ' XS0.
                EqTpHL(ligne).EqIntersection = (Format(DeltaS1, "#0.0000"))
                EqTpHL(ligne).XPi = xPxi
                EqTpHL(ligne).YPi = yPyi
                EqTpHL(ligne).S = XMA

                ' The tests run in order and the last match wins, so a point beyond HauteurTable
                ' is marked outside the table even when it is also below the horizon.
                If yPyi > YSdC Then
                    EqTpHL(ligne).EqIntersection = "    o    "
                    EqTpHL(ligne).XPi = 0
                    EqTpHL(ligne).YPi = 0
                    EqTpHL(ligne).S = 0
                End If

                If yPyi > HauteurTable Then
                    EqTpHL(ligne).EqIntersection = "  >|x|<  "
                    EqTpHL(ligne).XPi = 0
                    EqTpHL(ligne).YPi = 0
                    EqTpHL(ligne).S = 0
                End If
            End If

        Next ligne

        NORDFiltreHeuresLégales()

    End Sub

    '-------------------------------
    Private Sub NORDHeuresLégalesFaceNORDEST()

        Dim ligne As Integer                      ' Ces paramètres concernent la
        Dim HoAnOM, Result, Result2, EstOuest As Double   ' méthode de résolution 
        Dim DeclOM2HL As Double ' graphique.
        Dim AsS, Xs, Ys, Ls, EpsilonS, H As Double
        Dim XS0, XMA, DeltaS1, xPxi, yPyi As Double
        Dim Ouest As Boolean

        Dim M As String = ""
        Dim Mi As String = ""
        Dim DcMi As String = ""

        MiseAjourDuTableauHeuresLégales()

        lblAvertissement.Text = " o_ Le soleil est sous l'horizon.         " &
            "|o|_La droite sort du cadre.         >|+|<_Le point calculé est en dehors de la table."

        upHleg = upEqTpHL                                               ' Redimensionnement
        ReDim HLeg(upHleg)                                              ' du tableau des
        ' Converted in place as in the south-facing routine: radians on entry, degrees afterwards.
        HeureDemandée = HeureDemandée * (180 / JP_Pi)        ' heures légales.

        Dim LgCorDeg As Double = LgCor * (180 / JP_Pi)

        For ligne = 1 To upEqTpHL

            If Len(EqTpHL(ligne).EqCorrection) = 6 Then
                Mi = Mid(EqTpHL(ligne).EqCorrection, 1, 2)
                DcMi = Mid(EqTpHL(ligne).EqCorrection, 4, 2)
            End If
            If Len(EqTpHL(ligne).EqCorrection) = 7 Then
                Mi = Mid(EqTpHL(ligne).EqCorrection, 1, 3)
                DcMi = Mid(EqTpHL(ligne).EqCorrection, 5, 2)
            End If
            Tx2 = Mi
            Tx3 = DcMi

            If Val(Tx2) >= 0 Then Ouest = False : HLeg(ligne).mp = 2 ' Si le signe de la longitude
            If Val(Tx2) < 0 Then Ouest = True : HLeg(ligne).mp = 1   ' est "-" alors Ouest = True.
            If Tx2 = "-0" Then Ouest = True : HLeg(ligne).mp = 1     ' Sinon, Ouest = False.

            EstOuest = (Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60))
            ' Il s'agit de la longitude en décimal. La conversion est faîte au moyen de la relation
            ' angle décimal=(Degré*15)+((Minute*15)/60)+((Seconde*15)/3600).
            If Ouest = True Then EstOuest = -EstOuest : Ouest = False ' Si le signe de la longitude est
            ' "-" alors la valeur de la longitude est négative. Sinon la valeur de la longitude
            ' est positive.

            If Math.Abs(Longitude) <= 10 * JP_Pi / 180 Then
                Result = (EstOuest) + LgCorDeg              ' Conversion de la valeur de EstOuest
                HoAnOM = HeureDemandée - Result             ' Calcul de l'Heure Angulaire Omogramme
            End If
            If Math.Abs(Longitude) > 10 * JP_Pi / 180 Then
                HoAnOM = HeureDemandée - EstOuest
            End If

            Tx1 = Int(HoAnOM / 15)                      ' C est Ca la conversion de la valeur
            Tx2 = Int((HoAnOM - Val(Tx1) * 15) * 4)     ' des Heures angulaires Locales Vraies
            Tx3 = (((HoAnOM - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001 ' de la longitude
            Tx4 = Int(Tx3)
            EqTpHL(ligne).EqHeure = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"

            ' Conversion de la valeur de Result, si Result > 0
            If Result > 0 Then
                Tx1 = Int(Result / 15)
                Tx2 = Int((Result - Val(Tx1) * 15) * 4)
                Tx3 = (((Result - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(ligne).EqCorrection = "+ " & Tx2 & "m " & Tx4 & "s"
            End If
            ' Conversion de la valeur de Result, si Result < 0
            If Result < 0 Then
                Result2 = -Result
                Tx1 = Int(Result2 / 15)
                Tx2 = Int((Result2 - Val(Tx1) * 15) * 4)
                Tx3 = (((Result2 - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")
                EqTpHL(ligne).EqCorrection = "- " & Tx2 & "m " & Tx4 & "s"
            End If

            If Len(EqTpHL(ligne).EqDeclinaison) = 6 Then
                M = Mid(EqTpHL(ligne).EqDeclinaison, 1, 2)
                Mi = Mid(EqTpHL(ligne).EqDeclinaison, 4, 2)
            End If
            If Len(EqTpHL(ligne).EqDeclinaison) = 7 Then
                M = Mid(EqTpHL(ligne).EqDeclinaison, 1, 3)
                Mi = Mid(EqTpHL(ligne).EqDeclinaison, 5, 2)
            End If
            Tx1 = M
            Tx2 = Mi

            If Val(Tx1) < 0 Then DeclOM2HL = Val(Tx1) - Val(Tx2) / 60
            If Val(Tx1) >= 0 Then DeclOM2HL = Val(Tx1) + Val(Tx2) / 60
            If Tx1 = "-0" Then DeclOM2HL = -(Val(Tx1) + Val(Tx2) / 60)

            DeclOM2HL = DeclOM2HL * cMaE

            ' Calcul de coTangente Horaire Anglaire :
            CotAnHo = 1 / Math.Tan(HoAnOM * (JP_Pi / 180))

            ' Calcul de la Tangente de l'Azimuth :                     
            TanAtab = CosLat / (cosDec * CotAnHo + SinDec * SinLat)

            ' Calcul de l'Azimuth :                     
            Atab = Math.Atan(TanAtab)

            ' Math.Atan returns between −π/2 and π/2, and a negative angle is moved up by half a
            ' turn. When Atab is exactly 0 neither line runs, and Azimuth keeps its previous
            ' value.
            If Atab < 0 Then Atab = Atab + JP_Pi : Azimuth = JP_Pi + Atab
            If Atab > 0 Then Azimuth = Atab
            HLeg(ligne).P = Atab

            ' Calcul de l'azimuth du sous-style
            AsS = (AtSst) - Atab

            ' Calcul de la sous-tangente correspondant à l'heure d'omogramme
            Xs = SousStyleinac * Math.Sin(AsS) ' Xs est la sous-tangente 
            Ys = SousStyleinac * Math.Cos(AsS) ' Ys est la sous-normale correspondant à l'heure d'omogramme.

            ' Calcul du nouveau style
            Ls = Math.Sqrt(((Math.Abs(Xs)) ^ 2) + (StyleDroitinac ^ 2)) ' Ls est la longueur du nouveau style 
            EpsilonS = Math.Abs(Math.Atan(Ls / Ys))                       ' EpsilonS est l'angle du nouveau style avec l'horizontale
            If Math.Abs(PosStyleRécup - Azimuth) >= JP_Pi / 2 Then EpsilonS = JP_Pi - EpsilonS

            ' Selon la Position du centre par rapport au centre de la table :
            If CentrePosition = 1 Then abCENTREposition1()
            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()

            ' Leaving here skips the remaining rows and NORDFiltreHeuresLégalesNORDEST.
            If flagCalculRefusé = True Then Exit Sub

            ' Calcul de la sous-tangente correspondant à l'heure légale
            XS0 = Math.Sqrt(((Math.Abs(XcentreINAC - xPA)) ^ 2) + ((Math.Abs(YcentreINAC - yPA)) ^ 2))

            ' Ecrire les coordonnées cartésiennes des Points A et B (heure légale) dans la variable EqTpHL().Ax,Ay,Bx,By:
            EqTpHL(ligne).Ax = Format(xPA, "#0.0000")
            EqTpHL(ligne).Ay = Format(yPA, "#0.0000")
            EqTpHL(ligne).Bx = Format(xPB, "#0.0000")
            EqTpHL(ligne).By = Format(yPB, "#0.0000")

            If xPA = 0 And xPB = 0 Then
                EqTpHL(ligne).Ax = "   |o|   "
                EqTpHL(ligne).Ay = "   |o|   "
                EqTpHL(ligne).Bx = "   |o|   "
                EqTpHL(ligne).By = "   |o|   "
                EqTpHL(ligne).XPi = 0
                EqTpHL(ligne).YPi = 0
            End If

            ' The declination is subtracted here, while the south-facing routine adds it.
            H = (EpsilonS) - (DeclOM2HL * (JP_Pi / 180))

            ' Calcul de la Sous-tangente-ombre correspondant à l'heure légale
            XMA = Ls * Math.Tan(H) + Ys

            ' Calcul de l'erreur :
            DeltaS1 = XMA - XS0

            ' Calcul des coordonnées du point de l'ombre sur le cadran :
            ' Dans la position N-S :
            xPxi = XcentreINAC + XMA * Math.Sin(Atab)
            yPyi = YcentreINAC + XMA * Math.Cos(Atab)

            If xPxi <= -0.02 Or xPxi >= LargeurCadre + 0.02 Then
                EqTpHL(ligne).EqIntersection = "  >|x|<  "
                EqTpHL(ligne).XPi = 0
                EqTpHL(ligne).YPi = 0
                EqTpHL(ligne).S = 0
            End If

            If xPxi > -0.02 And xPxi < LargeurCadre + 0.02 Then
                EqTpHL(ligne).EqIntersection = (Format(DeltaS1, "#0.0000"))
                EqTpHL(ligne).XPi = xPxi
                EqTpHL(ligne).YPi = yPyi
                EqTpHL(ligne).S = (Ls * Math.Tan(H) + Ys)

                ' As in the south-facing routine, later tests overwrite this mark.
                If yPyi > YSdC Then
                    EqTpHL(ligne).EqIntersection = "    o    "
                    EqTpHL(ligne).XPi = 0
                    EqTpHL(ligne).YPi = 0
                    EqTpHL(ligne).S = 0
                End If

                ' Only this orientation rejects y below 0, marking it as outside the table.
                If yPyi < 0 Then
                    EqTpHL(ligne).EqIntersection = "  >|x|<  "
                    EqTpHL(ligne).XPi = 0
                    EqTpHL(ligne).YPi = 0
                    EqTpHL(ligne).S = 0
                End If

                If yPyi > HauteurTable Then
                    EqTpHL(ligne).EqIntersection = "  >|x|<  "
                    EqTpHL(ligne).XPi = 0
                    EqTpHL(ligne).YPi = 0
                    EqTpHL(ligne).S = 0
                End If
            End If

        Next ligne

        NORDFiltreHeuresLégalesNORDEST()

    End Sub

End Class
