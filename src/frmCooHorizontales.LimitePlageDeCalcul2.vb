' Finds the extent of the point tables TA2 to TG2, shifts the TA and TG points into table
' coordinates, and fills dgAziHt in one of two layouts. LimitePlageDeCalcul2 writes the end points
' of TG2 and TA2 plus the minimum X, maximum X and minimum Y into form fields. It counts a point
' only when both its X and Y are nonzero. CourbesENVELOPPESinac fills TAtab and TGtab and records
' their end points. GrilleAzimut and GrilleHauteur each empty dgAziHt before filling it, so the
' layout shown is the one built by the later call.
Imports System.Math
Imports System.Drawing.Drawing2D

Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the range fields from the TA2 to TG2 arrays. Every scan checks indices 0 up to each
    ''' table's up* bound, so those bounds must be valid indices of their arrays.
    ''' </summary>
    Private Sub LimitePlageDeCalcul2()

        Dim i As Integer

        ' Scans forward for the first TG2 point with both coordinates nonzero. If none is found,
        ' xJuin2 and yJuin2 keep the values they held on entry.
        For i = 0 To upTG2
            If TG2(i).X <> 0 And TG2(i).Y <> 0 Then
                xJuin2 = TG2(i).X
                yJuin2 = TG2(i).Y
                Exit For
            End If
        Next

        ' Scans backward from upTG2 so that Juin2X and Juin2Y get the last usable TG2 point.
        ' Zero-coordinate entries at the end of the array are passed over.
        For i = upTG2 To 0 Step -1
            If TG2(i).X <> 0 And TG2(i).Y <> 0 Then
                Juin2X = TG2(i).X
                Juin2Y = TG2(i).Y
                Exit For
            End If
        Next

        ' Uses the same first/last pattern as TG2, here for TA2, filling the xDécembre2/yDécembre2
        ' and Décembre2X/Décembre2Y pairs.
        For i = 0 To upTA2
            If TA2(i).X <> 0 And TA2(i).Y <> 0 Then
                xDécembre2 = TA2(i).X
                yDécembre2 = TA2(i).Y
                Exit For
            End If
        Next

        For i = upTA2 To 0 Step -1
            If TA2(i).X <> 0 And TA2(i).Y <> 0 Then
                Décembre2X = TA2(i).X
                Décembre2Y = TA2(i).Y
                Exit For
            End If
        Next

        '-----X minimal

        For i = 0 To upTA2
            ' Seeds the minimum with the first usable TA2 X so that the comparisons below start
            ' from a real point and not from zero.
            If TA2(i).X <> 0 And TA2(i).Y <> 0 Then
                XminPlage2 = TA2(i).X
                Exit For
            End If
        Next

        ' Each table gets a seed step and then a narrowing pass. Once a seed exists, every later
        ' table is still scanned, so the result is the minimum over TA2 through TG2. For example,
        ' if TA2 holds usable X values 5 and 3 and TB2 holds 2, the seed is 5 and this pass lowers
        ' it to 3. The TB2 seed step is then skipped because 3 is nonzero, and the TB2 pass lowers
        ' the minimum to 2.
        If XminPlage2 <> 0 Then
            For i = 0 To upTA2
                If TA2(i).X <> 0 And TA2(i).Y <> 0 Then
                    If TA2(i).X < XminPlage2 Then XminPlage2 = TA2(i).X
                End If
            Next
        End If

        ' A table supplies the seed only when no earlier table had a usable point. Points with a
        ' zero X are never taken, so a nonzero value here means a seed was found.
        If XminPlage2 = 0 Then
            For i = 0 To upTB2
                If TB2(i).X <> 0 And TB2(i).Y <> 0 Then
                    XminPlage2 = TB2(i).X
                    Exit For
                End If
            Next
        End If

        If XminPlage2 <> 0 Then
            For i = 0 To upTB2
                If TB2(i).X <> 0 And TB2(i).Y <> 0 Then
                    If TB2(i).X < XminPlage2 Then XminPlage2 = TB2(i).X
                End If
            Next
        End If

        If XminPlage2 = 0 Then
            For i = 0 To upTC2
                If TC2(i).X <> 0 And TC2(i).Y <> 0 Then
                    XminPlage2 = TC2(i).X
                    Exit For
                End If
            Next
        End If

        If XminPlage2 <> 0 Then
            For i = 0 To upTC2
                If TC2(i).X <> 0 And TC2(i).Y <> 0 Then
                    If TC2(i).X < XminPlage2 Then XminPlage2 = TC2(i).X
                End If
            Next
        End If

        If XminPlage2 = 0 Then
            For i = 0 To upTD2
                If TD2(i).X <> 0 And TD2(i).Y <> 0 Then
                    XminPlage2 = TD2(i).X
                    Exit For
                End If
            Next
        End If

        If XminPlage2 <> 0 Then
            For i = 0 To upTD2
                If TD2(i).X <> 0 And TD2(i).Y <> 0 Then
                    If TD2(i).X < XminPlage2 Then XminPlage2 = TD2(i).X
                End If
            Next
        End If

        If XminPlage2 = 0 Then
            For i = 0 To upTE2
                If TE2(i).X <> 0 And TE2(i).Y <> 0 Then
                    XminPlage2 = TE2(i).X
                    Exit For
                End If
            Next
        End If

        If XminPlage2 <> 0 Then
            For i = 0 To upTE2
                If TE2(i).X <> 0 And TE2(i).Y <> 0 Then
                    If TE2(i).X < XminPlage2 Then XminPlage2 = TE2(i).X
                End If
            Next
        End If

        If XminPlage2 = 0 Then
            For i = 0 To upTF2
                If TF2(i).X <> 0 And TF2(i).Y <> 0 Then
                    XminPlage2 = TF2(i).X
                    Exit For
                End If
            Next
        End If

        If XminPlage2 <> 0 Then
            For i = 0 To upTF2
                If TF2(i).X <> 0 And TF2(i).Y <> 0 Then
                    If TF2(i).X < XminPlage2 Then XminPlage2 = TF2(i).X
                End If
            Next
        End If

        If XminPlage2 = 0 Then
            For i = 0 To upTG2
                If TG2(i).X <> 0 And TG2(i).Y <> 0 Then
                    XminPlage2 = TG2(i).X
                    Exit For
                End If
            Next
        End If

        If XminPlage2 <> 0 Then
            For i = 0 To upTG2
                If TG2(i).X <> 0 And TG2(i).Y <> 0 Then
                    If TG2(i).X < XminPlage2 Then XminPlage2 = TG2(i).X
                End If
            Next
        End If

        '-----X maximal

        For i = 0 To upTA2
            ' The maximum follows the same seed-and-narrow chain over TA2 through TG2 as the
            ' minimum, with the comparison reversed.
            If TA2(i).X <> 0 And TA2(i).Y <> 0 Then
                XmaxPlage2 = TA2(i).X
                Exit For
            End If
        Next

        If XmaxPlage2 <> 0 Then
            For i = 0 To upTA2
                If TA2(i).X <> 0 And TA2(i).Y <> 0 Then
                    If TA2(i).X > XmaxPlage2 Then XmaxPlage2 = TA2(i).X
                End If
            Next
        End If

        If XmaxPlage2 = 0 Then
            For i = 0 To upTB2
                If TB2(i).X <> 0 And TB2(i).Y <> 0 Then
                    XmaxPlage2 = TB2(i).X
                    Exit For
                End If
            Next
        End If

        If XmaxPlage2 <> 0 Then
            For i = 0 To upTB2
                If TB2(i).X <> 0 And TB2(i).Y <> 0 Then
                    If TB2(i).X > XmaxPlage2 Then XmaxPlage2 = TB2(i).X
                End If
            Next
        End If

        If XmaxPlage2 = 0 Then
            For i = 0 To upTC2
                If TC2(i).X <> 0 And TC2(i).Y <> 0 Then
                    XmaxPlage2 = TC2(i).X
                    Exit For
                End If
            Next
        End If

        If XmaxPlage2 <> 0 Then
            For i = 0 To upTC2
                If TC2(i).X <> 0 And TC2(i).Y <> 0 Then
                    If TC2(i).X > XmaxPlage2 Then XmaxPlage2 = TC2(i).X
                End If
            Next
        End If

        If XmaxPlage2 = 0 Then
            For i = 0 To upTD2
                If TD2(i).X <> 0 And TD2(i).Y <> 0 Then
                    XmaxPlage2 = TD2(i).X
                    Exit For
                End If
            Next
        End If

        If XmaxPlage2 <> 0 Then
            For i = 0 To upTD2
                If TD2(i).X <> 0 And TD2(i).Y <> 0 Then
                    If TD2(i).X > XmaxPlage2 Then XmaxPlage2 = TD2(i).X
                End If
            Next
        End If

        If XmaxPlage2 = 0 Then
            For i = 0 To upTE2
                If TE2(i).X <> 0 And TE2(i).Y <> 0 Then
                    XmaxPlage2 = TE2(i).X
                    Exit For
                End If
            Next
        End If

        If XmaxPlage2 <> 0 Then
            For i = 0 To upTE2
                If TE2(i).X <> 0 And TE2(i).Y <> 0 Then
                    If TE2(i).X > XmaxPlage2 Then XmaxPlage2 = TE2(i).X
                End If
            Next
        End If

        If XmaxPlage2 = 0 Then
            For i = 0 To upTF2
                If TF2(i).X <> 0 And TF2(i).Y <> 0 Then
                    XmaxPlage2 = TF2(i).X
                    Exit For
                End If
            Next
        End If

        If XmaxPlage2 <> 0 Then
            For i = 0 To upTF2
                If TF2(i).X <> 0 And TF2(i).Y <> 0 Then
                    If TF2(i).X > XmaxPlage2 Then XmaxPlage2 = TF2(i).X
                End If
            Next
        End If

        If XmaxPlage2 = 0 Then
            For i = 0 To upTG2
                If TG2(i).X <> 0 And TG2(i).Y <> 0 Then
                    XmaxPlage2 = TG2(i).X
                    Exit For
                End If
            Next
        End If

        If XmaxPlage2 <> 0 Then
            For i = 0 To upTG2
                If TG2(i).X <> 0 And TG2(i).Y <> 0 Then
                    If TG2(i).X > XmaxPlage2 Then XmaxPlage2 = TG2(i).X
                End If
            Next
        End If

        '-----Y minimal

        For i = 0 To upTA2
            ' The minimum Y still requires both coordinates to be nonzero, so it covers the same
            ' set of points as the X extremes. No maximum Y is computed here.
            If TA2(i).X <> 0 And TA2(i).Y <> 0 Then
                YminPlage2 = TA2(i).Y
                Exit For
            End If
        Next

        If YminPlage2 <> 0 Then
            For i = 0 To upTA2
                If TA2(i).X <> 0 And TA2(i).Y <> 0 Then
                    If TA2(i).Y < YminPlage2 Then YminPlage2 = TA2(i).Y
                End If
            Next
        End If

        If YminPlage2 = 0 Then
            For i = 0 To upTB2
                If TB2(i).X <> 0 And TB2(i).Y <> 0 Then
                    YminPlage2 = TB2(i).Y
                    Exit For
                End If
            Next
        End If

        If YminPlage2 <> 0 Then
            For i = 0 To upTB2
                If TB2(i).X <> 0 And TB2(i).Y <> 0 Then
                    If TB2(i).Y < YminPlage2 Then YminPlage2 = TB2(i).Y
                End If
            Next
        End If

        If YminPlage2 = 0 Then
            For i = 0 To upTC2
                If TC2(i).X <> 0 And TC2(i).Y <> 0 Then
                    YminPlage2 = TC2(i).Y
                    Exit For
                End If
            Next
        End If

        If YminPlage2 <> 0 Then
            For i = 0 To upTC2
                If TC2(i).X <> 0 And TC2(i).Y <> 0 Then
                    If TC2(i).Y < YminPlage2 Then YminPlage2 = TC2(i).Y
                End If
            Next
        End If

        If YminPlage2 = 0 Then
            For i = 0 To upTD2
                If TD2(i).X <> 0 And TD2(i).Y <> 0 Then
                    YminPlage2 = TD2(i).Y
                    Exit For
                End If
            Next
        End If

        If YminPlage2 <> 0 Then
            For i = 0 To upTD2
                If TD2(i).X <> 0 And TD2(i).Y <> 0 Then
                    If TD2(i).Y < YminPlage2 Then YminPlage2 = TD2(i).Y
                End If
            Next
        End If

        If YminPlage2 = 0 Then
            For i = 0 To upTE2
                If TE2(i).X <> 0 And TE2(i).Y <> 0 Then
                    YminPlage2 = TE2(i).Y
                    Exit For
                End If
            Next
        End If

        If YminPlage2 <> 0 Then
            For i = 0 To upTE2
                If TE2(i).X <> 0 And TE2(i).Y <> 0 Then
                    If TE2(i).Y < YminPlage2 Then YminPlage2 = TE2(i).Y
                End If
            Next
        End If

        If YminPlage2 = 0 Then
            For i = 0 To upTF2
                If TF2(i).X <> 0 And TF2(i).Y <> 0 Then
                    YminPlage2 = TF2(i).Y
                    Exit For
                End If
            Next
        End If

        If YminPlage2 <> 0 Then
            For i = 0 To upTF2
                If TF2(i).X <> 0 And TF2(i).Y <> 0 Then
                    If TF2(i).Y < YminPlage2 Then YminPlage2 = TF2(i).Y
                End If
            Next
        End If

        If YminPlage2 = 0 Then
            For i = 0 To upTG2
                If TG2(i).X <> 0 And TG2(i).Y <> 0 Then
                    YminPlage2 = TG2(i).Y
                    Exit For
                End If
            Next
        End If

        If YminPlage2 <> 0 Then
            For i = 0 To upTG2
                If TG2(i).X <> 0 And TG2(i).Y <> 0 Then
                    If TG2(i).Y < YminPlage2 Then YminPlage2 = TG2(i).Y
                End If
            Next
        End If

        ' Cas de la table penchée de Nord vers le Sud
        If Val(frmParamCadran.txtLatDeg.Text) <= 10 And Val(frmParamCadran.txtDécliDeg.Text) >= 170 Then
            ' Val returns 0 for text that does not begin with a number, so an empty latitude box
            ' passes the 10 test. St is converted to Single and taken off the already computed
            ' minimum, which lowers the bottom of the range by that amount.
            YminPlage2 = YminPlage2 - CSng(St)
        End If

    End Sub

    ''' <summary>
    ''' Copies the TA and TG points into TAtab and TGtab shifted by the SDbG, HauteurTable and SDbH
    ''' offsets, then records the start and end points of both copies.
    ''' </summary>
    Private Sub CourbesENVELOPPESinac()

        Dim i As Integer

        ' The up bounds are copied first because the ReDim statements below size the new arrays
        ' from them.
        upTAtab = upTA
        upTGtab = upTG

        ' ReDim without Preserve discards whatever TAtab and TGtab held before, so these arrays
        ' always reflect only the current TA and TG.
        ReDim TAtab(upTAtab)
        ReDim TGtab(upTGtab)

        For i = 0 To upTA
            ' For example, TA(0) = (3, 5) with SDbG = 1, HauteurTable = 10 and SDbH = 2 gives (3 −
            ' 1 + 0.02, 5 − 10 + 2 + 0.02) = (2.02, −2.98).
            TAtab(i).X = TA(i).X - SDbG + 0.02   ' 0.02 pour petit décalage par rapport à la grille Azimuts/Hauteur
            TAtab(i).Y = TA(i).Y - HauteurTable + SDbH + 0.02
        Next

        For i = 0 To upTG
            TGtab(i).X = TG(i).X - SDbG + 0.02
            TGtab(i).Y = TG(i).Y - HauteurTable + SDbH + 0.02
        Next

        ' The start point is always element 0. Unlike in LimitePlageDeCalcul2, no point is skipped
        ' for having zero coordinates.
        xDécembre = TAtab(0).X
        yDécembre = TAtab(0).Y
        ' The end point is read from index upTAtab − 1, the element before the last. The guard
        ' keeps that index from becoming −1 when only element 0 exists, and in that case DécembreX
        ' and DécembreY keep their previous values.
        If upTAtab <> 0 Then
            DécembreX = TAtab(upTAtab - 1).X
            DécembreY = TAtab(upTAtab - 1).Y
        End If

        xJuin = TGtab(0).X
        yJuin = TGtab(0).Y
        ' TGtab follows the same rule for JuinX and JuinY.
        If upTGtab <> 0 Then
            JuinX = TGtab(upTGtab - 1).X
            JuinY = TGtab(upTGtab - 1).Y
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds dgAziHt with one column per azimuth. The first rows hold the azimuths and their X
    ''' values, and each following row holds the Y value at one height.
    ''' </summary>
    Private Sub GrilleAzimut()

        Dim X As Integer

        With dgAziHt.DefaultCellStyle
            .BackColor = Color.FromArgb(224, 224, 224)
            .ForeColor = Color.Black
            .SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With

        With dgAziHt
            ' Setting ColumnCount to 0 removes every column and, with them, every row. This lets
            ' the grid be rebuilt from scratch on each call.
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            With .RowHeadersDefaultCellStyle
                .BackColor = Color.Silver
                .ForeColor = Color.Black
                .SelectionBackColor = Color.FromArgb(255, 192, 255)
            End With
        End With

        With dgAziHt
            ' The rows are added with all 18 azimuth columns; NColAzi + 1 (the label column and
            ' the azimuths in use) is set once they are in.
            .ColumnCount = 19
        End With

        With dgAziHt.Rows
            ' The first row has an empty label and shows the Azi field of TBAzi(k, 1) for k = 1 to
            ' 18.
            .Add("", TBAzi(1, 1).Azi, TBAzi(2, 1).Azi, TBAzi(3, 1).Azi,
                 TBAzi(4, 1).Azi, TBAzi(5, 1).Azi, TBAzi(6, 1).Azi,
                 TBAzi(7, 1).Azi, TBAzi(8, 1).Azi, TBAzi(9, 1).Azi,
                 TBAzi(10, 1).Azi, TBAzi(11, 1).Azi, TBAzi(12, 1).Azi,
                 TBAzi(13, 1).Azi, TBAzi(14, 1).Azi, TBAzi(15, 1).Azi,
                 TBAzi(16, 1).Azi, TBAzi(17, 1).Azi, TBAzi(18, 1).Azi)
            ' The second row is labelled "*" and shows the AziX field from index 2 of each
            ' azimuth.
            .Add("*", TBAzi(1, 2).AziX, TBAzi(2, 2).AziX, TBAzi(3, 2).AziX,
                 TBAzi(4, 2).AziX, TBAzi(5, 2).AziX, TBAzi(6, 2).AziX,
                 TBAzi(7, 2).AziX, TBAzi(8, 2).AziX, TBAzi(9, 2).AziX,
                 TBAzi(10, 2).AziX, TBAzi(11, 2).AziX, TBAzi(12, 2).AziX,
                 TBAzi(13, 2).AziX, TBAzi(14, 2).AziX, TBAzi(15, 2).AziX,
                 TBAzi(16, 2).AziX, TBAzi(17, 2).AziX, TBAzi(18, 2).AziX)
            ' A text row titles the label column "Hauteur" and marks each azimuth column "Y".
            .Add("Hauteur", "Y", "Y", "Y", "Y", "Y", "Y",
                 "Y", "Y", "Y", "Y", "Y", "Y",
                 "Y", "Y", "Y", "Y", "Y", "Y")
            ' Index 3 of TBAzi is the first height row, so the label is X − 3 degrees: X = 3 is
            ' shown as "0°" and X = 4 as "1°". The loop stops at upTBAzi − 1, so index upTBAzi is
            ' not shown.
            For X = 3 To upTBAzi - 1
                .Add(CStr(X - 3) & "°", TBAzi(1, X).AziY, TBAzi(2, X).AziY, TBAzi(3, X).AziY, TBAzi(4, X).AziY,
                     TBAzi(5, X).AziY, TBAzi(6, X).AziY, TBAzi(7, X).AziY,
                     TBAzi(8, X).AziY, TBAzi(9, X).AziY, TBAzi(10, X).AziY,
                     TBAzi(11, X).AziY, TBAzi(12, X).AziY, TBAzi(13, X).AziY,
                     TBAzi(14, X).AziY, TBAzi(15, X).AziY, TBAzi(16, X).AziY,
                     TBAzi(17, X).AziY, TBAzi(18, X).AziY)
            Next
        End With
        ' Lowering ColumnCount removes columns from the right along with their cells. With NColAzi
        ' = 10, only the label column and the first ten azimuth columns remain.
        dgAziHt.ColumnCount = NColAzi + 1

    End Sub

    ''' <summary>
    ''' Rebuilds dgAziHt the other way round. Each row is one azimuth with its X value, and the
    ''' columns hold Y values taken from the first index of TBHt.
    ''' </summary>
    Private Sub GrilleHauteur()

        Dim x As Integer

        With dgAziHt.DefaultCellStyle
            .BackColor = Color.FromArgb(224, 224, 224)
            .ForeColor = Color.Black
            .SelectionBackColor = Color.FromArgb(255, 192, 255)
        End With

        With dgAziHt
            ' As in GrilleAzimut, clearing the columns also removes the rows, so earlier content
            ' is gone before the new rows are added.
            .ColumnCount = 0
            .RowCount = 0
            .ColumnHeadersVisible = False
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            With .RowHeadersDefaultCellStyle
                .BackColor = Color.Silver
                .ForeColor = Color.Black
                .SelectionBackColor = Color.FromArgb(255, 192, 255)
            End With
        End With

        With dgAziHt
            ' The three extra columns are the label, the X column and the "*" separator before the
            ' nine Y columns. The rows are added with all nine; NColHaut + 3 is set once they are in.
            .ColumnCount = 12
        End With

        With dgAziHt.Rows
            ' The header row takes its nine Hteur values from TBHt(1, 1) to TBHt(1, 9), after the
            ' label, ">" and "*" cells.
            .Add("Courbes  > ", ">", "   *   ", TBHt(1, 1).Hteur, TBHt(1, 2).Hteur, TBHt(1, 3).Hteur,
                 TBHt(1, 4).Hteur, TBHt(1, 5).Hteur, TBHt(1, 6).Hteur,
                 TBHt(1, 7).Hteur, TBHt(1, 8).Hteur, TBHt(1, 9).Hteur)
            ' This row has only the "*" label, and its other cells stay empty as a spacer between
            ' the two header rows.
            .Add("*")
            .Add("Azimuts", "        X        ", "*", "        Y        ",
                 "        Y        ", "        Y        ", "        Y        ",
                 "        Y        ", "        Y        ",
                 "        Y        ", "        Y        ", "        Y        ")
            ' Rows run from index 0 to upTBHt inclusive. This is unlike GrilleAzimut, which starts
            ' at 3 and stops one short of its bound.
            For x = 0 To upTBHt
                ' The label and X come from TBHt(1, x), and the nine Y cells read TBHt(1, x) to
                ' TBHt(9, x). The first index therefore chooses the column and the second the row.
                .Add(TBHt(1, x).Azi, TBHt(1, x).HtX, "*", TBHt(1, x).HtY, TBHt(2, x).HtY, TBHt(3, x).HtY, TBHt(4, x).HtY,
                     TBHt(5, x).HtY, TBHt(6, x).HtY,
                     TBHt(7, x).HtY, TBHt(8, x).HtY, TBHt(9, x).HtY)
            Next
        End With
        ' Trimming to NColHaut + 3 keeps the label, X and "*" columns plus the first NColHaut Y
        ' columns. For example, NColHaut = 4 leaves seven columns.
        dgAziHt.ColumnCount = NColHaut + 3

    End Sub

End Class
