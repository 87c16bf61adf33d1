' Computes and tabulates, for each of 24 hours, a straight line through two projected points,
' clipped to a rectangular table, and shows the results with the dial parameters in two grids.
' FormulesSavoieSUDSUDinac fills the shared DS (formatted text) and DssS (numeric) arrays, one
' entry per hour. It draws on program-wide values such as SinLat, CosLat, StyleDroitinac and
' XSdC/YSdC, and on the edge fields AAx to DDy. The grid builders only read DS, so they must run
' after it: dgSidérales2 gets entries 0 to 11 and dgSidérales1 gets entries 12 to 23. RécupParam
' writes the dial's angles, style lengths and table dimensions into the labels and text boxes.
' CourbesENVELOPPESinac copies the TA and TG curves and keeps their end points.
Partial Public Class frmHeuresSidérales
    Inherits System.Windows.Forms.Form

#Region "DÉCLARATIONS"

    ''' <summary>
    ''' Used only as the meridian x value in the second header row of GrilleSidérales1 and
    ''' GrilleSidérales2; nothing here assigns it.
    ''' </summary>
    Dim CEx As Double
    ''' <summary>
    ''' Clipping limits: AAx is the x where each line starts, and AAy and BBy are the lower and
    ''' upper limits on that start. CCx/CCy are the end x and its upper y limit for rising lines,
    ''' and DDx/DDy are the same for falling lines.
    ''' </summary>
    Dim AAx, AAy, BBy, CCx, CCy, DDx, DDy As Double
    ''' <summary>
    ''' First point of the TG copy, set by CourbesENVELOPPESinac.
    ''' </summary>
    Dim xJuin, yJuin As Single
    ''' <summary>
    ''' Point at index upTGtab - 1 of the TG copy; left unchanged when upTGtab is 0.
    ''' </summary>
    Dim JuinX, JuinY As Single
    ''' <summary>
    ''' First point of the TA copy, set by CourbesENVELOPPESinac.
    ''' </summary>
    Dim xDécembre, yDécembre As Single
    ''' <summary>
    ''' Point at index upTAtab - 1 of the TA copy; left unchanged when upTAtab is 0.
    ''' </summary>
    Dim DécembreX, DécembreY As Single

    ''' <summary>
    ''' These labels and the text boxes below are filled by RécupParam from frmParamCadran and the
    ''' shared dial values.
    ''' </summary>
    Friend WithEvents lblLatitude As Label
    Friend WithEvents lblLongitude As Label
    Friend WithEvents lblDéclinaison As Label
    Friend WithEvents lblStyle As Label
    Friend WithEvents lblSousStylaire As Label
    Friend WithEvents lblStyleDroit As Label
    Friend WithEvents txtLargeurTab As TextBox
    Friend WithEvents txtHauteurTab As TextBox
    Friend WithEvents txtDSTBH As TextBox
    Friend WithEvents txtCentreBH As TextBox
    Friend WithEvents txtCentreBG As TextBox
    ''' <summary>
    ''' Shows DS entries 12 to 23, which are hours 18 through 5, via GrilleSidérales1 or
    ''' INACGrilleSidérales1.
    ''' </summary>
    Friend WithEvents dgSidérales1 As DataGridView
    Friend WithEvents lblSemestre1 As Label
    Friend WithEvents lblSemestre2 As Label
    ''' <summary>
    ''' Shows DS entries 0 to 11, which are hours 6 through 17, via GrilleSidérales2.
    ''' </summary>
    Friend WithEvents dgSidérales2 As DataGridView
    Friend WithEvents txtDSTBG As TextBox

