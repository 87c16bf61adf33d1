' Computes plotting coordinates of hour points on a sundial face whose style meets the plate away
' from the drawn area, for hour angles 15° apart between two rounded limits. For each hour angle
' and each entry of the table EqTpHL, the entry's time correction shifts the hour angle and its
' angle field tilts the projected ray; the point then comes from the style lengths SousStyleinac
' and StyleDroitinac and the centre XcentreINAC/YcentreINAC. Three passes run in order: entries
' 1–48 go into LgHPhh/LgHPbr, entries 48–96 go into lgEAhh/lgEAbr, and one labelled point per hour
' goes into NHH. All inputs and results are form-level fields, and the CentrePosition routine runs
' before every point is placed.
Partial Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads EqTpHL entries 1 to 96, so the table must have at least that many entries. CosLat,
    ''' SinLat, CosDec, SinDec, AtSst, PosStyleRécup, LargeurCadre, HauteurTable and YSdC must all
    ''' be set before the call.
    ''' </summary>
    Private Sub NORDHeuresLégalesFaceNORDESThh()

        Dim i As Integer, compteurJours As Integer, iJournée As Integer, LgHPhiig As Long, LgHPligg As Long, DpHPhiigg As Long, DpHPligg As Long
        Dim DpHP As Double, DérèglementAnHo As Double, Atabs As Double, Sstyle As Double, xSt As Double, ySt As Double
        Dim xHP As Double, yHP As Double, AngleHoraireCorrigé As Double, Line As Double, deg As Double, cdr As Double, ldr As Double, DistCentrexHP As Double, DistCentreSt As Double, Alpha As Double, AtSsth As Double, DistCentreHP As Double
        Dim TxLu1 As String = "", TxLu2 As String = "", TxLu3 As String = ""
        Dim signehh As Boolean, signebr As Boolean, signehh1 As Boolean, signebr1 As Boolean, DpHPhh As Double, DpHPbr As Double, DpEAhh As Double, DpEAbr As Double
        ' The literal 1500 in the HeureDemandée formula must stay equal to this step.
        Const IncrementCoord As Double = 1500
        Const Pi As Double = JP_Pi
        ' Both routines run before any EqTpHL entry is read in the loops below.
        TableauHeuresLégales()
        MiseAjourDuTableauHeuresLégales()

        ' LGmin and LGmax are overwritten from the transfer values on every call, so the rounding
        ' below never builds on an earlier result.
        LGmin = LgMinTrans
        LGmax = LgMaxTrans 'ces valeurs min et max sont déja en minutes

        ' Rounds LGmin up to a multiple of 1500. For example, 2000 gives vdiff 1500, which is
        ' below 2000, so LGmin becomes 3000. The value 3000 stays 3000, and -2000 truncates to
        ' -1500, which is already above it, so -1500 is kept.
        Dim vdiff As Double = Math.Truncate(LGmin / IncrementCoord) * IncrementCoord
        If vdiff < LGmin Then LGmin = Math.Truncate(LGmin / IncrementCoord) * IncrementCoord + IncrementCoord
        If vdiff >= LGmin Then LGmin = Math.Truncate(LGmin / IncrementCoord) * IncrementCoord 'les heures légales extrêmes par rapport à MEL
        ' Once the first test sets LGmax to vdiff2, the second test also passes, so LGmax always
        ' ends at Truncate(LGmax/1500)*1500 + 1500. For example, 4000 goes to 3000 and then to
        ' 4500, and 4500 goes to 6000.
        Dim vdiff2 As Double = Math.Truncate(LGmax / IncrementCoord) * IncrementCoord
        If vdiff2 < LGmax Then LGmax = Math.Truncate(LGmax / IncrementCoord) * IncrementCoord
        If vdiff2 >= LGmax Then LGmax = Math.Truncate(LGmax / IncrementCoord) * IncrementCoord + IncrementCoord


        ' LgHPhiig is the starting value from which every HeureDemandée below is stepped.
        LgHPhiig = CLng(LGmin)
        LgHPligg = CLng(LGmax)

        ' Counts the hour rows including both limits: LGmin 3000 and LGmax 4500 give (1500 / 1500)
        ' + 1 = 2 rows.
        NbHeures = (LGmax - LGmin) / IncrementCoord + 1 'ici c'est le nombre d'intervales du plus petit angle horaire à l'angle horaire maxi +1

        ' Rows run from 1 to NbHeures and columns from 1 to 48; index 0 is never written. ReDim
        ' also clears any results left by an earlier call.
        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)


        '                               boucle des heures pricipales

        For compteurJours = 1 To NbHeures 'boucle des heures principales de l'heure légale minimale à l'heure légale maximale le tout en jours qui régissent le logiciel.


            ' Converts the row to an hour angle in degrees, 15° per step. With LgHPhiig at 3000,
            ' row 1 gives 30 and row 2 gives 45.
            HeureDemandée = (LgHPhiig + ((compteurJours - 1) * 1500)) / 1500 * 15
            ' Treats LgCor as radians and converts it to degrees, so it can be added to the
            ' degree-based corrections.
            DpHP = LgCor * (180 / Pi)
            i = 1

            ' Column i of each row takes table entry i, from 1 to 48.
            Do
                ' A 6-character text is split into characters 1–2 and 4–5, and a 7-character text
                ' into characters 1–3 and 5–6. Any other length keeps the text parsed for the
                ' previous entry.
                If Len(EqTpHL(i).EqCorrection) = 6 Then
                    TxLu2 = Mid(EqTpHL(i).EqCorrection, 1, 2)
                    TxLu3 = Mid(EqTpHL(i).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(i).EqCorrection) = 7 Then
                    TxLu2 = Mid(EqTpHL(i).EqCorrection, 1, 3)
                    TxLu3 = Mid(EqTpHL(i).EqCorrection, 5, 2)
                End If

                Tx2 = TxLu2
                Tx3 = TxLu3

                ' Val("-0") is 0, which would lose the sign, so the text "-0" is tested separately
                ' to keep a negative correction whose leading field is zero.
                If Val(Tx2) >= 0 Then signehh = False
                If Val(Tx2) < 0 Then signehh = True
                If Tx2 = "-0" Then signehh = True

                ' Turns the two fields into degrees of hour angle, at 15° per 60 units of the
                ' first field and 15° per 3600 units of the second. For example, "-0" with "30"
                ' gives 0 + 30/60*15/60 = 0.125, which is then negated to -0.125.
                DpHPhh = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs((Val(Tx3) / 60 * 15) / 60)

                If signehh = True Then
                    DpHPhh = -(DpHPhh)
                    signehh = False
                End If


                ' Longitude is compared in radians (Pi/18). Only within that band is DpHP added to
                ' the correction; beyond it, only the table correction shifts the hour angle.
                If Math.Abs(Longitude) <= Pi / 18 Then 'Ou 10°
                    AngleHoraireCorrigé = DpHPhh + DpHP
                    deg = HeureDemandée - AngleHoraireCorrigé
                End If

                If Math.Abs(Longitude) > Pi / 18 Then deg = HeureDemandée - DpHPhh
                '-----------------------------------------------------------------------------------------------------------------------------

                If Len(EqTpHL(i).EqDeclinaison) = 6 Then
                    TxLu1 = Mid(EqTpHL(i).EqDeclinaison, 1, 2)
                    TxLu2 = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(i).EqDeclinaison) = 7 Then
                    TxLu1 = Mid(EqTpHL(i).EqDeclinaison, 1, 3)
                    TxLu2 = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
                End If

                Tx1 = TxLu1
                Tx2 = TxLu2

                ' Builds a signed value of whole units plus sixtieths, with the same "-0" rule as
                ' above. For example, "-0" with "30" gives -0.5 before scaling by cMaE.
                If Val(Tx1) < 0 Then DérèglementAnHo = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then DérèglementAnHo = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then DérèglementAnHo = -(Val(Tx1) + (Val(Tx2) / 60))
                DérèglementAnHo = (DérèglementAnHo) * cMaE

                ' An hour angle of 0° makes Tan 0, so CotAnHo is infinite, TanAtab becomes 0 and
                ' Atab becomes 0.
                CotAnHo = 1 / Math.Tan(deg * (Pi / 180))
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)

                ' Math.Atan returns values in (-Pi/2, Pi/2), so adding Pi moves a negative result
                ' into (Pi/2, Pi); Azimuth then lies in (3Pi/2, 2Pi).
                If Atab < 0 Then
                    Atab = Atab + Pi 'l'azimuth tabulaire Atab représente la direction du soleil par rapport au NORD
                    Azimuth = Pi + Atab
                End If

                ' When Atab is exactly 0, neither branch runs, so Azimuth keeps the value from the
                ' previous point.
                If Atab > 0 Then Azimuth = Atab

                ' Splits SousStyleinac into a part along the hour ray (ySt) and a part across it
                ' (xSt), using the angle between AtSst and the ray.
                Sstyle = AtSst - Atab

                xSt = SousStyleinac * Math.Sin(Sstyle)
                ySt = SousStyleinac * Math.Cos(Sstyle)
                ' Combines the across-ray offset with StyleDroitinac to give the distance used as
                ' the side adjacent to Alpha.
                DistCentrexHP = Math.Sqrt(((Math.Abs(xSt)) ^ 2) + (StyleDroitinac ^ 2))
                ' If ySt is 0, the division gives infinity and Alpha becomes Pi/2. Abs keeps Alpha
                ' in [0, Pi/2] before the test below may replace it with Pi − Alpha.
                Alpha = Math.Abs(Math.Atan(DistCentrexHP / ySt))
                If Math.Abs(PosStyleRécup - Azimuth) >= (Pi / 2) Then Alpha = Pi - Alpha '-- si oui on incine le swyle SUD vers le nord et on augmente bêta.


                ' Only values 2 to 8 call a routine; any other CentrePosition leaves the centre
                ' and the xPA/yPA fields as they were.
                If CentrePosition = 2 Then abCENTREposition2()
                If CentrePosition = 3 Then abCENTREposition3()
                If CentrePosition = 4 Then abCENTREposition4()
                If CentrePosition = 5 Then abCENTREposition5()
                If CentrePosition = 6 Then abCENTREPosition6()
                If CentrePosition = 7 Then abCENTREposition7()
                If CentrePosition = 8 Then abCENTREposition8()

                ' Leaving here keeps every cell filled so far. Later cells, and every array of a
                ' later pass, keep their ReDim defaults or values from an earlier call.
                If flagCalculRefusé = True Then Exit Sub

                DistCentreSt = Math.Sqrt((Math.Abs(XcentreINAC - xPA) ^ 2) + (Math.Abs(YcentreINAC - yPA) ^ 2)) 'sSh = distance entre le centre du cadran solaire et le sous-sttle.

                ' The angle field, converted from degrees to radians, is subtracted from Alpha, so
                ' a larger value shortens the distance computed next.
                AtSsth = Alpha - (DérèglementAnHo * (Pi / 180))
                ' The hour point lies on the line from the centre in direction Atab, at signed
                ' distance DistCentreHP.
                DistCentreHP = (DistCentrexHP * Math.Tan(AtSsth)) + ySt
                xHP = XcentreINAC + (DistCentreHP * Math.Sin(Atab)) 'Les coordonnées de l'heure principale.
                yHP = YcentreINAC + (DistCentreHP * Math.Cos(Atab))

                ' Points outside the frame width, with a 0.02 margin on each side, are stored as
                ' (0,0), which marks a point off the dial. A NaN xHP fails both this test and the
                ' next, so its cells are left untouched.
                If xHP <= -0.02 Or xHP >= (LargeurCadre + 0.02) Then
                    LgHPhh(compteurJours, i).X = 0
                    LgHPhh(compteurJours, i).Y = 0
                    LgHPbr(compteurJours, i).X = 0
                    LgHPbr(compteurJours, i).Y = 0
                End If

                ' The hh and br arrays receive identical coordinates, and both take their colour
                ' from the table entry.
                If xHP > (-0.02) And xHP < (LargeurCadre + 0.02) Then

                    LgHPhh(compteurJours, i).X = xHP
                    LgHPhh(compteurJours, i).Y = yHP

                    LgHPhh(compteurJours, i).R = EqTpHL(i).R
                    LgHPhh(compteurJours, i).V = EqTpHL(i).V
                    LgHPhh(compteurJours, i).B = EqTpHL(i).B

                    LgHPbr(compteurJours, i).X = xHP
                    LgHPbr(compteurJours, i).Y = yHP

                    LgHPbr(compteurJours, i).R = EqTpHL(i).R
                    LgHPbr(compteurJours, i).V = EqTpHL(i).V
                    LgHPbr(compteurJours, i).B = EqTpHL(i).B

                    ' A point above YSdC, above HauteurTable or below 0 is reset to (0,0), but the
                    ' colour already copied stays in the cell.
                    If yHP > YSdC Then
                        LgHPhh(compteurJours, i).X = 0
                        LgHPhh(compteurJours, i).Y = 0
                        LgHPbr(compteurJours, i).X = 0
                        LgHPbr(compteurJours, i).Y = 0
                    End If

                    If yHP > HauteurTable Then
                        LgHPhh(compteurJours, i).X = 0
                        LgHPhh(compteurJours, i).Y = 0
                        LgHPbr(compteurJours, i).X = 0
                        LgHPbr(compteurJours, i).Y = 0
                    End If

                    If yHP < 0 Then
                        LgHPhh(compteurJours, i).X = 0
                        LgHPhh(compteurJours, i).Y = 0
                        LgHPbr(compteurJours, i).X = 0
                        LgHPbr(compteurJours, i).Y = 0
                    End If

                End If

                ' After 48 entries the next hour row starts with entry 1 again.
                i = i + 1
            Loop While i <= 48

        Next compteurJours

        '-----------------------------------------------------------------------------
        iJournée = 1 'on réinitialise le compteur des heures principales pour évaluer les heures légales

        '------------------------------------------------------------------------------------------------------------ICI C'EST POUR LES HEURES ANTECEDENTES
        ReDim lgEAbr(NbHeures, 49)
        ' Holds 49 columns because the second pass covers table entries 48 to 96 inclusive, so
        ' entry 48 is plotted in both passes.
        ReDim lgEAhh(NbHeures, 49)

        For compteurJours = 1 To NbHeures 'boucle intérieur des heures principales de l'heure légale minimale à l'heure légale maximale le tout en jours qui régissent le logiciel.


            HeureDemandée = (LgHPhiig + ((compteurJours - 1) * 1500)) / 1500 * 15
            DpHP = LgCor * (180 / Pi)

            ' Runs the same per-point steps as the first pass, but column iJournée 1 to 49 maps to
            ' table entry i = iJournée + 47.
            i = 48

            Do
                If Len(EqTpHL(i).EqCorrection) = 6 Then
                    TxLu2 = Mid(EqTpHL(i).EqCorrection, 1, 2)
                    TxLu3 = Mid(EqTpHL(i).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(i).EqCorrection) = 7 Then
                    TxLu2 = Mid(EqTpHL(i).EqCorrection, 1, 3)
                    TxLu3 = Mid(EqTpHL(i).EqCorrection, 5, 2)
                End If

                Tx2 = TxLu2
                Tx3 = TxLu3

                If Val(Tx2) >= 0 Then signehh = False
                If Val(Tx2) < 0 Then signehh = True
                If Tx2 = "-0" Then signehh = True

                DpHPhh = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs((Val(Tx3) / 60 * 15) / 60)

                If signehh = True Then
                    DpHPhh = -(DpHPhh)
                    signehh = False
                End If


                If Math.Abs(Longitude) <= Pi / 18 Then 'Ou 10°
                    AngleHoraireCorrigé = DpHPhh + DpHP
                    deg = HeureDemandée - AngleHoraireCorrigé
                End If

                If Math.Abs(Longitude) > Pi / 18 Then deg = HeureDemandée - DpHPhh
                '-----------------------------------------------------------------------------------------------------------------------------

                If Len(EqTpHL(i).EqDeclinaison) = 6 Then
                    TxLu1 = Mid(EqTpHL(i).EqDeclinaison, 1, 2)
                    TxLu2 = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(i).EqDeclinaison) = 7 Then
                    TxLu1 = Mid(EqTpHL(i).EqDeclinaison, 1, 3)
                    TxLu2 = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
                End If

                Tx1 = TxLu1
                Tx2 = TxLu2

                If Val(Tx1) < 0 Then DérèglementAnHo = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then DérèglementAnHo = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then DérèglementAnHo = -(Val(Tx1) + (Val(Tx2) / 60))
                DérèglementAnHo = (DérèglementAnHo) * cMaE

                CotAnHo = 1 / Math.Tan(deg * (Pi / 180))
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = Math.Atan(TanAtab)

                If Atab < 0 Then
                    Atab = Atab + Pi 'l'azimuth tabulaire Atab représente la direction du soleil par rapport au NORD
                    Azimuth = Pi + Atab
                End If

                If Atab > 0 Then Azimuth = Atab

                Sstyle = AtSst - Atab

                xSt = SousStyleinac * Math.Sin(Sstyle)
                ySt = SousStyleinac * Math.Cos(Sstyle)
                DistCentrexHP = Math.Sqrt(((Math.Abs(xSt)) ^ 2) + (StyleDroitinac ^ 2))
                Alpha = Math.Abs(Math.Atan(DistCentrexHP / ySt))
                If Math.Abs(PosStyleRécup - Azimuth) >= (Pi / 2) Then Alpha = Pi - Alpha '-- si oui on incine le swyle SUD vers le nord et on augmente bêta.

                If CentrePosition = 2 Then abCENTREposition2()
                If CentrePosition = 3 Then abCENTREposition3()
                If CentrePosition = 4 Then abCENTREposition4()
                If CentrePosition = 5 Then abCENTREposition5()
                If CentrePosition = 6 Then abCENTREPosition6()
                If CentrePosition = 7 Then abCENTREposition7()
                If CentrePosition = 8 Then abCENTREposition8()

                If flagCalculRefusé = True Then Exit Sub

                DistCentreSt = Math.Sqrt((Math.Abs(XcentreINAC - xPA) ^ 2) + (Math.Abs(YcentreINAC - yPA) ^ 2)) 'sSh = distance entre le centre du cadran solaire et le sous-sttle.

                AtSsth = Alpha - (DérèglementAnHo * (Pi / 180))
                DistCentreHP = (DistCentrexHP * Math.Tan(AtSsth)) + ySt
                xHP = XcentreINAC + (DistCentreHP * Math.Sin(Atab)) 'Les coordonnées de l'heure principale.
                yHP = YcentreINAC + (DistCentreHP * Math.Cos(Atab))

                If xHP <= -0.02 Or xHP >= (LargeurCadre + 0.02) Then
                    lgEAhh(compteurJours, iJournée).X = 0
                    lgEAhh(compteurJours, iJournée).Y = 0
                    lgEAbr(compteurJours, iJournée).X = 0
                    lgEAbr(compteurJours, iJournée).Y = 0
                End If

                If xHP > (-0.02) And xHP < (LargeurCadre + 0.02) Then

                    lgEAhh(compteurJours, iJournée).X = xHP
                    lgEAhh(compteurJours, iJournée).Y = yHP

                    lgEAhh(compteurJours, iJournée).R = EqTpHL(i).R
                    lgEAhh(compteurJours, iJournée).V = EqTpHL(i).V
                    lgEAhh(compteurJours, iJournée).B = EqTpHL(i).B

                    lgEAbr(compteurJours, iJournée).X = xHP
                    lgEAbr(compteurJours, iJournée).Y = yHP

                    lgEAbr(compteurJours, iJournée).R = EqTpHL(i).R
                    lgEAbr(compteurJours, iJournée).V = EqTpHL(i).V
                    lgEAbr(compteurJours, iJournée).B = EqTpHL(i).B

                    If yHP > YSdC Then
                        lgEAhh(compteurJours, iJournée).X = 0
                        lgEAhh(compteurJours, iJournée).Y = 0
                        lgEAbr(compteurJours, iJournée).X = 0
                        lgEAbr(compteurJours, iJournée).Y = 0
                    End If

                    If yHP > HauteurTable Then
                        lgEAhh(compteurJours, iJournée).X = 0
                        lgEAhh(compteurJours, iJournée).Y = 0
                        lgEAbr(compteurJours, iJournée).X = 0
                        lgEAbr(compteurJours, iJournée).Y = 0
                    End If

                    If yHP < 0 Then
                        lgEAhh(compteurJours, iJournée).X = 0
                        lgEAhh(compteurJours, iJournée).Y = 0
                        lgEAbr(compteurJours, iJournée).X = 0
                        lgEAbr(compteurJours, iJournée).Y = 0
                    End If
                End If

                ' Both counters advance together, so iJournée stays 47 below i.
                iJournée = iJournée + 1
                i = i + 1


            Loop While i <= 96

            ' Resets the column for the next hour row; without this, the second row would write
            ' past column 49.
            iJournée = 1


        Next compteurJours

        '---------------------------------------------------------------------------------

        upNHH = NbHeures
        ' One slot per hour row, with index 0 unused.
        ReDim NHH(upNHH)

        ' Uses one fixed angle for every row, taken from JP_MAR_SEP and scaled like the table
        ' values, instead of a per-entry value.
        DérèglementAnHo = JP_MAR_SEP * cMaE

        For compteurJours = 1 To NbHeures

            HeureDemandée = (LgHPhiig + ((compteurJours - 1) * 1500)) / 1500 * 15
            DpHP = LgCor * (180 / Pi)

            '-----------------------------------------------------------------------------------------------------------------------------
            If Math.Abs(Longitude) <= Pi / 18 Then 'Ou 10°
                ' DpHPhh is not parsed in this pass; it still holds the correction of the last
                ' entry read, entry 96, so this pass depends on the second pass running first.
                AngleHoraireCorrigé = DpHPhh + DpHP
                deg = HeureDemandée - AngleHoraireCorrigé
            End If

            If Math.Abs(Longitude) > Pi / 18 Then deg = HeureDemandée - DpHPhh
            '-----------------------------------------------------------------------------------------------------------------------------


            CotAnHo = 1 / Math.Tan(deg * (Pi / 180))
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = Math.Atan(TanAtab)

            If Atab < 0 Then
                Atab = Atab + Pi 'l'azimuth tabulaire Atab représente la direction du soleil par rapport au NORD
                Azimuth = Pi + Atab
            End If

            If Atab > 0 Then Azimuth = Atab

            Sstyle = AtSst - Atab

            xSt = SousStyleinac * Math.Sin(Sstyle)
            ySt = SousStyleinac * Math.Cos(Sstyle)
            DistCentrexHP = Math.Sqrt(((Math.Abs(xSt)) ^ 2) + (StyleDroitinac ^ 2))
            Alpha = Math.Abs(Math.Atan(DistCentrexHP / ySt))
            If Math.Abs(PosStyleRécup - Azimuth) >= (Pi / 2) Then Alpha = Pi - Alpha '-- si oui on incine le swyle SUD vers le nord et on augmente bêta.

            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()

            If flagCalculRefusé = True Then Exit Sub


            DistCentreSt = Math.Sqrt((Math.Abs(XcentreINAC - xPA) ^ 2) + (Math.Abs(YcentreINAC - yPA) ^ 2)) 'sSh = distance entre le centre du cadran solaire et le sous-sttle.

            AtSsth = Alpha - (DérèglementAnHo * (Pi / 180))
            DistCentreHP = (DistCentrexHP * Math.Tan(AtSsth)) + ySt
            xHP = XcentreINAC + (DistCentreHP * Math.Sin(Atab)) 'Les coordonnées de l'heure principale.
            yHP = YcentreINAC + (DistCentreHP * Math.Cos(Atab))


            ' In this branch Heure is not assigned, so it keeps whatever the ReDim above gave it.
            If xHP <= -0.02 Or xHP >= (LargeurCadre + 0.02) Then
                NHH(compteurJours).x = 0
                NHH(compteurJours).y = 0
            End If

            If xHP > (-0.02) And xHP < (LargeurCadre + 0.02) Then

                ' The label is the hour angle divided by 15, so 45° gives "3". Points that leave
                ' the plate vertically lose the label again below.
                NHH(compteurJours).Heure = CStr(HeureDemandée / 15)
                NHH(compteurJours).x = xHP
                NHH(compteurJours).y = yHP


                If yHP > YSdC Then
                    NHH(compteurJours).Heure = Nothing
                    NHH(compteurJours).x = 0
                    NHH(compteurJours).y = 0
                End If

                If yHP > HauteurTable Then
                    NHH(compteurJours).Heure = Nothing
                    NHH(compteurJours).x = 0
                    NHH(compteurJours).y = 0
                End If

                If yHP < 0 Then
                    NHH(compteurJours).Heure = Nothing
                    NHH(compteurJours).x = 0
                    NHH(compteurJours).y = 0
                End If
            End If

        Next compteurJours
    End Sub


End Class
