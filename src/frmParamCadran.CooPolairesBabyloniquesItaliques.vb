' Turns pairs of stored points into polar readings for display. For each point it writes its
' distance from the origin, a bearing angle, and where that bearing crosses a square whose
' half-side is read from txtReport. MadamZo puts the bearing into the shared field Gisem, and both
' calculators call it before sorting Gisem into one of eight 45° sectors, which gives Report and
' an H or V side flag. When FlagCalculTableOk is False, results go as formatted text into the
' fixed 25-row tables HBabylo and HItaliq; when it is True, they go into TabBabylo and TabItali up
' to their upper bounds, shown as degrees and minutes or as grads depending on flagOptDegSex.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form

#Region "Calculette"
    ''' <summary>
    ''' Writes the distance, side flag, crossing coordinate and angle text for both points of every
    ''' entry. The x and y fields must already be filled, and each point must pass through MadamZo
    ''' before the sector tests, because those tests read Gisem rather than a return value.
    ''' </summary>
    Private Sub CooPolairesBabyloniques()
        'Rem Quatre Quadrants - Premier Quadrant
        Dim Ixx As Integer
        ' PtoCx and PtoCy are the distances of the first and second point; Appoint1 holds the
        ' whole minutes of the angle.
        Dim XT, Aa1, Bb1, PtoCx, PtoCy, Appoint1 As Double
        Dim Rec45 As Double = JP_Pi / 4
        ' Octant bounds in radians for 135°, 225° and 315°; Rec45 above holds 45° and Rec90 holds
        ' 90°.
        Dim Rec135 As Double = 2.3561944901923426
        Dim Rec225 As Double = 3.9269908169872374
        Dim Rec315 As Double = 5.497787143782133
        Const Rec90 As Double = JP_Pi / 2

        ' Val reads only the leading number with a period as the decimal mark, so "12,5" gives 12
        ' and non-numeric text gives 0, which makes every Report zero.
        XT = Val(txtReport.Text) 'Rayon du cadran

        ' False fills the fixed 25-row table; True, tested below, fills the list whose entries can
        ' have their hour cleared.
        If FlagCalculTableOk = False Then

            ' Rows 0 to 24. Column 0 holds the first point in x1/y1, and column 1 holds the second
            ' point in x2/y2.
            For Ixx = 0 To 24
                Aa1 = HBabylo(Ixx, 0).x1
                Bb1 = HBabylo(Ixx, 0).y1
                MadamZo(Aa1, Bb1)
                ' Straight-line distance from the origin; for example, the point (1, 1.7321) gives
                ' 2.0000.
                PtoCx = Math.Sqrt(Math.Abs(Math.Pow(Aa1, 2)) + Math.Abs(Math.Pow(Bb1, 2)))
                HBabylo(Ixx, 0).PtoC1 = Format(PtoCx, "#0.0000")
                ' Sectors are tested in order and at most one matches because the bounds are
                ' half-open. In the first sector, the ray crosses the top side y = XT at x =
                ' XT·tan(Gisem), hence "H". With XT = 10 and Gisem = 30°, Report = 5.7735.
                If Gisem >= 0 And Gisem <= Rec45 Then Report = XT * Math.Tan(Gisem) : HBabylo(Ixx, 0).HouV1 = "H"
                ' Between 45° and 90°, the ray crosses the right side x = XT at y = XT·tan(90° −
                ' Gisem). At 60° with XT = 10, that gives 5.7735 and "V".
                If Gisem > Rec45 And Gisem <= Rec90 Then Report = XT * Math.Tan(Rec90 - Gisem) : HBabylo(Ixx, 0).HouV1 = "V"
                ' The minus sign keeps Report equal to the signed coordinate on that side. At
                ' 120°, the ray meets x = 10 at y = −5.7735.
                If Gisem > Rec90 And Gisem <= Rec135 Then Report = -(XT * Math.Tan(Gisem - Rec90)) : HBabylo(Ixx, 0).HouV1 = "V"
                ' Beyond 135°, the ray meets the bottom side, and Report is the x where it
                ' crosses; later sectors mirror these four cases with signs flipped as needed.
                If Gisem > Rec135 And Gisem <= JP_Pi Then Report = XT * Math.Tan(JP_Pi - Gisem) : HBabylo(Ixx, 0).HouV1 = "H"
                If Gisem > JP_Pi And Gisem <= Rec225 Then Report = -(XT * Math.Tan(Gisem - JP_Pi)) : HBabylo(Ixx, 0).HouV1 = "H"
                If Gisem > Rec225 And Gisem <= jp_270 Then Report = -(XT * Math.Tan(jp_270 - Gisem)) : HBabylo(Ixx, 0).HouV1 = "V"
                If Gisem > jp_270 And Gisem <= Rec315 Then Report = XT * Math.Tan(Gisem - jp_270) : HBabylo(Ixx, 0).HouV1 = "V"
                If Gisem > Rec315 And Gisem <= jp_360 Then Report = -(XT * Math.Tan(jp_360 - Gisem)) : HBabylo(Ixx, 0).HouV1 = "H"
                HBabylo(Ixx, 0).Report1 = Format(Report, "#0.0000")
                If flagOptDegSex = True Then
                    ' Whole degrees are truncated, and the remainder is turned into minutes, also
                    ' truncated, not rounded. For Gisem = 0.5 rad (28.6479°), this gives 28 and
                    ' Int(0.6479·60) = 38, so the text is "28°38'".
                    Tx1 = Int(Math.Abs(Gisem * (180 / JP_Pi)))
                    Appoint1 = Int(((Math.Abs(Gisem * (180 / JP_Pi))) - Val(Tx1)) * 60)
                    Tx2 = Format(Appoint1, "00")
                    HBabylo(Ixx, 0).Apos1 = Tx1 + "°" + Tx2 + "'"
                End If
                ' Grads use 200/π; for Gisem = 0.5 rad, this gives "31.83".
                If flagOptDegSex = False Then HBabylo(Ixx, 0).Apos1 = Format(Gisem * (200 / JP_Pi), "#0.00")
                'Rem Quatre Quadrants - Deuxieme point
                Aa1 = HBabylo(Ixx, 1).x2
                ' The second point runs through the same steps and fills the fields ending in 2.
                Bb1 = HBabylo(Ixx, 1).y2
                MadamZo(Aa1, Bb1)
                PtoCy = Math.Sqrt(Math.Abs(Math.Pow(Aa1, 2)) + Math.Abs(Math.Pow(Bb1, 2)))
                HBabylo(Ixx, 1).PtoC2 = Format(PtoCy, "#0.0000")
                If Gisem >= 0 And Gisem <= Rec45 Then Report = XT * Math.Tan(Gisem) : HBabylo(Ixx, 1).HouV2 = "H"
                If Gisem > Rec45 And Gisem <= Rec90 Then Report = XT * Math.Tan(Rec90 - Gisem) : HBabylo(Ixx, 1).HouV2 = "V"
                If Gisem > Rec90 And Gisem <= Rec135 Then Report = -(XT * Math.Tan(Gisem - Rec90)) : HBabylo(Ixx, 1).HouV2 = "V"
                If Gisem > Rec135 And Gisem <= JP_Pi Then Report = XT * Math.Tan(JP_Pi - Gisem) : HBabylo(Ixx, 1).HouV2 = "H"
                If Gisem > JP_Pi And Gisem <= Rec225 Then Report = -(XT * Math.Tan(Gisem - JP_Pi)) : HBabylo(Ixx, 1).HouV2 = "H"
                If Gisem > Rec225 And Gisem <= jp_270 Then Report = -(XT * Math.Tan(jp_270 - Gisem)) : HBabylo(Ixx, 1).HouV2 = "V"
                If Gisem > jp_270 And Gisem <= Rec315 Then Report = XT * Math.Tan(Gisem - jp_270) : HBabylo(Ixx, 1).HouV2 = "V"
                If Gisem > Rec315 And Gisem <= jp_360 Then Report = -(XT * Math.Tan(jp_360 - Gisem)) : HBabylo(Ixx, 1).HouV2 = "H"
                HBabylo(Ixx, 1).Report2 = Format(Report, "#0.0000")
                If flagOptDegSex = True Then
                    Tx1 = Int(Math.Abs(Gisem * (180 / JP_Pi)))
                    Appoint1 = Int(((Math.Abs(Gisem * (180 / JP_Pi))) - Val(Tx1)) * 60)
                    Tx2 = Format(Appoint1, "00")
                    HBabylo(Ixx, 1).Apos2 = Tx1 + "°" + Tx2 + "'"
                End If
                If flagOptDegSex = False Then HBabylo(Ixx, 1).Apos2 = Format(Gisem * (200 / JP_Pi), "#0.00")

            Next Ixx

        End If
        'Rem TT Calcul Avec Verif Point d'Intersection Deja Place sur tous les heures
        If FlagCalculTableOk = True Then

            ' Entries from 0 to upTabBabylo inclusive; an empty list needs upTabBabylo below 0 for
            ' the loop to be skipped.
            For Ixx = 0 To upTabBabylo

                Aa1 = TabBabylo(Ixx).x1
                Bb1 = TabBabylo(Ixx).y1
                MadamZo(Aa1, Bb1)
                PtoCx = Math.Sqrt(Math.Abs(Math.Pow(Aa1, 2)) + Math.Abs(Math.Pow(Bb1, 2)))
                TabBabylo(Ixx).PtoC1 = Format(PtoCx, "#0.0000")
                If Gisem >= 0 And Gisem <= Rec45 Then Report = XT * Math.Tan(Gisem) : TabBabylo(Ixx).HouV1 = "H"
                If Gisem > Rec45 And Gisem <= Rec90 Then Report = XT * Math.Tan(Rec90 - Gisem) : TabBabylo(Ixx).HouV1 = "V"
                If Gisem > Rec90 And Gisem <= Rec135 Then Report = -(XT * Math.Tan(Gisem - Rec90)) : TabBabylo(Ixx).HouV1 = "V"
                If Gisem > Rec135 And Gisem <= JP_Pi Then Report = XT * Math.Tan(JP_Pi - Gisem) : TabBabylo(Ixx).HouV1 = "H"
                If Gisem > JP_Pi And Gisem <= Rec225 Then Report = -(XT * Math.Tan(Gisem - JP_Pi)) : TabBabylo(Ixx).HouV1 = "H"
                If Gisem > Rec225 And Gisem <= jp_270 Then Report = -(XT * Math.Tan(jp_270 - Gisem)) : TabBabylo(Ixx).HouV1 = "V"
                If Gisem > jp_270 And Gisem <= Rec315 Then Report = XT * Math.Tan(Gisem - jp_270) : TabBabylo(Ixx).HouV1 = "V"
                If Gisem > Rec315 And Gisem <= jp_360 Then Report = -(XT * Math.Tan(jp_360 - Gisem)) : TabBabylo(Ixx).HouV1 = "H"
                TabBabylo(Ixx).Report1 = Format(Report, "#0.0000")
                If flagOptDegSex = True Then
                    Tx1 = Int(Math.Abs(Gisem * (180 / JP_Pi)))
                    Appoint1 = Int(((Math.Abs(Gisem * (180 / JP_Pi))) - Val(Tx1)) * 60)
                    Tx2 = Format(Appoint1, "00")
                    TabBabylo(Ixx).Apos1 = Tx1 + "°" + Tx2 + "'"
                End If
                If flagOptDegSex = False Then TabBabylo(Ixx).Apos1 = Format(Gisem * (200 / JP_Pi), "#0.00")
                ' A first point at the origin clears the entry's hour.
                If PtoCx = 0 Then TabBabylo(Ixx).heure = Nothing
                'Rem Quatre Quadrants - Deuxieme point
                Aa1 = TabBabylo(Ixx).x2
                Bb1 = TabBabylo(Ixx).y2
                MadamZo(Aa1, Bb1)
                PtoCy = Math.Sqrt(Math.Abs(Math.Pow(Aa1, 2)) + Math.Abs(Math.Pow(Bb1, 2)))
                TabBabylo(Ixx).PtoC2 = Format(PtoCy, "#0.0000")
                If Gisem >= 0 And Gisem <= Rec45 Then Report = XT * Math.Tan(Gisem) : TabBabylo(Ixx).HouV2 = "H"
                If Gisem > Rec45 And Gisem <= Rec90 Then Report = XT * Math.Tan(Rec90 - Gisem) : TabBabylo(Ixx).HouV2 = "V"
                If Gisem > Rec90 And Gisem <= Rec135 Then Report = -(XT * Math.Tan(Gisem - Rec90)) : TabBabylo(Ixx).HouV2 = "V"
                If Gisem > Rec135 And Gisem <= JP_Pi Then Report = XT * Math.Tan(JP_Pi - Gisem) : TabBabylo(Ixx).HouV2 = "H"
                If Gisem > JP_Pi And Gisem <= Rec225 Then Report = -(XT * Math.Tan(Gisem - JP_Pi)) : TabBabylo(Ixx).HouV2 = "H"
                If Gisem > Rec225 And Gisem <= jp_270 Then Report = -(XT * Math.Tan(jp_270 - Gisem)) : TabBabylo(Ixx).HouV2 = "V"
                If Gisem > jp_270 And Gisem <= Rec315 Then Report = XT * Math.Tan(Gisem - jp_270) : TabBabylo(Ixx).HouV2 = "V"
                If Gisem > Rec315 And Gisem <= jp_360 Then Report = -(XT * Math.Tan(jp_360 - Gisem)) : TabBabylo(Ixx).HouV2 = "H"
                TabBabylo(Ixx).Report2 = Format(Report, "#0.0000")
                If flagOptDegSex = True Then
                    Tx1 = Int(Math.Abs(Gisem * (180 / JP_Pi)))
                    Appoint1 = Int(((Math.Abs(Gisem * (180 / JP_Pi))) - Val(Tx1)) * 60)
                    Tx2 = Format(Appoint1, "00")
                    TabBabylo(Ixx).Apos2 = Tx1 + "°" + Tx2 + "'"
                End If
                If flagOptDegSex = False Then TabBabylo(Ixx).Apos2 = Format(Gisem * (200 / JP_Pi), "#0.00")
                ' A second point at the origin also clears it, so either point at the origin
                ' leaves heure as Nothing.
                If PtoCy = 0 Then TabBabylo(Ixx).heure = Nothing

            Next Ixx

        End If

    End Sub
    ''' <summary>
    ''' Same readings as CooPolairesBabyloniques, computed for the HItaliq and TabItali tables.
    ''' </summary>
    Private Sub CooPolairesItaliques()
        'Rem Quatre Quadrants - Premier Quadrant
        Dim Ixx As Integer
        Dim XT, Aa1, Bb1, PtoCx, PtoCy, Appoint1 As Double
        Dim Rec45 As Double = JP_Pi / 4
        Dim Rec135 As Double = 2.3561944901923426
        Dim Rec225 As Double = 3.9269908169872374
        Dim Rec315 As Double = 5.497787143782133
        Const Rec90 As Double = JP_Pi / 2

        XT = Val(txtReport.Text) 'Rayon du cadran

        If FlagCalculTableOk = False Then
            ' Rows are visited from 24 down to 0; every row is written from its own points with
            ' the same formulas.
            For Ixx = 24 To 0 Step -1
                Aa1 = HItaliq(Ixx, 0).x1
                Bb1 = HItaliq(Ixx, 0).y1
                MadamZo(Aa1, Bb1)
                PtoCx = Math.Sqrt(Math.Abs(Math.Pow(Aa1, 2)) + Math.Abs(Math.Pow(Bb1, 2)))
                ' Distance text for the first point, with four decimals.
                HItaliq(Ixx, 0).PtoC1 = Format(PtoCx, "#0.0000")
                If Gisem >= 0 And Gisem <= Rec45 Then Report = XT * Math.Tan(Gisem) : HItaliq(Ixx, 0).HouV1 = "H"
                If Gisem > Rec45 And Gisem <= Rec90 Then Report = XT * Math.Tan(Rec90 - Gisem) : HItaliq(Ixx, 0).HouV1 = "V"
                If Gisem > Rec90 And Gisem <= Rec135 Then Report = -(XT * Math.Tan(Gisem - Rec90)) : HItaliq(Ixx, 0).HouV1 = "V"
                If Gisem > Rec135 And Gisem <= JP_Pi Then Report = XT * Math.Tan(JP_Pi - Gisem) : HItaliq(Ixx, 0).HouV1 = "H"
                If Gisem > JP_Pi And Gisem <= Rec225 Then Report = -(XT * Math.Tan(Gisem - JP_Pi)) : HItaliq(Ixx, 0).HouV1 = "H"
                If Gisem > Rec225 And Gisem <= jp_270 Then Report = -(XT * Math.Tan(jp_270 - Gisem)) : HItaliq(Ixx, 0).HouV1 = "V"
                If Gisem > jp_270 And Gisem <= Rec315 Then Report = XT * Math.Tan(Gisem - jp_270) : HItaliq(Ixx, 0).HouV1 = "V"
                If Gisem > Rec315 And Gisem <= jp_360 Then Report = -(XT * Math.Tan(jp_360 - Gisem)) : HItaliq(Ixx, 0).HouV1 = "H"
                HItaliq(Ixx, 0).Report1 = Format(Report, "#0.0000")
                If flagOptDegSex = True Then
                    Tx1 = Int(Math.Abs(Gisem * (180 / JP_Pi)))
                    Appoint1 = Int(((Math.Abs(Gisem * (180 / JP_Pi))) - Val(Tx1)) * 60)
                    Tx2 = Format(Appoint1, "00")
                    HItaliq(Ixx, 0).Apos1 = Tx1 + "°" + Tx2 + "'"
                End If
                If flagOptDegSex = False Then HItaliq(Ixx, 0).Apos1 = Format(Gisem * (200 / JP_Pi), "#0.00")
                'Rem Quatre Quadrants - Deuxieme point
                Aa1 = HItaliq(Ixx, 1).x2
                Bb1 = HItaliq(Ixx, 1).y2
                ' The second point, in column 1, needs its own MadamZo call so that Gisem reflects
                ' x2/y2 and not x1/y1.
                MadamZo(Aa1, Bb1)
                PtoCy = Math.Sqrt(Math.Abs(Math.Pow(Aa1, 2)) + Math.Abs(Math.Pow(Bb1, 2)))
                HItaliq(Ixx, 1).PtoC2 = Format(PtoCy, "#0.0000")
                If Gisem >= 0 And Gisem <= Rec45 Then Report = XT * Math.Tan(Gisem) : HItaliq(Ixx, 1).HouV2 = "H"
                If Gisem > Rec45 And Gisem <= Rec90 Then Report = XT * Math.Tan(Rec90 - Gisem) : HItaliq(Ixx, 1).HouV2 = "V"
                If Gisem > Rec90 And Gisem <= Rec135 Then Report = -(XT * Math.Tan(Gisem - Rec90)) : HItaliq(Ixx, 1).HouV2 = "V"
                If Gisem > Rec135 And Gisem <= JP_Pi Then Report = XT * Math.Tan(JP_Pi - Gisem) : HItaliq(Ixx, 1).HouV2 = "H"
                If Gisem > JP_Pi And Gisem <= Rec225 Then Report = -(XT * Math.Tan(Gisem - JP_Pi)) : HItaliq(Ixx, 1).HouV2 = "H"
                If Gisem > Rec225 And Gisem <= jp_270 Then Report = -(XT * Math.Tan(jp_270 - Gisem)) : HItaliq(Ixx, 1).HouV2 = "V"
                If Gisem > jp_270 And Gisem <= Rec315 Then Report = XT * Math.Tan(Gisem - jp_270) : HItaliq(Ixx, 1).HouV2 = "V"
                If Gisem > Rec315 And Gisem <= jp_360 Then Report = -(XT * Math.Tan(jp_360 - Gisem)) : HItaliq(Ixx, 1).HouV2 = "H"
                HItaliq(Ixx, 1).Report2 = Format(Report, "#0.0000")
                If flagOptDegSex = True Then
                    Tx1 = Int(Math.Abs(Gisem * (180 / JP_Pi)))
                    Appoint1 = Int(((Math.Abs(Gisem * (180 / JP_Pi))) - Val(Tx1)) * 60)
                    Tx2 = Format(Appoint1, "00")
                    HItaliq(Ixx, 1).Apos2 = Tx1 + "°" + Tx2 + "'"
                End If
                If flagOptDegSex = False Then HItaliq(Ixx, 1).Apos2 = Format(Gisem * (200 / JP_Pi), "#0.00")
            Next Ixx
        End If
        'Rem TT Calcul Avec Verif Point d'Intersection Deja Place sur tous les heures
        If FlagCalculTableOk = True Then
            ' The list is walked from upTabItali down to index 0.
            For Ixx = upTabItali To 0 Step -1
                Aa1 = TabItali(Ixx).x1
                Bb1 = TabItali(Ixx).y1
                MadamZo(Aa1, Bb1)
                PtoCx = Math.Sqrt(Math.Abs(Math.Pow(Aa1, 2)) + Math.Abs(Math.Pow(Bb1, 2)))
                TabItali(Ixx).PtoC1 = Format(PtoCx, "#0.0000")
                If Gisem >= 0 And Gisem <= Rec45 Then Report = XT * Math.Tan(Gisem) : TabItali(Ixx).HouV1 = "H"
                If Gisem > Rec45 And Gisem <= Rec90 Then Report = XT * Math.Tan(Rec90 - Gisem) : TabItali(Ixx).HouV1 = "V"
                If Gisem > Rec90 And Gisem <= Rec135 Then Report = -(XT * Math.Tan(Gisem - Rec90)) : TabItali(Ixx).HouV1 = "V"
                If Gisem > Rec135 And Gisem <= JP_Pi Then Report = XT * Math.Tan(JP_Pi - Gisem) : TabItali(Ixx).HouV1 = "H"
                If Gisem > JP_Pi And Gisem <= Rec225 Then Report = -(XT * Math.Tan(Gisem - JP_Pi)) : TabItali(Ixx).HouV1 = "H"
                If Gisem > Rec225 And Gisem <= jp_270 Then Report = -(XT * Math.Tan(jp_270 - Gisem)) : TabItali(Ixx).HouV1 = "V"
                If Gisem > jp_270 And Gisem <= Rec315 Then Report = XT * Math.Tan(Gisem - jp_270) : TabItali(Ixx).HouV1 = "V"
                If Gisem > Rec315 And Gisem <= jp_360 Then Report = -(XT * Math.Tan(jp_360 - Gisem)) : TabItali(Ixx).HouV1 = "H"
                TabItali(Ixx).Report1 = Format(Report, "#0.0000")
                If flagOptDegSex = True Then
                    Tx1 = Int(Math.Abs(Gisem * (180 / JP_Pi)))
                    Appoint1 = Int(((Math.Abs(Gisem * (180 / JP_Pi))) - Val(Tx1)) * 60)
                    Tx2 = Format(Appoint1, "00")
                    TabItali(Ixx).Apos1 = Tx1 + "°" + Tx2 + "'"
                End If
                If flagOptDegSex = False Then TabItali(Ixx).Apos1 = Format(Gisem * (200 / JP_Pi), "#0.00")
                ' Clears the hour when the first point lies at the origin.
                If PtoCx = 0 Then TabItali(Ixx).heure = Nothing
                'Rem Quatre Quadrants - Deuxieme point
                Aa1 = TabItali(Ixx).x2
                Bb1 = TabItali(Ixx).y2
                MadamZo(Aa1, Bb1)
                PtoCy = Math.Sqrt(Math.Abs(Math.Pow(Aa1, 2)) + Math.Abs(Math.Pow(Bb1, 2)))
                TabItali(Ixx).PtoC2 = Format(PtoCy, "#0.0000")
                If Gisem >= 0 And Gisem <= Rec45 Then Report = XT * Math.Tan(Gisem) : TabItali(Ixx).HouV2 = "H"
                If Gisem > Rec45 And Gisem <= Rec90 Then Report = XT * Math.Tan(Rec90 - Gisem) : TabItali(Ixx).HouV2 = "V"
                If Gisem > Rec90 And Gisem <= Rec135 Then Report = -(XT * Math.Tan(Gisem - Rec90)) : TabItali(Ixx).HouV2 = "V"
                If Gisem > Rec135 And Gisem <= JP_Pi Then Report = XT * Math.Tan(JP_Pi - Gisem) : TabItali(Ixx).HouV2 = "H"
                If Gisem > JP_Pi And Gisem <= Rec225 Then Report = -(XT * Math.Tan(Gisem - JP_Pi)) : TabItali(Ixx).HouV2 = "H"
                If Gisem > Rec225 And Gisem <= jp_270 Then Report = -(XT * Math.Tan(jp_270 - Gisem)) : TabItali(Ixx).HouV2 = "V"
                If Gisem > jp_270 And Gisem <= Rec315 Then Report = XT * Math.Tan(Gisem - jp_270) : TabItali(Ixx).HouV2 = "V"
                If Gisem > Rec315 And Gisem <= jp_360 Then Report = -(XT * Math.Tan(jp_360 - Gisem)) : TabItali(Ixx).HouV2 = "H"
                TabItali(Ixx).Report2 = Format(Report, "#0.0000")
                If flagOptDegSex = True Then
                    Tx1 = Int(Math.Abs(Gisem * (180 / JP_Pi)))
                    Appoint1 = Int(((Math.Abs(Gisem * (180 / JP_Pi))) - Val(Tx1)) * 60)
                    Tx2 = Format(Appoint1, "00")
                    TabItali(Ixx).Apos2 = Tx1 + "°" + Tx2 + "'"
                End If
                If flagOptDegSex = False Then TabItali(Ixx).Apos2 = Format(Gisem * (200 / JP_Pi), "#0.00")
                ' Clears the hour when the second point lies at the origin.
                If PtoCy = 0 Then TabItali(Ixx).heure = Nothing
            Next Ixx
        End If

    End Sub
    ''' <summary>
    ''' Stores in Gisem the bearing of (dx, dy), measured from the +y axis toward +x, from 0 to 2π.
    ''' The four quadrant blocks all run, and they overlap on the axes, so the last block that
    ''' applies wins. For example, (0, 5) passes the first block with 0, then the fourth with 2π,
    ''' and ends at 2π.
    ''' </summary>
    Private Sub MadamZo(ByVal dx As Double, ByVal dy As Double)
        If dx >= 0 And dy >= 0 Then
            ' Dividing by the larger coordinate keeps the atan argument between −1 and 1. For
            ' example, (1, 1.7321) gives atan(0.5774) = 30°.
            If dy >= dx Then Gisem = Math.Atan(dx / dy)
            If dy < dx Then Gisem = JP_Pi / 2 - Math.Atan(dy / dx)
        End If
        If dx >= 0 And dy <= 0 Then
            ' Lower right quadrant: (1, −1) gives π/2 − atan(−1) = 3π/4, which is 135°.
            If Math.Abs(dy) <= dx Then Gisem = JP_Pi / 2 - Math.Atan(dy / dx)
            If Math.Abs(dy) > dx Then Gisem = JP_Pi + Math.Atan(dx / dy)
        End If
        If dx <= 0 And dy <= 0 Then
            ' Lower left quadrant: (−1, −2) gives π + atan(0.5), which is 3.6052 rad or 206.57°.
            If dy <= dx Then Gisem = JP_Pi + Math.Atan(dx / dy)
            If dy > dx Then Gisem = 3 * JP_Pi / 2 - Math.Atan(dy / dx)
        End If
        If dx <= 0 And dy >= 0 Then
            ' Upper left quadrant: (−2, 1) gives 3π/2 − atan(−0.5), which is 5.1760 rad or
            ' 296.57°.
            If dy <= -dx Then Gisem = 3 * JP_Pi / 2 - Math.Atan(dy / dx)
            ' (−1, 2) gives 2π + atan(−0.5), which is 5.8196 rad or 333.43°.
            If dy > -dx Then Gisem = 2 * JP_Pi + Math.Atan(dx / dy)
        End If
    End Sub
#End Region

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            ' Components are released only when disposing is True, meaning Dispose was called from
            ' code and not from the finalizer.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
