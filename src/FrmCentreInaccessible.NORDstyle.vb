' Checks the straight-style height and its position on the dial table, then finds the inaccessible
' centre, the points where the style line meets the frame edges, and the dimensions and end points
' of the style to draw. It first rescales the style and sub-style by the ratio of the typed height
' to Sd. It then branches on flagMatinSoir and on the sign of Déclinaison, and each of the four
' branches applies its own position window and mirrored edge formulas. Any refusal sets
' flagCalculRefusé, shows a message and leaves early, often reopening frmTableParamètres. On
' success it fills the shared DssSty array and the output boxes for the selected style option,
' calls CréerLesStyles, and sets the mean-time captions from flagGreenwich and Longitude.
Option Strict Off
Option Explicit On
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form
#Region "Form"

#Region "Menu"
    ''' <summary>
    ''' Works only through form-level fields. It reads Sd, St, Sst, AtSst, XSdC, YSdC, SDbG, SDbH,
    ''' the frame and table sizes, Latitude, Longitude and Déclinaison. It writes the centre
    ''' coordinates, DssSty, the C* dimensions and the output text boxes. A refusal returns without
    ''' raising an error, so callers learn of it only through flagCalculRefusé.
    ''' </summary>
    Private Sub NORDstyle()
        Dim Distance As Double
        Dim Hauteur As Double
        Dim Artangle As Double
        Dim XO As Double
        Dim YO As Double
        Dim xSu As Double
        Dim ySu As Double
        Dim xNn As Double
        Dim yNn As Double
        Dim DemiLongueur As Double
        Dim CoefmiliengCadre As Double
        Dim distanceQuadrant3 As Double
        Dim SDbG1 As Double
        Dim SDbH1 As Double
        Dim DistG0 As Double
        Dim DistH0 As Double
        Dim DistEquinoxe0 As Double
        ' These four strings hold the formatted edge-point coordinates for the output boxes; they
        ' start empty and are filled further down only for zero or positive values.
        Dim ChaineNo As String = ""
        Dim ChaineSu As String = ""
        Dim ChaineYno As String = ""
        Dim ChaineYsu As String = ""


        ' Val reads the leading number of the text and yields 0 for non-numeric input, so a blank
        ' box gives a zero height. CoefSD is that height over Sd; a typed 0.1 against Sd = 0.2
        ' gives 0.5.
        StyleDroitinac = Val(txtStyleDroit.Text)
        CoefSD = StyleDroitinac / Sd

        ' Style and sub-style are rescaled by the same ratio, which keeps their proportions to the
        ' straight style: with CoefSD = 0.5, St = 0.4 becomes Styleinac = 0.2.
        Styleinac = St * CoefSD
        SousStyleinac = Sst * CoefSD

        ' ReDim without Preserve discards earlier contents, and an upper bound of 4 gives indices
        ' 0 to 4; this routine writes indices 0 to 3.
        upDssSty = 3 + 1

        ReDim DssSty(upDssSty)

        ' Inset that pulls the drawn edge points just inside the frame: a frame 0.6 wide gives
        ' 0.004.
        CoefmiliengCadre = LargeurCadre / 150.0#


        ' Both position flags and the refusal flag are reset on every run, so a refusal from an
        ' earlier call does not carry over into this one.
        flagSDBH = True
        flagSDBG = True


        flagCalculRefusé = False

        ' Morning layout. The centre lies one sub-style length from the straight-style foot, in
        ' the direction AtSst + JP_Pi. The evening branch below uses the same Distance but
        ' subtracts Hauteur instead of adding it.
        If (flagMatinSoir = False) Then

            Distance = SousStyleinac * Math.Sin(AtSst + JP_Pi)
            Hauteur = -(SousStyleinac * Math.Cos(AtSst + JP_Pi))

            ' These fields are set before any validation, so they hold the new centre even when
            ' the run is refused later on.
            XcentreINAC = XSdC + Distance
            YcentreINAC = YSdC + Hauteur

            ' xSu is where the line through the foot (XSdC, YSdC) at angle AtSst reaches y = 0,
            ' and xNn is where it reaches y = HauteurCadre. Either may fall outside the frame
            ' width, and only the declination branches clip them.
            xSu = XSdC + (YSdC) * Math.Tan(AtSst)
            ySu = 0.0#


            ' DssSty(2) is the same line taken at y = CoefmiliengCadre instead of 0, so the drawn
            ' point sits one inset inside the y = 0 edge.
            DssSty(2).x1 = (XSdC + (YSdC - CoefmiliengCadre) * Math.Tan(AtSst))
            DssSty(2).y1 = (ySu + CoefmiliengCadre)


            xNn = XSdC - (HauteurCadre - YSdC) * Math.Tan(AtSst)
            yNn = HauteurCadre


            ' In the same way, DssSty(3) is taken one inset inside the y = HauteurCadre edge.
            DssSty(3).x1 = (XSdC - (HauteurCadre - YSdC - CoefmiliengCadre) * Math.Tan(AtSst))
            DssSty(3).y1 = (yNn - CoefmiliengCadre)


            ' JP_DDR is π/180, a degree-to-radian factor.
            PosStyleRécup = (RécupPosStyle * JP_DDR)

            ' Positive declination. A Déclinaison of exactly 0 matches neither this branch nor the
            ' negative one, so for it no position checks and no edge clipping run.
            If (Déclinaison > 0.0#) Then

                ' Hard limits come first. Because this is an If/ElseIf, only the first failure is
                ' reported. The left distance may exceed the frame width by at most 0.02, and the
                ' top distance must be at least 0.02. The flag pair records which distance failed
                ' before the parameter form is shown.
                If (SDbG > LargeurCadre + 0.02#) Then

                    Tx1 = ("Distance STYLE DROIT - bord GAUCHE de la table trop grande.")
                    Tx2 = ("La distance au bord GAUCHE doit être inférieure à: ") & Format$(LargeurCadre + 0.02#, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = False
                    flagSDBH = True
                    Call frmTableParamètres.Show()
                    Exit Sub

                ElseIf (SDbH < 0.02#) Then


                    Tx1 = ("Distance STYLE DROIT - bord HAUT de la table trop petite.")
                    Tx2 = ("La distance au bord HAUT doit être supérieure à: ") & Format$(0.02#, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = True
                    flagSDBH = False
                    Call frmTableParamètres.Show()
                    Exit Sub

                End If


                ' DistG0 is the smallest allowed left distance here and depends on which side of
                ' 0.409 the absolute latitude falls; the two tests together cover every latitude
                ' once. With LargeurCadre = 0.8 it is 0.35 at or above that bound and 0.4 below
                ' it.
                If (Math.Abs(Latitude) >= 0.409#) Then
                    DistG0 = (LargeurCadre / 2.0#) - (LargeurCadre / 16.0#)
                End If

                If (Math.Abs(Latitude) < 0.409#) Then
                    DistG0 = (LargeurCadre / 2.0#)
                End If

                ' Upper bound on the top distance, the same in all four branches: 0.15 for a frame
                ' 0.6 high.
                DistH0 = HauteurCadre / 4.0#


                ' The foot must be at least DistG0 from the left and at most DistH0 from the top.
                ' A failure only clears its flag here, so that both checks run before anything is
                ' reported.
                If (SDbG < DistG0) Then
                    flagSDBG = False

                End If



                If (SDbH > DistH0) Then
                    flagSDBH = False

                End If

                ' The combined case is tested before the single ones so the user sees both limits
                ' in one message; each of the three reports returns at once.
                If ((flagSDBG = False) And (flagSDBH = False)) Then

                    Tx1 = ("Distance STYLE DROIT - bord GAUCHE de la table trop petite.")
                    Tx2 = ("La distance au bord GAUCHE doit être supérieure à: ") & Format$(DistG0, "0.000")
                    Tx3 = ("Distance STYLE DROIT - bord HAUT de la table trop grande.")
                    Tx4 = ("La distance au bord HAUT doit être inférieure à: ") & Format$(DistH0, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True

                    Call frmTableParamètres.Show()
                    Exit Sub

                End If

                If (flagSDBG = False) Then

                    Tx1 = ("Distance STYLE DROIT - bord GAUCHE de la table trop petite.")
                    Tx2 = ("Augmentez la distance STYLE DROIT - bord GAUCHE de la table.")
                    Tx3 = "La distance doit être supérieure à: " & Format$(DistG0, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Call frmTableParamètres.Show()
                    Exit Sub

                End If
                If (flagSDBH = False) Then
                    Tx1 = ("Distance STYLE DROIT - bord HAUT de la table trop grande.")
                    Tx2 = ("Diminuez la distance STYLE DROIT - bord HAUT de la table.")
                    Tx3 = "La distance doit être inférieure à: " & Format$(DistH0, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Call frmTableParamètres.Show()
                    Exit Sub

                End If
                '##############################################

                XO = LargeurCadre / 2.0#
                YO = HauteurCadre / 2.0#

                ' (XO, YO) is the frame centre. The inaccessible centre must lie at least half the
                ' frame diagonal from it, which is outside the circle through the four corners.
                ' For a frame 0.8 by 0.6 the limit is 0.5, so a centre 0.4 away is refused.
                DemiLongueur = Math.Sqrt((XcentreINAC - XO) ^ 2 + (YcentreINAC - YO) ^ 2)
                distanceQuadrant3 = Math.Sqrt((LargeurCadre ^ 2) + (HauteurCadre ^ 2)) / 2.0#

                ' The second test caps the height at the mean of table width and height; a table
                ' 0.7 by 0.5 gives a ceiling of 0.6. Unlike the position refusals, these two do
                ' not reopen frmTableParamètres.
                If (DemiLongueur < distanceQuadrant3) Then
                    Tx1 = ("La hauteur du STYLE DROIT est trop petite.")
                    Tx2 = ("Augmentez la valeur <Hauteur du style droit:>.")
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                ElseIf (StyleDroitinac > ((LargeurTable + HauteurTable) / 2.0#)) Then
                    Tx1 = ("La hauteur du STYLE DROIT est trop grande.")
                    Tx2 = ("Diminuez la valeur <Hauteur du style droit:>.")
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                End If

                'DistanceMiniStyle-HoriSoleil

                SDbG1 = Math.Sqrt((SDbG ^ 2) + ((HauteurTable - SDbH) ^ 2))
                ' SDbG1 and SDbH1 are the distances from the foot (SDbG, SDbH) to the points (0,
                ' HauteurTable) and (LargeurTable, HauteurTable), using the vertical offset
                ' HauteurTable - SDbH.
                SDbH1 = Math.Sqrt(((LargeurTable - SDbG) ^ 2) + ((HauteurTable - SDbH) ^ 2))

                ' These two tests take a tenth of the larger distance. With SDbG = 0.3, SDbH = 0.1
                ' and a table 0.7 by 0.5, SDbG1 = 0.5 and SDbH1 ≈ 0.566, so DistEquinoxe0 ≈
                ' 0.0566.
                If (SDbG1 >= SDbH1) Then
                    DistEquinoxe0 = SDbG1 / 10.0#
                End If
                If (SDbG1 < SDbH1) Then
                    DistEquinoxe0 = SDbH1 / 10.0#
                End If

                ' A height below that value only brings up an information box; unlike the checks
                ' above, the calculation goes on.
                If (StyleDroitinac < DistEquinoxe0) Then
                    Tx1 = ("La hauteur du STYLE DROIT est un peu faible.")
                    Tx2 = ("le calcul peut continuer.")
                    Tx3 = ("La hauteur du STYLE DROIT devrait être plus")
                    Tx4 = "grande que:  " & Format$(DistEquinoxe0, "0.0000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, vbInformation, "Information")
                End If

                ' When the y = 0 crossing lies beyond the right edge, the end point is moved onto
                ' x = LargeurCadre and its y is found along the same line with Tan(JP_90 - AtSst).
                ' DssSty(2) moves to one inset inside that edge. From then on xSu and ySu describe
                ' a point on the side edge, not on y = 0.
                If (xSu > LargeurCadre) Then
                    xSu = LargeurCadre
                    ySu = YSdC - ((LargeurCadre - XSdC) * Math.Tan(JP_90 - AtSst))

                    DssSty(2).x1 = (xSu - CoefmiliengCadre)
                    DssSty(2).y1 = (YSdC - ((LargeurCadre - XSdC - CoefmiliengCadre) * Math.Tan(JP_90 - AtSst)))

                End If

                ' Same clipping for the other end when its crossing lies left of x = 0; here the
                ' inset is added towards the inside.
                If (xNn < 0.0#) Then
                    xNn = 0.0#
                    yNn = YSdC + (CDbl(XSdC) * Math.Tan(JP_90 - AtSst))

                    DssSty(3).x1 = (xNn + CoefmiliengCadre)
                    DssSty(3).y1 = (YSdC + ((CDbl(XSdC) - CoefmiliengCadre) * Math.Tan(JP_90 - AtSst)))

                End If

            End If

            ' Negative declination, morning. Both hard limits are now a minimum of 0.02, and the
            ' window is reversed: the foot must be no farther than DistG0 from the left edge.
            If (Déclinaison < 0.0#) Then



                If (SDbG < 0.02#) Then

                    Tx1 = ("Distance STYLE DROIT - bord GAUCHE de la table trop petite.")
                    Tx2 = ("La distance au bord GAUCHE doit être supérieure à: ") & Format$(0.02#, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = False
                    flagSDBH = True
                    Call frmTableParamètres.Show()
                    Exit Sub

                ElseIf (SDbH < 0.02#) Then

                    Tx1 = ("Distance STYLE DROIT - bord HAUT de la table trop petite.")
                    Tx2 = ("La distance au bord HAUT doit être supérieure à: ") & Format$(0.02#, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = True
                    flagSDBH = False
                    Call frmTableParamètres.Show()
                    Exit Sub

                End If


                ' With LargeurCadre = 0.8 this allows up to 0.45 at or above the latitude bound
                ' and 0.4 below it.
                If (Math.Abs(Latitude) >= 0.409#) Then
                    DistG0 = (LargeurCadre / 2.0#) + (LargeurCadre / 16.0#)
                End If

                If (Math.Abs(Latitude) < 0.409#) Then
                    DistG0 = (LargeurCadre / 2.0#)
                End If

                DistH0 = HauteurCadre / 4.0#

                If (SDbG > DistG0) Then

                    flagSDBG = False

                End If

                If (SDbH > DistH0) Then
                    flagSDBH = False

                End If

                ' As in the positive branch, the combined report is tested before the single ones,
                ' and each report returns at once.
                If ((flagSDBG = False) And (flagSDBH = False)) Then


                    Tx1 = ("Distance STYLE DROIT - bord GAUCHE de la table trop grande.")
                    Tx2 = ("La distance au bord GAUCHE doit être inférieure à: ") & Format$(DistG0, "0.000")
                    Tx3 = ("Distance STYLE DROIT - bord HAUT de la table trop grande.")
                    Tx4 = ("La distance au bord HAUT doit être inférieure à: ") & Format$(DistH0, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True

                    Call frmTableParamètres.Show()
                    Exit Sub

                End If

                If (flagSDBG = False) Then

                    Tx1 = ("Distance STYLE DROIT - bord GAUCHE de la table trop grande.")
                    Tx2 = ("Diminuez la distance STYLE DROIT - bord GAUCHE de la table.")
                    Tx3 = "La distance doit être inférieure à: " & Format$(DistG0, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Call frmTableParamètres.Show()
                    Exit Sub

                End If
                If (flagSDBH = False) Then
                    Tx1 = ("Distance STYLE DROIT - bord HAUT de la table trop grande.")
                    Tx2 = ("Diminuez la distance STYLE DROIT - bord HAUT de la table.")
                    Tx3 = "La distance doit être inférieure à: " & Format$(DistH0, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Call frmTableParamètres.Show()
                    Exit Sub

                End If
                '############################################
                XO = LargeurCadre / 2.0#
                YO = HauteurCadre / 2.0#

                ' Same circle and height-ceiling checks as the positive branch; these use the
                ' centre set at the top of the morning branch.
                DemiLongueur = Math.Sqrt((XcentreINAC - XO) ^ 2 + (YcentreINAC - YO) ^ 2)
                distanceQuadrant3 = Math.Sqrt((LargeurCadre ^ 2) + (HauteurCadre ^ 2)) / 2.0#

                If (DemiLongueur < distanceQuadrant3) Then
                    Tx1 = ("La hauteur du STYLE DROIT est trop petite.")
                    Tx2 = ("Augmentez la valeur <Hauteur du style droit:>.")
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                ElseIf (StyleDroitinac > ((LargeurTable + HauteurTable) / 2.0#)) Then
                    Tx1 = ("La hauteur du STYLE DROIT est trop grande.")
                    Tx2 = ("Diminuez la valeur <Hauteur du style droit:>.")
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                End If

                'DistanceMiniStyle-HoriSoleil

                SDbG1 = Math.Sqrt((SDbG ^ 2) + ((HauteurTable - SDbH) ^ 2))
                SDbH1 = Math.Sqrt(((LargeurTable - SDbG) ^ 2) + ((HauteurTable - SDbH) ^ 2))

                If (SDbG1 >= SDbH1) Then
                    DistEquinoxe0 = SDbG1 / 10.0#
                End If
                If (SDbG1 < SDbH1) Then
                    DistEquinoxe0 = SDbH1 / 10.0#
                End If

                If (StyleDroitinac < DistEquinoxe0) Then
                    Tx1 = ("La hauteur du STYLE DROIT est un peu faible.")
                    Tx2 = ("le calcul peut continuer.")
                    Tx3 = ("La hauteur du STYLE DROIT devrait être plus")
                    Tx4 = "grande que:  " & Format$(DistEquinoxe0, "0.0000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, vbInformation, "Information")
                End If

                ' With the reversed slope the opposite ends need clipping: xSu is pulled back from
                ' below x = 0 and xNn from beyond the right edge.
                If (xSu < 0.0#) Then
                    xSu = 0.0#
                    ySu = YSdC + (CDbl(XSdC) * Math.Tan(JP_90 - AtSst))
                    DssSty(2).x1 = (xSu + CoefmiliengCadre)
                    DssSty(2).y1 = (ySu + CoefmiliengCadre)
                End If

                If (xNn > LargeurCadre) Then
                    xNn = LargeurCadre
                    yNn = YSdC - ((LargeurCadre - XSdC) * Math.Tan(JP_90 - AtSst))

                    DssSty(3).x1 = (xNn - CoefmiliengCadre)

                    DssSty(3).y1 = (YSdC - ((LargeurCadre - XSdC - CoefmiliengCadre) * Math.Tan(JP_90 - AtSst)))

                End If

            End If
        End If

        ' Evening layout. The centre's vertical offset and the tangent terms change sign relative
        ' to the morning branch, and the checks that follow keep the same structure with their own
        ' DistG0 values.
        If (flagMatinSoir = True) Then

            'Calcul de la distance centre cast -centre table

            Distance = SousStyleinac * Math.Sin(AtSst + JP_Pi)
            Hauteur = -(SousStyleinac * Math.Cos(AtSst + JP_Pi))

            XcentreINAC = XSdC + Distance
            YcentreINAC = YSdC - Hauteur

            ' Compared with the morning branch, the y = 0 crossing subtracts the tangent term here
            ' and the y = HauteurCadre crossing adds it.
            xSu = XSdC - ((YSdC) * Math.Tan(AtSst))
            ySu = 0.0#


            DssSty(2).x1 = (XSdC - (YSdC - CoefmiliengCadre) * Math.Tan(AtSst))
            DssSty(2).y1 = (ySu + CoefmiliengCadre)


            xNn = XSdC + (HauteurCadre - YSdC) * Math.Tan(AtSst)
            yNn = HauteurCadre


            DssSty(3).x1 = (XSdC + (HauteurCadre - YSdC - CoefmiliengCadre) * Math.Tan(AtSst))
            DssSty(3).y1 = (yNn - CoefmiliengCadre)

            '---------------------------

            PosStyleRécup = (RécupPosStyle * JP_DDR)


            If (Déclinaison > 0.0#) Then

                If (SDbG > LargeurCadre + 0.02#) Then

                    Tx1 = ("Distance STYLE DROIT - bord GAUCHE de la table trop grande.")
                    Tx2 = ("La distance au bord GAUCHE doit être inférieure à: ") & Format$(LargeurCadre + 0.02#, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = False
                    flagSDBH = True
                    Call frmTableParamètres.Show()
                    Exit Sub

                ElseIf (SDbH < 0.02#) Then


                    Tx1 = ("Distance STYLE DROIT - bord HAUT de la table trop petite.")
                    Tx2 = ("La distance au bord HAUT doit être supérieure à: ") & Format$(0.02#, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = True
                    flagSDBH = False
                    Call frmTableParamètres.Show()
                    Exit Sub

                End If

                ' Evening, positive declination: the smallest allowed left distance is
                ' LargeurCadre - LargeurCadre / 3.5, e.g. 0.7 - 0.2 = 0.5 for a frame 0.7 wide, or
                ' half the width below the latitude bound.
                If (Math.Abs(Latitude) >= 0.409#) Then
                    DistG0 = (LargeurCadre - (LargeurCadre / 3.5))
                End If

                If (Math.Abs(Latitude) < 0.409#) Then
                    DistG0 = (LargeurCadre / 2.0#)
                End If

                DistH0 = HauteurCadre / 4.0#


                If (SDbG < DistG0) Then
                    flagSDBG = False

                End If



                If (SDbH > DistH0) Then
                    flagSDBH = False

                End If

                If ((flagSDBG = False) And (flagSDBH = False)) Then

                    Tx1 = ("Distance STYLE DROIT - bord GAUCHE de la table trop petite.")
                    Tx2 = ("La distance au bord GAUCHE doit être supérieure à: ") & Format$(DistG0, "0.000")
                    Tx3 = ("Distance STYLE DROIT - bord HAUT de la table trop grande.")
                    Tx4 = ("La distance au bord HAUT doit être inférieure à: ") & Format$(DistH0, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True

                    Call frmTableParamètres.Show()
                    Exit Sub

                End If

                If (flagSDBG = False) Then

                    Tx1 = ("Distance STYLE DROIT - bord GAUCHE de la table trop petite.")
                    Tx2 = ("Augmentez la distance STYLE DROIT - bord GAUCHE de la table.")
                    Tx3 = "La distance doit être supérieure à: " & Format$(DistG0, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Call frmTableParamètres.Show()
                    Exit Sub

                End If
                If (flagSDBH = False) Then
                    Tx1 = ("Distance STYLE DROIT - bord HAUT de la table est trop grande.")
                    Tx2 = ("Diminuez la distance STYLE DROIT - bord HAUT de la table.")
                    Tx3 = "La distance doit être inférieure à: " & Format$(DistH0, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Call frmTableParamètres.Show()
                    Exit Sub

                End If

                '##############################################

                XO = LargeurCadre / 2.0#
                YO = HauteurCadre / 2.0#

                DemiLongueur = Math.Sqrt((XcentreINAC - XO) ^ 2 + (YcentreINAC - YO) ^ 2)
                distanceQuadrant3 = Math.Sqrt((LargeurCadre ^ 2) + (HauteurCadre ^ 2)) / 2.0#

                If (DemiLongueur < distanceQuadrant3) Then
                    Tx1 = ("La hauteur du STYLE DROIT est trop petite.")
                    Tx2 = ("Augmentez la valeur <Hauteur du style droit:>.")
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                ElseIf (StyleDroitinac > ((LargeurTable + HauteurTable) / 2.0#)) Then
                    Tx1 = ("La hauteur du STYLE DROIT est trop grande.")
                    Tx2 = ("Diminuez la valeur <Hauteur du style droit:>.")
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                End If

                SDbG1 = Math.Sqrt((SDbG ^ 2) + ((HauteurTable - SDbH) ^ 2))
                SDbH1 = Math.Sqrt(((LargeurTable - SDbG) ^ 2) + ((HauteurTable - SDbH) ^ 2))

                If (SDbG1 >= SDbH1) Then
                    DistEquinoxe0 = SDbG1 / 10.0#
                End If
                If (SDbG1 < SDbH1) Then
                    DistEquinoxe0 = SDbH1 / 10.0#
                End If

                If (StyleDroitinac < DistEquinoxe0) Then
                    Tx1 = ("La hauteur du STYLE DROIT est un peu faible.")
                    Tx2 = ("le calcul peut continuer.")
                    Tx3 = ("La hauteur du STYLE DROIT devrait être plus")
                    Tx4 = "grande que:  " & Format$(DistEquinoxe0, "0.0000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, vbInformation, "Information")
                End If

                ' The clipped y values here add where the morning branch subtracts, in line with
                ' the reversed slope.
                If (xSu > LargeurCadre) Then
                    xSu = LargeurCadre
                    ySu = YSdC + ((LargeurCadre - XSdC) * Math.Tan(JP_90 - AtSst))

                    DssSty(2).x1 = (xSu - CoefmiliengCadre)
                    DssSty(2).y1 = (YSdC + ((LargeurCadre - XSdC - CoefmiliengCadre) * Math.Tan(JP_90 - AtSst)))

                End If

                If (xNn < 0.0#) Then
                    xNn = 0.0#
                    yNn = YSdC - (CDbl(XSdC) * Math.Tan(JP_90 - AtSst))

                    DssSty(3).x1 = (xNn + CoefmiliengCadre)
                    DssSty(3).y1 = (YSdC - ((CDbl(XSdC) - CoefmiliengCadre) * Math.Tan(JP_90 - AtSst)))

                End If

            End If

            ' Evening, negative declination: the foot may be at most LargeurCadre / 3.5 from the
            ' left edge at or above the latitude bound (0.2 for a frame 0.7 wide), or half the
            ' width below it.
            If (Déclinaison < 0.0#) Then

                If (SDbG < 0.02#) Then

                    Tx1 = ("Distance STYLE DROIT - bord GAUCHE de la table trop petite.")
                    Tx2 = ("La distance au bord GAUCHE doit être supérieure à: ") & Format$(0.02#, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = False
                    flagSDBH = True
                    Call frmTableParamètres.Show()
                    Exit Sub

                ElseIf (SDbH < 0.02#) Then

                    Tx1 = ("Distance STYLE DROIT - bord HAUT de la table trop petite.")
                    Tx2 = ("La distance au bord HAUT doit être supérieure à: ") & Format$(0.02#, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = True
                    flagSDBH = False
                    Call frmTableParamètres.Show()
                    Exit Sub

                End If


                If (Math.Abs(Latitude) >= 0.409#) Then
                    ' Reversed window as in the morning negative branch; exceeding DistG0 clears
                    ' flagSDBG below.
                    DistG0 = (LargeurCadre / 3.5)
                End If

                If (Math.Abs(Latitude) < 0.409#) Then
                    DistG0 = (LargeurCadre / 2.0#)
                End If

                DistH0 = HauteurCadre / 4.0#

                If (SDbG > DistG0) Then

                    flagSDBG = False

                End If

                If (SDbH > DistH0) Then
                    flagSDBH = False

                End If

                If ((flagSDBG = False) And (flagSDBH = False)) Then


                    Tx1 = ("Distance STYLE DROIT - bord GAUCHE de la table trop grande.")
                    Tx2 = ("La distance au bord GAUCHE doit être inférieure à: ") & Format$(DistG0, "0.000")
                    Tx3 = ("Distance STYLE DROIT - bord HAUT de la table trop grande.")
                    Tx4 = ("La distance au bord HAUT doit être inférieure à: ") & Format$(DistH0, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True

                    Call frmTableParamètres.Show()
                    Exit Sub

                End If

                If (flagSDBG = False) Then

                    Tx1 = ("Distance STYLE DROIT - bord GAUCHE de la table trop grande.")
                    Tx2 = ("Diminuez la distance STYLE DROIT - bord GAUCHE de la table.")
                    Tx3 = "La distance doit être inférieure à: " & Format$(DistG0, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Call frmTableParamètres.Show()
                    Exit Sub

                End If
                If (flagSDBH = False) Then
                    Tx1 = ("Distance STYLE DROIT - bord HAUT de la table trop grande.")
                    Tx2 = ("Diminuez la distance STYLE DROIT - bord HAUT de la table.")
                    Tx3 = "La distance doit être inférieure à: " & Format$(DistH0, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Call frmTableParamètres.Show()
                    Exit Sub

                End If
                '############################################
                XO = LargeurCadre / 2.0#
                YO = HauteurCadre / 2.0#

                DemiLongueur = Math.Sqrt((XcentreINAC - XO) ^ 2 + (YcentreINAC - YO) ^ 2)
                distanceQuadrant3 = Math.Sqrt((LargeurCadre ^ 2) + (HauteurCadre ^ 2)) / 2.0#

                If (DemiLongueur < distanceQuadrant3) Then
                    Tx1 = ("La hauteur du STYLE DROIT est trop petite.")
                    Tx2 = ("Augmentez la valeur <Hauteur du style droit:>.")
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                ElseIf (StyleDroitinac > ((LargeurTable + HauteurTable) / 2.0#)) Then
                    Tx1 = ("La hauteur du STYLE DROIT est trop grande.")
                    Tx2 = ("Diminuez la valeur <Hauteur du style droit:>.")
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, vbInformation, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                End If

                'DistanceMiniStyle-HoriSoleil

                SDbG1 = Math.Sqrt((SDbG ^ 2) + ((HauteurTable - SDbH) ^ 2))
                SDbH1 = Math.Sqrt(((LargeurTable - SDbG) ^ 2) + ((HauteurTable - SDbH) ^ 2))

                If (SDbG1 >= SDbH1) Then
                    DistEquinoxe0 = SDbG1 / 10.0#
                End If
                If (SDbG1 < SDbH1) Then
                    DistEquinoxe0 = SDbH1 / 10.0#
                End If

                If (StyleDroitinac < DistEquinoxe0) Then
                    Tx1 = ("La hauteur du STYLE DROIT est un peu faible.")
                    Tx2 = ("le calcul peut continuer.")
                    Tx3 = ("La hauteur du STYLE DROIT devrait être plus")
                    Tx4 = "grande que:  " & Format$(DistEquinoxe0, "0.0000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, vbInformation, "Information")
                End If

                If (xSu < 0.0#) Then
                    xSu = 0.0#
                    ySu = YSdC - (CDbl(XSdC) * Math.Tan(JP_90 - AtSst))
                    DssSty(2).x1 = (xSu + CoefmiliengCadre)
                    DssSty(2).y1 = (ySu + CoefmiliengCadre)
                End If

                If (xNn > LargeurCadre) Then
                    xNn = LargeurCadre
                    yNn = YSdC + ((LargeurCadre - XSdC) * Math.Tan(JP_90 - AtSst))

                    DssSty(3).x1 = (xNn - CoefmiliengCadre)

                    DssSty(3).y1 = (YSdC + ((LargeurCadre - XSdC - CoefmiliengCadre) * Math.Tan(JP_90 - AtSst)))

                End If

            End If
        End If


        ' Every run that was not refused reaches this point, including Déclinaison = 0 with
        ' unclipped edge points.
        xCST = XcentreINAC
        yCST = YcentreINAC

        ' Frame corners: A at the origin, B at (0, HauteurCadre), C at (LargeurCadre,
        ' HauteurCadre), D at (LargeurCadre, 0).
        xAx = 0.0#
        yAy = 0.0#

        xBx = 0.0#
        yBy = HauteurCadre

        xCx = LargeurCadre
        yCy = HauteurCadre

        xDx = LargeurCadre
        yDy = 0.0#

        ' Each MadamZo call gets the vector from the centre to one corner, and Gisem is read right
        ' after it. Each call must stay paired with its read before the next call.
        Call MadamZo(xAx - XcentreINAC, yAy - YcentreINAC)
        GisCentreA = Gisem
        Call MadamZo(xBx - XcentreINAC, yBy - YcentreINAC)
        GisCentreB = Gisem
        Call MadamZo(xCx - XcentreINAC, yCy - YcentreINAC)
        GisCentreC = Gisem
        Call MadamZo(xDx - XcentreINAC, yDy - YcentreINAC)
        GisCentreD = Gisem

        ' Places the centre around the frame as 1 to 8, in the order corner A, side AB, corner B,
        ' side BC, corner C, side CD, corner D, side DA. A centre strictly inside the frame
        ' matches no case, and CentrePosition keeps its earlier value. With a frame 0.6 high, a
        ' centre at (-0.1, 0.3) gives 2.
        If XcentreINAC <= xAx Then '####################################################
            If YcentreINAC <= yAy Then
                CentrePosition = 1 'haut-droit A
            End If
            If YcentreINAC > yAy And YcentreINAC < yBy Then
                CentrePosition = 2 'droit A<-> B  (Nord->Sud ou Sud->Nord)
            End If
            If YcentreINAC >= yBy Then
                CentrePosition = 3 'Bas-droit B
            End If
        End If
        If XcentreINAC > xAx And XcentreINAC < xDx Then '####################################################
            If YcentreINAC > yBy Then
                CentrePosition = 4 'Centre sur B->C
            End If
            If YcentreINAC < yAy Then
                CentrePosition = 8 'Centre sur A->D
            End If
        End If
        If XcentreINAC >= xDx Then '####################################################
            If YcentreINAC >= yCy Then
                CentrePosition = 5 'haut-gauche C
            End If
            If YcentreINAC > yDy And YcentreINAC < yCy Then
                CentrePosition = 6 'gauche C-D
            End If
            If YcentreINAC <= yDy Then
                CentrePosition = 7 'bas-gauche D
            End If
        End If

        ' Absolute vertical component of the sub-style; it is not used again in this routine.
        DeltaHorizon = Math.Abs(SousStyleinac * Math.Cos(AtSst))

        ' Zero is shown unsigned and positive values get a leading plus. A negative value matches
        ' neither test, so its string keeps its empty starting value.
        If (xSu = 0.0#) Then
            ChaineSu = Format(xSu, "#0.0000")
        End If
        If (xSu > 0.0#) Then
            ChaineSu = "+" & Format(xSu, "#0.0000")
        End If

        If (ySu = 0.0#) Then
            ChaineYsu = Format(ySu, "#0.0000")
        End If
        If (ySu > 0.0#) Then
            ChaineYsu = "+" & Format(ySu, "#0.0000")
        End If

        If (xNn = 0.0#) Then
            ChaineNo = Format(xNn, "#0.0000")
        End If
        If (xNn > 0.0#) Then
            ChaineNo = "+" & Format(xNn, "#0.0000")
        End If

        If (yNn = 0.0#) Then
            ChaineYno = Format(yNn, "#0.0000")
        End If
        If (yNn > 0.0#) Then
            ChaineYno = "+" & Format(yNn, "#0.0000")
        End If

        ' Angle whose tangent is the height over the sub-style: 0.1 over 0.5 gives tan = 0.2. A
        ' zero SousStyleinac makes the Double division infinite, and Atan then returns a right
        ' angle instead of raising an error.
        Artangle = Math.Atan(StyleDroitinac / SousStyleinac)

        ' Each style option rewrites the output boxes and sets end coordinates in DssSty(0) and
        ' DssSty(1) and end labels in DssSty(2).Su and DssSty(3).No. For the straight style alone,
        ' both ends sit at the foot and both labels are blank.
        If (optStyleDroit.Checked = True) Then

            txtDimStyle.Text = "/"
            txtDimStyleDroit.Text = Format$(StyleDroitinac, "#0.0000")
            txtDimSousStylaire.Text = "/"
            txtDimCotéNord.Text = "/"
            txtDimCotéSud.Text = "/"
            txtCooPointNordX.Text = "/"
            txtCooPointNordY.Text = "/"
            txtCooN.Text = "/"
            ' The straight-style coordinates are copied as typed from txtSDX and txtSDy rather
            ' than reformatted.
            txtCooStyleDroitX.Text = txtSDX.Text
            txtCooStyleDroitY.Text = txtSDy.Text
            txtCooSD.Text = "SD"
            txtCooPointsudX.Text = "/"
            txtCooPointSudY.Text = "/"
            txtCooS.Text = "/"

            DssSty(0).x1 = XSdC
            DssSty(0).y1 = YSdC

            DssSty(2).Su = ""
            DssSty(1).x1 = XSdC
            DssSty(1).y1 = YSdC
            DssSty(3).No = ""

        End If

        ' Truncated style: the morning layout keeps the north edge point and the evening layout
        ' keeps the south edge point, and in both the other end is the straight-style foot.
        If (optStyleTronqué.Checked = True) Then

            If (flagMatinSoir = False) Then
                ' CNo is the distance from the north edge point to the centre times tan(Artangle),
                ' and CSty is the hypotenuse over CSSt and the height difference. With tan = 0.2
                ' and a distance of 0.8, CNo = 0.16. With CSu = 0.1 and CSSt = 0.3, CSty = √(0.09
                ' + 0.0036) ≈ 0.306.
                CNo = Math.Sqrt(((Math.Abs(xNn - XcentreINAC)) ^ 2) + (Math.Abs(yNn - YcentreINAC)) ^ 2) * Math.Tan(Artangle)
                CSu = StyleDroitinac
                CSSt = Math.Sqrt((Math.Abs(xNn - XSdC)) ^ 2 + (Math.Abs(yNn - YSdC)) ^ 2)

                CSty = Math.Sqrt((CSSt ^ 2) + ((CNo - CSu) ^ 2))

                txtDimStyle.Text = Format$(CSty, "#0.0000")
                txtDimStyleDroit.Text = Format$(StyleDroitinac, "#0.0000")
                txtDimSousStylaire.Text = Format$(CSSt, "#0.0000")
                txtDimCotéNord.Text = Format$(CNo, "#0.0000")
                txtDimCotéSud.Text = "/"
                txtCooStyleDroitX.Text = txtSDX.Text
                txtCooStyleDroitY.Text = txtSDy.Text
                txtCooSD.Text = "SD"
                txtCooPointNordX.Text = ChaineNo
                txtCooPointNordY.Text = ChaineYno
                txtCooN.Text = "N"
                txtCooPointsudX.Text = "/"
                txtCooPointSudY.Text = "/"
                txtCooS.Text = "/"

                DssSty(0).x1 = XSdC
                DssSty(0).y1 = YSdC

                DssSty(2).Su = ""
                DssSty(1).x1 = xNn
                DssSty(1).y1 = yNn
                DssSty(3).No = "N"

            End If

            ' The evening case mirrors this with the south point: CSu is computed, and CNo takes
            ' the straight-style height.
            If (flagMatinSoir = True) Then
                CNo = StyleDroitinac
                CSu = Math.Sqrt(((Math.Abs(xSu - XcentreINAC)) ^ 2) + (Math.Abs(ySu - YcentreINAC)) ^ 2) * Math.Tan(Artangle)
                CSSt = Math.Sqrt((Math.Abs(xSu - XSdC)) ^ 2 + (Math.Abs(ySu - YSdC)) ^ 2)
                CSty = Math.Sqrt((CSSt ^ 2) + ((CNo - CSu) ^ 2))

                txtDimStyle.Text = Format$(CSty, "#0.0000")
                txtDimStyleDroit.Text = Format$(StyleDroitinac, "#0.0000")
                txtDimSousStylaire.Text = Format$(CSSt, "#0.0000")
                txtDimCotéNord.Text = "/"
                txtDimCotéSud.Text = Format$(CSu, "#0.0000")
                txtCooStyleDroitX.Text = txtSDX.Text
                txtCooStyleDroitY.Text = txtSDy.Text
                txtCooSD.Text = "SD"
                txtCooPointNordX.Text = "/"
                txtCooPointNordY.Text = "/"
                txtCooN.Text = "/"
                txtCooPointsudX.Text = ChaineSu
                txtCooPointSudY.Text = ChaineYsu
                txtCooS.Text = "S"
                DssSty(0).x1 = XSdC
                DssSty(0).y1 = YSdC

                DssSty(2).Su = "S"
                DssSty(1).x1 = xSu
                DssSty(1).y1 = ySu
                DssSty(3).No = ""
            End If

        End If

        ' Full style: the two ends are the south and north edge points and CSSt is the distance
        ' between them. CNo and CSu are the heights at each end, each from that end's distance to
        ' the centre.
        If (optStyleMaxi.Checked = True) Then

            CNo = Math.Sqrt(((Math.Abs(xNn - XcentreINAC)) ^ 2) + (Math.Abs(yNn - YcentreINAC)) ^ 2) * Math.Tan(Artangle)
            CSu = Math.Sqrt(((Math.Abs(xSu - XcentreINAC)) ^ 2) + (Math.Abs(ySu - YcentreINAC)) ^ 2) * Math.Tan(Artangle)
            CSSt = Math.Sqrt((Math.Abs(xNn - xSu)) ^ 2 + (Math.Abs(yNn - ySu)) ^ 2)
            CSty = Math.Sqrt((CSSt ^ 2) + ((CNo - CSu) ^ 2))

            ' Distances from the foot to each end; dividing by cos(Artangle) gives the matching
            ' lengths along the slope.
            DSdToCN = Math.Sqrt(((Math.Abs(xNn - XSdC)) ^ 2) + (Math.Abs(yNn - YSdC)) ^ 2)
            DSdToCS = Math.Sqrt(((Math.Abs(xSu - XSdC)) ^ 2) + (Math.Abs(ySu - YSdC)) ^ 2)

            DSdToCNN = DSdToCN / Math.Cos(Artangle)
            DSdToCSS = DSdToCS / Math.Cos(Artangle)

            ' The Ech values are heights at points offset by small fixed amounts from each end
            ' distance, plus one just below the straight-style height. They are set only under
            ' this option.
            Ech1y = CNo + ((CDbl(DSdToCN) - 0.001) * Math.Tan(Artangle))

            Ech2y = CSu + ((CDbl(DSdToCS) - 0.001) * Math.Tan(Artangle))

            Ech3y = StyleDroitinac - 0.00224

            Ech4y = CNo + ((CDbl(DSdToCN) + 0.002) * Math.Tan(Artangle))

            Ech5y = CSu + ((CDbl(DSdToCS) + 0.002) * Math.Tan(Artangle))

            txtDimStyle.Text = Format$(CSty, "#0.0000")
            txtDimStyleDroit.Text = Format$(StyleDroitinac, "#0.0000")
            txtDimSousStylaire.Text = Format$(CSSt, "#0.0000")
            txtDimCotéNord.Text = Format$(CNo, "#0.0000")
            txtDimCotéSud.Text = Format$(CSu, "#0.0000")
            txtCooPointNordX.Text = ChaineNo
            txtCooPointNordY.Text = ChaineYno
            txtCooN.Text = "N"
            txtCooStyleDroitX.Text = txtSDX.Text
            txtCooStyleDroitY.Text = txtSDy.Text
            txtCooSD.Text = "SD"
            txtCooPointsudX.Text = ChaineSu
            txtCooPointSudY.Text = ChaineYsu
            txtCooS.Text = "S"
            DssSty(0).x1 = xSu
            DssSty(0).y1 = ySu

            DssSty(2).Su = "S"
            DssSty(1).x1 = xNn
            DssSty(1).y1 = yNn
            DssSty(3).No = "N"

        End If

        ' Called only after the option blocks have set DssSty and the dimensions for this run.
        Call CréerLesStyles()

        ' Both flagGreenwich branches enable the same controls with the same colours; they differ
        ' only in the group and button captions.
        If (flagGreenwich = True) Then

            gbHeuresMoyennes.Enabled = True
            lblHLégaleDemandée.Enabled = True
            lblHld.Enabled = True
            lblMLd.Enabled = True

            cmdHLégale.BackColor = Color.Red
            cmdHLégale.Enabled = True
            txtHLégale.BackColor = Color.Lime
            txtHLégale.Enabled = True
            txtMLégales.BackColor = Color.Lime
            txtMLégales.Enabled = True

            gbHeuresMoyennes.Text = "Calcul des heures en Temps Universel."
            cmdHLégale.Text = "Calculer l'heure en Temps Universel"

            ' Only an absolute longitude of exactly zero passes both tests, and it switches the
            ' captions to local mean time.
            If (Math.Abs(Longitude) <= 0.17453292519943278) And (Math.Abs(Longitude) = 0.0#) Then
                gbHeuresMoyennes.Text = "Calcul des heures moyennes locales."
                cmdHLégale.Text = "Calculer l'heure moyenne locale"
            End If

        End If

        If (flagGreenwich = False) Then

            gbHeuresMoyennes.Enabled = True
            lblHLégaleDemandée.Enabled = True
            lblHld.Enabled = True
            lblMLd.Enabled = True

            cmdHLégale.BackColor = Color.Red
            cmdHLégale.Enabled = True
            txtHLégale.BackColor = Color.Lime
            txtHLégale.Enabled = True
            txtMLégales.BackColor = Color.Lime
            txtMLégales.Enabled = True

            ' Without flagGreenwich, the three tests split longitude at the fixed threshold. A
            ' non-zero value up to it gives Universal Time captions, and zero or any value above
            ' it gives local mean time captions.
            If (Math.Abs(Longitude) <= 0.17453292519943278) And (Math.Abs(Longitude) <> 0.0#) Then
                gbHeuresMoyennes.Text = "Calcul des heures en Temps Universel."
                cmdHLégale.Text = "Calculer l'heure en Temps Universel"
            End If

            If (Math.Abs(Longitude) <= 0.17453292519943278) And (Math.Abs(Longitude) = 0.0#) Then
                gbHeuresMoyennes.Text = "Calcul des heures moyennes locales."
                cmdHLégale.Text = "Calculer l'heure moyenne locale"
            End If

            If (Math.Abs(Longitude) > 0.17453292519943278) Then
                gbHeuresMoyennes.Text = "Calcul des heures moyennes locales."
                cmdHLégale.Text = "Calculer l'heure moyenne locale"
            End If

        End If

    End Sub

#End Region

#End Region

End Class
