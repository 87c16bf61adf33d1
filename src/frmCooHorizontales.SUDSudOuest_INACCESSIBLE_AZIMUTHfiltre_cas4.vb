' Hides the points of a sun-dial azimuth grid and of an altitude grid that fall outside the
' drawable zone. Then it turns the points that are left into marker and label positions. The
' filter procedure edits the shared form array TBAzi in place. It hides a point by setting CooY to
' 0 and its text to the dash marker "     --     ". The drawing procedure then reads exactly those
' two signals to push markers off the table and to drop titles. The altitude procedure builds TBHt
' from the azimuth range and calls its own filter before using the dash marker to place the "+ n°"
' labels. It then sets drawing flags and calls GrilleHauteur and the altitude drawing routine, in
' that order.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmCooHorizontales
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Clips TBAzi against two polylines: TGtab for June and TAtab for December. Which tests run
  ''' depends on how the June limit point (xJuin, yJuin) and the December limit point (xDécembre,
  ''' yDécembre) compare with JuinX and DécembreX.
  ''' </summary>
  Private Sub SUDSudOuest_INACCESSIBLE_AZIMUTHfiltre_cas4()
    Dim a, b, c As Integer
    Dim TGx, TGy, TGxx, TGyy, TJx, TJy As Single
    Dim pente, Penteb As Double
    Dim TAx, TAy, TAxx, TAyy As Single
    Dim TGaxe, TAxe As Single
    ' A vertex pair of (0,0) marks the end of the filled part of TGtab, so every scan of TGtab
    ' stops there. This loop keeps the Y of the first vertex where X starts increasing.
    For a = 0 To upTGtab - 2
      TGaxe = 0
      TGx = TGtab(a).X
      TGy = TGtab(a).Y
      TGxx = TGtab(a + 1).X
      TGyy = TGtab(a + 1).Y
      If TGxx = 0 And TGyy = 0 Then Exit For
      If TGx < TGxx Then
        TGaxe = TGtab(a).Y
        Exit For
      End If
    Next a
    If xJuin >= JuinX Then
      'si la limite de Juin est + grande que la limite de Décembre : filtrage par la commune
      For a = 0 To upTGtab - 1
        TGx = TGtab(a).X
        TGy = TGtab(a).Y
        TGxx = TGtab(a + 1).X
        TGyy = TGtab(a + 1).Y
        If TGxx = 0 And TGyy = 0 Then Exit For
        ' b walks the azimuth columns and c the rows. X is always read from row 4 of the column
        ' and Y from row c, so every row of a column is tested at the same X.
        For b = 1 To NColAzi
          For c = 0 To upTBAzi
            TJx = TBAzi(b, 4).CooX
            TJy = TBAzi(b, c).CooY
            'Pour les ombres supérieures à limiteJuin on a
            If TJx > xJuin And upTGtab > 1 Then
              If TJy > yJuin Then
                TBAzi(b, c).CooY = 0
                TBAzi(b, c).AziY = "     --     "
              End If
              pente = Math.Atan((TGtab(1).Y - yJuin) / (xJuin - TGtab(1).X))
              Penteb = Math.Atan((TJy - yJuin) / (xJuin - TJx))
              If Penteb < pente Then
                TBAzi(b, c).CooY = 0
                TBAzi(b, c).AziY = "     --     "
              End If
            End If
            'Pour les ombres comprises entre Decembre et Juin on travaille en deux temps :
            If TJx >= JuinX And TJx <= xJuin Then
              ' Only segments running right to left are tested, and only for points whose X lies
              ' inside the segment's X span. At or above the segment's far end Y, the point is
              ' hidden outright.
              If TGx >= TGxx Then
                If TJx <= TGx And TJx >= TGxx Then
                  If TJy >= TGyy Then
                    TBAzi(b, c).CooY = 0
                    TBAzi(b, c).AziY = "     --     "
                  End If
                  If TJy >= TGy And TJy <= TGyy Then
                    ' Example: segment (10,0)→(0,10) gives pente = atan(10/10) = 45°. The point
                    ' (5,6) gives atan(6/5) ≈ 50.2°, so it is hidden; (5,4) gives ≈ 38.7°, so it
                    ' is kept. The net effect is that points above the segment are hidden. A
                    ' vertical segment gives an infinite ratio, and Atan returns π/2 instead of
                    ' failing.
                    pente = Math.Atan((TGyy - TGy) / (TGx - TGxx))
                    Penteb = Math.Atan((TJy - TGy) / (TGx - TJx))
                    If Penteb > pente Then
                      TBAzi(b, c).CooY = 0
                      TBAzi(b, c).AziY = "     --     "
                    End If
                  End If
                End If
              End If
            End If
          Next c
        Next b
      Next a
    End If
    'si la limite de Décembre est + grande que la limite de Juin : filtrage par l'axe noroit (Axe)
    For a = 0 To upTAtab - 2
      TAxe = 0
      TAx = TAtab(a).X
      TAy = TAtab(a).Y
      TAxx = TAtab(a + 1).X
      TAyy = TAtab(a + 1).Y
      If TAxx = 0 And TAyy = 0 Then Exit For
      If TAxx > xDécembre Then
        If TAx > TAxx Then
          TAxe = TAtab(a).Y
          Exit For
        End If
      End If
    Next a
    If DécembreX <= xDécembre Then
      'si la limite de Décembre est + grande que la limite de Juin : filtrage par la commune
      For a = 0 To upTAtab - 1
        TAx = TAtab(a).X
        TAy = TAtab(a).Y
        TAxx = TAtab(a + 1).X
        TAyy = TAtab(a + 1).Y
        If TAxx = 0 And TAyy = 0 Then Exit For
        For b = 1 To NColAzi
          For c = 0 To upTBAzi
            TJx = TBAzi(b, 4).CooX
            TJy = TBAzi(b, c).CooY
            'Pour les ombres inférieures à limiteDécembre pour le cas de l'axe noroit on a
            If TAxe = 0 Then
              If TJx < DécembreX Then
                TBAzi(b, c).CooY = 0
                TBAzi(b, c).AziY = "     --     "
              End If
              If TJx > xDécembre And TJy < yDécembre Then
                pente = Math.Atan((TAtab(1).Y - yDécembre) / (xDécembre - TAtab(1).X))
                Penteb = Math.Atan((TJy - yDécembre) / (xDécembre - TJx))
                If Penteb > pente Then
                  TBAzi(b, c).CooY = 0
                  TBAzi(b, c).AziY = "     --     "
                End If
              End If
              If TAx >= TAxx And TJx <= xDécembre Then
                If TJx <= TAx And TJx >= TAxx Then
                  If TJy <= TAy Then
                    TBAzi(b, c).CooY = 0
                    TBAzi(b, c).AziY = "     --     "
                  End If
                  If TJy >= TAy And TJy <= TAyy Then
                    pente = Math.Atan((TAyy - TAy) / (TAx - TAxx))
                    Penteb = Math.Atan((TJy - TAy) / (TAx - TJx))
                    If Penteb < pente Then
                      TBAzi(b, c).CooY = 0
                      TBAzi(b, c).AziY = "     --     "
                    End If
                  End If
                End If
              End If
            End If
            ' With a turning point, rows at or above TAxe are tested against the returning part of
            ' the polyline. Rows below TAxe are tested against the limit point and the rising
            ' segments.
            If TAxe <> 0 Then
              If TJy >= TAxe Then
                If TJx < DécembreX Then
                  TBAzi(b, c).CooY = 0
                  TBAzi(b, c).AziY = "     --     "
                End If
                If TJx <= TAx And TJx >= TAxx Then
                  If TJy <= TAy Then
                    TBAzi(b, c).CooY = 0
                    TBAzi(b, c).AziY = "     --     "
                  End If
                  If TJy >= TAy And TJy <= TAyy Then
                    ' Both numerator and denominator have their signs flipped relative to the form
                    ' used at 122–123, so the ratios, and therefore the test, are the same.
                    pente = Math.Atan((TAy - TAyy) / (TAxx - TAx))
                    Penteb = Math.Atan((TAy - TJy) / (TJx - TAx))
                    If Penteb < pente Then
                      TBAzi(b, c).CooY = 0
                      TBAzi(b, c).AziY = "     --     "
                    End If
                  End If
                End If
              End If
              If TJy < TAxe Then
                If TJx < xDécembre And TJy < yDécembre Then
                  pente = Math.Atan((TAtab(1).Y - yDécembre) / (xDécembre - TAtab(1).X))
                  Penteb = Math.Atan((TJy - yDécembre) / (xDécembre - TJx))
                  If Penteb > pente Then
                    TBAzi(b, c).CooY = 0
                    TBAzi(b, c).AziY = "     --     "
                  End If
                End If
                If TJx >= TAx And TJx <= TAxx Then
                  If TJy >= TAy Then
                    pente = Math.Atan((TAyy - TAy) / (TAxx - TAx))
                    Penteb = Math.Atan((TJy - TAy) / (TJx - TAx))
                    If Penteb > pente Then
                      TBAzi(b, c).CooY = 0
                      TBAzi(b, c).AziY = "     --     "
                    End If
                  End If
                End If
                If TJx < TAxx And TJy >= TAy Then
                  TBAzi(b, c).CooY = 0
                  TBAzi(b, c).AziY = "     --     "
                End If
              End If
            End If
          Next c
        Next b
      Next a
    End If
    'si la limite de Juin est + grande que la limite de Décembre : filtrage par la commune
    If DécembreX > xDécembre Then
      For a = 0 To upTAtab - 1
        TAx = TAtab(a).X
        TAy = TAtab(a).Y
        TAxx = TAtab(a + 1).X
        TAyy = TAtab(a + 1).Y
        If TAxx = 0 And TAyy = 0 Then Exit For
        For b = 1 To NColAzi
          For c = 0 To upTBAzi
            TJx = TBAzi(b, 4).CooX
            TJy = TBAzi(b, c).CooY
            'Pour les ombres supérieures à limiteDecembre on a
            If TAxe <> 0 Then
              If TJy >= TAxe Then
                If TJx < DécembreX Then
                  TBAzi(b, c).CooY = 0
                  TBAzi(b, c).AziY = "     --     "
                End If
                If TJx <= TAx And TJx >= TAxx Then
                  If TJy <= TAy Then
                    TBAzi(b, c).CooY = 0
                    TBAzi(b, c).AziY = "     --     "
                  End If
                  If TJy >= TAy And TJy <= TAyy Then
                    pente = Math.Atan((TAy - TAyy) / (TAxx - TAx))
                    Penteb = Math.Atan((TAy - TJy) / (TJx - TAx))
                    If Penteb < pente Then
                      TBAzi(b, c).CooY = 0
                      TBAzi(b, c).AziY = "     --     "
                    End If
                  End If
                End If
              End If
              If TJy < TAxe Then
                If TJx < xDécembre Then
                  pente = Math.Atan((TAtab(1).Y - yDécembre) / (xDécembre - TAtab(1).X))
                  Penteb = Math.Atan((TJy - yDécembre) / (xDécembre - TJx))
                  If Penteb > pente Then
                    TBAzi(b, c).CooY = 0
                    TBAzi(b, c).AziY = "     --     "
                  End If
                End If
                If TJx >= TAx And TJx <= TAxx Then
                  If TJy >= TAy And TJy <= TAyy Then
                    pente = Math.Atan((TAyy - TAy) / (TAxx - TAx))
                    Penteb = Math.Atan((TJy - TAy) / (TJx - TAx))
                    If Penteb > pente Then
                      TBAzi(b, c).CooY = 0
                      TBAzi(b, c).AziY = "     --     "
                    End If
                  End If
                End If
                If TJx < TAxx And TJy >= TAyy Then
                  TBAzi(b, c).CooY = 0
                  TBAzi(b, c).AziY = "     --     "
                End If
              End If
            End If
            If TAxe = 0 Then
              ' Here, unlike at 107, a point that is both left of and below the December limit is
              ' hidden with no slope test.
              If TJy < yDécembre And TJx < xDécembre Then
                TBAzi(b, c).CooY = 0
                TBAzi(b, c).AziY = "     --     "
              End If
              If TJx >= TAx And TJx <= TAxx Then
                If TJy >= TAy And TJy <= TAyy Then
                  pente = Math.Atan((TAyy - TAy) / (TAxx - TAx))
                  Penteb = Math.Atan((TJy - TAy) / (TJx - TAx))
                  If Penteb > pente Then
                    TBAzi(b, c).CooY = 0
                    TBAzi(b, c).AziY = "     --     "
                  End If
                End If
              End If
              ' A point left of the segment's end X and at or above its end Y is hidden without
              ' any slope comparison.
              If TJx < TAxx And TJy >= TAyy Then
                TBAzi(b, c).CooY = 0
                TBAzi(b, c).AziY = "     --     "
              End If
            End If
          Next c
        Next b
      Next a
    End If

    'efface les coordonnées  : entre Décembre et Juin
    For b = 1 To NColAzi
      For c = 0 To 2
        If TBAzi(b, 0).CooY <> 0 And TBAzi(b, c + 1).AziY = "     --     " Then
          TBAzi(b, c).AziY = "     --     "
          Exit For
        End If
      Next c
      ' Removes one isolated visible row per column. Example: rows 5 and 7 dashed with row 6
      ' visible means row 6 is hidden, and the search stops for that column.
      For c = 0 To upTBAzi - 2
        If TBAzi(b, c).AziY = "     --     " And TBAzi(b, c + 1).CooY <> 0 Then
          If TBAzi(b, c + 2).AziY = "     --     " Then
            TBAzi(b, c + 1).CooY = 0
            TBAzi(b, c + 1).AziY = "     --     "
            Exit For
          End If
        End If
      Next c
    Next b
  End Sub

  ''' <summary>
  ''' Fills DAzi with one marker per column for rows 3 to upDAzi. Row a is stored at slot a−2
  ''' through the counter c, which starts at 1.
  ''' </summary>
  Private Sub SUDSudOuest_INACCESSIBLE_AZIMUTHdessin_cas4()
    Dim a, b, c As Integer
    Dim typo1 As Single
    Dim tailleR2, tailleR4, tailleR5 As Single
    ' Marker sizes are multiples of uTCx: 2 by default, 4 on half-tens and 5 on tens.
    tailleR2 = uTCx * 2
    tailleR4 = uTCx * 4
    tailleR5 = uTCx * 5
    upDAzi = upTBAzi
    ReDim DAzi(NColAzi, upDAzi)

    c = 1
    For a = 3 To upDAzi
      For b = 1 To NColAzi
        DAzi(b, c).R = tailleR2
        ' Position is the point shifted by half the marker size in both X and Y.
        DAzi(b, c).X = TBAzi(b, 4).CooX - tailleR2 / 2
        DAzi(b, c).Y = TBAzi(b, a).CooY + tailleR2 / 2

        'pour les coordonnées égales à zéro
        If TBAzi(b, a).CooY = 0 Or TBAzi(b, a).CooY = 0 Then
          DAzi(b, c).X = -(LargeurTable * 3)
        End If

        ' Size is chosen from column 1's Aa three rows earlier. Example: Aa=25 gives 2.5−2 = 0.5,
        ' so size 4. Aa=30 gives 0, so size 5. Aa=27 keeps size 2.
        If (((TBAzi(1, a - 3).Aa / 10) - (Math.Truncate((TBAzi(1, a - 3).Aa / 10)))) = 0.5) Then
          DAzi(b, c).R = tailleR4
          ' This recomputes X and replaces the off-table X set above. These larger markers are
          ' pushed off the table through Y when their own row is zero.
          DAzi(b, c).X = TBAzi(b, 4).CooX - tailleR4 / 2
          DAzi(b, c).Y = TBAzi(b, a).CooY + tailleR4 / 2
          'pour les coordonnées égales à zéro
          If TBAzi(b, a).CooY = 0 Then
            DAzi(b, c).Y = -(HauteurTable * 3)
          End If
        End If

        If (((TBAzi(1, a - 3).Aa / 10) - (Math.Truncate((TBAzi(1, a - 3).Aa / 10)))) = 0) Then
          DAzi(b, c).R = tailleR5
          DAzi(b, c).X = TBAzi(b, 4).CooX - tailleR5 / 2
          DAzi(b, c).Y = TBAzi(b, a).CooY + tailleR5 / 2
          'pour les coordonnées égales à zéro
          If TBAzi(b, a).CooY = 0 And (a > 3 Or TBAzi(b, 4).CooY = 0) Then
            DAzi(b, c).Y = -(HauteurTable * 3)
          End If
        End If
      Next b
      c += 1
    Next a

    ' The title goes at the first row with a nonzero Y. Example: a 6-character title shifts X left
    ' by 6/2·4 = 12 uTCx and sits 26 uTCy from that row.
    For b = 1 To NColAzi
      For a = 3 To upDAzi
        If TBAzi(b, a).CooY <> 0 Then
          typo1 = Len(TDAzi(b, 1).Titre)
          TDAzi(b, 1).pAzX = TBAzi(b, 4).CooX - (typo1 / 2 * 4 * uTCx)
          TDAzi(b, 1).pAzY = TBAzi(b, a).CooY + (26 * uTCy)
          Exit For
        End If
      Next a
    Next b
    For b = 1 To NColAzi
      Dim sommeCoo As Single = 0
      For a = 3 To upDAzi
        sommeCoo += TBAzi(b, a).CooY
      Next a
      ' A column whose rows 3 and up add up to 0, as when all are hidden, loses its title and its
      ' position.
      If sommeCoo = 0 Then
        TDAzi(b, 1).Titre = Nothing
        TDAzi(b, 1).pAzX = 0
        TDAzi(b, 1).pAzY = 0
      End If
    Next b
  End Sub

  ' TITRE : SUD SUD OUEST 'INACCESSIBLE' -  AFFICHAGE DES HAUTEURS
  Private Sub SUDSudOuest_INACCESSIBLE_HAUTEUR_cas4()
    Dim a, b, c As Integer
    Dim d, e As Integer
    Dim Titre1 As String = "Ht. = "
    Dim DegreeT1 As String = "°"
    Dim Azimut As String

    ' Rows are azimuths in 1° steps. Example: azG=60 and azD=20 give nD=41, so rows 0–40.
    nD = CInt(azG - azD) + 1
    c = 0

    ' Columns are altitudes in 10° steps starting at 0. Example: LHtMax=47 gives Fix(4.7)+1 = 5
    ' columns, for 0° to 40°.
    NColHaut = CInt(Fix(LHtMax / 10)) + 1

    ' Any Y below −LimiteHt is dropped further down, which keeps heights inside HauteurTable less
    ' DistBH.
    LimiteHt = HauteurTable - DistBH

    upTBHt = nD - 1
    ReDim TBHt(NColHaut + 1, upTBHt)

    For a = 1 To NColHaut
      ' The altitude titles are stored in column 1, at rows 1 to NColHaut.
      TBHt(1, a).Hteur = Titre1 & (a - 1) * 10 & DegreeT1
    Next a

    For b = 0 To upTBHt
      Angle = CInt(Math.Abs(azD) + b)

      Azimut = "° Ouest"
      TBHt(1, b).Azi = Angle & Azimut
      ' Only 180 gets the "° sud" text, and 360−180 leaves the number unchanged.
      If Angle = 180 Then
        Azimut = "° sud"
        TBHt(1, b).Azi = 360 - Angle & Azimut
      End If
      TBHt(1, b).Aa = Angle

      Dim X As Double
      ' X is the hour-line foot from Angle, scaled by JP_DDR and offset by angleDécli. Coté is the
      ' matching length along that line, and it scales every altitude Y in the row.
      X = -(Math.Tan((Angle * JP_DDR + angleDécli)) * StyleDroitinac)
      TBHt(1, b).Coté = StyleDroitinac / Math.Cos(Angle * JP_DDR + angleDécli)
      TBHt(1, b).CooX = X
      TBHt(1, b).HtX = Format$(X, "#0.0000")
      ' Azimuths whose X falls beyond DistBD on the right or −DistBG on the left are blanked.
      ' Their cleared Azi makes every altitude of that row dashed further down.
      If TBHt(1, b).CooX > DistBD Or TBHt(1, b).CooX < -DistBG Then
        TBHt(1, b).Azi = Nothing
        TBHt(1, b).Aa = 0
        TBHt(1, b).Coté = 0
        TBHt(1, b).CooX = 0
        TBHt(1, b).HtX = "     --     "
      End If
    Next b

    'Altitude en Y
    For a = 1 To NColHaut
      For b = 0 To upTBHt
        Dim Y As Double
        ' c counts from 0, so column a uses altitude (a−1)·10°. Example: column 3 gives Y =
        ' −Coté·tan 20° ≈ −0.364·Coté.
        Y = TBHt(1, b).Coté * -Math.Tan((c * 10 * JP_DDR))
        TBHt(a, b).CooY = Y
        TBHt(a, b).HtY = Format$(Y, "#0.0000")
        ' In Visual Basic, comparing a String with Nothing is also true for an empty string.
        If TBHt(1, b).Azi = Nothing Then
          TBHt(a, b).HtY = "     --     "
        End If
        If Y < -LimiteHt Then  'permet d'ôter les hauteurs en-dessous de la limite Wsud
          TBHt(a, b).CooY = 0
          TBHt(a, b).HtY = "     --     "
        End If
      Next b
      c += 1
    Next a

    ' Rows from azGbis−azD+1 onward get dashes in column 1 only.
    If azD < azGbis Then
      Dim azG As Integer
      azG = CInt(azGbis - azD) + 1
      For b = azG To upTBHt
        TBHt(1, b).HtY = "     --     "
      Next b

    End If

    ' Filtering has to come before label placement, which searches for non-dashed cells.
    SUDSudOuest_INACCESSIBLE_HAUTEURfiltre_cas4()

    upTiDHaut = NColHaut
    ReDim TiDHaut(1, upTiDHaut)
    ' Each altitude column gets its "+ n°" label at the middle of its visible rows. The first
    ' column whose first and last visible rows coincide ends the loop for all remaining columns.
    For a = 2 To NColHaut
      d = 0 : e = 0
      For b = 0 To upTBHt
        If TBHt(a, b).HtY <> "     --     " Then
          d = b : Exit For
        End If
      Next b

      For b = upTBHt To 0 Step -1
        If TBHt(a, b).HtY <> "     --     " Then
          e = b : Exit For
        End If
      Next b

      If d = e Then Exit For
      ' The result is stored into an Integer with banker's rounding. Example: d=2, e=7 gives 4.5,
      ' which becomes 4; d=3, e=8 gives 5.5, which becomes 6.
      b = (e + d) / 2

      TiDHaut(1, a).Titre = "+ " & (a - 1) * 10 & "°"
      TiDHaut(1, a).X = TBHt(1, b).CooX
      Dim Y As Double = TBHt(a, b).CooY
      ' A middle cell that was hidden (Y 0) keeps its X but loses its title text.
      If Y = 0 Then
        TiDHaut(1, a).Titre = Nothing
      End If
      If Y < -LimiteHt Then
        Y = Y * 2
      End If
      TiDHaut(1, a).Y = Y
    Next a
    ' These flags must be set before GrilleHauteur runs, and the altitude markers are drawn last.
    flagHauteur = True
    flagCHEffacerMéridien = False
    flagTracerAxes = False
    GrilleHauteur()
    SUDSudOuest_INACCESSIBLE_HAUTEURdessin_cas4()
  End Sub

End Class
