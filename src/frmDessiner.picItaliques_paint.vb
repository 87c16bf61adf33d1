Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paints the Italian-hours dial plan in layers, each later layer drawn over the earlier ones:
    ''' an optional white table outline, an optional grey circle grid with hour marks and labels,
    ''' the magenta Italian hour lines with their numbers, optional grey solstice curves, then the
    ''' styles and the title label. Every model point goes through the shared dx, dy, Coef and Ybi
    ''' fields, and each table is read up to its own up bound inclusive.
    ''' </summary>
    Private Sub picItaliques_paint(sender As Object, e As PaintEventArgs) Handles picItaliques.Paint

        ' X walks the tables that start at index 0, and i walks those that start at 1.
        Dim X As Integer
        Dim i As Integer
        Dim N As Integer
        Dim longueurChaine As Single
        Dim x1 As Single
        Dim y1 As Single
        Dim x2 As Single
        Dim y2 As Single
        ' This Graphics belongs to the paint event, so it is used here but never disposed.
        Dim c As Graphics = e.Graphics

        Dim Plm5 As Pen
        Dim Plm6 As Pen
        Dim Plm8 As Pen

        Dim pt1 As PointF
        Dim pt2 As PointF

        If flagTablesTBI Then
            Plm8 = New Pen(Color.White, 2)
            ' This table and DssSty are read from index 1, while the other tables here start at
            ' index 0.
            For i = 1 To upDssTabH
                x1 = dx + DssTabH(i).x1 * Coef
                ' Every point maps as x = dx + x·Coef, y = Ybi - (dy + y·Coef). With Ybi 500, dy
                ' 20 and Coef 10, a model y of 5 lands at pixel row 430.
                y1 = Ybi - (dy + DssTabH(i).y1 * Coef)
                x2 = dx + DssTabH(i).x2 * Coef
                y2 = Ybi - (dy + DssTabH(i).y2 * Coef)
                pt1 = New PointF(x1, y1)
                pt2 = New PointF(x2, y2)
                c.DrawLine(Plm8, pt1, pt2)
            Next
            ' One pen serves the whole outline and is released only once the loop ends.
            Plm8.Dispose()
        End If

        If flagTrameItaliques Then
            Dim Plm7 As Pen
            Dim cercle As RectangleF
            ' Runs upTabDec + 1 times, so an upper bound of -1 draws no circle; each pass creates
            ' and disposes its own pen.
            For X = 0 To upTabDec
                Plm7 = New Pen(Color.Gray, 1)
                x1 = dx + (TabDec(X).X * Coef)
                y1 = Ybi - (dy + (TabDec(X).Y * Coef))
                ' The transformed point becomes the rectangle's top-left corner, and both sides
                ' are R·Coef.
                x2 = TabDec(X).R * Coef
                y2 = TabDec(X).R * Coef
                cercle = New RectangleF(x1, y1, x2, y2)
                ' With R 2 and Coef 10 the ellipse is a 20-pixel circle extending right and down
                ' from the transformed point.
                c.DrawEllipse(Plm7, cercle)
                Plm7.Dispose()
            Next


            Dim pt3 As PointF
            Dim pt4 As PointF

            ' Unlike the circles, all hour marks share this one pen, which is released after the
            ' loop.
            Plm7 = New Pen(Color.Gray, 1)

            For X = 0 To upTabHeure
                N = Len(TabHeure(X).Heure)
                ' Shifts the label left by 7 pixels per character so its text ends near the mark;
                ' "12" moves 14 pixels.
                longueurChaine = -7 * N
                x1 = dx + (TabHeure(X).x1 * Coef)
                y1 = Ybi - (dy + (TabHeure(X).y1 * Coef))
                x2 = dx + (TabHeure(X).x2 * Coef)
                y2 = Ybi - (dy + (TabHeure(X).y2 * Coef))
                ' HrX and HrY are not declared in this method, so each pass overwrites that
                ' outside state, and the last label's anchor is what remains there after painting.
                HrX = dx + (TabHeure(X).x3 * Coef)
                HrY = Ybi - (dy + (TabHeure(X).y3 * Coef))
                pt3 = New PointF(x1, y1)
                pt4 = New PointF(x2, y2)
                c.DrawLine(Plm7, pt3, pt4)
                ' A fresh 14-point font is made for each label and disposed as soon as its text is
                ' drawn.
                Using fHeure As New Font("Arial", 14)
                    c.DrawString(TabHeure(X).Heure, fHeure, Brushes.Gray, New PointF(HrX + longueurChaine, HrY))
                End Using
            Next
            Plm7.Dispose()

        End If

        Dim tabCadrans As Pen
        Dim PointA As PointF
        Dim PointB As PointF

        ' These lines are drawn whatever the flags are. TabItali and NumTabItali share the index,
        ' so NumTabItali needs at least upTabItali + 1 entries.
        For X = 0 To upTabItali 'heures italiques
            tabCadrans = New Pen(Color.Magenta)
            x1 = dx + (TabItali(X).x1 * Coef)
            y1 = Ybi - (dy + (TabItali(X).y1 * Coef))
            x2 = dx + (TabItali(X).x2 * Coef)
            y2 = Ybi - (dy + (TabItali(X).y2 * Coef))
            PointA = New PointF(x1, y1)
            PointB = New PointF(x2, y2)
            c.DrawLine(tabCadrans, PointA, PointB)
            tabCadrans.Dispose()
            ' The number's own transformed point becomes the top-left of its text, independent of
            ' where the line ends.
            x1 = dx + (NumTabItali(X).x * Coef)
            y1 = Ybi - (dy + (NumTabItali(X).y * Coef))
            Using fNum As New Font("Arial", 11)
                c.DrawString(NumTabItali(X).H, fNum, Brushes.White, New PointF(x1, y1))
            End Using
        Next

        If flagCleanSolsticesItaliques Then
            ' Each curve joins consecutive points 0 through up-1, one segment per pair; with fewer
            ' than two such points nothing is drawn.
            Dim Plm7 As Pen = New Pen(Color.Gray, 1)

            'tabulations solsticiales
            For X = 1 To upTAtab - 1
                ' Segment X joins point X - 1 to point X, so with an upper bound of 4 this draws
                ' 0-1, 1-2 and 2-3, and index 4 is never read.
                x1 = dx + (TAtab(X - 1).X * Coef)
                y1 = Ybi - (dy + (TAtab(X - 1).Y * Coef))
                x2 = dx + (TAtab(X).X * Coef)
                y2 = Ybi - (dy + (TAtab(X).Y * Coef))
                Dim PointC As PointF = New PointF(x1, y1)
                Dim PointD As PointF = New PointF(x2, y2)
                c.DrawLine(Plm7, PointC, PointD)
            Next
            For X = 1 To upTGtab - 1
                x1 = dx + (TGtab(X - 1).X * Coef)
                y1 = Ybi - (dy + (TGtab(X - 1).Y * Coef))
                x2 = dx + (TGtab(X).X * Coef)
                y2 = Ybi - (dy + (TGtab(X).Y * Coef))
                Dim PointC As PointF = New PointF(x1, y1)
                Dim PointD As PointF = New PointF(x2, y2)
                c.DrawLine(Plm7, PointC, PointD)
            Next

            ' The second pair of curves is drawn only when one of these flags is set.
            If flag2plagesOK Or flagAustral Or flagSeptentrional Then
                ' The second pair of tables follows the same segment rule as the first pair.
                For X = 1 To upTA2tab - 1
                    x1 = dx + (TA2tab(X - 1).X * Coef)
                    y1 = Ybi - (dy + (TA2tab(X - 1).Y * Coef))
                    x2 = dx + (TA2tab(X).X * Coef)
                    y2 = Ybi - (dy + (TA2tab(X).Y * Coef))
                    Dim PointC As PointF = New PointF(x1, y1)
                    Dim PointD As PointF = New PointF(x2, y2)
                    c.DrawLine(Plm7, PointC, PointD)
                Next
                For X = 1 To upTG2tab - 1
                    x1 = dx + (TG2tab(X - 1).X * Coef)
                    y1 = Ybi - (dy + (TG2tab(X - 1).Y * Coef))
                    x2 = dx + (TG2tab(X).X * Coef)
                    y2 = Ybi - (dy + (TG2tab(X).Y * Coef))
                    Dim PointC As PointF = New PointF(x1, y1)
                    Dim PointD As PointF = New PointF(x2, y2)
                    c.DrawLine(Plm7, PointC, PointD)
                Next
            End If
            ' The shared grey pen is released only after all curves are drawn, including the
            ' optional second pair.
            Plm7.Dispose()
        End If


        'styles
        Plm5 = New Pen(Color.Lime, 1)
        ' With no width given, this pen draws 1 pixel wide, the same as Plm5.
        Plm6 = New Pen(Color.White)

        For i = 1 To upDssSty
            Dim PtA As PointF = New PointF(dx + DssSty(i).x1 * Coef, Ybi - (dy + DssSty(i).y1 * Coef))
            Dim PtB As PointF = New PointF(dx + DssSty(i).x2 * Coef, Ybi - (dy + DssSty(i).y2 * Coef))

            ' Small crosses, about 9 pixels across, mark both ends of each style.
            Dim PtC1 As PointF = New PointF((dx + DssSty(i).x1 * Coef) - 4, (Ybi - (dy + DssSty(i).y1 * Coef)))
            Dim PtC2 As PointF = New PointF((dx + DssSty(i).x1 * Coef) + 5, (Ybi - (dy + DssSty(i).y1 * Coef)))
            Dim PtC3 As PointF = New PointF((dx + DssSty(i).x1 * Coef), Ybi - (dy + DssSty(i).y1 * Coef) - 4)
            Dim PtC4 As PointF = New PointF((dx + DssSty(i).x1 * Coef), Ybi - (dy + DssSty(i).y1 * Coef) + 5)

            Dim PtD1 As PointF = New PointF((dx + DssSty(i).x2 * Coef) - 4, (Ybi - (dy + DssSty(i).y2 * Coef)))
            Dim PtD2 As PointF = New PointF((dx + DssSty(i).x2 * Coef) + 5, (Ybi - (dy + DssSty(i).y2 * Coef)))
            ' This cross's vertical arm spans -5 to +4, the reverse of the first cross's -4 to +5,
            ' so the two marks differ by a pixel.
            Dim PtD3 As PointF = New PointF(dx + DssSty(i).x2 * Coef, Ybi - (dy + DssSty(i).y2 * Coef) - 5)
            Dim PtD4 As PointF = New PointF(dx + DssSty(i).x2 * Coef, Ybi - (dy + DssSty(i).y2 * Coef) + 4)

            ' The style line goes down first so the white crosses and labels are drawn on top of
            ' it.
            c.DrawLine(Plm5, PtA, PtB)
            c.DrawLine(Plm6, PtC1, PtC2)
            c.DrawLine(Plm6, PtC3, PtC4)

            c.DrawLine(Plm6, PtD1, PtD2)
            c.DrawLine(Plm6, PtD3, PtD4)

            Using fSty As New Font("Arial", 10)
                c.DrawString(DssSty(i).Ce, fSty, Brushes.White, New PointF(dx + DssSty(i).x1 * Coef, Ybi - (dy + DssSty(i).y1 * Coef)))
                ' The Sd label sits 15 pixels above the second end, while Ce starts at the first end.
                c.DrawString(DssSty(i).Sd, fSty, Brushes.White, New PointF(dx + DssSty(i).x2 * Coef, Ybi - (dy + DssSty(i).y2 * Coef) - 15))
            End Using
        Next i
        ' Both pens are released after every style is drawn; when upDssSty is below 1 they are
        ' created and released unused.
        Plm5.Dispose()
        Plm6.Dispose()

        'Titrage
        lblCadranType.Text = "Heures italiques"
        ' Centres the title on the form's outer width: a form 800 wide with a 120-pixel label
        ' gives Left = 340.
        lblCadranType.Left = CInt(Size.Width / 2) - (lblCadranType.PreferredWidth / 2)
        ' The title is restyled on every paint, so this magenta replaces the white that the style
        ' handlers set.
        lblCadranType.ForeColor = Color.Magenta
        ' Enabling and showing the label on every paint makes the title appear the first time this
        ' plan is painted.
        lblCadranType.Enabled = True

        lblCadranType.Visible = True

    End Sub

End Class
