Partial Public Class frmParamCadran

    Inherits System.Windows.Forms.Form
#Region "Calcul des Heures Légales"
    Private Sub HeuresLégalesHémiSUDfaceSUDEST()
        Dim a As Integer
        Dim AriH, Ah1, Hter, Hsup, Hterr, Hinf, SousLat, LisThéDec As Double
        Dim TxD, Tx, TxM As String
        TxD = "" : Tx = "" : TxM = ""
        MiseAJourTableauHeuresLégales()
        lblAvertissement.Visible = True
        upHleg = upEqTpHL   ' UPPER de l'Equation temps des Heures Légales
        ReDim HLeg(upHleg)      ' HLeg est un tableau de enregistrements qui contient les heures légales du jour

        HeureDemandée = HeureDemandée * JP_RDD
        Dim LiEqT As Double
        Dim Dec As Double
        Dim Posi As Boolean
        Dim LgCorDeg As Double
        LgCorDeg = LgCor * JP_RDD
        Dim Lh, Tmp As Double

        For a = 1 To upEqTpHL
            ' Only corrections 6 or 7 characters long are read; any other length keeps the values
            ' read for the previous row.
            If Len(EqTpHL(a).EqCorrection) = 6 Then
                Tx = Mid$(EqTpHL(a).EqCorrection, 1, 2)  ' lecture des deux premiers caractères de EqTempsHeuresLégales
                TxM = Mid$(EqTpHL(a).EqCorrection, 4, 2)
            End If
            If Len(EqTpHL(a).EqCorrection) = 7 Then
                Tx = Mid$(EqTpHL(a).EqCorrection, 1, 3)
                TxM = Mid$(EqTpHL(a).EqCorrection, 5, 2)
            End If
            Tx2 = Tx : Tx3 = TxM
            If Val(Tx2) >= 0 Then
                Posi = False
                HLeg(a).mp = 2
            End If
            If Val(Tx2) < 0 Then
                Posi = True
                HLeg(a).mp = 1
            End If
            ' Val("-0") is 0, so the sign test above would count a row such as "-0m 30" as
            ' positive; this restores the negative sign.
            If Tx2 = "-0" Then
                Posi = True
                HLeg(a).mp = 1
            End If
            ' This converts the minutes and seconds of time into degrees, at 1 minute = 0.25°. For
            ' "-12m 30": 12/60*15 = 3 and 30/60*15/60 = 0.125, so 3.125, then negated to -3.125.
            LiEqT = (Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60))
            If Posi = True Then
                LiEqT = -LiEqT
                Posi = False
            End If
            'calcul de l'heure légale
            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                Lh = LiEqT + LgCorDeg
                AriH = HeureDemandée - Lh
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then AriH = HeureDemandée - LiEqT
            Tx1 = Int(AriH / 15)
            ' One degree is 4 minutes of time. The small constant keeps Int from rounding an exact
            ' value down, e.g. 47.5° gives 3h 10m 0s.
            Tx2 = Int((AriH - Val(Tx1) * 15) * 4)            ' Traduction en H, mn et s 
            Tx3 = (((AriH - Val(Tx1) * 15) * 60) - (Val(Tx2) * 15)) * 4 + 0.00000001
            Tx4 = Int(Tx3)
            EqTpHL(a).EqHeure = Tx1 + "h " + Tx2 + "m " + Tx4 + "s"
            ' When Lh is exactly 0, neither branch runs and EqCorrection keeps its text as read.
            If Lh > 0 Then
                ' Only minutes and seconds are shown, so whole hours of a correction of 15° or
                ' more are dropped.
                Tx1 = Int(Lh / 15)
                Tx2 = Int((Lh - Val(Tx1) * 15) * 4)
                Tx3 = (((Lh - Val(Tx1) * 15) * 60) - (Val(Tx2) * 15)) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format$(Val(Tx2), "#00")
                Tx4 = Format$(Val(Tx4), "#00")
                EqTpHL(a).EqCorrection = "+ " + Tx2 + "m " + Tx4 + "s"
            End If
            If Lh < 0 Then
                Tmp = -Lh
                Tx1 = Int(Tmp / 15)
                Tx2 = Int((Tmp - Val(Tx1) * 15) * 4)
                Tx3 = (((Tmp - Val(Tx1) * 15) * 60) - (Val(Tx2) * 15)) * 4 + 0.00000001
                Tx4 = Int(Tx3)
                Tx2 = Format$(Val(Tx2), "#00")
                Tx4 = Format$(Val(Tx4), "#00")
                EqTpHL(a).EqCorrection = "- " + Tx2 + "m " + Tx4 + "s"
            End If

            'calcul de la déclinaison en décimal
            If Len(EqTpHL(a).EqDeclinaison) = 6 Then
                TxD = Mid$(EqTpHL(a).EqDeclinaison, 1, 2)  ' lecture des deux premiers caractères de EqDéclinaison
                Tx = Mid$(EqTpHL(a).EqDeclinaison, 4, 2)
            End If
            If Len(EqTpHL(a).EqDeclinaison) = 7 Then
                TxD = Mid$(EqTpHL(a).EqDeclinaison, 1, 3)
                Tx = Mid$(EqTpHL(a).EqDeclinaison, 5, 2)
            End If
            Tx1 = TxD : Tx2 = Tx
            If Val(Tx1) < 0 Then Dec = Val(Tx1) - Val(Tx2) / 60
            If Val(Tx1) >= 0 Then Dec = Val(Tx1) + Val(Tx2) / 60
            ' This makes "-0 30" give -0.5 rather than +0.5.
            If Tx1 = "-0" Then Dec = -(Val(Tx1) + Val(Tx2) / 60)
            Dec = Dec * cMaE
            ' calcul par défaut

            CotAnHo = 1 / Math.Tan(AriH * JP_DDR)               'cotangente de AnHo en radian
            If flagGreenwich = True Then CotAnHo = 1 / Math.Tan(AriH * JP_DDR + EpsiGrw)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)         ' tangente de Atab
            Atab = -Math.Atan(TanAtab) * JP_RDD                  ' calcul GH

            ' Combinations not listed, such as AriH above 180 with Atab >= 0, keep the Origine of
            ' the previous row.
            If AriH < 180 And Atab < 0 Then Origine = 360                 ' origines GISEMENT-VERTICAL
            If AriH <= 180 And Atab >= 0 Then Origine = 180               ' origines GISEMENT-VERTICAL
            If AriH > 180 And Atab < 0 Then                               ' origines GISEMENT-VERTICAL
                Origine = 180
                FlagRapporteurExtraM = True                                ' origines Verticale-Horizontale
            End If
            Gisement = Origine + Atab                       ' calcul du GISEMENT

            '            P = Gis°-centre. RAPPORTEUR
            HLeg(a).P = Gisement * JP_DDR

            Tx1 = Int(Math.Abs(Gisement))                   ' sauvegarde des degrés
            Tmp = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)   ' sauvegarde des minutes
            Tx2 = Format$(Tmp, "00")
            '     calcul des directions axiale et excentrée du cadran
            '            P = Gis°-centre. RAPPORTEUR
            HLeg(a).P = Gisement * JP_DDR
            '     conversion du rapporteur en degrés et minutes
            Tx1 = Int(Math.Abs(Gisement))
            Tmp = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format$(Tmp, "00")
            If flagOptDegSex = True Then
                If (a = 18000 And flagGreenwich = False) Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If
                EqTpHL(a).EqAPosition = Tx1 + "°" + Tx2 + "'"
            Else
                If flagOptDegSex = False Then
                    ' This converts degrees to grads (400/360), so 180° gives 200.
                    Tmp = Gisement * JP_DDG
                    If (a = 18000 And flagGreenwich = False) Then Tmp = 200
                    EqTpHL(a).EqAPosition = Format$(Tmp, "#.00")
                End If
            End If
            ' calcul des gisements  
            If Gisement >= 0 And Gisement <= 45 Then EqTpHL(a).EqTouC = "H"
            If Gisement > 45 And Gisement <= 135 Then EqTpHL(a).EqTouC = "V"
            If Gisement > 135 And Gisement <= 225 Then EqTpHL(a).EqTouC = "H"
            If Gisement > 225 And Gisement <= 315 Then EqTpHL(a).EqTouC = "V"
            If Gisement > 315 And Gisement <= 380 Then EqTpHL(a).EqTouC = "H"
            ' calcul de report
            If Gisement > 90 And Gisement <= 180 Then
                ' The tangent or the cotangent is taken, whichever is at most 1 in magnitude, so
                ' the offset stays within the txtReport length. When no case matches, Report keeps
                ' its earlier value.
                If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab < -45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                EqTpHL(a).EqRpt = Format$(Report, "#0.0000 ")
            End If
            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                EqTpHL(a).EqRpt = Format$(Report, "#0.0000 ")
            End If
            If Gisement > 270 And Gisement <= 380 Then
                If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(txtReport.Text))
                If Atab < -45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                EqTpHL(a).EqRpt = Format$(Report, "#0.0000 ")
            End If
            '     conversion en degrés, minutes et secondes de ANGLE HORAIRE AXIAL ( Atab )
            Tx1 = Int(Math.Abs(Atab))                       'sauvegarde des degrés
            Tmp = Int((Math.Abs(Atab) - Val(Tx1)) * 60)     'sauvegarde des minutes
            Tx2 = Format$(Tmp, "00")                        'conversion des minutes en 2 chiffres
            Tmp = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)       'sauvegarde des secondes
            Tx3 = Format$(Tmp, "00")                        'conversion des secondes en 2 chiffres
            If Atab < 0 Then EqTpHL(a).EqAhor = "-" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            ' An angle shown as zero is written without a sign.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then EqTpHL(a).EqAhor = Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            If Atab > 0 Then EqTpHL(a).EqAhor = "+" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            '     formattage de la tangente axiale
            If Math.Abs(TanAtab) > 1 Then EqTpHL(a).EqTgAHor = Format$(-(1 / TanAtab), "#0.00000")
            If Math.Abs(TanAtab) <= 1 Then EqTpHL(a).EqTgAHor = Format$(-TanAtab, "#0.00000")
            '     positionnement de l'heure symétrique par rapport à la médiane
            Atab = -Atab
            AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))   '   ATSST
            ' This mirrors the angle about the median and maps it to 0–360°, e.g. -30 becomes 150.
            If Atab < 0 Then Atab = 90 + Atab + 90
            If AriH > 180 And Atab > 0 Then Atab = Atab + 180
            ' cas des cadrans hémi sud-est et sud-ouest    -----------------------------------------------------------------------------
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))
            ' ajoutée :Considérons Ah-sst le déphasage gnomonique
            Ah1 = AtSst - Atab * JP_DDR
            ' ajoutée :Calcul de l'arête (a1) du style
            Hter = Sst * Math.Sin(Ah1)
            Hterr = Sst * Math.Cos(Ah1)
            Hsup = Math.Sqrt((Hter ^ 2) + (Sd ^ 2))
            Hinf = Math.Abs(Math.Atan(Hsup / Hterr))
            ' ajoutée :L'arête gauche du style
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Hinf = JP_Pi - Hinf
            SousLat = Hinf + Dec * JP_DDR
            ' ajoutée 'Evaluation de la limite de la déclinaison
            LisThéDec = Hsup * Math.Tan(SousLat) + Hterr
            ' The markers are "x" past the declination limit, "|" for a negative length and "o"
            ' past the horizon. S is 0 for every marked row.
            If LisThéDec > LimRDec Then
                EqTpHL(a).EqIntersection = "    x    "
                EqTpHL(a).S = 0
            ElseIf LisThéDec < 0 Then
                EqTpHL(a).EqIntersection = "    |    "
                EqTpHL(a).S = 0
            ElseIf LisThéDec > LimiteHorizon And Int(Math.Abs(Gisement)) >= 270 Then
                EqTpHL(a).EqIntersection = "    o    "
                EqTpHL(a).S = 0
            ElseIf LisThéDec > LimiteHorizon And HLeg(a).P > jp_270 Then
                EqTpHL(a).EqIntersection = "    o    "
                EqTpHL(a).S = 0
            Else
                EqTpHL(a).EqIntersection = Format$(LisThéDec, "#0.0000")
                EqTpHL(a).S = LisThéDec
            End If
        Next a
        ' The filter runs once, after every row has been filled.
        FiltreHeuresLégalesSud()
    End Sub 'HeuresLégalesHémiSUDfaceSUDEST()
#End Region
End Class
