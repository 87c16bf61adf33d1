' Works out the gnomon (style) of a sundial from the declination, latitude, longitude, style
' length and report values typed into the form, and writes the results back into its text boxes
' and labels. One routine parses and normalises the angles, chooses a case and sets the case
' flags, then derives the style lengths, the substyle angle, its bearing (Gisement) and the offset
' for the report distance. It also fills the DssSty and StStSt segment arrays used for drawing the
' style triangle, and produces the longitude time correction as hours, minutes and seconds.
' Results also go into shared form fields such as RécupDécli, RécupLat, RécupLong, RécupPosStyle,
' Xsd/Ysd, DeltaHorizon, LgCor and EpsiGrw. A declination or longitude above 180° sets
' flagErrDécli or flagErrLong, clears the fields and leaves before anything further is computed.
Imports System.Math

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' EqtpRVBnord runs first, before any field is read. The case flags below are only ever set
    ''' here, never reset as a group, so any flag this call does not touch keeps the value it
    ''' already had.
    ''' </summary>
    Private Sub CalculeStyleNord()
        ' Calcule du style seul.
        Dim LgCE As Double
        Dim LgCD As Double
        Dim Xd As Double
        Dim Xe As Double
        Dim YD As Double
        Dim Ye As Double
        Dim TmpAZIMUTDROIT As Double

        ' Calcul de la longueur du style.
        EqtpRVBnord()

        ' Degrees, minutes and seconds are combined into decimal degrees, for example 45, 30, 0
        ' gives 45.5.
        Déclinaison = Val(txtDécliDeg.Text) + (Val(txtDécliMin.Text) / 60.0) + (Val(txtDécliSec.Text) / 3600.0)
        ' 04/11/2018
        Dim DéclinaisonSaisie As Double = Val(txtDécliDeg.Text) + (Val(txtDécliMin.Text) / 60.0) + (Val(txtDécliSec.Text) / 3600.0)
        ' Exactly 90° is pushed 10" past 90. At latitudes above 58°, values within 15" of 90° are
        ' pushed 10" further from it. This keeps the declination off exactly 90°, where the cosine
        ' used for Sd vanishes and TanDec grows without bound. The nudged values are read again
        ' from the text fields, not from DéclinaisonSaisie.
        If DéclinaisonSaisie = 90 Then Déclinaison = Val(txtDécliDeg.Text) + (Val(txtDécliMin.Text) / 60.0) + ((Val(txtDécliSec.Text) + 10.0) / 3600.0)
        If DéclinaisonSaisie >= 89.99583333 And DéclinaisonSaisie < 90 Then If Val(txtLatDeg.Text) > 58 Then Déclinaison = Val(txtDécliDeg.Text) + (Val(txtDécliMin.Text) / 60.0) + ((Val(txtDécliSec.Text) - 10.0) / 3600.0)
        If DéclinaisonSaisie <= 90.00416667 And DéclinaisonSaisie > 90 Then If Val(txtLatDeg.Text) > 58 Then Déclinaison = Val(txtDécliDeg.Text) + (Val(txtDécliMin.Text) / 60.0) + ((Val(txtDécliSec.Text) + 10.0) / 3600.0)
        ' FIN
        If Déclinaison > 180 Then
            ' Only values above 180° are rejected. Exactly 180° passes and becomes the north-pole
            ' case below.
            MsgBox("la valeur de la déclinaison est trop grande ( >180° ).", MsgBoxStyle.Critical, "Saisie de la déclinaison à reprendre.")
            txtDécliDeg.Text = ""
            txtDécliMin.Text = ""
            txtDécliSec.Text = ""
            txtDécliDeg.Focus()
            flagErrDécli = True
            Exit Sub

        Else
            ' 5 cas sont étudiés.
            If Déclinaison >= 90 Then
                'Cas N° 1 : Matin et Soir.
                flagMatinSoir = True
                flagSeptentrional = False
            End If

            ' This test comes after the >= 90 test, so at exactly 180° flagMatinSoir is first set
            ' and then cleared again, leaving only flagSeptentrional.
            If Déclinaison = 180 Then
                ' Cas N° 4: Cadran Pôle Nord.
                flagSeptentrional = True
                flagMatinSoir = False
            End If

            If Déclinaison < 90 Then
                ' Cas N° 2:
                flagSud = True
                flagMéridional = False
            End If
            ' An input of exactly 0° is replaced by 0.0003° before conversion, so Déclinaison is
            ' never exactly zero from here on.
            If Déclinaison = 0 Then
                ' Cas N° 3:
                flagMéridional = True
                flagSud = False
                Déclinaison = 0.0003
            End If

            ' Up to 90° the bearing origin is 180. Beyond 90°, the "Est"/"Ouest" label picks
            ' origin 0 with flagMatin, or origin 180 with flagSoir.
            If Abs(Déclinaison) <= 90 Then
                Origine = 180
            End If
            If lblWE.Text = "Est" And Abs(Déclinaison) > 90 Then
                flagMatin = True
                Origine = 0
            End If
            If lblWE.Text = "Ouest" And Abs(Déclinaison) > 90 Then
                flagSoir = True
                Origine = 180
            End If

            'Conversion de la Déclinaison.
            Déclinaison = (Déclinaison) * (JP_Pi / 180)
            ' RécupDécli keeps the radian value before it is folded or sign-flipped below.
            RécupDécli = Déclinaison

            ' Morning/evening and north-pole dials fold the angle to its supplement, so for
            ' example 120° is treated as 60°.
            If flagMatinSoir Then
                Déclinaison = JP_Pi - Déclinaison
            End If
            If flagSeptentrional Then
                Déclinaison = JP_Pi - Déclinaison
            End If

            ' An "Est" declination is negated, except that in the exactly-0 case the Abs on the
            ' next test makes it positive again.
            If lblWE.Text = "Est" Then
                Déclinaison = -Déclinaison
            End If
            If lblWE.Text = "Est" And flagMéridional Then
                Déclinaison = Abs(Déclinaison)
            End If

            ' These sines, cosines and tangents of the final, adjusted angle are kept in shared
            ' fields for use by other routines.
            SinDec = Math.Sin(Déclinaison)
            CosDec = Math.Cos(Déclinaison)
            TanDec = Math.Tan(Déclinaison)

            'Conversion de la Latitude.

            If Val(txtLatDeg.Text) + Val(txtLatMin.Text) + Val(txtLatSec.Text) = 0 Then
                ' When the three latitude fields add up to 0, a tiny latitude of 0.0000027778°
                ' (0.01 arcsecond) is used instead, so the value is not exactly zero.
                Latitude = Val(txtLatDeg.Text) + (Val(txtLatMin.Text) / 60.0) + (0.000002777777777777778#)
            Else
                Latitude = Val(txtLatDeg.Text) + (Val(txtLatMin.Text) / 60.0) + (Val(txtLatSec.Text) / 3600.0)
            End If
            ' RécupLat always keeps the latitude as entered. For morning/evening dials the working
            ' Latitude is negated before conversion.
            RécupLat = (Latitude) * (JP_Pi / 180)
            If flagMatinSoir Then
                Latitude = (-Latitude) * (JP_Pi / 180)
            Else
                Latitude = (Latitude) * (JP_Pi / 180)
            End If

            SinLat = Math.Sin(Latitude)
            CosLat = Math.Cos(Latitude)
            TanLat = Math.Tan(Latitude)

            ' LgCE briefly holds JP_Pi so that it can serve as the 180° bound for the radian
            ' longitude. It is reused later for a coordinate.
            LgCE = JP_Pi
            'Conversion de la Longitude.
            Longitude = Val(txtLongDeg.Text) + (Val(txtLongMin.Text) / 60.0) + (Val(txtLongSec.Text) / 3600.0)
            Longitude = (Longitude) * (JP_Pi / 180)
            RécupLong = Longitude

            If Longitude > LgCE Then
                MsgBox("la valeur de la longitude est trop grande ( >180° ).", MsgBoxStyle.Critical, "Saisie de la longitude à reprendre.")
                txtLongDeg.Text = ""
                txtLongMin.Text = ""
                txtLongSec.Text = ""
                txtLongDeg.Focus()
                flagErrLong = True
                Exit Sub
            Else
                ' East longitudes are made negative and west ones stay positive. This sign drives
                ' the "+"/"-" of the time correction further down.
                If lblEstOuest.Text = "Est" Then
                    flagEst = True
                    Longitude = -Longitude
                End If
                If lblEstOuest.Text = "Ouest" Then
                    flagEst = False
                End If

                ' The report distance times √2, so a report of 10 gives 14.1421.
                Diago = Val(txtReport.Text) * Math.Sqrt(2.0#)
                DiagoString = Format(Diago, "#0.0000")

                'Calcul du Style seul.
                St = Val(txtLgStyle.Text)
                LimRDec = St * OmbreCoef

                ' Calcul du style sans fléchage.
                txtStyle.Text = Format(St, "#0.0000")

                ' Calcul du style Sous-Stylaire.
                Sst = St * Math.Sqrt(1.0 - (Math.Cos(Latitude) ^ 2) * (Math.Cos(Déclinaison) ^ 2))
                ' Sst² + Sd² = St², so the substyle, the right style and the style length form a
                ' right triangle with St as its hypotenuse. For example, with St = 10, latitude
                ' 45° and declination near 0, both Sst and Sd are about 7.0711.
                txtSousStylaire.Text = Format(Sst, "#0.0000")

                'Calcul du style Droit.
                Sd = Math.Abs(St * Math.Cos(Latitude) * Math.Cos(Déclinaison))
                txtStyleDroit.Text = Format(Sd, "#0.0000")

                Dim Az As Double

                'Calcul du style Alpha.
                AtSst = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
                ' The substyle angle is atan(sin D / tan φ). With φ = 45° and D = 30° this is
                ' atan(0.5) = 26.565°, which is shown as "+26°33'54''". The degrees, minutes and
                ' seconds are each truncated, not rounded.
                Angle = Math.Abs(AtSst * (180.0 / JP_Pi))
                Tx1 = CType(Int(Math.Abs(Angle)), String)
                Az = Int((Math.Abs(Angle) - Val(Tx1)) * 60.0)
                Tx2 = Format(Az, "00")
                Az = Int((((Math.Abs(Angle) - Val(Tx1)) * 60.0) - Val(Tx2)) * 60.0)
                Tx3 = Format(Az, "00")
                If AtSst < 0 Then
                    txtStyleAlpha.Text = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                End If
                If AtSst = 0 Then
                    txtStyleAlpha.Text = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                End If
                If AtSst > 0 Then
                    txtStyleAlpha.Text = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                End If

                'Calcul du style apparent tabulaire.
                Dim TanAtSst As Double = Math.Tan(AtSst)
                ' Whichever of the tangent and the cotangent is at most 1 in magnitude is shown,
                ' so a tangent of 2 displays as 0.50000.
                If Abs(TanAtSst) > 1 Then
                    txtStyleATabulaire.Text = Format(1.0 / Math.Tan(AtSst), "#0.00000")
                End If
                If Abs(TanAtSst) <= 1 Then
                    txtStyleATabulaire.Text = Format(Math.Tan(AtSst), "#0.00000")
                End If

                'Calcul du record du style.
                Xd = Sst * Math.Sin(AtSst)
                ' The end point of the style line is (Sst·sin α, -Sst·cos α). Morning/evening and
                ' north-pole dials flip the vertical sign, giving +Sst·cos α.
                Xe = -(Sst * Math.Cos(AtSst))
                YD = 0.0#
                Ye = 0.0#
                LgCD = YD + Xd
                LgCE = Ye + Xe


                If flagMatinSoir Then LgCE = Ye - Xe
                If flagSeptentrional Then LgCE = Ye - Xe

                'Déclarations
                Xce = 0.0#
                Yce = 0.0#
                ' Xsd and Ysd expose that end point to other routines. The style foot Xce/Yce is
                ' at the origin.
                Xsd = LgCD
                Ysd = LgCE

                'Réservation de 2 enregistrements à zéro.
                'Cela représente le triangle du style.
                upDssSty = 1
                ' ReDim to 1 makes indices 0 and 1. Only index 1 is filled, with the segment from
                ' the origin to the end point.
                ReDim DssSty(upDssSty)
                DssSty(1).Ce = "C"
                DssSty(1).x1 = YD
                DssSty(1).y1 = Ye
                DssSty(1).x2 = LgCD
                DssSty(1).y2 = LgCE
                DssSty(1).Sd = "SD"

                'Réservation de 8 enregistrements à zéro.
                'Cela représente le triangle du style et le rectangle gris.
                upStStSt = 7
                ' Eight entries, 0 to 7. Entries 0 to 2 trace the right triangle (0,0) → (Sst,Sd)
                ' → (Sst,0) → (0,0). Entry 7 keeps its default values.
                ReDim StStSt(upStStSt)
                'Nouveau

                StStSt(0).x1 = 0
                StStSt(0).y1 = 0
                StStSt(0).x2 = Sst
                StStSt(0).y2 = Sd

                StStSt(1).x1 = Sst
                StStSt(1).y1 = Sd
                StStSt(1).x2 = Sst
                StStSt(1).y2 = 0

                StStSt(2).x1 = Sst
                StStSt(2).y1 = 0
                StStSt(2).x2 = 0
                StStSt(2).y2 = 0

                ' Entry 3 is the base line, extended 0.025 past each end of the triangle.
                StStSt(3).x1 = -0.025
                StStSt(3).y1 = 0
                StStSt(3).x2 = Sst + 0.025
                StStSt(3).y2 = 0

                ' Entries 4 to 6 pair the midpoint of each side with that side's length in x2: St
                ' for the hypotenuse, Sst for the base and Sd for the vertical side.
                StStSt(4).x1 = Sst / 2.0
                StStSt(4).y1 = Sd / 2.0
                StStSt(4).x2 = St

                StStSt(5).x1 = Sst / 2.0
                StStSt(5).y1 = 0
                StStSt(5).x2 = Sst

                StStSt(6).x1 = Sst
                StStSt(6).y1 = Sd / 2.0
                StStSt(6).x2 = Sd

                'Calcul de Delta1 = l'intersection de l'horizon et du Style droit.
                DeltaHorizon = Math.Abs(Sst * Math.Cos(AtSst))

                'Calcul du gisement du Style droit.
                'Calcul du gisement du Style, Angle Record du Style, le Style Alpha est bloqué.
                Dim AtSstDegrés As Double

                AtSstDegrés = AtSst * (180.0 / JP_Pi)
                ' By default the bearing is Origine minus α in degrees. For example, origin 180
                ' and α = 26.565 give 153.435.
                Gisement = Origine - AtSstDegrés
                ' Morning dials add α to an origin that depends on its sign: 0 when α ≥ 0, 180
                ' when α < 0.
                If flagMatin Then
                    If AtSstDegrés >= 0 Then Origine = 0
                    If AtSstDegrés < 0 Then Origine = 180
                    Gisement = Origine + AtSstDegrés
                End If
                ' Evening dials use 180 or 360, so α = -20° gives 340°.
                If flagSoir Then
                    If AtSstDegrés >= 0 Then Origine = 180
                    If AtSstDegrés < 0 Then Origine = 360
                    Gisement = Origine + AtSstDegrés
                End If

                ' flagAustral is only read here, not set, so it keeps whatever value it already
                ' has.
                If flagSeptentrional Then Gisement = 0
                If flagAustral Then Gisement = 0

                RécupPosStyle = Gisement
                Dim Tst2 As Double

                'Affichage sexagesimal.
                Tx1 = CType(Int(Math.Abs(Gisement)), String)
                ' The bearing's magnitude is split into truncated degrees, minutes and seconds, as
                ' done for the substyle angle.
                Tst2 = Int((Math.Abs(Gisement) - Val(Tx1)) * 60.0)
                Tx2 = Format(Tst2, "00")
                Tst2 = Int((((Math.Abs(Gisement) - Val(Tx1)) * 60.0) - Val(Tx2)) * 60.0)
                Tx3 = Format(Tst2, "00")

                If flagOptDegSex Then
                    txtStyleRapp.Text = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
                Else
                    If flagOptDegSex = False Then
                        'Affichage décimal en degrés décimaux.
                        TmpAZIMUTDROIT = Gisement * JP_DDG
                        ' In decimal mode the bearing is multiplied by JP_DDG and shown with the "
                        ' Gr." suffix.
                        txtStyleRapp.Text = Format(TmpAZIMUTDROIT, "#0.0000") & "  Gr."
                    End If
                End If

                ' Bands in degrees: [0,45] gives H, (45,135] V, (135,225] H, (225,315] V and
                ' (315,380] H. A bearing outside them leaves Label3 unchanged.
                If Gisement >= 0 And Gisement <= 45 Then
                    Label3.Text = "H"
                End If
                If Gisement > 45 And Gisement <= (90 + 45) Then
                    Label3.Text = "V"
                End If
                If Gisement > (90 + 45) And Gisement <= (90 + 135) Then
                    Label3.Text = "H"
                End If
                If Gisement > (90 + 135) And Gisement <= 360 - 45 Then
                    Label3.Text = "V"
                End If
                If Gisement > 360 - 45 And Gisement <= 360 + 20 Then
                    Label3.Text = "H"
                End If

                Dim StyleReport As Double

                If flagSud Then
                    '0<Alpha<90
                    If AtSst >= 0 Then
                        ' When TanAtSst is exactly 1 or -1, no branch applies and StyleReport
                        ' keeps its initial 0. It also stays 0 when neither flagSud nor
                        ' flagMatinSoir is set.
                        If TanAtSst < 1 Then
                            StyleReport = Math.Tan(AtSst) * Val(txtReport.Text)
                        End If
                        If TanAtSst > 1 Then
                            StyleReport = -(1.0 / Math.Tan(AtSst) * Val(txtReport.Text))
                        End If
                    End If
                    If AtSst < 0 Then
                        If TanAtSst > -1 Then
                            StyleReport = Math.Tan(AtSst) * Val(txtReport.Text)
                        End If
                        If TanAtSst < -1 Then
                            StyleReport = (1.0 / Math.Tan(AtSst) * Val(txtReport.Text))
                        End If
                    End If
                End If


                If flagMatinSoir Then
                    ' For bearings from 0 to 180°, an α within ±45° uses tan α × report and a
                    ' larger one uses cot α × report. At exactly ±45° StyleReport is left
                    ' unchanged.
                    If Gisement >= 0 And Gisement <= 180 Then ' Modifié le 11/03/2020
                        If (AtSst * (180 / JP_Pi)) > 45 Then
                            StyleReport = (1.0 / Math.Tan(AtSst) * Val(txtReport.Text))
                        End If
                        If (AtSst * (180 / JP_Pi)) < 45 And (AtSst * (180 / JP_Pi)) >= 0 Then
                            StyleReport = (Math.Tan(AtSst) * Val(txtReport.Text))
                        End If
                        If (AtSst * (180 / JP_Pi)) > -45 And (AtSst * (180 / JP_Pi)) < 0 Then
                            StyleReport = (Math.Tan(AtSst) * Val(txtReport.Text))
                        End If
                        If (AtSst * (180 / JP_Pi)) < -45 Then
                            StyleReport = (1.0 / Math.Tan(AtSst) * Val(txtReport.Text))
                        End If
                    End If
                    ' For bearings between 180° and 360°, the same tests apply, but the cotangent
                    ' results are negated.
                    If Gisement > 180 And Gisement < 360 Then ' Modifié le 11/03/2020
                        If (AtSst * (180 / JP_Pi)) > 45 Then
                            StyleReport = -(1.0 / Math.Tan(AtSst) * Val(txtReport.Text))
                        End If
                        If (AtSst * (180 / JP_Pi)) < 45 And (AtSst * (180 / JP_Pi)) >= 0 Then
                            StyleReport = (Math.Tan(AtSst) * Val(txtReport.Text))
                        End If
                        If (AtSst * (180 / JP_Pi)) > -45 And (AtSst * (180 / JP_Pi)) < 0 Then
                            StyleReport = (Math.Tan(AtSst) * Val(txtReport.Text))
                        End If
                        If (AtSst * (180 / JP_Pi)) < -45 Then
                            StyleReport = -(1.0 / Math.Tan(AtSst) * Val(txtReport.Text))
                        End If
                    End If
                End If
                ' StyleReport is shown with four decimals, and the label below repeats the report
                ' distance it was computed for.
                txtStyleReport.Text = Format(StyleReport, "#0.0000")

                Az = Val(txtReport.Text)
                Tx1 = Format(Az, "#0.0000")
                lblStyleRésultats7.Text = "Report pour:  " & Tx1

                'Calcul de la correction du Temps.
                Dim flagOuest As Boolean

                ' Because east longitudes were negated above, a negative value here selects the "-
                ' " sign.
                If Longitude < 0 Then
                    flagOuest = True
                End If

                LgCor = Longitude
                ' The longitude in degrees becomes time at 15° per hour and 4 minutes per degree.
                ' For example, 7.3° gives 0h, Int(29.2) = 29m, and ((7.3·60) − 29·15)·4 = 12s.
                lgCorrection = Math.Abs(Longitude * (180.0 / JP_Pi))
                If flagGreenwich Then
                    txtCorlong.BackColor = System.Drawing.Color.Blue
                    txtCorlong.ForeColor = System.Drawing.Color.Yellow
                    lblNote.ForeColor = System.Drawing.Color.Blue
                    lblNote.Text = "    Dans le cas de l'option:     <Heure solaire de Greenwich.> l'heure lue sur le cadran ne doit pas être corrigée de cette valeur."
                End If

                If Not flagGreenwich Then
                    txtCorlong.BackColor = System.Drawing.Color.White
                    txtCorlong.ForeColor = System.Drawing.Color.Black
                    lblNote.ForeColor = System.Drawing.Color.Black
                    lblNote.Text = "Dans le fuseau horaire de GREENWICH, tant que l'écart ne dépasse pas + - 15mn., ajouter cette valeur sur le graphique de correction."
                End If

                Angle = lgCorrection
                Tx1 = Int(Angle / 15.0)
                Tx2 = Int((Angle - (Val(Tx1) * 15)) * 4.0)
                ' The tiny offset added before Math.Round pushes exact halves and values a hair
                ' below a whole number upward.
                Tx3 = (((Angle - (Val(Tx1) * 15)) * 60.0) - (Val(Tx2) * 15)) * 4 + 0.00000001
                Az = Math.Round(CDbl(Tx3))
                Tx4 = CType(Az, String)
                ' When the seconds round to 60, they are shown as "0" and the minutes are
                ' recomputed with one added.
                If Tx4 = "60" Then
                    Tx4 = "0"
                    If Tx2 = "59" Then
                        Tx2 = "0"
                        Tx1 = Int(Angle / 15.0) + 1.0
                    End If
                    If Tx2 <> "59" Then
                        Tx2 = Int((Angle - (Val(Tx1) * 15)) * 4.0) + 1.0
                    End If
                End If
                ' The result reads like "- 0h 29m 12s", with the sign taken from flagOuest.
                If flagOuest Then
                    txtCorlong.Text = "- " & Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
                End If
                If Not flagOuest Then
                    txtCorlong.Text = "+ " & Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
                End If
                flagOuest = False

                ' Calcul de l'équation du temps.
                Dim TestTempsVraitps As Double
                Dim TestTempsVraitpsEntier As Double
                Dim TempsRésultatHeure As Double

                ' Minutes and seconds are turned into total seconds, and only the remainder within
                ' a 300-second block is kept. For example, 29m12s = 1752 s gives 252 s.
                TestTempsVraitps = ((Val(Tx2) * 60.0) + Val(Tx4)) / 300.0
                TestTempsVraitpsEntier = Int(TestTempsVraitps)
                TempsRésultatHeure = ((TestTempsVraitps - TestTempsVraitpsEntier) * 300.0)
                ' Seconds of time × 15 gives arc seconds, then degrees, then radians: 252 s gives
                ' 3780″, which is 1.05°.
                EpsiGrw = TempsRésultatHeure * 15
                EpsiGrw = EpsiGrw / 3600.0 * (JP_Pi / 180)

                ' Obliquité is shown as already held by the form. It is not computed in this
                ' routine.
                lblObliquité.Text = Obliquité

                ' Both branches enable the hour-calculation controls. In Greenwich mode the texts
                ' switch to local mean time only when the longitude is exactly 0.
                If flagGreenwich Then
                    gbHeuresMoyenne.Enabled = True
                    lblHLégaleDemandée.Enabled = True
                    lblHLD.Enabled = True
                    lblMLD.Enabled = True
                    cmdHlégale.BackColor = System.Drawing.Color.Red
                    cmdHlégale.Enabled = True
                    txtHLégale.BackColor = System.Drawing.Color.Lime
                    txtHLégale.Enabled = True
                    txtMLégales.BackColor = System.Drawing.Color.Lime
                    txtMLégales.Enabled = True
                    gbHeuresMoyenne.Text = "Calcul des heures en Temps Universel."
                    cmdHlégale.Text = "Calculer l'heure en Temps Universel"
                    If Abs(Longitude) <= 10.0 * JP_Pi / 180.0 And Abs(Longitude) = 0 Then
                        gbHeuresMoyenne.Text = "Calcul des heures moyennes locales."
                        cmdHlégale.Text = "Calculer l'heure moyenne locale"
                    End If
                End If

                If Not flagGreenwich Then
                    gbHeuresMoyenne.Enabled = True
                    lblHLégaleDemandée.Enabled = True
                    lblHLD.Enabled = True
                    lblMLD.Enabled = True
                    cmdHlégale.BackColor = System.Drawing.Color.Red
                    cmdHlégale.Enabled = True
                    txtHLégale.BackColor = System.Drawing.Color.Lime
                    txtHLégale.Enabled = True
                    txtMLégales.BackColor = System.Drawing.Color.Lime
                    txtMLégales.Enabled = True
                    ' Outside Greenwich mode, a non-zero longitude within 10° gives the Universal
                    ' Time texts.
                    If Abs(Longitude) <= 10.0 * JP_Pi / 180.0 And Not Abs(Longitude) = 0 Then
                        gbHeuresMoyenne.Text = "Calcul des heures en Temps Universel."
                        cmdHlégale.Text = "Calculer l'heure en Temps Universel"
                    End If
                    If Abs(Longitude) <= 10.0 * JP_Pi / 180.0 And Abs(Longitude) = 0 Then
                        gbHeuresMoyenne.Text = "Calcul des heures moyennes locales."
                        cmdHlégale.Text = "Calculer l'heure moyenne locale"
                    End If
                    ' A longitude of exactly 0, or one beyond 10°, gives the local mean time
                    ' texts.
                    If Abs(Longitude) > 10.0 * JP_Pi / 180.0 Then
                        gbHeuresMoyenne.Text = "Calcul des heures moyennes locales."
                        cmdHlégale.Text = "Calculer l'heure moyenne locale"
                    End If
                End If
            End If
        End If

    End Sub

End Class