#End Region
#Region "INAC"
    ''' <summary>
    ''' Fills DS and DssS for 24 hours. Each point is the pair of ratios Lsm2/Ls and Bs/Ls, scaled
    ''' by StyleDroitinac and offset by XSdC, YSdC. The two points are oriented so x never
    ''' decreases, and the line is clipped between x = AAx and the end edge, recording which side
    ''' each end meets.
    ''' </summary>
    Private Sub FormulesSavoieSUDSUDinac()
        Const Pi As Double = JP_Pi
        Dim i, j As Integer
        Dim th2, thh2 As Double
        Dim DecliCad, SinDeclicad, CosDeclicad As Double
        Dim TanDélat As Double
        Dim tCh, thC As Double
        Dim Ls, Bs As Double
        Dim Lsm2 As Double
        Dim Xh, Yh, Xch, Ych As Double
        Dim Xhch, Yhch As Double
        Dim AxAy, AyAx As Double
        Dim Hslat, Hsch As Double
        Dim StringHslat As String
        Dim xh1, xh2 As Double
        Dim Buffer As Double
        '*********************************Calculs sur les deux premier semestres de l'année
        '*********************************(hiver, printemps, été, automne)
        DecliCad = 0
        ' DecliCad stays 0 unless RécupDécli is at least Pi/2; then it becomes Pi minus
        ' RécupDécli, negative for the morning flag and positive for the evening flag. For
        ' example, RécupDécli = 0.75·Pi gives ∓0.25·Pi. If both flags are set, the evening sign
        ' wins because it is assigned last.
        If FlagMatin = True Then If RécupDécli >= Pi / 2 Then DecliCad = -(Pi - RécupDécli)
        If FlagSoir = True Then If RécupDécli >= Pi / 2 Then DecliCad = (Pi - RécupDécli)
        SinDeclicad = Math.Sin(DecliCad)
        CosDeclicad = Math.Cos(DecliCad)
        ' The Pi/200 factor means JP_DECE is read in grads, where 200 grads equal Pi.
        TanDélat = Math.Tan(JP_DECE * (Pi / 200))
        ' Two fixed offsets, 210° and 110° converted to radians, give the two points that define
        ' each hour's line.
        tCh = 210 * Pi / 180
        thC = 110 * Pi / 180
        ' upDS = 24 gives DS and DssS indices 0 to 24; the loop fills 0 to 23 and index 24 keeps
        ' its default.
        upDS = 24
        Hslat = 0
        ReDim DS(upDS)
        ReDim DssS(upDS)
        For j = 1 To upDS
            ' Hour to angle: 15 per hour, scaled by JP_DDR. Hslat runs 0 to 23 while j runs 1 to
            ' 24.
            Hsch = Hslat * 15 * JP_DDR
            ' Ls, Lsm2 and Bs at the 210° offset; the point is their ratio to Ls, so an Ls near
            ' zero sends the point far from the centre.
            Ls = SinDeclicad * Math.Sin(Hsch - tCh) + SinLat * CosDeclicad * Math.Cos(Hsch - tCh) - CosLat * CosDeclicad * TanDélat * Math.Sin(tCh)
            Lsm2 = CosDeclicad * Math.Sin(Hsch - tCh) - SinLat * SinDeclicad * Math.Cos(Hsch - tCh) + CosLat * SinDeclicad * TanDélat * Math.Sin(tCh)
            Bs = -CosLat * Math.Cos(Hsch - tCh) - SinLat * TanDélat * Math.Sin(tCh)
            Xh = StyleDroitinac * (Lsm2 / Ls) + XSdC
            Yh = StyleDroitinac * (Bs / Ls) + YSdC
            ' The same three expressions at the 110° offset give the second point.
            Ls = SinDeclicad * Math.Sin(Hsch - thC) + SinLat * CosDeclicad * Math.Cos(Hsch - thC) - CosLat * CosDeclicad * TanDélat * Math.Sin(thC)
            Lsm2 = CosDeclicad * Math.Sin(Hsch - thC) - SinLat * SinDeclicad * Math.Cos(Hsch - thC) + CosLat * SinDeclicad * TanDélat * Math.Sin(thC)
            Bs = -CosLat * Math.Cos(Hsch - thC) - SinLat * TanDélat * Math.Sin(thC)
            Xch = StyleDroitinac * (Lsm2 / Ls) + XSdC
            Ych = StyleDroitinac * (Bs / Ls) + YSdC
            'Calculs à la verticale des axes (A,â,C,D)
            AxAy = Xch - Xh
            AyAx = Ych - Yh
            '(C)
            If AxAy <= 0 And AyAx <= 0 Then
                'dx axe vertical
                'Attention: Les coordonnées sont calculées à la verticaledes axes (B,b)
                'ce qui revient à inverser les valeurs si on inverse l'affichage des axes (BG et BH)
                Buffer = Xch
                Xch = Xh
                Xh = Buffer
                Buffer = Ych
                Ych = Yh
                Yh = Buffer
                AxAy = Xch - Xh
                AyAx = Ych - Yh
            End If
            If AxAy <= 0 And AyAx > 0 Then
                'dy axe horizontal 
                'Attention: Les coordonnées sont calculées à l'horizontale des axes (B,b)
                'ce qui revient à inverser les valeurs si on inverse l'affichage des axes (BG et BH)
                Buffer = Xch
                Xch = Xh
                Xh = Buffer
                Buffer = Ych
                Ych = Yh
                Yh = Buffer
                AxAy = Xch - Xh
                AyAx = Ych - Yh
            End If
            ' xh1 is the y change per unit x and xh2 the x change per unit y. For example, dx = 20
            ' and dy = 40 give xh1 = 2 and xh2 = 0.5.
            xh1 = AyAx / AxAy
            xh2 = AxAy / AyAx
            ' Index i holds hour (i + 6) mod 24: j = 1 (0 h) goes to 18, j = 7 (6 h) to 0, and j =
            ' 24 (23 h) to 17.
            i = j - 7
            If i < 0 Then i = 24 + i
            ' The stored label is the bare hour number; the grids append " h.".
            StringHslat = CStr(Hslat)
            DS(i).Heure = StringHslat
            DssS(i).Heure = StringHslat
            'Affectation des heures sur les cotés et la méridienne du gnomonique
            'ou du stéréographique
            'Méridienne
            If AxAy >= 0 And AyAx >= 0 Then
                DS(i).My = "/"
                thh2 = 0
                th2 = Yh + (AAx - Xh) * xh1
                If th2 >= AAy Then
                    DS(i).Dx1 = Format(thh2, "#0.0000")
                    DssS(i).x1 = thh2
                    DS(i).Dy1 = Format(th2, "#0.0000")
                    DssS(i).y1 = th2
                    DS(i).Origine = "Cg"
                End If
                If th2 < AAy Then
                    th2 = 0
                    thh2 = Xh + (AAy - Yh) * xh2
                    DS(i).Dx1 = Format(thh2, "#0.0000")
                    DssS(i).x1 = thh2
                    DS(i).Dy1 = Format(th2, "#0.0000")
                    DssS(i).y1 = th2
                    DS(i).Origine = "Ci"
                End If
                ' End at x = CCx: if y there does not exceed CCy, the line leaves by the right
                ' side (Cd); otherwise y is clamped to CCy and the line leaves by the upper side
                ' (Cs).
                Xhch = CCx
                Yhch = Yh + (CCx - Xh) * xh1
                If Yhch <= CCy Then
                    DS(i).Dx2 = Format(Xhch, "#0.0000")
                    DssS(i).x2 = Xhch
                    DS(i).Dy2 = Format(Yhch, "#0.0000")
                    DssS(i).y2 = Yhch
                    DS(i).Fin = "Cd"
                End If
                If Yhch > CCy Then
                    Yhch = CCy
                    Xhch = Xh + (CCy - Yh) * xh2
                    DS(i).Dx2 = Format(Xhch, "#0.0000")
                    DssS(i).x2 = Xhch
                    DS(i).Dy2 = Format(Yhch, "#0.0000")
                    DssS(i).y2 = Yhch
                    DS(i).Fin = "Cs"
                End If
                ' A start above BBy puts the hour out of the table. DssS loses its label and
                ' coordinates and DS marks both ends Out, while the DS strings written above stay
                ' as they are.
                If th2 > BBy Then
                    DssS(i).Heure = Nothing
                    thh2 = 0
                    th2 = 0
                    Xhch = 0
                    Yhch = 0
                    DssS(i).x1 = 0
                    DssS(i).y1 = 0
                    DssS(i).x2 = 0
                    DssS(i).y2 = 0
                    DS(i).Origine = "Out"
                    DS(i).Fin = "Out"
                End If
                ' Flag = 1 is set for every hour in this branch, including Out hours.
                DssS(i).Flag = 1
            End If
            ' Falling line: the start at x = AAx is checked against the upper limit BBy and
            ' clamped to it (Cs) when above. The end at x = DDx is checked against the lower limit
            ' DDy and clamped to it (Ci) when below.
            If AxAy >= 0 And AyAx < 0 Then
                DS(i).My = "/"
                thh2 = 0
                th2 = Yh + (AAx - Xh) * xh1
                If th2 <= BBy Then
                    DS(i).Dx1 = Format(thh2, "#0.0000")
                    DssS(i).x1 = thh2
                    DS(i).Dy1 = Format(th2, "#0.0000")
                    DssS(i).y1 = th2
                    DS(i).Origine = "Cg"
                End If
                If th2 > BBy Then
                    th2 = BBy
                    thh2 = Xh + (BBy - Yh) * xh2
                    DS(i).Dx1 = Format(thh2, "#0.0000")
                    DssS(i).x1 = thh2
                    DS(i).Dy1 = Format(th2, "#0.0000")
                    DssS(i).y1 = th2
                    DS(i).Origine = "Cs"
                End If
                Xhch = DDx
                Yhch = Yh + (DDx - Xh) * xh1
                If Yhch >= DDy Then
                    DS(i).Dx2 = Format(Xhch, "#0.0000")
                    DssS(i).x2 = Xhch
                    DS(i).Dy2 = Format(Yhch, "#0.0000")
                    DssS(i).y2 = Yhch
                    DS(i).Fin = "Cd"
                End If
                If Yhch < DDy Then
                    Yhch = DDy
                    Xhch = Xh + (DDy - Yh) * xh2
                    DS(i).Dx2 = Format(Xhch, "#0.0000")
                    DssS(i).x2 = Xhch
                    DS(i).Dy2 = Format(Yhch, "#0.0000")
                    DssS(i).y2 = Yhch
                    DS(i).Fin = "Ci"
                End If
                ' In this branch the Out test compares the end y with CCy, not the start with BBy.
                If Yhch > CCy Then
                    DssS(i).Heure = Nothing
                    thh2 = 0
                    th2 = 0
                    Xhch = 0
                    Yhch = 0
                    DssS(i).x1 = 0
                    DssS(i).y1 = 0
                    DssS(i).x2 = 0
                    DssS(i).y2 = 0
                    DS(i).Origine = "Out"
                    DS(i).Fin = "Out"
                End If
                DssS(i).Flag = 1
            End If
            ' Moves to the next hour; Hslat stays equal to j - 1.
            Hslat += 1
        Next
        ' Both flags are set once all 24 entries are stored.
        FlagHeuresSidéralesFait = True
        FlagHemiSud = True
    End Sub
    ''' <summary>
    ''' Builds the parameter labels. Each angle's degree, minute and second boxes are read from
    ''' frmParamCadran, zero or blank parts are shown as 0, and a suffix is picked from the
    ''' hemisphere and direction flags.
    ''' </summary>
    Private Sub RécupParam()
        Dim A, B, C As String
        Dim Somme As Double
        ' Tx6 holds the suffix; if both hemisphere flags are set, _Sud wins because it is assigned
        ' second.
        If FlagHemiNord = True Then Tx6 = "_Nord"
        If FlagHemiSud = True Then Tx6 = "_Sud"
        Tx3 = frmParamCadran.txtLatDeg.Text
        Tx4 = frmParamCadran.txtLatMin.Text
        Tx5 = frmParamCadran.txtLatSec.Text
        ' Somme only tests whether all three parts are zero, to show _Equateur instead of a
        ' hemisphere. Val returns 0 for empty or non-numeric text, so blank boxes count as zero.
        Somme = Val(Tx3) + Val(Tx4) + Val(Tx5)
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        If Not Somme = 0 Then lblLatitude.Text = "Latitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
        If Somme = 0 Then lblLatitude.Text = "Latitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & "_Equateur"
        If flagEst = True Then Tx6 = "_Est"
        If flagEst = False Then Tx6 = "_Ouest"
        Tx3 = frmParamCadran.txtLongDeg.Text
        Tx4 = frmParamCadran.txtLongMin.Text
        Tx5 = frmParamCadran.txtLongSec.Text
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        Somme = Val(Tx3) + Val(Tx4) + Val(Tx5)
        If Not Somme = 0 Then lblLongitude.Text = "Longitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
        If Somme = 0 Then lblLongitude.Text = "Longitude: " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''"
        ' When Déclinaison is exactly 0, neither line runs and Tx6 keeps the longitude suffix; a
        ' zero sum shows _Méridional instead.
        If Déclinaison < 0 Then Tx6 = "_Est"
        If Déclinaison > 0 Then Tx6 = "_Ouest"
        Tx3 = frmParamCadran.txtDécliDeg.Text
        Tx4 = frmParamCadran.txtDécliMin.Text
        Tx5 = frmParamCadran.txtDécliSec.Text
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        Somme = Val(Tx3) + Val(Tx4) + Val(Tx5)
        ' Austral and Septentrional override the east/west suffix; with both set, Septentrional is
        ' written last and is the one shown.
        If flagAustral = True Then lblDéclinaison.Text = "Déclinaison " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & "_Austral"
        If flagSeptentrional = True Then lblDéclinaison.Text = "Déclinaison " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & "_Septentrional"
        If flagAustral = False And flagSeptentrional = False Then
            If Not Somme = 0 Then lblDéclinaison.Text = "Déclinaison " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & Tx6
            If Somme = 0 Then lblDéclinaison.Text = "Déclinaison " & Tx3 & "°" & Tx4 & "'" & Tx5 & "''" & "_Méridional"
        End If
        ' Somme is reused to hold St, Sst and Sd in turn, each shown with four decimals.
        Somme = St
        A = Format(Somme, "#0.0000")
        lblStyle.Text = "Style:" & A
        Somme = Sst
        B = Format(Somme, "#0.0000")
        lblSousStylaire.Text = "Sous stylaire:" & B
        Somme = Sd
        C = Format(Somme, "#0.0000")
        lblStyleDroit.Text = "style droit:" & C
        ' Only the captions swap between hemispheres; each grid always shows the same DS range.
        If FlagHemiNord = True Then
            lblSemestre1.Text = "Hiver et printemps."
            lblSemestre2.Text = "Eté et automne."
        End If
        If FlagHemiSud = True Then
            lblSemestre1.Text = "Eté et automne."
            lblSemestre2.Text = "Hiver et printemps."
        End If
        ' Table size uses three decimals, while axis centres and distances use four.
        txtLargeurTab.Text = Format(LargeurTable, "#0.000")
        txtHauteurTab.Text = Format(HauteurTable, "#0.000")
        'Affichage des axes et dimensions
        txtCentreBG.Text = Format(CbG, "#0.0000")
        txtCentreBH.Text = Format(CbH, "#0.0000")
        txtDSTBG.Text = Format(SDbG, "#0.0000")
        txtDSTBH.Text = Format(SDbH, "#0.0000")
    End Sub
    ''' <summary>
    ''' Copies the TA and TG point lists into TAtabInacSid and TGtabInacSid, resized to the same
    ''' upper bounds. It then keeps the first point and the point at index up - 1 of each in the
    ''' December (TA) and June (TG) fields.
    ''' </summary>
    Private Sub CourbesENVELOPPESinac()
        Dim i As Integer
        upTAtab = upTA
        upTGtab = upTG
        ReDim TAtabInacSid(upTAtab)
        ReDim TGtabInacSid(upTGtab)
        For i = 0 To upTA
            TAtabInacSid(i).X = TA(i).X
            TAtabInacSid(i).Y = TA(i).Y
        Next
        For i = 0 To upTG
            TGtabInacSid(i).X = TG(i).X
            TGtabInacSid(i).Y = TG(i).Y
        Next
        xDécembre = TAtabInacSid(0).X
        yDécembre = TAtabInacSid(0).Y
        ' With an upper bound of 0, index up - 1 would be -1, so the end point keeps its previous
        ' value.
        If upTAtab <> 0 Then
            DécembreX = TAtabInacSid(upTAtab - 1).X
            DécembreY = TAtabInacSid(upTAtab - 1).Y
        End If
        xJuin = TGtabInacSid(0).X
        yJuin = TGtabInacSid(0).Y
        If upTGtab <> 0 Then
            JuinX = TGtabInacSid(upTGtab - 1).X
            JuinY = TGtabInacSid(upTGtab - 1).Y
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds dgSidérales1 with six columns and three header rows, then adds one row per DS entry
    ''' from 12 to upDS - 1 (hours 18 to 5).
    ''' </summary>
    Private Sub GrilleSidérales1()

        Dim i As Integer
        Dim xs, ys, xe, ye, zy As String

        With dgSidérales1.DefaultCellStyle
            .BackColor = Color.FromArgb(224, 224, 224)
            .ForeColor = Color.Black
            .SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgSidérales1
            ' Zero counts empty the grid, so repeated calls do not append to old rows.
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False '(invisible les en têtes des colonnes)
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgSidérales1
            .ColumnCount = 6
        End With
        With dgSidérales1.Rows
            .Add(New Object() {" Heure ", " Côté gauche ", " Côté supérieur ", " Méridienne ", " Côté droit  ", " Côté inférieur "})
            ' Second row gives each column's fixed edge: left x = 0, top y = BBy, meridian x =
            ' CEx, right x = CCx, bottom y = DDy. The third row says which coordinate the column
            ' lists.
            .Add(New Object() {"", "x= 0.0000", "y= " & Format(BBy, "#0.0000"), "x= " & Format(CEx, "#0.0000"), "x= " & Format(CCx, "#0.0000"), "y= " & Format(DDy, "#0.0000")})
            .Add(New Object() {"*", "Y", "X", "Y", "Y", "X"})
            'len-25 15/09/2022
            For i = 12 To upDS - 1
                ' Every column starts as "--". Cg and Cd put a y in the left or right column,
                ' while Ci and Cs put an x in the bottom or top column. When both ends meet the
                ' same side, the end value overwrites the start.
                xs = "--"
                xe = "--"
                ys = "--"
                ye = "--"
                zy = "--"
                If DS(i).Origine = "Cg" Then xs = "y= " & DS(i).Dy1
                If DS(i).Origine = "Ci" Then ye = "x= " & DS(i).Dx1
                If DS(i).Origine = "Cs" Then xe = "x= " & DS(i).Dx1
                If DS(i).Fin = "Cd" Then ys = "y= " & DS(i).Dy2
                If DS(i).Fin = "Ci" Then ye = "x= " & DS(i).Dx2
                If DS(i).Fin = "Cs" Then xe = "x= " & DS(i).Dx2
                ' My is "/" for every computed hour, so the meridian column shows "y= /"; an Out
                ' entry matches no side code and shows "--" in the side columns.
                If Not DS(i).My = "" Then
                    zy = "y= " & DS(i).My
                End If
                .Add(New Object() {DS(i).Heure & " h.", xs, xe, zy, ys, ye})
            Next
        End With
    End Sub
    ''' <summary>
    ''' Same layout as GrilleSidérales1, but on dgSidérales2 and for DS entries 0 to 11 (hours 6 to
    ''' 17).
    ''' </summary>
    Private Sub GrilleSidérales2()

        Dim i As Integer
        Dim xs, ys, xe, ye, zy As String

        With dgSidérales2.DefaultCellStyle
            .BackColor = Color.FromArgb(224, 224, 224)
            .ForeColor = Color.Black
            .SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgSidérales2
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False '(invisible les en têtes des colonnes)
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgSidérales2
            .ColumnCount = 6
        End With

        With dgSidérales2.Rows

            .Add(New Object() {" Heure ", " Côté gauche ", " Côté supérieur ", " Méridienne ", " Côté droit  ", " Côté inférieur "})
            .Add(New Object() {"", "x= 0.0000", "y= " & Format(BBy, "#0.0000"), "x= " & Format(CEx, "#0.0000"), "x= " & Format(CCx, "#0.0000"), "y= " & Format(DDy, "#0.0000")})
            .Add(New Object() {"*", "Y", "X", "Y", "Y", "X"})
            ' The fixed range 0 to 11 complements the 12 to upDS - 1 range of dgSidérales1.
            For i = 0 To 11
                xs = "--"
                xe = "--"
                ys = "--"
                ye = "--"
                zy = "--"
                If DS(i).Origine = "Cg" Then xs = "y= " & DS(i).Dy1
                If DS(i).Origine = "Ci" Then ye = "x= " & DS(i).Dx1
                If DS(i).Origine = "Cs" Then xe = "x= " & DS(i).Dx1
                If DS(i).Fin = "Cd" Then ys = "y= " & DS(i).Dy2
                If DS(i).Fin = "Ci" Then ye = "x= " & DS(i).Dx2
                If DS(i).Fin = "Cs" Then xe = "x= " & DS(i).Dx2
                If Not DS(i).My = "" Then
                    zy = "y= " & DS(i).My
                End If
                .Add(New Object() {DS(i).Heure & " h.", xs, xe, zy, ys, ye})
            Next
        End With

    End Sub
    ''' <summary>
    ''' Variant of GrilleSidérales1 that shows "/" as the meridian x in the header and writes a row
    ''' of dashes for hours marked Out.
    ''' </summary>
    Private Sub INACGrilleSidérales1()

        Dim i As Integer
        Dim xs, ye, ys, xe, zy As String

        With dgSidérales1.DefaultCellStyle
            .BackColor = Color.FromArgb(224, 224, 224)
            .ForeColor = Color.Black
            .SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgSidérales1
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False '(invisible les en têtes des colonnes)
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With
        With dgSidérales1
            .ColumnCount = 6
        End With
        With dgSidérales1.Rows
            .Add(New Object() {" Heure ", " Côté gauche ", " Côté supérieur ", " Méridienne ", " Côté droit  ", " Côté inférieur "})
            .Add(New Object() {"", "x= 0.0000", "y= " & Format(BBy, "#0.0000"), "x= " & "/", "x= " & Format(CCx, "#0.0000"), "y= " & Format(DDy, "#0.0000")})
            .Add(New Object() {"*", "Y", "X", "Y", "Y", "X"})
            For i = 12 To upDS - 1
                xs = "--"
                xe = "--"
                ys = "--"
                ye = "--"
                zy = "--"
                'len-26 15/09/2022
                If DS(i).Origine = "Cg" Then xs = "y= " & DS(i).Dy1
                If DS(i).Origine = "Ci" Then ye = "x= " & DS(i).Dx1
                If DS(i).Origine = "Cs" Then xe = "x= " & DS(i).Dx1
                ' These Out tests reset columns that are already "--"; the row choice below
                ' handles Out hours.
                If DS(i).Origine = "Out" Then xe = "--"
                If DS(i).Fin = "Cd" Then ys = "y= " & DS(i).Dy2
                If DS(i).Fin = "Ci" Then ye = "x= " & DS(i).Dx2
                If DS(i).Fin = "Cs" Then xe = "x= " & DS(i).Dx2
                If DS(i).Fin = "Out" Then ys = "--"
                If Not DS(i).My = "" Then
                    zy = "y= " & DS(i).My
                End If
                ' A row is added only when neither end or both ends are Out; an Out hour keeps its
                ' label and shows "--" in every column.
                If Not DS(i).Origine = "Out" And Not DS(i).Fin = "Out" Then
                    .Add(New Object() {DS(i).Heure & " h.", xs, xe, zy, ys, ye})
                End If
                If DS(i).Origine = "Out" And DS(i).Fin = "Out" Then
                    .Add(New Object() {DS(i).Heure & " h.", "--", "--", "--", "--", "--"})
                End If
            Next
        End With
    End Sub
#End Region

End Class
