' Steps the form through a series of picture pages, one per key press, and picks the plotting
' bounds for whichever page is showing. The flagDisplay_1 to flagDisplay_7 fields choose which
' pages take part in a round. The matching _fait fields record which pages have already been
' shown, so they carry over between key presses. Each page that is shown first hides and disables
' its sibling picture boxes, runs its parameter routine, then becomes visible and is refreshed.
' ParamètresDuGraphique reads the Visible states left behind to set minX, maxX, minY, maxY and
' Ybi.
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each key press shows at most one page: the first selected page whose _fait flag is still
    ''' False. Example with flags 1, 3 and 6 set: the first press shows picBaseInaccessible. The
    ''' second shows picTemporaires and exits because page 6 is still pending. The third shows
    ''' picSidéralesInac, falls through and clears every _fait flag, so the fourth press starts over
    ''' at page 1.
    ''' </summary>
    Private Sub frmDessinerInaccessible_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' p is always True here, so it never blocks a branch.
        Dim p As Boolean = True

        'Page Inac
        If p And flagDisplay_1 And flagDisplay_1_fait = False Then
            g.Dispose()
            ' Every other page box is hidden and disabled so that only one stays visible, which
            ' ParamètresDuGraphique relies on because its later checks overwrite earlier ones.
            picAAAinac.Visible = False : picAAAinac.Enabled = False
            picStyle.Visible = False : picStyle.Enabled = False
            picHTU_HML.Visible = False : picHTU_HML.Enabled = False
            picTemporaires.Visible = False : picTemporaires.Enabled = False
            picBabyloniques.Visible = False : picBabyloniques.Enabled = False
            picItaliques.Visible = False : picItaliques.Enabled = False
            picCooHori.Visible = False : picCooHori.Enabled = False
            picSidéralesInac.Visible = False : picSidéralesInac.Enabled = False
            CadranParamètres()
            picBaseInaccessible.Visible = True : picBaseInaccessible.Enabled = True
            picBaseInaccessible.Refresh()
            flagDisplay_1_fait = True
            ' With no other page selected the flag is cleared at once, so every key press redraws
            ' page 1 instead of moving on.
            If Not (flagDisplay_2 Or flagDisplay_3 Or flagDisplay_4 Or flagDisplay_5 Or flagDisplay_6 Or flagDisplay_7) Then flagDisplay_1_fait = False

        Else
            ' If page 1 was never shown, for instance because flagDisplay_1 is False, nothing is
            ' displayed and control drops to the reset below.
            If flagDisplay_1_fait = True Then

                'Page Inac HTU HML
                If p And flagDisplay_2 And Not flagDisplay_2_fait Then
                    g.Dispose()
                    picAAAinac.Visible = False : picAAAinac.Enabled = False
                    picBaseInaccessible.Visible = False : picBaseInaccessible.Enabled = False
                    picStyle.Visible = False : picStyle.Enabled = False
                    picTemporaires.Visible = False : picTemporaires.Enabled = False
                    picBabyloniques.Visible = False : picBabyloniques.Enabled = False
                    picItaliques.Visible = False : picItaliques.Enabled = False
                    picCooHori.Visible = False : picCooHori.Enabled = False
                    picSidéralesInac.Visible = False : picSidéralesInac.Enabled = False
                    CadranParamètres()
                    picHTU_HML.Visible = True : picHTU_HML.Enabled = True
                    picHTU_HML.Refresh()
                    flagDisplay_2_fait = True
                    If flagDisplay_3 Or flagDisplay_4 Or flagDisplay_5 Or flagDisplay_6 Or flagDisplay_7 Then Exit Sub
                End If

                'Page Inac Temporaires
                If p And flagDisplay_3 And Not flagDisplay_3_fait Then
                    g.Dispose()
                    picAAAinac.Visible = False : picAAAinac.Enabled = False
                    picBaseInaccessible.Visible = False : picBaseInaccessible.Enabled = False
                    picStyle.Visible = False : picStyle.Enabled = False
                    picHTU_HML.Visible = False : picHTU_HML.Enabled = False
                    picBabyloniques.Visible = False : picBabyloniques.Enabled = False
                    picItaliques.Visible = False : picItaliques.Enabled = False
                    picCooHori.Visible = False : picCooHori.Enabled = False
                    picSidéralesInac.Visible = False : picSidéralesInac.Enabled = False
                    CadranParamètres()
                    picTemporaires.Visible = True : picTemporaires.Enabled = True
                    picTemporaires.Refresh()
                    flagDisplay_3_fait = True
                    If flagDisplay_4 Or flagDisplay_5 Or flagDisplay_6 Or flagDisplay_7 Then Exit Sub
                End If

                'Page Inac Babyloniques
                If p And flagDisplay_4 And Not flagDisplay_4_fait Then
                    g.Dispose()
                    picAAAinac.Visible = False : picAAAinac.Enabled = False
                    picBaseInaccessible.Visible = False : picBaseInaccessible.Enabled = False
                    picStyle.Visible = False : picStyle.Enabled = False
                    picHTU_HML.Visible = False : picHTU_HML.Enabled = False
                    picTemporaires.Visible = False : picTemporaires.Enabled = False
                    picItaliques.Visible = False : picItaliques.Enabled = False
                    picCooHori.Visible = False : picCooHori.Enabled = False
                    picSidéralesInac.Visible = False : picSidéralesInac.Enabled = False
                    CadranParamètres()
                    picBabyloniques.Visible = True : picBabyloniques.Enabled = True
                    picBabyloniques.Refresh()
                    flagDisplay_4_fait = True
                    If flagDisplay_5 Or flagDisplay_6 Or flagDisplay_7 Then Exit Sub
                End If

                'Page Inac Italiques
                If p And flagDisplay_5 And Not flagDisplay_5_fait Then
                    g.Dispose()
                    picAAAinac.Visible = False : picAAAinac.Enabled = False
                    picBaseInaccessible.Visible = False : picBaseInaccessible.Enabled = False
                    picStyle.Visible = False : picStyle.Enabled = False
                    picHTU_HML.Visible = False : picHTU_HML.Enabled = False
                    picTemporaires.Visible = False : picTemporaires.Enabled = False
                    picBabyloniques.Visible = False : picBabyloniques.Enabled = False
                    picCooHori.Visible = False : picCooHori.Enabled = False
                    picSidéralesInac.Visible = False : picSidéralesInac.Enabled = False
                    CadranParamètres()
                    picItaliques.Visible = True : picItaliques.Enabled = True
                    picItaliques.Refresh()
                    flagDisplay_5_fait = True
                    If flagDisplay_6 Or flagDisplay_7 Then Exit Sub
                End If

                'Page Inac SidéralesInac
                If p And flagDisplay_6 And Not flagDisplay_6_fait Then
                    g.Dispose()
                    picAAAinac.Visible = False : picAAAinac.Enabled = False
                    picBaseInaccessible.Visible = False : picBaseInaccessible.Enabled = False
                    picStyle.Visible = False : picStyle.Enabled = False
                    picHTU_HML.Visible = False : picHTU_HML.Enabled = False
                    picTemporaires.Visible = False : picTemporaires.Enabled = False
                    picBabyloniques.Visible = False : picBabyloniques.Enabled = False
                    picItaliques.Visible = False : picItaliques.Enabled = False
                    picCooHori.Visible = False : picCooHori.Enabled = False

                    ' Unlike pages 1 to 5, this page runs SidéralesInacParamètres instead of
                    ' CadranParamètres, in line with the CHSD bounds that ParamètresDuGraphique
                    ' uses for it.
                    SidéralesInacParamètres()

                    picSidéralesInac.Visible = True : picSidéralesInac.Enabled = True
                    picSidéralesInac.Refresh()
                    flagDisplay_6_fait = True
                    ' When page 7 is not selected, control falls through to the reset below, which
                    ' ends the round.
                    If flagDisplay_7 Then Exit Sub
                End If


                'COOHORI
                If p And flagDisplay_7 And Not flagDisplay_7_fait Then
                    g.Dispose()
                    picAAAinac.Visible = False : picAAAinac.Enabled = False
                    picBaseInaccessible.Visible = False : picBaseInaccessible.Enabled = False
                    picStyle.Visible = False : picStyle.Enabled = False
                    picHTU_HML.Visible = False : picHTU_HML.Enabled = False
                    picTemporaires.Visible = False : picTemporaires.Enabled = False
                    picBabyloniques.Visible = False : picBabyloniques.Enabled = False
                    picItaliques.Visible = False : picItaliques.Enabled = False
                    picSidéralesInac.Visible = False : picSidéralesInac.Enabled = False

                    ' CooHoriParamètres replaces CadranParamètres here; this page shares the CHSD
                    ' bounds with page 6.
                    CooHoriParamètres()

                    picCooHori.Visible = True : picCooHori.Enabled = True
                    picCooHori.Refresh()
                    flagDisplay_7_fait = True

                End If

            End If

            ' Reached after the last selected page has been shown, or when nothing could be shown.
            ' Clearing every _fait flag makes the next key press start again from page 1.
            flagDisplay_1_fait = False
            flagDisplay_2_fait = False
            flagDisplay_3_fait = False
            flagDisplay_4_fait = False
            flagDisplay_5_fait = False
            flagDisplay_6_fait = False
            flagDisplay_7_fait = False

        End If

    End Sub

    ''' <summary>
    ''' Sets the plotting window from whichever page box is visible. The checks run in a fixed order
    ''' and each one overwrites the previous, so if several boxes were visible the last match wins,
    ''' with picStyle checked last. If no box is visible, the previous bounds stay unchanged.
    ''' </summary>
    Private Sub ParamètresDuGraphique()
        If picBaseInaccessible.Visible Then
            ' Pages drawn from DssTB take X from the x1 of entries 0 and 3 and Y from the y1 of
            ' entries 0 and 1.
            minX = DssTB(0).x1
            maxX = DssTB(3).x1
            minY = DssTB(0).y1
            maxY = DssTB(1).y1
        End If

        If picMéridienne.Visible Then
            minX = XMMin
            maxX = XMMax
            minY = YMMin
            maxY = YMMax
        End If

        If picFocusLégales.Visible Then
            minX = XHLMin
            maxX = XHLMax
            minY = YHLMin
            maxY = YHLMax
        End If

        If picHTU_HML.Visible Then
            minX = DssTB(0).x1
            maxX = DssTB(3).x1
            minY = DssTB(0).y1
            maxY = DssTB(1).y1
        End If

        If picTemporaires.Visible Then
            minX = DssTB(0).x1
            maxX = DssTB(3).x1
            minY = DssTB(0).y1
            maxY = DssTB(1).y1
        End If

        If picBabyloniques.Visible Then
            minX = DssTB(0).x1
            maxX = DssTB(3).x1
            minY = DssTB(0).y1
            maxY = DssTB(1).y1
        End If

        If picItaliques.Visible Then
            minX = DssTB(0).x1
            maxX = DssTB(3).x1
            minY = DssTB(0).y1
            maxY = DssTB(1).y1
        End If

        If picSidéralesInac.Visible Then
            ' picSidéralesInac and picCooHori read the CHSDx1 and CHSDy1 fields of the same DssTB
            ' entries instead.
            minX = DssTB(0).CHSDx1
            maxX = DssTB(3).CHSDx1
            minY = DssTB(0).CHSDy1
            maxY = DssTB(1).CHSDy1
        End If

        If picCooHori.Visible Then
            minX = DssTB(0).CHSDx1
            maxX = DssTB(3).CHSDx1
            minY = DssTB(0).CHSDy1
            maxY = DssTB(1).CHSDy1
        End If

        If picStyle.Visible Then
            ' In a single-line If, every statement after Then, colons included, is conditional, so
            ' all four bounds change only when flagStyleConique is set. X then spans 0 to 100, and
            ' Y spans -2 to 102, a margin of 2 on each side.
            If flagStyleConique Then minX = 0 : maxX = 100 : minY = -2 : maxY = 102
            If flagStyleTronqué Then
                ' flagStyleTronqué and flagStyleGrandeLargeur give the same window: X runs from
                ' StStSt(0).x1 to StStSt(0).x2, and Y runs from just below zero to StStSt(3).y1
                ' plus 0.003. For example, y1 = 0.05 gives maxY = 0.053. If several style flags
                ' are set, the later check wins.
                minX = StStSt(0).x1 : maxX = StStSt(0).x2 : minY = -0.002 : maxY = StStSt(3).y1 + 0.003
            End If
            If flagStyleGrandeLargeur Then
                minX = StStSt(0).x1 : maxX = StStSt(0).x2 : minY = -0.002 : maxY = StStSt(3).y1 + 0.003
            End If
        End If

        ' Ybi is set on every call, whichever page is visible.
        Ybi = picAAAinac.Bottom

    End Sub

End Class
