Partial Public Class FrmCentreInaccessible
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills three outputs for each legal hour from LGmin to LGmax. LgHPhh and LgHPbr get points
    ''' for EqTpHL entries 1 to 48, lgEAhh and lgEAbr get points for entries 48 to 96, and NHH gets
    ''' one numeral position at a fixed declination. The hh and br arrays receive identical values
    ''' here.
    ''' </summary>
    Private Sub SUDHeuresLégalesFaceSUDOUESThh()

        'Tracés pour chaque heure légale
        Dim HeureSolaire As Double
        Dim Texte1 As String = "", Texte2 As String = "", Texte3 As String = ""
        Dim LgCorDeg As Double
        Dim h As Integer
        Dim H1 As Integer
        Dim Eh As Integer
        Dim n As Long 'Heure Minimale en entier
        Dim x As Long 'Heures Légales Maximale en entier
        Dim Valeurnégative As Boolean
        Dim zt As Double, Xlr As Double, Hypoth As Double, Ylr As Double, w As Double, AngleLat As Double
        Const delta As Double = 0.02

        TableauHeuresLégales()
        MiseAjourDuTableauHeuresLégales()
        'Stockage du nombre d'heures et des heures minimales et maximales dans le périmètre du cadran dans des variables globales
        LGmin = LgMinTrans
        LGmax = LgMaxTrans
        Dim LegHl As Double
        Dim DéclinaisonJour As Double
        Dim AngleHoraireCorrigé As Double

        'Renormalisation des hauteurs légales min et max par 15°
        'Le premier Rapaport correspond à une renormalisation de Lgmin entière en valeur Rapport
        'Le deuxième Rapaport correspond à une renormalisation de Lgmax entière en valeur Rapport
        Dim Rapaportmin As Double = Fix(LGmin / 1500) * 1500
        'Le premier Si correspond à décider si Rapaportmin doit monter ou descendre
        If Rapaportmin < LGmin Then
            ' Together with the next test, this rounds LGmin up to a multiple of 1500, which is
            ' one hour. 13200 becomes 13500 and 13500 stays. -700 becomes 0, because Fix truncates
            ' toward zero.
            LGmin = Fix(LGmin / 1500) * 1500 + 1500
        End If
        'Le deuxième Si correspond à décider si Rapaportmin doit rester inchangé
        If Rapaportmin >= LGmin Then
            LGmin = Fix(LGmin / 1500) * 1500
        End If

        Dim Rapaportmax As Double = Fix(LGmax / 1500) * 1500
        'Le premier Si correspond à décider si Rapaportmax doit monter ou descendre
        If Rapaportmax < LGmax Then
            LGmax = Fix(LGmax / 1500) * 1500
        End If
        'Le deuxième Si correspond à décider si Rapaportmax doit rester inchangé
        If Rapaportmax >= LGmax Then
            ' The two tests run in order, so this one sees LGmax already lowered by the first. A
            ' value that is not a multiple of 1500 is rounded up, so 2700 becomes 3000. An exact
            ' multiple still gains one step, so 3000 becomes 4500.
            LGmax = Fix(LGmax / 1500) * 1500 + 1500
        End If
        n = CLng(LGmin)
        x = CLng(LGmax)
        'Détermination des heures tracées
        NbHeures = CInt((LGmax - LGmin) / 1500 + 1)
        ' ReDim without Preserve clears earlier results. Row 0 and column 0 are never written,
        ' because h and H1 start at 1.
        ReDim LgHPbr(NbHeures, 48)
        ReDim LgHPhh(NbHeures, 48)
        Dim distPA As Double, Y1 As Double, Abscisseéqh As Double, Ordinateéqh As Double

        For h = 1 To NbHeures
            'Heure Legale en degrés
            HeureDemandée = (n + 1500 * (h - 1)) / 1500 * 15
            'Correction en longitude
            'La connaissant, on détermine l'angle de correction en degrés
            LgCorDeg = LgCor * JP_RDD
            'Boucle pour balayer les périodes de tracé sur les cadrans
            'Début de la boucle  paires : Heures légales horizontales
            For H1 = 1 To 48
                ' EqCorrection is read as two numeric fields around a one-character separator.
                ' Length 6 takes characters 1-2 and 4-5, and length 7 takes 1-3 and 5-6. Any other
                ' length leaves Texte2 and Texte3 unchanged, and Texte2 may then still hold the
                ' declination minutes from the previous point.
                If Len(EqTpHL(H1).EqCorrection) = 6 Then
                    Texte2 = Mid(EqTpHL(H1).EqCorrection, 1, 2)
                    Texte3 = Mid(EqTpHL(H1).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(H1).EqCorrection) = 7 Then
                    Texte2 = Mid(EqTpHL(H1).EqCorrection, 1, 3)
                    Texte3 = Mid(EqTpHL(H1).EqCorrection, 5, 2)
                End If
                Tx2 = Texte2
                Tx3 = Texte3
                If Val(Tx2) >= 0 Then Valeurnégative = False
                If Val(Tx2) < 0 Then Valeurnégative = True
                ' Val("-0") is 0, so the sign of a minus-zero minutes field would be lost. The
                ' text test restores it, for example for minus 0 min 30 s.
                If Tx2 = "-0" Then Valeurnégative = True
                ' One minute of time is 0.25° and one second is 0.25/60°. For example, 14 min 15 s
                ' gives 3.5 + 0.0625 = 3.5625°, which is negated afterwards when Valeurnégative is set.
                LegHl = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
                If Valeurnégative = True Then
                    LegHl = -LegHl
                    Valeurnégative = False
                End If
                ' 0.17453292519943278 rad is 10°. Within ±10° of longitude the LgCor correction is
                ' added to the equation of time; beyond that, only the equation of time is
                ' applied.
                If Math.Abs(Longitude) <= 0.17453292519943278 Then
                    ' LgCor is scaled by 180/π, so LgCorDeg is in degrees, like LegHl and
                    ' HeureDemandée.
                    AngleHoraireCorrigé = LegHl + LgCorDeg
                    HeureSolaire = (HeureDemandée - AngleHoraireCorrigé)
                End If
                If Math.Abs(Longitude) > 0.17453292519943278 Then
                    HeureSolaire = (HeureDemandée - LegHl)
                End If
                If Len(EqTpHL(H1).EqDeclinaison) = 6 Then
                    Texte1 = Mid(EqTpHL(H1).EqDeclinaison, 1, 2)
                    Texte2 = Mid(EqTpHL(H1).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(H1).EqDeclinaison) = 7 Then
                    Texte1 = Mid(EqTpHL(H1).EqDeclinaison, 1, 3)
                    Texte2 = Mid(EqTpHL(H1).EqDeclinaison, 5, 2)
                End If
                Tx1 = Texte1
                Tx2 = Texte2
                If Val(Tx1) < 0 Then DéclinaisonJour = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then DéclinaisonJour = Val(Tx1) + Val(Tx2) / 60
                If Tx1 = "-0" Then DéclinaisonJour = -(Val(Tx1) + Val(Tx2) / 60)
                'Correction du mouvement de la terre
                DéclinaisonJour *= cMaE
                CotAnHo = 1 / Math.Tan(HeureSolaire * JP_DDR)
                'Calcul de azimut horizontal (Atab)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Math.Atan(TanAtab)
                If HeureSolaire = 180 Then
                    ' At exactly 180° the tangent is nearly zero, so Atab lands on a tiny value
                    ' whose sign cannot be relied on. The nudge makes it positive, so the tests
                    ' below choose Origine = π.
                    Atab += 0.000005
                    Origine = JP_Pi
                End If
                If HeureSolaire <= 180 And Atab > 0 Then Origine = JP_Pi
                If HeureSolaire <= 180 And Atab <= 0 Then Origine = jp_360
                If HeureSolaire > 180 And Atab < 0 Then Origine = JP_Pi
                If HeureSolaire > 180 And Atab >= 0 Then Origine = 0
                ' Azimuth is taken before Atab is negated and unwrapped. The 6-hour inversion
                ' below compares this value, not Atab, with PosStyleRécup.
                Azimuth = (Origine + Atab)
                Atab = -Atab
                'Calcul du Azimut solaire de la ligne de style
                AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
                ' After these three lines, morning hours (HeureSolaire below 180) leave Atab in
                ' [0, π), afternoon hours leave it in (-π, 0], and solar noon leaves it just under
                ' π.
                If HeureSolaire = 180 Then Atab += JP_Pi
                If HeureSolaire > 180 And Atab > 0 Then Atab = -(JP_Pi - Atab)
                If HeureSolaire <= 180 And Atab < 0 Then Atab += JP_Pi
                zt = AtSst - Atab
                Xlr = SousStyleinac * Math.Sin(zt)
                Ylr = SousStyleinac * Math.Cos(zt)
                Hypoth = System.Math.Sqrt(System.Math.Abs(Xlr) ^ 2 + StyleDroitinac ^ 2)
                ' A zero Ylr divides to ±Infinity in Double, so w becomes π/2 instead of raising
                ' an error.
                w = Math.Abs(Math.Atan(Hypoth / Ylr))

                'Inversion azimutale de la ligne 6 Heures pour les déclinants
                If (Math.Abs(PosStyleRécup - Azimuth)) >= (JP_Pi / 2) Then w = JP_Pi - w

                If CentrePosition = 2 Then abCENTREposition2()
                If CentrePosition = 3 Then abCENTREposition3()
                If CentrePosition = 4 Then abCENTREposition4()
                If CentrePosition = 5 Then abCENTREposition5()
                If CentrePosition = 6 Then abCENTREPosition6()
                If CentrePosition = 7 Then abCENTREposition7()
                If CentrePosition = 8 Then abCENTREposition8()
                ' A refusal leaves the whole sub at once. Points not yet reached keep the zeros
                ' from the ReDim. If it happens in this loop, lgEAhh, lgEAbr and NHH are not
                ' resized and keep their earlier contents, while NbHeures already holds the new
                ' count.
                If flagCalculRefusé = True Then Exit Sub

                'Calcul de la distance entre le point A (Xcentre,Y centre) et P(XPA,yPA)
                distPA = Math.Sqrt(System.Math.Abs(XcentreINAC - xPA) ^ 2 + System.Math.Abs(YcentreINAC - yPA) ^ 2)
                'Calcul de la variable y= k de l'angle de latitude
                AngleLat = w + DéclinaisonJour * JP_DDR  '  AngleLat = idem angle de latitude
                ' Y1 is the distance along the hour line from the centre (XcentreINAC,
                ' YcentreINAC), and the next two lines step that far in direction -Atab. Tan grows
                ' without bound as AngleLat nears ±π/2, which throws the point far outside the
                ' frame.
                Y1 = Hypoth * Math.Tan(AngleLat) + Ylr
                Abscisseéqh = XcentreINAC + (Y1 * Math.Sin(-Atab))
                Ordinateéqh = YcentreINAC + (Y1 * Math.Cos(-Atab))
                'Determination de la zone réelle de tabac en X et Y à partir de l'origine du cadran
                'Ici X et Y sont en mètre
                'delta correspond à l'ecart de tracé au delà de la vitre
                'Si Abscisse est < 0 Ou > xmm*LargeurCadre, l'Heure n'est pas tracée
                If Abscisseéqh <= -delta Or Abscisseéqh >= (LargeurCadre + delta) Then
                    ' (0, 0) marks a point outside the frame, so a point truly at the dial origin
                    ' looks the same. Only X and Y are ever cleared.
                    LgHPhh(h, H1).X = 0
                    LgHPhh(h, H1).Y = 0
                    LgHPbr(h, H1).X = 0
                    LgHPbr(h, H1).Y = 0
                End If
                ' For ordinary numbers this test is the exact complement of the one above. A NaN
                ' abscissa fails both, and the entry keeps its ReDim zeros.
                If Abscisseéqh > -delta And Abscisseéqh < (LargeurCadre + delta) Then
                    LgHPhh(h, H1).X = CSng(Abscisseéqh)
                    LgHPhh(h, H1).Y = CSng(Ordinateéqh)
                    LgHPhh(h, H1).R = EqTpHL(H1).R
                    LgHPhh(h, H1).V = EqTpHL(H1).V
                    LgHPhh(h, H1).B = EqTpHL(H1).B
                    LgHPbr(h, H1).X = CSng(Abscisseéqh)
                    LgHPbr(h, H1).Y = CSng(Ordinateéqh)
                    LgHPbr(h, H1).R = EqTpHL(H1).R
                    LgHPbr(h, H1).V = EqTpHL(H1).V
                    LgHPbr(h, H1).B = EqTpHL(H1).B
                    ' The abscissa may run delta past either side of the frame, but the ordinate
                    ' has no margin. The point is dropped above YSdC, above HauteurTable or below
                    ' 0, even though its colour was already copied.
                    If Ordinateéqh > YSdC Then
                        LgHPhh(h, H1).X = 0
                        LgHPhh(h, H1).Y = 0
                        LgHPbr(h, H1).X = 0
                        LgHPbr(h, H1).Y = 0
                    End If
                    If Ordinateéqh > HauteurTable Then
                        LgHPhh(h, H1).X = 0
                        LgHPhh(h, H1).Y = 0
                        LgHPbr(h, H1).X = 0
                        LgHPbr(h, H1).Y = 0
                    End If
                    If Ordinateéqh < 0 Then
                        LgHPhh(h, H1).X = 0
                        LgHPhh(h, H1).Y = 0
                        LgHPbr(h, H1).X = 0
                        LgHPbr(h, H1).Y = 0
                    End If
                End If
                'Augmentation des indices H1
            Next H1
            'Boucle pour balayer les demi heures de tracé sur les cadrans
            'Début de la boucle impairs : Heures légales horizontales
        Next h
        Eh = 1
        ReDim lgEAbr(NbHeures, 49)
        ReDim lgEAhh(NbHeures, 49)

        For h = 1 To NbHeures
            'Heure Legale en degrés
            HeureDemandée = (n + 1500 * (h - 1)) / 1500 * 15
            'Correction en longitude
            'La connaissant, on détermine l'angle de correction en degrés
            LgCorDeg = LgCor * JP_RDD
            ' H1 = 48 is processed by both loops, so this series of 49 points starts where the
            ' first one ends, and EqTpHL must reach index 96. Eh maps H1 48 to 96 onto columns 1
            ' to 49.
            For H1 = 48 To 96
                If Len(EqTpHL(H1).EqCorrection) = 6 Then
                    Texte2 = Mid(EqTpHL(H1).EqCorrection, 1, 2)
                    Texte3 = Mid(EqTpHL(H1).EqCorrection, 4, 2)
                End If
                If Len(EqTpHL(H1).EqCorrection) = 7 Then
                    Texte2 = Mid(EqTpHL(H1).EqCorrection, 1, 3)
                    Texte3 = Mid(EqTpHL(H1).EqCorrection, 5, 2)
                End If
                Tx2 = Texte2
                Tx3 = Texte3
                If Val(Tx2) >= 0 Then Valeurnégative = False
                If Val(Tx2) < 0 Then Valeurnégative = True
                If Tx2 = "-0" Then Valeurnégative = True
                LegHl = Math.Abs(Val(Tx2) / 60 * 15) + Math.Abs(Val(Tx3) / 60 * 15 / 60)
                If Valeurnégative = True Then
                    LegHl = -LegHl
                    Valeurnégative = False
                End If
                If Math.Abs(Longitude) <= 0.17453292519943278 Then
                    AngleHoraireCorrigé = LegHl + LgCorDeg
                    HeureSolaire = (HeureDemandée - AngleHoraireCorrigé)
                End If
                If Math.Abs(Longitude) > 0.17453292519943278 Then
                    HeureSolaire = (HeureDemandée - LegHl)
                End If
                If Len(EqTpHL(H1).EqDeclinaison) = 6 Then
                    Texte1 = Mid(EqTpHL(H1).EqDeclinaison, 1, 2)
                    Texte2 = Mid(EqTpHL(H1).EqDeclinaison, 4, 2)
                End If
                If Len(EqTpHL(H1).EqDeclinaison) = 7 Then
                    Texte1 = Mid(EqTpHL(H1).EqDeclinaison, 1, 3)
                    Texte2 = Mid(EqTpHL(H1).EqDeclinaison, 5, 2)
                End If
                Tx1 = Texte1
                Tx2 = Texte2
                If Val(Tx1) < 0 Then DéclinaisonJour = Val(Tx1) - (Val(Tx2) / 60)
                If Val(Tx1) >= 0 Then DéclinaisonJour = Val(Tx1) + Val(Tx2) / 60
                If Tx1 = "-0" Then DéclinaisonJour = -(Val(Tx1) + Val(Tx2) / 60)
                'Correction du mouvement de la terre
                DéclinaisonJour *= cMaE
                CotAnHo = 1 / Math.Tan(HeureSolaire * JP_DDR)
                'Calcul de azimut horizontal (Atab)
                TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
                Atab = -Math.Atan(TanAtab)
                If HeureSolaire = 180 Then
                    Atab += 0.000005
                    Origine = JP_Pi
                End If
                If HeureSolaire <= 180 And Atab > 0 Then Origine = JP_Pi
                If HeureSolaire <= 180 And Atab <= 0 Then Origine = jp_360
                If HeureSolaire > 180 And Atab < 0 Then Origine = JP_Pi
                If HeureSolaire > 180 And Atab >= 0 Then Origine = 0
                Azimuth = (Origine + Atab)
                Atab = -Atab
                'Calcul du Azimut solaire de la ligne de style
                AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
                If HeureSolaire = 180 Then Atab += JP_Pi
                If HeureSolaire > 180 And Atab > 0 Then Atab = -(JP_Pi - Atab)
                If HeureSolaire <= 180 And Atab < 0 Then Atab += JP_Pi
                zt = AtSst - Atab
                Xlr = SousStyleinac * Math.Sin(zt)
                Ylr = SousStyleinac * Math.Cos(zt)
                Hypoth = System.Math.Sqrt(System.Math.Abs(Xlr) ^ 2 + StyleDroitinac ^ 2)
                w = Math.Abs(Math.Atan(Hypoth / Ylr))

                'Inversion azimutale de la ligne 6 Heures pour les déclinants
                If (Math.Abs(PosStyleRécup - Azimuth)) >= (JP_Pi / 2) Then w = JP_Pi - w

                If CentrePosition = 2 Then abCENTREposition2()
                If CentrePosition = 3 Then abCENTREposition3()
                If CentrePosition = 4 Then abCENTREposition4()
                If CentrePosition = 5 Then abCENTREposition5()
                If CentrePosition = 6 Then abCENTREPosition6()
                If CentrePosition = 7 Then abCENTREposition7()
                If CentrePosition = 8 Then abCENTREposition8()
                If flagCalculRefusé = True Then Exit Sub

                'Calcul de la distance entre le point A (Xcentre,Y centre) et P(XPA,yPA)
                distPA = Math.Sqrt(System.Math.Abs(XcentreINAC - xPA) ^ 2 + System.Math.Abs(YcentreINAC - yPA) ^ 2)
                'Calcul de la variable y= k de l'angle de latitude
                AngleLat = w + DéclinaisonJour * JP_DDR  '  AngleLat = idem angle de latitude
                Y1 = Hypoth * Math.Tan(AngleLat) + Ylr
                Abscisseéqh = XcentreINAC + (Y1 * Math.Sin(-Atab))
                Ordinateéqh = YcentreINAC + (Y1 * Math.Cos(-Atab))
                'Determination de la zone réelle de tabac en X et Y à partir de l'origine du cadran
                'Ici X et Y sont en mètre
                'delta correspond à l'ecart de tracé au delà de la vitre
                'Si Abscisse est < 0 Ou > xmm*LargeurCadre, l'Heure n'est pas tracée
                If Abscisseéqh <= -delta Or Abscisseéqh >= (LargeurCadre + delta) Then
                    lgEAhh(h, Eh).X = 0
                    lgEAhh(h, Eh).Y = 0
                    lgEAbr(h, Eh).X = 0
                    lgEAbr(h, Eh).Y = 0
                End If
                If Abscisseéqh > -delta And Abscisseéqh < (LargeurCadre + delta) Then
                    lgEAhh(h, Eh).X = CSng(Abscisseéqh)
                    lgEAhh(h, Eh).Y = CSng(Ordinateéqh)
                    lgEAhh(h, Eh).R = EqTpHL(H1).R
                    lgEAhh(h, Eh).V = EqTpHL(H1).V
                    lgEAhh(h, Eh).B = EqTpHL(H1).B
                    lgEAbr(h, Eh).X = CSng(Abscisseéqh)
                    lgEAbr(h, Eh).Y = CSng(Ordinateéqh)
                    lgEAbr(h, Eh).R = EqTpHL(H1).R
                    lgEAbr(h, Eh).V = EqTpHL(H1).V
                    lgEAbr(h, Eh).B = EqTpHL(H1).B
                    If Ordinateéqh > YSdC Then
                        lgEAhh(h, Eh).X = 0
                        lgEAhh(h, Eh).Y = 0
                        lgEAbr(h, Eh).X = 0
                        lgEAbr(h, Eh).Y = 0
                    End If
                    If Ordinateéqh > HauteurTable Then
                        lgEAhh(h, Eh).X = 0
                        lgEAhh(h, Eh).Y = 0
                        lgEAbr(h, Eh).X = 0
                        lgEAbr(h, Eh).Y = 0
                    End If
                    If Ordinateéqh < 0 Then
                        lgEAhh(h, Eh).X = 0
                        lgEAhh(h, Eh).Y = 0
                        lgEAbr(h, Eh).X = 0
                        lgEAbr(h, Eh).Y = 0
                    End If
                End If
                Eh += 1
            Next H1
            ' Eh restarts at 1 for each hour so that every row fills columns 1 to 49.
            Eh = 1
        Next h
        upNHH = NbHeures
        ReDim NHH(upNHH)
        ' The numerals use the single declination JP_MAR_SEP for every hour, not a value per table
        ' entry.
        DéclinaisonJour = JP_MAR_SEP * cMaE
        For h = 1 To NbHeures
            'Heure Legale en degrés
            HeureDemandée = (n + 1500 * (h - 1)) / 1500 * 15
            'Correction en longitude
            'La connaissant, on détermine l'angle de correction en degrés
            LgCorDeg = LgCor * JP_RDD
            'Hc = Hg - longitude(W) - Eq
            'Heure solaire
            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                ' LegHl is not parsed in this loop. It still holds the equation-of-time value read
                ' for H1 = 96 in the loop above, so reordering the loops changes every numeral.
                AngleHoraireCorrigé = LegHl + LgCorDeg
                HeureSolaire = (HeureDemandée - AngleHoraireCorrigé)
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                HeureSolaire = (HeureDemandée - LegHl)
            End If
            CotAnHo = 1 / Math.Tan(HeureSolaire * JP_DDR)
            'Calcul de azimut horizontal (Atab)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Math.Atan(TanAtab)
            If HeureSolaire = 180 Then
                Atab += 0.000005
                Origine = JP_Pi
            End If
            If HeureSolaire <= 180 And Atab > 0 Then Origine = JP_Pi
            If HeureSolaire <= 180 And Atab <= 0 Then Origine = jp_360
            If HeureSolaire > 180 And Atab < 0 Then Origine = JP_Pi
            If HeureSolaire > 180 And Atab >= 0 Then Origine = 0
            Azimuth = (Origine + Atab)
            Atab = -Atab
            'Calcul du Azimut solaire de la ligne de style
            AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
            If HeureSolaire = 180 Then Atab += JP_Pi
            If HeureSolaire > 180 And Atab > 0 Then Atab = -(JP_Pi - Atab)
            If HeureSolaire <= 180 And Atab < 0 Then Atab += JP_Pi
            zt = AtSst - Atab
            Xlr = SousStyleinac * Math.Sin(zt)
            Ylr = SousStyleinac * Math.Cos(zt)
            Hypoth = System.Math.Sqrt(System.Math.Abs(Xlr) ^ 2 + StyleDroitinac ^ 2)
            w = Math.Abs(Math.Atan(Hypoth / Ylr))

            'Inversion azimutale de la ligne 6 Heures pour les déclinants
            If (Math.Abs(PosStyleRécup - Azimuth)) >= (JP_Pi / 2) Then w = JP_Pi - w

            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()
            If flagCalculRefusé = True Then Exit Sub

            'Calcul de la distance entre le point A (Xcentre,Y centre) et P(XPA,yPA)
            distPA = Math.Sqrt(System.Math.Abs(XcentreINAC - xPA) ^ 2 + System.Math.Abs(YcentreINAC - yPA) ^ 2)
            'Calcul de la variable y= k de l'angle de latitude
            AngleLat = w + DéclinaisonJour * JP_DDR  '  AngleLat = idem angle de latitude
            Y1 = Hypoth * Math.Tan(AngleLat) + Ylr
            Abscisseéqh = XcentreINAC + (Y1 * Math.Sin(-Atab))
            Ordinateéqh = YcentreINAC + (Y1 * Math.Cos(-Atab))

            If Abscisseéqh <= -delta Or Abscisseéqh >= (LargeurCadre + delta) Then
                NHH(h).x = 0
                NHH(h).y = 0
            End If
            If Abscisseéqh > -delta And Abscisseéqh < (LargeurCadre + delta) Then
                ' n is a multiple of 1500, so HeureDemandée / 15 is a whole hour. With n = 13500
                ' and h = 2 this gives 150° and the text "10". Entries dropped by the X test keep
                ' Heure as Nothing from the ReDim.
                NHH(h).Heure = CStr(HeureDemandée / 15)
                NHH(h).x = CSng(Abscisseéqh)
                NHH(h).y = CSng(Ordinateéqh)
                If Ordinateéqh > YSdC Then
                    NHH(h).Heure = Nothing
                    NHH(h).x = 0
                    NHH(h).y = 0
                End If
                If Ordinateéqh > HauteurTable Then
                    NHH(h).Heure = Nothing
                    NHH(h).x = 0
                    NHH(h).y = 0
                End If
                If Ordinateéqh < 0 Then
                    NHH(h).Heure = Nothing
                    NHH(h).x = 0
                    NHH(h).y = 0
                End If
            End If
        Next h
    End Sub
End Class
