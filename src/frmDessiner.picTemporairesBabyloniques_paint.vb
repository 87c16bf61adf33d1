' Paints two sundial-style diagrams onto picture boxes of frmDessiner: one for temporal hours and
' one for Babylonian hours. Both handlers read point tables and shared form fields (dx, dy, Coef,
' Ybi and many flags) that must be filled before a repaint. Each model point maps to the screen as
' x = dx + X*Coef and y = Ybi - (dy + Y*Coef). Layers are drawn in a fixed order so later ones sit
' on top: calendar lines, the optional grey grid, the coloured hour lines, the solstice curves,
' then the style segments. Each handler ends by retitling and recentring lblCadranType.
Imports System.Media
Imports System.Drawing.Bitmap

Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

#Region "TEMPORAIRES"

    ''' <summary>
    ''' Runs whenever picTemporaires repaints, so everything is redrawn from the current tables on
    ''' every Paint. It draws only from those tables and writes nothing back to them. The form
    ''' fields HrX and HrY are overwritten while the hour labels are drawn.
    ''' </summary>
    Private Sub picTemporaires_paint(sender As Object, e As PaintEventArgs) Handles picTemporaires.Paint

        ' The Graphics object belongs to the Paint event, so it is used here but not disposed.
        Dim g As Graphics = e.Graphics

        If flagTablesTBI Then        'Calendrier
            Dim BlancCalendrier As New Pen(Color.White, CSng(2.0))
            ' The calendar table is walked from index 1 to upDssTabH, unlike the zero-based tables
            ' below; with upDssTabH below 1 nothing is drawn.
            For i = 1 To upDssTabH
                Dim x1, y1, x2, y2 As Single
                x1 = dx + DssTabH(i).x1 * Coef
                ' Y is flipped because screen Y grows downward. For example, with dx=10, dy=5,
                ' Coef=2 and Ybi=400, the model point (3, 4) lands at x = 10 + 6 = 16 and y = 400
                ' - (5 + 8) = 387.
                y1 = Ybi - (dy + DssTabH(i).y1 * Coef)
                x2 = dx + DssTabH(i).x2 * Coef
                y2 = Ybi - (dy + DssTabH(i).y2 * Coef)
                Dim P1 As PointF = New PointF(x1, y1)
                Dim P2 As PointF = New PointF(x2, y2)
                g.DrawLine(BlancCalendrier, P1, P2)
            Next
        End If

        If flagTrameTemporaires Then
            'Conique
            For i = 0 To upTabDec
                Dim GrisClair As New Pen(Color.Gray, CSng(1.0))
                Dim x1, y1, l1, l2 As Single
                x1 = dx + TabDec(i).X * Coef
                y1 = Ybi - (dy + TabDec(i).Y * Coef)
                l1 = TabDec(i).R * Coef : l2 = TabDec(i).R * Coef
                ' The rectangle's top-left corner is the transformed point and its side is R*Coef,
                ' so each circle's bounding box starts at that point and its diameter is R*Coef.
                Dim GrisRect As New RectangleF(x1, y1, l1, l2)
                g.DrawEllipse(GrisClair, GrisRect)
            Next
            'Lignes Horaires
            Dim GrisClair2 As New Pen(Color.Gray, CSng(1.0))
            For i = 0 To upTabHeure
                Dim x1, y1, x2, y2 As Single
                Dim L As Integer = Len(TabHeure(i).Heure)
                ' Each label is shifted left by 7 pixels per character so it ends near its anchor;
                ' the text "12" has L = 2 and moves 14 pixels left.
                Dim DécalHeure As Single = -7 * L
                x1 = dx + TabHeure(i).x1 * Coef
                y1 = Ybi - (dy + TabHeure(i).y1 * Coef)
                x2 = dx + TabHeure(i).x2 * Coef
                y2 = Ybi - (dy + TabHeure(i).y2 * Coef)
                ' HrX and HrY are form-level fields rather than locals, so after the loop they
                ' hold the position of the last hour label drawn.
                HrX = dx + TabHeure(i).x3 * Coef
                HrY = Ybi - (dy + TabHeure(i).y3 * Coef)
                Dim P1 As PointF = New PointF(x1, y1)
                Dim P2 As PointF = New PointF(x2, y2)
                g.DrawLine(GrisClair2, P1, P2)
                Using fnt As New Font("Arial", 14)
                    g.DrawString(TabHeure(i).Heure, fnt, Brushes.Gray, New PointF(HrX + DécalHeure, HrY))
                End Using
            Next
        End If

        'Hb temporaires
        If (RécupLat * (180 / JP_Pi)) <= 58 Then
            ' Exactly one of the two latitude branches runs, because one tests <= 58 and the other
            ' tests > 58 on the same value. At or below 58 the hour lines come from the ready-made
            ' segment list TabTempo, each segment with its own number label.
            For i = 0 To upTabTempo
                Dim x1, y1, x2, y2 As Single
                Dim JauneT As New Pen(Color.Gold)
                x1 = dx + TabTempo(i).x1 * Coef
                y1 = Ybi - (dy + TabTempo(i).y1 * Coef)
                x2 = dx + TabTempo(i).x2 * Coef
                y2 = Ybi - (dy + TabTempo(i).y2 * Coef)
                Dim P1 As PointF = New PointF(x1, y1)
                Dim P2 As PointF = New PointF(x2, y2)
                g.DrawLine(JauneT, P1, P2)
                JauneT.Dispose()
                ' The number label uses a separate point from NumTabTempo at the same index, so
                ' TabTempo and NumTabTempo must have at least upTabTempo + 1 entries each.
                x1 = dx + NumTabTempo(i).x * Coef
                y1 = Ybi - (dy + NumTabTempo(i).y * Coef)
                Using fnt As New Font("Arial", 11)
                    g.DrawString(NumTabTempo(i).H, fnt, Brushes.White, New PointF(x1, y1))
                End Using
            Next
        End If
        ' Above 58, the hour lines come from TabHTL instead. This table is a grid of 13 rows (i =
        ' 0 to 12), each row a polyline of points; column 188 holds the row's label.
        If (RécupLat * (180 / JP_Pi)) > 58 Then
            If (flagSud Or flagMéridional) Then
                For i = 0 To 12
                    ' This mode joins point j-1 to point j, so column 0 is each row's starting
                    ' point. The row stops at the first point that has no heure.
                    For j = 1 To 188
                        ' Exit For ends only the inner loop, so drawing moves on to the next row;
                        ' points after a gap in a row are never reached.
                        If TabHTL(i, j).heure = Nothing Then Exit For
                        Dim JauneT As New Pen(Color.Gold)
                        Dim x1, y1, x2, y2 As Single
                        x1 = dx + TabHTL(i, j - 1).x * Coef
                        y1 = Ybi - (dy + TabHTL(i, j - 1).y * Coef)
                        x2 = dx + TabHTL(i, j).x * Coef
                        y2 = Ybi - (dy + TabHTL(i, j).y * Coef)
                        Dim P1 As PointF = New PointF(x1, y1)
                        Dim P2 As PointF = New PointF(x2, y2)
                        g.DrawLine(JauneT, P1, P2)
                        JauneT.Dispose()
                    Next
                Next
            End If
            If flagMatinSoir Then
                For i = 0 To 12
                    For j = 1 To 187
                        ' This mode joins point j to point j+1 and skips any step where the
                        ' current point has no heure or the next point has x = 0, so gaps inside a
                        ' row are jumped over rather than ending the row.
                        If TabHTL(i, j).heure = Nothing Or TabHTL(i, j + 1).x = 0 Then Continue For
                        Dim JauneT As New Pen(Color.Gold)
                        Dim x1, y1, x2, y2 As Single
                        x1 = dx + TabHTL(i, j).x * Coef
                        y1 = Ybi - (dy + TabHTL(i, j).y * Coef)
                        x2 = dx + TabHTL(i, j + 1).x * Coef
                        y2 = Ybi - (dy + TabHTL(i, j + 1).y * Coef)
                        Dim P1 As PointF = New PointF(x1, y1)
                        Dim P2 As PointF = New PointF(x2, y2)
                        g.DrawLine(JauneT, P1, P2)
                        JauneT.Dispose()
                    Next
                Next
            End If
            If (flagSeptentrional Or flagAustral) Then
                For i = 0 To 12
                    ' The loop stops at 187 so that j + 1 reaches at most column 188, the last
                    ' column read here.
                    For j = 1 To 187
                        ' Only the current point's heure is tested here, so a segment is drawn
                        ' toward point j+1 whatever that point holds.
                        If TabHTL(i, j).heure = Nothing Then Continue For
                        Dim JauneT As New Pen(Color.Gold)
                        Dim x1, y1, x2, y2 As Single
                        x1 = dx + TabHTL(i, j).x * Coef
                        y1 = Ybi - (dy + TabHTL(i, j).y * Coef)
                        x2 = dx + TabHTL(i, j + 1).x * Coef
                        y2 = Ybi - (dy + TabHTL(i, j + 1).y * Coef)
                        Dim P1 As PointF = New PointF(x1, y1)
                        Dim P2 As PointF = New PointF(x2, y2)
                        g.DrawLine(JauneT, P1, P2)
                        JauneT.Dispose()
                    Next
                Next
            End If
            For i = 0 To 12
                Dim x1, y1 As Single
                ' Column 188 is read through xN, yN and heure to place one white label per row.
                ' This runs for all 13 rows whatever the orientation flags are.
                x1 = dx + TabHTL(i, 188).xN * Coef
                y1 = Ybi - (dy + TabHTL(i, 188).yN * Coef)
                Using fnt As New Font("Arial", 11)
                    g.DrawString(TabHTL(i, 188).heure, fnt, Brushes.White, New PointF(x1, y1))
                End Using
            Next
        End If

        If flagCleanSolsticesTemporaires Then
            Dim DarkGray As New Pen(Color.Gray, CSng(1.0))
            ' Consecutive points are joined from index 0 up to upTAtab - 1, so upTAtab - 1
            ' segments are drawn; with upTAtab of 1 or less the loop is empty. TGtab below follows
            ' the same rule.
            For i = 1 To upTAtab - 1
                Dim x1, y1, x2, y2 As Single
                x1 = dx + TAtab(i - 1).X * Coef
                y1 = Ybi - (dy + TAtab(i - 1).Y * Coef)
                x2 = dx + TAtab(i).X * Coef
                y2 = Ybi - (dy + TAtab(i).Y * Coef)
                Dim P1 As PointF = New PointF(x1, y1)
                Dim P2 As PointF = New PointF(x2, y2)
                g.DrawLine(DarkGray, P1, P2)
            Next
            For i = 1 To upTGtab - 1
                Dim x1, y1, x2, y2 As Single
                x1 = dx + TGtab(i - 1).X * Coef
                y1 = Ybi - (dy + TGtab(i - 1).Y * Coef)
                x2 = dx + TGtab(i).X * Coef
                y2 = Ybi - (dy + TGtab(i).Y * Coef)
                Dim P1 As PointF = New PointF(x1, y1)
                Dim P2 As PointF = New PointF(x2, y2)
                g.DrawLine(DarkGray, P1, P2)
            Next

            ' The second pair of curves, TA2tab and TG2tab, is drawn only when one of these three
            ' flags is set; otherwise just the first pair appears.
            If (flag2plagesOK) Or (flagAustral) Or (flagSeptentrional) Then
                For i = 1 To upTA2tab - 1
                    Dim x1, y1, x2, y2 As Single
                    x1 = dx + TA2tab(i - 1).X * Coef
                    y1 = Ybi - (dy + TA2tab(i - 1).Y * Coef)
                    x2 = dx + TA2tab(i).X * Coef
                    y2 = Ybi - (dy + TA2tab(i).Y * Coef)
                    Dim P1 As PointF = New PointF(x1, y1)
                    Dim P2 As PointF = New PointF(x2, y2)
                    g.DrawLine(DarkGray, P1, P2)
                Next
                For i = 1 To upTG2tab - 1
                    Dim x1, y1, x2, y2 As Single
                    x1 = dx + TG2tab(i - 1).X * Coef
                    y1 = Ybi - (dy + TG2tab(i - 1).Y * Coef)
                    x2 = dx + TG2tab(i).X * Coef
                    y2 = Ybi - (dy + TG2tab(i).Y * Coef)
                    Dim P1 As PointF = New PointF(x1, y1)
                    Dim P2 As PointF = New PointF(x2, y2)
                    g.DrawLine(DarkGray, P1, P2)
                Next
            End If
        End If

        Dim AzurColor As New Pen(Color.Lime, CSng(1.0))
        Dim ThinWhiteColor As New Pen(Color.White)
        ' Style segments are one-based like the calendar table. Each one is drawn in lime with a
        ' small white cross at each end and a text label at each end.
        For i = 1 To upDssSty
            Dim x1, y1, x2, y2 As Single
            x1 = dx + DssSty(i).x1 * Coef
            y1 = Ybi - (dy + DssSty(i).y1 * Coef)
            x2 = dx + DssSty(i).x2 * Coef
            y2 = Ybi - (dy + DssSty(i).y2 * Coef)
            Dim P1 As PointF = New PointF(x1, y1)
            Dim P2 As PointF = New PointF(x2, y2)
            g.DrawLine(AzurColor, P1, P2)
            'Croix du Point de départ
            Dim PointLeft As PointF = New PointF(dx + DssSty(i).x1 * Coef - 4, Ybi - (dy + DssSty(i).y1 * Coef))   'PointLeft
            ' The start cross runs from 4 pixels left to 5 pixels right and from 4 above to 5
            ' below, so it is one pixel off-centre toward the lower right.
            Dim PointRight As PointF = New PointF(dx + DssSty(i).x1 * Coef + 5, Ybi - (dy + DssSty(i).y1 * Coef)) 'PointRight
            Dim PointUp As PointF = New PointF(dx + DssSty(i).x1 * Coef, Ybi - (dy + DssSty(i).y1 * Coef) - 4)    'PointUp
            Dim PointDown As PointF = New PointF(dx + DssSty(i).x1 * Coef, Ybi - (dy + DssSty(i).y1 * Coef) + 5) 'PointDown
            g.DrawLine(ThinWhiteColor, PointLeft, PointRight)
            g.DrawLine(ThinWhiteColor, PointUp, PointDown)
            'Croix du Point d'arrivée
            Dim PointLeft2 As PointF = New PointF(dx + DssSty(i).x2 * Coef - 4, Ybi - (dy + DssSty(i).y2 * Coef))   'PointLeft
            Dim PointRight2 As PointF = New PointF(dx + DssSty(i).x2 * Coef + 5, Ybi - (dy + DssSty(i).y2 * Coef)) 'PointRight
            ' The end cross is offset vertically the other way, 5 pixels above and 4 below.
            Dim PointUp2 As PointF = New PointF(dx + DssSty(i).x2 * Coef, Ybi - (dy + DssSty(i).y2 * Coef) - 5)    'PointUp
            Dim PointDown2 As PointF = New PointF(dx + DssSty(i).x2 * Coef, Ybi - (dy + DssSty(i).y2 * Coef) + 4) 'PointDown
            g.DrawLine(ThinWhiteColor, PointLeft2, PointRight2)
            g.DrawLine(ThinWhiteColor, PointUp2, PointDown2)

            Using fnt As New Font("Arial", 10)
                g.DrawString(DssSty(i).Ce, fnt, Brushes.White, New PointF(dx + DssSty(i).x1 * Coef, Ybi - (dy + DssSty(i).y1 * Coef)))
                ' Ce is written at the start point and Sd 15 pixels above the end point, so the
                ' second label sits over its cross instead of on it.
                g.DrawString(DssSty(i).Sd, fnt, Brushes.White, New PointF(dx + DssSty(i).x2 * Coef, Ybi - (dy + DssSty(i).y2 * Coef) - 15))
            End Using
        Next
        AzurColor.Dispose()
        ThinWhiteColor.Dispose()

        lblCadranType.Text = "Heures temporaires"
        ' The label is centred on the form's own width, not the picture box's width. With a form
        ' 800 wide and a preferred label width of 140, Left becomes 400 - 70 = 330.
        lblCadranType.Left = CInt(Size.Width / 2) - (lblCadranType.PreferredWidth / 2)
        lblCadranType.ForeColor = Color.Gold  'MAXI COLOR
        lblCadranType.Enabled = True : lblCadranType.Visible = True

    End Sub

#End Region


#Region "BABYLONIQUES"

    ''' <summary>
    ''' Does the same work as the temporal handler for picBabyloniques, drawn from the same shared
    ''' tables and fields. The differences are the grid flag, the solstice flag, the hour-line table
    ''' and the colours. The hour lines here have no latitude split.
    ''' </summary>
    Private Sub picBabyloniques_paint(sender As Object, e As PaintEventArgs) Handles picBabyloniques.Paint

        Dim g As Graphics = e.Graphics

        ' This uses the same calendar layer and one-based indexing as the temporal view, so both
        ' views show identical calendar lines for the same data.
        If flagTablesTBI Then        'Calendrier
            Dim BlancCalendrier As New Pen(Color.White, CSng(2.0))
            For i = 1 To upDssTabH
                Dim x1, y1, x2, y2 As Single
                x1 = dx + DssTabH(i).x1 * Coef
                y1 = Ybi - (dy + DssTabH(i).y1 * Coef)
                x2 = dx + DssTabH(i).x2 * Coef
                y2 = Ybi - (dy + DssTabH(i).y2 * Coef)
                Dim P1 As PointF = New PointF(x1, y1)
                Dim P2 As PointF = New PointF(x2, y2)
                g.DrawLine(BlancCalendrier, P1, P2)
            Next
        End If


        ' The grid is controlled by its own flag, so it can be shown in one view and hidden in the
        ' other even though both draw the same TabDec and TabHeure data.
        If flagTrameBabyloniques Then
            'Conique
            For i = 0 To upTabDec
                Dim GrisClair As New Pen(Color.Gray, CSng(1.0))
                Dim x1, y1, l1, l2 As Single
                x1 = dx + TabDec(i).X * Coef
                y1 = Ybi - (dy + TabDec(i).Y * Coef)
                l1 = TabDec(i).R * Coef : l2 = TabDec(i).R * Coef
                ' As in the temporal view, the circle's bounding box starts at the transformed
                ' centre point and has side R*Coef.
                Dim GrisRect As New RectangleF(x1, y1, l1, l2)
                g.DrawEllipse(GrisClair, GrisRect)
            Next
            'Lignes Horaires
            Dim GrisClair2 As New Pen(Color.Gray, CSng(1.0))
            For i = 0 To upTabHeure
                Dim x1, y1, x2, y2 As Single
                Dim L As Integer = Len(TabHeure(i).Heure)
                Dim DécalHeure As Single = -7 * L
                x1 = dx + TabHeure(i).x1 * Coef
                y1 = Ybi - (dy + TabHeure(i).y1 * Coef)
                x2 = dx + TabHeure(i).x2 * Coef
                y2 = Ybi - (dy + TabHeure(i).y2 * Coef)
                ' These writes also overwrite the shared HrX and HrY fields, so whichever view
                ' paints last decides their values.
                HrX = dx + TabHeure(i).x3 * Coef
                HrY = Ybi - (dy + TabHeure(i).y3 * Coef)
                Dim P1 As PointF = New PointF(x1, y1)
                Dim P2 As PointF = New PointF(x2, y2)
                g.DrawLine(GrisClair2, P1, P2)
                Using fnt As New Font("Arial", 14)
                    g.DrawString(TabHeure(i).Heure, fnt, Brushes.Gray, New PointF(HrX + DécalHeure, HrY))
                End Using
            Next
        End If

        'Hb babyloniques
        For i = 0 To upTabBabylo
            ' TabBabylo is drawn from index 0 to upTabBabylo whatever the latitude, with a
            ' turquoise pen created and disposed on each pass.
            Dim x1, y1, x2, y2 As Single
            Dim cyantt As New Pen(Color.Turquoise)
            x1 = dx + TabBabylo(i).x1 * Coef
            y1 = Ybi - (dy + TabBabylo(i).y1 * Coef)
            x2 = dx + TabBabylo(i).x2 * Coef
            y2 = Ybi - (dy + TabBabylo(i).y2 * Coef)
            Dim P1 As PointF = New PointF(x1, y1)
            Dim P2 As PointF = New PointF(x2, y2)
            g.DrawLine(cyantt, P1, P2)
            cyantt.Dispose()
            ' NumTabBabylo is read at the same index as TabBabylo, so both tables need at least
            ' upTabBabylo + 1 entries.
            x1 = dx + NumTabBabylo(i).x * Coef
            y1 = Ybi - (dy + NumTabBabylo(i).y * Coef)
            Using fnt As New Font("Arial", 11)
                g.DrawString(NumTabBabylo(i).H, fnt, Brushes.White, New PointF(x1, y1))
            End Using
        Next

        ' This flag is separate from the temporal one, but the curves come from the same TAtab,
        ' TGtab, TA2tab and TG2tab tables.
        If flagCleanSolsticesBabyloniques Then
            Dim DarkGray As New Pen(Color.Gray, CSng(1.0))
            For i = 1 To upTAtab - 1
                Dim x1, y1, x2, y2 As Single
                x1 = dx + TAtab(i - 1).X * Coef
                y1 = Ybi - (dy + TAtab(i - 1).Y * Coef)
                x2 = dx + TAtab(i).X * Coef
                y2 = Ybi - (dy + TAtab(i).Y * Coef)
                Dim P1 As PointF = New PointF(x1, y1)
                Dim P2 As PointF = New PointF(x2, y2)
                g.DrawLine(DarkGray, P1, P2)
            Next
            For i = 1 To upTGtab - 1
                Dim x1, y1, x2, y2 As Single
                x1 = dx + TGtab(i - 1).X * Coef
                y1 = Ybi - (dy + TGtab(i - 1).Y * Coef)
                x2 = dx + TGtab(i).X * Coef
                y2 = Ybi - (dy + TGtab(i).Y * Coef)
                Dim P1 As PointF = New PointF(x1, y1)
                Dim P2 As PointF = New PointF(x2, y2)
                g.DrawLine(DarkGray, P1, P2)
            Next

            ' The same three flags as in the temporal view decide whether the second pair of
            ' curves appears.
            If (flag2plagesOK) Or (flagAustral) Or (flagSeptentrional) Then
                For i = 1 To upTA2tab - 1
                    Dim x1, y1, x2, y2 As Single
                    x1 = dx + TA2tab(i - 1).X * Coef
                    y1 = Ybi - (dy + TA2tab(i - 1).Y * Coef)
                    x2 = dx + TA2tab(i).X * Coef
                    y2 = Ybi - (dy + TA2tab(i).Y * Coef)
                    Dim P1 As PointF = New PointF(x1, y1)
                    Dim P2 As PointF = New PointF(x2, y2)
                    g.DrawLine(DarkGray, P1, P2)
                Next
                For i = 1 To upTG2tab - 1
                    Dim x1, y1, x2, y2 As Single
                    x1 = dx + TG2tab(i - 1).X * Coef
                    y1 = Ybi - (dy + TG2tab(i - 1).Y * Coef)
                    x2 = dx + TG2tab(i).X * Coef
                    y2 = Ybi - (dy + TG2tab(i).Y * Coef)
                    Dim P1 As PointF = New PointF(x1, y1)
                    Dim P2 As PointF = New PointF(x2, y2)
                    g.DrawLine(DarkGray, P1, P2)
                Next
            End If
        End If

        Dim AzurColor As New Pen(Color.Lime, CSng(1.0))
        Dim ThinWhiteColor As New Pen(Color.White)
        ' The style segments, crosses and labels match the temporal view exactly, so a change to
        ' one handler's layout should be copied to the other.
        For i = 1 To upDssSty
            Dim x1, y1, x2, y2 As Single
            x1 = dx + DssSty(i).x1 * Coef
            y1 = Ybi - (dy + DssSty(i).y1 * Coef)
            x2 = dx + DssSty(i).x2 * Coef
            y2 = Ybi - (dy + DssSty(i).y2 * Coef)
            Dim P1 As PointF = New PointF(x1, y1)
            Dim P2 As PointF = New PointF(x2, y2)
            g.DrawLine(AzurColor, P1, P2)
            'Croix du Point de départ
            Dim PointLeft As PointF = New PointF(dx + DssSty(i).x1 * Coef - 4, Ybi - (dy + DssSty(i).y1 * Coef))   'PointLeft
            Dim PointRight As PointF = New PointF(dx + DssSty(i).x1 * Coef + 5, Ybi - (dy + DssSty(i).y1 * Coef)) 'PointRight
            Dim PointUp As PointF = New PointF(dx + DssSty(i).x1 * Coef, Ybi - (dy + DssSty(i).y1 * Coef) - 4)    'PointUp
            Dim PointDown As PointF = New PointF(dx + DssSty(i).x1 * Coef, Ybi - (dy + DssSty(i).y1 * Coef) + 5) 'PointDown
            g.DrawLine(ThinWhiteColor, PointLeft, PointRight)
            g.DrawLine(ThinWhiteColor, PointUp, PointDown)
            'Croix du Point d'arrivée
            Dim PointLeft2 As PointF = New PointF(dx + DssSty(i).x2 * Coef - 4, Ybi - (dy + DssSty(i).y2 * Coef))   'PointLeft
            Dim PointRight2 As PointF = New PointF(dx + DssSty(i).x2 * Coef + 5, Ybi - (dy + DssSty(i).y2 * Coef)) 'PointRight
            Dim PointUp2 As PointF = New PointF(dx + DssSty(i).x2 * Coef, Ybi - (dy + DssSty(i).y2 * Coef) - 5)    'PointUp
            Dim PointDown2 As PointF = New PointF(dx + DssSty(i).x2 * Coef, Ybi - (dy + DssSty(i).y2 * Coef) + 4) 'PointDown
            g.DrawLine(ThinWhiteColor, PointLeft2, PointRight2)
            g.DrawLine(ThinWhiteColor, PointUp2, PointDown2)

            Using fnt As New Font("Arial", 10)
                g.DrawString(DssSty(i).Ce, fnt, Brushes.White, New PointF(dx + DssSty(i).x1 * Coef, Ybi - (dy + DssSty(i).y1 * Coef)))
                ' Sd is again raised 15 pixels above the end point.
                g.DrawString(DssSty(i).Sd, fnt, Brushes.White, New PointF(dx + DssSty(i).x2 * Coef, Ybi - (dy + DssSty(i).y2 * Coef) - 15))
            End Using
        Next
        AzurColor.Dispose()
        ThinWhiteColor.Dispose()

        ' The title and its turquoise colour match this view's hour lines, just as gold marks the
        ' temporal view.
        lblCadranType.Text = "Heures babyloniques"
        ' Centring uses the form width and the label's preferred width after the new text is set,
        ' so a longer title shifts further left.
        lblCadranType.Left = CInt(Size.Width / 2) - (lblCadranType.PreferredWidth / 2)
        lblCadranType.ForeColor = Color.Turquoise  'MAXI COLOR
        lblCadranType.Enabled = True : lblCadranType.Visible = True


    End Sub

#End Region


End Class
