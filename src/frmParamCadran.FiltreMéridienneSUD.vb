' Turns precomputed sky data held in form-level arrays into plotting data for the dial: polar
' samples become XY curves and month markers, minute-graduation series are compacted and labelled,
' per-row hour-label tables are filled, and the line segments of a square frame are built. Each
' routine reads shared arrays and their upper bounds (upXxx) set elsewhere, then resizes and fills
' other shared arrays that later drawing code reads. FiltreMéridienneSUD must run after EqTp and
' DMéri are filled, and it leaves DMéri emptied. FiltreMéridienneSUD sets flagMéridienneTMFait
' once its arrays exist.
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

#Region "Déclaration des variables"
#End Region

#Region "(XY) Gestion des filtres"
    Private Sub FiltreMéridienneSUD()
        upDCMéri = 12
        ' DCMéri gets 13 slots (0 to 12), filled in order by c, one per EqTp entry whose date
        ' starts with "01".
        ReDim DCMéri(upDCMéri)
        Dim cn1 As Integer
        Dim t, j, c, i As Integer
        Dim oo As String
        Dim sp, ra, thep As Single

        c = 0
        i = 0
        For t = 1 To upEqTp
            oo = EqTp(t).EqDate
            oo = Mid(EqTp(t).EqDate, 1, 2)
            ' Only a date starting with "01" makes a marker. Its label is set only when t is one
            ' of the listed indices, so t=32 gives "1/02", while a "01" entry at any other index
            ' keeps an empty D.
            If oo = "01" Then
                If t = 1 Then DCMéri(c).D = "1/01"
                If t = 32 Then DCMéri(c).D = "1/02"
                If t = 60 Then DCMéri(c).D = "1/03"
                If t = 91 Then DCMéri(c).D = "1/04"
                If t = 121 Then DCMéri(c).D = "1/05"
                If t = 152 Then DCMéri(c).D = "1/06"
                If t = 182 Then DCMéri(c).D = "1/07"
                If t = 213 Then DCMéri(c).D = "1/08"
                If t = 244 Then DCMéri(c).D = "1/09"
                If t = 274 Then DCMéri(c).D = "1/10"
                If t = 305 Then DCMéri(c).D = "1/11"
                If t = 335 Then DCMéri(c).D = "1/12"
                DCMéri(c).P = EqTp(t).P
                DCMéri(c).L = EqTp(t).A
                c += 1
            End If
            ' Angle is the shared field, not a local. The conversion uses sin for X and cos for Y,
            ' so angle 0 points along +Y; for example P=π/2 with A=10 gives X=10 and Y≈0.
            Angle = EqTp(t).P
            ra = EqTp(t).A
            ' DMéri is not resized here, so it must already hold at least upEqTp+1 entries.
            DMéri(t).X = CType(ra * Math.Sin(Angle), Single)
            DMéri(t).Y = CType(ra * Math.Cos(Angle), Single)
            DMéri(t).R = EqTp(t).R
            DMéri(t).V = EqTp(t).V
            DMéri(t).B = EqTp(t).B
        Next

        'Création de la méridienne Heures PRINCIPALE
        upMHP = 183
        ' MHP has slots 0 to 183. Indices 172 to 354 give 183 points in slots 1 to 183, and slot 0
        ' stays at default values.
        ReDim MHP(upMHP)
        i = 1
        For t = 172 To 354
            MHP(i).X = DMéri(t).X
            MHP(i).Y = DMéri(t).Y
            MHP(i).R = DMéri(t).R
            MHP(i).V = DMéri(t).V
            MHP(i).B = DMéri(t).B
            i += 1
        Next

        'Création de la méridienne Heures ACCESSOIRE
        upMEA = 183
        ReDim MEA(upMEA)
        i = 1
        ' MEA wraps across the end of the array: DMéri(355..upDMéri) first, then DMéri(1..171), so
        ' the curve runs without a break at index 1.
        For t = 355 To upDMéri
            MEA(i).X = DMéri(t).X
            MEA(i).Y = DMéri(t).Y
            MEA(i).R = DMéri(t).R
            MEA(i).V = DMéri(t).V
            MEA(i).B = DMéri(t).B
            i += 1
        Next

        ' Stepping back one makes DMéri(1) overwrite the slot that held DMéri(upDMéri). If upDMéri
        ' is 365, the first loop fills slots 1 to 11 and DMéri(1) lands in slot 11. The second
        ' loop then fills up to slot 181.
        i -= 1
        For t = 1 To 171
            MEA(i).X = DMéri(t).X
            MEA(i).Y = DMéri(t).Y
            MEA(i).R = DMéri(t).R
            MEA(i).V = DMéri(t).V
            MEA(i).B = DMéri(t).B
            i += 1
        Next

        ' Drops the working points once they are copied into MHP and MEA. After this DMéri holds
        ' only index 0.
        ReDim DMéri(0)

        ' The extremes this call leaves in xXmin, yYmin, xXmax and yYmax become the curve bounds
        ' used for scaling.
        LimiteDesPointsMéridienneSUD()
        XMMin = xXmin
        YMMin = yYmin
        XMMax = xXmax
        YMMax = yYmax
        LMCad = XMMax - XMMin
        HMCad = YMMax - YMMin
        thep = 0
        ' The marker size is 4/1000 of the larger extent, and the >= sends a tie to width. For
        ' example, width 200 and height 150 give 0.2, then 0.8.
        If LMCad >= HMCad Then thep = LMCad / 1000
        If HMCad > LMCad Then thep = HMCad / 1000
        thep *= 4

        ' All 13 slots are processed, including any that no "01" date filled. Those keep P=0 and
        ' L=0, so they sit at (-thep/2, thep/2) with Ye = St*10.
        For t = 0 To upDCMéri
            Angle = DCMéri(t).P
            ra = DCMéri(t).L
            ' Shifting by half the marker size places the marker of size thep over the computed
            ' point rather than beside it.
            DCMéri(t).X = CType(ra * Math.Sin(Angle), Single) - thep / 2
            DCMéri(t).Y = CType(ra * Math.Cos(Angle), Single) + thep / 2
            DCMéri(t).R = thep
            ' Labels for angles up to JP_Pi go 3 uBaCx to the right. Larger angles put them 22
            ' uBaCx to the left and 6 up. A zero radius always puts Ye at St*10.
            If Angle <= JP_Pi Then
                DCMéri(t).Xe = DCMéri(t).X + uBaCx * 3
                DCMéri(t).Ye = CType(ra * Math.Cos(Angle), Single)
                If ra = 0 Then DCMéri(t).Ye = CType(St * 10, Single)
            End If
            If Angle > JP_Pi Then
                DCMéri(t).Xe = DCMéri(t).X - uBaCx * 22
                DCMéri(t).Ye = DCMéri(t).Y + uBaCx * 6
                If ra = 0 Then DCMéri(t).Ye = CType(St * 10, Single)
            End If
        Next

        flagMéridienneTMFait = True

    End Sub 'FiltreMéridienneSUD

    ''' <summary>
    ''' Seven point series (A to G) are copied from MinMer into DMinA..DMinG. Any entry whose y is
    ''' exactly 0 is skipped, so a real point on y=0 is dropped too. The routine then builds up to
    ''' nine minute labels along the LgMinMer tick lines.
    ''' </summary>
    Private Sub FiltrerMinutesMTMDéclinaisonSUD()
        Dim t, i, cn1 As Integer
        Dim XLt0, YLt0, XLt1, YLt1, X1, Y1 As Single
        Dim oo As String = ""

        upDMInA = upMinMer
        ReDim DMinA(upDMInA)
        cn1 = 1
        For t = 1 To upMinMer
            If MinMer(t).Ay = 0 Then Continue For
            DMinA(cn1).X = MinMer(t).Ax
            DMinA(cn1).Y = MinMer(t).Ay
            cn1 += 1
        Next t
        ' cn1 ends one past the last filled slot, so each array keeps one trailing default entry.
        ' For example, upMinMer=5 with two zero y values fills slots 1 to 3 and ends with bound 4.
        ' Slot 0 is also left default.
        upDMInA = cn1
        ReDim Preserve DMinA(upDMInA)

        upDMInB = upMinMer
        ReDim DMinB(upDMInB)
        cn1 = 1
        For t = 1 To upMinMer
            If MinMer(t).By = 0 Then Continue For
            DMinB(cn1).X = MinMer(t).Bx
            DMinB(cn1).Y = MinMer(t).By
            cn1 += 1
        Next t
        upDMInB = cn1
        ReDim Preserve DMinB(upDMInB)

        upDMInC = upMinMer
        ReDim DMinC(upDMInC)
        cn1 = 1
        For t = 1 To upMinMer
            If MinMer(t).Cy = 0 Then Continue For
            DMinC(cn1).X = MinMer(t).Cx
            DMinC(cn1).Y = MinMer(t).Cy
            cn1 += 1
        Next t
        upDMInC = cn1
        ReDim Preserve DMinC(upDMInC)

        upDMInD = upMinMer
        ReDim DMinD(upDMInD)
        cn1 = 1
        For t = 1 To upMinMer
            If MinMer(t).Dy = 0 Then Continue For
            DMinD(cn1).X = MinMer(t).Dx
            DMinD(cn1).Y = MinMer(t).Dy
            cn1 += 1
        Next t
        upDMInD = cn1
        ReDim Preserve DMinD(upDMInD)

        upDMInE = upMinMer
        ReDim DMinE(upDMInE)
        cn1 = 1
        For t = 1 To upMinMer
            If MinMer(t).Ey = 0 Then Continue For
            DMinE(cn1).X = MinMer(t).Ex
            DMinE(cn1).Y = MinMer(t).Ey
            cn1 += 1
        Next t
        upDMInE = cn1
        ReDim Preserve DMinE(upDMInE)

        upDMInF = upMinMer
        ReDim DMinF(upDMInF)
        cn1 = 1
        For t = 1 To upMinMer
            If MinMer(t).Fy = 0 Then Continue For
            DMinF(cn1).X = MinMer(t).Fx
            DMinF(cn1).Y = MinMer(t).Fy
            cn1 += 1
        Next t
        upDMInF = cn1
        ReDim Preserve DMinF(upDMInF)

        upDMInG = upMinMer
        ReDim DMinG(upDMInG)
        cn1 = 1
        For t = 1 To upMinMer
            If MinMer(t).Gy = 0 Then Continue For
            DMinG(cn1).X = MinMer(t).Gx
            DMinG(cn1).Y = MinMer(t).Gy
            cn1 += 1
        Next t
        upDMInG = cn1
        ReDim Preserve DMinG(upDMInG)

        'Graduation des minutes
        upnMM = 9
        ReDim nMM(upnMM)
        cn1 = 1
        ' One label is made for every fifth tick line, starting at 1. X1 steps by 5: cn1=1 gives
        ' "-20m", cn1=5 gives "M" and cn1=9 gives "+20m".
        For i = 1 To upLgMM Step 5
            X1 = -25 + 5 * cn1
            If X1 < 0 Then oo = X1 & "m"
            If X1 = 0 Then oo = "M"
            If X1 > 0 Then oo = "+" & X1 & "m"
            nMM(cn1).N = oo
            XLt0 = LgMinMer(i).x1
            YLt0 = LgMinMer(i).y1
            XLt1 = LgMinMer(i).x2
            YLt1 = LgMinMer(i).y2
            ' By default the label sits one tenth of the way from (x2,y2) toward (x1,y1). For
            ' example, x1=0 and x2=10 give x=9.
            nMM(cn1).x = XLt1 + (XLt0 - XLt1) / 10
            nMM(cn1).y = YLt1 + (YLt0 - YLt1) / 10
            ' On the tick whose Ptoc equals LimRDec, negative labels (when Déclinaison >= 0) move
            ' to one tenth from the (x1,y1) end instead. Positive labels (when Déclinaison < 0)
            ' get the same move.
            If Déclinaison >= 0 Then
                If LgMinMer(i).Ptoc = LimRDec Then
                    If X1 < 0 Then
                        nMM(cn1).x = XLt0 - (XLt0 - XLt1) / 10
                        nMM(cn1).y = YLt0 - (YLt0 - YLt1) / 10
                    End If
                End If
            End If
            ' At latitudes within this threshold, only the "M" label moves, to the midpoint of its
            ' tick. The declination rules never touch X1=0, so these checks do not conflict.
            If Math.Abs(Latitude) <= 0.4014257279586954 Then
                If X1 = 0 Then
                    nMM(cn1).x = XLt0 - (XLt0 - XLt1) / 2
                    nMM(cn1).y = YLt0 - (YLt0 - YLt1) / 2
                End If
            End If
            If Déclinaison < 0 Then
                If LgMinMer(i).Ptoc = LimRDec Then
                    If X1 > 0 Then
                        nMM(cn1).x = XLt0 - (XLt0 - XLt1) / 10
                        nMM(cn1).y = YLt0 - (YLt0 - YLt1) / 10
                    End If
                End If
            End If
            cn1 += 1
        Next

    End Sub 'FiltrerMinutesMTMDéclinaisonSUD

    ''' <summary>
    ''' For rows 0 to 7 of CooTbi, two tables of formatted times are filled. HBABY counts forward
    ''' from LeverDEG and HITAL counts back from CoucherDEG, both in 15° (one hour) steps.
    ''' </summary>
    Private Sub FiltreHeuresBabyItal()
        Dim i, j, d1, h1 As Integer
        Dim a, b As Double
        Dim hr As Double

        If FlagHemiNord Then
            ' Column count comes from row 6 alone, truncated by Fix. For example, a span of 100°
            ' gives 6. A row with a longer span is cut at h1 columns.
            h1 = CInt(Fix((CooTbi(6).CoucherDEG - CooTbi(6).LeverDEG) / 15))
            upHBABY = h1
            ReDim HBABY(7, upHBABY)
            upHITAL = h1
            ReDim HITAL(7, upHITAL)

            For i = 0 To 7
                ' d1 is this row's own span in whole hours. For example, with h1=12 and a row
                ' spanning 150°, d1=10, so columns 11 and 12 get the "/" placeholder.
                d1 = CInt(Fix((CooTbi(i).CoucherDEG - CooTbi(i).LeverDEG) / 15))

                a = CooTbi(i).LeverDEG
                For j = 0 To h1
                    hr = a
                    ' The formatted result is read from HeFo3 right after each call, before the
                    ' next call replaces it.
                    FormaterHMS(hr)
                    HBABY(i, j).Heure = j
                    HBABY(i, j).Hms = HeFo3
                    If j > d1 Then HBABY(i, j).Hms = "          /          "
                    a += 15
                Next

                b = CooTbi(i).CoucherDEG
                For j = 0 To h1
                    hr = b
                    FormaterHMS(hr)
                    HITAL(i, j).Heure = -j
                    HITAL(i, j).Hms = HeFo3
                    If j > d1 Then HITAL(i, j).Hms = "          /          "
                    b -= 15
                    ' Counting back from sunset can pass 0°, so b is wrapped into 0 to 360.
                    If b < 0 Then b += 360
                Next
            Next 't 
        End If

        ' If both hemisphere flags are set, this branch runs second and its arrays replace those
        ' from the northern branch.
        If FlagHemiSud Then
            h1 = CInt(Fix((CooTbi(6).CoucherDEG - CooTbi(6).LeverDEG) / 15))
            upHBABY = h1
            ' The first dimension here runs 0 to 8, but only rows 0 to 7 are filled, so row 8
            ' keeps default values.
            ReDim HBABY(8, upHBABY)
            upHITAL = h1
            ReDim HITAL(8, upHITAL)

            For i = 0 To 7
                d1 = CInt(Fix((CooTbi(i).CoucherDEG - CooTbi(i).LeverDEG) / 15))

                a = CooTbi(i).LeverDEG
                For j = 0 To h1
                    hr = a
                    FormaterHMS(hr)
                    HBABY(i, j).Heure = j
                    HBABY(i, j).Hms = HeFo3
                    If j > d1 Then HBABY(i, j).Hms = "          /          "
                    a += 15
                Next

                b = CooTbi(i).CoucherDEG
                For j = 0 To h1
                    hr = b
                    FormaterHMS(hr)
                    HITAL(i, j).Heure = -j
                    HITAL(i, j).Hms = HeFo3
                    If j > d1 Then HITAL(i, j).Hms = "          /          "
                    b -= 15
                    If b < 0 Then b += 360
                Next
            Next 't 
        End If
    End Sub 'FiltreHeuresBabyItal

    ''' <summary>
    ''' Segments (x1,y1)-(x2,y2) are built around the origin, with half-size thep read through Val.
    ''' Non-numeric text gives 0, which collapses every segment to the origin. Flags are tested in
    ''' order, and a later match replaces DRap. If none match, DRap is left unchanged.
    ''' </summary>
    Private Sub xyRapporteur() 'RAPPORTEUR
        Dim thep As Single

        thep = Val(txtReport.Text)
        ' Lower half-frame: x from -thep to +thep, y from -thep to 0, with a vertical line from
        ' the origin down.
        If flagSud Or flagMéridional Then
            upDRap = 4
            ReDim DRap(upDRap)
            DRap(0).x1 = -thep : DRap(0).y1 = -thep
            DRap(0).x2 = -thep : DRap(0).y2 = 0
            DRap(1).x1 = -thep : DRap(1).y1 = 0
            DRap(1).x2 = +thep : DRap(1).y2 = 0
            DRap(2).x1 = +thep : DRap(2).y1 = 0
            DRap(2).x2 = +thep : DRap(2).y2 = -thep
            DRap(3).x1 = +thep : DRap(3).y1 = -thep
            DRap(3).x2 = -thep : DRap(3).y2 = -thep
            DRap(4).x1 = 0 : DRap(4).y1 = 0
            DRap(4).x2 = 0 : DRap(4).y2 = -thep
        End If
        ' Right half-frame: x from 0 to +thep, y from -thep to +thep, with a horizontal line from
        ' the origin to +thep.
        If flagMatin And Not FlagRapporteurExtraM Then
            upDRap = 4
            ReDim DRap(upDRap)
            DRap(0).x1 = 0 : DRap(0).y1 = -thep
            DRap(0).x2 = 0 : DRap(0).y2 = +thep
            DRap(1).x1 = 0 : DRap(1).y1 = +thep
            DRap(1).x2 = +thep : DRap(1).y2 = +thep
            DRap(2).x1 = +thep : DRap(2).y1 = +thep
            DRap(2).x2 = +thep : DRap(2).y2 = -thep
            DRap(3).x1 = +thep : DRap(3).y1 = -thep
            DRap(3).x2 = 0 : DRap(3).y2 = -thep
            DRap(4).x1 = 0 : DRap(4).y1 = 0
            DRap(4).x2 = +thep : DRap(4).y2 = 0
        End If
        If flagMatin And FlagRapporteurExtraM Then
            upDRap = 8
            ReDim DRap(upDRap)
            DRap(0).x1 = 0 : DRap(0).y1 = -thep
            DRap(0).x2 = 0 : DRap(0).y2 = +thep
            DRap(1).x1 = 0 : DRap(1).y1 = +thep
            DRap(1).x2 = +thep : DRap(1).y2 = +thep
            DRap(2).x1 = +thep : DRap(2).y1 = +thep
            DRap(2).x2 = +thep : DRap(2).y2 = -thep
            DRap(3).x1 = +thep : DRap(3).y1 = -thep
            DRap(3).x2 = 0 : DRap(3).y2 = -thep
            DRap(4).x1 = 0 : DRap(4).y1 = 0
            DRap(4).x2 = +thep : DRap(4).y2 = 0
            'extension soir
            DRap(5).x1 = 0 : DRap(5).y1 = -thep
            DRap(5).x2 = -thep : DRap(5).y2 = -thep
            DRap(6).x1 = -thep : DRap(6).y1 = -thep
            DRap(6).x2 = -thep : DRap(6).y2 = 0
            DRap(7).x1 = -thep : DRap(7).y1 = 0
            DRap(7).x2 = 0 : DRap(7).y2 = 0
        End If
        ' Mirror of the matin case: the left half-frame, with the line from the origin to -thep.
        If flagSoir And Not FlagRapporteurExtraS Then
            upDRap = 4
            ReDim DRap(upDRap)
            DRap(0).x1 = -thep : DRap(0).y1 = -thep
            DRap(0).x2 = -thep : DRap(0).y2 = +thep
            DRap(1).x1 = -thep : DRap(1).y1 = +thep
            DRap(1).x2 = 0 : DRap(1).y2 = +thep
            DRap(2).x1 = 0 : DRap(2).y1 = +thep
            DRap(2).x2 = 0 : DRap(2).y2 = -thep
            DRap(3).x1 = 0 : DRap(3).y1 = -thep
            DRap(3).x2 = -thep : DRap(3).y2 = -thep
            DRap(4).x1 = 0 : DRap(4).y1 = 0
            DRap(4).x2 = -thep : DRap(4).y2 = 0
        End If
        If flagSoir And FlagRapporteurExtraS Then
            upDRap = 8
            ReDim DRap(upDRap)
            DRap(0).x1 = -thep : DRap(0).y1 = -thep
            DRap(0).x2 = -thep : DRap(0).y2 = +thep
            DRap(1).x1 = -thep : DRap(1).y1 = +thep
            DRap(1).x2 = 0 : DRap(1).y2 = +thep
            DRap(2).x1 = 0 : DRap(2).y1 = +thep
            DRap(2).x2 = 0 : DRap(2).y2 = -thep
            DRap(3).x1 = 0 : DRap(3).y1 = -thep
            DRap(3).x2 = -thep : DRap(3).y2 = -thep
            DRap(4).x1 = 0 : DRap(4).y1 = 0
            DRap(4).x2 = -thep : DRap(4).y2 = 0
            'extension matin
            DRap(5).x1 = 0 : DRap(5).y1 = 0
            DRap(5).x2 = +thep : DRap(5).y2 = 0
            DRap(6).x1 = +thep : DRap(6).y1 = 0
            DRap(6).x2 = +thep : DRap(6).y2 = -thep
            DRap(7).x1 = +thep : DRap(7).y1 = -thep
            DRap(7).x2 = 0 : DRap(7).y2 = -thep
        End If

    End Sub 'xyRapporteur

    ''' <summary>
    ''' Each of the three flags builds the same full square of half-size thep, crossed by both axes.
    ''' Slot 6 of the 7 slots stays default.
    ''' </summary>
    Private Sub xyRapporteur2Plages() 'RAPPORTEUR
        Dim thep As Single

        thep = Val(txtReport.Text)
        If flag2PlagesHr Then
            upDRap = 6
            ReDim DRap(upDRap)
            DRap(0).x1 = -thep : DRap(0).y1 = -thep
            DRap(0).x2 = -thep : DRap(0).y2 = +thep
            DRap(1).x1 = -thep : DRap(1).y1 = +thep
            DRap(1).x2 = +thep : DRap(1).y2 = +thep
            DRap(2).x1 = +thep : DRap(2).y1 = +thep
            DRap(2).x2 = +thep : DRap(2).y2 = -thep
            DRap(3).x1 = +thep : DRap(3).y1 = -thep
            DRap(3).x2 = -thep : DRap(3).y2 = -thep
            DRap(4).x1 = 0 : DRap(4).y1 = -thep
            DRap(4).x2 = 0 : DRap(4).y2 = +thep
            DRap(5).x1 = -thep : DRap(5).y1 = 0
            DRap(5).x2 = +thep : DRap(5).y2 = 0
        End If
        If flagSeptentrional Then
            upDRap = 6
            ReDim DRap(upDRap)
            DRap(0).x1 = -thep : DRap(0).y1 = -thep
            DRap(0).x2 = -thep : DRap(0).y2 = +thep
            DRap(1).x1 = -thep : DRap(1).y1 = +thep
            DRap(1).x2 = +thep : DRap(1).y2 = +thep
            DRap(2).x1 = +thep : DRap(2).y1 = +thep
            DRap(2).x2 = +thep : DRap(2).y2 = -thep
            DRap(3).x1 = +thep : DRap(3).y1 = -thep
            DRap(3).x2 = -thep : DRap(3).y2 = -thep
            DRap(4).x1 = 0 : DRap(4).y1 = -thep
            DRap(4).x2 = 0 : DRap(4).y2 = +thep
            DRap(5).x1 = -thep : DRap(5).y1 = 0
            DRap(5).x2 = +thep : DRap(5).y2 = 0
        End If
        If flagAustral Then
            upDRap = 6
            ReDim DRap(upDRap)
            DRap(0).x1 = -thep : DRap(0).y1 = -thep
            DRap(0).x2 = -thep : DRap(0).y2 = +thep
            DRap(1).x1 = -thep : DRap(1).y1 = +thep
            DRap(1).x2 = +thep : DRap(1).y2 = +thep
            DRap(2).x1 = +thep : DRap(2).y1 = +thep
            DRap(2).x2 = +thep : DRap(2).y2 = -thep
            DRap(3).x1 = +thep : DRap(3).y1 = -thep
            DRap(3).x2 = -thep : DRap(3).y2 = -thep
            DRap(4).x1 = 0 : DRap(4).y1 = -thep
            DRap(4).x2 = 0 : DRap(4).y2 = +thep
            DRap(5).x1 = -thep : DRap(5).y1 = 0
            DRap(5).x2 = +thep : DRap(5).y2 = 0
        End If
    End Sub 'xyRapporteur2Plages
#End Region
End Class
