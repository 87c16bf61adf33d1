' Computes and displays the geometry of the triangular style for a dial facing south, west or
' east, reading declination, latitude, longitude and lengths from the form's text boxes. The
' angles are turned into radians, and orientation flags and form-level fields (Déclinaison,
' Latitude, Longitude, the Récup values) are set for later use. From these it derives the
' sub-style length, the right-style height, the style angle and the bearing of the equinoctial
' line. It fills the DssSty and StStSt segment arrays and writes the longitude correction as
' hours, minutes and seconds. An out-of-range declination or longitude clears its fields, sets
' flagErrDécli or flagErrLong and stops before anything is computed.
Option Explicit On

Imports System.Math

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ' ------------------------------------------------------------------------------
    ''' <summary>
    ''' Calcul et affichage des données du style triangulaire si le cadran est tourné au sud
    ''' </summary>
    Private Sub CalculeStyleSud()
        EqtpRVBsud()
        Déclinaison = Val(txtDécliDeg.Text) + Val(txtDécliMin.Text) / 60 + Val(txtDécliSec.Text) / 3600
        Dim bSigneLong As Boolean
        Dim d As Double
        Dim a As Double
        Dim Acw As Double
        Dim Acw2 As Double
        Dim At As Double
        Dim d1 As Double
        Dim d2 As Double
        Dim xSdCadran As Double
        Dim ySdCadran As Double
        Dim EqpOri As Double
        Dim LgCorOri As Double

        Dim DéclinaisonSaisie As Double
        DéclinaisonSaisie = Val(txtDécliDeg.Text) + Val(txtDécliMin.Text) / 60 + Val(txtDécliSec.Text) / 3600

        If DéclinaisonSaisie = 90 Then
            ' An entry of exactly 90° is moved 10 seconds of arc above 90, so Déclinaison is never
            ' left at exactly 90.
            Déclinaison = Val(txtDécliDeg.Text) + Val(txtDécliMin.Text) / 60 + (Val(txtDécliSec.Text) + 10) / 3600
        End If

        ' For latitudes above 58°, entries just under or just over 90° are pushed a further 10
        ' seconds away from 90 on their own side.
        If DéclinaisonSaisie >= 89.99583333 And DéclinaisonSaisie < 90 Then
            If Val(txtLatDeg.Text) > 58 Then Déclinaison = Val(txtDécliDeg.Text) + Val(txtDécliMin.Text) / 60 + (Val(txtDécliSec.Text) - 10) / 3600
        End If
        If DéclinaisonSaisie <= 90.00416667 And DéclinaisonSaisie > 90 Then
            If Val(txtLatDeg.Text) > 58 Then Déclinaison = Val(txtDécliDeg.Text) + Val(txtDécliMin.Text) / 60 + (Val(txtDécliSec.Text) + 10) / 3600
        End If


        ' --------------Vérification de la déclinaison--------------
        If Déclinaison > 180# Then
            MsgBox("la valeur de la déclinaison est trop grande ( >180° ).",
                     MsgBoxStyle.Critical, "Saisie de la déclinaison à reprendre")
            txtDécliDeg.Text = ""
            txtDécliMin.Text = ""
            txtDécliSec.Text = ""
            txtDécliDeg.Focus()
            ' The error flag tells the caller that the result was not computed; every field set
            ' after this point keeps its earlier value.
            flagErrDécli = True
            Exit Sub
        End If


        ' A declination of 90° or more marks a morning/evening dial, 180 marks an austral one, and
        ' 0 marks a meridional one.
        If Déclinaison >= 90 Then flagMatinSoir = True : flagAustral = False
        If Déclinaison = 180 Then flagAustral = True : flagMatinSoir = False
        If Déclinaison < 90 Then flagSud = True : flagMéridional = False
        ' Zero is replaced by a small degree value so that Sin(Déclinaison) stays nonzero in the
        ' style-angle formula.
        If Déclinaison = 0 Then flagMéridional = True : flagSud = False : Déclinaison = 0.0003

        ' --- Choix de l'origine de la ligne équinoxale suivant la valeur de la déclinaison
        If Abs(Déclinaison) <= 90 Then Origine = 180
        ' Beyond 90°, east-facing dials take origin 0 and west-facing ones take 180; flagMatin and
        ' flagSoir then redo the bearing after the angle is known.
        If lblWE.Text = "Est" And Abs(Déclinaison) > 90 Then flagMatin = True : Origine = 0
        If lblWE.Text = "Ouest" And Abs(Déclinaison) > 90 Then flagSoir = True : Origine = 180

        Déclinaison = Déclinaison * JP_DDR
        ' RécupDécli keeps the radian value before the reflections and sign changes below.
        RécupDécli = Déclinaison
        ' A declination of 90° or more is reflected about 180°, so 120° is handled as 60°.
        If flagMatinSoir Then Déclinaison = JP_Pi - Déclinaison
        If flagAustral Then Déclinaison = JP_Pi - Déclinaison
        If lblWE.Text = "Est" Then Déclinaison = -Déclinaison

        ' An east-facing meridional dial keeps its small positive angle rather than the negated
        ' one.
        If lblWE.Text = "Est" And flagMéridional Then Déclinaison = Abs(Déclinaison)

        SinDec = Sin(Déclinaison)
        CosDec = Cos(Déclinaison)
        TanDec = Tan(Déclinaison)

        If Val(txtLatDeg.Text) + Val(txtLatMin.Text) + Val(txtLatSec.Text) = 0 Then
            ' A zero latitude entry gets a tiny positive offset, because Tan(Latitude) is used as
            ' a divisor in the style angle.
            Latitude = Val(txtLatDeg.Text) + Val(txtLatMin.Text) / 60 + 2.777777777777778E-06
        Else
            Latitude = Val(txtLatDeg.Text) + Val(txtLatMin.Text) / 60 + Val(txtLatSec.Text) / 3600
        End If

        RécupLat = Latitude * JP_DDR
        ' Morning/evening dials work with the opposite latitude sign; RécupLat keeps the unsigned
        ' value.
        If flagMatinSoir Then Latitude = -Latitude * JP_DDR Else Latitude = Latitude * JP_DDR

        SinLat = Sin(Latitude)
        CosLat = Cos(Latitude)
        TanLat = Tan(Latitude)

        d = JP_Pi
        Longitude = Val(txtLongDeg.Text) + Val(txtLongMin.Text) / 60 + Val(txtLongSec.Text) / 3600
        Longitude = Longitude * JP_DDR
        RécupLong = Longitude
        ' --------------Vérification de la longitude--------------
        If Longitude > d Then
            MsgBox("la valeur de la longitude est trop grande ( >180° ).",
                     MsgBoxStyle.Critical, "Saisie de la longitude à reprendre")
            txtLongDeg.Text = ""
            txtLongMin.Text = ""
            txtLongSec.Text = ""
            txtLongDeg.Focus()
            flagErrLong = True
            Exit Sub
        End If
        ' East longitudes are stored as negative, and this sign later gives the "- " prefix of the
        ' correction.
        If lblEstOuest.Text = "Est" Then flagEst = True : Longitude = -Longitude
        If lblEstOuest.Text = "Ouest" Then flagEst = False

        ' For example, a report value of 10 gives a diagonal of 14.1421.
        Diago = Val(txtReport.Text) * Sqrt(2)
        DiagoString = Format(Diago, "#0.0000")
        St = Val(txtLgStyle.Text)
        LimRDec = St * OmbreCoef

        txtStyle.Text = Format(St, "#0.0000")

        ' --- Calcul de la sous-stylaire
        Sst = St * Sqrt(1 - (Cos(Latitude) ^ 2 * Cos(Déclinaison) ^ 2))
        ' Sub-style = St·√(1 − cos²φ·cos²D); with St = 10, φ = 45° and D near 0, this gives
        ' 10·√0.5 = 7.0711.
        txtSousStylaire.Text = Format(Sst, "#0.0000")

        ' --- Calcul du style droit
        SD = Math.Abs(St * Cos(Latitude) * Cos(Déclinaison))
        ' Right-style height = |St·cosφ·cosD|; the same inputs give 7.0711, so the two legs of the
        ' triangle are equal.
        txtStyleDroit.Text = Format(SD, "#0.0000")

        ' Style angle = −atan(sinD / tanφ); with D = 30° and φ = 45°, it is −atan(0.5) = −26.565°.
        AtSst = -Atan(Sin(Déclinaison) / Tan(Latitude))
        Angle = Math.Abs(AtSst * JP_RDD)

        ' --- Calcul de l'angle du style en degrés, minutes, secondes.
        Tx1 = Int(Math.Abs(Angle))
        ' Degrees, minutes and seconds are split by truncation: 26.565° gives 26, then 0.565·60 =
        ' 33.9 gives 33, then 0.9·60 gives 54, for 26°33'54".
        Acw = Int((Math.Abs(Angle) - Val(Tx1)) * 60)
        Tx2 = Format(Acw, "00")
        Acw = Int(((Math.Abs(Angle) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
        Tx3 = Format(Acw, "00")

        If AtSst < 0 Then txtStyleAlpha.Text = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
        If AtSst = 0 Then txtStyleAlpha.Text = "" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
        If AtSst > 0 Then txtStyleAlpha.Text = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
        ' Austral dials show the angle without a sign, whatever the value of AtSst.
        If flagAustral Then txtStyleAlpha.Text = "" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"

        At = Tan(AtSst)
        ' The tangent is shown when |tan| ≤ 1 and the cotangent otherwise, so the value shown
        ' stays within ±1.
        If Math.Abs(At) > 1 Then txtStyleATabulaire.Text = Format((1 / Tan(AtSst)), "#0.00000")
        If Math.Abs(At) <= 1 Then txtStyleATabulaire.Text = Format(Tan(AtSst), "#0.00000")

        ' The foot of the right style is measured from the origin (EqpOri, LgCorOri) along the
        ' style angle at distance Sst.
        d1 = Sst * Math.Sin(AtSst)
        d2 = -(Sst * Cos(AtSst))

        EqpOri = 0
        LgCorOri = 0

        ' Calcul des coordonnees du style d'Alpha
        xSdCadran = EqpOri + d1
        ySdCadran = LgCorOri + d2

        ' For morning/evening and austral dials the y offset is mirrored.
        If flagMatinSoir Then ySdCadran = LgCorOri + -d2
        If flagAustral Then ySdCadran = LgCorOri + -d2

        xCe = 0
        yCe = 0
        xSd = xSdCadran
        ySd = ySdCadran

        upDssSty = 1
        ReDim DssSty(upDssSty)

        ' A single segment, from the origin "C" to the foot "SD", is stored in entry 1.
        DssSty(1).Ce = "C"
        DssSty(1).x1 = EqpOri
        DssSty(1).y1 = LgCorOri
        DssSty(1).x2 = xSdCadran
        DssSty(1).y2 = ySdCadran
        DssSty(1).Sd = "SD"

        upStStSt = 7
        ReDim StStSt(upStStSt)

        ' Entries 0 to 2 form the right triangle: the hypotenuse from the origin to (Sst, SD), the
        ' vertical leg of height SD, and the base back to the origin.
        StStSt(0).x1 = 0
        StStSt(0).y1 = 0
        StStSt(0).x2 = Sst
        StStSt(0).y2 = SD

        StStSt(1).x1 = Sst
        StStSt(1).y1 = SD
        StStSt(1).x2 = Sst
        StStSt(1).y2 = 0

        StStSt(2).x1 = Sst
        StStSt(2).y1 = 0
        StStSt(2).x2 = 0
        StStSt(2).y2 = 0

        ' The baseline is extended by 0.025 beyond each end of the base.
        StStSt(3).x1 = -0.025
        StStSt(3).y1 = 0
        StStSt(3).x2 = Sst + 0.025
        StStSt(3).y2 = 0

        ' Entries 4 to 6 store a midpoint in x1/y1 and a length in x2: St on the hypotenuse, Sst
        ' on the base and SD on the vertical leg.
        StStSt(4).x1 = Sst / 2
        StStSt(4).y1 = SD / 2
        StStSt(4).x2 = St

        StStSt(5).x1 = Sst / 2
        StStSt(5).y1 = 0
        StStSt(5).x2 = Sst

        StStSt(6).x1 = Sst
        StStSt(6).y1 = SD / 2
        StStSt(6).x2 = SD

        ' Calcul de la DeltaHorizon
        DeltaHorizon = Math.Abs(Sst * Cos(AtSst))

        'Calcul de l'angle de la ligne équinoxiale
        Acw = AtSst * JP_RDD

        ' The bearing is the origin minus the style angle in degrees; with origin 180 and
        ' −26.565°, it is 206.565°.
        Gisement = Origine - Acw

        ' For east and west dials beyond 90°, the origin is chosen by the sign of the angle and
        ' the angle is added instead.
        If flagMatin = True Then
            If Acw >= 0 Then Origine = 180
            If Acw < 0 Then Origine = 360
            Gisement = Origine + Acw
        End If
        If flagSoir = True Then
            If Acw >= 0 Then Origine = 0
            If Acw < 0 Then Origine = 180
            Gisement = Origine + Acw
        End If
        If flagAustral Then Gisement = 0
        If flagAustral Then Gisement = 0
        RécupPosStyle = Gisement


        ' --- Calcul de l'angle de la ligne équinoxiale en degrés, minutes, secondes.
        Tx1 = Int(Math.Abs(Gisement))
        ' The same truncating split applies, so 206.565° gives 206°33'54".
        Acw = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
        Tx2 = Format(Acw, "00")
        Acw = Int(((Math.Abs(Gisement) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
        Tx3 = Format(Acw, "00")

        ' --- Si l'utilisateur a choisi l'option "Trigonométrique", les différents angles de position du style sont
        ' --- exprimés en degrés, minutes, seconds; sinon ils le sont en Grades.
        If flagOptDegSex Then
            txtStyleRapp.Text = "" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
        ElseIf flagOptDegSex = False Then
            ' In grads, 206.565° becomes 229.5167 Gr.
            Acw2 = Gisement * JP_DDG
            txtStyleRapp.Text = Format(Acw2, "#0.0000") & "  Gr."
        End If

        ' The bearing picks the label: within 45° of 0 or 180 it is "H", and around 90 or 270 it
        ' is "V".
        If Gisement >= 0 And Gisement <= 45 Then Label3.Text = "H"
        If Gisement > 45 And Gisement <= 135 Then Label3.Text = "V"
        If Gisement > 135 And Gisement <= 225 Then Label3.Text = "H"
        If Gisement > 225 And Gisement <= 315 Then Label3.Text = "V"
        If Gisement > 315 And Gisement <= 380 Then Label3.Text = "H"
        ' --- Calcul du report de la valeur indiquée pour la longueur de l'ombre du 21 mars
        If flagSud Then
            ' For south dials the report is scaled by the tangent when |At| < 1 and by the
            ' cotangent beyond; with At = −0.5 and a report of 10, a = −5.0000.
            If AtSst >= 0 Then
                If At < 1 Then a = At * Val(txtReport.Text)
                If At > 1 Then a = -(1 / At * Val(txtReport.Text))
            End If
            If AtSst < 0 Then
                If At > -1 Then a = At * Val(txtReport.Text)
                If At < -1 Then a = (1 / At) * Val(txtReport.Text)
            End If
        End If

        If flagMatinSoir Then
            ' For morning/evening dials the tangent is used between −45° and 45°, and the
            ' cotangent beyond; on bearings over 180 the cotangent term changes sign.
            If Gisement >= 0 And Gisement <= 180 Then
                If AtSst * JP_RDD > 45 Then a = (1 / Tan(AtSst)) * Val(txtReport.Text)
                If AtSst * JP_RDD < 45 And AtSst * JP_RDD >= 0 Then a = Tan(AtSst) * Val(txtReport.Text)
                If AtSst * JP_RDD > -45 And AtSst * JP_RDD < 0 Then a = Tan(AtSst) * Val(txtReport.Text)
                If AtSst * JP_RDD < -45 Then a = (1 / Tan(AtSst)) * Val(txtReport.Text)
            End If
            If Gisement > 180 And Gisement < 360 Then
                If AtSst * JP_RDD > 45 Then a = -((1 / Tan(AtSst)) * Val(txtReport.Text))
                If AtSst * JP_RDD < 45 And AtSst * JP_RDD >= 0 Then a = Tan(AtSst) * Val(txtReport.Text)
                If AtSst * JP_RDD > -45 And AtSst * JP_RDD < 0 Then a = Tan(AtSst) * Val(txtReport.Text)
                If AtSst * JP_RDD < -45 Then a = -((1 / Tan(AtSst)) * Val(txtReport.Text))
            End If
        End If

        ' When no branch above assigns it, a keeps its default of zero.
        txtStyleReport.Text = Format(a, "#0.0000")

        ' --- Mise en forme et affichage du résultat
        d = Val(txtReport.Text)
        Tx1 = Format(d, "#0.0000")
        lblStyleRésultats7.Text = "Report pour:  " & Tx1

        If Longitude < 0 Then bSigneLong = True
        LgCor = Longitude
        ' The correction is built from the absolute longitude in degrees, and its sign is kept in
        ' bSigneLong.
        lgCorrection = Math.Abs(Longitude * JP_RDD)

        ' ---- Affichage de la note d'information sur la correction en longitude
        If flagGreenwich Then
            ' Under Greenwich solar time the correction box is highlighted, and the note says the
            ' reading must not be corrected by this value.
            txtCorlong.BackColor = Color.Blue
            txtCorlong.ForeColor = Color.Yellow
            lblNote.ForeColor = Color.Blue
            lblNote.Text = "    Dans le cas de l'option:     <Heure solaire de Greenwich.> l'heure lue sur le cadran ne doit pas être corrigée de cette valeur."
        End If
        If flagGreenwich = False Then
            txtCorlong.BackColor = Color.White
            txtCorlong.ForeColor = Color.Black
            lblNote.ForeColor = Color.Black
            lblNote.Text = "Dans le fuseau horaire de GREENWICH, tant que le décalage ne dépasse pas + - 15mn., ajouter cette valeur sur le graphique de correction."
        End If

        Angle = lgCorrection 'longitude en degrés
        ' One hour is 15° and one minute is 0.25°; for 2.3456°, hours = 0, minutes = Int(9.3824) =
        ' 9, and seconds = (140.736 − 135)·4 = 22.944, which rounds to 23.
        Tx1 = Int(Angle / 15) 'nombre d'heures
        Tx2 = Int((Angle - Val(Tx1) * 15) * 4)
        ' The tiny addition tips values that lie just under a rounding boundary over it.
        Tx3 = ((Angle - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 0.00000001
        d = Math.Round(CDbl(Tx3))
        Tx4 = CStr(d) 'secondes
        ' Seconds that round to 60 are carried into the minutes.
        If Tx4 = "60" Then
            Tx4 = "0"
            If Tx2 = "59" Then
                Tx2 = "0"
                Tx1 = Int(Angle / 15) + 1
            End If
            If Tx2 <> "59" Then Tx2 = Int((Angle - Val(Tx1) * 15) * 4) + 1
        End If
        If bSigneLong Then txtCorlong.Text = "- " & Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
        If bSigneLong = False Then txtCorlong.Text = "+ " & Tx1 & "h " & Tx2 & "m " & Tx4 & "s"


        ' The sign flag is reset, since it is only used for the correction text.
        bSigneLong = False

        'Détermination de l'epsilon de la longitude
        d = (Val(Tx2) * 60 + Val(Tx4)) / 300
        ' This keeps the part of the correction left over after whole 300-second steps; 9m23s =
        ' 563 s gives 563/300 = 1.877, so the remainder is 263 s.
        a = Int(d)
        d = (d - a) * 300
        ' Time seconds are turned into arc seconds (×15) and then into radians; 263 s gives 3945″
        ' = 1.0958°.
        EpsiGrw = d * 15
        EpsiGrw = EpsiGrw / 3600 * JP_DDR

        'Affichage de l'obliquité
        lblObliquité.Text = Obliquité

        ' ---- Calcul possible des heures moyennes
        If flagGreenwich Then
            ' Both branches enable the same mean-time controls and differ only in the captions
            ' chosen.
            gbHeuresMoyenne.Enabled = True
            lblHLégaleDemandée.Enabled = True
            lblHLD.Enabled = True
            lblMLD.Enabled = True

            cmdHlégale.BackColor = Color.Red
            cmdHlégale.Enabled = True
            txtHLégale.BackColor = Color.Lime
            txtHLégale.Enabled = True
            txtMLégales.BackColor = Color.Lime
            txtMLégales.Enabled = True

            gbHeuresMoyenne.Text = "Calcul des heures en Temps Universel."
            cmdHlégale.Text = "Calculer l'heure en Temps Universel"
            If Abs(Longitude) <= 0.17453292519943278 And Abs(Longitude) = 0 Then
                gbHeuresMoyenne.Text = "Calcul des heures moyennes locales."
                cmdHlégale.Text = "Calculer l'heure moyenne locale"
            End If
        End If
        If flagGreenwich = False Then
            gbHeuresMoyenne.Enabled = True
            lblHLégaleDemandée.Enabled = True
            lblHLD.Enabled = True
            lblMLD.Enabled = True

            cmdHlégale.BackColor = Color.Red
            cmdHlégale.Enabled = True
            txtHLégale.BackColor = Color.Lime
            txtHLégale.Enabled = True
            txtMLégales.BackColor = Color.Lime
            txtMLégales.Enabled = True
            ' Without the Greenwich option, a small nonzero longitude gives Universal Time
            ' captions, while zero or larger longitudes give local mean time captions.
            If Abs(Longitude) <= 0.17453292519943278 And Not Abs(Longitude) = 0 Then
                gbHeuresMoyenne.Text = "Calcul des heures en Temps Universel."
                cmdHlégale.Text = "Calculer l'heure en Temps Universel"
            End If
            If Abs(Longitude) <= 0.17453292519943278 And Abs(Longitude) = 0 Then
                gbHeuresMoyenne.Text = "Calcul des heures moyennes locales."
                cmdHlégale.Text = "Calculer l'heure moyenne locale"
            End If
            If Abs(Longitude) > 0.17453292519943278 Then
                gbHeuresMoyenne.Text = "Calcul des heures moyennes locales."
                cmdHlégale.Text = "Calculer l'heure moyenne locale"
            End If
        End If

    End Sub

End Class
