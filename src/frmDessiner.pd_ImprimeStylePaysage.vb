' Prints one page with a style diagram turned a quarter turn. It works out a scale and an origin
' offset from the paper size and the data extents minX..maxX and minY..maxY. It then writes title
' columns in vertical text near the right edge. Finally it passes entries 0 to 6 of StStSt through
' one scale, rotate and offset mapping to draw lines, crosses and value labels. A4, longDotX and
' longDotY must be set before any point is mapped. The method ends by focusing picStyle and
' raising the form.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Printing
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form
#Region "Déclaration des variables"

#End Region
    Private Sub pd_ImprimeStylePaysage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim Graph As System.Drawing.Graphics = ev.Graphics
        ' Marges
        Dim W As Single = ev.PageSettings.PaperSize.Width
        Dim H As Single = ev.PageSettings.PaperSize.Height

        Dim i As Integer
        Dim pt As PointF
        Dim X1 As Single, Y1 As Single, X2 As Single, Y2 As Single
        Dim X3 As Single, Y3 As Single

        Dim Mafont As New Font("Arial", 8)
        Dim hPolice As Single = Mafont.GetHeight(Graph)

        Dim rW As Single
        ' rW is the data's Y extent over its X extent and picks the layout branch below.
        rW = (maxY - minY) / (maxX - minX)

        Dim rH As Single
        rH = H / W

        Dim l As Single, longDotX As Single, longDotY As Single
        Dim p As Single

        ' Layout values are only set when rW is at most 1 and not negative. Otherwise longDotX and
        ' longDotY stay 0 and A4 keeps its earlier value.
        If rW <= 1 And rW >= 0.7071 Then
            ' 0.7071 = Math.Sqrt(2) / 2
            ' Portrait
            p = 34.141346
            ' l is the width held back for text. It grows from 16·hPolice at rW = 0.7071 to 16 +
            ' 34.141346·0.2929 ≈ 26·hPolice at rW = 1. A4 then squeezes the X extent into
            ' H·(W−l)/W. For example, W−l = 600, extent 100 and rH = 1.4 give A4 = 8.4.
            l = hPolice * (16 + p * (rW - 0.7071))
            ' Avant Rotation
            A4 = (W - l) / ((maxX - minX) / rH)
            ' The rotation sends model Y to page X, so this offset puts the midpoint of minY..maxY
            ' at W/2 − 0.6·hPolice.
            longDotX = W / 2 - hPolice * 0.6 - (maxY + minY) / 2 * A4
            ' Model X goes to page Y, so a model X of (maxX−minX)/2 lands at H/2 + 4·hPolice.
            longDotY = H / 2 - (maxX - minX) / 2 * A4 + 4 * hPolice
        End If

        If rW < 0.7071 Then
            ' 0.7071 = Math.Sqrt(2) / 2
            ' Paysage
            p = 20.484808
            ' At rW = 0, l = 16 − 20.484808·0.7071 ≈ 1.5·hPolice. Both branches meet at 16·hPolice
            ' when rW = 0.7071.
            l = hPolice * (16 - p * (0.7071 - rW))
            ' Avant Rotation
            A4 = (W - l) / ((maxX - minX) / rH)
            longDotX = W / 2 - hPolice * 0.6 - (maxY + minY) / 2 * A4
            ' Same centring as the portrait case, but shifted down by only 2·hPolice.
            longDotY = H / 2 - (maxX - minX) / 2 * A4 + 2 * hPolice
        End If

        Dim leStyloFin As New Pen(Color.Gray, 0.5), leStyloNoir As New Pen(Color.Black, 1), leStyloEpais As New Pen(Color.Black, 2)
        Dim leStyloRouge As New Pen(Color.Red, 3)

        ' Titre du cadran
        Dim strF As New StringFormat
        ' With the vertical flag, each string runs down the page, so each X below chooses a
        ' column.
        strF.FormatFlags = StringFormatFlags.DirectionVertical
        ' The columns step left by one font height each: 4, 5, 6, then 7 for the hour type.
        Graph.DrawString(frmParamCadran.txtLieuDit.Text, New System.Drawing.Font("Arial", 9), Brushes.Black, W - hPolice * 4, hPolice * 2, strF)
        Graph.DrawString(lblLatitude.Text + "     " + lblLongitude.Text + "     " + lblDéclinaison.Text, _
            New System.Drawing.Font("Arial", 8), Brushes.Black, W - hPolice * 5, hPolice * 2, strF)

        Graph.DrawString(lblStyle.Text, New System.Drawing.Font("Arial", 8), Brushes.Black, W - hPolice * 6, hPolice * 2, strF)

        If frmParamCadran.optHeureLocale.Checked = True Then
            Graph.DrawString("Heure solaire locale.", New System.Drawing.Font("Arial", 8), Brushes.DodgerBlue, W - hPolice * 7, hPolice * 2, strF)
        End If
        If frmParamCadran.optHeureGreenwich.Checked = True Then
            Graph.DrawString("Heure solaire de Greenwich.", New System.Drawing.Font("Arial", 8), Brushes.DodgerBlue, W - hPolice * 7, hPolice * 2, strF)
        End If

        ' The table and distance text goes at the left edge, and only when both flags are set.
        If FlagCalculTableOk And FlagOkOk Then
            Graph.DrawString(lblTable.Text + "               " + lblDistances.Text, New System.Drawing.Font("Arial", 8), Brushes.Black, hPolice, hPolice * 2, strF)
        End If

        ' Axe du style
        ' ------------
        X1 = StStSt(3).x1
        Y1 = StStSt(3).y1
        X2 = StStSt(3).x2
        Y2 = StStSt(3).y2

        X3 = X1 * A4
        Y3 = Y1 * -A4
        ' A rotation by −π/2 leaves pt.X = Y1·A4 + longDotX and pt.Y = X1·A4 + longDotY. For
        ' example, X1 = 2, Y1 = 3 and A4 = 10 give (30 + longDotX, 20 + longDotY).
        pt.X = X3 * Math.Cos(-Math.PI / 2) + Y3 * Math.Sin(-Math.PI / 2) + longDotX - 2
        pt.Y = -X3 * Math.Sin(-Math.PI / 2) + Y3 * Math.Cos(-Math.PI / 2) + longDotY
        Dim p1 As New PointF(pt.X, pt.Y)

        X3 = X2 * A4
        Y3 = Y2 * -A4
        pt.X = X3 * Math.Cos(-Math.PI / 2) + Y3 * Math.Sin(-Math.PI / 2) + longDotX - 2
        pt.Y = -X3 * Math.Sin(-Math.PI / 2) + Y3 * Math.Cos(-Math.PI / 2) + longDotY
        Dim P2 As New PointF(pt.X, pt.Y)

        ' Entry 3 is drawn 3 wide in red and shifted 2 units left of the other mapped points.
        Graph.DrawLine(leStyloRouge, p1, P2)

        ' Les heures
        For i = 0 To 2
            ' Entries 0 to 2 are mapped from both ends and joined by a 1-wide black line.
            X1 = StStSt(i).x1
            Y1 = StStSt(i).y1
            X2 = StStSt(i).x2
            Y2 = StStSt(i).y2

            X3 = X1 * A4
            Y3 = Y1 * -A4
            pt.X = X3 * Math.Cos(-Math.PI / 2) + Y3 * Math.Sin(-Math.PI / 2) + longDotX
            pt.Y = -X3 * Math.Sin(-Math.PI / 2) + Y3 * Math.Cos(-Math.PI / 2) + longDotY
            Dim pLa1 As New PointF(pt.X, pt.Y)

            X3 = X2 * A4
            Y3 = Y2 * -A4
            pt.X = X3 * Math.Cos(-Math.PI / 2) + Y3 * Math.Sin(-Math.PI / 2) + longDotX
            pt.Y = -X3 * Math.Sin(-Math.PI / 2) + Y3 * Math.Cos(-Math.PI / 2) + longDotY
            Dim pLa2 As New PointF(pt.X, pt.Y)

            Graph.DrawLine(leStyloNoir, pLa1, pLa2)
        Next ' i = 0 To 2

        X1 = StStSt(0).x1
        Y1 = StStSt(0).y1
        X3 = X1 * A4
        Y3 = Y1 * -A4
        pt.X = X3 * Math.Cos(-Math.PI / 2) + Y3 * Math.Sin(-Math.PI / 2) + longDotX
        pt.Y = -X3 * Math.Sin(-Math.PI / 2) + Y3 * Math.Cos(-Math.PI / 2) + longDotY

        ' Each cross has arms reaching 12 units each way from the mapped point.
        Dim P1D1 As New PointF(pt.X - 12, pt.Y)
        Dim P1D2 As New PointF(pt.X + 12, pt.Y)
        Dim P3D1 As New PointF(pt.X, pt.Y - 12)
        Dim P3D2 As New PointF(pt.X, pt.Y + 12)

        Graph.DrawLine(leStyloEpais, P1D1, P1D2)
        Graph.DrawLine(leStyloEpais, P3D1, P3D2)
        ' The "C" cross marks the start of entry 0.
        Graph.DrawString("C", New System.Drawing.Font("Arial", 8), Brushes.Black, pt.X - hPolice - 3, pt.Y - hPolice, strF)

        ' The "SD" cross uses the end point of entry 1, not its start.
        X1 = StStSt(1).x2
        Y1 = StStSt(1).y2
        X3 = X1 * A4
        Y3 = Y1 * -A4
        pt.X = X3 * Math.Cos(-Math.PI / 2) + Y3 * Math.Sin(-Math.PI / 2) + longDotX
        pt.Y = -X3 * Math.Sin(-Math.PI / 2) + Y3 * Math.Cos(-Math.PI / 2) + longDotY

        Dim P1D3 As New PointF(pt.X - 12, pt.Y)
        Dim P1D4 As New PointF(pt.X + 12, pt.Y)
        Dim P3D3 As New PointF(pt.X, pt.Y - 12)
        Dim P3D4 As New PointF(pt.X, pt.Y + 12)

        Graph.DrawLine(leStyloEpais, P1D3, P1D4)
        Graph.DrawLine(leStyloEpais, P3D3, P3D4)
        Graph.DrawString("SD", New System.Drawing.Font("Arial", 8), Brushes.Black, pt.X - hPolice - 3, pt.Y + 2, strF)

        ' Rappeler le nom de la pierre en dessous
        ' Le nom de la pierre  3            4
        X1 = StStSt(3).x1
        Y1 = StStSt(3).y1
        X3 = X1 * A4
        Y3 = Y1 * -A4
        pt.X = X3 * Math.Cos(-Math.PI / 2) + Y3 * Math.Sin(-Math.PI / 2) + longDotX
        pt.Y = -X3 * Math.Sin(-Math.PI / 2) + Y3 * Math.Cos(-Math.PI / 2) + longDotY
        ' "Table" is written at the start of entry 3, lifted by one font height.
        Graph.DrawString("Table", New System.Drawing.Font("Arial", 8), Brushes.Red, pt.X, pt.Y - hPolice, strF)

        ' Le style principal   4 
        X1 = StStSt(4).x1
        Y1 = StStSt(4).y1
        X3 = X1 * A4
        Y3 = Y1 * -A4
        pt.X = X3 * Math.Cos(-Math.PI / 2) + Y3 * Math.Sin(-Math.PI / 2) + longDotX
        pt.Y = -X3 * Math.Sin(-Math.PI / 2) + Y3 * Math.Cos(-Math.PI / 2) + longDotY
        ' Lifts the label by 14 × 7.5 = 105 units.
        p = Len("SSSSSSSSSSSSSS") * 7.5
        Graph.DrawString("Style = " + Format(StStSt(4).x2, "0.0000"), New System.Drawing.Font("Arial", 8), Brushes.Black, pt.X, pt.Y - p, strF)

        ' Le style sous stylaire   5 
        X1 = StStSt(5).x1
        Y1 = StStSt(5).y1
        X3 = X1 * A4
        Y3 = Y1 * -A4
        pt.X = X3 * Math.Cos(-Math.PI / 2) + Y3 * Math.Sin(-Math.PI / 2) + longDotX
        pt.Y = -X3 * Math.Sin(-Math.PI / 2) + Y3 * Math.Cos(-Math.PI / 2) + longDotY
        ' Lifts the label by 22 × 2.75 = 60.5 units.
        p = Len("SSSSSSSSSSSSSSSSSSSSSS") * 2.75
        Graph.DrawString("Sous stylaire = " + Format(StStSt(5).x2, "0.0000"), New System.Drawing.Font("Arial", 8), Brushes.Black, pt.X, pt.Y - p, strF)

        ' Le style droit      6 
        X1 = StStSt(6).x1
        Y1 = StStSt(6).y1
        X3 = X1 * A4
        Y3 = Y1 * -A4
        pt.X = X3 * Math.Cos(-Math.PI / 2) + Y3 * Math.Sin(-Math.PI / 2) + longDotX
        pt.Y = -X3 * Math.Sin(-Math.PI / 2) + Y3 * Math.Cos(-Math.PI / 2) + longDotY
        p = Len("SSSSSSSSSSSSSSSSSSSS") * 2.75
        ' This label is drawn without strF, so it is horizontal. It is moved 20 × 2.75 = 55 units
        ' left and one font height up.
        Graph.DrawString("Style droit = " + Format(StStSt(6).x2, "0.0000"), New System.Drawing.Font("Arial", 8), Brushes.Black, New System.Drawing.PointF(pt.X - p, pt.Y - hPolice))

        picStyle.Focus()
        Me.BringToFront()
    End Sub
End Class
