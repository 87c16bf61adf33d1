' Computes the two points (xPA, yPA) and (xPB, yPB) where the straight line through the
' inaccessible centre (XcentreINAC, YcentreINAC) at bearing Azimuth meets the boundary lines x =
' 0, y = 0, x = xDx, x = xCx, y = yBy and y = yCy. Each abCENTREposition Sub handles one
' configuration. It first checks that Azimuth lies inside that case's window of corner bearings
' GisCentreA to GisCentreD. It then compares Azimuth with the remaining corner bearings to choose
' which edge each end reaches. Azimuth is a clockwise bearing from the +y axis, so the y = 0
' crossing is x = XcentreINAC - YcentreINAC·tan(Azimuth). No Sub returns a value; the caller reads
' the four output fields afterwards.
Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Case 3: the window lies between GisCentreC and GisCentreA. PA lies on y = yBy or x = 0, and
    ''' PB lies on x = xDx or y = 0. Outside the window all four outputs are zeroed, so no values
    ''' from an earlier call survive.
    ''' </summary>
    Private Sub abCENTREposition3()
        ' Position un centre inac sur segment droit CD = 3eme cas de figure ambigu


        If (Azimuth <= GisCentreC Or Azimuth >= GisCentreA) Then
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
        Else
            ' Up to GisCentreB the backward end reaches y = yBy. GisCentreD alone then decides
            ' PB's edge, with a tie going to x = xDx.
            If (Azimuth <= GisCentreB And Azimuth > GisCentreC) Then
                xPA = XcentreINAC + (YcentreINAC - yBy) * Math.Tan(Math.PI - Azimuth)
                yPA = yBy
                If (Azimuth <= GisCentreD) Then
                    xPB = xDx
                    yPB = YcentreINAC - (xDx - XcentreINAC) * Math.Tan(Azimuth - Math.PI / 2)
                End If
                If (Azimuth > GisCentreD) Then
                    ' Example: for centre (10, 5) and Azimuth = 3π/4, tan(π - Azimuth) = 1, so xPB
                    ' = 10 + 5·1 = 15 on y = 0.
                    xPB = XcentreINAC + YcentreINAC * Math.Tan(Math.PI - Azimuth)
                    yPB = 0
                End If
            End If
            If (Azimuth > GisCentreB And Azimuth < GisCentreA) Then
                xPA = 0
                ' This is the crossing with x = 0. The horizontal run is -XcentreINAC, and
                ' tan(Azimuth - π/2) turns that run into the change in y.
                yPA = YcentreINAC - (-XcentreINAC) * Math.Tan(Azimuth - Math.PI / 2)
                If (Azimuth <= GisCentreD) Then
                    xPB = xDx
                    yPB = YcentreINAC - (xDx - XcentreINAC) * Math.Tan(Azimuth - Math.PI / 2)
                End If
                If (Azimuth > GisCentreD) Then
                    xPB = XcentreINAC + YcentreINAC * Math.Tan(Math.PI - Azimuth)
                    yPB = 0
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Case 4: the window lies between GisCentreC and GisCentreB, and outside it all outputs are
    ''' zeroed.
    ''' </summary>
    Private Sub abCENTREposition4()
        If (Azimuth <= GisCentreC Or Azimuth >= GisCentreB) Then
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
        Else
            If (Azimuth > GisCentreC And Azimuth <= GisCentreD) Then
                xPA = XcentreINAC + (YcentreINAC - yCy) * Math.Tan(Math.PI - Azimuth)
                yPA = yCy
                xPB = xCx
                yPB = YcentreINAC - (xCx - XcentreINAC) * Math.Tan(Azimuth - Math.PI / 2)
            End If
            If (Azimuth > GisCentreD And Azimuth <= GisCentreA) Then
                ' Splitting at π keeps each tangent argument non-negative. Across the split, PA
                ' also moves from y = yCy to y = yBy.
                If (Azimuth <= Math.PI) Then
                    xPA = XcentreINAC + (YcentreINAC - yCy) * Math.Tan(Math.PI - Azimuth)
                    yPA = yCy
                    xPB = XcentreINAC + YcentreINAC * Math.Tan(Math.PI - Azimuth)
                    yPB = 0
                End If


                If (Azimuth > Math.PI) Then
                    xPA = XcentreINAC - (YcentreINAC - yBy) * Math.Tan(Azimuth - Math.PI)
                    yPA = yBy
                    xPB = XcentreINAC - YcentreINAC * Math.Tan(Azimuth - Math.PI)
                    yPB = 0
                End If

            End If

            If (Azimuth > GisCentreA And Azimuth < GisCentreB) Then
                xPA = XcentreINAC - (YcentreINAC - yBy) * Math.Tan(Azimuth - Math.PI)
                yPA = yBy
                xPB = 0
                ' tan(3π/2 - Azimuth) gives the drop in y per unit of x travelled toward x = 0.
                yPB = YcentreINAC - (XcentreINAC) * Math.Tan(3 * Math.PI / 2 - Azimuth)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Case 5: the window lies between GisCentreD and GisCentreB. PA lies on y = yCy or x = xDx,
    ''' split at GisCentreC. PB lies on x = 0 or y = 0, split at GisCentreA.
    ''' </summary>
    Private Sub abCENTREposition5()
        If (Azimuth <= GisCentreD Or Azimuth >= GisCentreB) Then
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
        Else
            If (Azimuth < GisCentreB And Azimuth >= GisCentreC) Then
                xPA = XcentreINAC - (YcentreINAC - yCy) * Math.Tan(Azimuth - Math.PI)
                yPA = yCy
                ' In this branch a tie at GisCentreA sends PB to x = 0. In the branch below, a tie
                ' sends it to y = 0.
                If (Azimuth >= GisCentreA) Then
                    xPB = 0
                    yPB = YcentreINAC - (XcentreINAC) * Math.Tan(3 * Math.PI / 2 - Azimuth)
                End If

                If (Azimuth < GisCentreA) Then
                    xPB = XcentreINAC - YcentreINAC * Math.Tan(Azimuth - Math.PI)
                    yPB = 0
                End If
            End If
            If (Azimuth < GisCentreC And Azimuth > GisCentreD) Then
                xPA = xDx
                yPA = YcentreINAC - (XcentreINAC - xDx) * Math.Tan(1.5 * Math.PI - Azimuth)
                If (Azimuth <= GisCentreA) Then
                    xPB = XcentreINAC - YcentreINAC * Math.Tan(Azimuth - Math.PI)
                    yPB = 0
                End If
                If (Azimuth > GisCentreA) Then
                    xPB = 0
                    yPB = YcentreINAC - (XcentreINAC) * Math.Tan(3 * Math.PI / 2 - Azimuth)
                End If
            End If


        End If


    End Sub
    ''' <summary>
    ''' Case 6: the window lies between GisCentreD and GisCentreC. PA is placed on x = xDx in each
    ''' sub-branch. PB moves from y = yCy to x = 0 to y = 0 as the bearing passes below GisCentreB
    ''' and then GisCentreA.
    ''' </summary>
    Private Sub abCENTREPosition6()
        If (Azimuth <= GisCentreD Or Azimuth >= GisCentreC) Then
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
        Else
            If (Azimuth < GisCentreC And Azimuth >= GisCentreB) Then
                xPA = xDx
                yPA = YcentreINAC + (XcentreINAC - xDx) * Math.Tan(Azimuth - 3 * Math.PI / 2)
                xPB = XcentreINAC - (yCy - YcentreINAC) * Math.Tan(2 * Math.PI - Azimuth)
                yPB = yCy
            End If


            If (Azimuth >= GisCentreA And Azimuth < GisCentreB) Then
                ' Both sub-branches describe the same line. Splitting at 3π/2 keeps each tangent
                ' argument non-negative.
                If (Azimuth >= 3 * Math.PI / 2) Then
                    xPA = xDx
                    yPA = YcentreINAC + (XcentreINAC - xDx) * Math.Tan(Azimuth - 1.5 * Math.PI)
                    xPB = 0
                    yPB = YcentreINAC + XcentreINAC * Math.Tan(Azimuth - 1.5 * Math.PI)
                End If
                If (Azimuth < 3 * Math.PI / 2) Then
                    xPA = xDx
                    yPA = YcentreINAC - (XcentreINAC - xDx) * Math.Tan(1.5 * Math.PI - Azimuth)
                    xPB = 0
                    yPB = YcentreINAC - XcentreINAC * Math.Tan(1.5 * Math.PI - Azimuth)
                End If

            End If

            If (Azimuth < GisCentreA And Azimuth > GisCentreD) Then
                xPA = xDx

                yPA = YcentreINAC - (XcentreINAC - xDx) * Math.Tan(1.5 * Math.PI - Azimuth)
                xPB = XcentreINAC - YcentreINAC * Math.Tan(Azimuth - Math.PI)
                yPB = 0

            End If

        End If

    End Sub

    ''' <summary>
    ''' Case 7: the window lies between GisCentreA and GisCentreC. GisCentreD decides whether PA
    ''' sits on x = xDx or y = 0, and GisCentreB decides PB's edge.
    ''' </summary>
    Private Sub abCENTREposition7()
        If (Azimuth <= GisCentreA Or Azimuth >= GisCentreC) Then
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
        Else
            If (Azimuth < GisCentreC And Azimuth >= GisCentreD) Then
                xPA = xDx
                yPA = YcentreINAC + (XcentreINAC - xDx) * Math.Tan(Azimuth - 3 * Math.PI / 2)
                If (Azimuth >= GisCentreB) Then
                    xPB = XcentreINAC - (yCy - YcentreINAC) * Math.Tan(2 * Math.PI - Azimuth)
                    yPB = yCy
                End If
                If (Azimuth < GisCentreB) Then
                    xPB = 0
                    yPB = YcentreINAC + XcentreINAC * Math.Tan(Azimuth - 1.5 * Math.PI)

                End If
            End If
            If (Azimuth < GisCentreD And Azimuth > GisCentreA) Then
                ' This equals XcentreINAC - YcentreINAC·tan(Azimuth), written with 2π - Azimuth
                ' because the bearing is in the last quarter turn.
                xPA = XcentreINAC - (-YcentreINAC) * Math.Tan(2 * Math.PI - Azimuth)
                yPA = 0
                If (Azimuth <= GisCentreB) Then
                    xPB = 0
                    yPB = YcentreINAC + XcentreINAC * Math.Tan(Azimuth - 1.5 * Math.PI)
                End If
                If (Azimuth > GisCentreB) Then
                    xPB = XcentreINAC - (yBy - YcentreINAC) * Math.Tan(2 * Math.PI - Azimuth)
                    yPB = yBy
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Case 8: the window lies between GisCentreA and GisCentreD. PA is put on y = 0 in each
    ''' sub-branch. PB ends on x = xDx, y = yCy, y = yBy or x = 0 depending on the sub-range.
    ''' </summary>
    Private Sub abCENTREposition8()
        If (Azimuth <= GisCentreA Or Azimuth >= GisCentreD) Then
            xPA = 0
            yPA = 0
            xPB = 0
            yPB = 0
        Else
            If (Azimuth < GisCentreD And Azimuth >= GisCentreC) Then
                xPA = XcentreINAC + (-YcentreINAC) * Math.Tan(Azimuth)
                yPA = 0
                xPB = xDx
                yPB = YcentreINAC + (xDx - XcentreINAC) * Math.Tan(Math.PI / 2 - Azimuth)
            End If
            If (Azimuth >= GisCentreB And Azimuth < GisCentreC) Then
                ' Bearings up to 3π/2 end PB on y = yCy, and those beyond end it on y = yBy. In
                ' the second sub-branch the y = 0 crossing is rewritten with 2π - Azimuth.
                If (Azimuth >= 0 And Azimuth <= 3 * Math.PI / 2) Then
                    xPA = XcentreINAC + (-YcentreINAC) * Math.Tan(Azimuth)
                    yPA = 0
                    xPB = XcentreINAC + (xCx - XcentreINAC) * Math.Tan(Azimuth)
                    yPB = yCy
                End If
                If (Azimuth >= GisCentreB And Azimuth > 3 * Math.PI / 2) Then
                    xPA = XcentreINAC - (-YcentreINAC) * Math.Tan(2 * Math.PI - Azimuth)
                    yPA = 0
                    xPB = XcentreINAC - (yBy - YcentreINAC) * Math.Tan(2 * Math.PI - Azimuth)
                    yPB = yBy
                End If
            End If
            If (Azimuth > GisCentreA And Azimuth < GisCentreB) Then
                xPA = XcentreINAC - (-YcentreINAC) * Math.Tan(2 * Math.PI - Azimuth)
                yPA = 0
                xPB = 0
                yPB = YcentreINAC + XcentreINAC * Math.Tan(Azimuth - 1.5 * Math.PI)
            End If

        End If
    End Sub



End Class
