' Computes, for two dial faces, the points where the shadow for the value DécliAni crosses each
' hour line on the rectangular table. Each method steps the hour angle in 1.25-degree steps
' between AniHmin and AniHMax and turns each step into an hour-line angle Atab. It then intersects
' that line with the style's shadow and stores the label, hour and point in the shared Ani array.
' Before the loop, both methods classify the centre XcentreINAC, YcentreINAC against the blue
' frame, so that one abCENTREposition routine can place points A and B on the frame edges. All
' state passes through form-level fields, and FiltrerLaCourbeInacc runs last on the filled array.
Imports System.Drawing.Drawing2D
Imports System.Math

Partial Public Class frmAnniversaire
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' South-face variant. Before filling Ani, it scans the range once to find where the hour-line
    ''' angle jumps, and keeps only the continuous stretch between jumps. Points are laid out from
    ''' the centre with a negative cosine term in y.
    ''' </summary>
    Private Sub NORDLignesHorairesFaceSUD()

        Dim Minute1 As Long
        Dim Heure1, DeltaXcenter, DistAxOld As Double
        Dim AnHo, AngleGo, XsSIN, XsCOS, SinuGama, GamaA As Double
        'interdire l'affichage de la ligne d'HN si elle dépasse le terrain de jeu
        Dim Hn As Double = AniHmin
        Dim HX As Double = AniHMax

        ' PosStyleRécup is the style position converted to radians with JP_DDR. It is compared
        ' later with Azimuth to decide which side of the style the shadow falls on.
        PosStyleRécup = RécupPosStyle * JP_DDR
        xCST = XcentreINAC
        yCST = YcentreINAC

        'NORDLignesHorairesFaceSUD dans frmAnniversaire
        'cette portion de programme doit etre identique dans chacun des 
        'modules faceSUD, faceNord, faceEst, faceOuest
        LargeurCadre = LargeurTable - 0.04 'limites du Cadre Bleu (côtés droit et gauche)
        HauteurCadre = HauteurTable - 0.04 'limites du Cadre Bleu (côtés haut et bas)

        ' The frame corners run A(0,0), B(0,HauteurCadre), C(LargeurCadre,HauteurCadre),
        ' D(LargeurCadre,0). With a table of 1.04 by 0.84, the frame is 1.00 by 0.80.
        xAx = 0 'limites du Cadre bleu (avant càd point A)
        yAy = 0
        xBx = 0 'limites du Cadre bleu (arrière càd point B)
        yBy = HauteurCadre
        xCx = LargeurCadre 'limites du Cadre Bleu (avant càd point C)
        yCy = HauteurCadre
        xDx = LargeurCadre 'limites du Cadre bleu (arrière càd point D)
        yDy = 0

        'calcul de GisCentre à partir du XcentreINAC & YcentreINAC
        MadamZo((xAx - XcentreINAC), (yAy - YcentreINAC)) : GisCentreA = Gisem
        MadamZo((xBx - XcentreINAC), (yBy - YcentreINAC)) : GisCentreB = Gisem
        MadamZo((xCx - XcentreINAC), (yCy - YcentreINAC)) : GisCentreC = Gisem
        MadamZo((xDx - XcentreINAC), (yDy - YcentreINAC)) : GisCentreD = Gisem

        ' CentrePosition names the zone outside the frame that holds the centre: 1 at corner A, 2
        ' beside side AB, 3 at corner B, 4 beyond side BC, 5 at corner C, 6 beside side CD, 7 at
        ' corner D, 8 beyond side DA. Example: a centre at (-0.1, 0.5) with a 1.00 by 0.80 frame
        ' gives 2. A centre inside the frame, or on its top or bottom edge between the corners,
        ' matches no case, and CentrePosition keeps its earlier value.
        If XcentreINAC <= xAx Then
            If YcentreINAC <= yAy Then
                CentrePosition = 1
            End If
            If YcentreINAC > yAy And YcentreINAC < yBy Then
                CentrePosition = 2
            End If
            If YcentreINAC >= yBy Then
                CentrePosition = 3
            End If
        End If
        If XcentreINAC > xAx And XcentreINAC < xDx Then
            If YcentreINAC > yBy Then
                CentrePosition = 4
            End If
            If YcentreINAC < yAy Then
                CentrePosition = 8
            End If
        End If
        If XcentreINAC >= xDx Then
            If YcentreINAC >= yCy Then
                CentrePosition = 5
            End If
            If YcentreINAC > yDy And YcentreINAC < yCy Then
                CentrePosition = 6
            End If
            If YcentreINAC <= yDy Then
                CentrePosition = 7
            End If
        End If

        ' This first sizing is provisional; Ani is sized again once the usable range is known.
        upAni = (HX - Hn) / 125
        ReDim Ani(upAni)

        Dim NOuest, NEst As Long
        Dim OldAzimuthAtab As Double
        Dim flagA2 As Boolean
        ' OldAzimuthAtab starts at 0, and Atan in degrees stays within ±90, so the first step can
        ' never count as a jump.
        NOuest = Hn : NEst = HX : OldAzimuthAtab = 0
        ' MilOuest, the midpoint of the range, decides whether a jump trims the start (NOuest) or
        ' the end (NEst). A jump exactly at MilOuest changes neither.
        Dim MilOuest As Long = Int((HX + Hn) / 2) / 125 * 125

        ' This first pass uses no Greenwich correction, and Atab is kept in degrees. A change of
        ' more than 90 between neighbouring steps marks where the denominator of TanAtab changes
        ' sign and Atan wraps from near +90 to near -90.
        For Minute1 = Hn To HX Step 125
            Heure1 = Minute1 / 100
            'Calcul de l'angle horaire en SESSIME
            AnHo = Int(((Heure1 - Int(Heure1 / 15) * 15) * 4)) * 0.25 + Int(Heure1 / 15) * 15
            CotAnHo = 1 / Tan(AnHo * JP_DDR)
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat) : Atab = Math.Atan(TanAtab) * JP_RDD ' Atab est l'Atan (TanAst)
            If Math.Abs(OldAzimuthAtab - Atab) > 90 Then
                ' A jump before the midpoint moves the start to the step after it. A jump after
                ' the midpoint pulls the end back to the step before it, so the kept stretch lies
                ' between the jumps. At 9125 the start is set one step before the jump instead.
                If Minute1 < MilOuest Then
                    If Minute1 = 9125 Then
                        NOuest = Minute1 - 125
                        flagA2 = True
                    End If
                    If Minute1 <> 9125 Then NOuest = Minute1 + 125
                ElseIf Minute1 > MilOuest Then
                    NEst = Minute1 - 125
                End If
            End If
            OldAzimuthAtab = Atab
        Next
        ' Both Greenwich shifts move Hn and HX by the same multiple of 125, so the size computed
        ' next depends only on NEst - NOuest. Example: lgCorrection = 2.3 gives Int(230/125)*125 =
        ' 125, which is one 1.25-degree step.
        If flagGreenwich = False Then
            Hn = NOuest : HX = NEst
        End If
        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                Hn = NOuest - Int(lgCorrection * 100 / 125) * 125
                HX = NEst - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                Hn = NOuest + Int(lgCorrection * 100 / 125) * 125
                HX = NEst + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        ' The array gets two spare slots beyond the loop's count. With NOuest = 6000 and NEst =
        ' 12000, upAni = 48 + 2 = 50, so Ani has 51 entries while the loop fills indices 0 to 48.
        upAni = ((HX - Hn) / 125) + 2
        ReDim Ani(upAni)
        ' The loop always runs over the uncorrected range. The Greenwich shift is applied per step
        ' to the label, to H and to the angle instead.
        Hn = NOuest : HX = NEst
        Dim index As Integer = 0
        For Minute1 = Hn To HX Step 125
            Heure1 = Minute1 / 100
            'Calcul de l'angle horaire en SESSIME
            AnHo = Int(((Heure1 - Int(Heure1 / 15) * 15) * 4)) * 0.25 + Int(Heure1 / 15) * 15
            ' H is the hour angle in hours, at 15 degrees per hour. It is overwritten below when
            ' the Greenwich correction applies.
            Ani(index).H = AnHo / 15
            ' With Greenwich correction, the label and H come from the shifted value Cherche,
            ' floored to 0.25 degree like AnHo. The geometry keeps AnHo and applies EpsiGrw
            ' further down.
            If flagGreenwich = True Then
                Dim Cherche As Double
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    Cherche = (Minute1 - Int(lgCorrection * 100 / 125) * 125) / 100
                    Cherche = Int(((Cherche - Int(Cherche / 15) * 15) * 4)) * 0.25 + Int(Cherche / 15) * 15
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    Cherche = (Minute1 + Int(lgCorrection * 100 / 125) * 125) / 100
                    Cherche = Int(((Cherche - Int(Cherche / 15) * 15) * 4)) * 0.25 + Int(Cherche / 15) * 15
                End If
                ' Tx1 is the whole hours and Tx2 the minutes, at 4 minutes per degree. Cherche =
                ' 91.25 gives 6 and 5, so the label is "6h5m". A whole hour such as 90 gives "6h"
                ' and sets flagHeure.
                Tx1 = Int(Cherche / 15)                                 'partie avant la virgule
                Tx2 = Int(((Cherche - (Val(Tx1)) * 15) * 4))      ' partie mn *.4 arrondie
                If Int(((Cherche - (Val(Tx1)) * 15) * 4)) = 0 Then
                    Ani(index).Heure = Tx1 + "h"
                    Ani(index).flagHeure = True
                Else
                    Ani(index).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(index).flagHeure = False
                End If
                Ani(index).H = Cherche / 15
            End If
            If flagGreenwich = False Then
                ' The same hour and minute split is applied to AnHo when no Greenwich correction
                ' is used.
                Tx1 = Int(AnHo / 15)                                 'partie avant la virgule
                Tx2 = Int(((AnHo - (Val(Tx1)) * 15) * 4))      ' partie mn *.4 arrondie
                If Int(((AnHo - (Val(Tx1)) * 15) * 4)) = 0 Then
                    Ani(index).Heure = Tx1 + "h"
                    Ani(index).flagHeure = True
                Else
                    Ani(index).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(index).flagHeure = False
                End If
            End If

            'Calcul de l'angle horaire pour la latitude
            CotAnHo = 1 / Tan(AnHo * JP_DDR)
            ' EpsiGrw shifts the angle in radians: it is added for Est and subtracted for Ouest.
            ' The hour line is thus drawn for the corrected time while the loop keeps the same
            ' steps.
            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then CotAnHo = 1 / Tan((AnHo * JP_DDR) + EpsiGrw)
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Tan((AnHo * JP_DDR) - EpsiGrw)
            End If

            ' This is the same relation as in the first pass, but Atab now stays in radians, as
            ' the Sin and Cos calls and the comparison with PosStyleRécup require.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat) : Atab = Math.Atan(TanAtab)

            Azimuth = JP_Pi - Atab     'Azimuth en fonction de l'Atan

            'A/ calcul des valeurs de h & d à partir du tableau GeoSol 2
            AngleGo = AtSst - Atab
            XsSIN = SousStyleinac * Math.Sin(AngleGo)
            XsCOS = SousStyleinac * Math.Cos(AngleGo)
            SinuGama = Math.Sqrt(Math.Abs(XsSIN) ^ 2 + StyleDroitinac ^ 2)
            ' Abs keeps GamaA between 0 and π/2. XsCOS = 0 gives an infinite ratio, and so π/2.
            GamaA = Math.Abs(Math.Atan(SinuGama / XsCOS))

            'détermination de l'ombre du style sur la table de Jeu
            If Math.Abs(PosStyleRécup - Azimuth) >= JP_90 Then GamaA = JP_Pi - GamaA
            ' GamaA has just been replaced by its supplement when Azimuth is at least JP_90 away
            ' from PosStyleRécup. The dispatched routine leaves the frame crossing points in xPA,
            ' yPA, xPB and yPB, which are read right after. If CentrePosition matched no case,
            ' those fields keep their earlier values.
            If CentrePosition = 1 Then abCENTREposition1()
            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()

            ' DeltaXcenter is the straight-line distance from the centre to point A.
            DeltaXcenter = Math.Sqrt(Math.Abs((XcentreINAC - xPA)) ^ 2 + Math.Abs((YcentreINAC - yPA)) ^ 2)

            Ani(index).Ax = Format(xPA, "#0.0000")
            Ani(index).Ay = Format(yPA, "#0.0000")
            Ani(index).Bx = Format(xPB, "#0.0000")
            Ani(index).By = Format(yPB, "#0.0000")
            ' When both x values are 0, this is taken as no crossing: the four columns get the
            ' marker and PAni is marked. The in-frame branch below still overwrites PAni.
            If xPA = 0 And xPB = 0 Then
                Ani(index).Ax = "   |o|   "
                Ani(index).Ay = "   |o|   "
                Ani(index).Bx = "   |o|   "
                Ani(index).By = "   |o|   "
                Ani(index).PAni = "  >|x|<  "
            End If
            ' DistAxNew is the shadow point's distance from the centre along the hour line:
            ' SinuGama*tan(GamaA + DécliAni), plus the along-line part XsCOS. DistAxOld measures
            ' the same point from point A.
            Dim AngB As Double = GamaA + (DécliAni * JP_DDR)
            Dim DistAxNew As Double = ((SinuGama) * (Math.Tan(AngB))) + XsCOS
            DistAxOld = DistAxNew - DeltaXcenter

            ' The point on the table starts at the centre and moves DistAxNew along the direction
            ' (sin Atab, -cos Atab) used on this face.
            Dim XPiccc As Double = XcentreINAC + (DistAxNew * (Math.Sin(Atab)))     '  CONTROLE
            Dim YPiccc As Double = YcentreINAC - (DistAxNew * (Math.Cos(Atab)))

            Ani(index).XPi = XPiccc    'image ligne anniversaire
            Ani(index).YPi = YPiccc
            Ani(index).A = DistAxNew

            ' The two x tests are complementary, so exactly one branch runs. A band of 0.02 past
            ' each frame side is accepted: with LargeurCadre = 1.00, x = 1.015 is kept and x =
            ' 1.02 is rejected. A rejected point keeps only the marker and zeros.
            If XPiccc <= -0.02 Or XPiccc >= LargeurCadre + 0.02 Then
                Ani(index).PAni = "  >|x|<  "
                Ani(index).XPi = 0
                Ani(index).YPi = 0
                Ani(index).A = 0
            End If

            'calcul de la position de l'ombre de la pointe du gnomon par inacceptabilité
            If XPiccc > -0.02 And XPiccc < LargeurCadre + 0.02 Then
                Ani(index).PAni = Format(DistAxOld, "#0.0000")
                Ani(index).XPi = XPiccc
                Ani(index).YPi = YPiccc
                Ani(index).A = DistAxNew
                ' The y tests run in order, and a later one wins. A point above both YSdC and
                ' HauteurTable ends with the cross marker, not the "o" marker.
                If YPiccc > YSdC Then
                    Ani(index).PAni = "    o    "
                    Ani(index).XPi = 0
                    Ani(index).YPi = 0
                    Ani(index).A = 0
                End If
                If YPiccc < 0 Then
                    Ani(index).PAni = "  >|x|<  "
                    Ani(index).XPi = 0
                    Ani(index).YPi = 0
                    Ani(index).A = 0
                End If
                If YPiccc > HauteurTable Then
                    Ani(index).PAni = "  >|x|<  "
                    Ani(index).XPi = 0
                    Ani(index).YPi = 0
                    Ani(index).A = 0
                End If
            End If
            index += 1
        Next

        ' flagLigneDeclinaison is set before FiltrerLaCourbeInacc runs, and that call works on the
        ' whole filled Ani array.
        flagLigneDeclinaison = True

        FiltrerLaCourbeInacc()

    End Sub

    ''' <summary>
    ''' North-east variant. It follows the same steps as the south face, with four differences: the
    ''' range is trimmed by one step at each end instead of being scanned for jumps, Atab is folded
    ''' into (0, π), the DécliAni term is subtracted, and y grows with cos Atab.
    ''' </summary>
    Private Sub NORDLignesHorairesFaceNORDEST()

        'calcul de la position des heures à partir de Hn & HX
        Dim Minute1 As Long
        Dim Heure1, DeltaXcenter, DistAxOld As Double
        Dim AnHo, AngleGo, XsSIN, XsCOS, SinuGama, GamaA As Double
        'interdire l'affichage de la ligne d'HN si elle dépasse le terrain de jeu
        Dim Hn As Double = AniHmin
        Dim HX As Double = AniHMax

        PosStyleRécup = RécupPosStyle * JP_DDR
        xCST = XcentreINAC
        yCST = YcentreINAC

        'NORDLignesHorairesFaceNORDEST dans frmAnniversaire
        'cette portion de programme doit etre identique dans chacun des 
        'modules faceSUD, faceNord, faceEst, faceOuest
        LargeurCadre = LargeurTable - 0.04 'limites du Cadre Bleu (côtés droit et gauche)
        HauteurCadre = HauteurTable - 0.04 'limites du Cadre Bleu (côtés haut et bas)

        xAx = 0 'limites du Cadre bleu (avant càd point A)
        yAy = 0
        xBx = 0 'limites du Cadre bleu (arrière càd point B)
        yBy = HauteurCadre
        xCx = LargeurCadre 'limites du Cadre Bleu (avant càd point C)
        yCy = HauteurCadre
        xDx = LargeurCadre 'limites du Cadre bleu (arrière càd point D)
        yDy = 0

        'calcul de GisCentre à partir du XcentreINAC & YcentreINAC
        MadamZo((xAx - XcentreINAC), (yAy - YcentreINAC)) : GisCentreA = Gisem
        MadamZo((xBx - XcentreINAC), (yBy - YcentreINAC)) : GisCentreB = Gisem
        MadamZo((xCx - XcentreINAC), (yCy - YcentreINAC)) : GisCentreC = Gisem
        MadamZo((xDx - XcentreINAC), (yDy - YcentreINAC)) : GisCentreD = Gisem

        If XcentreINAC <= xAx Then
            If YcentreINAC <= yAy Then
                CentrePosition = 1
            End If
            If YcentreINAC > yAy And YcentreINAC < yBy Then
                CentrePosition = 2
            End If
            If YcentreINAC >= yBy Then
                CentrePosition = 3
            End If
        End If
        If XcentreINAC > xAx And XcentreINAC < xDx Then
            If YcentreINAC > yBy Then
                CentrePosition = 4
            End If
            If YcentreINAC < yAy Then
                CentrePosition = 8
            End If
        End If
        If XcentreINAC >= xDx Then
            If YcentreINAC >= yCy Then
                CentrePosition = 5
            End If
            If YcentreINAC > yDy And YcentreINAC < yCy Then
                CentrePosition = 6
            End If
            If YcentreINAC <= yDy Then
                CentrePosition = 7
            End If
        End If

        upAni = (HX - Hn) / 125
        ReDim Ani(upAni)

        Dim NOuest, NEst As Long
        ' Example: AniHmin = 6000 and AniHMax = 12000 give the range 6125 to 11875.
        NOuest = CLng(Hn) + 125 : NEst = CLng(HX) - 125
        If flagGreenwich = False Then
            Hn = NOuest : HX = NEst
        End If
        If flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                Hn = NOuest - Int(lgCorrection * 100 / 125) * 125
                HX = NEst - Int(lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                Hn = NOuest + Int(lgCorrection * 100 / 125) * 125
                HX = NEst + Int(lgCorrection * 100 / 125) * 125
            End If
        End If

        ' As on the south face, the Greenwich shift cancels out, and the size is (NEst -
        ' NOuest)/125 + 2.
        upAni = ((HX - Hn) / 125) + 2
        ReDim Ani(upAni)
        Hn = NOuest : HX = NEst

        Dim index As Integer = 0
        For Minute1 = Hn To HX Step 125
            Heure1 = Minute1 / 100
            'Calcul de l'angle horaire en SESSIME
            AnHo = Int(((Heure1 - Int(Heure1 / 15) * 15) * 4)) * 0.25 + Int(Heure1 / 15) * 15
            Ani(index).H = AnHo / 15
            If flagGreenwich = True Then
                Dim Cherche As Double
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    Cherche = (Minute1 - Int(lgCorrection * 100 / 125) * 125) / 100
                    Cherche = Int(((Cherche - Int(Cherche / 15) * 15) * 4)) * 0.25 + Int(Cherche / 15) * 15
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    Cherche = (Minute1 + Int(lgCorrection * 100 / 125) * 125) / 100
                    Cherche = Int(((Cherche - Int(Cherche / 15) * 15) * 4)) * 0.25 + Int(Cherche / 15) * 15
                End If
                Tx1 = Int(Cherche / 15)                                 'partie avant la virgule
                Tx2 = Int(((Cherche - (Val(Tx1)) * 15) * 4))      ' partie mn *.4 arrondie
                If Int(((Cherche - (Val(Tx1)) * 15) * 4)) = 0 Then
                    Ani(index).Heure = Tx1 + "h"
                    Ani(index).flagHeure = True
                Else
                    Ani(index).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(index).flagHeure = False
                End If
                Ani(index).H = Cherche / 15
            End If
            If flagGreenwich = False Then
                Tx1 = Int(AnHo / 15)                                 'partie avant la virgule
                Tx2 = Int(((AnHo - (Val(Tx1)) * 15) * 4))      ' partie mn *.4 arrondie
                If Int(((AnHo - (Val(Tx1)) * 15) * 4)) = 0 Then
                    Ani(index).Heure = Tx1 + "h"
                    Ani(index).flagHeure = True
                Else
                    Ani(index).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(index).flagHeure = False
                End If
            End If

            'Calcul de l'angle horaire pour la latitude
            CotAnHo = 1 / Tan(AnHo * JP_DDR)
            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then CotAnHo = 1 / Tan((AnHo * JP_DDR) + EpsiGrw)
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Tan((AnHo * JP_DDR) - EpsiGrw)
            End If

            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat) : Atab = Math.Atan(TanAtab)
            'Dans le triangle SHP, fig3   'Deux cas se présentent
            If Atab < 0 Then
                ' A negative Atab is raised by π, so the hour line points into the other
                ' half-plane, and Azimuth then adds a further π. An Atab of exactly 0 matches
                ' neither test, and Azimuth keeps its previous value.
                Atab = Atab + JP_Pi
                Azimuth = JP_Pi + Atab     'Azimuth en fonction de l'Atan  si Atab est Atan
            End If
            If Atab > 0 Then
                Azimuth = Atab
            End If

            'A/ calcul des valeurs de h & d à partir du tableau GeoSol 2
            AngleGo = AtSst - Atab
            XsSIN = SousStyleinac * (Math.Sin(AngleGo))
            XsCOS = SousStyleinac * (Math.Cos(AngleGo))
            SinuGama = Math.Sqrt(Math.Abs(XsSIN) ^ 2 + StyleDroitinac ^ 2)
            GamaA = Math.Abs(Math.Atan(SinuGama / XsCOS))

            'détermination de l'ombre du style sur la table de Jeu
            If Math.Abs(PosStyleRécup - Azimuth) >= JP_90 Then GamaA = JP_Pi - GamaA
            If CentrePosition = 1 Then abCENTREposition1()
            If CentrePosition = 2 Then abCENTREposition2()
            If CentrePosition = 3 Then abCENTREposition3()
            If CentrePosition = 4 Then abCENTREposition4()
            If CentrePosition = 5 Then abCENTREposition5()
            If CentrePosition = 6 Then abCENTREPosition6()
            If CentrePosition = 7 Then abCENTREposition7()
            If CentrePosition = 8 Then abCENTREposition8()

            DeltaXcenter = Math.Sqrt(Math.Abs((XcentreINAC - xPA)) ^ 2 + Math.Abs((YcentreINAC - yPA)) ^ 2)

            Ani(index).Ax = Format(xPA, "#0.0000")
            Ani(index).Ay = Format(yPA, "#0.0000")
            Ani(index).Bx = Format(xPB, "#0.0000")
            Ani(index).By = Format(yPB, "#0.0000")
            If xPA = 0 And xPB = 0 Then
                Ani(index).Ax = "   |o|   "
                Ani(index).Ay = "   |o|   "
                Ani(index).Bx = "   |o|   "
                Ani(index).By = "   |o|   "
                Ani(index).PAni = "  >|x|<  "
            End If

            ' On this face, the DécliAni term is subtracted from GamaA rather than added.
            Dim AngB As Double = GamaA - (DécliAni * JP_DDR)
            Dim DistAxNew As Double = ((SinuGama) * (Math.Tan(AngB))) + XsCOS
            DistAxOld = DistAxNew - DeltaXcenter

            Dim XPiccc As Double = XcentreINAC + (DistAxNew * (Math.Sin(Atab)))     '  CONTROLE
            ' y uses +cos Atab here, where the south face uses -cos.
            Dim YPiccc As Double = YcentreINAC + (DistAxNew * (Math.Cos(Atab)))

            Ani(index).XPi = XPiccc    'image ligne anniversaire
            Ani(index).YPi = YPiccc
            Ani(index).A = DistAxNew

            ' The x tolerance band of 0.02 and the ordered y checks work exactly as on the south
            ' face.
            If XPiccc <= -0.02 Or XPiccc >= LargeurCadre + 0.02 Then
                Ani(index).PAni = "  >|x|<  "
                Ani(index).XPi = 0
                Ani(index).YPi = 0
                Ani(index).A = 0
            End If

            'calcul de la position du style par inacceptabilité
            If XPiccc > -0.02 And XPiccc < LargeurCadre + 0.02 Then
                Ani(index).PAni = Format(DistAxOld, "#0.0000")
                Ani(index).XPi = XPiccc
                Ani(index).YPi = YPiccc
                Ani(index).A = DistAxNew
                If YPiccc > YSdC Then
                    Ani(index).PAni = "    o    "
                    Ani(index).XPi = 0
                    Ani(index).YPi = 0
                    Ani(index).A = 0
                End If
                If YPiccc < 0 Then
                    Ani(index).PAni = "  >|x|<  "
                    Ani(index).XPi = 0
                    Ani(index).YPi = 0
                    Ani(index).A = 0
                End If
                If YPiccc > HauteurTable Then
                    Ani(index).PAni = "  >|x|<  "
                    Ani(index).XPi = 0
                    Ani(index).YPi = 0
                    Ani(index).A = 0
                End If
            End If
            index += 1
        Next

        flagLigneDeclinaison = True
        ' FiltrerLaCourbeInacc runs only after every step has been stored.
        FiltrerLaCourbeInacc()

    End Sub

End Class
