Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

#Region "Sub routine qui trace les lignes horaires pour un hémisphère Sud & un fœil Sud-Ouest"
	
	''' <summary>'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' Une sub routine de calcul des lignes horaires pour un hémisphère Sud et un cadran face Sud-Ouest
	''' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	''' </summary>
	Private Sub LignesHorairesHémiSUDfaceSUDOUEST()
		
		Const PI As Double = JP_Pi
		Dim Rd, PtocMax As Double
		Dim SstY, SstX, RayonDec As Double
		Dim Ptoc As Double
		Dim m As Double
		
		' This is reset on each call, since only the morning and midday bearing rules set it True.
		FlagRapporteurExtraS = False
		
		'Affichage de l'avertissement
		lblAvertissement.Visible = True
		
		'Calibre de la variable tableau
        upLgHr = CInt((LGmax - LGmin) / 125)
        ' This size is replaced once the bounds are trimmed and shifted.
        ReDim lgHr(upLgHr)

        Dim LGm As Long     'Incrémentation - 4 minutes d'angle
        Dim i As Integer
        Dim Cr As Double    ''Valeur temporaire
        Dim Cm As Double    ''Valeur temporaire - Conversion Hmsm -> parties décimales d'une heure -> hm.dec -> Radians 

        Dim LGmgrwEO As Double  ''Valeur temporaire des longitudes de Greenwich

        'La déclinaison varie -23.00 à +23.54
        '1/4 jour = 21 jours -> 47.54 degrés --> 47.54 degrés / 21 jours = 2.264761904 degrés par jour
        '125 degrés d'angle / 2.26476 degrés par jour = 55.18445 jours 

        Dim vb1 As Long
        Dim vb2 As Long
        ' 125 hundredths of a degree is 1.25 degrees, which is 5 minutes of time. One step is
        ' trimmed off each end.
        vb1 = CLng(LGmin) + 125
        vb2 = CLng(LGmax) - 125

        If Not flagGreenwich Then

            LGmin = vb1
            LGmax = vb2

        End If


        If flagGreenwich Then

            If lblEstOuest.Text = "Est" Then

                ' The correction is floored to whole 125 steps so the shifted bounds stay on the
                ' 5-minute grid. For example, lgCorrection 2.33 gives Int(1.864) = 1, a shift of
                ' 125.
                LGmin = vb1 - Int(lgCorrection * 100 / 125) * 125
                LGmax = vb2 - Int(lgCorrection * 100 / 125) * 125


            End If

            If lblEstOuest.Text = "Ouest" Then

                LGmin = vb1 + Int(lgCorrection * 100 / 125) * 125
                LGmax = vb2 + Int(lgCorrection * 100 / 125) * 125

            End If

        End If

        Cr = LGmin / 100

        ' Keeps the whole 15-degree hours and truncates the rest to quarter degrees, one minute of
        ' time each. LGmin 9125 gives Cr 91.25 and Cm 91.25, shown as 6h.5m. with PremH 365
        ' minutes.
        Cm = Int((Cr - Int(Cr / 15) * 15) * 4) * 0.25 + Int(Cr / 15) * 15

        Tx1 = Int(Cm / 15)
        Tx2 = Int((Cm - Val(Tx1) * 15) * 4)

        PremH = Val(Tx1) * 60 + Val(Tx2)

        txtPremièreHeure.Text = Tx1 + "h." + Tx2 + "m."

        Cr = LGmax / 100

        Cm = Int((Cr - Int(Cr / 15) * 15) * 4) * 0.25 + Int(Cr / 15) * 15

        Tx1 = Int(Cm / 15)
        Tx2 = Int((Cm - Val(Tx1) * 15) * 4)

        DerH = Val(Tx1) * 60 + Val(Tx2)

        txtDernièreHeure.Text = Tx1 + "h." + Tx2 + "m."


        '**************************************************************************************************************************


        upLgHr = CInt((LGmax - LGmin) / 125 + 2)
        ReDim lgHr(upLgHr)

        ' The Greenwich shift above only moved the displayed first and last hours. The loop runs
        ' on the unshifted bounds, one step in from each end. On return these fields keep the
        ' trimmed bounds, so each call narrows them by another step unless they are set again
        ' first.
        LGmin = vb1
        LGmax = vb2

        i = 0

        For LGm = LGmin To LGmax Step 125

            'Calcul Hmsm --> parties décimales d'une heure
            Cr = LGm / 100

            Cm = Int((Cr - Int(Cr / 15) * 15) * 4) * 0.25 + Int(Cr / 15) * 15
            ' HrcRad holds the legal-time angle Cm even when Greenwich labels are shown.
            lgHr(i).HrcRad = Cm * (PI / 180)              'Radians
            lgHr(i).H = CSng(Cm / 15)

            'Affichage des heures en diurnal et passage des minutes d'angle en minutes.
            If flagGreenwich Then

                'Longitude ouest = heure ->Greenwich. 
                'Longitude est = heure <-Greenwich.
                If lblEstOuest.Text = "Est" Then

                    LGmgrwEO = (LGm - Int(lgCorrection * 100 / 125) * 125) / 100
                    LGmgrwEO = Int((LGmgrwEO - Int(LGmgrwEO / 15) * 15) * 4) * 0.25 + Int(LGmgrwEO / 15) * 15

                End If

                If lblEstOuest.Text = "Ouest" Then

                    LGmgrwEO = (LGm + Int(lgCorrection * 100 / 125) * 125) / 100
                    LGmgrwEO = Int((LGmgrwEO - Int(LGmgrwEO / 15) * 15) * 4) * 0.25 + Int(LGmgrwEO / 15) * 15

                End If

                Tx1 = Int(LGmgrwEO / 15)
                Tx2 = Int((LGmgrwEO - Val(Tx1) * 15) * 4)

                ' flagHeure is True only when the minute part is zero.
                If Int((LGmgrwEO - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(i).Heure = Tx1 + "h"
                    lgHr(i).flagHeure = True
                Else
                    lgHr(i).Heure = Tx1 + "h" + Tx2 + "m"
                    lgHr(i).flagHeure = False
                End If

                ' With Greenwich on, H is replaced by the shifted hour that matches the label.
                lgHr(i).H = CSng(LGmgrwEO / 15)
            End If

            If Not flagGreenwich Then

                Tx1 = Int(Cm / 15)
                Tx2 = Int((Cm - Val(Tx1) * 15) * 4)
                If Int((Cm - Val(Tx1) * 15) * 4) = 0 Then
                    lgHr(i).Heure = Tx1 + "h"
                    lgHr(i).flagHeure = True
                Else
                    lgHr(i).Heure = Tx1 + "h" + Tx2 + "m"
                    lgHr(i).flagHeure = False
                End If
            End If

            'Calcul de la tangente des angles horaires ( en Radians !)
            CotAnHo = 1 / Tan(Cm * (PI / 180))

            ' Only the cotangent takes the EpsiGrw shift. Cm and HrcRad stay on legal time.
            If flagGreenwich Then

                'Longitude ouest = heure de Greenwich -> Paris. 
                'Longitude est = heure de Greenwich <-Paris.
                If lblEstOuest.Text = "Est" Then CotAnHo = 1 / Tan(Cm * (PI / 180) + EpsiGrw)
                'Correction des angles horaires du temps légal -> Greenwich.
                'Longitude est -> Greenwich  = angle horaire négatif
                If lblEstOuest.Text = "Ouest" Then CotAnHo = 1 / Tan(Cm * (PI / 180) - EpsiGrw)
                'Correction des angles horaires du temps légal -> Greenwich.
                'Longitude Ouest -> Greenwich  = angle horaire positif

            End If

            'Calcul des Angles Al et et des gisements pour les lignes horaires
            'L'angle horaire polaire (Al) se calcul avec un angle horaire aux temps légal.
            TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)

            Atab = -Atan(TanAtab) * (180 / PI)

            '*****************************************************************************************************************************
            'Début de la Détermination du Gisement pour les lignes horaires 
            If Cr = 180 Then Atab += 0.0003 : Origine = 180 : FlagRapporteurExtraS = True  ' changement de quadrant = midi

            'Le soleil est au nord et dans la matinée.
            If Cr <= 180 And Atab > 0 Then Origine = 180 : FlagRapporteurExtraS = True

            'Le soleil est SUD-EST et l'après-midi
            If Cr > 180 And Atab < 0 Then Origine = 180

            'Le soleil est SUD-OUEST et l'après-midi
            If Cr > 180 And Atab >= 0 Then Origine = 0 ' changement de quadrant = minuit

            ' When Cr is below 180 and Atab is not positive, none of the tests above match, so
            ' Origine keeps its value from the previous step.
            Gisement = Origine + Atab

            'Pour les gisements du premier quartier.

            If Gisement >= 0 And Gisement <= 90 Then
                ' Uses the tangent below 45 degrees and the cotangent above, so the factor never
                ' exceeds 1 in size. Report then stays within the txtReport length: Atab 30 with
                ' 10 gives -5.7735.
                If Atab < 45 Then Report = -(TanAtab * Val(txtReport.Text))
                If Atab > 45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If

            'Pour les gisements du second quartier.

            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab < -45 Then Report = -(1 / TanAtab * Val(txtReport.Text))
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If

            'Pour les gisements du troisième quartier.

            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * Val(txtReport.Text)
                lgHr(i).Rpt = Format(Report, "#0.0000 ")
            End If
            '*****************************************************************************************************************************************


            'Calcul des angles horaires styles 
            Tx1 = Int(Abs(Atab))                        'Tx1 contient les degrés de l'angle horaire temps légal

            ' Minutes and seconds are truncated, not rounded, so 12.5083 degrees gives 12°30'29''.
            m = Int((Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(m, "00")                      'Tx2 contient les minutes d'angle horaire temps légal	

            m = Int(((Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(m, "00")                      'Tx3 contient les secondes de l'angle horaire temps légal		

            If Atab < 0 Then lgHr(i).Ahor = "-" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"   'Temps légal standard
            ' Order matters here. This line drops the minus for an angle shown as zero, but a
            ' positive one below 1 still gets "+" from the next line.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then lgHr(i).Ahor = Tx1 + "°" + Tx2 + "'" + Tx3 + "''"        'Midi local
            If Atab > 0 Then lgHr(i).Ahor = "+" + Tx1 + "°" + Tx2 + "'" + Tx3 + "''"   'Temps légal daylight

            'Affectation des valeurs tangente (at) et gisement (p)	pour chaque minute de longitude
            If Abs(TanAtab) > 1 Then lgHr(i).TgAhor = Format(-(1 / TanAtab), "#0.00000")
            If Abs(TanAtab) <= 1 Then lgHr(i).TgAhor = Format(-(TanAtab), "#0.00000")

            lgHr(i).P = CSng(Gisement * (PI / 180))    'Radians

            'Affichage du gisement de la ligne horaire
            Tx1 = Int(Abs(Gisement))
            m = Int((Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(m, "00")

            If flagOptDegSex Then

                ' The midday line is shown as exactly 180°00', or 200 gon below, whatever small
                ' offset Gisement carries.
                If LGm = 18000 And Not flagGreenwich Then
                    Tx1 = "180"
                    Tx2 = "00"

                End If

                lgHr(i).APosition = Tx1 + "°" + Tx2 + "'"


            ElseIf Not flagOptDegSex Then

                ' Converts degrees to gon, 400 to the turn, so 90 degrees gives 100. The "#.00"
                ' format shows no leading zero, so 0.5 is written ".50".
                m = Gisement * (200 / 180)

                If LGm = 18000 And Not flagGreenwich Then m = 200

                lgHr(i).APosition = Format(m, "#.00")

            End If

            'Touchée du style pour chaque ligne horaire
            If Gisement >= 0 And Gisement <= 45 Then lgHr(i).TouC = "H"
            If Gisement > 45 And Gisement <= 135 Then lgHr(i).TouC = "V"
            If Gisement > 135 And Gisement <= 225 Then lgHr(i).TouC = "H"
            If Gisement > 225 And Gisement <= 315 Then lgHr(i).TouC = "V"
            If Gisement > 315 And Gisement <= 380 Then lgHr(i).TouC = "H"

            'Affichage des Altitudes du Style dans l'état statique pour chaque minute de longitude
            'Fonctionne Impeccable

            Atab = -Atab           'Angle horaire Calendô
            ' AtSst and the angles from here on are in radians, and Atab is converted at each use.
            AtSst = Atan(Sin(Déclinaison) / Tan(Latitude))      'Angle horaire à la déclinaison solstitiale


            ' Folds the negated angle into the range around 180. Cr 200 with Atab 30 gives -150,
            ' and Cr 150 with Atab -30 gives 150.
            If Cr = 180 Then Atab += 180      '15h01 changement de cadran - Est
            If Cr > 180 And Atab > 0 Then Atab = -(90 + (90 - Atab))     '15h01 changement de cadran - Est
            If Cr <= 180 And Atab < 0 Then Atab = 90 + Atab + 90        '15h01 changement de cadran - Ouest

            'Détermination des limites horizon pour tous les Angles Horaires ( li-ni-a) du cadran.
            LimiteHorizon = Abs(DeltaHorizon / Cos(Atab * (PI / 180)))  '********************************************************************

            'Détermination des limites pour chacune des lignes horaires - Affiche "|" au-delà du point central de l'aiguille
            Rd = AtSst - Atab * (PI / 180)     'Radians
            SstY = Sst * Sin(Rd)
            SstX = Sst * Cos(Rd)

            RayonDec = Sqrt(SstY ^ 2 + Sd ^ 2)        'Affiche un "point" lorsque "S" dépasse "A-R" * PtocMax car cela 
            'Décrirait une ligne horaire qui serait hors gabarit.

            PtocMax = Abs(Atan(RayonDec / SstX))

            'Évite l'affichage d'une valeur fallacieuse dans le tableau résultat lignes horaires et déclinaisons
            'ainsi que les gisements en Al, Al+, Al++ qui se résouvent tous par l'ajout de d'autres degrés.

            If Abs(RécupPosStyle - Gisement) >= 90 Then

                ' When the bearing is 90 degrees or more from RécupPosStyle, the limit angle is
                ' replaced by pi minus its value.
                PtocMax = PI - PtocMax

            End If

            'Formules angles hauteur de plan déclinant et azimut horizonal - déclinaison solaire pour tous les jours de l'année.

            'Solstice d'hiver ( DEC 21 22 )
            Rd = PtocMax + JP_DECE * (PI / 200)
            ' As Rd nears pi/2 the tangent grows without bound and lands in "x". Past pi/2 it
            ' turns negative and lands in "|".
            Ptoc = RayonDec * Tan(Rd) + SstX

            ' The tests run in a fixed order. Past LimRDec gives "x", a negative height gives "|",
            ' past the horizon gives "o", and only what is left is written as a height. Every
            ' marker stores 0 in the numeric field.
            If Ptoc > LimRDec Then

                lgHr(i).Dec22 = "    x    "
                lgHr(i).A = 0
                ' ReDim leaves PtocMax at zero, so it becomes LimRDec only when some date for this
                ' line falls outside.
                lgHr(i).PtocMax = CSng(LimRDec)

            Else
                If Ptoc < 0 Then
                    lgHr(i).Dec22 = "    |    "
                    lgHr(i).A = 0
                    lgHr(i).PtocMax = CSng(LimRDec)
                Else


                    ' Tx1 here holds the whole degrees of the bearing from above, or "180" for the
                    ' midday line, not the hour-angle degrees. Only bearings up to 90 or from 270
                    ' can be marked "o" as past the horizon.
                    If Ptoc > LimiteHorizon And CInt(Tx1) >= 270 Then
                        lgHr(i).Dec22 = "    o    "
                        lgHr(i).A = 0
                    Else
                        If Ptoc > LimiteHorizon And CInt(Tx1) <= 90 Then
                            lgHr(i).Dec22 = "    o    "
                            lgHr(i).A = 0
                        Else
                            lgHr(i).Dec22 = Format(Ptoc, "#0.0000")  'Hauteur
                            lgHr(i).A = CSng(Ptoc)
                        End If
                    End If

                End If

            End If


            Rd = PtocMax + JP_JAN_NOV * (PI / 200)      'Radians
            Ptoc = RayonDec * Tan(Rd) + SstX

            If Ptoc > LimRDec Then
                lgHr(i).Jan21Nov = "    x    "
                lgHr(i).B = 0
                lgHr(i).PtocMax = CSng(LimRDec)
            Else
                If Ptoc < 0 Then
                    lgHr(i).Jan21Nov = "    |    "
                    lgHr(i).B = 0
                    lgHr(i).PtocMax = CSng(LimRDec)
                Else

                    If Ptoc > LimiteHorizon And CInt(Tx1) >= 270 Then
                        lgHr(i).Jan21Nov = "    o    "
                        lgHr(i).B = 0
                    Else
                        If Ptoc > LimiteHorizon And CInt(Tx1) <= 90 Then
                            lgHr(i).Jan21Nov = "    o    "
                            lgHr(i).B = 0
                        Else
                            lgHr(i).Jan21Nov = Format(Ptoc, "#0.0000")  'Hauteur
                            lgHr(i).B = CSng(Ptoc)
                        End If
                    End If
                End If
            End If

            Rd = PtocMax + JP_FEV_OCT * (PI / 200)      'Radians
            Ptoc = RayonDec * Tan(Rd) + SstX

            If Ptoc > LimRDec Then
                lgHr(i).Fev21Oct = "    x    "
                lgHr(i).C = 0
                lgHr(i).PtocMax = CSng(LimRDec)
            Else
                If Ptoc < 0 Then
                    lgHr(i).Fev21Oct = "    |    "
                    lgHr(i).C = 0
                    lgHr(i).PtocMax = CSng(LimRDec)
                Else


                    If Ptoc > LimiteHorizon And CInt(Tx1) >= 270 Then
                        lgHr(i).Fev21Oct = "    o    "
                        lgHr(i).C = 0
                    Else
                        If Ptoc > LimiteHorizon And CInt(Tx1) <= 90 Then
                            lgHr(i).Fev21Oct = "    o    "
                            lgHr(i).C = 0
                        Else
                            lgHr(i).Fev21Oct = Format(Ptoc, "#0.0000")  'Hauteur
                            lgHr(i).C = CSng(Ptoc)
                        End If
                    End If
                End If
            End If

            Rd = PtocMax + JP_MAR_SEP * (PI / 200)      'Radians
            Ptoc = RayonDec * Tan(Rd) + SstX

            If Ptoc > LimRDec Then
                lgHr(i).Mar21Sep = "    x    "
                lgHr(i).D = 0
                lgHr(i).PtocMax = CSng(LimRDec)
            Else
                If Ptoc < 0 Then
                    lgHr(i).Mar21Sep = "    |    "
                    lgHr(i).D = 0
                    lgHr(i).PtocMax = CSng(LimRDec)
                Else


                    If Ptoc > LimiteHorizon And CInt(Tx1) >= 270 Then
                        lgHr(i).Mar21Sep = "    o    "
                        lgHr(i).D = 0
                    Else
                        If Ptoc > LimiteHorizon And CInt(Tx1) <= 90 Then
                            lgHr(i).Mar21Sep = "    o    "
                            lgHr(i).D = 0
                        Else
                            lgHr(i).Mar21Sep = Format(Ptoc, "#0.0000")  'Hauteur
                            lgHr(i).D = CSng(Ptoc)
                        End If
                    End If
                End If
            End If

            Rd = PtocMax + JP_AVR_AOU * (PI / 200)      'Radians
            Ptoc = RayonDec * Tan(Rd) + SstX

            If Ptoc > LimRDec Then
                lgHr(i).Avr21Aou = "    x    "
                lgHr(i).E = 0
                lgHr(i).PtocMax = CSng(LimRDec)
            Else
                If Ptoc < 0 Then
                    lgHr(i).Avr21Aou = "    |    "
                    lgHr(i).E = 0
                    lgHr(i).PtocMax = CSng(LimRDec)
                Else


                    If Ptoc > LimiteHorizon And CInt(Tx1) >= 270 Then
                        lgHr(i).Avr21Aou = "    o    "
                        lgHr(i).E = 0
                    Else
                        If Ptoc > LimiteHorizon And CInt(Tx1) <= 90 Then
                            lgHr(i).Avr21Aou = "    o    "
                            lgHr(i).E = 0
                        Else
                            lgHr(i).Avr21Aou = Format(Ptoc, "#0.0000")  'Hauteur
                            lgHr(i).E = CSng(Ptoc)
                        End If
                    End If
                End If
            End If

            Rd = PtocMax + JP_MAI_JUIL * (PI / 200)     'Radians
            Ptoc = RayonDec * Tan(Rd) + SstX

            If Ptoc > LimRDec Then
                lgHr(i).Mai21Jui = "    x    "
                lgHr(i).F = 0
                lgHr(i).PtocMax = CSng(LimRDec)
            Else
                If Ptoc < 0 Then
                    lgHr(i).Mai21Jui = "    |    "
                    lgHr(i).F = 0
                    lgHr(i).PtocMax = CSng(LimRDec)
                Else


                    If Ptoc > LimiteHorizon And CInt(Tx1) >= 270 Then
                        lgHr(i).Mai21Jui = "    o    "
                        lgHr(i).F = 0
                    Else
                        If Ptoc > LimiteHorizon And CInt(Tx1) <= 90 Then
                            lgHr(i).Mai21Jui = "    o    "
                            lgHr(i).F = 0
                        Else
                            lgHr(i).Mai21Jui = Format(Ptoc, "#0.0000")  'Hauteur
                            lgHr(i).F = CSng(Ptoc)
                        End If
                    End If
                End If
            End If

            'Solstice d'été (Jui 21)
            Rd = PtocMax + JP_JUIN * (PI / 200)     'Radians
            Ptoc = RayonDec * Tan(Rd) + SstX

            ' Unlike the other dates, an out-of-range June height does not set PtocMax.
            If Ptoc > LimRDec Then

                lgHr(i).Juin21 = "    x    "
                lgHr(i).G = 0


            Else
                If Ptoc < 0 Then

                    lgHr(i).Juin21 = "    |    "
                    lgHr(i).G = 0


                Else


                    If Ptoc > LimiteHorizon And CInt(Tx1) >= 270 Then
                        lgHr(i).Juin21 = "    o    "
                        lgHr(i).G = 0
                    Else
                        If Ptoc > LimiteHorizon And CInt(Tx1) <= 90 Then
                            lgHr(i).Juin21 = "    o    "
                            lgHr(i).G = 0
                        Else
                            lgHr(i).Juin21 = Format(Ptoc, "#0.0000")  'Hauteur
                            lgHr(i).G = CSng(Ptoc)


                        End If
                    End If
                End If
            End If
            '************************************************************************************************************ 

            i += 1                       'Incrémentation du tableau des données - Lignes horaires

        Next

        flagLigneDeclinaison = True

        FiltreHeuresSolairesSUD()

        xyRapporteurSud()

        ' The table button is only ever enabled here and is not disabled when flag1plage is off.
        If flag1plage Then

            cmdParamTable.BackColor = Color.Lime
            cmdParamTable.Enabled = True

        End If

	End Sub
	
#End Region
End Class
