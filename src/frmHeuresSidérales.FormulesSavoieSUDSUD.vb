' Computes, for the southern cases, the 24 hour lines of a sidereal-hour dial as clipped segments
' and stores them in the shared arrays DS (text) and DssS (numbers plus a Flag). Each routine
' projects two points per hour through the same trigonometric formulas. It then orders the points
' so that x grows from the first to the second, takes the slope and clips the line against the
' frame values AA, BB, CC and DD. Both routines read class state set elsewhere: SinLat, CosLat,
' the declination values, the corner coordinates, and scale and origin. Each call rebuilds DS and
' DssS from scratch and ends by setting flagHeuresSidéralesFait and FlagHemiSud to True.
Partial Public Class frmHeuresSidérales
    Inherits Form

    ''' <summary>
    ''' Fills DS and DssS with each hour's height at CEx stored in My. Unlike FormulesSavoieSUDinac,
    ''' it blanks any hour whose segment falls outside the frame, using Sd as scale and SDx, SDy as
    ''' origin.
    ''' </summary>
    Private Sub FormulesSavoieSUDSUD()
        Dim i As Integer
        Dim Hb As Integer
        Dim Ang, H As Double
        Dim Heure As String
        Dim a0Sol, b0Sol, l0Sol As Double
        Dim aEq, bEq, lEq As Double
        Dim aC, bC, lC As Double
        Dim xEQ, yEQ, xC, yC As Double
        Dim Dx, Dy, Pente, DxR, DyR As Double
        Dim DAstre, AngAstre As Double

        Dim SinLatCos01 As Double
        Dim SinLatSin01 As Double
        Dim CosLatCos01 As Double
        Dim CosLatSin01 As Double
        Dim TanDecUn As Double
        Dim CosDecDeux As Double
        Dim SinDecDeux As Double

        Dim HSolCos01 As Double
        Dim HSolSin01 As Double
        Dim HSol02Cos As Double
        Dim HSol02Sin As Double
        Dim HSol03 As Double
        Dim DxSol, DySol As Double
        Dim DxSolR, DySolR As Double

        Dim EqCos01 As Double
        Dim EqSin01 As Double
        Dim Eq02Cos As Double
        Dim Eq02Sin As Double
        Dim Eq03 As Double
        Dim Dx_Eq, Dy_Eq As Double
        Dim Dx_EqR, Dy_EqR As Double

        Dim DxSOLRappel, DySOLRappel As Double
        Dim DxEQRappel, DyEQRappel As Double

        Dim DxPolaireSupMAX, DyPolaireSupMAX As Double
        Dim DxPolaireSupMIN, DyPolaireSupMIN As Double
        Dim DxPolaireInfMAX, DyPolaireInfMAX As Double
        Dim DxPolaireInfMIN, DyPolaireInfMIN As Double

        Dim DxRappel, DyRappel As Double
        Dim Angle As Double

        Dim DeltaXmax, DeltaXmin As Double
        Dim DeltaYmax, DeltaYmin As Double
        Dim Wmax, Wmin As Double
        Dim Zmax, Zmin As Double

        ' AngAstre starts at 0, so when no test below matches, the projection runs with a zero
        ' angle. Morning and evening give opposite signs of JP_Pi minus RécupDécli, and only when
        ' RécupDécli is at least JP_90.
        If flagMatin = True Then
            If RécupDécli >= JP_90 Then
                AngAstre = -(JP_Pi - RécupDécli)
            End If
        End If
        If (flagSoir = True) Then
            If (RécupDécli >= JP_90) Then
                AngAstre = JP_Pi - RécupDécli
            End If
        End If

        ' The austral test comes last, so it overrides the morning or evening value. It negates
        ' the shared field SinLat in place, so a second call with flagAustral still set flips it
        ' back, and later readers of SinLat see the changed sign.
        If flagAustral = True Then
            AngAstre = JP_Pi - (RécupDécli - 0.0000048#)
            SinLat = -SinLat
        End If

        Dim Sin_Ang_Astre As Double = Math.Sin(AngAstre)
        Dim Cos_Ang_Astre As Double = Math.Cos(AngAstre)

        ' Depends only on JP_DECE, so it is computed once before the loop rather than on each
        ' hour.
        TanDecUn = Math.Tan(JP_DECE * JP_GR)
        ' a0Sol and b0Sol are the two fixed angles whose projections give the two points that
        ' define each hour line.
        a0Sol = 3.6651914291880883
        b0Sol = 1.9198621771937605
        ' upDS is shared state. ReDim without Preserve below discards whatever a previous call
        ' stored, so both arrays start as 25 default elements, indices 0 to 24.
        upDS = 24

        Angle = 0.0#
        ReDim DS(0 To upDS)
        ReDim DssS(0 To upDS)
        ' Angle runs from 0 to 23 over the 24 passes. Index 24 of DS and DssS is never written,
        ' because Hb below stays within 0 to 23.
        For i = 1 To upDS
            ' Each unit of Angle is one hour step, multiplied by 15 and scaled by JP_DDR before it
            ' enters the trigonometric terms.
            Ang = Angle * 15 * JP_DDR
            ' First point of the hour line. Both coordinates share SinLatCos01 as denominator, are
            ' scaled by Sd and are shifted by SDx and SDy. A zero denominator gives an infinite or
            ' NaN Double here, not an exception.
            SinLatCos01 = Sin_Ang_Astre * Math.Sin(Ang - a0Sol) + SinLat * Cos_Ang_Astre * Math.Cos(Ang - a0Sol) - CosLat * Cos_Ang_Astre * TanDecUn * Math.Sin(a0Sol)
            CosLatCos01 = Cos_Ang_Astre * Math.Sin(Ang - a0Sol) - SinLat * Sin_Ang_Astre * Math.Cos(Ang - a0Sol) + CosLat * Sin_Ang_Astre * TanDecUn * Math.Sin(a0Sol)
            CosLatSin01 = -CosLat * Math.Cos(Ang - a0Sol) - SinLat * TanDecUn * Math.Sin(a0Sol)
            DxSol = Sd * (CosLatCos01 / SinLatCos01) + SDx
            DySol = Sd * (CosLatSin01 / SinLatCos01) + SDy

            ' The same three formulas with b0Sol in place of a0Sol give the second point of the
            ' same hour line.
            SinLatSin01 = Sin_Ang_Astre * Math.Sin(Ang - b0Sol) + SinLat * Cos_Ang_Astre * Math.Cos(Ang - b0Sol) - CosLat * Cos_Ang_Astre * TanDecUn * Math.Sin(b0Sol)
            HSolSin01 = Cos_Ang_Astre * Math.Sin(Ang - b0Sol) - SinLat * Sin_Ang_Astre * Math.Cos(Ang - b0Sol) + CosLat * Sin_Ang_Astre * TanDecUn * Math.Sin(b0Sol)
            HSol02Sin = -CosLat * Math.Cos(Ang - b0Sol) - SinLat * TanDecUn * Math.Sin(b0Sol)
            DxSolR = Sd * (HSolSin01 / SinLatSin01) + SDx
            DySolR = Sd * (HSol02Sin / SinLatSin01) + SDy
            'SI latitude <= à 0 alors
            DeltaXmin = DxSolR - DxSol
            DeltaYmin = DySolR - DySol
            ' A verifier cote S&D
            If (DeltaXmin <= 0.0# And DeltaYmin <= 0.0#) Then
                Wmin = DxSol
                Zmin = DxSolR
                DxSol = Zmin
                DxSolR = Wmin
                Wmin = DySol
                Zmin = DySolR
                DySol = Zmin
                DySolR = Wmin
                DeltaXmin = DxSolR - DxSol
                DeltaYmin = DySolR - DySol
            End If
            ' Example: first point (5, 1) and second (2, 4) give deltas -3 and 3. After the swap
            ' the line runs from (2, 4) to (5, 1) with deltas 3 and -3, which is the falling
            ' branch.
            If (DeltaXmin <= 0.0# And DeltaYmin > 0.0#) Then
                Wmin = DxSol
                Zmin = DxSolR
                DxSol = Zmin
                DxSolR = Wmin
                Wmin = DySol
                Zmin = DySolR
                DySol = Zmin
                DySolR = Wmin
                DeltaXmin = DxSolR - DxSol
                DeltaYmin = DySolR - DySol
            End If

            ' Pente gives y from x and DxR gives x from y along the same line. A zero delta makes
            ' one of them infinite or NaN rather than raising an error.
            Pente = DeltaYmin / DeltaXmin
            DxR = DeltaXmin / DeltaYmin

            ' Hour slots wrap by seven: i = 1 (Angle 0) goes to slot 18, i = 7 (Angle 6) to slot
            ' 0, and i = 24 (Angle 23) to slot 17.
            Hb = i - 7
            If Hb < 0 Then Hb += 24
            ' The label is the hour step itself, 0 to 23. Both arrays receive it before any
            ' clipping, so even a later-blanked DS entry keeps its Heure.
            Heure = CStr(Angle)
            DS(Hb).Heure = Heure
            DssS(Hb).Heure = Heure

            ' Rising line: it enters either through the left edge at AAx or through the edge at
            ' height AAy. It leaves either through the edge at CCx or through the edge at height
            ' CCy.
            If DeltaXmin >= 0.0# And DeltaYmin >= 0.0# Then
                ' Height of the line at x = CEx. It is stored as four-decimal text in My and
                ' drives the blanking tests below.
                Dy_Eq = DySol + ((CEx) - (DxSol)) * Pente
                DS(Hb).My = (Format(Dy_Eq, "#0.0000"))
                DxPolaireSupMIN = 0.0#
                ' If the height at AAx is at or above AAy, the line enters through the left edge,
                ' and the x stored for it is 0 rather than AAx.
                DyPolaireSupMIN = DySol + (AAx - DxSol) * Pente 'apparition
                If DyPolaireSupMIN >= AAy Then
                    DS(Hb).Dx1 = Format(DxPolaireSupMIN, "#0.0000")
                    DssS(Hb).x1 = DxPolaireSupMIN
                    DS(Hb).Dy1 = Format(DyPolaireSupMIN, "#0.0000")
                    DssS(Hb).y1 = DyPolaireSupMIN
                    DS(Hb).Origine = "Cg"
                ElseIf (DyPolaireSupMIN < AAy) Then
                    DyPolaireSupMIN = 0.0#
                    DxPolaireSupMIN = DxSol + (AAy - DySol) * DxR
                    DS(Hb).Dx1 = Format(DxPolaireSupMIN, "#0.0000")
                    DssS(Hb).x1 = DxPolaireSupMIN
                    DS(Hb).Dy1 = Format(DyPolaireSupMIN, "#0.0000")
                    DssS(Hb).y1 = DyPolaireSupMIN
                    DS(Hb).Origine = "Ci"
                End If
                ' Keeps the exit at x = CCx while its height does not exceed CCy; otherwise it
                ' clamps the exit to y = CCy and finds x through DxR. Origine and Fin record which
                ' edge each end used, as a two-letter code.
                DxPolaireSupMAX = CCx
                DyPolaireSupMAX = DySol + ((CCx) - (DxSol)) * Pente
                If DyPolaireSupMAX <= CCy Then
                    DS(Hb).Dx2 = Format(DxPolaireSupMAX, "#0.0000")
                    DssS(Hb).x2 = DxPolaireSupMAX
                    DS(Hb).Dy2 = Format(DyPolaireSupMAX, "#0.0000")
                    DssS(Hb).y2 = DyPolaireSupMAX
                    DS(Hb).Fin = "Cd"
                ElseIf DyPolaireSupMAX > CCy Then
                    DyPolaireSupMAX = CCy
                    DxPolaireSupMAX = DxSol + (CCy - DySol) * DxR
                    DS(Hb).Dx2 = Format(DxPolaireSupMAX, "#0.0000")
                    DssS(Hb).x2 = DxPolaireSupMAX
                    DS(Hb).Dy2 = Format(DyPolaireSupMAX, "#0.0000")
                    DssS(Hb).y2 = DyPolaireSupMAX
                    DS(Hb).Fin = "Cs"
                End If
                ' Flag 1 marks a drawable segment in DssS. Each rejecting test below resets it to
                ' 0 together with both coordinate pairs and the text fields.
                DssS(Hb).Flag = 1
                ' Pol +
                If Dy_Eq < AAy Then
                    If DxPolaireSupMIN < AAx Or DxPolaireSupMIN > DDx Then
                        DS(Hb).Dx1 = ""
                        DS(Hb).Dy1 = ""
                        DssS(Hb).x1 = 0.0#
                        DssS(Hb).y1 = 0.0#
                        ' Only DssS loses its Heure when an hour is dropped; DS(Hb).Heure keeps
                        ' the label set before clipping.
                        DssS(Hb).Heure = Nothing
                        DS(Hb).My = ""
                        DS(Hb).Dx2 = ""
                        DS(Hb).Dy2 = ""
                        DssS(Hb).x2 = 0.0#
                        DssS(Hb).y2 = 0.0#
                        DS(Hb).Origine = ""
                        DS(Hb).Fin = ""
                        DssS(Hb).Flag = 0
                    End If
                    If DxPolaireSupMAX < AAx Or DxPolaireSupMAX > DDx Then
                        DS(Hb).Dx1 = ""
                        DS(Hb).Dy1 = ""
                        DssS(Hb).x1 = 0.0#
                        DssS(Hb).y1 = 0.0#
                        DssS(Hb).Heure = Nothing
                        DS(Hb).My = ""
                        DS(Hb).Dx2 = ""
                        DS(Hb).Dy2 = ""
                        DssS(Hb).x2 = 0.0#
                        DssS(Hb).y2 = 0.0#
                        DS(Hb).Origine = ""
                        DS(Hb).Fin = ""
                        DssS(Hb).Flag = 0
                    End If
                End If
                ' Uses a 0.005 margin above tAy: the hour is dropped when the height at CEx and
                ' both end heights all lie below it.
                If Dy_Eq < tAy + 0.005 Then
                    If DyPolaireSupMIN < tAy + 0.005 And DyPolaireSupMAX < tAy + 0.005 Then
                        DS(Hb).Dx1 = ""
                        DS(Hb).Dy1 = ""
                        DssS(Hb).x1 = 0.0#
                        DssS(Hb).y1 = 0.0#
                        DssS(Hb).Heure = Nothing
                        DS(Hb).My = ""
                        DS(Hb).Dx2 = ""
                        DS(Hb).Dy2 = ""
                        DssS(Hb).x2 = 0.0#
                        DssS(Hb).y2 = 0.0#
                        DS(Hb).Origine = ""
                        DS(Hb).Fin = ""
                        DssS(Hb).Flag = 0
                    End If
                End If
                ' Only the My text is cleared when the height at CEx lies outside 0 to SDy; the
                ' segment itself is kept.
                If Dy_Eq < 0.0# Or Dy_Eq > SDy Then
                    DS(Hb).My = ""
                End If
                ' If either end's x lies outside 0 to LargeurCadre, the whole hour is dropped.
                ' These tests read the local values, not the stored ones, so an hour already
                ' blanked by an earlier test is simply blanked again.
                If DxPolaireSupMIN < 0.0# Then
                    DS(Hb).Dx1 = ""
                    DS(Hb).Dy1 = ""
                    DssS(Hb).x1 = 0.0#
                    DssS(Hb).y1 = 0.0#
                    DssS(Hb).Heure = Nothing
                    DS(Hb).My = ""
                    DS(Hb).Dx2 = ""
                    DS(Hb).Dy2 = ""
                    DssS(Hb).x2 = 0.0#
                    DssS(Hb).y2 = 0.0#
                    DS(Hb).Origine = ""
                    DS(Hb).Fin = ""
                    DssS(Hb).Flag = 0
                ElseIf DxPolaireSupMIN > LargeurCadre Then
                    DS(Hb).Dx1 = ""
                    DS(Hb).Dy1 = ""
                    DssS(Hb).x1 = 0.0#
                    DssS(Hb).y1 = 0.0#
                    DssS(Hb).Heure = Nothing
                    DS(Hb).My = ""
                    DS(Hb).Dx2 = ""
                    DS(Hb).Dy2 = ""
                    DssS(Hb).x2 = 0.0#
                    DssS(Hb).y2 = 0.0#
                    DS(Hb).Origine = ""
                    DS(Hb).Fin = ""
                    DssS(Hb).Flag = 0
                End If
                If DxPolaireSupMAX < 0.0# Then
                    DS(Hb).Dx1 = ""
                    DS(Hb).Dy1 = ""
                    DssS(Hb).x1 = 0.0#
                    DssS(Hb).y1 = 0.0#
                    DssS(Hb).Heure = Nothing
                    DS(Hb).My = ""
                    DS(Hb).Dx2 = ""
                    DS(Hb).Dy2 = ""
                    DssS(Hb).x2 = 0.0#
                    DssS(Hb).y2 = 0.0#
                    DS(Hb).Origine = ""
                    DS(Hb).Fin = ""
                    DssS(Hb).Flag = 0
                ElseIf DxPolaireSupMAX > LargeurCadre Then
                    DS(Hb).Dx1 = ""
                    DS(Hb).Dy1 = ""
                    DssS(Hb).x1 = 0.0#
                    DssS(Hb).y1 = 0.0#
                    DssS(Hb).Heure = Nothing
                    DS(Hb).My = ""
                    DS(Hb).Dx2 = ""
                    DS(Hb).Dy2 = ""
                    DssS(Hb).x2 = 0.0#
                    DssS(Hb).y2 = 0.0#
                    DS(Hb).Origine = ""
                    DS(Hb).Fin = ""
                    DssS(Hb).Flag = 0
                End If
            End If
            ' Falling line, the mirror of the rising case. The entry is checked against BBy at x =
            ' AAx and the exit against DDy at x = DDx, so the codes Cs and Ci trade places.
            If DeltaXmin >= 0.0# And DeltaYmin < 0.0# Then
                Dy_Eq = DySol + ((CEx) - (DxSol)) * Pente
                DS(Hb).My = (Format(Dy_Eq, "#0.0000"))
                DxPolaireSupMIN = 0.0#
                DyPolaireSupMIN = DySol + (AAx - DxSol) * Pente 'apparition
                ' At or below BBy the line enters through the left edge, with x stored as 0. Above
                ' it, the entry is clamped to y = BBy and x is found through DxR.
                If DyPolaireSupMIN <= BBy Then
                    DS(Hb).Dx1 = Format(DxPolaireSupMIN, "#0.0000")
                    DssS(Hb).x1 = DxPolaireSupMIN
                    DS(Hb).Dy1 = Format(DyPolaireSupMIN, "#0.0000")
                    DssS(Hb).y1 = DyPolaireSupMIN
                    DS(Hb).Origine = "Cg"
                ElseIf (DyPolaireSupMIN > BBy) Then
                    DyPolaireSupMIN = BBy
                    DxPolaireSupMIN = DxSol + (BBy - DySol) * DxR
                    DS(Hb).Dx1 = Format(DxPolaireSupMIN, "#0.0000")
                    DssS(Hb).x1 = DxPolaireSupMIN
                    DS(Hb).Dy1 = Format(DyPolaireSupMIN, "#0.0000")
                    DssS(Hb).y1 = DyPolaireSupMIN
                    DS(Hb).Origine = "Cs"
                End If
                DxPolaireSupMAX = DDx
                DyPolaireSupMAX = DySol + ((DDx) - (DxSol)) * Pente
                ' At x = DDx, a height below DDy means the line leaves through the lower edge, so
                ' the exit moves to y = DDy with x found through DxR.
                If DyPolaireSupMAX >= DDy Then
                    DS(Hb).Dx2 = Format(DxPolaireSupMAX, "#0.0000")
                    DssS(Hb).x2 = DxPolaireSupMAX
                    DS(Hb).Dy2 = Format(DyPolaireSupMAX, "#0.0000")
                    DssS(Hb).y2 = DyPolaireSupMAX
                    DS(Hb).Fin = "Cd"
                ElseIf (DyPolaireSupMAX < DDy) Then
                    DyPolaireSupMAX = DDy
                    DxPolaireSupMAX = DxSol + (DDy - DySol) * DxR
                    DS(Hb).Dx2 = Format(DxPolaireSupMAX, "#0.0000")
                    DssS(Hb).x2 = DxPolaireSupMAX
                    DS(Hb).Dy2 = Format(DyPolaireSupMAX, "#0.0000")
                    DssS(Hb).y2 = DyPolaireSupMAX
                    DS(Hb).Fin = "Ci"
                End If
                DssS(Hb).Flag = 1
                ' Pol +
                If Dy_Eq < AAy Then
                    If DxPolaireSupMIN < AAx Or DxPolaireSupMIN > DDx Then
                        DS(Hb).Dx1 = ""
                        DS(Hb).Dy1 = ""
                        DssS(Hb).x1 = 0.0#
                        DssS(Hb).y1 = 0.0#
                        DssS(Hb).Heure = Nothing
                        DS(Hb).My = ""
                        DS(Hb).Dx2 = ""
                        DS(Hb).Dy2 = ""
                        DssS(Hb).x2 = 0.0#
                        DssS(Hb).y2 = 0.0#
                        DS(Hb).Origine = ""
                        DS(Hb).Fin = ""
                        DssS(Hb).Flag = 0
                    End If
                    If DxPolaireSupMAX < AAx Or DxPolaireSupMAX > DDx Then
                        DS(Hb).Dx1 = ""
                        DS(Hb).Dy1 = ""
                        DssS(Hb).x1 = 0.0#
                        DssS(Hb).y1 = 0.0#
                        DssS(Hb).Heure = Nothing
                        DS(Hb).My = ""
                        DS(Hb).Dx2 = ""
                        DS(Hb).Dy2 = ""
                        DssS(Hb).x2 = 0.0#
                        DssS(Hb).y2 = 0.0#
                        DS(Hb).Origine = ""
                        DS(Hb).Fin = ""
                        DssS(Hb).Flag = 0
                    End If
                End If
                If Dy_Eq < tAy + 0.005 Then
                    If DyPolaireSupMIN < tAy + 0.005 And DyPolaireSupMAX < tAy + 0.005 Then
                        DS(Hb).Dx1 = ""
                        DS(Hb).Dy1 = ""
                        DssS(Hb).x1 = 0.0#
                        DssS(Hb).y1 = 0.0#
                        DssS(Hb).Heure = Nothing
                        DS(Hb).My = ""
                        DS(Hb).Dx2 = ""
                        DS(Hb).Dy2 = ""
                        DssS(Hb).x2 = 0.0#
                        DssS(Hb).y2 = 0.0#
                        DS(Hb).Origine = ""
                        DS(Hb).Fin = ""
                        DssS(Hb).Flag = 0
                    End If
                End If
                If Dy_Eq < 0.0# Or Dy_Eq > SDy Then
                    DS(Hb).My = ""
                End If
                If DxPolaireSupMIN < 0.0# Then
                    DS(Hb).Dx1 = ""
                    DS(Hb).Dy1 = ""
                    DssS(Hb).x1 = 0.0#
                    DssS(Hb).y1 = 0.0#
                    DssS(Hb).Heure = Nothing
                    DS(Hb).My = ""
                    DS(Hb).Dx2 = ""
                    DS(Hb).Dy2 = ""
                    DssS(Hb).x2 = 0.0#
                    DssS(Hb).y2 = 0.0#
                    DS(Hb).Origine = ""
                    DS(Hb).Fin = ""
                    DssS(Hb).Flag = 0
                ElseIf DxPolaireSupMIN > LargeurCadre Then
                    DS(Hb).Dx1 = ""
                    DS(Hb).Dy1 = ""
                    DssS(Hb).x1 = 0.0#
                    DssS(Hb).y1 = 0.0#
                    DssS(Hb).Heure = Nothing
                    DS(Hb).My = ""
                    DS(Hb).Dx2 = ""
                    DS(Hb).Dy2 = ""
                    DssS(Hb).x2 = 0.0#
                    DssS(Hb).y2 = 0.0#
                    DS(Hb).Origine = ""
                    DS(Hb).Fin = ""
                    DssS(Hb).Flag = 0
                End If
                If DxPolaireSupMAX < 0.0# Then
                    DS(Hb).Dx1 = ""
                    DS(Hb).Dy1 = ""
                    DssS(Hb).x1 = 0.0#
                    DssS(Hb).y1 = 0.0#
                    DssS(Hb).Heure = Nothing
                    DS(Hb).My = ""
                    DS(Hb).Dx2 = ""
                    DS(Hb).Dy2 = ""
                    DssS(Hb).x2 = 0.0#
                    DssS(Hb).y2 = 0.0#
                    DS(Hb).Origine = ""
                    DS(Hb).Fin = ""
                    DssS(Hb).Flag = 0
                ElseIf DxPolaireSupMAX > LargeurCadre Then
                    DS(Hb).Dx1 = ""
                    DS(Hb).Dy1 = ""
                    DssS(Hb).x1 = 0.0#
                    DssS(Hb).y1 = 0.0#
                    DssS(Hb).Heure = Nothing
                    DS(Hb).My = ""
                    DS(Hb).Dx2 = ""
                    DS(Hb).Dy2 = ""
                    DssS(Hb).x2 = 0.0#
                    DssS(Hb).y2 = 0.0#
                    DS(Hb).Origine = ""
                    DS(Hb).Fin = ""
                    DssS(Hb).Flag = 0
                End If

            End If

            ' An hour whose deltas are NaN matches neither branch and keeps only its Heure and
            ' default fields.
            Angle += 1
        Next i
        ' Both flags are set even when every hour was blanked or skipped.
        flagHeuresSidéralesFait = True
        FlagHemiSud = True
    End Sub
    ''' <summary>
    ''' Uses the same projection, but with StyleDroitinac as scale and XSdC, YSdC as origin, and
    ''' with hour labels counting down. My gets a slash instead of a height, and no hour is blanked,
    ''' so segments extending past the frame are kept.
    ''' </summary>
    Private Sub FormulesSavoieSUDinac()
        Dim i As Integer
        Dim Hb As Integer
        Dim Ang, H As Double
        Dim Heure As String
        Dim a0Sol, b0Sol, l0Sol As Double
        Dim aEq, bEq, lEq As Double
        Dim aC, bC, lC As Double
        Dim xEQ, yEQ, xC, yC As Double
        Dim Dx, Dy, Pente, DxR, DyR As Double
        Dim DAstre, AngAstre As Double

        Dim SinLatCos01 As Double
        Dim SinLatSin01 As Double
        Dim CosLatCos01 As Double
        Dim CosLatSin01 As Double
        Dim TanDecUn As Double
        Dim CosDecDeux As Double
        Dim SinDecDeux As Double

        Dim HSolCos01 As Double
        Dim HSolSin01 As Double
        Dim HSol02Cos As Double
        Dim HSol02Sin As Double
        Dim HSol03 As Double
        Dim DxSol, DySol As Double
        Dim DxSolR, DySolR As Double

        Dim EqCos01 As Double
        Dim EqSin01 As Double
        Dim Eq02Cos As Double
        Dim Eq02Sin As Double
        Dim Eq03 As Double
        Dim Dx_Eq, Dy_Eq As Double
        Dim Dx_EqR, Dy_EqR As Double

        Dim DxSOLRappel, DySOLRappel As Double
        Dim DxEQRappel, DyEQRappel As Double

        Dim DxPolaireSupMAX, DyPolaireSupMAX As Double
        Dim DxPolaireSupMIN, DyPolaireSupMIN As Double
        Dim DxPolaireInfMAX, DyPolaireInfMAX As Double
        Dim DxPolaireInfMIN, DyPolaireInfMIN As Double

        Dim DxRappel, DyRappel As Double
        Dim Angle As Double

        Dim DeltaXmax, DeltaXmin As Double
        Dim DeltaYmax, DeltaYmin As Double
        Dim Wmax, Wmin As Double
        Dim Zmax, Zmin As Double

        ' The sign of Déclinaison picks the sign of AngAstre. When Déclinaison is exactly 0
        ' neither test passes, and AngAstre stays 0. SinLat is used as it stands, with no austral
        ' flip here.
        If Déclinaison < 0.0# Then
            AngAstre = RécupDécli
        End If

        If Déclinaison > 0.0# Then
            AngAstre = -RécupDécli
        End If

        Dim Sin_Ang_Astre As Double = Math.Sin(AngAstre)
        Dim Cos_Ang_Astre As Double = Math.Cos(AngAstre)

        ' TanDecUn, a0Sol and b0Sol match FormulesSavoieSUDSUD. The two routines therefore differ
        ' only in scale, origin, AngAstre, labels and the clipping that follows.
        TanDecUn = Math.Tan(JP_DECE * JP_GR)
        a0Sol = 3.6651914291880883
        b0Sol = 1.9198621771937605
        upDS = 24

        Angle = 0.0#
        ' ReDim without Preserve again discards the previous contents, so this routine and
        ' FormulesSavoieSUDSUD overwrite each other's results.
        ReDim DS(0 To upDS)
        ReDim DssS(0 To upDS)
        ' Angle runs from 0 to 23. Slot 24 of both arrays stays at its default, as in the other
        ' routine.
        For i = 1 To upDS
            Ang = Angle * 15 * JP_DDR
            SinLatCos01 = Sin_Ang_Astre * Math.Sin(Ang - a0Sol) + SinLat * Cos_Ang_Astre * Math.Cos(Ang - a0Sol) - CosLat * Cos_Ang_Astre * TanDecUn * Math.Sin(a0Sol)
            CosLatCos01 = Cos_Ang_Astre * Math.Sin(Ang - a0Sol) - SinLat * Sin_Ang_Astre * Math.Cos(Ang - a0Sol) + CosLat * Sin_Ang_Astre * TanDecUn * Math.Sin(a0Sol)
            CosLatSin01 = -CosLat * Math.Cos(Ang - a0Sol) - SinLat * TanDecUn * Math.Sin(a0Sol)
            ' XSdC et YSdC sont les coordonnées du Sud sur le cadran
            ' Attention ce sont des variables globales ayant les coordonnées réelles du points
            ' Ne pas modifier ces variables.
            DxSol = StyleDroitinac * (CosLatCos01 / SinLatCos01) + XSdC
            ' The first point's coordinates share the denominator SinLatCos01. Zero there yields
            ' an infinite or NaN Double rather than an exception.
            DySol = StyleDroitinac * (CosLatSin01 / SinLatCos01) + YSdC

            SinLatSin01 = Sin_Ang_Astre * Math.Sin(Ang - b0Sol) + SinLat * Cos_Ang_Astre * Math.Cos(Ang - b0Sol) - CosLat * Cos_Ang_Astre * TanDecUn * Math.Sin(b0Sol)
            HSolSin01 = Cos_Ang_Astre * Math.Sin(Ang - b0Sol) - SinLat * Sin_Ang_Astre * Math.Cos(Ang - b0Sol) + CosLat * Sin_Ang_Astre * TanDecUn * Math.Sin(b0Sol)
            HSol02Sin = -CosLat * Math.Cos(Ang - b0Sol) - SinLat * TanDecUn * Math.Sin(b0Sol)
            DxSolR = StyleDroitinac * (HSolSin01 / SinLatSin01) + XSdC
            ' The second point uses b0Sol with the same scale and origin. Together the two points
            ' fix the direction of the hour line.
            DySolR = StyleDroitinac * (HSol02Sin / SinLatSin01) + YSdC
            'SI latitude <= à 0 alors
            DeltaXmin = DxSolR - DxSol
            DeltaYmin = DySolR - DySol
            ' A verifier cote S&D
            If (DeltaXmin <= 0.0# And DeltaYmin <= 0.0#) Then
                Wmin = DxSol
                Zmin = DxSolR
                DxSol = Zmin
                DxSolR = Wmin
                Wmin = DySol
                Zmin = DySolR
                DySol = Zmin
                DySolR = Wmin
                DeltaXmin = DxSolR - DxSol
                DeltaYmin = DySolR - DySol
            End If
            If (DeltaXmin <= 0.0# And DeltaYmin > 0.0#) Then
                Wmin = DxSol
                Zmin = DxSolR
                DxSol = Zmin
                DxSolR = Wmin
                Wmin = DySol
                Zmin = DySolR
                DySol = Zmin
                DySolR = Wmin
                DeltaXmin = DxSolR - DxSol
                DeltaYmin = DySolR - DySol
            End If

            ' Pente converts an x offset into y and DxR converts a y offset into x along the line.
            ' A zero delta gives infinity or NaN here.
            Pente = DeltaYmin / DeltaXmin
            DxR = DeltaXmin / DeltaYmin
            Hb = i - 7
            If Hb < 0 Then Hb += 24
            ' Labels count down: Angle 0 gives 24, Angle 5 gives 19 and Angle 23 gives 1. They are
            ' still stored at slot i - 7 wrapped into 0 to 23.
            H = 24.0# - Angle
            Heure = CStr(H)
            DS(Hb).Heure = Heure
            DssS(Hb).Heure = Heure

            If DeltaXmin >= 0.0# And DeltaYmin >= 0.0# Then
                ' My gets a fixed slash instead of a computed height.
                DS(Hb).My = "/"
                ' When the line enters through the left edge, the x written is DxRappel, which is
                ' 0.
                DxRappel = 0.0#
                DyPolaireSupMIN = DySol + (AAx - DxSol) * Pente 'apparition
                If DyPolaireSupMIN >= AAy Then
                    DS(Hb).Dx1 = Format(DxRappel, "#0.0000")
                    DssS(Hb).x1 = DxRappel
                    DS(Hb).Dy1 = Format(DyPolaireSupMIN, "#0.0000")
                    DssS(Hb).y1 = DyPolaireSupMIN
                    DS(Hb).Origine = "Cg"
                ElseIf (DyPolaireSupMIN < AAy) Then
                    ' Entering through y = AAy: x comes from DxR, while the y written is 0 rather
                    ' than AAy.
                    DyPolaireSupMIN = 0.0#
                    DxPolaireSupMIN = DxSol + (AAy - DySol) * DxR
                    DS(Hb).Dx1 = Format(DxPolaireSupMIN, "#0.0000")
                    DssS(Hb).x1 = DxPolaireSupMIN
                    DS(Hb).Dy1 = Format(DyPolaireSupMIN, "#0.0000")
                    DssS(Hb).y1 = DyPolaireSupMIN
                    DS(Hb).Origine = "Ci"
                End If
                ' The exit is kept at x = CCx unless its height passes CCy, in which case it is
                ' clamped to that edge and x comes from DxR.
                DxPolaireSupMAX = CCx
                DyPolaireSupMAX = DySol + ((CCx) - (DxSol)) * Pente
                If DyPolaireSupMAX <= CCy Then
                    DS(Hb).Dx2 = Format(DxPolaireSupMAX, "#0.0000")
                    DssS(Hb).x2 = DxPolaireSupMAX
                    DS(Hb).Dy2 = Format(DyPolaireSupMAX, "#0.0000")
                    DssS(Hb).y2 = DyPolaireSupMAX
                    DS(Hb).Fin = "Cd"
                ElseIf DyPolaireSupMAX > CCy Then
                    DyPolaireSupMAX = CCy
                    DxPolaireSupMAX = DxSol + (CCy - DySol) * DxR
                    DS(Hb).Dx2 = Format(DxPolaireSupMAX, "#0.0000")
                    DssS(Hb).x2 = DxPolaireSupMAX
                    DS(Hb).Dy2 = Format(DyPolaireSupMAX, "#0.0000")
                    DssS(Hb).y2 = DyPolaireSupMAX
                    DS(Hb).Fin = "Cs"
                End If
                ' Flag is set to 1 whenever this branch runs, because the routine has no blanking
                ' tests after it.
                DssS(Hb).Flag = 1
            End If
            ' Falling line: the entry is clamped against BBy and the exit against DDy at x = DDx,
            ' with the same edge codes as the falling branch of FormulesSavoieSUDSUD.
            If DeltaXmin >= 0.0# And DeltaYmin < 0.0# Then
                DS(Hb).My = "/"
                DxRappel = 0.0#
                DyPolaireSupMIN = DySol + (AAx - DxSol) * Pente 'apparition
                If DyPolaireSupMIN <= BBy Then
                    DS(Hb).Dx1 = Format(DxRappel, "#0.0000")
                    DssS(Hb).x1 = DxRappel
                    DS(Hb).Dy1 = Format(DyPolaireSupMIN, "#0.0000")
                    DssS(Hb).y1 = DyPolaireSupMIN
                    DS(Hb).Origine = "Cg"
                ElseIf DyPolaireSupMIN > BBy Then
                    DyPolaireSupMIN = BBy
                    DxPolaireSupMIN = DxSol + (BBy - DySol) * DxR
                    DS(Hb).Dx1 = Format(DxPolaireSupMIN, "#0.0000")
                    DssS(Hb).x1 = DxPolaireSupMIN
                    DS(Hb).Dy1 = Format(DyPolaireSupMIN, "#0.0000")
                    DssS(Hb).y1 = DyPolaireSupMIN
                    DS(Hb).Origine = "Cs"
                End If
                DxPolaireSupMAX = DDx
                DyPolaireSupMAX = DySol + ((DDx) - (DxSol)) * Pente
                If DyPolaireSupMAX >= DDy Then
                    DS(Hb).Dx2 = Format(DxPolaireSupMAX, "#0.0000")
                    DssS(Hb).x2 = DxPolaireSupMAX
                    DS(Hb).Dy2 = Format(DyPolaireSupMAX, "#0.0000")
                    DssS(Hb).y2 = DyPolaireSupMAX
                    DS(Hb).Fin = "Cd"
                ElseIf (DyPolaireSupMAX < DDy) Then
                    DyPolaireSupMAX = DDy
                    DxPolaireSupMAX = DxSol + (DDy - DySol) * DxR
                    DS(Hb).Dx2 = Format(DxPolaireSupMAX, "#0.0000")
                    DssS(Hb).x2 = DxPolaireSupMAX
                    DS(Hb).Dy2 = Format(DyPolaireSupMAX, "#0.0000")
                    DssS(Hb).y2 = DyPolaireSupMAX
                    DS(Hb).Fin = "Ci"
                End If
                ' Every hour whose deltas are not NaN ends with Flag 1. NaN deltas skip both
                ' branches and leave the entry with only its Heure.
                DssS(Hb).Flag = 1
            End If
            Angle += 1
        Next i
        ' Both flags are set after all 24 hours, whatever the clipping produced.
        flagHeuresSidéralesFait = True
        FlagHemiSud = True
    End Sub
End Class
