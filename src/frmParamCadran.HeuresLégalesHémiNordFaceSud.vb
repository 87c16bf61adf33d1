Option Strict Off
Option Explicit On
Partial Class frmParamCadran
    Inherits System.Windows.Forms.Form

    '===============
    '=========grille des heures légales selon p et S
    '===============
    Private Sub HeuresLégalesHémiNordFaceSud()
        Dim i As Integer '= l'indice de la boucle
        Dim HTabet As Double = 0 'heure tabulaire en degrés (sur la droite)
        Dim AngleDExterne, Rx, Zx, Yx, Ve6shv, Vg, R2 As Double
        Dim strTx1 As String
        Dim strTx2 As String
        Dim strTx3 As String

        strTx1 = ""
        strTx2 = ""
        strTx3 = ""
        MiseAJourTableauHeuresLégales()
        lblAvertissement.Visible = True

        upHleg = upEqTpHL
        ' ReDim without Preserve clears earlier results. The loop starts at 1, so element 0 is
        ' unused.
        ReDim HLeg(upHleg) 'Pour des masques réduits
        ' This converts the field itself from radians to degrees, so the field must hold radians
        ' each time this method is entered.
        HeureDemandée = HeureDemandée * JP_RDD

        Dim CorrectionEqTemps As Double 'correction de l'équation du temps en degrés
        Dim angleDeclinaison As Double 'angle de déclinaison en degrés (sud = -, nord = +)
        Dim flagNeg As Boolean 'false si Val(Tx2) >= 0, true si Val(Tx2) < 0
        Dim LgCorDeg As Double 'Longitude apparente en degrés

        LgCorDeg = LgCor * JP_RDD

        Dim HRdec As Double 'heure corrigée avec l'heure tabulaire est converti en degrés (sur la droite)
        Dim dblTemp As Double

        For i = 1 To upEqTpHL

            ' A 6-character text holds two-character minutes at 1 and seconds at 4. A 7-character
            ' text holds a three-character minute field at 1 and seconds at 5. Any other length
            ' reuses the fields from the previous date.
            If Len(EqTpHL(i).EqCorrection) = 6 Then 'indice dans le texte de l'élément ayant l'heure contenue dans la string
                strTx2 = Mid$(EqTpHL(i).EqCorrection, 1, 2) 'déterminer le 2ème élément (minutes) extrait le nombre de minute
                strTx3 = Mid$(EqTpHL(i).EqCorrection, 4, 2) 'déterminer le 3ème élément (secondes) extrait le nombre de secondes
            End If

            If Len(EqTpHL(i).EqCorrection) = 7 Then strTx2 = Mid$(EqTpHL(i).EqCorrection, 1, 3) : strTx3 = Mid$(EqTpHL(i).EqCorrection, 5, 2)

            Tx2 = strTx2
            Tx3 = strTx3

            If Val(Tx2) >= 0 Then flagNeg = False : HLeg(i).mp = 2
            If Val(Tx2) < 0 Then flagNeg = True : HLeg(i).mp = 1
            ' Val("-0") is 0, so without this test a negative correction under one minute would be
            ' read as positive.
            If Tx2 = "-0" Then flagNeg = True : HLeg(i).mp = 1

            'Ramener la correction en minutes en degrés
            CorrectionEqTemps = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)

            ' The parts are summed as magnitudes and the sign is applied here. At 15° per hour, -3
            ' min 30 s gives -(0.75 + 0.125) = -0.875°.
            If flagNeg = True Then
                CorrectionEqTemps = -CorrectionEqTemps
                flagNeg = False
            End If

            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                HRdec = CorrectionEqTemps + LgCorDeg 'heure corrigée avec l'heure tabulaire est convertie en degrés (sur la droite)
                HTabet = HeureDemandée - HRdec
            End If

            ' Longitude is in radians, and 0.17453292519943278 rad is 10°. Beyond ±10° HRdec is
            ' never set and stays 0, so neither branch below runs and EqCorrection keeps its
            ' parsed text.
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                HTabet = HeureDemandée - CorrectionEqTemps
            End If

            'Heure tabulaire convertie en heures, minutes, secondes
            Tx1 = Int(HTabet / 15) 'déterminer le 1er élément (heures) convertit en dms degrés minutes secondes
            Tx2 = Int((HTabet - Val(Tx1) * 15) * 4) 'déterminer le 2ème élément, extrait le nombre de minutes
            ' The tiny addition keeps a value like 29.9999999999 from truncating to 29. For
            ' example, 16.5° gives 1 h, 6 min, 0 s.
            Tx3 = ((HTabet - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001 'détermine les secondes
            Tx4 = Int(Tx3)
            EqTpHL(i).EqHeure = Tx1 & "h " & Tx2 & "m " & Tx4 & "s" ' corps du tableau heures lég.

            If HRdec > 0 Then
                Tx1 = Int(HRdec / 15) 'déterminer le 1er élément (heures)
                Tx2 = Int((HRdec - Val(Tx1) * 15) * 4) 'déterminer le 2ème élément (minutes)
                Tx3 = ((HRdec - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001 'déterminer le 3ème élément (secondes)
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")

                ' The rewritten text is 9 characters long, which the length 6 and 7 parsing above
                ' does not read.
                EqTpHL(i).EqCorrection = "+ " & Tx2 & "m " & Tx4 & "s"
            End If

            If HRdec < 0 Then
                dblTemp = -HRdec
                Tx1 = Int(dblTemp / 15) 'déterminer le 1er élément (heures)
                Tx2 = Int((dblTemp - Val(Tx1) * 15) * 4) 'déterminer le 2ème élément (minutes)
                Tx3 = ((dblTemp - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001 'déterminer le 3ème élément (secondes)
                Tx4 = Int(Tx3)
                Tx2 = Format(Val(Tx2), "#00")
                Tx4 = Format(Val(Tx4), "#00")

                EqTpHL(i).EqCorrection = "- " & Tx2 & "m " & Tx4 & "s"
            End If

            ' Calculer la déclinaison

            If Len(EqTpHL(i).EqDeclinaison) = 6 Then 'indice dans le texte de l'élément ayant la déclinaison contenue dans la string
                strTx1 = Mid$(EqTpHL(i).EqDeclinaison, 1, 2) 'déterminer le 1er élément (degrés)
                strTx2 = Mid$(EqTpHL(i).EqDeclinaison, 4, 2) 'déterminer le 2ème élément (minutes)
            End If
            If Len(EqTpHL(i).EqDeclinaison) = 7 Then 'indice dans le texte de l'élément ayant la déclinaison contenue dans la string
                strTx1 = Mid$(EqTpHL(i).EqDeclinaison, 1, 3) 'déterminer le 1er élément (degrés)
                strTx2 = Mid$(EqTpHL(i).EqDeclinaison, 5, 2) 'déterminer le 2ème élément (minutes)
            End If

            Tx1 = strTx1 'degrés
            Tx2 = strTx2 'min

            If Val(Tx1) < 0 Then angleDeclinaison = Val(Tx1) - Val(Tx2) / 60
            If Val(Tx1) >= 0 Then angleDeclinaison = Val(Tx1) + Val(Tx2) / 60
            ' This is the same "-0" case for declination: a value between 0° and -1° keeps its
            ' minus sign here.
            If Tx1 = "-0" Then angleDeclinaison = -(Val(Tx1) + Val(Tx2) / 60)

            angleDeclinaison = angleDeclinaison * cMaE

            ' An HTabet of 0 makes Tan return 0, and the Double division then gives Infinity
            ' rather than an error, so TanAtab becomes 0.
            CotAnHo = 1 / (Math.Tan(HTabet * JP_DDR)) ' calcule de la contangente de l'angle horaire tabulaire
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat) ' calcule du tangente de l'angle horaire tabulaire

            Atab = (Math.Atan(TanAtab)) * JP_RDD

            Gisement = Origine - Atab 'calcule le gisement en degrés

            HLeg(i).P = Gisement * JP_DDR 'convertit en radians

            ' gisement en degrés et minutes
            Tx1 = Int(Math.Abs(Gisement))
            dblTemp = Int(((Math.Abs(Gisement)) - Val(Tx1)) * 60)
            Tx2 = Format(dblTemp, "00")

            If flagOptDegSex = True Then
                EqTpHL(i).EqAPosition = Tx1 & "°" & Tx2 & "'" 'Aposition masque réduit table 3
            ElseIf flagOptDegSex = False Then
                ' Multiplying by 1/0.9 converts degrees to grades, so 90° gives 100.
                dblTemp = Gisement * (1 / 0.9)
                EqTpHL(i).EqAPosition = Format(dblTemp, "#.00")
            End If

            'Déterminer subdivision Horizontal/Equatorial (table 1: Gisement -Touchant/Coupant)
            If Gisement >= 0 And Gisement <= 45 Then EqTpHL(i).EqTouC = "H"
            ' A bearing below 0 or above 380 matches no band and leaves EqTouC unchanged.
            If Gisement > 45 And Gisement <= 135 Then EqTpHL(i).EqTouC = "V"
            If Gisement > 135 And Gisement <= 225 Then EqTpHL(i).EqTouC = "H"
            If Gisement > 225 And Gisement <= 315 Then EqTpHL(i).EqTouC = "V"
            If Gisement > 315 And Gisement <= 380 Then EqTpHL(i).EqTouC = "H"

            'Déterminer les reports des lignes (table 4)
            'Pour masques réduits

            'Reports à positifs sur droite levant. A négatifs, sur gauche couchant
            'Report pour Atab >= 0
            If Atab >= 0 Then
                ' For |TanAtab| > 1 the cotangent is used, so the report never exceeds txtReport.
                ' For example, tan 2 with 10 gives -5. A value of exactly ±1 matches no branch,
                ' and EqRpt keeps its previous text.
                If TanAtab < 1 Then Report = TanAtab * Val(txtReport.Text) : EqTpHL(i).EqRpt = Format(Report, "#0.0000")
                If TanAtab > 1 Then Report = -(1 / TanAtab * Val(txtReport.Text)) : EqTpHL(i).EqRpt = Format(Report, "#0.0000")
            End If
            'Report pour Atab < 0
            If Atab < 0 Then
                If TanAtab > -1 Then Report = TanAtab * Val(txtReport.Text) : EqTpHL(i).EqRpt = Format(Report, "#0.0000")
                If TanAtab < -1 Then Report = 1 / TanAtab * Val(txtReport.Text) : EqTpHL(i).EqRpt = Format(Report, "#0.0000")
            End If

            'Calculer tga horaire
            Atab = (Math.Atan(TanAtab)) * JP_RDD

            Tx1 = Int(Math.Abs(Atab))
            dblTemp = Int(((Math.Abs(Atab)) - Val(Tx1)) * 60)
            Tx2 = Format(dblTemp, "00")
            dblTemp = Int((((Math.Abs(Atab)) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(dblTemp, "00")
            'Afficher le signe de l'angle horizotal d'après la table des signes
            'NB Pas de tg d'angle horaire à 0 degrés. tgAhor prend l'angle Horaire avec Signe
            If Atab < 0 Then EqTpHL(i).EqAhor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            ' This runs after the negative case, so only an angle shown as zero loses its minus
            ' sign. A positive one gets "+" back on the next line.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then EqTpHL(i).EqAhor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then EqTpHL(i).EqAhor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

            ' This uses the same folding as the report: the table shows whichever of tangent or
            ' cotangent is at most 1 in magnitude.
            If Math.Abs(TanAtab) > 1 Then EqTpHL(i).EqTgAHor = Format(1 / TanAtab, "#0.00000")
            If Math.Abs(TanAtab) <= 1 Then EqTpHL(i).EqTgAHor = Format(TanAtab, "#0.00000")

            'Rechercher si les droites horaires (Atab) dépassent le plancher de la S.st. Test mise en route de Grille
            LimiteHorizon = Math.Abs(DeltaHorizon / Math.Cos(Atab * JP_DDR))

            'Déterminer le point d'intersection

            AngleDExterne = AtSst - (Atab * JP_DDR) 'conv en rad-

            Rx = Sst * Math.Sin(AngleDExterne) 'dist Sst/Surface du cadran
            Yx = Sst * Math.Cos(AngleDExterne) 'dist mur/Sst

            Zx = Math.Sqrt((Rx ^ 2) + (Sd ^ 2)) 'distance Sstile-point d'intersection

            ' Atan of a magnitude gives a value from 0 to π/2. A Yx of 0 yields Infinity and
            ' therefore π/2.
            Ve6shv = Math.Abs(Math.Atan(Zx / Yx))

            ' Beyond 90° from the style position, the supplement of the angle is used.
            If Math.Abs(RécupPosStyle - Gisement) >= 90 Then Ve6shv = JP_Pi - Ve6shv

            Vg = Ve6shv + angleDeclinaison * JP_DDR 'conv en rad. Calcule l'angle entre l'horizontale du noeud et le cadran

            'Rajoute la partie au dessus de l'horizontale
            R2 = Zx * Math.Tan(Vg) + Yx

            ' The tests run in this order, and every marked case sets S to 0, so only a plain
            ' distance leaves S nonzero. The "x" case alone keeps EqRpt and EqTouC.
            If R2 < LimiteHorizon And Zx * Math.Tan(Vg) + Yx > LimRDec Then
                EqTpHL(i).EqIntersection = "    o    "
                EqTpHL(i).EqRpt = "    o    "
                EqTpHL(i).EqTouC = " "
                EqTpHL(i).S = 0
            ElseIf R2 > LimRDec Then
                EqTpHL(i).EqIntersection = "    x    "
                EqTpHL(i).S = 0
            ElseIf R2 < 0 Then
                EqTpHL(i).EqIntersection = "    |    "
                EqTpHL(i).EqRpt = "     |    "
                EqTpHL(i).EqTouC = " "
                EqTpHL(i).S = 0
            ElseIf R2 < LimiteHorizon Then
                EqTpHL(i).EqIntersection = "    o    "
                EqTpHL(i).EqRpt = "    o    "
                EqTpHL(i).EqTouC = " "
                EqTpHL(i).S = 0
            Else : EqTpHL(i).EqIntersection = Format(R2, "#0.0000") : EqTpHL(i).S = R2
            End If
        Next i

        FiltreHeuresLégales()
    End Sub
End Class
