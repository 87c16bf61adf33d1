' Computes 24 line segments, one per hour step, and stores them in the shared arrays DS (text
' formatted to four decimals) and DssS (Single coordinates, Heure and a Flag). The three variants
' differ in which declination terms, scale and centre they read, and in how they treat segments
' outside the limits. Each pass projects two points through the same trigonometric expressions and
' orders them so the segment runs toward non-negative x. It then clips the segment against the AA,
' BB, CC and DD limits to get a start point, an end point and two edge labels. ReDim recreates
' both arrays on every call, so earlier results are lost, and every variant ends by setting
' flagHeuresSidéralesFait and FlagHemiNord.
Partial Public Class frmHeuresSidérales
    Inherits Form

    ''' <summary>
    ''' Variant that reads the declination through OmegaTOTAL and projects with SD centred on (SDx,
    ''' SDy). A segment is wiped if its start or end y exceeds SDy, or if its start or end x falls
    ''' below 0 or beyond LargeurCadre.
    ''' </summary>
    Private Sub FormulesSavoieNORDNORD()
        Dim i, K As Integer
        Dim D, J, J_ As Double
        Dim Heure As String
        Dim U, V, W, X, Y, Z As Double
        Dim AngleA, AngleC As Double
        Dim A0, B0, C0, D0, E0, F0, G0, H0, I0, J0, L, M0, N As Double
        Dim M1, N1 As Double
        Dim OmegaTOTAL As Double
        Dim SinOmegaTOTAL As Double
        Dim CosOmegaTOTAL As Double


        ' OmegaTOTAL is a local Double, so it stays 0 (sine 0, cosine 1) unless a branch below
        ' sets it, for example when RécupDécli is below 90 * JP_DDR and flagSeptentrional is off.
        ' When RécupDécli equals JP_Pi, both the morning and evening branches give 0.
        If flagMatin = True Then
            If RécupDécli >= 90 * JP_DDR Then
                OmegaTOTAL = JP_Pi - RécupDécli
            End If
        End If
        ' Runs after the morning branch, so if flagMatin and flagSoir are both set, the negated
        ' value is kept.
        If flagSoir = True Then
            If RécupDécli >= 90 * JP_DDR Then
                OmegaTOTAL = -(JP_Pi - RécupDécli)
            End If
        End If
        ' Overrides both branches above without any threshold test. SinLat is negated on the
        ' member itself, so the flipped sign outlives this call, and each later call with this
        ' flag set flips it again.
        If flagSeptentrional = True Then
            OmegaTOTAL = JP_Pi - (RécupDécli - 0.0000048)
            SinLat = -SinLat
        End If
        SinOmegaTOTAL = Math.Sin(OmegaTOTAL)
        CosOmegaTOTAL = Math.Cos(OmegaTOTAL)
        J_ = Math.Tan(JP_JUIN * JP_GR)  ' dans edr : è = JP_JUIN
        ' Each hour step becomes a segment by projecting two points, one built with AngleA and one
        ' with AngleC. J_ and these angles are fixed, so only D changes between passes.
        AngleA = 210 * JP_DDR : AngleC = 110 * JP_DDR
        ' ReDim gives indices 0 to 24 and clears previous content. The loop writes only K = 0 to
        ' 23, so index 24 keeps default values.
        upDS = 24
        J = 0
        ReDim DS(upDS)
        ReDim DssS(upDS)
        For i = 1 To upDS
            ' D grows by 15 * JP_DDR per pass, so the 24 passes span 360 * JP_DDR.
            D = J * 15 * JP_DDR
            ' First point (A0, B0) is the ratios V/U and W/U, scaled by SD and shifted by (SDx,
            ' SDy). U near 0 sends the point far away, and U exactly 0 gives Infinity or NaN from
            ' Double division rather than an exception.
            U = (SinOmegaTOTAL * Math.Sin(D - AngleA) + SinLat * CosOmegaTOTAL * Math.Cos(D - AngleA) - CosLat * CosOmegaTOTAL * J_ * Math.Sin(AngleA))
            V = (CosOmegaTOTAL * Math.Sin(D - AngleA) - SinLat * SinOmegaTOTAL * Math.Cos(D - AngleA) + CosLat * SinOmegaTOTAL * J_ * Math.Sin(AngleA))
            W = (-CosLat * Math.Cos(D - AngleA) - SinLat * J_ * Math.Sin(AngleA))
            A0 = (SD * (V / U)) + SDx
            B0 = (SD * (W / U)) + SDy
            ' Second point (C0, D0) uses the same expressions with AngleC and divides by X.
            X = (SinOmegaTOTAL * Math.Sin(D - AngleC) + SinLat * CosOmegaTOTAL * Math.Cos(D - AngleC) - CosLat * CosOmegaTOTAL * J_ * Math.Sin(AngleC))
            Y = (CosOmegaTOTAL * Math.Sin(D - AngleC) - SinLat * SinOmegaTOTAL * Math.Cos(D - AngleC) + CosLat * SinOmegaTOTAL * J_ * Math.Sin(AngleC))
            Z = (-CosLat * Math.Cos(D - AngleC) - SinLat * J_ * Math.Sin(AngleC))
            C0 = (SD * (Y / X)) + SDx
            D0 = (SD * (Z / X)) + SDy
            ' Reorients the segment so E0 is never negative afterwards. For example, A = (5,5) and
            ' C = (2,1) give E0 = -3 and F0 = -4; after the swap, A = (2,1), C = (5,5), E0 = 3 and
            ' F0 = 4.
            E0 = C0 - A0 : F0 = D0 - B0
            If E0 <= 0 And F0 <= 0 Then
                G0 = A0 : H0 = C0 : A0 = H0 : C0 = G0
                G0 = B0 : H0 = D0 : B0 = H0 : D0 = G0
                E0 = C0 - A0 : F0 = D0 - B0
            End If
            ' Covers E0 <= 0 with F0 > 0; swapping turns it into a falling segment with E0 >= 0,
            ' which the F0 < 0 block handles.
            If E0 <= 0 And F0 > 0 Then
                G0 = A0 : H0 = C0 : A0 = H0 : C0 = G0
                G0 = B0 : H0 = D0 : B0 = H0 : D0 = G0
                E0 = C0 - A0 : F0 = D0 - B0
            End If
            ' I0 is the slope dy/dx and J0 its inverse; E0 = 3 and F0 = 6 give I0 = 2 and J0 =
            ' 0.5. A zero E0 or F0 produces Infinity or NaN, not an exception.
            I0 = F0 / E0 : J0 = E0 / F0
            ' Rotates storage by six slots: i = 7 lands in K = 0, i = 24 in K = 17, and i = 1
            ' wraps from -6 to 18.
            K = i - 7
            If K < 0 Then K = 24 + K
            ' Labels count down. J = 0 gives "24", stored in DS(18), while i = 7 (J = 6) gives
            ' DS(0).Heure = "18".
            L = 24 - J
            Heure = CStr(L)
            DS(K).Heure = Heure
            DssS(K).Heure = Heure
            ' Rising case. The start stores x = 0 while its y is the line evaluated at AAx; A0 =
            ' 1, B0 = 2 and I0 = 2 give M1 = 2 + (AAx - 1) * 2. If that y is below AAy, the start
            ' moves to where the line reaches AAy, with y stored as 0.
            If E0 >= 0 And F0 >= 0 Then
                DS(K).My = "/"
                M0 = 0.00000 : M1 = B0 + (AAx - A0) * I0
                If M1 >= AAy Then
                    DS(K).Dx1 = Format(M0, "#0.0000") : DssS(K).x1 = CSng(M0)
                    DS(K).Dy1 = Format(M1, "#0.0000") : DssS(K).y1 = CSng(M1)
                    DS(K).Origine = "Cg"
                End If
                If M1 < AAy Then
                    M1 = 0.00000 : M0 = A0 + (AAy - B0) * J0
                    DS(K).Dx1 = Format(M0, "#0.0000") : DssS(K).x1 = CSng(M0)
                    DS(K).Dy1 = Format(M1, "#0.0000") : DssS(K).y1 = CSng(M1)
                    DS(K).Origine = "Ci"
                End If
                ' The end is the line's y at x = CCx. If that y lies above CCy, the end moves to
                ' the x where the line reaches CCy, and Fin records which case applied.
                N = CCx : N1 = B0 + (CCx - A0) * I0
                If N1 <= CCy Then
                    DS(K).Dx2 = Format(N, "#0.0000") : DssS(K).x2 = CSng(N)
                    DS(K).Dy2 = Format(N1, "#0.0000") : DssS(K).y2 = CSng(N1)
                    DS(K).Fin = "Cd"
                End If
                If N1 > CCy Then
                    N1 = CCy : N = A0 + (CCy - B0) * J0
                    DS(K).Dx2 = Format(N, "#0.0000") : DssS(K).x2 = CSng(N)
                    DS(K).Dy2 = Format(N1, "#0.0000") : DssS(K).y2 = CSng(N1)
                    DS(K).Fin = "Cs"
                End If
                DssS(K).Flag = 1
                ' A start or end above SDy discards the whole segment. DS(K).Heure keeps its text,
                ' but DssS(K).Heure becomes Nothing and Flag becomes 0.
                If N1 > SDy Or M1 > SDy Then
                    DS(K).Dx1 = ""
                    DS(K).Dy1 = ""
                    DssS(K).x1 = 0.0
                    DssS(K).y1 = 0.0
                    DssS(K).Heure = Nothing
                    DS(K).My = ""
                    DS(K).Dx2 = ""
                    DS(K).Dy2 = ""
                    DssS(K).x2 = 0.0
                    DssS(K).y2 = 0.0
                    DS(K).Origine = ""
                    DS(K).Fin = ""
                    DssS(K).Flag = 0
                End If
            End If
            ' These range tests sit outside both case blocks and run on every pass. For a falling
            ' segment, M0 and N here still hold earlier values. However, the falling block below
            ' sets every cleared field again whenever its comparisons succeed, so these tests in
            ' effect settle rising segments.
            If M0 < 0 Then
                DS(K).Dx1 = ""
                DS(K).Dy1 = ""
                DssS(K).x1 = 0.0
                DssS(K).y1 = 0.0
                DssS(K).Heure = Nothing
                DS(K).My = ""
                DS(K).Dx2 = ""
                DS(K).Dy2 = ""
                DssS(K).x2 = 0.0
                DssS(K).y2 = 0.0
                DS(K).Origine = ""
                DS(K).Fin = ""
                DssS(K).Flag = 0
            End If
            If M0 > LargeurCadre Then
                DS(K).Dx1 = ""
                DS(K).Dy1 = ""
                DssS(K).x1 = 0.0
                DssS(K).y1 = 0.0
                DssS(K).Heure = Nothing
                DS(K).My = ""
                DS(K).Dx2 = ""
                DS(K).Dy2 = ""
                DssS(K).x2 = 0.0
                DssS(K).y2 = 0.0
                DS(K).Origine = ""
                DS(K).Fin = ""
                DssS(K).Flag = 0
            End If
            If N < 0 Then
                DS(K).Dx1 = ""
                DS(K).Dy1 = ""
                DssS(K).x1 = 0.0
                DssS(K).y1 = 0.0
                DssS(K).Heure = Nothing
                DS(K).My = ""
                DS(K).Dx2 = ""
                DS(K).Dy2 = ""
                DssS(K).x2 = 0.0
                DssS(K).y2 = 0.0
                DS(K).Origine = ""
                DS(K).Fin = ""
                DssS(K).Flag = 0
            End If
            If N > LargeurCadre Then
                DS(K).Dx1 = ""
                DS(K).Dy1 = ""
                DssS(K).x1 = 0.0
                DssS(K).y1 = 0.0
                DssS(K).Heure = Nothing
                DS(K).My = ""
                DS(K).Dx2 = ""
                DS(K).Dy2 = ""
                DssS(K).x2 = 0.0
                DssS(K).y2 = 0.0
                DS(K).Origine = ""
                DS(K).Fin = ""
                DssS(K).Flag = 0
            End If


            ' Falling case. The start uses x = 0 with y taken at AAx, unless that y is above BBy,
            ' where it moves to the line's crossing of BBy. The end uses x = DDx, unless its y is
            ' below DDy, where it moves to the crossing of DDy. DssS(K).Heure is set again because
            ' the tests above may have cleared it.
            If E0 >= 0 And F0 < 0 Then
                DS(K).My = "/"
                DssS(K).Heure = Heure
                M0 = 0.00000 : M1 = B0 + (AAx - A0) * I0
                If M1 <= BBy Then
                    DS(K).Dx1 = Format(M0, "#0.0000") : DssS(K).x1 = CSng(M0)
                    DS(K).Dy1 = Format(M1, "#0.0000") : DssS(K).y1 = CSng(M1)
                    DS(K).Origine = "Cg"
                End If
                If M1 > BBy Then
                    M1 = BBy : M0 = A0 + (BBy - B0) * J0
                    DS(K).Dx1 = Format(M0, "#0.0000") : DssS(K).x1 = CSng(M0)
                    DS(K).Dy1 = Format(M1, "#0.0000") : DssS(K).y1 = CSng(M1)
                    DS(K).Origine = "Cs"
                End If
                N = DDx : N1 = B0 + (DDx - A0) * I0
                If N1 >= DDy Then
                    DS(K).Dx2 = Format(N, "#0.0000") : DssS(K).x2 = CSng(N)
                    DS(K).Dy2 = Format(N1, "#0.0000") : DssS(K).y2 = CSng(N1)
                    DS(K).Fin = "Cd"
                End If
                If N1 < DDy Then
                    N1 = DDy : N = A0 + (DDy - B0) * J0
                    DS(K).Dx2 = Format(N, "#0.0000") : DssS(K).x2 = CSng(N)
                    DS(K).Dy2 = Format(N1, "#0.0000") : DssS(K).y2 = CSng(N1)
                    DS(K).Fin = "Ci"
                End If
                DssS(K).Flag = 1
                ' Same SDy discard as for rising segments, applied to the falling endpoints.
                If N1 > SDy Or M1 > SDy Then
                    DS(K).Dx1 = ""
                    DS(K).Dy1 = ""
                    DssS(K).x1 = 0.0
                    DssS(K).y1 = 0.0
                    DssS(K).Heure = Nothing
                    DS(K).My = ""
                    DS(K).Dx2 = ""
                    DS(K).Dy2 = ""
                    DssS(K).x2 = 0.0
                    DssS(K).y2 = 0.0
                    DS(K).Origine = ""
                    DS(K).Fin = ""
                    DssS(K).Flag = 0
                End If
            End If
            ' Second copy of the range tests, now using this pass's values for either case. For a
            ' rising segment, they repeat the earlier tests on unchanged M0 and N.
            If M0 < 0 Then
                DS(K).Dx1 = ""
                DS(K).Dy1 = ""
                DssS(K).x1 = 0.0
                DssS(K).y1 = 0.0
                DssS(K).Heure = Nothing
                DS(K).My = ""
                DS(K).Dx2 = ""
                DS(K).Dy2 = ""
                DssS(K).x2 = 0.0
                DssS(K).y2 = 0.0
                DS(K).Origine = ""
                DS(K).Fin = ""
                DssS(K).Flag = 0
            End If
            If M0 > LargeurCadre Then
                DS(K).Dx1 = ""
                DS(K).Dy1 = ""
                DssS(K).x1 = 0.0
                DssS(K).y1 = 0.0
                DssS(K).Heure = Nothing
                DS(K).My = ""
                DS(K).Dx2 = ""
                DS(K).Dy2 = ""
                DssS(K).x2 = 0.0
                DssS(K).y2 = 0.0
                DS(K).Origine = ""
                DS(K).Fin = ""
                DssS(K).Flag = 0
            End If
            If N < 0 Then
                DS(K).Dx1 = ""
                DS(K).Dy1 = ""
                DssS(K).x1 = 0.0
                DssS(K).y1 = 0.0
                DssS(K).Heure = Nothing
                DS(K).My = ""
                DS(K).Dx2 = ""
                DS(K).Dy2 = ""
                DssS(K).x2 = 0.0
                DssS(K).y2 = 0.0
                DS(K).Origine = ""
                DS(K).Fin = ""
                DssS(K).Flag = 0
            End If
            If N > LargeurCadre Then
                DS(K).Dx1 = ""
                DS(K).Dy1 = ""
                DssS(K).x1 = 0.0
                DssS(K).y1 = 0.0
                DssS(K).Heure = Nothing
                DS(K).My = ""
                DS(K).Dx2 = ""
                DS(K).Dy2 = ""
                DssS(K).x2 = 0.0
                DssS(K).y2 = 0.0
                DS(K).Origine = ""
                DS(K).Fin = ""
                DssS(K).Flag = 0
            End If

            J += 1
        Next i
        ' Both flags are set even when every hour was wiped.
        flagHeuresSidéralesFait = True
        FlagHemiNord = True
    End Sub

    ''' <summary>
    ''' Variant that uses SinDec and CosDec directly, with StyleDroitinac centred on (XSdC, YSdC).
    ''' It has no SDy or LargeurCadre tests, so any hour entering either case keeps Flag 1 with its
    ''' clipped endpoints.
    ''' </summary>
    Private Sub FormulesSavoieNORDinac()
        Dim i, K As Integer
        Dim D, J, J_ As Double
        Dim Heure As String
        Dim AngleA, AngleC As Double
        Dim U, V, W, X, Y, Z As Double
        Dim A0, B0, C0, D0, E0, F0, G0, H0, I0, J0, M0, N As Double
        Dim M1, N1 As Double
        J_ = Math.Tan(JP_JUIN * JP_GR)  ' dans edr : è = JP_JUIN
        AngleA = 210 * JP_DDR : AngleC = 110 * JP_DDR
        upDS = 24
        J = 0
        ReDim DS(upDS)
        ReDim DssS(upDS)
        For i = 1 To upDS
            D = J * 15 * JP_DDR
            ' Same projection as FormulesSavoieNORDNORD, with SinDec and CosDec in place of the
            ' OmegaTOTAL terms, scaled by StyleDroitinac and shifted to (XSdC, YSdC).
            U = (SinDec * Math.Sin(D - AngleA) + SinLat * CosDec * Math.Cos(D - AngleA) - CosLat * CosDec * J_ * Math.Sin(AngleA))
            V = (CosDec * Math.Sin(D - AngleA) - SinLat * SinDec * Math.Cos(D - AngleA) + CosLat * SinDec * J_ * Math.Sin(AngleA))
            W = (-CosLat * Math.Cos(D - AngleA) - SinLat * J_ * Math.Sin(AngleA))
            A0 = (StyleDroitinac * (V / U)) + XSdC
            B0 = (StyleDroitinac * (W / U)) + YSdC
            X = (SinDec * Math.Sin(D - AngleC) + SinLat * CosDec * Math.Cos(D - AngleC) - CosLat * CosDec * J_ * Math.Sin(AngleC))
            Y = (CosDec * Math.Sin(D - AngleC) - SinLat * SinDec * Math.Cos(D - AngleC) + CosLat * SinDec * J_ * Math.Sin(AngleC))
            Z = (-CosLat * Math.Cos(D - AngleC) - SinLat * J_ * Math.Sin(AngleC))
            C0 = (StyleDroitinac * (Y / X)) + XSdC
            D0 = (StyleDroitinac * (Z / X)) + YSdC
            E0 = C0 - A0 : F0 = D0 - B0
            If E0 <= 0 And F0 <= 0 Then
                G0 = A0 : H0 = C0 : A0 = H0 : C0 = G0
                G0 = B0 : H0 = D0 : B0 = H0 : D0 = G0
                E0 = C0 - A0 : F0 = D0 - B0
            End If
            If E0 <= 0 And F0 > 0 Then
                G0 = A0 : H0 = C0 : A0 = H0 : C0 = G0
                G0 = B0 : H0 = D0 : B0 = H0 : D0 = G0
                E0 = C0 - A0 : F0 = D0 - B0
            End If
            I0 = F0 / E0 : J0 = E0 / F0
            K = i - 7
            If K < 0 Then K = 24 + K
            ' Labels count up here: i = 1 stores "0" in DS(18) and i = 7 stores "6" in DS(0),
            ' unlike the 24 - J labels of the other two variants.
            Heure = CStr(J)
            DS(K).Heure = Heure
            DssS(K).Heure = Heure
            ' Same clipping rules as the rising case in FormulesSavoieNORDNORD, with no discard
            ' step afterwards.
            If E0 >= 0 And F0 >= 0 Then
                DS(K).My = "/"
                M0 = 0.00000 : M1 = B0 + (AAx - A0) * I0
                If M1 >= AAy Then
                    DS(K).Dx1 = Format(M0, "#0.0000") : DssS(K).x1 = CSng(M0)
                    DS(K).Dy1 = Format(M1, "#0.0000") : DssS(K).y1 = CSng(M1)
                    DS(K).Origine = "Cg"
                End If
                If M1 < AAy Then
                    M1 = 0.00000 : M0 = A0 + (AAy - B0) * J0
                    DS(K).Dx1 = Format(M0, "#0.0000") : DssS(K).x1 = CSng(M0)
                    DS(K).Dy1 = Format(M1, "#0.0000") : DssS(K).y1 = CSng(M1)
                    DS(K).Origine = "Ci"
                End If
                N = CCx : N1 = B0 + (CCx - A0) * I0
                If N1 <= CCy Then
                    DS(K).Dx2 = Format(N, "#0.0000") : DssS(K).x2 = CSng(N)
                    DS(K).Dy2 = Format(N1, "#0.0000") : DssS(K).y2 = CSng(N1)
                    DS(K).Fin = "Cd"
                End If
                If N1 > CCy Then
                    N1 = CCy : N = A0 + (CCy - B0) * J0
                    DS(K).Dx2 = Format(N, "#0.0000") : DssS(K).x2 = CSng(N)
                    DS(K).Dy2 = Format(N1, "#0.0000") : DssS(K).y2 = CSng(N1)
                    DS(K).Fin = "Cs"
                End If
                DssS(K).Flag = 1
            End If

            ' Falling case clipped against BBy and DDy, again without any discard step.
            If E0 >= 0 And F0 < 0 Then
                DS(K).My = "/"
                M0 = 0.00000 : M1 = B0 + (AAx - A0) * I0
                If M1 <= BBy Then
                    DS(K).Dx1 = Format(M0, "#0.0000") : DssS(K).x1 = CSng(M0)
                    DS(K).Dy1 = Format(M1, "#0.0000") : DssS(K).y1 = CSng(M1)
                    DS(K).Origine = "Cg"
                End If
                If M1 > BBy Then
                    M1 = BBy : M0 = A0 + (BBy - B0) * J0
                    DS(K).Dx1 = Format(M0, "#0.0000") : DssS(K).x1 = CSng(M0)
                    DS(K).Dy1 = Format(M1, "#0.0000") : DssS(K).y1 = CSng(M1)
                    DS(K).Origine = "Cs"
                End If
                N = DDx : N1 = B0 + (DDx - A0) * I0
                If N1 >= DDy Then
                    DS(K).Dx2 = Format(N, "#0.0000") : DssS(K).x2 = CSng(N)
                    DS(K).Dy2 = Format(N1, "#0.0000") : DssS(K).y2 = CSng(N1)
                    DS(K).Fin = "Cd"
                End If
                If N1 < DDy Then
                    N1 = DDy : N = A0 + (DDy - B0) * J0
                    DS(K).Dx2 = Format(N, "#0.0000") : DssS(K).x2 = CSng(N)
                    DS(K).Dy2 = Format(N1, "#0.0000") : DssS(K).y2 = CSng(N1)
                    DS(K).Fin = "Ci"
                End If
                DssS(K).Flag = 1
            End If

            J += 1
        Next i
        ' The flags are set unconditionally, as in the other variants.
        flagHeuresSidéralesFait = True
        FlagHemiNord = True
    End Sub

    ''' <summary>
    ''' Variant combining the OmegaTOTAL rotation with StyleDroitinac centred on (XSdC, YSdC).
    ''' Segments past BBy or CCy are not wiped but marked "Out".
    ''' </summary>
    Private Sub FormulesSavoieNORDNORDinac()
        Dim i, K As Integer
        Dim D, J, J_ As Double
        Dim Heure As String
        Dim U, V, W, X, Y, Z As Double
        Dim AngleA, AngleC As Double
        Dim A0, B0, C0, D0, E0, F0, G0, H0, I0, J0, L, M0, N As Double
        Dim M1, N1 As Double
        Dim OmegaTOTAL As Double
        Dim SinOmegaTOTAL As Double
        Dim CosOmegaTOTAL As Double


        ' There is no flagSeptentrional branch here, so SinLat is left unchanged and OmegaTOTAL
        ' stays 0 when neither branch applies.
        If flagMatin = True Then
            If RécupDécli >= 90 * JP_DDR Then
                OmegaTOTAL = JP_Pi - RécupDécli
            End If
        End If
        If flagSoir = True Then
            If RécupDécli >= 90 * JP_DDR Then
                OmegaTOTAL = -(JP_Pi - RécupDécli)
            End If
        End If

        SinOmegaTOTAL = Math.Sin(OmegaTOTAL)
        CosOmegaTOTAL = Math.Cos(OmegaTOTAL)
        J_ = Math.Tan(JP_JUIN * JP_GR)  ' dans edr : è = JP_JUIN
        AngleA = 210 * JP_DDR : AngleC = 110 * JP_DDR
        upDS = 24
        J = 0
        ReDim DS(upDS)
        ReDim DssS(upDS)
        For i = 1 To upDS
            D = J * 15 * JP_DDR
            ' Here the cosine factor is CosOmegaTOTAL, as in
            ' FormulesSavoieNORDNORD.
            U = (SinOmegaTOTAL * Math.Sin(D - AngleA) + SinLat * CosOmegaTOTAL * Math.Cos(D - AngleA) - CosLat * CosOmegaTOTAL * J_ * Math.Sin(AngleA))
            V = (CosOmegaTOTAL * Math.Sin(D - AngleA) - SinLat * SinOmegaTOTAL * Math.Cos(D - AngleA) + CosLat * SinOmegaTOTAL * J_ * Math.Sin(AngleA))
            W = (-CosLat * Math.Cos(D - AngleA) - SinLat * J_ * Math.Sin(AngleA))
            A0 = (StyleDroitinac * (V / U)) + XSdC
            B0 = (StyleDroitinac * (W / U)) + YSdC
            X = (SinOmegaTOTAL * Math.Sin(D - AngleC) + SinLat * CosOmegaTOTAL * Math.Cos(D - AngleC) - CosLat * CosOmegaTOTAL * J_ * Math.Sin(AngleC))
            Y = (CosOmegaTOTAL * Math.Sin(D - AngleC) - SinLat * SinOmegaTOTAL * Math.Cos(D - AngleC) + CosLat * SinOmegaTOTAL * J_ * Math.Sin(AngleC))
            Z = (-CosLat * Math.Cos(D - AngleC) - SinLat * J_ * Math.Sin(AngleC))
            C0 = (StyleDroitinac * (Y / X)) + XSdC
            D0 = (StyleDroitinac * (Z / X)) + YSdC
            E0 = C0 - A0 : F0 = D0 - B0
            If E0 <= 0 And F0 <= 0 Then
                G0 = A0 : H0 = C0 : A0 = H0 : C0 = G0
                G0 = B0 : H0 = D0 : B0 = H0 : D0 = G0
                E0 = C0 - A0 : F0 = D0 - B0
            End If
            If E0 <= 0 And F0 > 0 Then
                G0 = A0 : H0 = C0 : A0 = H0 : C0 = G0
                G0 = B0 : H0 = D0 : B0 = H0 : D0 = G0
                E0 = C0 - A0 : F0 = D0 - B0
            End If
            I0 = F0 / E0 : J0 = E0 / F0
            K = i - 7
            If K < 0 Then K = 24 + K
            ' Same countdown labels as FormulesSavoieNORDNORD: i = 1 stores "24" in DS(18).
            L = 24 - J
            Heure = CStr(L)
            DS(K).Heure = Heure
            DssS(K).Heure = Heure

            If E0 >= 0 And F0 >= 0 Then
                DS(K).My = "/"
                M0 = 0.00000 : M1 = B0 + (AAx - A0) * I0
                If M1 >= AAy Then
                    DS(K).Dx1 = Format(M0, "#0.0000") : DssS(K).x1 = CSng(M0)
                    DS(K).Dy1 = Format(M1, "#0.0000") : DssS(K).y1 = CSng(M1)
                    DS(K).Origine = "Cg"
                End If
                If M1 < AAy Then
                    M1 = 0.00000 : M0 = A0 + (AAy - B0) * J0
                    DS(K).Dx1 = Format(M0, "#0.0000") : DssS(K).x1 = CSng(M0)
                    DS(K).Dy1 = Format(M1, "#0.0000") : DssS(K).y1 = CSng(M1)
                    DS(K).Origine = "Ci"
                End If
                N = CCx : N1 = B0 + (CCx - A0) * I0
                If N1 <= CCy Then
                    DS(K).Dx2 = Format(N, "#0.0000") : DssS(K).x2 = CSng(N)
                    DS(K).Dy2 = Format(N1, "#0.0000") : DssS(K).y2 = CSng(N1)
                    DS(K).Fin = "Cd"
                End If
                If N1 > CCy Then
                    N1 = CCy : N = A0 + (CCy - B0) * J0
                    DS(K).Dx2 = Format(N, "#0.0000") : DssS(K).x2 = CSng(N)
                    DS(K).Dy2 = Format(N1, "#0.0000") : DssS(K).y2 = CSng(N1)
                    DS(K).Fin = "Cs"
                End If
                ' A rising start above BBy marks the hour "Out": DssS coordinates become 0 and
                ' DssS(K).Heure becomes Nothing. The formatted DS text fields keep their values,
                ' and Flag is still set to 1 just below.
                If M1 > BBy Then
                    DssS(K).Heure = Nothing
                    M0 = 0.0 : M1 = 0.0 : N = 0.0 : N1 = 0.0
                    DssS(K).x1 = 0.0 : DssS(K).y1 = 0.0 : DssS(K).x2 = 0.0 : DssS(K).y2 = 0
                    DS(K).Origine = "Out"
                    DS(K).Fin = "Out"
                End If
                DssS(K).Flag = 1
            End If

            ' Falling case. Its clipping matches the other variants; only the final test differs.
            If E0 >= 0 And F0 < 0 Then
                DS(K).My = "/"
                M0 = 0.00000 : M1 = B0 + (AAx - A0) * I0
                If M1 <= BBy Then
                    DS(K).Dx1 = Format(M0, "#0.0000") : DssS(K).x1 = CSng(M0)
                    DS(K).Dy1 = Format(M1, "#0.0000") : DssS(K).y1 = CSng(M1)
                    DS(K).Origine = "Cg"
                End If
                If M1 > BBy Then
                    M1 = BBy : M0 = A0 + (BBy - B0) * J0
                    DS(K).Dx1 = Format(M0, "#0.0000") : DssS(K).x1 = CSng(M0)
                    DS(K).Dy1 = Format(M1, "#0.0000") : DssS(K).y1 = CSng(M1)
                    DS(K).Origine = "Cs"
                End If
                N = DDx : N1 = B0 + (DDx - A0) * I0
                If N1 >= DDy Then
                    DS(K).Dx2 = Format(N, "#0.0000") : DssS(K).x2 = CSng(N)
                    DS(K).Dy2 = Format(N1, "#0.0000") : DssS(K).y2 = CSng(N1)
                    DS(K).Fin = "Cd"
                End If
                If N1 < DDy Then
                    N1 = DDy : N = A0 + (DDy - B0) * J0
                    DS(K).Dx2 = Format(N, "#0.0000") : DssS(K).x2 = CSng(N)
                    DS(K).Dy2 = Format(N1, "#0.0000") : DssS(K).y2 = CSng(N1)
                    DS(K).Fin = "Ci"
                End If
                ' For falling segments, the end's y is tested against CCy instead, with the same
                ' "Out" marking and Flag still 1.
                If N1 > CCy Then
                    DssS(K).Heure = Nothing
                    M0 = 0.0 : M1 = 0.0 : N = 0.0 : N1 = 0.0
                    DssS(K).x1 = 0.0 : DssS(K).y1 = 0.0 : DssS(K).x2 = 0.0 : DssS(K).y2 = 0
                    DS(K).Origine = "Out"
                    DS(K).Fin = "Out"
                End If
                DssS(K).Flag = 1
            End If
            J += 1
        Next i
        ' Set even when some hours are marked "Out".
        flagHeuresSidéralesFait = True
        FlagHemiNord = True
    End Sub
End Class
