' Drives a form that shows one of its picture boxes at a time and prepares the data those boxes
' draw from. Each key press moves through up to eight stages. Each stage is guarded by a
' flagDisplay_n switch and a matching done flag, and it calls g.Dispose(), hides the other boxes,
' runs a parameter routine (CadranBrutParamètres, PicTableParamètres, HSTableParamètres or
' CoHTableParamètres) and shows its own box. The done flags carry progress from one key press to
' the next until all are cleared. CalculStyleConique fills the shared StC array with a fixed set
' of 44 line segments. ParamètresDuGraphique writes the shared bounds minX, maxX, minY, maxY and
' Ybi from LgHP and lgEA or from DssTabH, according to which box is visible.
Imports RenbeFen.Module1
Imports RenbeFen.Module2
Imports System.Math
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Drawing.Font
Imports System.Drawing.Color
Imports System.Drawing.Brush
Imports System.Drawing.Pen
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Data.OleDb

Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    'varables des calculs

    'variables pour l'affichage des graphiques

    Private Sub frmDessiner_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress 'CadranBrut

        ' test is set to True and never changed here, so in every stage condition below only the
        ' display flag and its done flag decide.
        Dim test As Boolean = True

        'variables pour l'affichage des graphiques
        If test And flagDisplay_1 And Not flagDisplay_1_fait Then
            ' Every stage, this one included, follows the same order: call g.Dispose() before any
            ' box is switched, hide every other picture box, call a parameter routine, then show
            ' and refresh one box and mark its done flag.
            g.Dispose()

            ' This first stage hides every box but picBase; picFocus is not touched by any stage
            ' in this handler.
            picAAA.Visible = False : picAAA.Enabled = False
            picStyle.Visible = False : picStyle.Enabled = False
            PicStyleConique.Visible = False : PicStyleConique.Enabled = False
            picMéridienne.Visible = False : picMéridienne.Enabled = False
            picTable.Visible = False : picTable.Enabled = False
            picHTU_HML.Visible = False : picHTU_HML.Enabled = False
            picTemporaires.Visible = False : picTemporaires.Enabled = False
            picBabyloniques.Visible = False : picBabyloniques.Enabled = False
            picItaliques.Visible = False : picItaliques.Enabled = False
            picCH.Visible = False : picCH.Enabled = False
            picHS.Visible = False : picHS.Enabled = False

            ' CadranBrutParamètres runs before picBase is shown and refreshed, so the repaint
            ' forced by Refresh below sees whatever it sets.
            CadranBrutParamètres()
            picBase.Visible = True : picBase.Enabled = True
            picBase.Refresh()
            ' Setting this done flag is what routes the next key press to the Else branch; until
            ' flagDisplay_1 is set and this stage has run, stages 2 to 8 can never be reached.
            flagDisplay_1_fait = True
        Else
            ' Stages 2 to 8 are only tried once stage 1 has been shown; if flagDisplay_1_fait is
            ' False this branch is skipped and the resets below run, so the key press shows
            ' nothing.
            If flagDisplay_1_fait Then 'TableHorizontale

                ' Stages 2 to 8 are tested in order within one key press; a stage whose flag is
                ' off, or that is already done, is passed over and control falls through to the
                ' next enabled stage in the same key press.
                If test And flagDisplay_2 And Not flagDisplay_2_fait Then

                    g.Dispose()

                    picAAA.Visible = False : picAAA.Enabled = False
                    picBase.Visible = False : picBase.Enabled = False
                    picStyle.Visible = False : picStyle.Enabled = False
                    PicStyleConique.Visible = False : PicStyleConique.Enabled = False
                    picMéridienne.Visible = False : picMéridienne.Enabled = False
                    picHTU_HML.Visible = False : picHTU_HML.Enabled = False
                    picTemporaires.Visible = False : picTemporaires.Enabled = False
                    picBabyloniques.Visible = False : picBabyloniques.Enabled = False
                    picItaliques.Visible = False : picItaliques.Enabled = False
                    picCH.Visible = False : picCH.Enabled = False
                    picHS.Visible = False : picHS.Enabled = False

                    PicTableParamètres()
                    picTable.Visible = True : picTable.Enabled = True
                    picTable.Refresh()
                    flagDisplay_2_fait = True
                    ' Exit Sub leaves the done flags set, so the next key press resumes at the
                    ' next enabled stage. Example with flags 1, 2 and 5 on: press one shows
                    ' picBase; press two shows picTable and exits because flag 5 is on; press
                    ' three skips 2 (done), 3 and 4 (off), shows picBabyloniques and, with no
                    ' later flag on, falls through to the resets, so press four shows picBase
                    ' again.
                    If flagDisplay_3 Or flagDisplay_4 Or flagDisplay_5 Or flagDisplay_6 Or flagDisplay_7 Or flagdisplay_8 Then Exit Sub
                End If
                If test And flagDisplay_3 And Not flagDisplay_3_fait Then

                    g.Dispose()

                    picAAA.Visible = False : picAAA.Enabled = False
                    picBase.Visible = False : picBase.Enabled = False
                    picStyle.Visible = False : picStyle.Enabled = False
                    PicStyleConique.Visible = False : PicStyleConique.Enabled = False
                    picMéridienne.Visible = False : picMéridienne.Enabled = False
                    picTable.Visible = False : picTable.Enabled = False
                    picTemporaires.Visible = False : picTemporaires.Enabled = False
                    picBabyloniques.Visible = False : picBabyloniques.Enabled = False
                    picItaliques.Visible = False : picItaliques.Enabled = False
                    picCH.Visible = False : picCH.Enabled = False
                    picHS.Visible = False : picHS.Enabled = False

                    ' Stages 3 to 6 each call PicTableParamètres, the same routine as stage 2, and
                    ' differ only in which box they show.
                    PicTableParamètres()
                    picHTU_HML.Visible = True : picHTU_HML.Enabled = True
                    picHTU_HML.Refresh()
                    flagDisplay_3_fait = True
                    If flagDisplay_4 Or flagDisplay_5 Or flagDisplay_6 Or flagDisplay_7 Or flagdisplay_8 Then Exit Sub
                End If
                If test And flagDisplay_4 And Not flagDisplay_4_fait Then

                    g.Dispose()

                    picAAA.Visible = False : picAAA.Enabled = False
                    picBase.Visible = False : picBase.Enabled = False
                    picStyle.Visible = False : picStyle.Enabled = False
                    PicStyleConique.Visible = False : PicStyleConique.Enabled = False
                    picMéridienne.Visible = False : picMéridienne.Enabled = False
                    picTable.Visible = False : picTable.Enabled = False
                    picHTU_HML.Visible = False : picHTU_HML.Enabled = False
                    picBabyloniques.Visible = False : picBabyloniques.Enabled = False
                    picItaliques.Visible = False : picItaliques.Enabled = False
                    picCH.Visible = False : picCH.Enabled = False
                    picHS.Visible = False : picHS.Enabled = False

                    PicTableParamètres()
                    picTemporaires.Visible = True : picTemporaires.Enabled = True
                    picTemporaires.Refresh()
                    flagDisplay_4_fait = True
                    If flagDisplay_5 Or flagDisplay_6 Or flagDisplay_7 Or flagdisplay_8 Then Exit Sub
                End If
                If test And flagDisplay_5 And Not flagDisplay_5_fait Then

                    g.Dispose()

                    picAAA.Visible = False : picAAA.Enabled = False
                    picBase.Visible = False : picBase.Enabled = False
                    picStyle.Visible = False : picStyle.Enabled = False
                    PicStyleConique.Visible = False : PicStyleConique.Enabled = False
                    picMéridienne.Visible = False : picMéridienne.Enabled = False
                    picTable.Visible = False : picTable.Enabled = False
                    picHTU_HML.Visible = False : picHTU_HML.Enabled = False
                    picTemporaires.Visible = False : picTemporaires.Enabled = False
                    picItaliques.Visible = False : picItaliques.Enabled = False
                    picCH.Visible = False : picCH.Enabled = False
                    picHS.Visible = False : picHS.Enabled = False

                    PicTableParamètres()
                    picBabyloniques.Visible = True : picBabyloniques.Enabled = True
                    picBabyloniques.Refresh()
                    flagDisplay_5_fait = True
                    If flagDisplay_6 Or flagDisplay_7 Or flagdisplay_8 Then Exit Sub
                End If
                If test And flagDisplay_6 And Not flagDisplay_6_fait Then

                    g.Dispose()

                    picAAA.Visible = False : picAAA.Enabled = False
                    picBase.Visible = False : picBase.Enabled = False
                    picStyle.Visible = False : picStyle.Enabled = False
                    PicStyleConique.Visible = False : PicStyleConique.Enabled = False
                    picMéridienne.Visible = False : picMéridienne.Enabled = False
                    picTable.Visible = False : picTable.Enabled = False
                    picHTU_HML.Visible = False : picHTU_HML.Enabled = False
                    picTemporaires.Visible = False : picTemporaires.Enabled = False
                    picBabyloniques.Visible = False : picBabyloniques.Enabled = False
                    picHS.Visible = False : picHS.Enabled = False
                    picCH.Visible = False : picCH.Enabled = False

                    PicTableParamètres()
                    picItaliques.Visible = True : picItaliques.Enabled = True
                    picItaliques.Refresh()
                    flagDisplay_6_fait = True
                    If flagDisplay_7 Or flagdisplay_8 Then Exit Sub
                End If
                If test And flagDisplay_7 And Not flagDisplay_7_fait Then

                    g.Dispose()

                    picAAA.Visible = False : picAAA.Enabled = False
                    picBase.Visible = False : picBase.Enabled = False
                    picStyle.Visible = False : picStyle.Enabled = False
                    PicStyleConique.Visible = False : PicStyleConique.Enabled = False
                    picMéridienne.Visible = False : picMéridienne.Enabled = False
                    picTable.Visible = False : picTable.Enabled = False
                    picHTU_HML.Visible = False : picHTU_HML.Enabled = False
                    picTemporaires.Visible = False : picTemporaires.Enabled = False
                    picBabyloniques.Visible = False : picBabyloniques.Enabled = False
                    picItaliques.Visible = False : picItaliques.Enabled = False
                    picCH.Visible = False : picCH.Enabled = False

                    ' Stage 7 is the only one to call HSTableParamètres, and its hide list leaves
                    ' out picHS, the box it then shows.
                    HSTableParamètres()
                    picHS.Visible = True : picHS.Enabled = True
                    picHS.Refresh()
                    flagDisplay_7_fait = True
                    ' Each Exit Sub test looks only at the flags of later stages, so the last
                    ' enabled stage never exits early and always reaches the resets below.
                    If flagdisplay_8 Then Exit Sub
                End If

                If test And flagdisplay_8 And Not flagDisplay_8_fait Then

                    g.Dispose()

                    picAAA.Visible = False : picAAA.Enabled = False
                    picBase.Visible = False : picBase.Enabled = False
                    picStyle.Visible = False : picStyle.Enabled = False
                    PicStyleConique.Visible = False : PicStyleConique.Enabled = False
                    picMéridienne.Visible = False : picMéridienne.Enabled = False
                    picTable.Visible = False : picTable.Enabled = False
                    picHTU_HML.Visible = False : picHTU_HML.Enabled = False
                    picTemporaires.Visible = False : picTemporaires.Enabled = False
                    picBabyloniques.Visible = False : picBabyloniques.Enabled = False
                    picItaliques.Visible = False : picItaliques.Enabled = False
                    picHS.Visible = False : picHS.Enabled = False

                    ' Stage 8 alone calls CoHTableParamètres and has no Exit Sub after it, so once
                    ' it is shown the resets run and the following press starts over at stage 1.
                    CoHTableParamètres()
                    picCH.Visible = True : picCH.Enabled = True
                    picCH.Refresh()
                    flagDisplay_8_fait = True

                End If
            End If
            ' Reached when the stage just shown is the last enabled one, or when stage 1 was never
            ' shown; clearing all eight done flags makes the next key press start again from stage
            ' 1 (picBase), provided flagDisplay_1 is on.
            flagDisplay_1_fait = False
            flagDisplay_2_fait = False
            flagDisplay_3_fait = False
            flagDisplay_4_fait = False
            flagDisplay_5_fait = False
            flagDisplay_6_fait = False
            flagDisplay_7_fait = False
            flagDisplay_8_fait = False
        End If
    End Sub

    ''' <summary>
    ''' Fills StC with a fixed outline of line segments, each stored as its two end points (x1, y1)
    ''' and (x2, y2) on a frame where x runs from 15 to 85 and y from 0 to 100. No input is read, so
    ''' every call produces the same segments. Segments 0 to 3, 16 to 21 and 31 to 38 are mirror
    ''' images about x = 50.
    ''' </summary>
    Private Sub CalculStyleConique()
        ' ReDim without Preserve discards any earlier contents; indices 0 to 43 give 44 segments,
        ' and every one of them is assigned below.
        ReDim StC(43)
        ' Elements 0 to 3 form a base line at y = 14.2 from x = 15 to 85 with a gap between x = 46
        ' and 54, where two uprights run from y = 14.2 to y = 0. The 'seg N' label written after
        ' each element names StC(N - 1).
        StC(0).x1 = 15
        StC(0).y1 = 14.2
        StC(0).x2 = 46
        StC(0).y2 = 14.2 'seg 1
        ' Copying the previous end point as this start point makes the two segments meet exactly;
        ' the same chaining is used wherever x1 and y1 are taken from the element before.
        StC(1).x1 = StC(0).x2
        StC(1).y1 = StC(0).y2
        StC(1).x2 = 46
        StC(1).y2 = 0 'seg 2
        StC(2).x1 = 54
        StC(2).y1 = 0
        StC(2).x2 = 54
        StC(2).y2 = 14.2 'seg 3
        StC(3).x1 = 54
        StC(3).y1 = 14.2
        StC(3).x2 = 85
        StC(3).y2 = 14.2 'seg 4
        ' Elements 4 to 9 are one chained polyline from (53.5, 14.5) to y = 1, zigzagging through
        ' y values between 1 and 3 across to x = 46.5, then back to (46.5, 14.5), just inside the
        ' uprights at x = 46 and 54.
        StC(4).x1 = 53.5
        StC(4).y1 = 14.5
        StC(4).x2 = 53.5
        StC(4).y2 = 1 'seg 5
        StC(5).x1 = StC(4).x2
        StC(5).y1 = StC(4).y2
        StC(5).x2 = 52
        StC(5).y2 = 2 'seg 6
        StC(6).x1 = StC(5).x2
        StC(6).y1 = StC(5).y2
        StC(6).x2 = 51
        StC(6).y2 = 1.5 'seg 7
        StC(7).x1 = StC(6).x2
        StC(7).y1 = StC(6).y2
        StC(7).x2 = 49.5
        StC(7).y2 = 3 'seg 8
        StC(8).x1 = StC(7).x2
        StC(8).y1 = StC(7).y2
        StC(8).x2 = 46.5
        StC(8).y2 = 2.5 'seg 9
        StC(9).x1 = StC(8).x2
        StC(9).y1 = StC(8).y2
        StC(9).x2 = 46.5
        StC(9).y2 = 14.5 'seg 10
        ' Elements 10 to 15 close on themselves: one runs along y = 14.5 from (39, 14.5) to (60.5,
        ' 14.5), the others go from (39, 14.5) through (39, 16.5), (40.5, 17.5), (59, 17.5) and
        ' (60.5, 16.5) back to (60.5, 14.5), where element 15 reuses element 10's end point.
        StC(10).x1 = 39
        StC(10).y1 = 14.5
        StC(10).x2 = 60.5
        StC(10).y2 = 14.5 'seg 11
        StC(11).x1 = 39
        StC(11).y1 = 14.5
        StC(11).x2 = 39
        StC(11).y2 = 16.5
        'seg 12
        StC(12).x1 = 39
        StC(12).y1 = 16.5
        StC(12).x2 = 40.5
        StC(12).y2 = 17.5
        'seg 13
        StC(13).x1 = StC(12).x2
        StC(13).y1 = StC(12).y2
        StC(13).x2 = 59
        StC(13).y2 = 17.5
        'seg 14
        StC(14).x1 = StC(13).x2
        StC(14).y1 = StC(13).y2
        StC(14).x2 = 60.5
        StC(14).y2 = 16.5
        'seg 15 
        StC(15).x1 = StC(14).x2
        StC(15).y1 = StC(14).y2
        StC(15).x2 = StC(10).x2
        StC(15).y2 = StC(10).y2
        'seg 16
        StC(16).x1 = 44.5
        ' Elements 16 to 20 chain from (44.5, 17.5) to (44.5, 57), narrow to (49.8, 100) and
        ' (50.2, 100), widen back to (55.5, 57) and return to y = 17.5; element 20 takes its end y
        ' from element 16's start, so both sides stop at the same level.
        StC(16).y1 = 17.5
        StC(16).x2 = 44.5
        StC(16).y2 = 57
        'seg 17
        StC(17).x1 = StC(16).x2
        StC(17).y1 = StC(16).y2
        StC(17).x2 = 49.8
        StC(17).y2 = 100
        'seg 18
        StC(18).x1 = StC(17).x2
        StC(18).y1 = StC(17).y2
        StC(18).x2 = 50.2
        StC(18).y2 = 100
        'seg 19
        StC(19).x1 = StC(18).x2
        StC(19).y1 = StC(18).y2
        StC(19).x2 = 55.5
        StC(19).y2 = 57
        'seg 20
        StC(20).x1 = StC(19).x2
        StC(20).y1 = StC(19).y2
        StC(20).x2 = StC(19).x2
        StC(20).y2 = StC(16).y1
        'seg 21
        StC(21).x1 = StC(16).x2
        ' Element 21 joins the two sides at y = 57, taking element 16's x and element 19's x, so
        ' it stays attached if either side's x is changed.
        StC(21).y1 = 57
        StC(21).x2 = StC(19).x2
        StC(21).y2 = 57
        'seg 22
        StC(22).x1 = 53.5
        ' Elements 22 to 30 sit to the right: ticks at y = 100 (x 53.5 to 75) and y = 14.5 (x 63.5
        ' to 75), a line at x = 67 between those levels, and a closed triangle at each of its
        ' ends, (67, 100)-(68, 97)-(66, 97) and (67, 14.5)-(66, 17.5)-(68, 17.5).
        StC(22).y1 = 100
        StC(22).x2 = 75
        StC(22).y2 = 100
        'seg 23
        StC(23).x1 = 63.5
        StC(23).y1 = 14.5
        StC(23).x2 = 75
        StC(23).y2 = 14.5
        'seg 24
        StC(24).x1 = 67
        StC(24).y1 = 14.5
        StC(24).x2 = 67
        StC(24).y2 = 100
        'seg 25
        StC(25).x1 = 67
        StC(25).y1 = 100
        StC(25).x2 = 68
        StC(25).y2 = 97
        'seg 26
        StC(26).x1 = 68
        StC(26).y1 = 97
        StC(26).x2 = 66
        StC(26).y2 = 97
        'seg 27
        StC(27).x1 = 66
        StC(27).y1 = 97
        StC(27).x2 = 67
        StC(27).y2 = 100
        'seg 28
        StC(28).x1 = 67
        StC(28).y1 = 14.5
        StC(28).x2 = 66
        StC(28).y2 = 17.5
        'seg 29
        StC(29).x1 = 66
        StC(29).y1 = 17.5
        StC(29).x2 = 68
        StC(29).y2 = 17.5
        'seg 30
        StC(30).x1 = 68
        StC(30).y1 = 17.5
        StC(30).x2 = 67
        StC(30).y2 = 14.5
        'seg 31
        StC(31).x1 = 40
        ' Elements 31 to 38 are two arrows on y = 6, one from x = 40 with its triangle tip at x =
        ' 46 and one from x = 60 with its tip at x = 54, both pointing into the gap between the
        ' uprights of elements 1 and 2.
        StC(31).y1 = 6
        StC(31).x2 = 46
        StC(31).y2 = 6
        'seg 32
        StC(32).x1 = 46
        StC(32).y1 = 6
        StC(32).x2 = 44
        StC(32).y2 = 7
        'seg 33
        StC(33).x1 = 44
        StC(33).y1 = 7
        StC(33).x2 = 44
        StC(33).y2 = 5
        'seg 34
        StC(34).x1 = 44
        StC(34).y1 = 5
        StC(34).x2 = 46
        StC(34).y2 = 6
        'seg 35
        StC(35).x1 = 54
        StC(35).y1 = 6
        StC(35).x2 = 60
        StC(35).y2 = 6
        'seg 36
        StC(36).x1 = 54
        StC(36).y1 = 6
        StC(36).x2 = 56
        StC(36).y2 = 7
        'seg 37
        StC(37).x1 = 56
        StC(37).y1 = 7
        StC(37).x2 = 56
        StC(37).y2 = 5
        'seg 38
        StC(38).x1 = 56
        StC(38).y1 = 5
        StC(38).x2 = 54
        StC(38).y2 = 6
        'seg 39
        StC(39).x1 = 28
        ' Elements 39 to 43 are a leader from (28, 20) to (38.5, 20), then to (38.5, 14.2) on the
        ' base line of element 0, ending in a triangle whose tip is that same point.
        StC(39).y1 = 20
        StC(39).x2 = 38.5
        StC(39).y2 = 20
        'seg 40
        StC(40).x1 = 38.5
        StC(40).y1 = 20
        StC(40).x2 = 38.5
        StC(40).y2 = 14.2
        'seg 41
        StC(41).x1 = 38.5
        StC(41).y1 = 14.2
        StC(41).x2 = 38
        StC(41).y2 = 18
        'seg 42
        StC(42).x1 = 38
        StC(42).y1 = 18
        StC(42).x2 = 39
        StC(42).y2 = 18
        'seg 43
        StC(43).x1 = 39
        StC(43).y1 = 18
        StC(43).x2 = 38.5
        StC(43).y2 = 14.2


    End Sub
    ''' <summary>
    ''' Sets the shared bounds minX, maxX, minY and maxY from the data of whichever tested picture
    ''' box is visible, and Ybi from picAAA. The blocks run in order and each one that applies
    ''' overwrites all four bounds, so if several boxes are visible the last tested one wins; if
    ''' none of them is visible the bounds keep their previous values.
    ''' </summary>
    Private Sub ParamètresDuGraphique()
        Dim j, k As Integer

        ''-------------affichage et DssTab sans orientation
        If picFocus.Visible Then

            ' recherche ymin

            For j = 0 To upLgHP
                ' The seed is the first LgHP point with both X and Y non-zero; if none qualifies,
                ' minY keeps whatever value the shared field already held.
                If LgHP(j).X <> 0 And LgHP(j).Y <> 0 Then
                    minY = LgHP(j).Y
                    Exit For
                End If
            Next

            For j = 0 To upLgHP
                ' In the scans below, only points with Y = 0 are left out, for LgHP and lgEA
                ' alike, so a point with X = 0 and a non-zero Y still counts.
                If LgHP(j).Y <> 0 Then
                    If LgHP(j).Y < minY Then
                        minY = LgHP(j).Y
                    End If
                End If
            Next

            ' lgEA is scanned after LgHP and can widen the bounds, but it never provides the seed.
            For j = 0 To upLgEA

                If lgEA(j).Y <> 0 Then
                    If lgEA(j).Y < minY Then
                        minY = lgEA(j).Y
                    End If
                End If
            Next

            ' recherche ymax

            maxY = minY

            ' maxY starts from minY, which is already a data value, so the scans can only raise
            ' it. Example: LgHP = (0, 0), (3, 5), (-2, 8) and lgEA = (4, 0), (1, -1) give minY 5
            ' from the seed, then -1 from lgEA, and maxY 8; minX seeds at 3 and drops to -2, and
            ' maxX rises to 3. The point (4, 0) is skipped because its Y is 0.
            For j = 0 To upLgHP
                If LgHP(j).Y <> 0 Then
                    If LgHP(j).Y > maxY Then
                        maxY = LgHP(j).Y
                    End If
                End If
            Next

            For j = 0 To upLgEA

                If lgEA(j).Y <> 0 Then
                    If lgEA(j).Y > maxY Then
                        maxY = lgEA(j).Y
                    End If
                End If
            Next

            ' recherche xmin

            For j = 0 To upLgHP
                ' The X seed uses the same rule as the Y seed, so minX and minY both start from
                ' the same point.
                If LgHP(j).X <> 0 And LgHP(j).Y <> 0 Then
                    minX = LgHP(j).X
                    Exit For
                End If
            Next

            For j = 0 To upLgHP
                If LgHP(j).Y <> 0 Then
                    If LgHP(j).X < minX Then
                        minX = LgHP(j).X
                    End If
                End If
            Next

            For j = 0 To upLgEA

                If lgEA(j).Y <> 0 Then
                    If lgEA(j).X < minX Then
                        minX = lgEA(j).X
                    End If
                End If
            Next

            ' recherche xmax

            maxX = minX

            For j = 0 To upLgHP
                If LgHP(j).Y <> 0 Then
                    If LgHP(j).X > maxX Then
                        maxX = LgHP(j).X
                    End If
                End If
            Next

            For j = 0 To upLgEA

                If lgEA(j).Y <> 0 Then
                    If lgEA(j).X > maxX Then
                        maxX = lgEA(j).X
                    End If
                End If
            Next

        End If

        If picTable.Visible Then '-----------------------------------------------------------vue en plan

            ' recherche xmini

            minX = 0

            ' Here the bounds come only from x1 and y1 of DssTabH(1) onward; x2, y2 and element 0
            ' are never read. Starting minX at 0 means it never exceeds 0, while maxX starts from
            ' minX and so follows the data: x1 values 2 and 5 give 0 and 5, -3 and 4 give -3 and
            ' 4, and -3 and -1 give -3 and -1. If upDssTabH is below 1 the loops do not run and
            ' all four bounds end at 0.
            For k = 1 To upDssTabH
                If DssTabH(k).x1 < minX Then
                    minX = DssTabH(k).x1                    'recherche minX
                End If
            Next

            maxX = minX

            For k = 1 To upDssTabH
                If DssTabH(k).x1 > maxX Then
                    maxX = DssTabH(k).x1                    'recherche maxX
                End If
            Next

            minY = 0

            For k = 1 To upDssTabH
                If DssTabH(k).y1 < minY Then
                    minY = DssTabH(k).y1                'recherche minY
                End If
            Next

            maxY = minY

            For k = 1 To upDssTabH
                If DssTabH(k).y1 > maxY Then
                    maxY = DssTabH(k).y1                    'recherche maxY
                End If
            Next

        End If

        ' This block and the five after it repeat the plan-view computation exactly, so for these
        ' views the bounds do not depend on which of them is shown.
        If picHTU_HML.Visible Then 'vue en coupe
            minX = 0

            For k = 1 To upDssTabH
                If DssTabH(k).x1 < minX Then
                    minX = DssTabH(k).x1                    'recherche minX
                End If
            Next

            maxX = minX

            For k = 1 To upDssTabH
                If DssTabH(k).x1 > maxX Then
                    maxX = DssTabH(k).x1                    'recherche maxX
                End If
            Next

            minY = 0
            For k = 1 To upDssTabH
                If DssTabH(k).y1 < minY Then
                    minY = DssTabH(k).y1                     'recherche minY
                End If
            Next
            maxY = minY
            For k = 1 To upDssTabH

                If DssTabH(k).y1 > maxY Then
                    maxY = DssTabH(k).y1                      'recherche maxY
                End If
            Next
        End If

        If picTemporaires.Visible Then


            minX = 0

            For k = 1 To upDssTabH
                If DssTabH(k).x1 < minX Then
                    minX = DssTabH(k).x1                    'recherche minX
                End If
            Next

            maxX = minX

            For k = 1 To upDssTabH
                If DssTabH(k).x1 > maxX Then
                    maxX = DssTabH(k).x1                    'recherche maxX
                End If
            Next

            minY = 0

            For k = 1 To upDssTabH
                If DssTabH(k).y1 < minY Then
                    minY = DssTabH(k).y1                'recherche minY
                End If
            Next

            maxY = minY

            For k = 1 To upDssTabH
                If DssTabH(k).y1 > maxY Then
                    maxY = DssTabH(k).y1                    'recherche maxY
                End If
            Next


        End If

        If picBabyloniques.Visible Then

            ' recherche xmini

            minX = 0

            For k = 1 To upDssTabH
                If DssTabH(k).x1 < minX Then
                    minX = DssTabH(k).x1                    'recherche minX
                End If
            Next

            maxX = minX

            For k = 1 To upDssTabH
                If DssTabH(k).x1 > maxX Then
                    maxX = DssTabH(k).x1                    'recherche maxX
                End If
            Next

            minY = 0

            For k = 1 To upDssTabH
                If DssTabH(k).y1 < minY Then
                    minY = DssTabH(k).y1                    'recherche minY
                End If
            Next

            maxY = minY

            For k = 1 To upDssTabH
                If DssTabH(k).y1 > maxY Then
                    maxY = DssTabH(k).y1                    'recherche maxY
                End If
            Next

        End If

        If picItaliques.Visible Then

            ' recherche xmini

            minX = 0

            For k = 1 To upDssTabH
                If DssTabH(k).x1 < minX Then
                    minX = DssTabH(k).x1                    'recherche minX
                End If
            Next

            maxX = minX

            For k = 1 To upDssTabH
                If DssTabH(k).x1 > maxX Then
                    maxX = DssTabH(k).x1                    'recherche maxX
                End If
            Next

            minY = 0

            For k = 1 To upDssTabH
                If DssTabH(k).y1 < minY Then
                    minY = DssTabH(k).y1                    'recherche minY
                End If
            Next

            maxY = minY

            For k = 1 To upDssTabH
                If DssTabH(k).y1 > maxY Then
                    maxY = DssTabH(k).y1                    'recherche maxY
                End If
            Next

        End If

        If picHS.Visible Then '- - - - - - - - - - - - - - - - - - - - - calcul graphique habitude en italie

            minX = 0

            For k = 1 To upDssTabH
                If DssTabH(k).x1 < minX Then
                    minX = DssTabH(k).x1                    'recherche minX
                End If
            Next

            maxX = minX

            For k = 1 To upDssTabH
                If DssTabH(k).x1 > maxX Then
                    maxX = DssTabH(k).x1                    'recherche maxX
                End If
            Next

            minY = 0

            For k = 1 To upDssTabH
                If DssTabH(k).y1 < minY Then
                    minY = DssTabH(k).y1                    'recherche minY
                End If
            Next

            maxY = minY

            For k = 1 To upDssTabH
                If DssTabH(k).y1 > maxY Then
                    maxY = DssTabH(k).y1                    'recherche maxY
                End If
            Next

        End If

        ' As the last block, this one sets the bounds whenever picCH is visible, whatever other
        ' box is visible too.
        If picCH.Visible Then

            minX = 0

            For k = 1 To upDssTabH
                If DssTabH(k).x1 < minX Then
                    minX = DssTabH(k).x1                    'recherche minX
                End If
            Next

            maxX = minX

            For k = 1 To upDssTabH
                If DssTabH(k).x1 > maxX Then
                    maxX = DssTabH(k).x1                    'recherche maxX
                End If
            Next

            minY = 0

            For k = 1 To upDssTabH
                If DssTabH(k).y1 < minY Then
                    minY = DssTabH(k).y1                    'recherche minY
                End If
            Next

            maxY = minY

            For k = 1 To upDssTabH
                If DssTabH(k).y1 > maxY Then
                    maxY = DssTabH(k).y1                    'recherche maxY
                End If
            Next

        End If

        ' Ybi is updated on every call, whether or not any block above ran, and takes the y of
        ' picAAA's lower edge in its container even when that box is hidden.
        Ybi = picAAA.Bottom

    End Sub

End Class
