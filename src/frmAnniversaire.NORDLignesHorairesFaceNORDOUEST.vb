' Two routines fill the shared Ani array with one entry for each 1.25-degree step of hour angle
' between AniHmin and AniHMax. Each entry gets an hour label, an angle and either a shadow length
' or a position marker. NORDLignesHorairesFaceNORDOUEST finds where the style centre lies around
' the table frame and uses that region to pick one of eight routines, then places each shadow tip
' and finally calls FiltrerLaCourbeInacc. HémiSudFaceNord first narrows the hour range to where
' the table angle changes without a jump, then writes bearings and shadow lengths and finally
' calls FiltrerLaCourbe. When flagGreenwich is set, both routines read the Est/Ouest label on
' frmParamCadran to shift the hours.
Option Strict Off
Option Explicit On
Partial Public Class frmAnniversaire
    Inherits Form
#Region "Déclarations"
#Region "Variables au niveau du Formulaire"


#End Region
#End Region
#Region "Fonctions"

    ''' <summary>
    ''' For each hour step, finds the points on the frame for the hour line through the style centre
    ''' and where the shadow tip lands, and stores coordinates and a marker in Ani. The frame
    ''' corners and CentrePosition must be set before the loop, because the loop dispatches on
    ''' CentrePosition at every step.
    ''' </summary>
    Private Sub NORDLignesHorairesFaceNORDOUEST()

        Dim H As Long
        Dim HL As Integer
        Dim Hreelle As Double
        Dim AjtHe As Double, AjtAH As Double, AjTan As Double
        Dim SSstF As Double
        Dim CoteL As Double
        Dim Tan_Hyp As Double
        Dim Alpha As Double
        Dim AlphaDécli As Double
        Dim Report As Double
        Dim AniHD As Double
        Dim AniHF As Double

        AniHD = AniHmin
        AniHF = AniHMax

        ' PosStyleRécup is scaled by JP_DDR so that the loop compares it with Azimuth in the same
        ' π-based units.
        PosStyleRécup = RécupPosStyle * (1.0# * JP_DDR)

        xCST = XcentreINAC
        yCST = YcentreINAC


        ' The frame is the table inset by 0.04 in each dimension; a 0.60 by 0.40 table gives a
        ' 0.56 by 0.36 frame, with A at the origin, B above it, C opposite A and D to the right of
        ' A.
        LargeurCadre = (LargeurTable - 0.04)
        HauteurCadre = (HauteurTable - 0.04)

        xAx = 0.0#
        yAy = 0.0#
        xBx = 0.0#
        yBy = (HauteurCadre)
        xCx = LargeurCadre
        yCy = HauteurCadre
        xDx = LargeurCadre
        yDy = 0.0#


        ' MadamZo leaves its result in Gisem, so each result is copied to its corner's GisCentre
        ' field before the next call overwrites it.
        MadamZo(xAx - XcentreINAC, yAy - YcentreINAC)
        GisCentreA = Gisem

        MadamZo(xBx - XcentreINAC, yBy - YcentreINAC)
        GisCentreB = Gisem

        MadamZo(xCx - XcentreINAC, yCy - YcentreINAC)
        GisCentreC = Gisem

        MadamZo(xDx - XcentreINAC, yDy - YcentreINAC)
        GisCentreD = Gisem


        ' Classifies the style centre against the frame: 1 to 3 lie on or left of edge AB from
        ' bottom to top, 4 lies above and 8 below between the sides, and 5 to 7 lie on or right of
        ' edge CD from top to bottom.
        If XcentreINAC <= xAx Then
            If YcentreINAC <= yAy Then CentrePosition = 1
            If YcentreINAC > yAy And YcentreINAC < yBy Then CentrePosition = 2
            If YcentreINAC >= yBy Then CentrePosition = 3
        End If
        If XcentreINAC > xAx And XcentreINAC < xDx Then
            If YcentreINAC > yBy Then CentrePosition = 4
            If YcentreINAC < yAy Then CentrePosition = 8
        End If
        If XcentreINAC >= xDx Then
            If YcentreINAC >= yCy Then CentrePosition = 5
            If YcentreINAC > yDy And YcentreINAC < yCy Then CentrePosition = 6
            If YcentreINAC <= yDy Then CentrePosition = 7
        End If

        ' H counts hundredths of a degree, so 125 is 1.25 degrees of hour angle; this first sizing
        ' is replaced once the range is trimmed.
        upAni = CInt(((AniHF) - (AniHD)) / 125)
        ReDim Ani(upAni)
        Dim AniHD2, AniHF2 As Long
        ' The loop bounds drop one step at each end; for example, 0 to 18000 becomes 125 to 17875.
        AniHD2 = CLng(AniHD) + 125
        AniHF2 = CLng(AniHF) - 125

        If flagGreenwich = False Then
            AniHD = AniHD2
            AniHF = AniHF2
        End If

        ' With flagGreenwich, the range shifts by lgCorrection times 100, rounded down to a
        ' multiple of 125 (2.9 gives 250); the shift is subtracted for Est and added for Ouest.
        If flagGreenwich = True Then

            If frmParamCadran.lblEstOuest.Text = "Est" Then
                AniHD = AniHD2 - Int((lgCorrection * 100) / 125) * 125
                AniHF = AniHF2 - Int((lgCorrection * 100) / 125) * 125
            End If

            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                AniHD = AniHD2 + Int((lgCorrection * 100) / 125) * 125
                AniHF = AniHF2 + Int((lgCorrection * 100) / 125) * 125
            End If
        End If

        ' Both ends move by the same amount, so the size is the trimmed span plus two; 125 to
        ' 17875 gives 144, which covers the 143 steps written at indexes 0 to 142.
        upAni = CInt(((AniHF) - (AniHD)) / 125 + 2)
        ReDim Ani(upAni)
        ' The loop runs over the unshifted trimmed bounds; the Greenwich shift is applied per step
        ' to the labels and the angle instead.
        AniHD = AniHD2
        AniHF = AniHF2

        '=================================
        'La Courbe
        '=================================
        Dim DistOmbre As Double
        Dim Tg_Style As Double
        Dim XpiAni, YpiAni As Double

        HL = 0
        '
        For H = (AniHD) To (AniHF) Step 125

            Hreelle = H / 100.0#
            ' Rounds Hreelle down to a quarter degree within its 15-degree hour: 46.3 gives 45
            ' plus Int(1.3 * 4) * 0.25, which is 46.25.
            AjtHe = Int((Hreelle - (Int(Hreelle / 15.0#) * 15.0#)) * 4.0#) * (60.0# / 60.0# / 4.0#) + Int(Hreelle / 15.0#) * 15.0#

            'Ecriture des Heures
            Ani(HL).H = AjtHe / 15.0#
            ' Under flagGreenwich, the label comes from the hour shifted by the same multiple of
            ' 125 as the range, and it overwrites the H value set just above.
            If flagGreenwich = True Then

                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    AjtAH = ((H - (Int((lgCorrection * 100) / 125) * 125)) / 100)
                    AjtAH = (Int((AjtAH - (Int(AjtAH / 15.0) * 15.0)) * 4.0#) * (60.0# / 60.0# / 4.0#)) + (Int(AjtAH / 15.0) * 15.0)
                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    AjtAH = ((H + (Int((lgCorrection * 100) / 125) * 125)) / 100)
                    AjtAH = (Int((AjtAH - (Int(AjtAH / 15.0) * 15.0)) * 4.0#) * (60.0# / 60.0# / 4.0#)) + (Int(AjtAH / 15.0) * 15.0)
                End If


                ' Tx1 holds whole hours and Tx2 holds minutes, since each leftover degree is four
                ' minutes; 46.25 gives 3h5m, while 45 gives 3h and sets flagHeure.
                Tx1 = Int(AjtAH / 15)
                Tx2 = Int(((AjtAH) - Val(Tx1) * (15)) * 4)

                If Int(((AjtAH) - Val(Tx1) * (15)) * 4) = 0 Then
                    Ani(HL).Heure = Tx1 + "h"
                    Ani(HL).flagHeure = True
                Else
                    Ani(HL).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(HL).flagHeure = False
                End If

                Ani(HL).H = AjtAH / 15.0#

            End If


            If flagGreenwich = False Then

                Tx1 = Int(AjtHe / 15)
                Tx2 = Int(((AjtHe) - Val(Tx1) * (15)) * 4)

                If Int(((AjtHe) - Val(Tx1) * (15)) * 4) = 0 Then
                    Ani(HL).Heure = Tx1 + "h"
                    Ani(HL).flagHeure = True
                Else
                    Ani(HL).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(HL).flagHeure = False
                End If
            End If


            'calcul de l'angle horaire
            CotAnHo = 1.0# / Math.Tan(AjtHe * (1.0# * JP_DDR))
            ' EpsiGrw is added to the hour angle for Est and subtracted for Ouest before the
            ' cotangent is taken.
            If flagGreenwich = True Then

                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    CotAnHo = 1.0# / Math.Tan(AjtHe * (1.0# * JP_DDR) + EpsiGrw)
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    CotAnHo = 1.0# / Math.Tan(AjtHe * (1.0# * JP_DDR) - EpsiGrw)
                End If
            End If
            ' Math.Atan returns the table angle between -π/2 and π/2, so the tests that follow
            ' move it into the half-plane that matches the hour.
            TanAtab = CosLat / (CosDec * (CotAnHo) + SinDec * SinLat)
            Atab = Math.Atan(TanAtab)

            If Atab < 0 Then
                Atab = Atab + JP_Pi
                Azimuth = JP_Pi + Atab


            End If
            If Atab > 0 Then Azimuth = Atab
            If Atab > 0 Then Atab = -(JP_Pi - Atab)
            If (Hreelle <= JP_Pi And Atab < 0) Then Atab = Atab + JP_Pi
            If (Hreelle = JP_Pi) Then Atab = Atab + JP_Pi

            ' Azimuth is rebuilt from Origine, which is π for a non-negative Atab and 2π
            ' otherwise, and replaces the values set above; Atab = -π/2 gives 3π/2.
            If Atab >= 0 Then Origine = JP_Pi
            If Atab < 0 Then Origine = (JP_Pi + JP_Pi)

            Azimuth = Origine + Atab


            ' Splits the sub-style length into parts across and along this hour line; Tan_Hyp
            ' combines the across part with the straight style height, and Alpha is the angle
            ' whose tangent is Tan_Hyp over the along part.
            SSstF = AtSst - Atab
            CoteL = SousStyleinac * Math.Sin(SSstF)
            AjTan = SousStyleinac * Math.Cos(SSstF)
            Tan_Hyp = Math.Sqrt(Math.Abs(CoteL) ^ 2 + StyleDroitinac ^ 2)
            Alpha = Math.Abs(Math.Atan(Tan_Hyp / AjTan))

            ' When the style position and this hour's azimuth are a quarter turn or more apart,
            ' Alpha is replaced by its supplement.
            If Math.Abs(PosStyleRécup - Azimuth) >= JP_Pi / 2 Then Alpha = JP_Pi - Alpha


            ' Exactly one of the eight position routines runs per step, chosen by the region found
            ' before the loop; xPA, yPA, xPB and yPB are read right after this dispatch.
            If CentrePosition = 1 Then
                abCENTREposition1()
            End If
            If CentrePosition = 2 Then
                abCENTREposition2()
            End If
            If CentrePosition = 3 Then
                abCENTREposition3()
            End If
            If CentrePosition = 4 Then
                abCENTREposition4()
            End If
            If CentrePosition = 5 Then
                abCENTREposition5()
            End If
            If CentrePosition = 6 Then
                abCENTREPosition6()
            End If
            If CentrePosition = 7 Then
                abCENTREposition7()
            End If
            If CentrePosition = 8 Then
                abCENTREposition8()
            End If

            DistOmbre = Math.Sqrt(Math.Abs(XcentreINAC - xPA) ^ 2 + Math.Abs(YcentreINAC - yPA) ^ 2)    'Distance de l'ombre p>a

            Ani(HL).Ax = Format(xPA, "#0.0000")
            Ani(HL).Ay = Format(yPA, "#0.0000")
            Ani(HL).Bx = Format(xPB, "#0.0000")
            Ani(HL).By = Format(yPB, "#0.0000")

            ' When both x values are zero, placeholder strings replace the four formatted
            ' coordinates.
            If xPA = 0 And xPB = 0 Then
                Ani(HL).Ax = "   |o|   "
                Ani(HL).Ay = "   |o|   "
                Ani(HL).Bx = "   |o|   "
                Ani(HL).By = "   |o|   "
                Ani(HL).PAni = "  >|x|<  "
            End If


            ' DécliAni, scaled by JP_DDR, is taken off Alpha before the shadow length along the
            ' hour line is computed; Report is that length minus the distance to PA.
            AlphaDécli = Alpha - DécliAni * (1.0# * JP_DDR)

            Tg_Style = Tan_Hyp * Math.Tan(AlphaDécli) + AjTan
            Report = Tg_Style - DistOmbre

            ' The shadow tip lies Tg_Style from the centre in direction Atab, with the sine giving
            ' x and the cosine giving y.
            XpiAni = XcentreINAC + Tg_Style * Math.Sin(Atab)
            YpiAni = YcentreINAC + Tg_Style * Math.Cos(Atab)

            Ani(HL).XPi = XpiAni
            Ani(HL).YPi = YpiAni
            Ani(HL).A = Tg_Style

            ' x is accepted up to 0.02 beyond either side of the frame; a 0.56 frame accepts x
            ' strictly between -0.02 and 0.58, and outside that range the entry is marked and
            ' zeroed.
            If XpiAni <= (0 - 2 / 100) Or XpiAni >= (LargeurCadre + (2 / 100)) Then
                Ani(HL).PAni = "  >|x|<  "
                Ani(HL).XPi = 0
                Ani(HL).YPi = 0
                Ani(HL).A = 0
            End If

            If XpiAni > (0 - 2 / 100) And XpiAni < LargeurCadre + (2 / 100) Then

                ' Within that x band the entry keeps Report, unless y is above YSdC, below 0 or
                ' above the full table height, in which case it is marked and zeroed.
                Ani(HL).PAni = Format(Report, "#0.0000")

                Ani(HL).XPi = XpiAni
                Ani(HL).YPi = YpiAni
                Ani(HL).A = Tg_Style

                If YpiAni > YSdC Then
                    Ani(HL).PAni = "    o    "
                    Ani(HL).XPi = 0
                    Ani(HL).YPi = 0
                    Ani(HL).A = 0
                End If


                If YpiAni < 0 Then
                    Ani(HL).PAni = "  >|x|<  "
                    Ani(HL).XPi = 0
                    Ani(HL).YPi = 0
                    Ani(HL).A = 0
                End If

                If YpiAni > HauteurTable Then
                    Ani(HL).PAni = "  >|x|<  "
                    Ani(HL).XPi = 0
                    Ani(HL).YPi = 0
                    Ani(HL).A = 0
                End If

            End If

            HL = (HL) + 1

        Next H

        ' FiltrerLaCourbeInacc is called last, after flagLigneDeclinaison is set and every step
        ' has been written.
        flagLigneDeclinaison = True
        FiltrerLaCourbeInacc()

    End Sub

    ''' <summary>
    ''' Works in two passes: the first narrows the hour range to where the table angle has no branch
    ''' jump, and the second writes one Ani entry per 1.25-degree step inside that range.
    ''' </summary>
    Private Sub HémiSudFaceNord()

        Dim H As Long
        Dim HL As Integer
        Dim Hcl As Double
        Dim AjtHe As Double, AjtAH As Double, AjTan As Double
        Dim SSstF As Double
        Dim CoteL As Double
        Dim Tan_Hyp As Double
        Dim Alpha As Double
        Dim AlphaDécli As Double
        Dim LgOmbre As Double
        Dim Tg_Style As Double

        Dim AniHD As Double
        Dim AniHF As Double


        AniHD = AniHmin
        AniHF = AniHMax

        upAni = CInt(((AniHF) - (AniHD)) / 125)
        ReDim Ani(upAni)

        Dim Az1 As Double
        Dim AziAniMin, AziAniMax As Long
        Dim flagFiltrerAjt As Boolean
        Dim AziAniInter As Long


        AziAniMin = AniHD
        AziAniMax = AniHF

        ' Az1 holds the previous step's table angle in degrees and starts at 0, so a first angle
        ' more than 90 degrees from zero also counts as a jump.
        Az1 = 0.0#

        AziAniInter = Int(((AniHF) + (AniHD)) / 2) / 125 * 125

        For H = (AniHD) To (AniHF) Step 125
            Hcl = H / 100
            AjtHe = Int((Hcl - (Int(Hcl / 15.0#) * 15.0#)) * 4.0#) * (60.0# / 60.0# / 4.0#) + Int(Hcl / 15.0#) * 15.0#

            CotAnHo = 1.0# / (Math.Tan(AjtHe * (1.0# * JP_DDR)))
            TanAtab = CosLat / (CosDec * (CotAnHo) + SinDec * SinLat)
            Atab = Math.Atan(TanAtab) * (180.0# / JP_Pi)

            ' A change of more than 90 degrees between steps marks a Math.Atan branch switch;
            ' before the midpoint, a jump at 4000 starts the range at 4125, but a jump at 9125
            ' keeps 9000 and sets flagFiltrerAjt.
            If Math.Abs(Az1 - Atab) > 90 Then
                If (H < AziAniInter) Then
                    If H = 9125 Then
                        AziAniMin = H - 125
                        flagFiltrerAjt = True
                    End If
                    If H <> 9125 Then
                        AziAniMin = H + 125
                    End If
                ElseIf H > AziAniInter Then
                    AziAniMax = H - 125
                End If
            End If

            Az1 = Atab
        Next H

        If flagGreenwich = False Then
            AniHD = AziAniMin
            AniHF = AziAniMax
        End If

        ' The Greenwich shift again affects only the array size; the second pass runs over the
        ' unshifted narrowed bounds.
        If flagGreenwich = True Then

            If frmParamCadran.lblEstOuest.Text = "Est" Then
                AniHD = AziAniMin - Int((lgCorrection * 100) / 125) * 125
                AniHF = AziAniMax - Int((lgCorrection * 100) / 125) * 125
            End If

            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                AniHD = AziAniMin + Int((lgCorrection * 100) / 125) * 125
                AniHF = AziAniMax + Int((lgCorrection * 100) / 125) * 125
            End If

        End If

        upAni = CInt(((AniHF) - (AniHD)) / 125 + 2)

        ReDim Ani(upAni)

        AniHD = AziAniMin
        AniHF = AziAniMax

        HL = 0

        For H = (AniHD) To (AniHF) Step 125
            Hcl = H / 100
            AjtHe = Int((Hcl - (Int(Hcl / 15.0#) * 15.0#)) * 4.0#) * (60.0# / 60.0# / 4.0#) + Int(Hcl / 15.0#) * 15.0#

            'Ecriture des Heures
            Ani(HL).H = AjtHe / 15.0#
            If flagGreenwich = True Then

                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    AjtAH = ((H - (Int((lgCorrection * 100) / 125) * 125)) / 100)
                    AjtAH = (Int((AjtAH - (Int(AjtAH / 15.0) * 15.0)) * 4.0#) * (60.0# / 60.0# / 4.0#)) + (Int(AjtAH / 15.0) * 15.0)
                End If

                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    AjtAH = ((H + (Int((lgCorrection * 100) / 125) * 125)) / 100)
                    AjtAH = (Int((AjtAH - (Int(AjtAH / 15.0) * 15.0)) * 4.0#) * (60.0# / 60.0# / 4.0#)) + (Int(AjtAH / 15.0) * 15.0)
                End If

                Tx1 = Int(AjtAH / 15)
                Tx2 = Int(((AjtAH) - Val(Tx1) * (15)) * 4)

                If Int(((AjtAH) - Val(Tx1) * (15)) * 4) = 0 Then
                    Ani(HL).Heure = Tx1 + "h"
                    Ani(HL).flagHeure = True
                Else
                    Ani(HL).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(HL).flagHeure = False
                End If

                Ani(HL).H = AjtAH / 15.0#

            End If

            If flagGreenwich = False Then

                Tx1 = Int(AjtHe / 15)
                Tx2 = Int(((AjtHe) - Val(Tx1) * (15)) * 4)

                If Int(((AjtHe) - Val(Tx1) * (15)) * 4) = 0 Then
                    Ani(HL).Heure = Tx1 + "h"
                    Ani(HL).flagHeure = True
                Else
                    Ani(HL).Heure = Tx1 + "h" + Tx2 + "m"
                    Ani(HL).flagHeure = False
                End If
            End If

            'calcul de l'angle horaire
            CotAnHo = 1.0# / Math.Tan(AjtHe * (1.0# * JP_DDR))

            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Est" Then
                CotAnHo = 1.0# / Math.Tan(AjtHe * (1.0# * JP_DDR) + EpsiGrw)
            End If
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Ouest" Then
                CotAnHo = 1.0# / Math.Tan(AjtHe * (1.0# * JP_DDR) - EpsiGrw)
            End If


            TanAtab = CosLat / (CosDec * (CotAnHo) + SinDec * SinLat)

            Atab = -Math.Atan(TanAtab) * (180.0# / JP_Pi)
            ' Atab is the negated table angle in degrees, and Gisement measures it from the
            ' form-level Origine; at 9000 with flagFiltrerAjt, the bearing becomes Origine + 90.
            Gisement = Origine - Atab
            If flagFiltrerAjt = True And H = 9000 Then
                Gisement = Origine + 90.0#
            End If

            Atab = -Math.Atan(TanAtab) * (180.0# / JP_Pi)       'NORD
            TanAtab = Math.Tan(Atab * JP_DDR)

            ' Report is AniReport times the tangent when the tangent's size is below 1, and
            ' otherwise uses the reciprocal with the sign shown: 30 degrees gives +0.5774, while
            ' 60, -30 and -60 degrees each give -0.5774 times AniReport.
            If Atab >= 0 Then
                If TanAtab < 1 Then
                    Report = TanAtab * AniReport
                    Ani(HL).Rpt = Format(Report, "#0.0000")
                End If
                If TanAtab > 1 Then
                    Report = -(1 / TanAtab * AniReport)
                    Ani(HL).Rpt = Format(Report, "#0.0000")
                End If
            End If

            If Atab < 0 Then
                If TanAtab > -1 Then
                    Report = TanAtab * AniReport
                    Ani(HL).Rpt = Format(Report, "#0.0000")
                End If

                If TanAtab < -1 Then
                    Report = 1 / TanAtab * AniReport
                    Ani(HL).Rpt = Format(Report, "#0.0000")
                End If
            End If

            ' Forcing 90 here changes only the strings and the later angles, because Report was
            ' already computed from the calculated angle.
            If flagFiltrerAjt = True And H = 9000 Then
                Atab = 90.0#
            End If

            ' Gives the degrees, minutes and seconds of the angle's size, each truncated; 12.75
            ' becomes 12, 45 and 00.
            Tx1 = Int(Math.Abs(Atab))
            Tg_Style = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(Tg_Style, "00")
            Tg_Style = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(Tg_Style, "00")

            '----   Ecriture de l'Azimuth
            If Atab < 0 Then
                Ani(HL).Ahor = "-" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If
            ' Order matters here: a tiny negative angle ends up unsigned, while a tiny positive
            ' one is rewritten with a plus sign by the next test.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then
                Ani(HL).Ahor = Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If
            If Atab > 0 Then
                Ani(HL).Ahor = "+" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"
            End If

            ' TgAhor holds the tangent or its reciprocal, whichever has size at most 1.
            If Math.Abs(TanAtab) > 1 Then
                Ani(HL).TgAhor = Format(1 / TanAtab, "#0.00000")
            End If

            If Math.Abs(TanAtab) <= 1 Then
                Ani(HL).TgAhor = Format(TanAtab, "#0.00000")
            End If

            Ani(HL).P = Gisement * (1.0# * JP_DDR)

            Tx1 = Int(Math.Abs(Gisement))
            Tg_Style = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(Tg_Style, "00")

            ' With flagOptDegSex off, the bearing is shown in grads, so 90 degrees shows 100.00.
            If flagOptDegSex = True Then
                Ani(HL).APosition = Tx1 + "°" + Tx2 + "'"
            ElseIf flagOptDegSex = False Then
                Tg_Style = (Gisement * (400.0# / 360.0#))
                Ani(HL).APosition = Format(Tg_Style, "#.00")

            End If

            ' TouC alternates around the axes: bearings within 45 degrees of 0 or 180 give H, and
            ' those nearer 90 or 270 give V.
            If Gisement >= 0.0# And Gisement <= 45.0# Then Ani(HL).TouC = "H"
            If Gisement > 45.0# And Gisement <= 135.0# Then Ani(HL).TouC = "V"
            If Gisement > 135.0# And Gisement <= 225.0# Then Ani(HL).TouC = "H"
            If Gisement > 225.0# And Gisement <= 315.0# Then Ani(HL).TouC = "V"
            If Gisement > 315.0# And Gisement <= 380.0# Then Ani(HL).TouC = "H"

            ' The horizon limit is DeltaHorizon divided by the size of the angle's cosine, so 60
            ' degrees doubles it.
            LimiteHorizon = (Math.Abs(DeltaHorizon / Math.Cos(Atab * (1.0# * JP_DDR))))

            '----------------
            SSstF = (AtSst - Atab * (1.0# * JP_DDR))
            ' Uses the same decomposition as the other routine, with Sst and Sd and with Atab
            ' converted by JP_DDR.
            CoteL = (Sst * Math.Sin(SSstF))
            AjTan = (Sst * Math.Cos(SSstF))
            Tan_Hyp = Math.Sqrt(CoteL ^ 2 + Sd ^ 2)

            Alpha = Math.Abs(Math.Atan(Tan_Hyp / AjTan))

            'Retournement du Style ou Réflexion ?
            If Math.Abs(RécupPosStyle - Gisement) >= 90.0# Then
                ' Here the comparison is in degrees, between RécupPosStyle and the bearing.
                Alpha = JP_Pi - Alpha
            End If

            AlphaDécli = (Alpha + DécliAni * -1 * JP_DDR)
            LgOmbre = Tan_Hyp * Math.Tan(AlphaDécli) + AjTan

#Region "Tir"

            ' The tests run in order and the first match wins: between LimRDec and LimiteHorizon
            ' gives o, beyond LimRDec gives x, negative gives |, short of LimiteHorizon gives o,
            ' and only the remaining case stores the length in A.
            If LgOmbre < LimiteHorizon And LgOmbre > LimRDec Then

                Ani(HL).PAni = "    o    "
                Ani(HL).A = 0


            ElseIf LgOmbre > LimRDec Then
                Ani(HL).PAni = "    x    "
                Ani(HL).A = 0

            ElseIf LgOmbre < 0 Then
                Ani(HL).PAni = "    |    "
                Ani(HL).A = 0

            ElseIf LgOmbre < LimiteHorizon Then
                Ani(HL).PAni = "    o    "
                Ani(HL).A = 0

            Else
                Ani(HL).PAni = Format(LgOmbre, "#0.0000")
                Ani(HL).A = LgOmbre


            End If


#End Region

            HL = (HL) + 1

        Next H

        ' FiltrerLaCourbe runs once every entry has been written.
        FiltrerLaCourbe()


    End Sub


#End Region 'Fonctions
End Class
