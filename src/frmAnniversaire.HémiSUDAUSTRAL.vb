' Fills the table Ani with one row per 1.25° step of hour angle, across two hour ranges. Each row
' holds an hour label, the hour-line angle, its tangent and report, its bearing, an H/V tag and
' where the point for declination DécliAni falls on that line. Both ranges use the same steps:
' round the hour angle to a quarter degree, optionally shift the label by the Greenwich
' correction, derive the hour-line angle from shared latitude and declination values, then place
' the declination point or mark it out of range. A row of asterisks separates the ranges, and
' FiltrerLaCourbe2Plages runs once Ani is complete. Module1.upAni tracks Ani's upper bound and is
' raised before each ReDim.
Partial Public Class frmAnniversaire
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and writes its results into Ani and Module1.upAni. Tx1 to Tx3, Origine
    ''' and Report are not declared here, so a value can carry over from one row to the next.
    ''' </summary>
    Private Sub HémiSUDAUSTRAL()
        '====================================================================================
        ' a été rajouté Double pour les declarations de variables
        ' et remplacé les Sin et Cos par Sin(degré * PI / 180) et Cos(degré * PI / 180)
        ' etc.   pour effectuer les calculs en RADIANS 
        ' et le passage  *  PI / 180   : Degrés->Radians    et  *  180 / PI   : Radians->Degrés
        ' à la place des DirectivePointer émis  par VB6, directives  de compilations conditionnelles
        ' -----------------------------------------------------------------------------------
        Dim x As Long : Dim k As Integer : Dim a As Double : Dim b As Double : Dim c As Double
        Dim d As Double : Dim e As Double : Dim f As Double : Dim g As Double : Dim h As Double
        Dim i As Double : Dim j As Double : Dim k1 As Double : Dim l As Double : Dim m As Double
        Dim t As Long : Dim tf As Long : Dim t2 As Long : Dim tf2 As Long
        Dim ih As Double : Dim im As Double : Dim jh As Double : Dim jm As Double
        Dim a1 As Double : Dim b1 As Double : Dim a2 As Double : Dim b2 As Double : Dim aa As Double
        Dim ah As Double
        ' 
        Dim CoSDecAni As Double = -Math.Tan(Module1.RécupLat)
        ' aa is the angle, in degrees, whose cosine is −tan(RécupLat)·tan(DécliAni·JP_DDR);
        ' Math.Acos returns NaN when that product falls outside −1..1.
        aa = Math.Acos(CoSDecAni * Math.Tan(DécliAni * JP_DDR))
        aa *= JP_RDD
        '=======================================================================================
        'MODIF POUR OUVRIR UN FICHIER OU PARAMETRER LES DONNEES DE CALCUL
        ih = Module1.AniHmin1 'largeur d'ouverture du cadran
        jh = Module1.AniHMax1  'largeur d'ouverture du cadran
        im = Module1.AniHmin2
        jm = Module1.AniHMax2
        ' First sizing from the raw width in 125-hundredth steps; it is replaced below once the
        ' start has moved one step.
        Module1.upAni = (jh - ih) / 125
        ReDim Ani(Module1.upAni)
        '=======================================================================================

        'fin des modif pour ouvrir un fichier ou parmétrer les données de calcul

        'GÉNÉRAL

        t = CLng(ih) + 125
        ' t starts one step (125) past the raw minimum, so no row is computed at ih itself. The
        ' loop reaches tf only when tf − t is a multiple of 125.
        tf = CLng(jh)
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        If Module1.flagGreenwich = False Then
            ih = t
            jh = tf
        End If
        '=============== proverbial cosmetique pour conserver une largeure d'ouverture constante
        If Module1.flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                ' Int(lgCorrection*100/125)*125 rounds the correction down to whole steps:
                ' lgCorrection = 3.1 gives Int(2.48) = 2, a shift of 250. Est subtracts the shift
                ' and Ouest adds it.
                ih = t - Int(Module1.lgCorrection * 100 / 125) * 125
                jh = tf - Int(Module1.lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                ih = t + Int(Module1.lgCorrection * 100 / 125) * 125
                jh = tf + Int(Module1.lgCorrection * 100 / 125) * 125
            End If
            'MODIF
        End If

        ' Both ends move by the same amount, so jh − ih equals tf − t here. The +2 leaves room
        ' beyond the (tf − t)/125 + 1 rows the loop writes.
        Module1.upAni = (jh - ih) / 125 + 2
        ReDim Ani(Module1.upAni)

        ' The loop runs over the unshifted t..tf; the Greenwich shift reaches each row only
        ' through e.
        ih = t '---------------------
        jh = tf '--------------------
        'MODIF----------------------
        k = 0  '------------------
        '----------------------------------
        For x = ih To jh Step 125

            'VARIABLES D ENVIRONNEMENT

            a = x / 100
            'L'Arrondi se fait de manière abrupte avec VB au lieu de 7 il prend 6
            b = Int((a - Int(a / 15) * 15) * 4) * 0.25 + Int(a / 15) * 15
            '=========================================================================================
            Ani(k).H = b / 15
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    ' Like b, e is cut down to a whole quarter degree: x = 1862 less a 250 shift
                    ' gives 16.12, then 15 + Int(1.12*4)*0.25 = 16.
                    e = (x - Int(Module1.lgCorrection * 100 / 125) * 125) / 100
                    e = Int((e - Int(e / 15) * 15) * 4) * 0.25 + Int(e / 15) * 15
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    e = (x + Int(Module1.lgCorrection * 100 / 125) * 125) / 100
                    e = Int((e - Int(e / 15) * 15) * 4) * 0.25 + Int(e / 15) * 15
                End If
                Tx1 = Int(e / 15)
                Tx2 = Int((e - Val(Tx1) * 15) * 4)

                'MODIF
                If Int((e - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(k).Heure = Tx1 & "h"
                    Ani(k).flagHeure = True
                Else
                    Ani(k).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(k).flagHeure = False
                End If
                ' In Greenwich mode H comes from the shifted e, replacing b / 15, while the angle
                ' math below still starts from b.
                Ani(k).H = e / 15
            End If
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If flagGreenwich = False Then
                ' Hours are the whole 15° units in b, and minutes are four per remaining degree.
                ' For b = 18.5, Tx1 = 1 and Tx2 = Int(3.5*4) = 14, giving "1h14m" with flagHeure
                ' False; an exact hour gives "1h" with flagHeure True.
                Tx1 = Int(b / 15)
                Tx2 = Int((b - Val(Tx1) * 15) * 4)

                'MODIF
                If Int((b - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(k).Heure = Tx1 & "h"
                    Ani(k).flagHeure = True
                Else
                    Ani(k).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(k).flagHeure = False
                End If
            End If
            '=========================================================================================
            CotAnHo = 1 / Math.Tan(b * JP_DDR)
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Est" Then
                CotAnHo = 1 / Math.Tan(b * JP_DDR + Module1.EpsiGrw)
            End If
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Ouest" Then
                CotAnHo = 1 / Math.Tan(b * JP_DDR - Module1.EpsiGrw)
            End If
            ' Hour-line tangent from the shared CosLat, SinLat, CosDec and SinDec. Atab is its
            ' negated arctangent in degrees, so it lies within −90..90.
            TanAtab = CosLat / (Module1.CosDec * CotAnHo + SinDec * SinLat)
            Atab = -Math.Atan(TanAtab) * JP_RDD
            ' Origine picks the turn to add so that Gisement lands in 0..360. For example, a = 30
            ' with Atab = −20 gives Origine 360 and Gisement 340, while a = 200 with Atab = 15
            ' gives 15.
            If a < 180 And Atab < 0 Then Origine = 360
            If a <= 180 And Atab >= 0 Then Origine = 180
            If a > 180 And Atab < 0 Then Origine = 180
            If a > 180 And Atab >= 0 Then Origine = 0
            Gisement = Origine + Atab
            If Gisement > 90 And Gisement <= 180 Then
                ' The report is the txtReport value times tan(Atab) up to 45° and times its
                ' cotangent beyond that, so the factor never exceeds 1 in size. Its sign depends
                ' on the quadrant of Gisement.
                If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab < -45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                Ani(k).Rpt = Format(Report, "#0.0000 ")
            End If
            If Gisement > 180 And Gisement < 270 Then
                If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
                Ani(k).Rpt = Format(Report, "#0.0000 ")
            End If
            If Gisement >= 270 And Gisement <= 380 Then
                If Atab <= 0 And Atab >= -45 Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                If Atab < -45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
                Ani(k).Rpt = Format(Report, "#0.0000 ")
            End If

            ' Ahor is |Atab| in degrees, minutes and seconds, each cut down to a whole number.
            ' Atab = −20.5125 gives 20, Int(30.75) = 30 and Int(0.75*60) = 45, so "-20°30'45''".
            Tx1 = Int(Math.Abs(Atab))
            C = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(C, "00")
            C = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(C, "00")
            'MODIF
            If Atab < 0 Then Ani(k).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            ' The order matters here. For -1 < Atab < 0 the "-" form is kept, and only a zero
            ' angle is unsigned. A positive value below 1° still gets "+" from the next line.
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Ani(k).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then Ani(k).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            ' TgAhor takes whichever of the angle's tangent and cotangent is at most 1 in size,
            ' then negates it.
            If Math.Abs(TanAtab) > 1 Then Ani(k).TgAhor = Format(-(1 / TanAtab), "#0.00000")
            If Math.Abs(TanAtab) <= 1 Then Ani(k).TgAhor = Format(-TanAtab, "#0.00000")
            Ani(k).P = Gisement * JP_DDR
            ' From here on Tx1 holds the whole degrees of Gisement, and the position tests at the
            ' end of the loop read it back with CInt.
            Tx1 = Int(Math.Abs(Gisement))
            C = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(C, "00")
            'MODIF
            If flagOptDegSex = True Then
                ' At x = 18000 without Greenwich, the bearing is forced to 180°00' in this
                ' display, or to 200 in the JP_DDG display below.
                If x = 18000 And flagGreenwich = False Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If
                Ani(k).APosition = Tx1 & "°" & Tx2 & "'"
            Else
                If flagOptDegSex = False Then
                    C = Gisement * JP_DDG
                    If x = 18000 And flagGreenwich = False Then C = 200
                    Ani(k).APosition = Format(C, "#.00")
                End If
            End If
            ' TouC is H within 45° of 0, 180 or 360, and V within 45° of 90 or 270.
            If Gisement >= 0 And Gisement <= 45 Then
                Ani(k).TouC = "H"
            End If
            If Gisement > 45 And Gisement <= 135 Then
                Ani(k).TouC = "V"
            End If
            If Gisement > 135 And Gisement <= 225 Then
                Ani(k).TouC = "H"
            End If
            If Gisement > 225 And Gisement <= 315 Then
                Ani(k).TouC = "V"
            End If
            If Gisement > 315 And Gisement <= 380 Then
                Ani(k).TouC = "H"
            End If
            ' Atab is flipped back and mapped onto the hour line's direction. A negative value
            ' becomes 180 + Atab (−30 becomes 150), and past a = 180 a positive value gains 180.
            Atab = -Atab
            AtSst = Math.Atan((Math.Sin(Déclinaison) / Math.Tan(Module1.Latitude)))
            If Atab < 0 Then Atab = 90 + Atab + 90
            If a > 180 And Atab > 0 Then Atab = Atab + 180

            ' LimiteHorizon is DeltaHorizon divided by |cos Atab|; Atab = 60 doubles it.
            LimiteHorizon = Math.Abs((DeltaHorizon / Math.Cos(Atab * JP_DDR)))
            'MODIF
            g = AtSst - Atab * JP_DDR
            ' h and j split the length Sst along g, the angle between AtSst and the hour line.
            h = Sst * (Math.Sin(g))
            j = Sst * (Math.Cos(g))
            ' i combines h and Sd as the two sides of a right angle.
            i = Math.Sqrt(Math.Pow(h, 2) + Math.Pow(Sd, 2))
            ' k1 equals atan(i/|j|) and lies in 0..π/2; j = 0 gives π/2 through Double infinity.
            k1 = Math.Abs(Math.Atan(i / j))

            ' Past a = 90, when the style position and the bearing are a quarter turn or more
            ' apart, k1 is replaced by π − k1.
            If a > 90 Then
                'MODIF COMPILATION FINALE
                If Math.Abs(RécupPosStyle - Gisement) >= 90 Then k1 = JP_Pi - k1
            End If
            ' l adds DécliAni in radians, and m = i·tan(l) + j is the distance along the hour
            ' line.
            l = k1 + DécliAni * JP_DDR
            m = (i * Math.Tan(l)) + j
            ' The order matters: "x" beyond LimRDec, "|" when negative, and "o" past the horizon
            ' for bearings of 270° or more or 90° or less. Only the final case stores m in A; the
            ' others store 0.
            If m > LimRDec Then
                Ani(k).PAni = "    x    "
                Ani(k).A = 0
            ElseIf m < 0 Then
                Ani(k).PAni = "    |    "
                Ani(k).A = 0
                Ani(k).A = 0
            ElseIf m > LimiteHorizon And CInt(Tx1) >= 270 Then
                Ani(k).PAni = "    o    "
                Ani(k).A = 0
            ElseIf m > LimiteHorizon And CInt(Tx1) <= 90 Then
                Ani(k).PAni = "    o    "
                Ani(k).A = 0
            Else
                Ani(k).PAni = Format(m, "#0.0000")
                Ani(k).A = m
            End If
            ' k counts the rows written, so after the loop it indexes the separator row.
            k = k + 1
        Next
        ' ReDim Preserve keeps the filled rows and ensures index k exists for the separator of
        ' asterisks.
        ReDim Preserve Ani(Module1.upAni + 1)
        Ani(k).Heure = "********"
        Ani(k).Ahor = "***************"
        Ani(k).TgAhor = "***************"
        Ani(k).APosDd = "*****************"
        Ani(k).APosition = "*****************"
        Ani(k).Rpt = "********"
        Ani(k).TouC = "*"
        Ani(k).PAni = "************"
        ah = 360 - aa 'an lleu de 180 - aa
        '----------------------------------------------------
        t2 = CLng(im) + 125
        ' The second range repeats the setup: it starts one step after im, ends at jm and takes
        ' the same whole-step Greenwich shift.
        tf2 = CLng(jm)
        '----------------------------------------------------------------------------------
        If Module1.flagGreenwich = False Then
            im = t2
            jm = tf2
        End If
        '=============== proverbial cosmetique pour conserver une largeure d'ouverture constante
        If Module1.flagGreenwich = True Then
            If frmParamCadran.lblEstOuest.Text = "Est" Then
                im = t2 - Int(Module1.lgCorrection * 100 / 125) * 125
                jm = tf2 - Int(Module1.lgCorrection * 100 / 125) * 125
            End If
            If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                im = t2 + Int(Module1.lgCorrection * 100 / 125) * 125
                jm = tf2 + Int(Module1.lgCorrection * 100 / 125) * 125
            End If
        End If
        ' Steps past the separator, so the second range starts right after it.
        k = k + 1
        ' upAni grows by the second range's step count plus one. CInt rounds (jm − im)/125 to the
        ' nearest whole number, with halves going to even.
        Module1.upAni = Module1.upAni + 1 + CInt((jm - im) / 125)
        ReDim Preserve Ani(Module1.upAni)
        ' As in the first range, the loop runs unshifted; only e carries the Greenwich shift.
        im = t2
        jm = tf2
        ' Each row goes through the same steps as in the first loop. The differences are in the
        ' Origine cases, the report quadrants, the remapping of Atab and the supplement test.
        For x = im To jm Step 125
            ' limite droite
            'VARIABLES D ENVIRONNEMENT
            a = x / 100
            'L'Arrondi se fait de manière abrupte avec VB au lieu de 7 il prend 6'
            b = Int((a - Int(a / 15) * 15) * 4) * 0.25 + Int(a / 15) * 15

            Ani(k).H = b / 15
            'MODIF
            If flagGreenwich = True Then
                If frmParamCadran.lblEstOuest.Text = "Est" Then
                    e = (x - Int(Module1.lgCorrection * 100 / 125) * 125) / 100
                    e = Int((e - Int(e / 15) * 15) * 4) * 0.25 + Int(e / 15) * 15
                End If
                If frmParamCadran.lblEstOuest.Text = "Ouest" Then
                    e = (x + Int(Module1.lgCorrection * 100 / 125) * 125) / 100
                    e = Int((e - Int(e / 15) * 15) * 4) * 0.25 + Int(e / 15) * 15
                End If

                Tx1 = Int(e / 15)
                Tx2 = Int((e - Val(Tx1) * 15) * 4)

                'MODIF
                If Int((e - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(k).Heure = Tx1 & "h"
                    Ani(k).flagHeure = True
                Else
                    Ani(k).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(k).flagHeure = False
                End If

                Ani(k).H = e / 15
            End If
            If flagGreenwich = False Then
                Tx1 = Int(b / 15)
                Tx2 = Int((b - Val(Tx1) * 15) * 4)

                'MODIF
                If Int((b - Val(Tx1) * 15) * 4) = 0 Then
                    Ani(k).Heure = Tx1 & "h"
                    Ani(k).flagHeure = True
                Else
                    Ani(k).Heure = Tx1 & "h" & Tx2 & "m"
                    Ani(k).flagHeure = False
                End If
            End If
            CotAnHo = 1 / Math.Tan(b * JP_DDR)
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Est" Then
                CotAnHo = 1 / Math.Tan(b * JP_DDR + Module1.EpsiGrw)
            End If
            If flagGreenwich = True And frmParamCadran.lblEstOuest.Text = "Ouest" Then
                CotAnHo = 1 / Math.Tan(b * JP_DDR - Module1.EpsiGrw)
            End If
            TanAtab = CosLat / (Module1.CosDec * CotAnHo + SinDec * SinLat)
            Atab = -(Math.Atan(TanAtab) * JP_RDD)
            ' Every half turn and sign of Atab sets Origine.
            If a <= 180 And Atab > 0 Then Origine = 180
            If a <= 180 And Atab <= 0 Then Origine = 360
            If a > 180 And Atab < 0 Then Origine = 180
            If a > 180 And Atab >= 0 Then Origine = 0
            Gisement = Origine + Atab 'Gisement er en angle d'apres le reel tandis que azimut et le complement à 180 degre
            ' In this range the report covers bearings 0..270, including 0..90, and no case
            ' reaches past 270.
            If Gisement >= 0 And Gisement <= 90 Then
                If Atab < 45 Then Report = -(TanAtab * Val(frmParamCadran.txtReport.Text))
                If Atab > 45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                Ani(k).Rpt = Format(Report, "#0.0000 ")
            End If
            If Gisement > 90 And Gisement <= 180 Then
                If Atab <= 0 And Atab >= -45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab < -45 Then Report = -(1 / TanAtab * Val(frmParamCadran.txtReport.Text))
                Ani(k).Rpt = Format(Report, "#0.0000 ")
            End If
            If Gisement > 180 And Gisement <= 270 Then
                If Atab > 0 And Atab < 45 Then Report = TanAtab * Val(frmParamCadran.txtReport.Text)
                If Atab > 45 Then Report = 1 / TanAtab * Val(frmParamCadran.txtReport.Text)
                Ani(k).Rpt = Format(Report, "#0.0000 ")
            End If
            Tx1 = Int(Math.Abs(Atab))
            C = Int((Math.Abs(Atab) - Val(Tx1)) * 60)
            Tx2 = Format(C, "00")
            C = Int(((Math.Abs(Atab) - Val(Tx1)) * 60 - Val(Tx2)) * 60)
            Tx3 = Format(C, "00")
            'MODIF
            If Atab < 0 Then Ani(k).Ahor = "-" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Tx1 = "0" And Tx2 = "00" And Tx3 = "00" Then Ani(k).Ahor = Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Atab > 0 Then Ani(k).Ahor = "+" & Tx1 & "°" & Tx2 & "'" & Tx3 & "''"
            If Math.Abs(TanAtab) > 1 Then Ani(k).TgAhor = Format(-(1 / TanAtab), "#0.00000")
            If Math.Abs(TanAtab) <= 1 Then Ani(k).TgAhor = Format(-TanAtab, "#0.00000")
            Ani(k).P = Gisement * JP_DDR
            Tx1 = Int(Math.Abs(Gisement))
            C = Int((Math.Abs(Gisement) - Val(Tx1)) * 60)
            Tx2 = Format(C, "00")
            'MODIF
            If flagOptDegSex = True Then
                If x = 18000 And flagGreenwich = False Then
                    Tx1 = "180"
                    Tx2 = "00"
                End If
                Ani(k).APosition = Tx1 & "°" & Tx2 & "'"
            Else
                If flagOptDegSex = False Then
                    C = Gisement * JP_DDG
                    If x = 18000 And flagGreenwich = False Then C = 200
                    Ani(k).APosition = Format(C, "#.00")
                End If
            End If
            If Gisement >= 0 And Gisement <= 45 Then
                Ani(k).TouC = "H"
            End If
            If Gisement > 45 And Gisement <= 135 Then
                Ani(k).TouC = "V"
            End If
            If Gisement > 135 And Gisement <= 225 Then
                Ani(k).TouC = "H"
            End If
            If Gisement > 225 And Gisement <= 315 Then
                Ani(k).TouC = "V"
            End If
            If Gisement > 315 And Gisement <= 380 Then
                Ani(k).TouC = "H"
            End If
            Atab = -Atab
            AtSst = Math.Atan((Math.Sin(Déclinaison) / Math.Tan(Module1.Latitude)))
            ' Here a positive Atab past a = 180 becomes −(180 − Atab), so 30 becomes −150. A
            ' negative Atab at or below a = 180 becomes 180 + Atab.
            If a > 180 And Atab > 0 Then Atab = -(90 + (90 - Atab))
            'La ligne suivante est a l'origine de l'inversion du style Sud
            If a <= 180 And Atab < 0 Then Atab = 90 + Atab + 90

            LimiteHorizon = Math.Abs((DeltaHorizon / Math.Cos(Atab * JP_DDR)))
            'MODIF
            g = AtSst - Atab * JP_DDR
            h = Sst * (Math.Sin(g))
            j = Sst * (Math.Cos(g))
            i = Math.Sqrt(Math.Pow(h, 2) + Math.Pow(Sd, 2))
            k1 = Math.Abs(Math.Atan(i / j))

            'MODIF
            If Math.Abs(Module1.RécupPosStyle - Gisement) >= 90 Then
                k1 = JP_Pi - k1
            End If

            l = k1 + DécliAni * JP_DDR
            m = (i * Math.Tan(l)) + j
            ' Same markers as in the first range, with Tx1 still holding the whole degrees of
            ' Gisement.
            If m > LimRDec Then
                Ani(k).PAni = "    x    "
                Ani(k).A = 0
            ElseIf m < 0 Then
                Ani(k).PAni = "    |    "
                Ani(k).A = 0
            ElseIf m > LimiteHorizon And CInt(Tx1) >= 270 Then
                Ani(k).PAni = "    o    "
                Ani(k).A = 0
            ElseIf m > LimiteHorizon And CInt(Tx1) <= 90 Then
                Ani(k).PAni = "    o    "
                Ani(k).A = 0
            Else
                Ani(k).PAni = Format(m, "#0.0000")
                Ani(k).A = m
            End If
            k = k + 1
        Next
        ' Runs once both ranges and the separator are in Ani.
        FiltrerLaCourbe2Plages()
    End Sub
End Class
