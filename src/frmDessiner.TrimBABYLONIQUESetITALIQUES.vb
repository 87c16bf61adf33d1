' Clips two sets of 25 hour lines, read from HBabylo and HItaliq, to a rectangle taken from
' DssTabH and inset by 0.01, then pairs each kept segment's midpoint with its hour value. Each
' trim routine compacts one array in two passes: first against the left and right edges, then
' against the bottom and top. Three helpers each compute one edge intersection into the shared
' fields Angle, ix and iy, using whichever bounds were set last. The menu handlers switch the form
' to the table view by resetting the display flags, hiding the other picture boxes and setting the
' season and hour-line flags. They then call PicTableParamètres, refresh picHTU_HML and dispose g,
' in that order.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Partial Public Class frmDessiner
    Inherits Form

#Region "Pic"

#End Region

#Region "Format Découpage"
    ''' <summary>
    ''' Reads its input from HBabylo and DssTabH and writes TabBabylo, upTabBabylo, NumTabBabylo,
    ''' upNumTabBabylo and the four shared bounds.
    ''' </summary>
    Private Sub TrimBABYLONIQUES()
        ' The bounds sit 0.01 inside the frame, so the strict comparisons below count a point
        ' lying on the frame line as outside.
        xGauche = DssTabH(1).x1 + 0.01
        xDroite = DssTabH(4).x1 - 0.01
        yBas = DssTabH(1).y1 + 0.01
        yTop = DssTabH(1).y2 - 0.01
        ' The upper bound 25 gives 26 slots, enough for 25 source lines, since each line adds at
        ' most one entry in this pass.
        upTabBabylo = 25
        ReDim TabBabylo(upTabBabylo)
        Dim n As Integer = 0
        Dim Ax, Ay, Bx, By As Single
        For i As Integer = 0 To 24
            ' A line runs from the first point of column 0 to the second point of column 1 of the
            ' same row.
            If HBabylo(i, 0).NH <> Nothing Then
                ' The hour is written to slot n before the line is tested; if no case keeps the
                ' line, n does not advance and the next kept line overwrites it.
                TabBabylo(n).heure = HBabylo(i, 0).NH
                Ax = HBabylo(i, 0).x1
                Ay = HBabylo(i, 0).y1
                Bx = HBabylo(i, 1).x2
                By = HBabylo(i, 1).y2
            Else
                Ax = Nothing
                Bx = Nothing
            End If

            ' For a Single, Nothing is 0, so a start or end x of exactly 0 also drops the line,
            ' not only a missing hour.
            If Ax = Nothing Or Bx = Nothing Then Continue For

            Dim X As Double
            Dim Y As Double
            Dim s As Single
            ' The five horizontal cases exclude one another when xGauche is below xDroite, so a
            ' line adds at most one entry; a line lying wholly left or wholly right matches none
            ' and is dropped.
            If Ax > xGauche And Ax < xDroite Then
                If Bx > xGauche And Bx < xDroite Then
                    TabBabylo(n).x1 = Ax
                    TabBabylo(n).y1 = Ay
                    TabBabylo(n).x2 = Bx
                    TabBabylo(n).y2 = By
                    n += 1
                End If
            End If
            If Ax < xGauche And Bx > xGauche Then
                ' A line crossing both side edges is cut at both here, so it adds one entry.
                X = Bx - Ax
                Y = By - Ay
                ' Example with xGauche 1, A (-1,2) and B (3,6): s = 4/4 = 1 and y1 = 2 + (1 -
                ' -1)*1 = 4, so the segment becomes (1,4) to (3,6).
                s = Y / X
                TabBabylo(n).x1 = xGauche
                TabBabylo(n).y1 = Ay + (xGauche - Ax) * s
                TabBabylo(n).x2 = Bx
                TabBabylo(n).y2 = By
                If Bx > xDroite Then
                    TabBabylo(n).x2 = xDroite
                    TabBabylo(n).y2 = Ay + (xDroite - Ax) * s
                End If
                n += 1
            End If

            ' Handles the line drawn right to left; the left edge becomes the end point, and if A
            ' is also past xDroite the start moves onto the right edge.
            If Ax > xGauche And Bx < xGauche Then
                X = Ax - Bx
                Y = Ay - By
                s = Y / X
                TabBabylo(n).x1 = Ax
                TabBabylo(n).y1 = Ay
                TabBabylo(n).x2 = xGauche
                TabBabylo(n).y2 = By + (xGauche - Bx) * s
                If Ax > xDroite Then
                    TabBabylo(n).x1 = xDroite
                    TabBabylo(n).y1 = By + (xDroite - Bx) * s
                End If
                n += 1
            End If
            ' Uses >= so a start exactly on xGauche is clipped here, while the first case needs it
            ' strictly inside.
            If Ax >= xGauche And Ax < xDroite And Bx > xDroite Then
                X = Bx - Ax
                Y = By - Ay
                s = Y / X
                TabBabylo(n).x1 = Ax
                TabBabylo(n).y1 = Ay
                TabBabylo(n).x2 = xDroite
                TabBabylo(n).y2 = Ay + (xDroite - Ax) * s
                n += 1
            End If

            ' Mirror of the previous case for a line whose start lies past the right edge.
            If Ax > xDroite And Bx < xDroite And Bx >= xGauche Then
                X = Ax - Bx
                Y = Ay - By
                s = Y / X
                TabBabylo(n).x1 = xDroite
                TabBabylo(n).y1 = By + (xDroite - Bx) * s
                TabBabylo(n).x2 = Bx
                TabBabylo(n).y2 = By
                n += 1
            End If
        Next

        upTabBabylo = n
        ReDim Preserve TabBabylo(upTabBabylo)
        n = 0
        ' The array is compacted in place: a read entry adds at most one kept entry and i only
        ' grows, so n never passes i and no slot is overwritten before it is read.
        For i As Integer = 0 To upTabBabylo
            Ax = TabBabylo(i).x1
            Ay = TabBabylo(i).y1
            Bx = TabBabylo(i).x2
            By = TabBabylo(i).y2
            ' As in the first pass, the copied hour stays in slot n only if one of the cases below
            ' keeps the entry.
            TabBabylo(n).heure = TabBabylo(i).heure
            Dim X As Double = Bx - Ax
            Dim Y As Double = By - Ay

            If Ax < xGauche And Bx < xGauche Then i += 1
            If Ax > xDroite And Bx > xDroite Then i += 1

            ' The vertical cases mirror the horizontal ones but use s = dx/dy to find x on a
            ' horizontal edge; an entry wholly above yTop matches none and is dropped.
            If Ay > yBas And Ay < yTop Then
                If By > yBas And By < yTop Then
                    TabBabylo(n).x1 = Ax
                    TabBabylo(n).y1 = Ay
                    TabBabylo(n).x2 = Bx
                    TabBabylo(n).y2 = By
                    n += 1
                End If
            End If

            If Ay < yBas And By > yBas Then
                X = Bx - Ax
                Y = By - Ay
                ' Example with yBas 1, A (2,-1) and B (6,3): s = 4/4 = 1 and x1 = 2 + (1 - -1)*1 =
                ' 4, so the segment starts at (4,1).
                Dim s As Single = X / Y
                TabBabylo(n).x1 = Ax + (yBas - Ay) * s
                TabBabylo(n).y1 = yBas
                TabBabylo(n).x2 = Bx
                TabBabylo(n).y2 = By
                If By > yTop Then
                    TabBabylo(n).x2 = Ax + (yTop - Ay) * s
                    TabBabylo(n).y2 = yTop
                End If
                n += 1
            End If

            ' Handles the line drawn downward; the bottom edge becomes the end point, and if A is
            ' also above yTop the start moves onto the top edge.
            If Ay > yBas And By < yBas Then
                X = Ax - Bx
                Y = Ay - By
                Dim s As Single = X / Y
                TabBabylo(n).x1 = Ax
                TabBabylo(n).y1 = Ay
                TabBabylo(n).x2 = Bx + (yBas - By) * s
                TabBabylo(n).y2 = yBas
                If Ay > yTop Then
                    TabBabylo(n).x1 = Bx + (yTop - By) * s
                    TabBabylo(n).y1 = yTop
                End If
                n += 1
            End If

            If Ay >= yBas And Ay < yTop And By > yTop Then
                X = Bx - Ax
                Y = By - Ay
                Dim s As Single = X / Y
                TabBabylo(n).x1 = Ax
                TabBabylo(n).y1 = Ay
                TabBabylo(n).x2 = Ax + (yTop - Ay) * s
                TabBabylo(n).y2 = yTop
                n += 1
            End If

            If Ay > yTop And By < yTop And By >= yBas Then
                X = Ax - Bx
                Y = Ay - By
                Dim s As Single = X / Y
                TabBabylo(n).x1 = Bx + (yTop - By) * s
                TabBabylo(n).y1 = yTop
                TabBabylo(n).x2 = Bx
                TabBabylo(n).y2 = By
                n += 1
            End If

            ' An entry lying at or below yBas is kept as an all-zero segment, so its slot and hour
            ' remain in the table; the midpoint pass below clears its hour.
            If Ay <= yBas And By < yBas Then
                TabBabylo(n).x1 = 0
                TabBabylo(n).y1 = 0
                TabBabylo(n).x2 = 0
                TabBabylo(n).y2 = 0
                n += 1
            End If
        Next

        upTabBabylo = n
        ReDim Preserve TabBabylo(upTabBabylo)
        upNumTabBabylo = n
        ' NumTabBabylo uses the same inclusive bound, so index i in both arrays refers to the same
        ' segment.
        ReDim NumTabBabylo(upNumTabBabylo)
        For i As Integer = 0 To upTabBabylo
            NumTabBabylo(i).H = TabBabylo(i).heure
            ' Midpoint of the clipped segment, for example (1,4) and (3,6) give (2,5).
            NumTabBabylo(i).x = (TabBabylo(i).x1 + TabBabylo(i).x2) / 2
            NumTabBabylo(i).y = (TabBabylo(i).y1 + TabBabylo(i).y2) / 2
            ' A midpoint exactly at the origin clears the hour; this catches the zero
            ' placeholders, and a real segment centred on the origin loses its hour too.
            If NumTabBabylo(i).x = 0 And NumTabBabylo(i).y = 0 Then NumTabBabylo(i).H = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Same clipping as TrimBABYLONIQUES, applied to HItaliq and writing TabItali and NumTabItali;
    ''' a change to one routine must be mirrored in the other.
    ''' </summary>
    Private Sub TrimITALIQUES()
        ' The bounds are recomputed from DssTabH here, so the two trim routines can run in either
        ' order.
        xGauche = DssTabH(1).x1 + 0.01
        xDroite = DssTabH(4).x1 - 0.01
        yBas = DssTabH(1).y1 + 0.01
        yTop = DssTabH(1).y2 - 0.01
        upTabItali = 25
        ReDim TabItali(upTabItali)
        Dim n As Integer = 0
        Dim Ax, Ay, Bx, By As Single
        For i As Integer = 0 To 24
            If HItaliq(i, 0).NH <> Nothing Then
                TabItali(n).heure = HItaliq(i, 0).NH
                Ax = HItaliq(i, 0).x1
                Ay = HItaliq(i, 0).y1
                Bx = HItaliq(i, 1).x2
                By = HItaliq(i, 1).y2
            Else
                Ax = Nothing
                Bx = Nothing
            End If

            ' As above, an x of exactly 0 counts as Nothing and drops the line.
            If Ax = Nothing Or Bx = Nothing Then Continue For

            Dim X As Double
            Dim Y As Double
            Dim s As Single
            If Ax > xGauche And Ax < xDroite Then
                If Bx > xGauche And Bx < xDroite Then
                    TabItali(n).x1 = Ax
                    TabItali(n).y1 = Ay
                    TabItali(n).x2 = Bx
                    TabItali(n).y2 = By
                    n += 1
                End If
            End If

            If Ax < xGauche And Bx > xGauche Then
                X = Bx - Ax
                Y = By - Ay
                s = Y / X
                TabItali(n).x1 = xGauche
                TabItali(n).y1 = Ay + (xGauche - Ax) * s
                TabItali(n).x2 = Bx
                TabItali(n).y2 = By
                If Bx > xDroite Then
                    TabItali(n).x2 = xDroite
                    TabItali(n).y2 = Ay + (xDroite - Ax) * s
                End If
                n += 1
            End If

            If Ax > xGauche And Bx < xGauche Then
                X = Ax - Bx
                Y = Ay - By
                s = Y / X
                TabItali(n).x1 = Ax
                TabItali(n).y1 = Ay
                TabItali(n).x2 = xGauche
                TabItali(n).y2 = By + (xGauche - Bx) * s
                If Ax > xDroite Then
                    TabItali(n).x1 = xDroite
                    TabItali(n).y1 = By + (xDroite - Bx) * s
                End If
                n += 1
            End If
            If Ax >= xGauche And Ax < xDroite And Bx > xDroite Then
                X = Bx - Ax
                Y = By - Ay
                s = Y / X
                TabItali(n).x1 = Ax
                TabItali(n).y1 = Ay
                TabItali(n).x2 = xDroite
                TabItali(n).y2 = Ay + (xDroite - Ax) * s
                n += 1
            End If
            If Ax > xDroite And Bx < xDroite And Bx >= xGauche Then
                X = Ax - Bx
                Y = Ay - By
                s = Y / X
                TabItali(n).x1 = xDroite
                TabItali(n).y1 = By + (xDroite - Bx) * s
                TabItali(n).x2 = Bx
                TabItali(n).y2 = By
                n += 1
            End If
        Next

        upTabItali = n
        ReDim Preserve TabItali(upTabItali)
        n = 0
        ' In-place compaction with the write index never ahead of the read index, as in the
        ' Babylonian pass.
        For i As Integer = 0 To upTabItali
            Ax = TabItali(i).x1
            Ay = TabItali(i).y1
            Bx = TabItali(i).x2
            By = TabItali(i).y2
            TabItali(n).heure = TabItali(i).heure
            Dim X As Double = Bx - Ax
            Dim Y As Double = By - Ay

            If Ax < xGauche And Bx < xGauche Then i += 1
            If Ax > xDroite And Bx > xDroite Then i += 1

            If Ay > yBas And Ay < yTop Then
                If By > yBas And By < yTop Then
                    TabItali(n).x1 = Ax
                    TabItali(n).y1 = Ay
                    TabItali(n).x2 = Bx
                    TabItali(n).y2 = By
                    n += 1
                End If
            End If
            If Ay < yBas And By > yBas Then
                X = Bx - Ax
                Y = By - Ay
                Dim s As Single = X / Y
                TabItali(n).x1 = Ax + (yBas - Ay) * s
                TabItali(n).y1 = yBas
                TabItali(n).x2 = Bx
                TabItali(n).y2 = By
                If By > yTop Then
                    TabItali(n).x2 = Ax + (yTop - Ay) * s
                    TabItali(n).y2 = yTop
                End If
                n += 1
            End If
            If Ay > yBas And By < yBas Then
                X = Ax - Bx
                Y = Ay - By
                Dim s As Single = X / Y
                TabItali(n).x1 = Ax
                TabItali(n).y1 = Ay
                TabItali(n).x2 = Bx + (yBas - By) * s
                TabItali(n).y2 = yBas
                If Ay > yTop Then
                    TabItali(n).x1 = Bx + (yTop - By) * s
                    TabItali(n).y1 = yTop
                End If
                n += 1
            End If
            If Ay >= yBas And Ay < yTop And By > yTop Then
                X = Bx - Ax
                Y = By - Ay
                Dim s As Single = X / Y
                TabItali(n).x1 = Ax
                TabItali(n).y1 = Ay
                TabItali(n).x2 = Ax + (yTop - Ay) * s
                TabItali(n).y2 = yTop
                n += 1
            End If
            If Ay > yTop And By < yTop And By >= yBas Then
                X = Ax - Bx
                Y = Ay - By
                Dim s As Single = X / Y
                TabItali(n).x1 = Bx + (yTop - By) * s
                TabItali(n).y1 = yTop
                TabItali(n).x2 = Bx
                TabItali(n).y2 = By
                n += 1
            End If

            ' Placeholder for entries at or below yBas; its hour is cleared in the loop below.
            If Ay <= yBas And By < yBas Then
                TabItali(n).x1 = 0
                TabItali(n).y1 = 0
                TabItali(n).x2 = 0
                TabItali(n).y2 = 0
                n += 1
            End If

        Next

        upTabItali = n
        ReDim Preserve TabItali(upTabItali)
        upNumTabItali = n
        ReDim NumTabItali(upNumTabItali)
        For i As Integer = 0 To upTabItali
            NumTabItali(i).H = TabItali(i).heure
            NumTabItali(i).x = (TabItali(i).x1 + TabItali(i).x2) / 2
            NumTabItali(i).y = (TabItali(i).y1 + TabItali(i).y2) / 2
            ' Only entries whose midpoint is exactly (0,0) lose their hour.
            If NumTabItali(i).x = 0 And NumTabItali(i).y = 0 Then NumTabItali(i).H = Nothing
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Finds where line A-B meets x = xGauche and leaves the point in ix and iy; Tan(Atan(v))
    ''' returns v, so Angle only carries the slope. Example with xGauche 1, yBas 1.5, A (4,3) and B
    ''' (2,1): iy = 3 - 3*1 = 0, below yBas, so the bottom edge gives ix = 4 + 1.5*(-1) = 2.5 and iy
    ''' = 1.5.
    ''' </summary>
    Private Sub TrimàGAUCHE(Ax As Single, Ay As Single, Bx As Single, By As Single)
        Angle = Math.Atan((Ay - By) / (Ax - Bx))
        ix = xGauche
        iy = Ay - (Ax - xGauche) * Math.Tan(Angle)
        If iy < yBas Then
            ' The second angle holds dx/dy with the sign flipped, which matches the (Ay - yBas)
            ' factor on the next line.
            Angle = Math.Atan((Bx - Ax) / (Ay - By))
            ix = Ax + (Ay - yBas) * Math.Tan(Angle)
            iy = yBas
        End If
    End Sub

    ''' <summary>
    ''' Same as TrimàGAUCHE for x = xDroite; here iy is written as Ay plus the run times the slope,
    ''' which gives the same point on the line.
    ''' </summary>
    Private Sub TrimàDROITE(Ax As Single, Ay As Single, Bx As Single, By As Single)
        Angle = Math.Atan((Ay - By) / (Ax - Bx))
        ix = xDroite
        iy = Ay + (xDroite - Ax) * Math.Tan(Angle)
        If iy < yBas Then
            Angle = Math.Atan((Bx - Ax) / (Ay - By))
            ix = Ax + (Ay - yBas) * Math.Tan(Angle)
            iy = yBas
        End If
    End Sub
    ''' <summary>
    ''' Intersects only with the bottom edge y = yBas, without testing the side edges first.
    ''' </summary>
    Private Sub TrimenBAS(Ax As Single, Ay As Single, Bx As Single, By As Single)
        Angle = Math.Atan((Bx - Ax) / (Ay - By))
        ix = Ax + (Ay - yBas) * Math.Tan(Angle)
        iy = yBas
    End Sub

    ''' <summary>
    ''' Opens the full-year table view; only this handler requires the raw data flag and calls
    ''' FILTRERlaTable.
    ''' </summary>
    Private Sub mnuHTU_HTMAnnéeTable_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMAnnéeTable.Click
        ' Until the raw dial data has been drawn, the handler shows a warning pointing to that
        ' menu command and changes nothing.
        If flagDonnéesBrutes = False Then
            tt = "             Pour activer cette commande cliquer sur :                     "
            tt += " > Le cadran > Dessiner les données brutes du cadran."
            MsgBox(tt, MsgBoxStyle.Exclamation, "                                                Avertissement.")
        Else
            mnuFocusMéri.Text = "Focus sur la méridienne de temps moyen"
            ' The absolute longitude is compared with 0.17453292519943278: at or below it, the
            ' focus item names universal time; above it, local mean time.
            If Math.Abs(Longitude) <= 0.17453292519943278 Then
                mnuFocusHeureLégale.Text = "Focus sur l'heure en Temps Universel"
            End If
            If Math.Abs(Longitude) > 0.17453292519943278 Then
                mnuFocusHeureLégale.Text = "Focus sur l'heure moyenne locale"
            End If

            ' FILTRERlaTable runs before the flags and PicTableParamètres, so the table is
            ' filtered before the view is set up.
            FILTRERlaTable()

            ' flagDisplay_3 selects the table view; clearing the other done flags means the other
            ' views are no longer marked as drawn.
            flagDisplay_3 = True
            flagDisplay_1_fait = False
            flagDisplay_2_fait = False
            flagDisplay_4_fait = False
            flagDisplay_5_fait = False
            flagDisplay_6_fait = False
            flagDisplay_7_fait = False
            flagDisplay_8_fait = False
            mnuHTU_HTMHiverPrintempsTable.Enabled = True
            mnuHTU_HTMHiverPrintempsTable.Visible = True
            mnuHTM_HTUEtéAutomneTable.Enabled = True
            mnuHTM_HTUEtéAutomneTable.Visible = True
            mnuHTU_HTMDessinerDroites.Enabled = True
            mnuHTU_HTMDessinerDroites.Visible = True
            mnuHTU_HTMMéridienne.Enabled = True
            mnuHTU_HTMMéridienne.Visible = True
            mnuHTU_HTMSolstices.Enabled = True
            mnuHTU_HTMSolstices.Visible = True
            mnuHTU_HTMEffacerHeures.Enabled = True
            mnuHTU_HTMEffacerHeures.Visible = True
            ' Every other picture box is hidden and disabled so that only picHTU_HML is shown.
            picStyle.Visible = False
            picStyle.Enabled = False
            PicStyleConique.Visible = False
            PicStyleConique.Enabled = False
            picBase.Visible = False
            picBase.Enabled = False
            picMéridienne.Visible = False
            picMéridienne.Enabled = False
            picFocus.Visible = False
            picFocus.Enabled = False
            picTable.Visible = False
            picTable.Enabled = False
            picHS.Visible = False
            picHS.Enabled = False
            picCH.Visible = False
            picCH.Enabled = False
            picTemporaires.Visible = False
            picTemporaires.Enabled = False
            picBabyloniques.Visible = False
            picBabyloniques.Enabled = False
            picItaliques.Enabled = False
            picItaliques.Visible = False
            mnuHTU_HTMAnnéeComplète.Text = "Année complète"
            mnuHTM_HTUHiverPrintemps.Text = "Hiver et printemps"
            mnuHTU_HTMEtéAutomne.Text = "Eté et automne"
            ' The toggle labels are reset together with flagDhT, flagMéT and flagSoT below, so a
            ' new full-year view starts without hour lines.
            mnuHTU_HTMDessinerDroites.Text = "Table__Dessiner les droites horaires"
            mnuHTU_HTMSolstices.Text = "Table__Effacer les courbes des solstices"
            ' Exactly one of flagAnT, flagHPT and flagEAT is set, and it selects the season that
            ' is shown.
            flagAnT = True
            flagHPT = False
            flagEAT = False
            flagDhT = False
            flagMéT = False
            flagSoT = False
            picHTU_HML.Enabled = True
            picHTU_HML.Visible = True
            ' PicTableParamètres runs before Refresh, and g is disposed only after the box has
            ' been redrawn.
            PicTableParamètres()
            picHTU_HML.Refresh()
            g.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Switches the table to winter and spring; unlike the full-year handler it neither checks the
    ''' raw data flag nor filters, and it leaves flagDhT, flagMéT and flagSoT and their labels as
    ''' they were.
    ''' </summary>
    Private Sub mnuHTU_HTMHiverPrintempsTable_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMHiverPrintempsTable.Click
        flagDisplay_3 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False
        mnuHTU_HTMHiverPrintempsTable.Enabled = True
        mnuHTU_HTMHiverPrintempsTable.Visible = True
        mnuHTM_HTUEtéAutomneTable.Enabled = True
        mnuHTM_HTUEtéAutomneTable.Visible = True
        mnuHTU_HTMDessinerDroites.Enabled = True
        mnuHTU_HTMDessinerDroites.Visible = True
        mnuHTU_HTMMéridienne.Enabled = True
        mnuHTU_HTMMéridienne.Visible = True
        mnuHTU_HTMSolstices.Enabled = True
        mnuHTU_HTMSolstices.Visible = True
        mnuHTU_HTMEffacerHeures.Enabled = True
        mnuHTU_HTMEffacerHeures.Visible = True
        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
        picBase.Visible = False
        picBase.Enabled = False
        picMéridienne.Visible = False
        picMéridienne.Enabled = False
        picFocus.Visible = False
        picFocus.Enabled = False
        picTable.Visible = False
        picTable.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picCH.Visible = False
        picCH.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False
        mnuHTU_HTMAnnéeComplète.Text = "Année complète"
        mnuHTM_HTUHiverPrintemps.Text = "Hiver et printemps"
        mnuHTU_HTMEtéAutomne.Text = "Eté et automne"
        ' Only the season flags change, so hour lines drawn earlier stay drawn after the switch.
        flagAnT = False
        flagHPT = True
        flagEAT = False
        picHTU_HML.Enabled = True
        picHTU_HML.Visible = True
        PicTableParamètres()
        picHTU_HML.Refresh()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Switches the table to summer and autumn, with the same sequence and the same kept flags as
    ''' the winter and spring handler.
    ''' </summary>
    Private Sub mnuHTM_HTUEtéAutomneTable_Click(sender As Object, e As EventArgs) Handles mnuHTM_HTUEtéAutomneTable.Click
        flagDisplay_3 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False
        mnuHTU_HTMHiverPrintempsTable.Enabled = True
        mnuHTU_HTMHiverPrintempsTable.Visible = True
        mnuHTM_HTUEtéAutomneTable.Enabled = True
        mnuHTM_HTUEtéAutomneTable.Visible = True
        mnuHTU_HTMDessinerDroites.Enabled = True
        mnuHTU_HTMDessinerDroites.Visible = True
        mnuHTU_HTMMéridienne.Enabled = True
        mnuHTU_HTMMéridienne.Visible = True
        mnuHTU_HTMSolstices.Enabled = True
        mnuHTU_HTMSolstices.Visible = True
        mnuHTU_HTMEffacerHeures.Enabled = True
        mnuHTU_HTMEffacerHeures.Visible = True
        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
        picBase.Visible = False
        picBase.Enabled = False
        picMéridienne.Visible = False
        picMéridienne.Enabled = False
        picFocus.Visible = False
        picFocus.Enabled = False
        picTable.Visible = False
        picTable.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picCH.Visible = False
        picCH.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False
        mnuHTU_HTMAnnéeComplète.Text = "Année complète"
        mnuHTM_HTUHiverPrintemps.Text = "Hiver et printemps"
        mnuHTU_HTMEtéAutomne.Text = "Eté et automne"
        flagAnT = False
        flagHPT = False
        flagEAT = True
        picHTU_HML.Enabled = True
        picHTU_HML.Visible = True
        PicTableParamètres()
        picHTU_HML.Refresh()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Toggles the hour lines in the table; the menu text itself holds the toggle state and is read
    ''' before it is changed.
    ''' </summary>
    Private Sub mnuHTU_HTMDessinerDroites_Click(sender As Object, e As EventArgs) Handles mnuHTU_HTMDessinerDroites.Click
        flagDisplay_3 = True
        flagDisplay_1_fait = False
        flagDisplay_2_fait = False
        flagDisplay_4_fait = False
        flagDisplay_5_fait = False
        flagDisplay_6_fait = False
        flagDisplay_7_fait = False
        flagDisplay_8_fait = False
        mnuHTU_HTMHiverPrintempsTable.Enabled = True
        mnuHTU_HTMHiverPrintempsTable.Visible = True
        mnuHTM_HTUEtéAutomneTable.Enabled = True
        mnuHTM_HTUEtéAutomneTable.Visible = True
        mnuHTU_HTMDessinerDroites.Enabled = True
        mnuHTU_HTMDessinerDroites.Visible = True
        mnuHTU_HTMMéridienne.Enabled = True
        mnuHTU_HTMMéridienne.Visible = True
        mnuHTU_HTMSolstices.Enabled = True
        mnuHTU_HTMSolstices.Visible = True
        mnuHTU_HTMEffacerHeures.Enabled = True
        mnuHTU_HTMEffacerHeures.Visible = True
        picStyle.Visible = False
        picStyle.Enabled = False
        PicStyleConique.Visible = False
        PicStyleConique.Enabled = False
        picBase.Visible = False
        picBase.Enabled = False
        picMéridienne.Visible = False
        picMéridienne.Enabled = False
        picFocus.Visible = False
        picFocus.Enabled = False
        picTable.Visible = False
        picTable.Enabled = False
        picHS.Visible = False
        picHS.Enabled = False
        picCH.Visible = False
        picCH.Enabled = False
        picTemporaires.Visible = False
        picTemporaires.Enabled = False
        picBabyloniques.Visible = False
        picBabyloniques.Enabled = False
        picItaliques.Enabled = False
        picItaliques.Visible = False
        mnuHTU_HTMAnnéeComplète.Text = "Année complète"
        mnuHTM_HTUHiverPrintemps.Text = "Hiver et printemps"
        mnuHTU_HTMEtéAutomne.Text = "Eté et automne"
        ' With the draw label, the label flips to erase and flagDhT is set before the redraw.
        If mnuHTU_HTMDessinerDroites.Text = "Table__Dessiner les droites horaires" Then
            mnuHTU_HTMDessinerDroites.Text = "Table__Effacer les droites horaires"
            flagDhT = True
            picHTU_HML.Enabled = True
            picHTU_HML.Visible = True
            PicTableParamètres()
            picHTU_HML.Refresh()
            g.Dispose()
        ElseIf mnuHTU_HTMDessinerDroites.Text = "Table__Effacer les droites horaires" Then
            mnuHTU_HTMDessinerDroites.Text = "Table__Dessiner les droites horaires"
            flagDhT = False

            picHTU_HML.Enabled = True
            picHTU_HML.Visible = True
            PicTableParamètres()
            picHTU_HML.Refresh()
            g.Dispose()
        Else
        End If
    End Sub

End Class
