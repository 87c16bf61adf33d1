' Computes, for each whole legal hour in a longitude range, where the style's shadow falls on the
' dial for a series of table entries, and fills the point arrays that the drawing code reads. The
' single method reads the dial's window bounds from DssTabH, refreshes the EqTpHL table, and snaps
' the range to whole hours. Three passes then repeat the same chain of hour angle, bearing, style
' angle and shadow length: entries 1 to 48 fill LgHPbr and LgHPhh, entries 48 to 96 fill lgEAbr
' and lgEAhh, and a last pass places one hour label per hour in NHH. A point left at (0, 0) marks
' a position that is not kept.
Imports System.Math

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

#Region "Heures légales"

    Private Sub HeuresLégalesHémiSUDfaceSUDOUESThh()
        ' table des heures et longitudes des fuseaux horaires (limites et centraux)

        Const Pi As Double = JP_Pi
        Const Degad As Double = Pi / 180
        Const Raddeg As Double = 180 / Pi
        ' RaEat is a right angle in radians, so the RaEat / 9 tests below compare Longitude (in
        ' radians) with 10 degrees.
        Const RaEat As Double = Pi / 2
        Dim J As Integer, I As Integer, Index As Integer
        Dim LgMin As Long, LgMax As Long

        Dim HeureTs As Double
        Dim TLgCorFuseau As String = ""
        Dim TMinCorFuseau As String = ""
        Dim CorFUS As String = ""
        Dim Sens As Double, LgCorFuseau As Double
        Dim TraiterEst As Boolean

        Dim H As Double
        Dim Y As Double
        Dim X As Double
        Dim S As Double
        Dim Phi As Double
        Dim EpsiE As Double     ' angle epsilon corrigé de la déclinaison
        Dim LgH As Double       'Longueur de l'hyperbole calculée
        Dim Epsi As Double      ' angle d'inclinaison du style sur midi (décliné ouest)


        Dim fsst, ux As Double

        Dim HhXmin, HhXmax, HhYh1, HhYh2 As Single
        'référence pour heures d'hiver
        HhXmin = DssTabH(1).x1
        HhXmax = DssTabH(4).x1
        HhYh1 = DssTabH(1).y1
        HhYh2 = DssTabH(2).y2
        ' Both calls run before any EqTpHL entry is read, so every pass below works on the
        ' refreshed table.
        TableauHeuresLégales()
        MiseAJourTableauHeuresLégales()

        LgMin = LgMinTrans
        LgMax = LgMaxTrans

        Dim RefHLmin, RefHLmax As Double
        ' 1500 units make one hour. LgMin is raised to the next multiple of 1500 unless it
        ' already is one: 4200 becomes 4500, and 4500 stays 4500.
        RefHLmin = Truncate(LgMin / 1500) * 1500
        If RefHLmin < LgMin Then
            LgMin = Truncate(LgMin / 1500) * 1500 + 1500
            NbHeures = ((LgMax - LgMin) / 1500) + 1
        End If
        If RefHLmin >= LgMin Then
            LgMin = Truncate(LgMin / 1500) * 1500
            NbHeures = ((LgMax - LgMin) / 1500) + 1
        End If
        ' LgMax is handled differently from LgMin. A value that is not a multiple is truncated and
        ' NbHeures is recomputed (10000 gives 9000). It is then a multiple, so the next test
        ' raises it to 10500 without touching NbHeures. With LgMin 4500 this gives NbHeures =
        ' (9000 - 4500) / 1500 + 1 = 4. LgMax is not read after this block.
        RefHLmax = Truncate(LgMax / 1500) * 1500
        If RefHLmax < LgMax Then
            LgMax = Truncate(LgMax / 1500) * 1500
            NbHeures = ((LgMax - LgMin) / 1500) + 1
        End If
        If RefHLmax >= LgMax Then
            LgMax = Truncate(LgMax / 1500) * 1500 + 1500
        End If
        ' ReDim without Preserve clears the arrays on every call, so a cell that is never written
        ' stays at X = 0, Y = 0. Row and column 0 are allocated but the loops start at 1.
        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)

        For I = 1 To NbHeures

            HeureDemandée = ((((LgMin + 1500 * (I - 1)) / 1500) * 15))      ' Heures légales entre 0 et 24
            ' LgCor is converted from radians to degrees. It is only used in the branch where the
            ' absolute longitude is 10 degrees or less.
            Phi = LgCor * Raddeg

            For J = 1 To 48

                ' Two fixed layouts are decoded: 6 characters take a 2-character first field and
                ' the field at positions 4 and 5, and 7 characters take a 3-character first field
                ' and the field at positions 5 and 6. Any other length keeps the fields from the
                ' previous entry.
                If Len(EqTpHL(J).EqCorrection) = 6 Then
                    TLgCorFuseau = Mid$(EqTpHL(J).EqCorrection, 1, 2)
                    TMinCorFuseau = Mid$(EqTpHL(J).EqCorrection, 4, 2)
                End If

                If Len(EqTpHL(J).EqCorrection) = 7 Then
                    TLgCorFuseau = Mid$(EqTpHL(J).EqCorrection, 1, 3)
                    TMinCorFuseau = Mid$(EqTpHL(J).EqCorrection, 5, 2)
                End If

                Tx2 = TLgCorFuseau
                Tx3 = TMinCorFuseau

                ' The sign comes from the first field only. "-0" needs its own test because
                ' Val("-0") is 0 and would otherwise lose the minus sign.
                If Val(Tx2) >= 0 Then TraiterEst = False
                If Val(Tx2) < 0 Then TraiterEst = True
                If Tx2 = "-0" Then TraiterEst = True
                ' The first field is scaled by 15/60 and the second by 15/3600, both as absolute
                ' values: a first field of 12 gives 3 degrees and a second field of 30 gives
                ' 0.125. The sign is applied to the total afterwards.
                LgCorFuseau = (Abs(Val(Tx2) / 60 * 15)) + (Abs(Val(Tx3) / 60 * 15 / 60))
                If TraiterEst = True Then
                    LgCorFuseau = -LgCorFuseau
                    TraiterEst = False
                End If

                ' Near the reference meridian, both the correction and Phi are subtracted: 180 -
                ' (3 + 2) = 175 degrees. Otherwise only the correction is subtracted.
                If (Abs(Longitude)) <= RaEat / 9 Then   ' 1/9 de l'angle droit en rad 
                    ux = LgCorFuseau + Phi
                    HeureTs = HeureDemandée - ux     ' en degrés
                End If
                If (Abs(Longitude)) > RaEat / 9 Then    ' differentiation heures légales HE et HS
                    HeureTs = HeureDemandée - LgCorFuseau     ' en degrés
                End If


                ' The declination text uses the same two layouts, read as whole degrees and
                ' minutes. The variables named for the zone fields are reused to hold them.
                If Len(EqTpHL(J).EqDeclinaison) = 6 Then
                    CorFUS = Mid$(EqTpHL(J).EqDeclinaison, 1, 2)
                    TLgCorFuseau = Mid$(EqTpHL(J).EqDeclinaison, 4, 2)
                End If

                If Len(EqTpHL(J).EqDeclinaison) = 7 Then
                    CorFUS = Mid$(EqTpHL(J).EqDeclinaison, 1, 3)
                    TLgCorFuseau = Mid$(EqTpHL(J).EqDeclinaison, 5, 2)
                End If

                Tx1 = CorFUS
                Tx2 = TLgCorFuseau
                ' The minutes take the sign of the degree field: -5 and 30 give -5.5. "-0" with 30
                ' first passes the >= 0 test and gives +0.5, then the third line turns it into
                ' -0.5.
                If Val(Tx1) < 0 Then Sens = Val(Tx1) - (Val(Tx2) / 60) ' en degrés
                If Val(Tx1) >= 0 Then Sens = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then Sens = -(Val(Tx1) + (Val(Tx2) / 60))
                Sens = Sens * cMaE    ' cMaE = 1 Nord, -1 Sud

                CotAnHo = 1.0 / Tan((HeureTs * Degad))

                If flagGreenwich Then CotAnHo = 1.0 / Tan((HeureTs * Degad) + EpsiGrw)

                ' TanAtab combines the hour angle with the latitude and declination sines and
                ' cosines prepared elsewhere. Its arctangent, negated and in degrees, is the
                ' bearing before the quadrant is chosen.
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Atan(TanAtab) * Raddeg

                ' Atan only returns -90 to 90. The nudge keeps noon off zero, and Origine chooses
                ' the half-plane. Before noon, Atab <= 0 takes Origine 360 so the gisement lies
                ' beyond 270.
                If HeureTs = 180 Then ' Midi
                    Atab = Atab + 0.0003
                    Origine = 180.0
                End If
                If HeureTs <= 180 And Atab > 0 Then Origine = 180.0
                If HeureTs > 180 And Atab < 0 Then Origine = 180.0
                If HeureTs > 180 And Atab >= 0 Then Origine = 0.0
                If HeureTs < 180 And Atab <= 0 Then Origine = 360.0

                ' Traced examples: HeureTs 150 with Atab -30 gives Origine 360 and Gisement 330.
                ' HeureTs 210 with Atab 30 gives 0 + 30 = 30, and with Atab -30 gives 180 - 30 =
                ' 150.
                Gisement = Origine + Atab
                ' The integer part of the bearing is kept for the >= 270 horizon test below.
                Tx1 = Int(Abs(Gisement))

                Atab = -Atab

                AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))

                ' Atab is re-expressed for the shadow geometry. An afternoon value of 30 after
                ' negation becomes -(180 - 30) = -150. A morning value of -30 becomes 180 - 30 =
                ' 150. At noon, 180 is added.
                If HeureTs = 180.0 Then Atab = Atab + 180.0
                If HeureTs > 180 And Atab > 0 Then Atab = -(90.0 + (90.0 - Atab))
                If HeureTs <= 180 And Atab < 0 Then Atab = 90.0 + Atab + 90.0

                ' The horizon allowance grows as the remapped angle nears 90 degrees: at 60
                ' degrees, cos = 0.5, so the limit is twice DeltaHorizon.
                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * Degad))
                fsst = AtSst - (Atab * Degad)       ' AtSst = Atan(Sin(Declinaison) / Tan(Latitude))
                ' Sst is projected along fsst. H feeds the style slant S together with Sd, and Y
                ' is added back to the shadow length below.
                H = Sst * Sin(fsst)
                Y = Sst * Cos(fsst)


                S = System.Math.Sqrt((H ^ 2) + (Sd ^ 2))
                ' Abs(Atan) keeps Epsi between 0 and 90 degrees. The next test switches it to the
                ' obtuse angle when the style position and the bearing are 90 degrees or more
                ' apart.
                Epsi = Abs(Atan(S / Y))         ' angle epsilon (inclinaison du style)

                If Abs(RécupPosStyle - Gisement) >= 90 Then Epsi = Pi - Epsi
                ' on calcule que la demie droite coté Soleil (EPSI + E)
                ' pas coté Nord (Epsi - E), cette direction ne sert pas pour l'ombre
                EpsiE = Epsi + (Sens * Degad)

                ' The shadow length is turned into plane coordinates from the bearing: 0 degrees
                ' lies on +Y and 90 degrees on +X.
                LgH = S * Tan(EpsiE) + Y   ' distance ombre du style/centre
                X = LgH * Sin(Gisement * Degad)    ' en longueur
                Y = LgH * Cos(Gisement * Degad)    ' en longueur

                ' A point is rejected if it lies beyond LimRDec, if its length is negative, or if
                ' it lies past the horizon limit with a bearing of 270 degrees or more or under 90
                ' degrees. Only kept points get the entry's colour.
                If LgH > LimRDec Then
                    LgHPbr(I, J).X = 0 : LgHPbr(I, J).Y = 0
                ElseIf LgH < 0 Then
                    LgHPbr(I, J).X = 0 : LgHPbr(I, J).Y = 0
                ElseIf LgH > LimiteHorizon And CInt(Tx1) >= 270 Then
                    LgHPbr(I, J).X = 0 : LgHPbr(I, J).Y = 0
                ElseIf LgH > LimiteHorizon And CSng(Gisement * Degad) < RaEat Then
                    LgHPbr(I, J).X = 0 : LgHPbr(I, J).Y = 0
                Else
                    LgHPbr(I, J).X = X
                    LgHPbr(I, J).Y = Y
                    LgHPbr(I, J).R = EqTpHL(J).R
                    LgHPbr(I, J).V = EqTpHL(J).V
                    LgHPbr(I, J).B = EqTpHL(J).B
                End If
                ' avec un écart HhXmin HhYh1 HhXmax HhYh2
                If X <= HhXmin Or X >= HhXmax Then
                    LgHPhh(I, J).X = 0 : LgHPhh(I, J).Y = 0 : End If
                If X > HhXmin And X < HhXmax Then
                    LgHPhh(I, J).X = X
                    LgHPhh(I, J).Y = Y
                    LgHPhh(I, J).R = EqTpHL(J).R
                    LgHPhh(I, J).V = EqTpHL(J).V
                    LgHPhh(I, J).B = EqTpHL(J).B
                    ' en module1 x>=hhxmin and x<=hhxmax + alentours (double pour l'année)
                    ' les limites du cadran sont définies en module1 y1 y2 ySd
                    If Y > ySd Then
                        LgHPhh(I, J).X = 0 : LgHPhh(I, J).Y = 0 : End If
                    If Y > HhYh2 Then
                        LgHPhh(I, J).X = 0 : LgHPhh(I, J).Y = 0 : End If
                    If Y < HhYh1 Then
                        LgHPhh(I, J).X = 0 : LgHPhh(I, J).Y = 0 : End If

                    ' On the negative-X side, points above -St / 2 are also removed.
                    If X < 0 And Y > -St / 2 Then
                        LgHPhh(I, J).X = 0 : LgHPhh(I, J).Y = 0 : End If

                End If

            Next J

        Next I
        'enregistrement des équations Heures légales
        Index = 1
        ReDim lgEAbr(NbHeures, 49)
        ReDim lgEAhh(NbHeures, 49)


        For I = 1 To NbHeures

            HeureDemandée = ((((LgMin + 1500 * (I - 1)) / 1500) * 15))      ' Heures légales entre 0 et 24
            Phi = LgCor * Raddeg

            ' Entry 48 is processed in both passes: it is the last column of LgHPbr and the first
            ' column of lgEAbr.
            For J = 48 To 96

                If Len(EqTpHL(J).EqCorrection) = 6 Then
                    TLgCorFuseau = Mid$(EqTpHL(J).EqCorrection, 1, 2)
                    TMinCorFuseau = Mid$(EqTpHL(J).EqCorrection, 4, 2)
                End If

                If Len(EqTpHL(J).EqCorrection) = 7 Then
                    TLgCorFuseau = Mid$(EqTpHL(J).EqCorrection, 1, 3)
                    TMinCorFuseau = Mid$(EqTpHL(J).EqCorrection, 5, 2)
                End If

                Tx2 = TLgCorFuseau
                Tx3 = TMinCorFuseau

                If Val(Tx2) >= 0 Then TraiterEst = False
                If Val(Tx2) < 0 Then TraiterEst = True
                If Tx2 = "-0" Then TraiterEst = True
                LgCorFuseau = (Abs(Val(Tx2) / 60 * 15)) + (Abs(Val(Tx3) / 60 * 15 / 60))
                If TraiterEst = True Then
                    LgCorFuseau = -LgCorFuseau
                    TraiterEst = False
                End If

                If (Abs(Longitude)) <= RaEat / 9 Then   ' 1/9 de l'angle droit en rad   
                    ux = LgCorFuseau + Phi
                    HeureTs = HeureDemandée - ux     ' en degrés
                End If
                If (Abs(Longitude)) > RaEat / 9 Then    ' différentiation heures légales HE et HS
                    HeureTs = HeureDemandée - LgCorFuseau     ' en degrés
                End If

                If Len(EqTpHL(J).EqDeclinaison) = 6 Then
                    CorFUS = Mid$(EqTpHL(J).EqDeclinaison, 1, 2)
                    TLgCorFuseau = Mid$(EqTpHL(J).EqDeclinaison, 4, 2)
                End If

                If Len(EqTpHL(J).EqDeclinaison) = 7 Then
                    CorFUS = Mid$(EqTpHL(J).EqDeclinaison, 1, 3)
                    TLgCorFuseau = Mid$(EqTpHL(J).EqDeclinaison, 5, 2)
                End If

                Tx1 = CorFUS
                Tx2 = TLgCorFuseau

                If Val(Tx1) < 0 Then Sens = Val(Tx1) - (Val(Tx2) / 60) ' en degrés
                If Val(Tx1) >= 0 Then Sens = Val(Tx1) + (Val(Tx2) / 60)
                If Tx1 = "-0" Then Sens = -(Val(Tx1) + (Val(Tx2) / 60))
                Sens = Sens * cMaE    ' cMaE = 1 Nord, -1 Sud

                CotAnHo = 1.0 / Tan((HeureTs * Degad))
                If flagGreenwich Then CotAnHo = 1.0 / Tan((HeureTs * Degad) + EpsiGrw)

                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Atan(TanAtab) * Raddeg

                If HeureTs = 180 Then ' Midi
                    Atab = Atab + 0.0003
                    Origine = 180.0
                End If
                If HeureTs <= 180 And Atab > 0 Then Origine = 180.0
                If HeureTs > 180 And Atab < 0 Then Origine = 180.0
                If HeureTs > 180 And Atab >= 0 Then Origine = 0.0
                If HeureTs < 180 And Atab <= 0 Then Origine = 360.0

                Gisement = Origine + Atab
                Tx1 = Int(Abs(Gisement))

                Atab = -Atab

                AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))

                If HeureTs = 180.0 Then Atab = Atab + 180.0
                If HeureTs > 180 And Atab > 0 Then Atab = -(90.0 + (90.0 - Atab))
                If HeureTs <= 180 And Atab < 0 Then Atab = 90.0 + Atab + 90.0

                LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * Degad))
                fsst = AtSst - (Atab * Degad)       ' AtSst = Atan(Sin(Declinaison) / Tan(Latitude))
                H = Sst * Sin(fsst)
                Y = Sst * Cos(fsst)


                S = System.Math.Sqrt((H ^ 2) + (Sd ^ 2))
                Epsi = Abs(Atan(S / Y))         ' angle epsilon (inclinaison du style)

                If Abs(RécupPosStyle - Gisement) >= 90 Then Epsi = Pi - Epsi
                ' on calcule que la demie droite coté Soleil (EPSI + E)
                ' pas coté Nord (Epsi - E), cette direction ne sert pas pour l'ombre
                EpsiE = Epsi + (Sens * Degad)

                LgH = S * Tan(EpsiE) + Y   ' distance ombre du style/centre
                X = LgH * Sin(Gisement * Degad)    ' en longueur
                Y = LgH * Cos(Gisement * Degad)    ' en longueur

                ' Same rejection rules as the first pass, written to column Index rather than J.
                If LgH > LimRDec Then
                    lgEAbr(I, Index).X = 0 : lgEAbr(I, Index).Y = 0
                ElseIf LgH < 0 Then
                    lgEAbr(I, Index).X = 0 : lgEAbr(I, Index).Y = 0
                ElseIf LgH > LimiteHorizon And CInt(Tx1) >= 270 Then
                    lgEAbr(I, Index).X = 0 : lgEAbr(I, Index).Y = 0
                ElseIf LgH > LimiteHorizon And CSng(Gisement * Degad) < RaEat Then
                    lgEAbr(I, Index).X = 0 : lgEAbr(I, Index).Y = 0
                Else
                    lgEAbr(I, Index).X = X
                    lgEAbr(I, Index).Y = Y
                    lgEAbr(I, Index).R = EqTpHL(J).R
                    lgEAbr(I, Index).V = EqTpHL(J).V
                    lgEAbr(I, Index).B = EqTpHL(J).B
                End If

                ' avec un écart HhXmin HhYh1 HhXmax HhYh2
                If X <= HhXmin Or X >= HhXmax Then
                    lgEAhh(I, Index).X = 0 : lgEAhh(I, Index).Y = 0 : End If
                If X > HhXmin And X < HhXmax Then
                    lgEAhh(I, Index).X = X
                    lgEAhh(I, Index).Y = Y
                    lgEAhh(I, Index).R = EqTpHL(J).R
                    lgEAhh(I, Index).V = EqTpHL(J).V
                    lgEAhh(I, Index).B = EqTpHL(J).B
                    'en module1 x>=hhxmin and x<=hhxmax + alentours (double pour l'année)
                    ' les limites du cadran sont définies en module1 y1 y2 ySd
                    If Y > ySd Then
                        lgEAhh(I, Index).X = 0 : lgEAhh(I, Index).Y = 0 : End If
                    If Y > HhYh2 Then
                        lgEAhh(I, Index).X = 0 : lgEAhh(I, Index).Y = 0 : End If
                    If Y < HhYh1 Then
                        lgEAhh(I, Index).X = 0 : lgEAhh(I, Index).Y = 0 : End If

                    If X < 0 And Y > -St / 2 Then
                        lgEAhh(I, Index).X = 0 : lgEAhh(I, Index).Y = 0 : End If

                End If

                Index += 1

            Next J
            ' Index is reset for the next hour, so every row starts again at column 1.
            Index = 1

        Next I
        ' Heures numériques Border et Heures en faces HH
        upNHH = NbHeures
        ReDim NHH(upNHH)
        ' The labels use one fixed declination, scaled by the hemisphere sign, instead of a
        ' per-entry declination.
        Sens = JP_JAN_NOV * cMaE                               ' 0 à 14.8964054

        For I = 1 To NbHeures

            HeureDemandée = ((((LgMin + 1500 * (I - 1)) / 1500) * 15))      ' Heures légales entre 0 et 24
            Phi = LgCor * Raddeg

            ' No entry is parsed in this pass, so LgCorFuseau still holds the value decoded for
            ' entry 96 at the end of the previous pass.
            If (Abs(Longitude)) <= RaEat / 9 Then   ' 1/9 de l'angle droit en rad   
                ux = LgCorFuseau + Phi
                HeureTs = HeureDemandée - ux     ' en degrés
            End If
            If (Abs(Longitude)) > RaEat / 9 Then    ' différentiation heures légales HE et HS
                HeureTs = HeureDemandée - LgCorFuseau     ' en degrés
            End If

            CotAnHo = 1.0 / Tan((HeureTs * Degad))
            If flagGreenwich Then CotAnHo = 1.0 / Tan((HeureTs * Degad) + EpsiGrw)

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Atan(TanAtab) * Raddeg

            If HeureTs = 180 Then ' Midi
                Atab = Atab + 0.0003
                Origine = 180.0
            End If
            If HeureTs <= 180 And Atab > 0 Then Origine = 180.0
            If HeureTs > 180 And Atab < 0 Then Origine = 180.0
            If HeureTs > 180 And Atab >= 0 Then Origine = 0.0
            If HeureTs < 180 And Atab <= 0 Then Origine = 360.0

            Gisement = Origine + Atab

            Atab = -Atab

            AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))

            If HeureTs = 180.0 Then Atab = Atab + 180.0
            If HeureTs > 180 And Atab > 0 Then Atab = -(90.0 + (90.0 - Atab))
            If HeureTs <= 180 And Atab < 0 Then Atab = 90.0 + Atab + 90.0

            LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * Degad))
            fsst = AtSst - (Atab * Degad)       ' AtSst = Atan(Sin(Declinaison) / Tan(Latitude))
            H = Sst * Sin(fsst)
            Y = Sst * Cos(fsst)


            S = System.Math.Sqrt((H ^ 2) + (Sd ^ 2))
            Epsi = Abs(Atan(S / Y))         ' angle epsilon (inclinaison du style)

            If Abs(RécupPosStyle - Gisement) >= 90 Then Epsi = Pi - Epsi
            EpsiE = Epsi + (Sens * Degad)

            LgH = S * Tan(EpsiE) + Y    ' distance ombre du style/centre
            X = LgH * Sin(Gisement * Degad)    ' en longueur
            Y = LgH * Cos(Gisement * Degad)    ' en longueur

            ' This pass applies only the window tests. The LimRDec, negative-length and horizon
            ' checks used for the curves are not applied.
            If X <= HhXmin Or X >= HhXmax Then
                NHH(I).x = 0 : NHH(I).y = 0 : End If
            If X > HhXmin And X < HhXmax Then
                ' The label is the hour number: 45 degrees / 15 gives "3". A label outside the
                ' window keeps the Nothing it was given by ReDim.
                NHH(I).Heure = CStr(HeureDemandée / 15)
                NHH(I).x = X
                NHH(I).y = Y
                ' A label zeroed by any Y limit has its text cleared as well, so drawing code can
                ' skip it on Heure alone.
                If Y > ySd Then
                    NHH(I).Heure = Nothing
                    NHH(I).x = 0 : NHH(I).y = 0 : End If

                If Y > HhYh2 Then
                    NHH(I).Heure = Nothing
                    NHH(I).x = 0 : NHH(I).y = 0 : End If

                If Y < HhYh1 Then
                    NHH(I).Heure = Nothing
                    NHH(I).x = 0 : NHH(I).y = 0 : End If

            End If
        Next I

    End Sub

#End Region

End Class
