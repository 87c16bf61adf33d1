Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form


    Private Sub HeuresLimitesSud()
        ' The factor is π/200, so JP_JUIN is read as grads and turned into radians.
        DecliJuin = JP_JUIN * JP_GR
        Dim Lat As Double, Déc As Double, TanLatRad As Double, LatRad As Double
        Déc = Val(txtDécliDeg.Text) + Val(txtDécliMin.Text) / 60 + Val(txtDécliSec.Text) / 3600
        Lat = Math.Acos(Math.Sin(Math.Abs(DecliJuin)) / Math.Tan(Math.Abs(Latitude)))
        Lat = Lat * JP_RDD
        ' When the three latitude fields sum to zero, 1/360000 degree is used, so LatRad is never
        ' exactly zero.
        If Val(txtLatDeg.Text) + Val(txtLatMin.Text) + Val(txtLatSec.Text) = 0 Then
            LatRad = Val(txtLatDeg.Text) + Val(txtLatMin.Text) / 60 + 1 / 360000
        Else
            LatRad = Val(txtLatDeg.Text) + Val(txtLatMin.Text) / 60 + Val(txtLatSec.Text) / 3600
        End If
        LatRad = LatRad * JP_DDR
        TanLatRad = Math.Tan(LatRad)
        Angle = Math.Atan(Math.Tan(Déclinaison) / SinLat)
        CosAnho = TanLatRad * Math.Tan(DecliJuin)
        ' Hour angles run from 0 to 360 degrees, and sunset mirrors sunrise about 180.
        HeureLever = Math.Acos(CosAnho) * JP_RDD
        HeureCoucher = (360) - (Math.Acos(CosAnho)) * JP_RDD
        AlphaLevCouch = Math.Asin(Math.Sin(LatRad + DecliJuin) - (Math.Cos(LatRad + DecliJuin)) * TanLatRad) * JP_RDD
        ' The half-degree margin means the two-period prompt appears only when the declination
        ' clearly exceeds the limit.
        Limite2Plages = 180 - AlphaLevCouch + 0.5
        If Not flagAustral Then
            If Not flag1plage And Not flag2plages Then
                If Math.Abs(LatRad) < 1.1611481607438368 Then
                    If Déc > Limite2Plages Then
                        FlagSauteDécision = True : flag2PlagesHr = True : cmdParamTable.BackColor = Color.DarkGray
                        cmdParamTable.Enabled = False : frmYesNo2plages.Show()
                    End If
                End If
            End If
        End If
        If flagAustral Then
            flag2PlagesHr = False
            If Math.Abs(Latitude) <= 0.3785037371158371 Then
                Plage1PremHeure = HeureLever
                Plage1DerHeure = 180
                Plage2PremHeure = 90
                Plage2DerHeure = HeureCoucher
                ' The whole 15-degree hours are kept, and the remainder rounds up to the next
                ' quarter degree, which is one minute of time. For example, 97.3 gives 90 plus
                ' (Int(29.2)+1)*0.25, which is 97.5.
                LGminPlage1 = (Int((Plage1PremHeure - Int(Plage1PremHeure / 15) * 15) * 4) + 1) * 0.25 + (Int(Plage1PremHeure / 15) * 15)
                LGmaxPlage1 = (Int((Plage1DerHeure - Int(Plage1DerHeure / 15) * 15) * 4) + 1) * 0.25 + (Int(Plage1DerHeure / 15) * 15)
                LGminPlage2 = (Int((Plage1DerHeure - Int(Plage1DerHeure / 15) * 15) * 4) + 1) * 0.25 + (Int(Plage1DerHeure / 15) * 15)
                LGmaxPlage2 = (Int((Plage2DerHeure - Int(Plage2DerHeure / 15) * 15) * 4) + 1) * 0.25 + (Int(Plage2DerHeure / 15) * 15)
            Else
                Plage1PremHeure = HeureLever
                ' The limits sit symmetric about 180. For example, Lat 60 gives 120 and 240.
                Plage1DerHeure = 90 + (90 - Lat)
                Plage2PremHeure = 270 - (90 - Lat)
                Plage2DerHeure = HeureCoucher
                LGminPlage1 = (Int((Plage1PremHeure - Int(Plage1PremHeure / 15) * 15) * 4) + 1) * 0.25 + (Int(Plage1PremHeure / 15) * 15)
                LGmaxPlage1 = (Int((Plage1DerHeure - Int(Plage1DerHeure / 15) * 15) * 4) + 1) * 0.25 + (Int(Plage1DerHeure / 15) * 15)
                LGminPlage2 = (Int((Plage2PremHeure - Int(Plage2PremHeure / 15) * 15) * 4) + 1) * 0.25 + (Int(Plage2PremHeure / 15) * 15)
                LGmaxPlage2 = (Int((Plage2DerHeure - Int(Plage2DerHeure / 15) * 15) * 4) + 1) * 0.25 + (Int(Plage2DerHeure / 15) * 15)
            End If
            ' Int(x*100/125)*125 rounds down to a multiple of 1.25 degrees, which is 5 minutes of
            ' time, and keeps the result in hundredths of a degree. For example, 97.5 gives 78 and
            ' then 9750, while 96.8 gives 77 and then 9625.
            LGminPlage1 = Int(LGminPlage1 * 100 / 125) * 125 : LGmaxPlage1 = Int(LGmaxPlage1 * 100 / 125) * 125
            LGminPlage2 = Int(LGminPlage2 * 100 / 125) * 125 : LGmaxPlage2 = Int(LGmaxPlage2 * 100 / 125) * 125
            ' The table and the animation receive the same limits, so they always agree.
            LgMinTrans1 = LGminPlage1 : LgMaxTrans1 = LGmaxPlage1
            LgMinTrans2 = LGminPlage2 : LgMaxTrans2 = LGmaxPlage2
            AniHmin1 = LGminPlage1 : AniHMax1 = LGmaxPlage1
            AniHmin2 = LGminPlage2 : AniHMax2 = LGmaxPlage2

        Else
            Dim CosLatrad2Plages As Double, TanLatrad2Plages As Double
            Dim pph2 As Double, pdh2 As Double
            ' The two-period limits are computed only when both flags are set.
            If flag2plages And flag2PlagesHr Then
                flagAustral = False
                TanLatrad2Plages = Math.Tan(Déclinaison) / SinLat
                Angle = Math.Atan(TanLatrad2Plages)
                CosLatrad2Plages = Math.Cos(Angle) * Math.Tan(DecliJuin) * (1 / Math.Tan(Latitude))
                ' Clamping keeps Math.Acos from returning NaN when the product drifts outside -1
                ' to 1.
                If CosLatrad2Plages > 1 Then CosLatrad2Plages = 1
                If CosLatrad2Plages < -1 Then CosLatrad2Plages = -1
                pph2 = Angle - Math.Acos(CosLatrad2Plages)
                pdh2 = Angle + Math.Acos(CosLatrad2Plages)
                Plage1PremHeure = HeureLever : Plage1DerHeure = pdh2 * JP_RDD
                ' 180+(180+x) equals 360+x, which brings a negative pph2 into range. For example,
                ' -30 degrees becomes 330.
                Plage2PremHeure = (180 + (180 + pph2 * JP_RDD)) : Plage2DerHeure = HeureCoucher
                LGminPlage1 = (Int((Plage1PremHeure - Int(Plage1PremHeure / 15) * 15) * 4) + 1) * 0.25 + (Int(Plage1PremHeure / 15) * 15)
                LGmaxPlage1 = (Int((Plage1DerHeure - Int(Plage1DerHeure / 15) * 15) * 4) + 1) * 0.25 + (Int(Plage1DerHeure / 15) * 15)
                LGminPlage2 = (Int((Plage2PremHeure - Int(Plage2PremHeure / 15) * 15) * 4) + 1) * 0.25 + (Int(Plage2PremHeure / 15) * 15)
                LGmaxPlage2 = (Int((Plage2DerHeure - Int(Plage2DerHeure / 15) * 15) * 4) + 1) * 0.25 + (Int(Plage2DerHeure / 15) * 15)
                LGminPlage1 = Int(LGminPlage1 * 100 / 125) * 125 : LGmaxPlage1 = Int(LGmaxPlage1 * 100 / 125) * 125
                LGminPlage2 = Int(LGminPlage2 * 100 / 125) * 125 : LGmaxPlage2 = Int(LGmaxPlage2 * 100 / 125) * 125
                LgMinTrans1 = LGminPlage1 : LgMaxTrans1 = LGmaxPlage1
                LgMinTrans2 = LGminPlage2 : LgMaxTrans2 = LGmaxPlage2
                AniHmin1 = LGminPlage1 : AniHMax1 = LGmaxPlage1
                AniHmin2 = LGminPlage2 : AniHMax2 = LGmaxPlage2

            Else
                If Not flag2plages And Not flagAustral Then
                    TanLatrad2Plages = Math.Tan(Déclinaison) / SinLat
                    Angle = Math.Atan(TanLatrad2Plages)
                    CosLatrad2Plages = Math.Cos(Angle) * Math.Tan(DecliJuin) * (1 / Math.Tan(Latitude))
                    If CosLatrad2Plages > 1 Then CosLatrad2Plages = 1
                    If CosLatrad2Plages < -1 Then CosLatrad2Plages = -1
                    pph2 = Angle - Math.Acos(CosLatrad2Plages)
                    pdh2 = Angle + Math.Acos(CosLatrad2Plages)
                    If Déclinaison >= 0 Then DerniereHeure = HeureCoucher
                    ' In a single-line If, everything after Then depends on the condition, so this
                    ' line acts only when both Déclinaison is at least zero and flagSoir is set.
                    If Déclinaison >= 0 Then If flagSoir Then PremiereHeure = (180 + (180 + pph2 * JP_RDD))
                    If Déclinaison < 0 Then PremiereHeure = HeureLever
                    If Déclinaison < 0 Then If flagMatin Then DerniereHeure = pdh2 * JP_RDD
                End If
                If flagSud And Not flagMatinSoir Then
                    TanLatrad2Plages = Math.Tan(Déclinaison) / SinLat
                    Angle = Math.Atan(TanLatrad2Plages)
                    CosLatrad2Plages = Math.Cos(Angle) * Math.Tan(DecliJuin) * (1 / Math.Tan(Latitude))
                    If CosLatrad2Plages > 1 Then CosLatrad2Plages = 1
                    If CosLatrad2Plages < -1 Then CosLatrad2Plages = -1
                    pph2 = Angle - Math.Acos(CosLatrad2Plages)
                    pdh2 = Angle + Math.Acos(CosLatrad2Plages)
                    ' Both statements after the colon depend on the condition.
                    If Déclinaison >= 0 Then DerniereHeure = HeureCoucher : PremiereHeure = (Angle + Math.Acos(CosLatrad2Plages)) * JP_RDD
                    If Déclinaison < 0 Then PremiereHeure = HeureLever : DerniereHeure = (360 + ((Angle - Math.Acos(CosLatrad2Plages)) * JP_RDD))
                End If
                If flagMéridional Then
                    TanLatrad2Plages = Math.Tan(Déclinaison) / SinLat
                    Angle = Math.Atan(TanLatrad2Plages)
                    CosLatrad2Plages = Math.Cos(Angle) * Math.Tan(DecliJuin) * (1 / Math.Tan(Latitude))
                    If CosLatrad2Plages > 1 Then CosLatrad2Plages = 1
                    If CosLatrad2Plages < -1 Then CosLatrad2Plages = -1
                    pph2 = Angle - Math.Acos(CosLatrad2Plages)
                    pdh2 = Angle + Math.Acos(CosLatrad2Plages)
                    PremiereHeure = HeureLever : DerniereHeure = HeureCoucher
                End If
                ' Unlike the two-period branches, there is no +1 here, so the value rounds down to
                ' a quarter degree. For example, 97.3 gives 97.25.
                LGmin = (Int((PremiereHeure - Int(PremiereHeure / 15) * 15) * 4)) * 0.25 + (Int(PremiereHeure / 15) * 15)
                LGmax = (Int((DerniereHeure - Int(DerniereHeure / 15) * 15) * 4)) * 0.25 + (Int(DerniereHeure / 15) * 15)
                ' The radian copies are taken before the rounding below, which changes LGmin and
                ' LGmax into hundredths of a degree.
                LGminRad = LGmin * JP_DDR : LGmaxRad = LGmax * JP_DDR

                LGmin = Int(LGmin * 100 / 125) * 125 : LGmax = Int(LGmax * 100 / 125) * 125
                LgMinTrans = LGmin : LgMaxTrans = LGmax
                AniHmin = LGmin : AniHMax = LGmax
            End If

        End If

    End Sub

End Class
