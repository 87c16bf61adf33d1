' Places the style centre outside the drawn frame and derives the style's dimensions and marker
' points from the entered upright height. SUDstyle scales the stored style and sub-style lengths
' by the ratio of the entered upright to the stored one. It offsets the centre from the upright
' foot (XSdC, YSdC) along the sub-style angle AtSst and clips that line against the frame edges.
' Inside each declination branch a chain of checks may show a message, set flagCalculRefusé and
' leave at once, so callers must test that flag before reading any result. Otherwise it stores the
' centre, the MadamZo results for the four corners, a CentrePosition sector code and the
' dimensions of the chosen style kind, fills the form's boxes, calls CréerLesStyles and sets up
' the time controls.
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

#Region "LES SOUS-PROGRAMMES"

    ''' <summary>
    ''' The work runs in a fixed order: scale the lengths, place the centre and the raw frame
    ''' crossings, validate, clip the crossings to the side edges, classify the centre, then fill
    ''' the boxes by style kind. A refusal exits after XcentreINAC, YcentreINAC and DssSty have been
    ''' rewritten, but before xCST, the corner values, the boxes or CréerLesStyles are touched, so
    ''' those keep what an earlier call left in them.
    ''' </summary>
    Private Sub SUDstyle()

        ' DÉTERMINATION DU CENTRE DU STYLE - CADRE - STYLE

        ' Les coordonnées du Centre Désiré C :
        Dim ABtig As Double
        ' ABtig and BCtig, the offsets from the upright foot to the centre, have length
        ' SousStyleinac in the direction set by AtSst + JP_Pi; the two flagMatinSoir branches add
        ' or subtract them, putting the centre on opposite sides of the foot.
        Dim BCtig As Double
        ' CStig, DStig hold the point where the sub-style line leaves the frame on the y = 0 side,
        ' and EStig, FStig where it leaves on the y = HauteurCadre side; either pair is moved onto
        ' a vertical side when it falls outside the frame width.
        Dim CStig As Double
        Dim DStig As Double
        Dim EStig As Double
        Dim FStig As Double

        ' Pour la position des repères sous les styles :
        Dim RepNo As String = ""
        ' These strings start empty and receive a formatted coordinate only when the matching
        ' crossing value is zero or positive, so a negative value leaves the string empty.
        Dim RepEa As String = ""
        Dim RepSu As String = ""
        Dim RepOu As String = ""

        ' On reprend le coefficient "CoefSD" entre le style droit saisi et le style droit d'origine.
        ' "StyleDroit" et "SousStyle" ont leur valeur initiale provenant de leur fichier d'origine.
        StyleDroitinac = Val(txtStyleDroit.Text)
        ' Val returns 0 for text that does not start with a number, which makes CoefSD, Styleinac
        ' and SousStyleinac all 0. Example: a stored Sd of 0.2 and an entered 0.3 give CoefSD 1.5,
        ' so a stored Sst of 0.4 becomes 0.6.
        CoefSD = StyleDroitinac / Sd
        Styleinac = St * CoefSD
        SousStyleinac = Sst * CoefSD

        ' ReDim without Preserve discards the previous DssSty contents and gives indexes 0 to 4;
        ' this Sub writes indexes 0 to 3, and index 4 stays as ReDim created it.
        upDssSty = 4
        ReDim DssSty(upDssSty)

        ' eps2 insets the marker points DssSty(2) and DssSty(3) from the frame edge along the
        ' sub-style line so they fall just inside it; a 0.8 wide frame gives 0.02.
        Dim eps2 As Double = LargeurCadre / 40
        ' Both edge flags start True on each call; the checks below turn the failing one False,
        ' and they keep that state after an early exit.
        flagSDBH = True
        flagSDBG = True

        ' Cleared here and set True by every refusing branch; the "un peu faible" height message
        ' does not set it, so that case runs on to the end.
        flagCalculRefusé = False

        ' Le style s'il est DROIT ou TRONQUÉ ou MAXI.
        Dim SDbG1 As Double
        Dim SDbH1 As Double
        Dim DistEquinoxe0 As Double
        Dim AngleStyleDroit As Double
        Dim UnQuartHauteurDuBas As Double
        Dim UneMoitieLargeurDuBas As Double
        Dim CentreCadreX As Double
        Dim CentreCadreY As Double
        Dim DistanceCentreCadreToCentreStyle As Double
        Dim LimiteMaximaleDistance As Double

        ' In this branch the offsets are added to the foot; the other branch subtracts them, so
        ' with the same inputs the two centres are mirror images through (XSdC, YSdC).
        If flagMatinSoir = False Then
            ABtig = SousStyleinac * Math.Sin(AtSst + JP_Pi)
            BCtig = -(SousStyleinac * Math.Cos(AtSst + JP_Pi))

            ' Example: a foot at (0.3, 0.1) with ABtig −0.24 and BCtig 0.44 puts the centre at
            ' (0.06, 0.54).
            XcentreINAC = XSdC + ABtig
            YcentreINAC = YSdC + BCtig

            ' CStig solves the sub-style line x = XSdC + (YSdC − y)·tan(AtSst) at y = 0. Example:
            ' XSdC 0.3, YSdC 0.1 and tan(AtSst) 0.546 give CStig 0.355.
            CStig = XSdC + YSdC * Math.Tan(AtSst)
            DStig = 0

            ' DssSty(2) is the same line solved at y = eps2 instead of 0, so the marker stays
            ' inside the frame next to the bottom crossing.
            DssSty(2).x1 = XSdC + ((YSdC - eps2) * Math.Tan(AtSst))
            DssSty(2).y1 = DStig + eps2

            ' EStig solves the same line at y = HauteurCadre; with HauteurCadre 0.6 and the
            ' numbers above it is 0.3 − 0.5·0.546 = 0.027.
            EStig = XSdC - ((HauteurCadre - YSdC) * Math.Tan(AtSst))
            FStig = HauteurCadre

            ' The top marker DssSty(3) uses y = HauteurCadre − eps2 on the same line, matching
            ' DssSty(2) at the other end.
            DssSty(3).x1 = (XSdC - ((HauteurCadre - YSdC - eps2) * Math.Tan(AtSst)))
            DssSty(3).y1 = FStig - eps2

            ' PosStyleRécup est l'angle de rotation du Style par rapport à la verticale.
            PosStyleRécup = RécupPosStyle * JP_DDR

            ' CONTROLE DE LA POSITION DE SDr PAR RAPPORT AU CADRE
            If Déclinaison > 0 Then
                ' The upright foot must stay at least 0.02 from the left edge; the refusal reopens
                ' frmTableParamètres so the distance can be changed, and leaves flagSDBG False
                ' with flagSDBH True to mark which edge failed.
                If SDbG < 0.02 Then
                    Tx1 = "Distance STYLE DROIT - bord GAUCHE de la table trop petite."
                    Tx2 = "La distance au bord GAUCHE doit être supérieure à: " & Format$(0.02, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = False
                    flagSDBH = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If
                ' Same lower bound for the top edge, with the flags set the other way round. The
                ' left check runs first, so when both distances are under 0.02 only the left one
                ' is reported.
                If SDbH < 0.02 Then
                    Tx1 = "Distance STYLE DROIT - bord HAUT de la table trop petite."
                    Tx2 = "La distance au bord HAUT doit être supérieure à: " & Format$(0.02, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = True
                    flagSDBH = False
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                ' "Math.Abs(Latitude) >= 0.409 radians" = 23°26' environ.
                If Math.Abs(Latitude) >= 0.409 Then UneMoitieLargeurDuBas = LargeurCadre / 2 + (LargeurCadre / 16)
                ' Past the latitude threshold the allowed left distance widens by a sixteenth of
                ' the frame width: a 0.8 wide frame allows 0.45 instead of 0.4.
                If Math.Abs(Latitude) < 0.409 Then UneMoitieLargeurDuBas = LargeurCadre / 2

                ' The top distance may not exceed a quarter of the frame height, for example 0.15
                ' for a 0.6 high frame.
                UnQuartHauteurDuBas = HauteurCadre / 4

                ' These two tests can only clear the flags set True at the start, so the three
                ' refusals that follow see both results at once.
                If SDbG > UneMoitieLargeurDuBas Then flagSDBG = False
                If SDbH > UnQuartHauteurDuBas Then flagSDBH = False

                ' The combined case is tested before the single ones so that both limits appear in
                ' one message; otherwise the left-edge message would hide the top-edge one.
                If flagSDBG = False And flagSDBH = False Then
                    Tx1 = "Distance STYLE DROIT - bord GAUCHE de la table trop grande."
                    Tx2 = "La distance au bord GAUCHE doit être inférieure à: " & Format$(UneMoitieLargeurDuBas, "0.000")

                    Tx3 = "Distance STYLE DROIT - bord HAUT de la table trop grande."
                    Tx4 = "La distance au bord HAUT doit être inférieure à: " & Format$(UnQuartHauteurDuBas, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                If flagSDBG = False Then
                    Tx1 = "Distance STYLE DROIT - bord GAUCHE de la table trop grande."
                    Tx2 = "Diminuez la distance STYLE DROIT - bord GAUCHE de la table."
                    Tx3 = "La distance doit être inférieure à: " & Format$(UneMoitieLargeurDuBas, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                If flagSDBH = False Then
                    Tx1 = "Distance STYLE DROIT - bord HAUT de la table trop grande."
                    Tx2 = "Diminuez la distance STYLE DROIT - bord HAUT de la table."
                    Tx3 = "La distance doit être inférieure à: " & Format$(UnQuartHauteurDuBas, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                ' Les conditions suivantes sont nécessaires pour empêcher le cercle vert de l'extrémité du style
                ' droit d'être visible sur l'écran et que le calcul de l'azimut
                ' soit complètement faussé.
                CentreCadreX = LargeurCadre / 2
                CentreCadreY = HauteurCadre / 2

                DistanceCentreCadreToCentreStyle = Math.Sqrt((XcentreINAC - CentreCadreX) ^ 2 + (YcentreINAC - CentreCadreY) ^ 2)
                LimiteMaximaleDistance = Math.Sqrt(LargeurCadre ^ 2 + HauteurCadre ^ 2) / 2

                ' The centre must lie outside the circle through the four frame corners, whose
                ' radius is half the diagonal; a 0.8 by 0.6 frame gives 0.5. The centre sits
                ' SousStyleinac from the foot, so a taller upright pushes it further out. Unlike
                ' the edge refusals, this one does not reopen frmTableParamètres.
                If DistanceCentreCadreToCentreStyle < LimiteMaximaleDistance Then
                    Tx1 = "La hauteur du STYLE DROIT est trop petite."
                    Tx2 = "Augmentez la valeur <Hauteur du style droit:>."
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                End If

                ' This upper bound uses the table dimensions, not the frame: a 0.8 by 0.6 table
                ' refuses an upright taller than 0.7.
                If StyleDroitinac > (LargeurTable + HauteurTable) / 2 Then
                    Tx1 = "La hauteur du STYLE DROIT est trop grande."
                    Tx2 = "Diminuez la valeur <Hauteur du style droit:>."
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                End If

                ' SDbG1 and SDbH1 are distances from the upright foot to the two table corners on
                ' the side opposite the top edge. Example: SDbG 0.3, SDbH 0.1 and a 0.8 by 0.6
                ' table give 0.583 and 0.707, so DistEquinoxe0 is 0.0707.
                SDbG1 = Math.Sqrt((SDbG ^ 2) + ((HauteurTable - SDbH) ^ 2))
                SDbH1 = Math.Sqrt(((LargeurTable - SDbG) ^ 2) + ((HauteurTable - SDbH) ^ 2))

                ' If SDbG1 or SDbH1 is NaN, neither test holds, DistEquinoxe0 stays 0 and no warning
                ' appears.
                If SDbG1 >= SDbH1 Then DistEquinoxe0 = SDbG1 / 10
                If SDbG1 < SDbH1 Then DistEquinoxe0 = SDbH1 / 10

                ' Only a warning: the box is informational and flagCalculRefusé stays False, so
                ' the calculation continues with the low height.
                If StyleDroitinac < DistEquinoxe0 Then
                    Tx1 = "La hauteur du STYLE DROIT est un peu faible."
                    Tx2 = "le calcul peut continuer."
                    Tx3 = "La hauteur du STYLE DROIT devrait être plus"
                    Tx4 = "grande que:  " & Format(DistEquinoxe0, "0.0000")
                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Information")
                End If

                ' A negative CStig means the line meets y = 0 left of the frame, so the crossing
                ' is moved onto the x = 0 side, with DStig the height at which the line reaches
                ' that side; DssSty(2) is set eps2 to the right of it.
                If CStig < 0 Then
                    CStig = 0
                    DStig = YSdC + (XSdC * Math.Tan(JP_90 - AtSst))
                    DssSty(2).x1 = CStig + eps2
                    DssSty(2).y1 = DStig + eps2
                End If

                ' EStig beyond the frame width means the top crossing falls past the right side,
                ' so it is moved onto x = LargeurCadre with FStig the height reached there, and
                ' DssSty(3) is solved eps2 inside that side.
                If EStig > LargeurCadre Then
                    EStig = LargeurCadre
                    FStig = YSdC - ((LargeurCadre - XSdC) * Math.Tan(JP_90 - AtSst))
                    DssSty(3).x1 = EStig - eps2
                    DssSty(3).y1 = YSdC - ((LargeurCadre - XSdC - eps2) * Math.Tan(JP_90 - AtSst))
                End If

            End If

            ' The negative-declination branch mirrors the positive one: the left distance gets an
            ' upper bound of LargeurCadre + 0.02 here and a lower bound further down, while the
            ' top-edge checks are unchanged. When Déclinaison is exactly 0 neither branch runs and
            ' no position check is made.
            If Déclinaison < 0 Then

                ' The foot may lie past the right edge of the frame, but by no more than 0.02; the
                ' flags are set as in the left-edge refusal of the positive branch.
                If SDbG > LargeurCadre + 0.02 Then
                    Tx1 = "Distance STYLE DROIT - bord GAUCHE de la table trop grande."
                    Tx2 = "La distance au bord GAUCHE doit être inférieure à: " & Format$(LargeurCadre + 0.02, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = False
                    flagSDBH = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                If SDbH < 0.02 Then
                    Tx1 = "Distance STYLE DROIT - bord HAUT de la table trop petite."
                    Tx2 = "La distance au bord HAUT doit être supérieure à: " & Format$(0.02, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = True
                    flagSDBH = False
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                ' "Math.Abs(Latitude) >= 0.409 radians" = 23°26' environ.
                If Math.Abs(Latitude) >= 0.409 Then UneMoitieLargeurDuBas = LargeurCadre / 2 - (LargeurCadre / 16)
                ' Here the lower limit for the left distance narrows by a sixteenth past the
                ' latitude threshold: a 0.8 wide frame needs more than 0.35 instead of 0.4.
                If Math.Abs(Latitude) < 0.409 Then UneMoitieLargeurDuBas = LargeurCadre / 2

                UnQuartHauteurDuBas = HauteurCadre / 4

                ' The test is reversed from the positive branch: the foot is refused when it is
                ' too close to the left edge, matching the "trop petite" messages below.
                If SDbG < UneMoitieLargeurDuBas Then flagSDBG = False
                If SDbH > UnQuartHauteurDuBas Then flagSDBH = False

                If flagSDBG = False And flagSDBH = False Then
                    Tx1 = "Distance STYLE DROIT - bord GAUCHE de la table trop petite."
                    Tx2 = "La distance au bord GAUCHE doit être supérieure à: " & Format$(UneMoitieLargeurDuBas, "0.000")
                    Tx3 = "Distance STYLE DROIT - bord HAUT de la table trop grande."
                    Tx4 = "La distance au bord HAUT doit être inférieure à: " & Format$(UnQuartHauteurDuBas, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                ' When only the left test failed, the message asks for a larger distance, the
                ' opposite of the positive branch.
                If flagSDBG = False Then
                    Tx1 = "Distance STYLE DROIT - bord GAUCHE de la table trop petite."
                    Tx2 = "Augmentez la distance STYLE DROIT - bord GAUCHE de la table."
                    Tx3 = "La distance doit être supérieure à: " & Format$(UneMoitieLargeurDuBas, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                If flagSDBH = False Then
                    Tx1 = "Distance STYLE DROIT - bord HAUT de la table trop grande."
                    Tx2 = "Diminuez la distance STYLE DROIT - bord HAUT de la table."
                    Tx3 = "La distance doit être inférieure à: " & Format$(UnQuartHauteurDuBas, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                ' Les conditions suivantes sont nécessaires pour empêcher le cercle vert de l'extrémité du style
                ' droit d'être visible sur l'écran et que le calcul de l'azimut
                ' soit complètement faussé.
                CentreCadreX = LargeurCadre / 2
                CentreCadreY = HauteurCadre / 2

                DistanceCentreCadreToCentreStyle = Math.Sqrt((XcentreINAC - CentreCadreX) ^ 2 + (YcentreINAC - CentreCadreY) ^ 2)
                LimiteMaximaleDistance = Math.Sqrt(LargeurCadre ^ 2 + HauteurCadre ^ 2) / 2

                ' Same outside-the-circle rule as the positive branch; the limit depends only on
                ' the frame size, the distance on where the scaled sub-style put the centre.
                If DistanceCentreCadreToCentreStyle < LimiteMaximaleDistance Then
                    Tx1 = "La hauteur du STYLE DROIT est trop petite."
                    Tx2 = "Augmentez la valeur <Hauteur du style droit:>."
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                End If

                If StyleDroitinac > (LargeurTable + HauteurTable) / 2 Then

                    Tx1 = "La hauteur du STYLE DROIT est trop grande."
                    Tx2 = "Diminuez la valeur <Hauteur du style droit:>."
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                End If

                SDbG1 = Math.Sqrt(SDbG ^ 2 + (HauteurTable - SDbH) ^ 2)
                SDbH1 = Math.Sqrt((LargeurTable - SDbG) ^ 2 + (HauteurTable - SDbH) ^ 2)

                ' The larger corner distance divided by 10 is the suggested minimum height; when
                ' the two are equal the first test takes SDbG1.
                If SDbG1 >= SDbH1 Then DistEquinoxe0 = SDbG1 / 10
                If SDbG1 < SDbH1 Then DistEquinoxe0 = SDbH1 / 10

                If StyleDroitinac < DistEquinoxe0 Then
                    Tx1 = "La hauteur du STYLE DROIT est un peu faible."
                    Tx2 = "le calcul peut continuer."
                    Tx3 = "La hauteur du STYLE DROIT devrait être plus"
                    Tx4 = "grande que:  " & Format(DistEquinoxe0, "0.0000")
                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Information")
                End If

                ' With negative declination the bottom crossing is clipped on the right side
                ' instead: a CStig beyond the frame width is moved onto x = LargeurCadre and
                ' DssSty(2) is solved eps2 inside it.
                If CStig > LargeurCadre Then
                    CStig = LargeurCadre
                    DStig = YSdC - ((LargeurCadre - XSdC) * Math.Tan(JP_90 - AtSst))
                    DssSty(2).x1 = CStig - eps2
                    DssSty(2).y1 = YSdC - ((LargeurCadre - XSdC - eps2) * Math.Tan(JP_90 - AtSst))
                End If

                ' Likewise the top crossing is clipped on the left side when EStig is negative,
                ' with DssSty(3) solved on the line at x = eps2.
                If EStig < 0 Then
                    EStig = 0
                    FStig = YSdC + (XSdC * Math.Tan(JP_90 - AtSst))
                    DssSty(3).x1 = EStig + eps2
                    DssSty(3).y1 = YSdC + ((XSdC - eps2) * Math.Tan(JP_90 - AtSst))
                End If

            End If

        End If

        ' With flagMatinSoir True the same offsets are subtracted, so the centre lies on the other
        ' side of the foot.
        If flagMatinSoir = True Then

            ABtig = SousStyleinac * Math.Sin(AtSst + JP_Pi)
            BCtig = -(SousStyleinac * Math.Cos(AtSst + JP_Pi))

            ' Example: ABtig −0.24 and BCtig 0.44 with the foot at (0.3, 0.1) give a centre at
            ' (0.54, −0.34).
            XcentreINAC = XSdC - ABtig
            YcentreINAC = YSdC - BCtig

            ' The raw crossings and markers are computed exactly as in the first branch; only the
            ' limits and the clipping below differ.
            CStig = XSdC + YSdC * Math.Tan(AtSst)
            DStig = 0

            DssSty(2).x1 = XSdC + ((YSdC - eps2) * Math.Tan(AtSst))
            DssSty(2).y1 = DStig + eps2

            EStig = XSdC - ((HauteurCadre - YSdC) * Math.Tan(AtSst))
            FStig = HauteurCadre

            DssSty(3).x1 = (XSdC - ((HauteurCadre - YSdC - eps2) * Math.Tan(AtSst)))
            DssSty(3).y1 = FStig - eps2

            ' PosStyleRécup est l'angle de rotation du Style par rapport à la verticale.
            PosStyleRécup = RécupPosStyle * JP_DDR

            ' CONTROLE DE LA POSITION DE SDr PAR RAPPORT AU CADRE
            If Déclinaison < 0 Then

                ' Same fixed bounds as the negative branch of the first half; only the
                ' latitude-dependent left limit below differs.
                If SDbG > LargeurCadre + 0.02 Then
                    Tx1 = "Distance STYLE DROIT - bord GAUCHE de la table trop grande."
                    Tx2 = "La distance au bord GAUCHE doit être inférieure à: " & Format$(LargeurCadre + 0.02, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = False
                    flagSDBH = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                If SDbH < 0.02 Then
                    Tx1 = "Distance STYLE DROIT - bord HAUT de la table trop petite."
                    Tx2 = "La distance au bord HAUT doit être supérieure à: " & Format$(0.02, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = True
                    flagSDBH = False
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                ' "Math.Abs(Latitude) >= 0.409 radians" = 23°26' environ.
                If Math.Abs(Latitude) >= 0.409 Then UneMoitieLargeurDuBas = LargeurCadre - (LargeurCadre / 3.5)
                ' Past the latitude threshold the lower limit here is LargeurCadre −
                ' LargeurCadre/3.5: 0.8 − 0.229 = 0.571 for a 0.8 wide frame.
                If Math.Abs(Latitude) < 0.409 Then UneMoitieLargeurDuBas = LargeurCadre / 2

                UnQuartHauteurDuBas = HauteurCadre / 4

                If SDbG < UneMoitieLargeurDuBas Then flagSDBG = False
                If SDbH > UnQuartHauteurDuBas Then flagSDBH = False

                If flagSDBG = False And flagSDBH = False Then
                    Tx1 = "Distance STYLE DROIT - bord GAUCHE de la table trop petite."
                    Tx2 = "La distance au bord GAUCHE doit être supérieure à: " & Format$(UneMoitieLargeurDuBas, "0.000")

                    Tx3 = "Distance STYLE DROIT - bord HAUT de la table trop grande."
                    Tx4 = "La distance au bord HAUT doit être inférieure à: " & Format$(UnQuartHauteurDuBas, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                If flagSDBG = False Then
                    Tx1 = "Distance STYLE DROIT - bord GAUCHE de la table trop petite."
                    Tx2 = "Augmentez la distance STYLE DROIT - bord GAUCHE de la table."
                    Tx3 = "La distance doit être supérieure à: " & Format$(UneMoitieLargeurDuBas, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                If flagSDBH = False Then
                    Tx1 = "Distance STYLE DROIT - bord HAUT de la table est trop grande."
                    Tx2 = "Diminuez la distance STYLE DROIT - bord HAUT de la table."
                    Tx3 = "La distance doit être inférieure à: " & Format$(UnQuartHauteurDuBas, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                ' Les conditions suivantes sont nécessaires pour empêcher le cercle vert de l'extrémité du style
                ' droit d'être visible sur l'écran et que le calcul de l'azimut
                ' soit complètement faussé.
                CentreCadreX = LargeurCadre / 2
                CentreCadreY = HauteurCadre / 2

                DistanceCentreCadreToCentreStyle = Math.Sqrt((XcentreINAC - CentreCadreX) ^ 2 + (YcentreINAC - CentreCadreY) ^ 2)
                LimiteMaximaleDistance = Math.Sqrt(LargeurCadre ^ 2 + HauteurCadre ^ 2) / 2

                If DistanceCentreCadreToCentreStyle < LimiteMaximaleDistance Then
                    Tx1 = "La hauteur du STYLE DROIT est trop petite."
                    Tx2 = "Augmentez la valeur <Hauteur du style droit:>."
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                End If

                If StyleDroitinac > (LargeurTable + HauteurTable) / 2 Then
                    Tx1 = "La hauteur du STYLE DROIT est trop grande."
                    Tx2 = "Diminuez la valeur <Hauteur du style droit:>."
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                End If

                SDbG1 = Math.Sqrt(SDbG ^ 2 + (HauteurTable - SDbH) ^ 2)
                SDbH1 = Math.Sqrt((LargeurTable - SDbG) ^ 2 + (HauteurTable - SDbH) ^ 2)

                If SDbG1 >= SDbH1 Then DistEquinoxe0 = SDbG1 / 10
                If SDbG1 < SDbH1 Then DistEquinoxe0 = SDbH1 / 10

                If StyleDroitinac < DistEquinoxe0 Then
                    Tx1 = "La hauteur du STYLE DROIT est un peu faible."
                    Tx2 = "le calcul peut continuer."
                    Tx3 = "La hauteur du STYLE DROIT devrait être plus"
                    Tx4 = "grande que:  " & Format$(DistEquinoxe0, "0.0000")
                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Information")
                End If

                ' Same right-side clipping of the bottom crossing as in the matching branch of the
                ' first half.
                If CStig > LargeurCadre Then
                    CStig = LargeurCadre
                    DStig = YSdC - ((LargeurCadre - XSdC) * Math.Tan(JP_90 - AtSst))
                    DssSty(2).x1 = CStig - eps2
                    DssSty(2).y1 = YSdC - ((LargeurCadre - XSdC - eps2) * Math.Tan(JP_90 - AtSst))
                End If

                If EStig < 0 Then
                    EStig = 0
                    FStig = YSdC + (XSdC * Math.Tan(JP_90 - AtSst))
                    DssSty(3).x1 = EStig + eps2
                    DssSty(3).y1 = YSdC + ((XSdC - eps2) * Math.Tan(JP_90 - AtSst))
                End If

            End If


            ' CONTROLE DE LA POSITION DE SDr PAR RAPPORT AU CADRE
            If Déclinaison > 0 Then

                If SDbG < 0.02 Then
                    Tx1 = "Distance STYLE DROIT - bord GAUCHE de la table trop petite."
                    Tx2 = "La distance au bord GAUCHE doit être supérieure à: " & Format$(0.02, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = False
                    flagSDBH = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                If SDbH < 0.02 Then
                    Tx1 = "Distance STYLE DROIT - bord HAUT de la table trop petite."
                    Tx2 = "La distance au bord HAUT doit être supérieure à: " & Format$(0.02, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    flagSDBG = True
                    flagSDBH = False
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                ' "Math.Abs(Latitude) >= 0.409 radians" = 23°26' environ.
                If Math.Abs(Latitude) >= 0.409 Then UneMoitieLargeurDuBas = LargeurCadre / 3.5
                ' Past the latitude threshold the upper limit here is LargeurCadre/3.5, about
                ' 0.229 for a 0.8 wide frame, tighter than the half width used below it.
                If Math.Abs(Latitude) < 0.409 Then UneMoitieLargeurDuBas = LargeurCadre / 2

                UnQuartHauteurDuBas = HauteurCadre / 4

                If SDbG > UneMoitieLargeurDuBas Then flagSDBG = False
                If SDbH > UnQuartHauteurDuBas Then flagSDBH = False

                If flagSDBG = False And flagSDBH = False Then
                    Tx1 = "Distance STYLE DROIT - bord GAUCHE de la table trop grande."
                    Tx2 = "La distance au bord GAUCHE doit être inférieure à: " & Format$(UneMoitieLargeurDuBas, "0.000")

                    Tx3 = "Distance STYLE DROIT - bord HAUT de la table trop grande."
                    Tx4 = "La distance au bord HAUT doit être inférieure à: " & Format$(UnQuartHauteurDuBas, "0.000")

                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                If flagSDBG = False Then
                    Tx1 = "Distance STYLE DROIT - bord GAUCHE de la table trop grande."
                    Tx2 = "Diminuez la distance STYLE DROIT - bord GAUCHE de la table."
                    Tx3 = "La distance doit être inférieure à: " & Format$(UneMoitieLargeurDuBas, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If


                If flagSDBH = False Then
                    Tx1 = "Distance STYLE DROIT - bord HAUT de la table trop grande."
                    Tx2 = "Diminuez la distance STYLE DROIT - bord HAUT de la table."
                    Tx3 = "La distance doit être inférieure à: " & Format$(UnQuartHauteurDuBas, "0.000")
                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    frmTableParamètres.Show()
                    Exit Sub
                End If

                ' Les conditions suivantes sont nécessaires pour empêcher le cercle vert de l'extrémité du style
                ' droit d'être visible sur l'écran et que le calcul de l'azimut
                ' soit complètement faussé.
                CentreCadreX = LargeurCadre / 2
                CentreCadreY = HauteurCadre / 2

                DistanceCentreCadreToCentreStyle = Math.Sqrt((XcentreINAC - CentreCadreX) ^ 2 + (YcentreINAC - CentreCadreY) ^ 2)
                LimiteMaximaleDistance = Math.Sqrt(LargeurCadre ^ 2 + HauteurCadre ^ 2) / 2

                If DistanceCentreCadreToCentreStyle < LimiteMaximaleDistance Then
                    Tx1 = "La hauteur du STYLE DROIT est trop petite."
                    Tx2 = "Augmentez la valeur <Hauteur du style droit:>."
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                End If

                If StyleDroitinac > (LargeurTable + HauteurTable) / 2 Then
                    Tx1 = "La hauteur du STYLE DROIT est trop grande."
                    Tx2 = "Diminuez la valeur <Hauteur du style droit:>."
                    MsgBox(Tx1 & vbCrLf & vbCrLf & Tx2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Calcul refusé")
                    flagCalculRefusé = True
                    Exit Sub
                End If

                SDbG1 = Math.Sqrt(SDbG ^ 2 + (HauteurTable - SDbH) ^ 2)
                SDbH1 = Math.Sqrt((LargeurTable - SDbG) ^ 2 + (HauteurTable - SDbH) ^ 2)

                If SDbG1 >= SDbH1 Then DistEquinoxe0 = SDbG1 / 10
                If SDbG1 < SDbH1 Then DistEquinoxe0 = SDbH1 / 10

                If StyleDroitinac < DistEquinoxe0 Then
                    Tx1 = "La hauteur du STYLE DROIT est un peu faible."
                    Tx2 = "le calcul peut continuer."
                    Tx3 = "La hauteur du STYLE DROIT devrait être plus"
                    Tx4 = "grande que:  " & Format$(DistEquinoxe0, "0.0000")
                    MsgBox(Tx1 & vbCrLf & Tx2 & vbCrLf & vbCrLf & Tx3 & vbCrLf & Tx4, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Information")
                End If

                ' Same left-side clip as in the first half, except that DssSty(2).y1 is solved on
                ' the line at x = eps2 rather than taken as DStig + eps2.
                If CStig < 0 Then
                    CStig = 0
                    DStig = YSdC + (XSdC * Math.Tan(JP_90 - AtSst))
                    DssSty(2).x1 = CStig + eps2
                    DssSty(2).y1 = YSdC + ((XSdC - eps2) * Math.Tan(JP_90 - AtSst))
                End If

                If EStig > LargeurCadre Then
                    EStig = LargeurCadre
                    FStig = YSdC - ((LargeurCadre - XSdC) * Math.Tan(JP_90 - AtSst))
                    DssSty(3).x1 = EStig - eps2
                    DssSty(3).y1 = YSdC - ((LargeurCadre - XSdC - eps2) * Math.Tan(JP_90 - AtSst))
                End If

            End If

        End If


        ' Only calls that were not refused reach this point; xCST and yCST receive a copy of the
        ' centre.
        xCST = XcentreINAC : yCST = YcentreINAC

        ' The corners are lettered A (0,0), B (0,H), C (W,H) and D (W,0), going round from the
        ' origin; the sector tests below use the same letters.
        xAx = 0 : yAy = 0
        xBx = 0 : yBy = HauteurCadre
        xCx = LargeurCadre : yCy = HauteurCadre
        xDx = LargeurCadre : yDy = 0

        ' Each MadamZo call receives a corner relative to the centre, and its result is read from
        ' Gisem straight away because the next call overwrites it.
        MadamZo(xAx - XcentreINAC, yAy - YcentreINAC)
        GisCentreA = Gisem
        MadamZo(xBx - XcentreINAC, yBy - YcentreINAC)
        GisCentreB = Gisem
        MadamZo(xCx - XcentreINAC, yCy - YcentreINAC)
        GisCentreC = Gisem
        MadamZo(xDx - XcentreINAC, yDy - YcentreINAC)
        GisCentreD = Gisem

        ' CentrePosition numbers the eight regions around the frame clockwise from bottom left, 1
        ' to 8. Corner sectors include their boundary rows and columns. A centre inside the frame,
        ' or level with the top or bottom edge while between the sides, matches no test and keeps
        ' its earlier value.
        If XcentreINAC <= xAx Then
            If YcentreINAC <= yAy Then
                CentrePosition = 1 ' Centre à l'extérieur du Cadre situé en bas à gauche...
            End If
            If YcentreINAC > yAy And YcentreINAC < yBy Then
                CentrePosition = 2 ' Centre à l'extérieur du Cadre situé à gauche...
            End If
            If YcentreINAC >= yBy Then
                CentrePosition = 3 ' Centre à l'extérieur du Cadre situé en haut à gauche...
            End If
        End If
        If XcentreINAC > xAx And XcentreINAC < xDx Then
            If YcentreINAC > yBy Then
                CentrePosition = 4 ' Centre à l'extérieur du Cadre situé au dessus...
            End If
            If YcentreINAC < yAy Then
                CentrePosition = 8 ' Centre à l'extérieur du Cadre situé au dessous...
            End If
        End If
        If XcentreINAC >= xDx Then
            If YcentreINAC >= yCy Then
                CentrePosition = 5 ' Centre à l'extérieur du Cadre situé en haut à droite...
            End If
            If YcentreINAC > yDy And YcentreINAC < yCy Then
                CentrePosition = 6 ' Centre à l'extérieur du Cadre situé à droite...
            End If
            If YcentreINAC <= yDy Then
                CentrePosition = 7 ' Centre à l'extérieur du Cadre situé en bas à droite...
            End If
        End If

        ' DeltaHorizon is the vertical part of the sub-style length: 0.5 at an angle whose cosine
        ' is 0.877 gives 0.439.
        DeltaHorizon = Math.Abs(SousStyleinac * Math.Cos(AtSst))

        ' Pour les repères au contour du Cadre :
        If CStig = 0 Then RepNo = Format$(CStig, "#0.0000")
        If CStig > 0 Then RepNo = "+" & Format$(CStig, "#0.0000")

        If DStig = 0 Then RepSu = Format$(DStig, "#0.0000")
        If DStig > 0 Then RepSu = "+" & Format$(DStig, "#0.0000")

        If EStig = 0 Then RepEa = Format$(EStig, "#0.0000")
        If EStig > 0 Then RepEa = "+" & Format$(EStig, "#0.0000")

        If FStig = 0 Then RepOu = Format$(FStig, "#0.0000")
        If FStig > 0 Then RepOu = "+" & Format$(FStig, "#0.0000")

        ' AngleStyleDroit is the angle at the centre between the sub-style and the style, from the
        ' right triangle whose opposite side is the upright: 0.3 over 0.5 gives about 0.540
        ' radians, tangent 0.6.
        AngleStyleDroit = Math.Atan(StyleDroitinac / SousStyleinac)

        ' The three option buttons are tested separately. With a plain upright, only its height
        ' and foot are shown, the other boxes get "/", and DssSty(0) and DssSty(1) both sit on the
        ' foot.
        If optStyleDroit.Checked = True Then
            txtDimStyle.Text = "/"
            txtDimStyleDroit.Text = Format$(StyleDroitinac, "#0.0000")
            txtDimSousStylaire.Text = "/"
            txtDimCotéNord.Text = "/"
            txtDimCotéSud.Text = "/"
            txtCooPointNordX.Text = "/"
            txtCooPointNordY.Text = "/"
            txtCooN.Text = "/"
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

        ' For a truncated style, the style runs from the upright top to one frame crossing;
        ' flagMatinSoir decides which crossing.
        If optStyleTronqué.Checked = True Then
            ' SUD TRONQUÉ
            If flagMatinSoir = False Then
                ' CNo is the style's height above the top crossing: the distance from the centre
                ' to (EStig, FStig) times tan(AngleStyleDroit). Example: a distance of 0.8 with
                ' tangent 0.6 gives 0.48; with an upright of 0.3 and a foot-to-crossing CSSt of
                ' 0.3, CSty is √(0.09 + 0.0324) ≈ 0.350.
                CNo = Math.Sqrt(Math.Abs(EStig - XcentreINAC) ^ 2 + Math.Abs(FStig - YcentreINAC) ^ 2) * Math.Tan(AngleStyleDroit)
                CSu = StyleDroitinac
                CSSt = Math.Sqrt(Math.Abs(EStig - XSdC) ^ 2 + Math.Abs(FStig - YSdC) ^ 2)
                CSty = Math.Sqrt(CSSt ^ 2 + (CNo - CSu) ^ 2)
                txtDimStyle.Text = Format$(CSty, "#0.0000")
                txtDimStyleDroit.Text = Format$(StyleDroitinac, "#0.0000")
                txtDimSousStylaire.Text = Format$(CSSt, "#0.0000")
                txtDimCotéNord.Text = Format$(CNo, "#0.0000")
                txtDimCotéSud.Text = "/"
                txtCooStyleDroitX.Text = txtSDX.Text
                txtCooStyleDroitY.Text = txtSDy.Text
                txtCooSD.Text = "SD"
                txtCooPointNordX.Text = RepEa
                txtCooPointNordY.Text = RepOu
                txtCooN.Text = "S"
                txtCooPointsudX.Text = "/"
                txtCooPointSudY.Text = "/"
                txtCooS.Text = "/"
                DssSty(0).x1 = XSdC
                DssSty(0).y1 = YSdC
                DssSty(2).Su = ""
                DssSty(1).x1 = EStig
                DssSty(1).y1 = FStig
                DssSty(3).No = "S"
            End If

            ' The other case uses the bottom crossing (CStig, DStig): CNo is the upright, CSu is
            ' the height at the crossing, and the results go to the south-point boxes marked "N".
            If flagMatinSoir = True Then
                CNo = StyleDroitinac
                CSu = Math.Sqrt(Math.Abs(CStig - XcentreINAC) ^ 2 + Math.Abs(DStig - YcentreINAC) ^ 2) * Math.Tan(AngleStyleDroit)

                CSSt = Math.Sqrt(Math.Abs(CStig - XSdC) ^ 2 + Math.Abs(DStig - YSdC) ^ 2)
                CSty = Math.Sqrt(CSSt ^ 2 + (CNo - CSu) ^ 2)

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
                txtCooPointsudX.Text = RepNo
                txtCooPointSudY.Text = RepSu
                txtCooS.Text = "N"
                DssSty(0).x1 = XSdC
                DssSty(0).y1 = YSdC
                DssSty(2).Su = "N"
                DssSty(1).x1 = CStig
                DssSty(1).y1 = DStig
                DssSty(3).No = ""
            End If
        End If

        ' The maximum style spans the frame from the bottom crossing to the top one: CSSt is the
        ' distance between them, CNo and CSu are the style heights at each end, and CSty is the
        ' style length between them.
        If optStyleMaxi.Checked = True Then
            CNo = Math.Sqrt(Math.Abs(EStig - XcentreINAC) ^ 2 + Math.Abs(FStig - YcentreINAC) ^ 2) * Math.Tan(AngleStyleDroit)
            CSu = Math.Sqrt(Math.Abs(CStig - XcentreINAC) ^ 2 + Math.Abs(DStig - YcentreINAC) ^ 2) * Math.Tan(AngleStyleDroit)
            CSSt = Math.Sqrt(Math.Abs(EStig - CStig) ^ 2 + Math.Abs(FStig - DStig) ^ 2)
            CSty = Math.Sqrt(CSSt ^ 2 + (CNo - CSu) ^ 2)
            ' DSdToCN and DSdToCS run from the upright foot to each crossing; dividing them by
            ' cos(AngleStyleDroit) gives the matching lengths along the slope.
            DSdToCN = Math.Sqrt(Math.Abs(EStig - XSdC) ^ 2 + Math.Abs(FStig - YSdC) ^ 2)
            DSdToCS = Math.Sqrt(Math.Abs(CStig - XSdC) ^ 2 + Math.Abs(DStig - YSdC) ^ 2)
            DSdToCNN = DSdToCN / Math.Cos(AngleStyleDroit)
            DSdToCSS = DSdToCS / Math.Cos(AngleStyleDroit)
            ' Ech1y to Ech5y are heights on the same slope at small fixed offsets from those
            ' distances, plus one just under the upright top; they are stored in shared fields and
            ' no box here shows them.
            Ech1y = CNo + ((DSdToCN - 0.001) * Math.Tan(AngleStyleDroit))
            Ech2y = CSu + ((DSdToCS - 0.001) * Math.Tan(AngleStyleDroit))
            Ech3y = StyleDroitinac - 0.00224
            Ech4y = CNo + ((DSdToCN + 0.002) * Math.Tan(AngleStyleDroit))
            Ech5y = CSu + ((DSdToCS + 0.002) * Math.Tan(AngleStyleDroit))

            txtDimStyle.Text = Format$(CSty, "#0.0000")
            txtDimStyleDroit.Text = Format$(StyleDroitinac, "#0.0000")
            txtDimSousStylaire.Text = Format$(CSSt, "#0.0000")
            txtDimCotéNord.Text = Format$(CNo, "#0.0000")
            txtDimCotéSud.Text = Format$(CSu, "#0.0000")
            txtCooPointNordX.Text = RepEa
            txtCooPointNordY.Text = RepOu
            txtCooN.Text = "S"
            txtCooStyleDroitX.Text = txtSDX.Text
            txtCooStyleDroitY.Text = txtSDy.Text
            txtCooSD.Text = "SD"
            txtCooPointsudX.Text = RepNo
            txtCooPointSudY.Text = RepSu
            txtCooS.Text = "N"
            ' DssSty(0) and DssSty(1) take the two ends of the style, and the "N" and "S" letters
            ' go to DssSty(2).Su and DssSty(3).No, so both end points are in DssSty before
            ' CréerLesStyles runs.
            DssSty(0).x1 = CStig
            DssSty(0).y1 = DStig
            DssSty(2).Su = "N"
            DssSty(1).x1 = EStig
            DssSty(1).y1 = FStig
            DssSty(3).No = "S"
        End If


        ' Pour l'image du cadran :
        CréerLesStyles()

        ' Affichage des LABELS pour LONGITUDE et HEURE GREENWICH
        If flagGreenwich = True Then ' La Longitude Est est positive.
            ' Both flagGreenwich branches enable and colour the same hour controls; they differ
            ' only in the captions chosen from Longitude.
            gbHeuresMoyennes.Enabled = True
            lblHLégaleDemandée.Enabled = True
            lblHld.Enabled = True

            lblMLd.Enabled = True

            cmdHLégale.BackColor = Color.Red
            cmdHLégale.Enabled = True
            txtHLégale.BackColor = System.Drawing.Color.Lime
            txtHLégale.Enabled = True
            txtMLégales.BackColor = System.Drawing.Color.Lime
            txtMLégales.Enabled = True

            gbHeuresMoyennes.Text = "Calcul des heures en Temps Universel."
            cmdHLégale.Text = "Calculer l'heure en Temps Universel"
            ' The two tests hold together only for a longitude of exactly 0, which switches the
            ' captions to local mean time; any other value keeps the Universal Time captions set
            ' just above.
            If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then
                gbHeuresMoyennes.Text = "Calcul des heures moyennes locales."
                cmdHLégale.Text = "Calculer l'heure moyenne locale"
            End If
        End If

        If flagGreenwich = False Then
            gbHeuresMoyennes.Enabled = True
            lblHLégaleDemandée.Enabled = True

            lblHld.Enabled = True
            lblMLd.Enabled = True

            cmdHLégale.BackColor = Color.Red
            cmdHLégale.Enabled = True
            txtHLégale.BackColor = System.Drawing.Color.Lime
            txtHLégale.Enabled = True
            txtMLégales.BackColor = System.Drawing.Color.Lime
            txtMLégales.Enabled = True

            ' Without flagGreenwich, a non-zero longitude within the 0.17453292519943278 bound
            ' gets the Universal Time captions, while a longitude of 0 or one past the bound gets
            ' the local mean time captions; the three tests never overlap.
            If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) <> 0 Then

                gbHeuresMoyennes.Text = "Calcul des heures en Temps Universel."
                cmdHLégale.Text = "Calculer l'heure en Temps Universel"

            End If

            If Math.Abs(Longitude) <= 0.17453292519943278 And Math.Abs(Longitude) = 0 Then

                gbHeuresMoyennes.Text = "Calcul des heures moyennes locales."
                cmdHLégale.Text = "Calculer l'heure moyenne locale"
            End If

            If Math.Abs(Longitude) > 0.17453292519943278 Then

                gbHeuresMoyennes.Text = "Calcul des heures moyennes locales."
                cmdHLégale.Text = "Calculer l'heure moyenne locale"

            End If

        End If

    End Sub

#End Region

End Class
