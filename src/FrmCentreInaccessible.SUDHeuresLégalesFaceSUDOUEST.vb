Imports System.Math

Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

  '################################################################################
  '################### G é n é r a t e u r   P l a n s   H o r a i r e s #########
  '################################################################################

  '
  ' ----------------------------------------------------------------------------------- 1 -----
  ' Variables ajoutées pour calculs avec style réel (Septembre 2020)
  '------------------------------------------------------------------------------------------

  '########################################################################################################
  '################################################################SUD# HEURES LÉGALES FaceSUDOUEST #########
  Private Sub SUDHeuresLégalesFaceSUDOUEST()
    Dim i As Int32

    Dim AngleHorairedemandé, HLmp, Tsst, Sh, Sv, Sstyle, Pstyle, PSt, XI, YI, S, CorrAngleHoraire As Double
    Dim Tx2Heure = "", Tx1Heure = "", Tx1Minute = "" ' Tx...Heure</Minute> : variables Heures et Minutes du tableau HL </EquationTempsSPB>
    MiseAjourDuTableauHeuresLégales()

    lblAvertissement.Visible = True
    lblAvertissement.Text = " o_ Le soleil est sous l'horizon.         " & _
                                    "|o|_La droite sort du cadre.         " & _
                                    ">|+|<_Le point calculé est en dehors de la table."
    upHleg = upEqTpHL ' Correction Mars 2017
    ' ReDim clears the previous HLeg contents. Rows are used from 1 to upEqTpHL, so index 0 stays
    ' unused.
    ReDim HLeg(upHleg)
    ' Converts HeureDemandée from radians to degrees in place, so it must hold radians on entry.
    HeureDemandée *= JP_RDD ' pour faire une translation (positive ou négative)
    Dim Décalage = LgCor * JP_RDD, CorrAzimut As Double ' Correction de longitude (en degrés)(- vers l'est ; + vers l'ouest)
    Dim Valeurnégative As Boolean
    Dim CorrEqTemps, AngleHoraireCorrigé, TanAtad, Atad As Double
    Dim CorrAngleAzimutal, AngleHoraire, Beta, Sinb, Cosb, AngleSousStylaire, Hauteurdusoleil, DenomParam, Xsst, Ysst, Gamma As Double
    Dim Dénominateur, Deltat, Deltah, XP, YP, SminStyle, SmaxStyle, SVmin, SVmax, Del, XPc, YPc, XPi, YPi, XAc, YAc, XBc, YBc As Double
    Dim Delt, DenomP, PintStyl, Xt, Yt, Dx, Dy, SPi, Sint, Dif As Double

    For i = 1 To upEqTpHL

      ' Any other length leaves Tx1Heure and Tx1Minute as parsed for the previous row.
      If Len(EqTpHL(i).EqCorrection) = 6 Then ' Correction Juin 2016 - Réactiver si Corrections du tempshor.txt au format HMMSS
        Tx1Heure = Mid(EqTpHL(i).EqCorrection, 1, 2) : Tx1Minute = Mid(EqTpHL(i).EqCorrection, 4, 2)
      End If
      If Len(EqTpHL(i).EqCorrection) = 7 Then ' Correction Juin 2016 - Réactiver si Corrections du tempshor.txt au format HHMMSS
        Tx1Heure = Mid(EqTpHL(i).EqCorrection, 1, 3) : Tx1Minute = Mid(EqTpHL(i).EqCorrection, 5, 2)
      End If
      Tx2 = Tx1Heure : Tx3 = Tx1Minute

      If Val(Tx2) >= 0 Then : Valeurnégative = False : HLeg(i).mp = 1 : End If
      If Val(Tx2) < 0 Then : Valeurnégative = True : HLeg(i).mp = 2 : End If
      ' Val("-0") is 0, so a negative correction under one minute keeps its sign only through this
      ' text test.
      If Tx2 = "-0" Then : Valeurnégative = True : HLeg(i).mp = 2 : End If

      ' The first field counts time minutes (0.25° each) and the second time seconds. For example,
      ' "-07" and "30" give -(1.75 + 0.125) = -1.875°; the sign covers both parts.
      CorrAngleHoraire = ((Math.Abs(Val(Tx2) / 60 * 15) + (Math.Abs(Val(Tx3) / 60 * 15 / 60)))) : If Valeurnégative = True Then CorrAngleHoraire = -CorrAngleHoraire : Valeurnégative = False
      ' Beyond 10 * JP_DDR (10°) the longitude offset Décalage is not applied and AngleHoraireCorrigé
      ' is not assigned here.
      If Math.Abs(Longitude) <= 10 * JP_DDR Then AngleHoraireCorrigé = CorrAngleHoraire + Décalage : AngleHoraire = HeureDemandée - AngleHoraireCorrigé
      If Math.Abs(Longitude) > 10 * JP_DDR Then AngleHoraire = HeureDemandée - CorrAngleHoraire
      ' Splits degrees at 15° per hour, 4 minutes per degree and 4 seconds per arc-minute. For
      ' example, 37.5° gives 2h 30m 0s.
      Tx1 = Int(AngleHoraire / 15) : Tx2 = Int((AngleHoraire - Val(Tx1) * 15) * 4) : Tx3 = ((AngleHoraire - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 1.0E-08 : Tx4 = Int(Tx3) 'La valeur "0.00000001" qui est ajouté à Tx3 est empirique, mais résoud les problèmes de division en ajoutant un peu de poids à Tx3 afin de ramener son approximation de division à un chiffre correct 
      EqTpHL(i).EqHeure = Tx1 + "h " + Tx2 + "m " + Tx4 + "s"

      ' Only minutes and seconds are written back, never Tx1. A value of exactly 0 leaves the
      ' table text unchanged.
      If AngleHoraireCorrigé > 0 Then : Dif = AngleHoraireCorrigé
        Tx1 = Int(Dif / 15) : Tx2 = Int((Dif - Val(Tx1) * 15) * 4) : Tx3 = ((Dif - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 1.0E-08 : Tx4 = Int(Tx3) 'La valeur "0.00000001" qui est ajouté à Tx3 est empirique, mais résoud les problèmes de division en ajoutant un peu de poids à Tx3 afin de ramener son approximation de division à un chiffre correct 
        Tx2 = Format(Val(Tx2), "#00") : Tx4 = Format(Val(Tx4), "#00") : EqTpHL(i).EqCorrection = "+ " + Tx2 + "m " + Tx4 + "s"
      End If
      If AngleHoraireCorrigé < 0 Then : Dif = -AngleHoraireCorrigé
        Tx1 = Int(Dif / 15) : Tx2 = Int((Dif - Val(Tx1) * 15) * 4) : Tx3 = ((Dif - Val(Tx1) * 15) * 60 - Val(Tx2) * 15) * 4 + 1.0E-08 : Tx4 = Int(Tx3) 'La valeur "0.00000001" qui est ajouté à Tx3 est empirique, mais résoud les problèmes de division en ajoutant un peu de poids à Tx3 afin de ramener son approximation de division à un chiffre correct 
        Tx2 = Format(Val(Tx2), "#00") : Tx4 = Format(Val(Tx4), "#00") : EqTpHL(i).EqCorrection = "- " + Tx2 + "m " + Tx4 + "s"
      End If

      If Len(EqTpHL(i).EqDeclinaison) = 6 Then ' Correction Juin 2016 - Réactiver si Corrections du tempshor.txt au format HMMSS
        Tx2Heure = Mid(EqTpHL(i).EqDeclinaison, 1, 2) : Tx1Heure = Mid(EqTpHL(i).EqDeclinaison, 4, 2)
      End If
      If Len(EqTpHL(i).EqDeclinaison) = 7 Then ' Correction Juin 2016 - Réactiver si Corrections du tempshor.txt au format HHMMSS
        Tx2Heure = Mid(EqTpHL(i).EqDeclinaison, 1, 3) : Tx1Heure = Mid(EqTpHL(i).EqDeclinaison, 5, 2)
      End If
      Tx1 = Tx2Heure : Tx2 = Tx1Heure
      If Val(Tx1) < 0 Then CorrAzimut = Val(Tx1) - (Val(Tx2) / 60)
      If Val(Tx1) >= 0 Then CorrAzimut = Val(Tx1) + (Val(Tx2) / 60)
      ' As with the time field, "-0" degrees needs its own branch to keep the minutes negative.
      If Tx1 = "-0" Then CorrAzimut = -((Val(Tx1)) + (Val(Tx2) / 60))
      CorrAzimut *= cMaE

      CotAnHo = 1 / Math.Tan(AngleHoraire * JP_DDR)
      TanAtab = CosLat / (CosDec * CotAnHo + SinDec * SinLat)
      Atab = -Math.Atan(TanAtab)
      ' Nudges Atab at exactly 180° so the quadrant tests below do not see a boundary value.
      If AngleHoraire = 180 Then Atab = Atab + 5.0E-06 : Origine = JP_Pi
      ' Atan only spans ±90°; Origine adds 0° or 180° to place Azimuth in the correct half-turn.
      If AngleHoraire <= 180 And Atab > 0.0 Then Origine = JP_Pi
      If AngleHoraire <= 180 And Atab <= 0.0 Then Origine = 2 * JP_Pi
      If AngleHoraire > 180 And Atab < 0.0 Then Origine = JP_Pi
      If AngleHoraire > 180 And Atab >= 0.0 Then Origine = 0.0
      Azimuth = Origine + Atab ' Correction Septembre 2020

      Atab = -Atab ' Azimut Père Noël
      ' Azimut du Sst
      AtSSt = Math.Atan(Math.Sin(Déclinaison) / Math.Tan(Latitude))
      ' Folds Atab so that morning and afternoon hour lines fall on opposite sides.
      If AngleHoraire = 180 Then Atab = Atab + JP_Pi
      If AngleHoraire > 180 And Atab > 0 Then Atab = -(JP_Pi - Atab) 'Correction Avril 2018
      If AngleHoraire <= 180 And Atab < 0 Then Atab = Atab + JP_Pi   'Correction Avril 2018
      HLeg(i).P = Atab

      Tsst = AtSSt - Atab
      Sh = SousStyleinac * Math.Sin(Tsst) : Sv = SousStyleinac * Math.Cos(Tsst)
      Sstyle = Math.Sqrt((Math.Abs(Sh) ^ 2) + (StyleDroitinac ^ 2))
      ' When Sv is 0, the division gives Infinity and Atan returns 90° without raising an error.
      Gamma = Math.Abs(Math.Atan(Sstyle / Sv))
      ' Gamma from Atan never exceeds 90°, so it is replaced by its supplement when the sun is 90°
      ' or more from the style position.
      If Math.Abs(PosStyleRécup - Azimuth) >= 90 * JP_DDR Then Gamma = JP_Pi - Gamma ' Correction Septembre 2020

      ' Values outside 1 to 8 call nothing and keep xPA to yPB from the previous row.
      If CentrePosition = 1 Then abCENTREposition1()
      If CentrePosition = 2 Then abCENTREposition2()
      If CentrePosition = 3 Then abCENTREposition3()
      If CentrePosition = 4 Then abCENTREposition4()
      If CentrePosition = 5 Then abCENTREposition5()
      If CentrePosition = 6 Then abCENTREPosition6() ' Correction Avril 2020
      If CentrePosition = 7 Then abCENTREposition7() ' Correction Avril 2020
      If CentrePosition = 8 Then abCENTREposition8() ' Correction Avril 2020

      ' Leaves the remaining rows unprocessed and skips SUDFiltreHeuresLégalesSUDOUEST.
      If flagCalculRefusé Then Exit Sub
      S = Math.Sqrt((Math.Abs(XcentreINAC - xPA) ^ 2) + (Math.Abs(YcentreINAC - yPA) ^ 2))
      EqTpHL(i).Ax = Format(xPA, "#0.0000") : EqTpHL(i).Ay = Format(yPA, "#0.0000")
      EqTpHL(i).Bx = Format(xPB, "#0.0000") : EqTpHL(i).By = Format(yPB, "#0.0000")
      ' Both x values at 0 mark a line outside the frame (|o| in the legend).
      If xPA = 0 And xPB = 0 Then ' Correction Juin 2019
        EqTpHL(i).Ax = "   |o|   " : EqTpHL(i).Ay = "   |o|   "
        EqTpHL(i).Bx = "   |o|   " : EqTpHL(i).By = "   |o|   "
        EqTpHL(i).XPi = 0 : EqTpHL(i).YPi = 0
      End If

      PSt = Gamma + (CorrAzimut * JP_DDR)
      Sint = Sstyle * Math.Tan(PSt) + Sv : SPi = Sint - S
      XI = XcentreINAC + (Sint * Math.Sin(-Atab)) : YI = YcentreINAC + (Sint * Math.Cos(-Atab))

      ' A 0.02 tolerance on each side of the plate width. The two tests are complementary.
      If XI <= -0.02 Or XI >= LargeurCadre + 0.02 Then : EqTpHL(i).EqIntersection = "  >|x|<  "
        EqTpHL(i).XPi = 0 : EqTpHL(i).YPi = 0 : EqTpHL(i).S = 0
      End If
      If XI > -0.02 And XI < LargeurCadre + 0.02 Then : EqTpHL(i).EqIntersection = Format(SPi, "#0.0000")
        EqTpHL(i).XPi = XI : EqTpHL(i).YPi = YI : EqTpHL(i).S = Sint
        ' Correction Mars 2017 ------------------------------------------------------
        If YI > YSdC Then EqTpHL(i).EqIntersection = "    o    " : EqTpHL(i).XPi = 0 : EqTpHL(i).YPi = 0 : EqTpHL(i).S = 0
        If YI < 0 Then EqTpHL(i).EqIntersection = "  >|x|<  " : EqTpHL(i).XPi = 0 : EqTpHL(i).YPi = 0 : EqTpHL(i).S = 0
        ' Correction Mars 2017 ------------------------------------------------------
      End If
    Next
    ' Runs only after every row is filled.
    SUDFiltreHeuresLégalesSUDOUEST()
  End Sub

End Class
